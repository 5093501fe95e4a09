' Lists orders whose cleared value is 17 or 11 in a grid and lets the user set them to cleared
' value 12, either for the selected rows or for every listed order older than 60 days. Dgvaufbauen
' runs the query into the table KORREKTUR of the shared MySQLDataset. The grid binds to that
' table, and the bulk button and the CSV export read it back. Row selection is mirrored into
' txtBestellung as a comma-separated list of order ids, and that text is what the
' single-correction button parses. Each update goes through the Shopware API or a direct SQL
' UPDATE, chosen by the UseAPI program parameter, and both buttons rebuild the grid afterwards so
' that updated orders drop out.
Imports PureComponents.EntrySet.Lists

Public Class FrmEinstReorgBezahlstatus
    ''' <summary>
    ''' Runs once the form is visible. It logs the call, shows the shop status hint only when the
    ''' USEAPI parameter is true, fills lblHinweis with the explanation text and then loads the
    ''' grid.
    ''' </summary>
    Private Sub FrmEinstReorgBezahlstatus_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Bezahlstatus wurde aufgerufen", 999)
        If FBGetProgrammParameter("USEAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing) Then
            LblHinweisShopstatusÄnderung.Visible = True
        End If
        Meldung = "Angezeigt werden alle Bestellungen, die 'offen' oder 'teilweise bezahlt' sind." & vbNewLine
        Meldung += "Bei jedem Bestellung-Sync wird versucht diesen Bestellungen einen finalen Bezahlstatus (komplett bezahlt) zuzuweisen." & vbNewLine
        Meldung += "Hier können Sie den Bezahlstatus auf einen ausgewählten Wert setzen - damit der Bezahlstatus - von vielleicht längst abgearbeiteten Bestellungen auf 'final' gesetzt wird." & vbNewLine
        Meldung += "andere Bezahlstatus lassen sich nur im Backend setzen."
        lblHinweis.Text = Meldung
        Dgvaufbauen()

    End Sub

    ''' <summary>
    ''' Rebuilds the list from the database. The grid and the correction button are disabled and the
    ''' order text is cleared first, so nothing can be acted on if the query fails. They are
    ''' re-enabled only after rows have been bound.
    ''' </summary>
    Public Sub Dgvaufbauen()
        DGVKorrekturen.Enabled = False
        cmdKorrektur.Enabled = False
        txtBestellung.Text = ""
        Dim select_all_orders As String
        select_all_orders = " SELECT "
        ' Column order matters here. DGVTabellenfelderClick reads Cells(0), so s_order_id must
        ' stay the first column, while the bulk correction reads s_order_id and Bestellzeit by
        ' name.
        select_all_orders += " `s_order`.`id` as s_order_id,"              '0 '
        select_all_orders += " `s_order`.`ordernumber` as Bestellnummer,"  '1'
        ' Bestellzeit is delivered as text in day.month.year hour:minute:second form, and the bulk
        ' correction parses it back into a date for its 60-day check.
        select_all_orders += " date_format(`s_order`.`ordertime`,'%d.%m.%Y %H:%i:%S') " & " as Bestellzeit,"    '2'
        select_all_orders += " `s_order`.`cleared` as Bezahlstatus,"         '3'
        select_all_orders += " `s_order`.`userID` as userID,"                '4'
        select_all_orders += " `s_order`.`invoice_amount` as Rechnungsbetrag,"       '5'
        select_all_orders += " `s_user`.`email` as eMail,"                      '6'
        'Werte aus s_user_billingaddress
        select_all_orders += " `s_user_billingaddress`.`company` as Firma,"             '7'
        select_all_orders += " `s_user_billingaddress`.`firstname` as Vorname,"                   '8'
        select_all_orders += " `s_user_billingaddress`.`lastname` as Nachname,"                    '9
        select_all_orders += " `s_user_billingaddress`.`city` as Ort"                   '10'
        '' \\\\\\\\\\\\\\\\\\\\\\\ Ende des Select Teil

        '' ##################### Anfang des joined Table - Teils
        select_all_orders += " FROM"
        select_all_orders += " `s_order`"                                          '0'
        ' Both joins are outer joins, so an order without a matching user or billing address still
        ' appears with empty customer columns. A user with several billing address rows would show
        ' the same order once per row.
        select_all_orders += " LEFT OUTER JOIN `s_user` ON (`s_order`.`userID` = `s_user`.`id`)"
        select_all_orders += " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_order`.`userID` = `s_user_billingaddress`.`userID`)"
        ''/////////////////////////// Ende des joined Table-Teils


        ''WhereClause
        select_all_orders += " where (" & vbNewLine
        ' Only cleared values 17 and 11 are listed, which the hint text describes as open and
        ' partially paid. Updates set 12, so a corrected order no longer matches and disappears on
        ' the next rebuild. Orders without a user id and orders with order number '0' are
        ' excluded.
        select_all_orders += " (s_order.cleared=17 or s_order.cleared=11)"
        select_all_orders += " and (s_order.userID>0) " & vbNewLine
        select_all_orders += " and (s_order.ordernumber<>'0') " & vbNewLine
        select_all_orders += " ) " & vbNewLine

        select_all_orders += " ORDER BY"
        select_all_orders += " `s_order`.`ordernumber`"

        ' The full statement is logged before it runs, so a failing query can be reproduced from
        ' the log.
        Protokoll.WriteEntry(select_all_orders, 10)
        ' The result goes into the shared MySQLDataset under the name KORREKTUR, which the grid,
        ' the bulk correction and the CSV export all read.
        MySQLFillDataset("KORREKTUR", 480, "", select_all_orders, "")

        Dim anz_datensätze As Integer

        Try
            ' If the fill left no KORREKTUR table, this access throws. The handler then hides all
            ' action controls, logs the error together with the query and returns, so no button
            ' can work on a missing table.
            anz_datensätze = MySQLDataset.Tables("KORREKTUR").Rows.Count()
        Catch ex As Exception
            Meldung = "Fehler: Keine Bestellung gefunden, deren Bezahlstatus nicht final ist."
            Protokoll.WriteErrorEntry("Es gab einen Fehler beim Bezahlstatus: " & ex.Message & vbNewLine & select_all_orders)

            DGVKorrekturen.Visible = False
            lblBestellung.Visible = False
            txtBestellung.Visible = False
            cmdKorrektur.Visible = False
            cmdAllekorrigieren.Visible = False
            pbarFortschritt.Visible = False
            MessageBox.Show(Meldung)
            Exit Sub
        End Try
        ' An empty result also hides the controls and returns before binding, leaving cmdKorrektur
        ' disabled from the start of the method.
        If (anz_datensätze = 0) Then
            Meldung = "Keine Bestellung gefunden, deren Bezahlstatus nicht final ist."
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

        DGVKorrekturen.ShowGridHeader = False 'Keinen Tabellen-Kopf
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
        ' The grid binds directly to the dataset table, so it shows whatever the last fill put
        ' there.
        DGVKorrekturen.DataSource = MySQLDataset.Tables("KORREKTUR")

        DGVKorrekturen.ShowFxText = False
        DGVKorrekturen.ShowFxRow = False
        DGVKorrekturen.ShowFilterRow = False
        DGVKorrekturen.AutoBinding = True
        DGVKorrekturen.DataBind()

        DGVKorrekturen.ShowStatusRow = True
        ' The status row shows the row count, for example 'Anzahl: 7' for seven listed orders.
        DGVKorrekturen.StatusRowText = "Anzahl: " & MySQLDataset.Tables("KORREKTUR").Rows.Count.ToString
        cmdKorrektur.Enabled = True
    End Sub

    Private Sub DGVKorrekturen_CellClick(ByVal source As System.Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVKorrekturen.CellClick
        DGVTabellenfelderClick(e)
    End Sub

    ''' <summary>
    ''' Row selection is routed through the cell click handler, so both events update txtBestellung
    ''' the same way.
    ''' </summary>
    Private Sub DGVKorrekturen_RowSelected(ByVal sender As System.Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVKorrekturen.RowSelected
        DGVKorrekturen_CellClick(Me.DGVKorrekturen, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell))

    End Sub

    ''' <summary>
    ''' Ignores its argument and rebuilds the id list from every currently selected grid row, which
    ''' is why CmdKorrektur can call it with Nothing. If rows with ids 501 and 507 are selected, the
    ''' loop builds '501,507,' and cutting the trailing comma gives '501,507'. With nothing
    ''' selected, the text becomes empty.
    ''' </summary>
    Public Sub DGVTabellenfelderClick(Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)
        Dim zu_aendern As String
        zu_aendern = ""
        For i As Integer = 0 To DGVKorrekturen.Rows.Count - 1
            If DGVKorrekturen.Rows(i).Selected Then
                zu_aendern &= StringNOTDBNull(DGVKorrekturen.Rows.Item(i).Cells(0).Text, "") & ","
            End If
        Next
        If zu_aendern.EndsWith(",") Then zu_aendern = Strings.Left(zu_aendern, zu_aendern.Length - 1)
        txtBestellung.Text = zu_aendern
    End Sub

    Private Sub CmdKorrektur_Click(sender As Object, e As EventArgs) Handles cmdKorrektur.Click
        Dim select_club As String
        Dim Bestellung() As String
        Dim korrektur_fehler As Boolean
        Dim bestellnummer As String
        Dim i_kor As Integer
        Dim Ausgabe_meldung As String
        Dim API As Boolean
        korrektur_fehler = False
        API = FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        ' Refreshes txtBestellung from the current selection before checking it, so the update
        ' uses the selected rows rather than any text typed into the box.
        DGVTabellenfelderClick(Nothing)
        If txtBestellung.Text = "" Then
            Meldung = "Keine Zeile mit einer Bestellung ist markiert."
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        Meldung = "Sind Sie sicher, dass die markierten Bestellungen den Bezahlstatus: 'komplett bezahlt' erhalten sollen"
        If MessageBox.Show(Meldung, "Bezahlstatus setzen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' Each entry is an s_order_id taken from the first grid column, not the visible order
            ' number.
            Bestellung = txtBestellung.Text.Split(","c) 'Die markierten Bestellungen, können auch mehrere gleichzeitig sein.
            pbarFortschritt.Visible = True
            pbarFortschritt.Minimum = 0
            ' The maximum is one above the entry count. After the loop the value equals the count,
            ' for example 3 of a maximum of 4 for three orders.
            pbarFortschritt.Maximum = Bestellung.Length + 1
            i_kor = 0

            If API Then
                Protokoll.WriteEntry("Bezahlstatusänderung erfolgt über die Shopware API", 10)
            Else
                Protokoll.WriteEntry("Bezahlstatusänderung erfolgt über die Datenbank", 10)
            End If

            For Each bestellnummer In Bestellung
                If API Then
                    ' An empty result counts as success. The marker '!' is replaced by a generic
                    ' text that points to the log, and any other non-empty text is shown as it is.
                    ' korrektur_fehler makes sure only the first failure opens a message box, and
                    ' the loop carries on with the remaining orders either way.
                    Ausgabe_meldung = Shopware5_Order_Update_Bezahlstatus_HTTP(CInt(bestellnummer), 12)
                    If Ausgabe_meldung <> "" Then
                        If Ausgabe_meldung = "!" Then
                            Ausgabe_meldung = "Ein Fehler ist aufgetreten beim Versuch einen Bezahlstatus zu setzen --> Protokoll"
                        End If
                        Ausgabe_meldung += vbNewLine
                        Ausgabe_meldung += "Weitere Fehlermeldungen werden unterdrückt - stehen aber im Protokoll!"
                        If Not korrektur_fehler Then
                            MessageBox.Show(Ausgabe_meldung)
                            korrektur_fehler = True 'Fehlermeldung muss nur einmal angezeigt werden
                        End If
                    End If
                Else
                    ' Without the API, the order row is updated directly. Val keeps only the
                    ' leading numeric part of the id text, so only a number ends up in the
                    ' statement.
                    select_club = "Update s_order set cleared=12 where id = " & Val(bestellnummer).ToString & ";"
                    MySQLExecuteSQLNonQuery(select_club, False)
                    Protokoll.WriteEntry(select_club, 10)
                End If
                i_kor += 1
                pbarFortschritt.Value = i_kor
            Next
            pbarFortschritt.Visible = False
            'Nach allem neu  aufbauen, damit dann auch nicht mehr zu korrigierende Bestellungen verschwinden
            Dgvaufbauen()
        End If
    End Sub

    Private Sub CmdAllekorrigieren_Click(sender As Object, e As EventArgs) Handles cmdAllekorrigieren.Click
        Dim select_club As String
        Dim row As DataRow
        Dim i_kor As Integer = 0
        Dim ausgabe_meldung As String  'Erklärt im folgenden die jeweilige Korrektur
        Dim korrektur_fehler As Boolean = False
        Dim API As Boolean
        ' The mode is read once per click, so every order in one run is updated the same way.
        API = FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)  'UseAPI aus APPPARAMETER Tabelle

        ' Unlike the single correction, this works on every row of the loaded table, not only on
        ' the selected rows.
        Meldung = "Sollen wirklich alle Bestellungen, die älter sind als 60 Tage automatisch den Status 'komplett bezahlt' erhalten?"
        If MessageBox.Show(Meldung, "Alle abarbeiten?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        pbarFortschritt.Minimum = 0
        Try
            'Pbar erhält maximalen Wert, deshalb erstmal gucken
            pbarFortschritt.Maximum = MySQLDataset.Tables("Korrektur").Rows.Count + 1
        Catch ex As Exception

        End Try
        pbarFortschritt.Visible = True

        For Each row In MySQLDataset.Tables("Korrektur").Rows
            ' A row qualifies when its order time plus 60 days lies before now: an order from 61
            ' days ago is updated, while one from 30 days ago is skipped. A 1900 default is passed
            ' for the time, and if that default is used the row always qualifies.
            If DateAdd(DateInterval.Day, 60, DateNOTDBNull(row("Bestellzeit").ToString, #1/1/1900#)) < Now() Then
                If API Then
                    ' Here the id comes from the s_order_id column, and API errors are reported
                    ' once, as in CmdKorrektur.
                    ausgabe_meldung = Shopware5_Order_Update_Bezahlstatus_HTTP(CInt(row("s_order_id")), 12)
                    If ausgabe_meldung <> "" Then
                        If ausgabe_meldung = "!" Then
                            ausgabe_meldung = "Ein Fehler ist aufgetreten beim Versuch einen Bezahlstatus zu setzen --> Protokoll"
                        End If
                        ausgabe_meldung += vbNewLine
                        ausgabe_meldung += "Weitere Fehlermeldungen werden unterdrückt - stehen aber im Protokoll!"
                        If Not korrektur_fehler Then
                            MessageBox.Show(ausgabe_meldung)
                            korrektur_fehler = True 'Fehlermeldung muss nur einmal angezeigt werden
                        End If
                    End If
                Else
                    select_club = "Update s_order set cleared=12 where id = " & Val(row("s_order_id").ToString).ToString & ";"
                    MySQLExecuteSQLNonQuery(select_club, False)
                    Protokoll.WriteEntry(select_club, 10)
                End If

            End If
            ' The counter advances for every row, skipped or not, so the bar tracks rows examined
            ' rather than rows updated.
            i_kor += 1
            pbarFortschritt.Value = i_kor
        Next
        ' The grid is then rebuilt from a fresh query, so the updated orders vanish from the list.
        pbarFortschritt.Visible = False
        'Anzeige auffrischen
        Dgvaufbauen()
    End Sub

    Private Sub CmdCSVExport_Click(sender As Object, e As EventArgs) Handles cmdCSVExport.Click
        ' Exports the KORREKTUR table as it was last loaded, independent of the grid selection.
        ExportDataset2CSV_Dialog(MySQLDataset, "KORREKTUR")
    End Sub
End Class
