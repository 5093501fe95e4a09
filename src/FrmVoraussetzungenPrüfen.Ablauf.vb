Imports BpNT
Imports System.ComponentModel
Imports System.Environment
Imports System.IO

Partial Public Class FrmVoraussetzungenPrüfen
    Inherits System.Windows.Forms.Form

    '*** Und dann geht es los
    Private Sub BGWPrecheck_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWPrecheck.DoWork
        ' Runs every precheck in a fixed order on the worker thread. Results reach the form only
        ' through ReportProgress. An exception that no Try here catches ends the run, and
        ' BackgroundWorker passes it to the completed handler as e.Error.
        Dim intTempZähler As Integer = 112
        ' One progress record is reused for every step. A step overwrites only the fields it sets,
        ' so any field it leaves alone still holds the previous step's value when it is reported.
        Dim BGWProgressPrecheck As BGWPrecheckProgressStruct
        ' A new record for each run, so nothing from an earlier run reaches the first report. The
        ' first table step sets every field the later steps write.
        BGWProgressPrecheck = New BGWPrecheckProgressStruct
        ' CancellationPending on this worker is polled after most steps. When it is set, e.Cancel
        ' is marked and the sub leaves at once.
        Dim PrecheckWorker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' Holds the query of the Feldzuweisungen checks; each check overwrites it before its own
        ' call.
        Dim strSQL As String = ""
        ' The saved login name is read only to log it together with the client.
        Dim strBenutzername As String = ""
        ' Scratch text. Depending on the step that last set it, it holds a table label, a folder
        ' or script name, a parameter value or a query result.
        Dim strTemp As String = ""
        ' Each count check assigns this before testing it, so no step reads a count left over from
        ' another step.
        Dim lngRecordcount As Integer = 0
        ' Id of the shop's Root category; 0 means the query found no matching row.
        Dim result As Long
        ' Rows in the intermediate table that belong to s_articles_details, compared with
        ' ShopArtikelCount in the MySQL step.
        Dim ArtikelRecordcount As Long
        Dim ShopArtikelCount As Long
        ' Scratch flag for ADROhneKKUseStdAdrNr, FTPUSEQUEUE, ShopCache_Nie_Leeren and the
        ' identifier check result, in that order.
        Dim boolTemp As Boolean = False
        ' Remote file size in bytes. It is reset to 0 before each script, so a failed lookup never
        ' inherits the previous script's size.
        Dim SizeFile As Double = 0
        Dim dblGRID As Double = 0
        ' Time read from büro+, kept for the yellow message, which prints both times.
        Dim dtShopUhrzeit As DateTime
        Dim dtMeineZeit As DateTime
        ' Difference returned by ZeitdifferenzZweiUhrzeiten, tested against 10; the messages read
        ' it as seconds.
        Dim ZeitDifferenz As Long
        ' Progress counter. Each step raises it before reporting, and the percent passed is
        ' Counter * 100 / 112; e.g. counter 56 gives 50.
        Dim intCounter As Integer = 0
        ' Holds the büro+ table numbers for the first index loop.
        Dim ArrayTempListToCheck As New List(Of Integer)
        ' This list is reused in turn for table names, the temp folder and the server script
        ' names. Each use clears it first, except the write-permission loop, which depends on the
        ' folder list still being in it.
        Dim ArrayTempListToCheckText As New List(Of String)
        ' All of these settings are read once, before the first check. A setting changed while the
        ' check runs is only seen by steps that read their parameter again further down.
        Dim strFTPCRYPTOFOLDER As String = FBGetProgrammParameter("FTPCRYPTOFOLDER", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' Filled only in the cache step, from the shop address and the crypto folder.
        Dim strPHPPFAD As String = ""
        ' Shop base address. The REST step and the cache step both strip its trailing slash before
        ' appending their own paths.
        Dim strShopLink As String = FBGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' This copy is used for the script paths on the server. The format test of the root folder
        ' further down reads the same parameter again into strTemp.
        Dim strftprootfolder As String = StringNOTDBNull(FBGetProgrammParameter("FTPROOTFOLDER", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString, "")
        ' Billing and delivery contact selection fields. Each must start with SEL, and the two
        ' must differ; both rules are tested further down.
        Dim strSelFeldRestApi_RE As String = FBGetProgrammParameter("BPAnspSelFeld_RE", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim strSelFeldRestApi_LI As String = FBGetProgrammParameter("BPAnspSelFeld_LI", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' Address selection field, checked only for shop versions from 5200 on.
        Dim strSelFeldAD As String = FBGetProgrammParameter("BPAdrSelFeld", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' Selection fields of order positions, articles, categories and manufacturer addresses.
        ' Each is probed once and type-checked once below.
        Dim strSelFeldVPO As String = FBGetProgrammParameter("BPVPOSelFeld_WSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim strSelFeldART As String = FBGetProgrammParameter("BPARTSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim strSelFeldARTKAT As String = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim strSelFeldHST As String = FBGetProgrammParameter("BPHSTADRSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' The parameter is assigned straight to Boolean, relying on Visual Basic's implicit
        ' conversion of the returned object. The other Boolean settings below are read the same
        ' way.
        Dim boolVersandstatusÜbermitteln As Boolean = FBGetProgrammParameter("Versandstatus_uebermitteln", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        ' 0 is the fallback when the setting is empty. The shipping check looks 0 up as it is. The
        ' payment-status setting below replaces 0 with 70 and saves it.
        Dim intVersandVorgangartárchiv As Integer = IntegerNotDBNull(FBGetProgrammParameter("VersandVorgangartArchiv", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), 0)
        Dim intBezahlstatusVorgangartArchiv As Integer = IntegerNotDBNull(FBGetProgrammParameter("BezahlstatusVorgangartArchiv", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), 0)
        ' True turns the payment-status step near the end into a plain green note.
        Dim BoolNoSyncBezahlstatus As Boolean = FBGetProgrammParameter("NoSyncBezahlstatus", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        ' Reused for MySQL queries and, in the status-rule loop, for the document type text being
        ' parsed.
        Dim strMysqlSQL As String
        ' With NoSyncBundle False, the bundle step requires the shop's bundle table.
        Dim BoolNoSyncBundle As Boolean = FBGetProgrammParameter("NoSyncBundle", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        ' An empty abbreviation is replaced by BUNDLE and saved in the bundle step.
        Dim strArtikBundleKuerzel As String = FBGetProgrammParameter("ArtikBundleKuerzel", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim boolSSHUse As Boolean = FBGetProgrammParameter("SSHUse", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim boolAPIuse As Boolean = FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        ' Controls both the whole FTP block and the shop cache step; when it is False neither of
        ' them runs.
        Dim boolAPIMedienViaFTP As Boolean = FBGetProgrammParameter("UseAPIMedienViaFTP", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        ' The same connect call is repeated before most groups of checks below, always from FBcsb.
        FBConnectToDatabase(FBcsb.ToString)


        ' Meldung is not declared in this sub. It is a shared text that the login form also
        ' writes, and each step here sets it before use.
        Meldung = "Voraussetzungen prüfen wurde gestartet..."
        Protokoll.WriteEntry(Meldung, 999)
        ' The saved login text has the form "Mandant,Benutzer", as the login form stores it.
        strBenutzername = FBGetProgrammParameter("BPAnmeldename", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Meldung = "büro+ Anmeldename:" & strBenutzername & vbNewLine
        ' The client is the text before the first comma of the login name, e.g. "M1,Kasse" gives
        ' "M1". Without a comma the whole name is used.
        If InStr(strBenutzername, ",") > 0 Then Meldung &= "Mandant:" & Strings.Left(strBenutzername, InStr(strBenutzername, ",") - 1) & vbNewLine Else Meldung &= "Mandant:" & strBenutzername
        Protokoll.WriteEntry(Meldung, 999)
        WriteZugangsdaten2Protokoll("")

        ' The start-up entry counts as the first step, so the first real check reports counter 2.
        intCounter += 1


        '**********************************************************************
        '* Prüfen, ob wichtige Felder freigeschaltet sind
        '**********************************************************************
        FBConnectToDatabase(FBcsb.ToString)

        ' These are table numbers in the form BPIstIndexFreigeschaltet expects. Every number added
        ' here needs a matching Case below; otherwise strTemp keeps the previous table's name and
        ' the report carries that label.
        ArrayTempListToCheck.Clear()
        ' Numbers of the büro+ tables whose LtzAend index is tested, listed in report order.
        ArrayTempListToCheck.Add(1)
        ArrayTempListToCheck.Add(4)
        ArrayTempListToCheck.Add(6)
        ArrayTempListToCheck.Add(8)
        ArrayTempListToCheck.Add(11)
        ArrayTempListToCheck.Add(15)
        ArrayTempListToCheck.Add(16)
        ArrayTempListToCheck.Add(21)
        ArrayTempListToCheck.Add(30)
        ArrayTempListToCheck.Add(32)
        ArrayTempListToCheck.Add(50)
        ArrayTempListToCheck.Add(51)
        ArrayTempListToCheck.Add(55)

        ' One progress step per table, so this loop raises the counter once for each of the 13
        ' numbers.
        For Each itemToCheck In ArrayTempListToCheck
            ' Raised before the report. The first table therefore reports 2: 2 * 100 / 112 = 1.79,
            ' which the conversion to Integer rounds to 2.
            intCounter += 1
            ' Turns the number into the label used both in the log and in the grid's table column.
            Select Case itemToCheck
                Case 1 : strTemp = "Adressen"
                Case 4 : strTemp = "Anschriften"
                Case 6 : strTemp = "Ansprechpartner"
                Case 8 : strTemp = "Artikel"
                Case 11 : strTemp = "Artikelkategorien"
                Case 15 : strTemp = "Artikellieferanten"
                Case 16 : strTemp = "Artikelstücklisten"
                Case 17 : strTemp = "Artikelzusätze"
                Case 21 : strTemp = "Dokumente"
                Case 30 : strTemp = "Lager"
                Case 32 : strTemp = "Lagerbestand"
                Case 50 : strTemp = "Vorgang"
                Case 51 : strTemp = "Vorgangarchiv"
                Case 55 : strTemp = "Warengruppen"
            End Select


            Protokoll.WriteEntry("Nächste Prüfung: ob der Index freigeschaltet ist: " & strTemp, 999)

            '**********************************************************************
            '* Prüfen, ob ein Index für LTZAend besteht
            '**********************************************************************
            If BPIstIndexFreigeschaltet(itemToCheck, "LtzAend") = True Then
                ' Green result. Every green block resets Grad and both flags, so red values from
                ' an earlier step do not carry over to this one.
                Meldung = strTemp & " - Unterstützung für Suche und Sortieren nach letzte DS Änderung ist freigeschaltet."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
            Else
                Meldung = strTemp & " - Unterstützung für Suche und Sortieren nach letzte DS Änderung ist NICHT freigeschaltet."
                ' Red is Ampel.rot with Grad 2 and both flags True. The yellow results further
                ' down use Grad 1 and set only FehlerFelder.
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                ' Red results go to the error log; green ones use WriteEntry with the 999 level
                ' used throughout this sub.
                Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
            End If
            ' Set again in every block because the record is shared; it marks the record as a
            ' status line for the grid.
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = strTemp
            BGWProgressPrecheck.Counter = intCounter
            ' The division yields a Double, which becomes the Integer percent when it is passed.
            ' E.g. the last table reports counter 14: 1400 / 112 = 12.5, which rounds half to even
            ' and gives 12.
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            ' Polled after each report. On cancel e.Cancel is set and the sub ends, so e.Result is
            ' never set to 100.
            If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        Next

        ' These names must match the upper-cased Case labels below, umlauts included. A name with
        ' no Case leaves boolDaten False and is reported as not enabled.
        ArrayTempListToCheckText.Clear()
        ' These display names are also the Case keys and the table label in the grid.
        ArrayTempListToCheckText.Add("Adressen")
        ArrayTempListToCheckText.Add("Anschriften")
        ArrayTempListToCheckText.Add("Artikel")
        ArrayTempListToCheckText.Add("Dokumente")
        ArrayTempListToCheckText.Add("Vorgänge")
        ArrayTempListToCheckText.Add("Vorgängearchiv")

        For Each itemToCheck In ArrayTempListToCheckText
            ' Copied into strTemp because the messages and logs below are built from it.
            strTemp = itemToCheck
            intCounter += 1


            '**********************************************************************
            '* Prüfen, ob die gängigen Tabellen das shopware Feld zugewiesen haben
            '**********************************************************************
            Dim boolDaten As Boolean = False

            ' Compared in upper case, so "Vorgänge" matches "VORGÄNGE".
            Select Case strTemp.ToUpper
                Case "ADRESSEN"
                    ' Addresses are checked for WSHOPADRKZ, articles and documents for WSHOPKZ,
                    ' and both document tables for WSHOPID.
                    boolDaten = BPFieldExists(BPTabellenname_Auswahl.ADRESSEN, "WSHOPADRKZ")
                Case "ARTIKEL"
                    boolDaten = BPFieldExists(BPTabellenname_Auswahl.ARTIKEL, "WSHOPKZ")
                Case "DOKUMENTE"
                    boolDaten = BPFieldExists(BPTabellenname_Auswahl.DOKUMENTE, "WSHOPKZ")
                ' This Case and the next one contain umlauts; the list entries above must be
                ' spelled the same way.
                Case "VORGÄNGE"
                    boolDaten = BPFieldExists(BPTabellenname_Auswahl.VORGANG, "WSHOPID")
                Case "VORGÄNGEARCHIV"
                    boolDaten = BPFieldExists(BPTabellenname_Auswahl.VORGANGARCHIV, "WSHOPID")
            End Select

            Protokoll.WriteEntry("Nächste Prüfung: WShop Feld freigeschaltet? " & strTemp, 999)


            ' False covers two cases: a field that BPFieldExists does not find, and a name that
            ' matched no Case.
            If boolDaten = False Then
                Meldung = "WShopKz (" & strTemp & ") Feld ist NICHT freigeschaltet. "
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: " & strTemp & ": " & Meldung)
            Else
                Meldung = "WShopKz (" & strTemp & ") Feld ist freigeschaltet."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: " & strTemp & ": " & Meldung, 999)
            End If
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            ' The table label is the list text, e.g. "Vorgängearchiv", not the büro+ table name.
            BGWProgressPrecheck.Tabelle = strTemp
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        Next

        ' Reconnects to the program database from the saved connection string before the next
        ' group. The result of the connect is not checked.
        FBConnectToDatabase(FBcsb.ToString)

        ' Own step number for the article sort index, 21 when all the steps above have run.
        intCounter += 1
        '**********************************************************************
        'Prüfen, ob der Index auf dem WSHOPKZ gesetzt ist
        '**********************************************************************
        Protokoll.WriteEntry("Nächste Prüfung: WSHOPKZ Index für Artikel freigeschaltet?", 999)
        ' This is a sort index on WSHOPKZ of Artikel, checked separately from the field check
        ' above. Passing the field alone is not enough.
        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.ARTIKEL, "WSHOPKZ") Then
            Meldung = "Index (Sortierung Artikel) für WShopKZ ist freigeschaltet."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
        Else
            Meldung = "Index (Sortierung Artikel) für WShopKZ fehlt. --> Siehe Anleitung"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        ' A fixed label, because this step is not driven by a list.
        BGWProgressPrecheck.Tabelle = "Artikel"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        '----------------------------------------------------------------------
        intCounter += 1


        '**********************************************************************
        '* Prüfen, ob im Ansprechpartner bei den Selektionsfeldern der Feldname angezeigt wird
        '**********************************************************************
        Protokoll.WriteEntry("Prüfung auf Rechnungsanschrift Ansprechpartner: SWID_Rechnungsanschrift folgt...", 999)
        ' A selection field counts as assigned only when its name starts with SEL in any case,
        ' e.g. "Sel12". An empty setting fails this test.
        If strSelFeldRestApi_RE.ToUpper.StartsWith("SEL") = False Then
            Meldung = "Das Selektionsfeld für Ansprechpartner Rechnungsanschrift SWID_Rechnungsanschrift wurde nicht zugewiesen. --> Adressen --> Allgemein"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            ' All checks on contact person selection fields report under the label
            ' Ansprechpartner, so the grid groups them.
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        Else
            ' Moves to the first contact person so the field can be read. The value is discarded;
            ' the read only proves the field is reachable through this table object.
            BPAnsprechpartner.First
            Try
                ' Any exception while reading the field is reported red with its message. The 0 is
                ' only a fallback, and dblGRID is never used afterwards.
                dblGRID = DoubleNOTDBNull(BPAnsprechpartner.Fields(strSelFeldRestApi_RE).Value, 0)
                ' Reached only when the read above did not throw. The field name from the setting
                ' starts the message, e.g. "Sel12 als Selektionsfeld ...".
                Meldung = strSelFeldRestApi_RE & " als Selektionsfeld für SWID_Rechnungsanschrift gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Ansprechpartner: " & Meldung, 999)
            Catch ex As Exception
                ' The exception text closes the message, so the grid shows why the field could not
                ' be read.
                Meldung = strSelFeldRestApi_RE & " wurde als Zuweisung für SWID_Rechnungsanschrift gefunden (Adressen --> Allgemein) - Fehler beim Zugriff auf das Feld:" & ex.Message
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
            End Try
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Ansprechpartner"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '----------------------------------------------------------------------
        FBConnectToDatabase(FBcsb.ToString)
        ' Step for the billing index, which comes right after the billing field probe.
        intCounter += 1

        '**********************************************************************
        '* Prüfung auf Rechnungs-Selektionsfeld: Ist Index freigeschaltet?
        '**********************************************************************
        Protokoll.WriteEntry("Prüfung auf Ansprechpartner - Rechnungs-Selektionsfeld: Ist Index freigeschaltet?", 999)
        ' The index is checked under the fixed name SWID_RECHNUNGSANSCHRIFT, not under the SEL
        ' name taken from the setting.
        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.ANSPRECHPARTNER, "SWID_RECHNUNGSANSCHRIFT") Then
            Meldung = "Index (Sortierung Ansprechpartner) für Shopware_Rechnungsanschrift ist freigeschaltet."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Ansprechpartner: " & Meldung, 999)
        Else
            Meldung = "Index (Sortierung Ansprechpartner) für Shopware_Rechnungsanschrift fehlt. --> Siehe Anleitung"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Ansprechpartner"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '----------------------------------------------------------------------
        intCounter += 1


        '**********************************************************************
        '* Prüfen, ob es das SWID Lieferansprechpartnerfeld gibt
        '**********************************************************************
        Protokoll.WriteEntry("Prüfen, ob es das SWID Lieferansprechpartnerfeld gibt", 999)
        ' Same SEL rule and same read probe as for the billing contact field above.
        If strSelFeldRestApi_LI.ToUpper.StartsWith("SEL") = False Then
            ' Message for an unassigned delivery field. It names the same settings page as the
            ' billing message.
            Meldung = "Das Selektionsfeld für Ansprechpartner Lieferanschrift SWID_Lieferanschrift wurde nicht zugewiesen. --> Adressen --> Allgemein"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        Else
            ' The probe moves to the first contact person again rather than relying on where the
            ' previous probe left the cursor.
            BPAnsprechpartner.First
            Try
                dblGRID = DoubleNOTDBNull(BPAnsprechpartner.Fields(strSelFeldRestApi_LI).Value, 0)
                Meldung = strSelFeldRestApi_LI & " als Selektionsfeld für SWID_Lieferanschrift gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Ansprechpartner: " & Meldung, 999)
            Catch ex As Exception
                Meldung = strSelFeldRestApi_LI & " wurde als Zuweisung für SWID_Lieferanschrift gefunden (Adressen --> Allgemein) - Fehler beim Zugriff auf das Feld:" & ex.Message
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
            End Try
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Ansprechpartner"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '----------------------------------------------------------------------
        FBConnectToDatabase(FBcsb.ToString)
        ' Step for the delivery index, the counterpart of the billing index step above.
        intCounter += 1


        '**********************************************************************
        '* Prüfen, ob der Index auf dem Lieferanschriftfeld gesetzt ist
        '**********************************************************************
        Protokoll.WriteEntry("Prüfen, ob der Index auf dem Lieferanschriftfeld gesetzt ist", 999)
        ' Like the billing index, this uses the fixed name SWID_LIEFERANSCHRIFT rather than the
        ' assigned SEL field.
        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.ANSPRECHPARTNER, "SWID_LIEFERANSCHRIFT") Then
            Meldung = "Index (Sortierung Ansprechpartner) für SWID_Lieferanschrift ist freigeschaltet."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Ansprechpartner: " & Meldung, 999)
        Else
            Meldung = "Index (Sortierung Ansprechpartner) für SWID_Lieferanschrift fehlt. --> Siehe Anleitung"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Ansprechpartner"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '----------------------------------------------------------------------
        intCounter += 1

        '**********************************************************************
        '* Prüfen, ob es bei den Vorgangspositionen ein Selektionsfeld gibt
        '**********************************************************************
        Protokoll.WriteEntry("Prüfen, ob es bei den Vorgangspositionen ein Selektionsfeld gibt", 999)
        ' Order positions use the same SEL rule. The field is probed on the first position record
        ' below.
        If strSelFeldVPO.ToUpper.StartsWith("SEL") = False Then
            ' Shown when the position field is unassigned. The archive probe below is skipped in
            ' that case as well.
            Meldung = "Das Selektionsfeld für Vorgangposition SWID - SCSWWSHOPID wurde nicht zugewiesen. --> Vorgang --> Allgemein"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Vorgangnotepadposition: " & Meldung)
        Else
            ' Reads the first order position. Only an exception from the field read marks this
            ' step red.
            BPVorgangPosition.First
            Try
                dblGRID = DoubleNOTDBNull(BPVorgangPosition.Fields(strSelFeldVPO).Value, 0)
                Meldung = strSelFeldVPO & " als Selektionsfeld für SWID Bestellpositionen gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Vorgangposition: " & Meldung, 999)
            Catch ex As Exception
                Meldung = strSelFeldVPO & " wurde als Zuweisung für SWID Bestellposition gefunden - Fehler beim Zugriff auf das Feld:" & ex.Message
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Vorgangposition: " & Meldung)
            End Try
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Vorgangposition"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        ' Logged whether or not the archive probe below runs.
        Protokoll.WriteEntry("Prüfen, ob beim Vorgangpositionsarchiv ein Selektionsfeld existiert", 999)
        ' The archive is probed only when the position field is assigned. A successful read is not
        ' reported; only a failure appears in the grid.
        If strSelFeldVPO.ToUpper.StartsWith("SEL") Then
            ' The counter moves only when this probe runs, so the progress value differs with the
            ' setting.
            intCounter += 1

            ' The archive is read with the position field's name, so both tables need the same SEL
            ' field.
            BPVorgangpositionArchiv.First
            Try
                dblGRID = DoubleNOTDBNull(BPVorgangpositionArchiv.Fields(strSelFeldVPO).Value, 0)
            Catch ex As Exception
                ' Short text for the grid; the long repair hint is appended only after
                ' ReportProgress.
                Meldung = "Beim VorgangpositionArchiv ist kein Selektionsfeld für SCSWFlex eingerichtet."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                ' Art, label and counter are set inside the Catch because a successful probe
                ' reports nothing.
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Vorgangpositionarchiv"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                ' The repair hint is appended after ReportProgress. The grid shows only the short
                ' text, and the log gets the full text.
                Meldung &= vbNewLine & "Das kann normalerweise gar nicht vorkommen, denn immer wenn ein Feld in der Tabelle Vorgangposition erstellt / geändert wird, dann wird das 1:1 auch in der Tabelle VorgangpositionARCHIV übertragen." & vbNewLine
                Meldung &= "Offensichtlich gab es hier einen Fehler - Gehen Sie in den DBManager in die Feldzuweisung von Vorgangposition und speichern Sie nochmals die Werte. Danach prüfen Sie in der Tabelle VorgangpositionARCHIV, ob da die Änderungen ebenfalls eingetragen wurden." & vbNewLine & ex.Message
                Protokoll.WriteErrorEntry("Precheck: Vorgangpositionarchiv: " & Meldung)
            End Try
        End If

        '----------------------------------------------------------------------
        FBConnectToDatabase(FBcsb.ToString)
        intCounter += 1


        '**********************************************************************
        '* Prüfen, ob der Index des Selektionsfeldes bei Vorgangposition freigeschaltet ist
        '**********************************************************************
        Protokoll.WriteEntry("Prüfen, ob der Index des Selektionsfeldes bei Vorgangposition freigeschaltet ist", 999)
        ' The index is checked under the fixed name SCSWWSHOPID, whichever SEL field is assigned.
        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.VORGANGPOSITION, "SCSWWSHOPID") Then
            ' The index name SCSWWSHOPID appears in the message in parentheses after the shop
            ' table it serves.
            Meldung = "Index (Sortierung Vorgangposition) für SWID_s_order_details (SCSWWSHOPID) ist freigeschaltet."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Vorgangposition: " & Meldung, 999)
        Else
            Meldung = "Index (Sortierung Vorgangposition) für SWID_s_order_details (SCSWWSHOPID) fehlt. --> Siehe Anleitung"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Vorgangposition: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Vorgangposition"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        '----------------------------------------------------------------------
        FBConnectToDatabase(FBcsb.ToString)
        ' This step number is used only when the archive index is missing; otherwise nothing is
        ' reported under it.
        intCounter += 1

        '**********************************************************************
        '* Prüfen, ob beim Vorgangpositonsarchiv der Index freigeschaltet ist
        '**********************************************************************
        Protokoll.WriteEntry("Prüfen, ob beim Vorgangpositonsarchiv der Index freigeschaltet ist", 999)
        ' Only a missing archive index is reported; when the index exists this step sends nothing
        ' to the grid.
        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.VORGANGPOSITIONARCHIV, "SCSWWSHOPID") = False Then
            ' Names the same SCSWWSHOPID index as the position step before it, this time on the
            ' archive.
            Meldung = "Index (Sortierung Vorgangpositionarchiv) für SWID_s_order_details (SCSWWSHOPID) fehlt."
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Vorgangpositionarchiv"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            ' As above, this hint is added after the report, so only the log carries it.
            Meldung &= vbNewLine & "Das kann normalerweise gar nicht vorkommen, denn immer wenn ein Feld in der Tabelle Vorgangposition erstellt / geändert wird, dann wird das 1:1 auch in der Tabelle VorgangpositionARCHIV übertragen." & vbNewLine
            Meldung &= "Offensichtlich gab es hier einen Fehler - Gehen Sie in den DBManager in die Feldzuweisung von Vorgangposition und speichern Sie nochmals die Werte. Danach prüfen Sie in der Tabelle VorgangpositionARCHIV, ob da die Änderungen ebenfalls eingetragen wurden."
            ' One error log entry carries both the short text and the repair hint.
            Protokoll.WriteErrorEntry("Precheck: Vorgangpositionarchiv: " & Meldung)
        End If
        '-----------------------
        ' Ist das Selektionsfeld vom Artikel zugwiesen?
        '-----------------------
        intCounter += 1
        Protokoll.WriteEntry("Ist das Selektionsfeld vom Artikel zugwiesen?", 999)
        ' Articles use the same SEL rule as the other selection fields.
        If strSelFeldART.ToUpper.StartsWith("SEL") = False Then
            ' An unassigned article field also makes the article type check further down fail,
            ' since that check passes the same setting to Fields.
            Meldung = "Das Selektionsfeld für Artikel SWID - SCSWWSHOPID wurde nicht zugewiesen. --> Artikel --> Allgemein"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
        Else
            ' Artikel is switched to the Nr index before First, so the probe reads the first
            ' article by number. The other tables are probed in whatever index order they are
            ' currently in.
            BPArtikel.Indices("Nr").Select()
            ' First, after Nr is selected, puts the cursor on the article with the lowest number.
            BPArtikel.First
            Try
                ' This reads the field's Text rather than Value as the earlier probes do. Only
                ' whether an exception occurs matters.
                dblGRID = DoubleNOTDBNull(BPArtikel.Fields(strSelFeldART).Text, 0)
                ' Success means the field name from the setting can be read on the article table.
                Meldung = strSelFeldART & " als Selektionsfeld für SCSWWSHOPID Artikel gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
            Catch ex As Exception
                ' The message points to Artikel --> Allgemein, where the field is assigned.
                Meldung = strSelFeldART & " wurde als Zuweisung für SCSWWSHOPID Artikel gefunden (Artikel --> Allgemein) - Fehler beim Zugriff auf das Feld:" & ex.Message
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
            End Try
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikel"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        FBConnectToDatabase(FBcsb.ToString)
        ' Step for the article index, reported under the table label Artikel.
        intCounter += 1
        '----------------------------------------------------------------------
        '* Prüfen, ob ein Index für SCSWWSHOPID bei Artikel besteht
        '----------------------------------------------------------------------
        Protokoll.WriteEntry("Ist ein Index für Artikel Selektionsfeld freigeschaltet?", 999)
        ' Uses the fixed index name SCSWWSHOPID, independent of the assigned SEL field.
        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.ARTIKEL, "SCSWWSHOPID") Then
            Meldung = "Index (Sortierung Artikel) für Shopware Artikel (SCSWWSHOPID) ist freigeschaltet."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
        Else
            Meldung = "Index (Sortierung Artikel) für Shopware Artikel (SCSWWSHOPID) fehlt. --> Siehe Anleitung"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikel"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Gibt es ein Selektionsfeld bei den Artikelkategorien?
        '-----------------------
        intCounter += 1
        Protokoll.WriteEntry("Gibt es ein Selektionsfeld bei den Artikelkategorien?", 999)
        ' Categories need their own SEL field; a missing one is red even when the article field is
        ' set.
        If strSelFeldARTKAT.ToUpper.StartsWith("SEL") = False Then
            ' Categories need a SEL field of their own; the article field does not count for them.
            Meldung = "Das Selektionsfeld für Artikelkategorie - SCSWWSHOPID wurde nicht zugewiesen. --> Kategorien --> Allgemein"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikelkategorien: " & Meldung)
        Else
            ' No index is selected here, so First goes to the first category in the current order.
            BPArtikelkategorien.First
            Try
                ' Reads Text, like the article probe. Only whether the read throws decides the
                ' colour.
                dblGRID = DoubleNOTDBNull(BPArtikelkategorien.Fields(strSelFeldARTKAT).Text, 0)
                Meldung = strSelFeldARTKAT & " als Selektionsfeld für Shopware Artikelkategorien gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Artikelkategorien: " & Meldung, 999)
            Catch ex As Exception
                Meldung = strSelFeldARTKAT & " wurde als Zuweisung für Shopware Artikelkategorien gefunden (Kategorien --> Allgemein) - Fehler beim Zugriff auf das Feld:" & ex.Message
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Artikelkategorien: " & Meldung)
            End Try
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikelkategorien"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        FBConnectToDatabase(FBcsb.ToString)
        intCounter += 1
        '----------------------------------------------------------------------
        '* Prüfen, ob ein Index für SCSWWSHOPID bei Artikelkategorien besteht
        '----------------------------------------------------------------------
        Protokoll.WriteEntry("Ist ein Index au dem Selektionsfeld der Artikelkategorien?", 999)
        ' Same fixed index name SCSWWSHOPID, this time on Artikelkategorien.
        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.ARTIKELKATEGORIEN, "SCSWWSHOPID") Then
            ' Green text for the category index.
            Meldung = "Index (Sortierung Artikelkategorien) für Shopware Kategorien (SCSWWSHOPID) ist freigeschaltet."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Artikelkategorien: " & Meldung, 999)
        Else
            Meldung = "Index (Sortierung Artikelkategorien) für Shopware Kategorien (SCSWWSHOPID) fehlt. --> Siehe Anleitung"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikelkategorien: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikelkategorien"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '----------------------------------------------------------------------
        '* Prüfen, ob es ein Selektionsfeld bei Adressen (Hersteller) gibt
        '----------------------------------------------------------------------
        intCounter += 1
        Protokoll.WriteEntry("Gibt es ein Selektionsfeld bei den Adressen für Hersteller?", 999)
        ' Manufacturers are stored as addresses, so their selection field is read from BPAdressen.
        If strSelFeldHST.ToUpper.StartsWith("SEL") = False Then
            ' The message points to Hersteller --> Allgemein, where this field is assigned.
            Meldung = "Das Selektionsfeld für Herstelleradresse Shopware - SCSWWSHOPID wurde nicht zugewiesen. --> Hersteller --> Allgemein"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Herstelleradresse: " & Meldung)
        Else
            ' Manufacturers share the address table, so this probe reads the first address record
            ' of any kind.
            BPAdressen.First
            Try
                dblGRID = DoubleNOTDBNull(BPAdressen.Fields(strSelFeldHST).Text, 0)
                Meldung = strSelFeldHST & " als Selektionsfeld für Shopware Herstelleradresse gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Herstelleradresse: " & Meldung, 999)
            Catch ex As Exception
                Meldung = strSelFeldHST & " wurde als Zuweisung für Shopware Herstelleradresse gefunden (Hersteller --> Allgemein) - Fehler beim Zugriff auf das Feld:" & ex.Message
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Herstelleradresse: " & Meldung)
            End Try
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Herstelleradresse"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        FBConnectToDatabase(FBcsb.ToString)
        ' Step for the address index, reported under the label Herstelleradresse.
        intCounter += 1
        '----------------------------------------------------------------------
        '* Prüfen, ob ein Index für WShopID auf Adressen gesetzt ist
        '----------------------------------------------------------------------
        Protokoll.WriteEntry("Gibt es ein Index auf WSHOPID bei Adressen?", 999)
        ' The index check runs on the Adressen table with the fixed name SCSWWSHOPID.
        If BPIstIndexFreigeschaltet(BPTabellenname_Auswahl.ADRESSEN, "SCSWWSHOPID") Then
            Meldung = "Index (Sortierung Adressen) für Shopware Herstelleradressen (SCSWWSHOPID) ist freigeschaltet."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Herstelleradresse: " & Meldung, 999)
        Else
            Meldung = "Index (Sortierung Adressen) für Shopware Herstelleradressen (SCSWWSHOPID) fehlt. --> Siehe Anleitung"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Herstelleradresse: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Herstelleradresse"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        '----------------------------------------------------------------------
        '* Ist das Selektionsfeld beim Rechnungsansprechpartner ein Double / Float Feld?
        '----------------------------------------------------------------------
        Protokoll.WriteEntry("Ist das Selektionsfeld beim Rechnungsansprechpartner ein Double / Float Feld?", 999)
        ' The type checks below pass any field whose type name contains DOUBLE, compared in upper
        ' case. Any other type, and any exception from the lookup, is red.
        intCounter += 1
        Try
            ' The field name comes straight from the setting, without the SEL test used above. An
            ' unassigned setting is passed on as it is.
            If InStr(BPAnsprechpartner.Fields(strSelFeldRestApi_RE).FieldInfo.FieldType.ToUpper, "DOUBLE") > 0 Then
                ' Green only when the field's type name, upper-cased, contains DOUBLE. A type name
                ' without that word is red even when the field can be read.
                Meldung = "Selektionsfeld für Ansprechpartner Rechnungsanschrift ist ein FLOAT Feld alles in Ordnung"
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Ansprechpartner: " & Meldung, 999)
            Else
                Meldung = "Selektionsfeld für Ansprechpartner Rechnungsanschrift ist kein FLOAT Feld --> Siehe Anleitung"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
            End If
        Catch ex As Exception
            ' Here the exception text follows the sentence directly; the next four type checks put
            ' a line break in between.
            Meldung = "Fehler beim Zugriff auf das Selektionsfeld für Ansprechpartner Rechnungsanschrift " & ex.Message
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        End Try
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Ansprechpartner"
        BGWProgressPrecheck.Counter = intCounter
        ' The five type checks do not poll for cancellation. A cancel request is noticed next
        ' after the image count.
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)


        '----------------------------------------------------------------------
        '* Ist das Selektionsfeld bei Lieferanschrift Ansprechpartner ein Double Feld?
        '----------------------------------------------------------------------
        intCounter += 1
        Protokoll.WriteEntry("Ist das Selektionsfeld bei Lieferanschrift Ansprechpartner ein Double Feld?", 999)
        Try
            ' Same type test for the delivery contact field, on the same contact table.
            If InStr(BPAnsprechpartner.Fields(strSelFeldRestApi_LI).FieldInfo.FieldType.ToUpper, "DOUBLE") > 0 Then
                Meldung = "Selektionsfeld für Ansprechpartner Lieferanschrift ist ein FLOAT Feld alles in Ordnung"
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Ansprechpartner: " & Meldung, 999)

            Else
                Meldung = "Selektionsfeld für Ansprechpartner Lieferanschrift ist kein FLOAT Feld --> Siehe Anleitung"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
            End If
        Catch ex As Exception
            Meldung = "Fehler beim Zugriff auf das Selektionsfeld für Ansprechpartner Lieferanschrift " & vbNewLine & ex.Message
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        End Try
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Ansprechpartner"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)


        '----------------------------------------------------------------------
        '* Ist das Selektionsfeld bei Artikel ein Double Feld?
        '----------------------------------------------------------------------
        intCounter += 1
        Protokoll.WriteEntry("Ist das Selektionsfeld bei Artikel ein Double Feld?", 999)
        Try
            ' The article field from Artikel --> Allgemein has to pass the same type test.
            If InStr(BPArtikel.Fields(strSelFeldART).FieldInfo.FieldType.ToUpper, "DOUBLE") > 0 Then
                Meldung = "Selektionsfeld für Artikel SCSWWSHOPID ist ein FLOAT Feld alles in Ordnung"
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Herstelleradresse: " & Meldung, 999)
            Else
                Meldung = "Selektionsfeld für Artikel SCSWWSHOPID ist kein FLOAT Feld --> Siehe Anleitung"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
            End If
        Catch ex As Exception
            Meldung = "Fehler beim Zugriff auf das Selektionsfeld für Artikel SCSWWHOPID " & vbNewLine & ex.Message
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
        End Try
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikel"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)


        '----------------------------------------------------------------------
        '* Ist das Selektionsfeld bei Hersteller Adressen ein Double Feld?
        '----------------------------------------------------------------------
        intCounter += 1
        Protokoll.WriteEntry("Ist das Selektionsfeld bei Hersteller Adressen ein Double Feld?", 999)
        Try
            ' The manufacturer field is looked up on BPAdressen, as in its probe above.
            If InStr(BPAdressen.Fields(strSelFeldHST).FieldInfo.FieldType.ToUpper, "DOUBLE") > 0 Then
                Meldung = "Selektionsfeld für (Hersteller) Adressen SCSWWSHOPID ist ein FLOAT Feld alles in Ordnung"
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Adressen: " & Meldung, 999)
            Else
                Meldung = "Selektionsfeld für (Hersteller) Adressen SCSWWSHOPID ist kein FLOAT Feld --> Siehe Anleitung"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
            End If
        Catch ex As Exception
            Meldung = "Fehler beim Zugriff auf das Selektionsfeld für (Hersteller) Adressen SCSWWSHOPID  " & vbNewLine & ex.Message
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
        End Try
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Adressen"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)

        '----------------------------------------------------------------------
        '* Ist das Selektionsfeld bei Artikelkategorien ein Double Feld?
        '----------------------------------------------------------------------
        intCounter += 1
        Protokoll.WriteEntry("Ist das Selektionsfeld bei Artikelkategorien ein Double Feld?", 999)
        Try
            ' Categories are tested the same way, with their own field setting.
            If InStr(BPArtikelkategorien.Fields(strSelFeldARTKAT).FieldInfo.FieldType.ToUpper, "DOUBLE") > 0 Then
                Meldung = "Selektionsfeld für Artikelkategorien SCSWWSHOPID ist ein FLOAT Feld alles in Ordnung"
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Artikelkategorien: " & Meldung, 999)
            Else
                Meldung = "Selektionsfeld für Artikelkategorien SCSWWSHOPID ist kein FLOAT Feld --> Siehe Anleitung"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Artikelkategorien: " & Meldung)
            End If
        Catch ex As Exception
            Meldung = "Fehler beim Zugriff auf das Selektionsfeld für Artikelkategorien SCSWWSHOPID  " & vbNewLine & ex.Message
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikelkategorien: " & Meldung)
        End Try
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikelkategorien"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)

        '----------------------------------------------------------------------
        '* Ist das Selektionsfeld bei  Vorgangposition ein Double Feld?
        '----------------------------------------------------------------------
        intCounter += 1
        Protokoll.WriteEntry("Ist das Selektionsfeld bei Vorgangposition ein Double Feld?", 999)
        Try
            ' Order positions are checked the same way. The result is reported under the table
            ' label "Vorgansposition".
            If InStr(BPVorgangPosition.Fields(strSelFeldVPO).FieldInfo.FieldType.ToUpper, "DOUBLE") > 0 Then
                Meldung = "Selektionsfeld für Vorgansposition SCSWWSHOPID ist ein FLOAT Feld alles in Ordnung"
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Vorgansposition: " & Meldung, 999)
            Else
                Meldung = "Selektionsfeld für Vorgansposition SCSWWSHOPID ist kein FLOAT Feld --> Siehe Anleitung"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Vorgansposition: " & Meldung)
            End If
        Catch ex As Exception
            Meldung = "Fehler beim Zugriff auf das Selektionsfeld für Vorgansposition SCSWWSHOPID  " & vbNewLine & ex.Message
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Vorgansposition: " & Meldung)
        End Try
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        ' This label differs from the "Vorgangposition" label of the earlier position steps, so
        ' the grid shows it separately.
        BGWProgressPrecheck.Tabelle = "Vorgansposition"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)


        ' The image count follows; it is read from BPAnzahl_freigeschalteter_Artikelbilder, not
        ' from a query.
        FBConnectToDatabase(FBcsb.ToString)
        '--------------------------------------------
        'Wieviele Bilder sind freigeschaltet?
        '--------------------------------------------
        intCounter += 1
        Protokoll.WriteEntry("Wieviele Bilder sind freigeschaltet?", 999)
        ' Informational only and always green. The same count also decides where the
        ' image-assignment loop further down starts.
        Meldung = "Insgesamt: " & BPAnzahl_freigeschalteter_Artikelbilder & " Artikelbilder sind freigeschaltet."
        ' Green whatever the count is, even 0.
        BGWProgressPrecheck.Ampel = Ampel.gruen
        BGWProgressPrecheck.Grad = 0
        BGWProgressPrecheck.FehlerFelder = False
        BGWProgressPrecheck.KeineFreischaltung = False
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikel"
        BGWProgressPrecheck.Counter = intCounter
        ' The cancel poll after this report is the first one since the manufacturer index step.
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        FBConnectToDatabase(FBcsb.ToString)

        '-----------------------
        ' Gibt es überhaupt Artikel im büro+?
        '-----------------------
        intCounter += 1
        Protokoll.WriteEntry("Gibt es überhaupt Artikel im büro+?", 999)
        ' Switches to the ID index and cancels any range still set on the table, so RecordCount is
        ' taken without a range.
        BPArtikel.Indices("ID").Select()
        If BPArtikel.IsRanged = True Then BPArtikel.CancelRange()
        ' After CancelRange, RecordCount covers the whole table in the ID index.
        lngRecordcount = BPArtikel.RecordCount
        ' Zero articles is red. At least one must exist.
        If lngRecordcount > 0 Then
            ' The count is shown as found, e.g. 350 articles give "350 Artikel gefunden.".
            Meldung = lngRecordcount.ToString & " Artikel gefunden."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
        Else
            ' A red entry that stops nothing; the checks after it still run.
            Meldung = "Keinen Artikel im büro+ gefunden. (Mind 1 muss vorhanden sein!)"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikel"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Gibt es überhaupt Artikelkategorien im büro+?
        '-----------------------
        FBConnectToDatabase(FBcsb.ToString)
        ' Category count, counted the same way as the articles.
        Protokoll.WriteEntry("Gibt es überhaupt Artikelkategorien im büro+?", 999)
        intCounter += 1
        ' Same counting method for categories: ID index, range cancelled, zero is red.
        BPArtikelkategorien.Indices("ID").Select()
        If BPArtikelkategorien.IsRanged = True Then BPArtikelkategorien.CancelRange()
        ' Counts every category after the range is cancelled.
        lngRecordcount = BPArtikelkategorien.RecordCount
        If lngRecordcount > 0 Then
            Meldung = lngRecordcount.ToString & " Artikelkategorien gefunden."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Artikelkategorien: " & Meldung, 999)
        Else
            Meldung = "Keinen Artikelkategorien im büro+ gefunden (mind. 1 muss vorhanden sein!)"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Artikelkategorien: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Artikelkategorien"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Gibt es überhaupt den temporären TEMP_ARTIKEL Ordner?
        '-----------------------
        FBConnectToDatabase(FBcsb.ToString)
        Protokoll.WriteEntry("Gibt es den temporären TEMP_ARTIKEL Ordner?", 999)
        ' Cleared of the server script names from an earlier run; this sub fills the list anew at
        ' each use.
        ArrayTempListToCheckText.Clear()
        ' The list holds a single path under CommonAppDataFolder. The write test below walks the
        ' same list, so nothing may clear it in between.
        ArrayTempListToCheckText.Add(CommonAppDataFolder & "\TEMP_ARTIKEL")

        For Each itemToCheck In ArrayTempListToCheckText
            ' The path is kept in strTemp for the messages of both loops.
            strTemp = itemToCheck
            intCounter += 1
            ' A missing folder is created on the spot, and a successful creation counts as green.
            ' Only a failed creation is red.
            If My.Computer.FileSystem.DirectoryExists(strTemp) = False Then
                Try
                    ' Creates the folder together with any missing parent folders.
                    My.Computer.FileSystem.CreateDirectory(strTemp)
                    Meldung = "Temporären Ordner: " & strTemp & " erstellt."
                    BGWProgressPrecheck.Ampel = Ampel.gruen
                    BGWProgressPrecheck.Grad = 0
                    BGWProgressPrecheck.FehlerFelder = False
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
                Catch ex As Exception
                    ' The path and the exception text go into the message, with the text on a new
                    ' line.
                    Meldung = "Fehler beim Erstellen vom Tempordner: " & strTemp & " - " & vbNewLine & ex.Message
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
                End Try

            Else
                ' An existing folder is green without any further test here; write access is
                ' tested next.
                Meldung = strTemp & " Ordner vorhanden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
            End If
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Artikel"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        Next

        ' Reconnect before the write test, as before the other groups.
        FBConnectToDatabase(FBcsb.ToString)
        '-----------------------
        ' Schreibrechte im Temp-Ordner?
        '-----------------------
        Protokoll.WriteEntry("Schreibrechte im Temp-Ordner?", 999)
        ' Reuses the folder list from above, with one progress step per folder.
        For Each itemToCheck In ArrayTempListToCheckText

            strTemp = itemToCheck
            intCounter += 1
            ' Runs for the folder whether or not its creation above succeeded; the result of
            ' Schreibrechte_in_Ordner alone decides the colour.
            If Schreibrechte_in_Ordner(strTemp) Then
                Meldung = "Schreibrecht im Tempordner " & strTemp & " vorhanden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Artikel: " & Meldung, 999)
            Else
                ' Red when the helper reports no write access.
                Meldung = "Keine Schreibrechte im Ordner " & strTemp
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)
            End If
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Artikel"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        Next

        ' Reconnect before the address count.
        FBConnectToDatabase(FBcsb.ToString)
        '-----------------------
        ' Gibt es überhaupt Adressen?
        '-----------------------
        Protokoll.WriteEntry("Gibt es überhaupt Adressen?", 999)
        intCounter += 1
        ' Same counting method for addresses: ID index, range cancelled, zero is red.
        BPAdressen.Indices("ID").Select()
        If BPAdressen.IsRanged = True Then BPAdressen.CancelRange()
        ' Counts all addresses after the range is cancelled.
        lngRecordcount = BPAdressen.RecordCount
        If lngRecordcount > 0 Then
            Meldung = lngRecordcount.ToString & " Adressen gefunden."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Adressen: " & Meldung, 999)
        Else
            Meldung = "Keinen Adressen im büro+ gefunden. (Mind. 1 muss vorhanden sein)"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Adressen"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        ' This step repeats the billing field check as a text read, reported with its own number.
        intCounter += 1

        '**********************************************************************
        '* Gibt es eine Zuweisung vom Adressen Rechnungsansprechpartnerfeld?
        '**********************************************************************
        Protokoll.WriteEntry("Gibt es eine Zuweisung vom Adressen Rechnungsansprechpartnerfeld?", 999)
        ' This repeats the billing contact field check, reading the value as text. A failed read
        ' is reported with the shopware.id wording.
        If strSelFeldRestApi_RE.ToUpper.StartsWith("SEL") = False Then
            ' Red for an unassigned billing field, with the wording of this repeated check.
            Meldung = "Das Selektionsfeld für Ansprechpartner Shopware (Rechnungsanschrift) wurde nicht zugewiesen. --> Adresse --> Allgemein"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        Else
            BPAnsprechpartner.First
            Try
                strTemp = StringNOTDBNull(BPAnsprechpartner.Fields(strSelFeldRestApi_RE).Text, "")
                Meldung = strSelFeldRestApi_RE & " als Selektionsfeld für Shopware Rechnungsanschrift gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Ansprechpartner: " & Meldung, 999)
            Catch ex As Exception
                ' The exception text follows on a new line.
                Meldung = strSelFeldRestApi_RE & " wurde als Zuweisung für shopware.id gefunden (Adresse --> Allgemein) - Fehler beim Zugriff auf das Feld:" & vbNewLine & ex.Message
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
            End Try
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Ansprechpartner"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        intCounter += 1

        '**********************************************************************
        '* Gibt es eine Zuweisung vom Adressen Lieferansprechpartnerfeld?
        '**********************************************************************
        Protokoll.WriteEntry("Gibt es eine Zuweisung vom Adressen Lieferansprechpartnerfeld?", 999)
        ' Same text read for the delivery contact field.
        If strSelFeldRestApi_LI.ToUpper.StartsWith("SEL") = False Then
            ' Same repeated check for the delivery field.
            Meldung = "Das Selektionsfeld für Ansprechpartner Shopware Lieferanschrift wurde nicht zugewiesen. --> Adresse --> Allgemein"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        Else
            BPAnsprechpartner.First
            Try
                strTemp = StringNOTDBNull(BPAnsprechpartner.Fields(strSelFeldRestApi_LI).Text, "")
                Meldung = strSelFeldRestApi_LI & " als Selektionsfeld für Shopware Lieferanschrift gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Ansprechpartner: " & Meldung, 999)
            Catch ex As Exception
                Meldung = strSelFeldRestApi_LI & " wurde als Zuweisung für Shopware.id (Adresse --> Allgemein) gefunden - Fehler beim Zugriff auf das Feld:" & vbNewLine & ex.Message
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
            End Try
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Ansprechpartner"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        ' Step number for the comparison of the two contact fields.
        intCounter += 1
        Protokoll.WriteEntry("Prüfen, ob Feldzuweisungen evtl. identisch sind bei Rechnungs- und Lieferansprechpartner", 999)
        ' Billing and delivery must use different fields. If neither is assigned, both settings
        ' are empty and equal, so this also reports red. Only a match is reported; different
        ' fields send nothing to the grid.
        If strSelFeldRestApi_RE = strSelFeldRestApi_LI Then
            ' The comparison is case-sensitive, so "Sel5" and "SEL5" count as different here,
            ' although the SEL tests above ignore case.
            Meldung = "Die Feldzuweisung für Shopware für Rechnung- und Lieferanschrift sind identisch - das darf nicht sein (Adresse --> Allgemein)"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Ansprechpartner"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            Protokoll.WriteErrorEntry("Precheck: Ansprechpartner: " & Meldung)
        End If
        ' Polled whether or not this step reported anything.
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        '-----------------------
        ' Gibt es überhaupt Feldzuweisungen für ADRESSE Download?
        '-----------------------
        intCounter += 1
        ' The address assignment checks follow: addresses, then billing and delivery addresses,
        ' then both contact types.
        Protokoll.WriteEntry("Gibt es überhaupt Feldzuweisungen für ADRESSE Download?", 999)
        ' Counts active download assignments for target table ADRESSE. The flags are stored as
        ' text and compared in upper case with 'DOWN' and 'FALSE'. A NULL Feldzuweisung fails <>
        ' '' and is not counted either.
        strSQL = "Select ID from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ADRESSE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE';"
        ' Each Feldzuweisungen check fills its own named table in FBDataset, so the counts do not
        ' mix.
        FBFillDataset("FELDZUWEISUNGEN_ADRESSE", 130, "", strSQL, "", Nothing, Nothing)
        ' The number of returned IDs; e.g. 0 when every ADRESSE row is inactive or has no
        ' assignment.
        lngRecordcount = FBDataset.Tables("FELDZUWEISUNGEN_ADRESSE").Rows.Count
        ' Only zero is reported. Any count above zero passes without a grid entry.
        If lngRecordcount = 0 Then
            Meldung = "Es gibt keine Feldzuweisungen für den Download von Adressen (shopware to büro+) - das darf nicht sein (Shopware to büro+)."
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Adressen"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
        End If
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        intCounter += 1

        '-----------------------
        ' Shopware Version prüfen
        '-----------------------
        Protokoll.WriteEntry("Shopware Version prüfen...", 999)
        ' The Try wraps only the extra lookup; the test after it runs in any case.
        Try
            ' These four values are treated as "version not recognised". One more lookup is tried
            ' and any error from it is ignored, so the decision below rests on whatever
            ' SWVersionInteger holds afterwards.
            If SWVersionInteger = 0 Or SWVersionInteger = 100 Or SWVersionInteger = 400 Or SWVersionInteger = 4000 Then
                ' May update the shared SWVersionInteger; the test below reads it again.
                Shopware5_APIGetVersion_HTTP()
            End If
        Catch ex As Exception
        End Try
        ' Still one of the four values after the lookup means red. The version-dependent steps
        ' further down read the same value.
        If SWVersionInteger = 0 Or SWVersionInteger = 100 Or SWVersionInteger = 400 Or SWVersionInteger = 4000 Then
            Meldung = "Die Shopwareversion wurde nicht korrekt erkannt - PHP Dateien hochladen!"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            ' Reported under the label Shopware.
            BGWProgressPrecheck.Tabelle = "Shopware"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            Protokoll.WriteErrorEntry("Precheck: Version: " & Meldung)
        End If

        ' Separate billing and delivery address assignments are only checked below version 5200.
        ' From 5200 on, the address selection field near the end is checked instead.
        If SWVersionInteger < 5200 Then
            '-----------------------
            ' Gibt es überhaupt Feldzuweisungen für ANSCHRIFT_RE Download?
            '-----------------------
            strSQL = "Select ID from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSCHRIFT_RE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE';"
            ' Same query pattern as the ADRESSE check, for the target ANSCHRIFT_RE.
            FBFillDataset("Feldzuweisungen_Anschrift_RE", 140, "", strSQL, "", Nothing, Nothing)
            lngRecordcount = FBDataset.Tables("Feldzuweisungen_Anschrift_RE").Rows.Count
            If lngRecordcount = 0 Then
                Meldung = "Es gibt keine Feldzuweisungen für den Download von Anschriften_RE (Shopware to büro+) - das darf nicht sein (Shopware to büro+)."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Adressen"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
            End If
        End If

        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        ' The counter moves even when the version check skips this step.
        intCounter += 1

        ' The delivery address counterpart, also limited to versions below 5200.
        If SWVersionInteger < 5200 Then
            '-----------------------
            ' Gibt es überhaupt Feldzuweisungen für ANSCHRIFT_LI Download?
            '-----------------------
            strSQL = "Select ID from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSCHRIFT_LI' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE';"
            ' Fills its own table, Feldzuweisungen_Anschrift_LI.
            FBFillDataset("Feldzuweisungen_Anschrift_LI", 150, "", strSQL, "", Nothing, Nothing)
            lngRecordcount = FBDataset.Tables("Feldzuweisungen_Anschrift_LI").Rows.Count
            If lngRecordcount = 0 Then
                Meldung = "Es gibt keine Feldzuweisungen für den Download von Anschriften_LI (Shopware to büro+) - das darf nicht sein (Shopware to büro+)."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Adressen"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
            End If
        End If

        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Gibt es überhaupt Feldzuweisungen für Ansprechpartnern_RE Download?
        '-----------------------
        intCounter += 1
        ' Unlike the address checks above, contact person assignments are required for every shop
        ' version.
        Protokoll.WriteEntry("Gibt es überhaupt Feldzuweisungen für Ansprechpartnern_RE Download?", 999)
        ' The same active-download filter, for the target ANSPRECHPARTNER_RE.
        strSQL = "Select ID from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSPRECHPARTNER_RE' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE';"
        FBFillDataset("Feldzuweisungen_Ansprechpartner_RE", 160, "", strSQL, "", Nothing, Nothing)
        lngRecordcount = FBDataset.Tables("Feldzuweisungen_Ansprechpartner_RE").Rows.Count
        If lngRecordcount = 0 Then
            Meldung = "Es gibt keine Feldzuweisungen für den Download von Ansprechpartnern_RE (Shopware to büro+) - das darf nicht sein (Shopware to büro+)."
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Adressen"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
        End If
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Gibt es überhaupt Feldzuweisungen für Ansprechpartnern_LI Download?
        '-----------------------
        intCounter += 1
        Protokoll.WriteEntry("Gibt es überhaupt Feldzuweisungen für Ansprechpartnern_LI Download?", 999)
        ' The same filter for ANSPRECHPARTNER_LI; the lower-case id in the column list does not
        ' change the count.
        strSQL = "Select id  from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='ANSPRECHPARTNER_LI' and Feldzuweisung<>'' and UPPER(Feldzuweisungen.upordown)='DOWN' and UPPER(Feldzuweisungen.inaktiv)='FALSE';"
        FBFillDataset("Feldzuweisungen_Ansprechpartner_LI", 170, "", strSQL, "", Nothing, Nothing)
        lngRecordcount = FBDataset.Tables("Feldzuweisungen_Ansprechpartner_LI").Rows.Count
        If lngRecordcount = 0 Then
            Meldung = "Es gibt keine Feldzuweisungen für den Download von Ansprechpartnern_LI (Shopware to büro+) - das darf nicht sein (Shopware to büro+)."
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Adressen"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
        End If
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        'Separate KundenNummer bei Bestellungen ohne Kundenkonto?
        'ADROhneKKUseStdAdrNr
        '-----------------------
        boolTemp = FBGetProgrammParameter("ADROhneKKUseStdAdrNr", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        ' Only checked when orders without a customer account are to use a fixed customer number.
        If boolTemp = True Then
            ' Raised only inside this branch, so with the setting off every later step reports one
            ' number lower.
            intCounter += 1
            ' The fixed customer number is read as text and goes into the AdrNr index field as a
            ' string.
            strTemp = FBGetProgrammParameter("AdrDummyNrOhneKK", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
            ' The lookup has to run in this order: select the Nr index, set the key, fill in
            ' AdrNr, then GotoKey. A True result is an exact key hit, and the found address's
            ' search term is then shown.
            BPAdressen.Indices("Nr").Select()
            BPAdressen.First()
            BPAdressen.SetKey()
            BPAdressen.Indices("Nr").IndexFields("AdrNr").AsString = strTemp
            If BPAdressen.GotoKey = True Then
                ' BPAdressen_Suchbeg is read after GotoKey, so it shows the search term of the
                ' address just found.
                Meldung = "AdrNr für Bestellungen ohne Kundenkonto: " & strTemp & " - " & StringNOTDBNull(BPAdressen_Suchbeg.Text, "") & " gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Adressen: " & Meldung, 999)
            Else
                ' Red when no address has exactly this number.
                Meldung = "AdrNr für Bestellungen ohne Kundenkonto: " & strTemp & " kann nicht gefunden werden."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Adressen: " & Meldung)
            End If
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Adressen"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        End If

        '-----------------------
        ' Feldzuweisung für TaxID nicht auf INAKTIV
        '-----------------------
        Protokoll.WriteEntry("Ist die Feldzuweisung für TaxID evtl. auf inaktiv - das dürfte nicht sein.", 999)
        ' Anything other than FALSE is red, including the sentinel fallback and an empty value.
        ' This step does not raise the counter, so it reports with the previous step's number.
        strSQL = "Select inaktiv from Feldzuweisungen where feldzuweisungen.feldname='taxID';"
        ' Falls back to the sentinel when no taxID row is read. The sentinel is not FALSE, so a
        ' missing row is reported as inactive too.
        strTemp = FBGetOneStringValue(strSQL, "FEHLERFEHLERFEHLER", Nothing)
        If strTemp.ToUpper <> "FALSE" Then
            Meldung = "Artikel --> Upload --> Feld: taxID steht auf inaktiv, das darf aber nicht sein."
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Artikel"
            ' Still the counter of the last step that raised it.
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            Protokoll.WriteErrorEntry("Precheck: Artikel: " & Meldung)

        End If
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Gibt es überhaupt Feldzuweisungen bei der Vorgangposition für 'PREIS', 'EPRNT','EPRST','PRBT'
        '-----------------------
        Protokoll.WriteEntry("Gibt es überhaupt Feldzuweisungen bei der Vorgangposition für 'PREIS', 'EPRNT','EPRST','PRBT'", 999)
        intCounter += 1
        ' Each flag becomes True when that price field of the position has no assignment.
        Dim boolPreis As Boolean = False
        Dim boolEPRNT As Boolean = False
        Dim boolEPRST As Boolean = False
        Dim boolPRBT As Boolean = False


        ' Asks for one price field of VORGANGPOSITION. The sentinel is the fallback when no value
        ' comes back.
        strSQL = "Select feldzuweisung from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='VORGANGPOSITION' and Feldname='PREIS';"
        strTemp = FBGetOneStringValue(strSQL, "FEHLERFEHLERFEHLER", Nothing)
        ' A blank value and the sentinel fallback both count as missing.
        If strTemp.Trim = "" Or strTemp = "FEHLERFEHLERFEHLER" Then boolPreis = True


        strSQL = "Select feldzuweisung from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='VORGANGPOSITION' and Feldname='EPRNT';"
        strTemp = FBGetOneStringValue(strSQL, "FEHLERFEHLERFEHLER", Nothing)
        If strTemp.Trim = "" Or strTemp = "FEHLERFEHLERFEHLER" Then boolEPRNT = True

        strSQL = "Select feldzuweisung from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='VORGANGPOSITION' and Feldname='EPRST';"
        strTemp = FBGetOneStringValue(strSQL, "FEHLERFEHLERFEHLER", Nothing)
        If strTemp.Trim = "" Or strTemp = "FEHLERFEHLERFEHLER" Then boolEPRST = True

        strSQL = "Select feldzuweisung from Feldzuweisungen where UPPER(Feldzuweisungen.zielTabelle)='VORGANGPOSITION' and Feldname='PRBT';"
        strTemp = FBGetOneStringValue(strSQL, "FEHLERFEHLERFEHLER", Nothing)
        ' The fourth field, PRBT, is tested the same way.
        If strTemp.Trim = "" Or strTemp = "FEHLERFEHLERFEHLER" Then boolPRBT = True
        ' Yellow only when all four are missing; one assigned price field is enough to pass.
        ' Yellow sets FehlerFelder but leaves KeineFreischaltung False, unlike red.
        If boolPreis = True And boolEPRNT = True And boolEPRST = True And boolPRBT = True Then
            ' The message explains the effect: without these assignments, the order takes the
            ' article's price from büro+ instead of the shop price.
            Meldung = "Es gibt keine Feldzuweisungen für Vorgangposition 'Preis', 'EPRNT', 'EPRST' und 'PRBT' - der dem Artikel hinterlegte Preis wird jeweils in die Bestellung übernommen und nicht der Preis, der im Shop steht."
            BGWProgressPrecheck.Ampel = Ampel.gelb
            BGWProgressPrecheck.Grad = 1
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = False
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Vorgangposition"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            ' Yellow here is still written to the error log.
            Protokoll.WriteErrorEntry("Precheck: Vorgangposition: " & Meldung)

        End If
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        '-----------------------
        ' Wenn gewünscht ist den Versandstatus zu prüfen, dann muss geschaut werden, ob eine gültige Vorgangart für Archiv hinterlegt ist.
        '-----------------------
        Protokoll.WriteEntry("Wenn gewünscht ist den Versandstatus zu prüfen, dann muss geschaut werden, ob eine gültige Vorgangart für Archiv hinterlegt ist.", 999)
        ' The shipping document type check follows, only when shipping status is sent.
        intCounter += 1
        ' With shipping status turned off, nothing is sent to the grid, though the counter has
        ' already moved.
        If boolVersandstatusÜbermitteln = True Then


            ' The archive type is looked up as read. An empty setting has become 0 and is looked
            ' up as 0.
            If BPVorgangarten_Hash.ContainsKey(intVersandVorgangartárchiv) = False Then
                ' Red when the type from Einstellungen -> Vorgang -> Versand is not among the
                ' document types in BPVorgangarten_Hash.
                Meldung = "Die Vorgangart, nach der im Vorgangarchiv bzgl. Versandstatus gesucht werden soll existiert nicht (Einstellungen -> Vorgang ->Versand)"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Vorgang-Versand: " & Meldung)
            Else
                Meldung = "Die Vorgangart zur Prüfung des Versandstatus wurde gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Vorgang-Versand: " & Meldung, 999)
            End If
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Vorgang-Versand"
            BGWProgressPrecheck.Counter = intCounter
            ' Reported under the label Vorgang-Versand.
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        Else
            ' Only the log notes the skip.
            Protokoll.WriteEntry("Der Versandstatus soll nicht geprüft werden.", 999)


        End If
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        Protokoll.WriteEntry("Prüfen, ob es die Vorgangart jeweils gibt, was bei Bestellstatus eingetragen ist.", 999)
        ' Each active status row can name up to three document types as "number: text", e.g. "12:
        ' Auftrag" gives 12. Rows with inaktiv other than 0 are not read.
        strSQL = "SELECT " & vbNewLine
        strSQL &= " ABLAUFBESTELLSTATUS.VVART,"
        strSQL &= " ABLAUFBESTELLSTATUS.VVARTOR,"
        strSQL &= " ABLAUFBESTELLSTATUS.VAVART,"
        strSQL &= " ABLAUFBESTELLSTATUS.SHOPSTATUS "
        strSQL &= " FROM"
        strSQL &= " ABLAUFBESTELLSTATUS where inaktiv=0"
        ' Fills a FBDataset table named after the status table; the loop below walks its rows.
        FBFillDataset("ABLAUFBESTELLSTATUS", 260, "", strSQL, "", Nothing, Nothing)
        ' One pass per active rule. Each of the three columns goes through the same parse and
        ' lookup.
        For Each row As DataRow In FBDataset.Tables("ABLAUFBESTELLSTATUS").Rows
            strMysqlSQL = StringNOTDBNull(row("VVART"), "").Trim
            ' An empty value becomes "-----", which fails the digit test below and is skipped.
            If strMysqlSQL.Length = 0 Then strMysqlSQL = "-----"
            ' Only the first character is tested as a digit, and a colon must follow somewhere.
            ' Values without a colon are skipped, not reported.
            If IsNumeric(Strings.Left(strMysqlSQL, 1)) = True AndAlso InStr(strMysqlSQL, ":") > 0 Then
                ' Keeps the trimmed text before the first colon; e.g. "7 : Lieferschein" gives
                ' "7", which CInt turns into 7 for the lookup.
                strMysqlSQL = Strings.Left(strMysqlSQL, InStr(strMysqlSQL, ":") - 1).Trim
                ' Only missing types are reported. All rows and all three columns share one
                ' counter value.
                If BPVorgangarten_Hash.ContainsKey(CInt(strMysqlSQL)) = False Then
                    ' Names the rule by its SHOPSTATUS, so the user can find the row on the
                    ' Bestellstatus settings page.
                    Meldung = "Die Vorgangart (" & strMysqlSQL & ") um den Bestellstatus: " & StringNOTDBNull(row.Item("SHOPSTATUS"), "").Trim & " zu prüfen existiert nicht - Einstellungen --> Synchronisation --> Vorgang --> Bestellstatus."
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: Bestellungstatus: " & Meldung)
                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "Bestellungstatus"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                End If
            End If
            ' Second document type column, handled like VVART.
            strMysqlSQL = StringNOTDBNull(row("VVARTOR"), "").Trim
            If strMysqlSQL.Length = 0 Then strMysqlSQL = "-----"
            If IsNumeric(Strings.Left(strMysqlSQL, 1)) = True AndAlso InStr(strMysqlSQL, ":") > 0 Then
                strMysqlSQL = Strings.Left(strMysqlSQL, InStr(strMysqlSQL, ":") - 1).Trim
                If BPVorgangarten_Hash.ContainsKey(CInt(strMysqlSQL)) = False Then
                    Meldung = "Die Vorgangart (" & strMysqlSQL & ") um den Bestellstatus: " & StringNOTDBNull(row.Item("SHOPSTATUS"), "").Trim & " zu prüfen existiert nicht - Einstellungen --> Synchronisation --> Vorgang --> Bestellstatus."
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: Bestellungstatus: " & Meldung)
                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "Bestellungstatus"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                End If
            End If
            ' Third column, handled the same way.
            strMysqlSQL = StringNOTDBNull(row("VAVART"), "").Trim
            If strMysqlSQL.Length = 0 Then strMysqlSQL = "-----"
            If IsNumeric(Strings.Left(strMysqlSQL, 1)) = True AndAlso InStr(strMysqlSQL, ":") > 0 Then
                strMysqlSQL = Strings.Left(strMysqlSQL, InStr(strMysqlSQL, ":") - 1).Trim
                If BPVorgangarten_Hash.ContainsKey(CInt(strMysqlSQL)) = False Then
                    Meldung = "Die Vorgangart (" & strMysqlSQL & ") um den Bestellstatus: " & StringNOTDBNull(row.Item("SHOPSTATUS"), "").Trim & " zu prüfen existiert nicht - Einstellungen --> Synchronisation --> Vorgang --> Bestellstatus."
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: Bestellungstatus: " & Meldung)
                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "Bestellungstatus"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                End If
            End If
        Next
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        '-----------------------
        ' gibt es eine Feldzuweiung für Artikel.BILDx, obwohl x nicht freigeschaltet ist
        '-----------------------
        intCounter += 1
        Protokoll.WriteEntry("Gibt es eine Feldzuweiung für Artikel.BILDx, obwohl x nicht freigeschaltet ist", 999)
        ' Starts one past the enabled image count and stops at 30. With 30 or more enabled, the
        ' loop does not run. Each number costs one query.
        For intTemp As Integer = BPAnzahl_freigeschalteter_Artikelbilder + 1 To 30

            ' The pattern has % on both sides, so BILD3 also matches BILD30 to BILD39. Only the
            ' first Feldname returned is named in the message.
            strSQL = "select Feldname from feldzuweisungen where upper(feldzuweisungen.FELDZUWEISUNG) like '%ARTIKEL.BILD" & intTemp.ToString & "%';"
            ' The empty fallback means no match. Any Feldname returned is red.
            strTemp = FBGetOneStringValue(strSQL, "", Nothing)

            If strTemp <> "" Then
                ' E.g. with 8 images enabled the loop queries 9 to 30, and an assignment that uses
                ' ARTIKEL.BILD12 is reported under 12.
                Meldung = "Es gibt eine Feldzuweisung für das Artikelbild Nummer: " & intTemp.ToString & " (" & strTemp & ") obwohl es dieses Bild im büro+ nicht gibt."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Bildzuweisung: " & Meldung)
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Artikel"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            End If
        Next
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Gibt es eine Feldzuweisung für Rabattgruppe x, obwohl x nicht freigeschaltet ist?
        '-----------------------
        intCounter += 1
        Protokoll.WriteEntry("Gibt es eine Feldzuweisung für Rabattgruppe x, obwohl x nicht freigeschaltet ist?", 999)
        ' Same scheme for discount groups, from one past the enabled count up to 50.
        For intTemp As Integer = BPAnzahl_Freigeschalteter_Rabattgruppen + 1 To 50

            ' In LIKE each underscore matches any single character, so __RAB5 needs two characters
            ' of any kind before RAB5. It also matches RAB50 to RAB59.
            strSQL = "select Feldname from feldzuweisungen where upper(feldzuweisungen.FELDZUWEISUNG) like '%__RAB" & intTemp.ToString & "%';"
            ' As with the images, an empty result means no matching assignment.
            strTemp = FBGetOneStringValue(strSQL, "", Nothing)

            If strTemp <> "" Then
                ' The message points to Artikel --> Preise, where the discount assignments are
                ' made.
                Meldung = "Es gibt eine Feldzuweisung für VK Preisrabatt Nummer: " & intTemp.ToString & " (" & strTemp & ") obwohl es diese Rabattgruppe im büro+ nicht gibt. Artikel --> Preise aufrufen."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Rabattgruppe: " & Meldung)
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Artikel"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            End If
        Next
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Vorbereitung, ob es zu jeder Kundengruppe im Shop auch eine Feldzuweisung bei den PReisen gibt - ansonsten werden keine Preise übertragen.
        '-----------------------

        intCounter += 1
        Protokoll.WriteEntry("prüfen, ob es zu jeder Kundengruppe im Shop auch eine Feldzuweisung bei den PReisen gibt - ansonsten werden keine Preise übertragen.", 999)
        ' Shop customer groups and swprice assignments must match one to one; e.g. 3 groups and 2
        ' assignments is red. This count is taken before the MySQL connection is rebuilt further
        ' down.
        Dim ShopKundengruppenCount As Integer = MySQLGetRecordcount("s_core_customergroups", "")
        strSQL = "select id from feldzuweisungen where feldname='swprice';"
        ' Counts all swprice rows, empty ones included; empty rows are searched for separately
        ' below.
        lngRecordcount = FBGetRecordcount("Feldzuweisungen", strSQL, Nothing)
        ' Either direction of mismatch is red; e.g. 2 shop groups and 3 assignments.
        If lngRecordcount <> ShopKundengruppenCount Then
            Meldung = "Es gibt im Shop: " & ShopKundengruppenCount.ToString & " verschiedene Kundengruppen. Im SCSWFlex sind aber " & lngRecordcount.ToString & " Zuweisungen vorhanden - das passt nicht. Bitte bei Artikel --> Preise die Werte prüfen."
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Preisgruppe: " & Meldung)
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Artikel"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        Else
            ' Empty price assignments are only looked for when the counts match. On a count
            ' mismatch this test is not reached.
            strSQL = "select id from feldzuweisungen where feldname='swprice' and trim(feldzuweisung)='';"
            ' NULL assignments do not satisfy trim(...)='' in SQL, so only blank strings are
            ' counted here.
            lngRecordcount = FBGetRecordcount("Feldzuweisungen", strSQL, Nothing)
            If lngRecordcount > 0 Then
                ' Red when at least one price assignment is blank.
                Meldung = "Es gibt leere Feldzuweisungen bei der Preiszuweisung - bitte für jede Shopware-Kundengruppe auch gültige Preiszuweisungen vornehmen (Artikel --> Preise)"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Preisgruppe: " & Meldung)
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Artikel"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            End If


        End If
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '-----------------------
        ' Gibt es eine Feldzuweisung für Bezeichnungen x, obwohl x nicht freigeschaltet ist?
        '-----------------------
        intCounter += 1
        Protokoll.WriteEntry("Gibt es eine Feldzuweisung für Bezeichnungen x, obwohl x nicht freigeschaltet ist?", 999)
        ' Same scheme as the images: from one past the enabled description count up to 30.
        For intTemp As Integer = BPAnzahl_freigeschalteter_Artikelbezeichnungen + 1 To 30

            ' Same pattern as the images, with ARTIKEL.BEZ followed by the number.
            strSQL = "select Feldname from feldzuweisungen where upper(feldzuweisungen.FELDZUWEISUNG) like '%ARTIKEL.BEZ" & intTemp.ToString & "%';"
            strTemp = FBGetOneStringValue(strSQL, "", Nothing)

            If strTemp <> "" Then
                Meldung = "Es gibt eine Feldzuweisung für die Bezeichnung Nummer: " & intTemp.ToString & " (" & strTemp & ") obwohl es diese Bezeichnung im büro+ nicht gibt."
                FBExecuteSQLNonQuery(strSQL, Nothing, "")
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Bezeichnung: " & Meldung)
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Artikel"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            End If
        Next
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '******************
        ' Gibt es eine Feldzuweisung für Eigenschaftenset
        '******************
        Protokoll.WriteEntry("Gibt es eine Feldzuweisung für Eigenschaftenset", 999)
        ' Read here, unlike the settings collected at the top of the sub.
        Dim BoolNoSyncFilter As Boolean = FBGetProgrammParameter("NoSyncFilter", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        intCounter += 1
        ' Both property assignments are checked only when filters are synced. Each missing one is
        ' reported on its own, under the same counter value.
        If BoolNoSyncFilter = False Then
            ' First property assignment, SCSW_EIGENSCHAFTENSET. Blank after Trim is red.
            strSQL = "select Feldzuweisung from feldzuweisungen where Feldname='SCSW_EIGENSCHAFTENSET';"
            strTemp = FBGetOneStringValue(strSQL, "", Nothing).Trim
            If strTemp = "" Then
                Meldung = "Eigenschaften sollen übertragen werden - es ist aber kein Feld zugewiesen."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Eigenschaften: " & Meldung)
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Artikel"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            End If

            ' Second property assignment, artikeigenschaftuebernehmen, tested the same way.
            strSQL = "select Feldzuweisung from feldzuweisungen where Feldname='artikeigenschaftuebernehmen';"
            strTemp = FBGetOneStringValue(strSQL, "", Nothing).Trim
            If strTemp = "" Then
                Meldung = "Eigenschaften sollen übertragen werden - es ist aber kein Feld für das Eigenschaftenset zugewiesen."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Eigenschaften: " & Meldung)
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Artikel"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            End If
        Else
            Protokoll.WriteEntry("Artikelfilter / Eigenschaften sollen nicht gesetzt werden.", 999)
        End If
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        Protokoll.WriteEntry("Gibt es Bedingungen, um eine Bestellung zu holen?", 999)
        FBConnectToDatabase(FBcsb.ToString)
        ' Step for the payment-status condition of the order download.
        intCounter += 1
        ' Any non-blank value passes. Trim turns Nothing into "", so an unset parameter is red.
        strTemp = FBGetProgrammParameter("BestellungBedingungZahlstatus", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        ' Any non-blank text passes; what it contains is not examined.
        If Trim(strTemp) <> "" Then
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Meldung = "Bezahlstatus: mind. 1 Bedingung zum Abholen einer Bestellung gefunden."
            Protokoll.WriteEntry("Precheck: Vorgang: " & Meldung, 999)

        Else
            Meldung = "Bezahlstatus: Keine Bedingung gefunden eine Bestellung abzurufen. (Vorgang -> Bedingungen)"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Vorgang: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Vorgang"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)

        '-----------------------
        ' Vorbedingung einer Bestellung: Bstellstatus: Offen Status muss dabei sein, ansonsten geht gar nichts.
        '-----------------------
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        FBConnectToDatabase(FBcsb.ToString)
        intCounter += 1
        ' The order-status condition, read as text.
        strTemp = FBGetProgrammParameter("BestellungBedingungBestellstatus", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        ' The order-status condition must contain BSTSTAT0, compared in upper case; the message
        ' ties it to status 'Offen'. This is a substring test, so BSTSTAT0 inside a longer token
        ' also passes.
        If InStr(strTemp.ToUpper, "BSTSTAT0") > 0 Then
            'Gut
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Meldung = "Bestellstatus: Bedingung für Abholen einer Bestellung gefunden."
            Protokoll.WriteEntry("Precheck: Vorgang: " & Meldung, 999)
        Else
            Meldung = "Bestellstatus: Der Status 'Offen' muss immer als möglicher Status hinterlegt sein eine Bestellung abzurufen (Vorgang -> Bedingung)"
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: Vorgang: " & Meldung)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Vorgang"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        '-----------------------
        ' Klappt die Verbindung zur MySQL Datenbank?
        '-----------------------
        FBConnectToDatabase(FBcsb.ToString)
        ' The shop database test follows. Its outcome also decides whether the plugin collation
        ' steps near the end run.
        Protokoll.WriteEntry("Klappt die Verbindung zur MySQL Datenbank?", 999)
        intCounter += 1
        ' The shared connection object and its builder are replaced here, and the builder is
        ' filled from the saved settings.
        MySQLVerbindung = Nothing
        ' A new builder, so no value from an earlier connection carries over.
        Mysqlcsb = New MySql.Data.MySqlClient.MySqlConnectionStringBuilder
        Mysqlcsb.Database = FBGetProgrammParameter("MySQLDataBase", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Mysqlcsb.Server = FBGetProgrammParameter("MySQLServerIP", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Mysqlcsb.UserID = FBGetProgrammParameter("MySQLUserID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Mysqlcsb.Password = FBGetProgrammParameter("MySQLPassword", FBProgramParameterType.PASSWORD, "APPPARAMETER", Nothing).ToString
        ' The port parameter is converted implicitly to the builder's numeric Port.
        Mysqlcsb.Port = FBGetProgrammParameter("MySQLPort", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        ' Timeout in seconds for opening the connection. utf8 is set explicitly rather than left
        ' to the server default.
        Mysqlcsb.ConnectionTimeout = 30
        Mysqlcsb.CharacterSet = "utf8"
        ' Lets SQL sent over this connection use @ variables without them being taken as command
        ' parameters.
        Mysqlcsb.AllowUserVariables = True
        ' An empty return means connected; any other text is a failure. The SSH setting is passed
        ' through so the same call covers both ways in.
        If MySQLConnectToDatabase(Mysqlcsb, boolSSHUse) = "" Then
            ' Green, and only then do the version retry, the intermediate table, the count and the
            ' Root tests run.
            Meldung = "Verbindung zur Shopware MySQL Datenbank erfolgreich hergestellt."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: MySQL Zugriff: " & Meldung, 999)

            ' A second version lookup once the shop database is reachable. It is triggered by the
            ' same values as above, except 4000.
            If SWVersionInteger = 0 Or SWVersionInteger = 100 Or SWVersionInteger = 400 Then
                ' The return value is not used; only the shared version it may change matters to
                ' the steps after it.
                Shopware5_APIGetVersion_HTTP()
            End If

            '-----------------
            'PrüfungSCSWFlex Zwischentabelle in der Shopwaredatenbank.
            '-----------------
            If Check_SCSWFlex_Table() = False Then
                ' When the intermediate table fails, neither the count nor the Root check runs.
                ' This failure is logged but not sent to the grid.
                Meldung = "Kann SCSWFLEX Zwischentabelle in der Shopwaredatenbank nicht anlegen."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: MySQL Zugriff: " & Meldung)
            Else
                ' Number of rows in the shop's s_articles_details table.
                ShopArtikelCount = MySQLGetRecordcount("s_articles_details", "")
                strMysqlSQL = "SELECT COUNT(*) AS ANZ from scswflex where scswflex.swtable='s_articles_details';"
                ' Rows of the intermediate table tagged with s_articles_details; e.g. 500 shop
                ' rows and 500 entries is green.
                ArtikelRecordcount = MySQLGetRecordcount("scswflex", strMysqlSQL)
                ' Any difference is red, in either direction, although the text speaks of fewer
                ' entries; e.g. 500 shop articles and 498 rows is red.
                If ShopArtikelCount <> ArtikelRecordcount Then
                    Meldung = "In der SCSWFLEX Zwischentabelle sind weniger Daten (" & ArtikelRecordcount.ToString & ") enthalten als Artikel im Shop (" & ShopArtikelCount.ToString & ") sind. --> Konfiguration --> Einstellungen --> Wartung --> Zeiten --> neu aufbauen (Artikel + Hauptartikel)!"
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: MySQL Zugriff: " & Meldung)
                Else
                    Meldung = "SCSWFLex Zwischentabelle wurde gefunden - und die Anzahl an Einträgen passt zu der Anzahl an Artikeln im Shop."
                    BGWProgressPrecheck.Ampel = Ampel.gruen
                    BGWProgressPrecheck.Grad = 0
                    BGWProgressPrecheck.FehlerFelder = False
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: MySQL Zugriff: " & Meldung, 999)
                End If
                ' The count result and the Root result below are reported as separate rows under
                ' MYSQLZUGRIFF.
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "MYSQLZUGRIFF"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)

                '----------------- categorie id root > 1 
                strMysqlSQL = "select id from s_categories where s_categories.description='Root' and parent is null and path is null;"
                ' 0 is taken as "no matching Root row". 1 is the only value accepted; any other id
                ' is red.
                result = MySQLGetLongVALUE(strMysqlSQL)
                ' No Root row, or a failed query that returns 0, ends red.
                If result = 0 Then
                    Meldung = "Kann im Shopware keine 'Root' Kategorie finden, wo die Bezeichnung: 'Root' ist und bei parent und path NULL drin steht. So macht auch Shopware selbst Probleme!"
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: MySQL Zugriff: " & Meldung & vbNewLine & strMysqlSQL)

                ElseIf result = 1 Then
                    Meldung = "Die Root Kategorie im Shop hat die ID 1 - alles in Ordnung."
                    BGWProgressPrecheck.Ampel = Ampel.gruen
                    BGWProgressPrecheck.Grad = 0
                    BGWProgressPrecheck.FehlerFelder = False
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: MySQL Zugriff: " & Meldung, 999)
                Else
                    Meldung = "Die Root Kategorie im Shop hat die Nummer " & result.ToString & " - das wird Probleme machen!"""
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: MySQL Zugriff: " & Meldung & vbNewLine & strMysqlSQL)
                End If
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "MYSQLZUGRIFF"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            End If

        Else
            ' Red, and every shop-database test inside the branch above is skipped.
            Meldung = "Keine Verbindung zur Shopware Datenbank möglich."
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            Protokoll.WriteErrorEntry("Precheck: MySQL Zugriff: " & Meldung)
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "MYSQLZUGRIFF"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)


        End If

        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        '******************
        ' FTP Warteschlange, Ordner und Verbindung prüfen
        '******************
        FBConnectToDatabase(FBcsb.ToString)
        ' Raised even when media are not sent via FTP and the block below is skipped.
        intCounter += 1
        ' The queue, FTP folder, FTP login, server scripts and REST API checks all sit inside this
        ' branch. Without media via FTP, none of them run.
        If boolAPIMedienViaFTP Then
            ' The FTP queue setting. Off is only yellow.
            boolTemp = FBGetProgrammParameter("FTPUSEQUEUE", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
            If boolTemp = False Then
                Meldung = "Die FTP Übertragung erfolgt nicht mit der FTP Warteschlange - das ist langsamer (Einstellungen --> FTP)"
                BGWProgressPrecheck.Ampel = Ampel.gelb
                BGWProgressPrecheck.Grad = 1
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = False
            Else
                Meldung = "Die FTP Übertragung erfolgt mit der FTP Warteschlange --> OK"
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
            End If
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "FTP"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            ' Logged with WriteEntry, even when the result is yellow.
            Protokoll.WriteEntry("Precheck: FTP: " & Meldung, 999)
            If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

            '-----------------------
            'haben die Foldernamen mit / oder \ angefangen?
            '-----------------------
            strTemp = FBGetProgrammParameter("FTPROOTFOLDER", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
            ' An empty root folder is accepted. Otherwise it must start with / and must not end
            ' with / or \; e.g. "/httpdocs" passes, while "httpdocs" and "/httpdocs/" fail.
            If strTemp <> "" Then
                ' e.g. "httpdocs" fails here, which jumps past the FTP login.
                If Strings.Left(strTemp, 1) <> "/" Then
                    Meldung = "FTPRootfolder fängt nicht mit einem / Zeichen an."
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "FTPZugriff"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                    Protokoll.WriteErrorEntry("Precheck: FTP Zugriff: " & Meldung)
                    If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
                    ' Skips the FTP login, the script checks and the REST checks. Only the
                    ' reconnect at the label still runs, and the counter steps in between are not
                    ' taken.
                    GoTo NächsterPrüfauftrag
                Else
                    ' Either slash at the end fails; e.g. "/httpdocs\" also fails.
                    If Strings.Right(strTemp, 1) = "/" Or Strings.Right(strTemp, 1) = "\" Then
                        Meldung = "FTPRootfolder darf nicht mit / oder \ enden."
                        BGWProgressPrecheck.Ampel = Ampel.rot
                        BGWProgressPrecheck.Grad = 2
                        BGWProgressPrecheck.FehlerFelder = True
                        BGWProgressPrecheck.KeineFreischaltung = True
                        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                        BGWProgressPrecheck.DGVStatusmeldung = Meldung
                        BGWProgressPrecheck.Tabelle = "FTPZugriff"
                        BGWProgressPrecheck.Counter = intCounter
                        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                        Protokoll.WriteErrorEntry("Precheck: FTP Zugriff: " & Meldung)
                        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
                        GoTo NächsterPrüfauftrag
                    End If
                End If

            End If

            ' Step for the FTP login, reached only with an accepted root folder.
            intCounter += 1
            ' The wait cursor is set around the login, which blocks until the server answers.
            Cursor.Current = Cursors.WaitCursor
            ' Returns an empty string on success; otherwise the error text, which is appended to
            ' the message.
            strTemp = ChilkatFtp_Verbindung_Aufbauen(True)
            Cursor.Current = Cursors.Default
            ' Any returned text means the login failed; the script checks run only after a
            ' successful login.
            If strTemp <> "" Then
                ' No separator is inserted, so the error text follows the sentence directly.
                Meldung = "Die FTP Verbindung zum Shopware FTP Server kann nicht aufgebaut werden." & strTemp
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "FTPZUGRIFF"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                Protokoll.WriteErrorEntry("Precheck: FTP Zugriff: " & Meldung)
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

            Else
                Meldung = "Verbindung zum Shopware FTP Server erfolgreich hergestellt."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "FTPZugriff"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                Protokoll.WriteEntry("Precheck: FTP Zugriff: " & Meldung, 999)
                ' A cancel here disconnects first, because the FTP session is open.
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : PrecheckFtpTrennen() : Exit Sub

                ' Reconnect to the program database while the FTP session stays open.
                FBConnectToDatabase(FBcsb.ToString)

                Protokoll.WriteEntry("prüfen, ob es die PHP Scripte auf dem Server gibt", 999)
                ' Five fixed script names, plus a sixth added below when its local copy exists.
                ArrayTempListToCheckText.Clear()
                ArrayTempListToCheckText.Add("delete.cache4.php")
                ArrayTempListToCheckText.Add("delete.cache41.php")
                ArrayTempListToCheckText.Add("getVersion4.php")
                ArrayTempListToCheckText.Add("getVersion56.php")
                ArrayTempListToCheckText.Add("resizesingleimage4.php")
                ' resizeimage501.php is expected on the server only when a local copy exists under
                ' PHPSkripte.
                If System.IO.File.Exists(CommonAppDataFolder & "\PHPSkripte\resizeimage501.php") = True Then
                    ArrayTempListToCheckText.Add("resizeimage501.php")
                End If

                For Each itemToCheck In ArrayTempListToCheckText
                    strTemp = itemToCheck
                    ' One step per script, so the step count of this loop depends on the optional
                    ' file.
                    intCounter += 1


                    SizeFile = 0
                    ' This log line shows the path with spaces around each slash. The exact path
                    ' used is logged only when a script is missing.
                    Protokoll.WriteEntry(strftprootfolder & " / engine / connectors / scswflex / " & strFTPCRYPTOFOLDER & " / " & strTemp, 999)
                    Try
                        ' The path is the root folder, then /engine/connectors/scswflex/, then the
                        ' crypto folder and the file; e.g. root "/httpdocs", folder "X" and
                        ' getVersion4.php give
                        ' "/httpdocs/engine/connectors/scswflex/X/getVersion4.php". An empty root
                        ' gives a path starting at /engine.
                        SizeFile = ChilkatFTP_GetFileSize(strftprootfolder & "/engine/connectors/scswflex/" & strFTPCRYPTOFOLDER & "/" & strTemp)
                    Catch ex As Exception
                        ' A failure resets the size to 0, which the test below reads as missing.
                        SizeFile = 0
                    End Try
                    ' A zero-byte file and a failed size request both count as missing.
                    If SizeFile > 0 Then
                        Meldung = "PHP Script: " & strTemp & " wurde gefunden."
                        BGWProgressPrecheck.Ampel = Ampel.gruen
                        BGWProgressPrecheck.Grad = 0
                        BGWProgressPrecheck.FehlerFelder = False
                        BGWProgressPrecheck.KeineFreischaltung = False
                        Protokoll.WriteEntry("Precheck: PHPSkripte: " & Meldung, 999)
                    Else
                        ' The message also asks for folder access rights and a fresh upload of the
                        ' scripts.
                        Meldung = "PHP Script: " & strTemp & " wurde NICHT gefunden.Bitte prüfen Sie auch die Zugriffsberechtigung im Ordner (muss mind 744 sein) und laden die PHP Scripte neu hoch. (Einstellungen --> FTP --> Testen und dann PHP hochladen)"
                        BGWProgressPrecheck.Ampel = Ampel.rot
                        BGWProgressPrecheck.Grad = 2
                        BGWProgressPrecheck.FehlerFelder = True
                        BGWProgressPrecheck.KeineFreischaltung = True
                        Protokoll.WriteErrorEntry("Precheck: PHPSkripte: " & Meldung)
                        ' WriteEntryProcedure logs the exact path, without the spaces of the log
                        ' line before the lookup.
                        Protokoll.WriteEntryProcedure("Das Script wird hier gesucht: " & strftprootfolder & "/engine/connectors/scswflex/" & strFTPCRYPTOFOLDER & "/" & strTemp, 999)
                    End If

                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "PHPSkripte"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                    If PrecheckWorker.CancellationPending = True Then e.Cancel = True : PrecheckFtpTrennen() : Exit Sub
                Next

                FBConnectToDatabase(FBcsb.ToString)
                Protokoll.WriteEntry("prüfen, ob es die PHP Scripte im Frontend Ordner gibt", 999)
                ArrayTempListToCheckText.Clear()
                ' Frontend controllers: two fixed names, looked for under the Shopware controllers
                ' folder.
                ArrayTempListToCheckText.Add("CSGenerateThumnailsFromMediaID.php")
                ArrayTempListToCheckText.Add("CSOrderStatusChangeTrigger.php")

                For Each itemToCheck In ArrayTempListToCheckText
                    strTemp = itemToCheck
                    intCounter += 1


                    SizeFile = 0
                    ' This log line already shows the exact path used.
                    Protokoll.WriteEntry(strftprootfolder & "/engine/Shopware/Controllers/Frontend/" & strTemp, 999)
                    Try
                        ' Frontend controllers are looked up under
                        ' /engine/Shopware/Controllers/Frontend/, without the crypto folder.
                        SizeFile = ChilkatFTP_GetFileSize(strftprootfolder & "/engine/Shopware/Controllers/Frontend/" & strTemp)
                    Catch ex As Exception
                        SizeFile = 0
                    End Try
                    If SizeFile > 0 Then
                        Meldung = "PHP Script: " & strTemp & " wurde gefunden."
                        BGWProgressPrecheck.Ampel = Ampel.gruen
                        BGWProgressPrecheck.Grad = 0
                        BGWProgressPrecheck.FehlerFelder = False
                        BGWProgressPrecheck.KeineFreischaltung = False
                        Protokoll.WriteEntry("Precheck: PHPSkripte: " & Meldung, 999)
                    Else
                        ' Shorter hint than for the connector scripts; the access-rights note is
                        ' not included.
                        Meldung = "PHP Script: " & strTemp & " wurde NICHT gefunden. laden die PHP Scripte neu hoch. (Einstellungen --> FTP --> Testen und dann PHP hochladen)"
                        BGWProgressPrecheck.Ampel = Ampel.rot
                        BGWProgressPrecheck.Grad = 2
                        BGWProgressPrecheck.FehlerFelder = True
                        BGWProgressPrecheck.KeineFreischaltung = True
                        Protokoll.WriteErrorEntry("Precheck: PHPSkripte: " & Meldung)
                        Protokoll.WriteEntryProcedure("Das Script wird hier gesucht: " & strftprootfolder & "/engine/Shopware/Controllers/Frontend/" & strTemp, 999)
                    End If

                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "PHPSkripte"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                    ' Disconnects before leaving on a cancel, like the first script loop.
                    If PrecheckWorker.CancellationPending = True Then e.Cancel = True : PrecheckFtpTrennen() : Exit Sub
                Next
                ' Disconnects after both loops, before the REST steps, which do not use FTP.
                Try
                    ' Errors while disconnecting are ignored. The script results already reported
                    ' stand.
                    ChilkatFTP.Disconnect()
                Catch ex As Exception
                End Try

                ' Raised once for the REST steps. Both of them report under this same number.
                intCounter += 1
                '-----------------------
                ' prüfen, ob man REST API Zugangsdaten auslesen kann
                '-----------------------
                Protokoll.WriteEntry("Prüfen, ob man die REST API Zugangsdaten auslesen kann", 999)
                ' Both REST checks run only from version 5000 on, and only after a successful FTP
                ' login.
                If SWVersionInteger >= 5000 Then

                    ' A value ending in !!! is an error text, not a password. It is then shown as
                    ' the message.
                    ShopwareAPIPassword = Shopware5_GetAPIPassword()
                    ' E.g. an error text ending in "!!!" is red. Any other return, even an empty
                    ' one, passes as a password.
                    If ShopwareAPIPassword.EndsWith("!!!") = False Then
                        Meldung = "Rest API User wurde erkannt --> alles in Ordnung."
                        BGWProgressPrecheck.Ampel = Ampel.gruen
                        BGWProgressPrecheck.Grad = 0
                        BGWProgressPrecheck.FehlerFelder = False
                        BGWProgressPrecheck.KeineFreischaltung = False
                        Protokoll.WriteEntry("Precheck: RESTAPI: " & Meldung, 999)
                    Else
                        ' The error text itself becomes the grid message.
                        Meldung = ShopwareAPIPassword & " - Siehe Anleitung!"
                        BGWProgressPrecheck.Ampel = Ampel.rot
                        BGWProgressPrecheck.Grad = 2
                        BGWProgressPrecheck.FehlerFelder = True
                        BGWProgressPrecheck.KeineFreischaltung = True
                        Protokoll.WriteErrorEntry("Precheck: RESTAPI: " & Meldung)
                    End If


                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "RESTAPI"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                    ' Cancel poll inside the version branch, before the version lookup.
                    If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
                End If

                ' The API version lookup uses the same version threshold as the password step.
                If SWVersionInteger >= 5000 Then

                    '-----------------------
                    ' prüfen, ob es sich um eine Wartungsversion handelt
                    '-----------------------
                    Protokoll.WriteEntry("Prüfen, ob man die Shopware Version über API rausfinden kann.", 999)
                    ' The current version values are saved so they can be restored if the API
                    ' lookup fails. On success, the values read through the API stay in place for
                    ' the rest of the run.
                    Dim intSWVersionTemp As Integer = SWVersionInteger
                    ' Both values are saved so that a failed API lookup can restore them.
                    Dim SWVersionStringtemp As String = SWversionString
                    SWversionString = ""
                    SWVersionInteger = 0
                    ' All trailing slashes are removed before "/api" is added, so an address
                    ' ending in "/" still gives a single slash.
                    ShopwareAPIUrl = strShopLink.TrimEnd("/"c) & "/api"

                    ' When the reply contains no "!", it remains the shared version string for the
                    ' rest of the run.
                    SWversionString = Shopware5_APIGetVersion_HTTP()
                    ' Any ! in the reply counts as failure.
                    If SWversionString.Contains("!") = True Then
                        ' This text goes only to the error log; the grid gets the longer help text
                        ' built next.
                        Meldung = "Die Shopware Version konnte über einen REST API Zugriff nicht geprüft werden. Über das Backend vom Shop muss ein Benutzer 'AllerexAPI' angelegt werden, der einen API Zugriff freigeschaltet hat. (Siehe Anleitung / Protokoll für mehr Info)"
                        BGWProgressPrecheck.Ampel = Ampel.rot
                        BGWProgressPrecheck.Grad = 2
                        BGWProgressPrecheck.FehlerFelder = True
                        BGWProgressPrecheck.KeineFreischaltung = True
                        Protokoll.WriteErrorEntry("Precheck: RESTAPI: " & Meldung)

                        ' The grid receives this longer help text, not the first message; the
                        ' first message goes only to the error log.
                        Meldung = "Evtl. liegt auch ein genereller API Fehler vor - testen Sie wie folgt:" & vbNewLine
                        Meldung &= "Öffnen Sie im Browser die Seite: " & ShopwareAPIUrl & vbNewLine
                        Meldung &= "Kommt eine Abfrage zum Benutzername und Kennwort? - Wenn nicht stimmt was grundlegendes nicht --> Allerex informieren." & vbNewLine
                        Meldung &= "Achten Sie nun mal auf die Adressleiste - steht da die Web-Adresse noch so, wie Sie sie eingegeben haben oder wurde eine Weiterleitung gemacht?" & vbNewLine
                        Meldung &= "Bei Weiterleitung stellen Sie unter Konfiguration --> Einstellungen --> FTP die richtige Shopadresse ein." & vbNewLine
                        Meldung &= "Verwenden Sie als Benutzername: AllerexAPI und als Kennwort: " & ShopwareAPIPassword & vbNewLine
                        Meldung &= "Wenn nun ein Fehler zurückkommt, oder immer wieder die Anmeldedaten abgefragt werde, dann ist ziemlich sicher an der .htaccess Datei gedreht worden / etwas verstellt worden." & vbNewLine
                        Meldung &= "http://community.shopware.com/api-configuration--> meist fehlt dann ein Eintrag in der .htaccess Datei: " & vbNewLine
                        Meldung &= "RewriteRule .* - [E=HTTP_AUTHORIZATION:%{HTTP:Authorization}] " & vbNewLine
                        Meldung &= "Das wäre die gültige Rückgabe: {""success"":false,""message"":""Resource not found""}" & vbNewLine
                        Meldung &= "wenn das zurückkommt, dann ist der Zugriff prinzipiell möglich und ein anderer Fehler liegt vor - dann kontaktieren Sie bitte Allerex."

                        ' The help text is logged as well.
                        Protokoll.WriteErrorEntry(Meldung)

                        ' Restoring keeps the earlier version for the steps that follow; without
                        ' it they would see 0.
                        SWVersionInteger = intSWVersionTemp
                        SWversionString = SWVersionStringtemp


                    Else
                        ' Green, and the version values read through the API stay in place.
                        Meldung = "Shopwareversion konnte auch per REST API Zugriff ausgelesen werden. Alles in Ordnung."
                        BGWProgressPrecheck.Ampel = Ampel.gruen
                        BGWProgressPrecheck.Grad = 0
                        BGWProgressPrecheck.FehlerFelder = False
                        BGWProgressPrecheck.KeineFreischaltung = False
                        Protokoll.WriteEntry("Precheck: RESTAPI: " & Meldung, 999)
                    End If

                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "RESTAPI"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                    If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
                End If

            End If
' Also reached by GoTo after a rejected FTP root folder.
NächsterPrüfauftrag:
            ' Noch einmal verbinden...falls die Einstellungen neu geändert wurden
            FBConnectToDatabase(FBcsb.ToString)
        End If




        '******************
        ' Ist die Uhrzeit auf diesem Rechner, wie die BP-Uhrzeit?
        '******************
        FBConnectToDatabase(FBcsb.ToString)
        ' The clock check runs in every configuration.
        Protokoll.WriteEntry("Prüfen, ob die eigene Uhrzeit mit der Büro+-Server Uhrzeit stimmt.", 999)

        intCounter += 1
        ' The büro+ time is compared with this machine's clock, taken right after it.
        dtShopUhrzeit = BPUhrzeitCheck()
        ' Read right after BPUhrzeitCheck returns, so the time that call takes counts toward the
        ' difference.
        dtMeineZeit = Now
        ' The difference is then compared with 10.
        ZeitDifferenz = ZeitdifferenzZweiUhrzeiten(dtShopUhrzeit, dtMeineZeit)
        ' Under 10 seconds is green. 10 seconds or more is yellow, never red.
        If ZeitDifferenz < 10 Then
            Meldung = "Die Uhrzeit dieses Rechners stimmt mit der Serveruhrzeit überein (" & ZeitDifferenz.ToString & " Sekunden Abweichung)"
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
        Else
            ' The message says how büro+ time was obtained: a new article was created, its
            ' creation time read, and the article deleted.
            Meldung = "Die Uhrzeit dieses Rechners weicht um mehr als 10 Sekunden von der Zeit ab, mit der büro+ arbeitet. Bitte prüfen Sie auch unbedingt die Uhrzeit des BPServers und dieses Rechners!" & vbNewLine
            Meldung &= "Serverzeit: " & dtShopUhrzeit.ToString & " - lokale Zeit: " & dtMeineZeit.ToString & vbNewLine
            Meldung &= "Um das zu prüfen wurde ein neuer Artikel im büro+ angelegt, dann das Erstelldatum ausgelesen und dann der Artikel wieder gelöscht." & vbNewLine
            BGWProgressPrecheck.Ampel = Ampel.gelb
            BGWProgressPrecheck.Grad = 1
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = False
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Uhrzeit"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        ' The clock result always goes to the normal log, even when yellow.
        Protokoll.WriteEntry("Precheck: Uhrzeit: " & Meldung, 999)

        '******************
        ' Shopcache leeren?
        '******************
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        ' Step for the shop cache. It is raised even when media via FTP is off and nothing is
        ' reported.
        intCounter += 1
        Protokoll.WriteEntry("Shopcache leeren?", 999)

        ' Runs only with media via FTP, and only calls the script when the cache may be cleared.
        If boolAPIMedienViaFTP Then
            'Bedingung um shopcache leeren zu verwenden
            boolTemp = FBGetProgrammParameter("ShopCache_Nie_Leeren", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
            ' "Never clear" counts as green, and no script is called.
            If boolTemp = True Then
                'Shopcache soll niemals leeren
                Meldung = "Shopcache soll niemals automatisch geleert werden - hier findet keine Prüfung statt."
                ' Green for "never clear"; no request is sent to the shop.
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: PHPSkripte: " & Meldung, 999)
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "PHPSkripte"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

            Else

                '-----------------------
                ' Prüfung auf Vorhandensein und Durchführbarkeit des PHP Skripts um den ShopCache zu leeren
                '-----------------------
                strTemp = strShopLink
                ' One trailing slash is removed before the path is built. The test after it only
                ' changes anything when the address ended in two slashes.
                If Strings.Right(strTemp, 1) = "/" Then strTemp = Strings.Left(strTemp, Len(strTemp) - 1)
                ' E.g. an address ending in one "/" has it removed here, so the else branch below
                ' adds "/engine/connectors/scswflex/".
                strPHPPFAD = strTemp
                If Strings.Right(strPHPPFAD, 1) = "/" Then
                    strPHPPFAD &= "engine/connectors/scswflex/"
                Else
                    strPHPPFAD &= "/engine/connectors/scswflex/"
                End If

                ' Adds the crypto folder and the script name, giving the URL of delete.cache41.php
                ' below the shop address.
                strPHPPFAD &= strFTPCRYPTOFOLDER & "/delete.cache41.php"

                Meldung = ""
                ' Declared inside the branch, so each run starts with an empty reply.
                Dim strReturn As String = ""
                Try
                    ' The check calls the cache script itself, so a green result means this run
                    ' cleared the shop cache.
                    strReturn = ChilKatHTTP.QuickGetStr(strPHPPFAD)
                Catch ex As Exception
                    ' Exceptions mentioning DIRECTORY NOT EMPTY are not logged here, but the empty
                    ' reply still ends red below.
                    If InStr(ex.Message.ToUpper, "DIRECTORY NOT EMPTY") = 0 Then
                        strReturn = Replacestr(strReturn, "<strong>", "")
                        strReturn = Replacestr(strReturn, "</strong>", "")
                        strReturn = Replacestr(strReturn, "</b>", "")
                        strReturn = Replacestr(strReturn, "<b>", "")
                        strReturn = Replacestr(strReturn, "<br />", "")

                        ' The error log gets the exception, the reply and the URL together.
                        Meldung = "Ein Fehler ist aufgetreten bei Shopcache_leeren: " & vbNewLine & ex.Message & vbNewLine & strReturn & vbNewLine & strPHPPFAD
                        Protokoll.WriteErrorEntry(Meldung)
                        Meldung = strReturn
                    End If
                End Try
                ' A Nothing reply is logged and turned into "", which then ends red below.
                If IsNothing(strReturn) Then strReturn = "" : Protokoll.WriteErrorEntry("Fehler bei Shopcache leeren: " & strPHPPFAD)


                ' Line breaks are stripped so a reply of success followed by a newline still
                ' matches.
                strReturn = strReturn.Replace(vbLf, "")
                ' Carriage returns are removed as well, so "success" followed by CR LF still
                ' matches.
                strReturn = strReturn.Replace(vbCr, "")

                ' Only the exact, case-sensitive reply success is green. Anything else is appended
                ' to the red message.
                If strReturn = "success" Then
                    'Wenn keine Fehlermeldung zurückkommt, dann geht alles
                    Meldung = "Shopcache konnte geleert werden."
                    ' Green only for the exact reply "success".
                    BGWProgressPrecheck.Ampel = Ampel.gruen
                    BGWProgressPrecheck.Grad = 0
                    BGWProgressPrecheck.FehlerFelder = False
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: PHPSkripte: " & Meldung, 999)
                Else
                    'Die cache Datei konnte nicht geöffnet werden --> steht auf 777?
                    Meldung = "Shopcache konnte nicht geleert werden. " & strReturn
                    ' The reply is appended, so the user sees the script's own error text.
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: PHPSkripte: " & Meldung)
                End If
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "PHPSkripte"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                ' Last poll of the cache branch.
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

            End If
        End If

        '*********************************************************************************
        'Wurden alle Felder vermeintlichen Plichtfelder korrekt zugewiesen
        '*********************************************************************************
        FBConnectToDatabase(FBcsb.ToString)
        ' The mandatory field check follows. Its rows drive the counter beyond the fixed steps.
        Protokoll.WriteEntry("Prüfen, ob alle Feldzuweisungen, die bei Pflicht eine 1 haben auch eine Zuweisung haben.", 999)

        ' Mandatory is stored as text and compared with 'TRUE'. Each mandatory row raises the
        ' counter once, so a long list of mandatory rows pushes the progress value past 100.
        strSQL = "Select Feldzuweisung,Feldname,Zieltabelle,Quelltabelle,FELDNOUPDATE,inaktiv from Feldzuweisungen where UPPER(Pflicht)='TRUE';"
        ' Fills the FBDataset table Feldzuweisungen with every row marked mandatory.
        FBFillDataset("Feldzuweisungen", 120, "", strSQL, "", Nothing, Nothing)
        Try
            ' One counter step per row, whether or not the row reports anything.
            For Each rw As DataRow In FBDataset.Tables("Feldzuweisungen").Rows
                intCounter += 1
                ' Three independent tests run per row, so one row can produce up to three red
                ' lines.
                If StringNOTDBNull(rw("Feldzuweisung"), "").Trim = "" Then
                    ' E.g. field Name, target ADRESSE, source ADR gives "... beim Feld: Name aus
                    ' der Tabelle: ADRESSE(ADR)".
                    Meldung = "Keine Feldzuweisung gefunden beim Feld: " & StringNOTDBNull(rw("Feldname"), "") & " aus der Tabelle: " & StringNOTDBNull(rw("Zieltabelle"), "") & "(" & StringNOTDBNull(rw("Quelltabelle"), "") & ")"
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "Tabellenfelder"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                    Protokoll.WriteErrorEntry("Precheck: Tabellenfelder: " & Meldung)
                    If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
                End If

                ' DBNull counts as active; only a True value is red.
                If BooleanNotDBnull(rw("INAKTIV"), False) = True Then
                    Meldung = "Die Pflichtzuweisung: " & StringNOTDBNull(rw("Feldname"), "") & " aus der Tabelle: " & StringNOTDBNull(rw("Zieltabelle"), "") & "(" & StringNOTDBNull(rw("Quelltabelle"), "") & ") steht auf 'inaktiv' - das darf nicht sein!"
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "Tabellenfelder"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                    Protokoll.WriteErrorEntry("Precheck: Tabellenfelder: " & Meldung)
                    If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
                End If

                ' PASSWORD is exempt from the no-update rule; every other mandatory field must be
                ' updatable.
                If BooleanNotDBnull(rw("FELDNOUPDATE"), False) = True And StringNOTDBNull(rw("FELDNAME"), "").ToUpper <> "PASSWORD" Then
                    ' Red for a mandatory field set to "not update"; the row's field, target and
                    ' source are named.
                    Meldung = "Die Pflichtzuweisung: " & StringNOTDBNull(rw("Feldname"), "") & " aus der Tabelle: " & StringNOTDBNull(rw("Zieltabelle"), "") & "(" & StringNOTDBNull(rw("Quelltabelle"), "") & ") steht auf 'nicht aktualisieren' - das darf nicht sein!"
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                    BGWProgressPrecheck.DGVStatusmeldung = Meldung
                    BGWProgressPrecheck.Tabelle = "Tabellenfelder"
                    BGWProgressPrecheck.Counter = intCounter
                    PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                    Protokoll.WriteErrorEntry("Precheck: Tabellenfelder: " & Meldung)
                    If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
                End If


            Next

        Catch ex1 As Exception
            ' A failure while walking the rows is logged only; nothing is sent to the grid.
            Meldung = "Da stimmt was nicht beim Versuch die Pflichtfelder der Feldzuweisung auszulesen."
            ' The exception text follows on a new line.
            Meldung &= vbNewLine & ex1.Message
            BGWProgressPrecheck.Ampel = Ampel.rot
            BGWProgressPrecheck.Grad = 2
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = True
            ' The row loop stops at the failing row, but the steps after the Try still run.
            Protokoll.WriteErrorEntry("Precheck: Feldzuweisung: " & Meldung)
        End Try

        '-----------------------
        ' Bundles geprüft?
        '-----------------------
        intCounter += 1
        ' The bundle step runs in every configuration and always reports.
        Protokoll.WriteEntry("Prüfen, ob Bundles gewünscht sind.", 999)
        ' An empty bundle abbreviation is replaced by BUNDLE and saved, so running the check
        ' changes this setting.
        If strArtikBundleKuerzel.Length = 0 Then
            ' Saved before the sync flag is looked at, so even a setup that does not sync bundles
            ' gets BUNDLE stored.
            FBSetProgrammParameter("ArtikBundleKuerzel", FBProgramParameterType.STRING, "BUNDLE", "APPPARAMETER", Nothing)
            strArtikBundleKuerzel = "BUNDLE"
        End If

        ' With bundles synced, the shop table decides the colour.
        If BoolNoSyncBundle = False Then
            ' The bundle table is only required when bundles are synced. Its absence is red.
            If MySQLExistsTable("s_articles_bundles") = False Then
                Meldung = "Bundles sollen in den Shop übertragen werden - die notwendigen Bundle Tabellen sind im Shop aber nicht vorhanden."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                ' Not reported here; the report after End If covers all three cases.
                Protokoll.WriteErrorEntry("Precheck: Bundles: " & Meldung)
                ' A cancel poll only in this branch, before the shared report.
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
            Else
                Meldung = "Bundles sollen in den Shop - die Bundle-Tabellen im Shop sind vorhanden --> passt."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Bundles: " & Meldung, 999)
            End If
        Else
            ' Green: bundles are not synced.
            Meldung = "Bundles sollen nicht in den Shop übertragen werden - ein Bundle-Kürzel ist dennoch vorhanden --> passt."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Bundles: " & Meldung, 999)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Bundles"
        BGWProgressPrecheck.Counter = intCounter
        ' No cancel poll follows before the payment step.
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)


        '-----------------------
        ' Bezahlstatus geprüft?
        '-----------------------
        intCounter += 1
        ' The payment-status step always reports.
        Protokoll.WriteEntry("Prüfen, ob Bezahlstatus gewünscht ist.", 999)
        If BoolNoSyncBezahlstatus = False Then

            ' An unset archive type is replaced by 70 and saved before the lookup.
            If intBezahlstatusVorgangartArchiv = 0 Then
                ' Saved as the text "70", matching how the parameter is read at the top of the
                ' sub.
                FBSetProgrammParameter("BezahlstatusVorgangartArchiv", FBProgramParameterType.STRING, "70", "APPPARAMETER", Nothing)
                intBezahlstatusVorgangartArchiv = 70
            End If
            ' Red when the type, possibly the 70 just stored, is not among the document types.
            If BPVorgangarten_Hash.ContainsKey(intBezahlstatusVorgangartArchiv) = False Then
                Meldung = "Die Vorgangart, nach der der Bezahlstatus geprüft werden soll existiert nicht (Einstellungen -> Vorgang -> Allgemein)"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Bezahlstatus: " & Meldung)
            Else
                Meldung = "Die Vorgangart zur Prüfung des Bezahlstatus wurde gefunden."
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
                Protokoll.WriteEntry("Precheck: Bezahlstatus: " & Meldung, 999)
            End If
        Else
            ' Green, because nothing is sent to the shop.
            Meldung = "Der Bezahlstatus soll nicht in den Shop übertragen werden"
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Bezahlstatus: " & Meldung, 999)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Vorgang"
        BGWProgressPrecheck.Counter = intCounter
        ' Reported without a cancel poll after it.
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)

        '-----------------------
        ' 28.08.2018 Prüfungen bei Anschrift ReST API Selektionsfeld
        '-----------------------

        If SWVersionInteger >= 5200 Then
            ' The counter moves only for versions from 5200 on.
            intCounter += 1
            Protokoll.WriteEntry("Prüfen, ob es ein Selektionsfeld bei Anschriften gibt.", 999)

            Protokoll.WriteEntry("Selektionsfeld für Anschriften wird als nächstes geprüft.", 999)
            ' The same SEL rule as the other selection fields.
            If strSelFeldAD.ToUpper.StartsWith("SEL") = False Then
                Meldung = "Das Selektionsfeld für Anschriften SCSWADRID wurde nicht zugewiesen. --> Adressen --> Allgemein"
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
                Protokoll.WriteErrorEntry("Precheck: Anschriften: " & Meldung)
            Else
                ' The digits after the first three characters index BPSelFeldAnschriften; e.g.
                ' "SEL5" gives 5.
                Dim intTemp As Integer = CInt(Mid(strSelFeldAD, 4))

                ' Gets the stored field description for that number; its Fieldtype decides the
                ' next test.
                BPSelFeld = CType(BPSelFeldAnschriften.Item(intTemp), BPSelFeldStruct)

                ' Unlike the Double tests above, the address field must have a type name
                ' containing BLOB.
                If BPSelFeld.Fieldtype.ToUpper.Contains("BLOB") = False Then
                    Meldung = strSelFeldAD & " wurde als Zuweisung für Anschriften gefunden (Adressen --> Allgemein) - das Selektionsfeld scheint aber kein Info / Blob Feld zu sein, ist: " & BPSelFeld.Fieldtype.ToString
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: Anschriften: " & Meldung)
                Else
                    ' Read through the id index on the first address record; only an exception
                    ' counts as failure.
                    BPAnschriften.Indices("id").Select()
                    ' First, after the id index is selected, goes to the address with the lowest
                    ' id.
                    BPAnschriften.First
                    Try
                        ' Reads Value. Only an exception marks this step red.
                        strTemp = StringNOTDBNull(BPAnschriften.Fields(strSelFeldAD).Value, "")
                        Meldung = strSelFeldAD & " (SCSWADRID) als Selektionsfeld für Anschriften gefunden."
                        BGWProgressPrecheck.Ampel = Ampel.gruen
                        BGWProgressPrecheck.Grad = 0
                        BGWProgressPrecheck.FehlerFelder = False
                        BGWProgressPrecheck.KeineFreischaltung = False
                        Protokoll.WriteEntry("Precheck: Anschriften: " & Meldung, 999)
                    Catch ex As Exception
                        ' The message names the settings page where the field is assigned.
                        Meldung = strSelFeldAD & " wurde als Zuweisung für Anschriften gefunden (Adressen --> Allgemein) - Fehler beim Zugriff auf das Feld:" & ex.Message
                        BGWProgressPrecheck.Ampel = Ampel.rot
                        BGWProgressPrecheck.Grad = 2
                        BGWProgressPrecheck.FehlerFelder = True
                        BGWProgressPrecheck.KeineFreischaltung = True
                        Protokoll.WriteErrorEntry("Precheck: Anschriften: " & Meldung)
                    End Try
                End If
            End If

            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "Adressen"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            ' Cancel poll inside the version branch.
            If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub


        End If

        ' The values 0, 100 and 400 that the version test treats as unrecognised never reach these
        ' two list checks.
        If SWVersionInteger > 400 Then
            '-----------------------
            ' Versionsnummern auslesen und vergleichen - sind alle neuen Feldlisten aktualisiert worden?
            '-----------------------
            Protokoll.WriteEntry("Als nächste wird geprüft, ob alle Feldlisten eingelesen wurden, wenn eine neue Version eingespielt wurde.", 999)
            ' A Hashtable does not keep insertion order, so these lists are checked and reported
            ' in hash order, not in the order they are added.
            Dim hshFeldlisteversion As New Hashtable
            ' The key is the program parameter that holds the shop version the list was read for;
            ' the value is the label in messages.
            hshFeldlisteversion.Add("FELDLISTEVERSION_ADR_UP", "Adresse --> büro+ 2 Shopware")
            hshFeldlisteversion.Add("FELDLISTEVERSION_ADR_DOWN", "Adresse --> Shopware 2 büro+")
            hshFeldlisteversion.Add("FELDLISTEVERSION_ART_UP", "Artikel --> Upload")
            hshFeldlisteversion.Add("FELDLISTEVERSION_ART_UPTRANS", "Artikel --> Upload Übersetzung")
            hshFeldlisteversion.Add("FELDLISTEVERSION_HST_UP", "Hersteller --> Upload")
            hshFeldlisteversion.Add("FELDLISTEVERSION_HST_UPTRANS", "Hersteller --> Upload Übersetzung")
            hshFeldlisteversion.Add("FELDLISTEVERSION_KAT_UP", "Kategorie --> Upload")
            Try
                ' The category translation list is only expected from version 5500 on.
                If SWVersionInteger >= 5500 Then
                    ' The one version-dependent entry: a version below 5500 checks nine lists,
                    ' 5500 or later checks ten.
                    hshFeldlisteversion.Add("FELDLISTEVERSION_KAT_UPTRANS", "Kategorie --> Upload Übersetzung")
                End If
            Catch ex As Exception

            End Try
            hshFeldlisteversion.Add("FELDLISTEVERSION_VORG", "Vorgang")
            hshFeldlisteversion.Add("FELDLISTEVERSION_VORGPOS", "Vorgangposition")

            ' Walks the table in its own order, one step per list.
            Dim myEnumerator4 As IDictionaryEnumerator = hshFeldlisteversion.GetEnumerator()
            While myEnumerator4.MoveNext()
                Dim de As DictionaryEntry = myEnumerator4.Current
                Protokoll.WriteEntry("Feldlistenprüfung: " & de.Value.ToString, 999)
                ' One counter step per list.
                intCounter += 1
                ' Each stored list version must equal the shop version exactly. An older or newer
                ' number is red.
                If CInt(FBGetProgrammParameter(de.Key.ToString, FBProgramParameterType.INTEGER, "APPPARAMETER", Nothing)) = SWVersionInteger Then
                    ' E.g. FELDLISTEVERSION_VORG holding 5400 with shop version 5400 is green;
                    ' 5300 is red.
                    Meldung = de.Value.ToString & ": Feldliste entspricht dem Stand der Shopware Version."
                    BGWProgressPrecheck.Ampel = Ampel.gruen
                    BGWProgressPrecheck.Grad = 0
                    BGWProgressPrecheck.FehlerFelder = False
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: Feldliste: " & Meldung, 999)
                Else
                    ' The message tells the user to read the list again in the field assignment.
                    Meldung = "Feldliste bei '" & de.Value.ToString & "' wurde noch nicht für diese Shopware Version eingelesen. In die Feldzuweisung gehen und links oben die Pfeile klicken!"
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: Feldliste: " & Meldung)
                End If
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Feldlisten"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                ' Polled after each list.
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
            End While
        End If

        ' The magnifier lists use the same version condition as the field lists.
        If SWVersionInteger > 400 Then
            '-----------------------
            ' Versionsnummern auslesen und vergleichen - sind die neuen Lupenfelder alle gesetzt worden?
            '-----------------------
            Protokoll.WriteEntry("Als nächste wird geprüft, ob alle Feldlisten mit der Lupe geprüft wurden, wenn eine neue Version eingespielt wurde.", 999)
            ' Same keys as above with the LUPENCHECK prefix; the value is the label.
            Dim hshLupenfelderversion As New Hashtable
            hshLupenfelderversion.Add("LUPENCHECK_ADR_UP", "Adresse --> büro+ 2 Shopware")
            hshLupenfelderversion.Add("LUPENCHECK_ADR_DOWN", "Adresse --> Shopware 2 büro+")
            hshLupenfelderversion.Add("LUPENCHECK_ART_UP", "Artikel --> Upload")
            hshLupenfelderversion.Add("LUPENCHECK_ART_UPTRANS", "Artikel --> Upload Übersetzung")
            hshLupenfelderversion.Add("LUPENCHECK_HST_UP", "Hersteller --> Upload")
            hshLupenfelderversion.Add("LUPENCHECK_HST_UPTRANS", "Hersteller --> Upload Übersetzung")
            hshLupenfelderversion.Add("LUPENCHECK_KAT_UP", "Kategorie --> Upload")
            Try
                If SWVersionInteger >= 5500 Then
                    ' The category translation entry again depends on version 5500.
                    hshLupenfelderversion.Add("LUPENCHECK_KAT_UPTRANS", "Kategorie --> Upload Übersetzung")
                End If
            Catch ex As Exception

            End Try
            hshLupenfelderversion.Add("LUPENCHECK_VORG", "Vorgang")
            hshLupenfelderversion.Add("LUPENCHECK_VORGPOS", "Vorgangposition")


            ' Walks this table in its own order, one step per entry.
            Dim myEnumerator5 As IDictionaryEnumerator = hshLupenfelderversion.GetEnumerator()
            While myEnumerator5.MoveNext()
                Dim de As DictionaryEntry = myEnumerator5.Current
                Protokoll.WriteEntry("Lupenfelderprüfung: " & de.Value.ToString, 999)
                intCounter += 1
                ' Compared with the fixed value 5027, not with the shop version, so a parameter
                ' holding any other number stays red.
                If CInt(FBGetProgrammParameter(de.Key.ToString, FBProgramParameterType.INTEGER, "APPPARAMETER", Nothing)) = 5027 Then
                    ' Green when the stored value is 5027; the message calls the fields checked.
                    Meldung = de.Value.ToString & ": Felder wurden geprüft und sind OK."
                    BGWProgressPrecheck.Ampel = Ampel.gruen
                    BGWProgressPrecheck.Grad = 0
                    BGWProgressPrecheck.FehlerFelder = False
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: Lupenprüfung: " & Meldung, 999)
                Else
                    ' The message tells the user to check the fields with the magnifier on a
                    ' sample record.
                    Meldung = "Lupencheck: bei '" & de.Value.ToString & "' wurde noch nicht mit der Lupe für diese Programmversion geprüft. In die jeweilige Feldzuweisung gehen, einen gültigen Musterdatensatz auswählen und links oben die Lupe klicken!"
                    BGWProgressPrecheck.Ampel = Ampel.rot
                    BGWProgressPrecheck.Grad = 2
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = True
                    Protokoll.WriteErrorEntry("Precheck: Lupenprüfung: " & Meldung)
                End If
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Lupenfeldercheck"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                ' Polled after each entry.
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
            End While
        End If


        '-----------------------
        'Prüfungen in die Tabelle s_payment_paypal_plus_payment_instruction --> falsch gesetzter Standard
        '-----------------------
        intCounter += 1
        ' The collation checks of two plugin tables follow.
        Protokoll.WriteEntry("Prüfen, ob die Collation bei den PaypalPlus Tabellen passt.", 999)
        ' Only checked with an open shop connection and when the plugin table exists. Otherwise
        ' nothing is shown, though the counter has moved.
        If MySQLVerbindung.State = ConnectionState.Open Then
            ' Runs only when the first plugin table exists in the shop.
            If MySQLExistsTable("s_payment_paypal_plus_payment_instruction") = True Then
                ' The reference collation is taken from s_order. Any difference is yellow, not
                ' red.
                Dim strTabelleCollation As String = MySQLGetCollationTable("s_order")

                ' Collation of the plugin table, compared as a plain string.
                strMysqlSQL = MySQLGetCollationTable("s_payment_paypal_plus_payment_instruction")
                If strTabelleCollation = strMysqlSQL Then
                    Meldung = "PaypalPlugin scheint in Ordnung zu sein."
                    BGWProgressPrecheck.Ampel = Ampel.gruen
                    BGWProgressPrecheck.Grad = 0
                    BGWProgressPrecheck.FehlerFelder = False
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: Paypal: " & Meldung, 999)
                Else
                    ' Yellow; the message points to Einstellungen --> Prüfungen.
                    Meldung = "Tabelle 's_payment_paypal_plus_payment_instruction' hat falsche Collation --> Einstellungen --> Prüfungen"
                    BGWProgressPrecheck.Ampel = Ampel.gelb
                    BGWProgressPrecheck.Grad = 1
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: Paypal: " & Meldung, 999)
                End If
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Paypal"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                ' The message is logged a second time after the report.
                Protokoll.WriteEntry("Precheck: Paypal: " & Meldung, 999)
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
            End If
        End If

        '-----------------------
        'Prüfungen in die Tabelle s_plugin_paypal_installments_financing --> falsch gesetzter Standard
        '-----------------------
        intCounter += 1
        ' Same check for the second plugin table.
        Protokoll.WriteEntry("Prüfen, ob die Collation bei den s_plugin_paypal_installments_financing Tabellen passt.", 999)
        If MySQLVerbindung.State = ConnectionState.Open Then
            ' Same collation test for the financing plugin table, again against s_order.
            If MySQLExistsTable("s_plugin_paypal_installments_financing") = True Then
                ' s_order again serves as the reference.
                Dim strTabelleCollation As String = MySQLGetCollationTable("s_order")
                strMysqlSQL = MySQLGetCollationTable("s_plugin_paypal_installments_financing")
                If strTabelleCollation = strMysqlSQL Then
                    Meldung = "PaypalPlugin scheint in Ordnung zu sein."
                    BGWProgressPrecheck.Ampel = Ampel.gruen
                    BGWProgressPrecheck.Grad = 0
                    BGWProgressPrecheck.FehlerFelder = False
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: PaypalFinancing: " & Meldung, 999)
                Else
                    Meldung = "Tabelle 's_plugin_paypal_installments_financing' hat falsche Collation --> Einstellungen --> Prüfungen"
                    ' Yellow, as for the first plugin table.
                    BGWProgressPrecheck.Ampel = Ampel.gelb
                    BGWProgressPrecheck.Grad = 1
                    BGWProgressPrecheck.FehlerFelder = True
                    BGWProgressPrecheck.KeineFreischaltung = False
                    Protokoll.WriteEntry("Precheck: PaypalFinancing: " & Meldung, 999)
                End If
                BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
                BGWProgressPrecheck.DGVStatusmeldung = Meldung
                BGWProgressPrecheck.Tabelle = "Paypal"
                BGWProgressPrecheck.Counter = intCounter
                PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
                Protokoll.WriteEntry("Precheck: PaypalFinancing: " & Meldung, 999)
                If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
            End If
        End If


        '-----------------------
        ' Ist die Lizenz für 'Geschwindigkeit' freigeschaltet? Dann muss auch die Tabelle zur Beschleunigung eingelesen sein
        '-----------------------
        intCounter += 1
        ' Without the speed licence, nothing reaches the grid, though the counter has moved.
        If SCSWFlexLizenz.ModulGeschwindigkeit = True Then
            Protokoll.WriteEntry("Lizenz für 'Speed' ist freigeschaltet - prüfen, ob die BPFelder eingelesen sind.", 999)
            ' An empty return means the field table is fine. A non-empty return is replaced by a
            ' generic message, so its own text is not shown.
            Meldung = BPFelder_Plausibelprüfung()
            If Meldung = "" Then
                ' Green when BPFelder_Plausibelprüfung returns an empty text.
                Meldung = "Datenbanktabelle mit den büro+ Feldern ist in Ordnung"
                BGWProgressPrecheck.Ampel = Ampel.gruen
                BGWProgressPrecheck.Grad = 0
                BGWProgressPrecheck.FehlerFelder = False
                BGWProgressPrecheck.KeineFreischaltung = False
            Else
                ' The red message asks for the büro+ fields to be read in again.
                Meldung = "Die Zwischentabelle mit den büro+ Feldern ist nicht korrekt - Felder müssen neu eingelesen werden."
                BGWProgressPrecheck.Ampel = Ampel.rot
                BGWProgressPrecheck.Grad = 2
                BGWProgressPrecheck.FehlerFelder = True
                BGWProgressPrecheck.KeineFreischaltung = True
            End If
            BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgressPrecheck.DGVStatusmeldung = Meldung
            BGWProgressPrecheck.Tabelle = "BPFelder"
            BGWProgressPrecheck.Counter = intCounter
            PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
            ' Logged with WriteEntry, even when red.
            Protokoll.WriteEntry("Precheck: BPFelder: " & Meldung, 999)
            If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub
        Else
            Protokoll.WriteEntry("Die Lizenz für 'erweiterte Geschwindigkeit' ist nicht aktiv.", 999)
        End If

        ' These updates run before the identifier check, so rows without an assignment, and rows
        ' whose identifiers start with oxuser or oxorder, bring no identifiers into it. They write
        ' to the settings database on every precheck run.
        strSQL = "update Feldzuweisungen set usedidentifiers='' where Feldzuweisungen.Feldzuweisung='' or feldzuweisungen.feldzuweisung is null;"
        ' Clears the identifiers of rows that have no assignment.
        FBExecuteSQLNonQuery(strSQL, Nothing, "")
        strSQL = "update Feldzuweisungen set usedidentifiers='' where Feldzuweisungen.usedidentifiers starting 'oxuser' or Feldzuweisungen.usedidentifiers starting 'oxorder';"
        ' Firebird's STARTING matches from the first character and is case-sensitive, so a value
        ' starting "OXUSER" is not cleared.
        FBExecuteSQLNonQuery(strSQL, Nothing, "")

        ' Step for the identifier check, the last one.
        intCounter += 1
        ' True means problems were found; False is the good case.
        boolTemp = UsedIdentifiersSpalte_Prüfen()
        If boolTemp = False Then
            Meldung = "Alle Feldzuweisungen sind wohl in Ordnung."
            BGWProgressPrecheck.Ampel = Ampel.gruen
            BGWProgressPrecheck.Grad = 0
            BGWProgressPrecheck.FehlerFelder = False
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Feldzuweisungen: " & Meldung, 999)
        Else
            ' Yellow; the details are left to the log.
            Meldung = "Es gibt Probleme bei den Feldzuweisungen - bitte Protokoll prüfen."
            BGWProgressPrecheck.Ampel = Ampel.gelb
            BGWProgressPrecheck.Grad = 1
            BGWProgressPrecheck.FehlerFelder = True
            BGWProgressPrecheck.KeineFreischaltung = False
            Protokoll.WriteEntry("Precheck: Feldzuweisungen: " & Meldung, 999)
        End If
        BGWProgressPrecheck.Art = BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgressPrecheck.DGVStatusmeldung = Meldung
        BGWProgressPrecheck.Tabelle = "Feldzuweisungen"
        BGWProgressPrecheck.Counter = intCounter
        PrecheckWorker.ReportProgress((BGWProgressPrecheck.Counter * 100 / intTempZähler), BGWProgressPrecheck)
        ' The message is logged again after the report.
        Protokoll.WriteEntry("Precheck: Feldzuweisungen: " & Meldung, 999)
        ' Last poll; after it the run counts as complete.
        If PrecheckWorker.CancellationPending = True Then e.Cancel = True : Exit Sub

        ' Set only when every step has run. After a cancel, e.Result is not set, and
        ' BackgroundWorker throws if Result is read in the completed handler while Cancelled is
        ' true.
        e.Result = 100

    End Sub

    ''' <summary>
    ''' Used on the cancel paths inside the FTP block, so a cancel closes the open FTP session
    ''' before leaving.
    ''' </summary>
    Private Sub PrecheckFtpTrennen()
        Try
            ' An error while disconnecting is swallowed, so the cancel exit still happens.
            ChilkatFTP.Disconnect()
        Catch ex As Exception
        End Try
    End Sub


End Class
