' Stand-in for Chilkat's SshTunnel (local port forwarding over SSH.NET).
Imports Renci.SshNet

Public Class SshTunnel
    Implements IDisposable
    Public Property DestHostname As String = ""
    Public Property DestPort As Integer
    Public Property ListenBindIpAddress As String = "127.0.0.1"
    Public Property ConnectTimeoutMs As Integer = 30000
    Public Property LastErrorText As String = ""
    Private Host As String, HostPort As Integer
    Private Client As SshClient
    Private Weiterleitung As ForwardedPortLocal

    Public ReadOnly Property IsAccepting As Boolean
        Get
            Return Weiterleitung IsNot Nothing AndAlso Weiterleitung.IsStarted
        End Get
    End Property
    ' The SSH session itself is opened by AuthenticatePw, when the credentials are known.
    Public Function Connect(hostname As String, port As Integer) As Boolean
        Host = hostname
        HostPort = port
        Return True
    End Function
    Public Function AuthenticatePw(login As String, password As String) As Boolean
        Try
            Client = New SshClient(Host, HostPort, login, password)
            Client.ConnectionInfo.Timeout = TimeSpan.FromMilliseconds(ConnectTimeoutMs)
            Client.Connect()
            Return True
        Catch ex As Exception
            LastErrorText = ex.Message
            Return False
        End Try
    End Function
    Public Function BeginAccepting(listenPort As Integer) As Boolean
        Try
            Weiterleitung = New ForwardedPortLocal(ListenBindIpAddress, CUInt(listenPort), DestHostname, CUInt(DestPort))
            Client.AddForwardedPort(Weiterleitung)
            Weiterleitung.Start()
            Return True
        Catch ex As Exception
            LastErrorText = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' waitForThreads is ignored; in Chilkat it makes the call wait until the tunnel's background
    ''' threads have stopped.
    ''' </summary>
    Public Function CloseTunnel(waitForThreads As Boolean) As Boolean
        Try
            If Weiterleitung IsNot Nothing Then Weiterleitung.Stop()
            If Client IsNot Nothing Then Client.Disconnect()
        Catch ex As Exception
            LastErrorText = ex.Message
        End Try
        Weiterleitung = Nothing
        Return True
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseTunnel(False)
        If Client IsNot Nothing Then Client.Dispose()
    End Sub
End Class
