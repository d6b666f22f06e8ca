' The project's own mail sender (FormEnviarMail calls it): sends one
' HTML mail through an SMTP server with System.Net.Mail.
Imports System.Net
Imports System.Net.Mail
Imports System.Text

''' <summary>
''' Sends HTML mail through one SMTP server, with SSL when asked and logging in when a user is given.
''' </summary>
Public Class cEmailSenderService

    Private ReadOnly m_server As String
    Private ReadOnly m_port As Integer
    Private ReadOnly m_usessl As Boolean
    Private ReadOnly m_user As String
    Private ReadOnly m_password As String

    Public Sub New(pserver As String, pport As Integer, pusessl As Boolean, puser As String, ppassword As String)
        m_server = pserver
        m_port = pport
        m_usessl = pusessl
        m_user = puser
        m_password = ppassword
    End Sub

    ''' <summary>
    ''' Sends phtmlbody as an HTML mail. pto and pcc may hold several addresses separated by commas; pcc
    ''' and pattachments (file paths) may be Nothing. phighpriority marks the mail urgent. Failures throw.
    ''' </summary>
    Public Sub SendEmail(pfrom As String, pto As String, pcc As String, psubject As String, phtmlbody As String,
                         pattachments As IEnumerable(Of String), phighpriority As Boolean)
        Using message As New MailMessage(pfrom, pto)
            message.Subject = psubject
            message.SubjectEncoding = Encoding.UTF8
            message.Body = phtmlbody
            message.BodyEncoding = New UTF8Encoding(False) ' no byte-order mark: Mono writes one into a multipart body
            message.IsBodyHtml = True
            If Not String.IsNullOrEmpty(pcc) Then message.CC.Add(pcc)
            If pattachments IsNot Nothing Then
                For Each path In pattachments
                    message.Attachments.Add(New Attachment(path))
                Next
            End If
            If phighpriority Then message.Priority = MailPriority.High
            Using client As New SmtpClient(m_server, m_port)
                client.EnableSsl = m_usessl
                If Not String.IsNullOrEmpty(m_user) Then client.Credentials = New NetworkCredential(m_user, m_password)
                client.Send(message)
            End Using
        End Using
    End Sub

End Class
