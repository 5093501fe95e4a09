''' <summary>
''' Shows the possible shop values for a field: the callers fill MySQLDataset's table "Relationen"
''' and then show and place this window.
''' </summary>
Public Class FrmRelationen

    Private Sub FrmRelationen_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Try
            DGVRelationen.DataSource = Nothing
            DGVRelationen.DataSource = MySQLDataset.Tables("Relationen")
        Catch ex As Exception
            Protokoll.WriteErrorEntry("FrmRelationen: " & ex.Message)
        End Try
    End Sub
End Class
