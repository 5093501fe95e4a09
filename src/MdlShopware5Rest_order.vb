' Sends PUT requests to the shop's REST endpoint api/orders/{id} to change one field of an order:
' the payment status ID, the order status ID or the shipping tracking code. Each function reads
' the shop address, API password and auth mode from the program parameters. It builds a one-key
' JSON body in the shared ChilkatJSON object, sends it with the shared ChilKatHTTP object and then
' evaluates the shared ChilkatHttpResponse. All three hold OrderRequestLock from building the body
' until they return, and they also wait on the shared ChilkatHTTP_Execute flag before sending.
' Each path writes its collected text to Protokoll and returns "" when the reply is accepted,
' otherwise an error text or "!".
Imports System.Threading
Imports ObveZo.mdlChilkat
Module MdlShopware5Rest_order

    ''' <summary>
    ''' Serializes the three functions in this module, because each one clears and refills
    ''' ChilkatJSON, reconfigures ChilKatHTTP and replaces ChilkatHttpResponse. Without it, a second
    ''' thread could clear the body or swap the response between the send and the evaluation. Being
    ''' Private, it only orders callers inside this module.
    ''' </summary>
    Private ReadOnly OrderRequestLock As New Object()


    ''' <summary>
    ''' Aktualisiert den Bezahlstatus einer Bestellung über API-Befehle
    ''' </summary>
    ''' <param name="orderID">Die Order ID bei SW5</param>
    ''' <remarks>Retourninhalt: ! bei alles OK - ansonsten ist eine Fehlermeldung enthalten --> Protokoll ansehen</remarks>
    Public Function Shopware5_Order_Update_Bezahlstatus_HTTP(orderID As Integer, BezahlstatusID As Integer) As String

        ' Flow: read the settings, normalize the address, build {"paymentStatusId": n}, wait for
        ' the shared HTTP flag, send the PUT, then classify the reply. In the code, "" is returned
        ' on the accepted path. "!" comes from the error exit when ErrorText stayed empty, e.g. a
        ' reply whose success member is false and that has no recognized not-found text. Settings
        ' are read on every call, so a changed parameter applies to the next call.
        Dim ShopAdresse As String = FBHashGetProgrammParameter("SHOPADRESSE", FBProgramParameterType.STRING).ToString()
        Dim APIPasswort As String = FBHashGetProgrammParameter("APIPAssword", FBProgramParameterType.PASSWORD)
        Dim UseDIGEST As Boolean = FBHashGetProgrammParameter("USEDIGESTAUTH", FBProgramParameterType.BOOLEAN)

        Dim APIRequest As String
        Dim HTTPResponseString As New Chilkat.StringBuilder
        Dim RESTRequest As New Chilkat.StringBuilder
        ' Stays "" unless a step records a message, and at the error exit that emptiness decides
        ' between returning this text and "!".
        Dim ErrorText As String = ""

        ' Both initialization helpers run on every call before the lock is taken, ahead of any use
        ' of ChilKatHTTP or ChilkatJSON below.
        ChilkatGLOB_Unlock_and_initialize()
        ChilkatHTTP_Unlock_and_initialize()

        ' Appends a slash unless the address already ends in "/" or "\", because the URL is later
        ' built as address + "api/orders/" + orderID. For example, an address ending in ".../shop"
        ' with orderID 42 gives ".../shop/api/orders/42". An address ending in "\" keeps it and
        ' gives ".../shop\api/orders/42".
        If Not ShopAdresse.EndsWith("/") And Not ShopAdresse.EndsWith("\") Then
            ShopAdresse = ShopAdresse + "/"
        End If

        SyncLock OrderRequestLock
        ' The JSON object is shared, so it is cleared before the single key is set; otherwise keys
        ' from an earlier request or a parsed response would be sent along.
        ChilkatJSON.Clear()

        RESTRequest.Clear()
        ' For BezahlstatusID 12 the body becomes {"paymentStatusId":12}, with UpdateInt writing a
        ' JSON number rather than a string.
        ChilkatJSON.UpdateInt("paymentStatusId", BezahlstatusID)

        ' RESTRequest holds a copy of the body only for the log and error texts. The PUT below
        ' emits ChilkatJSON again, so ChilkatJSON must not change between here and the send or the
        ' log would show a different body.
        ChilkatJSON.EmitSb(RESTRequest)

        ' Logged at level 10 before sending, so the attempted body is in the log even when the
        ' request itself fails.
        Protokoll.WriteEntry("Shopware5_Order_Update_Bezahlstatus_HTTP: " + RESTRequest.ToString(), 10)

        ' Exactly one of BasicAuth and DigestAuth is switched on. Both are set explicitly every
        ' time because the HTTP object is shared and otherwise keeps whatever an earlier call left
        ' in it.
        If UseDIGEST = True Then
            ChilKatHTTP.BasicAuth = False
            ChilKatHTTP.DigestAuth = True
        Else
            ChilKatHTTP.BasicAuth = True
            ChilKatHTTP.DigestAuth = False
        End If
        ' Credentials are likewise reassigned on each call. The login name is fixed in code, and
        ' only the password comes from the program parameters.
        ChilKatHTTP.Password = APIPasswort
        ChilKatHTTP.Login = "AllerexAPI"

        ' Waits while the shared ChilkatHTTP_Execute flag is set, sleeping i milliseconds on pass
        ' i, so the pauses grow 0, 1, 2 … ms. After 500 passes the loop stops and the request is
        ' sent anyway. The longest total wait is 0 + 1 + … + 499 = 124,750 ms, about two minutes.
        Dim i As Integer = 0
        Do While ChilkatHTTP_Execute = True And i < 500
            System.Threading.Thread.Sleep(i)
            i += 1
        Loop

        ' Sets the flag for the duration of the PUT and clears it right after; this is the flag
        ' the wait loop above, and the same loop in the other functions, polls.
        ChilkatHTTP_Execute = True
        ' PText sends the JSON text as a PUT with charset utf-8 and content type application/json,
        ' and the two False arguments turn off the MD5 header and gzip compression. The returned
        ' response object replaces ChilkatHttpResponse, which everything below reads.
        ChilkatHttpResponse = ChilKatHTTP.PText("PUT", ShopAdresse + "api/orders/" + orderID.ToString(), ChilkatJSON.Emit(), "utf-8", "application/json", False, False)
        ChilkatHTTP_Execute = False

        ' LastMethodSuccess tells whether PText produced a response at all; an HTTP error status
        ' such as 404 still counts as success here and is judged later by StatusCode. On failure
        ' there is no body to inspect, so only LastErrorText is collected and control falls
        ' through to the error exit.
        If ChilKatHTTP.LastMethodSuccess <> True Then
            APIRequest = "18010: Fehler beim Aktualisieren eines Zahlstatus (HTTPResponse): " + vbNewLine
            APIRequest = APIRequest + "Shopadresse: PUT: " + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
            APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
            APIRequest = APIRequest + "Response: " + vbNewLine
            APIRequest = APIRequest + ChilKatHTTP.LastErrorText

            ErrorText = "Fehler beim Aktualisieren des Zahlstatus aufgetreten --> Siehe Protokoll!"
        Else
            ' From here a response exists, and APIRequest starts with the 18020 note. Message
            ' numbers 18xxx mark this function, 19xxx the order status function and 20xxx the
            ' tracking code function.
            APIRequest = "18020: Der Befehl zum Aktualisieren des Bezahlstatus wurde korrekt übertragen."

            ' The body is copied once into HTTPResponseString, which serves both the substring
            ' checks and the JSON parses below.
            ChilkatHttpResponse.GetBodySb(HTTPResponseString)

            Dim JSONERFOLGREICH As Boolean

            ' Clearing drops the request body so the reply can be parsed into the same shared
            ' object.
            ChilkatJSON.Clear()

            ' Only an exception is handled at this point, and a false result is caught by the
            ' second parse further down when the status is below 400. An exception skips all
            ' status checks and goes to the error exit with request, body and both error texts
            ' logged.
            Try
                JSONERFOLGREICH = ChilkatJSON.LoadSb(HTTPResponseString)
            Catch ex As Exception
                APIRequest = APIRequest + "18030: Es gab einen Fehler beim Versuch die Rückgabedaten für den Zahlstatusbefehl: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine
                APIRequest = APIRequest + ChilKatHTTP.LastErrorText
                APIRequest = APIRequest + ex.Message + vbNewLine
                APIRequest = APIRequest + "JSONFEHLER: " + ChilkatJSON.LastErrorText + vbNewLine

                ErrorText = "Fehler beim Aktualisieren des Zahlstatus aufgetreten --> Siehe Protokoll!"
                GoTo Fehlerausgabe
            End Try

            ChilkatJSON.EmitCompact = False

            ' The not-found checks look for substrings in the raw body, independent of StatusCode,
            ' and each match writes its own error entry. If both texts occur, the order message
            ' overwrites the payment status message in ErrorText. The status code of 400 or more
            ' branch later replaces ErrorText with the general message, and an accepted reply
            ' returns "" regardless.
            If HTTPResponseString.ToString().Contains("PaymentStatus by id") = True Then
                ErrorText = "18040: Der Zahlstatus mit der ID: " + BezahlstatusID.ToString() + " konnte im Vorgang mit der ID: " + orderID.ToString() + " nicht gesetzt werden. Diese Bezahlstatus-ID gibt es nicht!"
                Protokoll.WriteErrorEntry(ErrorText)
            End If
            If HTTPResponseString.ToString().Contains("Order by id") = True Then
                ErrorText = "18050: Die Bestellung mit der ID: " + orderID.ToString() + " kann nicht gefunden werden - daher kann der gewünschte Bezahlstatus: " + BezahlstatusID.ToString() + " nicht gesetzt werden."
                Protokoll.WriteErrorEntry(ErrorText)
            End If

            ' The status code is added to the log on every path that got a response and parsed
            ' without an exception.
            APIRequest = APIRequest + "18060: Der Statuscode als Antwort auf den Befehl zum Ändern eines Bezahlstatuscodes lautet: " + ChilkatHttpResponse.StatusCode.ToString() + vbNewLine

            ' Any status of 400 or more counts as an error whatever the body says. For example, a
            ' 404 adds the 18070 block, sets the general ErrorText and leaves both If blocks to
            ' reach Fehlerausgabe.
            If ChilkatHttpResponse.StatusCode >= 400 Then
                APIRequest = APIRequest + "18070: Ein Fehler ist aufgetreten beim Versuch den Bezahlstatus zu setzen: " +
                    "Der zurückgegebene Statuscode ist >=400, das deutet auf einen Fehler hin. " + vbNewLine
                APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() +
                    vbNewLine
                APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine
                APIRequest = APIRequest + ChilKatHTTP.LastErrorText
                ErrorText = "Fehler beim Aktualisieren des Zahlstatus aufgetreten --> Siehe Protokoll!"
            Else
                ' For a status below 400, such as 200, the body decides: a non-blank body must
                ' parse as JSON and carry "success": true, while a blank body is accepted.
                APIRequest = APIRequest + "18080: Ein Fehler beim Setzen eines neuen Bezahlstatus wurde keiner empfangen - die Antwort vom Shop war: " + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine

                ' Trim makes a body of only spaces or line breaks count as empty, which leads to
                ' the 18120 branch.
                If HTTPResponseString.ToString().Trim() <> "" Then
                    ' A second parse of the same body, this time with its result checked. A parse
                    ' exception (18090) and a false result (18100) both end at the error exit with
                    ' a function-specific ErrorText.
                    Try
                        JSONERFOLGREICH = ChilkatJSON.LoadSb(HTTPResponseString)
                    Catch ex As Exception
                        APIRequest = APIRequest + "18090: Shopware5_Order_Update_Bezahlstatus_HTTP: Es gab einen Ausnahmefehler beim Versuch die Rückgabedaten: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                        APIRequest = APIRequest + ex.Message
                        APIRequest = APIRequest + ChilkatJSON.LastErrorText
                        ErrorText = "Shopware5_Order_Update_Bezahlstatus_HTTP: Fehler --> Protokoll!"
                        GoTo Fehlerausgabe
                    End Try
                    If JSONERFOLGREICH = False Then
                        APIRequest = APIRequest + "18100: Shopware5_Order_Update_Bezahlstatus_HTTP: Es gab einen Fehler beim Versuch die Rückgabedaten: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                        APIRequest = APIRequest + ChilkatJSON.LastErrorText
                        ErrorText = "Shopware5_Order_Update_Bezahlstatus_HTTP: Fehler --> Protokoll!"
                        GoTo Fehlerausgabe
                    End If

                    ' BoolOf returns false when the member is missing as well as when it is false,
                    ' so a JSON reply without "success" is treated like an explicit failure. The
                    ' 18110 block sets no ErrorText, so the return is a not-found text matched
                    ' above, or "!".
                    If ChilkatJSON.BoolOf("success") = True Then
                        GoTo Exitsub
                    Else
                        APIRequest = APIRequest + "18110: Fehler beim Aktualisieren eines Zahlstatus (RESPONSE erhalten): " + vbNewLine
                        APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                        APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                        APIRequest = APIRequest + "Response: " + HTTPResponseString.ToString() + vbNewLine
                        APIRequest = APIRequest + ChilKatHTTP.LastErrorText

                        GoTo Fehlerausgabe
                    End If
                Else
                    ' An empty body with a status below 400 is not sent to the error exit. The
                    ' 18120 note is only added to APIRequest, and control falls through to
                    ' Exitsub, so the function logs a normal entry and returns "".
                    APIRequest = APIRequest + "18120: Normalerweise sollte der Shop 'success:true' zurückliefern - stattdessen liefert er nichts zurück..."
                    APIRequest = APIRequest + "Adresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                    APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                    APIRequest = APIRequest + ChilKatHTTP.LastErrorText

                End If

' Accepted replies end here: the collected text is written as a level-10 entry and "" is returned,
' and the lock is released because SyncLock frees it on any exit from its block.
Exitsub:

                Protokoll.WriteEntry(APIRequest, 10)
                Return ""

            End If

        End If

' Error exit, reached by the GoTo jumps and by falling out of the transport-failure branch and the
' status code of 400 or more branch; the whole collected text goes to the error log.
Fehlerausgabe:

        Protokoll.WriteErrorEntry(APIRequest)

        ' Returns the most recent ErrorText if any step set one, otherwise "!", so only an empty
        ' string marks success for the caller.
        If ErrorText <> "" Then
            Return ErrorText
        Else
            Return "!"
        End If
        End SyncLock

    End Function


    ''' <summary>
    ''' Aktualisiert den Bestellstatus einer Bestellung über API-Befehle
    ''' </summary>
    ''' <param name="orderID">Die Order ID bei SW5</param>
    ''' <remarks>Retourninhalt: ! bei alles OK - ansonsten ist eine Fehlermeldung enthalten --> Protokoll ansehen</remarks>
    Public Function Shopware5_Order_Update_Bestellstatus_HTTP(orderID As Integer, BestellstatusID As Integer) As String

        ' Same flow as the payment status function, but the body is {"orderStatusId": n}, messages
        ' are numbered 19xxx and the first not-found check looks for "OrderStatus by id". It takes
        ' the same OrderRequestLock, so its request section never overlaps with the other two
        ' functions.
        Dim ShopAdresse As String = FBHashGetProgrammParameter("SHOPADRESSE", FBProgramParameterType.STRING).ToString()
        Dim APIPasswort As String = FBHashGetProgrammParameter("APIPAssword", FBProgramParameterType.PASSWORD)
        Dim UseDIGEST As Boolean = FBHashGetProgrammParameter("USEDIGESTAUTH", FBProgramParameterType.BOOLEAN)

        Dim APIRequest As String
        Dim HTTPResponseString As New Chilkat.StringBuilder
        Dim RESTRequest As New Chilkat.StringBuilder
        Dim ErrorText As String = ""

        ChilkatGLOB_Unlock_and_initialize()
        ChilkatHTTP_Unlock_and_initialize()

        ' Same normalization: a trailing slash is added only when neither "/" nor "\" ends the
        ' address.
        If Not ShopAdresse.EndsWith("/") And Not ShopAdresse.EndsWith("\") Then
            ShopAdresse = ShopAdresse + "/"
        End If

        ' The lock is taken before the shared JSON object is cleared, so no other function in this
        ' module can interleave its own body or response.
        SyncLock OrderRequestLock
        ChilkatJSON.Clear()

        RESTRequest.Clear()
        ' For BestellstatusID 3 the body is {"orderStatusId":3}.
        ChilkatJSON.UpdateInt("orderStatusId", BestellstatusID)

        ChilkatJSON.EmitSb(RESTRequest)

        Protokoll.WriteEntry("Shopware5_Order_Update_Bestellstatus_HTTP: " + RESTRequest.ToString(), 10)

        ' Auth mode and credentials are reset on each call because the HTTP object is shared.
        If UseDIGEST = True Then
            ChilKatHTTP.BasicAuth = False
            ChilKatHTTP.DigestAuth = True
        Else
            ChilKatHTTP.BasicAuth = True
            ChilKatHTTP.DigestAuth = False
        End If
        ChilKatHTTP.Password = APIPasswort
        ChilKatHTTP.Login = "AllerexAPI"

        ' Same wait on ChilkatHTTP_Execute: at most 500 passes and 124,750 ms in total before
        ' sending anyway.
        Dim i As Integer = 0
        Do While ChilkatHTTP_Execute = True And i < 500
            System.Threading.Thread.Sleep(i)
            i += 1
        Loop

        ChilkatHTTP_Execute = True
        ' PUT to the same api/orders/{id} address as the other functions; only the body key
        ' differs.
        ChilkatHttpResponse = ChilKatHTTP.PText("PUT", ShopAdresse + "api/orders/" + orderID.ToString(), ChilkatJSON.Emit(), "utf-8", "application/json", False, False)
        ChilkatHTTP_Execute = False

        ' Without a response, the 19010 text is collected and the general order status message is
        ' returned from the error exit.
        If ChilKatHTTP.LastMethodSuccess <> True Then
            APIRequest = "19010: Fehler beim Aktualisieren eines Bestellstatus (HTTPResponse): " + vbNewLine
            APIRequest = APIRequest + "Shopadresse: PUT: " + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
            APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
            APIRequest = APIRequest + "Response: " + vbNewLine
            APIRequest = APIRequest + ChilKatHTTP.LastErrorText

            ErrorText = "Fehler beim Aktualisieren des Bestellstatus aufgetreten --> Siehe Protokoll!"
        Else
            APIRequest = "19020: Der Befehl zum Aktualisieren des Bestellstatus wurde korrekt übertragen."

            ChilkatHttpResponse.GetBodySb(HTTPResponseString)

            Dim JSONERFOLGREICH As Boolean

            ChilkatJSON.Clear()

            ' An exception here skips the status checks, and a false result is handled by the
            ' second parse below.
            Try
                JSONERFOLGREICH = ChilkatJSON.LoadSb(HTTPResponseString)
            Catch ex As Exception
                APIRequest = APIRequest + "19030: Es gab einen Fehler beim Versuch die Rückgabedaten für den Bestellstatusbefehl: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine
                APIRequest = APIRequest + ChilKatHTTP.LastErrorText
                APIRequest = APIRequest + ex.Message + vbNewLine
                APIRequest = APIRequest + "JSONFEHLER: " + ChilkatJSON.LastErrorText + vbNewLine

                ErrorText = "Fehler beim Aktualisieren des Bestellstatus aufgetreten --> Siehe Protokoll!"
                GoTo Fehlerausgabe
            End Try

            ChilkatJSON.EmitCompact = False

            ' "OrderStatus by id" does not contain "Order by id", so each text triggers only its
            ' own check. If both occur, the order message is the one left in ErrorText.
            If HTTPResponseString.ToString().Contains("OrderStatus by id") = True Then
                ErrorText = "19040: Der Bestellstatus mit der ID: " + BestellstatusID.ToString() + " konnte im Vorgang mit der ID: " + orderID.ToString() + " nicht gesetzt werden. Diese Bestellstatus-ID gibt es nicht!"
                Protokoll.WriteErrorEntry(ErrorText)
            End If
            If HTTPResponseString.ToString().Contains("Order by id") = True Then
                ErrorText = "19050: Die Bestellung mit der ID: " + orderID.ToString() + " kann nicht gefunden werden - daher kann der gewünschte Bestellstatus: " + BestellstatusID.ToString() + " nicht gesetzt werden."
                Protokoll.WriteErrorEntry(ErrorText)
            End If

            APIRequest = APIRequest + "19060: Der Statuscode als Antwort auf den Befehl zum Ändern eines Bestellstatus lautet: " + ChilkatHttpResponse.StatusCode.ToString() + vbNewLine

            ' A status of 400 or more replaces any not-found text in ErrorText with the general
            ' order status message.
            If ChilkatHttpResponse.StatusCode >= 400 Then
                APIRequest = APIRequest + "19070: Ein Fehler ist aufgetreten beim Versuch den Bestellstatus zu setzen: " +
                    "Der zurückgegebene Statuscode ist >=400, das deutet auf einen Fehler hin. " + vbNewLine
                APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() +
                    vbNewLine
                APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine
                APIRequest = APIRequest + ChilKatHTTP.LastErrorText
                ErrorText = "Fehler beim Aktualisieren des Bestellstatus aufgetreten --> Siehe Protokoll!"
            Else
                APIRequest = APIRequest + "19080: Ein Fehler beim Setzen eines neuen Bestellstatus wurde keiner empfangen - die Antwort vom Shop war: " + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine

                ' A non-blank body must parse and report success true; a blank body falls through
                ' to the accepted exit with the 19120 note.
                If HTTPResponseString.ToString().Trim() <> "" Then
                    Try
                        JSONERFOLGREICH = ChilkatJSON.LoadSb(HTTPResponseString)
                    Catch ex As Exception
                        APIRequest = APIRequest + "19090: Shopware5_Order_Update_Bestellstatus_HTTP: Es gab einen Ausnahmefehler beim Versuch die Rückgabedaten: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                        APIRequest = APIRequest + ex.Message
                        APIRequest = APIRequest + ChilkatJSON.LastErrorText
                        ErrorText = "Shopware5_Order_Update_Bestellstatus_HTTP: Fehler --> Protokoll!"
                        GoTo Fehlerausgabe
                    End Try
                    If JSONERFOLGREICH = False Then
                        APIRequest = APIRequest + "19100: Shopware5_Order_Update_Bestellstatus_HTTP: Es gab einen Fehler beim Versuch die Rückgabedaten: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                        APIRequest = APIRequest + ChilkatJSON.LastErrorText
                        ErrorText = "Shopware5_Order_Update_Bestellstatus_HTTP: Fehler --> Protokoll!"
                        GoTo Fehlerausgabe
                    End If

                    ' A missing or false success member leads to the 19110 block, and the return
                    ' is then a matched not-found text or "!".
                    If ChilkatJSON.BoolOf("success") = True Then
                        GoTo Exitsub
                    Else
                        APIRequest = APIRequest + "19110: Fehler beim Aktualisieren eines Bestellstatus (RESPONSE erhalten): " + vbNewLine
                        APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                        APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                        APIRequest = APIRequest + "Response: " + HTTPResponseString.ToString() + vbNewLine
                        APIRequest = APIRequest + ChilKatHTTP.LastErrorText

                        GoTo Fehlerausgabe
                    End If
                Else
                    ' The empty reply is only noted in the log text, not treated as an error.
                    APIRequest = APIRequest + "19120: Normalerweise sollte der Shop 'success:true' zurückliefern - stattdessen liefert er nichts zurück..."
                    APIRequest = APIRequest + "Adresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                    APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                    APIRequest = APIRequest + ChilKatHTTP.LastErrorText

                End If

' Accepted exit: a normal log entry, and "" is returned.
Exitsub:

                Protokoll.WriteEntry(APIRequest, 10)
                Return ""

            End If

        End If

' Error exit for this function, logging the whole collected text as an error.
Fehlerausgabe:

        Protokoll.WriteErrorEntry(APIRequest)

        ' A specific ErrorText wins, otherwise "!".
        If ErrorText <> "" Then
            Return ErrorText
        Else
            Return "!"
        End If
        End SyncLock

    End Function


    ''' <summary>
    ''' Aktualisiert den Trackingcode einer Bestellung über API-Befehle
    ''' </summary>
    ''' <param name="orderID">Die Order ID bei SW5</param>
    ''' <remarks>Retourninhalt: ! bei alles OK - ansonsten ist eine Fehlermeldung enthalten --> Protokoll ansehen</remarks>
    Public Function Shopware5_Order_Update_Trackingcode_HTTP(orderID As Integer, Trackingcode As String) As String

        ' Same flow again with a string body {"trackingCode": "..."} and messages numbered 20xxx.
        ' Only the order not-found text is checked, since no status ID is looked up.
        Dim ShopAdresse As String = FBHashGetProgrammParameter("SHOPADRESSE", FBProgramParameterType.STRING).ToString()
        Dim APIPasswort As String = FBHashGetProgrammParameter("APIPAssword", FBProgramParameterType.PASSWORD)
        Dim UseDIGEST As Boolean = FBHashGetProgrammParameter("USEDIGESTAUTH", FBProgramParameterType.BOOLEAN)

        Dim APIRequest As String
        Dim HTTPResponseString As New Chilkat.StringBuilder
        Dim RESTRequest As New Chilkat.StringBuilder
        Dim ErrorText As String = ""

        ChilkatGLOB_Unlock_and_initialize()
        ChilkatHTTP_Unlock_and_initialize()

        ' Same address normalization as in the other two functions.
        If Not ShopAdresse.EndsWith("/") And Not ShopAdresse.EndsWith("\") Then
            ShopAdresse = ShopAdresse + "/"
        End If


        ' The lock is the same object used by the status functions, so tracking updates wait for a
        ' running status update in this module and vice versa.
        SyncLock OrderRequestLock
        ChilkatJSON.Clear()

        RESTRequest.Clear()
        ' UpdateString writes the code as a JSON string, e.g. ABC123 gives
        ' {"trackingCode":"ABC123"}.
        ChilkatJSON.UpdateString("trackingCode", Trackingcode)

        ChilkatJSON.EmitSb(RESTRequest)

        Protokoll.WriteEntry("Shopware5_Order_Update_Trackingcode_HTTP: " + RESTRequest.ToString(), 10)

        ' Auth and credentials are set afresh, as in the other functions.
        If UseDIGEST = True Then
            ChilKatHTTP.BasicAuth = False
            ChilKatHTTP.DigestAuth = True
        Else
            ChilKatHTTP.BasicAuth = True
            ChilKatHTTP.DigestAuth = False
        End If
        ChilKatHTTP.Password = APIPasswort
        ChilKatHTTP.Login = "AllerexAPI"

        ' Same wait loop, at most 124,750 ms in total.
        Dim i As Integer = 0
        Do While ChilkatHTTP_Execute = True And i < 500
            System.Threading.Thread.Sleep(i)
            i += 1
        Loop

        ChilkatHTTP_Execute = True
        ' The tracking code is sent in the body only; the URL carries just the order ID.
        ChilkatHttpResponse = ChilKatHTTP.PText("PUT", ShopAdresse + "api/orders/" + orderID.ToString(), ChilkatJSON.Emit(), "utf-8", "application/json", False, False)
        ChilkatHTTP_Execute = False

        ' Without a response, the 20010 text is collected and the general tracking code message is
        ' returned.
        If ChilKatHTTP.LastMethodSuccess <> True Then
            APIRequest = "20010: Fehler beim Aktualisieren des Versand-Trackingcodes (HTTPResponse): " + vbNewLine
            APIRequest = APIRequest + "Shopadresse: PUT: " + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
            APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
            APIRequest = APIRequest + "Response: " + vbNewLine
            APIRequest = APIRequest + ChilKatHTTP.LastErrorText

            ErrorText = "Fehler beim Aktualisieren des Versand-Trackingcodes aufgetreten --> Siehe Protokoll!"
        Else
            APIRequest = "20020: Der Befehl zum Aktualisieren des Versand-Trackingcodes wurde korrekt übertragen."

            ChilkatHttpResponse.GetBodySb(HTTPResponseString)
            Dim JSONERFOLGREICH As Boolean

            ChilkatJSON.Clear()

            ' An exception skips all status checks and goes to the error exit.
            Try
                JSONERFOLGREICH = ChilkatJSON.LoadSb(HTTPResponseString)
            Catch ex As Exception
                APIRequest = APIRequest + "20030: Es gab einen Fehler beim Versuch die Rückgabedaten für den Trackingcodebefehl: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine
                APIRequest = APIRequest + ChilKatHTTP.LastErrorText
                APIRequest = APIRequest + ex.Message + vbNewLine
                APIRequest = APIRequest + "JSONFEHLER: " + ChilkatJSON.LastErrorText + vbNewLine

                ErrorText = "Fehler beim Aktualisieren des Versand-Trackingcodes aufgetreten --> Siehe Protokoll!"
                GoTo Fehlerausgabe
            End Try

            ChilkatJSON.EmitCompact = False

            ' The only substring check in this function; a match is logged at once, and on a
            ' status of 400 or more its text is replaced by the general message.
            If HTTPResponseString.ToString().Contains("Order by id") = True Then
                ErrorText = "20050: Die Bestellung mit der ID: " + orderID.ToString() + " kann nicht gefunden werden - daher kann der gewünschte Versand-Trqackingcode: " + Trackingcode + " nicht gesetzt werden."
                Protokoll.WriteErrorEntry(ErrorText)
            End If

            APIRequest = APIRequest + "20060: Der Statuscode als Antwort auf den Befehl zum Ändern eines Trackingcodes lautet: " + ChilkatHttpResponse.StatusCode.ToString() + vbNewLine

            ' A status of 400 or more, e.g. 404 for an unknown order, adds the 20070 block and
            ' ends at the error exit.
            If ChilkatHttpResponse.StatusCode >= 400 Then
                APIRequest = APIRequest + "20070: Ein Fehler ist aufgetreten beim Versuch den Versand-Trackingcode zu setzen: " +
                    "Der zurückgegebene Statuscode ist >=400, das deutet auf einen Fehler hin. " + vbNewLine
                APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() +
                    vbNewLine
                APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine
                APIRequest = APIRequest + ChilKatHTTP.LastErrorText
                ErrorText = "Fehler beim Aktualisieren des Versand-Trackingcode aufgetreten --> Siehe Protokoll!"
            Else
                APIRequest = APIRequest + "20080: Ein Fehler beim Setzen eines neuen Versand-Trackingcode wurde keiner empfangen - die Antwort vom Shop war: " + vbNewLine
                APIRequest = APIRequest + "Responsebody: " + ChilkatHttpResponse.BodyStr + vbNewLine

                ' For a status below 400, a non-blank body must parse and carry success true; a
                ' blank body is accepted.
                If HTTPResponseString.ToString().Trim() <> "" Then
                    Try
                        JSONERFOLGREICH = ChilkatJSON.LoadSb(HTTPResponseString)
                    Catch ex As Exception
                        APIRequest = APIRequest + "20090: Shopware5_Order_Update_Trackingcode_HTTP: Es gab einen Ausnahmefehler beim Versuch die Rückgabedaten: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                        APIRequest = APIRequest + ex.Message
                        APIRequest = APIRequest + ChilkatJSON.LastErrorText
                        ErrorText = "Shopware5_Order_Update_Bezahlstatus_HTTP: Fehler --> Protokoll!"
                        GoTo Fehlerausgabe
                    End Try
                    If JSONERFOLGREICH = False Then
                        APIRequest = APIRequest + "20100: Shopware5_Order_Update_Trackingcode_HTTP: Es gab einen Fehler beim Versuch die Rückgabedaten: " + HTTPResponseString.ToString() + " in ein JSON Object zu übernehmen." + vbNewLine
                        APIRequest = APIRequest + ChilkatJSON.LastErrorText
                        ErrorText = "Shopware5_Order_Update_Trackingcode_HTTP: Fehler --> Protokoll!"
                        GoTo Fehlerausgabe
                    End If

                    ' A missing or false success member leads to 20110, and the return is the
                    ' order not-found text if it matched, otherwise "!".
                    If ChilkatJSON.BoolOf("success") = True Then
                        GoTo Exitsub
                    Else
                        APIRequest = APIRequest + "20110: Fehler beim Aktualisieren eines Versand-Trackingcode (RESPONSE erhalten): " + vbNewLine
                        APIRequest = APIRequest + "Shopadresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                        APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                        APIRequest = APIRequest + "Response: " + HTTPResponseString.ToString() + vbNewLine
                        APIRequest = APIRequest + ChilKatHTTP.LastErrorText

                        GoTo Fehlerausgabe
                    End If
                Else
                    ' The empty reply is noted only and still returns "".
                    APIRequest = APIRequest + "20120: Normalerweise sollte der Shop 'success:true' zurückliefern - stattdessen liefert er nichts zurück..."
                    APIRequest = APIRequest + "Adresse: PUT:" + ShopAdresse + "api/orders/" + orderID.ToString() + vbNewLine
                    APIRequest = APIRequest + "Request: " + RESTRequest.ToString() + vbNewLine
                    APIRequest = APIRequest + ChilKatHTTP.LastErrorText

                End If

' Accepted exit: the collected text is logged as a normal entry and "" is returned.
Exitsub:

                Protokoll.WriteEntry(APIRequest, 10)
                Return ""

            End If

        End If

' Error exit for the tracking code function.
Fehlerausgabe:

        Protokoll.WriteErrorEntry(APIRequest)

        ' A specific ErrorText wins, otherwise "!", so only "" means the tracking code was
        ' accepted.
        If ErrorText <> "" Then
            Return ErrorText
        Else
            Return "!"
        End If
        End SyncLock

    End Function

End Module
