''' <summary>
''' Edits, one subshop at a time, the Feldzuweisungen rows that map the source table ARTIKEL to the
''' target s_core_translations in direction UP. Shown reads the non-default shops into ComboSubShop
''' and loads a demo article. It then fills the grid through DGVFuellen. Clicking a row copies its
''' cells into labels, checkboxes and txtFeldzuweisung, and each text change makes
''' Feldzuweisung_Textchange evaluate the expression against the demo article's variables and colour
''' the preview. FeldzuweisungSpeichern writes the row held in lblID on row change, checkbox focus
''' loss and closing, except while the shared flag LupenFeldercheck is set during the check-all
''' loop.
''' </summary>
Public Class FrmEinstSyncArtikUploadTranslate
    ''' <summary>
    ''' Maps upper-case column names such as "FELDZUWEISUNG" or "PFLICHT" to grid column indices.
    ''' DGVFuellen rebuilds it, and every cell read in DGVTabellenfelderClick and the colouring
    ''' calls go through it, so it must be filled before any row is loaded.
    ''' </summary>
    Private HashSpaltenindex As New Hashtable
    ''' <summary>
    ''' One field definition for the field list refresh: target name, description, default
    ''' expression and hint text. As a structure it is copied on each Add, so the single variable
    ''' Feld can be refilled for the next entry without changing entries already in the list.
    ''' </summary>
    Private Structure Feldzuweisung_Struct
        Dim Feldname As String
        Dim Feldbeschreibung As String
        Dim Vorgabe As String
        Dim Vorgabebez As String
    End Structure

    ''' <summary>
    ''' True only while CmdCheckAllForErrors_Click walks the rows. While it is set,
    ''' DGVTabellenfelderClick neither saves the previous row nor calls Formular_CheckGesperrt, and
    ''' LblFeldname_TextChanged skips the recolouring.
    ''' </summary>
    Private LupenFeldercheck As Boolean = False
    ''' <summary>
    ''' When False, Shown hides the two HTML checkboxes by shrinking them to zero size rather than
    ''' through Visible.
    ''' </summary>
    Private HTML_Uebertragen_Anzeigen As Boolean = True

    ''' <summary>
    ''' Saves only when subshops exist, because with none every input is disabled and no row can
    ''' have been loaded. The layout string and demo article text are read back by Shown on the next
    ''' opening, and then the row in the controls is written.
    ''' </summary>
    Private Sub FrmEinstSyncArtikUploadTranslate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If ComboSubShop.Items.Count <> 0 Then
            LupenFeldercheck = False
            ' The column order is captured from the grid as a string and stored under the same
            ' parameter that Shown reads before it applies the layout.
            Dim ColumnLayoutOrder As String = LightGrid_SaveColumnLayoutOrder(DGVFelder)

            FBSetProgrammParameter("LAYOUT_ARTIKELTRANSLATE_UPLOAD", FBProgramParameterType.STRING, ColumnLayoutOrder, "APPPARAMETER", Nothing)
            ' Stores the whole combo text, for example "100 - Schraube".
            ' ComboBPVorschauDemoNr_Textchange cuts it at " - ", so both this form and a bare
            ' article number work when restored.
            FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, ComboBPVorschauDemoArtikNr.Text, "APPPARAMETER", Nothing)
            ' Returns at once when lblID holds no number, since Val("") and Val("ID") both give 0.
            ' Closing without a loaded row therefore writes nothing.
            FeldzuweisungSpeichern()
        End If
    End Sub

    ''' <summary>
    ''' Fills the demo combo with at most the first ten articles in "Nr" index order, each as "ArtNr
    ''' - Suchbeg". Load runs before Shown, so these items exist when Shown restores or selects the
    ''' demo article.
    ''' </summary>
    Private Sub FrmEinstSyncArtikelUploadTranslate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim TT_Felder As Integer = 0
        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Upoad Translate wurde aufgerufen", 999)
        ComboBPVorschauDemoArtikNr.Items.Clear()

        ' A range left on the shared cursor would limit the walk. Cancelling it and selecting "Nr"
        ' before First makes the list start at the lowest article number of the whole table.
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        ' Stops at the end of the table or after ten entries. With no articles the combo stays
        ' empty, and the later SelectedIndex = 0 in Shown throws inside its Try.
        While BPArtikel.Eof = False And TT_Felder < 10
            Dim Eintrag As String = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & StringNOTDBNull(BPArtikel.Fields("Suchbeg").Text, "")
            ComboBPVorschauDemoArtikNr.Items.Add(Eintrag)
            TT_Felder = TT_Felder + 1
            BPArtikel.Next()
        End While
    End Sub

    ''' <summary>
    ''' The order of steps matters here. The saved layout is read first, but it is applied only
    ''' after DGVFuellen has created the columns. The demo article is restored with its TextChanged
    ''' handler detached, so it is loaded once and explicitly after the grid exists. The handlers
    ''' and the first-row selection come last.
    ''' </summary>
    Private Sub FrmEinstSyncArtikUploadTranslate_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim Sql As String
        Dim vorschauartnr As String = ""
        Dim ColumnLayoutOrder As String = ""

        ' Read here but applied only after DGVFuellen, because loading a layout needs the grid
        ' columns in place.
        ColumnLayoutOrder = FBGetProgrammParameter("LAYOUT_ARTIKELTRANSLATE_UPLOAD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)


        GetAlleFormularControls(Me)
        LupenFeldercheck = False
        Formular_DontShowIDEInformation(Me)

        ComboSubShop.Enabled = True
        ' Shops whose DEFAULT column is 1 are left out, so the combo lists only the other shops as
        ' "ID - name".
        Sql = "Select id,active,name from s_core_shops where s_core_shops.DEFAULT <>1;"
        Dim ShopLeseFehler As String = Nothing
        ' A failed query sets ShopLeseFehler. That value later decides whether the two parameters
        ' are written or the read error is shown. If the table is missing afterwards, the loop
        ' below throws inside its Try and the combo stays empty.
        If Not MySQLFillDataset("scoreshops", 330, "", Sql, "") Then ShopLeseFehler = "die Abfrage ist fehlgeschlagen (siehe Protokoll)"
        Try
            For Each row As DataRow In MySQLDataset.Tables("scoreshops").Rows
                ' Each item starts with the numeric shop ID, so Val(ComboSubShop.Text) elsewhere
                ' recovers it: "3 - English" gives 3.
                ComboSubShop.Items.Add(IntegerNotDBNull(row("ID"), 0).ToString & " - " & StringNOTDBNull(row("name"), "").ToString)
            Next
        Catch ex As Exception

        End Try

        ' Copying needs a target other than the current subshop, so the button appears only with
        ' at least two entries.
        If ComboSubShop.Items.Count > 1 Then
            cmdKopieren.Visible = True
        Else
            cmdKopieren.Visible = False
        End If
        ' With no subshops every input is disabled. If the shop query succeeded, both parameters
        ' are still written with the same values a field list refresh and a clean check-all write.
        If ComboSubShop.Items.Count = 0 Then
            Meldung = "Die verwendeten SubShops müssen im Backend unter Grundeinstellungen --> Shopeinstellungen --> Shops erst hinterlegt werden!"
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
            ComboBPVorschauDemoArtikNr.Enabled = False
            If IsNothing(ShopLeseFehler) Then
                FBSetProgrammParameter("FELDLISTEVERSION_ART_UPTRANS", FBProgramParameterType.INTEGER, mdlShopwareRest.SWVersionInteger, "APPPARAMETER", Nothing)
                FBSetProgrammParameter("LUPENCHECK_ART_UPTRANS", FBProgramParameterType.INTEGER, 5000 + 20 + 7, "APPPARAMETER", Nothing)
            Else
                Meldung = "Die Shops konnten nicht gelesen werden: " & ShopLeseFehler
            End If
            MessageBox.Show(Meldung)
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
            ComboBPVorschauDemoArtikNr.Enabled = True
            ' Selects the first subshop. DGVFuellen reads the subshop ID from this combo's text,
            ' so this choice decides which rows the grid loads below.
            ComboSubShop.SelectedIndex = 0

            If BPArtikel.IsRanged Then BPArtikel.CancelRange()
            BPArtikel.Indices("Nr").Select()
            BPArtikel.First()
            ' An empty article table only produces a hint here. The form carries on, and the demo
            ' lookup later fails and marks the preview pink.
            If BPArtikel.RecordCount = 0 Then
                Try
                    If BPArtikel.RecordCount = 0 Then
                        MessageBox.Show("Bitte legen Sie im büro+ einen Artikel an - nur so können Sie die Funktionsweise richtig erkennen.")
                    End If
                Catch ex As Exception

                End Try
            End If

            ' Without detaching, restoring the saved text would start the one-second timer and
            ' load the article a second time. The handler is attached again after the grid has
            ' been built.
            RemoveHandler ComboBPVorschauDemoArtikNr.TextChanged, AddressOf ComboBPVorschauDemoArtikNr_TextChanged
            ' Nothing or DBNull becomes "", so on a first run with no saved value the first combo
            ' item is used instead.
            vorschauartnr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
            Try
                If vorschauartnr <> "" Then
                    ComboBPVorschauDemoArtikNr.Text = vorschauartnr
                Else
                    ' Throws when Load found no articles. The Try keeps Shown running with an
                    ' empty demo selection.
                    ComboBPVorschauDemoArtikNr.SelectedIndex = 0
                End If
            Catch ex As Exception

            End Try

            ' Must come before any HashSpaltenindex lookup, because DGVFuellen replaces the column
            ' map that the colouring and the row loading use.
            DGVFuellen()
            LightGrid_LoadColumnLayoutOrder(DGVFelder, ColumnLayoutOrder)
            Formular_CheckGesperrt()

            ' Compares each row's FELDZUWEISUNG cell with its VORGABE cell. The last argument is
            ' True here and False in the call that LblFeldname_TextChanged makes.
            LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex.Item("FELDZUWEISUNG"), HashSpaltenindex.Item("VORGABE"), True)
            ' From here on, any change of this button's text acts as a click. The click handler
            ' loads the 1-row or 2-row default layout named by the new text.
            AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged
            If HTML_Uebertragen_Anzeigen = False Then
                chkHTML.Size = New Size(0, 0)
                chkHTML_Schriftart.Size = New Size(0, 0)
            End If

            AddHandler ComboBPVorschauDemoArtikNr.TextChanged, AddressOf ComboBPVorschauDemoArtikNr_TextChanged
            ' Loads the demo article's variables and ends in Feldzuweisung_Textchange. While lblID
            ' is still empty or "ID", that call only reports that no target field is selected.
            ComboBPVorschauDemoNr_Textchange()

            ' When Formular_DGVShowFirstRow returns True, the preview is computed again for the
            ' row it has shown.
            If Formular_DGVShowFirstRow(HashSpaltenindex) = True Then
                Feldzuweisung_Textchange()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Connects the accept and close buttons of the default-value panel to the shared Formular_
    ''' handlers, then opens the panel through Formular_VorgabeClick.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click
        Formular_VorgabeClick(Me)
    End Sub
    ''' <summary>
    ''' Loads the visible UP rows from ARTIKEL to s_core_translations for the selected subshop,
    ''' ordered by field name, into the dataset table FELDZUWEISUNGEN and binds the grid to it.
    ''' FeldzuweisungSpeichern later edits rows of that same table, so the grid shows saved values
    ''' without a reload.
    ''' </summary>
    Public Sub DGVFuellen()
        Dim sql As String
        ' Val reads the leading number of the combo text, so "3 - English" becomes "3". With empty
        ' text Val gives 0 and the query asks for SubShop = 0.
        Dim Subshop As String = Val(ComboSubShop.Text).ToString.Trim
        ' Cleared first and then replaced by the map that Formular_DGVFuellen returns once the
        ' dataset has been filled.
        HashSpaltenindex.Clear()

        sql = "Select * from Feldzuweisungen where "
        sql = sql & " (Zieltabelle='s_core_translations' AND Quelltabelle='ARTIKEL') AND "
        sql = sql & " UPORDOWN='UP' "
        sql = sql & " and invisible=0 "
        sql = sql & " and SubShop = " & Subshop.ToString()
        sql = sql & " order by feldname;"
        FBFillDataset("FELDZUWEISUNGEN", 90, "", sql, "", Nothing, Nothing)

        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")
        DGVFelder.DataSource = FBDataset.Tables.Item("FELDZUWEISUNGEN")
    End Sub

    ''' <summary>
    ''' Clicks with a negative row index, such as on headers, are ignored. Any real row is loaded
    ''' into the edit controls.
    ''' </summary>
    Private Sub DGVFelder_CellClick(ByVal source As Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        'es wurde eine tabellenzeile angeklickt
        If e.Cell.Row.Index >= 0 Then
            DGVTabellenfelderClick(e)
        End If
    End Sub
    ''' <summary>
    ''' Opens the expression editor through cmdLL_FX, unless the loaded row's GESPERRT value has set
    ''' chkGesperrt.
    ''' </summary>
    Private Sub DGVFelder_CellDoubleClick(ByVal source As Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        If chkGesperrt.Checked Then
            MessageBox.Show("Gesperrt!")
        Else
            cmdLL_FX.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Keyboard or programmatic row changes take the same path as a mouse click by wrapping the
    ''' selected cell in click arguments. Any exception is caught so a failed load does not break
    ''' navigation.
    ''' </summary>
    Private Sub DGVFelder_RowSelected(ByVal sender As Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Try
            DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads one grid row into the edit controls. First the row still named in lblID is saved,
    ''' because its values are about to be overwritten. Then every cell is copied through
    ''' HashSpaltenindex, and the title and the empty-assignment colours are set. The checkbox
    ''' handlers are detached while this runs and attached again at the end.
    ''' </summary>
    Public Sub DGVTabellenfelderClick(Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)
        Dim ix(2) As String
        Dim DgvZeileUeberTabellenfeld As Boolean = True
        Dim Titel As String = ""
        Dim feldlaenge As Integer = 0

        ' lblID still holds the previous row here. An empty value or the "ID" placeholder means
        ' nothing was loaded yet, so nothing is saved.
        If LupenFeldercheck = False Then
            If lblID.Text <> "" And lblID.Text <> "ID" Then
                FeldzuweisungSpeichern()
            End If
        End If

        ' The LostFocus handlers each save, and chkHTML's CheckedChanged computes the preview.
        ' Setting the Checked values below would otherwise run them with a mix of old and new row
        ' values.
        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' Read again in Feldzuweisung_Textchange to turn an empty preview into the mandatory-field
        ' error.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("PFLICHT")).Text, False)
        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("POSSIBLEVALUES")).Text, "")
        lblFeldname.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDNAME")).Text, "")
        ' lblID is set before txtFeldzuweisung. The preview triggered by the text change, and any
        ' later save, therefore address the new row.
        lblID.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("ID")).Text, "")
        lblZielTabelle.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("ZIELTABELLE")).Text, "")

        lblFeldbeschreibung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDBESCHREIBUNG")).Text, "")
        chkFeldNoUpdate.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDNOUPDATE")).Text, False)
        chkHTML.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("HTML")).Text, False)
        chkHTML_Schriftart.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("HTML_SCHRIFTART")).Text, False)
        chkinaktiv.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("INAKTIV")).Text, False)
        lblFeldTyp.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDTYP")).Text, "")
        txtVorgabe.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("VORGABE")).Text, "")

        chkGesperrt.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("GESPERRT")).Text, False)
        ' Setting the text raises TextChanged and re-evaluates the preview. ID, name, type,
        ' possible values and HTML flags are therefore set first. The event does not fire when the
        ' new text equals the old one, so the preview is then re-evaluated by a direct call.
        If txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDZUWEISUNG")).Text, "") Then Feldzuweisung_Textchange()
        txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDZUWEISUNG")).Text, "")
        ' Used only for the title. A length of 0 or an unreadable one leaves out the bracket.
        feldlaenge = IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDLAENGE")).Text, 0)

        ' Example: name txtArtikel, type STRING, length 40 and description "Artikel Bezeichnung
        ' kurz" give "txtArtikel - STRING(40) : Artikel Bezeichnung kurz".
        Titel = lblFeldname.Text & " - " & lblFeldTyp.Text
        If feldlaenge > 0 Then
            Titel = Titel & "(" & feldlaenge.ToString & ")"
        End If
        Titel = Titel & " : " & lblFeldbeschreibung.Text
        If chkGesperrt.Checked = True Then
            Titel = Titel & " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"
        End If

        ' Deals only with an empty assignment: mandatory gives a pink error, optional a blank
        ' green preview. A non-empty assignment keeps what Feldzuweisung_Textchange produced.
        Select Case Feldzuweisung_Ist_Pflichtfeld
            Case True
                If txtFeldzuweisung.Text.Trim = "" Then
                    lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
                    lblVorschau.Style.BackColor = Color.LightPink
                End If
            Case False
                If txtFeldzuweisung.Text.Trim = "" Then
                    lblVorschau.Text = ""
                    lblVorschau.Style.BackColor = Color.LightGreen
                End If
        End Select

        ' The same text goes into both the status row and the grid header.
        DGVFelder.StatusRowText = Titel
        DGVFelder.HeaderText = Titel

        ' Skipped during the check-all loop, as is the save at the start of this method.
        If LupenFeldercheck = False Then
            Formular_CheckGesperrt()
        End If

        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' Lets the assignment box accept dropped data again after every row load.
        txtFeldzuweisung.AllowDrop = True
    End Sub
    ''' <summary>
    ''' Writes the editable values of the row in lblID with a parameterised UPDATE: the assignment
    ''' text and four flags. The flags are stored as the text "True" or "False". After a successful
    ''' write, the same values go into the matching row of the FELDZUWEISUNGEN DataTable, so the
    ''' grid shows them without a reload.
    ''' </summary>
    Public Sub FeldzuweisungSpeichern()
        ' Val of "", "ID" or "0" is 0, so this guard also keeps CInt below from throwing on
        ' placeholder text.
        If Val(lblID.Text) = 0 Then Exit Sub

        Dim Fb As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim sql As String
        Dim Datensatz As DataRow

        sql = "Update Feldzuweisungen set "
        sql = sql & " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
        sql = sql & " where id=@id;"

        Fb = New FirebirdSql.Data.FirebirdClient.FbCommand(sql)
        Fb.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)
        Fb.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)
        Fb.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)
        Fb.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)
        Fb.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)
        Fb.Parameters.AddWithValue("@ID", CInt(lblID.Text))
        ' On failure the error is logged and shown, and the in-memory row is left untouched. The
        ' grid then keeps the old value while the controls show the new one.
        If FBExecuteQueryWithParameter(Fb).Result = False Then
            Fb.Dispose()
            Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Try
            Fb.Dispose()
        Catch ex As Exception

        End Try

        ' Rows.Find needs a primary key on the table. If no row has this ID it returns Nothing,
        ' and only the database is changed.
        Datensatz = FBDataset.Tables.Item("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
        If IsNothing(Datensatz) = False Then
            Datensatz.BeginEdit()
            Datensatz("FELDZUWEISUNG") = txtFeldzuweisung.Text
            Datensatz("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString
            Datensatz("HTML") = chkHTML.Checked.ToString
            Datensatz("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString
            Datensatz("INAKTIV") = chkinaktiv.Checked.ToString
            ' CHANGETIME is set only in the in-memory row. The UPDATE statement above does not
            ' list that column.
            Datensatz("CHANGETIME") = Now
            Datensatz.EndEdit()

        End If
    End Sub
    ''' <summary>
    ''' Opens the expression editor through the shared Formular_LL_FX_Click with an empty second
    ''' argument.
    ''' </summary>
    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Formular_LL_FX_Click(Me, "")
    End Sub
    ''' <summary>
    ''' Every edit of the assignment recomputes the preview and rewrites UsedIdentifiers for the
    ''' row.
    ''' </summary>
    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Feldzuweisung_Textchange()
    End Sub
    ''' <summary>
    ''' Computes the preview and its colour for the loaded row. The colour also serves as a status
    ''' that CmdCheckAllForErrors_Click reads, where LightPink means error. The steps run in this
    ''' order: stop if the demo article or target is missing, define fields once per target, store
    ''' the identifier list, evaluate, check against the possible values, apply the mandatory rule,
    ''' and finally convert to HTML if the row asks for it.
    ''' </summary>
    Public Sub Feldzuweisung_Textchange()
        Dim Feldinhalt As String
        Dim Feldname As String
        Dim Sql As String
        Dim Fb As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim Zielfeldtyp As LL19.ListLabelFieldType
        Dim HasAddtionalFields As Boolean

        lblPlausibilitätsprüfung.Visible = False
        ' The combo's colour is the state that ComboBPVorschauDemoNr_Textchange leaves behind:
        ' pink when the article lookup failed, green after a successful load.
        If ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink Then
            lblVorschau.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"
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
            ' Past the two early exits the box and preview start from neutral colours, which the
            ' checks below may override.
            txtFeldzuweisung.BackColor = Color.LightGreen
            lblVorschau.Style.BackColor = Color.White
        End If

        Feldinhalt = txtFeldzuweisung.Text
        Feldname = lblFeldname.Text
        Zielfeldtyp = LL19.LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper)

        ' Formular_FX_LetztesZielFeld remembers the last target. LL_Define_Fields therefore runs
        ' only when the target field changes, not on every keystroke.
        If lblFeldname.Text <> Formular_FX_LetztesZielFeld Then
            Formular_FX_LetztesZielFeld = lblFeldname.Text
            mdlSCSWFlex.LL_Define_Fields(lblFeldname.Text, True)
        End If

        ' Passed to EvaluateExpression. It is True when the Fields collection holds at least one
        ' entry after the definition above.
        If LL19.LL.Fields.Count > 0 Then
            HasAddtionalFields = True
        Else
            HasAddtionalFields = False
        End If

        ' For an empty assignment the stored UsedIdentifiers is cleared, so it matches the
        ' expression. Database errors are ignored and the preview is blank.
        If Feldinhalt = "" Then
            lblVorschau.Text = ""
            Try
                Sql = "Update Feldzuweisungen set UsedIdentifiers='' where ID=@ID;"
                Fb = New FirebirdSql.Data.FirebirdClient.FbCommand(Sql)
                Fb.Parameters.AddWithValue("@ID", CInt(lblID.Text))
                If FBExecuteQueryWithParameter(Fb).Result = False Then Fb.Dispose()
                Fb.Dispose()
            Catch ex As Exception
            End Try
        Else
            Try
                Sql = "Update Feldzuweisungen set UsedIdentifiers=@UsedIdentifiers where ID=@ID;"
                Fb = New FirebirdSql.Data.FirebirdClient.FbCommand(Sql)
                ' The identifier list is derived from the expression and written on every text
                ' change, even before FeldzuweisungSpeichern has stored the expression itself.
                Fb.Parameters.AddWithValue("@UsedIdentifiers", LL19.LL_Get_UsedIdentifierslist(Feldinhalt))
                Fb.Parameters.AddWithValue("@ID", CInt(lblID.Text))
                If FBExecuteQueryWithParameter(Fb).Result = False Then Fb.Dispose()
                Fb.Dispose()

                ' "¶" in the result is turned into a line break, so multi-line values show on
                ' separate lines in the label.
                lblVorschau.Text = Replacestr(LL19.LL.EvaluateExpression(Feldinhalt, HasAddtionalFields), "¶", vbCrLf)

                If lblPossibleValues.Text.Trim <> "" Then

                    ' Case-insensitive exact match against the comma-separated list, with no
                    ' trimming. With "Piece,Box", a preview of "piece" matches. With "Piece, Box",
                    ' a preview of "Box" does not, because the list entry is " BOX".
                    If Array.IndexOf(Split(lblPossibleValues.Text.ToUpper, ","), lblVorschau.Text.ToUpper) >= 0 Then
                        lblPlausibilitätsprüfung.Visible = False

                    Else
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbNewLine & "Die möglichen Werte wären: " & vbNewLine & lblPossibleValues.Text
                        ' Placed 50 pixels above the bottom edge of the grid and aligned with the
                        ' left edge of the assignment box.
                        lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = Color.LightPink
                    End If
                Else
                    lblPlausibilitätsprüfung.Visible = False
                End If
            Catch ex As Exception
                ' The "FEHLER" prefix makes the check below colour the preview pink and return
                ' before any HTML conversion.
                lblVorschau.Text = "FEHLER:" & ex.Message
            End Try
        End If
        ' Also catches a non-empty expression whose result is only blanks, because the preview is
        ' trimmed before the test.
        If Feldzuweisung_Ist_Pflichtfeld = True And Trim(lblVorschau.Text) = "" Then lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        ' Green is set only when the plausibility label is hidden. Otherwise the pink set by the
        ' possible-values check stays.
        If lblVorschau.Text.StartsWith("FEHLER") Then
            lblVorschau.Style.BackColor = Color.LightPink
            Exit Sub
        Else
            If lblPlausibilitätsprüfung.Visible = False Then
                lblVorschau.Style.BackColor = Color.LightGreen
            End If
        End If

        ' Runs after the colour is fixed, so the label shows the converted text. "TRUE" or "FALSE"
        ' passes on the state of chkHTML_Schriftart.
        If chkHTML.Checked = True Then
            If chkHTML_Schriftart.Checked = True Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "TRUE")
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "FALSE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each text change restarts a one-second timer, so the article is loaded only after typing has
    ''' paused. The handler is attached in Shown instead of through Handles, so restoring the saved
    ''' text does not start it.
    ''' </summary>
    Private Sub ComboBPVorschauDemoArtikNr_TextChanged(sender As Object, e As EventArgs)
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub
    ''' <summary>
    ''' The HTML conversion at the end of the preview depends on this box, so the preview is
    ''' computed again.
    ''' </summary>
    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub
    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Computes the preview at once with the variables already loaded. Loading the newly chosen
    ''' article is left to ComboBPVorschauDemoNr_Textchange.
    ''' </summary>
    Private Sub ComboBPVorschauDemoArtikNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoArtikNr.SelectedIndexChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' After confirmation, rebuilds the field list for every subshop in the combo. Rows of subshops
    ''' no longer listed are deleted. A list of definitions is built according to SWVersionInteger,
    ''' and each is inserted or has its default updated. From 5200 upwards, attribute rows are shown
    ''' or hidden. The version is stored and the grid reloaded.
    ''' </summary>
    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click
        Dim feldHashagg As New List(Of String)
        Dim Sql As String = ""
        Dim Feld As Feldzuweisung_Struct
        Dim Felddaten As New List(Of Feldzuweisung_Struct)
        Dim Value As Long = 0
        Dim SubshopNr As Integer = 0
        Dim SubshopCount As Integer = 0
        Dim FeldCount As Integer = 0
        Dim ii As Integer = 0
        Dim Datensatz As DataRow
        Dim vatList As New List(Of String)

        If MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        vatList.Clear()

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' With subshops 2 and 3 the statement becomes "Delete ... where ( subshop <> 2 AND subshop
        ' <> 3 ) AND (Zieltabelle = ... )". Cutting the last three characters removes the trailing
        ' "AND". With an empty combo no "AND" is added and nothing is deleted.
        Sql = "Delete from Feldzuweisungen where ("
        For SubshopCount = 0 To ComboSubShop.Items.Count - 1
            SubshopNr = Val(ComboSubShop.Items.Item(SubshopCount).ToString)
            Sql = Sql & " Feldzuweisungen.subshop <> " & SubshopNr.ToString & " AND"
        Next
        If Sql.EndsWith("AND") Then
            Sql = Strings.Left(Sql, Sql.Length - 3)
            Sql = Sql & " ) AND (Zieltabelle = 's_core_translations' and Quelltabelle='ARTIKEL');"
            FBExecuteSQLNonQuery(Sql, Nothing, "")
        End If
        ' Adds 20 entries, SCSW_VARAUSPRAEGUNG1..10 and SCSW_VARVARIANTE1..10. Their defaults take
        ' the first "|" part of ARTIKEL_MANDANT_ARTAPn.Bez or ARTIKEL.ArtAusPVarBezn, the names
        ' under which ComboBPVorschauDemoNr_Textchange registers the variant variables.
        For ii = 1 To 10
            Feld.Feldname = "SCSW_VARAUSPRAEGUNG" & ii.ToString
            ' Feldbeschreibung and Vorgabe go into the INSERT literal without escaping. A doubled
            ' quote in these strings therefore stores as a single quote.
            Feld.Feldbeschreibung = ii.ToString & " Ausprägung (bspw. ''color'')"
            Feld.Vorgabe = "token$(ARTIKEL_MANDANT_ARTAP" & ii.ToString & ".Bez,1,""|"")"
            Feld.Vorgabebez = "Übersetzung für die Ausprägung" & ii.ToString & " Werte, die nicht benötigt werden auf ''inaktiv'' setzen"
            Felddaten.Add(Feld)
            Feld.Feldname = "SCSW_VARVARIANTE" & ii.ToString
            Feld.Feldbeschreibung = ii.ToString & " Variante (bspw. ''red'')"
            Feld.Vorgabe = "token$(ARTIKEL.ArtAusPVarBez" & ii.ToString & ",1,""|"")"
            Feld.Vorgabebez = "Übersetzung für die Ausprägung" & ii.ToString & " Werte, die nicht benötigt werden auf ''inaktiv'' setzen"
            Felddaten.Add(Feld)
        Next
        Feld.Feldname = "metaTitle"
        Feld.Feldbeschreibung = "Meta Titel"
        Feld.Vorgabe = ""
        Feld.Vorgabebez = "SEO Meta Titel - könnte ein Selektionsfeld des Artikels sein - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
        Felddaten.Add(Feld)

        Feld.Feldname = "txtArtikel"
        Feld.Feldbeschreibung = "Artikel Bezeichnung kurz"
        Feld.Vorgabe = "ARTIKEL.KuBez2"
        Feld.Vorgabebez = "Die Bezeichnung des Artikels"
        Felddaten.Add(Feld)

        Feld.Feldname = "txtshortdescription"
        Feld.Feldbeschreibung = "Artikel Kurzbeschreibung"
        Feld.Vorgabe = "ARTIKEL.KuBez2"
        Feld.Vorgabebez = "Die Kurzbeschreibung des Artikels"
        Felddaten.Add(Feld)


        Feld.Feldname = "txtlangbeschreibung"
        Feld.Feldbeschreibung = "Artikel Langbeschreibung (html)"
        Feld.Vorgabe = "ARTIKEL.Bez2"
        Feld.Vorgabebez = "Artikel Langbeschreibung kann auch als html übertragen werden."
        Felddaten.Add(Feld)

        Feld.Feldname = "txtkeywords"
        Feld.Feldbeschreibung = "Artikel Keywords"
        Feld.Vorgabe = ""
        Feld.Vorgabebez = "Artikel SEO Keywords - könnte ein Selektionsfeld des Artikels sein - wenn nicht benötigt auf ''inaktiv'' setzen"
        Felddaten.Add(Feld)

        Feld.Feldname = "txtpackunit"
        Feld.Feldbeschreibung = "Artikel Verpackungseinheit"
        ' Stored as if(ARTIKEL.Einh='Stk','Piece',ARTIKEL.Einh), because each doubled quote
        ' becomes one quote inside the SQL literal.
        Feld.Vorgabe = "if(ARTIKEL.Einh=''Stk'',''Piece'',ARTIKEL.Einh)"
        Feld.Vorgabebez = "Artikel Verpackungseinheit"
        Felddaten.Add(Feld)

        Feld.Feldname = "txtzusatztxt"
        Feld.Feldbeschreibung = "additional Text - Varianten im Klartext"
        Feld.Vorgabe = ""
        Feld.Vorgabebez = "Artikel alle Varianten in einem Feld"
        Felddaten.Add(Feld)

        ' Added only when SWVersionInteger is at least 5600.
        If SWVersionInteger >= 5600 Then
            Feld.Feldname = "txtshippingtime"
            Feld.Feldbeschreibung = "Lieferzeit (in Tagen)"
            Feld.Vorgabe = ""
            Feld.Vorgabebez = "Lieferzeit in Tagen - üblicherweise ein Textfeld mit max. 11 Zeichen."
            Felddaten.Add(Feld)
        End If

        ' Below 5200 the attribute fields are fixed: attr1..attr20, plus swagAttr21..40 when
        ' Feldzuweisungen already holds a swag_attr21 row for s_articles_attributes. From 5200
        ' upwards they come from the attribute configuration table instead.
        If SWVersionInteger < 5200 Then
            For ii = 1 To 20
                Feld.Feldname = "attr" & ii.ToString
                Feld.Feldbeschreibung = "Attributfeld " & ii.ToString
                Feld.Vorgabe = ""
                Feld.Vorgabebez = "Attributfeld " & ii.ToString & " Werte, die nicht benötigt werden auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
                Felddaten.Add(Feld)
            Next

            Sql = "Select ID from Feldzuweisungen where Feldzuweisungen.Feldname='swag_attr21' and feldzuweisungen.zieltabelle='s_articles_attributes';"
            Value = FBGetIDVALUE(Sql, Nothing)
            If Value > 0 Then
                For ii = 21 To 40 'max 40 attribute
                    Feld.Feldname = "swagAttr" & ii.ToString
                    Feld.Feldbeschreibung = "Attributfeld " & ii.ToString
                    Feld.Vorgabe = ""
                    Feld.Vorgabebez = "Attributfeld " & ii.ToString & " Werte, die nicht benötigt werden auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
                    Felddaten.Add(Feld)
                Next
            End If
        Else
            ' Only translatable columns of s_articles_attributes are read. Each becomes a field
            ' named "__attribute_" followed by the column name.
            Sql = "Select column_name,help_text from s_attribute_configuration where s_attribute_configuration.table_name='s_articles_attributes' and s_attribute_configuration.translatable=1;"
            MySQLFillDataset("s_attribute_configuration", 543, "", Sql, "")
            For Each reader As DataRow In MySQLDataset.Tables("s_attribute_configuration").Rows
                Feld.Feldname = "__attribute_" & reader("column_name").ToString
                ' The help text goes into the INSERT unescaped, so its quotes are doubled here.
                Feld.Feldbeschreibung = "Attributfeld " & Replacestr(StringNOTDBNull(reader("help_text"), ""), "'", "''")
                Feld.Vorgabe = ""
                Feld.Vorgabebez = "Attributfeld - Werte, die nicht benötigt werden auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
                Felddaten.Add(Feld)
                Try
                    ' Lower-cased so the visibility check below compares field names regardless of
                    ' case.
                    vatList.Add("__attribute_" & reader("column_name").ToString.ToLower)
                Catch ex As Exception
                End Try
            Next
        End If

        ' Within each subshop, every definition is found by name, source, target and subshop. A
        ' missing row is inserted with type STRING and direction UP. An existing row gets only
        ' Vorgabe and Vorgabebez updated, so the user's assignment and flags survive a refresh.
        For SubshopCount = 0 To ComboSubShop.Items.Count - 1
            SubshopNr = Val(ComboSubShop.Items.Item(SubshopCount).ToString)

            For Each Feld In Felddaten
                Sql = "Select ID from Feldzuweisungen where Feldzuweisungen.Feldname='" & Feld.Feldname & "'"
                Sql = Sql & " AND Feldzuweisungen.Quelltabelle='ARTIKEL' AND Feldzuweisungen.Zieltabelle='s_core_translations' "
                Sql = Sql & " AND Feldzuweisungen.SUBSHOP = " & SubshopNr.ToString & ";"
                Value = FBGetIDVALUE(Sql, Nothing)
                ' For Each gives Feld a fresh copy of the list entry each time. The escaping
                ' therefore starts from the original text for every subshop instead of doubling
                ' again.
                Feld.Vorgabebez = Replacestr(Feld.Vorgabebez, "'", "''")
                ' A return of 0 from FBGetIDVALUE is taken as "no matching row".
                If Value = 0 Then
                    Sql = "Insert into Feldzuweisungen (Feldname,Feldtyp,Feldbeschreibung,Quelltabelle,Zieltabelle,Vorgabe,Vorgabebez,UPORDOWN,Subshop) values ("
                    Sql = Sql & "'" & Feld.Feldname & "',"
                    Sql = Sql & "'STRING',"
                    Sql = Sql & "'" & Feld.Feldbeschreibung & "',"
                    Sql = Sql & "'ARTIKEL','s_core_translations',"
                    Sql = Sql & "'" & Feld.Vorgabe & "',"
                    Sql = Sql & "'" & Feld.Vorgabebez & "',"
                    Sql = Sql & "'UP',"
                    Sql = Sql & SubshopNr.ToString & ");"
                Else
                    Sql = "Update Feldzuweisungen set Vorgabe='" & Feld.Vorgabe & "',"
                    Sql = Sql & " Vorgabebez='" & Feld.Vorgabebez & "' where"
                    Sql = Sql & " Feldzuweisungen.ID = " & Value.ToString & ";"
                End If
                FBExecuteSQLNonQuery(Sql, Nothing, "")
            Next

            ' Looks at all translation rows, with no subshop filter. A name containing
            ' "__attribute" or starting with "attr" is hidden unless it is in vatList. For
            ' example, attr5 becomes invisible=1, while a configured __attribute_ column gets
            ' invisible=0.
            If SWVersionInteger >= 5200 Then
                Sql = "Select ID,Feldname from Feldzuweisungen where Feldzuweisungen.Zieltabelle='s_core_translations'; "
                FBFillDataset("Feldzuweisungen", 120, "", Sql, "", Nothing, Nothing)
                For Each Datensatz In FBDataset.Tables.Item("Feldzuweisungen").Rows
                    If StringNOTDBNull(Datensatz("Feldname"), "").ToLower.Contains("__attribute") Or StringNOTDBNull(Datensatz("Feldname"), "").ToLower.StartsWith("attr") Then
                        If vatList.Contains(StringNOTDBNull(Datensatz("Feldname"), "").ToLower) = False Then
                            Sql = "update Feldzuweisungen set invisible=1 where ID=" & Datensatz("ID").ToString & ";"
                            FBExecuteSQLNonQuery(Sql, Nothing, "")
                        Else
                            Sql = "update Feldzuweisungen set invisible=0 where ID=" & Datensatz("ID").ToString & ";"
                            FBExecuteSQLNonQuery(Sql, Nothing, "")
                        End If
                    End If
                Next
            End If
        Next

        ' Records which SWVersionInteger the field list was built for. The DGVFuellen call after
        ' it reloads the grid with the new rows.
        FBSetProgrammParameter("FELDLISTEVERSION_ART_UPTRANS", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)
        DGVFuellen()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Acts only when the button text is not "LAYOUT". The text "2 ZEILEN" loads the VORGABE2
    ''' layout and any other text loads VORGABE1, after a question whose default answer is No. It
    ''' runs for real clicks and for text changes through CmdLoadDefaultLayout_TextChanged.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim DefaultLayoutColumn As String

        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper <> "LAYOUT" Then
            If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
                Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
            Else
                Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
            End If
            If MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
                DefaultLayoutColumn = FBGetProgrammParameter("LAYOUT_ARTIKELTRANSLATE_UPLOAD_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
            Else
                DefaultLayoutColumn = FBGetProgrammParameter("LAYOUT_ARTIKELTRANSLATE_UPLOAD_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
            End If
            LightGrid_LoadColumnLayoutOrder(DGVFelder, DefaultLayoutColumn)
        End If
    End Sub

    ''' <summary>
    ''' Turns a change of the button's text into a click, so choosing a layout option applies it
    ''' right away.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()
    End Sub

    ''' <summary>
    ''' Every key in the assignment box goes to Formular_Lupe.
    ''' </summary>
    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>
    ''' Reloads the grid for the newly chosen subshop. The row still named in lblID is saved by the
    ''' next row load.
    ''' </summary>
    Private Sub ComboSubShop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSubShop.SelectedIndexChanged
        DGVFuellen()
    End Sub


    ''' <summary>
    ''' Saves the shown row, then clicks through every row with LupenFeldercheck set, so the clicks
    ''' save nothing. A row counts as an error when the resulting preview is LightPink. Each field
    ''' name is listed once, and the outcome is stored in LUPENCHECK_ART_UPTRANS.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim Fehlerlist As New List(Of String)

        Dim zeile As Integer
        Fehlerlist.Clear()
        ' Relies on the exact text that ComboBPVorschauDemoNr_Textchange writes when the demo
        ' article cannot be found.
        If lblVorschau.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>" Then
            MessageBox.Show("Kein gültiger Artikel ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The row shown now is saved before the flag is set, because the row loads in the loop
        ' below save nothing.
        FeldzuweisungSpeichern()
        LupenFeldercheck = True
        ' Each row is scrolled into view, has cell 1 selected and is loaded through the click
        ' path. The preview that this produces is then read. After the loop the last row stays
        ' loaded in the controls.
        For zeile = 0 To DGVFelder.Rows.Count - 1
            DGVFelder.ScrollToRow(zeile)
            DGVFelder.Rows(zeile).Cells(1).Selected = True
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(zeile).Cells(1)))
            Catch ex As Exception

            End Try
            DGVFelder.Refresh()

            ' Only LightPink counts as an error. That colour comes from FEHLER results, the
            ' mandatory rule and the possible-values check.
            If lblVorschau.Style.BackColor = Color.LightPink Then
                If Fehlerlist.Contains(lblFeldname.Text) = False Then Fehlerlist.Add(lblFeldname.Text)
            End If
        Next
        ' Reset before the message, so row clicks after the check save again.
        LupenFeldercheck = False
        Windows.Forms.Cursor.Current = Cursors.Default
        If Fehlerlist.Count = 0 Then
            Meldung = "Alle Felder konnten zugewiesen werden."
            FBSetProgrammParameter("LUPENCHECK_ART_UPTRANS", FBProgramParameterType.INTEGER, 5000 + 20 + 7, "APPPARAMETER", Nothing)
        Else
            Fehlerlist.Sort()
            Meldung = "Folgende Felder enthalten Fehler:" & vbNewLine
            For Each meldung2 In Fehlerlist
                Meldung = Meldung & meldung2 & vbNewLine
            Next
            ' 1000 is stored when any field has an error. The other value, written on success, is
            ' the same one Shown writes when no subshops exist.
            FBSetProgrammParameter("LUPENCHECK_ART_UPTRANS", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing)
        End If
        MessageBox.Show(Meldung)
    End Sub

    ''' <summary>
    ''' PureLightGridMouseScroll returns the row to move to, or a negative value for none. That row
    ''' is loaded like a click, which first saves the previous row.
    ''' </summary>
    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim Zeile As Integer
        Zeile = PureLightGridMouseScroll(e, DGVFelder)
        If Zeile >= 0 Then
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(Zeile).Cells(1)))
            Catch ex As Exception
            End Try
            DGVFelder.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Each checkbox saves the loaded row as soon as it loses focus. DGVTabellenfelderClick
    ''' detaches three of these handlers while it sets the boxes from a new row.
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
    ''' Stopped first, so one pause in typing loads the article only once.
    ''' </summary>
    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        Timer_VorschauDemoNr.Stop()
        ComboBPVorschauDemoNr_Textchange()
    End Sub
    ''' <summary>
    ''' Finds the demo article by number and registers its values and those of related records as
    ''' expression variables through LL_GetVariables_From_BP. Each related lookup that fails passes
    ''' KeinEintrag = True, and the log messages say dummy data is then used. On success the combo
    ''' turns green and the preview is recomputed. On failure it turns pink, which blocks previews.
    ''' </summary>
    Public Sub ComboBPVorschauDemoNr_Textchange()
        Dim BPDemoartikelNr As String = ""
        Dim BPHatFreieTabelle1 As Boolean = False
        Dim BPHatFreieTabelle2 As Boolean = False
        Dim BPWarengruppenNr As String = ""
        Dim AktVariante As Integer = 0
        ' The three free-table settings are read on every call. A Use flag decides whether that
        ' table is looked up, RefIndex names the index to select and RefField the key field that
        ' receives the article number.
        Dim FT001_Use As Boolean = FBGetProgrammParameter("FT001Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim FT001_RefField As String = StringNOTDBNull(FBGetProgrammParameter("FT001RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim FT001_RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT001RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim FT002_Use As Boolean = FBGetProgrammParameter("FT002Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim FT002_RefField As String = StringNOTDBNull(FBGetProgrammParameter("FT002RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim FT002_RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT002RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim FT003_Use As Boolean = FBGetProgrammParameter("FT003Use", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim FT003_RefField As String = StringNOTDBNull(FBGetProgrammParameter("FT003RefField", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim FT003_RefIndex As String = StringNOTDBNull(FBGetProgrammParameter("FT003RefIndex", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        Dim KeinEintrag As Boolean

        BPDemoartikelNr = ComboBPVorschauDemoArtikNr.Text
        ' "100 - Schraube" gives InStr 4 and keeps Left(..., 3) = "100". Text without " - " is
        ' used whole after trimming.
        If InStr(BPDemoartikelNr, " - ") > 0 Then
            BPDemoartikelNr = Strings.Left(BPDemoartikelNr, InStr(BPDemoartikelNr, " - ") - 1).Trim
        End If
        BPDemoartikelNr = Trim(BPDemoartikelNr)
        ' The range is cancelled, the "Nr" index selected and the key field filled before GotoKey.
        ' GotoKey returns False when no article has that number.
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        BPArtikel.First()
        BPArtikel.Indices("Nr").Select()
        BPArtikel.SetKey()
        BPARTIKEL_ARTNR.AsString = BPDemoartikelNr
        If Not BPArtikel.GotoKey Then
            ' The pink combo tells Feldzuweisung_Textchange to show this message instead of
            ' evaluating anything.
            lblVorschau.Text = "<DER DEMO ARTIKEL KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ARTNR EINTRAGEN>"
            Protokoll.WriteErrorEntry("DemoArtikel: *" & BPDemoartikelNr & "* kann nicht gefunden werden.")
            ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        Else
            lblVorschau.Text = ""
            ' Called with False before the variables are loaded and with True after, so the
            ' loading is enclosed between these two calls.
            Formular_Felddarstellung(False)
            LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)

            'Variantenzuweisungen
            For AktVariante = 1 To 10
                ' For each of the 10 variants, VgbAusPVarn holds the number of a MANDANT_ARTAP
                ' record. Its values are registered as ARTIKEL_MANDANT_ARTAPn, the names that the
                ' SCSW_VARAUSPRAEGUNG defaults use.
                KeinEintrag = False
                If BPMandant_ArtAP.IsRanged Then BPMandant_ArtAP.CancelRange()
                BPMandant_ArtAP.Indices("NR").Select()
                BPMandant_ArtAP.SetKey()
                ' When the field value is "(Zugriff verwährt!)" the variant is skipped, so no
                ' ARTIKEL_MANDANT_ARTAPn variables are registered for it.
                If StringNOTDBNull(BPArtikel.Fields("VgbAusPVar" & AktVariante.ToString).Value, "") <> "(Zugriff verwährt!)" Then
                    ' A missing or non-numeric value becomes -1 as the key. The lookup then fails
                    ' and KeinEintrag is set.
                    BPMandant_ArtAP.Fields("Nr").AsInteger = IntegerNotDBNull(BPArtikel.Fields("VgbAusPVar" & AktVariante.ToString).Value, -1)
                    If Not BPMandant_ArtAP.GotoKey Then
                        KeinEintrag = True
                        Protokoll.WriteEntry("Zu dieser Artikelnummer wurde keine Variante (" & AktVariante.ToString & ") gefunden. Wählen Sie einen Artikel aus, der einen Eintrag hat.", 999)
                    End If
                    LL_GetVariables_From_BP("MANDANT_ARTAP" & AktVariante.ToString, "ARTIKEL_MANDANT_ARTAP" & AktVariante.ToString, False, Nothing, KeinEintrag, SCSWFlexLizenz.ModulGeschwindigkeit)
                End If
            Next

            'Warengruppe zuweisen
            Try
                ' Any exception from reading WgrNr is treated as "no product group".
                BPWarengruppenNr = StringNOTDBNull(BPArtikel.Fields("WgrNr").Text, "")
            Catch ex As Exception
                BPWarengruppenNr = ""
            End Try
            ' Starts as True, so an empty product group number also registers the WARENGRUPPEN
            ' variables with KeinEintrag set.
            KeinEintrag = True
            If BPWarengruppenNr.Trim <> "" Then
                BPWarengruppen.First()
                BPWarengruppen.Indices("Nr").Select()
                BPWarengruppen.SetKey()
                BPWarengruppen.Fields("WgrNr").AsString = BPWarengruppenNr
                If BPWarengruppen.GotoKey Then
                    KeinEintrag = False
                Else
                    Meldung = "Keine gültige Warengruppennummer bei diesem Artikel hinterlegt (" & BPDemoartikelNr & ") - Dummy-Daten werden verwendet."
                    Protokoll.WriteErrorEntry(Meldung)
                End If
            End If
            LL_GetVariables_From_BP("WARENGRUPPEN", "WARENGRUPPEN", False, Nothing, KeinEintrag, SCSWFlexLizenz.ModulGeschwindigkeit)

            If FT001_Use Then
                KeinEintrag = True
                BPHatFreieTabelle1 = False
                BPFreieTabelle(1).First()
                BPFreieTabelle(1).Indices(FT001_RefIndex).Select()
                BPFreieTabelle(1).SetKey()
                ' The free table is keyed by the article number itself, in the field named by the
                ' parameter.
                BPFreieTabelle(1).Fields(FT001_RefField).AsString = BPDemoartikelNr
                If BPFreieTabelle(1).GotoKey Then
                    BPHatFreieTabelle1 = True
                    KeinEintrag = False
                End If
                If Not BPHatFreieTabelle1 Then
                    Meldung = "Kein Eintrag in der freien Tabelle 001 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                    Protokoll.WriteErrorEntry(Meldung)
                End If
                LL_GetVariables_From_BP("FREIETABELLE001", "FREIETABELLE001", False, Nothing, KeinEintrag, SCSWFlexLizenz.ModulGeschwindigkeit)
            End If

            If FT002_Use Then
                KeinEintrag = True
                BPHatFreieTabelle2 = False
                BPFreieTabelle(2).First()
                BPFreieTabelle(2).Indices(FT002_RefIndex).Select()
                BPFreieTabelle(2).SetKey()
                BPFreieTabelle(2).Fields(FT002_RefField).AsString = BPDemoartikelNr
                If BPFreieTabelle(2).GotoKey Then
                    BPHatFreieTabelle2 = True
                    KeinEintrag = False
                End If
                If Not BPHatFreieTabelle2 Then
                    Meldung = "Kein Eintrag in der freien Tabelle 002 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                    Protokoll.WriteErrorEntry(Meldung)
                End If
                LL_GetVariables_From_BP("FREIETABELLE002", "FREIETABELLE002", False, Nothing, KeinEintrag, SCSWFlexLizenz.ModulGeschwindigkeit)
            End If

            If FT003_Use Then
                KeinEintrag = True
                BPHatFreieTabelle2 = False
                BPFreieTabelle(3).First()
                BPFreieTabelle(3).Indices(FT003_RefIndex).Select()
                BPFreieTabelle(3).SetKey()
                BPFreieTabelle(3).Fields(FT003_RefField).AsString = BPDemoartikelNr
                If BPFreieTabelle(3).GotoKey Then
                    BPHatFreieTabelle2 = True
                    KeinEintrag = False
                End If
                If Not BPHatFreieTabelle2 Then
                    Meldung = "Kein Eintrag in der freien Tabelle 003 zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                    Protokoll.WriteErrorEntry(Meldung)
                End If
                LL_GetVariables_From_BP("FREIETABELLE003", "FREIETABELLE003", False, Nothing, KeinEintrag, SCSWFlexLizenz.ModulGeschwindigkeit)
            End If

            'Artikellieferanten
            KeinEintrag = True
            ' Reuses the free-table flag as "default supplier found".
            BPHatFreieTabelle1 = False
            BPArtikelLieferanten.First()
            BPArtikelLieferanten.Indices("ArtNrAdrNr").Select()
            BPArtikelLieferanten.SetKey()
            BPArtikelLieferanten.Fields("ArtNr").AsString = BPDemoartikelNr
            ' With one key field, GotoKey matches only the article number part of the ArtNrAdrNr
            ' index. It lands on that article's first supplier row.
            BPArtikelLieferanten.KeyFieldCount = 1
            If BPArtikelLieferanten.GotoKey Then
                ' Walks that article's supplier rows until one has StdKz set. The stored ArtNr is
                ' compared with the upper-cased input number.
                While Not BPArtikelLieferanten.Eof And BPArtikelLieferanten.Fields("ArtNr").Text = BPDemoartikelNr.ToUpper
                    If BooleanNotDBnull(BPArtikelLieferanten.Fields("StdKz").Value, False) = True Then
                        BPHatFreieTabelle1 = True
                        KeinEintrag = False
                        Exit While
                    Else
                        BPArtikelLieferanten.Next()
                    End If
                End While
            End If
            If BPHatFreieTabelle1 = False Then
                Meldung = "Kein Standard-Lieferant bei diesem Artikel hinterlegt (" & BPDemoartikelNr & ") - Dummy-Daten werden verwendet."
                Protokoll.WriteErrorEntry(Meldung)
            End If
            LL_GetVariables_From_BP("ARTIKELLIEFERANTEN", "ARTIKELLIEFERANTEN", False, Nothing, KeinEintrag, SCSWFlexLizenz.ModulGeschwindigkeit)

            'Einheiten
            KeinEintrag = True
            ' Reuses the flag as "unit found". The article's unit text is looked up by KuBez and
            ' registered under the ARTIKEL_MANDANT_EINH prefix.
            BPHatFreieTabelle1 = False
            BPMandant_Einh.First()
            BPMandant_Einh.Indices("KuBez").Select()
            BPMandant_Einh.SetKey()
            BPMandant_Einh.Fields("Kubez").AsString = StringNOTDBNull(BPARTIKEL_EINH.Text, "")
            If BPMandant_Einh.GotoKey Then
                BPHatFreieTabelle1 = True
                KeinEintrag = False
            End If
            If BPHatFreieTabelle1 = False Then
                Meldung = "Keine Einheit zu diesem Artikel hinterlegt - Dummy-Daten werden verwendet."
                Protokoll.WriteErrorEntry(Meldung)
            End If
            LL_GetVariables_From_BP("MANDANT_EINH", "ARTIKEL_MANDANT_EINH", False, Nothing, KeinEintrag, SCSWFlexLizenz.ModulGeschwindigkeit)
            Formular_Felddarstellung(True)
            ' Green is the state Feldzuweisung_Textchange checks, so previews are allowed again
            ' from here on.
            ComboBPVorschauDemoArtikNr.BackColor = Color.LightGreen
            cmdLL_FX.Enabled = True
            ' Recomputes the preview of the loaded row with the newly registered variables.
            Feldzuweisung_Textchange()
        End If
    End Sub

    ''' <summary>
    ''' Copies assignment, UsedIdentifiers and flags from the selected subshop to the target,
    ''' matched by field name. Rows missing in the target are not created, so the field list must
    ''' already exist there. Every Feldzuweisungen row of the source subshop is read, not only the
    ''' translation rows, and each updates the target row with the same target and source table.
    ''' </summary>
    Private Sub CmdKopieren_Click(sender As Object, e As EventArgs) Handles cmdKopieren.Click
        Dim SubShop_Ori As Integer
        Dim SubShop_Ziel As Integer
        Dim Sql As String
        Dim Datensatz As DataRow
        Dim Fb As FirebirdSql.Data.FirebirdClient.FbCommand

        Meldung = "Die Daten vom aktuellen Subshop: " & vbNewLine & ComboSubShop.Text & vbNewLine & "sollen auf welche Subshop-Nummer kopiert werden?"
        ' Cancel, empty or non-numeric input gives Val = 0 and ends the copy.
        SubShop_Ziel = Val(InputBox(Meldung, "Ziel-Subshopnummer", ""))
        If SubShop_Ziel = 0 Then Exit Sub
        ' MySQLGetIDVALUE must return the entered ID itself. Any other value counts as a shop that
        ' does not exist.
        If MySQLGetIDVALUE("Select id from s_core_shops where s_core_shops.ID=" & SubShop_Ziel.ToString & ";") <> SubShop_Ziel Then
            MessageBox.Show("Die Ziel-Subshopnummer gibt es nicht.")
            Exit Sub
        End If
        ' The source is the leading number of the combo text, for example 3 from "3 - English".
        SubShop_Ori = Val(Val(ComboSubShop.Text).ToString.Trim)
        If SubShop_Ori = SubShop_Ziel Then
            MessageBox.Show("Die Daten können nicht auf sich selbst kopiert werden.")
            Exit Sub
        End If

        ' Reads every Feldzuweisungen row of the source subshop, with no table filter.
        Sql = "Select * from Feldzuweisungen where Feldzuweisungen.subshop=" & SubShop_Ori.ToString & ";"
        FBFillDataset("Trans", 190, "", Sql, "", Nothing, Nothing)

        For Each Datensatz In FBDataset.Tables.Item("Trans").Rows
            Sql = "Update Feldzuweisungen set Feldzuweisungen.Feldzuweisung=@Feldzuweisung"
            Sql = Sql & " ,USEDIDENTIFIERS=@USEDIDENTIFIERS,"
            Sql = Sql & " INAKTIV=@INAKTIV,"
            Sql = Sql & " FELDNOUPDATE=@FELDNOUPDATE,"
            Sql = Sql & " HTML=@HTML,"
            Sql = Sql & " HTML_SCHRIFTART=@HTML_SCHRIFTART"
            ' coalesce on the stored side lets a NULL table column match the parameter.
            ' DBNull.ToString gives "", so a source row with a NULL table matches a target row
            ' whose table is also NULL or "".
            Sql = Sql & " where Feldzuweisungen.Feldname=@Feldname and subshop=" & SubShop_Ziel.ToString & " and coalesce(Feldzuweisungen.Zieltabelle,'')=@Zieltabelle and coalesce(Feldzuweisungen.Quelltabelle,'')=@Quelltabelle;"
            Fb = New FirebirdSql.Data.FirebirdClient.FbCommand(Sql)
            Fb.Parameters.AddWithValue("@Feldzuweisung", Datensatz("Feldzuweisung").ToString)
            Fb.Parameters.AddWithValue("@USEDIDENTIFIERS", Datensatz("USEDIDENTIFIERS").ToString)
            Fb.Parameters.AddWithValue("@INAKTIV", Datensatz("INAKTIV").ToString)
            Fb.Parameters.AddWithValue("@FELDNOUPDATE", Datensatz("FELDNOUPDATE").ToString)
            Fb.Parameters.AddWithValue("@HTML", Datensatz("HTML").ToString)
            Fb.Parameters.AddWithValue("@HTML_SCHRIFTART", Datensatz("HTML_SCHRIFTART").ToString)
            Fb.Parameters.AddWithValue("@Feldname", Datensatz("Feldname").ToString)
            Fb.Parameters.AddWithValue("@Zieltabelle", Datensatz("Zieltabelle").ToString)
            Fb.Parameters.AddWithValue("@Quelltabelle", Datensatz("Quelltabelle").ToString)
            If FBExecuteQueryWithParameter(Fb).Result = False Then Fb.Dispose()
            Fb.Dispose()
        Next
        MessageBox.Show("Daten wurden kopiert - bitte prüfen Sie den entsprechenden Subshop.")
    End Sub

    ''' <summary>
    ''' Each new field name recolours the grid, except while the check-all loop runs.
    ''' </summary>
    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        If LupenFeldercheck = False Then LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex.Item("FELDZUWEISUNG"), HashSpaltenindex.Item("VORGABE"), False)
    End Sub

    ''' <summary>
    ''' Escape closes the default-value panel only while txtVorgabe is visible. Otherwise the key is
    ''' ignored here.
    ''' </summary>
    Private Sub FrmEinstSyncArtikelUploadTranslate_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible = True Then
            Formular_cmdVorgabeClose_Click(Me, Nothing)
        End If
    End Sub
End Class
