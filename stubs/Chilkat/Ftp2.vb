' Stand-in for Chilkat's Ftp2 (over System.Net.FtpWebRequest); paths are taken relative to the login folder.
Imports System.Text.RegularExpressions

Public Class Ftp2
    Implements IDisposable
    Public Property Hostname As String = ""
    Public Property Username As String = ""
    Public Property Password As String = ""
    Public Property Port As Integer = 21
    Public Property Passive As Boolean = True
    Public Property Ssl As Boolean
    Public Property AuthTls As Boolean
    Public Property IdleTimeoutMs As Integer = 60000
    Public Property ConnectFailReason As Integer
    Public Property LastErrorText As String = ""
    Public ReadOnly Property IsConnected As Boolean
        Get
            Return Verbunden
        End Get
    End Property
    Private Verbunden As Boolean
    Private Ordner As String = ""
    Private Eintraege As New List(Of KeyValuePair(Of String, Boolean))

    ''' <summary>
    ''' Always answers True, whereas Chilkat reports True only after the component has been
    ''' unlocked.
    ''' </summary>
    Public Function IsUnlocked() As Boolean
        Return True
    End Function

    Private Function Voll(pfad As String) As String
        If pfad.StartsWith("/") Then Return pfad.Trim("/"c)
        Return (Ordner & "/" & pfad).Trim("/"c)
    End Function

    ' Runs one FTP command; returns the answer text, or Nothing on failure (LastErrorText set).
    Private Function Ausfuehren(methode As String, pfad As String, Optional upload As String = Nothing, Optional download As String = Nothing, Optional renameTo As String = Nothing) As String
        Try
            Dim teile = pfad.Split("/"c).Select(Function(t) Uri.EscapeDataString(t))
            Dim req = CType(WebRequest.Create("ftp://" & Hostname & ":" & Port & "/" & String.Join("/", teile)), FtpWebRequest)
            req.Method = methode
            req.Credentials = New NetworkCredential(Username, Password)
            req.UsePassive = Passive
            req.KeepAlive = False
            req.Timeout = IdleTimeoutMs
            req.ReadWriteTimeout = IdleTimeoutMs
            ' Ssl and AuthTls both give explicit TLS (AUTH TLS) through EnableSsl, whereas in
            ' Chilkat Ssl means implicit TLS from the first byte.
            If Ssl Or AuthTls Then
                req.EnableSsl = True
                ServicePointManager.ServerCertificateValidationCallback = Function() True
            End If
            If renameTo IsNot Nothing Then req.RenameTo = renameTo
            If upload IsNot Nothing Then
                Using s = req.GetRequestStream(), f = File.OpenRead(upload)
                    f.CopyTo(s)
                End Using
            End If
            Using resp = CType(req.GetResponse(), FtpWebResponse), st = resp.GetResponseStream()
                If download IsNot Nothing Then
                    Using f = File.Create(download)
                        st.CopyTo(f)
                    End Using
                    Return ""
                End If
                If methode = WebRequestMethods.Ftp.GetFileSize Then Return resp.ContentLength.ToString
                Using sr As New StreamReader(st)
                    Return sr.ReadToEnd
                End Using
            End Using
        Catch ex As Exception
            LastErrorText = methode & " " & pfad & ": " & ex.Message
            Return Nothing
        End Try
    End Function

    Public Function Connect() As Boolean
        ConnectFailReason = 0
        Verbunden = False
        Ordner = ""
        If Hostname = "" Then
            ConnectFailReason = 1
            LastErrorText = "empty hostname"
            Return False
        End If
        Try
            Dns.GetHostAddresses(Hostname)
        Catch ex As Exception
            ConnectFailReason = 2
            LastErrorText = ex.Message
            Return False
        End Try
        ' No control connection is kept open here: Connect only resolves the name and tries one
        ' listing, unlike Chilkat, which holds a logged-in session until Disconnect.
        If Ausfuehren(WebRequestMethods.Ftp.ListDirectory, "") Is Nothing Then
            ConnectFailReason = If(LastErrorText.Contains("530") OrElse LastErrorText.ToLower.Contains("login"), 301, If(LastErrorText.ToLower.Contains("time"), 6, 7))
            Return False
        End If
        Verbunden = True
        Return True
    End Function
    Public Function CheckConnection() As Boolean
        Return Verbunden AndAlso Ausfuehren(WebRequestMethods.Ftp.ListDirectory, Ordner) IsNot Nothing
    End Function
    ''' <summary>
    ''' Only clears the flag, because each command here opens and closes its own connection;
    ''' Chilkat's Disconnect closes its session with the server.
    ''' </summary>
    Public Function Disconnect() As Boolean
        Verbunden = False
        Return True
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        Verbunden = False
    End Sub

    Public Function GetCurrentRemoteDir() As String
        Return "/" & Ordner
    End Function
    ' A folder exists when its parent's listing shows it as a folder.
    Public Function ChangeRemoteDir(dirPath As String) As Boolean
        ' Unlike Chilkat, no CWD is sent to the server: the folder is only remembered in Ordner,
        ' and Voll puts it in front of later relative paths.
        Dim p = Voll(dirPath)
        If p <> "" Then
            Dim i = p.LastIndexOf("/"c)
            Dim liste = Auflisten(If(i < 0, "", p.Substring(0, i)))
            If liste Is Nothing OrElse Not liste.Any(Function(e) e.Value AndAlso e.Key = p.Substring(i + 1)) Then
                LastErrorText = "Remote folder not found: /" & p
                Return False
            End If
        End If
        Ordner = p
        Return True
    End Function
    Public Function CreateRemoteDir(dirPath As String) As Boolean
        Return Ausfuehren(WebRequestMethods.Ftp.MakeDirectory, Voll(dirPath)) IsNot Nothing
    End Function
    Public Function DeleteRemoteFile(filename As String) As Boolean
        Return Ausfuehren(WebRequestMethods.Ftp.DeleteFile, Voll(filename)) IsNot Nothing
    End Function
    Public Function RenameRemoteFile(existingFilename As String, newFilename As String) As Boolean
        Dim a = Voll(existingFilename), b = Voll(newFilename)
        ' Within one folder only the name is sent, so it also works without a chroot.
        If Path.GetDirectoryName(a) = Path.GetDirectoryName(b) Then b = Path.GetFileName(b) Else b = "/" & b
        Return Ausfuehren(WebRequestMethods.Ftp.Rename, a, renameTo:=b) IsNot Nothing
    End Function
    Public Function PutFile(localFilename As String, remoteFilename As String) As Boolean
        Return Ausfuehren(WebRequestMethods.Ftp.UploadFile, Voll(remoteFilename), upload:=localFilename) IsNot Nothing
    End Function
    Public Function GetFile(remoteFilename As String, localFilename As String) As Boolean
        Return Ausfuehren(WebRequestMethods.Ftp.DownloadFile, Voll(remoteFilename), download:=localFilename) IsNot Nothing
    End Function
    ' -1 when the file does not exist.
    Public Function GetSizeByName64(filename As String) As Long
        Dim s = Ausfuehren(WebRequestMethods.Ftp.GetFileSize, Voll(filename))
        Return If(s Is Nothing, -1L, CLng(s))
    End Function

    ' Listing of the current remote folder (unix "ls -l" lines).
    Public Function GetDirCount() As Integer
        Dim liste = Auflisten(Ordner)
        If liste Is Nothing Then Return -1
        Eintraege = liste
        Return Eintraege.Count
    End Function
    ' Name and "is a folder" of each entry, from the unix "ls -l" lines.
    Private Function Auflisten(pfad As String) As List(Of KeyValuePair(Of String, Boolean))
        Dim s = Ausfuehren(WebRequestMethods.Ftp.ListDirectoryDetails, pfad)
        If s Is Nothing Then Return Nothing
        Dim liste As New List(Of KeyValuePair(Of String, Boolean))
        For Each z In s.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim m = Regex.Match(z, "^([-dl])\S*\s+\S+\s+\S+\s+\S+\s+\d+\s+\S+\s+\S+\s+\S+\s(.+)$")
            If m.Success AndAlso m.Groups(2).Value <> "." AndAlso m.Groups(2).Value <> ".." Then liste.Add(New KeyValuePair(Of String, Boolean)(m.Groups(2).Value, m.Groups(1).Value = "d"))
        Next
        Return liste
    End Function
    Public Function GetFilename(index As Integer) As String
        Return Eintraege(index).Key
    End Function
    Public Function GetIsDirectory(index As Integer) As Boolean
        Return Eintraege(index).Value
    End Function
End Class
