' Checks shop orders in the MySQL shop database against configured status rules and the ERP
' document and shipping data, then writes the resulting order status back to the shop. Rules come
' from the Firebird table Ablaufbestellstatus, ordered by pos. For each order they are tried in
' that order: active documents, document archive, shipping and shipping archive are checked
' through the BestellstatusPruefen helpers, and the first rule whose checks all pass sets the new
' status. After that the status is written by API or SQL, a history row may be added, a status
' mail may be triggered, and an archive document number and a tracking code may be stored.
' Progress goes to the UI through one reused BGWProgress object, and cancellation is checked
' before the order query, after every order and at the end.
Imports System.ComponentModel
Imports BpNT
Imports PureComponents.EntrySet
Imports MySql.Data.MySqlClient
Imports MySql.Data

Imports FirebirdSql.Data.FirebirdClient
Imports combit.ListLabel19
Imports PureComponents.ActionSet
Imports SautinSoft

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

#Region "Initialisierungen"

    ''' <summary>
    ''' Sets e.Result to 100 when it runs to the end, including the early exits through ENDE; when
    ''' cancellation is pending it sets e.Cancel and returns without a result.
    ''' </summary>
    Private Sub BGWDown_Bestellungstatus_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWDown_Bestellungstatus.DoWork
        Dim BGW As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim KommandoString As String
        Dim SqlString As String = ""
        Dim AuftragsZaehler As Integer = 0
        ' One BGWProgress instance serves every progress report in this method; Art is set before
        ' each ReportProgress to tell the receiver which of the other fields matter.
        Dim n As New BGWProgress
        Dim Auftragsnummer As String = ""
        Dim AuftragsID As String = ""
        Dim AuftragsDatum As DateTime
        Dim Status As DataRow = Nothing
        Dim CMD As New MySqlCommand

        Dim ParameterNummer As Integer = 0
        Dim UmsatzrelevanterVorgang_BP As Boolean = False
        ' Carries the outcome of the archive check for the current rule; its BPBelegNr is read
        ' again after the rule loop, when the archive document number is written into
        ' s_order_attributes.
        Dim BPVorgangArchivStruktur As BestellstatusVorgangArchivStruktur

        ' Bestellstatus is reused: inside the cancellation branch it holds the archive document
        ' type being searched, and after the rule loop it holds the status currently stored in the
        ' shop.
        Dim Bestellstatus As Integer = 0
        Dim Bestellstatus_neu As Integer = 0

        Dim StornoANR As String = ""
        Dim ErstDatum As DateTime = Now
        Dim LetztesStatistikDatum As DateTime = Now
        Dim ErstBearbeiter As String = ""
        Dim AnzahlSaetze As Integer = 0
        Dim RestSAPIResponse As String
        Dim BestellstatusName As String = ""
        Dim BestellstatusOriName As String = ""
        Dim VorgangsalternativstatusName As String = ""
        Dim VorgangsalternativOriStatusName As String = ""
        Dim Versandstatus_Pr, VersandstatusArchiv_Pr As Boolean

        ' An empty parameter becomes the marker "-----", which later means that no attribute
        ' column is configured and the document number is not written.
        Dim BSTSTAT_IN_ATTR As String = FBGetProgrammParameter("BSTSTAT_IN_ATTR", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        If BSTSTAT_IN_ATTR = "" Then
            BSTSTAT_IN_ATTR = "-----"
        End If

        ' useAPI decides whether the status and the tracking code are sent through HTTP calls or
        ' written with direct SQL. It also decides whether the shop status mail can be triggered,
        ' because that only happens on the SQL path.
        Dim useAPI As Boolean = FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim Bezahlsstatus_stornieren As Boolean = FBGetProgrammParameter("BezahlstatusStorniertsetzen", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        Dim KundenEMail As String = ""
        Dim KopiervorlageFürAufträge As String = ""
        Dim StatusZahlungsweiseUtils As New List(Of String)
        Dim SProz_BS As String = ""

        ' Checked once before the order loop, so the history table is only written when it already
        ' exists.
        Dim History_Tabelle_da As Boolean = MySQLExistsTable("s_order_history")
        Dim OrderChange_userID As Long = 0
        Dim OrderChange_PrevOrderStatusID As Long = 0
        Dim OrderChange_OrderStatusID As Long = 0
        Dim OrderChange_PrevPaymentStatusID As Long = 0
        Dim OrderChange_PaymentStatusID As Long = 0

        ' Both values are empty strings when the parameters are missing; the time window only
        ' applies when both are set.
        Dim VonUhr As String = StringNOTDBNull(FBHashGetProgrammParameter("Uhrzeit_Bestellstatus_von", FBProgramParameterType.STRING), "")
        Dim BisUhr As String = StringNOTDBNull(FBHashGetProgrammParameter("Uhrzeit_Bestellstatus_bis", FBProgramParameterType.STRING), "")

        Meldung = "--------------   Bestellstatus prüfen   --------------"
        Protokoll.WriteEntryProcedure(Meldung, 999)

        ' Both bounds are inclusive whole hours. With VonUhr "8" and BisUhr "18", a run at 18:40
        ' has Hour 18, which is not greater than 18, so it goes ahead; a run at 19:05 is skipped
        ' and jumps to ENDE.
        If VonUhr <> "" AndAlso BisUhr <> "" AndAlso (Hour(Now) < CInt(VonUhr) Or Hour(Now) > CInt(BisUhr)) Then
            Meldung = "Die aktuelle Uhrzeit (Stunde) liegt ausserhalb der definierten Zeiten, wann der Bestellstatus zu prüfen ist."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            n.Art = BGWProgressArt.DGVSTATUSMELDUNG
            n.DGVStatusmeldung = "jetzt keine Bestellstatusprüfung"
            BGW.ReportProgress(0, n)
            GoTo ENDE
        End If
        ' The pos order matters, because the rule loop stops at the first rule that yields a
        ' non-zero status, so earlier rules win over later ones.
        SqlString = "Select * from Ablaufbestellstatus order by Ablaufbestellstatus.pos;"
        FBFillDataset("Ablaufbestellstatus", 260, "", SqlString, "", Nothing, Nothing)
        ' Without any rules nothing can be decided, so the run ends early and the UI gets a
        ' message; an exception while reading the table is swallowed and the run continues.
        Try
            If FBDataset.Tables("Ablaufbestellstatus").Rows.Count = 0 Then
                Meldung = "Da stimmt was nicht beim Prüfen vom Ablaufbestellstatus - die Datenbanktabelle kann nicht eingelesen werden."
                Protokoll.WriteErrorEntry(Meldung)
                n.Art = BGWProgressArt.MELDUNG
                n.Meldung = Meldung
                BGW.ReportProgress(0, n)
                GoTo ENDE
            End If
        Catch ex As Exception
        End Try


        ' The query returns one row per order number. The joined s_order_details columns come back
        ' too, but the grouping collapses each order to a single row.
        KommandoString = " SELECT "
        KommandoString += " s_order.id as s_order_id" & vbNewLine
        KommandoString += " ,s_order.ordernumber as s_order_ordernumber" & vbNewLine
        KommandoString += " ,s_order.ordertime as s_order_ordertime" & vbNewLine
        KommandoString += " ,s_order.status as s_order_status" & vbNewLine
        KommandoString += " ,s_order.userID as s_order_userID" & vbNewLine
        KommandoString += " ,s_order.cleareddate as s_order_cleareddate" & vbNewLine
        KommandoString += " ,s_order.trackingcode as s_order_trackingcode" & vbNewLine
        KommandoString += " ,s_order_details.id as s_order_details_id" & vbNewLine
        KommandoString += " ,s_order_details.orderID as s_order_details_orderID" & vbNewLine
        KommandoString += " ,s_order_details.ordernumber as s_order_details_ordernumber" & vbNewLine
        KommandoString += " ,s_order_details.articleID as s_order_details_articleID" & vbNewLine
        KommandoString += " ,s_order_details.articleordernumber as s_order_details_articlenumber" & vbNewLine
        KommandoString += " ,s_order_details.status as s_order_details_status" & vbNewLine
        KommandoString += " ,s_order_details.shipped as s_order_details_shipped" & vbNewLine
        KommandoString += " ,s_order_details.shippedgroup as s_order_details_shippedgroup" & vbNewLine
        KommandoString += " FROM  (s_order LEFT JOIN s_order_number ON s_order.ordernumber = s_order_number.number) " & vbNewLine
        KommandoString += " LEFT JOIN s_order_details ON s_order.ID = s_order_details.orderID  " & vbNewLine
        KommandoString += " where (" & vbNewLine
        ' Each rule flagged CHECKNEVERAGAIN adds a term that leaves orders already in that status
        ' out of the check. For rules with SHOPSTATUSID 5 and 7 the filter becomes
        ' "(s_order.status<>5) AND (s_order.status<>7) AND (s_order.userID>0)".
        For Each OsR As DataRow In FBDataset.Tables("Ablaufbestellstatus").Rows
            If BooleanNotDBnull(OsR("CHECKNEVERAGAIN"), False) Then
                KommandoString += "(s_order.status<>" & IntegerNotDBNull(OsR("SHOPSTATUSID"), 0).ToString & ")"
                KommandoString += " AND "
                ParameterNummer += 1
            End If
        Next
        ' This term closes the AND chain, so every "AND" added in the loop is followed by a
        ' condition, and the query stays valid even when no rule is flagged.
        KommandoString += " (s_order.userID>0) " & vbNewLine
        KommandoString += " ) " & vbNewLine
        KommandoString += " group by s_order.ordernumber;"

        ' Cancellation is checked before the potentially large order query runs.
        If BGW.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
        Protokoll.WriteEntry(KommandoString, 10)
        MySQLFillDataset("S_ORDER", 620, "", KommandoString, "S_ORDER")
        ' If the fill did not produce the S_ORDER table, reading Rows throws and the count is
        ' treated as 0, which ends the run through ENDE.
        Try
            AuftragsZaehler = MySQLDataset.Tables("S_ORDER").Rows.Count
        Catch ex As Exception
            AuftragsZaehler = 0
        End Try

        ' Resets the progress bar to zero before the count message is shown.
        n.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        n.Counter = 0
        n.Rekordanzahl = 0
        n.Labeltext = "Bestellstatus:"
        BGW.ReportProgress(0, n)

        Meldung = AuftragsZaehler.ToString & " Bestellungstatus werden geprüft."
        Protokoll.WriteEntryProcedure(Meldung, 999)
        n.Art = BGWProgressArt.MELDUNG
        n.Meldung = Meldung
        BGW.ReportProgress(0, n)

        If AuftragsZaehler = 0 Then
            GoTo ENDE
        End If

        ' Sets the archive structure to empty before the first order, so the attribute check after
        ' the rule loop never reads an uninitialised document number.
        BPVorgangArchivStruktur.BPBelegNr = ""
        BPVorgangArchivStruktur.BedingungVorgangArchiv_erfüllt = False

        '--------------------------------------------------------------------------------------------------------
        ' Hier geht es mit zeilenweiser Abarbeitung der MySQLDataSet S_ORDER Tabelle los
        '--------------------------------------------------------------------------------------------------------
        For Each s_order_number As DataRow In MySQLDataset.Tables("S_ORDER").Rows
            ' Order number and ID are trimmed strings; the ID is also used as text in the "SCSW:"
            ' archive key and in the SQL statements below.
            Auftragsnummer = StringNOTDBNull(s_order_number("s_order_ordernumber"), "").Trim
            AuftragsID = StringNOTDBNull(s_order_number("s_order_id"), "").Trim
            ' The ordertime value is converted from its string form by the implicit VB conversion;
            ' if that fails, the date falls back to 01.01.1900, which only changes the log line.
            Try
                AuftragsDatum = StringNOTDBNull(s_order_number("s_order_ordertime"), "")
            Catch ex As Exception
                AuftragsDatum = "01.01.1900"
            End Try
            ' Reset per order, so a status from the previous order can never carry over when no
            ' rule matches.
            Bestellstatus_neu = 0
            ' Order number "0" is skipped, but it still goes through the cancellation check and
            ' the progress step at nächsterAuftrag.
            If Auftragsnummer = "0" Then
                Meldung = "Geprüft sollte der Auftrag mit der Nummer 0 - das kann aber kein gültiger Auftrag sein - daher wird hier übersprungen."
                Protokoll.WriteEntryProcedure(Meldung, 10)
                GoTo nächsterAuftrag
            End If

            ' Orders in the manual list are skipped entirely. If the ID cannot be converted with
            ' CLng, the exception is swallowed and the order is checked as normal.
            Try
                If Manuell_ausgebuchte_Vorgänge_Liste.Contains(CLng(AuftragsID)) Then
                    Protokoll.WriteEntryProcedure("Auftrag: " & Auftragsnummer & " wurde manuell ausgebucht - er wird hier nicht weiter geprüft.", 999)
                    GoTo nächsterAuftrag
                End If
            Catch
            End Try

            ' The DateTime is compared with the text through VB conversion, so only an order that
            ' hit the fallback date leaves the date out of the log line.
            If AuftragsDatum <> "01.01.1900" Then
                Meldung = "-----  Bestellstatus: Geprüft wird die Shopbestellung: " & Auftragsnummer & " vom " & AuftragsDatum.ToString("dd.MM.yyyy") & " --------------------------------------------"
            Else
                Meldung = "-----  Bestellstatus: Geprüft wird die Shopbestellung: " & Auftragsnummer & " --------------------------------------------"
            End If

            Protokoll.WriteEntry(Meldung, 999)


            '---- Bestellstatuss nach AD ----
            BestellstatusTrackingnummer = ""
            ' Tries each rule until one yields a non-zero Bestellstatus_neu. Inactive,
            ' unconfigured or failing rules jump to the labels at the loop end and move on to the
            ' next rule.
            For Each Bstatus As DataRow In FBDataset.Tables("Ablaufbestellstatus").Rows
                Status = Bstatus
                ' Reset per rule, so a rule that fails partway leaves 0 and does not end the loop.
                Bestellstatus_neu = 0

                ' A rule whose INAKTIV column cannot be read is treated like an inactive rule and
                ' skipped.
                Try
                    If BooleanNotDBnull(Status("INAKTIV"), False) Then
                        Meldung = "Bestellstatus für '" & StringNOTDBNull(Status("ShopStatus"), "") & "' soll nicht geprüft."
                        Protokoll.WriteEntryProcedure(Meldung, 999)
                        GoTo istInaktiv
                    End If
                    Meldung = "Bestellstatus für '" & StringNOTDBNull(Status("ShopStatus"), "") & "' wird geprüft."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                Catch ex As Exception
                    Meldung = "Inaktiv kann nicht aufgelöst werden."
                    Protokoll.WriteErrorEntry(Meldung)
                    GoTo istInaktiv
                End Try


                ' Only the flag is reset here; the archive document number stays until the archive
                ' check of this rule overwrites it.
                UmsatzrelevanterVorgang_BP = False
                BPVorgangArchivStruktur.BedingungVorgangArchiv_erfüllt = False

                ' These two flags decide whether the shipping and shipping archive checks run at
                ' all; a rule without them passes those stages.
                Versandstatus_Pr = BooleanNotDBnull(Status("VSDPRUEFEN"), False)
                VersandstatusArchiv_Pr = BooleanNotDBnull(Status("VSDARCHIVPRUEFEN"), False)

                ' Each of the four document-type columns defaults to "-----" when it is DBNull. If
                ' all four are "-----", there is nothing to look for in the ERP data and the rule
                ' is skipped.
                VorgangsalternativstatusName = StringNOTDBNull(Status("VVART"), "-----")
                BestellstatusOriName = StringNOTDBNull(Status("VVARTOR"), "-----")
                VorgangsalternativOriStatusName = StringNOTDBNull(Status("VAVART"), "-----")
                BestellstatusName = StringNOTDBNull(Status("VAVARTOR"), "-----")

                If VorgangsalternativstatusName = "-----" And BestellstatusOriName = "-----" And VorgangsalternativOriStatusName = "-----" And BestellstatusName = "-----" Then
                    Meldung = "Bestellstatus für '" & StringNOTDBNull(Status("ShopStatus"), "") & "' wird nicht geprüft. Keine zu prüfende Vorgangart hinterlegt."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    GoTo nächsterBstatuss
                End If

                '--- Prüfung Aktive Vorgänge
                UmsatzrelevanterVorgang_BP = BestellstatusPruefenVorgang(Status, AuftragsID, Auftragsnummer, False)

                If UmsatzrelevanterVorgang_BP = False Then
                    Meldung = "Die Prüfung in den aktiven Vorgängen hat für die oberen Einstellungen keine Übereinstimmung gefunden - nun wird der 'oder' Vorgang geprüft."
                    Protokoll.WriteEntryProcedure(Meldung, 10)
                    UmsatzrelevanterVorgang_BP = BestellstatusPruefenVorgang(Status, AuftragsID, Auftragsnummer, True)
                End If


                If UmsatzrelevanterVorgang_BP = False Then
                    Meldung = "Die Suche in den aktiven Vorgängen hat zu dem Ergebnis geführt, dass die Bedingung NICHT erfüllt ist - weitere Prüfungen finden zu diesem Status nicht statt."
                    Protokoll.WriteEntryProcedure(Meldung, 10)
                    GoTo nächsterBstatuss
                Else
                    Meldung = "Die eingestellten Bedingungen für den aktiven Vorgang treffen zu - weitere Prüfungen finden statt."
                    Protokoll.WriteEntryProcedure(Meldung, 10)
                End If

                '--- Prüfung Vorgangarchiv
                BPVorgangArchivStruktur.BPBelegNr = ""
                BPVorgangArchivStruktur.BedingungVorgangArchiv_erfüllt = False
                ' Same main-then-alternative pattern as for the active documents; when the main
                ' archive check fails, the alternative call's structure replaces it.
                BPVorgangArchivStruktur = BestellstatusPruefenVorgangArchiv(Status, AuftragsID, Auftragsnummer, False)
                If BPVorgangArchivStruktur.BedingungVorgangArchiv_erfüllt = False Then
                    Meldung = "Die Prüfung im Vorgangarchiv hat für die oberen Einstellungen keine Übereinstimmung gefunden - nun wird der 'oder' Vorgang im Archiv geprüft."
                    Protokoll.WriteEntryProcedure(Meldung, 10)
                    BPVorgangArchivStruktur = BestellstatusPruefenVorgangArchiv(Status, AuftragsID, Auftragsnummer, True)
                End If

                If BPVorgangArchivStruktur.BedingungVorgangArchiv_erfüllt = False Then
                    Meldung = "Die Prüfung im Vorgangarchiv hat zu dem Ergebnis geführt, dass die Bedingung NICHT erfüllt ist - weitere Prüfungen finden zu diesem Status nicht statt."
                    Protokoll.WriteEntryProcedure(Meldung, 10)
                    GoTo nächsterBstatuss
                Else
                    Meldung = "Die eingestellten Bedingungen für den archivierten Vorgang treffen zu - weitere Prüfungen finden statt."
                    Protokoll.WriteEntryProcedure(Meldung, 10)
                End If

                '--- Prüfung Versand
                If Versandstatus_Pr Then
                    If BestellstatusPruefenVersand(Status, AuftragsID, Auftragsnummer, False) = False Then
                        Meldung = "Die eingestellten Bedingungen für den Versand treffen nicht zu - weitere Prüfungen finden zu diesem Status nicht statt."
                        Protokoll.WriteEntryProcedure(Meldung, 10)
                        GoTo nächsterBstatuss
                    Else
                        Meldung = "Die eingestellten Bedingungen für den Versand treffen zu."
                        Protokoll.WriteEntryProcedure(Meldung, 10)
                    End If
                Else
                    Protokoll.WriteEntry("Im 'Versand' soll nicht nach dieser Shopbestellung gesucht werden.", 10)
                End If

                '--- Prüfung Versandarchiv
                If VersandstatusArchiv_Pr Then
                    If BestellstatusPruefenVersand(Status, AuftragsID, Auftragsnummer, True) = False Then
                        Meldung = "Die eingestellten Bedingungen für das Versandarchiv treffen nicht zu - weitere Prüfungen finden zu diesem Status nicht statt."
                        Protokoll.WriteEntryProcedure(Meldung, 10)
                        GoTo nächsterBstatuss
                    Else
                        Meldung = "Die eingestellten Bedingungen für das Versandarchiv treffen zu."
                        Protokoll.WriteEntryProcedure(Meldung, 10)
                    End If
                Else
                    Protokoll.WriteEntry("Im 'Versandarchiv' soll nicht nach dieser Shopbestellung gesucht werden.", 10)
                End If

                ' Cancellation rules must find the cancellation document in the archive. Its
                ' number is used to touch the change date of every article on it, and the rule
                ' fails if neither document type finds a document.
                If BooleanNotDBnull(Status("IstStorno"), False) Then
                    ' Val takes the leading number of the text, so "12" gives 12 and an empty or
                    ' non-numeric value gives 0, which then searches for document type 0.
                    Bestellstatus = CInt(Val(StringNOTDBNull(Status("VAVART"), "")))

                    '---- Suche vom Storno
                    BPVorgangArchiv.First()

                    ' The WSHOPID index is selected, SetKey starts a key search, and the key
                    ' fields are filled before GotoKey. For AuftragsID 1234 the search looks for
                    ' WSHOPID "SCSW:1234" with the document type from VAVART.
                    BPVorgangArchiv.Indices("WSHOPID").Select()
                    BPVorgangArchiv.SetKey()
                    BPVorgangArchiv.Fields("WSHOPID").AsString = "SCSW:" & AuftragsID
                    BPVorgangArchiv_Art.AsInteger = Bestellstatus

                    If BPVorgangArchiv.GotoKey Then
                        StornoANR = StringNOTDBNull(BPVorgangArchiv_Belegnr.Text, "")
                        Meldung = "Der Stornobeleg, der gefunden wurde hat die Belegnr: " & StornoANR
                        Protokoll.WriteEntryProcedure(Meldung, 999)
                    Else
                        ' Das ist der nicht gefundene Storno...
                        Bestellstatus = CInt(Val(StringNOTDBNull(Status("VAVARTOR"), "")))

                        '---- Suche vom Storno
                        BPVorgangArchiv.First()

                        BPVorgangArchiv.Indices("WSHOPID").Select()
                        BPVorgangArchiv.SetKey()
                        BPVorgangArchiv.Fields("WSHOPID").AsString = "SCSW:" & AuftragsID
                        BPVorgangArchiv_Art.AsInteger = Bestellstatus

                        If BPVorgangArchiv.GotoKey Then
                            StornoANR = StringNOTDBNull(BPVorgangArchiv_Belegnr.Text, "")
                            Meldung = "Der (alternative) Stornobeleg, der gefunden wurde hat die Belegnr: " & StornoANR
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                        Else
                            Meldung = "Es konnte kein Stornobeleg (auch kein alternativer Stornobeleg) im Archiv gefunden werden...(WShopID: " & "SCSW:" & AuftragsID & ")"
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            GoTo nächsterBstatuss
                        End If
                    End If

                    ' The new status is set before the positions are processed, so the rule counts
                    ' as matched even when the document has no positions or its articles are
                    ' missing.
                    Bestellstatus_neu = IntegerNotDBNull(Status("ShopStatusID"), 0)
                    '--- alle Vorgangposition durchsuchen
                    BPVorgangpositionArchiv.Indices("Nr").Select()
                    BPVorgangpositionArchiv.SetKey()
                    BPVorgangpositionArchiv.KeyFieldCount = 1

                    BPVorgangpositionArchiv_Belegnr.AsString = StornoANR

                    If BPVorgangpositionArchiv.GotoKey Then
                        ' Walks the positions while they still belong to StornoANR; the Next call
                        ' at the end of the loop body moves on, and without it the loop would
                        ' never end.
                        While (BPVorgangpositionArchiv_Belegnr.Text = StornoANR And BPVorgangpositionArchiv.Eof = False)
                            mdlbpkonstArtikel.BPArtikel.Indices("Nr").Select()
                            mdlbpkonstArtikel.BPArtikel.SetKey()
                            mdlbpkonstArtikel.BPARTIKEL_ARTNR.AsString = StringNOTDBNull(BPVorgangpositionArchiv_ArtNr.Text, "")
                            If mdlbpkonstArtikel.BPArtikel.GotoKey = True Then
                                ' Keeps the article's original creation date and creator, so
                                ' SetSatzDatum only moves the last-change date to now and stamps
                                ' the change with "SC".
                                ErstDatum = CDate(mdlbpkonstArtikel.BPArtikel.Fields("ErstDat").Value)
                                LetztesStatistikDatum = Now
                                ErstBearbeiter = mdlbpkonstArtikel.BPArtikel.Fields("ErstBzr").Text
                                ' An empty return from BPArtikel_Edit is treated as success; any
                                ' other text skips the update and logs a failure for that article.
                                If mdlbpkonstArtikel.BPArtikel_Edit() = "" Then
                                    mdlbpkonstArtikel.BPArtikel.AutoSetSatzDatum = True

                                    mdlbpkonstArtikel.BPArtikel.SetupLtzAendDat(Now)
                                    mdlbpkonstArtikel.BPArtikel.SetSatzDatum(ErstDatum, ErstBearbeiter, LetztesStatistikDatum, "SC")
                                    mdlbpkonstArtikel.BPArtikel.Post()
                                    Meldung = "Bei der Artikelnummer: " & StringNOTDBNull(BPVorgangpositionArchiv_ArtNr.Text, "") & " wurde das letzte Änderungsdatum auf jetzt gesetzt."
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                Else
                                    Meldung = "Fehler bei der Artikelnummer: " & StringNOTDBNull(BPVorgangpositionArchiv_ArtNr.Text, "") & " konnte das letzte Änderungsdatum nicht gesetzt werden."
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                End If
                            Else

                                Meldung = "Die Artikelnummer: " & StringNOTDBNull(BPVorgangpositionArchiv_ArtNr.Text, "") & " aus dem Vorgangarchiv: " & StornoANR & " kann nicht mehr bei den aktuellen Artikeln gefunden werden."
                                Protokoll.WriteEntry(Meldung, 999)
                            End If
                            BPVorgangpositionArchiv.Next()
                        End While
                    End If
                Else
                    ' Rules without IstStorno take their ShopStatusID directly once every enabled
                    ' check has passed.
                    Bestellstatus_neu = IntegerNotDBNull(Status("ShopStatusID"), 0)
                    Protokoll.WriteEntryProcedure("Neuer Status gefunden: " & Bestellstatus_neu.ToString, 999)
                End If

                ' A rule with ShopStatusID 0 or DBNull counts as no match, so the next rule is
                ' still tried.
                If Bestellstatus_neu <> 0 Then Exit For
istInaktiv:
nächsterBstatuss:
            Next


            '----- Hier den neuen Status für die Bestellung setzen
            SqlString = "Select s_order.status from s_order where s_order.id = " & s_order_number("s_order_id").ToString & ";"

            Bestellstatus = 0
            Try
                Bestellstatus = CInt(MySQLGetLongVALUE(SqlString))
            Catch ex As Exception

            End Try
            ' Nothing is written when the new status is 0 or equals the current one. With current
            ' 1 and new 5 the status is written; with new 0 nothing happens; with new 1 only
            ' "unchanged" is logged.
            If Bestellstatus = Bestellstatus_neu Then
                Meldung = "Neuer Bestellstatus hat sich nicht geändert. (" & Bestellstatus_neu.ToString & ")"
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If
            If Bestellstatus_neu <> 0 And Bestellstatus_neu <> Bestellstatus Then
                If useAPI Then
                    Protokoll.WriteEntry("Bestellstatus wird über die API gesetzt", 10)
                    ' The reply is interpreted as follows: "!" means an error was logged
                    ' elsewhere, any other non-empty text is shown as an error message, and an
                    ' empty reply means success.
                    RestSAPIResponse = Shopware5_Order_Update_Bestellstatus_HTTP(CInt(s_order_number("s_order_id").ToString), Bestellstatus_neu)
                    If RestSAPIResponse = "!" Then
                        Meldung = "Ein Fehler ist aufgetreten beim Versuch einen neuen Bestellstatus in den Shop zu übermitteln --> Protokoll"

                    Else
                        Meldung = RestSAPIResponse
                    End If

                    If Meldung <> "" Then
                        n.Art = BGWProgressArt.FEHLER
                        n.Meldung = Meldung
                        BGW.ReportProgress(0, n)
                        Protokoll.WriteErrorEntry("Fehler beim Setzen des neuen Status.")
                    Else
                        Meldung = "Neuer Status gefunden und per API eingetragen: " & Bestellstatus_neu.ToString
                        Protokoll.WriteEntryProcedure(Meldung, 999)
                    End If
                    ' For new status 4, when BezahlstatusStorniertsetzen is on, the payment status
                    ' is also sent as 35; the log text ties this case to an order set to
                    ' cancelled.
                    If Bestellstatus_neu = 4 Then
                        If Bezahlsstatus_stornieren Then
                            Meldung = ""
                            RestSAPIResponse = Shopware5_Order_Update_Bezahlstatus_HTTP(CInt(s_order_number("s_order_id").ToString), 35)
                            If RestSAPIResponse = "!" Then
                                Meldung = "Der Vorgang wurde auf 'storniert' gesetzt - beim Versuch den Zahlstatus auf 'Vorgang wurde abgebrochen.' zu setzen gab es aber einen Fehler. --> Protokoll"
                                Protokoll.WriteEntryProcedure(Meldung, 999)
                            End If
                        End If
                    End If
                Else
                    ' The SQL path writes the status directly into s_order. Both values are
                    ' numbers from this method, so they are concatenated rather than passed as
                    ' parameters.
                    SqlString = "Update s_order set s_order.status = " & Bestellstatus_neu & " where s_order.id = " & s_order_number("s_order_id").ToString & ";"
                    MySQLExecuteSQLNonQuery(SqlString, False)
                    Meldung = "Neuer Status gefunden und eingetragen: " & Bestellstatus_neu.ToString
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                End If
                '--------------------------
                'in s_order_history
                '--------------------------
                If History_Tabelle_da Then
                    SqlString = "Select * from s_order_history where s_order_history.orderID=" & s_order_number("s_order_id").ToString & " order by  s_order_history.change_date desc limit 1;"
                    MySQLFillDataset("S_ORDER_HISTORY", 666, "", SqlString, "S_ORDER_HISTORY")
                    If MySQLDataset.Tables("s_order_history").Rows.Count > 0 Then
                        OrderChange_userID = LongNotDBNull(MySQLDataset.Tables("S_ORDER_HISTORY").Rows(0).Item("userID"), 0)
                        OrderChange_PrevOrderStatusID = LongNotDBNull(MySQLDataset.Tables("S_ORDER_HISTORY").Rows(0).Item("order_status_id"), 0)
                        OrderChange_OrderStatusID = Bestellstatus_neu
                        OrderChange_PrevPaymentStatusID = LongNotDBNull(MySQLDataset.Tables("S_ORDER_HISTORY").Rows(0).Item("previous_payment_status_id"), 0)
                        OrderChange_PaymentStatusID = LongNotDBNull(MySQLDataset.Tables("S_ORDER_HISTORY").Rows(0).Item("payment_status_id"), 0)
                    Else
                        OrderChange_userID = ShopwareAPIUserID
                        OrderChange_PrevOrderStatusID = 0
                        OrderChange_OrderStatusID = Bestellstatus_neu
                        OrderChange_PrevPaymentStatusID = 17
                        OrderChange_PaymentStatusID = 17
                    End If
                    ' A row is only inserted when the order or payment status actually changes.
                    ' With a newest row at order status 1 and a new status 5, the row records 1 to
                    ' 5 with the payment values copied unchanged.
                    If OrderChange_PrevOrderStatusID <> OrderChange_OrderStatusID Or OrderChange_PrevPaymentStatusID <> OrderChange_PaymentStatusID Then
                        SqlString = "insert ignore into s_order_history (orderID,userID,previous_order_status_id,order_status_id,previous_payment_status_id,payment_status_id,change_date) values "
                        SqlString += "( "
                        SqlString += s_order_number("s_order_id").ToString & ","
                        SqlString += OrderChange_userID.ToString & ","
                        SqlString += OrderChange_PrevOrderStatusID.ToString & ","
                        SqlString += OrderChange_OrderStatusID.ToString & ","
                        SqlString += OrderChange_PrevPaymentStatusID.ToString & ","
                        SqlString += OrderChange_PaymentStatusID.ToString & ",now());"
                        MySQLExecuteSQLNonQuery(SqlString, False)
                        Meldung = "Anpassungen an der Tabelle s_order_history wurden gemacht."
                        Meldung += " alter Bestellstatus: " & OrderChange_PrevOrderStatusID
                        Meldung += " neuer Bestellstatus: " & OrderChange_OrderStatusID
                        Meldung += " alter Bezahlstatus: " & OrderChange_PrevPaymentStatusID
                        Meldung += " neuer Bezahlstatus: " & OrderChange_PaymentStatusID
                        Protokoll.WriteEntry(Meldung, 999)
                    End If
                End If

                '--------------------------------
                ' jetzt wird geprüft, ob für den neuen Status ein Statusmail versendet werden soll

                SqlString = "Select triggerstatusbedingung from ablaufbestellstatus where ablaufbestellstatus.shopstatusid=" & Bestellstatus_neu & ";"
                KundenEMail = FBGetOneStringValue(SqlString, "FEHLERFEHLERFEHLER", Nothing)
                If KundenEMail = "FEHLERFEHLERFEHLER" Then
                    Protokoll.WriteEntryProcedure("zu dem neuen Status: " & Bestellstatus_neu.ToString & " konnte keine Info geladen werden, ob dieser Status vom Shop zu mailen ist.", 999)
                ElseIf KundenEMail = "" Or KundenEMail.ToUpper = "FALSE" Then
                    Protokoll.WriteEntryProcedure("zum neuen Status: " & Bestellstatus_neu.ToString & " soll keine Mail vom Shop verschickt werden.", 999)
                Else
                    ' steht keine Bedingung in der Mailspalte des Ablaufbestellstatus sondern z.b. TRUE dann ist noch alles in Ordnung - es ist sofort true - nur der TRIGGER der sagt die Mail muss NUR gegen "false" geprüft werden.
                    SProz_BS = ""
                    If KundenEMail.ToUpper = "TRUE" Then
                        SProz_BS = "TRUE"
                        Protokoll.WriteEntry("Bestellstatus mailen - steht fix auf 'true' - Statusmail senden wird immer angetriggert", 999)
                    Else
                        ' ansonsten wird das ganze nun in der Formelsprache übersetzt und geprüft, ob der Bestellbefehl abgesetzt werden soll.
                        SqlString = "Select TRISB_USEDIDENTIFIERS from ablaufbestellstatus where ablaufbestellstatus.shopstatusid=" & Bestellstatus_neu & ";"
                        KopiervorlageFürAufträge = FBGetOneStringValue(SqlString, "FEHLERFEHLERFEHLER", Nothing).Trim
                        StatusZahlungsweiseUtils = New List(Of String)(KopiervorlageFürAufträge.Split(","c))
                        If StatusZahlungsweiseUtils.Count > 0 Then

                            SqlString = "Select " & vbNewLine

                            ' Each column is aliased with a table prefix (sorder_,
                            ' sorderattributes_, suser_), which is the form in which the formula
                            ' sees it once the row becomes List & Label variables.
                            For Each bez As String In S_order_FeldnamenListe
                                SqlString += " `s_order`.`" & bez & "` as sorder_" & bez & "," & vbNewLine
                            Next
                            For Each bez As String In S_order_attributes_FeldnamenListe
                                SqlString += " `s_order_attributes`.`" & bez & "` as sorderattributes_" & bez & "," & vbNewLine
                            Next
                            For Each bez As String In S_user_FeldnamenListe
                                SqlString += " `s_user`.`" & bez & "` as suser_" & bez & "," & vbNewLine
                            Next

                            ' Every field line ends with "," and vbNewLine, so cutting three
                            ' characters removes the last comma together with its line break
                            ' before FROM is added.
                            SqlString = Strings.Left(SqlString, SqlString.Length - 3)
                            SqlString += vbNewLine

                            SqlString += " FROM " & vbNewLine
                            SqlString += " `s_order`" & vbNewLine
                            SqlString += " LEFT OUTER JOIN `s_order_attributes` ON (`s_order`.`id` = `s_order_attributes`.`orderID`)" & vbNewLine
                            SqlString += " LEFT OUTER JOIN `s_user` ON (`s_order`.`userID` = `s_user`.`id`)" & vbNewLine
                            SqlString += " Where ("

                            SqlString += " s_order.id=" & s_order_number("s_order_id").ToString & ");"
                            MySQLFillDataset("sorderstatus", 665, "", SqlString, "")
                            ' The single order row becomes the List & Label variable set. Without
                            ' a row the mail decision is skipped and processing continues at
                            ' änderungv.
                            If MySQLDataset.Tables("sorderstatus").Rows.Count > 0 Then
                                LL19.LL.Variables.Clear()
                                LL19.LL.Variables.AddFromDataRow(MySQLDataset.Tables("sorderstatus").Rows(0))
                            Else
                                Protokoll.WriteEntryProcedure("Kann die Bestellung nicht einlesen um zu bestimmen, ob dafür der Status im Shop gesetzt werden soll..." & vbNewLine & SqlString, 999)
                                GoTo änderungv
                            End If

                            Try
                                ' The formula result is coerced to a Boolean and turned into
                                ' "TRUE" or "FALSE"; an evaluation error is logged and counts as
                                ' "FALSE".
                                SProz_BS = BooleanNotDBnull(LL19.LL.EvaluateExpression(KundenEMail, True), False).ToString.ToUpper
                            Catch echt As Exception
                                Protokoll.WriteErrorEntry("Es gab einen Fehler beim Herausfinden, ob der Bestellungstatus übermittelt werden soll." & vbNewLine & KundenEMail & vbNewLine & echt.Message)
                                SProz_BS = "FALSE"
                            End Try

                            Protokoll.WriteEntryProcedure("Die Auswertung der hinterlegten Formel zur Bestimmung, ob der Status vom Shop gemailt werden soll ist: " & SProz_BS, 999)
                        End If
                    End If

                    ' The shop mail command is only sent on the SQL path; with useAPI the formula
                    ' is still evaluated and logged, but nothing is mailed here.
                    If useAPI = False Then
                        If SProz_BS = "TRUE" Then
                            Protokoll.WriteEntry("Die Änderung vom Status soll laut Einstellungen im ShopConnect vom Shop verschickt werden.", 999)
                            ' ShopStatusMailen signals failure by returning "FEHLER"; any other
                            ' return is logged as success.
                            If ShopStatusMailen(Auftragsnummer, Bestellstatus_Versandstatus.order) = "FEHLER" Then
                                Protokoll.WriteErrorEntry("Bestellnummer: " & Auftragsnummer & " - es gab einen Fehler den Bestellstatus aus dem Shop heraus zu mailen - Siehe Protokoll.")
                            Else
                                Protokoll.WriteEntryProcedure("Bestellnummer: " & Auftragsnummer & " - Der Shop hat erfolgreich den Befehl zum Mailen des Bestellstatus erhalten.", 999)
                            End If
                        Else
                            Protokoll.WriteEntryProcedure("Die Änderung des Bestellstatus soll nicht vom Shop aus an den Endkunden gemailt werden.", 999)
                        End If
                    End If
                End If
            End If
änderungv:
            ' For new status 2, an archive document number and a configured column, the number is
            ' stored in s_order_attributes. The row is inserted when MySQLGetLongVALUE finds no
            ' attributes row (returns 0) and updated otherwise. The column name comes from the
            ' parameter text, while the values go in as command parameters.
            If Bestellstatus_neu = 2 And BPVorgangArchivStruktur.BPBelegNr <> "" And BSTSTAT_IN_ATTR <> "-----" Then
                SqlString = "select id from s_order_attributes where s_order_attributes.orderID=" & s_order_number("s_ordeR_id").ToString & ";"
                If MySQLGetLongVALUE(SqlString) = 0 Then
                    SqlString = "Insert ignore into s_order_attributes (orderID," & BSTSTAT_IN_ATTR & ") values (@orderID,@" & BSTSTAT_IN_ATTR & ");"
                Else
                    SqlString = "update s_order_attributes set " & BSTSTAT_IN_ATTR & "=@" & BSTSTAT_IN_ATTR & " where s_order_attributes.orderID=@orderID;"
                End If

                CMD = New MySqlCommand(SqlString, MySQLVerbindung)
                CMD.Parameters.AddWithValue("@orderID", s_order_number("s_ordeR_id"))
                CMD.Parameters.AddWithValue("@" & BSTSTAT_IN_ATTR, BPVorgangArchivStruktur.BPBelegNr)

                MySQLEQWP = MySQLExecuteQueryWithParameter(CMD, False)
                If MySQLEQWP.Result = False Then
                    Protokoll.WriteEntry("Fehler beim Setzen der Belegnummer in der s_order_attributes Tabelle: " & MySQLEQWP.Message, 999)
                End If
                CMD.Dispose()
            End If

            ' The tracking code is cut to at most 254 characters before it is sent by API or
            ' stored with a parameterised update.
            If BestellstatusTrackingnummer <> "" Then
                BestellstatusTrackingnummer = Strings.Left(BestellstatusTrackingnummer, 254)
                If useAPI Then
                    Protokoll.WriteEntry("Versand-Trackingcodes werden über die API gesetzt", 10)
                    RestSAPIResponse = Shopware5_Order_Update_Trackingcode_HTTP(CInt(s_order_number("s_order_id")), BestellstatusTrackingnummer)
                    If RestSAPIResponse = "!" Then
                        Meldung = "Ein Fehler ist aufgetreten beim Versuch einen Versand-Trackingcode in den Shop zu übermitteln --> Protokoll"
                    Else
                        Meldung = RestSAPIResponse
                    End If
                    If Meldung <> "" Then
                        n.Art = BGWProgressArt.FEHLER
                        n.Meldung = Meldung
                        BGW.ReportProgress(0, n)
                    End If
                Else
                    SqlString = "UPDATE s_order SET s_order.trackingcode = @trackingcode where s_order.id = " & s_order_number("s_order_id").ToString & " ;"
                    CMD = New MySqlCommand(SqlString, MySQLVerbindung)
                    CMD.Parameters.AddWithValue("@trackingcode", BestellstatusTrackingnummer)
                    MySQLEQWP = MySQLExecuteQueryWithParameter(CMD, False)
                    CMD.Dispose()
                End If
                ' This message is logged on both the API and the SQL path, whatever the outcome of
                ' the write.
                Meldung = "Trackingnummer: " & BestellstatusTrackingnummer & " im Shop gesetzt."
            Else
                Meldung = "Keine Trackingnummer zur Bestellung: " & Auftragsnummer & " gefunden."
            End If
            Protokoll.WriteEntryProcedure(Meldung, 999)

' Skipped orders also arrive here, so the progress counter advances once per order row, and
' cancellation can stop the run between orders.
nächsterAuftrag:
            If BGW.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            AnzahlSaetze += 1
            n.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
            n.Counter = AnzahlSaetze
            n.Rekordanzahl = AuftragsZaehler
            n.Labeltext = "Bestellstatus:"
            BGW.ReportProgress(0, n)
        Next
' Reached after the last order and from the early exits; the final report shows the bar as
' complete, even when AuftragsZaehler is 0.
ENDE:
        If BGW.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
        n.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        n.Counter = AuftragsZaehler
        n.Rekordanzahl = AuftragsZaehler
        n.Labeltext = "Bestellstatus:"
        BGW.ReportProgress(0, n)
        e.Result = 100
    End Sub
#End Region
End Class
