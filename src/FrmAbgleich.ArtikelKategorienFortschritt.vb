' Turns reports from the BGWUP_ArtikelKategorien background worker into form updates.
' ProgressChanged runs on the UI thread for each report and, depending on its Art, updates the
' upload label and progress bar, adds a row to the article status grid and writes to the log, or
' shows a timed error dialog. RunWorkerCompleted runs once at the end and sets
' BGWUP_ArtikelKategorien_Status to FERTIG or ABBRUCH. That outcome depends on whether the worker
' threw an exception, was cancelled, or returned a result value.
Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    ''#####################################################################################################################
    ''################## Upload Kategorien #####################################################################
    ''#####################################################################################################################

#Region "UP_ArtikelKategorien"

    Private Sub BGWUP_ArtikelKategorien_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWUP_ArtikelKategorien.ProgressChanged

        ' The worker must pass a BGWProgress as the user state of every ReportProgress call,
        ' because each branch below reads its fields.
        Dim Progressreport As mdlAllgemein.BGWProgress = e.UserState

        Select Case Progressreport.Art

            Case mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
                ' The label is hidden until the first progress report arrives, and Refresh
                ' repaints the form so the label appears at once.
                If lblSyncStatusUpload.Visible = False Then
                    lblSyncStatusUpload.Visible = True
                    Refresh()
                End If
                If Progressreport.Rekordanzahl > 0 Then
                    ' Counter is clamped so that Value never exceeds Maximum, which the
                    ' ProgressBar would reject. For example, Counter 12 of Rekordanzahl 10 is
                    ' shown as "10/10". The clamp also changes the report object itself.
                    If Progressreport.Counter > Progressreport.Rekordanzahl Then Progressreport.Counter = Progressreport.Rekordanzahl
                    If Progressreport.Labeltext <> "" Then
                        lblSyncStatusUpload.Text = Progressreport.Labeltext & " " & Progressreport.Counter & "/" & Progressreport.Rekordanzahl
                    Else
                        lblSyncStatusUpload.Text = Progressreport.Counter & "/" & Progressreport.Rekordanzahl
                    End If
                    ' Maximum is set before Value, so the new value is already within the new
                    ' range.
                    PBarUpload.Maximum = CInt(Progressreport.Rekordanzahl)
                    PBarUpload.Value = CInt(Progressreport.Counter)
                Else
                    ' Without a record count, only the text is shown and the bar is drawn full at
                    ' 1 of 1.
                    lblSyncStatusUpload.Text = Progressreport.Labeltext
                    'Progressbar auf > 0 setzen
                    PBarUpload.Maximum = 1
                    PBarUpload.Value = 1
                End If

            Case mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, Progressreport.DGVStatusmeldung, mdlLL_Felder.Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(Progressreport.DGVStatusmeldung, 999)

            Case mdlAllgemein.BGWProgressArt.FEHLER
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, Progressreport.Meldung, mdlLL_Felder.Meldungsfarbe.rot)
                Protokoll.WriteErrorEntry("BGWUP_ArtikelKategorien:" & Progressreport.Meldung)

            Case mdlAllgemein.BGWProgressArt.MESSAGEBOX
                ' The flag is true only while the modal dialog below is open, and it is reset once
                ' ShowDialog returns.
                BGWMessagebox_Is_Visible = True
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, Progressreport.Meldung, mdlLL_Felder.Meldungsfarbe.rot)
                FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime
                FrmMessageboxTimer.Messageboxmeldung = Progressreport.Meldung
                FrmMessageboxTimer.MessageboxTitel = "FEHLER"
                FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch
                ' The cancel outcome is logged before the dialog opens, so the log entry exists
                ' even while the dialog is still waiting.
                Protokoll.WriteErrorEntry(Progressreport.Meldung & " - automatische Bestätigung: Abbruch")
                FrmMessageboxTimer.ShowDialog()
                BGWMessagebox_Is_Visible = False

            ' Reports of this kind are accepted but cause no change here.
            Case mdlAllgemein.BGWProgressArt.HINWEISFORMULAR

        End Select

    End Sub

    Private Sub BGWUP_ArtikelKategorien_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWUP_ArtikelKategorien.RunWorkerCompleted

        ' First, handle the case where an exception was thrown.
        lblSyncStatusUpload.Text = "Artikelkategorien bearbeitet."
        ' The error is checked first because reading e.Result after a failed run throws.
        ' Cancellation is checked next, and only a clean run reads Result.
        If Not (e.Error Is Nothing) Then
            Meldung = "Ein Fehler ist bei UP_ArtikelKategorien aufgetreten. " &
            "Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, Meldung, mdlLL_Felder.Meldungsfarbe.rot)
            ' The grid gets only the short message, while the log and the message box also get the
            ' exception details appended below.
            Meldung &= vbNewLine
            Meldung &= "Message: " & e.Error.Message & vbNewLine
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbNewLine
            Meldung &= "Source: " & e.Error.Source & vbNewLine
            If Not IsNothing(e.Error.InnerException) Then
                Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbNewLine
            End If
            Protokoll.WriteErrorEntry("BGWUP_ArtikelKategorien_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            BGWUP_ArtikelKategorien_Status = mdlAllgemein.BGW_Status.ABBRUCH
        ElseIf e.Cancelled() Then
            mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, "Abbruch", mdlLL_Felder.Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWUP_ArtikelKategorien_Status = mdlAllgemein.BGW_Status.ABBRUCH
        Else
            'DGVStatusfelder eintragen
            If CInt(e.Result) = 100 Then
                ' A returned 100 is the only success value. Any other result, such as 0 for a
                ' missing result, is treated as failure and sets the status to ABBRUCH.
                Protokoll.WriteEntryProcedure("FERTIG", 999)
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, "Alle Artikelkategorien abgeglichen.", mdlLL_Felder.Meldungsfarbe.grün)
                BGWUP_ArtikelKategorien_Status = mdlAllgemein.BGW_Status.FERTIG
            Else
                ' With no exception available here, this failure shows the short message in the
                ' grid and a message box, but writes no log entry.
                Meldung = "Ein Fehler ist bei UP_Artikelkategorien aufgetreten. " &
                "Bitte prüfen Sie das Protokoll."
                mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, Meldung, mdlLL_Felder.Meldungsfarbe.rot)
                MessageBox.Show(Meldung, "FEHLER", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                BGWUP_ArtikelKategorien_Status = mdlAllgemein.BGW_Status.ABBRUCH
            End If
        End If

    End Sub

#End Region

End Class
