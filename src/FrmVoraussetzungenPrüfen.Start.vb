' Runs the prerequisite check on a background worker, shows its findings in a grid with a progress
' bar and an image-list status light, and then stores whether the check passed. The click handler
' starts the worker and pumps messages until the shared status field leaves LAEUFT or the abort
' counter rises above 3. Meanwhile, ProgressChanged fills the grid and sets the unlock label. The
' handler reads that label afterwards to decide which program parameters to write.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO.Compression
Imports System.Threading.Thread
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient
Imports PureComponents.EntrySet
Imports PureComponents.EntrySet.Controls
Imports PureComponents.ActionSet
Imports PureComponents.ActionSet.Controls
Imports System.Net.Mail
Imports combit.ListLabel19

Partial Public Class FrmVoraussetzungenPrüfen
    Inherits System.Windows.Forms.Form

#Region "Precheck Button manuell starten"

    Private Sub Cmdprüfen_Click(sender As Object, e As EventArgs) Handles cmdprüfen.Click

        Cursor.Current = Cursors.WaitCursor

        lblFreischaltung.Text = ""
        lblFreischaltung.Visible = True
        lblPrecheck.Text = "Prüfung läuft..."
        lblPrecheck.Visible = True
        lblPrecheck.ForeColor = Color.Black
        PBAmpel.Image = ILAmpel.Images(1)
        PBAmpel.Visible = True
        cmdprüfen.Enabled = False
        CmdExit.Enabled = False
        Me.Refresh()

        PBarFortschritt.Minimum = 0
        PBarFortschritt.Value = 0
        PBarFortschritt.Visible = True

        DGVBPCheck.Rows.Clear()
        DGVBPCheck.Refresh()

        ' RunWorkerAsync throws if the worker is still busy from an earlier run, so a fresh
        ' instance replaces it. Because the field is bound with Handles, assigning the new
        ' instance rewires the ProgressChanged handler to it.
        If BGWPrecheck.IsBusy Then
            Try
                BGWPrecheck.Dispose()
            Catch ex As Exception

            End Try

            BGWPrecheck = New System.ComponentModel.BackgroundWorker
            BGWPrecheck.WorkerReportsProgress = True
            BGWPrecheck.WorkerSupportsCancellation = True
        End If

        BGWPrecheck_Status = BGW_Status.LAEUFT
        Abbruch_Angefordert_Counter = 0
        BGWPrecheck.RunWorkerAsync()

        ' DoEvents lets ProgressChanged run on the UI thread while this handler waits. Without it,
        ' the grid and labels would not update until the loop ended.
        While BGWPrecheck_Status = BGW_Status.LAEUFT
            Application.DoEvents()
            If Abbruch_Angefordert_Counter > 3 Then
                Exit While
            End If
        End While

        Abbruch_Angefordert_Counter = 0
        CmdExit.Enabled = True
        cmdprüfen.Enabled = True
        PBarFortschritt.Visible = False
        Cursor.Current = Cursors.Default

        ' A status still at LAEUFT here means the loop was left through the counter, so it is
        ' handled the same as an abort. PrecheckOK is cleared and the sync date is reset.
        If BGWPrecheck_Status = BGW_Status.ABBRUCH OrElse BGWPrecheck_Status = BGW_Status.LAEUFT Then
            lblPrecheck.Text = "ABBRUCH"
            lblFreischaltung.Text = "ABBRUCH"
            PBAmpel.Image = ILAmpel.Images(2)
            FBSetProgrammParameter("PrecheckOK", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
            FBSetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, CDate("01.01.1900"), "APPPARAMETER", Nothing)
            cmdSetPrecheckOK.Visible = True
        Else
            lblPrecheck.Text = "Prüfung beendet..."
            ' An empty label means no DGVSTATUSMELDUNG report ever arrived, so the check counts as
            ' failed. "Warnungen!" and "alles in Ordnung" both take the unlock path.
            If lblFreischaltung.Text = "KEINE FREISCHALTUNG" OrElse lblFreischaltung.Text = "" Then
                FBSetProgrammParameter("PrecheckOK", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
                FBSetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, CDate("01.01.1900"), "APPPARAMETER", Nothing)
                cmdSetPrecheckOK.Visible = True
            Else
                FBSetProgrammParameter("PrecheckOK", FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
                cmdprüfen.Enabled = False
            End If
        End If
    End Sub

#End Region

#Region "BGW Worker DoWork "

    Private Sub BGWPrecheck_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWPrecheck.ProgressChanged

        Dim Progress As New BGWPrecheckProgressStruct

        ' UserState is taken as the progress structure, so every report sent by the worker must
        ' carry one.
        Progress = e.UserState

        Select Case Progress.Art

            Case BGWProgressArt.DGVSTATUSMELDUNG

                If Not Progress.DGVStatusmeldung.Length = 0 Then

                    If PBarFortschritt.Visible = False Then
                        PBarFortschritt.Visible = True
                    End If

                    Try
                        ' Grad selects the row icon from the image list. A failed add is ignored,
                        ' and the label logic below still runs.
                        DGVBPCheck.Rows.Add(ILBPCheck.Images(Progress.Grad), Progress.Tabelle, Progress.DGVStatusmeldung)
                    Catch ex As Exception

                    End Try

                    ' Keeps the maximum ahead of the value. For example, with Maximum 100 and
                    ' Value 99, the maximum becomes 101. If the reported percentage is out of
                    ' range, the caught exception leaves the bar unchanged.
                    If PBarFortschritt.Maximum = PBarFortschritt.Value + 1 Then
                        PBarFortschritt.Maximum += 1
                    End If
                    Try
                        PBarFortschritt.Value = e.ProgressPercentage
                    Catch ex As Exception

                    End Try

                    DGVBPCheck.Refresh()
                End If

                If Progress.KeineFreischaltung = True Then
                    lblFreischaltung.Text = "KEINE FREISCHALTUNG"
                    PBAmpel.Image = ILAmpel.Images(2)
                End If

                If Progress.FehlerFelder = True Then
                    If Not lblFreischaltung.Text = "KEINE FREISCHALTUNG" Then
                        lblFreischaltung.Text = "Warnungen!"
                        PBAmpel.Image = ILAmpel.Images(1)
                    End If
                End If

                ' "KEINE FREISCHALTUNG" sticks once set, and "Warnungen!" can only be replaced by
                ' it. Any other report resets the label to OK with image 0.
                If Not lblFreischaltung.Text = "KEINE FREISCHALTUNG" And Not lblFreischaltung.Text = "Warnungen!" Then
                    lblFreischaltung.Text = "alles in Ordnung"
                    PBAmpel.Image = ILAmpel.Images(0)
                End If
        End Select
    End Sub

#End Region

End Class
