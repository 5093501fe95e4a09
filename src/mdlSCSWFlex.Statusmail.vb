' Triggers shop status mails over HTTP, checks the stored USEDIDENTIFIERS column of each field
' assignment against the identifiers parsed from its expression, and loads SMTP settings for
' protocol mails from program parameters. ShopStatusMailen reads the shop base address, appends
' the trigger endpoint and returns "OK" or "FEHLER" from the response text.
' UsedIdentifiersSpalte_Prüfen fills the shared FBDataset table "Feldzuweisungen" and compares two
' identifier lists in both directions. Where the stored column is empty, it writes the parsed list
' back. Email_ProtokollParameter_Zusammenstellen copies the settings into the shared
' SMTPProtokollParameter, so it must run before that object is used.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization
Imports FirebirdSql.Data.FirebirdClient
Imports combit.ListLabel19

Partial Module mdlSCSWFlex

    ''' <summary>
    ''' Selects which statusType query value ShopStatusMailen sends; the query text is written out
    ''' in each Select case, so renaming a member does not change the URL.
    ''' </summary>
    Public Enum Bestellstatus_Versandstatus
        order
        payment
    End Enum

    ''' <summary>
    ''' Holds one media file's ID, remote path with name and extension, extension, size and pixel
    ''' dimensions together as a single value.
    ''' </summary>
    Public Structure MediaUploadStruct
        Public MediaID As Long
        Public FTPDateinameMitPfadundEndung As String
        Public Extension As String
        Public Dateigroesse As Long
        Public BildHöhe As Integer
        Public BildBreite As Integer
    End Structure

