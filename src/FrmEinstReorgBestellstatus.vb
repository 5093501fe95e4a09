' Lets the user force a status onto shop orders that are still open. It lists orders from the
' shop's MySQL tables whose status is not one flagged CHECKNEVERAGAIN in the Ablaufbestellstatus
' table, next to a list of available statuses. Clicking a status row stores its id in
' lblBestellstatus and relabels cmdKorrektur, while clicking order rows collects their ids into
' txtBestellung. The two command handlers write the chosen status either through the shop HTTP
' helper or by a direct UPDATE on s_order, depending on the UseAPI parameter, and then call
' Dgvaufbauen to reload the list. Messages pass through the shared Meldung variable, and loaded
' tables live in the shared MySQLDataset and FBDataset.
Imports PureComponents.EntrySet.Lists

Public Class FrmEinstReorgBestellstatus

    Private Sub FrmEinstReorgBestellstatus_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim strsqlstatement As String
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Bestellstatus wurde aufgerufen", 999)
        ' The hint about shop status changes is shown only when UseAPI is set, the same parameter
        ' that picks the update branch in both command handlers.
        If FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing) Then
            LblHinweisShopstatusÄnderung.Visible = True
        Else
            LblHinweisShopstatusÄnderung.Visible = False
        End If
        Meldung = "Angezeigt werden alle Bestellungen, die noch keinen finalen Bestellstatus haben." & vbCrLf
        Meldung &= "Bei jedem Bestellung-Sync wird versucht diesen Bestellungen einen finalen Status zuzuweisen." & vbCrLf
        Meldung &= "Hier können Sie den Bestellstatus auf einen ausgewählten Wert setzen - damit der Bestellstatus - von vielleicht längst abgearbeiteten Bestellungen auf 'final' gesetzt wird."
        lblHinweis.Text = Meldung
        ' The order list is loaded before the status list, and Dgvaufbauen keeps the buttons
        ' disabled until it has rows to show.
        Call Dgvaufbauen()
        ' Loads the selectable target statuses of group 'state', leaving out id -1. Column 0 is
        ' the id and column 1 the description, and DGVBestellstatusTabellClick relies on that
        ' order.
        strsqlstatement = "select id,description from s_core_states where s_core_states.group='state' and id<>-1;"
        MySQLFillDataset("s_core_states", 470, "", strsqlstatement, "")

        DGVBestellstatus.Enabled = True
        DGVBestellstatus.Visible = True

        DGVBestellstatus.ShowGridHeader = False
        DGVBestellstatus.ShowInsertRow = False
        DGVBestellstatus.ShowRowHeader = False
        DGVBestellstatus.ShowInsertRow = False
        DGVBestellstatus.ShowTotalRow = False
        DGVBestellstatus.ShowFilterRow = False
        DGVBestellstatus.AllowBanding = False
        DGVBestellstatus.AllowDeleting = False
        DGVBestellstatus.ShowStatusRow = True
        DGVBestellstatus.ShowStatusRow = False
        DGVBestellstatus.AllowSorting = False
        DGVBestellstatus.AllowRowHeightChange = False
        DGVBestellstatus.AllowDrop = False
        DGVBestellstatus.AllowCellMerge = False
        DGVBestellstatus.AllowBanding = False
        DGVBestellstatus.AllowColumnWidthChange = False
        DGVBestellstatus.DataSource = MySQLDataset.Tables("s_core_states")
        DGVBestellstatus.ShowFxText = False
        DGVBestellstatus.ShowFxRow = False
        DGVBestellstatus.ShowFilterRow = False
        DGVBestellstatus.AutoBinding = True
        DGVBestellstatus.DataBind()
        ' Both columns are read-only because the grid only serves as a picker.
        DGVBestellstatus.Columns(0).ReadOnly = True
        DGVBestellstatus.Columns(1).ReadOnly = True
        DGVBestellstatus.Columns(0).Width = 40
        DGVBestellstatus.Columns(1).Width = 130
        DGVBestellstatus.Columns(0).TextAlignment = ContentAlignment.MiddleRight
        DGVBestellstatus.Columns(1).TextAlignment = ContentAlignment.MiddleLeft
        DGVBestellstatus.Columns(0).TextCellAlignment = ContentAlignment.MiddleRight
        DGVBestellstatus.Columns(1).TextCellAlignment = ContentAlignment.MiddleLeft
        ' This is placeholder text until DGVBestellstatusTabellClick puts the chosen description
        ' in.
        cmdKorrektur.Text = "Bestellung auf ??? setzen"
        ' An empty lblBestellstatus means no status is chosen, and both command handlers stop with
        ' a message in that case.
        lblBestellstatus.Text = ""
        ' Outside the IDE the label is shrunk to nothing but keeps its Text, which the command
        ' handlers read as the chosen status id.
        If Not IsIde() Then lblBestellstatus.Size = New Size(0, 0)
    End Sub

    ''' <summary>
    ''' The grid, cmdKorrektur and cmdAllekorrigieren are disabled first. An early exit therefore leaves no button
    ''' acting on a stale list.
    ''' </summary>
    Sub Dgvaufbauen()
        Dim strsqlstatement As String
        With DGVKorrekturen
            .Enabled = False
            cmdKorrektur.Enabled = False
            cmdAllekorrigieren.Enabled = False
            ' Clearing the id list means CmdKorrektur_Click finds nothing selected until rows are
            ' picked in the new list.
            txtBestellung.Text = ""
        End With
        strsqlstatement = "Select * from Ablaufbestellstatus order by Ablaufbestellstatus.pos;"
        ' Loads the status flow table in pos order into FBDataset, and its CHECKNEVERAGAIN rows
        ' decide which statuses the query below excludes.
        FBFillDataset("Ablaufbestellstatus", 260, "", strsqlstatement, "", Nothing, Nothing)
        Dim CHECKABLAUFBESTELLSTATUS_rows As DataRow
        Try
            ' With no flow rows the WHERE clause could not tell open statuses from final ones, so
            ' the method logs and returns with the grid and buttons still disabled.
            If FBDataset.Tables("Ablaufbestellstatus").Rows.Count = 0 Then
                Meldung = "Da stimmt was nicht beim Prüfen vom Ablaufbestellstatus - die Datenbanktabelle kann nicht eingelesen werden."
                Protokoll.WriteErrorEntry(Meldung)
                Exit Sub
            End If

        Catch ex As Exception
        End Try

        strsqlstatement = " SELECT "
        strsqlstatement &= "   `s_order`.`id` as s_order_id,"
        strsqlstatement &= "   `s_order`.`ordernumber` as Bestellnummer,"
        strsqlstatement &= "   date_format(`s_order`.`ordertime`,'%d.%m.%Y %H:%i:%S') as Bestellzeit,"
        strsqlstatement &= "   `s_order`.`status` as Bestellstatus,"
        strsqlstatement &= "   `s_order`.`userID` as userID,"
        strsqlstatement &= "   `s_user`.`email` as eMail,"
        strsqlstatement &= "   `s_user_billingaddress`.`company` as Firma,"
        strsqlstatement &= "   `s_user_billingaddress`.`firstname` as Vorname,"
        strsqlstatement &= "   `s_user_billingaddress`.`lastname` as Nachname,"
        strsqlstatement &= "   `s_user_billingaddress`.`city` as Ort"
        strsqlstatement &= " FROM"
        strsqlstatement &= "   `s_order`"
        ' The left joins keep orders that have no matching user or billing address, leaving those
        ' fields null, and an order appears once per billing-address row of its user.
        strsqlstatement &= "   LEFT OUTER JOIN `s_user` ON (`s_order`.`userID` = `s_user`.`id`)"
        strsqlstatement &= "   LEFT OUTER JOIN `s_user_billingaddress` ON (`s_order`.`userID` = `s_user_billingaddress`.`userID`)"

        ' Each flagged status adds "(status<>N) AND ", and the userID term closes the chain so the
        ' last AND always has a right operand. Example: flags on ids 2 and 7 give where
        ' ((s_order.`STATUS`<>2) AND (s_order.`STATUS`<>7) AND (s_order.userID>0)); with no flags
        ' only the userID test remains.
        strsqlstatement &= " where (" & vbCrLf
        For Each CHECKABLAUFBESTELLSTATUS_rows In FBDataset.Tables("Ablaufbestellstatus").Rows
            If BooleanNotDBnull(CHECKABLAUFBESTELLSTATUS_rows("CHECKNEVERAGAIN"), False) Then
                ' A null SHOPSTATUSID becomes 0, so in that case status 0 is the one excluded.
                strsqlstatement &= "(s_order.`STATUS`<>" & IntegerNotDBNull(CHECKABLAUFBESTELLSTATUS_rows("SHOPSTATUSID"), 0).ToString & ")"
                strsqlstatement &= " AND "
            End If
        Next
        strsqlstatement &= " (s_order.userID>0) " & vbCrLf
        strsqlstatement &= " ) " & vbCrLf

        strsqlstatement &= " ORDER BY"
        strsqlstatement &= "   `s_order`.`ordernumber`"
        Protokoll.WriteEntry(strsqlstatement, 10)
        ' The result is stored in MySQLDataset as KORREKTUR, which the bulk handler and the CSV
        ' export read later.
        MySQLFillDataset("KORREKTUR", 480, "", strsqlstatement, "")
        Dim LoopCount As Integer
        Try
            ' If the table is missing the count lookup throws, and the catch logs the statement
            ' and treats the result as empty.
            LoopCount = MySQLDataset.Tables("KORREKTUR").Rows.Count
        Catch ex As Exception
            Meldung = "Fehler: Keine Bestellung gefunden, deren Status nicht final ist."
            Protokoll.WriteErrorEntry("Fehler beim Bestellstatus: " & ex.Message & vbCrLf & strsqlstatement)
            LoopCount = 0
        End Try

        ' An empty result hides the list, the id field, both buttons and the progress bar, then
        ' tells the user.
        If LoopCount = 0 Then
            Meldung = "Keine Bestellung gefunden, deren Status nicht final ist."
            With DGVKorrekturen
                .Visible = False
                lblBestellung.Visible = False
                txtBestellung.Visible = False
                cmdKorrektur.Visible = False
                cmdAllekorrigieren.Visible = False
                pbarFortschritt.Visible = False
            End With
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        With DGVKorrekturen
            .Enabled = True
            .ShowGridHeader = False
            .ShowInsertRow = False
            .ShowRowHeader = False
            .ShowInsertRow = False
            .ShowTotalRow = False
            .ShowFilterRow = False
            .AllowBanding = False
            .AllowDeleting = False
            .AllowSorting = True
            .AllowRowHeightChange = False
            .AllowDrop = False
            .AllowCellMerge = False
            .AllowBanding = False
            .AllowColumnWidthChange = True
            ' The first column of this table is s_order_id, which DGVTabellenfelderClick reads as
            ' Cells(0).
            .DataSource = MySQLDataset.Tables("KORREKTUR")
            .ShowFxText = False
            .ShowFxRow = False
            .ShowFilterRow = False
            .AutoBinding = True
            .DataBind()
            .ShowStatusRow = True
            .StatusRowText = "Anzahl: " & MySQLDataset.Tables("KORREKTUR").Rows.Count.ToString
        End With
        ' The buttons become usable only after a non-empty list is bound.
        cmdKorrektur.Enabled = True
        cmdAllekorrigieren.Enabled = True
    End Sub
    Private Sub DGVKorrekturen_CellClick(source As Object, e As LightGrid.CellClickEventArgs) Handles DGVKorrekturen.CellClick
        DGVTabellenfelderClick(e)
    End Sub
    Private Sub DGVKorrekturen_RowSelected(sender As Object, e As LightGrid.RowSelectedEventArgs) Handles DGVKorrekturen.RowSelected
        ' Row selection takes the same path as a cell click, so the id list follows every change
        ' of selection.
        Call DGVKorrekturen_CellClick(DGVKorrekturen, New LightGrid.CellClickEventArgs(e.Cell))
    End Sub
    ''' <summary>
    ''' Rebuilds txtBestellung from every selected row, not just the clicked cell. Example: rows
    ''' with s_order_id 12 and 15 selected give "12,15", and no selection gives an empty string.
    ''' </summary>
    Sub DGVTabellenfelderClick(Zelle As LightGrid.CellClickEventArgs)
        Dim strBestellungen As String = ""
        Dim LoopRowSelect As Integer = 0
        For LoopRowSelect = 0 To DGVKorrekturen.Rows.Count - 1
            If DGVKorrekturen.Rows(LoopRowSelect).Selected = True Then
                strBestellungen &= StringNOTDBNull(DGVKorrekturen.Rows(LoopRowSelect).Cells(0).Text, "") & ","
            End If
        Next
        ' Drops the trailing comma left by the loop.
        If strBestellungen.EndsWith(",") Then strBestellungen = Strings.Left(strBestellungen, strBestellungen.Length - 1)
        txtBestellung.Text = strBestellungen
    End Sub
    Private Sub CmdKorrektur_Click(sender As Object, e As EventArgs) Handles cmdKorrektur.Click
        Dim strSQL As String
        Dim Bestellungen() As String
        Dim Bestellung As String
        Dim i As Integer
        Dim strUpdateMeldung As String
        Dim StatusID As Integer
        Dim BestellID As Integer
        Dim AlreadyShownHTTPError As Boolean = False
        Dim UseAPI As Boolean = FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        ' Rebuilds the id list from the current grid selection before acting, so hand edits of
        ' txtBestellung are overwritten.
        DGVTabellenfelderClick(Nothing)
        If txtBestellung.Text = "" Then
            Meldung = "Keine Zeile mit einer Bestellung ist markiert."
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        If lblBestellstatus.Text = "" Then
            Meldung = "Kein Status ausgewählt."
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Meldung = "Sind Sie sicher, dass die markierten Bestellungen den Status: " & lblBestellstatus.Text & " erhalten sollen"
        If MessageBox.Show(Meldung, "Status setzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' Each comma-separated entry is one s_order id, as produced by DGVTabellenfelderClick.
            Bestellungen = txtBestellung.Text.Split(",")
            pbarFortschritt.Visible = True
            pbarFortschritt.Minimum = 0
            ' Maximum is one above the entry count, so the last value set, equal to the count,
            ' stays within range.
            pbarFortschritt.Maximum = Bestellungen.Length + 1
            i = 0
            For Each Bestellung In Bestellungen
                ' In the API branch an empty return means success, and any other text is treated
                ' as an error, with "!" replaced by a generic message.
                If UseAPI Then
                    strUpdateMeldung = Shopware5_Order_Update_Bestellstatus_HTTP(CInt(Bestellung),
                                                                          CInt(lblBestellstatus.Text))
                    If strUpdateMeldung <> "" Then
                        If strUpdateMeldung = "!" Then strUpdateMeldung = "Ein Fehler ist aufgetreten beim Versuch einen Bestellstatus zu setzen --> Protokoll"
                        strUpdateMeldung &= vbCrLf
                        strUpdateMeldung &= "Weitere Fehlermeldungen werden unterdrückt - stehen aber im Protokoll!"
                        ' Only the first failure is shown, and the message says that later ones
                        ' are suppressed but appear in the log.
                        If AlreadyShownHTTPError = False Then
                            MessageBox.Show(strUpdateMeldung)
                            AlreadyShownHTTPError = True
                        End If
                    End If
                Else
                    ' In the SQL branch an entry or status that does not parse as an integer is
                    ' skipped, so the UPDATE holds only parsed numbers.
                    If Integer.TryParse(lblBestellstatus.Text, StatusID) AndAlso Integer.TryParse(Bestellung, BestellID) Then
                        strSQL = "Update s_order set status=" & StatusID.ToString & " where id = " & BestellID.ToString & ";"
                        MySQLExecuteSQLNonQuery(strSQL, False)
                        Protokoll.WriteEntry(strSQL, 10)
                    End If
                End If
                i = i + 1
                pbarFortschritt.Value = i
            Next
            pbarFortschritt.Visible = False
            ' The reload drops orders whose new status is one of the flagged ones, so they vanish
            ' from the list.
            Call Dgvaufbauen()
        End If
    End Sub
    ''' <summary>
    ''' Works through every row of the loaded list rather than the selection, and changes only
    ''' orders whose Bestellzeit lies more than 30 days back.
    ''' </summary>
    Private Sub CmdAllekorrigieren_Click(sender As Object, e As EventArgs) Handles cmdAllekorrigieren.Click
        Dim strSQL As String
        Dim LoopCount As Integer
        Dim strUpdateMeldung As String
        Dim StatusID As Integer
        Dim BestellID As Integer
        Dim AlreadyShownHTTPError As Boolean = False
        Dim UseAPI As Boolean = FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        If lblBestellstatus.Text = "" Then
            Meldung = "Kein Status ausgewählt."
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Meldung = "Sollen wirklich alle Bestellungen, die älter sind als 30 Tage automatisch den Status '" & lblBestellstatus.Text & "' erhalten?"
        ' Proceeds on Yes, the dialog's only other choice.
        If MessageBox.Show(Meldung, "Alle abarbeiten?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.No Then
            pbarFortschritt.Minimum = 0
            Try
                ' "Korrektur" finds the KORREKTUR table because DataSet name lookup falls back to
                ' a case-insensitive match.
                pbarFortschritt.Maximum = MySQLDataset.Tables("Korrektur").Rows.Count + 1
            Catch ex As Exception
            End Try
            pbarFortschritt.Visible = True
            LoopCount = 0
            For Each KORREKTUR_row As DataRow In MySQLDataset.Tables("Korrektur").Rows
                ' Bestellzeit is text in dd.mm.yyyy hh:mm:ss form, and the order qualifies when
                ' that time plus 30 days lies before now. Example: an order from 10 days ago
                ' yields a date 20 days ahead and is skipped, and a row that yields the 1900
                ' default always qualifies.
                If DateAdd(DateInterval.Day, 30, DateNOTDBNull(KORREKTUR_row.Item("Bestellzeit").ToString, #1/1/1900#)) < Now() Then
                    If UseAPI Then
                        strUpdateMeldung = Shopware5_Order_Update_Bestellstatus_HTTP(CInt(KORREKTUR_row.Item("s_order_id").ToString),
                                                                          CInt(lblBestellstatus.Text))
                        If strUpdateMeldung <> "" Then
                            If strUpdateMeldung = "!" Then strUpdateMeldung = "Ein Fehler ist aufgetreten beim Versuch einen Bestellstatus zu setzen --> Protokoll"
                            strUpdateMeldung &= vbCrLf
                            strUpdateMeldung &= "Weitere Fehlermeldungen werden unterdrückt - stehen aber im Protokoll!"

                            If AlreadyShownHTTPError = False Then
                                MessageBox.Show(strUpdateMeldung)
                                AlreadyShownHTTPError = True
                            End If
                        End If
                    Else
                        If Integer.TryParse(lblBestellstatus.Text, StatusID) AndAlso Integer.TryParse(KORREKTUR_row.Item("s_order_id").ToString, BestellID) Then
                            strSQL = "Update s_order set status=" & StatusID.ToString & " where id = " & BestellID.ToString & ";"
                            MySQLExecuteSQLNonQuery(strSQL, False)
                            Protokoll.WriteEntry(strSQL, 10)
                        End If
                    End If

                End If
                ' Every scanned row is counted, changed or skipped, so the progress bar tracks
                ' rows read.
                LoopCount += 1
                pbarFortschritt.Value = LoopCount
            Next
            pbarFortschritt.Visible = False
            ' The reload works as in CmdKorrektur_Click.
            Call Dgvaufbauen()
        End If
    End Sub
    Private Sub DGVBestellstatus_CellClick(source As Object, e As LightGrid.CellClickEventArgs) Handles DGVBestellstatus.CellClick
        DGVBestellstatusTabellClick()
    End Sub
    Private Sub DGVBestellstatus_RowSelected(sender As Object, e As LightGrid.RowSelectedEventArgs) Handles DGVBestellstatus.RowSelected
        Call DGVBestellstatus_CellClick(DGVBestellstatus, New LightGrid.CellClickEventArgs(e.Cell))
    End Sub
    Sub DGVBestellstatusTabellClick()
        ' When several rows are selected, only the first counts.
        Dim cntRows As List(Of Integer) = DGVBestellstatus.Rows.SelectedIndicies
        If cntRows.Count <> 0 Then
            Dim buttontext As String = "Bestellung auf '" & DGVBestellstatus.Rows(cntRows(0)).Cells(1).Text & "' setzen"
            cmdKorrektur.Text = buttontext
            ' Stores the status id from column 0, which the command handlers read back from the
            ' label text.
            lblBestellstatus.Text = DGVBestellstatus.Rows(cntRows(0)).Cells(0).Text
        End If
    End Sub

    Private Sub CmdCSVExport_Click(sender As Object, e As EventArgs) Handles cmdCSVExport.Click
        ' Exports the last loaded order list, held as KORREKTUR in the shared dataset.
        ExportDataset2CSV_Dialog(MySQLDataset, "KORREKTUR")
    End Sub
End Class
