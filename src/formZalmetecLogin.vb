''' <summary>
''' Password dialog: Accept builds a unit of work from the constructor's connection string, reads
''' the stored password through cZalmetecConfigService and compares it with txtPassword. A match
''' sets islogin True and closes. A mismatch or any error keeps the form open and shows the message
''' in lblRes. Cancel closes with islogin False.
''' </summary>
Public Class formZalmetecLogin
    Private m_constrentities As String
    Public islogin As Boolean = False
    Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()


    End Sub

    Sub New(ByVal pcon As String)

        ' Llamada necesaria para el diseñador.
        m_constrentities = pcon
        InitializeComponent()


    End Sub

    Private Sub butAccept_Click(sender As Object, e As EventArgs) Handles butAccept.Click
        Try
            Dim unitOfW As New WeltaRex.DataLib.cUnitOfWork(True, m_constrentities)
            Dim serv As New WeltaRex.Services.cZalmetecConfigService(unitOfW)
            Dim psswrd As String = serv.getPassword
            If psswrd <> txtPassword.Text Then
                Throw New Exception("Password incorrecto")
            End If
            islogin = True
            Me.Close()
        Catch ex As Exception
            lblRes.Text = ex.Message
        End Try
    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        islogin = False
        Me.Close()
    End Sub
End Class
