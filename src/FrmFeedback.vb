''' <summary>
''' Sends a suggestion or problem report by mail to the vendor. The main menu fills
''' FeedbackReceiver with the SMTP settings and the receiver before it shows the form.
''' </summary>
Public Class FrmFeedback

    ''' <summary>
    ''' Checks the input, builds the mail body and sends it. The form closes only when the send
    ''' succeeds; on failure it stays open with the error text.
    ''' </summary>
    Private Sub CmdSenden_Click(sender As Object, e As EventArgs) Handles cmdSenden.Click
        Dim rc As String
        Dim Nachricht As String
        If txtNachricht.Text.Trim = "" Then
            lblStatus.Text = "Bitte geben Sie eine Nachricht ein."
            Exit Sub
        End If
        ' Both tests are evaluated. Either value missing stops the send before any mail text is
        ' built.
        If FeedbackReceiver.SMTPServer = "" Or FeedbackReceiver.SMTPAbsender = "" Then
            lblStatus.Text = "Bitte hinterlegen Sie zuerst die Mail-Einstellungen (Konfiguration -> Einstellungen -> Mail)."
            Exit Sub
        End If
        ' Below a divider the user's text gets a block with the program version, customer number
        ' and name, the login shown in the status bar, and the shop version.
        Nachricht = txtNachricht.Text & vbNewLine & vbNewLine & "----------" & vbNewLine
        Nachricht &= "Programmversion: " & GetProgrammversion(True) & vbNewLine
        Nachricht &= "Kunde: " & SCSWFlexLizenz.KDNr & " " & SCSWFlexLizenz.KDName & vbNewLine
        Nachricht &= "Anmeldung: " & FrmHauptForm.lblToolStripStatusAnmeldestatus.Text & vbNewLine
        Nachricht &= "Shop Version: " & SWversionString
        Cursor.Current = Cursors.WaitCursor
        ' The SSL flag comes from the SMTPEnableSSL parameter and is False when the parameter is
        ' unset. Every other connection value comes from FeedbackReceiver.
        rc = SendSMTPeMail(FeedbackReceiver.SMTPEmpfaenger, FeedbackReceiver.SMTPAbsender, "ObveZo Feedback: " & txtBetreff.Text, Nachricht, FeedbackReceiver.SMTPServer, 1, Nothing, FeedbackReceiver.SMTPAuthUser, FeedbackReceiver.SMTPAuthPassword, FeedbackReceiver.SMTPPort, "", BooleanNotDBnull(FBGetProgrammParameter("SMTPEnableSSL", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing), False))
        Cursor.Current = Cursors.Default
        Protokoll.WriteEntryProcedure("Feedback: " & rc, 999)
        ' The result is judged only by its text. A return that starts with FEHLER, in any case, is
        ' shown in the status label so the user can retry.
        If rc.ToUpper.StartsWith("FEHLER") Then
            lblStatus.Text = rc
        Else
            MessageBox.Show("Vielen Dank - Ihre Nachricht wurde gesendet.", "Feedback", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Close()
        End If
    End Sub

    Private Sub CmdAbbruch_Click(sender As Object, e As EventArgs) Handles cmdAbbruch.Click
        Close()
    End Sub
End Class

''' <summary>
''' Receiver and SMTP access for FrmFeedback, filled by the main menu.
''' </summary>
Public Module mdlFeedback
    Public Structure FeedbackReceiverStruct
        Public SMTPAbsender As String
        Public SMTPAuthPassword As String
        Public SMTPAuthUser As String
        Public SMTPEmpfaenger As String
        Public SMTPPort As Integer
        Public SMTPServer As String
    End Structure

    ''' <summary>
    ''' Module-level and shared. The main menu sets its fields directly before it shows FrmFeedback.
    ''' </summary>
    Public FeedbackReceiver As FeedbackReceiverStruct
End Module
