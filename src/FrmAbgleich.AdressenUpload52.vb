Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Partial Public Class FrmAbgleich
    Inherits Form

    Private Sub BGWUP_Adresse52_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWUP_Adresse52.DoWork
        ' Each progress report below goes through this worker, and the form receives it on its
        ' ReportProgress handler.
        Dim bgw As BackgroundWorker = CType(sender, BackgroundWorker)

        Dim prg As BGWProgress
        ' A single progress object is reused for every report. Each report sets Art first and then
        ' only the fields that kind of report needs, so fields from earlier reports can still hold
        ' old values.
        prg = New BGWProgress()

        ' The lower bound of the LtzAend range: only addresses changed since the last successful
        ' run are checked.
        Dim letzterErfolgsAbgleich As Date = CDate(FBGetProgrammParameter("SYNCZEIT_ADRESSEN_LTZERFOLG", FBProgramParameterType.DATE, "APPPARAMETER", Nothing))

        ' Both upload conditions are expressions that are evaluated per record. Each must yield a
        ' value that CBool accepts, otherwise the evaluation fails and the record counts as not to
        ' be uploaded.
        Dim adresse_upload_bedingung As String = GetFeldzuweisung("allgemein", "adresse_upload_bedingung", -100, Nothing)
        Dim ansprechpartner_upload_bedingung As String = GetFeldzuweisung("allgemein", "ansprechpartner_upload_bedingung", -100, Nothing)
        Dim aspShopwareSWFlexID As Long = 0
        Dim usersuserAddressID As Long = 0
        ' The code checks for the values "NEVER" (nothing is uploaded) and "ONCE" (contacts that
        ' already have a shop user id are skipped). Any other value updates existing shop users on
        ' every run.
        Dim adressUploadVorgabe As String = CStr(FBGetProgrammParameter("ADRUPLOADVORGABE", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))

        ' The start time of the run is captured before any record is read and is the value saved
        ' as the new last-success time at the end. Changes made after this moment therefore fall
        ' into the date range of the next run, and none are lost between runs.
        Dim JetzigeZeitFuerSAO As Date = Now

        Dim adrCounter As Integer = 0
        Dim adrImBereichCounter As Integer = 0
        Dim adressAufrufzaehler As Integer = 0

        Dim LtzAenderung_An As Date
        Dim LtzAenderung_AD As Date

        ' The name of the contact field that stores the shop user id. It is read to decide between
        ' insert and update, and written back after a new user is inserted.
        Dim AnspParameterNummer As String = FBGetProgrammParameter("BPAnspSelFeld_RE", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim UsedIdentifiers As String = ""
        Dim UsedIdentifierset As New HashSet(Of String)
        Dim UsedIdentifiersAsp As String = ""
        Dim UsedIdentifier_list As New List(Of String)
        Dim UpInsertErgebnis As Long = 0
        Dim idUsedIdentifier As String = ""
        Dim strsubOut As String = ""
        Dim SQLBefehl As String = ""
        Dim zielTabellenSet As New HashSet(Of String)
        Dim UsedIdentifiersSet_SBB_SAA_SOA As New HashSet(Of String)
        Dim feldstoreAdrAll_AnspAll As String
        Dim AdrNr As String = ""
        Dim anschriftNr As Integer = 0

        Dim adrUploadResult As Boolean = False
        Dim anspUploadResult As Boolean = False

        Dim rechnungsanschriftID As Integer = 0
        Dim lieferanschriftID As Integer = 0
        Dim rechnungsanschriftSuseraddressID As Integer = 0
        Dim lieferanschriftSuseraddressID As Integer = 0

        Dim standardRechnungsanschrift As String = ""
        Dim standardLieferanschrift As String = ""
        Dim anspNeu As Boolean = False
        Dim AnschriftIstNeu As Boolean = False

        ' Column-to-value maps for s_user, s_user_attributes, s_user_addresses and
        ' s_user_addresses_attributes. They are cleared and rebuilt for each contact or each
        ' address record before being passed to MySQL_UpdateOrInsert_Hash.
        Dim hashsu As New Hashtable
        Dim hashso As New Hashtable
        Dim hashsuaddress As New Hashtable
        Dim hashsoaddress As New Hashtable

        ' The name of the address-record field that stores the star-separated s_user_addresses
        ' ids, for example "*12*34*".
        Dim AnsAnschriftInfoField As String = FBGetProgrammParameter("BPADRSELFELD", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        'ONLY FOR TEST - otherwise Remark!
        BPGetIndexSelName(BPTabellenname_Auswahl.ADRESSEN, "SCSWADRID")
        Dim anschriftUserAddressesID_string As String = ""
        Dim UserAddressSingle As String = ""
        Dim suseraddressIDBeiAnschriftLorranor As Integer = 0
        Dim _UserAddressIDs_FromAnschrift_Lorranor As New List(Of String)
        Dim _UserAddressIDs_FromAnschrift_Lorranor_new As New List(Of String)
        Dim aspNr As Integer = 0
        Dim row As DataRow
        Dim anspAnschriftSelFelName As String = ""
        ' The index name used on BPAnsprechpartner2 to look up the contact that already holds a
        ' given shop user id.
        anspAnschriftSelFelName = BPGetIndexSelName(BPTabellenname_Auswahl.ANSPRECHPARTNER, "SWID_RECHNUNGSANSCHRIFT") ', s_user (für Ansprechpartner2 BPScan)
        Dim hashedjahr As Boolean = False
        Dim query_pruefe_auf_email_in_shopware As String = ""
        Dim query_s_user_addresses As String = ""
        Dim commandForSUSERAddress_or_SUSER_IDs As New MySqlCommand
        Dim AdresseDarfUebertragenWerden As Boolean = False
        ' The customer-specific price transfer must be switched on here, and the module must also
        ' be licensed with an end date still in the future. Otherwise it is switched off for this
        ' run and an error is logged.
        Dim kundenspeziellePreise As Boolean = CBool(FBGetProgrammParameter("KundenspezifischePreiseÜbertragen", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing))

        If kundenspeziellePreise Then
            If SCSWFlexLizenz.ModulKundenspezifischePreise And SCSWFlexLizenz.ModulKundenspezifischePreiseEndeDatum > Now And kundenspeziellePreise Then
                kundenspeziellePreise = True
            Else
                kundenspeziellePreise = False
                Protokoll.WriteErrorEntry("Keine gültige Lizenz gefunden um kundenspezifische Preise zu übertragen.")
            End If
        End If
        Dim bpAnsprechpartnerEmailSelFeld As String = GetFeldzuweisung("s_user", "email", -100, Nothing)
        ' With "NEVER", the loop is skipped but the sync time is still advanced, so a later switch
        ' to another value only picks up changes made after this run.
        If adressUploadVorgabe = "NEVER" Then

            Meldung = "Adressen sollen niemals in den Shop hochgeladen werden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            prg.Art = BGWProgressArt.DGVSTATUSMELDUNG
            prg.DGVStatusmeldung = Meldung
            bgw.ReportProgress(0, prg)
            GoTo SyncZeitSetzen
        End If

        ' The range is cancelled first so that RecordCount gives the total number of addresses,
        ' not a range left over from an earlier run.
        If BPAdressen.IsRanged = True Then
            BPAdressen.CancelRange()
        End If
        BPAdressen.First()

        adrCounter = BPAdressen.RecordCount

        ' With no addresses, no contacts or the "NEVER" setting, control jumps straight to saving
        ' the sync time, and the worker result is still 100.
        If adrCounter = 0 Then
            Meldung = "Keine Adressen im büro+ gefunden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            prg.Art = BGWProgressArt.DGVSTATUSMELDUNG
            prg.DGVStatusmeldung = Meldung
            bgw.ReportProgress(0, prg)
            GoTo SyncZeitSetzen
        End If

        LtzAenderung_AD = letzterErfolgsAbgleich

        ' Contacts are required, because every shop user is created from a contact.
        BPAnsprechpartner.First()
        If BPAnsprechpartner.RecordCount = 0 Then
            Meldung = "Keine Ansprechpartner im büro+ gefunden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            prg.Art = BGWProgressArt.DGVSTATUSMELDUNG
            prg.DGVStatusmeldung = Meldung
            bgw.ReportProgress(0, prg)
            GoTo SyncZeitSetzen
        End If
        Dim mailAdress As String
        Try
            ' This read only checks that the configured contact field exists. On failure the run
            ' jumps to Cleanup, which skips saving the sync time, so the same date range is
            ' checked again next time.
            UpInsertErgebnis = LongNotDBNull(BPAnsprechpartner.Fields(AnspParameterNummer).Value, 0)

        Catch ex As Exception
            Meldung = "Es gab einen Fehler auf das Selektionsfeld eines Ansprechpartners zuzugreifen: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
            prg.Art = BGWProgressArt.FEHLER
            prg.Meldung = Meldung
            bgw.ReportProgress(0, prg)
            GoTo Cleanup
        End Try


        SQLBefehl = "Select usedidentifiers from Feldzuweisungen where Feldname='adresse_upload_bedingung';"
        ' The stored identifier list names the variables that the address condition needs. When it
        ' is empty, it is rebuilt from the condition text, but only for the two identifiers
        ' checked here.
        UsedIdentifiers = FBGetOneStringValue(SQLBefehl, "FEHLERFEHLERFEHLER", Nothing).Trim
        If IsNothing(UsedIdentifiers) Then UsedIdentifiers = ""
        If UsedIdentifiers = "" AndAlso adresse_upload_bedingung.Trim <> "" Then
            If adresse_upload_bedingung.ToUpper.Contains("ADRESSEN.ADRNR") Then UsedIdentifiers = "ADRESSEN.AdrNr,"
            If adresse_upload_bedingung.ToUpper.Contains("ADRESSEN.WSHOPADRKZ") Then UsedIdentifiers = UsedIdentifiers & "ADRESSEN.WShopAdrKz,"
            ' A trailing comma is cut off the condition, and the configuration error is logged for
            ' the user.
            If adresse_upload_bedingung.EndsWith(",") Then
                adresse_upload_bedingung = Strings.Left(adresse_upload_bedingung, Len(adresse_upload_bedingung) - 1)
                Protokoll.WriteErrorEntry("Es wurde nicht korrekt erkannt, ob eine Adresse überhaupt in den Shop übernommen werden soll oder nicht. Bitte prüfen Sie die Einstellungen bei Adresse --> Allgemein!")
                Protokoll.WriteErrorEntry("Dieser Fehler kommt daher, weil in der Einstellung: Adresse --> Allgemein keine gültige Adressdaten rechts oben ausgewählt wurden!")
            End If
        End If

        ' Splitting "ADRESSEN.AdrNr,ADRESSEN.WShopAdrKz," gives a trailing empty entry. The length
        ' check drops it, and the set removes duplicates.
        Dim UIAwithoutKomma As String() = UsedIdentifiers.Split(","c)
        For Each idUsedIdentifier In UIAwithoutKomma
            If idUsedIdentifier.Length > 0 Then
                If Not UsedIdentifierset.Contains(idUsedIdentifier) Then
                    UsedIdentifierset.Add(idUsedIdentifier)
                End If
            End If
        Next

        ' These are the upload field mappings for the user and address tables that are active and
        ' visible. Address-table rows are also loaded here and are then skipped by the per-row
        ' table check in the user loop.
        SQLBefehl = "Select "
        SQLBefehl = SQLBefehl & " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
        SQLBefehl = SQLBefehl & " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
        SQLBefehl = SQLBefehl & " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"

        SQLBefehl = SQLBefehl & " from Feldzuweisungen"
        SQLBefehl = SQLBefehl & " Where "
        SQLBefehl = SQLBefehl & "("
        SQLBefehl = SQLBefehl & " ZIELTabelle='s_user'"
        SQLBefehl = SQLBefehl & " or ZIELTabelle='s_user_attributes'"
        SQLBefehl = SQLBefehl & " or ZIELTabelle='s_user_addresses' "
        SQLBefehl = SQLBefehl & " or ZIELTabelle='s_user_addresses_attributes' "
        SQLBefehl = SQLBefehl & ") AND feldzuweisungen.FELDZUWEISUNG<>'' and UPPER(INAKTIV)<>'TRUE' and "
        SQLBefehl = SQLBefehl & " UPORDOWN='UP'  and invisible=0 order by feldname;"
        FBFillDataset("FeldzuweisungenUser", 110, "", SQLBefehl, "", Nothing, Nothing)

        ' These are the mappings for the address tables only. They are evaluated once per address
        ' record in the inner address loop.
        SQLBefehl = "Select "
        SQLBefehl = SQLBefehl & " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
        SQLBefehl = SQLBefehl & " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
        SQLBefehl = SQLBefehl & " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"

        SQLBefehl = SQLBefehl & " from Feldzuweisungen"
        SQLBefehl = SQLBefehl & " Where "
        SQLBefehl = SQLBefehl & "("
        SQLBefehl = SQLBefehl & " ZIELTabelle='s_user_addresses' "
        SQLBefehl = SQLBefehl & " or ZIELTabelle='s_user_addresses_attributes' "
        SQLBefehl = SQLBefehl & ") AND FELDZUWEISUNG<>'' and UPPER(INAKTIV)<>'TRUE' and "
        SQLBefehl = SQLBefehl & " UPORDOWN='UP'  and invisible=0 order by feldname;"
        FBFillDataset("FeldzuweisungenUserAddresses", 111, "", SQLBefehl, "", Nothing, Nothing)

        zielTabellenSet.Clear()
        zielTabellenSet.Add("s_user")
        zielTabellenSet.Add("s_user_attributes")
        zielTabellenSet.Add("s_user_addresses")
        zielTabellenSet.Add("s_user_addresses_attributes")
        UsedIdentifiersSet_SBB_SAA_SOA.Clear()
        ' The set is replaced by the variables that the mappings of the four target tables need.
        ' The contact condition identifiers are added to it next, so one variable load serves
        ' both.
        UsedIdentifiersSet_SBB_SAA_SOA = GetBenötigteZuweisungsVariablen(zielTabellenSet, Nothing, "", "", False, Nothing)

        SQLBefehl = "Select usedidentifiers from Feldzuweisungen where Feldname='ansprechpartner_upload_bedingung';"
        UsedIdentifiersAsp = FBGetOneStringValue(SQLBefehl, "FEHLERFEHLERFEHLER", Nothing)
        Dim UIAwithoutKoma As String() = UsedIdentifiersAsp.Split(","c)

        For Each idUsedIdentifier In UIAwithoutKoma
            If idUsedIdentifier.Length > 0 Then
                If Not UsedIdentifier_list.Contains(idUsedIdentifier) Then
                    UsedIdentifiersSet_SBB_SAA_SOA.Add(idUsedIdentifier)
                End If
            End If
        Next

        ' This joined string is only used for substring tests that decide whether the yearly sales
        ' tables have to be loaded.
        feldstoreAdrAll_AnspAll = String.Join(",", UsedIdentifiersSet_SBB_SAA_SOA)

        BPAdressen.First()

        ' The address table is restricted to records whose LtzAend lies between the last
        ' successful run and now.
        BPAdressen.Indices.Item("LtzAend").Select()
        BPAdressen.SetRangeStart()
        BPAdressen.Fields("LtzAend").AsDateTime = LtzAenderung_AD
        BPAdressen.SetRangeEnd()
        BPAdressen.Fields("LtzAend").AsDateTime = Now
        BPAdressen.ApplyRange()

        ' The number of records in the range is the denominator for the progress percentage.
        adrImBereichCounter = BPAdressen.RecordCount

        Protokoll.WriteEntryProcedure("büro+ Adressen prüfen ab: " & LtzAenderung_AD.ToString, 999)

        If BPAdressen.RecordCount = 1 Then

            Meldung = BPAdressen.RecordCount.ToString & " Adresse von insgesamt " & adrCounter.ToString & " Adressen wird ab " & LtzAenderung_AD.ToString & " geprüft."
        Else
            Meldung = BPAdressen.RecordCount.ToString & " Adressen von insgesamt " & adrCounter.ToString & " Adressen werden ab " & LtzAenderung_AD.ToString & " geprüft."
        End If
        prg.Art = BGWProgressArt.DGVSTATUSMELDUNG
        prg.DGVStatusmeldung = Meldung
        bgw.ReportProgress(0, prg)

        adressAufrufzaehler = 0

        '###########
        '#### Anschrift-Schleife 
        '###########
        Do Until BPAdressen.Eof
            ' The stopwatch is restarted for each address. Together with the counter, it throttles
            ' the progress reports.
            StopUhr.Reset()
            StopUhr.Start()
            AdrNr = StringNOTDBNull(BPAdressen_AdrNr.Text, "")

            ' This flag is only passed on to the price group transfer further down.
            AdresseDarfUebertragenWerden = BooleanNotDBnull(BPAdressen.Fields("IklstKz").Value, False)
            Protokoll.WriteEntryProcedure("-------------------- Adresse: " & AdrNr & " wird geprüft.", 999)

            ' The address variables must be loaded before the condition is evaluated, because the
            ' expression reads them.
            LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, UsedIdentifierset, False, False)
            Protokoll.WriteEntryProcedure("Zuweisungsvariablen zur Adressen: " & String.Join(",", UsedIdentifierset), 10)


            Try
                ' Any error while evaluating the condition counts as "do not upload", so a broken
                ' condition skips addresses instead of stopping the run.
                adrUploadResult = CBool(LL19.LL.EvaluateExpression(adresse_upload_bedingung, False))
            Catch ex As Exception
                Meldung = "Ein Fehler ist aufgetreten beim Versuch herauszufinden, ob diese Adresse überhaupt synchronisiert werden soll: " & ex.Message & vbCrLf & adresse_upload_bedingung
                Meldung = Meldung & vbCrLf
                Meldung = Meldung & "UsedIdentifiers:" & UsedIdentifiers
                Protokoll.WriteErrorEntry(Meldung)
                adrUploadResult = False
            End Try

            If adrUploadResult = False Then
                Protokoll.WriteEntry("Die Adresse: " & AdrNr & " soll nicht in den Shop übernommen werden.", 999)
                Protokoll.WriteEntry(adresse_upload_bedingung, 10)
                Protokoll.WriteEntry("UsedIdentifiers: " & UsedIdentifiers, 10)

                GoTo NextAdress
            End If
            Protokoll.WriteEntry("Die Adresse: " & AdrNr & " soll in den Shop übernommen werden und wird hier geprüft.", 999)
            Protokoll.WriteEntry(adresse_upload_bedingung, 10)
            Protokoll.WriteEntry("UsedIdentifiers: " & UsedIdentifiers, 10)

            rechnungsanschriftID = -1
            ' -1 is the default used when the field is null. An address without a standard billing
            ' or shipping address record is skipped entirely.
            rechnungsanschriftID = IntegerNotDBNull(BPAdressen.Fields("ReAnsNr").Value, -1)

            If rechnungsanschriftID = -1 Then
                Meldung = "Zur Adresse: " & AdrNr & " kann keine Standard-Rechnungsanschrift gefunden werden. Die Adresse kann nicht geprüft werden."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                prg.Art = BGWProgressArt.FEHLER
                prg.Meldung = Meldung
                bgw.ReportProgress(0, prg)
                GoTo NextAdress
            End If

            lieferanschriftID = IntegerNotDBNull(BPAdressen.Fields("LiAnsNr").Value, -1)

            If lieferanschriftID = -1 Then
                Meldung = "Zur Adresse: " & AdrNr & " kann keine Standard-Lieferansschrift gefunden werden. Die Adresse kann nicht geprüft werden."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                prg.Art = BGWProgressArt.FEHLER
                prg.Meldung = Meldung
                bgw.ReportProgress(0, prg)
                GoTo NextAdress
            End If

            Protokoll.WriteEntry("gefundene Re- und Li AnschriftNummer aus Tabelle Adressen: " & rechnungsanschriftID.ToString & " / " & lieferanschriftID.ToString, 10)

            '#### Ansprechpartnerschleife 
            BPAnsprechpartner.Indices.Item("AdrNrAnsNrAspNr").Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner.KeyFieldCount = 1

            BPAnsprechpartner_AdrNr.Text = AdrNr
            If BPAnsprechpartner.GotoKey = False Then
                Meldung = "Adresse: " & AdrNr & " soll hochgeladen werden - es ist aber kein einziger Ansprechpartner vorhanden"
                Protokoll.WriteEntryProcedure(Meldung, 999)
                prg.Art = BGWProgressArt.FEHLER
                prg.Meldung = Meldung
                bgw.ReportProgress(0, prg)
                GoTo NextAdress
            End If

            Meldung = "Alle Ansprechpartner zur Adresse: " & AdrNr & " werden geprüft."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            Do Until BPAnsprechpartner_AdrNr.Text <> AdrNr Or BPAnsprechpartner.Eof
                '#### Adresse = Ansprechpartner gefunden ####
                anschriftNr = IntegerNotDBNull(BPAnsprechpartner_AnsNr.Value, 0)
                aspNr = IntegerNotDBNull(BPAnsprechpartner_AspNr.Value, 0)
                aspShopwareSWFlexID = 0
                Protokoll.WriteEntryProcedure("Ansprechpartner:  " & aspNr.ToString & " wird geprüft.", 999)
                Meldung = "Adresse: " & AdrNr
                Meldung = Meldung & " Anschrift: " & anschriftNr.ToString
                Meldung = Meldung & " Ansprechpartner: " & aspNr.ToString
                Meldung = Meldung & " wird geprüft."
                Protokoll.WriteEntryProcedure(Meldung, 10)

                'Anschrift Prüfen nach Ansprechpartner
                BPAnschriften.Indices.Item("AdrNrAnsNr").Select()
                BPAnschriften.SetKey()
                BPAnschriften_AdrNr.AsString = AdrNr
                BPAnschriften_AnsNr.AsInteger = anschriftNr
                If BPAnschriften.GotoKey = False Then
                    Meldung = "Die Anschrift, die es eigentlich geben müsste kann nicht gefunden werden - der nächste Ansprechpartner wird geprüft."
                    Protokoll.WriteErrorEntry(Meldung)
                    aspShopwareSWFlexID = 0

                Else
                    'wird der Ansprechpartner auch übertragen?
                    LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, UsedIdentifiersSet_SBB_SAA_SOA, False, False)
                    Protokoll.WriteEntryProcedure("Zuweisungsvariablen zur Adressen: " & String.Join(",", UsedIdentifiersSet_SBB_SAA_SOA), 10)
                    LL_GetVariables_From_BP("ADRESSEN_ANSCHRIFT", "ADRESSEN_ANSCHRIFT", False, UsedIdentifiersSet_SBB_SAA_SOA, False, False)
                    Protokoll.WriteEntryProcedure("Zuweisungsvariablen zur Anschrift: " & String.Join(",", UsedIdentifiersSet_SBB_SAA_SOA), 10)
                    LL_GetVariables_From_BP("ADRESSEN_ANSCHRIFT_ASP", "ADRESSEN_ANSCHRIFT_ASP", False, UsedIdentifiersSet_SBB_SAA_SOA, False, False)
                    Protokoll.WriteEntryProcedure("Zuweisungsvariablen zur Ansprechpartner: " & String.Join(",", UsedIdentifiersSet_SBB_SAA_SOA), 10)

                    Protokoll.WriteEntryProcedure("Adressen, Anschrift und Anschrift_ASP wurden eingelesen.", 10)


                    anspUploadResult = False
                    Try
                        ' As with addresses, any evaluation error counts as "do not upload this
                        ' contact".
                        anspUploadResult = CBool(LL19.LL.EvaluateExpression(ansprechpartner_upload_bedingung, False))
                    Catch ex As Exception
                        Meldung = "Ein Fehler ist aufgetreten beim Versuch herauszufinden, ob dieser Ansprechpartner überhaupt synchronisiert werden soll: " & ex.Message & vbCrLf & ansprechpartner_upload_bedingung
                        Meldung = Meldung & vbCrLf
                        Meldung = Meldung & "UsedIdentifiers:" & UsedIdentifiersAsp
                        Protokoll.WriteErrorEntry(Meldung)
                        anspUploadResult = False
                    End Try
                    If anspUploadResult = False Then
                        Protokoll.WriteEntry("Der Ansprechpartner: " & aspNr.ToString & " soll nicht in den Shop übernommen werden.", 999)
                        Protokoll.WriteEntry(ansprechpartner_upload_bedingung, 10)
                        ' Setting the id to 0 before jumping to NextAsp makes the price transfer
                        ' after that label skip this contact.
                        aspShopwareSWFlexID = 0

                        GoTo NextAsp
                    End If
                    Protokoll.WriteEntry("Der Ansprechpartner: " & aspNr.ToString & " soll in den Shop übernommen werden.", 999)
                    Protokoll.WriteEntry(ansprechpartner_upload_bedingung, 10)

                    '####
                    '#### BPAdressen_Ums einlesen, wenn gebraucht
                    '####

                    If feldstoreAdrAll_AnspAll.ToUpper.Contains("ADRESSEN_UMS.") Then
                        hashedjahr = True
                        BPAdressen_Ums.First()
                        Do Until BPAdressen_Ums.Eof
                            ' The loop stops at the first row whose year is the current year. If
                            ' no such row exists, hashedjahr stays True.
                            If IntegerNotDBNull(BPAdressen_Ums.Fields("Jahr").Value, 0) = Now.Year Then
                                hashedjahr = False
                                Exit Do
                            End If
                            BPAdressen_Ums.Next()
                        Loop
                        LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMS", False, UsedIdentifiersSet_SBB_SAA_SOA, hashedjahr, False)
                        Protokoll.WriteEntryProcedure("ADRESSEN_UMS wurden eingelesen.", 10)
                    End If
                    If feldstoreAdrAll_AnspAll.ToUpper.Contains("ADRESSEN_UMSVJ.") Then
                        hashedjahr = True
                        BPAdressen_Ums.First()
                        Do Until BPAdressen_Ums.Eof
                            If IntegerNotDBNull(BPAdressen_Ums.Fields("Jahr").Value, 0) = Now.Year - 1 Then
                                hashedjahr = False
                                Exit Do
                            End If
                            BPAdressen_Ums.Next()
                        Loop
                        LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMSVJ", False, UsedIdentifiersSet_SBB_SAA_SOA, hashedjahr, False)
                        Protokoll.WriteEntryProcedure("ADRESSEN_UMSVJ wurden eingelesen.", 10)
                    End If
                    If feldstoreAdrAll_AnspAll.ToUpper.Contains("ADRESSEN_UMSVJ2.") Then
                        hashedjahr = True
                        BPAdressen_Ums.First()
                        Do Until BPAdressen_Ums.Eof
                            If IntegerNotDBNull(BPAdressen_Ums.Fields("Jahr").Value, 0) = Now.Year - 2 Then
                                hashedjahr = False
                                Exit Do
                            End If
                            BPAdressen_Ums.Next()
                        Loop
                        LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMSVJ2", False, UsedIdentifiersSet_SBB_SAA_SOA, hashedjahr, False)
                        Protokoll.WriteEntryProcedure("ADRESSEN_UMSVJ2 wurden eingelesen.", 10)
                    End If

                    '###############################
                    '### nun wird die Adresse eigentlich überprüft
                    '### ist die Adressen schon im Shop vorhanden?
                    '###############################
                    hashedjahr = False

                    ' The field definitions are built from the variables just loaded, before the
                    ' mapping formulas are evaluated.
                    LL_Define_Fields("ALLEFELDER", True)
                    aspShopwareSWFlexID = 0

                    Try
                        ' A stored value of 0 or null means the contact has no shop user yet. A
                        ' positive value is the s_user id written there by an earlier run.
                        aspShopwareSWFlexID = IntegerNotDBNull(BPAnsprechpartner.Fields(AnspParameterNummer).Value, 0)
                    Catch ex As Exception
                        Meldung = "Ein Fehler ist aufgetreten beim Versuch die Shopware Zuweisung beim Re-Ansprechpartner auszulesen." & ex.Message
                        Protokoll.WriteErrorEntry(Meldung)
                        aspShopwareSWFlexID = 0
                        GoTo NextAsp
                    End Try


                    If aspShopwareSWFlexID > 0 Then
                        'Aktion wenn die Adresse schon übertragen worden ist (aspShopwareSWFlexID>0)
                        'Überprüfen, ob aspShopwareSWFlexID tatsächlich existiert
                        query_pruefe_auf_email_in_shopware = "Select id from s_user where id=" & aspShopwareSWFlexID & ";"
                        ' The code treats a result different from the stored id as "this user no
                        ' longer exists in the shop". The contact is then not recreated, and the
                        ' user is asked to clear the field by hand.
                        UpInsertErgebnis = MySQLGetIDVALUE(query_pruefe_auf_email_in_shopware)
                        If UpInsertErgebnis <> aspShopwareSWFlexID Then    'wenn die id beim Ansprechpartner hinterlegt, aber nicht im Shop vorhanden ist.
                            Meldung = "Bei der Adresse: " & AdrNr
                            Meldung = Meldung & " ist bei der Anschrift " & rechnungsanschriftID.ToString
                            Meldung = Meldung & " beim Ansprechpartner: " & StringNOTDBNull(BPAnsprechpartner_AspNr.Text, "")
                            Meldung = Meldung & " (" & StringNOTDBNull(BPAnsprechpartner.Fields("VNA").Text, "") & " " & StringNOTDBNull(BPAnsprechpartner.Fields("NNA").Text, "") & ")"
                            Meldung = Meldung & " eine SWID (Nr: " & aspShopwareSWFlexID.ToString & ") hinterlegt, die es so im Shop nicht gibt." & vbCrLf
                            Meldung = Meldung & "Sie sollten diese SWID im SWID_Rechnungsanschrift Selektionsfeld: " & AnspParameterNummer & " beim Ansprechpartner löschen."
                            prg.Art = BGWProgressArt.DGVSTATUSMELDUNG
                            prg.DGVStatusmeldung = Meldung
                            bgw.ReportProgress(0, prg)
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            aspShopwareSWFlexID = 0
                            GoTo NextAsp
                        End If
                    End If

                    ' Under "ONCE", a contact that already has a valid shop user is left
                    ' untouched, including its addresses.
                    If aspShopwareSWFlexID > 0 And adressUploadVorgabe = "ONCE" Then
                        'wenn die Vorgabe ist nur einmal zu übertragen und die Adresse schon einmal übertragen wurde.
                        Meldung = "Adresse: " & AdrNr
                        Meldung = Meldung & ", Rechnungsanschrift: " & rechnungsanschriftID.ToString
                        Meldung = Meldung & ", " & "Ansprechpartner: " & StringNOTDBNull(BPAnsprechpartner_AspNr.Text, "")
                        Meldung = Meldung & " ist bereits im Shop und soll nicht weiter synchronisiert werden."
                        Protokoll.WriteEntryProcedure(Meldung, 999)
                        aspShopwareSWFlexID = 0
                        GoTo NextAsp
                    End If

                    Try
                        ' The e-mail mapping is evaluated as an expression. Each "¶" in the result
                        ' becomes a line break, and the result is trimmed.
                        mailAdress = Replacestr(CStr(LL19.LL.EvaluateExpression(bpAnsprechpartnerEmailSelFeld, True)), "¶", vbCrLf).Trim
                    Catch ex As Exception
                        Meldung = "Ein Fehler ist aufgetreten beim Versuch die e-Mail Zuweisung beim Re-Ansprechpartner auszulesen." & ex.Message
                        Protokoll.WriteErrorEntry(Meldung)
                        aspShopwareSWFlexID = 0
                        GoTo NextAsp
                    End Try
                    ' The e-mail address identifies the shop user, so a contact without one is
                    ' only reported and skipped.
                    If mailAdress = "" Then 'Abfangen, falls es keine Emailadresse gibt.
                        Meldung = "Bei der Adresse: " & AdrNr & " ist ein Ansprechpartner (" & StringNOTDBNull(BPAnsprechpartner.Fields("VNA").Text, "") & " " & StringNOTDBNull(BPAnsprechpartner.Fields("NNA").Text, "") & ") ohne Email Adresse hinterlegt - der kann nicht im Shop angelegt werden."
                        prg.Art = BGWProgressArt.DGVSTATUSMELDUNG
                        prg.DGVStatusmeldung = Meldung
                        bgw.ReportProgress(0, prg)

                        aspShopwareSWFlexID = 0
                        GoTo NextAsp
                    End If

                    'hier Check ob E-Mail im Shop vorhanden ist
                    If 0 = aspShopwareSWFlexID Then
                        ' The e-mail address is escaped before being placed in the SQL text.
                        query_pruefe_auf_email_in_shopware = "Select id from s_user where s_user.email='" & MySqlHelper.EscapeString(mailAdress) & "';"
                        Protokoll.WriteEntryProcedure("User ID = 0 --> Adresse im Shop?" & vbCrLf & query_pruefe_auf_email_in_shopware, 10)
                        UpInsertErgebnis = MySQLGetIDVALUE(query_pruefe_auf_email_in_shopware)

                        ' A user found by e-mail that already has addresses blocks the contact. A
                        ' user found by e-mail without addresses is deleted together with its
                        ' attributes, so that a fresh user can be inserted below.
                        If 0 <> UpInsertErgebnis Then
                            'lösche das Ergebnis aus dem Shop - hier soll eine neue UserID übertragen werden.
                            query_pruefe_auf_email_in_shopware = "Select id from s_user_addresses where s_user_addresses.user_id=" & UpInsertErgebnis.ToString & ";"
                            If 0 <> MySQLGetIDVALUE(query_pruefe_auf_email_in_shopware) Then
                                Meldung = "Die Emailadresse: " & mailAdress & " gibt es im Shop bei der USerID: " & UpInsertErgebnis.ToString & " bereits - doppelte Emailadressen / UserID's sind nicht zulässig."
                                prg.Art = BGWProgressArt.DGVSTATUSMELDUNG
                                prg.DGVStatusmeldung = Meldung
                                bgw.ReportProgress(0, prg)
                                Meldung = Meldung & vbCrLf & "Wenn die E-Mail Adresse im büro+ eindeutig ist, und die userID: " & UpInsertErgebnis.ToString & " noch keinem zugewiesen ist, dann kann die UserID manuell beim Ansprechpartner hinterlegt werden."

                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                aspShopwareSWFlexID = 0
                                GoTo NextAsp
                            End If

                            query_pruefe_auf_email_in_shopware = "Delete from s_user where id=" & UpInsertErgebnis.ToString & ";"
                            MySQLExecuteSQLNonQuery(query_pruefe_auf_email_in_shopware, False)
                            query_pruefe_auf_email_in_shopware = "Delete from s_user_attributes where userID=" & UpInsertErgebnis.ToString & ";"
                            MySQLExecuteSQLNonQuery(query_pruefe_auf_email_in_shopware, False)

                        End If
                        'setze hier, dass es eine neue UserID ist. Danach soll der User dort angelegt werden.
                        anspNeu = True
                        Protokoll.WriteEntryProcedure("neuer Ansprechpartner wird übernommen.", 10)
                    Else
                        anspNeu = False
                        Protokoll.WriteEntryProcedure("vorhandener Ansprechpartner mit ID: " & aspShopwareSWFlexID.ToString & " wird geändert.", 10)
                    End If

                    'Hashtable mit allen fertig gebildeten Werten befüllen - um dann entweder insert oder update zu machen.
                    hashsu.Clear()

                    hashso.Clear()

                    ' Each active mapping row produces one column value for s_user or
                    ' s_user_attributes.
                    For Each row In FBDataset.Tables("FeldzuweisungenUser").Rows
                        'Hier werden alle Zuweisungen für die s_user bzw. s_user_attributes individuell vorgenommen.

                        If row("FELDNOUPDATE").ToString.ToUpper = "TRUE" And anspNeu = False Then
                            'Aktion, wenn das Feld nicht überschrieben werden soll
                            'und der Ansprechpartner schon im Shop vorhanden ist

                            GoTo NextUserZuweisung
                        End If

                        If row("ZIELTABELLE").ToString.ToLower <> "s_user" And row("ZIELTABELLE").ToString.ToLower <> "s_user_attributes" Then
                            GoTo NextUserZuweisung
                        End If

                        strsubOut = CStr(row("Feldzuweisung"))

                        ' LL_FXWert is shared by all mappings, so every input field is reset
                        ' before each call to LL_GetFXValue. Otherwise a previous row's formula,
                        ' value or error flag would carry over.
                        LL_FXWert.Fehler_erhalten = False
                        LL_FXWert.FeldTyp = row("FELDTYP").ToString.ToUpper
                        LL_FXWert.FXFormel = strsubOut
                        LL_FXWert.FXWert = ""
                        LL_FXWert.Meldung = ""
                        LL_FXWert.Zieltabelle = "Adresse"
                        LL_FXWert.Zieldataset = Nothing
                        LL_FXWert.Feldname = row("Feldname").ToString
                        LL_FXWert = LL_GetFXValue(LL_FXWert)
                        ' A mapping whose formula fails is left out of the map, so that column
                        ' keeps its old value (update) or the database default (insert).
                        If LL_FXWert.Fehler_erhalten Then GoTo NextUserZuweisung

                        If LL_FXWert.FeldTyp = "STRING" Then
                            ' For string fields flagged HTML, the value is converted from RTF to
                            ' HTML. The HTML_SCHRIFTART flag is passed through as "TRUE" or
                            ' "FALSE".
                            If row("HTML").ToString.ToUpper = "TRUE" Then
                                If row("HTML_SCHRIFTART").ToString.ToUpper = "TRUE" Then
                                    LL_FXWert.FXWert = ConvertRTF2HTML(CStr(LL_FXWert.FXWert), "TRUE")
                                Else
                                    LL_FXWert.FXWert = ConvertRTF2HTML(CStr(LL_FXWert.FXWert), "FALSE")
                                End If
                            End If

                        End If
                        Select Case row("Zieltabelle").ToString.ToLower
                            Case "s_user"
                                ' A PASSWORD value is hashed with MD5Encrypt, and "encoder" is set
                                ' to "md5" in the same map. The key is removed first because
                                ' Hashtable.Add throws on an existing key.
                                If LL_FXWert.Feldname.ToUpper = "PASSWORD" Then
                                    LL_FXWert.FXWert = MD5Encrypt(CStr(LL_FXWert.FXWert))
                                    If hashsu.ContainsKey("encoder") Then hashsu.Remove("encoder")
                                    hashsu.Add("encoder", "md5")
                                End If
                                Try
                                    ' When several mappings target the same column, the first one
                                    ' in FELDNAME order wins, and the later ones are ignored.
                                    If Not hashsu.ContainsKey(LL_FXWert.Feldname) Then hashsu.Add(LL_FXWert.Feldname, LL_FXWert.FXWert)
                                Catch ex As Exception
                                End Try

                            Case "s_user_attributes"
                                Try
                                    If Not hashso.ContainsKey(LL_FXWert.Feldname) Then hashso.Add(LL_FXWert.Feldname, LL_FXWert.FXWert)
                                Catch ex As Exception
                                End Try

                            Case Else
                                Protokoll.WriteEntry("Es soll was in die Zieltabelle: " & row("Zieltabelle").ToString & " geschrieben werden - das ist hier nicht möglich.", 999)
                        End Select


