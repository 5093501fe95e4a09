' Lists the article upload rows of Feldzuweisungen in a grid, lets the user edit the assignment
' formula and flags of one row, and previews that formula evaluated with a demo article's
' variables. Shown positions the demo article (ComboBPVorschauDemoNr_Textchange), fills the grid
' (DGVFuellen) and shows the first row. A row click goes through DGVTabellenfelderClick, which
' saves the previous row with FeldzuweisungSpeichern and loads the new one into the editor
' controls. Any change of the formula then runs Feldzuweisung_Textchange. lblID names the row
' being edited and is shared by all these steps; the preview needs a found demo article, marked by
' a non-pink combo box.
Imports FirebirdSql.Data.FirebirdClient
''' <summary>
''' Field assignments of the article upload (Quelltabelle ARTIKEL, direction UP): the rows of
''' Feldzuweisungen that the upload in FrmAbgleich reads for s_articles, s_articles_details,
''' s_articles_attributes and s_articles_img. Built like FrmEinstSyncHerstellerUpload; the preview
''' evaluates with the variables of a demo article, as the upload does.
''' </summary>
Public Class FrmEinstSyncArtikUpload

    ''' <summary>Upper-case column name to grid column index; rebuilt by DGVFuellen.</summary>
    Dim HashSpaltenindex As New System.Collections.Hashtable
    ''' <summary>
    ''' True only while CmdCheckAllForErrors walks the rows; while set, a row click neither saves
    ''' the previous row nor calls Formular_CheckGesperrt, and LblFeldname_TextChanged skips
    ''' recolouring.
    ''' </summary>
    Dim LupenFeldercheck As Boolean = False
    ''' <summary>
    ''' Used twice: inside the SQL IN clause of DGVFuellen, and, with the quotes removed and split
    ''' at commas, as the list of four table names for the field list update.
    ''' </summary>
    Private Const Zieltabellen As String = "'s_articles','s_articles_details','s_articles_attributes','s_articles_img'"

    Private Sub FrmEinstSyncArtikUpload_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        LupenFeldercheck = False
        ' Read back by Shown, which applies it after the grid is filled.
        FBSetProgrammParameter("LAYOUT_ARTIKEL_UPLOAD", FBProgramParameterType.STRING, LightGrid_SaveColumnLayoutOrder(DGVFelder), "APPPARAMETER", Nothing)
        ' Stores the combo text as shown, possibly "ArtNr - Suchbeg"; the lookup splits it again
        ' at " - ".
        FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, ComboBPVorschauDemoArtikNr.Text, "APPPARAMETER", Nothing)
        ' Assignment text is saved only on row change, so the row still being edited is flushed here.
        FeldzuweisungSpeichern()
    End Sub

    Private Sub FrmEinstSyncArtikUpload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Anzahl As Integer = 0
        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Upload wurde aufgerufen", 999)
        ComboBPVorschauDemoArtikNr.Items.Clear()
        ' BPArtikel is shared, and an active range would limit First/Next to a subset, so it is
        ' cancelled and the Nr index selected, giving the entries in article number order.
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        ' At most 10 articles are offered; any other number can be typed.
        Do While Not BPArtikel.Eof And Anzahl < 10
            ' Entries have the form "ArtNr - Suchbeg", the form ComboBPVorschauDemoNr_Textchange
            ' expects.
            ComboBPVorschauDemoArtikNr.Items.Add(StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, ""))
            Anzahl += 1
            BPArtikel.Next()
        Loop
    End Sub

    Private Sub FrmEinstSyncArtikUpload_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Read before the grid is filled and applied only after DGVFuellen has built the columns.
        Dim Layoutstring As String = FBGetProgrammParameter("LAYOUT_ARTIKEL_UPLOAD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        GetAlleFormularControls(Me)
        LupenFeldercheck = False
        Formular_DontShowIDEInformation(Me)

        If BPArtikel.RecordCount = 0 Then MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
        ' The saved article is restored without starting the debounce timer; the lookup runs once below.
        RemoveHandler ComboBPVorschauDemoArtikNr.TextChanged, AddressOf ComboBPVorschauDemoArtikNr_TextChanged
        Dim VorschauArtNr As String = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        Try
            ' With no articles in the list, SelectedIndex = 0 throws ArgumentOutOfRangeException,
            ' which the empty Catch absorbs, leaving the combo empty.
            If VorschauArtNr <> "" Then ComboBPVorschauDemoArtikNr.Text = VorschauArtNr Else ComboBPVorschauDemoArtikNr.SelectedIndex = 0
        Catch ex As Exception
        End Try

        ' The grid is filled first (it rebuilds HashSpaltenindex), then the saved layout is applied.
        DGVFuellen()
        LightGrid_LoadColumnLayoutOrder(DGVFelder, Layoutstring)
        Formular_CheckGesperrt()
        ' Colours the rows whose FELDZUWEISUNG differs from VORGABE; the column positions come
        ' from the map DGVFuellen just rebuilt.
        LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), True)
        ' Choosing a menu entry changes the button text, which loads that layout.
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged
        AddHandler ComboBPVorschauDemoArtikNr.TextChanged, AddressOf ComboBPVorschauDemoArtikNr_TextChanged
        ' Run directly because the TextChanged handler was detached while the saved number was
        ' set, so no debounce tick happened.
        ComboBPVorschauDemoNr_Textchange()
        If Formular_DGVShowFirstRow(HashSpaltenindex) = True Then Feldzuweisung_Textchange()
    End Sub

    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click
        ' Removing before adding keeps exactly one handler attached however often the button is
        ' clicked; removing a handler that is not attached does nothing.
        RemoveHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        RemoveHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click
        Formular_VorgabeClick(Me)
    End Sub

    ''' <summary>
    ''' Loads the visible upload rows of the article target tables, the same rows (apart from the
    ''' translations of FrmEinstSyncArtikUploadTranslate) that the article upload reads.
    ''' </summary>
    Public Sub DGVFuellen()
        Dim SQL As String = "Select * from Feldzuweisungen where Zieltabelle in (" & Zieltabellen & ") and Quelltabelle='ARTIKEL'"
        ' Only visible rows, ordered by target table and then field name, so one table's fields
        ' stand together.
        SQL &= " and UPORDOWN='UP' and invisible=0 order by Zieltabelle, feldname;"
        ' Table FELDZUWEISUNGEN is also what FeldzuweisungSpeichern updates in memory and what the
        ' grid is bound to.
        FBFillDataset("FELDZUWEISUNGEN", 90, "", SQL, "", Nothing, Nothing)
        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")
    End Sub

    Private Sub DGVFelder_CellClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        ' Clicks that do not fall on a data row give a negative index and are ignored.
        If e.Cell.Row.Index < 0 Then Exit Sub
        DGVTabellenfelderClick(e)
    End Sub

    Private Sub DGVFelder_CellDoubleClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        ' A double click opens the formula editor unless the row is locked.
        If chkGesperrt.Checked Then MessageBox.Show("Gesperrt!") Else cmdLL_FX.PerformClick()
    End Sub

    Private Sub DGVFelder_RowSelected(sender As Object, e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Try
            ' Keyboard selection is turned into a click, so it takes the same save-then-load path.
            DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Saves the previous row first (while lblID still holds it), then shows the clicked row.</summary>
    Public Sub DGVTabellenfelderClick(ByVal Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)
        ' Must come before lblID is overwritten below; "" and "ID" mean that no row is loaded yet,
        ' so nothing is saved.
        If LupenFeldercheck = False AndAlso lblID.Text <> "" AndAlso lblID.Text <> "ID" Then FeldzuweisungSpeichern()
        ' Keeps the chkHTML assignment below from re-running the preview with half-loaded values;
        ' re-attached at the end.
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        Dim Zeile = DGVFelder.Rows(Zelle.Cell.Row.Index)
        ' Reads a cell's text by upper-case column name through HashSpaltenindex; a null cell
        ' gives "".
        Dim Wert = Function(Spalte As String) StringNOTDBNull(Zeile.Cells(HashSpaltenindex(Spalte)).Text, "")
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(Wert("PFLICHT"), False)
        lblPossibleValues.Text = Wert("POSSIBLEVALUES")
        lblFeldname.Text = Wert("FELDNAME")
        lblID.Text = Wert("ID")
        lblZielTabelle.Text = Wert("ZIELTABELLE")
        lblFeldbeschreibung.Text = Wert("FELDBESCHREIBUNG")
        chkFeldNoUpdate.Checked = BooleanNotDBnull(Wert("FELDNOUPDATE"), False)
        chkHTML.Checked = BooleanNotDBnull(Wert("HTML"), False)
        chkHTML_Schriftart.Checked = BooleanNotDBnull(Wert("HTML_SCHRIFTART"), False)
        chkinaktiv.Checked = BooleanNotDBnull(Wert("INAKTIV"), False)
        lblFeldTyp.Text = Wert("FELDTYP")
        txtVorgabe.Text = Wert("VORGABE")
        chkGesperrt.Checked = BooleanNotDBnull(Wert("GESPERRT"), False)
        ' Setting an unchanged text raises no TextChanged, so the preview is run directly;
        ' otherwise the TextChanged handler runs it, so either way it runs once.
        If txtFeldzuweisung.Text = Wert("FELDZUWEISUNG") Then Feldzuweisung_Textchange() Else txtFeldzuweisung.Text = Wert("FELDZUWEISUNG")
        Dim Feldlaenge As Integer = IntegerNotDBNull(Wert("FELDLAENGE"), 0)

        ' Example: s_articles_details.weight, type DECIMAL, length 0 and description "Gewicht"
        ' give "s_articles_details.weight - DECIMAL : Gewicht"; the "(n)" part appears only when
        ' the length is above 0.
        Meldung = lblZielTabelle.Text & "." & lblFeldname.Text & " - " & lblFeldTyp.Text & If(Feldlaenge > 0, "(" & Feldlaenge.ToString & ")", "") & " : " & lblFeldbeschreibung.Text
        If chkGesperrt.Checked Then Meldung &= " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"
        ' An empty assignment overrides the preview colouring: pink with an error text for a
        ' required field, green otherwise.
        If txtFeldzuweisung.Text.Trim = "" Then
            lblVorschau.Text = If(Feldzuweisung_Ist_Pflichtfeld, "FEHLER: Pflichtfeld nicht gefüllt", "")
            lblVorschau.Style.BackColor = If(Feldzuweisung_Ist_Pflichtfeld, Color.LightPink, Color.LightGreen)
        End If
        DGVFelder.StatusRowText = Meldung
        DGVFelder.HeaderText = Meldung
        If LupenFeldercheck = False Then Formular_CheckGesperrt()
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        txtFeldzuweisung.AllowDrop = True
    End Sub

    ''' <summary>Writes the shown row to Feldzuweisungen and to the loaded table, so the grid shows it without reloading.</summary>
    Public Sub FeldzuweisungSpeichern()
        If lblID.Text = "" Or lblID.Text = "ID" Then Exit Sub
        ' The flags go to the database as the text "True"/"False"; the bundle part of the upload
        ' compares INAKTIV with UPPER(INAKTIV)<>'TRUE'.
        Dim cmd As New FbCommand("Update Feldzuweisungen set Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV where id=@id;")
        cmd.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)
        cmd.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)
        cmd.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)
        cmd.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)
        cmd.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)
        ' lblID holds a number whenever it is neither "" nor "ID", the only cases that reach this
        ' line.
        cmd.Parameters.AddWithValue("@ID", CInt(lblID.Text))
        FBExecuteQueryWithParameter(cmd)
        cmd.Dispose()
        Dim Row As DataRow = Nothing
        Try
            ' Rows.Find needs a primary key on the loaded table; without one it throws, the Catch
            ' leaves Row as Nothing, and only the database row is changed.
            Row = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
        Catch ex As Exception
        End Try
        If Row IsNot Nothing Then
            Row.BeginEdit()
            Row.Item("Feldzuweisung") = txtFeldzuweisung.Text
            ' The in-memory row receives Booleans, while the database receives their text.
            Row.Item("FeldNoUpdate") = chkFeldNoUpdate.Checked
            Row.Item("HTML") = chkHTML.Checked
            Row.Item("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked
            Row.Item("INAKTIV") = chkinaktiv.Checked
            Row.EndEdit()
        End If
    End Sub

    ''' <summary>
    ''' The wizard's article steps ARTIKEL_3 to ARTIKEL_9 ("Schritt 1/7" to "7/7"), one after the
    ''' other as the order page shows its two; Abbruch ends them. The shown row is saved first and
    ''' not again afterwards, so the grid then shows what the steps wrote.
    ''' </summary>
    Private Sub CmdAssistent_Click(sender As Object, e As EventArgs) Handles cmdAssistent.Click
        FeldzuweisungSpeichern()
        ' With lblID empty, FeldzuweisungSpeichern and the save step of a row click both exit, so
        ' the editor's old contents cannot overwrite what the wizard wrote.
        lblID.Text = ""
        For Schritt As Integer = 3 To 9
            ' FrmAssistent reads the shared Assistentformular to pick its step; Schritt 3 gives
            ' "ARTIKEL_3", up to "ARTIKEL_9".
            Assistentformular = "ARTIKEL_" & Schritt.ToString
            If FrmAssistent.ShowDialog() = DialogResult.Abort Then Exit For
        Next
        ' Reloads from the database so the grid shows the wizard's changes.
        DGVFuellen()
        If Formular_DGVShowFirstRow(HashSpaltenindex) Then Feldzuweisung_Textchange()
    End Sub

    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Formular_LL_FX_Click(Me, "")
    End Sub

    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Evaluates the assignment with the demo article's variables into lblVorschau, stores the
    ''' identifiers it uses (UsedIdentifiers, read by the upload) and checks the possible values.
    ''' </summary>
    Public Sub Feldzuweisung_Textchange()
        ' Evaluation needs a found demo article and a loaded row; otherwise the preview shows the
        ' reason and the formula editor is disabled.
        If ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink OrElse lblID.Text = "" OrElse lblID.Text = "ID" Then
            lblVorschau.Text = If(ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink, "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>", "<KEIN ZIELFELD AUSGEWÄHLT>")
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If
        cmdLL_FX.Enabled = True
        lblVorschau.Style.BackColor = Color.White
        Dim Formel As String = txtFeldzuweisung.Text
        ' Fields are redefined only when another target field is selected.
        If lblFeldname.Text <> Formular_FX_LetztesZielFeld Then
            Formular_FX_LetztesZielFeld = lblFeldname.Text
            LL_Define_Fields(lblFeldname.Text, True)
        End If
        Dim cmd As New FbCommand("Update Feldzuweisungen set UsedIdentifiers=@UsedIdentifiers where ID=@ID;")
        cmd.Parameters.AddWithValue("@ID", CInt(lblID.Text))
        Try
            ' The parameter is added inside the Try, so if extracting the identifiers throws, the
            ' update is skipped and the error goes to the preview.
            cmd.Parameters.AddWithValue("@UsedIdentifiers", If(Formel = "", "", LL19.LL_Get_UsedIdentifierslist(Formel)))
            FBExecuteQueryWithParameter(cmd)
            ' "¶" in the result becomes a line break; an empty formula gives an empty preview
            ' without evaluating.
            lblVorschau.Text = If(Formel = "", "", Replacestr(CStr(LL19.LL.EvaluateExpression(Formel, LL19.LL.Fields.Count > 0)), "¶", vbCrLf))
            ' With possible values ("0,1") the preview must be one of them (case-insensitive, exact).
            lblPlausibilitätsprüfung.Visible = Formel <> "" AndAlso lblPossibleValues.Text.Trim <> "" AndAlso Array.IndexOf(Split(lblPossibleValues.Text.ToUpper, ","), lblVorschau.Text.ToUpper) < 0
            If lblPlausibilitätsprüfung.Visible Then
                lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbCrLf & "Die möglichen Werte wären: " & vbCrLf & lblPossibleValues.Text
                ' Placed 50 pixels above the grid's bottom edge, aligned with the formula box.
                lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                lblPlausibilitätsprüfung.BringToFront()
            End If
        Catch ex As Exception
            ' Any failure becomes a preview starting with "FEHLER", which the colouring below and
            ' the bulk check recognise.
            lblVorschau.Text = "FEHLER:" & ex.Message
            Protokoll.WriteErrorEntry("Artikel Feldzuweisung_Textchange:" & lblVorschau.Text)
        End Try
        cmd.Dispose()
        If Feldzuweisung_Ist_Pflichtfeld AndAlso lblVorschau.Text.Trim = "" Then lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        ' A plausibility failure only colours pink and goes on to the HTML conversion; a "FEHLER"
        ' text stops here.
        If lblVorschau.Text.StartsWith("FEHLER") OrElse lblPlausibilitätsprüfung.Visible Then
            lblVorschau.Style.BackColor = Color.LightPink
            If lblVorschau.Text.StartsWith("FEHLER") Then Exit Sub
        Else
            lblVorschau.Style.BackColor = Color.LightGreen
        End If
        ' The conversion only changes the shown preview, after all checks.
        If chkHTML.Checked Then lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, chkHTML_Schriftart.Checked.ToString.ToUpper)
    End Sub

    ''' <summary>Typing in the article box is debounced: the lookup runs 1000 ms after the last change.</summary>
    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs)
        ' Each keystroke restarts the timer, so only a 1000 ms pause triggers the lookup.
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub

    ''' <summary>
    ''' Picking a list entry re-evaluates at once with the loaded variables; the new article itself
    ''' is loaded when the debounce timer fires from the text change.
    ''' </summary>
    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged, chkHTML_Schriftart.CheckedChanged, ComboBPVorschauDemoArtikNr.SelectedIndexChanged
        Feldzuweisung_Textchange()
    End Sub

    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click
        If MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, 0, False) = DialogResult.No Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' The field list version is stored and the grid reloaded only when the update succeeds.
        If Feldzuweisungsliste_SW_aktualisieren("ARTIKEL", Split(Zieltabellen.Replace("'", ""), ",").ToList, -1) = True Then
            FBSetProgrammParameter("FELDLISTEVERSION_ART_UP", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)
            DGVFuellen()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>"LAYOUT" loads nothing, "2 ZEILEN" the two-line default, any other text the one-line default.</summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim Auswahl As String = cmdLoadDefaultLayout.Text.ToUpper
        If Auswahl = "LAYOUT" Then Exit Sub
        Meldung = "Soll die Standardansicht (" & If(Auswahl = "2 ZEILEN", "2 Zeilen", "1 Zeile") & ") der Tabelle geladen werden?"
        If MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, 0, False) = DialogResult.No Then Exit Sub
        ' Loads parameter LAYOUT_ARTIKEL_UPLOAD_VORGABE2 for "2 ZEILEN", else
        ' LAYOUT_ARTIKEL_UPLOAD_VORGABE1.
        LightGrid_LoadColumnLayoutOrder(DGVFelder, FBGetProgrammParameter("LAYOUT_ARTIKEL_UPLOAD_VORGABE" & If(Auswahl = "2 ZEILEN", "2", "1"), FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
    End Sub

    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        ' Attached only at the end of Shown, so the button's initial text does not load a layout.
        cmdLoadDefaultLayout.PerformClick()
    End Sub

    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>Evaluates every row like a click and lists the fields whose preview fails; the outcome goes to LUPENCHECK_ART_UP.</summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim FehlerListe As New List(Of String)
        If ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink Then
            MessageBox.Show("Kein gültiger Artikel ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' The loop's clicks skip saving while LupenFeldercheck is set, so the edited row is
        ' written before the walk.
        FeldzuweisungSpeichern()
        LupenFeldercheck = True
        For I As Integer = 0 To DGVFelder.Rows.Count - 1
            DGVFelder.ScrollToRow(I)
            DGVFelder.Rows(I).Cells(1).Selected = True
            Try
                ' Each click runs the full evaluation; a throwing row is skipped so the walk
                ' reaches every row.
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(I).Cells(1)))
            Catch ex As Exception
            End Try
            ' Pink covers "FEHLER" texts and failed plausibility; a field name shared by two
            ' target tables is listed once.
            If lblVorschau.Style.BackColor = Color.LightPink AndAlso Not FehlerListe.Contains(lblFeldname.Text) Then FehlerListe.Add(lblFeldname.Text)
        Next
        LupenFeldercheck = False
        Cursor.Current = Cursors.Default
        FehlerListe.Sort()
        ' Stores one of two values, depending only on whether any field failed.
        FBSetProgrammParameter("LUPENCHECK_ART_UP", FBProgramParameterType.INTEGER, If(FehlerListe.Count = 0, 5027, 1000), "APPPARAMETER", Nothing)
        MessageBox.Show(If(FehlerListe.Count = 0, "Alle Felder konnten zugewiesen werden.", "Folgende Felder enthalten Fehler:" & vbCrLf & String.Join(vbCrLf, FehlerListe)))
    End Sub

    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        ' PureLightGridMouseScroll gives the row scrolled to, or a negative value when none; that
        ' row is then shown like a click.
        Dim Zeile As Integer = PureLightGridMouseScroll(e, DGVFelder)
        If Zeile < 0 Then Exit Sub
        Try
            DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(Zeile).Cells(1)))
        Catch ex As Exception
        End Try
        DGVFelder.Refresh()
    End Sub

    Private Sub Chk_LostFocus(sender As Object, e As EventArgs) Handles chkinaktiv.LostFocus, chkHTML.LostFocus, chkFeldNoUpdate.LostFocus, chkHTML_Schriftart.LostFocus
        ' Flag changes are otherwise written only on the next row change or on closing.
        FeldzuweisungSpeichern()
    End Sub

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' Stopped so one pause in typing runs one lookup.
        Timer_VorschauDemoNr.Stop()
        ComboBPVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>Positions on the demo article ("ArtNr - Suchbeg" or ArtNr) and loads its variables, as the upload does.</summary>
    Public Sub ComboBPVorschauDemoNr_Textchange()
        Dim ArtNr As String = ComboBPVorschauDemoArtikNr.Text
        ' Example: "1000 - Schraube" becomes "1000"; a typed number without " - " is used as is.
        If InStr(ArtNr, " - ") > 0 Then ArtNr = Strings.Left(ArtNr, InStr(ArtNr, " - ") - 1)
        ArtNr = ArtNr.Trim
        ' The range is cancelled so GotoKey searches all articles, not a leftover range.
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.SetKey()
        BPARTIKEL_ARTNR.AsString = ArtNr
        If Not BPArtikel.GotoKey Then
            lblVorschau.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"
            Protokoll.WriteErrorEntry("DemoArtikel: *" & ArtNr & "* kann nicht gefunden werden.")
            ' The pink combo is the flag that Feldzuweisung_Textchange and CmdCheckAllForErrors
            ' test before evaluating.
            ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If
        lblVorschau.Text = ""
        Formular_Felddarstellung(False)
        ' Loads the positioned article's variables, which every later evaluation uses until
        ' another article is found.
        LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
        Formular_Felddarstellung(True)
        ComboBPVorschauDemoArtikNr.BackColor = Color.LightGreen
        cmdLL_FX.Enabled = True
        ' Re-evaluates the shown row with the new article.
        Feldzuweisung_Textchange()
    End Sub

    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        ' Recolours the differences between assignment and default whenever another row is shown,
        ' except during the bulk check.
        If LupenFeldercheck = False Then LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), False)
    End Sub

    ''' <summary>KeyPreview is set, so Escape closes the default text even from a child control.</summary>
    Private Sub FrmEinstSyncArtikUpload_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible = True Then Formular_cmdVorgabeClose_Click(Me, Nothing)
    End Sub

End Class
