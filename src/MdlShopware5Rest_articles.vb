' Creates and reads articles through the Shopware 5 REST API under /api/articles, using the shared
' ChilkatRest connection. Both functions follow the same sequence: connect through
' Shopware5_APIConnect, set JSON headers, wait for the shared REST_EXECUTE flag, send the request,
' then retry on an invalid token or an aborted connection. A call returns "" or the response body
' on success. Failures are logged through Protokoll.WriteErrorEntry and return "!". The insert
' sends a fixed sample article, and the GET looks an article up by id or by article number.
Imports System.Threading
Imports Chilkat
Imports FirebirdSql.Data.FirebirdClient
Module MdlShopware5Rest_articles

    Public Function Shopware5_article_Insert(Testartikel As String) As String
        ' The shop address is read from the program parameters on every call, so a changed
        ' SHOPADRESSE is used by the next request.
        Dim ShopURLWithoutPath As String = FBHashGetProgrammParameter("SHOPADRESSE", FBProgramParameterType.STRING).ToString
        Dim REST_DOMAIN As String = ExtractAbsolutePathfromURL(ShopURLWithoutPath)

        Dim rv As Boolean
        Dim ResultString As String
        Dim O_REST As New JsonObject
        Dim REST_Response As New Chilkat.StringBuilder
        Dim REST_Request_Body As New Chilkat.StringBuilder
        Dim loopCounterS5API As Integer

        ' Both retry triggers share this one counter, so a call makes at most three attempts in
        ' total, counting the first one.
        Dim RetryCounter As Integer = 0
        If Testartikel = "" Then

        End If
        ChilkatGLOB_Unlock_and_initialize()
        '------------------------------------
        If CStr(FBHashGetProgrammParameter("APIPassword", FBProgramParameterType.PASSWORD)) = "!" Then
            'nothing - query failed.
            ResultString = "Das API Kennwort konnte nicht erkannt werden."
            GoTo FinalLevelError
        End If
        '---------------------------------------------------------------------------
TryAnotherTime:
        ' Every retry jumps back here, so it reconnects before the request is sent again. The
        ' password check above runs only once.
        If Shopware5_APIConnect() = False Then

            ResultString = "Fehler!"
            GoTo FinalLevelError
        End If
        ' Both objects are emptied so that a retry builds the payload again from nothing and does
        ' not add to the previous attempt's body.
        O_REST.Clear()
        REST_Request_Body.Clear()
        O_REST.UpdateString("name", "Sport Shoes")
        O_REST.UpdateBool("active", True)
        O_REST.UpdateInt("tax", 19)
        O_REST.UpdateString("supplier", "Sport Shoes Inc.")
        ' Chilkat path syntax creates nested values from this key: categories becomes an array
        ' whose first object has id 393, and mainDetail.prices[0] becomes a nested array entry in
        ' the same way.
        O_REST.UpdateInt("categories[0].id", 393)

        O_REST.UpdateString("mainDetail.number", "turn")
        O_REST.UpdateBool("mainDetail.active", True)
        O_REST.UpdateString("mainDetail.prices[0].customerGroupKey", "EK")
        O_REST.UpdateInt("mainDetail.prices[0].price", 999)

        O_REST.EmitSb(REST_Request_Body)
        ChilkatRest.AddHeader("Content-Type", "application/json")
        ChilkatRest.AddHeader("Accept", "application/json")

        ' ---------------
        Protokoll.WriteEntry("Shopware5_article_Insert: " & REST_Request_Body.ToString, 10)

        '------------------
        ' just wait until this can be released....

        loopCounterS5API = 0
        ' The loop waits for another request to clear the shared flag, sleeping 0, 1, 2 … 499 ms.
        ' The worst-case wait is therefore 0+1+…+499 = 124,750 ms. After that the loop ends and
        ' the request is sent anyway.
        While REST_EXECUTE = True And loopCounterS5API < 500
            Thread.Sleep(loopCounterS5API)
            loopCounterS5API += 1
        End While
        ' The flag is set just before the request and cleared right after it. The GET below checks
        ' the same flag, so their requests normally do not overlap.
        REST_EXECUTE = True
        rv = ChilkatRest.FullRequestSb("POST", REST_DOMAIN & "/api/articles", REST_Request_Body, REST_Response)
        REST_EXECUTE = False

        ' An expired token is handled by reconnecting and sending again. Once the counter reaches
        ' 3, execution falls through and the result is judged on rv.
        If (REST_Response.ToString.ToLower.Contains("access token is invalid")) Then

            RetryCounter += 1
            If RetryCounter < 3 Then GoTo TryAnotherTime
        End If
        If ChilkatRest.LastErrorText.ToUpper.Contains("WSAECONNABORTED") Then
            RetryCounter += 1
            If RetryCounter < 3 Then GoTo TryAnotherTime
        End If

        ' ---------------
        If rv = False Then
            ResultString = "Fehler beim Anlegen eines Artikels (RESTSUCCESS): " & vbNewLine
            ResultString &= "Request: " & REST_Request_Body.ToString & vbNewLine
            ResultString &= "Response: " & REST_Response.ToString & vbNewLine
            ResultString &= "Post: " & REST_DOMAIN & "/api/articles" & vbNewLine
            ResultString &= ChilkatRest.LastErrorText
        Else
            ' On this path a call counts as successful when the status code is 2xx or the response
            ' body is empty. Any other text in it is logged as an error.
            If ChilkatRest.ResponseStatusCode >= 200 And ChilkatRest.ResponseStatusCode < 300 Then Return ""
            If REST_Response.ToString.Trim <> "" Then
                ' eine Response sollte nicht kommen.
                ResultString = "Fehler beim Anlegen eines Artikels (RESPONSE erhalten): " & vbNewLine
                ResultString &= "Request: " & REST_Request_Body.ToString & vbNewLine
                ResultString &= "Response: " & REST_Response.ToString & vbNewLine
                ResultString &= "Post: " & REST_DOMAIN & "/api/articles" & vbNewLine

                ' This response text comes with a validation failure, so an extra hint tells the
                ' user where the unfilled field is named in the response.
                If REST_Response.ToString.ToLower.Contains("this value should not be blank") Then
                    ResultString &= "Es wird ein Wert erwartet, der hier nicht zugewiesen ist. Schauen Sie in der Zeile höher (Response) nach dem Wort: 'pointer' - der zeigt das Feld auf, das keinen Wert hat, der aber einen haben sollte."
                End If
                ResultString &= ChilkatRest.LastErrorText
            Else
                ' erwartet wird nur ein Statuscode 200 (oder vielleicht noch anderes)

                Return ""

            End If
        End If
