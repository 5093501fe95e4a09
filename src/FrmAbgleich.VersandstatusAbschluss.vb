Imports System.ComponentModel

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the UI thread when the shipping-status background worker finishes. It turns the
    ''' outcome into a status-table row, log entries, an error dialog where needed, and the value of
    ''' BGWDown_Versandstatus_Status. That value becomes FERTIG only on success and ABBRUCH on an
    ''' error, a cancellation or any other result.
    ''' </summary>
    Private Sub BGWDown_Versandstatus_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWDown_Versandstatus.RunWorkerCompleted

        ' The label gets the same text whatever the outcome, before any branch is chosen.
        lblSyncStatusBestellungen.Text = "Versandstatus bearbeitet."

        ' Error must be checked before Result, because reading e.Result throws when the worker
        ' failed or was cancelled.
        If Not IsNothing(e.Error) Then
            Meldung = "Ein Fehler ist bei Down_Versandstatus aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Beispiel GmbH."
            ' The status table gets only the short text; exception details are appended afterwards
            ' for the log and message box.
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)

            Meldung &= vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine

            ' The inner exception is added only when present; its ToString carries its own message
            ' and stack trace.
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbNewLine
            End If

            Protokoll.WriteErrorEntry("BGWDown_Versandstatus_RunWorkerCompleted: " & Meldung)
            ' The dialog is modal, so the status variable below is set only after the user closes
            ' it.
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)

            BGWDown_Versandstatus_Status = BGW_Status.ABBRUCH
        ElseIf e.Cancelled Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Abbruch", Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWDown_Versandstatus_Status = BGW_Status.ABBRUCH
        ElseIf CInt(e.Result) = 100 Then
            Protokoll.WriteEntryProcedure("FERTIG", 999)
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Versandstatus wurde abgeglichen.", Meldungsfarbe.grün)
            BGWDown_Versandstatus_Status = BGW_Status.FERTIG
        Else
            ' No exception exists here, so the message has no details and no error entry is
            ' written to Protokoll.
            Meldung = "Ein Fehler ist bei Down_Versandstatus aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Beispiel GmbH."
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)
            BGWDown_Versandstatus_Status = BGW_Status.ABBRUCH
        End If

    End Sub

End Class
