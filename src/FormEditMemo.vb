Public Class FormEditMemo
    Public objRetorno As String

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    Public Sub New(ByVal pstr As String)

        ' Stored before the editor exists; Load copies it into txtEdit. Closing the window without
        ' either button returns this value unchanged.
        objRetorno = pstr
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    Public Sub New(ByVal pl As List(Of String))

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' objRetorno stays Nothing here, so Load leaves these lines in place.
        txtEdit.Lines = pl.ToArray

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Private Sub frmeditMemo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not objRetorno Is Nothing Then
            txtEdit.Text = objRetorno
        End If
    End Sub

    Private Sub buttAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttAceptar.Click
        objRetorno = txtEdit.Text
        Me.Close()
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        objRetorno = Nothing
        Me.Close()
    End Sub
End Class
