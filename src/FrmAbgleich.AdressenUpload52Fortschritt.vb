' Shows on the form what the background address upload worker reports, and records how it ended.
' ProgressChanged reads a BGWProgress object from UserState and, by its Art, updates the upload
' label and progress bar or adds a line to the status grid and the log. RunWorkerCompleted checks
' for an error first, then for cancellation, then for the result, and sets BGWUP_Adresse_Status to
' FERTIG or ABBRUCH.
Imports System.ComponentModel


Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form


    Private Sub BGWUP_Adresse52_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWUP_Adresse52.ProgressChanged

        Dim BGWP = CType(e.UserState, BGWProgress)

        Select Case BGWP.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                ' The label is made visible on the first progress report, and Refresh draws it at
                ' once.
                If Not lblSyncStatusUpload.Visible Then
                    lblSyncStatusUpload.Visible = True
                    Me.Refresh()
                End If
                ' When there is no positive total, the label shows only the text and the bar is
                ' set to full (1 of 1).
                If BGWP.Rekordanzahl > 0 Then
                    ' The counter is capped at the total so the bar's Value never exceeds its
                    ' Maximum. For example, counter 12 with total 10 shows "10/10".
                    If BGWP.Counter > BGWP.Rekordanzahl Then BGWP.Counter = BGWP.Rekordanzahl
                    If BGWP.Labeltext <> "" Then
                        lblSyncStatusUpload.Text = BGWP.Labeltext & " " & CStr(BGWP.Counter) & "/" & CStr(BGWP.Rekordanzahl)
                    Else
                        lblSyncStatusUpload.Text = CStr(BGWP.Counter) & "/" & CStr(BGWP.Rekordanzahl)
                    End If
                    ' Maximum is set before Value so that Value stays inside the new range.
                    PBarUpload.Maximum = CInt(BGWP.Rekordanzahl)
                    PBarUpload.Value = CInt(BGWP.Counter)
                Else
                    lblSyncStatusUpload.Text = BGWP.Labeltext
                    PBarUpload.Maximum = 1
                    PBarUpload.Value = 1
                End If
            Case BGWProgressArt.DGVSTATUSMELDUNG
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, BGWP.DGVStatusmeldung, Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(BGWP.DGVStatusmeldung, 999)
                lblSyncStatusUpload.Text = BGWP.Labeltext
            Case BGWProgressArt.FEHLER
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, BGWP.Meldung, Meldungsfarbe.rot)
                Protokoll.WriteErrorEntry("BGWUP_Adresse52:" & BGWP.Meldung)
            Case BGWProgressArt.MESSAGEBOX
            Case BGWProgressArt.HINWEISFORMULAR
        End Select
    End Sub

    ''' <summary>
    ''' The label text is set first, whatever the outcome.
    ''' </summary>
    Private Sub BGWUP_Adresse52_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWUP_Adresse52.RunWorkerCompleted
        lblSyncStatusUpload.Text = "Adressen bearbeitet."
        ' The error is checked before Cancelled and Result, because BackgroundWorker throws when
        ' Result is read after the worker failed.
        If e.Error IsNot Nothing Then
            Meldung = "Ein Fehler ist bei UP_Adresse52 aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            ' The status grid gets only the short message; the exception details go to the log and
            ' the message box.
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
            Meldung &= vbCrLf
            Meldung &= "Message: " & e.Error.Message & vbCrLf
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbCrLf
            Meldung &= "Source: " & e.Error.Source & vbCrLf
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbCrLf
            End If
            Protokoll.WriteErrorEntry("BGWUP_Adresse52_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            BGWUP_Adresse_Status = BGW_Status.ABBRUCH
            Exit Sub
        End If

        ' Result is read only if the run was not cancelled. Only the value 100 counts as success;
        ' any other value, including none (which CInt turns into 0), is treated as a failure.
        If e.Cancelled Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Abbruch", Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWUP_Adresse_Status = BGW_Status.ABBRUCH
        ElseIf CInt(e.Result) = 100 Then
            Protokoll.WriteEntryProcedure("FERTIG", 999)
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Alle Adressen abgeglichen.", Meldungsfarbe.grün)
            BGWUP_Adresse_Status = BGW_Status.FERTIG
        Else
            Meldung = "Ein Fehler ist bei UP_Adresse52 aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            BGWUP_Adresse_Status = BGW_Status.ABBRUCH
        End If
    End Sub

End Class