NextUserZuweisung:
                        ' Cancellation inside the mapping loop exits at once. The sync time is not
                        ' saved, so the whole range is processed again next run.
                        If bgw.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If

                    Next

                    If LL_FXWert.Feldname.ToUpper = "PASSWORD" Then
                        If hashsu.ContainsKey("encoder") Then hashsu.Remove("encoder")
                        hashsu.Add("encoder", "md5")
                    End If
                    If anspNeu = True Then     'Neuer AP - dann erst einmal inserten.
                        ' The insert returns the new s_user id, and 0 is treated as failure. On
                        ' failure the contact is skipped, with its id at 0, so no prices are sent.
                        aspShopwareSWFlexID = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_user", hashsu, "")

                        If 0 = aspShopwareSWFlexID Then
                            Meldung = "Es gab einen Fehler den aktuellen Ansprechpartner im Shop zu hinterlegen. Protokoll prüfen! Obwohl ein neuer User angelegt wurde kam keine UserID zurück."
                            prg.Art = BGWProgressArt.FEHLER
                            prg.Meldung = Meldung
                            bgw.ReportProgress(0, prg)

                            GoTo NextAsp

                        End If
                        '##
                        '## hier prüfen, ob die vom Shop neu vergebene UserID im büro+ schon bei einem anderen Ansprechpartner hinterlegt ist
                        '##
                        If BPAnsprechpartner2.IsRanged = True Then
                            BPAnsprechpartner2.CancelRange()
                        End If

                        Try
                            BPAnsprechpartner2.Indices.Item(anspAnschriftSelFelName).Select()
                            BPAnsprechpartner2.SetKey()
                            ' If the index or field cannot be set, this is only logged, and the
                            ' GotoKey below still runs on whatever key is set.
                            BPAnsprechpartner2.Fields(AnspParameterNummer).Value = aspShopwareSWFlexID
                        Catch ex As Exception
                            Protokoll.WriteErrorEntry("Fehler beim setzen vom Index auf die Tabelle: Ansprechpartner2 um zu prüfen, ob es die UserID im büro+ schon gibt: " & ex.Message)
                        End Try


                        ' A collision stores a warning in the NOTSTOPMELDUNG parameter and cancels
                        ' the worker with result 50. The sync time is not saved.
                        If BPAnsprechpartner2.GotoKey Then
                            Meldung = " !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!" & vbCrLf
                            Meldung = Meldung & "Ein neuer User mit der Mailadresse: " & mailAdress & " wurde mit der neuen UserID: " & aspShopwareSWFlexID.ToString & " im Shop angelegt." & vbCrLf
                            Meldung = Meldung & "Die UserID wurde so automatisch vom Shop vergeben." & vbCrLf
                            Meldung = Meldung & "Diese UserID sollte eigentlich bei der Adresse: " & AdrNr & " bei der Anschrift: " _
                                            & anschriftNr.ToString & " beim Ansprechpartner: " & aspNr.ToString & " hinterlegt werden." & vbCrLf
                            Meldung = Meldung & "Das klappt aber nicht, weil die UserID bereits bei der Adresse: " & StringNOTDBNull(BPAnsprechpartner2.Fields("AdrNr").Text, "") _
                                             & " bei der Anschrift: " & IntegerNotDBNull(BPAnsprechpartner2.Fields("ansnr").Value, 0).ToString & " beim Ansprechpartner: " & IntegerNotDBNull(BPAnsprechpartner2.Fields("ASPNR").Value, 0).ToString & " hinterlegt ist." & vbCrLf
                            Meldung = Meldung & "Hier wird abgebrochen. Prüfen Sie den Sachverhalt - offensichtlich vergibt der Shop ID's, die es schon längst im büro+ gibt!" & vbCrLf
                            Meldung = Meldung & "Wenn Sie sicher sind, dass das Verhalten passt, dann hinterlegen Sie bei eigentlichen Adresse die obige USerID im Feld der Rechnungs-SCSWFlexID" & vbCrLf
                            Meldung = Meldung & "Kontaktieren Sie Allerex, falls etwas unklar ist!" & vbCrLf
                            Meldung = Meldung & " !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!"
                            Protokoll.WriteErrorEntry(Meldung)
                            FBSetProgrammParameter("NOTSTOPMELDUNG", FBProgramParameterType.STRING, Meldung, "APPPARAMETER", Nothing)
                            prg.Art = mdlAllgemein.BGWProgressArt.FEHLER
                            prg.Meldung = "!! Riesen Problem beim Anlegen neuer User im Shop --> Protokoll beachten!"
                            bgw.ReportProgress(0, prg)

                            e.Cancel = True
                            e.Result = 50
                            Exit Sub
                        End If
                        Try
                            ' A failure to start the transaction is ignored, and the edit and post
                            ' still run.
                            BPAnsprechpartner.StartTransaction()
                        Catch ex As Exception

                        End Try
                        BPAnsprechpartner_Edit()
                        ' The new shop user id is written back to the contact, so the next run
                        ' takes the update path.
                        BPAnsprechpartner.Fields(AnspParameterNummer).Value = aspShopwareSWFlexID
                        Try
                            ' On a post or commit failure the contact edit is rolled back.
                            ' Processing then continues with the new id, so the user's attributes
                            ' and addresses are still written to the shop.
                            BPAnsprechpartner.Post()
                            BPAnsprechpartner.Commit()
                        Catch ex As Exception
                            Meldung = "Es gab einen Fehler beim Ansprechpartner der Adresse: " & AdrNr & " eine SCSWFlex USerID zu hinterlegen. Die ID: " & aspShopwareSWFlexID & " ist wahrscheinlich schon vergeben." & vbCrLf & ex.Message
                            prg.Art = mdlAllgemein.BGWProgressArt.FEHLER
                            prg.Meldung = Meldung
                            bgw.ReportProgress(0, prg)

                            BPAnsprechpartner.Rollback()
                        End Try

                    Else
                        'Aktion, wenn es den User schon gibt
                        SQLBefehl = " where id=" & aspShopwareSWFlexID.ToString & ";"
                        ' For an existing user, only the mapped columns are updated, restricted to
                        ' that user's id. A result of 0 is treated as failure and skips the
                        ' contact.
                        UpInsertErgebnis = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user", hashsu, SQLBefehl)
                        If 0 = UpInsertErgebnis Then
                            Meldung = "Es gab einen Fehler den aktuellen Ansprechpartner im Shop zu aktualisieren. Protokoll prüfen!"
                            prg.Art = mdlAllgemein.BGWProgressArt.FEHLER
                            prg.Meldung = Meldung
                            bgw.ReportProgress(0, prg)
                            aspShopwareSWFlexID = 0
                            GoTo NextAsp
                        End If

                    End If

                    '##
                    '## Userattributes
                    '##

                    UpInsertErgebnis = MySQLGetIDVALUE("select id from s_user_attributes where s_user_attributes.userID=" & aspShopwareSWFlexID.ToString & ";")
                    If 0 = UpInsertErgebnis Then
                        If hashso.ContainsKey("userID") = False Then hashso.Add("userID", aspShopwareSWFlexID)

                        UpInsertErgebnis = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_user_attributes", hashso, "")
                        If UpInsertErgebnis = 0 Then
                            Meldung = "Es gab einen Fehler einen Datensatz in die Tabelle s_user_attributes hinzuzufügen. Protokoll prüfen!"
                            prg.Art = mdlAllgemein.BGWProgressArt.FEHLER
                            prg.Meldung = Meldung
                            bgw.ReportProgress(0, prg)
                            Protokoll.WriteEntry("Auch mit dem Fehler wird hier weitergemacht.", 999)

                        End If

                    Else
                        ' An empty map would produce an update without columns, so the update is
                        ' only sent when at least one attribute value exists. userID is replaced
                        ' so it always matches this user.
                        If hashso.Count > 0 Then
                            If hashso.ContainsKey("userID") = True Then hashso.Remove("userID")
                            hashso.Add("userID", aspShopwareSWFlexID)
                            SQLBefehl = " where userID=" & aspShopwareSWFlexID.ToString & ";"
                            UpInsertErgebnis = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_attributes", hashso, SQLBefehl)

                        End If

                    End If

                    '##
                    '## SUserAddresses
                    '##
                    BPAnschriften.Indices.Item("AdrNrAnsNr").Select()
                    BPAnschriften.SetKey()
                    BPAnschriften_AdrNr.AsString = AdrNr
                    BPAnschriften.KeyFieldCount = 1
                    BPAnschriften.GotoKey()
                    standardRechnungsanschrift = ""
                    standardLieferanschrift = ""
                    Do Until BPAnschriften_AdrNr.AsString <> AdrNr Or BPAnschriften.Eof
                        'Hier wird über jede Anschrift der Adressnummer durchgegangen.

                        Protokoll.WriteEntry("BGWUp_Adresse52 (Anschrift): " & AdrNr & " - Anschrift: " & IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0).ToString, 999)
                        ' Only address and address-record variables are reloaded here. Formulas
                        ' that reference ADRESSEN_ANSCHRIFT_ASP cannot be resolved in this loop,
                        ' which the error branch below reports.
                        LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, UsedIdentifiersSet_SBB_SAA_SOA, False, False)
                        LL_GetVariables_From_BP("ADRESSEN_ANSCHRIFT", "ADRESSEN_ANSCHRIFT", False, UsedIdentifiersSet_SBB_SAA_SOA, False, False)

                        hashedjahr = False

                        LL_Define_Fields("ALLEFELDER", True)
                        hashsuaddress.Clear()
                        hashsoaddress.Clear()

                        ' The same filtering rules as for s_user apply: FELDNOUPDATE skips
                        ' existing users, and only the two address tables are accepted.
                        For Each row In FBDataset.Tables("FeldzuweisungenUseraddresses").Rows

                            If row("FELDNOUPDATE").ToString.ToUpper = "TRUE" And anspNeu = False Then
                                'Aktion, wenn das Feld nicht überschrieben werden soll
                                'und der Ansprechpartner schon im Shop vorhanden ist

                                GoTo NextUserAdressZuweisung
                            End If

                            If row("ZIELTABELLE").ToString.ToLower <> "s_user_addresses" And row("ZIELTABELLE").ToString.ToLower <> "s_user_addresses_attributes" Then

                                GoTo NextUserAdressZuweisung
                            End If

                            strsubOut = CStr(row("Feldzuweisung"))

                            LL_FXWert.Fehler_erhalten = False
                            LL_FXWert.FeldTyp = row("FELDTYP").ToString.ToUpper
                            LL_FXWert.FXFormel = strsubOut
                            LL_FXWert.FXWert = ""
                            LL_FXWert.Meldung = ""
                            LL_FXWert.Zieltabelle = "Anschrift"
                            LL_FXWert.Zieldataset = Nothing
                            LL_FXWert.Feldname = row("Feldname").ToString
                            LL_FXWert = LL_GetFXValue(LL_FXWert)
                            ' A failed mapping is skipped. Formulas that use contact data get an
                            ' extra log entry explaining why they fail here.
                            If LL_FXWert.Fehler_erhalten Then
                                If strsubOut.ToUpper.Contains("ADRESSEN_ANSCHRIFT_ASP") Then
                                    Protokoll.WriteErrorEntry("Die Feldzuweisung konnte nicht aufgelöst werden. Es soll beim Feld: " & LL_FXWert.Feldname & " versucht werden auf Daten des Ansprechpartners zuzugreifen - diese Daten stehen hier aber nicht zur Verfügung.")
                                End If

                                GoTo NextUserAdressZuweisung
                            End If
                            If LL_FXWert.FeldTyp = "STRING" Then
                                If row("HTML").ToString.ToUpper = "TRUE" Then
                                    If row("HTML_SCHRIFTART").ToString.ToUpper = "TRUE" Then
                                        LL_FXWert.FXWert = ConvertRTF2HTML(CStr(LL_FXWert.FXWert), "TRUE")
                                    Else
                                        LL_FXWert.FXWert = ConvertRTF2HTML(CStr(LL_FXWert.FXWert), "FALSE")
                                    End If
                                End If

                            End If
                            Select Case row("Zieltabelle").ToString.ToLower
                                Case "s_user_addresses"
                                    Try
                                        If hashsuaddress.ContainsKey(LL_FXWert.Feldname) = False Then hashsuaddress.Add(LL_FXWert.Feldname, LL_FXWert.FXWert)
                                    Catch ex As Exception

                                    End Try

                                Case "s_user_addresses_attributes"
                                    Try
                                        If hashsoaddress.ContainsKey(LL_FXWert.Feldname) = False Then hashsoaddress.Add(LL_FXWert.Feldname, LL_FXWert.FXWert)
                                    Catch ex As Exception

                                    End Try

                                Case Else
                                    Protokoll.WriteEntry("Anschrift: Es soll was in die Zieltabelle: " & row("Zieltabelle").ToString & " geschrieben werden - das ist hier nicht möglich.", 999)
                            End Select
