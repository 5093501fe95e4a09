Imports System.IO
Imports MySql.Data.MySqlClient

''' <summary>
''' Shop version, REST API access (user AllerexAPI), cache clearing, media and thumbnails.
''' Failures return a text containing "!" (or False / 0) and are written to the log.
''' </summary>
Module mdlShopwareRest

    ''' <summary>
    ''' Stays 0 until Shopware5_APIGetVersion_HTTP succeeds. Until then
    ''' Shopware5_Delete140erThumbnail treats the shop as older than 5100 and uses the unhashed
    ''' thumbnail path.
    ''' </summary>
    Public SWVersionInteger As Integer = 0
    Public SWversionString As String = ""
    ''' <summary>
    ''' When this is not empty, API_Anfrage uses it with trailing slashes removed instead of
    ''' Shopadresse() &amp; "/api". The password below is filled the first time API_Anfrage runs
    ''' with it empty, and is then reused.
    ''' </summary>
    Public ShopwareAPIUrl As String = ""
    Public ShopwareAPIPassword As String = ""
    ' Set while a request on the shared ChilkatRest object runs; other callers wait for it.
    Public REST_EXECUTE As Boolean
    ' Per album id: thumbnails on (Boolean), settings row found (Boolean), sizes "WxH;WxH".
    Public ShopwareHashThumbnailCreate As New Hashtable
    ''' <summary>
    ''' Whether an album has an entry in this table is what Albumeinstellungen_Laden checks to
    ''' decide if the album was already loaded. The other two tables hold the values that are read
    ''' back.
    ''' </summary>
    Public ShopwareHashThumbnailSetting As New Hashtable
    Public ShopwareHashThumbnailsize As New Hashtable
    Public ShopwareThumbnail As ShopwareThumbnailStruktur
    ''' <summary>
    ''' -1 means the id has not been read yet. After a completed query it holds the id, or 0 when no
    ''' row exists, and it is never queried again. After an exception it stays -1, so the next read
    ''' tries again.
    ''' </summary>
    Private APIUserID As Integer = -1
    Private Const APIUser As String = "AllerexAPI"

    Public Enum ShopwareCacheAktionen
        LÖSCHEN
    End Enum

    Public Enum ShopwareCacheBereich
        HTTP
    End Enum

    Public Structure ShopwareThumbnailStruktur
        Dim ShopwareVersion As Integer
        Dim ArtNr As String
        Dim Dateiextension As String
        Dim AlbumId As Integer
        Dim FTPRootfolder As String
        Dim Dateiname_mit_Endung As String
        Dim Bildpfad_in_s_media As String
        Dim MediaID As Long
    End Structure

    Public Structure ShopwareMediumStruct
        Dim Beschreibung As String
        Dim Dateiname As String
        Dim userID As Integer
        Dim AlbumID As Integer
        Dim Datei_mit_Pfad As String
    End Structure

    ''' <summary>s_core_auth id of the API user, 0 when it cannot be read.</summary>
    Public ReadOnly Property ShopwareAPIUserID As Integer
        Get
            If APIUserID < 0 Then
                Try
                    Using cmd As New MySqlCommand("select id from s_core_auth where username=@user", MySQLVerbindung)
                        cmd.Parameters.AddWithValue("@user", APIUser)
                        Dim Wert As Object = cmd.ExecuteScalar()
                        ' An empty result and a database NULL both store 0. That cached 0 is then
                        ' returned on every later read.
                        APIUserID = If(IsNothing(Wert) OrElse IsDBNull(Wert), 0, CInt(Wert))
                    End Using
                Catch ex As Exception
                    Protokoll.WriteErrorEntry("ShopwareAPIUserID: " & ex.Message)
                    Return 0
                End Try
            End If
            Return APIUserID
        End Get
    End Property

    Private Function Shopadresse() As String
        ' Surrounding spaces and every trailing slash are removed, so callers always add their own
        ' "/". For example, " x/shop// " gives "x/shop".
        Return CStr(FBHashGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING)).Trim.TrimEnd("/"c)
    End Function

    ''' <summary>The API password, or an error text ending in "!!!".</summary>
    Public Function Shopware5_GetAPIPassword() As String
        Dim Kennwort As String = CStr(FBHashGetProgrammParameter("APIPassword", FBProgramParameterType.PASSWORD))
        ' A stored "!" counts as no password, just like an empty one. The error text ends in
        ' "!!!", which is what Shopware5_APIConnect checks for.
        If String.IsNullOrEmpty(Kennwort) OrElse Kennwort = "!" Then Return "Für den API Benutzer " & APIUser & " ist kein Kennwort hinterlegt!!!"
        Return Kennwort
    End Function

    ''' <summary>
    ''' Sends one request to the API (ShopwareAPIUrl, else Shopadresse/api). Returns "" and the
    ''' parsed answer, or an error text with "!".
    ''' </summary>
    Private Function API_Anfrage(Verb As String, Pfad As String, Anfrage As Chilkat.JsonObject, Antwort As Chilkat.JsonObject) As String
        Dim Http As New Chilkat.Http
        ChilkatGLOB_Unlock_and_initialize()
        If ShopwareAPIPassword = "" Then ShopwareAPIPassword = Shopware5_GetAPIPassword()
        Http.Login = APIUser
        Http.Password = ShopwareAPIPassword
        ' The USEDIGESTAUTH parameter chooses digest authentication; otherwise basic
        ' authentication is used.
        If CBool(FBHashGetProgrammParameter("USEDIGESTAUTH", FBProgramParameterType.BOOLEAN)) Then Http.DigestAuth = True Else Http.BasicAuth = True
        ' With ShopwareAPIUrl empty, a Shopadresse of "x/shop" and Pfad "version", this gives
        ' "x/shop/api/version".
        Dim URL As String = If(ShopwareAPIUrl <> "", ShopwareAPIUrl.TrimEnd("/"c), Shopadresse() & "/api") & "/" & Pfad
        ' Without a body the request is sent as is. With a body, Anfrage.Emit is sent as UTF-8
        ' application/json.
        Dim Resp As Chilkat.HttpResponse = If(IsNothing(Anfrage), Http.QuickRequest(Verb, URL), Http.PText(Verb, URL, Anfrage.Emit, "utf-8", "application/json", False, False))
        Dim Fehler As String = ""
        ' The checks run in this order: no response, then an HTTP status of 400 or more, then a
        ' body that is not JSON or whose "success" is not true. Antwort is loaded only when the
        ' status is below 400, so callers read their data from it after a "" result.
        If IsNothing(Resp) Then
            Fehler = "Keine Antwort von der Shop API!"
        ElseIf Resp.StatusCode >= 400 Then
            Fehler = "Die Shop API meldet Status " & Resp.StatusCode & "!"
        ElseIf Not Antwort.Load(Resp.BodyStr) OrElse Not Antwort.BoolOf("success") Then
            Fehler = "Die Antwort der Shop API ist kein Erfolg!"
        End If
        If Fehler <> "" Then
            ' The log entry adds the verb, the URL, the response body and Chilkat's LastErrorText.
            ' Callers only test whether the returned text is empty.
            Fehler &= " " & Verb & " " & URL & vbNewLine & If(IsNothing(Resp), "", Resp.BodyStr & vbNewLine) & Http.LastErrorText
            Protokoll.WriteErrorEntry(Fehler)
        End If
        Return Fehler
    End Function

    ''' <summary>Reads the version over api/version; sets SWversionString and SWVersionInteger.</summary>
    Public Function Shopware5_APIGetVersion_HTTP() As String
        Dim Antwort As New Chilkat.JsonObject
        Dim Fehler As String = API_Anfrage("GET", "version", Nothing, Antwort)
        If Fehler <> "" Then Return Fehler
        SWversionString = Antwort.StringOf("data.version")
        ' "5.6.9" gives 5690, "5.7.18" gives 5718.
        Dim Ziffern As String = New String(SWversionString.Where(Function(c) Char.IsDigit(c)).ToArray)
        ' More than four digits are cut off and fewer are padded with zeros. For example, "5.2"
        ' gives "52" and then 5200, and an empty version gives 0.
        If Ziffern.Length > 4 Then Ziffern = Ziffern.Substring(0, 4)
        SWVersionInteger = CInt(Val(Ziffern.PadRight(4, "0"c)))
        Protokoll.WriteEntry("Shopware Version über API: " & SWversionString & " (" & SWVersionInteger.ToString & ")", 999)
        Return SWversionString
    End Function

    Public Function Shopware5_APICacheleeren_HTTP(Aktion As ShopwareCacheAktionen, Bereich As ShopwareCacheBereich) As String
        Dim Antwort As New Chilkat.JsonObject
        ' For the HTTP area the request is DELETE caches/http.
        Dim Fehler As String = API_Anfrage("DELETE", "caches/" & Bereich.ToString.ToLower, Nothing, Antwort)
        Return If(Fehler <> "", Fehler, "Shopcache (" & Bereich.ToString & ") wurde geleert.")
    End Function

    ''' <summary>Connects the shared ChilkatRest object to the shop host with the API user.</summary>
    Public Function Shopware5_APIConnect() As Boolean
        Try
            ' A relative or malformed shop address makes Uri throw. The exception is logged below
            ' and the function returns False.
            Dim Adresse As New Uri(Shopadresse())
            ChilkatGLOB_Unlock_and_initialize()
            Dim Kennwort As String = Shopware5_GetAPIPassword()
            ' The password error text is thrown so that it reaches the log through the same catch
            ' as the connection errors.
            If Kennwort.EndsWith("!!!") Then Throw New Exception(Kennwort)
            ' TLS is used when the scheme is https, and the Uri supplies the default port when
            ' none is given. The last argument enables Chilkat's auto-reconnect.
            If Not ChilkatRest.Connect(Adresse.Host, Adresse.Port, Adresse.Scheme = "https", True) Then Throw New Exception(ChilkatRest.LastErrorText)
            Return ChilkatRest.SetAuthBasic(APIUser, Kennwort)
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Shopware5_APIConnect: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates (POST) or replaces (PUT) a medium with the same name and album over api/media.
    ''' Returns the media id, 0 on failure.
    ''' </summary>
    Public Function Shopware5_Media_Insert_or_Update(Medium As ShopwareMediumStruct) As Long
        Dim Antwort As New Chilkat.JsonObject
        Dim Anfrage As New Chilkat.JsonObject
        ' The search finds an existing medium by both name and album. The name is URL-escaped, and
        ' an id of 0 below is treated as no match.
        Dim Filter As String = "media?filter[0][property]=name&filter[0][value]=" & Uri.EscapeDataString(Medium.Dateiname) & "&filter[1][property]=albumId&filter[1][value]=" & Medium.AlbumID.ToString
        If API_Anfrage("GET", Filter, Nothing, Antwort) <> "" Then Return 0
        Dim MediaID As Long = Antwort.IntOf("data[0].id")
        Try
            Dim Endung As String = Path.GetExtension(Medium.Datei_mit_Pfad).TrimStart("."c).ToLower
            ' The file is read and encoded before anything is written to the shop. An unreadable
            ' file therefore returns 0 after only the lookup has been sent. For example, "a.JPG"
            ' becomes "data:image/jpeg;base64,…".
            Anfrage.UpdateString("file", "data:image/" & If(Endung = "jpg", "jpeg", Endung) & ";base64," & Convert.ToBase64String(File.ReadAllBytes(Medium.Datei_mit_Pfad)))
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Shopware5_Media_Insert_or_Update: " & ex.Message)
            Return 0
        End Try
        ' Only a new medium gets album, name, description and user. A PUT sends only the file, so
        ' an existing medium keeps its metadata. A Nothing description is sent as "".
        If MediaID = 0 Then
            Anfrage.UpdateInt("album", Medium.AlbumID)
            Anfrage.UpdateString("name", Medium.Dateiname)
            Anfrage.UpdateString("description", If(Medium.Beschreibung, ""))
            Anfrage.UpdateInt("userId", Medium.userID)
        End If
        ' Antwort is reused, and the successful POST or PUT reply replaces the lookup result
        ' before data.id is read.
        If API_Anfrage(If(MediaID = 0, "POST", "PUT"), "media" & If(MediaID = 0, "", "/" & MediaID.ToString), Anfrage, Antwort) <> "" Then Return 0
        Return Antwort.IntOf("data.id")
    End Function

    ''' <summary>Shopware 5.1+ stores "media/image/a.jpg" under three md5 based folders.</summary>
    Public Function Shopware5_GetRealMediaPath(Pfad As String) As String
        Dim p As String = Pfad.Replace("\", "/")
        Dim i As Integer = p.IndexOf("media/")
        ' A path without "media/" or without an extension is returned unchanged, including its
        ' original backslashes.
        If i < 0 OrElse Path.GetExtension(p) = "" Then Return Pfad
        p = p.Substring(i)
        Dim Teile() As String = p.Split("/"c)
        ' With six parts, the three folders before the file name (parts 2 to 4) are checked for
        ' being two characters long. If they are, the path is taken as already hashed and returned
        ' cut at "media/".
        If Teile.Length = 6 AndAlso Teile.Skip(Teile.Length - 4).Take(3).All(Function(t) t.Length = 2) Then Return p
        Dim Hash As String
        Using md5 = System.Security.Cryptography.MD5.Create()
            Hash = String.Concat(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(p)).Select(Function(b) b.ToString("x2")))
        End Using
        ' The MD5 is taken over the whole cut path in lower-case hex, and its first six characters
        ' become three folders. Every folder between the first two parts and the file name is
        ' dropped. For example, "media/image/thumbnail/a_140x140.jpg" becomes
        ' "media/image/h1/h2/h3/a_140x140.jpg".
        Dim Ergebnis As String = Teile(0) & "/" & Teile(1) & "/" & Hash.Substring(0, 2) & "/" & Hash.Substring(2, 2) & "/" & Hash.Substring(4, 2) & "/" & Teile.Last
        ' Every "/ad/" segment in the result is replaced by "/g0/", including one produced by the
        ' hash.
        Return Ergebnis.Replace("/ad/", "/g0/")
    End Function

    Private Sub Albumeinstellungen_Laden(AlbumId As Integer)
        If ShopwareHashThumbnailSetting.ContainsKey(AlbumId) Then Exit Sub
        Dim Erzeugen As Boolean = False, Groessen As String = ""
        Try
            Using cmd As New MySqlCommand("select create_thumbnails, thumbnail_size from s_media_album_settings where albumID=@album", MySQLVerbindung)
                cmd.Parameters.AddWithValue("@album", AlbumId)
                Using rd = cmd.ExecuteReader()
                    If rd.Read() Then
                        ' Only a create_thumbnails value of 1 turns thumbnails on.
                        Erzeugen = CInt(rd(0)) = 1
                        Groessen = rd(1).ToString
                        ShopwareHashThumbnailSetting(AlbumId) = True
                    Else
                        ' When no settings row exists, the album is cached with thumbnails off and
                        ' an empty size list.
                        ShopwareHashThumbnailSetting(AlbumId) = False
                    End If
                End Using
            End Using
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Thumbnaileinstellungen für Album " & AlbumId.ToString & ": " & ex.Message)
        End Try
        ' After an exception these defaults are still written, but no settings flag is stored, so
        ' the next call queries the database again.
        ShopwareHashThumbnailCreate(AlbumId) = Erzeugen
        ShopwareHashThumbnailsize(AlbumId) = Groessen
    End Sub

    Public Function Shopware5_HashGetThumbnailCreate(AlbumId As Integer) As Boolean
        Albumeinstellungen_Laden(AlbumId)
        Return CBool(ShopwareHashThumbnailCreate(AlbumId))
    End Function

    ''' <summary>The album's thumbnail sizes, e.g. "200x200;600x600".</summary>
    Public Function Shopware5_HashGetThumbnailSize(AlbumId As Integer) As String
        Albumeinstellungen_Laden(AlbumId)
        Return CStr(ShopwareHashThumbnailsize(AlbumId))
    End Function

    ''' <summary>
    ''' Has the shop build the thumbnails: from 5100 by media id over the CSGenerateThumnailsFromMediaID
    ''' controller, before that per size over the connector script resizesingleimage4.php.
    ''' </summary>
    Public Function Shopware5_GenerateThumbnail(Thumbnail As ShopwareThumbnailStruktur) As Boolean
        Dim Aufrufe As New List(Of String)
        ' From 5100 on, one call per medium is made; below that, one call per configured size.
        If Thumbnail.ShopwareVersion >= 5100 Then
            Aufrufe.Add(Shopadresse() & "/CSGenerateThumnailsFromMediaID?mediaId=" & Thumbnail.MediaID.ToString & "&albumId=" & Thumbnail.AlbumId.ToString)
        Else
            Dim Skript As String = Shopadresse() & "/engine/connectors/scswflex/" & CStr(FBHashGetProgrammParameter("FTPCRYPTOFOLDER", FBProgramParameterType.STRING)) & "/resizesingleimage4.php?filename=media/image/" & Thumbnail.Dateiname_mit_Endung
            ' Entries without "x" are skipped. For example, "200x200;600x600" gives two calls,
            ' w=200&h=200 and w=600&h=600. An empty size list makes no calls, and the function
            ' returns True.
            For Each Groesse In Shopware5_HashGetThumbnailSize(Thumbnail.AlbumId).Split(";"c).Where(Function(g) g.Contains("x"))
                Aufrufe.Add(Skript & "&subfolder=&w=" & Groesse.Split("x"c)(0) & "&h=" & Groesse.Split("x"c)(1) & "&destext=jpg&format=jpeg")
            Next
        End If
        ChilkatHTTP_Unlock_and_initialize()
        Dim Http As New Chilkat.Http
        Dim Ok As Boolean = True
        ' Every URL is called even after a failure. The result is False if any reply was not
        ' "success", ignoring case and surrounding whitespace.
        For Each URL In Aufrufe
            Dim Antwort As String = Http.QuickGetStr(URL)
            If IsNothing(Antwort) OrElse Antwort.Trim.ToLower <> "success" Then
                Protokoll.WriteErrorEntry("Thumbnails für " & Thumbnail.ArtNr & " konnten nicht erzeugt werden: " & URL & vbNewLine & Antwort & Http.LastErrorText)
                Ok = False
            End If
        Next
        Return Ok
    End Function

    ''' <summary>Deletes the 140x140 thumbnail of a picture ("media/image/a.jpg") on the FTP server.</summary>
    Public Function Shopware5_Delete140erThumbnail(FTPRootfolder As String, Bildpfad As String) As Boolean
        ' For example, "media/image/a.jpg" gives "media/image/thumbnail/a_140x140.jpg".
        ' Backslashes from GetDirectoryName are turned into slashes.
        Dim Thumbnail As String = Path.GetDirectoryName(Bildpfad).Replace("\", "/") & "/thumbnail/" & Path.GetFileNameWithoutExtension(Bildpfad) & "_140x140" & Path.GetExtension(Bildpfad)
        ' From 5100 the thumbnail path is mapped to its hashed folders before it is deleted.
        If SWVersionInteger >= 5100 Then Thumbnail = Shopware5_GetRealMediaPath(Thumbnail)
        Return ChilkatFTP.DeleteRemoteFile(FTPRootfolder & "/" & Thumbnail)
    End Function

End Module
