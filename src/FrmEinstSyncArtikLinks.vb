' Edits the article-links formula, previews its result against a sample article, and saves it.
' Load lists up to ten articles as sample choices, shows an RTF hint and loads the stored formula.
' Shown restores the saved sample article and the NoSyncLinks flag. Changing the sample article
' restarts a one-second timer, and its tick looks the article up and registers its data as List &
' Label variables. SetVorschauLinks writes the formula to Feldzuweisungen on every call, but only
' evaluates the preview once a lookup has turned the sample box green. Closing saves the sample
' article and the NoSyncLinks flag.
Imports PureComponents.EntrySet
Imports BpNT

Public Class FrmEinstSyncArtikLinks
    Private Sub FrmEinstSyncArtikLinks_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The sample article is stored upper-cased, matching the upper-cased lookup key. The
        ' formula is not saved here, because each change already writes it.
        FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR",
                               FBProgramParameterType.STRING,
                                ComboBPVorschauDemoArtikNr.Text.ToUpper, "APPPARAMETER", Nothing)

        ' The NoSyncLinks flag is saved only here, so changes to the checkbox are lost if the form
        ' closes without this handler running.
        FBSetProgrammParameter("NoSyncLinks", FBProgramParameterType.BOOLEAN, chkNoSyncLinks.Checked, "APPPARAMETER", Nothing)
    End Sub
    Private Sub FrmEinstSyncArtikLinks_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Counts the combo entries so that at most ten articles are offered.
        Dim I As Integer = 0
        Dim ComboZeile As String
        Dim SQLCommand As String
        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Links wurde aufgerufen", 999)
        'Listbox füllen mit Stammdaten
        ComboBPVorschauDemoArtikNr.Items.Clear()

        ' The range is cancelled so that First starts at the first record of the whole table in
        ' article-number order.
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        While Not BPArtikel.Eof And I < 10
            ' Each entry reads as "number - search term", for example "4711 - SCHRAUBE".
            ' ComboBPVorschauDemoNr_Textchange cuts it back to the number before seeking.
            ComboZeile = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, "")
            ComboBPVorschauDemoArtikNr.Items.Add(ComboZeile)
            I += 1
            BPArtikel.Next()
        End While


        'Text mit den Informationen laden
        Meldung = "{\rtf1\ansi "
        Meldung &= "\ul weiterführende Artikel-Links zuweisen\ul0 \par " & vbCrLf
        Meldung &= "geben Sie hier an in welchem Feld die weiterführenden Links des Artikels stehen \par " & vbCrLf
        Meldung &= "Die Vorschau muss eine Liste mit gültigen Weblinks ergeben, die in jeder Zeile einen eigenen Link haben. \par " & vbCrLf
        Meldung &= "Ergibt die Vorschau kein Ergebnis, wird nichts als Link übertragen. \par " & vbCrLf
        Meldung &= "Zuerst kommt die Beschreibung dann ein Komma und dann der Link - als Beispiel hier: \par " & vbCrLf
        Meldung &= "\b Musterfirma,http://www.musterfirma.example\b0 \par " & vbCrLf
        Meldung &= "\b microtech,http://www.microtech.de\b0 \par "
        Meldung &= "}"
        rtfArtikLinksHinweis.Rtf = Meldung

        SQLCommand = "Select Feldzuweisung from Feldzuweisungen where Feldname='artiklinks';"
        ' Setting the text fires TxtArtikLinks_TextChanged, so the loaded formula is written
        ' straight back to Feldzuweisungen by SetVorschauLinks.
        txtArtikLinks.Text = FBGetOneStringValue(SQLCommand, "FEHLERFEHLERFEHLER", Nothing)
    End Sub
    Private Sub FrmEinstSyncArtikLinks_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim ProbeInhalt As String
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        ' An empty article table leaves nothing to seek, so the user is asked to create an article
        ' first.
        If BPArtikel.RecordCount = 0 Then
            Try
                If BPArtikel.RecordCount = 0 Then MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
            Catch ex As Exception

            End Try
        End If

        ' An empty result means no sample was saved, and the combo is left as Load filled it.
        ProbeInhalt = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        If ProbeInhalt <> "" Then
            ' Assigning the text fires TextChanged, which starts the debounce timer whose tick
            ' performs the lookup.
            ComboBPVorschauDemoArtikNr.Text = ProbeInhalt
        End If

        ' If this changes the checkbox, CheckStateChanged fires and may run the lookup at once.
        chkNoSyncLinks.Checked = FBGetProgrammParameter("NoSyncLinks", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        SetVorschauLinks()
    End Sub
    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoArtikNr.TextChanged
        ' Each keystroke restarts the 1000 ms countdown, so the article lookup runs only after
        ' typing has paused for a second.
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub
    Private Sub CmdLL_FX_Referenz_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        ' ----- Call the LL formula editor
        Dim eFieldType As combit.ListLabel19.LlFieldType = CType(&H10000000, combit.ListLabel19.LlFieldType)
        ' Both options are set to 0 before the formula editor opens.
        LL19.LL.Core.LlSetOption(combit.ListLabel19.LlOption.HelpAvailable, 0)
        LL19.LL.Core.LlSetOption(combit.ListLabel19.LlOption.SortVariables, 0)
        Dim SQLSyncararr = txtArtikLinks.Text
        Dim Titel = "Artikel Links"

        ' Clears the fields registered on the shared LL19 instance before the editor is shown.
        LL19.LL.Fields.Clear()
        Dim _borland As Boolean = False
        Try
            ' The dialog edits SQLSyncararr in place. An exception skips the copy-back, so the
            ' text box keeps its old formula.
            LL19.LL.Core.LlDlgEditLine(Me.Handle, SQLSyncararr, eFieldType, Titel, _borland)
            ' This assignment already fires TextChanged and SetVorschauLinks, so the call below
            ' runs the preview a second time.
            txtArtikLinks.Text = SQLSyncararr

            SetVorschauLinks()
        Catch ex As Exception
            ' Nothing to do in case the dialog was canceled.
        End Try

    End Sub
    Private Sub TxtArtikLinks_KeyDown(sender As Object, e As KeyEventArgs) Handles txtArtikLinks.KeyDown
        ' The cast assumes the sender is an EditBox. txtArtikLinks is the only control wired to
        ' this handler.
        If e.Control = True And e.KeyCode = Keys.A Then
            CType(sender, PureComponents.EntrySet.Controls.EditBox).SelectAll()

        End If

        ' F2 opens the FrmFeldlupe window with the current text and copies its text back only when
        ' the dialog returns OK.
        If e.KeyCode = Keys.F2 Then
            ' Comparing the type name lets the same code serve both EditBox and plain TextBox
            ' senders.
            If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = CType(sender, PureComponents.EntrySet.Controls.EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = CType(sender, TextBox).Text
            End If
            If FrmFeldlupe.ShowDialog = DialogResult.OK Then
                If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    CType(sender, PureComponents.EntrySet.Controls.EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    CType(sender, TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            ' Disposing the default instance means the next access to FrmFeldlupe creates a new
            ' form.
            FrmFeldlupe.Dispose()
        End If
    End Sub
    Private Sub TxtArtikLinks_TextChanged(sender As Object, e As EventArgs) Handles txtArtikLinks.TextChanged
        ' Every edit, including single keystrokes, writes to the database through
        ' SetVorschauLinks.
        SetVorschauLinks()
    End Sub
    ''' <summary>
    ''' Runs in two phases: it first persists the formula, then previews it against the variables
    ''' registered by the last successful article lookup.
    ''' </summary>
    Sub SetVorschauLinks()
        Dim Formel As String
        Dim SQLUID As String
        Dim VorschauInhalt As String

        Formel = txtArtikLinks.Text

        Try
            ' The identifier list is stored next to the formula in the UsedIdentifiers column.
            SQLUID = LL19.LL_Get_UsedIdentifierslist(Formel)
            ' Every change stores the formula and its used identifiers straight into
            ' Feldzuweisungen, so edits are saved while typing, not on closing. Single quotes are
            ' doubled so they stay inside the SQL string literals.
            Dim SQLCommand = "update Feldzuweisungen set Feldzuweisung='" + Replacestr(Formel, "'", "''") + "', UsedIdentifiers='" + Replacestr(SQLUID, "'", "''") + "' where Feldzuweisungen.feldname='artiklinks';"
            Dim SQLResult As String = ""
            ' SQLResult receives the outcome text but is not inspected afterwards.
            FBExecuteSQLNonQuery(SQLCommand, Nothing, SQLResult)
        Catch ex As Exception
            ' A failed save is only logged, and the preview below still runs.
            Meldung = ex.Message
            Protokoll.WriteErrorEntry("SetVorschauLinks:" & Meldung)
        End Try

        ' The preview runs only while the sample-article box is green, and only a successful
        ' article lookup turns it green. Calls made while the box is still uncoloured, such as the
        ' one triggered when Load fills the formula field, mark the preview pink.
        If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen Then
            lblVorschauLinks.Style.BackColor = Color.Pink
            Exit Sub
        End If

        Try
            ' The pilcrows in the evaluated result become CR line breaks.
            VorschauInhalt = Replacestr(CStr(LL19.LL.EvaluateExpression(Formel, False)), "¶", Chr(13))
            ' Collapsing CRLF to CR and then expanding every CR yields uniform CRLF without
            ' doubled breaks. "a¶b" becomes "a" CR "b" and ends as "a" CRLF "b". An existing "a"
            ' CRLF "b" also ends as "a" CRLF "b".
            VorschauInhalt = Replacestr(Replacestr(VorschauInhalt, vbCrLf, Chr(13)), Chr(13), vbCrLf)
            lblVorschauLinks.Text = VorschauInhalt
            lblVorschauLinks.Style.BackColor = Color.LightGreen
        Catch ex As Exception
            ' On an evaluation error the label keeps its previous text and only turns pink.
            lblVorschauLinks.Style.BackColor = Color.Pink
        End Try
    End Sub
    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' Stopping first makes the timer fire once per burst of typing instead of repeating every
        ' second.
        Timer_VorschauDemoNr.Stop()
        ComboBPVorschauDemoNr_Textchange()
    End Sub
    ''' <summary>
    ''' Seeks the sample article and registers its record, plus any enabled free tables, as List
    ''' &amp; Label variables, then refreshes the preview.
    ''' </summary>
    Sub ComboBPVorschauDemoNr_Textchange()
        Dim SuchBergriff As String
        Dim BerechnestDaten As Boolean
        Dim FT001Use, FT002Use, FT003Use, GefundenDaten As Boolean
        Dim FT001RefField, FT001RefIndex, FT002RefField, FT002RefIndex, FT003RefField, FT003RefIndex As String
        ' The wait cursor is reset at the end on every path through this method.
        Cursor.Current = Cursors.WaitCursor

        ' While NoSyncLinks is checked, nothing is looked up and the preview is left unchanged.
        If Not chkNoSyncLinks.Checked Then
            SuchBergriff = ""
            BerechnestDaten = False
            'Freie Tabellen einlesen
            FT001Use = FBGetProgrammParameter("FT001Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
            ' Each free table has a Use flag, a key field and an index name in the application
            ' parameters.
            FT001RefField = StringNOTDBNull(FBGetProgrammParameter("FT001RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
            FT001RefIndex = StringNOTDBNull(FBGetProgrammParameter("FT001RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
            FT002Use = FBGetProgrammParameter("FT002Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
            FT002RefField = StringNOTDBNull(FBGetProgrammParameter("FT002RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
            FT002RefIndex = StringNOTDBNull(FBGetProgrammParameter("FT002RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
            FT003Use = FBGetProgrammParameter("FT003Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
            FT003RefField = StringNOTDBNull(FBGetProgrammParameter("FT003RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
            FT003RefIndex = StringNOTDBNull(FBGetProgrammParameter("FT003RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")

            'BP.Artikel:
            GefundenDaten = False
            SuchBergriff = ComboBPVorschauDemoArtikNr.Text
            ' Strips the search term from a combo entry. For "4711 - SCHRAUBE", InStr returns 5,
            ' Left takes 4 characters, and "4711" remains.
            If InStr(SuchBergriff, " - ") > 0 Then SuchBergriff = Strings.Left(SuchBergriff, InStr(SuchBergriff, " - ") - 1).Trim
            SuchBergriff = Trim(SuchBergriff).ToUpper
            If BPArtikel.IsRanged Then BPArtikel.CancelRange()
            BPArtikel.First()
            BPArtikel.Indices("Nr").Select()
            ' SetKey puts the table into key-entry mode, so the next assignment sets the search
            ' key and not the record.
            BPArtikel.SetKey()
            BPARTIKEL_ARTNR.AsString = SuchBergriff

            ' A failed seek marks both controls light pink and disables the formula editor.
            ' SetVorschauLinks is then not called, so the label keeps the error text.
            If Not BPArtikel.GotoKey Then
                lblVorschauLinks.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"
                Protokoll.WriteErrorEntry("DemoArtikel: *" & SuchBergriff & "* kann nicht gefunden werden.")
                ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
                lblVorschauLinks.Style.BackColor = Color.LightPink
                cmdLL_FX.Enabled = False
            Else
                ' Green is the signal that SetVorschauLinks checks before it evaluates the
                ' formula.
                ComboBPVorschauDemoArtikNr.BackColor = Color.LightGreen
                cmdLL_FX.Enabled = True
                lblVorschauLinks.Style.BackColor = Color.LightGreen
                lblVorschauLinks.Text = ""
                lblVorschauLinks.Text = ""
                ' Registers the found article record as the ARTIKEL variables used by the preview
                ' and the formula editor.
                LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
                'Freie Tabelle 001
                If FT001Use Then
                    ' BerechnestDaten starts True and is cleared only when a matching row is
                    ' found. It is then passed to LL_GetVariables_From_BP, and the log message
                    ' says dummy data are used.
                    BerechnestDaten = True
                    GefundenDaten = False
                    BPFreieTabelle(1).First()
                    BPFreieTabelle(1).Indices(FT001RefIndex).Select()
                    BPFreieTabelle(1).SetKey()
                    ' The free table is keyed by the article number, using the field and index
                    ' named in its parameters.
                    BPFreieTabelle(1).Fields(FT001RefField).AsString = SuchBergriff
                    If BPFreieTabelle(1).GotoKey Then
                        GefundenDaten = True
                        BerechnestDaten = False
                    End If
                    If Not GefundenDaten Then
                        Meldung = "Kein Eintrag in der freien Tabelle 001 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                        Protokoll.WriteErrorEntry(Meldung)
                    End If
                    LL_GetVariables_From_BP("FREIETABELLE001", "FREIETABELLE001", False, Nothing, BerechnestDaten, SCSWFlexLizenz.ModulGeschwindigkeit)
                End If

                'Freie Tabelle 002
                If FT002Use Then
                    ' Same lookup as free table 001, using the 002 parameters.
                    BerechnestDaten = True
                    GefundenDaten = False
                    BPFreieTabelle(2).First()
                    BPFreieTabelle(2).Indices(FT002RefIndex).Select()
                    BPFreieTabelle(2).SetKey()
                    BPFreieTabelle(2).Fields(FT002RefField).AsString = SuchBergriff
                    If BPFreieTabelle(2).GotoKey Then
                        GefundenDaten = True
                        BerechnestDaten = False
                    End If
                    If Not GefundenDaten Then
                        Meldung = "Kein Eintrag in der freien Tabelle 002 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                        Protokoll.WriteErrorEntry(Meldung)
                    End If
                    LL_GetVariables_From_BP("FREIETABELLE002", "FREIETABELLE002", False, Nothing, BerechnestDaten, SCSWFlexLizenz.ModulGeschwindigkeit)
                End If

                'Freie Tabelle 003
                If FT003Use Then
                    ' Same lookup as free table 001, using the 003 parameters.
                    BerechnestDaten = True
                    GefundenDaten = False
                    BPFreieTabelle(3).First()
                    BPFreieTabelle(3).Indices(FT003RefIndex).Select()
                    BPFreieTabelle(3).SetKey()
                    BPFreieTabelle(3).Fields(FT003RefField).AsString = SuchBergriff
                    If BPFreieTabelle(3).GotoKey Then
                        GefundenDaten = True
                        BerechnestDaten = False
                    End If
                    If Not GefundenDaten Then
                        Meldung = "Kein Eintrag in der freien Tabelle 003 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                        Protokoll.WriteErrorEntry(Meldung)
                    End If
                    LL_GetVariables_From_BP("FREIETABELLE003", "FREIETABELLE003", False, Nothing, BerechnestDaten, SCSWFlexLizenz.ModulGeschwindigkeit)
                End If

                ' Evaluates the formula now that all enabled tables have registered their
                ' variables.
                SetVorschauLinks()
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub ChkNoSyncLinks_CheckStateChanged(sender As Object, e As EventArgs) Handles chkNoSyncLinks.CheckStateChanged
        ' Checking NoSyncLinks disables the sample box, the formula field and the editor button
        ' together.
        ComboBPVorschauDemoArtikNr.Enabled = Not chkNoSyncLinks.Checked
        txtArtikLinks.Enabled = Not chkNoSyncLinks.Checked
        cmdLL_FX.Enabled = Not chkNoSyncLinks.Checked
        ' Refresh repaints the enabled states before the lookup, which may take a while.
        Refresh()

        If Not chkNoSyncLinks.Checked Then
            ' Unchecking runs the lookup directly, without waiting for the debounce timer.
            ComboBPVorschauDemoNr_Textchange()
        End If
    End Sub
End Class
