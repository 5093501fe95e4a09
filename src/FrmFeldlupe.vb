''' <summary>
''' Magnifier for one field: the caller puts the field's text into txtFeld, and after OK reads the
''' edited text back from txtFeld. F2 in a settings field opens it.
''' </summary>
Public Class FrmFeldlupe

    Private Sub TxtFeld_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFeld.KeyDown
        ' Enter makes new lines in the text, so Ctrl+Enter takes it over; Ctrl+A selects all.
        If e.Control And e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            cmdOK.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.A Then
            txtFeld.SelectAll()
        End If
    End Sub
End Class
