''' <summary>
''' Lists order positions (s_order_details rows) that have no matching entry in scswflex and lets
''' the user mark them as handled by inserting such entries, so later order syncs stop picking them
''' up. Dgvaufbauen loads the unmatched positions into the shared MySQLDataset table "KORREKTUR" and
''' binds it to the grid. Selecting rows writes their IDs into TxtBestellposition, and both buttons
''' collect IDs and pass them to BestellPosAlsAbgeholtMarkieren. After marking, the list is rebuilt,
''' so the marked positions drop out because they now have a scswflex entry.
''' </summary>
Public Class FrmEinstReorgPosKorrektur
    Private Sub FrmEinstReorgKorrektur_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Poskorrektur wurde aufgerufen", LogLevel.LogLevelInfo)

        Meldung = "Es kann vorkommen, dass Bestellpositionen vorhanden sind, die keinem gültigen Vorgang im büro+ mehr zuzuordnen sind." & vbNewLine
        Meldung += "Bei jedem Bestellung-Sync würde dann versucht werden diese Positionen abzuholen, was zu Fehlern führt." & vbNewLine
        Meldung += "Hier können Sie diese Bestellpositionen als 'bearbeitet' markieren."
        lblHinweis.Text = Meldung

        '#### Übersicht abholbereiter Bestellungen im WaWi
        Dgvaufbauen()
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from the database and is called both on first show and after every marking
    ''' run, so it always starts by resetting the controls.
    ''' </summary>
    Sub Dgvaufbauen()
        '#### DGV anzeigen
        DGVKorrekturen.Enabled = False
        CmdKorrektur.Enabled = False
        TxtBestellposition.Text = ""

        '#### Daten aus MySQL abholen und ins Dataset eintragen 
        Dim mySQL As String = "SELECT "
        mySQL += " `s_order_details`.`ID` AS `sorderdetails_id`,"
        mySQL += " `s_order_details`.`ordernumber`,"
        mySQL += " date_format(`s_order`.`ordertime`,'%d.%m.%Y %H:%i:%S') as scswflex_ordertime,"
        mySQL += " `s_order_details`.`articleordernumber`,"
        mySQL += " `s_order_details`.`price`"
        mySQL += " FROM"
        mySQL += " `s_order_details`"
        ' The left join on scswflex plus the IS NULL filter below keeps only positions without a
        ' scswflex row, which is exactly what BestellPosAlsAbgeholtMarkieren inserts. Because
        ' s_order is also left-joined, a position without an order gets a NULL status, and "status
        ' <> -1" is then not true, so such positions are excluded too.
        mySQL += " LEFT OUTER JOIN `scswflex` ON (`s_order_details`.`ID` = `scswflex`.`swid` and `scswflex`.`swtable` = 's_order_details')"
        mySQL += " LEFT OUTER JOIN `s_order` ON (`s_order_details`.`orderID` = `s_order`.`id`)"
        mySQL += " WHERE"
        mySQL += " `scswflex`.`swid` IS NULL"
        mySQL += " AND `s_order_details`.`ordernumber` <> '0' AND "
        mySQL += " `s_order`.`status` <> -1;"
        MySQLFillDataset("KORREKTUR", 480, "", mySQL, "")
        Protokoll.WriteEntryProcedure(mySQL, LogLevel.LogLevelSQL)

        Dim AnzahlKorrektur As Integer
        Try
            ' If the fill produced no "KORREKTUR" table, the lookup throws and the count falls
            ' back to 0, which hides the editing controls.
            AnzahlKorrektur = MySQLDataset.Tables("KORREKTUR").Rows.Count
        Catch ex As Exception
            AnzahlKorrektur = 0
            Protokoll.WriteErrorEntry("Fehler: dgvAufbauen: " & ex.Message & vbNewLine & mySQL)
        End Try
        If AnzahlKorrektur = 0 Then
            Meldung = "Keine Bestellpositionen gefunden, die nicht schon zugewiesen wurden."
            DGVKorrekturen.Visible = False
            LblBestellposition.Visible = False
            TxtBestellposition.Visible = False
            CmdKorrektur.Visible = False
            CmdAllekorrigieren.Visible = False
            MessageBox.Show(Meldung)
        Else
            DGVKorrekturen.Enabled = True
            LblBestellposition.Visible = True
            TxtBestellposition.Visible = True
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
            DGVKorrekturen.DataSource = MySQLDataset.Tables("KORREKTUR")
            DGVKorrekturen.AutoBinding = True
            DGVKorrekturen.DataBind()

            DGVKorrekturen.ShowStatusRow = True
            ' The status row shows the row count, e.g. "Anzahl: 12" for twelve unmatched
            ' positions.
            DGVKorrekturen.StatusRowText = "Anzahl: " + MySQLDataset.Tables("KORREKTUR").Rows.Count.ToString
        End If
    End Sub

    Private Sub CmdKorrektur_Click(sender As Object, e As EventArgs) Handles CmdKorrektur.Click
        Dim i As Integer
        Dim BestellPositionen() As String
        Dim BestellPositionenIDs As List(Of Integer) = New List(Of Integer)
        Dim zaehler As Integer

        ' TxtBestellposition is filled by the RowSelecting handler, so an empty text means nothing
        ' is selected.
        If TxtBestellposition.Text = "" Then
            Meldung = "Keine Zeile mit einer Bestellposition ist markiert."
            MessageBox.Show(Meldung)
            Exit Sub
        End If

        Meldung = "Sind Sie sicher, dass die markierten Bestellpositionen als 'bereits abgeholt' markiert werden soll?"
        If MessageBox.Show(Meldung, "löschen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                     MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            BestellPositionen = TxtBestellposition.Text.Split(","c)
            '#### Fortschrittsanzeige aktivieren
            pbarFortschritt.Visible = True
            pbarFortschritt.Minimum = 0
            ' Maximum is one above the entry count, so the Value set in the loop never exceeds it.
            pbarFortschritt.Maximum = BestellPositionen.Length + 1

            zaehler = 0
            BestellPositionenIDs.Clear()
            For Each s As String In BestellPositionen
                ' Each comma-separated entry must be an integer. Empty entries are skipped, and a
                ' non-numeric entry cancels the run with a message.
                If s.Trim() = "" Then Continue For
                Try
                    i = CType(s, Integer)
                Catch ex As Exception
                    pbarFortschritt.Visible = False
                    MessageBox.Show("Ungültige Bestellposition: " & s)
                    Exit Sub
                End Try
                ' Duplicate IDs typed by hand are added only once.
                If Not (BestellPositionenIDs.Contains(i)) Then BestellPositionenIDs.Add(i)
                '#### Fortschrittsanzeige aktualisieren
                zaehler += 1
                ' The bar only moves every tenth entry, e.g. to 10 and 20 for 25 entries.
                If zaehler Mod 10 = 0 Then pbarFortschritt.Value = zaehler
            Next
            '#### Fortschrittsanzeige zurücksetzen
            pbarFortschritt.Visible = False

            '#### Alle gefundenen als abgeholt markieren
            If BestellPositionenIDs.Count > 0 Then
                BestellPosAlsAbgeholtMarkieren(BestellPositionenIDs)
            End If

            MessageBox.Show("Die Bestellposition(en) wurde ausgebucht.")
            '#### Übersicht abholbereiter Bestellungen im WaWi
            Dgvaufbauen()
        End If
    End Sub

    ''' <summary>
    ''' Marks every listed position whose order time is more than seven days old, without any row
    ''' selection.
    ''' </summary>
    Private Sub CmdAllekorrigieren_Click(sender As Object, e As EventArgs) Handles CmdAllekorrigieren.Click
        Dim zaehler As Integer
        Dim ID_tmp As Integer
        Dim BestellPositionenIDs As List(Of Integer) = New List(Of Integer)

        Meldung = "Sollen wirklich alle nicht zuweisbaren Bestellpositionen, die älter sind als 7 Tage automatisch auf 'abgearbeitet' gesetzt werden?"
        If MessageBox.Show(Meldung, "Alle abarbeiten?", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        '#### Fortschrittsanzeige aktivieren
        pbarFortschritt.Minimum = 0
        Try
            ' Counts the rows of the table loaded by Dgvaufbauen. A DataSet table lookup ignores
            ' case when no exactly matching name exists, so "Korrektur" finds "KORREKTUR".
            pbarFortschritt.Maximum = MySQLDataset.Tables("Korrektur").Rows.Count + 1
        Catch ex As Exception
        End Try
        pbarFortschritt.Visible = True

        BestellPositionenIDs.Clear()
        For Each row As DataRow In MySQLDataset.Tables("Korrektur").Rows
            ' The order time is read back from its formatted text with 1.1.1900 as fallback. For
            ' an order time of 01.03. at 10:00, adding 7 days gives 08.03. at 10:00, so the
            ' position is taken once Now is later than that.
            If DateAdd(DateInterval.Day, 7, DateNOTDBNull(row("scswflex_ordertime").ToString(), #1/1/1900#)) < Now Then
                ID_tmp = CInt(row("sorderdetails_id"))
                If Not (BestellPositionenIDs.Contains(ID_tmp)) Then
                    BestellPositionenIDs.Add(ID_tmp)
                End If
            End If
            zaehler += 1
            pbarFortschritt.Value = zaehler
        Next
        '#### Fortschrittsanzeige zurücksetzen
        pbarFortschritt.Visible = False

        '#### Alle gefundenen als abgeholt markieren
        If BestellPositionenIDs.Count > 0 Then
            BestellPosAlsAbgeholtMarkieren(BestellPositionenIDs)
        End If

        '#### Übersicht abholbereiter Bestellungen im WaWi
        Dgvaufbauen()
    End Sub

    ''' <summary>
    ''' Writes one scswflex row per ID with swtable 's_order_details', which makes the query in
    ''' Dgvaufbauen skip these positions from then on.
    ''' </summary>
    Sub BestellPosAlsAbgeholtMarkieren(BestellposAusbuchenList As List(Of Integer))
        Dim mySQL_LOOP, mySQL_basic As String
        ' The counter starts at 1, so it equals the number of the value tuple just appended when
        ' the batch check runs.
        Dim zaehler As Integer = 1

        '#### Fortschrittsanzeige aktivieren
        pbarFortschritt.Visible = True
        pbarFortschritt.Value = zaehler
        pbarFortschritt.Maximum = BestellposAusbuchenList.Count + 1

        '#### Alle Bestellpositionen als abgeholt markieren
        mySQL_basic = "insert ignore into scswflex (swtable,screference,swid,swreffieldname,swrefid) values "
        mySQL_LOOP = mySQL_basic
        For Each s As Integer In BestellposAusbuchenList
            mySQL_LOOP += "("
            mySQL_LOOP += "'s_order_details',"
            mySQL_LOOP += "'<manuell_ausgebucht>',"
            mySQL_LOOP += s.ToString & ","
            mySQL_LOOP += "'id',"
            mySQL_LOOP += s.ToString & "),"
            ' Statements are sent in batches of 100 tuples. For 250 IDs, the batches are sent
            ' after the 100th and 200th tuple, and the remaining 50 are sent after the loop.
            If zaehler Mod 100 = 0 Then
                ' Removes the trailing comma of the last tuple so the VALUES list is valid.
                mySQL_LOOP = Strings.Left(mySQL_LOOP, Len(mySQL_LOOP) - 1)
                MySQLExecuteSQLNonQuery(mySQL_LOOP, False)
                Protokoll.WriteEntry(mySQL_LOOP, LogLevel.LogLevelSQL)
                mySQL_LOOP = mySQL_basic
            End If
            zaehler += 1
            If zaehler Mod 10 = 0 Then pbarFortschritt.Value = zaehler
        Next
        ' Only sends a final statement if tuples were appended since the last batch, so an empty
        ' VALUES list is never executed.
        If mySQL_LOOP <> mySQL_basic Then
            mySQL_LOOP = Strings.Left(mySQL_LOOP, Len(mySQL_LOOP) - 1)
            MySQLExecuteSQLNonQuery(mySQL_LOOP, False)
            Protokoll.WriteEntry(mySQL_LOOP, LogLevel.LogLevelSQL)
        End If

        '#### Fortschrittsanzeige zurücksetzen
        pbarFortschritt.Visible = False
    End Sub

    Private Sub CmdCSVExport_Click(sender As Object, e As EventArgs) Handles CmdCSVExport.Click
        ' Exports the same "KORREKTUR" table that the grid shows.
        ExportDataset2CSV_Dialog(MySQLDataset, "KORREKTUR")
    End Sub

    Private Sub DGVKorrekturen_RowSelecting(sender As Object, e As PureComponents.EntrySet.Lists.LightGrid.RowSelectingEventArgs) Handles DGVKorrekturen.RowSelecting
        Dim SelectedIndicies As List(Of Integer) = New List(Of Integer)
        Dim i As Integer
        Dim mystring As String

        ' Collects the first cell of every selected row as an integer ID, so the text box holds
        ' the whole current selection, not just the newly clicked row.
        For Each i In DGVKorrekturen.Rows.SelectedIndicies
            SelectedIndicies.Add(CInt(DGVKorrekturen.Rows.Item(i).Cells.Item(0).Text))
        Next
        ' Sorting gives an ascending ID list, e.g. rows with IDs 17 and 5 produce "5,17".
        SelectedIndicies.Sort()
        mystring = ""
        For Each i In SelectedIndicies
            mystring += i.ToString + ","
        Next
        ' Removes the trailing comma. With no selection the text stays empty, which
        ' CmdKorrektur_Click rejects.
        If mystring.EndsWith(",") Then mystring = Strings.Left(mystring, Len(mystring) - 1)
        TxtBestellposition.Text = mystring
    End Sub
End Class
