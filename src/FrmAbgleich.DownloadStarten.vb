' Runs the order synchronisation behind cmdSyncBestellungen, and the same button also cancels a
' run that is in progress. Before starting it checks, in order: a running DB sync, an
' emergency-stop message, the prechecks, an optional password and a running article sync. It then
' starts background workers one after another: addresses, orders, shipping status (optional),
' order status and payment status (optional). After starting each worker it waits in a DoEvents
' loop until that worker's shared status field leaves LAEUFT. While it waits, a click on the
' relabelled ABBRUCH button runs this handler again as a nested call and raises a shared counter,
' which the waiting loop turns into cancellation. The start time is stored as the last successful
' sync only when the run finishes with no address duplicates left.
Imports System.ComponentModel
Imports System.Threading
Imports FirebirdSql.Data.FirebirdClient
Imports Chilkat
Imports System.Net.Mail
Imports PureComponents.EntrySet.Controls
Imports PureComponents.EntrySet
Imports System.Data.SqlClient
Imports combit.ListLabel19
Imports combit.ListLabel19.DataProviders
Imports MySql.Data.MySqlClient
Imports ObveZo.mdlBP_LL_Felder
Imports Interop.BpNT
Imports ObveZo.mdlAllgemein

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

#Region "Events Frm_Abgleich"

    ''' <summary>
    ''' The button caption picks the mode: "ABBRUCH" means a run is in progress and the click is a
    ''' cancel request, and any other caption starts a run. The starting call stays on the stack
    ''' inside the DoEvents loops, so a cancel click executes as a nested call of this same handler
    ''' while the first call is still waiting.
    ''' </summary>
    Private Sub CmdSyncBestellungen_Click(sender As Object, e As EventArgs) Handles cmdSyncBestellungen.Click

        '20.10.2022, 28.11.2024 einige Boolean auslesen: 
        'wird diese TRUE gesetzt, so wird der Shop, also die Bestellstati beim Shop geändert  

        'NEU 20.10.2022: Versandstatus wird vom und zum Shop abgeglichen:
        Dim Versandstatus_uebermitteln As Boolean = CBool(FBHashGetProgrammParameter("Versandstatus_uebermitteln", FBProgramParameterType.BOOLEAN)) 'For the moment only FB-Parameters are used.

        'Alle Adressen im Shop bei Bestellabgleich synchronisieren:
        Dim SyncShopadressenAll As Boolean = CBool(FBHashGetProgrammParameter("AdrSyncAll", FBProgramParameterType.BOOLEAN)) 'For the moment only FB-Parameters are used.

        'Keine Prüfung von Bezahlstatus im Shop: (Shop-Abfrage schneller!)
        Dim NOSYNCBEZAHLSTATUS As Boolean = CBool(FBHashGetProgrammParameter("NOSYNCBEZAHLSTATUS", FBProgramParameterType.BOOLEAN)) 'For the moment only FB-Parameters are used.

        ' FTPUseQueue only decides below whether a cancel click disconnects ChilkatFTP directly.
        ' When it is True, the FTP connection is left alone.
        Dim FTPUseQueue As Boolean = CBool(FBHashGetProgrammParameter("FTPUseQueue", FBProgramParameterType.BOOLEAN))

        ' Read directly from APPPARAMETER rather than through the hashed lookup. Any non-blank
        ' text here interrupts every click, cancel clicks included, until the user confirms it.
        Dim NOTSTOPMELDUNG = CStr(FBGetProgrammParameter("NOTSTOPMELDUNG", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))

        'Abgleich gestartet auslesen und Programm stoppen: 
        If DBSync_gestartet = True Then
            'Programm abbrechen...
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "DBSync läuft gerade...", Meldungsfarbe.hellrot)
            ' This check comes first, so a running DB sync blocks both starting and cancelling the
            ' order sync.
            Exit Sub
        End If

        'Not Stop = Abgleich NIE Starten:
        'Deshalb das Label zum Fortsetzen mit Bestellungen buchen ;-)
        If (NOTSTOPMELDUNG.Trim <> "") Then
            ' The stop text is repeated to the user and followed by the question whether to
            ' continue and delete it.
            Meldung = NOTSTOPMELDUNG & vbCrLf & vbCrLf & "Soll dennoch fortgesetzt werden - die Meldung wird dann gelöscht?"
            ' The default button is Button2, so pressing Enter answers No and leaves without doing
            ' anything.
            If (MessageBox.Show(Meldung, "NOT STOP!", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) = DialogResult.No) Then
                Exit Sub
            Else
                ' Continuing writes the ignored text to the error log, then blanks the parameter
                ' so later clicks are not asked again.
                Protokoll.WriteErrorEntry("Die Notstopmeldung: " & vbCrLf & NOTSTOPMELDUNG & vbCrLf & " wurde ignoriert - Fortsetzen mit JA bestätigt.")
                FBSetProgrammParameter("NOTSTOPMELDUNG", FBProgramParameterType.STRING, "", "APPPARAMETER", Nothing)
            End If
        End If

        'Abbruchbutton Abfrage:
        If cmdSyncBestellungen.Text.ToUpper.Trim <> "ABBRUCH" Then

            'To ensure that prechecks are done before synchronisation starts.
            If Not CBool(FBGetProgrammParameter("PRECHECKOK", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
                ' This precheck gate only applies when the click starts a run, because a cancel
                ' click must still be able to stop a running sync. Both status tables get the
                ' warning.
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Voraussetzungen prüfen wurde nicht gemacht!", Meldungsfarbe.hellrot)
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Voraussetzungen prüfen wurde nicht gemacht!", Meldungsfarbe.hellrot)
                MessageBox.Show("Nicht alle Voraussetzungen für einen reibungslosen Ablauf sind erfüllt. Bitte starten Sie 'Voraussetzungen prüfen' und korrigieren Sie die bemängelten Fehler.",
                                "Nicht alle Voraussetzungen sind erfüllt...",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

        End If

        ' A visible DB-sync button takes precedence over everything below. The click is forwarded
        ' to it and this handler returns, whatever the caption says.
        If cmdDBSync.Visible Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "DBSync wird automatisch gestartet.", Meldungsfarbe.hellrot)
            cmdDBSync.PerformClick()
            Exit Sub
        End If

        If cmdSyncBestellungen.Text.ToUpper.Trim = "ABBRUCH" Then

            ' The counter is shared with the waiting loops of the outer call that is suspended in
            ' DoEvents. Raising it above zero is what makes that call cancel its current worker
            ' and stop after it.
            Abbruch_Angefordert_Counter += 1

            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Abbruch geklickt (" & Abbruch_Angefordert_Counter.ToString & ")", Meldungsfarbe.hellrot)
            ' The number shown is the click count. For example, the third cancel click displays
            ' "(3)".
            Protokoll.WriteEntryProcedure("Abbruch geklickt...", 999)

            ' The user has requested cancellation. Give the
            ' Worker a chance to stop gracefully by calling
            ' CancelAsync. Note that this method does not block
            ' the UI thread.
            Try
                ' Disconnecting here can interrupt FTP transfers that a worker is blocked on. Any
                ' failure of Disconnect is swallowed so the cancel requests below are still sent.
                If Not FTPUseQueue Then
                    ChilkatFTP.Disconnect()
                End If
            Catch exX As Exception
                'Fehler Disconnect wurde also nicht ausgelöst!
            End Try

            'Adressen Abgleich:
            If BGWDown_Adresse.IsBusy Then
                ' CancelAsync only sets CancellationPending and returns at once; the worker has to
                ' notice the flag itself. It also requires WorkerSupportsCancellation, which every
                ' replacement worker below sets.
                BGWDown_Adresse.CancelAsync()
            End If

            'Bestellungen Abgleich:
            If BGWDown_Order.IsBusy Then
                BGWDown_Order.CancelAsync()
            End If

            ' BGWDown_Bestellungstatus is not touched here; while it runs, the waiting loop below
            ' cancels it once the counter is above zero.
            If BGWDown_Versandstatus.IsBusy Then
                BGWDown_Versandstatus.CancelAsync()
            End If

            If BGWDown_Bezahlstatus.IsBusy Then
                BGWDown_Bezahlstatus.CancelAsync()
            End If

            'NEUE VERSION hoffentlich weniger HÄNGER:

            If Abbruch_Angefordert_Counter > 3 Then

                'definitiv Ausstieg...
                If BGWDown_Adresse.IsBusy Then
                    BGWDown_Adresse.Dispose()
                    BGWDown_Adresse = New BackgroundWorker
                    BGWDown_Adresse.WorkerReportsProgress = True
                    BGWDown_Adresse.WorkerSupportsCancellation = True
                End If

                'Bestellungen Abgleich:
                If BGWDown_Order.IsBusy Then
                    BGWDown_Order.Dispose()
                    BGWDown_Order = New BackgroundWorker
                    BGWDown_Order.WorkerReportsProgress = True
                    BGWDown_Order.WorkerSupportsCancellation = True
                End If

                If BGWDown_Versandstatus.IsBusy Then
                    BGWDown_Versandstatus.Dispose()
                    BGWDown_Versandstatus = New BackgroundWorker
                    BGWDown_Versandstatus.WorkerReportsProgress = True
                    BGWDown_Versandstatus.WorkerSupportsCancellation = True
                End If

                If BGWDown_Bezahlstatus.IsBusy Then
                    BGWDown_Bezahlstatus.Dispose()
                    BGWDown_Bezahlstatus = New BackgroundWorker
                    BGWDown_Bezahlstatus.WorkerReportsProgress = True
                    BGWDown_Bezahlstatus.WorkerSupportsCancellation = True
                End If

                ' Called here so the abort handling runs even if the outer call never gets out of
                ' its loop. If the counter is still above 3 when control returns to the outer
                ' call, that loop leaves through Exit Do on its next pass.
                Bestellungabgleich_Abbruch()

                ' With one to three clicks this call returns without the end block. The outer
                ' call, still waiting, reacts to the raised counter and performs the end handling
                ' itself.
                Exit Sub
            End If

        Else

            ' A blank password parameter skips the dialog entirely.
            Dim Kennwort = FBHashGetProgrammParameter("SyncBestellungenKennwort", FBProgramParameterType.PASSWORD).ToString.Trim
            If (Kennwort <> "") Then

                ' The expected password is handed to the dialog through a label. Cancel ends
                ' quietly, No means a wrong entry, and any other result continues.
                FrmPasswordInputBox.lblKennwortVorgabe.Text = Kennwort
                Dim returnValue As DialogResult = FrmPasswordInputBox.ShowDialog()

                If (returnValue = DialogResult.Cancel) Then ' Ausstieg aktueller Button
                    Meldung = "Bei der Eingabe des Kennworts zum Abgleichen wurde Abbruch geklickt..."
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.gelb)
                    Exit Sub
                ElseIf (returnValue = DialogResult.No) Then
                    Meldung = "Bei der Eingabe des Kennworts zum Abgleichen wurde ein falsches Kennwort eingegeben."
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)
                    Exit Sub
                Else
                    Meldung = "Das eingegebene Kennwort für den Abgleich ist korrekt."
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.grün)
                End If

            End If


            If Status_Artikelabgleich = Abgleich_Status.GESTARTET Then

                'also Label neutral:
                cmdSyncBestellungen.Text = "warten..."
                Meldung = "Artikelabgleich abwarten..."
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.gelb)
                Exit Sub

            End If


            ' The precheck flag is read again here because in this branch the earlier check was
            ' only skipped for the ABBRUCH caption.
            If Not CBool(FBGetProgrammParameter("PRECHECKOK", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then

                MessageBox.Show("Nicht alle Voraussetzungen für einen reibungslosen Ablauf sind erfüllt. Bitte starten Sie 'Voraussetzungen prüfen' und korrigieren Sie die bemängelten Fehler.",
                                    "Nicht alle Voraussetzungen sind erfüllt...",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                'NUR FEHLERANGABE MANGELNDE VORAUSSETZUNGEN UND AUSSTIEG...

                Exit Sub

            Else

                'Label ABBRUCH:
                ' Start the asynchronous operation.
                Status_BestellungAbgleich = Abgleich_Status.GESTARTET

                'ergänzt am 28.09.2016
                MySQLRetryConnectAttempt = IntegerNotDBNull(FBGetProgrammParameter("MySQLRetryConnectAttempt", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing), 0)
                ' Both retry settings are stored as DOUBLE parameters and converted to integers,
                ' with 0 used when the value is DBNull.
                MySQLRetryConnectWaitTimeInSeconds = IntegerNotDBNull(FBGetProgrammParameter("MySQLRetryConnectWaitTimeInSeconds", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing), 0)

                ' Changing the caption is what routes the next click of this button into the
                ' cancel branch while the run is in progress.
                cmdSyncBestellungen.Text = "ABBRUCH"
                cmdSyncBestellungen.TextAlign = Drawing.ContentAlignment.MiddleCenter
                cmdSyncBestellungen.Image = My.Resources.CancelButton16
                ' Refresh repaints the form now, so the new caption and image show before the
                ' long-running work begins.
                Me.Refresh()

                ShopwareAPIPassword = ""
                ' The password is cleared first, so a failed read cannot leave the previous value
                ' in place.
                ShopwareAPIPassword = CStr(FBHashGetProgrammParameter("APIPassword", FBProgramParameterType.PASSWORD))
                ' Trailing slashes are removed before "/api" is appended, so an address ending in
                ' one or more "/" gives the same base with a single "/api".
                ShopwareAPIUrl = CStr(FBHashGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING)).TrimEnd("/"c) & "/api"


                Meldung = "Bestellungabgleich gestartet" & vbCrLf & "---------------------------------------"
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.neutral)
                cmdAdrDublette.Visible = False
                'Dublette noch vorhanden?
                Dim DublettenAnzahl = DublettenPruefung()
                ' Zero hides the button, one uses the singular text, and any larger count is shown
                ' as a number, for example "3 Dubletten gefunden". The run continues anyway, but
                ' the warning says not all orders will be loaded.
                If DublettenAnzahl > 0 Then
                    If DublettenAnzahl = 1 Then
                        cmdAdrDublette.Text = "1 Dublette gefunden"
                    Else
                        cmdAdrDublette.Text = DublettenAnzahl.ToString & " Dubletten gefunden"
                    End If
                    cmdAdrDublette.Visible = True
                    cmdAdrDublette.BringToFront()
                    Meldung = cmdAdrDublette.Text & " - es werden nicht alle Bestellungen geladen."
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)
                End If

                ' The access data is written to the log before the workers start.
                WriteZugangsdaten2Protokoll("")

                ' A counter above zero means a cancel is already pending, so no stage starts and
                ' control falls through to the end label, which resets the counter.
                If Abbruch_Angefordert_Counter <= 0 Then

                    ' CDate converts the stored DATE parameter. It is only logged here for
                    ' comparison with this run.
                    Dim FBSync_LetzteBestellung_alt As Date = CDate(FBGetProgrammParameter("SYNCZEIT_BESTELLUNGEN_LTZERFOLG", FBProgramParameterType.DATE, "APPPARAMETER", Nothing))
                    Protokoll.WriteEntryProcedure("letzte erfolgreiche Bestellung Synchronisation:" & FBSync_LetzteBestellung_alt, 999)

                    'Sichern der aktuellen Zeit:
                    Dim FBSync_AktuelleZeit As Date = Now

                    'Automatisches Leeren der Liste:
                    FeldzuweisungenHash.Clear()

                    'einstellung ProgressBar:
                    PBarBestellungen.Visible = True
                    ' The progress bar starts at 0 and is made visible; the workers report into it
                    ' through their progress reporting.
                    PBarBestellungen.Value = 0

                    Meldung = "-------------------------------------------------------------------------" & vbCrLf
                    Meldung += "----------------   Bestellungabgleich gestartet   -----------------------"
                    Protokoll.WriteEntry(Meldung, 999)

                    ' The local flag only changes the status text here.
                    If SyncShopadressenAll Then
                        Meldung = "alle neue Adressen werden abgeglichen"
                    Else
                        Meldung = "Adressen von neuen Bestellungen werden abgeglichen"
                    End If

                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.grün)

                    Protokoll.WriteEntry("BGWDown_Adresse_Status = LAEUFT", 999)
                    'warum das nicht schon immer:
                    If Not ReCheckFBConnection() Then
                        ' A lost database connection ends the program. The GoTo still runs the end
                        ' block that resets the button and the status.
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                        Programm_beenden()
                        GoTo Bestellungabgleich_Ende
                    End If
                    ' The status field is set to LAEUFT before the worker starts, so the loop
                    ' below cannot see a leftover FERTIG from an earlier run and exit at once.
                    BGWDown_Adresse_Status = BGW_Status.LAEUFT

                    ' Calling RunWorkerAsync on a busy BackgroundWorker throws, so a worker left
                    ' running by an earlier cancelled run is discarded and replaced by a fresh
                    ' one.
                    If BGWDown_Adresse.IsBusy Then
                        BGWDown_Adresse.Dispose()
                        BGWDown_Adresse = New BackgroundWorker
                        BGWDown_Adresse.WorkerReportsProgress = True
                        BGWDown_Adresse.WorkerSupportsCancellation = True
                    End If
                    BGWDown_Adresse.RunWorkerAsync()
                    ' The loop ends only once another part of the program moves the status away
                    ' from LAEUFT. DoEvents keeps the form responsive and is what lets a cancel
                    ' click run this handler as a nested call.
                    Do Until BGWDown_Adresse_Status <> BGW_Status.LAEUFT
                        If Abbruch_Angefordert_Counter > 0 Then BGWDown_Adresse.CancelAsync() 'nur einmal Abbruch auslösen!
                        If Abbruch_Angefordert_Counter > 3 Then Exit Do
                        Application.DoEvents()
                    Loop

                    ' There are two ways out: the stage did not reach FERTIG, or it finished but a
                    ' cancel click arrived during it. Either way the following stages are skipped.
                    If BGWDown_Adresse_Status <> BGW_Status.FERTIG Then
                        'Kein Adressabgleich, also Ausstieg...
                        Bestellungabgleich_Abbruch()
                        'noch abfragen, ob Versand auch nachgezogen werden muss (damit autom. false gesetzt wird)
                        Exit Sub

                    ElseIf Abbruch_Angefordert_Counter > 0 Then    'Cancel geklickt...
                        Bestellungabgleich_Abbruch()
                        'noch abfragen, ob Versand auch nachgezogen werden muss (damit autom. false gesetzt wird)
                        Exit Sub
                    End If

                    ' The sync status display is refreshed after addresses and before orders,
                    ' because the address stage may have changed the duplicate situation checked
                    ' next.
                    DGVSync_Status_Setzen()

                    'Dublette noch vorhanden?
                    DublettenAnzahl = DublettenPruefung()
                    ' Unlike the first check, a count of zero hides the duplicate button again,
                    ' since the address sync may have resolved the duplicates.
                    If DublettenAnzahl > 0 Then
                        If DublettenAnzahl = 1 Then
                            cmdAdrDublette.Text = "1 Dublette gefunden"
                        Else
                            cmdAdrDublette.Text = DublettenAnzahl.ToString & " Dubletten gefunden"
                        End If
                        cmdAdrDublette.Visible = True
                        cmdAdrDublette.BringToFront()
                        Meldung = cmdAdrDublette.Text
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)
                    Else
                        cmdAdrDublette.Visible = False
                    End If

                    Meldung = "Bestellungen werden abgeglichen"
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.grün)

                    Protokoll.WriteEntry("BGWDown_Order_Status = LAEUFT", 999)
                    ' The orders stage uses the same connection check, replace-if-busy, start and
                    ' wait pattern as the address stage.
                    If Not ReCheckFBConnection() Then
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                        Programm_beenden()
                        GoTo Bestellungabgleich_Ende
                    End If
                    BGWDown_Order_Status = BGW_Status.LAEUFT
                    If BGWDown_Order.IsBusy Then
                        BGWDown_Order.Dispose()
                        BGWDown_Order = New BackgroundWorker
                        BGWDown_Order.WorkerReportsProgress = True
                        BGWDown_Order.WorkerSupportsCancellation = True
                    End If
                    BGWDown_Order.RunWorkerAsync()
                    Do Until BGWDown_Order_Status <> BGW_Status.LAEUFT
                        If Abbruch_Angefordert_Counter > 0 Then BGWDown_Order.CancelAsync() 'nur einmal Abbruch auslösen!
                        If Abbruch_Angefordert_Counter > 3 Then Exit Do
                        Application.DoEvents()
                    Loop
                    ' Only a FERTIG status with no pending cancel lets the shipping and status
                    ' stages run.
                    If BGWDown_Order_Status <> BGW_Status.FERTIG Then
                        Bestellungabgleich_Abbruch()
                        Exit Sub
                    ElseIf Abbruch_Angefordert_Counter > 0 Then    'Cancel geklickt...
                        Bestellungabgleich_Abbruch()
                        Exit Sub
                    End If

                    ' With the parameter off, the shipping stage is skipped and the skip is only
                    ' logged, not shown in the status table.
                    If Not Versandstatus_uebermitteln Then
                        Meldung = "Versandstatus soll nicht abgelichen werden."
                        Protokoll.WriteEntry(Meldung, 999)
                    Else
                        Meldung = "Versandstatus wird abgeglichen"
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.grün)

                        Protokoll.WriteEntry("BGWDown_Versandstatus_Status = LAEUFT", 999)
                        If Not ReCheckFBConnection() Then
                            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                            Programm_beenden()
                            GoTo Bestellungabgleich_Ende
                        End If
                        ' Shipping status is synced only after the orders stage, so it works on
                        ' orders that are already imported.
                        BGWDown_Versandstatus_Status = BGW_Status.LAEUFT
                        If BGWDown_Versandstatus.IsBusy Then
                            BGWDown_Versandstatus.Dispose()
                            BGWDown_Versandstatus = New BackgroundWorker
                            BGWDown_Versandstatus.WorkerReportsProgress = True
                            BGWDown_Versandstatus.WorkerSupportsCancellation = True
                        End If
                        BGWDown_Versandstatus.RunWorkerAsync()
                        Do Until BGWDown_Versandstatus_Status <> BGW_Status.LAEUFT
                            If Abbruch_Angefordert_Counter > 0 Then BGWDown_Versandstatus.CancelAsync() 'nur einmal Abbruch auslösen!
                            If Abbruch_Angefordert_Counter > 3 Then Exit Do
                            Application.DoEvents()
                        Loop
                        If BGWDown_Versandstatus_Status <> BGW_Status.FERTIG Then
                            Bestellungabgleich_Abbruch()
                            Exit Sub
                        ElseIf Abbruch_Angefordert_Counter > 0 Then    'Cancel geklickt...
                            Bestellungabgleich_Abbruch()
                            Exit Sub
                        End If
                    End If

                    ' The order-status stage always runs, unlike the optional shipping and payment
                    ' stages around it.
                    Meldung = "Bestellungstatus wird abgeglichen"
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.grün)

                    Protokoll.WriteEntry("BGWDown_Bestellungstatus_Status = LAEUFT", 999)
                    If Not ReCheckFBConnection() Then
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                        Programm_beenden()
                        GoTo Bestellungabgleich_Ende
                    End If
                    BGWDown_Bestellungstatus_Status = BGW_Status.LAEUFT
                    If BGWDown_Bestellungstatus.IsBusy Then
                        BGWDown_Bestellungstatus.Dispose()
                        BGWDown_Bestellungstatus = New BackgroundWorker
                        BGWDown_Bestellungstatus.WorkerReportsProgress = True
                        BGWDown_Bestellungstatus.WorkerSupportsCancellation = True
                    End If
                    BGWDown_Bestellungstatus.RunWorkerAsync()

                    ' The same cancellation rules apply as in the earlier loops: the counter above
                    ' zero requests cancellation and above 3 gives up waiting.
                    Do Until BGWDown_Bestellungstatus_Status <> BGW_Status.LAEUFT
                        If Abbruch_Angefordert_Counter > 0 Then BGWDown_Bestellungstatus.CancelAsync() 'nur einmal Abbruch auslösen!
                        If Abbruch_Angefordert_Counter > 3 Then Exit Do
                        Application.DoEvents()
                    Loop
                    If BGWDown_Bestellungstatus_Status <> BGW_Status.FERTIG Then
                        Bestellungabgleich_Abbruch()
                        Exit Sub
                    ElseIf Abbruch_Angefordert_Counter > 0 Then    'Cancel geklickt...
                        Bestellungabgleich_Abbruch()
                        Exit Sub
                    End If

                    ' NOSYNCBEZAHLSTATUS = True skips the payment stage, which shortens the shop
                    ' query.
                    If NOSYNCBEZAHLSTATUS = True Then
                        Meldung = "Bezahlstatus soll nicht geprüft werden"
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.grün)
                    Else
                        Meldung = "Bezahlstatus wird abgeglichen"
                        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.grün)

                        Protokoll.WriteEntry("BGWDown_Bezahlstatus_Status = LAEUFT", 999)
                        If Not ReCheckFBConnection() Then
                            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                            Programm_beenden()
                            GoTo Bestellungabgleich_Ende
                        End If
                        ' The payment stage is the last worker. After it, only the duplicate check
                        ' decides whether the success time is stored.
                        BGWDown_Bezahlstatus_Status = BGW_Status.LAEUFT
                        If BGWDown_Bezahlstatus.IsBusy Then
                            BGWDown_Bezahlstatus.Dispose()
                            BGWDown_Bezahlstatus = New BackgroundWorker
                            BGWDown_Bezahlstatus.WorkerReportsProgress = True
                            BGWDown_Bezahlstatus.WorkerSupportsCancellation = True
                        End If
                        BGWDown_Bezahlstatus.RunWorkerAsync()
                        Do Until BGWDown_Bezahlstatus_Status <> BGW_Status.LAEUFT
                            If Abbruch_Angefordert_Counter > 0 Then BGWDown_Bezahlstatus.CancelAsync() 'nur einmal Abbruch auslösen!
                            If Abbruch_Angefordert_Counter > 3 Then Exit Do
                            Application.DoEvents()
                        Loop
                        If BGWDown_Bezahlstatus_Status <> BGW_Status.FERTIG Then
                            Bestellungabgleich_Abbruch()
                            Exit Sub
                        ElseIf Abbruch_Angefordert_Counter > 0 Then    'Cancel geklickt...
                            Bestellungabgleich_Abbruch()
                            Exit Sub
                        End If

                    End If

                    'Dublette noch vorhanden?
                    DublettenAnzahl = DublettenPruefung()


                    ' Remaining duplicates keep the old success time, so the next run again covers
                    ' the period since the last complete sync.
                    If DublettenAnzahl > 0 Then
                        Meldung = "Das Datum des letzten Bestellabgleichs wird nicht verändert, weil Dubletten erst noch zugewiesen werden müssen."
                        Protokoll.WriteEntry(Meldung, 999)
                    Else
                        DGVSync_Status_Setzen()
                        'Sichern der aktuellen Zeit: weil dieser zu übernehmen ist:
                        '07.06.2021, 09.07.2021: wenn abgebrochen wird, dann Sync_zeit nicht ändern!
                        FBSetProgrammParameter("SYNCZEIT_BESTELLUNGEN_LTZERFOLG", FBProgramParameterType.DATE, FBSync_AktuelleZeit, "APPPARAMETER", Nothing)

                        'Programmparameter verbrauchen!:
                        'Nicht im Desaster nachher suchen:
                        Try
                            ' Removes the key from FBHashProgrammParameter so that table no longer
                            ' holds the value from before this run. The empty Catch ignores any
                            ' failure of Remove.
                            FBHashProgrammParameter.Remove("SYNCZEIT_BESTELLUNGEN_LTZERFOLG")
                        Catch ex As Exception
                            'nur nicht vorhanden!
                        End Try
                    End If

                End If

            End If