NextUserAdressZuweisung:
                            If bgw.CancellationPending Then
                                e.Cancel = True
                                Exit Sub
                            End If

                        Next

                        '#######
                        '####### nun wird geprüft, ob ein Datensatz bei der Anschrift eines Users in der s_user_addresses vorhanden ist - oder nicht.
                        '#######
                        'Hier wird das Selektionsfeld ausgelesen und in die Liste übernommen.
                        anschriftUserAddressesID_string = StringNOTDBNull(BPAnschriften.Fields(AnsAnschriftInfoField).Text, "")
                        If IsNothing(anschriftUserAddressesID_string) Then anschriftUserAddressesID_string = ""
                        _UserAddressIDs_FromAnschrift_Lorranor = New List(Of String)(anschriftUserAddressesID_string.Split("*"c))
                        _UserAddressIDs_FromAnschrift_Lorranor_new.Clear()

                        ' The working copy starts equal to the stored list, and ids that no longer
                        ' exist in the shop are removed from it.
                        For Each UserAddressSingle In _UserAddressIDs_FromAnschrift_Lorranor
                            _UserAddressIDs_FromAnschrift_Lorranor_new.Add(UserAddressSingle)
                        Next
                        If _UserAddressIDs_FromAnschrift_Lorranor.Count > 0 Then
                            For Each UserAddressSingle In _UserAddressIDs_FromAnschrift_Lorranor
                                If UserAddressSingle.Trim <> "" Then
                                    suseraddressIDBeiAnschriftLorranor = CInt(Val(UserAddressSingle))
                                    ' Each positive id is looked up in s_user_addresses. A result
                                    ' of 0 means the row is gone, so the id is dropped and logged.
                                    If suseraddressIDBeiAnschriftLorranor > 0 Then        'Check ob die s_user_addresses ID existiert
                                        query_s_user_addresses = "Select id from s_user_addresses where id = " & suseraddressIDBeiAnschriftLorranor.ToString & ";"
                                        UpInsertErgebnis = MySQLGetIDVALUE(query_s_user_addresses)
                                        If UpInsertErgebnis = 0 Then       'wenn die Id 0 ist, dann gibt es diesen Eintrag nicht mehr.
                                            _UserAddressIDs_FromAnschrift_Lorranor_new.Remove(UserAddressSingle)
                                            Protokoll.WriteErrorEntry("Im büro+ ist bei dieser Anschrift die s_user_addresses ID: " & UserAddressSingle & " hinterlegt - diese Adresse gibt es im Shop aber nicht mehr. Löschen Sie gegebenenfalls die Nummer im Selektionsfeld der Anschrift im büro+")
                                        End If
                                    End If
                                End If

                            Next
                        End If
                        'Wenn IDs entfernt wurden, wird das Selektionsfeld der Anschrift korrigiert.
                        If _UserAddressIDs_FromAnschrift_Lorranor_new.Count <> _UserAddressIDs_FromAnschrift_Lorranor.Count Then
                            SQLBefehl = "*"
                            For Each UserAddressSingle In _UserAddressIDs_FromAnschrift_Lorranor_new
                                If UserAddressSingle <> "" Then
                                    SQLBefehl = SQLBefehl & UserAddressSingle & "*"
                                End If
                            Next
                            If Len(SQLBefehl) = 1 Then SQLBefehl = ""    ' Hinzugefügt, weil bei leeren Sel.Feldern immer ein * gespeichert wurde.
                            SQLBefehl = Replace(SQLBefehl, "**", "*")

                            'Update nur der Anschrift durchführen, da ein Fehler bei der Auslesung der UserAdressIDs stattgefunden hat.
                            LtzAenderung_An = CDate(BPAnschriften.Fields("LtzAend").Value)
                            BPAnschriften_Edit()
                            BPAnschriften.SetupLtzAendDat(LtzAenderung_An)
                            If SQLBefehl = "" Then
                                BPAnschriften.Fields(AnsAnschriftInfoField).Clear()   'geändert, da sonst beim nächsten Abgleich das leere Feld immer wieder als * gespeichert wurde und eine Änderung ausgelöst hat.
                            Else
                                BPAnschriften.Fields(AnsAnschriftInfoField).Text = SQLBefehl
                            End If
                            BPAnschriften.Post()
                            ' The local copy follows the corrected field, so the append step below
                            ' works on the cleaned value.
                            anschriftUserAddressesID_string = SQLBefehl

                        End If

                        usersuserAddressID = 0
                        ' The stored ids are combined with OR, each restricted to this user.
                        ' Example for user 7 with ids 12 and 34: "... where (user_id=7 and id=12)
                        ' OR (user_id=7 and id=34)". The trailing "OR " is cut off and ";"
                        ' appended.
                        If _UserAddressIDs_FromAnschrift_Lorranor.Count > 0 Then
                            query_s_user_addresses = "Select id from s_user_addresses where "
                            For Each UserAddressSingle In _UserAddressIDs_FromAnschrift_Lorranor
                                'Hier können mehrere UserAdressen ID's hinterlegt sein
                                suseraddressIDBeiAnschriftLorranor = CInt(Val(UserAddressSingle))
                                If suseraddressIDBeiAnschriftLorranor <> 0 Then
                                    query_s_user_addresses = query_s_user_addresses & " (s_user_addresses.user_id=" & aspShopwareSWFlexID.ToString & " and s_user_addresses.id=" & suseraddressIDBeiAnschriftLorranor.ToString & ") OR "
                                End If
                            Next
                            ' If no id was usable, the query still ends with "where ". No lookup
                            ' is made, and the address record counts as new for this user.
                            If query_s_user_addresses.EndsWith("where ") Then
                                usersuserAddressID = 0
                            Else
                                query_s_user_addresses = Strings.Left(query_s_user_addresses, query_s_user_addresses.Length - 3)
                                query_s_user_addresses = query_s_user_addresses & ";"
                                Protokoll.WriteEntry(query_s_user_addresses, 10)

                                usersuserAddressID = MySQLGetIDVALUE(query_s_user_addresses)

                            End If
                        End If

                        ' Any stored ids belonging to other users do not count here. Without a
                        ' match for this user, a new shop address is created for it.
                        If usersuserAddressID = 0 Then      'insert, wenn es noch keine userAddressID gibt
                            AnschriftIstNeu = True
                            Protokoll.WriteEntry("Die Anschrift ist neu.", 10)
                        Else
                            AnschriftIstNeu = False
                            Protokoll.WriteEntry("Die Anschrift wurde mit der SUSERADDRESSES_ID: " & usersuserAddressID.ToString & " im Shop gefunden.", 10)

                        End If

                        '############
                        '############## nun wird für den User eine neue Anschrift eingetragen - oder eine alte upgedated
                        '############

                        If AnschriftIstNeu Then
                            'Aktion, wenn die Anschrift des Users noch nicht im Shop vorhanden ist.
                            If hashsuaddress.ContainsKey("user_id") Then hashsuaddress.Remove("user_id")
                            hashsuaddress.Add("user_id", aspShopwareSWFlexID)
                            usersuserAddressID = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_user_addresses", hashsuaddress, "")

                            ' A failed insert skips the attributes and the extra ids, but the
                            ' default-address bookkeeping at NextAnschrift still runs.
                            If 0 = usersuserAddressID Then
                                Meldung = "Es gab einen Fehler einen Datensatz in die Tabelle s_user_addresses hinzuzufügen. Protokoll prüfen!"
                                prg.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                prg.Meldung = Meldung
                                bgw.ReportProgress(0, prg)
                                Protokoll.WriteEntry("Auch mit dem Fehler wird hier weitergemacht.", 999)
                                GoTo NextAnschrift

                            End If
                            Protokoll.WriteEntry("Die Anschrift wurde neu angelegt und hat die ID: " & usersuserAddressID.ToString, 10)

                        Else
                            'Aktion, wenn die Anschrift des Users bereits angelegt ist und Update der Daten erforderlich ist
                            If hashsuaddress.Count > 0 Then

                                If hashsuaddress.ContainsKey("user_id") Then hashsuaddress.Remove("user_id")
                                hashsuaddress.Add("user_id", aspShopwareSWFlexID)
                                SQLBefehl = " where id = " & usersuserAddressID.ToString & ";"
                                UpInsertErgebnis = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_addresses", hashsuaddress, SQLBefehl)


                            End If
                        End If

                        '############## Jetzt geht es um die s_user_addresses_attributes
                        If usersuserAddressID <> 0 Then
                            'Wenn die Shopware ID noch nicht im Selektionsfeld der Anschrift steht, wird sie dort eingetragen.
                            If Not anschriftUserAddressesID_string.Contains("*" & usersuserAddressID.ToString & "*") Then
                                If anschriftUserAddressesID_string.EndsWith("*") Then
                                    anschriftUserAddressesID_string = anschriftUserAddressesID_string & usersuserAddressID.ToString & "*"
                                Else
                                    anschriftUserAddressesID_string = "*" & usersuserAddressID.ToString & "*"
                                End If
                                BPAnschriften_Edit()
                                BPAnschriften.Fields(AnsAnschriftInfoField).Text = anschriftUserAddressesID_string
                                BPAnschriften.Post()

                            End If

                            ' The attribute row is linked by address_id, inserted if missing, or
                            ' otherwise updated when values exist.
                            If hashsoaddress.ContainsKey("address_id") Then hashsoaddress.Remove("address_id")
                            hashsoaddress.Add("address_id", usersuserAddressID)
                            query_s_user_addresses = "select id from s_user_addresses_attributes where address_id=" & usersuserAddressID.ToString & ";"
                            UpInsertErgebnis = MySQLGetIDVALUE(query_s_user_addresses)

                            If UpInsertErgebnis = 0 Then
                                If 0 = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_user_addresses_attributes", hashsoaddress, "") Then
                                    Meldung = "Es gab einen Fehler einen Datensatz in die Tabelle s_user_addresses_attributes hinzuzufügen. Protokoll prüfen!"
                                    prg.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                    prg.Meldung = Meldung
                                    bgw.ReportProgress(0, prg)
                                    Protokoll.WriteEntry("Auch mit dem Fehler wird hier weitergemacht.", 999)
                                    GoTo NextAnschrift
                                End If


                            Else
                                If hashsoaddress.Count > 0 Then
                                    SQLBefehl = " where address_id=" & usersuserAddressID.ToString & ";"
                                    UpInsertErgebnis = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_addresses_attributes", hashsoaddress, SQLBefehl)
                                End If
                            End If


                            '################################################################################################
                            '### ab hier werden die weiteren hinterlegten s_user_addresses IDs der Anschrift upgedated
                            '################################################################################################

                            If _UserAddressIDs_FromAnschrift_Lorranor.Count > 0 Then

                                For Each UserAddressSingle In _UserAddressIDs_FromAnschrift_Lorranor

                                    suseraddressIDBeiAnschriftLorranor = CInt(Val(UserAddressSingle))
                                    If suseraddressIDBeiAnschriftLorranor <> 0 AndAlso suseraddressIDBeiAnschriftLorranor <> usersuserAddressID Then
                                        If hashsuaddress.ContainsKey("user_id") Then hashsuaddress.Remove("user_id")
                                        SQLBefehl = " where id=" & suseraddressIDBeiAnschriftLorranor.ToString & ";"
                                        UpInsertErgebnis = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_addresses", hashsuaddress, SQLBefehl)

                                        If hashsoaddress.ContainsKey("address_id") Then hashsoaddress.Remove("address_id")
                                        SQLBefehl = " where address_id=" & suseraddressIDBeiAnschriftLorranor.ToString & ";"
                                        UpInsertErgebnis = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_addresses_attributes", hashsoaddress, SQLBefehl)
                                    End If


                                Next


                            End If

                        End If
