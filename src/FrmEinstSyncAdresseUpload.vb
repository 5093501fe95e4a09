' Configures how address records read through BpNT are mapped onto the shop's customer tables for
' upload. A grid lists each target field from the Firebird table Feldzuweisungen, and selecting a
' row loads its assignment expression into the editor. Each edit is evaluated with List & Label
' against one demo address, whose address, turnover, billing address and contact rows
' ComboBPVorschauDemoNr_Textchange loads as variables. The result is shown, colour-coded, in
' lblVorschau. The row ID in lblID, the demo combo's back colour and LupenFeldercheck are the
' shared state that the load, save and preview routines check.
Imports System.ComponentModel
Imports BpNT
Imports combit.ListLabel19
Imports PureComponents.EntrySet
Imports PureComponents.EntrySet.Controls
Imports PureComponents.EntrySet.Lists
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports SautinSoft

Public Class FrmEinstSyncAdresseUpload
    '*****************Controls + Funktionen für das Formular*****************
    Dim HashSpaltenindex As New Hashtable
    ''' <summary>
    ''' Only ever False in this form, so Shown shrinks both HTML checkboxes to zero size; their
    ''' Checked values are still loaded and saved per row.
    ''' </summary>
    Dim HTML_Uebertragen_Anzeigen As Boolean = False
    ''' <summary>
    ''' True while CmdCheckAllForErrors walks all rows; row loading then skips the per-row save, the
    ''' lock check and the grid recolouring.
    ''' </summary>
    Dim LupenFeldercheck As Boolean = False

    ''' <summary>
    ''' Persists the grid's column layout, the demo address text in upper case and the open
    ''' assignment before the form goes away, then closes the relations window if it is open, since
    ''' it shows lookup values for this form's current field.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseUpload_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strLayout As String

        strLayout = Lightgrid_SaveColumnLayoutOrder(DGVFelder)

        FBSetProgrammParameter("LAYOUT_ADRESSE_UPLOAD", FBProgramParameterType.STRING, strLayout, "APPPARAMETER", Nothing)

        ' The full combo text is stored, for example "10015 - MUSTER"; Shown restores it and
        ' ComboBPVorschauDemoNr_Textchange cuts it back to the address number.
        FBSetProgrammParameter("BPVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, ComboBPVorschauDemoAdrNr.Text.ToUpper, "APPPARAMETER", Nothing)

        FeldzuweisungSpeichern()

        LupenFeldercheck = False

        If My.Forms.FrmRelationen.Visible Then
            My.Forms.FrmRelationen.Close()
        End If
    End Sub

    ''' <summary>
    ''' Offers address records as "AdrNr - Suchbeg" entries, in the current order of BPAdressen. The
    ''' " - " separator is what ComboBPVorschauDemoNr_Textchange later splits on to recover the
    ''' number.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseUpload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Integer = 0

        Protokoll.WriteEntry("Modul: Einstellungen->Adresse Upload wurde aufgerufen", 999)

        ComboBPVorschauDemoAdrNr.Items.Clear()
        ' Cancelling any range set earlier makes the list start at the first address of the whole
        ' table.
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()
        ' The loop stops after ten entries or at the table end, whichever comes first, so an empty
        ' table leaves the combo empty.
        Do Until BPAdressen.Eof Or i = 10
            Dim Meldung As String
            Meldung = StringNOTDBNull(BPAdressen_AdrNr.Text, "") & " - " & StringNOTDBNull(BPAdressen_Suchbeg.Text, "")
            ComboBPVorschauDemoAdrNr.Items.Add(Meldung)
            i = i + 1
            BPAdressen.Next()
        Loop
    End Sub
    ''' <summary>
    ''' Runs after the form is visible and sets things up in an order the later calls depend on:
    ''' fill the grid, then apply the saved layout, the lock state and the difference colouring.
    ''' Only after that is the demo address loaded, and its last step computes the preview. Handlers
    ''' that would otherwise fire during this setup are detached or attached late.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseUpload_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim BPVorschauAdrNr As String = ""
        Dim strLayout As String = ""

        ' The layout string is read first but applied only once DGVFuellen has bound the data to
        ' the grid.
        strLayout = FBGetProgrammParameter("LAYOUT_ADRESSE_UPLOAD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)

        Call GetAlleFormularControls(Me)

        LupenFeldercheck = False

        Call Formular_DontShowIDEInformation(Me)


        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()
        ' With no addresses at all the preview has no data to work with, so the user is asked to
        ' create one; the empty catch keeps a failing count from stopping the form.
        If BPAdressen.RecordCount = 0 Then
            Try
                If BPAdressen.RecordCount = 0 Then MessageBox.Show("Bitte legen Sie im büro+ eine Adresse an - nur so können Sie die Funktionsweise richtig erkennen.")        'Unter Parameter

            Catch ex As Exception

            End Try

        End If

        ' Detached so that restoring the saved demo text below does not start the one-second
        ' reload timer; the reload is run once directly after the handler is re-attached.
        RemoveHandler ComboBPVorschauDemoAdrNr.TextChanged, AddressOf ComboBPVorschauDemoAdrNr_TextChanged

        BPVorschauAdrNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        If Not BPVorschauAdrNr = "" Then
            ComboBPVorschauDemoAdrNr.Text = BPVorschauAdrNr
        End If

        Call DGVFuellen()

        Call Lightgrid_LoadColumnLayoutOrder(DGVFelder, strLayout)

        Call Formular_CheckGesperrt()

        ' Marks rows whose assignment differs from the default in the VORGABE column; this call
        ' passes True, whereas the per-row call in LblFeldname_TextChanged passes False.
        Call Lightgrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), True)

        ' From here on any change of the layout button's text is turned into a click, so
        ' CmdLoadDefaultLayout_Click reacts to it; with the text "LAYOUT" that click does nothing.
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged

        ' Zero size instead of hiding keeps the checkboxes in the form, so their Checked values
        ' still travel through row loading and FeldzuweisungSpeichern.
        If Not HTML_Uebertragen_Anzeigen Then
            chkHTML.Size = New Size(0, 0)
            chkHTML_Schriftart.Size = New Size(0, 0)
        End If

        AddHandler ComboBPVorschauDemoAdrNr.TextChanged, AddressOf ComboBPVorschauDemoAdrNr_TextChanged
        ' Loads the demo address synchronously now rather than waiting for the timer, so the first
        ' preview is built on real data.
        ComboBPVorschauDemoNr_Textchange()

        ' The preview for the row now shown is recomputed after the demo address has been loaded
        ' above, so it reflects that address.
        Dim FirstRowShown As Boolean
        FirstRowShown = Formular_DGVShowFirstRow(HashSpaltenindex)
        If FirstRowShown Then
            Feldzuweisung_Textchange()
        End If

    End Sub
    ''' <summary>
    ''' Wires the default-value panel's accept and close buttons to the shared Formular_ handlers,
    ''' then opens the panel for this form.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click

        Call Formular_VorgabeClick(Me)
    End Sub
    '*****************Formularspezifische Datagridverarbeitung*************************
    Sub DGVFuellen()
        Dim strSQL As String

        ' Cleared first so no index from the previous load remains if the later steps do not run.
        HashSpaltenindex.Clear()

        strSQL = "Select * from Feldzuweisungen where "

        strSQL = strSQL & "("
        strSQL = strSQL & " ZIELTabelle='s_user'"
        strSQL = strSQL & " or ZIELTabelle='s_user_attributes'"

        ' The version switch picks either the four separate billing/shipping tables (below 5200)
        ' or the two combined address tables; CmdFeldListeAktualisieren builds the same list, and
        ' both must agree.
        If SWVersionInteger < 5200 Then
            strSQL = strSQL & " or ZIELTabelle='s_user_billingaddress' "
            strSQL = strSQL & " or ZIELTabelle='s_user_billingaddress_attributes' "
            strSQL = strSQL & " or ZIELTabelle='s_user_shippingaddress' "
            strSQL = strSQL & " or ZIELTabelle='s_user_shippingaddress_attributes' "
        Else
            strSQL = strSQL & " or ZIELTabelle='s_user_addresses'"
            strSQL = strSQL & " or ZIELTabelle='s_user_addresses_attributes' "
        End If
        strSQL = strSQL & ") AND "
        strSQL = strSQL & "UPORDOWN='UP'  and invisible=0 order by feldname;"


        FBFillDataset("FELDZUWEISUNGEN", 110, "", strSQL, "", Nothing, Nothing)

        ' Formular_DGVFuellen returns the column-name-to-index map for the filled table, replacing
        ' the cleared map as a whole.
        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")
        ' The grid binds directly to the dataset table, so the cached row edits in
        ' FeldzuweisungSpeichern show up without another query.
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")

    End Sub
    ''' <summary>
    ''' Negative row indices are ignored, so only real data rows load into the editor.
    ''' </summary>
    Private Sub DGVFelder_CellClick(source As Object, e As LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        If e.Cell.Row.Index >= 0 Then
            Call DGVTabellenfelderClick(e)
        End If
    End Sub
    ''' <summary>
    ''' Locked rows keep their assignment, so the cmdLL_FX action is not started for them.
    ''' </summary>
    Private Sub DGVFelder_CellDoubleClick(source As Object, e As LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        If chkGesperrt.Checked Then
            MessageBox.Show("Gesperrt!")
            Exit Sub
        End If
        Call cmdLL_FX.PerformClick()
    End Sub
    ''' <summary>
    ''' Selecting a row goes through the same path as a mouse click; any failure while loading is
    ''' swallowed, so selection itself never throws.
    ''' </summary>
    Private Sub DGVFelder_RowSelected(sender As Object, e As LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Try
            Call DGVFelder_CellClick(DGVFelder, New LightGrid.CellClickEventArgs(e.Cell))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads one grid row into the editor controls. The previously shown row is saved first, unless
    ''' a bulk check is running or nothing was shown yet (lblID empty or still the placeholder
    ''' "ID"), because its controls are overwritten next. Save and recompute handlers are detached
    ''' while the row's values are copied in and re-attached at the end.
    ''' </summary>
    Public Sub DGVTabellenfelderClick(Zelle As LightGrid.CellClickEventArgs)
        Dim Mussfeld As Boolean = True
        Dim ScrollStandardToolTip As String = ""
        Dim strFelduebertraegt(2) As String
        Dim intFeldlaenge As Integer = 0


        If Not LupenFeldercheck Then                                                'Speichern, bevor der Datensatz selektiert wird.
            If Not lblID.Text = "" And Not lblID.Text = "ID" Then
                FeldzuweisungSpeichern()
            End If
        End If

        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' The required flag goes to a module-level variable that Feldzuweisung_Textchange reads,
        ' so it must be set before the assignment text below triggers the preview.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("PFLICHT")).Text, False)
        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("POSSIBLEVALUES")).Text, "") 'VERSION:5200
        lblFeldname.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDNAME")).Text, "")
        lblID.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("ID")).Text, "")
        lblZielTabelle.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("ZIELTABELLE")).Text, "")
        lblFeldbeschreibung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDBESCHREIBUNG")).Text, "")
        chkFeldNoUpdate.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDNOUPDATE")).Text, False)
        chkHTML.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("HTML")).Text, False)
        chkHTML_Schriftart.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("HTML_SCHRIFTART")).Text, False)
        chkinaktiv.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("INAKTIV")).Text, False)     'VERSION:5300 !!!
        lblFeldTyp.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDTYP")).Text, "")
        txtVorgabe.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("VORGABE")).Text, "")
        chkGesperrt.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("GESPERRT")).Text, False)
        ' Setting this text raises TextChanged and recomputes the preview. So ID, name, table,
        ' type, possible values and HTML flags must already be set above. If the text is
        ' unchanged, the preview is computed by a direct call instead.
        If txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDZUWEISUNG")).Text, "") Then Call Feldzuweisung_Textchange()
        txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDZUWEISUNG")).Text, "")
        ' FELDLAENGE falls back to 0 when empty, which leaves the length out of the status text; a
        ' text field of length 50 reads, for example, "street - VARCHAR(50) : Strasse".
        intFeldlaenge = IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex.Item("FELDLAENGE")).Text, 0)
        ScrollStandardToolTip = lblFeldname.Text & " - " & lblFeldTyp.Text


        If intFeldlaenge > 0 Then
            'Textfeld etc.
            ScrollStandardToolTip = ScrollStandardToolTip & "(" & intFeldlaenge.ToString & ")"
        End If


        ScrollStandardToolTip = ScrollStandardToolTip & " : " & lblFeldbeschreibung.Text
        If chkGesperrt.Checked Then
            ScrollStandardToolTip = ScrollStandardToolTip & " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"
        End If
        ' After the preview has run, an empty assignment overrides it: a required field shows the
        ' pink error, and an optional field is cleared and shown green. Non-empty assignments keep
        ' the result of Feldzuweisung_Textchange.
        If Feldzuweisung_Ist_Pflichtfeld Then          'Pflichtfeld
            If Feldzuweisung_Ist_Pflichtfeld = Mussfeld Then
                If txtFeldzuweisung.Text.Trim = "" Then      'Feldzuweisung ist leer
                    lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
                    lblVorschau.Style.BackColor = Color.LightPink
                End If
            End If
        Else                                                'Kein Pflichtfeld 
            If txtFeldzuweisung.Text.Trim = "" Then
                lblVorschau.Text = ""
                lblVorschau.Style.BackColor = Color.LightGreen
            End If
        End If

        ' The same text goes to the status row and the header, so the selected field's type,
        ' length, description and lock note stay visible.
        DGVFelder.StatusRowText = ScrollStandardToolTip
        DGVFelder.HeaderText = ScrollStandardToolTip
        ' Skipped during the bulk check, so the lock state is applied only for rows the user
        ' opens.
        If Not LupenFeldercheck Then Call Formular_CheckGesperrt()

        ' Re-attached only after all values are in place, so copying the Checked values in does
        ' not trigger a recompute or save midway through loading.
        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus
        txtFeldzuweisung.AllowDrop = True       'SPEED 19.11.2022 - erst hier editierbar setzen.

    End Sub
    ''' <summary>
    ''' Writes the editor's assignment and its four flags back to the Feldzuweisungen row whose ID
    ''' is in lblID, storing the flags as the strings "True"/"False". Nothing happens while lblID
    ''' still holds the placeholder "ID". A failed update is logged and shown, and the cached row is
    ''' left untouched. On success the matching row of the in-memory FELDZUWEISUNGEN table is
    ''' updated too, so the bound grid matches the database without a reload.
    ''' </summary>
    Sub FeldzuweisungSpeichern()
        If lblID.Text <> "ID" Then
            Dim strSQL As String
            Dim uc As FbCommand

            strSQL = "Update Feldzuweisungen set "
            strSQL = strSQL & " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
            strSQL = strSQL & " where id=@id;"

            uc = New FbCommand(strSQL)
            uc.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)                     'VERSION:5300
            uc.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)           'VERSION:5200
            uc.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)                       'VERSION:5100
            uc.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)                      'VERSION:5100
            uc.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)                  'VERSION:5300
            ' lblID holds the numeric key as text; it is converted both for this parameter and for
            ' the Rows.Find lookup below.
            uc.Parameters.AddWithValue("@ID", CInt(lblID.Text))
            If Not FBExecuteQueryWithParameter(uc).Result Then
                uc.Dispose()
                Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
                Protokoll.WriteErrorEntry(Meldung)
                MessageBox.Show(Meldung)
                Exit Sub
            End If
            Try
                uc.Dispose()
            Catch ex As Exception

            End Try

            'Tabelle mit speichern!
            Dim ucds1 As DataRow
            ' Rows.Find looks the row up by the table's primary key value; if no row matches, only
            ' the database is updated.
            ucds1 = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
            If Not IsNothing(ucds1) Then
                ucds1.BeginEdit()
                ucds1("FELDZUWEISUNG") = txtFeldzuweisung.Text                     'VERSION:5300
                ucds1("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString      'VERSION:5200
                ucds1("HTML") = chkHTML.Checked.ToString          'VERSION:5100
                ucds1("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString        'VERSION:5100
                ucds1("INAKTIV") = chkinaktiv.Checked.ToString                      'VERSION:5300
                ' CHANGETIME is set only in the cached row; the UPDATE statement above does not
                ' write it.
                ucds1("CHANGETIME") = Now
                ucds1.EndEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delegates to the shared Formular_LL_FX_Click handler for this form.
    ''' </summary>
    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Call Formular_LL_FX_Click(Me, "")
    End Sub
    '*****************Formularspezifische Feldzuweisungsprozeduren*************************
    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Call Feldzuweisung_Textchange()
    End Sub
    ''' <summary>
    ''' Recomputes the preview for the selected field from txtFeldzuweisung against the loaded demo
    ''' address. It stops early with a pink message when the demo address is invalid or no row is
    ''' selected. Otherwise it stores the identifiers the expression uses, evaluates it with List
    ''' &amp; Label, and checks the result against the field's possible values and the target-table
    ''' rules. It then colours the preview, and only results that are not errors go through
    ''' RTF-to-HTML conversion when the HTML box is ticked.
    ''' </summary>
    Sub Feldzuweisung_Textchange()
        Dim Feldmitpossiblevaluescheck As Boolean
        Dim Vorschauwert As String
        Dim FeldhatPossibleValues() As String


        lblPlausibilitätsprüfung.Visible = False

        ' The combo's back colour is the flag set by ComboBPVorschauDemoNr_Textchange: pink after
        ' a failed lookup, green after a successful load.
        If ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink Then
            lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
            lblVorschau.Style.BackColor = System.Drawing.Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If

        If lblID.Text = "" Or lblID.Text = "ID" Then
            lblVorschau.Text = "<KEIN ZIELFELD AUSGEWÄHLT>"
            lblVorschau.Style.BackColor = System.Drawing.Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If


        Meldung = "Daten für Adressnummer: " & ComboBPVorschauDemoAdrNr.Text & " werden eingelesen."
        Protokoll.WriteEntryProcedure(Meldung, 999)

        cmdLL_FX.Enabled = True                         'SPEED - 19.11.2022 - erst hier - nach dem Setzen des Wertes den Lupenaufruf ermöglichen.

        txtFeldzuweisung.BackColor = Color.LightGreen   'Zun Kennzeichnung des Feldes, das die Zuweisungen sich geändert haben - OK

        Dim Feldzuweisung = txtFeldzuweisung.Text
        Dim Feldname = lblFeldname.Text

        lblVorschau.Style.BackColor = System.Drawing.Color.White
        Try


            ' A failure to resolve the field type is only logged; evaluation continues.
            LL19.LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper)
        Catch ex As Exception
            Meldung = "Feldtyp kann nicht bestimmt werden: " & ex.Message()
            Protokoll.WriteErrorEntry(Meldung)
        End Try

        ' Field definitions are rebuilt only when the target field changes;
        ' Formular_FX_LetztesZielFeld remembers the last one, so repeated edits of the same field
        ' reuse them.
        If Formular_FX_LetztesZielFeld <> lblFeldname.Text Then
            Formular_FX_LetztesZielFeld = lblFeldname.Text
            LL_Define_Fields(lblFeldname.Text, True)
        End If


        ' Whether any List & Label fields are defined decides the second argument of
        ' EvaluateExpression below.
        If LL19.LL.Fields.Count > 0 Then
            Feldmitpossiblevaluescheck = True
        Else
            Feldmitpossiblevaluescheck = False
        End If

        ' An empty assignment clears the stored identifier list, so the row no longer records any
        ' used variables.
        If Feldzuweisung = "" Then
            lblVorschau.Text = ""
            Try
                Dim sqlstr As String
                sqlstr = "Update Feldzuweisungen set UsedIdentifiers='' where ID=" & lblID.Text & ";"
                Dim strSelect As String = ""
                Call FBExecuteSQLNonQuery(sqlstr, Nothing, strSelect)
            Catch ex As Exception

            End Try
        Else
            Try
                Dim sqlstr As String
                ' Single quotes in the identifier list are doubled before being placed inside the
                ' SQL literal; a list containing O'Neil is written as O''Neil.
                sqlstr = "Update Feldzuweisungen set UsedIdentifiers='" & Replace(LL19.LL_Get_UsedIdentifierslist(Feldzuweisung), "'", "''") & "' where ID=" & lblID.Text & ";"
                Dim strSelect As String = ""
                Call FBExecuteSQLNonQuery(sqlstr, Nothing, strSelect)

                ' The pilcrow sign in the evaluated result becomes CR/LF, so multi-line values
                ' show as separate lines in the preview.
                lblVorschau.Text = Replacestr(LL19.LL.EvaluateExpression(Feldzuweisung, Feldmitpossiblevaluescheck), "¶", vbCrLf)
                If Not lblPossibleValues.Text.Trim = "" Then
                    ' The check is an exact, case-insensitive match against the comma-separated
                    ' list, without trimming. With possible values "mr,ms" a preview of "Mr"
                    ' passes, but with "mr, ms" the second entry becomes " MS" and a preview of
                    ' "ms" fails.
                    FeldhatPossibleValues = Split(lblPossibleValues.Text.ToUpper, ",")
                    Vorschauwert = lblVorschau.Text
                    If Array.IndexOf(FeldhatPossibleValues, Vorschauwert.ToUpper) >= 0 Then
                        lblPlausibilitätsprüfung.Visible = False
                    Else
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbCrLf & "Die möglichen Werte wären: " & vbCrLf & lblPossibleValues.Text
                        ' The hint is placed 50 pixels above the grid's bottom edge, aligned with
                        ' the assignment box.
                        lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = System.Drawing.Color.LightPink
                    End If
                Else
                    lblPlausibilitätsprüfung.Visible = False
                End If

            Catch ex As Exception
                ' Any error from storing the identifiers or evaluating becomes the preview text
                ' with the prefix "FEHLER:", so the colouring below marks it pink.
                Meldung = "FEHLER:" & ex.Message()
                lblVorschau.Text = Meldung
                Protokoll.WriteErrorEntry("AdresseUpload Feldzuweisung_Textchange:" & Meldung)
            End Try
        End If
        ' A required field whose final result is empty counts as an error even when the expression
        ' itself is not empty.
        If Feldzuweisung_Ist_Pflichtfeld And lblVorschau.Text.Trim = "" Then lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"

        ' For the combined address tables any reference to ADRESSEN_ANSCHRIFT_ASP, in any letter
        ' case, is refused; the error is put in front of the evaluated value, so both stay
        ' visible.
        If lblZielTabelle.Text.ToLower = "s_user_addresses" Then
            If Feldzuweisung.ToUpper.Contains("ADRESSEN_ANSCHRIFT_ASP") Then lblVorschau.Text = "FEHLER: Bei der Feldzuweisung für s_user_addresses darf kein Feld vom Ansprechpartner zugewiesen werden." & vbCrLf & lblVorschau.Text
        ElseIf lblZielTabelle.Text.ToLower = "s_user_addresses_attributes" Then
            If Feldzuweisung.ToUpper.Contains("ADRESSEN_ANSCHRIFT_ASP") Then lblVorschau.Text = "FEHLER: Bei der Feldzuweisung für s_user_addresses_attributes darf kein Feld vom Ansprechpartner zugewiesen werden." & vbCrLf & lblVorschau.Text
        End If


        ' Error results stop here and never reach the HTML conversion; green is set only when no
        ' plausibility warning is showing.
        If lblVorschau.Text.StartsWith("FEHLER") Then
            lblVorschau.Style.BackColor = System.Drawing.Color.LightPink
            Exit Sub
        Else
            If lblPlausibilitätsprüfung.Visible = False Then
                lblVorschau.Style.BackColor = System.Drawing.Color.LightGreen
            End If
        End If

        ' The font option is passed to ConvertRTF2HTML as the string "TRUE" or "FALSE".
        If chkHTML.Checked Then
            If chkHTML_Schriftart.Checked Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "TRUE")
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "FALSE")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Debounces typing: each text change restarts a one-second timer, so the demo address is
    ''' reloaded only after the user pauses. Typing five characters quickly, for example, leads to a
    ''' single reload.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAdrNr_TextChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAdrNr.TextChanged
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub
    ''' <summary>
    ''' Both HTML options change how the preview is converted, so they recompute it directly.
    ''' </summary>
    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Call Feldzuweisung_Textchange()
    End Sub
    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Call Feldzuweisung_Textchange()
    End Sub
    ''' <summary>
    ''' Picking an item recomputes the preview at once; the demo address itself is reloaded by the
    ''' timer started through TextChanged, which ends with another recompute.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAdrnr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAdrNr.SelectedIndexChanged
        Call Feldzuweisung_Textchange()
    End Sub
    '############## Syncjob spezifisch - beginnt hier ####################################################################################################################################################
    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click
        Dim SpezielleStandardvorgaben As New Hashtable


        ' The default button is No, so pressing Enter does not start the refresh.
        If MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

        Dim Zieltabellen As New List(Of String)
        Zieltabellen.Clear()
        Zieltabellen.Add("s_user")
        Zieltabellen.Add("s_user_attributes")

        If SWVersionInteger < 5200 Then
            Zieltabellen.Add("s_user_billingaddress")
            Zieltabellen.Add("s_user_billingaddress_attributes")
            Zieltabellen.Add("s_user_shippingaddress")
            Zieltabellen.Add("s_user_shippingaddress_attributes")
        Else
            Zieltabellen.Add("s_user_addresses")
            Zieltabellen.Add("s_user_addresses_attributes")
        End If

        Cursor.Current = Cursors.WaitCursor
        ' Only a True result leads to the follow-up updates, the stored version and the grid
        ' reload; the wait cursor is reset either way.
        If Feldzuweisungsliste_SW_aktualisieren("ADRESSEN", Zieltabellen, -1) Then

            If SWVersionInteger >= 5200 Then
                'Bei ADRESSEN_ANSCHRIFT (Rechnungsadresse) noch die Standardvorbelegungen mit geben.
                SpezielleStandardvorgaben.Add("birthday", "if(year(ADRESSEN_ANSCHRIFT_ASP.GebDat)>1900,ADRESSEN_ANSCHRIFT_ASP.GebDat,NULL())")
                SpezielleStandardvorgaben.Add("customernumber", "ADRESSEN_ANSCHRIFT_ASP.AdrNr")
                SpezielleStandardvorgaben.Add("firstname", "ADRESSEN_ANSCHRIFT_ASP.VNa")            'Wird ignoriert
                SpezielleStandardvorgaben.Add("lastname", "ADRESSEN_ANSCHRIFT_ASP.NNa")             'Wird ignoriert
                SpezielleStandardvorgaben.Add("email", "ADRESSEN_ANSCHRIFT_ASP.EMail1")
                SpezielleStandardvorgaben.Add("password", "ADRESSEN_ANSCHRIFT.PLZ+ADRESSEN_ANSCHRIFT.PLZ")
                SpezielleStandardvorgaben.Add("salutation", "if(upper$(ADRESSEN_ANSCHRIFT_ASP.ANR)=""FRAU"",""ms"",""mr"")")
                SpezielleStandardvorgaben.Add("title", "ADRESSEN_ANSCHRIFT_ASP.Tit")
                SpezielleStandardvorgaben.Add("lastlogin", "now()")                                 'breit die aktualisierung ab 

                For Each SpezielleStandardvorgabe As DictionaryEntry In SpezielleStandardvorgaben
                    ' Values go between single quotes as they stand, so any single quote inside a
                    ' value must already be doubled, as in the texts below with ''HERR''.
                    Dim SQLstring As String = "Update Feldzuweisungen set Vorgabe='" & SpezielleStandardvorgabe.Value.ToString & "' where Feldname='" & SpezielleStandardvorgabe.Key.ToString() & "' and Zieltabelle='s_user';"
                    Dim strSelect As String = ""
                    Call FBExecuteSQLNonQuery(SQLstring, Nothing, strSelect)
                Next

                SpezielleStandardvorgaben.Clear()

                ' Defaults for the combined address table; country_id gets a marker text pointing
                ' the user to cmdMagic, which builds the country expression into the assignment
                ' box.
                SpezielleStandardvorgaben.Add("additional_address_line1", "$Zusatzinformation für die Adresse1")
                SpezielleStandardvorgaben.Add("additional_address_line2", "$Zusatzinformation für die Adresse2")
                SpezielleStandardvorgaben.Add("city", "ADRESSEN_ANSCHRIFT.Ort")
                SpezielleStandardvorgaben.Add("country_id", "<MAGICBUTTON>")
                SpezielleStandardvorgaben.Add("company", "IF(UPPER$(ADRESSEN_ANSCHRIFT.Na1)<>''HERR'' AND UPPER$(ADRESSEN_ANSCHRIFT.Na1)<>""FRAU"", if(UPPER$(ADRESSEN_ANSCHRIFT.Na1)=""FIRMA"",ADRESSEN_ANSCHRIFT.Na2,ADRESSEN_ANSCHRIFT.Na1 + '' '' +ADRESSEN_ANSCHRIFT.Na2))")                'Wird ignoriert
                SpezielleStandardvorgaben.Add("department", "")
                SpezielleStandardvorgaben.Add("firstname", "ADRESSEN_ANSCHRIFT_ASP.VNa")
                SpezielleStandardvorgaben.Add("lastname", "ADRESSEN_ANSCHRIFT_ASP.NNa")
                SpezielleStandardvorgaben.Add("phone", "ADRESSEN_ANSCHRIFT.TEL")
                SpezielleStandardvorgaben.Add("salutation", "")
                SpezielleStandardvorgaben.Add("street", "ADRESSEN_ANSCHRIFT.STR")
                SpezielleStandardvorgaben.Add("title", "")
                SpezielleStandardvorgaben.Add("ustid", "ADRESSEN.UStId")
                SpezielleStandardvorgaben.Add("zipcode", "ADRESSEN_ANSCHRIFT.PLZ")

                For Each SpezielleStandardvorgabe As DictionaryEntry In SpezielleStandardvorgaben
                    Dim SQLstring As String = "Update Feldzuweisungen set Vorgabe='" & SpezielleStandardvorgabe.Value.ToString & "' where Feldname='" & SpezielleStandardvorgabe.Key.ToString() & "' and Zieltabelle='s_user_addresses';"
                    Dim strSelect As String = ""
                    Call FBExecuteSQLNonQuery(SQLstring, Nothing, strSelect)
                Next

                SpezielleStandardvorgaben.Clear()

                ' Explanations shown next to the defaults (Vorgabebez) for the customer table.
                SpezielleStandardvorgaben.Add("birthday", "Geburtstag")
                SpezielleStandardvorgaben.Add("customernumber", "Adressnummer des Ansprechpartners")
                SpezielleStandardvorgaben.Add("firstname", "Vorname")
                SpezielleStandardvorgaben.Add("lastname", "Nachname")
                SpezielleStandardvorgaben.Add("salutation", "Anrede")
                SpezielleStandardvorgaben.Add("title", "Der Titel des Ansprechpartners")
                SpezielleStandardvorgaben.Add("lastlogin", "steht auf now() - nicht aktualisieren ist angehakt, inaktiv ist nicht angehakt.")
                SpezielleStandardvorgaben.Add("login_token", "Keine Zuweisung - inaktiv + nicht aktualisieren ist gesetzt. Der Shopware Login Token, kurz SLT, ist ein Cookie, der die Wiedererkennung von Kunden möglich macht und ist erforderlich, wenn Du Customer Streams und das Mein Konto-Menü nutzen willst. Damit im Updateprozess nichts verändert wird, ist diese Funktion zunächst deaktiviert. Weitere Informationen zum Thema werden wir demnächst hier verlinken.") '16.5 B hinzu

                For Each SpezielleStandardvorgabe As DictionaryEntry In SpezielleStandardvorgaben
                    Dim SQLstring As String = "Update Feldzuweisungen set Vorgabebez='" & SpezielleStandardvorgabe.Value.ToString & "' where Feldname='" & SpezielleStandardvorgabe.Key.ToString() & "' and Zieltabelle='s_user';"
                    Dim strSelect As String = ""
                    Call FBExecuteSQLNonQuery(SQLstring, Nothing, strSelect)
                Next

                SpezielleStandardvorgaben.Clear()

                SpezielleStandardvorgaben.Add("additional_address_line1", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                SpezielleStandardvorgaben.Add("additional_address_line2", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                SpezielleStandardvorgaben.Add("city", "Anschrift Ort")
                SpezielleStandardvorgaben.Add("country_id", "Die Landnummer stellt der MagicButton zusammen.")
                SpezielleStandardvorgaben.Add("company", "Der Firmenname der Adresse. Das herauszufinden ist etwas problematisch. Wir lösen das wie folgt: Wenn in ''Name1'' weder ''HERR'' noch ''FRAU'' steht, ist es wohl eine Firma. Steht dort das Wort ''FIRMA'', dann ist in NA2 die Firmenbezeichnung - ansonsten setzt sich die Firmenbezeichnung aus NA1 und NA2 zusammen - beispielsweise NA1: Arztpraxis NA2: Dr. Müller --> Firmenname wäre dann: Arztpraxis Dr. Müller")                'Wird ignoriert
                SpezielleStandardvorgaben.Add("department", "Keine sinnvolle Zuweisung möglich. Dieser Wert steht bei den Anschriften im büro+ nicht zur Verfügung. Ist das Feld im Shop leer wird automatisch vom Kunde der Wert übernommen.")
                SpezielleStandardvorgaben.Add("firstname", "Keine sinnvolle Zuweisung möglich. Dieser Wert steht bei den Anschriften im büro+ nicht zur Verfügung. Ist das Feld im Shop leer wird automatisch vom Kunde der Wert übernommen.")
                SpezielleStandardvorgaben.Add("lastname", "Keine sinnvolle Zuweisung möglich. Dieser Wert steht bei den Anschriften im büro+ nicht zur Verfügung. Ist das Feld im Shop leer wird automatisch vom Kunde der Wert übernommen.")
                SpezielleStandardvorgaben.Add("phone", "Telefonnummer der Anschrift")
                SpezielleStandardvorgaben.Add("state_id", "Bundesland")
                SpezielleStandardvorgaben.Add("salutation", "Keine sinnvolle Zuweisung möglich. Dieser Wert steht bei den Anschriften im büro+ nicht zur Verfügung. Ist das Feld im Shop leer wird automatisch vom Kunde der Wert übernommen.")
                SpezielleStandardvorgaben.Add("street", "Strasse")
                SpezielleStandardvorgaben.Add("title", "Keine sinnvolle Zuweisung möglich. Dieser Wert steht bei den Anschriften im büro+ nicht zur Verfügung. Ist das Feld im Shop leer wird automatisch vom Kunde der Wert übernommen.")
                SpezielleStandardvorgaben.Add("ustid", "UmsatzsteuerID des Kunden")
                SpezielleStandardvorgaben.Add("zipcode", "Postleitzahl")

                For Each SpezielleStandardvorgabe As DictionaryEntry In SpezielleStandardvorgaben
                    Dim SQLstring As String = "Update Feldzuweisungen set Vorgabebez='" & SpezielleStandardvorgabe.Value.ToString & "' where Feldname='" & SpezielleStandardvorgabe.Key.ToString() & "' and Zieltabelle='s_user_addresses';"
                    Dim strSelect As String = ""
                    Call FBExecuteSQLNonQuery(SQLstring, Nothing, strSelect)
                Next

                SpezielleStandardvorgaben.Clear()

                ' The six free-text attribute fields only get an explanation here; no default
                ' expression is written for them.
                SpezielleStandardvorgaben.Add("text1", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                SpezielleStandardvorgaben.Add("text2", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                SpezielleStandardvorgaben.Add("text3", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                SpezielleStandardvorgaben.Add("text4", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                SpezielleStandardvorgaben.Add("text5", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")
                SpezielleStandardvorgaben.Add("text6", "Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt")

                For Each SpezielleStandardvorgabe As DictionaryEntry In SpezielleStandardvorgaben
                    Dim SQLstring As String = "Update Feldzuweisungen set Vorgabebez='" & SpezielleStandardvorgabe.Value.ToString & "' where Feldname='" & SpezielleStandardvorgabe.Key.ToString() & "' and Zieltabelle='s_user_addresses_attributes';"
                    Dim strSelect As String = ""
                    Call FBExecuteSQLNonQuery(SQLstring, Nothing, strSelect)
                Next

                SpezielleStandardvorgaben.Clear()


                SpezielleStandardvorgaben.Add("birthday", "Geburtstag")
                SpezielleStandardvorgaben.Add("customernumber", "Kundennummer")
                SpezielleStandardvorgaben.Add("firstname", "Vorname")
                SpezielleStandardvorgaben.Add("lastname", "Nachname")
                SpezielleStandardvorgaben.Add("salutation", "Anrede")
                SpezielleStandardvorgaben.Add("title", "Titel")
                SpezielleStandardvorgaben.Add("login_token", "zur eindeutigen Identifizierung des Kunden")

                ' login_token is set inactive and excluded from updates in the customer table,
                ' matching the explanation stored for it above.
                Dim SQLstring1 As String = "update Feldzuweisungen set inaktiv='True',Feldnoupdate='True' where Feldname='login_token' and Zieltabelle='s_user';"                'v5.1.0
                Dim strSelect1 As String = ""
                Call FBExecuteSQLNonQuery(SQLstring1, Nothing, strSelect1)

                For Each SpezielleStandardvorgabe As DictionaryEntry In SpezielleStandardvorgaben
                    ' Field descriptions for the customer table; DGVTabellenfelderClick shows them
                    ' in the grid status line when a row is selected.
                    Dim SQLstring As String = "Update Feldzuweisungen set FELDBESCHREIBUNG='" & SpezielleStandardvorgabe.Value.ToString & "' where Feldname='" & SpezielleStandardvorgabe.Key.ToString() & "' and Zieltabelle='s_user';"
                    Dim strSelect As String = ""
                    Call FBExecuteSQLNonQuery(SQLstring, Nothing, strSelect)
                Next

                SpezielleStandardvorgaben.Clear()

                SpezielleStandardvorgaben.Add("additional_address_line1", "zusätzliche Adresszeile 1")
                SpezielleStandardvorgaben.Add("additional_address_line2", "zusätzliche Adresszeile 2")
                SpezielleStandardvorgaben.Add("city", "Ort")
                SpezielleStandardvorgaben.Add("country_id", "Landnummer")
                SpezielleStandardvorgaben.Add("company", "Firmenbezeichnung")
                SpezielleStandardvorgaben.Add("department", "Abteilung")
                SpezielleStandardvorgaben.Add("firstname", "Vorname")
                SpezielleStandardvorgaben.Add("lastname", "Nachname")
                SpezielleStandardvorgaben.Add("phone", "Telefonnummer")
                SpezielleStandardvorgaben.Add("salutation", "Anrede")
                SpezielleStandardvorgaben.Add("state_id", "Bundesland")
                SpezielleStandardvorgaben.Add("street", "Strasse")
                SpezielleStandardvorgaben.Add("text1", "Freitext 1")
                SpezielleStandardvorgaben.Add("text2", "Freitext 2")
                SpezielleStandardvorgaben.Add("text3", "Freitext 3")
                SpezielleStandardvorgaben.Add("text4", "Freitext 4")
                SpezielleStandardvorgaben.Add("text5", "Freitext 5")
                SpezielleStandardvorgaben.Add("text6", "Freitext 6")
                SpezielleStandardvorgaben.Add("title", "Titel")
                SpezielleStandardvorgaben.Add("ustid", "UmsatzsteuerID")
                SpezielleStandardvorgaben.Add("zipcode", "Postleitzahl")

                For Each SpezielleStandardvorgabe As DictionaryEntry In SpezielleStandardvorgaben
                    Dim SQLstring As String = "Update Feldzuweisungen set FELDBESCHREIBUNG='" & SpezielleStandardvorgabe.Value.ToString & "' where Feldname='" & SpezielleStandardvorgabe.Key.ToString() & "' and Zieltabelle='s_user_addresses';"
                    Dim strSelect As String = ""
                    Call FBExecuteSQLNonQuery(SQLstring, Nothing, strSelect)
                Next

                SpezielleStandardvorgaben.Clear()

                SpezielleStandardvorgaben.Add("text1", "Freitext 1")
                SpezielleStandardvorgaben.Add("text2", "Freitext 2")
                SpezielleStandardvorgaben.Add("text3", "Freitext 3")
                SpezielleStandardvorgaben.Add("text4", "Freitext 4")
                SpezielleStandardvorgaben.Add("text5", "Freitext 5")
                SpezielleStandardvorgaben.Add("text6", "Freitext 6")

                For Each SpezielleStandardvorgabe As DictionaryEntry In SpezielleStandardvorgaben
                    Dim SQLstring As String = "Update Feldzuweisungen set FELDBESCHREIBUNG='" & SpezielleStandardvorgabe.Value.ToString & "' where Feldname='" & SpezielleStandardvorgabe.Key.ToString() & "' and Zieltabelle='s_user_addresses_attributes';"
                    Dim strSelect As String = ""
                    Call FBExecuteSQLNonQuery(SQLstring, Nothing, strSelect)
                Next

            End If

            ' From 5400 the title fields of the separate billing and shipping tables get a
            ' description, a default and an explanation, but only in rows whose Quelltabelle is
            ' ADRESSEN.
            If SWVersionInteger >= 5400 Then        'VERSION:5400
                Dim SQLstring1 As String = "Update Feldzuweisungen set Feldbeschreibung='Titel',Vorgabe='ADRESSEN_RE_ANSCHRIFT_ASP.Tit',Vorgabebez='der Titel des Rechnungsansprechpartners'  where Zieltabelle='s_user_billingaddress' and Quelltabelle='ADRESSEN' and feldname='title';"
                Dim strSelect1 As String = ""
                Call FBExecuteSQLNonQuery(SQLstring1, Nothing, strSelect1)
                Dim SQLstring2 As String = "Update Feldzuweisungen set Feldbeschreibung='Titel',Vorgabe='ADRESSEN_LI_ANSCHRIFT_ASP.Tit',Vorgabebez='der Titel des Lieferansprechpartners'  where Zieltabelle='s_user_shippingaddress' and Quelltabelle='ADRESSEN' and feldname='title';"
                Dim strSelect2 As String = ""
                Call FBExecuteSQLNonQuery(SQLstring2, Nothing, strSelect2)
            End If

            ' From 5500 the last-change field gets its default. The three double opt-in fields are
            ' made invisible and inactive, so the invisible=0 filter in DGVFuellen drops them from
            ' the grid.
            If SWVersionInteger >= 5500 Then                        'VERSION:5500
                Dim SQLstring1 As String = "Update Feldzuweisungen set Feldbeschreibung='geändert am',Vorgabe='ADRESSEN.LtzAend',Vorgabebez='wann wurde der Datensatz zuletzt geändert? - kann auch auf inaktiv stehen.'  where Zieltabelle='s_user' and Quelltabelle='ADRESSEN' and feldname='changed';"
                Dim strSelect1 As String = ""
                Call FBExecuteSQLNonQuery(SQLstring1, Nothing, strSelect1)
                Dim SQLstring2 As String = "Update Feldzuweisungen set invisible=1,inaktiv='TRUE' where Zieltabelle='s_user' and Quelltabelle='ADRESSEN' and feldname='doubleOptinRegister';"
                Dim strSelect2 As String = ""
                Call FBExecuteSQLNonQuery(SQLstring2, Nothing, strSelect2)
                Dim SQLstring3 As String = "Update Feldzuweisungen set invisible=1,inaktiv='TRUE' where Zieltabelle='s_user' and Quelltabelle='ADRESSEN' and feldname='doubleOptinEmailSentDate';"
                Dim strSelect3 As String = ""
                Call FBExecuteSQLNonQuery(SQLstring3, Nothing, strSelect3)
                Dim SQLstring4 As String = "Update Feldzuweisungen set invisible=1,inaktiv='TRUE' where Zieltabelle='s_user' and Quelltabelle='ADRESSEN' and feldname='doubleOptinConfirmDate';"
                Dim strSelect4 As String = ""
                Call FBExecuteSQLNonQuery(SQLstring4, Nothing, strSelect4)
            End If

            ' Records the SWVersionInteger the field list was last refreshed for; the grid reload
            ' then shows new rows and texts.
            Call FBSetProgrammParameter("FELDLISTEVERSION_ADR_UP", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)

            Call DGVFuellen()
        End If

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Resets the grid's column layout to one of two stored defaults, chosen by the button's
    ''' current text: "2 ZEILEN" loads the two-line layout, any text other than "LAYOUT" loads the
    ''' one-line layout, and "LAYOUT" does nothing. Because Shown routes text changes of this button
    ''' into clicks, changing its text is enough to run this.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim strLayout As String

        If CType(sender, CommandButton).Text.ToUpper <> "LAYOUT" Then
            If CType(sender, CommandButton).Text.ToUpper = "2 ZEILEN" Then
                Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
            Else
                Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
            End If
            If MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

            If CType(sender, CommandButton).Text.ToUpper = "2 ZEILEN" Then
                strLayout = FBGetProgrammParameter("LAYOUT_ARTIKEL_UPLOAD_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
            Else
                strLayout = FBGetProgrammParameter("LAYOUT_ARTIKEL_UPLOAD_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
            End If

            Call Lightgrid_LoadColumnLayoutOrder(DGVFelder, strLayout)
        End If
    End Sub
    ''' <summary>
    ''' Attached in Shown rather than by a Handles clause, so it is active only after the form's
    ''' setup there.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()
    End Sub
    ''' <summary>
    ''' Key presses in the assignment box go to the shared Formular_Lupe handler.
    ''' </summary>
    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Call Formular_Lupe(sender, e)
    End Sub
    ''' <summary>
    ''' Evaluates every grid row against the demo address and lists the fields whose preview ends up
    ''' pink. A row is judged by colour alone, so plausibility failures and empty required fields
    ''' count the same as evaluation errors. The outcome is stored under LUPENCHECK_ADR_UP: 5027
    ''' when no field failed, 1000 otherwise.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim i As Integer
        Dim Fehlerliste As New List(Of String)

        Fehlerliste.Clear()

        ' Compares with the exact text ComboBPVorschauDemoNr_Textchange writes on a failed lookup;
        ' without a demo address every row would fail.
        If lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>" Then
            MessageBox.Show("Keine gültige Adresse ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' The open row is saved once here, because the flag set next suppresses the per-row save
        ' during the loop.
        If Not lblID.Text = "" And Not lblID.Text = "ID" Then Call FeldzuweisungSpeichern()
        LupenFeldercheck = True
        ' Each row is scrolled into view, selected in column 1 and loaded as if clicked, then
        ' refreshed so the user can follow the progress.
        For i = 0 To DGVFelder.Rows.Count - 1
            DGVFelder.ScrollToRow(i)
            DGVFelder.Rows(i).Cells(1).Selected = True
            Try
                Call DGVFelder_CellClick(DGVFelder, New LightGrid.CellClickEventArgs(DGVFelder.Rows(i).Cells(1)))
            Catch ex As Exception

            End Try
            DGVFelder.Refresh()
            If lblVorschau.Style.BackColor = Color.LightPink Then
                ' Each field name is listed once even if several rows share it; firstname, for
                ' example, exists in both the customer and the address table.
                If Not Fehlerliste.Contains(lblFeldname.Text) Then Fehlerliste.Add(lblFeldname.Text)
            End If
        Next
        ' Reset before the message, so normal row loading saves again.
        LupenFeldercheck = False
        Cursor.Current = Cursors.Default

        If Fehlerliste.Count = 0 Then
            Meldung = "Alle Felder konnten zugewiesen werden."
            FBSetProgrammParameter("LUPENCHECK_ADR_UP", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)
        Else
            Fehlerliste.Sort()
            Meldung = "Folgende Felder enthalten Fehler:" & vbCrLf
            For Each feld In Fehlerliste
                Meldung = Meldung & feld & vbCrLf
            Next
            FBSetProgrammParameter("LUPENCHECK_ADR_UP", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing)
        End If

        MessageBox.Show(Meldung)

    End Sub
    ''' <summary>
    ''' PureLightGridMouseScroll returns the row index the wheel moved to, or a negative value when
    ''' there is none; that row is loaded as if clicked.
    ''' </summary>
    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim Zeile As Integer
        Zeile = PureLightGridMouseScroll(e, DGVFelder)
        If Zeile >= 0 Then
            Try
                Call DGVFelder_CellClick(DGVFelder, New LightGrid.CellClickEventArgs(DGVFelder.Rows(Zeile).Cells(1)))
            Catch ex As Exception

            End Try
            DGVFelder.Refresh()
        End If

    End Sub
    ''' <summary>
    ''' Each flag checkbox saves the row when it loses focus, so a flag change is written even if
    ''' the assignment text is never edited.
    ''' </summary>
    Private Sub Chkinaktiv_LostFocus(sender As Object, e As EventArgs) Handles chkinaktiv.LostFocus
        Call FeldzuweisungSpeichern()
    End Sub
    Private Sub ChkHTML_LostFocus(sender As Object, e As EventArgs) Handles chkHTML.LostFocus
        Call FeldzuweisungSpeichern()
    End Sub
    Private Sub ChkFeldNoUpdate_LostFocus(sender As Object, e As EventArgs) Handles chkFeldNoUpdate.LostFocus
        Call FeldzuweisungSpeichern()
    End Sub
    Private Sub ChkHTML_Schriftart_LostFocus(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.LostFocus
        Call FeldzuweisungSpeichern()
    End Sub
    ''' <summary>
    ''' Shows lookup values from the shop's MySQL database for fields that hold ids or keys: active
    ''' countries and states, customer groups, payment means, and shops for language and subshop.
    ''' Below SWVersionInteger 5100 language uses a different table, and other field names return at
    ''' once. The window opens only if the result table has rows; it sits at the main window's left
    ''' edge, 100 pixels below its top, titled with the queried table.
    ''' </summary>
    Private Sub CmdRelations_Click(sender As Object, e As EventArgs) Handles cmdRelations.Click
        Dim strSQL As String
        Dim strDBName As String
        Dim ds As Integer

        Select Case lblFeldname.Text.ToUpper
            Case "COUNTRYID", "COUNTRY_ID"
                strSQL = "Select id,countryname,countryiso,countryen from s_core_countries where active=1;"         'VERSION:5100  'VERSION:5400
                strDBName = "s_core_countries"

            Case "CUSTOMERGROUP"
                strSQL = "Select groupkey,description from s_core_customergroups;"  'VERSION:5100
                strDBName = "s_core_customergroups"

            Case "LANGUAGE"
                If SWVersionInteger >= 5100 Then
                    strSQL = "Select id,s_core_shops.name from s_core_shops;"                                           'VERSION:51450
                    strDBName = "s_core_shops"
                Else
                    strSQL = "Select id,s_core_multilanguage.name from s_core_multilanguage;"  'VERSION:5100
                    strDBName = "s_core_multilanguage"
                End If

            Case "PAYMENTID", "PAYMENTPRESET"
                strSQL = "Select id,description,active from s_core_paymentmeans;"  'VERSION:5100
                strDBName = "s_core_paymentmeans"

            Case "STATEID", "STATE_ID"
                strSQL = "Select id,s_core_countries_states.name from s_core_countries_states where active=1;"  'VERSION:5200
                strDBName = "s_core_countries_states"

            Case "SUBSHOPID"
                strSQL = "Select id,s_core_shops.name from s_core_shops;"  'VERSION:5170
                strDBName = "s_core_shops"

            Case Else
                Exit Sub

        End Select
        ' An open window is closed first, so it does not keep showing another field's values.
        If My.Forms.FrmRelationen.Visible Then
            My.Forms.FrmRelationen.Close()
        End If

        Call MySQLFillDataset("Relationen", 350, "", strSQL, "")
        Try
            ' A missing result table counts as zero rows.
            ds = MySQLDataset.Tables("Relationen").Rows.Count
        Catch ex As Exception
            ds = 0
        End Try

        If ds = 0 Then
            MessageBox.Show("Kann keine Einträge finden.")
        Else
            My.Forms.FrmRelationen.Show()
            Try
                My.Forms.FrmRelationen.Left = My.Forms.FrmHauptForm.Left
                My.Forms.FrmRelationen.Top = My.Forms.FrmHauptForm.Top + 100
                If strDBName.Length > 0 Then
                    My.Forms.FrmRelationen.Text = strDBName
                End If

            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' One-shot: the timer is stopped before the reload, so it fires once per pause in typing.
    ''' </summary>
    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        Timer_VorschauDemoNr.Stop()
        Call ComboBPVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>
    ''' Loads the demo address chosen in the combo and publishes its data as List &amp; Label
    ''' variables for the preview. These are the address, its turnover for the current and two
    ''' previous years, its default billing address and that address's default contact. Below
    ''' SWVersionInteger 5200 the default shipping address and its contact are added as well. Each
    ''' set is flagged not-to-update when its record is missing.
    ''' </summary>
    Sub ComboBPVorschauDemoNr_Textchange()
        'Alle Ummsatzfelder prüfen, ob es für das entsprechende Jahr einen Eintrag gibt.
        'Wenn nein, dann NICHT aktualisieren einstellen.

        Dim adrnr As String = ""
        Dim strBPGeladeneANR As Integer = 0
        Dim FeldNichtAktualisieren As Boolean


        ' Only the part before " - " is used, so "10015 - MUSTER" becomes "10015"; a typed number
        ' without the separator is just trimmed.
        adrnr = ComboBPVorschauDemoAdrNr.Text
        If InStr(adrnr, " - ") > 0 Then
            adrnr = Strings.Left(adrnr, InStr(adrnr, " - ") - 1).Trim
        End If
        adrnr = Trim(adrnr)     '26.03.2021 - ein Abschneibefehler

        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()
        ' Looks the number up on the Nr index; GotoKey fails for numbers that do not exist.
        BPAdressen.Indices.Item("Nr").Select()
        BPAdressen.SetKey()
        BPAdressen_AdrNr.AsString = adrnr
        ' On failure the preview, combo and cmdLL_FX are put into the invalid state; nothing
        ' loaded for the previous address is cleared here.
        If Not BPAdressen.GotoKey Then
            lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
            Protokoll.WriteErrorEntry("DemoAdresse: *" & adrnr & "* kann nicht gefunden werden.")

            ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink

            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If

        lblVorschau.Text = ""
        Protokoll.WriteEntry("------------ Demo AdrNr: " & adrnr & " ------------", 999)

        ' The False and True calls of Formular_Felddarstellung bracket all the variable loading
        ' below, so the True call must stay after the last load.
        Call Formular_Felddarstellung(False)


        Call LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)

        ' Each of the three passes scans all turnover rows for one year: the current year, the one
        ' before, and the one before that. If the rows hold only last year, ADRESSEN_UMS is loaded
        ' with the not-update flag True and ADRESSEN_UMSVJ with False.
        FeldNichtAktualisieren = True
        BPAdressen_Ums.First()
        Do Until BPAdressen_Ums.Eof
            If IntegerNotDBNull(BPAdressen_Ums.Fields("Jahr").Value, 0) = Now.Year Then
                FeldNichtAktualisieren = False
                Exit Do
            End If
            BPAdressen_Ums.Next()
        Loop
        LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMS", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)

        FeldNichtAktualisieren = True
        BPAdressen_Ums.First()
        Do Until BPAdressen_Ums.Eof
            If IntegerNotDBNull(BPAdressen_Ums.Fields("Jahr").Value, 0) = Now.Year - 1 Then
                FeldNichtAktualisieren = False
                Exit Do
            End If
            BPAdressen_Ums.Next()
        Loop
        LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMSVJ", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)

        FeldNichtAktualisieren = True
        BPAdressen_Ums.First()
        Do Until BPAdressen_Ums.Eof
            If IntegerNotDBNull(BPAdressen_Ums.Fields("Jahr").Value, 0) = Now.Year - 2 Then
                FeldNichtAktualisieren = False
                Exit Do
            End If
            BPAdressen_Ums.Next()
        Loop
        LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMSVJ2", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)


        FeldNichtAktualisieren = False
        strBPGeladeneANR = 0
        If BPAnschriften.IsRanged Then BPAnschriften.CancelRange()
        BPAnschriften.Indices.Item("AdrNrAnsNr").Select()
        BPAnschriften.SetKey()
        BPAnschriften_AdrNr.AsString = adrnr
        ' KeyFieldCount 1 makes GotoKey match on the address number alone, so the loop walks that
        ' address's billing addresses until one has StdReKZ set, and its number is kept for the
        ' contact lookup. If none is flagged, the number stays 0 and the set is flagged
        ' not-to-update.
        BPAnschriften.KeyFieldCount = 1
        If BPAnschriften.GotoKey Then
            Do While BPAnschriften.Eof = False And BPAnschriften_AdrNr.Text = adrnr
                If BooleanNotDBnull(BPAnschriften.Fields("StdReKZ").Value, False) Then
                    FeldNichtAktualisieren = False
                    strBPGeladeneANR = IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0)
                    Exit Do
                Else
                    FeldNichtAktualisieren = True
                End If
                BPAnschriften.Next()
            Loop
        Else
            FeldNichtAktualisieren = True
            Protokoll.WriteErrorEntry("Zu dieser Adressnummer wurde keine Standard Rechnungsanschrift gefunden - die erste Anschrift wird verwendet.")
        End If


        If SWVersionInteger < 5200 Then
            Call LL_GetVariables_From_BP("ANSCHRIFTEN", "ADRESSEN_RE_ANSCHRIFT", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)
        Else
            Call LL_GetVariables_From_BP("ANSCHRIFTEN", "ADRESSEN_ANSCHRIFT", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)         'VERSION:5200
        End If

        FeldNichtAktualisieren = False
        If BPAnsprechpartner.IsRanged Then BPAnsprechpartner.CancelRange()
        BPAnsprechpartner.Indices.Item("AdrNrAnsNrAspNr").Select()
        BPAnsprechpartner.SetKey()
        BPAnsprechpartner_AdrNr.AsString = adrnr
        BPAnsprechpartner_AnsNr.AsInteger = strBPGeladeneANR
        ' With two key fields, contacts are searched within the address number and the billing
        ' address number found above, stopping at the first one with StdKZ set.
        BPAnsprechpartner.KeyFieldCount = 2
        If BPAnsprechpartner.GotoKey Then
            Do While BPAnsprechpartner.Eof = False And BPAnsprechpartner_AdrNr.AsString = adrnr And BPAnsprechpartner_AnsNr.AsInteger = strBPGeladeneANR

                If BooleanNotDBnull(BPAnsprechpartner.Fields("StdKZ").Value, False) Then
                    FeldNichtAktualisieren = False
                    Dim strBPGeladeneAsp As Integer
                    strBPGeladeneAsp = IntegerNotDBNull(BPAnsprechpartner_AspNr.Value, 0)
                    Exit Do
                Else
                    FeldNichtAktualisieren = True
                End If
                BPAnsprechpartner.Next()
            Loop
        Else
            FeldNichtAktualisieren = True
            Protokoll.WriteErrorEntry("Zu dieser Rechnungsanschrift wurde kein Standard Ansprechpartner gefunden - der erste Ansprechpartner wird verwendet.")
        End If

        ' The variable prefix depends on SWVersionInteger: below 5200 billing data is published as
        ' ADRESSEN_RE_..., and from 5200 as ADRESSEN_ANSCHRIFT..., the name the ASP rule in
        ' Feldzuweisung_Textchange checks.
        If SWVersionInteger < 5200 Then
            Call LL_GetVariables_From_BP("ANSPRECHPARTNER", "ADRESSEN_RE_ANSCHRIFT_ASP", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)
        Else
            Call LL_GetVariables_From_BP("ANSPRECHPARTNER", "ADRESSEN_ANSCHRIFT_ASP", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)         'VERSION:5200
        End If


        'Shopware 5.1 größer: Lieferadresse anlegen. # VERSION:5100
        If SWVersionInteger < 5200 Then
            ' Below 5200 the same two lookups run again for the shipping side, using StdLiKZ, and
            ' publish ADRESSEN_LI_... variables.
            FeldNichtAktualisieren = False
            strBPGeladeneANR = 0
            If BPAnschriften.IsRanged Then BPAnschriften.CancelRange()
            BPAnschriften.Indices.Item("AdrNrAnsNr").Select()
            BPAnschriften.SetKey()
            BPAnschriften_AdrNr.AsString = adrnr
            BPAnschriften.KeyFieldCount = 1
            If BPAnschriften.GotoKey Then
                Do While BPAnschriften.Eof = False And BPAnschriften_AdrNr.Text = adrnr
                    If BooleanNotDBnull(BPAnschriften.Fields("StdLiKZ").Value, False) Then
                        FeldNichtAktualisieren = False
                        strBPGeladeneANR = IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0)
                        Exit Do
                    Else
                        FeldNichtAktualisieren = True
                    End If
                    BPAnschriften.Next()
                Loop
            Else
                FeldNichtAktualisieren = True
                Protokoll.WriteErrorEntry("Zu dieser Adressnummer wurde keine Standard Lieferanschrift gefunden - die erste Anschrift wird verwendet.")
            End If

            Call LL_GetVariables_From_BP("ANSCHRIFTEN", "ADRESSEN_LI_ANSCHRIFT", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)

            FeldNichtAktualisieren = False
            If BPAnsprechpartner.IsRanged Then BPAnsprechpartner.CancelRange()
            BPAnsprechpartner.Indices.Item("AdrNrAnsNrAspNr").Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner_AdrNr.AsString = adrnr
            BPAnsprechpartner_AnsNr.AsInteger = strBPGeladeneANR
            BPAnsprechpartner.KeyFieldCount = 2
            If BPAnsprechpartner.GotoKey Then
                Do While BPAnsprechpartner.Eof = False And BPAnsprechpartner_AdrNr.AsString = adrnr And BPAnsprechpartner_AnsNr.AsInteger = strBPGeladeneANR

                    If BooleanNotDBnull(BPAnsprechpartner.Fields("StdKZ").Value, False) Then
                        FeldNichtAktualisieren = False
                        Dim strBPGeladeneAsp As Integer
                        strBPGeladeneAsp = IntegerNotDBNull(BPAnsprechpartner_AspNr.Value, 0)
                        Exit Do
                    Else
                        FeldNichtAktualisieren = True
                    End If
                    BPAnsprechpartner.Next()
                Loop
            Else
                FeldNichtAktualisieren = True
                Protokoll.WriteErrorEntry("Zu dieser Lieferanschrift wurde kein Standard Ansprechpartner gefunden - der erste Ansprechpartner wird verwendet.")
            End If
            Call LL_GetVariables_From_BP("ANSPRECHPARTNER", "ADRESSEN_LI_ANSCHRIFT_ASP", False, Nothing, FeldNichtAktualisieren, SCSWFlexLizenz.ModulGeschwindigkeit)
        End If

        Call Formular_Felddarstellung(True)

        ' Green marks the demo address as valid for the first check in Feldzuweisung_Textchange.
        ComboBPVorschauDemoAdrNr.BackColor = Color.LightGreen

        cmdLL_FX.Enabled = True                         'SPEED - 19.11.2022 - erst hier - nach dem Setzen des Wertes den Lupenaufruf ermöglichen.
        Call Feldzuweisung_Textchange()

    End Sub
    ''' <summary>
    ''' After confirmation, generates an assignment expression from live data for country and
    ''' customer group fields; other fields return at once. Countries get one if() per country with
    ''' an ISO code the shop knows, ending in a fallback id. Customer groups get nested IF()s over
    ''' the price group number. The result replaces txtFeldzuweisung, and that text change
    ''' recomputes the preview.
    ''' </summary>
    Private Sub CmdMagic_Click(sender As Object, e As EventArgs) Handles cmdMagic.Click
        Dim strSQL As String
        Dim lngSQLresult As Long
        Dim Standardresult As String = ""
        Dim Zuweisungsstring As String = ""
        Dim ControlString As String = ""
        Dim intIndex As Integer = 0
        Dim ConditionString As String = ""
        Dim i As Integer


        Select Case lblFeldname.Text.ToUpper
            Case "COUNTRYID", "COUNTRY_ID"
                Meldung = "Soll die Länderliste automatisch aus büro+ aktualisiert werden?"
            Case "CUSTOMERGROUP"
                Meldung = "Sollen die Kundengruppen automatisch vergeben werden? Anpassungen sind dann manuell möglich."
            Case Else
                Exit Sub
        End Select

        If MessageBox.Show(Meldung, "Automatisch setzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        Select Case lblFeldname.Text.ToUpper
            Case "COUNTRYID", "COUNTRY_ID"
                '###############################################################################################################################################
                Try

                    BPGlobalData_Lae.First()
                    Do Until BPGlobalData_Lae.Eof
                        ' Countries without an ISO code are skipped; the code is escaped before it
                        ' goes into the query.
                        If Not StringNOTDBNull(BPGlobalData_Lae.Fields.Item("LandISOKennz").Text, "").Length > 0 Then
                        Else
                            strSQL = "Select id from s_core_countries where countryiso='" & MySqlHelper.EscapeString(BPGlobalData_Lae.Fields.Item("LandISOKennz").Text) & "';"
                            lngSQLresult = MySQLGetIDVALUE(strSQL)

                            ' Only countries the shop knows (id above 0) add a branch and an
                            ' opening bracket, counted in intIndex.
                            If lngSQLresult > 0 Then
                                intIndex = intIndex + 1
                                If SWVersionInteger < 5200 Then
                                    Zuweisungsstring = Zuweisungsstring & "if(ADRESSEN_RE_ANSCHRIFT.Land=" & BPGlobalData_Lae.Fields.Item("LandNr").Text & "," & lngSQLresult.ToString & "," & vbCrLf
                                Else
                                    Zuweisungsstring = Zuweisungsstring & "if(ADRESSEN_ANSCHRIFT.Land=" & BPGlobalData_Lae.Fields.Item("LandNr").Text & "," & lngSQLresult.ToString & "," & vbCrLf        'VERSION:5400
                                End If
                            End If
                        End If
                        BPGlobalData_Lae.Next()
                    Loop

                    ' The fallback for unmatched countries is the shop id for ISO code DE, or the
                    ' literal 2 when that lookup finds none. Then intIndex closing brackets
                    ' follow: matches LandNr 4 to id 7 and LandNr 9 to id 12 with fallback F give
                    ' if(…Land=4,7, if(…Land=9,12, F)).
                    strSQL = "Select id from s_core_countries where countryiso='DE';"          'Standardwert VERSION:5400
                    lngSQLresult = MySQLGetIDVALUE(strSQL)
                    If lngSQLresult > 0 Then
                        Zuweisungsstring = Zuweisungsstring & lngSQLresult.ToString & vbCrLf    'Standardwert VERSION:5400
                    Else
                        Zuweisungsstring = Zuweisungsstring & "2" & vbCrLf    'Standardwert VERSION:5400      
                    End If
                    For i = 1 To intIndex
                        Zuweisungsstring = Zuweisungsstring & ")"
                    Next

                Catch ex As Exception
                    ' Any error discards the partial expression; the length checks below then
                    ' leave the assignment box unchanged.
                    Zuweisungsstring = ""
                End Try

                ' Below 5200 only the billing and shipping tables get the expression, the shipping
                ' one with ADRESSEN_LI_ANSCHRIFT in place of ADRESSEN_RE_ANSCHRIFT; rows of other
                ' tables are left as they are.
                If SWVersionInteger < 5200 Then
                    If lblZielTabelle.Text = "s_user_billingaddress" Then
                        If Zuweisungsstring.Length > 0 Then txtFeldzuweisung.Text = Zuweisungsstring
                    ElseIf lblZielTabelle.Text = "s_user_shippingaddress" Then
                        If Zuweisungsstring.Length > 0 Then
                            Zuweisungsstring = Replacestr(Zuweisungsstring, "ADRESSEN_RE_ANSCHRIFT", "ADRESSEN_LI_ANSCHRIFT")
                            txtFeldzuweisung.Text = Zuweisungsstring
                        End If
                    End If
                Else
                    If Zuweisungsstring.Length > 0 Then txtFeldzuweisung.Text = Zuweisungsstring
                End If


            Case "CUSTOMERGROUP"        '2 - normal
                'Zuweisung baut sich so auf:      
                '                       if(ADRESSEN.ArtPrGrp=1,'normal', 
                '                       if(ADRESSEN.ArtPrGrp=2,'vorkasse',
                '                       if(ADRESSEN.ArtPrGrp=3,'DISTRIBUTORS',
                'Standardvorbelegung ist 'normal' - mit der ersten zu vergleichenden Kundengruppe starten, danach die Klammern schließen für den Standardwert.
                'Shopware 5.0:
                '       s_core_customergroups id:1 tax:1 taxinput:1 mode:0 key:EK description:Shopkunden. - default customer
                '       s_core_customergroups id:2 tax:1 taxinput:1 mode:0 key:H description:Händler
                '       s_core_customergroups id:3 tax:1 taxinput:1 mode:0 key:EU description:EU Ausland mit VAT ID  
                '       s_core_customergroups id:4 tax:0 taxinput:0 mode:0 key:BI description:Händler - inputnettoprices shops deactivated - these settings are hidden in all shops.

                '5.1
                '       s_core_customergroups id:1 groupkey:EK description:Endkunden groupname defaultdiscount:0 mode:0
                '       s_core_customergroups id:2 groupkey:H description:Händler groupname defaultdiscount:0 mode:0
                '5.2
                '       s_core_customergroups id:1 groupkey:EK description:Endkunden groupname defaultdiscount:0 mode:0


                '################################################################### speziell für 5.2
                strSQL = "Select ID,groupkey from s_core_customergroups order by id;"             'VERSION:5100
                Call MySQLFillDataset("scorecustomergroups", 360, "", strSQL, "")

                ' With no groups nothing is written; with one group, its key alone, quoted,
                ' becomes the assignment.
                If Not IsNothing(MySQLDataset.Tables("scorecustomergroups")) Then
                    If MySQLDataset.Tables("scorecustomergroups").Rows.Count = 0 Then

                    ElseIf MySQLDataset.Tables("scorecustomergroups").Rows.Count = 1 Then
                        Zuweisungsstring = "'" & CStr(MySQLDataset.Tables("scorecustomergroups").Rows(0).Item("groupkey")) & "'"
                        txtFeldzuweisung.Text = Zuweisungsstring
                    Else
                        ' The first group by id is the fallback, and each further group gets the
                        ' price group number equal to its position, starting at 1. Groups EK, H
                        ' and X give IF(…ArtPrGrp=1,'H', IF(…ArtPrGrp=2,'X', 'EK')); the closing
                        ' loop from 2 to intIndex (3) adds the two needed brackets.
                        Zuweisungsstring = ""
                        For Each drgroups As DataRow In MySQLDataset.Tables("scorecustomergroups").Rows

                            If intIndex = 0 Then
                                Standardresult = CStr(drgroups.Item("groupkey"))
                            Else
                                Zuweisungsstring = Zuweisungsstring & "IF(Adressen.ArtPrGrp=" & intIndex.ToString & ",'" & CStr(drgroups.Item("groupkey")) & "'," & vbCrLf
                            End If
                            intIndex = intIndex + 1
                        Next
                        Zuweisungsstring = Zuweisungsstring & "'" & Standardresult & "'" & vbCrLf          'Standardwert - Der erste Wert in der Datenbank - wenn nichts zutreffender erscheint.
                        Try
                            For i = 2 To intIndex
                                Zuweisungsstring = Zuweisungsstring & ")"
                            Next
                        Catch ex As Exception

                        End Try
                        txtFeldzuweisung.Text = Zuweisungsstring
                    End If

                End If
                '################################################################### speziell für 5.2

        End Select
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' lblFeldname changes with each loaded row, so this matches the relation buttons to the field
    ''' and refreshes the difference colouring, except during the bulk check.
    ''' </summary>
    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        Call CMDRelationCheck()

        If Not LupenFeldercheck Then
            Call Lightgrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), False)
        End If
    End Sub
    ''' <summary>
    ''' Shows cmdRelations for the same field names CmdRelations_Click handles, and cmdMagic only
    ''' for the two names CmdMagic_Click handles, so these lists must stay in step. For any other
    ''' field both buttons disappear and an open relations window is hidden.
    ''' </summary>
    Sub CMDRelationCheck()
        cmdMagic.Visible = False

        Select Case lblFeldname.Text.ToUpper
            Case "COUNTRYID", "COUNTRY_ID"
                cmdRelations.Text = "mögliche Shopware Länder-ID's"            '5400
                cmdRelations.Visible = True
                cmdMagic.Visible = True
                Exit Sub
            Case "CUSTOMERGROUP"
                cmdRelations.Text = "mögliche Shopware Kundengruppen"           '5100
                cmdRelations.Visible = True
                cmdMagic.Visible = True
                Exit Sub
            Case "LANGUAGE"
                cmdRelations.Text = "mögliche Shopware Sprachen"                'VERSION:51450
                cmdRelations.Visible = True
                Exit Sub
            Case "PAYMENTID", "PAYMENTPRESET"
                cmdRelations.Text = "mögliche Shopware Zahlarten"               '5100
                cmdRelations.Visible = True
                Exit Sub
            Case "STATEID", "STATE_ID"
                cmdRelations.Text = "mögliche Bundesländer"                     '5200
                cmdRelations.Visible = True
                Exit Sub
            Case "SUBSHOPID"
                cmdRelations.Text = "mögliche Subshops"
                cmdRelations.Visible = True
                Exit Sub
        End Select

        cmdRelations.Visible = False
        If My.Forms.FrmRelationen.Visible Then My.Forms.FrmRelationen.Hide()
    End Sub

    ''' <summary>
    ''' Escape closes the default-value panel, but only while its text box is visible.
    ''' </summary>
    Private Sub FrmEinstSyncAdresseUpload_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible Then
            Formular_cmdVorgabeClose_Click(Me, Nothing)
        End If
    End Sub

End Class
