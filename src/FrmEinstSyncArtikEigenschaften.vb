' Edits two stored expressions, one for article properties and one for a property set, and
' previews each against a chosen demo article. Load fills the demo combo with up to ten articles,
' reads both expressions from Feldzuweisungen and lists shop names. Typing in the combo restarts a
' one-second timer; its tick looks the article up, loads its variables plus product group and
' optional free-table variables, then evaluates both expressions. Every edit to an expression
' writes it back with an UPDATE, and the preview is evaluated only while the combo is LightGreen,
' a colour only a successful lookup sets. Closing stores the demo number and both checkboxes as
' program parameters.
Imports combit.ListLabel19
Imports EditBox = PureComponents.EntrySet.Controls.EditBox

Public Class FrmEinstSyncArtikEigenschaften

    Private Sub FrmEinstSyncArtikEigenschaften_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Settings are persisted only on close. The whole combo text is stored upper-cased, e.g.
        ' "4711 - Sofa" becomes "4711 - SOFA"; the lookup later cuts it back to "4711".
        Call FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, ComboBPVorschauDemoArtikNr.Text.ToUpper, "APPPARAMETER", Nothing)
        Call FBSetProgrammParameter("NoSyncFilter", FBProgramParameterType.BOOLEAN, chkNoSyncFilter.Checked, "APPPARAMETER", Nothing)
        Call FBSetProgrammParameter("AlwaysSyncFilter", FBProgramParameterType.BOOLEAN, chkAlwaysSyncFilter.Checked, "APPPARAMETER", Nothing)

    End Sub

    ''' <summary>
    ''' Runs before Shown. The text assignments below raise TextChanged, so they already trigger
    ''' saves and previews while the combo is still uncoloured.
    ''' </summary>
    Private Sub FrmEinstSyncArtikEigenschaften_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ArtikelCount As Integer = 0
        Dim BPVorschauDemoArtikNr As String = ""
        Dim sql As String = ""
        Dim sSprachReihenfolge1 As String = ""

        Call Protokoll.WriteEntry("Modul: Einstellungen->Artikel Eigenschaften wurde aufgerufen", 999)


        ' The range is cancelled and the "Nr" index selected so the walk covers the whole table in
        ' number order, stopping after ten rows or at Eof. Each entry reads "ArtNr - Suchbeg", the
        ' form the lookup splits on " - ". The table cursor is left wherever the loop stops; Shown
        ' and the lookup reposition it.
        ComboBPVorschauDemoArtikNr.Items.Clear()
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        While Not BPArtikel.Eof And ArtikelCount < 10
            BPVorschauDemoArtikNr = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, "")
            ComboBPVorschauDemoArtikNr.Items.Add(BPVorschauDemoArtikNr)
            ArtikelCount = ArtikelCount + 1
            BPArtikel.Next()
        End While


        ' Meldung is overwritten by several methods in this form and holds no lasting value; here
        ' it collects the RTF help text for the rich text box.
        Meldung = "{\rtf1\ansi "
        Meldung += "\ul Eigenschaften (Artikelfilter) übernehmen\ul0 \par "
        Meldung += "Die Formatierung des Selektionsfeldes muss wie folgt aussehen: \par " & vbCrLf
        Meldung += "\b ATTRIBUT:EIGENSCHAFT\b0 \par "
        Meldung += "also zunächst das eigentliche Attribut, dann ein Doppelpunkt und dann die Eigenschaft.\par " & vbCrLf
        Meldung += "beispielsweise so:\par "
        Meldung += "\b Bildschirmdiagonale:42 Zoll\b0 \par "
        Meldung += "\b Auflösung:1920x1080 (FullHD)\b0 \par "
        Meldung += "usw.\par "
        Meldung += "Wenn Sie die Attributfelder in mehrere Selektionsfelder hinterlegt haben, dann beachten Sie die Formatierung mit dem Doppelpunkt.\par "
        Meldung += "Wenn Sie Attributfelder mehrsprachig übertragen möchten, dann sieht es so aus:\par "
        Meldung += "\b Größe:55cm:Size:22Inch\b0 \par "
        Meldung += "immer erst deutsch Attribut : Eigenschaft : Attribut in englisch : Eigenschaft in englisch usw.\par "
        Meldung += "Bitte achten Sie darauf, dass das Trennzeichen (der Doppelpunkt) \b NICHT \b0 im Attribut und \b NICHT \b0 in der Eigenschaft enthalten sein darf!\par "
        Meldung += "Das Attribut muss eindeutig sein. Der Shop zeigt sonst immer nur das jeweils erste Attribut an."
        Meldung += "}"
        rtfArtikEigenschaftUebernehmen.Rtf = Meldung

        
        sql = "Select Feldzuweisung from Feldzuweisungen where Feldname='artikeigenschaftuebernehmen';"
        ' The stored expression is cut to 61000 characters. Assigning it raises TextChanged, which
        ' runs SetVorschauEigenschaft and writes the cut text straight back to the same row.
        txtArtikEigenschaftUebernehmen.Text = Strings.Left(FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing), 61000)

        sql = "Select Feldzuweisung from Feldzuweisungen where Feldname='SCSW_EIGENSCHAFTENSET';"
        ' No length limit here. The assignment raises TextChanged, so SetVorschauEigenschaftSet
        ' saves this value back unchanged.
        txtSCSW_EIGENSCHAFTENSET.Text = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)

        sSprachReihenfolge1 = "Die Reihenfolge der Sprachen muss so hinterlegt werden:"
        ' Shop names are joined in table row order with " -> ", e.g. rows DE and EN give "...: DE
        ' -> EN -> ", and the trailing four-character separator is then removed.
        MySQLFillDataset("s_core_shops", 330, "", "", "")
        For Each row As DataRow In MySQLDataset.Tables("s_core_shops").Rows
            sSprachReihenfolge1 = sSprachReihenfolge1 & StringNOTDBNull(row("name"), "") & " -> "
        Next
        ' With no shop rows nothing is appended, so the label shows only the lead sentence.
        If sSprachReihenfolge1.EndsWith(" -> ") Then
            sSprachReihenfolge1 = Strings.Left(sSprachReihenfolge1, sSprachReihenfolge1.Length - 4)
        End If
        lblSprachreihenfolge.Text = sSprachReihenfolge1

    End Sub

    ''' <summary>
    ''' Starts from the first record by "Nr" so RecordCount and the following lookups see an
    ''' unranged table.
    ''' </summary>
    Private Sub FrmEinstSyncArtikEigenschaften_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()

        ' The hint only appears for an empty article table; any exception from the inner check is
        ' ignored.
        If BPArtikel.RecordCount = 0 Then
            Try
                If BPArtikel.RecordCount = 0 Then
                    MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception

            End Try
        End If

        ' Assigning Checked raises CheckStateChanged only when the value actually changes. In that
        ' case ChkNoSyncFilter_CheckStateChanged toggles the controls and, when the result is
        ' unchecked, runs the lookup at once.
        chkNoSyncFilter.Checked = FBGetProgrammParameter("NoSyncFilter", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        chkAlwaysSyncFilter.Checked = FBGetProgrammParameter("AlwaysSyncFilter", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        Dim BPVorschauDemoArtikNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        ' Setting the text raises TextChanged and starts the one-second timer. An empty stored
        ' value leaves the combo blank and starts no lookup.
        If BPVorschauDemoArtikNr <> "" Then ComboBPVorschauDemoArtikNr.Text = BPVorschauDemoArtikNr

        ' On first show the combo is not yet green, so these calls only mark the property preview
        ' pink and write the set expression back unchanged. The real preview follows once the
        ' timer has looked up the restored article number.
        SetVorschauEigenschaft()
        SetVorschauEigenschaftSet()
    End Sub

    ''' <summary>
    ''' Debounce: every change restarts the one-second countdown, so typing "4711" quickly leads to
    ''' a single lookup after the last key.
    ''' </summary>
    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoArtikNr.TextChanged
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub

    ''' <summary>
    ''' LlDlgEditLine edits value in place, and the result is written back to the text box. That
    ''' assignment already raises TextChanged, so the following SetVorschauEigenschaft evaluates a
    ''' second time. An exception leaves the text unchanged.
    ''' </summary>
    Private Sub CmdLL_FX_ArtikEigenschaftUebernehmen_Click(sender As Object, e As EventArgs) Handles cmdLL_FX_ArtikEigenschaftUebernehmen.Click
        Dim Typ As LlFieldType = LlFieldType.Text
        LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL.Core.LlSetOption(LlOption.SortVariables, 0)
        Dim value As String = txtArtikEigenschaftUebernehmen.Text
        Dim Caption As String = "Feld für Artikeleigenschaften"
        LL.Fields.Clear()
        Dim bUseDefaultFields As Boolean = False
        Try
            LL.Core.LlDlgEditLine(Handle, value, Typ, Caption, bUseDefaultFields)
            txtArtikEigenschaftUebernehmen.Text = value
            SetVorschauEigenschaft()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Ctrl+A selects all. F2 copies the text into FrmFeldlupe and copies it back only on OK. The
    ''' cast is chosen by the full type-name string, so an EditBox and a plain TextBox are both
    ''' handled.
    ''' </summary>
    Private Sub TxtArtikEigenschaftenUebernehmen_KeyDown(sender As Object, e As KeyEventArgs) Handles txtArtikEigenschaftUebernehmen.KeyDown
        If e.Control = True And e.KeyCode = Keys.A Then
            DirectCast(sender, EditBox).SelectAll()
        End If

        If e.KeyCode = Keys.F2 Then
            If sender.GetType().ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = DirectCast(sender, EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = DirectCast(sender, TextBox).Text
            End If
            If FrmFeldlupe.ShowDialog() = DialogResult.OK Then
                If sender.GetType().ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    DirectCast(sender, EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    DirectCast(sender, TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            ' The default FrmFeldlupe instance is disposed after each use, so the next F2 works
            ' with a freshly created instance.
            FrmFeldlupe.Dispose()
        End If
    End Sub

    Private Sub TxtArtikAttributeUebernehmen_TextChanged(sender As Object, e As EventArgs) Handles txtArtikEigenschaftUebernehmen.TextChanged
        SetVorschauEigenschaft()
    End Sub

    ''' <summary>
    ''' Saves first, then previews. Because saving comes first, even an expression that fails to
    ''' evaluate is stored.
    ''' </summary>
    Sub SetVorschauEigenschaft()

        Dim value As String = txtArtikEigenschaftUebernehmen.Text

        Dim sMeldung As String
        Try
            ' The identifier list is stored next to the expression in the same row, and both
            ' strings get the same quote doubling.
            Dim usedIdentifiers As String = LL19.LL_Get_UsedIdentifierslist(value)
            ' Saving happens here on every change, so each keystroke writes the expression back.
            ' Single quotes are doubled to fit the SQL string literal. This is an UPDATE only, so
            ' if no 'artikeigenschaftuebernehmen' row exists, nothing is stored.
            Dim sql As String = "update Feldzuweisungen set Feldzuweisung='" & Replacestr(value, "'", "''") & "', UsedIdentifiers='" & Replacestr(usedIdentifiers, "'", "''") & "' where Feldzuweisungen.feldname='artikeigenschaftuebernehmen';"
            Dim MyErrMsg As String = ""
            FBExecuteSQLNonQuery(sql, Nothing, MyErrMsg)
        Catch ex As Exception
            ' Errors in saving are only logged, and the method then goes on to the preview.
            Meldung = ex.Message
            Call Protokoll.WriteErrorEntry("SetVorschauEigenschaft:" & Meldung)

        End Try

        ' The combo's back colour is the only "demo article found" flag: it turns LightGreen only
        ' after a successful lookup. Until then the expression is not evaluated, and the preview
        ' just turns pink.
        If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen Then
            Me.txtVorschauEigenschaft.Style.BackColor = Color.Pink
            Exit Sub
        End If

        Try
            ' The result is cast to String, and each "¶" becomes a CRLF line break.
            sMeldung = Replacestr(CType(LL.EvaluateExpression(value, False), String), "¶", vbNewLine)
            ' Normalises line ends. CRLF first collapses to CR, and every CR then becomes CRLF, so
            ' "a\rb\r\nc" ends as "a\r\nb\r\nc". A lone LF is left unchanged.
            sMeldung = Replacestr(Replacestr(sMeldung, vbCrLf, vbCr), vbCr, vbCrLf)
            txtVorschauEigenschaft.Text = sMeldung
            txtVorschauEigenschaft.Style.BackColor = Color.LightGreen
        Catch ex As Exception

            ' On an evaluation error only the colour changes, and the text box keeps the previous
            ' preview text.
            txtVorschauEigenschaft.Style.BackColor = Color.Pink

        End Try

    End Sub

    ''' <summary>
    ''' Same save-then-preview sequence as SetVorschauEigenschaft, but for the SCSW_EIGENSCHAFTENSET
    ''' row, with the result shown in the preview label.
    ''' </summary>
    Sub SetVorschauEigenschaftSet()

        Dim value As String = txtSCSW_EIGENSCHAFTENSET.Text

        Dim sMeldung As String
        Try
            Dim usedIdentifiers As String = LL19.LL_Get_UsedIdentifierslist(value)
            ' Same quote doubling as for the property expression. Without an existing
            ' SCSW_EIGENSCHAFTENSET row the UPDATE stores nothing.
            Dim sql As String = "update Feldzuweisungen set Feldzuweisung='" & Replacestr(value, "'", "''") & "', UsedIdentifiers='" & Replacestr(usedIdentifiers, "'", "''") & "' where Feldzuweisungen.feldname='SCSW_EIGENSCHAFTENSET';"
            Dim MyErrMsg As String = ""
            FBExecuteSQLNonQuery(sql, Nothing, MyErrMsg)
        Catch ex As Exception
            Meldung = ex.Message
            Call Protokoll.WriteErrorEntry("SetVorschauEigenschaftSet:" & Meldung)

        End Try

        ' Only the evaluation waits for the demo article (green combo); the expression is saved
        ' above. The preview is not painted pink.
        If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen Then
            Exit Sub
        End If


        Try
            sMeldung = Replacestr(CType(LL.EvaluateExpression(value, False), String), "¶", vbNewLine)
            sMeldung = Replacestr(Replacestr(sMeldung, vbCrLf, vbCr), vbCr, vbCrLf)
            lblSCSW_EIGENSCHAFTENSET_vorschau.Text = sMeldung
            lblSCSW_EIGENSCHAFTENSET_vorschau.Style.BackColor = Color.LightGreen
        Catch ex As Exception
            ' On failure the label keeps its last text and only turns pink.
            lblSCSW_EIGENSCHAFTENSET_vorschau.Style.BackColor = Color.Pink

        End Try

    End Sub

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' Stopping first makes the timer one-shot, so each pause in typing produces exactly one
        ' lookup.
        Timer_VorschauDemoNr.Stop()
        ComboBPVorschauDemoNr_Textchange()
    End Sub


    Sub ComboBPVorschauDemoNr_Textchange()
        Cursor.Current = Cursors.WaitCursor
        ' While NoSyncFilter is checked nothing is looked up, and the combo keeps whatever colour
        ' it had.
        If chkNoSyncFilter.Checked = True Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        Dim BP_ArtikelNr As String = ""
        Dim BP_WGRNR As String = ""
        Dim FrischeDaten As Boolean = False
        Dim FrischeDatenGefunden As Boolean = False
        ' The free-table settings are reread on every lookup, so changes take effect on the next
        ' tick without reopening the form.
        Dim NutzeFreieTabelle001 As Boolean = FBGetProgrammParameter("FT001Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim FT001RefField As String = StringNOTDBNull(FBGetProgrammParameter("FT001RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim FT001RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT001RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim NutzeFreieTabelle002 As Boolean = FBGetProgrammParameter("FT002Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim FT002RefField As String = StringNOTDBNull(FBGetProgrammParameter("FT002RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim FT002RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT002RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim NutzeFreieTabelle003 As Boolean = FBGetProgrammParameter("FT003Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim FT003RefField As String = StringNOTDBNull(FBGetProgrammParameter("FT003RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim FT003RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT003RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")


        BP_ArtikelNr = ComboBPVorschauDemoArtikNr.Text
        ' Cuts the " - Suchbeg" part. For "4711 - Sofa", InStr returns 5 and Left keeps 4
        ' characters, giving "4711". The number is then trimmed and upper-cased to match the key
        ' field.
        If InStr(BP_ArtikelNr, " - ") > 0 Then
            BP_ArtikelNr = Strings.Left(BP_ArtikelNr, InStr(BP_ArtikelNr, " - ") - 1).Trim
        End If
        BP_ArtikelNr = Trim(BP_ArtikelNr).ToUpper


        ' Key search order: cancel the range, select the "Nr" index, SetKey, put the number in the
        ' key field, then GotoKey positions on the match.
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.First()

        BPArtikel.Indices("Nr").Select()
        BPArtikel.SetKey()
        BPARTIKEL_ARTNR.AsString = BP_ArtikelNr

        ' When the article is not found, the method leaves before any variables are loaded. The
        ' combo turns pink, which blocks later preview evaluation until a valid number is
        ' entered.
        If Not BPArtikel.GotoKey() Then
            txtVorschauEigenschaft.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"
            Call Protokoll.WriteErrorEntry("DemoArtikel: *" & BP_ArtikelNr & "* kann nicht gefunden werden.")
            ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
            txtVorschauEigenschaft.Style.BackColor = Color.LightPink
            cmdLL_FX_ArtikEigenschaftUebernehmen.Enabled = False
            Exit Sub
        Else
            ' The combo's LightGreen is the flag both preview methods check before evaluating.
            ComboBPVorschauDemoArtikNr.BackColor = Color.LightGreen
            cmdLL_FX_ArtikEigenschaftUebernehmen.Enabled = True
            txtVorschauEigenschaft.Style.BackColor = Color.LightGreen
        End If
        txtVorschauEigenschaft.Text = ""
        txtVorschauEigenschaft.Text = ""

        'Nun müssen alle Variablen aus dem BüroPlus gelesen werden
        Call LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)

        'warengruppennummer aus artikeltabelle lesen
        Try
            ' If WgrNr cannot be read, the number stays empty, and the product-group lookup below
            ' will most likely miss and log dummy data.
            BP_WGRNR = StringNOTDBNull(BPArtikel.Fields("WgrNr").Text, "")
        Catch ex As Exception

        End Try
        'Nun müssen alle Variablen aus der Warengruppentabelle gelesen werden
        FrischeDatenGefunden = True
        ' FrischeDatenGefunden starts True and is cleared only when GotoKey finds the group. The
        ' loader therefore receives True exactly in the not-found case that is logged as dummy
        ' data.
        BPWarengruppen.First()
        BPWarengruppen.Indices("Nr").Select()
        BPWarengruppen.SetKey()
        BPWarengruppen.Fields("WgrNr").AsString = BP_WGRNR
        If BPWarengruppen.GotoKey() Then
            FrischeDatenGefunden = False
        Else
            Meldung = "Keine gültige Warengruppennummer bei diesem Artikel hinterlegt (" & BP_ArtikelNr & ") - Dummy-Daten werden verwendet."
            Call Protokoll.WriteErrorEntry(Meldung)
        End If

        ' Loaded after the article so both sets of variables are in place before the expressions
        ' are evaluated.
        Call LL_GetVariables_From_BP("WARENGRUPPEN", "WARENGRUPPEN", False, Nothing, FrischeDatenGefunden, SCSWFlexLizenz.ModulGeschwindigkeit)

        If NutzeFreieTabelle001 = True Then
            'Nun müssen alle Variablen aus der freien Tabelle 001 gelesen werden
            FrischeDatenGefunden = True
            ' Same flag pattern for free table 1, keyed by the configured index and field with the
            ' article number. FrischeDaten only decides whether the miss is logged.
            FrischeDaten = False
            BPFreieTabelle(1).First()
            BPFreieTabelle(1).Indices(FT001RefIndex).Select()
            BPFreieTabelle(1).SetKey()
            BPFreieTabelle(1).Fields(FT001RefField).AsString = BP_ArtikelNr
            If BPFreieTabelle(1).GotoKey() Then
                FrischeDaten = True
                FrischeDatenGefunden = False
            End If

            If FrischeDaten = False Then
                Meldung = "Kein Eintrag in der freien Tabelle 001 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                Call Protokoll.WriteErrorEntry(Meldung)
            End If
            Call LL_GetVariables_From_BP("FREIETABELLE001", "FREIETABELLE001", False, Nothing, FrischeDatenGefunden, SCSWFlexLizenz.ModulGeschwindigkeit)
        End If

        ' Free table 2 repeats the pattern with its own index and reference field.
        If NutzeFreieTabelle002 = True Then
            'Nun müssen alle Variablen aus der freien Tabelle 002 gelesen werden
            FrischeDatenGefunden = True
            FrischeDaten = False
            BPFreieTabelle(2).First()
            BPFreieTabelle(2).Indices(FT002RefIndex).Select()
            BPFreieTabelle(2).SetKey()
            BPFreieTabelle(2).Fields(FT002RefField).AsString = BP_ArtikelNr
            If BPFreieTabelle(2).GotoKey() Then
                FrischeDaten = True
                FrischeDatenGefunden = False
            End If

            If FrischeDaten = False Then
                Meldung = "Kein Eintrag in der freien Tabelle 002 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                Call Protokoll.WriteErrorEntry(Meldung)
            End If
            Call LL_GetVariables_From_BP("FREIETABELLE002", "FREIETABELLE002", False, Nothing, FrischeDatenGefunden, SCSWFlexLizenz.ModulGeschwindigkeit)
        End If

        ' Free table 3 repeats the pattern with its own index and reference field.
        If NutzeFreieTabelle003 = True Then
            'Nun müssen alle Variablen aus der freien Tabelle 003 gelesen werden
            FrischeDatenGefunden = True
            FrischeDaten = False
            BPFreieTabelle(3).First()
            BPFreieTabelle(3).Indices(FT003RefIndex).Select()
            BPFreieTabelle(3).SetKey()
            BPFreieTabelle(3).Fields(FT003RefField).AsString = BP_ArtikelNr
            If BPFreieTabelle(3).GotoKey() Then
                FrischeDaten = True
                FrischeDatenGefunden = False
            End If

            If FrischeDaten = False Then
                Meldung = "Kein Eintrag in der freien Tabelle 003 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                Call Protokoll.WriteErrorEntry(Meldung)
            End If
            Call LL_GetVariables_From_BP("FREIETABELLE003", "FREIETABELLE003", False, Nothing, FrischeDatenGefunden, SCSWFlexLizenz.ModulGeschwindigkeit)
        End If

        'Nun können alle Feldzuweisungen ausgewertet werden
        SetVorschauEigenschaft()
        ' The combo is green at this point, so both previews are now evaluated against the loaded
        ' variables.
        SetVorschauEigenschaftSet()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The same edit dialog as for the property expression. Writing the result back raises
    ''' TextChanged, which saves and previews before the explicit call.
    ''' </summary>
    Private Sub CmdLL_FX_SCSW_EIGENSCHAFTENSET_Click(sender As Object, e As EventArgs) Handles cmdLL_FX_SCSW_EIGENSCHAFTENSET.Click
        Dim Typ As LlFieldType = LlFieldType.Text
        LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL.Core.LlSetOption(LlOption.SortVariables, 0)
        Dim value As String = txtSCSW_EIGENSCHAFTENSET.Text
        Dim Caption As String = "Feld für Eigenschaftenset"
        LL.Fields.Clear()
        Dim bUseDefaultFields As Boolean = False
        Try
            LL.Core.LlDlgEditLine(Handle, value, Typ, Caption, bUseDefaultFields)
            txtSCSW_EIGENSCHAFTENSET.Text = value
            SetVorschauEigenschaftSet()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same Ctrl+A and F2 handling as for the property expression box.
    ''' </summary>
    Private Sub TxtSCSW_EIGENSCHAFTENSET_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSCSW_EIGENSCHAFTENSET.KeyDown
        If e.Control = True And e.KeyCode = Keys.A Then
            DirectCast(sender, EditBox).SelectAll()
        End If

        If e.KeyCode = Keys.F2 Then
            If sender.GetType().ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = DirectCast(sender, EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = DirectCast(sender, TextBox).Text
            End If
            If FrmFeldlupe.ShowDialog() = DialogResult.OK Then
                If sender.GetType().ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    DirectCast(sender, EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    DirectCast(sender, TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            FrmFeldlupe.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Each change saves the set expression and previews it once a demo article has been found.
    ''' </summary>
    Private Sub TxtSCSW_EIGENSCHAFTENSET_TextChanged(sender As Object, e As EventArgs) Handles txtSCSW_EIGENSCHAFTENSET.TextChanged
        SetVorschauEigenschaftSet()
    End Sub

    ''' <summary>
    ''' Offers a SELxx template. The default button is No, so Enter keeps the current expression.
    ''' </summary>
    Private Sub CmdHelpSelektionsfelder_Click(sender As Object, e As EventArgs) Handles cmdHelpSelektionsfelder.Click
        Meldung = "Kommen die Werte aus unterschiedlichen Selektionsfeldern, dann muss die Zuweisung in etwa so aussehen:" & vbCrLf
        Meldung = Meldung & "IF(NULLSAFE(ARTIKEL.SELxx)<>'','<Attribut>:' + Artikel.SELxx + CHR$(13) + CHR$(10)) +" & vbCrLf
        Meldung = Meldung & "IF(NULLSAFE(ARTIKEL.SELxx)<>'','<Attribut>:' + Artikel.SELxx + CHR$(13) + CHR$(10))" & vbCrLf
        Meldung = Meldung & vbCrLf
        Meldung = Meldung & "Soll das als Vorgabe übernommen werden?"
        If MessageBox.Show(Meldung, "Daten aus separaten Selektionsfeldern übernehmen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            Meldung = "IF(NULLSAFE(ARTIKEL.SELxx)<>'','<Attribut>:' + Artikel.SELxx + CHR$(13) + CHR$(10)) +" & vbCrLf
            Meldung = Meldung & "IF(NULLSAFE(ARTIKEL.SELxx)<>'','<Attribut>:' + Artikel.SELxx + CHR$(13) + CHR$(10))" & vbCrLf
            ' Replacing the text raises TextChanged, so the template with its SELxx placeholders
            ' is saved to the database immediately.
            txtArtikEigenschaftUebernehmen.Text = Meldung
        End If
    End Sub

    ''' <summary>
    ''' Only the property-expression controls, the combo and AlwaysSyncFilter are toggled; the
    ''' set-expression controls stay enabled. The AlwaysSyncFilter value is kept while it is
    ''' disabled and is still saved on close.
    ''' </summary>
    Private Sub ChkNoSyncFilter_CheckStateChanged(sender As Object, e As EventArgs) Handles chkNoSyncFilter.CheckStateChanged
        ComboBPVorschauDemoArtikNr.Enabled = Not chkNoSyncFilter.Checked
        txtArtikEigenschaftUebernehmen.Enabled = Not chkNoSyncFilter.Checked
        cmdLL_FX_ArtikEigenschaftUebernehmen.Enabled = Not chkNoSyncFilter.Checked
        txtVorschauEigenschaft.Enabled = Not chkNoSyncFilter.Checked
        chkAlwaysSyncFilter.Enabled = Not chkNoSyncFilter.Checked
        Me.Refresh()
        ' The lookup is skipped while the box is checked, so unchecking reruns it to refresh the
        ' combo colour and both previews.
        If chkNoSyncFilter.Checked = False Then
            ComboBPVorschauDemoNr_Textchange()
        End If

    End Sub

End Class
