''' <summary>
''' Shows the change log text that the given address returns.
''' </summary>
Public Class FrmChangelog

    Private ChangelogURL As String

    Public Sub New(ByVal URL As String)
        InitializeComponent()
        ChangelogURL = URL
    End Sub

    ''' <summary>
    ''' Reads a text from the vendor's web site, with a short timeout so that a missing connection
    ''' does not block the program.
    ''' </summary>
    Friend Shared Function TextLaden(ByVal URL As String) As String
        Dim Anfrage As Net.HttpWebRequest = CType(Net.WebRequest.Create(URL), Net.HttpWebRequest)
        Anfrage.Timeout = 10000
        Using Antwort As Net.WebResponse = Anfrage.GetResponse(), Leser As New IO.StreamReader(Antwort.GetResponseStream())
            Return Leser.ReadToEnd()
        End Using
    End Function

    Private Sub FrmChangelog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor.Current = Cursors.WaitCursor
        Try
            txtChangelog.Text = TextLaden(ChangelogURL).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
        Catch ex As Exception
            txtChangelog.Text = "Die Neuerungen können nicht geladen werden:" & vbCrLf & ChangelogURL & vbCrLf & ex.Message
            Protokoll.WriteEntry("Changelog: " & ex.Message, 999)
        End Try
        txtChangelog.SelectionLength = 0
        Cursor.Current = Cursors.Default
    End Sub
End Class
