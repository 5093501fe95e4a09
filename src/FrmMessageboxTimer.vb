''' <summary>
''' Message box with one button that closes itself after MessageboxCloseTime seconds with that
''' button's result. 0 seconds keeps it open until the button is clicked. The default instance is
''' reused, so every showing takes the values that were set last.
''' </summary>
Public Class FrmMessageboxTimer

    Public Enum ButtonEnum
        OKButton
        CancelButton
    End Enum

    Public Enum BildEnum
        Ausrufezeichen
        Abbruch
    End Enum

    Public MessageboxCloseTime As Integer = 0
    Public Messageboxmeldung As String = ""
    Public MessageboxTitel As String = ""
    Public Btn As ButtonEnum = ButtonEnum.OKButton
    Public Bild As BildEnum = BildEnum.Ausrufezeichen

    Private Restzeit As Integer
    Private Buttontext As String

    ''' <summary>
    ''' Runs on every showing (Load runs only once per instance).
    ''' </summary>
    Private Sub FrmMessageboxTimer_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            TimerSchliessen.Stop()
            Exit Sub
        End If
        Text = MessageboxTitel
        txtMeldung.Text = Messageboxmeldung
        txtMeldung.SelectionLength = 0
        If Bild = BildEnum.Abbruch Then PicBild.Image = SystemIcons.Error.ToBitmap Else PicBild.Image = SystemIcons.Exclamation.ToBitmap
        If Btn = ButtonEnum.CancelButton Then
            Buttontext = "Abbrechen"
            cmdButton.DialogResult = DialogResult.Cancel
        Else
            Buttontext = "OK"
            cmdButton.DialogResult = DialogResult.OK
        End If
        AcceptButton = cmdButton
        CancelButton = cmdButton
        Restzeit = MessageboxCloseTime
        ButtonBeschriften()
        If Restzeit > 0 Then TimerSchliessen.Start()
        cmdButton.Focus()
    End Sub

    Private Sub ButtonBeschriften()
        If Restzeit > 0 Then cmdButton.Text = Buttontext & " (" & Restzeit.ToString & ")" Else cmdButton.Text = Buttontext
    End Sub

    Private Sub TimerSchliessen_Tick(sender As Object, e As EventArgs) Handles TimerSchliessen.Tick
        Restzeit -= 1
        ButtonBeschriften()
        If Restzeit <= 0 Then
            TimerSchliessen.Stop()
            Protokoll.WriteEntry("Meldung automatisch geschlossen: " & MessageboxTitel, 999)
            DialogResult = cmdButton.DialogResult
        End If
    End Sub
End Class
