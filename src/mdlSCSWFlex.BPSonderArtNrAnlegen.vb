' Adds a "special article" position to the business-software document that belongs to a webshop
' order, and gives articles with an empty webshop-ID field a generated ID. BPSonderArtNr_Anlegen
' loads the order with its addresses, countries and customer from MySQL into the dataset table
' "sorder". It finds the matching document through the WShopId key "SCSW:" plus the order ID. It
' evaluates three List & Label formulas against that row to get article number, quantity and
' price, then edits the document and posts the new position. Its string result tells the caller
' the outcome: "-1" for an error, "-2" when the document is missing, "ARCHIV:" plus the number
' when archived, "OHNE_SONDERARTNR" for an empty number, otherwise the article number.
Imports System.Linq
Imports combit.ListLabel19
Imports System.Web

Partial Module mdlSCSWFlex
    Function BPSonderArtNr_Anlegen(SonderNummer As Integer, SWOrderID As String,
                                   SonderArtNr_FX As String, SonderArtMenge_FX As String, SonderArtPreis_FX As String) As String
        Dim Rechnungsnummer As String = ""
        Dim SonderArtikelNummer As String = ""
        Dim SonderArtikelMenge As Double = 0
        Dim SonderArtikelPreis As Double = 0
        Dim BPArtikelEinheit As String = ""

        Meldung = "--------------   SonderArtikelNummern anlegen   --------------"
        Protokoll.WriteEntry(Meldung, 999)
        Dim SQLCmd As String = "Select " & vbCrLf
        ' Each field list adds one aliased column. The alias prefix names the source table, so the
        ' formulas can tell, for example, billing columns from shipping columns.
        For Each FeldName As String In S_order_FeldnamenListe
            SQLCmd &= " `s_order`.`" & FeldName & "` as sorder_" & FeldName & "," & vbCrLf
        Next
        For Each FeldName As String In S_order_attributes_FeldnamenListe
            SQLCmd &= " `s_order_attributes`.`" & FeldName & "` as sorderattributes_" & FeldName & "," & vbCrLf
        Next
        For Each FeldName As String In S_order_billingaddress_FeldnamenListe
            SQLCmd &= " `s_order_billingaddress`.`" & FeldName & "` as sorderbillingaddress_" & FeldName & "," & vbCrLf
        Next
        For Each FeldName As String In s_order_billingaddress_attributes_feldnamenliste
            SQLCmd &= " `s_order_billingaddress_attributes`.`" & FeldName & "` as sorderbillingaddressattributes_" & FeldName & "," & vbCrLf
        Next
        For Each FeldName As String In s_order_shippingaddress_feldnamenliste
            SQLCmd &= " `s_order_shippingaddress`.`" & FeldName & "` as sordershippingaddress_" & FeldName & "," & vbCrLf
        Next

        For Each FeldName As String In s_order_shippingaddress_attributes_feldnamenliste
            SQLCmd &= " `s_order_shippingaddress_attributes`.`" & FeldName & "` as sordershippingaddressattributes_" & FeldName & "," & vbCrLf
        Next


        ' The countries table is joined twice. The suffix _RE marks billing-country columns and
        ' _LI marks shipping-country columns. These aliases, like the user aliases, follow the
        ' closing backtick without AS.
        For Each FeldName As String In s_core_countries_Feldnamenliste
            SQLCmd &= " `scorecountries_bill`.`" & FeldName & "`scorecountries_" & FeldName & "_RE," & vbCrLf
        Next
        For Each FeldName As String In s_core_countries_Feldnamenliste
            SQLCmd &= " `scorecountries_ship`.`" & FeldName & "`scorecountries_" & FeldName & "_LI," & vbCrLf
        Next
        For Each FeldName As String In S_user_FeldnamenListe
            SQLCmd &= " `s_user`.`" & FeldName & "`suser_" & FeldName & "," & vbCrLf
        Next
        ' Every column line ends with a comma plus CR LF, three characters. Cutting three
        ' characters removes the trailing comma after the last column before FROM.
        SQLCmd = Left(SQLCmd, SQLCmd.Length - 3)
        SQLCmd &= vbCrLf
        SQLCmd &= " FROM " & vbCrLf
        SQLCmd &= " `s_order`" & vbCrLf
        SQLCmd &= " LEFT OUTER JOIN `s_order_billingaddress` ON (`s_order`.`id` = `s_order_billingaddress`.`orderID`)" & vbCrLf
        SQLCmd &= " LEFT OUTER JOIN `s_order_attributes` ON (`s_order`.`id` = `s_order_attributes`.`orderID`)" & vbCrLf
        SQLCmd &= " LEFT OUTER JOIN `s_order_billingaddress_attributes` ON (`s_order_billingaddress`.`id` = `s_order_billingaddress_attributes`.`billingID`)" & vbCrLf
        SQLCmd &= " LEFT OUTER JOIN `s_order_shippingaddress` ON (`s_order`.`id` = `s_order_shippingaddress`.`orderID`)" & vbCrLf
        SQLCmd &= " LEFT OUTER JOIN `s_order_shippingaddress_attributes` ON (`s_order_shippingaddress_attributes`.`shippingID` = `s_order_shippingaddress`.`id`)" & vbCrLf
        SQLCmd &= " LEFT OUTER JOIN `s_core_countries` `scorecountries_bill` ON (`s_order_billingaddress`.`countryID` = `scorecountries_bill`.`id`)" & vbCrLf
        SQLCmd &= " LEFT OUTER JOIN `s_core_countries` `scorecountries_ship` ON (`s_order_shippingaddress`.`countryID` = `scorecountries_ship`.`id`)" & vbCrLf
        SQLCmd &= " LEFT OUTER JOIN `s_user` ON (`s_order`.`userID` = `s_user`.`id`)" & vbCrLf
        SQLCmd &= " Where ("
        Dim SWOrderIDZahl As Long
        ' Only the parsed Long is put into the SQL text. The archive and document lookups below
        ' use the raw SWOrderID string. For example, "0042" queries s_order.id=42 but searches the
        ' key "SCSW:0042".
        If Not Long.TryParse(SWOrderID, SWOrderIDZahl) Then
            Protokoll.WriteErrorEntry("Ungültige Bestell-ID: " & SWOrderID)
            Return "-1"
        End If
        SQLCmd &= " s_order.id=" & SWOrderIDZahl.ToString & ");"
        Protokoll.WriteEntryProcedure(SQLCmd, 10)
        ' The result lands in the dataset table "sorder", whose first row feeds the formulas
        ' further down.
        If MySQLFillDataset("sorder", 610, "", SQLCmd, "") = False Then
            Protokoll.WriteErrorEntry("Fehler beim Versuch die SQL Abfrage abzurufen" & vbCrLf & SQLCmd)
            Return "-1"
        End If
        Protokoll.WriteEntryProcedure("SonderArtNrAnlegen: Im Vorgangarchiv wird nach dem Vorgang: SCSW:" & SWOrderID & " (WShopID) geschaut.", 10)
        ' A document already moved to the archive is not changed. The caller gets "ARCHIV:" plus
        ' its number so it can tell this case from an error.
        BPVorgangarchiv.Indices("WShopId").Select()
        BPVorgangarchiv.SetKey()
        BPVorgangarchiv.KeyFieldCount = 1
        BPVorgangarchiv.Fields("WshopID").AsString = "SCSW:" & SWOrderID
        If BPVorgangarchiv.GotoKey Then
            Rechnungsnummer = StringNOTDBNull(BPVorgangarchiv_belegnr.text, "")
            Meldung = "SonderArtikelnummer: " & SonderNummer.ToString & " Soll beim Vorgang: " & SWOrderID & " hinzugefügt werden - der ist aber schon im Archiv (" & Rechnungsnummer & ")"
            Protokoll.WriteEntryProcedure(Meldung, 999)
            Return "ARCHIV:" & Rechnungsnummer
        End If

        Protokoll.WriteEntryProcedure("SonderArtNrAnlegen: In den Vorgängen wird nach dem Vorgang: SCSW:" & SWOrderID & " (WShopID) geschaut.", 10)
        BPVorgang.Indices("WShopId").Select()
        BPVorgang.SetKey()
        BPVorgang.KeyFieldCount = 1
        BPVorgang.Fields("WshopID").AsString = "SCSW:" & SWOrderID
        ' "-2" keeps "no open document for this order" apart from the "-1" failures.
        If BPVorgang.GotoKey = False Then
            Meldung = "Es kann kein Vorgang mit der WebshopID: " & SWOrderID & " gefunden werden - die SonderArtNr: " & SonderNummer.ToString & " kann nicht hinzugefügt werden." & vbCrLf
            Meldung &= "Gesucht wurde im Feld WebshopID nach dem Begriff: SCSW:" & SWOrderID & vbCrLf
            Meldung &= "Möglicherweise wurde der Vorgang nicht angelegt, weil der Bestell- oder Bezahlstatus nicht passt, damit der Vorgang anzulegen ist."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            Return "-2"
        End If

        Rechnungsnummer = StringNOTDBNull(BPVorgang_belegnr.text, "")

        ' Only the first result row is used. Clearing the variables first keeps values from an
        ' earlier order out of the formulas.
        Dim DataRowWebShop As DataRow = MySQLDataset.Tables("sorder").Rows(0)
        LL19.LL.Variables.Clear()
        LL19.LL.Variables.AddFromDataRow(DataRowWebShop)
        LL_Define_Fields("ALLEFELDER", True)
        Try
            ' EvaluateExpression results are converted on assignment. A formula error or a
            ' non-numeric quantity or price raises inside the Try and ends in "-1".
            SonderArtikelNummer = LL19.LL.EvaluateExpression(SonderArtNr_FX, True)
        Catch e As Exception
            Meldung = "(SonderArtNr: & " & SonderNummer.ToString & "): " & vbCrLf & e.Message & vbCrLf & SonderArtNr_FX
            Protokoll.WriteErrorEntry(Meldung)
            Return "-1"
        End Try
        ' An empty article number ends the run before the quantity and price formulas are
        ' evaluated, and nothing is added.
        If SonderArtikelNummer = "" Then
            Meldung = "Die Formel für die Sonderartikelnummer: " & SonderNummer.ToString & " ergibt eine leere Artikelnummer!"
            Protokoll.WriteEntryProcedure(Meldung, 999)
            Return "OHNE_SONDERARTNR"
        End If

        Try
            SonderArtikelMenge = LL19.LL.EvaluateExpression(SonderArtMenge_FX, True)
        Catch e As Exception
            Meldung = "(SonderArtMenge: & " & SonderNummer.ToString & "): " & vbCrLf & e.Message & vbCrLf & SonderArtMenge_FX
            Protokoll.WriteErrorEntry(Meldung)
            Return "-1"
        End Try

        SonderArtikelPreis = 0
        Try
            SonderArtikelPreis = LL19.LL.EvaluateExpression(SonderArtPreis_FX, True)
        Catch e As Exception
            Meldung = "(SonderArtPreis: & " & SonderNummer.ToString & "): " & vbCrLf & e.Message & vbCrLf & SonderArtPreis_FX
            Protokoll.WriteErrorEntry(Meldung)
            Return "-1"
        End Try

        '-------schauen ob es die SonderArtNr nicht schon gibt -----
        BPVorgangPosition.Indices("ArtNr").Select()
        ' The two-field key, article number plus document number, makes repeated calls idempotent.
        ' If the position already exists, the article number is returned as success and no
        ' duplicate is added.
        BPVorgangPosition.SetKey()
        BPVorgangPosition.KeyFieldCount = 2
        BPVorgangposition_ArtNr.asstring = SonderArtikelNummer
        BPVorgangposition_belegnr.asstring = Rechnungsnummer
        If BPVorgangPosition.GotoKey = True Then
            Meldung = "Die Sonderartikelnummer: " & SonderArtikelNummer & " gibt es im Vorgang: " & Rechnungsnummer & " bereits. Sie wird nicht erneut hinzugefügt."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            Return SonderArtikelNummer
        End If

        ' The unit comes from the article master when the number exists there. Numbers without a
        ' master record are added with the unit "Stück".
        BPArtikel.Indices("Nr").Select()
        BPArtikel.SetKey()
        BPARTIKEL_ARTNR.asstring = SonderArtikelNummer
        If BPArtikel.GotoKey = False Then
            BPArtikelEinheit = "Stück"
        Else
            BPArtikelEinheit = StringNOTDBNull(BPARTIKEL_EINH.Text, "")
        End If

        Protokoll.WriteEntryProcedure("Beim Vorgang: " & Rechnungsnummer & " wird die Sondernummer: " & SonderArtikelNummer & " mit der Menge: " & SonderArtikelMenge.ToString & " hinzugefügt.", 10)
        BPSpecialObjectVorgangAnlegen = BPapp.GetSpecialObject(BpNT.SpecialObjects.biSpeclObjVorg)   ' MUSS vor dem Edit sein sonst wird der Account verwechselt !!
        Try
            ' If Edit fails, the function returns before any position exists, so there is nothing
            ' to cancel.
            BPSpecialObjectVorgangAnlegen.Edit(Rechnungsnummer)
        Catch e As Exception
            Meldung = "Es gab einen Fehler beim Editieren vom Vorgang: " & Rechnungsnummer & vbCrLf & e.Message
            Protokoll.WriteErrorEntry("BPSonderArtNr_Anlegen: " & Meldung & " - " & e.Message)
            Return "-1"
        End Try

        ' The new position is opened for editing so its price can be set. If that fails, both the
        ' position and the document edit are cancelled, which discards the added position.
        BPSpecialObjectVorgangAnlegen.Positionen.Add(SonderArtikelMenge, BPArtikelEinheit, SonderArtikelNummer)
        Try
            BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Edit()
        Catch e As Exception
            BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Cancel()
            BPSpecialObjectVorgangAnlegen.Cancel()
            Meldung = "Die gerade angelegte Position kann nicht editiert werden. (Preis setzen) " & e.Message
            Protokoll.WriteErrorEntry("BPSonderArtNr_Anlegen:" & Meldung)
            Return "-1"
        End Try
        Meldung = "Beim Beleg: " & Rechnungsnummer & " wird die ArtNr: " & SonderArtikelNummer & " mit der Menge: " & SonderArtikelMenge.ToString
        ' The unit-price field's reference object decides whether prices are gross. For example, a
        ' formula price of 11.9 goes into EPrBt if IstBrutto is true and into EPrNt otherwise.
        BPBetragGrp = BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Fields("EPr").GetEditObject(BpNT.EditTyp.etREFERENCE)
        Try
            If BPBetragGrp.IstBrutto = True Then
                BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Fields("EPrBt").Value = DoubleNOTDBNull(SonderArtikelPreis, 0)
                Meldung &= " und dem Bruttopreis: " & SonderArtikelPreis.ToString
            Else
                BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Fields("EPrNt").Value = DoubleNOTDBNull(SonderArtikelPreis, 0)
                Meldung &= " und dem Nettopreis: " & SonderArtikelPreis.ToString
            End If
        Catch e As Exception
            Try
                ' CDec can throw, for example for infinity or NaN. The inner Try then logs the
                ' message without the price.
                Protokoll.WriteErrorEntry("Es gab einen Fehler beim Versuch den Preis " & CDec(SonderArtikelPreis).ToString & " bei der Sonderartikelnummer hinzuzubuchen: " & e.Message)
            Catch e1 As Exception
                Protokoll.WriteErrorEntry("Es gab einen Fehler beim Versuch den Preis bei der Sonderartikelnummer hinzuzubuchen: " & e.Message & vbCrLf & e1.Message)
            End Try
            BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Cancel()
            BPSpecialObjectVorgangAnlegen.Cancel()
            Return "-1"
        End Try
        Meldung &= " hinzugefügt."
        Protokoll.WriteEntryProcedure(Meldung, 999)
        Try
            ' The position is posted before the document, and a failure cancels both levels. The
            ' same Cancel pair appears on every failure after the position was added.
            BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Post()
        Catch e As Exception
            BPSpecialObjectVorgangAnlegen.Positionen.DataSet.Cancel()
            BPSpecialObjectVorgangAnlegen.Cancel()
            Protokoll.WriteErrorEntry("BPSonderArtNr_Anlegen - Post Preisposition: Abbruch wegen: " & e.Message)
            Return "-1"
        End Try
        Try
            BPBetragGrp = Nothing
        Catch e As Exception

        End Try

        Try
            ' Posting the special object stores the edited document, including the new position.
            BPSpecialObjectVorgangAnlegen.Post()
        Catch e As Exception
            BPSpecialObjectVorgangAnlegen.Cancel()
            Protokoll.WriteErrorEntry("BPSonderArtNr_Anlegen: Abbruch wegen: " & e.Message)
            Return "-1"
        End Try

        Return SonderArtikelNummer
    End Function
    Sub BPArtikel_WShopSelFeld_auf_leer_prüfen()
        ' The parameter holds the name of the article field that stores the webshop ID. That name
        ' is used below both as a field name and inside the filter text.
        Dim WSHopIdfeld As String = FBGetProgrammParameter("BPARTSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString()
        Dim BuildID As String
        Meldung = ("Artikel: Selektionfeld für SCOWSHOPID:" & WSHopIdfeld.ToString)
        Protokoll.WriteEntry(Meldung, 999)
        ' When variants are enabled, every article of type 5 gets VARFLAGS bit 6 set.
        If BPAnzahl_freigeschalteter_Artikelvarianten > 0 Then
            'Schauen ob eine Parent-Variante da ist die die Gruppierungsnummer definiert
            BPArtikel.Indices("ArtNr").Select()
            ' Setting only ARTIKELART on the key with one key field positions the cursor at the
            ' first type-5 article of the ArtNr index. The loop stops at end of data or at the
            ' first record of another type, so it relies on that index ordering by article type.
            BpArtikel.SetKey()
            BPARTIKEL_ARTIKELART.asinteger = 5
            BPArtikel.KeyFieldCount = 1
            BPArtikel.GotoKey()
            Do Until BPArtikel.Eof Or IntegerNotDBNull(BPARTIKEL_ARTIKELART.value, 0) <> 5
                Dim Varflags As Integer = IntegerNotDBNull(BPArtikel.Fields("VARFLAGS").Value, 0)
                If IsBitSet(Varflags, 6) Then
                    Meldung = "Ist gesetzt"
                Else
                    Meldung = "Ist nicht gesetzt"
                    BPArtikel_Edit()
                    ' 64 is added only when IsBitSet reports bit 6 clear, so the bit is never
                    ' added twice. With bits counted from zero, a value of 5 becomes 69.
                    BPArtikel.Fields("VARFLAGS").Value = Varflags + 64
                    BPArtikel.Post()
                End If
                BPArtikel.Next()
            Loop
        End If

        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        ' Any active filter is switched off before the new filter text is set and switched back
        ' on.
        If BPArtikel.Filtered Then
            BPArtikel.Filtered = False
        End If
        BPArtikel.Filter = WSHopIdfeld & " is null or " & WSHopIdfeld & " = ''"
        BPArtikel.Filtered = True
        Do Until BPArtikel.Eof
            BPArtikel_Edit()
            ' Each article with a null or empty ID field gets a new GUID with its dashes removed,
            ' 32 hexadecimal characters. A later run therefore skips articles that already have a
            ' value.
            BuildID = Replace(System.Guid.NewGuid().ToString(), "-", "")
            BPArtikel.Fields(WSHopIdfeld).Text = BuildID
            BPArtikel.Post()
            Protokoll.WriteEntryProcedure("Artikel: " & StringNOTDBNull(BPARTIKEL_ARTNR.Text, "") & " - " & BuildID, 999)
            BPArtikel.Next()
        Loop
        ' The filter is removed so later code that uses BPArtikel sees all articles again.
        BPArtikel.Filter = ""
        BPArtikel.Filtered = False
    End Sub
End Module
