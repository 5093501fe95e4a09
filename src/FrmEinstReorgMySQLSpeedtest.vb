' Runs a MySQL speed test from a settings form. A BackgroundWorker creates a scratch table
' CSSPEEDTEST, inserts and then deletes the chosen number of rows one SQL statement at a time,
' drops the table again, and times each phase with a Stopwatch. The worker reaches the UI only
' through ReportProgress with a BGWProgress object whose Art chooses between a log line, an error
' line and a progress bar update. RunWorkerCompleted turns e.Error, e.Cancelled and the numeric
' e.Result (100 success, 10 failure) into log entries and messages. Closing the form and the
' worker's completion share the table cleanup in TesttabelleLoeschen.
Option Strict Off
Option Explicit On

Public Class FrmEinstReorgMySQLSpeedtest

    ''' <summary>
    ''' Every cancel path leaves DoWork before the final drop, so the test table can remain. Errors
    ''' are swallowed so closing is never blocked. While the test runs, the worker is only asked to
    ''' stop; its completion then drops the table.
    ''' </summary>
    Private Sub FrmEinstReorgMySQLSpeedtest_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If BGWSpeedtest.IsBusy Then
            BGWSpeedtest.CancelAsync()
            Exit Sub
        End If
        TesttabelleLoeschen()
    End Sub

    ''' <summary>
    ''' Best-effort cleanup called from FormClosing and from RunWorkerCompleted after the form is
    ''' gone; checking existence first avoids issuing a drop against a table that was never created
    ''' or is already removed.
    ''' </summary>
    Private Sub TesttabelleLoeschen()
        Try
            If MySQLExistsTable("CSSPEEDTEST") Then
                MySQLExecuteSQLNonQuery("Drop table CSSPEEDTEST;", False)
            End If
        Catch ex As Exception
            'nix
        End Try
    End Sub

    Private Sub FrmEinstReorgMySQLSpeedtest_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Meldung = "Hier haben Sie die Möglichkeit einen Geschwindigkeitstest zu der MySQL Datenbank zu machen." & vbNewLine
        Meldung += "Es ist normal, dass die Geschwindigkeit nicht immer 100%ig identisch ist aber eine grobe Einschätzung können Sie hier schon erkennen."
        Meldung += "In der verbundeen Datenbank wird eine neue, leere Datenbanktabelle angelegt. (CSSPEEDTEST)" & vbNewLine
        Meldung += "Anschließend werden 2 Felder in der Tabelle angelegt: ID (autowert) und Bezeichnung (string) mit 255 Zeichen" & vbNewLine
        Meldung += "Im nächsten Schritt werden x Datensätze einzeln per SQL Befehl in der Datenbank angelegt und wieder gelöscht." & vbNewLine
        Meldung += "Im letzten Schritt wird die Tabelle wieder gelöscht."
        lblHinweis.Text = Meldung

        Meldung = "Referenzgeschwindigkeiten:" & vbNewLine
        Meldung += "VDSL 100, AIXPRO, SSH, 250 Datensätze: 10334ms" & vbNewLine
        Meldung += "VDSL 100, AIXPRO, SSH, 500 Datensätze: 20784ms" & vbNewLine
        lblReferenzgeschwindigkeit.Text = Meldung

        ' The default of 500 rows matches one of the reference timings shown above, so a result
        ' can be compared directly with it.
        ComboAnzahlDatensätze.Text = "500"

    End Sub

    Private Sub CmdTestStart_Click(sender As Object, e As EventArgs) Handles cmdTestStart.Click
        ' Calling RunWorkerAsync while the worker is still running throws
        ' InvalidOperationException, so a second click during a test does nothing.
        If Not BGWSpeedtest.IsBusy Then
            cmdAbbruch.Enabled = True
            ' Repaints the form before the worker starts so the enabled cancel button is visible
            ' at once.
            Refresh()
            BGWSpeedtest.RunWorkerAsync(ComboAnzahlDatensätze.Text)
        End If
    End Sub

    Private Sub BGWSpeedtest_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWSpeedtest.DoWork
        Dim BGW As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim SQL As String
        Dim Progress As New BGWProgress
        Dim i As Integer
        Dim SW As New Stopwatch
        Dim Ergebniszeit, Gesamtzeit As Long
        ' The combo text arrives as the worker argument and is converted here; non-numeric text
        ' throws inside DoWork and reaches RunWorkerCompleted as e.Error rather than as result 10.
        Dim Testdatensaetze As Integer = CType(e.Argument, Integer)

        Meldung = "Test mit " & Testdatensaetze.ToString & " Datensätzen gestartet: " & Now & vbNewLine & "--------------"
        Progress.Art = BGWProgressArt.MELDUNG
        Progress.Meldung = Meldung
        BGW.ReportProgress(0, Progress)

        Try
            ' A table left behind by an earlier cancelled or failed run is dropped first so that
            ' CREATE TABLE starts from a clean state.
            If MySQLExistsTable("CSSPEEDTEST") Then
                SQL = "Drop table CSSPEEDTEST;"
                If Not MySQLExecuteSQLNonQuery(SQL, False) Then
                    Meldung = "Es gab einen Fehler bei Versuch die Tabelle CSSPEEDTEST zunächst zu löschen."
                    Progress.Art = BGWProgressArt.FEHLER
                    Progress.Meldung = Meldung
                    BGW.ReportProgress(0, Progress)
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    GoTo TEST_FEHLER
                End If
            End If
        Catch ex As Exception
            ' Unlike the failed-drop branch above, this path only logs and sends no FEHLER
            ' progress, so the form shows just the generic error from RunWorkerCompleted.
            Meldung = "Es gab einen Fehler bei Versuch die Tabelle CSSPEEDTEST zunächst zu löschen."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            GoTo TEST_FEHLER
        End Try
        SW.Reset()
        ' The stopwatch runs from here, so the first reported time covers only CREATE TABLE;
        ' Gesamtzeit then adds the insert and delete phases, and the final drop is not timed.
        SW.Start()
        SQL = "CREATE TABLE CSSPEEDTEST ("
        SQL += " id bigint AUTO_INCREMENT NOT NULL PRIMARY KEY,"
        SQL += " bezeichnung varchar(20)"
        SQL += " ) ENGINE = InnoDB;"
        Try
            If Not MySQLExecuteSQLNonQuery(SQL, False) Then
                ' If the create reports failure, a table that may still exist is dropped before
                ' jumping to the error result.
                If MySQLExistsTable("CSSPEEDTEST") Then
                    SQL = "Drop table CSSPEEDTEST;"
                    MySQLExecuteSQLNonQuery(SQL, False)
                End If
                GoTo TEST_FEHLER
            End If
        Catch ex As Exception
            Meldung = "Es gab einen Fehler bei Versuch die Tabelle CSSPEEDTEST neu anzulegen. " & ex.Message
            Protokoll.WriteEntryProcedure(Meldung, 999)
            GoTo TEST_FEHLER
        End Try
        Ergebniszeit = SW.ElapsedMilliseconds
        Gesamtzeit = Ergebniszeit

        Meldung = "Tabelle anlegen: " & Ergebniszeit.ToString & " ms"
        Progress.Art = BGWProgressArt.MELDUNG
        Progress.Meldung = Meldung
        BGW.ReportProgress(0, Progress)

        '--------------------- Speedtest Basis Daten einfügen ----------------------
        SW.Reset()
        SW.Start()
        ' Cancellation is only checked at fixed points: here, every 100th row of each loop, and
        ' between phases; a cancel request takes effect at the next of these.
        If BGW.CancellationPending Then
            'abbruch der Routine
            e.Cancel = True
            Exit Sub
        End If

        For i = 1 To Testdatensaetze
            ' Each row stores its own loop index as text, so the delete loop below can address
            ' exactly one row per statement, e.g. i = 7 inserts '7' and later runs delete where
            ' Bezeichnung='7'.
            SQL = "insert ignore into CSSPEEDTEST (Bezeichnung) values ('" & i.ToString & "');"
            Try
                ' Failures of single statements are ignored so that one bad row does not stop the
                ' timing run.
                MySQLExecuteSQLNonQuery(SQL, False)
            Catch ex As Exception
                'nix
            End Try
            If (i Mod 100 = 0) Then ' Modulo 100 - nur bei jedem 100. durchlauf fortschritt senden
                Progress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                Progress.Counter = i
                Progress.Rekordanzahl = Testdatensaetze
                ' The percentage is i * 100 / count converted to Integer; for 500 rows, i = 100
                ' reports 20 and i = 500 reports 100. With 250 rows only i = 100 and 200 report
                ' (40 and 80), since the check runs on multiples of 100 only.
                BGW.ReportProgress(i * 100 / Testdatensaetze, Progress)
                If BGW.CancellationPending Then
                    'abbruch der Routine
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Next i
        Ergebniszeit = SW.ElapsedMilliseconds
        Gesamtzeit = Ergebniszeit + Gesamtzeit

        Meldung = "Tabelle mit " & Testdatensaetze.ToString & " Daten füllen: " & Ergebniszeit.ToString & " ms"
        Progress.Art = BGWProgressArt.MELDUNG
        Progress.Meldung = Meldung
        BGW.ReportProgress(0, Progress)
        Progress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        Progress.Counter = i
        Progress.Rekordanzahl = Testdatensaetze
        BGW.ReportProgress(0, Progress)

        If BGW.CancellationPending Then
            'abbruch der Routine
            e.Cancel = True
            Exit Sub
        End If

        '--------------------- Speedtest testdaten einzeln löschen ----------------------
        SW.Reset()
        SW.Start()

        ' Same pattern as the insert loop, but each statement filters on the unindexed Bezeichnung
        ' column, so this phase also measures a lookup per row.
        For i = 1 To Testdatensaetze
            SQL = "delete from CSSPEEDTEST where Bezeichnung='" & i.ToString & "';"
            Try
                MySQLExecuteSQLNonQuery(SQL, False)
            Catch ex As Exception
                'nix
            End Try
            If (i Mod 100 = 0) Then ' Modulo 100 - nur bei jedem 100. durchlauf fortschritt senden
                Progress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                Progress.Counter = i
                Progress.Rekordanzahl = Testdatensaetze
                BGW.ReportProgress(i * 100 / Testdatensaetze, Progress)
                If BGW.CancellationPending Then
                    'abbruch der Routine
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Next i
        Ergebniszeit = SW.ElapsedMilliseconds
        Gesamtzeit = Ergebniszeit + Gesamtzeit

        Meldung = "Tabelle mit " & Testdatensaetze.ToString & " Daten einzeln löschen: " & Ergebniszeit.ToString & " ms"
        Progress.Art = BGWProgressArt.MELDUNG
        Progress.Meldung = Meldung
        BGW.ReportProgress(0, Progress)

        Try
            If MySQLExistsTable("CSSPEEDTEST") Then
                SQL = "Drop table CSSPEEDTEST;"
                If Not MySQLExecuteSQLNonQuery(SQL, False) Then
                    Meldung = "Es gab einen Fehler bei Versuch die Tabelle CSSPEEDTEST wieder zu löschen."
                    Progress.Art = BGWProgressArt.FEHLER
                    Progress.Meldung = Meldung
                    BGW.ReportProgress(0, Progress)
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    GoTo TEST_FEHLER
                End If
            End If
        Catch ex As Exception
            Meldung = "Es gab einen Fehler bei Versuch die Tabelle CSSPEEDTEST wieder zu löschen."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            GoTo TEST_FEHLER
        End Try

        Meldung = "Test beendet - Testtabelle gelöscht - Gesamtzeit: " & Gesamtzeit.ToString & " ms"
        Progress.Art = BGWProgressArt.MELDUNG
        Progress.Meldung = Meldung
        BGW.ReportProgress(0, Progress)

        If BGW.CancellationPending Then
            'abbruch der Routine
            e.Cancel = True
            Exit Sub
        End If
        ' 100 marks success for RunWorkerCompleted; any other value, such as the 10 set at the
        ' label below, is shown as an error.
        e.Result = 100

        Exit Sub
