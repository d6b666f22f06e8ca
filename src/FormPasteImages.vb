' This form turns the rich-edit content into a PDF named after the entered description, in a
' per-user application-data folder. If the output-path flag is set, the form closes and leaves
' that PDF at rutafinal for the caller. Otherwise the save click calls PreparaRaiz to settle raiz,
' and preparacarpetafinal copies the PDF under raiz\subroute. A new link row is then saved, and
' the temporary PDF is deleted. Every query goes through the one context that getDC creates on
' first use.
Imports WeltaRex.v10ZalmetecModel
Imports ChilkatDotNet2
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors
Imports System.Data.Entity.Core.Objects
Imports System.Data.SqlClient
Imports WeltaRex.Tools.ZalmetecTools
Public Class FormPasteImages
	''' <summary>
	''' The entity context is built lazily by getDC and reused for the whole life of the form.
	''' </summary>
	Private APTO As v10ZalmetecEntities
	Private conect As String
    Private pantalla As String, idactual As Integer
    Dim tools As New clsTools
    Dim PathCompleto As String 'path completo de la carpeta

    ''' <summary>
    ''' The key of the record the document belongs to. It filters the root-folder query and is
    ''' stored on the new link row.
    ''' </summary>
    Dim ValorClave As String 'Valor Campo Clave

    ''' <summary>
    ''' Set only by PreparaRaiz, and only after the folder has been created. Nothing means no root
    ''' could be prepared.
    ''' </summary>
    Dim raiz As String
    Dim raiznueva As Boolean
    Dim usuario As String
    Dim inload As Boolean = False
    ''' <summary>
    ''' When True, the save only exports the PDF and closes, with no database work.
    ''' </summary>
    Dim rutaSalida As Boolean

    ''' <summary>
    ''' Public so the caller can read where the PDF was written after the form closes.
    ''' </summary>
    Public rutafinal As String
    Sub New(ByVal m_pantalla As String, ByVal m_id As Integer?, ByVal M_pathCompleto As String, ByVal m_valorclave As String, ByVal m_usuario As String, ByVal m_conexion As String, Optional ByVal RutadeSalida As Boolean = False)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        pantalla = m_pantalla
        ' A missing id is stored as 0.
        If m_id IsNot Nothing Then
            idactual = m_id
        Else
            idactual = 0

        End If
        PathCompleto = M_pathCompleto
        ValorClave = m_valorclave
        usuario = m_usuario
        conect = m_conexion
        rutaSalida = RutadeSalida
    End Sub

    Private Sub FormPasteImages_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Opens the context's underlying SQL connection and fills a DataSet with the query. In Finally
    ''' it closes the connection only when this call was the one that opened it.
    ''' </summary>
    Public Function ExecuteSql(c As ObjectContext, sql As String) As DataSet
        Dim conn As EntityClient.EntityConnection = c.Connection
        Dim sqlconn As SqlConnection = conn.StoreConnection
        Dim state As ConnectionState = sqlconn.State
        Try
            If state <> ConnectionState.Open Then
                sqlconn.Open()
                Dim sqlCommand As SqlCommand = sqlconn.CreateCommand()
                sqlCommand.CommandText = sql
                Dim sqlAdapter = New SqlDataAdapter(sqlCommand)
                Dim sqlDt As New DataSet
                sqlAdapter.Fill(sqlDt)
                Return sqlDt
            End If
        Catch ex As Exception
            Throw
        Finally
            If state <> ConnectionState.Open Then sqlconn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Works out the destination root from the configuration row for pantalla. With no
    ''' PathCompleto, the last segment of the configured path names a column, and that column's
    ''' value for the current key gives the record folder.
    ''' </summary>
    Private Sub PreparaRaiz()
        Try
			'Bloco de datos en el que se almacenan los datos para configurar esta pantalla
			Dim rdlocal As String = ""
			Dim tablas = getDC.ZALMETEC_VINCULCAB
            Dim tablasc = (From c In tablas
            Where c.ZALMETEC_MANTENIMIENTO = pantalla
            Select c).First

            Dim config As String
            config = tablasc.ZALMETEC_RUTA

            If PathCompleto.Length = 0 Then

                Dim carpeta As String
                ' Example: config "C:\Docs\@@CARPETA" gives carpeta "@@CARPETA" and rdlocal
                ' "C:\Docs\". Dropping "@@" leaves the column name "CARPETA".
                carpeta = config.Substring(config.LastIndexOf("\") + 1) 'carpeta que almacena


                'obtenemos la raiz
                rdlocal = config.Replace(carpeta, "").Trim
                carpeta = carpeta.Replace("@@", "").Trim


                ' Single quotes in the key are doubled, so O'Neil is sent as 'O''Neil'.
                Dim cadsql As String = "SELECT " & carpeta & " from " & tablasc.ZALMETEC_MANTENIMIENTO & " where " & tablasc.ZALMETEC_CAMPOCLAVEMANT + "='" & Replace(ValorClave, "'", "''") & "'"
				Dim dtnom As DataSet
				Dim carpetaregistro As String
				Try
					dtnom = ExecuteSql(getDC(), cadsql)
					carpetaregistro = dtnom.Tables(0).Rows(0).Item(carpeta).ToString.Trim
				Catch ex As Exception
                    MsgBox("Error en consulta de directorio raiz, algun elemento de la configuración es erroneo." + vbCrLf + cadsql)
                    Exit Sub
                End Try


                ' Continuing the example, a column value "Cliente1" makes the root
                ' "C:\Docs\Cliente1".
                rdlocal = rdlocal + carpetaregistro

			Else
				If Not raiznueva Then
                    ' A given path that does not already contain the configured root is prefixed
                    ' with it. Otherwise it is used as is.
                    If Not PathCompleto.Contains(config) Then
                        rdlocal = config + PathCompleto
                    Else
                        rdlocal = Me.PathCompleto
                    End If
                Else
					rdlocal = Me.PathCompleto

				End If

			End If

			' Creating the folder comes first, so raiz is only assigned a root that exists.
			tools.files_CreaCarpeta(rdlocal)
			raiz = rdlocal
		Catch ex As Exception
			XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

    Private Sub buttguardar_Click(sender As Object, e As EventArgs) Handles buttguardar.Click
        Try
            ' An empty description would give a file name of just ".pdf", so the save is refused.
            If String.IsNullOrEmpty(txtDescripcion.Text) Then
                XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, "La descripción no puede estar vacia.", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Else

                Dim carpetaAppData As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BriletorDocs")

                ' Asegurarse de que la carpeta existe
                If Not System.IO.Directory.Exists(carpetaAppData) Then
                    System.IO.Directory.CreateDirectory(carpetaAppData)
                End If

                ' The PDF is named after the description. An existing file with that name is
                ' deleted first so the export replaces it.
                ' Characters a file name cannot hold, such as "/" or ":", are left out of it.
                rutafinal = System.IO.Path.Combine(carpetaAppData, String.Join("", txtDescripcion.Text.Split(System.IO.Path.GetInvalidFileNameChars())) & ".pdf")
                If System.IO.File.Exists(rutafinal) Then
                    System.IO.File.Delete(rutafinal)

                End If
                ' ExportToPdf writes the PDF at the path built above. Any earlier file of that
                ' name has already been deleted.
                richcontrol.ExportToPdf(rutafinal)

                If Not rutaSalida Then

                    ' This must run before preparacarpetafinal, which builds the destination from
                    ' raiz. When the root cannot be found PreparaRaiz says why, and nothing is saved.
                    PreparaRaiz()
                    If raiz Is Nothing Then Exit Sub

                    Dim ficheroIn As New ZALMETEC_VINCULDET
                    Dim newid = 0
                    ' The new id is the highest existing id plus one: a maximum of 41 gives 42. An
                    ' empty table or a maximum of 0 gives 1.
                    If (getDC.ZALMETEC_VINCULDET.Select(Function(cc) cc).Count > 0) Then
                        Dim maxid As Integer = getDC.ZALMETEC_VINCULDET.Select(Function(cc) cc.ZALMETEC_ID).Max()
                        If (maxid = 0) Then
                            newid = 1
                        Else
                            newid = maxid + 1
                        End If
                    Else
                        newid = 1

                    End If


                    ficheroIn.ZALMETEC_ID = newid
                    ficheroIn.ZALMETEC_CLAVE = ValorClave
                    ficheroIn.ZALMETEC_DESCRIPCION = txtDescripcion.Text
                    ficheroIn.ZALMETEC_MANTENIMIENTO = pantalla
                    ficheroIn.ZALMETEC_USER = usuario
                    ficheroIn.ZALMETEC_FECHAALTA = Today


                    ' The file type comes from this configuration entry. Without it, a message is
                    ' shown and the save stops, leaving the PDF in AppData.
                    Dim configtip As ZALMETEC_CONFIG = getDC.ZALMETEC_CONFIG.Where(Function(ti) ti.ZALMETEC_IDCONFIG = "S3I_VINCULTIP").Select(Function(ti) ti).FirstOrDefault
                    If configtip Is Nothing Then
                        XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, "No esta configurado el Zalmetec_config 'S3I_VINCULTIP'.", "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Exit Sub
                    End If
                    ficheroIn.ZALMETEC_TIPOARCHIVO = configtip.ZALMETEC_DESCCONFIG
                    Dim tipoArchivo As String = configtip.ZALMETEC_DESCCONFIG

                    Dim tipo As String
                    ' First throws when no subroute exists for this screen and type. The outer
                    ' Catch then shows the message and nothing is saved.
                    tipo = getDC.ZALMETEC_VINCULTIP.Where(Function(c) c.ZALMETEC_MANTENIMIENTO = pantalla And c.ZALMETEC_TIPOARCHIVO = tipoArchivo).Select(Function(c) c.ZALMETEC_SUBRUTA).First

                    ficheroIn.ZALMETEC_NOMBREARCHIVO = preparacarpetafinal(tipo, rutafinal)
                    ' A failed copy was shown; the PDF stays in AppData and no link is saved.
                    If ficheroIn.ZALMETEC_NOMBREARCHIVO Is Nothing Then Exit Sub

                    ' The row is added and saved only after the copy has produced a destination
                    ' path.
                    getDC.AddToZALMETEC_VINCULDET(ficheroIn)

                    getDC.SaveChanges()
                    ' Removing the temporary PDF is best effort. A failure here does not undo the
                    ' saved link.
                    Try
                        System.IO.File.Delete(rutafinal)
                    Catch ex As Exception

                    End Try
                End If
                ' Reached in both modes once the work has succeeded. In the output-path mode the
                ' PDF stays at rutafinal.
                Me.Close()
            End If
        Catch ex As Exception
            XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub


    ''' <summary>
    ''' Wraps the stored SQL connection string in an entity connection string that points at the
    ''' model's metadata resources and enables multiple active result sets. The context is created
    ''' once and then reused.
    ''' </summary>
    Public Function getDC() As v10ZalmetecEntities
        If APTO Is Nothing Then
            Dim eConnString As String = "metadata=res://*/Model.ZalmetecToolsV6.csdl|res://*/Model.ZalmetecToolsV6.ssdl|res://*/Model.ZalmetecToolsV6.msl;provider=System.Data.SqlClient;provider connection string=" & Chr(34) & conect & ";multipleactiveresultsets=True;App=EntityFramework" & Chr(34)
            Dim EntityConnection As New EntityClient.EntityConnection(eConnString)
            APTO = New v10ZalmetecEntities(EntityConnection)
        End If
        Return APTO
    End Function

    ''' <summary>
    ''' Copies the file into raiz\tipo\ under its own name and returns the destination path, or
    ''' Nothing on failure. Example: raiz "C:\Docs\Cliente1", tipo "PDF" and file "...\Informe.pdf"
    ''' give "C:\Docs\Cliente1\PDF\Informe.pdf".
    ''' </summary>
    Private Function preparacarpetafinal(ByVal tipo As String, ByVal file As String) As String
        Try

            Dim ruta As String
            Dim rutac As String

            ruta = raiz + "\" + tipo + "\"
            tools.files_CreaCarpeta(ruta)

            ' LastIndexOfAny accepts either slash. With no slash at all, the index is -1 and the
            ' whole string is kept.
            rutac = ruta + file.Substring(file.LastIndexOfAny({"\"c, "/"c}) + 1)
            If tools.files_ExisteArchivo(rutac) Then
                Dim respuesta As DialogResult = MessageBox.Show("Este archivo ya existe en la carpeta destino. Desea sobrescribirlo?", "Mover Archivo", MessageBoxButtons.YesNo, MessageBoxIcon.Information)


                ' Answering No leaves the existing file in place. Because it still exists, the
                ' check below returns its path.
                If respuesta = Windows.Forms.DialogResult.Yes Then
                    tools.files_CopiaArchivo(file, rutac, True)

                End If
            Else
                tools.files_CopiaArchivo(file, rutac, False)

            End If
            ' The copy shows its own failure; a file that is not there gives Nothing.
            If Not tools.files_ExisteArchivo(rutac) Then Exit Function
            preparacarpetafinal = rutac

        Catch ex As Exception
            ' An exception shows its message and the function returns Nothing, so the caller saves
            ' no link.
            XtraMessageBox.Show(Me.LookAndFeel.ActiveLookAndFeel, ex.Message, "Atencion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
End Class
