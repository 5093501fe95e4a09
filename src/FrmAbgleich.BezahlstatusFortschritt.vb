' Shows the progress and outcome of a background worker that matches the payment status of orders,
' using a label, a progress bar and a status grid. Each progress report carries a kind that
' selects one of three paths: a counter display, a neutral grid and log message, or a red error
' entry. The completion handler sets the shared status in mdlGlobal, which is FERTIG only when the
' worker returns 100 and ABBRUCH in every other case. BackgroundWorker raises both events on the
' UI thread, so controls are updated directly.
Option Explicit On
Imports System.ComponentModel
Imports ObveZo.mdlAllgemein

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

#Region "Bezahlstatus abgleichen - beendet"
    Private Sub BGWDown_Bezahlstatus_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWDown_Bezahlstatus.ProgressChanged
        ' UserState is assigned without a cast, so every ReportProgress call of the worker must
        ' pass a BGWProgress object.
        Dim Progress As BGWProgress = e.UserState
        Select Case Progress.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                ' The label is shown on the first progress report, and Refresh repaints it at once
                ' instead of waiting for the next paint cycle.
                If lblSyncStatusBestellungen.Visible = False Then
                    lblSyncStatusBestellungen.Visible = True
                    Me.Refresh()
                End If
                If Progress.Rekordanzahl > 0 Then
                    ' The counter is clamped so that Value never exceeds Maximum, which would
                    ' throw; for example, 12 of 10 is shown as "10/10".
                    If Progress.Counter > Progress.Rekordanzahl Then Progress.Counter = Progress.Rekordanzahl
                    If Not Progress.Labeltext = "" Then
                        lblSyncStatusBestellungen.Text = Progress.Labeltext & " " & Progress.Counter & "/" & Progress.Rekordanzahl
                    Else
                        lblSyncStatusBestellungen.Text = Progress.Counter & "/" & Progress.Rekordanzahl
                    End If
                    Me.PBarBestellungen.Maximum = Progress.Rekordanzahl
                    Me.PBarBestellungen.Value = Progress.Counter
                Else
                    ' A record count of zero or less shows only the label text and fills the bar
                    ' as 1 of 1, which keeps Maximum from being set to 0.
                    lblSyncStatusBestellungen.Text = Progress.Labeltext
                    Me.PBarBestellungen.Maximum = 1
                    Me.PBarBestellungen.Value = 1
                End If
            Case BGWProgressArt.DGVSTATUSMELDUNG
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Progress.DGVStatusmeldung, Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(Progress.DGVStatusmeldung, 999)
            Case BGWProgressArt.FEHLER
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Progress.Meldung, Meldungsfarbe.rot)
                Protokoll.WriteErrorEntry("BGWDown_Bezahlstatus:" & Progress.Meldung)
        End Select
    End Sub

    Private Sub BGWDown_Bezahlstatus_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWDown_Bezahlstatus.RunWorkerCompleted
        lblSyncStatusBestellungen.Text = "Bezahlstatus bearbeitet."
        ' Error is checked first and Cancelled second, because reading e.Result in either case
        ' throws an InvalidOperationException.
        If Not e.Error Is Nothing Then
            Meldung = "Ein Fehler ist bei Down_Bezahlstatus aufgetreten. " &
                   "Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            ' Only the short message goes to the grid, while the log and the message box also get
            ' the exception details added below.
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)
            Meldung &= vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString() & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString() & vbNewLine
            End If
            Protokoll.WriteErrorEntry("BGWDown_Bezahlstatus_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK,
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1,
                            CType(0, MessageBoxOptions), False)
            mdlGlobal.BGWDown_Bezahlstatus_Status = BGW_Status.ABBRUCH
        ElseIf e.Cancelled Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Abbruch", Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            mdlGlobal.BGWDown_Bezahlstatus_Status = BGW_Status.ABBRUCH
        ElseIf CInt(e.Result) = 100 Then
            Protokoll.WriteEntryProcedure("FERTIG", 999)
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Bezahlstatus wurde abgeglichen.", Meldungsfarbe.grün)
            mdlGlobal.BGWDown_Bezahlstatus_Status = BGW_Status.FERTIG
        Else
            Meldung = "Ein Fehler ist bei Down_Bezahlstatus aufgetreten. " &
                   "Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK,
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1,
                            CType(0, MessageBoxOptions), False)
            mdlGlobal.BGWDown_Bezahlstatus_Status = BGW_Status.ABBRUCH
        End If
    End Sub

#End Region

End Class
