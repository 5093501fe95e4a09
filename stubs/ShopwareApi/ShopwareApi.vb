' Stand-in for the shop's REST API (Shopware 5): answers the calls ObveZo makes and writes what they
' change to the shop's MariaDB database and its web root (media files, cache). Basic or Digest auth. It
' also answers the addresses of the PHP scripts that the program uploads to the shop, as they do there.
' Start: mono ShopwareApi.exe [port=8089] [MySQL connection string] [API password, empty = any]
'        [shop's web root=/srv/shopftp] [mail server=127.0.0.1:2525]
Imports System.Drawing
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq

''' <summary>
''' Serves, through an HttpListener, the Shopware 5 REST calls and connector script addresses that
''' the program uses, reading and writing the shop tables in MariaDB through Sql and files under
''' Webroot. Bearbeiten handles script names first. Then, for /api/&lt;resource&gt;[/&lt;id&gt;], it
''' checks authentication and picks a branch by resource and HTTP method. Every answer goes out
''' through Senden.
''' </summary>
Module ShopwareApi
    Private Verbindung As String = "Server=localhost;Database=shopware;Uid=root;SslMode=none"
    Private Kennwort As String = ""
    Private LetzteId As Long
    Private Webroot As String = "/srv/shopftp"
    Private Mailserver As String = "127.0.0.1:2525"
    Private Const Shopversion As String = "5.7.18"
    Private ReadOnly Nonce As String = Guid.NewGuid.ToString("N")
    Private Declare Function umask Lib "libc" (Maske As Integer) As Integer

    Sub Main(args() As String)
        Dim Port As String = If(args.Length > 0, args(0), "8089")
        If args.Length > 1 Then Verbindung = args(1)
        If args.Length > 2 Then Kennwort = args(2)
        If args.Length > 3 Then Webroot = args(3)
        If args.Length > 4 Then Mailserver = args(4)
        ' What it writes in the web root stays writable for the FTP user, as on a shop where both are one user.
        umask(0)
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://localhost:" & Port & "/")
        Listener.Start()
        Console.WriteLine("ShopwareApi stand-in: http://localhost:" & Port & "/api/")
        Do
            Dim ctx = Listener.GetContext()
            Try
                Bearbeiten(ctx)
            Catch ex As Exception
                Senden(ctx, 500, Fehler(ex.Message))
            End Try
        Loop
    End Sub

    Private Function Fehler(Text As String) As JObject
        Return New JObject From {{"success", False}, {"message", Text}}
    End Function
    Private Function Erfolg(Optional Daten As JToken = Nothing) As JObject
        Dim o As New JObject From {{"success", True}}
        If Daten IsNot Nothing Then o("data") = Daten
        Return o
    End Function
    Private Sub Senden(ctx As HttpListenerContext, Status As Integer, Inhalt As Object, Optional Typ As String = "application/json")
        Dim b = Encoding.UTF8.GetBytes(Inhalt.ToString)
        ctx.Response.StatusCode = Status
        ctx.Response.ContentType = Typ & "; charset=utf-8"
        ctx.Response.ContentLength64 = b.Length
        ctx.Response.OutputStream.Write(b, 0, b.Length)
        ctx.Response.Close()
    End Sub

    ' Runs one parameterised statement (@p0, @p1, ...); SELECTs return their rows.
    Private Function Sql(Befehl As String, ParamArray Werte() As Object) As DataTable
        Using con As New MySqlConnection(Verbindung), cmd As New MySqlCommand(Befehl, con)
            For i = 0 To Werte.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, Werte(i))
            Next
            con.Open()
            If Not Befehl.TrimStart.StartsWith("select", StringComparison.OrdinalIgnoreCase) Then
                cmd.ExecuteNonQuery()
                LetzteId = cmd.LastInsertedId
                Return Nothing
            End If
            Dim t As New DataTable
            t.Load(cmd.ExecuteReader())
            Return t
        End Using
    End Function

    Private Function Json(Zeile As DataRow) As JObject
        Dim o As New JObject
        For Each c As DataColumn In Zeile.Table.Columns
            o(c.ColumnName) = If(IsDBNull(Zeile(c)), JValue.CreateNull, JToken.FromObject(Zeile(c)))
        Next
        Return o
    End Function

    Private Function Md5(Text As String) As String
        Using m = Security.Cryptography.MD5.Create()
            Return String.Concat(m.ComputeHash(Encoding.UTF8.GetBytes(Text)).Select(Function(b) b.ToString("x2")))
        End Using
    End Function

    ' Basic, or Digest (RFC 7616, MD5, qop=auth, the nonce of this run): any user, the API key as password.
    Private Function Angemeldet(req As HttpListenerRequest) As Boolean
        Dim a = If(req.Headers("Authorization"), "")
        If a.StartsWith("Basic ") Then
            Dim Teile = Encoding.UTF8.GetString(Convert.FromBase64String(a.Substring(6))).Split({":"c}, 2)
            ' Any non-empty user name passes, and with an empty Kennwort any password passes too.
            ' Shopware instead checks the password against the API key stored for that user.
            Return Teile(0) <> "" AndAlso (Kennwort = "" OrElse (Teile.Length = 2 AndAlso Teile(1) = Kennwort))
        End If
        If Not a.StartsWith("Digest ") Then Return False
        Dim d = Regex.Matches(a, "(\w+)=(?:""([^""]*)""|([^\s,]*))").Cast(Of Match).ToDictionary(Function(m) m.Groups(1).Value.ToLower, Function(m) m.Groups(2).Value & m.Groups(3).Value)
        Dim W = Function(k As String) If(d.ContainsKey(k), d(k), "")
        Dim Antwort = Md5(Md5(W("username") & ":" & W("realm") & ":" & Kennwort) & ":" & W("nonce") & ":" & W("nc") & ":" & W("cnonce") & ":" & W("qop") & ":" & Md5(req.HttpMethod & ":" & W("uri")))
        Return W("username") <> "" AndAlso W("nonce") = Nonce AndAlso (Kennwort = "" OrElse W("response") = Antwort)
    End Function

    ' Where the shop keeps "media/image/a.jpg": from Shopware 5.1 on under three md5 based folders.
    Private Function Ablage(Pfad As String) As String
        Dim h = Md5(Pfad), Teile = Pfad.Split("/"c)
        Return Path.Combine(Webroot, (Teile(0) & "/" & Teile(1) & "/" & h.Substring(0, 2) & "/" & h.Substring(2, 2) & "/" & h.Substring(4, 2) & "/" & Teile.Last).Replace("/ad/", "/g0/"))
    End Function
    Private Sub Ablegen(Pfad As String, Bytes() As Byte)
        Directory.CreateDirectory(Path.GetDirectoryName(Ablage(Pfad)))
        File.WriteAllBytes(Ablage(Pfad), Bytes)
    End Sub

    ' Scales an image to fit w x h (never larger) and writes it as png, gif or jpeg after the target's extension.
    Private Function Verkleinern(Quelle As String, Ziel As String, w As Integer, h As Integer) As String
        If Not File.Exists(Quelle) Then Return "Bild nicht gefunden: " & Quelle
        Using Bild = Image.FromFile(Quelle)
            Dim f = Math.Min(1, Math.Min(w / Bild.Width, h / Bild.Height))
            Using Neu As New Bitmap(Bild, Math.Max(1, CInt(Bild.Width * f)), Math.Max(1, CInt(Bild.Height * f)))
                Directory.CreateDirectory(Path.GetDirectoryName(Ziel))
                Neu.Save(Ziel, If(Ziel.EndsWith(".png"), Imaging.ImageFormat.Png, If(Ziel.EndsWith(".gif"), Imaging.ImageFormat.Gif, Imaging.ImageFormat.Jpeg)))
            End Using
        End Using
        Return "success"
    End Function

    ' CSGenerateThumnailsFromMediaID: the thumbnails that the shop's thumbnail manager makes of a medium, 140x140
    ' and the sizes of its album, as <folder>/thumbnail/<name>_<w>x<h>.<extension>.
    Private Function Thumbnails(MediaId As String) As String
        Dim t = Sql("select m.path, s.thumbnail_size from s_media m left join s_media_album_settings s on s.albumID=m.albumID where m.id=@p0", MediaId)
        If t.Rows.Count = 0 Then Return "Media by id " & MediaId & " not found"
        Dim Pfad = CStr(t.Rows(0)(0))
        For Each Groesse In ("140x140;" & t.Rows(0)(1).ToString).Split(";"c).Where(Function(g) g.Contains("x"))
            Dim Ergebnis = Verkleinern(Ablage(Pfad), Ablage(Pfad.Substring(0, Pfad.LastIndexOf("/"c)) & "/thumbnail/" & Path.GetFileNameWithoutExtension(Pfad) & "_" & Groesse & Path.GetExtension(Pfad)), CInt(Groesse.Split("x"c)(0)), CInt(Groesse.Split("x"c)(1)))
            If Ergebnis <> "success" Then Return Ergebnis
        Next
        Return "success"
    End Function

    ' delete.cache*.php: empties the folders below the shop's cache folder; they stay, as do the files beside them.
    Private Function Cache_leeren(Ordner As String) As String
        Dim Cache = Path.Combine(Webroot, Ordner)
        If Not Directory.Exists(Cache) Then Return "Cache-Ordner nicht gefunden: " & Cache
        For Each Unterordner In Directory.GetDirectories(Cache)
            For Each d In Directory.GetDirectories(Unterordner) : Directory.Delete(d, True) : Next
            For Each f In Directory.GetFiles(Unterordner) : File.Delete(f) : Next
        Next
        Return "success"
    End Function

    ' CSOrderStatusChangeTrigger: mails the customer the order's current order or payment status.
    Private Function Statusmail(Bestellnummer As String, Statustyp As String) As String
        Dim t = Sql("select u.email, s.description from s_order o join s_user u on u.id=o.userID join s_core_states s on s.id=if(@p1='payment', o.cleared, o.status) where o.ordernumber=@p0", Bestellnummer, Statustyp)
        If t.Rows.Count = 0 Then Return "Bestellung " & Bestellnummer & " nicht gefunden"
        Using Smtp As New Mail.SmtpClient(Mailserver.Split(":"c)(0), CInt(Mailserver.Split(":"c)(1)))
            Smtp.Send(New Mail.MailMessage("shop@localhost", CStr(t.Rows(0)(0)), "Ihre Bestellung " & Bestellnummer, "Der Status Ihrer Bestellung " & Bestellnummer & " ist jetzt: " & CStr(t.Rows(0)(1))) With {.BodyEncoding = Encoding.UTF8})
        End Using
        Return "mail gesendet"
    End Function

    ' "data:image/jpeg;base64,..." gives the bytes and "jpg".
    Private Function Datei(Wert As String, ByRef Endung As String) As Byte()
        Dim m = Regex.Match(If(Wert, ""), "^data:[^/]+/([^;]+);base64,(.*)$", RegexOptions.Singleline)
        ' Only a base64 data URI is accepted here, unlike Shopware's media resource, which also
        ' takes a URL in file and downloads it.
        If Not m.Success Then Throw New Exception("file must be a base64 data URI")
        Endung = If(m.Groups(1).Value = "jpeg", "jpg", m.Groups(1).Value)
        Return Convert.FromBase64String(m.Groups(2).Value)
    End Function

    Private Sub Bearbeiten(ctx As HttpListenerContext)
        Dim req = ctx.Request
        Dim Pfad As String = Regex.Replace(req.Url.AbsolutePath, "/+", "/").TrimEnd("/"c)
        Console.WriteLine(req.HttpMethod & " " & Pfad)
        ' The scripts in the shop's connector folder (engine/connectors/scswflex/<folder>/) and its frontend controllers.
        Dim q = req.QueryString, Skript As String = Nothing
        Select Case Pfad.Substring(Pfad.LastIndexOf("/"c) + 1)
            Case "getVersion56.php", "getVersion4.php" : Skript = Shopversion
            Case "delete.cache4.php" : Skript = Cache_leeren("cache")
            Case "delete.cache41.php" : Skript = Cache_leeren(If(Directory.Exists(Path.Combine(Webroot, "var/cache")), "var/cache", "cache"))
            Case "resizesingleimage4.php"
                Dim Datei = Path.Combine(Webroot, q("filename"))
                Skript = Verkleinern(Datei, Path.Combine(Path.GetDirectoryName(Datei), "thumbnail", q("subfolder") & Path.GetFileNameWithoutExtension(Datei) & "_" & q("w") & "x" & q("h") & "." & q("destext")), CInt(q("w")), CInt(q("h")))
            Case "CSGenerateThumnailsFromMediaID" : Skript = Thumbnails(q("mediaId"))
            Case "CSOrderStatusChangeTrigger" : Skript = Statusmail(q("orderNumber"), q("statusType"))
        End Select
        If Skript IsNot Nothing Then Senden(ctx, 200, Skript, "text/plain") : Return
        Dim m = Regex.Match(Pfad, "/api/(\w+)(?:/([^/]+))?$")
        If Not m.Success Then Senden(ctx, 404, Fehler("Resource not found")) : Return
        If Not Angemeldet(req) Then
            ctx.Response.AppendHeader("WWW-Authenticate", "Digest realm=""Shopware REST-API"", qop=""auth"", algorithm=MD5, nonce=""" & Nonce & """")
            ctx.Response.AppendHeader("WWW-Authenticate", "Basic realm=""Shopware REST-API""")
            Senden(ctx, 401, Fehler("Invalid or missing auth")) : Return
        End If
        Dim Text As String = New StreamReader(req.InputStream, Encoding.UTF8).ReadToEnd
        Dim Body As JObject = If(Text.Trim = "", New JObject, JObject.Parse(Text))
        Dim Id As String = m.Groups(2).Value
        Dim t As DataTable
        Select Case m.Groups(1).Value.ToLower & " " & req.HttpMethod
            Case "version GET"
                ' Always reports the fixed Shopversion, while Shopware reports its installed
                ' version and revision.
                Senden(ctx, 200, Erfolg(New JObject From {{"version", Shopversion}, {"revision", "stand-in"}}))
            Case "caches DELETE"
                Dim Ergebnis = Cache_leeren("var/cache")
                If Ergebnis = "success" Then Senden(ctx, 200, Erfolg(New JObject)) Else Senden(ctx, 500, Fehler(Ergebnis))
            Case "generatearticleimages PUT"
                ' Answers success without making any thumbnails, unlike Shopware's
                ' generateArticleImages resource, which generates them for the article's images.
                Senden(ctx, 200, Erfolg(New JObject))

            Case "media GET"
                Dim Wo As String = "1=1", Werte As New List(Of Object)
                For i = 0 To 9
                    Dim Feld = req.QueryString("filter[" & i & "][property]")
                    If Feld Is Nothing Then Exit For
                    Wo &= If(Feld = "albumId", " and albumID=@p", " and name=@p") & Werte.Count
                    Werte.Add(req.QueryString("filter[" & i & "][value]"))
                Next
                If Id <> "" Then Wo &= " and id=@p" & Werte.Count : Werte.Add(Id)
                t = Sql("select id, albumID as albumId, name, description, path, type, extension, file_size as fileSize from s_media where " & Wo, Werte.ToArray)
                If Id = "" Then
                    Senden(ctx, 200, New JObject From {{"data", New JArray(t.Rows.Cast(Of DataRow).Select(AddressOf Json))}, {"total", t.Rows.Count}, {"success", True}})
                ElseIf t.Rows.Count = 0 Then
                    Senden(ctx, 404, Fehler("Media by id " & Id & " not found"))
                Else
                    Senden(ctx, 200, Erfolg(Json(t.Rows(0))))
                End If
            Case "media POST"
                Dim Endung As String = ""
                Dim Bytes = Datei(CStr(Body("file")), Endung)
                Dim Name As String = If(CStr(Body("name")), "media")
                Sql("insert into s_media (albumID, name, description, path, type, extension, file_size, userID, created) values (@p0, @p1, @p2, @p3, 'IMAGE', @p4, @p5, @p6, now())",
                    CInt(If(Body("album"), -10)), Name, If(CStr(Body("description")), ""), "media/image/" & Name & "." & Endung, Endung, Bytes.Length, CInt(If(Body("userId"), 0)))
                Ablegen("media/image/" & Name & "." & Endung, Bytes)
                Senden(ctx, 201, Erfolg(New JObject From {{"id", LetzteId}, {"location", req.Url.GetLeftPart(UriPartial.Authority) & "/api/media/" & LetzteId}}))
            Case "media PUT", "media DELETE"
                t = Sql("select path from s_media where id=@p0", Id)
                If t.Rows.Count = 0 Then Senden(ctx, 404, Fehler("Media by id " & Id & " not found")) : Return
                If req.HttpMethod = "DELETE" OrElse Body("file") IsNot Nothing Then File.Delete(Ablage(CStr(t.Rows(0)(0))))
                If req.HttpMethod = "DELETE" Then
                    Sql("delete from s_media where id=@p0", Id)
                    Senden(ctx, 200, Erfolg()) : Return
                End If
                If Body("file") IsNot Nothing Then
                    Dim Endung As String = ""
                    Dim Bytes = Datei(CStr(Body("file")), Endung)
                    Sql("update s_media set extension=@p1, file_size=@p2, path=concat(left(path, length(path)-length(extension)), @p1) where id=@p0", Id, Endung, Bytes.Length)
                    Ablegen(CStr(Sql("select path from s_media where id=@p0", Id).Rows(0)(0)), Bytes)
                End If
                Senden(ctx, 200, Erfolg(New JObject From {{"id", CLng(Id)}, {"location", req.Url.GetLeftPart(UriPartial.Authority) & "/api/media/" & Id}}))

            Case "orders GET"
                ' Returns only these five fields, while Shopware's order resource returns the
                ' whole order with its positions, customer and addresses.
                t = Sql("select id, ordernumber as number, status as orderStatusId, cleared as paymentStatusId, trackingcode as trackingCode from s_order where id=@p0", Id)
                If t.Rows.Count = 0 Then Senden(ctx, 404, Fehler("Order by id " & Id & " not found")) Else Senden(ctx, 200, Erfolg(Json(t.Rows(0))))
            Case "orders PUT"
                If Sql("select id from s_order where id=@p0", Id).Rows.Count = 0 Then Senden(ctx, 404, Fehler("Order by id " & Id & " not found")) : Return
                For Each Feld In {"orderStatusId:status:OrderStatus", "paymentStatusId:cleared:PaymentStatus"}
                    Dim f = Feld.Split(":"c)
                    If Body(f(0)) Is Nothing Then Continue For
                    Dim Vorhanden As Boolean = True
                    Try
                        Vorhanden = Sql("select id from s_core_states where id=@p0", CInt(Body(f(0)))).Rows.Count > 0
                    Catch ex As MySqlException
                    End Try
                    If Not Vorhanden Then Senden(ctx, 404, Fehler(f(2) & " by id " & CStr(Body(f(0))) & " not found")) : Return
                    Sql("update s_order set " & f(1) & "=@p1 where id=@p0", Id, CInt(Body(f(0))))
                Next
                If Body("trackingCode") IsNot Nothing Then Sql("update s_order set trackingcode=@p1 where id=@p0", Id, CStr(Body("trackingCode")))
                Senden(ctx, 200, Erfolg(New JObject From {{"id", CLng(Id)}, {"location", req.Url.GetLeftPart(UriPartial.Authority) & "/api/orders/" & Id}}))

            Case "articles GET"
                Dim Nummer As Boolean = req.QueryString("useNumberAsId") = "true"
                ' Returns only id, name, active and mainDetail.number, unlike Shopware, which
                ' returns the whole article with its details, prices and images.
                t = Sql("select a.id, a.name, a.active, d.ordernumber from s_articles a left join s_articles_details d on d.id=a.main_detail_id where " & If(Nummer, "d.ordernumber", "a.id") & "=@p0", Id)
                If t.Rows.Count = 0 Then Senden(ctx, 404, Fehler("Article by id " & Id & " not found")) : Return
                Dim a = Json(t.Rows(0))
                a("mainDetail") = New JObject From {{"number", a("ordernumber")}}
                a.Remove("ordernumber")
                Senden(ctx, 200, Erfolg(a))
            Case "articles POST"
                Dim Detail = If(Body("mainDetail"), New JObject)
                If Sql("select id from s_articles_details where ordernumber=@p0", CStr(Detail("number"))).Rows.Count > 0 Then Senden(ctx, 400, Fehler("Ordernumber " & CStr(Detail("number")) & " is already taken")) : Return
                ' Stores only the name, active, the main number and its prices and needs no tax,
                ' whereas Shopware rejects an article without a tax definition and saves the other
                ' fields sent.
                Sql("insert into s_articles (name, active, datum, changetime) values (@p0, @p1, now(), now())", CStr(Body("name")), If(CBool(If(Body("active"), False)), 1, 0))
                Dim ArtikelId As Long = LetzteId
                Sql("insert into s_articles_details (articleID, ordernumber, active, kind) values (@p0, @p1, @p2, 1)", ArtikelId, CStr(Detail("number")), If(CBool(If(Detail("active"), False)), 1, 0))
                Dim DetailId As Long = LetzteId
                Sql("update s_articles set main_detail_id=@p1 where id=@p0", ArtikelId, DetailId)
                For Each Preis In If(Detail("prices"), New JArray)
                    Sql("insert into s_articles_prices (pricegroup, `from`, `to`, articleID, articledetailsID, price) values (@p0, 1, 'beliebig', @p1, @p2, @p3)", If(CStr(Preis("customerGroupKey")), "EK"), ArtikelId, DetailId, CDbl(If(Preis("price"), 0)))
                Next
                Senden(ctx, 201, Erfolg(New JObject From {{"id", ArtikelId}, {"location", req.Url.GetLeftPart(UriPartial.Authority) & "/api/articles/" & ArtikelId}}))
            Case "articles PUT"
                If Sql("select id from s_articles where id=@p0", Id).Rows.Count = 0 Then Senden(ctx, 404, Fehler("Article by id " & Id & " not found")) : Return
                If Body("name") IsNot Nothing Then Sql("update s_articles set name=@p1, changetime=now() where id=@p0", Id, CStr(Body("name")))
                If Body("active") IsNot Nothing Then Sql("update s_articles set active=@p1, changetime=now() where id=@p0", Id, If(CBool(Body("active")), 1, 0))
                Senden(ctx, 200, Erfolg(New JObject From {{"id", CLng(Id)}, {"location", req.Url.GetLeftPart(UriPartial.Authority) & "/api/articles/" & Id}}))
            Case Else
                Senden(ctx, 404, Fehler("Resource not found"))
        End Select
    End Sub
End Module