' Reached after every address record, including failed ones, so that the cursor always advances.
NextAnschrift:

                        ' The field text of the standard billing and shipping address records is
                        ' remembered, because it holds the shop ids used to set the user's default
                        ' addresses.
                        If IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0) = rechnungsanschriftID Then standardRechnungsanschrift = BPAnschriften.Fields(AnsAnschriftInfoField).Text
                        If IntegerNotDBNull(BPAnschriften_AnsNr.Value, 0) = lieferanschriftID Then standardLieferanschrift = BPAnschriften.Fields(AnsAnschriftInfoField).Text
                        'hier wird der Name bzw. die Anrede aus dem User eingetragen - wenn leer dann füllen - sonst lassen
                        MySQLExecuteSQLNonQuery("update s_user_addresses set firstname=(select firstname from s_user where s_user.id=" & aspShopwareSWFlexID.ToString & ") where (s_user_addresses.firstname is null or s_user_addresses.firstname='') and s_user_addresses.id=" & usersuserAddressID.ToString & ";", False)
                        MySQLExecuteSQLNonQuery("update s_user_addresses set lastname=(select lastname from s_user where s_user.id=" & aspShopwareSWFlexID.ToString & ") where (s_user_addresses.lastname is null or s_user_addresses.lastname='') and s_user_addresses.id=" & usersuserAddressID.ToString & ";", False)
                        MySQLExecuteSQLNonQuery("update s_user_addresses set salutation=(select salutation from s_user where s_user.id=" & aspShopwareSWFlexID.ToString & ") where (s_user_addresses.salutation is null or s_user_addresses.salutation='') and s_user_addresses.id=" & usersuserAddressID.ToString & ";", False)
                        BPAnschriften.Next()
                    Loop


                    ' Only for a newly inserted user are the default billing and shipping ids
                    ' derived from the remembered field texts. Each is built with the same OR
                    ' query restricted to this user, and 0 is used when no id is found.
                    If anspNeu = True Then     'Neuer AP - dann Standardanschriften setzen.
                        Protokoll.WriteEntryProcedure("Der Ansprechpartner ist neu - jetzt wird standard Rechnungs- und Lieferanschrift gesetzt.", 999)
                        If IsNothing(standardRechnungsanschrift) Then standardRechnungsanschrift = ""
                        _UserAddressIDs_FromAnschrift_Lorranor = New List(Of String)(standardRechnungsanschrift.Split("*"c))
                        query_s_user_addresses = "Select id from s_user_addresses where "
                        For Each UserAddressSingle In _UserAddressIDs_FromAnschrift_Lorranor
                            suseraddressIDBeiAnschriftLorranor = CInt(Val(UserAddressSingle))
                            If suseraddressIDBeiAnschriftLorranor <> 0 Then
                                query_s_user_addresses = query_s_user_addresses & " (s_user_addresses.user_id=" & aspShopwareSWFlexID.ToString & " and s_user_addresses.id=" & suseraddressIDBeiAnschriftLorranor.ToString & ") OR "
                            End If
                        Next
                        If query_s_user_addresses.EndsWith("where ") Then
                            rechnungsanschriftSuseraddressID = 0
                        Else
                            query_s_user_addresses = Strings.Left(query_s_user_addresses, query_s_user_addresses.Length - 3)
                            query_s_user_addresses = query_s_user_addresses & ";"
                            rechnungsanschriftSuseraddressID = CInt(MySQLGetIDVALUE(query_s_user_addresses))
                        End If

                        If IsNothing(standardLieferanschrift) Then standardLieferanschrift = ""
                        _UserAddressIDs_FromAnschrift_Lorranor = New List(Of String)(standardLieferanschrift.Split("*"c))
                        query_s_user_addresses = "Select id from s_user_addresses where "
                        For Each UserAddressSingle In _UserAddressIDs_FromAnschrift_Lorranor
                            suseraddressIDBeiAnschriftLorranor = CInt(Val(UserAddressSingle))
                            If suseraddressIDBeiAnschriftLorranor <> 0 Then
                                query_s_user_addresses = query_s_user_addresses & " (s_user_addresses.user_id=" & aspShopwareSWFlexID.ToString & " and s_user_addresses.id=" & suseraddressIDBeiAnschriftLorranor.ToString & ") OR "
                            End If
                        Next
                        If query_s_user_addresses.EndsWith("where ") Then
                            lieferanschriftSuseraddressID = 0

                        Else
                            query_s_user_addresses = Strings.Left(query_s_user_addresses, query_s_user_addresses.Length - 3)
                            query_s_user_addresses = query_s_user_addresses & ";"
                            lieferanschriftSuseraddressID = CInt(MySQLGetIDVALUE(query_s_user_addresses))
                        End If
                        ' Both default ids are written in one update. A value of 0 is written when
                        ' no matching address was found.
                        query_pruefe_auf_email_in_shopware = "update s_user set default_billing_address_id=" & rechnungsanschriftSuseraddressID.ToString & ", default_shipping_address_id=" & lieferanschriftSuseraddressID.ToString
                        query_pruefe_auf_email_in_shopware = query_pruefe_auf_email_in_shopware & " where id=" & aspShopwareSWFlexID.ToString & ";"
                        MySQLExecuteSQLNonQuery(query_pruefe_auf_email_in_shopware, False)
                    Else
                        Protokoll.WriteEntryProcedure("Der Ansprechpartner ist nicht neu - eine neue Zuweisung zu Standard Rechnungs- und Lieferanschrift findet nicht statt.", 999)

                    End If
                    ' These calls run for every contact that reached this point, new or existing,
                    ' with its shop user id.
                    CheckDefaultaddress("BILLING", aspShopwareSWFlexID)
                    CheckDefaultaddress("SHIPPING", aspShopwareSWFlexID)
                    Update_suser_old_tables(aspShopwareSWFlexID)
                End If