' Every failure path ends here, by GoTo or by falling through: the message is logged and "!" is
' returned.
FinalLevelError:
        Protokoll.WriteErrorEntry(ResultString)
        Return "!"

    End Function


    ''' <summary>
    ''' Returns the response body on a 2xx status, or "" when the response body is empty. Returns "!" after logging an error. One of
    ''' articleID or Artikelnummer must be given.
    ''' </summary>
    Public Function Shopware5_articles_GET(Optional articleID As Integer = 0, Optional Artikelnummer As String = "") As String
        Dim ShopURLWithoutPath As String = FBHashGetProgrammParameter("SHOPADRESSE", FBProgramParameterType.STRING).ToString
        Dim REST_DOMAIN As String = ExtractAbsolutePathfromURL(ShopURLWithoutPath)

        Dim O_REST As New JsonObject
        Dim rv As Boolean
        Dim ResultString As String
        Dim REST_Response As New Chilkat.StringBuilder
        Dim REST_Request_Body As New Chilkat.StringBuilder
        Dim loopCounterS5API As Integer
        Dim RetryCounter As Integer = 0
        ' With both arguments left at their defaults there is nothing to look up, so the call
        ' fails before connecting.
        If articleID = 0 And Artikelnummer = "" Then
            ResultString = "Weder articleID noch Artikelnummer wurde angegeben - hier kann kein Wert aus den Shopware Daten geholt werden."
            GoTo FinalLevelError
        End If
TryAnotherTime:
        '------------------------------------
        If Shopware5_APIConnect() = False Then
            'nothing - query failed.
            ResultString = "Fehler!"
            GoTo FinalLevelError
        End If
        '---------------------------------------------------------------------------

        ChilkatRest.AddHeader("Content-Type", "application/json")
        ChilkatRest.AddHeader("Accept", "application/json")

        ' ---------------
        Protokoll.WriteEntry("Shopware5_article_Get: " & REST_Request_Body.ToString, 10)

        '------------------
        ' just wait until this can be released....

        loopCounterS5API = 0
        While REST_EXECUTE = True And loopCounterS5API < 500
            Thread.Sleep(loopCounterS5API)
            loopCounterS5API += 1
        End While
        REST_EXECUTE = True
        Dim URLApart As String
        ' A nonzero articleID takes precedence over the number. Otherwise the article number is
        ' percent-encoded and sent with useNumberAsId=true, so "SW 10" gives
        ' /api/articles/SW%2010?useNumberAsId=true.
        If articleID <> 0 Then URLApart = REST_DOMAIN & "/api/articles/" & articleID.ToString Else URLApart = REST_DOMAIN & "/api/articles/" & System.Uri.EscapeDataString(Artikelnummer.ToString) & "?useNumberAsId=true"
        rv = ChilkatRest.FullRequestSb("GET", URLApart, REST_Request_Body, REST_Response)
        REST_EXECUTE = False
        ' The retry rules are the same as in the insert, with at most three attempts sharing
        ' RetryCounter.
        If (REST_Response.ToString.ToLower.Contains("access token is invalid")) Then

            RetryCounter += 1
            If RetryCounter < 3 Then GoTo TryAnotherTime
        End If
        If ChilkatRest.LastErrorText.ToUpper.Contains("WSAECONNABORTED") Then
            RetryCounter += 1
            If RetryCounter < 3 Then GoTo TryAnotherTime
        End If
        ' ---------------
        If rv = False Then
            ResultString = "Fehler beim Laden von Artikeldaten (RESTSUCCESS): " & vbNewLine
            ResultString &= "Request: " & REST_Request_Body.ToString & vbNewLine
            ResultString &= "Response: " & REST_Response.ToString & vbNewLine
            ResultString &= "Post: " & URLApart & vbNewLine
            ResultString &= ChilkatRest.LastErrorText
        Else
            ' Same rule as the insert; on a 2xx status the response body is returned.
            If ChilkatRest.ResponseStatusCode >= 200 And ChilkatRest.ResponseStatusCode < 300 Then Return REST_Response.ToString
            If REST_Response.ToString.Trim <> "" Then

                ResultString = "Fehler beim Laden von Artikeldaten (RESPONSE erhalten): " & vbNewLine
                ResultString &= "Request: " & REST_Request_Body.ToString & vbNewLine
                ResultString &= "Response: " & REST_Response.ToString & vbNewLine
                ResultString &= "Post: " & URLApart & vbNewLine
                ResultString &= ChilkatRest.LastErrorText
                GoTo FinalLevelError
            Else
                Return ""
            End If
        End If

        ' ------------------------

FinalLevelError:
        Protokoll.WriteErrorEntry(ResultString)
        Return "!"
    End Function

End Module
