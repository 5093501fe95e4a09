' For every Shopware order in s_order that has no scswflex row with screference 'versandstatus',
' the worker finds the archived document whose WShopID is "SCSW:<order ID>" for one or two
' configured document types. It then gathers the parcel numbers from the shipping archive for
' those document numbers and writes them to the shop as a tracking code, either through the HTTP
' API or by direct SQL. After that it inserts the marker row, so the order is not selected again.
' Status and progress travel as BGWProgress objects through ReportProgress to the ProgressChanged
' handler, which updates the label, the progress bar and the status grid on the UI thread. No
' marker is written when no document, no parcel number or no successful update exists, so such
' orders come back on the next run.
Imports System.Web
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.VisualBasic.FileIO
Imports MySql.Data.MySqlClient

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on the worker thread. It reads its settings first, then checks the time window and the
    ''' document types, then loads the open orders, and only then loops over them. Every early exit
    ''' jumps to "ende", so the result is set on each path except cancellation.
    ''' </summary>
    Private Sub BGWDown_Versandstatus_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWDown_Versandstatus.DoWork

        Dim BGW As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        ' Es wird eine Instanz der Klasse BGWProgress erzeugt. Die Instanz dient dazu, 
        ' um Daten aus dem Backgroundworker an den Hauptthread weiterzugeben.
        Dim BGWProgress As mdlAllgemein.BGWProgress = Nothing

        ' SQL-Text
        Dim sqltext As String = ""

        Dim OrderID As Integer = 0
        Dim SCSWOrdernumber As String = ""
        ' Belegnummer2 is reassigned only inside the second-type branch. The condition of that
        ' branch is the same for every order, so the variable is either refreshed on every pass or
        ' stays empty for the whole run.
        Dim Belegnummer As String = ""
        Dim Belegnummer2 As String = ""

        Dim versandstatus As String = ""
        Dim tempstring As String = ""

        ' Counterx counts every order handled, including the skipped ones, because each path
        ' reaches "weiter". gesamt is the row count of the loaded order table.
        Dim Counterx As Integer = 0
        Dim gesamt As Integer = 0

        ' die Vorgangart, nach der im Archiv gesucht wird
        Dim Vorgangart_Suchbegriff As Integer = FBHashGetProgrammParameter("VersandVorgangartArchiv", FBProgramParameterType.STRING)
        ' die zweite Vorgangart, nach der im Archiv gesucht wird
        Dim Vorgangart_Suchbegriff2 As Integer = IntegerNotDBNull(FBHashGetProgrammParameter("VersandVorgangart2Archiv", FBProgramParameterType.STRING), 0)

        ' Both are whole hours compared with Hour(Now), and an empty value means no bound. With
        ' von "6" and bis "20", 20:59 still runs because 20 is not greater than 20, while 21:05 is
        ' skipped.
        Dim Uhrzeit_von As String = StringNOTDBNull(FBHashGetProgrammParameter("Uhrzeit_Versand_von", FBProgramParameterType.STRING), "")
        Dim Uhrzeit_bis As String = StringNOTDBNull(FBHashGetProgrammParameter("Uhrzeit_Versand_bis", FBProgramParameterType.STRING), "")
        Dim useapi As Boolean = FBHashGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN)

        ' VersANr names a field in the shipping archive. Its first non-empty value is copied into
        ' the s_order_attributes column named by VersShopAttrFeld.
        Dim VersANr As String = StringNOTDBNull(FBHashGetProgrammParameter("VersandarchivBPSelFeld1", FBProgramParameterType.STRING), "")
        Dim VersShopAttrFeld As String = StringNOTDBNull(FBHashGetProgrammParameter("VersandarchivShopAttrFeld1", FBProgramParameterType.STRING), "")
        Dim VersShopAttrText As String = ""

        ' wenn der Shop nicht initialisiert wurde
        If VersANr = "" Or VersANr = "-----" Then
            ' "-----" counts the same as empty. If either setting is missing, both are cleared, so
            ' copying into the attribute column only happens when both are configured.
            VersShopAttrFeld = ""
        End If
        If VersShopAttrFeld = "" Or VersShopAttrFeld = "-----" Then
            VersANr = ""
        End If

        Meldung = "--------------   Versandstatus prüfen   --------------"
        Protokoll.WriteEntryProcedure(Meldung, 999)

        '-- testen der Uhrzeit
        If (Uhrzeit_von <> "" AndAlso Hour(Now) < CInt(Uhrzeit_von)) OrElse (Uhrzeit_bis <> "" AndAlso Hour(Now) > CInt(Uhrzeit_bis)) Then
            ' The run is skipped and reported as a neutral grid message rather than an error. The
            ' result is still set at "ende".
            Meldung = "Die aktuelle Uhrzeit (Stunde) liegt ausserhalb der definierten Zeiten, wann der Versandstatus zu prüfen ist."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            BGWProgress.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgress.DGVStatusmeldung = "jetzt keine Versandstatusprüfung"
            BGW.ReportProgress(0, BGWProgress)

            GoTo ende
        End If

        ' A count of 0 makes the ProgressChanged handler show only the label text with a full bar
        ' until the real total is known.
        BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        BGWProgress.Counter = 0
        BGWProgress.Rekordanzahl = 0
        BGWProgress.Labeltext = "Versandstatus:"
        BGW.ReportProgress(0, BGWProgress)

        Dim z As Integer

        ' The first document type is required. If it is missing from BPVorgangarten_Hash, the run
        ' stops with an error report before any shop data is read.
        If Not BPVorgangarten_Hash.ContainsKey(Vorgangart_Suchbegriff) Then
            Meldung = "Die Vorgangart, nach der im Vorgangarchiv bzgl. Versandstatus gesucht werden soll existiert nicht (Einstellungen -> Vorgang ->Versand)"
            Protokoll.WriteErrorEntry(Meldung)
            BGWProgress.Art = BGWProgressArt.FEHLER
            BGWProgress.Meldung = Meldung
            BGW.ReportProgress(0, BGWProgress)
            GoTo ende
        End If

        ' A second type of 0, or one equal to the first, counts as unused and is not checked. The
        ' same rule decides later whether the second lookup happens.
        If Not Vorgangart_Suchbegriff = Vorgangart_Suchbegriff2 And Not Vorgangart_Suchbegriff2 = 0 Then
            If Not BPVorgangarten_Hash.ContainsKey(Vorgangart_Suchbegriff2) Then
                Meldung = "Die Vorgangart (2), nach der im Vorgangarchiv bzgl. Versandstatus gesucht werden soll existiert nicht (Einstellungen -> Vorgang ->Versand)"
                Protokoll.WriteErrorEntry(Meldung)
                BGWProgress.Art = BGWProgressArt.FEHLER
                BGWProgress.Meldung = Meldung
                BGW.ReportProgress(0, BGWProgress)
                GoTo ende
            End If
        End If

        ' The screference filter sits in the join condition, not in WHERE. Orders that already
        ' have other scswflex rows are therefore still selected, and only those that carry the
        ' 'versandstatus' marker are dropped. Orders with ordernumber '0' are excluded.
        sqltext = "SELECT "
        sqltext += " `s_order`.`ID`,"
        sqltext += " `s_order`.`ordernumber`,"
        sqltext += " `scswflex`.`screference`,"
        sqltext += " `scswflex`.`swreffieldname`"
        sqltext += " FROM"
        sqltext += " `s_order`"
        sqltext += " LEFT OUTER JOIN `scswflex` ON (`s_order`.`ID` = `scswflex`.`swid` and scswflex.screference ='versandstatus')"
        sqltext += " WHERE "
        sqltext += " `scswflex`.`id` is null"
        sqltext += " and s_order.ordernumber<>'0';"

        ' noch nicht Abgehandelte Vorgänge suchen
        Protokoll.WriteEntry(sqltext, 10)
        ' The rows land in MySQLDataset under the table name "SWVERSANDSTATUS", which the rest of
        ' this method reads.
        MySQLFillDataset("SWVERSANDSTATUS", 640, "", sqltext, "")

        ' If the fill produced no such table, reading Rows throws. That case is logged together
        ' with the SQL and handled like an empty result.
        Try
            z = MySQLDataset.Tables("SWVERSANDSTATUS").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler Down_Versandstatus: " & ex.Message & vbNewLine & sqltext)
            z = 0
        End Try

        If (z = 0) Then
            Meldung = "Keine neuen Bestellungen gefunden, deren Versandstatus nicht schon geprüft wurden"
            Protokoll.WriteEntryProcedure(Meldung, 999)
            BGWProgress.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgress.DGVStatusmeldung = Meldung
            BGW.ReportProgress(0, BGWProgress)
            GoTo ende
        End If

        ' On cancellation the method leaves without setting e.Result, unlike the paths that jump
        ' to "ende".
        If BGW.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If

        gesamt = MySQLDataset.Tables("SWVERSANDSTATUS").Rows.Count
        Counterx = 0

        BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        BGWProgress.Counter = Counterx
        BGWProgress.Rekordanzahl = gesamt
        BGWProgress.Labeltext = "Versandstatus:"
        BGW.ReportProgress(0, BGWProgress)

        Meldung = "insgesamt werden: " & gesamt.ToString & " Versandstatus geprüft."
        Protokoll.WriteEntryProcedure(Meldung, 999)

        For Each row As DataRow In MySQLDataset.Tables("SWVERSANDSTATUS").Rows
            ' A DBNull ID becomes 0. That value is then used in the archive key and in the SQL
            ' below.
            OrderID = IntegerNotDBNull(row("ID"), 0)
            ' eine OrderID gefunden - jetzt prüfen, ob die bestellung von uns manuell ausgebucht wurde

            ' die aktuelle OrderID in der Liste der ausgebuchten Vorgänge suchen
            ' da kommt es immer zum Fehler, wenn die Liste der bearbeiteten Bestellungen noch nicht definiert ist
            SCSWOrdernumber = row("Ordernumber").ToString
            ' Any exception from the list lookup is swallowed, and the order continues with the
            ' normal archive search.
            Try
                ' An order booked out by hand gets only the marker row and no tracking code, so
                ' the query no longer selects it.
                If Manuell_ausgebuchte_Vorgänge_Liste.Contains(OrderID) Then
                    ' die Ordernummer aufnehmen
                    sqltext = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                    sqltext += " ("
                    sqltext += "'s_order',"
                    sqltext += "'" & OrderID & "',"
                    sqltext += "'',"
                    sqltext += "'',   "
                    sqltext += "'versandstatus');"
                    MySQLExecuteSQLNonQuery(sqltext, False)
                    GoTo weiter
                End If
            Catch ex As Exception
            End Try

            ' jetzt in der Belegliste die Ordernummer suchen
            BPVorgangArchiv.First()
            ' The key is WShopID plus document type. For order ID 1234 and type 5, GotoKey
            ' searches for "SCSW:1234" with Art 5. On success the cursor sits on that document and
            ' its Belegnr is read.
            CType(BPVorgangArchiv.Indices("WShopID"), BpNT.IAutoIndex).Select()
            BPVorgangArchiv.SetKey()
            CType(BPVorgangArchiv.Fields("WShopID"), BpNT.IAutoField5).AsString = "SCSW:" & OrderID.ToString
            BPVorgangArchiv_Art.AsInteger = Vorgangart_Suchbegriff
            If BPVorgangArchiv.GotoKey Then
                Belegnummer = StringNOTDBNull(BPVorgangArchiv_Belegnr.Text, "")
                Meldung = "Belegnummer:" & Belegnummer & " gefunden - dazu wird nun das Versandarchiv durchsucht."
                Protokoll.WriteEntry(Meldung, 999)
            Else
                Belegnummer = ""
            End If

            ' The second document type is searched in the same way. Its number is used only when
            ' the first document yields no parcel numbers.
            If Not Vorgangart_Suchbegriff2 = 0 And Not Vorgangart_Suchbegriff2 = Vorgangart_Suchbegriff Then
                'jetzt die 2te Vorgangart auswerten
                BPVorgangArchiv.First()
                CType(BPVorgangArchiv.Indices("WShopID"), BpNT.IAutoIndex).Select()
                BPVorgangArchiv.SetKey()
                BPVorgangArchiv.KeyFieldCount = 2
                CType(BPVorgangArchiv.Fields("WShopID"), BpNT.IAutoField5).AsString = "SCSW:" & OrderID.ToString
                BPVorgangArchiv_Art.AsInteger = Vorgangart_Suchbegriff2
                If BPVorgangArchiv.GotoKey Then
                    Belegnummer2 = StringNOTDBNull(BPVorgangArchiv_Belegnr.Text, "")
                    Meldung = "Belegnummer:" & Belegnummer2 & " gefunden - dazu wird nun das Versandarchiv durchsucht."
                    Protokoll.WriteEntry(Meldung, 999)
                Else
                    Belegnummer2 = ""
                End If
            End If

            ' Without any archived document the order gets no marker, so it is tried again on the
            ' next run.
            If Belegnummer = "" And Belegnummer2 = "" Then
                Meldung = "zur Shopware Bestellung: " & OrderID.ToString & "(" & SCSWOrdernumber & ") kann kein Vorgang im Archiv gefunden werden --> Versandstatus kann nicht ermittelt werden."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                GoTo weiter
            End If

            Meldung = "zur Shopware Bestellung: " & OrderID.ToString & "(" & SCSWOrdernumber & ") wird der Versandstatus geprüft. Belegnummer 1: " & Belegnummer
            Protokoll.WriteEntry(Meldung, 999)

            ' die PaketnummerListe (mit Komma getrennt) initialisieren
            versandstatus = ""
            ' Both values are reset for each order so that parcel numbers or attribute text from
            ' the previous order do not carry over.
            VersShopAttrText = ""

            'Versandarchiv selektieren
            If Belegnummer <> "" Then
                ' The Belegnr index is selected before the key is set. GotoKey then positions on
                ' the first shipping record of the document, and the loop below walks the
                ' following records while the number still matches.
                CType(BPVersandArchiv.Indices("Belegnr"), BpNT.IAutoIndex).Select()
                BPVersandArchiv.First()
                BPVersandArchiv.SetKey()

                BPVersandarchiv_BelegNr.AsString = Belegnummer

                If BPVersandArchiv.GotoKey Then
                    Meldung = "Die Belegnummer: " & Belegnummer & " wurde im Versandarchiv gefunden."
                    Protokoll.WriteEntryProcedure(Meldung, 999)

                    ' Each shipping record adds its parcel number. Records "A1", an empty one and
                    ' "B2" give "A1,B2,", and the trailing comma is removed later.
                    While Not BPVersandArchiv.Eof And BPVersandarchiv_BelegNr.AsString = Belegnummer
                        ' die Paketnummer holen
                        tempstring = StringNOTDBNull(CType(BPVersandArchiv.Fields("PktNr"), BpNT.IAutoField5).Text, "")
                        ' die PaketnummerListe füllen
                        If tempstring <> "" Then versandstatus = versandstatus & tempstring & ","

                        ' Feldinhalte holen, selbst wenn NULL, dann die Meldung auswerfen

                        If VersANr <> "" Then
                            ' An unknown field name or a failed cast lands here. The error is
                            ' logged and the value is treated as empty, so the loop goes on with
                            ' the next record.
                            Try
                                tempstring = StringNOTDBNull(CType(BPVersandArchiv.Fields(VersANr), BpNT.IAutoField5).Text, "")
                                Protokoll.WriteEntry("Versandarchiv - Selektionsfeld: " & VersANr & " wurde ausgelesen: " & tempstring, 10)
                            Catch ex As Exception
                                tempstring = ""
                                Protokoll.WriteErrorEntry("(1) Fehler beim Versuch das Selektionsfeld: " & VersANr & " aus büro+ auszulesen: " & ex.Message)
                            End Try

                            ' den Inhalt des VersANr - Selektionsfelds nicht überschreiben
                            If VersShopAttrText = "" And tempstring <> "" Then VersShopAttrText = tempstring
                        End If

                        ' Without this advance the loop would keep reading the same record.
                        BPVersandArchiv.Next()
                    End While
                Else
                    Meldung = "Keine Versandinformationen im Versandarchiv zum Vorgang: " & Belegnummer & " gefunden."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                End If
            End If

            ' This lookup also runs when the first document was not found at all, since
            ' versandstatus is then still empty.
            If versandstatus = "" And Belegnummer2 <> "" Then
                CType(BPVersandArchiv.Indices("Belegnr"), BpNT.IAutoIndex).Select()
                BPVersandArchiv.First()
                BPVersandArchiv.SetKey()

                BPVersandarchiv_BelegNr.AsString = Belegnummer2
                If BPVersandArchiv.GotoKey Then
                    Meldung = "Die Belegnummer: " & Belegnummer2 & " wurde im Versandarchiv gefunden."
                    Protokoll.WriteEntryProcedure(Meldung, 999)

                    While Not BPVersandArchiv.Eof And BPVersandarchiv_BelegNr.AsString = Belegnummer2
                        ' die Paketnummer holen
                        tempstring = StringNOTDBNull(CType(BPVersandArchiv.Fields("PktNr"), BpNT.IAutoField5).Text, "")
                        ' die PaketnummerListe füllen
                        If tempstring <> "" Then versandstatus = versandstatus & tempstring & ","

                        ' Feldinhalte holen, selbst wenn NULL, dann die Meldung auswerfen

                        If VersANr <> "" And VersShopAttrText = "" Then
                            ' This is the same read as for the first document. It is tried only
                            ' while no attribute text was found yet.
                            Try
                                tempstring = StringNOTDBNull(CType(BPVersandArchiv.Fields(VersANr), BpNT.IAutoField5).Text, "")
                                Protokoll.WriteEntry("Versandarchiv - Selektionsfeld: " & VersANr & " wurde ausgelesen: " & tempstring, 10)
                            Catch ex As Exception
                                tempstring = ""
                                Protokoll.WriteErrorEntry("(2) Fehler beim Versuch das Selektionsfeld: " & VersANr & " aus büro+ auszulesen: " & ex.Message)
                            End Try
                            ' den Inhalt des VersANr - Selektionsfelds nicht überschreiben
                            If VersShopAttrText = "" And tempstring <> "" Then VersShopAttrText = tempstring
                        End If

                        ' This advance moves the cursor to the next shipping record of the second
                        ' document.
                        BPVersandArchiv.Next()
                    End While
                Else
                    Meldung = "Die Belegnummer: " & Belegnummer2 & " wurde im Versandarchiv nicht gefunden."
                    Protokoll.WriteEntryProcedure(Meldung, 999)

                End If
            End If

            ' With no parcel number there is no tracking update and no marker. Any attribute text
            ' found is still written further down.
            If Len(versandstatus) = 0 Then
                ' wenn es keine Paketnummer gibt
                Meldung = "Keine Paketnummer gefunden"
                Protokoll.WriteEntryProcedure(Meldung, 999)
            Else

                ' "A1,B2," becomes "A1,B2". Single and double quotes are then removed, and the
                ' text is cut to 255 characters.
                If versandstatus.EndsWith(",") Then versandstatus = Strings.Left(versandstatus, Len(versandstatus) - 1)
                versandstatus = Replace(versandstatus, "'", "")
                versandstatus = Replace(versandstatus, Chr(34), "")
                versandstatus = Strings.Left(versandstatus, 255)
                Meldung = "gefundene Paketnummer(n): " & versandstatus
                Protokoll.WriteEntryProcedure(Meldung, 999)

                ' hier muss ein Kunden-Auftrag-update durchgeführt werden mit dem Versandstatus
                If useapi Then
                    Protokoll.WriteEntry("Versand-Trackingcodes werden über die API gesetzt", 10)
                    ' An empty return counts as success. Any other text is reported as an error.
                    Meldung = Shopware5_Order_Update_Trackingcode_HTTP(OrderID, versandstatus)
                    ' "!" is the error signal from the API call. Any non-empty text is shown as an
                    ' error, and the marker is skipped so the order is retried next run.
                    If Meldung = "!" Then
                        Meldung = "Ein Fehler ist aufgetreten beim Versuch einen Versand-Trackingcode in den Shop zu übermitteln --> Protokoll"
                    End If
                    If Not Meldung = "" Then
                        BGWProgress.Art = BGWProgressArt.FEHLER
                        BGWProgress.Meldung = Meldung
                        BGW.ReportProgress(0, BGWProgress)
                        GoTo weiter
                    End If
                Else
                    ' The value is escaped before it goes into the statement. If the update fails,
                    ' the jump skips the marker, so the order is retried.
                    sqltext = "Update s_order set trackingcode = '" & MySqlHelper.EscapeString(versandstatus) & "' where id=" & OrderID & ";"
                    If Not MySQLExecuteSQLNonQuery(sqltext, False) Then GoTo weiter
                End If

                ' This marker row is what keeps the order out of the selection query on later
                ' runs. INSERT IGNORE turns duplicate-key and similar errors into warnings instead
                ' of failures.
                sqltext = "insert ignore into scswflex (swtable,swid,swreffieldname,swrefid,screference) values "
                sqltext += " ("
                sqltext += "'s_order',"
                sqltext += "'" & OrderID & "',"
                sqltext += "'',"
                sqltext += "'',   "
                sqltext += "'versandstatus');"
                ' ein insert wird gemacht
                MySQLExecuteSQLNonQuery(sqltext, False)

                Protokoll.WriteEntry(sqltext, 10)
            End If

            ' das Feld mit der Versandnummer (snr) in den shopdatan aktualisieren

            If VersShopAttrText <> "" Then
                ' hier ein update auf das versandanr- zu shopware 
                sqltext = "Update s_order_attributes set `" & VersShopAttrFeld.Replace("`", "``") & "` = '" & MySqlHelper.EscapeString(VersShopAttrText) & "' where orderid=" & OrderID & ";"
                ' This update runs whenever attribute text exists, whether or not a tracking code
                ' or marker was written. Backticks in the column name are doubled to keep the
                ' quoted identifier intact.
                MySQLExecuteSQLNonQuery(sqltext, False)

                Protokoll.WriteEntry("Der Wert aus dem Selektionsfeld des Versandarchives: " & VersShopAttrText & " wurde bei der orderID: " & OrderID.ToString & " hinterlegt." & vbNewLine &
                                  sqltext, 10)
            End If

' Every skip path joins here, so cancellation is checked and progress advances once per order.
weiter:
            If BGW.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If

            ' eine neue Bestellung wurde gecheckt
            Counterx = Counterx + 1

            ' The total is sent again with each step, so the handler can rescale the bar.
            BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
            BGWProgress.Counter = Counterx
            BGWProgress.Rekordanzahl = gesamt
            BGWProgress.Labeltext = "Versandstatus:"
            BGW.ReportProgress(0, BGWProgress)

        Next

' Every path that ends normally reports 100, including the early exits for the time window, a
' missing type or no orders.
ende:
        e.Result = 100

    End Sub


    ''' <summary>
    ''' Runs on the UI thread and handles the BGWProgress objects sent by DoWork, switching on their
    ''' Art.
    ''' </summary>
    Private Sub BGWDown_Versandstatus_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWDown_Versandstatus.ProgressChanged

        Dim BGWProgress As mdlAllgemein.BGWProgress = CType(e.UserState, mdlAllgemein.BGWProgress)

        Select Case BGWProgress.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                ' Refresh forces the label to paint at once when it first becomes visible.
                If Not lblSyncStatusBestellungen.Visible Then
                    lblSyncStatusBestellungen.Visible = True
                    Refresh()
                End If

                ' The counter is capped at the total so that Value never exceeds Maximum. A report
                ' of 5 of 3 is shown as 3/3. Maximum is assigned before Value for the same reason.
                If BGWProgress.Rekordanzahl > 0 Then
                    If BGWProgress.Counter > BGWProgress.Rekordanzahl Then BGWProgress.Counter = BGWProgress.Rekordanzahl
                    If BGWProgress.Labeltext <> "" Then
                        lblSyncStatusBestellungen.Text = BGWProgress.Labeltext & " " & BGWProgress.Counter & "/" & BGWProgress.Rekordanzahl
                    Else
                        lblSyncStatusBestellungen.Text = BGWProgress.Counter & "/" & BGWProgress.Rekordanzahl
                    End If
                    PBarBestellungen.Maximum = BGWProgress.Rekordanzahl
                    PBarBestellungen.Value = BGWProgress.Counter
                Else
                    lblSyncStatusBestellungen.Text = BGWProgress.Labeltext
                    PBarBestellungen.Maximum = 1
                    PBarBestellungen.Value = 1
                End If
            Case BGWProgressArt.DGVSTATUSMELDUNG
                ' Neutral messages go into the order status grid and the procedure log. Errors
                ' below are shown in red and written to the error log.
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.Bestellung, BGWProgress.DGVStatusmeldung, Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(BGWProgress.DGVStatusmeldung, 999)
            Case BGWProgressArt.FEHLER
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.Bestellung, BGWProgress.Meldung, Meldungsfarbe.rot)
                Protokoll.WriteErrorEntry("BGWDown_Versandstatus:" & BGWProgress.Meldung)
            ' These two kinds are accepted but not acted on here.
            Case BGWProgressArt.MESSAGEBOX
            Case BGWProgressArt.HINWEISFORMULAR
        End Select

    End Sub

End Class
