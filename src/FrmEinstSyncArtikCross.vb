' Lets the user set and preview the formula that builds an article's "similar articles" reference
' list, checked against a sample article. Load fills the sample combo box with up to ten articles
' and reads the stored formula from the 'artikreferenz' row of Feldzuweisungen. Shown restores the
' saved sample and checkbox and then calls SetVorschauReferenz. Typing a sample restarts a
' one-second timer, whose tick finds the article, loads report variables from it and from any
' enabled free tables, and then calls SetVorschauReferenz to save and evaluate the formula. The
' combo box's back colour is the shared flag that records whether the last lookup succeeded, and
' closing the form saves the sample number and checkbox.
Imports System.IO.MemoryStream
Imports BpNT
Imports PureComponents.EntrySet.Controls

Public Class FrmEinstSyncArtikCross

    ''' <summary>
    ''' The formula is not saved here, because SetVorschauReferenz writes it on every change; only
    ''' the sample text, in upper case, and the checkbox are stored.
    ''' </summary>
    Private Sub FrmEinstSyncArtikCross_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, ComboBPVorschauDemoArtikNr.Text.ToUpper, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("NoSyncCrossSelling", FBProgramParameterType.BOOLEAN, chkNoSyncCrossSelling.Checked, "APPPARAMETER", Nothing)
    End Sub

    Private Sub FrmEinstSyncArtikCross_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Counts the entries added, so the combo box holds at most ten articles.
        Dim zaehl = 0

        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Cross-Selling wurde aufgerufen", 999)
        ComboBPVorschauDemoArtikNr.Items.Clear()

        ' Cancelling any range makes First start at the beginning of the whole table under the Nr
        ' index, not within a leftover filter.
        If BPArtikel.IsRanged Then
            BPArtikel.CancelRange()
        End If

        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()

        ' Stops at the end of the table or after ten entries; an empty table leaves the combo box
        ' empty.
        Do While BPArtikel.Eof = False And zaehl < 10
            Dim Artikstr As String
            ' Each entry has the form "number - search term", for example "1001 - Schraube"; the
            ' lookup later cuts at the first " - " to get the number back.
            Artikstr = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, "")
            ComboBPVorschauDemoArtikNr.Items.Add(Artikstr)
            zaehl += 1
            BPArtikel.Next()
        Loop

        Meldung = "Ähnliche Artikel zuweisen" & vbCrLf
        Meldung = Meldung & "geben Sie hier an in welchem Feld die Artikelnummern von 'ähnlichen Artikeln' stehen." & vbCrLf
        Meldung = Meldung & "Die Vorschau muss eine Liste mit Artikelnummern ergeben, die mit Semikolon jeweils getrennt sind." & vbCrLf
        Meldung = Meldung & "Ergibt die Vorschau kein Ergebnis, wird nichts als Referenz übertragen." & vbCrLf
        lblArtikReferenzUebernehmen.Text = Meldung

        Dim sql As String = "Select Feldzuweisung from Feldzuweisungen where Feldname='artikreferenz';"
        ' Reads the same 'artikreferenz' row that SetVorschauReferenz updates.
        txtArtikReferenz.Text = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)
    End Sub

    Private Sub FrmEinstSyncArtikCross_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If BPArtikel.IsRanged Then
            BPArtikel.CancelRange()
        End If

        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()

        ' With no articles the user only gets a hint; any later lookup fails, and the preview
        ' stays pink.
        If BPArtikel.RecordCount = 0 Then
            Try
                If BPArtikel.RecordCount = 0 Then
                    MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception
            End Try
        End If

        Dim Vorschaudata = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim

        ' Setting Text fires TextChanged, which starts the timer, so the saved sample is looked up
        ' about a second after the form appears.
        If Not Vorschaudata = "" Then
            ComboBPVorschauDemoArtikNr.Text = Vorschaudata
        End If

        ' CheckStateChanged fires only if this value differs from the current state, so an
        ' unchecked saved value does not start a lookup from here.
        chkNoSyncCrossSelling.Checked = FBGetProgrammParameter("NoSyncCrossSelling", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        ' Until the lookup has marked the combo box green, this saves the formula and turns the
        ' preview pink.
        SetVorschauReferenz()
    End Sub

    ''' <summary>
    ''' Debounces typing: each change restarts the 1000 ms timer, so typing "1001" quickly leads to
    ''' a single lookup once input pauses.
    ''' </summary>
    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoArtikNr.TextChanged
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub

    Private Sub CmdLL_FX_Referenz_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click

        Dim StyleIDK As combit.ListLabel19.LlFieldType = CType(268435456, combit.ListLabel19.LlFieldType)

        LL.Core.LlSetOption(combit.ListLabel19.LlOption.HelpAvailable, 0)
        LL.Core.LlSetOption(combit.ListLabel19.LlOption.SortVariables, 0)

        Dim strFormel = txtArtikReferenz.Text
        Dim StrTitle = "Ähnliche Artikel"
        ' Only fields are cleared; variables loaded by the last lookup are left for the dialog and
        ' for evaluation.
        LL.Fields.Clear()
        Dim BoolTest As Boolean = False

        ' If the dialog throws, the two lines after it are skipped, and the formula text stays as
        ' it was.
        Try
            LL.Core.LlDlgEditLine(Handle, strFormel, StyleIDK, StrTitle, BoolTest)
            ' A changed text fires TextChanged, which already calls SetVorschauReferenz, so the
            ' call below then runs it a second time; with unchanged text, only the call below
            ' runs.
            txtArtikReferenz.Text = strFormel
            SetVorschauReferenz()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub TxtArtikReferenzUebernehmen_KeyDown(sender As Object, e As KeyEventArgs) Handles txtArtikReferenz.KeyDown

        If e.Control = True And e.KeyCode = Keys.A Then
            CType(sender, EditBox).SelectAll()
        End If

        If e.KeyCode = Keys.F2 Then
            ' The type name decides which cast is used, so the handler also works when attached to
            ' a plain TextBox.
            If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = CType(sender, EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = CType(sender, TextBox).Text
            End If

            ' The edited text is copied back only on OK; writing it fires TextChanged, which saves
            ' and previews it.
            If FrmFeldlupe.ShowDialog = DialogResult.OK Then
                If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    CType(sender, EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    CType(sender, TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            ' After Dispose, the next F2 press gets a fresh default instance of FrmFeldlupe.
            FrmFeldlupe.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the combo box there is no timer here, so each keystroke saves the formula and
    ''' evaluates it again.
    ''' </summary>
    Private Sub TxtArtikReferenzUebernehmen_TextChanged(sender As Object, e As EventArgs) Handles txtArtikReferenz.TextChanged

        SetVorschauReferenz()

    End Sub

    ''' <summary>
    ''' Saves before checking the preview state, so the formula is stored even when no sample
    ''' article has been found.
    ''' </summary>
    Public Sub SetVorschauReferenz()

        Dim Vorschautext As String
        Vorschautext = txtArtikReferenz.Text

        Try
            ' The identifiers the formula uses are stored next to it in the same row.
            Dim StrVars As String = LL_Get_UsedIdentifierslist(Vorschautext)
            ' Single quotes are doubled for the SQL literal; a formula containing ';' is stored as
            ' '';''.
            Dim StrSql As String = "update Feldzuweisungen set Feldzuweisung='" & Replacestr(Vorschautext, "'", "''") & "', UsedIdentifiers='" & Replacestr(StrVars, "'", "''") & "' where Feldzuweisungen.feldname='artikreferenz';"
            Dim Meldung As String = ""
            FBExecuteSQLNonQuery(StrSql, Nothing, Meldung)

        Catch ex As Exception
            ' A failed save is only logged; the preview below still runs.
            Meldung = ex.Message
            Protokoll.WriteErrorEntry("SetVorschauCross:" & Meldung)
        End Try

        ' The formula is evaluated only while the sample article lookup has marked the combo box
        ' light green. Otherwise the preview turns pink, and the label is not updated.
        If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen Then
            lblVorschauReferenz.Style.BackColor = Color.Pink
            Exit Sub
        End If

        Try
            ' Evaluates against the variables loaded by the last successful lookup and turns each
            ' "¶" in the result into a line break, so "1002¶1003" shows on two lines.
            lblVorschauReferenz.Text = Replacestr(LL.EvaluateExpression(Vorschautext, False), "¶", vbNewLine)
            lblVorschauReferenz.Style.BackColor = Color.LightGreen
        Catch ex As Exception
            lblVorschauReferenz.Style.BackColor = Color.Pink
        End Try

    End Sub

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' Stopping first makes each pause in typing give exactly one lookup.
        Timer_VorschauDemoNr.Stop()
        ComboBPVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>
    ''' Finds the sample article, loads report variables from it and from the enabled free tables,
    ''' then refreshes the preview.
    ''' </summary>
    Public Sub ComboBPVorschauDemoNr_Textchange()

        Cursor.Current = Cursors.WaitCursor

        ' While syncing is switched off, nothing is loaded, and the preview keeps its last state.
        If Not chkNoSyncCrossSelling.Checked Then

            Dim Artnr As String = ""
            Dim Kindnummer As Boolean = False

            ' Each of the three free tables has its own on/off flag plus the index and the field
            ' through which it refers to an article.
            Dim FT001benutzen As Boolean = CBool(FBGetProgrammParameter("FT001Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing))
            Dim FT001RefFeld As String = StringNOTDBNull(FBGetProgrammParameter("FT001RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
            Dim FT001RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT001RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")

            Dim FT002benutzen As Boolean = CBool(FBGetProgrammParameter("FT002Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing))
            Dim FT002RefFeld As String = StringNOTDBNull(FBGetProgrammParameter("FT002RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
            Dim FT002RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT002RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")

            Dim FT003benutzen As Boolean = CBool(FBGetProgrammParameter("FT003Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing))
            Dim FT003RefFeld As String = StringNOTDBNull(FBGetProgrammParameter("FT003RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
            Dim FT003RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT003RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")

            Dim FreieTabDatensatzIstVorhanden As Boolean = False
            Artnr = ComboBPVorschauDemoArtikNr.Text

            ' For "1001 - Schraube" InStr returns 5, and Left(…, 4) gives "1001"; a number typed
            ' without the separator is used as it is.
            If InStr(Artnr, " - ") > 0 Then
                Artnr = Strings.Left(Artnr, InStr(Artnr, " - ") - 1).Trim
            End If

            Artnr = Trim(Artnr).ToUpper

            If BPArtikel.IsRanged Then
                BPArtikel.CancelRange()
            End If
            ' Selecting the Nr index and calling SetKey puts the table into key-entry mode, so the
            ' assignment below fills the search key that GotoKey uses.
            BPArtikel.First()
            BPArtikel.Indices("Nr").Select()
            BPArtikel.SetKey()
            BPARTIKEL_ARTNR.AsString = Artnr

            ' On a miss the combo box turns pink, which blocks previewing in
            ' SetVorschauReferenz. The formula editor also stays disabled until a number is found.
            If Not BPArtikel.GotoKey Then
                lblVorschauReferenz.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"
                Protokoll.WriteErrorEntry("DemoArtikel: *" & Artnr & "* kann nicht gefunden werden.")
                ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
                lblVorschauReferenz.Style.BackColor = Color.LightPink

                cmdLL_FX.Enabled = False

                Exit Sub
            Else
                ComboBPVorschauDemoArtikNr.BackColor = Color.LightGreen
                cmdLL_FX.Enabled = True
                lblVorschauReferenz.Style.BackColor = Color.LightGreen

                lblVorschauReferenz.Text = ""
                lblVorschauReferenz.Text = ""
            End If

            ' Article variables come from the record GotoKey has just positioned on.
            LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
            If FT001benutzen = True Then
                ' Kindnummer starts True and turns False only when a matching free-table record is
                ' found; it is passed to the loader along with a log entry saying dummy data will
                ' be used.
                Kindnummer = True
                FreieTabDatensatzIstVorhanden = False

                BPFreieTabelle(1).First()
                BPFreieTabelle(1).Indices(FT001RefIndex).Select()
                BPFreieTabelle(1).SetKey()
                ' The article number is the search key in the configured reference field of the
                ' configured index.
                BPFreieTabelle(1).Fields(FT001RefFeld).AsString = Artnr

                If BPFreieTabelle(1).GotoKey Then
                    FreieTabDatensatzIstVorhanden = True
                    Kindnummer = False
                End If

                If FreieTabDatensatzIstVorhanden = False Then
                    Meldung = ("Kein Eintrag in der freien Tabelle 001 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet.")
                    Protokoll.WriteErrorEntry(Meldung)
                End If

                LL_GetVariables_From_BP("FREIETABELLE001", "FREIETABELLE001", False, Nothing, Kindnummer, SCSWFlexLizenz.ModulGeschwindigkeit)

            End If

            ' Table 002 is handled the same way as 001 and independently of it.
            If FT002benutzen = True Then
                Kindnummer = True
                FreieTabDatensatzIstVorhanden = False

                BPFreieTabelle(2).First()
                BPFreieTabelle(2).Indices(FT002RefIndex).Select()
                BPFreieTabelle(2).SetKey()
                BPFreieTabelle(2).Fields(FT002RefFeld).AsString = Artnr

                If BPFreieTabelle(2).GotoKey Then
                    FreieTabDatensatzIstVorhanden = True
                    Kindnummer = False
                End If

                If FreieTabDatensatzIstVorhanden = False Then
                    Meldung = ("Kein Eintrag in der freien Tabelle 002 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet.")
                    Protokoll.WriteErrorEntry(Meldung)
                End If

                LL_GetVariables_From_BP("FREIETABELLE002", "FREIETABELLE002", False, Nothing, Kindnummer, SCSWFlexLizenz.ModulGeschwindigkeit)
            End If

            ' Table 003 follows the same pattern.
            If FT003benutzen = True Then
                Kindnummer = True
                FreieTabDatensatzIstVorhanden = False

                BPFreieTabelle(3).First()
                BPFreieTabelle(3).Indices(FT003RefIndex).Select()
                BPFreieTabelle(3).SetKey()
                BPFreieTabelle(3).Fields(FT003RefFeld).AsString = Artnr

                If BPFreieTabelle(3).GotoKey Then
                    FreieTabDatensatzIstVorhanden = True
                    Kindnummer = False
                End If

                If FreieTabDatensatzIstVorhanden = False Then
                    Meldung = ("Kein Eintrag in der freien Tabelle 003 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet.")
                    Protokoll.WriteErrorEntry(Meldung)
                End If

                LL_GetVariables_From_BP("FREIETABELLE003", "FREIETABELLE003", False, Nothing, Kindnummer, SCSWFlexLizenz.ModulGeschwindigkeit)
            End If

            ' The combo box is green by now, so this evaluates the formula against the freshly
            ' loaded variables.
            SetVorschauReferenz()

        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub ChkNoSyncCrossSelling_CheckStateChanged(sender As Object, e As EventArgs) Handles chkNoSyncCrossSelling.CheckStateChanged

        ' Checking the box disables all three inputs; Refresh repaints them before a possibly slow
        ' lookup.
        ComboBPVorschauDemoArtikNr.Enabled = Not chkNoSyncCrossSelling.Checked
        txtArtikReferenz.Enabled = Not chkNoSyncCrossSelling.Checked
        cmdLL_FX.Enabled = Not chkNoSyncCrossSelling.Checked
        Me.Refresh()

        ' Switching syncing back on reruns the lookup so that the preview matches the current
        ' sample.
        If chkNoSyncCrossSelling.Checked = False Then
            ComboBPVorschauDemoNr_Textchange()
        End If

    End Sub
End Class
