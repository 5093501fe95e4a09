' Lists shop orders that have no 'orderid' mapping in scswflex, and lets the user mark them as
' already fetched by inserting such mappings, so the order sync stops picking them up. Dgvaufbauen
' loads the candidates into the shared MySQLDataset table "KORREKTUR" and binds the grid to it.
' Selecting rows writes their ids into TxtBestellung, which CmdKorrektur splits and hands to
' BestellungAlsAbgeholtMarkieren. CmdAllekorrigieren instead takes every loaded row older than
' seven days. CmdRedoOrder deletes the mappings of one order number so it is fetched again, and
' each action rebuilds the grid afterwards.
Imports PureComponents.EntrySet.Controls
Imports PureComponents.EntrySet.Lists
Imports PureComponents.EntrySet
Imports MySql.Data.MySqlClient
Public Class FrmEinstReorgOrderKorrektur
    ''' <summary>
    ''' Logs the call, shows the explanatory hint and then loads the grid, so the list is filled as
    ''' soon as the form appears.
    ''' </summary>
    Private Sub FrmEinstReorgOrderKorrektur_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Orderkorrektur wurde aufgerufen", 999)
        Meldung = "Es kann vorkommen, dass Bestellungen vorhanden sind, die im Shop ungültig sind - z.B. weil die Benutzeradresse dazu im Shop nicht mehr existiert." & vbNewLine
        Meldung += "Bei jedem Bestellung-Sync würde dann versucht werden diese Bestellung abzuholen, was zu Fehlern führt." & vbNewLine
        Meldung += "Hier können Sie diese Bestellung als 'bearbeitet' markieren. - Die Felder 'oder_status' und 'order_cleared' können als Bedingung unter 'Vorgang-> Bedingung' hinterlegt werden."
        lblHinweis.Text = Meldung
        Call Dgvaufbauen()
    End Sub

    ''' <summary>
    ''' Disabling the grid and button and clearing TxtBestellung first means no stale selection can
    ''' be submitted while the list is reloaded or when it turns out empty.
    ''' </summary>
    Sub Dgvaufbauen()
        DGVKorrekturen.Enabled = False
        CmdKorrektur.Enabled = False
        TxtBestellung.Text = ""
        ' The join conditions sit in the ON clause, so every s_order row survives the LEFT JOIN,
        ' and "swrefid is null" then keeps only orders without a matching 's_order'/'orderid'
        ' mapping. Order number '0' and status -1 or 4 are excluded as well.
        Dim ssql = "SELECT "
        ssql += " `s_order`.`id` as s_order_id,
 `s_order`.`userID` as s_order_userid,
 `s_order`.`ordernumber` as s_order_ordernumber,
 `s_order`.`status` as s_order_status,
 `s_order`.`paymentID` as s_order_paymentid,
 `s_order`.`cleared` as s_order_cleared,
 `s_order`.`dispatchID` as s_order_dispatchid,
 `scswflex`.`swtable` as scswflex_swtable,
 `scswflex`.`id` as scswflex_id,
 "
        ' ordertime comes back as text in dd.mm.yyyy hh:mm:ss form, and CmdAllekorrigieren parses
        ' this string back into a date for its seven-day test.
        ssql += " date_format(`s_order`.`ordertime`,'%d.%m.%Y %H:%i:%S') as ordertime 
 FROM
 `s_order`
 LEFT OUTER JOIN `scswflex` ON (`s_order`.`id` = `scswflex`.`swid` and scswflex.swreffieldname='orderid' and scswflex.swtable='s_order')
 where scswflex.swrefid is null 
 and `s_order`.`ordernumber`<>'0' and `s_order`.`status`<>-1"
        ssql += "  and `s_order`.`status`<>4 ;"
        MySQLFillDataset("KORREKTUR", 480, "", ssql, "")
        Dim t As Integer = 0
        ' If the KORREKTUR table was not created, the Rows access throws; the handler hides every
        ' action control, logs the message with the SQL and leaves the form inert.
        Try
            t = MySQLDataset.Tables("KORREKTUR").Rows.Count
        Catch ex As Exception
            Meldung = "Fehler: Keine Bestellung gefunden, die nicht schon zugewiesen wurden."
            DGVKorrekturen.Visible = False
            lblBestellung.Visible = False
            TxtBestellung.Visible = False
            CmdKorrektur.Visible = False
            CmdAllekorrigieren.Visible = False
            pbarFortschritt.Visible = False
            Protokoll.WriteErrorEntry("Es gab einen Fehler: " & ex.Message & vbNewLine & ssql)
            MessageBox.Show(Meldung)
            Exit Sub
        End Try
        ' An empty result hides the same controls as the error path but writes no log entry.
        If t = 0 Then
            Meldung = "Keine Bestellung gefunden, die nicht schon zugewiesen wurden."
            DGVKorrekturen.Visible = False
            lblBestellung.Visible = False
            TxtBestellung.Visible = False
            CmdKorrektur.Visible = False
            CmdAllekorrigieren.Visible = False
            pbarFortschritt.Visible = False
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        DGVKorrekturen.Enabled = True
        DGVKorrekturen.Visible = True
        lblBestellung.Visible = True
        TxtBestellung.Visible = True
        CmdKorrektur.Visible = True
        CmdAllekorrigieren.Visible = True

        CmdKorrektur.Enabled = True
        DGVKorrekturen.ShowGridHeader = False
        DGVKorrekturen.ShowInsertRow = False
        DGVKorrekturen.ShowRowHeader = False
        DGVKorrekturen.ShowInsertRow = False
        DGVKorrekturen.ShowTotalRow = False
        DGVKorrekturen.ShowFilterRow = False
        DGVKorrekturen.AllowBanding = False
        DGVKorrekturen.AllowDeleting = False
        ' The grid is bound straight to the dataset table, so the CSV export and
        ' CmdAllekorrigieren work on exactly the rows shown here.
        DGVKorrekturen.DataSource = MySQLDataset.Tables("KORREKTUR")
        DGVKorrekturen.AutoBinding = True
        DGVKorrekturen.DataBind()
        DGVKorrekturen.ShowStatusRow = True
        DGVKorrekturen.StatusRowText = "Anzahl: " & MySQLDataset.Tables("KORREKTUR").Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Acts on the comma-separated ids in TxtBestellung. The confirmation defaults to No (Button2),
    ''' so pressing Enter cancels.
    ''' </summary>
    Private Sub CmdKorrektur_Click(sender As Object, e As EventArgs) Handles CmdKorrektur.Click
        Dim s As String()
        Dim BestellungAusbuchen As Integer
        Dim BestellungAusbuchenList As New List(Of Integer)
        If TxtBestellung.Text = "" Then
            Meldung = "Keine Zeile mit einer Bestellung ist markiert."
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Meldung = "Sind Sie sicher, dass die markierten Bestellungen als 'bereits abgeholt' markiert werden soll?"
        If MessageBox.Show(Meldung, "löschen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            s = TxtBestellung.Text.Split(","c)
            pbarFortschritt.Visible = True
            pbarFortschritt.Minimum = 0
            pbarFortschritt.Maximum = s.Length + 1
            Dim t As Integer = 0
            BestellungAusbuchenList.Clear()
            ' The Integer loop variable converts each split piece, and duplicates are skipped,
            ' e.g. "12,12,15" becomes [12, 15]. The progress bar only moves on every tenth piece.
            For Each BestellungAusbuchen In s
                If Not BestellungAusbuchenList.Contains(BestellungAusbuchen) Then
                    BestellungAusbuchenList.Add(BestellungAusbuchen)
                End If
                t += 1
                If t Mod 10 = 0 Then pbarFortschritt.Value = t
            Next
            pbarFortschritt.Visible = False
            If BestellungAusbuchenList.Count > 0 Then
                BestellungAlsAbgeholtMarkieren(BestellungAusbuchenList)
            End If
            MessageBox.Show("Die Bestellung(en) wurde ausgebucht - Bestellpositionen, Sonderartikelnummern, Bestellstatus und Versandstatus müssen nun ebenfalls ausgebucht werden.")
            ' Reloading drops the orders that were just mapped, because the query's anti-join now
            ' finds their new scswflex rows.
            Call Dgvaufbauen()
        End If
    End Sub

    ''' <summary>
    ''' Works from the rows already loaded by Dgvaufbauen rather than querying again, so only orders
    ''' in the current list are considered.
    ''' </summary>
    Private Sub CmdAllekorrigieren_Click(sender As Object, e As EventArgs) Handles CmdAllekorrigieren.Click
        Dim BestellungAusbuchen As Integer
        Dim BestellungAusbuchenList As New List(Of Integer)
        Dim J As Integer = 0
        Meldung = "Sollen wirklich alle nicht zuweisbaren Bestellpositionen, die älter sind als 7 Tage automatisch auf 'abgearbeitet' gesetzt werden?"
        If MessageBox.Show(Meldung, "Alle abarbeiten?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        pbarFortschritt.Minimum = 0
        ' If the table is missing, the empty Catch leaves Maximum at its previous value.
        Try
            pbarFortschritt.Maximum = MySQLDataset.Tables("Korrektur").Rows.Count + 1
        Catch ex As Exception

        End Try
        pbarFortschritt.Visible = True
        BestellungAusbuchenList.Clear()
        For Each drow As DataRow In MySQLDataset.Tables("Korrektur").Rows
            ' A row qualifies when ordertime plus seven days lies before Now: an order from eight
            ' days ago is included, one from six days ago is not.
            If DateAdd(DateInterval.Day, 7, DateNOTDBNull(drow("ordertime").ToString, #1/1/1900#)) < Now Then
                BestellungAusbuchen = drow("s_order_id")
                If Not BestellungAusbuchenList.Contains(BestellungAusbuchen) Then
                    BestellungAusbuchenList.Add(BestellungAusbuchen)
                End If
            End If
            J += 1
            If J Mod 10 = 0 Then pbarFortschritt.Value = J
        Next
        pbarFortschritt.Visible = False
        If BestellungAusbuchenList.Count > 0 Then
            BestellungAlsAbgeholtMarkieren(BestellungAusbuchenList)
        End If
        Call Dgvaufbauen()
    End Sub

    ''' <summary>
    ''' Builds multi-row INSERT IGNORE statements into scswflex, with swtable 's_order',
    ''' swreffieldname 'orderid' and the order id as both swid and swrefid. That is exactly the row
    ''' Dgvaufbauen's join looks for. IGNORE lets MySQL skip tuples that would break a unique key
    ''' instead of failing the whole statement.
    ''' </summary>
    Sub BestellungAlsAbgeholtMarkieren(ByVal BestellungAusbuchenList As List(Of Integer))
        Dim sql As String
        Dim BestellungAusbuchen As Integer
        ' The counter starts at 1 and the flush check runs before it is incremented, so a
        ' statement is sent after the 100th, 200th, … id. For 250 ids that means statements of
        ' 100, 100 and 50 tuples.
        Dim BestellungAusbuchen2 As Integer = 1
        pbarFortschritt.Visible = True
        pbarFortschritt.Value = BestellungAusbuchen2
        pbarFortschritt.Maximum = BestellungAusbuchenList.Count + 1
        Dim sql2 As String = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
        sql = sql2
        For Each BestellungAusbuchen In BestellungAusbuchenList
            sql += "("
            sql += "'s_order',"
            sql += BestellungAusbuchen & ","
            sql += "'orderid',"
            sql += BestellungAusbuchen & ","
            sql += "'<manuell_ausgebucht>'),"
            If BestellungAusbuchen2 Mod 100 = 0 Then
                ' Cuts the trailing comma left by the last appended tuple before the statement is
                ' executed.
                sql = Strings.Left(sql, Len(sql) - 1)
                MySQLExecuteSQLNonQuery(sql, False)
                Protokoll.WriteEntry(sql, 10)
                ' Resetting sql to the bare prefix marks the batch as sent, which the check after
                ' the loop relies on.
                sql = sql2
            End If
            BestellungAusbuchen2 += 1
            If BestellungAusbuchen2 Mod 10 = 0 Then pbarFortschritt.Value = BestellungAusbuchen2
        Next
        ' sql differs from the prefix only while tuples are pending. With exactly 100 ids the loop
        ' has already flushed everything and nothing more runs here.
        If sql <> sql2 Then
            sql = Strings.Left(sql, Len(sql) - 1)
            MySQLExecuteSQLNonQuery(sql, False)
            Protokoll.WriteEntry(sql, 10)
        End If
        pbarFortschritt.Visible = False
    End Sub

    ''' <summary>
    ''' Deletes the scswflex mappings of one order so the next sync treats it as new. An empty
    ''' input, which is also what InputBox returns on Cancel, exits without changes.
    ''' </summary>
    Private Sub CmdRedoOrder_Click(sender As Object, e As EventArgs) Handles CmdRedoOrder.Click
        Meldung = "Für Testzwecke kann es sinnvoll sein eine bereits eingelesene Bestellung erneut einzulesen." & vbNewLine
        Meldung += "Damit das funktioniert MUSS der Vorgang im büro+ manuell gelöscht werden." & vbNewLine
        Meldung += "im SCSWFlex wird lediglich hinterlegt, dass die Bestellung erneut geholt wird. Das passiert beim nächsten Bestellung-Sync." & vbNewLine
        Meldung += "Alle Positionen und Sonderartikelnummern zu dieser Bestellung werden ebenfalls neu eingelesen." & vbNewLine
        Meldung += "Geben Sie die Shopware-Bestellnummer ein, die erneut geholt werden soll:"
        Dim OrderNumber As String = InputBox(Meldung, "Bestellung neu einlesen")
        If OrderNumber = "" Then Exit Sub
        Dim ssql As String
        Dim drow As DataRow
        ' The order number is escaped with MySqlHelper.EscapeString because it is placed inside
        ' quotes in the SQL text.
        ssql = "Select id,orderid,ordernumber from s_order_details where s_order_details.ordernumber='" & MySqlHelper.EscapeString(OrderNumber) & "';"
        MySQLFillDataset("sod", 620, "", ssql, "")
        pbarFortschritt.Minimum = 0
        ' Maximum equals the row count; with no matching details it is 0 and the loop simply does
        ' not run.
        pbarFortschritt.Maximum = MySQLDataset.Tables("sod").Rows.Count
        pbarFortschritt.Value = 0
        pbarFortschritt.Visible = True
        Dim t As Integer = 0
        For Each drow In MySQLDataset.Tables("sod").Rows
            ' Removes the mapping of each detail row id, so the positions are read in again
            ' together with the order.
            ssql = "delete from scswflex where swtable='s_order_details' and swid=" & drow("id").ToString
            MySQLExecuteSQLNonQuery(ssql, False)
            Protokoll.WriteEntryProcedure(ssql, 10)
            t += 1
            pbarFortschritt.Value = t
        Next
        ssql = "Select id,ordernumber from s_order where s_order.ordernumber='" & MySqlHelper.EscapeString(OrderNumber) & "';"
        MySQLFillDataset("so", 610, "", ssql, "")

        pbarFortschritt.Minimum = 0
        pbarFortschritt.Maximum = MySQLDataset.Tables("so").Rows.Count
        pbarFortschritt.Value = 0
        pbarFortschritt.Visible = True
        t = 0
        ' For each s_order row with that number, both its 's_order' mapping and its 'VORGANG'
        ' mapping are removed, keyed by the s_order id.
        For Each drow In MySQLDataset.Tables("so").Rows
            ssql = "delete from scswflex where swtable='s_order' and swid=" & drow("id").ToString
            MySQLExecuteSQLNonQuery(ssql, False)
            Protokoll.WriteEntryProcedure(ssql, 10)
            ssql = "delete from scswflex where swtable='VORGANG' and swid=" & drow("id").ToString
            MySQLExecuteSQLNonQuery(ssql, False)
            Protokoll.WriteEntryProcedure(ssql, 10)
            t += 1
            pbarFortschritt.Value = t
        Next
        pbarFortschritt.Visible = False
        ' Once its 's_order' mapping is gone, the order shows up in the rebuilt list again until
        ' the sync fetches it.
        Call Dgvaufbauen()
        Meldung = "Die Bestellung " & OrderNumber & " wird beim nächsten Sync neu eingelesen. Bitte daran denken diese zunächst im büro+ zu löschen."
        MessageBox.Show(Meldung)
    End Sub

    Private Sub CmdCSVExport_Click(sender As Object, e As EventArgs) Handles CmdCSVExport.Click
        ' Exports the same KORREKTUR table that the grid is bound to.
        Call ExportDataset2CSV_Dialog(MySQLDataset, "KORREKTUR")
    End Sub

    ''' <summary>
    ''' Rebuilds TxtBestellung from the first cell of every selected row, which holds s_order_id as
    ''' the first query column. The ids are sorted and comma-joined, e.g. selected ids 7 and 3 give
    ''' "3,7".
    ''' </summary>
    Private Sub DGVKorrekturen_RowSelecting(sender As Object, e As LightGrid.RowSelectingEventArgs) Handles DGVKorrekturen.RowSelecting
        Dim BestellungAusbuchen As Integer
        Dim BestellungAusbuchenList As New List(Of Integer)
        For Each i As Integer In DGVKorrekturen.Rows.SelectedIndicies
            BestellungAusbuchenList.Add(DGVKorrekturen.Rows.Item(i).Cells(0).Text)
        Next
        BestellungAusbuchenList.Sort()
        Dim s As String = ""
        For Each BestellungAusbuchen In BestellungAusbuchenList
            s += BestellungAusbuchen.ToString & ","
        Next
        ' Trims the trailing comma; with no selection the text stays empty, which CmdKorrektur
        ' rejects.
        If s.EndsWith(",") Then
            s = Strings.Left(s, Len(s) - 1)
        End If
        TxtBestellung.Text = s
    End Sub

End Class
