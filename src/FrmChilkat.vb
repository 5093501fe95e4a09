''' <summary>
''' Small window with the state of the FTP connection (setting FTPSHOWSTATUS); the FTP queue
''' hides and closes it when its upload ends.
''' </summary>
Public Class FrmChilkat

    Private Sub TimerStatus_Tick(sender As Object, e As EventArgs) Handles TimerStatus.Tick
        Try
            If IsNothing(ChilkatFTP) Then
                lblStatus.Text = "Keine FTP Verbindung."
            Else
                lblStatus.Text = "FTP Server: " & ChilkatFTP.Hostname & vbNewLine & If(ChilkatFTP.IsConnected, "verbunden", "nicht verbunden")
            End If
        Catch ex As Exception
            lblStatus.Text = ex.Message
        End Try
    End Sub
End Class
