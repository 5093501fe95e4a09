' Edits the upload field assignments that map the HERSTELLER source table to the
' s_core_translations target, one set of rows per subshop, and previews each assignment expression
' against a chosen demo address. Shown reads the shops, fills the grid for the selected shop and
' loads the demo address variables. A row click, row selection, mouse wheel step or the bulk check
' all go through DGVTabellenfelderClick, which first saves the row named in lblID and then copies
' the new row into the editors. Editing the assignment text runs Feldzuweisung_Textchange, which
' evaluates it with the variables loaded by ComboBPVorschauDemoAdrNr_Textchange and colors the
' preview. lblID, HashSpaltenindex and LupenFeldercheck are the state these methods share.
Imports System.Data.Common
Imports FirebirdSql.Data.FirebirdClient
Imports PureComponents.EntrySet
Imports PureComponents.EntrySet.Controls.Base

Public Class FrmEinstSyncHerstellerUploadTranslate
    ''' <summary>
    ''' Maps upper-case column names such as "FELDZUWEISUNG" to grid column indices. DGVFuellen
    ''' rebuilds it on every reload, and every method that reads grid cells depends on it matching
    ''' the grid currently bound.
    ''' </summary>
    Dim HashSpaltenindex As New Hashtable
    ''' <summary>
    ''' True only while CmdCheckAllForErrors walks the rows. In that mode DGVTabellenfelderClick
    ''' neither saves the previous row nor calls Formular_CheckGesperrt, and LblFeldname_TextChanged
    ''' skips the recoloring of the grid.
    ''' </summary>
    Dim LupenFeldercheck As Boolean = False
    ''' <summary>
    ''' Not changed anywhere in this class. When it is False, Shown shrinks both HTML checkboxes to
    ''' zero size so they are not visible.
    ''' </summary>
    Dim HTML_Uebertragen_Anzeigen As Boolean = True

    ''' <summary>
    ''' One default field definition used by CmdFeldListeAktualisieren_Click. Together with source
    ''' table, target table and subshop, Feldname identifies the row to insert or update.
    ''' </summary>
    Private Structure Feldzuweisung_Struct
        Public Feldname As String
        Public Feldbeschreibung As String
        Public Vorgabe As String
        Public Vorgabebez As String
    End Structure

    ''' <summary>
    ''' When no shops were read, Shown disabled the controls and never filled the grid, so there is
    ''' nothing to persist. Otherwise the grid layout, the demo address text and the pending edits
    ''' of the current row are saved.
    ''' </summary>
    Private Sub FrmEinstSyncHerstellerUploadTranslate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If ComboSubShop.Items.Count = 0 Then
            Exit Sub
        End If

        LupenFeldercheck = False
        Dim LayoutString As String = LightGrid_SaveColumnLayoutOrder(DGVFelder)
        FBSetProgrammParameter("LAYOUT_HERSTELLER_UPLOAD", FBProgramParameterType.STRING, LayoutString, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("BPVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, ComboBPVorschauDemoAdrNr.Text, "APPPARAMETER", Nothing)
        FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' Fills the demo address combo with at most the first ten addresses, formatted as "AdrNr -
    ''' Suchbeg". ComboBPVorschauDemoAdrNr_Textchange depends on the " - " separator to extract the
    ''' number again.
    ''' </summary>
    Private Sub FrmEinstSyncHerstellerUploadTranslate_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim idx As Integer = 0
        Protokoll.WriteEntry("Modul: Einstellungen->Hersteller Upload Translate wurde aufgerufen", 999)

        ComboBPVorschauDemoAdrNr.Items.Clear()
        ' The range is cancelled so that First starts at the beginning of the whole address table
        ' rather than inside an earlier filter.
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()
        ' idx starts at 0, so entries 0 to 9 are added, and the loop stops earlier at end of
        ' table.
        Do While Not BPAdressen.Eof And idx < 10

            Dim Eintrag As String = StringNOTDBNull(BPAdressen_AdrNr.Text, "") + " - " + StringNOTDBNull(BPAdressen_Suchbeg.Text, "")
            ComboBPVorschauDemoAdrNr.Items.Add(Eintrag)
            idx = idx + 1
            BPAdressen.Next()
        Loop
    End Sub

    ''' <summary>
    ''' Does the setup that needs the form's controls: shop list, enabled states, demo address, grid
    ''' contents, layout and event wiring.
    ''' </summary>
    Private Sub FrmEinstSyncHerstellerUploadTranslate_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim AdrNrFromDB As String = ""
        Dim LayoutString As String = ""
        ' The layout is read here but applied only after DGVFuellen has bound the grid, because it
        ' rearranges existing columns.
        LayoutString = CType(FBGetProgrammParameter("LAYOUT_HERSTELLER_UPLOAD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), String)

        GetAlleFormularControls(Me)
        LupenFeldercheck = False

        Formular_DontShowIDEInformation(Me)

        'Feldauswahl
        ComboSubShop.Enabled = True

        'Nur ScoreShops einlesen - die RExShops sind Teil der Domaine
        Dim sSQLCommand As String = "Select id,active,name from s_core_shops where s_core_shops.DEFAULT <>1;"

        ' ShopLeseFehler stays Nothing when the query succeeds. The empty-list branch uses this to
        ' tell "no shops configured" apart from "query failed".
        Dim ShopLeseFehler As String = Nothing
        If Not MySQLFillDataset("scoreshops", 330, "", sSQLCommand, "") Then ShopLeseFehler = "die Abfrage ist fehlgeschlagen (siehe Protokoll)"
        ' Any exception while reading the table is swallowed, which leaves the combo empty and
        ' leads into the no-shop branch below.
        Try
            For Each row As DataRow In MySQLDataset.Tables("scoreshops").Rows
                ' Entries read "ID - name". Other methods recover the ID with Val, which reads the
                ' leading digits, so "3 - Englisch" gives 3.
                ComboSubShop.Items.Add(IntegerNotDBNull(row.Item("ID"), 0).ToString + " - " + StringNOTDBNull(row.Item("name"), "").ToString)
            Next
        Catch ex As Exception
        End Try

        ' With no shops every editing control is disabled and Shown exits before the grid is
        ' filled. The two program parameters are written only when the query succeeded but
        ' returned no rows.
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
            ComboBPVorschauDemoAdrNr.Enabled = False
            If IsNothing(ShopLeseFehler) Then
                FBSetProgrammParameter("FELDLISTEVERSION_HST_UPTRANS", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)
                FBSetProgrammParameter("LUPENCHECK_HST_UPTRANS", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)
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
            ComboBPVorschauDemoAdrNr.Enabled = True
        End If

        ' Moving from no selection to index 0 raises SelectedIndexChanged, which fills the grid
        ' for the first shop.
        ComboSubShop.SelectedIndex = 0
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()
        If BPAdressen.RecordCount = 0 Then
            Try
                If BPAdressen.RecordCount = 0 Then
                    MessageBox.Show("Bitte legen Sie im büro+ eine Adresse an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception
            End Try
        End If

        ' The TextChanged handler is detached while the saved text is restored, so the one-second
        ' timer is not started. It is re-attached below and the lookup is then run directly once.
        RemoveHandler ComboBPVorschauDemoAdrNr.TextChanged, AddressOf ComboBPVorschauDemoAdrNr_TextChanged
        ' The saved value is the full combo text, for example "10001 - Suchbeg". An empty value
        ' falls back to the first entry; the Try covers an empty list, where index 0 does not
        ' exist.
        AdrNrFromDB = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim()
        Try
            If AdrNrFromDB <> "" Then
                ComboBPVorschauDemoAdrNr.Text = AdrNrFromDB
            Else
                ComboBPVorschauDemoAdrNr.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        ' The grid is filled before the saved layout is applied and before the differences between
        ' FELDZUWEISUNG and VORGABE are colored.
        DGVFuellen()
        LightGrid_LoadColumnLayoutOrder(DGVFelder, LayoutString)

        Formular_CheckGesperrt()
        LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), True)

        ' Changing the text of cmdLoadDefaultLayout triggers its click logic through
        ' CmdLoadDefaultLayout_TextChanged. The handler is attached only after the saved layout
        ' has been restored.
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged

        If HTML_Uebertragen_Anzeigen = False Then
            chkHTML.Size = New Size(0, 0)
            chkHTML_Schriftart.Size = New Size(0, 0)
        End If

        AddHandler ComboBPVorschauDemoAdrNr.TextChanged, AddressOf ComboBPVorschauDemoAdrNr_TextChanged
        ' The demo address is loaded immediately, which ends in a preview run. When
        ' Formular_DGVShowFirstRow returns True, the preview is computed again for the first row.
        ComboBPVorschauDemoAdrNr_Textchange()
        If Formular_DGVShowFirstRow(HashSpaltenindex) = True Then
            Feldzuweisung_Textchange()
        End If

    End Sub

    ''' <summary>
    ''' Wires the accept and close buttons of the default-value panel, then lets
    ''' Formular_VorgabeClick show it for this form.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click
        Formular_VorgabeClick(Me)
    End Sub

    ''' <summary>
    ''' Reloads the assignment rows for the selected subshop: target s_core_translations, source
    ''' HERSTELLER, direction UP, invisible rows excluded, ordered by field name.
    ''' </summary>
    Public Sub DGVFuellen()

        Dim sSQLCommand As String = ""
        ' Val reads the leading number of the combo text, so "3 - Englisch" becomes "3". Text
        ' without a leading number gives "0".
        Dim SubShopSelected As String = CStr(Val(ComboSubShop.Text)).Trim
        ' Cleared because Formular_DGVFuellen supplies a fresh column map for the reloaded table.
        HashSpaltenindex.Clear()

        sSQLCommand = "Select * from Feldzuweisungen where "
        sSQLCommand += " (Zieltabelle='s_core_translations' AND Quelltabelle='HERSTELLER') AND "
        sSQLCommand += " UPORDOWN='UP' "
        sSQLCommand += " and invisible=0 "
        sSQLCommand += " and SubShop = " + SubShopSelected.ToString
        sSQLCommand += " order by feldname;"
        FBFillDataset("FELDZUWEISUNGEN", 90, "", sSQLCommand, "", Nothing, Nothing)
        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")

        ' FeldzuweisungSpeichern later edits rows of this same table through Rows.Find, which
        ' requires the table to have a primary key.
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")
    End Sub

    Private Sub DGVFelder_CellClick(source As Object, e As Lists.LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        ' Only cells with a non-negative row index belong to data rows and are loaded into the
        ' editors.
        If e.Cell.Row.Index >= 0 Then
            DGVTabellenfelderClick(e)
        Else
            'do nada
        End If
    End Sub


    ''' <summary>
    ''' A double click opens the expression editor through cmdLL_FX, unless the current row is
    ''' locked.
    ''' </summary>
    Private Sub DGVFelder_CellDoubleClick(source As Object, e As Lists.LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        If chkGesperrt.Checked = True Then
            MessageBox.Show("Gesperrt!")
            Exit Sub
        End If
        cmdLL_FX.PerformClick()
    End Sub

    ''' <summary>
    ''' Keyboard row changes take the same path as a mouse click. Any exception, for example from a
    ''' missing cell, is swallowed.
    ''' </summary>
    Private Sub DGVFelder_RowSelected(sender As Object, e As Lists.LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Dim CellClick As Lists.LightGrid.CellClickEventArgs
        Try
            CellClick = New Lists.LightGrid.CellClickEventArgs(e.Cell)
            DGVFelder_CellClick(DGVFelder, CellClick)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' lblID holds the ID of the row whose values are in the editors. Saving before lblID is
    ''' overwritten writes pending edits to the previous row, not the new one. An empty lblID or the
    ''' text "ID" means no row has been loaded yet.
    ''' </summary>
    Public Sub DGVTabellenfelderClick(ByVal Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)
        Dim F_pflicht As Boolean = True
        Dim V_pflicht As Boolean = True
        Dim Frage As String = ""
        Dim Antwort As String = ""
        Dim sFehlerHinweis(2) As String
        Dim intZeichenzahl% = 0

        If LupenFeldercheck = False Then
            If lblID.Text <> "" And lblID.Text <> "ID" Then
                FeldzuweisungSpeichern()
            End If
        End If

        ' The handlers are detached so that setting the checkboxes from the grid does not trigger
        ' LostFocus saves or CheckedChanged previews while the editors hold a mix of old and new
        ' values.
        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus
        ' This flag is read by Feldzuweisung_Textchange to report an empty mandatory field.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("PFLICHT")).Text, False)

        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("POSSIBLEVALUES")).Text, "")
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
        ' Kept last: its TextChanged runs the preview, which reads the labels and checkboxes set
        ' above. If the text equals the previous row's, no TextChanged fires, so the preview is
        ' computed directly.
        If txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "") Then
            Feldzuweisung_Textchange()
        Else
            txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "")
        End If

        ' The length is shown only when positive. For example, a STRING field of length 255 named
        ' metaTitle gives "metaTitle - STRING(255) : Meta Titel".
        intZeichenzahl = CInt(IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDLAENGE")).Text, 0))

        Antwort = lblFeldname.Text + " - " + lblFeldTyp.Text
        If intZeichenzahl > 0 Then
            Antwort = Antwort + "(" + intZeichenzahl.ToString + ")"
        End If
        Antwort = Antwort + " : " + lblFeldbeschreibung.Text
        If chkGesperrt.Checked = True Then
            Antwort = Antwort + " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"
        End If

        ' These branches act only on an empty assignment. A non-empty assignment keeps the preview
        ' that Feldzuweisung_Textchange produced above.
        Select Case Feldzuweisung_Ist_Pflichtfeld
            Case False
                If txtFeldzuweisung.Text.Trim = "" Then
                    lblVorschau.Text = ""
                    lblVorschau.Style.BackColor = System.Drawing.Color.LightGreen
                End If
            Case True
                If txtFeldzuweisung.Text.Trim = "" Then
                    lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
                    lblVorschau.Style.BackColor = System.Drawing.Color.LightPink
                End If

        End Select

        DGVFelder.StatusRowText = Antwort
        DGVFelder.HeaderText = Antwort

        ' Skipped in bulk-check mode so walking all rows does not apply the lock handling once per
        ' row.
        If LupenFeldercheck = False Then
          Formular_CheckGesperrt()
        End If

        ' Re-attached only now that every editor holds the new row's values.
        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus
        ' Allows dropping text into the assignment box.
        txtFeldzuweisung.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Writes the editor values to the database row named in lblID. It then mirrors them into the
    ''' in-memory FELDZUWEISUNGEN table so the grid shows them without a reload. The checkboxes are
    ''' stored as the strings "True" or "False".
    ''' </summary>
    Public Sub FeldzuweisungSpeichern()
        Dim sSQLCommand As String = ""
        Dim sCommand As FbCommand
        Dim dtrowFBDataset As DataRow

        ' Returns without doing anything when no row has been loaded.
        If lblID.Text = "" Or lblID.Text = "ID" Then
            Exit Sub
        End If

        sSQLCommand = "Update Feldzuweisungen set "
        sSQLCommand += " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
        sSQLCommand += " where id=@id;"

        sCommand = New FbCommand(sSQLCommand)
        'Parameter setzen
        sCommand.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)
        sCommand.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)
        sCommand.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)
        sCommand.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)
        sCommand.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)
        sCommand.Parameters.AddWithValue("@ID", CInt(lblID.Text))
        ' On failure the error is logged and shown, and the in-memory row is left unchanged, so
        ' the grid keeps the old values.
        If FBExecuteQueryWithParameter(sCommand).Result = False Then
            sCommand.Dispose()
            Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Try
            sCommand.Dispose()
        Catch ex As Exception
        End Try

        ' When the ID is not in the loaded table, only the database is updated.
        dtrowFBDataset = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
        If Not IsNothing(dtrowFBDataset) Then
            dtrowFBDataset.BeginEdit()
            dtrowFBDataset("FELDZUWEISUNG") = txtFeldzuweisung.Text
            dtrowFBDataset("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString
            dtrowFBDataset("HTML") = chkHTML.Checked.ToString
            dtrowFBDataset("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString
            dtrowFBDataset("INAKTIV") = chkinaktiv.Checked.ToString
            ' CHANGETIME is set only on the in-memory copy; the UPDATE statement above does not
            ' set that column.
            dtrowFBDataset("CHANGETIME") = Now()
            dtrowFBDataset.EndEdit()
        End If

    End Sub

    ''' <summary>
    ''' Opens the expression editor for the current assignment through Formular_LL_FX_Click.
    ''' </summary>
    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Formular_LL_FX_Click(Me, "")
    End Sub

    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Builds the preview in fixed order: demo-address check, row check, field definitions, used
    ''' identifiers, evaluation, possible-values check, mandatory check, coloring and HTML
    ''' conversion. Every error path sets the preview to pink, which CmdCheckAllForErrors reads as
    ''' failure.
    ''' </summary>
    Public Sub Feldzuweisung_Textchange()
        Dim FZ_Bereinigt As String = txtFeldzuweisung.Text
        Dim DerFeldname As String = lblFeldname.Text
        Dim DerFeldTyp As String = LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper)
        Dim VorschauText As String = ""
        Dim LLVariablendefinieren As Boolean = False

        'Plausibilitätsprüfung
        lblPlausibilitätsprüfung.Visible = False

        'Wenn die Adresse nicht gefunden wird bzw, stimmt etwas nicht!
        If ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink Then
            lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If

        ' Without a loaded row there is no target field to evaluate, so the expression editor is
        ' disabled.
        If lblID.Text = "" Or lblID.Text = "ID" Then
            lblVorschau.Text = "<KEIN ZIELFELD AUSGEWÄHLT>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If

        cmdLL_FX.Enabled = True

        txtFeldzuweisung.BackColor = Color.LightGreen
        lblVorschau.Style.BackColor = Color.White
        VorschauText = FZ_Bereinigt

        'Zuordnung neuer Daten - wenn nichts drin steht, wird Vorlauftext gelöscht
        If DerFeldname <> Formular_FX_LetztesZielFeld Then
            Formular_FX_LetztesZielFeld = DerFeldname
            LL_Define_Fields(DerFeldname, True)

            LLVariablendefinieren = True
        End If

        Dim VariablenVorhanden As Boolean

        If LL.Fields.Count > 0 Then
            VariablenVorhanden = True
        Else
            VariablenVorhanden = False
        End If


        ' An empty assignment gives an empty preview and clears UsedIdentifiers for the row. The
        ' update result is ignored, and exceptions are swallowed.
        If VorschauText = "" Then
            lblVorschau.Text = ""
            Try
                Dim FZCommand As New FbCommand("Update Feldzuweisungen set UsedIdentifiers='' where ID=@ID;")
                FZCommand.Parameters.AddWithValue("@ID", CInt(lblID.Text))
                Dim FZErgebnis = FBExecuteQueryWithParameter(FZCommand).Result
                FZCommand.Dispose()
            Catch ex As Exception
            End Try
        Else
            Try
                ' The identifiers used by the expression are stored for the row before the
                ' expression is evaluated.
                Dim FZCommand As New FbCommand("Update Feldzuweisungen set UsedIdentifiers=@UsedIdentifiers where ID=@ID;")
                FZCommand.Parameters.AddWithValue("@UsedIdentifiers", LL_Get_UsedIdentifierslist(VorschauText))
                FZCommand.Parameters.AddWithValue("@ID", CInt(lblID.Text))
                Dim FZErgebnis = FBExecuteQueryWithParameter(FZCommand).Result
                FZCommand.Dispose()
                ' The evaluated text has each "¶" replaced by a line break.
                lblVorschau.Text = Replacestr(LL.EvaluateExpression(VorschauText, VariablenVorhanden), "¶", vbNewLine)

                If lblPossibleValues.Text.Trim <> "" Then
                    ' The preview must equal one comma-separated value, ignoring case. With
                    ' "ja,nein", the preview "Ja" passes. Split does not trim, so "ja, nein"
                    ' yields " NEIN", and "nein" then fails.
                    If Array.IndexOf(Split(lblPossibleValues.Text.ToUpper, ","), lblVorschau.Text.ToUpper) >= 0 Then

                        lblPlausibilitätsprüfung.Visible = False
                    Else
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." + vbNewLine + "Die möglichen Werte wären: " + vbNewLine + lblPossibleValues.Text
                        ' Places the warning 50 pixels above the bottom edge of the grid, aligned
                        ' with the assignment box.
                        lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = Color.LightPink
                    End If
                Else
                    lblPlausibilitätsprüfung.Visible = False
                End If

            Catch ex As Exception
                ' The "FEHLER" prefix makes the check below color the preview pink.
                lblVorschau.Text = "FEHLER:" + ex.Message
            End Try



        End If


        ' An expression that evaluates to blank text also counts as an unfilled mandatory field.
        If Feldzuweisung_Ist_Pflichtfeld = True And lblVorschau.Text.Trim = "" Then
            lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        End If

        ' Errors leave the preview pink and skip the HTML conversion.
        If lblVorschau.Text.StartsWith("FEHLER") Then

            lblVorschau.Style.BackColor = Color.LightPink
            Exit Sub
        End If

        ' Green is set only when no possible-values warning is showing, because that warning
        ' already set pink.
        If lblPlausibilitätsprüfung.Visible = False Then
            lblVorschau.Style.BackColor = Color.LightGreen
        End If

        ' The font checkbox is passed as the string "TRUE" or "FALSE".
        If chkHTML.Checked = True Then
            If chkHTML_Schriftart.Checked = True Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "TRUE")
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "FALSE")
            End If
        End If


    End Sub



    ''' <summary>
    ''' Debounces typing: every change restarts a one-second timer, so the address lookup runs only
    ''' after a pause. The handler is attached with AddHandler in Shown so it can be detached while
    ''' text is set from code.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAdrNr_TextChanged(sender As Object, e As EventArgs)
        Timer_BPVorschauDemoAdrNr.Stop()
        Timer_BPVorschauDemoAdrNr.Interval = 1000
        Timer_BPVorschauDemoAdrNr.Start()
    End Sub

    ''' <summary>
    ''' Toggling HTML output changes the preview text, so it is recomputed.
    ''' </summary>
    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub


    ''' <summary>
    ''' A selection from the list recomputes the preview at once; the address itself is reloaded
    ''' when the debounce timer fires.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAdrNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAdrNr.SelectedIndexChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' After confirmation, deletes assignment rows of subshops no longer listed and inserts or
    ''' updates the four default fields for every listed subshop. It then records the version
    ''' parameter and reloads the grid.
    ''' </summary>
    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click

        Dim Frage As String = ""
        Dim Antwort As String = ""
        Dim Liste As New List(Of String)
        Dim FeldlisteVorhanden As String = ""
        Dim listeFeldzuweisung As New List(Of Feldzuweisung_Struct)
        Dim FeldID As Long = 0
        Dim FZIstNummernfeld As Boolean = False
        Dim SubShopIDinDB As Integer = 0
        Dim idx As Integer = 0

        Dim Deleteidx As Integer = 0

        'Gibt ein Array für die Zuweisungen - da vorgabe z.B. kein Charset haben kann pb
        Dim idxFZ As Integer = 0
        Dim FeldDaten As Feldzuweisung_Struct

        ' Answering No changes nothing; the cursor reset at the end still runs.
        If MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions), False) = Windows.Forms.DialogResult.No Then
        Else
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim OperatorForComparison As String = ""

            'Sql Command baustein zusammensetzen, um nicht benötigte Felder zu löschen
            FeldlisteVorhanden = "Delete from Feldzuweisungen where ("
            ' Builds one exclusion per listed shop. With shops 1 and 2 the statement becomes
            ' "where ( subshop <> 1 AND subshop <> 2 ) AND (Zieltabelle = 's_core_translations'
            ' and Quelltabelle='HERSTELLER')", so only this source and target pair is deleted.
            For Deleteidx = 0 To ComboSubShop.Items.Count - 1
                SubShopIDinDB = CInt(Val(ComboSubShop.Items(Deleteidx).ToString))
                FeldlisteVorhanden += " Feldzuweisungen.subshop <> " + SubShopIDinDB.ToString + " AND"
            Next

            'Felder löschen bei denen der shop gelöscht wurde
            If FeldlisteVorhanden.EndsWith("AND") Then
                FeldlisteVorhanden = Strings.Left(FeldlisteVorhanden, FeldlisteVorhanden.Length - 3)
                FeldlisteVorhanden = FeldlisteVorhanden + " ) AND (Zieltabelle = 's_core_translations' and Quelltabelle='HERSTELLER');"
                Antwort = ""
                FBExecuteSQLNonQuery(FeldlisteVorhanden, Nothing, Antwort)
            End If

            ' All four defaults are created as STRING fields with the same Vorgabe text. Only
            ' Vorgabebez contains apostrophes.
            FeldDaten.Feldname = "metaTitle"
            FeldDaten.Feldbeschreibung = "Meta Titel "
            FeldDaten.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
            FeldDaten.Vorgabebez = "SEO Meta Titel - könnte ein Selektionsfeld der Adresse sein - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
            listeFeldzuweisung.Add(FeldDaten)

            FeldDaten.Feldname = "description"
            FeldDaten.Feldbeschreibung = "Hersteller Langbeschreibung"
            FeldDaten.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
            FeldDaten.Vorgabebez = "Die Langbeschreibung des Herstellers - kann auch HTML sein - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
            listeFeldzuweisung.Add(FeldDaten)

            FeldDaten.Feldname = "metaDescription"
            FeldDaten.Feldbeschreibung = "Meta Beschreibung"
            FeldDaten.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
            FeldDaten.Vorgabebez = "SEO Meta Beschreibung - könnte ein Selektionsfeld der Adresse sein - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
            listeFeldzuweisung.Add(FeldDaten)

            FeldDaten.Feldname = "metaKeywords"
            FeldDaten.Feldbeschreibung = "Meta Keywords"
            FeldDaten.Vorgabe = "Keine Zuweisung Inaktiv und nicht aktualisieren ist ausgewählt"
            FeldDaten.Vorgabebez = "SEO Meta Keywords - könnte ein Selektionsfeld der Adresse sein - wenn nicht benötigt auf ''inaktiv'' und ''nicht aktualisieren'' setzen"
            listeFeldzuweisung.Add(FeldDaten)

            ' Runs once per listed shop and default field, so two shops give eight
            ' insert-or-update statements.
            For Subidx = 0 To ComboSubShop.Items.Count - 1
                SubShopIDinDB = CInt(Val(ComboSubShop.Items(Subidx).ToString))
                For Each FeldDaten In listeFeldzuweisung
                    FeldlisteVorhanden = "Select ID from Feldzuweisungen where Feldzuweisungen.Feldname='" + FeldDaten.Feldname + "'"
                    FeldlisteVorhanden += " AND Feldzuweisungen.Quelltabelle='HERSTELLER' AND Feldzuweisungen.Zieltabelle='s_core_translations' "
                    FeldlisteVorhanden += " AND Feldzuweisungen.SUBSHOP = " + SubShopIDinDB.ToString + ";"

                    ' A result of 0 is treated as "no row exists yet".
                    FeldID = FBGetIDVALUE(FeldlisteVorhanden, Nothing)

                    'Apostroph ersetzen
                    FeldDaten.Vorgabebez = Replacestr(FeldDaten.Vorgabebez, "'", "''")

                    If FeldID = 0 Then
                        'In das Update Script, wenn kein Datensatz existiert
                        FeldlisteVorhanden = "Insert into Feldzuweisungen (Feldname,Feldtyp,Feldbeschreibung,Quelltabelle,Zieltabelle,Vorgabe,Vorgabebez,UPORDOWN,Subshop) values ("
                        FeldlisteVorhanden += "'" & FeldDaten.Feldname & "',"
                        FeldlisteVorhanden += "'STRING',"
                        FeldlisteVorhanden += "'" & FeldDaten.Feldbeschreibung & "',"
                        FeldlisteVorhanden += "'" & "HERSTELLER','s_core_translations',"
                        FeldlisteVorhanden += "'" & FeldDaten.Vorgabe & "',"
                        FeldlisteVorhanden += "'" & FeldDaten.Vorgabebez & "',"
                        FeldlisteVorhanden += "'" & "UP',"
                        FeldlisteVorhanden += SubShopIDinDB.ToString & ");"
                    Else
                        FeldlisteVorhanden = "Update Feldzuweisungen set Vorgabe='" & FeldDaten.Vorgabe & "',"
                        FeldlisteVorhanden += " Vorgabebez='" & FeldDaten.Vorgabebez & "' where"
                        FeldlisteVorhanden += " Feldzuweisungen.ID = " + FeldID.ToString + ";"
                    End If

                    Antwort = ""
                    FBExecuteSQLNonQuery(FeldlisteVorhanden, Nothing, Antwort)
                Next
            Next

            FBSetProgrammParameter("FELDLISTEVERSION_HST_UPTRANS", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)

            ' Reloads the grid for the shop currently selected.
            DGVFuellen()
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs both for real clicks and through CmdLoadDefaultLayout_TextChanged. The button text
    ''' chooses the action: "LAYOUT" does nothing, "2 ZEILEN" loads the VORGABE2 layout, and any
    ''' other text loads VORGABE1, each after a confirmation.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim Frage As String = ""
        Dim Antwort As String = ""
        Dim LayoutListe As String = ""
        If CType(sender, Controls.CommandButton).Text.ToUpper = "LAYOUT" Then
            Exit Sub
        End If

        If CType(sender, Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
            Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
        Else
            Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
        End If

        If MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions), False) = Windows.Forms.DialogResult.No Then
        Else
            If CType(sender, Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
                LayoutListe = CType(FBGetProgrammParameter("LAYOUT_HERSTELLER_UPLOAD_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), String)
            Else
                LayoutListe = CType(FBGetProgrammParameter("LAYOUT_HERSTELLER_UPLOAD_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), String)
            End If
            LightGrid_LoadColumnLayoutOrder(DGVFelder, LayoutListe)
        End If
    End Sub

    ''' <summary>
    ''' PerformClick runs the click logic with the button's new text.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()
    End Sub

    ''' <summary>
    ''' Key handling in the assignment box is delegated to Formular_Lupe.
    ''' </summary>
    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>
    ''' Saves the current row, then simulates a click on every row so the preview runs for each.
    ''' Rows whose preview ends pink are collected, and the list and a check parameter are reported.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim idx As Integer = 0
        Dim Feldliste As New List(Of String)
        Feldliste.Clear()

        ' Compares against the exact preview text that the demo-address lookup sets when it fails.
        If lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>" Then
            MessageBox.Show("Keine gültige Adresse ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Bulk mode stops DGVTabellenfelderClick from saving, so pending edits are saved once here
        ' beforehand.
        FeldzuweisungSpeichern()
        LupenFeldercheck = True
        For idx = 0 To DGVFelder.Rows.Count - 1
            DGVFelder.ScrollToRow(idx)
            ' Column 1 serves as the clicked cell; only its row index matters to
            ' DGVTabellenfelderClick.
            DGVFelder.Rows.Item(idx).Cells(1).Selected = True
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows.Item(idx).Cells(1)))
            Catch ex As Exception
            End Try
            DGVFelder.Refresh()
            ' Pink comes from a "FEHLER" preview, a failed possible-values check, a missing demo
            ' address or no loaded row.
            If lblVorschau.Style.BackColor = Color.LightPink Then
                ' Each field name is listed once, then sorted for the message.
                If Feldliste.Contains(lblFeldname.Text) Then
                    'Do nada
                Else
                    Feldliste.Add(lblFeldname.Text)
                End If
            End If
        Next

        LupenFeldercheck = False
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' A clean run stores 5027 in the check parameter, and a run with errors stores 1000.
        If Feldliste.Count = 0 Then
            Meldung = "Alle Felder konnten zugewiesen werden."
            FBSetProgrammParameter("LUPENCHECK_HST_UPTRANS", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)
        Else
            Feldliste.Sort()
            Meldung = "Folgende Felder enthalten Fehler:" + vbNewLine
            For Each Feld As String In Feldliste
                Meldung = Meldung + Feld + vbNewLine
            Next
            FBSetProgrammParameter("LUPENCHECK_HST_UPTRANS", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing)
        End If
        MessageBox.Show(Meldung)

    End Sub

    ''' <summary>
    ''' PureLightGridMouseScroll returns the row index to load after the wheel step, or a negative
    ''' value when there is none. That row is then loaded like a click.
    ''' </summary>
    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim MausRad As Integer = PureLightGridMouseScroll(e, DGVFelder)

        If MausRad >= 0 Then
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows.Item(MausRad).Cells(1)))
            Catch ex As Exception
            End Try
            DGVFelder.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Checkbox changes are saved when focus leaves the checkbox. DGVTabellenfelderClick detaches
    ''' this handler while it loads a row.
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
    ''' Stopped first so that each pause in typing triggers exactly one lookup.
    ''' </summary>
    Private Sub Timer_BPVorschauDemoAdrNr_Tick(sender As Object, e As EventArgs) Handles Timer_BPVorschauDemoAdrNr.Tick
        Timer_BPVorschauDemoAdrNr.Stop()

        ComboBPVorschauDemoAdrNr_Textchange()
    End Sub


    ''' <summary>
    ''' Loads the demo address and its invoice address into the expression variables, then
    ''' recomputes the preview. On failure it colors the combo and preview pink, disables the
    ''' expression editor and returns.
    ''' </summary>
    Public Sub ComboBPVorschauDemoAdrNr_Textchange()
        Dim AdrNr As String = ""
        Dim erstesmal = False

        AdrNr = ComboBPVorschauDemoAdrNr.Text
        ' Accepts both list entries and typed numbers: "10001 - Muster" gives "10001", and "10001"
        ' stays as it is.
        If InStr(AdrNr, " - ") > 0 Then
            AdrNr = Strings.Left(AdrNr, InStr(AdrNr, " - ") - 1).Trim
        End If
        AdrNr = Trim(AdrNr)

        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()
        ' Seeks on the "Nr" index: the key value is assigned between SetKey and GotoKey, and
        ' GotoKey reports whether an exact match exists.
        BPAdressen.Indices("Nr").Select()
        BPAdressen.SetKey()
        BPAdressen_AdrNr.AsString = AdrNr
        If BPAdressen.GotoKey = False Then
            lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
            Protokoll.WriteErrorEntry("DemoAdresse: *" & AdrNr & "* kann nicht gefunden werden.")
            ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        Else
            lblVorschau.Text = ""
        End If

        ' Formular_Felddarstellung is called with False before the variables are loaded and with
        ' True afterwards.
        Formular_Felddarstellung(False)
        LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)

        'Rechnungsanschrift vorschlagen
        erstesmal = False

        'Anschriften
        If BPAnschriften.IsRanged Then BPAnschriften.CancelRange()
        ' KeyFieldCount = 1 makes GotoKey match on the address number alone within the two-part
        ' AdrNrAnsNr index, landing on the first address record.
        BPAnschriften.Indices("AdrNrAnsNr").Select()
        BPAnschriften.SetKey()
        BPAnschriften_AdrNr.AsString = AdrNr
        BPAnschriften.KeyFieldCount = 1
        If BPAnschriften.GotoKey = False Then
            erstesmal = True
            Protokoll.WriteErrorEntry("Zu dieser Adressnummer wurde keine Standard Rechnungsanschrift gefunden - die erste Anschrift wird verwendet.")
        Else
            ' Walks the address records of this number until one is flagged StdReKZ. erstesmal
            ' stays True when none is flagged or none exists, and is passed on below.
            Do Until BPAnschriften.Eof = True Or BPAnschriften_AdrNr.Text <> AdrNr
                If BooleanNotDBnull(BPAnschriften.Fields("StdReKZ").Value, False) = True Then
                    erstesmal = False
                    IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0)
                    Exit Do
                Else
                    erstesmal = True
                End If
                BPAnschriften.Next()
            Loop
        End If

        ' Loads the record found into the variables under ADRESSEN_RE_ANSCHRIFT.
        LL_GetVariables_From_BP("ANSCHRIFTEN", "ADRESSEN_RE_ANSCHRIFT", False, Nothing, erstesmal, SCSWFlexLizenz.ModulGeschwindigkeit)

        Formular_Felddarstellung(True)

        ' Green tells Feldzuweisung_Textchange that a valid demo address is loaded.
        ComboBPVorschauDemoAdrNr.BackColor = Color.LightGreen

        cmdLL_FX.Enabled = True

        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Recolors the grid differences after each row load, except in bulk-check mode.
    ''' </summary>
    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        If LupenFeldercheck = True Then
        Else
            LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), False)
        End If
    End Sub

    ''' <summary>
    ''' Escape closes the default-value panel only while it is visible.
    ''' </summary>
    Private Sub FrmEinstSyncHerstellerUploadTranslate_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible = True Then
            Formular_cmdVorgabeClose_Click(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Switching the shop reloads the grid with that shop's assignment rows.
    ''' </summary>
    Private Sub ComboSubShop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSubShop.SelectedIndexChanged
        DGVFuellen()
    End Sub
End Class
