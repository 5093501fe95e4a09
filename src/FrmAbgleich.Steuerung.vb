' Controls two periodic synchronisation jobs, the article upload and the order sync, from the
' form's buttons and one shared timer. Each tick of TimerAbgleichen ends the program when a
' shutdown is pending or the database connection is lost, refreshes the "last sync" labels and
' schedules the next run for each job. Uhrzeit_einstellen clicks the job's sync button once that
' time has passed. The next-sync label texts double as schedule state: "---" means no time has
' been computed yet. The play buttons use ImageIndex 1 (play) and 0 (pause), and together with the
' Abgleich_Status fields they decide whether a job is scheduled; the abort routines and the exit
' button return this shared state to idle.
Imports PureComponents.EntrySet
Imports PureComponents.ActionSet

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

#Region "Toolbarbutton: Syncronisation anhalten"

    ''' <summary>
    ''' Artikelabgleich unkontrolliert unterbrechen (irgendwo steckengeblieben)
    ''' </summary>
    Private Sub Artikelabgleich_Abbruch()
        ' Writes the reset notice followed by two separator lines, so that a forced stop stands
        ' out in the log; every log entry in this file passes 999 as the second argument.
        Protokoll.WriteEntry("" &
                             "Artikelabgleich_Abbruch: Alle Statuswerte sind wieder auf AUS", 999)

        Protokoll.WriteEntry("" &
                             "-------------------------------------------------------------", 999)

        Protokoll.WriteEntry("" &
                             "-------------------------------------------------------------", 999)

        ' The article row of the status grid is marked light red before the controls are reset, so
        ' the grid keeps a visible trace of the abort.
        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Abbruch", Meldungsfarbe.hellrot)
        cmdSyncUpload.Text = "jetzt abgleichen"
        cmdSyncUpload.TextAlign = ContentAlignment.MiddleRight
        ' Abbruch_Angefordert_Counter, MySQLVerbindung and MYSQL_EXECUTE are also cleared by
        ' Bestellungabgleich_Abbruch, so aborting either job resets them for both jobs.
        Abbruch_Angefordert_Counter = 0
        cmdSyncUpload.Image = My.Resources.accept
        PBarUpload.Visible = False
        lblSyncStatusUpload.Visible = False
        MySQLVerbindung = Nothing
        MYSQL_EXECUTE = False
        ' ImageIndex 1 is the play symbol; together with status AUS, the timer tick treats the job
        ' as switched off and keeps its next-sync label at "---".
        cmdPlayUpload.ImageIndex = 1
        lblNächsterSyncUpload.Text = "---"
        Status_Artikelabgleich = Abgleich_Status.AUS
        'Wenn Bestellungen noch aktiv sind, dann deren Knopftext nicht überschreiben, sonst schon.
        If cmdSyncBestellungen.Text = "warten..." Then cmdSyncBestellungen.Text = "jetzt abgleichen"

    End Sub

    ''' <summary>
    ''' Bestellungabgleich unkontrolliert unterbrechen (irgendwo steckengeblieben)
    ''' </summary>
    Private Sub Bestellungabgleich_Abbruch()

        Protokoll.WriteEntry("" &
                             "Bestellungabgleich_Abbruch: Alle Statuswerte sind wieder auf AUS", 999)
        Protokoll.WriteEntry("" &
                             "----------------------------------------------------------------", 999)
        Protokoll.WriteEntry("" &
                             "----------------------------------------------------------------", 999)

        ' Mirrors Artikelabgleich_Abbruch for the order job: same log layout, the grid row is
        ' BESTELLUNG, and only the order controls are reset.
        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Abbruch", Meldungsfarbe.hellrot)
        cmdSyncBestellungen.Text = "jetzt abgleichen"
        cmdSyncBestellungen.TextAlign = ContentAlignment.MiddleRight
        Abbruch_Angefordert_Counter = 0
        cmdSyncBestellungen.Image = My.Resources.accept
        PBarBestellungen.Visible = False
        lblSyncStatusBestellungen.Visible = False
        ' This clears the same connection and flag that an article abort clears, even if the
        ' article job is still running.
        MySQLVerbindung = Nothing
        MYSQL_EXECUTE = False
        cmdPlayBestellungen.ImageIndex = 1
        lblNächsterSyncBestellungen.Text = "---"
        Status_BestellungAbgleich = Abgleich_Status.AUS
        'Wenn Artikel noch aktiv ist, dann deren Knopftext nicht überschreiben, sonst schon.
        If cmdSyncUpload.Text = "warten..." Then cmdSyncUpload.Text = "jetzt abgleichen"

    End Sub
