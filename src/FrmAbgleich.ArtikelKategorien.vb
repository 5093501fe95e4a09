Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

#Region "Artikelkategorien aktualisieren"
    ''' <summary>
    ''' Runs on the worker thread and moves article categories from BPArtikelkategorien into the
    ''' MySQL shop tables in stages. Changed records go into the comparison table
    ''' SYNC_N_ARTIKELKATEGORIEN. Rows marked N or C are then inserted or updated in s_categories,
    ''' together with their attributes, banner and subshop translations. After that, categories
    ''' marked D are deleted, empty parents are repaired and shop root categories are assigned.
    ''' Every cancellation check sets e.Cancel and returns at once. e.Result is set to 100 only when
    ''' the end is reached.
    ''' </summary>
    Private Sub BGWUP_ArtikelKategorien_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWUP_ArtikelKategorien.DoWork
        ' sender is the BackgroundWorker that raised DoWork. It is used for every ReportProgress
        ' call and every CancellationPending check below.
        Dim BW As System.ComponentModel.BackgroundWorker = sender
        Dim SQLstring As String = ""
        Dim MySQLstring As String = ""
        Dim SQLstring2 As String = ""
        Dim SQLstring3 As String = ""
        Dim MySQLstring2 As String

        Dim neu As Boolean = False
        Dim htKatBanner As New System.Collections.Hashtable
        Dim BildName As String = ""
        Dim HTMLText As String = ""

        ' The same BGWProgress variable is refilled before each ReportProgress call. Fields not
        ' set for a report keep the values of an earlier report.
        Dim BGWProgress As New mdlAllgemein.BGWProgress
        Dim htTableShop As New System.Collections.Generic.HashSet(Of String) 'Shopware

        ' Time of the last successful category run. It is the lower bound of the LtzAend range
        ' below and the cutoff for C rows in the selection at 433.
        Dim LTZABGLEICH As Date = FBGetProgrammParameter("SYNCZEIT_KAT_LTZERFOLG", mdlFBDatenbank.FBProgramParameterType.DATE, "APPPARAMETER", Nothing)
        ' Taken before any work starts and stored as the new success time at 1298. Records edited
        ' while this run is busy therefore fall inside the next run's range.
        Dim ltzabgleichNeu As Date = Now
        Dim lastDBSync As Date = FBGetProgrammParameter("DBSYNCDATUM", mdlFBDatenbank.FBProgramParameterType.DATE, "APPPARAMETER", Nothing)
        Dim LtzAend As Date

        Dim AktZähler As Integer = 0
        Dim SWID As Long = 0
        Dim LLFELDER As New System.Collections.Generic.HashSet(Of String)
        Dim SyncKategorienDr As System.Data.DataRow

        Dim vmin2stock As Double = 0
        Dim SEAlias As String = ""
        Dim AnzahlPrüfung As Integer = 0
        Dim DatumWert As DateTime = DateTime.MinValue
        Dim IDVALUE As Long = 0
        Dim UPDATEMYSQL As Boolean = False
        Dim BoolWert As Boolean
        Dim AKCATATTRIBID As Long = 0
        Dim SWID2 As Long = 0
        Dim AKSWID As Long = 0
        Dim BPKATARTIKELNr As Integer = 0
        Dim ParentNr As Integer = 0
        Dim ParentSWID As Long = 0
        Dim ChangeTime As DateTime
        Dim StockWert As Integer
        Dim Typ As String

        Dim htKatShop As New System.Collections.Hashtable
        Dim htKatAttribute As New System.Collections.Hashtable
        Dim htKatAttributeSCSW As New System.Collections.Hashtable
        Dim AddWhereClauseUpdate As String = ""
        Dim SEPfadNeu As String = ""

        Dim ArtikelKategorie_AKKatAktuell As New List(Of Long)
        ArtikelKategorie_AKKatAktuell.Clear()
        ' Shop id of the root category. It is the fallback parent at 818 and is trimmed off the
        ' end of category paths at 830.
        Dim schatid_root As Long = HashGet_scategories_RootID()
        Dim HTUpdateShops As New System.Collections.Hashtable
        ' Built from the ZUWEISUNGSUBSHOP parameter. In the loop at 1277, each key is used as an
        ' s_core_shops id and each value as a category Nr.
        HTUpdateShops = String2Hash(FBHashGetProgrammParameter("ZUWEISUNGSUBSHOP", mdlFBDatenbank.FBProgramParameterType.STRING), "-"c, ";"c, True)
        ' When True, every category is sent again regardless of its change date. The flag is reset
        ' to False at 431, so it takes effect for one run only.
        Dim ReDoArtikelkategorienupload As Boolean = FBGetProgrammParameter("ReDoArtikelkategorienupload", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        ' Name of the BPArtikelkategorien field that stores the shop id. dbcompareSWID is the name
        ' of the index on that field, used to look records up by shop id at 1186 and 1239.
        Dim selFeldinSWID As String = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString()
        Dim dbcompareSWID As String = BPGetIndexSelName(BPTabellenname_Auswahl.ARTIKELKATEGORIEN, "SCSWWSHOPID")

        Dim AnzahlGesamtKat As Integer = 0
        Dim SyncStatus As Integer = 0

        ' When True, the shop cache is never cleared, neither every 20 categories at 1166 nor
        ' after the loop at 1174.
        Dim ShopCacheBleibtLeer As Boolean = FBGetProgrammParameter("ShopCache_Nie_Leeren", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        Dim blnBannerbildHinterlegt As Boolean = False

        Dim intSubShopID As Integer = 0 'Variable welche aus subShopIDs genommen wird, wird für jeden DurchLauf von SubShopIDs neu gesetzt.
        Dim subShopIDs As New List(Of Long) 'Alle definierten Subshops inkl. Default
        Dim listZuweisungenTranlation As New Hashtable

        Dim stopwKat As New Diagnostics.Stopwatch()
        '##################################################################
        Dim BurobpSQLbk As Integer
        ' Variables for the chunked read at 340. Limit carries the row count of each chunk back
        ' from ReadFieldListValuesChunk, and 0 ends the read.
        Dim Limit As Integer = 0
        Dim limitChunk As Short = 10000
        Dim bpUpdateFieldListBuffer As Object
        Dim MyFieldValue() As Object
        Dim ChunkFieldListCount As Integer
        Dim updateFieldListCounterDefault As Integer = 0
        Dim BPSWVergleich As mdlGlobal.BP_SW_Tabellenvergleich_sync_struct

        htKatBanner.Clear()

        ' Any range left over from earlier use is removed, so RecordCount and the new range below
        ' start from the whole table.
        If BPArtikelkategorien.IsRanged Then
            BPArtikelkategorien.CancelRange()
        End If

        AnzahlGesamtKat = BPArtikelkategorien.RecordCount

        LtzAend = LTZABGLEICH

        Protokoll.WriteEntryProcedure("büro+ Artikelkategorien prüfen ab: " & LtzAend.ToString, 999)
        Meldung = AnzahlGesamtKat.ToString & " Artikelkategorien werden geprüft."
        BGWProgress.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgress.DGVStatusmeldung = Meldung
        ' First report: a neutral status line with the number of categories in the whole table,
        ' not just the changed ones.
        BW.ReportProgress(0, BGWProgress)

        BGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        BGWProgress.Counter = 0
        BGWProgress.Rekordanzahl = 0
        BGWProgress.Labeltext = "Artikelkategorien:"
        BW.ReportProgress(0, BGWProgress)


        stopwKat.Reset()
        stopwKat.Start()

        ''####################################################################################################################
        '' TEIL 1 - BÜRO+ Daten -> Vergleichstabelle #######################################################
        ''####################################################################################################################

        BPArtikelkategorien.First()                                    'Datensatz positionieren
        ' Restricts the table to records whose LtzAend lies between the last successful run and
        ' now. Both paths below visit only these records.
        BPArtikelkategorien.Indices("LtzAend").Select()            'Index festlegen
        BPArtikelkategorien.SetRangeStart()                                     'Range Start
        BPArtikelkategorien.Fields("LtzAend").AsDateTime = LtzAend         'Range Start wird gesetzt
        BPArtikelkategorien.SetRangeEnd()                                       'Range End
        BPArtikelkategorien.Fields("LtzAend").AsDateTime = Now         'Range End wird gesetzt
        BPArtikelkategorien.ApplyRange()                                        'Range übernehmen

        ' With the speed module, the records are read in chunks through a field list instead of
        ' one record at a time. Both paths write the same columns into the comparison table and
        ' continue at DoppelteSWIDPruefen.
        If SCSWFlexLizenz.ModulGeschwindigkeit Then
            GoTo Schnelltestkategorienkopierenvariante
        End If
        ''##################################################################
        Do While Not BPArtikelkategorien.Eof

            ' Firebird "update or insert ... matching (NR)" keeps one row per category number.
            ' change is reset to '0' and wshopkz to 1 on every write.
            SQLstring = "update or insert into SYNC_N_ARTIKELKATEGORIEN (nr,swid,ltzaend,wshopkz,change,BazPath,Ebene,Pos) values "
            SQLstring = SQLstring & "("
            SQLstring = SQLstring & BPArtikelkategorien.Fields("Nr").Value.ToString & ","


            SWID = IntegerNotDBNull(BPArtikelkategorien.Fields(selFeldinSWID).Value, -1)
            If SWID = 0 Then
                SWID = -1
            End If
            SQLstring = SQLstring & SWID.ToString & ","
            SQLstring = SQLstring & "'" & BPArtikelkategorien.Fields("LtzAend").Value.ToString & "',"

            SQLstring = SQLstring & "1,"
            SQLstring = SQLstring & "'0',"

            ' Single quotes are doubled so the text stays inside its SQL string literal.
            SQLstring = SQLstring & "'" & Replacestr(StringNOTDBNull(BPArtikelkategorien.Fields("BazPath").Text, ""), "'", "''") & "',"
            ' Ebene is the number of slashes in NRPath. A path such as 1/5/12 gives level 2, which
            ' the ORDER BY at 437 uses to send parents before children.
            SQLstring = SQLstring & CountChars_Zeichenkette(StringNOTDBNull(BPArtikelkategorien.Fields("NRPath").Text, ""), "/").ToString & ","
            SQLstring = SQLstring & IntegerNotDBNull(BPArtikelkategorien.Fields("Index").Value, 0).ToString

            SQLstring = SQLstring & ") matching (NR);"
            FBExecuteSQLNonQuery(SQLstring, Nothing, "")
            ' Cancellation is checked after every row. Rows already upserted stay in the
            ' comparison table.
            If BW.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            End If
            BPArtikelkategorien.Next()

        Loop

        GoTo DoppelteSWIDPruefen
Schnelltestkategorienkopierenvariante:
        ' Columns come back in this order: 0 Nr, 1 shop id field, 2 LtzAend, 3 BazPath, 4 NrPath,
        ' 5 Index. The MyFieldValue indices below depend on that order.
        BurobpSQLbk = BPArtikelkategorien.AcquireFieldList("Nr:String," & selFeldinSWID & ":Integer,LtzAend:DateTime,BazPath:String,NrPath:String,Index:Integer")
        Limit = 0
        Do
            ' Reads at most limitChunk (10000) records of the current range per call. The outer
            ' loop repeats until a call returns Limit 0.
            bpUpdateFieldListBuffer = BPArtikelkategorien.ReadFieldListValuesChunk(BurobpSQLbk, limitChunk, Limit)
            If Limit = 0 Then
                Exit Do

            End If
            ' Each element of the buffer is an Object array holding one record's field values.
            Dim _bpUpdateFieldListBuffer As System.Array = bpUpdateFieldListBuffer
            ' Indices run from 0 to Limit-1. A full chunk of 10000 rows is processed as elements 0
            ' to 9999.
            ChunkFieldListCount = Limit - 1
            updateFieldListCounterDefault = 0
            Do Until updateFieldListCounterDefault > ChunkFieldListCount
                MyFieldValue = _bpUpdateFieldListBuffer.GetValue(updateFieldListCounterDefault)

                SQLstring = "update or insert into SYNC_N_ARTIKELKATEGORIEN (nr,swid,ltzaend,wshopkz,change,BazPath,Ebene,Pos) values "
                SQLstring = SQLstring & "("
                SQLstring = SQLstring & "'" & MyFieldValue(0).ToString & "',"

                ' Same mapping as the record path: a missing or zero shop id becomes -1.
                SWID = LongNotDBNull(MyFieldValue(1), 0)
                If SWID = 0 Then
                    SWID = -1
                End If
                SQLstring = SQLstring & SWID.ToString & ","
                SQLstring = SQLstring & "'" & MyFieldValue(2).ToString & "',"

                SQLstring = SQLstring & "1,"
                SQLstring = SQLstring & "'0',"
                ' Unlike the record path, this path strips HTML from BazPath before doubling the
                ' quotes.
                SEAlias = MyFieldValue(3).ToString()
                SEAlias = StripHTML(SEAlias)
                SEAlias = Replacestr(SEAlias, "'", "''")

                SQLstring = SQLstring & "'" & SEAlias & "',"
                SQLstring = SQLstring & CountChars_Zeichenkette(MyFieldValue(4).ToString().Trim(), "/").ToString() & ","
                SQLstring = SQLstring & MyFieldValue(5).ToString

                SQLstring = SQLstring & ") matching (NR);"
                FBExecuteSQLNonQuery(SQLstring, Nothing, "")
                If BW.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If

                updateFieldListCounterDefault += 1
            Loop


        Loop

DoppelteSWIDPruefen:
        ' A non-empty message from the duplicate check stops the run before anything is written to
        ' the shop. The success time is not stored, so the next run checks the same range again.
        Meldung = mdlSCSWFlex.CheckDoppelteArtikelKategorieSWID()
        If Meldung <> "" Then
            BGWProgress.Art = mdlAllgemein.BGWProgressArt.MESSAGEBOX
            BGWProgress.Meldung = "Protokoll ansehen: " & Meldung
            BW.ReportProgress(0, BGWProgress)
            e.Cancel = True
            Exit Sub
        End If

        'Subshops ermitteln
        subShopIDs.Clear()
        ' Used only for the subshop translations at 1078.
        subShopIDs = GetSubShopIDs()

        MySQLstring2 = "Select ID from s_core_shops where s_core_shops.default=1;"
        MySQLGetIDVALUE(MySQLstring2)

        ' The count is only written to the log.
        AnzahlPrüfung = FBGetRecordcount("SYNC_N_ARTIKELKATEGORIEN", "", Nothing)

        Meldung = AnzahlPrüfung.ToString & " Artikelkategorien in Vergleichstabelle vorhanden."
        Protokoll.WriteEntry(Meldung, 999)

        'Änderungen in den Kategorien ermitteln
        BPSWVergleich.BPTabellenname = "SYNC_N_ARTIKELKATEGORIEN"
        BPSWVergleich.BPFeldname = "NR"
        BPSWVergleich.SWTabellenname = "SYNC_s_categories"
        BPSWVergleich.SWFeldname = "BPKATID"
        BPSWVergleich.Prüfdatum_String = LtzAend
        BP_SW_DBCompare(BPSWVergleich, SCSWFlexLizenz.ModulGeschwindigkeit)

        If ReDoArtikelkategorienupload = True Then
            ' Marks every row not already flagged as C. Together with the missing date condition
            ' at 430, this sends all categories again.
            SQLstring = "Update sync_n_artikelKATEGORIEN set change='C' where change='0';"
            FBExecuteSQLNonQuery(SQLstring, Nothing, "")
            Protokoll.WriteEntry("Alle Kategorien sollen unabhängig von einem Änderungsdatum neu in den Shop geladen werden.", 999)
        End If

        ' Without the redo flag, the condition reads (change='N') or (change='C' And LTZAEND >
        ' last run), so only C rows changed after the last success are taken.
        SQLstring = "Select nr,SWID,change,ltzaend from sync_n_ArtikelKategorien where "
        SQLstring = SQLstring & "("
        SQLstring = SQLstring & " (sync_n_artikelkategorien.change='N')"
        SQLstring = SQLstring & "  or "
        SQLstring = SQLstring & " (sync_n_artikelkategorien.change='C'"
        If ReDoArtikelkategorienupload = True Then
            SQLstring = SQLstring & ")"
            ' The flag is cleared while the query is built, before any category is sent. A cancel
            ' later in this run does not repeat the forced upload.
            FBSetProgrammParameter("ReDoArtikelkategorienupload", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        Else
            SQLstring = SQLstring & " And sync_n_artikelkategorien.LTZAEND > '" & LtzAend.ToString & "')"
        End If

        SQLstring = SQLstring & " )"
        ' Ordering by level and position handles parents before their children. The parent lookup
        ' at 815 then finds a parent's sync_s_categories row written earlier in the same loop.
        SQLstring = SQLstring & " order by sync_n_artikelkategorien.Ebene,sync_n_artikelkategorien.Pos;"

        FBFillDataset("sync_n_ArtikelKategorien", 30, "", SQLstring, "", Nothing, Nothing)

        'Variable für Zuweisungen anlegen
        SQLstring = "SELECT "
        ' Loads the active UP assignments for s_categories, s_categories_attributes and
        ' s_emarketing_banners once, ordered by field name. The per-category passes below each
        ' filter this one table by its target table.
        SQLstring = SQLstring & " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
        SQLstring = SQLstring & " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
        SQLstring = SQLstring & " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"
        SQLstring = SQLstring & " from Feldzuweisungen"
        SQLstring = SQLstring & " where (zielTabelle='s_categories' or Zieltabelle='s_categories_attributes' or Zieltabelle='s_emarketing_banners' ) and Feldzuweisungen.FELDZUWEISUNG<>'' and UPPER(INAKTIV)<>'TRUE' and UPORDOWN='UP' and invisible=0 Order by Feldname;"
        FBFillDataset("Feldzuweisungen_scategories", 94, "", SQLstring, "", Nothing, Nothing)


        ' Number of categories to send. It is also the total for the progress reports at 1160.
        SyncStatus = FBDataset.Tables("SYNC_N_ARTIKELKATEGORIEN").Rows.Count
        If SyncStatus = 1 Then
            Meldung = "1 Artikelkategorie wird hinzugefügt/geändert."
        Else
            Meldung = SyncStatus.ToString & " Artikelkategorien werden hinzugefügt/geändert."
        End If
        BGWProgress.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgress.DGVStatusmeldung = Meldung
        BW.ReportProgress(0, BGWProgress)

        ' With nothing to send, the upload and the cache clearing at 1174 are skipped and the run
        ' goes straight to deletions.
        If SyncStatus = 0 Then
            GoTo KategorienLoeschen
        End If

        htTableShop.Clear()
        htTableShop.Add("s_categories")
        htTableShop.Add("s_categories_attributes")
        htTableShop.Add("s_emarketing_banners")
        htTableShop.Add("s_core_translations")

        LLFELDER.Clear()
        LLFELDER = GetBenötigteZuweisungsVariablen(htTableShop, Nothing, "ARTIKELKATEGORIEN", "", SCSWFlexLizenz.ModulGeschwindigkeit, Nothing)
        LL_Define_Fields("ALLEFELDER", True)

        For Each SyncKategorienDr In FBDataset.Tables("sync_n_ArtikelKategorien").Rows
            StopUhr.Reset()
            StopUhr.Start()
            ' Default change time. It is replaced by a CHANGED assignment at 585 or by the
            ' record's LtzAend at 772 or 782.
            ChangeTime = "01.01.1900"
            BPKATARTIKELNr = SyncKategorienDr.Item("Nr")
            Protokoll.WriteEntryProcedure("-----  Kategorie: " & BPKATARTIKELNr, 10)

            BPArtikelkategorien.Indices("Nr").Select()
            BPArtikelkategorien.SetKey()
            BPArtikelkategorien.Fields("Nr").AsInteger = BPKATARTIKELNr
            ' A category missing from BPArtikelkategorien is logged and skipped. It still counts
            ' toward progress at nextDATASET.
            If Not BPArtikelkategorien.GotoKey Then
                Meldung = "Es gab einen Fehler: Die Kategorie: " & BPKATARTIKELNr.ToString & " kann nicht gefunden werden."
                Protokoll.WriteErrorEntry(Meldung)
                GoTo nextDATASET
            End If

            ' Loads the current record's values so the assignment formulas evaluated below see
            ' this category.
            LL_GetVariables_From_BP("ARTIKELKATEGORIEN", "ARTIKELKATEGORIEN", True, LLFELDER, False, SCSWFlexLizenz.ModulGeschwindigkeit)

            SWID = SyncKategorienDr.Item("SWID")

            ' AKSWID keeps a shop id whose row no longer exists in s_categories. The category is
            ' then inserted and renumbered back to that id at 682.
            AKSWID = 0
            ParentNr = IntegerNotDBNull(BPArtikelkategorien.Fields("ParentNr").Value, 0)

            'Prüfen, ob die Kategorie neu in den Shop muss
            If SyncKategorienDr.Item("CHANGE").ToString = "N" Then

                If SWID > 0 Then
                    MySQLstring = "Select ID from s_categories where s_categories.id=" & SWID.ToString
                    IDVALUE = MySQLGetIDVALUE(MySQLstring)

                    If IDVALUE <> 0 Then
                        neu = False
                    Else
                        AKSWID = SWID
                        SWID = 0
                        neu = True
                    End If

                Else
                    neu = True
                    SWID = 0
                End If

            Else
                ' For a C row, a stored shop id that s_categories does not confirm is cleared in
                ' the BP record and the category is inserted as new. This covers the -1 marker
                ' too.
                If SWID = 0 Then
                    neu = True
                Else
                    MySQLstring = "Select ID from s_categories where s_categories.id=" & SWID.ToString
                    IDVALUE = MySQLGetIDVALUE(MySQLstring)

                    If IDVALUE <> SWID Then
                        SWID = 0
                        BPArtikelkategorien_Edit()
                        BPArtikelkategorien.Fields(selFeldinSWID).Value = 0
                        BPArtikelkategorien.Post()
                        neu = True
                    Else
                        neu = False
                    End If
                End If
            End If

            '####################################################################################################################
            ' TEIL 2 - Vergleichstabelle -> Shopware...
            '####################################################################################################################

            htKatShop.Clear()

            For Each SyncKategoriedatenDr As DataRow In FBDataset.Tables("Feldzuweisungen_scategories").Rows
                ' First pass: only fields targeting s_categories. Fields marked FELDNOUPDATE are
                ' used only when the category is new.
                If SyncKategoriedatenDr.Item("Zieltabelle").ToString.ToUpper <> "S_EMARKETING_BANNERS" AndAlso
                    SyncKategoriedatenDr.Item("Zieltabelle").ToString.ToUpper <> "S_CATEGORIES_ATTRIBUTES" Then

                    If SyncKategoriedatenDr.Item("FELDNOUPDATE").ToString.ToUpper = "TRUE" And neu = False Then
                        GoTo nextCategoryfield
                    End If

                    HTMLText = SyncKategoriedatenDr.Item("Feldzuweisung")

                    ' LL_FXWert is shared by every field evaluation. Each field resets all its
                    ' members before LL_GetFXValue, so no value or error flag carries over from
                    ' the previous field.
                    LL_FXWert.Fehler_erhalten = False
                    LL_FXWert.FeldTyp = SyncKategoriedatenDr.Item("FELDTYP").ToString.ToUpper
                    LL_FXWert.FXFormel = HTMLText
                    LL_FXWert.FXWert = ""
                    LL_FXWert.Meldung = ""
                    LL_FXWert.Zieltabelle = "Artikelkategorien"
                    LL_FXWert.Zieldataset = Nothing
                    LL_FXWert.Feldname = SyncKategoriedatenDr.Item("Feldname").ToString
                    LL_FXWert = LL_GetFXValue(LL_FXWert)
                    ' The Try keeps a failing ToString of the value from stopping the category;
                    ' only the log line is lost.
                    Try
                        Meldung = SyncKategoriedatenDr.Item("Feldname").ToString & " : " & LL_FXWert.FXWert.ToString
                        Protokoll.WriteEntry(Meldung, 10)
                    Catch ex As Exception

                    End Try

                    ' A field whose formula failed is left out of the update, so the shop keeps
                    ' its current value for that column.
                    If LL_FXWert.Fehler_erhalten = True Then
                        GoTo nextCategoryfield
                    End If

                    If LL_FXWert.FeldTyp = "STRING" Then
                        If SyncKategoriedatenDr.Item("HTML").ToString.ToUpper = "TRUE" Then
                            If SyncKategoriedatenDr.Item("HTML_SCHRIFTART").ToString.ToUpper = "TRUE" Then
                                ' STRING fields marked HTML are converted from RTF. The second
                                ' argument follows the HTML_SCHRIFTART flag.
                                LL_FXWert.FXWert = ConvertRTF2HTML(LL_FXWert.FXWert, "TRUE")
                            Else
                                LL_FXWert.FXWert = ConvertRTF2HTML(LL_FXWert.FXWert, "FALSE")
                            End If
                        End If
                    End If


                    If SyncKategoriedatenDr.Item("FELDNAME").ToString.ToUpper = "CHANGED" Then
                        ChangeTime = LL_FXWert.FXWert
                    End If


                    ' The image assignment must start with "(BLOB)". Mid(…, 7) drops that
                    ' six-character prefix, so "(BLOB)bild.jpg" becomes "bild.jpg". A bare
                    ' "(BLOB)" sets mediaID to 0, which removes the current image.
                    If SyncKategoriedatenDr.Item("FELDNAME").ToString = "SCSW_BILD_ALS_KATEGORIEBILD" Then

                        BildName = LL_FXWert.FXWert

                        If BildName.ToUpper.StartsWith("(BLOB)") = False Then
                            Protokoll.WriteErrorEntry("Falsche Zuweisung beim Feld: " & SyncKategoriedatenDr.Item("FELDNAME").ToString & " - die Feldzuweisung fängt nicht mit einem Bildfeld aus büro+ an.")
                            GoTo nextCategoryfield
                        End If

                        If BildName.Length < 7 Then
                            LL_FXWert.Feldname = "mediaID"
                            LL_FXWert.FXWert = 0

                            Protokoll.WriteEntry("Keine Bildbezeichnung beim Kategoriebild hinterlegt vorhandenes Kategoriebild wird entfernt - bitte korrigieren.", 999)
                        Else

                            BildName = Mid(BildName, 7)
                            BildName = BPBildnameKorrektur(BildName, False)
                            'Das Kategoriebild hochladen
                            Dim BBMM As MediaUploadStruct = MedienUploadImage(BPTabellenname_Auswahl.ARTIKELKATEGORIEN, BildName, 1)
                            ' The column is renamed to mediaID and gets the uploaded media id, or
                            ' 0 when the upload gave none.
                            If BBMM.MediaID > 0 Then
                                LL_FXWert.Feldname = "mediaID"
                                LL_FXWert.FXWert = BBMM.MediaID
                            Else
                                LL_FXWert.Feldname = "mediaID"
                                LL_FXWert.FXWert = 0
                            End If

                        End If

                    End If

                    Try
                        ' The first value for a column name wins. Later assignments with the same
                        ' name are ignored.
                        If Not htKatShop.ContainsKey(LL_FXWert.Feldname) Then
                            htKatShop.Add(LL_FXWert.Feldname, LL_FXWert.FXWert)
                        End If
                    Catch ex As Exception

                    End Try

                End If
nextCategoryfield:

                If BW.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If
            Next

            'Attributfelder aus dem Array entfernen, diese werden an geeigneter Stelle behandelt
            Dim attributhasharrayDr As DictionaryEntry
            htKatAttributeSCSW.Clear()
            ' Columns whose names start with SCSW are collected first and removed in a second
            ' loop, because a Hashtable cannot be changed while it is enumerated. They never reach
            ' s_categories.
            For Each attributhasharrayDr In htKatShop
                If attributhasharrayDr.Key.ToString.StartsWith("SCSW") Then
                    htKatAttributeSCSW.Add(attributhasharrayDr.Key, attributhasharrayDr.Value)
                End If
            Next

            For Each attrib As DictionaryEntry In htKatAttributeSCSW
                htKatShop.Remove(attrib.Key)
            Next

            ' An assignment named id sets the shop id to use and is taken out of the column set,
            ' so the UPDATE never writes id itself.
            If htKatShop.ContainsKey("id") Then
                SWID = htKatShop("id")
                htKatShop.Remove("id")
            End If

            If neu Then
                ' The new row's id is kept in MYSQL_LastInsertedId and taken as SWID at 679.
                MYSQL_LastInsertedId = mdlMySQLDatenbank.MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_categories", htKatShop, "")

            Else


                AddWhereClauseUpdate = " where id=" & SWID.ToString & ";"

                IDVALUE = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_categories", htKatShop, AddWhereClauseUpdate)


                ' Any return other than -1 is reported as an error line. The category is still
                ' processed further.
                If IDVALUE <> -1 Then
                    Meldung = "Es gab einen Fehler die aktuelle Kategorie im Shop zu aktualisieren. Protokoll prüfen!"
                    BGWProgress.Art = mdlAllgemein.BGWProgressArt.FEHLER
                    BGWProgress.Meldung = Meldung
                    BW.ReportProgress(0, BGWProgress)
                End If
                Meldung = "Kategorie wurde aktualisiert."


            End If

            If SWID = 0 Then
                SWID = MYSQL_LastInsertedId
            End If

            ' Puts the inserted row back under its previous shop id, with foreign key checks off
            ' just for that UPDATE. For example, an insert given id 120 for AKSWID 57 ends as id
            ' 57, and SWID becomes 57.
            If AKSWID <> 0 And neu = True Then
                MySQLstring = "SET foreign_key_checks = 0;"
                MySQLExecuteSQLNonQuery(MySQLstring, False)
                MySQLstring = "Update s_categories set ID=" & AKSWID & " where ID=" & SWID & ";"
                MySQLExecuteSQLNonQuery(MySQLstring, False)
                MySQLstring = "SET foreign_key_checks = 1;"
                MySQLExecuteSQLNonQuery(MySQLstring, False)
                SWID = AKSWID
            End If

            If ArtikelKategorie_AKKatAktuell.Contains(SWID) = False Then
                ArtikelKategorie_AKKatAktuell.Add(SWID)
            End If

            Protokoll.WriteEntryProcedure(MySQLstring, 10)

            ' Every category needs one attribute row. It is created when missing, and
            ' AKCATATTRIBID holds its id for the UPDATE at 759.
            MySQLstring2 = "Select id from s_categories_attributes where s_categories_attributes.categoryID=" & SWID.ToString
            IDVALUE = MySQLGetIDVALUE(MySQLstring2)

            If IDVALUE = 0 Then
                MySQLstring2 = "Insert ignore into s_categories_attributes (categoryID) values (" & SWID.ToString & ");"
                MySQLExecuteSQLNonQuery(MySQLstring2, False)
                AKCATATTRIBID = MYSQL_LastInsertedId
            Else
                AKCATATTRIBID = IDVALUE
            End If

            htKatAttribute.Clear()
            For Each KatAttributfeldDr As DataRow In FBDataset.Tables("Feldzuweisungen_scategories").Rows
                ' Second pass: only fields targeting s_categories_attributes. Unlike the first
                ' pass, FELDNOUPDATE fields are skipped here for new categories too.
                If KatAttributfeldDr.Item("Zieltabelle").ToString.ToUpper <> "S_EMARKETING_BANNERS" AndAlso
                    KatAttributfeldDr.Item("FELDNOUPDATE").ToString.ToUpper <> "TRUE" AndAlso
                    KatAttributfeldDr.Item("Zieltabelle").ToString.ToUpper <> "S_CATEGORIES" Then

                    HTMLText = KatAttributfeldDr.Item("Feldzuweisung")

                    LL_FXWert.Fehler_erhalten = False
                    LL_FXWert.FeldTyp = KatAttributfeldDr.Item("FELDTYP").ToString.ToUpper
                    LL_FXWert.FXFormel = HTMLText
                    LL_FXWert.FXWert = ""
                    LL_FXWert.Meldung = ""
                    LL_FXWert.Zieltabelle = "Artikelkategorien"
                    LL_FXWert.Zieldataset = Nothing
                    LL_FXWert.Feldname = KatAttributfeldDr.Item("Feldname").ToString
                    LL_FXWert = LL_GetFXValue(LL_FXWert)


                    If LL_FXWert.Fehler_erhalten = True Then
                        GoTo NextSQLQueries
                    End If

                    If LL_FXWert.FeldTyp = "STRING" Then
                        If KatAttributfeldDr.Item("HTML").ToString.ToUpper = "TRUE" Then
                            If KatAttributfeldDr.Item("HTML_SCHRIFTART").ToString.ToUpper = "TRUE" Then
                                LL_FXWert.FXWert = ConvertRTF2HTML(LL_FXWert.FXWert, "TRUE")
                            Else
                                LL_FXWert.FXWert = ConvertRTF2HTML(LL_FXWert.FXWert, "FALSE")
                            End If
                        End If
                    End If

                    Try
                        If Not htKatAttribute.ContainsKey(LL_FXWert.Feldname) Then
                            htKatAttribute.Add(LL_FXWert.Feldname, LL_FXWert.FXWert)
                        End If

                    Catch ex As Exception

                    End Try
                End If
NextSQLQueries:
                If BW.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If
            Next
            ' The attribute UPDATE runs only when at least one value was collected.
            If htKatAttribute.Count <> 0 Then
                AddWhereClauseUpdate = " where id = " & AKCATATTRIBID.ToString & ";"
                IDVALUE = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_categories_attributes", htKatAttribute, AddWhereClauseUpdate)
                If IDVALUE <> -1 Then
                    Meldung = "Es gab einen Fehler die aktuelle Kategorieattribute im Shop zu aktualisieren. Protokoll prüfen!"
                    BGWProgress.Art = mdlAllgemein.BGWProgressArt.FEHLER
                    BGWProgress.Meldung = Meldung
                    BW.ReportProgress(0, BGWProgress)
                End If
                Meldung = "Kategorieattribute wurde aktualisiert."


            End If

            ' Without a CHANGED assignment, the record's own LtzAend is used as the change time
            ' for the sync table.
            If ChangeTime = "1.1.1900" Then
                ChangeTime = DateNOTDBNull(BPArtikelkategorien.Fields("LtzAend").Value, #1/1/1900#)
            End If

            If neu Then
                ' For a new category, the record is found again by Nr and the shop id is stored in
                ' it. ChangeTime is always the record's LtzAend in this branch.
                BPArtikelkategorien.Indices("Nr").Select()
                BPArtikelkategorien.SetKey()
                BPArtikelkategorien.Fields("Nr").AsInteger = BPKATARTIKELNr
                BPArtikelkategorien.GotoKey()


                ChangeTime = DateNOTDBNull(BPArtikelkategorien.Fields("LtzAend").Value, #1/1/1900#)
                BPArtikelkategorien_Edit()
                ' Automatic dating is off around the Post, and LtzAend is set back to its previous
                ' value. Storing the shop id therefore does not change the record's change time.
                ' Dating is switched back on right after.
                BPArtikelkategorien.AutoSetSatzDatum = False
                BPArtikelkategorien.Fields(selFeldinSWID).Value = SWID

                BPArtikelkategorien.SetupLtzAendDat(ChangeTime)
                BPArtikelkategorien.Post()
                BPArtikelkategorien.AutoSetSatzDatum = True

                ' sync_s_categories is kept by hand with one row per swid: updated when present,
                ' inserted otherwise. change '0' marks it as in sync.
                SQLstring = "Select id from sync_s_categories where swid=" & SWID.ToString & ";"
                IDVALUE = FBGetIDVALUE(SQLstring, Nothing)
                If IDVALUE > 0 Then
                    SQLstring = "update sync_s_categories set bpkatid=" & BPKATARTIKELNr.ToString & ",ltzaend='" & ChangeTime.ToString & "',change='0' where swid=" & SWID.ToString & ";"
                Else
                    SQLstring = "insert into sync_s_categories (swid,bpkatid,ltzaend,change) values (" & SWID.ToString & "," & BPKATARTIKELNr.ToString & ",'" & ChangeTime.ToString & "','0');"
                End If
                FBExecuteSQLNonQuery(SQLstring, Nothing, "")

                ' The comparison table gets the final shop id. The parent repair at 1245 and the
                ' shop assignment at 1280 read it from there.
                SQLstring = "Update sync_n_artikelkategorien set SWID=" & SWID.ToString & " where nr=" & BPKATARTIKELNr.ToString & ";"
                FBExecuteSQLNonQuery(SQLstring, Nothing, "")

            Else
                ' An existing category only refreshes its sync_s_categories row; the BP record is
                ' left unchanged.
                SQLstring = "Select id from sync_s_categories where swid=" & SWID.ToString & ";"
                IDVALUE = FBGetIDVALUE(SQLstring, Nothing)
                If IDVALUE > 0 Then
                    SQLstring = "update sync_s_categories set bpkatid=" & BPKATARTIKELNr.ToString & ",ltzaend='" & ChangeTime.ToString & "',change='0' where swid=" & SWID.ToString & ";"
                Else
                    SQLstring = "insert into sync_s_categories (swid,bpkatid,ltzaend,change) values (" & SWID.ToString & "," & BPKATARTIKELNr.ToString & ",'" & ChangeTime.ToString & "','0');"
                End If
                FBExecuteSQLNonQuery(SQLstring, Nothing, "")

            End If

            ' The parent's shop id comes from sync_s_categories by its category number. With no
            ' match, the root category becomes the parent.
            SQLstring = "select swid from sync_s_categories where bpkatid=" & ParentNr.ToString & ";"
            ParentSWID = FBGetLongVALUE(SQLstring, Nothing)
            If ParentSWID = 0 Then
                ParentSWID = schatid_root
            End If
            MySQLstring2 = "Update s_categories set parent=" & ParentSWID.ToString & " where id=" & SWID.ToString & ";"
            MySQLExecuteSQLNonQuery(MySQLstring2, False)

            SEPfadNeu = GetFullPathSCATEGORIES_SQL(SWID, schatid_root)

            ' The path from GetFullPathSCATEGORIES_SQL is trimmed of the leading own id and the
            ' trailing root id, ends in a slash and has slashes turned into pipes. A result of
            ' 120/57/3 for id 120 and root 3 becomes |57|.
            If SEPfadNeu.Trim <> "" Then
                If SEPfadNeu.StartsWith(SWID.ToString) Then
                    SEPfadNeu = Mid(SEPfadNeu, SWID.ToString.Length + 1)

                    If SEPfadNeu.Length > 0 Then
                        If SEPfadNeu.EndsWith(schatid_root.ToString) Then
                            SEPfadNeu = Strings.Left(SEPfadNeu, SEPfadNeu.Length - Len(schatid_root.ToString))
                        End If
                        If SEPfadNeu.EndsWith("/") = False Then
                            SEPfadNeu = SEPfadNeu & "/"
                        End If
                        SEPfadNeu = SEPfadNeu.Replace("/", "|")


                        MySQLstring2 = "Update s_categories set path = '" & SEPfadNeu & "' where s_categories.id=" & SWID.ToString & ";"
                        UPDATEMYSQL = MySQLExecuteSQLNonQuery(MySQLstring2, False)

                        ' A failed path update is only logged; the category goes on.
                        If UPDATEMYSQL = False Then
                            Protokoll.WriteErrorEntry("Ein Fehler ist aufgetreten beim Versuch den SEO Pfad zu setzen: " & MySQLstring2)

                        End If

                    End If
                End If
            End If

            'Kategoriebanner
            SQLstring2 = "insert ignore into s_emarketing_banners (categoryID,"
            SQLstring3 = SWID.ToString & ","
            blnBannerbildHinterlegt = False
            For Each BannerfeldDr As DataRow In FBDataset.Tables("Feldzuweisungen_scategories").Rows
                If BannerfeldDr.Item("Zieltabelle").ToString.ToUpper = "S_EMARKETING_BANNERS" Then
                    ' For an existing category whose banner image is marked FELDNOUPDATE, banner
                    ' handling ends here and no banner is written.
                    If BannerfeldDr.Item("FELDNOUPDATE").ToString.ToUpper = "TRUE" And neu = False And BannerfeldDr.Item("Feldname").ToString.ToUpper = "SCSW_BILD_ALS_BANNERBILD" Then
                        GoTo nextDatasetChangeTimeRereading
                    End If
                    If BannerfeldDr.Item("FELDNOUPDATE").ToString.ToUpper = "TRUE" And neu = False Then
                        GoTo nextbannerfield
                    End If
                    Typ = BannerfeldDr.Item("FeldTyp").ToString.ToUpper
                    Select Case Typ

                        Case "DOUBLE"
                            vmin2stock = 0
                            Try
                                ' If the expression fails and the assignment text contains
                                ' NULLSAFE, 0 is written and the error is only logged. Without
                                ' NULLSAFE, the column is left out. The other types follow the
                                ' same rule with FALSE, 0, 01.01.1900 or ''.
                                vmin2stock = DoubleNOTDBNull(LL19.LL.EvaluateExpression(BannerfeldDr.Item("Feldzuweisung").ToString, True), 0)

                            Catch ex As Exception
                                Meldung = "Es gab einen Fehler beim Versuch die Kategoriefeldzuweisung für " & BannerfeldDr.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                Meldung = Meldung & "Das Zielfeld ist vom Typ: " & BannerfeldDr.Item("FeldTyp").ToString & vbNewLine
                                Meldung = Meldung & "Die Zuweisung lautet: *" & BannerfeldDr.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                If BannerfeldDr.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                    Meldung = Meldung & vbNewLine
                                    Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                    vmin2stock = 0
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                Else

                                    Protokoll.WriteErrorEntry(Meldung)
                                    GoTo nextbannerfield
                                End If
                            End Try

                            SQLstring2 = SQLstring2 & BannerfeldDr.Item("Feldname").ToString & ","

                            ' A decimal comma is turned into a point for SQL, so 12,5 becomes
                            ' 12.5.
                            SQLstring3 = SQLstring3 & Replacestr(vmin2stock.ToString, ",", ".") & ","

                        Case "BOOLEAN"
                            BoolWert = False
                            Try
                                BoolWert = BooleanNotDBnull(LL19.LL.EvaluateExpression(BannerfeldDr.Item("Feldzuweisung").ToString, True), False)

                            Catch ex As Exception
                                Meldung = "Es gab einen Fehler beim Versuch die Kategoriefeldzuweisung für " & BannerfeldDr.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                Meldung = Meldung & "Das Zielfeld ist vom Typ: " & BannerfeldDr.Item("FeldTyp").ToString & vbNewLine
                                Meldung = Meldung & "Die Zuweisung lautet: *" & BannerfeldDr.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                If BannerfeldDr.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                    Meldung = Meldung & vbNewLine
                                    Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird FALSE übergeben."
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                    BoolWert = False
                                Else
                                    Protokoll.WriteErrorEntry(Meldung)
                                    GoTo nextbannerfield
                                End If
                            End Try
                            SQLstring2 = SQLstring2 & BannerfeldDr.Item("Feldname").ToString & ","

                            ' Booleans are written as 1 or 0.
                            If BoolWert = True Then
                                SQLstring3 = SQLstring3 & "1,"
                                Protokoll.WriteEntryProcedure("Kategorienbanner:" & BannerfeldDr.Item("Feldname").ToString & ":True", BannerfeldDr.Item("PROTOKOLLSTUFE"))
                            Else
                                SQLstring3 = SQLstring3 & "0,"
                                Protokoll.WriteEntryProcedure("Kategorienbanner:" & BannerfeldDr.Item("Feldname").ToString & ":False", BannerfeldDr.Item("PROTOKOLLSTUFE"))

                            End If
                        Case "INTEGER"
                            StockWert = 0
                            Try
                                StockWert = IntegerNotDBNull(LL19.LL.EvaluateExpression(BannerfeldDr.Item("Feldzuweisung").ToString, True), 0)

                            Catch ex As Exception
                                Meldung = "Es gab einen Fehler beim Versuch die Kategoriefeldzuweisung für " & BannerfeldDr.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                Meldung = Meldung & "Das Zielfeld ist vom Typ: " & BannerfeldDr.Item("FeldTyp").ToString & vbNewLine
                                Meldung = Meldung & "Die Zuweisung lautet: *" & BannerfeldDr.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                If BannerfeldDr.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                    Meldung = Meldung & vbNewLine
                                    Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 0 übergeben."
                                    StockWert = 0
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                Else
                                    Protokoll.WriteErrorEntry(Meldung)
                                    GoTo nextbannerfield
                                End If
                            End Try
                            SQLstring2 = SQLstring2 & BannerfeldDr.Item("Feldname").ToString & ","
                            SQLstring3 = SQLstring3 & StockWert.ToString & ","

                            Protokoll.WriteEntryProcedure("Kategorienbanner:" & BannerfeldDr.Item("Feldname").ToString & ":" & StockWert.ToString, BannerfeldDr.Item("PROTOKOLLSTUFE"))

                        Case "DATE", "TIMESTAMP"
                            DatumWert = "01.01.1900"
                            Try
                                DatumWert = DateNOTDBNull(LL19.LL.EvaluateExpression(BannerfeldDr.Item("Feldzuweisung").ToString, True), #1/1/1900#)

                            Catch ex As Exception
                                Meldung = "Es gab einen Fehler beim Versuch die Kategoriefeldzuweisung für " & BannerfeldDr.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                Meldung = Meldung & "Das Zielfeld ist vom Typ: " & BannerfeldDr.Item("FeldTyp").ToString & vbNewLine
                                Meldung = Meldung & "Die Zuweisung lautet: *" & BannerfeldDr.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                If BannerfeldDr.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                    Meldung = Meldung & vbNewLine
                                    Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird 01.01.1900 übergeben."
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                    DatumWert = "01.01.1900"
                                Else

                                    Protokoll.WriteErrorEntry(Meldung)

                                    GoTo nextbannerfield

                                End If
                            End Try


                            If BannerfeldDr.Item("FELDNAME").ToString.ToUpper = "CHANGED" Then
                                ChangeTime = DatumWert
                            End If

                            SQLstring2 = SQLstring2 & BannerfeldDr.Item("Feldname").ToString & ","
                            ' Dates are written as quoted text in the form yyyy.MM.dd HH:mm:ss.
                            SQLstring3 = SQLstring3 & "'" & Format(DatumWert, "yyyy.MM.dd HH:mm:ss") & "',"

                            Protokoll.WriteEntryProcedure("Kategorien(neu):" & BannerfeldDr.Item("Feldname").ToString & ":" & Format(DatumWert, "yyyy.MM.dd HH:mm:ss"), BannerfeldDr.Item("PROTOKOLLSTUFE"))
                        Case Else
                            SEAlias = ""
                            Try
                                ' The ¶ marker in evaluated text becomes a line break.
                                SEAlias = Replacestr(StringNOTDBNull(LL19.LL.EvaluateExpression(BannerfeldDr.Item("Feldzuweisung").ToString, True), ""), "¶", vbNewLine)

                            Catch ex As Exception
                                Meldung = "Es gab einen Fehler beim Versuch die Kategoriefeldzuweisung für " & BannerfeldDr.Item("Feldname").ToString & " zu machen. " & vbNewLine
                                Meldung = Meldung & "Das Zielfeld ist vom Typ: " & BannerfeldDr.Item("FeldTyp").ToString & vbNewLine
                                Meldung = Meldung & "Die Zuweisung lautet: *" & BannerfeldDr.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                If BannerfeldDr.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                    Meldung = Meldung & vbNewLine
                                    Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde wird '' übergeben."
                                    Protokoll.WriteEntryProcedure(Meldung, 999)
                                    SEAlias = ""
                                Else

                                    Protokoll.WriteErrorEntry(Meldung)
                                    GoTo nextbannerfield
                                End If
                            End Try
                            If BannerfeldDr.Item("HTML").ToString.ToUpper = "TRUE" Then
                                If BannerfeldDr.Item("HTML_SCHRIFTART").ToString.ToUpper = "TRUE" Then
                                    SEAlias = ConvertRTF2HTML(SEAlias, "TRUE")
                                Else
                                    SEAlias = ConvertRTF2HTML(SEAlias, "FALSE")
                                End If
                            End If

                            ' Quotes are doubled here and backslashes are doubled at 1036, because
                            ' MySQL string literals treat both characters specially.
                            SEAlias = Replacestr(SEAlias, "'", "''")

                            ' The banner image field sets the flag that allows the INSERT at 1060.
                            ' A value without the (BLOB) prefix skips the banner. A failed upload
                            ' deletes the category's existing banners and skips the insert.
                            If BannerfeldDr.Item("FELDNAME").ToString = "SCSW_BILD_ALS_BANNERBILD" Then
                                blnBannerbildHinterlegt = True
                                BildName = SEAlias
                                If BildName.ToUpper.StartsWith("(BLOB)") = False Then
                                    Protokoll.WriteErrorEntry("Falsche Zuweisung beim Bannerbild: " & BannerfeldDr.Item("FELDNAME").ToString & " - die Feldzuweisung fängt nicht mit einem Bildfeld aus büro+ an.")
                                    GoTo nextDatasetChangeTimeRereading
                                Else
                                    BildName = Mid(BildName, 7)
                                    BildName = BPBildnameKorrektur(BildName, False)

                                    Dim BBMM As MediaUploadStruct = MedienUploadImage(BPTabellenname_Auswahl.ARTIKELKATEGORIEN, BildName, 2)
                                    If BBMM.MediaID > 0 Then
                                        SQLstring2 = SQLstring2 & "img,"
                                        ' img and extension are read from s_media for the uploaded
                                        ' media id and escaped with MySqlHelper.EscapeString
                                        ' before being quoted.
                                        SQLstring3 = SQLstring3 & "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(StringNOTDBNull(MySQLGetStringVALUE("Select path from s_media where s_media.id=" & BBMM.MediaID.ToString), "")) & "',"
                                        SQLstring2 = SQLstring2 & "extension,"
                                        SQLstring3 = SQLstring3 & "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(StringNOTDBNull(MySQLGetStringVALUE("Select extension from s_media where s_media.id=" & BBMM.MediaID.ToString), "")) & "',"
                                    Else
                                        MySQLExecuteSQLNonQuery("Delete from s_emarketing_banners where categoryID=" & SWID.ToString, False)
                                        GoTo nextDatasetChangeTimeRereading
                                    End If

                                End If
                            Else

                                SQLstring2 = SQLstring2 & BannerfeldDr.Item("Feldname").ToString & ","
                                SQLstring3 = SQLstring3 & "'" & Replacestr(SEAlias.ToString, "\", "\\") & "',"
                                Protokoll.WriteEntryProcedure("Kategorienbanner:" & BannerfeldDr.Item("Feldname").ToString & ":" & SEAlias, BannerfeldDr.Item("PROTOKOLLSTUFE"))
                            End If
                    End Select

                End If
nextbannerfield:

                If BW.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If
            Next


            '####################################################################################
            If SQLstring2.ToUpper.Contains("VALID_TO") = False Then
                SQLstring2 = SQLstring2 & "valid_to,"
                SQLstring3 = SQLstring3 & "NULL,"
            End If
            If SQLstring2.ToUpper.Contains("VALID_FROM") = False Then
                SQLstring2 = SQLstring2 & "valid_from,"
                SQLstring3 = SQLstring3 & "NULL,"
            End If
            ' A banner is written only when an image field was handled. Old banner rows are
            ' deleted first, then the trailing commas are cut. The result looks like "insert
            ' ignore into s_emarketing_banners (categoryID,img,extension,valid_to,valid_from)
            ' values (57,…,NULL,NULL);".
            If blnBannerbildHinterlegt = True Then
                MySQLExecuteSQLNonQuery("Delete from s_emarketing_banners where categoryID=" & SWID.ToString, False)
                If Strings.Right(SQLstring2, 1) = "," Then
                    SQLstring2 = Strings.Left(SQLstring2, SQLstring2.Length - 1)
                End If
                If Strings.Right(SQLstring3, 1) = "," Then
                    SQLstring3 = Strings.Left(SQLstring3, SQLstring3.Length - 1)
                End If
                SQLstring2 = SQLstring2 & ") values (" & SQLstring3 & ");"
                MySQLExecuteSQLNonQuery(SQLstring2, False)

            End If
nextDatasetChangeTimeRereading:


            '######################################################################################################
            'Übersetzungen der Kategorie für die Subshops
            If mdlShopwareRest.SWVersionInteger >= 5500 Then
                For Each intSubShopID In subShopIDs

                    SQLstring = "Select "
                    SQLstring = SQLstring & " FELDZUWEISUNGEN.ID, FELDZUWEISUNGEN.FELDNAME,  FELDZUWEISUNGEN.FELDTYP,  FELDZUWEISUNGEN.QUELLTABELLE,  FELDZUWEISUNGEN.ZIELTABELLE,  FELDZUWEISUNGEN.FELDZUWEISUNG,  FELDZUWEISUNGEN.FELDNOUPDATE,"
                    SQLstring = SQLstring & " FELDZUWEISUNGEN.HTML,  FELDZUWEISUNGEN.HTML_SCHRIFTART,  FELDZUWEISUNGEN.CHANGETIME,  FELDZUWEISUNGEN.SUBSHOP,  FELDZUWEISUNGEN.INAKTIV,  FELDZUWEISUNGEN.FELDLAENGE,"
                    SQLstring = SQLstring & " FELDZUWEISUNGEN.USEDIDENTIFIERS,  FELDZUWEISUNGEN.PROTOKOLLSTUFE"
                    SQLstring = SQLstring & " from Feldzuweisungen"
                    SQLstring = SQLstring & " where (zielTabelle='s_core_translations') and Quelltabelle='ARTIKELKATEGORIEN' and Feldzuweisungen.FELDZUWEISUNG<>'' and UPPER(INAKTIV)<>'TRUE' and UPORDOWN='UP'  and invisible=0 and subshop=" & intSubShopID.ToString & " order by feldname;"

                    FBFillDataset("FeldzuweisungenKatSubshop", 96, "", SQLstring, "", Nothing, Nothing)
                    If FBDataset.Tables("FeldzuweisungenKatSubshop").Rows.Count = 0 Then
                        GoTo nextSubShopTranslation
                    End If

                    listZuweisungenTranlation.Clear()

                    For Each KatuebersetzungenDr As DataRow In FBDataset.Tables("FeldzuweisungenKatSubshop").Rows

                        Typ = KatuebersetzungenDr.Item("FeldTyp").ToString.ToUpper

                        Select Case Typ
                            ' DOUBLE fields are never translated.
                            Case "DOUBLE"
                                GoTo NextKatTranslatedField

                            Case Else
                                SEAlias = ""
                                Try
                                    SEAlias = Replacestr(StringNOTDBNull(LL19.LL.EvaluateExpression(KatuebersetzungenDr.Item("Feldzuweisung").ToString, True), ""), "¶", vbNewLine)

                                Catch ex As Exception
                                    Meldung = "Es gab einen Fehler beim Versuch die Kategoriefeldzuweisung(Subshop) für " & KatuebersetzungenDr.Item("Feldname").ToString & " zu machen. (Kategorieübersetzung)" & vbNewLine
                                    Meldung = Meldung & "Das Zielfeld ist vom Typ: " & KatuebersetzungenDr.Item("FeldTyp").ToString & vbNewLine
                                    Meldung = Meldung & "Die Zuweisung lautet: *" & KatuebersetzungenDr.Item("Feldzuweisung").ToString & "*" & vbNewLine
                                    Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                                    If KatuebersetzungenDr.Item("Feldzuweisung").ToString.ToUpper.Contains("NULLSAFE") Then
                                        Meldung = Meldung & vbNewLine
                                        Meldung = Meldung & "da mit 'NULLSAFE' gearbeitet wurde, wird '' übergeben."
                                        Protokoll.WriteEntryProcedure(Meldung, 999)
                                        SEAlias = ""
                                    Else

                                        Protokoll.WriteErrorEntry(Meldung)
                                        GoTo NextKatTranslatedField

                                    End If
                                End Try
                                If KatuebersetzungenDr.Item("HTML").ToString.ToUpper = "TRUE" Then
                                    If KatuebersetzungenDr.Item("HTML_SCHRIFTART").ToString.ToUpper = "TRUE" Then
                                        SEAlias = ConvertRTF2HTML(SEAlias, "TRUE")
                                    Else
                                        SEAlias = ConvertRTF2HTML(SEAlias, "FALSE")
                                    End If
                                End If
                                ' The first value per field name wins, as in the other passes.
                                If listZuweisungenTranlation.ContainsKey(KatuebersetzungenDr.Item("Feldname").ToString) = False Then
                                    listZuweisungenTranlation.Add(KatuebersetzungenDr.Item("Feldname").ToString, SEAlias)
                                End If

                        End Select
NextKatTranslatedField:
                        If BW.CancellationPending = True Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Next

                    ' SetSCoreTranslation is called only when at least one translated value was
                    ' collected.
                    If listZuweisungenTranlation.Count > 0 Then
                        SetSCoreTranslation(SWID, "category", intSubShopID.ToString, listZuweisungenTranlation)
                    End If

nextSubShopTranslation:
                Next
            End If

nextDATASET:
            If BW.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            End If

            ' Progress counts every category reached, including skipped ones. For 3 of 8, 3*100/8
            ' = 37.5 is passed to the Integer argument and rounds to 38.
            AktZähler += 1
            BGWProgress.Art = mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
            BGWProgress.Counter = AktZähler
            BGWProgress.Rekordanzahl = SyncStatus
            BGWProgress.Labeltext = "Artikelkategorien:"

            If SyncStatus > 0 Then
                BW.ReportProgress((AktZähler * 100) / SyncStatus, BGWProgress)
            End If
            ' Unless the parameter forbids it, the shop cache is cleared after every 20th
            ' category.
            If ShopCacheBleibtLeer = False Then
                If AktZähler Mod 20 = 0 Then
                    mdlSCSWFlex.Shopcache_leeren(True)
                End If
            End If

        Next

        If ShopCacheBleibtLeer = False Then
            mdlSCSWFlex.Shopcache_leeren(True)
        End If

KategorienLoeschen:
        ' Shop categories marked D are deleted; swid>1 leaves ids 0 and 1 out. Cancellation is
        ' only checked after the whole list.
        SQLstring = "Select * from sync_s_categories where sync_s_categories.change='D' and swid>1;"
        FBFillDataset("sync_s_categories", 210, "", SQLstring, "", Nothing, Nothing)

        If FBDataset.Tables("sync_s_categories").Rows.Count <> 0 Then
            For Each KategorieDr As DataRow In FBDataset.Tables("sync_s_categories").Rows
                SWID = KategorieDr.Item("swid")

                ' A BP category that still holds this shop id blocks the deletion, and the case is
                ' logged.
                BPArtikelkategorien.Indices(dbcompareSWID).Select()
                BPArtikelkategorien.SetKey()
                BPArtikelkategorien.Fields(selFeldinSWID).Value = SWID
                If BPArtikelkategorien.GotoKey = True Then
                    Meldung = "Die Artikelkategorie mit der Shopware ID: " & SWID & " steht zum Löschen an - im büro+ ist aber noch eine Kategorie vorhanden, bei der diese SWID hinterlegt ist." & vbNewLine
                    Meldung = Meldung & "Diese Kategorie wird nicht gelöscht. - Führen Sie einen DBSync durch."
                    Protokoll.WriteErrorEntry(Meldung)
                    GoTo nextkategorie
                End If


                ' The shop category, its attributes row and its sync_s_categories row are removed
                ' in that order.
                MySQLstring = "Delete from s_categories where id=" & KategorieDr.Item("swid").ToString & ";"
                MySQLExecuteSQLNonQuery(MySQLstring, False)
                Protokoll.WriteEntryProcedure(MySQLstring, 10)
                MySQLstring = "Delete from s_categories_attributes where categoryID=" & KategorieDr.Item("swid").ToString & ";"
                MySQLExecuteSQLNonQuery(MySQLstring, False)
                Protokoll.WriteEntryProcedure(MySQLstring, 10)
                SQLstring = "Delete from sync_s_categories where sync_s_categories.swid=" & KategorieDr.Item("swid").ToString & ";"
                FBExecuteSQLNonQuery(SQLstring, Nothing, "")

nextkategorie:

            Next
            If BW.CancellationPending = True Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Categories other than Root without a parent are repaired from BPArtikelkategorien. If no
        ' BP record holds the id, the parent stays empty.
        MySQLstring = "Select id from s_categories where s_categories.parent is null and s_categories.description<>'Root';"
        MySQLFillDataset("s_categories", 370, "", MySQLstring, "")
        AktZähler = 0
        Try
            ' The Try covers a failed query whose table is missing. The repair is then skipped.
            AnzahlPrüfung = MySQLDataset.Tables("s_categories").Rows.Count

        Catch ex As Exception
            Protokoll.WriteErrorEntry("Ein Fehler ist aufgetreten herauszufinden, ob es leere Parent-Einträge bei Artikelkateorien gibt.")
            AnzahlPrüfung = 0
        End Try

        If AnzahlPrüfung > 0 Then
            Meldung = AnzahlPrüfung.ToString & " Artikelkategorien Parent setzen."
            BGWProgress.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
            BGWProgress.DGVStatusmeldung = Meldung
            BW.ReportProgress(0, BGWProgress)


            For Each CategoriesDr As DataRow In MySQLDataset.Tables("s_categories").Rows
                StopUhr.Reset()
                StopUhr.Start()

                SWID = CategoriesDr.Item("ID")

                BPArtikelkategorien.Indices(dbcompareSWID).Select()
                BPArtikelkategorien.SetKey()
                BPArtikelkategorien.Fields(selFeldinSWID).Value = SWID
                If BPArtikelkategorien.GotoKey = True Then
                    ParentNr = IntegerNotDBNull(BPArtikelkategorien.Fields("ParentNr").Value, 0)

                    SQLstring = "Select swid from sync_n_artikelkategorien where nr=" & ParentNr.ToString & ";"
                    ' The parent's shop id comes from the comparison table. It is 0 when the
                    ' parent has none, and 1269 turns such parents into 1.
                    SWID2 = FBGetLongVALUE(SQLstring, Nothing)

                    MySQLstring = "update s_categories set parent=" & SWID2.ToString & " where id=" & SWID & ";"

                    MySQLExecuteSQLNonQuery(MySQLstring, False)
                End If

                If BW.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If

                AktZähler += 1
                BGWProgress.Art = mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
                BGWProgress.Counter = AktZähler
                BGWProgress.Rekordanzahl = AnzahlPrüfung
                BGWProgress.Labeltext = "Kategorien Parent:"

                If AnzahlPrüfung > 0 Then
                    BW.ReportProgress((AktZähler * 100) / AnzahlPrüfung, BGWProgress)
                End If
            Next

            ' Runs only when parents were repaired. Every parent 0 in s_categories is set to 1.
            MySQLstring = "UPDATE s_categories set parent=1 where s_categories.parent=0;"
            MySQLExecuteSQLNonQuery(MySQLstring, False)
            Protokoll.WriteEntryProcedure(MySQLstring, 10)
        End If
        '####################################################################################################################
        'Kategorien der Shops laut Zuweisung setzen
        Dim knr2 As DictionaryEntry

        ' Each shop gets the shop id of its assigned category. A category number without a shop id
        ' in the comparison table is skipped.
        For Each knr2 In HTUpdateShops

            SWID = 0
            SQLstring = "Select SWID from sync_n_artikelkategorien where sync_n_artikelkategorien.nr=" & knr2.Value.ToString & ";"
            SWID = FBGetLongVALUE(SQLstring, Nothing)
            Protokoll.WriteEntryProcedure(SQLstring, 10)
            If SWID = 0 Then
                GoTo nextKategorieUPDATESHOP
            End If

            MySQLstring = "update s_core_shops set category_id=" & SWID.ToString & " where id = " & knr2.Key.ToString & ";"
            MySQLExecuteSQLNonQuery(MySQLstring, False)
            Protokoll.WriteEntryProcedure(MySQLstring, 10)
nextKategorieUPDATESHOP:

        Next


        ' Below version 4100, the tree is rebuilt after all changes.
        If mdlShopwareRest.SWVersionInteger < 4100 Then
            MySQLRebuild_RightLeft_Tree("s_categories")
        End If
        ' The new success time is stored only when the run gets this far. Runs that stop earlier
        ' repeat the same LtzAend window next time.
        FBSetProgrammParameter("SYNCZEIT_KAT_LTZERFOLG", mdlFBDatenbank.FBProgramParameterType.DATE, ltzabgleichNeu, "APPPARAMETER", Nothing)
        If BW.CancellationPending = True Then
            e.Cancel = True
            Exit Sub
        End If
        ' 100 marks a complete run. It is set only after the last cancellation check.
        e.Result = 100


    End Sub


#End Region

End Class
