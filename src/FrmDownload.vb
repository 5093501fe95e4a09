Imports System.IO
Imports System.Net

''' <summary>
''' Downloads a file with a progress bar and starts it when done; used for the remote support
''' tool of the main menu.
''' </summary>
Public Class FrmDownload

    Private Const FernwartungURL As String = "http://www.vendor.example/Dateien/Fernwartung/Fernwartung.exe"
    ''' <summary>
    ''' WithEvents binds the progress and completed handlers to whichever WebClient is currently
    ''' assigned here.
    ''' </summary>
    Private WithEvents Client As WebClient
    Private Zieldatei As String

    Public Sub Fernwartung_starten()
        ' The tool is saved under a fixed name in the user's temp folder, so each run overwrites
        ' the previous download.
        Download_starten(FernwartungURL, Path.Combine(Path.GetTempPath(), "Fernwartung.exe"))
    End Sub

    Private Sub Download_starten(ByVal URL As String, ByVal Datei As String)
        ' While a download is still running, a second request only brings the window forward and
        ' starts nothing new.
        If Not IsNothing(Client) AndAlso Client.IsBusy Then
            BringToFront()
            Exit Sub
        End If
        Zieldatei = Datei
        lblStatus.Text = "Download von: " & URL
        PBarDownload.Value = 0
        Show()
        Client = New WebClient()
        Client.DownloadFileAsync(New Uri(URL), Zieldatei)
    End Sub

    Private Sub Client_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles Client.DownloadProgressChanged
        ' ProgressBar.Value throws for values outside its Minimum..Maximum range, so the
        ' percentage is clamped first.
        PBarDownload.Value = Math.Min(Math.Max(e.ProgressPercentage, 0), 100)
    End Sub

    Private Sub Client_DownloadFileCompleted(sender As Object, e As ComponentModel.AsyncCompletedEventArgs) Handles Client.DownloadFileCompleted
        Client.Dispose()
        ' A cancel closes silently. An error keeps the window open with the message and relabels
        ' the cancel button as a close button.
        If e.Cancelled Then
            Close()
        ElseIf e.Error IsNot Nothing Then
            Meldung = "Der Download ist fehlgeschlagen: " & e.Error.Message
            Protokoll.WriteErrorEntry("FrmDownload: " & Meldung)
            lblStatus.Text = Meldung
            cmdAbbruch.Text = "&Schließen"
        Else
            Try
                ' The downloaded file is started through the shell. If that fails, the window
                ' stays open and shows the path and the error.
                Process.Start(Zieldatei)
                Close()
            Catch ex As Exception
                lblStatus.Text = "Die Datei kann nicht gestartet werden: " & Zieldatei & vbNewLine & ex.Message
                cmdAbbruch.Text = "&Schließen"
            End Try
        End If
    End Sub

    Private Sub CmdAbbruch_Click(sender As Object, e As EventArgs) Handles cmdAbbruch.Click
        ' One button serves both roles: while busy it only requests cancellation, and the
        ' completed handler then closes the window because Cancelled is set.
        If Not IsNothing(Client) AndAlso Client.IsBusy Then Client.CancelAsync() Else Close()
    End Sub
End Class
