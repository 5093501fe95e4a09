' Stand-in for Chilkat's Http, HttpResponse and Rest (over System.Net.HttpWebRequest).
Imports System.Text

Public Class HttpResponse
    Public Property StatusCode As Integer
    Public Property BodyStr As String = ""
    Public Property Header As String = ""
    Public Function GetBodySb(sb As StringBuilder) As Boolean
        sb.Clear()
        Return sb.Append(BodyStr)
    End Function
End Class

Public Class Http
    Public Property Login As String = ""
    Public Property Password As String = ""
    Public Property BasicAuth As Boolean
    Public Property DigestAuth As Boolean
    Public Property SessionLogFilename As String = ""
    Public Property LastErrorText As String = ""
    Public Property LastMethodSuccess As Boolean
    Friend ReadOnly Kopfzeilen As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub ClearHeaders()
        Kopfzeilen.Clear()
    End Sub
    Public Sub SetRequestHeader(name As String, value As String)
        Kopfzeilen(name) = value
    End Sub

    ' Sends one request; any answer (also 4xx/5xx) counts as sent, Nothing means no answer.
    Friend Function Senden(verb As String, url As String, body As String, contentType As String) As HttpResponse
        LastMethodSuccess = False
        LastErrorText = ""
        Try
            Dim req = CType(WebRequest.Create(url), HttpWebRequest)
            req.Method = verb
            For Each kv In Kopfzeilen
                Select Case kv.Key.ToLower
                    Case "content-type" : contentType = kv.Value
                    Case "accept" : req.Accept = kv.Value
                    Case "user-agent" : req.UserAgent = kv.Value
                    Case Else : req.Headers(kv.Key) = kv.Value
                End Select
            Next
            If BasicAuth AndAlso Login <> "" Then
                req.Headers("Authorization") = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(Login & ":" & Password))
            ElseIf DigestAuth AndAlso Login <> "" Then
                Dim cc As New CredentialCache
                cc.Add(New Uri(url), "Digest", New NetworkCredential(Login, Password))
                req.Credentials = cc
            End If
            If body IsNot Nothing Then
                If contentType <> "" Then req.ContentType = contentType
                Dim b = Encoding.UTF8.GetBytes(body)
                req.ContentLength = b.Length
                Using s = req.GetRequestStream()
                    s.Write(b, 0, b.Length)
                End Using
            End If
            Dim resp As HttpWebResponse
            Try
                resp = CType(req.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                resp = CType(ex.Response, HttpWebResponse)
            End Try
            Dim r As New HttpResponse With {.StatusCode = CInt(resp.StatusCode), .Header = resp.Headers.ToString}
            Using sr As New StreamReader(resp.GetResponseStream(), Encoding.UTF8)
                r.BodyStr = sr.ReadToEnd
            End Using
            resp.Close()
            If SessionLogFilename <> "" Then File.AppendAllText(SessionLogFilename, verb & " " & url & vbCrLf & body & vbCrLf & r.StatusCode & vbCrLf & r.Header & r.BodyStr & vbCrLf & vbCrLf)
            LastMethodSuccess = True
            If r.StatusCode >= 400 Then LastErrorText = "HTTP status " & r.StatusCode & vbCrLf & r.BodyStr
            Return r
        Catch ex As Exception
            LastErrorText = verb & " " & url & ": " & ex.Message
            Return Nothing
        End Try
    End Function

    ' The Quick* getters fail on a status of 400 or above, like the library does.
    Public Function QuickGetStr(url As String) As String
        Dim r = Senden("GET", url, Nothing, "")
        If r Is Nothing OrElse r.StatusCode >= 400 Then LastMethodSuccess = False : Return Nothing
        Return r.BodyStr
    End Function
    Public Function QuickGetSb(url As String, sb As StringBuilder) As Boolean
        Dim s = QuickGetStr(url)
        If s Is Nothing Then Return False
        sb.Append(s)
        Return True
    End Function
    Public Function QuickRequest(verb As String, url As String) As HttpResponse
        Return Senden(verb, url, Nothing, "")
    End Function
    ''' <summary>
    ''' md5 and gzip are ignored here, whereas Chilkat adds a Content-MD5 header or gzips the body
    ''' when they are True.
    ''' </summary>
    Public Function PText(verb As String, url As String, textData As String, charset As String, contentType As String, md5 As Boolean, gzip As Boolean) As HttpResponse
        Return Senden(verb, url, If(textData, ""), contentType & If(charset <> "", "; charset=" & charset, ""))
    End Function
    Public Function PostJson3(url As String, contentType As String, json As JsonObject) As HttpResponse
        Return Senden("POST", url, json.Emit(), contentType)
    End Function
End Class

Public Class Rest
    Private ReadOnly H As New Http
    Private Basis As String = ""
    Public Property LastErrorText As String = ""
    Public Property ResponseStatusCode As Integer

    ''' <summary>
    ''' Only probes the port with a plain TCP connection that is closed at once, with no TLS
    ''' handshake and with autoReconnect ignored; Chilkat keeps the connection it opens for later
    ''' requests.
    ''' </summary>
    Public Function Connect(hostname As String, port As Integer, tls As Boolean, autoReconnect As Boolean) As Boolean
        Basis = If(tls, "https://", "http://") & hostname & ":" & port
        Try
            Using c As New Sockets.TcpClient(hostname, port)
            End Using
            Return True
        Catch ex As Exception
            LastErrorText = ex.Message
            Return False
        End Try
    End Function
    Public Function SetAuthBasic(username As String, password As String) As Boolean
        H.Login = username
        H.Password = password
        H.BasicAuth = True
        Return True
    End Function
    Public Function AddHeader(name As String, value As String) As Boolean
        H.SetRequestHeader(name, value)
        Return True
    End Function
    Public Function FullRequestSb(httpVerb As String, uriPath As String, requestBody As StringBuilder, responseBody As StringBuilder) As Boolean
        Dim body = requestBody.ToString
        Dim r = H.Senden(httpVerb, If(uriPath.Contains("://"), uriPath, Basis & uriPath), If(body = "" AndAlso httpVerb = "GET", Nothing, body), "")
        LastErrorText = H.LastErrorText
        responseBody.Clear()
        If r Is Nothing Then Return False
        ResponseStatusCode = r.StatusCode
        responseBody.Append(r.BodyStr)
        Return True
    End Function
End Class
