' Edits, for each target field of the order-position table VORGANGPOSITION, the formula that fills
' that field from Shopware order-line data, and previews it against one chosen demo order line.
' Load reads the column names of the Shopware order tables and offers demo lines; Shown restores
' the grid layout, picks the demo line, fills the grid from the Firebird table Feldzuweisungen and
' loads the demo row into the LL variables. Selecting a grid row copies its values into the editor
' controls after saving the row that was selected before. Each change to the formula, the HTML
' boxes or the demo line re-evaluates the formula through LL and colours the preview.
' LupenFeldercheck is set only while the check-all button walks every row, and it stops those
' simulated clicks from saving or recolouring.
Imports PureComponents.ActionSet
Imports System.Drawing.Color
Imports ObveZo.mdlGlobal
Imports ObveZo.mdlAllgemein
Imports ObveZo.mdlFBDatenbank
Imports ObveZo.mdlMySQLDatenbank
Imports ObveZo.mdlJTLDatenbank
Imports ObveZo.mdlSCSWFlex
Imports ObveZo.mdlShopwareRest
Imports ObveZo.mdlFeldzuweisungen
Imports ObveZo.LL19
Imports ObveZo.mdlPureComponents
Imports ObveZo.mdlRTF2HTML

Public Class FrmEinstSyncVorgangposition
#Region "Variablen"
    ''' <summary>
    ''' Maps grid column names such as "ID", "FELDZUWEISUNG" or "VORGABE" to their column index in
    ''' DGVFelder; rebuilt by DGVFuellen and read by every row lookup.
    ''' </summary>
    Dim HashSpaltenindex As New Hashtable
    ''' <summary>
    ''' True only while CmdCheckAllForErrors_Click walks the rows; row clicks then skip saving, the
    ''' lock check and the difference colouring.
    ''' </summary>
    Dim LupenFeldercheck As Boolean = False
    ''' <summary>
    ''' While False, Shown shrinks the two HTML check boxes to zero size, so they are not seen but
    ''' still hold and save their values.
    ''' </summary>
    Dim HTML_Uebertragen_Anzeigen As Boolean = False
