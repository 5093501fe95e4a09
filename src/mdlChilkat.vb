Imports System.IO

''' <summary>
''' Shared Chilkat objects (FTP, HTTP, REST, JSON, SSH tunnel) and the FTP helpers built on them.
''' </summary>
Module mdlChilkat

    Public Enum Chilkat_Upload_Result
        empty
        success
        existing
        [error]
        sourcenotfound
    End Enum

    Public Structure Chilkat_FTPDatei_struktur
        Dim Filename As String
        Dim IsDirectory As Boolean
    End Structure

    Public Structure Chilkat_SSHTunnel_Struktur
        Dim SSHHostname As String
        Dim SSHPort As Integer
        Dim SSHUserID As String
        Dim SSHPassword As String
        Dim SSHListenIP As String
        Dim SSHHostPort As Integer
        Dim MySQLPort As Integer
    End Structure

    Public ChilkatFTP As New Chilkat.Ftp2
    Public ChilKatHTTP As New Chilkat.Http
    Public ChilkatHttpResponse As Chilkat.HttpResponse
    Public ChilkatJSON As New Chilkat.JsonObject
    Public ChilkatRest As New Chilkat.Rest
    ' Set while a request on the shared HTTP objects runs; other callers wait for it.
    Public ChilkatHTTP_Execute As Boolean
    Public FTPRetryConnectWaitTimeInSeconds As Integer = 1
    Public FTPStatusAnzeigen As Boolean
    Private ChilkatSSHTunnel As Chilkat.SshTunnel
    Private Const ChilkatUnlockCode As String = "<CHILKAT_UNLOCK_CODE>"

    Public Function ChilkatGLOB_Unlock_and_initialize() As Boolean
        Dim glob As New Chilkat.Global
        If glob.UnlockBundle(ChilkatUnlockCode) Then Return True
        Protokoll.WriteErrorEntry("Chilkat Freischaltung fehlgeschlagen: " & glob.LastErrorText)
        Return False
    End Function

    Public Function ChilkatFTP_Unlock_and_initialize() As Boolean
        If IsNothing(ChilkatFTP) Then ChilkatFTP = New Chilkat.Ftp2
        Return ChilkatGLOB_Unlock_and_initialize()
    End Function

    Public Function ChilkatHTTP_Unlock_and_initialize() As Boolean
        If IsNothing(ChilKatHTTP) Then ChilKatHTTP = New Chilkat.Http
        Return ChilkatGLOB_Unlock_and_initialize()
    End Function

    ''' <summary>
    ''' Uploads a local file. A remote file of the same size is left as it is (existing), as is any
    ''' existing remote file when Ueberschreiben is False. With Ordner_anlegen missing folders are
    ''' created when the first try fails.
    ''' </summary>
    Public Function ChilkatFTP_Uploadfile(Quelldatei As String, Zieldatei As String, Ueberschreiben As Boolean, Ordner_anlegen As Boolean) As Chilkat_Upload_Result
        If Not File.Exists(Quelldatei) Then Return Chilkat_Upload_Result.sourcenotfound
        Dim Groesse As Long = ChilkatFTP.GetSizeByName64(Zieldatei)
        If Groesse = FileLen(Quelldatei) OrElse (Groesse >= 0 And Not Ueberschreiben) Then Return Chilkat_Upload_Result.existing
        If ChilkatFTP.PutFile(Quelldatei, Zieldatei) Then Return Chilkat_Upload_Result.success
        If Not Ordner_anlegen Then Return Chilkat_Upload_Result.error
        Dim Pfad As String = ""
        Dim Teile() As String = Zieldatei.Split("/"c)
        For i = 0 To Teile.Length - 2
            Pfad &= Teile(i) & "/"
            If Teile(i) <> "" Then ChilkatFTP.CreateRemoteDir(Pfad)
        Next
        Return If(ChilkatFTP.PutFile(Quelldatei, Zieldatei), Chilkat_Upload_Result.success, Chilkat_Upload_Result.error)
    End Function

    Public Function ChilKatFTP_ExistsDir(Ordner As String) As Boolean
        Dim Bisher As String = ChilkatFTP.GetCurrentRemoteDir
        If Not ChilkatFTP.ChangeRemoteDir(Ordner) Then Return False
        ChilkatFTP.ChangeRemoteDir(Bisher)
        Return True
    End Function

    Public Function ChilkatFTP_ExistsFile(Datei As String) As Boolean
        Return ChilkatFTP.GetSizeByName64(Datei) >= 0
    End Function

    ''' <summary>Size in bytes, -1 when the file does not exist.</summary>
    Public Function ChilkatFTP_GetFileSize(Datei As String) As Long
        Return ChilkatFTP.GetSizeByName64(Datei)
    End Function

    Public Function ChilKatFTP_RenameFile(Alt As String, Neu As String) As Boolean
        Return ChilkatFTP.RenameRemoteFile(Alt, Neu)
    End Function

    ''' <summary>Files and folders of one remote folder; Nothing when it cannot be read.</summary>
    Public Function ChilkatFTP_GetDirList(Ordner As String) As List(Of Chilkat_FTPDatei_struktur)
        Dim Bisher As String = ChilkatFTP.GetCurrentRemoteDir
        Dim Anzahl As Integer = If(ChilkatFTP.ChangeRemoteDir(Ordner), ChilkatFTP.GetDirCount, -1)
        ChilkatFTP.ChangeRemoteDir(Bisher)
        If Anzahl < 0 Then
            Protokoll.WriteErrorEntry("FTP Verzeichnis kann nicht gelesen werden: " & Ordner & vbNewLine & ChilkatFTP.LastErrorText)
            Return Nothing
        End If
        Dim Liste As New List(Of Chilkat_FTPDatei_struktur)
        For i = 0 To Anzahl - 1
            Liste.Add(New Chilkat_FTPDatei_struktur With {.Filename = ChilkatFTP.GetFilename(i), .IsDirectory = ChilkatFTP.GetIsDirectory(i)})
        Next
        Return Liste
    End Function

    ''' <summary>The SSH settings of the MySQL settings page.</summary>
    Public Function GetSSHTunneldaten() As Chilkat_SSHTunnel_Struktur
        Dim P = Function(Name As String) CStr(FBGetProgrammParameter(Name, FBProgramParameterType.STRING, "APPPARAMETER")).Trim
        Return New Chilkat_SSHTunnel_Struktur With {.SSHHostname = P("SSHHOSTNAME"), .SSHPort = CInt(Val(P("SSHPORT"))), .SSHUserID = P("SSHUSERID"),
            .SSHPassword = CStr(FBGetProgrammParameter("SSHPASSWORD", FBProgramParameterType.PASSWORD, "APPPARAMETER")), .SSHListenIP = P("SSHLISTENIP"), .SSHHostPort = CInt(Val(P("SSHHOSTPORT"))), .MySQLPort = CInt(Val(P("MYSQLPORT")))}
    End Function

    ''' <summary>
    ''' Opens the tunnel: 127.0.0.1:MySQLPort on this computer leads through the SSH server to
    ''' SSHListenIP:SSHHostPort as seen from there. Returns "" on success, else the error text.
    ''' </summary>
    Public Function ChilkatSSHTunnel_Verbindung_Aufbauen(ResetVerbindung As Boolean, Daten As Chilkat_SSHTunnel_Struktur) As String
        If ResetVerbindung Then ChilkatSSHTunnel_Verbindung_Trennen()
        If Not IsNothing(ChilkatSSHTunnel) AndAlso ChilkatSSHTunnel.IsAccepting Then Return ""
        ChilkatGLOB_Unlock_and_initialize()
        ChilkatSSHTunnel = New Chilkat.SshTunnel With {.DestHostname = Daten.SSHListenIP, .DestPort = Daten.SSHHostPort}
        If ChilkatSSHTunnel.Connect(Daten.SSHHostname, Daten.SSHPort) AndAlso ChilkatSSHTunnel.AuthenticatePw(Daten.SSHUserID, Daten.SSHPassword) AndAlso ChilkatSSHTunnel.BeginAccepting(Daten.MySQLPort) Then Return ""
        Dim Fehler As String = "Fehler beim Aufbau des SSH Tunnels: " & ChilkatSSHTunnel.LastErrorText
        Protokoll.WriteErrorEntry(Fehler)
        ChilkatSSHTunnel_Verbindung_Trennen()
        Return Fehler
    End Function

    Public Sub ChilkatSSHTunnel_Verbindung_Trennen()
        If IsNothing(ChilkatSSHTunnel) Then Exit Sub
        ChilkatSSHTunnel.CloseTunnel(True)
        ChilkatSSHTunnel.Dispose()
        ChilkatSSHTunnel = Nothing
    End Sub

End Module
