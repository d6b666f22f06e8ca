' Shows the links attached to one record of one screen in a grouped grid, and lets the user open,
' add, edit, delete and flag them for the customer portal. reload merges two raw SQL reads into
' one list of ZALMETEC_VINCULDET objects and binds it to the grid: rows from zalmetec_vinculdet
' for the screen and key, then rows from VINCULOS for the same key. initializegrid then walks the
' columns the grid built from that list, so Load runs it after reload. The inload flag stops the
' column move and resize handlers from saving the layout while the form changes columns itself.
' Rows owned by this form are changed through the entity context from getDC. VINCULOS rows are
' recognised by their description and changed with raw SQL updates.
Imports DevExpress.XtraGrid
Imports System.Data.SqlClient
Imports ZalmetecGrid
Imports WeltaRex.v10ZalmetecModel

Public Class FormZalmetecGestionVinculosV3DEV
    Public TextoVent As String
    ''' <summary>
    ''' Screen name from the constructor. It filters ZALMETEC_MANTENIMIENTO in reload and in the
    ''' link type lookup, and is passed to the add and edit dialog.
    ''' </summary>
    Dim pantalla As String
    ''' <summary>
    ''' Record key. It is matched against ZALMETEC_CLAVE and against VINCULOS.IDENT.
    ''' </summary>
    Dim valorclave As String
    Dim raiz As String
    ''' <summary>
    ''' Entity context created on the first call to getDC and reused afterwards. Deletes and flag
    ''' changes are tracked on it, so the SaveChanges call in each handler commits them.
    ''' </summary>
    Dim APTO As v10ZalmetecEntities
    ''' <summary>
    ''' Plain SQL Server connection string. getDC embeds it in the entity connection string, and it
    ''' is passed unchanged to the dialog and the grid layout helpers.
    ''' </summary>
    Dim conect As String
    Dim idactual As Integer = 0
    Dim usuario As String = ""
    ''' <summary>
    ''' True while reload or initializegrid change the grid, so the ColumnPositionChanged and
    ''' ColumnWidthChanged handlers skip saving the layout.
    ''' </summary>
    Dim inload As Boolean = False
    Public Function getDC() As v10ZalmetecEntities
        If APTO Is Nothing Then
            ' The provider connection string holds its own semicolons, so it is wrapped in double
            ' quotes with Chr(34) to keep it as one value of the outer string. MARS is switched on
            ' for the store connection.
            Dim str As String = "metadata=res://*/Model.ZalmetecToolsV6.csdl|res://*/Model.ZalmetecToolsV6.ssdl|res://*/Model.ZalmetecToolsV6.msl;provider=System.Data.SqlClient;provider connection string=" & Chr(34) & conect & ";multipleactiveresultsets=True;App=EntityFramework" & Chr(34)
            Dim stc As New System.Data.Entity.Core.EntityClient.EntityConnection(str)
            APTO = New v10ZalmetecEntities(stc)
        End If
        Return APTO
    End Function
    ''' <summary>
    ''' Runs the query only when the store connection was closed on entry, and closes it again in
    ''' Finally. It returns Nothing if the connection was already open, and callers then fail on
    ''' Tables(0). An error goes to the caller, whose message box shows it.
    ''' </summary>
    Public Function ExecuteSql(ByVal dc As System.Data.Entity.Core.Objects.ObjectContext, ByVal sql As String) As DataSet
        Dim con = CType(dc.Connection, System.Data.Entity.Core.EntityClient.EntityConnection)
        Dim sqlcon = CType(con.StoreConnection, SqlConnection)
        ' The state on entry decides both whether the query runs and whether Finally closes the
        ' connection, so a connection opened elsewhere is left open.
        Dim initialState As ConnectionState = sqlcon.State
        Try
            If initialState <> ConnectionState.Open Then
                sqlcon.Open()
                Dim cmd As SqlCommand = sqlcon.CreateCommand
                cmd.CommandText = sql
                Dim da As New SqlDataAdapter(cmd)
                Dim ds As New DataSet
                da.Fill(ds)
                Return ds
            End If
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception and keeps its stack trace.
            Throw
        Finally
            If initialState <> ConnectionState.Open Then
                sqlcon.Close()
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same open and close rule as ExecuteSql. The result is always Nothing; an error goes to the
    ''' caller, whose message box shows it.
    ''' </summary>
    Public Function executeQuery(ByVal dc As System.Data.Entity.Core.Objects.ObjectContext, ByVal sql As String)
        Dim con = CType(dc.Connection, System.Data.Entity.Core.EntityClient.EntityConnection)
        Dim sqlcon = CType(con.StoreConnection, SqlConnection)
        Dim initialState As ConnectionState = sqlcon.State
        Try
            If initialState <> ConnectionState.Open Then
                sqlcon.Open()
                Dim cmd As SqlCommand = sqlcon.CreateCommand
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                ' Finally closes the connection again. Calling Close on a SqlConnection that is
                ' already closed does nothing.
                sqlcon.Close()
            End If
        Catch ex As Exception
            Throw
        Finally
            If initialState <> ConnectionState.Open Then
                sqlcon.Close()
            End If
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' NomPant filters on ZALMETEC_MANTENIMIENTO and Valor on ZALMETEC_CLAVE, which together select
    ''' the links shown.
    ''' </summary>
    Public Sub New(ByVal NomPant As String, ByVal Valor As String, ByRef Conexion As String, Optional ByVal Pusuario As String = "")

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        pantalla = NomPant
        valorclave = Valor
        conect = Conexion
        usuario = Pusuario
    End Sub
    Private Sub FormZalmetecGestionVinculosV3DEV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Setup order matters. reload binds the data so the grid creates its columns, and
            ' initializegrid then arranges those columns and groups them by type.
            configurarGrid(GridViewVinculos, False, False, False, True, True, "", True)
            reload()
            initializegrid()
            ' reload already expanded the groups, but on the first load no grouping exists until
            ' initializegrid runs, so they are expanded again here.
            GridViewVinculos.ExpandAllGroups()
            GridViewVinculos.OptionsView.ShowViewCaption = False
            GridViewVinculos.ViewCaption = ""
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub reload()
        Try
            inload = True
            ' The left outer join keeps detail rows that have no header row. ZALMETEC_ONLINE is
            ' the seventh column (index 6). Single quotes are doubled, so a key O'Neil becomes
            ' 'O''Neil' inside the literal. Rows are sorted by type and then by file name.
            Dim sql As String = "select ZALMETEC_ID,ZALMETEC_NOMBREARCHIVO ,ZALMETEC_TIPOARCHIVO,ZALMETEC_DESCRIPCION,ZALMETEC_USER,ZALMETEC_FECHAALTA,ZALMETEC_ONLINE from zalmetec_vinculdet a left outer join zalmetec_vinculcab b on a.zalmetec_mantenimiento=b.zalmetec_mantenimiento where a.ZALMETEC_MANTENIMIENTO='" + Replace(pantalla, "'", "''") + "' and a.ZALMETEC_CLAVE='" + Replace(valorclave, "'", "''") + "' order by ZALMETEC_TIPOARCHIVO,ZALMETEC_NOMBREARCHIVO"
            Dim tbl As DataSet = ExecuteSql(getDC, sql)
            Dim lista As List(Of ZALMETEC_VINCULDET)
            lista = New List(Of ZALMETEC_VINCULDET)
            For Each rw As DataRow In tbl.Tables(0).Rows
                Dim obj As New ZALMETEC_VINCULDET
                obj.ZALMETEC_ID = rw(0)
                obj.ZALMETEC_NOMBREARCHIVO = rw(1)
                obj.ZALMETEC_TIPOARCHIVO = rw(2)
                obj.ZALMETEC_DESCRIPCION = rw(3)
                ' Only the user and date columns map a database NULL to Nothing. The first four
                ' columns are assigned as read.
                obj.ZALMETEC_USER = If(IsDBNull(rw(4)), Nothing, rw(4))
                obj.ZALMETEC_FECHAALTA = If(IsDBNull(rw(5)), Nothing, rw(5))
                ' Keeps the text after the last backslash. For example, C:\docs\plan.pdf becomes
                ' plan.pdf. A name with no backslash gives LastIndexOf -1, so the start index is 0
                ' and the whole name is kept.
                obj.NombreAcortado = rw(1).Substring(rw(1).LastIndexOf("\") + 1)
                ' Only the exact value "T" makes the link visible online. "F", any other value or
                ' NULL gives False.
                If Not IsDBNull(rw(6)) Then
                    If rw(6) = "T" Then
                        obj.VisibleOnline = True
                    Else
                        obj.VisibleOnline = False
                    End If
                Else
                    obj.VisibleOnline = False
                End If
                lista.Add(obj)
            Next
            ' ERP links are read with select * and then taken by column position (0, 1, 2, 3 and
            ' 5), so these reads depend on the column order of VINCULOS. These rows get no
            ' ZALMETEC_ID or FECHAALTA.
            sql = "select * from VINCULOS where (TIPO like 'CLIENTES' or tipo like 'clientes') and IDENT = '" + Replace(valorclave, "'", "''") + "'"
            tbl = ExecuteSql(getDC, sql)
            For Each rw As DataRow In tbl.Tables(0).Rows
                Dim obj As New ZALMETEC_VINCULDET
                obj.IDENTA3ERP = rw(0)
                obj.ZALMETEC_NOMBREARCHIVO = rw(1)
                ' These rows get fixed type, description and user texts. The description is what
                ' the edit, delete and flag handlers test to tell these rows apart.
                obj.ZALMETEC_TIPOARCHIVO = "Documentos"
                obj.ZALMETEC_DESCRIPCION = "Vinculos A3ERP"
                obj.ZALMETEC_USER = "Usuario a3erp"
                obj.NombreAcortado = rw(1).Substring(rw(1).LastIndexOf("\") + 1)
                obj.TIPO = rw(2)
                obj.TIPOHIJO = rw(3)
                If Not IsDBNull(rw(5)) Then
                    If rw(5) = "T" Then
                        obj.VisibleOnline = True
                    Else
                        obj.VisibleOnline = False
                    End If
                Else
                    obj.VisibleOnline = False
                End If
                lista.Add(obj)
            Next
            ' A new list is bound on each call, so the grid always shows a fresh snapshot.
            ' Entities tracked by the context are not bound to the grid.
            GridControlVinculos.DataSource = lista
            ' inload is cleared before ExpandAllGroups, but expanding groups does not raise the
            ' column position or width events that check it.
            inload = False
            GridViewVinculos.ExpandAllGroups()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub initializegrid()
        Try
            inload = True
            ' BeginUpdate and EndUpdate group all the column changes into one redraw.
            GridViewVinculos.BeginUpdate()
            For Each columna As DevExpress.XtraGrid.Columns.GridColumn In GridViewVinculos.Columns
                ' The VisibleIndex values 0 to 5 give this visible order: Descripción, Nombre
                ' Archivo, Fecha Alta, Usuario, Tipo, Ver en portal de clientes. Every other
                ' field, such as ZALMETEC_ID, NombreAcortado, TIPO and TIPOHIJO, is hidden.
                Select Case columna.FieldName
                    Case "ZALMETEC_TIPOARCHIVO"
                        columna.VisibleIndex = 4
                        columna.Visible = True
                        columna.Width = 40
                        columna.Caption = "Tipo"
                        ' Grouping by type shows each type as a group row, in the order set by the
                        ' ORDER BY in reload.
                        columna.Group()
                    Case "ZALMETEC_DESCRIPCION"
                        columna.VisibleIndex = 0
                        columna.Visible = True
                        columna.Width = 70
                        columna.Caption = "Descripción"
                        ' The description column can't be edited in the grid.
                        columna.OptionsColumn.AllowEdit = False
                    Case "ZALMETEC_NOMBREARCHIVO"
                        columna.VisibleIndex = 1
                        columna.Visible = True
                        columna.Width = 25
                        columna.Caption = "Nombre Archivo"
                    Case "ZALMETEC_USER"
                        columna.VisibleIndex = 3
                        columna.Visible = True
                        columna.Width = 25
                        columna.Caption = "Usuario"
                    Case "ZALMETEC_FECHAALTA"
                        columna.VisibleIndex = 2
                        columna.Visible = True
                        columna.Width = 25
                        columna.Caption = "Fecha Alta"
                    Case "VisibleOnline"
                        columna.VisibleIndex = 5
                        columna.Visible = True
                        columna.Width = 25
                        columna.Caption = "Ver en portal de clientes"
                    Case Else
                        columna.Visible = False
                        columna.VisibleIndex = -1
                End Select
            Next
            GridViewVinculos.EndUpdate()
            inload = False
            ' The saved layout is loaded under the key GV_VINCULOSV3, the same key the two layout
            ' handlers save under. It is applied after the default setup, so it can replace those
            ' defaults.
            cargarGrid(GridViewVinculos, "GV_VINCULOSV3", Me, False, True, conect)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    Private Sub GridViewVinculos_DoubleClick(sender As Object, e As EventArgs) Handles GridViewVinculos.DoubleClick
        Try
            ' The first selected row is used. With no selection, GetSelectedRows returns an empty
            ' array, and indexing it throws an exception that the outer Catch shows.
            Dim obj As ZALMETEC_VINCULDET = CType(GridViewVinculos.GetRow(GridViewVinculos.GetSelectedRows(0)), ZALMETEC_VINCULDET)
            If Not obj Is Nothing Then
                If Not String.IsNullOrEmpty(obj.ZALMETEC_TIPOARCHIVO) Then
                    Dim tbl = getDC.ZALMETEC_VINCULTIP
                    ' The type code comes from ZALMETEC_VINCULTIP for this screen and the row's
                    ' type. If there is no match, FirstOrDefault gives Nothing and no Case runs.
                    ' Rows from VINCULOS have the type Documentos, so they open only if that type
                    ' is set up for this screen.
                    Dim codtipo As String = (From c In tbl Where c.ZALMETEC_MANTENIMIENTO = pantalla And c.ZALMETEC_TIPOARCHIVO = obj.ZALMETEC_TIPOARCHIVO Select c.ZALMETEC_CODTIPO).FirstOrDefault()
                    Select Case codtipo
                        Case "FIC"
                            Try
                                ' Process.Start with only a path lets the shell open the file with
                                ' the program associated with it.
                                System.Diagnostics.Process.Start(obj.ZALMETEC_NOMBREARCHIVO)
                            Catch ex As Exception
                                MsgBox("El tipo de archivo vinculado es incorrecto o windows es incapaz de abrirlo con el software instalado.")
                            End Try
                        Case "CAR"
                            ' This call has no inner Try, so a failure here shows the exception
                            ' text through the outer Catch instead of the fixed message.
                            System.Diagnostics.Process.Start(obj.ZALMETEC_NOMBREARCHIVO)
                        Case "WEB"
                            Try
                                ' The stored text is passed as the argument to the named browser
                                ' executable.
                                System.Diagnostics.Process.Start("iexplore.exe", obj.ZALMETEC_NOMBREARCHIVO)
                            Catch ex As Exception
                                MsgBox("El tipo de archivo vinculado es incorrecto o windows es incapaz de abrirlo con el software instalado.")
                            End Try
                    End Select
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GridViewVinculos_ColumnPositionChanged(sender As Object, e As EventArgs) Handles GridViewVinculos.ColumnPositionChanged
        Try
            ' The layout is saved only after loading has finished and when the grid has rows.
            ' Errors are swallowed so that a failed save doesn't interrupt the user moving
            ' columns.
            If inload = False Then
                If GridViewVinculos.RowCount > 0 Then
                    guardarGrid(GridViewVinculos, "GV_VINCULOSV3", Me, False, conect)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridViewVinculos_ColumnWidthChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs) Handles GridViewVinculos.ColumnWidthChanged
        Try
            ' Same rule as the column position handler, applied to width changes.
            If inload = False Then
                If GridViewVinculos.RowCount > 0 Then
                    guardarGrid(GridViewVinculos, "GV_VINCULOSV3", Me, False, conect)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub buttNuevo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttNuevo.ItemClick
        Try
            ' Nothing is passed in the slot where the edit handler passes the row's ZALMETEC_ID.
            ' The grid is reloaded after the modal dialog closes, whatever the result.
            Dim f As New frmAddEditVinculosV3DEV(pantalla, Nothing, valorclave, usuario, conect)
            f.ShowDialog()
            reload()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub buttRefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttRefresh.ItemClick
        Try
            reload()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub EliminarToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EliminarToolStripMenuItem1.Click
        Try
            Dim obj As ZALMETEC_VINCULDET = CType(GridViewVinculos.GetRow(GridViewVinculos.GetSelectedRows(0)), ZALMETEC_VINCULDET)
            If Not obj Is Nothing Then
                ' Rows loaded from VINCULOS are recognised only by this description, set in
                ' reload. They have no ZALMETEC_ID, so the delete by ID below cannot apply to
                ' them.
                If obj.ZALMETEC_DESCRIPCION = "Vinculos A3ERP" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "No se puede eliminar un vinculo de a3erp desde esta pantalla.", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    If DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Este proceso eliminara el vinculo seleccionado. Desea continuar?", "Atención", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim tbl = getDC.ZALMETEC_VINCULDET
                        ' First throws if the row is no longer in the table. The Catch shows that
                        ' error, and nothing is deleted.
                        Dim m = (From f In tbl Where f.ZALMETEC_ID = obj.ZALMETEC_ID Select f).First()
                        ' The entity is deleted through the same cached context it was loaded
                        ' from, and SaveChanges on that context commits it.
                        getDC.DeleteObject(m)
                        getDC.SaveChanges()
                        reload()
                    End If
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub EditarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarToolStripMenuItem.Click
        Try
            Dim obj As ZALMETEC_VINCULDET = CType(GridViewVinculos.GetRow(GridViewVinculos.GetSelectedRows(0)), ZALMETEC_VINCULDET)
            If Not obj Is Nothing Then
                If obj.ZALMETEC_DESCRIPCION = "Vinculos A3ERP" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "No se puede editar un vinculo de a3erp desde esta pantalla.", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' The row's ZALMETEC_ID goes to the dialog. reload then shows whatever the
                    ' dialog saved.
                    Dim f As New frmAddEditVinculosV3DEV(pantalla, obj.ZALMETEC_ID, valorclave, usuario, conect)
                    f.ShowDialog()
                    reload()
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Debe seleccionar un registro para editar.", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub MarcarVisibleIntranetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarcarVisibleIntranetToolStripMenuItem.Click
        Try
            Dim obj As ZALMETEC_VINCULDET = CType(GridViewVinculos.GetRow(GridViewVinculos.GetSelectedRows(0)), ZALMETEC_VINCULDET)
            If Not obj Is Nothing Then
                If obj.ZALMETEC_DESCRIPCION = "Vinculos A3ERP" Then
                    ' For ERP rows the update finds the source row in VINCULOS by the four values
                    ' read in reload: IDENT, the file name as IDENTHIJO, TIPO and TIPOHIJO, each
                    ' compared whole. Quotes are doubled so each value stays inside its literal. An
                    ' error inside executeQuery is shown by the Catch below.
                    Dim sql As String = "update vinculos set ZALMETEC_ONLINE='T' where IDENT = '" + Replace(obj.IDENTA3ERP, "'", "''") + "' and IDENTHIJO = '" + Replace(obj.ZALMETEC_NOMBREARCHIVO, "'", "''") + "' and TIPO = '" + Replace(obj.TIPO, "'", "''") + "' and TIPOHIJO = '" + Replace(obj.TIPOHIJO, "'", "''") + "' "
                    executeQuery(getDC, sql)
                    reload()
                Else
                    Dim tbl = getDC.ZALMETEC_VINCULDET
                    ' The entity is loaded and saved on the shared context. reload then reads the
                    ' new flag back through raw SQL, not through the context.
                    Dim vinculodet = (From da In tbl Where da.ZALMETEC_ID = obj.ZALMETEC_ID).First
                    vinculodet.ZALMETEC_ONLINE = "T"
                    getDC.SaveChanges()
                    reload()
                End If

            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Debe seleccionar un registro para editar.", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DesmarcarVisibleIntranetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesmarcarVisibleIntranetToolStripMenuItem.Click
        Try
            Dim obj As ZALMETEC_VINCULDET = CType(GridViewVinculos.GetRow(GridViewVinculos.GetSelectedRows(0)), ZALMETEC_VINCULDET)
            If Not obj Is Nothing Then
                If obj.ZALMETEC_DESCRIPCION = "Vinculos A3ERP" Then
                    ' Same four-column match as the mark handler, setting ZALMETEC_ONLINE to 'F'.
                    Dim sql As String = "update vinculos set ZALMETEC_ONLINE='F' where IDENT = '" + Replace(obj.IDENTA3ERP, "'", "''") + "' and IDENTHIJO = '" + Replace(obj.ZALMETEC_NOMBREARCHIVO, "'", "''") + "' and TIPO = '" + Replace(obj.TIPO, "'", "''") + "' and TIPOHIJO = '" + Replace(obj.TIPOHIJO, "'", "''") + "' "
                    executeQuery(getDC, sql)
                    reload()
                Else
                    Dim tbl = getDC.ZALMETEC_VINCULDET
                    Dim vinculodet = (From da In tbl Where da.ZALMETEC_ID = obj.ZALMETEC_ID).First
                    ' "F" is read back by reload as not visible. Any value other than "T" would
                    ' show the same way.
                    vinculodet.ZALMETEC_ONLINE = "F"
                    getDC.SaveChanges()
                    reload()
                End If

            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Debe seleccionar un registro para editar.", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
