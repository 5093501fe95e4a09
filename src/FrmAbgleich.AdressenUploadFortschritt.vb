' Handles the progress and completion events of the address upload background worker, turning its
' BGWProgress reports into label text, progress bar values, status grid rows and log entries.
' ProgressChanged dispatches on the report kind. RunWorkerCompleted sorts the outcome into error,
' cancellation, success or other failure and stores it in the shared BGWUP_Adresse_Status field.
Imports System.ComponentModel

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    Private Sub BGWUP_Adresse_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWUP_Adresse.ProgressChanged
        ' UserState must be a BGWProgress; any other type makes this cast throw.
        Dim ProzessReport As BGWProgress = DirectCast(e.UserState, BGWProgress)

        Select Case ProzessReport.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                If Not Me.lblSyncStatusUpload.Visible Then
                    Me.lblSyncStatusUpload.Visible = True
                    ' Refresh repaints at once, so the label shows before further reports arrive.
                    Me.Refresh()
                End If

                If ProzessReport.Rekordanzahl > 0 Then 'Es werden Rekorde abgearbeitet
                    ' Clamps the counter so Value never exceeds Maximum, which would make the
                    ' ProgressBar throw; for example 105 of 100 shows "100/100". This also changes
                    ' the report object itself.
                    If ProzessReport.Counter > ProzessReport.Rekordanzahl Then ProzessReport.Counter = ProzessReport.Rekordanzahl

                    If ProzessReport.Labeltext <> "" Then
                        Me.lblSyncStatusUpload.Text = ProzessReport.Labeltext & " " & ProzessReport.Counter & "/" & ProzessReport.Rekordanzahl
                    Else
                        Me.lblSyncStatusUpload.Text = ProzessReport.Counter & "/" & ProzessReport.Rekordanzahl
                    End If

                    Me.PBarUpload.Maximum = CInt(ProzessReport.Rekordanzahl)
                    Me.PBarUpload.Value = CInt(ProzessReport.Counter)
                Else
                    ' With no record count there is nothing to measure, so only the text is shown
                    ' and the bar is drawn full as 1 of 1.
                    Me.lblSyncStatusUpload.Text = ProzessReport.Labeltext
                    Me.PBarUpload.Maximum = 1
                    Me.PBarUpload.Value = 1
                End If

            Case BGWProgressArt.DGVSTATUSMELDUNG
                ' Neutral messages go to the status grid and to the procedure log.
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, ProzessReport.DGVStatusmeldung, Meldungsfarbe.neutral)

                Protokoll.WriteEntryProcedure(ProzessReport.DGVStatusmeldung, 999)
            Case BGWProgressArt.FEHLER
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, ProzessReport.Meldung, Meldungsfarbe.rot)

                Protokoll.WriteErrorEntry("BGWUP_Adresse:" & ProzessReport.Meldung)
        End Select
    End Sub

    Private Sub BGWUP_Adresse_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWUP_Adresse.RunWorkerCompleted
        ' The label is set whatever the outcome.
        Me.lblSyncStatusUpload.Text = "Adressen bearbeitet."

        ' Error is checked before Result, because reading e.Result throws when the worker failed
        ' or was cancelled.
        If e.Error IsNot Nothing Then
            Meldung = "Ein Fehler ist bei UP_Adressen aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)

            ' The grid row gets only the short text; the details appended below go to the log and
            ' the message box.
            Meldung &= vbCrLf

            Meldung &= "Message: " & e.Error.Message & vbCrLf
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbCrLf
            Meldung &= "Source: " & e.Error.Source & vbCrLf
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbCrLf
            End If

            Protokoll.WriteErrorEntry("BGWUP_Adresse_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)

            BGWUP_Adresse_Status = BGW_Status.ABBRUCH
        ElseIf e.Cancelled Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Abbruch", Meldungsfarbe.hellrot)

            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWUP_Adresse_Status = BGW_Status.ABBRUCH
        ElseIf CInt(e.Result) = 100 Then
            Protokoll.WriteEntryProcedure("FERTIG", 999)
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Alle Adressen abgeglichen.", Meldungsfarbe.grün)
            BGWUP_Adresse_Status = BGW_Status.FERTIG

        Else
            Meldung = "Ein Fehler ist bei UP_Adresse aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)

            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)

            BGWUP_Adresse_Status = BGW_Status.ABBRUCH
        End If
    End Sub


End Class
