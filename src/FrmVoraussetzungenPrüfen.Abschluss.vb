' Handles the end of a background prerequisite check and the buttons that control it. When the
' worker finishes, RunWorkerCompleted logs the outcome and records it in BGWPrecheck_Status. On
' success it also hides the progress bar and sorts the grid by "Grad". The cancel and exit buttons
' only request cancellation through CancelAsync, so the worker stops only once it sees
' CancellationPending. A separate button, hidden when the form is shown, lets the user store
' PrecheckOK as true after confirming; this also disables the check button and logs the manual
' override.
Imports System.ComponentModel

Partial Public Class FrmVoraussetzungenPrüfen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Outcome of the last check run: every completion path sets it to FERTIG only when the worker
    ''' returned 100, and to ABBRUCH otherwise.
    ''' </summary>
    Private BGWPrecheck_Status As BGW_Status
    Friend WithEvents PBarFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents BGWPrecheck As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdprüfen As System.Windows.Forms.Button
    Friend WithEvents DGVBPCheck As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSetPrecheckOK As System.Windows.Forms.Button

    Private Sub BGWPrecheck_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWPrecheck.RunWorkerCompleted

        ' The error is handled first and the method returns, because reading e.Result on a failed
        ' run throws instead of returning a value.
        If e.Error IsNot Nothing Then
            Meldung = "Ein Fehler ist bei Voraussetzungen prüfen aufgetreten. Bitte wiederholen Sie den Vorgang mit PROTOKOLL und mailen das Protokoll zur Überprüfung an Allerex."
            Meldung &= vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString() & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString() & vbNewLine
            End If
            Protokoll.WriteErrorEntry("BGWPrecheck: " & Meldung)
            BGWPrecheck_Status = BGW_Status.ABBRUCH
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Cancelled is tested before e.Result, since a cancelled run has no readable result.
        If e.Cancelled = True Then
            Protokoll.WriteEntry("BGWPrecheck: ABBRUCH", 999)
            BGWPrecheck_Status = BGW_Status.ABBRUCH
        ElseIf CInt(e.Result) = 100 Then 'Fertig und OK

            Protokoll.WriteEntry("BGWPrecheck: FERTIG", 999)
            PBarFortschritt.Visible = False
            BGWPrecheck_Status = BGW_Status.FERTIG

            Try
                ' Descending order puts the highest Grad values first; any failure here, for
                ' example a missing Grad column, leaves the grid order unchanged.
                DGVBPCheck.Sort(DGVBPCheck.Columns("Grad"), ComponentModel.ListSortDirection.Descending)        'Danach noch einmal mit dem Grad sortieren
            Catch ex As Exception

            End Try

        Else
            ' Any result other than 100 counts as a failed check, without the exception details
            ' logged in the error branch.
            Meldung = "Ein Fehler ist bei Voraussetzungen prüfen aufgetreten. Bitte wiederholen Sie den Vorgang mit PROTOKOLL und mailen das Protokoll zur Überprüfung an Allerex."
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            BGWPrecheck_Status = BGW_Status.ABBRUCH
        End If
    End Sub

    Private Sub CmdExit_Click(sender As System.Object, e As System.EventArgs) Handles CmdExit.Click

        Try

            ' Only flags the request; a running worker keeps going until its own code checks
            ' CancellationPending.
            BGWPrecheck.CancelAsync()

            If BGWPrecheck.IsBusy Then
                Try
                    BGWPrecheck.Dispose()
                Catch ex As Exception

                End Try
            End If

            Me.Close()


        Catch ex As Exception

        End Try


    End Sub

    Private Sub CmdAbbruch_Click(sender As System.Object, e As System.EventArgs) Handles cmdAbbruch.Click
        ' Counted on every click, even when no check is running.
        Abbruch_Angefordert_Counter += 1

        If BGWPrecheck.IsBusy = True Then
            BGWPrecheck.CancelAsync()
        End If
    End Sub

    Private Sub FrmVoraussetzungenPrüfen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Hidden on show, so the override is offered only after other code makes it visible.
        cmdSetPrecheckOK.Visible = False
    End Sub

    Private Sub CmdSetPrecheckOK_Click(sender As Object, e As EventArgs) Handles cmdSetPrecheckOK.Click
        Meldung = "Die Prüfung hat ergeben, dass nicht alle Voraussetzungen für einen reibungslosen Abgleich erfüllt sind." & vbNewLine
        Meldung &= "Soll dennoch die Freigabe gesetzt werden?"

        ' Button2 (No) is the default, so pressing Enter does not set the release.
        If MessageBox.Show(Meldung, "Freischalten?", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If

        FBSetProgrammParameter("PrecheckOK", FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
        ' After the override, the check cannot be started again from this form.
        cmdprüfen.Enabled = False
        Meldung = " !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!! " & vbNewLine
        Meldung &= " !!!   Voraussetzungen prüfen - wurde manuell auf OK gesetzt !!!" & vbNewLine
        Meldung &= " !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!! " & vbNewLine
        Protokoll.WriteEntryProcedure(Meldung, 999)

    End Sub


End Class
