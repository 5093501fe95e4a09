' Copies one shop customer, identified by its user ID, from the shop's MySQL tables into the BP
' address, Anschrift and contact tables. It returns the resulting address number or a status
' string. The customer row is loaded once into the dataset table suser and handed to the formula
' variables, so later Feldzuweisung formulas can read its columns. BP records are tied to shop
' data by stored IDs: the user ID in a contact selection field, and "*id*" tokens for shop address
' IDs in an Anschrift selection field. Steps run in order: address and billing Anschrift, contact,
' further Anschriften, then standard flags that rely on those tokens.
Imports System.Data.OleDb
Imports BpNT
Imports combit.ListLabel19

Partial Module mdlSCSWFlex

    ''' <summary>
    ''' Returns the address number the customer ended up at. It returns "-1" when a load, lookup or
    ''' write fails, and "-2" when the contact found by user ID has a different mail address than
    ''' the shop. It returns "DUBLETTE" when possible duplicate addresses were stored instead of
    ''' creating anything. BPadrNr_Dub and BPansNr_Dub are ByVal and may also be filled inside, by
    ''' the dummy-account setting or an automatic duplicate match. A non-empty BPadrNr_Dub switches
    ''' to the contact-only path, where BPansNr_Dub serves as the Anschrift number, so its default
    ''' means Anschrift 0.
    ''' </summary>
    Function BPAdresse_Anlegen52(SWUSERID As Long, DublettenCheckAktiv As Boolean, Optional ByVal BPadrNr_Dub As String = "", Optional ByVal BPansNr_Dub As Integer = 0) As String
        '***************************************************
        'Parameter:
        'SWUSERID = ID des Kunden aus shopware
        'DublettenCheckAktiv = das ist bei der Sync Aufgabe Kundendaten dabei, wenn es eine Einzelbestellung über das Auftragsfenster in büro+ ist, wird DublettenCheck nicht gemacht.
        'BPadrNr_Dub = diese Adressnummer und Ansprechpartnernummer wurde schon als Dublette ermittelt, der Hauptprozess wird hier nur für die Stammdaten des Ansprechpartners faktisch gemsacht
        '***************************************************
        Dim feldWert As mdlBP_LL_Felder.LL_FXWertStruct
        Dim sqlMySQL As String
        Dim sql As String = ""
        Dim hilfStr As String = ""
        ' SetupNr searches for a free address number starting at this value. After a new address
        ' is posted, its number is written back under the same parameter, so the next search
        ' starts from there.
        Dim adrNrNeuAb As String = mdlFBDatenbank.FBGetProgrammParameter("BPAdrNR_Neu_ab", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString()
        ' When set, a found address duplicate is checked for a contact whose EMail1 or EMail2
        ' equals the shop mail. Such a match assigns the customer to that address automatically
        ' instead of returning "DUBLETTE".
        Dim dublettenCheckAspEmail As Boolean = CBool(mdlFBDatenbank.FBHashGetProgrammParameter("DublettenCheckAspEmail", FBProgramParameterType.BOOLEAN))
        ' When set, no further shop addresses are copied and LiAnsNr on the address is not
        ' changed. StdLiKz is then only set when no Anschrift of the address has it yet.
        Dim noSyncShippingAddress As Boolean = CBool(mdlFBDatenbank.FBHashGetProgrammParameter("NoSyncShippingAddress", FBProgramParameterType.BOOLEAN))
        ' Controls the standard-contact step at the end. When set, and the contact sits under
        ' another Anschrift than the standard billing Anschrift, the contact is moved to that
        ' Anschrift under a new AspNr.
        Dim aspWandern As Boolean = CBool(mdlFBDatenbank.FBHashGetProgrammParameter("AspWandern", FBProgramParameterType.BOOLEAN))
        Dim stdReAnsNr As Integer = 0
        Dim aspZaehler As Integer = 0
        Dim neueAspNr As Integer = 0
        ' Together with the dummy number below: a customer whose accountmode is 1 is not matched
        ' or created as an address of its own. It is filed under the fixed AdrDummyNrOhneKK number
        ' and handled on the contact-only path.
        Dim adrOhneKKUseStdAdrNr As Boolean = CBool(mdlFBDatenbank.FBHashGetProgrammParameter("AdrOhneKKUseStdAdrNr", FBProgramParameterType.BOOLEAN))
        Dim adrDummyNrOhneKK As String = CStr(mdlFBDatenbank.FBHashGetProgrammParameter("AdrDummyNrOhneKK", FBProgramParameterType.STRING))
        Dim aspGefunden As Boolean = False
        Dim anschriftGefunden As Boolean = False
        Dim adresseGefunden As Boolean = False
        Dim weitereAnschriftGefunden As Boolean = False
        Dim reAnschriftGefunden As Boolean = False
        Dim liAnschriftGefunden As Boolean = False
        Dim emailFeldname As String = ""
        Dim landRe As Integer = 0
        Dim landWeitere As Integer = 0
        ' The user ID is copied once and used for every shop query, for the contact selection
        ' field and for the USER_Dublette row.
        Dim shopUserID As Long = SWUSERID
        Dim billingAdrID As Long = 0
        Dim shippingAdrID As Long = 0
        Dim weitereAdrID As Long = 0
        Dim adrNr As String = ""
        Dim ansNr As Integer = 0
        Dim liAnsNr As Integer = 0
        Dim neueAnsNr As Integer = 0
        Dim aspNr As Integer = 0
        Dim zahlart As Integer = 0
        Dim iban As String = ""
        Dim bic As String = ""
        Dim blz As String = ""
        Dim knr As String = ""
        Dim kinhab As String = ""
        Dim bkKubez As String = ""
        Dim bankDaten As New mdlBPKonstAdressen.BPAdressen_BankDatenStruct
        Dim stdLiGefunden As Boolean = False
        Dim plz As String = ""
        Dim strasse As String = ""
        Dim ort As String = ""
        Dim land As Integer = 0
        Dim shopEmail As String = ""
        Dim formel As String = ""
        Dim rows() As DataRow
        Dim row As DataRow
        Dim dublette As String = ""
        Dim dublettenListe As String = ""
        Dim nurAspPruefung As Boolean = False
        Dim anzahl As Integer = 0
        Dim userRow As DataRow
        ' Names the contact field that stores the shop user ID. Together with the index name below
        ' it, this field drives each lookup of the customer's contact and is filled on a new
        ' contact.
        Dim aspSelFeldRe As String = mdlFBDatenbank.FBGetProgrammParameter("BPAnspSelFeld_RE", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString()
        Dim aspIndexName As String = ""
        aspIndexName = mdlBPNext.BPGetIndexSelName(mdlBPNext.BPTabellenname_Auswahl.ANSPRECHPARTNER, "SWID_RECHNUNGSANSCHRIFT")
        ' Names the Anschrift field that holds shop address IDs as tokens in asterisks, e.g.
        ' "*17*" or, once a second ID is added, "*17*42*". Searching for "*17*" rather than "17"
        ' keeps ID 17 from matching 170 or 217.
        Dim adrSelFeld As String = mdlFBDatenbank.FBGetProgrammParameter("BPADRSELFELD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString()
        mdlBPNext.BPGetIndexSelName(mdlBPNext.BPTabellenname_Auswahl.ADRESSEN, "SCSWADRID")
        mdlFBDatenbank.FBGetProgrammParameter("BKTONRFELDZUWEISUNG", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString()
        Dim vorgangCheckUserMailAdress As Boolean = CBool(mdlFBDatenbank.FBGetProgrammParameter("VorgangCheckUserMailAdress", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing))
        Dim userMail As String = ""
        Dim adressFelder As New Hashtable
        Dim bankVorhanden As Boolean = False

        ' Optional guard: finds which Ansprechpartner field receives suser.suser_email in the
        ' field assignments. Without such a field the later mail comparison has no field to read,
        ' so the check is switched off for this call and only an error entry is written.
        If vorgangCheckUserMailAdress Then
            sql = "Select Feldname from Feldzuweisungen where trim(lower(Feldzuweisungen.Feldzuweisung))='suser.suser_email' and trim(lower(Zieltabelle))='ansprechpartner';"
            emailFeldname = mdlFBDatenbank.FBGetOneStringValue(sql, "", Nothing)
            If emailFeldname.Trim() = "" Then
                mdlAllgemein.Meldung = "Es kann keine Feldzuweisung für die Mailadresse aus dem Shop erkannt werden - normalerweise müsste das das Zielfeld: EMAIL1 aus der Tabelle Ansprechpartner sein." & vbCrLf
                mdlAllgemein.Meldung &= "Prüfen Sie die Feldzuweisung bei Adresse --> Shopware to büro+ - im Feld EMAIL1 (Ansprechpartner)" & vbCrLf
                mdlAllgemein.Meldung &= "eine erweiterte Prüfung kann nicht stattfinden."
                mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                vorgangCheckUserMailAdress = False
            End If
        End If

        ' Level 999 entries mark the main steps of the transfer; level 10 entries carry the
        ' detailed trace such as SQL text and field names.
        mdlAllgemein.Meldung = "SWUSERID: " & shopUserID.ToString() & " wird geprüft."
        mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)

        ' Builds the customer query from the configured column lists. Each column gets an alias
        ' made of its table name without underscores, an underscore and the column. For example,
        ' s_user.email becomes suser_email and s_user_addresses.id becomes suseraddresses_id,
        ' which is the form later lookups and formulas read.
        sqlMySQL = "Select " & vbCrLf
        For Each feldname As String In mdlGlobal.S_user_FeldnamenListe
            sqlMySQL = sqlMySQL & " `s_user`.`" & feldname & "` as suser_" & feldname & "," & vbCrLf
        Next
        ' The code further down reads suser_email and suser_accountmode, so both columns are added
        ' whenever the configured s_user list lacks them.
        If Not mdlGlobal.S_user_FeldnamenListe.Contains("email") Then
            sqlMySQL &= " `s_user`.`email` as suser_email," & vbCrLf
        End If
        If Not mdlGlobal.S_user_FeldnamenListe.Contains("accountmode") Then
            sqlMySQL &= " `s_user`.`accountmode` as suser_accountmode," & vbCrLf
        End If
        For Each feldname As String In mdlGlobal.s_user_attributes_FeldnamenListe
            sqlMySQL = sqlMySQL & " `s_user_attributes`.`" & feldname & "` as suserattributes_" & feldname & "," & vbCrLf
        Next
        For Each feldname As String In mdlGlobal.s_core_payment_data_Feldnamenliste
            sqlMySQL = sqlMySQL & " `s_core_payment_data`.`" & feldname & "` as scorepaymentdata_" & feldname & "," & vbCrLf
        Next
        For Each feldname As String In mdlGlobal.s_user_addresses_Feldnamenliste
            sqlMySQL = sqlMySQL & " `s_user_addresses`.`" & feldname & "` as suseraddresses_" & feldname & "," & vbCrLf
        Next
        For Each feldname As String In mdlGlobal.s_user_addresses_attributes_Feldnamenliste
            sqlMySQL = sqlMySQL & " `s_user_addresses_attributes`.`" & feldname & "` as suseraddressesattributes_" & feldname & "," & vbCrLf
        Next
        For Each feldname As String In mdlGlobal.s_core_countries_Feldnamenliste
            sqlMySQL = sqlMySQL & " `s_core_countries`.`" & feldname & "` as scorecountries_" & feldname & "," & vbCrLf
        Next
        ' Drops the final comma with its line break. vbCrLf is two characters, so cutting three
        ' turns "... as suser_id," plus CR LF into "... as suser_id". The list never ends up
        ' empty, because email and accountmode are always present.
        If sqlMySQL.EndsWith("," & vbCrLf) Then
            sqlMySQL = Left(sqlMySQL, sqlMySQL.Length - 3)
        End If
        sqlMySQL &= " FROM" & vbCrLf
        sqlMySQL &= " `s_user`" & vbCrLf
        sqlMySQL &= " LEFT OUTER JOIN `s_user_attributes` ON (`s_user`.`id` = `s_user_attributes`.`userID`)" & vbCrLf
        sqlMySQL &= " LEFT OUTER JOIN `s_core_payment_data` ON (`s_user`.`id` = `s_core_payment_data`.`user_id` and `s_user`.`paymentID` = `s_core_payment_data`.`payment_mean_id`)" & vbCrLf
        ' Only the default billing address is joined here, one address per user. The further
        ' addresses are loaded separately later with a join on user_id.
        sqlMySQL &= " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_billing_address_id` = `s_user_addresses`.`id`)" & vbCrLf
        sqlMySQL &= " LEFT OUTER JOIN `s_user_addresses_attributes` ON (`s_user_addresses`.`id` = `s_user_addresses_attributes`.`address_id`)" & vbCrLf
        sqlMySQL &= " LEFT OUTER JOIN `s_core_countries` ON (`s_user_addresses`.`country_id` = `s_core_countries`.`id`)" & vbCrLf
        sqlMySQL &= " where" & vbCrLf
        sqlMySQL = sqlMySQL & " s_user.id=" & CStr(shopUserID) & ";"
        mdlAllgemein.Protokoll.WriteEntryProcedure(sqlMySQL, 10)

        ' Fills the dataset table suser with the customer row. The same table name is filled again
        ' in the further-address step, so the row read here must be used before that point.
        If Not mdlMySQLDatenbank.MySQLFillDataset("suser", 580, "", sqlMySQL, "") Then
            Return "-1"
        End If

        Try
            ' A missing suser table throws on access and is counted as zero rows.
            anzahl = mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            anzahl = 0
        End Try
        ' Exactly one row is required. No row means the user ID was not found in the shop, and
        ' more than one row is rejected as well. Both return "-1" before anything is written to
        ' BP.
        If anzahl <> 1 Then
            mdlAllgemein.Meldung = "Da stimmt was nicht beim Versuch die Adresse aus dem Shop mit der suser.ID: " & shopUserID.ToString() & " zu laden - die Adresse gibt es nicht! (Anzahl<>1)"
            mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
            Return "-1"
        End If

        ' A DBNull address ID becomes 0. That value is later searched for as the token "*0*".
        billingAdrID = mdlAllgemein.LongNotDBNull(mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows(0)("suser_default_billing_address_id"), 0L)
        shippingAdrID = mdlAllgemein.LongNotDBNull(mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows(0)("suser_default_shipping_address_id"), 0L)
        ' Routes accounts of mode 1 to the dummy address when the setting is on. Setting
        ' BPadrNr_Dub here makes the function skip address and billing-Anschrift creation. It then
        ' only maintains bank data, the billing token and the contact under that number.
        If adrOhneKKUseStdAdrNr AndAlso mdlAllgemein.IntegerNotDBNull(mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows(0)("suser_accountmode"), 0) = 1 Then
            adrNr = adrDummyNrOhneKK
            mdlAllgemein.Meldung = "Adresse ohne Kundenkonto wurde gefunden - es wird die Dummy-AdrNr verwendet: " & adrNr
            mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            BPadrNr_Dub = adrNr
        End If
        ' Hands the columns of the loaded row to the formula variables and defines the fields.
        ' Each formula evaluated afterwards sees this customer's values: duplicate keys, address,
        ' Anschrift and contact fields. This holds until the further-address loop feeds its own
        ' rows.
        LL19.LL.Variables.AddFromDataRow(mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows(0))
        LL_Define_Fields("ALLEFELDER", True)

        ' A known address number means the duplicate question is already settled. The whole
        ' address and billing-Anschrift block is skipped, and the flow continues at ASP_Pruefung.
        If BPadrNr_Dub <> "" Then
            nurAspPruefung = True
        Else
            nurAspPruefung = False
            mdlAllgemein.Meldung = "Adresse zur Rechnung wird geprüft"
            mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            aspGefunden = False
            ' Looks for a contact that already carries this user ID. The First, Indices.Select,
            ' SetKey, key field, GotoKey sequence is the lookup pattern used throughout, and
            ' GotoKey reports whether a matching record was positioned. A hit means the customer
            ' was transferred before, and its AdrNr, AnsNr and AspNr become the targets.
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices(aspIndexName).Select()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields(aspSelFeldRe).Value = shopUserID
            If mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey() Then
                aspGefunden = True
                adrNr = mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.Text
                ansNr = CInt(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value)
                aspNr = CInt(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value)
                If emailFeldname <> "" And vorgangCheckUserMailAdress Then
                    Try
                        hilfStr = mdlAllgemein.StringNOTDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields(emailFeldname).Text, "").Trim().ToLower()
                        If hilfStr <> "" Then
                            userMail = mdlAllgemein.StringNOTDBNull(mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows(0)("suser_email"), "").ToLower().Trim()
                            If userMail <> hilfStr Then
                                mdlAllgemein.Meldung = vbCrLf & "*******  Der User: " & shopUserID.ToString() & " hat im Shop die Mailadresse: " & userMail & vbCrLf
                                mdlAllgemein.Meldung = mdlAllgemein.Meldung & "Im büro+ wurde die UserID bei der Adresse: " & adrNr & " - x - " & aspNr.ToString() & " gefunden." & vbCrLf
                                mdlAllgemein.Meldung = mdlAllgemein.Meldung & "Im büro+ hat dieser Ansprechpartner aber die Mailadresse: " & hilfStr & vbCrLf
                                mdlAllgemein.Meldung &= "Die Bestellung(en) zu dieser User Adresse werden NICHT eingelesen. Um das Problem zu lösen löschen Sie beim Ansprechpartner in der Adresse im büro+ die Mailadresse" & vbCrLf
                                mdlAllgemein.Meldung = mdlAllgemein.Meldung & "oder setzen Sie die Mailadresse im büro+ auf: " & userMail & vbCrLf
                                mdlAllgemein.Meldung &= "vergewissen Sie sich, dass die Adressen aus dem Shop und die bereits vorhandene Adresse im büro+ überhaupt zusammenpassen - ansonsten besteht ein anderes Problem!"
                                mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                                Return "-2"
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
                mdlAllgemein.Meldung = "Rechnungsansprechpartner: SUSERID '" & CStr(shopUserID) & "' beim Ansprechpartner gefunden - Adresse wird verändert:" & adrNr & " - x - " & aspNr.ToString()
                mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            Else
                ' No contact has this user ID, so the number triple is cleared. With the duplicate
                ' check active, the shop address is compared with existing addresses before a new
                ' one may be created.
                adrNr = ""
                ansNr = 0
                aspNr = 0
                If DublettenCheckAktiv Then
                    ' Duplicate keys are computed with the same formulas that fill the Anschrift.
                    ' PLZ, STR, ORT and LAND must each have exactly one assignment row with target
                    ' ANSCHRIFT. A missing or doubled row, or a formula that throws, returns "-1".
                    ' LAND is converted with CInt, so a non-numeric result also ends in the catch.
                    rows = mdlFBDatenbank.FBDataset.Tables("Feldzuweisungen_Anschrift").Select("Feldname='PLZ' and ZielTabelle='ANSCHRIFT'")
                    If rows.Length <> 1 Then
                        mdlAllgemein.Meldung = "kann keine Postleitzahlzuweisung finden - das ist für die Dublettenprüfung aber notwendig."
                        mdlAllgemein.Protokoll.WriteErrorEntry("BPAdresse_Anlegen: Dublettenprüfung:" & mdlAllgemein.Meldung)
                        Return "-1"
                    End If
                    row = rows(0)
                    formel = CStr(row("Feldzuweisung"))
                    Try
                        plz = CStr(LL19.LL.EvaluateExpression(formel, True))
                    Catch ex As Exception
                        mdlAllgemein.Meldung = "(DublettePLZ): " & vbCrLf & ex.Message & vbCrLf & "Kann die Formel dazu nicht finden!" & vbCrLf & formel
                        mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                        Return "-1"
                    End Try

                    rows = mdlFBDatenbank.FBDataset.Tables("Feldzuweisungen_Anschrift").Select("Feldname='STR' and ZielTabelle='ANSCHRIFT'")
                    If rows.Length <> 1 Then
                        mdlAllgemein.Meldung = "kann keine Strassenzuweisung finden - das ist für die Dublettenprüfung aber notwendig."
                        mdlAllgemein.Protokoll.WriteErrorEntry("BPAdresse_Anlegen: Dublettenprüfung:" & mdlAllgemein.Meldung)
                        Return "-1"
                    End If
                    row = rows(0)
                    formel = CStr(row("Feldzuweisung"))
                    Try
                        strasse = CStr(LL19.LL.EvaluateExpression(formel, True))
                    Catch ex As Exception
                        mdlAllgemein.Meldung = "(DubletteStr): " & vbCrLf & ex.Message & vbCrLf & "Kann die Formel dazu nicht finden!" & vbCrLf & formel
                        mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                        Return "-1"
                    End Try

                    rows = mdlFBDatenbank.FBDataset.Tables("Feldzuweisungen_Anschrift").Select("Feldname='ORT' and ZielTabelle='ANSCHRIFT'")
                    If rows.Length <> 1 Then
                        mdlAllgemein.Meldung = "kann keine Ortzuweisung finden - das ist für die Dublettenprüfung aber notwendig."
                        mdlAllgemein.Protokoll.WriteErrorEntry("BPAdresse_Anlegen: Dublettenprüfung:" & mdlAllgemein.Meldung)
                        Return "-1"
                    End If
                    row = rows(0)
                    formel = CStr(row("Feldzuweisung"))
                    Try
                        ort = CStr(LL19.LL.EvaluateExpression(formel, True))
                    Catch ex As Exception
                        mdlAllgemein.Meldung = "(DubletteOrt): " & vbCrLf & ex.Message & vbCrLf & "Kann die Formel dazu nicht finden!" & vbCrLf & formel
                        mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                        Return "-1"
                    End Try

                    rows = mdlFBDatenbank.FBDataset.Tables("Feldzuweisungen_Anschrift").Select("Feldname='LAND' and ZielTabelle='ANSCHRIFT'")
                    If rows.Length <> 1 Then
                        mdlAllgemein.Meldung = "kann keine Landzuweisung finden - das ist für die Dublettenprüfung aber notwendig."
                        mdlAllgemein.Protokoll.WriteErrorEntry("BPAdresse_Anlegen: Dublettenprüfung:" & mdlAllgemein.Meldung)
                        Return "-1"
                    End If
                    row = rows(0)
                    formel = CStr(row("Feldzuweisung"))
                    Try
                        land = CInt(LL19.LL.EvaluateExpression(formel, True))
                    Catch ex As Exception
                        mdlAllgemein.Meldung = "(DubletteLand): " & vbCrLf & ex.Message & vbCrLf & "Kann die Formel dazu nicht finden!" & vbCrLf & formel
                        mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                        Return "-1"
                    End Try

                    ' The shop mail is kept as it is here; the comparisons below lower-case both
                    ' sides.
                    shopEmail = mdlAllgemein.StringNOTDBNull(mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows(0)("suser_email"), "")
                    mdlAllgemein.Meldung = "Dublettenprüfung mit folgenden Daten:" & vbCrLf
                    mdlAllgemein.Meldung = mdlAllgemein.Meldung & "PLZ: " & plz & ", "
                    mdlAllgemein.Meldung = mdlAllgemein.Meldung & "Ort: " & ort & ", "
                    mdlAllgemein.Meldung = mdlAllgemein.Meldung & "Strasse: " & strasse & ", "
                    mdlAllgemein.Meldung = mdlAllgemein.Meldung & "Land: " & land.ToString() & ", "
                    mdlAllgemein.Meldung = mdlAllgemein.Meldung & "email: " & shopEmail
                    mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)

                    ' The duplicate search object is fetched from the application and cast to
                    ' IAutoDoublette. FindFirstDoublette takes land, plz, ort and strasse and, on
                    ' a hit, exposes it through LastAdrNr and LastAnsNr. These are joined as
                    ' "AdrNr/AnsNr", e.g. "10023/0".
                    mdlBPNext.BPSpecialObjectDoublette = CType(mdlBPNext.BPapp.GetSpecialObject(CType(6, SpecialObjects)), IAutoDoublette)
                    dublettenListe = ""
                    If mdlBPNext.BPSpecialObjectDoublette.FindFirstDoublette(land, plz, ort, strasse) Then
                        dublette = mdlBPNext.BPSpecialObjectDoublette.LastAdrNr & "/" & mdlBPNext.BPSpecialObjectDoublette.LastAnsNr
                    End If
                    dublettenListe = dublette
                    ' Automatic assignment: walks every contact of the duplicate address.
                    ' KeyFieldCount = 1 lets GotoKey position on the first contact with that
                    ' AdrNr, and the loop runs while AdrNr still matches. A contact whose EMail1
                    ' or EMail2 equals the shop mail, ignoring case, becomes the duplicate target,
                    ' and GoTo jumps to ASP_Pruefung, so "DUBLETTE" is not returned.
                    If dublettenCheckAspEmail AndAlso dublette <> "" Then
                        mdlAllgemein.Protokoll.WriteEntry("Es wird geprüft, ob die gefundene Adressdublette zur AdrNr: " & mdlBPNext.BPSpecialObjectDoublette.LastAdrNr & " evtl. automatisch einem ASP zugewiesen werden kann.", 10)
                        mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.First()
                        mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Indices("AdrNrAnsNrAspNr").Select()
                        mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.SetKey()
                        mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("AdrNr").AsString = mdlBPNext.BPSpecialObjectDoublette.LastAdrNr
                        mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.KeyFieldCount = 1
                        If mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.GotoKey() Then
                            While mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("AdrNr").Text = mdlBPNext.BPSpecialObjectDoublette.LastAdrNr And Not mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Eof
                                If mdlAllgemein.StringNOTDBNull(mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("EMail1").Text, "").ToLower() = shopEmail.ToLower() Or mdlAllgemein.StringNOTDBNull(mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("EMail2").Text, "").ToLower() = shopEmail.ToLower() Then
                                    mdlAllgemein.Meldung = "Es wurde eine Adressdublette bei Adresse: " & dublette & " gefunden, die automatisch zugewiesen wurde."
                                    mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
                                    BPadrNr_Dub = mdlBPNext.BPSpecialObjectDoublette.LastAdrNr
                                    BPansNr_Dub = mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("AnsNr").Value, 0)
                                    nurAspPruefung = True
                                    GoTo ASP_Pruefung
                                End If
                                mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Next()
                            End While
                            ' Reached when the duplicate address has contacts but none shares the
                            ' shop mail; that address stays a plain candidate.
                            mdlAllgemein.Protokoll.WriteEntryProcedure("(1) Kein Ansprechpartner hat die gleiche Mailadresse des Shopkunden: " & shopEmail.ToLower(), 10)
                        End If
                    End If
                    ' Further candidates come from FindNextDoublette, which takes land, ort and
                    ' strasse but no plz. Each candidate is checked for a mail match the same way.
                    ' Otherwise it is appended, giving a list such as "10023/0,10077/1".
                    If dublette <> "" Then
                        While mdlBPNext.BPSpecialObjectDoublette.FindNextDoublette(land, ort, strasse)
                            dublette = mdlBPNext.BPSpecialObjectDoublette.LastAdrNr & "/" & mdlBPNext.BPSpecialObjectDoublette.LastAnsNr
                            If dublette <> "" Then
                                If dublettenCheckAspEmail Then
                                    mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.First()
                                    mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Indices("AdrNrAnsNrAspNr").Select()
                                    mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.SetKey()
                                    mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("AdrNr").AsString = mdlBPNext.BPSpecialObjectDoublette.LastAdrNr
                                    mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.KeyFieldCount = 1
                                    If mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.GotoKey() Then
                                        While mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("AdrNr").Text = mdlBPNext.BPSpecialObjectDoublette.LastAdrNr And Not mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Eof
                                            If mdlAllgemein.StringNOTDBNull(mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("EMail1").Text, "").ToLower() = shopEmail.ToLower() Or mdlAllgemein.StringNOTDBNull(mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("EMail2").Text, "").ToLower() = shopEmail.ToLower() Then
                                                mdlAllgemein.Meldung = "Es wurde eine Adressdublette bei Adresse: " & dublette & " gefunden, die automatisch zugewiesen wurde."
                                                mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
                                                BPadrNr_Dub = mdlBPNext.BPSpecialObjectDoublette.LastAdrNr
                                                BPansNr_Dub = mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Fields("AnsNr").Value, 0)
                                                nurAspPruefung = True
                                                GoTo ASP_Pruefung
                                            End If
                                            mdlBPKonstAnsprechpartner2.BPAnsprechpartner2.Next()
                                        End While
                                        mdlAllgemein.Protokoll.WriteEntryProcedure("(2) Kein Ansprechpartner hat die gleiche Mailadresse des Shopkunden: " & shopEmail.ToLower(), 10)
                                    End If
                                End If
                                dublettenListe = dublettenListe & "," & dublette
                            End If
                        End While
                        If Right(dublettenListe, 1) = "," Then
                            dublettenListe = Left(dublettenListe, dublettenListe.Length - 1)
                        End If
                        mdlAllgemein.Meldung = "Es wurden AdressDubletten gefunden: " & dublettenListe
                        mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
                        ' Stores the candidate list per shop user with UPDATE OR INSERT ...
                        ' MATCHING. A repeated run replaces the earlier list rather than adding a
                        ' row, and quotes in the list are doubled. Returning "DUBLETTE" leaves the
                        ' BP tables untouched. Passing one of the listed address numbers as
                        ' BPadrNr_Dub takes the contact-only path.
                        sql = "UPDATE or INSERT INTO USER_Dublette (SW_S_USER_ID,BPAdrnr) "
                        sql = sql & " values (" & shopUserID.ToString() & ",'" & dublettenListe.Replace("'", "''") & "') matching (SW_S_USER_ID);"
                        mdlFBDatenbank.FBExecuteSQLNonQuery(sql, Nothing, "")
                        Return "DUBLETTE"
                    End If
                End If
            End If

            ' The address is located by index Nr. An existing contact implies its address must
            ' exist, so a missing one is reported as inconsistent contact data and "-1" is
            ' returned.
            mdlBPKonstAdressen.BPAdressen.First()
            mdlBPKonstAdressen.BPAdressen.Indices("Nr").Select()
            adresseGefunden = False
            If aspGefunden Then
                mdlBPKonstAdressen.BPAdressen.SetKey()
                mdlBPKonstAdressen.BPAdressen_AdrNr.AsString = adrNr
                If Not mdlBPKonstAdressen.BPAdressen.GotoKey() Then
                    mdlAllgemein.Meldung = "Ansprechpartner wurde gefunden: ABER: Rechnungsanschrift: Die Adressnummer: " & adrNr & " sollte es eigentlich geben - wird aber nicht gefunden." & vbCrLf
                    mdlAllgemein.Meldung &= "Die UserID ist bei einem Ansprechpartner im Selektionsfeld vorhanden - bei diesem Ansprechpartner steht die obige AdrNr drin - die gibt es aber nicht --> Datenreorganisation der Tabelle Ansprechpartner notwendig!"
                    mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                    Return "-1"
                End If
                adresseGefunden = True
            Else
                ' New address: SetupNr finds a free number starting at BPAdrNR_Neu_ab. The record
                ' is posted with only its number, the parameter is advanced to that number, and
                ' the record is found again by index Nr. The Edit below therefore works on a
                ' stored record for both new and existing addresses.
                mdlBPKonstAdressen.BPAdressen_Append()
                adrNr = mdlBPKonstAdressen.BPAdressen.SetupNr(adrNrNeuAb)
                mdlAllgemein.Meldung = "Eine neue Adressnummer ab: " & adrNrNeuAb & " wurde gesucht - neue Nummer: " & adrNr
                mdlBPKonstAdressen.BPAdressen_AdrNr.Text = adrNr
                mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
                mdlBPKonstAdressen.BPAdressen.Post()
                mdlFBDatenbank.FBSetProgrammParameter("BPAdrNR_Neu_ab", FBProgramParameterType.STRING, adrNr, "APPPARAMETER", Nothing)
                mdlBPKonstAdressen.BPAdressen.First()
                mdlBPKonstAdressen.BPAdressen.Indices("Nr").Select()
                mdlBPKonstAdressen.BPAdressen.SetKey()
                mdlBPKonstAdressen.BPAdressen_AdrNr.AsString = adrNr
                mdlBPKonstAdressen.BPAdressen.GotoKey()
            End If
            ' Field values are evaluated while the address is in edit, but are not written yet.
            ' They are collected in adressFelder under keys "ADRESSE.<FELDNAME>", so bank fields
            ' can still be dropped before the post. On an existing address, rows flagged
            ' FELDNOUPDATE are skipped; a new address gets every assigned field.
            mdlBPKonstAdressen.BPAdressen_Edit()
            mdlAllgemein.Protokoll.WriteEntryProcedure("Adresse: " & adrNr & " wird editiert.", 10)
            adressFelder.Clear()
            For Each row In mdlFBDatenbank.FBDataset.Tables("FELDZUWEISUNGEN_ADRESSE").Rows
                If Not (adresseGefunden And row("FELDNOUPDATE").ToString().ToUpper() = "TRUE") Then
                    formel = CStr(row("Feldzuweisung"))
                    feldWert.Fehler_erhalten = False
                    feldWert.FeldTyp = row("FELDTYP").ToString().ToUpper()
                    feldWert.FXFormel = formel
                    feldWert.FXWert = ""
                    feldWert.Meldung = ""
                    feldWert.Zieltabelle = "Adresse"
                    feldWert.Zieldataset = mdlBPKonstAdressen.BPAdressen
                    feldWert.Feldname = row("Feldname").ToString()
                    feldWert.Zielobjekt = Nothing
                    ' LL_GetFXValue evaluates the formula and returns the filled struct. When
                    ' Fehler_erhalten is set, that field is skipped and nothing is stored for it.
                    feldWert = mdlBP_LL_Felder.LL_GetFXValue(feldWert)
                    If Not feldWert.Fehler_erhalten Then
                        ' SUCHBEG is passed through BPAdresseSuchbegAnpassen before it is stored.
                        If feldWert.Feldname.ToUpper() = "SUCHBEG" Then
                            feldWert.FXWert = mdlBPKonstAdressen.BPAdresseSuchbegAnpassen(CStr(feldWert.FXWert))
                        End If
                        ' If two assignment rows name the same field, the first evaluated value is
                        ' kept.
                        If Not adressFelder.Contains("ADRESSE." & feldWert.Feldname.ToUpper()) Then
                            adressFelder.Add("ADRESSE." & feldWert.Feldname.ToUpper(), feldWert)
                        End If
                        ' The payment values are mirrored into local variables. Of these, bic,
                        ' iban and kinhab feed the bank record written after the post.
                        If feldWert.Feldname.ToUpper() = "ZAHLART" Then
                            zahlart = CInt(feldWert.FXWert)
                        End If
                        Try
                            If feldWert.Feldname.ToUpper() = "KINHAB" Then
                                kinhab = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                            End If
                        Catch ex As Exception
                            kinhab = ""
                        End Try
                        Try
                            If feldWert.Feldname.ToUpper() = "IBAN" Then
                                iban = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                            End If
                        Catch ex As Exception
                            iban = ""
                        End Try
                        Try
                            If feldWert.Feldname.ToUpper() = "BIC" Then
                                bic = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                            End If
                        Catch ex As Exception
                            bic = ""
                        End Try
                        Try
                            If feldWert.Feldname.ToUpper() = "BLZ" Then
                                blz = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                            End If
                        Catch ex As Exception
                        End Try
                        Try
                            If feldWert.Feldname.ToUpper() = "BKKUBEZ" Then
                                bkKubez = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                            End If
                        Catch ex As Exception
                            bkKubez = ""
                        End Try
                        Try
                            If feldWert.Feldname.ToUpper() = "KNR" Then
                                knr = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                            End If
                        Catch ex As Exception
                            knr = ""
                        End Try
                    End If
                End If
            Next

            ' Decides whether bank fields are written. No IBAN assignment counts as "present", so
            ' nothing bank-related changes. Otherwise the IBAN loses its spaces and is compared
            ' with each BPAdressen_BnkVb record from First to Eof, whose IBAN is also stripped and
            ' trimmed. "DE12 3456 7890" thus matches a stored "DE1234567890".
            bankVorhanden = False
            If Not adressFelder.Contains("ADRESSE.IBAN") Then
                bankVorhanden = True
                mdlAllgemein.Protokoll.WriteEntry("In den Adressdaten wurde keine IBAN gefunden - Bankdaten werden nicht angelegt oder geändert.", 999)
            Else
                iban = CType(adressFelder("ADRESSE.IBAN"), mdlBP_LL_Felder.LL_FXWertStruct).FXWert.ToString()
                iban = mdlAllgemein.Replacestr(iban, " ", "")
                mdlBPNext.BPAdressen_BnkVb.First()
                While Not mdlBPNext.BPAdressen_BnkVb.Eof
                    hilfStr = mdlAllgemein.StringNOTDBNull(mdlBPNext.BPAdressen_BnkVb.Fields("IBAN").Text, "")
                    hilfStr = mdlAllgemein.Replacestr(hilfStr, " ", "")
                    hilfStr = hilfStr.Trim()
                    If hilfStr = iban Then
                        bankVorhanden = True
                        mdlAllgemein.Protokoll.WriteEntry("In den Adressdaten wurde eine IBAN gefunden, die es so bei diesem Kunden bereits gibt. Die Bankdaten werden nicht angelegt oder geändert.", 999)
                        Exit While
                    End If
                    mdlBPNext.BPAdressen_BnkVb.Next()
                End While
            End If
            ' When the bank data need no change, each bank field is taken out of adressFelder, so
            ' the address keeps its stored bank values. Each removal has its own guard.
            If bankVorhanden Then
                Try
                    If adressFelder.Contains("ADRESSE.BIC") Then
                        adressFelder.Remove("ADRESSE.BIC")
                    End If
                Catch ex As Exception
                End Try
                Try
                    If adressFelder.Contains("ADRESSE.BLZ") Then
                        adressFelder.Remove("ADRESSE.BLZ")
                    End If
                Catch ex As Exception
                End Try
                Try
                    If adressFelder.Contains("ADRESSE.BLZNR") Then
                        adressFelder.Remove("ADRESSE.BLZNR")
                    End If
                Catch ex As Exception
                End Try
                Try
                    If adressFelder.Contains("ADRESSE.BKKUBEZ") Then
                        adressFelder.Remove("ADRESSE.BKKUBEZ")
                    End If
                Catch ex As Exception
                End Try
                Try
                    If adressFelder.Contains("ADRESSE.KNR") Then
                        adressFelder.Remove("ADRESSE.KNR")
                    End If
                Catch ex As Exception
                End Try
                Try
                    If adressFelder.Contains("ADRESSE.KINHAB") Then
                        adressFelder.Remove("ADRESSE.KINHAB")
                    End If
                Catch ex As Exception
                End Try
                Try
                    If adressFelder.Contains("ADRESSE.IBAN") Then
                        adressFelder.Remove("ADRESSE.IBAN")
                    End If
                Catch ex As Exception
                End Try
            End If
            ' Writes the remaining collected values into the address record in edit. Hashtable
            ' enumeration has no fixed order, so no write order between fields can be relied on.
            For Each eintrag As DictionaryEntry In adressFelder
                mdlBP_LL_Felder.Post2BP(CType(eintrag.Value, mdlBP_LL_Felder.LL_FXWertStruct))
            Next
            mdlAllgemein.Protokoll.WriteEntryProcedure("Alle Felder der Adresse angepasst - nun kommt der 'Post' in die Datenbanktabelle.", 10)
            ' A failing post returns "-1". A newly created address number was already posted, and
            ' the parameter advanced, before this point.
            Try
                mdlBPKonstAdressen.BPAdressen.Post()
            Catch ex As Exception
                mdlAllgemein.Protokoll.WriteErrorEntry("Ein Fehler ist aufgetreten beim Versuch die Adresse in die Datenbank zu schreiben: " & ex.Message)
                Return "-1"
            End Try
            ' An IBAN still present here is new. BPBankanlegen_Prüfen receives the address number,
            ' BIC, the space-free IBAN, the account holder and the fixed Zahlart 26.
            If adressFelder.Contains("ADRESSE.IBAN") Then
                mdlAllgemein.Protokoll.WriteEntry("Neue Bankdaten wurden gefunden - sie werden eingetragen.", 999)
                bankDaten.Adrnr = adrNr
                bankDaten.Bic = bic
                bankDaten.IBAN = iban
                bankDaten.Zahlart = 26
                bankDaten.KInhab = kinhab
                mdlBPKonstAdressen.BPBankanlegen_Prüfen(bankDaten)
            End If

            mdlAllgemein.Meldung = "Anschrift zur Rechnung wird geprüft"
            mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            ' Billing Anschrift: for a customer with a known contact, every Anschrift of the
            ' address is scanned for the billing token. KeyFieldCount = 1 positions on the first
            ' Anschrift of adrNr, and the loop stops when AdrNr changes or at Eof. For a new
            ' address the scan is skipped and an Anschrift is always appended.
            ansNr = -1
            anschriftGefunden = False
            If aspGefunden Then
                mdlAllgemein.Protokoll.WriteEntryProcedure("Alle Anschriften dieser Adresse durchgehen und prüfen, ob die AdressID aus dem Shop schon irgend wo hinterlegt ist.: " & adrNr & ", ID:" & billingAdrID.ToString(), 10)
                mdlBPKonstAnschriften.BPAnschriften.First()
                mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                mdlBPKonstAnschriften.BPAnschriften.SetKey()
                mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                mdlBPKonstAnschriften.BPAnschriften.KeyFieldCount = 1
                mdlBPKonstAnschriften.BPAnschriften.GotoKey()
                While mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr And Not mdlBPKonstAnschriften.BPAnschriften.Eof
                    If mdlAllgemein.StringNOTDBNull(mdlBPKonstAnschriften.BPAnschriften.Fields(adrSelFeld).Text, "").Contains("*" & billingAdrID.ToString() & "*") Then
                        ansNr = mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value, 0)
                        mdlAllgemein.Protokoll.WriteEntry("Bei der Anschrift: " & ansNr.ToString() & " wurde die ID bereits gefunden.", 10)
                        anschriftGefunden = True
                        Exit While
                    End If
                    mdlBPKonstAnschriften.BPAnschriften.Next()
                End While
            End If
            ' New Anschrift: BPGetNewAnsNr supplies the number. The record is posted with the
            ' token "*<billingAdrID>*", so later runs and the standard-flag step find it. It is
            ' then positioned again by AdrNr and AnsNr for editing.
            If Not anschriftGefunden Then
                ansNr = mdlBPKonstAnschriften2.BPGetNewAnsNr(adrNr)
                mdlBPKonstAnschriften.BPAnschriften_Append()
                mdlBPKonstAnschriften.BPAnschriften_AdrNr.Text = adrNr
                mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value = ansNr
                mdlBPKonstAnschriften.BPAnschriften.Fields(adrSelFeld).Text = "*" & billingAdrID.ToString() & "*"
                mdlBPKonstAnschriften.BPAnschriften.Post()
                mdlAllgemein.Meldung = "Eine neue Rechnungsanschrift der Adresse: " & adrNr.ToUpper() & " wurde angelegt mit der Anschriftnummer: " & ansNr.ToString()
                mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
                mdlBPKonstAnschriften.BPAnschriften.First()
                mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                mdlBPKonstAnschriften.BPAnschriften.SetKey()
                mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value = ansNr
                mdlBPKonstAnschriften.BPAnschriften.GotoKey()
            End If
            ' Applies the Anschrift assignments directly with Post2BP. FELDNOUPDATE rows are
            ' skipped only when the Anschrift was found by token.
            mdlBPKonstAnschriften.BPAnschriften_Edit()
            landRe = 0
            For Each row In mdlFBDatenbank.FBDataset.Tables("Feldzuweisungen_Anschrift").Rows
                If Not (anschriftGefunden And row("FELDNOUPDATE").ToString().ToUpper() = "TRUE") Then
                    formel = CStr(row("Feldzuweisung"))
                    feldWert.Fehler_erhalten = False
                    feldWert.FeldTyp = row("FELDTYP").ToString().ToUpper()
                    feldWert.FXFormel = formel
                    feldWert.FXWert = ""
                    feldWert.Meldung = ""
                    feldWert.Zieltabelle = "Anschriften"
                    feldWert.Zieldataset = mdlBPKonstAnschriften.BPAnschriften
                    feldWert.Feldname = row("Feldname").ToString()
                    feldWert.Zielobjekt = Nothing
                    feldWert = mdlBP_LL_Felder.LL_GetFXValue(feldWert)
                    If Not feldWert.Fehler_erhalten Then
                        mdlBP_LL_Felder.Post2BP(feldWert)
                        If row("Feldname").ToString().ToUpper() = "LAND" Then
                            landRe = mdlAllgemein.IntegerNotDBNull(feldWert.FXWert, 0)
                        End If
                    End If
                End If
            Next
            ' After the post, a non-zero LAND result is written once more in its own Edit and
            ' Post.
            mdlBPKonstAnschriften.BPAnschriften.Post()
            If landRe <> 0 Then
                mdlBPKonstAnschriften.BPAnschriften_Edit()
                mdlBPKonstAnschriften.BPAnschriften.Fields("Land").Value = landRe
                mdlBPKonstAnschriften.BPAnschriften.Post()
            End If
        End If

' Reached by fall-through after the normal path, by the GoTo from a duplicate mail match, or
' directly when BPadrNr_Dub was passed. Only the last two cases run this block, and none of them
' edits the address itself.
ASP_Pruefung:
        If nurAspPruefung Then
            ' The duplicate target replaces the address and Anschrift numbers. The payment
            ' variables are reset, so only values evaluated in this block count.
            adrNr = BPadrNr_Dub
            ansNr = BPansNr_Dub
            bic = ""
            bkKubez = ""
            blz = ""
            knr = ""
            zahlart = 0
            iban = ""
            ' Only ZAHLART, IBAN, BIC, BLZ, BKKUBEZ and KNR are evaluated here. The names are
            ' compared case-sensitively in upper case, and FELDNOUPDATE rows are skipped even
            ' though no address field is written.
            For Each row In mdlFBDatenbank.FBDataset.Tables("FELDZUWEISUNGEN_ADRESSE").Rows
                If row("FELDNOUPDATE").ToString().ToUpper() <> "TRUE" Then
                    hilfStr = row("Feldname").ToString()
                    If hilfStr = "ZAHLART" Or hilfStr = "IBAN" Or hilfStr = "BIC" Or hilfStr = "BLZ" Or hilfStr = "BKKUBEZ" Or hilfStr = "KNR" Then
                        mdlAllgemein.Protokoll.WriteEntry("Feld: " & hilfStr & " wird geprüft.", 10)
                        formel = mdlAllgemein.StringNOTDBNull(row("Feldzuweisung"), "")
                        mdlAllgemein.Protokoll.WriteEntry("Feldzuweisung dazu: " & formel & " wird geprüft.", 10)
                        feldWert.Fehler_erhalten = False
                        feldWert.FeldTyp = row("FELDTYP").ToString().ToUpper()
                        feldWert.FXFormel = formel
                        feldWert.FXWert = ""
                        feldWert.Meldung = ""
                        feldWert.Zieltabelle = "Adresse"
                        feldWert.Zieldataset = mdlBPKonstAdressen.BPAdressen
                        feldWert.Feldname = row("Feldname").ToString()
                        feldWert.Zielobjekt = Nothing
                        feldWert = mdlBP_LL_Felder.LL_GetFXValue(feldWert)
                        If Not feldWert.Fehler_erhalten Then
                            Try
                                If feldWert.Feldname.ToUpper() = "ZAHLART" Then
                                    zahlart = CInt(feldWert.FXWert)
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                If feldWert.Feldname.ToUpper() = "IBAN" Then
                                    iban = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                                End If
                            Catch ex As Exception
                                iban = ""
                            End Try
                            Try
                                If feldWert.Feldname.ToUpper() = "BIC" Then
                                    bic = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                                End If
                            Catch ex As Exception
                                bic = ""
                            End Try
                            Try
                                If feldWert.Feldname.ToUpper() = "BLZ" Then
                                    blz = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                                End If
                            Catch ex As Exception
                            End Try
                            Try
                                If feldWert.Feldname.ToUpper() = "BKKUBEZ" Then
                                    bkKubez = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                                End If
                            Catch ex As Exception
                                bkKubez = ""
                            End Try
                            Try
                                If feldWert.Feldname.ToUpper() = "KNR" Then
                                    knr = mdlAllgemein.StringNOTDBNull(feldWert.FXWert, "")
                                End If
                            Catch ex As Exception
                                knr = ""
                            End Try
                        End If
                    End If
                End If
            Next
            ' The IBAN is stripped of spaces and compared with every BPAdressen_BnkVb record, as
            ' on the normal path. Only when none matches is a bank record passed to
            ' BPBankanlegen_Prüfen. Here it also carries BLZ, KNR, BKKUBEZ and the evaluated
            ' Zahlart.
            iban = mdlAllgemein.Replacestr(iban, " ", "").Trim()
            mdlAllgemein.Protokoll.WriteEntry("Prüfen, ob es die IBAN: " & iban & " bereits im büro+ gibt.", 10)
            bankVorhanden = False
            mdlBPNext.BPAdressen_BnkVb.First()
            While Not mdlBPNext.BPAdressen_BnkVb.Eof
                hilfStr = mdlAllgemein.StringNOTDBNull(mdlBPNext.BPAdressen_BnkVb.Fields("IBAN").Text, "")
                hilfStr = mdlAllgemein.Replacestr(hilfStr, " ", "")
                hilfStr = hilfStr.Trim()
                If hilfStr = iban Then
                    bankVorhanden = True
                    Exit While
                End If
                mdlBPNext.BPAdressen_BnkVb.Next()
            End While
            If Not bankVorhanden Then
                bankDaten.Adrnr = adrNr
                bankDaten.Bic = bic
                bankDaten.BKKubez = bkKubez
                bankDaten.BLZ = blz
                bankDaten.KNR = knr
                bankDaten.Zahlart = zahlart
                bankDaten.IBAN = iban
                mdlBPKonstAdressen.BPBankanlegen_Prüfen(bankDaten)
            End If
            ' Adds the billing token to the target Anschrift if missing, so the standard-flag step
            ' can find it. For ID 42, "*17*" becomes "*17*42*", and a value without a trailing
            ' asterisk such as "17" becomes "17*42*". An Anschrift that does not exist under
            ' adrNr/ansNr is left alone.
            mdlBPKonstAnschriften.BPAnschriften.First()
            mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
            mdlBPKonstAnschriften.BPAnschriften.SetKey()
            mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
            mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value = ansNr
            If mdlBPKonstAnschriften.BPAnschriften.GotoKey() Then
                hilfStr = mdlAllgemein.StringNOTDBNull(mdlBPKonstAnschriften.BPAnschriften.Fields(adrSelFeld).Text, "").Trim()
                If Not hilfStr.Contains("*" & billingAdrID.ToString() & "*") Then
                    If hilfStr.EndsWith("*") Then
                        hilfStr = hilfStr & billingAdrID.ToString() & "*"
                    Else
                        hilfStr = hilfStr & "*" & billingAdrID.ToString() & "*"
                    End If
                    mdlBPKonstAnschriften.BPAnschriften_Edit()
                    mdlBPKonstAnschriften.BPAnschriften.Fields(adrSelFeld).Text = hilfStr
                    mdlBPKonstAnschriften.BPAnschriften.Post()
                End If
            End If
        End If

        mdlAllgemein.Meldung = "Ansprechpartner zur Rechnungsanschrift wird geprüft:" & adrNr & " / " & ansNr.ToString()
        mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
        ' On the contact-only path the user ID is looked up again. A contact that already carries
        ' it wins over the duplicate target, and its AdrNr, AnsNr and AspNr replace the current
        ' numbers. Otherwise a new contact is created under the duplicate address and Anschrift.
        If nurAspPruefung Then
            mdlAllgemein.Protokoll.WriteEntryProcedure("Nur ASP Prüfung: es wird nach dem Ansprechpartner mit der UserID: " & shopUserID.ToString() & " gesucht.", 999)
            mdlAllgemein.Protokoll.WriteEntry("Index-Feld beim Ansprechpartner: " & aspIndexName, 10)
            mdlAllgemein.Protokoll.WriteEntry("Selektions-Feld beim Ansprechpartner: " & aspSelFeldRe, 10)
            aspGefunden = False
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices(aspIndexName).Select()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields(aspSelFeldRe).Value = shopUserID
            If mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey() Then
                aspGefunden = True
                adrNr = mdlAllgemein.StringNOTDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("AdrNr").Text, "")
                If adrNr.Trim() = "" Then
                    mdlAllgemein.Protokoll.WriteErrorEntry("Bei dem Ansprechpartner der im Selektionsfeld: " & aspSelFeldRe & " die Nummer: " & shopUserID.ToString() & " hat wurde keine Adressnummer gefunden!")
                End If
                ansNr = mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("AnsNr").Value, 0)
                aspNr = mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("AspNr").Value, 0)
                mdlAllgemein.Protokoll.WriteEntryProcedure("Dublettenprüfung Ansprechpartner - die UserID wurde gefunden (" & adrNr.ToString() & "/" & ansNr.ToString() & "/" & aspNr.ToString() & ") hier wird nur noch angepasst.", 999)
            Else
                mdlAllgemein.Protokoll.WriteEntryProcedure("Dublettenprüfung: Die User-ID wurde nicht gefunden - der Ansprechpartner wird neu angelegt.", 999)
            End If
        End If

        ' Positions the contact record for editing. An existing contact is found again by user ID,
        ' and a miss here returns "-1".
        If aspGefunden Then
            mdlAllgemein.Protokoll.WriteEntry("Index-Feld beim Ansprechpartner: " & aspIndexName, 10)
            mdlAllgemein.Protokoll.WriteEntry("Selektions-Feld beim Ansprechpartner: " & aspSelFeldRe, 10)
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices(aspIndexName).Select()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields(aspSelFeldRe).Value = shopUserID
            If Not mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey() Then
                mdlAllgemein.Meldung = "Rechnungsansprechpartner: Den Ansprechpartner: " & aspNr.ToString() & " zur Anschrift: " & ansNr.ToString() & " zur Adressnummer: " & adrNr & " sollte es eigentlich geben - wird aber nicht gefunden."
                mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                Return "-1"
            End If
        Else
            ' A new contact gets the next AspNr from BPGetNewAspNr for that address and Anschrift.
            ' It is posted at once with its key fields and the user ID, and a failing post returns
            ' "-1" with a hint to look for another contact holding this user ID. The record is
            ' then found again by AdrNr, AnsNr and AspNr.
            aspNr = mdlBPKonstAnsprechpartner2.BPGetNewAspNr(adrNr, ansNr)
            Try
                mdlBPKonstAnsprechpartner.BPAnsprechpartner_Append()
                mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.Text = adrNr
                mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value = ansNr
                mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value = aspNr
                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields(aspSelFeldRe).Value = shopUserID
                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Post()
            Catch ex As Exception
                mdlAllgemein.Meldung = "Achtung - ein Fehler ist aufgetreten beim Versuch einen neuen Dubletten-Ansprechpartner zuzuweisen." & ex.Message
                mdlAllgemein.Meldung &= vbCrLf
                mdlAllgemein.Meldung &= "Wahrscheinlich gibt es bereits diese UserID bei einem Ansprechpartner" & vbCrLf
                mdlAllgemein.Meldung = mdlAllgemein.Meldung & "vergewissern Sie sich, dass es keinen weiteren Ansprechpartner im büro+ gibt, der die SUser_Id: " & shopUserID.ToString() & " hat." & vbCrLf
                mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                Return "-1"
            End Try
            mdlAllgemein.Meldung = "Ein neuer Ansprechpartner: " & aspNr.ToString() & " der Rechnungssanschrift: " & adrNr.ToUpper() & " wurde angelegt."
            mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
            mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.AsString = adrNr
            mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value = ansNr
            mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value = aspNr
            mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey()
        End If
        ' Contact fields are written one by one through Post2BP. FELDNOUPDATE rows are skipped
        ' only for a contact that already existed, and a formula error skips just that field.
        mdlBPKonstAnsprechpartner.BPAnsprechpartner_Edit()
        For Each row In mdlFBDatenbank.FBDataset.Tables("Feldzuweisungen_Ansprechpartner").Rows
            If Not (aspGefunden And row("FELDNOUPDATE").ToString().ToUpper() = "TRUE") Then
                mdlAllgemein.Protokoll.WriteEntry("Feld: " & row("Feldname").ToString() & " wird geprüft.", 10)
                formel = mdlAllgemein.StringNOTDBNull(row("Feldzuweisung"), "")
                mdlAllgemein.Protokoll.WriteEntry("Feldzuweisung dazu: " & formel, 10)
                feldWert.Fehler_erhalten = False
                feldWert.FeldTyp = row("FELDTYP").ToString().ToUpper()
                feldWert.FXFormel = formel
                feldWert.FXWert = ""
                feldWert.Meldung = ""
                feldWert.Zieltabelle = "Ansprechpartner"
                feldWert.Zieldataset = mdlBPKonstAnsprechpartner.BPAnsprechpartner
                feldWert.Feldname = row("Feldname").ToString()
                feldWert.Zielobjekt = Nothing
                feldWert = mdlBP_LL_Felder.LL_GetFXValue(feldWert)
                If Not feldWert.Fehler_erhalten Then
                    mdlBP_LL_Felder.Post2BP(feldWert)
                End If
            End If
        Next
        mdlBPKonstAnsprechpartner.BPAnsprechpartner.Post()

        ' Further shop addresses are skipped entirely under NoSyncShippingAddress. They are also
        ' skipped when the shop holds fewer than two addresses for the user.
        If noSyncShippingAddress Then
            mdlAllgemein.Meldung = "weitere Adressen soll niemals in die Stammdaten übernommen werden."
            mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            weitereAnschriftGefunden = False
        Else
            mdlAllgemein.Meldung = "weitere Adressen (z.B. Lieferadressen) werden geprüft"
            mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            sqlMySQL = " where s_user_addresses.user_id=" & shopUserID.ToString() & ";"
            If mdlMySQLDatenbank.MySQLGetRecordcount("s_user_addresses", sqlMySQL) < 2 Then
                mdlAllgemein.Meldung = "Der Kunde hat nur eine Adresse im Shop."
                mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
            Else
                ' Uses the same column list as the first query, but joins s_user_addresses on
                ' user_id to get one row per address. The billing address is excluded by its ID,
                ' and the result is filled into the same dataset table suser.
                sqlMySQL = "Select " & vbCrLf
                For Each feldname As String In mdlGlobal.S_user_FeldnamenListe
                    sqlMySQL = sqlMySQL & " `s_user`.`" & feldname & "` as suser_" & feldname & "," & vbCrLf
                Next
                If Not mdlGlobal.S_user_FeldnamenListe.Contains("email") Then
                    sqlMySQL &= " `s_user`.`email` as suser_email," & vbCrLf
                End If
                If Not mdlGlobal.S_user_FeldnamenListe.Contains("accountmode") Then
                    sqlMySQL &= " `s_user`.`accountmode` as suser_accountmode," & vbCrLf
                End If
                For Each feldname As String In mdlGlobal.s_user_attributes_FeldnamenListe
                    sqlMySQL = sqlMySQL & " `s_user_attributes`.`" & feldname & "` as suserattributes_" & feldname & "," & vbCrLf
                Next
                For Each feldname As String In mdlGlobal.s_core_payment_data_Feldnamenliste
                    sqlMySQL = sqlMySQL & " `s_core_payment_data`.`" & feldname & "` as scorepaymentdata_" & feldname & "," & vbCrLf
                Next
                For Each feldname As String In mdlGlobal.s_user_addresses_Feldnamenliste
                    sqlMySQL = sqlMySQL & " `s_user_addresses`.`" & feldname & "` as suseraddresses_" & feldname & "," & vbCrLf
                Next
                For Each feldname As String In mdlGlobal.s_user_addresses_attributes_Feldnamenliste
                    sqlMySQL = sqlMySQL & " `s_user_addresses_attributes`.`" & feldname & "` as suseraddressesattributes_" & feldname & "," & vbCrLf
                Next
                For Each feldname As String In mdlGlobal.s_core_countries_Feldnamenliste
                    sqlMySQL = sqlMySQL & " `s_core_countries`.`" & feldname & "` as scorecountries_" & feldname & "," & vbCrLf
                Next
                If sqlMySQL.EndsWith("," & vbCrLf) Then
                    sqlMySQL = Left(sqlMySQL, sqlMySQL.Length - 3)
                End If
                sqlMySQL &= " FROM" & vbCrLf
                sqlMySQL &= " `s_user`" & vbCrLf
                sqlMySQL &= " LEFT OUTER JOIN `s_user_attributes` ON (`s_user`.`id` = `s_user_attributes`.`userID`)" & vbCrLf
                sqlMySQL &= " LEFT OUTER JOIN `s_core_payment_data` ON (`s_user`.`id` = `s_core_payment_data`.`user_id` and `s_user`.`paymentID` = `s_core_payment_data`.`payment_mean_id`)" & vbCrLf
                sqlMySQL &= " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`id` = `s_user_addresses`.`user_id`)" & vbCrLf
                sqlMySQL &= " LEFT OUTER JOIN `s_user_addresses_attributes` ON (`s_user_addresses`.`id` = `s_user_addresses_attributes`.`address_id`)" & vbCrLf
                sqlMySQL &= " LEFT OUTER JOIN `s_core_countries` ON (`s_user_addresses`.`country_id` = `s_core_countries`.`id`)" & vbCrLf
                sqlMySQL &= " where" & vbCrLf
                sqlMySQL = sqlMySQL & " s_user.id=" & CStr(shopUserID) & vbCrLf
                sqlMySQL = sqlMySQL & " AND `s_user_addresses`.`id` <> " & billingAdrID.ToString() & ";"
                mdlAllgemein.Protokoll.WriteEntryProcedure(sqlMySQL, 10)
                ' A failed or empty load is only logged. The function goes on to the standard
                ' flags with the Anschriften that already exist.
                If Not mdlMySQLDatenbank.MySQLFillDataset("suser", 580, "", sqlMySQL, "") Then
                    mdlAllgemein.Protokoll.WriteEntry("Beim Versuch die weiteren Adressen aus dem Shop zu holen ist ein Fehler aufgetreten - die Adressen werden nicht in büro+ übertragen." & vbCrLf & sqlMySQL, 999)
                Else
                    Try
                        anzahl = mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows.Count
                    Catch ex As Exception
                        anzahl = 0
                    End Try
                    If anzahl < 1 Then
                        mdlAllgemein.Meldung = "Da stimmt was nicht beim Versuch die weiteren Adressen aus dem Shop mit der suser.ID: " & shopUserID.ToString() & " zu laden."
                        mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                    Else
                        ' Each further address row is handed to the formula variables first, so
                        ' the Anschrift formulas see that address. Its ID is read from
                        ' suseraddresses_id, so id must be in s_user_addresses_Feldnamenliste or
                        ' the column lookup throws.
                        For Each userRow In mdlMySQLDatenbank.MySQLDataset.Tables("suser").Rows
                            LL19.LL.Variables.AddFromDataRow(userRow)
                            LL_Define_Fields("ALLEFELDER", True)
                            weitereAdrID = CLng(userRow("suseraddresses_id"))
                            landWeitere = 0
                            weitereAnschriftGefunden = False
                            ' Same token search as for the billing Anschrift, but with this
                            ' address's ID. A hit is updated, while FELDNOUPDATE rows are skipped.
                            mdlBPKonstAnschriften.BPAnschriften.First()
                            mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                            mdlBPKonstAnschriften.BPAnschriften.SetKey()
                            mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                            mdlBPKonstAnschriften.BPAnschriften.KeyFieldCount = 1
                            mdlBPKonstAnschriften.BPAnschriften.GotoKey()
                            While mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr And Not mdlBPKonstAnschriften.BPAnschriften.Eof
                                If mdlAllgemein.StringNOTDBNull(mdlBPKonstAnschriften.BPAnschriften.Fields(adrSelFeld).Text, "").Contains("*" & weitereAdrID.ToString() & "*") Then
                                    weitereAnschriftGefunden = True
                                    Exit While
                                End If
                                mdlBPKonstAnschriften.BPAnschriften.Next()
                            End While
                            If Not weitereAnschriftGefunden Then
                                ' No Anschrift carries the token yet, so a new one is appended
                                ' with the next AnsNr and "*<id>*". It is posted and positioned
                                ' again before its fields are filled.
                                neueAnsNr = mdlBPKonstAnschriften2.BPGetNewAnsNr(adrNr)
                                mdlBPKonstAnschriften.BPAnschriften_Append()
                                mdlBPKonstAnschriften.BPAnschriften_AdrNr.Text = adrNr
                                mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value = neueAnsNr
                                mdlBPKonstAnschriften.BPAnschriften.Fields(adrSelFeld).Text = "*" & weitereAdrID.ToString() & "*"
                                mdlBPKonstAnschriften.BPAnschriften.Post()
                                mdlAllgemein.Meldung = "Eine neue Anschrift der Adresse: " & adrNr.ToUpper() & " wurde angelegt mit der Anschriftnummer: " & neueAnsNr.ToString()
                                mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
                                mdlBPKonstAnschriften.BPAnschriften.First()
                                mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                                mdlBPKonstAnschriften.BPAnschriften.SetKey()
                                mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                                mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value = neueAnsNr
                                mdlBPKonstAnschriften.BPAnschriften.GotoKey()
                            End If
                            mdlBPKonstAnschriften.BPAnschriften_Edit()
                            For Each row In mdlFBDatenbank.FBDataset.Tables("Feldzuweisungen_Anschrift").Rows
                                If Not (weitereAnschriftGefunden And row("FELDNOUPDATE").ToString().ToUpper() = "TRUE") Then
                                    formel = CStr(row("Feldzuweisung"))
                                    feldWert.Fehler_erhalten = False
                                    feldWert.FeldTyp = row("FELDTYP").ToString().ToUpper()
                                    feldWert.FXFormel = formel
                                    feldWert.FXWert = ""
                                    feldWert.Meldung = ""
                                    feldWert.Zieltabelle = "Anschriften"
                                    feldWert.Feldname = row("Feldname").ToString()
                                    feldWert.Zieldataset = mdlBPKonstAnschriften.BPAnschriften
                                    feldWert.Zielobjekt = Nothing
                                    feldWert = mdlBP_LL_Felder.LL_GetFXValue(feldWert)
                                    If Not feldWert.Fehler_erhalten Then
                                        mdlBP_LL_Felder.Post2BP(feldWert)
                                        If row("Feldname").ToString().ToUpper() = "LAND" Then
                                            landWeitere = mdlAllgemein.IntegerNotDBNull(feldWert.FXWert, 0)
                                        End If
                                    End If
                                End If
                            Next
                            ' As for the billing Anschrift, a non-zero LAND result is written
                            ' again in a separate Edit and Post.
                            mdlBPKonstAnschriften.BPAnschriften.Post()
                            If landWeitere <> 0 Then
                                mdlBPKonstAnschriften.BPAnschriften_Edit()
                                mdlBPKonstAnschriften.BPAnschriften.Fields("Land").Value = landWeitere
                                mdlBPKonstAnschriften.BPAnschriften.Post()
                            End If
                        Next
                    End If
                End If
            End If
        End If

        ' Standard flags can only be set when the address exists. A miss is logged, and the
        ' address number is still returned.
        If noSyncShippingAddress Then
            mdlAllgemein.Meldung = "nur die Standard-Rechnungsadresse wird gesetzt - weitere Adressen sollen niemals übertragen werden. (" & adrNr & ":" & ansNr.ToString() & ")"
        Else
            mdlAllgemein.Meldung = "Standard Rechnungs- und Lieferanschrift wird gesetzt (" & adrNr & ")"
        End If
        mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
        mdlBPKonstAdressen.BPAdressen.First()
        mdlBPKonstAdressen.BPAdressen.Indices("Nr").Select()
        mdlBPKonstAdressen.BPAdressen.SetKey()
        mdlBPKonstAdressen.BPAdressen_AdrNr.AsString = adrNr
        If Not mdlBPKonstAdressen.BPAdressen.GotoKey() Then
            mdlAllgemein.Meldung = "Da stimmt was nicht - es wurde die Adresse: " & adrNr & " gesucht aber nicht gefunden..."
            mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
        Else
            ' Scans all Anschriften of the address for tokens: the billing ID gives ansNr and the
            ' shipping ID gives liAnsNr. With shipping sync the scan runs to the end, so the last
            ' match wins. Without it, the first billing match also becomes the delivery Anschrift.
            ' Example: Anschrift 0 "*17*", 1 "*42*", billing 17, shipping 42 give ansNr 0 and
            ' liAnsNr 1.
            ansNr = 0
            liAnsNr = 0
            reAnschriftGefunden = False
            liAnschriftGefunden = False
            mdlBPKonstAnschriften.BPAnschriften.First()
            mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
            mdlBPKonstAnschriften.BPAnschriften.SetKey()
            mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
            mdlBPKonstAnschriften.BPAnschriften.KeyFieldCount = 1
            mdlBPKonstAnschriften.BPAnschriften.GotoKey()
            While mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr And Not mdlBPKonstAnschriften.BPAnschriften.Eof
                If mdlAllgemein.StringNOTDBNull(mdlBPKonstAnschriften.BPAnschriften.Fields(adrSelFeld).Text, "").Contains("*" & billingAdrID.ToString() & "*") Then
                    ansNr = mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value, 0)
                    reAnschriftGefunden = True
                    If noSyncShippingAddress Then
                        liAnsNr = ansNr
                        liAnschriftGefunden = True
                        Exit While
                    End If
                End If
                If mdlAllgemein.StringNOTDBNull(mdlBPKonstAnschriften.BPAnschriften.Fields(adrSelFeld).Text, "").Contains("*" & shippingAdrID.ToString() & "*") Then
                    liAnsNr = mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value, 0)
                    liAnschriftGefunden = True
                End If
                mdlBPKonstAnschriften.BPAnschriften.Next()
            End While
            ' The same shop ID for billing and shipping means one Anschrift serves both, so the
            ' delivery number follows the billing one.
            If billingAdrID = shippingAdrID Then
                liAnsNr = ansNr
                liAnschriftGefunden = True
            End If
            ' Missing tokens leave every standard flag untouched. No billing Anschrift always
            ' stops here; no delivery Anschrift stops here only while shipping sync is on.
            If Not reAnschriftGefunden Then
                mdlAllgemein.Meldung = "Die Standard-Rechnungsanschrift für diesen Kunden ist nicht im büro+ vorhanden. (ShopID: " & CStr(billingAdrID) & ") konnte im büro+ in den Anschriften nicht gefunden werden. Prüfen Sie, ob die Anschriften-ID's im Selektionsfeld der Tabelle Anschriften überhaupt gesetzt werden - die ID's sind mit einem * versehen."
                mdlAllgemein.Meldung &= vbCrLf & "Es werden keine Veränderungen am Standardhaken der Anschriften gemacht. Der eigentliche Fehler müsste weiter oben im Protokoll zu finden sein."
                mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
            ElseIf Not liAnschriftGefunden And Not noSyncShippingAddress Then
                mdlAllgemein.Meldung = "Die Standard-Lieferanschrift für diesen Kunden ist nicht im büro+ vorhanden. (ShopID: " & shippingAdrID.ToString() & ") konnte im büro+ in den Anschriften nicht gefunden werden. Prüfen Sie, ob die Anschriften-ID's im Selektionsfeld der Tabelle Anschriften überhaupt gesetzt werden - die ID's sind mit einem * versehen."
                mdlAllgemein.Meldung &= vbCrLf & "Es werden keine Veränderungen am Standardhaken der Anschriften gemacht. Der eigentliche Fehler müsste weiter oben im Protokoll zu finden sein."""
                mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
            Else
                If noSyncShippingAddress Then
                    mdlAllgemein.Meldung = "Haken für Standard Rechnungsanschrift wird gesetzt - der für die Lieferanschrift bleibt unangetastet."
                Else
                    mdlAllgemein.Meldung = "Haken für Standard Rechnungs- und Lieferanschrift wird bei den Anschrift gesetzt."
                End If
                ' ReAnsNr, and with shipping sync LiAnsNr, are stored on the address first. Then
                ' every Anschrift of the address is walked so StdReKz is true only for ansNr and,
                ' with shipping sync, StdLiKz only for liAnsNr.
                mdlBPKonstAdressen.BPAdressen_Edit()
                mdlBPKonstAdressen.BPAdressen.Fields("ReAnsNr").Value = ansNr
                If Not noSyncShippingAddress Then
                    mdlBPKonstAdressen.BPAdressen.Fields("LiAnsNr").Value = liAnsNr
                End If
                mdlBPKonstAdressen.BPAdressen.Post()
                mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
                mdlBPKonstAnschriften.BPAnschriften.First()
                mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                mdlBPKonstAnschriften.BPAnschriften.SetKey()
                mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                mdlBPKonstAnschriften.BPAnschriften.KeyFieldCount = 1
                If Not mdlBPKonstAnschriften.BPAnschriften.GotoKey() Then
                    mdlAllgemein.Meldung = "Rechnungsanschrift setzen: Da stimmt was nicht - es wurde die Adresse: " & adrNr & " gesucht aber nicht gefunden..."
                    mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                Else
                    ' stdReAnsNr keeps the number that received StdReKz. It stays 0 when no
                    ' Anschrift number equals ansNr, and the contact step below compares against
                    ' it.
                    stdReAnsNr = 0
                    mdlAllgemein.Protokoll.WriteEntry("Alle Anschriften der Adresse: " & adrNr & " werden geprüft und die Standardhaken für Rechnungs- und Lieferanschrift werden gesetzt.", 10)
                    While mdlBPKonstAnschriften.BPAnschriften_AdrNr.Text = adrNr And Not mdlBPKonstAnschriften.BPAnschriften.Eof
                        mdlBPKonstAnschriften.BPAnschriften_Edit()
                        ' AnsNr is read with DBNull as 0. Each Anschrift is put in edit and posted
                        ' even when its flags stay the same.
                        If mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value, 0) = ansNr Then
                            mdlBPKonstAnschriften.BPAnschriften.Fields("StdReKz").Value = True
                            mdlAllgemein.Protokoll.WriteEntry("Adresse: " & adrNr & " bei der Anschrift mit der Nummer: " & CStr(ansNr) & " wurde das Kennzeichen: Ist Standard-Rechnungsanschrift gesetzt.", 10)
                            stdReAnsNr = ansNr
                        Else
                            mdlBPKonstAnschriften.BPAnschriften.Fields("StdReKz").Value = False
                            mdlAllgemein.Protokoll.WriteEntry("Adresse: " & adrNr & " bei der Anschrift mit der Nummer: " & CStr(ansNr) & " wurde das Kennzeichen: Ist Standard-Rechnungsanschrift entfernt.", 10)
                        End If
                        If Not noSyncShippingAddress Then
                            If mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value, 0) = liAnsNr Then
                                mdlBPKonstAnschriften.BPAnschriften.Fields("StdLiKz").Value = True
                                mdlAllgemein.Protokoll.WriteEntry("Adresse: " & adrNr & " bei der Anschrift mit der Nummer: " & CStr(liAnsNr) & " wurde das Kennzeichen: Ist Standard-Lieferanschrift gesetzt.", 10)
                            Else
                                mdlBPKonstAnschriften.BPAnschriften.Fields("StdLiKz").Value = False
                                mdlAllgemein.Protokoll.WriteEntry("Adresse: " & adrNr & " bei der Anschrift mit der Nummer: " & CStr(liAnsNr) & " wurde das Kennzeichen: Ist Standard-Lieferanschrift entfernt.", 10)
                            End If
                        Else
                            mdlAllgemein.Protokoll.WriteEntry("Lieferanschriften sollen niemals synchronisiert werden - daher werden hier auch keine Standardhaken verändert.", 10)
                        End If
                        mdlBPKonstAnschriften.BPAnschriften.Post()
                        mdlBPKonstAnschriften.BPAnschriften.Next()
                    End While
                    ' With shipping sync off, delivery flags are kept unless no Anschrift of the
                    ' address has StdLiKz. In that case the billing Anschrift gets the flag and
                    ' becomes the address's LiAnsNr.
                    If noSyncShippingAddress Then
                        mdlAllgemein.Meldung = "Prüfung läuft, ob wenigstens eine Anschrift den Haken hat: Standard-Lieferanschrift."
                        mdlAllgemein.Protokoll.WriteEntry(mdlAllgemein.Meldung, 10)
                        stdLiGefunden = False
                        mdlBPKonstAnschriften.BPAnschriften.First()
                        mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                        mdlBPKonstAnschriften.BPAnschriften.SetKey()
                        mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                        mdlBPKonstAnschriften.BPAnschriften.KeyFieldCount = 1
                        mdlBPKonstAnschriften.BPAnschriften.GotoKey()
                        While mdlBPKonstAnschriften.BPAnschriften_AdrNr.Text = adrNr And Not mdlBPKonstAnschriften.BPAnschriften.Eof
                            If mdlAllgemein.BooleanNotDBnull(mdlBPKonstAnschriften.BPAnschriften.Fields("StdLiKz").Value, False) Then
                                stdLiGefunden = True
                                mdlAllgemein.Meldung = "Die Anschrift: " & mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnschriften.BPAnschriften_AnsNr.Value, 0).ToString() & " hat den Haken: Standard-Lieferanschrift."
                                mdlAllgemein.Protokoll.WriteEntry(mdlAllgemein.Meldung, 999)
                                Exit While
                            End If
                            mdlBPKonstAnschriften.BPAnschriften.Next()
                        End While
                        If Not stdLiGefunden Then
                            mdlAllgemein.Meldung = "Keine Anschrift hat den Haken gesetzt: Standard-Lieferanschrift - die aktuelle Rechnungsanschrift wird mit diesem Haken versehen."
                            mdlAllgemein.Protokoll.WriteEntry(mdlAllgemein.Meldung, 10)
                            mdlBPKonstAnschriften.BPAnschriften.First()
                            mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                            mdlBPKonstAnschriften.BPAnschriften.SetKey()
                            mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                            mdlBPKonstAnschriften.BPAnschriften_AnsNr.AsInteger = ansNr
                            ' Any error while setting the fallback delivery Anschrift is logged
                            ' and both pending edits are cancelled. Errors from Cancel itself are
                            ' ignored.
                            Try
                                mdlBPKonstAnschriften.BPAnschriften.GotoKey()
                                mdlBPKonstAnschriften.BPAnschriften_Edit()
                                mdlBPKonstAnschriften.BPAnschriften.Fields("StdLiKz").Value = True
                                mdlBPKonstAnschriften.BPAnschriften.Post()
                                mdlAllgemein.Meldung = "Bei der Adresse: " & adrNr & " bei der Anschrift: " & ansNr.ToString() & " wurde der Haken gesetzt."
                                mdlAllgemein.Protokoll.WriteEntry(mdlAllgemein.Meldung, 10)
                                mdlBPKonstAdressen.BPAdressen.First()
                                mdlBPKonstAdressen.BPAdressen.Indices("Nr").Select()
                                mdlBPKonstAdressen.BPAdressen.SetKey()
                                mdlBPKonstAdressen.BPAdressen_AdrNr.AsString = adrNr
                                mdlBPKonstAdressen.BPAdressen.GotoKey()
                                mdlBPKonstAdressen.BPAdressen_Edit()
                                mdlBPKonstAdressen.BPAdressen.Fields("LiAnsNr").Value = ansNr
                                mdlBPKonstAdressen.BPAdressen.Post()
                                mdlAllgemein.Meldung = "Bei der Adresse: " & adrNr & " wurde gesetzt, dass die Anschrift: " & ansNr.ToString() & " die Standard-Lieferanschrift ist."
                                mdlAllgemein.Protokoll.WriteEntry(mdlAllgemein.Meldung, 10)
                            Catch ex As Exception
                                mdlAllgemein.Protokoll.WriteErrorEntry("Standard-Lieferanschrift bei Adresse " & adrNr & " konnte nicht gesetzt werden: " & ex.Message)
                                Try
                                    mdlBPKonstAnschriften.BPAnschriften.Cancel()
                                    mdlBPKonstAdressen.BPAdressen.Cancel()
                                Catch
                                End Try
                            End Try
                        End If
                    End If

                    ' The contact is found by user ID again, and its own AdrNr, AnsNr and AspNr
                    ' replace the current values. From here on, ansNr means the contact's
                    ' Anschrift, which may differ from stdReAnsNr. If no contact is found, the
                    ' billing numbers from above stay.
                    mdlAllgemein.Meldung = "Standard Rechnungsansprechpartner wird gesetzt (BPADRNR:" & adrNr & "/" & ansNr.ToString() & "/" & aspNr.ToString() & ")"
                    mdlAllgemein.Protokoll.WriteEntryProcedure(mdlAllgemein.Meldung, 999)
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices(aspIndexName).Select()
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields(aspSelFeldRe).Value = shopUserID
                    If mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey() Then
                        adrNr = mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.Text
                        ansNr = CInt(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value)
                        aspNr = CInt(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value)
                    End If
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.AsString = adrNr
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value = ansNr
                    ' KeyFieldCount = 2 positions on the first contact of that address and
                    ' Anschrift. The loops below stop when either number changes.
                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.KeyFieldCount = 2
                    If Not mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey() Then
                        mdlAllgemein.Meldung = "Rechnungsansprechpartner setzen: Da stimmt was nicht - es wurde die Adresse: " & adrNr & " mit der Anschrift: " & ansNr.ToString() & " gesucht aber nicht gefunden... Es wird kein Standard gesetzt"
                        mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                    ElseIf Not aspWandern Or ansNr = stdReAnsNr Then
                        While mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.Text = adrNr And CInt(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value) = ansNr And Not mdlBPKonstAnsprechpartner.BPAnsprechpartner.Eof
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner_Edit()
                            If mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value, 0) = aspNr Then
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("StdKz").Value = True
                            Else
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("StdKz").Value = False
                            End If
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Post()
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Next()
                        End While
                    Else
                        ' Moving: in the contact's current Anschrift, the first contact in index
                        ' order gets StdKz true and the rest false. That Anschrift's AspNr is then
                        ' set to 0 in a guarded step whose errors are only logged.
                        aspZaehler = 0
                        While mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.Text = adrNr And CInt(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value) = ansNr And Not mdlBPKonstAnsprechpartner.BPAnsprechpartner.Eof
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner_Edit()
                            If aspZaehler = 0 Then
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("StdKz").Value = True
                            Else
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("StdKz").Value = False
                            End If
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Post()
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Next()
                            aspZaehler += 1
                        End While
                        Try
                            mdlBPKonstAnschriften.BPAnschriften.First()
                            mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                            mdlBPKonstAnschriften.BPAnschriften.SetKey()
                            mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                            mdlBPKonstAnschriften.BPAnschriften_AnsNr.AsInteger = ansNr
                            If mdlBPKonstAnschriften.BPAnschriften.GotoKey() Then
                                mdlBPKonstAnschriften.BPAnschriften.Edit()
                                mdlBPKonstAnschriften.BPAnschriften.Fields("AspNr").Value = 0
                                mdlBPKonstAnschriften.BPAnschriften.Post()
                            End If
                        Catch ex As Exception
                            mdlAllgemein.Meldung = "(Wandern - ursprüngliche Anschrift - ASP auf 0 als Std setzen: Fehler beim Versuch bei der Adresse: " & adrNr & " bei der Anschrift: " & ansNr.ToString() & " den Standardrechnungsansprechpartner zu setzen: " & ex.Message
                            mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                        End Try
                        ' The next free AspNr in the target Anschrift is the highest AspNr there
                        ' plus 1, e.g. existing 1 and 3 give 4. When the target has no contact
                        ' yet, GotoKey fails and neueAspNr stays 0.
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.AsString = adrNr
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value = stdReAnsNr
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner.KeyFieldCount = 2
                        neueAspNr = 0
                        If mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey() Then
                            While mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.AsString = adrNr And mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value, 0) = stdReAnsNr And Not mdlBPKonstAnsprechpartner.BPAnsprechpartner.Eof
                                If mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value, 0) > neueAspNr Then
                                    neueAspNr = mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value, 0)
                                End If
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Next()
                            End While
                            neueAspNr = neueAspNr + 1
                        End If
                        ' The customer's contact is found by its old key and moved. Only on that
                        ' hit does the target Anschrift get StdKz true for neueAspNr alone and
                        ' store neueAspNr as its AspNr. If the old key is missing, nothing is
                        ' moved or flagged in the target.
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.AsString = adrNr
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value = ansNr
                        mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value = aspNr
                        If mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey() Then
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner_Edit()
                            ' AnsNr and AspNr are fields of the key in use, so this edit moves the
                            ' contact to the target Anschrift under its new number. A failing Post
                            ' is logged and the edit cancelled.
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value = stdReAnsNr
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value = neueAspNr
                            Try
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Post()
                            Catch ex As Exception
                                mdlAllgemein.Protokoll.WriteErrorEntry("Ansprechpartner bei Adresse " & adrNr & " konnte nicht verschoben werden: " & ex.Message)
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Cancel()
                            End Try
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.First()
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.SetKey()
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.AsString = adrNr
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value = stdReAnsNr
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.KeyFieldCount = 2
                            mdlBPKonstAnsprechpartner.BPAnsprechpartner.GotoKey()
                            While mdlBPKonstAnsprechpartner.BPAnsprechpartner_AdrNr.Text = adrNr And CInt(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AnsNr.Value) = stdReAnsNr And Not mdlBPKonstAnsprechpartner.BPAnsprechpartner.Eof
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner_Edit()
                                If mdlAllgemein.IntegerNotDBNull(mdlBPKonstAnsprechpartner.BPAnsprechpartner_AspNr.Value, 0) = neueAspNr Then
                                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("StdKz").Value = True
                                Else
                                    mdlBPKonstAnsprechpartner.BPAnsprechpartner.Fields("StdKz").Value = False
                                End If
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Post()
                                mdlBPKonstAnsprechpartner.BPAnsprechpartner.Next()
                            End While
                            Try
                                mdlBPKonstAnschriften.BPAnschriften.First()
                                mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                                mdlBPKonstAnschriften.BPAnschriften.SetKey()
                                mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                                mdlBPKonstAnschriften.BPAnschriften_AnsNr.AsInteger = stdReAnsNr
                                If mdlBPKonstAnschriften.BPAnschriften.GotoKey() Then
                                    mdlBPKonstAnschriften.BPAnschriften.Edit()
                                    mdlBPKonstAnschriften.BPAnschriften.Fields("AspNr").Value = neueAspNr
                                    mdlBPKonstAnschriften.BPAnschriften.Post()
                                End If
                            Catch ex As Exception
                                mdlAllgemein.Meldung = "(Wandern - Zielanschriftt - ASP auf " & neueAspNr.ToString() & " als Std setzen: Fehler beim Versuch bei der Adresse: " & adrNr & " bei der Anschrift: " & stdReAnsNr.ToString() & " den Standardrechnungsansprechpartner zu setzen: " & ex.Message
                                mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                            End Try
                        End If
                    End If
                    ' Without moving, the contact's Anschrift stores the customer's AspNr as its
                    ' standard contact. Errors are logged and do not stop the function.
                    If Not aspWandern Then
                        Try
                            mdlBPKonstAnschriften.BPAnschriften.First()
                            mdlBPKonstAnschriften.BPAnschriften.Indices("AdrNrAnsNr").Select()
                            mdlBPKonstAnschriften.BPAnschriften.SetKey()
                            mdlBPKonstAnschriften.BPAnschriften_AdrNr.AsString = adrNr
                            mdlBPKonstAnschriften.BPAnschriften_AnsNr.AsInteger = ansNr
                            If mdlBPKonstAnschriften.BPAnschriften.GotoKey() Then
                                mdlBPKonstAnschriften.BPAnschriften.Edit()
                                mdlBPKonstAnschriften.BPAnschriften.Fields("AspNr").Value = aspNr
                                mdlBPKonstAnschriften.BPAnschriften.Post()
                            End If
                        Catch ex As Exception
                            mdlAllgemein.Meldung = "Fehler beim Versuch bei der Adresse: " & adrNr & " bei der Anschrift: " & ansNr.ToString() & " den Standardrechnungsansprechpartner zu setzen: " & ex.Message
                            mdlAllgemein.Protokoll.WriteErrorEntry(mdlAllgemein.Meldung)
                        End Try
                    End If
                End If
            End If
        End If
        ' Returns the current adrNr. After the standard-contact lookup, this may be the AdrNr
        ' stored on the contact that carries this user ID.
        Return adrNr

    End Function

End Module
