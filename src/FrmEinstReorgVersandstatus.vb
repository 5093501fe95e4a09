''' <summary>
''' Lists shop orders that have no shipping-status marker yet and lets the user mark selected
''' orders, or all orders older than 30 days, so that later order syncs no longer try to fetch their
''' shipping status. Dgvaufbauen runs the query into the shared dataset table "KORREKTUR" and binds
''' the grid to it; the mark buttons, the bulk run and the CSV export all read that same table. A
''' mark inserts a row into scswflex with the reference 'versandstatus', which is exactly what the
''' query's anti-join excludes. Because of that, each mark action ends by calling Dgvaufbauen so the
''' marked orders leave the grid.
''' </summary>
Public Class FrmEinstReorgVersandstatus
    Private Sub FrmEinstReorgVersandstatus_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Versandstatus wurde aufgerufen", 999)

        ' The label only becomes visible when the program parameter "UseAPI" reads as true;
        ' otherwise it is hidden explicitly.
        If mdlFBDatenbank.FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing) Then
            LblKeineShopstatusÄnderung.Visible = True
        Else
            LblKeineShopstatusÄnderung.Visible = False
        End If

        Meldung = "Angezeigt werden alle Bestellungen, deren Versandstatus noch offen ist." & vbNewLine
        Meldung &= "Bei jedem Bestellung-Sync wird versucht für diese Bestellungen den Versandstatus zu ermitteln." & vbNewLine
        Meldung &= "Hier können Sie hinterlegen, dass für bereits erledigte Bestellungen nicht erneut versucht wird den Versandstatus zu ermitteln."
        lblHinweis.Text = Meldung



        Dgvaufbauen()
    End Sub

    ''' <summary>
    ''' Controls are disabled and the text box is cleared first. They are re-enabled only after the
    ''' query returns at least one row, so an empty or failed load leaves them disabled.
    ''' </summary>
    Public Sub Dgvaufbauen()
        DGVKorrekturen.Enabled = False
        cmdKorrektur.Enabled = False
        txtBestellung.Text = ""
        Dim select_sql As String = "SELECT "
        select_sql &= " `s_order`.`ID` as s_order_id,"
        select_sql &= " `s_order`.`ordernumber` as Bestellnummer,"
        select_sql &= " date_format(`s_order`.`ordertime`,'%d.%m.%Y %H:%i:%S') as Bestellzeit,"
        select_sql &= " `s_order`.`dispatchID` as VersandID,"
        select_sql &= " `s_premium_dispatch`.`name` as Versandart "
        select_sql &= " FROM"
        select_sql &= " `s_order`"
        ' The LEFT JOIN combined with "scswflex.id is null" below keeps only orders that have no
        ' scswflex row with screference 'versandstatus', meaning orders that were never marked.
        select_sql &= " LEFT OUTER JOIN `scswflex` ON (`s_order`.`ID` = `scswflex`.`swid` and scswflex.screference ='versandstatus')"
        ' A LEFT JOIN is used so orders whose dispatchID has no matching dispatch row still
        ' appear, with a null Versandart.
        select_sql &= "    LEFT OUTER JOIN `s_premium_dispatch` ON (`s_order`.`dispatchID` = `s_premium_dispatch`.`id`)"
        select_sql &= " WHERE "
        select_sql &= " `scswflex`.`id` is null"
        select_sql &= " and s_order.ordernumber<>'0';"

        Protokoll.WriteEntry(select_sql, 10)
        Call mdlMySQLDatenbank.MySQLFillDataset("KORREKTUR", 480, "", select_sql, "")

        Dim anzahl As Integer
        Try
            ' If the table is missing or the query failed, the exception is logged together with
            ' the SQL, and the failure is handled the same way as an empty result.
            anzahl = mdlMySQLDatenbank.MySQLDataset.Tables("KORREKTUR").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler: dgvAufbauen: " & ex.Message & vbNewLine & select_sql)
            anzahl = 0
        End Try
        If anzahl = 0 Then
            Meldung = "Keine Bestellung gefunden, deren Versandstatus nicht schon geprüft wurde."
            DGVKorrekturen.Visible = False
            lblBestellung.Visible = False
            txtBestellung.Visible = False
            cmdKorrektur.Visible = False
            cmdAllekorrigieren.Visible = False
            pbarFortschritt.Visible = False
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        DGVKorrekturen.Enabled = True
        DGVKorrekturen.ShowGridHeader = False
        DGVKorrekturen.ShowInsertRow = False
        DGVKorrekturen.ShowRowHeader = False
        DGVKorrekturen.ShowInsertRow = False
        DGVKorrekturen.ShowTotalRow = False
        DGVKorrekturen.ShowFilterRow = False
        DGVKorrekturen.AllowBanding = False
        DGVKorrekturen.AllowDeleting = False
        DGVKorrekturen.AllowSorting = True
        DGVKorrekturen.AllowRowHeightChange = False
        DGVKorrekturen.AllowDrop = False
        DGVKorrekturen.AllowCellMerge = False
        DGVKorrekturen.AllowBanding = False
        DGVKorrekturen.AllowColumnWidthChange = True
        DGVKorrekturen.DataSource = mdlMySQLDatenbank.MySQLDataset.Tables("KORREKTUR")
        DGVKorrekturen.ShowFxText = False
        DGVKorrekturen.ShowFxRow = False
        DGVKorrekturen.ShowFilterRow = False
        DGVKorrekturen.AutoBinding = True
        DGVKorrekturen.DataBind()

        DGVKorrekturen.ShowStatusRow = True
        ' The count comes from the bound DataTable, so it shows all loaded rows, not only those
        ' left visible by grid sorting.
        DGVKorrekturen.StatusRowText = "Anzahl: " & mdlMySQLDatenbank.MySQLDataset.Tables("KORREKTUR").Rows.Count.ToString
        cmdKorrektur.Enabled = True
    End Sub

    Private Sub DGVKorrekturen_CellClick(source As Object, e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVKorrekturen.CellClick
        DGVTabellenfelderClick(e)
    End Sub

    Private Sub DGVKorrekturen_RowSelected(sender As Object, e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVKorrekturen.RowSelected
        ' Selecting a row via the keyboard or code goes through the same path as a mouse click, so
        ' the text box always reflects the current selection.
        DGVKorrekturen_CellClick(DGVKorrekturen, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell))
    End Sub


    ''' <summary>
    ''' The argument is never read, which is why callers may pass Nothing. The method takes the
    ''' first cell of every selected row, which is s_order_id because it is the first column in the
    ''' query, and joins the values with commas. For example, rows with IDs 12 and 15 give "12,15".
    ''' </summary>
    Public Sub DGVTabellenfelderClick(Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)
        Dim myString As String = ""
        Dim i As Integer = 0
        For i = 0 To DGVKorrekturen.Rows.Count - 1
            If DGVKorrekturen.Rows(i).Selected Then
                myString &= StringNOTDBNull(DGVKorrekturen.Rows(i).Cells(0).Text, "") & ","
            End If
        Next
        If myString.EndsWith(",") Then
            myString = Strings.Left(myString, myString.Length - 1)
        End If
        txtBestellung.Text = myString
    End Sub

    Private Sub CmdKorrektur_Click(sender As Object, e As EventArgs) Handles cmdKorrektur.Click
        ' Re-reads the grid selection so the IDs written below match what is selected now, not an
        ' older text box value.
        DGVTabellenfelderClick(Nothing)

        If txtBestellung.Text = "" Then
            Meldung = "Keine Zeile mit einer Bestellung ist markiert."
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Meldung = "Sind Sie sicher, dass die markierten Bestellungen nie mehr bzgl. Versandstatus geprüft werden sollen?"
        Dim dlgErg As DialogResult = MessageBox.Show(Meldung, "Versandstatus setzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If dlgErg = DialogResult.Yes Then
            Dim insert_sql As String
            Dim myStellungen() As String = txtBestellung.Text.Split(","c)
            pbarFortschritt.Visible = True
            pbarFortschritt.Minimum = 0
            ' The maximum is one more than the count, so with 3 IDs it is 4 while the last value
            ' set is 3, and the bar never fills completely.
            pbarFortschritt.Maximum = myStellungen.Length + 1
            Dim i As Integer = 0
            For Each myString As String In myStellungen
                ' "insert ignore" lets MySQL skip a row that would violate a unique key instead of
                ' raising an error. Each ID is escaped because it comes from the editable text
                ' box.
                insert_sql = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                insert_sql &= " ("
                insert_sql &= "'s_order',"
                insert_sql &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(myString) & "',"
                insert_sql &= "'',"
                insert_sql &= "'',"
                insert_sql &= "'versandstatus');"
                MySQLExecuteSQLNonQuery(insert_sql, False)
                Protokoll.WriteEntry(insert_sql, 10)
                i += 1
                pbarFortschritt.Value = i
            Next

            pbarFortschritt.Visible = False
            ' Reloading the grid drops the newly marked orders, because they now match the
            ' anti-join filter.
            Dgvaufbauen()
        End If

    End Sub

    Private Sub CmdAllekorrigieren_Click(sender As Object, e As EventArgs) Handles cmdAllekorrigieren.Click
        Meldung = "Sollen wirklich alle Bestellungen, die älter sind als 30 Tage automatisch so gesetzt werden, dass der Versandstatus nicht erneut geprüft wird?"
        Dim dlgRes As DialogResult = MessageBox.Show(Meldung, "Alle abarbeiten?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If dlgRes = DialogResult.No Then Exit Sub


        Dim insert_sql As String
        Dim i As Integer = 0
        pbarFortschritt.Minimum = 0
        Try
            ' This finds the same table that Dgvaufbauen filled, because DataSet table lookup
            ' falls back to a case-insensitive match. Any error setting the maximum is swallowed.
            pbarFortschritt.Maximum = mdlMySQLDatenbank.MySQLDataset.Tables("Korrektur").Rows.Count + 1
        Catch ex As Exception

        End Try
        pbarFortschritt.Visible = True
        For Each row As DataRow In mdlMySQLDatenbank.MySQLDataset.Tables("Korrektur").Rows
            ' Bestellzeit holds the dd.mm.yyyy string built by the query and is parsed back here,
            ' with the 1900 date passed as the fallback. Example: an order at 01.03 plus 30 days
            ' is 31.03, which is earlier than now on 05.04, so the order gets marked. Now includes
            ' the time of day.
            If DateAdd(DateInterval.Day, 30, DateNOTDBNull(row.Item("Bestellzeit").ToString, #1/1/1900#)) < Now Then
                Protokoll.WriteEntry("Bestellnummer: " & StringNOTDBNull(row.Item("Bestellnummer"), "") _
                                     & " erkanntes Datum: " & DateNOTDBNull(row.Item("Bestellzeit").ToString, #1/1/1900#).ToString _
                                     & " + 30 Tage = " & DateAdd(DateInterval.Day, 30, DateNOTDBNull(row.Item("Bestellzeit").ToString, #1/1/1900#)) _
                                     & " heutiges Datum: " & Now.ToString, 999)
                insert_sql = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                insert_sql &= " ("
                insert_sql &= "'s_order',"
                ' The order's s_order_id is used, not the order number, which matches the swid
                ' column the anti-join compares against.
                insert_sql &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(row.Item("s_order_id").ToString) & "',"
                insert_sql &= "'',"
                insert_sql &= "'',"
                insert_sql &= "'versandstatus');"
                MySQLExecuteSQLNonQuery(insert_sql, False)
                Protokoll.WriteEntry(insert_sql, 10)
            End If

            ' The counter advances for every scanned row, whether it was marked or not, so the
            ' progress bar tracks rows checked.
            i += 1
            pbarFortschritt.Value = i
        Next
        pbarFortschritt.Visible = False
        Dgvaufbauen()
    End Sub

    Private Sub CmdCSVExport_Click(sender As Object, e As EventArgs) Handles cmdCSVExport.Click
        ' Exports the last loaded "KORREKTUR" table, so a bulk run without a later reload would
        ' export data that has since been marked.
        ExportDataset2CSV_Dialog(mdlMySQLDatenbank.MySQLDataset, "KORREKTUR")
    End Sub
End Class
