Public Class FormErrorEstandar
    Public Property mensaje_usuario As String
    Public Property mensaje_excepcion As String
    Public Property mensaje_stacktrace As String
    Public Property expandido As Boolean = False
    Public Property cadenacon As String

    ''' <summary>
    ''' Crea el formulario de Error Estándar de Zalmetec, es un formulario fijo, el cual se puede mostrar mediante MessageBox
    ''' en vez de como un Formulario normal. 
    ''' </summary>
    ''' <param name="cadenacon">La cadena de conexión con la que se ha ejecutado la aplicación.</param>
    ''' <param name="exception">La excepción la cual provoca el error</param>
    ''' <param name="mensaje_usuario">El mensaje que se le mostrará al usuario. En el caso de los errores sin controlar, 
    ''' el mensaje es recomendable usar el que ya está predefinido.</param>
    ''' <remarks></remarks>
    Sub New(ByVal cadenacon As String, ByVal exception As Exception, Optional ByVal mensaje_usuario As String = "")

        Try
            ' Any failed check jumps to the Catch, so InitializeComponent and the following calls
            ' never run.
            If String.IsNullOrEmpty(cadenacon) Then
                Throw New Exception("La cadena de conexión está vacía")
            End If

            If String.IsNullOrEmpty(exception.StackTrace) Then
                Throw New Exception("El Stack Trace está vacío")
            End If

            If String.IsNullOrEmpty(exception.Message) Then
                Throw New Exception("El mensaje está vacío")
            End If

            If String.IsNullOrEmpty(mensaje_usuario) Then
                Me.mensaje_usuario = "Error no controlado, póngase en contacto con soporte de Zalmetec. Puede usar la opción del email"
            Else
                Me.mensaje_usuario = mensaje_usuario
            End If

            Me.cadenacon = cadenacon
            Me.mensaje_excepcion = exception.Message
            Me.mensaje_stacktrace = exception.StackTrace

            'Este call es necesario porque es el que crea todos los componentes del formulario en la pantalla
            InitializeComponent()
            ConfigInicial()
            ' Must run after ConfigInicial, because it measures the text set there.
            Mostrar_Esconder_Scrollbar()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub FormErrorEstandar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A form the constructor could not build has already said why in a message box, and is
        ' disposed here instead of being shown empty.
        If mensaje_stacktrace Is Nothing Then
            Me.Dispose()
            Return
        End If
        ' When the stack trace contains "\Services", only a plain message box is shown and the
        ' form is disposed during Load.
        If mensaje_stacktrace.Contains("\Services") Then
            DevExpress.XtraEditors.XtraMessageBox.Show(mensaje_excepcion, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Dispose()
        End If
    End Sub
    Private Sub ConfigInicial()
        textMensajeUsuario.Text = mensaje_usuario
        textErrorCompleto.Text = mensaje_excepcion + Chr(13) + Chr(10) + mensaje_stacktrace
        Me.ControlBox = False
        Me.ActiveControl = boton_aceptar
        AddHandler botonDesplegar.Click, AddressOf botonDesplegarClick
    End Sub
    Private Sub Mostrar_Esconder_Scrollbar()
        ' Above 363 characters the scrollbar is kept. At or below it, scrollbars are removed and
        ' 15 pixels of top padding are added instead.
        If textMensajeUsuario.Text.Length > 363 Then
            Return
        Else
            textMensajeUsuario.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
            LayoutControlItem1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 15, 2, 2)
        End If
    End Sub
    Private Sub botonDesplegarClick(sender As Object, e As EventArgs)
        Try
            'Si está expandido hay que ocultar los botones
            LayoutControlItem7.Visibility = expandido
            LayoutControlItem4.Visibility = expandido
            LayoutControlItem5.Visibility = expandido

            'Si antes estaba expandido, ahora ya no (y por tanto se cambia el icono del botón)
            If expandido Then
                botonDesplegar.ToolTip = "Mostrar detalles"
                botonDesplegar.ImageOptions.Image = My.Resources.Resources.down_arrow_16x16
            Else
                botonDesplegar.ToolTip = "Ocultar detalles"
                botonDesplegar.ImageOptions.Image = My.Resources.Resources.up_arrow_16x16
            End If

            expandido = Not expandido

            ' Recomputes the height from the layout's minimum after items are shown or hidden,
            ' plus the ribbon and 10 pixels. With the 32-pixel ribbon that is Root.MinSize.Height
            ' + 42. Without this the form keeps its old height.
            Me.Size = New Size(Me.Size.Width, LayoutControl1.Root.MinSize.Height + RibbonControl1.Size.Height + 10)

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub BotonCopiar_Click(sender As Object, e As EventArgs) Handles botonCopiar.Click
        Try
            ' Copies only when both boxes hold text. The user message and the details are joined
            ' by CR LF.
            If (Not String.IsNullOrEmpty(textMensajeUsuario.Text) And Not String.IsNullOrEmpty(textErrorCompleto.Text)) Then
                My.Computer.Clipboard.SetText(textMensajeUsuario.Text + Chr(13) + Chr(10) + textErrorCompleto.Text)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub botonEnviarMail_Click(sender As Object, e As EventArgs) Handles botonEnviarMail.Click
        Try
            ' Sends the full exception text and stack trace as shown in the details box.
            Dim form_enviar_mail As New FormEnviarMail(Me, Me.cadenacon, "", textErrorCompleto.Text)
            form_enviar_mail.StartPosition = FormStartPosition.CenterScreen

            AddHandler form_enviar_mail.FormClosed, New FormClosedEventHandler(AddressOf FormEnviarMailClosed)

            form_enviar_mail.Show()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(LookAndFeel.ActiveLookAndFeel, ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub FormEnviarMailClosed(sender As Object, e As FormClosedEventArgs)
        Dim form_enviar_mail As FormEnviarMail = sender

        If form_enviar_mail.enviado Then
            Me.Dispose()
        End If

        form_enviar_mail.Dispose()

        ' Checked after the possible Dispose above. A form that is still alive but hidden is shown
        ' again modally.
        If Not Me.IsDisposed AndAlso Not Me.Visible Then
            Me.ShowDialog()
        End If
    End Sub
    Private Sub boton_ok_Click(sender As Object, e As EventArgs) Handles boton_aceptar.Click
        Me.Dispose()
    End Sub
End Class