#Region "Statusmails"
    ''' <summary>
    ''' Returns "OK" only when the shop answers exactly "mail gesendet" (any letter case); every
    ''' other outcome is logged and returns "FEHLER", so callers should compare against these two
    ''' strings.
    ''' </summary>
    Public Function ShopStatusMailen(ByVal Ordernumber As String, ByVal Statustyp As Bestellstatus_Versandstatus) As String
        Dim Shopadresse As String = "" 'Error behebung
        Dim EinzelAuftrag As String = ""
        Dim Result As String = ""
        Dim Fehler As Boolean = False

        ' The order number goes into the query string without escaping, so surrounding blanks
        ' would otherwise end up in the URL.
        Ordernumber = Ordernumber.Trim

        Shopadresse = CType(FBHashGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING), String)


        ' Ensures exactly one slash before the endpoint name: an address ending in "shop" becomes
        ' "shop/CSOrderStatusChangeTrigger?orderNumber=4711&statusType=order", while "shop/" gets
        ' no second slash.
        If Not Right(Shopadresse, 1) = "/" Then
            Shopadresse = Shopadresse & "/"
        End If

        Select Case Statustyp
            Case Bestellstatus_Versandstatus.order
                Shopadresse = Shopadresse & "CSOrderStatusChangeTrigger?orderNumber=" & Ordernumber & "&statusType=order"
            Case Bestellstatus_Versandstatus.payment
                Shopadresse = Shopadresse & "CSOrderStatusChangeTrigger?orderNumber=" & Ordernumber & "&statusType=payment"
            ' Reached only for integer values cast into the enum outside its two members; no
            ' request is sent then.
            Case Else
                Protokoll.WriteErrorEntry("ShopStatusMailen: Kein Statustyp angegeben beim Versuch eine Stausmail vom Shop zu versenden.")
                Return "FEHLER"
        End Select

        Result = ""
        Protokoll.WriteEntry("Statusmail im Shop wird versendet: " & Shopadresse, 10)
        Try
            ' A thrown exception is logged and only sets Fehler, leaving Result as ""; the
            ' decision is made below.
            Result = ChilKatHTTP.QuickGetStr(Shopadresse)
        Catch ex As Exception
            Fehler = True
            Meldung = "URL meldet Fehler: " & vbNewLine
            Meldung &= Shopadresse & vbNewLine
            Meldung &= ex.Message()
            Protokoll.WriteErrorEntry(Meldung)
        End Try

        ' Catches a Nothing return without an exception; after a caught exception Result is "" and
        ' this branch does not add a second log entry.
        If IsNothing(Result) Then
            Fehler = True
            Meldung = "URL meldet Fehler: " & vbNewLine
            Meldung &= Shopadresse
            Protokoll.WriteErrorEntry(Meldung)
        End If

        ' Returning here keeps Result.ToLower below from running on a Nothing result.
        If Fehler = True Then
            Return "FEHLER"
        End If

        ' The comparison neither trims nor tolerates extra text: "Mail gesendet" passes, but "mail
        ' gesendet" followed by a line break fails.
        If Not Result.ToLower = "mail gesendet" Then
            Meldung = ": Fehler beim Versenden der Stausmail aus dem Shop: " & Result
            Meldung &= vbNewLine & Shopadresse
            Protokoll.WriteErrorEntry(Meldung)
            Return "FEHLER"
        End If

        Protokoll.WriteEntryProcedure(vbNewLine & Result, 10)
        Return "OK"

    End Function

#End Region

#Region "Systempflege"
    ''' <summary>
    ''' Returns True when at least one mismatch was logged or an automatic repair failed. It returns
    ''' False when the query yields no rows, when every row matches, or when only repairs succeeded
    ''' or unknown target tables were skipped.
    ''' </summary>
    Function UsedIdentifiersSpalte_Prüfen() As Boolean
        UsedIdentifiersSpalte_Prüfen = False
        Dim SQLAnweisung As String
        Dim Liste_usedIdentifier_physikalisch As New List(Of String)
        Dim Liste_usedIdentifier_aus_der_Feldzuweisung_aufgebaut As New List(Of String)
        Dim Gerasterte_Felder As String()
        Dim Aus_der_Datenbank As New List(Of String)
        Dim einzeltabelle As String = ""

        SQLAnweisung = "select ID,ZIELTABELLE,feldzuweisung,USEDIDENTIFIERS,Quelltabelle,Feldname from feldzuweisungen where feldzuweisung<>'';"
        ' Loads only rows with a non-empty assignment into the shared FBDataset table, which the
        ' loop below reads.
        mdlFBDatenbank.FBFillDataset("Feldzuweisungen", 120, "", SQLAnweisung, "", Nothing, Nothing)

        ' No assignments means nothing to compare, so the function ends with its initial False.
        If IsNothing(FBDataset.Tables("Feldzuweisungen")) OrElse FBDataset.Tables("Feldzuweisungen").Rows.Count = 0 Then Exit Function

        For Each zeile As DataRow In FBDataset.Tables("Feldzuweisungen").Rows
            ' The target table decides which comma-separated table set is passed along with the
            ' assignment expression to build the parsed identifier list; an unknown target is
            ' logged and skipped without affecting the return value.
            Select Case zeile.Item("ZIELTABELLE").ToString.ToUpper
                Case "ADRESSE", "ANSCHRIFT", "ANSCHRIFT_LI", "ANSCHRIFT_RE", "ANSPRECHPARTNER", "ANSPRECHPARTNER_RE", "ANSPRECHPARTNER_LI"
                    Liste_usedIdentifier_physikalisch = LL19.LL_GET_UsedIdentifierslist_Eigen("SUSER", zeile.Item("feldzuweisung").ToString)

                Case "VORGANG"
                    Liste_usedIdentifier_physikalisch = LL19.LL_GET_UsedIdentifierslist_Eigen("SORDER", zeile.Item("feldzuweisung").ToString)

                Case "VORGANGPOSITION"
                    Liste_usedIdentifier_physikalisch = LL19.LL_GET_UsedIdentifierslist_Eigen("SORDERDETAILS", zeile.Item("feldzuweisung").ToString)

                Case "S_ARTICLES", "S_ARTICLES_ATTRIBUTES", "S_ARTICLES_AVOID_CUSTOMERGROUPS", "S_ARTICLES_BUNDLES", _
                        "S_ARTICLES_DETAILS", "S_ARTICLES_IMG", "S_ARTICLES_INFORMATION", "S_ARTICLES_LIVE_PRICES", _
                        "S_ARTICLES_PRICES", "S_CORE_TRANSLATIONS", "S_FILTER", "S_FILTER_OPTIONS", _
                        "S_ARTICLES_SIMILAR", "S_ARTICLES_RELATIONSHIPS"
                    Liste_usedIdentifier_physikalisch = LL19.LL_GET_UsedIdentifierslist_Eigen("ARTIKEL,ARTIKEL_MANDANT_EINH,ARTIKELLIEFERANTEN,WARENGRUPPEN,ARTIKEL_MANDANT_ARTAP1,ARTIKEL_MANDANT_ARTAP2,ARTIKEL_MANDANT_ARTAP3,ARTIKEL_MANDANT_ARTAP4,ARTIKEL_MANDANT_ARTAP5,ARTIKEL_MANDANT_ARTAP6,ARTIKEL_MANDANT_ARTAP7,ARTIKEL_MANDANT_ARTAP8,ARTIKEL_MANDANT_ARTAP9,ARTIKEL_MANDANT_ARTAP10,FREIETABELLE001,FREIETABELLE002,FREIETABELLE003,ARTIKEL_STSCHL_MANDANT_UST,ARTIKELZUSAETZE,ARTIKELKATEGORIEN,ADRESSEN,ADRESSEN_RE_ANSCHRIFT", zeile.Item("feldzuweisung").ToString)

                Case "S_ARTICLES_SUPPLIER"
                    Liste_usedIdentifier_physikalisch = LL19.LL_GET_UsedIdentifierslist_Eigen("ADRESSEN,ADRESSEN_RE_ANSCHRIFT", zeile.Item("feldzuweisung").ToString)

                Case "S_ARTICLES_DOWNLOADS"
                    Liste_usedIdentifier_physikalisch = LL19.LL_GET_UsedIdentifierslist_Eigen("DOKUMENTE", zeile.Item("feldzuweisung").ToString)

                Case "S_CATEGORIES", "S_EMARKETING_BANNERS", "S_CATEGORIES_ATTRIBUTES"
                    Liste_usedIdentifier_physikalisch = LL19.LL_GET_UsedIdentifierslist_Eigen("ARTIKELKATEGORIEN", zeile.Item("feldzuweisung").ToString)

                Case "S_USER", "S_USER_ATTRIBUTES", "S_USER_BILLINGADDRESS", "S_USER_BILLINGADDRESS_ATTRIBUTES", _
                        "S_USER_SHIPPINGADDRESS", "S_USER_SHIPPINGADDRESS_ATTRIBUTES", "S_USER_ADDRESSES", "S_USER_ADDRESSES_ATTRIBUTES", _
                        "ALLGEMEIN"
                    Liste_usedIdentifier_physikalisch = LL19.LL_GET_UsedIdentifierslist_Eigen("ADRESSEN,ADRESSEN_ANSCHRIFT,ADRESSEN_ANSCHRIFT_ASP,ADRESSEN_ANSCHRIFT_ASP,ADRESSEN_RE_ANSCHRIFT,ADRESSEN_LI_ANSCHRIFT,ADRESSEN_RE_ANSCHRIFT_ASP,ADRESSEN_LI_ANSCHRIFT_ASP,ADRESSEN_UMSVJ", zeile.Item("feldzuweisung").ToString)

                Case Else
                    Protokoll.WriteErrorEntry("Die Zieltabelle: " & zeile.Item("ZIELTABELLE").ToString & " wurde nicht vordefiniert!")
                    Continue For
            End Select

            '' die Einträge aus der Datenbank bekommen:
            Gerasterte_Felder = zeile.Item("USEDIDENTIFIERS").ToString.ToUpper.Split(","c)
            ' The stored column is uppercased and split on commas: "ARTIKEL.NAME,ARTIKEL.PREIS"
            ' gives two entries, while an empty column gives a single empty entry.
            Aus_der_Datenbank = ConvertStringArray2ListOfString(Gerasterte_Felder, False)

            '1. prüfen ob die Felder die aktuell in der Tabelle stehen (aus der FZ-Datein bekommen) 
            For Each Eintrag As String In Liste_usedIdentifier_physikalisch
                ' Uppercasing matches the uppercased stored list; assigning the loop variable
                ' changes only this local copy, not the list.
                Eintrag = Eintrag.ToUpper
                'stehen alle printfelder in der Datenbank

                If Aus_der_Datenbank.Contains(Eintrag) = False And Eintrag <> "" Then
                    Meldung = "(1) Bei der Feldzuweisung vom Feld: " & zeile.Item("Feldname").ToString & " aus der Quelltabelle: " & zeile.Item("Quelltabelle").ToString & " und der Zieltabelle: " & zeile.Item("ZIELTABELLE").ToString & " stimmt etwas in der Zuweisung nicht." & vbNewLine
                    Meldung &= "Die Zuweisung lautet: " & vbNewLine
                    Meldung &= zeile.Item("Feldzuweisung").ToString & vbNewLine
                    Meldung &= "da sollten eigentlich die Tabellenfelder: " & vbNewLine
                    For Each Feldbeschreiber As String In Liste_usedIdentifier_physikalisch
                        Meldung &= Feldbeschreiber & vbNewLine
                    Next
                    Meldung &= "verwendet sein und so hinterlegt sein - tatsächlich wurden aber diese Felder hinterlegt: " & vbNewLine
                    For Each Feldbeschreiber As String In Gerasterte_Felder
                        Meldung &= Feldbeschreiber & vbNewLine
                    Next
                    Meldung &= "Bitte prüfen Sie die Feldzuweisungen - gehen Sie in den Programmbereich der Feldzuweisung, wo man die Felder der entsprechenden Zieltabelle definiert und klicken da auf die Lupe."""
                    '23.08.2021 Case 2778369 - wenn das usedidentifiers Feld in der Datenbank leer ist, soll das hier korrigiert werden.
                    If Gerasterte_Felder.Length = 1 And Gerasterte_Felder(0).ToString = "" Then
                        'usedIdentifiers neu füllen
                        einzeltabelle = "Update feldzuweisungen set usedidentifiers='"

                        ' Builds the update from the parsed identifiers with quotes doubled:
                        ' {"A.X","B.Y"} for ID 7 yields "…usedidentifiers='A.X,B.Y' where
                        ' feldzuweisungen.id=7;". Because an empty stored list misses every parsed
                        ' entry, this block runs once per parsed identifier, each time producing
                        ' the same statement.
                        For Each Eintrag2 As String In Liste_usedIdentifier_physikalisch
                            einzeltabelle &= Replace(Eintrag2, "'", "''") & ","
                        Next
                        ' Cuts the trailing comma; the list holds at least one entry here, since
                        ' this code runs inside its loop.
                        einzeltabelle = Left(einzeltabelle, einzeltabelle.Length - 1)
                        einzeltabelle &= "'"
                        einzeltabelle &= " where feldzuweisungen.id=" & zeile.Item("ID").ToString & ";"
                        Dim SQLAnweisung2 As String
                        SQLAnweisung2 = einzeltabelle
                        Dim Fehlertext As String = ""
                        ' Failures come back in Fehlertext rather than as an exception, so the
                        ' empty check below decides between error and success.
                        FBExecuteSQLNonQuery(SQLAnweisung2, Nothing, Fehlertext)
                        If Not String.IsNullOrEmpty(Fehlertext) Then
                            Protokoll.WriteErrorEntry(Meldung & vbNewLine & Fehlertext)
                            UsedIdentifiersSpalte_Prüfen = True
                        Else
                            ' A successful repair is only logged and does not make the function
                            ' return True.
                            Meldung = "Eine Feldzuweisung im Feld: " & zeile.Item("Feldname").ToString & " wurde automatisch korrigiert."
                            Protokoll.WriteEntryProcedure("UsedIdentifiers:" & Meldung, 999)
                        End If
                    Else 'normale Fehlermeldung
                        Protokoll.WriteErrorEntry(Meldung)
                        UsedIdentifiersSpalte_Prüfen = True
                    End If
                End If
            Next

            '2. Prüfen ob alle Einträge aus der Datenbank noch in der Tabelle des Programms sind
            For Each Eintrag As String In Aus_der_Datenbank
                ' This direction skips empty entries and any stored identifier starting with
                ' ARTIKEL_LAGER, so such entries never count as mismatches.
                Eintrag = Eintrag.ToUpper
                'stehen alle printfelder in der Datenbank

                If Liste_usedIdentifier_physikalisch.Contains(Eintrag) = False And Eintrag <> "" And Eintrag.StartsWith("ARTIKEL_LAGER") = False Then
                    Meldung = "(2) Bei der Feldzuweisung vom Feld: " & zeile.Item("Feldname").ToString & " aus der Quelltabelle: " & zeile.Item("Quelltabelle").ToString & " und der Zieltabelle: " & zeile.Item("ZIELTABELLE").ToString & " stimmt etwas in der Zuweisung nicht." & vbNewLine
                    Meldung &= "Die Zuweisung lautet: " & vbNewLine
                    Meldung &= zeile.Item("Feldzuweisung").ToString & vbNewLine
                    Meldung &= "Das System meldet, dass folgende Tabellenfelder in der Feldzuweisung vorkommen: " & vbNewLine
                    For Each Feldbeschreiber As String In Liste_usedIdentifier_physikalisch
                        Meldung &= Feldbeschreiber & vbNewLine
                    Next
                    Meldung &= "tatsächlich wurden aber diese Tabellenfelder gefunden." & vbNewLine
                    For Each Feldbeschreiber As String In Aus_der_Datenbank
                        Meldung &= Feldbeschreiber & vbNewLine
                    Next
                    Meldung &= "Bitte prüfen Sie die Feldzuweisungen - gehen Sie in den Programmbereich der Feldzuweisung, wo man die Felder der entsprechenden Zieltabelle definiert und klicken da auf die Lupe."
                    ' Mismatches in this direction are only reported; unlike the first check, no
                    ' automatic repair is attempted.
                    Protokoll.WriteErrorEntry(Meldung)
                    UsedIdentifiersSpalte_Prüfen = True
                End If
            Next

        Next


    End Function

