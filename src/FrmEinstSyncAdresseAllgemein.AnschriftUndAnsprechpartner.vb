' Drives the live preview for the address upload settings. The user picks a demo address, a
' delivery address (Anschrift) and a contact (Ansprechpartner) in three combo boxes. Each choice
' is located in the BP tables by key, and its field values are loaded into List & Label as
' variables, so the condition and account-number formulas can be evaluated against real data.
' Choosing a delivery address refills the contact list, and editing the contact combo restarts a
' one-second timer whose tick performs the contact lookup. The LightGreen back colour of the three
' combos serves as the "validated" flag that Adressdaten_laden and the preview methods check.
' AktuelleDemoAdrNr, AktuelleDemoAnsNr and AktuelleDemoAspNr record which records were last
' loaded, so the variables are only reloaded when the position changes.
Imports combit.ListLabel19

Partial Public Class FrmEinstSyncAdresseAllgemein
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the chosen delivery address, then fills the contact combo with the contacts stored
    ''' under that address and delivery address. Combo texts have the form "number - description",
    ''' so only the part before the first " - " is used. For example, "10023 - Muster GmbH" gives
    ''' "10023", while a text without " - " is only trimmed.
    ''' </summary>
    Sub ComboBPVorschauDemoAnsNr_Textchange()
        Dim DemoAdrNr As String = ""
        Dim DemoAnsprechpartnerNr As String = ""
        Dim AktuelleAspNr As String = ""

        Cursor.Current = Cursors.WaitCursor

        DemoAdrNr = ComboBPVorschauDemoAdrNr.Text
        If InStr(DemoAdrNr, " - ") > 0 Then
            Try
                DemoAdrNr = Microsoft.VisualBasic.Left(DemoAdrNr, InStr(DemoAdrNr, " - ") - 1).Trim
            Catch ex As Exception
            End Try
        End If
        DemoAdrNr = Trim(DemoAdrNr)

        DemoAnsprechpartnerNr = ComboBPVorschauDemoAnsNr.Text
        If InStr(DemoAnsprechpartnerNr, " - ") > 0 Then
            Try
                DemoAnsprechpartnerNr = Microsoft.VisualBasic.Left(DemoAnsprechpartnerNr, InStr(DemoAnsprechpartnerNr, " - ") - 1).Trim
            Catch ex As Exception
            End Try
        End If
        DemoAnsprechpartnerNr = Trim(DemoAnsprechpartnerNr)

        ' An empty or non-numeric delivery address number (such as "<KEINE ANSCHRIFT>") is looked
        ' up as 0, because CInt below is not inside a Try.
        If DemoAnsprechpartnerNr = "" Or Not IsNumeric(DemoAnsprechpartnerNr) Then DemoAnsprechpartnerNr = "0"

        ' A range left on the table would limit GotoKey, so it is cancelled before seeking on the
        ' AdrNr/AnsNr index.
        If BPAnschriften.IsRanged Then BPAnschriften.CancelRange()
        BPAnschriften.Indices("AdrNrAnsNr").Select()
        BPAnschriften.SetKey()
        BPAnschriften_AdrNr.AsString = DemoAdrNr
        BPAnschriften_AnsNr.AsInteger = CInt(DemoAnsprechpartnerNr)
        ' Clearing the remembered number makes Adressdaten_laden see a change and reload the
        ' variables, even when the same record is found again.
        AktuelleDemoAnsNr = ""
        ' If the delivery address is missing, the contact combo is disabled with the placeholder
        ' text, which ASP_Textchange skips, and the address formula button is disabled.
        If BPAnschriften.GotoKey = False Then
            lblAdresse_Upload_Bedingung_Vorschau.Text = "<DIE DEMO ANSCHRIFT KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ANSCHRIFT EINTRAGEN>"
            lblAdresse_Upload_Bedingung_Vorschau.Style.BackColor = System.Drawing.Color.LightPink

            ComboBPVorschauDemoAspNr.Items.Clear()
            ComboBPVorschauDemoAspNr.Text = "KEINER GEFUNDEN"
            ComboBPVorschauDemoAspNr.Enabled = False
            ComboBPVorschauDemoAspNr.BackColor = Color.LightPink
            ComboBPVorschauDemoAnsNr.BackColor = Color.LightPink
            cmdLL_FX_Adresse.Enabled = False

        Else
            If BPAnsprechpartner.IsRanged Then BPAnsprechpartner.CancelRange()
            ComboBPVorschauDemoAspNr.Items.Clear()
            BPAnsprechpartner.First()
            BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner_AdrNr.AsString = DemoAdrNr
            BPAnsprechpartner_AnsNr.Value = CInt(DemoAnsprechpartnerNr)
            ' Only the first two key fields take part in the seek, so GotoKey lands on the first
            ' contact of this address and delivery address, whatever its AspNr is. The loop below
            ' walks forward from there.
            BPAnsprechpartner.KeyFieldCount = 2
            ' Cleared so that Adressdaten_laden reloads the contact variables.
            AktuelleDemoAspNr = ""
            If BPAnsprechpartner.GotoKey = False Then
                lblAdresse_Upload_Bedingung_Vorschau.Text = "<DER DEMO ANSPRECHPARTNER KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGEN ASP EINTRAGEN>"
                lblAdresse_Upload_Bedingung_Vorschau.Style.BackColor = System.Drawing.Color.LightPink

                ComboBPVorschauDemoAspNr.Text = "KEINER GEFUNDEN"
                ComboBPVorschauDemoAspNr.Enabled = False
                ComboBPVorschauDemoAspNr.BackColor = Color.LightPink
                ComboBPVorschauDemoAnsNr.BackColor = Color.LightPink
                cmdLL_FX_Adresse.Enabled = False

            Else
                ComboBPVorschauDemoAspNr.Items.Clear()
                If ComboBPVorschauDemoAspNr.Text = "KEINER GEFUNDEN" Then
                    ComboBPVorschauDemoAspNr.Text = ""
                End If

                ' The loop stops at the end of the table or at the first record whose AdrNr or
                ' AnsNr differs, so it depends on the index order AdrNr, AnsNr, AspNr. Each entry
                ' reads "AspNr - first name last name", for example "3 - Anna Muster", which
                ' ASP_Textchange later splits at " - ".
                Do While BPAnsprechpartner.Eof = False And BPAnsprechpartner_AdrNr.AsString = DemoAdrNr And CInt(BPAnsprechpartner_AnsNr.Value) = CInt(DemoAnsprechpartnerNr)
                    AktuelleAspNr = BPAnsprechpartner_AspNr.Text & " - " & StringNOTDBNull(BPAnsprechpartner.Fields("VNA").Text, "") & " " & StringNOTDBNull(BPAnsprechpartner.Fields("NNa").Text, "")
                    Call ComboBPVorschauDemoAspNr.Items.Add(AktuelleAspNr)
                    Call BPAnsprechpartner.Next()
                Loop

                ComboBPVorschauDemoAnsNr.BackColor = Color.LightGreen
                ComboBPVorschauDemoAspNr.Enabled = True

                If ComboBPVorschauDemoAspNr.Items.Count = 0 Then
                    ComboBPVorschauDemoAspNr.Text = "<KEIN Ansprechpartner>"
                    ComboBPVorschauDemoAspNr.BackColor = Color.LightPink
                    ComboBPVorschauDemoAspNr.Enabled = False
                Else
                    ' A contact text that is already there is looked up at once rather than
                    ' waiting for the timer. The placeholder text is skipped.
                    If ComboBPVorschauDemoAspNr.Text.Length > 0 Then
                        If ComboBPVorschauDemoAspNr.Text <> "KEINER GEFUNDEN" Then
                            ComboBPVorschauDemoASP_Textchange()
                        End If
                    End If
                    ' Adressdaten_laden reloads variables only while all three combos are
                    ' LightGreen.
                    Call Adressdaten_laden()
                    ComboBPVorschauDemoAnsNr.BackColor = Color.LightGreen
                End If
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each change restarts the timer, so the contact lookup runs once, one second after the last
    ''' selection or keystroke, rather than on every character.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAspNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAspNr.SelectedIndexChanged
        Timer_VorschauDemoAspNr.Stop()
        Timer_VorschauDemoAspNr.Interval = 1000
        Timer_VorschauDemoAspNr.Start()
    End Sub

    ''' <summary>
    ''' This also fires when the code itself clears or sets the combo text, for example in
    ''' ComboBPVorschauDemoAnsNr_Textchange.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAspNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAspNr.TextChanged
        Timer_VorschauDemoAspNr.Stop()
        Timer_VorschauDemoAspNr.Interval = 1000
        Timer_VorschauDemoAspNr.Start()
    End Sub
    Private Sub Timer_VorschauDemoAspNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoAspNr.Tick
        ' Stopping first makes each tick run once, until the next change starts the timer again.
        Timer_VorschauDemoAspNr.Stop()
        Call ComboBPVorschauDemoASP_Textchange()
    End Sub


    ''' <summary>
    ''' Seeks the exact contact given by all three combos. If it is found and the variables were
    ''' reloaded, the three formula previews are refreshed.
    ''' </summary>
    Sub ComboBPVorschauDemoASP_Textchange()

        Dim DemoAdrNr As String = ""
        Dim DemoAnsprechpartnerNr As String = ""
        Dim DemoAspNr As String = ""

        Cursor.Current = Cursors.WaitCursor

        ' The contact combo is disabled when the delivery address or its contacts were not found,
        ' so there is nothing to look up.
        If ComboBPVorschauDemoAspNr.Enabled = True Then

            DemoAdrNr = ComboBPVorschauDemoAdrNr.Text
            If InStr(DemoAdrNr, " - ") > 0 Then
                Try
                    DemoAdrNr = Microsoft.VisualBasic.Left(DemoAdrNr, InStr(DemoAdrNr, " - ") - 1).Trim
                Catch ex As Exception
                End Try
            End If
            DemoAdrNr = Trim(DemoAdrNr)

            DemoAnsprechpartnerNr = ComboBPVorschauDemoAnsNr.Text
            If InStr(DemoAnsprechpartnerNr, " - ") > 0 Then
                Try
                    DemoAnsprechpartnerNr = Microsoft.VisualBasic.Left(DemoAnsprechpartnerNr, InStr(DemoAnsprechpartnerNr, " - ") - 1).Trim
                Catch ex As Exception
                End Try
            End If
            DemoAnsprechpartnerNr = Trim(DemoAnsprechpartnerNr)
            If DemoAnsprechpartnerNr = "" Or Not IsNumeric(DemoAnsprechpartnerNr) Then DemoAnsprechpartnerNr = "0"

            DemoAspNr = ComboBPVorschauDemoAspNr.Text
            If InStr(DemoAspNr, " - ") > 0 Then
                Try
                    DemoAspNr = Microsoft.VisualBasic.Left(DemoAspNr, InStr(DemoAspNr, " - ") - 1).Trim
                Catch ex As Exception
                End Try
            End If
            DemoAspNr = Trim(DemoAspNr)


            If BPAnsprechpartner.IsRanged Then BPAnsprechpartner.CancelRange()
            ' An empty entry, the placeholder or other non-numeric text is skipped, because CInt on any of them would throw.
            If DemoAspNr = "" Or DemoAspNr = "KEINER GEFUNDEN" Or Not IsNumeric(DemoAspNr) Then
            Else
                BPAnsprechpartner.First()
                BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
                BPAnsprechpartner.SetKey()
                BPAnsprechpartner_AdrNr.AsString = DemoAdrNr
                BPAnsprechpartner_AnsNr.Value = CInt(DemoAnsprechpartnerNr)
                BPAnsprechpartner_AspNr.Value = CInt(DemoAspNr)
                AktuelleDemoAspNr = ""
                ' A missing contact turns only the contact combo pink and disables the address
                ' formula button. The other combos keep their colours.
                If BPAnsprechpartner.GotoKey = False Then
                    lblAdresse_Upload_Bedingung_Vorschau.Text = "<DER DEMO ANSPRECHPARTER KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGEN ASP EINTRAGEN>"
                    lblAdresse_Upload_Bedingung_Vorschau.Style.BackColor = System.Drawing.Color.LightPink

                    ComboBPVorschauDemoAspNr.BackColor = Color.LightPink
                    cmdLL_FX_Adresse.Enabled = False
                Else
                    ' Green has to be set before calling Adressdaten_laden, because that function
                    ' checks this colour.
                    ComboBPVorschauDemoAspNr.BackColor = Color.LightGreen
                    cmdLL_FX_Adresse.Enabled = True

                    ' The previews are refreshed only when Adressdaten_laden actually reloaded
                    ' variables, that is, when the record position changed since the last load.
                    If Adressdaten_laden() = True Then
                        Call SetVorschauAdresse()
                        Call SetVorschauAnsprechpartner()
                        Call SetVorschauBktoNr()
                    End If

                End If
            End If

        End If


        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Opens the List &amp; Label single-line formula dialog for the contact upload condition with
    ''' a Boolean result type, then writes the edited text back and previews it. If the dialog
    ''' throws, the text box is left unchanged and the error is swallowed.
    ''' </summary>
    Private Sub CmdLL_FX_Ansprechpartner_Click(sender As Object, e As EventArgs) Handles cmdLL_FX_Ansprechpartner.Click

        Dim LLFeld As LlFieldType
        Dim FeldInhalt As String
        Dim Message As String
        Dim retVal As Boolean

        'LL AUSFÜLLEN
        LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL.Core.LlSetOption(LlOption.SortVariables, 0)

        FeldInhalt = txtAnsprechpartner_Upload_Bedingung.Text
        Message = "Ansprechpartner übernehmen?"
        LLFeld = LlFieldType.Boolean
        LL.Fields.Clear()
        retVal = False

        Try
            LL.Core.LlDlgEditLine(Me.Handle, FeldInhalt, LLFeld, Message, retVal)
            txtAnsprechpartner_Upload_Bedingung.Text = FeldInhalt

            Call SetVorschauAnsprechpartner()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Evaluates the contact condition with the currently loaded demo variables and shows the
    ''' result, with each "¶" turned into a line break. Nothing changes unless all three combos are
    ''' LightGreen.
    ''' </summary>
    Sub SetVorschauAnsprechpartner()

        Dim BedingungsText As String = txtAnsprechpartner_Upload_Bedingung.Text

        If ComboBPVorschauDemoAdrNr.BackColor <> Color.LightGreen Or ComboBPVorschauDemoAnsNr.BackColor <> Color.LightGreen Or ComboBPVorschauDemoAspNr.BackColor <> Color.LightGreen Then
            'Mach Nix
        Else
            Try
                lblAnsprechpartner_Upload_Bedingung_Vorschau.Text = Replacestr(CStr(LL.EvaluateExpression(BedingungsText, False)), "¶", vbNewLine)
                lblAnsprechpartner_Upload_Bedingung_Vorschau.Style.BackColor = System.Drawing.Color.LightGreen
                ' A TRUE or FALSE result gets a note saying whether the contact would be uploaded.
                ' Any other result is shown as it is.
                If lblAnsprechpartner_Upload_Bedingung_Vorschau.Text.ToUpper = "TRUE" Then
                    lblAnsprechpartner_Upload_Bedingung_Vorschau.Text += " (Ansprechpartner würde übernommen werden - Die Formel ist korrekt)"
                End If
                If lblAnsprechpartner_Upload_Bedingung_Vorschau.Text.ToUpper = "FALSE" Then
                    lblAnsprechpartner_Upload_Bedingung_Vorschau.Text += " (Ansprechpartner würde NICHT übernommen werden - Die Formel ist korrekt)"
                End If
            Catch ex As Exception
                ' Evaluation errors are shown as <FEHLER!> and written to the protocol with code
                ' 999.
                lblAnsprechpartner_Upload_Bedingung_Vorschau.Text = "<FEHLER!>"
                lblAnsprechpartner_Upload_Bedingung_Vorschau.Style.BackColor = System.Drawing.Color.Pink
                Call Protokoll.WriteEntryProcedure("Fehler in der Bedingung: " & ex.Message, 999)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the four selection and default text boxes to zero size, then hides the button
    ''' itself, so it acts only once.
    ''' </summary>
    Private Sub CmdHide_Click(sender As Object, e As EventArgs) Handles cmdHide.Click

        txtBPAnspSelFeld_RE.Size = New System.Drawing.Size(0, 0)
        txtBPAnspSelFeld_LI.Size = New System.Drawing.Size(0, 0)
        txtBPAdrSelFeld.Size = New System.Drawing.Size(0, 0)
        txtAdrUploadVorgabe.Size = New System.Drawing.Size(0, 0)

        Me.cmdHide.Visible = False

    End Sub

    Private Sub CmdBKtoNrFeldzuweisungHelp_Click(sender As Object, e As EventArgs) Handles cmdBKtoNrFeldzuweisungHelp.Click
        Meldung = "Hier können Sie festlegen, nach welchem Schema die Fibu Buchungskontonummer im büro+ bei der Adresse anzulegen ist." & vbNewLine
        Meldung += "üblicherweise ist das folgende Zuweisung: " & vbNewLine & "ADRESSEN.AdrNr" & vbNewLine
        Meldung += "wenn Sie andere Zuweisungen wünschen, dann können Sie das hier flexibel eintragen" & vbNewLine
        MessageBox.Show(Meldung)
    End Sub

    ''' <summary>
    ''' Uses the same dialog as the contact condition, but with a Text result type, for the account
    ''' number expression.
    ''' </summary>
    Private Sub CmdBKtoNrFeldzuweisung_Click(sender As Object, e As EventArgs) Handles cmdBKtoNrFeldzuweisung.Click

        Dim LLFeld As LlFieldType
        Dim FeldInhalt As String
        Dim Message As String
        Dim retVal As Boolean

        'LL AUSFÜLLEN
        LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL.Core.LlSetOption(LlOption.SortVariables, 0)

        Message = "Fibu Buchungskontonummer"
        FeldInhalt = txtBKtoNrFeldzuweisung.Text
        LLFeld = LlFieldType.Text
        LL.Fields.Clear()
        retVal = False

        Try
            LL.Core.LlDlgEditLine(Me.Handle, FeldInhalt, LLFeld, Message, retVal)
            txtBKtoNrFeldzuweisung.Text = FeldInhalt

            Call SetVorschauBktoNr()

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Previews the account number expression against the demo address. The result is shown in
    ''' green, or "FEHLER" in pink if evaluation throws.
    ''' </summary>
    Sub SetVorschauBktoNr()

        Dim BedingungsText As String = txtBKtoNrFeldzuweisung.Text.Trim

        Dim ErrorTable As New List(Of String)

        ' Delivery address and contact variables are loaded under prefixes that contain
        ' "_ANSCHRIFT", so any such reference is rejected regardless of case. For example,
        ' "adressen_anschrift.Ort" fails, while "ADRESSEN.AdrNr" passes. This check runs before
        ' the green check, so it applies even when no demo record is valid.
        If BedingungsText.ToUpper.Contains("_ANSCHRIFT") Then
            lblBKtoNrVorschau.Style.BackColor = System.Drawing.Color.Pink
            lblBKtoNrVorschau.Text = "... darf nur Variablen aus der Tabelle ADRESSEN enthalten!"
            Exit Sub
        End If

        If ComboBPVorschauDemoAdrNr.BackColor <> Color.LightGreen Or ComboBPVorschauDemoAnsNr.BackColor <> Color.LightGreen Or ComboBPVorschauDemoAspNr.BackColor <> Color.LightGreen Then
            'Mach Nix
        Else
            Try
                lblBKtoNrVorschau.Text = Replacestr(CStr(LL.EvaluateExpression(BedingungsText, False)), "¶", vbNewLine)
                lblBKtoNrVorschau.Style.BackColor = System.Drawing.Color.LightGreen
            Catch ex As Exception
                lblBKtoNrVorschau.Style.BackColor = System.Drawing.Color.Pink
                lblBKtoNrVorschau.Text = "FEHLER"
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Every edit refreshes the preview. The text box turns green whatever the preview shows.
    ''' </summary>
    Private Sub TxtBKtoNrFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtBKtoNrFeldzuweisung.TextChanged
        Call SetVorschauBktoNr()
        txtBKtoNrFeldzuweisung.Style.BackColor = System.Drawing.Color.LightGreen
    End Sub

    ''' <summary>
    ''' Loads the demo records' field values into List &amp; Label as variables and returns True
    ''' only when it did so. Callers use that result to decide whether the previews need refreshing.
    ''' </summary>
    Function Adressdaten_laden() As Boolean
        Dim blnUpdate As Boolean = False

        If ComboBPVorschauDemoAdrNr.BackColor = Color.LightGreen AndAlso ComboBPVorschauDemoAnsNr.BackColor = Color.LightGreen AndAlso ComboBPVorschauDemoAspNr.BackColor = Color.LightGreen Then

            ' A reload happens only if one of the three current record numbers differs from the
            ' remembered one. For example, moving from contact 3 to contact 4 under the same
            ' address reloads all three tables.
            If BPAdressen.Fields("AdrNr").Text <> AktuelleDemoAdrNr Or BPAnschriften.Fields("AnsNr").Text <> AktuelleDemoAnsNr Or BPAnsprechpartner.Fields("AspNr").Text <> AktuelleDemoAspNr Then

                ' The second argument gives the prefix used in formulas: ADRESSEN for addresses,
                ' ADRESSEN_ANSCHRIFT for delivery addresses and ADRESSEN_ANSCHRIFT_ASP for
                ' contacts.
                Call LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
                Call LL_GetVariables_From_BP("ANSCHRIFTEN", "ADRESSEN_ANSCHRIFT", False, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
                Call LL_GetVariables_From_BP("ANSPRECHPARTNER", "ADRESSEN_ANSCHRIFT_ASP", False, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
                blnUpdate = True
                ' Remembering the loaded positions makes the next call at the same position return
                ' False without reloading.
                AktuelleDemoAdrNr = BPAdressen.Fields("AdrNr").Text
                AktuelleDemoAnsNr = BPAnschriften.Fields("AnsNr").Text
                AktuelleDemoAspNr = BPAnsprechpartner.Fields("AspNr").Text

            End If

        End If

        Return blnUpdate
    End Function

End Class
