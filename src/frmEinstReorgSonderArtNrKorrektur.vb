' Lets the user pick one of the configured special article number slots and mark orders as already
' handled for that slot. On Shown, the combo is filled with each slot from 1 to 8 whose
' SONDERARTNRx parameter is non-blank, and the controls are disabled when there are none.
' Dgvaufbauen loads the unmarked orders into the shared dataset table KORREKTUR and binds that
' table to the grid. Selecting grid rows writes their order IDs, comma-joined, into
' txtBestellposition. CmdKorrektur then writes one scswflex marker per ID and rebuilds the grid,
' so the marked orders drop out of the list.
Imports MySql.Data.MySqlClient

Public Class FrmEinstReorgSonderArtNrKorrektur
    Private Sub FrmEinstReorgSonderArtNrKorrektur_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg SonderArtNr wurde aufgerufen", 999)
        ComboSonderArtNr.Items.Clear()
        ' The combo holds each slot number as text, and that text is appended to 'sonderartnr' to
        ' form the scswflex.screference value, e.g. slot 3 gives 'sonderartnr3'.
        For j As Integer = 1 To 8
            'immer schauen ob ein Parameter mit SONDERARTNRx gefüllt ist
            If CStr(FBGetProgrammParameter("SONDERARTNR" & j.ToString, FBProgramParameterType.STRING, "APPPARAMETER", Nothing)).Trim.Length > 0 Then
                ComboSonderArtNr.Items.Add(j.ToString)
            End If
        Next

        Meldung = "Es kann vorkommen, dass Sonderartikelnummern zu Vorgängen hinzugebucht werden sollen, dessen Vorgänge aber nicht im büro+ existieren." & vbNewLine
        Meldung = Meldung & "Hier können Sie diese Sonderartikelnummern als 'bearbeitet' markieren."
        lblHinweis.Text = Meldung
        ' Without any configured slot there is no reference value to write, so grid, button, text
        ' box and combo are disabled and the method returns before an index is selected.
        If ComboSonderArtNr.Items.Count = 0 Then
            Meldung = "Es sind keine Sonderartikelnummern hinterlegt. Somit kann hier nichts eingestellt werden."
            MessageBox.Show(Meldung)
            DGVKorrekturen.Enabled = False
            cmdKorrektur.Enabled = False
            txtBestellposition.Enabled = False
            ComboSonderArtNr.Enabled = False
            Return
        End If
        DGVKorrekturen.Enabled = True
        cmdKorrektur.Enabled = True
        txtBestellposition.Enabled = True
        ComboSonderArtNr.Enabled = True
        ' Items were added in ascending order, so index 0 is the lowest configured slot.
        ComboSonderArtNr.SelectedIndex = 0
    End Sub
    Sub Dgvaufbauen()
        'Hier alle Offene Vorgänge anzeigen, bei denen sich in den angegebenen Feldern
        'Keine Eintragung befindet
        DGVKorrekturen.Enabled = False
        cmdKorrektur.Enabled = False
        txtBestellposition.Text = ""

        Dim SQLCode As String = "SELECT " & vbNewLine
        SQLCode = SQLCode & " `s_order`.`ID` as s_order_id," & vbNewLine
        SQLCode = SQLCode & " `s_order`.`ordernumber` as s_order_ordernumber," & vbNewLine
        SQLCode = SQLCode & "   date_format(`s_order`.`ordertime`,'%d.%m.%Y %H:%i:%S')  as Bestellzeit, " & vbNewLine
        SQLCode = SQLCode & " `scswflex`.`screference`," & vbNewLine
        SQLCode = SQLCode & " `scswflex`.`swreffieldname`" & vbNewLine
        SQLCode = SQLCode & " FROM" & vbNewLine
        SQLCode = SQLCode & " `s_order`" & vbNewLine
        ' This is an anti-join. The join matches only markers for the chosen slot, and the later
        ' "swid is null" condition keeps only the orders without such a marker. Markers for other
        ' slots do not exclude an order.
        SQLCode = SQLCode & " LEFT OUTER JOIN `scswflex` ON (`s_order`.`id` = `scswflex`.`swid` and scswflex.screference ='sonderartnr" & MySqlHelper.EscapeString(ComboSonderArtNr.Text.ToString) & "')" & vbNewLine
        SQLCode = SQLCode & " WHERE " & vbNewLine
        SQLCode = SQLCode & " `scswflex`.`swid` is null" & vbNewLine
        ' Orders with ordernumber '0' or status -1 are also left out.
        SQLCode = SQLCode & " and `s_order`.`ordernumber`<>'0'"
        SQLCode = SQLCode & " and `s_order`.`status`<>-1;"
        Call MySQLFillDataset("KORREKTUR", 480, "", SQLCode, "")
        Dim AnzVorgangszeilen As Integer
        ' If the KORREKTUR table is missing, reading Rows throws. The message and the SQL are
        ' logged, and the count is treated as 0, which hides the grid below.
        Try
            AnzVorgangszeilen = MySQLDataset.Tables("KORREKTUR").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler: dgvAufbauen: " & ex.Message & vbNewLine & SQLCode)
            AnzVorgangszeilen = 0
        End Try
        ' With no rows, the grid, label, text box and button are hidden, not just disabled. The
        ' success path makes them visible again, so a later rebuild that finds orders restores
        ' them.
        If AnzVorgangszeilen = 0 Then
            Meldung = "Keine Bestellung gefunden, wo die Sonderartikelnummer: " & ComboSonderArtNr.Text & " nicht schon zugewiesen wurden."
            DGVKorrekturen.Visible = False
            lblBestellposition.Visible = False
            txtBestellposition.Visible = False
            cmdKorrektur.Visible = False
            MessageBox.Show(Meldung)
            Return
        End If
        DGVKorrekturen.Enabled = True
        DGVKorrekturen.Visible = True
        lblBestellposition.Visible = True
        txtBestellposition.Visible = True
        cmdKorrektur.Visible = True
        cmdKorrektur.Enabled = True
        '---------------------------------------------------------------
        DGVKorrekturen.ShowGridHeader = False
        DGVKorrekturen.ShowInsertRow = False
        DGVKorrekturen.ShowRowHeader = False
        DGVKorrekturen.ShowInsertRow = False
        DGVKorrekturen.ShowTotalRow = False
        DGVKorrekturen.ShowFilterRow = False
        DGVKorrekturen.AllowBanding = False
        DGVKorrekturen.AllowDeleting = False
        DGVKorrekturen.DataSource = MySQLDataset.Tables("KORREKTUR")
        DGVKorrekturen.AutoBinding = True
        DGVKorrekturen.DataBind()
        DGVKorrekturen.ShowStatusRow = True
        ' The status row shows the number of loaded orders, e.g. "Anzahl: 12".
        DGVKorrekturen.StatusRowText = "Anzahl: " & MySQLDataset.Tables("KORREKTUR").Rows.Count.ToString
    End Sub
    Private Sub DGVKorrekturen_CellClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVKorrekturen.CellClick
        'Gibt mir den Wert der Ein oder Mehrfachzeile aus, in der ich mich gerade bewege.
        DGVTabellenfelderClick(e)
    End Sub
    Private Sub DGVKorrekturen_RowSelected(sender As Object, e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVKorrekturen.RowSelected
        ' A row selection is forwarded as a synthetic cell click, so both events end in the same
        ' collection logic.
        DGVKorrekturen_CellClick(DGVKorrekturen, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell))
    End Sub
    ''' <summary>
    ''' The Zelle argument is not used. Every grid row is scanned, and column 0 (s_order_id by the
    ''' query's column order) is collected from each selected row. For example, selecting IDs 17 and
    ''' 42 gives "17,42" once the trailing comma is trimmed.
    ''' </summary>
    Sub DGVTabellenfelderClick(ByVal Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)
        Dim VorgangsNr As String = ""
        Dim j As Integer = 0
        For j = 0 To DGVKorrekturen.Rows.Count - 1
            If DGVKorrekturen.Rows(j).Selected = True Then
                VorgangsNr = VorgangsNr & StringNOTDBNull(DGVKorrekturen.Rows(j).Cells(0).Text, "") & ","
            End If
        Next
        If VorgangsNr.EndsWith(",") Then VorgangsNr = Strings.Left(VorgangsNr, VorgangsNr.Length - 1)
        txtBestellposition.Text = VorgangsNr
    End Sub
    Private Sub CmdKorrektur_Click(sender As Object, e As EventArgs) Handles cmdKorrektur.Click
        If txtBestellposition.Text = "" Then
            Meldung = "Keine Zeile mit einer Bestellung ist markiert."
            MessageBox.Show(Meldung)
            Return
        End If
        Meldung = "Sind Sie sicher, dass für die markierten Bestellung die SonderArtNr: " & ComboSonderArtNr.Text & " als bereits abgeholt markiert werden soll?"
        If System.Windows.Forms.MessageBox.Show(Meldung, "löschen?", System.Windows.Forms.MessageBoxButtons.YesNo, 
         System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2, CType(0, 
         System.Windows.Forms.MessageBoxOptions), False) = System.Windows.Forms.DialogResult.Yes Then
            ' The text box can also be edited by hand, so its content is split as is, and each
            ' part is used as an order ID.
            Dim Bestellposition() As String = txtBestellposition.Text.Split(","c)
            Dim SQLCode As String
            PBarFortschritt.Visible = True
            PBarFortschritt.Minimum = 0
            ' The maximum is one more than the ID count, so with 3 IDs the bar ends at 3 of 4
            ' before it is hidden.
            PBarFortschritt.Maximum = Bestellposition.Length + 1
            Dim AnzahlPosition As Integer = 0
            For Each SQLCode In Bestellposition
                ' INSERT IGNORE makes MySQL skip a row that would break a unique key instead of
                ' failing. Both swid and swrefid get the ID, and screference gets the same
                ' 'sonderartnr' plus slot value that the grid query joins on.
                MySQLExecuteSQLNonQuery("insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values " _
                 & " (" & "'s_order'," & "'" & MySqlHelper.EscapeString(SQLCode) & "'," & "'id'," & "'" & MySqlHelper.EscapeString(SQLCode) & "'," & "'sonderartnr" & MySqlHelper.EscapeString(ComboSonderArtNr.Text.ToString) & "');", False)
                AnzahlPosition = AnzahlPosition + 1
                PBarFortschritt.Value = AnzahlPosition
            Next
            PBarFortschritt.Visible = False
            ' The rebuild clears the text box and queries again, so the newly marked orders
            ' disappear from the grid.
            Call Dgvaufbauen()
        End If
    End Sub
    Private Sub CmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        Call Dgvaufbauen()
    End Sub
    Private Sub CmdCSVExport_Click(sender As Object, e As EventArgs) Handles cmdCSVExport.Click
        ' The export uses whatever KORREKTUR currently holds in the shared MySQLDataset, which is
        ' the result of the last rebuild.
        Call ExportDataset2CSV_Dialog(MySQLDataset, "KORREKTUR")
    End Sub
End Class
