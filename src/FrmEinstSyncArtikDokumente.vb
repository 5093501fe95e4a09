' Edits and previews the three formula settings that decide whether an article's document is taken
' over and how its file name and description are built. Load fills the demo-article list, reads
' the formulas from Feldzuweisungen and wires shared handlers; Shown restores the saved demo
' article; a timer-debounced lookup then positions BPArtikel and BPDokumente on that article and
' one of its documents and loads its fields as LL variables. SetVorschau evaluates each formula
' against those variables and shows the results. Closing stores the demo article, the NoSyncFiles
' flag and, if the formula buttons are enabled, the three formulas.
Imports combit.ListLabel19
Imports PureComponents.EntrySet.Controls

Public Class FrmEinstSyncArtikDokumente

    Private Sub FrmEinstSyncArtikDokumente_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The whole combo text is stored, for example "1001 - SCHRAUBE", not just the article
        ' number; Shown cuts it back to "1001" before matching.
        FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, ComboBPVorschauDemoArtikNr.Text, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("NoSyncFiles", FBProgramParameterType.BOOLEAN, chkNoSyncFiles.Checked, "APPPARAMETER", Nothing)
        ' The formulas are written back only while this button is enabled. The lookup disables it
        ' when the demo article or its documents cannot be found, and the checkbox disables it
        ' when NoSyncFiles is checked.
        If cmdLL_FX_SCSW_DOCDESCRIPTION.Enabled Then
            ' Single quotes are doubled so the formula can sit inside the SQL string literal, e.g.
            ' IF(x='A') becomes IF(x=''A'').
            Dim Uebersetzung = Replacestr(Me.txtArtikDokumentUebernehmen.Text, "'", "''")
            Dim IDF As String
            Try
                ' The list of identifiers the formula uses is saved next to the formula in the
                ' UsedIdentifiers column.
                IDF = LL_Get_UsedIdentifierslist(txtArtikDokumentUebernehmen.Text)
                ' Only the row with subshop -1 is updated, which is the same row Load reads.
                Dim SQL As String = "Update Feldzuweisungen set Feldzuweisung='" & Uebersetzung & "', UsedIdentifiers='" & IDF & "' where Feldzuweisungen.feldname='artikdokumentuebernehmen' and subshop=-1;"
                Dim ERRORSTRING As String = ""
                FBExecuteSQLNonQuery(SQL, Nothing, ERRORSTRING)
            Catch ex As Exception
                Meldung = ex.Message
                Protokoll.WriteErrorEntry("ArtikDokumentFormClosing_1:" & Meldung)
            End Try

            ' Each of the three updates has its own Try, so a failure in one is logged under its
            ' own tag and the others still run.
            Try
                Uebersetzung = Replacestr(Me.txtSCSW_DOCFILENAME.Text, "'", "''")
                IDF = LL_Get_UsedIdentifierslist(txtSCSW_DOCFILENAME.Text)
                Dim SQL As String = "Update Feldzuweisungen set Feldzuweisung='" & Uebersetzung & "', UsedIdentifiers='" & IDF & "' where Feldzuweisungen.feldname='SCSW_DOCFILENAME' and ZielTabelle='s_articles_downloads'  and subshop=-1;"
                Dim ERRORSTRING As String = ""
                FBExecuteSQLNonQuery(SQL, Nothing, ERRORSTRING)
            Catch ex As Exception
                Meldung = ex.Message
                Protokoll.WriteErrorEntry("ArtikDokumentFormClosing_2:" & Meldung)
            End Try

            Try
                Uebersetzung = Replacestr(Me.txtSCSW_DOCDESCRIPTION.Text, "'", "''")
                IDF = LL_Get_UsedIdentifierslist(txtSCSW_DOCDESCRIPTION.Text)
                Dim SQL As String = "Update Feldzuweisungen set Feldzuweisung='" & Uebersetzung & "', UsedIdentifiers='" & IDF & "' where Feldzuweisungen.feldname='SCSW_DOCDESCRIPTION' and ZielTabelle='s_articles_downloads'  and subshop=-1;"
                Dim ERRORSTRING As String = ""
                FBExecuteSQLNonQuery(SQL, Nothing, ERRORSTRING)
            Catch ex As Exception
                Meldung = ex.Message
                Protokoll.WriteErrorEntry("ArtikDokumentFormClosing_3:" & Meldung)
            End Try
        End If
    End Sub


    Private Sub FrmEinstSyncArtikDokumente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer
        i = 0
        Dim VorschauDemoText As String = ""
        Dim SQL As String

        Dim BPVorschauDemoArtikNr As String

        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Dokumente wurde aufgerufen", 999)

        ' Only the first ten articles in Nr index order are offered, each as "ArtNr - Suchbeg";
        ' other numbers can still be typed into the combo.
        ComboBPVorschauDemoArtikNr.Items.Clear()
        ' A range left on the shared BPArtikel cursor would limit the records that First and Next
        ' can reach, so it is cancelled before the scan.
        If BPArtikel.IsRanged Then
            BPArtikel.CancelRange()
        End If
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        While Not BPArtikel.Eof And i < 10
            VorschauDemoText = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, "")
            ComboBPVorschauDemoArtikNr.Items.Add(VorschauDemoText)
            i = i + 1
            BPArtikel.Next()
        End While

        BPVorschauDemoArtikNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim

        If BPVorschauDemoArtikNr <> "" Then
            ' Setting the text raises TextChanged, which starts the debounce timer, so the
            ' document lookup for this article runs about a second after loading.
            ComboBPVorschauDemoArtikNr.Text = BPVorschauDemoArtikNr
        End If

        Meldung = "Dokument übernehmen wenn... " & vbCrLf
        Meldung &= "geben Sie hier an, welches Feld 'True' ist bzw. welche Bedingung 'True' ist," & vbCrLf
        Meldung &= "damit ein Dokument eines Artikels übernommen wird. Geben Sie direkt True ein, um immer alle Dokumente zu übernehmen." & vbCrLf
        Meldung &= "Eine mögliche Zuweisung wäre auch: DOKUMENTE.WShopKz"
        Me.lblArtikDokumentUebernehmen_Hinweis.Text = Meldung


        Dim cControl As Control
        ' Every control whose name starts with TXT gets the key and preview handlers, and every
        ' one starting with CMDLL_FX_ gets the shared formula-editor handler; renaming a control
        ' changes this wiring.
        For Each cControl In AllControls(Me)
            If cControl.Name.ToUpper.StartsWith("TXT") Then
                AddHandler cControl.KeyDown, AddressOf TxtKeyDown
                AddHandler cControl.TextChanged, AddressOf Txt_TextChanged
            End If
            If cControl.Name.ToUpper.StartsWith("CMDLL_FX_") Then
                AddHandler cControl.Click, AddressOf CmdLL_FX_Klick
            End If
        Next

        ' Writing to each textbox below raises Txt_TextChanged, so SetVorschau runs here; with the
        ' combos not yet green it only marks the preview pink.
        SQL = "Select Feldzuweisung from Feldzuweisungen where Feldname='artikdokumentuebernehmen' and subshop=-1;"
        txtArtikDokumentUebernehmen.Text = FBGetOneStringValue(SQL, "FEHLERFEHLERFEHLER", Nothing)

        SQL = "Select Feldzuweisung from Feldzuweisungen where Feldname='SCSW_DOCFILENAME' and Zieltabelle='s_articles_downloads' and subshop=-1;"
        txtSCSW_DOCFILENAME.Text = FBGetOneStringValue(SQL, "FEHLERFEHLERFEHLER", Nothing)

        SQL = "Select Feldzuweisung from Feldzuweisungen where Feldname='SCSW_DOCDESCRIPTION' and Zieltabelle='s_articles_downloads' and subshop=-1;"
        txtSCSW_DOCDESCRIPTION.Text = FBGetOneStringValue(SQL, "FEHLERFEHLERFEHLER", Nothing)

    End Sub

    Private Sub FrmEinstSyncArtikDokumente_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim BPVorschauDemoArtikNr As String = ""
        Dim i As Integer = 0
        If BPArtikel.IsRanged Then
            BPArtikel.CancelRange()
        End If
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()

        ' An empty article table only produces a hint; the rest of Shown still runs.
        If BPArtikel.RecordCount = 0 Then
            Try
                If BPArtikel.RecordCount = 0 Then
                    MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception

            End Try
        End If

        ' Assigning the checkbox raises CheckStateChanged when the value changes, which enables or
        ' disables the inputs and may start a lookup.
        chkNoSyncFiles.Checked = FBGetProgrammParameter("NoSyncFiles", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        BPVorschauDemoArtikNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim

        ' With no saved article the first list entry is selected; on an empty list the exception
        ' is ignored.
        If BPVorschauDemoArtikNr = "" Then
            Try
                ComboBPVorschauDemoArtikNr.SelectedIndex = 0
            Catch ex As Exception

            End Try
        Else
            ' The saved value is cut at " -" to get the article number, e.g. "1001 - SCHRAUBE"
            ' gives "1001", which is then matched against entries starting with "1001 -".
            If InStr(BPVorschauDemoArtikNr, " -") > 0 Then
                BPVorschauDemoArtikNr = Strings.Left(BPVorschauDemoArtikNr, InStr(BPVorschauDemoArtikNr, " -") - 1)
                BPVorschauDemoArtikNr = Trim(BPVorschauDemoArtikNr)
            End If
            For i = 0 To ComboBPVorschauDemoArtikNr.Items.Count - 1
                If ComboBPVorschauDemoArtikNr.Items(i).ToString.StartsWith(BPVorschauDemoArtikNr & " -") Then
                    ComboBPVorschauDemoArtikNr.SelectedIndex = i
                    Exit For
                End If
            Next

        End If

        ' If either list is empty the three formula buttons are disabled; the lookup enables them
        ' again once an article with documents is found.
        If ComboBPVorschauDemoArtikNr.Items.Count > 0 And ComboBPVorschauDemoDokument.Items.Count > 0 Then
            SetVorschau()
        Else
            Me.cmdLL_FX_UEBERNEHMEN.Enabled = False
            Me.cmdLL_FX_SCSW_DOCFILENAME.Enabled = False
            Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Enabled = False
        End If

    End Sub

    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoArtikNr.TextChanged
        ' Restarting the timer on every change means the lookup runs only after one second without
        ' typing, e.g. typing "1001" quickly starts a single lookup instead of four.
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub

    ''' <summary>
    ''' Shared KeyDown handler for all TXT controls: Ctrl+A selects all text and F2 opens the field
    ''' magnifier dialog.
    ''' </summary>
    Private Sub TxtKeyDown(sender As Object, e As KeyEventArgs)
        'wenn Strg + A gedrückt wird, dann alles aufmarkieren
        If e.Control And e.KeyCode = Keys.A Then
            CType(sender, EditBox).SelectAll()
        End If

        'Wenn F2 wird, dann Feldlupe öffnen..
        If e.KeyCode = Keys.F2 Then
            ' The control type is compared by its full name string so EditBox and plain TextBox
            ' controls can both use the dialog.
            If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                FrmFeldlupe.txtFeld.Text = CType(sender, EditBox).Text
            Else
                FrmFeldlupe.txtFeld.Text = CType(sender, System.Windows.Forms.TextBox).Text
            End If
            If FrmFeldlupe.ShowDialog = DialogResult.OK Then
                If sender.GetType.ToString = "PureComponents.EntrySet.Controls.EditBox" Then
                    CType(sender, EditBox).Text = FrmFeldlupe.txtFeld.Text
                Else
                    CType(sender, System.Windows.Forms.TextBox).Text = FrmFeldlupe.txtFeld.Text
                End If
            End If
            ' Disposing the default form instance means the next F2 works with a fresh dialog.
            FrmFeldlupe.Dispose()
        End If

    End Sub


    Private Sub Txt_TextChanged(sender As Object, e As EventArgs)
        SetVorschau()
    End Sub

    ''' <summary>
    ''' Evaluates the three formulas against the LL variables loaded from the current BPDokumente
    ''' record. A green background on both combos marks that the lookup positioned the cursors
    ''' correctly; otherwise nothing is evaluated.
    ''' </summary>
    Public Sub SetVorschau()
        Dim sLLValue As String
        Dim strFormel As String

        Dim _extList As New List(Of String)
        Dim IstOkay As Boolean = False
        'Dateiextensions - erweiterbar
        _extList.Add(".PDF")
        _extList.Add(".ZIP")


        strFormel = Me.txtArtikDokumentUebernehmen.Text

        ' If either combo is not green, the first preview is only marked pink and keeps its text;
        ' the other two previews are cleared.
        If ComboBPVorschauDemoArtikNr.BackColor <> Color.LightGreen _
    Or ComboBPVorschauDemoDokument.BackColor <> Color.LightGreen Then
            Me.lblArtikDokumentUebernehmen_Vorschau.Style.BackColor = Color.Pink
            Me.lblSCSW_DOCFILENAME_Vorschau.Text = ""
            Me.lblSCSW_DOCDESCRIPTION_Vorschau.Text = ""
        Else
            Try
                ' Any "¶" in the evaluated result is shown as a line break; an evaluation error
                ' turns the label pink instead.
                Me.lblArtikDokumentUebernehmen_Vorschau.Text = Replacestr(LL.EvaluateExpression(strFormel, False), "¶", vbNewLine)
                Me.lblArtikDokumentUebernehmen_Vorschau.Style.BackColor = Color.LightGreen

                ' The note is added only when the result is exactly TRUE or FALSE in any case;
                ' other results are shown as they are.
                If Me.lblArtikDokumentUebernehmen_Vorschau.Text.ToUpper = "TRUE" Then
                    Me.lblArtikDokumentUebernehmen_Vorschau.Text &= " (Dokument würde übernommen werden - Die Formel ist korrekt)"
                End If
                If Me.lblArtikDokumentUebernehmen_Vorschau.Text.ToUpper = "FALSE" Then
                    Me.lblArtikDokumentUebernehmen_Vorschau.Text &= " (Dokument würde NICHT übernommen werden - Die Formel ist korrekt)"
                End If
            Catch ex As Exception
                Me.lblArtikDokumentUebernehmen_Vorschau.Style.BackColor = Color.Pink
            End Try

            Try
                sLLValue = Replacestr(LL.EvaluateExpression(Me.txtSCSW_DOCFILENAME.Text, False), "¶", vbNewLine)
                ' The name is passed through BPBildnameKorrektur before it is shown and checked,
                ' so the preview shows the corrected name.
                sLLValue = BPBildnameKorrektur(sLLValue, True)
                lblSCSW_DOCFILENAME_Vorschau.Text = sLLValue

                ' The name is uppercased only for the extension check, so the label keeps its
                ' original case; e.g. "Handbuch.pdf" becomes "HANDBUCH.PDF", which ends in ".PDF"
                ' and hides the hint, while "bild.jpg" shows it.
                sLLValue = UCase(sLLValue)

                For Each ext As String In _extList
                    If sLLValue.EndsWith(ext) Then
                        'auf Endung prüfen!
                        IstOkay = True
                        Exit For
                    End If

                Next

                If IstOkay = False Then
                    ' This text lists the allowed types by hand, so it has to be changed together
                    ' with _extList.
                    Meldung = "Der Dateiname ist ungültig - Folgende Dateitypen sind zulässig:" & vbNewLine
                    Meldung &= ".pdf, .zip"
                    Me.lblHinweis.Text = Meldung
                    Me.lblHinweis.Visible = True
                Else
                    Me.lblHinweis.Visible = False
                End If

            Catch ex As Exception
                ' If the file name formula fails, only its preview is cleared; lblHinweis keeps
                ' its state from the last evaluation.
                Me.lblSCSW_DOCFILENAME_Vorschau.Text = ""
            End Try

            Try
                Me.lblSCSW_DOCDESCRIPTION_Vorschau.Text = Replacestr(LL.EvaluateExpression(Me.txtSCSW_DOCDESCRIPTION.Text, False), "¶", vbNewLine)
            Catch ex As Exception
                Me.lblSCSW_DOCDESCRIPTION_Vorschau.Text = ""
            End Try

        End If

    End Sub

    ''' <summary>
    ''' One Click handler serves all CMDLL_FX_ buttons. It picks the formula text, the category
    ''' label and the result type (Text for the two names, Boolean for the take-over condition) from
    ''' the button name, opens the LL formula editor and writes the result back.
    ''' </summary>
    Private Sub CmdLL_FX_Klick(sender As Object, e As EventArgs)
        Dim Category As String = ""
        Dim Text As String
        Dim Type As combit.ListLabel19.LlFieldType

        ' Help and variable sorting are switched off for the editor dialog.
        LL.Core.LlSetOption(LlOption.HelpAvailable, 0)
        LL.Core.LlSetOption(LlOption.SortVariables, 0)

        ' A button name that matches no case leaves Text empty and Type unset.
        Text = ""
        Select Case CType(sender, Button).Name.ToUpper
            Case "CMDLL_FX_SCSW_DOCFILENAME"
                Category = "Dateiname "
                Text = txtSCSW_DOCFILENAME.Text
                Type = combit.ListLabel19.LlFieldType.Text
            Case "CMDLL_FX_SCSW_DOCDESCRIPTION"
                Category = "Beschreibung "
                Text = txtSCSW_DOCDESCRIPTION.Text
                Type = combit.ListLabel19.LlFieldType.Text
            Case "CMDLL_FX_UEBERNEHMEN"
                Category = "Dokument übernehmen?"
                Text = txtArtikDokumentUebernehmen.Text
                Type = combit.ListLabel19.LlFieldType.Boolean


        End Select

        ' Fields are cleared so the editor lists only the variables loaded from the document
        ' record.
        LL.Fields.Clear()
        Dim OuterJoin As Boolean = False

        Try
            LL.Core.LlDlgEditLine(Me.Handle, Text, Type, Category, OuterJoin)

            ' The edited formula is read back from Text into the textbox that belongs to the
            ' button pressed.
            Select Case CType(sender, Button).Name.ToUpper
                Case "CMDLL_FX_SCSW_DOCFILENAME"
                    txtSCSW_DOCFILENAME.Text = Text
                Case "CMDLL_FX_SCSW_DOCDESCRIPTION"
                    txtSCSW_DOCDESCRIPTION.Text = Text
                Case "CMDLL_FX_UEBERNEHMEN"
                    txtArtikDokumentUebernehmen.Text = Text
            End Select
            ' Writing to the textbox already raises Txt_TextChanged; this call refreshes the
            ' preview once more after all changes.
            SetVorschau()

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Puts BPDokumente on the record of the chosen document name for the demo article, loads its
    ''' fields as LL variables and refreshes the preview.
    ''' </summary>
    Private Sub ComboBPVorschauDemoDokument_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoDokument.SelectedIndexChanged
        Dim BPVorschauDemoArtikNr As String = ""
        BPVorschauDemoArtikNr = ComboBPVorschauDemoArtikNr.Text
        ' Cut at " - " and uppercased so it matches the key the lookup used, e.g. "1001 -
        ' SCHRAUBE" gives "1001".
        If InStr(BPVorschauDemoArtikNr, " - ") > 0 Then
            BPVorschauDemoArtikNr = Strings.Left(BPVorschauDemoArtikNr, InStr(BPVorschauDemoArtikNr, " - ") - 1).Trim
        End If
        BPVorschauDemoArtikNr = Trim(BPVorschauDemoArtikNr).ToUpper

        BPDokumente.First()
        BPDokumente.Indices("Nr").Select()
        BPDokumente.SetKey()
        BPDokumente_Nr.AsString = BPVorschauDemoArtikNr
        ' KeyFieldCount 1 makes GotoKey search on the first key field only, the article number, so
        ' it lands on that article's first document.
        BPDokumente.KeyFieldCount = 1
        BPDokumente.GotoKey()
        ' Walks that article's documents until Na equals the chosen name; if none matches, the
        ' cursor ends on the first record after them or at Eof.
        While Not BPDokumente.Eof And BPDokumente_Nr.AsString = BPVorschauDemoArtikNr
            If StringNOTDBNull(BPDokumente.Fields("Na").Text, "") = ComboBPVorschauDemoDokument.Text Then
                Exit While
            End If
            BPDokumente.Next()
        End While

        'Die LL Variablen holen
        LL_GetVariables_From_BP("DOKUMENTE", "DOKUMENTE", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)

        SetVorschau()

    End Sub

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        Timer_VorschauDemoNr.Stop()
        ComboBPVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>
    ''' Runs the debounced lookup of the demo article. It checks that the article exists, lists its
    ''' documents whose DBBkzBez is ARTIKEL, selects the first one, puts BPDokumente on it and loads
    ''' the LL variables. The combo colours and the button states it sets are what SetVorschau and
    ''' FormClosing read.
    ''' </summary>
    Sub ComboBPVorschauDemoNr_Textchange()
        Dim BPVorschauDemoArtikNr As String = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' While NoSyncFiles is checked the lookup is skipped and the preview state is left as it
        ' was.
        If chkNoSyncFiles.Checked = False Then

            BPVorschauDemoArtikNr = ComboBPVorschauDemoArtikNr.Text
            If InStr(BPVorschauDemoArtikNr, " - ") > 0 Then
                BPVorschauDemoArtikNr = Strings.Left(BPVorschauDemoArtikNr, InStr(BPVorschauDemoArtikNr, " - ") - 1).Trim
            End If
            BPVorschauDemoArtikNr = Trim(BPVorschauDemoArtikNr).ToUpper

            If BPArtikel.IsRanged Then
                BPArtikel.CancelRange()
            End If
            BPArtikel.First()
            BPArtikel.Indices("Nr").Select()
            BPArtikel.SetKey()
            BPARTIKEL_ARTNR.AsString = BPVorschauDemoArtikNr
            ' For an unknown article number the combos are marked pink, the document list is
            ' cleared and disabled, and the three buttons are turned off, which also stops
            ' FormClosing from saving the formulas.
            If Not BPArtikel.GotoKey Then
                Me.lblArtikDokumentUebernehmen_Vorschau.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"

                Protokoll.WriteErrorEntry("DemoArtikel: *" & BPVorschauDemoArtikNr & "* kann nicht gefunden werden.")
                ComboBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.LightPink
                Me.lblArtikDokumentUebernehmen_Vorschau.Style.BackColor = Color.LightPink
                Me.cmdLL_FX_UEBERNEHMEN.Enabled = False
                Me.cmdLL_FX_SCSW_DOCFILENAME.Enabled = False
                Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Enabled = False
                ComboBPVorschauDemoDokument.BackColor = System.Drawing.Color.LightPink
                ComboBPVorschauDemoDokument.Items.Clear()
                ComboBPVorschauDemoDokument.Enabled = False
                Exit Sub
            End If

            ' Green is the signal SetVorschau checks before evaluating anything.
            ComboBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.LightGreen

            ComboBPVorschauDemoDokument.Items.Clear()
            ComboBPVorschauDemoDokument.BackColor = System.Drawing.SystemColors.Control
            ComboBPVorschauDemoDokument.Enabled = True

            BPDokumente.First()
            If BPDokumente.IsRanged Then
                BPDokumente.CancelRange()
            End If

            BPDokumente.Indices("Nr").Select()
            BPDokumente.SetKey()
            BPDokumente_Nr.AsString = BPVorschauDemoArtikNr
            BPDokumente.KeyFieldCount = 1
            ' An article without any document record is handled like an unknown one, except that
            ' its combo is marked pink for that reason.
            If Not BPDokumente.GotoKey() Then
                Me.lblArtikDokumentUebernehmen_Vorschau.Text = "<DER DEMO ARTIKEL HAT KEINE DOKUMENTE>"
                ComboBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.LightPink
                Me.lblArtikDokumentUebernehmen_Vorschau.Style.BackColor = Color.LightPink
                ComboBPVorschauDemoDokument.Text = ""
                Me.cmdLL_FX_UEBERNEHMEN.Enabled = False
                Me.cmdLL_FX_SCSW_DOCFILENAME.Enabled = False
                Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Enabled = False
                ComboBPVorschauDemoDokument.BackColor = System.Drawing.Color.LightPink
                ComboBPVorschauDemoDokument.Items.Clear()
                ComboBPVorschauDemoDokument.Enabled = False
                Exit Sub
            Else
                ' Only documents with DBBkzBez ARTIKEL go into the list, so an article whose
                ' documents all have other kinds gets an empty list.
                While StringNOTDBNull(BPDokumente_Nr.Text, "") = BPVorschauDemoArtikNr And Not BPDokumente.Eof
                    If BPDokumente.Fields("DBBkzBez").Text.ToUpper = "ARTIKEL" Then
                        ComboBPVorschauDemoDokument.Items.Add(StringNOTDBNull(BPDokumente.Fields("Na").Text, ""))
                    End If
                    BPDokumente.Next()
                End While

            End If

            Me.lblArtikDokumentUebernehmen_Vorschau.Text = ""
            ComboBPVorschauDemoDokument.Enabled = True

            ' With no ARTIKEL documents the buttons keep their earlier state and the preview says
            ' that no document is selected.
            If ComboBPVorschauDemoDokument.Items.Count = 0 Then
                Me.lblArtikDokumentUebernehmen_Vorschau.Style.BackColor = System.Drawing.Color.LightPink
                Me.lblArtikDokumentUebernehmen_Vorschau.Text = "<KEIN DOKUMENT AUSGEWÄHLT>"
                ComboBPVorschauDemoDokument.BackColor = System.Drawing.Color.LightPink
            Else
                ' Selecting index 0 also raises SelectedIndexChanged, which positions the cursor
                ' and refreshes the preview; the steps below do the same positioning directly.
                ComboBPVorschauDemoDokument.SelectedIndex = 0
                ComboBPVorschauDemoDokument.Text = ComboBPVorschauDemoDokument.Items(0).ToString
                ComboBPVorschauDemoDokument.BackColor = System.Drawing.Color.LightGreen
                Me.lblArtikDokumentUebernehmen_Vorschau.Style.BackColor = Color.LightGreen
                Me.cmdLL_FX_UEBERNEHMEN.Enabled = True
                Me.cmdLL_FX_SCSW_DOCFILENAME.Enabled = True
                Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Enabled = True


                'Und auf diesen Artikel und seine Dokumente positionieren.
                BPDokumente.First()
                BPDokumente.Indices("Nr").Select()
                BPDokumente.SetKey()
                BPDokumente_Nr.AsString = BPVorschauDemoArtikNr
                BPDokumente.KeyFieldCount = 1
                BPDokumente.GotoKey()
                While Not BPDokumente.Eof And BPDokumente_Nr.AsString = BPVorschauDemoArtikNr
                    If BPDokumente.Fields("Na").Text = ComboBPVorschauDemoDokument.Text Then
                        Exit While
                    End If
                    BPDokumente.Next()
                End While

                'Die LL Variablen holen
                LL_GetVariables_From_BP("DOKUMENTE", "DOKUMENTE", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)

                SetVorschau()
            End If

        End If
        ' The wait cursor is reset only on this path; the early Exit Sub branches return before
        ' it.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


    End Sub

    ''' <summary>
    ''' Checking NoSyncFiles locks the formulas, the demo-article combo and the editor buttons;
    ''' unchecking unlocks them and runs the lookup again so the preview and button states match the
    ''' current demo article.
    ''' </summary>
    Private Sub ChkNoSyncFiles_CheckStateChanged(sender As Object, e As EventArgs) Handles chkNoSyncFiles.CheckStateChanged

        ComboBPVorschauDemoArtikNr.Enabled = Not chkNoSyncFiles.Checked
        txtArtikDokumentUebernehmen.Enabled = Not chkNoSyncFiles.Checked
        txtSCSW_DOCDESCRIPTION.Enabled = Not chkNoSyncFiles.Checked
        txtSCSW_DOCFILENAME.Enabled = Not chkNoSyncFiles.Checked
        cmdLL_FX_SCSW_DOCDESCRIPTION.Enabled = Not chkNoSyncFiles.Checked
        cmdLL_FX_SCSW_DOCFILENAME.Enabled = Not chkNoSyncFiles.Checked
        cmdLL_FX_UEBERNEHMEN.Enabled = Not chkNoSyncFiles.Checked
        ' The form is repainted before the lookup, which can take a moment.
        Me.Refresh()
        If Not chkNoSyncFiles.Checked Then

            ComboBPVorschauDemoNr_Textchange()

        End If
    End Sub

End Class
