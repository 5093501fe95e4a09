' Event handlers for a background worker that adjusts stock and sales data. The progress handler
' turns each BGWProgress report into label text and a progress bar position, or into a row in the
' article status grid plus a protocol entry. The completion handler records the outcome in the
' article status grid and the protocol. It then sets BGWUP_LagerundUmsatz_Status to FERTIG or
' ABBRUCH, using the shared Meldung field to build error text.
Imports System.ComponentModel
Imports ObveZo.mdlAllgemein
Imports ObveZo.mdlGlobal

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    Private Sub BGWUP_LagerUndUmsatz_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWUP_LagerUndUmsatz.ProgressChanged
        ' UserState has to be a BGWProgress. A report of any other type fails in CType, and a
        ' report with no user state fails when Art is read.
        Dim BGWProgress As BGWProgress = CType(e.UserState, BGWProgress)
        Select Case BGWProgress.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                If lblSyncStatusUpload.Visible = False Then
                    lblSyncStatusUpload.Visible = True
                    ' Repaints the form at once, so the label shows before further reports arrive.
                    Me.Refresh()
                End If
                If BGWProgress.Rekordanzahl > 0 Then
                    ' A ProgressBar rejects a Value above its Maximum. For example, Counter 105
                    ' with Rekordanzahl 100 is displayed as 100/100.
                    If BGWProgress.Counter > BGWProgress.Rekordanzahl Then BGWProgress.Counter = BGWProgress.Rekordanzahl
                    If BGWProgress.Labeltext <> "" Then
                        lblSyncStatusUpload.Text = BGWProgress.Labeltext & " " & BGWProgress.Counter & "/" & BGWProgress.Rekordanzahl
                    Else
                        lblSyncStatusUpload.Text = BGWProgress.Counter & "/" & BGWProgress.Rekordanzahl
                    End If
                    ' Maximum is set before Value, so the new Value is checked against the updated
                    ' limit.
                    PBarUpload.Maximum = CInt(BGWProgress.Rekordanzahl)
                    PBarUpload.Value = CInt(BGWProgress.Counter)
                Else
                    ' With no record count (zero or less), only the label text is shown and the
                    ' bar is filled as 1 of 1.
                    lblSyncStatusUpload.Text = BGWProgress.Labeltext
                    PBarUpload.Maximum = 1
                    PBarUpload.Value = 1
                End If
            Case BGWProgressArt.DGVSTATUSMELDUNG
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, BGWProgress.DGVStatusmeldung, Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(BGWProgress.DGVStatusmeldung, 999)
            Case BGWProgressArt.FEHLER
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, BGWProgress.Meldung, Meldungsfarbe.rot)
                Protokoll.WriteErrorEntry("BGWUP_LagerUndUmsatz:" & BGWProgress.Meldung)
            Case BGWProgressArt.MESSAGEBOX
            Case BGWProgressArt.HINWEISFORMULAR
        End Select
    End Sub

    Private Sub BGWUP_LagerUndUmsatz_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWUP_LagerUndUmsatz.RunWorkerCompleted
        lblSyncStatusUpload.Text = "Lager und Umsatz bearbeitet."
        ' Error is checked first and Cancelled second because reading e.Result throws in either
        ' case.
        If Not e.Error Is Nothing Then
            Meldung = "Ein Fehler ist bei UP_Lager_und_Umsatz aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            ' The grid gets only the short text. The protocol and message box also get the
            ' exception's message, stack trace, source and inner exception.
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
            Meldung &= vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine
            If Not IsNothing(e.Error.InnerException) Then Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbNewLine
            Protokoll.WriteErrorEntry("BGWUP_LagerUndUmsatz: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)
            ' Errors and cancellation both end as ABBRUCH, so this status alone cannot tell them
            ' apart.
            BGWUP_LagerundUmsatz_Status = BGW_Status.ABBRUCH
        ElseIf e.Cancelled = True Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Abbruch", Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWUP_LagerundUmsatz_Status = BGW_Status.ABBRUCH
        Else
            ' Only a result of exactly 100 counts as success. A missing result converts to 0, and
            ' it takes the error branch like any other value.
            If CInt(e.Result) = 100 Then
                Protokoll.WriteEntryProcedure("FERTIG", 999)
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Alle Lager und Umsätze angepasst.", Meldungsfarbe.grün)
                BGWUP_LagerundUmsatz_Status = BGW_Status.FERTIG
            Else
                Meldung = "Ein Fehler ist bei UP_Lager_und_Umsatz aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)
                BGWUP_LagerundUmsatz_Status = BGW_Status.ABBRUCH
            End If
        End If
    End Sub
End Class