' Every skipped contact arrives here with its id set to 0. Only contacts that were written to the
' shop (or kept under "ONCE") would have a positive id at this point.
NextAsp:
                '#####################
                '#### kundenabweichende Preise der Adresse im Shop hinterlegen
                '#####################
                If aspShopwareSWFlexID > 0 And kundenspeziellePreise Then

                    ' Setting only the AdrNr key field checks whether the address has any
                    ' differing article data at all.
                    BPAbwArtikelDaten.Indices.Item("AdrNrArtNr").Select()
                    BPAbwArtikelDaten.SetKey()
                    BPAbwArtikelDaten.Fields("AdrNr").AsString = AdrNr
                    BPAbwArtikelDaten.KeyFieldCount = 1
                    If BPAbwArtikelDaten.GotoKey Then
                        'Adressnummer hat kundenzugewiesene Preise - und die müssen übertragen werden.

                        Protokoll.WriteEntry("(6a) Diese Adressnummer: " & AdrNr & " mit der UserID: " & aspShopwareSWFlexID.ToString & " hat kundenabweichende Preise - das wird im Shop hinterlegt.", 10)
                        Check_s_plugin_pricegroup(AdrNr, aspShopwareSWFlexID, AdresseDarfUebertragenWerden)
                    Else
                        Protokoll.WriteEntry("Diese Adressnummer: " & AdrNr & " hat keine kundenabweichende Preise.", 10)
                    End If
                End If

                ' A failure to move to the next contact cancels the whole run without saving the
                ' sync time, so the next run repeats the range.
                Try
                    BPAnsprechpartner.Next()
                Catch ex As Exception
                    Meldung = "Es gab einen Fehler zum nächsten Datensatz zu wechseln - bitte den Vorgang komplett wiederholen. Hier nun Abbruch." & ex.Message
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    prg.Art = BGWProgressArt.FEHLER
                    prg.Meldung = Meldung
                    bgw.ReportProgress(0, prg)
                    e.Cancel = True
                    Exit Sub
                End Try

            Loop

