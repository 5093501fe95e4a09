' Creates an ERP document (Vorgang) for one shop order and returns its document number, or a
' marker string when it cannot. It first builds one MySQL SELECT over the order, its addresses,
' countries, customer and, where present, payment plugin tables. The single result row is loaded
' into the LL variables so the configured formulas can read it. The archive and the live document
' table are then searched for the order's "SCSW:" key, so an order already present is not created
' again. Next it finds the ERP contact by shop user id, optionally compares e-mail addresses,
' evaluates the formula for the document type and creates a SEPA mandate for direct-debit
' payments. Last it appends the document and fills the other mapped fields by formula; handled
' failures return "-1", an e-mail mismatch returns "-2" and an archived order returns "ARCHIV:"
' plus its number.
Imports BpNT
Imports Microsoft.VisualBasic.FileIO
Imports PureComponents.EntrySet
Imports System.Security.Cryptography
Imports combit.ListLabel19
Imports System.Web

Partial Module mdlSCSWFlex
    ''' <summary>
    ''' SWORDERNUMBER only changes the log line; the order itself is always selected by the numeric
    ''' SWOrderID.
    ''' </summary>
    Public Function BPVorgang_Anlegen(ByVal SWOrderID As String, Optional SWORDERNUMBER As String = "") As String

        ' Becomes the return value on success or on an existing document; stays empty until a
        ' document is found or created.
        Dim BPBelegNr As String = ""
        Dim BPUserAdrNr As String = ""
        Dim SWuserId As String = ""
        Dim Datensatz As DataRow = Nothing
        Dim Vorgangart As Integer = 0

        ' Country codes for the billing (rb) and delivery (lb) address, captured from the RELAND
        ' and LILAND formulas and written again after the first post.
        Dim rb% = 0
        Dim lb% = 0

        ' First and last names of the billing and delivery contacts, collected while the fields
        ' are assigned and joined into ReAspAnsp and LiAspAnsp afterwards.
        Dim REASPVNA As String = ""
        Dim REASPNNA As String = ""
        Dim LIASPVNA As String = ""
        Dim LIASPNNA As String = ""

        Dim BPFeldzuweisungErowsVorgang As DataRow() = Nothing
        Dim BPFeldzuweisungErowVorgang As DataRow = Nothing

        ' Name of the contact field that stores the shop user id; together with the index selected
        ' below it is the key used to find the ERP contact.
        Dim BPObjectname$ = FBGetProgrammParameter("BPAnspSelFeld_RE", FBProgramParameterType.STRING).ToString

        Dim BPAnspSelden$ = ""
        BPAnspSelden = BPGetIndexSelName(BPTabellenname_Auswahl.ANSPRECHPARTNER, "SWID_RECHNUNGSANSCHRIFT")

        ' Comma-separated list of shop payment ids that count as direct debit, e.g. "2,5" gives
        ' the list {2, 5}; an empty parameter falls back to {2}. A non-numeric entry makes CInt
        ' throw.
        Dim SWZahlartLastschriftMandat_String$ = FBGetProgrammParameter("ZahlartLastschriftMandat", FBProgramParameterType.STRING).ToString
        If SWZahlartLastschriftMandat_String.Trim = "" Then
            SWZahlartLastschriftMandat_String = "2"
        End If
        Dim ZahlartLaSchArr As String() = SWZahlartLastschriftMandat_String.Split(","c)
        Dim ZahlartLaSchList = New List(Of Integer)
        For Each Zahl As String In ZahlartLaSchArr
            ZahlartLaSchList.Add(CInt(Zahl))
        Next

        Dim STK As String = ""
        ' When enabled, the shop e-mail of the customer is compared with the e-mail of the found
        ' ERP contact before any document is created.
        Dim CheckMailAdresses As Boolean = CBool(FBGetProgrammParameter("VorgangCheckUserMailAdress", FBProgramParameterType.BOOLEAN))
        Dim MailadrFeldname = ""
        Dim MailadrUser = ""
        Dim MailadrBPAnsp = ""

        Dim BPWSHOPIDMandant = "" 'ist immer gleich - und kann daher gecached werden....
        If CheckMailAdresses Then

            ' Looks up which contact field is filled from suser.suser_email; without that mapping
            ' the comparison has no target field, so it is switched off for this call.
            MailadrFeldname = FBGetOneStringValue("Select Feldname from Feldzuweisungen where trim(lower(Feldzuweisungen.Feldzuweisung))='suser.suser_email' and trim(lower(Zieltabelle))='ansprechpartner';")
            If MailadrFeldname.Trim = "" Then
                Meldung = "Es kann keine Feldzuweisung für die Mailadresse aus dem Shop erkannt werden - normalerweise müsste das das Zielfeld: EMAIL1 aus der Tabelle Ansprechpartner sein." & vbCrLf
                Meldung &= "Prüfen Sie die Feldzuweisung bei Adresse --> Shopware to büro+ - im Feld EMAIL1 (Ansprechpartner)" & vbCrLf
                Meldung &= "eine erweiterte Prüfung kann nicht stattfinden."
                Protokoll.WriteErrorEntry(Meldung)
                CheckMailAdresses = False
            End If
        End If

        If SWORDERNUMBER <> "" Then
            Meldung = "--------------   Vorgang: " & SWORDERNUMBER & " (OrderID:" & New String(SWOrderID.ToCharArray) & ") wird angelegt  --------------"
        Else
            Meldung = "--------------   Vorgang anlegen (OrderID:" & New String(SWOrderID.ToCharArray) & ") --------------"
        End If
        Protokoll.WriteEntry(Meldung)

        ' Each column gets an alias prefixed by its table, e.g. `s_order`.`ordernumber` becomes
        ' sorder_ordernumber; the rest of this function and the formulas read the row through
        ' these aliases.
        Dim qSQLSHoporder = "Select " & vbCrLf
        For Each Spaltenname As String In S_order_FeldnamenListe
            ' ordertime is returned as text in day.month.year hour:minute:second form, which is
            ' the string later turned into the mandate date.
            If Spaltenname.ToLower = "ordertime" Then
                qSQLSHoporder &= " date_format(`s_order`.`ordertime`,'%d.%m.%Y %H:%i:%S') as sorder_ordertime," & vbCrLf
                Continue For
            End If
            qSQLSHoporder &= " `s_order`.`" & Spaltenname & "` as sorder_" & Spaltenname & "," & vbCrLf
        Next
        ' Columns this function reads itself (ordertime, ordernumber, paymentID) are added even
        ' when the configured column list leaves them out.
        If Not S_order_FeldnamenListe.Contains("ordertime") Then
            qSQLSHoporder &= " date_format(`s_order`.`ordertime`,'%d.%m.%Y %H:%i:%S') as sorder_ordertime," & vbCrLf
        End If
        If Not S_order_FeldnamenListe.Contains("ordernumber") Then
            qSQLSHoporder &= " `s_order`.`ordernumber` as sorder_ordernumber," & vbCrLf
        End If
        If Not S_order_FeldnamenListe.Contains("paymentID") Then
            qSQLSHoporder &= " `s_order`.`paymentID` as sorder_paymentid," & vbCrLf
        End If

        For Each Spaltenname As String In S_order_attributes_FeldnamenListe
            qSQLSHoporder &= " `s_order_attributes`.`" & Spaltenname & "` as sorderattributes_" & Spaltenname & "," & vbCrLf
        Next

        For Each Spaltenname As String In S_order_billingaddress_FeldnamenListe
            qSQLSHoporder &= " `s_order_billingaddress`.`" & Spaltenname & "` as sorderbillingaddress_" & Spaltenname & "," & vbCrLf
        Next

        For Each Spaltenname As String In s_order_billingaddress_attributes_feldnamenliste
            qSQLSHoporder &= " `s_order_billingaddress_attributes`.`" & Spaltenname & "` as sorderbillingaddressattributes_" & Spaltenname & "," & vbCrLf
        Next

        For Each Spaltenname As String In s_order_shippingaddress_feldnamenliste
            qSQLSHoporder &= " `s_order_shippingaddress`.`" & Spaltenname & "` as sordershippingaddress_" & Spaltenname & "," & vbCrLf
        Next

        For Each Spaltenname As String In s_order_shippingaddress_attributes_feldnamenliste
            qSQLSHoporder &= " `s_order_shippingaddress_attributes`.`" & Spaltenname & "` as sordershippingaddressattributes_" & Spaltenname & "," & vbCrLf
        Next

        ' The countries table is joined twice under two aliases, so billing country columns end in
        ' _RE and delivery country columns end in _LI.
        For Each Spaltenname As String In s_core_countries_Feldnamenliste
            qSQLSHoporder &= " `scorecountries_bill`.`" & Spaltenname & "`scorecountries_" & Spaltenname & "_RE," & vbCrLf
        Next

        For Each Spaltenname As String In s_core_countries_Feldnamenliste
            qSQLSHoporder &= " `scorecountries_ship`.`" & Spaltenname & "`scorecountries_" & Spaltenname & "_LI," & vbCrLf
        Next

        For Each Spaltenname As String In S_user_FeldnamenListe
            qSQLSHoporder &= " `s_user`.`" & Spaltenname & "`suser_" & Spaltenname & "," & vbCrLf
        Next
        ' suser_email is needed for the e-mail comparison and the SEPA mandate, and the billing
        ' street, zip code, city and country are needed for the mandate, so they are forced into
        ' the query.
        If Not S_user_FeldnamenListe.Contains("email") Then
            qSQLSHoporder &= " `s_user`.`email` as suser_email," & vbCrLf
        End If

        If Not S_order_billingaddress_FeldnamenListe.Contains("street") Then
            qSQLSHoporder &= " `s_order_billingaddress`.`street` as sorderbillingaddress_street," & vbCrLf
        End If

        If Not S_order_billingaddress_FeldnamenListe.Contains("zipcode") Then
            qSQLSHoporder &= " `s_order_billingaddress`.`zipcode` as sorderbillingaddress_zipcode," & vbCrLf
        End If
        If Not S_order_billingaddress_FeldnamenListe.Contains("city") Then
            qSQLSHoporder &= " `s_order_billingaddress`.`city` as sorderbillingaddress_city," & vbCrLf
        End If

        If Not S_order_billingaddress_FeldnamenListe.Contains("countryID") Then
            qSQLSHoporder &= " `s_order_billingaddress`.`countryID` as sorderbillingaddress_countryID," & vbCrLf
        End If

        ' Payment data columns and the join below exist only for shop versions above 4130; e.g.
        ' 5200 includes them, 4130 itself does not.
        If SWVersionInteger > 4130 Then
            For Each Spaltenname As String In s_core_payment_data_Feldnamenliste
                qSQLSHoporder &= " `s_core_payment_data`.`" & Spaltenname & "` as scorepaymentdata_" & Spaltenname & "," & vbCrLf
            Next
        End If

        ' Each optional payment plugin table is added only when its flag says it exists, with the
        ' column list and the join below under the same flag.
        If s_payment_paypal_plus_payment_instruction_exists Then
            For Each Spaltenname As String In s_payment_paypal_plus_payment_instruction_Feldnamenliste
                qSQLSHoporder &= " `s_payment_paypal_plus_payment_instruction`.`" & Spaltenname & "` as spaymentpaypalpluspaymentinstruction_" & Spaltenname & "," & vbCrLf
            Next
        End If

        If s_plugin_paypal_installments_financing_exists Then
            For Each Spaltenname As String In s_plugin_paypal_installments_financing_Feldnamenliste
                qSQLSHoporder &= " `s_plugin_paypal_installments_financing`.`" & Spaltenname & "` as spluginpaypalinstallmentsfinancing_" & Spaltenname & "," & vbCrLf
            Next
        End If

        If swag_payment_paypal_unified_payment_instruction_exists Then
            For Each Spaltenname As String In swag_payment_paypal_unified_payment_instruction_Feldnamenliste
                qSQLSHoporder &= " `swag_payment_paypal_unified_payment_instruction`.`" & Spaltenname & "` as swagpaymentpaypalunifiedpaymentinstruction_" & Spaltenname & "," & vbCrLf
            Next
        End If

        If swag_payment_paypal_unified_financing_information_exists Then
            For Each Spaltenname As String In swag_payment_paypal_unified_financing_information_Feldnamenliste
                qSQLSHoporder &= " `swag_payment_paypal_unified_financing_information`.`" & Spaltenname & "` as swagpaymentpaypalunifiedfinancinginformation_" & Spaltenname & "," & vbCrLf
            Next
        End If


        ' Every column line ends with "," plus CR LF; cutting the last three characters removes
        ' the trailing comma of the final column, e.g. "... as sorder_id," & vbCrLf becomes "...
        ' as sorder_id".
        qSQLSHoporder = Left(qSQLSHoporder, qSQLSHoporder.Length - 3)
        qSQLSHoporder &= vbCrLf
        qSQLSHoporder &= " FROM " & vbCrLf
        qSQLSHoporder &= " `s_order`" & vbCrLf
        qSQLSHoporder &= " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
        qSQLSHoporder &= " LEFT OUTER JOIN `s_order_attributes` ON (`s_order`.`id` = `s_order_attributes`.`orderID`)" & vbCrLf
        qSQLSHoporder &= " LEFT OUTER JOIN `s_order_billingaddress_attributes` ON (`s_order_billingaddress`.`id` = `s_order_billingaddress_attributes`.`billingID`)" & vbCrLf
        qSQLSHoporder &= " LEFT OUTER JOIN `s_order_shippingaddress` ON (`s_order`.`id` = `s_order_shippingaddress`.`orderID`)" & vbCrLf
        qSQLSHoporder &= " LEFT OUTER JOIN `s_order_shippingaddress_attributes` ON (`s_order_shippingaddress_attributes`.`shippingID` = `s_order_shippingaddress`.`id`)" & vbCrLf
        qSQLSHoporder &= " LEFT OUTER JOIN `s_core_countries` `scorecountries_bill` ON (`s_order_billingaddress`.`countryID` = `scorecountries_bill`.`id`)" & vbCrLf
        qSQLSHoporder &= " LEFT OUTER JOIN `s_core_countries` `scorecountries_ship` ON (`s_order_shippingaddress`.`countryID` = `scorecountries_ship`.`id`)" & vbCrLf
        qSQLSHoporder &= " LEFT OUTER JOIN `s_user` ON (`s_order`.`userID` = `s_user`.`id`)" & vbCrLf
        If SWVersionInteger > 4130 Then
            qSQLSHoporder &= " LEFT OUTER JOIN `s_core_payment_data` ON (`s_order`.`userID` = `s_core_payment_data`.`user_id`)" & vbCrLf
        Else
            Protokoll.WriteEntryProcedure("Shopwareversion <= 4130 erkannt. (" & SWVersionInteger.ToString & ") daher keine s_core_payment_data vorhanden.", 10)
        End If
        If s_payment_paypal_plus_payment_instruction_exists Then
            qSQLSHoporder &= " LEFT OUTER JOIN `s_payment_paypal_plus_payment_instruction` ON (`s_order`.`ordernumber` = `s_payment_paypal_plus_payment_instruction`.`ordernumber`)" & vbCrLf
        End If
        If s_plugin_paypal_installments_financing_exists Then
            qSQLSHoporder &= " LEFT OUTER JOIN `s_plugin_paypal_installments_financing` ON (`s_order`.`ordernumber` = `s_plugin_paypal_installments_financing`.`orderNumber`)" & vbCrLf
        End If
        If swag_payment_paypal_unified_payment_instruction_exists Then
            qSQLSHoporder &= " LEFT OUTER JOIN `swag_payment_paypal_unified_payment_instruction` ON (`s_order`.`ordernumber` = `swag_payment_paypal_unified_payment_instruction`.`order_number`)" & vbCrLf
        End If
        If swag_payment_paypal_unified_financing_information_exists Then
            qSQLSHoporder &= " LEFT OUTER JOIN `swag_payment_paypal_unified_financing_information` ON (`s_order`.`temporaryID` = `swag_payment_paypal_unified_financing_information`.`payment_id`)" & vbCrLf
        End If
        Dim SWOrderIDZahl As Long = 0
        ' The id is parsed before it goes into the WHERE clause, so only a number reaches the SQL
        ' text; a non-numeric id returns "-1".
        If Not Long.TryParse(SWOrderID, SWOrderIDZahl) Then
            Return "-1"
        End If
        qSQLSHoporder &= " Where ("
        qSQLSHoporder &= " s_order.id=" & SWOrderIDZahl.ToString & ");"
        Protokoll.WriteEntryProcedure(qSQLSHoporder, 10)
        If Not MySQLFillDataset("sorder", 610, "", qSQLSHoporder) Then
            Return "-1"
        End If
        ' The first row of the result becomes the order record; loading it into the LL variables
        ' lets every later formula refer to the order columns by their aliases.
        Datensatz = MySQLDataset.Tables("sorder").Rows(0)
        LL.Variables.Clear()
        LL.Variables.AddFromDataRow(Datensatz)
        LL_Define_Fields("ALLEFELDER")

        Meldung = "Vorgang zur Rechnung wird geprüft"
        Protokoll.WriteEntryProcedure(Meldung)

        ' The archive is checked before the live table; an archived order returns "ARCHIV:" plus
        ' its document number, e.g. "ARCHIV:12345", so callers can tell the two cases apart.
        BPVorgangarchiv.Indices("WShopId").Select()
        BPVorgangarchiv.SetKey()
        BPVorgangarchiv.KeyFieldCount = 1
        ' The shop key is "SCSW:" plus the order id, e.g. 4711 gives "SCSW:4711"; the WSHOPID
        ' assignment further down writes the same prefix, which is what makes this duplicate check
        ' match.
        BPVorgangarchiv.Fields("WshopID").AsString = "SCSW:" + SWOrderID
        If BPVorgangarchiv.GotoKey Then
            BPBelegNr = StringNOTDBNull(BPVorgangarchiv_Belegnr.Text)
            Meldung = "Vorgangarchiv: Shopware Bestellung '" & SWOrderID & "' im Vorgangarchiv bei BelegNr: " & BPBelegNr & " gefunden - Vorgang wird nicht neu angelegt."
            Protokoll.WriteEntryProcedure(Meldung)
            Return "ARCHIV:" & BPBelegNr
        End If

        BPVorgang.Indices("WShopId").Select()
        BPVorgang.SetKey()
        BPVorgang.KeyFieldCount = 1
        BPVorgang.Fields("WshopID").AsString = "SCSW:" + SWOrderID
        ' An order that already has a live document returns that document number instead of
        ' creating a second one.
        If BPVorgang.GotoKey Then
            BPBelegNr = StringNOTDBNull(BPVorgang_BelegNr.Text)
            Meldung = "Vorgang: Shopware Bestellung '" & SWOrderID & "' bei BelegNr: " & BPBelegNr & " gefunden - Vorgang wird nicht neu angelegt."
            Protokoll.WriteEntryProcedure(Meldung)
            Return BPBelegNr
        End If

        Try
            ' Reading the user id fails if the column is absent from the result row; that case
            ' returns "-1".
            SWuserId = Datensatz("sorder_userid").ToString
        Catch ex As Exception
            Meldung = "Die UserID kann nicht aus der Bestellung geladen werden: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
            Return "-1"
        End Try

        Dim SWuserIdZahl As Long = 0
        ' The parse result is ignored: a non-numeric user id leaves SWuserIdZahl at 0, which the
        ' s_user lookup below then searches for.
        Long.TryParse(SWuserId, SWuserIdZahl)

        'Prüfen ob schon ein Ansprechpartner vorhanden ist - 
        'Zeile auskommentieren - wenn das nicht geprüft werden soll - eine Doppel Rechnung ist leichter zu löschen als ein nicht existierender Vorgang.

        BPAnsprechpartner.Indices(BPAnspSelden).Select()
        ' The contact lookup uses the index named by BPAnspSelden and the field named by the
        ' BPAnsprechpartner_RE parameter, both resolved at the top of the function.
        BPAnsprechpartner.SetKey()
        BPAnsprechpartner.Fields(BPObjectname).AsString = SWuserId

        ' Without a matching contact no document can be created; the shop is queried only to
        ' choose the message: a missing s_user row means the order can only be booked out,
        ' otherwise the customer import has to be rerun.
        If Not BPAnsprechpartner.GotoKey Then
            qSQLSHoporder = "select id from s_user where s_user.id=" & SWuserIdZahl.ToString & ";"
            If MySQLGetIDVALUE(qSQLSHoporder) = 0 Then
                Meldung = "Bei der Shopware Bestellung: " & SWOrderID & " (" & StringNOTDBNull(Datensatz("sorder_ordernumber")) & ") ist die UserID: " & SWuserId & " hinterlegt - diese UserID ist aber in der s_user Datenbanktabelle im Shop nicht mehr vorhanden. Diese Bestellung kann nicht mehr eingelesen werden und muss über Wartung --> Order Korrektur ausgebucht werden."
                Protokoll.WriteErrorEntry(Meldung)
            Else
                Try
                    ' Reading sorder_ordertime can throw; the catch writes a message without the
                    ' date instead.
                    Meldung = "Kann zu der Shopware Bestellung: " & SWOrderID & " (" & StringNOTDBNull(Datensatz("sorder_ordernumber")) & ") im büro+ keinen Ansprechpartner finden, der die passende SWUserID: " & SWuserId & " hat - bitte setzen Sie unter Wartung --> Zeiten das Datum 'Bestellungen / Kundenlastlogin' um mind. 1 Stunde vor dieses Datum:" & StringNOTDBNull(Datensatz("sorder_ordertime"))
                Catch ex As Exception
                    Meldung = "Kann zu der Shopware Bestellung: " & SWOrderID & " (" & StringNOTDBNull(Datensatz("sorder_ordernumber")) & ") im büro+ keinen Ansprechpartner finden, der die passende SWUserID: " & SWuserId & " hat - bitte kontaktieren Sie Allerex (Datum von Adresse Download möglicherweise zurücksetzen)"
                End Try
                Protokoll.WriteEntryProcedure(Meldung)
            End If
            Return "-1"
        End If

        ' The contact's address number is the customer of the new document and the first part of
        ' the SEPA mandate reference.
        BPUserAdrNr = StringNOTDBNull(BPAnsprechpartner_AdrNr.Text)
        Protokoll.WriteEntry("Zur Bestellung: " & StringNOTDBNull(Datensatz("sorder_ordernumber")) & " wurde die büro+ Adressnummer: " & BPUserAdrNr & " gefunden.")

        ' Only a non-empty ERP e-mail that differs from the shop e-mail (compared trimmed and
        ' lower-case) stops the import with "-2"; errors while reading either address are ignored
        ' and the import continues.
        If MailadrFeldname <> "" And CheckMailAdresses Then
            Try
                MailadrBPAnsp = StringNOTDBNull(BPAnsprechpartner.Fields(MailadrFeldname).Text).Trim.ToLower
                If MailadrBPAnsp <> "" Then
                    MailadrUser = StringNOTDBNull(MySQLDataset.Tables("sorder").Rows(0)("suser_email")).ToLower.Trim
                    If MailadrUser <> MailadrBPAnsp Then
                        Meldung = vbCrLf & "*******  Der User: " & SWuserId.ToString & " hat im Shop die Mailadresse: " & MailadrUser & vbCrLf
                        Meldung &= "Im büro+ wurde die UserID bei der Adresse: " & BPUserAdrNr & " gefunden." & vbCrLf
                        Meldung &= "Im büro+ hat dieser Ansprechpartner aber die Mailadresse: " & MailadrBPAnsp & vbCrLf
                        Meldung &= "Die Bestellung(en) zu dieser User Adresse werden NICHT eingelesen. Um das Problem zu lösen löschen Sie beim Ansprechpartner in der Adresse im büro+ die Mailadresse" & vbCrLf
                        Meldung &= "oder setzen Sie die Mailadresse im büro+ auf: " & MailadrUser & vbCrLf
                        Meldung &= "vergewissen Sie sich, dass die Adressen aus dem Shop und die bereits vorhandene Adresse im büro+ überhaupt zusammenpassen - ansonsten besteht ein anderes Problem!"
                        Protokoll.WriteErrorEntry(Meldung)
                        Return "-2"
                    End If
                End If
            Catch ex As Exception
            End Try
        End If

        ' Exactly one assignment row for field ART of table VORGANG must exist; zero or several
        ' rows give "-1", because the document type cannot be chosen.
        BPFeldzuweisungErowsVorgang = FBDataset.Tables("Feldzuweisungen_Vorgang").Select("Feldname='ART' and ZielTabelle='VORGANG'")
        If BPFeldzuweisungErowsVorgang.Length <> 1 Then
            Meldung = "kann keine 'ART' des neu zu erstellenden Vorgangs ermitteln. Der Vorgang kann nicht angelegt werden."
            Protokoll.WriteErrorEntry("BPVporgang_Anlegen: " & Meldung)
            Try
                Protokoll.WriteEntryProcedure("In der Tabelle 'Feldzuweisungen_Vorgang' sind: " & FBDataset.Tables("Feldzuweisungen_vorgang").Rows.Count.ToString & " Einträge vorhanden.")
            Catch ex As Exception
            End Try
            Return "-1"
        End If

        BPFeldzuweisungErowVorgang = BPFeldzuweisungErowsVorgang(0)

        STK = CStr(BPFeldzuweisungErowVorgang("Feldzuweisung"))

        Try
            ' The ART formula is evaluated against the order variables loaded above and must yield
            ' an integer document type, otherwise "-1".
            Vorgangart = CInt(LL.EvaluateExpression(STK, True))
        Catch ex As Exception
            Meldung = "(Vorgangart): " & vbCrLf & ex.Message & vbCrLf & "Kann die Formel dazu nicht finden!" & vbCrLf & STK
            Protokoll.WriteErrorEntry(Meldung)
            Return "-1"
        End Try

        Dim IBAN As String = ""
        Dim BIC As String = ""
        Dim KtoInh As String = ""
        Dim MandatRef As String = ""

        ' A null payment id counts as 0, so it only triggers a mandate if 0 is in the configured
        ' direct-debit list.
        If ZahlartLaSchList.Contains(IntegerNotDBNull(Datensatz("sorder_paymentid"), 0)) Then
            'wenn die Zahlart eine Lastschrift-Zahlart ist, dann Mandat anlegen ...
            Protokoll.WriteEntry("Die Zahlart im Shop ist die Nummer: " & Datensatz("sorder_paymentid").ToString & " - und damit ein Lastschriftvorgang. Das Mandat wird bei der Adresse angelegt.")

            ' Account holder, BIC and IBAN are read in three separate queries from the customer's
            ' payment data for the same payment id.
            KtoInh = MySQLGetStringVALUE("Select account_holder from s_core_payment_data where s_core_payment_data.user_id = " & SWuserIdZahl.ToString & " and s_core_payment_data.payment_mean_id=" & IntegerNotDBNull(Datensatz("sorder_paymentid"), 0).ToString & ";")
            Protokoll.WriteEntry("Gefundener SEPA Kontoinhaber: " & KtoInh, 10)
            BIC = MySQLGetStringVALUE("Select bic from s_core_payment_data where s_core_payment_data.user_id = " & SWuserIdZahl.ToString & " and s_core_payment_data.payment_mean_id=" & IntegerNotDBNull(Datensatz("sorder_paymentid"), 0).ToString & ";")
            Protokoll.WriteEntry("Gefundene SEPA bic: " & BIC, 10)
            IBAN = MySQLGetStringVALUE("Select iban from s_core_payment_data where s_core_payment_data.user_id = " & SWuserIdZahl.ToString & " and s_core_payment_data.payment_mean_id=" & IntegerNotDBNull(Datensatz("sorder_paymentid"), 0).ToString & ";")
            Protokoll.WriteEntry("Gefundene SEPA IBAN: " & IBAN, 10)
            ' The mandate reference is address number, hyphen and order number, e.g. address 10023
            ' and order 20001 give "10023-20001", so each order gets its own mandate.
            MandatRef = BPUserAdrNr & "-" & StringNOTDBNull(Datensatz("sorder_ordernumber"))
            Protokoll.WriteEntry("--> Sepa Mandatrefnummer: " & MandatRef, 10)

            BPSepaMandate.First()
            'Neuen Datensatz eintragen...
            BPSepaMandate.Indices("MandatRef").Select()
            BPSepaMandate.SetKey()
            BPSepaMandate.Fields("MandatRef").AsString = MandatRef

            ' A mandate is written only when no record with this reference exists; an existing
            ' mandate is left unchanged and its reference is still put on the document.
            If Not BPSepaMandate.GotoKey Then
                BPSepaMandate.Append()
                BPSepaMandate.Fields("MandatRef").Text = MandatRef
                BPSepaMandate.Fields("KuInfo").Text = MandatRef
                ' The value is fetched at most once per call and then reused.
                If BPWSHOPIDMandant = "" Then
                    BPWSHOPIDMandant = BPMandant_Get_GlbIDs.Trim
                End If
                BPSepaMandate.Fields("GlbID").Text = BPWSHOPIDMandant
                BPSepaMandate.Fields("AdrNR").Text = BPUserAdrNr
                BPSepaMandate.Fields("LastSchArt").Value = 0
                BPSepaMandate.Fields("LastSchTyp").Value = 0
                BPSepaMandate.Fields("IBAN").Text = IBAN
                BPSepaMandate.Fields("BIC").Text = BIC
                BPSepaMandate.Fields("Inhab").Text = KtoInh
                BPSepaMandate.Fields("Str").Text = StringNOTDBNull(Datensatz("sorderbillingaddress_street"))
                BPSepaMandate.Fields("PLZ").Text = StringNOTDBNull(Datensatz("sorderbillingaddress_zipcode"))
                BPSepaMandate.Fields("ORT").Text = StringNOTDBNull(Datensatz("sorderbillingaddress_city"))
                ' The order time string is converted to a date, with 1 January 1900 used when it
                ' is null or cannot be read.
                BPSepaMandate.Fields("UDat").Value = DateNOTDBNull(Datensatz("sorder_ordertime").ToString, #1/1/1900#) 'Satzdatum übertragung
                Protokoll.WriteEntry("Lastschriftdatum: " & Datensatz("sorder_ordertime").ToString & " und als Datum --> String: " & DateNOTDBNull(Datensatz("sorder_ordertime").ToString, #1/1/1900#), 10) 'Satzdatum übertragung
                BPSepaMandate.Fields("Email").Value = StringNOTDBNull(Datensatz("suser_email"))
                BPSepaMandate.Fields("PNUeberFPKz").Value = True

                BPSepaMandate.Post()
            End If

        End If

        Meldung = "Vorgang wird angelegt: Vorgangart: " & Vorgangart.ToString & " - Adresse: " & BPUserAdrNr
        Protokoll.WriteEntryProcedure(Meldung)

        ' The document type is checked against the known types only after the mandate step, so a
        ' mandate may already be posted when this returns "-1".
        If Not BPVorgangarten_Hash.ContainsKey(Vorgangart) Then
            Meldung = "Die gewünschte Vorgangart: " & Vorgangart.ToString & " existiert nicht - bitte FXFormel dazu ansehen!"
            Protokoll.WriteErrorEntry(Meldung)
            Return "-1"
        End If

        BPSpecialObjectVorgangAnlegen = BPapp.GetSpecialObject(SpecialObjects.soVorgang)
        Try
            ' Appending the document is tried up to three times; after each failure the pending
            ' record is cancelled and the thread waits 5 seconds, so the worst case adds about 10
            ' seconds before "-1" is returned.
            BPSpecialObjectVorgangAnlegen.Append(Vorgangart, BPUserAdrNr)
        Catch ex As Exception
            Meldung = "Fehler beim Versuch einen neuen Vorgang anzulegen - es wird nochmals versucht..." & ex.Message
            BPSpecialObjectVorgangAnlegen.Cancel()
            System.Threading.Thread.Sleep(5000)
            Try
                BPSpecialObjectVorgangAnlegen.Append(Vorgangart, BPUserAdrNr)
            Catch ex2 As Exception
                Meldung &= vbCrLf & "Auch beim zweiten Versuch gab es eine Fehler: " & ex2.Message
                BPSpecialObjectVorgangAnlegen.Cancel()
                System.Threading.Thread.Sleep(5000)
                Try
                    BPSpecialObjectVorgangAnlegen.Append(Vorgangart, BPUserAdrNr)
                Catch ex3 As Exception
                    Meldung = Meldung & vbCrLf & "Auch beim dritten Versuch gab es eine Fehler.--> Abbruch: " & ex3.Message
                    BPSpecialObjectVorgangAnlegen.Cancel()
                    Protokoll.WriteErrorEntry("BPVorgang_anlegen: " & Meldung)
                    Return "-1"
                End Try
            End Try
        End Try

        ' The document number is taken right after the append, before any field is filled or
        ' posted.
        BPBelegNr = BPSpecialObjectVorgangAnlegen.DataSet.Fields("BelegNr").AsString

        rb% = 0
        lb% = 0

        ' Every assignment except ART is evaluated by formula and written into the new document's
        ' dataset; a row whose formula reports an error is skipped and the rest continue.
        For Each BPFeldzuweisungErowVorgang In FBDataset.Tables("FELDZUWEISUNGEN_VORGANG").Rows
            LL_FXWert.Feldname = BPFeldzuweisungErowVorgang("Feldname").ToString
            If LL_FXWert.Feldname <> "ART" Then
                STK = CStr(BPFeldzuweisungErowVorgang("Feldzuweisung"))
                LL_FXWert.Fehler_erhalten = False
                LL_FXWert.FeldTyp = BPFeldzuweisungErowVorgang("FELDTYP").ToString.ToUpper
                LL_FXWert.FXFormel = STK
                LL_FXWert.FXWert = ""
                LL_FXWert.Meldung = ""
                LL_FXWert.Zieltabelle = "Vorgang"
                LL_FXWert.Zieldataset = BPSpecialObjectVorgangAnlegen.DataSet

                LL_FXWert = LL_GetFXValue(LL_FXWert)

                If LL_FXWert.Fehler_erhalten = False Then
                    If LL_FXWert.Feldname.ToUpper = "RELAND" Then
                        ' The country codes are kept as integers so they can be written again
                        ' after the post; a non-numeric result makes CInt throw.
                        rb% = CInt(LL_FXWert.FXWert)
                    End If
                    If LL_FXWert.Feldname.ToUpper = "LILAND" Then
                        lb% = CInt(LL_FXWert.FXWert)
                    End If

                    ' The shop id gets the same "SCSW:" prefix that the duplicate check searches
                    ' for.
                    If LL_FXWert.Feldname.ToUpper = "WSHOPID" Then LL_FXWert.FXWert = "SCSW:" & LL_FXWert.FXWert.ToString 'Shopware ID

                    If LL_FXWert.Feldname.ToUpper = "REASPVNA" Then REASPVNA = LL_FXWert.FXWert.ToString
                    If LL_FXWert.Feldname.ToUpper = "REASPNNA" Then REASPNNA = LL_FXWert.FXWert.ToString
                    If LL_FXWert.Feldname.ToUpper = "LIASPVNA" Then LIASPVNA = LL_FXWert.FXWert.ToString
                    If LL_FXWert.Feldname.ToUpper = "LIASPNNA" Then LIASPNNA = LL_FXWert.FXWert.ToString

                    Post2BP(LL_FXWert)
                End If

            End If

        Next

        ' The contact fields are first and last name joined by a space; when both are empty the
        ' field gets a single blank.
        BPSpecialObjectVorgangAnlegen.DataSet.Fields("ReAspAnsp").Text = REASPVNA & " " & REASPNNA
        BPSpecialObjectVorgangAnlegen.DataSet.Fields("LiAspAnsp").Text = LIASPVNA & " " & LIASPNNA

        ' The mandate reference is set only when a direct-debit payment produced one in this call.
        If MandatRef <> "" Then
            BPSpecialObjectVorgangAnlegen.DataSet.Fields("MandatRef").Text = MandatRef
        End If
        ' After the post the document is looked up again by its number, and every country code
        ' that is not 0 is written a second time.
        BPSpecialObjectVorgangAnlegen.Post()

        ' When both codes are set, both are written in one edit; otherwise only the code that is
        ' set is written, and nothing happens when both are 0.
        If rb% <> 0 And lb% <> 0 Then 'Beide Länderkennzahlen sind gefüllt...

            BPVorgang.Indices("Belegnr").Select()
            BPVorgang.SetKey()
            BPVorgang_BelegNr.AsString = BPBelegNr

            If BPVorgang.GotoKey Then
                ' zuerst nochmal die RELand und die LILand übergeben - durch die Postfunktion kann nochmals ein Adressabgleich passieren
                BPVorgang.Edit()
                BPVorgang.Fields("RELAND").Value = rb%
                BPVorgang.Fields("LILAND").Value = lb%
                BPVorgang.Post()
            End If

        ElseIf rb% <> 0 Then
            ' zuerst nochmal die RELand übergeben - durch die Postfunktion kann nochmals ein Adressabgleich passieren
            BPVorgang.Indices("Belegnr").Select()
            BPVorgang.SetKey()
            BPVorgang_BelegNr.AsString = BPBelegNr

            If BPVorgang.GotoKey Then
                BPVorgang.Edit()
                BPVorgang.Fields("RELAND").Value = rb%
                BPVorgang.Post()
            End If

        ElseIf lb% <> 0 Then
            ' zuerst nochmal die LILand übergeben - durch die Postfunktion kann nochmals ein Adressabgleich passieren
            BPVorgang.Indices("Belegnr").Select()
            BPVorgang.SetKey()
            BPVorgang_BelegNr.AsString = BPBelegNr

            If BPVorgang.GotoKey Then
                BPVorgang.Edit()
                BPVorgang.Fields("LILAND").Value = lb%
                BPVorgang.Post()
            End If
        End If

        ' On success the new document number is returned; callers can tell it from the marker
        ' values "-1", "-2" and the "ARCHIV:" prefix.
        Meldung = "Vorgang: " & BPBelegNr & " wurde neu angelegt."
        Protokoll.WriteEntryProcedure(Meldung)

        Return BPBelegNr
    End Function
End Module
