' A WinForms test dialog for a Shopware 5 REST API connection, built on Chilkat HTTP and JSON
' objects. One handler fills the form from stored program parameters, and another checks the
' credentials with a single GET on api/version. The main handler posts a chosen JPEG as new media,
' replaces it with a second JPEG through a PUT on the returned id, and then deletes it. Every step
' appends its outcome to one status string, which ends up in TxtAusgabeprotokoll and in the
' Protokoll log. The auth mode comes from two radio buttons, and ChkMaxDiag raises the shared log
' level that switches on extra logging and a Chilkat session log.
Imports System.Drawing.Imaging
Imports Chilkat

''' <summary>
''' Holds only event handlers and keeps no fields of its own. State lives in the form controls and
''' in program-wide values such as Protokoll_Protokollierstufe, ChilkatJSON and CommonAppDataFolder.
''' </summary>
Public Class FrmShopware5Rest_ApiTest

    ''' <summary>
    ''' Prefills the connection fields. Shop address and encrypted password are read from the
    ''' APPPARAMETER section, and the user name is fixed. The plain password box is emptied.
    ''' </summary>
    Private Sub CmdDatenHolen_Click(sender As Object, e As EventArgs) Handles CmdDatenHolen.Click
        Me.TxtShopadresse.Text = FBGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Me.TxtAPIUsername.Text = "AllerexAPI"
        Me.TxtAPIPasswortAusProtokoll.Text = FBGetProgrammParameter("APIPASSWORD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' The other handlers use the encrypted field whenever it is non-empty, so after this
        ' button the plain password box would be ignored anyway.
        Me.TxtAPIPAsswort.Text = ""
        ' 2 Rest Calls hintereinander...
        ' 1. API Aufrufverbindung testen
        ' 2. Bild hochladen und gleicher wieder löschen
        ' Dann sieht man alles im Protokoll
    End Sub

    ''' <summary>
    ''' Each of the two handlers unchecks the other button when its own becomes checked, so at most
    ''' one auth mode is selected. If neither is checked, the request handlers take their Digest
    ''' branch, because they test only RadAuthBasic.
    ''' </summary>
    Private Sub RadAuthDigest_CheckedChanged(sender As Object, e As EventArgs) Handles RadAuthDigest.CheckedChanged
        If Me.RadAuthDigest.Checked = True Then
            Me.RadAuthBasic.Checked = False
        End If
    End Sub
    Private Sub RadAuthBasic_CheckedChanged(sender As Object, e As EventArgs) Handles RadAuthBasic.CheckedChanged
        If Me.RadAuthBasic.Checked = True Then
            Me.RadAuthDigest.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Checks address and credentials with one GET on api/version. The button turns light green on
    ''' success and light pink on failure. The status text goes to the output box and to the log
    ''' either way.
    ''' </summary>
    Private Sub CmdApiAnmeldung_Click(sender As Object, e As EventArgs) Handles CmdApiAnmeldung.Click
        Dim Shopadresse As String
        Dim objHttp As New Chilkat.Http
        Dim LOK_HTTP_Success As Boolean
        Dim BodyStatusanzeige As String = ""
        Dim LOK_API_KENNWORT As String
        Dim bufferSb As New Chilkat.StringBuilder
        Dim jsonMediaResponse As New Chilkat.JsonObject()
        ' Both Chilkat helpers run before the first request so the Http and JsonObject instances
        ' are initialized. The upload handler does the same.
        Call ChilkatGLOB_Unlock_and_initialize()
        Call ChilkatHTTP_Unlock_and_initialize()
        ' The address is trimmed, lowercased and given a trailing slash, so the API path can be
        ' appended directly. Example: " Shop.Test " becomes "shop.test/" and then
        ' "shop.test/api/version". An address ending in a backslash counts as terminated, so no
        ' slash is added. Lowercasing also applies to any path part of the address.
        Shopadresse = Me.TxtShopadresse.Text.Trim.ToLower

        If Not Shopadresse.EndsWith("/") And Not Shopadresse.EndsWith("\") Then
            Shopadresse = Shopadresse & "/"
        End If

        ' The password source is picked by whether the encrypted field has text. A non-empty
        ' encrypted field always wins over the plain one, and the status text records which source
        ' was used.
        If Me.TxtAPIPasswortAusProtokoll.Text <> "" Then
            BodyStatusanzeige = "Das API Kennwort kommt aus dem verschlüsselten Langtext" & vbNewLine
            LOK_API_KENNWORT = Text_Entschluesseln("ENCRYPTION_KEY_PLACEHOLDER", Me.TxtAPIPasswortAusProtokoll.Text, True)
        Else
            BodyStatusanzeige = "Das API Kennwort kommt direkt aus dem eingegebenen Kennworttext" & vbNewLine
            LOK_API_KENNWORT = Me.TxtAPIPAsswort.Text
        End If
        objHttp.Login = Me.TxtAPIUsername.Text.Trim
        objHttp.Password = LOK_API_KENNWORT
        BodyStatusanzeige = BodyStatusanzeige & "Benutzername: " & Me.TxtAPIUsername.Text.Trim & vbNewLine
        ' Only one auth flag is set on this fresh Http object, and the other keeps its default.
        ' The upload handler instead sets both flags explicitly.
        If Me.RadAuthBasic.Checked = True Then
            objHttp.BasicAuth = True
            BodyStatusanzeige = BodyStatusanzeige & "Authentifizierung über BasicAuth" & vbNewLine
        Else
            objHttp.DigestAuth = True
            BodyStatusanzeige = BodyStatusanzeige & "Authentifizierung über DigestAuth" & vbNewLine
        End If

        'https://developers.shopware.com/developers-guide/rest-api/#getting-data
        LOK_HTTP_Success = objHttp.QuickGetSb(Shopadresse & "api/version", bufferSb)
        ' QuickGetSb reports transport or HTTP failure through its Boolean result. On failure,
        ' LastErrorText carries Chilkat's detail, and the code falls through to the pink ending
        ' below.
        If LOK_HTTP_Success = False Then
            BodyStatusanzeige = BodyStatusanzeige & "Ein Fehler ist aufgetreten beim Versuch die Shopwareversion auszulesen: " & vbNewLine
            BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/version" & vbNewLine
            BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText
        Else
            ' The response body in bufferSb is parsed and re-emitted with indentation (EmitCompact
            ' False), so the version JSON is readable in the output box.
            jsonMediaResponse.LoadSb(bufferSb)
            jsonMediaResponse.EmitCompact = False
            BodyStatusanzeige = BodyStatusanzeige & "Das ist der Aufruf:" & vbNewLine
            BodyStatusanzeige = BodyStatusanzeige & Shopadresse & "api/version" & vbNewLine
            BodyStatusanzeige = BodyStatusanzeige & "Ergebnis Body: " & vbNewLine
            BodyStatusanzeige = BodyStatusanzeige & jsonMediaResponse.Emit & vbNewLine
            ' The success path colors the button, writes output and log, and leaves early. This
            ' keeps the pink ending below for failures only.
            Me.CmdApiAnmeldung.BackColor = System.Drawing.Color.LightGreen
            Me.TxtAusgabeprotokoll.Text = BodyStatusanzeige
            Call Protokoll.WriteEntry(BodyStatusanzeige, Protokollstufen.Information)
            Exit Sub
        End If

        ' Reached only when the GET failed.
        Me.CmdApiAnmeldung.BackColor = System.Drawing.Color.LightPink
        Me.TxtAusgabeprotokoll.Text = BodyStatusanzeige
        Call Protokoll.WriteEntry(BodyStatusanzeige, Protokollstufen.Information)
    End Sub

    ''' <summary>
    ''' Lets the user pick the JPEG that the upload test creates as new media. The chosen file is
    ''' shown in PBoxBildNeuanlage.
    ''' </summary>
    Private Sub CmdbildNauanlage_Click(sender As Object, e As EventArgs) Handles CmdBildNeuanlage.Click
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.DefaultExt = "jpg"
        Try
            ' If setting the start folder throws, the dialog starts at C:\ instead.
            openFileDialog1.InitialDirectory = "C:\Windows\Web\Wallpaper\Theme1"
        Catch errspec As System.Exception
            openFileDialog1.InitialDirectory = "C:\"
        End Try

        ' Only .jpg files are offered. This matches the fixed data:image/jpeg prefix that the
        ' upload handler puts in front of the Base64 data.
        openFileDialog1.Filter = "JPG Dateien (*.jpg)|*.jpg"
        openFileDialog1.Multiselect = False
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Me.TxtBildNeuanlage.Text = openFileDialog1.FileName
            Try
                ' Image.FromFile keeps the file open for as long as the image lives. The previous
                ' preview is therefore disposed before it is replaced, which releases its file
                ' handle and GDI resources.
                Dim LokBild As System.Drawing.Image = System.Drawing.Image.FromFile(Me.TxtBildNeuanlage.Text.Trim)
                If Me.PBoxBildNeuanlage.Image IsNot Nothing Then Me.PBoxBildNeuanlage.Image.Dispose()
                Me.PBoxBildNeuanlage.Image = LokBild
            Catch errspec As System.Exception
                ' If the preview cannot be loaded, the path still stays in the text box. The
                ' upload handler checks only that the file exists, so it would still send this
                ' file.
                Me.TxtAusgabeprotokoll.Text = "Bild kann nicht geladen werden: " & errspec.Message
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Runs a full create, replace and delete cycle against api/media. Every failure branch appends
    ''' details and jumps to, or falls through to, Schluss. Only complete success exits early.
    ''' LOK_Media_ID starts at 0 and holds the shop's media id once one is known. Schluss uses it to
    ''' warn that media may be left behind.
    ''' </summary>
    Private Sub CmdPictureUpload_Click(sender As Object, e As EventArgs) Handles CmdPictureUpload.Click
        Dim Shopadresse As String
        Dim objHttp As New Chilkat.Http
        Dim LOK_SingleOrderResponse As HttpResponse
        Dim BodyStatusanzeige As String = ""
        Dim LOK_API_KENNWORT As String
        Dim jsonMediaResponse As New Chilkat.JsonObject()
        Dim StringBuilder As New Chilkat.StringBuilder
        Dim SB_ResponseBody As New Chilkat.StringBuilder
        Dim LokStr As String, LOK_Media_ID As Integer
        ' Both image paths must be filled and must exist before anything is sent. Otherwise only a
        ' message is built, and the code goes straight to Schluss with LOK_Media_ID still 0, so no
        ' leftover warning appears.
        If Me.TxtBildNeuanlage.Text.Trim = "" Then
            BodyStatusanzeige = "Kein Bild zum neu anlegen hinterlegt." & vbNewLine
        ElseIf System.IO.File.Exists(Me.TxtBildNeuanlage.Text.Trim) = False Then
            BodyStatusanzeige = "Das Bild: " & Me.TxtBildNeuanlage.Text.Trim & " für die Neuanlage existiert an dem angegebenen Link nicht." & vbNewLine
        ElseIf Me.TxtBildErsetzen.Text.Trim = "" Then
            BodyStatusanzeige = "Kein Bild zum Ersetzen hinterlegt." & vbNewLine
        ElseIf System.IO.File.Exists(Me.TxtBildErsetzen.Text.Trim) = False Then
            BodyStatusanzeige = "Das Bild: " & Me.TxtBildErsetzen.Text.Trim & " zum Ersetzen existiert an dem angegebenen Link nicht." & vbNewLine
        Else
            ' The output box is cleared so that the message shown between steps starts with this
            ' run.
            Me.TxtAusgabeprotokoll.Text = ""
            Call ChilkatGLOB_Unlock_and_initialize()
            Call ChilkatHTTP_Unlock_and_initialize()
            Shopadresse = Me.TxtShopadresse.Text.Trim.ToLower

            If Not Shopadresse.EndsWith("/") And Not Shopadresse.EndsWith("\") Then
                Shopadresse = Shopadresse & "/"
            End If
            ' The password is chosen the same way as in the version check. It is kept in this
            ' local so the PUT step can reuse it.
            Dim LP_MagentoAPIPasword As String
            If Me.TxtAPIPasswortAusProtokoll.Text <> "" Then
                BodyStatusanzeige = "Das API Kennwort kommt aus dem verschlüsselten Langtext" & vbNewLine
                LP_MagentoAPIPasword = Text_Entschluesseln("ENCRYPTION_KEY_PLACEHOLDER", Me.TxtAPIPasswortAusProtokoll.Text, True)
            Else
                BodyStatusanzeige = "Das API Kennwort kommt direkt aus dem eingegebenen Kennworttext" & vbNewLine
                LP_MagentoAPIPasword = Me.TxtAPIPAsswort.Text
            End If

            ' At the NurZumTesten level, the Chilkat session log is deleted first and then set, so
            ' the file that Schluss points to comes from this run. A failed delete is ignored.
            objHttp.ClearHeaders()
            If Protokoll_Protokollierstufe = Protokollstufen.NurZumTesten Then
                If System.IO.File.Exists(CommonAppDataFolder & "\Protokoll\httpSessionLog.txt") Then
                    Try
                        System.IO.File.Delete(CommonAppDataFolder & "\Protokoll\httpSessionLog.txt")
                    Catch errspec As System.Exception
                    End Try
                End If
                objHttp.SessionLogFilename = CommonAppDataFolder & "\Protokoll\httpSessionLog.txt"
            End If
            objHttp.Login = Me.TxtAPIUsername.Text.Trim
            objHttp.Password = LP_MagentoAPIPasword
            BodyStatusanzeige = BodyStatusanzeige & "Benutzername: " & Me.TxtAPIUsername.Text.Trim & vbNewLine
            If Me.RadAuthBasic.Checked = True Then
                objHttp.DigestAuth = False
                objHttp.BasicAuth = True
                BodyStatusanzeige = BodyStatusanzeige & "Authentifizierung über BasicAuth" & vbNewLine
            Else
                objHttp.BasicAuth = False
                objHttp.DigestAuth = True
                BodyStatusanzeige = BodyStatusanzeige & "Authentifizierung über DigestAuth" & vbNewLine
            End If
            ' The wait cursor is reset on the success exit and at Schluss.
            Cursor.Current = Cursors.WaitCursor
            jsonMediaResponse.Clear()
            StringBuilder.Clear()
            ' The media body is the first image as a Base64 data URI, plus fixed album,
            ' description, user id and name. The fixed name is also the value that
            ' CmdPictureDelete_Click searches for in s_media.
            jsonMediaResponse.UpdateString("file", "data:image/jpeg;base64," & ConvertFileToBase64(Me.TxtBildNeuanlage.Text))
            jsonMediaResponse.UpdateInt("album", -1) ' -10 für Kategorien -1 für Artikel
            jsonMediaResponse.UpdateString("description", "ALLEREXAPI_TESTDATEI")
            ' The status text labels this user id 55 as fictitious.
            jsonMediaResponse.UpdateInt("userId", 55)
            jsonMediaResponse.UpdateString("name", "111ALLEREXAPITESTDATEI")
            ' The whole request, including the full Base64 data, is logged at the NurZumTesten
            ' level. The URL is appended directly after the JSON without a line break.
            LokStr = "Post Befehl für das Bild:" & vbNewLine
            LokStr = LokStr & jsonMediaResponse.Emit
            LokStr = LokStr & Shopadresse & "api/media"
            Call Protokoll.WriteEntry(LokStr, Protokollstufen.NurZumTesten)
            ' PostJson3 sends the JSON with the given content type and returns a response object.
            ' LastMethodSuccess is False when the request could not be completed. In that case the
            ' response may be Nothing, which is why the failure branch checks for Nothing before
            ' reading Header and BodyStr.
            LOK_SingleOrderResponse = objHttp.PostJson3(Shopadresse & "api/media", "application/json", jsonMediaResponse)
            If objHttp.LastMethodSuccess = False Then
                BodyStatusanzeige = BodyStatusanzeige & "Ein Fehler ist aufgetreten beim Versuch ein Bild anzulegen: " & vbNewLine
                BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media" & vbNewLine
                BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildNeuanlage.Text & vbNewLine
                BodyStatusanzeige = BodyStatusanzeige & "description: ALLEREXAPI_TESTDATEI" & vbNewLine
                BodyStatusanzeige = BodyStatusanzeige & "userID: 55  (fiktiv)" & vbNewLine
                BodyStatusanzeige = BodyStatusanzeige & "name: 111ALLEREXAPITESTDATEI" & vbNewLine
                BodyStatusanzeige = BodyStatusanzeige & "albumID: -1 (Artikel)" & vbNewLine
                If LOK_SingleOrderResponse IsNot Nothing Then
                    BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "Response: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                End If
                BodyStatusanzeige = BodyStatusanzeige & "PostHTTP Fehler: " & vbNewLine
                BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText
            Else
                BodyStatusanzeige = BodyStatusanzeige & "Der Statuscode als Antwort auf den Befehl zum Anlegen eines Bildes lautet: " & LOK_SingleOrderResponse.StatusCode.ToString & vbNewLine
                ' The request went through, but the shop answered with an error status. For
                ' example, 401 for wrong credentials lands here with header and body attached.
                If LOK_SingleOrderResponse.StatusCode >= 400 Then
                    BodyStatusanzeige = BodyStatusanzeige & "Ein Fehler ist aufgetreten beim Versuch ein Bild anzulegen: Der zurückgegebene Statuscode ist >=400, das deutet auf einen Fehler hin. " & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media" & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildNeuanlage.Text & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "description: ALLEREXAPI_TESTDATEI" & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "userID: 55  (fiktiv)" & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "name: 111ALLEREXAPITESTDATEI" & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "albumID: -1 (Artikel)" & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "Responsebody: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & "PostHTTP Fehler: " & vbNewLine
                    BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText
                Else
                    ' The reply body is parsed into the shared ChilkatJSON object, not the local
                    ' one, and that object is cleared first. Only an exception reaches the Catch.
                    ' LoadSb's own Boolean result is not checked, so an unparsable body goes on to
                    ' the success test below.
                    LOK_SingleOrderResponse.GetBodySb(SB_ResponseBody)
                    ChilkatJSON.Clear()
                    Try
                        ChilkatJSON.LoadSb(SB_ResponseBody)
                    Catch errspec As System.Exception
                        BodyStatusanzeige = BodyStatusanzeige & "Es gab einen Fehler beim Versuch die Rückgabedaten: " & SB_ResponseBody.ToString & " in ein JSON Object zu übernehmen." & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildNeuanlage.Text & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "description: ALLEREXAPI_TESTDATEI" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "userID: 55  (fiktiv)" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "name: 111ALLEREXAPITESTDATEI" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "albumID: -1 (Artikel)" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "Responsebody: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "PostHTTP Fehler: " & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText
                        BodyStatusanzeige = BodyStatusanzeige & errspec.Message & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "JSONFEHLER: " & ChilkatJSON.LastErrorText & vbNewLine
                        ' GoTo leaves all the nested branches at once and jumps to the shared
                        ' failure ending.
                        GoTo Schluss
                    End Try
                    jsonMediaResponse.EmitCompact = False
                    ' The shop's reply must carry a top-level success flag. When that flag is
                    ' missing or false, BoolOf gives False.
                    If ChilkatJSON.BoolOf("success") = False Then
                        BodyStatusanzeige = "Es gab einen Fehler beim Versuch die Mediendatei anzulegen (Die Antwort des Shops war false, JSON Antwort=false)" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildNeuanlage.Text & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "description: ALLEREXAPI_TESTDATEI" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "userID: 55  (fiktiv)" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "name: 111ALLEREXAPITESTDATEI" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "albumID: -1 (Artikel)" & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "HTTPResponseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "HTTPResponsebody: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                        BodyStatusanzeige = BodyStatusanzeige & "JSONFEHLER: " & ChilkatJSON.LastErrorText & vbNewLine
                    Else
                        ' The new media id is read from the path data.id, and a missing member
                        ' gives 0. Example: the body {"success":true,"data":{"id":731}} gives 731,
                        ' so the next requests go to api/media/731.
                        LOK_Media_ID = ChilkatJSON.IntOf("data.id")
                        If LOK_Media_ID <= 0 Then
                            BodyStatusanzeige = BodyStatusanzeige & "Die MedienID ist : " & LOK_Media_ID.ToString & " - kleiner bzw Null, das kann / darf nicht sein." & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media" & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildNeuanlage.Text & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "description: ALLEREXAPI_TESTDATEI" & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "userID: 55  (fiktiv)" & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "name: 111ALLEREXAPITESTDATEI" & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "albumID: -1 (Artikel)" & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "HTTPResponseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "HTTPResponsebody: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "JSONFEHLER: " & ChilkatJSON.LastErrorText & vbNewLine
                        Else
                            BodyStatusanzeige = BodyStatusanzeige & "Die Mediendatei hat die Nummer: " & LOK_Media_ID.ToString & " alles in Ordnung" & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "Mediendatei wird nun mit einer anderen ersetzt." & vbNewLine
                            ' The status so far is shown, and a modal message box pauses the flow.
                            ' This lets the user see the new media in the shop backend before it
                            ' is replaced.
                            Me.TxtAusgabeprotokoll.Text = BodyStatusanzeige
                            MessageBox.Show("Schauen Sie nun im Backend vom Shop - da gibt es in der Medienverwaltung ein neues Bild bei Artikeln mit dem Namen: 111ALLEREXAPITESTDATEI" & System.Environment.NewLine & "Dieses Bild NICHT manuell löschen!")
                            BodyStatusanzeige = BodyStatusanzeige & vbNewLine & vbNewLine & "*****************************" & vbNewLine & vbNewLine
                            BodyStatusanzeige = BodyStatusanzeige & "Bild wird nun ersetzt..." & vbNewLine & vbNewLine

                            ' The same Http object is reused for the replace step. Headers are
                            ' cleared and the JSON body is rebuilt with only the second image as
                            ' its file member.
                            objHttp.ClearHeaders()
                            jsonMediaResponse.Clear()
                            StringBuilder.Clear()
                            jsonMediaResponse.UpdateString("file", "data:image/jpeg;base64," & ConvertFileToBase64(Me.TxtBildErsetzen.Text))
                            ' The login for the replace request is read from TxtAPIUsername, like
                            ' the create request. The password and the auth choice are also taken
                            ' from the form.
                            objHttp.Login = Me.TxtAPIUsername.Text.Trim
                            objHttp.Password = LP_MagentoAPIPasword
                            If Me.RadAuthBasic.Checked = True Then
                                objHttp.DigestAuth = False
                                objHttp.BasicAuth = True
                                BodyStatusanzeige = BodyStatusanzeige & "Authentifizierung über BasicAuth" & vbNewLine
                            Else
                                objHttp.BasicAuth = False
                                objHttp.DigestAuth = True
                                BodyStatusanzeige = BodyStatusanzeige & "Authentifizierung über DigestAuth" & vbNewLine
                            End If
                            ' The replace request is logged only at the NurZumTesten level.
                            If Protokoll_Protokollierstufe = Protokollstufen.NurZumTesten Then
                                LokStr = "Put (Aktualisieren) Befehl für das Bild:" & vbNewLine
                                LokStr = LokStr & jsonMediaResponse.Emit & vbNewLine
                                LokStr = LokStr & "Put: " & Shopadresse & "api/media/" & LOK_Media_ID.ToString & vbNewLine
                                LokStr = LokStr & "CharacterSet: " & "utf-8"
                                Call Protokoll.WriteEntry(LokStr, Protokollstufen.Information)
                            End If

                            ' PText sends the JSON text as the body of a PUT to the media id found
                            ' above, in UTF-8 with content type application/json. The last two
                            ' arguments are Chilkat's MD5 and gzip flags, and both are off.
                            LOK_SingleOrderResponse = objHttp.PText("PUT", Shopadresse & "api/media/" & LOK_Media_ID.ToString, jsonMediaResponse.Emit, "utf-8", "application/json", False, False)
                            If objHttp.LastMethodSuccess = False Then
                                BodyStatusanzeige = BodyStatusanzeige & "Ein Fehler ist aufgetreten beim Versuch ein Bild zu ersetzen: " & vbNewLine
                                BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media/" & LOK_Media_ID.ToString & vbNewLine
                                BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildErsetzen.Text & vbNewLine
                                If LOK_SingleOrderResponse IsNot Nothing Then
                                    BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                                    BodyStatusanzeige = BodyStatusanzeige & "Response: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                                End If
                                BodyStatusanzeige = BodyStatusanzeige & "PostHTTP Fehler: " & vbNewLine
                                BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText & vbNewLine
                            Else
                                BodyStatusanzeige = BodyStatusanzeige & "Der Statuscode als Antwort auf den Befehl zum Ersetzen eines Bildes lautet: " & LOK_SingleOrderResponse.StatusCode.ToString & vbNewLine
                                ' As with the create step, an error status is reported with the
                                ' response header and body.
                                If LOK_SingleOrderResponse.StatusCode >= 400 Then
                                    BodyStatusanzeige = BodyStatusanzeige & "Ein Fehler ist aufgetreten beim Versuch ein Bild anzulegen: Der zurückgegebene Statuscode ist >=400, das deutet auf einen Fehler hin. " & vbNewLine
                                    BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media" & vbNewLine
                                    BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildErsetzen.Text & vbNewLine
                                    BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                                    BodyStatusanzeige = BodyStatusanzeige & "Response: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                                    BodyStatusanzeige = BodyStatusanzeige & "PostHTTP Fehler: " & vbNewLine
                                    BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText & vbNewLine
                                Else
                                    ' The PUT reply is parsed into the shared ChilkatJSON the same
                                    ' way as the create reply, and only exceptions reach the
                                    ' Catch.
                                    LOK_SingleOrderResponse.GetBodySb(SB_ResponseBody)
                                    ChilkatJSON.Clear()
                                    Try
                                        ChilkatJSON.LoadSb(SB_ResponseBody)
                                    Catch errspec As System.Exception
                                        BodyStatusanzeige = BodyStatusanzeige & "Es gab einen Fehler beim Versuch die Rückgabedaten: " & SB_ResponseBody.ToString & " in ein JSON Object zu übernehmen." & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media" & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildErsetzen.Text & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "Response: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "PostHTTP Fehler: " & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & errspec.Message & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "JSONFEHLER: " & ChilkatJSON.LastErrorText & vbNewLine
                                        GoTo Schluss
                                    End Try
                                    jsonMediaResponse.EmitCompact = False
                                    If ChilkatJSON.BoolOf("success") = False Then
                                        BodyStatusanzeige = BodyStatusanzeige & "Es gab einen Fehler beim Versuch die Mediendatei anzulegen (Die Antwort des Shops war false, JSON Antwort=false)" & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media" & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildErsetzen.Text & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "Response: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "PostHTTP Fehler: " & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText & vbNewLine
                                        BodyStatusanzeige = BodyStatusanzeige & "JSONFEHLER: " & ChilkatJSON.LastErrorText & vbNewLine
                                    Else
                                        ' The id is read again from the PUT reply and overwrites
                                        ' the earlier value. The DELETE below and the check at
                                        ' Schluss both use this new value.
                                        LOK_Media_ID = ChilkatJSON.IntOf("data.id")
                                        If LOK_Media_ID <= 0 Then
                                            BodyStatusanzeige = BodyStatusanzeige & "Shopware5_Media_Insert_or_Update: Es gab einen Fehler beim Versuch die Mediendatei zu aktualisieren (JSON Antwort=false)" & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & "Die MedienID ist : " & LOK_Media_ID.ToString & " - kleiner bzw Null, das kann / darf nicht sein." & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: " & Shopadresse & "api/media/" & LOK_Media_ID.ToString & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & "Datei: " & Me.TxtBildErsetzen.Text & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & "Response: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & "PostHTTP Fehler: " & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & "JSONFEHLER: " & ChilkatJSON.LastErrorText & vbNewLine
                                        Else
                                            ' A second pause lets the user see the replaced image
                                            ' before it is deleted.
                                            Me.TxtAusgabeprotokoll.Text = BodyStatusanzeige
                                            MessageBox.Show("Schauen Sie nun im Backend vom Shop - das gerade angelegte Bild wurde ausgetauscht - evtl. die Ansicht aktualisieren: 111ALLEREXAPITESTDATEI ")
                                            BodyStatusanzeige = BodyStatusanzeige & vbNewLine & vbNewLine & "*****************************" & vbNewLine & vbNewLine
                                            BodyStatusanzeige = BodyStatusanzeige & "Bild wird nun wieder gelöscht..." & vbNewLine & vbNewLine
                                            SB_ResponseBody.Clear()
                                            ' QuickRequest sends a DELETE without a body to
                                            ' api/media/<id>. It returns a response object or
                                            ' Nothing, and LastMethodSuccess tells which.
                                            LOK_SingleOrderResponse = objHttp.QuickRequest("DELETE", Shopadresse & "api/media/" & LOK_Media_ID.ToString)

                                            If objHttp.LastMethodSuccess = False Then
                                                BodyStatusanzeige = BodyStatusanzeige & "Fehler beim Versuch diesen Befehl zu senden: " & vbNewLine
                                                BodyStatusanzeige = BodyStatusanzeige & "DELETE: " & Shopadresse & "api/media/" & LOK_Media_ID.ToString & vbNewLine
                                                BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText
                                            Else
                                                BodyStatusanzeige = BodyStatusanzeige & "Der Befehl 'DELETE' " & Shopadresse & " wurde gesendet - das Bild sollte nicht mehr da sein. Es kam kein Fehler zurück." & vbNewLine
                                                LOK_SingleOrderResponse.GetBodySb(SB_ResponseBody)
                                                ChilkatJSON.Clear()
                                                Try
                                                    ChilkatJSON.LoadSb(SB_ResponseBody)
                                                Catch errspec As System.Exception
                                                    BodyStatusanzeige = BodyStatusanzeige & "Es gab einen Fehler beim Versuch die Rückgabedaten für den Löschbefehl: " & SB_ResponseBody.ToString & " in ein JSON Object zu übernehmen." & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: DELETE:" & Shopadresse & "api/media/" & LOK_Media_ID.ToString & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "Responsebody: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "DeleteHTTP Fehler: " & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText
                                                    BodyStatusanzeige = BodyStatusanzeige & errspec.Message & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "JSONFEHLER: " & ChilkatJSON.LastErrorText & vbNewLine
                                                    GoTo Schluss
                                                End Try

                                                ChilkatJSON.EmitCompact = False
                                                BodyStatusanzeige = BodyStatusanzeige & "Der Statuscode als Antwort auf den Befehl zum Löschen eines Bildes lautet: " & LOK_SingleOrderResponse.StatusCode.ToString & vbNewLine
                                                ' Success here means only that the status is below
                                                ' 400. The reply body is shown but not checked for a
                                                ' success flag.
                                                If LOK_SingleOrderResponse.StatusCode >= 400 Then
                                                    BodyStatusanzeige = BodyStatusanzeige & "Ein Fehler ist aufgetreten beim Versuch ein Bild zu löschen: Der zurückgegebene Statuscode ist >=400, das deutet auf einen Fehler hin. " & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "Shopaufrufadresse: DELETE " & Shopadresse & "api/media/" & LOK_Media_ID.ToString & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "Responseheader: " & LOK_SingleOrderResponse.Header & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "Responsebody: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "Delete HTTP Fehler: " & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & objHttp.LastErrorText
                                                Else
                                                    BodyStatusanzeige = BodyStatusanzeige & "Ein Fehler zum Löschen des Bildes wurde keiner empfangen - die Antwort vom Shop war: " & vbNewLine
                                                    BodyStatusanzeige = BodyStatusanzeige & "Responsebody: " & LOK_SingleOrderResponse.BodyStr & vbNewLine
                                                    ' This is the only path that turns the button green.
                                                    ' It leaves before Schluss, so neither the pink
                                                    ' color nor the leftover note applies.
                                                    Me.CmdPictureUpload.BackColor = System.Drawing.Color.LightGreen
                                                    Me.TxtAusgabeprotokoll.Text = BodyStatusanzeige
                                                    Call Protokoll.WriteEntry(BodyStatusanzeige, Protokollstufen.Information)
                                                    Cursor.Current = Cursors.Default
                                                    MessageBox.Show("Das Bild sollte in der Medienverwaltung im Shop nicht mehr vorhanden sein!")
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
' The shared ending for validation errors, request and parse failures, and every GoTo. It marks
' the button pink and writes the collected status to the output box and the log.
Schluss:
        Me.CmdPictureUpload.BackColor = System.Drawing.Color.LightPink
        ' A nonzero id means an id was known when the flow stopped. For example, if the POST
        ' returned 731 and the PUT failed, the user is told to delete the media through the
        ' backend. A negative id from the id check also triggers this note.
        If LOK_Media_ID <> 0 Then
            BodyStatusanzeige = BodyStatusanzeige & vbNewLine & "Das Medium wurde angelegt - aber beim Löschen gab es ein Problem - Medium über Backend löschen!" & vbNewLine
        End If
        Me.TxtAusgabeprotokoll.Text = BodyStatusanzeige
        Call Protokoll.WriteEntry(BodyStatusanzeige, Protokollstufen.Information)
        ' At the test log level, the user is pointed to the Chilkat session log file, which holds
        ' the raw HTTP traffic of this run.
        If Protokoll_Protokollierstufe = Protokollstufen.NurZumTesten Then
            If System.IO.File.Exists(CommonAppDataFolder & "\Protokoll\httpSessionLog.txt") Then
                MessageBox.Show("Im Protokollordner: " & CommonAppDataFolder & "\Protokoll befindet sich noch die httpSessionLog Datei - da kann man evtl. noch besser erkennen, warum es nicht klappte.")
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes the test media without knowing its id in advance. The id is looked up by fixed name
    ''' and album -1 in the shop's s_media table, and a DELETE is then sent. No Handles clause is
    ''' attached.
    ''' </summary>
    Private Sub CmdPictureDelete_Click(sender As Object, e As EventArgs)
        Dim LOK_Id As Long = MySQLGetIDVALUE("Select id from s_media where s_media.`name`='111ALLEREXAPITESTDATEI' and s_media.albumID=-1;")
        Dim Ausgabeprotokoll As String
        Dim LOK_API_Kennwort As String
        ' An id of zero or less is treated as "not found", and nothing is sent.
        If LOK_Id <= 0 Then
            Ausgabeprotokoll = "Kein Bild mit dem Namen: '111ALLEREXAPITESTDATEI' im Shop gefunden - hier wird abgebrochen."
        Else
            If Me.TxtAPIPasswortAusProtokoll.Text <> "" Then
                Ausgabeprotokoll = "Das API Kennwort kommt aus dem verschlüsselten Langtext" & vbNewLine
                LOK_API_Kennwort = Text_Entschluesseln("ENCRYPTION_KEY_PLACEHOLDER", Me.TxtAPIPasswortAusProtokoll.Text, True)
            Else
                Ausgabeprotokoll = "Das API Kennwort kommt direkt aus dem eingegebenen Kennworttext" & vbNewLine
                LOK_API_Kennwort = Me.TxtAPIPAsswort.Text
            End If
            Dim HttpResponse As HttpResponse
            Dim objHttp As New Chilkat.Http
            Dim DeleteCommand As String
            ' Only the HTTP initializer is called here. Basic auth is always used, whatever the
            ' radio buttons say.
            Call ChilkatHTTP_Unlock_and_initialize()
            objHttp.Login = Me.TxtAPIUsername.Text.Trim
            objHttp.Password = LOK_API_Kennwort
            objHttp.BasicAuth = True
            ' The URL is built from the raw address text without trimming, lowercasing or the
            ' slash check. An address ending in a slash therefore yields a double slash before
            ' api.
            DeleteCommand = Me.TxtShopadresse.Text & "/api/media/" & LOK_Id.ToString
            HttpResponse = objHttp.QuickRequest("DELETE", DeleteCommand)
            If objHttp.LastMethodSuccess = False Then
                Ausgabeprotokoll = Ausgabeprotokoll & "Fehler beim Versuch diesen Befehl zu senden: " & vbNewLine
                Ausgabeprotokoll = Ausgabeprotokoll & "DELETE: " & DeleteCommand & vbNewLine
                Ausgabeprotokoll = Ausgabeprotokoll & objHttp.LastErrorText
            Else
                Ausgabeprotokoll = Ausgabeprotokoll & "Der Befehl 'DELETE' " & DeleteCommand & " wurde gesendet - das Bild sollte nicht mehr da sein Es kam kein Fehler zurück." & vbNewLine
                Dim SB_Responseheader As New Chilkat.StringBuilder
                ' The reply body is loaded into a JSON object, but the output uses only the raw
                ' header and body text.
                HttpResponse.GetBodySb(SB_Responseheader)
                Dim JSON_Responseheader As New Chilkat.JsonObject
                JSON_Responseheader.LoadSb(SB_Responseheader)
                JSON_Responseheader.EmitCompact = False
                ' A status of 400 or above counts as failure. Anything lower is reported as
                ' success and exits before the shared output lines below.
                If HttpResponse.StatusCode >= 400 Then
                    Ausgabeprotokoll = Ausgabeprotokoll & "Es gab einen Fehler - die erwartete Antwort war nicht 400 sondern:" & vbNewLine
                    Ausgabeprotokoll = Ausgabeprotokoll & "Header: " & vbNewLine & HttpResponse.Header & vbNewLine
                    Ausgabeprotokoll = Ausgabeprotokoll & "Body: " & vbNewLine & HttpResponse.BodyStr & vbNewLine
                Else
                    Ausgabeprotokoll = Ausgabeprotokoll & "Fehler wurde keiner empfangen - die Antwort vom Shop war: " & vbNewLine
                    Ausgabeprotokoll = Ausgabeprotokoll & "Header: " & vbNewLine & HttpResponse.Header & vbNewLine
                    Ausgabeprotokoll = Ausgabeprotokoll & "Body: " & vbNewLine & HttpResponse.BodyStr & vbNewLine
                    Me.TxtAusgabeprotokoll.Text = Ausgabeprotokoll
                    Call Protokoll.WriteEntry(Ausgabeprotokoll, Protokollstufen.Information)
                    Exit Sub ' aktuelles Bild gefunden
                End If

            End If
        End If
        ' Reached when no id was found, when sending failed, or when the status was an error. It
        ' writes the same kind of output and log entry as the success path.
        Me.TxtAusgabeprotokoll.Text = Ausgabeprotokoll
        Call Protokoll.WriteEntry(Ausgabeprotokoll, Protokollstufen.Information)

    End Sub

    ''' <summary>
    ''' Calls the cache helper with the delete action for the HTTP cache area and shows the text it
    ''' returns.
    ''' </summary>
    Private Sub CmdDiag_Click(sender As Object, e As EventArgs) Handles CmdDiag.Click
        MessageBox.Show(Shopware5_APICacheleeren_HTTP(ShopwareCacheAktionen.LÖSCHEN, ShopwareCacheBereich.HTTP))
    End Sub

    ''' <summary>
    ''' The diagnostics button is shown only when IsIde() returns true.
    ''' </summary>
    Private Sub FrmShopware5Rest_ApiTest_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.CmdDiag.Visible = IsIde()
    End Sub

    ''' <summary>
    ''' Lets the user pick the JPEG used for the replace step. It follows the same steps as the
    ''' first picker, but fills TxtBildErsetzen and PBoxBildErsetzen.
    ''' </summary>
    Private Sub CmdBildErsetzen_Click(sender As Object, e As EventArgs) Handles CmdBildErsetzen.Click
        Dim openFileDialog1 As New OpenFileDialog()
        openFileDialog1.DefaultExt = "jpg"
        Try
            openFileDialog1.InitialDirectory = "C:\Windows\Web\Wallpaper\Theme1"
        Catch errspec As System.Exception
            openFileDialog1.InitialDirectory = "C:\"
        End Try

        openFileDialog1.Filter = "JPG Dateien (*.jpg)|*.jpg"
        openFileDialog1.Multiselect = False
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Me.TxtBildErsetzen.Text = openFileDialog1.FileName
            Try
                Dim LokBild As System.Drawing.Image = System.Drawing.Image.FromFile(Me.TxtBildErsetzen.Text.Trim)
                ' The old preview is disposed before the new one is set, which releases the file
                ' it kept open.
                If Me.PBoxBildErsetzen.Image IsNot Nothing Then Me.PBoxBildErsetzen.Image.Dispose()
                Me.PBoxBildErsetzen.Image = LokBild
            Catch errspec As System.Exception
                Me.TxtAusgabeprotokoll.Text = "Bild kann nicht geladen werden: " & errspec.Message
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Writes the program-wide log level, not a setting of this form. Checking the box selects
    ''' NurZumTesten, which enables the session log and the extra request logging in the upload
    ''' handler. Unchecking sets 0, which fails those NurZumTesten checks.
    ''' </summary>
    Private Sub ChkMaxDiag_CheckedChanged(sender As Object, e As EventArgs) Handles ChkMaxDiag.CheckedChanged
        If Me.ChkMaxDiag.Checked = True Then
            Protokoll_Protokollierstufe = Protokollstufen.NurZumTesten
        Else
            Protokoll_Protokollierstufe = 0
        End If
    End Sub
End Class
