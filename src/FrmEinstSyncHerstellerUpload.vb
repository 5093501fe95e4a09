' Edits the upload field assignments for the target table s_articles_supplier and previews each
' assignment's expression against a demo address. Each grid row is a Feldzuweisungen record.
' Selecting a row by click, RowSelected, mouse wheel or the check-all loop goes through
' DGVTabellenfelderClick, which first writes the previously shown field back with
' FeldzuweisungSpeichern and then loads the new row into the edit controls. Text and checkbox
' changes re-run Feldzuweisung_Textchange, which stores the expression's used identifiers,
' evaluates the expression and colours the preview. The demo address is resolved by
' ComboBPVorschauDemoNr_Textchange, behind a one-second timer, and its pink or green combo colour
' tells the preview whether address data is available.
Imports FirebirdSql.Data.FirebirdClient
Public Class FrmEinstSyncHerstellerUpload

    ''' <summary>
    ''' Maps upper-case column names such as "ID" or "FELDZUWEISUNG" to grid column indexes. It is
    ''' rebuilt by DGVFuellen, and every cell lookup in this form depends on it being filled first.
    ''' </summary>
    Dim HashSpaltenindex As New System.Collections.Hashtable
    ''' <summary>
    ''' True only while CmdCheckAllForErrors walks all rows. It suppresses the per-row save and the
    ''' Formular_CheckGesperrt call in DGVTabellenfelderClick, as well as the difference colouring
    ''' in LblFeldname_TextChanged.
    ''' </summary>
    Dim LupenFeldercheck As Boolean = False
    ''' <summary>
    ''' When False, Shown hides both HTML checkboxes by shrinking them to zero size. It starts True.
    ''' </summary>
    Dim HTML_Uebertragen_Anzeigen As Boolean = True

    ''' <summary>
    ''' Persists the grid column layout and the demo address text as application parameters. It then
    ''' saves the currently shown assignment, so edits not yet written by a row change or a
    ''' LostFocus are kept.
    ''' </summary>
    Private Sub FrmEinstSyncHerstellerUpload_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        LupenFeldercheck = False
        Dim Layoutstring As String

        'Layout des DGV speichern
        Layoutstring = LightGrid_SaveColumnLayoutOrder(DGVFelder)
        ' Shown reads this same key back and applies it after the grid has been filled.
        FBSetProgrammParameter("LAYOUT_HERSTELLER_UPLOAD", FBProgramParameterType.STRING, Layoutstring, "APPPARAMETER", Nothing)
        'Vorschau BP-Standard-Demoadresse:
        FBSetProgrammParameter("BPVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, ComboBPVorschauDemoAdrNr.Text, "APPPARAMETER", Nothing)

        FeldzuweisungSpeichern()

    End Sub

    ''' <summary>
    ''' Lists at most ten addresses from the start of BPAdressen, each as "AdrNr - Suchbeg".
    ''' ComboBPVorschauDemoNr_Textchange later cuts this text at " - " to get the number back.
    ''' </summary>
    Private Sub FrmEinstSyncHerstellerUpload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim iCountDemoAdressen As Integer = 0

        Protokoll.WriteEntry("Modul: Einstellungen->Artikel Herstellerupload wurde aufgerufen", 999)

        'Combo BP Vorschau Demoadressen füllen
        ComboBPVorschauDemoAdrNr.Items.Clear()
        ' A range left active would restrict which records First and Next visit, so it is
        ' cancelled before stepping.
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()

        BPAdressen.First()
        ' Stops at Eof or after ten entries. For example, a table with 3 addresses yields 3 items
        ' and one with 50 yields 10.
        Do While Not BPAdressen.Eof And iCountDemoAdressen < 10
            Dim sText As String
            sText = StringNOTDBNull(BPAdressen_AdrNr.Text, "") & " - " & StringNOTDBNull(BPAdressen_Suchbeg.Text, "")
            ComboBPVorschauDemoAdrNr.Items.Add(sText)
            iCountDemoAdressen = iCountDemoAdressen + 1
            BPAdressen.Next()
        Loop


    End Sub


    Private Sub FrmEinstSyncHerstellerUpload_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim VorschauDemoAdrNr As String = ""
        Dim Layoutstring As String = ""

        ' The layout is read now but applied only after DGVFuellen has bound the data source,
        ' because column order cannot be restored on an empty grid.
        Layoutstring = FBGetProgrammParameter("LAYOUT_HERSTELLER_UPLOAD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)

        'UI aufbauen
        GetAlleFormularControls(Me)

        'Color event LostFocus xyz ist immer wieder - auch nach Mauswheel Aktion aktiv - es gibt dann aber keinen Aufruf der Subs.
        LupenFeldercheck = False
        Formular_DontShowIDEInformation(Me)


        'Feldzuweisungen in die Tabelle laden:

        If BPAdressen.IsRanged Then BPAdressen.CancelRange()

        BPAdressen.First()
        ' This is only a warning. The form continues with an empty combo, and selecting index 0
        ' below then throws, which the empty Catch ignores.
        If BPAdressen.RecordCount = 0 Then
            Try
                If BPAdressen.RecordCount = 0 Then MessageBox.Show("Bitte legen Sie im büro+ eine Adresse an - nur so können Sie die Funktionsweise richtig erkennen.")
            Catch ex As Exception

            End Try

        End If
        ' Detached so that setting the text below does not start the debounce timer. The lookup is
        ' run once directly after the handler is attached again.
        RemoveHandler ComboBPVorschauDemoAdrNr.TextChanged, AddressOf ComboBPVorschauDemoAdrNr_TextChanged
        'Letzte Demo BP-Adresse auslesen

        VorschauDemoAdrNr = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOADRNR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim

        ' With no stored value, the first combo entry is selected. Selecting it also raises
        ' SelectedIndexChanged, which runs Feldzuweisung_Textchange before any row is loaded.
        Try
            If VorschauDemoAdrNr <> "" Then
                ComboBPVorschauDemoAdrNr.Text = VorschauDemoAdrNr
            Else
                ComboBPVorschauDemoAdrNr.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try


        ' DGVFuellen must run before the layout load and the colouring, both of which use the
        ' bound columns and HashSpaltenindex.
        DGVFuellen()
        LightGrid_LoadColumnLayoutOrder(DGVFelder, Layoutstring)


        'Gibt es gesperrte Zeilen - dann speziell einfärben
        Formular_CheckGesperrt()
        'Zeilen einfärben,die anders als der Vorgabetext sind.
        LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), True)

        ' Changing this button's caption triggers its Click, so picking a caption such as "2
        ' ZEILEN" immediately offers to load the matching default layout.
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged

        If HTML_Uebertragen_Anzeigen = False Then
            'Beim Hersteller ist kein HTML-Versand möglich
            chkHTML.Size = New System.Drawing.Size(0, 0)
            chkHTML_Schriftart.Size = New System.Drawing.Size(0, 0)
        End If

        ' The handler is attached only after the stored text is in place. The direct call then
        ' performs the address lookup once and ends by refreshing the preview.
        AddHandler ComboBPVorschauDemoAdrNr.TextChanged, AddressOf ComboBPVorschauDemoAdrNr_TextChanged
        ComboBPVorschauDemoNr_Textchange()

        'Spalte anzeigen
        If Formular_DGVShowFirstRow(HashSpaltenindex) = True Then Feldzuweisung_Textchange()


    End Sub


    ''' <summary>
    ''' Attaches the accept and close handlers for the default-text panel, then lets
    ''' Formular_VorgabeClick show the panel.
    ''' </summary>
    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click

        'Vorgabetext einblenden und verwalten:
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click

        Formular_VorgabeClick(Me)

    End Sub

    ''' <summary>
    ''' Loads the visible upload assignments for s_articles_supplier, sorted by field name, into the
    ''' dataset table FELDZUWEISUNGEN_SARTICLESSUPPLIER and binds the grid to that table. Rows.Find
    ''' in FeldzuweisungSpeichern needs this table to have a primary key, since
    ''' DataRowCollection.Find throws without one.
    ''' </summary>
    Public Sub DGVFuellen()
        HashSpaltenindex.Clear()
        Dim SQL As String
        SQL = "Select * from Feldzuweisungen where "
        SQL = SQL & "(Zieltabelle='s_articles_supplier' ) AND "
        SQL = SQL & " UPORDOWN='UP'  and invisible=0 order by feldname;"

        FBFillDataset("FELDZUWEISUNGEN_SARTICLESSUPPLIER", 91, "", SQL, "", Nothing, Nothing)


        ' The column index map is rebuilt from the freshly filled table, so indexes stay correct
        ' after CmdFeldListeAktualisieren reloads the grid.
        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN_SARTICLESSUPPLIER")


    End Sub
    Private Sub DGVFelder_CellClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        ' Clicks on a negative row index, such as a header, load nothing.
        If e.Cell.Row.Index < 0 Then Exit Sub

        DGVTabellenfelderClick(e)

    End Sub
    ''' <summary>
    ''' A locked field only shows a message. Otherwise the click is forwarded to the formula editor
    ''' button.
    ''' </summary>
    Private Sub DGVFelder_CellDoubleClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        'Doppelklick öffnet das Ziel-Formular

        If chkGesperrt.Checked Then
            MessageBox.Show("Gesperrt!")
        Else
            cmdLL_FX.PerformClick()
        End If

    End Sub

    Private Sub DGVFelder_RowSelected(sender As Object, e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Try
            ' Turns a row selection, for example from the keyboard, into a synthetic cell click so
            ' the row loads the same way as with the mouse. Any exception raised while loading is
            ' ignored.
            DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell))
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Copies one grid row into the edit controls. The four handlers are detached while the
    ''' controls are set, so focus loss cannot save a half-loaded row and setting chkHTML does not
    ''' re-run the preview. chkHTML_Schriftart keeps its CheckedChanged handler.
    ''' </summary>
    Public Sub DGVTabellenfelderClick(ByVal Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)

        Dim FVName() = New String(2) {}
        Dim Meldung As String = ""
        Dim Feldlaenge As Integer = 0

        'Die alten Daten werden gesichert und zurückgeschrieben:
        If LupenFeldercheck = False Then
            ' An empty lblID, or the literal "ID", means no row has been loaded yet, so there is
            ' nothing to save. During the check-all loop the save was already done once before the
            ' loop.
            If lblID.Text <> "" And lblID.Text <> "ID" Then FeldzuweisungSpeichern()
        End If


        'Stop EventHandler:
        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' Feldzuweisung_Ist_Pflichtfeld is shared state and is read again in
        ' Feldzuweisung_Textchange.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("PFLICHT")).Text, False)
        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("POSSIBLEVALUES")).Text, "")
        lblFeldname.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDNAME")).Text, "")
        ' lblID is set before txtFeldzuweisung, so the preview triggered by the text change runs
        ' against the new row's ID.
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
        ' If the new row's assignment equals the current text, setting it would not change the
        ' text and would trigger nothing. In that case the preview is refreshed explicitly here;
        ' otherwise the assignment on the next line triggers it through
        ' TxtFeldzuweisung_TextChanged.
        If txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "") Then Feldzuweisung_Textchange()
        txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDZUWEISUNG")).Text, "")

        Feldlaenge = IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(HashSpaltenindex("FELDLAENGE")).Text, 0)

        ' Example: field "name", type "VARCHAR", length 255 and description "Name" give "name -
        ' VARCHAR(255) : Name". A length of 0 leaves out the bracket.
        Meldung = lblFeldname.Text & " - " & lblFeldTyp.Text
        If Feldlaenge > 0 Then Meldung = Meldung & "(" & Feldlaenge.ToString & ")"
        Meldung = Meldung & " : " & lblFeldbeschreibung.Text

        If chkGesperrt.Checked Then Meldung = Meldung & " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"

        ' Only empty assignments are judged here. A non-empty one keeps the preview already
        ' computed by Feldzuweisung_Textchange.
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


        DGVFelder.StatusRowText = Meldung
        DGVFelder.HeaderText = Meldung
        If LupenFeldercheck = False Then
            Formular_CheckGesperrt()
        End If

        'Start EventHandler:
        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' Drop is re-enabled after every row load.
        txtFeldzuweisung.AllowDrop = True

    End Sub

    ''' <summary>
    ''' Writes the edit controls back to the Feldzuweisungen record whose ID is in lblID. It then
    ''' mirrors the same values into the bound dataset row, so the grid shows them without
    ''' reloading. Booleans are stored as their ToString text, "True" or "False". A failed update is
    ''' logged and shown, and the dataset row stays unchanged.
    ''' </summary>
    Public Sub FeldzuweisungSpeichern()

        'Ein DGV wird leidet mit der normalen Datensatzlage synchronisiert - deswegen muss der aktuelle Datensatz hier zurückgeschrieben werden.
        'Das löst das Problem - verursacht aber Client update calls:
        Dim sql As String
        Dim cmd As FbCommand

        'Ohne ausgewähltes Feld gibt es nichts zu speichern
        If lblID.Text = "" Or lblID.Text = "ID" Then Exit Sub

        sql = "Update Feldzuweisungen set "
        sql = sql & " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
        sql = sql & " where id=@id;"

        cmd = New FbCommand(sql)
        cmd.Parameters.AddWithValue("@Feldzuweisung", txtFeldzuweisung.Text)
        cmd.Parameters.AddWithValue("@FeldNoUpdate", chkFeldNoUpdate.Checked.ToString)
        cmd.Parameters.AddWithValue("@HTML", chkHTML.Checked.ToString)
        cmd.Parameters.AddWithValue("@HTML_SCHRIFTART", chkHTML_Schriftart.Checked.ToString)
        cmd.Parameters.AddWithValue("@INAKTIV", chkinaktiv.Checked.ToString)
        ' lblID must hold a numeric ID here. The guard above excludes only "" and "ID"; any other
        ' non-numeric text makes CInt throw.
        cmd.Parameters.AddWithValue("@ID", CInt(lblID.Text))


        If FBExecuteQueryWithParameter(cmd).Result = False Then
            cmd.Dispose()
            Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Dim Row As DataRow
        Try
            cmd.Dispose()
        Catch ex As Exception
        End Try
        ' If no dataset row has this ID, only the database is updated. CHANGETIME is set to local
        ' Now in the dataset copy only, because the UPDATE statement does not set it.
        Row = FBDataset.Tables("FELDZUWEISUNGEN_SARTICLESSUPPLIER").Rows.Find(CInt(lblID.Text))
        If Not IsNothing(Row) Then
            Row.BeginEdit()
            Row.Item("FELDZUWEISUNG") = txtFeldzuweisung.Text
            Row.Item("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString
            Row.Item("HTML") = chkHTML.Checked.ToString
            Row.Item("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString
            Row.Item("INAKTIV") = chkinaktiv.Checked.ToString
            Row.Item("CHANGETIME") = Now
            Row.EndEdit()
        End If

    End Sub

    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click

        Formular_LL_FX_Click(Me, "")

    End Sub
    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Recomputes the preview for the selected field. An unresolved demo address, or no selected
    ''' row, ends early with a pink message and the formula button disabled. Otherwise the used
    ''' identifiers are stored and the expression is evaluated. The result is checked against the
    ''' possible values and the required-field rule, and is finally converted to HTML when chkHTML
    ''' is set. Pink marks an error and green a valid preview.
    ''' </summary>
    Public Sub Feldzuweisung_Textchange()

        ' The combo colour is set by ComboBPVorschauDemoNr_Textchange: pink means the last address
        ' lookup failed, so there is no address data to evaluate against.
        If ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink Then
            lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If


        If lblID.Text = "" Or lblID.Text = "ID" Then
            lblVorschau.Text = "<KEIN ZIELFELD AUSGEWÄHLT>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If

        Meldung = "Daten für Adresse: " & ComboBPVorschauDemoAdrNr.Text & " werden eingelesen."
        Protokoll.WriteEntryProcedure(Meldung, 999)

        cmdLL_FX.Enabled = True
        txtFeldzuweisung.BackColor = Color.LightGreen
        lblVorschau.Style.BackColor = Color.White


        Dim experession As String
        Dim FieldName As String
        Dim Existiert As Boolean
        Dim cmdUsedIdentifiers As FbCommand
        Dim UpdateOk As Boolean

        experession = txtFeldzuweisung.Text
        FieldName = lblFeldname.Text

        'Zum Ermitteln des Rückgabefeldtyps:
        Try
            LL19.LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper)
        Catch ex As Exception
            Meldung = "Feldtyp kann nicht bestimmt werden: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
        End Try

        ' Formular_FX_LetztesZielFeld remembers the last target field, so LL_Define_Fields runs
        ' only when the selected field changes, not on every keystroke.
        If lblFeldname.Text <> Formular_FX_LetztesZielFeld Then
            Formular_FX_LetztesZielFeld = lblFeldname.Text
            'Vorher die Variablen mit den VorschauLabeln neu eintragen - falls sie gelöscht wurden.
            LL_Define_Fields(lblFeldname.Text, True)
        End If


        'Beim Formelpad kann ein Fehler auftreten - da LL19.LL.fields.count = 0 ist.
        If LL19.LL.Fields.Count > 0 Then
            ' Existiert is passed to EvaluateExpression below and is True only when LL19.LL has at
            ' least one field defined.
            Existiert = True
        Else
            Existiert = False
        End If


        ' An empty expression clears the stored UsedIdentifiers and hides the plausibility hint.
        ' No evaluation takes place.
        If experession = "" Then
            lblVorschau.Text = ""
            lblPlausibilitätsprüfung.Visible = False
            Try
                cmdUsedIdentifiers = New FbCommand("Update Feldzuweisungen set UsedIdentifiers='' where ID=@ID;")
                cmdUsedIdentifiers.Parameters.AddWithValue("@ID", CInt(lblID.Text))
                UpdateOk = FBExecuteQueryWithParameter(cmdUsedIdentifiers).Result
                cmdUsedIdentifiers.Dispose()
            Catch ex As Exception

            End Try

        Else
            Try
                cmdUsedIdentifiers = New FbCommand("Update Feldzuweisungen set UsedIdentifiers=@UsedIdentifiers where ID=@ID;")
                ' The identifier list is saved before evaluation, so it is stored even when
                ' EvaluateExpression then throws.
                cmdUsedIdentifiers.Parameters.AddWithValue("@UsedIdentifiers", LL19.LL_Get_UsedIdentifierslist(experession))
                cmdUsedIdentifiers.Parameters.AddWithValue("@ID", CInt(lblID.Text))
                UpdateOk = FBExecuteQueryWithParameter(cmdUsedIdentifiers).Result
                cmdUsedIdentifiers.Dispose()
                ' Each ¶ in the result becomes CRLF, so multi-line values appear as separate lines
                ' in the preview.
                lblVorschau.Text = Replacestr(CStr(LL19.LL.EvaluateExpression(experession, Existiert)), "¶", vbCrLf)

                'if possible values are available, then check the output
                If lblPossibleValues.Text.Trim <> "" Then
                    'check if return value is one of possible Values
                    Dim listOfPossibleValues() As String
                    ' The match is case-insensitive and must be exact per item. For example, "A,B"
                    ' gives the items "A" and "B", so a preview of "b" matches. "A, B" instead
                    ' gives " B" with a leading space, which a preview of "B" does not match.
                    listOfPossibleValues = Split(lblPossibleValues.Text.ToUpper, ",")
                    If Array.IndexOf(listOfPossibleValues, lblVorschau.Text.ToUpper) >= 0 Then
                        'ok, value is valid
                        lblPlausibilitätsprüfung.Visible = False
                    Else
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbCrLf & "Die möglichen Werte wären: " & vbCrLf & lblPossibleValues.Text
                        ' Places the hint 50 pixels above the bottom edge of the grid, aligned
                        ' with the assignment text box.
                        lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = Color.LightPink
                    End If
                Else
                    lblPlausibilitätsprüfung.Visible = False
                End If

            Catch ex As Exception
                ' Errors from the update or from evaluation become a preview that starts with
                ' FEHLER. It is turned pink below.
                Meldung = "FEHLER:" & ex.Message
                lblVorschau.Text = Meldung
                Protokoll.WriteErrorEntry("Hersteller Feldzuweisung_Textchange:" & Meldung)
            End Try
        End If


        ' This is checked after evaluation, so a required field whose non-empty expression
        ' evaluates to blank is flagged as well.
        If Feldzuweisung_Ist_Pflichtfeld = True And lblVorschau.Text.Trim = "" Then
            lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        End If

        'Farbgebung der Vorschau
        If lblVorschau.Text.StartsWith("FEHLER") = True Then
            lblVorschau.Style.BackColor = Color.LightPink
            Exit Sub
        Else
            If lblPlausibilitätsprüfung.Visible = False Then
                lblVorschau.Style.BackColor = Color.LightGreen
            End If
        End If

        ' The conversion replaces the preview text, so it runs last, after all checks have read
        ' the plain result.
        If chkHTML.Checked Then
            If chkHTML_Schriftart.Checked Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text.ToString, "TRUE") ' return value
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text.ToString, "FALSE") ' return value
            End If
        End If

    End Sub

    ''' <summary>
    ''' Debounce: each text change restarts the one-second timer, so the address lookup runs once,
    ''' after typing pauses. This handler is attached in Shown rather than through Handles.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAdrNr_TextChanged(sender As Object, e As EventArgs)
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
        'Timer startet ComboBPVorschauDemoNr_Textchange
    End Sub

    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Only re-runs the preview. It does not look the address up again.
    ''' </summary>
    Private Sub ComboBPVorschauDemoAdrNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoAdrNr.SelectedIndexChanged
        Feldzuweisung_Textchange()
    End Sub

    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click
        Dim ShowResult As DialogResult
        Dim ZielTabellen As List(Of String) = New List(Of String)

        ' No is the default button, and any answer other than No proceeds.
        ShowResult = MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, 0, False)

        If ShowResult <> Windows.Forms.DialogResult.No Then

            ZielTabellen.Clear()
            ZielTabellen.Add("s_articles_supplier")


            Cursor.Current = Cursors.WaitCursor
            ' Only after a successful refresh is the current SWVersionInteger recorded as
            ' FELDLISTEVERSION_HST_UP and the grid reloaded.
            If Feldzuweisungsliste_SW_aktualisieren("HERSTELLER", ZielTabellen, -1) = True Then
                'Version nachtragen
                FBSetProgrammParameter("FELDLISTEVERSION_HST_UP", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)
                DGVFuellen()
            End If
        End If

        ' The cursor is reset on every path, including when the user answers No.
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The button caption chooses the default layout. "LAYOUT" does nothing, "2 ZEILEN" loads
    ''' LAYOUT_HERSTELLER_UPLOAD_VORGABE2, and any other caption loads
    ''' LAYOUT_HERSTELLER_UPLOAD_VORGABE1. Captions are compared in upper case.
    ''' </summary>
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim ShowResult As DialogResult
        Dim LayoutString As String
        If DirectCast(sender, PureComponents.EntrySet.Controls.ButtonBase).Text.ToUpper <> "LAYOUT" Then
            If DirectCast(sender, PureComponents.EntrySet.Controls.ButtonBase).Text.ToUpper = "2 ZEILEN" Then
                Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
            Else
                Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
            End If

            ShowResult = MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, 0, False)

            If ShowResult = Windows.Forms.DialogResult.No Then Exit Sub

            If DirectCast(sender, PureComponents.EntrySet.Controls.ButtonBase).Text.ToUpper = "2 ZEILEN" Then
                LayoutString = FBGetProgrammParameter("LAYOUT_HERSTELLER_UPLOAD_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
            Else
                LayoutString = FBGetProgrammParameter("LAYOUT_HERSTELLER_UPLOAD_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
            End If
            LightGrid_LoadColumnLayoutOrder(DGVFelder, LayoutString)
        End If

    End Sub

    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()

    End Sub

    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>
    ''' Validates every assignment by selecting each row in turn, letting DGVTabellenfelderClick and
    ''' Feldzuweisung_Textchange compute its preview. The names of fields whose preview ends pink
    ''' are collected once each and sorted. The outcome is stored as LUPENCHECK_HST_UP: 5027 when no
    ''' field failed, 1000 otherwise.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim I As Integer
        Dim FehlerListe As List(Of String) = New List(Of String)

        FehlerListe.Clear()
        'Alle Felder der Mapping auswerten:
        'Wenn kein Adressdatensatz vorhanden ist - kann kein Feldercheck erfolgen
        If lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>" Then
            MessageBox.Show("Keine gültige Adresse ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' The current field is saved once here, because the save is suppressed inside the loop
        ' while LupenFeldercheck is True.
        FeldzuweisungSpeichern()
        LupenFeldercheck = True


        For I = 0 To DGVFelder.Rows.Count - 1
            DGVFelder.ScrollToRow(I)
            DGVFelder.Rows(I).Cells(1).Selected = True
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(I).Cells(1)))
            Catch ex As Exception

            End Try
            DGVFelder.Refresh()

            'Die Anzahl der Rückgabefelder auswerten - nur Code in der Infozeile wird geprüft aber brauchen Zeit!
            If lblVorschau.Style.BackColor = Color.LightPink Then
                If FehlerListe.Contains(lblFeldname.Text) = False Then
                    FehlerListe.Add(lblFeldname.Text)
                End If

            End If

        Next

        LupenFeldercheck = False

        Cursor.Current = Cursors.Default


        If FehlerListe.Count = 0 Then
            Meldung = "Alle Felder konnten zugewiesen werden."
            FBSetProgrammParameter("LUPENCHECK_HST_UP", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing) '🔎 und ✔ = 5027
        Else
            FehlerListe.Sort()
            Meldung = "Folgende Felder enthalten Fehler:" & vbCrLf
            For Each element In FehlerListe
                Meldung = Meldung & element & vbCrLf
            Next

            FBSetProgrammParameter("LUPENCHECK_HST_UP", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing)
        End If
        MessageBox.Show(Meldung)

    End Sub

    ''' <summary>
    ''' PureLightGridMouseScroll returns the row index the wheel moved to, or a negative value when
    ''' nothing changed. That row is then loaded like a click.
    ''' </summary>
    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim iCurrentRowIndex As Integer
        iCurrentRowIndex = PureLightGridMouseScroll(e, DGVFelder)
        If iCurrentRowIndex >= 0 Then
            Try
                DGVFelder_CellClick(DGVFelder, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(iCurrentRowIndex).Cells(1)))
            Catch ex As Exception

            End Try
            DGVFelder.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Each checkbox saves the whole assignment when it loses focus, without waiting for a row
    ''' change.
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

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' Stopping first makes each pause in typing trigger exactly one lookup.
        Timer_VorschauDemoNr.Stop()
        'Timer startet ComboBPVorschauDemoNr_Textchange
        ComboBPVorschauDemoNr_Textchange()

    End Sub

    ''' <summary>
    ''' Resolves the combo text to an address number and seeks it on index "Nr". A miss turns the
    ''' combo pink, which blocks the preview and the check-all. On a hit it loads the address
    ''' variables, picks that address's billing Anschrift, loads those variables as
    ''' ADRESSEN_RE_ANSCHRIFT and refreshes the preview.
    ''' </summary>
    Public Sub ComboBPVorschauDemoNr_Textchange()
        Dim DemoAdrNr As String = ""
        Dim FehlerstandardAdresse As Boolean = False
        Dim LieferAnsNr As Integer = 0

        DemoAdrNr = ComboBPVorschauDemoAdrNr.Text
        'Adressnummer ohne Suchbegriff auslesen
        If InStr(DemoAdrNr, " - ") > 0 Then DemoAdrNr = Strings.Left(DemoAdrNr, InStr(DemoAdrNr, " - ") - 1).Trim
        DemoAdrNr = Trim(DemoAdrNr)


        If BPAdressen.IsRanged Then BPAdressen.CancelRange() 'Wenn eine Range aktiv ist, dann gibt eine Suche GotoKey immer einen Standardsatz zurück

        BPAdressen.First()
        BPAdressen.Indices("Nr").Select()
        BPAdressen.SetKey()
        BPAdressen_AdrNr.AsString = DemoAdrNr

        If BPAdressen.GotoKey() = False Then
            lblVorschau.Text = "<DIE DEMO ADRESSE KANN NICHT GEFUNDEN WERDEN - BITTE GÜLTIGE ADRNR EINTRAGEN>"
            Protokoll.WriteErrorEntry("DemoAdresse: *" & DemoAdrNr & "* kann nicht gefunden werden.")
            ComboBPVorschauDemoAdrNr.BackColor = Color.LightPink

            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If


        lblVorschau.Text = ""

        'Variablen für Adressdaten vorbereiten
        Formular_Felddarstellung(False)


        'Variablen für Adressdaten einlesen
        LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)


        'Referenzadresse paralell von Adresse suchen:
        FehlerstandardAdresse = False

        If BPAnschriften.IsRanged Then BPAnschriften.CancelRange()

        BPAnschriften.Indices("AdrNrAnsNr").Select()
        BPAnschriften.SetKey()
        BPAnschriften_AdrNr.AsString = DemoAdrNr
        ' Only the first key field of AdrNrAnsNr, the AdrNr, is used, so GotoKey lands on the
        ' first Anschrift of that address.
        BPAnschriften.KeyFieldCount = 1


        ' With no Anschrift at all, FehlerstandardAdresse stays True and is passed to
        ' LL_GetVariables_From_BP.
        If BPAnschriften.GotoKey() = False Then
            'Es gibt keinen Standard FakturaANsprechpartner - es wird der erste Satz genommen:
            FehlerstandardAdresse = True
            Protokoll.WriteErrorEntry("Zu dieser Adressnummer wurde keine Standard Rechnungsanschrift gefunden - die erste Anschrift wird verwendet.")
        Else
            'Es wird die Ansprechperson ermittelt, die als Stamdard gekennzeichnet ist.
            Do While Not BPAnschriften.Eof And BPAnschriften_AdrNr.Text = DemoAdrNr
                ' The first Anschrift of the same address with StdReKZ set wins. For example,
                ' AnsNr 0 without the flag and AnsNr 1 with it yield AnsNr 1. If the loop ends
                ' without a match, the flag stays True.
                If BooleanNotDBnull(BPAnschriften.Fields("StdReKZ").Value, False) = True Then
                    FehlerstandardAdresse = False
                    LieferAnsNr = IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0)
                    Exit Do
                Else
                    FehlerstandardAdresse = True
                    BPAnschriften.Next()
                End If
            Loop
        End If


        'Variablen für Referenzadressdaten vorbereiten
        'Variablen für Adressdaten füllen
        LL_GetVariables_From_BP("ANSCHRIFTEN", "ADRESSEN_RE_ANSCHRIFT", False, Nothing, FehlerstandardAdresse, SCSWFlexLizenz.ModulGeschwindigkeit)

        ' Formular_Felddarstellung(False) and Formular_Felddarstellung(True) bracket the loading
        ' of both variable sets.
        Formular_Felddarstellung(True)


        ' Green tells Feldzuweisung_Textchange that address data is loaded, which clears the early
        ' exit it takes on pink.
        ComboBPVorschauDemoAdrNr.BackColor = Color.LightGreen

        cmdLL_FX.Enabled = True

        'Eintraege Refreshen:
        Feldzuweisung_Textchange()

    End Sub

    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        ' Recolours the rows that differ from their default text whenever a new field is loaded,
        ' except during the check-all loop, which would otherwise repeat this for every row.
        If LupenFeldercheck = False Then
            'Zeilen einfärben,die anders als der Vorgabetext sind.
            LightGrid_Unterschiede_einfaerben(DGVFelder, HashSpaltenindex("FELDZUWEISUNG"), HashSpaltenindex("VORGABE"), False)
        End If
    End Sub


    Private Sub FrmEinstSyncHerstellerUpload_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Vorgabe abbrechen, wenn diese sichtbar ist.
        If e.KeyCode = Keys.Escape And txtVorgabe.Visible = True Then
            Formular_cmdVorgabeClose_Click(Me, Nothing)
        End If

    End Sub


End Class
