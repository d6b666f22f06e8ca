''' <summary>
''' Captures the whole screen given to the constructor into a full-size bitmap, shows a copy scaled
''' to PictureEdit1, and sizes the form to cover that screen. Accept closes the form and keeps the
''' bitmap. Discard sets it to Nothing first. Callers read GetCaptura after the form closes.
''' </summary>
Public Class FormScreenShot

    'Capturando la pantalla enteraaa

    Private coordenadasInicio, coordenadasFinal As Point
    Private ratonPresionado As Boolean = False
    Private captura As Bitmap

    Private currentScreen As Screen 'Declaramos la variable

    Public Sub New(ByVal currentScreen As Screen)

        Me.currentScreen = currentScreen
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
        ' This runs after InitializeComponent because CapturarPantalla writes to PictureEdit1. Any
        ' exception is only shown in a message box, so the form still opens.
        Try
            Me.FormBorderStyle = FormBorderStyle.None
            Me.DoubleBuffered = True

            captura = New Bitmap(currentScreen.Bounds.Width, currentScreen.Bounds.Height)

            Me.SetBounds(currentScreen.Bounds.X, currentScreen.Bounds.Y, currentScreen.Bounds.Size.Width, currentScreen.Bounds.Size.Height)

            Me.BackColor = Color.LightGray

            CapturarPantalla()

            Me.ActiveControl = boton_aceptar
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub


    Public Function GetCaptura() As Bitmap
        Return captura
    End Function


    ''' <summary>
    ''' The full-resolution bitmap stays in captura for GetCaptura, while the preview gets a
    ''' separate resized copy.
    ''' </summary>
    Private Sub CapturarPantalla()
        ''captura completa
        Dim miGrafico As Graphics = Graphics.FromImage(captura)

        ' Screen coordinates are absolute, so on a secondary monitor at X=1920 copying starts at
        ' 1920 but lands at 0,0 in the bitmap.
        miGrafico.CopyFromScreen(currentScreen.Bounds.Location.X, currentScreen.Bounds.Location.Y, 0, 0, currentScreen.Bounds.Size)
        miGrafico.Dispose()

        Dim captura2 As New Bitmap(captura, New Size(PictureEdit1.Size.Width, PictureEdit1.Size.Height))

        PictureEdit1.Image = captura2
    End Sub

    Private Sub boton_aceptar_Click(sender As Object, e As EventArgs) Handles boton_aceptar.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Clearing captura before closing is how callers tell a discard apart from an accept.
    ''' </summary>
    Private Sub boton_descartar_Click(sender As Object, e As EventArgs) Handles boton_descartar.Click
        captura = Nothing
        Me.Close()
    End Sub


End Class
