' Lets the user compose an error report in a rich-text editor, optionally paste a screen capture
' into it, and email it using SMTP settings read from a configuration table. The constructor fills
' the subject and body, looking up the company name through getDC when no subject is passed. The
' send handler reads every setting through the same lazily created entity context, builds
' cEmailSenderService, sets enviado and hides the form. Closing from the window is cancelled
' unless cerrar was first set by one of the two close buttons, and F9 toggles the visibility of
' buttCerrar.
Imports DevExpress.XtraEditors
Imports System.IO
Imports DevExpress.XtraRichEdit.API.Native
Imports WeltaRex.v10ZalmetecModel

Public Class FormEnviarMail

    ''' <summary>
    ''' Set to True only by the buttCerrar and buttNoCerrarTicket handlers just before Close; while
    ''' it is False, FormClosing cancels any close the user starts.
    ''' </summary>
    Dim cerrar As Boolean = False
    ''' <summary>
    ''' False from construction and set to True only after SendEmail returns without throwing; the
    ''' form is then hidden rather than closed, so the caller can still read it.
    ''' </summary>
    Public Property enviado As Boolean
    Public Property cadenacon As String
    'Entities 
    Public Property APTO As v10ZalmetecModel.v10ZalmetecEntities
    Public Property parentForm As FormErrorEstandar

    ''' <summary>
    ''' The empty connection string throws out of New after InitializeComponent has run, but errors
    ''' inside the Try are only shown in a message box, so the form is still built. A non-empty
    ''' subject skips the database entirely; a missing company row leaves the subject blank and
    ''' returns early.
    ''' </summary>
    Public Sub New(ByVal parentForm As FormErrorEstandar, ByVal cadenacon As String, Optional ByVal subject As String = "", Optional ByVal body As String = "")
        enviado = False
        Me.parentForm = parentForm
        InitializeComponent()

        txtSubject.ForeColor = System.Drawing.Color.Black

        If String.IsNullOrEmpty(cadenacon) Then
            Throw New Exception("La cadena de conexion esta vacía")
        End If

        Me.cadenacon = cadenacon

        Try
            txtSubject.Enabled = False
            If Not String.IsNullOrEmpty(body) Then
                txtBody.Text = body
                ' Puts the caret after the preset text so a screen capture, inserted at
                ' CaretPosition, lands after the body instead of before it.
                txtBody.Document.CaretPosition = txtBody.Document.Range.End
            End If
            If Not String.IsNullOrEmpty(subject) Then
                txtSubject.Text = subject
            Else
                ' Must follow the assignment of cadenacon above, because getDC builds its
                ' connection string from it.
                getDC()
                ' Settings are rows keyed by ZALMETEC_IDCONFIG with the value in
                ' ZALMETEC_DESCCONFIG; FirstOrDefault yields Nothing when the key is absent.
                Dim empresa As v10ZalmetecModel.ZALMETEC_CONFIG = APTO.ZALMETEC_CONFIG.Where(Function(item) item.ZALMETEC_IDCONFIG = "S3_EMAIL_EMPRESA").FirstOrDefault

                If empresa Is Nothing Then
                    XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Falta el nombre de la empresa", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
                txtSubject.Text = String.Format("Error en la empresa {0}", empresa.ZALMETEC_DESCCONFIG)
            End If

        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "La causa del error es: " & ex.Message & ".", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Handles only WM_KEYDOWN (&amp;H100) for Tab, whose virtual key code is in the low 16 bits of
    ''' WParam. It walks Controls in collection order and focuses the first one whose TabIndex is
    ''' more than one above the active control's; for example, from TabIndex 3 the first control
    ''' with 5 or more gets focus. ProcessTabKey(True) then moves forward again from wherever focus
    ''' now is.
    ''' </summary>
    Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
        Dim kCode As System.Windows.Forms.Keys = CType((m.WParam.ToInt32() And &HFFFF), System.Windows.Forms.Keys)
        ' Look for the TAB key (plus state)
        If (m.Msg = &H100 And kCode = System.Windows.Forms.Keys.Tab) Then

            If Me.ActiveControl IsNot Nothing Then
                Dim nextControl As Control
                For Each nextControl In Me.Controls

                    If nextControl.TabIndex > Me.ActiveControl.TabIndex + 1 Then
                        nextControl.Focus()
                        Exit For
                    End If

                Next
            End If

            Return ProcessTabKey(True)
        Else
            Return MyBase.ProcessKeyPreview(m)
        End If
    End Function

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' With the close box removed and FormClosing cancelling user closes, the toolbar buttons are
    ''' the way the form is closed.
    ''' </summary>
    Private Sub frmSelSubjectBodyEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.CloseBox = False
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "La causa del error es: " & ex.Message & ".", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub buttCerrar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttCerrar.ItemClick
        Try
            cerrar = True
            Me.Close()

        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "La causa del error es: " & ex.Message & ".", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each missing setting gets its own warning before the combined check, so the user sees every
    ''' absent key in one attempt, and sending stops only at that combined check.
    ''' </summary>
    Private Sub buttEnviarEmail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttEnviarEmail.ItemClick
        Try

            getDC()
            Dim servidorSMTP As v10ZalmetecModel.ZALMETEC_CONFIG = APTO.ZALMETEC_CONFIG.Where(Function(item) item.ZALMETEC_IDCONFIG = "ZALMETEC_SMTPSERVER").FirstOrDefault
            If servidorSMTP Is Nothing Then
                XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Falta el servidor SMTP", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Dim puertoSMTP As v10ZalmetecModel.ZALMETEC_CONFIG = APTO.ZALMETEC_CONFIG.Where(Function(item) item.ZALMETEC_IDCONFIG = "ZALMETEC_SMTPPORT").FirstOrDefault
            If puertoSMTP Is Nothing Then
                XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Falta el puerto SMTP ", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Dim esSSL As v10ZalmetecModel.ZALMETEC_CONFIG = APTO.ZALMETEC_CONFIG.Where(Function(item) item.ZALMETEC_IDCONFIG = "ZALMETEC_USESSL").FirstOrDefault
            If esSSL Is Nothing Then
                XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Falta la opción 'Usar SSL'", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Dim mailOrigen As v10ZalmetecModel.ZALMETEC_CONFIG = APTO.ZALMETEC_CONFIG.Where(Function(item) item.ZALMETEC_IDCONFIG = "S3_EMAIL_ERROR").FirstOrDefault
            If mailOrigen Is Nothing Then
                XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Falta la dirección mail origen", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Dim passwordMailOrigen As v10ZalmetecModel.ZALMETEC_CONFIG = APTO.ZALMETEC_CONFIG.Where(Function(item) item.ZALMETEC_IDCONFIG = "S3_EMAIL_ERRORPWD").FirstOrDefault
            If passwordMailOrigen Is Nothing Then
                XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Falta la contraseña del usuario SMTP", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Dim mailDestino As v10ZalmetecModel.ZALMETEC_CONFIG = APTO.ZALMETEC_CONFIG.Where(Function(item) item.ZALMETEC_IDCONFIG = "S3_EMAIL_ERRORDEST").FirstOrDefault
            If mailDestino Is Nothing Then
                XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Falta la dirección mail destino", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Dim empresa As v10ZalmetecModel.ZALMETEC_CONFIG = APTO.ZALMETEC_CONFIG.Where(Function(item) item.ZALMETEC_IDCONFIG = "S3_EMAIL_EMPRESA").FirstOrDefault

            If empresa Is Nothing Then
                XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Falta el nombre de la empresa", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            If servidorSMTP Is Nothing OrElse puertoSMTP Is Nothing OrElse esSSL Is Nothing OrElse mailOrigen Is Nothing OrElse passwordMailOrigen Is Nothing OrElse mailDestino Is Nothing OrElse empresa Is Nothing Then
                Return
            End If
            ' CInt on the port text throws for a non-numeric value, which lands in the Catch below
            ' and shows its message. SSL is on only when the stored value is exactly "S"; the
            ' comparison is case-sensitive, so "s" turns it off.
            Dim svcEmail As New cEmailSenderService(servidorSMTP.ZALMETEC_DESCCONFIG, CInt(puertoSMTP.ZALMETEC_DESCCONFIG), esSSL.ZALMETEC_DESCCONFIG.Equals("S"), mailOrigen.ZALMETEC_DESCCONFIG, passwordMailOrigen.ZALMETEC_DESCCONFIG)

            ' The subject is rebuilt from the company name rather than read from txtSubject, and
            ' the body is sent as the editor's HTML, so pasted images go out as part of that HTML.
            svcEmail.SendEmail(mailOrigen.ZALMETEC_DESCCONFIG, mailDestino.ZALMETEC_DESCCONFIG, Nothing, String.Format("Error en la empresa {0}", empresa.ZALMETEC_DESCCONFIG), txtBody.HtmlText, Nothing, False)
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "Enviado con éxito", "Éxito", MessageBoxButtons.OK, MessageBoxIcon.Information)

            enviado = True

            ' Hidden rather than closed, so FormClosing is not involved and the instance with
            ' enviado set stays available.
            Me.Visible = False

        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtNoCerrarTicket_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttNoCerrarTicket.ItemClick
        Try
            cerrar = True
            Me.Close()
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "La causa del error es: " & ex.Message & ".", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FrmSendEmailRO_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Only UserClosing is blocked; closes for other reasons, such as application shutdown,
            ' always proceed.
            If e.CloseReason = CloseReason.UserClosing And cerrar = False Then
                e.Cancel = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "La causa del error es: " & ex.Message & ".", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmSendEmailRO_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F9 shows buttCerrar when it is hidden and hides it when it is shown.
        If e.KeyCode = Keys.F9 Then
            If buttCerrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never Then
                buttCerrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                buttCerrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If
        End If
    End Sub

    Private Sub buttCapturaPantalla_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles buttCapturaPantalla.ItemClick
        Try
            ' The form is hidden while the capture runs and shown again afterwards, before the
            ' result is checked, so it reappears even when nothing was captured.
            Me.Visible = False
            Dim o As Object = CapturarPantalla()
            Me.Visible = True
            If IsNothing(o) = False Then
                'Application data imagen
                Dim appData As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
                Dim imagen As String = ".jpg"

                ' Because the whole string is ".jpg", the Replace yields an underscore, an
                ' eight-digit year-month-day date and ".jpg" as the file name.
                imagen = imagen.Replace(".jpg", "_" & Date.Now.ToString("yyyyMMdd") & ".jpg")

                Dim src As String = Path.Combine(appData, imagen)

                Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream
                ' o is declared as Object, so Save is resolved late-bound against the Bitmap that
                ' CapturarPantalla returns.
                o.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                ' Back to the start, where the image source reads from.
                ms.Position = 0
                With txtBody
                    .Document.Images.Insert(txtBody.Document.CaretPosition, DocumentImageSource.FromStream(ms))
                End With

                'Elimino la imagen de disco
                If (File.Exists(src)) Then
                    ' Removes any file of that date-stamped name in the application-data folder;
                    ' the inserted image itself comes from the memory stream, not from disk.
                    File.Delete(src)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, "La causa del error es: " & ex.Message & ".", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the screen that holds this form, waits one second while the caller keeps the form
    ''' hidden, then shows FormScreenShot modally on that screen. The dialog is disposed once
    ''' GetCaptura has returned its bitmap, which may be Nothing, a case the caller checks.
    ''' </summary>
    Private Function CapturarPantalla() As Drawing.Bitmap
        Dim pantalla As Screen = Screen.FromControl(Me)

        Delay(1)

        Dim frm2 As New FormScreenShot(pantalla)
        frm2.StartPosition = FormStartPosition.CenterScreen
        frm2.ShowDialog()

        Dim bmp As Bitmap = frm2.GetCaptura()
        frm2.Dispose()

        Return bmp
    End Function

    ' Delay function without DoEvents.
    Private Shared Sub Delay(ByVal seconds As Double)
        ' Busy-waits on the UI thread, keeping the CPU busy and processing no messages until the
        ' target time passes.
        Dim waitUntil As DateTime = DateAdd("s", seconds, DateAndTime.Now)
        Do While (DateAndTime.Now < waitUntil)

        Loop
    End Sub

    ''' <summary>
    ''' Builds an Entity Framework connection string that names the model's metadata resources and
    ''' wraps cadenacon in quotes as the provider connection string, with multiple active result
    ''' sets turned on. The context is created only on the first call and the same instance is
    ''' returned every time after that.
    ''' </summary>
    Public Function getDC() As v10ZalmetecEntities

        If APTO Is Nothing Then
            Dim rsConStr As String = "metadata=res://*/Model.ZalmetecToolsV6.csdl|res://*/Model.ZalmetecToolsV6.ssdl|res://*/Model.ZalmetecToolsV6.msl;provider=System.Data.SqlClient;provider connection string=" & """" & Me.cadenacon & ";multipleactiveresultsets=True;App=EntityFramework" & """"
            Dim ec As New System.Data.Entity.Core.EntityClient.EntityConnection(rsConStr)
            APTO = New v10ZalmetecModel.v10ZalmetecEntities(ec)
        End If

        Return APTO

    End Function

    Private Sub FormEnviarMail_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

End Class
