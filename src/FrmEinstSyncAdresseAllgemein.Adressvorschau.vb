' Drives the live preview of the upload conditions for addresses and contact persons in this
' settings form, and a few related settings. A demo address number typed or picked in
' ComboBPVorschauDemoAdrNr is looked up in BPAdressen. Its Anschriften are then read from
' BPAnschriften into ComboBPVorschauDemoAnsNr. The BackColor of the three demo combos doubles as
' shared state: LightGreen means the demo record was found. SetVorschauAdresse evaluates the
' condition formula only when all three are green, and a TRUE result unlocks the contact-person
' condition controls. Other handlers copy the key before "-" between the selection combos and
' their text boxes, and manage the duplicate-check and no-customer-account options.
Imports PureComponents.EntrySet
Imports BpNT
Partial Public Class FrmEinstSyncAdresseAllgemein
    Inherits System.Windows.Forms.Form

    Public Sub SetVorschauAdresse()
        Dim BedingungString As String
        BedingungString = Me.txtAdresse_Upload_Bedingung.Text
        ' The green/pink colouring set by ComboBPVorschauDemoAdrNr_Textchange acts as a readiness
        ' flag. If any demo combo is not green, the method returns without touching the preview
        ' label, so a stale result can stay visible.
        If Me.ComboBPVorschauDemoAdrNr.BackColor <> Color.LightGreen Or Me.ComboBPVorschauDemoAnsNr.BackColor <> Color.LightGreen Or ComboBPVorschauDemoAspNr.BackColor <> Color.LightGreen Then Exit Sub

        Try
            ' The condition text is evaluated by LL19.LL, and every "¶" in the result becomes a
            ' line break. Any exception thrown by the evaluation falls through to the Catch block
            ' below.
            Me.lblAdresse_Upload_Bedingung_Vorschau.Text = Replacestr(LL19.LL.EvaluateExpression(BedingungString, False), "¶", vbCrLf)
            Me.lblAdresse_Upload_Bedingung_Vorschau.[Style].BackColor = Color.LightGreen
            ' The comparison is case-insensitive through ToUpper. A result that is neither TRUE
            ' nor FALSE keeps the green label and leaves the contact-person controls as they were.
            If Me.lblAdresse_Upload_Bedingung_Vorschau.Text.ToUpper = "TRUE" Then
                Me.lblAdresse_Upload_Bedingung_Vorschau.Text += " (Adresse würde übernommen werden - Die Formel ist korrekt)"
                Me.lblAnsprechpartner_Upload_Bedingung.Enabled = True
                Me.txtAnsprechpartner_Upload_Bedingung.Enabled = True
                Me.cmdLL_FX_Ansprechpartner.Enabled = True
                Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Enabled = True
            End If
            If Me.lblAdresse_Upload_Bedingung_Vorschau.Text.ToUpper = "FALSE" Then
                Me.lblAdresse_Upload_Bedingung_Vorschau.Text += " (Adresse würde NICHT übernommen werden - Die Formel ist korrekt)"
                Me.lblAnsprechpartner_Upload_Bedingung.Enabled = False
                Me.txtAnsprechpartner_Upload_Bedingung.Enabled = False
                Me.cmdLL_FX_Ansprechpartner.Enabled = False
                Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Enabled = False
            End If
        Catch ex As Exception
            ' On an evaluation error the label turns pink and the message is logged with code 999.
            ' The contact-person condition is locked, because it depends on a valid address
            ' condition.
            Me.lblAdresse_Upload_Bedingung_Vorschau.Text = "<FEHLER!>"
            Me.lblAdresse_Upload_Bedingung_Vorschau.[Style].BackColor = Color.Pink
            Protokoll.WriteEntryProcedure("Fehler in der Bedingung: " + ex.Message, 999)
            Me.lblAnsprechpartner_Upload_Bedingung.Enabled = False
            Me.txtAnsprechpartner_Upload_Bedingung.Enabled = False
            Me.cmdLL_FX_Ansprechpartner.Enabled = False
            Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Enabled = False
        End Try

    End Sub

    Private Sub ComboBPAnspSelFeld_RE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPAnspSelFeld_RE.SelectedIndexChanged
        Me.txtBPAnspSelFeld_RE.Focus()
        Try
            ' Keeps the trimmed text before the first "-", so "Kundennr - Kundennummer" gives
            ' "Kundennr". If there is no "-", InStr returns 0 and Left receives -1, which throws.
            ' The empty Catch then leaves the text box unchanged.
            Me.txtBPAnspSelFeld_RE.Text = Trim(Strings.Left(Me.ComboBPAnspSelFeld_RE.Text, InStr(Me.ComboBPAnspSelFeld_RE.Text, "-") - 1))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ComboBPAnspSelFeld_LI_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPAnspSelFeld_LI.SelectedIndexChanged
        Me.txtBPAnspSelFeld_LI.Focus()
        Try
            Me.txtBPAnspSelFeld_LI.Text = Trim(Strings.Left(Me.ComboBPAnspSelFeld_LI.Text, InStr(Me.ComboBPAnspSelFeld_LI.Text, "-") - 1))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ComboBPAdrSelFeld_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPAdrSelFeld.SelectedIndexChanged
        If Me.ComboBPAdrSelFeld.Enabled Then
            Me.txtBPAdrSelFeld.Focus()
            Try
                Me.txtBPAdrSelFeld.Text = Trim(Strings.Left(Me.ComboBPAdrSelFeld.Text, InStr(Me.ComboBPAdrSelFeld.Text, "-") - 1))
            Catch ex As Exception

            End Try

        End If
    End Sub
    ''' <summary>
    ''' Reverse of the three SelectedIndexChanged handlers: it selects the first combo item whose
    ''' key before "-" equals the trimmed text box value. Items without "-" throw and are skipped.
    ''' If nothing matches, the selection is left as it is. Setting SelectedIndex fires those
    ''' handlers, which write the same key back and move focus to the text box.
    ''' </summary>
    Public Sub Comboseleintragen()
        Dim ComboOldItem As String = ""
        Dim i As Integer = 0
        ComboOldItem = Trim(Me.txtBPAnspSelFeld_RE.Text)

        For i = 0 To Me.ComboBPAnspSelFeld_RE.Items.Count - 1
            Try
                If Trim(Strings.Left(Me.ComboBPAnspSelFeld_RE.Items(i).ToString, InStr(Me.ComboBPAnspSelFeld_RE.Items(i).ToString, "-") - 1)) = ComboOldItem Then
                    Me.ComboBPAnspSelFeld_RE.SelectedIndex = i
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next

        ComboOldItem = Trim(Me.txtBPAnspSelFeld_LI.Text)

        For i = 0 To Me.ComboBPAnspSelFeld_LI.Items.Count - 1
            Try
                If Trim(Strings.Left(Me.ComboBPAnspSelFeld_LI.Items(i).ToString, InStr(Me.ComboBPAnspSelFeld_LI.Items(i).ToString, "-") - 1)) = ComboOldItem Then
                    Me.ComboBPAnspSelFeld_LI.SelectedIndex = i
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next


        ' The address selection combo is matched only while enabled, mirroring the check in its
        ' SelectedIndexChanged handler.
        If Me.ComboBPAdrSelFeld.Enabled Then
            ComboOldItem = Trim(Me.txtBPAdrSelFeld.Text)

            For i = 0 To Me.ComboBPAdrSelFeld.Items.Count - 1
                Try
                    If Trim(Strings.Left(Me.ComboBPAdrSelFeld.Items(i).ToString, InStr(Me.ComboBPAdrSelFeld.Items(i).ToString, "-") - 1)) = ComboOldItem Then
                        Me.ComboBPAdrSelFeld.SelectedIndex = i
                        Exit For
                    End If
                Catch ex As Exception
                End Try
            Next

        End If

    End Sub

    Private Sub CmdDubletten_OpenFile_Click(sender As Object, e As EventArgs) Handles cmdDubletten_OpenFile.Click
        Dim open As New OpenFileDialog()

        ' Dateityp Filter 
        open.DefaultExt = ".WAV"
        open.Filter = "WAV Dateien|*.wav"
        ' The dialog opens in the Audio subfolder of CommonAppDataFolder. The text box changes
        ' only when the user confirms with OK.
        open.InitialDirectory = CommonAppDataFolder & "\Audio"
        ' Dialogfenster
        open.Title = "Geben Sie die Klangdatei an."

        If open.ShowDialog() = DialogResult.OK Then
            Me.txtDublettenKlangdatei.Text = open.FileName
        End If

    End Sub

    Private Sub CmdDubletten_PlaySound_Click(sender As Object, e As EventArgs) Handles cmdDubletten_PlaySound.Click

        ' Background mode returns immediately while the sound plays. A missing file is both logged
        ' with code 999 and shown to the user.
        If System.IO.File.Exists(Me.txtDublettenKlangdatei.Text) Then
            My.Computer.Audio.Play(Me.txtDublettenKlangdatei.Text, AudioPlayMode.Background)
        Else
            Meldung = "Kann die angegebene Klangdatei nicht finden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoAdrNr.Tick
        ' The timer is stopped first, so each burst of changes triggers only one lookup.
        Me.Timer_VorschauDemoAdrNr.Stop()
        Me.ComboBPVorschauDemoAdrNr_Textchange()
    End Sub

    Public Sub ComboBPVorschauDemoAdrNr_Textchange()

        Dim ComboOldItem, InsString As String
        ComboOldItem = "" : InsString = ""
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'DemoAdrNr einlesen
        ComboOldItem = Me.ComboBPVorschauDemoAdrNr.Text
        ' Combo entries look like "10012 - Name" with a spaced " - " separator, which gives
        ' "10012". A bare number typed by the user has no separator and is used as it is, after
        ' trimming.
        If InStr(ComboOldItem, " - ") > 0 Then
            Try
                ComboOldItem = Trim(Strings.Left(ComboOldItem, InStr(ComboOldItem, " - ") - 1))
            Catch ex As Exception

            End Try
        End If
        ComboOldItem = Trim(ComboOldItem)

        ' An active range on BPAdressen is cancelled first. Then the seek sequence runs: select
        ' index "Nr", enter key mode with SetKey, assign the key value, and position with GotoKey.
        ' AktuelleDemoAdrNr is cleared before the lookup.
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()
        BPAdressen.Indices("Nr").Select()
        BPAdressen.SetKey()
        BPAdressen_AdrNr.AsString = ComboOldItem
        AktuelleDemoAdrNr = ""
        ' When the address is not found, the address combo turns pink and both dependent combos
        ' are emptied and disabled. Every contact-person control is locked, so SetVorschauAdresse
        ' stops at its colour guard.
        If Not BPAdressen.GotoKey Then
            Me.lblAdresse_Upload_Bedingung_Vorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
            Protokoll.WriteErrorEntry("DemoAdresse: *" & ComboOldItem & "* kann nicht gefunden werden.")
            ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink
            lblAdresse_Upload_Bedingung_Vorschau.Style.BackColor = Color.LightPink
            Me.cmdLL_FX_Adresse.Enabled = False
            ComboBPVorschauDemoAnsNr.Items.Clear()
            ComboBPVorschauDemoAnsNr.Enabled = False
            ComboBPVorschauDemoAspNr.Items.Clear()
            ComboBPVorschauDemoAspNr.Enabled = False
            Me.lblAnsprechpartner_Upload_Bedingung.Enabled = False
            Me.txtAnsprechpartner_Upload_Bedingung.Enabled = False
            Me.cmdLL_FX_Ansprechpartner.Enabled = False
            Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Enabled = False

        Else

            Me.lblAdresse_Upload_Bedingung_Vorschau.Text = ""
            ComboBPVorschauDemoAdrNr.BackColor = Color.LightGreen
            ' The Anschrift combo is emptied and marked pink, so the preview stays blocked until
            ' an Anschrift is resolved for the new address.
            ComboBPVorschauDemoAnsNr.Items.Clear()
            ComboBPVorschauDemoAnsNr.BackColor = Color.LightPink
            ComboBPVorschauDemoAnsNr.Enabled = True
            BPAnschriften.First()
            If BPAnschriften.IsRanged Then BPAnschriften.CancelRange()
            BPAnschriften.Indices("AdrNrAnsNr").Select()
            BPAnschriften.SetKey()
            BPAnschriften.Fields("AdrNr").AsString = ComboOldItem

            ' Only the AdrNr key value is filled in, and KeyFieldCount is set to 1 before the seek
            ' on the AdrNrAnsNr index.
            BPAnschriften.KeyFieldCount = 1
            AktuelleDemoAnsNr = ""

            If Not BPAnschriften.GotoKey Then
                Me.lblAdresse_Upload_Bedingung_Vorschau.Text = "<DIE DEMO ANSCHRIFT KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ANSCHRIFT EINTRAGEN>"
                ComboBPVorschauDemoAnsNr.BackColor = Color.LightPink
                Me.lblAdresse_Upload_Bedingung_Vorschau.Style.BackColor = Color.LightPink
                ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink
                ComboBPVorschauDemoAnsNr.Text = ""
                ComboBPVorschauDemoAspNr.Items.Clear()
                ComboBPVorschauDemoAspNr.Enabled = False
                Me.cmdLL_FX_Adresse.Enabled = False
                Me.lblAnsprechpartner_Upload_Bedingung.Enabled = False
                Me.txtAnsprechpartner_Upload_Bedingung.Enabled = False
                Me.cmdLL_FX_Ansprechpartner.Enabled = False
                Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Enabled = False

            Else
                ' Walks forward from the found record until Eof or the first record whose AdrNr
                ' differs, adding one entry per Anschrift. With AnsNr "1", Na2 "Filiale" and Ort
                ' "Köln" the entry reads "1 - Filiale - Köln". Null Na2 or Ort values become empty
                ' strings through StringNOTDBNull.
                Do Until BPAnschriften.Eof
                    If BPAnschriften_AdrNr.Text <> ComboOldItem And Not BPAnschriften.Eof Then Exit Do
                    InsString = BPAnschriften_AnsNr.Text + " - " + StringNOTDBNull(BPAnschriften.Fields("Na2").Text, "") + " - " + StringNOTDBNull(BPAnschriften.Fields("Ort").Text, "")
                    Me.ComboBPVorschauDemoAnsNr.Items.Add(InsString)
                    BPAnschriften.Next()
                Loop
                ' With no Anschrift entries, a placeholder text is shown. The Anschrift and
                ' contact-person controls stay locked, and so does the formula button.
                If ComboBPVorschauDemoAnsNr.Items.Count = 0 Then
                    Me.ComboBPVorschauDemoAnsNr.Enabled = False
                    Me.ComboBPVorschauDemoAnsNr.Text = "<KEINE ANSCHRIFT>"
                    ComboBPVorschauDemoAspNr.Items.Clear()
                    ComboBPVorschauDemoAspNr.Enabled = False
                    Me.cmdLL_FX_Adresse.Enabled = False
                    Me.lblAnsprechpartner_Upload_Bedingung.Enabled = False
                    Me.txtAnsprechpartner_Upload_Bedingung.Enabled = False
                    Me.cmdLL_FX_Ansprechpartner.Enabled = False
                    Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Enabled = False

                Else
                    ' Text still left in the Anschrift combo is resolved at once rather than
                    ' waiting for its timer. Adressdaten_laden is called afterwards, and the
                    ' address combo is set green again.
                    If Me.ComboBPVorschauDemoAnsNr.Text.Length > 0 Then Me.ComboBPVorschauDemoAnsNr_Textchange()

                    Adressdaten_laden()

                    Me.ComboBPVorschauDemoAdrNr.BackColor = Color.LightGreen
                End If

            End If
        End If

        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub ChkADROhneKKUseStdAdrNr_CheckedChanged(sender As Object, e As EventArgs) Handles chkADROhneKKUseStdAdrNr.CheckedChanged
        Me.txtAdrDummyNrOhneKK.Enabled = Me.chkADROhneKKUseStdAdrNr.Checked
    End Sub

    Private Sub TxtAdrDummyNrOhneKK_KeyUp(sender As Object, e As KeyEventArgs) Handles txtAdrDummyNrOhneKK.KeyUp
        Get_OhneKK_StdAdresse()
    End Sub

    Private Sub TxtAdrDummyNrOhneKK_Leave(sender As Object, e As EventArgs) Handles txtAdrDummyNrOhneKK.Leave
        Get_OhneKK_StdAdresse()
    End Sub
    ''' <summary>
    ''' Looks up the number from txtAdrDummyNrOhneKK in BPAdressen with the same seek sequence. It
    ''' runs on every KeyUp and on Leave, so the hint follows the typing. A found record shows its
    ''' Suchbeg on a green hint, or "KEIN SUCHBEG GEFUNDEN" if Suchbeg is null.
    ''' </summary>
    Public Sub Get_OhneKK_StdAdresse()
        BPAdressen.First()
        BPAdressen.Indices("Nr").Select()
        BPAdressen.SetKey()
        BPAdressen_AdrNr.AsString = Me.txtAdrDummyNrOhneKK.Text
        AktuelleDemoAdrNr = ""
        If Not BPAdressen.GotoKey Then
            ' A failed lookup shows the pink "-----" hint only while the standard-number option is
            ' checked; otherwise the hint is hidden.
            If Me.chkADROhneKKUseStdAdrNr.Checked Then
                lblAdrDummyNrOhneKK_Hinweis.Text = "-----"
                lblAdrDummyNrOhneKK_Hinweis.Style.BackColor = Color.Pink
                lblAdrDummyNrOhneKK_Hinweis.Visible = True
            Else
                lblAdrDummyNrOhneKK_Hinweis.Visible = False
            End If
        Else
            lblAdrDummyNrOhneKK_Hinweis.Text = StringNOTDBNull(BPAdressen_Suchbeg.Text, "KEIN SUCHBEG GEFUNDEN")
            lblAdrDummyNrOhneKK_Hinweis.Style.BackColor = Color.LightGreen
            lblAdrDummyNrOhneKK_Hinweis.Visible = True
        End If
    End Sub

    Private Sub ChkDublettenCheckAktiv_CheckedChanged(sender As Object, e As EventArgs) Handles chkDublettenCheckAktiv.CheckedChanged
        Me.CheckDublettenChecked()
    End Sub

    ''' <summary>
    ''' All six duplicate-check controls follow the master checkbox. The method is public so the
    ''' same state can be applied outside the CheckedChanged event.
    ''' </summary>
    Public Sub CheckDublettenChecked()
        Me.chkDublettenCheckAspEmail.Enabled = Me.chkDublettenCheckAktiv.Checked
        Me.chkDublettenSendmail.Enabled = Me.chkDublettenCheckAktiv.Checked
        Me.chkDublettenPlaySound.Enabled = Me.chkDublettenCheckAktiv.Checked
        Me.txtDublettenKlangdatei.Enabled = Me.chkDublettenCheckAktiv.Checked
        Me.cmdDubletten_OpenFile.Enabled = Me.chkDublettenCheckAktiv.Checked
        Me.cmdDubletten_PlaySound.Enabled = Me.chkDublettenCheckAktiv.Checked
    End Sub

    Private Sub CmdHelpOhneKK_Click(sender As Object, e As EventArgs) Handles cmdHelpOhneKK.Click
        ' Explains that a shared address number for addresses without a customer account must be
        ' excluded from uploads through the address upload condition.
        Meldung = "Wenn Sie Adressen ohne Kundenkonto immer auf die gleiche Adressnummer im büro+ schieben," & vbCrLf
        Meldung = Meldung & "dann darf diese spezielle Adresse NICHT wieder neu in den Shop synchronisiert werden." & vbCrLf
        Meldung = Meldung & "Passen Sie dazu unter Upload die Bedingung für Adressen an --> Siehe Anleitung"
        MessageBox.Show(Meldung)
    End Sub

    Private Sub TxtAdresse_Upload_Bedingung_TextChanged(sender As Object, e As EventArgs) Handles txtAdresse_Upload_Bedingung.TextChanged
        ' The condition is re-evaluated on every text change with no delay. Unlike the demo-number
        ' lookups, it does not go through a timer.
        SetVorschauAdresse()
    End Sub

    Private Sub TxtAnsprechpartner_Upload_Bedingung_TextChanged(sender As Object, e As EventArgs) Handles txtAnsprechpartner_Upload_Bedingung.TextChanged
        SetVorschauAnsprechpartner()
    End Sub

    Private Sub ComboBPVorschauDemoAnsNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAnsNr.SelectedIndexChanged
        ' Selection and text changes both restart a 1000 ms timer. The Anschrift lookup therefore
        ' runs once, one second after the last change.
        Me.Timer_VorschauDemoAnsNr.Stop()
        Me.Timer_VorschauDemoAnsNr.Interval = 1000

        Me.Timer_VorschauDemoAnsNr.Start()
    End Sub
    Private Sub ComboBPVorschauDemoAnsNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAnsNr.TextChanged
        Me.Timer_VorschauDemoAnsNr.Stop()
        Me.Timer_VorschauDemoAnsNr.Interval = 1000

        Me.Timer_VorschauDemoAnsNr.Start()
    End Sub
    Private Sub Timer_VorschauDemoAnsNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoAnsNr.Tick
        ' Stopping the timer makes it fire only once per restart.
        Me.Timer_VorschauDemoAnsNr.Stop()

        ComboBPVorschauDemoAnsNr_Textchange()

    End Sub

End Class
