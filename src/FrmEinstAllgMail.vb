''' <summary>
''' Edits and tests the mail settings. The fields are loaded when the form is shown. They are
''' written back under "APPPARAMETER" both on closing and before a test send, each time followed by
''' Email_ProtokollParameter_Zusammenstellen, so a test uses the values currently typed in. The test
''' button checks the required fields, sends a message and shows the returned text in a coloured
''' label.
''' </summary>
Public Class FrmEinstAllgMail


    Private Sub FrmEinstAllgMail_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TxtSMTPAuthPassword.PasswordChar = "*"c
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
        Email_ProtokollParameter_Zusammenstellen()
    End Sub

    ''' <summary>
    ''' The fields are checked in the order server, recipient, port, sender. Only the first empty
    ''' one is reported and given focus, and nothing is sent.
    ''' </summary>
    Private Sub CmdMailTest_Click(sender As Object, e As EventArgs) Handles CmdMailTest.Click
        Dim rc As String, fehler As String
        If TxtSMTPServer.Text = "" Then
            fehler = "Kein SMTP Server angegeben."
            TxtSMTPServer.Select()
        ElseIf (TxtSMTPEmpfaenger.Text) = "" Then
            fehler = "Kein Mailempfänger angegeben."
            TxtSMTPEmpfaenger.Select()
        ElseIf TxtSMTPPort.Text = "" Then
            fehler = "Kein SMTP Port angegeben. Der Standardport ist 25"
            TxtSMTPPort.Select()
        ElseIf TxtSMTPAbsender.Text = "" Then
            fehler = "Kein Mailabsender angegeben."
            TxtSMTPAbsender.Select()
        Else
            TxtSMTPAuthPassword.PasswordChar = "*"c
            Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
            Email_ProtokollParameter_Zusammenstellen()

            Me.Cursor = Cursors.WaitCursor
            ' The port is only checked for being non-empty before CInt converts it here.
            rc = SendSMTPeMail(TxtSMTPEmpfaenger.Text, TxtSMTPAbsender.Text, "Testnachricht von ShopConnectFlex 5 für Shopware", "Testnachricht von ShopConnectFlex 5 für Shopware", TxtSMTPServer.Text, 1, Nothing, TxtSMTPAuthUser.Text, TxtSMTPAuthPassword.Text, CInt(TxtSMTPPort.Text), "", chkSMTPEnableSSL.Checked)
            Me.Cursor = Cursors.Default

            Protokoll.WriteEntryProcedure(rc, 999)
            ' The label turns pink when the returned text begins with "FEHLER" in any letter case,
            ' and green otherwise.
            If rc.ToUpper.StartsWith("FEHLER") Then
                lblSMTPVerbindungMeldung.BackColor = Color.LightPink
            Else
                lblSMTPVerbindungMeldung.BackColor = Color.LightGreen
            End If
            lblSMTPVerbindungMeldung.Text = rc
            lblSMTPVerbindungMeldung.Visible = True
            ' Skips the error block below, which runs only when a validation branch has set
            ' fehler.
            Exit Sub
        End If
        Protokoll.WriteEntryProcedure(fehler, 999)
        lblSMTPVerbindungMeldung.Visible = True
        lblSMTPVerbindungMeldung.Text = fehler
        lblSMTPVerbindungMeldung.BackColor = Color.LightPink
    End Sub

    Private Sub FrmEinstAllgMail_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        TxtSMTPAuthPassword.PasswordChar = "*"c
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Protokoll.WriteEntry("Modul Einstellungen Mail wurde aufgerufen", 999)
    End Sub

    Private Sub CmdFTPPasswordView_Click(sender As Object, e As EventArgs) Handles CmdFTPPasswordView.Click
        ' A null PasswordChar shows the password in clear text, so each click switches between
        ' masked and unmasked.
        If TxtSMTPAuthPassword.PasswordChar = vbNullChar Then
            TxtSMTPAuthPassword.PasswordChar = "*"c
        Else
            TxtSMTPAuthPassword.PasswordChar = ControlChars.NullChar
        End If
        TxtSMTPAuthPassword.Select()
        TxtSMTPAuthPassword.Refresh()

    End Sub


End Class
