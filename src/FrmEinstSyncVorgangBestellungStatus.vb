Imports FirebirdSql.Data.FirebirdClient
''' <summary>
''' Settings of the order status job (BGWDown_Bestellungstatus): its parameters, and the rules of
''' Ablaufbestellstatus, one row per shop order state, which BestellstatusPruefenVorgang,
''' BestellstatusPruefenVorgangArchiv and BestellstatusPruefenVersand apply.
''' </summary>
Public Class FrmEinstSyncVorgangBestellungStatus

    ' Columns that come from the shop and are not written back.
    Private Const Schluesselspalten As String = ",ID,SHOPSTATUSID,SHOPSTATUS,"

    ''' <summary>
    ''' Runs in two stages. First the form's settings are saved as program parameters. Then every
    ''' grid row whose state is Modified is written back to ABLAUFBESTELLSTATUS with one
    ''' parameterized UPDATE per row, keyed by ID. Rows in any other state are not written,
    ''' including added and deleted rows.
    ''' </summary>
    Private Sub FrmEinstSyncVorgangBestellungStatus_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
        ' When Shown left before binding the grid, DataSource is not a DataTable. In that case
        ' only the settings from the first line are saved.
        Dim Tabelle As DataTable = TryCast(DGVAblaufBestellstatus.DataSource, DataTable)
        If Tabelle Is Nothing Then Exit Sub
        ' EndEdit commits a value still being typed into its DataRow, so that row is already
        ' Modified when the loop runs.
        DGVAblaufBestellstatus.EndEdit()
        ' Every column except the shop key columns goes into the UPDATE; e.g. ID, SHOPSTATUS,
        ' VVART and INAKTIV leave VVART and INAKTIV. Each name is wrapped in commas before the
        ' lookup, so only a whole name in the list matches.
        Dim Spalten = Tabelle.Columns.Cast(Of DataColumn).Where(Function(c) Not Schluesselspalten.Contains("," & c.ColumnName.ToUpper & ",")).ToList
        For Each Zeile As DataRow In Tabelle.Rows
            If Zeile.RowState <> DataRowState.Modified Then Continue For
            ' The status job reads the identifiers of the mail condition from TRISB_USEDIDENTIFIERS.
            If Tabelle.Columns.Contains("TRISB_USEDIDENTIFIERS") Then
                Dim Bedingung As String = StringNOTDBNull(Zeile("TRIGGERSTATUSBEDINGUNG"), "").Trim
                Try
                    ' A condition that is empty, TRUE or FALSE (in any case) has no identifiers,
                    ' so "" is stored without a call to LL_Get_UsedIdentifierslist.
                    ' TRISB_USEDIDENTIFIERS is not a key column, so the value set here goes into
                    ' the UPDATE below.
                    Zeile("TRISB_USEDIDENTIFIERS") = If(Bedingung = "" OrElse Bedingung.ToUpper = "TRUE" OrElse Bedingung.ToUpper = "FALSE", "", LL_Get_UsedIdentifierslist(Bedingung))
                Catch ex As Exception
                    ' A failed identifier lookup stores an empty list, and the row is still saved.
                    Zeile("TRISB_USEDIDENTIFIERS") = ""
                End Try
            End If
            ' The parameters are named by position; e.g. VVART and INAKTIV give "update
            ' ABLAUFBESTELLSTATUS set VVART=@P0,INAKTIV=@P1 where ID=@ID;". The loop below has to
            ' add them in the same order.
            Using cmd As New FbCommand("update ABLAUFBESTELLSTATUS set " & String.Join(",", Spalten.Select(Function(c, i) c.ColumnName & "=@P" & i.ToString)) & " where ID=@ID;")
                For i As Integer = 0 To Spalten.Count - 1
                    ' The value is passed as the row holds it; DBNull is passed as well.
                    cmd.Parameters.AddWithValue("@P" & i.ToString, Zeile(Spalten(i)))
                Next
                cmd.Parameters.AddWithValue("@ID", Zeile("ID"))
                FBExecuteQueryWithParameter(cmd)
            End Using
        Next
        ' Marks every row Unchanged, so closing the same instance again does not repeat the
        ' updates.
        Tabelle.AcceptChanges()
    End Sub

    Private Sub FrmEinstSyncVorgangBestellungStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        Protokoll.WriteEntry("Modul: Einstellungen->Vorgang Bestellstatus wurde aufgerufen", 999)
        FrmEinstSyncVorgangAllgemein.Stunden(ComboUhrzeit_Bestellstatus_von, 0)
        FrmEinstSyncVorgangAllgemein.Stunden(ComboUhrzeit_Bestellstatus_bis, 23)
        ' "-----" means: do not store the archive document number in the shop.
        ComboBSTSTAT_IN_ATTR.Items.Add("-----")
        Try
            ' Lists the columns of the shop's order attribute table. If the shop database cannot
            ' be read, the error is logged and "-----" is the only choice.
            For Each Feld As String In MySQLGetFieldnames("s_order_attributes")
                ComboBSTSTAT_IN_ATTR.Items.Add(Feld)
            Next
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Vorgang Bestellstatus: " & ex.Message)
        End Try
        ' This runs after the stored settings are loaded, so a saved field name is kept. Only an
        ' empty field falls back to "-----".
        If ComboBSTSTAT_IN_ATTR.Text = "" Then ComboBSTSTAT_IN_ATTR.Text = "-----"
    End Sub

    Private Sub FrmEinstSyncVorgangBestellungStatus_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Cursor.Current = Cursors.WaitCursor
        ' One row per order state of the shop: new states are added, vanished ones removed.
        Try
            ' A failure here is only logged, and the rows already stored are still loaded and
            ' shown.
            AblaufBestellStatusCheck()
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Vorgang Bestellstatus: " & ex.Message)
        End Try
        FBFillDataset("Ablaufbestellstatus", FBDataAdapter_AblaufBestellstatus, "", "Select * from Ablaufbestellstatus order by Ablaufbestellstatus.pos;", "", Nothing, Nothing)
        Dim Tabelle As DataTable = FBDataset.Tables("Ablaufbestellstatus")
        If Tabelle Is Nothing Then Exit Sub
        ' Document types are stored as "Nr: Bez" (only the number counts), the flags as egal/ja/nein.
        Dim Arten As New List(Of String) From {"-----"}
        ' Keys are sorted numerically and each item reads "Nr: Bez"; e.g. key 12 with the text
        ' Auftrag becomes "12: Auftrag".
        Arten.AddRange(BPVorgangarten_Hash.OrderBy(Function(v) v.Key).Select(Function(v) v.Key.ToString & ": " & v.Value))
        DGVAblaufBestellstatus.AutoGenerateColumns = False
        ' With AutoGenerateColumns off and the old columns cleared, only the columns built below
        ' appear. A second Shown does not add duplicates.
        DGVAblaufBestellstatus.Columns.Clear()
        For Each Spalte As DataColumn In Tabelle.Columns
            Dim Name As String = Spalte.ColumnName.ToUpper
            Dim Neu As DataGridViewColumn
            ' The column type follows the name: VART anywhere gives the document-type list, and a
            ' name ending in KZ or KZOR gives egal/ja/nein. E.g. VVARTOR gets the document-type
            ' list.
            If Name.Contains("VART") OrElse Name.EndsWith("KZ") OrElse Name.EndsWith("KZOR") Then
                Dim Auswahl As New DataGridViewComboBoxColumn With {.FlatStyle = FlatStyle.Flat}
                Auswahl.Items.AddRange(If(Name.Contains("VART"), Arten, New List(Of String) From {"egal", "ja", "nein"}).ToArray)
                ' Values stored earlier stay selectable even when they are not in the list.
                For Each Wert In Tabelle.Rows.Cast(Of DataRow).Select(Function(r) StringNOTDBNull(r(Spalte), "")).Distinct
                    If Wert <> "" AndAlso Not Auswahl.Items.Contains(Wert) Then Auswahl.Items.Add(Wert)
                Next
                Neu = Auswahl
            ElseIf Spalte.DataType Is GetType(Short) Then
                ' Short columns that did not match a list rule become check boxes that store 1 for
                ' checked and 0 for unchecked.
                Neu = New DataGridViewCheckBoxColumn With {.TrueValue = CShort(1), .FalseValue = CShort(0)}
            Else
                Neu = New DataGridViewTextBoxColumn
            End If
            Neu.Name = Spalte.ColumnName
            Neu.DataPropertyName = Spalte.ColumnName
            Neu.HeaderText = Spalte.ColumnName
            ' ID stays in the grid, hidden, because FormClosing keys each UPDATE on it.
            Neu.Visible = Name <> "ID"
            Neu.ReadOnly = Schluesselspalten.Contains("," & Name & ",") OrElse Name = "TRISB_USEDIDENTIFIERS"
            DGVAblaufBestellstatus.Columns.Add(Neu)
        Next
        ' The columns exist before binding, so each one picks up its field through
        ' DataPropertyName.
        DGVAblaufBestellstatus.DataSource = Tabelle
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Invalid cell values are swallowed instead of raising the grid's default error dialog.
    ''' </summary>
    Private Sub DGVAblaufBestellstatus_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DGVAblaufBestellstatus.DataError
        e.ThrowException = False
    End Sub

End Class
