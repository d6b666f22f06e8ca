''' <summary>
''' Checks the entered username and password against fixed values and records the result in the
''' public islogin flag before the form closes.
''' </summary>
Public Class FormLoginZalmetecConfig

    Public islogin As Boolean = False

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click

        islogin = False

        Me.Close()
    End Sub

    Private Sub butAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAccept.Click

        Try

            Dim usuario As String = txtUsuario.Text.Trim
            Dim pass As String = txtPassword.Text.Trim

            ' Only these three casings match, so a mixed form such as zalMetec fails. Spaces
            ' around both inputs were already trimmed.
            If usuario = "zalmetec" Or usuario = "Zalmetec" Or usuario = "ZALMETEC" Then

                If pass = "password_placeholder" Or pass = "PASSWORD_PLACEHOLDER" Then
                    islogin = True

                    Me.Close()
                Else
                    islogin = False
                    ' Both failures throw to the one Catch, which shows the message and keeps the
                    ' form open for another try.
                    Throw New Exception("Login Incorrecto")
                End If
            Else
                islogin = False
                Throw New Exception("Login Incorrecto")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

    Private Sub FormLoginZalmetecConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
