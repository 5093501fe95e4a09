' Fills the Firebird staging tables SYNC_N_* (from the BP record sets) and SYNC_S_* (from the
' shop's MySQL database) on two background workers. It then compares each pair to mark rows as
' new, changed or to be deleted, and writes prices, accessories, similar articles, live-shopping
' entries, filter values and translations back to MySQL. Sync_Tabelle_N_einlesen and
' Sync_Tabelle_S_einlesen start a worker with a table key and pump the message loop until it ends;
' they return False when the worker cancelled. Both workers report through the shared
' BGWrueckmeldung and Startzeit_Aktueller_Vorgang, which the ProgressChanged handlers read to
' update FrmDBSync. The shop-side ARTIKEL and ARTIKELKATEGORIEN runs read SYNC_N_ARTIKEL and
' SYNC_N_ARTIKELKATEGORIEN, and BP_SW_DBCompare reads both tables of a pair, so their results
' depend on the staging tables being filled first.
Imports System.ComponentModel
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports ObveZo.Conversive.PHPSerializationLibrary
''' <summary>
''' Module members are shared by definition. Both sync workers write the same BGWrueckmeldung,
''' AbbruchSync and Startzeit_Aktueller_Vorgang, and each public starter blocks until its worker has
''' finished, so in practice only one fill runs at a time.
''' </summary>
Module mdlSync


#Region "Public Deklarationen"

	''' <summary>
	''' Declared WithEvents so the Handles clauses below attach to whatever instance is assigned.
	''' Sync_Tabelle_N_einlesen assigns a fresh worker on every call, and VB rewires the DoWork,
	''' ProgressChanged and RunWorkerCompleted handlers to that new object.
	''' </summary>
	Public WithEvents BGWBPSynceinlesen As New BackgroundWorker 'Dieser Background-Worker handelt die Synchronisation der büro+ Daten ab
	Public WithEvents BGWSWSynceinlesen As New BackgroundWorker 'Dieser Background-Worker handelt die Synchronisation der Shop-Daten ab
	Public WithEvents BGWFTPFileListEinlesen As New BackgroundWorker 'Dieser Background-Worker handelt das Einlesen der Dateiliste auf dem FTP Server ab
#End Region
#Region "Private Deklarationen"

    ''' <summary>
    ''' Shared progress record. The DoWork code fills Art, Counter, Rekordanzahl, Labeltext and
    ''' Meldung and passes it as UserState to ReportProgress. The ProgressChanged handlers cast it
    ''' back and branch on Art: FEHLER shows Meldung, FORTSCHRITTSANZEIGE updates the bar and
    ''' labels.
    ''' </summary>
    Dim BGWrueckmeldung As BGWProgress 'Rückmeldereferenz
    ''' <summary>
    ''' Reset to False at the start of each Sync_Tabelle_*_einlesen call and set to True only by the
    ''' RunWorkerCompleted handlers when e.Cancelled is set. The waiting caller returns its
    ''' negation.
    ''' </summary>
    Dim AbbruchSync As Boolean = False 'Soll im Fehlerfall gesetzt werden, falls DB verändert ggf. nicht eingelesen wurde.
    ''' <summary>
    ''' Written by both DoWork handlers just before the copy loop starts. It is read on the UI
    ''' thread by the progress handlers, which pass it with Rekordanzahl and Counter to
    ''' Restzeitberechnung.
    ''' </summary>
    Dim Startzeit_Aktueller_Vorgang As DateTime 'Diese Variante ist wichtig, damit das Restzeitberechnungs-UP verwendet werden kann.

