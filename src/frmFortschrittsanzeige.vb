''' <summary>
''' Form class for a progress display; its Load handler runs no code.
''' </summary>
Public Class FrmFortschrittsanzeige
    Private Sub FrmFortschrittsanzeige_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
