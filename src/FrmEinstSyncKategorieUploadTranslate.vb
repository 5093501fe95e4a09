' Maps fields of article category records to the translation target fields of each subshop, and
' stores one row per target field and subshop in the Feldzuweisungen table. DGVFuellen loads the
' rows of the selected subshop into DGVFelder. A row click copies its cells into the editor
' controls, and each edit or setting change re-evaluates the assignment expression against a demo
' category record to build a coloured preview. FeldzuweisungSpeichern writes the controls back to
' the row whose ID is in lblID, and the list refresh rebuilds the rows from a fixed field list
' plus translatable attribute columns. HashSpaltenindex, lblID and LupenFeldercheck tie these
' steps together, and the form only works once Shown has filled the subshop combo.
Imports BpNT
Imports combit.ListLabel19
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports PureComponents.EntrySet
Imports PureComponents.EntrySet.Lists

Public Class FrmEinstSyncKategorieUploadTranslate
    ''' <summary>
    ''' Maps upper-case column keys such as "FELDZUWEISUNG" or "ID" to grid column indices.
    ''' DGVFuellen rebuilds it, and every cell read in DGVTabellenfelderClick and every recolouring
    ''' call depends on it matching the current data source.
    ''' </summary>
    Dim HashSpaltenindex As New Hashtable
    ''' <summary>
    ''' While True, a row load does not save the previous row, does not run Formular_CheckGesperrt
    ''' and does not recolour. It is set only around the loop in CmdCheckAllForErrors_Click.
    ''' </summary>
    Dim LupenFeldercheck As Boolean = False 'Hilfsfeld für die Durchsicht aller Felder auf Für Feldzuweisungen aktualisieren
    ''' <summary>
    ''' Nothing in this file sets it to False, so the HTML check boxes keep their size unless that
    ''' changes; when False, Shown shrinks both boxes to 0x0.
    ''' </summary>
    Dim HTML_Uebertragen_Anzeigen As Boolean = True

    ''' <summary>
    ''' One target field definition used by the list refresh. Feldname identifies the row per
    ''' subshop, and Vorgabe and Vorgabebez are the default and hint texts written on each refresh.
    ''' </summary>
    Private Structure Feldzuweisung_Struct
        Public Feldname As String
        Public Feldbeschreibung As String
        Public Vorgabe As String
        Public Vorgabebez As String
    End Structure

    ''' <summary>
    ''' Returns at once when there are no subshops, because Shown then exits before the grid is
    ''' filled. Otherwise it stores the column layout and the demo category text, then saves the row
    ''' that is still loaded.
    ''' </summary>
    Private Sub FrmEinstSyncKategorieUploadTranslate_FormClosing(sender As Object, e As FormClosingEventArgs) _
        Handles MyBase.FormClosing
        If ComboSubShop.Items.Count = 0 Then Return
        LupenFeldercheck = False

        FBSetProgrammParameter("LAYOUT_KATEGORIE_UPLOAD",
                               FBProgramParameterType.STRING,
                               LightGrid_SaveColumnLayoutOrder(DGVFelder), "APPPARAMETER", Nothing)
        FBSetProgrammParameter("BPVORSCHAUDEMOKATEGORIENR", FBProgramParameterType.STRING,
                               ComboBPVorschauDemoKatNr.Text, "APPPARAMETER", Nothing)
        ' The assignment text box has no save handler of its own, so text typed just before
        ' closing reaches the database only through this call.
        If lblID.Text <> "" And lblID.Text <> "ID" Then FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' Fills the demo category combo with "Nr - Bez" entries from at most the first 10 records;
    ''' other category numbers can still be typed and are looked up by
    ''' ComboBPVorschauDemoKatNr_Textchange.
    ''' </summary>
    Private Sub FrmEinstSyncKategorieUploadTranslate_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim i As Integer = 0
        Protokoll.WriteEntry("Modul: Einstellungen->Kategorie Upload Translate wurde aufgerufen", 999)
        'alle gültigen Demokatnr auslesen:
        ComboBPVorschauDemoKatNr.Items.Clear()
        ComboBPVorschauDemoKatNr.Items.Clear()
        ' The range is cancelled so that First starts at the unfiltered table; the lookup in
        ' ComboBPVorschauDemoKatNr_Textchange repeats this before it seeks.
        If BPArtikelkategorien.IsRanged Then BPArtikelkategorien.CancelRange()
        BPArtikelkategorien.First()
        While BPArtikelkategorien.Eof = False And i < 10 'nur die ersten 10 Kategorien
            Dim TextToadd As String = StringNOTDBNull(BPArtikelkategorien.Fields("Nr").Text, "") & " - " & StringNOTDBNull(BPArtikelkategorien.Fields("Bez").Text, "")
            ComboBPVorschauDemoKatNr.Items.Add(TextToadd)
            i += 1
            BPArtikelkategorien.Next()
        End While
    End Sub

    ''' <summary>
    ''' Main setup. The subshop combo comes first because setting its SelectedIndex loads the grid,
    ''' and every later step (layout, colouring, preview) needs the grid and the column map.
    ''' </summary>
    Private Sub FrmEinstSyncKategorieUploadTranslate_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim BPVorschauDemoKatNr As String = ""
        Dim LayoutString As String = ""
        LayoutString = CStr(FBGetProgrammParameter("LAYOUT_KATEGORIE_UPLOAD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        GetAlleFormularControls(Me)
        LupenFeldercheck = False
        Formular_DontShowIDEInformation(Me)

        'SubShop Combo füllen:
        ComboSubShop.Enabled = True
        ' Only shops whose DEFAULT is not 1 are listed. Each item is "id - name", and later code
        ' takes the id back with Val, for example "3 - English" gives 3.
        Dim SQL As String = "Select id,active,name from s_core_shops where s_core_shops.DEFAULT <>1;"
        Dim ShopLeseFehler As String = Nothing
        ' A failed query leaves a message, and if the result table is then missing the loop below
        ' throws, which is caught and kept as the message.
        If Not MySQLFillDataset("scoreshops", 330, "", SQL, "") Then ShopLeseFehler = "die Abfrage ist fehlgeschlagen (siehe Protokoll)"
        Try
            For Each DRow As DataRow In MySQLDataset.Tables("scoreshops").Rows
                ComboSubShop.Items.Add(IntegerNotDBNull(DRow("ID"), 0).ToString & " - " & StringNOTDBNull(DRow("name"), "").ToString)
            Next
        Catch ex As Exception
            ShopLeseFehler = ex.Message
        End Try
        ' Without subshops every input is disabled. If the shop query succeeded, the field list
        ' version is still recorded.
        If ComboSubShop.Items.Count = 0 Then
            Meldung = "Die verwendeten Sprachen müssen im Backend unter Grundeinstellungen --> Shopeinstellungen --> Shops erst hinterlegt werden!"
            cmdFeldListeAktualisieren.Enabled = False
            cmdCheckAllForErrors.Enabled = False
            DGVFelder.Enabled = False
            chkFeldNoUpdate.Enabled = False
            chkHTML.Enabled = False
            chkHTML_Schriftart.Enabled = False
            chkinaktiv.Enabled = False
            txtFeldzuweisung.Enabled = False
            lblVorschau.Enabled = False
            cmdLL_FX.Enabled = False
            cmdVorgabe.Enabled = False
            ComboSubShop.Enabled = False
            ComboBPVorschauDemoKatNr.Enabled = False
            If IsNothing(ShopLeseFehler) Then
                FBSetProgrammParameter("FELDLISTEVERSION_KAT_UPTRANS", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)
                FBSetProgrammParameter("LUPENCHECK_KAT_UPTRANS", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)
            Else
                Meldung = "Die Shops konnten nicht gelesen werden: " & ShopLeseFehler
            End If
            MessageBox.Show(Meldung)
            Exit Sub
        Else
            cmdFeldListeAktualisieren.Enabled = True
            cmdCheckAllForErrors.Enabled = True
            DGVFelder.Enabled = True
            chkFeldNoUpdate.Enabled = True
            chkHTML.Enabled = True
            chkHTML_Schriftart.Enabled = True
            chkinaktiv.Enabled = True
            txtFeldzuweisung.Enabled = True
            lblVorschau.Enabled = True
            cmdLL_FX.Enabled = True
            cmdVorgabe.Enabled = True
            ComboBPVorschauDemoKatNr.Enabled = True
            ' Selecting the first entry raises ComboSubshop_SelectedIndexChanged, which runs
            ' DGVFuellen for that subshop.
            ComboSubShop.SelectedIndex = 0
        End If
        If BPArtikelkategorien.IsRanged Then BPArtikelkategorien.CancelRange()
        BPArtikelkategorien.First()
        'BPArtikelkategorien hat keine Datensätze:
        If BPArtikelkategorien.RecordCount = 0 Then
            Try
                If BPArtikelkategorien.RecordCount = 0 Then
                    MessageBox.Show("Bitte legen Sie im büro+ eine Artikelkategorie an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception

            End Try
        End If
        ' Restores the demo category text that was saved on closing. The TextChanged handler is
        ' detached first so that setting Text does not start the one-second timer; the lookup runs
        ' once directly after the handler is attached again.
        BPVorschauDemoKatNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOKATEGORIENR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        RemoveHandler ComboBPVorschauDemoKatNr.TextChanged, AddressOf ComboBPVorschauDemoKatNr_TextChanged
        ' Catches the case where nothing was saved and the combo has no items, so SelectedIndex 0
        ' fails.
        Try
            If BPVorschauDemoKatNr <> "" Then
                ComboBPVorschauDemoKatNr.Text = BPVorschauDemoKatNr
            Else
                ComboBPVorschauDemoKatNr.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try
        ' Loads the grid again before the saved column layout is applied, so the layout acts on
        ' the bound columns.
        DGVFuellen()
        LightGrid_LoadColumnLayoutOrder(DGVFelder, LayoutString)
        Formular_CheckGesperrt()
        ' Colours rows by comparing the assignment column with the default column, using indices
        ' from the map just rebuilt.
        LightGrid_Unterschiede_einfaerben(DGVFelder, CInt(HashSpaltenindex("FELDZUWEISUNG")), CInt(HashSpaltenindex("VORGABE")), True)

        ' Changing the layout button's text clicks it through CmdLoadDefaultLayout_TextChanged,
        ' and the click handler ignores the text "LAYOUT".
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged
        If Not HTML_Uebertragen_Anzeigen Then
            chkHTML.Size = New Size(0, 0)
            chkHTML_Schriftart.Size = New Size(0, 0)
        End If
        AddHandler ComboBPVorschauDemoKatNr.TextChanged, AddressOf ComboBPVorschauDemoKatNr_TextChanged
        ' Resolves the demo category, loads its values for evaluation and refreshes the preview.
        ComboBPVorschauDemoKatNr_Textchange()
        ' When this returns True, the preview is computed again for the row that is now loaded in
        ' the controls.
        If Formular_DGVShowFirstRow(HashSpaltenindex) Then
            Feldzuweisung_Textchange()
        End If
    End Sub

    ''' <summary>
    ''' Connects the buttons of the default-value panel to the shared handlers before
    ''' Formular_VorgabeClick opens that panel.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click
        Formular_VorgabeClick(Me)
    End Sub

    ''' <summary>
    ''' Takes the subshop id from the leading number of the combo text; Val of an empty text is 0,
    ''' so then only rows with SubShop 0 are loaded.
    ''' </summary>
    Public Sub DGVFuellen()
        Dim BPVorschauDemoSubShopid As String = CStr(Val(ComboSubShop.Text)).Trim

        HashSpaltenindex.Clear()
        ' The filter uses the same target table, source table and UP values that the list refresh
        ' writes on insert; rows hidden by the refresh (invisible=1) are left out.
        Dim SQL As String = "Select * from Feldzuweisungen where "
        SQL &= " (Zieltabelle='s_core_translations' AND Quelltabelle='ARTIKELKATEGORIEN') AND "
        SQL &= " UPORDOWN='UP' "
        SQL &= " and invisible=0 "
        SQL &= " and SubShop = " & BPVorschauDemoSubShopid.ToString()
        SQL &= " order by feldname;"

        FBFillDataset("FELDZUWEISUNGEN", 90, "", SQL, "", Nothing, Nothing)

        ' Must follow the fill because the map was cleared above and is rebuilt from the freshly
        ' loaded table.
        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")
        'jetzt das Dataset in die Gridview laden

        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")
    End Sub

    Private Sub DGVFelder_CellClick(source As Object, e As LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        ' A negative row index, such as a header click, loads nothing.
        If e.Cell.Row.Index < 0 Then Exit Sub
        DGVTabellenfelderClick(e)
    End Sub

    ''' <summary>
    ''' A double click opens the formula editor unless the loaded row is locked.
    ''' </summary>
    Private Sub DGVFelder_CellDoubleClick(source As Object, e As LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        If chkGesperrt.Checked Then
            MessageBox.Show("Gesperrt!")
            Exit Sub
        End If
        cmdLL_FX.PerformClick()
    End Sub

    ''' <summary>
    ''' Keyboard row changes take the same path as a click; exceptions from the load are ignored.
    ''' </summary>
    Private Sub DGVFelder_RowSelected(sender As Object, e As LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Try
            DGVFelder_CellClick(DGVFelder, New LightGrid.CellClickEventArgs(e.Cell))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the row that is still loaded (lblID holds its ID), then copies the new row into the
    ''' controls. Swapping these steps would write the old row's control values under the new ID.
    ''' </summary>
    Public Sub DGVTabellenfelderClick(Zelle As LightGrid.CellClickEventArgs)
        'Zuerst die einzelnen Steuerelemente befüllen:
        Dim IstPflichtfeld As Boolean = True
        Dim FeldBeschreibung As String = ""
        Dim ArrFeldnamen(2) As String ' 0 = Feldname nur Text ; 1 = Feldtyp ; 2 = Feldname für nur HTML schriftart
        Dim LFeldLaenge As Integer = 0

        If LupenFeldercheck = False Then
            If lblID.Text <> "" And lblID.Text <> "ID" Then
                FeldzuweisungSpeichern()
            End If
        End If
        ' The handlers are detached so that setting Checked from the cells neither saves through
        ' LostFocus nor refreshes the preview once per box; they are attached again at the end.
        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' A form-level flag read by Feldzuweisung_Textchange for its mandatory-field check, so it
        ' must be set before the assignment text changes.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("PFLICHT")).Text, False)
        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("POSSIBLEVALUES")).Text, "") 'Mögliche Werte vorladen
        lblFeldname.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDNAME")).Text, "")
        lblID.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("ID")).Text, "")
        lblZielTabelle.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("ZIELTABELLE")).Text, "")
        lblFeldbeschreibung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDBESCHREIBUNG")).Text, "")
        chkFeldNoUpdate.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDNOUPDATE")).Text, False)
        chkHTML.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("HTML")).Text, False)
        chkHTML_Schriftart.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("HTML_SCHRIFTART")).Text, False)
        chkinaktiv.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("INAKTIV")).Text, False)
        lblFeldTyp.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDTYP")).Text, "")
        txtVorgabe.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("VORGABE")).Text, "")
        chkGesperrt.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("GESPERRT")).Text, False)
        ' Every label the preview uses is set before this point. Assigning a different text raises
        ' TextChanged and with it the preview; an equal text raises nothing, so the preview is
        ' called directly.
        Dim NeueFeldzuweisung As String = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "")
        If txtFeldzuweisung.Text = NeueFeldzuweisung Then
            Feldzuweisung_Textchange()
        Else
            txtFeldzuweisung.Text = NeueFeldzuweisung
        End If
        LFeldLaenge = IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDLAENGE")).Text, 0)

        ' For example, name cmstext, type STRING, length 255 and description Kategorietext give
        ' "cmstext - STRING(255) : Kategorietext"; a length of 0 leaves out the parentheses.
        FeldBeschreibung = lblFeldname.Text & " - " & lblFeldTyp.Text
        If LFeldLaenge > 0 Then FeldBeschreibung &= "(" & LFeldLaenge.ToString & ")"
        FeldBeschreibung &= " : " & lblFeldbeschreibung.Text
        If chkGesperrt.Checked Then
            FeldBeschreibung &= " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"
        End If

        'Nun den Inhalt der Vorschau ändern!

        If Feldzuweisung_Ist_Pflichtfeld = True Then
            If txtFeldzuweisung.Text.Trim = "" Then
                lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
                lblVorschau.Style.BackColor = Color.LightPink
            End If
        Else
            If txtFeldzuweisung.Text.Trim = "" Then
                lblVorschau.Text = ""
                lblVorschau.Style.BackColor = Color.LightGreen
            End If
        End If

        ' The built description is shown in the grid's status row and header.
        DGVFelder.StatusRowText = FeldBeschreibung
        DGVFelder.HeaderText = FeldBeschreibung
        If Not LupenFeldercheck Then
            Formular_CheckGesperrt()
        End If
        'Events wieder aktivieren:
        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus
        txtFeldzuweisung.AllowDrop = True
    End Sub