#End Region

#Region "Link DGV - Bildfeld"
    ''' <summary>
    ''' Shows the image for the row that became current in the upload grid; any exception from
    ''' DGVBildanzeige is swallowed, so a failing preview never escapes the grid event.
    ''' </summary>
    Private Sub DGVSyncArtikel_RowsChange(ByVal source As Object, ByVal e As PureComponents.EntrySet.Lists.LightGrid.ChangeEventArgs) Handles DGVSyncUpload.RowsChange
        Try
            ' Skips events that carry no row, so DGVBildanzeige is only called with a real row
            ' index.
            If Not IsNothing(e.Row) Then
                DGVBildanzeige(DGVSyncUpload, e.Row.Index)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Knöpfe"

    ''' <summary>
    ''' Play / Pause Symbol, zum Stoppen, Neustarten des Timers im Artikelabgleich
    ''' </summary>
    Private Sub CmdPlayUpload_Click(sender As Object, e As EventArgs) Handles cmdPlayUpload.Click

        ' Play symbol showing means the job is off, so this click switches it on and shows the
        ' pause symbol.
        If cmdPlayUpload.ImageIndex = 1 Then
            cmdPlayUpload.ImageIndex = 0 'PauseSymbol

            ' The interval is re-read on every switch-on, so a changed parameter takes effect at
            ' the next start; the tick treats it as minutes by multiplying it by 60.
            IntervallArtikelAbgleich = FBGetProgrammParameter("IntervallArtikelabgleich", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing)
            Status_Artikelabgleich = Abgleich_Status.WARTEND
            ' Runs a tick at once so the next-sync time is calculated and shown immediately,
            ' instead of after the next timer interval.
            TimerAbgleichen_Tick(Me, New System.EventArgs)
        Else
            ' Switching off: with status AUS and the play symbol, later ticks keep the label at
            ' "---" and never trigger this job.
            cmdPlayUpload.ImageIndex = 1 'PlaySymbol
            lblNächsterSyncUpload.Text = "---"
            Status_Artikelabgleich = Abgleich_Status.AUS
        End If

    End Sub

    ''' <summary>
    ''' Same toggle as CmdPlayUpload_Click, but for the order job and its own interval parameter.
    ''' </summary>
    Private Sub CmdPlayBestellungen_Click(sender As Object, e As EventArgs) Handles cmdPlayBestellungen.Click
        If cmdPlayBestellungen.ImageIndex = 1 Then
            cmdPlayBestellungen.ImageIndex = 0 'PauseSymbol
            IntervallBestellungAbgleich = FBGetProgrammParameter("IntervallBestellungabgleich", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing)
            Status_BestellungAbgleich = Abgleich_Status.WARTEND
            TimerAbgleichen_Tick(Me, New System.EventArgs)
        Else
            cmdPlayBestellungen.ImageIndex = 1 'PlaySymbol
            lblNächsterSyncBestellungen.Text = "---"
            Status_BestellungAbgleich = Abgleich_Status.AUS
        End If
    End Sub

    Private Sub TimerAbgleichen_Tick(sender As Object, e As EventArgs) Handles TimerAbgleichen.Tick
        ' The current time is captured once, so both schedule calculations in this tick use the
        ' same instant and the same seconds value.
        Dim Uhrzeit_Ist = Now
        Dim LtzSyncUpload, LtzSyncBestell As Date

        'Nur verstecken, wenn nicht durchgehend der Chilkat-Log laufen soll.
        If Status_Artikelabgleich = Abgleich_Status.AUS Or Status_Artikelabgleich = Abgleich_Status.WARTEND Then
            Try
                If FrmChilkat.Visible Then FrmChilkat.Hide()
            Catch ex As Exception

            End Try
        End If

        '###################################################################################################################################
        '#### Prüft, ob Programmbeendigung wegen AutomaticShutDownCounter initiiert werden soll.
        '###################################################################################################################################
        If Status_Artikelabgleich <> Abgleich_Status.GESTARTET And
            Status_BestellungAbgleich <> Abgleich_Status.GESTARTET And
            AutomaticShutDownCounter > 0 Then
            ' A pending automatic shutdown waits until neither job is GESTARTET, so a running sync
            ' is not cut off; the condition is re-checked on every tick.
            Programm_beenden()
            Exit Sub
        End If

        ' The exit button is only ever enabled here, once both sync buttons show their idle text;
        ' this tick never disables it again.
        If cmdSyncBestellungen.Text = "jetzt abgleichen" And cmdSyncUpload.Text = "jetzt abgleichen" Then 'Nur dann kann sinnvoll geschlossen werden.
            CmdExit.Enabled = True
        End If

        ' The rest of the tick runs only while frmAbgleich is loaded and either another form is
        ' the display form or this form is visible.
        If FormIsLoaded("frmAbgleich") Then
            If AnzeigeFormular.Name <> "frmAbgleich" OrElse AnzeigeFormular.Visible Then
                ' In dbsync start mode the tick only presses the DBSync button and stops the
                ' timer, so no article or order scheduling ever happens in that mode.
                If ProgrammStartParameter = "dbsync" Then
                    'Im DBSync Modus wird ein Druck auf den Btn "DBSyncStarten" simuliert. 
                    Me.Refresh()
                    cmdDBSync.PerformClick()
                    TimerAbgleichen.Stop()
                Else
                    ' The connection is re-checked only while neither job is running, so a sync in
                    ' progress is never shut down by this check.
                    If Status_Artikelabgleich <> Abgleich_Status.GESTARTET And Status_BestellungAbgleich <> Abgleich_Status.GESTARTET Then
                        If Not ReCheckFBConnection() Then
                            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFlex muss neu gestartet werden", Meldungsfarbe.rot)
                            TimerAbgleichen.Stop()
                            Try
                                ' A failure while disconnecting FTP is only logged and does not
                                ' stop the shutdown sequence that follows.
                                ChilkatFTP.Disconnect()
                            Catch ex As Exception
                                Meldung = "Abbruchfehler beim Versuch die FTP Verbindung zu kappen: " & ex.Message
                                Protokoll.WriteEntry(Meldung, 999)
                            End Try

                            ' Each background worker that is still busy is asked to cancel,
                            ' disposed and replaced by a new instance with progress reporting and
                            ' cancellation enabled; idle workers are left as they are.
                            If BGWUP_ArtikelKategorien.IsBusy Then
                                BGWUP_ArtikelKategorien.CancelAsync()
                                BGWUP_ArtikelKategorien.Dispose()
                                BGWUP_ArtikelKategorien = New System.ComponentModel.BackgroundWorker
                                BGWUP_ArtikelKategorien.WorkerReportsProgress = True
                                BGWUP_ArtikelKategorien.WorkerSupportsCancellation = True
                            End If
                            If BGWUP_Artikel.IsBusy Then
                                BGWUP_Artikel.CancelAsync()
                                BGWUP_Artikel.Dispose()
                                BGWUP_Artikel = New System.ComponentModel.BackgroundWorker
                                BGWUP_Artikel.WorkerReportsProgress = True
                                BGWUP_Artikel.WorkerSupportsCancellation = True
                            End If
                            If BGWUP_IndivPreise.IsBusy Then
                                BGWUP_IndivPreise.CancelAsync()
                                BGWUP_IndivPreise.Dispose()
                                BGWUP_IndivPreise = New System.ComponentModel.BackgroundWorker
                                BGWUP_IndivPreise.WorkerReportsProgress = True
                                BGWUP_IndivPreise.WorkerSupportsCancellation = True
                            End If
                            If BGWUP_Adresse.IsBusy Then
                                BGWUP_Adresse.CancelAsync()
                                BGWUP_Adresse.Dispose()
                                BGWUP_Adresse = New System.ComponentModel.BackgroundWorker
                                BGWUP_Adresse.WorkerReportsProgress = True
                                BGWUP_Adresse.WorkerSupportsCancellation = True
                            End If
                            If BGWUP_Adresse52.IsBusy Then
                                BGWUP_Adresse52.CancelAsync()
                                BGWUP_Adresse52.Dispose()
                                BGWUP_Adresse52 = New System.ComponentModel.BackgroundWorker
                                BGWUP_Adresse52.WorkerReportsProgress = True
                                BGWUP_Adresse52.WorkerSupportsCancellation = True
                            End If
                            If BGWUP_LagerUndUmsatz.IsBusy Then
                                BGWUP_LagerUndUmsatz.CancelAsync()
                                BGWUP_LagerUndUmsatz.Dispose()
                                BGWUP_LagerUndUmsatz = New System.ComponentModel.BackgroundWorker With {
                                    .WorkerReportsProgress = True,
                                    .WorkerSupportsCancellation = True
                                }
                            End If
                            ' After the cleanup the program is ended, because the database
                            ' connection could not be re-established.
                            Programm_beenden()
                            Exit Sub
                        End If
                    End If

                    If Status_Artikelabgleich <> Abgleich_Status.GESTARTET Then
                        ' Reads the time of the last successful article sync, but only while that
                        ' job is not running, so the label stays unchanged during a sync.
                        LtzSyncUpload = FBHashGetProgrammParameter("SYNCZEIT_ARTIK_LTZERFOLG", FBProgramParameterType.DATE)

                        If IsNothing(LtzSyncUpload) Then
                            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFlex muss neu gestartet werden", Meldungsfarbe.rot)
                            TimerAbgleichen.Stop()
                            Programm_beenden()
                            Exit Sub
                        Else

                            ' Both 1.1.1900 and 1.1.1901 count as placeholder dates and are shown
                            ' as "-----"; the order branch below only treats 1.1.1900 that way.
                            If LtzSyncUpload = CDate("1.1.1900") Or LtzSyncUpload = CDate("1.1.1901") Then
                                'Wenn Syncdatum initialisiert wurde legen Uralt-Werte fest, dass nicht so ein unsinniges Datum angezeigt wird und auch sicherstellen, dass ein Start klappt.
                                lblLtzSyncUpload.Text = "letzter Abgleich: -----"
                            Else
                                lblLtzSyncUpload.Text = "letzter Abgleich: " & LtzSyncUpload.ToString()
                            End If

                        End If
                    End If

                    If Status_BestellungAbgleich <> Abgleich_Status.GESTARTET Then
                        LtzSyncBestell = FBHashGetProgrammParameter("SYNCZEIT_BESTELLUNGEN_LTZERFOLG", FBProgramParameterType.DATE)
                        If IsNothing(LtzSyncBestell) Then
                            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Verbindung zur Datenbank getrennt. SCSWFlex muss neu gestartet werden", Meldungsfarbe.rot)
                            TimerAbgleichen.Stop()
                            Programm_beenden()
                            Exit Sub
                        Else
                            If LtzSyncBestell = CDate("1.1.1900") Then
                                'Wenn Syncdatum initialisiert wurde legen Uralt-Werte fest, dass nicht so ein unsinniges Datum angezeigt wird und auch sicherstellen, dass ein Start klappt.
                                lblLtzSyncBestellungen.Text = "letzter Abgleich: -----"
                            Else
                                lblLtzSyncBestellungen.Text = "letzter Abgleich: " & LtzSyncBestell.ToString()
                            End If

                        End If
                    End If

                    ' Three cases: the job is switched off, it is idle and waiting to be
                    ' scheduled, or it is running, in which case the whole tick ends.
                    If Status_Artikelabgleich = Abgleich_Status.AUS And cmdPlayUpload.ImageIndex = 1 Then 'Status "AUS" und PlaySymbol
                        lblNächsterSyncUpload.Text = "---"    'Timer (Button mit Playsymbol) ist nicht "aktiv". Ausgeschaltet. Somit keine Statusmeldungen. 
                    ElseIf Status_Artikelabgleich <> Abgleich_Status.GESTARTET Then
                        If lblNächsterSyncUpload.Text = "---" Then
                            'Wenn Uralt Werte drin stehen, dann Initialisierung der Ausgabe, damit Timer auch starten kann. 
                            If Uhrzeit_Ist.Second = 0 Then 'Volle Minute
                                ' The date is stored in the label as text; Uhrzeit_einstellen
                                ' parses it back with Convert.ToDateTime, so both conversions must
                                ' use the same culture.
                                lblNächsterSyncUpload.Text = DateAdd(DateInterval.Minute, IntervallArtikelAbgleich, Uhrzeit_Ist)
                            Else
                                ' Rounds up to a full minute: with an interval of 5 at 10:03:20,
                                ' 5*60-20 = 280 seconds gives 10:08:00, the same time the
                                ' full-minute branch gives at 10:03:00.
                                lblNächsterSyncUpload.Text = DateAdd(DateInterval.Second, IntervallArtikelAbgleich * 60 - Uhrzeit_Ist.Second, Uhrzeit_Ist)
                            End If
                        End If
                        Uhrzeit_einstellen("ARTIKEL")
                    Else
                        ' While an article sync is running the tick ends here, so the order
                        ' schedule is not advanced or triggered until that sync is over.
                        Exit Sub
                    End If

                    If Status_BestellungAbgleich = Abgleich_Status.AUS And cmdPlayBestellungen.ImageIndex = 1 Then 'Status "AUS" und PlaySymbol
                        lblNächsterSyncBestellungen.Text = "---"    'Timer (Button mit Playsymbol) ist nicht "aktiv". Ausgeschaltet. Somit keine Statusmeldungen. 
                        ' Exit Sub is safe here only because the order block is the last step of
                        ' the tick.
                        Exit Sub
                    End If
                    If Status_BestellungAbgleich <> Abgleich_Status.GESTARTET Then
                        If lblNächsterSyncBestellungen.Text = "---" Then
                            'Wenn Uralt Werte drin stehen, dann Initialisierung der Ausgabe, damit Timer auch starten kann. 
                            If Uhrzeit_Ist.Second = 0 Then   'Volle Minute
                                lblNächsterSyncBestellungen.Text = DateAdd(DateInterval.Minute, IntervallBestellungAbgleich, Uhrzeit_Ist)
                            Else
                                ' Same rounding for orders: with an interval of 10 at 14:07:45,
                                ' 600-45 = 555 seconds gives 14:17:00.
                                lblNächsterSyncBestellungen.Text = DateAdd(DateInterval.Second, IntervallBestellungAbgleich * 60 - Uhrzeit_Ist.Second, Uhrzeit_Ist)
                            End If
                        End If
                        Uhrzeit_einstellen("BESTELLUNG")
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Counts down to the time stored in the job's next-sync label and, once it has passed, resets
    ''' the label to "---" and clicks the job's sync button. The next tick then schedules a new time
    ''' from "---".
    ''' </summary>
    Public Sub Uhrzeit_einstellen(Abgleichtyp As String)
        Dim Nextsync As Date
        Dim Zeitspanne As TimeSpan
        Dim AnzahlSekunden As Integer


        ' Only the ARTIKEL branch upper-cases its argument, so "BESTELLUNG" must be passed in
        ' exactly this case.
        If Abgleichtyp.ToUpper = "ARTIKEL" Then
            Try
                Nextsync = Convert.ToDateTime(lblNächsterSyncUpload.Text)
                Zeitspanne = Nextsync.Subtract(Now)
                ' CInt rounds to the nearest integer (halves to even): 0.6 seconds left gives 1+1
                ' = 2, no trigger; 0.6 seconds late gives -1+1 = 0, which triggers.
                AnzahlSekunden = CInt(Zeitspanne.TotalSeconds) + 1
            Catch ex As Exception
                'hier soll Ausgabe unterdrückt werden, wenn "---" übergeben wird. 
                AnzahlSekunden = 10
            End Try

            ' A label of "---" cannot be parsed, so the catch sets 10 seconds and the sync button
            ' is not clicked.
            If AnzahlSekunden <= 0 Then
                lblNächsterSyncUpload.Text = "---"
                cmdSyncUpload.PerformClick()
                Exit Sub
            End If
        ElseIf Abgleichtyp = "BESTELLUNG" Then
            Try
                Nextsync = Convert.ToDateTime(lblNächsterSyncBestellungen.Text)
                Zeitspanne = Nextsync.Subtract(Now)
                AnzahlSekunden = CInt(Zeitspanne.TotalSeconds) + 1
            Catch ex As Exception
                'hier soll Ausgabe unterdrückt werden, wenn "---" übergeben wird. 
                AnzahlSekunden = 10
            End Try

            ' Same trigger as the article branch: label back to "---", then a simulated click on
            ' the order sync button.
            If AnzahlSekunden <= 0 Then
                lblNächsterSyncBestellungen.Text = "---"
                cmdSyncBestellungen.PerformClick()
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prüft, ob ein DBSync gemacht werden muss.
    ''' </summary>
    Public Sub DBSyncCheck()
        ' Decides whether a DBSync is due. In dbsync start mode it is always due; otherwise it is
        ' due when the last DBSync date plus the interval in days lies in the past.
        Dim Ergebnis As Boolean
        If ProgrammStartParameter = "dbsync" Then
            'Hier wird im DBSync-Modus nicht geprüft. Der Start selbst soll einen DBSync auslösen.
            Ergebnis = True
        Else
            ' The parameter is read as a double and converted to Integer here, so a fractional day
            ' count is rounded.
            Dim Intervall As Integer = FBGetProgrammParameter("INTERVALLDBSYNCTAGE", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing)
            If Intervall = 0 Then
                Protokoll.WriteEntry("Es ist explizit eingestellt, dass niemals ein DBSync zu machen ist!", 999)
                Ergebnis = False
            Else
                Dim LetzterDBSync As Date = FBGetProgrammParameter("DBSyncDatum", FBProgramParameterType.DATE, "APPPARAMETER", Nothing)
                ' Example: with an interval of 7 and the last DBSync 10 days ago, the due date
                ' lies 3 days in the past, so a DBSync is due.
                Dim TerminDBSync As Date = DateAdd(DateInterval.Day, Intervall, LetzterDBSync)
                If TerminDBSync < Now Then
                    Ergebnis = True
                Else
                    Ergebnis = False
                End If
            End If
        End If

        ' When no DBSync is due, the sync and play buttons are enabled and the DBSync button is
        ' hidden; when one is due, the same controls are set the other way round, so only the
        ' DBSync button can be used.
        If Not Ergebnis Then
            cmdSyncUpload.Enabled = True
            cmdSyncBestellungen.Enabled = True
            cmdDBSync.Visible = False
            cmdPlayBestellungen.Enabled = True
            cmdPlayUpload.Enabled = True
        Else
            cmdSyncUpload.Enabled = False
            cmdSyncBestellungen.Enabled = False
            cmdDBSync.Visible = True
            cmdPlayBestellungen.Enabled = False
            cmdPlayUpload.Enabled = False
        End If
        Me.Refresh()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles CmdExit.Click
        Dim i As Integer = 0

        ' While FrmDBSync is visible the exit is refused and both status rows show a yellow
        ' notice.
        If FrmDBSync.Visible Then 'Dann kann Programm nicht beendet werden.
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Solange DBSync läuft kann hier nicht geschlossen werden.", Meldungsfarbe.gelb)
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Solange DBSync läuft kann hier nicht geschlossen werden.", Meldungsfarbe.gelb)
            Exit Sub
        Else

            'Sonst kann hier nicht beendet werden.
            If cmdSyncUpload.Text.ToUpper.Trim = "ABBRUCH" Then cmdSyncUpload.PerformClick()
            ' A sync button showing "ABBRUCH" means its job is running; clicking it
            ' programmatically cancels the job before the form closes.
            If cmdSyncBestellungen.Text.ToUpper.Trim = "ABBRUCH" Then cmdSyncBestellungen.PerformClick()
        End If

        If Not IsNothing(BGW_FTPQueueUpload) Then
            ' Waits for the FTP queue upload on the UI thread. Each pass stops the queue timer,
            ' shows a numbered wait notice, asks for cancellation and sleeps one second.
            While BGW_FTPQueueUpload.IsBusy
                FTPQueueStartTimer("STOP")
                i += 1
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "(" & i.ToString & ") Warten auf Upload Abschluß...", Meldungsfarbe.gelb)
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "(" & i.ToString & ") Warten auf Upload Abschluß...", Meldungsfarbe.gelb)
                ' DoEvents keeps the form responsive during the blocking wait, so the status grid
                ' and the cancellation request are processed.
                Application.DoEvents()
                BGW_FTPQueueUpload.CancelAsync()
                Application.DoEvents()
                System.Threading.Thread.Sleep(1000)
                ' From the third pass on, a worker that is still busy is replaced by a new one
                ' that is not busy, so the loop runs at most three passes.
                If i >= 3 AndAlso BGW_FTPQueueUpload.IsBusy Then
                    BGW_FTPQueueUpload.Dispose()
                    BGW_FTPQueueUpload = New System.ComponentModel.BackgroundWorker With {
                        .WorkerReportsProgress = True,
                        .WorkerSupportsCancellation = True
                    }
                End If
            End While
        End If
        Try
            ' The queue timer is stopped once more after the wait; any failure is ignored so that
            ' closing the form is never blocked.
            FTPQueueStartTimer("STOP")
        Catch ex As Exception

        End Try

        Try
            ' Closing runs inside a Try, so an exception raised during closing stays inside this
            ' handler.
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub CmdDiag_Click(sender As Object, e As EventArgs) Handles cmdDiag.Click
        ' Opens the diagnostic form without blocking this one.
        FrmDiagnose.Show()
    End Sub
#End Region


End Class
