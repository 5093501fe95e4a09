' Keeps the shop's payment status for logged-in orders in step with the payments booked in the
' accounting archive, and shows the progress and outcome of a background sync on the form. The
' DoWork routine runs on a worker thread. It reads the open orders from MySQL, looks each one up
' in the archive by its shop key, and decides between full and partial payment. It then writes the
' new status either through the shop's HTTP API or straight into the order tables, and can ask the
' shop to mail the customer. It reaches the UI only through ReportProgress with a BGWProgress
' whose Art selects label and progress bar, status grid line or error. The ProgressChanged and
' RunWorkerCompleted handlers here are attached to the order-status worker, read those same
' BGWProgress kinds, and finally set BGWDown_Bestellungstatus_Status.
Option Explicit On

Imports MySql.Data.MySqlClient
Imports PureComponents.EntrySet
Imports System.ComponentModel
Imports System.Math

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the UI thread for each ReportProgress call, so it is the place where the label,
    ''' progress bar and status grid are changed. A missing UserState is replaced with a fresh
    ''' BGWProgress so the Select still has an object to read.
    ''' </summary>
    Private Sub BGWDown_Bestellungstatus_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWDown_Bestellungstatus.ProgressChanged

        Dim statusData As BGWProgress = If(e.UserState, New BGWProgress)

        Select Case statusData.Art


            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                ' Me.Refresh forces the newly shown label to be drawn at once instead of waiting
                ' for the next paint.
                If lblSyncStatusBestellungen.Visible = False Then
                    lblSyncStatusBestellungen.Visible = True
                    ' arbeitet als Initiallisierung
                    Me.Refresh()
                End If
                If statusData.Rekordanzahl > 0 Then
                    ' Clamps the counter to the total because a ProgressBar rejects a Value above
                    ' its Maximum. For example, Counter 12 with Rekordanzahl 10 shows
                    ' "Bezahlstatus: 10/10" and a full bar.
                    If statusData.Counter > statusData.Rekordanzahl Then
                        statusData.Counter = statusData.Rekordanzahl
                    End If
                    If statusData.Labeltext <> "" Then
                        lblSyncStatusBestellungen.Text = statusData.Labeltext & " " & statusData.Counter & "/" & statusData.Rekordanzahl
                    Else
                        lblSyncStatusBestellungen.Text = statusData.Counter & "/" & statusData.Rekordanzahl
                    End If
                    ' Maximum is assigned before Value, so a larger new value never meets the old,
                    ' smaller maximum.
                    Me.PBarBestellungen.Maximum = CInt(statusData.Rekordanzahl)
                    Me.PBarBestellungen.Value = CInt(statusData.Counter)
                Else
                    ' With no record count yet (the worker's first report sends 0), only the text
                    ' is shown and the bar is drawn full as 1 of 1.
                    lblSyncStatusBestellungen.Text = statusData.Labeltext
                    Me.PBarBestellungen.Maximum = 1
                    Me.PBarBestellungen.Value = 1
                End If
            Case BGWProgressArt.DGVSTATUSMELDUNG
                ' Status lines go to the order table of the status grid in neutral colour and are
                ' also written to the procedure log.
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.BESTELLUNG, statusData.DGVStatusmeldung, mdlLL_Felder.Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(statusData.DGVStatusmeldung, 999)
            Case BGWProgressArt.MESSAGEBOX
            Case BGWProgressArt.FEHLER
                ' Errors are shown in red in the grid and logged with the handler name as a
                ' prefix.
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.BESTELLUNG, statusData.Meldung, mdlLL_Felder.Meldungsfarbe.rot)
                Protokoll.WriteErrorEntry("BGWDown_Bestellungstatus:" & statusData.Meldung)
            Case BGWProgressArt.HINWEISFORMULAR
        End Select

    End Sub

    ''' <summary>
    ''' Evaluates the worker's end state in a fixed order: Error, then Cancelled, then Result.
    ''' Reading e.Result throws when the work ended in an exception or a cancellation. Only a Result
    ''' of exactly 100 counts as success.
    ''' </summary>
    Private Sub BGWDown_Bestellungstatus_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWDown_Bestellungstatus.RunWorkerCompleted

        lblSyncStatusBestellungen.Text = "Bestellstatus bearbeitet."
        If Not e.Error Is Nothing Then
            ' The grid gets only the short message. Message, stack trace, source and inner
            ' exception are appended afterwards, so the full detail reaches only the error log and
            ' the message box.
            Meldung = "Ein Fehler ist bei Down_Bestellstatus aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.BESTELLUNG, Meldung, mdlLL_Felder.Meldungsfarbe.rot)
            Meldung &= vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbNewLine
            End If
            Protokoll.WriteErrorEntry("BGWDown_Bestellungstatus_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The status field keeps the outcome of the run after the worker has ended; every
            ' non-success path sets ABBRUCH.
            BGWDown_Bestellungstatus_Status = BGW_Status.ABBRUCH
        ElseIf e.Cancelled Then
            mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.BESTELLUNG, "Abbruch", mdlLL_Felder.Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWDown_Bestellungstatus_Status = BGW_Status.ABBRUCH
        Else
            ' A missing result converts to 0 with CInt and so lands in the error branch, as does
            ' any number other than 100.
            If CInt(e.Result) = 100 Then
                Protokoll.WriteEntryProcedure("FERTIG", 999)
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.BESTELLUNG, "Bestellstatus wurden abgeglichen.", mdlLL_Felder.Meldungsfarbe.grün)
                BGWDown_Bestellungstatus_Status = BGW_Status.FERTIG
            Else
                Meldung = "Ein Fehler ist bei Down_Bestellstatus aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.BESTELLUNG, Meldung, mdlLL_Felder.Meldungsfarbe.rot)
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
                BGWDown_Bestellungstatus_Status = BGW_Status.ABBRUCH
            End If
        End If

    End Sub

    ''' <summary>
    ''' For every shop order whose cleared value is 17 or 11, works out from the archive how much
    ''' has been paid and moves the shop status to 11 or 12 where it differs. The result is 100
    ''' whenever the run ends without cancellation. That includes the early exits for the time
    ''' window and for an empty order list, so the completion side treats those as success.
    ''' </summary>
    Private Sub BGWDown_Bezahlstatus_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWDown_Bezahlstatus.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim statusData As New BGWProgress
        Dim sql As String
        Dim ShopvorgangId As Integer
        Dim strShopBestellnummer As String
        Dim vorgangbelegNr As String
        Dim dblBestellbetrag As Double
        Dim dblBelegbetrag As Double
        Dim Belegbezahlt As Boolean
        Dim boolTeilzahlung As Boolean
        Dim boolVollzahlung As Boolean
        Dim Bezahlstatus_im_shop As Integer
        ' Archive document kind used to match orders. A missing or zero setting is replaced by 70
        ' further down and stored back, so later runs read 70 directly.
        Dim VorgangartArchiv As Integer = IntegerNotDBNull(mdlFBDatenbank.FBGetProgrammParameter("BezahlstatusVorgangartArchiv", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), 0)
        Dim intVorgaenge As Integer
        Dim dblBezahltbetrag_gesamt As Double
        Dim dblBezahlbetrag_teilbetrag As Double
        Dim i As Integer
        ' Condition that decides whether the shop mails the customer. Empty or FALSE means no
        ' mail, TRUE means mail, and anything else is evaluated as an expression for each archive
        ' record.
        Dim LL_Funktion_veraenderter_Bezahlstatus As String = CStr(mdlFBDatenbank.FBGetProgrammParameter("TriggerBezahlStatusBedingung", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)).Trim
        ' Comma-separated variable names that are loaded from the archive record before the
        ' condition expression is evaluated.
        Dim strUsedLLIdentifiers As String = CStr(mdlFBDatenbank.FBGetProgrammParameter("TRIGGERBEZAHLSTATUSBEDINGUNG_USEDIDENTIFIERS", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)).Trim
        Dim setOfUsedLLIdentifiers As HashSet(Of String)
        Dim ans As String
        ' Chooses between the HTTP API and direct SQL writes for the status update; the mail
        ' decision is only prepared when the API is off.
        Dim UseAPI As Boolean = CBool(mdlFBDatenbank.FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing))
        Dim Feldinhalt As Long
        ' Checked once per run; history rows are only written when this table exists.
        Dim boolTableOrderHistoryExists As Boolean = mdlMySQLDatenbank.MySQLExistsTable("s_order_history")
        Dim UserID As Long
        Dim intUserID_History As Long
        Dim intBestellstatus As Long
        Dim intAlterBezahlstatus As Long
        Dim intNeuerBezahlstatus As Long
        Dim added As String
        ' Hour limits for the run, read as text; an empty value leaves that side unbounded.
        Dim Zeitbereich_von As String = StringNOTDBNull(mdlFBDatenbank.FBHashGetProgrammParameter("Uhrzeit_Bezahlstatus_von", FBProgramParameterType.STRING), "")
        Dim Zeitbereich_bis As String = StringNOTDBNull(mdlFBDatenbank.FBHashGetProgrammParameter("Uhrzeit_Bezahlstatus_bis", FBProgramParameterType.STRING), "")

        Meldung = "--------------   Bezahlstatus prüfen   --------------"
        Protokoll.WriteEntryProcedure(Meldung, 999)

        ' Both hours are inclusive, so a window from 8 to 18 runs from 8:00 through 18:59. A
        ' window crossing midnight, such as 22 to 6, never matches. An empty setting leaves that
        ' side of the window open.
        If (Zeitbereich_von <> "" AndAlso Hour(Now) < CInt(Zeitbereich_von)) OrElse (Zeitbereich_bis <> "" AndAlso Hour(Now) > CInt(Zeitbereich_bis)) Then
            Meldung = "Die aktuelle Uhrzeit (Stunde) liegt ausserhalb der definierten Zeiten, wann der Bezahlstatus zu prüfen ist."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            statusData.Art = BGWProgressArt.DGVSTATUSMELDUNG
            statusData.DGVStatusmeldung = "jetzt keine Bezahlstatusprüfung"
            ' The report carries only a status line, and with Result 100 the run counts as
            ' successful although nothing was checked.
            worker.ReportProgress(0, statusData)
            e.Result = 100
            Exit Sub
        End If

        ' Split keeps the names exactly as stored, so spaces around the commas become part of the
        ' names.
        setOfUsedLLIdentifiers = New HashSet(Of String)(strUsedLLIdentifiers.Split(","c))

        If VorgangartArchiv = 0 Then
            'Wenn wir hier ohne Vorgangart sind, dann soll nur in der Datenbank das Shopware-Feld markiert werden.
            mdlFBDatenbank.FBSetProgrammParameter("BezahlstatusVorgangartArchiv", FBProgramParameterType.STRING, "70", "APPPARAMETER", Nothing)
            VorgangartArchiv = 70
        End If

        ' The first report has Rekordanzahl 0, so the form shows the label text with a full bar
        ' until the order count is known.
        statusData.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        statusData.Counter = 0
        statusData.Rekordanzahl = 0
        statusData.Labeltext = "Bezahlstatus:"
        worker.ReportProgress(0, statusData)

        ' Selects orders with cleared 17 or 11, a userID above 0 and an order number other than
        ' '0'. They are sorted by order number, so the log entries follow that order.
        sql = " SELECT "
        sql = sql & " `s_order`.`id` as s_order_id,"
        sql = sql & " `s_order`.`ordernumber` as Bestellnummer,"
        sql = sql & " `s_order`.`ordertime` as Bestellzeit,"
        sql = sql & " `s_order`.`cleared` as Bezahlstatus,"
        sql = sql & " `s_order`.`invoice_amount` as Bestellbetrag,"
        sql = sql & " `s_order`.`userID` as userID"
        sql = sql & " FROM"
        sql = sql & " `s_order`"
        sql = sql & " where (" & vbNewLine
        sql = sql & "(s_order.cleared=17 or s_order.cleared=11)"
        sql = sql & " and (s_order.userID>0) " & vbNewLine 'nur Shopbestellungen, die angemeldet sind, an dieser Stelle!
        sql = sql & " and (s_order.ordernumber<>'0') " & vbNewLine
        sql = sql & " ) " & vbNewLine
        sql = sql & " ORDER BY"
        sql = sql & "   `s_order`.`ordernumber`"
        Protokoll.WriteEntry(sql, 10)

        ' Fills the shared dataset table SWBEZAHLSTATUS. If that table cannot be read afterwards,
        ' the exception is logged with the query and the run goes on as if no order had been
        ' found.
        MySQLFillDataset("SWBEZAHLSTATUS", 650, "", sql, "")
        Try
            intVorgaenge = mdlMySQLDatenbank.MySQLDataset.Tables("SWBEZAHLSTATUS").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler Bezahlstatus_Down: " & ex.Message & vbNewLine & sql)
            intVorgaenge = 0
        End Try

        If intVorgaenge = 0 Then
            Meldung = "Keine neuen Bestellungen gefunden, deren Bezahlstatus zu setzen wäre"
            Protokoll.WriteEntryProcedure(Meldung, 999)
            statusData.Art = BGWProgressArt.DGVSTATUSMELDUNG
            statusData.DGVStatusmeldung = Meldung
            worker.ReportProgress(0, statusData)
            e.Result = 100
            Exit Sub
        End If

        ' Cancellation is honoured here before any order is changed, and again after each order at
        ' the fehleraufgetreten label; e.Result stays unset in both cases.
        If worker.CancellationPending = True Then
            e.Cancel = True
            Exit Sub
        End If

        intVorgaenge = mdlMySQLDatenbank.MySQLDataset.Tables("SWBEZAHLSTATUS").Rows.Count
        i = 0
        statusData.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        statusData.Counter = i
        statusData.Rekordanzahl = intVorgaenge
        statusData.Labeltext = "Bezahlstatus:"
        worker.ReportProgress(0, statusData)
        Meldung = "insgesamt werden: " & intVorgaenge.ToString & " Bezahlstatus geprüft."
        Protokoll.WriteEntryProcedure(Meldung, 999)

        ' Every skip inside the loop jumps to fehleraufgetreten, so the cancellation check and the
        ' progress count also happen for orders that were not processed.
        For Each OneShopware5Bestellung As DataRow In mdlMySQLDatenbank.MySQLDataset.Tables("SWBEZAHLSTATUS").Rows
            'Fortschrittsbalken aufzeichnen: (auch, wenn er z.b wegen Fehler übersprungen wird)

            ans = ""
            'Ziel: für diese Bestellung soll die Shopware Auftragsnummer da sein.
            '*********************************************************
            ' die Shopwarenbestellnummer
            ShopvorgangId = IntegerNotDBNull(OneShopware5Bestellung("s_order_id"), 0)
            ' die Shopwarenbestellungsnummer
            strShopBestellnummer = StringNOTDBNull(OneShopware5Bestellung("Bestellnummer"), "").Trim

            dblBestellbetrag = DoubleNOTDBNull(OneShopware5Bestellung("Bestellbetrag"), 0.0)
            Bezahlstatus_im_shop = IntegerNotDBNull(OneShopware5Bestellung("Bezahlstatus"), 0)
            '*********************************************************

            mdlAllgemein.Protokoll.WriteEntry("Die Order ID: " & ShopvorgangId.ToString & " (Ordernumber: " & strShopBestellnummer & ") wird geprüft, Gesamtbetrag der Shopbestellung: " & dblBestellbetrag.ToString & " der bisherige Bezahlstatus im Shop: " & Bezahlstatus_im_shop.ToString, 10)
            ' Orders without a usable order number are skipped before the archive is touched.
            If strShopBestellnummer = "" Or strShopBestellnummer = "0" Then
                mdlAllgemein.Protokoll.WriteEntry("Die Ordernummer konnte nicht erkannt werden - der nächste Vorgang wird geprüft.", 999)
                GoTo fehleraufgetreten
            End If
            ' Orders in the manually closed list are skipped. An exception from this lookup is
            ' swallowed, and the order is then checked as usual.
            Try
                'Aufgrund der Enumerable-Not-Found Error (Aug. 21 - TEMP)
                If Manuell_ausgebuchte_Vorgänge_Liste.Contains(ShopvorgangId) Then
                    mdlAllgemein.Protokoll.WriteEntryProcedure("Auftrag: " & strShopBestellnummer & " wurde manuell ausgebucht - er wird hier nicht weiter geprüft.", 999)
                    GoTo fehleraufgetreten
                End If
            Catch ex As Exception
            End Try
            'Überlappung von Bestellnummer zwischen Buchhaltungsprogramm und Shopwaresystem Beginn
            boolTeilzahlung = False 'zählt die Beträge zusammen, wenn teilbezahlt und wenn noch weitere Belege/Beträge, die nicht ganz bezahlt wurden, erkannt werden.
            ' Both flags and the running sum are reset for each order; only the sum collects the
            ' amounts of all matching archive records.
            boolVollzahlung = False
            dblBezahlbetrag_teilbetrag = 0.0
            mdlAllgemein.Protokoll.WriteEntry("Im Vorgangarchiv werden alle Vorgänge mit der WebshopID: SCSW:" & ShopvorgangId.ToString & " und der Vorgangart: " & VorgangartArchiv.ToString & " gesucht.", 10)
            ' Positions the archive on the WShopID index and searches for the compound key of
            ' "SCSW:" plus the order id and the document kind. For order id 1234 the key is
            ' "SCSW:1234" with kind 70.
            BPVorgangarchiv.First()
            BPVorgangarchiv.Indices("WShopID").Select()
            BPVorgangarchiv.SetKey()
            BPVorgangarchiv.Fields("WShopID").AsString = "SCSW:" & ShopvorgangId.ToString 'Setzt einen Suchbegriff der 2mal vorkommen kann
            BPVorgangarchiv.Fields("Art").AsInteger = VorgangartArchiv
            ' With no matching archive record the order's shop status is left unchanged.
            If Not BPVorgangarchiv.GotoKey() Then
                'Der Bezahlvorgang konnte eigentlich nicht erkannt werden.
                Meldung = "Bezahlstatus: zur Shopware Bestellung: " & ShopvorgangId & " (" & strShopBestellnummer & ") kann kein passender Vorgang im Archiv gefunden werden"
                mdlAllgemein.Protokoll.WriteEntryProcedure(Meldung, 999)
                GoTo fehleraufgetreten
            End If
            mdlAllgemein.Protokoll.WriteEntry("Die Kombination aus WebshopID und Vorgangart wurde gefunden - nun wird weiter analysiert.", 10)

            ' Walks forward through consecutive index entries as long as both key fields still
            ' match, so every archive document for the order is visited in turn.
            Do While Not BPVorgangarchiv.Eof And BPVorgangarchiv.Fields("WShopID").AsString = "SCSW:" & ShopvorgangId.ToString And BPVorgangarchiv.Fields("Art").AsInteger = VorgangartArchiv
                vorgangbelegNr = StringNOTDBNull(mdlBPKonstVorgangArchiv.BPVorgangarchiv_Belegnr.Text, "")
                dblBelegbetrag = DoubleNOTDBNull(BPVorgangarchiv.Fields("GPreisBt").Value, 0.0)
                dblBezahltbetrag_gesamt = DoubleNOTDBNull(BPVorgangarchiv.Fields("KdBezBet").Value, 0.0)
                ' The running sum adds the KdBezBet of every visited record, while
                ' dblBezahltbetrag_gesamt holds only the current record's amount.
                dblBezahlbetrag_teilbetrag += dblBezahltbetrag_gesamt 'wird insgesamt addiert - für die Plausiprüfung (immerhin etwas)
                Belegbezahlt = BooleanNotDBnull(BPVorgangarchiv.Fields("RBetPrNaKz").Value, False)
                Meldung = "Shopware Bestellung: " & ShopvorgangId & " (" & strShopBestellnummer & ") bei Beleg: " & vorgangbelegNr & " gefunden. Gesamtbetrag: " & dblBelegbetrag.ToString & ", Bezahlbetrag bei diesem offenen Posten: " & dblBezahltbetrag_gesamt.ToString & ", Bezahlbetrag aller offnenen Posten addiert für diese Bestellung: " & dblBezahlbetrag_teilbetrag.ToString
                mdlAllgemein.Protokoll.WriteEntryProcedure(Meldung, 999)

                ' The mail decision is recomputed for each visited record, so ans ends up
                ' reflecting the record at which the loop stopped.
                If Not UseAPI Then
                    ' Literal settings are compared without regard to case. Since ans was reset to
                    ' "" for this order, it stays empty only when the setting is a real
                    ' expression.
                    If LL_Funktion_veraenderter_Bezahlstatus = "" Or LL_Funktion_veraenderter_Bezahlstatus.ToUpper = "FALSE" Then
                        ans = "FALSE"
                        mdlAllgemein.Protokoll.WriteEntry("Die Änderung des Bezahlstatus soll der Shop nicht per Mail verschicken. (es ist keine Bedingung hinterlegt oder die Bedingung ist auf FALSE gesetzt", 10)
                    ElseIf LL_Funktion_veraenderter_Bezahlstatus.ToUpper = "TRUE" Then
                        ans = "TRUE"
                        mdlAllgemein.Protokoll.WriteEntry("Die Änderung des Bezahlstatus soll vom Shop verschickt werden. Die Bedingung ist direkt mit TRUE hinterlegt.", 999)
                    End If

                    If ans = "" Then
                        mdlAllgemein.Protokoll.WriteEntry("Es ist die Formel: " & LL_Funktion_veraenderter_Bezahlstatus & " hinterlegt, um zu bestimmen, ob eine Mail bzgl. Bezahlstatusänderung geschickt wird oder nicht.", 10)
                        If setOfUsedLLIdentifiers.Count > 0 Then
                            ' Loads the named fields of the current archive record as variables,
                            ' so the expression sees this record's values.
                            LL_GetVariables_From_BP("VORGANGARCHIV", "VORGANGARCHIV", True, setOfUsedLLIdentifiers, False, False)
                        End If
                        Try
                            ' The expression result is converted to Boolean and stored as "TRUE"
                            ' or "FALSE". A failed evaluation counts as FALSE, so a faulty formula
                            ' does not stop the run.
                            ans = BooleanNotDBnull(LL19.LL.EvaluateExpression(LL_Funktion_veraenderter_Bezahlstatus, True), False).ToString.ToUpper
                            mdlAllgemein.Protokoll.WriteEntry("Die Änderung des Bezahlstatus soll gemailt werden? --> " & ans, 10)
                        Catch ex As Exception
                            mdlAllgemein.Protokoll.WriteErrorEntry("Es gab einen Fehler beim Herausfinden, ob der Bezahlstatus übermittelt werden soll." & vbNewLine & LL_Funktion_veraenderter_Bezahlstatus & vbNewLine & ex.Message)
                            ans = "FALSE"
                            mdlAllgemein.Protokoll.WriteEntry("Die Änderung des Bezahlstatus soll der Shop nicht per Mail verschicken.", 999)
                        End Try
                    End If
                End If

                ' A record with a positive paid amount and the RBetPrNaKz flag set marks the order
                ' as fully paid at once, whatever the sum. The loop stops there, so later records
                ' are neither summed nor evaluated.
                If dblBezahltbetrag_gesamt > 0.0 And Belegbezahlt = True Then
                    Meldung = "Shopbestellungsbetrag: " & dblBestellbetrag.ToString & " büro+ Rechnungsbetrag: " & dblBelegbetrag.ToString & " Kunde hat bezahlt: " & dblBezahltbetrag_gesamt.ToString & " Restbetrag ist Preisnachlass --> komplett bezahlt."
                    boolVollzahlung = True
                    mdlAllgemein.Protokoll.WriteEntryProcedure(Meldung, 10)
                    Exit Do
                End If
                BPVorgangarchiv.Next()
            Loop
            ' Without that flag the sum decides. With an order amount of 100.00, payments of 60
            ' and 40 make 100 and count as full, 60 alone counts as partial, and 0 leaves the
            ' order unchanged. An order amount of 0 counts as fully paid even with no payment,
            ' since 0 >= 0.
            If Not boolVollzahlung Then
                If dblBezahlbetrag_teilbetrag >= dblBestellbetrag Then
                    Meldung = "Shopbestellungsbetrag: " & dblBestellbetrag.ToString & " büro+ Bezahlbeträge: " & dblBezahlbetrag_teilbetrag.ToString & " --> komplett bezahlt."
                    mdlAllgemein.Protokoll.WriteEntryProcedure(Meldung, 999)
                    boolVollzahlung = True
                End If
                If dblBezahlbetrag_teilbetrag > 0.0 And dblBezahlbetrag_teilbetrag < dblBestellbetrag Then
                    Meldung = "Shopbestellungsbetrag: " & dblBestellbetrag.ToString & " büro+ Bezahlbeträge: " & dblBezahlbetrag_teilbetrag.ToString & " Restbetrag ist kein Preisnachlass --> teilweise bezahlt."
                    mdlAllgemein.Protokoll.WriteEntryProcedure(Meldung, 999)
                    boolTeilzahlung = True
                End If
            Else
                mdlAllgemein.Protokoll.WriteEntry("Es konnte nicht erkannt werden, dass der Vorgang schon komplett bezahlt ist.", 10)
            End If
            'Überlappung von Bestellnummer zwischen Buchhaltungsprogramm und Shopwaresystem Ende

            sql = ""
            ' Feldinhalt stays 0 when the shop already shows the target status, so no write and no
            ' mail happen. For example, a shop status of 11 with a further partial payment gives
            ' no update, while full payment moves it to 12.
            Feldinhalt = 0
            If boolVollzahlung = True Then
                If Bezahlstatus_im_shop <> 12 Then
                    Feldinhalt = 12 'dh. Bestellung komplett bezahlt
                End If
            End If
            ' Partial is chosen only when full payment was not detected, so 12 always wins over
            ' 11.
            If boolTeilzahlung = True And boolVollzahlung = False Then
                If Bezahlstatus_im_shop <> 11 Then
                    Feldinhalt = 11  'dh. Bestellung teilbezahlt.
                End If
            End If
            If Feldinhalt <> 0 Then
                'push status to the shop
                If UseAPI Then
                    Protokoll.WriteEntry("Bezahlstatusänderung erfolgt über die Shopware API", 10)
                    ' The API helper returns "!" for a failure and any other text as an error
                    ' message; only an empty string means success. Every non-empty outcome is
                    ' reported to the form as FEHLER.
                    ans = Shopware5_Order_Update_Bezahlstatus_HTTP(ShopvorgangId, CInt(Feldinhalt))
                    If ans = "!" Then
                        Meldung = "Ein Fehler ist aufgetreten beim Versuch einen Bezahlstatus zu setzen --> Protokoll"
                    Else
                        Meldung = ans
                    End If
                    If Meldung <> "" Then
                        statusData.Art = BGWProgressArt.FEHLER
                        statusData.Meldung = Meldung
                        worker.ReportProgress(0, statusData)
                    End If
                Else
                    ' Without the API, the cleared column is written directly, with the order id
                    ' and the status put into the statement as numbers.
                    sql = "Update s_order set cleared = " & Feldinhalt.ToString & " where s_order.id=" & ShopvorgangId.ToString & ";"

                    MySQLExecuteSQLNonQuery(sql, False)
                    Protokoll.WriteEntryProcedure(sql, 10)
                    If boolTableOrderHistoryExists = True Then
                        ' Reads the latest history entry of the order so the new row continues it:
                        ' its payment_status_id becomes the previous payment status and its order
                        ' status values are copied.
                        sql = "Select * from s_order_history where s_order_history.orderID=" & ShopvorgangId.ToString & " order by  s_order_history.change_date desc limit 1;"
                        MySQLFillDataset("S_ORDER_HISTORY", 666, "", sql, "S_ORDER_HISTORY")
                        If MySQLDataset.Tables("s_order_history").Rows.Count > 0 Then
                            UserID = LongNotDBNull(MySQLDataset.Tables("S_ORDER_HISTORY").Rows(0)("userID"), 0L)
                            intUserID_History = LongNotDBNull(MySQLDataset.Tables("S_ORDER_HISTORY").Rows(0)("previous_order_status_id"), 0L)
                            intBestellstatus = LongNotDBNull(MySQLDataset.Tables("S_ORDER_HISTORY").Rows(0)("order_status_id"), 0L)
                            intAlterBezahlstatus = LongNotDBNull(MySQLDataset.Tables("S_ORDER_HISTORY").Rows(0)("payment_status_id"), 0L)
                            intNeuerBezahlstatus = Feldinhalt
                        Else
                            ' Without a history entry, the row is attributed to ShopwareAPIUserID
                            ' and its previous values are zeroed.
                            UserID = ShopwareAPIUserID
                            intUserID_History = 0
                            intBestellstatus = 0
                            intAlterBezahlstatus = 0
                            intNeuerBezahlstatus = Feldinhalt
                        End If
                        ' "insert ignore" skips a row that would break a unique key instead of
                        ' failing, and change_date comes from the database clock.
                        sql = "insert ignore into s_order_history (orderID,userID,previous_order_status_id,order_status_id,previous_payment_status_id,payment_status_id,change_date) values "
                        sql &= "( "
                        sql &= ShopvorgangId.ToString & ","
                        sql &= UserID.ToString & ","
                        sql &= intUserID_History.ToString & ","
                        sql &= intBestellstatus.ToString & ","
                        sql &= intAlterBezahlstatus.ToString & ","
                        sql &= intNeuerBezahlstatus.ToString & ",now());"
                        MySQLExecuteSQLNonQuery(sql, False)
                    End If
                    If Not UseAPI Then
                        ' ans holds the decision from the last visited archive record. Only an
                        ' exact "TRUE" sends the payment-status mail, and the helper signals
                        ' failure by returning "FEHLER".
                        If ans = "TRUE" Then
                            'Mail 12
                            added = ShopStatusMailen(strShopBestellnummer, Bestellstatus_Versandstatus.payment)
                            If added = "FEHLER" Then
                                Protokoll.WriteErrorEntry("Bestellnummer: " & strShopBestellnummer & " - es gab einen Fehler den Bezahlstatus aus dem Shop heraus zu mailen - Siehe Protokoll.")
                            Else
                                mdlAllgemein.Protokoll.WriteEntryProcedure("Bestellnummer: " & strShopBestellnummer & " - Der Shop hat erfolgreich den Befehl zum Mailen des Bezahlstatus erhalten.", 999)
                            End If
                        Else
                            mdlAllgemein.Protokoll.WriteEntryProcedure("Die Änderung des Bezahlstatus soll nicht vom Shop aus an den Endkunden gemailt werden.", 999)
                        End If
                    End If
                End If

            End If

fehleraufgetreten:
            ' Cancellation exits without a final report, so the bar stays at the last counted
            ' order.
            If worker.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            End If

            ' Processed and skipped orders are counted alike, so the counter reaches intVorgaenge
            ' after the last row.
            i += 1
            statusData.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
            statusData.Counter = i
            statusData.Rekordanzahl = intVorgaenge
            statusData.Labeltext = "Bezahlstatus:"
            worker.ReportProgress(0, statusData)


        Next

        ' The final report fills the bar however many orders were skipped.
        statusData.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        statusData.Counter = intVorgaenge
        statusData.Rekordanzahl = intVorgaenge
        statusData.Labeltext = "Bezahlstatus:"
        worker.ReportProgress(0, statusData)

        ' 100 is the success code that the completion handler tests for.
        e.Result = 100

    End Sub

End Class