' Every failure branch jumps here after logging, so the worker always ends with a result value
' unless it was cancelled or threw.
TEST_FEHLER:
        e.Result = 10
    End Sub

    Private Sub BGWSpeedtest_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWSpeedtest.ProgressChanged
        ' ProgressChanged runs on the UI thread and may still arrive after the form was closed;
        ' the IsDisposed check keeps it from touching disposed controls.
        Dim BGWProgress As BGWProgress = CType(e.UserState, mdlAllgemein.BGWProgress)
        If IsDisposed Then Exit Sub

        If BGWProgress.Art = BGWProgressArt.FEHLER Then
            ' Errors are appended at the bottom while normal messages are prepended at the top, so
            ' the newest status line stays visible first.
            txtAblauf.Text += vbNewLine & BGWProgress.Meldung
        ElseIf (BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE AndAlso (BGWProgress.Counter = 1 Or (BGWProgress.Counter Mod 50 = 0) Or BGWProgress.Counter = BGWProgress.Rekordanzahl)) Then
            ' The bar is set up lazily on the first accepted progress report and hidden again in
            ' RunWorkerCompleted, so each run starts it fresh.
            If Not PBarFortschritt.Visible Then
                PBarFortschritt.Visible = True
                PBarFortschritt.Minimum = 0
                PBarFortschritt.Maximum = 100
            End If
            PBarFortschritt.Value = e.ProgressPercentage
        ElseIf BGWProgress.Art = BGWProgressArt.MELDUNG Then
            txtAblauf.Text = BGWProgress.Meldung & vbNewLine & txtAblauf.Text
        End If
    End Sub

    Private Sub BGWSpeedtest_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWSpeedtest.RunWorkerCompleted
        If IsDisposed Then
            ' The form was closed while the test ran.
            TesttabelleLoeschen()
            Exit Sub
        End If
        ' e.Error must be checked first, and e.Cancelled before e.Result, because reading Result
        ' after an exception or a cancellation throws.
        If e.Error IsNot Nothing Then
            ' Fehler beim starten
            Meldung = "Ein Fehler ist beim Speedtest aufgetreten." & vbNewLine
            Meldung += e.Error.Message
            txtAblauf.Text = "Fehler!" & vbNewLine & txtAblauf.Text
            Protokoll.WriteErrorEntry("BGWSpeedtest: " & CStr(Meldung))
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), False)
        ElseIf e.Cancelled Then
            'Abbruch
            Protokoll.WriteEntry("BGWSpeedtest: ABBRUCH", 999)
            txtAblauf.Text = "Abbruch" & vbNewLine & txtAblauf.Text
        ElseIf CInt(e.Result) = 100 Then
            ' Erfolgsmeldung
            Protokoll.WriteEntry("BGWSpeedtest: FERTIG", 999)
        Else
            ' Fehler beim Speedtest
            Meldung = "Ein Fehler ist beim Speedtest aufgetreten." & vbNewLine
            txtAblauf.Text = "Fehler!" & vbNewLine & txtAblauf.Text
            Protokoll.WriteErrorEntry("BGWSpeedtest: " & CStr(Meldung))
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), False)
        End If
        ' Runs for every outcome except the disposed-form case, returning the form to its idle
        ' state for another test.
        PBarFortschritt.Visible = False
        cmdAbbruch.Enabled = False
    End Sub

    Private Sub CmdAbbruch_Click(sender As Object, e As EventArgs) Handles cmdAbbruch.Click
        ' Only sets CancellationPending; DoWork polls it at its checkpoints and then leaves with
        ' e.Cancel set.
        BGWSpeedtest.CancelAsync()
    End Sub

    Private Sub FrmEinstReorgMySQLSpeedtest_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg MySQLSpeedtest wurde aufgerufen", 999)
    End Sub
End Class
