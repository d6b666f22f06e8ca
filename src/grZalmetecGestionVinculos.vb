' Lists, adds, edits, deletes and opens the files linked to one record, which is identified by a
' screen name (pantalla) and a key value (valorclave). setdc must run first: it stores the key,
' builds the connection string, creates the grid columns, loads the rows, and resolves the root
' folder raiz through PreparaRaiz. All queries share the one context from getDC, and ExecuteSql
' runs raw SQL over that context's store connection. The lower PANEL serves both adding and
' editing: BTALTA sets idactual to 0 and Doble_Click sets it to a row id, then BTGRABA either
' inserts or updates. When a file is saved, preparacarpetafinal moves it under raiz into the
' type's subfolder.
Imports System.IO

Public Class grZalmetecGestionVinculos
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
    ''' <summary>
    ''' setdc copies this into Me.Text, so it must be set before setdc is called.
    ''' </summary>
    Public TextoVent As String
    ''' <summary>
    ''' The screen name and the record key. setdc sets both, and every query, insert and update
    ''' filters or fills by them.
    ''' </summary>
    Private pantalla As String
    Private valorclave As String
    ''' <summary>
    ''' When this is empty, PreparaRaiz reads the folder from the record's own table. Otherwise it
    ''' is used as the root, prefixed with the configured route unless it already contains that
    ''' route.
    ''' </summary>
    Public PathCompleto As String = ""
    ''' <summary>
    ''' The root folder that PreparaRaiz resolves. The explorer button, the file dialog and
    ''' preparacarpetafinal all start from it.
    ''' </summary>
    Public raiz As String
    ''' <summary>
    ''' Created on the first getDC call and reused afterwards, so pending changes and SaveChanges
    ''' all go through the same context.
    ''' </summary>
    Private APTO As WeltaRex.v10ZalmetecModel.v10ZalmetecEntities
    Private conect As String
    ''' <summary>
    ''' A value of 0 means the panel is adding a new link. Any other value is the ZALMETEC_ID of the
    ''' row being edited.
    ''' </summary>
    Private idactual As Integer = 0
    Private tools As clsTools = New clsTools
    Private usuario As String
