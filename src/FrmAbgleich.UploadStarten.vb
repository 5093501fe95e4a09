' Runs the article upload to the shop when the upload button is clicked, and the same click
' handler also serves as the cancel button while a run is active. A run first passes guard checks
' (database sync, emergency-stop message, pre-check flag, optional password, running order sync),
' then loads retry and API settings and optionally opens the FTP connection. It then starts the
' background workers one after another: categories, articles, stock and turnover, addresses, and
' customer-specific prices. Each stage sets a shared status field to LAEUFT and pumps the message
' loop until a worker handler changes that field. Cancel clicks re-enter this handler from inside
' that pump and raise Abbruch_Angefordert_Counter, which every waiting loop checks.
Imports CL = FirebirdSql.Data.FirebirdClient

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    Private Sub CmdSyncArtikel_Click(sender As Object, e As EventArgs) Handles cmdSyncUpload.Click
        ' Keeps the value 1 unless FTP media upload is on, in which case it is replaced by the
        ' configured FTP connect attempts.
        Dim soforthilfeanzahl_versuche As Integer = 1
        ' When the upload queue is used, a cancel click leaves the direct ChilkatFTP connection
        ' alone.
        Dim UseFTPUploadQueue As Boolean = FBHashGetProgrammParameter("FTPUseQueue", FBProgramParameterType.BOOLEAN)
        Dim Meldung_Notstopstatus As String = FBGetProgrammParameter("NOTSTOPMELDUNG", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        Dim localStopWatch As New Diagnostics.Stopwatch
        Dim UseAPIMedienViaFTP As Boolean = FBHashGetProgrammParameter("UseAPIMedienViaFTP", FBProgramParameterType.BOOLEAN)

        ' A running database sync blocks the article upload entirely, whatever the button
        ' currently shows.
        If DBSync_gestartet = True Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "DBSync läuft gerade...", Meldungsfarbe.hellrot)
            Exit Sub
        End If
        ' A stored emergency-stop text must be confirmed by the user. The dialog defaults to "No".
        ' Answering "Yes" logs the override and clears the parameter, so the next click is not
        ' asked again.
        If Meldung_Notstopstatus.Trim <> "" Then
            Meldung = Meldung_Notstopstatus & vbCrLf & vbCrLf & "Soll dennoch fortgesetzt werden - die Meldung wird dann gelöscht?"
            Dim answer_Meldung_Notstopstatus = MessageBox.Show(Meldung, "NOT STOP!", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
            If answer_Meldung_Notstopstatus = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                Protokoll.WriteErrorEntry("Die Notstopmeldung: " & vbCrLf & Meldung_Notstopstatus & vbCrLf & " wurde ignoriert - Fortsetzen mit JA bestätigt.")
                FBSetProgrammParameter("NOTSTOPMELDUNG", FBProgramParameterType.STRING, "", "APPPARAMETER", Nothing)
            End If
        End If

        ' A visible DB-sync button means that sync must run first. The click is forwarded to it
        ' and this upload does not start.
        If cmdDBSync.Visible() = True Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "DBSync wird automatisch gestartet.", Meldungsfarbe.hellrot)
            cmdDBSync.PerformClick()
            Exit Sub
        End If

        ' The pre-check flag is enforced only when starting a run, so a click in cancel mode is
        ' never blocked by it.
        If cmdSyncUpload.Text.ToUpper.Trim <> "ABBRUCH" Then
            If FBGetProgrammParameter("PRECHECKOK", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing) = False Then
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Voraussetzungen prüfen wurde nicht gemacht!", Meldungsfarbe.hellrot)
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Voraussetzungen prüfen wurde nicht gemacht!", Meldungsfarbe.hellrot)
                MessageBox.Show("Nicht alle Voraussetzungen für einen reibungslosen Ablauf sind erfüllt. Bitte starten Sie 'Voraussetzungen prüfen' und korrigieren Sie die bemängelten Fehler.", "Nicht alle Voraussetzungen sind erfüllt...", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        ' While a run is active the button reads "ABBRUCH". This click is handled inside the
        ' DoEvents call of the earlier, still-running invocation, so raising the counter here is
        ' how that loop learns of the cancel.
        If cmdSyncUpload.Text.ToUpper.Trim = "ABBRUCH" Then
            ' Example: clicks one to three only request a cooperative cancel through CancelAsync.
            ' The fourth click makes the counter 4, which is above 3, so the forced branch below
            ' runs, and each waiting loop also leaves through its counter check.
            Abbruch_Angefordert_Counter += 1
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Abbruch geklickt (" & Abbruch_Angefordert_Counter.ToString & ")", Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("Abbruch geklickt...", 999)
            Try
                If UseFTPUploadQueue = False Then ChilkatFTP.Disconnect()
            Catch ex As Exception
                Meldung = "Abbruchfehler beim Versuch die FTP Verbindung zu kappen: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
            End Try
            ' Only busy workers are asked to cancel; each worker must check its cancellation flag
            ' to actually stop.
            If BGWUP_ArtikelKategorien.IsBusy Then BGWUP_ArtikelKategorien.CancelAsync()
            If BGWUP_Artikel.IsBusy Then BGWUP_Artikel.CancelAsync()
            If BGWUP_LagerUndUmsatz.IsBusy Then BGWUP_LagerUndUmsatz.CancelAsync()
            If BGWUP_Adresse.IsBusy Then BGWUP_Adresse.CancelAsync()
            If BGWUP_Adresse52.IsBusy Then BGWUP_Adresse52.CancelAsync()
            If BGWUP_IndivPreise.IsBusy Then BGWUP_IndivPreise.CancelAsync()
            ' On a forced abort, every still-busy worker field is replaced by a new idle worker
            ' with progress and cancellation enabled. This lets the next run call RunWorkerAsync
            ' without hitting a busy instance.
            If Abbruch_Angefordert_Counter > 3 Then
                If BGWUP_ArtikelKategorien.IsBusy Then
                    BGWUP_ArtikelKategorien.Dispose()
                    BGWUP_ArtikelKategorien = New System.ComponentModel.BackgroundWorker
                    BGWUP_ArtikelKategorien.WorkerReportsProgress = True
                    BGWUP_ArtikelKategorien.WorkerSupportsCancellation = True
                End If
                If BGWUP_Artikel.IsBusy Then
                    BGWUP_Artikel.Dispose()
                    BGWUP_Artikel = New System.ComponentModel.BackgroundWorker
                    BGWUP_Artikel.WorkerReportsProgress = True
                    BGWUP_Artikel.WorkerSupportsCancellation = True
                End If
                If BGWUP_LagerUndUmsatz.IsBusy Then
                    BGWUP_LagerUndUmsatz.Dispose()
                    BGWUP_LagerUndUmsatz = New System.ComponentModel.BackgroundWorker
                    BGWUP_LagerUndUmsatz.WorkerReportsProgress = True
                    BGWUP_LagerUndUmsatz.WorkerSupportsCancellation = True
                End If
                If BGWUP_Adresse.IsBusy Then
                    BGWUP_Adresse.Dispose()
                    BGWUP_Adresse = New System.ComponentModel.BackgroundWorker
                    BGWUP_Adresse.WorkerReportsProgress = True
                    BGWUP_Adresse.WorkerSupportsCancellation = True
                End If
                If BGWUP_Adresse52.IsBusy Then
                    BGWUP_Adresse52.Dispose()
                    BGWUP_Adresse52 = New System.ComponentModel.BackgroundWorker
                    BGWUP_Adresse52.WorkerReportsProgress = True
                    BGWUP_Adresse52.WorkerSupportsCancellation = True
                End If
                If BGWUP_IndivPreise.IsBusy Then
                    BGWUP_IndivPreise.Dispose()
                    BGWUP_IndivPreise = New System.ComponentModel.BackgroundWorker
                    BGWUP_IndivPreise.WorkerReportsProgress = True
                    BGWUP_IndivPreise.WorkerSupportsCancellation = True
                End If
                Artikelabgleich_Abbruch()
                Exit Sub
            End If
        Else
            ' A non-empty configured password is handed to the input dialog through its label
            ' text. The dialog returns Cancel for an aborted entry, No for a wrong password, and
            ' any other result counts as accepted.
            Dim KennwortVorgabe As String = FBHashGetProgrammParameter("SYNCUPLOADKENNWORT", FBProgramParameterType.PASSWORD).ToString.Trim
            If KennwortVorgabe <> "" Then
                FrmPasswordInputBox.lblKennwortVorgabe.Text = KennwortVorgabe
                Dim Rückmeldung As DialogResult = FrmPasswordInputBox.ShowDialog()
                If Rückmeldung = System.Windows.Forms.DialogResult.Cancel Then
                    Meldung = "Bei der Eingabe des Kennworts zum Abgleichen wurde Abbruch geklickt..."
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.gelb)
                    Exit Sub
                ElseIf Rückmeldung = System.Windows.Forms.DialogResult.No Then
                    Meldung = "Bei der Eingabe des Kennworts zum Abgleichen wurde ein falsches Kennwort eingegeben."
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
                    Exit Sub
                Else
                    Meldung = "Das eingegebene Kennwort für den Abgleich ist korrekt."
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.grün)
                End If
            End If

            ' While the order sync is running, the article run is not started. The button is
            ' relabelled "warten..." and the article status stays unchanged, so the next click
            ' takes the start path again.
            If Status_BestellungAbgleich = Abgleich_Status.GESTARTET Then
                cmdSyncUpload.Text = "warten..."
                Meldung = "Bestellungabgleich abwarten..."
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.gelb)
                Exit Sub
            End If

            Status_Artikelabgleich = Abgleich_Status.GESTARTET
            ' Retry values are stored as DOUBLE parameters and converted to integers, with 0 as
            ' the fallback. The MySQL values are only stored here for use elsewhere.
            MySQLRetryConnectAttempt = IntegerNotDBNull(FBGetProgrammParameter("MySQLRetryConnectAttempt", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing), 0)
            MySQLRetryConnectWaitTimeInSeconds = IntegerNotDBNull(FBGetProgrammParameter("MySQLRetryConnectWaitTimeInSeconds", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing), 0)
            If UseAPIMedienViaFTP = True Then
                FTPRetryConnectWaitTimeInSeconds = IntegerNotDBNull(FBGetProgrammParameter("FTPRetryConnectWaitTimeInSeconds", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing), 0)
                ' FTP retry values are clamped: attempts to at least 1, and the wait to 1 to 60
                ' seconds. Example: a configured wait of 90 becomes 60, so each retry sleeps 60000
                ' ms.
                soforthilfeanzahl_versuche = IntegerNotDBNull(FBGetProgrammParameter("FTPRetryConnectAttempt", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing), 0)
                If soforthilfeanzahl_versuche < 1 Then soforthilfeanzahl_versuche = 1
                If FTPRetryConnectWaitTimeInSeconds < 1 Then FTPRetryConnectWaitTimeInSeconds = 1
                If FTPRetryConnectWaitTimeInSeconds > 60 Then FTPRetryConnectWaitTimeInSeconds = 60
            End If

            ShopwareAPIPassword = ""
            ' The API password is cleared first, so a failed read cannot leave the previous value
            ' in place.
            ShopwareAPIPassword = FBHashGetProgrammParameter("APIPassword", FBProgramParameterType.PASSWORD)
            ' TrimEnd removes every trailing slash before "/api" is appended. A shop address
            ' ending in "//" therefore still yields exactly one slash before "api".
            ShopwareAPIUrl = CStr(FBHashGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING)).TrimEnd("/"c) & "/api"

            If UseAPIMedienViaFTP = True Then
                Cursor.Current = Cursors.WaitCursor
                ChilkatFtp_Verbindung_Aufbauen(True)
                Cursor.Current = Cursors.Default

                ' An empty result from ChilkatFtp_Verbindung_Aufbauen means success and ends the
                ' loop. Example with 3 attempts and a 5 s wait: failures on attempts 1 and 2 are
                ' logged, sleep 5000 ms and disconnect. A failure on attempt 3 reports the error
                ' and jumps to Abgleich_Ende.
                For FTP_Schleife As Integer = 1 To soforthilfeanzahl_versuche
                    Cursor.Current = Cursors.WaitCursor
                    Dim FTPGesamtErgebnis As String = ChilkatFtp_Verbindung_Aufbauen(True)
                    Cursor.Current = Cursors.Default
                    If FTPGesamtErgebnis = "" Then
                        Exit For
                    Else
                        If FTP_Schleife = soforthilfeanzahl_versuche Then
                            Meldung = "FEHLER BEIM FTP VERBINDUNGSAUFBAU!"
                            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
                            GoTo Abgleich_Ende
                        End If
                        Meldung = "Beim " & FTP_Schleife.ToString & ". Versuch konnte keine Verbindung zum FTP Server hergestellt werden."
                        Protokoll.WriteErrorEntry(Meldung)

                        ' The sleep runs on the UI thread, so the form does not respond during the
                        ' wait.
                        Threading.Thread.Sleep(FTPRetryConnectWaitTimeInSeconds * 1000)
                        Try
                            ' Disconnect errors are ignored because the next attempt reconnects
                            ' anyway.
                            ChilkatFTP.Disconnect()
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If

            ' Switching the caption to "ABBRUCH" puts the button into cancel mode for the rest of
            ' the run. Refresh repaints it before the long-running stages begin.
            cmdSyncUpload.Text = "ABBRUCH"
            cmdSyncUpload.TextAlign = ContentAlignment.MiddleCenter
            cmdSyncUpload.Image = My.Resources.CancelButton16
            Me.Refresh()
            WriteZugangsdaten2Protokoll("")

            Wasserzeichen_Initialisieren()
            ' If a cancel was already counted, every stage is skipped and control goes straight to
            ' the cleanup at Abgleich_Ende.
            If Abbruch_Angefordert_Counter <= 0 Then
                Dim letzte_ArtikelSync As Date = FBGetProgrammParameter("SYNCZEIT_ARTIK_LTZERFOLG", FBProgramParameterType.DATE, "APPPARAMETER", Nothing)
                Protokoll.WriteEntryProcedure("letzte erfolgreiche Artikel Synchronisation:" & letzte_ArtikelSync, 999)
                ' The ID lookup caches and field mappings are emptied so each run rebuilds them
                ' instead of reusing results from a previous run.
                HashSWCustomerGroupID.Clear()
                HashSWFilterID.Clear()
                HashSWFilterOptionID.Clear()
                HashSWFilterValueID.Clear()
                FeldzuweisungenHash.Clear()

                PBarUpload.Visible = True
                PBarUpload.Value = 0
                Meldung = "Artikelabgleich gestartet" & vbCrLf & "---------------------------------------"
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.neutral)

                'ARTIKEL        -----------------------------------------------------------
                Meldung = "Artikelkategorien werden abgeglichen"
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.grün)
                ' The database connection is rechecked before each stage. If it is lost, the
                ' program is shut down and the run jumps to the cleanup block.
                If ReCheckFBConnection() = False Then
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                    Programm_beenden()
                    GoTo Abgleich_Ende
                End If

                ' A non-empty result from the duplicate-ID check is the error text. It stops the
                ' run before any worker starts.
                Meldung = CheckDoppelteArtikelKategorieSWID()
                If Meldung <> "" Then
                    MessageBox.Show(Meldung, "Fehler bei Artikelkategorien - diese wurden falsch kopiert!")
                    GoTo Abgleich_Ende
                End If

                ' The stopwatch timing is only written to the log for the stock stage, when
                ' running in the IDE, and is reset again before that stage.
                localStopWatch.Reset()
                localStopWatch.Start()

                Protokoll.WriteEntryProcedure("BGWUP_ArtikelKategorien_Status = LAEUFT", 999)
                ' The status must be LAEUFT before the worker starts, or the wait loop below would
                ' end at once.
                BGWUP_ArtikelKategorien_Status = BGW_Status.LAEUFT
                ' RunWorkerAsync throws on a worker that is still busy, for example one left over
                ' from an earlier forced abort. Such a worker is replaced by a fresh one first.
                If BGWUP_ArtikelKategorien.IsBusy Then
                    BGWUP_ArtikelKategorien.Dispose()
                    BGWUP_ArtikelKategorien = New System.ComponentModel.BackgroundWorker
                    BGWUP_ArtikelKategorien.WorkerReportsProgress = True
                    BGWUP_ArtikelKategorien.WorkerSupportsCancellation = True
                End If
                BGWUP_ArtikelKategorien.RunWorkerAsync()
                ' Nothing in this loop changes the status itself. It ends when a handler run
                ' during DoEvents moves the status away from LAEUFT, or when the counter exceeds
                ' 3. CancelAsync is repeated on every pass while a cancel is pending.
                While BGWUP_ArtikelKategorien_Status = BGW_Status.LAEUFT
                    If Abbruch_Angefordert_Counter > 0 Then BGWUP_ArtikelKategorien.CancelAsync()
                    If Abbruch_Angefordert_Counter > 3 Then Exit While
                    Try
                        Application.DoEvents()
                    Catch ex As Exception
                        ' An exception from the message pump is treated like a forced abort.
                        ' Setting the counter to 10 makes the next check leave the loop.
                        Abbruch_Angefordert_Counter = 10
                    End Try
                End While
                ' Any status other than FERTIG, including LAEUFT left behind by a forced exit,
                ' ends the run through Artikelabgleich_Abbruch. That exit bypasses the cleanup
                ' block at Abgleich_Ende.
                If BGWUP_ArtikelKategorien_Status <> BGW_Status.FERTIG Then
                    Artikelabgleich_Abbruch()
                    Exit Sub
                End If
                ' A worker can finish with FERTIG even after a cancel was requested, so the
                ' counter is checked separately.
                If Abbruch_Angefordert_Counter > 0 Then
                    Artikelabgleich_Abbruch()
                    Exit Sub
                End If
                ' The sync status display is refreshed after each stage that completes.
                DGVSync_Status_Setzen()

                Meldung = "Artikel werden abgeglichen"
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.grün)

                If ReCheckFBConnection() = False Then
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                    Programm_beenden()
                    GoTo Abgleich_Ende
                End If
                Protokoll.WriteEntryProcedure("BGWUP_Artikel_Status = LAEUFT", 999)
                BGWUP_Artikel_Status = BGW_Status.LAEUFT
                If BGWUP_Artikel.IsBusy Then
                    BGWUP_Artikel.Dispose()
                    BGWUP_Artikel = New System.ComponentModel.BackgroundWorker
                    BGWUP_Artikel.WorkerReportsProgress = True
                    BGWUP_Artikel.WorkerSupportsCancellation = True
                End If
                BGWUP_Artikel.RunWorkerAsync()
                While BGWUP_Artikel_Status = BGW_Status.LAEUFT
                    If Abbruch_Angefordert_Counter > 0 Then BGWUP_Artikel.CancelAsync()
                    If Abbruch_Angefordert_Counter > 3 Then Exit While
                    Try
                        Application.DoEvents()
                    Catch ex As Exception
                        Abbruch_Angefordert_Counter = 10
                    End Try
                End While
                If BGWUP_Artikel_Status <> BGW_Status.FERTIG Then
                    Artikelabgleich_Abbruch()
                    Exit Sub
                End If
                If Abbruch_Angefordert_Counter > 0 Then
                    Artikelabgleich_Abbruch()
                    Exit Sub
                End If
                DGVSync_Status_Setzen()

                localStopWatch.Reset()
                localStopWatch.Start()
                'lager und umsatz -------------------------------------------------------------------------------
                '//NEU 3.0.3.26: Option, damit KEIN LAGER und UMSATZ ABGEGLICHEN wird
                Dim NoInstockShippingUpload_ON As Boolean = FBGetProgrammParameter("NoInstockShippingUpload", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
                ' With NoInstockShippingUpload switched on, the stock and turnover stage is
                ' skipped entirely and only a notice is logged.
                If NoInstockShippingUpload_ON = True Then
                    Meldung = "Lager und Umsatz sollen niemals geprüft werden"
                    Protokoll.WriteEntry(Meldung, 999)
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.neutral)
                Else
                    Meldung = "Lager und Umsatz werden geprüft"
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.grün)
                    Protokoll.WriteEntryProcedure("BGWUP_LagerundUmsatz_Status = LAEUFT", 999)
                    If ReCheckFBConnection() = False Then
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                        Programm_beenden()
                        GoTo Abgleich_Ende
                    End If
                    BGWUP_LagerundUmsatz_Status = BGW_Status.LAEUFT
                    If BGWUP_LagerUndUmsatz.IsBusy Then
                        BGWUP_LagerUndUmsatz.Dispose()
                        BGWUP_LagerUndUmsatz = New System.ComponentModel.BackgroundWorker
                        BGWUP_LagerUndUmsatz.WorkerReportsProgress = True
                        BGWUP_LagerUndUmsatz.WorkerSupportsCancellation = True
                    End If
                    BGWUP_LagerUndUmsatz.RunWorkerAsync()
                    While BGWUP_LagerundUmsatz_Status = BGW_Status.LAEUFT
                        If Abbruch_Angefordert_Counter > 0 Then BGWUP_LagerUndUmsatz.CancelAsync()
                        If Abbruch_Angefordert_Counter > 3 Then Exit While
                        Try
                            Application.DoEvents()
                        Catch ex As Exception
                        End Try
                    End While
                    If BGWUP_LagerundUmsatz_Status <> BGW_Status.FERTIG Then
                        Artikelabgleich_Abbruch()
                        Exit Sub
                    End If
                    If Abbruch_Angefordert_Counter > 0 Then
                        Artikelabgleich_Abbruch()
                        Exit Sub
                    End If
                    DGVSync_Status_Setzen()
                    ' The elapsed time for the stock stage is logged only when running in the IDE,
                    ' labelled by whether the speed module is licensed.
                    If IsIde() Then
                        If SCSWFlexLizenz.ModulGeschwindigkeit = False Then
                            Protokoll.WriteEntry("LAGER und Umsatz ohne SPEEDLIZENZ" & "------------------------------------------------------------------------------------------- " & localStopWatch.ElapsedMilliseconds.ToString & " ms", 999)
                        Else
                            Protokoll.WriteEntry("LAGER und Umsatz SPEEDLIZENZ" & "------------------------------------------------------------------------------------------- " & localStopWatch.ElapsedMilliseconds.ToString & " ms", 999)
                        End If
                    End If

                End If

                'adresse -------------------------------------------------------------------------------
                Meldung = "Adressen werden abgeglichen"
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.neutral)

                Protokoll.WriteEntryProcedure("BGWUP_Adresse_Status = LAEUFT", 999)
                If ReCheckFBConnection() = False Then
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                    Programm_beenden()
                    GoTo Abgleich_Ende
                End If
                ' Both address worker variants report through the same status field, so one loop
                ' condition fits either branch.
                BGWUP_Adresse_Status = BGW_Status.LAEUFT
                ' A shop version number below 5200 uses BGWUP_Adresse; any other value uses
                ' BGWUP_Adresse52.
                If SWVersionInteger < 5200 Then
                    If BGWUP_Adresse.IsBusy Then
                        BGWUP_Adresse.Dispose()
                        BGWUP_Adresse = New System.ComponentModel.BackgroundWorker
                        BGWUP_Adresse.WorkerReportsProgress = True
                        BGWUP_Adresse.WorkerSupportsCancellation = True
                    End If
                    BGWUP_Adresse.RunWorkerAsync()
                    While BGWUP_Adresse_Status = BGW_Status.LAEUFT
                        If Abbruch_Angefordert_Counter > 0 Then BGWUP_Adresse.CancelAsync()
                        If Abbruch_Angefordert_Counter > 3 Then Exit While
                        Application.DoEvents()
                    End While
                    If BGWUP_Adresse_Status <> BGW_Status.FERTIG Then
                        Artikelabgleich_Abbruch()
                        Exit Sub
                    End If
                Else
                    If BGWUP_Adresse52.IsBusy Then
                        BGWUP_Adresse52.Dispose()
                        BGWUP_Adresse52 = New System.ComponentModel.BackgroundWorker
                        BGWUP_Adresse52.WorkerReportsProgress = True
                        BGWUP_Adresse52.WorkerSupportsCancellation = True
                    End If
                    BGWUP_Adresse52.RunWorkerAsync()
                    While BGWUP_Adresse_Status = BGW_Status.LAEUFT
                        If Abbruch_Angefordert_Counter > 0 Then BGWUP_Adresse52.CancelAsync()
                        If Abbruch_Angefordert_Counter > 3 Then Exit While
                        Application.DoEvents()
                    End While
                    If BGWUP_Adresse_Status <> BGW_Status.FERTIG Then
                        Artikelabgleich_Abbruch()
                        Exit Sub
                    End If
                End If

                ' Runs after the address stage has finished, whichever worker variant ran.
                Suser_firstlogin_lastlogincheck()

                If Abbruch_Angefordert_Counter > 0 Then
                    Artikelabgleich_Abbruch()
                    Exit Sub
                End If
                DGVSync_Status_Setzen()

                'individuelle preise
                Dim KundenspezifischePreiseÜbertragenON As Boolean = FBGetProgrammParameter("KundenspezifischePreiseÜbertragen", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
                If KundenspezifischePreiseÜbertragenON = True Then
                    ' Customer-specific prices need the module licence with an end date later than
                    ' now. Otherwise the parameter is written back as 0, so later runs skip this
                    ' stage without checking again.
                    If SCSWFlexLizenz.ModulKundenspezifischePreise And SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum > Now And KundenspezifischePreiseÜbertragenON = True Then
                        KundenspezifischePreiseÜbertragenON = True
                    Else
                        KundenspezifischePreiseÜbertragenON = False
                        Protokoll.WriteErrorEntry("Keine gültige Lizenz gefunden um kundenspezifische Preise zu übertragen - die Funktion wird deaktiviert.")
                        FBSetProgrammParameter("KundenspezifischePreiseÜbertragen", FBProgramParameterType.BOOLEAN, 0, "APPPARAMETER", Nothing)
                    End If

                    If KundenspezifischePreiseÜbertragenON = True Then
                        Meldung = "Kundenspezifische Preise werden abgeglichen"
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.grün)
                        ' With logging enabled, duplicate individual prices are checked before and
                        ' after the upload. Findings are marked "Vorher" or "Nachher" so the two
                        ' results can be compared.
                        If Protokoll_Protokollierstufe > 0 Then
                            Meldung = Check_Doppelte_Indivpreise()
                            If Meldung <> "" Then Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Vorher: " & Meldung, Meldungsfarbe.rot)
                        End If
                        If ReCheckFBConnection() = False Then
                            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                            Programm_beenden()
                            GoTo Abgleich_Ende
                        End If

                        Protokoll.WriteEntryProcedure("BGWUP_IndivPreise_Status = LAEUFT", 999)
                        BGWUP_IndivPreise_Status = BGW_Status.LAEUFT
                        If BGWUP_IndivPreise.IsBusy Then
                            BGWUP_IndivPreise.Dispose()
                            BGWUP_IndivPreise = New System.ComponentModel.BackgroundWorker
                            BGWUP_IndivPreise.WorkerReportsProgress = True
                            BGWUP_IndivPreise.WorkerSupportsCancellation = True
                        End If
                        BGWUP_IndivPreise.RunWorkerAsync()
                        While BGWUP_IndivPreise_Status = BGW_Status.LAEUFT
                            If Abbruch_Angefordert_Counter > 0 Then BGWUP_IndivPreise.CancelAsync()
                            If Abbruch_Angefordert_Counter > 3 Then Exit While
                            Try
                                Application.DoEvents()
                            Catch ex As Exception
                                Abbruch_Angefordert_Counter = 10
                            End Try
                        End While
                        If BGWUP_IndivPreise_Status <> BGW_Status.FERTIG Then
                            Artikelabgleich_Abbruch()
                            Exit Sub
                        End If
                        If Abbruch_Angefordert_Counter > 0 Then
                            Artikelabgleich_Abbruch()
                            Exit Sub
                        End If
                        If Protokoll_Protokollierstufe > 0 Then
                            Meldung = Check_Doppelte_Indivpreise()
                            If Meldung <> "" Then Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Nachher: " & Meldung, Meldungsfarbe.rot)
                        End If
                        DGVSync_Status_Setzen()
                    End If
                End If


            End If

