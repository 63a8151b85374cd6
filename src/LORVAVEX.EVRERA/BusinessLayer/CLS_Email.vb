Imports System.Net
Imports System.Net.Mail
Imports System.Text.RegularExpressions

Namespace BusinessLayer
    ''' <summary>
    ''' Sends mail through an SMTP server with System.Net.Mail. A login, when given, is sent as the SMTP credentials.
    ''' </summary>
    Public Class CLS_Email
        Public Shared Function IsValidEmailAddress(ByVal Email As String) As Boolean
            If String.IsNullOrEmpty(Email) Then Return False
            Return Regex.IsMatch(Email, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
        End Function

        ''' <summary>
        ''' Notifies one address of a flag: the message, then its schedule code, dates and location.
        ''' </summary>
        Public Shared Sub SendNotificationEmail(SmtpServer As String, SmtpPort As Integer, SmtpLogin As String, SmtpPass As String, SmtpSSL As Boolean,
                                                From As String, [To] As String, ScheduleCode As String, Subject As String, Message As String,
                                                InitialDate As Date, FinalDate As Date, Location As String)
            ' {1} reuses vbCrLf, so a blank line follows the message and each detail sits on its
            ' own line. {3:g} and {4:g} print the current culture's short date and time.
            Dim body As String = String.Format("{0}{1}{1}Código: {2}{1}Inicio: {3:g}{1}Fin: {4:g}{1}Ubicación: {5}",
                                               Message, vbCrLf, ScheduleCode, InitialDate, FinalDate, Location)
            ' MailMessage throws on a null or malformed From or To before anything is sent. Using
            ' disposes the message after the send.
            Using mail As New MailMessage(From, [To], Subject, body)
                Send(mail, SmtpServer, SmtpPort, SmtpLogin, SmtpPass, SmtpSSL)
            End Using
        End Sub

        ''' <summary>
        ''' SmtpPort arrives as text and is converted with CInt only at the send, so non-numeric
        ''' text throws after the message is built.
        ''' </summary>
        Public Shared Sub SendEmailMessage(SmtpServer As String, SmtpPort As String, SmtpLogin As String, SmtpPass As String, StrFrom As String,
                                           DisplayNameFrom As String, StrTo As List(Of String), StrSubject As String, StrMessage As String,
                                           HighPriority As Boolean, UseHTML As Boolean, AttachFileList As List(Of String), EnableSSL As Boolean)
            Using mail As New MailMessage()
                mail.From = New MailAddress(StrFrom, DisplayNameFrom)
                ' StrTo must not be Nothing. MailAddressCollection.Add also accepts one entry
                ' holding several comma-separated addresses.
                For Each address As String In StrTo
                    mail.To.Add(address)
                Next
                mail.Subject = StrSubject
                mail.Body = StrMessage
                mail.IsBodyHtml = UseHTML
                If HighPriority Then mail.Priority = MailPriority.High
                ' Attachments are optional, but each named file is opened as it is added, so a
                ' missing file throws before sending.
                If AttachFileList IsNot Nothing Then
                    For Each fileName As String In AttachFileList
                        mail.Attachments.Add(New Attachment(fileName))
                    Next
                End If
                Send(mail, SmtpServer, CInt(SmtpPort), SmtpLogin, SmtpPass, EnableSSL)
            End Using
        End Sub

        ''' <summary>
        ''' Both public senders end here. Credentials are set only when a login is given; otherwise
        ''' Credentials stays unset and the client sends without authenticating.
        ''' </summary>
        Private Shared Sub Send(mail As MailMessage, SmtpServer As String, SmtpPort As Integer, SmtpLogin As String, SmtpPass As String, EnableSSL As Boolean)
            Using client As New SmtpClient(SmtpServer, SmtpPort)
                client.EnableSsl = EnableSSL
                If Not String.IsNullOrEmpty(SmtpLogin) Then client.Credentials = New NetworkCredential(SmtpLogin, SmtpPass)
                client.Send(mail)
            End Using
        End Sub
    End Class
End Namespace