' Reached for every address, including skipped ones, so the counter matches the records visited.
NextAdress:
            adressAufrufzaehler += 1

            If bgw.CancellationPending Then
                e.Cancel = True
                Exit Sub
            Else
                ' A progress report is sent after a slow address (over 2 seconds) or on every
                ' fifth one. Example: 15 of 60 in range gives 15*100/60 = 25 percent. The guard
                ' avoids dividing by zero.
                If StopUhr.ElapsedMilliseconds > 2000 Or adressAufrufzaehler Mod 5 = 0 Then
                    prg.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                    prg.Counter = adressAufrufzaehler
                    prg.Rekordanzahl = adrImBereichCounter
                    prg.Labeltext = "Adressen:"
                    If adrImBereichCounter > 0 Then
                        bgw.ReportProgress(CInt(adressAufrufzaehler * 100 / adrImBereichCounter), prg)
                    End If
                End If
            End If

            BPAdressen.Next()
        Loop
SyncZeitSetzen:
        ' Only the normal end and the early exits before the loop save the run's start time.
        ' Cancellation paths and the Cleanup jump leave the old time in place.
        FBSetProgrammParameter("SYNCZEIT_ADRESSEN_LTZERFOLG", FBProgramParameterType.DATE, JetzigeZeitFuerSAO, "APPPARAMETER", Nothing)
Cleanup:

        ' A cancellation that arrives after the loop still marks the worker as cancelled, even
        ' though the sync time has already been saved.
        If bgw.CancellationPending Then

            e.Cancel = True
            Exit Sub
        End If

        ' 100 marks a completed run. 50 is set only for the duplicate user id case.
        e.Result = 100
    End Sub


End Class
