' Creates or updates the Adressen, Anschriften and Ansprechpartner records for one shop customer,
' using the customer's joined rows read from the MySQL shop database. It first settles the target
' address number in one of four ways: a preset value, an Ansprechpartner that already holds the
' shop user id, an address-duplicate search, or a newly created address. It then fills the records
' in a fixed order: address, billing Anschrift, billing Ansprechpartner, delivery Anschrift and
' Ansprechpartner, and finally the default flags. GoTo labels skip stages, and the locals AdrNr,
' AnsNrDaten, AnsNrLI, ASPNrRE and ASPNrLI carry the keys from stage to stage.
Imports BpNT
Imports System.Web

Partial Module mdlSCSWFlex

    ''' <summary>
    ''' SWUSERID is the shop user id to import. DublettenCheckAktiv turns on the duplicate search
    ''' when no Ansprechpartner carries that id yet. A non-empty BPadrNr_Dub skips address mapping
    ''' and billing Anschrift creation, and the billing Ansprechpartner is then looked up or created
    ''' under that address and Anschrift BPansNr_Dub, which defaults to 0. The delivery and flag
    ''' stages still run. Both parameters are ByVal, so values assigned inside never reach the
    ''' caller. The result is the address number, "-1" after a logged abort, or "DUBLETTE" when
    ''' duplicate candidates were stored instead of writing records.
    ''' </summary>
    Public Function BPAdresse_Anlegen(ByVal SWUSERID As Long, ByVal DublettenCheckAktiv As Boolean, Optional ByVal BPadrNr_Dub As String = "", Optional ByVal BPansNr_Dub As Integer = 0) As String
        'prüfen ob es die Adresse als Kunde/Dubletten gibt - wenn ja, dann nur verändern.
        '27.02.2018 #8333 
        '11.03.2019 Anpassung für IBAN/BIC - nur AdrNr zurückgeben bei ok.

        Dim BPSQL As String = ""

        ' NeueAdrNr is the starting value passed to SetupNr when a new address is created. The
        ' number obtained is written back to the same application parameter, so each created
        ' address becomes the starting point for the next call.
        Dim NeueAdrNr As String = FBGetProgrammParameter("BPAdrNR_Neu_ab", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' With DublettenCheckAspEmail, a found duplicate is accepted only if one of its
        ' Ansprechpartner has the shop e-mail in EMail1 or EMail2. Without it, any duplicate found
        ' ends the call with "DUBLETTE", after the candidates are stored.
        Dim DublettenCheckAspEmail As Boolean = FBHashGetProgrammParameter("DublettenCheckAspEmail", FBProgramParameterType.BOOLEAN)
        ' With NoSyncShippingAddress, the delivery Anschrift and Ansprechpartner stages are
        ' skipped and existing StdLiKz flags are kept. LiAnsNr is then written only when no
        ' Anschrift of the address carries StdLiKz.
        Dim NoSyncShippingAddress As Boolean = FBHashGetProgrammParameter("NoSyncShippingAddress", FBProgramParameterType.BOOLEAN)
        ' For accounts whose suser_accountmode is 1, AdrOhneKKUseStdAdrNr redirects the import to
        ' the fixed address number in AdrDummyNrOhneKK. No address is looked up, matched as a
        ' duplicate or created for them.
        Dim AdrOhneKKUseStdAdrNr As Boolean = FBHashGetProgrammParameter("AdrOhneKKUseStdAdrNr", FBProgramParameterType.BOOLEAN)
        Dim AdrDummyNrOhneKK As String = FBHashGetProgrammParameter("AdrDummyNrOhneKK", FBProgramParameterType.STRING)


        ' sList, iList, bList, dList and ddList hold one evaluated field value at a time and are
        ' shared by all five mapping loops. Each branch either assigns its variable before writing
        ' it or skips the field with Continue For, so no value leaks from one field into the next.
        Dim sList As String = ""
        Dim iList As Integer = 0
        Dim bList As Boolean = False
        Dim dList As Date
        Dim ddList As Double = 0.0
        ' ASPexistiert tells whether the billing Ansprechpartner existed before this call, and
        ' AnschriftExistiert tells the same for the delivery one. When true, mapping rows flagged
        ' FELDNOUPDATE are skipped, so those fields are written only when the record is first
        ' created.
        Dim ASPexistiert As Boolean = False
        Dim AnschriftExistiert As Boolean = False
        ' LandSuchBegriff and LandSuchBegriffLI hold the value of an INTEGER mapping row named
        ' LAND. A value of 0 means no such value was mapped; a non-zero value is written to Land
        ' once more after the Anschrift has been posted.
        Dim LandSuchBegriff As Integer = 0
        Dim LandSuchBegriffLI As Integer = 0
        Dim SUSERID As Long = SWUSERID
        ' ShippingID stays 0 when the user has no joined shipping row. Otherwise it is the value
        ' stored in, and searched by, the delivery Ansprechpartner's LIIND field.
        Dim ShippingID As Long = 0
        ' AdrNr, together with AnsNrDaten/ASPNrRE for billing and AnsNrLI/ASPNrLI for delivery,
        ' makes up the AdrNr/AnsNr/AspNr keys used by every lookup. Each stage sets them, and the
        ' final flag stage relies on whatever the earlier stages left.
        Dim AdrNr As String = ""
        Dim AnsNrDaten As Integer = 0
        Dim AnsNrLI As Integer = 0
        Dim ASPNrRE As Integer = 0
        Dim ASPNrLI As Integer = 0
        ' SWZahlartID comes from an address mapping row named ZAHLART. It is copied into a new
        ' bank connection only when it is above 0.
        Dim SWZahlartID As Integer = 0
        ' IBAN, BIC, BLZ, KTNR and KontoName are captured from address mapping rows named IBAN,
        ' BIC, BLZ, KNR and BKKUBEZ. A non-blank IBAN triggers the bank-connection step after the
        ' address is posted.
        Dim IBAN As String = ""
        Dim BIC As String = ""
        Dim BLZ As String = ""
        Dim KTNR As String = ""
        Dim KontoName As String = ""
        ' DublettePLZ, DubletteStr, DubletteOrt and DubletteLand are the duplicate-search
        ' criteria. They are evaluated from the same billing Anschrift formulas that later fill
        ' the billing Anschrift, so search and stored data agree.
        Dim DublettePLZ As String = ""
        Dim DubletteStr As String = ""
        Dim DubletteOrt As String = ""
        Dim DubletteLand As Integer = 0
        Dim PersonenMail As String = ""
        Dim adr_RowsRE() As DataRow
        Dim adr_RowRE As DataRow
        Dim SqlFormel As String = ""
        ' DublettenADR holds the latest duplicate as "AdrNr/AnsNr". DublettenSUCHE collects all of
        ' them comma-separated, for example "10023/1,10087/2".
        Dim DublettenADR As String = ""
        Dim DublettenSUCHE As String = ""
        ' DubletteCheckOK is true when the target address is fixed before the address block:
        ' passed in, replaced by the dummy number, or found as an e-mail-confirmed duplicate. It
        ' routes control past address mapping and billing Anschrift creation.
        Dim DubletteCheckOK As Boolean = False
        Dim CountFelder As Integer = 0
        ' BPLKZ names the Ansprechpartner field that stores the shop user id. It is the search key
        ' under ReIndexName and is set on each newly created billing Ansprechpartner, which is how
        ' a later call for the same user finds the existing records.
        Dim BPLKZ As String = FBGetProgrammParameter("BPAnspSelFeld_RE", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim ReIndexName As String = ""
        ' LIIND plays the same role for the delivery Ansprechpartner, with ShippingID as its value
        ' and LiIndexName as its index.
        Dim LIIND As String = FBGetProgrammParameter("BPAnspSelFeld_LI", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim LiIndexName As String = ""

        ' The index names are resolved once here. Both user-id lookups select ReIndexName before
        ' SetKey and the delivery lookup selects LiIndexName, so the field filled after SetKey has
        ' to be the one those indexes are built on.
        ReIndexName = BPGetIndexSelName(BPTabellenname_Auswahl.ANSPRECHPARTNER, "SWID_RECHNUNGSANSCHRIFT")
        LiIndexName = BPGetIndexSelName(BPTabellenname_Auswahl.ANSPRECHPARTNER, "SWID_LIEFERANSCHRIFT")

        Meldung = "SWUSERID: " & SUSERID.ToString & " wird geprüft."
        Protokoll.WriteEntryProcedure(Meldung, 999)

        'Daten zum Neuen Kunden aus der Datenbank holen
        BPSQL = "Select " + vbNewLine

        ' Each configured s_user column is aliased suser_<column>, and the other tables use their
        ' name without underscores as the prefix. The code below reads the row only through such
        ' aliases, for example suser_email, suser_accountmode and susershippingaddress_userID.
        For Each x In S_user_FeldnamenListe
            BPSQL += " `s_user`.`" & x & "` as suser_" & x & "," & vbNewLine
        Next

        ' email and accountmode are read directly further down, so they are added when the
        ' configured list lacks them. The Contains check keeps them from being selected twice.
        If Not (S_user_FeldnamenListe.Contains("email")) Then
            BPSQL += " `s_user`.`email` as suser_email," & vbNewLine
        End If
        If Not (S_user_FeldnamenListe.Contains("accountmode")) Then
            BPSQL += " `s_user`.`accountmode` as suser_accountmode," & vbNewLine
        End If

        For Each x In s_user_attributes_FeldnamenListe
            BPSQL += " `s_user_attributes`.`" & x & "` as suserattributes_" & x & "," & vbNewLine
        Next

        ' The debit table is used only when SWVersionInteger is below 5200, and the payment-data
        ' table only when it is above 4130. The joins further down test the same conditions, so
        ' the column list and the FROM clause stay in step. A value of 5000 takes both tables,
        ' 4000 only the debit table, and 6000 only the payment data.
        If SWVersionInteger < 5200 Then
            For Each x In S_user_debit_FeldnamenListe
                BPSQL += " `s_user_debit`.`" & x & "` as suserdebit_" & x & "," & vbNewLine
            Next
        End If

        If SWVersionInteger > 4130 Then
            'Datenbanksturktur bei MyPayment geändert 06.09.2016
            For Each x In s_core_payment_data_Feldnamenliste
                BPSQL += " `s_core_payment_data`.`" & x & "` as scorepaymentdata_" & x & "," & vbNewLine
            Next
        End If

        For Each x In s_user_billingaddress_FeldnamenListe
            BPSQL += " `s_user_billingaddress`.`" & x & "` as suserbillingaddress_" & x & "," & vbNewLine
        Next

        For Each x In s_user_billingaddress_attributes_FeldnamenListe
            BPSQL += " `s_user_billingaddress_attributes`.`" & x & "` as suserbillingaddressattributes_" & x & "," & vbNewLine
        Next

        For Each x In s_user_shippingaddress_Feldnamenliste
            BPSQL += " `s_user_shippingaddress`.`" & x & "` as susershippingaddress_" & x & "," & vbNewLine
        Next

        For Each x In s_user_shippingaddress_attributes_Feldnamenliste
            BPSQL += " `s_user_shippingaddress_attributes`.`" & x & "` as susershippingaddressattributes_" & x & "," & vbNewLine
        Next

        ' s_core_countries is joined twice, once for the billing and once for the shipping
        ' country. The columns therefore carry an _RE or _LI suffix, and two table aliases keep
        ' the joins apart.
        For Each x In s_core_countries_Feldnamenliste
            BPSQL += " `s_core_countries_RE`.`" & x & "` as scorecountries_" & x & "_RE," & vbNewLine
        Next

        For Each x In s_core_countries_Feldnamenliste
            BPSQL += " `s_core_countries_LI`.`" & x & "` as scorecountries_" & x & "_LI," & vbNewLine
        Next
        ' vbNewLine is two characters, so cutting three removes the comma and line break left
        ' after the last column. email and accountmode ensure at least one column is always
        ' present.
        If BPSQL.EndsWith("," & vbNewLine) Then BPSQL = Left(BPSQL, BPSQL.Length - 3)
        BPSQL += " FROM" & vbNewLine
        BPSQL += " `s_user`" & vbNewLine
        ' All joins are LEFT OUTER, so a user without attributes, payment data or shipping address
        ' still gives one row, with NULLs in those columns. A user with two billing or two
        ' shipping rows gives several rows and fails the single-row check below.
        BPSQL += " LEFT OUTER JOIN `s_user_attributes` ON (`s_user`.`id` = `s_user_attributes`.`userID`)" & vbNewLine
        If SWVersionInteger < 5200 Then
            BPSQL += " LEFT OUTER JOIN `s_user_debit` ON (`s_user`.`id` = `s_user_debit`.`userID`)" & vbNewLine
        End If
        ' Payment data joins on both the user and the user's current paymentID, so only the record
        ' of the active payment mean is included.
        If SWVersionInteger > 4130 Then
            'Datenbanksturktur bei MyPayment geändert 06.09.2016
            BPSQL += " LEFT OUTER JOIN `s_core_payment_data` ON (`s_user`.`id` = `s_core_payment_data`.`user_id` and `s_user`.`paymentID` = `s_core_payment_data`.`payment_mean_id`)" & vbNewLine
        End If
        BPSQL += " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user`.`id` = `s_user_billingaddress`.`userID`)" & vbNewLine
        BPSQL += " LEFT OUTER JOIN `s_user_shippingaddress` ON (`s_user`.`id` = `s_user_shippingaddress`.`userID`)" & vbNewLine
        BPSQL += " LEFT OUTER JOIN `s_user_shippingaddress_attributes` ON (`s_user_shippingaddress_attributes`.`shippingID` = `s_user_shippingaddress`.`id`)" & vbNewLine
        BPSQL += " LEFT OUTER JOIN `s_user_billingaddress_attributes` ON (`s_user_billingaddress_attributes`.`billingID` = `s_user_billingaddress`.`id`)" & vbNewLine
        BPSQL += " LEFT OUTER JOIN `s_core_countries` `s_core_countries_RE` ON (`s_user_billingaddress`.`countryID` = `s_core_countries_RE`.`id`)" & vbNewLine
        BPSQL += " LEFT OUTER JOIN `s_core_countries` `s_core_countries_LI` ON (`s_user_shippingaddress`.`countryID` = `s_core_countries_LI`.`id`)" & vbNewLine
        BPSQL += " where" & vbNewLine
        ' SUSERID is a Long, so it is concatenated as plain digits.
        BPSQL += " s_user.id=" & SUSERID & ";"

        Protokoll.WriteEntryProcedure(BPSQL, 10)

        ' Fills the MySQLDataset table "suser". On failure, the shop version is logged because the
        ' generated columns and joins depend on it, and "-1" is returned.
        If Not MySQLFillDataset("suser", 580, "", BPSQL, "") Then
            Protokoll.WriteEntryProcedure("Ausgelesene Shopwareversion: " & SWVersionInteger.ToString, 10)
            BPAdresse_Anlegen = "-1"
            Exit Function
        End If
        Try
            ' A missing "suser" table counts as 0 rows and falls into the check below.
            CountFelder = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            CountFelder = 0
        End Try

        ' Exactly one row is required. A count of 0 means an unknown user id; 2 or more means a
        ' join multiplied the user's row.
        If CountFelder <> 1 Then
            Meldung = "Da stimmt was nicht beim Versuch die Adresse aus dem Shop mit der suser.ID: " & SUSERID.ToString & " zu laden - die Adresse gibt es nicht! (Anzahl<>1)"
            Protokoll.WriteErrorEntry(Meldung)
            BPAdresse_Anlegen = "-1"
            Exit Function
        End If

        ' With the option set and suser_accountmode equal to 1 (NULL counts as 0), the dummy
        ' number is forced into BPadrNr_Dub. DubletteCheckOK then becomes true, which bypasses the
        ' lookup, the duplicate search and address mapping. The billing Ansprechpartner is then
        ' searched or created under the dummy number, with Anschrift number BPansNr_Dub.
        If AdrOhneKKUseStdAdrNr Then
            If mdlAllgemein.IntegerNotDBNull(MySQLDataset.Tables("suser").Rows(0).Item("suser_accountmode"), 0) = 1 Then
                AdrNr = AdrDummyNrOhneKK
                Meldung = "Adresse ohne Kundenkonto wurde gefunden - es wird die Dummy-AdrNr verwendet: " & AdrNr
                Protokoll.WriteEntryProcedure(Meldung, 999)
                BPadrNr_Dub = AdrNr
            End If
        End If

        ' The single shop row is handed to LL19.LL.Variables here, before any EvaluateExpression
        ' call of this function. Every mapping formula below is evaluated after this point.
        LL19.LL.Variables.AddFromDataRow(MySQLDataset.Tables("suser").Rows(0))
        LL_Define_Fields("ALLEFELDER", True)

        ' A preset address number skips the whole address and billing Anschrift block, and control
        ' continues at UpdateAsp. Otherwise the target is chosen, in this order, by an
        ' Ansprechpartner already holding the user id, by the duplicate search, or by creating a
        ' new address.
        If BPadrNr_Dub <> "" Then
            'Wenn schon festgelegt in der Funktion UserType gefunden. dann nur ändern - keine Dublettensuche
            DubletteCheckOK = True
        Else
            DubletteCheckOK = False

            Meldung = "Adresse zur Rechnung wird geprüft"
            Protokoll.WriteEntryProcedure(Meldung, 999)


            'Hier schauen ob es die UserID schon in der Tabelle Ansprechpartner gibt!
            ' dann brauchen die anderen Daten gar nicht mehr geholt bzw. abgeglichen zu werden.
            ASPexistiert = False


            ' A hit on the user id under ReIndexName means this user was imported before. That
            ' Ansprechpartner's AdrNr, AnsNr and AspNr become the keys to update, and the
            ' duplicate search does not run.
            BPAnsprechpartner.Indices.Item(ReIndexName).Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner.Fields.Item(BPLKZ).Value = SUSERID
            If BPAnsprechpartner.GotoKey Then
                ASPexistiert = True
                AdrNr = BPAnsprechpartner_AdrNr.Text
                AnsNrDaten = BPAnsprechpartner_AnsNr.Value
                ASPNrRE = BPAnsprechpartner_AspNr.Value

                Meldung = "Rechnungsansprechpartner: SUSERID '" & SUSERID & "' beim Ansprechpartner gefunden - Adresse wird verändert:" & AdrNr & " - " & AnsNrDaten.ToString & " - " & ASPNrRE.ToString
                Protokoll.WriteEntryProcedure(Meldung, 999)
            Else
                'Keine UserID beim Ansprechpartner gefunden - weiter mit der Dubletten-Suche - sofern die AdrNr nicht vorher schon gefunden bzw. definiert wurde
                AdrNr = ""
                AnsNrDaten = 0
                ASPNrRE = 0
                ' The duplicate search runs only when it is enabled and no Ansprechpartner holds
                ' the user id. When it is disabled, a user not found by id gets a new address.
                If DublettenCheckAktiv Then
                    'Adressdubletten prüfen -
                    adr_RowsRE = FBDataset.Tables("Feldzuweisungen_Anschrift_RE").Select("Feldname='PLZ' and ZielTabelle='ANSCHRIFT_RE'")
                    If adr_RowsRE.Length <> 1 Then
                        Meldung = "kann keine Postleitzahlzuweisung finden - das ist für die Dublettenprüfung aber notwendig."
                        Protokoll.WriteErrorEntry("BPAdresse_Anlegen: Dublettenprüfung:" & Meldung)
                        BPAdresse_Anlegen = "-1"
                        Exit Function
                    End If
                    ' Select returns every matching row; the first one is used only after the
                    ' count check has shown it is the only one.
                    adr_RowRE = adr_RowsRE(0)
                    SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
                    Try
                        DublettePLZ = LL19.LL.EvaluateExpression(SqlFormel, True)
                    Catch ex As Exception
                        Meldung = "(DublettePLZ): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel dazu nicht finden!" & vbNewLine & _
                            SqlFormel
                        Protokoll.WriteErrorEntry(Meldung)
                        BPAdresse_Anlegen = "-1"
                        Exit Function
                    End Try
                    adr_RowsRE = FBDataset.Tables("Feldzuweisungen_Anschrift_RE").Select("Feldname='STR' and ZielTabelle='ANSCHRIFT_RE'")
                    If adr_RowsRE.Length <> 1 Then
                        Meldung = "kann keine Strassenzuweisung finden - das ist für die Dublettenprüfung aber notwendig."
                        Protokoll.WriteErrorEntry("BPAdresse_Anlegen: Dublettenprüfung:" & Meldung)
                        BPAdresse_Anlegen = "-1"
                        Exit Function
                    End If
                    adr_RowRE = adr_RowsRE(0)
                    SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
                    Try
                        DubletteStr = LL19.LL.EvaluateExpression(SqlFormel, True)
                    Catch ex As Exception
                        Meldung = "(DubletteStr): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel dazu nicht finden!" & vbNewLine & _
                            SqlFormel
                        Protokoll.WriteErrorEntry(Meldung)
                        BPAdresse_Anlegen = "-1"
                        Exit Function
                    End Try
                    adr_RowsRE = FBDataset.Tables("Feldzuweisungen_Anschrift_RE").Select("Feldname='ORT' and ZielTabelle='ANSCHRIFT_RE'")
                    If adr_RowsRE.Length <> 1 Then
                        Meldung = "kann keine Ortzuweisung finden - das ist für die Dublettenprüfung aber notwendig."
                        Protokoll.WriteErrorEntry("BPAdresse_Anlegen: Dublettenprüfung:" & Meldung)
                        BPAdresse_Anlegen = "-1"
                        Exit Function
                    End If
                    adr_RowRE = adr_RowsRE(0)
                    SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
                    Try
                        DubletteOrt = LL19.LL.EvaluateExpression(SqlFormel, True)
                    Catch ex As Exception
                        Meldung = "(DubletteOrt): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel dazu nicht finden!" & vbNewLine & _
                            SqlFormel
                        Protokoll.WriteErrorEntry(Meldung)
                        BPAdresse_Anlegen = "-1"
                        Exit Function
                    End Try
                    adr_RowsRE = FBDataset.Tables("Feldzuweisungen_Anschrift_RE").Select("Feldname='LAND' and ZielTabelle='ANSCHRIFT_RE'")
                    If adr_RowsRE.Length <> 1 Then
                        Meldung = "kann keine Landzuweisung finden - das ist für die Dublettenprüfung aber notwendig."
                        Protokoll.WriteErrorEntry("BPAdresse_Anlegen: Dublettenprüfung:" & Meldung)
                        BPAdresse_Anlegen = "-1"
                        Exit Function
                    End If
                    adr_RowRE = adr_RowsRE(0)
                    SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
                    Try
                        ' DubletteLand is an Integer, so the LAND result is converted on
                        ' assignment. A conversion error is caught by the same handler and aborts
                        ' with "-1".
                        DubletteLand = LL19.LL.EvaluateExpression(SqlFormel, True)
                    Catch ex As Exception
                        Meldung = "(DubletteOrt): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel dazu nicht finden!" & vbNewLine & _
                            SqlFormel
                        Protokoll.WriteErrorEntry(Meldung)
                        BPAdresse_Anlegen = "-1"
                        Exit Function
                    End Try

                    ' The shop e-mail falls back to empty text. It is compared only when
                    ' DublettenCheckAspEmail is set.
                    PersonenMail = mdlAllgemein.StringNOTDBNull(MySQLDataset.Tables("suser").Rows(0).Item("suser_email"), "")

                    Meldung = "Dublettenprüfung mit folgenden Daten:" & vbNewLine
                    Meldung &= "PLZ: " & DublettePLZ & ", "
                    Meldung &= "Ort: " & DubletteOrt & ", "
                    Meldung &= "Strasse: " & DubletteStr & ", "
                    Meldung &= "Land: " & DubletteLand.ToString & ", "
                    Meldung &= "email: " & PersonenMail
                    Protokoll.WriteEntryProcedure(Meldung, 999)

                    ' FindFirstDoublette receives country, postcode, town and street. On a hit,
                    ' LastAdrNr and LastAnsNr describe the candidate, which also becomes the first
                    ' entry of DublettenSUCHE.
                    BPSpecialObjectDoublette = BPapp.GetSpecialObject(SpecialObjects.sobjDoublette)
                    DublettenSUCHE = ""

                    If BPSpecialObjectDoublette.FindFirstDoublette(DubletteLand, DublettePLZ, DubletteOrt, DubletteStr) Then
                        DublettenADR = BPSpecialObjectDoublette.LastAdrNr & "/" & BPSpecialObjectDoublette.LastAnsNr
                    End If
                    DublettenSUCHE = DublettenADR
                    ' The first candidate's Ansprechpartner are walked through index
                    ' AdrNrAnsNrAspNr with KeyFieldCount 1. GotoKey therefore lands on the first
                    ' record with that address number whatever its AnsNr and AspNr, and the loop
                    ' ends when AdrNr changes or at Eof.
                    If DublettenCheckAspEmail Then
                        If DublettenADR <> "" Then
                            'suche nach email anhand der gefundenen adressnummer
                            BPAnsprechpartner2.Indices("AdrNrAnsNrAspNr").Select()
                            BPAnsprechpartner2.SetKey()
                            BPAnsprechpartner2.Fields("AdrNr").AsString = BPSpecialObjectDoublette.LastAdrNr
                            BPAnsprechpartner2.KeyFieldCount = 1
                            If BPAnsprechpartner2.GotoKey Then
                                Do While BPAnsprechpartner2.Fields("AdrNr").Text = BPSpecialObjectDoublette.LastAdrNr And Not BPAnsprechpartner2.Eof
                                    ' The comparison ignores case and accepts either EMail1 or
                                    ' EMail2; the first match wins. With an empty shop e-mail, an
                                    ' Ansprechpartner whose EMail1 or EMail2 is empty also
                                    ' matches. A match makes the candidate's address and that
                                    ' record's AnsNr the preset keys and jumps to UpdateAsp, past
                                    ' all address writes.
                                    If (StringNOTDBNull(BPAnsprechpartner2.Fields("EMail1").Text, "").ToLower = PersonenMail.ToLower) Or (StringNOTDBNull(BPAnsprechpartner2.Fields("EMail2").Text, "").ToLower = PersonenMail.ToLower) Then
                                        'ich nehme probehalber den ersten mit der emailadresse
                                        Meldung = "Es wurde eine Adressdublette bei Adresse: " & DublettenADR & " gefunden, die automatisch zugewiesen wurde."
                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                        BPadrNr_Dub = BPSpecialObjectDoublette.LastAdrNr
                                        BPansNr_Dub = mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner2.Fields("AnsNr").Value, 0)
                                        DubletteCheckOK = True
                                        GoTo UpdateAsp
                                    End If
                                    BPAnsprechpartner2.Next()
                                Loop
                            End If
                        End If
                    End If

                    ' Further candidates come from FindNextDoublette, called with country, town
                    ' and street. Each gets the same e-mail check, and unconfirmed ones are
                    ' appended to DublettenSUCHE.
                    If DublettenADR <> "" Then
                        'es wurde mindestens eine Dublette gefunden.
                        Do While BPSpecialObjectDoublette.FindNextDoublette(DubletteLand, DubletteOrt, DubletteStr)
                            DublettenADR = BPSpecialObjectDoublette.LastAdrNr & "/" & BPSpecialObjectDoublette.LastAnsNr
                            If DublettenADR <> "" Then
                                If DublettenCheckAspEmail Then
                                    'suche nach email anhand der gefundenen adressnummer
                                    BPAnsprechpartner2.Indices("AdrNrAnsNrAspNr").Select()
                                    BPAnsprechpartner2.SetKey()
                                    BPAnsprechpartner2.Fields("AdrNr").AsString = BPSpecialObjectDoublette.LastAdrNr
                                    BPAnsprechpartner2.KeyFieldCount = 1
                                    If BPAnsprechpartner2.GotoKey Then
                                        Do While BPAnsprechpartner2.Fields("AdrNr").Text = BPSpecialObjectDoublette.LastAdrNr And Not BPAnsprechpartner2.Eof
                                            If (StringNOTDBNull(BPAnsprechpartner2.Fields("EMail1").Text, "").ToLower = PersonenMail.ToLower) Or (StringNOTDBNull(BPAnsprechpartner2.Fields("EMail2").Text, "").ToLower = PersonenMail.ToLower) Then
                                                'ich nehme probehalber den ersten mit der emailadresse
                                                Meldung = "Es wurde eine Adressdublette bei Adresse: " & DublettenADR & " gefunden, die automatisch zugewiesen wurde."
                                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                                BPadrNr_Dub = BPSpecialObjectDoublette.LastAdrNr
                                                BPansNr_Dub = mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner2.Fields("AnsNr").Value, 0)
                                                DubletteCheckOK = True
                                                GoTo UpdateAsp
                                            End If
                                            BPAnsprechpartner2.Next()
                                        Loop
                                    End If
                                End If
                                DublettenSUCHE = DublettenSUCHE & "," & DublettenADR
                            End If
                        Loop
                        If Right(DublettenSUCHE, 1) = "," Then
                            DublettenSUCHE = Left(DublettenSUCHE, DublettenSUCHE.Length - 1)
                        End If
                        Meldung = "Es wurden AdressDubletten gefunden: " & DublettenSUCHE
                        Protokoll.WriteEntryProcedure(Meldung, 999)
                        ' The candidate list is stored per user with UPDATE OR INSERT matching
                        ' SW_S_USER_ID, so a repeated call replaces the earlier list instead of
                        ' adding a row. Single quotes are doubled for the SQL literal. The
                        ' "DUBLETTE" result leaves all address records untouched.
                        BPSQL = "UPDATE or INSERT INTO USER_Dublette (SW_S_USER_ID,BPAdrnr) "
                        BPSQL &= " values (" & SUSERID.ToString & ",'" & DublettenSUCHE.Replace("'", "''") & "') matching (SW_S_USER_ID);"
                        FBExecuteSQLNonQuery(BPSQL, Nothing, "")
                        'Message setzen 
                        BPAdresse_Anlegen = "DUBLETTE"
                        Exit Function
                    End If
                End If
            End If

            'AdrNr suchen
            BPAdressen.Indices("Nr").Select()
            ' For an Ansprechpartner found by user id, its address must exist under the stored
            ' AdrNr. If it does not, the call aborts with "-1" instead of creating a replacement.
            If ASPexistiert = True Then
                BPAdressen.SetKey()
                BPAdressen_AdrNr.AsString = AdrNr
                If BPAdressen.GotoKey Then
                    GoTo UpdateAdresse
                Else
                    'Diese adressnummer sollte es eigentlich gar nicht geben, da die ASP Keine dubletten sind und sonst entweder in der Adresse oder an einem anderen ASP stehen sollten (rechte nummer).
                    Meldung = "Rechnungsanschrift: Die Adressnummer: " & AdrNr & " sollte es eigentlich geben - wird aber nicht gefunden."
                    Protokoll.WriteErrorEntry(Meldung)
                    BPAdresse_Anlegen = "-1"
                    Exit Function
                End If
            Else
                'Neue Adresse anlegen
                BPAdressen_Append()
                ' SetupNr derives the new number from NeueAdrNr. The keys-only record is posted at
                ' once and the number is saved back as BPAdrNR_Neu_ab. The record is then found
                ' again by index Nr, so the edit below works on a posted, positioned row.
                AdrNr = BPAdressen.SetupNr(NeueAdrNr)
                'Neue ADRNR ab Wert speichern
                Meldung = "Eine neue Adressnummer ab: " & NeueAdrNr & " wurde gesucht - neue Nummer: " & AdrNr
                BPAdressen_AdrNr.Text = AdrNr
                Protokoll.WriteEntryProcedure(Meldung, 999)
                BPAdressen.Post()
                FBSetProgrammParameter("BPAdrNR_Neu_ab", FBProgramParameterType.STRING, AdrNr, "APPPARAMETER", Nothing)
                BPAdressen.Indices("Nr").Select()
                BPAdressen.SetKey()
                BPAdressen_AdrNr.AsString = AdrNr
                BPAdressen.GotoKey()
            End If

' Both the existing and the new address arrive here positioned on their record, which is then
' filled from FELDZUWEISUNGEN_ADRESSE.
UpdateAdresse:
            'Adresse verändern
            BPAdressen_Edit()
            Protokoll.WriteEntryProcedure("Adresse: " & AdrNr & " wird editiert.", 10)

            ' All five mapping loops share this pattern. Each row names a target field (Feldname),
            ' a formula (Feldzuweisung) and a type (FELDTYP). The formula is evaluated and
            ' converted with the matching NotDBNull helper and its fallback value. If evaluation
            ' throws, a formula containing NULLSAFE falls back to False, 0, 0.0 or 01.01.1900;
            ' without NULLSAFE the field is skipped. Text fields have no NULLSAFE branch: a failed
            ' evaluation is logged and the field is written empty. Write errors are logged and the
            ' loop continues.
            For Each adr_RowRE In FBDataset.Tables("FELDZUWEISUNGEN_ADRESSE").Rows


                ' FELDNOUPDATE rows are skipped only for an address reached through an existing
                ' Ansprechpartner; a newly created address receives every row.
                If ASPexistiert And adr_RowRE("FELDNOUPDATE").ToString.ToUpper = "TRUE" Then Continue For

                SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
                ' FELDTYP is compared in upper case. Any other value, including an empty one, is
                ' handled as text.
                Select Case adr_RowRE("FELDTYP").ToString.ToUpper
                    Case "BOOLEAN"
                        Try
                            bList = BooleanNotDBnull(LL19.LL.EvaluateExpression(SqlFormel, True), False)
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Versuch die Adressfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                      "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                      "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                      "Die Fehlermeldung lautet: " & ex.Message
                            ' NULLSAFE is found by a case-insensitive substring search of the
                            ' formula text, so it counts wherever it appears in the formula.
                            If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                                Meldung &= vbNewLine
                                Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird FALSE übergeben."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                bList = False
                            Else
                                Protokoll.WriteErrorEntry(Meldung)
                                Continue For
                            End If
                        End Try
                        Try
                            ' Fields.Item is indexed with the raw Feldname cell, so the mapping
                            ' table names the target field directly.
                            BPAdressen.Fields.Item(adr_RowRE("Feldname")).Value = bList
                            Protokoll.WriteEntryProcedure("Boolean Feld wurde angepasst: " & adr_RowRE("Feldname").ToString, 10)
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(BOOLEAN): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                    Case "INTEGER"
                        Try
                            iList = IntegerNotDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Versuch die Adressfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                      "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                      "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                      "Die Fehlermeldung lautet: " & ex.Message
                            If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                                Meldung &= vbNewLine
                                Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                iList = 0
                            Else
                                Protokoll.WriteErrorEntry(Meldung)
                                Continue For
                            End If
                        End Try
                        Try
                            BPAdressen.Fields.Item(adr_RowRE("Feldname")).Value = iList
                            Protokoll.WriteEntryProcedure("Integer Feld wurde angepasst: " & adr_RowRE("Feldname").ToString, 10)
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(INTEGER): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                        ' A row named exactly ZAHLART is evaluated a second time to keep the
                        ' payment type for the bank connection. This name test is case-sensitive,
                        ' unlike the one for the bank fields. A failure here is only logged and
                        ' leaves SWZahlartID unchanged.
                        If adr_RowRE("Feldname").ToString = "ZAHLART" Then
                            Try
                                SWZahlartID = IntegerNotDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                            Catch ex As Exception
                                Protokoll.WriteEntryProcedure("Fehler beim Zuweisen der SWZahlart: " & ex.Message & vbNewLine & SqlFormel, 999)
                                'muss nicht gesetzt und gemeldet werden
                            End Try
                        End If
                    Case "DOUBLE"
                        Try
                            ddList = DoubleNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Versuch die Adressfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                      "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                      "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                      "Die Fehlermeldung lautet: " & ex.Message
                            If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                                Meldung &= vbNewLine
                                Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                ddList = 0.0
                            Else
                                Protokoll.WriteErrorEntry(Meldung)
                                Continue For
                            End If
                        End Try
                        Try
                            BPAdressen.Fields.Item(adr_RowRE("Feldname")).Value = ddList
                            Protokoll.WriteEntryProcedure("Double Feld wurde angepasst: " & adr_RowRE("Feldname").ToString, 10)
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DOUBLE): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                    Case "DATE", "DATETIME"
                        Try
                            ' dList is a Date, and a Date's text form is not empty, so the write
                            ' below happens for each date that gets there, including the
                            ' 01.01.1900 fallback.
                            dList = DateNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), #1/1/1900#)
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Versuch die Adressfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                      "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                      "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                      "Die Fehlermeldung lautet: " & ex.Message
                            If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                                Meldung &= vbNewLine
                                Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 01.01.1900 übergeben."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                dList = CDate("01.01.1900")
                            Else
                                Protokoll.WriteErrorEntry(Meldung)
                                Continue For
                            End If
                        End Try
                        Try
                            If dList.ToString <> "" Then
                                BPAdressen.Fields.Item(adr_RowRE("Feldname")).Value = dList
                                Protokoll.WriteEntryProcedure("Date Feld wurde angepasst: " & adr_RowRE("Feldname").ToString, 10)
                            End If
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DATE,DATETIME): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                    Case Else
                        'Alle Anderen werden als String ausgewertet und verlangen kein extra code
                        sList = ""
                        Try
                            sList = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try

                        ' SUCHBEG text is passed through BPAdresseSuchbegAnpassen before it is
                        ' written; other text fields are written as evaluated.
                        Select Case adr_RowRE("Feldname").ToString.ToUpper
                            Case "SUCHBEG"
                                sList = BPAdresseSuchbegAnpassen(sList)
                        End Select

                        Try
                            ' Text fields are assigned through the Text property, whereas the
                            ' typed branches assign through Value.
                            BPAdressen.Fields.Item(adr_RowRE("Feldname")).Text = sList
                            Protokoll.WriteEntryProcedure("String Feld wurde angepasst: " & adr_RowRE("Feldname").ToString & " - " & sList, 10)
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                        ' Rows named IBAN, BIC, BLZ, BKKUBEZ or KNR (case-insensitive) are
                        ' evaluated again and their values kept for the bank-connection step. An
                        ' error leaves empty text, except for BLZ, which keeps its previous value.
                        Try
                            If adr_RowRE("Feldname").ToString.ToUpper = "IBAN" Then
                                IBAN = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                            End If
                        Catch ex As Exception
                            IBAN = ""
                        End Try
                        Try
                            If adr_RowRE("Feldname").ToString.ToUpper = "BIC" Then
                                BIC = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                            End If
                        Catch ex As Exception
                            BIC = ""
                        End Try
                        Try
                            If adr_RowRE("Feldname").ToString.ToUpper = "BLZ" Then
                                BLZ = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                            End If
                        Catch ex As Exception
                        End Try
                        Try
                            If adr_RowRE("Feldname").ToString.ToUpper = "BKKUBEZ" Then
                                KontoName = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                            End If
                        Catch ex As Exception
                            KontoName = ""
                        End Try
                        Try
                            If adr_RowRE("Feldname").ToString.ToUpper = "KNR" Then
                                KTNR = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                            End If
                        Catch ex As Exception
                            KTNR = ""
                        End Try
                End Select
            Next

            Protokoll.WriteEntryProcedure("Alle Felder angepasst - nun kommt der Post.", 10)
            Try
                ' A failing Post aborts with "-1". A new address then remains with only the number
                ' posted earlier.
                BPAdressen.Post()
            Catch ex As Exception
                Protokoll.WriteErrorEntry("Ein Fehler ist aufgetreten beim Versuch die Adresse in die Datenbank zu schreiben: " & ex.Message)
                BPAdresse_Anlegen = "-1"
                Exit Function
            End Try

            ' If an existing bank connection has exactly the same IBAN text, with case and spaces
            ' compared too, nothing is added.
            If IBAN.Trim <> "" Then
                'hier soll eine neue bankverbindung angelegt werden, wenn die IBan im übergabedatensatz drin steht.
                Protokoll.WriteEntryProcedure("Eine IBAN wurde gefunden und wird nun eingetragen: " & IBAN, 10)
                Dim zzzExist As Boolean = False
                'es wird also ein schleifendurchgang durch alle bestehenden bankverbindungen gemacht.
                BPAdressen_BnkVb.First()
                Do Until BPAdressen_BnkVb.Eof
                    If StringNOTDBNull(BPAdressen_BnkVb.Fields("IBAN").Text, "") = IBAN Then
                        zzzExist = True
                        Protokoll.WriteEntryProcedure("Die IBAN: " & IBAN & " existiert bereits bei der Adresse - keine neue Bankverbindung wird eingetragen.", 999)
                        Exit Do
                    End If
                    BPAdressen_BnkVb.Next()
                Loop
                ' For a new IBAN, StdKz is cleared on every existing connection and the appended
                ' one gets StdKz True, which makes it the only flagged connection. BIC, KNR, BLZ
                ' and BKKUBEZ are set only when non-empty, and ZAHLART only when above 0. After
                ' PostNestedDataSet, the address's own five bank fields are overwritten with the
                ' same values, empty ones included.
                If zzzExist = False Then
                    'wenn der schleifendurchgang nix gefunden hat, dann wird die bankverbindung eingetragen und bei allen anderen das standardkennzeichen entfernt.
                    Protokoll.WriteEntryProcedure("Eine neue Bankverbindung mit " & IBAN & ", " & BIC & " wird eingetragen.", 999)
                    BPAdressen_Edit()
                    BPAdressen_BnkVb.First()
                    Do Until BPAdressen_BnkVb.Eof
                        BPAdressen_BnkVb.Edit()
                        BPAdressen_BnkVb.Fields("StdKz").Value = False
                        BPAdressen_BnkVb.Post()
                        BPAdressen_BnkVb.Next()
                    Loop
                    BPAdressen_BnkVb.Append()
                    BPAdressen_BnkVb.Fields("IBAN").Text = IBAN
                    If SWZahlartID > 0 Then
                        BPAdressen_BnkVb.Fields("ZAHLART").Value = SWZahlartID
                    End If
                    If BIC <> "" Then
                        BPAdressen_BnkVb.Fields("BIC").Text = BIC
                    End If
                    If KTNR <> "" Then
                        BPAdressen_BnkVb.Fields("KNR").Text = KTNR
                    End If
                    If BLZ <> "" Then
                        BPAdressen_BnkVb.Fields("BLZ").Text = BLZ
                    End If
                    If KontoName <> "" Then
                        BPAdressen_BnkVb.Fields("BKKUBEZ").Text = KontoName
                    End If
                    BPAdressen_BnkVb.Fields("StdKz").Value = True
                    BPAdressen_BnkVb.Post()
                    BPAdressen_BnkVb.PostNestedDataSet()
                    BPAdressen.Fields("IBAN").Text = IBAN
                    BPAdressen.Fields("BIC").Text = BIC
                    BPAdressen.Fields("KNR").Text = KTNR
                    BPAdressen.Fields("BLZ").Text = BLZ
                    BPAdressen.Fields("BKKUBEZ").Text = KontoName
                    BPAdressen.Post()
                End If
                Protokoll.WriteEntryProcedure("Die IBAN: " & IBAN & " wurde geprüft.", 10)
            End If
            Meldung = "Anschrift zur Rechnung wird geprüft"
            Protokoll.WriteEntryProcedure(Meldung, 999)

            'AnsNr suchen
            If ASPexistiert = True Then
                'Nur wenn ein Ansprechpartner gefunden wurde dann auch hier die Anschrift suchen und anpassen
                BPAnschriften.Indices("AdrNrAnsNr").Select()
                ' An Ansprechpartner found by user id implies that its billing Anschrift
                ' AdrNr/AnsNrDaten exists. If that Anschrift is missing, the call aborts with
                ' "-1".
                BPAnschriften.SetKey()
                BPAnschriften_AdrNr.AsString = AdrNr
                BPAnschriften_AnsNr.Value = AnsNrDaten
                If BPAnschriften.GotoKey Then
                    GoTo UpdateAnschrift
                Else
                    Meldung = "Rechnungsanschrift: Die Anschrift: " & AnsNrDaten.ToString & " zur Adressnummer: " & AdrNr & " sollte es eigentlich geben - wird aber nicht gefunden."
                    Protokoll.WriteErrorEntry(Meldung)
                    BPAdresse_Anlegen = "-1"
                    Exit Function
                End If
            Else
                ' A new address gets its billing Anschrift number from BPGetNewAnsNr. The
                ' keys-only record is posted and then found again, so UpdateAnschrift edits the
                ' posted row.
                AnsNrDaten = BPGetNewAnsNr(AdrNr)
                BPAnschriften_Append()
                BPAnschriften_AdrNr.Text = AdrNr
                BPAnschriften_AnsNr.Value = AnsNrDaten
                BPAnschriften.Post()
                Meldung = "Eine neue Rechnungsanschrift der Adresse: " & AdrNr.ToUpper & " wurde angelegt mit der Anschriftnummer: " & AnsNrDaten.ToString
                Protokoll.WriteEntryProcedure(Meldung, 999)
                'Jetzt wieder suchen.
                BPAnschriften.Indices("AdrNrAnsNr").Select()
                BPAnschriften.SetKey()
                BPAnschriften_AdrNr.AsString = AdrNr
                BPAnschriften_AnsNr.Value = AnsNrDaten
                BPAnschriften.GotoKey()
            End If

' The billing Anschrift is filled from Feldzuweisungen_Anschrift_RE, the same rows that supplied
' the duplicate criteria.
UpdateAnschrift:
            'Anschrift veränden
            BPAnschriften_Edit()
            ' The reset means that, without a LAND row, the extra Land write after the Post is
            ' skipped.
            LandSuchBegriff = 0

            For Each adr_RowRE In FBDataset.Tables("Feldzuweisungen_Anschrift_RE").Rows

                ' This is the same FELDNOUPDATE rule as in the address loop. It is keyed on
                ' ASPexistiert because the billing Anschrift was reached through that
                ' Ansprechpartner.
                If ASPexistiert = True And adr_RowRE("FELDNOUPDATE").ToString.ToUpper = "TRUE" Then Continue For '26.02.2018 #8333 

                SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
                Select Case adr_RowRE("FELDTYP").ToString.ToUpper
                    Case "BOOLEAN"
                        Try
                            bList = BooleanNotDBnull(LL19.LL.EvaluateExpression(SqlFormel, True), False)
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Versuch die Anschriftfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                      "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                      "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                      "Die Fehlermeldung lautet: " & ex.Message
                            If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                                Meldung &= vbNewLine
                                Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird FALSE übergeben."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                bList = False
                            Else
                                Protokoll.WriteErrorEntry(Meldung)
                                Continue For
                            End If
                        End Try
                        Try
                            BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Value = bList
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(BOOLEAN): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                        Continue For
                    Case "INTEGER"
                        Try
                            iList = IntegerNotDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Versuch die Anschriftfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                      "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                      "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                      "Die Fehlermeldung lautet: " & ex.Message
                            If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                                Meldung &= vbNewLine
                                Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                iList = 0
                            Else
                                Protokoll.WriteErrorEntry(Meldung)
                                Continue For
                            End If
                        End Try
                        Try
                            BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Value = iList
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(INTEGER): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                        ' A LAND row (compared in upper case) stores its value in LandSuchBegriff.
                        ' The field has already been written just above and is written again after
                        ' the Post.
                        If adr_RowRE("Feldname").ToString.ToUpper = "LAND" Then
                            LandSuchBegriff = iList
                            Continue For
                        End If
                    Case "DOUBLE"
                        Try
                            ddList = DoubleNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Versuch die Anschriftfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                      "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                      "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                      "Die Fehlermeldung lautet: " & ex.Message
                            If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                                Meldung &= vbNewLine
                                Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                ddList = 0.0
                            Else
                                Protokoll.WriteErrorEntry(Meldung)
                                Continue For
                            End If
                        End Try
                        Try
                            BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Value = ddList
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DOUBLE): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                    Case "DATE", "DATETIME"
                        Try
                            dList = DateNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), #1/1/1900#)
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Versuch die Anschriftfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                      "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                      "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                      "Die Fehlermeldung lautet: " & ex.Message
                            If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                                Meldung &= vbNewLine
                                Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 01.01.1900 übergeben."
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                dList = CDate("01.01.1900")
                            Else
                                Protokoll.WriteErrorEntry(Meldung)
                                Continue For
                            End If
                        End Try
                        Try
                            ' Unlike the address loop, the formula is evaluated once more here.
                            ' The date is written only when that result, as text, is non-empty, so
                            ' an empty result leaves the stored date as it was.
                            If CStr(LL19.LL.EvaluateExpression(SqlFormel, True)) <> "" Then
                                BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Value = dList
                            End If
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DATE,DATETIME): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                    Case Else
                        'Alle Anderen werden als String ausgewertet und verlangen kein extra code
                        sList = ""
                        Try
                            sList = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                        Try
                            BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Text = sList
                        Catch ex As Exception
                            Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                                ex.Message & vbNewLine & _
                                "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                            Protokoll.WriteErrorEntry(Meldung)
                        End Try
                End Select
            Next
            BPAnschriften.Post()

            ' Writing the mapped LAND value again in its own Edit/Post makes it the last value set
            ' on Land for this Anschrift during the call.
            If LandSuchBegriff <> 0 Then
                BPAnschriften_Edit()
                BPAnschriften.Fields("Land").Value = LandSuchBegriff
                BPAnschriften.Post()
            End If
        End If

' The billing Ansprechpartner stage is reached either by falling out of the address block or by
' GoTo from an e-mail-confirmed duplicate.
UpdateAsp:
        'Ansprechpartner zur Adresse wird geprüft

        'Rechnungsansprechpartner
        'the ansprechpartner for the billinganschrift
        'überprüfen ob es den schon gibt.... gegebenenfalls einfach nur anpassen, der rest passiert dann später schon.
        '13.11.2017 #8265
        If DubletteCheckOK = True Then
            'Wenn die Daten hier schon richtig gesetzt wurden durch die Dublettensuche (ist nur bei Kunden, die im Shop einen account besitzen relevant) dann muss bei der RE-Adresse der Ansprechpartner gesucht werden, um ihn zu editieren.
            AdrNr = BPadrNr_Dub
            ' With DubletteCheckOK, the preset keys replace the search results. With the default
            ' BPansNr_Dub of 0, the Ansprechpartner is keyed to Anschrift 0 unless the lookup
            ' below finds the user.
            AnsNrDaten = BPansNr_Dub
        End If

        Meldung = "Ansprechpartner zur Rechnungsanschrift wird geprüft:" & AdrNr & " / " & AnsNrDaten.ToString
        Protokoll.WriteEntryProcedure(Meldung, 999)


        ' With preset keys, the user id is looked up once more. A hit replaces AdrNr, AnsNrDaten
        ' and ASPNrRE with the stored record's keys, so a user already linked to an address keeps
        ' that link rather than the preset one. ASPexistiert is reset first because only this
        ' lookup decides it on this path.
        If DubletteCheckOK = True Then
            'Prüfen, ob es die UserID beim Ansprechpartner schon gibt.
            Protokoll.WriteEntryProcedure("Nur ASP Prüfung: es wird nach dem Ansprechpartner mit der UserID: " & SUSERID.ToString & " gesucht.", 999)
            ASPexistiert = False
            BPAnsprechpartner.First()
            BPAnsprechpartner.Indices(ReIndexName).Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner.Fields.Item(BPLKZ).Value = SUSERID
            If BPAnsprechpartner.GotoKey Then
                ASPexistiert = True
                AdrNr = BPAnsprechpartner_AdrNr.Text
                AnsNrDaten = BPAnsprechpartner_AnsNr.Value
                ASPNrRE = BPAnsprechpartner_AspNr.Value

                Protokoll.WriteEntryProcedure("Dublettenprüfung Ansprechpartner - die UserID wurde gefunden (" & AdrNr.ToString & "/" & AnsNrDaten.ToString & "/" & ASPNrRE.ToString & ") hier wird nur noch angepasst.", 999)
            Else
                Protokoll.WriteEntryProcedure("Dublettenprüfung: Die User-ID wurde nicht gefunden - der Ansprechpartner wird neu angelegt.", 999)
            End If
        End If

        'AnsNr suchen
        If ASPexistiert = True Then
            'Nur wenn ein Ansprechpartner gefunden wurde dann auch hier die Anschrift suchen und anpassen
            BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
            ' An existing Ansprechpartner is positioned by its full AdrNr/AnsNr/AspNr key; if that
            ' fails, the call aborts with "-1".
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner_AdrNr.AsString = AdrNr
            BPAnsprechpartner_AnsNr.Value = AnsNrDaten
            BPAnsprechpartner_AspNr.Value = ASPNrRE
            If BPAnsprechpartner.GotoKey Then
                GoTo UpdateAnsprechpartner
            Else
                Meldung = "Rechnungsansprechpartner: Den Ansprechpartner: " & ASPNrRE.ToString & " zur Anschrift: " & AnsNrDaten.ToString & " zur Adressnummer: " & AdrNr & " sollte es eigentlich geben - wird aber nicht gefunden."
                Protokoll.WriteErrorEntry(Meldung)
                BPAdresse_Anlegen = "-1"
                Exit Function
            End If
        Else
            ' A new billing Ansprechpartner gets the next number under AdrNr/AnsNrDaten from
            ' BPGetNewAspNr and carries SUSERID in BPLKZ. Any exception while appending or posting
            ' aborts with "-1".
            ASPNrRE = BPGetNewAspNr(AdrNr, AnsNrDaten)

            Try
                BPAnsprechpartner_Append()
                BPAnsprechpartner_AdrNr.Text = AdrNr
                BPAnsprechpartner_AnsNr.Value = AnsNrDaten
                BPAnsprechpartner_AspNr.Value = ASPNrRE
                BPAnsprechpartner.Fields.Item(BPLKZ).Value = SUSERID 'hier sicherstellen, dass die UserID beim Neuen Ansprechpartner mit gesetzt wird.
                BPAnsprechpartner.Post()
                '28.02.2018 bei Fehlermeldung entsprechend behandeln, da die Useredaten in den Shop zurückgeschrieben werden müssen.
            Catch ex As Exception
                Meldung = "Achtung - ein Fehler ist aufgetreten beim Versuch einen neuen Dubletten-Ansprechpartner zuzuweisen." & ex.Message & vbNewLine
                Meldung = Meldung & "Wahrscheinlich gibt es bereits diese UserID bei einem Ansprechpartner" & vbNewLine
                Meldung = Meldung & "vergewissern Sie sich, dass es keinen weiteren Ansprechpartner im büro+ gibt, der die SUser_Id: " & SUSERID.ToString & " hat." & vbNewLine
                Protokoll.WriteErrorEntry(Meldung)
                BPAdresse_Anlegen = "-1" '-1 ist die Fehlermeldung
                Exit Function
            End Try

            Meldung = "Ein neuer Ansprechpartner: " & ASPNrRE.ToString & " der Rechnungssanschrift: " & AdrNr.ToUpper & " wurde angelegt."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            'Mal eben wieder suchen.
            BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
            ' The record is found again by its full key, so UpdateAnsprechpartner edits the posted
            ' row.
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner_AdrNr.AsString = AdrNr
            BPAnsprechpartner_AnsNr.Value = AnsNrDaten
            BPAnsprechpartner_AspNr.Value = ASPNrRE
            BPAnsprechpartner.GotoKey()
        End If


' The billing Ansprechpartner is filled from Feldzuweisungen_Ansprechpartner_RE. FELDNOUPDATE rows
' are skipped only when it existed before, and no LAND value is singled out here.
UpdateAnsprechpartner:
        'Ansprechpartner zur Anschrift anpassen.
        BPAnsprechpartner_Edit()
        'diese Reihenfolge der Anpassung ist wichtig, da sonst eventuell vorher die Sachbearbeiterdaten und Länder nicht richtig angepasst werden können.
        For Each adr_RowRE In FBDataset.Tables("Feldzuweisungen_Ansprechpartner_RE").Rows

            If ASPexistiert = True And adr_RowRE("FELDNOUPDATE").ToString.ToUpper = "TRUE" Then Continue For '26.02.2018 #8333 

            SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
            Select Case adr_RowRE("FELDTYP").ToString.ToUpper
                Case "BOOLEAN"
                    Try
                        bList = BooleanNotDBnull(LL19.LL.EvaluateExpression(SqlFormel, True), False)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die RE-Ansprechpartner für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird FALSE übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            bList = False
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Value = bList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(BOOLEAN): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case "INTEGER"
                    Try
                        iList = IntegerNotDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die RE-Ansprechpartner für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            iList = 0
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Value = iList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(INTEGER): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case "DOUBLE"
                    Try
                        ddList = DoubleNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die RE-Ansprechpartner für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            ddList = 0.0
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Value = ddList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DOUBLE): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case "DATE", "DATETIME"
                    Try
                        dList = DateNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), #1/1/1900#)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die RE-Ansprechpartner für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 01.01.1900 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            dList = CDate("01.01.1900")
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        ' As in the Anschrift loops, an empty result from the second evaluation
                        ' leaves the stored date unchanged.
                        If CStr(LL19.LL.EvaluateExpression(SqlFormel, True)) <> "" Then
                            BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Value = dList
                        End If
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DATE,DATETIME): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try

                Case Else
                    'Alle Anderen werden als String ausgewertet und verlangen kein extra code
                    sList = ""
                    Try
                        sList = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                    Try
                        BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Text = sList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
            End Select
        Next

        BPAnsprechpartner.Post()

        ' Delivery is skipped entirely. AnsNrLI is set to the billing Anschrift, so the later
        ' comparisons treat the two as one Anschrift and the separate delivery passes for flags
        ' and AspNr are left out.
        If NoSyncShippingAddress Then
            Meldung = "Lieferanschrift soll niemals in die Stammdaten übernommen werden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            'Komplett überspringen - das gehört alles nicht hier rein
            AnschriftExistiert = False
            AnsNrLI = AnsNrDaten
            GoTo LiAnschrifBeendet
        End If

        'Lieferanschrift
        Meldung = "Lieferanschrift wird geprüft"
        Protokoll.WriteEntryProcedure(Meldung, 999)

        'ShippingID setzen / ermitteln
        AnschriftExistiert = False
        ' ShippingID is the userID column of the joined shipping row. The join matches it to
        ' s_user.id, so it equals SUSERID when a shipping row exists and falls back to 0 when none
        ' was joined.
        ShippingID = mdlAllgemein.LongNotDBNull(MySQLDataset.Tables("suser").Rows(0).Item("susershippingaddress_userID"), 0)
        If ShippingID = 0 Then
            'Gibt es gar nicht - vielleicht fehlender table-join in der Anzeigenabfrage.
            AnschriftExistiert = False
            ' Without a shipping row, the billing Anschrift also serves as the delivery Anschrift,
            ' and no delivery Ansprechpartner is created or updated.
            AnsNrLI = AnsNrDaten
            Meldung = "Adresse im Shop hat keine separate Lieferanschrift"
            Protokoll.WriteEntryProcedure(Meldung, 999)
            GoTo LiAnschrifBeendet
        Else
            'Shippingadresse vorhanden.
            Meldung = "Separate Lieferanschrift gefunden (ID:" & ShippingID.ToString & ")"
            Protokoll.WriteEntryProcedure(Meldung, 999)

            'Wie bei Rechnungsanschriften prüfen Ob die ID vorhanden ist.
            'Hier nur noch prüfen, ob es den Ansprechpartner schon gibt!!!

            BPAnsprechpartner.Indices(LiIndexName).Select()
            ' The delivery Ansprechpartner is searched by ShippingID in LIIND under LiIndexName. A
            ' hit takes over its AdrNr, AnsNr and AspNr, which may belong to a different address
            ' than the billing data, and positions BPAnschriften on that Anschrift for the update.
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner.Fields.Item(LIIND).Value = ShippingID
            If BPAnsprechpartner.GotoKey Then
                'User gefunden
                AnschriftExistiert = True
                AdrNr = BPAnsprechpartner_AdrNr.Text
                AnsNrLI = BPAnsprechpartner_AnsNr.Value
                ASPNrLI = BPAnsprechpartner_AspNr.Value

                BPAnschriften.Indices("AdrNrAnsNr").Select()
                BPAnschriften.SetKey()
                BPAnschriften_AdrNr.AsString = AdrNr
                BPAnschriften_AnsNr.Value = AnsNrLI
                BPAnschriften.GotoKey()

                Meldung = "Lieferanprechpartner: Die Liefer-ID wurde beim Ansprechpartner gefunden - die Adresse wird nur verändert:" & AdrNr & " - " & AnsNrDaten.ToString & " - " & ASPNrRE.ToString
                Protokoll.WriteEntryProcedure(Meldung, 999)
            Else
                'Nicht gefunden neuen anlegen. 
                'Neue Anschrift anlegen
                AnsNrLI = BPGetNewAnsNr(AdrNr)

                ' When there is no delivery Ansprechpartner yet, a new Anschrift is created under
                ' the current AdrNr, posted with keys only and found again, as on the billing
                ' side. This happens whenever a shipping row exists, even if its data equals the
                ' billing data.
                BPAnschriften_Append()
                BPAnschriften_AdrNr.Text = AdrNr
                BPAnschriften_AnsNr.Value = AnsNrLI
                BPAnschriften.Post()

                Meldung = "Eine neue Lieferanschrift der Adresse: " & AdrNr.ToUpper & " wurde angelegt mit der Anschriftnummer: " & AnsNrLI.ToString
                Protokoll.WriteEntryProcedure(Meldung, 999)
                'Mal eben wieder suchen.
                BPAnschriften.Indices("AdrNrAnsNr").Select()
                BPAnschriften.SetKey()
                BPAnschriften_AdrNr.AsString = AdrNr
                BPAnschriften_AnsNr.Value = AnsNrLI
                BPAnschriften.GotoKey()
            End If
        End If

        'Update fuer die Lieferadressen
        'Anschrift veränden
        LandSuchBegriffLI = 0
        ' BPAnschriften is now on the delivery Anschrift. It is filled from
        ' Feldzuweisungen_Anschrift_LI, with the same LAND handling as the billing loop.
        BPAnschriften_Edit()

        For Each adr_RowRE In FBDataset.Tables("Feldzuweisungen_Anschrift_LI").Rows


            ' FELDNOUPDATE here depends on AnschriftExistiert, which is true only when the
            ' delivery Ansprechpartner was found by ShippingID.
            If AnschriftExistiert = True And adr_RowRE("FELDNOUPDATE").ToString.ToUpper = "TRUE" Then Continue For '26.02.2018 #8333 

            SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
            Select Case adr_RowRE("FELDTYP").ToString.ToUpper
                Case "BOOLEAN"
                    Try
                        bList = BooleanNotDBnull(LL19.LL.EvaluateExpression(SqlFormel, True), False)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Li-Anschriftfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird FALSE übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            bList = False
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Value = bList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(BOOLEAN): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                    Continue For
                Case "INTEGER"
                    Try
                        iList = IntegerNotDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Li-Anschriftfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            iList = 0
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Value = iList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(INTEGER): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                    If adr_RowRE("Feldname").ToString.ToUpper = "LAND" Then
                        LandSuchBegriffLI = iList
                        Continue For
                    End If
                Case "DOUBLE"
                    Try
                        ddList = DoubleNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Li-Anschriftfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            ddList = 0.0
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Value = ddList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DOUBLE): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case "DATE", "DATETIME"
                    Try
                        dList = DateNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), #1/1/1900#)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Li-Anschriftfeldzuweisung für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 01.01.1900 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            dList = CDate("01.01.1900")
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        If CStr(LL19.LL.EvaluateExpression(SqlFormel, True)) <> "" Then
                            BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Value = dList
                        End If
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DATE,DATETIME): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case Else
                    'Alle Anderen werden als String ausgewertet und verlangen kein extra code
                    sList = ""
                    Try
                        sList = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                    Try
                        BPAnschriften.Fields.Item(adr_RowRE("Feldname")).Text = sList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
            End Select

        Next

        BPAnschriften.Post()
        ' The mapped delivery LAND value is written again after the Post, as for the billing
        ' Anschrift.
        If LandSuchBegriffLI <> 0 Then
            BPAnschriften_Edit()
            BPAnschriften.Fields("Land").Value = LandSuchBegriffLI
            BPAnschriften.Post()
        End If

        'Lieferansprechpartner
        Meldung = "Ansprechpartner zur Lieferanschrift wird geprüft"
        Protokoll.WriteEntryProcedure(Meldung, 999)

        ' An existing delivery Ansprechpartner is positioned by AdrNr/AnsNrLI/ASPNrLI, or the call
        ' aborts with "-1". Otherwise a new one gets the next AspNr under AnsNrLI.
        If AnschriftExistiert = True Then
            BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner_AdrNr.AsString = AdrNr
            BPAnsprechpartner_AnsNr.Value = AnsNrLI
            BPAnsprechpartner_AspNr.Value = ASPNrLI
            If BPAnsprechpartner.GotoKey Then
                GoTo UpdateAnsprechpartnerLI
            Else
                Meldung = "Lieferansprechpartner: Den Ansprechpartner: " & ASPNrLI.ToString & " zur Anschrift: " & AnsNrLI.ToString & " zur Adressnummer: " & AdrNr & " sollte es eigentlich geben - wird aber nicht gefunden."
                Protokoll.WriteErrorEntry(Meldung)
                BPAdresse_Anlegen = "-1"
                Exit Function
            End If
        Else
            ASPNrLI = BPGetNewAspNr(AdrNr, AnsNrLI)

            BPAnsprechpartner_Append()
            BPAnsprechpartner_AdrNr.Text = AdrNr
            BPAnsprechpartner_AnsNr.Value = AnsNrLI
            BPAnsprechpartner_AspNr.Value = ASPNrLI
            ' Storing ShippingID in LIIND lets the next call for this user find this record
            ' through LiIndexName.
            BPAnsprechpartner.Fields.Item(LIIND).Value = ShippingID
            BPAnsprechpartner.Post()

            Meldung = "Ein neuer Ansprechpartner: " & ASPNrLI.ToString & " der Lieferanschrift: " & AdrNr.ToUpper & " wurde angelegt."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            'Mal eben wieder suchen.
            BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner_AdrNr.AsString = AdrNr
            BPAnsprechpartner_AnsNr.Value = AnsNrLI
            BPAnsprechpartner_AspNr.Value = ASPNrLI
            BPAnsprechpartner.GotoKey()
        End If

UpdateAnsprechpartnerLI:
        'Lieferansprechpartner anpassen.
        BPAnsprechpartner_Edit()
        ' Delivery Ansprechpartner fields come from Feldzuweisungen_Ansprechpartner_LI.
        ' FELDNOUPDATE rows are skipped when the delivery Ansprechpartner was found by ShippingID.
        For Each adr_RowRE In FBDataset.Tables("Feldzuweisungen_Ansprechpartner_LI").Rows

            If AnschriftExistiert = True And adr_RowRE("FELDNOUPDATE").ToString.ToUpper = "TRUE" Then Continue For

            SqlFormel = CStr(adr_RowRE("Feldzuweisung"))
            Select Case adr_RowRE("FELDTYP").ToString.ToUpper
                Case "BOOLEAN"
                    Try
                        bList = BooleanNotDBnull(LL19.LL.EvaluateExpression(SqlFormel, True), False)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die LI-Ansprechpartner für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird FALSE übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            bList = False
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Value = bList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(BOOLEAN): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case "INTEGER"
                    Try
                        iList = IntegerNotDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die LI-Ansprechpartner für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            iList = 0
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Value = iList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(INTEGER): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case "DOUBLE"
                    Try
                        ddList = DoubleNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), 0)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die LI-Ansprechpartner für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            ddList = 0.0
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Value = ddList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DOUBLE): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case "DATE", "DATETIME"
                    Try
                        dList = DateNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), #1/1/1900#)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die LI-Ansprechpartner für " & adr_RowRE("Feldname").ToString & " zu machen. " & vbNewLine & _
                                  "Das Zielfeld ist vom Typ: " & adr_RowRE("FELDTYP").ToString & vbNewLine & _
                                  "Die Zuweisung lautet: *" & SqlFormel & "*" & vbNewLine & _
                                  "Die Fehlermeldung lautet: " & ex.Message
                        If SqlFormel.ToUpper.Contains("NULLSAFE") Then
                            Meldung &= vbNewLine
                            Meldung &= "da mit 'NULLSAFE' gearbeitet wurde wird 01.01.1900 übergeben."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            dList = CDate("01.01.1900")
                        Else
                            Protokoll.WriteErrorEntry(Meldung)
                            Continue For
                        End If
                    End Try
                    Try
                        If CStr(LL19.LL.EvaluateExpression(SqlFormel, True)) <> "" Then
                            BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Value = dList
                        End If
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(DATE,DATETIME): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                Case Else
                    'Alle Anderen werden als String ausgewertet und verlangen kein extra code
                    sList = ""
                    Try
                        sList = StringNOTDBNull(LL19.LL.EvaluateExpression(SqlFormel, True), "")
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
                    Try
                        BPAnsprechpartner.Fields.Item(adr_RowRE("Feldname")).Text = sList
                    Catch ex As Exception
                        Meldung = "(" & adr_RowRE("Feldname").ToString & ")(STRING): " & vbNewLine & _
                            ex.Message & vbNewLine & _
                            "Kann die Formel: " & adr_RowRE("Feldzuweisung").ToString & " nicht auswerten!"
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try
            End Select
        Next

        BPAnsprechpartner.Post()

' The final stage is reached after the delivery Ansprechpartner, or directly when delivery is
' skipped or absent. The address records its default Anschriften, and the default flags on
' Anschriften and Ansprechpartner are brought in line with the keys gathered above.
LiAnschrifBeendet:

        If NoSyncShippingAddress Then
            Meldung = "nur die Standard-Rechnungsadresse wird gesetzt - die Lieferadresse soll niemals übertragen werden. (" & AdrNr & ":" & AnsNrDaten.ToString & ")"
        Else
            Meldung = "Standard Rechnungs- und Lieferanschrift wird gesetzt (" & AdrNr & ":" & AnsNrDaten.ToString & "/" & AnsNrLI.ToString & ")"
        End If
        Protokoll.WriteEntryProcedure(Meldung, 999)
        ' If the address cannot be found again, only an error is logged and AdrNr is still
        ' returned.
        BPAdressen.First()
        BPAdressen.Indices("Nr").Select()
        BPAdressen.SetKey()
        BPAdressen_AdrNr.AsString = AdrNr
        If BPAdressen.GotoKey Then
            BPAdressen_Edit()
            ' ReAnsNr receives the billing Anschrift number, and LiAnsNr receives the delivery one
            ' unless NoSyncShippingAddress is set. For example, AnsNrDaten 1 and AnsNrLI 2 give
            ' ReAnsNr 1 and LiAnsNr 2; without a shipping row both become 1.
            BPAdressen.Fields.Item("ReAnsNr").Value = AnsNrDaten
            If Not NoSyncShippingAddress Then
                BPAdressen.Fields.Item("LiAnsNr").Value = AnsNrLI
            End If
            BPAdressen.Post()
            If NoSyncShippingAddress Then
                Meldung = "Haken für Standard Rechnungsanschrift wird gesetzt - der für die Lieferanschrift bleibt unangetastet."
            Else
                Meldung = "Haken für Standard Rechnungs- und Lieferanschrift wird bei der Anschrift gesetzt."
            End If

            Protokoll.WriteEntryProcedure(Meldung, 999)
            ' Every Anschrift of the address is visited, since KeyFieldCount 1 matches on AdrNr
            ' alone. StdReKz is set on AnsNrDaten and cleared on the rest, and StdLiKz is handled
            ' the same way for AnsNrLI unless NoSyncShippingAddress is set. With Anschriften 1, 2
            ' and 3, AnsNrDaten 1 and AnsNrLI 3, only 1 keeps StdReKz and only 3 keeps StdLiKz.
            BPAnschriften.First()
            BPAnschriften.Indices("AdrNrAnsNr").Select()
            BPAnschriften.SetKey()
            BPAnschriften_AdrNr.AsString = AdrNr
            BPAnschriften.KeyFieldCount = 1
            If BPAnschriften.GotoKey Then
                Do While BPAnschriften_AdrNr.Text = AdrNr And Not BPAnschriften.Eof
                    BPAnschriften_Edit()
                    If mdlAllgemein.IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0) = AnsNrDaten Then
                        BPAnschriften.Fields.Item("StdReKz").Value = True
                    Else
                        BPAnschriften.Fields.Item("StdReKz").Value = False
                    End If
                    If Not NoSyncShippingAddress Then
                        If mdlAllgemein.IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0) = AnsNrLI Then
                            BPAnschriften.Fields.Item("StdLiKz").Value = True
                        Else
                            BPAnschriften.Fields.Item("StdLiKz").Value = False
                        End If
                    End If
                    BPAnschriften.Post()
                    BPAnschriften.Next()
                Loop
            Else
                'es wurde keine Anschrift gefunden!
                Meldung = "Rechnungsanschrift setzen: Da stimmt was nicht - es wurde die Adresse: " & AdrNr & " gesucht aber nicht gefunden..."
                Protokoll.WriteErrorEntry(Meldung)
                ' If the address has no Anschrift at all, the Ansprechpartner flags and AspNr
                ' links are not set, and AdrNr is returned.
                GoTo BeendeFunktion
            End If

            ' When delivery data is not synchronised, some Anschrift must still carry StdLiKz. If
            ' none does, Anschrift AnsNrLI gets the flag and becomes LiAnsNr. In this mode AnsNrLI
            ' equals AnsNrDaten, so the billing Anschrift receives the flag.
            If NoSyncShippingAddress Then
                Meldung = "Prüfung läuft, ob wenigstens eine Anschrift den Haken hat: Standard-Lieferanschrift."
                Protokoll.WriteEntry(Meldung, 10)

                Dim LieferanschriftExist As Boolean = False
                BPAnschriften.First()
                BPAnschriften.Indices("AdrNrAnsNr").Select()
                BPAnschriften.SetKey()
                BPAnschriften_AdrNr.AsString = AdrNr
                BPAnschriften.KeyFieldCount = 1
                BPAnschriften.GotoKey()
                Do While BPAnschriften_AdrNr.Text = AdrNr And Not BPAnschriften.Eof
                    If mdlAllgemein.BooleanNotDBnull(BPAnschriften.Fields("StdLiKz").Value, False) Then
                        LieferanschriftExist = True
                        Meldung = "Die Anschrift: " & mdlAllgemein.IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0).ToString & " hat den Haken: Standard-Lieferanschrift."
                        Protokoll.WriteEntry(Meldung, 999)
                        Exit Do
                    End If
                    BPAnschriften.Next()
                Loop
                If Not LieferanschriftExist Then
                    Meldung = "Keine Anschrift hat den Haken gesetzt: Standard-Lieferanschrift - die aktuelle Rechnungsanschrift wird mit diesem Haken versehen."
                    Protokoll.WriteEntry(Meldung, 10)
                    BPAnschriften.First()
                    BPAnschriften.Indices("AdrNrAnsNr").Select()
                    BPAnschriften.SetKey()
                    BPAnschriften_AdrNr.AsString = AdrNr
                    BPAnschriften_AnsNr.AsInteger = AnsNrLI
                    BPAnschriften.GotoKey()
                    BPAnschriften_Edit()
                    BPAnschriften.Fields("StdLiKz").Value = True
                    BPAnschriften.Post()
                    Meldung = "Bei der Adresse: " & AdrNr & " bei der Anschrift: " & AnsNrLI.ToString & " wurde der Haken gesetzt."
                    Protokoll.WriteEntry(Meldung, 10)
                    BPAdressen.Indices("Nr").Select()
                    BPAdressen.SetKey()
                    BPAdressen_AdrNr.AsString = AdrNr
                    BPAdressen.GotoKey()
                    BPAdressen_Edit()
                    BPAdressen.Fields("LiAnsNr").Value = AnsNrLI
                    BPAdressen.Post()
                    Meldung = "Bei der Adresse: " & AdrNr & " wurde gesetzt, dass die Anschrift: " & AnsNrLI.ToString & " die Standard-Lieferanschrift ist."
                    Protokoll.WriteEntry(Meldung, 10)
                End If
            End If

            Meldung = "Standard Rechnungsansprechpartner wird gesetzt (BPADRNR:" & AdrNr & "/" & AnsNrDaten.ToString & "/" & ASPNrRE.ToString & ")"
            Protokoll.WriteEntryProcedure(Meldung, 999)
            ' Among the Ansprechpartner of the billing Anschrift, only ASPNrRE keeps StdKz;
            ' KeyFieldCount 2 matches on AdrNr and AnsNr. The loop ends when AdrNr or AnsNr
            ' changes or at Eof.
            BPAnsprechpartner.First()
            BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner_AdrNr.AsString = AdrNr
            BPAnsprechpartner_AnsNr.Value = AnsNrDaten
            BPAnsprechpartner.KeyFieldCount = 2
            If BPAnsprechpartner.GotoKey Then
                Do While BPAnsprechpartner_AdrNr.Text = AdrNr And CInt(BPAnsprechpartner_AnsNr.Value) = AnsNrDaten And Not BPAnsprechpartner.Eof
                    BPAnsprechpartner_Edit()
                    If mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner_AspNr.Value, 0) = ASPNrRE Then
                        BPAnsprechpartner.Fields.Item("StdKz").Value = True
                    Else
                        BPAnsprechpartner.Fields.Item("StdKz").Value = False
                    End If
                    BPAnsprechpartner.Post()
                    BPAnsprechpartner.Next()
                Loop
            Else
                'Da stimmt nun auch was nicht - es wurde kein Ansprechpartner gefunden.
                Meldung = "Rechnungsansprechpartner setzen: Da stimmt was nicht - es wurde die Adresse: " & AdrNr & " mit der Anschrift: " & AnsNrDaten.ToString & " gesucht aber nicht gefunden..."
                Protokoll.WriteErrorEntry(Meldung)
                GoTo BeendeFunktion
            End If

            ' The delivery Anschrift gets the same pass only when it differs from the billing one.
            ' With equal numbers, a second pass would move StdKz from ASPNrRE to ASPNrLI, which is
            ' 0 when no delivery Ansprechpartner was handled.
            If AnsNrLI <> AnsNrDaten Then
                'nur wenn LI anders als RE sein sollte
                Meldung = "Standard Lieferansprechpartner wird gesetzt(BPADRNR:" & AdrNr & "/" & AnsNrLI.ToString & "/" & ASPNrLI.ToString & ")"""
                Protokoll.WriteEntryProcedure(Meldung, 999)
                BPAnsprechpartner.First()
                BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
                BPAnsprechpartner.SetKey()
                BPAnsprechpartner_AdrNr.AsString = AdrNr
                BPAnsprechpartner_AnsNr.Value = AnsNrLI
                BPAnsprechpartner.KeyFieldCount = 2
                If BPAnsprechpartner.GotoKey Then
                    Do While BPAnsprechpartner_AdrNr.Text = AdrNr And CInt(BPAnsprechpartner_AnsNr.Value) = AnsNrLI And Not BPAnsprechpartner.Eof
                        BPAnsprechpartner_Edit()
                        If mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner_AspNr.Value, 0) = ASPNrLI Then
                            BPAnsprechpartner.Fields.Item("StdKz").Value = True
                        Else
                            BPAnsprechpartner.Fields.Item("StdKz").Value = False
                        End If
                        BPAnsprechpartner.Post()
                        BPAnsprechpartner.Next()
                    Loop
                Else
                    'Da stimmt nun auch was nicht - es wurde kein Ansprechpartner gefunden.
                    Meldung = "Lieferansprechpartner setzen: Da stimmt was nicht - es wurde die Adresse: " & AdrNr & " mit der Anschrift: " & AnsNrLI.ToString & " gesucht aber nicht gefunden..."
                    Protokoll.WriteErrorEntry(Meldung)
                    GoTo BeendeFunktion
                End If
            End If

            'Standard Lieferanschrift so setzen, wie die Lieferadresse festgelegt wurde.

            Try
                ' The billing Anschrift's AspNr field is pointed at the billing Ansprechpartner.
                ' An error here is only logged and does not change the result.
                BPAnschriften.First()
                BPAnschriften.Indices("AdrNrAnsNr").Select()
                BPAnschriften.SetKey()
                BPAnschriften_AdrNr.AsString = AdrNr
                BPAnschriften_AnsNr.AsInteger = AnsNrDaten
                If BPAnschriften.GotoKey = True Then
                    BPAnschriften.Edit()
                    BPAnschriften.Fields("AspNr").Value = ASPNrRE
                    BPAnschriften.Post()
                End If
            Catch ex As Exception
                Meldung = "Fehler beim Versuch bei der Adresse: " & AdrNr & " bei der Anschrift: " & AnsNrDaten.ToString & " den Standardrechnungsansprechpartner zu setzen: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
            End Try

            ' The delivery Anschrift's AspNr is set the same way, but only when it is a separate
            ' Anschrift and delivery data is synchronised.
            If AnsNrLI <> AnsNrDaten AndAlso Not NoSyncShippingAddress Then
                'nur wenn LI anders als RE sein sollte
                'nur wenn Lieferanschriften übertragen werden, soll der Standard-Lieferansprechpartner gesetzt werden
                Try
                    BPAnschriften.First()
                    BPAnschriften.Indices("AdrNrAnsNr").Select()
                    BPAnschriften.SetKey()
                    BPAnschriften_AdrNr.AsString = AdrNr
                    BPAnschriften_AnsNr.AsInteger = AnsNrLI
                    If BPAnschriften.GotoKey = True Then
                        BPAnschriften.Edit()
                        BPAnschriften.Fields("AspNr").Value = ASPNrLI
                        BPAnschriften.Post()
                    End If
                Catch ex As Exception
                    Meldung = "Fehler beim Versuch bei der Adresse: " & AdrNr & " bei der Anschrift: " & AnsNrLI.ToString & " den Standardlieferansprechpartner zu setzen: " & ex.Message
                    Protokoll.WriteErrorEntry(Meldung)
                End Try
            End If
        Else
            Meldung = "Da stimmt was nicht - es wurde die Adresse: " & AdrNr & " gesucht aber nicht gefunden..."
            Protokoll.WriteErrorEntry(Meldung)
        End If

BeendeFunktion:
        ' Normal completion and the jumps after a missing Anschrift or Ansprechpartner all end
        ' here and return AdrNr, so those logged problems do not appear in the result.
        BPAdresse_Anlegen = AdrNr

    End Function

End Module