#End Region


    ''' <summary>
    ''' Builds the context from conect only once. setdc must therefore run before any call here, or
    ''' conect is still unset.
    ''' </summary>
    Public Function getDC() As WeltaRex.v10ZalmetecModel.v10ZalmetecEntities
        If APTO Is Nothing Then
            Dim conne As New System.Data.Entity.Core.EntityClient.EntityConnection(conect)
            APTO = New WeltaRex.v10ZalmetecModel.v10ZalmetecEntities(conne)
        End If
        Return APTO
    End Function

    Public Sub setdc(ByVal NomPant As String, _
                     ByVal Valor As String, _
                     ByRef Conexion As String, ByVal puser As String, Optional ByVal prutamostrar As String = "")

        pantalla = NomPant
        valorclave = Valor
        Dim numpa As Integer = Conexion.IndexOf(".")
        Dim numpb As Integer = Conexion.IndexOf(".c")
        Dim baseapen As String = "Zalmetec"
        If numpb > numpa Then
            baseapen = Conexion.Substring(numpa + 1, numpb - numpa - 1)
        Else
            Throw New System.Exception("Revise el conection string del entities")
        End If
        ' Every "Ventas." in the string becomes "ZalmetecToolsV6.", so the context opens the
        ' attachments model instead of the caller's model.
        conect = Conexion.Replace(baseapen + ".", "ZalmetecToolsV6.")
        PathCompleto = prutamostrar
        usuario = puser
        ' Columns are created before configuragrid runs because it fills cells by field name.
        initializeGridVinculos()
        configuragrid()
        Me.Text = TextoVent
        ' The height is 382 with the panel hidden and 485 with it shown; the same pair is used
        ' throughout the control.
        PANEL.Visible = False
        Me.Height = 382
        ' Runs last because it needs pantalla, valorclave, PathCompleto and conect already set. It
        ' throws if pantalla has no ZALMETEC_VINCULCAB row.
        PreparaRaiz(False)
    End Sub

    Public Sub New()
        ' The component license keys are assigned before InitializeComponent builds the controls
        ' that use them.
        Xceed.Grid.Licenser.LicenseKey = "<XCEED_GRID_LICENSE_KEY>"
        Xceed.Editors.Licenser.LicenseKey = "<XCEED_EDITORS_LICENSE_KEY>"
        Xceed.Validation.Licenser.LicenseKey = "<XCEED_VALIDATION_LICENSE_KEY>"
        InitializeComponent()
    End Sub



    ''' <summary>
    ''' Defines the six columns whose field names configuragrid fills. The hidden ID column is what
    ''' editing and deleting read back. Rows are grouped by type, with the group key as the header
    ''' title.
    ''' </summary>
    Private Sub initializeGridVinculos()
        GRIDCABE.BeginInit()

        Dim columna As Xceed.Grid.Column = New Xceed.Grid.Column("ZALMETEC_ID", GetType(Integer))
        columna.Visible = False
        columna.ReadOnly = True
        columna.Title = "ID"
        GRIDCABE.Columns.Add(columna)

        columna = New Xceed.Grid.Column("ZALMETEC_TIPOARCHIVO")
        columna.Width = 75
        columna.Visible = True
        columna.ReadOnly = True
        columna.Title = "Tipo"
        GRIDCABE.Columns.Add(columna)

        columna = New Xceed.Grid.Column("ZALMETEC_DESCRIPCION")
        columna.Width = 75
        columna.Visible = True
        columna.ReadOnly = True
        columna.Title = "Descripción"
        GRIDCABE.Columns.Add(columna)

        columna = New Xceed.Grid.Column("ZALMETEC_NOMBREARCHIVO")
        columna.Width = 150
        columna.Visible = True
        columna.ReadOnly = True
        columna.Title = "Nombre Archivo"
        GRIDCABE.Columns.Add(columna)

        columna = New Xceed.Grid.Column("ZALMETEC_USER")
        columna.Width = 75
        columna.Visible = True
        columna.ReadOnly = True
        columna.Title = "Usuario"
        GRIDCABE.Columns.Add(columna)

        columna = New Xceed.Grid.Column("ZALMETEC_FECHAALTA", GetType(DateTime))
        columna.Width = 75
        columna.Visible = True
        columna.ReadOnly = True
        columna.Title = "Fecha Alta"
        GRIDCABE.Columns.Add(columna)

        ' Groups rows by the type column; %GROUPKEY% shows the type value in each group header.
        Dim grupo As New Xceed.Grid.Group
        grupo.GroupBy = "ZALMETEC_TIPOARCHIVO"
        Dim GroupByRow2 As New Xceed.Grid.GroupManagerRow
        GroupByRow2.TitleFormat = "%GROUPKEY%"
        grupo.HeaderRows.Add(GroupByRow2)
        GRIDCABE.GroupTemplates.Add(grupo)
        GRIDCABE.EndInit()

    End Sub

    Private Sub configuragrid()
        Try

            GRIDCABE.DataRows.Clear()
            GRIDCABE.BeginInit()
            ' Single quotes in pantalla and valorclave are doubled so they stay inside the SQL
            ' literals.
            Dim sql As String = "select ZALMETEC_ID,ZALMETEC_NOMBREARCHIVO ,ZALMETEC_TIPOARCHIVO,ZALMETEC_DESCRIPCION,ZALMETEC_USER,ZALMETEC_FECHAALTA  from zalmetec_vinculdet a " & _
                                                        " left outer join zalmetec_vinculcab b on a.zalmetec_mantenimiento=b.zalmetec_mantenimiento" & _
                                                        " where a.ZALMETEC_MANTENIMIENTO='" & Replace(pantalla, "'", "''") & "' and a.ZALMETEC_CLAVE='" & Replace(valorclave, "'", "''") & "'" & _
                                                        " order by ZALMETEC_TIPOARCHIVO,ZALMETEC_NOMBREARCHIVO"
            Dim rgdatos As DataSet = ExecuteSql(getDC(), sql)
            ' Values are read by position in the select list: 0 id, 1 file name, 2 type, 3
            ' description, 4 user, 5 date.
            For Each dr As DataRow In rgdatos.Tables(0).Rows
                Dim fila As Xceed.Grid.DataRow = GRIDCABE.DataRows.AddNew()
                fila.Cells("ZALMETEC_ID").Value = dr(0)
                fila.Cells("ZALMETEC_NOMBREARCHIVO").Value = dr(1)
                fila.Cells("ZALMETEC_TIPOARCHIVO").Value = dr(2)
                fila.Cells("ZALMETEC_DESCRIPCION").Value = dr(3)
                Try
                    fila.Cells("ZALMETEC_USER").Value = dr(4)
                Catch ex As Exception
                    fila.Cells("ZALMETEC_USER").Value = ""
                End Try
                ' CDate on a null date throws, so that row shows an empty date instead of aborting
                ' the whole load.
                Try
                    fila.Cells("ZALMETEC_FECHAALTA").Value = CDate(dr(5))
                Catch ex As Exception
                    fila.Cells("ZALMETEC_FECHAALTA").Value = Nothing
                End Try

                fila.EndEdit()
            Next
            ' Every cell gets the double-click handler, and Doble_Click then decides what to do
            ' from the cell's field name.
            For Each fila As Xceed.Grid.DataRow In GRIDCABE.DataRows
                For Each celda As Xceed.Grid.Cell In fila.Cells
                    AddHandler celda.DoubleClick, AddressOf Doble_Click
                Next
            Next
            GRIDCABE.EndInit()
        Catch ex As Exception
            ' EndInit is also called on failure so the grid does not stay in initialization mode.
            GRIDCABE.EndInit()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the SQL on the SqlConnection beneath the entity connection. It opens the connection
    ''' only if it was not already open, and the Finally block closes it only in that case, so a
    ''' connection the caller opened is left as it was found.
    ''' </summary>
    Public Function ExecuteSql(ByVal c As System.Data.Entity.Core.Objects.ObjectContext, ByVal sql As String) As DataSet

        Dim entityConnection As System.Data.Entity.Core.EntityClient.EntityConnection = DirectCast(c.Connection, System.Data.Entity.Core.EntityClient.EntityConnection)
        Dim sqlConnection As System.Data.SqlClient.SqlConnection = DirectCast(entityConnection.StoreConnection, System.Data.SqlClient.SqlConnection)
        Dim previousConnectionState As System.Data.ConnectionState = sqlConnection.State

        Try
            If (previousConnectionState <> System.Data.ConnectionState.Open) Then
                sqlConnection.Open()
            End If

            Dim com As System.Data.SqlClient.SqlCommand = sqlConnection.CreateCommand
            com.CommandText = sql
            Dim da As New System.Data.SqlClient.SqlDataAdapter(com)
            Dim ds As New DataSet
            da.Fill(ds)

            Return ds
        Catch ex As Exception
            ' The caller shows it: configuragrid its message, PreparaRaiz its own.
            Throw
        Finally
            If (previousConnectionState <> System.Data.ConnectionState.Open) Then
                sqlConnection.Close()
            End If
        End Try
        Return Nothing
    End Function

    Private Sub BTRAIZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTRAIZ.Click
        ' If the root folder does not exist, the click does nothing; otherwise explorer opens it
        ' in a new window with the folder tree.
        If Not Directory.Exists(raiz) Then Exit Sub
        Try
            Process.Start("explorer.exe", "/n,/e," & raiz)
        Catch ex As Exception
            MessageBox.Show("Error al abrir el explorador de windows", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub



    Private Sub BTSALIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTSALIR.Click
        ' Closing disposes the control itself.
        MyBase.Dispose()
    End Sub

    Private Sub BTALTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTALTA.Click
        PANEL.Visible = True
        Me.Height = 485
        ' The types come from ZALMETEC_VINCULTIP for this screen, with the type name used as both
        ' value and text. Selecting index 0 needs at least one type row.
        Dim tipos = (From ti In getDC.ZALMETEC_VINCULTIP Where ti.ZALMETEC_MANTENIMIENTO = pantalla Select New With {.CODIGO = ti.ZALMETEC_TIPOARCHIVO, .DESC = ti.ZALMETEC_TIPOARCHIVO}).ToList()
        With CBTIPO
            .DataSource = tipos
            .DisplayMember = "DESC"
            .ValueMember = "CODIGO"
            .SelectedIndex = 0
        End With
        TBDESCRIP.TextBoxArea.Text = ""
        TBFILE.TextBoxArea.Text = ""
        ' Resetting to 0 makes BTGRABA insert instead of update.
        idactual = 0
    End Sub

    Private Sub BTCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTCANCEL.Click
        PANEL.Visible = False
        Me.Height = 382
    End Sub

    Private Sub BTBUSCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTBUSCA.Click
        Dim ofd As OpenFileDialog = New OpenFileDialog
        ofd.InitialDirectory = raiz
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            TBFILE.TextBoxArea.Text = ofd.FileName
        End If
    End Sub

    ''' <summary>
    ''' preparacarpetafinal runs before the entity is added, so the stored file name is the
    ''' destination path under raiz.
    ''' </summary>
    Public Sub AltaArchivo(ByVal pdesc As String, ByVal ppaz As String, ByVal pfile As String, ByVal ptipo As String, ByVal pmove As Boolean)
        Dim elem As WeltaRex.v10ZalmetecModel.ZALMETEC_VINCULDET = New WeltaRex.v10ZalmetecModel.ZALMETEC_VINCULDET
        Dim newid As Integer = 0
        ' The id is the highest ZALMETEC_ID in the whole table plus one, so 41 gives 42. An empty
        ' table or a maximum of 0 gives 1.
        If (From cc In getDC.ZALMETEC_VINCULDET).Count > 0 Then
            Dim valormax As Integer = (From cc In getDC.ZALMETEC_VINCULDET Select cc.ZALMETEC_ID).Max
            If valormax = 0 Then
                newid = 1
            Else
                newid = valormax + 1
            End If
        Else
            newid = 1
        End If
        elem.ZALMETEC_ID = newid
        elem.ZALMETEC_CLAVE = valorclave
        elem.ZALMETEC_DESCRIPCION = pdesc
        elem.ZALMETEC_MANTENIMIENTO = pantalla
        elem.ZALMETEC_TIPOARCHIVO = ptipo
        elem.ZALMETEC_USER = usuario
        elem.ZALMETEC_FECHAALTA = Today
        ' Gets the subfolder configured for this screen and type.
        Dim sbcarpeta As String = getSubCarpetaFromTipo(ptipo)
        elem.ZALMETEC_NOMBREARCHIVO = preparacarpetafinal(sbcarpeta, pfile, pmove)
        getDC.AddToZALMETEC_VINCULDET(elem)
        getDC.SaveChanges()
    End Sub

    Private Sub BTGRABA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTGRABA.Click
        Try
            ' All three fields are required; if any is empty, nothing is saved and the panel stays
            ' open.
            If TBDESCRIP.TextBoxArea.Text = "" Or CBTIPO.SelectedValue = "" Or TBFILE.TextBoxArea.Text = "" Then
                MsgBox("Debe rellenar todos los campos.")
                Exit Sub
            End If
            If idactual = 0 Then ' Es nuevo archivo
                AltaArchivo(TBDESCRIP.TextBoxArea.Text, "", TBFILE.TextBoxArea.Text, CBTIPO.SelectedValue, True)
            Else
                ' When editing, key, description and type are saved. The stored file stays where it
                ' is even when the type changes; another file picked in TBFILE is moved in and stored.
                Dim lin As WeltaRex.v10ZalmetecModel.ZALMETEC_VINCULDET = (From da In getDC.ZALMETEC_VINCULDET Where da.ZALMETEC_ID = idactual).First
                lin.ZALMETEC_CLAVE = valorclave
                lin.ZALMETEC_DESCRIPCION = TBDESCRIP.TextBoxArea.Text
                lin.ZALMETEC_MANTENIMIENTO = pantalla
                lin.ZALMETEC_TIPOARCHIVO = CBTIPO.SelectedValue
                ' The text is compared with the stored full path, so only a newly picked file path
                ' triggers a move.
                If TBFILE.TextBoxArea.Text <> lin.ZALMETEC_NOMBREARCHIVO Then
                    lin.ZALMETEC_NOMBREARCHIVO = preparacarpetafinal(getSubCarpetaFromTipo(CBTIPO.SelectedValue), TBFILE.TextBoxArea.Text, True)
                End If
                getDC.SaveChanges()
            End If

            PANEL.Visible = False
            Me.Height = 382
            ' The grid is reloaded so the new or edited row appears.
            configuragrid()
        Catch ex As Exception
            ' The panel stays open with what was typed.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the file-name cell opens the file. Any other cell loads that row into the
    ''' panel for editing.
    ''' </summary>
    Private Sub Doble_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim celda As Xceed.Grid.Cell = CType(sender, Xceed.Grid.Cell)
            Dim fila As Xceed.Grid.DataRow = CType(celda.ParentRow, Xceed.Grid.DataRow)

            If celda.FieldName <> "ZALMETEC_NOMBREARCHIVO" Then ' no puedo visualizar la descripción
                ' The type list is rebound before selecting the stored type, so the stored value
                ' must exist in the list to show.
                Dim tipos = (From ti In getDC.ZALMETEC_VINCULTIP Where ti.ZALMETEC_MANTENIMIENTO = pantalla Select New With {.CODIGO = ti.ZALMETEC_TIPOARCHIVO, .DESC = ti.ZALMETEC_TIPOARCHIVO}).ToList()
                With CBTIPO
                    .DataSource = tipos
                    .DisplayMember = "DESC"
                    .ValueMember = "CODIGO"
                    .SelectedIndex = 0
                End With
                ' Setting the id makes the next BTGRABA update this row.
                idactual = fila.Cells("ZALMETEC_ID").Value
                Dim lin As WeltaRex.v10ZalmetecModel.ZALMETEC_VINCULDET = (From da In getDC.ZALMETEC_VINCULDET Where da.ZALMETEC_ID = idactual).First
                CBTIPO.SelectedValue = lin.ZALMETEC_TIPOARCHIVO
                TBDESCRIP.TextBoxArea.Text = lin.ZALMETEC_DESCRIPCION
                TBFILE.TextBoxArea.Text = lin.ZALMETEC_NOMBREARCHIVO
                PANEL.Visible = True
                Me.Height = 485
            Else
                Try
                    ' Process.Start with a file path opens it with the program Windows associates
                    ' with its type.
                    System.Diagnostics.Process.Start(celda.Value)
                Catch ex As Exception
                    MsgBox("El tipo de archivo vinculado es incorrecto o windows es incapaz de abrirlo con el software instalado.")
                End Try

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BTBORRA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTBORRA.Click
        ' Only the first selected row is deleted.
        If GRIDCABE.SelectedRows.Count = 0 Then Exit Sub
        Dim fila As Xceed.Grid.DataRow = CType(GRIDCABE.SelectedRows(0), Xceed.Grid.DataRow)
        If MessageBox.Show("Esta seguro?", "Eliminación de Vínculos", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            Dim idborrar As Integer = fila.Cells("ZALMETEC_ID").Value
            Dim f As WeltaRex.v10ZalmetecModel.ZALMETEC_VINCULDET = (From apo In getDC.ZALMETEC_VINCULDET Where apo.ZALMETEC_ID = idborrar Select apo).First
            ' Removes only the database row; the file in the folder is left in place.
            getDC.DeleteObject(f)
            getDC.SaveChanges()
            configuragrid()
        End If
    End Sub

    ''' <summary>
    ''' Builds raiz\subfolder\filename. For example, raiz "C:\Docs\123", tipo "PLANOS" and file
    ''' "D:\tmp\a.pdf" give "C:\Docs\123\PLANOS\a.pdf", and a blank tipo puts the file directly
    ''' under raiz. The folder is created first, and the destination path is returned whether or not
    ''' the file was moved.
    ''' </summary>
    Private Function preparacarpetafinal(ByVal tipo As String, ByVal file As String, ByVal pmove As Boolean) As String
        Dim raizcompleta As String = raiz + "\"
        If tipo.Trim.Length > 0 Then
            raizcompleta = raizcompleta + tipo + "\"
        End If
        tools.files_CreaCarpeta(raizcompleta)
        ' Handles both kinds of separator. A name with no separator gives -1 + 1 = 0, so the whole
        ' string is kept.
        Dim archivodestino As String = raizcompleta + file.Substring(file.LastIndexOfAny({"\"c, "/"c}) + 1)
        If pmove Then
            ' When the destination already exists, the file is moved with overwrite only if the
            ' user answers Yes; otherwise the source file stays where it is.
            If tools.files_ExisteArchivo(archivodestino) Then
                If MessageBox.Show("Este archivo ya existe en la carpeta destino. Desea sobrescribirlo?", _
                               "Mover Archivo", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    tools.files_MueveArchivo(file, archivodestino, True)
                End If
            Else
                tools.files_MueveArchivo(file, archivodestino, False)
            End If
        End If
        Return archivodestino
    End Function

    ''' <summary>
    ''' Returns the ZALMETEC_SUBRUTA configured for this screen and type, or Nothing if there is no
    ''' matching row.
    ''' </summary>
    Public Function getSubCarpetaFromTipo(ByVal ptipo As String) As String
        Return (From c In getDC.ZALMETEC_VINCULTIP Where c.ZALMETEC_MANTENIMIENTO = pantalla And c.ZALMETEC_TIPOARCHIVO = ptipo Select c.ZALMETEC_SUBRUTA).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Sets raiz from the ZALMETEC_VINCULCAB route for pantalla. When pcreate is true, the folder
    ''' is also created on disk.
    ''' </summary>
    Public Sub PreparaRaiz(ByVal pcreate As Boolean)
        Dim carpetaraiz As String = ""
        Dim vinculcab As WeltaRex.v10ZalmetecModel.ZALMETEC_VINCULCAB = (From a In getDC.ZALMETEC_VINCULCAB Where a.ZALMETEC_MANTENIMIENTO = pantalla Select a).First()
        Dim rutaraiz As String = vinculcab.ZALMETEC_RUTA
        If PathCompleto.Length = 0 Then
            ' The last path segment names a column of the record's table, optionally wrapped in
            ' "@@". For example, "C:\Docs\@@CARPETA@@" gives carpetaraiz "C:\Docs\" and column "CARPETA".
            Dim datos As String = rutaraiz.Substring(rutaraiz.LastIndexOf("\") + 1)
            carpetaraiz = rutaraiz.Replace(datos, "").Trim
            datos = datos.Replace("@@", "").Trim
            ' buscamos el directorio específico en la tabla BBDD
            Dim sql As String = "SELECT " & datos & " from " & vinculcab.ZALMETEC_MANTENIMIENTO & " where " & vinculcab.ZALMETEC_CAMPOCLAVEMANT & "='" & Replace(valorclave, "'", "''") & "'"
            Dim resu As String
            Try
                Dim rgdatos As DataSet = ExecuteSql(getDC(), sql)
                ' If the query returns no rows, Rows(0) throws. The catch then shows the SQL and
                ' exits, so raiz keeps its previous value.
                resu = rgdatos.Tables(0).Rows(0)(datos).ToString.Trim
            Catch ex As Exception
                MsgBox("Error en consulta de directorio raiz, algun elemento de la configuración es erroneo." & vbCrLf & sql)
                Exit Sub
            End Try
            carpetaraiz = carpetaraiz & resu
        Else
            ' For example, route "C:\Docs\" with PathCompleto "123" gives "C:\Docs\123", while a
            ' PathCompleto of "C:\Docs\123" is used as it stands.
            If Not PathCompleto.Contains(rutaraiz) Then
                carpetaraiz = rutaraiz & PathCompleto
            Else
                carpetaraiz = PathCompleto
            End If
        End If
        If pcreate Then tools.files_CreaCarpeta(carpetaraiz)
        ' raiz is assigned only at the end, so any earlier exit leaves the previous root
        ' unchanged.
        raiz = carpetaraiz
    End Sub

    Private Sub BTREFRESH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTREFRESH.Click
        ' Reloads the rows from the database, so links added from elsewhere appear.
        configuragrid()
    End Sub
End Class
