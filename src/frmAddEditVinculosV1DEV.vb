' Adds or edits one link row in ZALMETEC_VINCULDET for a given screen (pantalla) and key value.
' Load fills the type list for the screen, reads an existing row when an ID above zero was passed,
' and has PreparaRaiz work out and create the root folder that later copies go into. A "URL" type
' stores the typed text as it is, while every other type copies the chosen file under the root
' through preparacarpetafinal and stores the copied path. All entity queries and saves share the
' one context that getDC builds on first use. While inload is True, the type change handler does
' nothing.
Imports System.Data.Entity.Core.EntityClient
Imports DevExpress.XtraEditors
Imports WeltaRex.v10ZalmetecModel

Public Class frmAddEditVinculosV1DEV
    ''' <summary>
    ''' Created on the first getDC call and reused for the life of the form, so a row read on load
    ''' or on save is tracked by the same context that later runs SaveChanges.
    ''' </summary>
    Dim APTO As v10ZalmetecEntities

    Dim conect, pantalla As String
    ''' <summary>
    ''' Zero means a new row is being added, and any other value is the ZALMETEC_ID being edited.
    ''' </summary>
    Dim idactual As Integer
    Dim tools As New clsTools
    Dim PathCompleto As String
    Dim ValorClave As String
    ''' <summary>
    ''' Set only when PreparaRaiz reaches its end without an exception; otherwise it stays Nothing,
    ''' which preparacarpetafinal checks before copying.
    ''' </summary>
    Dim raiz As String
    ''' <summary>
    ''' Read by PreparaRaiz only when PathCompleto is not empty; while it is False, a PathCompleto
    ''' that does not contain the configured root gets that root put in front of it.
    ''' </summary>
    Dim raiznueva As Boolean
    Dim usuario As String
    ''' <summary>
    ''' True while Load fills and sets cbtipos, so cbtipos_EditValueChanged skips its database
    ''' lookup during loading.
    ''' </summary>
    Dim inload As Boolean = False

    ''' <summary>
    ''' An optional path from the caller; when given, Load puts it in the file box and selects the
    ''' type configured under S3I_VINCULTIP.
    ''' </summary>
    Private Filename As String = Nothing

    Public Sub New(ByVal m_pantalla As String, ByVal m_id As Integer?, ByVal M_pathCompleto As String, ByVal m_valorclave As String, ByVal m_usuario As String, ByVal m_conexion As String, Optional ByVal _filename As String = Nothing)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        pantalla = m_pantalla
        ' A missing ID becomes 0, which turns the form into an add form.
        If m_id.HasValue Then
            idactual = m_id
        Else
            idactual = 0
        End If
        PathCompleto = M_pathCompleto
        ValorClave = m_valorclave
        usuario = m_usuario
        conect = m_conexion
        Filename = _filename

    End Sub
    Private Sub frmAddEditVinculosV1DEV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            inload = True
            ' Only the types configured for this screen are listed, and ItemIndex 0 preselects the
            ' first one for a new link.
            Dim lista = (From ti In getDC.ZALMETEC_VINCULTIP Where ti.ZALMETEC_MANTENIMIENTO = Me.pantalla Select ti).ToList
            Me.cbtipos.Properties.DataSource = lista
            cbtipos.Properties.ForceInitialize()
            cbtipos.ItemIndex = 0
            If idactual > 0 Then
                ' First throws when no row has this ID; the Catch shows the message, and the form
                ' keeps whatever was filled before that point.
                Dim det = (From da In getDC.ZALMETEC_VINCULDET Where da.ZALMETEC_ID = idactual).First
                cbtipos.EditValue = det.ZALMETEC_TIPOARCHIVO
                txtDescripcion.Text = det.ZALMETEC_DESCRIPCION
                txtArchivo.Text = det.ZALMETEC_NOMBREARCHIVO
            End If

            ' Runs on every load, for edits too, so the root folder exists before any file is
            ' browsed or copied.
            PreparaRaiz()
            If Not String.IsNullOrEmpty(Filename) Then
                txtArchivo.Text = Filename
                ' ZALMETEC_DESCCONFIG of this config row is the type value to select for a
                ' passed-in file. When the row is missing, Exit Sub skips the handler call below,
                ' but Finally still clears inload.
                Dim rs = (From ti In getDC.ZALMETEC_CONFIG Where ti.ZALMETEC_IDCONFIG = "S3I_VINCULTIP" Select ti).FirstOrDefault
                If rs Is Nothing Then
                    XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "No esta configurado el Zalmetec_config 'S3I_VINCULTIP'.", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                cbtipos.EditValue = rs.ZALMETEC_DESCCONFIG
            End If
            inload = False
            ' The type was set while the handler was held off, so the search button follows it now.
            cbtipos_EditValueChanged(cbtipos, EventArgs.Empty)
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            inload = False
        End Try
    End Sub
    Private Sub PreparaRaiz()
        Try
            Dim carpetaraiz As String = ""
            ' First requires a VINCULCAB row for this screen; without one the exception is shown
            ' at the outer Catch and raiz stays Nothing.
            Dim vinculcab = (From a In getDC.ZALMETEC_VINCULCAB Where a.ZALMETEC_MANTENIMIENTO = Me.pantalla Select a).First
            Dim rutaraiz As String = vinculcab.ZALMETEC_RUTA
            If PathCompleto.Length = 0 Then
                ' With an empty PathCompleto, the last segment of ZALMETEC_RUTA names a column
                ' wrapped in "@@". For example, "C:\Docs\@@CODCLI@@" gives carpetaraiz "C:\Docs\"
                ' and column CODCLI, and reading CODCLI for key "C7" gives a root of "C:\Docs\C7".
                ' Replace removes every occurrence of that segment from the path, not only the
                ' last one.
                Dim campoctrl As String = rutaraiz.Substring(rutaraiz.LastIndexOf("\") + 1)
                carpetaraiz = rutaraiz.Replace(campoctrl, "").Trim
                campoctrl = campoctrl.Replace("@@", "").Trim
                ' Single quotes in ValorClave are doubled so it stays one SQL string literal; the
                ' column, table and key field names are taken from VINCULCAB as they are.
                Dim consulta As String = "SELECT " & campoctrl & " from " & vinculcab.ZALMETEC_MANTENIMIENTO & " where " & vinculcab.ZALMETEC_CAMPOCLAVEMANT & "='" & If(Me.ValorClave, "").Replace("'", "''") & "'"
                Dim carp As String

                Try
                    Dim ds = Me.ExecuteSql(getDC, consulta)
                    ' When no record matches the key, Rows(0) throws. The message then shows the
                    ' query text, and Exit Sub leaves raiz as Nothing.
                    carp = ds.Tables(0).Rows(0)(campoctrl).ToString.Trim
                Catch ex As Exception
                    MsgBox("Error en consulta de directorio raiz, algun elemento de la configuración es erroneo." + vbNewLine + consulta)
                    Exit Sub
                End Try
                carpetaraiz = carpetaraiz & carp
            Else
                If raiznueva = False Then
                    ' A PathCompleto that does not contain the root is appended to it with no
                    ' separator added, so "C:\Docs\" and "C7" give "C:\Docs\C7".
                    If PathCompleto.Contains(rutaraiz) = False Then
                        carpetaraiz = rutaraiz & PathCompleto
                    Else
                        carpetaraiz = PathCompleto
                    End If
                Else
                    carpetaraiz = PathCompleto
                End If
            End If
            ' The folder is created before raiz is assigned, so raiz stays unset if creation
            ' throws.
            tools.files_CreaCarpeta(carpetaraiz)
            raiz = carpetaraiz
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Runs raw SQL on the SqlConnection under the entity context and returns the filled DataSet.
    ''' The query runs only when the connection was not open on entry, and Finally then closes it
    ''' again; when it was already open, no query runs and the result is Nothing.
    ''' </summary>
    Public Function ExecuteSql(ByVal c As System.Data.Entity.Core.Objects.ObjectContext, ByVal sql As String) As DataSet
        Dim ec As EntityConnection = c.Connection
        ' This cast relies on getDC building the context with the System.Data.SqlClient provider.
        Dim sc As SqlClient.SqlConnection = ec.StoreConnection

        Dim vConexionAbierta As ConnectionState = sc.State
        Try
            If vConexionAbierta <> ConnectionState.Open Then
                'Se abre la conexión
                sc.Open()
                'Se prepara el comando para SqlServer
                Dim comm As SqlClient.SqlCommand = sc.CreateCommand
                'Se prepara el comando a ejecutar
                comm.CommandText = sql
                'Se ejecuta el comando
                Dim sqlDa As New SqlClient.SqlDataAdapter(comm)
                Dim ds As New DataSet
                sqlDa.Fill(ds)
                Return ds
            End If
        Catch ex As Exception
            Throw
        Finally
            'Dependiendo de si la conexión estaba ya abierta... 
            If vConexionAbierta <> ConnectionState.Open Then
                'La conexión se cierra o no
                sc.Close()
            End If
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds the entity connection string from conect, with the model's csdl, ssdl and msl
    ''' resources and multiple active result sets. It creates the context once; every later call
    ''' returns the same instance.
    ''' </summary>
    Public Function getDC() As v10ZalmetecEntities
        If APTO Is Nothing Then


            Dim connectionStringDentidades As String = _
"metadata=res://*/Model.ZalmetecToolsV6.csdl|res://*/Model.ZalmetecToolsV6.ssdl|res://*/Model.ZalmetecToolsV6.msl;provider=System.Data.SqlClient;" + _
"provider connection string=""" & Me.conect & ";multipleactiveresultsets=True;App=EntityFramework"""

            Dim xConn As New EntityConnection(connectionStringDentidades)

            APTO = New v10ZalmetecEntities(xConn)

        End If
        Return APTO
    End Function

    Private Sub butSearch_Click(sender As Object, e As EventArgs) Handles butSearch.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.InitialDirectory = raiz
            Dim x = ofd.ShowDialog
            If x = DialogResult.OK Then
                txtArchivo.Text = ofd.FileName
            End If
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbtipos_EditValueChanged(sender As Object, e As EventArgs) Handles cbtipos.EditValueChanged
        ' Uses its own connection from conect rather than the entity context; Finally closes it
        ' even when inload skipped the query.
        Dim dm As New Zalmetec.clsDataManager(Me.conect, Zalmetec.clsDataManager.providerType.SqlClient)
        Try
            If Not inload Then
                Dim x As String = cbtipos.EditValue
                dm.OpenConnection()
                ' Doubling the quotes keeps the screen and type values as single SQL literals, and
                ' the result is the ZALMETEC_CODTIPO of the selected type.
                Dim code = dm.ExecuteScalarQueryObject("SELECT ZALMETEC_CODTIPO FROM ZALMETEC_VINCULTIP WHERE ZALMETEC_MANTENIMIENTO = '" & If(Me.pantalla, "").Replace("'", "''") & "' AND ZALMETEC_TIPOARCHIVO = '" & If(x, "").Replace("'", "''") & "'", False)
                If code IsNot Nothing Then
                    x = code.ToString()
                    butSearch.Enabled = Not x.Equals("WEB")
                End If
                ' The final state overrides the line above. Search stays enabled unless x is
                ' "WEB", where x is the type code found, or the combo value itself when no code
                ' was found; for example, a code of "PDF" leaves it enabled.
                butSearch.Enabled = True
                If x IsNot Nothing AndAlso x <> "" Then
                    If x = "WEB" Then
                        butSearch.Enabled = False
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dm.CloseConnection()
        End Try

    End Sub

    Private Sub buttCancel_Click(sender As Object, e As EventArgs) Handles buttCancel.Click
        Me.Close()
    End Sub

    Private Sub buttGrabar_Click(sender As Object, e As EventArgs) Handles buttGrabar.Click
        Try
            ' Or evaluates both tests. Both the description and the file text must be non-empty,
            ' while the type is not checked here.
            If String.IsNullOrEmpty(txtDescripcion.Text) Or String.IsNullOrEmpty(txtArchivo.Text) Then
                XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Debe rellenar todos los campos", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' A "URL" type keeps txtArchivo as typed with no copy; every other type goes through
            ' preparacarpetafinal and stores the copied path.
            If cbtipos.EditValue = "URL" Then
                If idactual = 0 Then
                    Dim ult As New ZALMETEC_VINCULDET
                    Dim nuevocod As Integer = 0
                    Dim tipo As String = cbtipos.EditValue
                    ' A new ID is the highest existing ZALMETEC_ID plus one, e.g. a maximum of 41
                    ' gives 42; an empty table or a maximum of 0 gives 1.
                    If (From cc In getDC.ZALMETEC_VINCULDET).Count > 0 Then
                        Dim maxid As Integer = (From cc In getDC.ZALMETEC_VINCULDET Select cc.ZALMETEC_ID).Max
                        If maxid = 0 Then
                            nuevocod = 1
                        Else
                            nuevocod = maxid + 1
                        End If
                    Else
                        nuevocod = 1
                    End If
                    ult.ZALMETEC_ID = nuevocod
                    ult.ZALMETEC_CLAVE = ValorClave
                    ult.ZALMETEC_DESCRIPCION = txtDescripcion.Text
                    ult.ZALMETEC_MANTENIMIENTO = Me.pantalla
                    ult.ZALMETEC_TIPOARCHIVO = cbtipos.EditValue
                    ult.ZALMETEC_USER = Me.usuario
                    ult.ZALMETEC_FECHAALTA = Today
                    Dim subruta = (From c In getDC.ZALMETEC_VINCULTIP Where c.ZALMETEC_MANTENIMIENTO = Me.pantalla And c.ZALMETEC_TIPOARCHIVO = tipo Select c.ZALMETEC_CODTIPO).FirstOrDefault()
                    ult.ZALMETEC_NOMBREARCHIVO = txtArchivo.Text
                    getDC.AddToZALMETEC_VINCULDET(ult)
                    getDC.SaveChanges()
                Else
                    ' Editing changes only key, description, screen, type and file name;
                    ' ZALMETEC_USER and ZALMETEC_FECHAALTA keep their values from when the row was
                    ' added.
                    Dim det = (From da In getDC.ZALMETEC_VINCULDET Where da.ZALMETEC_ID = idactual).First
                    det.ZALMETEC_CLAVE = ValorClave
                    det.ZALMETEC_DESCRIPCION = txtDescripcion.Text
                    det.ZALMETEC_MANTENIMIENTO = pantalla
                    det.ZALMETEC_TIPOARCHIVO = cbtipos.EditValue
                    det.ZALMETEC_NOMBREARCHIVO = txtArchivo.Text
                    getDC.SaveChanges()
                End If
            Else
                If idactual = 0 Then

                    ' The row is numbered and filled as in the URL branch, but the stored file
                    ' name is the path of the copy under the root.
                    Dim ult As New ZALMETEC_VINCULDET
                    Dim nuevocod As Integer = 0
                    If (From cc In getDC.ZALMETEC_VINCULDET).Count > 0 Then
                        Dim maxid As Integer = (From cc In getDC.ZALMETEC_VINCULDET Select cc.ZALMETEC_ID).Max
                        If maxid = 0 Then
                            nuevocod = 1
                        Else
                            nuevocod = maxid + 1
                        End If
                    Else
                        nuevocod = 1
                    End If
                    ult.ZALMETEC_ID = nuevocod
                    ult.ZALMETEC_CLAVE = ValorClave
                    ult.ZALMETEC_DESCRIPCION = txtDescripcion.Text
                    ult.ZALMETEC_MANTENIMIENTO = Me.pantalla
                    ult.ZALMETEC_USER = Me.usuario
                    ult.ZALMETEC_FECHAALTA = Today
                    ult.ZALMETEC_TIPOARCHIVO = cbtipos.EditValue
                    Dim tipo As String = cbtipos.EditValue
                    ' First requires a VINCULTIP row for this screen and type, or the exception is
                    ' shown and nothing is saved. ZALMETEC_SUBRUTA names the subfolder under raiz.
                    Dim subruta = (From c In getDC.ZALMETEC_VINCULTIP Where c.ZALMETEC_MANTENIMIENTO = Me.pantalla And c.ZALMETEC_TIPOARCHIVO = tipo Select c.ZALMETEC_SUBRUTA).First()
                    ult.ZALMETEC_NOMBREARCHIVO = preparacarpetafinal(subruta, txtArchivo.Text)
                    ' A failed copy was shown; nothing is saved and the dialog stays open.
                    If ult.ZALMETEC_NOMBREARCHIVO Is Nothing Then Exit Sub
                    getDC.AddToZALMETEC_VINCULDET(ult)
                    getDC.SaveChanges()
                Else
                    Dim det = (From da In getDC.ZALMETEC_VINCULDET Where da.ZALMETEC_ID = idactual).First
                    det.ZALMETEC_CLAVE = ValorClave
                    det.ZALMETEC_DESCRIPCION = txtDescripcion.Text
                    det.ZALMETEC_MANTENIMIENTO = pantalla
                    det.ZALMETEC_TIPOARCHIVO = cbtipos.EditValue
                    ' Another file picked for the link is copied in and stored, as a new link's is.
                    If txtArchivo.Text <> det.ZALMETEC_NOMBREARCHIVO Then
                        Dim tipo As String = cbtipos.EditValue
                        det.ZALMETEC_NOMBREARCHIVO = preparacarpetafinal((From c In getDC.ZALMETEC_VINCULTIP Where c.ZALMETEC_MANTENIMIENTO = Me.pantalla And c.ZALMETEC_TIPOARCHIVO = tipo Select c.ZALMETEC_SUBRUTA).First(), txtArchivo.Text)
                        If det.ZALMETEC_NOMBREARCHIVO Is Nothing Then Exit Sub
                    End If
                    getDC.SaveChanges()
                End If
            End If
            ' The form closes only after a successful save; any exception is shown and the form
            ' stays open with the input kept.
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' Copies the file into raiz\tipo\ under its own name, e.g. raiz "C:\Docs\C7", tipo "FACT",
    ''' file "D:\in\a.pdf" gives "C:\Docs\C7\FACT\a.pdf". A name with no "\" or "/" gives
    ''' LastIndexOfAny -1, so the whole name is kept.
    ''' </summary>
    Private Function preparacarpetafinal(ByVal tipo As String, ByVal file As String) As String
        Try
            ' Without a root (PreparaRaiz said why when the form loaded) nothing is copied.
            If raiz Is Nothing Then Exit Function
            Dim nuevoarchivo As String
            Dim rutacarpeta As String = raiz & "\" & tipo & "\"
            tools.files_CreaCarpeta(rutacarpeta)
            nuevoarchivo = rutacarpeta & file.Substring(file.LastIndexOfAny({"\"c, "/"c}) + 1)
            ' When the user declines to overwrite, nothing is copied, but the existing file still
            ' passes the check below, so its path is returned and stored.
            If tools.files_ExisteArchivo(nuevoarchivo) = True Then
                Dim x = MessageBox.Show("Este archivo ya existe en la carpeta destino. Desea sobrescribirlo?", "Mover Archivo", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                If x = DialogResult.Yes Then
                    tools.files_CopiaArchivo(file, nuevoarchivo, True)
                End If
            Else
                tools.files_CopiaArchivo(file, nuevoarchivo, False)
            End If
            ' The copy shows its own failure; a file that is not there gives Nothing.
            If Not tools.files_ExisteArchivo(nuevoarchivo) Then Exit Function
            Return nuevoarchivo
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
End Class
