Imports System.Windows.Forms
Imports System.Drawing.Printing

Public Class clsTools

    ''' <summary>
    ''' Sends one email through Chilkat and reports the outcome as a string. An empty string means
    ''' the send and the close both succeeded; any other value is the library's LastErrorText or a
    ''' fixed message, so callers test for "" rather than catching exceptions.
    ''' </summary>
    Public Function EnviaErrorToZalmetec(ByVal texto As String, ByVal empresa As String, ByVal localhost As String, ByVal aut As Boolean, ByVal user As String, ByVal pwd As String, ByVal from As String, ByVal para As String) As String

        Dim mailman As New Chilkat.MailMan

        ' UnlockComponent must succeed before the MailMan can send; on failure the method returns
        ' before any SMTP setting is applied.
        Dim success As Boolean = mailman.UnlockComponent("CHILKAT_UNLOCK_CODE")
        If (Not success) Then
            Return mailman.LastErrorText
        End If

        'Set the SMTP server.
        mailman.SmtpHost = localhost
        ' When aut is False no credentials are set, so the server is contacted without a login.
        If aut Then
            'Set the SMTP login/password (if required)
            mailman.SmtpUsername = user
            mailman.SmtpPassword = pwd
        End If


        'Create a new email object
        Dim email As New Chilkat.Email
        email.Subject = "Mensaje de error en " & empresa
        email.Body = texto
        email.From = from
        ' para is passed as both display name and address, so the single recipient shows its own
        ' address as its name.
        email.AddTo(para, para)

        success = mailman.SendEmail(email)
        If (Not success) Then
            Return mailman.LastErrorText
        End If

        ' The message has already been sent here, so a failed close still returns a non-empty
        ' string even though delivery went through.
        success = mailman.CloseSmtpConnection()
        If (Not success) Then
            Return "Connection to SMTP server not closed cleanly."
        End If

        Return ""

    End Function


    ''' <summary>
    ''' Builds a file-name-friendly string from the current time, whose ToString format follows the
    ''' current culture. Slashes and colons become hyphens and spaces are removed, so a value shaped
    ''' like "d/m/y h:mm:ss" becomes "d-m-yh-mm-ss".
    ''' </summary>
    Public Function DateTime_FechaHoraFile() As String
        Dim fecha As String

        fecha = Now().ToString.Replace("#", "").Replace(":", "-").Replace("/", "-").Trim.Replace(" ", "")

        Return fecha

    End Function

    ''' <summary>
    ''' Reads the file line by line into an ArrayList with one string per line and line breaks
    ''' removed, so an empty file gives an empty list. Errors from opening or reading are not caught
    ''' here.
    ''' </summary>
    Public Function Files_LeeFicheroTexto(ByVal Path As String) As ArrayList
        Dim sw As System.IO.StreamReader = New System.IO.StreamReader(Path)

        Dim texto As String = ""
        Dim langArray As ArrayList = New ArrayList

        Do
            texto = sw.ReadLine()
            ' ReadLine returns Nothing only at end of stream, so blank lines are kept as "" and
            ' only the end marker is skipped.
            If Not texto Is Nothing Then
                langArray.Add(texto)
            End If
        Loop Until texto Is Nothing
        sw.Close()

        Return langArray
    End Function

    ''' <summary>
    ''' Works like the overload above, but decodes with the given encoding instead of the reader's
    ''' default.
    ''' </summary>
    Public Function Files_LeeFicheroTexto(ByVal Path As String, ByVal encoding As System.Text.Encoding) As ArrayList
        Dim sw As System.IO.StreamReader = New System.IO.StreamReader(Path, encoding)

        Dim texto As String = ""
        Dim langArray As ArrayList = New ArrayList

        Do
            texto = sw.ReadLine()
            If Not texto Is Nothing Then
                langArray.Add(texto)
            End If
        Loop Until texto Is Nothing
        sw.Close()

        Return langArray
    End Function


    ''' <summary>
    ''' Counts only files directly in path, not those in subfolders. On any error it shows a message
    ''' box and returns 0, so 0 means either an empty folder or a failure.
    ''' </summary>
    Public Function Files_CuentaArchivos(ByVal path As String) As Integer
        Try

            Dim numFiles As Integer

            Dim Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
            Files = My.Computer.FileSystem.GetFiles(path)

            numFiles = Files.Count

            Return numFiles

        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en Files_CuentaArchivos")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Deletes top-level files only and leaves subfolders untouched. The first failed delete shows
    ''' a message and ends the loop, so the remaining files stay.
    ''' </summary>
    Public Sub Files_VaciaCarpeta(ByVal path As String)
        Try
            For Each archivo As String In System.IO.Directory.GetFiles(path)
                System.IO.File.Delete(archivo)
            Next

        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en Files_VaciaCarpeta")
        End Try
    End Sub

    ''' <summary>
    ''' Returns full paths, including every subfolder when Subd is True. GetFiles builds its whole
    ''' collection before the loop runs, so on an error the message is shown and an empty list is
    ''' returned.
    ''' </summary>
    Public Function Files_ListaArchivos(ByVal path As String, ByVal Subd As Boolean) As ArrayList
        Dim Index As Integer = 0
        Dim Files As New ArrayList

        Try
            If Subd = True Then
                For Each foundFile As String In My.Computer.FileSystem.GetFiles(path, Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, "*.*")

                    Files.Add(foundFile)
                Next
            Else
                For Each foundFile As String In My.Computer.FileSystem.GetFiles(path, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "*.*")

                    Files.Add(foundFile)
                Next
            End If

        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en Files_ListaArchivos")
        End Try

        Return Files
    End Function


    ''' <summary>
    ''' override decides whether an existing destination is replaced; when it is False, an existing
    ''' target raises an error that is shown in a message box.
    ''' </summary>
    Public Sub files_CopiaArchivo(ByVal PathOrigen As String, ByVal PathDestino As String, ByVal override As Boolean)
        Try
            My.Computer.FileSystem.CopyFile(PathOrigen, PathDestino, override)
        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en files_MueveArchivo")
        End Try
    End Sub

    Public Sub files_MueveArchivo(ByVal PathOrigen As String, ByVal PathDestino As String, ByVal override As Boolean)
        Try
            My.Computer.FileSystem.MoveFile(PathOrigen, PathDestino, override)
        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en files_MueveArchivo")
        End Try
    End Sub

    ''' <summary>
    ''' Any error, including a missing file, is ignored without a message.
    ''' </summary>
    Public Sub files_BorraArchivo(ByVal PathOrigen As String)
        Try
            My.Computer.FileSystem.DeleteFile(PathOrigen)
        Catch myerror As Exception
        End Try
    End Sub

    Public Function files_ExisteArchivo(ByVal PathOrigen As String) As Boolean
        Return System.IO.File.Exists(PathOrigen)
    End Function

    ''' <summary>
    ''' Returns the size in bytes; for a missing file, Length throws FileNotFoundException, which is
    ''' not caught here.
    ''' </summary>
    Public Function files_TamañoArchivo(ByVal PathOrigen As String) As Long
        Dim dato As New System.IO.FileInfo(PathOrigen)
        Return dato.Length
    End Function

    ''' <summary>
    ''' Returns the extension with its leading dot, such as ".txt", or "" when the name has none.
    ''' </summary>
    Public Function files_ExtensionArchivo(ByVal PathOrigen As String) As String
        Dim dato As New System.IO.FileInfo(PathOrigen)
        Return dato.Extension.Trim
    End Function

    Public Function files_ExisteCarpeta(ByVal PathOrigen As String) As Boolean
        Return System.IO.Directory.Exists(PathOrigen)
    End Function

    ''' <summary>
    ''' The check leaves an existing folder as it is; CreateDirectory also creates any missing
    ''' parent folders.
    ''' </summary>
    Public Sub files_CreaCarpeta(ByVal Path As String)
        Try
            If Not files_ExisteCarpeta(Path) Then
                System.IO.Directory.CreateDirectory(Path)
            End If
        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en files_CreaCarpeta")
        End Try
    End Sub

    ''' <summary>
    ''' NuevoNombre is a bare file name, not a path, and the file stays in its folder.
    ''' </summary>
    Public Sub files_RenombraArchivo(ByVal PathOrigen As String, ByVal NuevoNombre As String)
        Try

            My.Computer.FileSystem.RenameFile(PathOrigen, NuevoNombre)
        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en files_RenombraArchivo")
        End Try
    End Sub

    Public Sub files_CrearArchivo(ByVal NombreArchivo As String, ByVal texto As ArrayList)
        Try

            ' Any existing file is overwritten. The file is written as UTF-8 with a byte order
            ' mark.
            ' Using closes the file even when a line fails, so it is not left locked.
            Using sw As New System.IO.StreamWriter(NombreArchivo, False, System.Text.Encoding.UTF8)


                For Each linea As String In texto
                    sw.WriteLine(linea)
                Next
            End Using

        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en files_CrearArchivo")
        End Try
    End Sub

    ''' <summary>
    ''' Same as files_CrearArchivo, but written with Encoding.Default, so the bytes depend on the
    ''' platform's default encoding.
    ''' </summary>
    Public Sub files_CrearArchivoIntel(ByVal NombreArchivo As String, ByVal texto As ArrayList)
        Try

            Using sw As New System.IO.StreamWriter(NombreArchivo, False, System.Text.Encoding.Default)


                For Each linea As String In texto
                    sw.WriteLine(linea)
                Next
            End Using

        Catch myerror As Exception
            MsgBox("Descripción del error : " + myerror.Message, MsgBoxStyle.Critical, "Error en files_CrearArchivo")
        End Try
    End Sub


    ''' <summary>
    ''' Pads a code to lng characters: text that parses as a Double is right-aligned, anything else
    ''' is left-aligned, and the final check trims non-numeric results again. For example, with lng
    ''' 5, "42" becomes "   42", while "AB" becomes "AB   " and then "AB". Nothing or empty input
    ''' returns "", and text longer than lng is not cut.
    ''' </summary>
    Public Function NexusFormatCode(ByVal texto As String, ByVal lng As Integer) As String
        Dim noNumber As Boolean = False
        Dim cadena As String = ""
        If Not String.IsNullOrEmpty(texto) Then
            texto = texto.Trim
        Else
            texto = ""
        End If

        Try
            ' Parse serves only as a test and follows the current culture; the value is discarded,
            ' and an exception just marks the text as non-numeric.
            Dim a As Double = Double.Parse(texto)
        Catch myerror As Exception
            noNumber = True
        End Try


        If noNumber Then
            cadena = texto.PadRight(lng)
        Else
            cadena = texto.PadLeft(lng)
        End If

        If Not IsNumeric(cadena) Then
            cadena = cadena.Trim
        End If

        Return cadena
    End Function
End Class
