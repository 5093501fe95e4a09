' Adds one Shopware order line as a position to an existing Büro Plus document (Vorgang). It reads
' the line and its order from MySQL, then loads the configured field-mapping formulas from the
' Firebird mapping table. It checks the position table, its archive and the document archive for
' duplicates, and finds the target document by the "SCSW:" + order id stored in WShopId. Formulas
' are evaluated by the LL19 engine against the shop row's columns. The position is added through
' the Vorgang special object and posted. The returned string signals the outcome: "-1" error, "0"
' nothing found, a document number or "VPOARCHIV:" + number for an existing position, "ERFOLG" for
' success.
Imports BpNT
Imports ObveZo.mdlAllgemein
Imports ObveZo.mdlBPNext
Imports ObveZo.mdlFBDatenbank
Imports ObveZo.mdlMySQLDatenbank

Partial Module mdlSCSWFlex


#Region "Business One Objects"
    ''' <summary>
    ''' SWOrderDetailsID must parse as a Long or the function returns "-1" before querying.
    ''' SWORDERNUMBER only changes the log header. Callers must tell apart the result strings "-1",
    ''' "0", "ERFOLG", "VPOARCHIV:&lt;BelegNr&gt;" and a bare document number, which means the
    ''' position already exists.
    ''' </summary>
    Function BPVorgangpos_Anlegen(ByVal SWOrderDetailsID As String, Optional ByVal SWORDERNUMBER As String = "") As String
        Dim SWOrderLink As String = ""
        Dim BpOrderInMSSQL As DataRow
        Dim BelegNummer As String = ""
        Dim NettoFlag As Boolean = False
        Dim AnzahlZeilen As Integer = 0
        Dim MySqlSelect As String = ""
        Dim BPEinheitImDokument As String = ""
        Dim BPMengeImDokument As Double = 0
        Dim BPArtNrImDokument As String = ""
        Dim BPPreisImDokument As Double = 0
        Dim sFeldFormel As String = ""
        Dim ZeilenDaten As DataRow() = Nothing
        Dim TabellenZeile As DataRow
        Dim sFormel As String = ""
        Dim sArtnr As String = ""
        Dim sPreis As String = ""

        ' Name of the position field that holds the shop line id. Both duplicate searches write
        ' the id into it, and the new position stores it there at the end, so later runs recognise
        ' the line.
        Dim SWOrderDetailsIDFieldName As String = FBGetProgrammParameter("BPVPOSelFeld_WSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString ' der Feldname, der die VORGANGPOSITION eindeutig identifiziert
        Dim SWindex As String = ""
        ' Index used for both the position and position-archive searches; it must be an index
        ' whose key is the field named above, or GotoKey searches the wrong column.
        SWindex = BPGetIndexSelName(BPTabellenname_Auswahl.VORGANGPOSITION, "SCSWWSHOPID")

        If SWORDERNUMBER <> "" Then
            Meldung = "--------------   Vorgangposition (" & SWOrderDetailsID & ") aus Vorgang: " & SWORDERNUMBER & " anlegen   --------------"
        Else
            Meldung = "--------------   Vorgangposition (" & SWOrderDetailsID & ") anlegen   --------------"
        End If


        Protokoll.WriteEntry(Meldung, 999)

        ' Each column is aliased as tableprefix_column (for example sorderdetails_id), because the
        ' row is loaded into the formula engine as variables and the mapping formulas refer to
        ' these aliases.
        MySqlSelect = "Select " & vbNewLine
        ' Order_Details als Grundlage des Selects

        For Each Feldname As String In S_order_Details_FeldnamenListe
            MySqlSelect = MySqlSelect _
                & " `s_order_details`.`" & Feldname & "` as sorderdetails_" & Feldname & "," & vbNewLine

        Next
        ' Attribut Felder

        For Each Feldname As String In S_order_Details_attributes_FeldnamenListe
            MySqlSelect = MySqlSelect _
                & " `s_order_details_attributes`.`" & Feldname & "` as sorderdetailsattributes_" & Feldname & "," & vbNewLine

        Next
        ' Order Felder

        For Each Feldname As String In S_order_FeldnamenListe
            MySqlSelect = MySqlSelect _
                & " `s_order`.`" & Feldname & "` as sorder_" & Feldname & "," & vbNewLine

        Next

        ' PLUGIN_Custom_Products
        If SCSWFlexLizenz.ModulCustomProducts = True Then

            For Each Feldname As String In s_plugin_custom_products_configuration_hash_Feldnamenliste
                MySqlSelect = MySqlSelect _
                    & " `s_plugin_custom_products_configuration_hash`.`" & Feldname & "` as splugincustomproductsconfigurationhash_" & Feldname & "," & vbNewLine

            Next


        End If
        ' Removes the trailing comma and line break left by the last field; three characters
        ' because vbNewLine is CR+LF. With empty field lists the string does not end this way and
        ' stays "Select " plus a line break.
        If MySqlSelect.EndsWith("," & vbNewLine) Then
            MySqlSelect = Left(MySqlSelect, MySqlSelect.Length - 3)
        End If

        MySqlSelect = MySqlSelect & vbNewLine
        MySqlSelect = MySqlSelect & " FROM "
        MySqlSelect = MySqlSelect & " `s_order_details`" & vbNewLine
        ' Left outer joins keep the order line even when it has no attribute or order row; the
        ' missing columns then come back as DBNull.
        MySqlSelect = MySqlSelect & " LEFT OUTER JOIN `s_order_details_attributes` ON (`s_order_details_attributes`.`detailID` = `s_order_details`.`id`)" & vbNewLine
        MySqlSelect = MySqlSelect & " LEFT OUTER JOIN `s_order` ON (`s_order_details`.`orderID` = `s_order`.`id`)" & vbNewLine
        ' PLUGIN_Custom_Products
        If SCSWFlexLizenz.ModulCustomProducts = True Then
            ' Joins on the configuration hash stored in the line's attributes, so lines without a
            ' custom-product hash get DBNull in these columns.
            MySqlSelect = MySqlSelect & " LEFT OUTER JOIN `s_plugin_custom_products_configuration_hash` ON (`s_order_details_attributes`.`swag_custom_products_configuration_hash` = `s_plugin_custom_products_configuration_hash`.`hash`)" & vbNewLine
        End If

        MySqlSelect = MySqlSelect & "  Where ("
        Dim SWOrderDetailsIDZahl As Long = 0
        ' Parsing to a Long before concatenating means only digits reach the WHERE clause; for
        ' example "123" gives "s_order_details.id = 123);", while "12a" returns "-1" with no
        ' query.
        If Not Long.TryParse(SWOrderDetailsID, SWOrderDetailsIDZahl) Then
            Protokoll.WriteErrorEntry("Fehler beim Vorgangpositionholen: ungültige Positions-ID " & SWOrderDetailsID)
            Return ("-1")
        End If
        MySqlSelect = MySqlSelect & " s_order_details.id = " & SWOrderDetailsIDZahl.ToString & ");"
        Protokoll.WriteEntryProcedure(MySqlSelect, 10)

        ' MySQLFillDataset fills MySQLDataset.Tables("sorderdetails"), which the row count and the
        ' main loop read afterwards.
        If Not MySQLFillDataset("sorderdetails", 620, "", MySqlSelect, "") Then
            Protokoll.WriteErrorEntry("Fehler beim Vorgangpositionholen: " & vbNewLine & MySqlSelect)
            Return ("-1")

        End If


        ' If the table cannot be read, the count is treated as 0, so the function logs and returns
        ' "0" rather than failing.
        Try
            AnzahlZeilen = MySQLDataset.Tables("sorderdetails").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler Vorgangpos anlegen (Datensatzanzahl kann nicht ermittelt werden): " & ex.Message & vbNewLine & MySqlSelect)
            AnzahlZeilen = 0
        End Try

        If AnzahlZeilen = 0 Then
            Meldung = "Keine einzulesenden Positionen gefunden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            Return ("0")
        End If

        ' The quantity (MGE) and article number (ARTNR) formulas are mandatory: exactly one
        ' mapping row each, otherwise "-1". Zero or duplicate rows both fail.
        ZeilenDaten = FBDataset.Tables("Feldzuweisungen_Vorgangposition").Select("Feldname='MGE' and ZielTabelle='VORGANGPOSITION'")

        If ZeilenDaten.Length <> 1 Then
            Meldung = "kann keine 'MGE' als Formelzuweisung der Vorgangpositionen finden"
            Protokoll.WriteErrorEntry("BPVporgangpos_Anlegen: " & Meldung)
            Return ("-1")
        End If
        TabellenZeile = ZeilenDaten(0)

        sFormel = TabellenZeile("Feldzuweisung")

        ZeilenDaten = FBDataset.Tables("Feldzuweisungen_Vorgangposition").Select("Feldname='ARTNR' and ZielTabelle='VORGANGPOSITION'")
        If ZeilenDaten.Length <> 1 Then
            Meldung = "kann keine 'ARTNR' als Formelzuweisung der Vorgangpositionen finden"
            Protokoll.WriteErrorEntry("BPVporgangpos_Anlegen: " & Meldung)
            Return ("-1")
        End If
        TabellenZeile = ZeilenDaten(0)

        sArtnr = TabellenZeile("Feldzuweisung")

        ' Preisfelder

        ' Zuerst Preis 'PREIS' als EK
        ZeilenDaten = FBDataset.Tables("Feldzuweisungen_Vorgangposition").Select("Feldname='PREIS' and ZielTabelle='VORGANGPOSITION'")
        ' Price formula fallback order: PREIS, then EPRNT, then EPRST, then PRBT. A field is used
        ' only if it has exactly one mapping row, and each later lookup runs only while sPreis is
        ' still empty.
        If ZeilenDaten.Length <> 1 Then
            sPreis = ""
        Else
            TabellenZeile = ZeilenDaten(0)
            sPreis = TabellenZeile("Feldzuweisung")
            If sPreis.Trim = "" Then
                Meldung = "kann keinen 'PREIS' als Formelzuweisung der Vorgangpositionen finden. Der dem Artikel hinterlegte Preis wird übernommen."
                Protokoll.WriteEntry("BPVporgangpos_Anlegen: " & Meldung, 999)
            End If
        End If

        ' Netto EK
        If sPreis = "" Then
            ZeilenDaten = FBDataset.Tables("Feldzuweisungen_Vorgangposition").Select("Feldname='EPRNT' and ZielTabelle='VORGANGPOSITION'")
            If ZeilenDaten.Length <> 1 Then
                sPreis = ""
            Else
                TabellenZeile = ZeilenDaten(0)
                sPreis = TabellenZeile("Feldzuweisung")
                If sPreis.Trim = "" Then
                    Meldung = "kann keinen 'EPRNT' als Formelzuweisung der Vorgangpositionen finden. Der dem Artikel hinterlegte Preis wird übernommen."
                    Protokoll.WriteEntry("BPVporgangpos_Anlegen: " & Meldung, 999)
                End If
            End If
        End If

        ' Netto VK

        If sPreis = "" Then
            ZeilenDaten = FBDataset.Tables("Feldzuweisungen_Vorgangposition").Select("Feldname='EPRST' and ZielTabelle='VORGANGPOSITION'")
            If ZeilenDaten.Length <> 1 Then
                sPreis = ""
            Else
                TabellenZeile = ZeilenDaten(0)
                sPreis = TabellenZeile("Feldzuweisung")
                If sPreis.Trim = "" Then
                    Meldung = "kann keinen 'EPRST' als Formelzuweisung der Vorgangpositionen finden. Der dem Artikel hinterlegte Preis wird übernommen."
                    Protokoll.WriteEntry("BPVporgangpos_Anlegen: " & Meldung, 999)
                End If
            End If
        End If

        ' Brutto VK
        If sPreis = "" Then
            ZeilenDaten = FBDataset.Tables("Feldzuweisungen_Vorgangposition").Select("Feldname='PRBT' and ZielTabelle='VORGANGPOSITION'")
            If ZeilenDaten.Length <> 1 Then
                sPreis = ""
            Else
                TabellenZeile = ZeilenDaten(0)
                sPreis = TabellenZeile("Feldzuweisung")
                If sPreis.Trim = "" Then
                    Meldung = "kann keinen 'PRBT' als Formelzuweisung der Vorgangpositionen finden. Der dem Artikel hinterlegte Preis wird übernommen."
                    Protokoll.WriteEntry("BPVporgangpos_Anlegen: " & Meldung, 999)
                End If
            End If
        End If


        ' With no price formula, no price is written later and the position keeps the price the
        ' article itself supplies when it is added.
        If sPreis.Trim = "" Then
            Meldung = "Es kann keine Formelzuweisung finden in einem Preisfeld: 'PREIS', 'EPRNT','EPRST','PRBT'. Der dem Artikel hinterlegte Preis wird übernommen."
            Protokoll.WriteEntry("BPVporgangpos_Anlegen: " & Meldung, 999)
        End If

        ' Felddefinition der Artikeldaten
        LL_Define_Fields("ALLEFELDER", True)

        ' Runs once for each returned row. Any duplicate hit or error returns from inside the
        ' loop, and a row that is posted successfully continues with the next one.
        For Each BpOrderInMSSQL In MySQLDataset.Tables("sorderdetails").Rows
            SWOrderLink = BpOrderInMSSQL("sorderdetails_orderid").ToString
            ' Replaces the parameter with the id from the row so the searches and the stored value
            ' use the database form of the id.
            SWOrderDetailsID = BpOrderInMSSQL("sorderdetails_id").ToString

            ' The order's net flag (1 = net) decides later whether the evaluated price is written
            ' as a net or a gross amount; DBNull counts as 0, so gross.
            If IntegerNotDBNull(BpOrderInMSSQL.Item("sorder_net"), 0) = 1 Then
                NettoFlag = True
                Meldung = "Der Vorgang ist ein 'netto' Vorgang."
            Else
                NettoFlag = False
                Meldung = "Der Vorgang ist ein 'brutto' Vorgang."
            End If
            Protokoll.WriteEntryProcedure(Meldung, 10)

            ' Clears and reloads the formula variables per row so that MGE, ARTNR, price and the
            ' other mappings see only this row's aliased columns.
            LL19.LL.Variables.Clear()
            LL19.LL.Variables.AddFromDataRow(BpOrderInMSSQL)

            Protokoll.WriteEntryProcedure("Vorgangpositionarchiv Index wird gesetzt auf: " & SWindex, 10)

            ' Key search pattern used throughout: select an index, SetKey, fill the key field,
            ' then GotoKey; True means a record with that key exists and becomes current.
            BPVorgangpositionArchiv.Indices(SWindex).Select()
            BPVorgangpositionArchiv.SetKey()

            Protokoll.WriteEntryProcedure("Vorgangpositionarchiv Feld: " & SWOrderDetailsIDFieldName & " wird durchsucht nach dem Wert: " & SWOrderDetailsID.ToString, 10)

            BPVorgangpositionArchiv.Fields(SWOrderDetailsIDFieldName).AsInteger = (SWOrderDetailsID)

            ' A line already in the position archive is not added again. The returned "VPOARCHIV:"
            ' prefix tells the caller it was found in the archive, not in the live positions.
            If BPVorgangpositionArchiv.GotoKey() Then
                BelegNummer = StringNOTDBNull(BPVorgangpositionArchiv_Belegnr.Text, "")
                Meldung = "Vorgangarchiv: Die Shopware Bestellposition '" & SWOrderDetailsID & "' wurde im Vorgangarchiv bei der BelegNr: " & BelegNummer & " gefunden - die Vorgangposition wird nicht neu angelegt. Setzen Sie die Vorgangposition unter 'Wartung' manuell auf 'abgearbeitet'"

                Protokoll.WriteEntryProcedure(Meldung, 999)
                Return "VPOARCHIV:" & BelegNummer

            End If
            Protokoll.WriteEntryProcedure("Vorgangposition Index wird gesetzt auf: " & SWindex, 10)

            BPVorgangPosition.Indices(SWindex).Select()
            BPVorgangPosition.SetKey()

            Protokoll.WriteEntryProcedure("Vorgangposition Feld: " & SWOrderDetailsIDFieldName & " wird durchsucht nach dem Wert: " & SWOrderDetailsID.ToString, 10)
            BPVorgangPosition.Fields(SWOrderDetailsIDFieldName).AsInteger = (SWOrderDetailsID)

            ' A line that already exists as a live position returns that document's number instead
            ' of "-1", so callers can treat it as already assigned.
            If BPVorgangPosition.GotoKey() Then
                BelegNummer = StringNOTDBNull(BPVorgangposition_Belegnr.Text, "")
                Meldung = "Vorgang: Die Shopware Bestellposition '" & SWOrderDetailsID & "' wurde bei der BelegNr: " & BelegNummer & " gefunden - die Vorgangposition wird nicht neu angelegt."

                Protokoll.WriteEntryProcedure(Meldung, 999)

                Return BelegNummer

            End If
            Protokoll.WriteEntryProcedure("Vorgangarchiv Index wird gesetzt auf: WShopId", 10)

            ' The archive check comes before the live document lookup: an order whose document is
            ' archived cannot take new positions, so this ends with "-1".
            BPVorgangarchiv.Indices("WShopId").Select()
            BPVorgangarchiv.SetKey()
            Protokoll.WriteEntryProcedure("Vorgangarchiv im Feld WShopID wird gesucht nach SCSW:" & SWOrderLink, 10)
            BPVorgangarchiv.Fields("WshopID").AsString = "SCSW:" & SWOrderLink
            ' Limits the key comparison to the first index field, so only the "SCSW:" + order id
            ' value decides the match.
            BPVorgangarchiv.KeyFieldCount = 1
            If BPVorgangarchiv.GotoKey() Then
                BelegNummer = StringNOTDBNull(BPVorgangarchiv_Belegnr.Text, "")
                Meldung = "Vorgangarchiv: Die Shopware Bestellposition '" & SWOrderDetailsID & "' ist noch nicht zugewiesen - der passende Vorgang dazu wurde aber nur im Archiv (" & BelegNummer & ") gefunden. Hier kann keine Zuweisung mehr passieren!"

                Protokoll.WriteErrorEntry(Meldung)
                Return "-1"
            End If
            Protokoll.WriteEntryProcedure("Vorgang Index wird gesetzt auf: WShopId", 10)
            BPVorgang.Indices("WShopId").Select()
            BPVorgang.SetKey()
            Protokoll.WriteEntryProcedure("Vorgang im Feld WShopID wird gesucht nach SCSW:" & SWOrderLink, 10)
            BPVorgang.Fields("WshopID").AsString = "SCSW:" & SWOrderLink
            BPVorgang.KeyFieldCount = 1
            ' The document must already exist; this function never creates one, it only appends
            ' positions to the document found here.
            If Not BPVorgang.GotoKey() Then
                Meldung = "Vorgang: Der Vorgang: " & SWOrderLink & " kann nicht gefunden werden - die Bestellposition: " & SWOrderDetailsID & " kann nicht hinzugefügt werden."

                Protokoll.WriteErrorEntry(Meldung)
                Return "-1"
            End If

            ' The document number from this lookup is what the special object edits below.
            BelegNummer = StringNOTDBNull(BPVorgang_BelegNr.Text, "")


            ' 'MGE' auflösen
            Try
                ' Evaluated against the row variables; for example a formula pointing at the
                ' line's quantity column with value 3 yields 3.0. Any evaluation error aborts with
                ' "-1" before the document is touched.
                BPMengeImDokument = LL19.LL.EvaluateExpression(sFormel, True)
            Catch ex As Exception
                Meldung = "(Vorgangposition Menge): " & vbNewLine & ex.Message & vbNewLine & "Kann die Formel dazu nicht finden!" & vbNewLine & sFormel
                Protokoll.WriteErrorEntry(Meldung)
                Return "-1"
            End Try

            ' 'ARTNR' auflösen
            Try
                BPArtNrImDokument = LL19.LL.EvaluateExpression(sArtnr, True)
            Catch ex As Exception
                Meldung = "(Vorgangposition ArtNR): " & vbNewLine & ex.Message & vbNewLine & "Kann die Formel dazu nicht finden!" & vbNewLine & sArtnr
                Protokoll.WriteErrorEntry(Meldung)
                Return "-1"
            End Try

            ' Looks up the evaluated article number to pick the unit passed to Positionen.Add.
            BPArtikel.Indices("Nr").Select()
            BPArtikel.SetKey()
            BPARTIKEL_ARTNR.AsString = BPArtNrImDokument
            ' Unknown article: the unit defaults to "Stück". Known article: EinhFakt, or the stock
            ' unit EINH when EinhFakt is empty or unreadable.
            If Not BPArtikel.GotoKey() Then
                BPEinheitImDokument = "Stück"
            Else
                BPEinheitImDokument = ""

                Try
                    BPEinheitImDokument = StringNOTDBNull(BPArtikel.Fields("EinhFakt").Text, "")
                Catch ex As Exception
                    BPEinheitImDokument = ""
                End Try
                ' wenn kein EinhFakt angegeben ist, wird diese aus der Lagereinheit ermittelt
                If BPEinheitImDokument = "" Then BPEinheitImDokument = StringNOTDBNull(BPARTIKEL_EINH.Text, "")
            End If

            ' Übernahme der Preise
            BPPreisImDokument = 0

            ' The price is evaluated before the document is opened, so a bad price formula returns
            ' "-1" without leaving the document in edit mode.
            If sPreis <> "" Then
                Try
                    BPPreisImDokument = LL19.LL.EvaluateExpression(sPreis, True)
                Catch ex As Exception
                    Meldung = "(Vorgangposition Preis): " & vbNewLine & ex.Message & vbNewLine & "Kann die Formel nicht auflösen:" & sPreis
                    Protokoll.WriteErrorEntry(Meldung)
                    Return "-1"

                End Try
            End If

            Meldung = "Beim Beleg: " & BelegNummer & " wird die ArtNr: " & BPArtNrImDokument & " mit der Menge: " & BPMengeImDokument.ToString & " hinzugefügt."
            Protokoll.WriteEntryProcedure(Meldung, 999)

            ' Objekt selbst anlegen
            BPSpecialObjectVorgangAnlegen = BPapp.GetSpecialObject(SpecialObjects.boSpecialObjectVorgang)

            ' Edit setzen
            Try
                ' Opens the found document for editing. Every later failure calls Cancel on this
                ' object before returning, so the document is not left in edit mode.
                BPSpecialObjectVorgangAnlegen.Edit(BelegNummer)

            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Editieren vom Vorgang: " & BelegNummer & vbNewLine & ex.Message
                Protokoll.WriteErrorEntry("BPVorgangPos_Anlegen: " & Meldung & " - " & ex.Message)
                Return "-1"
            End Try

            Try
                ' Adds the position with quantity, unit and article number. The dataset is
                ' cancelled first and then the document, so the new row is discarded with the
                ' edit.
                BPSpecialObjectVorgangAnlegen.Positionen.Add(BPMengeImDokument, BPEinheitImDokument, BPArtNrImDokument)

            Catch ex As Exception
                BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Cancel()
                BPSpecialObjectVorgangAnlegen.Cancel()

                Meldung = "Fehler beim Anlegen einer Vorgangposition. " & ex.Message
                Protokoll.WriteErrorEntry("BPVorgangPos_Anlegen:" & Meldung)
                Return "-1"
            End Try

            Try
                ' Puts the newly added position row into edit mode so the mapped fields, price and
                ' shop id below can be written before Post.
                BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Edit()
            Catch ex As Exception
                BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Cancel()
                BPSpecialObjectVorgangAnlegen.Cancel()

                Meldung = "Die gerade angelegte Position kann nicht editiert werden. " & ex.Message
                Protokoll.WriteErrorEntry("BPVorgangPos_Anlegen:" & Meldung)
                Return "-1"
            End Try
            ' Andere Felder zuweisen

            For Each TabellenZeile In FBDataset.Tables("FELDZUWEISUNGEN_VORGANGPOSITION").Rows

                sFeldFormel = TabellenZeile("Feldzuweisung")
                If sFeldFormel.Trim = "" Then Continue For
                ' LL_FXWert is reused for each mapping row, so the error flag, value and message
                ' are reset here before each evaluation.
                LL_FXWert.Fehler_erhalten = False
                LL_FXWert.FeldTyp = TabellenZeile("FELDTYP").ToString.ToUpper

                LL_FXWert.FXFormel = sFeldFormel
                LL_FXWert.FXWert = ""
                LL_FXWert.Meldung = ""
                LL_FXWert.Zieltabelle = "Vorgangposition"
                LL_FXWert.Zieldataset = BPSpecialObjectVorgangAnlegen.Positionen.DataSet
                LL_FXWert.Feldname = TabellenZeile("Feldname").ToString
                LL_FXWert.Zielobjekt = BPSpecialObjectVorgangAnlegen

                LL_FXWert = LL_GetFXValue(LL_FXWert)
                If LL_FXWert.Fehler_erhalten = False Then ' Eintrag nur, wenn kein Fehler
                    Post2BP(LL_FXWert)

                End If
            Next
            ' Runs only when a price formula was found, and comes after the generic mappings, so
            ' this price overwrites any EPr value they set.
            If sPreis <> "" Then
                ' BruttoBetrag-Objekt aus dem Dataset holen

                BPBetragGrp = BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Fields("EPr").GetEditObject(EditTyp.aeu_Edit)

                ' Gross orders set the total gross amount, net orders the total net amount; the
                ' amount group object works out the other side when it is saved.
                If NettoFlag = False Then
                    BPBetragGrp.GesBrutto = BPPreisImDokument

                Else
                    BPBetragGrp.GesNetto = BPPreisImDokument

                End If

                BPBetragGrp.Save()
            End If

            ' Stores the shop line id in the configured field; this is the value the position
            ' duplicate searches look for on later runs.
            BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Fields(SWOrderDetailsIDFieldName).Value = CInt(SWOrderDetailsID)


            Try
                ' The position is posted before the document; if it fails, both are cancelled and
                ' the document stays unchanged.
                BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Post()
            Catch ex As Exception
                BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Cancel()
                BPSpecialObjectVorgangAnlegen.Cancel()
                Protokoll.WriteErrorEntry("BPVorgangAnlegen: Abbruch wegen (Post Vorgangposition): " & ex.Message)
                Return "-1"

            End Try

            Try
                ' Saves the document with its new position. On failure only the document edit is
                ' cancelled, since the position dataset has already been posted.
                BPSpecialObjectVorgangAnlegen.Post()

            Catch ex As Exception
                BPSpecialObjectVorgangAnlegen.Cancel()
                Protokoll.WriteErrorEntry("BPVorgangAnlegen: Abbruch wegen (Post Vorgang): " & ex.Message)
                Return "-1"

            End Try
            ' After a successful post both objects are cancelled to release any remaining edit
            ' state before the next row; errors are ignored because nothing may be pending any
            ' more.
            Try
                BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Cancel()
            Catch ex As Exception

            End Try
            Try
                BPSpecialObjectVorgangAnlegen.Cancel()
            Catch ex As Exception

            End Try

        Next


        ' Reached only when every returned row was posted without an early return.
        Return "ERFOLG"

    End Function

#End Region

End Module
