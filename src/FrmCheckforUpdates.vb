''' <summary>
''' Asks the vendor's version address (Updatecheck) for the newest full version. With
''' Updatecheck.Silent it shows nothing and returns Yes when a newer version exists, else No;
''' otherwise it shows the result.
''' </summary>
Public Class FrmCheckforUpdates

    Private Sub FrmCheckforUpdates_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ' The silent pass stays off screen; the caller may show the same instance again.
        If Updatecheck.Silent Then Location = New Point(-10000, -10000) Else CenterToScreen()
        lblStatus.Text = "Es wird nach einer neuen Version gesucht..."
        cmdChangelog.Visible = False
        BeginInvoke(New MethodInvoker(AddressOf Pruefen))
    End Sub

    Private Sub Pruefen()
        Dim NeueVersion As Integer = 0
        Dim Fehler As String = ""
        Try
            If Updatecheck.CheckforFull Then NeueVersion = CInt(Val(FrmChangelog.TextLaden(Updatecheck.URL_PHP_FULL).Trim))
        Catch ex As Exception
            Fehler = ex.Message
        End Try
        Protokoll.WriteEntry("Updateprüfung: installiert " & Updatecheck.CurrentFullVersion & ", verfügbar " & NeueVersion & " " & Fehler, 999)
        If Updatecheck.Silent Then
            DialogResult = If(NeueVersion > Updatecheck.CurrentFullVersion, DialogResult.Yes, DialogResult.No)
        ElseIf Fehler <> "" Then
            lblStatus.Text = "Die Prüfung auf eine neue Version ist nicht möglich:" & vbNewLine & Fehler
        ElseIf NeueVersion > Updatecheck.CurrentFullVersion Then
            lblStatus.Text = "Eine neue Version ist verfügbar: " & NeueVersion & " (installiert: " & Updatecheck.CurrentFullVersion & ")." & vbNewLine & "Bitte wenden Sie sich für das Update an Allerex."
            cmdChangelog.Visible = True
        Else
            lblStatus.Text = "Sie verwenden die aktuelle Version (" & Updatecheck.CurrentFullVersion & ")."
        End If
    End Sub

    Private Sub CmdChangelog_Click(sender As Object, e As EventArgs) Handles cmdChangelog.Click
        Using Changelog As New FrmChangelog(Updatecheck.ChangeURLPath)
            Changelog.ShowDialog()
        End Using
    End Sub
End Class
