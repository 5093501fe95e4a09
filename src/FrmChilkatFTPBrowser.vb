''' <summary>
''' Browses the FTP server's folders with the access data that the FTP settings page puts into
''' the fields, so the shop's root folder can be found. Uses the program's ChilkatFTP connection.
''' </summary>
Public Class FrmChilkatFTPBrowser

    ''' <summary>
    ''' The folder currently listed. It starts at the root and changes only after a listing of the
    ''' new folder has succeeded, so ".." and child navigation always build on the folder actually
    ''' shown.
    ''' </summary>
    Private Pfad As String = "/"

    Private Sub CmdVerbinden_Click(sender As Object, e As EventArgs) Handles cmdVerbinden.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            ' An earlier session is closed before the field values are applied. An error from
            ' Disconnect is swallowed so the new connect still runs.
            ChilkatFTP_Unlock_and_initialize()
            Try
                ChilkatFTP.Disconnect()
            Catch ex As Exception
            End Try
            ChilkatFTP.Hostname = txtFTPHostname.Text
            ChilkatFTP.Username = txtFTPUSERID.Text
            ChilkatFTP.Password = txtFTPPASSWORD.Text
            ' The second argument of IntegerNotDBNull is the fallback value: 21 for the port and
            ' 30000 ms for the idle timeout.
            ChilkatFTP.Port = IntegerNotDBNull(txtFTPPort.Text, 21)
            ChilkatFTP.IdleTimeoutMs = IntegerNotDBNull(TxtFTPTimeOut.Text, 30000)
            ChilkatFTP.Passive = chkFTPPassiv.Checked
            ' Same meaning of the SSL choice as in ChilkatFtp_Verbindung_Aufbauen.
            ChilkatFTP.Ssl = (ComboFTPSSL.Text.ToLower = "implizit")
            ChilkatFTP.AuthTls = (ComboFTPSSL.Text.ToLower = "auth ssl")
            ' On a failed connect the list is emptied, so no folders of an earlier server stay
            ' clickable. The error text goes to the log, not to the window.
            If Not ChilkatFTP.Connect() Then
                lblPfad.Text = "Keine Verbindung zum FTP Server."
                Protokoll.WriteErrorEntry("FTP Browser: " & ChilkatFTP.LastErrorText)
                lstOrdner.Items.Clear()
                Exit Sub
            End If
            OrdnerAnzeigen("/")
        Catch ex As Exception
            lblPfad.Text = "Fehler: " & ex.Message
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A Nothing result changes only the label. Pfad and the list keep the last good folder, so
    ''' navigation goes on from there.
    ''' </summary>
    Private Sub OrdnerAnzeigen(ByVal NeuerPfad As String)
        Dim Liste As List(Of Chilkat_FTPDatei_struktur) = ChilkatFTP_GetDirList(NeuerPfad)
        If IsNothing(Liste) Then
            lblPfad.Text = "Ordner kann nicht gelesen werden: " & NeuerPfad
            Exit Sub
        End If
        Pfad = NeuerPfad
        lblPfad.Text = Pfad
        lstOrdner.Items.Clear()
        ' ".." is offered in every folder except the root, so the user cannot climb above "/".
        If Pfad <> "/" Then lstOrdner.Items.Add("..")
        For Each Eintrag As Chilkat_FTPDatei_struktur In Liste
            ' The "." and ".." entries reported by the server are dropped, so the only ".." in the
            ' list is the one added above.
            If Eintrag.IsDirectory And Eintrag.Filename <> "." And Eintrag.Filename <> ".." Then lstOrdner.Items.Add(Eintrag.Filename)
        Next
    End Sub

    Private Sub LstOrdner_DoubleClick(sender As Object, e As EventArgs) Handles lstOrdner.DoubleClick
        If IsNothing(lstOrdner.SelectedItem) Then Exit Sub
        Dim Name As String = lstOrdner.SelectedItem.ToString
        Try
            If Name = ".." Then
                ' "/shop/web" is trimmed to "/shop/web", cut after its last "/" to "/shop/" and
                ' then trimmed to "/shop". "/shop" is cut to "/", which is one character long, so
                ' the root "/" is used.
                Dim Oben As String = Pfad.TrimEnd("/"c)
                Oben = Oben.Substring(0, Oben.LastIndexOf("/"c) + 1)
                OrdnerAnzeigen(If(Oben.Length > 1, Oben.TrimEnd("/"c), "/"))
            Else
                ' The trailing "/" is trimmed first so the root gives "/Name" rather than
                ' "//Name".
                OrdnerAnzeigen(Pfad.TrimEnd("/"c) & "/" & Name)
            End If
        Catch ex As Exception
            lblPfad.Text = "Fehler: " & ex.Message
        End Try
    End Sub

    Private Sub FrmChilkatFTPBrowser_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing drops the connection this window opened. Errors are ignored so the form
            ' still closes.
            ChilkatFTP.Disconnect()
        Catch ex As Exception
        End Try
    End Sub
End Class
