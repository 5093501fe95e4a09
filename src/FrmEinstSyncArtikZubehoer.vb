' Lets the user edit and test the List & Label formula that decides whether an article's accessory
' is taken over in the sync, and stores the formula along with two settings. Loading fills a demo
' article list, and showing the form restores the saved choices. Typing a demo article starts a
' one-second timer. When it fires, the article is looked up and its accessory article numbers are
' listed. Choosing an accessory makes that accessory row current and loads its fields as List &
' Label variables. SetVorschauZubehoer then saves the formula and shows what it evaluates to
' against those variables. On closing, the demo article and the "no sync reference" flag are
' saved.
Imports combit.ListLabel19

Public Class FrmEinstSyncArtikZubehoer

    Private Sub FrmEinstSyncArtikZubehoer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The article number is stored upper-cased, matching the upper-casing done before every
        ' lookup.
        FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, ComboBPVorschauDemoArtikNr.Text.ToUpper, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("NoSyncReference", FBProgramParameterType.BOOLEAN, chkNoSyncReference.Checked, "APPPARAMETER", Nothing)
    End Sub

    Private Sub FrmEinstSyncArtikZubehörCross_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Counts the entries added, so the demo list holds at most ten articles.
        Dim i As Integer = 0
        Dim strKomplett As String
        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Zubehör wurde aufgerufen", 999)

        ComboBPVorschauDemoArtikNr.Items.Clear()
        ' Cancelling an active range makes First start at the beginning of the whole table in "Nr"
        ' order.
        If BPArtikel.IsRanged Then
            BPArtikel.CancelRange()
        End If
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        ' Ends at the table's end or after ten entries. A table of 4 articles gives 4 entries, and
        ' one of 500 gives 10.
        Do While BPArtikel.Eof = False And i < 10
            ' Entries read "ArtNr - Suchbeg". The lookups later cut at the first " - " to get the
            ' article number back.
            strKomplett = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") + " - " + StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, "")
            ComboBPVorschauDemoArtikNr.Items.Add(strKomplett)
            i = i + 1
            BPArtikel.Next()
        Loop
        comboBPVorschauDemoZubArtikNr.Items.Clear()
        ' The accessory list stays disabled until a demo article has been found and its
        ' accessories loaded.
        comboBPVorschauDemoZubArtikNr.Enabled = False

        Meldung = "Zubehör übernehmen wenn... " & vbNewLine
        Meldung = Meldung & "geben Sie hier an, welches Feld 'True' ist bzw. welche Bedingung 'True' ist," & vbNewLine
        Meldung = Meldung & "damit das Zubehör übernommen wird. Geben Sie direkt True ein, um immer alles Zubehör zu übernehmen."
        lblArtikZubehoerUebernehmen.Text = Meldung

        Dim strSQL As String
        strSQL = "Select Feldzuweisung from Feldzuweisungen where Feldname='artikzubehoeruebernehmen';"
        ' Filling the text box raises its TextChanged handler, which runs SetVorschauZubehoer
        ' straight away.
        txtArtikZubehoerUebernehmen.Text = FBGetOneStringValue(strSQL, "FEHLERFEHLERFEHLER", Nothing)
    End Sub

    Private Sub FrmEinstSyncArtikZubehörCross_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If BPArtikel.IsRanged Then
            BPArtikel.CancelRange()
        End If
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        Dim strConf As String
        ' The message appears only when the article table has no records, because the preview
        ' needs at least one article.
        If BPArtikel.RecordCount = 0 Then
            Try
                If BPArtikel.RecordCount = 0 Then
                    MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception
            End Try
        End If

        ' Setting the combo text raises its TextChanged handler, so the saved demo article is
        ' looked up one timer interval later.
        strConf = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        If strConf <> "" Then
            ComboBPVorschauDemoArtikNr.Text = strConf
        End If

        ' If this changes the check state, the CheckStateChanged handler enables or disables the
        ' preview controls to match.
        chkNoSyncReference.Checked = FBGetProgrammParameter("NoSyncReference", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
    End Sub

    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoArtikNr.TextChanged
        ' Every keystroke restarts the timer, so the lookup runs only once typing has paused for
        ' 1000 ms.
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub

    Private Sub ComboBPVorschauDemoZubArtikNr_TextChanged(sender As Object, e As EventArgs) Handles comboBPVorschauDemoZubArtikNr.TextChanged
        Dim strDemoArtNrLock As String = ""

        ' Cuts the article number out of a list entry. For "A100 - Schraube", InStr gives 5 and
        ' Left(…, 4) gives "A100".
        strDemoArtNrLock = ComboBPVorschauDemoArtikNr.Text
        If InStr(strDemoArtNrLock, " - ") > 0 Then
            strDemoArtNrLock = Strings.Left(strDemoArtNrLock, InStr(strDemoArtNrLock, " - ") - 1).Trim
        End If
        strDemoArtNrLock = Trim(strDemoArtNrLock).ToUpper

        If BPArtikelZusaetze.IsRanged Then
            BPArtikelZusaetze.CancelRange()
        End If
        BPArtikelZusaetze.First()
        ' The range is checked a second time after First, before the key search.
        If BPArtikelZusaetze.IsRanged Then
            BPArtikelZusaetze.CancelRange()
        End If
        ' Both key fields are set, so GotoKey looks for the row linking the demo article (ZARTNR)
        ' to the chosen accessory (ARTNR).
        BPArtikelZusaetze.Indices("ARTNR").Select()
        BPArtikelZusaetze.SetKey()
        BPArtikelZusaetze.Fields("ZARTNR").AsString = strDemoArtNrLock
        BPArtikelZusaetze.Fields("ARTNR").AsString = comboBPVorschauDemoZubArtikNr.Text
        ' If no such row exists, both controls turn pink and the formula editor is disabled,
        ' because no record is there to test the formula against.
        If Not BPArtikelZusaetze.GotoKey Then
            lblVorschauZubehör.Text = "<DER ZUBEHÖRARTIKEL KANN NICHT GEFUNDEN WERDEN>"
            comboBPVorschauDemoZubArtikNr.BackColor = Color.LightPink
            lblVorschauZubehör.Style.BackColor = Color.LightPink
            cmdLL_FX_Zubehoer.Enabled = False
            Exit Sub
        Else
            comboBPVorschauDemoZubArtikNr.BackColor = Color.LightGreen
            lblVorschauZubehör.Style.BackColor = Color.LightGreen
            cmdLL_FX_Zubehoer.Enabled = True
        End If
        ' Copies the fields of the current accessory row into List & Label variables, which the
        ' formula evaluated next can use.
        LL_GetVariables_From_BP("ARTIKELZUSAETZE", "ARTIKELZUSAETZE", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
        SetVorschauZubehoer()
    End Sub

    Sub SetVorschauZubehoer()
        Dim strLLFormel As String = txtArtikZubehoerUebernehmen.Text

        Try
            ' Gets the identifiers the formula uses, so they can be stored next to the formula
            ' itself.
            Dim strIdentlist As String = LL19.LL_Get_UsedIdentifierslist(strLLFormel)

            ' Single quotes are doubled so that quotes inside the formula or the identifiers stay
            ' within the SQL string literals.
            Dim SClogSQL As String = "update Feldzuweisungen set Feldzuweisung='" & Replacestr(strLLFormel, "'", "''") & "', UsedIdentifiers='" & Replacestr(strIdentlist, "'", "''") & "' where Feldzuweisungen.feldname='artikzubehoeruebernehmen';"
            Dim strErrTxt As String = ""
            ' Any error text goes into strErrTxt and is not checked here. The formula is saved
            ' even when evaluating it fails below.
            FBExecuteSQLNonQuery(SClogSQL, Nothing, strErrTxt)
        Catch ex As Exception
            ' A failure while getting the identifiers or saving is only logged, and evaluation
            ' still goes ahead.
            Meldung = ex.Message
            Protokoll.WriteErrorEntry("SetVorschauZubehoer:" & Meldung)
        End Try

        Try
            ' Evaluates against the variables loaded last. Each "¶" in the result becomes a line
            ' break for the label.
            lblVorschauZubehör.Text = Replacestr(LL19.LL.EvaluateExpression(strLLFormel, False), "¶", vbNewLine)
            lblVorschauZubehör.Style.BackColor = Color.LightGreen
            ' Adds an explanation only when the whole result is True or False, in any letter case.
            ' Other results are shown as they are.
            If lblVorschauZubehör.Text.ToUpper = "TRUE" Then lblVorschauZubehör.Text &= " (Dieses Zubehör würde übernommen werden - Die Formel ist korrekt)"
            If lblVorschauZubehör.Text.ToUpper = "FALSE" Then lblVorschauZubehör.Text &= " (Dieses Zubehör würde NICHT übernommen werden - Die Formel ist korrekt)"
        Catch ex As Exception
            ' If evaluation throws, the label keeps its old text and only turns pink.
            lblVorschauZubehör.Style.BackColor = Color.LightPink
        End Try
    End Sub

    Private Sub CmdLL_FX_Zubehoer_Click(sender As Object, e As EventArgs) Handles cmdLL_FX_Zubehoer.Click
        Dim preview As Boolean
        Dim anzeigename As String
        ' Tells the editor dialog that the expression should give a Boolean result.
        Dim llFieldTypes As combit.ListLabel19.LlFieldType = LlFieldType.Boolean
        LL19.LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL19.LL.Core.LlSetOption(LlOption.SortVariables, 0)

        Dim formular As String = txtArtikZubehoerUebernehmen.Text
        anzeigename = "Zubehör übernehmen?"
        ' Clearing the fields leaves only variables for the editor to offer.
        LL19.LL.Fields.Clear()

        preview = False
        Try
            ' The dialog edits formular in place. Its result goes back into the text box and is
            ' saved and evaluated again.
            LL19.LL.Core.LlDlgEditLine(Me.Handle, formular, llFieldTypes, anzeigename, preview)
            txtArtikZubehoerUebernehmen.Text = formular
            SetVorschauZubehoer()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtArtikZubehoerUebernehmen_KeyDown(sender As Object, e As KeyEventArgs) Handles txtArtikZubehoerUebernehmen.KeyDown
        ' Ctrl+A selects the whole text of the edit box.
        If (e.Control = True And e.KeyCode = Keys.A) Then
            CType(sender, PureComponents.EntrySet.Controls.EditBox).SelectAll()
        End If
        If (e.KeyCode = Keys.F2) Then
            ' The sender's type name decides which cast is used to read and write its text.
            If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = CType(sender, PureComponents.EntrySet.Controls.EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = CType(sender, TextBox).Text
            End If
            ' The text is only taken back from the dialog when it closes with OK.
            If FrmFeldlupe.ShowDialog() = DialogResult.OK Then
                If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    CType(sender, PureComponents.EntrySet.Controls.EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    CType(sender, TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            ' Disposing the default form instance means the next F2 gets a fresh FrmFeldlupe.
            FrmFeldlupe.Dispose()
        End If
    End Sub

    Private Sub TxtArtikZubehoerUebernehmen_TextChanged(sender As Object, e As EventArgs) Handles txtArtikZubehoerUebernehmen.TextChanged
        ' Every edit of the formula is saved to the database and previewed again.
        SetVorschauZubehoer()
    End Sub

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' Stopping first makes the timer fire once per pause in typing.
        Timer_VorschauDemoNr.Stop()
        ComboBPVorschauDemoNr_Textchange()
    End Sub

    Sub ComboBPVorschauDemoNr_Textchange()
        Cursor.Current = Cursors.WaitCursor
        ' When the "no sync reference" box is checked, no lookup or preview runs at all.
        If chkNoSyncReference.Checked = False Then
            Dim strDemoArtNrLock As String = ""
            strDemoArtNrLock = ComboBPVorschauDemoArtikNr.Text
            If InStr(strDemoArtNrLock, " - ") > 0 Then
                strDemoArtNrLock = Strings.Left(strDemoArtNrLock, InStr(strDemoArtNrLock, " - ") - 1).Trim
            End If
            strDemoArtNrLock = Trim(strDemoArtNrLock).ToUpper

            If BPArtikel.IsRanged Then
                BPArtikel.CancelRange()
            End If
            BPArtikel.First()
            BPArtikel.Indices("Nr").Select()
            BPArtikel.SetKey()
            ' The upper-cased number goes into the "Nr" key buffer. GotoKey then moves to that
            ' article or reports that it was not found.
            BPARTIKEL_ARTNR.AsString = strDemoArtNrLock
            If Not BPArtikel.GotoKey Then
                ' An unknown demo article also clears and disables the accessory list, so no
                ' accessory of an earlier article stays selectable.
                lblVorschauZubehör.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"
                Protokoll.WriteErrorEntry("DemoArtikel: *" & strDemoArtNrLock & "* kann nicht gefunden werden.")
                ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
                lblVorschauZubehör.Style.BackColor = Color.LightPink
                cmdLL_FX_Zubehoer.Enabled = False
                comboBPVorschauDemoZubArtikNr.BackColor = Color.LightGreen
                comboBPVorschauDemoZubArtikNr.Items.Clear()
                comboBPVorschauDemoZubArtikNr.Enabled = False
                comboBPVorschauDemoZubArtikNr.Text = ""
                Exit Sub
            Else
                ComboBPVorschauDemoArtikNr.BackColor = Color.LightGreen
            End If

            comboBPVorschauDemoZubArtikNr.Items.Clear()
            comboBPVorschauDemoZubArtikNr.BackColor = SystemColors.Control
            comboBPVorschauDemoZubArtikNr.Enabled = True
            'Zubehör laden
            BPArtikelZusaetze.First()
            If BPArtikelZusaetze.IsRanged Then
                BPArtikelZusaetze.CancelRange()
            End If
            BPArtikelZusaetze.Indices("ZARTNR").Select()
            BPArtikelZusaetze.SetKey()
            BPArtikelZusaetze.Fields("ZARTNR").AsString = strDemoArtNrLock
            ' With one key field, GotoKey matches on ZARTNR alone and lands on the first accessory
            ' row of the demo article.
            BPArtikelZusaetze.KeyFieldCount = 1
            If Not BPArtikelZusaetze.GotoKey Then
                lblVorschauZubehör.Text = "<DER DEMO ARTIKEL HAT KEIN ZUBEHÖR>"
                ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
                lblVorschauZubehör.Style.BackColor = Color.LightPink
                cmdLL_FX_Zubehoer.Enabled = False
                comboBPVorschauDemoZubArtikNr.BackColor = Color.LightGreen
                comboBPVorschauDemoZubArtikNr.Items.Clear()
                comboBPVorschauDemoZubArtikNr.Enabled = False
                comboBPVorschauDemoZubArtikNr.Text = ""
                Exit Sub
            End If
            ' Goes through the rows in ZARTNR order for as long as they still belong to the demo
            ' article, collecting each accessory's ArtNr.
            Do While StringNOTDBNull(BPArtikelZusaetze.Fields("ZARTNR").Text, "") = strDemoArtNrLock And Not (BPArtikelZusaetze.Eof)
                comboBPVorschauDemoZubArtikNr.Items.Add(StringNOTDBNull(BPArtikelZusaetze.Fields("ArtNr").Text, ""))
                BPArtikelZusaetze.Next()
            Loop
            lblVorschauZubehör.Text = ""
            comboBPVorschauDemoZubArtikNr.Enabled = True
            If comboBPVorschauDemoZubArtikNr.Items.Count = 0 Then
                lblVorschauZubehör.Style.BackColor = Color.LightPink
                lblVorschauZubehör.Text = "<KEIN ZUBEHÖR AUSGEWÄHLT>"
                comboBPVorschauDemoZubArtikNr.Text = ""
            Else
                lblVorschauZubehör.Style.BackColor = Color.LightGreen
                ' Setting the text raises the accessory list's TextChanged handler, which makes
                ' that row current and loads its variables before the preview below.
                comboBPVorschauDemoZubArtikNr.SelectedIndex = 0
                comboBPVorschauDemoZubArtikNr.Text = comboBPVorschauDemoZubArtikNr.Items(0).ToString
            End If
            SetVorschauZubehoer()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ChkNoSyncReference_CheckStateChanged(sender As Object, e As EventArgs) Handles chkNoSyncReference.CheckStateChanged
        ' Checking the box locks every preview and formula control. Unchecking it unlocks them and
        ' runs the lookup again.
        ComboBPVorschauDemoArtikNr.Enabled = Not chkNoSyncReference.Checked
        txtArtikZubehoerUebernehmen.Enabled = Not chkNoSyncReference.Checked
        cmdLL_FX_Zubehoer.Enabled = Not chkNoSyncReference.Checked
        comboBPVorschauDemoZubArtikNr.Enabled = Not chkNoSyncReference.Checked

        ' Repaints the enabled states before the lookup, which may take a while.
        Me.Refresh()
        If chkNoSyncReference.Checked = False Then
            ComboBPVorschauDemoNr_Textchange()
        End If
    End Sub
End Class
