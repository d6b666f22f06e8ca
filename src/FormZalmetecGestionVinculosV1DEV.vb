' Lists, opens and manages the file and web links attached to one record, which is identified by a
' screen name and a key value, in a DevExpress grid grouped by link type. On load the grid is
' configured. Then reload queries the detail rows through ExecuteSql on the context that getDC
' creates once, maps them into ZALMETEC_VINCULDET objects and binds them, and initializegrid sets
' captions, order and grouping. The add, edit, paste-image and drag-drop actions each open a modal
' dialog and call reload after it closes. Delete removes the entity through the same context and
' then reloads. While the grid is rebuilt the inload flag is raised, so the column move and resize
' handlers do not save the layout during that work.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports WeltaRex.v10ZalmetecModel

Public Class FormZalmetecGestionVinculosV1DEV

    Public TextoVent As String
    ''' <summary>
    ''' Screen name that filters ZALMETEC_MANTENIMIENTO in reload and in the type lookup on double
    ''' click; it is also passed to every child dialog.
    ''' </summary>
    Dim pantalla As String
    ''' <summary>
    ''' Record key matched against ZALMETEC_CLAVE, so the grid only holds links of this one record.
    ''' </summary>
    Dim valorclave As String
    Public PathCompleto As String = ""
    Public raiz As String
    Public raiznueva As Boolean
    ''' <summary>
    ''' Context cached by getDC and reused for every LINQ query, delete and save, so the entity
    ''' fetched for deletion is tracked by the same context that saves it.
    ''' </summary>
    Dim APTO As v10ZalmetecEntities
    ''' <summary>
    ''' Plain SQL Server connection string; getDC wraps it into an entity connection, and it is
    ''' passed on to guardarGrid and the dialogs.
    ''' </summary>
    Dim conect As String
    Dim idactual As Integer = 0
    Dim tools As New clsTools
    Dim usuario As String = ""
    ''' <summary>
    ''' True while reload or initializegrid rebuild the grid; the column move and resize handlers
    ''' skip saving the layout while it is set.
    ''' </summary>
    Dim inload As Boolean = False
    ''' <summary>
    ''' Only stores its arguments; nothing touches the database until the Load event, and Conexion's
    ''' value is copied into conect.
    ''' </summary>
    Public Sub New(ByVal NomPantalla As String, ByVal Valor As String, ByRef Conexion As String, Optional prutamostrar As String = "", Optional Pusuario As String = "")
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.pantalla = NomPantalla
        Me.valorclave = Valor
        Me.conect = Conexion
        Me.usuario = Pusuario
        Me.PathCompleto = prutamostrar
    End Sub

    ''' <summary>
    ''' Same as the other constructor, and also stores praiznueva in raiznueva.
    ''' </summary>
    Public Sub New(ByVal NomPantalla As String, ByVal Valor As String, ByRef Conexion As String, ByVal praiznueva As Boolean, Optional prutamostrar As String = "", Optional Pusuario As String = "")
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.pantalla = NomPantalla
        Me.valorclave = Valor
        Me.conect = Conexion
        Me.usuario = Pusuario
        Me.PathCompleto = prutamostrar
        Me.raiznueva = praiznueva
    End Sub

    Private Sub FormZalmetecGestionVinculosV1DEV_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            configurarGrid(GridViewVinculos, True, False, False, True, True, "", True)
            ' initializegrid walks the view's columns, so it runs after reload has bound the data
            ' source that supplies them.
            reload()
            initializegrid()
            ' Expands the type groups made by initializegrid so every group starts open.
            GridViewVinculos.ExpandAllGroups()
            GridViewVinculos.OptionsView.ShowViewCaption = False
            GridViewVinculos.ViewCaption = ""
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub reload()
        Dim sql As String
        Try
            inload = True
            ' Single quotes in both values are doubled, so O'Brien becomes O''Brien inside the
            ' literal. Rows are sorted by type, then by file name, and the loop below reads the
            ' selected columns by position.
            sql = "select ZALMETEC_ID,ZALMETEC_NOMBREARCHIVO ,ZALMETEC_TIPOARCHIVO,ZALMETEC_DESCRIPCION,ZALMETEC_USER,ZALMETEC_FECHAALTA  from zalmetec_vinculdet a left outer join zalmetec_vinculcab b on a.zalmetec_mantenimiento=b.zalmetec_mantenimiento where a.ZALMETEC_MANTENIMIENTO='" & Replace(pantalla, "'", "''") & "' and a.ZALMETEC_CLAVE='" & Replace(valorclave, "'", "''") & "' order by ZALMETEC_TIPOARCHIVO,ZALMETEC_NOMBREARCHIVO"
            Dim ds As DataSet = ExecuteSql(getDC(), sql)
            Dim datar As New List(Of ZALMETEC_VINCULDET)
            ' Columns are read by ordinal in SELECT order. User (4) and date (5) may be DBNull and
            ' become Nothing, while the first four are assigned as they come.
            For Each row As Data.DataRow In ds.Tables(0).Rows
                Dim vinculo As New ZALMETEC_VINCULDET
                vinculo.ZALMETEC_ID = row(0)
                vinculo.ZALMETEC_NOMBREARCHIVO = row(1)
                vinculo.ZALMETEC_TIPOARCHIVO = row(2)
                vinculo.ZALMETEC_DESCRIPCION = row(3)
                vinculo.ZALMETEC_USER = If(IsDBNull(row(4)), Nothing, row(4))
                vinculo.ZALMETEC_FECHAALTA = If(IsDBNull(row(5)), Nothing, row(5))
                ' Keeps the text after the last backslash: "C:\Docs\plano.pdf" gives "plano.pdf".
                ' With no backslash, LastIndexOf returns -1 and the whole name is kept.
                vinculo.NombreAcortado = row(1).Substring(row(1).LastIndexOf("\") + 1)
                datar.Add(vinculo)
            Next
            ' Binding a new list replaces all rows shown before.
            GridControlVinculos.DataSource = datar
            inload = False
            GridViewVinculos.ExpandAllGroups()
        Catch ex As Exception
            ' Clears the flag on failure so later column changes can still save the layout.
            inload = False
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub initializegrid()
        Try
            inload = True
            ' Begin/EndUpdate batch all column changes into one repaint.
            GridViewVinculos.BeginUpdate()

            For Each columna As DevExpress.XtraGrid.Columns.GridColumn In GridViewVinculos.Columns

                Select Case columna.FieldName

                    Case "ZALMETEC_TIPOARCHIVO"
                        columna.VisibleIndex = 0
                        columna.Visible = True
                        columna.Width = 40
                        columna.Caption = "Tipo"
                        ' Makes type the group column, so rows appear under one group per type.
                        columna.Group()
                    Case "ZALMETEC_DESCRIPCION"
                        columna.VisibleIndex = 1
                        columna.Visible = True
                        columna.Width = 70
                        columna.Caption = "Descripción"
                        columna.OptionsColumn.AllowEdit = False
                    Case "NombreAcortado"
                        columna.VisibleIndex = 2
                        columna.Visible = True
                        columna.Width = 25
                        columna.Caption = "Nombre Archivo"
                    Case "ZALMETEC_USER"
                        columna.VisibleIndex = 3
                        columna.Visible = True
                        columna.Width = 25
                        columna.Caption = "Usuario"
                    Case "ZALMETEC_FECHAALTA"
                        columna.VisibleIndex = 4
                        columna.Visible = True
                        columna.Width = 25
                        columna.Caption = "Fecha Alta"
                    ' Any other field, such as ZALMETEC_ID or the full ZALMETEC_NOMBREARCHIVO, is
                    ' hidden.
                    Case Else
                        columna.Visible = False
                        columna.VisibleIndex = -1
                End Select

            Next
            GridViewVinculos.EndUpdate()
            inload = False
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Function getDC() As v10ZalmetecEntities
        ' The context is built on the first call only; later calls return the same instance.
        If APTO Is Nothing Then
            ' Builds an Entity Framework connection string from the model metadata resources, the
            ' SqlClient provider and conect, embedded in quotes with multiple active result sets
            ' enabled.
            Dim ps As String = "metadata=res://*/Model.ZalmetecToolsV6.csdl|res://*/Model.ZalmetecToolsV6.ssdl|res://*/Model.ZalmetecToolsV6.msl;provider=System.Data.SqlClient;provider connection string=""" & conect & ";multipleactiveresultsets=True;App=EntityFramework"""
            Dim econect As New System.Data.Entity.Core.EntityClient.EntityConnection(ps)
            APTO = New v10ZalmetecEntities(econect)
        End If
        getDC = APTO
    End Function

    ''' <summary>
    ''' Runs raw SQL on the context's own store connection. An error goes to the caller, whose
    ''' message shows it.
    ''' </summary>
    Public Function ExecuteSql(ByVal c As System.Data.Entity.Core.Objects.ObjectContext, ByVal sql As String) As Data.DataSet
        Dim ec As System.Data.Entity.Core.EntityClient.EntityConnection
        Dim sc As System.Data.SqlClient.SqlConnection
        Dim state As ConnectionState

        ec = c.Connection
        sc = ec.StoreConnection
        ' Records the starting state so Finally closes the connection only when this call opened
        ' it; a connection that was already open stays open.
        state = sc.State

        Try
            If state <> ConnectionState.Open Then
                sc.Open()
            End If

            Dim cmd As System.Data.SqlClient.SqlCommand
            cmd = sc.CreateCommand

            cmd.CommandText = sql

            Dim da As New System.Data.SqlClient.SqlDataAdapter(cmd)
            Dim ds As New System.Data.DataSet

            ' Fill runs the command and puts the first result set in Tables(0), which reload
            ' reads.
            da.Fill(ds)

            Return ds
        Catch ex As Exception
            Throw
        Finally
            If state <> ConnectionState.Open Then
                sc.Close()
            End If
        End Try

        Return Nothing

    End Function

    Private Sub GridViewVinculos_DoubleClick(sender As Object, e As EventArgs) Handles GridViewVinculos.DoubleClick
        Try
            ' Takes the first selected row. With no selection, indexing the empty array throws,
            ' and the outer handler shows the message.
            Dim r As ZALMETEC_VINCULDET = GridViewVinculos.GetRow(GridViewVinculos.GetSelectedRows()(0))
            If Not r Is Nothing Then
                If Not String.IsNullOrEmpty(r.ZALMETEC_TIPOARCHIVO) Then
                    ' Looks up the type code for this screen and link type. FirstOrDefault gives
                    ' Nothing when there is no match, which leads to the Else branch.
                    Dim codtipo As String = (From c In getDC().ZALMETEC_VINCULTIP Where c.ZALMETEC_MANTENIMIENTO = pantalla And c.ZALMETEC_TIPOARCHIVO = r.ZALMETEC_TIPOARCHIVO Select c.ZALMETEC_CODTIPO).FirstOrDefault()
                    ' A "WEB" code opens the stored name in iexplore. Any other code hands the
                    ' name to the shell, which opens it with the program registered for it.
                    If codtipo = "WEB" Then
                        Try
                            Process.Start("iexplore.exe", r.ZALMETEC_NOMBREARCHIVO)
                        Catch ex As Exception
                            MsgBox("El tipo de archivo vinculado es incorrecto o windows es incapaz de abrirlo con el software instalado.")
                        End Try
                    Else
                        Try
                            Process.Start(r.ZALMETEC_NOMBREARCHIVO)
                        Catch ex As Exception
                            MsgBox("El tipo de archivo vinculado es incorrecto o windows es incapaz de abrirlo con el software instalado.")
                        End Try
                    End If

                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GridViewVinculos_ColumnPositionChanged(sender As Object, e As EventArgs) Handles GridViewVinculos.ColumnPositionChanged
        Try
            ' Saves the layout only after loading and when rows exist; errors are swallowed so
            ' saving never interrupts the user.
            If inload = False Then
                If GridViewVinculos.RowCount > 0 Then
                    guardarGrid(GridViewVinculos, "GV_VINCULOSV1", Me, False, conect)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GridViewVinculos_ColumnWidthChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs) Handles GridViewVinculos.ColumnWidthChanged
        Try
            If inload = False Then
                If GridViewVinculos.RowCount > 0 Then
                    guardarGrid(GridViewVinculos, "GV_VINCULOSV1", Me, False, conect)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub buttNuevo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttNuevo.ItemClick
        Try
            ' Nothing as the id means a new link; the last argument is Nothing here but the
            ' dropped file path in DragDrop.
            Dim addeditvinculos As New frmAddEditVinculosV1DEV(pantalla, Nothing, PathCompleto, valorclave, usuario, conect, Nothing)
            addeditvinculos.ShowDialog()
            reload()
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub buttrefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttrefresh.ItemClick
        Try
            reload()
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub EditarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarToolStripMenuItem.Click
        Try
            ' Edit uses the focused row, while the other actions use the first selected row.
            Dim r As ZALMETEC_VINCULDET = GridViewVinculos.GetFocusedRow
            If Not r Is Nothing Then
                Dim addeditvinculos As New frmAddEditVinculosV1DEV(pantalla, r.ZALMETEC_ID, PathCompleto, valorclave, usuario, conect, Nothing)
                addeditvinculos.ShowDialog()
                reload()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub AbrirCarpetaRaizToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AbrirCarpetaRaizToolStripMenuItem.Click
        Try
            Dim r As ZALMETEC_VINCULDET = GridViewVinculos.GetRow(GridViewVinculos.GetSelectedRows()(0))
            If Not r Is Nothing Then
                If Not String.IsNullOrEmpty(r.ZALMETEC_NOMBREARCHIVO) Then
                    Dim nombrearchivo As String = r.ZALMETEC_NOMBREARCHIVO
                    ' For "C:\Docs\plano.pdf" this gives "C:\Docs"; explorer opens it in a new
                    ' window only if that folder exists.
                    Dim carpetaraiz As String = IO.Path.GetDirectoryName(nombrearchivo)
                    If nombrearchivo IsNot Nothing Then
                        If IO.Directory.Exists(carpetaraiz) Then
                            Process.Start("explorer.exe", "/n,/e," & carpetaraiz)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub EliminarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem.Click
        Try
            Dim r As ZALMETEC_VINCULDET = GridViewVinculos.GetRow(GridViewVinculos.GetSelectedRows()(0))
            If Not r Is Nothing Then
                If XtraMessageBox.Show("Este proceso eliminara el vinculo seleccionado. Desea continuar?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' Fetches by id because grid rows come from a DataSet and are not tracked by
                    ' the context. First throws if the row is already gone, and the handler shows
                    ' that.
                    Dim vinculodet As ZALMETEC_VINCULDET = (From f In getDC().ZALMETEC_VINCULDET Where f.ZALMETEC_ID = r.ZALMETEC_ID).First()
                    ' DeleteObject only marks the entity; SaveChanges writes the delete before
                    ' reload rereads the list.
                    getDC.DeleteObject(vinculodet)
                    getDC.SaveChanges()

                    reload()
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub buttAñadirConImagen_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttAñadirConImagen.ItemClick
        Try
            ' Opens the image-paste dialog with the same screen, path, key, user and connection;
            ' it reloads after the dialog closes.
            Dim pasteimages As New FormPasteImages(pantalla, Nothing, PathCompleto, valorclave, usuario, conect, False)
            pasteimages.ShowDialog()
            reload()
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub GridControlVinculos_DragOver(sender As Object, e As DragEventArgs) Handles GridControlVinculos.DragOver
        Try
            ' TryCast gives Nothing for data that is not a file drop, so Length throws and the
            ' Catch refuses the drop. Only a single dropped file is accepted.
            Dim arraydocs() As String = TryCast(e.Data.GetData(DataFormats.FileDrop), String())
            If arraydocs.Length = 1 Then
                e.Effect = DragDropEffects.[All]
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            e.Effect = DragDropEffects.None
        End Try
    End Sub

    Private Sub GridControlVinculos_DragDrop(sender As Object, e As DragEventArgs) Handles GridControlVinculos.DragDrop
        Try
            Dim r As Object = e.Data.GetData(DataFormats.FileDrop)
            ' r(0) is the first dropped path, passed to the dialog to prefill a new link; DragOver
            ' already limits the drop to one file.
            Dim addeditvinculos As New frmAddEditVinculosV1DEV(pantalla, Nothing, PathCompleto, valorclave, usuario, conect, r(0))
            addeditvinculos.ShowDialog()
            reload()
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message(), "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
