Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports WeltaRex
Imports WeltaRex.v10ZalmetecModel

''' <summary>The error dialog, its mail with a screenshot through the SMTP server of the
''' tests (aiosmtpd on 127.0.0.1 at WELTAREX_SMTP_PORT, keeping what arrives in the Maildir
''' WELTAREX_MAILBOX), and clsTools' Chilkat mail.</summary>
Public Class ErrorMailTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own schema
    ''' database and its own company name.
    ''' </summary>
    Private ReadOnly db As String = TestDb.CreateSchemaDatabase("M")
    ''' <summary>
    ''' The company is eight random hex digits. Received keeps only mail whose subject contains it,
    ''' so mail that other tests leave in the shared Maildir is ignored.
    ''' </summary>
    Private ReadOnly company As String = "Empresa " & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly mailbox As String = Environment.GetEnvironmentVariable("WELTAREX_MAILBOX")

    ''' <summary>
    ''' The Maildir folders are created before any test runs, so the SMTP server has somewhere to
    ''' write and Received always finds a "new" folder to scan.
    ''' </summary>
    Public Sub New()
        ' aiosmtpd's Maildir writes into tmp and new, which it makes only when it creates the folder itself.
        For Each d In {"tmp", "new", "cur"}
            Directory.CreateDirectory(Path.Combine(mailbox, d))
        Next
    End Sub

    Private Shared ReadOnly Property SmtpPort As Integer
        Get
            ' If WELTAREX_SMTP_PORT is unset or not a number, TryParse fails and the port falls
            ' back to 2525.
            Dim p As Integer
            If Integer.TryParse(Environment.GetEnvironmentVariable("WELTAREX_SMTP_PORT"), p) Then Return p
            Return 2525
        End Get
    End Property

    ''' <summary>Sets ZALMETEC_CONFIG rows; a value of Nothing removes the row.</summary>
    Private Sub Config(ParamArray pairs As String())
        ' Arguments come as id/value pairs, for example ("ZALMETEC_SMTPSERVER", Nothing). Each
        ' existing row is deleted, and a new row is added only when the value is not Nothing.
        Dim ctx As New v10ZalmetecEntities(TestDb.EntityConnectionString(db))
        For i = 0 To pairs.Length - 1 Step 2
            Dim id = pairs(i)
            Dim row = ctx.ZALMETEC_CONFIG.Where(Function(c) c.ZALMETEC_IDCONFIG = id).FirstOrDefault()
            If row IsNot Nothing Then ctx.DeleteObject(row)
            If pairs(i + 1) IsNot Nothing Then
                Dim c = ZALMETEC_CONFIG.CreateZALMETEC_CONFIG(id)
                c.ZALMETEC_DESCCONFIG = pairs(i + 1)
                ctx.AddToZALMETEC_CONFIG(c)
            End If
            ' Changes are saved after each pair, so one pair's delete and re-add are committed
            ' before the next id is looked up.
            ctx.SaveChanges()
        Next
    End Sub

    ''' <summary>The rows a working mail needs, on the tests' SMTP server.</summary>
    Private Sub MailSettings()
        ' USESSL is "N" because the tests' server is plain SMTP. Single tests then override one
        ' row at a time with Config.
        Config("ZALMETEC_SMTPSERVER", "127.0.0.1", "ZALMETEC_SMTPPORT", SmtpPort.ToString(), "ZALMETEC_USESSL", "N",
               "S3_EMAIL_ERROR", "errores@cliente.test", "S3_EMAIL_ERRORPWD", "clave",
               "S3_EMAIL_ERRORDEST", "soporte@proveedor.test", "S3_EMAIL_EMPRESA", company)
    End Sub

    Private Shared Function Thrown(ByVal message As String) As Exception
        Try
            ' Throwing and catching gives the exception a stack trace. The dialog refuses an
            ' exception without one, as the unthrown case in
            ' Dialog_ShowsTheUserMessageOrTheDefault shows.
            Throw New InvalidOperationException(message)
        Catch ex As Exception
            Return ex
        End Try
    End Function

    ''' <summary>The error dialog for a thrown exception, shown.</summary>
    Private Function ShowError(ByVal userMessage As String, Optional ByVal ex As Exception = Nothing) As FormErrorEstandar
        ' With no exception given, the dialog gets a thrown one with the message "Fallo de
        ' prueba".
        Dim f As New FormErrorEstandar(TestDb.ConnectionString(db), If(ex, Thrown("Fallo de prueba")), userMessage)
        f.Show()
        Pump()
        Return f
    End Function

    ''' <summary>The mail form that "Enviar email" opens (shown with the details); said gets the message boxes shown meanwhile.</summary>
    Private Function OpenMailForm(Optional ByRef said As List(Of String) = Nothing) As FormEnviarMail
        Dim errorForm = ShowError("No se pudo grabar")
        ' Expanding the details first makes botonEnviarMail visible, because PerformClick raises
        ' no Click on a button that can't be selected.
        errorForm.botonDesplegar.PerformClick()
        ' said is ByRef so callers can read the warnings raised while the mail form opens, such as
        ' the missing company name.
        said = WithModals(AddressOf Accept, Sub() errorForm.botonEnviarMail.PerformClick())
        Pump()
        ' Last picks the mail form just opened. Earlier mail forms in the same test may still be
        ' open, because the form only hides itself.
        Return Application.OpenForms.OfType(Of FormEnviarMail)().Last()
    End Function

    ''' <summary>Clicks "Enviar email" on the mail form; returns the texts of the message boxes shown.</summary>
    Private Shared Function Send(ByVal f As FormEnviarMail) As List(Of String)
        Return WithModals(AddressOf Accept, Sub() f.buttEnviarEmail.PerformClick())
    End Function

    ''' <summary>Headers (Subject decoded) and decoded body of the mail whose subject names this test's company, or Nothing.</summary>
    Private Function Received() As Dictionary(Of String, String)
        For Each file In Directory.GetFiles(Path.Combine(mailbox, "new"))
            ' Line endings are normalised to LF so that the blank line between headers and body
            ' can be found as two LFs.
            Dim raw = System.IO.File.ReadAllText(file).Replace(vbCrLf, vbLf)
            Dim cut = raw.IndexOf(vbLf & vbLf)
            Dim h As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            ' Folded header lines, a newline followed by spaces or tabs, are joined into one line
            ' before splitting.
            For Each line In Regex.Replace(raw.Substring(0, cut), "\n[ \t]+", " ").Split(ControlChars.Lf)
                Dim colon = line.IndexOf(":"c)
                ' Lines with no name before a colon are skipped, and a repeated header keeps its
                ' last value.
                If colon > 0 Then h(line.Substring(0, colon)) = line.Substring(colon + 1).Trim()
            Next
            ' Base64 encoded-words in the subject are decoded as UTF-8. The whitespace after each
            ' one is removed, so adjacent encoded-words join without spaces.
            h("Subject") = Regex.Replace(h("Subject"), "=\?[^?]+\?B\?([^?]*)\?=\s*", Function(m) Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups(1).Value)), RegexOptions.IgnoreCase)
            If Not h("Subject").Contains(company) Then Continue For
            ' cut + 2 skips both LFs of the blank line.
            Dim body = raw.Substring(cut + 2)
            If h("Content-Transfer-Encoding").ToLowerInvariant() = "base64" Then body = Encoding.UTF8.GetString(Convert.FromBase64String(body))
            h("Body") = body
            Return h
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ErrorMail_WithScreenshot_ArrivesAtTheSmtpServer()
        MailSettings()
        Dim f = OpenMailForm()
        Assert.Equal("Error en la empresa " & company, f.txtSubject.Text)
        ' The screenshot form opens modally and is accepted at once. The capture goes where the
        ' caret is in the body.
        WithModals(Sub(shot) DirectCast(shot, FormScreenShot).boton_aceptar.PerformClick(),
                   Sub() f.buttCapturaPantalla.PerformClick())
        Dim said = Send(f)
        Assert.Contains(said, Function(s) s.Contains("Enviado con éxito"))
        ' enviado records a successful send. MissingOrWrongSetting checks that it stays False.
        Assert.True(f.enviado)
        Dim m = Received()
        Assert.NotNull(m)
        Assert.Equal("Error en la empresa " & company, m("Subject"))
        Assert.Contains("errores@cliente.test", m("From"))
        Assert.Contains("soporte@proveedor.test", m("To"))
        ' The details, then the screenshot where the caret was: at the end.
        Assert.Matches("(?s)>Fallo de prueba<br />.*<img src=""data:image/jpeg;base64,[A-Za-z0-9+/=]{1000,}"" /></div>", m("Body"))
    End Sub

    <Fact>
    Public Sub Copy_PutsMessageAndDetailsOnTheClipboard()
        Dim ex = Thrown("Fallo de prueba")
        Dim f = ShowError("No se pudo grabar", ex)
        f.botonDesplegar.PerformClick()
        ' Clearing the clipboard first means a leftover text can't make the assertion pass.
        Clipboard.Clear()
        Assert.Empty(WithModals(AddressOf Accept, Sub() f.botonCopiar.PerformClick()))
        ' The copied text is the user message, the exception message and the stack trace, joined
        ' by CRLF.
        Assert.Equal("No se pudo grabar" & vbCrLf & "Fallo de prueba" & vbCrLf & ex.StackTrace, Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub EnviaErrorToZalmetec_ReturnsChilkatsRefusal()
        ' Chilkat refuses to send without an unlocked licence, so the method returns its error
        ' text and no mail reaches the server.
        Dim said = New clsTools().EnviaErrorToZalmetec("Fallo de prueba", company, "127.0.0.1", True, "errores@cliente.test", "clave",
                                                       "errores@cliente.test", "soporte@proveedor.test")
        Assert.Contains("not licensed", said)
        Assert.Null(Received())
    End Sub

    <Fact>
    Public Sub Dialog_ShowsTheUserMessageOrTheDefault_AndServicesErrorsInAPlainBox()
        ' An empty user message makes the dialog show its default text.
        Dim f = ShowError("")
        Assert.StartsWith("Error no controlado", f.textMensajeUsuario.Text)
        Assert.StartsWith("Fallo de prueba" & vbCrLf, f.textErrorCompleto.Text)
        f.Dispose()
        Assert.Equal("No se pudo grabar", ShowError("No se pudo grabar").textMensajeUsuario.Text)

        Dim services As FormErrorEstandar = Nothing
        ' A Services error is shown only in a plain message box, and the dialog disposes itself
        ' without being shown.
        Dim said = WithModals(AddressOf Accept, Sub() services = ShowError("", New ServicesException()))
        Assert.Equal({"Error: Password incorrecto"}, said)
        Assert.True(services.IsDisposed)

        ' An exception that was never thrown has no stack trace: the form says so, and closes
        ' instead of showing empty. (Mono hands an error in Load to Application.ThreadException.)
        Dim unthrown As FormErrorEstandar = Nothing
        Dim failed As Exception = Nothing
        ' Any exception from the form's Load that reaches Application.ThreadException is recorded
        ' here. The test requires that there are none.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(o, ev) failed = ev.Exception
        AddHandler Application.ThreadException, onError
        Try
            said = WithModals(AddressOf Accept, Sub() unthrown = ShowError("", New InvalidOperationException("Sin lanzar")))
        Finally
            ' The handler is removed in Finally so that it can't record errors in later tests.
            RemoveHandler Application.ThreadException, onError
        End Try
        Assert.Null(failed)
        Assert.Equal({"Error: El Stack Trace está vacío"}, said)
        Assert.True(unthrown.IsDisposed)
    End Sub

    <Fact>
    Public Sub Details_ShowAndHide_GrowAndShrinkTheForm()
        Dim f = ShowError("No se pudo grabar")
        ' This is the collapsed height. Collapsing again must restore it exactly.
        Dim closed = f.Height
        f.botonDesplegar.PerformClick()
        Pump()
        Assert.True(f.botonCopiar.Visible AndAlso f.botonEnviarMail.Visible AndAlso f.textErrorCompleto.Visible)
        Dim open = f.Height
        ' The failure message shows both heights.
        Assert.True(open > closed + 100, closed & " -> " & open)
        f.botonDesplegar.PerformClick()
        Pump()
        Assert.False(f.textErrorCompleto.Visible)
        Assert.Equal(closed, f.Height)
    End Sub

    <Fact>
    Public Sub MissingOrWrongSetting_IsReported_AndNothingIsSent()
        MailSettings()
        ' With the server row removed, sending stops at a warning.
        Config("ZALMETEC_SMTPSERVER", Nothing)
        Dim f = OpenMailForm()
        Assert.Equal({"Advertencia: Falta el servidor SMTP"}, Send(f))
        ' A non-numeric port gives a single error box. Only its "Error: " prefix is checked.
        Config("ZALMETEC_SMTPSERVER", "127.0.0.1", "ZALMETEC_SMTPPORT", "veinticinco")
        Dim said = Send(OpenMailForm())
        Assert.Single(said)
        Assert.StartsWith("Error: ", said(0))
        ' With the company row removed, the warning comes when the mail form opens, and the
        ' subject stays empty.
        Config("ZALMETEC_SMTPPORT", SmtpPort.ToString(), "S3_EMAIL_EMPRESA", Nothing)
        Dim g = OpenMailForm(said)
        Assert.Equal({"Advertencia: Falta el nombre de la empresa"}, said)
        Assert.Equal("", g.txtSubject.Text)
        Assert.False(f.enviado)
        Assert.Null(Received())
    End Sub

    <Fact>
    Public Sub SslFlag_S_SendsOverSsl()
        MailSettings()
        ' "S" turns on SSL. The tests' plain server can't complete it, so the only box mentions
        ' "secure" and nothing arrives.
        Config("ZALMETEC_USESSL", "S")
        Dim f = OpenMailForm()
        Dim said = Send(f)
        Assert.Single(said)
        Assert.Contains("secure", said(0))
        Assert.Null(Received())
    End Sub

    ''' <summary>An error from the Services folder, with the stack trace a Windows build of the library gives.</summary>
    Private Class ServicesException
        Inherits Exception
        Public Sub New()
            MyBase.New("Password incorrecto")
        End Sub
        ''' <summary>
        ''' The overridden StackTrace gives the dialog a trace from the Services folder, although
        ''' the exception is never thrown.
        ''' </summary>
        Public Overrides ReadOnly Property StackTrace As String
            Get
                Return "   at WeltaRex.Services.cZalmetecConfigService.getPassword() in C:\src\WeltaRex\Services\cZalmetecConfigService.vb:line 50"
            End Get
        End Property
    End Class

    ''' <summary>Closes what the test left open (the mail form only hides itself after sending).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first, because disposing a form removes it from
        ' Application.OpenForms while the loop is running.
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is FormEnviarMail OrElse TypeOf x Is FormErrorEstandar).ToList()
            f.Dispose()
        Next
    End Sub

End Class
