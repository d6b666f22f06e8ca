' Stand-in for Chilkat's MailMan and Email (the mail component clsTools.EnviaErrorToZalmetec uses).
' No Chilkat licence can be had here: UnlockComponent always refuses and says so in LastErrorText,
' and SendEmail refuses too, since the component is never unlocked.

Namespace Chilkat

    Public Class Email
        Public Property Subject As String
        Public Property Body As String
        Public Property From As String

        Public Function AddTo(ByVal friendlyName As String, ByVal emailAddress As String) As Boolean
            Return True
        End Function
    End Class

    Public Class MailMan
        Public Property SmtpHost As String
        Public Property SmtpUsername As String
        Public Property SmtpPassword As String
        Public Property LastErrorText As String = ""

        Public Function UnlockComponent(ByVal unlockCode As String) As Boolean
            LastErrorText = "UnlockComponent: the unlock code is not valid; this component is not licensed."
            Return False
        End Function

        Public Function SendEmail(ByVal email As Email) As Boolean
            LastErrorText = "SendEmail: the component is not unlocked."
            Return False
        End Function

        Public Function CloseSmtpConnection() As Boolean
            Return True
        End Function
    End Class

End Namespace
