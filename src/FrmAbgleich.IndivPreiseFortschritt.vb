' Shows the progress and the outcome of the BGWUP_IndivPreise background worker on the form's UI
' thread. Each progress report carries a BGWProgress whose Art picks one action: update the upload
' label and bar, add a status grid row, log an error, or show a modal timed error box. Completion
' turns the worker's error, cancel or result into the shared BGWUP_IndivPreise_Status, either
' FERTIG or ABBRUCH.
Imports ObveZo.mdlLL_Felder
Imports System.ComponentModel

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    Private Sub BGWUP_IndivPreise_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWUP_IndivPreise.ProgressChanged
        ' UserState must be a BGWProgress, or the cast fails. A Nothing UserState fails on reading
        ' Art.
        Dim bgwp As BGWProgress = CType(e.UserState, BGWProgress)
        Select Case bgwp.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                If Not lblSyncStatusUpload.Visible Then
                    lblSyncStatusUpload.Visible = True
                    ' Repaints at once so the label appears before the first count is written.
                    Me.Refresh()
                End If
                If bgwp.Rekordanzahl > 0 Then
                    ' Caps the counter so the bar's Value never exceeds its Maximum, which the
                    ' ProgressBar would reject. For example, 105 of 100 is shown as 100/100. This
                    ' changes the reported object itself.
                    If bgwp.Counter > bgwp.Rekordanzahl Then
                        bgwp.Counter = bgwp.Rekordanzahl
                    End If
                    If bgwp.Labeltext <> "" Then
                        lblSyncStatusUpload.Text = bgwp.Labeltext & " " & bgwp.Counter & "/" & bgwp.Rekordanzahl
                    Else
                        lblSyncStatusUpload.Text = bgwp.Counter & "/" & bgwp.Rekordanzahl
                    End If
                    PBarUpload.Maximum = CInt(bgwp.Rekordanzahl)
                    PBarUpload.Value = CInt(bgwp.Counter)
                Else
                    lblSyncStatusUpload.Text = bgwp.Labeltext
                    PBarUpload.Maximum = 1
                    PBarUpload.Value = 1
                End If
            Case BGWProgressArt.DGVSTATUSMELDUNG
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, bgwp.DGVStatusmeldung, Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(bgwp.DGVStatusmeldung, 999)
            Case BGWProgressArt.FEHLER
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, bgwp.Meldung, Meldungsfarbe.rot)
                Protokoll.WriteErrorEntry("BGWUP_IndivPreise:" & bgwp.Meldung)
            Case BGWProgressArt.MESSAGEBOX
                ' Stays True while the modal dialog is open, because ShowDialog blocks until it
                ' closes.
                BGWMessagebox_Is_Visible = True
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, bgwp.Meldung, Meldungsfarbe.rot)
                FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime
                FrmMessageboxTimer.Messageboxmeldung = bgwp.Meldung
                FrmMessageboxTimer.MessageboxTitel = "FEHLER"
                FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch
                ' The log records an automatic Abbruch confirmation before the dialog is even
                ' shown.
                Protokoll.WriteErrorEntry(bgwp.Meldung & " - automatische Bestätigung: Abbruch")
                FrmMessageboxTimer.ShowDialog()
                BGWMessagebox_Is_Visible = False
            ' Reports of this kind, and any Art not listed, change nothing.
            Case BGWProgressArt.HINWEISFORMULAR
        End Select
    End Sub

    Private Sub BGWUP_IndivPreise_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWUP_IndivPreise.RunWorkerCompleted
        ' Set whatever the outcome, before the checks below.
        lblSyncStatusUpload.Text = "Kundenspezifische Preise bearbeitet."
        ' Error is checked first because reading Result after a failed DoWork throws.
        If Not e.Error Is Nothing Then
            ' 1. Nothing = keine Exception?
            ' 2. Nach Ausgabe der Fehlermeldung ist Abschluss der Aktion im Prinzip immer ein Abbruch #kein Absturz
            Meldung = "Ein Fehler ist bei UP_IndivPreise aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            ' The grid gets only the short text. The exception details are appended afterwards,
            ' only for the log and the message box.
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
            Meldung += vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbNewLine
            End If

            Protokoll.WriteErrorEntry("BGWUP_IndivPreise_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            BGWUP_IndivPreise_Status = BGW_Status.ABBRUCH
        ElseIf e.Cancelled Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Abbruch", Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWUP_IndivPreise_Status = BGW_Status.ABBRUCH
        Else
            'FERTIG
            If CType(e.Result, Integer) = 100 Then
                Protokoll.WriteEntryProcedure("FERTIG", 999)
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Alle kundenspezifischen Preise abgeglichen.", Meldungsfarbe.grün)
                BGWUP_IndivPreise_Status = BGW_Status.FERTIG
            Else
                Meldung = "Ein Fehler ist bei UP_IndivPreise aufgetreten. Bitte prüfen Sie das Protokoll."
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
                BGWUP_IndivPreise_Status = BGW_Status.ABBRUCH
            End If
        End If
    End Sub
End Class
