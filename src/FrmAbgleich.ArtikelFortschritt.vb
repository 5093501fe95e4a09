' Handles the events of the article-upload background worker, BGWUP_Artikel, on the form's UI
' thread. The completion handler sorts the outcome into error, cancellation, success (a result of
' 100) or any other result. It reports each outcome in the ARTIKEL row of the status grid and the
' log, and sets BGWUP_Artikel_Status. The progress handler reads a BGWProgress from UserState and
' branches on its Art. Depending on the kind, it updates the upload label and progress bar, writes
' a status-grid and log entry, or shows a timed modal error box.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports combit.ListLabel19
Imports MySql.Data.MySqlClient
Imports System.Web
Imports PureComponents.EntrySet.Controls
Imports System.Data.SqlClient


Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form


#Region "Declarations"

#End Region

    Private Sub BGWUP_Artikel_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGWUP_Artikel.RunWorkerCompleted

        lblSyncStatusUpload.Text = "Artikel bearbeitet."

        ' Error and Cancelled must be checked before e.Result is read, because reading Result on a
        ' failed or cancelled run throws instead of returning a value.
        If Not e.Error Is Nothing Then
            Meldung = "Ein Fehler ist bei UP_Artikel aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Meldung, Meldungsfarbe.rot)
            'Zusätzliche Ausgabe der Fehlermeldung bei dem im System ein Write nicht ausreicht, um die Exception in das Log zu schreiben.
            Meldung = Meldung & vbNewLine
            ' This builds the detailed text that goes to the error log and into the blocking
            ' message box below, while the status grid only gets the short notice.
            Meldung = Meldung & "Message: " & e.Error.Message & vbNewLine
            Meldung = Meldung & "Stacktrace: " & e.Error.StackTrace.ToString & vbNewLine
            Meldung = Meldung & "Source: " & e.Error.Source & vbNewLine
            If Not IsNothing(e.Error.InnerException) Then
                Meldung = Meldung & "InnerException: " & e.Error.InnerException.ToString & vbNewLine
            End If
            Protokoll.WriteErrorEntry("BGWUP_Artikel_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An exception ends up as ABBRUCH, the same as a cancellation, and the handler stops
            ' here.
            BGWUP_Artikel_Status = BGW_Status.ABBRUCH
            Exit Sub
        End If

        If e.Cancelled Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Abbruch", Meldungsfarbe.hellrot)
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWUP_Artikel_Status = BGW_Status.ABBRUCH
            Exit Sub
        End If

        ' A result of 100 is the only success value, and CInt turns a missing result into 0, so
        ' anything else falls through to the failure path.
        If CInt(e.Result) = 100 Then
            Protokoll.WriteEntryProcedure("FERTIG", 999)
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Alle Artikel abgeglichen.", Meldungsfarbe.grün)
            BGWUP_Artikel_Status = BGW_Status.FERTIG
            Exit Sub
        End If

        ' This is reached when the worker completed without an exception or cancellation but
        ' returned something other than 100.
        Meldung = "Ein Fehler ist bei UP_Artikel aufgetreten. Bitte prüfen Sie das Protokoll."
        Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Abbruch bei Artikelupload.", Meldungsfarbe.rot)

        FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime
        FrmMessageboxTimer.Messageboxmeldung = Meldung
        FrmMessageboxTimer.MessageboxTitel = "FEHLER"
        FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
        FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch

        Protokoll.WriteErrorEntry(Meldung & " - automatische Bestätigung: Abbruch")
        ' ShowDialog blocks the UI thread until the timed box closes, so the status is set to
        ' ABBRUCH only after that.
        FrmMessageboxTimer.ShowDialog()
        BGWUP_Artikel_Status = BGW_Status.ABBRUCH
    End Sub

    Private Sub BGWUP_Artikel_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWUP_Artikel.ProgressChanged

        ' Every report must carry a BGWProgress in UserState, because CType fails on any other
        ' type and a missing one leaves Progress as Nothing.
        Dim Progress As BGWProgress = CType(e.UserState, BGWProgress)
        Select Case Progress.Art

            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                If (Not lblSyncStatusUpload.Visible) Then
                    lblSyncStatusUpload.Visible = True
                    ' Refresh forces the form to repaint at once, so the newly shown label appears
                    ' right away.
                    Me.Refresh()
                End If


                If Progress.Rekordanzahl > 0 Then
                    ' The counter is capped so the bar's Value never exceeds its Maximum. For
                    ' example, a counter of 105 with 100 records shows "… 100/100" and a full bar.
                    If Progress.Counter > Progress.Rekordanzahl Then
                        Progress.Counter = Progress.Rekordanzahl
                    End If

                    If Progress.Labeltext <> "" Then
                        lblSyncStatusUpload.Text = Progress.Labeltext & " " & Progress.Counter & "/" & Progress.Rekordanzahl
                    Else
                        lblSyncStatusUpload.Text = Progress.Counter & "/" & Progress.Rekordanzahl
                    End If
                    ' Maximum is set before Value so the value is checked against the current
                    ' record count.
                    PBarUpload.Maximum = CInt(Progress.Rekordanzahl)
                    PBarUpload.Value = CInt(Progress.Counter)
                Else
                    ' With no record count, only the label text is shown and the bar is filled
                    ' completely as 1 of 1.
                    lblSyncStatusUpload.Text = Progress.Labeltext
                    PBarUpload.Maximum = 1
                    PBarUpload.Value = 1
                End If

            Case BGWProgressArt.DGVSTATUSMELDUNG
                ' **************************************************************************
                ' Eintrag in DGVStatus mit Farbe Neutral
                ' **************************************************************************
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Progress.DGVStatusmeldung, Meldungsfarbe.neutral)
                Protokoll.WriteEntryProcedure(Progress.DGVStatusmeldung, 999)

            Case BGWProgressArt.DGVSTATUSWARNMELDUNG
                ' **************************************************************************
                ' Eintrag in DGVStatus mit Farbe Gelb
                ' **************************************************************************
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Progress.DGVStatusmeldung, Meldungsfarbe.gelb)
                Protokoll.WriteEntryProcedure(Progress.DGVStatusmeldung, 999)

            Case BGWProgressArt.FEHLER
                ' **************************************************************************
                ' Eintrag in DGVStatus + Protokoll mit Farbe Rot
                ' **************************************************************************
                If Progress.Meldung <> "" Then
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Progress.Meldung, Meldungsfarbe.rot)
                    Protokoll.WriteErrorEntry("BGWUP_Artikel:" & Progress.Meldung)
                Else
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Progress.DGVStatusmeldung, Meldungsfarbe.rot)
                    Protokoll.WriteErrorEntry("BGWUP_Artikel:" & Progress.DGVStatusmeldung)
                End If


            Case BGWProgressArt.MESSAGEBOX
                ' **************************************************************************
                ' Fehlermeldung + FrmMessageboxTimer mit automatischer und manueller Bestätigung
                ' **************************************************************************
                ' *** Eintrag in DGVStatus mit Farbe Rot
                BGWMessagebox_Is_Visible = True

                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, Progress.Meldung, Meldungsfarbe.rot)

                FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime
                FrmMessageboxTimer.Messageboxmeldung = Progress.Meldung
                FrmMessageboxTimer.MessageboxTitel = "FEHLER"
                FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch

                ' The log entry is written before the dialog opens, so it exists even while the
                ' box is still waiting.
                Protokoll.WriteErrorEntry(Progress.Meldung & " - automatische Bestätigung: Abbruch")
                FrmMessageboxTimer.ShowDialog()
                BGWMessagebox_Is_Visible = False


            ' These two kinds, and any Art not listed here, cause no change on the form.
            Case BGWProgressArt.HINWEISFORMULAR
                ' Nichts unternehmen

            Case BGWProgressArt.DGVSTATUSMELDUNG_GELB
                ' Nichts unternehmen

        End Select

    End Sub

End Class
