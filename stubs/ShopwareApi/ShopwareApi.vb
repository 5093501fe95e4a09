' Stand-in for the shop's REST API (Shopware 5): answers the calls ObveZo makes and writes what they
' change to the shop's MariaDB database. Basic auth only.
' Start: mono ShopwareApi.exe [port=8089] [MySQL connection string] [API password, empty = any]
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq

Module ShopwareApi
    Private Verbindung As String = "Server=localhost;Database=shopware;Uid=root;SslMode=none"
    Private Kennwort As String = ""
    Private LetzteId As Long

    Sub Main(args() As String)
        Dim Port As String = If(args.Length > 0, args(0), "8089")
        If args.Length > 1 Then Verbindung = args(1)
        If args.Length > 2 Then Kennwort = args(2)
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

    Private Function Angemeldet(req As HttpListenerRequest) As Boolean
        Dim a = req.Headers("Authorization")
        If a Is Nothing OrElse Not a.StartsWith("Basic ") Then Return False
        Dim Teile = Encoding.UTF8.GetString(Convert.FromBase64String(a.Substring(6))).Split({":"c}, 2)
        Return Teile(0) <> "" AndAlso (Kennwort = "" OrElse (Teile.Length = 2 AndAlso Teile(1) = Kennwort))
    End Function

    ' "data:image/jpeg;base64,..." gives the bytes and "jpg".
    Private Function Datei(Wert As String, ByRef Endung As String) As Byte()
        Dim m = Regex.Match(If(Wert, ""), "^data:[^/]+/([^;]+);base64,(.*)$", RegexOptions.Singleline)
        If Not m.Success Then Throw New Exception("file must be a base64 data URI")
        Endung = If(m.Groups(1).Value = "jpeg", "jpg", m.Groups(1).Value)
        Return Convert.FromBase64String(m.Groups(2).Value)
    End Function

    Private Sub Bearbeiten(ctx As HttpListenerContext)
        Dim req = ctx.Request
        Dim Pfad As String = Regex.Replace(req.Url.AbsolutePath, "/+", "/").TrimEnd("/"c)
        ' Thumbnail controller that the program uploads to the shop; the stand-in only confirms.
        Console.WriteLine(req.HttpMethod & " " & Pfad)
        If Pfad.EndsWith("/CSGenerateThumnailsFromMediaID") Then Senden(ctx, 200, "success", "text/plain") : Return
        ' Version script that the program uploads to the shop's connector folder.
        If Pfad.EndsWith("/getVersion56.php") Then Senden(ctx, 200, "5.7.18", "text/plain") : Return
        Dim m = Regex.Match(Pfad, "/api/(\w+)(?:/([^/]+))?$")
        If Not m.Success Then Senden(ctx, 404, Fehler("Resource not found")) : Return
        If Not Angemeldet(req) Then
            ctx.Response.AddHeader("WWW-Authenticate", "Basic realm=""Shopware REST-API""")
            Senden(ctx, 401, Fehler("Invalid or missing auth")) : Return
        End If
        Dim Text As String = New StreamReader(req.InputStream, Encoding.UTF8).ReadToEnd
        Dim Body As JObject = If(Text.Trim = "", New JObject, JObject.Parse(Text))
        Dim Id As String = m.Groups(2).Value
        Dim t As DataTable
        Select Case m.Groups(1).Value.ToLower & " " & req.HttpMethod
            Case "version GET"
                Senden(ctx, 200, Erfolg(New JObject From {{"version", "5.7.18"}, {"revision", "stand-in"}}))
            Case "caches DELETE", "generatearticleimages PUT"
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
                Senden(ctx, 201, Erfolg(New JObject From {{"id", LetzteId}, {"location", req.Url.GetLeftPart(UriPartial.Authority) & "/api/media/" & LetzteId}}))
            Case "media PUT", "media DELETE"
                If Sql("select id from s_media where id=@p0", Id).Rows.Count = 0 Then Senden(ctx, 404, Fehler("Media by id " & Id & " not found")) : Return
                If req.HttpMethod = "DELETE" Then
                    Sql("delete from s_media where id=@p0", Id)
                    Senden(ctx, 200, Erfolg()) : Return
                End If
                If Body("file") IsNot Nothing Then
                    Dim Endung As String = ""
                    Dim Bytes = Datei(CStr(Body("file")), Endung)
                    Sql("update s_media set extension=@p1, file_size=@p2, path=concat(left(path, length(path)-length(extension)), @p1) where id=@p0", Id, Endung, Bytes.Length)
                End If
                Senden(ctx, 200, Erfolg(New JObject From {{"id", CLng(Id)}, {"location", req.Url.GetLeftPart(UriPartial.Authority) & "/api/media/" & Id}}))

            Case "orders GET"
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
                t = Sql("select a.id, a.name, a.active, d.ordernumber from s_articles a left join s_articles_details d on d.id=a.main_detail_id where " & If(Nummer, "d.ordernumber", "a.id") & "=@p0", Id)
                If t.Rows.Count = 0 Then Senden(ctx, 404, Fehler("Article by id " & Id & " not found")) : Return
                Dim a = Json(t.Rows(0))
                a("mainDetail") = New JObject From {{"number", a("ordernumber")}}
                a.Remove("ordernumber")
                Senden(ctx, 200, Erfolg(a))
            Case "articles POST"
                Dim Detail = If(Body("mainDetail"), New JObject)
                If Sql("select id from s_articles_details where ordernumber=@p0", CStr(Detail("number"))).Rows.Count > 0 Then Senden(ctx, 400, Fehler("Ordernumber " & CStr(Detail("number")) & " is already taken")) : Return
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