#End Region
#Region "public Proceduren"

    ''' <summary>
	''' Die Funktion füllt die Zwischentabelle der büro+ Daten
	''' </summary>
	''' <param name="Tabellenname">Übergabeparameter, welche Tabelle aktualisiert werden soll</param>
	''' <returns>True - Vorgang wurde erfolgreich durchgeführt / False Fehler beim Durchführen, Vorgang wurde abgebrochen</returns>
	Function Sync_Tabelle_N_einlesen(ByVal Tabellenname As String) As Boolean

		' Starts the BP-side fill on a background worker and waits for it. The flag is cleared
		' first so that a cancellation from an earlier run cannot leak into this run's result.
		AbbruchSync = False 'Das Abbrechen der Zwischenspeicherung der Artikel war erfolgreich. 
		' Both flags must be set before RunWorkerAsync. DoWork calls ReportProgress and reads
		' CancellationPending, and ReportProgress throws InvalidOperationException when
		' WorkerReportsProgress is False.
		BGWBPSynceinlesen = New BackgroundWorker
		BGWBPSynceinlesen.WorkerReportsProgress = True
		BGWBPSynceinlesen.WorkerSupportsCancellation = True

		' The key reaches BGWBPSynceinlesenDoWork as e.Argument. Only ARTIKEL, ARTIKELKATEGORIEN
		' and INDIVPREISE are handled there; any other key skips both Select blocks and the worker
		' completes normally.
		BGWBPSynceinlesen.RunWorkerAsync(Tabellenname)

		' Blocks the caller but keeps pumping Windows messages. When this runs on the UI thread,
		' that pumping lets the worker's ProgressChanged and RunWorkerCompleted events, posted
		' back to the UI thread, execute during the wait, including the handler that sets
		' AbbruchSync.
		While BGWBPSynceinlesen.IsBusy
			System.Windows.Forms.Application.DoEvents()
		End While

		' True here only when DoWork set e.Cancel. That happens for an XML read error, a count
		' mismatch in ARTIKEL or ARTIKELKATEGORIEN, a failing last INDIVPREISE batch, or a
		' cancellation request.
		If AbbruchSync Then
			Return False
		Else
			Return True
		End If
	End Function


	''' <summary>
	'''  Die Funktion füllt die Zwischentabelle der Shopwaredaten
	''' </summary>
	''' <param name="Tabellenname">Übergabeparameter, welche Tabelle aktualisiert werden soll</param>
	Function Sync_Tabelle_S_einlesen(ByVal Tabellenname As String) As Boolean

		' Same start-and-wait pattern for the shop-side fill. The worker handles ARTIKEL,
		' ARTIKELKATEGORIEN and INDIVPREISE; HERSTELLER only clears its staging table, because the
		' loading Select has no HERSTELLER case.
		AbbruchSync = False 'Das Abbrechen der Zwischenspeicherung der Artikel war erfolgreich. 
		BGWSWSynceinlesen = New BackgroundWorker
		BGWSWSynceinlesen.WorkerReportsProgress = True
		BGWSWSynceinlesen.WorkerSupportsCancellation = True


		BGWSWSynceinlesen.RunWorkerAsync(Tabellenname)

		While BGWSWSynceinlesen.IsBusy
			Application.DoEvents()
		End While

		If AbbruchSync Then
			Return False
		Else
			Return True
		End If
	End Function
    ''' <summary>
    ''' Clears the N staging table for the requested key, then reads the BP records in one of two
    ''' ways. Without the speed module it requests XML into BPXMLDataset; with
    ''' SCSWFlexLizenz.ModulGeschwindigkeit set it reads chunks of readstep rows via
    ''' AcquireFieldList and ReadFieldListValuesChunk. Rows go to Firebird as INSERT ... SELECT ...
    ''' FROM RDB$DATABASE UNION ALL batches. Afterwards the staging row count is compared with the
    ''' source count.
    ''' </summary>
    Private Sub BGWBPSynceinlesenDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWBPSynceinlesen.DoWork

        Dim SQLStatement As String = ""
        Dim Statement As String = ""
        Dim Abgleichparameter As String = ""
        Dim DRN As DataRow
        Dim Tabellenname As String = e.Argument '(Artikel, Artikelkategorien usw.
        Dim Zähler As Integer = 0
        Dim ZählerN As Integer = 0
        Dim XMLRekordanzahl As Integer = 0 'Anzahl der per XML ausgelesenen Datensätze
        Dim EndRekord As Integer = 0
        Dim ZählerFB As Integer = 0 'Anzahl der Datensätze in der Zwischentabelle

        ' Name of the BP article index on WShopkz. It selects the index for the range below and
        ' also becomes the second part of the XML request string, so both read paths use the same
        ' selection.
        Dim SQLZusatz As String = BPGetIndexSelName(BPTabellenname_Auswahl.ARTIKEL, "WShopkz")
        ' Name of the BP article field that holds the shop ID, taken from the program parameters.
        ' It is inserted verbatim into the XML field list, the chunk field list and the DataRow
        ' lookup, so those three must agree.
        Dim BPIDFeldname As String = FBGetProgrammParameter("BPARTSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString

        Dim BPKategorieIDFeldname As String = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString

        'Parameter zur Verhinderung vom Zuordnen/Updaten kundenspezifischer Preise
        Dim NoKundenspezifischeZeroPreise As Boolean = CType(FBGetProgrammParameter("NoKundenspezifische0EuroPreise", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing), Boolean)

        ' Both skip counters are used only by INDIVPREISE. They are added back to the Firebird row
        ' count before the comparison, so rows left out on purpose do not count as missing.
        Dim ungültig_Zähler As Integer = 0 'Ausgeschlossene Preise mit 0,- Euro
        Dim ohneAdresse_Zähler As Integer = 0 'Ausgeschlossene Preise ohne Adressnummer
        Dim ArtikelnummerX As String = ""
        Dim AdressnummerX As String = ""
        Dim BPIDX As Long = 0
        Dim FBanzahlzeile As Integer = 0

        Dim Dauer As New Stopwatch
        Dim TempInteger As Integer
        Dim TempLong As Long
        Dim TempString As String

        ' Chunk size for ReadFieldListValuesChunk. It is a Short, so values above 32767 do not
        ' fit; it also scales the overall progress position as chunkzähler * readstep.
        Dim readstep As Short = 10000 'Größe vom Datenabladeblock pro Aufruf
        ' Counts the chunks already processed. It turns the index inside the current chunk into an
        ' overall position for progress and for the final total.
        Dim chunkzähler As Integer = 0 'Zählt jede komplett eingelesene Menge von readstep röm(1,2,3, usw)
        ' Receives from ReadFieldListValuesChunk the number of rows in the chunk just read. The
        ' chunk loop ends when it comes back as 0.
        Dim restzahl As Integer = 0 'Gibt an, wieviele Datensätze abgeladen wurden
        Dim spaltenliste As Integer
        Dim spaltenindex As Object
        Dim arrArtikel As System.Array
        Dim itemarray() As Object
        ' Empties the staging table and restarts its ID sequence at 1, so each run starts with
        ' fresh generated IDs. An unknown key leaves every table untouched. Neither call's result
        ' is checked.
        Select Case Tabellenname
            Case "ARTIKEL"
                FBDeleteTableContent("SYNC_N_ARTIKEL", Nothing)
                SQLStatement = "ALTER SEQUENCE GSNA_ID RESTART WITH 1;"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
            Case "ARTIKELKATEGORIEN"
                FBDeleteTableContent("SYNC_N_ARTIKELKATEGORIEN", Nothing)
                SQLStatement = "ALTER SEQUENCE GSNAK_ID RESTART WITH 1;"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
            Case "INDIVPREISE"
                FBDeleteTableContent("SYNC_N_INDIVPREISE", Nothing)
                SQLStatement = "ALTER SEQUENCE GSNIP_ID RESTART WITH 1;"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
        End Select

        Startzeit_Aktueller_Vorgang = Now 'Hier setzen wir die Anfangszeit beim Befüllen der Zwischentabelle

        Select Case Tabellenname

            Case "ARTIKEL"

                BPArtikel.First()

                BPArtikel.Indices(SQLZusatz).Select()
                ' Restricts BPArtikel to records with WShopKZ = True. SetRangeStart and
                ' SetRangeEnd each take the key value assigned right after them, and ApplyRange
                ' activates the range. RecordCount below therefore counts only web-shop articles,
                ' and EndRekord becomes the reference for the count check at the end of this case.
                BPArtikel.SetRangeStart()
                BPArtikel.Fields("WShopKZ").AsVariant = True
                BPArtikel.SetRangeEnd()
                BPArtikel.Fields("WShopKZ").AsVariant = True
                BPArtikel.ApplyRange()

                EndRekord = BPArtikel.RecordCount
                Zähler = 0
                Dauer.Reset()
                Dauer.Start()

                ' XML path: the range is cancelled and the same WShopKZ selection is passed in the
                ' request string. The first call uses [First], and the following calls use [Next].
                If SCSWFlexLizenz.ModulGeschwindigkeit = False Then
                    BPArtikel.CancelRange()
                    BPArtikel.Indices("Nr").Select()

                    Abgleichparameter = "Artikel|" & SQLZusatz & "|[TRUE]|[First]|[Artnr,LtzAend,LtzUmsDat," & BPIDFeldname & "]"

                    MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")

                    Abgleichparameter = "Artikel|" & SQLZusatz & "|[TRUE]|[Next]|[Artnr,LtzAend,LtzUmsDat," & BPIDFeldname & "]"

                    MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")
                    ' BPXML2Dataset is called again for as long as it returns an empty string.
                    ' ENDE marks a normal end of the read; there is no retry count.
                    Do While MDLErgebnis = ""
                        MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")
                    Loop
                    ' Any other text is an error. A FEHLER report with 0 percent goes to the UI,
                    ' the error is logged, and e.Cancel is set so that RunWorkerCompleted sets
                    ' AbbruchSync. The Exit Sub leaves before anything is written to the staging
                    ' table.
                    If Not MDLErgebnis = "ENDE" Then
                        Meldung = "Es ist ein Fehler beim Einlesen der Artikel aufgetreten. (Protokoll ansehen!)"
                        BGWrueckmeldung.Art = BGWProgressArt.FEHLER
                        BGWrueckmeldung.Meldung = Meldung
                        BGWBPSynceinlesen.ReportProgress(0, BGWrueckmeldung)
                        Protokoll.WriteErrorEntry("BGWBPSynceinlesenDoWork: " & Meldung)
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' XMLRekordanzahl drives the progress percentage of this path. EndRekord,
                    ' taken from the range, stays the reference for the final count check.
                    XMLRekordanzahl = BPXMLDataset.Tables("Artikel").Rows.Count
                    Protokoll.WriteEntry("XML Auslesen von " & XMLRekordanzahl.ToString & " Artikel: " & Dauer.ElapsedMilliseconds.ToString & " ms", 999)
                    BGWrueckmeldung.Rekordanzahl = XMLRekordanzahl
                    BGWrueckmeldung.Counter = 0
                    BGWrueckmeldung.Labeltext = "ARTIKEL"
                    Protokoll.WriteEntryProcedure(XMLRekordanzahl.ToString & " " & BGWrueckmeldung.Labeltext & " werden eingelesen.", 999)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE

                    ' Statement keeps the bare INSERT header. SQLStatement grows by one SELECT per
                    ' row, so comparing the two later tells whether an unsent batch is still
                    ' pending.
                    SQLStatement = "INSERT into SYNC_N_ARTIKEL (ARTNR,LTZAEND,LTZUMSDAT,WSHOPID)  "
                    Statement = SQLStatement
                    For Each DRN In BPXMLDataset.Tables("Artikel").Rows

                        ArtikelnummerX = DRN("ArtNr").ToString.Trim

                        BPIDX = LongNotDBNull(DRN(BPIDFeldname), 0)

                        ' A missing or zero shop ID is stored as -1, so unlinked articles carry -1
                        ' rather than 0 in WSHOPID when BP_SW_DBCompare and the shop-side
                        ' reconcile loop compare IDs.
                        If BPIDX = 0 Then BPIDX = -1
                        Zähler += 1

                        ' Each row becomes one SELECT of constants from RDB$DATABASE, Firebird's
                        ' one-row system table. Text values have single quotes doubled, e.g. AB'12
                        ' is written as 'AB''12'.
                        SQLStatement &= " SELECT "

                        'Artikelnummer
                        SQLStatement &= "'" & Replace(ArtikelnummerX, "'", "''") & "',"

                        'LetzteÄnderung BP
                        SQLStatement &= "'" & DRN("LTZAEND").ToString & "',"

                        'LetzterUmsatz in BP
                        If DateTime.Compare(DateNOTDBNull(DRN("LtzUmsDat"), #1/1/1900#), CDate("01.01.1900")) = 0 Then
                            ' DateNOTDBNull maps DBNull to the same fallback date used in the
                            ' comparison. So both a missing last-sale date and one equal to that
                            ' fallback are written as SQL NULL.
                            SQLStatement &= "NULL,"
                        Else
                            ' The date text comes from the DataRow value's ToString, i.e. the
                            ' current culture's date format.
                            SQLStatement &= "'" & DRN("LtzUmsDat").ToString & "',"
                        End If

                        'WShopID
                        SQLStatement &= BPIDX.ToString


                        ' Every row ends in " UNION ALL " (11 characters). Each flush cuts exactly
                        ' those 11 characters from the last row and appends ";".
                        SQLStatement &= " FROM RDB$DATABASE UNION ALL "

                        ' Every 120th row sends the batch, e.g. rows 1–120 as one statement and
                        ' rows 121–240 as the next. A failed statement is only logged and the loop
                        ' continues; the missing rows then surface in the count check below.
                        If Zähler Mod 120 = 0 Then
                            SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                            Protokoll.WriteEntryProcedure(SQLStatement, 10)
                            If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikeldatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                            End If
                            SQLStatement = Statement
                        End If

                        ' Guarded against division by zero. E.g. row 60 of 240 reports CInt(6000 /
                        ' 240) = 25 percent.
                        If XMLRekordanzahl > 0 Then
                            BGWrueckmeldung.Counter = Zähler
                            BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                            BGWBPSynceinlesen.ReportProgress(CInt(Zähler * 100 / XMLRekordanzahl), BGWrueckmeldung)
                        End If

                        ' Checked once per row. Leaving here drops the current partial batch, and
                        ' e.Cancel makes the caller return False.
                        If BGWBPSynceinlesen.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next

                    ' Sends the remainder. E.g. 250 rows leave rows 241–250 after the flushes at
                    ' 120 and 240.
                    If Not SQLStatement = Statement Then
                        SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                        Protokoll.WriteEntryProcedure(SQLStatement, 10)
                        If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                            Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikeldatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                        End If
                    End If


                Else

                    ' Speed path: the WShopKZ range stays applied, so the chunks cover the same
                    ' records that EndRekord counted.
                    SQLStatement = "INSERT into SYNC_N_ARTIKEL (ARTNR,LTZAEND,LTZUMSDAT,WSHOPID) "
                    Statement = SQLStatement
                    BGWrueckmeldung.Rekordanzahl = EndRekord
                    BGWrueckmeldung.Counter = 0
                    BGWrueckmeldung.Labeltext = "ARTIKEL"
                    Protokoll.WriteEntryProcedure(EndRekord.ToString & " " & BGWrueckmeldung.Labeltext & " werden eingelesen.", 999)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE

                    ' The order of this list fixes the itemarray indices used below: 0 Artnr, 1
                    ' LtzAend, 2 LtzUmsDat, 3 the shop-ID field.
                    spaltenliste = BPArtikel.AcquireFieldList("Artnr:String,LtzAend:DateTime,LtzUmsDat:DateTime," & BPIDFeldname & ":" & "Integer")

                    restzahl = 0
                    chunkzähler = 0

                    Do
                        ' Each call returns up to readstep rows in spaltenindex and sets restzahl
                        ' to their number. When restzahl is 0, including an empty range on the
                        ' first call, the loop exits.
                        spaltenindex = BPArtikel.ReadFieldListValuesChunk(spaltenliste, readstep, restzahl)
                        If CInt(restzahl) = 0 Then Exit Do

                        arrArtikel = spaltenindex
                        ' The chunk array is zero-based, so the last valid index is restzahl - 1.
                        FBanzahlzeile = restzahl - 1

                        For Zähler = 0 To FBanzahlzeile
                            ' Each element of the chunk array is itself an Object array holding
                            ' one record's field values.
                            itemarray = arrArtikel.GetValue(Zähler)

                            SQLStatement &= " SELECT "
                            'Artikelnummer
                            SQLStatement &= "'" & Replace(itemarray(0).ToString, "'", "''") & "',"
                            'LetzteÄnderung BP
                            SQLStatement &= "'" & itemarray(1).ToString & "',"
                            'LetzterUmsatz in BP
                            If DateTime.Compare(DateNOTDBNull(itemarray(2), #1/1/1900#), CDate("01.01.1900")) = 0 Then
                                SQLStatement &= "NULL,"
                            Else
                                SQLStatement &= "'" & CDate(itemarray(2)).ToString & "',"
                            End If
                            'WShopID
                            BPIDX = LongNotDBNull(itemarray(3), 0)
                            If BPIDX = 0 Then BPIDX = -1
                            SQLStatement &= BPIDX.ToString

                            SQLStatement &= " FROM RDB$DATABASE UNION ALL "

                            ' Zähler restarts at 0 in every chunk, so the first flush comes at
                            ' index 120 after 121 rows, and later ones every 120 rows. The Zähler
                            ' > 0 test keeps index 0 from flushing a single-row batch.
                            If Zähler Mod 120 = 0 And Zähler > 0 Then
                                SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"

                                If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                    Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikeldatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                                End If
                                SQLStatement = Statement

                            End If

                            ' Reports every 500th index. The overall position adds the completed
                            ' chunks, e.g. index 500 in the third chunk gives 500 + 2 * 10000 =
                            ' 20500.
                            If EndRekord > 0 And Zähler Mod 500 = 0 Then
                                BGWrueckmeldung.Counter = (Zähler + chunkzähler * readstep)
                                BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE

                                BGWBPSynceinlesen.ReportProgress(CInt((Zähler + chunkzähler * readstep) * 100 / EndRekord), BGWrueckmeldung)

                            End If

                            If BGWBPSynceinlesen.CancellationPending Then
                                e.Cancel = True
                                Exit Sub
                            End If

                        Next
                        ' Flushes whatever is left at the end of each chunk, so no batch spans two
                        ' chunks.
                        If Not SQLStatement = Statement Then
                            SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                            Protokoll.WriteEntryProcedure(SQLStatement, 10)
                            If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikeldatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                            End If
                            SQLStatement = Statement
                        End If
                        chunkzähler += 1
                    Loop

                    ' After the For loop, Zähler equals the size of the last chunk, because the
                    ' loop variable ends one past FBanzahlzeile. chunkzähler counts every chunk
                    ' read. E.g. 25000 rows read as 10000, 10000 and 5000 give 5000 + 2 * 10000 =
                    ' 25000 for the counter and the log.
                    Zähler += (chunkzähler - 1) * readstep
                    BGWrueckmeldung.Counter = (Zähler)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                    BGWBPSynceinlesen.ReportProgress(100, BGWrueckmeldung)
                End If

                'Update Changkennzeichen auf 0 damit nicht doppelt vorhandene Sätze aktualisiert & abgeglichen werden. 
                SQLStatement = "Update SYNC_N_ARTIKEL set Change='0',WSHOPKZ=1;"
                ' Both paths set these columns for all rows here. WSHOPKZ=1 is what step 1 of
                ' BP_SW_DBCompare filters on when it looks for new BP rows.
                If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                    Protokoll.WriteErrorEntry("Der SQL Befehl zum Setzen von Standardwerten in der Artikeltabelle hat einen Fehler verusacht.")
                End If
                Protokoll.WriteEntry("Gesamtzeit zum Posten in FB Datenbank von: " & Zähler.ToString & " Büro+ Artikeldatensätze: " & Dauer.ElapsedMilliseconds.ToString & " ms", 999)

                ' Compares the staging row count with the source count. Since failed batches are
                ' only logged, any shortfall appears here, and the run is cancelled with FEHLER.
                ZählerFB = FBGetRecordcount("SYNC_N_ARTIKEL", "", Nothing)
                If Not EndRekord = ZählerFB Then
                    Meldung = "Unterschied zwischen büro+ Artikel-Tabelle und der gerade eingelesenen Artikeltabelle gefunden. --> Protokoll." & vbCrLf
                    Meldung &= "Datensatzanzahl büro+ vor Einlesen: " & CStr(EndRekord) & vbCrLf
                    Meldung &= "Datensatzanzahl eingelesen: " & ZählerFB.ToString
                    ' EndRekord 0 means the WShopKZ range found nothing, so the logged text adds a
                    ' hint about the index.
                    If EndRekord = 0 Then
                        Meldung &= vbCrLf & "der Fehler deutet darauf hin, dass die 'Sortierung' beim Feld WSHOPKZ der Tabelle Artikel nicht mehr stimmt - nehmen Sie die raus, beenden Sie den DBMAnager und setzen Sie die Sortierung wieder rein. Daten gehen auf diesem Wege keine verloren, dennoch vorher sichern!"
                    End If

                    Protokoll.WriteErrorEntry("BGWBPSynceinlesenDoWork: " & Meldung)
                    ' The UI gets only the short text; the detailed message with both counts has
                    ' already been logged.
                    Meldung = "Unterschied zwischen büro+ Artikel-Tabelle und der gerade eingelesenen Artikeltabelle gefunden. --> Protokoll."
                    BGWrueckmeldung.Art = BGWProgressArt.FEHLER
                    BGWrueckmeldung.Meldung = Meldung
                    BGWBPSynceinlesen.ReportProgress(0, BGWrueckmeldung)
                    e.Cancel = True
                    Exit Sub
                Else
                    Meldung = ZählerFB.ToString & " Artikel in der Zwischentabelle. "
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                End If

                ' Releases the WShopKZ range applied at the start of this case.
                BPArtikel.CancelRange()
            Case "ARTIKELKATEGORIEN"

                ' Categories are read over the whole table in Nr order without any range, so
                ' EndRekord is the full record count.
                BPArtikelkategorien.CancelRange()
                BPArtikelkategorien.Indices("Nr").Select()
                BPArtikelkategorien.First()

                EndRekord = BPArtikelkategorien.RecordCount
                Zähler = 0
                Dauer.Reset()
                Dauer.Start()

                If SCSWFlexLizenz.ModulGeschwindigkeit = False Then

                    ' XML request for categories with an empty selection. The field list includes
                    ' BAZPATH, NRPATH and INDEX in addition to number, change date and shop ID.
                    Abgleichparameter = "Artikelkategorien||[]|[First|FullFieldList|Parameter]|[Nr,LtzAend," & BPKategorieIDFeldname & ",BAZPATH,NRPATH,INDEX]"
                    MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")

                    Abgleichparameter = "Artikelkategorien||[]|[Next|FullFieldList|Parameter]|[Nr,LtzAend," & BPKategorieIDFeldname & ",BAZPATH,NRPATH,INDEX]"

                    MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")

                    ' Same retry loop as for articles: an empty result means "call again", and
                    ' ENDE ends the read.
                    Do While MDLErgebnis = ""
                        MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")
                    Loop
                    If Not MDLErgebnis = "ENDE" Then
                        Meldung = "Es ist ein Fehler beim Einlesen der Kategorien aufgetreten. (Protokoll ansehen!)"
                        BGWrueckmeldung.Art = BGWProgressArt.FEHLER
                        BGWrueckmeldung.Meldung = Meldung
                        BGWBPSynceinlesen.ReportProgress(0, BGWrueckmeldung)
                        Protokoll.WriteErrorEntry("BGWBPSynceinlesenDoWork: " & Meldung)
                        e.Cancel = True
                        Exit Sub
                    End If

                    XMLRekordanzahl = BPXMLDataset.Tables("Artikelkategorien").Rows.Count
                    Protokoll.WriteEntry("XML Auslesen von " & XMLRekordanzahl.ToString & " Artikelkategorien: " & Dauer.ElapsedMilliseconds.ToString & " ms", 10)

                    BGWrueckmeldung.Rekordanzahl = XMLRekordanzahl
                    BGWrueckmeldung.Counter = 0
                    BGWrueckmeldung.Labeltext = "ARTIKELKATEGORIEN"
                    Protokoll.WriteEntryProcedure(XMLRekordanzahl.ToString & " " & BGWrueckmeldung.Labeltext & " werden eingelesen.", 999)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE

                    ' This path writes CHANGE and WSHOPKZ inline. The speed path leaves them out
                    ' of its insert and sets them afterwards with an UPDATE.
                    SQLStatement = "INSERT into SYNC_N_ARTIKELKATEGORIEN (NR, SWID,LTZAEND,CHANGE ,WSHOPKZ,BAZPATH,EBENE,POS)  "
                    Statement = SQLStatement

                    Dim Ltzaend As Date
                    Dim Katnr As Integer
                    Dim Katswid As Long
                    For Each DRN In BPXMLDataset.Tables("Artikelkategorien").Rows
                        ' Late-bound conversions: LtzAend must convert to Date, and Nr must be
                        ' numeric for CInt on its trimmed text.
                        Ltzaend = DRN("LtzAend")

                        Katnr = CInt(DRN("Nr").ToString.Trim)

                        Katswid = LongNotDBNull(DRN(BPKategorieIDFeldname), 0)
                        If Katswid = 0 Then Katswid = -1

                        Zähler += 1

                        SQLStatement &= " SELECT "

                        'Für Insert Nummer
                        SQLStatement &= Katnr.ToString & ","

                        'Für Insert Shopware ID
                        SQLStatement &= Katswid.ToString & ","

                        'Letzte Änderung einfügen-Abholung
                        SQLStatement &= "'" & CStr(Ltzaend) & "',"

                        'Feld Change-Standardmäßig auf 0 sonst Fehler
                        SQLStatement &= "'0',"

                        'WShopkz - hier steht die 1, weil ja nur als Webshopkz 1 ausgelesenen Artikelkategorien in die Synctabelle kommen. 

                        SQLStatement &= "1,"
                        'Kategoriebazpath einfügen
                        Dim BazPath As String = StringNOTDBNull(DRN("BAZPATH"), "")
                        ' HTML is stripped from BAZPATH before quoting. The shop-side
                        ' ARTIKELKATEGORIEN case later matches this stored path against each shop
                        ' category's full path description.
                        BazPath = StripHTML(BazPath)
                        BazPath = Replacestr(BazPath, "'", "''")
                        SQLStatement &= "'" & BazPath & "',"
                        ' EBENE receives the result of CountChars_Zeichenkette on NRPATH with "/",
                        ' with DBNull treated as an empty path.
                        SQLStatement &= CountChars_Zeichenkette(StringNOTDBNull(DRN("NRPath"), ""), "/").ToString & ","

                        ' POS is taken from INDEX, with DBNull written as 0.
                        SQLStatement &= IntegerNotDBNull(DRN("INDEX"), 0).ToString
                        SQLStatement &= " FROM RDB$DATABASE UNION ALL "
                        If Zähler Mod 120 = 0 Then
                            SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                            Protokoll.WriteEntryProcedure(SQLStatement, 10)
                            If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikelkategoriedatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                            End If
                            SQLStatement = Statement
                        End If
                        BGWrueckmeldung.Counter = Zähler
                        BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                        ' Progress is reported on every row here; the division is skipped when the
                        ' XML read returned no rows.
                        If XMLRekordanzahl > 0 Then BGWBPSynceinlesen.ReportProgress(CInt(Zähler * 100 / XMLRekordanzahl), BGWrueckmeldung)

                        If BGWBPSynceinlesen.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next

                    If Not SQLStatement = Statement Then
                        SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                        Protokoll.WriteEntryProcedure(SQLStatement, 10)
                        If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                            Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikelkategoriedatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                        End If
                    End If
                Else
                    ' The column order here is NR, SWID, LTZAEND, which differs from the chunk
                    ' field list. The row code below therefore reads index 2 for SWID before index
                    ' 1 for LTZAEND.
                    SQLStatement = "INSERT into SYNC_N_ARTIKELKATEGORIEN (NR,SWID,LTZAEND,BAZPATH,EBENE,POS) "
                    Statement = SQLStatement
                    BGWrueckmeldung.Rekordanzahl = EndRekord
                    BGWrueckmeldung.Counter = 0
                    BGWrueckmeldung.Labeltext = "ARTIKELKATEGORIEN"
                    Protokoll.WriteEntryProcedure(EndRekord.ToString & " " & BGWrueckmeldung.Labeltext & " werden eingelesen.", 999)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE

                    ' itemarray indices follow this list: 0 Nr, 1 LtzAend, 2 shop ID, 3 BazPath, 4
                    ' NrPath, 5 Index.
                    spaltenliste = BPArtikelkategorien.AcquireFieldList("Nr:String,LtzAend:DateTime," & BPKategorieIDFeldname & ":" & "Integer," & _
                                                                        "BazPath:String,NrPath:String,Index:Integer")

                    restzahl = 0
                    chunkzähler = 0

                    Do
                        spaltenindex = BPArtikelkategorien.ReadFieldListValuesChunk(spaltenliste, readstep, restzahl)
                        If CInt(restzahl) = 0 Then Exit Do

                        arrArtikel = spaltenindex
                        FBanzahlzeile = restzahl - 1

                        For Zähler = 0 To FBanzahlzeile

                            itemarray = arrArtikel.GetValue(Zähler)

                            SQLStatement &= " SELECT "
                            'Kat Nummer
                            SQLStatement &= "'" & Replace(itemarray(0).ToString, "'", "''") & "',"

                            'Shopware Nummer
                            TempLong = LongNotDBNull(itemarray(2), 0)
                            ' Same -1 convention for categories that have no shop ID.
                            If TempLong = 0 Then TempLong = -1
                            SQLStatement &= TempLong.ToString & ","

                            'Letzte Änderung einfügen-Abholung
                            SQLStatement &= "'" & itemarray(1).ToString & "',"

                            'Kategoriebazpath einfügen
                            TempString = itemarray(3).ToString
                            TempString = StripHTML(TempString)
                            TempString = Replace(TempString, "'", "''")
                            SQLStatement &= "'" & TempString & "',"

                            ' NrPath is trimmed before the "/" characters are counted.
                            TempInteger = CountChars_Zeichenkette(itemarray(4).ToString.Trim, "/")
                            SQLStatement &= TempInteger.ToString & ","

                            'Position der Kategorie
                            SQLStatement &= IntegerNotDBNull(itemarray(5), 0).ToString

                            SQLStatement &= " FROM RDB$DATABASE UNION ALL "
                            If Zähler Mod 120 = 0 And Zähler > 0 Then
                                SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"

                                If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                    Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikelkategoriedatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                                End If
                                SQLStatement = Statement
                            End If

                            ' Overall position as in the article chunks: index plus chunkzähler *
                            ' readstep.
                            If EndRekord > 0 And Zähler Mod 500 = 0 Then
                                BGWrueckmeldung.Counter = (Zähler + chunkzähler * readstep)
                                BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                                BGWBPSynceinlesen.ReportProgress(CInt((Zähler + chunkzähler * readstep) * 100 / EndRekord), BGWrueckmeldung)

                            End If

                            If BGWBPSynceinlesen.CancellationPending Then
                                e.Cancel = True
                                Exit Sub
                            End If

                        Next
                        If Not SQLStatement = Statement Then
                            SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                            Protokoll.WriteEntryProcedure(SQLStatement, 10)
                            If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikelkategoriedatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                            End If
                            SQLStatement = Statement

                        End If
                        chunkzähler += 1
                    Loop

                    ' Overall total computed the same way as for articles, e.g. 12000 categories
                    ' give 2000 + 1 * 10000.
                    Zähler += (chunkzähler - 1) * readstep
                    BGWrueckmeldung.Counter = (Zähler)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                    BGWBPSynceinlesen.ReportProgress(100, BGWrueckmeldung)

                    ' Needed only on the speed path, whose insert omits CHANGE and WSHOPKZ.
                    SQLStatement = "Update SYNC_N_ARTIKELKATEGORIEN set Change='0',WSHOPKZ=1;"
                    If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                        Protokoll.WriteErrorEntry("Der SQL Befehl zum Setzen von Standardwerten in der Artikelkategorietabelle hat einen Fehler verusacht.")
                    End If
                End If

                ' Runs after either path. A mismatch cancels the run, but unlike the article case
                ' it adds no index hint.
                ZählerFB = FBGetRecordcount("SYNC_N_ARTIKELKATEGORIEN", "", Nothing)


                If Not EndRekord = ZählerFB Then
                    Meldung = "Unterschied zwischen büro+ Artikelkategorien-Tabelle und der gerade eingelesenen Artikelkategorientabelle gefunden. --> Protokoll." & vbCrLf
                    Meldung &= "Datensatzanzahl büro+ vor Einlesen: " & CStr(EndRekord) & vbCrLf
                    Meldung &= "Datensatzanzahl eingelesen: " & ZählerFB.ToString
                    Protokoll.WriteErrorEntry("BGWBPSynceinlesenDoWork: " & Meldung)
                    Meldung = "Unterschied zwischen büro+ Artikelkategorien-Tabelle und der gerade eingelesenen Artikelkategorientabelle gefunden. --> Protokoll."
                    BGWrueckmeldung.Art = BGWProgressArt.FEHLER
                    BGWrueckmeldung.Meldung = Meldung
                    BGWBPSynceinlesen.ReportProgress(0, BGWrueckmeldung)
                    e.Cancel = True
                    Exit Sub
                Else
                    Meldung = ZählerFB.ToString & " Artikelkategorien in der Zwischentabelle. "
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                End If
                Protokoll.WriteEntry("Gesamtzeit zum Auslesen Daten von: " & ZählerFB.ToString & " Büro+ Artikelkategoriendatensätze: " & Dauer.ElapsedMilliseconds.ToString & " ms", 999)

            Case "INDIVPREISE"

                ' Individual prices are read over the whole table in ID order.
                BPAbwArtikelDaten.CancelRange()
                BPAbwArtikelDaten.Indices("ID").Select()
                BPAbwArtikelDaten.First()

                ' EndRekord counts every price record, including those skipped below; the skip
                ' counters are added back before the comparison.
                EndRekord = BPAbwArtikelDaten.RecordCount
                Zähler = 0
                ZählerN = 0
                Dauer.Reset()
                Dauer.Start()
                If SCSWFlexLizenz.ModulGeschwindigkeit = False Then
                    ' The XML request reads address number, article number, change date and
                    ' deviating price.
                    Abgleichparameter = "AbwArtikelDaten||[]|[First|FullFieldList|Parameter]|[ADRNR,ARTNR,LtzAend,AbwPr]"
                    MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")

                    Abgleichparameter = "AbwArtikelDaten||[]|[Next|FullFieldList|Parameter]|[ADRNR,ARTNR,LtzAend,AbwPr]"
                    MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")
                    Do While MDLErgebnis = ""
                        MDLErgebnis = BPXML2Dataset(Abgleichparameter, "")
                    Loop
                    If Not MDLErgebnis = "ENDE" Then
                        Meldung = "Es ist ein Fehler beim Einlesen der abweichenden Artikeldaten aufgetreten. (Protokoll ansehen!)"
                        BGWrueckmeldung.Art = BGWProgressArt.FEHLER
                        BGWrueckmeldung.Meldung = Meldung
                        BGWBPSynceinlesen.ReportProgress(0, BGWrueckmeldung)
                        Protokoll.WriteErrorEntry("BGWBPSynceinlesenDoWork: " & Meldung)
                        e.Cancel = True
                        Exit Sub
                    End If

                    XMLRekordanzahl = BPXMLDataset.Tables("AbwArtikelDaten").Rows.Count
                    BGWrueckmeldung.Rekordanzahl = XMLRekordanzahl
                    BGWrueckmeldung.Counter = 0
                    BGWrueckmeldung.Labeltext = "abweichende Artikeldaten"
                    Protokoll.WriteEntryProcedure(XMLRekordanzahl.ToString & " " & BGWrueckmeldung.Labeltext & " werden eingelesen.", 999)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE


                    ' ADRNRARTNR joins the address and article number with "#", e.g. address 100
                    ' and article A-1 give '100#A-1'.
                    SQLStatement = "INSERT into SYNC_N_INDIVPREISE (ADRNRARTNR,ADRNR,ARTNR,LTZAEND) "
                    Statement = SQLStatement

                    Dim Ltzaend As DateTime

                    For Each DRN In BPXMLDataset.Tables("AbwArtikelDaten").Rows
                        Zähler += 1
                        Ltzaend = DRN("LtzAend")
                        ArtikelnummerX = DRN("ArtNr").ToString.Trim
                        AdressnummerX = DRN("AdrNr").ToString.Trim
                        ' Zero prices are skipped only when NoKundenspezifischeZeroPreise is set;
                        ' empty addresses are always skipped. Skipped rows still advance Zähler
                        ' for progress but not ZählerN.
                        If DoubleNOTDBNull(DRN("AbwPr"), 0) = 0 And NoKundenspezifischeZeroPreise Then
                            Protokoll.WriteEntry("Der Artikel: " & ArtikelnummerX & " ist bei der Adresse: " & AdressnummerX & " mit 0,- Euro als abweichender Preis hinterlegt - er soll nicht übernommen werden.", 999)
                            ungültig_Zähler += 1
                        ElseIf AdressnummerX = "" Then
                            Protokoll.WriteEntry("Beim Artikel: " & ArtikelnummerX & " ist zwar ein individueller Preis in der Datenbank - dazu fehlt aber eine Adressnummer - daher wird er hier nicht übernommen.", 10)
                            ohneAdresse_Zähler += 1
                        Else
                            ZählerN += 1
                            SQLStatement &= " SELECT "

                            'Adrnr und Artnr eintrag
                            SQLStatement &= "'" & Replace(AdressnummerX.ToString, "'", "''") & "#" & Replace(ArtikelnummerX, "'", "''") & "',"
                            'Adrnr eintrag
                            SQLStatement &= "'" & Replace(AdressnummerX, "'", "''") & "','" & Replace(ArtikelnummerX, "'", "''") & "',"
                            'Letzte Änderung
                            SQLStatement &= "'" & CStr(Ltzaend) & "'"


                            SQLStatement &= " FROM RDB$DATABASE UNION ALL "

                            ' Batching counts only inserted rows (ZählerN), so every full batch
                            ' holds 120 SELECTs however many rows were skipped between them.
                            If ZählerN Mod 120 = 0 Then
                                SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                                Protokoll.WriteEntryProcedure(SQLStatement, 10)
                                If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                    Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Datenbank für abweichende Artikelpreise hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                                End If
                                SQLStatement = Statement

                            End If
                        End If
                        BGWrueckmeldung.Counter = Zähler
                        BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                        If XMLRekordanzahl > 0 Then BGWBPSynceinlesen.ReportProgress(CInt(Zähler * 100 / XMLRekordanzahl), BGWrueckmeldung)

                        If BGWBPSynceinlesen.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next
                    ' Unlike the batches inside the loop, a failure of this last batch reports
                    ' FEHLER, sets e.Cancel and leaves the worker.
                    If Not SQLStatement = Statement Then
                        SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                        Protokoll.WriteEntryProcedure(SQLStatement, 10)
                        If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                            Meldung = "Der SQL Befehl zum Füllen der internen Datenbank für abweichende Artikelpreise hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)"
                            Protokoll.WriteErrorEntry("BGWBPSynceinlesenDoWork: " & Meldung)
                            BGWrueckmeldung.Art = BGWProgressArt.FEHLER
                            BGWrueckmeldung.Meldung = Meldung
                            BGWBPSynceinlesen.ReportProgress(0, BGWrueckmeldung)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                Else
                    SQLStatement = "INSERT into SYNC_N_INDIVPREISE (ADRNRARTNR,ADRNR,ARTNR,LTZAEND) "
                    Statement = SQLStatement

                    BGWrueckmeldung.Rekordanzahl = EndRekord
                    BGWrueckmeldung.Counter = 0
                    BGWrueckmeldung.Labeltext = "abweichende Artikeldaten"
                    Protokoll.WriteEntryProcedure(EndRekord.ToString & " " & BGWrueckmeldung.Labeltext & " werden eingelesen.", 999)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE

                    ' itemarray indices: 0 AdrNr, 1 Artnr, 2 AbwPr, 3 LtzAend. The price is used
                    ' only for the zero test and is not written to the staging table.
                    spaltenliste = BPAbwArtikelDaten.AcquireFieldList("AdrNr:String,Artnr:String,AbwPr:Float,LtzAend:DateTime")
                    restzahl = 0
                    chunkzähler = 0
                    Do
                        spaltenindex = BPAbwArtikelDaten.ReadFieldListValuesChunk(spaltenliste, readstep, restzahl)
                        If CInt(restzahl) = 0 Then Exit Do
                        arrArtikel = spaltenindex

                        ' ZählerN restarts with each chunk. Batch boundaries are therefore counted
                        ' per chunk, and the end-of-chunk flush sends the rest.
                        ZählerN = 0
                        FBanzahlzeile = restzahl - 1
                        For Zähler = 0 To FBanzahlzeile
                            itemarray = arrArtikel.GetValue(Zähler)

                            AdressnummerX = itemarray(0).ToString.Trim
                            ArtikelnummerX = itemarray(1).ToString.Trim
                            If CDbl(itemarray(2)) = 0 And NoKundenspezifischeZeroPreise Then
                                Protokoll.WriteEntry("Der Artikel: " & ArtikelnummerX & " ist bei der Adresse: " & AdressnummerX & " mit 0,- Euro als abweichender Preis hinterlegt - er soll nicht übernommen werden.", 999)
                                ungültig_Zähler += 1
                            ElseIf AdressnummerX = "" Then
                                Protokoll.WriteEntry("Beim Artikel: " & ArtikelnummerX & " ist zwar ein individueller Preis in der Datenbank - dazu fehlt aber eine Adressnummer - daher wird er hier nicht übernommen.", 10)
                                ohneAdresse_Zähler += 1
                            Else
                                ' Same row layout as the XML path: combined key, address, article
                                ' and change date.
                                ZählerN += 1
                                SQLStatement &= " SELECT "
                                'Lfnr eintrag
                                SQLStatement &= "'" & Replace(AdressnummerX, "'", "''") & "#" & Replace(ArtikelnummerX, "'", "''") & "',"
                                'Adrnr eintrag
                                SQLStatement &= "'" & Replace(AdressnummerX, "'", "''") & "',"
                                'Artnr eintrag
                                SQLStatement &= "'" & Replace(ArtikelnummerX, "'", "''") & "',"
                                'Letzte Änderung
                                SQLStatement &= "'" & itemarray(3).ToString & "' "


                                SQLStatement &= " FROM RDB$DATABASE UNION ALL "

                                If ZählerN Mod 120 = 0 Then
                                    SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                                    If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                        Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen abweichende Preise Tabelle hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                                    End If
                                    SQLStatement = Statement

                                End If

                            End If

                            ' Progress uses the overall position, skipped rows included.
                            If EndRekord > 0 And Zähler Mod 500 = 0 Then
                                BGWrueckmeldung.Counter = (Zähler + chunkzähler * readstep)
                                BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                                BGWBPSynceinlesen.ReportProgress(CInt((Zähler + chunkzähler * readstep) * 100 / EndRekord), BGWrueckmeldung)
                            End If

                            If BGWBPSynceinlesen.CancellationPending Then
                                e.Cancel = True
                                Exit Sub
                            End If

                        Next
                        If Not SQLStatement = Statement Then
                            SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                            Protokoll.WriteEntryProcedure(SQLStatement, 10)
                            If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                                Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen abweichende Preise Tabelle hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                            End If
                            SQLStatement = Statement
                        End If

                        chunkzähler += 1
                    Loop

                End If

                ' Runs for both paths, since neither INSERT writes CHANGE or WSHOPKZ.
                SQLStatement = "Update SYNC_N_INDIVPREISE set Change='0',WSHOPKZ=1;"
                If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                    Protokoll.WriteErrorEntry("Der SQL Befehl zum Setzen von Standardwerten in der Individualpreistabelle hat einen Fehler verusacht.")
                End If
                Protokoll.WriteEntry("Gesamtzeit zum Posten in FB Datenbank von: " & Zähler.ToString & " Büro+ Individualpreise: " & Dauer.ElapsedMilliseconds.ToString & " ms", 999)

                ' Skipped rows are added back. E.g. 1000 source prices with 5 zero prices and 3
                ' without an address must leave 992 staging rows for the counts to match.
                ZählerFB = FBGetRecordcount("SYNC_N_INDIVPREISE", "", Nothing) + ungültig_Zähler + ohneAdresse_Zähler


                ' A mismatch is reported as FEHLER but does not set e.Cancel, so the caller still
                ' receives True.
                If Not EndRekord = ZählerFB Then
                    Meldung = "Unterschied zwischen büro+ abweichende Preise-Tabelle und der gerade eingelesenen 'Abweichende Preise Tabelle' gefunden. --> Protokoll." & vbCrLf
                    Meldung &= "Datensatzanzahl büro+ vor Einlesen: " & CStr(EndRekord) & vbCrLf
                    Meldung &= "Datensatzanzahl eingelesen: " & ZählerFB.ToString
                    Protokoll.WriteErrorEntry("BGWBPSynceinlesenDoWork: " & Meldung)
                    Meldung = "Unterschied zwischen büro+ abweichende Preise-Tabelle und der gerade eingelesenen 'Abweichende Preise Tabelle' gefunden. --> Protokoll." & vbCrLf
                    BGWrueckmeldung.Art = BGWProgressArt.FEHLER
                    BGWrueckmeldung.Meldung = Meldung
                    BGWBPSynceinlesen.ReportProgress(0, BGWrueckmeldung)
                Else
                    Meldung = ZählerFB.ToString & " abweichende Artikeldaten in der Zwischentabelle. "
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                End If

                BPAbwArtikelDaten.CancelRange()

        End Select

        ' Final cancellation check. e.Result is set only on normal completion; the
        ' RunWorkerCompleted handlers do not read it.
        If BGWBPSynceinlesen.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
        e.Result = 100
    End Sub

    ''' <summary>
    ''' Fills the SYNC_S_* tables from the shop's MySQL database. Articles and categories are paged
    ''' with LIMIT offset,readstep into MySQLDataset. Bundles and individual prices are streamed
    ''' through MySQLZeilenReader, guarded by the MYSQL_EXECUTE busy flag. ARTIKEL and
    ''' ARTIKELKATEGORIEN then reconcile IDs with the N tables and write shop IDs back into the BP
    ''' records.
    ''' </summary>
    Private Sub BGWSWSynceinlesenDoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWSWSynceinlesen.DoWork

        Dim SQLStatement As String
        Dim Statement As String = ""
        Dim Tabellenname As String = e.Argument
        Dim DRN As DataRow
        Dim fullpathid As String = ""
        Dim bpkatnr As Long = 0
        Dim AdrNrX As String = ""
        Dim ArtNrX As String = ""
        Dim SwID As Long
        Dim AdID As Long
        Dim articlenumber As String
        Dim ArtNummer As String = ""
        Dim SWChangeZeit As String = ""

        Dim array2Kat As New List(Of String)
        Dim myStopWatch As New Stopwatch
        Dim ChangeZeit As Long = 0

        ' Same parameter-driven field names as on the BP side: the BP field for the article shop
        ' ID and the one for the category shop ID.
        Dim BPIDFeldname As String = FBGetProgrammParameter("BPARTSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim BPKategorieIDFeldname As String = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString

        ' Clears the staging table and restarts its sequence. HERSTELLER is handled only here, so
        ' that table is left empty.
        Select Case Tabellenname
            Case "ARTIKEL"

                FBDeleteTableContent("SYNC_s_articles", Nothing)
                SQLStatement = "ALTER SEQUENCE GEN_SYNC_S_ARTICLES_ID RESTART WITH 1;"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")

            Case "ARTIKELKATEGORIEN"
                FBDeleteTableContent("SYNC_s_categories", Nothing)
                SQLStatement = "ALTER SEQUENCE GEN_SYNC_S_CATEGORIES_ID RESTART WITH 1;"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
            Case "HERSTELLER"
                FBDeleteTableContent("SYNC_s_supplier", Nothing)
                SQLStatement = "ALTER SEQUENCE GEN_SYNC_S_SUPPLIER_ID RESTART WITH 1;"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
            Case "INDIVPREISE"
                FBDeleteTableContent("SYNC_S_INDIVPREISE", Nothing)
                SQLStatement = "ALTER SEQUENCE GSSIP_ID RESTART WITH 1;"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
        End Select


        Dim Counteri As Integer = 0
        Dim Zeilenanzahl As Integer = 0
        Dim PreisLtzAend As String = ""
        Dim schleifendurchlauf As Integer = 0
        'Diese Variable wird später verwendet für den Fall, dass mehrere 10000er Schritte durchlaufen werden müssen.
        'Der Schleifendurchlauf gibt an, an welcher Schleife wir gerade im großen Block sind.
        '0 - heißt erste Schleife. 1 --> zweite Schleife- etc...
        Dim readstep As Integer = 10000
        ' Resets the shared reader, so the cleanup at the end only closes a reader opened during
        ' this run.
        MySQLZeilenReader = Nothing


        BGWrueckmeldung.Counter = 0
        BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        Startzeit_Aktueller_Vorgang = Now 'Hier setzen wir die Anfangszeit beim Befüllen der Zwischentabelle

        Select Case Tabellenname
            Case "ARTIKEL"
                Counteri = 0

                ' The total used for progress counts all detail rows, not only those matched by
                ' the filtered query below.
                SQLStatement = "select count(*) as anz FROM s_articles_details;"

                Zeilenanzahl = MySQLGetRecordcount("sarticlesdetails", SQLStatement)
                BGWrueckmeldung.Rekordanzahl = Zeilenanzahl
                BGWrueckmeldung.Labeltext = "Shopware Artikel"


                Protokoll.WriteEntryProcedure(Zeilenanzahl.ToString & " " & BGWrueckmeldung.Labeltext, 999)


                myStopWatch.Reset()
                myStopWatch.Start()
                ' Pages through the join readstep rows at a time: page 0 uses LIMIT 0,10000, page
                ' 1 LIMIT 10000,10000, and so on.
                Do
                    SQLStatement = "SELECT " & vbCrLf
                    SQLStatement &= " `s_articles_details`.`ordernumber`," & vbCrLf
                    SQLStatement &= " `s_articles`.`changetime`," & vbCrLf
                    SQLStatement &= " `s_articles_details`.`articleID` AS `aid`," & vbCrLf
                    SQLStatement &= " `s_articles_details`.`id` AS `adid`," & vbCrLf
                    SQLStatement &= " `scswflex`.`scltzaend`" & vbCrLf
                    SQLStatement &= " FROM" & vbCrLf
                    SQLStatement &= " `s_articles_details`" & vbCrLf
                    SQLStatement &= " LEFT OUTER JOIN `s_articles` ON (`s_articles_details`.`articleID` = `s_articles`.`id`)" & vbCrLf
                    SQLStatement &= " LEFT OUTER JOIN `scswflex` ON (`s_articles_details`.`id` = `scswflex`.`swadid`)" & vbCrLf
                    SQLStatement &= " where "
                    ' Keeps details that have no scswflex row, or whose scswflex row belongs to a
                    ' table other than s_articles.
                    SQLStatement &= " `scswflex`.`swtable` <> 's_articles' or scswflex.swtable is null"
                    SQLStatement &= " Limit " & (schleifendurchlauf * readstep).ToString & "," & readstep.ToString & ";"

                    Protokoll.WriteEntry("***********************     Shopware Artikel in Zwischentabelle: Durchlauf: " & schleifendurchlauf.ToString & "     ***********************", 999)
                    Protokoll.WriteEntry("Es werden ab dem " & (schleifendurchlauf * readstep).ToString & ". Datensatz nun " & readstep.ToString & " Datesätze eingelesen.", 999)
                    Counteri = 0

                    MySQLFillDataset("S_ARTICLES_DETAILS", 460, "", SQLStatement, "")

                    If MySQLDataset.Tables("s_articles_details").Rows.Count = 0 Then
                        Protokoll.WriteEntry("Es wurden keine (weiteren) Artkel gefunden, die noch einzulesen wären.", 999)
                        Exit Do

                    End If

                    Protokoll.WriteEntry("Es werden bei diesem Durchlauf: " & MySQLDataset.Tables("s_articles_details").Rows.Count.ToString & " Artikel eingelesen.", 999)

                    SQLStatement = "INSERT INTO SYNC_S_articles (SWADID,LTZAEND,ORDERNUMBER) "
                    Statement = SQLStatement
                    For Each DR As DataRow In MySQLDataset.Tables("s_articles_details").Rows
                        Counteri += 1

                        ' adid is the detail ID and is stored as SWADID. The reconcile loop below
                        ' and BP_SW_DBCompare match on it together with the order number.
                        AdID = CType(DR("adid"), Long)

                        Try
                            ' LTZAEND takes the later of the article's changetime and
                            ' scswflex.scltzaend. A missing scltzaend falls back to an early
                            ' sentinel date, so changetime wins. If changetime cannot be
                            ' converted, a fixed fallback text is stored.
                            If CDate(DR("changetime").ToString) < DateNOTDBNull(DR("scltzaend").ToString, #1/1/1900#) Then
                                SWChangeZeit = DR("scltzaend").ToString
                            Else
                                SWChangeZeit = DR("changetime").ToString
                            End If
                        Catch ex As Exception
                            SWChangeZeit = "01.01.1900 12:00:00"
                        End Try

                        ' Order numbers get single and double quotes doubled before being placed
                        ' between single quotes.
                        ArtNummer = StringNOTDBNull(DR("ordernumber"), "")
                        ArtNummer = Replace(ArtNummer, "'", "''")
                        ArtNummer = Replace(ArtNummer, Chr(34), Chr(34) + Chr(34))

                        SQLStatement &= "  select "

                        'Sw ID der Artikel-Tabelle kommt von der Detailtabelle, die weitergleitet wird. 
                        SQLStatement &= AdID.ToString & ","

                        'Änderungszeitpunkt
                        SQLStatement &= "'" & SWChangeZeit & "',"

                        'Artikelnummer
                        SQLStatement &= "'" & ArtNummer.Trim & "'"

                        SQLStatement &= " FROM RDB$DATABASE UNION ALL "

                        ' Every 120 rows a batch is sent. Exceptions are caught and logged
                        ' together with the statement, while a False return from
                        ' FBExecuteSQLNonQuery is not checked here.
                        If Counteri Mod 120 = 0 Then
                            Try
                                SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
                                Protokoll.WriteEntry(SQLStatement, 10)
                            Catch ex As Exception
                                Meldung = "Ein Fehler ist aufgetreten beim Versuch ARTIKEL aus dem Shop in die Zwischentabelle zu laden: " & ex.Message & vbCrLf
                                Meldung &= SQLStatement
                                Protokoll.WriteErrorEntry(Meldung)
                            End Try

                            SQLStatement = Statement
                        End If

                        ' Counteri was already incremented, so this fires every 500 rows. The
                        ' percentage uses the overall position, e.g. row 500 of page 1 with 20000
                        ' rows gives CInt(10500 * 100 / 20000) = 52.
                        If Counteri Mod 500 = 0 Or Counteri = 0 Then
                            BGWrueckmeldung.Counter = (Counteri + schleifendurchlauf * readstep)
                            BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                            BGWrueckmeldung.Rekordanzahl = Zeilenanzahl
                            BGWSWSynceinlesen.ReportProgress(CInt(((Counteri + schleifendurchlauf * readstep) * 100 / Zeilenanzahl)), BGWrueckmeldung)
                        End If
                        If BGWSWSynceinlesen.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next

                    ' Sends the rest of the page.
                    If Not SQLStatement = Statement Then
                        SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                        Protokoll.WriteEntryProcedure(SQLStatement, 10)
                        If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                            Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikeldatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                        End If

                    End If

                    ' Reports the position at the end of each page.
                    BGWrueckmeldung.Counter = (Counteri + schleifendurchlauf * readstep)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                    BGWrueckmeldung.Rekordanzahl = Zeilenanzahl
                    BGWSWSynceinlesen.ReportProgress(CInt(((Counteri + schleifendurchlauf * readstep) * 100 / Zeilenanzahl)), BGWrueckmeldung)

                    'Wenn der Durchlauf des Komplettdurchganges vorbei ist und der 10000er Datenpool durchgeschleift wurde, dann prüft man am Besten die Größe des Durchlaufs.

                    If Counteri <> readstep Then Exit Do 'Beim 1. Durchlauf muss Counteri auf 10000 stehen, sonst ist dies der letzte Schleifendurchlauf. Wir sind ja im Shop von 1-x. 
                    ' A full page means more rows may follow. E.g. 25000 rows come as 10000, 10000
                    ' and 5000, and the 5000 ends the loop. An exact multiple of readstep reads
                    ' one more page, which is empty and exits through the row check above.
                    schleifendurchlauf += 1
                    Protokoll.WriteEntry("Dieser Durchlauf ist komplett - ein weiterer (der " & schleifendurchlauf.ToString & ") folgt nun.", 999)
                Loop

                ' All shop article rows start as unchanged. BP_SW_DBCompare resets Change in both
                ' tables again before it marks anything.
                SQLStatement = "Update SYNC_S_ARTICLES set Change='0';"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")

                'Die Daten vom Shop in die FBDatei geschrieben. 

                Protokoll.WriteEntry("Gesamtzeit zum Posten in FB Datenbank von: " & (Counteri + schleifendurchlauf * readstep).ToString & " Shopware Artikeldatensätze: " & myStopWatch.ElapsedMilliseconds.ToString & " ms", 999)

                Do
                    SQLStatement = "SELECT "
                    ' Firebird's FIRST caps each pass at readstep rows.
                    SQLStatement &= " First " & readstep.ToString
                    ' Each row found is an article whose number matches in both tables but whose
                    ' stored shop ID differs. The shop detail ID is written both into the büro+
                    ' article field named by BPARTSelFeld_SCSWWSHOPID and into SYNC_N_ARTIKEL, so
                    ' a handled row leaves the result and each pass reads the first rows again.
                    SQLStatement &= vbCrLf
                    SQLStatement &= " SYNC_S_ARTICLES.SWADID," & vbCrLf
                    SQLStatement &= "   SYNC_N_ARTIKEL.ARTNR," & vbCrLf
                    SQLStatement &= " SYNC_N_ARTIKEL.WSHOPID" & vbCrLf
                    SQLStatement &= " FROM" & vbCrLf
                    SQLStatement &= " SYNC_S_ARTICLES" & vbCrLf
                    SQLStatement &= " LEFT OUTER JOIN SYNC_N_ARTIKEL ON (SYNC_S_ARTICLES.ORDERNUMBER = SYNC_N_ARTIKEL.ARTNR)" & vbCrLf
                    SQLStatement &= " WHERE" & vbCrLf
                    SQLStatement &= " (SYNC_N_ARTIKEL.ARTNR = SYNC_S_ARTICLES.ORDERNUMBER) AND " & vbCrLf
                    SQLStatement &= " (SYNC_N_ARTIKEL.WSHOPID <> SYNC_S_ARTICLES.SWADID);" & vbCrLf

                    FBFillDataset("SYNC_S_ARTICLES", 35, "", SQLStatement, "", Nothing, Nothing)

                    ' The loop ends as soon as no article with a differing shop ID remains.
                    If FBDataset.Tables("SYNC_S_ARTICLES").Rows.Count <= 0 Then Exit Do
                    For Each DRF As DataRow In FBDataset.Tables("SYNC_S_ARTICLES").Rows

                        articlenumber = DRF("ARTNR").ToString.Trim

                        SwID = LongNotDBNull(DRF("SWADID"), 0)

                        ' The BP article is located by number on the Nr index: BPARTIKEL_ARTNR
                        ' receives the key between SetKey and GotoKey.
                        BPArtikel.Indices("Nr").Select()

                        BPArtikel.SetKey()
                        BPARTIKEL_ARTNR.AsString = articlenumber

                        BPArtikel.GotoKey()

                        ' The shop detail ID is written between BPArtikel_Edit and Post, as text,
                        ' into the parameter-named field.
                        BPArtikel_Edit()
                        BPArtikel.Fields(BPIDFeldname).Text = SwID.ToString


                        BPArtikel.Post()
                        FBExecuteSQLNonQuery("Update sync_N_artikel set sync_n_artikel.wshopid=" & SwID.ToString & " where sync_n_artikel.artnr='" & Replace(articlenumber, "'", "''") & "';", Nothing, "")
                    Next

                    ' A pass with fewer than readstep rows means every remaining pair has been
                    ' handled.
                    If FBDataset.Tables("SYNC_S_ARTICLES").Rows.Count <> readstep Then Exit Do
                Loop
                ' Bundles are optional. Without the bundle table, the ARTIKEL case ends here.
                If Not MySQLExistsTable("s_articles_bundles") Then Exit Select

                SQLStatement = "SELECT " & vbCrLf
                SQLStatement &= " `s_articles_bundles`.`ordernumber`," & vbCrLf
                SQLStatement &= " `s_articles_bundles`.`datum`" & vbCrLf
                SQLStatement &= " FROM" & vbCrLf
                SQLStatement &= " `s_articles_bundles`;" & vbCrLf

                Dim cmd As New MySqlCommand(SQLStatement, MySQLVerbindung)
                ' MYSQL_EXECUTE is a busy flag shared by users of the MySQL connection. The code
                ' waits in 10 ms steps until it is clear, sets it around ExecuteReader and clears
                ' it afterwards, including in the Catch.
                While MYSQL_EXECUTE
                    Threading.Thread.Sleep(10)
                End While

                Try
                    ' The table-state check is tried twice before the run is cancelled as a broken
                    ' connection.
                    If Not Mysql_CheckTableState() Then
                        If Not Mysql_CheckTableState() Then
                            Protokoll.WriteErrorEntry("Fataler Fehler - die Mysql Verbindung ist gestört - hier wird abgebrochen.")
                            e.Cancel = True
                            Exit Sub
                        End If

                    End If
                    MYSQL_EXECUTE = True
                    MySQLZeilenReader = cmd.ExecuteReader
                    MYSQL_EXECUTE = False
                Catch ex As Exception
                    MYSQL_EXECUTE = False
                    Meldung = "Fehler beim Shopware Artikelbundles einlesen: " & ex.Message
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                    MySQLZeilenReader = Nothing
                End Try

                Counteri = 0
                ' If the reader could not be opened, the error was logged and bundles are skipped
                ' without cancelling the run.
                If IsNothing(MySQLZeilenReader) Then Exit Select

                ' Bundle rows write CHANGE directly as '0', because they are inserted after the
                ' UPDATE that set CHANGE on the detail rows.
                SQLStatement = "INSERT INTO SYNC_S_articles (SWADID, LTZAEND ,ORDERNUMBER,CHANGE) "
                Statement = SQLStatement

                While MySQLZeilenReader.Read

                    Counteri += 1

                    SQLStatement &= " SELECT "
                    'Das sind die Bundleartikel - also die Haupt-Artikel. Die haben auch eine Verknüpfung in der Detailtabelle - daher im Shop kein Problem.
                    'Diese haben untereinander keine ID, aber eine Ordernummer.
                    SQLStatement &= "-100,"

                    'Letzte Änderung - Bundleartikel haben keine, daher manuell ein Datum
                    Try
                        ' A missing or unreadable datum column falls back to a fixed date text.
                        SQLStatement &= "'" & MySQLZeilenReader("datum").ToString & "',"
                    Catch ex As Exception
                        SQLStatement &= "'01.01.1900 12:00:00',"
                    End Try

                    'Artikelnummer
                    ArtNummer = StringNOTDBNull(MySQLZeilenReader("ordernumber"), "")
                    ArtNummer = Replace(ArtNummer, "'", "''")
                    ArtNummer = Replace(ArtNummer, Chr(34), Chr(34) + Chr(34))

                    SQLStatement &= "'" & ArtNummer & "',"

                    ' Bundle artikel nehmen wir mit change= 0 auf. 
                    SQLStatement &= "'0'"
                    SQLStatement &= " FROM RDB$DATABASE UNION ALL "

                    ' Bundle batches are sent every 100 rows rather than 120. Cutting 11
                    ' characters matches the " UNION ALL " suffix used here.
                    If Counteri Mod 100 = 0 Then
                        SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                        FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
                        Protokoll.WriteEntry(SQLStatement, 10)
                        SQLStatement = Statement
                    End If

                End While
                If Not SQLStatement = Statement Then
                    SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                    FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
                    Protokoll.WriteEntry(SQLStatement, 10)
                End If
                ' Closed here after use. The cleanup at the end closes it again inside a Try.
                MySQLZeilenReader.Close()


            Case "ARTIKELKATEGORIEN"

                ' The total for progress comes from the whole s_categories table, which is also
                ' what the paging below reads.
                Zeilenanzahl = MySQLGetRecordcount("s_categories", "")
                BGWrueckmeldung.Rekordanzahl = Zeilenanzahl
                BGWrueckmeldung.Labeltext = "Shopware Artikelkategorien"


                Protokoll.WriteEntryProcedure(Zeilenanzahl.ToString & " " & BGWrueckmeldung.Labeltext, 999)

                Counteri = 0
                schleifendurchlauf = 0
                Do
                    ' Pages through s_categories with the same offset scheme as the articles.
                    SQLStatement = "SELECT id,changed from s_categories"
                    SQLStatement &= " Limit " & (schleifendurchlauf * readstep).ToString & "," & readstep.ToString & ";"

                    Protokoll.WriteEntry("***********************     Shopware Artikelkategorien in Zwischentabelle: Durchlauf: " & schleifendurchlauf.ToString & "     ***********************", 999)
                    Protokoll.WriteEntry("Es werden ab dem " & (schleifendurchlauf * readstep).ToString & ". Datensatz nun " & readstep.ToString & " Datesätze eingelesen.", 999)
                    Counteri = 0
                    MySQLFillDataset("S_CATEGORIES", 370, "", SQLStatement, "")

                    If MySQLDataset.Tables("S_CATEGORIES").Rows.Count = 0 Then Exit Do

                    SQLStatement = "INSERT INTO SYNC_s_categories (SWID,LTZAEND) "
                    Statement = SQLStatement

                    For Each DR As DataRow In MySQLDataset.Tables("S_CATEGORIES").Rows
                        Counteri += 1
                        ' Despite its name, ChangeZeit holds the category id here; it is written
                        ' as SWID.
                        ChangeZeit = CLng(DR("id"))

                        SWChangeZeit = DR("changed").ToString
                        ' MySQL zero dates arrive as this text and are replaced by a fixed valid
                        ' date before insertion.
                        If SWChangeZeit = "00.00.0000 00:00:00" Then SWChangeZeit = "01.01.1900 00:00:00"

                        SQLStatement &= " select "
                        'SWID (eigentliche ID aus dem Shop), z.B: 12
                        SQLStatement &= ChangeZeit.ToString & ","

                        'Änderungszeitpunkt
                        SQLStatement &= "'" & SWChangeZeit & "'"

                        SQLStatement &= " FROM RDB$DATABASE UNION ALL "

                        If Counteri Mod 120 = 0 Then
                            Try
                                SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
                                Protokoll.WriteEntry(SQLStatement, 10)
                            Catch ex As Exception
                                Meldung = "Ein Fehler ist aufgetreten beim Versuch ARTIKELKategorien aus dem Shop in die Zwischentabelle zu laden: " & ex.Message & vbCrLf
                                Meldung &= SQLStatement
                                Protokoll.WriteErrorEntry(Meldung)
                            End Try
                            SQLStatement = Statement
                        End If
                        If Counteri Mod 500 = 0 Or Counteri = 0 Then

                            BGWrueckmeldung.Counter = (Counteri + schleifendurchlauf * readstep)
                            BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                            BGWrueckmeldung.Rekordanzahl = Zeilenanzahl
                            BGWSWSynceinlesen.ReportProgress(CInt(((Counteri + schleifendurchlauf * readstep) * 100 / Zeilenanzahl)), BGWrueckmeldung)

                        End If

                        If BGWSWSynceinlesen.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next

                    If Not SQLStatement = Statement Then
                        SQLStatement = Left(SQLStatement, SQLStatement.Length - 11) & ";"
                        Protokoll.WriteEntryProcedure(SQLStatement, 10)
                        If Not FBExecuteSQLNonQuery(SQLStatement, Nothing, "") Then
                            Protokoll.WriteErrorEntry("Der SQL Befehl zum Füllen der internen Artikelkategoriedatenbank hat einen Fehler zurückgegeben (Mehr Info bei maximaler Protokollierung!)")
                        End If
                    End If

                    BGWrueckmeldung.Counter = (Counteri + schleifendurchlauf * readstep)
                    BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                    BGWrueckmeldung.Rekordanzahl = Zeilenanzahl
                    BGWSWSynceinlesen.ReportProgress(CInt(((Counteri + schleifendurchlauf * readstep) * 100 / Zeilenanzahl)), BGWrueckmeldung)

                    'Wenn der Durchlauf des Komplettdurchganges vorbei ist und der 10000er Datenpool durchgeschleift wurde, dann prüft man am Besten die Größe des Durchlaufs.

                    If Counteri <> readstep Then Exit Do 'Beim 1. Durchlauf muss Counteri auf readstep stehen, sonst ist dies der letzte Schleifendurchlauf. Wir sind ja im Shop von 1-x. 
                    schleifendurchlauf += 1
                Loop

                ' Links each shop category to its BP number through the SWID stored in
                ' sync_n_artikelkategorien. Categories without a partner get NULL from the
                ' subquery, which the next UPDATE turns into 0.
                SQLStatement = "Update sync_s_categories set sync_s_categories.CHANGE ='0', sync_s_categories.bpkatid = " & vbCrLf
                SQLStatement &= " (SELECT nr FROM  sync_n_artikelkategorien WHERE" & vbCrLf
                SQLStatement &= " sync_s_categories.swid=sync_n_artikelkategorien.swid);"
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")

                'Null Werte entfernen beim Ändern der Kategorien mit der BAZPATH Routine.

                SQLStatement = "Update SYNC_S_CATEGORIES set BPKatID=0 where sync_s_categories.bpkatid is null;"
                ' Turns the NULLs left by the subquery into 0, so the path matching below can
                ' select these rows with bpkatid <= 0.
                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")

                ' Categories not linked by ID are matched by path instead: the shop's full path
                ' description is compared with the BAZPATH stored on the N side.
                SQLStatement = "Select * from sync_s_categories where sync_s_categories.bpkatID<=0;"

                FBFillDataset("sync_s_categories", 210, "", SQLStatement, "", Nothing, Nothing)

                For Each DRN In FBDataset.Tables("sync_s_categories").Rows

                    ' "ROOT" or an empty description means the top node or no path, and no match
                    ' is attempted.
                    fullpathid = MYSQL_GetFullPath_Description(CLng(DRN("SWID")))

                    If Not (fullpathid.ToUpper = "ROOT" Or fullpathid = "") Then
                        'Sonderzeichen löschen
                        fullpathid = Replace(fullpathid, Chr(34), Chr(34) + Chr(34))
                        fullpathid = Replace(fullpathid, "'", "''")

                        SQLStatement = "select nr from sync_n_artikelkategorien where sync_n_artikelkategorien.bazpath='" & fullpathid & "';"

                        ' FBGetLongVALUE returns the category number whose BAZPATH equals the
                        ' escaped path; a result of 0 or less means no match.
                        bpkatnr = FBGetLongVALUE(SQLStatement, Nothing)
                        ' On a match the link is written in three places: SWID in the N table,
                        ' BPKatID in the S table and the shop-ID field of the BP category record.
                        If bpkatnr > 0 Then

                            'Update vornehmen in der internen FB Datenbank
                            SQLStatement = "update sync_n_artikelkategorien set swid=" & DRN("SWID").ToString & " where sync_n_artikelkategorien.nr=" & bpkatnr
                            FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
                            SQLStatement = "update sync_s_categories set BPKatID=" & bpkatnr.ToString & " where sync_s_categories.swid=" & DRN("SWID").ToString
                            FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
                            'SWID im büro+ aktualisieren

                            BPArtikelkategorien.Indices("Nr").Select()

                            BPArtikelkategorien.SetKey()
                            BPArtikelkategorien.Fields("Nr").AsInteger = CInt(bpkatnr)

                            BPArtikelkategorien.GotoKey()

                            'Vorherige und neue SWID
                            If IntegerNotDBNull(BPArtikelkategorien.Fields(BPKategorieIDFeldname).Value, 0) <> CInt(DRN("SWID")) Then

                                ' The BP record is edited and posted only when its stored shop ID
                                ' differs from the shop category ID.
                                BPArtikelkategorien_Edit()
                                BPArtikelkategorien.Fields(BPKategorieIDFeldname).Value = CInt(DRN("SWID"))


                                BPArtikelkategorien.Post()

                            End If
                        End If

                    End If
                Next
            Case "INDIVPREISE"
                ' Makes sure the timestamp column exists before it is read.
                If Not MySQLFieldExists("s_plugin_pricegroups_prices", "scsw_ltzaend") Then
                    MySQLCreateTableField("s_plugin_pricegroups_prices", "scsw_ltzaend", MySQLFeldtypen.DATETIME, False, True, 0, False, True)
                End If
                ' Fills missing timestamps with a fixed early date, so every price row has a
                ' comparable LTZAEND.
                SQLStatement = "update s_plugin_pricegroups_prices set s_plugin_pricegroups_prices.scsw_ltzaend='1950/01/01' where isnull(s_plugin_pricegroups_prices.scsw_ltzaend);"
                MySQLExecuteSQLNonQuery(SQLStatement, False)

                ' Deletes prices whose article detail no longer exists. This runs before counting,
                ' so the count and the select below see the same rows.
                SQLStatement = " DELETE indi from s_plugin_pricegroups_prices indi left join  s_articles_details on indi.articledetailsID=s_articles_details.ID "
                SQLStatement &= " where s_articles_details.ID is null;"
                MySQLExecuteSQLNonQuery(SQLStatement, False)

                Meldung = "Artikel wurde in allen relevanten Shopware Tabellen entfernt."
                Protokoll.WriteEntryProcedure(Meldung, 10)

                ' The total is taken after the cleanup and serves as the reference for the final
                ' check.
                Zeilenanzahl = MySQLGetRecordcount("s_plugin_pricegroups_prices", "")

                Counteri = 0
                BGWrueckmeldung.Rekordanzahl = Zeilenanzahl
                BGWrueckmeldung.Labeltext = "Shopware abweichende Artikelpreise"
                Protokoll.WriteEntryProcedure(Zeilenanzahl.ToString & " " & BGWrueckmeldung.Labeltext, 999)


                ' AdrNr is the price group's name, and ArtNr the order number of the joined
                ' detail.
                SQLStatement = "SELECT `s_plugin_pricegroups`.`name` as AdrNr,`s_articles_details`.`ordernumber` as ArtNr, s_plugin_pricegroups_prices.scsw_ltzaend "
                SQLStatement &= " FROM  `s_plugin_pricegroups_prices`"
                SQLStatement &= " LEFT OUTER JOIN `s_articles_details` ON (`s_plugin_pricegroups_prices`.`articledetailsID` = `s_articles_details`.`id`)"
                SQLStatement &= " LEFT OUTER JOIN `s_plugin_pricegroups` ON (`s_plugin_pricegroups_prices`.`pricegroup` = `s_plugin_pricegroups`.`id`)"
                SQLStatement &= "  where s_articles_details.ordernumber is not null;"

                Dim cmd2 As New MySqlCommand(SQLStatement, MySQLVerbindung)

                ' Same busy-flag protocol and double table check as for bundles; a failed
                ' ExecuteReader leaves the reader Nothing and skips the loading block.
                While MYSQL_EXECUTE
                    Threading.Thread.Sleep(10)
                End While


                Try
                    If Not Mysql_CheckTableState() Then
                        If Not Mysql_CheckTableState() Then
                            Protokoll.WriteErrorEntry("Fataler Fehler - die Mysql Verbindung ist gestört - hier wird abgebrochen.")
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    MYSQL_EXECUTE = True
                    MySQLZeilenReader = cmd2.ExecuteReader
                    MYSQL_EXECUTE = False
                Catch ex As Exception
                    MYSQL_EXECUTE = False
                    MySQLZeilenReader = Nothing
                End Try


                Counteri = 0
                ' anzahlDoppelt counts both rows with an empty address or article and repeated
                ' pairs, so Counteri + anzahlDoppelt should equal Zeilenanzahl.
                Dim anzahlDoppelt As Long = 0


                If Not IsNothing(MySQLZeilenReader) Then
                    ' array2Kat holds the "AdrNr#ArtNr" keys already inserted in this run; only
                    ' the first row of each pair is written.
                    array2Kat.Clear()
                    SQLStatement = "INSERT INTO SYNC_S_INDIVPREISE (ADRNRARTNR,ADRNR,ARTNR,CHANGE,LTZAEND) "
                    Statement = SQLStatement

                    While MySQLZeilenReader.Read

                        AdrNrX = StringNOTDBNull(MySQLZeilenReader("ADRNR"), "").Trim
                        ArtNrX = StringNOTDBNull(MySQLZeilenReader("ArtNr"), "").Trim

                        ' Rows missing either part are counted but not inserted.
                        If AdrNrX = "" Or ArtNrX = "" Then

                            'War eine Preisgruppe ohne Kundennummer. Shopware Standard beim Import. Diese soll nicht mit übernommen werden.
                            anzahlDoppelt += 1

                        ElseIf array2Kat.Contains(AdrNrX & "#" & ArtNrX) Then

                            anzahlDoppelt += 1
                        Else


                            Counteri += 1

                            SQLStatement &= " Select "
                            SQLStatement &= "'" & Replace(AdrNrX, "'", "''") & "#" & Replace(ArtNrX, "'", "''") & "',"
                            SQLStatement &= "'" & Replace(AdrNrX, "'", "''") & "',"
                            SQLStatement &= "'" & Replace(ArtNrX, "'", "''") & "',"
                            SQLStatement &= "'0',"

                            PreisLtzAend = MySQLZeilenReader("scsw_ltzaend").ToString
                            ' A MySQL zero date is replaced by a fixed valid date before
                            ' insertion.
                            If PreisLtzAend = "00.00.0000 00:00:00" Then PreisLtzAend = "01.01.1950 00:00:00"
                            SQLStatement &= "'" & PreisLtzAend & "'"

                            ' This suffix is " UNION ALL" without a trailing space, so the batch
                            ' cuts below remove 10 characters, not 11.
                            SQLStatement &= " FROM RDB$DATABASE UNION ALL"

                            'Nur noch hinzufügen, wenn es nicht schon vorhanden ist.
                            array2Kat.Add(AdrNrX & "#" & ArtNrX)

                            ' Batches of 100 inserted rows.
                            If Counteri Mod 100 = 0 Then

                                SQLStatement = Left(SQLStatement, SQLStatement.Length - 10) & ";"
                                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
                                Protokoll.WriteEntry(SQLStatement, 10)
                                SQLStatement = Statement
                            End If


                        End If



                        BGWrueckmeldung.Counter = Counteri
                        BGWrueckmeldung.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                        ' Progress uses Counteri, i.e. inserted rows only, so skipped rows do not
                        ' move the bar.
                        If Zeilenanzahl > 0 Then BGWSWSynceinlesen.ReportProgress(CInt(Counteri * 100 / Zeilenanzahl), BGWrueckmeldung)

                        If BGWSWSynceinlesen.CancellationPending Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End While

                    If Not SQLStatement = Statement Then
                        SQLStatement = Left(SQLStatement, SQLStatement.Length - 10) & ";"
                        FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
                        Protokoll.WriteEntry(SQLStatement, 10)
                    End If
                    MySQLZeilenReader.Close()
                End If


                Try
                    cmd2.Dispose()
                Catch ex As Exception

                End Try


                ' A mismatch is reported as FEHLER but does not cancel the run.
                If Counteri + anzahlDoppelt <> Zeilenanzahl Then
                    Meldung = "ACHTUNG - es sollten eigentlich " & Zeilenanzahl.ToString & " abweichende Shopware Artikeldatensätze sein - tatsächlich wurden nur " & Counteri.ToString & " eingelesen." & vbCrLf
                    Meldung &= "Führen Sie auf keinen Fall einen Artikelabgleich durch, bevor das Problem nicht behoben ist. Es droht sonst Datenverlust!"
                    Protokoll.WriteErrorEntry("BGWSWSynceinlesenDoWork: " & Meldung)
                    BGWrueckmeldung.Art = BGWProgressArt.FEHLER
                    BGWrueckmeldung.Meldung = Meldung
                    BGWSWSynceinlesen.ReportProgress(0, BGWrueckmeldung)
                End If

        End Select

        ' Closes the shared reader if a case left it assigned. An exception here is logged and
        ' passed on to Programm_Abbruch.
        Try
            If Not IsNothing(MySQLZeilenReader) Then MySQLZeilenReader.Close()
        Catch ex As Exception
            Meldung = "Ein Fehler ist aufgetreten: " & ex.Message
            Protokoll.WriteErrorEntry("BGWSyncEinlesen: " & Meldung)
            Programm_Abbruch()
        End Try
        ' Set only when the worker reaches this point; the completion handler does not read it.
        e.Result = 100
        Try
            If Not IsNothing(MySQLZeilenReader) Then MySQLZeilenReader.Close()
        Catch ex As Exception

        End Try

        Try
            MySQLZeilenReader = Nothing
        Catch ex As Exception

        End Try
        ' Clears the MySQL busy flag at the end of a run that reaches this point, so other users
        ' of the connection can proceed.
        MYSQL_EXECUTE = False

    End Sub

    ''' <summary>
	''' Diese Prozedur zeigt einen Fortschritt der Core-DB Synchronisation (Büro+) am DBSync-Fenster an
	''' </summary>
	''' <param name="e">UserState Bestandteil des Events</param>
	''' <remarks></remarks>
	Private Sub BGWBPSynceinlesen_OnProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWBPSynceinlesen.ProgressChanged


		' Runs on the UI thread. FEHLER adds the message in red to the article status grid.
		Dim TempBGW As BGWProgress = CType(e.UserState, BGWProgress)
		Select Case TempBGW.Art
			Case BGWProgressArt.FEHLER
				Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, TempBGW.Meldung, Meldungsfarbe.rot)
			Case BGWProgressArt.FORTSCHRITTSANZEIGE
				FrmDBSync.PBarFortschritt.Value = e.ProgressPercentage
				' The bar follows every report, but the labels and remaining time change only when
				' Counter is a multiple of 10, e.g. at 500 but not at 505.
				If TempBGW.Counter Mod 10 = 0 Then
					FrmDBSync.LblFortschritt.Text = (TempBGW.Counter.ToString & " / " & TempBGW.Rekordanzahl.ToString)
					' The remaining time is derived from the shared start time together with the
					' record total and the current counter.
					FrmDBSync.LblFortschrittZeit.Text = "Restzeit: " & Restzeitberechnung(Startzeit_Aktueller_Vorgang, TempBGW.Rekordanzahl, TempBGW.Counter)
					FrmDBSync.Refresh()
				End If
		End Select


	End Sub
	Private Sub BGWSWSynceinlesen_OnProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWSWSynceinlesen.ProgressChanged
		Dim TempBGW As BGWProgress = CType(e.UserState, BGWProgress)
		' The bar is also set for FEHLER reports, which are sent with 0 percent.
		FrmDBSync.PBarFortschritt.Value = e.ProgressPercentage
		' A counter of 1 also refreshes the labels, in addition to every multiple of 10.
		If TempBGW.Counter Mod 10 = 0 Or TempBGW.Counter = 1 Then
			FrmDBSync.LblFortschritt.Text = TempBGW.Counter.ToString & " / " & TempBGW.Rekordanzahl.ToString
			FrmDBSync.LblFortschrittZeit.Text = "Restzeit: " & Restzeitberechnung(Startzeit_Aktueller_Vorgang, TempBGW.Rekordanzahl, TempBGW.Counter)
		End If

		' Errors open a modal message box. The visible form is first moved to the left screen
		' edge, inside a Try so that a failure there does not stop the message.
		If TempBGW.Art = BGWProgressArt.FEHLER Then
			Try
				If FrmDBSync.Visible = True Then FrmDBSync.Left = 0
			Catch ex As Exception

			End Try

			MessageBox.Show(TempBGW.Meldung, "ACHTUNG!", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), False)
		End If
	End Sub
	''' <summary>
	''' Decides whether the sync should be offered. It never is when the program was started with
	''' "dbsync" or the interval is 0 days. Otherwise it is offered when the last sync plus the
	''' interval is not later than now, e.g. with an interval of 7 days, a last sync 8 days ago
	''' gives True and 3 days ago gives False.
	''' </summary>
	Public Function DBSyncAnzeigen() As Boolean
		Dim Tagegrenze As Integer
		Dim LetzterSyncDatum As Date

		If ProgrammStartParameter = "dbsync" Then Return False
		' The DOUBLE parameter is narrowed to Integer on assignment.
		Tagegrenze = FBGetProgrammParameter("INTERVALLDBSYNCTAGE", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing)

		If Tagegrenze = 0 Then Return False

		LetzterSyncDatum = CDate(FBGetProgrammParameter("DBSyncDatum", FBProgramParameterType.DATE, "APPPARAMETER", Nothing))

		If DateAdd(DateInterval.Day, Tagegrenze, LetzterSyncDatum) > Now Then
			Return False
		Else
			Return True
		End If

	End Function


	Private Sub BGWBPSynceinlesen_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWBPSynceinlesen.RunWorkerCompleted

        ' Shows the bar as full and clears the labels, whether the run succeeded or not.
        FrmDBSync.PBarFortschritt.Value = FrmDBSync.PBarFortschritt.Maximum
        FrmDBSync.LblFortschritt.Text = ""
        FrmDBSync.LblFortschrittZeit.Text = ""

        ' e.Cancelled reflects e.Cancel set in DoWork. The waiting Sync_Tabelle_N_einlesen reads
        ' AbbruchSync once IsBusy has turned False.
        If e.Cancelled Then
            AbbruchSync = True
        End If
    End Sub

    Private Sub BGWSWSynceinlesen_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWSWSynceinlesen.RunWorkerCompleted
        FrmDBSync.PBarFortschritt.Value = FrmDBSync.PBarFortschritt.Maximum
        FrmDBSync.LblFortschritt.Text = ""
        FrmDBSync.LblFortschrittZeit.Text = ""

        If e.Cancelled Then
            AbbruchSync = True
        End If
    End Sub
    ''' <summary>
    ''' Routine vergleicht die Daten in den Synctabellen miteinander und erkennt die Changekennzeichnungen.
    ''' </summary>
    ''' <param name="TVG">Strukturkopf mit den Daten</param>
    Function BP_SW_DBCompare(ByVal TVG As BP_SW_Tabellenvergleich_sync_struct, Optional ByVal Speedlizenz As Boolean = False) As Boolean
        ' Marks the rows of a staging pair with Change codes; TVG names the BP table, the shop
        ' table and the key field of each. Both tables are first reset to '0'. New BP rows then
        ' get 'N', changed BP rows 'C', and shop rows without a BP partner, or whose partner has
        ' WSHOPKZ=0, get 'D'. With Speedlizenz each step is one set-based UPDATE. Otherwise keys
        ' are read through an FbDataReader and written back as UPDATEs OR-chained over 250 keys.
        Dim MYSQL_DR_Artikel As FbDataReader = Nothing
        Dim SQLStatement As String = ""
        Dim SQLStatementBlock As String = ""
        Dim Meldung As String = ""
        Dim BPRecordCount As Integer = 0
        Dim DSRecordcount As Integer = 0
        Dim DRNumber As Integer = 0
        Dim Stop1 As New Stopwatch

        'Weg mit dem Datum 00:00:00 Uhr für die Synchronisation. 

        If TVG.Prüfdatum_String = "" Then TVG.Prüfdatum_String = "1900.1.1"
        ' For a check date at midnight, shop rows with exactly that LTZAEND are set to NULL, which
        ' step 2 then treats as changed, and the check date moves back one day.
        If CDate(TVG.Prüfdatum_String).ToLongTimeString = "00:00:00" Then
            SQLStatementBlock = "Update  " & TVG.SWTabellenname & " set LTZAEND = NULL where " & TVG.SWTabellenname & ".ltzaend='" & TVG.Prüfdatum_String & "';"

            FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
            TVG.Prüfdatum_String = CStr(CDate(TVG.Prüfdatum_String).AddDays(-1))
        End If

        Meldung = TVG.BPTabellenname & " wird gegengeprüft mit der Shoptabelle: " & TVG.SWTabellenname
        Protokoll.WriteEntryProcedure(Meldung, 999)
        'Alle Sätze in der Tabelle '0' setzen
        SQLStatementBlock = "Update " & TVG.BPTabellenname & " set Change = '0';"
        Protokoll.WriteEntryProcedure(SQLStatementBlock, 10)
        ' Every row starts at '0', so codes from an earlier comparison cannot survive into this
        ' one.
        FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
        SQLStatementBlock = "Update " & TVG.SWTabellenname & " set Change = '0';"
        FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
        Protokoll.WriteEntryProcedure(SQLStatementBlock, 10)


        ' The counts are logged; only the BP count influences the flow.
        DSRecordcount = FBGetRecordcount(TVG.SWTabellenname, "", Nothing)

        BPRecordCount = FBGetRecordcount(TVG.BPTabellenname, "", Nothing)
        Protokoll.WriteEntryProcedure("Datensätze Shopware Tabelle: " & TVG.SWTabellenname & ": " & DSRecordcount.ToString, 999)
        Protokoll.WriteEntryProcedure("Anzahl Datensätze büro+ Tabelle: " & TVG.BPTabellenname & ": " & BPRecordCount.ToString, 999)

        ' With an empty BP table only steps 3 and 4 run, and step 3 then marks every shop row 'D'.
        If Not BPRecordCount = 0 Then

            '      Erste Suche -  BP und Shop haben passende Artikelnummer und IDX -  Neue Datensätze im Büro +
            If Not ReCheckFBConnection() Then
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                Return False
            End If
            ' Each step is timed separately for the log.
            Stop1.Reset()
            Stop1.Start()

            If Speedlizenz Then

                ' Step 1 (speed): BP rows flagged for the web shop whose key has no shop partner
                ' become 'N'.
                SQLStatement = "UPDATE " & TVG.BPTabellenname & " set " & TVG.BPTabellenname & ".Change='N' where "
                SQLStatement &= "(" & TVG.BPTabellenname & "." & TVG.BPFeldname & ") not in ("
                SQLStatement &= "Select " & TVG.SWFeldname & " from " & TVG.SWTabellenname & ") and " & TVG.BPTabellenname & ".WSHOPKZ=1;"

                Protokoll.WriteEntry("###############   1.  Vergleich (Speed) Alle neuen büro+ " & TVG.BPTabellenname & " erkennen #############", 10)
                Protokoll.WriteEntry(SQLStatement, 10)
                Protokoll.WriteEntry("############################", 10)

                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")

            Else

                ' Step 1 without speed: the LEFT JOIN with a NULL partner key selects BP keys that
                ' have no shop partner, restricted to WSHOPKZ=1.
                SQLStatement = "SELECT  " & TVG.BPTabellenname & "." & TVG.BPFeldname
                SQLStatement &= " FROM " & TVG.BPTabellenname
                SQLStatement &= " LEFT JOIN " & TVG.SWTabellenname
                SQLStatement &= " ON " & TVG.BPTabellenname & "." & TVG.BPFeldname
                SQLStatement &= " = " & TVG.SWTabellenname & "." & TVG.SWFeldname
                SQLStatement &= " WHERE ((( " & TVG.BPTabellenname & ".WSHOPKZ)=1) AND"
                SQLStatement &= " (( " & TVG.SWTabellenname & "." & TVG.SWFeldname & ") Is Null))"

                Protokoll.WriteEntry("###############   1.  Vergleich  Alle neuen büro+ " & TVG.BPTabellenname & " erkennen #############", 10)
                Protokoll.WriteEntry(SQLStatement, 10)
                Protokoll.WriteEntry("############################", 10)


                ' FB_EXECUTE is the Firebird busy flag. The code waits in 10 ms steps, sets the
                ' flag and opens the reader; on an exception the flag is cleared and the reader
                ' stays Nothing, which skips the update block.
                Dim myCommand As New FbCommand(SQLStatement, FB_Tabellen)


                'FB_Tabellen öffnen - nicht schließen!
                While FB_EXECUTE
                    Threading.Thread.Sleep(10)
                End While

                FB_EXECUTE = True
                Try
                    ' Opens the reader on the shared FB_Tabellen connection.
                    MYSQL_DR_Artikel = myCommand.ExecuteReader()
                Catch ex As Exception
                    FB_EXECUTE = False
                End Try

                DRNumber = 0

                If Not IsNothing(MYSQL_DR_Artikel) Then

                    ' Keys are appended as (table.key = 'value') or ... with quotes doubled.
                    SQLStatementBlock = "Update " & TVG.BPTabellenname & " set Change = 'N' where "
                    SQLStatement = SQLStatementBlock
                    Do While MYSQL_DR_Artikel.Read
                        SQLStatementBlock &= "(" & TVG.BPTabellenname & "." & TVG.BPFeldname & " = '" & Replace(MYSQL_DR_Artikel(TVG.BPFeldname).ToString.Trim, "'", "''") & "') or "
                        DRNumber += 1
                        ' Every 250 keys the trailing "or " is cut, ";" added and the UPDATE sent.
                        ' E.g. 600 keys produce statements for 250, 250 and 100 keys.
                        If DRNumber Mod 250 = 0 Then
                            SQLStatementBlock = Left(SQLStatementBlock, SQLStatementBlock.Length - 3) & ";"
                            FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
                            SQLStatementBlock = SQLStatement
                        End If
                        If DRNumber Mod 1000 = 0 Then
                            Meldung = DRNumber.ToString & " neue Datensätze schon gefunden..."
                            Protokoll.WriteEntry("BP_SW_DBCOMPARE: " & Meldung, 999)
                        End If
                    Loop
                    ' Sends the remaining keys.
                    If Not SQLStatementBlock = SQLStatement Then
                        SQLStatementBlock = Left(SQLStatementBlock, SQLStatementBlock.Length - 3) & ";"
                        FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
                        SQLStatementBlock = SQLStatement
                    End If


                    MYSQL_DR_Artikel.Close()
                    ' The flag is released only after the reader has been closed.
                    FB_EXECUTE = False
                    Try
                        myCommand.Dispose()
                    Catch ex As Exception

                    End Try

                    Protokoll.WriteEntryProcedure("Tabelle: " & TVG.BPTabellenname & ": " & DRNumber.ToString & " neue Datensätze im büro+ gefunden. (evtl. Haupt- und/oder Bundleartikel dabei)", 999)
                End If

            End If

            ' The timing is logged only when the step actually ran.
            If Speedlizenz OrElse Not IsNothing(MYSQL_DR_Artikel) Then
                Meldung = "1. Zeit: alle neuen Daten aus büro+ erkennen: " & Stop1.ElapsedMilliseconds.ToString & "ms"
                Protokoll.WriteEntry(Meldung, 10)
            End If

            '2.Suche -  BP und Shop haben passende Artikelnummern - aber in verschiedenen Changezeiten.
            If Not ReCheckFBConnection() Then
                Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                Return False
            End If
            Stop1.Reset()
            Stop1.Start()
            DRNumber = 0

            If Speedlizenz Then

                ' Step 2 (speed): a BP row is changed when its partner's timestamp differs by more
                ' than 999 ms or is NULL. E.g. 1500 ms apart marks it 'C', 800 ms does not.
                SQLStatement = "UPDATE " & TVG.BPTabellenname
                SQLStatement &= " SET " & TVG.BPTabellenname & ".CHANGE='C' where (" & TVG.BPTabellenname & "." & TVG.BPFeldname & ") IN ("
                SQLStatement &= " SELECT " & TVG.BPTabellenname & "." & TVG.BPFeldname & " FROM " & TVG.BPTabellenname & "," & TVG.SWTabellenname & " WHERE "
                SQLStatement &= " ((" & TVG.BPTabellenname & "." & TVG.BPFeldname & "=" & TVG.SWTabellenname & "." & TVG.SWFeldname & ")"
                SQLStatement &= " AND (abs(Datediff(millisecond," & TVG.BPTabellenname & ".LTZAEND," & TVG.SWTabellenname & ".LTZAEND))>999))"

                SQLStatement &= " OR "

                SQLStatement &= " ((" & TVG.BPTabellenname & "." & TVG.BPFeldname & "=" & TVG.SWTabellenname & "." & TVG.SWFeldname & ") AND "
                SQLStatement &= " (" & TVG.SWTabellenname & ".LTZAEND is null)));"

                Protokoll.WriteEntry("###############   2. Vergleich (Speed) Alle geänderten büro+ Daten erkennen #############", 10)
                Protokoll.WriteEntry(SQLStatement, 10)
                Protokoll.WriteEntry("############################", 10)

                FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
            Else

                ' Same change rule as the speed variant, read key by key. GROUP BY returns each
                ' key once even if it matches several shop rows.
                SQLStatement = "Select " & TVG.BPTabellenname & "." & TVG.BPFeldname & "  FROM  " & TVG.BPTabellenname & ",  " & TVG.SWTabellenname
                SQLStatement &= " WHERE"
                SQLStatement &= " ("
                SQLStatement &= " (( " & TVG.BPTabellenname & "." & TVG.BPFeldname & "= " & TVG.SWTabellenname & "." & TVG.SWFeldname & ")"
                SQLStatement &= " AND"
                SQLStatement &= " (abs(Datediff(millisecond," & TVG.BPTabellenname & ".LTZAEND," & TVG.SWTabellenname & ".LTZAEND))>999 )"
                SQLStatement &= " ) "
                SQLStatement &= " or"
                SQLStatement &= " (( " & TVG.BPTabellenname & "." & TVG.BPFeldname & "= " & TVG.SWTabellenname & "." & TVG.SWFeldname & ")"
                SQLStatement &= " and"
                SQLStatement &= " ( " & TVG.SWTabellenname & ".ltzaend is null))"
                SQLStatement &= " )"
                SQLStatement &= " group by  " & TVG.BPTabellenname & "." & TVG.BPFeldname & ";"

                If Not ReCheckFBConnection() Then
                    Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
                    Return False
                End If

                Protokoll.WriteEntry("###############   2.  Vergleich  Änderungen bei büro+ Daten erkennen #############", 10)
                Protokoll.WriteEntry(SQLStatement, 10)
                Protokoll.WriteEntry("############################", 10)

                Dim myCommand As New FbCommand(SQLStatement, FB_Tabellen)


                'FB_Tabellen öffnen - nicht schließen!
                While FB_EXECUTE
                    Threading.Thread.Sleep(10)
                End While

                FB_EXECUTE = True
                Try
                    MYSQL_DR_Artikel = myCommand.ExecuteReader()
                Catch ex As Exception
                    FB_EXECUTE = False
                End Try


                ' Keys found in step 2 are written back in OR-chained blocks of 250, as in step 1.
                SQLStatementBlock = "Update  " & TVG.BPTabellenname & " set " & TVG.BPTabellenname & ".Change = 'C' where "
                SQLStatement = SQLStatementBlock

                If Not IsNothing(MYSQL_DR_Artikel) Then

                    DRNumber = 0
                    Do While MYSQL_DR_Artikel.Read
                        SQLStatementBlock &= "(" & TVG.BPTabellenname & "." & TVG.BPFeldname & " = '" & Replace(MYSQL_DR_Artikel(TVG.BPFeldname).ToString.Trim, "'", "''") & "') or "
                        DRNumber += 1
                        If DRNumber Mod 250 = 0 Then
                            SQLStatementBlock = Left(SQLStatementBlock, SQLStatementBlock.Length - 3) & ";"
                            FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
                            SQLStatementBlock = SQLStatement
                        End If
                        If DRNumber Mod 1000 = 0 Then
                            Meldung = DRNumber.ToString & " geänderte Datensätze schon gefunden..."
                            Protokoll.WriteEntry("BP_SW_DBCOMPARE: " & Meldung, 999)
                        End If
                    Loop
                    If Not SQLStatementBlock = SQLStatement Then
                        SQLStatementBlock = Left(SQLStatementBlock, SQLStatementBlock.Length - 3) & ";"
                        FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
                        SQLStatementBlock = SQLStatement
                    End If


                    MYSQL_DR_Artikel.Close()
                    FB_EXECUTE = False
                    Try
                        myCommand.Dispose()
                    Catch ex As Exception

                    End Try

                    Protokoll.WriteEntryProcedure("Tabelle: " & TVG.BPTabellenname & ": " & DRNumber.ToString & " geänderte Datensätze im büro+ gefunden.", 999)
                End If

            End If

            If Speedlizenz OrElse Not IsNothing(MYSQL_DR_Artikel) Then
                Meldung = "2. Alle geänderten Daten aus büro+ erkennen: " & Stop1.ElapsedMilliseconds.ToString & "ms"
                Protokoll.WriteEntry(Meldung, 10)

                ' For the manufacturer table the function stops after step 2, so steps 3 and 4
                ' never mark manufacturer shop rows.
                If TVG.BPTabellenname.ToUpper = "SYNC_N_HERSTELLER" Then Return False
            End If

        End If

        '   Suche - BP Artikel kennt diesen Artikel nicht mehr - also SHOPARTIKEL sichern, die es nicht mehr gibt. Changekennzeichen D

        If Not ReCheckFBConnection() Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
            Return False
        End If

        Stop1.Reset()
        Stop1.Start()
        'Shopdaten, die im BP nicht mehr vorhanden sind und gelöscht werden sollen auf D setzen
        If Speedlizenz Then
            ' Step 3 (speed): shop rows whose key no longer exists in the BP table become 'D'.
            SQLStatement = "UPDATE " & TVG.SWTabellenname & " set " & TVG.SWTabellenname & ".Change='D' where "
            SQLStatement &= "(" & TVG.SWTabellenname & "." & TVG.SWFeldname & ") not in "
            SQLStatement &= "(SELECT " & TVG.BPFeldname & " from " & TVG.BPTabellenname & ");"

            Protokoll.WriteEntry("###############   3.  Vergleich (Speed) Shopdaten D setzen, die es nicht mehr gibt #############", 10)
            Protokoll.WriteEntry(SQLStatement, 10)
            Protokoll.WriteEntry("############################", 10)

            FBExecuteSQLNonQuery(SQLStatement, Nothing, "")
        Else

            DRNumber = 0

            ' Step 3 without speed selects shop row IDs rather than keys, and the update below
            ' marks them by ID.
            SQLStatement = "SELECT  " & TVG.SWTabellenname & ".ID "
            SQLStatement &= " FROM  " & TVG.SWTabellenname & " LEFT JOIN  " & TVG.BPTabellenname & " ON  " & TVG.SWTabellenname & "." & TVG.SWFeldname & "= " & TVG.BPTabellenname & "." & TVG.BPFeldname & " "
            SQLStatement &= " WHERE ((( " & TVG.BPTabellenname & "." & TVG.BPFeldname & ") Is Null));"

            Protokoll.WriteEntry("###############   3.  Vergleich  Shopdaten D setzen, die es nicht mehr gibt #############", 10)
            Protokoll.WriteEntry(SQLStatement, 10)
            Protokoll.WriteEntry("############################", 10)


            Dim myCommand As New FbCommand(SQLStatement, FB_Tabellen)


            'FB_Tabellen öffnen - nicht schließen!
            While FB_EXECUTE
                Threading.Thread.Sleep(10)
            End While

            FB_EXECUTE = True
            Try
                MYSQL_DR_Artikel = myCommand.ExecuteReader()
            Catch ex As Exception
                FB_EXECUTE = False
            End Try


            ' Same 250-row OR chaining, here on the numeric ID without quotes.
            SQLStatementBlock = "Update " & TVG.SWTabellenname & " set Change = 'D' where  "
            SQLStatement = SQLStatementBlock
            If Not IsNothing(MYSQL_DR_Artikel) Then

                Do While MYSQL_DR_Artikel.Read

                    ' IDs are numeric and are placed unquoted.
                    SQLStatementBlock &= "(ID = " & MYSQL_DR_Artikel("ID").ToString.Trim & ") or "

                    DRNumber += 1
                    If DRNumber Mod 250 = 0 Then
                        SQLStatementBlock = Left(SQLStatementBlock, SQLStatementBlock.Length - 3) & ";"
                        FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
                        SQLStatementBlock = SQLStatement
                    End If
                    If DRNumber Mod 1000 = 0 Then
                        Meldung = DRNumber.ToString & " gelöschte Datensätze schon gefunden..."
                        Protokoll.WriteEntry("BP_SW_DBCOMPARE: " & Meldung, 999)
                    End If
                Loop
                If Not SQLStatementBlock = SQLStatement Then
                    SQLStatementBlock = Left(SQLStatementBlock, SQLStatementBlock.Length - 3) & ";"
                    FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
                    SQLStatementBlock = SQLStatement
                End If


                MYSQL_DR_Artikel.Close()
                FB_EXECUTE = False
                Try
                    myCommand.Dispose()
                Catch ex As Exception

                End Try

                Protokoll.WriteEntryProcedure("Tabelle: " & TVG.SWTabellenname & ": " & DRNumber.ToString & " zu löschende Datensätze im Shop gefunden.", 999)
            End If

        End If

        If Speedlizenz OrElse Not IsNothing(MYSQL_DR_Artikel) Then
            Meldung = "3. Alle zu löschenden Daten erkennen: " & Stop1.ElapsedMilliseconds.ToString & "ms"
            Protokoll.WriteEntry(Meldung, 10)
        End If

        ' Checks the connection again before step 4.
        If Not ReCheckFBConnection() Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Verbindung zur Datenbank getrennt. SCSWFLEX muss neu gestartet werden", Meldungsfarbe.rot)
            Exit Function
        End If



        ' 4. Suche

        DRNumber = 0


        ' Step 4: shop rows whose BP partner exists but has WSHOPKZ=0 are marked 'D' too. This
        ' runs with and without Speedlizenz.
        SQLStatement = "Select " & TVG.SWTabellenname & "." & TVG.SWFeldname & "," & TVG.SWTabellenname & ".CHANGE From " & TVG.SWTabellenname & " LEFT JOIN " & TVG.BPTabellenname & " ON "
        SQLStatement &= TVG.SWTabellenname & "." & TVG.SWFeldname & " = " & TVG.BPTabellenname & "." & TVG.BPFeldname & " WHERE (((" & TVG.BPTabellenname & ".WSHOPKZ)=0));"


        Protokoll.WriteEntry("###############   4.  Vergleich  Alle Shopartikel markieren, die im Büro+ den Webshophaken nicht mehr haben.  ###########", 10)
        Protokoll.WriteEntry(SQLStatement, 10)
        Protokoll.WriteEntry("############################", 10)


        Dim myCommand3 As New FbCommand(SQLStatement, FB_Tabellen)


        'FB_Tabellen öffnen - nicht schließen!
        While FB_EXECUTE
            Threading.Thread.Sleep(10)
        End While

        FB_EXECUTE = True
        Try
            MYSQL_DR_Artikel = myCommand3.ExecuteReader()
        Catch ex As Exception
            FB_EXECUTE = False
        End Try


        SQLStatementBlock = "Update  " & TVG.SWTabellenname & " set Change = 'D' where  "
        SQLStatement = SQLStatementBlock
        ' If the reader could not be opened, step 4 ends here without marking anything.
        If IsNothing(MYSQL_DR_Artikel) Then Return False
        Do While MYSQL_DR_Artikel.Read

            SQLStatementBlock &= "(" & TVG.SWFeldname & " = '" & Replace(MYSQL_DR_Artikel(TVG.SWFeldname).ToString.Trim, "'", "''") & "') or "

            DRNumber += 1
            If DRNumber Mod 250 = 0 Then
                SQLStatementBlock = Left(SQLStatementBlock, SQLStatementBlock.Length - 3) & ";"
                FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
                SQLStatementBlock = SQLStatement
            End If
            If DRNumber Mod 1000 = 0 Then
                Meldung = DRNumber.ToString & " gelöschte Datensätze schon gefunden..."
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If

        Loop

        If Not SQLStatementBlock = SQLStatement Then
            SQLStatementBlock = Left(SQLStatementBlock, SQLStatementBlock.Length - 3) & ";"
            FBExecuteSQLNonQuery(SQLStatementBlock, Nothing, "")
            SQLStatementBlock = SQLStatement
        End If

        ' Closes the reader before releasing the busy flag, as in the earlier steps.
        MYSQL_DR_Artikel.Close()
        FB_EXECUTE = False
        Try
            myCommand3.Dispose()
        Catch ex As Exception

        End Try


        Protokoll.WriteEntryProcedure("Tabelle: " & TVG.SWTabellenname & ": " & DRNumber.ToString & " zu löschende Datensätze im Shop gefunden. (Webshophaken wurde entfernt im büro+)", 999)

        Meldung = "4. Alle zu löschenden Shopdaten erkennen: " & Stop1.ElapsedMilliseconds.ToString & "ms"
        Protokoll.WriteEntry(Meldung, 10)

    End Function

    ''' <summary>
    ''' Returns False at the first character that is not in the allowed list and logs the article
    ''' number. An empty number skips the loop and passes.
    ''' </summary>
    Function SWArtikelnummercheck(ByVal Artnr As String) As Boolean
        Dim erlaubt As String
        Dim vorhandeneZeichenAbfrage As String
        Dim prüfzeichen As Integer

        ' The list holds digits, upper-case letters and "-", "_" and "." only.
        erlaubt = "01234567890ABCDEFGHIJKLMNOPQRSTUVWXYZ-_."

        For prüfzeichen = 1 To (Len(Artnr))
            vorhandeneZeichenAbfrage = Mid(Artnr, prüfzeichen, 1)
            ' InStr returns 0 when the character does not occur in the allowed list.
            If InStr(erlaubt, vorhandeneZeichenAbfrage) = 0 Then
                Meldung = "Beim Artikel: " & Artnr & " sind Sonderzeichen in der Artikelnummer enthalten, die es bei Artikelnummern nicht geben darf." & vbCrLf
                Meldung &= "Der Artikel wird nicht übernommen."
                Protokoll.WriteErrorEntry("Artikelnummercheck: " & Meldung)
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Ermittelt die Shopware ID der Kategorie
    ''' </summary>
    ''' <param name="BPKatNr">Die Kategorienummer kommt von der bpkatid Spalte. Die verändert sich nicht mehr.</param>
    ''' <returns>SWID</returns>
    Function HashGetSWCategoryID(ByVal BPKatNr As Integer) As Long

        'Funktion stellt sicher, das alle verfügbaren Kategorien vorher eingelesen werden.
        'Falls sie nicht vorher eingelesen waren, werden sie nur hier ermittelt.

        Dim IDX As Long
        ' Zeitstring holds the name of the BP category field for the shop ID, read through the
        ' cached parameter lookup.
        Dim Zeitstring As String = FBHashGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING).ToString

        If IsNothing(BPKatNr) Then Return 0
        ' Lookup order: cache, then sync_s_categories by bpkatid, then the BP category record.
        ' Only non-zero results are cached, so a missing category is looked up again on every
        ' call.
        If HashKategorieID.ContainsKey(BPKatNr) Then
            Return CLng(HashKategorieID(BPKatNr))
        Else
            IDX = FBGetLongVALUE("Select swid from sync_s_categories where sync_s_categories.bpkatid=" & BPKatNr.ToString & ";", Nothing)
            If Not IDX = 0 Then

                HashKategorieID.Add(BPKatNr, IDX)
                Return IDX
            Else
                ' BP fallback: the category is located by Nr, and the field is read only when
                ' GotoKey finds it; otherwise 0 is returned.
                BPArtikelkategorien.First()

                BPArtikelkategorien.Indices("Nr").Select()
                BPArtikelkategorien.SetKey()
                BPArtikelkategorien.Fields("Nr").AsInteger = BPKatNr

                If BPArtikelkategorien.GotoKey() Then
                    IDX = LongNotDBNull(BPArtikelkategorien.Fields(Zeitstring).Value, 0)
                    If Not IDX = 0 Then HashKategorieID.Add(BPKatNr, IDX)

                End If
                Return IDX
            End If

        End If

    End Function

#End Region

#Region "s_articles(_details)_prices --> BP Preise"
    ''' <summary>
    ''' Neuroutine zum Übertragen der Preise
    ''' </summary>
    Public Sub ArtikelPreiseÜbertragen(ByVal ArticleID As Long, ByVal ArticleDetailsID As Long)
        ' Replaces a detail's rows in s_articles_prices. For each price group, a base row and,
        ' when the group has an upper bound, numbered discount tiers are built into one multi-row
        ' INSERT IGNORE. Every value comes from that group's field assignment evaluated with
        ' LL.EvaluateExpression. An evaluation error in any price field stops everything, and no
        ' price is deleted or written.
        Dim Strsql As String = ""
        Dim counter_rabattgruppe As Integer = 0
        Dim Strfeldzuweisungsinhalt As String = ""
        Dim preisint1 As Integer = 0
        Dim preisdoub1 As Double = 0
        Dim preisdoub2 As Double = 0
        Dim preisdoub3 As Double = 0
        Dim Preisto As String = ""
        Dim PreisFehler As Boolean = False

        Dim SCPriceArticleregulationPrice As Double = 0

        ' The regulation_price column is part of the statement only when
        ' SW5_RegulationPrice_Vorhanden is set; the row builder below adds the matching value
        ' under the same condition.
        If SW5_RegulationPrice_Vorhanden = False Then
            Strsql = "INSERT ignore INTO s_articles_prices (articleID,articledetailsID,s_articles_prices.from,s_articles_prices.percent,s_articles_prices.price,s_articles_prices.pricegroup,s_articles_prices.pseudoprice,s_articles_prices.to,s_articles_prices.baseprice) VALUES "
        Else
            Strsql = "INSERT ignore INTO s_articles_prices (articleID,articledetailsID,s_articles_prices.from,s_articles_prices.percent,s_articles_prices.price,s_articles_prices.pricegroup,s_articles_prices.pseudoprice,s_articles_prices.to,s_articles_prices.baseprice,s_articles_prices.regulation_price) VALUES "
        End If
        ' One pass per row of the price-group table in FBDataset; the group key selects the field
        ' assignments and is written as pricegroup.
        For Each DRNrow As DataRow In FBDataset.Tables("PREISGRUPPE").Rows

            'Preisgruppenzuweisung einlesen
            Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpricefrom", DRNrow("PREISGRUPPE").ToString)
            preisint1 = 0
            Try
                ' The from-quantity must evaluate to an integer; DBNull becomes 0.
                preisint1 = IntegerNotDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)
            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpricefrom (ohne Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                Meldung &= "Das Zielfeld ist vom Typ: INTEGER" & vbCrLf
                Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                PreisFehler = True
                ' Exit For leaves the group loop, and PreisFehler then skips the delete and insert
                ' at the end, so the shop keeps its old prices.
                Exit For
            End Try

            'Preiszuordnung aus büro+
            Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpricepercent", DRNrow("PREISGRUPPE").ToString)
            preisdoub1 = 0
            Try
                preisdoub1 = DoubleNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)

            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpricepercent (ohne Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                Meldung &= "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                PreisFehler = True
                Exit For
            End Try

            Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swprice", DRNrow("PREISGRUPPE").ToString)
            preisdoub2 = 0
            Try
                preisdoub2 = DoubleNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)

            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swprice (ohne Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                Meldung &= "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                PreisFehler = True
                Exit For
            End Try

            Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpricepseudo", DRNrow("PREISGRUPPE").ToString)
            preisdoub3 = 0
            Try
                preisdoub3 = DoubleNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)
            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpricepseudo (ohne Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                Meldung &= "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                PreisFehler = True
                Exit For
            End Try

            Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpriceto", DRNrow("PREISGRUPPE").ToString)
            ' Preisto defaults to "beliebig" before evaluation. "99999999" is normalised to
            ' "beliebig" too, so both mean an open upper bound.
            Preisto = "beliebig"
            Try
                Preisto = StringNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), "")

            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpriceto (ohne Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                Meldung &= "Das Zielfeld ist vom Typ: STRING" & vbCrLf
                Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                PreisFehler = True
                Exit For
            End Try

            If Preisto = "99999999" Then Preisto = "beliebig"

            If SW5_RegulationPrice_Vorhanden = True Then
                Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpriceregulation", DRNrow("PREISGRUPPE").ToString)
                SCPriceArticleregulationPrice = 0

                ' An empty regulation-price assignment gives 0 without evaluation. An evaluation
                ' error is logged and 0 is used; unlike the other fields, it does not abort.
                If Not Trim(Strfeldzuweisungsinhalt) = "" Then
                    Try
                        SCPriceArticleregulationPrice = DoubleNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)

                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpriceregulation (ohne Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                        Meldung &= "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                        Meldung &= "Die Zuweisung lautet: '" & Strfeldzuweisungsinhalt & "'" & vbCrLf
                        Meldung &= "Die Fehlermeldung lautet: " & ex.Message & vbCrLf
                        Meldung &= "Als Wert wird nun 0 übertragen."
                        SCPriceArticleregulationPrice = 0
                        Protokoll.WriteErrorEntry(Meldung)
                    End Try

                End If
            End If

            ' Row order follows the column list: articleID, articledetailsID, from, percent,
            ' price, pricegroup, pseudoprice, to, baseprice, and optionally regulation_price.
            Strsql &= "("
            Strsql &= ArticleID.ToString & ","
            Strsql &= ArticleDetailsID.ToString & ","
            ' ToString uses the current culture, so a decimal comma is replaced by a dot for
            ' MySQL, e.g. 12,5 becomes 12.5.
            Strsql &= Replacestr(preisint1.ToString, ",", ".") & ","
            Strsql &= Replacestr(preisdoub1.ToString, ",", ".") & ","
            Strsql &= Replacestr(preisdoub2.ToString, ",", ".") & ","
            ' Text values are escaped with MySqlHelper.EscapeString before quoting.
            Strsql &= "'" & MySqlHelper.EscapeString(DRNrow("PREISGRUPPE").ToString) & "',"
            Strsql &= Replacestr(preisdoub3.ToString, ",", ".") & ","
            Strsql &= "'" & MySqlHelper.EscapeString(Preisto.ToString) & "',"
            ' baseprice is always written as 0.
            Strsql &= "0" 'Basepreis
            If SW5_RegulationPrice_Vorhanden = True Then
                Strsql &= "," & Replacestr(SCPriceArticleregulationPrice.ToString, ",", ".")
            End If

            ' Each row ends with a comma; the last one is removed before execution.
            Strsql &= "),"

            'Wenn Preisto mit "beliebig" beschrieben ist, dann gibt es nur den einen Preissatz und wir können aufhören. 
            If Not Preisto = "beliebig" Then
                'Rabattstaffel vorhanden deshalb jetzt die Schleife für die Rabattstaffel 
                For counter_rabattgruppe = 0 To BPAnzahl_Freigeschalteter_Rabattgruppen

                    'Preisgruppenzuweisung einlesen
                    Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpricefrom" & counter_rabattgruppe.ToString, DRNrow("PREISGRUPPE").ToString)
                    ' Tier loop: every field name gets the tier number as a suffix, e.g.
                    ' s_articles_prices.swpricefrom0 and swprice0. It runs from 0 to
                    ' BPAnzahl_Freigeschalteter_Rabattgruppen inclusive.
                    preisint1 = 0
                    Try
                        preisint1 = IntegerNotDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpricefrom" & counter_rabattgruppe.ToString & " (mit Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                        Meldung &= "Das Zielfeld ist vom Typ: INTEGER" & vbCrLf
                        Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                        Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                        Protokoll.WriteErrorEntry(Meldung)
                        PreisFehler = True
                        ' This Exit For leaves only the tier loop; the PreisFehler check after the
                        ' loop then also leaves the group loop.
                        Exit For
                    End Try

                    ' A tier whose from-quantity evaluates to 0 ends the tiers without writing a
                    ' row.
                    If preisint1 = 0 Then Exit For 'Nichts gefunden - da wir alle durchlaufen wollen abbrechen. 

                    'Preiszuordnung aus büro+
                    Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpricepercent" & counter_rabattgruppe.ToString, DRNrow("PREISGRUPPE").ToString)
                    preisdoub1 = 0
                    Try
                        preisdoub1 = DoubleNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)

                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpricepercent" & counter_rabattgruppe.ToString & " (mit Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                        Meldung &= "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                        Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                        Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                        Protokoll.WriteErrorEntry(Meldung)
                        PreisFehler = True
                        Exit For
                    End Try

                    'Im s_articles_prices auf zwei Dezimalstellen begrenzen, weil es sonst eine riesen Ausgabe im Frontend gibt. 
                    If SWVersionInteger >= 5000 Then
                        ' Only tier percentages are rounded to two decimals, and only for
                        ' SWVersionInteger of 5000 or more; the base row's percent is written
                        ' unrounded.
                        preisdoub1 = Math.Round(preisdoub1, 2)
                    End If

                    Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swprice" & counter_rabattgruppe.ToString, DRNrow("PREISGRUPPE").ToString)
                    preisdoub2 = 0
                    Try
                        preisdoub2 = DoubleNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)

                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swprice" & counter_rabattgruppe.ToString & " (mit Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                        Meldung &= "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                        Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                        Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                        Protokoll.WriteErrorEntry(Meldung)
                        PreisFehler = True
                        Exit For
                    End Try

                    Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpricepseudo" & counter_rabattgruppe.ToString, DRNrow("PREISGRUPPE").ToString)
                    preisdoub3 = 0
                    Try
                        preisdoub3 = DoubleNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpricepseudo" & counter_rabattgruppe.ToString & " (mit Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                        Meldung &= "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                        Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                        Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                        Protokoll.WriteErrorEntry(Meldung)
                        PreisFehler = True
                        Exit For
                    End Try

                    Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpriceto" & counter_rabattgruppe.ToString, DRNrow("PREISGRUPPE").ToString)
                    Preisto = "beliebig"
                    Try
                        Preisto = StringNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), "")
                    Catch ex As Exception
                        Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpriceto" & counter_rabattgruppe.ToString & " (mit Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                        Meldung &= "Das Zielfeld ist vom Typ: STRING" & vbCrLf
                        Meldung &= "Die Zuweisung lautet: " & Strfeldzuweisungsinhalt & vbCrLf
                        Meldung &= "Die Fehlermeldung lautet: " & ex.Message
                        Protokoll.WriteErrorEntry(Meldung)
                        PreisFehler = True
                        Exit For
                    End Try

                    ' Same normalisation as for the base row: the tier whose to-value is open is
                    ' the last one written.
                    If Preisto = "99999999" Then Preisto = "beliebig"

                    If SW5_RegulationPrice_Vorhanden = True Then
                        Strfeldzuweisungsinhalt = HashGetFeldzuweisung("s_articles_prices.swpriceregulation" & counter_rabattgruppe.ToString, DRNrow("PREISGRUPPE").ToString)
                        SCPriceArticleregulationPrice = 0.0

                        If Not Trim(Strfeldzuweisungsinhalt) = "" Then
                            Try
                                SCPriceArticleregulationPrice = DoubleNOTDBNull(LL.EvaluateExpression(Strfeldzuweisungsinhalt, False), 0)

                            Catch ex As Exception
                                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpriceregulation" & counter_rabattgruppe.ToString & " (mit Rabattstaffel) (Preisgruppe: " & DRNrow("PREISGRUPPE").ToString & ") zu machen. " & vbCrLf
                                Meldung &= "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                                Meldung &= "Die Zuweisung lautet: '" & Strfeldzuweisungsinhalt & "'" & vbCrLf
                                Meldung &= "Die Fehlermeldung lautet: " & ex.Message & vbCrLf
                                Meldung &= "Als Wert wird nun 0 übertragen."
                                Protokoll.WriteErrorEntry(Meldung)
                                SCPriceArticleregulationPrice = 0
                            End Try
                        End If
                    End If


                    ' Tier rows use the same column order and number formatting as the base row.
                    Strsql &= "("
                    Strsql &= ArticleID.ToString & ","
                    Strsql &= ArticleDetailsID.ToString & ","
                    Strsql &= Replacestr(preisint1.ToString, ",", ".") & ","
                    Strsql &= Replacestr(preisdoub1.ToString, ",", ".") & ","
                    Strsql &= Replacestr(preisdoub2.ToString, ",", ".") & ","
                    Strsql &= "'" & MySqlHelper.EscapeString(DRNrow("PREISGRUPPE").ToString) & "',"
                    Strsql &= Replacestr(preisdoub3.ToString, ",", ".") & ","
                    Strsql &= "'" & MySqlHelper.EscapeString(Preisto.ToString) & "',"
                    Strsql &= "0" 'Basepreis

                    If SW5_RegulationPrice_Vorhanden = True Then
                        Strsql &= "," & Replacestr(SCPriceArticleregulationPrice.ToString, ",", ".")
                    End If

                    Strsql &= "),"


                    ' After the open-ended tier no further tiers are read.
                    If Preisto = "beliebig" Then Exit For 'Ende
                Next
                ' Propagates a tier error out of the group loop.
                If PreisFehler Then Exit For

            End If
        Next
        ' Rows exist only if Strsql ends with a comma. E.g. with no price-group rows the statement
        ' still ends in "VALUES ", and the else branch logs instead.
        If Not PreisFehler AndAlso Strsql.EndsWith(",") Then
            Strsql = Left(Strsql, Strsql.Length - 1)
            Protokoll.WriteEntryProcedure("Preise: " & vbCrLf & Strsql, 10)
            If Strsql.ToUpper.StartsWith("INSERT INTO") Or Strsql.ToUpper.StartsWith("INSERT IGNORE INTO") Then
                ' The detail's old prices are deleted right before the insert, so the insert fully
                ' replaces them.
                MySQLExecuteSQLNonQuery("Delete from s_articles_prices where articledetailsID=" & ArticleDetailsID.ToString, False)
                MySQLExecuteSQLNonQuery(Strsql, False)
            Else

                Meldung = "Da stimmt was nicht mit der Abfrage die Preise im Shop zu aktualisieren: " & vbCrLf & Strsql
                Protokoll.WriteErrorEntry(Meldung)
            End If
        Else
            Protokoll.WriteEntryProcedure("FEHLER: Die Routine ArtikelPreiseÜbertragen wurde wegen eines Fehlers beendet.", 10)
        End If
    End Sub
#End Region

#Region "s_articles_relationships --> BP Artikelzubehörzuordnung"
    Public Sub Sarticles_relationships_Artikelzuweisung(Optional ByVal HauptartikelID As Long = 0)
        ' Moves accessory links queued in scswflex (swtable 'zubehoer') into
        ' s_articles_relationships. It drops duplicate queue rows, resolves each referenced order
        ' number to an article ID, inserts every resolved pair once and deletes the transferred
        ' queue rows. HauptartikelID > 0 limits each statement to one main article; 0 processes
        ' all.
        Dim Strsql As String
        Dim anzahlUpdates As Integer = 0
        Dim doppeltcheck As New List(Of String)

        Strsql = "DELETE scswflex1 FROM scswflex scswflex1, scswflex scswflex2 " & vbCrLf
        ' The self-join delete keeps the row with the lowest id for each swaid/screference pair.
        Strsql &= " WHERE scswflex1.id > scswflex2.id " & vbCrLf
        Strsql &= " AND scswflex1.swaid = scswflex2.swaid " & vbCrLf
        Strsql &= " and scswflex1.screference=scswflex2.screference " & vbCrLf
        Strsql &= " and scswflex1.swtable='zubehoer'" & vbCrLf
        If HauptartikelID > 0 Then
            Strsql &= " and scswflex1.swaid = " & HauptartikelID.ToString()
        End If

        Strsql &= ";"

        Protokoll.WriteEntryProcedure("evtl. doppelt zugewiesenes Zubehör im büro+ aus der internen Datenbank löschen - im Shopware darf ein Zubehör nur einmalig sein!" & vbCrLf & Strsql, 10)
        MySQLExecuteSQLNonQuery(Strsql, True)

        Strsql = "UPDATE  scswflex AS scswflex1 " & vbCrLf
        Strsql &= "LEFT JOIN " & vbCrLf
        ' The join compares screference with the detail order numbers under utf8_unicode_ci.
        Strsql &= "(SELECT articleid, ordernumber FROM s_articles_details) AS ad ON scswflex1.screference = ad.ordernumber COLLATE utf8_unicode_ci " & vbCrLf
        Strsql &= "SET " & vbCrLf
        Strsql &= "scswflex1.swrefid = ad.articleid " & vbCrLf
        ' Only unresolved rows (swrefid <= 0) are updated, and only where a detail with that order
        ' number exists.
        Strsql &= "where cast(scswflex1.swrefid as signed)<=0 " & vbCrLf
        Strsql &= " and isnull(ad.articleid)=false " & vbCrLf
        Strsql &= " and scswflex1.swtable='zubehoer'"
        If HauptartikelID > 0 Then
            Strsql &= " and scswflex1.swaid = " & HauptartikelID.ToString()
        End If
        Strsql &= ";"
        Protokoll.WriteEntryProcedure("Die Artikel-ID's des zugewiesenen Zubehörs wird eingelesen und in der scswflex Tabelle hinterlegt." & vbCrLf & Strsql, 10)
        MySQLExecuteSQLNonQuery(Strsql, True)

        ' The filter >= 0 includes rows whose swrefid is still 0 as well as resolved ones.
        Strsql = "Select * from scswflex where scswflex.swtable='zubehoer' and cast(scswflex.swrefid as signed)>=0 "
        If HauptartikelID > 0 Then
            Strsql &= " and scswflex.swaid = " & HauptartikelID.ToString()
        End If
        Strsql &= ";"

        ' MySQLDataset table "Zubehör" holds the rows to transfer; swaid and swrefid become
        ' articleID and relatedarticle.
        MySQLFillDataset("Zubehör", 400, "", Strsql, "")

        Strsql = "Insert ignore into s_articles_relationships (articleID,relatedarticle) values "
        anzahlUpdates = 0
        doppeltcheck.Clear()

        For Each DRS As DataRow In MySQLDataset.Tables("Zubehör").Rows
            ' doppeltcheck puts each swaid,swrefid pair into the VALUES list once. INSERT IGNORE
            ' skips rows that clash with existing unique keys instead of failing.
            If Not doppeltcheck.Contains(DRS("swaid").ToString & "," & DRS("swrefid").ToString) Then
                Strsql &= "("
                Strsql &= DRS("swaid").ToString & ","
                Strsql &= DRS("swrefid").ToString
                Strsql &= "),"
                anzahlUpdates += 1
                doppeltcheck.Add(DRS("swaid").ToString & "," & DRS("swrefid").ToString)
            End If
        Next

        If anzahlUpdates > 0 And Strsql.EndsWith(",") Then
            Strsql = Left(Strsql, Strsql.Length - 1)
            MySQLExecuteSQLNonQuery(Strsql, True)
            Protokoll.WriteEntryProcedure("Das Zubehör wurde in die Tabelle s_articles_relationships eingetragen: " & vbCrLf & Strsql, 10)

            ' The queue rows are deleted only after the insert has been sent, using the same
            ' filter as the select.
            Strsql = "Delete from scswflex where scswflex.swtable='zubehoer' and cast(scswflex.swrefid as signed)>=0 "
            If HauptartikelID > 0 Then
                Strsql &= " and scswflex.swaid = " & HauptartikelID.ToString()
            End If
            Strsql &= ";"
            MySQLExecuteSQLNonQuery(Strsql, False)
            Protokoll.WriteEntryProcedure("Aus der scswflex Tabelle wurden die rausgenommen, die bereits zugewiesen wurden." & vbCrLf & Strsql, 10)
        End If
    End Sub
#End Region

    Public Sub Sarticles_similar_Artikelzuweisung(Optional ByVal HauptartikelID As Long = 0)
        ' Same queue-to-table transfer for swtable 'similar' into s_articles_similar. It has no
        ' in-memory pair check and writes nothing to the log.
        Dim Strsql As String
        Dim anzahlUpdates As Integer = 0

        Strsql = "DELETE scswflex1 FROM scswflex scswflex1, scswflex scswflex2 " & vbCrLf
        Strsql &= " WHERE scswflex1.id > scswflex2.id " & vbCrLf
        Strsql &= " AND scswflex1.swaid = scswflex2.swaid " & vbCrLf
        Strsql &= " and scswflex1.screference=scswflex2.screference " & vbCrLf
        Strsql &= " and scswflex1.swtable='similar'" & vbCrLf
        If HauptartikelID > 0 Then
            Strsql &= " and scswflex1.swaid = " & HauptartikelID.ToString()
        End If
        Strsql &= ";"
        MySQLExecuteSQLNonQuery(Strsql, True)


        Strsql = "UPDATE  scswflex AS scswflex1 " & vbCrLf
        Strsql &= "LEFT JOIN " & vbCrLf
        Strsql &= "(SELECT articleid, ordernumber FROM s_articles_details) AS ad ON scswflex1.screference = ad.ordernumber COLLATE utf8_unicode_ci " & vbCrLf
        Strsql &= "SET " & vbCrLf
        Strsql &= "scswflex1.swrefid = ad.articleid " & vbCrLf
        Strsql &= "where cast(scswflex1.swrefid as signed)<=0 " & vbCrLf
        Strsql &= " and isnull(ad.articleid)=false " & vbCrLf
        Strsql &= " and scswflex1.swtable='similar'"
        If HauptartikelID > 0 Then
            Strsql &= " and scswflex1.swaid = " & HauptartikelID.ToString()
        End If
        Strsql &= ";"
        MySQLExecuteSQLNonQuery(Strsql, True)

        Strsql = "Select swaid,swrefid from scswflex where scswflex.swtable='similar' and cast(scswflex.swrefid as signed)>=0 "
        If HauptartikelID > 0 Then
            Strsql &= " and scswflex.swaid = " & HauptartikelID.ToString()
        End If
        Strsql &= ";"

        MySQLFillDataset("Similar", 420, "", Strsql, "")

        Strsql = "Insert ignore into s_articles_similar (articleID,relatedarticle) values "
        anzahlUpdates = 0

        ' Every selected row is appended; duplicate pairs rely on INSERT IGNORE.
        For Each DRS As DataRow In MySQLDataset.Tables("Similar").Rows
            Strsql &= "("
            Strsql &= DRS("swaid").ToString & ","
            Strsql &= DRS("swrefid").ToString
            Strsql &= "),"
            anzahlUpdates += 1
        Next

        ' The queue is cleared only when at least one row was inserted.
        If anzahlUpdates > 0 And Strsql.EndsWith(",") Then
            Strsql = Left(Strsql, Strsql.Length - 1)
            MySQLExecuteSQLNonQuery(Strsql, False)

            Strsql = "Delete from scswflex where scswflex.swtable='similar' and cast(scswflex.swrefid as signed)>=0 "
            If HauptartikelID > 0 Then
                Strsql &= " and scswflex.swaid = " & HauptartikelID.ToString()
            End If
            Strsql &= ";"
            MySQLExecuteSQLNonQuery(Strsql, False)
        End If
    End Sub

    ''' <summary>
    ''' Legt einen Liveartikel an
    ''' </summary>
    ''' <param name="LSP">Strukturvariable mit Liveartikelparametern</param>
    Sub Liveshoppingartikel_anlegen(ByVal LSP As LiveShoppingParameter)
        ' Creates one live-shopping entry per order number. It then links it to the customer
        ' group, the standard and special price, every row of s_core_shops and the article detail.
        ' An existing entry with the same order_number is reused, and all link inserts are INSERT
        ' IGNORE.
        Dim InsertSQL As String
        InsertSQL = "select ID from s_articles_lives where s_articles_lives.order_number='" & Replace(LSP.BPArtNr, "'", "''") & "';"
        Dim LiveShoppingID As Long = MySQLGetIDVALUE(InsertSQL)

        ' A new entry is created only when no entry with this order number exists.
        If LiveShoppingID = 0 Then
            InsertSQL = "INSERT ignore into s_articles_lives (article_id, type, name, active,order_number,max_quantity_enable,max_quantity,valid_from,valid_to,datum,sells)"
            InsertSQL &= " values ("

            InsertSQL &= LSP.SWArticleID.ToString & ","
            ' The entry is stored with type 1, active 1 and the quantity limit switched off with a
            ' maximum of 0.
            InsertSQL &= "1,"

            InsertSQL &= "'" & "SC Sonderpreis Preisgruppe:" & Replace(LSP.Groupkey, "'", "''") & "',"
            InsertSQL &= "1,"
            InsertSQL &= "'" & Replace(LSP.BPArtNr, "'", "''") & "',"
            InsertSQL &= "0,"
            InsertSQL &= "0,"

            ' Dates are formatted as yyyy-MM-dd HH:mm:ss, independent of the current culture.
            InsertSQL &= "'" & LSP.sDateVon.ToString("yyyy-MM-dd HH:mm:ss") & "',"
            InsertSQL &= "'" & LSP.sdatebis.ToString("yyyy-MM-dd HH:mm:ss") & "',"
            InsertSQL &= "'" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "',"
            InsertSQL &= "0)"

            Meldung = "Sonderpreis bei Artikel: " & LSP.BPArtNr & " von: " & LSP.sDateVon.ToString & " bis: " & LSP.sdatebis.ToString _
                        & " Preisgruppe: " & LSP.Groupkey _
                        & " Preis: " & LSP.Sonderpreis
            Protokoll.WriteEntry("Liveshoppingartikel_Anlegen: " & Meldung, 999)

            MySQLExecuteSQLNonQuery(InsertSQL, False)
            ' The new ID comes from MYSQL_LastInsertedId; if it is 0, all link inserts below are
            ' skipped.
            LiveShoppingID = MYSQL_LastInsertedId
        End If
        If Not LiveShoppingID = 0 Then
            'SQL Zuweisung Kundengruppe: 
            InsertSQL = "INSERT ignore INTO s_articles_live_customer_groups (live_shopping_id,customer_group_id) VALUES"

            InsertSQL &= "("
            InsertSQL &= LiveShoppingID.ToString & "," & LSP.CustomerGroupID.ToString
            InsertSQL &= ");"

            MySQLExecuteSQLNonQuery(InsertSQL, False)

            'SQL Zuweisung Kundengruppenpreise: 
            InsertSQL = "INSERT ignore INTO s_articles_live_prices (live_shopping_id,customer_group_id,price,endprice) VALUES"
            'Nach dem Comma darf es bei europäischen Ausgangswerten kein Komma mehr sein. 
            InsertSQL &= "("
            ' Prices are converted with ToString and then have the decimal comma replaced by a
            ' dot.
            InsertSQL &= LiveShoppingID.ToString & "," & LSP.CustomerGroupID.ToString & "," & Replace(LSP.Standardpreis.ToString, ",", ".") & "," & Replace(LSP.Sonderpreis.ToString, ",", ".")
            InsertSQL &= ");"

            MySQLExecuteSQLNonQuery(InsertSQL, False)

            Protokoll.WriteEntryProcedure(InsertSQL, 10)

            'SQL Zuweisung Shop: 
            'Herausfinden, welche Shops vorhanden sind und die einfügen ALLE 
            MySQLFillDataset("s_core_shops", 330, "", "", "")

            ' One shop relation per shop row, with no filter on the shop type.
            For Each DR As DataRow In MySQLDataset.Tables("s_core_shops").Rows
                InsertSQL = "INSERT ignore INTO s_articles_live_shoprelations (live_shopping_id,shop_id) VALUES"

                InsertSQL &= "("
                InsertSQL &= LiveShoppingID.ToString & "," & DR("ID").ToString
                InsertSQL &= ");"

                MySQLExecuteSQLNonQuery(InsertSQL, False)

            Next

            'SQL Zuweisung Kombinationspreise: 
            InsertSQL = "INSERT ignore INTO s_articles_live_stint (live_shopping_id,article_detail_id) VALUES"

            InsertSQL &= "("
            ' Links the entry to the specific article detail.
            InsertSQL &= LiveShoppingID.ToString & "," & LSP.SWArticleDetailID.ToString
            InsertSQL &= ");"

            MySQLExecuteSQLNonQuery(InsertSQL, False)
        End If


    End Sub

    ''' <summary>
    ''' Gibt die Filter-ID 
    ''' </summary>
    ''' <param name="Eigenschaftenset">Der Merkmalname und -satz wird angelegt - wenn nicht vorhanden</param>
    Function HashGetSWFilterID(ByVal Eigenschaftenset As String) As Long
        ' Returns the s_filter ID for a property-set name and creates the filter when it does not
        ' exist. Positive IDs are cached in HashSWFilterID under the unescaped name.
        Dim SQLStatement As String
        SQLStatement = "Select id from s_filter where s_filter.name='" & Replace(Eigenschaftenset, "'", "''") & "';"
        Dim IDX As Long
        ' A cache hit avoids the database entirely.
        If HashSWFilterID.ContainsKey(Eigenschaftenset) Then
            Return CLng(HashSWFilterID(Eigenschaftenset))
        Else
            IDX = MySQLGetLongVALUE(SQLStatement)
            If IDX = 0 Then
                ' New filters get position 0, comparable 1 and sortmode 2. Single and double
                ' quotes are doubled in the name.
                SQLStatement = "Insert ignore into s_filter (name,position,comparable,sortmode) values "
                SQLStatement &= "("

                Dim Temp_articlesName As String = Replacestr(Eigenschaftenset, "'", "''")
                Temp_articlesName = Replacestr(Temp_articlesName, Chr(34), Chr(34) + Chr(34))
                SQLStatement &= "'" & Temp_articlesName & "',"
                SQLStatement &= "0,"
                SQLStatement &= "1,"
                SQLStatement &= "2);"

                MySQLExecuteSQLNonQuery(SQLStatement, False)
                IDX = MYSQL_LastInsertedId
                ' Only positive IDs are cached; if the insert produced no ID, 0 is returned and
                ' the next call tries again.
                If IDX > 0 Then HashSWFilterID.Add(Eigenschaftenset, IDX)
                Return IDX
            Else
                ' Found in the database, so cached for later calls.
                HashSWFilterID.Add(Eigenschaftenset, IDX)
                Return IDX
            End If
        End If

    End Function
    ''' <summary>
    ''' Gibt die Filteroptions ID zurück. Wenn die Option vorher noch nicht angelegt wurde (z.B. Farbe),
    ''' wird sie hier neu angelegt - der Speed ist beachtlich, weil hier die optionsauswahl via MySQL ausgelesen wird. 
    ''' </summary>
    ''' <param name="Artikeleigenschaft">Der s_filter_options.name (z.B. Farbe, Gewicht, Karton, usw. usw. usw.)</param>
    Function HashGetSWFilterOptionID(ByVal Artikeleigenschaft As String) As Long
        ' Returns the s_filter_options ID for a property name and creates the option if needed.
        ' Nothing returns 0 with a log entry.
        Dim IDX As Long = 0
        Dim sqlstatement As String

        If IsNothing(Artikeleigenschaft) Then
            Meldung = "Bei diesem Artikel ist keine Artikelmerkmal angegeben."
            Protokoll.WriteEntry(Meldung, 999)

            Return 0
        End If

        ' Truncated to 255 characters before quotes are doubled and line breaks removed. The cache
        ' key is this processed text.
        Artikeleigenschaft = Left(Artikeleigenschaft, 255)
        Artikeleigenschaft = Artikeleigenschaft.Replace("'", "''")
        Artikeleigenschaft = Artikeleigenschaft.Replace(vbCr, "")
        Artikeleigenschaft = Artikeleigenschaft.Replace(vbLf, "")

        ' Cache first, then the exact lookup, then the insert.
        If HashSWFilterOptionID.ContainsKey(Artikeleigenschaft) Then
            Return CLng(HashSWFilterOptionID(Artikeleigenschaft))
        Else
            ' COLLATE utf8_bin makes the comparison exact, including case, so "Farbe" and "farbe"
            ' become separate options.
            sqlstatement = "Select id from s_filter_options where s_filter_options.name COLLATE utf8_bin='" & Artikeleigenschaft & "';"
            IDX = MySQLGetIDVALUE(sqlstatement)
            If IDX = 0 Then
                ' Below version 5200 the insert also sets the default column to an empty string.
                If SWVersionInteger < 5200 Then
                    sqlstatement = "Insert ignore into s_filter_options (name,filterable,s_filter_options.default) values "
                    sqlstatement &= "("
                    sqlstatement &= "'" & Artikeleigenschaft & "',"
                    sqlstatement &= "1,"
                    sqlstatement &= "'');"
                Else

                    sqlstatement = "Insert ignore into s_filter_options (name,filterable) values "
                    sqlstatement &= "("
                    sqlstatement &= "'" & Artikeleigenschaft & "',"
                    sqlstatement &= "1);"
                End If


                MySQLExecuteSQLNonQuery(sqlstatement, False)
                IDX = MYSQL_LastInsertedId

                If IDX > 0 Then
                    Try
                        ' Hashtable.Add throws when the key already exists; that exception is
                        ' swallowed.
                        HashSWFilterOptionID.Add(Artikeleigenschaft, IDX)
                    Catch ex As Exception

                    End Try

                End If
                Return IDX
            Else
                Try
                    HashSWFilterOptionID.Add(Artikeleigenschaft, IDX)
                Catch ex As Exception

                End Try


                Return IDX
            End If
        End If


    End Function
    ''' <summary>
    ''' Wandelt den FilterWert in eine ValueID um und speichert ihn in der scswflex
    ''' </summary>
    ''' <param name="ArtikelEigenschaftWert">Inhalt des Wertes z.B weiß, grün, rot für Farbe oder 3 Stück für Karton</param>
    ''' <param name="OptionID">ID der Optionsauswahl z.B. Farbe oder Karton</param>
    ''' <returns>Die FilterValueID für den jeweiligen Wert.</returns>
    ''' <remarks></remarks>
    Function HashGetSWFilterValueID(ByVal ArtikelEigenschaftWert As String, ByVal OptionID As Long) As Long
        ' Returns the s_filter_values ID for a value of an option and creates the value when
        ' missing. A Nothing value or OptionID 0 returns 0.
        Dim Sqlstatement As String
        Dim IDX As Long = 0
        If IsNothing(ArtikelEigenschaftWert) Or OptionID = 0 Then
            Meldung = "Bei diesem Artikel ist keine Artikelmerkmal angegeben."
            Protokoll.WriteEntry(Meldung, 999)

            Return 0
        End If

        ' Same clean-up as for option names: 255 characters, doubled quotes, no CR or LF.
        ArtikelEigenschaftWert = Left(ArtikelEigenschaftWert, 255)
        ArtikelEigenschaftWert = ArtikelEigenschaftWert.Replace("'", "''")
        ArtikelEigenschaftWert = ArtikelEigenschaftWert.Replace(vbCr, "")
        ArtikelEigenschaftWert = ArtikelEigenschaftWert.Replace(vbLf, "")


        ' The cache key is OptionID, "-" and the upper-cased value, e.g. "12-ROT" for option 12
        ' and "rot", so cache hits ignore case.
        If HashSWFilterValueID.ContainsKey(OptionID.ToString & "-" & ArtikelEigenschaftWert.ToUpper) Then
            Return CLng(HashSWFilterValueID(OptionID.ToString & "-" & ArtikelEigenschaftWert.ToUpper))
        Else
            ' The database lookup uses the column's own collation, not utf8_bin.
            Sqlstatement = "Select id from s_filter_values where s_filter_values.value='" & ArtikelEigenschaftWert & "' and s_filter_values.optionid=" & OptionID & ";"
            IDX = MySQLGetLongVALUE(Sqlstatement)

            ' New values are inserted with position 0; the insert ID is cached when positive.
            If IDX = 0 Then


                'Scswflex Tabelleneintrag wird später erfolgen.
                Sqlstatement = "Insert ignore into s_filter_values (optionid,value,position) values "
                Sqlstatement &= "("
                Sqlstatement &= OptionID.ToString & ","
                Sqlstatement &= "'" & ArtikelEigenschaftWert & "',"
                Sqlstatement &= "0);"

                MySQLExecuteSQLNonQuery(Sqlstatement, False)

                IDX = MYSQL_LastInsertedId


                If IDX > 0 Then
                    Try
                        HashSWFilterValueID.Add(OptionID.ToString & "-" & ArtikelEigenschaftWert.ToUpper, IDX)

                    Catch ex As Exception

                    End Try

                End If
            Else

                'Update - der Wert könnte sich ja auch geändert haben (Groß-/Kleinschreibung).
                Sqlstatement = "Update s_filter_values set "
                ' When found, the stored value is overwritten with the current spelling, so a
                ' change in upper or lower case reaches the shop.
                Sqlstatement &= " value='" & ArtikelEigenschaftWert & "' where id=" & IDX.ToString & ";"

                MySQLExecuteSQLNonQuery(Sqlstatement, False)

                Try
                    HashSWFilterValueID.Add(OptionID.ToString & "-" & ArtikelEigenschaftWert.ToUpper, IDX)

                Catch ex As Exception

                End Try
            End If
        End If

        ' 0 means the insert returned no ID.
        Return IDX
    End Function

    ''' <summary>
    ''' Gibt eine Liste der Subshops im Shopware zurück
    ''' </summary>
    Public Function GetSubShopIDs() As List(Of Long)
        ' Collects the IDs of every shop whose default flag is not 1, each once. If the query
        ' fails the list is empty.
        Dim SQlstatement = "Select ID from s_core_shops where s_core_shops.default<>1"
        Dim CMD As MySqlCommand
        Dim Liste As New List(Of Long)

        Liste.Clear()


        ' Uses the shared MySQLZeilenReader, which is closed again after reading.
        CMD = New MySqlCommand(SQlstatement, MySQLVerbindung)
        Try
            MySQLZeilenReader = CMD.ExecuteReader
        Catch ex As Exception
            MySQLZeilenReader = Nothing
        End Try

        If Not IsNothing(MySQLZeilenReader) Then
            While MySQLZeilenReader.Read
                ' Contains prevents duplicate IDs in the result.
                If Not Liste.Contains(CLng(MySQLZeilenReader("id"))) Then Liste.Add(CLng(MySQLZeilenReader("id")))
            End While
            MySQLZeilenReader.Close()
        End If
        Try
            CMD.Dispose()
        Catch ex As Exception

        End Try

        Return Liste
    End Function

    ''' <summary>
    ''' Gibt die Übersetzung der Varianten-Ausprägung zurück.
    ''' </summary>
    ''' <param name="AuspraegungNr">Nummer der Ausprägung</param>
    ''' <param name="Subshopid">ID des Subshops</param>
    ''' <returns>Übersetzungstext</returns>
    Function HashGetSWArticleConfiguratorgroupTranslation(ByVal AuspraegungNr As Integer, ByVal Subshopid As Integer) As String
        ' Evaluates the field assignment SCSW_VARAUSPRAEGUNG plus the number for the given subshop
        ' from Feldzuweisungen. It returns "" when there is no assignment, when it is empty or
        ' when evaluation fails.
        Dim sql As String
        Dim LLBefehl As String = ""

        'Zuweisung zur Subshopid einlesen.

        sql = "Select Feldzuweisung from Feldzuweisungen where Feldzuweisungen.Feldname='SCSW_VARAUSPRAEGUNG" & AuspraegungNr.ToString & "' and Feldzuweisungen.subshop=" & Subshopid.ToString & ";"

        ' The fallback text starts with FEHLER, which the check below treats as "no assignment".
        LLBefehl = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)
        ' And evaluates both sides, which is harmless here because both are plain string tests.
        If Not LLBefehl = "" And Not LLBefehl.ToUpper.StartsWith("FEHLER") Then

            Try
                Return CType(LL.EvaluateExpression(LLBefehl, True), String)
            Catch ex As Exception
                Meldung = "Die Übersetzung für die Ausprägung: " & AuspraegungNr.ToString & " für den Subshop mit der ID: " & Subshopid.ToString & " konnte nicht ermittelt werden:" & vbCrLf
                Meldung &= "Zuweisungswunsch: " & LLBefehl & vbCrLf
                Meldung &= ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                Return ""

            End Try
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Writes a translation into s_core_translations as PHP-serialized field data and, for
    ''' articles, rebuilds the row in s_articles_translations. All values are passed as MySQL
    ''' parameters.
    ''' </summary>
    Function SetSCoreTranslation(ByVal objectkey As Long, ByVal objecttype As String, ByVal objectlanguage As String, ByVal objectdata As Hashtable) As Boolean
        Dim DeleteSql As String
        Dim feldliste As String = ""
        Dim mysqlcommand As New MySqlCommand
        Dim statement As String = ""
        Dim objectDataserialisiert As String = ""


        ' For object types other than article and variant, the old translation row is deleted
        ' first. For those two, the insert's ON DUPLICATE KEY UPDATE replaces objectdata.
        If Not objecttype.ToLower = "article" And Not objecttype.ToLower = "variant" Then
            'Package Voucher  Config Configuratorset
            ' Note Esd Payment Static Supplier
            DeleteSql = "delete from s_core_translations where objectkey=@objectkey and objectlanguage=@objectlanguage and objecttype=@objecttype;"
            mysqlcommand = New MySqlCommand(DeleteSql, MySQLVerbindung)
            mysqlcommand.Parameters.AddWithValue("@objectkey", objectkey)
            mysqlcommand.Parameters.AddWithValue("@objectlanguage", objectlanguage)
            mysqlcommand.Parameters.AddWithValue("@objecttype", objecttype)
            MySQLEQWP = MySQLExecuteQueryWithParameter(mysqlcommand, False)
            Try
                mysqlcommand.Dispose()
            Catch ex As Exception

            End Try
        End If

        ' An empty Hashtable serializes to "", in which case nothing is written to
        ' s_core_translations.
        objectDataserialisiert = GetSCoreTranslationString(objectdata)

        If objectDataserialisiert.Length > 0 Then

            ' INSERT IGNORE combined with ON DUPLICATE KEY UPDATE: an existing key has its
            ' objectdata replaced.
            DeleteSql = "Insert ignore into s_core_translations (objecttype,objectdata,objectkey,objectlanguage) values (@objecttype,@objectdata,@objectkey,@objectlanguage) " &
                " ON DUPLICATE KEY UPDATE `objectdata`=VALUES(`objectdata`);"
            mysqlcommand = New MySqlCommand(DeleteSql, MySQLVerbindung)
            mysqlcommand.Parameters.AddWithValue("@objecttype", objecttype)
            mysqlcommand.Parameters.AddWithValue("@objectdata", objectDataserialisiert)
            mysqlcommand.Parameters.AddWithValue("@objectkey", objectkey)
            mysqlcommand.Parameters.AddWithValue("@objectlanguage", objectlanguage)
            MySQLEQWP = MySQLExecuteQueryWithParameter(mysqlcommand, False)
            ' A failed insert is only logged.
            If Not MySQLEQWP.Result Then
                Protokoll.WriteEntry("SetSCoreTranslation: " & MySQLEQWP.Message, 999)
            End If
            ' The logging is wrapped in Try so that a failure to log cannot stop the translation.
            Try
                statement = "SetSCoreTranslation" & vbCrLf
                statement &= "  objecttype: " & objecttype.ToString & vbCrLf
                statement &= "  objectdata: " & objectDataserialisiert & vbCrLf
                statement &= "  ObjectKey: " & objectkey.ToString & vbCrLf
                statement &= "  objectlanguage: " & objectlanguage
                Protokoll.WriteEntry(statement, 10)
            Catch ex As Exception
                Protokoll.WriteEntryProcedure("Fehler beim Versuch die Daten zu protokollieren: " & ex.Message, 10)

            End Try

            Try
                mysqlcommand.Dispose()
            Catch ex As Exception

            End Try
        Else
            Protokoll.WriteEntry("Kein Übersetzungstext gefunden.", 10)
        End If

        Select Case objecttype.ToLower
            Case "article"

                'Updates selbst hineinbasteln
                DeleteSql = "Delete from s_articles_translations where articleID=@articleID and languageID=@languageID;"
                ' Article translations are deleted and then reinserted for the same article and
                ' language.
                mysqlcommand = New MySqlCommand(DeleteSql, MySQLVerbindung)
                mysqlcommand.Parameters.AddWithValue("@articleID", objectkey)
                mysqlcommand.Parameters.AddWithValue("@languageID", objectlanguage)
                MySQLEQWP = MySQLExecuteQueryWithParameter(mysqlcommand, False)
                Try
                    mysqlcommand.Dispose()
                Catch ex As Exception

                End Try

                feldliste = ""

                ' The column list comes from s_articles_translations_Feldnamenliste without id;
                ' each column becomes a parameter named after it.
                statement = "insert ignore into s_articles_translations ("
                For Each Feldname As String In s_articles_translations_Feldnamenliste

                    If Feldname.ToLower <> "id" Then
                        statement &= Feldname & ","
                        feldliste &= "@" & Feldname & ","
                    End If
                Next
                If statement.EndsWith(",") Then statement = Left(statement, statement.Length - 1)

                If feldliste.EndsWith(",") Then feldliste = Left(feldliste, feldliste.Length - 1)

                statement &= ") values (" & feldliste & ");"
                mysqlcommand = New MySqlCommand(statement, MySQLVerbindung)
                ' articleID and languageID are filled from objectkey and objectlanguage, so the
                ' loop below skips them.
                mysqlcommand.Parameters.AddWithValue("@articleID", objectkey)
                mysqlcommand.Parameters.AddWithValue("@languageID", objectlanguage)

                For Each Feldname As String In s_articles_translations_Feldnamenliste
                    If Not (Feldname.ToLower = "id" Or Feldname.ToLower = "articleid" Or Feldname.ToLower = "languageid") Then

                        ' Column-to-key mapping: name from txtArtikel, keywords from txtkeywords,
                        ' description from txtshortdescription, description_long from
                        ' txtlangbeschreibung and shippingtime from txtshippingtime. Missing keys
                        ' give "".
                        If Feldname.ToLower = "name" Then
                            If objectdata.Contains("txtArtikel") Then
                                mysqlcommand.Parameters.AddWithValue("@" & "name", objectdata("txtArtikel"))
                            Else
                                mysqlcommand.Parameters.AddWithValue("@" & "name", "")
                            End If

                        ElseIf Feldname.ToLower = "keywords" Then
                            If objectdata.Contains("txtkeywords") Then
                                mysqlcommand.Parameters.AddWithValue("@" & "keywords", objectdata("txtkeywords"))
                            Else
                                mysqlcommand.Parameters.AddWithValue("@" & "keywords", "")
                            End If
                        ElseIf Feldname.ToLower = "description" Then
                            If objectdata.Contains("txtshortdescription") Then
                                mysqlcommand.Parameters.AddWithValue("@" & "description", objectdata("txtshortdescription"))
                            Else
                                mysqlcommand.Parameters.AddWithValue("@" & "description", "")
                            End If
                        ElseIf Feldname.ToLower = "description_long" Then
                            If objectdata.Contains("txtlangbeschreibung") Then
                                mysqlcommand.Parameters.AddWithValue("@" & "description_long", objectdata("txtlangbeschreibung"))
                            Else
                                mysqlcommand.Parameters.AddWithValue("@" & "description_long", "")
                            End If
                        ElseIf Feldname.ToLower = "shippingtime" Then
                            If objectdata.Contains("txtshippingtime") Then
                                mysqlcommand.Parameters.AddWithValue("@" & "shippingtime", objectdata("txtshippingtime"))
                            Else
                                mysqlcommand.Parameters.AddWithValue("@" & "shippingtime", "")
                            End If
                        ElseIf Feldname.ToLower = "description_clear" Then

                        Else
                            ' Any other column reads "__attribute_" plus its name, e.g. attr1
                            ' reads __attribute_attr1; a missing key gives "".
                            If objectdata.Contains("__attribute_" & Feldname) Then
                                mysqlcommand.Parameters.AddWithValue("@" & Feldname, objectdata("__attribute_" & Feldname))
                            Else
                                mysqlcommand.Parameters.AddWithValue("@" & Feldname, "")
                            End If

                        End If
                    End If
                Next

                ' Executes the rebuilt article translation row.
                MySQLEQWP = MySQLExecuteQueryWithParameter(mysqlcommand, False)

                Try
                    mysqlcommand.Dispose()
                Catch ex As Exception

                End Try


        End Select


    End Function

    ''' <summary>
    ''' Serializes the field table in PHP serialize format for objectdata.
    ''' </summary>
    Function GetSCoreTranslationString(ByVal HashFeldListe As Hashtable) As String

        ' An empty table returns "", which tells SetSCoreTranslation to skip the insert.
        If HashFeldListe.Count = 0 Then
            Return ""
        End If
        Dim Serializer As New Serializer

        Return Serializer.Serialize(HashFeldListe)

    End Function

    Function HashGetSWArticleConfiguratorOptionTranslation(ByVal VariantNr As Integer, ByVal Subshopid As Integer) As String
        ' Same lookup and evaluation as the group translation, for SCSW_VARVARIANTE plus the
        ' variant number.
        Dim sql As String
        Dim LLBefehl As String = ""
        'Einlesen der Zuweisung aus den Zuweisungen

        sql = "Select Feldzuweisung from Feldzuweisungen where feldzuweisungen.feldname='SCSW_VARVARIANTE" & VariantNr.ToString & "' and feldzuweisungen.subshop=" & Subshopid.ToString & ";"

        ' An empty assignment, and the FEHLER fallback when this subshop has none, return "" as in
        ' HashGetSWArticleConfiguratorgroupTranslation.
        LLBefehl = FBGetOneStringValue(sql, "FEHLERFEHLERFEHLER", Nothing)
        If LLBefehl.Trim.Length = 0 OrElse LLBefehl.ToUpper.StartsWith("FEHLER") Then
            Return ""
        End If
        Dim Antwort As String
        ' An evaluation error is logged together with the assignment text, and "" is returned.
        Try
            Antwort = CType(LL.EvaluateExpression(LLBefehl, True), String)

        Catch ex As Exception
            Meldung = "Die Übersetzung für die Variante: " & VariantNr.ToString & " für den Subshop mit der ID: " & Subshopid.ToString & " konnte nicht ermittelt werden: " _
                & ex.Message & "( Zuweisung: " & LLBefehl & ")"
            Protokoll.WriteErrorEntry(Meldung)
            Antwort = ""

        End Try

        Return Antwort

    End Function

End Module