#Region "Steuerung Feldzuweisung"
    ''' <summary>
    ''' Writes the assignment text and the four check boxes to the row whose ID is in lblID, then
    ''' copies the same values into the in-memory grid row. Booleans are stored as the strings
    ''' "True"/"False". It runs on row change, on focus loss of the check boxes, before the error
    ''' check and on closing.
    ''' </summary>
    Public Sub FeldzuweisungSpeichern()
        If lblID.Text = "" Or lblID.Text = "ID" Then Exit Sub
        Dim QueryStr As String = "Update Feldzuweisungen set "
        QueryStr &= " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
        QueryStr &= " where id=@id;"
        'Daten aktualisieren: Normale Daten:
        Dim myFirebirdCommand As New FbCommand(QueryStr)
        myFirebirdCommand.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)
        myFirebirdCommand.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)
        myFirebirdCommand.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)
        myFirebirdCommand.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)
        myFirebirdCommand.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)
        ' This needs lblID to hold a number. "" and "ID" are skipped at the start of this sub.
        myFirebirdCommand.Parameters.AddWithValue("@ID", CInt(lblID.Text))
        ' On failure the in-memory row is left unchanged, so the grid keeps showing the stored
        ' values.
        If Not FBExecuteQueryWithParameter(myFirebirdCommand).Result Then
            myFirebirdCommand.Dispose()
            Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Exit Sub
        End If

        Try
            myFirebirdCommand.Dispose()
        Catch ex As Exception
        End Try

        Dim TabellenZeile As DataRow

        ' CHANGETIME is set to the local time only in the in-memory row; the database update above
        ' does not write it.
        TabellenZeile = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
        If Not IsNothing(TabellenZeile) Then
            TabellenZeile.BeginEdit()
            TabellenZeile.Item("FELDZUWEISUNG") = txtFeldzuweisung.Text
            TabellenZeile.Item("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString
            TabellenZeile.Item("HTML") = chkHTML.Checked.ToString
            TabellenZeile.Item("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString
            TabellenZeile.Item("INAKTIV") = chkinaktiv.Checked.ToString
            TabellenZeile.Item("CHANGETIME") = Now
            TabellenZeile.EndEdit()
        End If
    End Sub

    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Formular_LL_FX_Click(Me, "")
    End Sub

    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Builds the preview for the loaded row. It checks the demo category and the row selection,
    ''' records the identifiers the expression uses, evaluates it, checks the allowed values and
    ''' mandatory fields, and converts to HTML if chosen. LightPink on lblVorschau marks an error,
    ''' and CmdCheckAllForErrors_Click reads that colour.
    ''' </summary>
    Sub Feldzuweisung_Textchange()
        lblPlausibilitätsprüfung.Visible = False
        ' The combo is coloured LightPink by ComboBPVorschauDemoKatNr_Textchange when the category
        ' number is not found, and that colour acts as the flag checked here.
        If ComboBPVorschauDemoKatNr.BackColor = Color.LightPink Then
            lblVorschau.Text = "<DIE DEMOKATEGORIE KANN NICHT GEFUNDEN WERDEN>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If
        If lblID.Text = "" Or lblID.Text = "ID" Then
            lblVorschau.Text = "<KEIN ZIELFELD AUSGEWÄHLT>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        Else
            cmdLL_FX.Enabled = True
        End If
        txtFeldzuweisung.BackColor = Color.LightGreen
        lblVorschau.Style.BackColor = Color.White
        'Werte zwischenspeichern
        Dim TextFeldzuweisung As String = txtFeldzuweisung.Text
        Dim Textzielfeldname As String = lblFeldname.Text
        Dim Textzielfeldtyp As String
        Dim UsedStr As String = ""

        Textzielfeldtyp = LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper)

        'Wenn neues Zielfeld Demowerte aktualisieren funktion im Mittelteil aufrufen --> für LL 
        If lblFeldname.Text <> Formular_FX_LetztesZielFeld Then
            Formular_FX_LetztesZielFeld = lblFeldname.Text
            LL_Define_Fields(lblFeldname.Text, True)
        End If
        'checken ob LL-Felder vorhanden:
        Dim LLfieldsvorhanden As Boolean
        If LL.Fields.Count > 0 Then
            LLfieldsvorhanden = True
        Else
            LLfieldsvorhanden = False
        End If

        ' Every text change also writes the identifier list to the database, so typing causes one
        ' update per change.
        If TextFeldzuweisung = "" Then
            lblVorschau.Text = ""

            'usedstr sql leerstring
            Try
                Dim QueryStr As String = "Update Feldzuweisungen set UsedIdentifiers='' where ID=" & lblID.Text & ";"
                UsedStr = ""
                FBExecuteSQLNonQuery(QueryStr, Nothing, UsedStr)
            Catch ex As Exception
            End Try
        Else
            Try
                ' Single quotes in the identifier list are doubled for the SQL literal, so a list
                ' with O'Neil becomes O''Neil. The preview is the evaluated expression with each
                ' "¶" turned into a line break.
                Dim QueryStr As String = "Update Feldzuweisungen set UsedIdentifiers='" & Replacestr(LL_Get_UsedIdentifierslist(TextFeldzuweisung), "'", "''") & "' where ID=" & lblID.Text & ";"
                UsedStr = ""
                FBExecuteSQLNonQuery(QueryStr, Nothing, UsedStr)

                lblVorschau.Text = Replacestr(CStr(LL.EvaluateExpression(TextFeldzuweisung, LLfieldsvorhanden)), "¶", vbNewLine)

                'Check ob Wert aus Possible Values
                If lblPossibleValues.Text.Trim <> "" Then
                    ' The comparison is upper-case and the parts are not trimmed. With "YES,NO" a
                    ' preview of "no" matches, but with "YES, NO" the second entry is " NO",
                    ' including the space.
                    Dim Possiblewerte() As String = Split(lblPossibleValues.Text.ToUpper, ",", , CompareMethod.Binary)
                    If Array.IndexOf(Possiblewerte, lblVorschau.Text.ToUpper) >= 0 Then
                        lblPlausibilitätsprüfung.Visible = False
                    Else
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbCrLf & "Die möglichen Werte wären: " & vbCrLf & lblPossibleValues.Text
                        ' Places the warning 50 pixels above the bottom of the grid, aligned with
                        ' the assignment text box.
                        lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = Color.LightPink
                    End If

                Else
                    lblPlausibilitätsprüfung.Visible = False

                End If
            Catch ex As Exception
                lblVorschau.Text = "FEHLER:" & ex.Message
            End Try
        End If
        ' Runs after evaluation, so a mandatory field whose expression yields only blanks is also
        ' reported.
        If Feldzuweisung_Ist_Pflichtfeld And lblVorschau.Text.Trim = "" Then
            lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        End If
        ' Leaving here skips the HTML conversion, so error text is shown as it is.
        If lblVorschau.Text.StartsWith("FEHLER") Then
            lblVorschau.Style.BackColor = Color.LightPink
            Exit Sub
        End If
        ' Green only if the allowed-values check passed; otherwise the pink set above stays.
        If Not lblPlausibilitätsprüfung.Visible Then
            lblVorschau.Style.BackColor = Color.LightGreen
        End If

        'HTML generierung:
        If chkHTML.Checked Then
            If chkHTML_Schriftart.Checked Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "TRUE")
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "FALSE")
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Each text change restarts a one-second timer, so the category lookup runs only after typing
    ''' has paused for a second. Shown attaches this handler by hand.
    ''' </summary>
    Private Sub ComboBPVorschauDemoKatNr_TextChanged(sender As Object, e As EventArgs)
        Timer_BPVorschauDemoKatNr.Stop()
        Timer_BPVorschauDemoKatNr.Interval = 1000
        Timer_BPVorschauDemoKatNr.Start()
    End Sub

    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Picking an entry from the list recomputes the preview at once with the category record that
    ''' is currently loaded.
    ''' </summary>
    Private Sub ComboBPVorschauDemoKatNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoKatNr.SelectedIndexChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Rebuilds the target field rows of every listed subshop. It deletes rows of subshops that are
    ''' no longer listed, builds eight fixed fields plus the translatable category attribute
    ''' columns, inserts or updates each per subshop, hides unused attribute rows, stores the
    ''' version and reloads the grid.
    ''' </summary>
    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click
        Dim Listtoadd As New List(Of String)
        Dim Sql As String = ""
        Dim feldzuweisung As Feldzuweisung_Struct
        Dim Feldzuweisungsliste As New List(Of Feldzuweisung_Struct)
        Dim lID As Long = 0
        Dim lSubShopID As Integer = 0
        Dim stemp As String
        Dim TabellenStand As Integer
        Dim ListOfUsedFieldCodes As New List(Of String)
        ListOfUsedFieldCodes.Clear()


        If MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        'alle vorhandenen DATENSÄTZE löschen, die nicht zuordenbar sind (vor allem die neuen)
        Sql = "Delete from Feldzuweisungen where ("
        For TabellenStand = 0 To ComboSubShop.Items.Count - 1
            lSubShopID = CInt(Val(ComboSubShop.Items(TabellenStand).ToString))
            Sql &= " Feldzuweisungen.subshop <> " & lSubShopID.ToString & " AND"
        Next TabellenStand
        If Sql.EndsWith("AND") Then
            Sql = Strings.Left(Sql, Sql.Length - 3)
            Sql &= " ) AND (Zieltabelle = 's_core_translations' and Quelltabelle='ARTIKELKATEGORIEN');"
            stemp = ""
            FBExecuteSQLNonQuery(Sql, Nothing, stemp)
        End If

        'Feldbeschreibungen der Kategorieübersetzung:
        Feldzuweisungsliste.Clear()

        ' The same structure variable is reused for each entry; being a value type, each Add
        ' stores a separate copy.
        feldzuweisung.Feldname = "metatitle"
        feldzuweisung.Feldbeschreibung = "Meta Titel "
        feldzuweisung.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
        feldzuweisung.Vorgabebez = "SEO Meta Titel - könnte ein Selektionsfeld der Kategorie sein - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
        Feldzuweisungsliste.Add(feldzuweisung)

        feldzuweisung.Feldname = "description"
        feldzuweisung.Feldbeschreibung = "Kategorie Bezeichnung"
        feldzuweisung.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
        feldzuweisung.Vorgabebez = "Die Kategoriebezeichnung - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
        Feldzuweisungsliste.Add(feldzuweisung)

        feldzuweisung.Feldname = "metadescription"
        feldzuweisung.Feldbeschreibung = "Meta Beschreibung"
        feldzuweisung.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
        feldzuweisung.Vorgabebez = "SEO Meta Beschreibung - könnte ein Selektionsfeld der Kategorie sein - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
        Feldzuweisungsliste.Add(feldzuweisung)

        feldzuweisung.Feldname = "metakeywords"
        feldzuweisung.Feldbeschreibung = "Meta Keywords"
        feldzuweisung.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
        feldzuweisung.Vorgabebez = "SEO Meta Keywords - könnte ein Selektionsfeld der Kategorie sein - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
        Feldzuweisungsliste.Add(feldzuweisung)

        feldzuweisung.Feldname = "cmsheadline"
        feldzuweisung.Feldbeschreibung = "Überschrift"
        feldzuweisung.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
        feldzuweisung.Vorgabebez = "Überschrift der Kategorieübersetzung - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
        Feldzuweisungsliste.Add(feldzuweisung)

        feldzuweisung.Feldname = "cmstext"
        feldzuweisung.Feldbeschreibung = "Kategorietext"
        feldzuweisung.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
        feldzuweisung.Vorgabebez = "Kategorietext der Kategorieübersetzung - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen - kann auch RTF --> HTML Code sein"
        Feldzuweisungsliste.Add(feldzuweisung)

        feldzuweisung.Feldname = "external"
        feldzuweisung.Feldbeschreibung = "auf extern verlinken"
        feldzuweisung.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
        feldzuweisung.Vorgabebez = "Link auf externe Seite - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen - kann auch RTF --> HTML Code sein"
        Feldzuweisungsliste.Add(feldzuweisung)

        feldzuweisung.Feldname = "externalTarget"
        feldzuweisung.Feldbeschreibung = "ext. Zielart"
        feldzuweisung.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
        feldzuweisung.Vorgabebez = "kann sein: ''_parent'' oder ''_blank'' - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen - kann auch RTF --> HTML Code sein"
        Feldzuweisungsliste.Add(feldzuweisung)

        'Nun alle Felder nur Feldname vorladen, ohne Type(können ja verschiedene haben)
        Sql = "Select column_name,help_text from s_attribute_configuration where s_attribute_configuration.table_name='s_categories_attributes' and s_attribute_configuration.translatable=1;"
        MySQLFillDataset("s_attribute_configuration", 543, "", Sql, "")
        For Each DRow As DataRow In MySQLDataset.Tables("s_attribute_configuration").Rows
            feldzuweisung.Feldname = ("__attribute_" & DRow("column_name").ToString)
            feldzuweisung.Feldbeschreibung = "Attributfeld " & StringNOTDBNull(DRow("help_text"), "")
            feldzuweisung.Vorgabe = ""
            feldzuweisung.Vorgabebez = "Attributfeld - Werte, die nicht benötigt werden auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
            Feldzuweisungsliste.Add(feldzuweisung)

            'testfeld in ein UsedFieldCodes Liste einfügen
            Try
                ListOfUsedFieldCodes.Add("__attribute_" & DRow("column_name").ToString.ToLower)
            Catch ex As Exception

            End Try
        Next

        For TabellenStand = 0 To ComboSubShop.Items.Count - 1
            lSubShopID = CInt(Val(ComboSubShop.Items(TabellenStand).ToString))
            'Alle Feldzuweisungen aktualisieren
            For Each feldzuweisung In Feldzuweisungsliste
                ' For Each hands out copies of the structures, so the doubled quotes do not go
                ' back into the list, and the next subshop starts again from the plain text.
                feldzuweisung.Feldname = Replacestr(feldzuweisung.Feldname, "'", "''")
                feldzuweisung.Feldbeschreibung = Replacestr(feldzuweisung.Feldbeschreibung, "'", "''")
                Sql = "Select ID from Feldzuweisungen where Feldzuweisungen.Feldname='" & feldzuweisung.Feldname & "'"
                Sql &= " AND Feldzuweisungen.Quelltabelle='ARTIKELKATEGORIEN' AND Feldzuweisungen.Zieltabelle='s_core_translations' "
                Sql &= " AND Feldzuweisungen.SUBSHOP = " & lSubShopID.ToString & ";"

                ' An ID of 0 is treated as no existing row for this field and subshop, which leads
                ' to an insert.
                lID = FBGetIDVALUE(Sql, Nothing)
                feldzuweisung.Vorgabebez = Replacestr(feldzuweisung.Vorgabebez, "'", "''")
                ' An insert creates the row with type STRING and direction UP. An update changes
                ' only Vorgabe and Vorgabebez, so an existing assignment and its flags stay as
                ' they are.
                If lID = 0 Then 'Insert
                    Sql = "Insert into Feldzuweisungen (Feldname,Feldtyp,Feldbeschreibung,Quelltabelle,Zieltabelle,Vorgabe,Vorgabebez,UPORDOWN,Subshop) values ("
                    Sql &= "'" & feldzuweisung.Feldname & "',"
                    Sql &= "'STRING',"
                    Sql &= "'" & feldzuweisung.Feldbeschreibung & "',"
                    Sql &= "'ARTIKELKATEGORIEN','s_core_translations',"
                    Sql &= "'" & feldzuweisung.Vorgabe & "',"
                    Sql &= "'" & feldzuweisung.Vorgabebez & "',"
                    Sql &= "'UP',"
                    Sql &= lSubShopID.ToString & ");"
                Else 'Update
                    Sql = "Update Feldzuweisungen set Vorgabe='" & feldzuweisung.Vorgabe & "',"
                    Sql &= " Vorgabebez='" & feldzuweisung.Vorgabebez & "' where"
                    Sql &= " Feldzuweisungen.ID = " & lID.ToString & ";"
                End If
                stemp = ""
                FBExecuteSQLNonQuery(Sql, Nothing, stemp)
            Next

            ' The visibility pass reads every row with this target table, across all subshops, and
            ' runs once per subshop. A name containing "__attribute" or starting with "attr" is
            ' shown only if its lower-case form is in ListOfUsedFieldCodes; for example
            ' "__attribute_Attr1" matches the list entry "__attribute_attr1".
            If SWVersionInteger >= 5200 Then ' nicht verwendete Attributfelder ausblenden
                Sql = "Select ID,Feldname from Feldzuweisungen where Feldzuweisungen.Zieltabelle='s_core_translations'; "
                FBFillDataset("Feldzuweisungen", 120, "", Sql, "", Nothing, Nothing)

                For Each DRow As DataRow In FBDataset.Tables("Feldzuweisungen").Rows
                    If StringNOTDBNull(DRow("Feldname"), "").ToLower.Contains("__attribute") Or StringNOTDBNull(DRow("Feldname"), "").ToLower.StartsWith("attr") Then 'Attributfelder
                        If Not ListOfUsedFieldCodes.Contains(StringNOTDBNull(DRow("Feldname"), "").ToLower) Then
                            ' das Feld ausblenden:
                            Sql = "update Feldzuweisungen set invisible=1 where ID=" & DRow("ID").ToString & ";"
                            stemp = ""
                            FBExecuteSQLNonQuery(Sql, Nothing, stemp)
                        Else ' das feld auf visible schalten
                            Sql = "update Feldzuweisungen set invisible=0 where ID=" & DRow("ID").ToString & ";"
                            stemp = ""
                            FBExecuteSQLNonQuery(Sql, Nothing, stemp)
                        End If
                    End If
                Next
            End If
        Next
        'Daten neu laden und wieder anzeigen
        'Last Tabellenstand, Datenstände anpassen:
        FBSetProgrammParameter("FELDLISTEVERSION_KAT_UPTRANS", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)


        DGVFuellen()


        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The button text chooses the stored default layout: "2 ZEILEN" loads VORGABE2, any other text
    ''' except "LAYOUT" loads VORGABE1, and "LAYOUT" does nothing.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim DBFeldname As String
        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "LAYOUT" Then Exit Sub
        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
            Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
        Else
            Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
        End If
        If MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
            DBFeldname = CStr(FBGetProgrammParameter("LAYOUT_KATEGORIE_UPLOAD_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        Else
            DBFeldname = CStr(FBGetProgrammParameter("LAYOUT_KATEGORIE_UPLOAD_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        End If
        LightGrid_LoadColumnLayoutOrder(DGVFelder, DBFeldname)
    End Sub

    ''' <summary>
    ''' Attached in Shown, so changing the button text has the same effect as a click.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()
    End Sub

    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>
    ''' A new subshop reloads the grid. The controls still hold the earlier row until the next row
    ''' load saves it under its own ID.
    ''' </summary>
    Private Sub ComboSubshop_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ComboSubShop.SelectedIndexChanged
        DGVFuellen()
    End Sub

    ''' <summary>
    ''' Saves the loaded row, then loads each grid row with LupenFeldercheck True, so no save, lock
    ''' check or recolouring runs per row. Rows whose preview turns LightPink are collected.
    ''' LUPENCHECK_KAT_UPTRANS gets 5027 when none are found and 1000 otherwise.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim LMyfields As New List(Of String)
        Dim Zeilencount As Integer
        Dim Zeilenindex As Integer
        LMyfields.Clear()
        If ComboBPVorschauDemoKatNr.BackColor = Color.LightPink Then
            MessageBox.Show("Keine gültige Artikelkategorie ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        FeldzuweisungSpeichern()
        LupenFeldercheck = True 'check der Layouts ausschalten
        ' With an empty grid this is -1, the loop does not run and the result is reported as free
        ' of errors.
        Zeilencount = DGVFelder.Rows.Count - 1
        For Zeilenindex = 0 To Zeilencount
            DGVFelder.ScrollToRow(Zeilenindex) 'Absolut notwendig die Row zu updaten
            DGVFelder.Rows(Zeilenindex).Cells(1).Selected = True 'Absolut notwendig die Row zu updaten, dass die Anzeige aktualisiert ist.
            'die Zelle formatieren.
            Try
                DGVFelder_CellClick(DGVFelder, New LightGrid.CellClickEventArgs(DGVFelder.Rows(Zeilenindex).Cells(1)))
            Catch ex As Exception
            End Try
            DGVFelder.Refresh()
            ' Depends on Feldzuweisung_Textchange having coloured the preview for the row just
            ' loaded; each field name is listed once.
            If lblVorschau.Style.BackColor = Color.LightPink Then
                'Feldnamen hinzufügen:
                If Not LMyfields.Contains(lblFeldname.Text) Then LMyfields.Add(lblFeldname.Text)
            End If

        Next
        LupenFeldercheck = False
        Cursor.Current = Cursors.Default
        If LMyfields.Count = 0 Then
            Meldung = "Alle Felder konnten zugewiesen werden."
            FBSetProgrammParameter("LUPENCHECK_KAT_UPTRANS", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)
        Else
            LMyfields.Sort()
            Meldung = "Folgende Felder enthalten Fehler:" & vbNewLine
            For Each stemp As String In LMyfields
                Meldung &= stemp & vbNewLine
            Next
            FBSetProgrammParameter("LUPENCHECK_KAT_UPTRANS", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing)
        End If
        MessageBox.Show(Meldung)
    End Sub

    ''' <summary>
    ''' Mouse scrolling also loads a row into the editor; a negative index means there is no row to
    ''' load.
    ''' </summary>
    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim i As Integer = PureLightGridMouseScroll(e, DGVFelder)
        If i >= 0 Then
            Try
                DGVFelder_CellClick(DGVFelder, New LightGrid.CellClickEventArgs(DGVFelder.Rows(i).Cells(1)))
            Catch ex As Exception
            End Try

            DGVFelder.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Focus loss of any of the four check boxes saves the loaded row; during a row load these
    ''' handlers, except the font one, are detached.
    ''' </summary>
    Private Sub Chkinaktiv_LostFocus(sender As Object, e As EventArgs) Handles chkinaktiv.LostFocus
        FeldzuweisungSpeichern()
    End Sub

    Private Sub ChkHTML_LostFocus(sender As Object, e As EventArgs) Handles chkHTML.LostFocus
        FeldzuweisungSpeichern()
    End Sub

    Private Sub ChkFeldNoUpdate_LostFocus(sender As Object, e As EventArgs) Handles chkFeldNoUpdate.LostFocus
        FeldzuweisungSpeichern()
    End Sub

    Private Sub ChkHTML_Schriftart_LostFocus(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.LostFocus
        FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' The timer is stopped first so the lookup runs once per pause in typing.
    ''' </summary>
    Private Sub Timer_BPVorschauDemoKatNr_Tick(sender As Object, e As EventArgs) Handles Timer_BPVorschauDemoKatNr.Tick
        Timer_BPVorschauDemoKatNr.Stop()
        ComboBPVorschauDemoKatNr_Textchange()
    End Sub

    ''' <summary>
    ''' Takes the number before " - " (for example "100 - Schuhe" gives "100"), or the whole trimmed
    ''' text if there is no separator, and seeks it through the Nr index. If it is not found, the
    ''' combo turns LightPink, which blocks the preview and the error check.
    ''' </summary>
    Public Sub ComboBPVorschauDemoKatNr_Textchange()
        Dim BPVorschauDemoKatNr As String = ""
        BPVorschauDemoKatNr = ComboBPVorschauDemoKatNr.Text
        'Innenteil abtrennen:
        If InStr(BPVorschauDemoKatNr, " - ") > 0 Then
            BPVorschauDemoKatNr = Strings.Left(BPVorschauDemoKatNr, InStr(BPVorschauDemoKatNr, " - ") - 1).Trim
        End If
        BPVorschauDemoKatNr = Trim(BPVorschauDemoKatNr)
        If BPArtikelkategorien.IsRanged Then BPArtikelkategorien.CancelRange()
        BPArtikelkategorien.First()
        BPArtikelkategorien.Indices("Nr").Select()
        BPArtikelkategorien.SetKey()
        BPArtikelkategorien.Fields("Nr").AsString = BPVorschauDemoKatNr
        If Not BPArtikelkategorien.GotoKey() Then
            lblVorschau.Text = "<DIE DEMOKATEGORIE KANN NICHT GEFUNDEN WERDEN BITTE GÜLTIGE KATEGORIENUMMER EINTRAGEN>"
            Protokoll.WriteErrorEntry("DemoArtikelkategorie: *" & BPVorschauDemoKatNr & "* kann nicht gefunden werden.")
            ComboBPVorschauDemoKatNr.BackColor = Color.LightPink
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        Else
            lblVorschau.Text = ""
            Protokoll.WriteEntry("------------ Demo Artikelkategorienummer: " & BPVorschauDemoKatNr & " ------------", 999)
            ' The category's values are loaded for evaluation between the two
            ' Formular_Felddarstellung calls.
            Formular_Felddarstellung(False)
            LL_GetVariables_From_BP("ARTIKELKATEGORIEN", "ARTIKELKATEGORIEN", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)

            Formular_Felddarstellung(True)
            ComboBPVorschauDemoKatNr.BackColor = Color.LightGreen
            cmdLL_FX.Enabled = True
            ' The preview is computed again with the values of the new category.
            Feldzuweisung_Textchange()
        End If
    End Sub

    ''' <summary>
    ''' Colours again each time a different field is loaded, except during the error check.
    ''' </summary>
    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        'Änderung der einfaerbung der Feldnamen nur bei Zelle ändern
        If LupenFeldercheck = False Then LightGrid_Unterschiede_einfaerben(
            DGVFelder, CInt(HashSpaltenindex("FELDZUWEISUNG")), CInt(HashSpaltenindex("VORGABE")), False)
    End Sub

    ''' <summary>
    ''' Escape closes the default-value panel only while it is visible.
    ''' </summary>
    Private Sub FrmEinstSyncKategorienUploadTranslate_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible Then Formular_cmdVorgabeClose_Click(Me, Nothing)
    End Sub
End Class
