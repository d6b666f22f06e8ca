' The project's own mail sender, which the first commit lacks (FormEnviarMail calls it): sends one
' HTML mail through an SMTP server with System.Net.Mail.
Imports System.Net
Imports System.Net.Mail
Imports System.Text

''' <summary>
''' Sends HTML mail through one SMTP server, with SSL when asked and logging in when a user is given.
''' </summary>
Public Class cEmailSenderService

    Private ReadOnly mServer As String
    Private ReadOnly mPort As Integer
    Private ReadOnly mUseSsl As Boolean
    Private ReadOnly mUser As String
    Private ReadOnly mPassword As String

    Public Sub New(server As String, port As Integer, useSsl As Boolean, user As String, password As String)
        mServer = server
        mPort = port
        mUseSsl = useSsl
        mUser = user
        mPassword = password
    End Sub

    ''' <summary>
    ''' Sends htmlBody as an HTML mail. [to] and cc may hold several addresses separated by commas; cc
    ''' and attachments (file paths) may be Nothing. highPriority marks the mail urgent. Failures throw.
    ''' </summary>
    Public Sub SendEmail(from As String, [to] As String, cc As String, subject As String, htmlBody As String,
                         attachments As IEnumerable(Of String), highPriority As Boolean)
        Using message As New MailMessage(from, [to])
            message.Subject = subject
            message.SubjectEncoding = Encoding.UTF8
            message.Body = htmlBody
            message.BodyEncoding = New UTF8Encoding(False) ' no byte-order mark: Mono writes one into a multipart body
            message.IsBodyHtml = True
            If Not String.IsNullOrEmpty(cc) Then message.CC.Add(cc)
            If attachments IsNot Nothing Then
                For Each path In attachments
                    message.Attachments.Add(New Attachment(path))
                Next
            End If
            If highPriority Then message.Priority = MailPriority.High
            Using client As New SmtpClient(mServer, mPort)
                client.EnableSsl = mUseSsl
                If Not String.IsNullOrEmpty(mUser) Then client.Credentials = New NetworkCredential(mUser, mPassword)
                client.Send(message)
            End Using
        End Using
    End Sub

End Class
