' Stand-in for Chilkat's MailMan and Email (the mail component clsTools.EnviaErrorToZalmetec uses).
' No Chilkat licence can be had here: UnlockComponent always refuses and says so in LastErrorText.
' Behind that check, a send goes through System.Net.Mail to SmtpHost on port 25, plain text.
Imports System.Net
Imports System.Net.Mail

Namespace Chilkat

    Public Class Email
        Public Property Subject As String
        Public Property Body As String
        Public Property From As String
        Friend ReadOnly Recipients As New List(Of MailAddress)

        Public Function AddTo(ByVal friendlyName As String, ByVal emailAddress As String) As Boolean
            Recipients.Add(New MailAddress(emailAddress, friendlyName))
            Return True
        End Function
    End Class

    Public Class MailMan
        Private unlocked As Boolean

        Public Property SmtpHost As String
        Public Property SmtpUsername As String
        Public Property SmtpPassword As String
        Public Property LastErrorText As String = ""

        Public Function UnlockComponent(ByVal unlockCode As String) As Boolean
            unlocked = False
            LastErrorText = "UnlockComponent: the unlock code is not valid; this component is not licensed."
            Return unlocked
        End Function

        Public Function SendEmail(ByVal email As Email) As Boolean
            If Not unlocked Then
                LastErrorText = "SendEmail: the component is not unlocked."
                Return False
            End If
            Try
                Using msg As New MailMessage()
                    msg.From = New MailAddress(email.From)
                    For Each a In email.Recipients
                        msg.To.Add(a)
                    Next
                    msg.Subject = email.Subject
                    msg.Body = email.Body
                    msg.IsBodyHtml = False
                    Using client As New SmtpClient(SmtpHost, 25)
                        If Not String.IsNullOrEmpty(SmtpUsername) Then
                            client.Credentials = New NetworkCredential(SmtpUsername, SmtpPassword)
                        End If
                        client.Send(msg)
                    End Using
                End Using
                LastErrorText = ""
                Return True
            Catch ex As Exception
                LastErrorText = "SendEmail: " & ex.Message
                Return False
            End Try
        End Function

        Public Function CloseSmtpConnection() As Boolean
            Return True
        End Function
    End Class

End Namespace
