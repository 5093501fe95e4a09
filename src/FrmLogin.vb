''' <summary>
''' Start-up after the splash screen: connects the program's database, logs in to büro+ (by
''' itself with the stored login when AUTOLOGON is set and the program was not started with
''' /noAuto), loads the ERP tables, checks the licence and the shop version and opens the main
''' form. The main form hides this form when it is shown; Programm_beenden closes it.
''' </summary>
Public Class FrmLogin

    Private AutoLogon As Boolean = False
    Private Beenden As Boolean = False

    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Anmeldename As String
        Dim pos As Integer

        ' The settings live in the Firebird database, so it is connected before anything is read.
        FB_Database_Connectionstring()
        If Not FBConnectToDatabase(FBcsb.ToString) OrElse Not FBCheckFBConnection("APPPARAMETER", Nothing) Then
            Meldung = "Es besteht keine Verbindung zur ObveZo Datenbank (" & FBcsb.DataSource & " - " & FBcsb.Database & "). Das Programm wird beendet."
            Protokoll.WriteErrorEntry("FrmLogin: " & Meldung)
            MessageBox.Show(Meldung, "Keine Datenbank", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Programm_Ende()
        End If
        ' Same folder name that Tempordner_Leeren("TEMP_ARTIKEL") empties.
        TempOrdner_Artikel = IO.Path.Combine(CommonAppDataFolder, "TEMP_ARTIKEL")
        If Not IO.Directory.Exists(TempOrdner_Artikel) Then IO.Directory.CreateDirectory(TempOrdner_Artikel)

        ComboMandant.Items.AddRange(BpNT.AutoApplication.Mandanten())
        ' Stored as "Mandant,Benutzer", the text that the status bar and the supervisor check use.
        Anmeldename = StringNOTDBNull(FBGetProgrammParameter("BPAnmeldename", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        pos = InStr(Anmeldename, ",")
        If pos > 0 Then
            ComboMandant.Text = Microsoft.VisualBasic.Left(Anmeldename, pos - 1)
            txtBenutzer.Text = Mid(Anmeldename, pos + 1)
        End If
        If ComboMandant.Text = "" And ComboMandant.Items.Count > 0 Then ComboMandant.SelectedIndex = 0

        If pos > 0 And ProgrammStartParameter <> "noauto" And BooleanNotDBnull(FBGetProgrammParameter("AUTOLOGON", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing), False) Then
            txtKennwort.Text = StringNOTDBNull(FBGetProgrammParameter("BPAnmeldekennwort", FBProgramParameterType.PASSWORD, "APPPARAMETER", Nothing), "")
            AutoLogon = True
        End If
    End Sub

    Private Sub FrmLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If AutoLogon Then
            lblStatus.Text = "Automatische Anmeldung..."
            Refresh()
            Anmelden()
        ElseIf txtBenutzer.Text <> "" Then
            txtKennwort.Focus()
        End If
    End Sub

    Private Sub CmdAnmelden_Click(sender As Object, e As EventArgs) Handles cmdAnmelden.Click
        Anmelden()
    End Sub

    Private Sub Anmelden()
        Dim Anmeldename As String = ComboMandant.Text & "," & txtBenutzer.Text
        Dim Rechner As String
        Dim BPVersion As String

        cmdAnmelden.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        lblStatus.Text = "Anmeldung an " & BPProgrammversion & "..."
        Refresh()
        Try
            BPapp = New BpNT.AutoApplication
            BPapp.Init(ComboMandant.Text, "", txtBenutzer.Text, txtKennwort.Text)
        Catch ex As Exception
            BPapp = Nothing
            lblStatus.Text = "Anmeldung fehlgeschlagen: " & ex.Message
            Protokoll.WriteErrorEntry("FrmLogin: " & lblStatus.Text & " (" & Anmeldename & ")")
            AutoLogon = False
            cmdAnmelden.Enabled = True
            Cursor.Current = Cursors.Default
            txtKennwort.Focus()
            Exit Sub
        End Try
        Protokoll.WriteEntry("Anmeldung an " & BPProgrammversion & ": " & Anmeldename, 999)
        FBSetProgrammParameter("BPAnmeldename", FBProgramParameterType.STRING, Anmeldename, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("BPAnmeldekennwort", FBProgramParameterType.PASSWORD, txtKennwort.Text, "APPPARAMETER", Nothing)

        ' The computer name marks the computer that works with this database; Programm_beenden
        ' clears it again.
        Rechner = StringNOTDBNull(FBGetProgrammParameter("ComputerName", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        If Rechner <> "" And Rechner.ToUpper <> My.Computer.Name.ToUpper Then
            Meldung = "ObveZo arbeitet bereits auf dem Rechner " & Rechner & " mit dieser Datenbank (oder wurde dort nicht beendet)."
            Protokoll.WriteEntry(Meldung, 999)
            If Not AutoLogon AndAlso MessageBox.Show(Meldung & vbNewLine & "Trotzdem fortsetzen?", "Bereits angemeldet", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Programm_Ende()
        End If
        FBSetProgrammParameter("ComputerName", FBProgramParameterType.STRING, My.Computer.Name, "APPPARAMETER", Nothing)

        lblStatus.Text = "Die Tabellen werden geladen..."
        Refresh()
        If Not BP_Tabellen_Initialisieren() Then
            Meldung = "Die Tabellen aus " & BPProgrammversion & " konnten nicht geladen werden. Das Programm wird beendet (-> Protokoll)."
            Protokoll.WriteErrorEntry("FrmLogin: " & Meldung)
            MessageBox.Show(Meldung, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Programm_Ende()
        End If

        SCLizenzcheck()
        lblStatus.Text = "Die Shopversion wird ermittelt..."
        Refresh()
        Get_SW_Version()

        FrmHauptForm.lblToolStripStatusAnmeldestatus.Text = Anmeldename
        ' The registry text is "Name|...|Nummer", as the splash screen reads it.
        BPVersion = BPVersion_Registry()
        FrmHauptForm.lblToolStripStatusBPversion.Text = Replace(Microsoft.VisualBasic.Left(BPVersion, InStr(BPVersion, "|")) & Mid(BPVersion, InStrRev(BPVersion, "|") + 1), "|", " ")
        Cursor.Current = Cursors.Default
        FrmHauptForm.Show()
        frmSplashScreen.Hide()
    End Sub

    Private Sub CmdAbbruch_Click(sender As Object, e As EventArgs) Handles cmdAbbruch.Click
        Programm_Ende()
    End Sub

    Private Sub Programm_Ende()
        Beenden = True
        Programm_beenden()
    End Sub

    Private Sub FrmLogin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the visible login ends the program; Programm_beenden then closes this form again.
        If Visible And Not Beenden Then
            e.Cancel = True
            Beenden = True
            BeginInvoke(New MethodInvoker(AddressOf Programm_beenden))
        End If
    End Sub
End Class
