Option Explicit On

Imports BpNT

Imports System.ComponentModel
Imports System.Data.OleDb


Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on a background worker and pushes changed source addresses into the shop tables. For
    ''' each address changed since the last successful sync it builds and runs INSERT or UPDATE
    ''' statements for the user, its attributes and its billing address, one pass per billing
    ''' contact. It then does one delivery-address pass per address. All UI feedback goes through
    ''' ReportProgress. e.Result becomes 100 when the end is reached, 50 on the duplicate-ID hard
    ''' stop, and e.Cancel is set whenever cancellation is noticed or advancing the contact cursor
    ''' fails.
    ''' </summary>
    Private Sub BGWUP_Adresse_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWUP_Adresse.DoWork
        ' The worker that raised the event is used for every progress report and every
        ' CancellationPending poll. The handler never touches form controls itself; the form only
        ' learns about status lines, errors and progress through the ErrorBGW payload passed to
        ' ReportProgress.
        Dim BGW As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        Dim sql As String = ""
        ' For an insert, the plain string collects the column list and its temp partner collects
        ' the value list. For an update, the plain string alone collects "column=value," pairs and
        ' the temp string stays empty. The same pairing holds for the attribute, billing and
        ' shipping strings declared around it. Each pair must grow in lockstep so that the n-th
        ' column lines up with the n-th value.
        Dim sqluser As String = ""
        Dim WertInteger As Integer
        Dim sqluserattributes As String = ""
        Dim sqlusertemp As String = ""
        Dim sqluserattributestemp As String = ""
        Dim SqlBillingAddresstemp As String = ""
        Dim SqlBillingAddressAttributestemp As String = ""
        Dim SQLBillingAddress As String = ""
        Dim SQLBillingAddressAttributes As String = ""
        Dim SqlShippingAddress As String = ""
        Dim SqlShippingAddressAttributes As String = ""
        Dim SqlShippingAddressTemp As String = ""
        Dim SqlShippingAddressAttributesTemp As String = ""
        ' ErrorBGW must be a value type, since it is used without New. Every report reuses this
        ' one local. Art tells the receiver how to read it: status line, error or progress. Only
        ' the members matching that Art are filled each time, so members set for an earlier
        ' report, such as Labeltext, keep their old content.
        Dim ErrorBGW As mdlAllgemein.BGWProgress
        ' Set True before each year search over BPAdressen_Ums and set False as soon as a row with
        ' the wanted Jahr is met. It is then passed to LL_GetVariables_From_BP, so True there
        ' means no row for that year was found.
        Dim ADR_UMSfound As Boolean = False
        ' Lower bound of the change window. Only addresses whose LtzAend lies between this stored
        ' time and now are examined. The value is written back at AbgleichEnde, so each run that
        ' reaches that label makes the next run start where this one started.
        Dim LtzAbgleich As DateTime = mdlFBDatenbank.FBGetProgrammParameter("SYNCZEIT_ADRESSEN_LTZERFOLG", mdlFBDatenbank.FBProgramParameterType.DATE, "APPPARAMETER", Nothing)
        ' Captured before any work is done rather than at the end. Because this start time is
        ' stored as the new lower bound, addresses changed while the run is still busy fall inside
        ' the next run's window instead of being missed.
        Dim ActDateTime As DateTime = Now()

        ' Counts every address taken from the ranged table, including those skipped by a condition
        ' or an error jump. Together with AnzahlAdressen it drives the progress percentage.
        Dim AnzahlVerarbeitet As Integer = 0
        Dim UsedIdentifiers As String = ""

        ' Reused three times to ask GetBenötigteZuweisungsVariablen which source variables the
        ' mappings of a group of target tables need. Each result set is also joined into a comma
        ' string, so a plain substring test can tell later whether a variable group is referenced
        ' at all.
        Dim BP_Tabellen As New HashSet(Of String)
        Dim UsedFieldsSCSWFlex_HS As New HashSet(Of String)
        Dim UsedFieldsSCSWFlex As String
        Dim UsedFieldsSCSWFlexShipping_HS As New HashSet(Of String)
        Dim UsedFieldsSCSWFlexShipping As String
        Dim UsedFieldsSCSWFlexUms_HS As New HashSet(Of String)
        Dim UsedFieldsSCSWFlexUms As String

        Dim StrUsedIdentifiers As String = ""
        ' Holds only the identifiers used by the address condition. This small set is loaded first
        ' for every address, so that addresses failing the condition never pay for loading the
        ' full billing variable set.
        Dim UsedIdentifiers_HS As New HashSet(Of String)
        Dim ZuweisRow As DataRow

        Dim nachKommaStellen As Double = 0
        Dim WertString As String = ""
        Dim WertLong As Long = 0

        Dim WertDatetime As New DateTime()
        Dim WertBoolean As Boolean = False

        ' -1 marks "not set" for the billing and delivery address numbers and the delivery contact
        ' number. IntegerNotDBNull gets -1 as its fallback where these are read, so a null source
        ' field also ends in the "not found" branch.
        Dim ReAnsNr As Integer = 0
        Dim LiAnsNr As Integer = 0
        Dim AspLiNr As Integer = 0
        Dim AspReNr As Integer = 0

        Dim IndexSelNameSWIDRE As String = ""
        ' Name of the contact-table index over the SWID_RECHNUNGSANSCHRIFT field.
        ' BPAnsprechpartner2 seeks on it later to find any contact that already stores a given
        ' shop user id.
        IndexSelNameSWIDRE = mdlBPNext.BPGetIndexSelName(mdlBPNext.BPTabellenname_Auswahl.ANSPRECHPARTNER, "SWID_RECHNUNGSANSCHRIFT")

        ' Both conditions are expressions evaluated per record further down. An evaluation error
        ' counts as False, just like a False result, so the address or contact is skipped rather
        ' than the run stopped.
        Dim AdresseUploadBedingung As String = mdlLL_Felder.GetFeldzuweisung("allgemein", "adresse_upload_bedingung", -100, Nothing)
        Dim AnsprechpartnerUploadBedingung As String = mdlLL_Felder.GetFeldzuweisung("allgemein", "ansprechpartner_upload_bedingung", -100, Nothing)

        Dim booCheckFeldZuweisungUpload As Boolean = False

        ' Three cases are handled. NEVER ends the run at once. ONCE skips billing contacts and
        ' delivery contacts that already carry a verified shop id. Any other value, including an
        ' empty one, lets linked shop records be updated on every run.
        Dim UploadVorgabe As String = mdlFBDatenbank.FBGetProgrammParameter("ADRUPLOADVORGABE", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)

        ' Names of the contact fields that hold shop ids, taken from configuration. The billing
        ' field holds the s_user id. The code further down also writes that same user id into the
        ' delivery field. A wrong name only shows up as an exception when the field is accessed.
        Dim BPAnspSelFeld_RE As String = mdlFBDatenbank.FBGetProgrammParameter("BPAnspSelFeld_RE", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim BPAnspSelFeld_LI As String = mdlFBDatenbank.FBGetProgrammParameter("BPAnspSelFeld_LI", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString

        Dim BillingAdressID As Long = 0
        ' Gains one entry per billing contact that reaches the write step. The delivery part only
        ' tests whether it is empty: a non-empty list means at least one contact of this address
        ' was written.
        Dim liResults As New List(Of Long)

        Dim ShippingAdressID As Long = 0
        Dim IDBillingAddressNeu As Long = 0
        Dim UserAttributeID As Long = 0

        ' Mapping expression for s_user.email. It is evaluated per billing contact; its result is
        ' used to find existing shop users, and an empty result blocks both creating and updating
        ' that contact.
        Dim SQLEmailVariable As String = mdlLL_Felder.GetFeldzuweisung("s_user", "email", -100, Nothing)
        Dim Emailadresse As String
        Dim NewBillingAddressUser As Boolean = False
        Dim NewShippingAddressUser As Boolean = False

        Dim AnzahlAdressenGesamt As Integer = 0
        Dim AnzahlAdressen As Integer = 0

        ' NEVER jumps to AbgleichEnde, not to NextBGWeintrag, so even this run that uploads
        ' nothing stores ActDateTime as the last successful sync time.
        If UploadVorgabe = "NEVER" Then
            Meldung = "Adressen sollen niemals in den Shop hochgeladen werden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
            ErrorBGW.DGVStatusmeldung = Meldung
            BGW.ReportProgress(0, ErrorBGW)
            GoTo AbgleichEnde
        End If

        ' A range left on BPAdressen from an earlier run would lower RecordCount and hide
        ' addresses. It is cancelled before the total is counted. The total is used only in the
        ' status message below.
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        BPAdressen.First()
        ' AnzahlAdressenGesamt is the unfiltered count. AnzahlAdressen, taken after ApplyRange, is
        ' the one used for the progress percentage.
        AnzahlAdressenGesamt = BPAdressen.RecordCount

        ' An empty address table also ends at AbgleichEnde, which stores the sync time even though
        ' nothing was checked.
        If AnzahlAdressenGesamt = 0 Then
            Meldung = "Keine Adressen im büro+ gefunden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
            ErrorBGW.DGVStatusmeldung = Meldung
            BGW.ReportProgress(0, ErrorBGW)
            GoTo AbgleichEnde
        End If

        ' The window always starts at the stored last-success time; a null parameter is not
        ' special-cased here.
        Dim StartDateAdressenIndex As DateTime = LtzAbgleich
        ' At least one contact record is required, both because nothing can be uploaded without
        ' contacts and because the probe below reads a field from the current contact record.
        BPAnsprechpartner.First()
        If BPAnsprechpartner.RecordCount = 0 Then
            Meldung = "Keine Ansprechpartner im büro+ gefunden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
            ErrorBGW.DGVStatusmeldung = Meldung
            BGW.ReportProgress(0, ErrorBGW)
            GoTo AbgleichEnde
        End If

        Try
            ' Probe read of the configured billing selection field on the first contact. A
            ' misspelled field name throws once here instead of once per contact inside the loop.
            ' On failure control goes to NextBGWeintrag, which bypasses AbgleichEnde. The last
            ' sync time therefore stays unchanged and the same window is examined again on the
            ' next run.
            WertLong = mdlAllgemein.LongNotDBNull(BPAnsprechpartner.Fields.Item(BPAnspSelFeld_RE).Value, 0)
        Catch ex As Exception
            Meldung = "Es gab einen Fehler auf das Selektionsfeld eines Ansprechpartners zuzugreifen: " + ex.Message
            Protokoll.WriteErrorEntry(Meldung)
            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
            ErrorBGW.Meldung = Meldung
            BGW.ReportProgress(0, ErrorBGW)
            GoTo NextBGWeintrag
        End Try


        Dim SqlFeldzuweisungen As String

        ' The usedidentifiers column stored with the address-condition mapping lists the variable
        ' names that condition refers to, comma-separated.
        SqlFeldzuweisungen = "Select usedidentifiers from Feldzuweisungen where Feldname='adresse_upload_bedingung';"


        UsedIdentifiers = mdlFBDatenbank.FBGetOneStringValue(SqlFeldzuweisungen, "FEHLERFEHLERFEHLER", Nothing)
        ' Empty pieces are dropped and duplicates are added once. For example, "A,,B,A," yields
        ' the set {A, B}.
        Dim strids As String() = UsedIdentifiers.Split(CChar(","))
        For Each element As String In strids
            StrUsedIdentifiers = element
            If StrUsedIdentifiers.Length > 0 Then
                If UsedIdentifiers_HS.Contains(StrUsedIdentifiers) = False Then
                    UsedIdentifiers_HS.Add(StrUsedIdentifiers)
                End If
            End If

        Next

        ' Loads every active upload mapping row for the user, billing and delivery target tables
        ' into the FeldzuweisungenUser table of FBDataset. Both mapping loops below iterate this
        ' single table and filter by target table themselves. A user-table row is therefore
        ' ignored by the delivery loop and a delivery row by the billing loop.
        SqlFeldzuweisungen = "Select "
        SqlFeldzuweisungen &= " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
        SqlFeldzuweisungen &= " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
        SqlFeldzuweisungen &= " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"
        SqlFeldzuweisungen &= " from Feldzuweisungen where"
        SqlFeldzuweisungen &= " ("
        SqlFeldzuweisungen &= " ZIELTabelle='s_user'"
        SqlFeldzuweisungen &= " or ZIELTabelle='s_user_attributes'"
        SqlFeldzuweisungen &= " or ZIELTabelle='s_user_billingaddress' "
        SqlFeldzuweisungen &= " or ZIELTabelle='s_user_billingaddress_attributes' "
        SqlFeldzuweisungen &= " or ZIELTabelle='s_user_shippingaddress' "
        SqlFeldzuweisungen &= " or ZIELTabelle='s_user_shippingaddress_attributes' "
        ' Rows whose mapping text is empty, whose INAKTIV reads TRUE in any letter case, whose
        ' direction is not UP, or whose invisible flag is set never reach either loop.
        SqlFeldzuweisungen &= ") AND FELDZUWEISUNG<>'' and UPPER(INAKTIV)<>'TRUE' and "
        ' Ordering by field name fixes the order in which columns appear in the generated
        ' statements. Insert columns and values are appended in that same order, so the two lists
        ' stay aligned.
        SqlFeldzuweisungen &= " UPORDOWN='UP'  and invisible=0 order by feldname;"


        ' The dataset table is filled once per run and read for every contact. A mapping changed
        ' during the run takes effect only on the next run.
        mdlFBDatenbank.FBFillDataset("FeldzuweisungenUser", 110, "", SqlFeldzuweisungen, "", Nothing, Nothing)

        BP_Tabellen.Clear()
        ' These four target tables define the variables the billing pass must load. The
        ' identifiers of the contact condition are merged into the same set next.
        BP_Tabellen.Add("s_user")
        BP_Tabellen.Add("s_user_attributes")
        BP_Tabellen.Add("s_user_billingaddress")
        BP_Tabellen.Add("s_user_billingaddress_attributes")

        UsedFieldsSCSWFlex_HS.Clear()
        ' The returned set replaces the one created at declaration, so the Clear on the line
        ' before has no effect on the result.
        UsedFieldsSCSWFlex_HS = mdlLL_Felder.GetBenötigteZuweisungsVariablen(BP_Tabellen, Nothing, "", "", False, Nothing)

        SqlFeldzuweisungen = "Select usedidentifiers from Feldzuweisungen where Feldname='ansprechpartner_upload_bedingung';"

        ' ansprechpartner_upload_bedingung
        UsedIdentifiers = mdlFBDatenbank.FBGetOneStringValue(SqlFeldzuweisungen, "FEHLERFEHLERFEHLER", Nothing)
        ' Identifiers of the contact condition go into UsedFieldsSCSWFlex_HS, the billing variable
        ' set, and not into UsedIdentifiers_HS. An identifier already present in
        ' UsedIdentifiers_HS is not added here.
        strids = UsedIdentifiers.Split(CChar(","))
        For Each element As String In strids
            StrUsedIdentifiers = element
            If StrUsedIdentifiers.Length > 0 Then
                If UsedIdentifiers_HS.Contains(StrUsedIdentifiers) = False Then
                    UsedFieldsSCSWFlex_HS.Add(StrUsedIdentifiers)
                End If
            End If

        Next
        ' hier sind alle Variablen drin für die Adresse, die eigendliche Adresse und die des Ansprechpartners die als Rechnungsanschrift gelten
        '  - wir holen uns hier also alles was gebraucht wird, um nicht noch mal Adressen lesen zu müssen
        UsedFieldsSCSWFlex = String.Join(",", UsedFieldsSCSWFlex_HS)

        ' jetzt versorgen wir uns noch mit den Lieferadressen
        BP_Tabellen.Clear()
        ' Variable set for the delivery pass, built from the two shipping target tables. It is
        ' loaded only for the standard delivery contact, after the billing loop.
        BP_Tabellen.Add("s_user_shippingaddress")
        BP_Tabellen.Add("s_user_shippingaddress_attributes")
        UsedFieldsSCSWFlexShipping_HS.Clear()
        UsedFieldsSCSWFlexShipping_HS = mdlLL_Felder.GetBenötigteZuweisungsVariablen(BP_Tabellen, Nothing, "", "", False, Nothing)
        UsedFieldsSCSWFlexShipping = String.Join(",", UsedFieldsSCSWFlexShipping_HS)


        ' jetzt versorgen wir uns noch mit den Adress_Ums adressen

        BP_Tabellen.Clear()
        ' The variable set for the s_user_addresses tables is computed the same way and joined
        ' into its own comma string.
        BP_Tabellen.Add("s_user_addresses")
        BP_Tabellen.Add("s_user_addresses_attributes")
        UsedFieldsSCSWFlexUms_HS.Clear()
        UsedFieldsSCSWFlexUms_HS = mdlLL_Felder.GetBenötigteZuweisungsVariablen(BP_Tabellen, Nothing, "", "", False, Nothing)
        UsedFieldsSCSWFlexUms = String.Join(",", UsedFieldsSCSWFlexUms_HS)

        ' The cursor is moved to the start before the index is switched, so the range applies from
        ' a defined position.
        BPAdressen.First()

        ' Range on the LtzAend index. The value assigned after SetRangeStart is the lower bound
        ' and the one assigned after SetRangeEnd is the upper bound. ApplyRange then limits the
        ' table to addresses changed between the last successful sync and now. The order of these
        ' calls is what assigns each value to its bound.
        BPAdressen.Indices.Item("LtzAend").Select()
        BPAdressen.SetRangeStart()

        BPAdressen.Fields.Item("LtzAend").AsDateTime = StartDateAdressenIndex
        BPAdressen.SetRangeEnd()

        ' The upper bound is taken fresh here, slightly later than ActDateTime. An address changed
        ' between the two moments is examined now and again on the next run.
        BPAdressen.Fields.Item("LtzAend").AsDateTime = Now()

        BPAdressen.ApplyRange()

        ' Count after the range is applied. It is the denominator of the progress percentage and
        ' is guarded against zero there.
        AnzahlAdressen = BPAdressen.RecordCount
        mdlAllgemein.Protokoll.WriteEntryProcedure("büro+ Adressen prüfen ab: " + StartDateAdressenIndex.ToString, 999)
        Meldung = BPAdressen.RecordCount.ToString & " Adressen von insgesamt " & AnzahlAdressenGesamt.ToString & " Adressen werden ab " & StartDateAdressenIndex.ToString & " geprüft."
        ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
        ErrorBGW.DGVStatusmeldung = Meldung
        ErrorBGW.Labeltext = "Adressen"
        BGW.ReportProgress(0, ErrorBGW)
        ' Reset right before the loop, so progress counts only addresses inside the window.
        AnzahlVerarbeitet = 0




        '-----------------------------------------------
        Do Until BPAdressen.Eof

            ' Restarted for every address. At the bottom of the loop it signals that one address
            ' took longer than two seconds, which forces a progress report.
            StopUhr.Reset()
            StopUhr.Start()
            ' AdrNr is the key text for every lookup below: address records, billing contacts and
            ' delivery contacts.
            Dim AdrNr As String = mdlAllgemein.StringNOTDBNull(BPAdressen_AdrNr.Text, "")
            mdlAllgemein.Protokoll.WriteEntryProcedure("-------------------- Adresse: " + AdrNr + " wird geprüft.", 999)
            ' Only the identifiers needed by the address condition are loaded here. The full
            ' billing set is loaded later, per contact, once the address has passed its condition.
            mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, UsedIdentifiers_HS, False, False)


            ' Per-address state is reset before any check, because several later paths jump to
            ' NextDS1 or NextDS3 without assigning these values. Without the reset, values such as
            ' IDBillingAddressNeu or ShippingAdressID from the previous address could reach this
            ' address's delivery step.
            NewShippingAddressUser = False
            NewBillingAddressUser = False
            NewShippingAddressUser = False
            ReAnsNr = -1
            LiAnsNr = -1
            AspLiNr = -1
            IDBillingAddressNeu = 0
            BillingAdressID = 0
            liResults.Clear()
            Emailadresse = ""
            ShippingAdressID = 0


            ' Bedingung prüfen

            booCheckFeldZuweisungUpload = False
            Try
                ' CBool of the evaluation result decides. An exception is logged with the
                ' expression and the identifier list and counts as False, so a broken condition
                ' keeps every address out of the shop without stopping the run.
                booCheckFeldZuweisungUpload = CBool(LL19.LL.EvaluateExpression(AdresseUploadBedingung, False))
            Catch ex As Exception
                Meldung = "Ein Fehler ist aufgetreten beim Versuch herauszufinden, ob diese Adresse überhaupt synchronisiert werden soll: " + ex.Message & vbNewLine & AdresseUploadBedingung
                Meldung = Meldung & vbNewLine
                Meldung = Meldung & "UsedIdentifiers:" & UsedIdentifiers
                Protokoll.WriteErrorEntry(Meldung)
                booCheckFeldZuweisungUpload = False
            End Try

            ' A rejected address falls through to NextDS3, so it still counts as processed for
            ' progress.
            If booCheckFeldZuweisungUpload = False Then
                Protokoll.WriteEntry("Die Adresse: " + AdrNr + " soll nicht in den Shop übernommen werden.", 999)
                Protokoll.WriteEntry(AdresseUploadBedingung, 10)
                Protokoll.WriteEntry("UsedIdentifiers: " + UsedIdentifiers, 10)

            Else

                Protokoll.WriteEntry("Die Adresse: " + AdrNr + " soll in den Shop übernommen werden und wird hier weiter geprüft.", 999)
                Protokoll.WriteEntry(AdresseUploadBedingung, 10)
                Protokoll.WriteEntry("UsedIdentifiers: " + UsedIdentifiers, 10)
                ReAnsNr = -1
                ' The address record names its standard billing address number. A null value
                ' becomes -1 and is reported as missing.
                ReAnsNr = mdlAllgemein.IntegerNotDBNull(BPAdressen.Fields.Item("ReAnsNr").Value, -1)
                ' zuerst schauen, ob es wirklich eine Adresse ist, die hier auch hochgeladen werden soll, sonst macht es ja keinen Sinn

                If ReAnsNr = -1 Then
                    Meldung = "Zur Adresse: " + AdrNr + " kann keine Standard-Rechnungsanschrift gefunden werden. Die Adresse kann nicht geprüft werden."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                    ErrorBGW.Meldung = Meldung
                    BGW.ReportProgress(0, ErrorBGW)
                Else
                    Protokoll.WriteEntry("gefundene RechnungsAnschriftNummer ReAnsNr aus Tabelle Adressen: " + ReAnsNr.ToString, 10)

                    ' Exact lookup on the AdrNr+AnsNr index. SetKey opens key entry, the two
                    ' assignments form the search key, and GotoKey returns False when the address
                    ' names a billing address number that has no record.
                    BPAnschriften.Indices.Item("AdrNrAnsNr").Select()
                    BPAnschriften.SetKey()
                    BPAnschriften_AdrNr.AsString = AdrNr
                    BPAnschriften_AnsNr.AsInteger = ReAnsNr

                    If BPAnschriften.GotoKey = False Then
                        Meldung = "Bei der Adresse: " + AdrNr + " ist die Standard-Rechnunganschrift Nr: " + ReAnsNr.ToString + " hinterlegt - die Anschrift existiert aber nicht und kann somit nicht hochgeladen werden."
                        Protokoll.WriteEntryProcedure(Meldung, 999)
                        ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                        ErrorBGW.Meldung = Meldung
                        BGW.ReportProgress(0, ErrorBGW)
                    Else

                        ' KeyFieldCount = 2 makes GotoKey match on AdrNr and AnsNr only and ignore
                        ' AspNr. The cursor therefore lands on the first contact of this billing
                        ' address in index order, and the loop below walks forward from there.
                        BPAnsprechpartner.Indices.Item("AdrNrAnsNrAspNr").Select()
                        BPAnsprechpartner.SetKey()
                        BPAnsprechpartner.KeyFieldCount = 2

                        BPAnsprechpartner_AdrNr.Text = AdrNr
                        BPAnsprechpartner_AnsNr.AsInteger = ReAnsNr

                        ' A billing address without any contact cannot produce a shop user,
                        ' because the email and the shop id both live on the contact.
                        If BPAnsprechpartner.GotoKey = False Then
                            Meldung = "Adresse: " + AdrNr + " / Rechnungsanschrift: " + ReAnsNr.ToString + " soll hochgeladen werden - es ist aber kein Ansprechpartner vorhanden"
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                            ErrorBGW.Meldung = Meldung
                            BGW.ReportProgress(0, ErrorBGW)
                        Else

                            '---------------------------
                            ' BillingAddress - MultiAnsprechpartner-Schleife
                            '---------------------------
                            liResults.Clear()
                            ' Every contact of the billing address is a candidate shop user. Each
                            ' one gets its own condition check, email and s_user row.
                            Meldung = "Alle Rechnungsansprechpartner zur Adresse: " + AdrNr + " mit der AnschriftNr: " + ReAnsNr.ToString + " werden geprüft."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                            ' The walk stops as soon as the cursor leaves the AdrNr/AnsNr block or
                            ' reaches Eof. Example: with contacts (1000,1,1), (1000,1,2),
                            ' (1000,2,1) and ReAnsNr 1, AspNr 1 and 2 are visited, and the walk
                            ' stops at the first record with AnsNr 2.
                            Do While BPAnsprechpartner_AdrNr.Text = AdrNr And BPAnsprechpartner.Eof = False And mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner_AnsNr.Value, 0) = ReAnsNr
                                ' AspReNr is used only in log lines and messages. The contact's
                                ' identity for the shop is its selection field, not this number.
                                AspReNr = mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner_AspNr.Value, 0)

                                Protokoll.WriteEntryProcedure("Ansprechpartner:  " + AspReNr.ToString + " wird geprüft.", 999)
                                ' Variablen für Ansprechpartner füllen
                                mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, UsedFieldsSCSWFlex_HS, False, False)
                                mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN_RE_ANSCHRIFT", "ADRESSEN_RE_ANSCHRIFT", False, UsedFieldsSCSWFlex_HS, False, False)
                                mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN_RE_ANSCHRIFT_ASP", "ADRESSEN_RE_ANSCHRIFT_ASP", False, UsedFieldsSCSWFlex_HS, False, False)
                                Protokoll.WriteEntryProcedure("Adressen, RE_Anschrift und RE_Anschrift_ASP wurden eingelesen.", 10)

                                booCheckFeldZuweisungUpload = False
                                Try
                                    ' Same rule as for the address condition: False or an
                                    ' evaluation error skips only this contact, and the walk
                                    ' continues with the next one.
                                    booCheckFeldZuweisungUpload = CBool(LL19.LL.EvaluateExpression(AnsprechpartnerUploadBedingung, False))
                                Catch ex As Exception
                                    Meldung = "Ein Fehler ist aufgetreten beim Versuch herauszufinden, ob dieser Ansprechpartner überhaupt synchronisiert werden soll: " + ex.Message & vbNewLine & AdresseUploadBedingung
                                    Meldung = Meldung & vbNewLine
                                    Meldung = Meldung & "UsedIdentifiers:" & UsedIdentifiers
                                    Protokoll.WriteErrorEntry(Meldung)
                                    booCheckFeldZuweisungUpload = False
                                End Try

                                If booCheckFeldZuweisungUpload = False Then
                                    Protokoll.WriteEntry("Der Ansprechpartner: " + AspReNr.ToString + " soll nicht in den Shop übernommen werden.", 999)
                                    Protokoll.WriteEntry(AnsprechpartnerUploadBedingung, 10)

                                Else
                                    Protokoll.WriteEntry("Der Ansprechpartner: " + AspReNr.ToString + " soll in den Shop übernommen werden.", 999)
                                    Protokoll.WriteEntry(AnsprechpartnerUploadBedingung, 10)

                                    ' A substring test on the upper-cased joined variable list
                                    ' decides whether any mapping uses the ADRESSEN_UMS group. The
                                    ' trailing dot keeps this test from matching ADRESSEN_UMSVJ
                                    ' names.
                                    If UsedFieldsSCSWFlex.ToUpper.Contains("ADRESSEN_UMS.") Then
                                        ADR_UMSfound = True
                                        BPAdressen_Ums.First()
                                        ' Linear scan from the first record. ADR_UMSfound drops to
                                        ' False only when a Jahr equal to the current calendar
                                        ' year is met, and the cursor is then left on that row.
                                        ' Without a match the cursor ends at Eof and the flag
                                        ' stays True.
                                        Do Until BPAdressen_Ums.Eof
                                            If mdlAllgemein.IntegerNotDBNull(BPAdressen_Ums.Fields.Item("Jahr").Value, 0) = Date.Now.Year Then
                                                ADR_UMSfound = False
                                                Exit Do
                                            End If
                                            BPAdressen_Ums.Next()
                                        Loop

                                        mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMS", False, UsedFieldsSCSWFlex_HS, ADR_UMSfound, False)
                                        Protokoll.WriteEntryProcedure("ADRESSEN_UMS wurden eingelesen.", 10)
                                    End If
                                    ' Same search for the previous year. In year Y, ADRESSEN_UMSVJ
                                    ' looks for Jahr = Y-1.
                                    If UsedFieldsSCSWFlex.ToUpper.Contains("ADRESSEN_UMSVJ.") Then
                                        ADR_UMSfound = True
                                        BPAdressen_Ums.First()
                                        Do Until BPAdressen_Ums.Eof
                                            If mdlAllgemein.IntegerNotDBNull(BPAdressen_Ums.Fields.Item("Jahr").Value, 0) = Date.Now.Year - 1 Then
                                                ADR_UMSfound = False
                                                Exit Do
                                            End If
                                            BPAdressen_Ums.Next()
                                        Loop
                                        ' The first argument names the source table and the second
                                        ' the variable group. The same BPAdressen_Ums table is
                                        ' therefore exposed under three group names, one per year
                                        ' offset.
                                        mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMSVJ", False, UsedFieldsSCSWFlex_HS, ADR_UMSfound, False)
                                        Protokoll.WriteEntryProcedure("ADRESSEN_UMSVJ wurden eingelesen.", 10)
                                    End If
                                    ' Same search for two years back: in year Y, ADRESSEN_UMSVJ2
                                    ' looks for Jahr = Y-2.
                                    If UsedFieldsSCSWFlex.ToUpper.Contains("ADRESSEN_UMSVJ2.") Then
                                        ADR_UMSfound = True
                                        BPAdressen_Ums.First()
                                        Do Until BPAdressen_Ums.Eof
                                            If mdlAllgemein.IntegerNotDBNull(BPAdressen_Ums.Fields.Item("Jahr").Value, 0) = Date.Now.Year - 2 Then
                                                ADR_UMSfound = False
                                                Exit Do
                                            End If
                                            BPAdressen_Ums.Next()
                                        Loop
                                        mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN_UMS", "ADRESSEN_UMSVJ2", False, UsedFieldsSCSWFlex_HS, ADR_UMSfound, False)
                                        Protokoll.WriteEntryProcedure("ADRESSEN_UMSVJ2 wurden eingelesen.", 10)
                                    End If

                                    ' The flag is cleared after its last use for this contact.
                                    ' LL_Define_Fields with ALLEFELDER runs only after all
                                    ' variables of the contact are loaded and before any mapping
                                    ' expression is evaluated.
                                    ADR_UMSfound = False
                                    mdlSCSWFlex.LL_Define_Fields("ALLEFELDER", True)

                                    ' Variablen sind alle erzeugt - teste, ob es nun eine Shopware User_ID gibt
                                    ' In diesem Zusammenhang
                                    ' Wenn es einen RechnungsAnsprechpartner gibt, dann gibt es auch die Billingaddress
                                    ' Wenn es keinen RechnungsAnsprechpartner gibt, dann den Standard- oder einen Ansprechpartner beliebig wählen
                                    ' Billingadress gibt es immer, wenn es auch einen User gibt

                                    ' 1. Es gibt keine User_ID dann muss der User angelegt werden - der hinterlegte Rechnungsanschrift-Ansprechpartner kann keine User_ID haben
                                    ' 2. es gibt die User_ID - aber stimmt die? --> im Zweifel Fehleranzeige im Protokoll.
                                    ' Ich gehe nun davon aus, dass ich NICHT die gelinkte UserID überschreiben darf, wenn es passen sollte

                                    ' Der RechnungsAnsprechpartner hat die User_ID als Hinweis
                                    ' Der User hat die Billing_ID als Hinweis
                                    ' beide müssen zueinander passen

                                    ' aus dem Rechnungs-Ansprechpartner User_ID auslesen
                                    ' wenn UserID undefined oder =0 dann muss der User angelegt werden - protokollieren
                                    ' Der User an sich , gibt es den? "Select ID from s_user where ID = UserID gibt es genau einen Datensatz?
                                    ' wenn nicht - Fehlermeldung
                                    ' Nur wenn alles passt dann werden User, Userattribute und die RechnungsAnsprechpartnerAttribute aktualisiert

                                    BillingAdressID = 0
                                    ' IDBillingAddressNeu holds the shop's s_user id for the
                                    ' current contact. It is 0 for a contact that has never been
                                    ' linked, and it is replaced by the new id after an insert.
                                    IDBillingAddressNeu = 0
                                    Try
                                        ' The billing selection field is read with 0 as fallback.
                                        ' If the field cannot be read, the contact is skipped
                                        ' through NextDS1 without a progress report, only with a
                                        ' log entry.
                                        IDBillingAddressNeu = mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner.Fields.Item(BPAnspSelFeld_RE).Value, 0)
                                    Catch ex As Exception
                                        Meldung = "Ein Fehler ist aufgetreten beim Versuch die Shopware Zuweisung beim Re-Ansprechpartner auszulesen." + ex.Message
                                        Protokoll.WriteErrorEntry(Meldung)
                                        GoTo NextDS1
                                    End Try


                                    ' A positive stored id must still exist in the shop before
                                    ' anything is written under it.
                                    If IDBillingAddressNeu > 0 Then

                                        ' wenn es die ID im Shop nicht gibt, dann Fehlermeldung und Satz überspringen
                                        ' wenn einmal hochgeladen, dann Fehlermeldung, wenn noch einmal versucht wird

                                        sql = "Select id from s_user where id=" & IDBillingAddressNeu & ";"

                                        ' The shop is asked for the id of the row with exactly
                                        ' that id. Any answer other than the stored number, for
                                        ' example after the shop row was deleted, marks the link
                                        ' as stale. The contact is skipped and the user is told to
                                        ' clear the field; the code never replaces an existing
                                        ' link itself.
                                        WertLong = mdlMySQLDatenbank.MySQLGetIDVALUE(sql)

                                        If WertLong <> IDBillingAddressNeu Then
                                            Meldung = "Bei der Rechnungsadresse: " + AdrNr + " ist bei der Anschrift " + ReAnsNr.ToString + " beim Ansprechpartner: " + mdlAllgemein.StringNOTDBNull(BPAnsprechpartner_AspNr.Text, "") + " eine SWID (Nr: " + IDBillingAddressNeu.ToString + ") hinterlegt, die es so im Shop nicht gibt." & vbNewLine
                                            Meldung = Meldung + "Sie sollten diese SWID im Selektionsfeld: " + BPAnspSelFeld_RE + " beim Ansprechpartner löschen."
                                            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                                            ErrorBGW.DGVStatusmeldung = Meldung
                                            ErrorBGW.Labeltext = "Adressen"
                                            BGW.ReportProgress(0, ErrorBGW)
                                            Protokoll.WriteEntryProcedure(Meldung, 999)
                                            GoTo NextDS1
                                        End If

                                    End If
                                    ' In ONCE mode a verified link is enough to leave the contact
                                    ' alone. liResults is only extended further down, so a contact
                                    ' skipped here does not count toward the delivery step.
                                    If IDBillingAddressNeu > 0 And UploadVorgabe = "ONCE" Then
                                        Meldung = "Adresse: " + AdrNr + ", Rechnungsanschrift: " + ReAnsNr.ToString + ", Ansprechpartner: " + mdlAllgemein.StringNOTDBNull(BPAnsprechpartner_AspNr.Text, "") + " ist bereits im Shop und soll nicht weiter synchronisiert werden."
                                        Protokoll.WriteEntryProcedure(Meldung, 999)

                                        GoTo NextDS1
                                    End If


                                    ' Objekt ist lokalisiert

                                    ' Emailadresse auslesen

                                    Emailadresse = ""
                                    Protokoll.WriteEntry("Die Mailadresse vom Ansprechpartner wird mit dieser Formel geholt:" & SQLEmailVariable, 10)
                                    Try
                                        ' The email expression is evaluated with this contact's
                                        ' variables. The ¶ marker in the result becomes a line
                                        ' break, the same conversion applied to string mappings.
                                        ' An evaluation error skips the contact.
                                        Emailadresse = mdlAllgemein.Replacestr(CStr(LL19.LL.EvaluateExpression(SQLEmailVariable, True)), "¶", vbNewLine)
                                    Catch ex As Exception
                                        Meldung = "Ein Fehler ist aufgetreten beim Versuch die e-Mail Zuweisung beim Re-Ansprechpartner auszulesen." + ex.Message
                                        Protokoll.WriteErrorEntry(Meldung)
                                        GoTo NextDS1
                                    End Try


                                    ' Only a warning: an email expression without "_ASP" is still
                                    ' evaluated and used, but it then does not refer to any
                                    ' contact-level variable group.
                                    If SQLEmailVariable.ToUpper.Contains("_ASP") = False Then
                                        Protokoll.WriteErrorEntry("Da kann was bei der Feldzuweisung für die email Adresse büro+ to Shopware nicht stimmen - hier wird nicht auf die E-Mail Adresse vom Ansprechpartner verwiesen: " & SQLEmailVariable)

                                    End If

                                    ' A blank or whitespace-only result counts as empty. The check
                                    ' runs for linked contacts too, so a contact whose email is
                                    ' cleared in the source is no longer updated in the shop.
                                    If Emailadresse.Trim = "" Then
                                        Meldung = "Bei der Adresse: " + AdrNr + " ist ein Ansprechpartner ohne Email Adresse hinterlegt - der kann nicht im Shop angelegt werden."
                                        ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                                        ErrorBGW.DGVStatusmeldung = Meldung
                                        ErrorBGW.Labeltext = "Adressen"
                                        BGW.ReportProgress(0, ErrorBGW)
                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                        GoTo NextDS1
                                    End If

                                    ' A zero id means a new shop user. Before inserting, the shop
                                    ' is searched for a user that already has this email.
                                    If IDBillingAddressNeu = 0 Then ' Neuanlage

                                        ' Backslashes are doubled first and single quotes second,
                                        ' so the value fits inside the quoted SQL literal.
                                        ' Example: a'b\c becomes a''b\\c.
                                        sql = "Select id from s_user where s_user.email='" & mdlAllgemein.Replacestr(mdlAllgemein.Replacestr(Emailadresse, "\", "\\"), "'", "''") & "';"

                                        Protokoll.WriteEntryProcedure("User ID = 0 --> Adresse im Shop?" & vbNewLine & sql, 10)


                                        WertLong = mdlMySQLDatenbank.MySQLGetIDVALUE(sql)
                                        ' A user with this email exists. Whether it already has a
                                        ' billing address decides between skipping the contact and
                                        ' replacing that user.
                                        If WertLong <> 0 Then
                                            ' dann schau mal den User an, ob der eine userid Adresse hat, oder einfach von eWa angelegt wurde
                                            sql = "Select id from s_user_billingaddress where s_user_billingaddress.userID=" & WertLong.ToString & ";"

                                            ' An existing user with a billing address keeps its
                                            ' email. The contact is skipped, and the message
                                            ' explains that the id can be stored in the selection
                                            ' field by hand to link them.
                                            If mdlMySQLDatenbank.MySQLGetIDVALUE(sql) <> 0 Then
                                                Meldung = "Die Emailadresse: " + Emailadresse + " gibt es im Shop bei der USerID: " + WertLong.ToString + " bereits - doppelte Emailadressen / UserID's sind nicht zulässig."
                                                ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                                                ErrorBGW.DGVStatusmeldung = Meldung
                                                ErrorBGW.Labeltext = "Adressen"
                                                BGW.ReportProgress(0, ErrorBGW)

                                                Meldung = Meldung + vbNewLine + "Wenn die E-Mail Adresse im büro+ eindeutig ist, und die userID: " + WertLong.ToString + " noch keinem zugewiesen ist, dann kann die UserID manuell beim Ansprechpartner hinterlegt werden."
                                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                                GoTo NextDS1
                                            Else
                                                ' A user with this email but no billing address is
                                                ' deleted, so that a new user carrying all mapped
                                                ' fields can be inserted below with the same email.
                                                sql = "Delete from s_user where id=" & WertLong.ToString & ";"
                                                mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sql, False)
                                            End If
                                        End If

                                        ' From here on NewBillingAddressUser selects INSERT
                                        ' statements and disables the FELDNOUPDATE protection for
                                        ' every mapping row of this contact.
                                        NewBillingAddressUser = True
                                        Protokoll.WriteEntryProcedure("Ein neuer Ansprechpartner (User) wird im Shop angelegt.", 999)

                                    Else
                                        ' Vorhandenen Usersatz updaten
                                        NewBillingAddressUser = False
                                        Protokoll.WriteEntryProcedure("ein vorhandener Ansprechpartner mit ID: " + IDBillingAddressNeu.ToString + " wird geändert.", 999)
                                    End If

                                    ' The temp value lists are built with concatenation, so they
                                    ' must be emptied per contact. Otherwise values of the
                                    ' previous contact would be prepended.
                                    sqlusertemp = ""
                                    sqluserattributestemp = ""
                                    SqlBillingAddresstemp = ""
                                    SqlBillingAddressAttributestemp = ""

                                    If NewBillingAddressUser Then
                                        ' INSERT IGNORE makes MySQL turn duplicate-key and similar
                                        ' errors into warnings, so a rejected row raises no
                                        ' exception here. The only check afterwards is whether
                                        ' MYSQL_LastInsertedId is 0 after the user insert.
                                        sqluser = "Insert ignore into s_user ("
                                        sqluserattributes = "Insert ignore into s_user_attributes ("
                                        SQLBillingAddress = "Insert ignore into s_user_billingaddress ("
                                        SQLBillingAddressAttributes = "Insert ignore into s_user_billingaddress_attributes ("
                                    Else

                                        ' Update stems end in "set "; the mapping loop appends
                                        ' "column=value," pairs and the WHERE clause is added
                                        ' after the loop.
                                        sqluser = "Update s_user set "
                                        sqluserattributes = "Update s_user_attributes set "
                                        SQLBillingAddress = "Update s_user_billingaddress set "
                                        SQLBillingAddressAttributes = "Update s_user_billingaddress_attributes set "

                                    End If

                                    ' sooo und jetzt werden alle Emailadressen übergeben - auch die, die keinen Usrattributes-, User-, Billingaddress- oder BillingaddressAttributes-Eintrag haben.


                                    For Each ZuweisRow In mdlFBDatenbank.FBDataset.Tables("FeldzuweisungenUser").Rows
                                        ' Prüfen, ob der Ansprechpartner schon im Shop hinterlegt wurde. wenn ja und das Feld darf nicht überschrieben werden, weiter mit dem nächsten Feld
                                        If CBool(ZuweisRow.Item("FELDNOUPDATE").ToString.ToUpper = "TRUE") And NewBillingAddressUser = False Then ' Feld darf nicht überschrieben werden, aber es kann ein neuer User angelegt werden
                                            ' FELDNOUPDATE protects a field only on update. For a
                                            ' new user every mapped field is written; for a linked
                                            ' user, flagged fields keep the shop's value.
                                            GoTo NextField
                                        End If
                                        ' User, User_attributes Adresse und Adresse_attributes im Shop oder leer lassen?
                                        If ZuweisRow.Item("ZIELTABELLE").ToString.ToLower <> "s_user" And ZuweisRow.Item("ZIELTABELLE").ToString.ToLower <> "s_user_attributes" And ZuweisRow.Item("ZIELTABELLE").ToString.ToLower <> "s_user_billingaddress" And ZuweisRow.Item("ZIELTABELLE").ToString.ToLower <> "s_user_billingaddress_attributes" Then
                                            ' The mapping table also holds delivery rows. They are
                                            ' skipped here and handled by the delivery loop after
                                            ' the billing walk.
                                            GoTo NextField
                                        End If

                                        ' Every type follows the same steps. The expression is
                                        ' evaluated; on error the field falls back to a type
                                        ' default only when the expression text contains NULLSAFE,
                                        ' in any letter case. Otherwise the error is logged and
                                        ' the field is dropped. A dropped field adds neither a
                                        ' column nor a value, so insert lists stay aligned.
                                        Select Case ZuweisRow.Item("FeldTyp").ToString.ToUpper
                                            Case "DOUBLE"
                                                nachKommaStellen = 0
                                                Try
                                                    ' DoubleNOTDBNull turns a null evaluation result
                                                    ' into 0 before the number is formatted.
                                                    nachKommaStellen = DoubleNOTDBNull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), 0)
                                                Catch ex As Exception
                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                        Meldung = Meldung + vbNewLine
                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                                        nachKommaStellen = 0
                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                    Else
                                                        Protokoll.WriteErrorEntry(Meldung)
                                                        GoTo NextField
                                                    End If
                                                End Try


                                                ' ToString uses the current culture, so 12.5 can
                                                ' come out as "12,5". Replacing commas with dots
                                                ' gives "12.5", which MySQL reads as a number and
                                                ' which cannot be confused with the commas that
                                                ' separate list entries.
                                                If NewBillingAddressUser Then
                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & ","
                                                            sqlusertemp = sqlusertemp & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            sqluserattributestemp = sqluserattributestemp & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                            SqlBillingAddresstemp = SqlBillingAddresstemp & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            SqlBillingAddressAttributestemp = SqlBillingAddressAttributestemp & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                    End Select
                                                    ' Each row's PROTOKOLLSTUFE column sets the log
                                                    ' level of its value trace, so single fields can be
                                                    ' traced without logging every field.
                                                    Protokoll.WriteEntryProcedure("Rechnungsanschrift(neu):" & ZuweisRow.Item("Feldname").ToString & ":" & nachKommaStellen.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                Else ' Update
                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            ' Update pairs are written without quotes, because
                                                            ' the value is numeric. The decimal-comma
                                                            ' replacement is the same as on insert.
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & "=" & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & "=" & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & "=" & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=" & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","

                                                    End Select
                                                    Protokoll.WriteEntryProcedure("Rechnungsanschrift(update):" & ZuweisRow.Item("Feldname").ToString & ":" & nachKommaStellen.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                End If


                                            ' Booleans become the unquoted literals 1 and 0 on
                                            ' both the insert and update paths; the NULLSAFE
                                            ' fallback is False, which is written as 0.
                                            Case "BOOLEAN"
                                                WertBoolean = False
                                                Try
                                                    ' hier jetzt versorgen
                                                    WertBoolean = BooleanNotDBnull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), False)

                                                Catch ex As Exception
                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                        Meldung = Meldung + vbNewLine
                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird FALSE übergeben."
                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                        WertBoolean = False
                                                    Else
                                                        Protokoll.WriteErrorEntry(Meldung)
                                                        GoTo NextField
                                                    End If
                                                End Try


                                                ' For inserts the column name always goes into the
                                                ' column list, and exactly one of 1 or 0 goes into
                                                ' the value list, so alignment holds whatever the
                                                ' value.
                                                If NewBillingAddressUser Then
                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & ","
                                                            If WertBoolean Then
                                                                sqlusertemp = sqlusertemp & "1" & ","
                                                            Else
                                                                sqlusertemp = sqlusertemp & "0" & ","
                                                            End If
                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            If WertBoolean Then
                                                                sqluserattributestemp = sqluserattributestemp & "1" & ","
                                                            Else
                                                                sqluserattributestemp = sqluserattributestemp & "0" & ","
                                                            End If

                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                            If WertBoolean Then
                                                                SqlBillingAddresstemp = SqlBillingAddresstemp & "1" & ","
                                                            Else
                                                                SqlBillingAddresstemp = SqlBillingAddresstemp & "0" & ","
                                                            End If

                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            If WertBoolean Then
                                                                SqlBillingAddressAttributestemp = SqlBillingAddressAttributestemp & "1" & ","
                                                            Else
                                                                SqlBillingAddressAttributestemp = SqlBillingAddressAttributestemp & "0" & ","
                                                            End If

                                                    End Select
                                                Else ' Update
                                                    ' On update the literal is appended directly after
                                                    ' "=", giving pairs such as "active=1,".
                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            If WertBoolean Then
                                                                sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & "=1" & ","
                                                            Else
                                                                sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & "=0" & ","
                                                            End If

                                                        Case "s_user_attributes"
                                                            If WertBoolean Then
                                                                sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & "=1" & ","
                                                            Else
                                                                sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & "=0" & ","
                                                            End If

                                                        Case "s_user_billingaddress"
                                                            If WertBoolean Then
                                                                SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & "=1" & ","
                                                            Else
                                                                SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & "=0" & ","
                                                            End If

                                                        Case "s_user_billingaddress_attributes"
                                                            If WertBoolean Then
                                                                SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=1" & ","
                                                            Else
                                                                SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=0" & ","
                                                            End If

                                                    End Select

                                                End If


                                            Case "INTEGER"

                                                WertInteger = 0
                                                Try
                                                    ' Integer results are written unquoted. A null
                                                    ' result falls back to 0, the same value the
                                                    ' NULLSAFE path uses.
                                                    WertInteger = mdlAllgemein.IntegerNotDBNull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), 0)
                                                Catch ex As Exception
                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                        Meldung = Meldung + vbNewLine
                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                                        WertInteger = 0
                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                    Else
                                                        Protokoll.WriteErrorEntry(Meldung)
                                                        GoTo NextField
                                                    End If

                                                End Try

                                                If NewBillingAddressUser Then
                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & ","
                                                            sqlusertemp = sqlusertemp & WertInteger.ToString & ","
                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            sqluserattributestemp = sqluserattributestemp & WertInteger.ToString & ","

                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                            SqlBillingAddresstemp = SqlBillingAddresstemp & WertInteger.ToString & ","
                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            SqlBillingAddressAttributestemp = SqlBillingAddressAttributestemp & WertInteger.ToString & ","
                                                    End Select
                                                    Protokoll.WriteEntryProcedure("Rechnungsanschrift(neu):" & ZuweisRow.Item("Feldname").ToString & ":" & WertInteger.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                Else ' Update

                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & "=" & WertInteger.ToString & ","
                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & "=" & WertInteger.ToString & ","
                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & "=" & WertInteger.ToString & ","
                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=" & WertInteger.ToString & ","

                                                    End Select
                                                    Protokoll.WriteEntryProcedure("Rechnungsanschrift(update):" & ZuweisRow.Item("Feldname").ToString & ":" & WertInteger.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                End If

                                            Case "DATE", "TIMESTAMP"


                                                ' The fallback date is set before evaluation. An
                                                ' expression whose result is an empty string skips
                                                ' the field altogether. On update the shop column is
                                                ' then left untouched; on insert the column is
                                                ' omitted and gets the table default, instead of the
                                                ' fallback date being written.
                                                WertDatetime = CDate("01.01.1900")
                                                Try
                                                    If LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True).ToString <> "" Then
                                                        ' The expression is evaluated a second time here;
                                                        ' DateNOTDBNull converts that result, using the
                                                        ' fallback date for null.
                                                        WertDatetime = mdlAllgemein.DateNOTDBNull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), New Date(1900, 1, 1))

                                                    Else
                                                        GoTo NextField
                                                    End If
                                                Catch ex As Exception
                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                        Meldung = Meldung + vbNewLine
                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 01.01.1900 übergeben."
                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                        WertDatetime = CDate("01.01.1900")
                                                    Else
                                                        Protokoll.WriteErrorEntry(Meldung)
                                                        GoTo NextField
                                                    End If

                                                End Try

                                                If NewBillingAddressUser Then
                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & ","
                                                            ' Dates are written as quoted text with a four-digit
                                                            ' year, two-digit month and day separated by dots,
                                                            ' and 24-hour time with seconds, a layout MySQL
                                                            ' accepts for DATE and DATETIME columns.
                                                            sqlusertemp = sqlusertemp & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            sqluserattributestemp = sqluserattributestemp & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                            SqlBillingAddresstemp = SqlBillingAddresstemp & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            SqlBillingAddressAttributestemp = SqlBillingAddressAttributestemp & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                    End Select
                                                    ' The trace shows the formatted text exactly as it
                                                    ' enters the statement.
                                                    Protokoll.WriteEntryProcedure("Rechnungsanschrift(neu):" & ZuweisRow.Item("Feldname").ToString & ":" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss"), CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                Else ' Update
                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & "=" & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & "=" & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & "=" & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=" & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"

                                                    End Select
                                                    Protokoll.WriteEntryProcedure("Rechnungsanschrift(update):" & ZuweisRow.Item("Feldname").ToString & ":" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss"), CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                End If

                                            Case Else ' String

                                                WertString = ""
                                                Try
                                                    ' Null results become an empty string, and the ¶
                                                    ' marker becomes a line break before any further
                                                    ' conversion.
                                                    WertString = mdlAllgemein.Replacestr(mdlAllgemein.StringNOTDBNull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), ""), "¶", vbNewLine)
                                                Catch ex As Exception
                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                        Meldung = Meldung + vbNewLine
                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird '' übergeben."
                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                        WertString = ""
                                                    Else
                                                        Protokoll.WriteErrorEntry(Meldung)
                                                        GoTo NextField
                                                    End If
                                                End Try

                                                ' HTML conversion runs before escaping, so quotes
                                                ' and backslashes produced by ConvertRTF2HTML are
                                                ' escaped too. HTML_SCHRIFTART is passed on as the
                                                ' text "TRUE" or "FALSE".
                                                If CBool(ZuweisRow.Item("HTML").ToString.ToUpper = "TRUE") Then
                                                    If CBool(ZuweisRow.Item("HTML_SCHRIFTART").ToString.ToUpper = "TRUE") Then
                                                        WertString = mdlRTF2HTML.ConvertRTF2HTML(WertString, "TRUE")
                                                    Else
                                                        WertString = mdlRTF2HTML.ConvertRTF2HTML(WertString, "FALSE")
                                                    End If
                                                End If

                                                ' Single quotes are doubled so the value can sit
                                                ' between the quotes appended below.
                                                WertString = mdlAllgemein.Replacestr(WertString, "'", "''")

                                                ' A mapping named PASSWORD in any letter case is
                                                ' passed through MD5Encrypt. The text it receives
                                                ' has already been through HTML conversion and quote
                                                ' doubling.
                                                If CBool(ZuweisRow.Item("FELDNAME").ToString.ToUpper = "PASSWORD") Then
                                                    ' password muss gehasht werden
                                                    WertString = MD5Encrypt(WertString)
                                                    ' An encoder column already in the user statement at
                                                    ' this point is reported as an error with a request
                                                    ' to reload the field list. Processing of the
                                                    ' contact continues.
                                                    If sqluser.ToLower.Contains("encoder") Then
                                                        ' encoder ist schon enthalten
                                                        ' und das als Kennung, dass die Feldzuweisung nicht stimmt.
                                                        Meldung = "Die Feldzuweisung bei der Adresse: büro+ to shopware stimmt nicht - bitte Feldliste da neu einlesen!"
                                                        Protokoll.WriteErrorEntry(Meldung)
                                                        ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                                        ErrorBGW.Meldung = Meldung
                                                        BGW.ReportProgress(0, ErrorBGW)


                                                    End If
                                                    ' Only when SWVersionInteger exceeds 4130 is an
                                                    ' encoder column set to 'md5'. For inserts the
                                                    ' column and its value are appended together, so
                                                    ' alignment holds.
                                                    If SWVersionInteger > 4130 Then ' nur, wenn es eine Shopware Version größer als 4.1.3. ist, kann encoder gesetzt werden.
                                                        If NewBillingAddressUser Then
                                                            sqluser = sqluser & "encoder" & ","
                                                            sqlusertemp = sqlusertemp & "'md5'" & ","
                                                        Else
                                                            sqluser = sqluser & "encoder" & "=" & "'md5'" & ","

                                                        End If
                                                    End If
                                                End If
                                                ' Backslashes are doubled last; together with the
                                                ' quote doubling this keeps the value inside its
                                                ' literal. Example: a\b'c becomes a\\b''c.
                                                WertString = mdlAllgemein.Replacestr(WertString, "\", "\\")


                                                ' String values are wrapped in single quotes on both
                                                ' paths.
                                                If NewBillingAddressUser Then
                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & ","
                                                            sqlusertemp = sqlusertemp & "'" & WertString.ToString & "',"

                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            sqluserattributestemp = sqluserattributestemp & "'" & WertString.ToString & "',"
                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                            SqlBillingAddresstemp = SqlBillingAddresstemp & "'" & WertString.ToString & "',"
                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                            SqlBillingAddressAttributestemp = SqlBillingAddressAttributestemp & "'" & WertString.ToString & "',"

                                                    End Select
                                                    Protokoll.WriteEntryProcedure("Rechnungsanschrift(neu):" & ZuweisRow.Item("Feldname").ToString & ":" & WertString.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                Else ' Update

                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                        Case "s_user"
                                                            sqluser = sqluser & ZuweisRow.Item("Feldname").ToString & "=" & "'" & WertString.ToString & "',"

                                                        Case "s_user_attributes"
                                                            sqluserattributes = sqluserattributes & ZuweisRow.Item("Feldname").ToString & "=" & "'" & WertString.ToString & "',"
                                                        Case "s_user_billingaddress"
                                                            SQLBillingAddress = SQLBillingAddress & ZuweisRow.Item("Feldname").ToString & "=" & "'" & WertString.ToString & "',"
                                                        Case "s_user_billingaddress_attributes"
                                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=" & "'" & WertString.ToString & "',"
                                                    End Select
                                                    Protokoll.WriteEntryProcedure("Rechnungsanschrift(update):" & ZuweisRow.Item("Feldname").ToString & ":" & WertString.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                End If

                                        End Select
' Cancellation is checked after every mapping row, including skipped ones. Exiting here writes
' nothing for this contact, because all statements run only after the loop. It also leaves
' e.Result unset and skips storing the sync time.
NextField:
                                        If BGW.CancellationPending Then
                                            e.Cancel = True
                                            Exit Sub
                                        End If

                                    Next

                                    ' Each list ends with a trailing comma that is cut off before
                                    ' the statement is closed. Example: "Insert ignore into s_user
                                    ' (email,firstname," becomes "... (email,firstname". A stem
                                    ' that got no field has no trailing comma and stays unchanged,
                                    ' still ending in "(" or "set ".
                                    If Microsoft.VisualBasic.Right(sqluser, 1) = "," Then
                                        sqluser = Microsoft.VisualBasic.Left(sqluser, sqluser.Length - 1)
                                    End If
                                    If Microsoft.VisualBasic.Right(sqlusertemp, 1) = "," Then
                                        sqlusertemp = Microsoft.VisualBasic.Left(sqlusertemp, sqlusertemp.Length - 1)
                                    End If
                                    If Microsoft.VisualBasic.Right(sqluserattributes, 1) = "," Then
                                        sqluserattributes = Microsoft.VisualBasic.Left(sqluserattributes, sqluserattributes.Length - 1)
                                    End If
                                    If Microsoft.VisualBasic.Right(sqluserattributestemp, 1) = "," Then
                                        sqluserattributestemp = Microsoft.VisualBasic.Left(sqluserattributestemp, sqluserattributestemp.Length - 1)
                                    End If
                                    If Microsoft.VisualBasic.Right(SQLBillingAddress, 1) = "," Then
                                        SQLBillingAddress = Microsoft.VisualBasic.Left(SQLBillingAddress, SQLBillingAddress.Length - 1)
                                    End If
                                    If Microsoft.VisualBasic.Right(SqlBillingAddresstemp, 1) = "," Then
                                        SqlBillingAddresstemp = Microsoft.VisualBasic.Left(SqlBillingAddresstemp, SqlBillingAddresstemp.Length - 1)
                                    End If
                                    If Microsoft.VisualBasic.Right(SQLBillingAddressAttributes, 1) = "," Then
                                        SQLBillingAddressAttributes = Microsoft.VisualBasic.Left(SQLBillingAddressAttributes, SQLBillingAddressAttributes.Length - 1)
                                    End If
                                    If Microsoft.VisualBasic.Right(SqlBillingAddressAttributestemp, 1) = "," Then
                                        SqlBillingAddressAttributestemp = Microsoft.VisualBasic.Left(SqlBillingAddressAttributestemp, SqlBillingAddressAttributestemp.Length - 1)
                                    End If

                                    ' The user row is inserted first, because the attribute and
                                    ' billing rows below are linked to the id it receives.
                                    If NewBillingAddressUser Then
                                        sqluser = sqluser & ") values (" & sqlusertemp & ");"
                                        ' MYSQL_LastInsertedId is read immediately after each
                                        ' insert, before the next statement can change it.
                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sqluser, False)

                                        'hier erhalten wir die UserId des Users
                                        IDBillingAddressNeu = mdlMySQLDatenbank.MYSQL_LastInsertedId

                                        ' Without a user id nothing else is inserted for this
                                        ' contact. It is skipped through NextDS1 and the failing
                                        ' statement is logged.
                                        If IDBillingAddressNeu = 0 Then
                                            Meldung = "Es gab einen Fehler die aktuelle Adresse im Shop zu hinterlegen. Protokoll prüfen!"
                                            Protokoll.WriteErrorEntry(Meldung & vbNewLine & sqluser)

                                            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                            ErrorBGW.Meldung = Meldung
                                            BGW.ReportProgress(0, ErrorBGW)
                                            GoTo NextDS1
                                        End If


                                        ' und jetzt noch den user attribute Satz anlegen, damit er nicht verloren geht.

                                        sqluserattributes = sqluserattributes & ") values (" & sqluserattributestemp & ");"
                                        ' The attribute row is inserted even when no attribute
                                        ' column was mapped.
                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sqluserattributes, False)

                                        ' auslesen und updaten mit der user_id
                                        UserAttributeID = mdlMySQLDatenbank.MYSQL_LastInsertedId
                                        ' Two-step link: the attribute row is inserted without
                                        ' userID and then updated using the id MySQL gave the
                                        ' attribute row itself. The billing address and its
                                        ' attributes follow the same pattern below.
                                        sqluserattributes = "Update s_user_attributes set userID=" & IDBillingAddressNeu.ToString & " where id=" & UserAttributeID & ";"
                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sqluserattributes, False)

                                        ' Billingaddress anlegen

                                        SQLBillingAddress = SQLBillingAddress & ") values (" & SqlBillingAddresstemp & ");"
                                        ' The billing address insert is built from the mapped
                                        ' billing columns only; its userID is set by the update
                                        ' that follows.
                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SQLBillingAddress, False)

                                        ' auslesen und updaten mit der user_ID
                                        BillingAdressID = mdlMySQLDatenbank.MYSQL_LastInsertedId
                                        ' BillingAdressID is captured before linking and is later
                                        ' used for the billing-attribute link, for liResults and
                                        ' for the delivery step.
                                        SQLBillingAddress = "Update s_user_billingaddress set userID=" & IDBillingAddressNeu.ToString & " where id=" & BillingAdressID & ";"
                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SQLBillingAddress, False)
                                        ' prüfen, ob die billingaddress_attributes da sind - wenn sie leer geblieben sind, dann nicht anlegen.
                                        If SQLBillingAddressAttributes.EndsWith("(") = False Then
                                            SQLBillingAddressAttributes = SQLBillingAddressAttributes & ") values (" & SqlBillingAddressAttributestemp & ");"
                                            mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SQLBillingAddressAttributes, False)

                                            ' auslesen und updaten mit der user_ID
                                            WertLong = mdlMySQLDatenbank.MYSQL_LastInsertedId

                                            ' billingID is set on the attribute row by its own new
                                            ' id, mirroring the user-attribute link above.
                                            SQLBillingAddressAttributes = "update s_user_billingaddress_attributes set billingID=" & BillingAdressID.ToString & " where id=" & WertLong.ToString & ";"
                                            mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SQLBillingAddressAttributes, False)
                                        End If

                                    Else
                                        ' Update
                                        sqluser = sqluser & " where id=" & IDBillingAddressNeu.ToString & ";"
                                        ' Linked users are updated by their id, while the
                                        ' attribute and billing rows below are found by userID.
                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sqluser, False)
                                        ' An update stem that received no "column=value" pairs
                                        ' ends in "set" after trimming and is not executed.
                                        If sqluserattributes.Trim.ToLower.EndsWith("s_user_attributes set") = False Then
                                            sqluserattributes = sqluserattributes & " where userID=" & IDBillingAddressNeu.ToString & ";"
                                            mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sqluserattributes, False)
                                        End If
                                        If SQLBillingAddress.Trim.ToLower.EndsWith("s_user_billingaddress set") = False Then
                                            SQLBillingAddress = SQLBillingAddress & " where userID=" & IDBillingAddressNeu.ToString & ";"
                                            mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SQLBillingAddress, False)
                                        End If

                                        ' On update the billing id is not stored in the source
                                        ' data, so it is read back from the shop. 0 means the user
                                        ' has no billing row, and the attribute update is then
                                        ' skipped.
                                        sql = "Select id from s_user_billingaddress where s_user_billingaddress.userID=" & IDBillingAddressNeu.ToString
                                        BillingAdressID = mdlMySQLDatenbank.MySQLGetIDVALUE(sql)
                                        If BillingAdressID > 0 Then
                                            If SQLBillingAddressAttributes.Trim.ToLower.EndsWith("s_user_billingaddress_attributes set") = False Then
                                                SQLBillingAddressAttributes = SQLBillingAddressAttributes & " where billingID=" & BillingAdressID.ToString & ";"
                                                mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SQLBillingAddressAttributes, False)
                                            End If
                                        End If
                                    End If


                                    ' hier haben wir jetzt die BillingAdressID
                                    ' das ist in dem Fall eine Liste, weil es pro user mehrere Billingaddress-IDs geben kann
                                    ' dann hinterlegen wir zu jedem Ansprechpartner die bekannte UserID
                                    liResults.Add(BillingAdressID)

                                    ' WertLong briefly holds the contact's own record ID here; it
                                    ' is reassigned by the next shop lookup.
                                    WertLong = mdlAllgemein.LongNotDBNull(BPAnsprechpartner_ID.Value, 0)

                                    ' Wir sind noch im LOOP über alle RechnungsAnsprechpartner - aber nur einer nimmt diese Rechnungsanschrift in Anspruch
                                    ' Wenn das alle gewollt sind, muss es im Feld der SWID auch bei allen Ansprechpartnern eingetragen sein

                                    If BPAnsprechpartner2.IsRanged Then BPAnsprechpartner2.CancelRange()
                                    ' A second cursor is used so that the billing walk's position
                                    ' in BPAnsprechpartner is not moved by this search. An error
                                    ' while selecting the index is only logged, and the GotoKey
                                    ' below runs anyway.
                                    Try
                                        BPAnsprechpartner2.Indices.Item(IndexSelNameSWIDRE).Select()
                                        BPAnsprechpartner2.SetKey()

                                        ' The search key is the shop user id just used or created,
                                        ' set on the billing selection field through the SWID
                                        ' index.
                                        BPAnsprechpartner2.Fields.Item(BPAnspSelFeld_RE).Value = IDBillingAddressNeu
                                    Catch ex As Exception
                                        Protokoll.WriteErrorEntry("Fehler beim setzen vom Index auf die Tabelle: Ansprechpartner2 um zu prüfen, ob es die UserID im büro+ schon gibt: " + ex.Message)
                                    End Try

                                    ' If another contact already holds the id the shop just
                                    ' assigned to a new user, the link cannot be stored without a
                                    ' duplicate. The run is cancelled with e.Result = 50, and the
                                    ' message is kept in the NOTSTOPMELDUNG program parameter and
                                    ' the log. For a linked user a hit is expected, since the
                                    ' current contact already carries that id, so the check only
                                    ' acts on new users.
                                    If BPAnsprechpartner2.GotoKey And NewBillingAddressUser Then
                                        Meldung = " !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!" & vbNewLine
                                        Meldung = Meldung + "Ein neuer User mit der Mailadresse: " + Emailadresse + " wurde mit der neuen UserID: " + IDBillingAddressNeu.ToString + " im Shop angelegt." & vbNewLine
                                        Meldung = Meldung + "Die UserID wurde so automatisch vom Shop vergeben." & vbNewLine
                                        Meldung = Meldung + "Diese UserID sollte eigentlich bei der Adresse: " + AdrNr + " bei der Anschrift: " + ReAnsNr.ToString + " beim Ansprechpartner: " + AspReNr.ToString + " hinterlegt werden." & vbNewLine
                                        Meldung = Meldung + "Das klappt aber nicht, weil die UserID bereits bei der Adresse: " + mdlAllgemein.StringNOTDBNull(BPAnsprechpartner2.Fields.Item("AdrNr").Text, "") + " bei der Anschrift: " + mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner2.Fields.Item("ansnr").Value, 0).ToString + " beim Ansprechpartner: " + mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner2.Fields.Item("ASPNR").Value, 0).ToString + " hinterlegt ist." & vbNewLine
                                        Meldung = Meldung + "Hier wird abgebrochen. Prüfen Sie den Sachverhalt - offensichtlich vergibt der Shop ID's, die es schon längst im büro+ gibt!" & vbNewLine
                                        Meldung = Meldung + "Wenn Sie sicher sind, dass das Verhalten passt, dann hinterlegen Sie bei eigentlichen Adresse die obige USerID im Feld der Rechnungs-SCSWFlexID" & vbNewLine
                                        Meldung = Meldung + "Kontaktieren Sie Allerex, falls etwas unklar ist!" & vbNewLine
                                        Meldung = Meldung + " !!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!"
                                        Protokoll.WriteErrorEntry(Meldung)
                                        ' NOTSTOPMELDUNG persists the full explanation beyond this
                                        ' run, unlike the short text sent through ReportProgress.
                                        mdlFBDatenbank.FBSetProgrammParameter("NOTSTOPMELDUNG", mdlFBDatenbank.FBProgramParameterType.STRING, Meldung, "APPPARAMETER", Nothing)
                                        ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                        ErrorBGW.Meldung = "!! Riesen Problem beim Anlegen neuer User im Shop --> Protokoll beachten!"
                                        BGW.ReportProgress(0, ErrorBGW)

                                        e.Cancel = True
                                        e.Result = 50
                                        Exit Sub
                                    End If

                                    ' Only new users get their id written back; a linked contact
                                    ' already carries it.
                                    If NewBillingAddressUser Then
                                        Try
                                            ' A failure to start the transaction is swallowed, and
                                            ' the edit and post still go ahead.
                                            BPAnsprechpartner.StartTransaction()
                                        Catch ex As Exception

                                        End Try
                                        BPAnsprechpartner.Edit()
                                        BPAnsprechpartner.Fields.Item(BPAnspSelFeld_RE).Value = IDBillingAddressNeu
                                        Try
                                            ' Post then Commit stores the link. On failure the
                                            ' change is rolled back and reported; the shop rows
                                            ' inserted above are not removed, so the new shop user
                                            ' stays without a link in the source.
                                            BPAnsprechpartner.Post()
                                            BPAnsprechpartner.Commit()
                                        Catch ex As Exception
                                            Meldung = "Es gab einen Fehler beim Ansprechpartner der Adresse: " + AdrNr + " eine SCSWFlex USerID zu hinterlegen. Die ID: " & IDBillingAddressNeu & " ist wahrscheinlich schon vergeben." & vbNewLine & ex.Message
                                            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                            ErrorBGW.Meldung = Meldung
                                            BGW.ReportProgress(0, ErrorBGW)
                                            BPAnsprechpartner.Rollback()
                                        End Try
                                    End If
                                    ' die UserAttributeTabelle initialisieren, falls noch nicht angelegt.
                                    sql = "Select id from s_user_attributes where s_user_attributes.userID=" & IDBillingAddressNeu.ToString
                                    ' Makes sure every processed user has an attribute row, which
                                    ' matters on the update path, where no attribute insert took
                                    ' place.
                                    WertLong = mdlMySQLDatenbank.MySQLGetIDVALUE(sql)
                                    If WertLong = 0 Then
                                        'attributes anlegen
                                        sql = "Insert ignore into s_user_attributes (userID) values (" & IDBillingAddressNeu.ToString & ");"
                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sql, False)

                                    End If
                                    ' die UserBillingAddressAttributeTabelle initialisieren, falls noch nicht angelegt.

                                    sql = "Select id from s_user_billingaddress_attributes where s_user_billingaddress_attributes.billingID=" & BillingAdressID.ToString
                                    ' Same guarantee for the billing attributes. It also covers
                                    ' the insert path when no billing-attribute column was mapped.
                                    WertLong = mdlMySQLDatenbank.MySQLGetIDVALUE(sql)

                                    If WertLong = 0 Then
                                        'attributes anlegen
                                        sql = "Insert ignore into s_user_billingaddress_attributes (billingID) values (" & BillingAdressID.ToString & ");"
                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sql, False)

                                    End If

                                End If

NextDS1:
                                Try
                                    ' Every exit path of a contact passes here, so the walk always
                                    ' advances. If advancing fails, the whole run is cancelled,
                                    ' because the position in the contact table is no longer
                                    ' known.
                                    BPAnsprechpartner.Next()
                                Catch ex As Exception
                                    Meldung = "Es gab einen Fehler zum nächsten Datensatz zu wechseln - bitte den Vorgang komplett wiederholen. Hier nun Abbruch." + ex.Message
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                    ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                    ErrorBGW.Meldung = Meldung
                                    BGW.ReportProgress(0, ErrorBGW)
                                    e.Cancel = True
                                    Exit Sub
                                End Try
                            Loop


                            ' Wir haben nun die Anschriften und die Ansprechpartner, die Adresse - jetzt fehlen nur noch die Lieferanschriften

                            If liResults.Count <> 0 Then
                                ' Delivery data is handled once per address, after the billing
                                ' walk. It uses IDBillingAddressNeu and BillingAdressID as left by
                                ' the last contact handled in the walk. A later contact that
                                ' passed its condition but was then skipped has reset them.
                                If BillingAdressID <> 0 Then

                                    ' The standard delivery address number comes from the address
                                    ' record; a null value becomes -1.
                                    LiAnsNr = mdlAllgemein.IntegerNotDBNull(BPAdressen.Fields.Item("LiAnsNr").Value, -1)

                                    ' hier das gleiche Spiel nochmal durchführen, wie bei der Rechnungsanschrift, aber neu...

                                    If LiAnsNr = -1 Then
                                        Meldung = "Zur Adresse: " + AdrNr + " kann keine Standard-Lieferanschrift gefunden werden."
                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                        ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                        ErrorBGW.Meldung = Meldung
                                        BGW.ReportProgress(0, ErrorBGW)
                                    Else
                                        Protokoll.WriteEntry("gefundene LieferAnschriftNummer LiAnsNr aus Tabelle Adressen: " + LiAnsNr.ToString, 10)

                                        ' When delivery and billing point to the same address
                                        ' record, no separate delivery address is kept. An
                                        ' existing one for the user is deleted together with its
                                        ' attribute row, keyed by the shipping id read first.
                                        If LiAnsNr = ReAnsNr Then
                                            ' Anschriften sind identisch - keine Lieferanschrift hochladen
                                            Meldung = AdrNr + ": Rechnungs- und Lieferanschrift sind identisch - Lieferanschrift wird nicht in den Shop übertragen."
                                            Protokoll.WriteEntryProcedure(Meldung, 999)

                                            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                                            ErrorBGW.DGVStatusmeldung = Meldung
                                            BGW.ReportProgress(0, ErrorBGW)
                                            If IDBillingAddressNeu > 0 Then
                                                SqlShippingAddress = "Select id from s_user_shippingaddress where s_user_shippingaddress.userID=" & IDBillingAddressNeu.ToString & ";"
                                                ShippingAdressID = mdlMySQLDatenbank.MySQLGetLongVALUE(SqlShippingAddress)
                                                If ShippingAdressID > 0 Then
                                                    SqlShippingAddress = "Delete from s_user_shippingaddress where id=" & ShippingAdressID.ToString & ";"
                                                    mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SqlShippingAddress, False)
                                                    SqlShippingAddressAttributes = "Delete from s_user_shippingaddress_attributes where shippingID=" & ShippingAdressID.ToString & ";"
                                                    mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SqlShippingAddressAttributes, False)
                                                End If
                                            End If
                                            ' Ende Löschen der LI-Anschrift

                                        Else ' hier geht es ans hochladen

                                            ' A range on the address records is cleared before
                                            ' seeking the delivery address by AdrNr+AnsNr. The
                                            ' GotoKey result is not checked here; a missing
                                            ' contact is caught by the contact seek below.
                                            If BPAnschriften.IsRanged Then BPAnschriften.CancelRange()
                                            BPAnschriften.First()

                                            BPAnschriften.Indices.Item("AdrNrAnsNr").Select()
                                            BPAnschriften.SetKey()

                                            BPAnschriften_AdrNr.AsString = AdrNr
                                            BPAnschriften_AnsNr.AsVariant = LiAnsNr
                                            BPAnschriften.GotoKey()


                                            ' Für die Li-Anschrift gibt es den Ansprechpartner, der StdKz ist
                                            BPAnsprechpartner.Indices.Item("AdrNrAnsNrAspNr").Select()
                                            ' Same partial-key seek as for billing. Only AdrNr and
                                            ' AnsNr take part, so the cursor starts at the first
                                            ' contact of the delivery address.
                                            BPAnsprechpartner.SetKey()
                                            BPAnsprechpartner.KeyFieldCount = 2

                                            BPAnsprechpartner_AdrNr.Text = AdrNr
                                            BPAnsprechpartner_AnsNr.AsInteger = LiAnsNr

                                            If BPAnsprechpartner.GotoKey = False Then
                                                'kein passender Ansprechpartner gefunden
                                                Meldung = "Adresse: " + AdrNr + " / Lieferanschrift: " + LiAnsNr.ToString + " soll hochgeladen werden - es ist aber kein Ansprechpartner vorhanden"
                                                Protokoll.WriteEntryProcedure(Meldung, 999)
                                                ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                                ErrorBGW.Meldung = Meldung
                                                BGW.ReportProgress(0, ErrorBGW)
                                            Else

                                                AspLiNr = -1
                                                ' Unlike billing, only one contact is used for
                                                ' delivery: the first in index order whose StdKz
                                                ' flag is true. Example: contact 1 with StdKz false
                                                ' and contact 2 with StdKz true give AspLiNr 2. If
                                                ' none is flagged, AspLiNr stays -1 and the delivery
                                                ' address is reported as lacking a standard contact.
                                                Do While BPAnsprechpartner_AdrNr.Text = AdrNr And BPAnsprechpartner.Eof = False And mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner_AnsNr.Value, 0) = LiAnsNr
                                                    If mdlAllgemein.BooleanNotDBnull(BPAnsprechpartner.Fields.Item("StdKz").Value, False) Then
                                                        AspLiNr = mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner_AspNr.Value, 0)
                                                        Exit Do
                                                    End If
                                                    BPAnsprechpartner.Next()

                                                Loop
                                                If AspLiNr = -1 Then
                                                    Meldung = "Zur Adresse: " + AdrNr + " mit der Anschrift: " + LiAnsNr.ToString + " kann kein Standard-Ansprechpartner für die Lieferanschrift gefunden werden."
                                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                                    ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                                    ErrorBGW.Meldung = Meldung
                                                    BGW.ReportProgress(0, ErrorBGW)
                                                Else

                                                    ' Variablen für Ansprechpartner füllen
                                                    mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN", "ADRESSEN", True, UsedFieldsSCSWFlexShipping_HS, False, False)
                                                    ' The delivery variables are loaded while the cursor
                                                    ' stands on the StdKz contact, so the ASP group
                                                    ' reflects that contact. The delivery variable set
                                                    ' decides which fields are read.
                                                    mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN_LI_ANSCHRIFT", "ADRESSEN_LI_ANSCHRIFT", False, UsedFieldsSCSWFlexShipping_HS, False, False)
                                                    mdlBP_LL_Felder.LL_GetVariables_From_BP("ADRESSEN_LI_ANSCHRIFT_ASP", "ADRESSEN_LI_ANSCHRIFT_ASP", False, UsedFieldsSCSWFlexShipping_HS, False, False)
                                                    Protokoll.WriteEntryProcedure("Werte für Adressen, ADRESSEN_LI_ANSCHRIFT und ADRESSEN_LI_ANSCHRIFT_ASP wurden eingelesen.", 10)

                                                    ' der Ansprechpartner der Lieferanschrift hat im Selektionsfeld einen Hinweis auf die User_ID des Shops

                                                    ' aus dem Lieferanschrift-Ansprechpartner User_ID auslesen

                                                    ' wenn UserID undefined oder =0 dann ist vermutlich ein User gelöscht worden - protokollieren
                                                    ' Der User an sich , gibt es den? "Select ID from s_user where ID = UserID gibt es genau einen Datensatz?
                                                    ' wenn nicht - Fehlermeldung

                                                    ShippingAdressID = 0
                                                    Try
                                                        ' The delivery selection field is read with 0 as
                                                        ' fallback. The code below writes the shop user id
                                                        ' into it, not the shipping row id. A read error
                                                        ' skips the rest of this address through NextDS3.
                                                        ShippingAdressID = mdlAllgemein.IntegerNotDBNull(BPAnsprechpartner.Fields.Item(BPAnspSelFeld_LI).Value, 0)
                                                    Catch ex As Exception
                                                        Meldung = "Ein Fehler ist aufgetreten beim Versuch die ID Zuweisung beim Li-Ansprechpartner auszulesen." + ex.Message
                                                        Protokoll.WriteErrorEntry(Meldung)
                                                        GoTo NextDS3
                                                    End Try

                                                    If ShippingAdressID > 0 Then

                                                        ' wenn es die ID im Shop nicht gibt, dann Fehlermeldung und Satz überspringen
                                                        ' wenn einmal hochgeladen, dann Fehlermeldung, wenn noch einmal versucht wird

                                                        ' testen, ob ID da und richtig gesetzt

                                                        SqlShippingAddress = "Select id from s_user where id=" & ShippingAdressID & ";"

                                                        ' The stored number is looked up in s_user, matching
                                                        ' what is written into this field; a mismatch means
                                                        ' the link is stale.
                                                        WertLong = mdlMySQLDatenbank.MySQLGetIDVALUE(SqlShippingAddress)

                                                        If WertLong <> ShippingAdressID Then

                                                            Meldung = "Bei der Lieferadresse: " + AdrNr + " ist bei der Anschrift " + LiAnsNr.ToString + " beim Ansprechpartner: " + mdlAllgemein.StringNOTDBNull(BPAnsprechpartner_AspNr.Text, "") + " eine ID für die Lieferanschrift (" + ShippingAdressID.ToString + ") hinterlegt, die es so im Shop nicht gibt." & vbNewLine
                                                            Meldung = Meldung + "Sie sollten diese ID im Selektionsfeld: " + BPAnspSelFeld_LI + " beim Ansprechpartner löschen."
                                                            ErrorBGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                                                            ErrorBGW.DGVStatusmeldung = Meldung
                                                            ErrorBGW.Labeltext = "Adressen"
                                                            BGW.ReportProgress(0, ErrorBGW)
                                                            Protokoll.WriteEntryProcedure(Meldung, 999)
                                                            GoTo NextDS3
                                                        End If
                                                        ' die Adresse ist schon im Shop und soll nicht noch einmal hochgeladen werden.
                                                        If UploadVorgabe = "ONCE" Then
                                                            ' In ONCE mode an already linked delivery contact is
                                                            ' left as is.
                                                            Meldung = "Adresse: " + AdrNr + ", Lieferanschrift: " + LiAnsNr.ToString + ", Ansprechpartner: " + mdlAllgemein.StringNOTDBNull(BPAnsprechpartner_AspNr.Text, "") + " ist bereits als Lieferanschrift im Shop und soll nicht weiter synchronisiert werden."
                                                            Protokoll.WriteEntryProcedure(Meldung, 999)

                                                            GoTo NextDS3
                                                        End If

                                                        NewShippingAddressUser = False
                                                        Protokoll.WriteEntryProcedure("Vorhandene Lieferadresse mit UserId: " + ShippingAdressID.ToString + " wird bearbeitet.", 10)

                                                    Else
                                                        ' A zero field means no delivery address has been
                                                        ' uploaded for this contact yet.
                                                        NewShippingAddressUser = True
                                                        Protokoll.WriteEntryProcedure("Neue Lieferadresse wird übertragen.", 10)
                                                    End If

                                                    If NewShippingAddressUser Then
                                                        ' A new delivery row gets userID as its first
                                                        ' column, with IDBillingAddressNeu as the value. It
                                                        ' is therefore linked at insert time, unlike the
                                                        ' billing rows, which are linked by a follow-up
                                                        ' update.
                                                        SqlShippingAddress = "Insert ignore into s_user_shippingaddress (userID,"
                                                        SqlShippingAddresstemp = IDBillingAddressNeu.ToString & ","
                                                        SqlShippingAddressAttributes = "Insert ignore into s_user_shippingaddress_attributes ("
                                                        SqlShippingAddressAttributestemp = ""
                                                    Else

                                                        ' Update stems are finished with a WHERE on userID
                                                        ' and shippingID after the loop.
                                                        SqlShippingAddress = "update s_user_shippingaddress set "
                                                        SqlShippingAddressAttributes = "update s_user_shippingaddress_attributes set "

                                                    End If
                                                    ' es werden alle Zuweisungen aus dem Adressen-Bereich übertragen - die Zuweisung hinterlegt selbst, wer adressiert wird.


                                                    For Each ZuweisRow In mdlFBDatenbank.FBDataset.Tables("FeldzuweisungenUser").Rows
                                                        ' Prüfen, ob der Ansprechpartner schon im Shop hinterlegt wurde. wenn ja und das Feld darf nicht überschrieben werden, weiter mit dem nächsten Feld
                                                        If CBool(ZuweisRow.Item("FELDNOUPDATE").ToString.ToUpper = "TRUE") And NewBillingAddressUser = False Then ' Feld darf nicht überschrieben werden, aber es kann ein neuer USer angelegt werden
                                                            GoTo NextFieldnw
                                                        End If

                                                        ' Only the two delivery tables are handled here;
                                                        ' every user and billing row was already used in the
                                                        ' billing pass.
                                                        If ZuweisRow.Item("ZIELTABELLE").ToString.ToLower <> "s_user_shippingaddress" And ZuweisRow.Item("ZIELTABELLE").ToString.ToLower <> "s_user_shippingaddress_attributes" Then ' Hier gehöre ich nicht hin, sonder in die Usertabellen
                                                            GoTo NextFieldnw
                                                        End If


                                                        ' Type handling and NULLSAFE fallbacks follow the
                                                        ' billing loop. Only the output goes to the shipping
                                                        ' statements, and the trace lines use the
                                                        ' Lieferanschrift prefix.
                                                        Select Case ZuweisRow.Item("FeldTyp").ToString.ToUpper
                                                            Case "DOUBLE"
                                                                nachKommaStellen = 0
                                                                Try
                                                                    nachKommaStellen = DoubleNOTDBNull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), 0)
                                                                Catch ex As Exception
                                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                                        Meldung = Meldung + vbNewLine
                                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                                                        nachKommaStellen = 0
                                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                                    Else
                                                                        Protokoll.WriteErrorEntry(Meldung)
                                                                        GoTo NextFieldnw
                                                                    End If
                                                                End Try

                                                                If NewShippingAddressUser Then
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                                            ' Same decimal-comma replacement as in the billing
                                                                            ' loop, so a culture-formatted "3,75" is written as
                                                                            ' 3.75.
                                                                            SqlShippingAddresstemp = SqlShippingAddresstemp & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                                            SqlShippingAddressAttributestemp = SqlShippingAddressAttributestemp & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                                    End Select
                                                                    Protokoll.WriteEntryProcedure("Lieferanschrift(neu):" & ZuweisRow.Item("Feldname").ToString & ":" & nachKommaStellen.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                                Else ' Update
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & "=" & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=" & mdlAllgemein.Replacestr(nachKommaStellen.ToString, ",", ".") & ","

                                                                    End Select
                                                                    Protokoll.WriteEntryProcedure("Lieferanschrift(update):" & ZuweisRow.Item("Feldname").ToString & ":" & nachKommaStellen.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                                End If


                                                            Case "BOOLEAN"
                                                                WertBoolean = False
                                                                Try
                                                                    ' hier jetzt versorgen
                                                                    WertBoolean = BooleanNotDBnull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), False)

                                                                Catch ex As Exception
                                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                                        Meldung = Meldung + vbNewLine
                                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird FALSE übergeben."
                                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                                        WertBoolean = False
                                                                    Else
                                                                        Protokoll.WriteErrorEntry(Meldung)
                                                                        GoTo NextFieldnw
                                                                    End If
                                                                End Try

                                                                ' Boolean values again become unquoted 1 or 0.
                                                                If NewShippingAddressUser Then
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                                            If WertBoolean Then
                                                                                SqlShippingAddresstemp = SqlShippingAddresstemp & "1" & ","
                                                                            Else
                                                                                SqlShippingAddresstemp = SqlShippingAddresstemp & "0" & ","
                                                                            End If
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                                            If WertBoolean Then
                                                                                SqlShippingAddressAttributestemp = SqlShippingAddressAttributestemp & "1" & ","
                                                                            Else
                                                                                SqlShippingAddressAttributestemp = SqlShippingAddressAttributestemp & "0" & ","
                                                                            End If
                                                                    End Select
                                                                Else ' Update
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            If WertBoolean Then
                                                                                SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & "=1" & ","
                                                                            Else
                                                                                SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & "=0" & ","
                                                                            End If
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            If WertBoolean Then
                                                                                SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=1" & ","
                                                                            Else
                                                                                SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=0" & ","
                                                                            End If

                                                                    End Select

                                                                End If


                                                            Case "INTEGER"

                                                                WertInteger = 0
                                                                Try
                                                                    ' Integer results are written unquoted, with 0 as
                                                                    ' the null and NULLSAFE value.
                                                                    WertInteger = mdlAllgemein.IntegerNotDBNull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), 0)
                                                                Catch ex As Exception
                                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                                        Meldung = Meldung + vbNewLine
                                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                                                        WertInteger = 0
                                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                                    Else
                                                                        Protokoll.WriteErrorEntry(Meldung)
                                                                        GoTo NextFieldnw
                                                                    End If

                                                                End Try

                                                                If NewShippingAddressUser Then
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                                            SqlShippingAddresstemp = SqlShippingAddresstemp & WertInteger.ToString & ","
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                                            SqlShippingAddressAttributestemp = SqlShippingAddressAttributestemp & WertInteger.ToString & ","
                                                                    End Select
                                                                    Protokoll.WriteEntryProcedure("Lieferanschrift(neu):" & ZuweisRow.Item("Feldname").ToString & ":" & WertInteger.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                                Else ' Update

                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & "=" & WertInteger.ToString & ","
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=" & WertInteger.ToString & ","

                                                                    End Select
                                                                    Protokoll.WriteEntryProcedure("Lieferanschrift(update):" & ZuweisRow.Item("Feldname").ToString & ":" & WertInteger.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                                End If

                                                            Case "DATE", "TIMESTAMP"


                                                                ' Unlike the billing loop, an empty expression
                                                                ' result is not skipped here. The result goes
                                                                ' straight to DateNOTDBNull with the fallback date.
                                                                WertDatetime = CDate("01.01.1900")
                                                                Try
                                                                    WertDatetime = mdlAllgemein.DateNOTDBNull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), New Date(1900, 1, 1))
                                                                Catch ex As Exception
                                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                                        Meldung = Meldung + vbNewLine
                                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 01.01.1900 übergeben."
                                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                                        WertDatetime = CDate("01.01.1900")
                                                                    Else
                                                                        Protokoll.WriteErrorEntry(Meldung)
                                                                        GoTo NextFieldnw
                                                                    End If

                                                                End Try

                                                                If NewShippingAddressUser Then
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                                            ' Dates use the same quoted, dot-separated layout as
                                                                            ' in the billing loop.
                                                                            SqlShippingAddresstemp = SqlShippingAddresstemp & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                                            SqlShippingAddressAttributestemp = SqlShippingAddressAttributestemp & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                                    End Select
                                                                    Protokoll.WriteEntryProcedure("Lieferanschrift(neu):" & ZuweisRow.Item("Feldname").ToString & ":" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss"), CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                                Else ' Update
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & "=" & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=" & "'" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss") & "',"

                                                                    End Select
                                                                    Protokoll.WriteEntryProcedure("Lieferanschrift(update):" & ZuweisRow.Item("Feldname").ToString & ":" & Format(WertDatetime, "yyyy.MM.dd HH:mm:ss"), CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                                End If

                                                            Case Else ' String
                                                                WertString = ""
                                                                Try
                                                                    ' Null becomes an empty string and ¶ becomes a line
                                                                    ' break before HTML conversion and escaping.
                                                                    WertString = mdlAllgemein.Replacestr(mdlAllgemein.StringNOTDBNull(LL19.LL.EvaluateExpression(ZuweisRow.Item("Feldzuweisung").ToString, True), ""), "¶", vbNewLine)
                                                                Catch ex As Exception
                                                                    Meldung = "Es gab einen Fehler beim Versuch die Userfeldzuweisung für " & ZuweisRow.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & ZuweisRow.Item("FeldTyp").ToString & vbNewLine
                                                                    Meldung = Meldung & "Die Zuweisung lautet: *" & ZuweisRow.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                                                    If ZuweisRow.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                                                        Meldung = Meldung + vbNewLine
                                                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird '' übergeben."
                                                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                                                        WertString = ""
                                                                    Else
                                                                        Protokoll.WriteErrorEntry(Meldung)
                                                                        GoTo NextFieldnw
                                                                    End If
                                                                End Try

                                                                If CBool(ZuweisRow.Item("HTML").ToString.ToUpper = "TRUE") Then
                                                                    If CBool(ZuweisRow.Item("HTML_SCHRIFTART").ToString.ToUpper = "TRUE") Then
                                                                        WertString = mdlRTF2HTML.ConvertRTF2HTML(WertString, "TRUE")
                                                                    Else
                                                                        WertString = mdlRTF2HTML.ConvertRTF2HTML(WertString, "FALSE")
                                                                    End If
                                                                End If

                                                                ' Both escapes in one step: backslashes first, then
                                                                ' quotes. Example: a\b'c becomes a\\b''c. There is
                                                                ' no password handling in this loop.
                                                                WertString = mdlAllgemein.Replacestr(mdlAllgemein.Replacestr(WertString, "\", "\\"), "'", "''")


                                                                If NewShippingAddressUser Then
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & ","
                                                                            SqlShippingAddresstemp = SqlShippingAddresstemp & "'" & WertString.ToString & "',"
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & ","
                                                                            SqlShippingAddressAttributestemp = SqlShippingAddressAttributestemp & "'" & WertString.ToString & "',"
                                                                    End Select
                                                                    Protokoll.WriteEntryProcedure("Lieferanschrift(neu):" & ZuweisRow.Item("Feldname").ToString & ":" & WertString.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                                Else ' Update
                                                                    Select Case ZuweisRow.Item("Zieltabelle").ToString.ToLower
                                                                        Case "s_user_shippingaddress"
                                                                            SqlShippingAddress = SqlShippingAddress & ZuweisRow.Item("Feldname").ToString & "=" & "'" & WertString.ToString & "',"
                                                                        Case "s_user_shippingaddress_attributes"
                                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ZuweisRow.Item("Feldname").ToString & "=" & "'" & WertString.ToString & "',"
                                                                    End Select
                                                                    Protokoll.WriteEntryProcedure("Lieferanschrift(update):" & ZuweisRow.Item("Feldname").ToString & ":" & WertString.ToString, CInt(ZuweisRow.Item("PROTOKOLLSTUFE")))
                                                                End If

                                                        End Select
' Same per-field cancellation point as in the billing loop. Nothing is written for the delivery
' address when it triggers.
NextFieldnw:
                                                        If BGW.CancellationPending Then
                                                            e.Cancel = True
                                                            Exit Sub
                                                        End If

                                                    Next

                                                    ' The insert column list always contains userID, so
                                                    ' after trimming it never ends in "(". Only the
                                                    ' attribute stem can stay empty.
                                                    If Microsoft.VisualBasic.Right(SqlShippingAddress, 1) = "," Then
                                                        SqlShippingAddress = Microsoft.VisualBasic.Left(SqlShippingAddress, SqlShippingAddress.Length - 1)
                                                    End If
                                                    If Microsoft.VisualBasic.Right(SqlShippingAddresstemp, 1) = "," Then
                                                        SqlShippingAddresstemp = Microsoft.VisualBasic.Left(SqlShippingAddresstemp, SqlShippingAddresstemp.Length - 1)
                                                    End If
                                                    If Microsoft.VisualBasic.Right(SqlShippingAddressAttributes, 1) = "," Then
                                                        SqlShippingAddressAttributes = Microsoft.VisualBasic.Left(SqlShippingAddressAttributes, SqlShippingAddressAttributes.Length - 1)
                                                    End If
                                                    If Microsoft.VisualBasic.Right(SqlShippingAddressAttributestemp, 1) = "," Then
                                                        SqlShippingAddressAttributestemp = Microsoft.VisualBasic.Left(SqlShippingAddressAttributestemp, SqlShippingAddressAttributestemp.Length - 1)
                                                    End If

                                                    If NewShippingAddressUser Then
                                                        SqlShippingAddress = SqlShippingAddress & ") values (" & SqlShippingAddresstemp & ");"
                                                        ' The new shipping id is captured at once, for the
                                                        ' attribute row and the selection-field update
                                                        ' below.
                                                        mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SqlShippingAddress, False)
                                                        ShippingAdressID = mdlMySQLDatenbank.MYSQL_LastInsertedId

                                                        Protokoll.WriteEntryProcedure("Neue Lieferadresse: " & SqlShippingAddress, 10)

                                                        ' The attribute insert carries no shippingID. The
                                                        ' existence check at the end looks for a row by
                                                        ' shippingID and adds a linked one when none is
                                                        ' found.
                                                        If SqlShippingAddressAttributes.EndsWith("(") = False Then
                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & ") values (" & SqlShippingAddressAttributestemp & ");"
                                                            mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SqlShippingAddressAttributes, False)
                                                        End If

                                                    Else
                                                        ' Update
                                                        If SqlShippingAddress.Trim.ToLower.EndsWith("s_user_shippingaddress set") = False Then
                                                            ' Linked delivery addresses are updated by the user
                                                            ' id, not by the number stored in the delivery
                                                            ' field.
                                                            SqlShippingAddress = SqlShippingAddress & " where userID=" & IDBillingAddressNeu.ToString & ";"
                                                            mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SqlShippingAddress, False)
                                                            Protokoll.WriteEntryProcedure("Vorhandene Lieferadresse: " & SqlShippingAddress, 10)
                                                        End If

                                                        ' Shippingaddress herausfinden
                                                        sql = "Select id from s_user_shippingaddress where s_user_shippingaddress.userID=" & IDBillingAddressNeu.ToString
                                                        ' The shipping id is read back from the shop,
                                                        ' because the update path does not know it
                                                        ' otherwise.
                                                        ShippingAdressID = mdlMySQLDatenbank.MySQLGetIDVALUE(sql)

                                                        Protokoll.WriteEntryProcedure("Shippinguser-ID auslesen: " & sql, 10)

                                                        If SqlShippingAddressAttributes.Trim.ToLower.EndsWith("s_user_shippingaddress_attributes set") = False Then
                                                            SqlShippingAddressAttributes = SqlShippingAddressAttributes & " where shippingID = " & ShippingAdressID.ToString & ";"
                                                            mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(SqlShippingAddressAttributes, False)
                                                        End If

                                                    End If

                                                    ' A zero id after either path is reported, but the
                                                    ' run continues with the next address.
                                                    If ShippingAdressID = 0 Then
                                                        Meldung = "Da stimmt was nicht beim Hochladen der Lieferadresse - die UserID ist 0, das darf nicht sein. Evtl. manuell so setzen, wie beim entsprechenden Rechnungsanschrift-Ansprechpartner."
                                                        ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FEHLER
                                                        ErrorBGW.Meldung = Meldung
                                                        BGW.ReportProgress(0, ErrorBGW)
                                                    End If

                                                    ' Only a newly created delivery address stores a
                                                    ' value in the delivery selection field. The value
                                                    ' is IDBillingAddressNeu, the user id, which is
                                                    ' exactly what the existence check against s_user
                                                    ' reads on later runs. No transaction is started
                                                    ' around this post.
                                                    If NewShippingAddressUser And ShippingAdressID > 0 Then
                                                        Meldung = "Bei der Adresse: " + AdrNr + " bei der Anschrift: " + LiAnsNr.ToString + " wird beim Ansprechpartner: " + AspLiNr.ToString + " die SW-ID: " & IDBillingAddressNeu & " im Selektionsfeld: " + BPAnspSelFeld_LI + " hinterlegt."
                                                        Protokoll.WriteEntry(Meldung, 999)

                                                        BPAnsprechpartner_Edit()
                                                        BPAnsprechpartner.Fields.Item(BPAnspSelFeld_LI).Value = IDBillingAddressNeu
                                                        BPAnsprechpartner.Post()
                                                    End If


                                                    ' Ensures the delivery address has an attribute row
                                                    ' linked by shippingID, whether or not attribute
                                                    ' columns were mapped.
                                                    If ShippingAdressID > 0 Then
                                                        ' jetzt noch die Attribute anlegen
                                                        sql = "Select id from s_user_shippingaddress_attributes where s_user_shippingaddress_attributes.shippingID=" & ShippingAdressID.ToString
                                                        WertLong = mdlMySQLDatenbank.MySQLGetIDVALUE(sql)

                                                        If WertLong = 0 Then
                                                            'attributes anlegen
                                                            sql = "Insert ignore into s_user_shippingaddress_attributes (shippingID) values (" & ShippingAdressID.ToString & ");"
                                                            mdlMySQLDatenbank.MySQLExecuteSQLNonQuery(sql, False)
                                                        End If
                                                    End If

                                                End If ' Kein Standard-Ansprechpartner gefunden
                                            End If ' Kein Ansprechpartner gefunden
                                        End If ' Anschriften identisch
                                    End If ' Keine Lieferanschrift
                                End If
                            End If ' Lieferanschrift verarbeiten
                        End If
                    End If
                End If
            End If

NextDS3:
            ' Every address ends here, including rejected ones and those left through NextDS3.
            AnzahlVerarbeitet = AnzahlVerarbeitet + 1

            ' Cancellation between addresses leaves without e.Result and without storing the sync
            ' time, so the whole window is examined again next time.
            If BGW.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If

            ' Progress is reported every fifth address, or whenever one address took longer than
            ' two seconds. CInt rounds halves to even: 37 of 200 gives 18.5, which is reported as
            ' 18. The zero check keeps an empty range from dividing by zero.
            If StopUhr.ElapsedMilliseconds > 2000 Or (AnzahlVerarbeitet Mod 5) = 0 Then ' interval
                ErrorBGW.Art = mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
                ErrorBGW.Counter = AnzahlVerarbeitet
                ErrorBGW.Rekordanzahl = AnzahlAdressen
                ErrorBGW.Labeltext = "Adressen:"
                If AnzahlAdressen > 0 Then
                    BGW.ReportProgress(CInt((AnzahlVerarbeitet * 100) / AnzahlAdressen), ErrorBGW)
                End If
            End If


            ' Advancing stays within the applied LtzAend range, so Eof ends the loop after the
            ' last changed address.
            BPAdressen.Next()
        Loop

AbgleichEnde:
        ' Reached by finishing the loop or by the NEVER, no-addresses and no-contacts jumps. In
        ' each of these cases the start time of this run becomes the new lower bound.
        mdlFBDatenbank.FBSetProgrammParameter("SYNCZEIT_ADRESSEN_LTZERFOLG", mdlFBDatenbank.FBProgramParameterType.DATE, ActDateTime, "APPPARAMETER", Nothing)
NextBGWeintrag:
        ' A cancellation requested during the last address or during the parameter write still
        ' wins over the normal result.
        If BGW.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If

        ' 100 is the normal-completion result. The hard stop sets 50, and a cancelled run leaves
        ' the result unset.
        e.Result = 100
    End Sub

End Class
