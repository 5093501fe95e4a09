' Handles the progress reports and the completion of the background worker BGWDown_Order on the
' form's UI thread. Each report carries a BGWProgress object, and its Art value decides what
' happens: the orders label and progress bar are updated, a line goes into the status grid and the
' log, or a timed modal message box is shown. On completion, the error, cancellation and Result
' values set BGWDown_Order_Status to FERTIG or ABBRUCH. Only a Result of exactly 100 counts as
' success.
Imports System.ComponentModel

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    Private Sub BGWDown_Order_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWDown_Order.ProgressChanged

        ' Every report must pass a BGWProgress as its user state. Any other object makes this cast
        ' throw.
        Dim progress As BGWProgress = CType(e.UserState, BGWProgress)

        Select Case progress.Art

            Case BGWProgressArt.FORTSCHRITTSANZEIGE

                If lblSyncStatusBestellungen.Visible = False Then
                    lblSyncStatusBestellungen.Visible = True
                    ' Repaints the form at once so the label is visible before the first count is
                    ' drawn.
                    Me.Refresh()
                End If


                If progress.Rekordanzahl > 0 Then
                    ' Clamps the counter so the bar's Value never exceeds its Maximum, which
                    ' ProgressBar rejects. For example, Counter 12 with Rekordanzahl 10 shows
                    ' "10/10" and a full bar.
                    If progress.Counter > progress.Rekordanzahl Then progress.Counter = progress.Rekordanzahl
                    If progress.Labeltext <> "" Then
                        lblSyncStatusBestellungen.Text = progress.Labeltext & " " & CStr(progress.Counter) & "/" & CStr(progress.Rekordanzahl)
                    Else
                        lblSyncStatusBestellungen.Text = CStr(progress.Counter) & "/" & CStr(progress.Rekordanzahl)
                    End If
                    PBarBestellungen.Maximum = CInt(progress.Rekordanzahl)
                    PBarBestellungen.Value = CInt(progress.Counter)
                Else
                    ' With a count of zero or less, only the text is shown and the bar is drawn
                    ' full as 1 of 1.
                    lblSyncStatusBestellungen.Text = progress.Labeltext
                    PBarBestellungen.Maximum = 1
                    PBarBestellungen.Value = 1
                End If

            ' Both kinds use DGVStatusmeldung, not Meldung, and are logged as neutral entries.
            Case BGWProgressArt.MELDUNG, BGWProgressArt.DGVSTATUSMELDUNG

                'DGVStatusmeldungstext in Tabelle eintragen
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG,
                                            progress.DGVStatusmeldung, Meldungsfarbe.neutral)

                'Protokoll
                Protokoll.WriteEntryProcedure(progress.DGVStatusmeldung, 999)

            Case BGWProgressArt.FEHLER


                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG,
                                            progress.Meldung, Meldungsfarbe.rot)

                Protokoll.WriteErrorEntry("BGWDown_Order:" & progress.Meldung)

            Case BGWProgressArt.MESSAGEBOX

                ' The flag stays True while the modal dialog is open and is reset only after
                ' ShowDialog returns.
                BGWMessagebox_Is_Visible = True

                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG,
                        progress.Meldung, Meldungsfarbe.rot)


                If IsIde() Then
                    ' Inside the IDE, the dialog gets a close time of 1 instead of the configured
                    ' AutoCloseMessageBoxTime.
                    FrmMessageboxTimer.MessageboxCloseTime = 1
                Else
                    FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime
                End If
                FrmMessageboxTimer.Messageboxmeldung = progress.Meldung
                FrmMessageboxTimer.MessageboxTitel = "FEHLER"
                FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch
                'Protokoll
                Protokoll.WriteErrorEntry(progress.Meldung)


                FrmMessageboxTimer.ShowDialog()

                BGWMessagebox_Is_Visible = False

            ' Reports of this kind are accepted and have no effect.
            Case BGWProgressArt.HINWEISFORMULAR

        End Select


    End Sub

    Private Sub BGWDown_Order_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWDown_Order.RunWorkerCompleted

        ' Set for every outcome before the specific status is decided below.
        lblSyncStatusBestellungen.Text = "Bestellungen bearbeitet."

        If e.Error IsNot Nothing Then

            ' Only this short text goes into the grid. The exception details are appended
            ' afterwards for the log and the message box only.
            Meldung = "Ein Fehler ist bei Down_Order aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."

            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG,
                        Meldung, Meldungsfarbe.rot)

            Meldung &= vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine

            ' The inner exception is added only when one exists.
            If Not IsNothing(e.Error.InnerException) Then Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbNewLine

            Protokoll.WriteErrorEntry("BGWDown_Order_RunWorkerCompleted: " & Meldung)

            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)

            BGWDown_Order_Status = BGW_Status.ABBRUCH

        ElseIf e.Cancelled = True Then

            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG,
                                        "Abbruch", Meldungsfarbe.hellrot)

            Protokoll.WriteEntryProcedure("ABBRUCH", 999)

            BGWDown_Order_Status = BGW_Status.ABBRUCH

        Else

            ' The worker signals success by returning 100. Any other value, including Nothing
            ' (which CInt turns into 0), takes the error path with the generic text and no log
            ' entry.
            If CInt(e.Result) = 100 Then

                Protokoll.WriteEntryProcedure("FERTIG", 999)

                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG,
                                        "Alle Bestellungen abgeglichen.", Meldungsfarbe.grün)

                BGWDown_Order_Status = BGW_Status.FERTIG

            Else

                Meldung = "Ein Fehler ist bei Down_Order aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."

                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG,
                                        Meldung, Meldungsfarbe.rot)

                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)

                BGWDown_Order_Status = BGW_Status.ABBRUCH

            End If

        End If

    End Sub

End Class