#End Region

#Region "Email per Programmparameter aktualisieren"
    Sub Email_ProtokollParameter_Zusammenstellen()
        ' The password is read with the PASSWORD type and cast directly, without the DBNull
        ' fallback used for the other settings.
        SMTPProtokollParameter.AuthPassword = CType(mdlFBDatenbank.FBGetProgrammParameter("smtpauthpassword", FBProgramParameterType.PASSWORD, "APPPARAMETER", Nothing), String)
        SMTPProtokollParameter.AuthUser = StringNOTDBNull(FBGetProgrammParameter("smtpAuthUser", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        SMTPProtokollParameter.EmailNotice_Hard_Error = BooleanNotDBnull(FBGetProgrammParameter("EmailNotice_Hard_Error", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing), False)
        SMTPProtokollParameter.SMTPServer = StringNOTDBNull(FBGetProgrammParameter("smtpserver", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        ' The port is read with the STRING type and converted to an integer, falling back to 0
        ' when the value is DBNull.
        SMTPProtokollParameter.SMTPPort = IntegerNotDBNull(FBGetProgrammParameter("SMTPport", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), 0)
        SMTPProtokollParameter.Mailfrom = StringNOTDBNull(FBGetProgrammParameter("SMTPAbsender", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        SMTPProtokollParameter.Mailto = StringNOTDBNull(FBGetProgrammParameter("SMTPEmpfaenger", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")
        ' The priority is fixed at 1 and does not come from a program parameter.
        SMTPProtokollParameter.Prio = 1
        ' Missing flags fall back to False, so SSL and both notice options stay off unless they
        ' are set.
        SMTPProtokollParameter.EnableSSL = BooleanNotDBnull(FBGetProgrammParameter("SMTPEnableSSL", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing), False)
        SMTPProtokollParameter.EmailNotice_10Plus = BooleanNotDBnull(FBGetProgrammParameter("EmailNotice_10Plus", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing), False)
    End Sub
#End Region

    Public Sub MediaQueueFormularupdate(ByVal Anzeigebild As System.Drawing.Image, ByVal Prozent As Integer)
    End Sub

    Public Function OXID_GetTimestamp(ByVal Wert1 As String, ByVal Wert2 As String) As String
        Return ""
    End Function

End Module
