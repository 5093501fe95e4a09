' Configures how customer addresses are downloaded from the shop's MySQL tables into the local
' target tables. Each mapping is a row of the Firebird table Feldzuweisungen, and its expression
' is previewed against one real demo customer. On Load the demo-customer combo is filled. Shown
' then restores the saved layout and the last demo number, fills the grid (DGVFuellen) and loads
' the demo row into LL.Variables (ComboVorschauDemoNr_Textchange). Feldzuweisung_Textchange
' evaluates the selected row's expression into lblVorschau. Moving to another row
' (DGVTabellenfelderClick) first writes the previous row back with FeldzuweisungSpeichern.
' SWVersionInteger below or from 5200 picks the old split billing/shipping schema or the newer
' single address table throughout.
Imports BpNT
Imports PureComponents.EntrySet.Lists

Public Class FrmEinstSyncAdresseDownload
    ''' <summary>
    ''' Maps grid column names such as FELDNAME, VORGABE or PFLICHT to their column index. It is
    ''' rebuilt by DGVFuellen, and every cell read in DGVTabellenfelderClick and every highlighting
    ''' call goes through it, so DGVFuellen must run before any row is loaded.
    ''' </summary>
    Dim HashSpaltenindex As Hashtable = New Hashtable
    ''' <summary>
    ''' True only while CmdCheckAllForErrors walks the grid. While set, a row switch neither saves
    ''' the previous row nor runs Formular_CheckGesperrt, and LblFeldname_TextChanged skips
    ''' recolouring the grid.
    ''' </summary>
    Dim LupenFeldercheck As Boolean = False
    ''' <summary>
    ''' While False, Shown hides the two HTML checkboxes by giving them a size of 0×0. Nothing in
    ''' this form assigns it another value.
    ''' </summary>
    Dim HTML_Uebertragen_Anzeigen As Boolean = False

    ''' <summary>
    ''' Persists the form state in a fixed order: grid layout, demo customer text, then the
    ''' currently loaded mapping. After that it clears the bulk-check flag and closes the relations
    ''' window that CmdRelations_Click may have opened.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseDownload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Layout As String

        ' The layout string written here is read back under the same key in Shown and applied
        ' after the grid has been filled.
        Layout = LightGrid_SaveColumnLayoutOrder(DGVFelder)
        FBSetProgrammParameter("LAYOUT_ADRESSE_DOWNLOAD", FBProgramParameterType.STRING, Layout, "APPPARAMETER", Nothing)
        ' Stores the whole combo text, uppercased, for example "42 - NAME - MAIL". Shown writes it
        ' back into the combo, and ComboVorschauDemoNr_Textchange keeps only the part before the
        ' first " - ", so the extra text does no harm.
        FBSetProgrammParameter("SWVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, ComboSWVorschauDemoAdrNr.Text.ToUpper(), "APPPARAMETER", Nothing)
        ' Writes the selected row's textbox and checkbox values, so edits that no LostFocus
        ' handler has saved yet still reach the database before the form goes away.
        FeldzuweisungSpeichern()
        LupenFeldercheck = False
        If FrmRelationen.Visible Then
            FrmRelationen.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the demo-customer combo with entries of the form "id - name - email". It always loads
    ''' up to 10 users, and when the shop has more than 20 users it also adds the 10 with the
    ''' highest ids, so both old and recent customers can be picked.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseDownload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim swuser As String
        Dim Readstring As String
        Dim tmpDatarow As DataRow

        Protokoll.WriteEntry("Modul: Einstellungen->Adresse Download wurde aufgerufen", 999)
        ComboSWVorschauDemoAdrNr.Items.Clear()
        ' The LEFT OUTER JOIN keeps users that have no billing address. Their concatenated name
        ' comes back as DBNull, and DBNull.ToString yields an empty name part in the entry.
        Readstring = "SELECT "
        Readstring = Readstring + " s_user.id,"
        Readstring = Readstring + " concat(`s_user_billingaddress`.`firstname`, ' ', `s_user_billingaddress`.`lastname`) AS `Kundenname`,"
        Readstring = Readstring + " `s_user`.`email`"
        Readstring = Readstring + " FROM"
        Readstring = Readstring + " `s_user`"
        Readstring = Readstring + " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user`.`id` = `s_user_billingaddress`.`userID`)"
        Readstring = Readstring + " limit 10"
        MySQLFillDataset("swuserlimit", 590, "", Readstring, "")
        ' A missing table means the query did not produce a result at all. The message is shown
        ' without the SQL, and the SQL is appended only for the log entry. The early exit leaves
        ' the combo empty.
        If IsNothing(MySQLDataset.Tables("swuserlimit")) Then
            Meldung = "Fehler beim Öffnen des Formulars: Adresse --> Download"
            Meldung = Meldung + "Die Select Abfrage ergibt 0 Datensätze! (Siehe Protokoll)" + vbNewLine
            Meldung = Meldung + "Gibt es die Tabellen s_user und s_user_billingaddress überhaupt in der Datenbank?"
            MessageBox.Show(Meldung)
            Meldung = Meldung + Readstring
            Protokoll.WriteErrorEntry(Meldung)
            Exit Sub
        End If
        ' An existing but empty result only warns and does not exit. The combo stays empty, and
        ' Shown's attempt to select index 0 then throws inside its own Try.
        If MySQLDataset.Tables("swuserlimit").Rows.Count = 0 Then
            Meldung = "Bitte legen Sie mind. 1 Kundenadresse im Shop an - nur so kann hier die Einstellung geprüft werden!" & Chr(34)
            MessageBox.Show(Meldung)
            Protokoll.WriteErrorEntry(Meldung)
        End If


        For Each tmpDatarow In MySQLDataset.Tables("swuserlimit").Rows
            swuser = tmpDatarow("id").ToString + " - " + tmpDatarow("Kundenname").ToString + " - " + tmpDatarow("email").ToString
            ComboSWVorschauDemoAdrNr.Items.Add(swuser)
        Next

        ' The second query reuses the dataset table name "swuserlimit" and sorts by id descending.
        ' With 21 or more users the combo therefore holds the first 10 rows of the unsorted query
        ' followed by the 10 newest ids. With 20 or fewer only the first list is added.
        If MySQLGetRecordcount("s_user", "") > 20 Then
            Readstring = "SELECT "
            Readstring = Readstring + " s_user.id,"
            Readstring = Readstring + " concat(`s_user_billingaddress`.`firstname`, ' ', `s_user_billingaddress`.`lastname`) AS `Kundenname`,"
            Readstring = Readstring + " `s_user`.`email`"
            Readstring = Readstring + " FROM"
            Readstring = Readstring + " `s_user`"
            Readstring = Readstring + " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user`.`id` = `s_user_billingaddress`.`userID`)"
            Readstring = Readstring + " ORDER BY"
            Readstring = Readstring + " `s_user`.`id` DESC"
            Readstring = Readstring + " limit 10"
            MySQLFillDataset("swuserlimit", 590, "", Readstring, "")
            For Each tmpDatarow In MySQLDataset.Tables("swuserlimit").Rows
                swuser = tmpDatarow("id").ToString + " - " + tmpDatarow("Kundenname").ToString + " - " + tmpDatarow("email").ToString
                ComboSWVorschauDemoAdrNr.Items.Add(swuser)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs after Load and needs this order: control setup, then restoring the demo number, filling
    ''' the grid (which builds HashSpaltenindex), applying the layout, the lock state and the
    ''' difference colouring. Only then are handlers attached and the preview computed. Highlighting
    ''' or evaluating before DGVFuellen would read an empty column map.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseDownload_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim LetzteAdressNr As String = ""
        Dim Layout As String = ""
        Layout = FBGetProgrammParameter("LAYOUT_ADRESSE_DOWNLOAD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        GetAlleFormularControls(Me)
        LupenFeldercheck = False
        Formular_DontShowIDEInformation(Me)
        ' StringNOTDBNull turns a missing or DBNull parameter into "". An empty value means no
        ' demo customer was stored, so the first combo entry is used.
        LetzteAdressNr = (StringNOTDBNull(FBGetProgrammParameter("SWVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")).Trim()

        ' Detaching the TextChanged handler keeps the assignments below from starting the 1-second
        ' debounce timer. The demo row is instead loaded directly at the end of this method, once
        ' the grid exists.
        RemoveHandler ComboSWVorschauDemoAdrNr.TextChanged, AddressOf ComboSWVorschauDemoAdrNr_TextChanged
        ' Assigning SelectedIndex = 0 throws when Load put no entries into the combo. The
        ' exception is swallowed, so the form still opens and the combo simply stays empty.
        Try
            If LetzteAdressNr <> "" Then
                ComboSWVorschauDemoAdrNr.Text = LetzteAdressNr
            Else
                ComboSWVorschauDemoAdrNr.SelectedIndex = 0
            End If
        Catch ex As Exception
            'nichts zu tun:
        End Try
        DGVFuellen()
        LightGrid_LoadColumnLayoutOrder(DGVFelder, Layout)
        Formular_CheckGesperrt()
        ' Colours grid rows whose FELDZUWEISUNG differs from the VORGABE column. The column
        ' indices only exist after DGVFuellen.
        LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), True)
        ' Changing the layout button's text triggers its Click. CmdLoadDefaultLayout_Click ignores
        ' the text "LAYOUT", so only the other texts load a layout.
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged
        If HTML_Uebertragen_Anzeigen = False Then
            chkHTML.Size = New Size(0, 0)
            chkHTML_Schriftart.Size = New Size(0, 0)
        End If
        AddHandler ComboSWVorschauDemoAdrNr.TextChanged, AddressOf ComboSWVorschauDemoAdrNr_TextChanged
        ' Called directly rather than through the timer, so the preview is ready when the form
        ' becomes visible. If the demo row is found, it calls Feldzuweisung_Textchange itself.
        ComboVorschauDemoNr_Textchange()
        ' Formular_DGVShowFirstRow receives the column map. When it returns True, the preview is
        ' evaluated once more for the row now loaded.
        If Formular_DGVShowFirstRow(HashSpaltenindex) = True Then
            Feldzuweisung_Textchange()
        End If
    End Sub

    ''' <summary>
    ''' Wires the accept and close buttons of the default-value panel to the shared Formular_
    ''' handlers, then opens the panel through Formular_VorgabeClick.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click
        Formular_VorgabeClick(Me)
    End Sub


    ''' <summary>
    ''' Reloads only visible (invisible=0) download mappings for the address target tables, sorted
    ''' by field name. Below version 5200 these are ADRESSE plus separate billing (_RE) and delivery
    ''' (_LI) address and contact tables. From 5200 on they are ADRESSE, ANSCHRIFT and
    ''' ANSPRECHPARTNER.
    ''' </summary>
    Sub DGVFuellen()
        Dim sql As String

        ' The column map is cleared before the reload and replaced by the map Formular_DGVFuellen
        ' returns, so stale indices from an earlier column set are never reused.
        HashSpaltenindex.Clear()
        sql = "Select * from Feldzuweisungen where "
        If SWVersionInteger < 5200 Then
            sql = sql + "(ZIELTabelle='ADRESSE' or ZIELTabelle='ANSCHRIFT_RE' or ZIELTabelle='ANSCHRIFT_LI' or ZIELTabelle='ANSPRECHPARTNER_RE' or ZIELTabelle='ANSPRECHPARTNER_LI') AND "
        Else
            sql = sql + "(ZIELTabelle='ADRESSE' or ZIELTabelle='ANSCHRIFT' or ZIELTabelle='ANSPRECHPARTNER') AND "
        End If
        sql = sql + "UPORDOWN='DOWN'  and invisible=0 order by feldname;"
        ' Fills FBDataset table FELDZUWEISUNGEN. FeldzuweisungSpeichern later looks rows up in it
        ' with Rows.Find, and that call requires the DataTable to have a primary key whose value
        ' is the mapping ID.
        FBFillDataset("FELDZUWEISUNGEN", 110, "", sql, "", Nothing, Nothing)
        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")
    End Sub

    ''' <summary>
    ''' Rows with a negative index are not data rows and are ignored, so only real mapping rows
    ''' reach the loading logic.
    ''' </summary>
    Private Sub DGVFelder_CellClick(source As Object, e As LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        If e.Cell.Row.Index >= 0 Then
            DGVTabellenfelderClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking opens the expression editor through cmdLL_FX, unless the loaded row is
    ''' marked locked (GESPERRT). In that case only a message appears.
    ''' </summary>
    Private Sub DGVFelder_CellDoubleClick(source As Object, e As LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        If chkGesperrt.Checked = True Then
            MessageBox.Show("Gesperrt!")
        Else
            cmdLL_FX.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Row selection, for example by keyboard, goes through the same load path as a click. Any
    ''' exception from building the event args or from loading the row is swallowed.
    ''' </summary>
    Private Sub DGVFelder_RowSelected(sender As Object, e As LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Try
            Me.DGVFelder_CellClick(DGVFelder, New LightGrid.CellClickEventArgs(e.Cell))
        Catch ex As Exception
            'nichts zu tun:
        End Try

    End Sub

    ''' <summary>
    ''' Switches the editing panel to another grid row. It saves the currently loaded row, copies
    ''' every relevant cell of the new row into labels, checkboxes and textboxes, and lets the
    ''' preview be evaluated. It then builds the status title and reapplies the lock state.
    ''' </summary>
    Sub DGVTabellenfelderClick(Zelle As LightGrid.CellClickEventArgs)
        Dim Pflichtfeld As Boolean
        Dim ErrorTitel As String = ""
        Dim Errorschriftart As String() = New String(2) {}
        Dim feldlaenge As Integer = 0

        ' lblID holds "" or the placeholder "ID" until a row has been loaded. The save happens
        ' before lblID is overwritten below, so it writes the old row's ID. During the bulk check
        ' the current row was already saved once before the loop.
        If LupenFeldercheck = False Then
            If lblID.Text <> "" And lblID.Text <> "ID" Then
                FeldzuweisungSpeichern()
            End If
        End If
        ' Handlers are detached so that setting Checked while the new row loads cannot trigger a
        ' save or a preview run with a mix of old and new values. They are reattached at the end
        ' of the method.
        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus
        ' Feldzuweisung_Ist_Pflichtfeld is shared state read by Feldzuweisung_Textchange. It must
        ' be set before txtFeldzuweisung changes below, because that change starts the evaluation.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("PFLICHT")).Text, False)
        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("POSSIBLEVALUES")).Text, "")
        lblFeldname.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDNAME")).Text, "")
        lblID.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("ID")).Text, "")
        lblZieltabelle.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("ZIELTABELLE")).Text, "")
        lblFeldbeschreibung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDBESCHREIBUNG")).Text, "")
        chkFeldNoUpdate.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDNOUPDATE")).Text, False)
        chkHTML.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("HTML")).Text, False)
        chkHTML_Schriftart.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("HTML_SCHRIFTART")).Text, False)
        chkinaktiv.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("INAKTIV")).Text, False)
        lblFeldTyp.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDTYP")).Text, "")
        txtVorgabe.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("VORGABE")).Text, "")
        chkGesperrt.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("GESPERRT")).Text, False)

        ' Setting Text to the value it already has raises no TextChanged. When the new row's
        ' expression equals the current text, the evaluation is therefore called explicitly, for
        ' example when moving between two rows with empty assignments. Otherwise the assignment on
        ' the next line triggers it.
        If txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "") Then Feldzuweisung_Textchange()
        txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "")
        feldlaenge = IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDLAENGE")).Text, 0)

        ' Builds a title of the form "FELDNAME - FELDTYP(FELDLAENGE) : FELDBESCHREIBUNG". The
        ' length is added only when it is above 0. Locked rows get an extra warning appended.
        ErrorTitel = lblFeldname.Text & " - " & lblFeldTyp.Text
        If feldlaenge > 0 Then
            ErrorTitel = ErrorTitel & "(" & feldlaenge.ToString & ")"
        End If
        ErrorTitel = ErrorTitel & " : " & lblFeldbeschreibung.Text
        If chkGesperrt.Checked = True Then
            ErrorTitel = ErrorTitel & " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"
        End If
        Pflichtfeld = Feldzuweisung_Ist_Pflichtfeld
        ' Handles the empty case here as well.
        Select Case Pflichtfeld
            ' Only empty assignments change the preview here. A mandatory empty field shows the
            ' error text on pink, and an optional empty field shows a blank preview on green.
            ' Non-empty assignments were already evaluated by Feldzuweisung_Textchange above.
            Case True
                If txtFeldzuweisung.Text.Trim() = "" Then
                    lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
                    lblVorschau.Style.BackColor = Color.LightPink
                End If
            Case False
                If txtFeldzuweisung.Text.Trim() = "" Then
                    lblVorschau.Text = ""
                    lblVorschau.Style.BackColor = Color.LightGreen
                End If
        End Select
        DGVFelder.StatusRowText = ErrorTitel
        DGVFelder.HeaderText = ErrorTitel
        ' The lock check is skipped during the bulk check. It runs only once the row's values have
        ' been loaded.
        If LupenFeldercheck = False Then Formular_CheckGesperrt()
        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus
        txtFeldzuweisung.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Writes the loaded row (lblID) back to Firebird with a parameterised UPDATE, then mirrors the
    ''' same values into the cached DataRow so the grid shows them without a reload. Booleans are
    ''' stored as Boolean.ToString text ("True"/"False"). lblID must hold a number:
    ''' DGVTabellenfelderClick and CmdCheckAllForErrors test for "" before calling.
    ''' </summary>
    Sub FeldzuweisungSpeichern()
        If lblID.Text <> "ID" Then
            Dim strID As String
            strID = "Update Feldzuweisungen set "
            strID = strID & " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
            strID = strID & " where id=@id;"
            Dim Cmd As FirebirdSql.Data.FirebirdClient.FbCommand
            Cmd = New FirebirdSql.Data.FirebirdClient.FbCommand(strID)
            Cmd.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)
            Cmd.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)
            Cmd.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)
            Cmd.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)
            Cmd.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)
            Cmd.Parameters.AddWithValue("@ID", CInt(lblID.Text))
            ' On a failed update the command is disposed, the failure is logged and shown, and the
            ' method returns before touching the cached row. The grid therefore keeps showing the
            ' previous value.
            If Not FBExecuteQueryWithParameter(Cmd).Result Then
                Cmd.Dispose()
                Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
                Protokoll.WriteErrorEntry(Meldung)
                MessageBox.Show(Meldung)
                Exit Sub
            End If
            ' Disposing inside a Try keeps an exception during disposal from skipping the cache
            ' update below.
            Try
                Cmd.Dispose()
            Catch ex As Exception

            End Try

            Dim tmpDatarow As DataRow
            ' Rows.Find returns Nothing when the reloaded table no longer contains this ID. Then
            ' only the database row is changed.
            tmpDatarow = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
            If Not IsNothing(tmpDatarow) Then
                tmpDatarow.BeginEdit()
                tmpDatarow("FELDZUWEISUNG") = txtFeldzuweisung.Text
                tmpDatarow("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString
                tmpDatarow("HTML") = chkHTML.Checked.ToString
                tmpDatarow("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString
                tmpDatarow("INAKTIV") = chkinaktiv.Checked.ToString
                ' CHANGETIME is set only in the cached row. The UPDATE above does not write that
                ' column.
                tmpDatarow("CHANGETIME") = Now()
                tmpDatarow.EndEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the expression editor for this form. The empty string is passed as the second
    ''' argument.
    ''' </summary>
    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Formular_LL_FX_Click(Me, "")
    End Sub
    ''' <summary>
    ''' Runs the full evaluation on every text change, which includes each keystroke and each
    ''' programmatic assignment from DGVTabellenfelderClick or CmdMagic_Click.
    ''' </summary>
    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Feldzuweisung_Textchange()
    End Sub
    ''' <summary>
    ''' Computes the preview for the loaded row. It guards against a missing demo customer or
    ''' missing row, prepares the field definitions for the target field and stores the identifiers
    ''' the expression uses. It then evaluates the expression against the demo variables, checks the
    ''' result against POSSIBLEVALUES and the mandatory flag, sets the colour and optionally
    ''' converts the text to HTML.
    ''' </summary>
    Sub Feldzuweisung_Textchange()
        Dim strFeldzuweisung As String
        Dim Ergebnis As String
        Dim IstEinPflichtFeld As Boolean

        lblPlausibilitätsprüfung.Visible = False
        ' A pink combo is the flag ComboVorschauDemoNr_Textchange sets when no shop user matched
        ' the demo number. Without demo variables nothing can be evaluated, so the editor button
        ' is disabled.
        If ComboSWVorschauDemoAdrNr.BackColor = Color.LightPink Then
            lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        Else
            ' "" or "ID" means no row has been loaded yet, which is the same placeholder check
            ' FeldzuweisungSpeichern relies on.
            If lblID.Text = "" Or lblID.Text = "ID" Then
                lblVorschau.Text = "<KEIN ZIELFELD AUSGEWÄHLT>"
                lblVorschau.Style.BackColor = Color.LightPink
                cmdLL_FX.Enabled = False
                Exit Sub
            End If
        End If

        Meldung = "Daten für Adressnummer: " & ComboSWVorschauDemoAdrNr.Text & " werden eingelesen."
        Protokoll.WriteEntryProcedure(Meldung, 999)
        cmdLL_FX.Enabled = True
        txtFeldzuweisung.BackColor = Color.LightGreen
        lblVorschau.Style.BackColor = Color.White
        strFeldzuweisung = txtFeldzuweisung.Text
        Ergebnis = lblFeldname.Text
        Try
            ' A failing type lookup is only logged. The evaluation still continues with whatever
            ' state LL_GET_Feldtyp left behind.
            LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper())
        Catch ex As Exception
            Meldung = "Feldtyp kann nicht bestimmt werden: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
        End Try
        ' Formular_FX_LetztesZielFeld remembers the last target field, so LL_Define_Fields runs
        ' only when the user moves to a different field and not on every keystroke.
        If Me.lblFeldname.Text <> Formular_FX_LetztesZielFeld Then
            Formular_FX_LetztesZielFeld = Me.lblFeldname.Text
            LL_Define_Fields(Me.lblFeldname.Text, True)
        End If
        ' The flag is derived from LL.Fields.Count, not from the PFLICHT column. It is passed as
        ' the second argument of LL.EvaluateExpression.
        If LL.Fields.Count > 0 Then
            IstEinPflichtFeld = True
        Else
            IstEinPflichtFeld = False
        End If

        ' An empty assignment blanks the preview and clears UsedIdentifiers for this ID. Any
        ' failure of that update is ignored.
        If strFeldzuweisung = "" Then
            lblVorschau.Text = ""
            Try
                Dim Strsql As String
                Dim Ergebnis1 As String
                Strsql = "Update Feldzuweisungen set UsedIdentifiers='' where ID=" & lblID.Text & ";"
                Ergebnis1 = ""
                FBExecuteSQLNonQuery(Strsql, Nothing, Ergebnis1)
            Catch ex As Exception
                'nichts zu tun
            End Try

        Else
            Try
                Dim strsql As String
                Dim Ergebnis1 As String
                Try
                    ' The identifier list is embedded as an SQL literal, so single quotes are
                    ' doubled: a value a'b is written as a''b. A failed update is logged, and the
                    ' preview is still evaluated.
                    strsql = "Update Feldzuweisungen set UsedIdentifiers='" & Replace(LL_Get_UsedIdentifierslist(strFeldzuweisung), "'", "''") & "' where ID=" & lblID.Text & ";"
                    Ergebnis1 = ""
                    FBExecuteSQLNonQuery(strsql, Nothing, Ergebnis1)
                Catch ex As Exception
                    Protokoll.WriteErrorEntry("Adresse Download: Feldzuweisung_Textchange: " & ex.Message)
                End Try
                ' Every ¶ character in the evaluated result is replaced by a line break for
                ' display.
                lblVorschau.Text = Replacestr(LL.EvaluateExpression(strFeldzuweisung, IstEinPflichtFeld), "¶", vbNewLine)
                If lblPossibleValues.Text.Trim <> "" Then
                    ' POSSIBLEVALUES is a comma-separated list compared case-insensitively with
                    ' the whole preview. With "TRUE,FALSE", the preview "true" matches index 0,
                    ' while "ja" gives -1 and shows the warning. Spaces after commas are not
                    ' trimmed, so the item " B" does not match "B".
                    If Array.IndexOf(Split(lblPossibleValues.Text.ToUpper(), ","), lblVorschau.Text.ToUpper()) < 0 Then
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbNewLine & "Die möglichen Werte wären: " & vbNewLine & lblPossibleValues.Text
                        ' Places the warning 50 pixels above the bottom edge of the grid,
                        ' left-aligned with the assignment textbox.
                        lblPlausibilitätsprüfung.Top = Me.DGVFelder.Location.Y + Me.DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = Color.LightPink

                    Else
                        lblPlausibilitätsprüfung.Visible = False

                    End If
                Else
                    lblPlausibilitätsprüfung.Visible = False
                End If
            Catch ex As Exception
                ' Evaluation exceptions become preview text starting with "FEHLER", so the check
                ' below colours them pink like any other error.
                lblVorschau.Text = "FEHLER:" & ex.Message

            End Try

        End If
        ' A mandatory field whose result is blank is turned into an error, even when the
        ' expression itself was not empty.
        If Feldzuweisung_Ist_Pflichtfeld = True And lblVorschau.Text.Trim() = "" Then
            lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        End If
        ' Errors return before the HTML conversion, so error texts are never converted. Green is
        ' applied only when the possible-values warning is hidden, which keeps the pink set for an
        ' invalid value.
        If lblVorschau.Text.StartsWith("FEHLER") Then
            lblVorschau.Style.BackColor = Color.LightPink
            Exit Sub
        Else
            If lblPlausibilitätsprüfung.Visible = False Then
                lblVorschau.Style.BackColor = Color.LightGreen
            End If
        End If
        ' The conversion only changes the displayed preview. The font checkbox selects the string
        ' argument "TRUE" or "FALSE" for ConvertRTF2HTML.
        If chkHTML.Checked = True Then
            If chkHTML_Schriftart.Checked = True Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "TRUE")
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "FALSE")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Debounces typing in the combo. Each change restarts a 1000 ms timer, so typing "123" quickly
    ''' reloads the demo customer once, about a second after the last key.
    ''' </summary>
    Private Sub ComboSWVorschauDemoAdrNr_TextChanged(sender As Object, e As EventArgs) Handles ComboSWVorschauDemoAdrNr.TextChanged
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub

    ''' <summary>
    ''' Re-evaluates so the preview reflects the HTML conversion switch at once.
    ''' DGVTabellenfelderClick detaches this handler while it loads a row.
    ''' </summary>
    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Re-evaluates so the preview reflects the font option of the HTML conversion.
    ''' </summary>
    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Picking an entry evaluates immediately with the variables already loaded. The accompanying
    ''' text change also starts the timer, which reloads the demo row about a second later and
    ''' evaluates again.
    ''' </summary>
    Private Sub ComboSWVorschauDemoAdrnr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboSWVorschauDemoAdrNr.SelectedIndexChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' After confirmation, refreshes the mapping list for the version-dependent target tables
    ''' through Feldzuweisungsliste_BP_aktualisieren. Only when that succeeds does it apply the
    ''' follow-up SQL, store the list version, report changed defaults and reload the grid. The wait
    ''' cursor is reset at the end on both paths.
    ''' </summary>
    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click
        Dim TabellenListe As List(Of String) = New List(Of String)
        Dim sql As String
        Dim VorgabeWertAlt As String
        Dim DCVorgaben As Hashtable = New Hashtable
        Dim tmpDatarow_Feldzuweisungen As DataRow
        Dim LLFeldname_Vorgabe As New List(Of String)
        Dim ergebnis As String
        Dim tmpDictionaryEntry As New DictionaryEntry

        If MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        TabellenListe.Clear()
        TabellenListe.Add("ADRESSE")
        If SWVersionInteger < 5200 Then
            TabellenListe.Add("ANSCHRIFT_RE")
            TabellenListe.Add("ANSCHRIFT_LI")
            TabellenListe.Add("ANSPRECHPARTNER_RE")
            TabellenListe.Add("ANSPRECHPARTNER_LI")

        Else
            TabellenListe.Add("ANSCHRIFT")
            TabellenListe.Add("ANSPRECHPARTNER")
        End If
        Cursor.Current = Cursors.WaitCursor
        If Feldzuweisungsliste_BP_aktualisieren(TabellenListe) Then
            If SWVersionInteger >= 5200 Then
                'Wegen Darstellung der Tabellen unter dem physikalischen Namen suser setzen wir die Quelltabelle:
                Cursor.Current = Cursors.WaitCursor
                ' Only rows whose Quelltabelle is still null are set, so source tables already
                ' chosen stay as they are.
                sql = "Update feldzuweisungen set  Quelltabelle='suser' where Quelltabelle is null and Zieltabelle='ANSPRECHPARTNER';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
                sql = "Update feldzuweisungen set  Quelltabelle='suser' where Quelltabelle is null and Zieltabelle='ANSCHRIFT';"
                FBExecuteSQLNonQuery(sql, Nothing, "")

                'Jetzt alle RE_ auf nicht Pflicht setzen:
                sql = "Update feldzuweisungen set  Pflicht='FALSE' where Zieltabelle='ANSCHRIFT_RE';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
                sql = "Update feldzuweisungen set  Pflicht='FALSE' where Zieltabelle='ANSCHRIFT_LI';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
                sql = "Update feldzuweisungen set  Pflicht='FALSE' where Zieltabelle='ANSPRECHPARTNER_RE';"
                FBExecuteSQLNonQuery(sql, Nothing, "")
                sql = "Update feldzuweisungen set  Pflicht='FALSE' where Zieltabelle='ANSPRECHPARTNER_LI';"
                FBExecuteSQLNonQuery(sql, Nothing, "")

                ' Maps field name to recommended default expression for ADRESSE. Values are
                ' written inside an SQL string literal, so literal single quotes appear doubled:
                ' "''SCSW''" is stored as 'SCSW'.
                DCVorgaben.Clear()
                DCVorgaben.Add("BIC", "nullsafe(suser.scorepaymentdata_bic)")
                DCVorgaben.Add("IBAN", "nullsafe(suser.scorepaymentdata_iban)")
                DCVorgaben.Add("KINHAB", "nullsafe(suser.scorepaymentdata_account_holder)")
                DCVorgaben.Add("BKKUBEZ", "")
                DCVorgaben.Add("BLZ", "")
                DCVorgaben.Add("BNKVB", "")
                DCVorgaben.Add("KNR", "")
                DCVorgaben.Add("SUCHBEG", "suser.suser_lastname + suser.suser_firstname")
                DCVorgaben.Add("USTID", "suser.suseraddresses_ustid")
                DCVorgaben.Add("AENDBZR", "''SCSW''")
                DCVorgaben.Add("USTKAT", "<MAGICBUTTON>")
                For Each tmpDictionaryEntry In DCVorgaben
                    sql = "select vorgabe from feldzuweisungen where feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ADRESSE';"
                    ' The stored default is read per field and target table before anything is
                    ' written, so only real changes are updated and reported.
                    VorgabeWertAlt = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)
                    ' The comparison removes the doubling first. A stored 'SCSW' equals
                    ' Replace("''SCSW''", "''", "'"), so that field is neither rewritten nor
                    ' listed.
                    If VorgabeWertAlt <> Replace(tmpDictionaryEntry.Value.ToString(), "''", "'") Then
                        sql = "Update Feldzuweisungen set Vorgabe='" & tmpDictionaryEntry.Value.ToString() & "' where Feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ADRESSE';"
                        FBExecuteSQLNonQuery(sql, Nothing, "")
                        LLFeldname_Vorgabe.Add(tmpDictionaryEntry.Key.ToString())
                    End If
                Next

                DCVorgaben.Clear()
                ' The same read, compare and update loop follows for ANSCHRIFT. Keys repeated from
                ' the ADRESSE dictionary, such as AENDBZR, are checked again for this target
                ' table.
                DCVorgaben.Add("LAND", "<MAGICBUTTON>")
                DCVorgaben.Add("AENDBZR", "''SCSW''")
                ' NA1 becomes a nested if: a non-empty company gives 'Firma'. Otherwise an
                ' uppercased salutation "MS" gives "Frau", an empty salutation gives "", and
                ' anything else gives "Herr". Chr(34) quotes need no doubling inside the SQL
                ' literal, unlike the '' pairs.
                DCVorgaben.Add("NA1", "if(suser.suseraddresses_company<>'''',''Firma'',if(upper$(suser.suseraddresses_salutation)=" + Chr(34) + "MS" + Chr(34) + "," + Chr(34) + "Frau" + Chr(34) + ",if(suser.suseraddresses_salutation=" + Chr(34) + Chr(34) + "," + Chr(34) + Chr(34) + "," + Chr(34) + "Herr" + Chr(34) + ")))")
                DCVorgaben.Add("NA2", "if(suser.suseraddresses_company<>" + Chr(34) + Chr(34) + ",suser.suseraddresses_company,suser.suseraddresses_firstname +'' '' +suser.suseraddresses_lastname)")
                ' NA3 yields "" for private customers. For companies it yields the salutation
                ' word, chosen as in NA1, followed by first and last name separated by spaces.
                DCVorgaben.Add("NA3", "if(suser.suseraddresses_company=" + Chr(34) + Chr(34) + "," + Chr(34) + Chr(34) + ",if(upper$(suser.suseraddresses_salutation)=" + Chr(34) + "MS" + Chr(34) + "," + Chr(34) + "Frau" + Chr(34) + "," + Chr(34) + "Herr" + Chr(34) + ") + ''" + " ''  + suser.suseraddresses_firstname + '' ''" + " + suser.suseraddresses_lastname)")
                DCVorgaben.Add("ORT", "suser.suseraddresses_city")
                DCVorgaben.Add("PLZ", "suser.suseraddresses_zipcode")
                DCVorgaben.Add("PLZORTINFO", "suser.suseraddresses_zipcode + " & Chr(34) & " " & Chr(34) & " + suser.suseraddresses_city")
                DCVorgaben.Add("STR", "suser.suseraddresses_street")
                DCVorgaben.Add("AENDDAT", "suser.suser_lastlogin")
                DCVorgaben.Add("EMAIL1", "suser.suser_email")
                DCVorgaben.Add("LTZAEND", "suser.suser_lastlogin")
                DCVorgaben.Add("WSEITE", "''http://www.''+token$(suser.suser_email,1," + Chr(34) + "@" + Chr(34) + ")")
                For Each tmpDictionaryEntry In DCVorgaben
                    sql = "select vorgabe from feldzuweisungen where feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ANSCHRIFT';"
                    VorgabeWertAlt = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)
                    If VorgabeWertAlt <> Replace(tmpDictionaryEntry.Value.ToString(), "''", "'") Then
                        sql = "Update Feldzuweisungen set Vorgabe='" & tmpDictionaryEntry.Value.ToString() & "' where Feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ANSCHRIFT';"
                        FBExecuteSQLNonQuery(sql, Nothing, "")
                        LLFeldname_Vorgabe.Add(tmpDictionaryEntry.Key.ToString())
                    End If
                Next


                DCVorgaben.Clear()
                DCVorgaben.Add("ABT", "suser.suseraddresses_department")
                DCVorgaben.Add("ANR", "if(suser.suser_salutation=" + Chr(34) + "ms" + Chr(34) + "," + Chr(34) + "Frau" + Chr(34) + "," + Chr(34) + "Herr" + Chr(34) + ")")
                ' ANRSB picks the letter salutation from the uppercased salutation: "MR" and "MS"
                ' get their own greeting text containing # placeholders, and every other value
                ' gets the generic greeting.
                DCVorgaben.Add("ANRSB", "if(upper$(suser.suser_salutation)=" + Chr(34) + "MR" + Chr(34) + "," + Chr(34) + "Sehr geehrter #ANR #AVN #ANN" + Chr(34) + ",if(upper$(suser.suser_salutation)=" + Chr(34) + "MS" + Chr(34) + "," + Chr(34) + "Sehr geehrte #ANR #AVN #ANN" + Chr(34) + "," + Chr(34) + "Sehr geehrte Damen und Herren" + Chr(34) + "))")
                DCVorgaben.Add("ANSP", "suser.suser_firstname + " & Chr(34) & " " & Chr(34) & " + suser.suser_lastname")
                DCVorgaben.Add("ANSPAUFBAU", "val(AnspAufbau:Vorname_Nachname)")
                DCVorgaben.Add("EMAIL1", "suser.suser_email")
                DCVorgaben.Add("ERSTBZR", "''SCSW''")
                DCVorgaben.Add("GEBDAT", "if(suser.suser_birthday<>" + Chr(34) + Chr(34) + ",date(suser.suser_birthday),null())")
                DCVorgaben.Add("NNA", "suser.suser_lastname")
                DCVorgaben.Add("TEL1", "suser.suseraddresses_phone")
                DCVorgaben.Add("VNA", "suser.suser_firstname")
                DCVorgaben.Add("WSEITE", "''http://www.''+token$(suser.suser_email,1," + Chr(34) + "@" + Chr(34) + ")")
                DCVorgaben.Add("AENDBZR", "''SCSW''")
                DCVorgaben.Add("AENDDAT", "suser.suser_lastlogin")
                DCVorgaben.Add("LTZAEND", "suser.suser_lastlogin")

                ' The same loop for ANSPRECHPARTNER. Any field changed in more than one target
                ' table, for example AENDBZR, is added to the report list once per table.
                For Each tmpDictionaryEntry In DCVorgaben
                    sql = "select vorgabe from feldzuweisungen where feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ANSPRECHPARTNER';"
                    VorgabeWertAlt = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)
                    If VorgabeWertAlt <> Replace(tmpDictionaryEntry.Value.ToString(), "''", "'") Then
                        sql = "Update Feldzuweisungen set Vorgabe='" & tmpDictionaryEntry.Value.ToString() & "' where Feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ANSPRECHPARTNER';"
                        FBExecuteSQLNonQuery(sql, Nothing, "")
                        LLFeldname_Vorgabe.Add(tmpDictionaryEntry.Key.ToString())
                    End If
                Next

                If SWVersionInteger < 5200 Then
                    sql = "Select * from Feldzuweisungen where Feldzuweisungen.Zieltabelle='ANSPRECHPARTNER_RE';"
                    FBFillDataset("Feldzuweisungen", 120, "", sql, "", Nothing, Nothing)
                    For Each tmpDatarow_Feldzuweisungen In FBDataset.Tables("Feldzuweisungen").Rows
                        sql = "Update Feldzuweisungen set inaktiv='" & tmpDatarow_Feldzuweisungen("inaktiv").ToString() & "',feldnoupdate='" & tmpDatarow_Feldzuweisungen("Feldnoupdate").ToString() & "',vorgabebez='" & tmpDatarow_Feldzuweisungen("Vorgabebez").ToString().Replace("'", "''").Replace(Chr(34), Chr(34) + Chr(34)) & "' where feldzuweisungen.feldname='" & tmpDatarow_Feldzuweisungen("Feldname").ToString & "' and Feldzuweisungen.zieltabelle='ANSPRECHPARTNER';"
                        FBExecuteSQLNonQuery(sql, Nothing, "")
                    Next

                    sql = "Select * from Feldzuweisungen where Feldzuweisungen.Zieltabelle='ANSCHRIFT_RE';"
                    FBFillDataset("Feldzuweisungen", 120, "", sql, "", Nothing, Nothing)
                    For Each tmpDatarow_Feldzuweisungen In FBDataset.Tables("Feldzuweisungen").Rows
                        sql = "Update Feldzuweisungen set inaktiv='" & tmpDatarow_Feldzuweisungen("inaktiv").ToString() & "',feldnoupdate='" & tmpDatarow_Feldzuweisungen("Feldnoupdate").ToString() & "',vorgabebez='" & tmpDatarow_Feldzuweisungen("Vorgabebez").ToString().Replace("'", "''").Replace(Chr(34), Chr(34) + Chr(34)) & "' where feldzuweisungen.feldname='" & tmpDatarow_Feldzuweisungen("Feldname").ToString & "' and Feldzuweisungen.zieltabelle='ANSCHRIFT';"
                        FBExecuteSQLNonQuery(sql, Nothing, "")
                    Next
                End If

                ' The descriptions (Vorgabebez) are written unconditionally and without a
                ' comparison, so they are not part of the report of changed defaults.
                DCVorgaben.Clear()
                DCVorgaben.Add("AENDBZR", "Benutzer bei Änderung - bei uns das Kürzel für ShopConnect")
                DCVorgaben.Add("AENDDAT", "Die letzte Datensatzänderung bei der Adresse im Shop")
                DCVorgaben.Add("BIC", "die BIC aus dem Shop der jeweiligen Adresse")
                DCVorgaben.Add("IBAN", "die IBAN aus dem Shop der jeweiligen Adresse")
                DCVorgaben.Add("KINHAB", "der Kontoinhaber")
                DCVorgaben.Add("BKKUBEZ", "<nicht erforderlich - zieht sich büro+ selbst: inaktiv und nicht aktualisieren anklicken!>")
                DCVorgaben.Add("BLZ", "<nicht erforderlich - wird aus der IBAN geholt: inaktiv und nicht aktualisieren anklicken!>")
                DCVorgaben.Add("BNKVB", "nicht erforderlich: inaktiv und nicht aktualisieren anklicken!")
                DCVorgaben.Add("KNR", "nicht erforderlich: inaktiv und nicht aktualisieren anklicken!")
                For Each tmpDictionaryEntry In DCVorgaben
                    sql = "Update Feldzuweisungen set Vorgabebez='" & tmpDictionaryEntry.Value.ToString() & "' where Feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ADRESSE';"
                    FBExecuteSQLNonQuery(sql, Nothing, "")

                Next

                DCVorgaben.Clear()
                DCVorgaben.Add("AENDBZR", "Benutzer bei Änderung - bei uns das Kürzel für ShopConnect")
                DCVorgaben.Add("AENDDAT", "Die letzte Datensatzänderung bei der Anschrift im Shop")
                DCVorgaben.Add("ANSPAUFBAU", "nach Wunsch - kann aus Feld über FX ausgewählt werden.")
                DCVorgaben.Add("EMAIL1", "Die Email Adresse des Users - hier aber auf ''nicht aktualisieren'' stellen.")
                DCVorgaben.Add("LAND", "Landnummer der Anschrift")
                For Each tmpDictionaryEntry In DCVorgaben
                    sql = "Update Feldzuweisungen set Vorgabebez='" & tmpDictionaryEntry.Value.ToString() & "' where Feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ANSCHRIFT';"
                    FBExecuteSQLNonQuery(sql, Nothing, "")

                Next

                DCVorgaben.Clear()
                DCVorgaben.Add("ABT", "Die Abteilung der Adresse")
                DCVorgaben.Add("AENDBZR", "Benutzer bei Änderung - bei uns das Kürzel für ShopConnect")
                DCVorgaben.Add("AENDDAT", "Die letzte Datensatzänderung des Users im Shop")
                DCVorgaben.Add("ANR", "Wenn im Shop die Anrede ''MS'' ist, dann ''Frau'', sonst ''Herr''")
                DCVorgaben.Add("ANRSB", "mit einer wenn -> dann Abfrage gelöst")
                For Each tmpDictionaryEntry In DCVorgaben
                    sql = "Update Feldzuweisungen set Vorgabebez='" & tmpDictionaryEntry.Value.ToString() & "' where Feldname='" & tmpDictionaryEntry.Key.ToString() & "' and Zieltabelle='ANSPRECHPARTNER';"
                    FBExecuteSQLNonQuery(sql, Nothing, "")

                Next
            End If
            ' BKTONR and BLZNR are hidden for every shop version. DGVFuellen filters on
            ' invisible=0, so they disappear from the grid after the reload below.
            sql = "Update Feldzuweisungen set invisible=1 where Feldzuweisungen.Feldname='BKTONR' and Zieltabelle='ADRESSE';"
            FBExecuteSQLNonQuery(sql, Nothing, "")
            sql = "Update Feldzuweisungen set invisible=1 where Feldzuweisungen.Feldname='BLZNR' and Zieltabelle='ADRESSE';"
            FBExecuteSQLNonQuery(sql, Nothing, "")

            ' Stores the shop version that the current field list was built for.
            FBSetProgrammParameter("FELDLISTEVERSION_ADR_DOWN", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)
            ' Lists each field whose default was updated above. A name changed in several target
            ' tables appears once per table.
            If LLFeldname_Vorgabe.Count > 0 Then
                ergebnis = "Es gibt neue Vorgaben seitens Allerex für folgende Felder:" & vbNewLine
                For Each tmpString As String In LLFeldname_Vorgabe
                    ergebnis = ergebnis & tmpString & vbNewLine
                Next
                ergebnis = ergebnis & "Prüfen Sie Ihre Feldzuweisungen und passen Sie diese gegebenenfalls an." & vbNewLine
                MessageBox.Show(ergebnis)
            End If
            DGVFuellen()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The sender's text decides the action: "LAYOUT" does nothing, "2 ZEILEN" loads the layout
    ''' stored under the VORGABE2 key, and any other text loads the VORGABE1 key. This also runs
    ''' when the button text changes, through the handler attached in Shown.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim Layout As String

        If CType(CType(sender, PureComponents.EntrySet.Controls.CommandButton), PureComponents.EntrySet.Controls.ButtonBase).Text.ToUpper = "LAYOUT" Then Exit Sub

        If CType(CType(sender, PureComponents.EntrySet.Controls.CommandButton), PureComponents.EntrySet.Controls.ButtonBase).Text.ToUpper = "2 ZEILEN" Then
            Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
        Else
            Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
        End If
        If MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

        If CType(CType(sender, PureComponents.EntrySet.Controls.CommandButton), PureComponents.EntrySet.Controls.ButtonBase).Text.ToUpper = "2 ZEILEN" Then
            Layout = CStr(FBGetProgrammParameter("LAYOUT_ARTIKEL_UPLOAD_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        Else
            Layout = CStr(FBGetProgrammParameter("LAYOUT_ARTIKEL_UPLOAD_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        End If
        LightGrid_LoadColumnLayoutOrder(DGVFelder, Layout)

    End Sub
    ''' <summary>
    ''' Attached only in Shown, after the layout has been restored, so that the text change raises
    ''' the click logic above.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()
    End Sub
    ''' <summary>
    ''' Key handling for the assignment textbox is delegated entirely to the shared Formular_Lupe
    ''' routine.
    ''' </summary>
    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>
    ''' Walks every grid row as if it were clicked and collects the field names whose preview ends
    ''' pink. The result is stored in LUPENCHECK_ADR_DOWN: one value when all rows pass and 1000
    ''' otherwise.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim AlleFelderCounter As Integer
        Dim LLFelderFehler As New List(Of String)

        LLFelderFehler.Clear()

        ' Compares the exact text that ComboVorschauDemoNr_Textchange and Feldzuweisung_Textchange
        ' write when no demo customer matched. Without demo data every row would show up as an
        ' error.
        If lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>" Then
            MessageBox.Show("Keine gültige Adresse ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' Saves the loaded row once before the loop, because LupenFeldercheck suppresses the
        ' per-row saving during the walk.
        If lblID.Text <> "" And lblID.Text <> "ID" Then
            FeldzuweisungSpeichern()
        End If
        LupenFeldercheck = True
        Dim tmpException As Exception
        ' Each row is scrolled into view, its cell 1 is selected, and the row is loaded through
        ' DGVFelder_CellClick. Exceptions from loading are kept in tmpException and not shown.
        For AlleFelderCounter = 0 To Me.DGVFelder.Rows.Count - 1
            Me.DGVFelder.ScrollToRow(AlleFelderCounter)
            Me.DGVFelder.Rows(AlleFelderCounter).Cells(1).Selected = True
            Try
                Me.DGVFelder_CellClick(Me.DGVFelder, New LightGrid.CellClickEventArgs(Me.DGVFelder.Rows(AlleFelderCounter).Cells(1)))
            Catch ex As Exception
                tmpException = ex
            End Try
            Me.DGVFelder.Refresh()
            ' Pink marks a missing demo address, a missing row, a preview starting with "FEHLER"
            ' or a value outside POSSIBLEVALUES. Contains keeps a field name that fails in several
            ' target tables from being listed twice.
            If Me.lblVorschau.Style.BackColor = Color.LightPink Then
                If LLFelderFehler.Contains(Me.lblFeldname.Text) = False Then
                    LLFelderFehler.Add(Me.lblFeldname.Text)
                End If
            End If
        Next

        LupenFeldercheck = False
        Cursor.Current = Cursors.Default
        If LLFelderFehler.Count = 0 Then
            Meldung = "Alle Felder konnten zugewiesen werden."
            FBSetProgrammParameter("LUPENCHECK_ADR_DOWN", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)
        Else
            ' Sorted alphabetically so the message lists the failing fields in a fixed order.
            LLFelderFehler.Sort()
            Meldung = "Folgende Felder enthalten Fehler:" & vbNewLine
            For Each tmpString As String In LLFelderFehler
                Meldung = Meldung & tmpString & vbNewLine
            Next
            FBSetProgrammParameter("LUPENCHECK_ADR_DOWN", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing) '1000 = Einstellung gewünscht
        End If

        MessageBox.Show(Meldung)
    End Sub

    ''' <summary>
    ''' PureLightGridMouseScroll returns the row the wheel moved to, or a negative value. A valid
    ''' row is loaded like a click on its cell 1, and any exception from loading is ignored.
    ''' </summary>
    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim CurrentRowIndex As Integer
        CurrentRowIndex = PureLightGridMouseScroll(e, Me.DGVFelder)
        If CurrentRowIndex >= 0 Then
            Try
                Me.DGVFelder_CellClick(Me.DGVFelder, New LightGrid.CellClickEventArgs(Me.DGVFelder.Rows(CurrentRowIndex).Cells(1)))
            Catch ex As Exception
                'nichts
            End Try
            Me.DGVFelder.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the checkbox saves the whole row immediately. DGVTabellenfelderClick detaches this
    ''' handler while it fills the checkbox.
    ''' </summary>
    Private Sub Chkinaktiv_LostFocus(sender As Object, e As EventArgs) Handles chkinaktiv.LostFocus
        FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' Same immediate save as for the other checkboxes. It is also detached during row loading.
    ''' </summary>
    Private Sub ChkHTML_LostFocus(sender As Object, e As EventArgs) Handles chkHTML.LostFocus
        FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' Saves when the no-update checkbox loses focus. It is detached during row loading.
    ''' </summary>
    Private Sub ChkFeldNoUpdate_LostFocus(sender As Object, e As EventArgs) Handles chkFeldNoUpdate.LostFocus
        FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' Saves when the HTML font checkbox loses focus. Unlike the other three, this handler stays
    ''' attached while a row is loaded.
    ''' </summary>
    Private Sub ChkHTML_Schriftart_LostFocus(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.LostFocus
        FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' For fields that store shop ids, loads the matching shop lookup table into MySQLDataset table
    ''' "Relationen" and opens FrmRelationen, titled with the table name. Any other field name
    ''' returns before anything is queried.
    ''' </summary>
    Private Sub CmdRelations_Click(sender As Object, e As EventArgs) Handles cmdRelations.Click
        Dim sql As String
        Dim titel As String
        Dim anzahl As Integer

        Select Case lblFeldname.Text.ToUpper
            Case "ZAHLART"
                sql = "Select id,name,description,active from s_core_paymentmeans;"
                titel = "s_core_paymentmeans"
            Case "VSDART"
                sql = "select id,name,description from s_premium_dispatch where active=1;"
                titel = "s_premium_dispatch"
            Case "LAND", "USTKAT", "AUSLKDEUKZ", "AUSLKDKZ"
                sql = "Select id,countryname,countryiso,countryen,areaID from s_core_countries where active=1;"
                titel = "s_core_countries"
            Case Else
                Exit Sub
        End Select

        ' An open window is closed first, so it is shown again for the new query.
        If FrmRelationen.Visible = True Then FrmRelationen.Close()
        MySQLFillDataset("Relationen", 350, "", sql, "")
        ' A failed query may leave no "Relationen" table. The resulting exception counts as zero
        ' rows, which shows the message and returns.
        Try
            anzahl = MySQLDataset.Tables("Relationen").Rows.Count
        Catch ex As Exception
            anzahl = 0
        End Try
        If anzahl = 0 Then
            MessageBox.Show("Kann keine Einträge finden.")
            Exit Sub
        End If
        FrmRelationen.Show()
        ' The window is placed at the main form's left edge, 100 pixels below its top. Errors
        ' while positioning or titling it are ignored.
        Try
            FrmRelationen.Left = FrmHauptForm.Left
            FrmRelationen.Top = FrmHauptForm.Top + 100

            If titel.Length > 0 Then
                FrmRelationen.Text = titel
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Stopping first makes each pause in typing produce exactly one reload of the demo customer.
    ''' </summary>
    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        Timer_VorschauDemoNr.Stop()
        ComboVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>
    ''' Loads one shop customer as demo data. It takes the id from the combo, rereads the column
    ''' names of every involved shop table and builds one SELECT that aliases each column as
    ''' prefix_column. The only row goes into LL.Variables, and the preview is re-evaluated. The
    ''' combo colour tells Feldzuweisung_Textchange whether this succeeded.
    ''' </summary>
    Sub ComboVorschauDemoNr_Textchange()
        Dim DemoKundenNr As String = ""
        Dim DemoKundenID As Long
        Dim strsql As String
        Dim strSpalten As String
        Dim List_FieldnameAdr As New List(Of String)

        'Ist es überhaupt eine richtige Nr?
        DemoKundenNr = ComboSWVorschauDemoAdrNr.Text
        ' Cuts the display text at the first " - ". For "42 - NAME - MAIL", InStr returns 3, so
        ' Left keeps 2 characters and yields "42". A plain "42" stays unchanged.
        If InStr(DemoKundenNr, " - ") > 0 Then
            DemoKundenNr = Strings.Left(DemoKundenNr, InStr(DemoKundenNr, " - ") - 1).Trim
        End If
        DemoKundenNr = Trim(DemoKundenNr)
        ' Empty text does nothing at all, so the previously loaded demo variables and the combo
        ' colour remain.
        If DemoKundenNr <> "" Then
            Protokoll.WriteEntry("------------ Demo Adressnummer: " & DemoKundenNr & " ------------", 999)
            ' The column lists are shared and reread on every call, so the generated SELECT
            ' follows the current schema of the shop tables.
            S_user_FeldnamenListe.Clear()
            S_user_FeldnamenListe = MySQLGetFieldnames("s_user", False, False)
            s_user_attributes_FeldnamenListe.Clear()
            s_user_attributes_FeldnamenListe = MySQLGetFieldnames("s_user_attributes", False, False)
            If SWVersionInteger < 5200 Then
                S_user_debit_FeldnamenListe.Clear()
                S_user_debit_FeldnamenListe = MySQLGetFieldnames("s_user_debit", False, False)
                s_user_billingaddress_FeldnamenListe.Clear()
                s_user_billingaddress_FeldnamenListe = MySQLGetFieldnames("s_user_billingaddress", False, False)
                s_user_billingaddress_attributes_FeldnamenListe.Clear()
                s_user_billingaddress_attributes_FeldnamenListe = MySQLGetFieldnames("s_user_billingaddress_attributes", False, False)
                s_user_shippingaddress_Feldnamenliste.Clear()
                s_user_shippingaddress_Feldnamenliste = MySQLGetFieldnames("s_user_shippingaddress", False, False)
                s_user_shippingaddress_attributes_Feldnamenliste.Clear()
                s_user_shippingaddress_attributes_Feldnamenliste = MySQLGetFieldnames("s_user_shippingaddress_attributes", False, False)

            Else
                s_user_addresses_Feldnamenliste.Clear()
                s_user_addresses_Feldnamenliste = MySQLGetFieldnames("s_user_addresses", False, False)
                s_user_addresses_attributes_Feldnamenliste.Clear()
                s_user_addresses_attributes_Feldnamenliste = MySQLGetFieldnames("s_user_addresses_attributes", False, False)
            End If
            ' The payment-data table is only included for versions above 4130, both in the column
            ' list and in the joins below.
            If SWVersionInteger > 4130 Then
                s_core_payment_data_Feldnamenliste.Clear()
                s_core_payment_data_Feldnamenliste = MySQLGetFieldnames("s_core_payment_data", False, False)
            End If
            s_core_countries_Feldnamenliste.Clear()
            s_core_countries_Feldnamenliste = MySQLGetFieldnames("s_core_countries", False, False)
            strsql = "Select " & vbCrLf

            For Each strSpalten In S_user_FeldnamenListe
                ' Each column gets a table prefix, for example email becomes suser_email. This
                ' keeps identically named columns of different tables apart in one flat row and
                ' matches the names the default expressions use, such as suser.suser_email.
                strsql = strsql & " `s_user`.`" & strSpalten & "` as suser_" & strSpalten & "," & vbCrLf
            Next
            For Each strSpalten In s_user_attributes_FeldnamenListe
                strsql = strsql & " `s_user_attributes`.`" & strSpalten & "` as suserattributes_" & strSpalten & "," & vbCrLf
            Next

            If SWVersionInteger < 5200 Then
                For Each strSpalten In S_user_debit_FeldnamenListe
                    strsql = strsql & " `s_user_debit`.`" & strSpalten & "` as suserdebit_" & strSpalten & "," & vbCrLf
                Next
                For Each strSpalten In s_user_billingaddress_FeldnamenListe
                    strsql = strsql & " `s_user_billingaddress`.`" & strSpalten & "` as suserbillingaddress_" & strSpalten & "," & vbCrLf
                Next
                For Each strSpalten In s_user_billingaddress_attributes_FeldnamenListe
                    strsql = strsql & " `s_user_billingaddress_attributes`.`" & strSpalten & "` as suserbillingaddressattributes_" & strSpalten & "," & vbCrLf
                Next
                For Each strSpalten In s_user_shippingaddress_Feldnamenliste
                    strsql = strsql & " `s_user_shippingaddress`.`" & strSpalten & "` as susershippingaddress_" & strSpalten & "," & vbCrLf
                Next
                For Each strSpalten In s_user_shippingaddress_attributes_Feldnamenliste
                    strsql = strsql & " `s_user_shippingaddress_attributes`.`" & strSpalten & "` as susershippingaddressattributes_" & strSpalten & "," & vbCrLf
                Next
                ' Below 5200 the countries table is joined twice. The _RE and _LI suffixes
                ' separate billing country from delivery country, for example
                ' scorecountries_countryiso_RE, which CmdMagic_Click uses for LAND.
                For Each strSpalten In s_core_countries_Feldnamenliste
                    strsql = strsql & " `s_core_countries_RE`.`" & strSpalten & "` as scorecountries_" & strSpalten & "_RE," & vbCrLf
                Next
                For Each strSpalten In s_core_countries_Feldnamenliste
                    strsql = strsql & " `s_core_countries_LI`.`" & strSpalten & "` as scorecountries_" & strSpalten & "_LI," & vbCrLf
                Next
            Else
                'Version 5.2 oder größer
                For Each strSpalten In s_user_addresses_Feldnamenliste
                    strsql = strsql & " `s_user_addresses`.`" & strSpalten & "` as suseraddresses_" & strSpalten & "," & vbCrLf
                Next
                For Each strSpalten In s_user_addresses_attributes_Feldnamenliste
                    strsql = strsql & " `s_user_addresses_attributes`.`" & strSpalten & "` as suseraddressesattributes_" & strSpalten & "," & vbCrLf
                Next
                For Each strSpalten In s_core_countries_Feldnamenliste
                    strsql = strsql & " `s_core_countries`.`" & strSpalten & "` as scorecountries_" & strSpalten & "," & vbCrLf
                Next
            End If

            If SWVersionInteger > 4130 Then
                For Each strSpalten In s_core_payment_data_Feldnamenliste
                    strsql = strsql & " `s_core_payment_data`.`" & strSpalten & "` as scorepaymentdata_" & strSpalten & "," & vbCrLf
                Next
            End If
            'letztes Komma abschneiden - muß aber um drei (CrLf) 
            If strsql.EndsWith("," & vbCrLf) Then
                strsql = Strings.Left(strsql, strsql.Length - 3)
            End If

            strsql = strsql & " FROM" & vbCrLf
            strsql = strsql & " `s_user`" & vbCrLf
            strsql = strsql & " LEFT OUTER JOIN `s_user_attributes` ON (`s_user`.`id` = `s_user_attributes`.`userID`)" & vbCrLf
            If SWVersionInteger < 5200 Then
                strsql = strsql & " LEFT OUTER JOIN `s_user_debit` ON (`s_user`.`id` = `s_user_debit`.`userID`)" & vbCrLf
                strsql = strsql & " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user`.`id` = `s_user_billingaddress`.`userID`)" & vbCrLf
                strsql = strsql & " LEFT OUTER JOIN `s_user_shippingaddress` ON (`s_user`.`id` = `s_user_shippingaddress`.`userID`)" & vbCrLf
                strsql = strsql & " LEFT OUTER JOIN `s_user_shippingaddress_attributes` ON (`s_user_shippingaddress_attributes`.`shippingID` = `s_user_shippingaddress`.`id`)" & vbCrLf
                strsql = strsql & " LEFT OUTER JOIN `s_user_billingaddress_attributes` ON (`s_user_billingaddress_attributes`.`billingID` = `s_user_billingaddress`.`id`)" & vbCrLf
                strsql = strsql & " LEFT OUTER JOIN `s_core_countries` `s_core_countries_RE` ON (`s_user_billingaddress`.`countryID` = `s_core_countries_RE`.`id`)" & vbCrLf
                strsql = strsql & " LEFT OUTER JOIN `s_core_countries` `s_core_countries_LI` ON (`s_user_shippingaddress`.`countryID` = `s_core_countries_LI`.`id`)" & vbCrLf
            Else
                ' From 5200 only the customer's default billing address and its country are
                ' joined.
                strsql = strsql & " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_billing_address_id` = `s_user_addresses`.`id`)" & vbCrLf
                strsql = strsql & " LEFT OUTER JOIN `s_user_addresses_attributes` ON (`s_user_addresses`.`id` = `s_user_addresses_attributes`.`address_id`)" & vbCrLf
                strsql = strsql & " LEFT OUTER JOIN `s_core_countries` ON (`s_user_addresses`.`country_id` = `s_core_countries`.`id`)" & vbCrLf
            End If
            If SWVersionInteger > 4130 Then
                ' Joined by user_id. Only the first result row is used further down.
                strsql = strsql & " LEFT OUTER JOIN `s_core_payment_data` ON (`s_user`.`id` = `s_core_payment_data`.`user_id`)" & vbCrLf
            End If

            strsql = strsql & " where" & vbCrLf
            ' A non-numeric demo number becomes 0 instead of raising, so it still runs through the
            ' query and the not-found handling.
            If Not Long.TryParse(DemoKundenNr, DemoKundenID) Then DemoKundenID = 0
            strsql = strsql & " s_user.id=" & DemoKundenID.ToString & ";"
            ' The generated SQL is written to the log only when running inside the IDE.
            If IsIde() Then Protokoll.WriteEntry(strsql, 999)
            MySQLFillDataset("suser", 580, "", strsql, "")
            Try
                ' Zero rows turn the combo pink, which is the flag Feldzuweisung_Textchange
                ' checks, and disable the editor. If the table is missing, the exception is only
                ' logged, and the combo colour and variables stay as before.
                If MySQLDataset.Tables("suser").Rows.Count = 0 Then
                    lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
                    ComboSWVorschauDemoAdrNr.BackColor = Color.LightPink
                    lblVorschau.Style.BackColor = Color.LightPink
                    cmdLL_FX.Enabled = False
                    Protokoll.WriteEntryProcedure(strsql, 10)
                    Exit Sub
                Else
                    lblVorschau.Text = ""
                End If
            Catch ex1 As Exception
                Meldung = "Ein Fehler ist bei der SQL Abfrage aufgetreten - der Vorgang kann nicht fortgesetzt werden:" & ex1.Message & vbNewLine
                Meldung = Meldung & strsql
                Protokoll.WriteErrorEntry(Meldung)
                Exit Sub
            End Try
            ' The variable reload is bracketed by Formular_Felddarstellung(False) and
            ' Formular_Felddarstellung(True).
            Formular_Felddarstellung(False)
            LL.Variables.Clear()
            ' Every aliased column of the first row becomes a variable available to
            ' LL.EvaluateExpression.
            LL.Variables.AddFromDataRow(MySQLDataset.Tables("suser").Rows(0))
            Formular_Felddarstellung(True)

            ' Green clears the not-found flag, so the evaluation below is no longer blocked.
            ComboSWVorschauDemoAdrNr.BackColor = Color.LightGreen
            cmdLL_FX.Enabled = True
            Feldzuweisung_Textchange()
        End If

    End Sub

    ''' <summary>
    ''' Generates a standard expression for LAND, USTKAT, AUSLKDEUKZ, AUSLKDKZ and ARTPRGRP and puts
    ''' it into txtFeldzuweisung after confirmation. The text change then re-evaluates the preview,
    ''' and the value is saved with the row.
    ''' </summary>
    Private Sub CmdMagic_Click(sender As Object, e As EventArgs) Handles cmdMagic.Click
        Dim Vorgabe As String = ""
        Dim sql As String
        Dim LandNr As Long = 0
        Dim LandNr_Count As Integer = 0
        Dim entry As String = ""
        Dim ShopwareUStKat As Integer = 0
        Dim IdentifierList_1 As New List(Of Long)
        Dim IdentifierList_2 As New List(Of Long)
        Dim IdentifierList_3 As New List(Of Long)
        Dim tmpLand As Long

        Select Case lblFeldname.Text.ToUpper()
            Case "LAND"
                Meldung = "Soll die Länderliste automatisch aus büro+ aktualisiert werden?"
            Case "USTKAT"
                Meldung = "Soll die Umsatzsteuerkategorie automatisch aus büro+ gesetzt werden?"
            Case "AUSLKDEUKZ"
                Meldung = "Soll das Kennzeichen EU Ausland automatisch gesetzt werden?"

            Case "AUSLKDKZ"
                Meldung = "Soll das Kennzeichen, ob es ein Ausland ist automatisch gesetzt werden?"
            Case "ARTPRGRP"
                Meldung = "Sollen die Preisgruppen automatisch gesetzt werden? Anpassungen sind dann manuell möglich."
            Case Else
                Exit Sub
        End Select
        If MessageBox.Show(Meldung, "Automatisch setzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Select Case lblFeldname.Text.ToUpper()
            Case "LAND"
                ' The country ISO column is chosen from the loaded row's target table (billing,
                ' delivery or single address), and 276 is passed as the second argument. A target
                ' table other than the three checked here leaves Vorgabe empty.
                If lblZieltabelle.Text = "ANSCHRIFT_RE" Then
                    Vorgabe = LL_Get_Land_Zuweisung_Shopware("suser.scorecountries_countryiso_RE", 276)
                ElseIf lblZieltabelle.Text = "ANSCHRIFT_LI" Then
                    Vorgabe = LL_Get_Land_Zuweisung_Shopware("suser.scorecountries_countryiso_LI", 276)

                ElseIf lblZieltabelle.Text = "ANSCHRIFT" Then
                    Vorgabe = LL_Get_Land_Zuweisung_Shopware("suser.scorecountries_countryiso", 276)
                End If
            Case "USTKAT"
                ' Walks the BPGlobalData_Lae records and resolves each ISO code to a shop country
                ' id. Each resolved id is sorted into category 1 (LandNr "276"), category 2 (EuKz
                ' false) or category 3 (all others). A nested if is built over these ids.
                Try
                    IdentifierList_1.Clear()
                    IdentifierList_2.Clear()
                    IdentifierList_3.Clear()


                    BPGlobalData_Lae.First()
                    ' Cursor-style loop using First, Eof and Next. Records with an empty
                    ' LandISOKennz or no matching shop country are skipped.
                    Do Until BPGlobalData_Lae.Eof
                        If StringNOTDBNull(BPGlobalData_Lae.Fields("LandISOKennz").Text, "").Length > 0 Then
                            sql = "Select id from s_core_countries where countryiso='" & Replace(BPGlobalData_Lae.Fields("LandISOKennz").Text, "'", "''") & "';"
                            LandNr = MySQLGetIDVALUE(sql)
                            If LandNr > 0 Then
                                If SWVersionInteger < 5200 Then
                                    If Vorgabe = "" Then
                                        Vorgabe = "if (suser.susershippingaddress_countryID>0," & vbNewLine
                                    End If
                                    ' Counts every country that received an if, so the same number
                                    ' of closing parentheses can be appended later.
                                    LandNr_Count = LandNr_Count + 1
                                    If BPGlobalData_Lae.Fields("LandNr").Text = "276" Then 'Seitens BP ist immer Deutschland die 276 - global definiert!
                                        IdentifierList_1.Add(LandNr)
                                    ElseIf BooleanNotDBnull(BPGlobalData_Lae.Fields("EuKz").Value, False) = False Then
                                        IdentifierList_2.Add(LandNr)
                                    Else
                                        IdentifierList_3.Add(LandNr)
                                    End If
                                Else
                                    If Vorgabe = "" Then
                                        Vorgabe = "if (suser.suseraddresses_country_id>0," & vbNewLine
                                    End If
                                    LandNr_Count = LandNr_Count + 1
                                    If BPGlobalData_Lae.Fields("LandNr").Text = "276" Then 'Seitens BP ist immer Deutschland die 276 - global definiert!
                                        IdentifierList_1.Add(LandNr)
                                    ElseIf BooleanNotDBnull(BPGlobalData_Lae.Fields("EuKz").Value, False) = False Then
                                        IdentifierList_2.Add(LandNr)
                                    Else
                                        IdentifierList_3.Add(LandNr)
                                    End If
                                End If
                            End If
                        End If
                        BPGlobalData_Lae.Next()
                    Loop
                    ' Sorting makes the generated expression list the countries in ascending shop
                    ' id within each category.
                    IdentifierList_1.Sort()
                    IdentifierList_2.Sort()
                    IdentifierList_3.Sort()
                    If SWVersionInteger < 5200 Then
                        For Each tmpLand In IdentifierList_1
                            Vorgabe = Vorgabe & "if(suser.susershippingaddress_countryID=" & tmpLand.ToString & ",1," & vbNewLine
                        Next

                        For Each tmpLand In IdentifierList_2
                            Vorgabe = Vorgabe & "if(suser.susershippingaddress_countryID=" & tmpLand.ToString & ",2," & vbNewLine
                        Next

                        For Each tmpLand In IdentifierList_3
                            Vorgabe = Vorgabe & "if(suser.susershippingaddress_countryID=" & tmpLand.ToString & ",3," & vbNewLine
                        Next
                    Else
                        For Each tmpLand In IdentifierList_1
                            Vorgabe = Vorgabe & "if(suser.suseraddresses_country_id=" & tmpLand.ToString & ",1," & vbNewLine
                        Next

                        For Each tmpLand In IdentifierList_2
                            Vorgabe = Vorgabe & "if(suser.suseraddresses_country_id=" & tmpLand.ToString & ",2," & vbNewLine
                        Next

                        For Each tmpLand In IdentifierList_3
                            Vorgabe = Vorgabe & "if(suser.suseraddresses_country_id=" & tmpLand.ToString & ",3," & vbNewLine
                        Next
                    End If
                    ' Worked example from 5200 on, with ids 2, 5 and 7 in categories 1, 2 and 3.
                    ' The first part is "if (country>0," followed by three ifs and the default 1,
                    ' closed by ")))" and a comma. The second part adds the same three ifs and the
                    ' default 1, then ")))" and one ")" for the outer if.
                    Vorgabe = Vorgabe & "1" & vbNewLine
                    For ShopwareUStKat = 1 To LandNr_Count
                        Vorgabe = Vorgabe & ")"
                    Next
                    Vorgabe = Vorgabe + "," & vbNewLine
                Catch ex As Exception
                    Vorgabe = ""
                End Try
                LandNr_Count = 0
                ' LandNr_Count is recounted from the three lists, so the second chain closes
                ' exactly its own ifs. The final ")" at the end closes the outer if opened when
                ' the first country was found.
                Try
                    LandNr_Count = 0
                    If SWVersionInteger < 5200 Then
                        For Each tmpLand In IdentifierList_1
                            Vorgabe = Vorgabe & "if(suser.suserbillingaddress_countryID=" & tmpLand.ToString & ",1," & vbNewLine
                            LandNr_Count = LandNr_Count + 1
                        Next

                        For Each tmpLand In IdentifierList_2
                            Vorgabe = Vorgabe & "if(suser.suserbillingaddress_countryID=" & tmpLand.ToString & ",2," & vbNewLine
                            LandNr_Count = LandNr_Count + 1
                        Next

                        For Each tmpLand In IdentifierList_3
                            Vorgabe = Vorgabe & "if(suser.suserbillingaddress_countryID=" & tmpLand.ToString & ",3," & vbNewLine
                            LandNr_Count = LandNr_Count + 1
                        Next
                    Else
                        For Each tmpLand In IdentifierList_1
                            Vorgabe = Vorgabe & "if(suser.suseraddresses_country_id=" & tmpLand.ToString & ",1," & vbNewLine
                            LandNr_Count = LandNr_Count + 1
                        Next

                        For Each tmpLand In IdentifierList_2
                            Vorgabe = Vorgabe & "if(suser.suseraddresses_country_id=" & tmpLand.ToString & ",2," & vbNewLine
                            LandNr_Count = LandNr_Count + 1
                        Next

                        For Each tmpLand In IdentifierList_3
                            Vorgabe = Vorgabe & "if(suser.suseraddresses_country_id=" & tmpLand.ToString & ",3," & vbNewLine
                            LandNr_Count = LandNr_Count + 1
                        Next
                    End If
                    Vorgabe = Vorgabe & "1" & vbNewLine
                    For ShopwareUStKat = 1 To LandNr_Count
                        Vorgabe = Vorgabe & ")"
                    Next
                    Vorgabe = Vorgabe & ")"
                Catch ex As Exception
                    Vorgabe = ""
                End Try
            Case "AUSLKDEUKZ"
                ' Lists shop countries with areaID=3 and ORs their ids. With ids 4 and 9 (from
                ' 5200 on) the result is "if(suser.suseraddresses_country_id=4 or
                ' suser.suseraddresses_country_id=9,true,false)".
                sql = "Select id,areaID from s_core_countries where areaID=3;"
                MySQLFillDataset("area", 530, "", sql, "")
                Vorgabe = "if("
                For Each tmpRow As DataRow In MySQLDataset.Tables("area").Rows
                    If SWVersionInteger < 5200 Then
                        Vorgabe = Vorgabe & "suser.suserbillingaddress_countryID=" & tmpRow("id").ToString & " or "
                    Else
                        Vorgabe = Vorgabe & "suser.suseraddresses_country_id=" & tmpRow("id").ToString & " or "
                    End If
                Next
                ' Without any row, "if(" does not end with " or ", so Vorgabe is cleared and the
                ' textbox keeps its current text.
                If Vorgabe.EndsWith(" or ") = False Then
                    Vorgabe = ""
                Else
                    ' Drops the trailing " or " (4 characters) before appending the two branch
                    ' values.
                    Vorgabe = Strings.Left(Vorgabe, Vorgabe.Length - 4)
                    Vorgabe = Vorgabe & ",true,false)"
                End If
                Protokoll.WriteEntry(sql, 10)

            Case "AUSLKDKZ"
                ' Same construction for areaID=1, but with the branches reversed: matching
                ' countries give false and all others true.
                sql = "Select id,areaID from s_core_countries where areaID=1;"
                MySQLFillDataset("area", 530, "", sql, "")
                Vorgabe = "if("
                For Each tmpRow As DataRow In MySQLDataset.Tables("area").Rows
                    If SWVersionInteger < 5200 Then
                        Vorgabe = Vorgabe & "suser.suserbillingaddress_countryID=" & tmpRow("id").ToString & " or "
                    Else
                        Vorgabe = Vorgabe & "suser.suseraddresses_country_id=" & tmpRow("id").ToString & " or "
                    End If
                Next
                If Vorgabe.EndsWith(" or ") = False Then
                    Vorgabe = ""

                Else
                    Vorgabe = Strings.Left(Vorgabe, Vorgabe.Length - 4)
                    Vorgabe = Vorgabe & ",false,true)"
                End If
            Case "ARTPRGRP"
                ' Customer groups sorted by id. The first group gets no IF and falls through to
                ' Preisgruppe:0, and each later group gets its position as price group number.
                sql = "Select ID,groupkey from s_core_customergroups order by id;"
                MySQLFillDataset("scorecustomergroups", 360, "", sql, "")

                ' A missing or empty result resets the cursor and leaves without changing the
                ' text.
                If IsNothing(MySQLDataset.Tables("scorecustomergroups")) OrElse MySQLDataset.Tables("scorecustomergroups").Rows.Count = 0 Then
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                If MySQLDataset.Tables("scorecustomergroups").Rows.Count = 1 Then
                    entry = "Preisgruppe:0"
                Else

                    entry = ""
                    ' Example with groups A, B and C: A only raises the counter to 1, B adds
                    ' IF(…='B',Preisgruppe:1, and C adds IF(…='C',Preisgruppe:2. After the
                    ' default, the loop from 2 to 3 appends the two closing parentheses.
                    For Each tmprow As DataRow In MySQLDataset.Tables("scorecustomergroups").Rows
                        If LandNr_Count > 0 Then
                            entry = entry & "IF(suser.suser_customergroup='" & CStr(tmprow("groupkey")) & "',Preisgruppe:" & LandNr_Count.ToString & "," & vbNewLine
                        End If
                        LandNr_Count = LandNr_Count + 1
                    Next
                    entry = entry & "Preisgruppe:0" & vbNewLine
                    Try
                        For ShopwareUStKat = 2 To LandNr_Count
                            entry = entry & ")"

                        Next
                    Catch
                    End Try
                End If
                ' ARTPRGRP writes the textbox directly. Vorgabe stays empty on this path, so the
                ' check below does not overwrite it.
                txtFeldzuweisung.Text = entry

        End Select

        ' Only a non-empty generated expression replaces the assignment, so a failed or empty
        ' generation keeps the existing text.
        If Vorgabe.Length > 0 Then
            txtFeldzuweisung.Text = Vorgabe

        End If
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The field name changes whenever another row is loaded, which makes this the hook for
    ''' updating the extra buttons. Grid recolouring is skipped during the bulk check.
    ''' </summary>
    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        CmdRelationCheck()
        If Me.LupenFeldercheck = False Then LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), False)
    End Sub

    Sub CmdRelationCheck()
        'Auf die Schnelle nur hier immer den button freigeben und entscheiden ob button auch zu sehen ist....
        Select Case lblFeldname.Text.ToUpper
            ' These field names get the relations button and its label text. Every other name
            ' hides the button and hides an open relations window.
            Case "LAND", "USTKAT", "AUSLKDEUKZ", "AUSLKDKZ"
                cmdRelations.Text = "mögliche Shopware Länder-ID's"
                cmdRelations.Visible = True
            Case "ZAHLART"
                cmdRelations.Text = "mögliche Shopware Zahlart-ID's"
                cmdRelations.Visible = True
            Case "VSDART"
                cmdRelations.Text = "mögliche Shopware Versandart-ID's"
                cmdRelations.Visible = True
            Case Else
                cmdRelations.Visible = False
                If FrmRelationen.Visible = True Then FrmRelationen.Hide()
        End Select
        'Magic Button:
        Select Case lblFeldname.Text.ToUpper
            ' The same five field names that CmdMagic_Click handles make the magic button visible.
            Case "LAND", "USTKAT", "AUSLKDEUKZ", "AUSLKDKZ", "ARTPRGRP"
                cmdMagic.Visible = True
            Case Else
                cmdMagic.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Escape closes the default-value panel through the shared close handler, but only while
    ''' txtVorgabe is visible.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseDownload_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible = True Then
            Formular_cmdVorgabeClose_Click(Me, Nothing)
        End If
    End Sub


End Class
