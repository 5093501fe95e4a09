' Downloads new shop orders and their line items from the shop's MySQL database into the ERP as
' documents (Vorgänge), optionally pushes stock for the ordered articles, attaches up to eight
' configured extra article numbers to each order, and can then book completed documents.
' Everything runs in one BackgroundWorker handler in fixed stages: orders, then positions, then
' extra article numbers, then booking. Each later stage depends on the mapping rows the earlier
' stages write into the `scswflex` table. Those rows also serve as the "already done" markers that
' keep records out of the next run's queries, so anything that fails without a row is retried on
' every run. Progress, status lines and errors reach the UI only through ReportProgress with a
' shared BGWProgress value whose Art field selects how the UI treats it.
Imports BpNT
Imports ChilkatDotNet47
Imports MySql.Data.MySqlClient
Imports ObveZo.mdlAllgemein
Imports ObveZo.mdlMySQLDatenbank
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the worker thread and reports all output through Bgw.ReportProgress. On cancellation
    ''' it sets e.Cancel and returns, keeping every mapping row already written; otherwise e.Result
    ''' is set to 100 at the end.
    ''' </summary>
    Private Sub BGWDown_Order_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWDown_Order.DoWork

        Dim Bgw As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim BGWProgress As mdlAllgemein.BGWProgress
        BGWProgress = Nothing

        Dim SWSQL As String = ""
        Dim FBSQL As String = ""
        Dim DTSWOrder As DataRow
        Dim DTSWPosition As DataRow
        Dim BpVorgangKey As String = ""
        Dim FUNAWInitialisieren As Boolean = False
        Dim insgesamt As Integer = 0
        Dim counter As Integer = 0
        Dim USwShopKundeID As Long
        Dim VorgangID As Long
        Dim Adressecount As Integer


        ' Shop order ids whose customer is listed in user_dublette. These orders are not created,
        ' and the position and extra-article stages skip them. The list covers only orders seen in
        ' this run.
        Dim ListeNeueVorgänge_ohne_Adressdubletten As New List(Of Long)
        ListeNeueVorgänge_ohne_Adressdubletten.Clear()
        ' The stored condition has every entry prefixed with "BSTSTAT" and separated by "*". For
        ' example, "BSTSTAT0*BSTSTAT2" becomes "0*2" and then {"0","2"}, and each non-empty entry
        ' becomes one `status=` alternative in both the order and the position query.
        Dim BestellStatusabholen As String = CStr(FBGetProgrammParameter("BestellungBedingungBestellstatus", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)).Replace("BSTSTAT", "")
        Dim BstZahlst() As String = Split(BestellStatusabholen, "*")
        ' Same format as the status condition but with the "ZAHLSTAT" prefix; each entry becomes
        ' one alternative on `s_order.cleared`.
        Dim ZahlungsstatusAbholen As String = CStr(FBGetProgrammParameter("BestellungBedingungZahlstatus", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)).Replace("ZAHLSTAT", "")
        Dim ZahlStatBed() As String = Split(ZahlungsstatusAbholen, "*")
        ' doBuchen enables the final booking stage. dontUpdateStock suppresses the stock push
        ' after positions are created.
        Dim doBuchen As Boolean = FBGetProgrammParameter("VorgangBuchen", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim dontUpdateStock As Boolean = FBGetProgrammParameter("NoInstockShippingUpload", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim stw As Stopwatch = New Stopwatch

        ' Resets the progress display to the "Bestellungen:" label with zero counts before any
        ' query runs.
        BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        BGWProgress.Counter = 0
        BGWProgress.Rekordanzahl = 0
        BGWProgress.Labeltext = "Bestellungen:"
        Bgw.ReportProgress(0, BGWProgress)

        ' Builds the order query. It selects orders that have no `orderid` mapping row yet, have a
        ' real order number and a customer, and match one of the configured status values and one
        ' of the configured payment values.
        SWSQL = "SELECT "
        SWSQL &= " `s_order`.`id` as s_order_id," & vbNewLine
        SWSQL &= " `s_order`.`userID` as s_order_userid," & vbNewLine
        SWSQL &= " `s_order`.`ordernumber` as s_order_ordernumber," & vbNewLine
        SWSQL &= " `s_order`.`status` as s_order_status," & vbNewLine
        SWSQL &= " `s_order`.`cleared` as s_order_cleared," & vbNewLine
        SWSQL &= " `scswflex`.`swtable` as scswflex_swtable," & vbNewLine
        SWSQL &= " `scswflex`.`id` as scswflex_id," & vbNewLine
        SWSQL &= " `scswflex`.`swreffieldname` as scswflex_swreffieldname," & vbNewLine
        SWSQL &= " `scswflex`.`swrefid` as scswflex_swrefid," & vbNewLine
        SWSQL &= " `scswflex`.`screference` as scswflex_screference," & vbNewLine
        SWSQL &= " `scswflex`.`changetime` as scswflex_changetime" & vbNewLine
        SWSQL &= " FROM" & vbNewLine
        SWSQL &= " `s_order`" & vbNewLine
        ' The join conditions sit in ON rather than WHERE, so orders without a matching mapping
        ' row still appear, with NULL `scswflex` columns.
        SWSQL &= " LEFT OUTER JOIN `scswflex` ON (`s_order`.`id` = `scswflex`.`swid` and scswflex.swreffieldname='orderid' and scswflex.swtable='s_order')" & vbNewLine
        SWSQL &= " where "

        SWSQL &= "("
        ' A NULL `swrefid` means no mapping row exists. Once an order is created, the row inserted
        ' below removes it from this result on later runs.
        SWSQL &= " scswflex.swrefid is null " & vbNewLine
        SWSQL &= " and (`s_order`.`ordernumber`<>'0') AND " & vbNewLine
        SWSQL &= "("
        ' Every entry is logged, but only non-empty entries add an alternative; each one is
        ' appended followed by " or ".
        For Each BstStatus In BstZahlst
            If BstStatus <> "" Then
                SWSQL &= vbNewLine & " `s_order`.`status`=" & BstStatus & " or "
            End If
            Protokoll.WriteEntry("Bestellstatus damit abgeholt wird soll sein: " & BstStatus, 10)
        Next

        ' Removes the last three characters of the trailing " or ", leaving a space. With
        ' {"0","2"}, "( `status`=0 or `status`=2 or " becomes "( `status`=0 or `status`=2 " before
        ' ") AND (" is appended. The cut assumes at least one non-empty entry was added.
        SWSQL = SWSQL.Substring(0, SWSQL.Length - 3)
        SWSQL &= vbNewLine & ") AND " & vbNewLine
        SWSQL &= "("

        For Each ZahlStatus In ZahlStatBed
            If ZahlStatus <> "" Then
                SWSQL &= vbNewLine & " s_order.cleared=" & ZahlStatus & " or "
                Protokoll.WriteEntry("Bezahlstatus damit abgeholt wird soll sein: " & ZahlStatus, 10)
            End If
        Next


        ' Same trimming for the payment alternatives, after which the customer condition closes
        ' the WHERE clause.
        SWSQL = SWSQL.Substring(0, SWSQL.Length - 3)
        SWSQL &= vbNewLine & ") AND "
        SWSQL &= vbNewLine & " (s_order.userID>0)  "
        SWSQL &= vbNewLine & ");"


        Protokoll.WriteEntry("Bestellungen holen:" & vbNewLine & SWSQL, 10)
        ' Loads the result into MySQLDataset under the table name SWNEUBESTELLUNG, which the count
        ' below and the loop read back by that name.
        MySQLFillDataset("SWNEUBESTELLUNG", 550, "", SWSQL, "")

        ' If the fill left no such table, reading it throws; the error is logged with the SQL and
        ' the stage is treated as having zero orders.
        Try
            Adressecount = MySQLDataset.Tables("SWNEUBESTELLUNG").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler Down_Order: " & ex.Message & vbNewLine & SWSQL)
            Adressecount = 0
        End Try

        If Adressecount = 0 Then
            Meldung = "Keine neuen Bestellungen gefunden, die nicht schon zugewiesen wurden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            BGWProgress.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgress.DGVStatusmeldung = Meldung
            Bgw.ReportProgress(0, BGWProgress)
        Else
            ' Cancellation is honoured before the field mappings are loaded and the order loop
            ' starts.
            If Bgw.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            ' Loads the active download field mappings whose target table is VORGANG (and
            ' VORGANGPOSITION below) into the FB dataset, ordered by field name.
            FBSQL = "Select "
            FBSQL &= " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
            FBSQL &= " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
            FBSQL &= " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"
            FBSQL &= " from Feldzuweisungen"
            FBSQL &= " where UPPER(Feldzuweisungen.zielTabelle)='VORGANG' and FELDZUWEISUNG<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE'  and invisible=0 order by feldname;"
            FBFillDataset("FELDZUWEISUNGEN_VORGANG", 180, "", FBSQL, "", Nothing, Nothing)

            FBSQL = "Select "
            FBSQL &= " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
            FBSQL &= " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
            FBSQL &= " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"
            FBSQL &= " from Feldzuweisungen"
            FBSQL &= " where UPPER(Feldzuweisungen.zielTabelle)='VORGANGPOSITION' and FELDZUWEISUNG<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_VORGANGPOSITION", 190, "", FBSQL, "", Nothing, Nothing)
            ' Records that both mapping tables are loaded, so the block after this branch loads
            ' them only when there were no new orders.
            FUNAWInitialisieren = True

            ' Switches the progress bar to a per-order count, using the number of fetched orders
            ' as the total.
            insgesamt = MySQLDataset.Tables("SWNEUBESTELLUNG").Rows.Count
            counter = 0
            BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
            BGWProgress.Counter = counter
            BGWProgress.Rekordanzahl = insgesamt
            BGWProgress.Labeltext = "Bestellung:"
            Bgw.ReportProgress(0, BGWProgress)


            ' Each row is one shop order lacking a mapping row. Outcomes per row are: skipped as a
            ' duplicate, failed with no row written, or created with a mapping row written.
            For Each DTSWOrder In MySQLDataset.Tables("SWNEUBESTELLUNG").Rows()
                USwShopKundeID = DTSWOrder.Item("s_order_userid")
                VorgangID = DTSWOrder.Item("s_order_id")
                ' A user_dublette row for the shop customer id yields an id greater than 0, which
                ' marks the customer as a duplicate.
                FBSQL = "Select id from user_dublette where SW_S_USER_ID=" & USwShopKundeID.ToString
                Dim Dublette As Long = FBGetIDVALUE(FBSQL, Nothing)
                If Dublette > 0 Then
                    'Ist eine Dublette und wird deshalb nicht übertragen.
                    If Not ListeNeueVorgänge_ohne_Adressdubletten.Contains(VorgangID) Then
                        ListeNeueVorgänge_ohne_Adressdubletten.Add(VorgangID)
                    End If
                Else

                    ' BPVorgang_Anlegen returns the new document key or an error code. An
                    ' exception is folded into "-1" so the Select below handles it like any other
                    ' failure.
                    Try

                        BpVorgangKey = BPVorgang_Anlegen(DTSWOrder.Item("s_order_id").ToString, DTSWOrder.Item("s_order_ordernumber").ToString)

                    Catch ex As Exception
                        BpVorgangKey = "-1"
                    End Try

                    ' Both "-1" and an empty key are treated as a general failure. No mapping row
                    ' is written, so the order is fetched and retried on the next run.
                    Select Case BpVorgangKey
                        Case "-1", ""
                            Meldung = "Vorgang: " & DTSWOrder.Item("s_order_id").ToString & " (BstNr:" & DTSWOrder.Item("s_order_ordernumber").ToString & ") kann nicht angelegt werden" & vbNewLine & "Bitte prüfen Sie die Bestellung im Backend vom Shop und das Protokoll."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            BGWProgress.Art = BGWProgressArt.FEHLER
                            BGWProgress.Meldung = Meldung
                            Bgw.ReportProgress(0, BGWProgress)
                        ' "-2" is reported as a problem with the customer's e-mail address. It is
                        ' also logged as an error and retried on later runs.
                        Case "-2"
                            Meldung = "Vorgang: " & DTSWOrder.Item("s_order_id").ToString & " (BstNr:" & DTSWOrder.Item("s_order_ordernumber").ToString & ") kann nicht angelegt werden." & vbNewLine & "Bei dem User stimmt was nicht an der E-Mailadresse --> Protokoll beachten"
                            Protokoll.WriteErrorEntry(Meldung)
                            BGWProgress.Art = BGWProgressArt.FEHLER
                            BGWProgress.Meldung = Meldung
                            Bgw.ReportProgress(0, BGWProgress)
                        ' Any other value is taken as the created document key. Reading the order
                        ' number is guarded so that the status line can still be shown without it.
                        Case Else
                            Try
                                Meldung = "Vorgang: " & BpVorgangKey & " (BstNr:" & DTSWOrder.Item("s_order_ordernumber").ToString & ") wurde angelegt. Positionen folgen."
                            Catch ex As Exception
                                Meldung = "Vorgang: " & BpVorgangKey & " wurde angelegt. Positionen folgen."
                            End Try

                            BGWProgress.Art = BGWProgressArt.DGVSTATUSMELDUNG
                            BGWProgress.DGVStatusmeldung = Meldung
                            Bgw.ReportProgress(0, BGWProgress)

                            ' Stores the document key in `screference` with `swreffieldname`
                            ' 'orderid' and a non-NULL `swrefid`. This excludes the order from
                            ' later order queries and is what the extra-article and booking stages
                            ' look up. INSERT IGNORE leaves an existing row untouched.
                            SWSQL = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                            SWSQL &= " ("
                            SWSQL &= "'s_order',"
                            SWSQL &= "'" & DTSWOrder.Item("s_order_id").ToString & "',"
                            SWSQL &= "'orderid',"
                            SWSQL &= "'" & DTSWOrder.Item("s_order_id").ToString & "',"
                            SWSQL &= "'" & MySqlHelper.EscapeString(BpVorgangKey) & "');"
                            MySQLExecuteSQLNonQuery(SWSQL, False)
                    End Select
                End If
                ' Checked after each order, so cancelling keeps every order created so far along
                ' with its mapping row.
                If Bgw.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If
                counter += 1
                BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                BGWProgress.Counter = counter
                BGWProgress.Rekordanzahl = insgesamt
                BGWProgress.Labeltext = "Bestellung:"
                Bgw.ReportProgress(0, BGWProgress)
            Next

        End If


        ' Loads the same two mapping tables when the order stage found nothing, so they are
        ' present before position processing in both cases.
        If Not FUNAWInitialisieren Then
            FBSQL = "Select "
            FBSQL &= " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
            FBSQL &= " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
            FBSQL &= " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"
            FBSQL &= " from Feldzuweisungen"
            FBSQL &= " where UPPER(Feldzuweisungen.zielTabelle)='VORGANG' and FELDZUWEISUNG<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE'  and invisible=0 order by feldname;"
            FBFillDataset("FELDZUWEISUNGEN_VORGANG", 180, "", FBSQL, "", Nothing, Nothing)

            FBSQL = "Select "
            FBSQL &= " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
            FBSQL &= " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
            FBSQL &= " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"
            FBSQL &= " from Feldzuweisungen"
            FBSQL &= "  where UPPER(Feldzuweisungen.zielTabelle)='VORGANGPOSITION' and FELDZUWEISUNG<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE' and invisible=0 order by feldname;"
            FBFillDataset("Feldzuweisungen_VORGANGPOSITION", 190, "", FBSQL, "", Nothing, Nothing)
        End If

        ' Builds the position query. It selects line items without a `s_order_details` mapping row
        ' whose parent order matches the configured status and payment values and whose order
        ' number is not '0'.
        SWSQL = "SELECT " & vbNewLine
        SWSQL &= " `s_order_details`.`ID` AS `sorderdetails_id`," & vbNewLine
        SWSQL &= " `s_order_details`.`orderid` AS `sorderdetails_orderid`," & vbNewLine
        SWSQL &= " `s_order_details`.`ordernumber` AS `sorderdetails_ordernumber`," & vbNewLine
        SWSQL &= " `s_order_details`.`articleordernumber` AS `sorderdetails_articleordernumber`," & vbNewLine
        SWSQL &= " `scswflex`.`swtable` AS `scswflex_swtable`," & vbNewLine
        SWSQL &= " `scswflex`.`swid` AS `scswflex_swid`," & vbNewLine
        SWSQL &= " `scswflex`.`swreffieldname` AS `scswflex_swreffieldname`," & vbNewLine
        SWSQL &= " `scswflex`.`swrefid` AS `scswflex_swrefid`," & vbNewLine
        SWSQL &= " `scswflex`.`screference` AS `scswflex_screference`," & vbNewLine
        SWSQL &= " `scswflex`.`changetime` AS `scswflex_changetime`," & vbNewLine
        SWSQL &= " `s_order`.`status` as s_order_status," & vbNewLine
        SWSQL &= " `s_order`.`cleared` as s_order_cleared" & vbNewLine
        SWSQL &= " FROM" & vbNewLine
        SWSQL &= " `s_order_details`" & vbNewLine
        ' Unmapped positions come through with a NULL `swid`, which the WHERE clause tests.
        SWSQL &= "  LEFT OUTER JOIN `scswflex` ON (`s_order_details`.`ID` = `scswflex`.`swid` and `scswflex`.`swtable` = 's_order_details')" & vbNewLine
        ' Joins the parent order only to read its status and payment value for the filters.
        SWSQL &= "  LEFT OUTER JOIN `s_order` ON (`s_order_details`.`orderID` = `s_order`.`id`)" & vbNewLine
        SWSQL &= "  WHERE" & vbNewLine
        SWSQL &= "  `scswflex`.`swid` IS NULL AND " & vbNewLine
        SWSQL &= "("

        For Each BstStatus In BstZahlst
            ' Here entries that are only whitespace are also skipped before the alternative is
            ' appended.
            If BstStatus.Trim <> "" Then
                SWSQL &= vbNewLine & " `s_order`.`status`=" & BstStatus & " or "
                Protokoll.WriteEntry("Bestellstatus damit abgeholt wird soll sein: " & BstStatus, 10)
            End If
        Next

        SWSQL = SWSQL.Substring(0, SWSQL.Length - 3)
        SWSQL &= vbNewLine & ") AND " & vbNewLine
        SWSQL &= "("

        For Each ZahlStatus In ZahlStatBed
            If ZahlStatus <> "" Then
                SWSQL &= vbNewLine & " s_order.cleared=" & ZahlStatus & " or "
                Protokoll.WriteEntry("Bezahlstatus damit abgeholt wird soll sein: " & ZahlStatus, 10)
            End If

        Next

        ' Same three-character trim as in the order query; the position order-number condition
        ' then closes the clause.
        SWSQL = SWSQL.Substring(0, SWSQL.Length - 3)
        SWSQL &= vbNewLine & ") AND "
        SWSQL &= "  `s_order_details`.`ordernumber` <> '0'  "
        SWSQL &= ";"

        MySQLFillDataset("SWNEUBESTELLUNGPOS", 560, "", SWSQL, "")
        Protokoll.WriteEntry("Bestellpositionen holen:" & vbNewLine & SWSQL, 10)
        Try
            ' As in the order stage, a missing result table is logged and counted as zero
            ' positions.
            Adressecount = MySQLDataset.Tables("SWNEUBESTELLUNGPOS").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler Down_Order: " & ex.Message & vbNewLine & SWSQL)
            Adressecount = 0
        End Try
        ' BelegnummerPosition holds the creation result here and, in the extra-article stage, the
        ' shop order number.
        Dim BelegnummerPosition As String
        Dim Changeart As String

        If Adressecount = 0 Then
            Meldung = "Keine neuen Bestellpositionen gefunden, die nicht schon zugewiesen wurden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            BGWProgress.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgress.DGVStatusmeldung = Meldung
            Bgw.ReportProgress(0, BGWProgress)
        Else
            ' Cancellation is honoured before any position is created.
            If Bgw.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If

            insgesamt = MySQLDataset.Tables("SWNEUBESTELLUNGPOS").Rows.Count
            counter = 0
            BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
            BGWProgress.Counter = counter
            BGWProgress.Rekordanzahl = insgesamt
            BGWProgress.Labeltext = "Bestellposition:"
            Bgw.ReportProgress(0, BGWProgress)
            ' Collects the distinct article order numbers of positions created in this run, as
            ' candidates for the stock push.
            Dim ListeAdressKeys As New List(Of String)
            ListeAdressKeys.Clear()
            ' Times the position loop; the elapsed milliseconds are logged only when running in
            ' the IDE.
            stw.Reset()
            stw.Start()

            For Each DTSWPosition In MySQLDataset.Tables("SWNEUBESTELLUNGPOS").Rows()
                VorgangID = DTSWPosition.Item("sorderdetails_orderid")
                ' Positions of orders skipped as duplicates in this run are only logged; they get
                ' no mapping row.
                If ListeNeueVorgänge_ohne_Adressdubletten.Contains(VorgangID) Then
                    Meldung = DTSWPosition.Item("sorderdetails_id").ToString & " - Diese Position wird nicht eingelesen, weil der Vorgang wegen Adressdublette nicht vorhanden ist."
                    Protokoll.WriteEntry(Meldung, 999)
                Else
                    Try
                        ' BPVorgangpos_Anlegen returns a result code, and an exception is folded
                        ' into "-1".
                        BelegnummerPosition = BPVorgangpos_Anlegen(DTSWPosition.Item("sorderdetails_id").ToString, DTSWPosition.Item("sorderdetails_ordernumber").ToString)
                    Catch ex As Exception
                        BelegnummerPosition = "-1"
                    End Try

                    ' A result of "0" writes no mapping row and reports nothing, so the position
                    ' will be fetched again on the next run.
                    If BelegnummerPosition <> "0" Then
                        ' "-1" or an empty result is reported as "matching document not found".
                        ' With no mapping row written, the position is retried every run.
                        If BelegnummerPosition = "-1" OrElse BelegnummerPosition = "" Then
                            Meldung = "Vorgangposition: " & DTSWPosition.Item("sorderdetails_id").ToString & " (BstNr:" & DTSWPosition.Item("sorderdetails_ordernumber").ToString & ") kann nicht angelegt werden." & vbNewLine & "Passender Vorgang nicht gefunden."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            BGWProgress.Art = BGWProgressArt.FEHLER
                            BGWProgress.Meldung = Meldung
                            Bgw.ReportProgress(0, BGWProgress)
                            'Wenn ein Vorgang nicht in büro+ angelegt werden kann, dann wird das hier später einfach erneut versucht, dadurch füllt sich im Laufe der Zeit der Log
                        Else
                            ' Marks the position as transferred, with an empty `screference`, so
                            ' the position query no longer returns it.
                            SWSQL = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                            SWSQL &= " ("
                            SWSQL &= "'s_order_details',"
                            SWSQL &= "'" & DTSWPosition.Item("sorderdetails_id").ToString & "',"
                            SWSQL &= "'id',"
                            SWSQL &= "'" & DTSWPosition.Item("sorderdetails_id").ToString & "',"
                            SWSQL &= "'');"
                            MySQLExecuteSQLNonQuery(SWSQL, False)

                            'Wenn Lagerbestand geändert werden soll, dann hier in Liste übertragen, die noch weiter geprüft wird.
                            If Not ListeAdressKeys.Contains(DTSWPosition.Item("sorderdetails_articleordernumber").ToString) Then
                                ListeAdressKeys.Add(DTSWPosition.Item("sorderdetails_articleordernumber").ToString)
                            End If
                        End If

                    End If
                End If

                ' Checked after each position; work already done keeps its mapping rows.
                If Bgw.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If
                counter += 1
                BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                BGWProgress.Counter = counter
                BGWProgress.Rekordanzahl = insgesamt
                BGWProgress.Labeltext = "Bestellposition:"
                Bgw.ReportProgress(0, BGWProgress)
            Next
            If mdlAllgemein.IsIde() Then
                Protokoll.WriteEntry("Positionen hinzufügen: ---------------------------------------------------------------------------- " &
                                     stw.ElapsedMilliseconds.ToString & " ms", 999)
            End If

            ' The stock push only considers articles from positions created in this run, and only
            ' when the position stage had rows.
            If Not dontUpdateStock Then
                Dim ListResduplicates As New List(Of String)
                ListResduplicates.Clear()
                ' The loop walks a copy because removing items from a List while enumerating that
                ' same List throws InvalidOperationException.
                ListResduplicates.AddRange(ListeAdressKeys)

                ' Looks up each article number on the ArtNr index of BPArtikelStueckliste with a
                ' one-field key.
                For Each SW_Shopadresskey In ListResduplicates
                    With BPArtikelStueckliste
                        .Indices.Item("ArtNr").Select()
                        .SetKey()
                        .Fields.Item("Artnr").AsString = SW_Shopadresskey
                        .KeyFieldCount = 1
                        ' Article numbers with no record there are dropped, so only numbers found
                        ' in that table are passed on.
                        If Not .GotoKey() Then
                            ListeAdressKeys.Remove(SW_Shopadresskey)
                        End If

                    End With
                Next
                If ListeAdressKeys.Count > 0 Then
                    Meldung = ListeAdressKeys.Count.ToString & " Lageränderungen werden in den Shop übertragen."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    BGWProgress.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgress.DGVStatusmeldung = Meldung
                    Bgw.ReportProgress(0, BGWProgress)
                    ' Splits the remaining numbers into subsets of at most 250 and calls
                    ' Shipping_Instock_setzen once per subset. The progress total is the number of
                    ' subsets.
                    Dim zuschreiben = SplitList(Of String)(ListeAdressKeys, 250)
                    counter = 0
                    For Each subset In zuschreiben
                        Shipping_Instock_setzen(subset)
                        counter += 1
                        BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                        BGWProgress.Counter = counter
                        BGWProgress.Rekordanzahl = zuschreiben.Length
                        BGWProgress.Labeltext = "Lagerbestand setzen:"
                        Bgw.ReportProgress(0, BGWProgress)
                    Next
                End If
            End If
        End If

        '-------------------------------Sonderartikelnummern------------------------------------------------
        Dim Sonderartikelcounter As Integer = 0
        ' The extra-article stage always shows eight steps, one per parameter slot SONDERARTNR1 to
        ' SONDERARTNR8, whether or not a slot is configured.
        counter = 0
        insgesamt = 8
        BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        BGWProgress.Counter = counter
        BGWProgress.Rekordanzahl = insgesamt
        BGWProgress.Labeltext = "Sonderartikel:"
        Bgw.ReportProgress(0, BGWProgress)
        For x As Integer = 1 To 8
            ' A slot is active only when its article number parameter is non-blank; its quantity
            ' and price are read as strings and passed on unchanged.
            Dim Sonderartikelnummer As String = FBHashGetProgrammParameter("SONDERARTNR" & x.ToString, mdlFBDatenbank.FBProgramParameterType.STRING).ToString
            If Sonderartikelnummer.Trim <> "" Then
                ' Counts the active slots. The booking stage subtracts this count from each
                ' document's position count.
                Sonderartikelcounter += 1
                Dim Sonderartikelmenge As String = FBHashGetProgrammParameter("SONDERARTMENGE" & x.ToString, mdlFBDatenbank.FBProgramParameterType.STRING).ToString
                Dim Sonderartikelpreis As String = FBHashGetProgrammParameter("SONDERARTPREIS" & x.ToString, mdlFBDatenbank.FBProgramParameterType.STRING).ToString
                ' For slot x, selects orders that have no `scswflex` row whose `screference` is
                ' 'sonderartnr' plus x, that have a real order number and that have a status other
                ' than -1.
                SWSQL = "SELECT " & vbNewLine
                SWSQL &= " `s_order`.`ID` as s_order_id," & vbNewLine
                SWSQL &= " `s_order`.`ordernumber` as s_order_ordernumber," & vbNewLine
                SWSQL &= " `scswflex`.`screference`," & vbNewLine
                SWSQL &= " `scswflex`.`swreffieldname`" & vbNewLine
                SWSQL &= " FROM" & vbNewLine
                SWSQL &= " `s_order`" & vbNewLine
                ' Because the marker condition sits in ON, orders that already carry other
                ' `scswflex` rows still pass the IS NULL test unless they have this slot's marker.
                SWSQL &= " LEFT OUTER JOIN `scswflex` ON (`s_order`.`id` = `scswflex`.`swid` and scswflex.screference ='sonderartnr" & x.ToString & "')" & vbNewLine
                SWSQL &= " WHERE " & vbNewLine
                SWSQL &= " `scswflex`.`swid` is null" & vbNewLine
                SWSQL &= " and `s_order`.`ordernumber`<>'0'"
                SWSQL &= " and `s_order`.`status`<>-1;"

                ' The result table is refilled for each slot under the same name SWSONDERARTNR.
                MySQLFillDataset("SWSONDERARTNR", 570, "", SWSQL, "")

                Try
                    Adressecount = MySQLDataset.Tables("SWSONDERARTNR").Rows.Count
                Catch ex As Exception
                    Protokoll.WriteErrorEntry("Fehler Down_Order: " & ex.Message & vbNewLine & SWSQL)
                    Adressecount = 0
                End Try

                If Adressecount = 0 Then
                    Meldung = "Keine Bestellungen gefunden, wo nicht die SonderArtNr: " & x.ToString & " schon zugewiesen ist."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                Else

                    ' Cancellation is checked before the rows of an active slot are processed.
                    If Bgw.CancellationPending Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    Meldung = "Bei insgesamt: " & Adressecount.ToString & " Vorgängen wird die Sonderartikelnummer: " & x.ToString & " geprüft."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    ' Each row is an order still lacking this slot's marker. A marker written
                    ' below removes it from this slot's query on later runs.
                    For Each DTKW As DataRow In MySQLDataset.Tables("SWSONDERARTNR").Rows()
                        VorgangID = DTKW.Item("s_order_id")
                        ' Orders skipped as duplicates in this run receive no extra article and no
                        ' marker.
                        If ListeNeueVorgänge_ohne_Adressdubletten.Contains(VorgangID) Then
                            Meldung = VorgangID.ToString & " - Die SonderArtNr wird nicht eingelesen, weil der Vorgang wegen Adressdublette nicht vorhanden ist."
                            Protokoll.WriteEntry(Meldung, 999)
                        Else
                            'Gibt es in der Zuweisung einen manuellen Vorgang - der wird dann auch ausgebucht. 25.8.2023
                            Try
                                ' For manually booked-out orders, the marker is written without
                                ' adding the article, and processing jumps to the end of the row.
                                ' An exception here, for example from the list lookup, is ignored
                                ' and processing continues normally.
                                If Manuell_ausgebuchte_Vorgänge_Liste.Contains(DTKW.Item("s_order_id")) Then
                                    SWSQL = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                                    SWSQL &= " ("
                                    SWSQL &= "'s_order',"
                                    SWSQL &= "'" & DTKW.Item("s_order_id").ToString & "',"
                                    SWSQL &= "'id',"
                                    SWSQL &= "'" & DTKW.Item("s_order_id").ToString & "',"
                                    SWSQL &= "'sonderartnr" & x.ToString & "');"
                                    MySQLExecuteSQLNonQuery(SWSQL, False)
                                    GoTo nextSonderartikel
                                End If
                            Catch ex As Exception
                                'Nichts zu tun - dann ist es eben kein manuell ausgebuchter Vorgang.
                            End Try


                            Try
                                BelegnummerPosition = DTKW.Item("s_order_ordernumber").ToString
                            Catch ex As Exception
                                BelegnummerPosition = ""
                            End Try

                            ' The extra article is only added once the order itself has a mapping
                            ' row from the order stage. Until then this is logged as an error, no
                            ' marker is written, and the order is retried on the next run.
                            SWSQL = "Select id from scswflex where swtable='s_order' and swid='" & DTKW.Item("s_order_id").ToString & "' and swreffieldname='orderid';"
                            If MySQLGetIDVALUE(SWSQL) = 0 Then
                                If BelegnummerPosition <> "" Then
                                    Meldung = "Der Vorgang (ID: " & DTKW.Item("s_order_id").ToString & ",Ordernumber: " & BelegnummerPosition & ") für diese Sonderartikelnummer (" & x & ") ist noch nicht im büro+ angelegt - Sonderartikelnummer wird hier nicht hinzugefügt."
                                Else
                                    Meldung = "Der Vorgang (ID: " & DTKW.Item("s_order_id").ToString & ") für diese Sonderartikelnummer (" & x & ") ist noch nicht im büro+ angelegt - Sonderartikelnummer wird hier nicht hinzugefügt."
                                End If

                                Protokoll.WriteErrorEntry(Meldung)
                            Else
                                If BelegnummerPosition <> "" Then
                                    Protokoll.WriteEntry("Die Sonderartikelnummer:" & x.ToString & " vom Vorgang: " & BelegnummerPosition & " wird nun geprüft.", 999)
                                End If

                                Try
                                    ' BPSonderArtNr_Anlegen receives the slot number, the shop
                                    ' order id and the slot's number, quantity and price.
                                    ' Exceptions are logged and become "-1".
                                    Changeart = BPSonderArtNr_Anlegen(x, DTKW.Item("s_order_id").ToString, Sonderartikelnummer, Sonderartikelmenge, Sonderartikelpreis)
                                Catch ex As Exception
                                    Changeart = "-1"
                                    Protokoll.WriteErrorEntry("SonderartNr_Anlegen Exception: " & ex.Message)
                                End Try

                                ' "-1" or empty reports an error and writes no marker, so the slot
                                ' is retried for this order on later runs.
                                Select Case Changeart
                                    Case "-1", "" 'Fehler.
                                        Meldung = "SonderArtikelnummer " & x.ToString & " (-1 Fehler) beim Vorgang: " & DTKW.Item("s_order_id").ToString & "(BstNr:" & DTKW.Item("s_order_ordernumber").ToString & ") kann nicht angelegt werden. " & vbNewLine & "Bitte prüfen Sie das Protokoll."
                                        BGWProgress.Art = BGWProgressArt.FEHLER
                                        BGWProgress.Meldung = Meldung
                                        Bgw.ReportProgress(0, BGWProgress)
                                    ' On "-2" the mapping row is checked again. If it exists, the
                                    ' slot is marked as handled so it is not retried; otherwise
                                    ' only a status line is shown and the order is retried.
                                    Case "-2" 'Der Vorgang konnte nicht gefunden werden.
                                        SWSQL = "Select id from scswflex where scswflex.swid=" & DTKW.Item("s_order_id").ToString & " and scswflex.swtable='s_order' and scswflex.swreffieldname='orderid';"
                                        If MySQLGetIDVALUE(SWSQL) > 0 Then 'Wir brauchen das Sonderartnr-Feld im scswflex einfach um zu sehen ob die Sonderartnr schon ausgebucht ist.
                                            SWSQL = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                                            SWSQL &= " ("
                                            SWSQL &= "'s_order',"
                                            SWSQL &= "'" & DTKW.Item("s_order_id").ToString & "',"
                                            SWSQL &= "'id',"
                                            SWSQL &= "'" & DTKW.Item("s_order_id").ToString & "',"
                                            SWSQL &= "'sonderartnr" & x.ToString & "');"
                                            MySQLExecuteSQLNonQuery(SWSQL, False)
                                            Meldung = "SonderArtNr: " & x.ToString & " (Vorgang: " & BelegnummerPosition & ") wurde als bearbeitet ausgebucht."
                                            Protokoll.WriteEntryProcedure(Meldung, 999)
                                        Else
                                            Meldung = "SonderArtikelnummer " & x.ToString & " (-2 Fehler) beim Vorgang: " & DTKW.Item("s_order_id").ToString & "(BstNr:" & DTKW.Item("s_order_ordernumber").ToString & ") kann nicht angelegt werden. " & vbNewLine & "Vorgang nicht gefunden."
                                            Protokoll.WriteEntryProcedure(Meldung, 999)
                                            BGWProgress.Art = BGWProgressArt.DGVSTATUSMELDUNG
                                            BGWProgress.DGVStatusmeldung = Meldung
                                            Bgw.ReportProgress(0, BGWProgress)
                                        End If


                                    ' Any other result is treated as success: the slot marker is
                                    ' written and the result is logged at level 10.
                                    Case Else 'Überall wo eine Zahl weitergegeben wird hinzufügen.
                                        SWSQL = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                                        SWSQL &= " ("
                                        SWSQL &= "'s_order',"
                                        SWSQL &= "'" & DTKW.Item("s_order_id").ToString & "',"
                                        SWSQL &= "'id',"
                                        SWSQL &= "'" & DTKW.Item("s_order_id").ToString & "',"
                                        SWSQL &= "'sonderartnr" & x.ToString & "');"
                                        MySQLExecuteSQLNonQuery(SWSQL, False)
                                        Protokoll.WriteEntryProcedure("Sonderartikelnummer: " & x.ToString & " wurde beim Vorgang: " & DTKW.Item("s_order_id").ToString & "(BstNr:" & DTKW.Item("s_order_ordernumber").ToString & ") hinterlegt.", 10)

                                End Select
                            End If
                        End If

' Jump target for manually booked-out orders, so they still reach the per-row cancellation check.
nextSonderartikel:
                        If Bgw.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If

                    Next
                End If
            End If
            ' After each slot, a cancellation check runs and the eight-step progress advances.
            If Bgw.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If

            counter += 1
            BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
            BGWProgress.Counter = counter
            BGWProgress.Rekordanzahl = insgesamt
            BGWProgress.Labeltext = "SonderArtNr:"
            Bgw.ReportProgress(0, BGWProgress)
        Next
        ' The booking stage runs only when the VorgangBuchen parameter is set.
        If Not doBuchen Then
            Protokoll.WriteEntryProcedure("Es soll nicht geprüft werden, ob man einen Vorgang buchen kann...", 999)
        Else
            Protokoll.WriteEntryProcedure("Es wird geprüft, ob man einen Vorgang buchen kann.", 999)
            'Nur die Vorgänge buchen, die noch nicht gebucht wurden und NIE gebucht werden sollen
            SWSQL = "SELECT "
            SWSQL &= " `scswflex`.`id`,"
            SWSQL &= " `scswflex`.`swid`,"
            SWSQL &= " `scswflex`.`screference` AS `BelegNr`"
            SWSQL &= " FROM"
            SWSQL &= " `scswflex`"
            SWSQL &= " WHERE"
            SWSQL &= " `scswflex`.`swtable` = 's_order' AND"
            SWSQL &= " `scswflex`.`swreffieldname` = 'orderid' AND"
            SWSQL &= " `scswflex`.`screference` <> '<vor_scswflex>' AND"
            SWSQL &= " `scswflex`.`screference` <> '<manuell_ausgebucht>' AND"
            SWSQL &= "  `scswflex`.`screference` <> '' AND"
            ' Booking results are stored as VORGANG rows with the document number in
            ' `swreffieldname` and 'gebucht' or 'nv' in `screference`. Documents with either
            ' result are excluded here, so each document is checked on every run until it gets one
            ' of them.
            SWSQL &= " `scswflex`.`screference` NOT IN (SELECT `scswflex`.`swreffieldname` FROM `scswflex` WHERE `swtable` = 'VORGANG' AND (`screference` = 'gebucht' OR `screference` = 'nv'))"

            Try
                ' If loading fails, the error is logged and the whole booking loop is skipped via
                ' simplyEnd.
                MySQLFillDataset("GEBUCHT", 662, "", SWSQL, "")
            Catch ex As Exception
                Protokoll.WriteErrorEntry("Fehler beim Einlesen der Gebucht-Information: " & ex.Message & vbNewLine & SWSQL)
                GoTo simplyEnd
            End Try

            Dim BelegnummerVorgang As String
            Dim OrderID As Long

            ' Separates a missing result table from an empty one; both only log and book nothing.
            If MySQLDataset.Tables("GEBUCHT") Is Nothing Then
                Meldung = "Es konnten keine zu prüfenden Vorgänge gefunden werden - kein Vorgang wird gebucht." & vbNewLine & SWSQL
                Protokoll.WriteEntryProcedure(Meldung, 999)
            ElseIf MySQLDataset.Tables("GEBUCHT").Rows.Count = 0 Then
                Meldung = "kein Vorgang steht zur Prüfung an, ob er gebucht werden muss."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                Protokoll.WriteEntryProcedure(SWSQL, 10)
            Else
                counter = 0
                insgesamt = MySQLDataset.Tables("GEBUCHT").Rows.Count
                BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                BGWProgress.Counter = counter
                BGWProgress.Rekordanzahl = insgesamt
                BGWProgress.Labeltext = "Buchen:"
                Bgw.ReportProgress(0, BGWProgress)

                Protokoll.WriteEntry("----------------- Vorgänge werden gebucht -----------------", 999)
                ' For each candidate, the document number and shop order id are read with DBNull
                ' fallbacks of "" and 0.
                For Each DTGE As DataRow In MySQLDataset.Tables("GEBUCHT").Rows()
                    BelegnummerVorgang = StringNOTDBNull(DTGE.Item("BelegNr").ToString, "").Trim
                    OrderID = LongNotDBNull(DTGE.Item("swid").ToString, 0L)
                    Try
                        ' Manually booked-out orders are logged and skipped without writing any
                        ' result, so they are listed again on later runs.
                        If Manuell_ausgebuchte_Vorgänge_Liste.Contains(OrderID) Then
                            Protokoll.WriteEntryProcedure("Auftrag: " & BelegnummerVorgang & " wurde manuell ausgebucht - er wird hier nicht weiter geprüft.", 999)
                            GoTo nextbybuchen
                        End If
                    Catch ex As Exception
                        ' Nichts zu tun.
                    End Try

                    ' An empty document number cannot be looked up and is skipped without writing
                    ' a result.
                    If BelegnummerVorgang = "" Then
                        Try
                            Meldung = "Keine Belegnummer gefunden - Vorgang (ID:" & OrderID.ToString & ") wird übersprungen."
                        Catch ex As Exception
                            Meldung = "Keine Belegnummer gefunden - Vorgang wird übersprungen."
                        End Try

                        Protokoll.WriteEntryProcedure(Meldung, 999)
                    Else
                        Meldung = "--- Es wird geprüft, ob man den Vorgang: " & BelegnummerVorgang & " (OrderID:" & OrderID.ToString & ") buchen kann..."
                        Protokoll.WriteEntryProcedure(Meldung, 999)

                        ' Any active range is cancelled first so the BelegNr key lookup searches
                        ' all documents.
                        With BPVorgang
                            If .IsRanged() Then .CancelRange()
                            .Indices.Item("BelegNr").Select()
                            .SetKey()
                            BPVorgang_BelegNr.AsString = BelegnummerVorgang
                            ' A document that is no longer found gets an 'nv' result row, which
                            ' removes it from the booking query for good.
                            If Not .GotoKey() Then
                                Meldung = "Der Vorgang: " & BelegnummerVorgang & " kann in den aktiven Vorgängen nicht mehr gefunden werden - er wird zukünftig nicht mehr geprüft."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                SWSQL = "insert ignore into scswflex (swtable,swid,swreffieldname,screference) values ("
                                SWSQL &= "'VORGANG'," & OrderID.ToString & ",'" & MySqlHelper.EscapeString(BelegnummerVorgang) & "','nv');"
                                'siehe MantisID 1633
                                MySQLExecuteSQLNonQuery(SWSQL, False)
                                GoTo nextbybuchen
                            End If

                            ' Counts the order's line items in the shop database for comparison
                            ' with the document's positions.
                            Adressecount = MySQLGetRecordcount("s_order_details", " where orderID=" & OrderID.ToString)
                            Protokoll.WriteEntryProcedure("Zu diesem Vorgang gibt es im Shop: " & Adressecount.ToString & " Bestellpositionen.", 999)


                            ' Positions are read on the Nr index with a one-field key, so GotoKey
                            ' lands on the first position of this document number.
                            With BPVorgangPosition
                                If .IsRanged() Then .CancelRange()
                                .Indices.Item("Nr").Select()
                                .SetKey()
                                CType(BPVorgangposition_Belegnr, IAutoField5).AsString = BelegnummerVorgang
                                .KeyFieldCount = 1
                                .GotoKey()
                                Dim anzPositionenimbp As Integer = 0
                                ' The loop advances through the positions until the document
                                ' number changes or the end of the table is reached.
                                Do While CType(BPVorgangposition_Belegnr, IAutoField5).Text = BelegnummerVorgang And Not .Eof
                                    ' Positions whose ArtSLiPosKz flag is true are not counted; a
                                    ' DBNull flag counts as false, so that position is counted.
                                    If Not BooleanNotDBnull(.Fields.Item("ArtSLiPosKz").Value, False) Then
                                        anzPositionenimbp += 1
                                    End If
                                    .Next()
                                Loop

                                ' Books only when the counts match. For example, 3 shop items, 2
                                ' active extra-article slots and 5 counted positions gives 5 - 2 =
                                ' 3, so the document is booked. The subtraction uses the number of
                                ' active slots, not the number of extra articles on this document.
                                If anzPositionenimbp - Sonderartikelcounter = Adressecount Then
                                    '16.12.2019 - es geht sich aus!
                                    'Ich muss jetzt den Vorgang mit VorgangBuchen ausbuchen, falls das in den Programmparametern eingestellt ist.
                                    Try
                                        ' Obtains the booking special object, opens the document
                                        ' by number and calls Buchen; a False result or an
                                        ' exception is logged and no result row is written.
                                        BPSpecialObjectVorgangBuchen = CType(BPapp.GetSpecialObject(SpecialObjects.soVorgangBuchen), BpNT.IAutoVorgang3)
                                        BPSpecialObjectVorgangBuchen.Edit(BelegnummerVorgang)
                                        If BPSpecialObjectVorgangBuchen.Buchen() Then
                                            Try
                                                ' Post writes the booking. If it throws, no
                                                ' 'gebucht' row is written, so the document is
                                                ' checked again on the next run.
                                                BPSpecialObjectVorgangBuchen.Post()
                                            Catch ex As Exception
                                                Protokoll.WriteEntryProcedure("Der Vorgang konnte gebucht werden - beim Schreiben gab es aber ein Problem: " & ex.Message, 999)
                                                GoTo nextbybuchen
                                            End Try

                                            Meldung = "Der Vorgang: " & BelegnummerVorgang & " wurde gebucht."
                                            Protokoll.WriteEntryProcedure(Meldung, 999)
                                        Else
                                            Meldung = "Es gab Probleme beim Versuch den Vorgang: " & BelegnummerVorgang & " zu buchen."
                                            Protokoll.WriteErrorEntry(Meldung)
                                            GoTo nextbybuchen
                                        End If
                                    Catch ex As Exception
                                        Meldung = "Es gab Probleme beim Versuch den Vorgang: " & BelegnummerVorgang & " zu buchen." & ex.Message
                                        Protokoll.WriteErrorEntry(Meldung)
                                        GoTo nextbybuchen
                                    End Try
                                    ' Records the successful booking as a VORGANG row with
                                    ' 'gebucht', which excludes this document from later booking
                                    ' queries.
                                    SWSQL = "insert ignore into scswflex (swtable,swid,swreffieldname,screference) values ("
                                    SWSQL &= "'VORGANG'," & OrderID.ToString & ",'" & MySqlHelper.EscapeString(BelegnummerVorgang) & "','gebucht');"
                                    'siehe MantisID 1633
                                    MySQLExecuteSQLNonQuery(SWSQL, False)
                                Else
                                    ' On a count mismatch only a log line is written, so the
                                    ' document is compared again on every run until the counts
                                    ' match.
                                    Meldung = "Laut Shop sollten es: " & Adressecount.ToString & " Artikelpositionen sein. Dazu kommen dann noch: " & Sonderartikelcounter.ToString & " Sonderartikelnummern. Im büro+ sind es aber: " & anzPositionenimbp.ToString & " daher scheint der Vorgang nicht vollständig zu sein und wird nicht gebucht."
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                End If
                            End With
                        End With
                    End If
' Jump target for every skipped or failed document, so each one still reaches the cancellation
' check and the progress update.
nextbybuchen:
                    If Bgw.CancellationPending Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    counter += 1
                    BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                    BGWProgress.Counter = counter
                    BGWProgress.Rekordanzahl = insgesamt
                    BGWProgress.Labeltext = "Buchen:"
                    Bgw.ReportProgress(0, BGWProgress)

                Next
            End If
' Jump target for a failed load; the closing log line is written either way.
simplyEnd:

            Protokoll.WriteEntryProcedure("Alle Vorgänge wurden bzgl. 'Buchen' geprüft.", 999)
        End If

        ' Reached only without cancellation; the worker's completion handler receives 100 as the
        ' result.
        e.Result = 100
    End Sub


End Class