' Reached by falling through after the stages, or by GoTo on FTP failure, database loss or
' duplicate categories. Abort exits through Artikelabgleich_Abbruch do not pass here.
Abgleich_Ende:
            ' The shop cache is emptied after every run that reaches this point, unless
            ' ShopCache_Nie_Leeren is set.
            If FBGetProgrammParameter("ShopCache_Nie_Leeren", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing) = False Then
                Shopcache_leeren(False)
            End If

            Meldung = "---------------------------------------" & vbCrLf & "Artikelabgleich beendet"
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.grün)
            PBarUpload.Maximum = 100
            PBarUpload.Value = 0
            PBarUpload.Visible = True
            lblSyncStatusUpload.Text = "Artikelsynchronisation"
            ' The button returns to start mode, so the next click starts a run instead of
            ' cancelling.
            cmdSyncUpload.Text = "jetzt abgleichen"
            cmdSyncUpload.Image = My.Resources.accept
            cmdSyncUpload.TextAlign = ContentAlignment.MiddleRight
            ' Resetting the counter means the next run is not treated as already cancelled by the
            ' check before the stages.
            Abbruch_Angefordert_Counter = 0
            ' An ImageIndex of 0 on the play button sets the article status to WARTEND; any other
            ' index sets it to AUS.
            If cmdPlayUpload.ImageIndex = 0 Then
                Status_Artikelabgleich = Abgleich_Status.WARTEND
            Else
                Status_Artikelabgleich = Abgleich_Status.AUS
            End If
            ' If the order sync button shows "warten...", it is reset and clicked, so the order
            ' sync starts as soon as this run ends.
            If cmdSyncBestellungen.Text = "warten..." Then
                cmdSyncBestellungen.Text = "jetzt abgleichen"
                cmdSyncBestellungen.PerformClick()
            End If
        End If
    End Sub

End Class
