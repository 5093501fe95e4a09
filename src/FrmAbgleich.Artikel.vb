Imports MySql.Data.MySqlClient
Imports FirebirdSql.Data.FirebirdClient

Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

#Region "Artikel hochladen"
    ''' <summary>
    ''' Uploads the articles released for the shop (WShopKZ) that are new, missing in the shop or
    ''' changed since the last successful run. The article selection field named by
    ''' BPARTSelFeld_SCSWWSHOPID holds the s_articles_details id, so a later run updates the article.
    ''' </summary>
    Private Sub BGWUP_Artikel_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWUP_Artikel.DoWork
        ' The handler runs on a BackgroundWorker thread and reports progress, errors and status
        ' only through BW.ReportProgress, with a BGWProgress object whose Art field selects how
        ' the receiver shows it.
        Dim BW As System.ComponentModel.BackgroundWorker = sender
        Dim BGWProgress As New mdlAllgemein.BGWProgress
        ' Time of the last successful run; an article counts as changed when its LtzAend is later
        ' than this. It is overwritten with ltzabgleichNeu only after all three parts have run
        ' through.
        Dim LTZABGLEICH As Date = FBGetProgrammParameter("SYNCZEIT_ARTIK_LTZERFOLG", mdlFBDatenbank.FBProgramParameterType.DATE, "APPPARAMETER", Nothing)
        Dim ltzabgleichNeu As Date = Now
        ' Whole milliseconds, so that the stored time compares equal to the LtzAend written back below.
        ltzabgleichNeu = ltzabgleichNeu.AddTicks(-(ltzabgleichNeu.Ticks Mod TimeSpan.TicksPerMillisecond))
        Dim selFeldinSWID As String = FBGetProgrammParameter("BPARTSelFeld_SCSWWSHOPID", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim ShopCacheBleibtLeer As Boolean = FBGetProgrammParameter("ShopCache_Nie_Leeren", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim LiveshoppingAktiv As Boolean = FBGetProgrammParameter("ARTIKLIVESHOPPINGAKTIV", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim NoSyncCrossSelling As Boolean = FBGetProgrammParameter("NoSyncCrossSelling", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim NoSyncReference As Boolean = FBGetProgrammParameter("NoSyncReference", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim NoSyncLinks As Boolean = FBGetProgrammParameter("NoSyncLinks", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim NoSyncFilter As Boolean = FBGetProgrammParameter("NoSyncFilter", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim NoSyncFiles As Boolean = FBGetProgrammParameter("NoSyncFiles", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim AlwaysSyncFilter As Boolean = FBGetProgrammParameter("AlwaysSyncFilter", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim ImageAlwaysUpload As Boolean = FBGetProgrammParameter("ImageAlwaysUpload", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim NoLagerFeldzuweisung As Boolean = FBGetProgrammParameter("NoLagerFeldzuweisung", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        Dim ReDoArtikelupload As Boolean = FBGetProgrammParameter("ReDoArtikelupload", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)
        ' Quickupload (Wartung - Allgemein): these parts are left out for changed articles, never for new ones.
        Dim QuickUpdate As New HashSet(Of String)
        ' Each entry is looked up as parameter QuickupdateNo plus its name (for example
        ' QuickupdateNoPrice), and a true value puts the name into QuickUpdate; the same names are
        ' tested later through Ohne.
        For Each Teil As String In {"Files", "Reference", "Links", "CrossSelling", "Pic", "Filter", "LiveShopping", "Price", "Categories", "Attributes", "Variants", "Translation"}
            If FBGetProgrammParameter("QuickupdateNo" & Teil, mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing) Then QuickUpdate.Add(Teil)
        Next
        Dim SQLstring As String
        Dim Artikelliste As New List(Of String)
        Dim SWDetails As New Dictionary(Of Long, Long) 's_articles_details.id -> articleID
        Dim ArtNr As String, SWADID, SWAID As Long, neu As Boolean, LtzAend As Date
        Dim AktZähler As Integer = 0

        ' Without the selection field no article can be tied to its shop detail row, so the run
        ' stops here before anything is changed.
        If selFeldinSWID.Trim = "" Then
            BGWProgress.Art = mdlAllgemein.BGWProgressArt.FEHLER
            BGWProgress.Meldung = "Das Selektionsfeld für die Shopware ArtikelDetailsID ist nicht eingestellt (Einstellungen Artikel allgemein)."
            BW.ReportProgress(0, BGWProgress)
            Exit Sub
        End If

        ' Every detail id in the shop is loaded once; an article counts as new when its stored
        ' detail id is not among these keys (0 or a deleted row included).
        MySQLFillDataset("s_articles_details_ids", 470, "", "Select id,articleID from s_articles_details;", "")
        For Each Dr As DataRow In MySQLDataset.Tables("s_articles_details_ids").Rows
            SWDetails(LongNotDBNull(Dr("id"), 0)) = LongNotDBNull(Dr("articleID"), 0)
        Next

        '####################################################################################################################
        ' TEIL 1 - büro+ Artikel mit Webshop-Kennzeichen, die neu oder geändert sind
        '####################################################################################################################
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        ' The range keeps only articles whose WShopKZ is true; it is cancelled again after the
        ' loop.
        BPArtikel.First()
        BPArtikel.Indices(BPGetIndexSelName(BPTabellenname_Auswahl.ARTIKEL, "WShopkz")).Select()
        BPArtikel.SetRangeStart()
        BPArtikel.Fields("WShopKZ").AsVariant = True
        BPArtikel.SetRangeEnd()
        BPArtikel.Fields("WShopKZ").AsVariant = True
        BPArtikel.ApplyRange()
        ' SYNC_N_ARTIKEL keeps WSHOPKZ=1 for the flagged articles only, so that BP_SW_DBCompare marks the others in the shop 'D'.
        FBExecuteSQLNonQuery("Update SYNC_N_ARTIKEL set WSHOPKZ=0;", Nothing, "")
        Do While Not BPArtikel.Eof
            ' A missing or empty selection field value becomes 0, which is never a detail id in
            ' SWDetails, so such an article is treated as new.
            SWADID = LongNotDBNull(BPArtikel.Fields(selFeldinSWID).Value, 0)
            ArtNr = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "").Trim
            ' Every flagged article gets its SYNC_N_ARTIKEL row here, whether or not it is
            ' uploaded in this run; the compare in part 3 relies on this.
            BGWUP_Artikel_FB("update or insert into SYNC_N_ARTIKEL (ARTNR,WSHOPID,WSHOPKZ) values (@P0,@P1,1) matching (ARTNR);", ArtNr, SWADID)
            ' An article is queued when a full re-upload is requested, when its detail row is
            ' missing in the shop, or when it changed after the last success. A missing LtzAend
            ' counts as 1900 and so never as changed.
            If ReDoArtikelupload OrElse Not SWDetails.ContainsKey(SWADID) OrElse DateNOTDBNull(BPArtikel.Fields("LtzAend").Value, #1/1/1900#) > LTZABGLEICH Then
                Artikelliste.Add(ArtNr)
            End If
            ' Cancelling here leaves SYNCZEIT_ARTIK_LTZERFOLG untouched, so the next run selects
            ' the same articles again.
            If BW.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            BPArtikel.Next()
        Loop
        BPArtikel.CancelRange()

        ' Meldung is the form's shared status text; it is both logged and shown in the grid
        ' status.
        Meldung = Artikelliste.Count.ToString & " Artikel werden hinzugefügt/geändert."
        Protokoll.WriteEntryProcedure("büro+ Artikel geändert ab: " & LTZABGLEICH.ToString & " - " & Meldung, 999)
        BGWProgress.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
        BGWProgress.DGVStatusmeldung = Meldung
        BW.ReportProgress(0, BGWProgress)

        If Artikelliste.Count > 0 Then
            ' The assignments are loaded once into Feldzuweisungen_sarticles, ordered by field
            ' name; BGWUP_Artikel_Zuweisungen filters this one dataset per target table and
            ' subshop for each article.
            SQLstring = "SELECT FELDZUWEISUNGEN.FELDNAME, FELDZUWEISUNGEN.FELDTYP, FELDZUWEISUNGEN.ZIELTABELLE, FELDZUWEISUNGEN.FELDZUWEISUNG, FELDZUWEISUNGEN.FELDNOUPDATE,"
            SQLstring &= " FELDZUWEISUNGEN.HTML, FELDZUWEISUNGEN.HTML_SCHRIFTART, FELDZUWEISUNGEN.SUBSHOP from Feldzuweisungen"
            SQLstring &= " where (Zieltabelle='s_articles' or Zieltabelle='s_articles_details' or Zieltabelle='s_articles_attributes' or Zieltabelle='s_articles_img' or Zieltabelle='s_articles_downloads' or Zieltabelle='s_core_translations' or Zieltabelle='s_filter')"
            SQLstring &= " and Quelltabelle='ARTIKEL' and Feldzuweisungen.FELDZUWEISUNG<>'' and UPPER(INAKTIV)<>'TRUE' and UPORDOWN='UP' and invisible=0 Order by Feldname;"
            FBFillDataset("Feldzuweisungen_sarticles", 95, "", SQLstring, "", Nothing, Nothing)
            ' Loads the distinct price groups that have a swprice assignment into dataset
            ' PREISGRUPPE.
            SQLstring = "Select distinct PREISGRUPPE from Feldzuweisungen where Zieltabelle='s_articles_prices' and Feldname='swprice' and Feldzuweisung<>'' and UPPER(INAKTIV)<>'TRUE';"
            FBFillDataset("PREISGRUPPE", 96, "", SQLstring, "", Nothing, Nothing)

            Dim htTableShop As New System.Collections.Generic.HashSet(Of String) From {"s_articles", "s_articles_details", "s_articles_attributes", "s_articles_img", "s_articles_prices", "s_core_translations"}
            ' LLFELDER limits which article variables LL_GetVariables_From_BP loads for each
            ' article to those the assignments of these shop tables need.
            Dim LLFELDER As System.Collections.Generic.HashSet(Of String) = GetBenötigteZuweisungsVariablen(htTableShop, Nothing, "ARTIKEL", "", SCSWFlexLizenz.ModulGeschwindigkeit, Nothing)
            LL_Define_Fields("ALLEFELDER", True)
            Dim subShopIDs As List(Of Long) = GetSubShopIDs()
            ' At least one picture slot is always checked, even when the ERP reports no released
            ' article pictures.
            Dim Bilderanzahl As Integer = Math.Max(BPAnzahl_freigeschalteter_Artikelbilder, 1)
            ' Each of these five formulas is read without a field-name filter on the target table;
            ' an empty result switches its part off for every article below.
            Dim FxReferenz As String = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='artikreferenz';", "", Nothing)
            Dim FxZubehör As String = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='artikzubehoeruebernehmen';", "", Nothing)
            Dim FxLinks As String = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='artiklinks';", "", Nothing)
            Dim FxEigenschaften As String = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='artikeigenschaftuebernehmen';", "", Nothing)
            Dim FxDokument As String = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='artikdokumentuebernehmen';", "", Nothing)
            ' The properties last sent per article: scswflex rows EIGENSCHAFTEN (screference = ArtNr, swreffieldname = their checksum).
            Dim Eigenschaftsstand As New HashSet(Of String)
            MySQLFillDataset("scswflex_eigenschaften", 0, "", "Select screference,swreffieldname from scswflex where swtable='EIGENSCHAFTEN';", "")
            For Each Dr As DataRow In MySQLDataset.Tables("scswflex_eigenschaften").Rows
                Eigenschaftsstand.Add(Dr("screference").ToString & vbLf & Dr("swreffieldname").ToString)
            Next
            ' Article pictures already in the shop are not uploaded again unless ImageAlwaysUpload (API media only; FTP checks the size).
            Dim Medien As New Dictionary(Of String, MediaUploadStruct)
            ' Medien stays empty when pictures must always be uploaded or media go via FTP, so
            ' every picture then takes the MedienUploadImage path.
            If Not ImageAlwaysUpload AndAlso Not FBHashGetProgrammParameter("UseAPIMedienViaFTP", mdlFBDatenbank.FBProgramParameterType.BOOLEAN) Then
                MySQLFillDataset("s_media_artikel", 0, "", "Select id,name,width,height,extension from s_media where albumID=-1 and type='IMAGE';", "")
                For Each Dr As DataRow In MySQLDataset.Tables("s_media_artikel").Rows
                    Medien(Dr("name").ToString) = New MediaUploadStruct With {.MediaID = LongNotDBNull(Dr("id"), 0), .BildBreite = IntegerNotDBNull(Dr("width"), 0), .BildHöhe = IntegerNotDBNull(Dr("height"), 0), .Extension = Dr("extension").ToString}
                Next
            End If
            ' Must run before the loop, because BGWUP_Artikel_IstBundle is asked for each article
            ' below.
            BGWUP_Artikel_BundlesVorbereiten()

            '####################################################################################################################
            ' TEIL 2 - Artikel -> Shopware
            '####################################################################################################################
            For Each ArtNr In Artikelliste
                ' Article numbers that fail SWArtikelnummercheck are skipped without a log entry
                ' here, but still count in the progress.
                If Not SWArtikelnummercheck(ArtNr) Then GoTo nextArtikel
                BPArtikel.Indices("Nr").Select()
                BPArtikel.SetKey()
                BPARTIKEL_ARTNR.AsString = ArtNr
                ' The article list was built from the ranged table, so a miss here means the
                ' record vanished between part 1 and part 2.
                If Not BPArtikel.GotoKey Then
                    Protokoll.WriteErrorEntry("Der Artikel: " & ArtNr & " kann im büro+ nicht gefunden werden.")
                    GoTo nextArtikel
                End If
                ' Bundle articles are left out of the loop and handled by BGWUP_Artikel_Bundles
                ' after all plain articles are in the shop.
                If BGWUP_Artikel_IstBundle(ArtNr) Then GoTo nextArtikel
                Protokoll.WriteEntryProcedure("-----  Artikel: " & ArtNr, 10)
                ' The article's own variables are loaded first and its related records next,
                ' because the assignment formulas evaluated below read both sets.
                LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, LLFELDER, False, SCSWFlexLizenz.ModulGeschwindigkeit)
                BGWUP_Artikel_Variablen(ArtNr, Not NoLagerFeldzuweisung)
                ' A missing LtzAend falls back to the start time of this run, which is then
                ' written as changetime and into SYNC_S_ARTICLES.
                LtzAend = DateNOTDBNull(BPArtikel.Fields("LtzAend").Value, ltzabgleichNeu)
                SWADID = LongNotDBNull(BPArtikel.Fields(selFeldinSWID).Value, 0)
                neu = Not SWDetails.ContainsKey(SWADID)
                ' New articles ignore the quick-update settings, so Ohne is empty and every part
                ' below is sent; changed articles skip the parts named in QuickUpdate.
                Dim Ohne As HashSet(Of String) = If(neu, New HashSet(Of String), QuickUpdate)

                ' Passing neu makes BGWUP_Artikel_Zuweisungen drop FELDNOUPDATE assignments for
                ' existing articles, so those columns keep their shop values.
                Dim htArtikel As Hashtable = BGWUP_Artikel_Zuweisungen("s_articles", neu, -1)
                Dim htDetails As Hashtable = BGWUP_Artikel_Zuweisungen("s_articles_details", neu, -1)
                Dim htAttribute As Hashtable = BGWUP_Artikel_Zuweisungen("s_articles_attributes", neu, -1)
                Dim htSCSW As New Hashtable
                ' Keys beginning with SCSW are control values, not columns: they are moved,
                ' uppercased, into htSCSW so the inserts and updates never write them. The id key
                ' is removed so an assignment cannot overwrite a primary key; the s_filter table
                ' contributes only its SCSW keys.
                For Each ht As Hashtable In {htArtikel, htDetails, htAttribute, BGWUP_Artikel_Zuweisungen("s_filter", neu, -1)}
                    For Each k As String In New ArrayList(ht.Keys)
                        If k.ToUpper.StartsWith("SCSW") Then
                            htSCSW(k.ToUpper) = ht(k)
                            ht.Remove(k)
                        End If
                    Next
                    ht.Remove("id")
                Next
                If Not htArtikel.ContainsKey("changetime") Then htArtikel("changetime") = LtzAend
                htDetails("ordernumber") = ArtNr
                ' When BGWUP_Artikel_Variante returns True the article is done; the rest of the
                ' loop body is skipped for it.
                If BGWUP_Artikel_Variante(htSCSW, htDetails, ArtNr, SWAID) Then GoTo nextArtikel

                If neu Then
                    If Not htArtikel.ContainsKey("datum") Then htArtikel("datum") = Now.Date
                    ' A new s_articles row is inserted only while SWAID is 0; a nonzero value is
                    ' used as the parent article for the new detail row.
                    If SWAID = 0 Then SWAID = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_articles", htArtikel, "")
                    If SWAID <= 0 Then GoTo Fehler
                    htDetails("articleID") = SWAID
                    If Not htDetails.ContainsKey("kind") Then htDetails("kind") = 1
                    ' The detail row can only be inserted after the article row, since it needs
                    ' its articleID; main_detail_id is then set in a second step.
                    SWADID = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_articles_details", htDetails, "")
                    If SWADID <= 0 Then GoTo Fehler
                    BGWUP_Artikel_MySQL("Update s_articles set main_detail_id=@P0 where id=@P1;", SWADID, SWAID)
                    ' Recording the pair here lets later code in this run, such as
                    ' BGWUP_Artikel_Bundles, see the new detail id.
                    SWDetails(SWADID) = SWAID
                    ' Link rows as the maintenance rebuild writes them: variants get the detail row only.
                    BGWUP_Artikel_MySQL("Insert into scswflex (swtable,screference,swaid,swadid,scltzaend) values ('s_articles_details',@P0,@P1,@P2,@P3);", ArtNr, SWAID, SWADID, htArtikel("changetime"))
                    If BGWUP_Artikel_HauptNr = "" Then BGWUP_Artikel_MySQL("Insert into scswflex (swtable,screference,swaid,swadid,scltzaend) values ('s_articles',@P0,@P1,@P2,@P3);", ArtNr, SWAID, SWADID, htArtikel("changetime"))

                    ' Writing the shop id back would count as a change; turning off
                    ' AutoSetSatzDatum and setting LtzAend keeps the record from matching LtzAend
                    ' > LTZABGLEICH on the next run.
                    BPArtikel_Edit()
                    BPArtikel.AutoSetSatzDatum = False
                    BPArtikel.Fields(selFeldinSWID).Value = SWADID
                    BPArtikel.SetupLtzAendDat(LtzAend)
                    BPArtikel.Post()
                    BPArtikel.AutoSetSatzDatum = True
                Else
                    SWAID = SWDetails(SWADID)
                    ' The code treats any return of the update other than -1 as a failure and
                    ' jumps to the error report, skipping the remaining parts for this article.
                    If MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_articles", htArtikel, " where id=" & SWAID.ToString & ";") <> -1 Then GoTo Fehler
                    If MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_articles_details", htDetails, " where id=" & SWADID.ToString & ";") <> -1 Then GoTo Fehler
                End If
                ' CHANGE '0' marks the row as current; BP_SW_DBCompare in part 3 can later set it
                ' to 'D'.
                BGWUP_Artikel_FB("update or insert into SYNC_S_ARTICLES (SWADID,ORDERNUMBER,LTZAEND,CHANGE) values (@P0,@P1,@P2,'0') matching (SWADID);", SWADID, ArtNr, LtzAend)
                If Not Ohne.Contains("Variants") Then BGWUP_Artikel_Konfigurator(htSCSW, SWAID, SWADID, subShopIDs)

                ' The attribute row is created only when none exists for the detail id, so the
                ' update on the next line always has a row to change and reruns add no duplicates.
                BGWUP_Artikel_MySQL("Insert into s_articles_attributes (articleID,articledetailsID) select @P0,@P1 from dual where not exists (select id from s_articles_attributes where articledetailsID=@P1);", SWAID, SWADID)
                If htAttribute.Count > 0 AndAlso Not Ohne.Contains("Attributes") Then MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_articles_attributes", htAttribute, " where articledetailsID=" & SWADID.ToString & ";")

                'Preise und Liveshopping
                If Not Ohne.Contains("Price") Then ArtikelPreiseÜbertragen(SWAID, SWADID)
                If LiveshoppingAktiv AndAlso Not Ohne.Contains("LiveShopping") Then Sarticles_liveshopping_anlegen(SWAID, SWADID, ArtNr)

                'Kategorien
                If Not Ohne.Contains("Categories") Then
                    ' Categories are rebuilt from scratch: all links are deleted and each ERP
                    ' category with a known shop id is inserted again; unknown ones (id 0 or less)
                    ' are dropped silently.
                    BGWUP_Artikel_MySQL("Delete from s_articles_categories where articleID=@P0;", SWAID)
                    BGWUP_Artikel_Bereich(BPArtikelKategorienZO, "ArtNrKatNr", ArtNr)
                    With BPArtikelKategorienZO
                        Do While Not .Eof
                            Dim KatSWID As Long = HashGetSWCategoryID(IntegerNotDBNull(.Fields("KatNr").Value, 0))
                            If KatSWID > 0 Then BGWUP_Artikel_MySQL("Insert ignore into s_articles_categories (articleID,categoryID) values (@P0,@P1);", SWAID, KatSWID)
                            .Next()
                        Loop
                        .CancelRange()
                    End With
                End If

                'Bilder
                If Not Ohne.Contains("Pic") AndAlso (Not htSCSW.ContainsKey("SCSW_BILDERHOCHLADEN") OrElse BooleanNotDBnull(htSCSW("SCSW_BILDERHOCHLADEN"), True)) Then
                    ' Evaluated with Neu True, so FELDNOUPDATE never suppresses a picture
                    ' description.
                    Dim htBild As Hashtable = BGWUP_Artikel_Zuweisungen("s_articles_img", True, -1)
                    Dim Bilder As New List(Of Object())
                    For Bildnummer As Integer = 1 To Bilderanzahl
                        Dim BildName As String = StringNOTDBNull(htSCSW("SCSW_BILD" & Bildnummer.ToString), "")
                        ' Only values starting with (BLOB) and longer than that six-character
                        ' prefix are pictures; for example "(BLOB)foto.jpg" becomes "foto.jpg"
                        ' through Mid from position 7.
                        If Not BildName.ToUpper.StartsWith("(BLOB)") OrElse BildName.Length < 7 Then Continue For
                        BildName = BPBildnameKorrektur(Mid(BildName, 7), False)
                        ' A picture already in the shop's media (by corrected name) is reused;
                        ' otherwise it is uploaded now, and a result without a media id is
                        ' skipped.
                        Dim BBMM As MediaUploadStruct = If(Medien.ContainsKey(BildName), Medien(BildName), MedienUploadImage(BPTabellenname_Auswahl.ARTIKEL, BildName, Bildnummer))
                        If BBMM.MediaID > 0 Then
                            ' The first picture found gets main 1, all later ones main 2, and
                            ' positions count up without gaps: pictures in slots 1, 3 and 4 become
                            ' positions 1, 2 and 3.
                            Bilder.Add({SWAID, BildName, If(Bilder.Count = 0, 1, 2), StringNOTDBNull(htBild("SCSW_BILDBESCHREIBUNG" & Bildnummer.ToString), ""), Bilder.Count + 1, BBMM.BildBreite, BBMM.BildHöhe, BBMM.Extension, BBMM.MediaID})
                        End If
                    Next
                    ' The old picture rows are deleted only after the new list is built, and only
                    ' when this part runs at all.
                    BGWUP_Artikel_MySQL("Delete from s_articles_img where articleID=@P0;", SWAID)
                    For Each Bild As Object() In Bilder
                        BGWUP_Artikel_MySQL("Insert into s_articles_img (articleID,img,main,description,position,width,height,extension,media_id,relations) values (@P0,@P1,@P2,@P3,@P4,@P5,@P6,@P7,@P8,'');", Bild)
                    Next
                End If

                'Eigenschaften (Filter), unverändert nur mit AlwaysSyncFilter erneut
                If Not NoSyncFilter AndAlso Not Ohne.Contains("Filter") AndAlso FxEigenschaften.Trim <> "" AndAlso htSCSW.ContainsKey("SCSW_EIGENSCHAFTENSET") Then
                    Dim Eigenschaften As List(Of String) = BGWUP_Artikel_Liste(FxEigenschaften, vbLf)
                    ' The checksum covers the property set name and every property line, so
                    ' renaming the set or changing any line forces a resend.
                    Dim Prüfsumme As String = MD5Encrypt(StringNOTDBNull(htSCSW("SCSW_EIGENSCHAFTENSET"), "") & vbLf & String.Join(vbLf, Eigenschaften))
                    ' A stored pair of article number and equal checksum means nothing changed
                    ' since the last send, so the filter data is left as is.
                    If neu OrElse AlwaysSyncFilter OrElse Not Eigenschaftsstand.Contains(ArtNr & vbLf & Prüfsumme) Then
                        Dim FilterID As Long = HashGetSWFilterID(StringNOTDBNull(htSCSW("SCSW_EIGENSCHAFTENSET"), ""))
                        BGWUP_Artikel_MySQL("Update s_articles set filtergroupID=@P0 where id=@P1;", FilterID, SWAID)
                        BGWUP_Artikel_MySQL("Delete from s_filter_articles where articleID=@P0;", SWAID)
                        For Each Zeile As String In Eigenschaften
                            If Not Zeile.Contains(":") Then Continue For
                            ' Each line is split at its first colon: "Maß: 10:20" gives option
                            ' "Maß" and value "10:20"; lines without a colon were skipped just
                            ' above.
                            Dim OptionID As Long = HashGetSWFilterOptionID(Zeile.Substring(0, Zeile.IndexOf(":")).Trim)
                            BGWUP_Artikel_MySQL("Insert ignore into s_filter_relations (groupID,optionID) values (@P0,@P1);", FilterID, OptionID)
                            BGWUP_Artikel_MySQL("Insert ignore into s_filter_articles (articleID,valueID) values (@P0,@P1);", SWAID, HashGetSWFilterValueID(Zeile.Substring(Zeile.IndexOf(":") + 1).Trim, OptionID))
                        Next
                        ' The old checksum row is replaced with the new one, so the next run
                        ' compares against what was just sent.
                        BGWUP_Artikel_MySQL("Delete from scswflex where swtable='EIGENSCHAFTEN' and screference=@P0; Insert into scswflex (swtable,screference,swaid,swreffieldname) values ('EIGENSCHAFTEN',@P0,@P1,@P2);", ArtNr, SWAID, Prüfsumme)
                    End If
                End If

                'Links
                If Not NoSyncLinks AndAlso Not Ohne.Contains("Links") AndAlso FxLinks.Trim <> "" Then
                    BGWUP_Artikel_MySQL("Delete from s_articles_information where articleID=@P0;", SWAID)
                    For Each Zeile As String In BGWUP_Artikel_Liste(FxLinks, vbLf)
                        ' The text before the first comma becomes the description and the rest the
                        ' link; lines without a comma are ignored.
                        If Zeile.Contains(",") Then BGWUP_Artikel_MySQL("Insert into s_articles_information (articleID,description,link,target) values (@P0,@P1,@P2,'_blank');", SWAID, Zeile.Substring(0, Zeile.IndexOf(",")).Trim, Zeile.Substring(Zeile.IndexOf(",") + 1).Trim)
                    Next
                End If

                'Ähnliche Artikel
                If Not NoSyncCrossSelling AndAlso Not Ohne.Contains("CrossSelling") AndAlso FxReferenz.Trim <> "" Then
                    ' The similar-article references are only stored in scswflex with swrefid -1
                    ' here; Sarticles_similar_Artikelzuweisung resolves them after the loop, once
                    ' every referenced article exists in the shop.
                    BGWUP_Artikel_MySQL("Delete from s_articles_similar where articleID=@P0;", SWAID)
                    BGWUP_Artikel_MySQL("Delete from scswflex where swtable='similar' and swaid=@P0;", SWAID)
                    For Each Referenz As String In BGWUP_Artikel_Liste(FxReferenz, ";")
                        BGWUP_Artikel_MySQL("Insert into scswflex (swtable,swaid,screference,swrefid) values ('similar',@P0,@P1,-1);", SWAID, Referenz)
                    Next
                End If

                'Übersetzungen
                If mdlShopwareRest.SWVersionInteger >= 5500 AndAlso Not Ohne.Contains("Translation") Then
                    For Each intSubShopID As Long In subShopIDs
                        Dim htÜbersetzung As Hashtable = BGWUP_Artikel_Zuweisungen("s_core_translations", True, intSubShopID)
                        If htÜbersetzung.Count > 0 Then SetSCoreTranslation(SWAID, "article", intSubShopID.ToString, htÜbersetzung)
                    Next
                End If

                'Dokumente (die Variablen von DOKUMENTE kommen hinzu)
                If Not NoSyncFiles AndAlso Not Ohne.Contains("Files") AndAlso FxDokument.Trim <> "" Then
                    BGWUP_Artikel_MySQL("Delete from s_articles_downloads where articleID=@P0;", SWAID)
                    BPDokumente.Indices("Nr").Select()
                    BPDokumente.SetKey()
                    BPDokumente_Nr.AsString = ArtNr
                    ' KeyFieldCount 1 makes GotoKey match on the article number alone; the loop
                    ' below stops at the first record of another number.
                    BPDokumente.KeyFieldCount = 1
                    If BPDokumente.GotoKey() Then
                        Do While Not BPDokumente.Eof AndAlso StringNOTDBNull(BPDokumente_Nr.Text, "") = ArtNr
                            ' Only documents linked to an article record are considered; the
                            ' formula FxDokument then decides per document whether it is sent.
                            If BPDokumente.Fields("DBBkzBez").Text.ToUpper = "ARTIKEL" Then
                                LL_GetVariables_From_BP("DOKUMENTE", "DOKUMENTE", False, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
                                If BooleanNotDBnull(BGWUP_Artikel_Wert(FxDokument), False) Then
                                    Dim htDok As Hashtable = BGWUP_Artikel_Zuweisungen("s_articles_downloads", True, -1)
                                    Dim Dok As MediaUploadStruct = MedienUploadDokument(StringNOTDBNull(htDok("SCSW_DOCFILENAME"), ""), ArtNr)
                                    ' A download row is written only when the upload returned a
                                    ' media id.
                                    If Dok.MediaID > 0 Then BGWUP_Artikel_MySQL("Insert into s_articles_downloads (articleID,description,filename,size) values (@P0,@P1,@P2,@P3);", SWAID, StringNOTDBNull(htDok("SCSW_DOCDESCRIPTION"), ""), Dok.FTPDateinameMitPfadundEndung, Dok.Dateigroesse)
                                End If
                            End If
                            BPDokumente.Next()
                        Loop
                    End If
                End If

                'Zubehör (zuletzt, da die Variablen von ARTIKELZUSAETZE hinzukommen)
                If Not NoSyncReference AndAlso Not Ohne.Contains("Reference") AndAlso FxZubehör.Trim <> "" Then
                    BGWUP_Artikel_MySQL("Delete from s_articles_relationships where articleID=@P0;", SWAID)
                    BGWUP_Artikel_MySQL("Delete from scswflex where swtable='zubehoer' and swaid=@P0;", SWAID)
                    With BPArtikelZusaetze
                        ' An earlier range on this table would limit GotoKey, so it is cancelled
                        ' before positioning.
                        If .IsRanged Then .CancelRange()
                        .Indices("ZARTNR").Select()
                        .SetKey()
                        .Fields("ZARTNR").AsString = ArtNr
                        .KeyFieldCount = 1
                        If .GotoKey Then
                            Do While Not .Eof AndAlso StringNOTDBNull(.Fields("ZARTNR").Text, "") = ArtNr
                                LL_GetVariables_From_BP("ARTIKELZUSAETZE", "ARTIKELZUSAETZE", False, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
                                ' Each accepted accessory row stores the referenced article number
                                ' with swrefid -1; Sarticles_relationships_Artikelzuweisung later
                                ' turns these into shop relations.
                                If BooleanNotDBnull(BGWUP_Artikel_Wert(FxZubehör), False) Then BGWUP_Artikel_MySQL("Insert into scswflex (swtable,swaid,screference,swrefid) values ('zubehoer',@P0,@P1,-1);", SWAID, StringNOTDBNull(.Fields("ArtNr").Text, "").Trim)
                                .Next()
                            Loop
                        End If
                    End With
                End If

                Protokoll.WriteEntryProcedure("Artikel " & ArtNr & If(neu, " angelegt", " aktualisiert") & " (articleID " & SWAID.ToString & ", articledetailsID " & SWADID.ToString & ")", 10)
                GoTo nextArtikel
' Errors are reported per article and then fall through to nextArtikel, so the run continues and
' the counter still advances.
Fehler:
                BGWProgress.Art = mdlAllgemein.BGWProgressArt.FEHLER
                BGWProgress.Meldung = "Es gab einen Fehler den Artikel " & ArtNr & " im Shop anzulegen/zu aktualisieren. Protokoll prüfen!"
                BW.ReportProgress(0, BGWProgress)
nextArtikel:
                If BW.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If
                AktZähler += 1
                BGWProgress.Art = mdlAllgemein.BGWProgressArt.FORTSCHRITTSANZEIGE
                BGWProgress.Counter = AktZähler
                BGWProgress.Rekordanzahl = Artikelliste.Count
                BGWProgress.Labeltext = "Artikel:"
                ' Percent of the list done, for example article 7 of 20 gives 35.
                BW.ReportProgress(CInt(AktZähler * 100 / Artikelliste.Count), BGWProgress)
                ' Unless disabled, the shop cache is cleared after every 20th article.
                If Not ShopCacheBleibtLeer AndAlso AktZähler Mod 20 = 0 Then mdlSCSWFlex.Shopcache_leeren(True)
            Next
            BGWUP_Artikel_Bundles(SWDetails, selFeldinSWID)

            'Verweise auf andere Artikel erst auflösen, wenn alle Artikel im Shop sind
            If Not NoSyncCrossSelling Then Sarticles_similar_Artikelzuweisung()
            If Not NoSyncReference Then Sarticles_relationships_Artikelzuweisung()
        End If

        '####################################################################################################################
        ' TEIL 3 - Artikel, deren Webshop-Kennzeichen im büro+ entfernt wurde (oder die es dort nicht mehr gibt), im Shop löschen
        '####################################################################################################################
        BP_SW_DBCompare(New BP_SW_Tabellenvergleich_sync_struct With {.BPTabellenname = "SYNC_N_ARTIKEL", .BPFeldname = "ARTNR", .SWTabellenname = "SYNC_S_ARTICLES", .SWFeldname = "ORDERNUMBER", .Prüfdatum_String = LTZABGLEICH.ToString}, SCSWFlexLizenz.ModulGeschwindigkeit)
        ' The rows are read into the SYNC_S_ARTICLES table of FBDataset, which is also checked
        ' after the deletes below.
        FBFillDataset("SYNC_S_ARTICLES", 35, "", "Select SWADID,ORDERNUMBER from SYNC_S_ARTICLES where CHANGE='D' and SWADID>0;", "", Nothing, Nothing)
        For Each Dr As DataRow In FBDataset.Tables("SYNC_S_ARTICLES").Rows
            ' Each marked detail id loses its detail, attribute, price and scswflex rows; the
            ' s_articles row itself stays.
            BGWUP_Artikel_MySQL("Delete from s_articles_details where id=@P0; Delete from s_articles_attributes where articledetailsID=@P0; Delete from s_articles_prices where articledetailsID=@P0; Delete from scswflex where swadid=@P0;", Dr("SWADID"))
            Protokoll.WriteEntryProcedure("Artikel " & Dr("ORDERNUMBER").ToString & " im Shop gelöscht (Webshop-Kennzeichen im büro+ entfernt)", 999)
        Next
        ' The marked rows are removed from the sync table so the next run does not delete them
        ' again.
        FBExecuteSQLNonQuery("Delete from SYNC_S_ARTICLES where CHANGE='D' and SWADID>0;", Nothing, "")
        'Artikel ohne Details (mit Attributen und Kategorien) entfernt die Wartungsroutine
        If FBDataset.Tables("SYNC_S_ARTICLES").Rows.Count > 0 Then CheckForUngueltigeArtikel_und_korrigiere()

        ' The new time is saved only here, after the upload and delete steps have finished.
        FBSetProgrammParameter("SYNCZEIT_ARTIK_LTZERFOLG", mdlFBDatenbank.FBProgramParameterType.DATE, ltzabgleichNeu, "APPPARAMETER", Nothing)
        ' A requested full re-upload is done once and then switched off again.
        If ReDoArtikelupload Then FBSetProgrammParameter("ReDoArtikelupload", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        ResetQuickUpload()
        ' The cached copy is removed so the next read of SYNCZEIT_ARTIK_LTZERFOLG gets the value
        ' just stored.
        SyncLock FBHashProgrammParameter.SyncRoot
            FBHashProgrammParameter.Remove("SYNCZEIT_ARTIK_LTZERFOLG")
        End SyncLock
        ' A cancel noticed this late still sets e.Cancel, although the new time has already been
        ' stored.
        If BW.CancellationPending Then
            e.Cancel = True
            Exit Sub
        End If
        e.Result = 100
    End Sub

    ''' <summary>Evaluates the assignments of one target table (translations of one subshop) for the positioned article.</summary>
    Private Function BGWUP_Artikel_Zuweisungen(Zieltabelle As String, Neu As Boolean, Subshop As Long) As Hashtable
        ' Field names compare without case, and only the first assignment per field name is kept,
        ' so later rows for the same name in the Feldname order are ignored.
        Dim ht As New Hashtable(StringComparer.OrdinalIgnoreCase)
        Dim FX As New mdlBP_LL_Felder.LL_FXWertStruct
        For Each Dr As DataRow In FBDataset.Tables("Feldzuweisungen_sarticles").Rows
            If Not String.Equals(Dr("Zieltabelle").ToString, Zieltabelle, StringComparison.OrdinalIgnoreCase) Then Continue For
            ' A subshop of 0 or more selects only rows of that subshop; -1 takes all rows of the
            ' target table.
            If Subshop >= 0 AndAlso LongNotDBNull(Dr("SUBSHOP"), -1) <> Subshop Then Continue For
            If Subshop >= 0 AndAlso Dr("Feldname").ToString.ToUpper.StartsWith("SCSW_VAR") Then Continue For ' the configurator's (BGWUP_Artikel_Konfigurator)
            ' FELDNOUPDATE rows are evaluated for new articles only.
            If Dr("FELDNOUPDATE").ToString.ToUpper = "TRUE" And Not Neu Then Continue For
            FX.Fehler_erhalten = False
            FX.FeldTyp = Dr("FELDTYP").ToString.ToUpper
            FX.FXFormel = Dr("Feldzuweisung").ToString
            FX.FXWert = ""
            FX.Meldung = ""
            FX.Zieltabelle = "Artikel"
            FX.Zieldataset = Nothing
            FX.Feldname = Dr("Feldname").ToString
            ' The formula is evaluated against the variables loaded for the positioned records; a
            ' failed evaluation leaves the field out of the result instead of sending an empty
            ' value.
            FX = LL_GetFXValue(FX)
            If FX.Fehler_erhalten Then Continue For
            ' HTML-flagged string values are converted from RTF; HTML_SCHRIFTART is passed through
            ' as "TRUE" or "FALSE".
            If FX.FeldTyp = "STRING" AndAlso Dr("HTML").ToString.ToUpper = "TRUE" Then
                FX.FXWert = ConvertRTF2HTML(FX.FXWert, If(Dr("HTML_SCHRIFTART").ToString.ToUpper = "TRUE", "TRUE", "FALSE"))
            End If
            If Not ht.ContainsKey(FX.Feldname) Then ht.Add(FX.Feldname, FX.FXWert)
        Next
        Return ht
    End Function

    ''' <summary>Value of a formula for the positioned records; Nothing (logged) when it fails.</summary>
    Private Function BGWUP_Artikel_Wert(Formel As String) As Object
        Try
            ' Any exception is logged with the formula and turns into Nothing, which callers read
            ' as "" or False through their NotDBNull helpers.
            Return LL19.LL.EvaluateExpression(Formel, False)
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Die Zuweisung: " & Formel & " konnte nicht ausgewertet werden: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>Evaluates a list formula for the positioned article and splits it into its trimmed, non-empty entries.</summary>
    Private Function BGWUP_Artikel_Liste(Formel As String, Trenner As String) As List(Of String)
        Dim Ergebnis As New List(Of String)
        ' ¶ marks and line feeds both end an entry, carriage returns are dropped, and every
        ' character of Trenner splits; with ";" the value "A; B;;C" gives A, B and C.
        For Each s As String In Replacestr(StringNOTDBNull(BGWUP_Artikel_Wert(Formel), ""), "¶", vbLf).Replace(vbCr, "").Split(Trenner.ToCharArray)
            If s.Trim <> "" Then Ergebnis.Add(s.Trim)
        Next
        Return Ergebnis
    End Function

    ''' <summary>Limits an ERP table, on an index that begins with ArtNr, to the records of one article.</summary>
    Private Sub BGWUP_Artikel_Bereich(Tabelle As Object, Index As String, ArtNr As String)
        ' KeyFieldCount 1 makes the range cover only the ArtNr part of the index, so all records
        ' of the article fall inside it.
        If Tabelle.IsRanged Then Tabelle.CancelRange()
        Tabelle.Indices(Index).Select()
        Tabelle.SetRangeStart()
        Tabelle.Fields("ArtNr").AsString = ArtNr
        Tabelle.KeyFieldCount = 1
        Tabelle.SetRangeEnd()
        Tabelle.Fields("ArtNr").AsString = ArtNr
        Tabelle.KeyFieldCount = 1
        Tabelle.ApplyRange()
    End Sub

    Private Sub BGWUP_Artikel_MySQL(SQL As String, ParamArray Werte() As Object)
        Using cmd As New MySqlCommand(SQL)
            For i As Integer = 0 To Werte.Length - 1
                cmd.Parameters.AddWithValue("@P" & i.ToString, Werte(i))
            Next
            MySQLExecuteQueryWithParameter(cmd)
        End Using
    End Sub

    ''' <summary>
    ''' Same binding scheme as BGWUP_Artikel_MySQL, for statements on the local Firebird database.
    ''' </summary>
    Private Sub BGWUP_Artikel_FB(SQL As String, ParamArray Werte() As Object)
        Using cmd As New FbCommand(SQL)
            For i As Integer = 0 To Werte.Length - 1
                cmd.Parameters.AddWithValue("@P" & i.ToString, Werte(i))
            Next
            FBExecuteQueryWithParameter(cmd)
        End Using
    End Sub

    ''' <summary>
    ''' Loads the variables of the positioned article's related records as the settings pages' sample
    ''' loader offers them: variant attributes (ARTIKEL_MANDANT_ARTAP1-10), product group, the free
    ''' tables in use, unit and standard supplier; with MitLager also each main warehouse's stock row
    ''' (ARTIKEL_LAGER_xx). A missing record gives empty values.
    ''' </summary>
    Private Sub BGWUP_Artikel_Variablen(ArtNr As String, MitLager As Boolean)
        ' The ten variant attribute records are found through VgbAusPVar1 to VgbAusPVar10 of the
        ' article; an empty reference just gives empty variables.
        For i As Integer = 1 To 10
            BGWUP_Artikel_Variablen_Satz(BPMandant_ArtAP, "Nr", "MANDANT_ARTAP" & i.ToString, "ARTIKEL_MANDANT_ARTAP" & i.ToString, "Nr", StringNOTDBNull(BPArtikel.Fields("VgbAusPVar" & i.ToString).Value, ""))
        Next
        BGWUP_Artikel_Variablen_Satz(BPWarengruppen, "Nr", "WARENGRUPPEN", "WARENGRUPPEN", "WgrNr", StringNOTDBNull(BPArtikel.Fields("WgrNr").Text, ""))
        For i As Integer = 1 To 3
            ' A free table is read only when its FT00xUse parameter is set; its index and key
            ' field come from parameters, the key value is always the article number.
            If FBHashGetProgrammParameter("FT00" & i.ToString & "Use", mdlFBDatenbank.FBProgramParameterType.BOOLEAN) Then BGWUP_Artikel_Variablen_Satz(BPFreieTabelle(i), FBHashGetProgrammParameter("FT00" & i.ToString & "RefIndex", mdlFBDatenbank.FBProgramParameterType.STRING).ToString, "FREIETABELLE00" & i.ToString, "FREIETABELLE00" & i.ToString, FBHashGetProgrammParameter("FT00" & i.ToString & "RefField", mdlFBDatenbank.FBProgramParameterType.STRING).ToString, ArtNr)
        Next
        BGWUP_Artikel_Variablen_Satz(BPMandant_Einh, "KuBez", "MANDANT_EINH", "ARTIKEL_MANDANT_EINH", "KuBez", StringNOTDBNull(BPARTIKEL_EINH.Text, ""))
        With BPARTIKELLIEFERANTEN
            .Indices("ArtNrAdrNr").Select()
            .SetKey()
            .Fields("ArtNr").AsString = ArtNr
            .KeyFieldCount = 1
            Dim Gefunden As Boolean = .GotoKey
            ' The article's supplier rows are walked until the standard supplier or the end of
            ' this article's rows; when none is flagged the supplier variables are loaded empty.
            Do While Gefunden AndAlso Not BooleanNotDBnull(.Fields("StdKz").Value, False)
                .Next()
                Gefunden = Not .Eof AndAlso StringNOTDBNull(.Fields("ArtNr").Text, "").ToUpper = ArtNr.ToUpper
            Loop
            LL_GetVariables_From_BP("ARTIKELLIEFERANTEN", "ARTIKELLIEFERANTEN", False, Nothing, Not Gefunden, SCSWFlexLizenz.ModulGeschwindigkeit)
        End With
        If Not MitLager Then Exit Sub
        ' One variable set per main warehouse, positioned on the two-field key warehouse number
        ' plus article number.
        For Each Stammlager As String In BPLager_Stammlagerliste
            BGWUP_Artikel_Variablen_Satz(BPLAGER, "LagNr", "LAGER" & Stammlager, "ARTIKEL_LAGER_" & Stammlager, "LagNr", Stammlager, "ArtNr", ArtNr)
        Next
    End Sub

    ''' <summary>Positions Tabelle on the key (field, value, field, value ...) of Index and loads its variables (empty when not found).</summary>
    Private Sub BGWUP_Artikel_Variablen_Satz(Tabelle As Object, Index As String, Name As String, Präfix As String, ParamArray FeldWert() As String)
        Tabelle.Indices(Index).Select()
        Tabelle.SetKey()
        ' FeldWert holds field and value pairs, so it must have an even length; for example four
        ' entries give KeyFieldCount 2.
        For i As Integer = 0 To FeldWert.Length - 1 Step 2
            Tabelle.Fields(FeldWert(i)).AsString = FeldWert(i + 1)
        Next
        Tabelle.KeyFieldCount = FeldWert.Length \ 2
        LL_GetVariables_From_BP(Name, Präfix, False, Nothing, Not Tabelle.GotoKey, SCSWFlexLizenz.ModulGeschwindigkeit)
    End Sub
#End Region

End Class
