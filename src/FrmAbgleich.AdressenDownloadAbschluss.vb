' Finishes the background address download: it updates the status label, then sorts the outcome
' into exception, cancellation, success (result 100) or any other result. Each path adds a colored
' row to the order status table and sets BGWDown_Adresse_Status to FERTIG or ABBRUCH. The two
' error paths also show a message box.
Imports PureComponents.EntrySet

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

#Region "Globale Variablen"

#End Region

#Region "Load-Event"
#End Region

#Region "Hintergrundprozesse"
#Region "Bestellungen"
    Private Sub BGWDown_Adresse_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWDown_Adresse.RunWorkerCompleted

        ' The label is set before the outcome is checked, so it reads "processed" even after an
        ' error or cancellation.
        lblSyncStatusBestellungen.Text = "Adressen bearbeitet."

        ' Error is checked first and Cancelled second because reading e.Result throws when the
        ' worker failed or was cancelled.
        If e.Error IsNot Nothing Then
            Meldung = "Ein Fehler ist bei Down_Adresse aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            ' The status row gets only the short text. The exception details appended below go
            ' only to the log and the message box.
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)
            Meldung &= vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbNewLine
            End If
            Protokoll.WriteErrorEntry("BGWDown_Adresse_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)
            BGWDown_Adresse_Status = BGW_Status.ABBRUCH
        ElseIf e.Cancelled Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Abbruch", Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWDown_Adresse_Status = BGW_Status.ABBRUCH
        Else
            ' Only exactly 100 counts as success. A result of 50, or Nothing (which CInt turns
            ' into 0), takes the failure branch.
            If CInt(e.Result) = 100 Then
                'Bearbeitung erfolgreich abgeschlossen
                Protokoll.WriteEntryProcedure("FERTIG", 999)
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Alle Adressen abgeglichen.", Meldungsfarbe.grün)
                BGWDown_Adresse_Status = BGW_Status.FERTIG
            Else
                ' This branch has no exception, so nothing is written to the error log.
                Meldung = "Ein Fehler ist bei Down_Adresse aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, Meldung, Meldungsfarbe.rot)
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)
                BGWDown_Adresse_Status = BGW_Status.ABBRUCH
            End If
        End If

    End Sub
#End Region
#End Region

End Class
