Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Mail over SMTP: the test mail of the mail settings and the mails of the log.
''' </summary>
Public Module mdlMail

    Public Structure SMTPParameter
        Public SMTPServer As String
        Public SMTPPort As Integer
        Public AuthUser As String
        Public AuthPassword As String
        Public Mailfrom As String
        Public Mailto As String
        Public Prio As Integer
        Public EnableSSL As Boolean
        Public EmailNotice_Hard_Error As Boolean ' Mail errors of the log
        Public EmailNotice_10Plus As Boolean     ' More than 10 such mails per program start
    End Structure

    ''' <summary>
    ''' Filled from the settings by Email_ProtokollParameter_Zusammenstellen.
    ''' </summary>
    Public SMTPProtokollParameter As SMTPParameter

    ''' <summary>
    ''' Sends one mail. Prio 1 is high priority; Anhang is a file name or Nothing; CC may be empty.
    ''' Returns a text for the user that starts with "FEHLER" when sending failed.
    ''' </summary>
    Public Function SendSMTPeMail(Empfaenger As String, Absender As String, Betreff As String, Text As String, SMTPServer As String, Prio As Integer,
                                  Anhang As String, AuthUser As String, AuthPassword As String, Port As Integer, CC As String, EnableSSL As Boolean) As String
        Try
            Using Nachricht As New MailMessage(Absender, Empfaenger, Betreff, Text)
                Nachricht.Priority = If(Prio = 1, MailPriority.High, MailPriority.Normal)
                If Not String.IsNullOrEmpty(CC) Then Nachricht.CC.Add(CC)
                If Not String.IsNullOrEmpty(Anhang) Then Nachricht.Attachments.Add(New Attachment(Anhang))
                Using Client As New SmtpClient(SMTPServer, Port)
                    Client.EnableSsl = EnableSSL
                    Client.Timeout = 30000
                    If Not String.IsNullOrEmpty(AuthUser) Then Client.Credentials = New NetworkCredential(AuthUser, AuthPassword)
                    Client.Send(Nachricht)
                End Using
            End Using
            Return "Mail an " & Empfaenger & " über " & SMTPServer & ":" & Port.ToString & " wurde versendet."
        Catch ex As Exception
            Return "FEHLER beim Mailversand über " & SMTPServer & ":" & Port.ToString & ": " & ex.Message & If(ex.InnerException Is Nothing, "", " - " & ex.InnerException.Message)
        End Try
    End Function

End Module
