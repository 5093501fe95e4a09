' Edits the upload field assignments for three category-related target tables: s_categories,
' s_categories_attributes and s_emarketing_banners. Rows from Feldzuweisungen fill DGVFelder.
' Selecting a row copies its cells into the edit controls, and before that it saves the row that
' was shown. Any change to the expression or the HTML options rebuilds a preview by evaluating the
' expression against variables loaded from a demo category record in BPArtikelkategorien, and the
' preview turns green or pink. The demo category lookup runs behind a one-second debounce timer
' and must succeed before any preview is evaluated. On close, the grid layout, the demo category
' and the current edits are stored.
Option Explicit On

Imports FirebirdSql.Data.FirebirdClient
Imports PureComponents.EntrySet
Imports combit.ListLabel19
Imports System.Array

Public Class FrmEinstSyncKategorieUpload
    ''' <summary>
    ''' Maps column names such as "FELDZUWEISUNG" or "ID" to grid column indices; it is rebuilt by
    ''' DGVFuellen, and every cell read in DGVTabellenfelderClick depends on its keys matching these
    ''' names.
    ''' </summary>
    Private HashSpaltenindex As New Hashtable
    ''' <summary>
    ''' True only while CmdCheckAllForErrors walks all rows; during that walk it stops each row
    ''' visit from saving, rechecking the lock state and recoloring differences.
    ''' </summary>
    Private LupenFeldercheck As Boolean = False
    ''' <summary>
    ''' Initialized True and not assigned anywhere else in this class; when False, Shown shrinks
    ''' both HTML checkboxes to zero size instead of hiding them.
    ''' </summary>
    Private HTML_Uebertragen_Anzeigen As Boolean = True
    ''' <summary>
    ''' Saves the layout and the demo category text before FeldzuweisungSpeichern writes the edits
    ''' of the row still shown.
    ''' </summary>
    Private Sub FrmEinstSyncKategorieUpload_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        LupenFeldercheck = False
        If (FrmRelationen.Visible) Then FrmRelationen.Close()
        Dim Layout As String = LightGrid_SaveColumnLayoutOrder(DGVFelder)
        FBSetProgrammParameter("LAYOUT_KATEGORIE_UPLOAD", FBProgramParameterType.STRING, Layout, "APPPARAMETER", Nothing)

        FBSetProgrammParameter("BPVORSCHAUDEMOKATEGORIENR", FBProgramParameterType.STRING, ComboBPVorschauDemoKatNr.Text, "APPPARAMETER", Nothing)
        FeldzuweisungSpeichern()
    End Sub

    ''' <summary>
    ''' Lists at most the first 10 categories as "Nr - Bez": Zeile counts 0 to 9 and the loop stops
    ''' at 10 or at EOF. The range is cancelled first so that the listing starts from the whole
    ''' table.
    ''' </summary>
    Private Sub FrmEinstSyncKategorieUpload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Zeile As Integer = 0
        Dim Eintrag As String

        Protokoll.WriteEntry("Modul: Einstellungen->Kategorie Uploadfelder wurde aufgerufen", 999)
        ComboBPVorschauDemoKatNr.Items.Clear()
        If (BPArtikelkategorien.IsRanged) Then BPArtikelkategorien.CancelRange()
        BPArtikelkategorien.First
        While Not (BPArtikelkategorien.EOF) And (Zeile < 10)
            Eintrag = StringNOTDBNull(BPArtikelkategorien.Fields("Nr").Text, "") & " - " & StringNOTDBNull(BPArtikelkategorien.Fields("Bez").Text, "")
            ComboBPVorschauDemoKatNr.Items.Add(Eintrag)
            Zeile += 1
            BPArtikelkategorien.Next
        End While
    End Sub

    ''' <summary>
    ''' Order matters here: controls are set up, the demo category is restored without starting the
    ''' timer, the grid is filled before its saved layout is applied, and only then are the change
    ''' handlers attached.
    ''' </summary>
    Private Sub FrmEinstSyncKategorieUpload_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim Eintrag As String = ""
        Dim Layout As String = ""

        Layout = CStr(FBGetProgrammParameter("LAYOUT_KATEGORIE_UPLOAD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        GetAlleFormularControls(Me)
        Formular_DontShowIDEInformation(Me)

        LupenFeldercheck = False
        If (BPArtikelkategorien.IsRanged) Then BPArtikelkategorien.CancelRange()
        BPArtikelkategorien.First
        ' Shows a hint only; the form keeps working with an empty category table, but no demo
        ' category lookup can succeed.
        If (BPArtikelkategorien.RecordCount = 0) Then
            Try
                If (BPArtikelkategorien.RecordCount = 0) Then
                    MessageBox.Show("Bitte legen Sie im büro+ eine Artikelkategorie an - nur so können Sie die Funktionsweise richtig erkennen.")
                End If
            Catch ex As Exception

            End Try
        End If
        Eintrag = StringNOTDBNull(FBGetProgrammParameter("BPVORSCHAUDEMOKATEGORIENR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "").Trim
        ' Detached so that restoring the text does not start the debounce timer; the lookup is
        ' instead called directly once the handler is attached again.
        RemoveHandler ComboBPVorschauDemoKatNr.TextChanged, AddressOf ComboBPVorschauDemoKatNr_TextChanged
        Try
            If Not (Eintrag = "") Then
                ComboBPVorschauDemoKatNr.Text = Eintrag
            Else
                ' With no categories listed, index 0 does not exist and the exception is
                ' swallowed, which leaves the combo empty.
                ComboBPVorschauDemoKatNr.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
        DGVFuellen()
        ' Applied after DGVFuellen because the layout refers to the columns that binding creates.
        LightGrid_LoadColumnLayoutOrder(DGVFelder, Layout)

        If (Formular_DGVShowFirstRow(HashSpaltenindex)) Then Call Feldzuweisung_Textchange()
        Formular_CheckGesperrt()
        ' Passes the column indices of FELDZUWEISUNG and VORGABE; the final True differs from the
        ' False used on each later row change.
        LightGrid_Unterschiede_einfaerben(DGVFelder, CInt(HashSpaltenindex.Item("FELDZUWEISUNG")), CInt(HashSpaltenindex.Item("VORGABE")), True)

        ' A caption change on the layout button acts as a click, so changing that caption loads
        ' the matching default layout.
        AddHandler cmdLoadDefaultLayout.TextChanged, AddressOf CmdLoadDefaultLayout_TextChanged
        If Not HTML_Uebertragen_Anzeigen Then
            chkHTML.Size = New Size(0, 0)
            chkHTML_Schriftart.Size = New Size(0, 0)
        End If
        AddHandler ComboBPVorschauDemoKatNr.TextChanged, AddressOf ComboBPVorschauDemoKatNr_TextChanged

        ' Runs the demo lookup once directly, which sets the combo color that
        ' Feldzuweisung_Textchange checks, and then refreshes the preview for the first row.
        Call ComboBPVorschauDemoNr_Textchange()
        If (Formular_DGVShowFirstRow(HashSpaltenindex)) Then Call Feldzuweisung_Textchange()
    End Sub

    Private Sub CmdVorgabe_Click(sender As Object, e As EventArgs) Handles cmdVorgabe.Click
        AddHandler cmdVorgabeUebernehmen.Click, AddressOf Formular_CMDVorgabeUebernehmen_click
        AddHandler cmdVorgabeClose.Click, AddressOf Formular_cmdVorgabeClose_Click
        Formular_VorgabeClick(Me)
    End Sub

    ''' <summary>
    ''' Loads the visible upload ("UP") assignments of the three category tables, sorted by field
    ''' name, into FBDataset table FELDZUWEISUNGEN, and rebuilds HashSpaltenindex from the loaded
    ''' columns before binding the grid.
    ''' </summary>
    Sub DGVFuellen()
        Dim tmpstr As String

        HashSpaltenindex.Clear()
        tmpstr = "Select * from Feldzuweisungen where "
        tmpstr = tmpstr & "(Zieltabelle='s_categories' or Zieltabelle='s_categories_attributes' or Zieltabelle='s_emarketing_banners') AND "
        tmpstr = tmpstr & "UPORDOWN='UP'  and invisible=0 order by feldname;"
        FBFillDataset("FELDZUWEISUNGEN", 90, "", tmpstr, "", Nothing, Nothing)
        HashSpaltenindex = Formular_DGVFuellen(Nothing, "")
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")
    End Sub


    Private Sub DGVFelder_CellClick(source As Object, e As Lists.LightGrid.CellClickEventArgs) Handles DGVFelder.CellClick
        ' Negative row indices, as on non-data rows, are ignored.
        If (e.Cell.Row.Index >= 0) Then
            DGVTabellenfelderClick(e)
        End If
    End Sub
    ''' <summary>
    ''' A double click opens the expression editor through cmdLL_FX, unless the selected field is
    ''' locked.
    ''' </summary>
    Private Sub DGVFelder_CellDoubleClick(source As Object, e As Lists.LightGrid.CellDoubleClickEventArgs) Handles DGVFelder.CellDoubleClick
        If chkGesperrt.Checked Then
            MessageBox.Show("Gesperrt!")
            Exit Sub
        End If
        cmdLL_FX.PerformClick()
    End Sub

    ''' <summary>
    ''' Selecting a row by keyboard or code runs the same path as a click; any failure is ignored so
    ''' that selection keeps working.
    ''' </summary>
    Private Sub DGVFelder_RowSelected(sender As Object, e As Lists.LightGrid.RowSelectedEventArgs) Handles DGVFelder.RowSelected
        Try
            DGVFelder_CellClick(DGVFelder, New Lists.LightGrid.CellClickEventArgs(e.Cell))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked row into the edit controls. lblID still holds the previous row's ID at
    ''' this point, so that row is saved first unless the bulk check is running. The placeholder
    ''' caption "ID" means that no row has been shown yet.
    ''' </summary>
    Sub DGVTabellenfelderClick(ByVal Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)
        Dim Feldnamenarray(2) As String
        Dim Feldlaenge As Integer = 0
        Dim Eintrag As String = ""

        If LupenFeldercheck = False Then
            If (lblID.Text <> "") And (lblID.Text <> "ID") Then
                Call FeldzuweisungSpeichern()
            End If
        End If

        ' Detached while the controls are filled from the row, so that setting Checked does not
        ' recompute or save with a mix of old and new values.
        RemoveHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        RemoveHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        RemoveHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        RemoveHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        ' Read before txtFeldzuweisung is set, so the preview raised by its TextChanged already
        ' uses the new row's required flag and ID.
        Feldzuweisung_Ist_Pflichtfeld = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("PFLICHT"))).Text, False)
        lblPossibleValues.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("POSSIBLEVALUES"))).Text, "")
        lblFeldname.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("FELDNAME"))).Text, "")
        lblID.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("ID"))).Text, "")
        lblZielTabelle.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("ZIELTABELLE"))).Text, "")
        lblFeldbeschreibung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("FELDBESCHREIBUNG"))).Text, "")
        chkFeldNoUpdate.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("FELDNOUPDATE"))).Text, False)
        chkHTML.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("HTML"))).Text, False)
        chkHTML_Schriftart.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("HTML_SCHRIFTART"))).Text, False)
        chkinaktiv.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("INAKTIV"))).Text, False)
        lblFeldTyp.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("FELDTYP"))).Text, "")
        txtVorgabe.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("VORGABE"))).Text, "")
        chkGesperrt.Checked = BooleanNotDBnull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("GESPERRT"))).Text, False)
        ' Setting Text to an equal value raises no TextChanged, so in that case the preview is
        ' refreshed explicitly; otherwise the next line triggers it through
        ' TxtFeldzuweisung_TextChanged.
        If txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("FELDZUWEISUNG"))).Text, "") Then Call Feldzuweisung_Textchange()
        txtFeldzuweisung.Text = StringNOTDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("FELDZUWEISUNG"))).Text, "")
        Feldlaenge = IntegerNotDBNull(DGVFelder.Rows(Zelle.Cell.Row.Index).Cells(CInt(HashSpaltenindex.Item("FELDLAENGE"))).Text, 0)

        ' Builds the header text: for example meta_title, type STRING, length 255 and description
        ' "Meta-Titel" give "meta_title - STRING(255) : Meta-Titel". A length of 0 leaves out the
        ' parentheses.
        Eintrag = lblFeldname.Text & " - " & lblFeldTyp.Text
        If Feldlaenge > 0 Then Eintrag = Eintrag & "(" & Feldlaenge.ToString & ")"
        Eintrag = Eintrag & " : " & lblFeldbeschreibung.Text
        If chkGesperrt.Checked Then Eintrag = Eintrag & " Das Feld ist gesperrt - eine andere Zuweisung zu hinterlegen ist nicht möglich!"

        ' Only empty assignments are handled here, after the preview has run; non-empty ones keep
        ' the result that Feldzuweisung_Textchange computed.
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

        DGVFelder.StatusRowText = Eintrag
        DGVFelder.HeaderText = Eintrag

        ' Skipped during the bulk check; the grid edit handlers are attached again afterwards,
        ' even then.
        If LupenFeldercheck = False Then Formular_CheckGesperrt()
        AddHandler chkFeldNoUpdate.LostFocus, AddressOf ChkFeldNoUpdate_LostFocus
        AddHandler chkHTML.CheckedChanged, AddressOf ChkHTML_CheckedChanged
        AddHandler chkHTML.LostFocus, AddressOf ChkHTML_LostFocus
        AddHandler chkinaktiv.LostFocus, AddressOf Chkinaktiv_LostFocus

        txtFeldzuweisung.AllowDrop = True

    End Sub

    ''' <summary>
    ''' Writes the five editable values back by ID, with booleans stored as their "True" or "False"
    ''' text, and then mirrors them into the cached DataRow so the grid shows them without a reload.
    ''' </summary>
    Sub FeldzuweisungSpeichern()

        Dim tmpstr As String
        Dim Befehl As FbCommand
        Dim insertok As Boolean

        ' There is nothing to save until a row has been shown.
        If (lblID.Text = "") Or (lblID.Text = "ID") Then Exit Sub

        'Feldzuweisung speichern
        tmpstr = "Update Feldzuweisungen set "
        tmpstr = tmpstr & " Feldzuweisung=@Feldzuweisung,FeldNoUpdate=@FeldNoUpdate,HTML=@HTML,HTML_SCHRIFTART=@HTML_SCHRIFTART,INAKTIV=@INAKTIV "
        tmpstr = tmpstr & " where id=@id;"
        Befehl = New FbCommand(tmpstr)
        Befehl.Parameters.AddWithValue("@Feldzuweisung", CStr(txtFeldzuweisung.Text))
        Befehl.Parameters.AddWithValue("@FeldNoUpdate", CStr(chkFeldNoUpdate.Checked.ToString))
        Befehl.Parameters.AddWithValue("@HTML", CStr(chkHTML.Checked.ToString))
        Befehl.Parameters.AddWithValue("@HTML_SCHRIFTART", CStr(chkHTML_Schriftart.Checked.ToString))
        Befehl.Parameters.AddWithValue("@INAKTIV", CStr(chkinaktiv.Checked.ToString))
        Befehl.Parameters.AddWithValue("@ID", CInt(lblID.Text))
        insertok = FBExecuteQueryWithParameter(Befehl).Result
        ' On failure the message is logged and shown, and the cached row stays unchanged, so the
        ' grid keeps showing the stored values.
        If (insertok = False) Then
            Befehl.Dispose()
            Meldung = "Die Feldzuweisung " & lblFeldname.Text & " konnte nicht gespeichert werden."
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Try
            Befehl.Dispose()
        Catch ex As Exception

        End Try
        Dim Row As DataRow
        ' Rows.Find needs the table to have a primary key; the ID is looked up as an Integer.
        Row = FBDataset.Tables("FELDZUWEISUNGEN").Rows.Find(CInt(lblID.Text))
        If Not (IsNothing(Row)) Then
            Row.BeginEdit()
            Row.Item("FELDZUWEISUNG") = txtFeldzuweisung.Text
            Row.Item("FeldNoUpdate") = chkFeldNoUpdate.Checked.ToString
            Row.Item("HTML") = chkHTML.Checked.ToString
            Row.Item("HTML_SCHRIFTART") = chkHTML_Schriftart.Checked.ToString
            Row.Item("INAKTIV") = chkinaktiv.Checked.ToString
            ' CHANGETIME is set only in the cached row, from the local clock; the UPDATE above
            ' does not write it.
            Row.Item("CHANGETIME") = Now
            Row.EndEdit()
        End If
    End Sub


    Private Sub CmdLL_FX_Click(sender As Object, e As EventArgs) Handles cmdLL_FX.Click
        Formular_LL_FX_Click(Me, "")
    End Sub
    Private Sub TxtFeldzuweisung_TextChanged(sender As Object, e As EventArgs) Handles txtFeldzuweisung.TextChanged
        Call Feldzuweisung_Textchange()
    End Sub
    ''' <summary>
    ''' Rebuilds the preview in a fixed order of gates. A valid demo category is required, shown by
    ''' the combo's green color from ComboBPVorschauDemoNr_Textchange, and then a selected row. Only
    ''' after both is the expression evaluated.
    ''' </summary>
    Sub Feldzuweisung_Textchange()
        ' ob für die Feldzuweisung eine gültige Tabelle (über die Zieltabelle gewählt wurde - dann kann ein Vorschau erzeugt werden.
        CMDRelationCheck()
        lblPlausibilitätsprüfung.Visible = False
        If Not (ComboBPVorschauDemoKatNr.BackColor = Color.LightGreen) Then
            lblVorschau.Text = "<DIE DEMOKATEGORIE KANN NICHT GEFUNDEN WERDEN>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If
        If ((lblID.Text = "") Or (lblID.Text = "ID")) Then
            lblVorschau.Text = "<KEIN ZIELFELD AUSGEWÄHLT>"
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        End If

        ' Prüfen ob es sich um eine gültige Tabelle handelt - die UserdefinedFelder werden 
        ' etwas anders behandelt.
        Dim tmpstr As String
        Dim Value As String
        Meldung = "Daten für Kategorie: " & ComboBPVorschauDemoKatNr.Text & " werden eingelesen."
        Protokoll.WriteEntryProcedure(Meldung, 999)

        cmdLL_FX.Enabled = True

        txtFeldzuweisung.BackColor = Color.LightGreen
        lblVorschau.Style.BackColor = Color.White
        tmpstr = txtFeldzuweisung.Text

        Dim Feldname As String = lblFeldname.Text

        'Frueher immer checken ob das Feld in LL definiert ist.
        'Probleme immer mit Strings die größer 254 Zeichen sind
        Try
            ' The result is discarded; this call only logs when the field type cannot be
            ' determined.
            LL19.LL_GET_Feldtyp(lblFeldTyp.Text.ToUpper)
        Catch ex As Exception
            Meldung = "Feldtyp kann nicht bestimmt werden: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
        End Try

        ' The fields are defined again only when the target field changes, and the last field is
        ' cached in Formular_FX_LetztesZielFeld.
        If lblFeldname.Text <> Formular_FX_LetztesZielFeld Then
            Formular_FX_LetztesZielFeld = lblFeldname.Text
            LL_Define_Fields(lblFeldname.Text, True)
        End If

        Dim Fields As Boolean
        ' Whether any fields are defined is passed on to EvaluateExpression.
        If LL19.LL.Fields.Count > 0 Then
            Fields = True
        Else
            Fields = False
        End If

        ' An empty expression clears the stored UsedIdentifiers, and the preview stays empty.
        If tmpstr = "" Then
            lblVorschau.Text = ""
            ' Leere Felder beschreiben.
            Try
                tmpstr = "Update Feldzuweisungen set UsedIdentifiers='' where ID=" & CInt(lblID.Text).ToString & ";"
                Value = ""
                FBExecuteSQLNonQuery(tmpstr, Nothing, Value)
            Catch ex As Exception

            End Try
        Else
            Try
                Dim UsedIdentifiers As String
                Dim sqlstr As String
                UsedIdentifiers = LL19.LL_Get_UsedIdentifierslist(tmpstr)
                ' Single quotes are doubled so the identifier list fits inside the SQL string
                ' literal.
                sqlstr = "Update Feldzuweisungen set UsedIdentifiers='" & Replace(UsedIdentifiers, "'", "''") & "' where ID=" & CInt(lblID.Text).ToString & ";"
                Value = ""
                FBExecuteSQLNonQuery(sqlstr, Nothing, Value)

                ' "¶" in the evaluated result marks line breaks for display.
                lblVorschau.Text = Replacestr(LL19.LL.EvaluateExpression(tmpstr, Fields), "¶", vbNewLine)

                If Not (lblPossibleValues.Text.Trim = "") Then
                    ' The possible values are a comma-separated list compared without regard to
                    ' case: with "A,B", a preview of "b" is accepted and "c" raises the warning.
                    If IndexOf(Split(lblPossibleValues.Text.ToUpper, ","), lblVorschau.Text.ToUpper) < 0 Then
                        ' es gibt eine Value Value - diese Value ist nicht enthalten - Warnmeldung
                        lblPlausibilitätsprüfung.Text = "Der Vorschauwert ist ungültig." & vbNewLine & "Die möglichen Werte wären: " & vbNewLine & lblPossibleValues.Text
                        lblPlausibilitätsprüfung.Top = DGVFelder.Location.Y + DGVFelder.Height - 50
                        lblPlausibilitätsprüfung.Left = txtFeldzuweisung.Left
                        lblPlausibilitätsprüfung.Visible = True
                        lblVorschau.Style.BackColor = Color.LightPink
                    Else
                        ' Value ist OK - kein Hinweis ausgeben
                        lblPlausibilitätsprüfung.Visible = False
                    End If
                Else
                    ' Es gibt keine Value Values - kein Hinweis ausgeben
                    lblPlausibilitätsprüfung.Visible = False
                End If

            Catch ex As Exception
                ' The "FEHLER" prefix lets the checks below treat evaluation exceptions like any
                ' other error.
                Meldung = "FEHLER:" & ex.Message
                lblVorschau.Text = Meldung
                Protokoll.WriteErrorEntry("KategorieUpload Feldzuweisung_Textchange:" & Meldung)
            End Try
        End If

        ' A required field whose result is empty counts as an error, even when the expression
        ' itself is not empty.
        If Feldzuweisung_Ist_Pflichtfeld And (lblVorschau.Text.Trim = "") Then
            lblVorschau.Text = "FEHLER: Pflichtfeld nicht gefüllt"
        End If
        ' Errors end the refresh here, so the HTML conversion runs only on successful previews.
        If lblVorschau.Text.StartsWith("FEHLER") Then
            lblVorschau.Style.BackColor = Color.LightPink
            Exit Sub
        Else
            ' A plausibility warning has already made the preview pink, and that color is kept.
            If lblPlausibilitätsprüfung.Visible = False Then lblVorschau.Style.BackColor = Color.LightGreen
        End If

        If chkHTML.Checked Then
            If chkHTML_Schriftart.Checked Then
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "TRUE")
            Else
                lblVorschau.Text = ConvertRTF2HTML(lblVorschau.Text, "FALSE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each text change restarts a one-second timer, so the category lookup runs once, one second
    ''' after the last keystroke.
    ''' </summary>
    Private Sub ComboBPVorschauDemoKatNr_TextChanged(sender As Object, e As EventArgs)
        Timer_VorschauDemoNr.Stop()
        Timer_VorschauDemoNr.Interval = 1000
        Timer_VorschauDemoNr.Start()
    End Sub

    Private Sub ChkHTML_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML.CheckedChanged
        Call Feldzuweisung_Textchange()
    End Sub

    Private Sub ChkHTML_Schriftart_CheckedChanged(sender As Object, e As EventArgs) Handles chkHTML_Schriftart.CheckedChanged
        Call Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' Picking from the list refreshes the preview at once with the current combo color; the text
    ''' change also starts the timer, which checks the category again later.
    ''' </summary>
    Private Sub ComboBPVorschauDemoKatNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBPVorschauDemoKatNr.SelectedIndexChanged
        Call Feldzuweisung_Textchange()
    End Sub

    ''' <summary>
    ''' After a confirmation (default No), it synchronizes the field list of the three tables. Only
    ''' on success does it overwrite descriptions and default notes of some s_categories fields,
    ''' store SWVersionInteger as FELDLISTEVERSION_KAT_UP and refill the grid.
    ''' </summary>
    Private Sub CmdFeldListeAktualisieren_Click(sender As Object, e As EventArgs) Handles cmdFeldListeAktualisieren.Click
        Dim Felderliste As New List(Of String)
        Dim Answer As DialogResult
        Dim HashFelder As New Hashtable
        Dim Key As DictionaryEntry
        Dim tmpstr As String
        Dim Value As String

        Answer = MessageBox.Show("Soll die Feldliste aktualisiert werden?", "Feldliste aktualisieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        ' Any answer other than No goes on; with Yes and No buttons, that means Yes.
        If Answer <> DialogResult.No Then

            Felderliste.Clear()
            Felderliste.Add("s_categories")
            Felderliste.Add("s_categories_attributes")
            Felderliste.Add("s_emarketing_banners")
            Cursor.Current = Cursors.WaitCursor

            If (Feldzuweisungsliste_SW_aktualisieren("ARTIKELKATEGORIEN", Felderliste, -1)) Then
                ' Texte bei Feldernamen, die aktualisiert werden.
                HashFelder.Clear()
                HashFelder.Add("meta_title", "Meta-Titel")
                HashFelder.Add("stream_id", "Product-Stream")
                HashFelder.Add("external_target", "??")
                HashFelder.Add("facet_ids", "??")
                HashFelder.Add("hide_sortings", "Sortierung ausblenden")
                HashFelder.Add("sorting_ids", "IDs der Sortierung")
                ' Keys and values are put into the SQL text unescaped, so they must not contain
                ' single quotes.
                For Each Key In HashFelder
                    tmpstr = "Update Feldzuweisungen set FELDBESCHREIBUNG='" & Key.Value.ToString & "' where Feldname='" & Key.Key.ToString & "' and Zieltabelle='s_categories';"
                    Value = ""
                    FBExecuteSQLNonQuery(tmpstr, Nothing, Value)
                Next

                ' Vorgaben:
                HashFelder.Clear()
                HashFelder.Add("external_target", "??")
                HashFelder.Add("hide_sortings", "blendet die spezielle Sortierung aus - kann nur aus einem Selektionsfeld kommen.")
                HashFelder.Add("sorting_ids", "kann über büro+ nicht angelegt werden - Haken bei inaktiv und nicht aktualisieren setzen!")
                For Each Key In HashFelder
                    tmpstr = "Update Feldzuweisungen set VORGABEBEZ='" & Key.Value.ToString & "' where Feldname='" & Key.Key.ToString & "' and Zieltabelle='s_categories';"
                    Value = ""
                    FBExecuteSQLNonQuery(tmpstr, Nothing, Value)
                Next

                FBSetProgrammParameter("FELDLISTEVERSION_KAT_UP", FBProgramParameterType.INTEGER, SWVersionInteger, "APPPARAMETER", Nothing)
                Call DGVFuellen()
            End If
        End If
        ' The cursor is reset in every case, including after a cancel or a failed sync.
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub CmdLoadDefaultLayout_Click(sender As Object, e As EventArgs) Handles cmdLoadDefaultLayout.Click
        Dim Eintrag As String
        Dim Answer As DialogResult
        ' The caption, in upper case, picks the action: "LAYOUT" does nothing, "2 ZEILEN" loads
        ' VORGABE2, and any other caption loads VORGABE1 after a confirmation.
        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "LAYOUT" Then
            Exit Sub
        ElseIf CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
            Meldung = "Soll die Standardansicht (2 Zeilen) der Tabelle geladen werden?"
        Else
            Meldung = "Soll die Standardansicht (1 Zeile) der Tabelle geladen werden?"
        End If
        Answer = MessageBox.Show(Meldung, "Layout zurücksetzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Answer = DialogResult.No Then Exit Sub
        If CType(sender, PureComponents.EntrySet.Controls.CommandButton).Text.ToUpper = "2 ZEILEN" Then
            Eintrag = CStr(FBGetProgrammParameter("LAYOUT_KATEGORIE_UPLOAD_VORGABE2", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        Else
            Eintrag = CStr(FBGetProgrammParameter("LAYOUT_KATEGORIE_UPLOAD_VORGABE1", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
        End If
        LightGrid_LoadColumnLayoutOrder(DGVFelder, Eintrag)
    End Sub

    Private Sub CmdLoadDefaultLayout_TextChanged(sender As Object, e As EventArgs)
        cmdLoadDefaultLayout.PerformClick()
    End Sub


    Private Sub TxtFeldzuweisung_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeldzuweisung.KeyDown
        Formular_Lupe(sender, e)
    End Sub

    ''' <summary>
    ''' Saves the current edits and then clicks every row in turn. Each field whose preview ends up
    ''' pink is collected, so plausibility warnings count as errors too. The result is stored under
    ''' LUPENCHECK_KAT_UP as one of two fixed values, depending on whether any errors were found.
    ''' </summary>
    Private Sub CmdCheckAllForErrors_Click(sender As Object, e As EventArgs) Handles cmdCheckAllForErrors.Click
        Dim GeprueftesFeld As String
        Dim FehlerFelder As New List(Of String)

        FehlerFelder.Clear()
        ' The prefix matches both the short and the long "category not found" preview text.
        If lblVorschau.Text.StartsWith("<DIE DEMOKATEGORIE KANN NICHT GEFUNDEN WERDEN") Then
            MessageBox.Show("Keine gültige Artikelkategorie ausgewählt - die Prüfung kann nicht erfolgen.")
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Call FeldzuweisungSpeichern()
        ' Set after the explicit save so that the row visits below neither save nor recolor.
        LupenFeldercheck = True

        For i As Integer = 0 To DGVFelder.Rows.Count - 1
            DGVFelder.ScrollToRow(i)
            DGVFelder.Rows(i).Cells(1).Selected = True
            Try
                DGVFelder_CellClick(DGVFelder, New Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(i).Cells(1)))
            Catch ex As Exception

            End Try
            DGVFelder.Refresh()

            If (lblVorschau.Style.BackColor = Color.LightPink) Then
                ' Duplicates are skipped, so each field name is listed once in the sorted message.
                If Not (FehlerFelder.Contains(lblFeldname.Text)) Then
                    FehlerFelder.Add(lblFeldname.Text)
                End If
            End If

        Next
        LupenFeldercheck = False
        Cursor.Current = Cursors.Default

        If FehlerFelder.Count = 0 Then
            Meldung = "Alle Felder konnten zugewiesen werden."
            FBSetProgrammParameter("LUPENCHECK_KAT_UP", FBProgramParameterType.INTEGER, 5027, "APPPARAMETER", Nothing)
        Else
            FehlerFelder.Sort()
            Meldung = "Folgende Felder enthalten Fehler:" & vbNewLine
            For Each GeprueftesFeld In FehlerFelder
                Meldung = Meldung & GeprueftesFeld & vbNewLine
            Next
            FBSetProgrammParameter("LUPENCHECK_KAT_UP", FBProgramParameterType.INTEGER, 1000, "APPPARAMETER", Nothing)
        End If
        MessageBox.Show(Meldung)
    End Sub

    Private Sub DGVFelder_MouseWheel(sender As Object, e As MouseEventArgs) Handles DGVFelder.MouseWheel
        Dim RowIndex As Integer
        ' The helper returns the row to select, or a negative value when there is none; that row
        ' is then loaded like a click.
        RowIndex = PureLightGridMouseScroll(e, DGVFelder)
        If RowIndex >= 0 Then
            Try
                DGVFelder_CellClick(DGVFelder, New Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(RowIndex).Cells(1)))
            Catch ex As Exception

            End Try
            DGVFelder.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Leaving any of the option checkboxes saves the row at once, without waiting for a row
    ''' change.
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

    Private Sub Timer_VorschauDemoNr_Tick(sender As Object, e As EventArgs) Handles Timer_VorschauDemoNr.Tick
        ' Stopped first so that each burst of typing fires only one lookup.
        Timer_VorschauDemoNr.Stop()
        Call ComboBPVorschauDemoNr_Textchange()
    End Sub

    ''' <summary>
    ''' Finds the demo category by the number in front of " - ": for "12 - Schuhe", InStr returns 3
    ''' and Left takes 2 characters, which gives "12". Text without that separator is used whole.
    ''' </summary>
    Sub ComboBPVorschauDemoNr_Textchange()
        Dim KeyValue As String = ""

        KeyValue = ComboBPVorschauDemoKatNr.Text
        If InStr(KeyValue, " - ") > 0 Then
            Try
                KeyValue = Strings.Left(KeyValue, InStr(KeyValue, " - ") - 1).Trim
            Catch ex As Exception

            End Try
        End If
        KeyValue = Trim(KeyValue)

        If (BPArtikelkategorien.IsRanged) Then BPArtikelkategorien.CancelRange()
        BPArtikelkategorien.First
        BPArtikelkategorien.Indices("Nr").Select()
        BPArtikelkategorien.SetKey()
        BPArtikelkategorien.Fields("Nr").AsString = KeyValue
        ' When the category is missing, the combo turns pink, and Feldzuweisung_Textchange then
        ' refuses to evaluate.
        If Not BPArtikelkategorien.GotoKey() Then
            lblVorschau.Text = "<DIE DEMOKATEGORIE KANN NICHT GEFUNDEN WERDEN BITTE GÜLTIGE KATEGORIENUMMER EINTRAGEN>"
            Protokoll.WriteErrorEntry("DemoArtikelkategorie: *" & KeyValue & "* kann nicht gefunden werden.")
            ComboBPVorschauDemoKatNr.BackColor = Color.LightPink
            lblVorschau.Style.BackColor = Color.LightPink
            cmdLL_FX.Enabled = False
            Exit Sub
        Else
            lblVorschau.Text = ""
            Protokoll.WriteEntry("------------ Demo Artikelkategorienummer: " & KeyValue & " ------------", 999)
            ' The category's variables are loaded between the two Formular_Felddarstellung calls
            ' with False and then True, before the combo is marked green.
            Formular_Felddarstellung(False)
            LL_GetVariables_From_BP("ARTIKELKATEGORIEN", "ARTIKELKATEGORIEN", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
            Formular_Felddarstellung(True)
            ComboBPVorschauDemoKatNr.BackColor = Color.LightGreen
            cmdLL_FX.Enabled = True
            Call Feldzuweisung_Textchange()
        End If
    End Sub

    Private Sub CmdAssistent_Click(sender As Object, e As EventArgs) Handles cmdAssistent.Click

        Dim tmpstr As List(Of String) = New List(Of String)
        tmpstr.Clear()
        ' The version picks both the field to skip and the assistant form. After any dialog result
        ' except Abort, the used identifiers are updated and the grid is reloaded.
        If (SWVersionInteger < 5000) Then
            tmpstr.Add("TEMPLATE")
            Assistentformular = "ARTIKELKATEGORIE_1"
        Else
            tmpstr.Add("PRODUCT_BOX_LAYOUT")
            Assistentformular = "ARTIKELKATEGORIE_2"
        End If
        Call Formular_DGVSetNotToRow(tmpstr)
        If (FrmAssistent.ShowDialog() <> DialogResult.Abort) Then
            Call Update_GetUsedIdentifier(tmpstr)
            Call ReloadDatagrid()
            ' Feldzuweisungen laden...
        End If
    End Sub

    ''' <summary>
    ''' Clicks rows from the top for as long as the field name shown is in the list; the check runs
    ''' before each click, so it stops at the first row whose shown name is not in the list.
    ''' </summary>
    Sub Formular_DGVSetNotToRow(Feldnamenliste As List(Of String))
        Dim Index As Integer

        For Index = 0 To DGVFelder.Rows.Count - 1
            If Not (Feldnamenliste.Contains(lblFeldname.Text.ToUpper)) Then Exit For
            DGVFelder.ScrollToRow(Index)
            DGVFelder.Rows(Index).Cells(1).Selected = True
            Try
                DGVFelder_CellClick(DGVFelder, New Lists.LightGrid.CellClickEventArgs(DGVFelder.Rows(Index).Cells(1)))
            Catch ex As Exception

            End Try
            DGVFelder.Refresh()
        Next
    End Sub


    ''' <summary>
    ''' Runs the same query as DGVFuellen but keeps HashSpaltenindex, so the column indices from the
    ''' last fill stay in use.
    ''' </summary>
    Sub ReloadDatagrid()
        Dim tmpstr As String

        tmpstr = "Select * from Feldzuweisungen where "
        tmpstr = tmpstr & "(Zieltabelle='s_categories' or Zieltabelle='s_categories_attributes' or Zieltabelle='s_emarketing_banners') AND "
        tmpstr = tmpstr & "UPORDOWN='UP'  and invisible=0 order by feldname;"
        FBFillDataset("FELDZUWEISUNGEN", 90, "", tmpstr, "", Nothing, Nothing)
        DGVFelder.DataSource = FBDataset.Tables("FELDZUWEISUNGEN")
    End Sub

    Private Sub LblFeldname_TextChanged(sender As Object, e As EventArgs) Handles lblFeldname.TextChanged
        ' Recolors on every change of the shown field, except during the bulk check.
        If LupenFeldercheck = False Then LightGrid_Unterschiede_einfaerben(DGVFelder, CInt(HashSpaltenindex.Item("FELDZUWEISUNG")), CInt(HashSpaltenindex.Item("VORGABE")), False)
    End Sub

    Private Sub FrmEinstSyncKategorieUpload_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the default-value panel only while it is visible.
        If (e.KeyCode = Keys.Escape) And txtVorgabe.Visible Then Formular_cmdVorgabeClose_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Only STREAM_ID has a relation list: product streams are read from MySQL, and any open
    ''' relations window is closed first so it reopens with fresh data beside the main form.
    ''' </summary>
    Private Sub CmdRelations_Click(sender As Object, e As EventArgs) Handles cmdRelations.Click
        Dim Feldname As String = lblFeldname.Text.ToUpper
        Dim sqlstr As String
        Dim Tabellenname As String
        Dim AnzahlRelationen As Integer

        ' Relationenliste in Lupe
        If (Feldname = "STREAM_ID") Then
            sqlstr = "Select id,s_product_streams.name from s_product_streams;"
            Tabellenname = "s_product_streams"
            If (FrmRelationen.Visible) Then FrmRelationen.Close()
            MySQLFillDataset("Relationen", 350, "", sqlstr, "")
            Try
                ' A missing or failed result table counts as zero entries.
                AnzahlRelationen = MySQLDataset.Tables("Relationen").Rows.Count
            Catch ex As Exception
                AnzahlRelationen = 0
            End Try
            If AnzahlRelationen = 0 Then
                MessageBox.Show("Kann keine Einträge finden.")
                Exit Sub
            Else
                FrmRelationen.Show()
                Try
                    FrmRelationen.Left = FrmHauptForm.Left
                    FrmRelationen.Top = FrmHauptForm.Top + 100
                    If Tabellenname.Length > 0 Then FrmRelationen.Text = Tabellenname
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs at the start of every preview refresh; it shows the relations button only for STREAM_ID
    ''' and otherwise hides the relations window.
    ''' </summary>
    Sub CMDRelationCheck()
        Dim Feldname As String = lblFeldname.Text.ToUpper
        ' Relationenliste in Lupe
        If (Feldname = "STREAM_ID") Then
            cmdRelations.Text = "mögliche Shopware Product-Stream-ID's"
            cmdRelations.Visible = True
        Else
            cmdRelations.Visible = False
            If (FrmRelationen.Visible) Then FrmRelationen.Hide()
        End If
    End Sub

End Class