#End Region
#Region "FormEvents"
    ''' <summary>
    ''' Stores the current grid layout and the demo line text as program parameters, then saves the
    ''' assignment being edited so it is not lost on close.
    ''' </summary>
    Private Sub FrmEinstSyncVorgang_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Layoutname As String
        LupenFeldercheck = False
        Layoutname = LightGrid_SaveColumnLayoutOrder(DGVFelder)
        FBSetProgrammParameter("LAYOUT_VORGANG", FBProgramParameterType.STRING, Layoutname, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("SWVORSCHAUDEMOORDERPOSNR", FBProgramParameterType.STRING, ComboSWVorschauDemoOrderArtNr.Text.ToUpper, "APPPARAMETER", Nothing)
        If lblID.Text <> "" And lblID.Text <> "ID" Then FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' Refreshes the module-level column name lists that ComboSWVorschauDemoNr_Textchange later
    ''' turns into the preview query, and fills the demo combo with sample order lines.
    ''' </summary>
    Private Sub FrmEinstSyncVorgangposition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sql As String
        Dim demoordernr As String
        Protokoll.WriteEntry("Modul: Einstellungen->Vorgangposition wurde aufgerufen", 999)
        S_order_FeldnamenListe.Clear()
        S_order_FeldnamenListe = MySQLGetFieldnames("s_order", False, False)
        S_order_Details_FeldnamenListe.Clear()
        S_order_Details_FeldnamenListe = MySQLGetFieldnames("s_order_details", False, False)
        S_order_Details_attributes_FeldnamenListe.Clear()
        S_order_Details_attributes_FeldnamenListe = MySQLGetFieldnames("s_order_details_attributes", False, False)
        ' The custom products columns are used only when the module is licensed and its table
        ' exists; an empty column list turns the module flag off, so the preview query neither
        ' selects nor joins that table.
        If SCSWFlexLizenz.ModulCustomProducts Then
            s_plugin_custom_products_configuration_hash_Feldnamenliste.Clear()
            s_plugin_custom_products_configuration_hash_Feldnamenliste = MySQLGetFieldnames("s_plugin_custom_products_configuration_hash", False, False)
            If s_plugin_custom_products_configuration_hash_Feldnamenliste.Count = 0 Then
                Protokoll.WriteEntry("Die Tabelle: 's_plugin_custom_products_configuration_hash' wurde nicht gefunden - das Plugin ist nicht im Shop vorhanden - die Felder dazu können nicht eingeblendet werden.", 999)
                SCSWFlexLizenz.ModulCustomProducts = False
            End If
        End If
        ComboSWVorschauDemoOrderArtNr.Items.Clear()
        'Sofern die Daten in der Shopware Tabelle "s_order" vorhanden sind - werden diese aufgefüllt
        sql = "SELECT "
        sql = sql & "   `s_order_details`.`id`,"
        sql = sql & " `s_order_details`.`ordernumber`,"
        sql = sql & " `s_order_details`.`articleordernumber`,"
        sql = sql & " `s_order_details`.`name`"
        sql = sql & " FROM "
        sql = sql & " `s_order_details`"
        ' Lines whose ordernumber is '0' are skipped here and in the second query, so only lines
        ' that belong to a numbered order are offered.
        sql = sql & " where s_order_details.ordernumber<>'0'"
        sql = sql & " limit 10;"
        MySQLFillDataset("sorderdetailslimit", 630, "", sql, "")
        For Each r As DataRow In MySQLDataset.Tables("sorderdetailslimit").Rows
            demoordernr = r("id").ToString & " - " & r("ordernumber").ToString & " - " & r("articleordernumber").ToString & " - " & r("name").ToString
            ComboSWVorschauDemoOrderArtNr.Items.Add(demoordernr)
        Next

        ' With more than 30 lines in the shop, the 20 newest lines (highest id first) are added
        ' after the first 10, so both old and recent examples can be picked.
        If MySQLGetRecordcount("s_order_details", "") > 30 Then
            sql = "SELECT "
            sql = sql & "   `s_order_details`.`id`,"
            sql = sql & " `s_order_details`.`ordernumber`,"
            sql = sql & " `s_order_details`.`articleordernumber`,"
            sql = sql & " `s_order_details`.`name`"
            sql = sql & " FROM "
            sql = sql & " `s_order_details`"
            sql = sql & " where s_order_details.ordernumber<>'0'"
            sql = sql & " ORDER BY"
            sql = sql & " `s_order_details`.`id` DESC"
            sql = sql & " limit 20;"
            MySQLFillDataset("sorderdetailslimit", 630, "", sql, "")
            For Each r As DataRow In MySQLDataset.Tables("sorderdetailslimit").Rows
                demoordernr = r("id").ToString & " - " & r("ordernumber").ToString & " - " & r("articleordernumber").ToString & " - " & r("name").ToString
                ComboSWVorschauDemoOrderArtNr.Items.Add(demoordernr)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The order here matters: the demo text is set while its handler is detached, the grid is
    ''' filled and laid out, and only then are the demo row loaded and the first preview run.
    ''' </summary>
    Private Sub FrmEinstSyncVorgangposition_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim demoordernr As String = ""
        Dim Layoutname = ""
        ' The layout is read before the grid is filled; it is applied once DGVFuellen has set the
        ' data source.
        Layoutname = FBGetProgrammParameter("LAYOUT_VORGANG", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        GetAlleFormularControls(Me)
        Formular_DontShowIDEInformation(Me)

        LupenFeldercheck = False
        demoordernr = StringNOTDBNull(FBGetProgrammParameter("SWVORSCHAUDEMOORDERPOSNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        ' Detached so that setting the text below does not start the one-second timer; the demo
        ' row is loaded once by the direct call after the handler is attached again.
        RemoveHandler ComboSWVorschauDemoOrderArtNr.TextChanged, AddressOf ComboSWVorschauDemoOrderArtNr_TextChanged
        Try
            If demoordernr <> "" Then
                ComboSWVorschauDemoOrderArtNr.Text = demoordernr
            Else
                ' With no stored demo line the first entry is taken; if the combo has no items
                ' this throws, the empty Catch ignores it and the combo stays empty.
                ComboSWVorschauDemoOrderArtNr.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        DGVFuellen()
        LightGrid_LoadColumnLayoutOrder(DGVFelder, Layoutname)
        Formular_CheckGesperrt()
        ' Colours the rows whose assignment differs from their default; the flag True is passed
        ' only here, while LblFeldname_TextChanged passes False.
        LightGrid_Unterschiede_einfaerben(DGVFelder, CInt(HashSpaltenindex("FELDZUWEISUNG")), CInt(HashSpaltenindex("VORGABE")), True)
        ' Attached only now, after the saved layout has been loaded; from here on a text change of
        ' the button runs its click handler, which asks and loads one of the two default layouts.
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged
        If HTML_Uebertragen_Anzeigen = False Then
            chkHTML.Size = New Size(0, 0)
            chkHTML_Schriftart.Size = New Size(0, 0)
        End If
        AddHandler ComboSWVorschauDemoOrderArtNr.TextChanged, AddressOf ComboSWVorschauDemoOrderArtNr_TextChanged
        ' Loads the demo row into the LL variables and runs the first preview; any later change of
        ' the demo text is delayed by Timer_VorschauDemoNr.
        ComboSWVorschauDemoNr_Textchange()

        ' The preview is refreshed only when Formular_DGVShowFirstRow reports True.
        If Formular_DGVShowFirstRow(HashSpaltenindex) = True Then Feldzuweisung_Textchange()
    End Sub

#End Region
    ''' <summary>
    ''' Wires the apply and close buttons of the default panel to the shared handlers before the
    ''' panel is opened.
    ''' </summary>
    Private Sub CmdVorgabe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVorgabe.Click
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click
        Formular_VorgabeClick(Me)
        Exit Sub
    End Sub
#Region "Standards"
    ''' <summary>
    ''' Loads only the visible rows with direction DOWN for VORGANGPOSITION, sorted by field name,
    ''' and binds them to the grid; Formular_DGVFuellen returns the column index map kept in
    ''' HashSpaltenindex.
    ''' </summary>
    Sub DGVFuellen()
        Dim sql As String
        HashSpaltenindex.Clear()

        sql = "Select * from Feldzuweisungen where "
        sql = sql & "(Zieltabelle='VORGANGPOSITION') AND "
        sql = sql & "UPORDOWN='DOWN'  and invisible=0 order by feldname;"
        FBFillDataset("FELDZUWEISUNGEN", 180, "", sql, "", Nothing, Nothing)

        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")
        Exit Sub
    End Sub
    ''' <summary>
    ''' Clicks on header positions (negative row index) are ignored; every real click, selection,
    ''' wheel step and the check-all loop ends in DGVTabellenfelderClick.
    ''' </summary>
    Private Sub DGVFelder_CellClick(ByVal source As Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        Dim Zeile As Integer

        Zeile = e.Cell.Row.Index
        If Zeile < 0 Then Exit Sub
        DGVTabellenfelderClick(e)
    End Sub
    ''' <summary>
    ''' A locked field cannot be opened in the formula editor; otherwise a double click acts like
    ''' pressing the formula button.
    ''' </summary>
    Private Sub DGVFelder_CellDoubleClick(ByVal source As Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        If chkGesperrt.Checked = True Then
            MessageBox.Show("Gesperrt!")
            Exit Sub
        End If
        cmdLL_FX.PerformClick()
    End Sub
    ''' <summary>
    ''' Turns a row selection, for example by keyboard, into the same path as a click; any error
    ''' while doing so is ignored.
    ''' </summary>
    Private Sub DGVFelder_RowSelected(ByVal sender As System.Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Try
            Dim scea As New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell)
            DGVFelder_CellClick(DGVFelder, scea)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the values of the clicked row into the editor controls and builds the grid header
    ''' text for that field.
    ''' </summary>
    Public Sub DGVTabellenfelderClick(ByVal Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)
        Dim Prufung As Boolean = True
        Dim Text As String
        Dim Translate(2) As String
        Dim Laenge As Integer
        Laenge = 0

        ' lblID still holds the id of the previously shown row here, so that row's edits are saved
        ' before its controls are overwritten; in check-all mode this save is skipped.
        If LupenFeldercheck = False Then
            If lblID.Text <> "" And lblID.Text <> "ID" Then FeldzuweisungSpeichern()
        End If
        ' Detached so that setting the check boxes below neither saves a half-loaded row nor runs
        ' the preview; they are attached again at the end.
        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' Kept in a shared flag that Feldzuweisung_Textchange reads when it decides whether an
        ' empty preview is an error.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("PFLICHT")).Text, False)
        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("POSSIBLEVALUES")).Text, "")
        lblFeldname.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("FELDNAME")).Text, "")
        lblID.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("ID")).Text, "")
        lblZielTabelle.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("ZIELTABELLE")).Text, "")
        lblFeldbeschreibung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("FELDBESCHREIBUNG")).Text, "")

        chkFeldNoUpdate.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("FELDNOUPDATE")).Text, False)
        chkHTML.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("HTML")).Text, False)
        chkHTML_Schriftart.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("HTML_SCHRIFTART")).Text, False)
        chkinaktiv.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("INAKTIV")).Text, False)

        lblFeldTyp.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("FELDTYP")).Text, "")
        txtVorgabe.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("VORGABE")).Text, "")
        chkGesperrt.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("GESPERRT")).Text, False)
        ' Raises TextChanged and so runs the preview when the text differs from the previous row;
        ' an unchanged text runs it by a direct call. lblID, lblFeldname, lblFeldTyp and the HTML
        ' boxes must already hold this row's values at this point.
        If txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("FELDZUWEISUNG")).Text, "") Then Feldzuweisung_Textchange()
        txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("FELDZUWEISUNG")).Text, "")
        Laenge = IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(Me.HashSpaltenindex("FELDLAENGE")).Text, 0)

        ' Builds the header text; for a field LEISTDAT of type DATE with length 0 it is "LEISTDAT
        ' - DATE : " plus the description, and a length of 40 would add "(40)" after the type.
        Text = lblFeldname.Text & " - " & lblFeldTyp.Text
        If Laenge > 0 Then Text = Text & "(" & Laenge.ToString & ")"
        Text = Text & " : " & lblFeldbeschreibung.Text
        If chkGesperrt.Checked = True Then Text = Text & " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"
        ' An empty assignment marks a required field pink with an error and an optional field
        ' plain green; a filled assignment keeps the colour set by the preview.
        Select Case Feldzuweisung_Ist_Pflichtfeld
            Case True
                If Prufung = True And txtFeldzuweisung.Text.Trim = "" Then
                    lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
                    lblVorschau.Style.BackColor = LightPink
                End If
            Case False
                If txtFeldzuweisung.Text.Trim = "" Then
                    lblVorschau.Text = ""
                    lblVorschau.Style.BackColor = LightGreen
                End If
        End Select
        DGVFelder.StatusRowText = Text
        DGVFelder.HeaderText = Text
        ' Skipped in check-all mode, where each row is only evaluated.
        If LupenFeldercheck = False Then Formular_CheckGesperrt()
        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus
        ' Allows fields to be dropped into the formula box once a row is loaded.
        txtFeldzuweisung.AllowDrop = True
        Exit Sub

    End Sub

    ''' <summary>
    ''' Writes the editor values of the row named by lblID to Feldzuweisungen; without a selected id
    ''' it does nothing.
    ''' </summary>
    Sub FeldzuweisungSpeichern()
        Dim sql As String
        Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim r As DataRow

        If lblID.Text = "" Or lblID.Text = "ID" Then Exit Sub

        sql = "Update Feldzuweisungen set "
        sql = sql & " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
        sql = sql & " where id=@id;"
        cmd = New FirebirdSql.Data.FirebirdClient.FbCommand(sql)
        cmd.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)
        ' The check boxes are stored as the text "True" or "False", in the database and in the
        ' cached row alike.
        cmd.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)
        cmd.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)
        cmd.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)
        cmd.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)
        cmd.Parameters.AddWithValue("@ID", CInt(lblID.Text))
        ' On failure the user is told and the cached grid row is left unchanged, so it still shows
        ' what is in the database.
        If Not FBExecuteQueryWithParameter(cmd).Result Then
            cmd.Dispose()
            Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Exit Sub
        End If

        Try
            cmd.Dispose()
        Catch ex As Exception
        End Try

        ' Rows.Find looks up the row by the table's primary key; updating the cached row lets the
        ' grid show the new values and CHANGETIME without reloading from Firebird.
        r = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
        If IsNothing(r) = False Then
            r.BeginEdit()
            r("FELDZUWEISUNG") = txtFeldzuweisung.Text
            r("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString
            r("HTML") = chkHTML.Checked.ToString
            r("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString
            r("INAKTIV") = chkinaktiv.Checked.ToString
            r("CHANGETIME") = Now
            r.EndEdit()
        End If

    End Sub
#End Region

#Region "LL Funktionen"
    ''' <summary>
    ''' Opens the formula editor for the current field through the shared form helper.
    ''' </summary>
    Private Sub CmdLL_FX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLL_FX.Click
        Formular_LL_FX_Click(Me, "")
    End Sub

#End Region

#Region "FormelExperteFunktionen "
    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Feldzuweisung_Textchange()
    End Sub
    ''' <summary>
    ''' Evaluates the current formula against the demo row and shows the result in lblVorschau,
    ''' coloured green for a usable value and pink for an error or a value outside the allowed list.
    ''' </summary>
    Sub Feldzuweisung_Textchange()
        Dim NeuTextChanged As Boolean = False
        Dim Zielfeld As String
        Dim Feldzuweisung As String
        Dim UsedIdentifierList As String
        Dim Sonderzeichen As Boolean

        lblPlausibilitätsprüfung.Visible = False
        ' A pink demo combo means the demo row could not be loaded, so no evaluation is tried and
        ' the formula button is disabled.
        If ComboSWVorschauDemoOrderArtNr.BackColor = Color.LightPink Then
            lblVorschau.Text = "<DIE DEMO BESTELLPOSITION KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE BESTELLPOSITION EINTRAGEN>"
            lblVorschau.Style.BackColor = LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If
        If lblID.Text = "" Or lblID.Text = "ID" Then
            lblVorschau.Text = "<KEIN ZIELFELD AUSGEWÄHLT>"
            lblVorschau.Style.BackColor = LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If
        Meldung = "Daten für Bestellposition: " & ComboSWVorschauDemoOrderArtNr.Text & " werden eingelesen."
        Protokoll.WriteEntryProcedure(Meldung, 999)

        cmdLL_FX.Enabled = True
        txtFeldzuweisung.BackColor = LightGreen
        lblVorschau.Style.BackColor = White
        Feldzuweisung = txtFeldzuweisung.Text
        Zielfeld = lblFeldname.Text
        Try
            LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper)
        Catch ex As Exception
            Meldung = "Feldtyp kann nicht bestimmt werden: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
        End Try
        ' The LL field definitions are rebuilt only when the target field differs from the one
        ' prepared last time; Formular_FX_LetztesZielFeld is shared state and is updated at once.
        If lblFeldname.Text <> Formular_FX_LetztesZielFeld Then
            NeuTextChanged = True
            Formular_FX_LetztesZielFeld = lblFeldname.Text
            LL_Define_Fields(lblFeldname.Text, True)
        End If
        ' Whether LL has any fields defined selects the flag passed to EvaluateExpression below.
        If LL.Fields.Count > 0 Then
            Sonderzeichen = True
        Else
            Sonderzeichen = False
        End If

        ' An empty formula clears the stored list of used identifiers; any database error here is
        ' ignored.
        If Feldzuweisung = "" Then
            lblVorschau.Text = ""
            Try
                Dim SQLCommand As New FirebirdSql.Data.FirebirdClient.FbCommand("Update Feldzuweisungen set UsedIdentifiers=@UsedIdentifiers where ID=@ID;")
                SQLCommand.Parameters.AddWithValue("@UsedIdentifiers", "")
                SQLCommand.Parameters.AddWithValue("@ID", CInt(lblID.Text))
                FBExecuteQueryWithParameter(SQLCommand)
                SQLCommand.Dispose()
            Catch ex As Exception
            End Try
        Else
            Try
                ' The identifiers used by the formula are stored for this field on each
                ' evaluation, before the expression is run.
                UsedIdentifierList = LL_Get_UsedIdentifierslist(Feldzuweisung)

                Dim SQLCommand As New FirebirdSql.Data.FirebirdClient.FbCommand("Update Feldzuweisungen set UsedIdentifiers=@UsedIdentifiers where ID=@ID;")
                SQLCommand.Parameters.AddWithValue("@UsedIdentifiers", UsedIdentifierList)
                SQLCommand.Parameters.AddWithValue("@ID", CInt(lblID.Text))
                FBExecuteQueryWithParameter(SQLCommand)
                SQLCommand.Dispose()
                ' LL marks line breaks with "¶", which are turned into real line breaks for the
                ' preview.
                lblVorschau.Text = Replacestr(LL.EvaluateExpression(Feldzuweisung, Sonderzeichen), "¶", vbNewLine)
                If lblPossibleValues.Text.Trim <> "" Then
                    'Prüfung - ob der richtige Wert in das Feld übertragen wird.

                    If Array.IndexOf(Split(lblPossibleValues.Text.ToUpper, ","), lblVorschau.Text.ToUpper) < 0 Then
                        'Fehler wird angezeigt, wenn die Vorschau einen anderen Feldinhalt ergibt als den der erwartet wird
                        'in üblichen Fällen wird aber in jedem Case nur einer der Werte aus "lblPossibleValues" enthalten sein
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbNewLine & "Die möglichen Werte wären: " & vbNewLine & lblPossibleValues.Text
                        lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = LightPink
                    Else
                        lblPlausibilitätsprüfung.Visible = False
                    End If
                Else
                    lblPlausibilitätsprüfung.Visible = False
                End If
            Catch ex As Exception
                ' The error text begins with "FEHLER", so the check below colours it pink and ends
                ' the method.
                Meldung = "FEHLER:" & ex.Message
                lblVorschau.Text = Meldung
                Protokoll.WriteErrorEntry("Vorgang: Feldzuweisung Textchange:" & Meldung)
            End Try

        End If
        ' A required field whose formula yields only blanks is reported as an error even if the
        ' evaluation succeeded.
        If Feldzuweisung_Ist_Pflichtfeld = True And lblVorschau.Text.Trim = "" Then
            lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        End If
        If lblVorschau.Text.StartsWith("FEHLER") Then
            lblVorschau.Style.BackColor = LightPink
            Exit Sub
        Else
            ' A preview already coloured pink by the allowed-values check stays pink.
            If lblPlausibilitätsprüfung.Visible = False Then lblVorschau.Style.BackColor = LightGreen
        End If
        ' The HTML conversion runs only on successful previews; the font option is passed as the
        ' text "TRUE" or "FALSE".
        If chkHTML.Checked Then
            If chkHTML_Schriftart.Checked Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "TRUE")
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "FALSE")
            End If

        End If

    End Sub
    ''' <summary>
    ''' Restarts a one-second timer on every keystroke, so the demo row is fetched only once the
    ''' text has been left unchanged for a second.
    ''' </summary>
    Private Sub ComboSWVorschauDemoOrderArtNr_TextChanged(sender As Object, e As EventArgs)
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub
    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub
    ''' <summary>
    ''' Runs the preview at once with the variables already loaded; the text change of the same
    ''' selection also restarts the timer, which then loads the newly chosen row and previews again.
    ''' </summary>
    Private Sub ComboSWVorschauDemoOrderArtNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSWVorschauDemoOrderArtNr.SelectedIndexChanged
        Feldzuweisung_Textchange()
    End Sub


#End Region
#Region "Vorgaben"
    ''' <summary>
    ''' After a confirmed question, refreshes the VORGANGPOSITION field list, stores the current
    ''' Shopware version as its list version, writes fixed defaults and reloads the grid.
    ''' </summary>
    Private Sub CmdFeldListeAktualisieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFeldListeAktualisieren.Click
        Dim Zieltabelle As New List(Of String)
        Dim Commandstr As String
        Dim Feldname As String
        Dim Vorgabe As String
        Dim HashTransform As New Hashtable

        ' Only a No answer stops; No is also the default button.
        If MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.No Then
            Zieltabelle.Clear()
            Zieltabelle.Add("VORGANGPOSITION")
            Cursor.Current = Cursors.WaitCursor
            If Feldzuweisungsliste_BP_aktualisieren(Zieltabelle) = True Then
                FBSetProgrammParameter("FELDLISTEVERSION_VORGPOS", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)
                HashTransform.Clear()

                ' Sets the default of LEISTDAT to the date of the order time; more fields can be
                ' added to this table of field name and default expression.
                HashTransform.Add("LEISTDAT", "date(sorderdetails.sorder_ordertime)")
                For Each Eintrag As DictionaryEntry In HashTransform
                    Feldname = Eintrag.Key.ToString
                    Vorgabe = Eintrag.Value.ToString
                    Commandstr = "Update Feldzuweisungen set Vorgabe=@Vorgabe where Feldname=@Feldname and Zieltabelle='VORGANGPOSITION';"
                    Dim cmd As FirebirdSql.Data.FirebirdClient.FbCommand = New FirebirdSql.Data.FirebirdClient.FbCommand(Commandstr, FB_Tabellen)
                    cmd.Parameters.AddWithValue("@Vorgabe", Vorgabe)
                    cmd.Parameters.AddWithValue("@Feldname", Feldname)
                    FBExecuteQueryWithParameter(cmd)
                    cmd.Dispose()
                Next
                DGVFuellen()
            End If
        End If
        ' Runs on every path, including a cancelled question or a failed refresh.
        Cursor.Current = Cursors.Default
        Exit Sub
    End Sub

    ''' <summary>
    ''' The button text selects the action: "LAYOUT" does nothing, "2 ZEILEN" loads the two-line
    ''' default layout and any other text loads the one-line default layout, each after a
    ''' confirmation.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim Layoutname As String

        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "LAYOUT" Then Exit Sub

        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
            Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
        Else
            Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
        End If
        If MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
            Layoutname = FBGetProgrammParameter("LAYOUT_VORGANG_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        Else
            Layoutname = FBGetProgrammParameter("LAYOUT_VORGANG_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        End If
        LightGrid_LoadColumnLayoutOrder(DGVFelder, Layoutname)
    End Sub
    ''' <summary>
    ''' Lets a change of the button text act like a click; it is attached only at the end of Shown.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()
    End Sub

    ''' <summary>
    ''' Key presses in the formula box go to the shared helper Formular_Lupe.
    ''' </summary>
    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>
    ''' Evaluates every row's formula against the demo row and lists the fields whose preview turned
    ''' pink.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim Fehlerhafte_Felder As New List(Of String)

        Fehlerhafte_Felder.Clear()
        ' Without a loaded demo row every preview would be pink, so the check is refused.
        If ComboSWVorschauDemoOrderArtNr.BackColor = Color.LightPink Then
            MessageBox.Show("Keine gültige Bestellposition-ID ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' Saves the current edit first, because the simulated clicks below do not save while
        ' LupenFeldercheck is True.
        FeldzuweisungSpeichern()
        LupenFeldercheck = True
        For ZeileNr = 0 To DGVFelder.Rows.Count - 1
            DGVFelder.ScrollToRow(ZeileNr)
            DGVFelder.Rows(ZeileNr).Cells(1).Selected = True
            Try
                ' The simulated click loads the row and, through the formula text change or the
                ' direct call, runs the preview synchronously, so lblVorschau belongs to this row
                ' when its colour is read below.
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(ZeileNr).Cells(1)))
            Catch ex As Exception
            End Try
            DGVFelder.Refresh()
            If lblVorschau.Style.BackColor = LightPink Then
                If Fehlerhafte_Felder.Contains(lblFeldname.Text) = False Then
                    Fehlerhafte_Felder.Add(lblFeldname.Text)
                End If
            End If

        Next
        LupenFeldercheck = False
        Cursor.Current = Cursors.Default

        ' Stores one fixed value when every field passed and another when any field failed, and
        ' shows the sorted list of failing fields once.
        If Fehlerhafte_Felder.Count = 0 Then
            Meldung = "Alle Felder konnten zugewiesen werden."
            FBSetProgrammParameter("LUPENCHECK_VORGPOS", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)
        Else
            Fehlerhafte_Felder.Sort()
            Meldung = "Folgende Felder enthalten Fehler:" & vbNewLine
            For Each ft In Fehlerhafte_Felder
                Meldung = Meldung & ft & vbNewLine
            Next
            FBSetProgrammParameter("LUPENCHECK_VORGPOS", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing)
        End If
        MessageBox.Show(Meldung)
    End Sub

    ''' <summary>
    ''' PureLightGridMouseScroll returns the row to show after a wheel step, or a negative value
    ''' when there is none; the row is then loaded like a click.
    ''' </summary>
    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim ZeileNr As Integer
        ZeileNr = PureLightGridMouseScroll(e, DGVFelder)
        If ZeileNr >= 0 Then
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(ZeileNr).Cells(1)))
            Catch ex As Exception
            End Try
            DGVFelder.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Leaving any of these check boxes saves the current row at once.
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
    ''' Fires once a second after the last text change of the demo combo; it stops itself so the row
    ''' is loaded only once.
    ''' </summary>
    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        Timer_VorschauDemoNr.Stop()
        ComboSWVorschauDemoNr_Textchange()
    End Sub
    ''' <summary>
    ''' Loads the selected demo order line with its order, its attributes and optional custom
    ''' product data into the LL variables and then re-runs the preview.
    ''' </summary>
    Sub ComboSWVorschauDemoNr_Textchange()
        Dim demoordernr As String = ""
        Dim Liste As New List(Of String)

        demoordernr = ComboSWVorschauDemoOrderArtNr.Text
        ' Combo entries look like "id - ordernumber - articleordernumber - name", so only the id
        ' before the first " - " is kept: "123 - 20001 - SW1 - Shirt" gives "123"; typed text
        ' without " - " is used whole.
        If InStr(demoordernr, " - ") > 0 Then
            demoordernr = Microsoft.VisualBasic.Left(demoordernr, InStr(demoordernr, " - ") - 1).Trim
        End If
        demoordernr = Trim(demoordernr)
        ' An empty id changes nothing, and the previously loaded demo row stays in use.
        If demoordernr <> "" Then
            'MySQL 
            Protokoll.WriteEntry("------------ Demo Bestellposition ID: " & demoordernr & " ------------", 999)
            Dim sql = "Select " & vbNewLine
            ' Each column gets an alias of table prefix plus column name, for example
            ' s_order_details.price becomes sorderdetails_price and s_order.id becomes sorder_id,
            ' so equal column names of the joined tables stay apart as LL variables.
            For Each FeldName In S_order_Details_FeldnamenListe
                sql = sql & " `s_order_details`.`" & FeldName & "` as sorderdetails_" & FeldName & "," & vbNewLine
            Next
            For Each FeldName In S_order_Details_attributes_FeldnamenListe
                sql = sql & " `s_order_details_attributes`.`" & FeldName & "` as sorderdetailsattributes_" & FeldName & "," & vbNewLine
            Next
            For Each FeldName In S_order_FeldnamenListe
                sql = sql & " `s_order`.`" & FeldName & "` as sorder_" & FeldName & "," & vbNewLine
            Next
            If SCSWFlexLizenz.ModulCustomProducts Then
                For Each FeldName In s_plugin_custom_products_configuration_hash_Feldnamenliste
                    sql = sql & " `s_plugin_custom_products_configuration_hash`.`" & FeldName & "` as splugincustomproductsconfigurationhash_" & FeldName & "," & vbNewLine
                Next
            End If
            ' vbNewLine is two characters, so cutting three removes the trailing comma and line
            ' break left by the last column.
            If sql.EndsWith("," & vbNewLine) Then sql = Microsoft.VisualBasic.Left(sql, sql.Length - 3)
            sql = sql & vbNewLine
            sql = sql & " FROM "
            sql = sql & " `s_order_details`" & vbNewLine
            ' Outer joins keep the order line even when it has no attribute row, order row or
            ' custom product entry; those columns then come back empty.
            sql = sql & " LEFT OUTER JOIN `s_order_details_attributes` ON (`s_order_details_attributes`.`detailID` = `s_order_details`.`id`)" & vbNewLine
            sql = sql & " LEFT OUTER JOIN `s_order` ON (`s_order_details`.`orderID` = `s_order`.`id`)" & vbNewLine
            If SCSWFlexLizenz.ModulCustomProducts Then
                sql = sql & " LEFT OUTER JOIN `s_plugin_custom_products_configuration_hash` ON (`s_order_details_attributes`.`swag_custom_products_configuration_hash` = `s_plugin_custom_products_configuration_hash`.`hash`)" & vbNewLine

            End If
            sql = sql & "  Where ("
            ' The id is escaped and quoted before it is put into the statement.
            sql = sql & " s_order_details.id = '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(demoordernr) & "');"
            If IsIde() Then Protokoll.WriteEntry(sql, 999)
            MySQLFillDataset("sorderdetails", 620, "", sql, "")
            Try
                ' An unknown id marks the combo pink, which blocks the preview and the check-all
                ' button until a valid line is loaded.
                If MySQLDataset.Tables("sorderdetails").Rows.Count = 0 Then
                    lblVorschau.Text = "<DIE DEMO ARTIKELBESTELLUNG KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ID EINTRAGEN>"
                    ComboSWVorschauDemoOrderArtNr.BackColor = LightPink
                    lblVorschau.Style.BackColor = LightPink
                    cmdLL_FX.Enabled = False
                    Protokoll.WriteEntryProcedure(sql, 10)
                    Exit Sub
                Else
                    lblVorschau.Text = ""
                End If
            Catch ex As Exception
                Meldung = "Ein Fehler ist bei der SQL Abfrage aufgetreten - der Vorgang kann nicht fortgesetzt werden:" & ex.Message & vbNewLine
                Meldung = Meldung & sql
                Protokoll.WriteErrorEntry(Meldung)
                Exit Sub
            End Try

            ' The variables are replaced only from the first result row.
            Formular_Felddarstellung(False)
            LL.Variables.Clear()
            LL.Variables.AddFromDataRow(MySQLDataset.Tables("sorderdetails").Rows(0))
            Formular_Felddarstellung(True)
            ' Must come before the preview call, because Feldzuweisung_Textchange refuses to
            ' evaluate while the combo is pink.
            ComboSWVorschauDemoOrderArtNr.BackColor = Color.LightGreen
            cmdLL_FX.Enabled = True
            Feldzuweisung_Textchange()
        End If

    End Sub
    ''' <summary>
    ''' Only for the AUSLAG fields: reads the active Shopware shops and opens FrmRelationen next to
    ''' the main form; with no shops found only a message is shown.
    ''' </summary>
    Private Sub CmdRelations_Click(sender As Object, e As EventArgs) Handles cmdRelations.Click
        Dim sql As String
        Dim Ziel As String
        Dim anzahl As Integer
        Select Case lblFeldname.Text.ToUpper
            Case "AUSLAG", "AUSLAGINFONR", "AUSLAGNR"
                sql = "Select id,name from s_core_shops where active=1;"
                Ziel = "s_core_shops"

                ' An open relations window is closed first, so it is shown again with the new
                ' data.
                If FrmRelationen.Visible = True Then FrmRelationen.Close()
                MySQLFillDataset("Relationen", 350, "", sql, "")
                Try
                    anzahl = MySQLDataset.Tables("Relationen").Rows.Count
                Catch ex As Exception
                    Protokoll.WriteErrorEntry("Fehler: cmdRelations: " & ex.Message & vbNewLine & sql)
                    anzahl = 0
                End Try

                If anzahl = 0 Then
                    MessageBox.Show("Kann keine Einträge finden.")
                    Exit Sub
                End If
                FrmRelationen.Show()

                Try
                    FrmRelationen.Left = FrmHauptForm.Left
                    FrmRelationen.Top = FrmHauptForm.Top + 100
                    If Ziel.Length > 0 Then FrmRelationen.Text = Ziel

                Catch ex As Exception
                End Try


        End Select

    End Sub

    ''' <summary>
    ''' Each field change updates the relations button and, outside the check-all loop, recolours
    ''' the rows whose assignment differs from their default.
    ''' </summary>
    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        CMDRelationCheck()
        If LupenFeldercheck = False Then LightGrid_Unterschiede_einfaerben(DGVFelder, CInt(HashSpaltenindex("FELDZUWEISUNG")), CInt(HashSpaltenindex("VORGABE")), False)
    End Sub
    ''' <summary>
    ''' The relations button is shown only for the AUSLAG fields; for any other field it is hidden
    ''' together with an open relations window.
    ''' </summary>
    Sub CMDRelationCheck()
        Select Case lblFeldname.Text.ToUpper
            Case "AUSLAG", "AUSLAGINFONR", "AUSLAGNR"

                cmdRelations.Text = "mögliche Shopware Subshops"
                cmdRelations.Visible = True
            Case Else
                cmdRelations.Visible = False
                If FrmRelationen.Visible = True Then FrmRelationen.Hide()
        End Select
    End Sub
    ''' <summary>
    ''' Escape closes the default panel only while it is visible, which is judged by txtVorgabe.
    ''' </summary>
    Private Sub FrmEinstSyncVorgangposition_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible = True Then
            Formular_cmdVorgabeClose_Click(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Asks for an order number, adds all of that order's lines to the demo combo and selects the
    ''' last one.
    ''' </summary>
    Private Sub ChkSearchID_Click(sender As Object, e As EventArgs) Handles chkSearchID.Click
        Dim OrderNumber As String = ""
        Dim demoordernr As String = ""
        Dim sql As String

        OrderNumber = InputBox("Um die alle Vorgangpositionen eines bestimmten Vorgangs zu erhalten geben Sie hier die bekannte ORDERNUMBER / Bestellnummer ein.", "Ordernumber -> ID = ?", )
        ' An empty answer, which InputBox also returns on cancel, ends without a query.
        If OrderNumber = "" Then Exit Sub

        OrderNumber = Trim(OrderNumber)
        sql = "SELECT "
        sql = sql & " `s_order_details`.`id`,"
        sql = sql & " `s_order_details`.`ordernumber`,"
        sql = sql & " `s_order_details`.`articleordernumber`,"
        sql = sql & " `s_order_details`.`name`"
        sql = sql & " FROM "
        sql = sql & " `s_order_details`"
        sql = sql & " where s_order_details.ordernumber='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(OrderNumber) & "'"
        MySQLFillDataset("sorderdetailslimit", 630, "", sql, "")
        If IsNothing(MySQLDataset.Tables("sorderdetailslimit")) Then
            MessageBox.Show("Ordernumber kann nicht gefunden werden.")
            Exit Sub
        End If
        If MySQLDataset.Tables("sorderdetailslimit").Rows.Count = 0 Then
            MessageBox.Show("Ordernumber kann nicht gefunden werden.")
            Exit Sub
        End If
        For Each r As DataRow In MySQLDataset.Tables("sorderdetailslimit").Rows
            demoordernr = r("id").ToString & " - " & r("ordernumber").ToString & " - " & r("articleordernumber").ToString & " - " & r("name").ToString
            ' The lines are appended to the entries already in the combo.
            ComboSWVorschauDemoOrderArtNr.Items.Add(demoordernr)
        Next
        ' Setting the text starts the one-second timer, after which the last listed line is loaded
        ' as the demo row.
        ComboSWVorschauDemoOrderArtNr.Text = demoordernr
    End Sub


#End Region
End Class
