''' <summary>
''' Asks for a password and compares it with lblKennwortVorgabe, which the caller fills. Returns OK
''' for the right password, No for a wrong one and Cancel for Abbrechen.
''' </summary>
Public Class FrmPasswordInputBox

    Private Sub FrmPasswordInputBox_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The default instance is not always disposed after use, so the last entry is cleared.
        If Visible Then
            txtKennwort.Text = ""
            txtKennwort.Focus()
        End If
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If txtKennwort.Text = lblKennwortVorgabe.Text Then
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.No
        End If
    End Sub
End Class