' Reached after a full run, after a skipped start, and through GoTo after a lost connection. It is
' not reached by the Bestellungabgleich_Abbruch exits.
Bestellungabgleich_Ende:
            cmdSyncBestellungen.Text = "jetzt abgleichen"
            cmdSyncBestellungen.Image = My.Resources.accept
            cmdSyncBestellungen.TextAlign = Drawing.ContentAlignment.MiddleRight
            ' Resetting the counter here prepares the next run, whose start requires the counter
            ' to be 0 or less.
            Abbruch_Angefordert_Counter = 0

            lblSyncStatusBestellungen.Text = "Bestellungensynchronisation"
            PBarBestellungen.Maximum = 100
            PBarBestellungen.Value = 0

            ' The bar stays visible, now showing 0 of 100, after the run ends.
            PBarBestellungen.Visible = True

            Meldung = "--------------------------------------" & vbCrLf & "Bestellungabgleich fertig"
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.grün)

            Meldung = "----------------   Bestellungabgleich fertig   -----------------------" & vbCrLf
            Meldung += "----------------------------------------------------------------------"
            Protokoll.WriteEntry(Meldung, 999)

            ' ImageIndex 0 on the play button sets the state to WARTEND, and any other index
            ' switches the order sync to AUS.
            If cmdPlayBestellungen.ImageIndex = 0 Then
                Status_BestellungAbgleich = Abgleich_Status.WARTEND
            Else
                Status_BestellungAbgleich = Abgleich_Status.AUS
            End If

            ' An upload that was put off with the "warten..." caption is started now by restoring
            ' its caption and clicking it programmatically.
            If cmdSyncUpload.Text = "warten..." Then
                cmdSyncUpload.Text = "jetzt abgleichen"
                cmdSyncUpload.PerformClick()
            End If

            ' This keeps the start path from falling through to End If; the cancel path returns
            ' earlier.
            Exit Sub

        End If

    End Sub

#End Region

End Class
