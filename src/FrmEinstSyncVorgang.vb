''' <summary>
''' Edits the field assignments for the VORGANG target: each grid row is a Feldzuweisungen record
''' from the Firebird database, and its formula is evaluated live against one demo order read from
''' the shop's MySQL database. Load caches the column lists of the order-related tables, and Shown
''' restores the grid layout and the chosen demo order before it wires the text-change handlers.
''' ComboSWVorschauDemoNr_Textchange turns the chosen order into one row of aliased columns and
''' loads it into LL19.LL.Variables. Choosing a row by click, selection, mouse wheel or the
''' check-all loop first saves the row being left through FeldzuweisungSpeichern, then
''' DGVTabellenfelderClick copies the new row into the detail controls and Feldzuweisung_Textchange
''' computes the colored preview. HashSpaltenindex, LupenFeldercheck and the shared preview controls
''' tie these steps together, so the column map must exist before any row is read and a demo order
''' must be loaded before a preview can succeed.
''' </summary>
Public Class FrmEinstSyncVorgang

    ''' <summary>
    ''' Maps the grid's column names in upper case, such as FELDZUWEISUNG, VORGABE and ID, to cell
    ''' indexes. DGVFuellen rebuilds it from the result of Formular_DGVFuellen, and every cell read
    ''' in DGVTabellenfelderClick and every coloring call goes through it, so it must be filled
    ''' before any row is handled. ReloadDatagrid rebinds the grid without rebuilding it, which
    ''' assumes the column set stays the same.
    ''' </summary>
    Private HashSpaltenindex As New Hashtable
    ''' <summary>
    ''' True only while CmdCheckAllForErrors_Click walks the rows. During that time
    ''' DGVTabellenfelderClick neither saves the row being left nor re-evaluates locks, and
    ''' LblFeldname_TextChanged skips the grid recoloring. FormClosing and Shown reset it to False.
    ''' </summary>
    Private LupenFeldercheck As Boolean = False
    ''' <summary>
    ''' When False, Shown shrinks chkHTML and chkHTML_Schriftart to zero size so they cannot be
    ''' seen; their values are still loaded for each row and saved with it.
    ''' </summary>
    Private HTML_Uebertragen_Anzeigen As Boolean = False

    ''' <summary>
    ''' Persists the user's view before the form goes away: the grid column layout, the demo order
    ''' text, and then the formula of the row still shown, so edits that no row change has saved yet
    ''' are written.
    ''' </summary>
    Private Sub FrmEinstSyncVorgang_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim ACHTUNG As String

        LupenFeldercheck = False

        ' Shown reads the serialized layout back from the same LAYOUT_VORGANG parameter and
        ' applies it after the grid has been filled.
        ACHTUNG = mdlPureComponents.LightGrid_SaveColumnLayoutOrder(DGVFelder)
        FBSetProgrammParameter("LAYOUT_VORGANG", FBProgramParameterType.STRING, ACHTUNG, "APPPARAMETER", Nothing)
        ' Stored in upper case. Shown puts it back into the combo while the change handler is
        ' detached, so restoring it does not start the one-second reload timer.
        FBSetProgrammParameter("SWVORSCHAUDEMOORDERNR", FBProgramParameterType.STRING, ComboSWVorschauDemoOrderNr.Text.ToUpper, "APPPARAMETER", Nothing)
        If FrmRelationen.Visible Then FrmRelationen.Close()
        ' Same guard as inside FeldzuweisungSpeichern: empty text or the placeholder ID means no
        ' row has been selected yet.
        If lblID.Text <> "" And lblID.Text <> "ID" Then FeldzuweisungSpeichern()

    End Sub

    ''' <summary>
    ''' Collects the column names of every order-related table into the shared lists that
    ''' ComboSWVorschauDemoNr_Textchange turns into its aliased SELECT. It then fills the demo-order
    ''' combo with sample orders.
    ''' </summary>
    Private Sub FrmEinstSyncVorgang_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim SQLCommand As String
        Dim id As String
        Dim sDatarow As DataRow

        Protokoll.WriteEntry("Modul: Einstellungen->Vorgang wurde aufgerufen", 999)

        'Gibt es die Zahlungsmodule von Paypal - hier die Tabellen dazu wenn sie da sind.
        Check_PaypalTables()

        ' StandardShopwareTabellen
        '--------------------------------------------------------------------------------------------------------

        S_order_FeldnamenListe.Clear()
        ' Each list is replaced on every load, so columns added to the shop database since the
        ' last opening show up in the preview query.
        S_order_FeldnamenListe = MySQLGetFieldnames("s_order", False, False)

        S_order_attributes_FeldnamenListe.Clear()
        S_order_attributes_FeldnamenListe = MySQLGetFieldnames("s_order_attributes", False, False)

        S_order_billingaddress_FeldnamenListe.Clear()
        S_order_billingaddress_FeldnamenListe = MySQLGetFieldnames("s_order_billingaddress", False, False)

        s_order_billingaddress_attributes_feldnamenliste.Clear()
        s_order_billingaddress_attributes_feldnamenliste = MySQLGetFieldnames("s_order_billingaddress_attributes", False, False)

        s_order_shippingaddress_feldnamenliste.Clear()
        s_order_shippingaddress_feldnamenliste = MySQLGetFieldnames("s_order_shippingaddress", False, False)

        s_order_shippingaddress_attributes_feldnamenliste.Clear()
        s_order_shippingaddress_attributes_feldnamenliste = MySQLGetFieldnames("s_order_shippingaddress_attributes", False, False)

        s_core_countries_Feldnamenliste.Clear()
        s_core_countries_Feldnamenliste = MySQLGetFieldnames("s_core_countries", False, False)

        'Paypal Plus
        If s_payment_paypal_plus_payment_instruction_exists Then
            ' The optional tables are read only when their *_exists flag is set once
            ' Check_PaypalTables has run. The same flags later decide whether their columns and
            ' joins enter the preview query, which keeps column list and join in step.
            s_payment_paypal_plus_payment_instruction_Feldnamenliste.Clear()
            s_payment_paypal_plus_payment_instruction_Feldnamenliste = MySQLGetFieldnames("s_payment_paypal_plus_payment_instruction", False, False)
        End If

        'Paypal
        If s_plugin_paypal_installments_financing_exists Then
            s_plugin_paypal_installments_financing_Feldnamenliste.Clear()
            s_plugin_paypal_installments_financing_Feldnamenliste = MySQLGetFieldnames("s_plugin_paypal_installments_financing", False, False)
        End If

        If swag_payment_paypal_unified_payment_instruction_exists Then
            swag_payment_paypal_unified_payment_instruction_Feldnamenliste.Clear()
            swag_payment_paypal_unified_payment_instruction_Feldnamenliste = MySQLGetFieldnames("swag_payment_paypal_unified_payment_instruction", False, False)
        End If

        If swag_payment_paypal_unified_financing_information_exists Then
            swag_payment_paypal_unified_financing_information_Feldnamenliste.Clear()
            swag_payment_paypal_unified_financing_information_Feldnamenliste = MySQLGetFieldnames("swag_payment_paypal_unified_financing_information", False, False)
        End If

        S_user_FeldnamenListe.Clear()
        S_user_FeldnamenListe = MySQLGetFieldnames("s_user", False, False)

        ' This version gate must match the two gates in ComboSWVorschauDemoNr_Textchange that add
        ' the s_core_payment_data columns and its join; otherwise the query would name columns of
        ' a table it does not join.
        If SWVersionInteger > 4130 Then
            s_core_payment_data_Feldnamenliste.Clear()
            s_core_payment_data_Feldnamenliste = MySQLGetFieldnames("s_core_payment_data", False, False)
        End If

        'SHOPWARE Demo Orders im Comboboxen füllen
        ComboSWVorschauDemoOrderNr.Items.Clear()
        '-------------------------------------------------------------------------------

        SQLCommand = "SELECT" & vbCrLf
        ' Selects ten orders whose order number is not '0', in whatever order MySQL returns them,
        ' together with the first and last name of the billing address.
        SQLCommand = SQLCommand & " `s_order`.`id`," & vbCrLf
        SQLCommand = SQLCommand & " `s_order`.`ordernumber`," & vbCrLf
        SQLCommand = SQLCommand & " `s_order_billingaddress`.`firstname`," & vbCrLf
        SQLCommand = SQLCommand & " `s_order_billingaddress`.`lastname`" & vbCrLf
        SQLCommand = SQLCommand & " FROM " & vbCrLf
        SQLCommand = SQLCommand & " `s_order`" & vbCrLf
        SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
        SQLCommand = SQLCommand & " where s_order.ordernumber<>'0' " & vbCrLf
        SQLCommand = SQLCommand & " limit 10;"

        MySQLFillDataset("sworderlimit", 600, "", SQLCommand, "")
        For Each sDatarow In MySQLDataset.Tables("sworderlimit").Rows
            ' The id comes first because ComboSWVorschauDemoNr_Textchange keeps only the text
            ' before the first ' - '. For example, the item '15 - 20003 - first last' selects
            ' order id 15.
            id = sDatarow("ID").ToString & " - " & sDatarow("ordernumber").ToString & " - " & sDatarow("firstname").ToString & " " & sDatarow("lastname").ToString
            ComboSWVorschauDemoOrderNr.Items.Add(id)
        Next sDatarow

        'Wenn es mehr als 30 Datensätze gibt, dann werden zusätzlich die neuesten angezeigt
        '-----------
        If MySQLGetRecordcount("s_order", "") > 30 Then
            SQLCommand = "SELECT" & vbCrLf
            SQLCommand = SQLCommand & " `s_order`.`id`," & vbCrLf
            SQLCommand = SQLCommand & " `s_order`.`ordernumber`," & vbCrLf
            SQLCommand = SQLCommand & " `s_order_billingaddress`.`firstname`," & vbCrLf
            SQLCommand = SQLCommand & " `s_order_billingaddress`.`lastname`" & vbCrLf
            SQLCommand = SQLCommand & " FROM " & vbCrLf
            SQLCommand = SQLCommand & " `s_order`" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
            SQLCommand = SQLCommand & " where s_order.ordernumber<>'0' " & vbCrLf
            SQLCommand = SQLCommand & " ORDER BY"
            SQLCommand = SQLCommand & " `s_order`.`id` DESC"
            SQLCommand = SQLCommand & " limit 10;"

            MySQLFillDataset("sworderlimit", 600, "", SQLCommand, "")
            For Each sDatarow In MySQLDataset.Tables("sworderlimit").Rows
                id = sDatarow("ID").ToString & " - " & sDatarow("ordernumber").ToString & " - " & sDatarow("firstname").ToString
                ComboSWVorschauDemoOrderNr.Items.Add(id)
            Next sDatarow
        End If

    End Sub

    Private Sub FrmEinstSyncVorgang_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim ACHTUNG As String
        Dim ACHTUNG1 As String

        ACHTUNG = ""
        ACHTUNG1 = ""

        ' Read first, but applied only after DGVFuellen has bound the columns.
        ACHTUNG1 = CStr(FBGetProgrammParameter("LAYOUT_VORGANG", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))

        GetAlleFormularControls(Me)
        Formular_DontShowIDEInformation(Me)

        LupenFeldercheck = False

        'Die gewünschte Demo-Nummer:
        RemoveHandler ComboSWVorschauDemoOrderNr.TextChanged, AddressOf ComboswVorschauDemoOrderNr_TextChanged
        ' With the handler detached, setting the text below does not start Timer_VorschauDemoNr.
        ' The order is loaded once, by the direct call further down.
        ACHTUNG = StringNOTDBNull(FBGetProgrammParameter("SWVORSCHAUDEMOORDERNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        ' When Load found no orders, index 0 does not exist; the empty Catch absorbs that error
        ' and leaves the combo blank.
        Try
            If ACHTUNG <> "" Then
                ComboSWVorschauDemoOrderNr.Text = ACHTUNG
            Else
                ComboSWVorschauDemoOrderNr.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        DGVFuellen()
        LightGrid_LoadColumnLayoutOrder(DGVFelder, ACHTUNG1)

        Formular_CheckGesperrt()
        ' Colors the grid rows by comparing the FELDZUWEISUNG and VORGABE columns, whose indexes
        ' come from HashSpaltenindex.
        LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), True)

        ' From here on, any change of cmdLoadDefaultLayout's text runs its click handler, which
        ' asks before it loads a default layout.
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged

        'HTML Felder Ein- oder ausblenden?
        If HTML_Uebertragen_Anzeigen Then
            ' Do nothing
        Else
            ' Zero size hides the HTML checkboxes without changing their Visible state.
            chkHTML.Size = New Size(0, 0)
            chkHTML_Schriftart.Size = New Size(0, 0)
        End If

        ' This handler is attached only here, never through Handles, so typing in the combo
        ' reaches the debounce timer only after the form is shown. The direct call that follows
        ' loads the restored order at once.
        AddHandler ComboSWVorschauDemoOrderNr.TextChanged, AddressOf ComboswVorschauDemoOrderNr_TextChanged
        ComboSWVorschauDemoNr_Textchange()

        ' Formular_DGVShowFirstRow receives the column map. When it returns True, the preview is
        ' evaluated for the row it shows.
        If Formular_DGVShowFirstRow(HashSpaltenindex) Then Feldzuweisung_Textchange()

    End Sub

    ''' <summary>
    ''' The accept and close buttons of the default-value panel are wired to the shared Formular_
    ''' handlers here rather than through Handles. Formular_VorgabeClick then works on this form.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click

        'Diese Felder müssen hier zusätzlich zugewiesen werden
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click

        Formular_VorgabeClick(Me)

    End Sub

    ''' <summary>
    ''' Loads the visible VORGANG rows of direction DOWN, sorted by field name, into the FBDataset
    ''' table FELDZUWEISUNGEN and rebuilds the column map from them. FeldzuweisungSpeichern later
    ''' updates that same DataTable by its primary key.
    ''' </summary>
    Public Sub DGVFuellen()

        Dim sqlquery As String

        ' Cleared first so that no index from a previous load survives. Formular_DGVFuellen
        ' returns the new map after the fill.
        HashSpaltenindex.Clear()
        sqlquery = "Select * from Feldzuweisungen where "
        sqlquery = sqlquery & "(Zieltabelle='VORGANG') AND "
        sqlquery = sqlquery & "UPORDOWN='DOWN'  and invisible=0 order by feldname;"

        FBFillDataset("FELDZUWEISUNGEN", 180, "", sqlquery, "", Nothing, Nothing)
        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")

        ' Binding to the cached table lets FeldzuweisungSpeichern refresh a row through Rows.Find
        ' without a new query. Rows.Find needs a primary key on the table.
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")

    End Sub

    ''' <summary>
    ''' Every route that changes the shown row passes through here: direct clicks, RowSelected, the
    ''' mouse wheel and the check-all loop. Negative row indexes are passed over.
    ''' </summary>
    Private Sub DGVFelder_CellClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick

        If e.Cell.Row.Index >= 0 Then
            DGVTabellenfelderClick(e)
        End If

    End Sub

    Private Sub DGVFelder_CellDoubleClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        ' A double click opens the formula editor through the cmdLL_FX button, unless the row is
        ' locked.
        If chkGesperrt.Checked Then
            MessageBox.Show("Gesperrt!")
        Else
            cmdLL_FX.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Selection reuses the click path, with an event argument built from the selected cell; any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub DGVFelder_RowSelected(sender As Object, e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected

        Try
            DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell))
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves the row being left, copies every column of the newly chosen row into the detail
    ''' controls, builds the hint line and sets the preview state. The order matters because saving
    ''' reads lblID and the checkboxes, which still hold the old row until they are overwritten
    ''' below.
    ''' </summary>
    Public Sub DGVTabellenfelderClick(Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)

        Dim uebernehmen As Boolean = True
        Dim Hinweis As String = ""
        Dim Feldlaenge As Integer = 0

        ' Must run before lblID is overwritten; otherwise the old row's edits would be written
        ' under the new ID or lost. It is skipped while the check-all loop runs, because that loop
        ' saves once beforehand.
        If LupenFeldercheck = False Then
            If lblID.Text <> "" And lblID.Text <> "ID" Then FeldzuweisungSpeichern()
        End If

        ' Detached so that the checkbox assignments below run none of these handlers. They are
        ' re-attached at the end, and each Remove here needs its matching Add there, or handlers
        ' vanish or pile up.
        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' Set before the formula text, because Feldzuweisung_Textchange reads this shared flag to
        ' report an empty mandatory field.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("PFLICHT")).Text, False)

        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("POSSIBLEVALUES")).Text, "")

        ' Changing the field name raises LblFeldname_TextChanged, which sets the relation and
        ' formula-generator buttons for this field.
        lblFeldname.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDNAME")).Text, "")
        ' From this assignment on, FeldzuweisungSpeichern and the UsedIdentifiers updates target
        ' the new row's ID.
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

        ' Assigning the formula raises TextChanged when the text differs, and that runs
        ' Feldzuweisung_Textchange at once; an unchanged text calls it directly. Every label,
        ' checkbox and flag that the preview reads must therefore already hold this row's values,
        ' which is why this assignment comes after them.
        If txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "") Then Feldzuweisung_Textchange()
        txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "")

        Feldlaenge = IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDLAENGE")).Text, 0)

        'Hinweis für den Nutzer
        '----------------------------------------------------------------
        Hinweis = lblFeldname.Text & " - " & lblFeldTyp.Text
        ' Example hint: field BEZ of type STRING with length 80 and the description 'Bezeichnung'
        ' gives 'BEZ - STRING(80) : Bezeichnung'. A length of 0 leaves the brackets out.
        If Feldlaenge > 0 Then Hinweis = Hinweis & "(" & Feldlaenge.ToString & ")"

        Hinweis = Hinweis & " : " & lblFeldbeschreibung.Text

        If chkGesperrt.Checked Then Hinweis = Hinweis & " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"

        ' An empty formula also gets its preview state here.
        Select Case Feldzuweisung_Ist_Pflichtfeld
            ' uebernehmen is never changed from True, so for a mandatory field only the trimmed
            ' formula decides. A non-empty formula keeps the preview that Feldzuweisung_Textchange
            ' computed.
            Case True
                'Pflichtfeld
                If Feldzuweisung_Ist_Pflichtfeld = uebernehmen AndAlso txtFeldzuweisung.Text.Trim = "" Then
                    lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
                    lblVorschau.Style.BackColor = Color.LightPink
                End If
            Case False
                'kein Pflichtfeld
                If txtFeldzuweisung.Text.Trim = "" Then
                    ' An empty optional field shows an empty green preview, which the check-all
                    ' loop counts as correct.
                    lblVorschau.Text = ""
                    lblVorschau.Style.BackColor = Color.LightGreen
                End If
        End Select

        ' The same hint goes to the status row and the header, replacing the previous row's text.
        DGVFelder.StatusRowText = Hinweis
        DGVFelder.HeaderText = Hinweis

        ' Lock state is re-evaluated per row only outside the check-all loop.
        If LupenFeldercheck = False Then Formular_CheckGesperrt()

        ' Re-attached once all values are in place. From now on, leaving a checkbox saves the row
        ' and toggling chkHTML re-renders the preview.
        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' Enables drag-and-drop into the formula box once a row is loaded.
        txtFeldzuweisung.AllowDrop = True

    End Sub

    ''' <summary>
    ''' Writes the formula and the four flags for the row whose ID is in lblID, then mirrors them
    ''' into the cached grid table. Nothing is written while lblID is empty or shows "ID";
    ''' otherwise lblID must hold a numeric ID, or CInt throws. The flags are
    ''' stored as the strings "True" and "False".
    ''' </summary>
    Public Sub FeldzuweisungSpeichern()

        Dim sqlquery As String
        Dim myCommand As FirebirdSql.Data.FirebirdClient.FbCommand
        Dim mydatarow As DataRow

        If lblID.Text = "" Or lblID.Text = "ID" Then Exit Sub

        sqlquery = "Update Feldzuweisungen set "
        sqlquery = sqlquery & " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
        sqlquery = sqlquery & " where id=@id;"

        myCommand = New FirebirdSql.Data.FirebirdClient.FbCommand(sqlquery)

        ' All values are passed as parameters, so quotes inside the formula need no escaping.
        myCommand.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)
        myCommand.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)
        myCommand.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)
        myCommand.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)
        myCommand.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)

        myCommand.Parameters.AddWithValue("@ID", CInt(lblID.Text))
        ' On a failed update the cached grid row is left untouched, so the grid keeps showing what
        ' the database holds; the error is logged and shown to the user.
        If Not FBExecuteQueryWithParameter(myCommand).Result Then
            myCommand.Dispose()
            Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Try : myCommand.Dispose() : Catch ex As Exception : End Try

        'Zeile aktualisieren
        mydatarow = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
        If Not IsNothing(mydatarow) Then

            ' BeginEdit and EndEdit apply the changes as one edit, so the bound grid sees them
            ' together. CHANGETIME is set to the local time.
            mydatarow.BeginEdit()
            mydatarow("FELDZUWEISUNG") = txtFeldzuweisung.Text
            mydatarow("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString
            mydatarow("HTML") = chkHTML.Checked.ToString
            mydatarow("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString
            mydatarow("INAKTIV") = chkinaktiv.Checked.ToString

            mydatarow("CHANGETIME") = Now
            mydatarow.EndEdit()

        End If

    End Sub
    ''' <summary>
    ''' Opens the formula editor through the shared helper for this form.
    ''' </summary>
    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Formular_LL_FX_Click(Me, "")
    End Sub

    ''' <summary>
    ''' Every change of the formula text, whether typed or set in code, re-evaluates the preview and
    ''' rewrites UsedIdentifiers in the database for the shown row.
    ''' </summary>
    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Evaluates the shown row's formula against the loaded demo order and colors the preview: pink
    ''' for every error state, green for a valid result. The check-all loop reads only that color.
    ''' Along the way it stores the identifiers the formula uses in the row's UsedIdentifiers
    ''' column.
    ''' </summary>
    Public Sub Feldzuweisung_Textchange()

        Dim Resultat As String

        Dim liefeldisnumeric As Boolean

        ' Hidden at the start so that a warning from the previous field never stays up; only a
        ' failed possible-values check below shows it again.
        lblPlausibilitätsprüfung.Visible = False

        ' ComboSWVorschauDemoNr_Textchange colors the combo pink when the order id finds no row.
        ' Without a demo order no formula can be evaluated, so the editor is disabled and nothing
        ' else runs.
        If ComboSWVorschauDemoOrderNr.BackColor = Color.LightPink Then
            lblVorschau.Text = "<DIE DEMO ORDER KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ORDERNR EINTRAGEN>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If

        'Kein Feld ausgewählt
        '-------------------------------------------
        If lblID.Text = "" Or lblID.Text = "ID" Then
            ' An empty or placeholder ID means no grid row has been chosen yet.
            lblVorschau.Text = "<KEIN ZIELFELD AUSGEWÄHLT>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If

        Meldung = "Daten für Bestellung: " & ComboSWVorschauDemoOrderNr.Text & " werden eingelesen."
        Protokoll.WriteEntryProcedure(Meldung, 999)

        cmdLL_FX.Enabled = True
        txtFeldzuweisung.BackColor = Color.LightGreen
        lblVorschau.Style.BackColor = Color.White

        Resultat = txtFeldzuweisung.Text

        'Den Feldtyp bestimmen (Zahlentyp)
        '-----------------------------------------------
        Try
            ' The field type is passed in upper case. A failure is only logged, and evaluation
            ' still goes ahead.
            LL19.LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper)
        Catch ex As Exception
            Meldung = "Feldtyp kann nicht bestimmt werden: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
        End Try

        ' Formular_FX_LetztesZielFeld remembers the last target field, so LL_Define_Fields runs
        ' only when the field changes, not on every keystroke.
        If lblFeldname.Text = Formular_FX_LetztesZielFeld Then
            ' Das Feld ist schon eingerichtet
            ' Do nothing
        Else
            Formular_FX_LetztesZielFeld = lblFeldname.Text
            LL_Define_Fields(lblFeldname.Text, True)
        End If

        ' The numeric flag passed to EvaluateExpression is True whenever LL19.LL.Fields holds at
        ' least one entry after LL_Define_Fields.
        If LL19.LL.Fields.Count > 0 Then liefeldisnumeric = True Else liefeldisnumeric = False

        ' An empty formula clears the preview and empties the row's UsedIdentifiers. A failure of
        ' that update is ignored, so the preview logic still completes.
        If Resultat = "" Then

            lblVorschau.Text = ""
            'Die Usedidentifiers updaten,
            Try
                Dim SQLAnfrage As String
                SQLAnfrage = "Update Feldzuweisungen set UsedIdentifiers='' where ID=" & lblID.Text & ";"
                Dim temp As String
                temp = ""
                FBExecuteSQLNonQuery(SQLAnfrage, Nothing, temp)
            Catch ex As Exception
                ' Fehler darf kein Problem sein.
            End Try

        Else

            Try
                'Die Usedidentifiers updaten,
                Dim SQLAnfrage As String
                ' The identifier list is written before evaluation, so it is stored even when
                ' EvaluateExpression then throws.
                SQLAnfrage = "Update Feldzuweisungen set UsedIdentifiers='" & LL19.LL_Get_UsedIdentifierslist(Resultat) & "' where ID=" & lblID.Text & ";"
                Dim temp As String
                temp = ""
                FBExecuteSQLNonQuery(SQLAnfrage, Nothing, temp)

                'hier evaluieren
                lblVorschau.Text = Replacestr(LL19.LL.EvaluateExpression(Resultat, liefeldisnumeric), "¶", vbCrLf)

                'Plausibilitätsprüfung für die Felder
                ' Wenn es Possiblevalues gibt, dann prüfen, ob der gefundene, tatsächliche Wert auch darin vorkommt.
                If lblPossibleValues.Text.Trim <> "" Then
                    ' Possible values are compared case-insensitively and exactly, after splitting
                    ' at commas without trimming. With '1,2,3', a preview of '2' is found at index
                    ' 1 and passes, while '4' gives -1 and fails. With '1, 2', the entries are '1'
                    ' and ' 2'.
                    If Array.IndexOf(Split(lblPossibleValues.Text.ToUpper, ",", -1), lblVorschau.Text.ToUpper) >= 0 Then
                        lblPlausibilitätsprüfung.Visible = False
                    Else
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbCrLf & "Die möglichen Werte wären: " & vbCrLf & lblPossibleValues.Text
                        ' On failure the warning is placed 50 pixels above the grid's bottom edge,
                        ' in line with the formula box, and the preview turns pink. The pink
                        ' survives the green step below, because that step checks this label's
                        ' visibility.
                        lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = Color.LightPink
                    End If
                Else
                    lblPlausibilitätsprüfung.Visible = False
                End If

            Catch ex As Exception
                ' Any exception in this block lands in the preview with the FEHLER prefix, which
                ' the block below turns into a pink preview and an early return.
                Meldung = "FEHLER:" & ex.Message
                lblVorschau.Text = Meldung
                Protokoll.WriteErrorEntry("Vorgang: Feldzuweisung Textchange:" & Meldung)
            End Try

        End If

        ' Uses the flag that DGVTabellenfelderClick set. The text is written here; the next block
        ' sets the color.
        If Feldzuweisung_Ist_Pflichtfeld And lblVorschau.Text.Trim = "" Then
            lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        End If

        ' Any preview starting with FEHLER stops here, before the HTML conversion, so error texts
        ' are shown unchanged.
        If lblVorschau.Text.StartsWith("FEHLER") Then
            lblVorschau.Style.BackColor = Color.LightPink
            Exit Sub
        Else
            ' Green only when no plausibility warning is showing, so a failed possible-values
            ' check stays pink.
            If lblPlausibilitätsprüfung.Visible = False Then lblVorschau.Style.BackColor = Color.LightGreen
        End If


        ' The conversion changes only the displayed preview, not the stored formula.
        ' chkHTML_Schriftart picks the string 'TRUE' or 'FALSE' passed to ConvertRTF2HTML.
        If chkHTML.Checked Then
            If chkHTML_Schriftart.Checked Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "TRUE")
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "FALSE")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Debounces typing: each text change restarts a one-second countdown. Typing '1', '2' and '3'
    ''' within a second therefore loads order 123 only once, when Timer_VorschauDemoNr_Tick fires.
    ''' </summary>
    Private Sub ComboswVorschauDemoOrderNr_TextChanged(sender As Object, e As EventArgs)

        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000 '1 Sekunde bis zum Start
        Timer_VorschauDemoNr.Start()

    End Sub


    ''' <summary>
    ''' Toggling HTML output re-renders the preview with or without the conversion.
    ''' </summary>
    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' The font option is re-rendered too, though it only affects the result while chkHTML is
    ''' checked.
    ''' </summary>
    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Re-evaluates at once with the variables already loaded; loading the selected order itself is
    ''' left to the TextChanged timer path.
    ''' </summary>
    Private Sub ComboSWVorschauDemoOrderNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSWVorschauDemoOrderNr.SelectedIndexChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' After a confirmation that defaults to No, refreshes the VORGANG field list through
    ''' Feldzuweisungsliste_BP_aktualisieren. Only if that succeeds does it rewrite selected
    ''' defaults, descriptions and visibility flags, record the shop version used and reload the
    ''' grid.
    ''' </summary>
    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click

        Dim Felderliste As New List(Of String)
        Dim FeldSWVersion As New Hashtable ' Die einzelnen Shopwareversionen
        Dim sqlCommand As String
        Dim Feldinhalt As String
        Dim Veraenderungsliste As New List(Of String)
        Dim df As DictionaryEntry
        Dim vertauschFF As DictionaryEntry

        If MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        Felderliste.Clear()

        ' Only the VORGANG target table is refreshed here.
        Felderliste.Add("VORGANG")


        'Hier sollen dannach nur noch Veränderungen eingefügt werden.
        Cursor.Current = Cursors.WaitCursor

        If Feldzuweisungsliste_BP_aktualisieren(Felderliste) Then

            ' The new defaults are applied only when SWVersionInteger is 5200 or more. The
            ' description and visibility updates after this block run for every version.
            If SWVersionInteger >= 5200 Then
                '---------------------------------------
                'Ab Shopware 5.2 ist InHab wieder dabei
                '---------------------------------------

                ' Die Felder, die genutzt werden sollen
                Cursor.Current = Cursors.WaitCursor

                ' The key is the field name and the value is its new default formula.
                ' Hashtable.Add throws on a repeated key, so each field may appear only once.
                FeldSWVersion.Clear()
                FeldSWVersion.Add("REASPFAX", "")
                FeldSWVersion.Add("REPLZINFO", "")
                FeldSWVersion.Add("REPLZORTINFO", "")

                ' nullsafe setzt immer Texte statt NULL ein
                FeldSWVersion.Add("BIC", "nullsafe(sorder.scorepaymentdata_bic)")
                FeldSWVersion.Add("IBAN", "nullsafe(sorder.scorepaymentdata_iban)")
                FeldSWVersion.Add("INHAB", "nullsafe(sorder.scorepaymentdata_account_holder)")
                FeldSWVersion.Add("BKKUBEZ", "") ' In SW nicht zugewiesen, keine Zuweisung vorhanden, inactive&noupdate
                FeldSWVersion.Add("BLZ", "") ' In SW nicht zugewiesen, keine Zuweisung vorhanden, inactive&noupdate
                FeldSWVersion.Add("BLZNR", "") ' In SW nicht zugewiesen, keine Zuweisung vorhanden, inactive&noupdate

                FeldSWVersion.Add("BNKVB", "") ' In SW nicht zugewiesen, keine Zuweisung vorhanden, inactive&noupdate
                FeldSWVersion.Add("KNR", "") ' In SW nicht zugewiesen, keine Zuweisung vorhanden, inactive&noupdate
                FeldSWVersion.Add("ZAHLART", "if(sorder.sorder_paymentID=2, Zahlart:Lastschrift___Überweisung___SEPA,Zahlart:Überweisung___SEPA)")


                'Sind geblieben - mussten angepasst werden.
                FeldSWVersion.Add("BEZ", "'Shopbestellung vom: ' + locdate$(date(sorder.sorder_ordertime),'de-de') + ' ' + loctime$(date(sorder.sorder_ordertime),'de-de') + ' Bestellnummer: ' + sorder.sorder_ordernumber")

                'Aktualisieren
                '----------------------------------------------------------------------
                For Each df In FeldSWVersion

                    ' Reads the field's current default. It is compared with the new value after
                    ' doubled single quotes are collapsed, so a value stored in SQL-escaped form
                    ' still counts as equal.
                    sqlCommand = "Select vorgabe from feldzuweisungen where feldname='" & df.Key.ToString & "' and Zieltabelle='VORGANG';"
                    Feldinhalt = FBGetOneStringValue(sqlCommand, "FEHLERFEHLERFEHLER", Nothing)

                    ' Example: if BIC's stored default differs from
                    ' nullsafe(sorder.scorepaymentdata_bic), it is rewritten and BIC is added to
                    ' the change list; an equal default is skipped.
                    If Feldinhalt <> Replace(df.Value.ToString, "''", "'") Then

                        ' The update uses parameters, so quotes inside formulas such as the BEZ
                        ' default are stored exactly as written.
                        sqlCommand = "Update Feldzuweisungen set Vorgabe=@Vorgabe where Feldname=@Feldname and Zieltabelle='VORGANG';"
                        Dim myCommand As New FirebirdSql.Data.FirebirdClient.FbCommand(sqlCommand, FB_Tabellen)
                        myCommand.Parameters.AddWithValue("@Vorgabe", df.Value.ToString)
                        myCommand.Parameters.AddWithValue("@Feldname", df.Key.ToString)
                        FBExecuteQueryWithParameter(myCommand)
                        myCommand.Dispose()
                        ' Hashtable enumeration does not follow insertion order, so the field
                        ' names in the later message come in no fixed order.
                        Veraenderungsliste.Add(df.Key.ToString)
                    End If

                Next

                'Vorgabebezeichnungen zuweisen
                '----------------------------------------------------------------------
                FeldSWVersion.Clear()
                ' Only the descriptions of these two fields are set here, and both get the same
                ' text.
                FeldSWVersion.Add("REASPFAX", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                FeldSWVersion.Add("REFAX", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                For Each vertauschFF In FeldSWVersion

                    sqlCommand = "Update Feldzuweisungen set Vorgabebez='" & vertauschFF.Value.ToString & "' where Feldname='" & vertauschFF.Key.ToString & "' and Zieltabelle='VORGANG';"
                    FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

                Next

            End If

            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set invisible=0 where Feldzuweisungen.Feldname='BKTONR' and Zieltabelle='VORGANG';"
            ' These updates run after every successful list refresh. BKTONR and BLZNR are made
            ' visible again, and GSPKZ, ZAHLART and the bank fields get their default value or
            ' description.
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            sqlCommand = "Update Feldzuweisungen set invisible=0 where Feldzuweisungen.Feldname='BLZNR' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'GSPKZ
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabe='False',Vorgabebez='Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt' where Feldzuweisungen.Feldname='GSPKZ' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'Zahlart
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='Eine Formel, die unterscheidet, ob es eine Lastschriftzahlung ist oder nicht.' where Feldzuweisungen.Feldname='ZAHLART' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'BIC
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='die BIC aus dem Shop' where Feldzuweisungen.Feldname='BIC' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'IBAN
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='die IBAN aus dem Shop' where Feldzuweisungen.Feldname='IBAN' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'INHAB
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='der Kontoinhaber' where Feldzuweisungen.Feldname='INHAB' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'BLZ
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='Keine BLZ notwendig - inaktiv und nicht aktualisieren' where Feldzuweisungen.Feldname='BLZ' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'BLZNR
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='Keine BLZNR notwendig - inaktiv und nicht aktualisieren' where Feldzuweisungen.Feldname='BLZNR' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'BNKVB
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='Keine BNKVB notwendig - inaktiv und nicht aktualisieren' where Feldzuweisungen.Feldname='BNKVB' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'BKKUBEZ
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='Keine BKKUBEZ notwendig - inaktiv und nicht aktualisieren' where Feldzuweisungen.Feldname='BKKUBEZ' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'KNR
            '-----------------------------------------------------------------------------------
            sqlCommand = "Update Feldzuweisungen set Vorgabebez='Keine KNR notwendig - inaktiv und nicht aktualisieren' where Feldzuweisungen.Feldname='KNR' and Zieltabelle='VORGANG';"
            FBExecuteSQLNonQuery(sqlCommand, Nothing, "")

            'Die Shopware Version hinterlegen, mit der zuletzt aktualisiert wurde:

            FBSetProgrammParameter("FELDLISTEVERSION_VORG", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)

            ' The message lists only fields whose default was rewritten in the version block
            ' above; if nothing changed, no message appears.
            If Veraenderungsliste.Count > 0 Then

                Feldinhalt = "Es gibt neue Vorgaben seitens Allerex für folgende Felder:" & vbCrLf

                For Each VeraendertesFeld As String In Veraenderungsliste
                    Feldinhalt = Feldinhalt & VeraendertesFeld & vbCrLf
                Next
                Feldinhalt = Feldinhalt & "Prüfen Sie Ihre Feldzuweisungen und passen Sie diese gegebenenfalls an." & vbCrLf

                MessageBox.Show(Feldinhalt)

            End If

            ' Reloading rebuilds the column map and shows the updated defaults and descriptions.
            DGVFuellen()

        End If

        ' Also reached when the list refresh fails, so the wait cursor is reset in that case too.
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' The button's own text, in upper case, chooses the layout. 'LAYOUT' does nothing, '2 ZEILEN'
    ''' loads parameter LAYOUT_VORGANG_VORGABE2, and any other text loads LAYOUT_VORGANG_VORGABE1,
    ''' each after a confirmation that defaults to No.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click

        Dim ACHTUNG1 As String

        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper <> "LAYOUT" Then
            If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
                Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
            Else
                Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
            End If
        Else
            Exit Sub
        End If

        If MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
            ACHTUNG1 = CStr(FBGetProgrammParameter("LAYOUT_VORGANG_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        Else
            ACHTUNG1 = CStr(FBGetProgrammParameter("LAYOUT_VORGANG_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        End If

        ' The chosen default replaces the current column layout at once. It is saved as the user
        ' layout only when the form closes.
        LightGrid_LoadColumnLayoutOrder(DGVFelder, ACHTUNG1)

    End Sub

    ''' <summary>
    ''' Attached in Shown. It turns a change of the button text into a click, so a new text goes
    ''' through the same confirmation.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()
    End Sub

    ''' <summary>
    ''' Key presses in the formula box are handed to the shared Formular_Lupe helper.
    ''' </summary>
    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>
    ''' Saves the shown row, then selects every row in turn with LupenFeldercheck set, so nothing
    ''' more is saved and locks are not re-evaluated. A field counts as faulty when its preview
    ''' ends up pink.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click


        Dim x As Integer
        Dim FoundErrors As New List(Of String)

        FoundErrors.Clear()

        ' Compares against the exact message set when the demo order is missing; without an order,
        ' every field would show pink.
        If lblVorschau.Text = "<DIE DEMO ORDER KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ORDERNR EINTRAGEN>" Then
            MessageBox.Show("Keine gültige Order ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        FeldzuweisungSpeichern()
        LupenFeldercheck = True

        'Alle Zeilen im DGV anzeigen
        '-------------------------------------------
        For x = 0 To DGVFelder.Rows.Count - 1

            ' Each row is scrolled into view, selected on cell 1 and sent through the normal click
            ' path, so it is judged by the same preview logic as a manual click. An exception for
            ' a single row is swallowed, and the loop goes on after repainting.
            DGVFelder.ScrollToRow(x)

            DGVFelder.Rows(x).Cells(1).Selected = True
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(x).Cells(1)))
            Catch ex As Exception
            End Try

            DGVFelder.Refresh()

            ' A field name is recorded once, even if it appears in several rows.
            If lblVorschau.Style.BackColor = Color.LightPink Then
                'Fehler
                If Not FoundErrors.Contains(lblFeldname.Text) Then FoundErrors.Add(lblFeldname.Text)
            End If

        Next

        ' After the loop the last row stays shown, and with the flag cleared the next row change
        ' saves it normally.
        LupenFeldercheck = False

        Cursor.Current = Cursors.Default

        'Auflistung der gefundenen Fehlerhaften Felder:

        If FoundErrors.Count = 0 Then
            'Alles passt

            Meldung = "Alle Felder konnten zugewiesen werden."
            ' LUPENCHECK_VORG gets one fixed value when no field failed and a different one when
            ' at least one did.
            FBSetProgrammParameter("LUPENCHECK_VORG", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)

        Else

            ' Sorted alphabetically for the message.
            FoundErrors.Sort()

            Meldung = "Folgende Felder enthalten Fehler:" & vbCrLf
            For Each fe As String In FoundErrors
                Meldung = Meldung & fe & vbCrLf
            Next

            FBSetProgrammParameter("LUPENCHECK_VORG", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing)

        End If

        MessageBox.Show(Meldung)

    End Sub

    ''' <summary>
    ''' PureLightGridMouseScroll returns a row index. A value of 0 or more is shown as if that row
    ''' had been clicked; a negative value is ignored.
    ''' </summary>
    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim x As Integer
        x = PureLightGridMouseScroll(e, DGVFelder)
        If x >= 0 Then
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(x).Cells(1)))
            Catch ex As Exception
            End Try
            DGVFelder.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Each of the four option checkboxes saves the shown row as soon as it loses focus, so a
    ''' toggled option is written even without a row change.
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
    ''' Shows the shop's lookup values for the shown field: active countries, payment means, active
    ''' dispatch types or customer groups. The field groups are the same as in CMDRelationCheck, and
    ''' any other field returns without action.
    ''' </summary>
    Private Sub CmdRelations_Click(sender As Object, e As EventArgs) Handles cmdRelations.Click

        Dim sqlStatement As String
        Dim substitute As String
        Dim ANZAHL As Integer

        Dim feld As String = lblFeldname.Text.ToUpper
        Select Case feld
            '--------------------------------------------------
            'LAENDERLISTE
            '--------------------------------------------------
            Case "AUSLKDEUKZ", "AUSLKDKZ", "LAND", "LILAND", "RELAND", "USTKAT"
                sqlStatement = "Select id,countryname,countryiso,countryen from s_core_countries where active=1;"
                substitute = "s_core_countries"
                '--------------------------------------------------
                'ZAHLARTEN
                '--------------------------------------------------
            Case "GSPINFO", "GSPKZ", "ART", "ZAHLART", "ZAHLBED", "VSDZWEISE"
                sqlStatement = "Select id,name,description,active from s_core_paymentmeans;"
                substitute = "s_core_paymentmeans"
                '--------------------------------------------------
            Case "VSDART"
                sqlStatement = "Select id,name,description from s_premium_dispatch where active=1;"
                substitute = "s_premium_dispatch"
            Case "ARTPRGRP"
                sqlStatement = "Select groupkey,description from s_core_customergroups;"
                substitute = "s_core_customergroups"

            Case Else
                Exit Sub

        End Select

        ' An open lookup window is closed before the new table is read.
        If FrmRelationen.Visible Then FrmRelationen.Close()

        'Neue Werte einlesen
        'In DGV darstellen
        '---------------------------------------------------------------------
        MySQLFillDataset("Relationen", 350, "", sqlStatement, "")

        ' If reading the row count throws, the error is logged with the SQL and handled like zero
        ' rows.
        Try
            ANZAHL = MySQLDataset.Tables("Relationen").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler: cmdRelations: " & ex.Message & vbCrLf & sqlStatement)
            ANZAHL = 0
        End Try

        If ANZAHL = 0 Then
            MessageBox.Show("Kann keine Einträge finden.")
            Exit Sub
        End If

        FrmRelationen.Show()

        'Die Form neben die Hauptform setzen:
        Try
            ' The lookup window is placed at the main form's left edge, 100 pixels below its top,
            ' and titled with the source table name. Placement errors are ignored.
            FrmRelationen.Left = FrmHauptForm.Left
            FrmRelationen.Top = FrmHauptForm.Top + 100
            If substitute.Length > 0 Then FrmRelationen.Text = substitute
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' One-shot: the timer is stopped before loading, so the order is read once per pause in
    ''' typing.
    ''' </summary>
    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        Timer_VorschauDemoNr.Stop()
        ComboSWVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>
    ''' Loads the demo order named in the combo as one row of aliased columns from all order-related
    ''' tables, puts it into LL19.LL.Variables and refreshes the preview. An order that cannot be
    ''' found turns both combo and preview pink.
    ''' </summary>
    Public Sub ComboSWVorschauDemoNr_Textchange()

        Dim DemoOrderNr As String = ""
        Dim DemoOrderID As Long

        Dim SQLCommand As String

        DemoOrderNr = ComboSWVorschauDemoOrderNr.Text
        ' Keeps the text before the first ' - '. InStr returns a 1-based position, so for '15 -
        ' 20003 - first last' it returns 3 and Left takes 2 characters, giving '15'. Text without
        ' the separator is used whole.
        If InStr(DemoOrderNr, " - ") > 0 Then DemoOrderNr = Strings.Left(DemoOrderNr, InStr(DemoOrderNr, " - ") - 1).Trim

        DemoOrderNr = Trim(DemoOrderNr)

        ' Empty text leaves the previous variables and colors in place.
        If DemoOrderNr <> "" Then

            Protokoll.WriteEntry("------------ Demo OrderNr: " & DemoOrderNr & " ------------", 999)

            SQLCommand = "Select " & vbCrLf

            ' Each column gets a prefixed alias, for example s_order.ordernumber as
            ' sorder_ordernumber. Formulas built in CmdMagic_Click refer to these aliases, such as
            ' sorder.sorder_paymentID, so changing a prefix breaks stored formulas.
            For Each element In S_order_FeldnamenListe
                SQLCommand = SQLCommand & " `s_order`.`" & element & "` as sorder_" & element & "," & vbCrLf
            Next

            For Each element In S_order_attributes_FeldnamenListe
                SQLCommand = SQLCommand & " `s_order_attributes`.`" & element & "` as sorderattributes_" & element & "," & vbCrLf
            Next

            For Each element In S_order_billingaddress_FeldnamenListe
                SQLCommand = SQLCommand & " `s_order_billingaddress`.`" & element & "` as sorderbillingaddress_" & element & "," & vbCrLf
            Next

            For Each element In s_order_billingaddress_attributes_feldnamenliste
                SQLCommand = SQLCommand & " `s_order_billingaddress_attributes`.`" & element & "` as sorderbillingaddressattributes_" & element & "," & vbCrLf
            Next

            For Each element In s_order_shippingaddress_feldnamenliste
                SQLCommand = SQLCommand & " `s_order_shippingaddress`.`" & element & "` as sordershippingaddress_" & element & "," & vbCrLf
            Next

            For Each element In s_order_shippingaddress_attributes_feldnamenliste
                SQLCommand = SQLCommand & " `s_order_shippingaddress_attributes`.`" & element & "` as sordershippingaddressattributes_" & element & "," & vbCrLf
            Next

            'Länder (robust da doppelt)
            For Each element In s_core_countries_Feldnamenliste
                ' s_core_countries is joined twice, as scorecountries_bill and
                ' scorecountries_ship, so its columns appear twice with the suffixes _RE and _LI,
                ' for example scorecountries_countryiso_RE and scorecountries_countryiso_LI.
                SQLCommand = SQLCommand & " `scorecountries_bill`.`" & element & "` as scorecountries_" & element & "_RE," & vbCrLf
            Next
            For Each element In s_core_countries_Feldnamenliste
                SQLCommand = SQLCommand & " `scorecountries_ship`.`" & element & "` as scorecountries_" & element & "_LI," & vbCrLf
            Next

            For Each element In S_user_FeldnamenListe
                SQLCommand = SQLCommand & " `s_user`.`" & element & "` as suser_" & element & "," & vbCrLf
            Next

            ' Each optional table contributes columns only under the same flag that adds its join
            ' below.
            If s_payment_paypal_plus_payment_instruction_exists Then
                For Each element In s_payment_paypal_plus_payment_instruction_Feldnamenliste
                    SQLCommand = SQLCommand & " `s_payment_paypal_plus_payment_instruction`.`" & element & "` as spaymentpaypalpluspaymentinstruction_" & element & "," & vbCrLf
                Next
            End If

            If s_plugin_paypal_installments_financing_exists Then
                For Each element In s_plugin_paypal_installments_financing_Feldnamenliste
                    SQLCommand = SQLCommand & " `s_plugin_paypal_installments_financing`.`" & element & "` as spluginpaypalinstallmentsfinancing_" & element & "," & vbCrLf
                Next
            End If

            If swag_payment_paypal_unified_payment_instruction_exists Then
                For Each element In swag_payment_paypal_unified_payment_instruction_Feldnamenliste
                    SQLCommand = SQLCommand & " `swag_payment_paypal_unified_payment_instruction`.`" & element & "` as swagpaymentpaypalunifiedpaymentinstruction_" & element & "," & vbCrLf
                Next
            End If

            If swag_payment_paypal_unified_financing_information_exists Then
                For Each element In swag_payment_paypal_unified_financing_information_Feldnamenliste
                    SQLCommand = SQLCommand & " `swag_payment_paypal_unified_financing_information`.`" & element & "` as swagpaymentpaypalunifiedfinancinginformation_" & element & "," & vbCrLf
                Next
            End If

            If SWVersionInteger > 4130 Then
                For Each element In s_core_payment_data_Feldnamenliste
                    SQLCommand = SQLCommand & " `s_core_payment_data`.`" & element & "` as scorepaymentdata_" & element & "," & vbCrLf
                Next
            End If

            ' Cuts the trailing comma and CRLF, three characters in all, left by the last column.
            ' This relies on at least one column having been appended.
            SQLCommand = Strings.Left(SQLCommand, SQLCommand.Length - 3)
            SQLCommand = SQLCommand & vbCrLf
            SQLCommand = SQLCommand & " FROM " & vbCrLf
            SQLCommand = SQLCommand & " `s_order`" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_order_attributes` ON (`s_order`.`id` = `s_order_attributes`.`orderID`)" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_order_billingaddress_attributes` ON (`s_order_billingaddress`.`id` = `s_order_billingaddress_attributes`.`billingID`)" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_order_shippingaddress` ON (`s_order`.`id` = `s_order_shippingaddress`.`orderID`)" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_order_shippingaddress_attributes` ON (`s_order_shippingaddress_attributes`.`shippingID` = `s_order_shippingaddress`.`id`)" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_core_countries` `scorecountries_bill` ON (`s_order_billingaddress`.`countryID` = `scorecountries_bill`.`id`)" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_core_countries` `scorecountries_ship` ON (`s_order_shippingaddress`.`countryID` = `scorecountries_ship`.`id`)" & vbCrLf
            SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_user` ON (`s_order`.`userID` = `s_user`.`id`)" & vbCrLf

            ' Payment data is joined by customer, not by order, so a customer with several entries
            ' yields several rows; only the first row is used later.
            If SWVersionInteger > 4130 Then SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_core_payment_data` ON (`s_order`.`userID` = `s_core_payment_data`.`user_id`)" & vbCrLf

            If s_payment_paypal_plus_payment_instruction_exists Then
                SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_payment_paypal_plus_payment_instruction` ON (`s_order`.`ordernumber` = `s_payment_paypal_plus_payment_instruction`.`ordernumber`)" & vbCrLf
            End If

            If s_plugin_paypal_installments_financing_exists Then
                SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_plugin_paypal_installments_financing` ON (`s_order`.`ordernumber` = `s_plugin_paypal_installments_financing`.`orderNumber`)" & vbCrLf
            End If

            If swag_payment_paypal_unified_payment_instruction_exists Then
                SQLCommand = SQLCommand & " LEFT OUTER JOIN `swag_payment_paypal_unified_payment_instruction` ON (`s_order`.`ordernumber` = `swag_payment_paypal_unified_payment_instruction`.`order_number`)" & vbCrLf
            End If

            If swag_payment_paypal_unified_financing_information_exists Then
                ' This table is matched through s_order.temporaryID rather than through the order
                ' number that the other optional tables use.
                SQLCommand = SQLCommand & " LEFT OUTER JOIN `swag_payment_paypal_unified_financing_information` ON (`s_order`.`temporaryID` = `swag_payment_paypal_unified_financing_information`.`payment_id`)" & vbCrLf
            End If

            SQLCommand = SQLCommand & " Where ("

            ' Nur eine numerische ID in die Abfrage übernehmen
            If Not Long.TryParse(DemoOrderNr, DemoOrderID) Then DemoOrderID = 0
            ' Non-numeric text, such as an order number containing letters, becomes id 0. The
            ' combo expects the id part, not the order number.
            SQLCommand = SQLCommand & " s_order.id=" & DemoOrderID.ToString & ");"

            ' The full SQL is logged only when running in the IDE.
            If IsIde() Then Protokoll.WriteEntry(SQLCommand, 999)

            MySQLFillDataset("sorder", 610, "", SQLCommand, "")

            Try

                ' Prüfen, ob die Order überhaupt vorhanden ist
                '------------------------------------------------------------
                If MySQLDataset.Tables("sorder").Rows.Count = 0 Then
                    ' With no row found, Feldzuweisung_Textchange first checks the pink combo
                    ' color set here, and CmdCheckAllForErrors_Click compares against this exact
                    ' preview text. The editor stays disabled until a valid order loads.
                    lblVorschau.Text = "<DIE DEMO ORDER KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ORDERNR EINTRAGEN>"
                    ComboSWVorschauDemoOrderNr.BackColor = Color.LightPink
                    lblVorschau.Style.BackColor = Color.LightPink
                    cmdLL_FX.Enabled = False
                    Protokoll.WriteEntryProcedure(SQLCommand, 10)
                    Exit Sub
                Else
                    lblVorschau.Text = ""
                End If

            Catch ex As Exception
                ' A failed query is logged with the full SQL, and the previous variables and
                ' colors stay as they were.
                Meldung = "Ein Fehler ist bei der SQL Abfrage aufgetreten - der Vorgang kann nicht fortgesetzt werden:" & ex.Message & vbCrLf
                Meldung = Meldung & SQLCommand
                Protokoll.WriteErrorEntry(Meldung)
                Exit Sub
            End Try

            ' The variables are rebuilt from scratch, from the first result row only, between the
            ' two Formular_Felddarstellung calls.
            Formular_Felddarstellung(False)
            LL19.LL.Variables.Clear()
            LL19.LL.Variables.AddFromDataRow(MySQLDataset.Tables("sorder").Rows(0))
            Formular_Felddarstellung(True)

            ' Success restores green, re-enables the editor and re-evaluates the shown formula
            ' against the new order.
            ComboSWVorschauDemoOrderNr.BackColor = Color.LightGreen
            cmdLL_FX.Enabled = True

            Feldzuweisung_Textchange()

        End If

    End Sub

    ''' <summary>
    ''' After a confirmation that defaults to No, generates a formula for selected fields from the
    ''' shop's country, dispatch, customer-group and payment tables and from the BPGlobalData_Lae
    ''' and BPVersandarten records. A non-empty result replaces the formula text, which re-evaluates
    ''' the preview. It is saved on the next row change, when an option checkbox loses focus, or
    ''' when the form closes.
    ''' </summary>
    Private Sub CmdMagic_Click(sender As Object, e As EventArgs) Handles cmdMagic.Click

        Dim sFormel As String = ""
        Dim sqlStatement As String
        Dim LandZuweisung_LLId As Long = 0
        Dim Landzuweisung_Count As Integer = 0
        Dim x As Integer = 0
        Dim EU_Land As New List(Of Long)
        Dim Inland_Land As New List(Of Long)
        Dim Ausland_Land As New List(Of Long)
        Dim liste As Long


        ' Only the fields listed here get a prompt; any other field returns at once.
        Select Case lblFeldname.Text.ToUpper
            Case "LILAND", "LAND", "RELAND"
                Meldung = "Soll die Länderliste automatisch aus büro+ aktualisiert werden?"
            Case "USTKAT"
                Meldung = "Soll die Umsatzsteuerkategorie automatisch aus büro+ gesetzt werden?"
            Case "AUSLKDEUKZ"
                Meldung = "Soll das Kennzeichen EU Ausland automatisch gesetzt werden?"
            Case "AUSLKDKZ"
                Meldung = "Soll das Kennzeichen, ob es ein Ausland ist automatisch gesetzt werden?"
            Case "VSDART"
                Meldung = "Soll die Versandart in der Formel gefüllt werden? Die Zuweisung muss dann noch manuell erfolgen."
            Case "ARTPRGRP"
                Meldung = "Sollen die Preisgruppen automatisch gesetzt werden? Anpassungen sind dann manuell möglich."
            Case "ZAHLBED"
                Meldung = "Soll die verwendete Zahlart als Zahlungsbedingung übernommen werden?"
            Case Else
                Exit Sub
        End Select

        If MessageBox.Show(Meldung, "Automatisch setzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        Cursor.Current = Cursors.WaitCursor


        Select Case lblFeldname.Text.ToUpper

            Case "RELAND" 'Rechnungsempfängerland
                ' RELAND and LILAND pass the country ISO variable of the billing or shipping
                ' address to LL_Get_Land_Zuweisung_Shopware, which returns the whole formula.
                sFormel = LL_Get_Land_Zuweisung_Shopware("sorder.scorecountries_countryiso_RE", 276)

            Case "LILAND" 'Lieferempfängerland
                sFormel = LL_Get_Land_Zuweisung_Shopware("sorder.scorecountries_countryiso_LI", 276)

            Case "USTKAT" 'Umsatzsteuerkategorie
                ' --- Beginn der Formel
                EU_Land.Clear()
                Inland_Land.Clear()
                Ausland_Land.Clear()
                Try
                    ' Walks every record of BPGlobalData_Lae; only records whose ISO code matches
                    ' a row in s_core_countries count. Each match goes into one of three lists:
                    ' LandNr '276' gives value 1, EuKz false gives 2, and anything else gives 3.
                    BPGlobalData_Lae.First()
                    Do While Not BPGlobalData_Lae.Eof
                        If StringNOTDBNull(BPGlobalData_Lae.Fields("LandISOKennz").Text, "").Length > 0 Then  'Nur Länder mit ISO Kennzeichen sind relevant !
                            sqlStatement = "Select id from s_core_countries where countryiso='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(BPGlobalData_Lae.Fields("LandISOKennz").Text) & "';"
                            LandZuweisung_LLId = MySQLGetIDVALUE(sqlStatement)
                            If LandZuweisung_LLId > 0 Then
                                ' The outer if opens with the first match. A shipping country
                                ' selects the shipping chain; otherwise the billing chain appended
                                ' after the comma applies.
                                If sFormel = "" Then sFormel = "if (sorder.sordershippingaddress_countryID>0," & vbCrLf
                                Landzuweisung_Count = Landzuweisung_Count + 1
                                If BPGlobalData_Lae.Fields("LandNr").Text = "276" Then
                                    EU_Land.Add(LandZuweisung_LLId)
                                ElseIf BooleanNotDBnull(BPGlobalData_Lae.Fields("EuKz").Value, False) = False Then
                                    Inland_Land.Add(LandZuweisung_LLId)
                                Else
                                    Ausland_Land.Add(LandZuweisung_LLId)
                                End If
                            End If
                        End If

                        BPGlobalData_Lae.Next()

                    Loop

                    ' Aufsteigend sortieren:
                    EU_Land.Sort()
                    Inland_Land.Sort()
                    Ausland_Land.Sort()

                    For Each liste In EU_Land
                        sFormel = sFormel & "if(sorder.sordershippingaddress_countryID=" & liste.ToString & ",1," & vbCrLf
                    Next
                    For Each liste In Inland_Land
                        sFormel = sFormel & "if(sorder.sordershippingaddress_countryID=" & liste.ToString & ",2," & vbCrLf
                    Next
                    For Each liste In Ausland_Land
                        sFormel = sFormel & "if(sorder.sordershippingaddress_countryID=" & liste.ToString & ",3," & vbCrLf
                    Next

                    ' 1 is the fallback for unmatched countries, and one ')' per match closes the
                    ' nested ifs. For shop ids 5 with value 1 and 7 with value 2 this gives
                    ' 'if(...countryID=5,1, if(...countryID=7,2, 1))', followed by ',' and the
                    ' billing chain.
                    sFormel = sFormel & "1" & vbCrLf

                    For x = 1 To Landzuweisung_Count
                        sFormel = sFormel & ")"
                    Next

                    sFormel = sFormel & "," & vbCrLf

                Catch ex As Exception
                    sFormel = ""
                End Try

                ' The count restarts for the billing chain, which repeats the three lists for
                ' sorderbillingaddress_countryID and ends with one extra ')' that closes the outer
                ' if.
                Landzuweisung_Count = 0

                Try
                    For Each liste In EU_Land
                        sFormel = sFormel & "if(sorder.sorderbillingaddress_countryID=" & liste.ToString & ",1," & vbCrLf
                        Landzuweisung_Count = Landzuweisung_Count + 1
                    Next
                    For Each liste In Inland_Land
                        sFormel = sFormel & "if(sorder.sorderbillingaddress_countryID=" & liste.ToString & ",2," & vbCrLf
                        Landzuweisung_Count = Landzuweisung_Count + 1
                    Next
                    For Each liste In Ausland_Land
                        sFormel = sFormel & "if(sorder.sorderbillingaddress_countryID=" & liste.ToString & ",3," & vbCrLf
                        Landzuweisung_Count = Landzuweisung_Count + 1
                    Next

                    sFormel = sFormel & "1" & vbCrLf
                    For x = 1 To Landzuweisung_Count
                        sFormel = sFormel & ")"
                    Next
                    sFormel = sFormel & ")"

                Catch ex As Exception
                    sFormel = ""
                End Try

                ' --- Ende der Formel
            Case "AUSLKDEUKZ" 'Ausländische EU-Lieferung
                ' Countries with areaID 3 are joined with 'or' into one condition on the billing
                ' country. Ids 10 and 12 give 'if(sorder.sorderbillingaddress_countryID=10 or
                ' sorder.sorderbillingaddress_countryID=12,true,false)'. If no country matches,
                ' the formula is cleared and the field stays unchanged.
                sqlStatement = "Select id,areaID from s_core_countries where areaID=3;"
                MySQLFillDataset("area", 530, "", sqlStatement, "")
                sFormel = "if("
                For Each zt As DataRow In MySQLDataset.Tables("area").Rows
                    sFormel = sFormel & "sorder.sorderbillingaddress_countryID=" & zt("id").ToString & " or "
                Next
                If Not sFormel.EndsWith(" or ") Then
                    sFormel = ""
                Else
                    ' Strips the trailing ' or ', which is four characters.
                    sFormel = Strings.Left(sFormel, sFormel.Length - 4)
                    sFormel = sFormel & ",true,false)"
                End If
                Protokoll.WriteEntry(sqlStatement, 10)

            Case "AUSLKDKZ" 'Kdland EU 2 = EU-Ausland 3 = Drittstaat 1 = Deutschland
                ' Same construction for areaID 1, with the results swapped: a matching billing
                ' country gives false and any other gives true.
                sqlStatement = "Select id,areaID from s_core_countries where areaID=1;"
                MySQLFillDataset("area", 530, "", sqlStatement, "")
                sFormel = "if("
                For Each zt As DataRow In MySQLDataset.Tables("area").Rows
                    sFormel = sFormel & "sorder.sorderbillingaddress_countryID=" & zt("id").ToString & " or "
                Next
                If Not sFormel.EndsWith(" or ") Then
                    sFormel = ""
                Else
                    sFormel = Strings.Left(sFormel, sFormel.Length - 4)
                    sFormel = sFormel & ",false,true)"
                End If
                Protokoll.WriteEntry(sqlStatement, 10)

            Case "VSDART" 'Versandart aus Übergabecode generieren
                '-------------------------------------------------------------------------------------

                sqlStatement = "Select id,name from s_premium_dispatch where s_premium_dispatch.active=1 order by id;"
                ' VSDART gets a help text, not a working formula. It holds an IF per active
                ' dispatch id with the placeholders bbbb and ffff, then the shop's dispatch list
                ' and the BPVersandarten names. The user must replace the placeholders and delete
                ' the hint text.
                MySQLFillDataset("spremiumdispatch", 540, "", sqlStatement, "")
                sFormel = "Es muss eine IF Abfrage zusammengestellt werden ähnlich wie folgt:" & vbCrLf
                For Each zt As DataRow In MySQLDataset.Tables("spremiumdispatch").Rows
                    sFormel = sFormel & "IF(sorder.sorder_dispatchID=" & StringNOTDBNull(zt("id"), "") & ", Versandart:bbbb ," & vbCrLf
                Next
                sFormel = sFormel & "Versandart:ffff" & vbCrLf
                ' One ')' per dispatch row closes the IF chain in the template.
                For x = 1 To MySQLDataset.Tables("spremiumdispatch").Rows.Count
                    sFormel = sFormel & ")"
                Next

                sFormel = sFormel & vbCrLf
                sFormel = sFormel & "Also immer eine IF Abfrage mit einer Zielversandart, am Ende eine Standard-Versandart, die verwendet wird, wenn keine Versandart zugewiesen werden kann." & vbCrLf
                sFormel = sFormel & "Versandarten im Shop:" & vbCrLf

                For Each zt As DataRow In MySQLDataset.Tables("spremiumdispatch").Rows
                    sFormel = sFormel & StringNOTDBNull(zt("id"), "") & " - " & StringNOTDBNull(zt("name"), "") & vbCrLf
                Next

                Try
                    sFormel = sFormel & vbCrLf & "Die möglichen Versandarten im büro+:" & vbCrLf
                    BPVersandarten.First()
                    Do While Not BPVersandarten.Eof
                        ' Spaces become underscores to form the Versandart: names the template
                        ' expects. An error from the record set ends the list silently.
                        sFormel = sFormel & "Versandart:" & Replacestr(StringNOTDBNull(BPVersandarten.Fields("Bez").Text, ""), " ", "_") & vbCrLf
                        BPVersandarten.Next()
                    Loop
                Catch ex As Exception
                End Try

                sFormel = sFormel & vbCrLf
                sFormel = sFormel & "Der gesamte Hinweis-Zusatztext darf in der Feldformel natürlich nicht drin stehen und muss wieder entfernt werden - er dient nur als Hilfestellung. Die Funktion muss direkt mit ""IF"" abfangen und mit "")"" aufhören. Jede Klammer, die geöffnet wird muss auch geschlossen werden!"

                'Eine Formel, die die Preisgruppe zuweist - sobald es mehr als eine Preisgruppe gibt:

            Case "ARTPRGRP"
                ' Customer groups come in id order. The first group is the fallback Preisgruppe:0
                ' and gets no IF; each further group gets the next number. With groups EK, H and X
                ' the count ends at 3, so x = 2 To 3 adds two ')'.
                sqlStatement = "Select ID,groupkey from s_core_customergroups order by id;"
                MySQLFillDataset("scorecustomergroups", 360, "", sqlStatement, "")

                ' With no groups, the cursor is reset and the formula stays as it is.
                If IsNothing(MySQLDataset.Tables("scorecustomergroups")) OrElse MySQLDataset.Tables("scorecustomergroups").Rows.Count = 0 Then
                    Cursor.Current = Cursors.Default
                    Exit Sub

                Else

                    If MySQLDataset.Tables("scorecustomergroups").Rows.Count = 1 Then
                        ' With a single group, every order maps to price group 0.
                        sFormel = "Preisgruppe:0"

                    Else
                        sFormel = ""
                        For Each zt As DataRow In MySQLDataset.Tables("scorecustomergroups").Rows

                            If Landzuweisung_Count > 0 Then
                                sFormel = sFormel & "IF(sorder.suser_customergroup='" & CStr(zt("groupkey")) & "',Preisgruppe:" & Landzuweisung_Count.ToString & "," & vbCrLf
                            End If
                            Landzuweisung_Count = Landzuweisung_Count + 1

                        Next

                        sFormel = sFormel & "Preisgruppe:0" & vbCrLf

                        Try
                            For x = 2 To Landzuweisung_Count
                                sFormel = sFormel & ")"
                            Next
                        Catch ex As Exception
                        End Try

                    End If

                    txtFeldzuweisung.Text = sFormel

                End If

            Case "ZAHLBED"
                sqlStatement = "Select id,name,description from s_core_paymentmeans;"
                MySQLFillDataset("scorepaymentmeans", 541, "", sqlStatement, "")

                If IsNothing(MySQLDataset.Tables("scorepaymentmeans")) OrElse MySQLDataset.Tables("scorepaymentmeans").Rows.Count = 0 Then

                    Cursor.Current = Cursors.Default
                    Exit Sub

                Else
                    sFormel = ""
                    Landzuweisung_Count = 0

                    For Each zt As DataRow In MySQLDataset.Tables("scorepaymentmeans").Rows
                        ' Each payment means maps its id to its description as a quoted string,
                        ' with 'unbekannt' as the fallback. Ids 2 and 3 give IF(...=2,'desc2',
                        ' IF(...=3,'desc3', 'unbekannt')).
                        sFormel = sFormel & "IF(sorder.sorder_paymentID=" & zt("id").ToString & ",'" & zt("description").ToString & "'," & vbCrLf
                        Landzuweisung_Count = Landzuweisung_Count + 1
                    Next

                    'Else-Zweig
                    sFormel = sFormel & "'unbekannt'" & vbCrLf

                    Try
                        For x = 1 To Landzuweisung_Count
                            sFormel = sFormel & ")"
                        Next
                    Catch ex As Exception
                    End Try

                    txtFeldzuweisung.Text = sFormel

                End If

        End Select

        Cursor.Current = Cursors.Default

        ' An empty result, such as the cleared AUSLKDEUKZ formula, leaves the existing formula
        ' untouched. Otherwise setting the text runs the preview, and the box gets focus.
        If sFormel.Length > 0 Then
            txtFeldzuweisung.Text = sFormel
            txtFeldzuweisung.Focus()
        End If

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Runs whenever the shown field name changes: the relation and generator buttons follow the
    ''' field, and grid recoloring is skipped during the check-all loop.
    ''' </summary>
    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        CMDRelationCheck()
        If LupenFeldercheck = False Then LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), False)
    End Sub
    ''' <summary>
    ''' The field groups here must stay in step with CmdRelations_Click, which runs a query only for
    ''' these same names. For other fields the button is hidden, and so is an open lookup window.
    ''' </summary>
    Public Sub CMDRelationCheck()

        Select Case lblFeldname.Text.ToUpper
            '--------------------------------------------------
            'LAENDERLISTE
            '--------------------------------------------------
            Case "AUSLKDEUKZ", "AUSLKDKZ", "LAND", "LILAND", "RELAND", "USTKAT"
                cmdRelations.Text = "mögliche Shopware Länder-ID's"
                cmdRelations.Visible = True

                '--------------------------------------------------
                'ZAHLARTEN
                '--------------------------------------------------
            Case "GSPINFO", "GSPKZ", "ART", "ZAHLART", "ZAHLBED", "VSDZWEISE"
                cmdRelations.Text = "mögliche Shopware Zahlart-ID's"
                cmdRelations.Visible = True
                '--------------------------------------------------
            Case "VSDART"
                'Versandart
                cmdRelations.Text = "mögliche Shopware Versandart-ID's"
                cmdRelations.Visible = True
            Case "ARTPRGRP"
                'Preisgruppe:
                cmdRelations.Text = "mögliche Shopware Kundengruppen"
                cmdRelations.Visible = True
            Case Else
                cmdRelations.Visible = False
                If FrmRelationen.Visible Then FrmRelationen.Hide()
        End Select

        'Automatische Formel möglich

        If lblFeldname.Text.ToUpper.EndsWith("LAND") Or
           lblFeldname.Text.ToUpper = "USTKAT" Or
           lblFeldname.Text.ToUpper = "AUSLKDEUKZ" Or
           lblFeldname.Text.ToUpper = "AUSLKDKZ" Or
           lblFeldname.Text.ToUpper = "VSDART" Or
           lblFeldname.Text.ToUpper = "ARTPRGRP" Or
           lblFeldname.Text.ToUpper = "ZAHLBED" Then
            ' The generator button appears for every field name ending in LAND, which covers LAND,
            ' LILAND and RELAND, and for the five names listed. CmdMagic_Click acts only on the
            ' names in its own Select Case.
            cmdMagic.Visible = True
        Else
            cmdMagic.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' Runs the assistant in two modal steps, VORGANG_1 and then VORGANG_2, passed through
    ''' Assistentformular. Each step that is not aborted reloads the grid, and aborting the first
    ''' step skips the second.
    ''' </summary>
    Private Sub CmdAssistent_Click(sender As Object, e As EventArgs) Handles cmdAssistent.Click

        Dim Abschnitte As New List(Of String)

        Abschnitte.Clear()

        Abschnitte.Add("SELZAHLART")
        Assistentformular = "VORGANG_1"

        If FrmAssistent.ShowDialog <> DialogResult.Abort Then

            ReloadDatagrid()

            Abschnitte.Clear()
            Abschnitte.Add("SELTRANSAKTIONID")
            Assistentformular = "VORGANG_2"

            If FrmAssistent.ShowDialog <> DialogResult.Abort Then
                ReloadDatagrid()
            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs the same query as DGVFuellen but reuses HashSpaltenindex as it is.
    ''' </summary>
    Public Sub ReloadDatagrid()

        Dim sqlquery As String

        sqlquery = "Select * from Feldzuweisungen where "
        sqlquery = sqlquery & "(Zieltabelle='VORGANG') AND "
        sqlquery = sqlquery & "UPORDOWN='DOWN'  and invisible=0 order by feldname;"

        FBFillDataset("FELDZUWEISUNGEN", 180, "", sqlquery, "", Nothing, Nothing)
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")

    End Sub


    Private Sub FrmEinstSyncVorgang_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Escape closes the default-value panel only while txtVorgabe is visible.
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible Then
            Formular_cmdVorgabeClose_Click(Me, Nothing)
        End If

    End Sub


    ''' <summary>
    ''' Looks up an order by its order number and adds every match to the combo. Setting the combo
    ''' text to the last match starts the one-second timer that loads it as the demo order.
    ''' </summary>
    Private Sub ChkSearchID_Click(sender As Object, e As EventArgs) Handles CmdSearchID.Click

        Dim resultID As String = ""
        Dim msg As String 'Messages
        Dim OrderNumber As String
        Dim SQLCommand As String

        msg = InputBox("Um die passende ID eines Vorgangs zu erhalten geben Sie hier die bekannte ORDERNUMBER / Bestellnummer ein.", "Ordernumber -> ID = ?", "", -1, -1)
        ' An empty entry, which is also what InputBox returns on Cancel, ends the search.
        If msg = "" Then Exit Sub

        OrderNumber = Trim(msg)

        SQLCommand = "SELECT" & vbCrLf
        SQLCommand = SQLCommand & " `s_order`.`id`," & vbCrLf
        SQLCommand = SQLCommand & " `s_order`.`ordernumber`," & vbCrLf
        SQLCommand = SQLCommand & " `s_order_billingaddress`.`firstname`," & vbCrLf
        SQLCommand = SQLCommand & " `s_order_billingaddress`.`lastname`" & vbCrLf
        SQLCommand = SQLCommand & " FROM " & vbCrLf
        SQLCommand = SQLCommand & " `s_order`" & vbCrLf
        SQLCommand = SQLCommand & " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
        ' The order number is escaped with MySqlHelper.EscapeString before being placed in quotes.
        SQLCommand = SQLCommand & " where s_order.ordernumber='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(OrderNumber) & "';" & vbCrLf

        MySQLFillDataset("sworderlimit", 600, "", SQLCommand, "")

        If IsNothing(MySQLDataset.Tables("sworderlimit")) OrElse MySQLDataset.Tables("sworderlimit").Rows.Count = 0 Then
            MessageBox.Show("Ordernumber kann nicht gefunden werden.")
            Exit Sub
        End If

        For Each zt As DataRow In MySQLDataset.Tables("sworderlimit").Rows
            resultID = zt("ID").ToString & " - " & zt("ordernumber").ToString & " - " & zt("firstname").ToString & " " & zt("lastname").ToString
            ' Matches are appended even if the same entry is already in the list.
            ComboSWVorschauDemoOrderNr.Items.Add(resultID)
        Next

        ComboSWVorschauDemoOrderNr.Text = resultID

    End Sub

End Class
