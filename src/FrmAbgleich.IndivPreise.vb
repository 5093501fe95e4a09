' Synchronises customer-specific article prices from the BPAbwArtikelDaten table into the shop's
' MySQL price-group tables, inside a BackgroundWorker. Rows changed since the last successful run
' are first upserted into the Firebird table SYNC_N_INDIVPREISE, or deleted from it.
' BP_SW_DBCompare then receives that table together with SYNC_S_INDIVPREISE. Rows of
' SYNC_N_INDIVPREISE whose CHANGE is N or C are then written to s_plugin_pricegroups_prices and
' recorded in sync_s_indivpreise, and rows flagged D in sync_s_indivpreise are deleted from the
' shop. Progress is reported through one shared BGWProgress object, and the start time is stored
' as the new last-success time only when the run gets past every earlier cancellation check.
Imports System.ComponentModel
Imports BpNT
Imports combit.ListLabel19
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports ObveZo.FrmAbgleich
Imports ObveZo.mdlAllgemein
Imports ObveZo.mydataset
Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a Firebird string literal, for
    ''' example O'Neil becomes O''Neil; every AdrNr#ArtNr key written to the mirror tables passes
    ''' through here.
    ''' </summary>
    Private Shared Function FBText(ByVal wert As String) As String
        Return wert.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Escapes a value for a MySQL string literal; it is used for the ordernumber and price-group
    ''' name lookups, while ids and prices are concatenated as numbers.
    ''' </summary>
    Private Shared Function MySQLText(ByVal wert As String) As String
        Return MySqlHelper.EscapeString(wert)
    End Function
    ''' <summary>
    ''' Runs three phases in order: collect changed prices into the mirror, push new and changed
    ''' prices to the shop, then delete prices flagged D; any cancellation exits before the
    ''' last-success time is saved, so the next run restarts from the old time.
    ''' </summary>
    Private Sub BGWUP_IndivPreise_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWUP_IndivPreise.DoWork


        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        Dim SQLStmt As String, SQLStmt2 As String


        ' One BGWProgress instance is reused for every ReportProgress call, with Art switched
        ' between status message and progress bar before each call.
        Dim BGWP As New BGWProgress


        Dim LtzAbgleich As Date

        Dim _SW_LTZAend As DateTime

        Dim Anspsel_RE_Feldname_BP As String

        ' The last successful run's time becomes the lower bound of the LtzAend range scanned
        ' below.
        LtzAbgleich = CDate(FBGetProgrammParameter("SYNCZEIT_INDIVPREISE_LTZERFOLG", FBProgramParameterType.DATE, "APPPARAMETER", Nothing))
        ' Captured before any work starts and saved as the new last-success time at the end, so
        ' rows changed while this run is in progress fall into the next run's range.
        Dim AktZeit = Now
        Dim dbsyncdatum = CDate(FBGetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, "APPPARAMETER", Nothing))
        ' Holds the name of the contact-person field that carries the shop user id; it is used as
        ' a field name when walking BPAnsprechpartner.
        Anspsel_RE_Feldname_BP = (FBGetProgrammParameter("BPAnspSelFeld_RE", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)).ToString

        Dim Preisgruppe As Long

        Dim ArSPRow As DataRow

        Dim AdrNr As String, ArtNr As String

        Dim MwsSatz As Double

        Dim Al_Ansp As New List(Of Long)

        Dim Kopf_Datensatz_Aktualisieren_IndivPreis_BP As BP_SW_Tabellenvergleich_sync_struct


        Dim Rekordzahl As Integer

        Dim DatensatzNeu As Boolean


        Dim Adresse_Material_Preis_Als_Brutto_Geprueft_BP As Boolean

        ' Caches per address number the shop price-group id found via its contacts, so later rows
        ' of the same address skip the contact walk; addresses without a group are never added and
        ' are looked up again for each of their rows.
        Dim Adressnummer_IndivPreis_ID As New Hashtable
        ' Caches per address the Iklstkz flag, which tells whether the address is priced gross; it
        ' is read back on the cached path.
        Dim Adressnummer_Brutto As New Hashtable

        ' When true, a stored price of exactly 0 is not synchronised and its mirror row is removed
        ' instead.
        Dim abweichenderpreis_nicht_uebernehmen_bei0 As Boolean = FBGetProgrammParameter("NoKundenspezifische0EuroPreise", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        Dim articleid As Long
        Dim articledetailsid As Long

        Dim idshop As Long

        ' The range is cancelled first so that RecordCount, taken before the date range below is
        ' applied, covers the whole table.
        If BPAbwArtikelDaten.IsRanged Then
            BPAbwArtikelDaten.CancelRange()
        End If

        Rekordzahl = BPAbwArtikelDaten.RecordCount

        _SW_LTZAend = LtzAbgleich

        Protokoll.WriteEntryProcedure("büro+ kundenspezifische Artikelpreise (abweichende Artikeldaten) prüfen ab: " + _SW_LTZAend.ToString, 999)
        Meldung = Rekordzahl.ToString + " " + "kundenspezifische Artikelpreise ab " + _SW_LTZAend.ToString + " werden geprüft."


        BGWP.Art = BGWProgressArt.DGVStatusmeldung
        BGWP.DGVStatusmeldung = Meldung
        worker.ReportProgress(0, BGWP)

        BGWP.Art = BGWProgressArt.Fortschrittsanzeige
        BGWP.Counter = 0
        BGWP.Rekordanzahl = 0
        BGWP.Labeltext = "Kundenspezifische Preise:"

        worker.ReportProgress(0, BGWP)

        ' Restricts the scan to rows whose LtzAend lies between the last success and now, using
        ' the LtzAend index; this Now is later than AktZeit, so rows changed in between are
        ' visited now and again on the next run.
        With BPAbwArtikelDaten
            .First()
            .Indices("LtzAend").Select()
            .SetRangeStart()
            .Fields("LtzAend").AsDateTime = _SW_LTZAend
            .SetRangeEnd()
            .Fields("LtzAend").AsDateTime = Now
            .ApplyRange()

        End With

        Dim AbwPreisLtzAend As DateTime

        Dim AbwPreisIklStKz As Boolean

        Dim AbwPreis As Double

        With BPAbwArtikelDaten

            While Not .Eof

                ' Keys are trimmed and joined as AdrNr#ArtNr, for example 10001 and A-55 give
                ' 10001#A-55, which is the single key column of both mirror tables.
                AdrNr = StringNOTDBNull(.Fields("AdrNr").Text, "").Trim
                ArtNr = StringNOTDBNull(.Fields("ArtNr").Text, "").Trim
                AbwPreis = DoubleNOTDBNull(.Fields("AbwPr").Value, 0.0)
                ' A zero price with the parameter set removes the pair from SYNC_N_INDIVPREISE, so
                ' it no longer takes part in the comparison.
                If AbwPreis = 0 And abweichenderpreis_nicht_uebernehmen_bei0 Then
                    SQLStmt = "Delete from SYNC_N_INDIVPREISE where AdrNrArtNr='" + FBText(AdrNr + "#" + ArtNr) + "';"
                    FBExecuteSQLNonQuery(SQLStmt, Nothing, "")
                    Protokoll.WriteEntry("Der Artikel: " + ArtNr + " ist bei der Adresse: " + AdrNr + " mit 0,- Euro als abweichender Preis hinterlegt - er soll nicht übernommen werden.", 999)
                Else
                    'Nur gestzte Abwartikel sollen übernommen werden
                    'wenn jetzt der Abwartikel nicht gesetzt ist - soll er gelöscht sein.
                    If BooleanNotDBnull(.Fields("GspKz").Value, False) Then
                        Meldung = ""
                        SQLStmt = "Delete from SYNC_N_INDIVPREISE where AdrNrArtNr='" + FBText(AdrNr + "#" + ArtNr) + "';"
                        FBExecuteSQLNonQuery(SQLStmt, Nothing, "")
                        Protokoll.WriteEntry("Der Artikel: " + ArtNr + " ist bei der Adresse: " + AdrNr + " als abweichender Preis hinterlegt - der abw. Preis ist aber gesperrt und wird daher hier nicht übernommen.", 999)
                    Else
                        ' Rows without an address are only logged; their mirror row, if any, is
                        ' left unchanged.
                        If AdrNr = "" Then
                            Protokoll.WriteEntry("Beim Artikel: " + ArtNr + " ist zwar ein individueller Preis in der Datenbank - dazu fehlt aber eine Adressnummer - daher wird er hier nicht übernommen.", 10)

                        Else
                            ' Firebird upsert keyed on AdrNrArtNr, with Change set to '0' and
                            ' WShopKZ set to 1; LtzAend is written as the text of the field
                            ' value's ToString.
                            SQLStmt2 = "update or insert into SYNC_N_INDIVPREISE (AdrNrArtNr,AdrNr,ArtNr,LtzAend,Change,WShopKZ) values "
                            SQLStmt2 += "("
                            SQLStmt2 += "'" + FBText(AdrNr + "#" + ArtNr) + "',"
                            SQLStmt2 += "'" + FBText(AdrNr) + "',"
                            SQLStmt2 += "'" + FBText(ArtNr) + "',"
                            SQLStmt2 += "'" + .Fields("LtzAend").Value.ToString + "',"
                            SQLStmt2 += "'0',"
                            SQLStmt2 += "1"
                            SQLStmt2 += " ) matching (AdrNrArtNr)"
                            FBExecuteSQLNonQuery(SQLStmt2, Nothing, "")
                        End If
                    End If
                End If


                ' Cancellation is checked once per source row, after that row's SQL has run.
                If worker.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If

                .Next()
            End While
        End With

        ' Counts the whole mirror table, not only the rows touched in this run.
        Rekordzahl = FBGetRecordcount("SYNC_N_INDIVPREISE", "", Nothing)

        Meldung = Rekordzahl.ToString + " " + "kundenspezifische Preise in Vergleichstabelle aufgenommen."

        Protokoll.WriteEntry(Meldung, 999)

        'bei anderen Artikeln soll der Wert WShopKZ = 0 sein - aus Sicherheitsgründen wird der hier vorsichtshalber noch einmal durchgeführt.
        SQLStmt = "update sync_n_indivpreise set wshopkz=0 where (artnr) not in (Select Artnr from sync_n_artikel)"
        FBExecuteSQLNonQuery(SQLStmt, Nothing, "")

        ' Describes the comparison: both mirror tables and their shared key column ADRNRARTNR,
        ' plus the lower date bound of this run.
        Kopf_Datensatz_Aktualisieren_IndivPreis_BP.BPTabellenname = "SYNC_N_INDIVPREISE"
        Kopf_Datensatz_Aktualisieren_IndivPreis_BP.BPFeldname = "ADRNRARTNR"

        Kopf_Datensatz_Aktualisieren_IndivPreis_BP.SWTabellenname = "SYNC_S_INDIVPREISE"
        Kopf_Datensatz_Aktualisieren_IndivPreis_BP.SWFeldname = "ADRNRARTNR"

        Kopf_Datensatz_Aktualisieren_IndivPreis_BP.Prüfdatum_String = _SW_LTZAend

        BP_SW_DBCompare(Kopf_Datensatz_Aktualisieren_IndivPreis_BP, False)


        ' Only rows marked N (new) or C (changed) are loaded; they land in FBDataset under the
        ' table name sync_n_IndivPreise.
        SQLStmt = "Select AdrNrArtNr,AdrNr,ArtNr,Change,Ltzaend from sync_n_IndivPreise where sync_n_IndivPreise.change='N' or sync_n_IndivPreise.change='C';"

        FBFillDataset("sync_n_IndivPreise", FBDatabaseConnection.NorviDex, "", SQLStmt, "", Nothing, Nothing)


        Rekordzahl = FBDataset.Tables("sync_n_IndivPreise").Rows.Count

        If Rekordzahl = 1 Then
            Meldung = "Ein kundenspezifischer Preis wird hinzugefügt/geändert."
        Else
            Meldung = "Es werden " + Rekordzahl.ToString + " kundenspezifische Preise hinzugefügt/geändert."
        End If
        BGWP.Art = BGWProgressArt.DGVStatusmeldung
        BGWP.DGVStatusmeldung = Meldung
        BGWP.Labeltext = "Kundenspezifische Preise:"
        worker.ReportProgress(0, BGWP)

        Dim indivpreiseloeschen As New List(Of String)

        ' The address caches are cleared so every run resolves price groups from fresh shop data.
        If Rekordzahl <> 0 Then
            Al_Ansp.Clear()
            Adressnummer_IndivPreis_ID.Clear()

            For Each ArSPRow In FBDataset.Tables("sync_n_IndivPreise").Rows
                StopUhr.Reset()


                StopUhr.Start()

                AdrNr = CStr(ArSPRow.Item("AdrNr")).Trim


                ' On the first row of an address, the address record supplies the gross flag and
                ' the contact persons supply the shop price group; a missing address skips the row
                ' without caching anything.
                If ((Not (Adressnummer_IndivPreis_ID.Contains(AdrNr)))) Then
                    If BPAdressen.IsRanged Then
                        BPAdressen.CancelRange()
                    End If

                    BPAdressen.Indices("Nr").Select()

                    BPAdressen.SetKey()
                    BPAdressen_AdrNr.AsString = AdrNr

                    If Not BPAdressen.GotoKey() Then
                        Meldung = "In der Tabelle der kundenspezifischen Preise ist die Adressnummer: " + AdrNr + " eingetragen - diese Adresse gibt es aber gar nicht."
                        If worker.CancellationPending = True Then
                            e.Cancel = True
                            Exit Sub
                        End If
                        Continue For
                    Else
                        Adresse_Material_Preis_Als_Brutto_Geprueft_BP = BooleanNotDBnull(BPAdressen.Fields("Iklstkz").Value, False)
                        Adressnummer_Brutto(AdrNr) = Adresse_Material_Preis_Als_Brutto_Geprueft_BP
                    End If

                    Protokoll.WriteEntryProcedure("-----  Adresse: " + AdrNr, 10)

                    Preisgruppe = 0
                    idshop = 0
                    ' With KeyFieldCount 1, GotoKey positions on the first contact of the address;
                    ' the loop then walks all of its contacts until AdrNr changes.
                    With BPAnsprechpartner
                        .First()

                        .Indices("AdrNrAnsNrAspNr").Select()
                        .SetKey()

                        BPAnsprechpartner_AdrNr.AsString = AdrNr

                        .KeyFieldCount = 1

                        .GotoKey()

                        While Not .Eof And BPAnsprechpartner_AdrNr.AsString = AdrNr
                            ' Every contact with a shop user id greater than 0 triggers
                            ' Check_s_plugin_pricegroup, but only the first non-zero group is
                            ' cached; for example, contacts with ids 0, 512 and 640 cause two
                            ' calls, and the group from 512 is kept if it is non-zero.
                            idshop = LongNotDBNull(.Fields(Anspsel_RE_Feldname_BP).Value, 0)
                            If idshop > 0 Then
                                Protokoll.WriteEntry("(6) Für die Adressnummer: " + AdrNr + " wurde die Shopware UserID: " + idshop.ToString + " beim Ansprechpartner mit der Mailadresse: " + StringNOTDBNull(.Fields("EMail1").Text, "") + " gefunden - dazu wird nun die ID für die kundenindividuellen Preise aus dem Shop geladen.", 10)

                                Preisgruppe = 0

                                Preisgruppe = Check_s_plugin_pricegroup(AdrNr, idshop, Adresse_Material_Preis_Als_Brutto_Geprueft_BP)

                                If Not Adressnummer_IndivPreis_ID.Contains(AdrNr) And Preisgruppe <> 0 Then
                                    Adressnummer_IndivPreis_ID.Add(AdrNr, Preisgruppe)
                                End If
                            End If

                            .Next()
                        End While

                        ' No contact yielded a group, so the row is skipped; the address stays
                        ' uncached and its next row repeats the whole lookup.
                        If Not (Adressnummer_IndivPreis_ID.Contains(AdrNr)) Then

                            Meldung = "Adresse: " + " " + AdrNr + " scheint nicht im Shop zu sein - es kann keine Preisgruppe für diese Adresse ermittelt werden."

                            Protokoll.WriteEntryProcedure(Meldung, 999)

                            If worker.CancellationPending = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                            Continue For

                        End If


                        Preisgruppe = CLng(Adressnummer_IndivPreis_ID.Item(AdrNr))

                    End With



                Else
                    ' Cached path: both the group and the gross flag come from the two hashtables.
                    Preisgruppe = CLng(Adressnummer_IndivPreis_ID.Item(AdrNr))
                    Adresse_Material_Preis_Als_Brutto_Geprueft_BP = CBool(Adressnummer_Brutto(AdrNr))
                End If


                ArtNr = CStr(ArSPRow.Item("ArtNr")).Trim

                ' The mirror row's change time is later written as scsw_ltzaend in the shop and as
                ' ltzaend in sync_s_indivpreise.
                Dim BPPreisbezugsdatum = CDate(ArSPRow.Item("LtzAend"))

                If BPAbwArtikelDaten.IsRanged Then
                    BPAbwArtikelDaten.CancelRange()
                End If

                ' Re-reads the current price row by address and article; if it no longer exists,
                ' neither the shop nor sync_s_indivpreise is written for this row.
                With BPAbwArtikelDaten
                    .First()
                    .Indices("AdrNrArtNr").Select()
                    .SetKey()
                    .Fields("AdrNr").AsString = AdrNr
                    .Fields("ArtNr").AsString = ArtNr
                    If Not .GotoKey() Then
                        Protokoll.WriteErrorEntry("Der abweichende Preis des Artikels: " + ArtNr + " vom Kunden: " + AdrNr + " kann nicht mehr gefunden werden")

                    Else

                        Dim articledetailsid_office As Long = 0
                        articleid = 0

                        ' The shop variant id and its parent article id are looked up by
                        ' ordernumber; a result of 0 is treated as not found, and the row is
                        ' skipped with a log entry.
                        articledetailsid_office = MySQLGetLongVALUE("select id from s_articles_details where s_articles_details.ordernumber='" + MySQLText(ArtNr) + "';")

                        If articledetailsid_office = 0 Then
                            Protokoll.WriteEntryProcedure("Der Artikel: " + ArtNr + " hat zwar einen kundenspezifischen Preis, er ist aber nicht im Shop.", 999)
                        Else

                            articleid = MySQLGetLongVALUE("select articleID from s_articles_details where s_articles_details.ordernumber='" + MySQLText(ArtNr) + "';")

                            If articleid = 0 Then
                                Protokoll.WriteEntryProcedure("Der Artikel: " + ArtNr + " hat zwar einen Eintrag in der s_articles_details Tabelle, dazu findet sich aber kein Eintrag in der s_articles Tabelle", 999)
                            Else

                                ' The price is taken from the freshly located row, not from the
                                ' value read in the first phase.
                                AbwPreis = DoubleNOTDBNull(.Fields("AbwPr").Value, 0)
                                AbwPreisLtzAend = DateNOTDBNull(.Fields("LtzAend").Value, #1/1/1900#)
                                AbwPreisIklStKz = BooleanNotDBnull(.Fields("IklStKz").Value, False)

                                'Wenn das kzindivpreis vom brutto auf net zu net auf brutto zu behandeln ist
                                If Adresse_Material_Preis_Als_Brutto_Geprueft_BP <> AbwPreisIklStKz Then

                                    'Mehrwersteuer-Roundfaktor ermitteln

                                    BPArtikel.Indices("Nr").Select()
                                    BPArtikel.SetKey()
                                    BPARTIKEL_ARTNR.AsString = ArtNr

                                    ' A missing article record skips the row after a cancellation
                                    ' check, before any shop write.
                                    If Not BPArtikel.GotoKey Then
                                        Protokoll.WriteErrorEntry("Der Artikel " + ArtNr + " für den ein kundenspezifischer Preis hinterlegt ist existiert nicht.")
                                        If worker.CancellationPending = True Then
                                            e.Cancel = True
                                            Exit Sub
                                        End If
                                        Continue For

                                    End If


                                    If BPMandant_Ust.IsRanged Then
                                        BPMandant_Ust.CancelRange()
                                    End If

                                    ' The article's tax key text is turned into an integer with
                                    ' Val, so an empty or non-numeric key becomes 0; the key is
                                    ' then looked up in BPMandant_Ust, and a missing record or a
                                    ' null SZ falls back to 19 %.
                                    BPMandant_Ust.Indices("NR").Select()

                                    BPMandant_Ust.SetKey()
                                    BPMandant_Ust.Fields("StSchl").AsInteger = CInt(Val(StringNOTDBNull(BPARTIKEL_STSCHL.Text, "")))

                                    If Not BPMandant_Ust.GotoKey Then
                                        Protokoll.WriteErrorEntry("Zur Artikelnummer: " + ArtNr + " wurde kein Steuerschlüssel gefunden. Annahme: 19%")
                                        MwsSatz = 19.0
                                    Else

                                        MwsSatz = DoubleNOTDBNull(BPMandant_Ust.Fields("SZ").Value, 19.0)
                                        Protokoll.WriteEntry("erkannter Mehrwertsteuersatz beim Artikel: " + ArtNr + ": " + MwsSatz.ToString + " %", 999)
                                    End If
                                    ' Turns the percentage into a factor, for example 19 becomes
                                    ' 1.19 and 7 becomes 1.07.
                                    MwsSatz = (100 + MwsSatz) / 100

                                    'offenbar kommt es hier zu einer Rundungsproblematik
                                    '4,685 wird auf 4,69 gerundet, wenn man allerdings 5,58/(1+19%) rechnet, so kommen 4,689075630252101 raus,
                                    'was aufgerundet 4,69 wäre.

                                    If AbwPreisIklStKz And Not Adresse_Material_Preis_Als_Brutto_Geprueft_BP Then
                                        ' Gross price for a net address: 5.58 / 1.19 = 4.6890756…,
                                        ' which rounds to 4.69.
                                        AbwPreis = AbwPreis / MwsSatz
                                    End If

                                    If Not AbwPreisIklStKz And Adresse_Material_Preis_Als_Brutto_Geprueft_BP Then
                                        ' Net price for a gross address: 4.69 * 1.19 = 5.5811,
                                        ' which rounds to 5.58.
                                        AbwPreis = AbwPreis * MwsSatz
                                    End If

                                    ' Math.Round with two digits uses the .NET default midpoint
                                    ' rule (to even) and is applied only to converted prices.
                                    AbwPreis = Math.Round(AbwPreis, 2)

                                End If

                                'zuerst wird nach dem kundenspez. Preis gesucht - gibt es den nicht, wird ein neuer eingefügt.

                                Dim abwpreisdouble As String = Replace(CStr(AbwPreis), ",", ".")

                                ' Rows marked N go straight to an insert; for C rows the existing
                                ' shop price is searched by group, article and variant, and if
                                ' none is found the row is inserted instead.
                                If CStr(ArSPRow.Item("CHANGE")) = "N" Then
                                    DatensatzNeu = True
                                Else
                                    DatensatzNeu = False
                                End If

                                If Not DatensatzNeu Then
                                    SQLStmt = "Select id from s_plugin_pricegroups_prices where s_plugin_pricegroups_prices.pricegroup='" + Preisgruppe.ToString + "' and s_plugin_pricegroups_prices.articleID=" + articleid.ToString + " AND s_plugin_pricegroups_prices.articledetailsID=" + articledetailsid_office.ToString + ";"

                                    ' idshop is reused here to hold the shop price row id, which
                                    ' is the target of the update.
                                    idshop = MySQLGetIDVALUE(SQLStmt)

                                    If idshop = 0 Then
                                        DatensatzNeu = True
                                        Protokoll.WriteEntry("Der Datensatz für den kundenindividuellen Preis ist doch nicht vorhanden und wird nun hinzugefügt." + vbCrLf + SQLStmt, 10)
                                    Else
                                        Protokoll.WriteEntry("Der Datensatz für den kundenindividuellen Preis wurde mit der ID: " + CStr(idshop) + " gefunden.", 10)
                                    End If
                                End If

                                If DatensatzNeu Then
                                    'auch die sytemspalte scsw_ltzaend wird aus dem anderen System übernommen
                                    SQLStmt = "Insert ignore into s_plugin_pricegroups_prices (pricegroup,s_plugin_pricegroups_prices.from,s_plugin_pricegroups_prices.to,articleID,articledetailsID,price,scsw_ltzaend) values "
                                    ' INSERT IGNORE makes MySQL skip a row that would break a
                                    ' unique key instead of raising an error; the quantity range
                                    ' runs from 1 to 'beliebig', and the time uses MySQL's
                                    ' yyyy-MM-dd HH:mm:ss form.
                                    SQLStmt += "('" + Preisgruppe.ToString.Trim + "',1,'beliebig'," + articleid.ToString + "," + articledetailsid_office.ToString + "," + abwpreisdouble + ",'" + BPPreisbezugsdatum.ToString("yyyy-MM-dd HH:mm:ss") + "')"
                                    Meldung = "Ein neuer kundenspezifischer Preis wird eingetragen." + vbCrLf
                                Else
                                    SQLStmt = "update s_plugin_pricegroups_prices set price=" + abwpreisdouble + ","
                                    SQLStmt += "scsw_ltzaend ='" + BPPreisbezugsdatum.ToString("yyyy-MM-dd HH:mm:ss") + "'"
                                    SQLStmt += " where "
                                    SQLStmt += " s_plugin_pricegroups_prices.id=" + idshop.ToString + ";"
                                    Meldung = "Der bisherige kundenspezifische Preis im Shop wird angepasst." + vbCrLf
                                End If


                                ' A failed shop write leaves the mirror row as it is, so the price is
                                ' written again on the next run.
                                If Not MySQLExecuteSQLNonQuery(SQLStmt, False) Then Continue For
                                ' Logged only after the shop write succeeded.
                                Protokoll.WriteEntryProcedure(Meldung + vbCrLf + SQLStmt, 10)

                                'die Lastchange wird aus dem BP-Handel übernommen, weil im Shop der letztchange-Wert

                                If CStr(ArSPRow.Item("CHANGE")) = "N" Then
                                    'ein format mit minuten und sekunden ist unöglich, man bekommt nur das aktuelle Datum samt Uhrzeit, was man einsetzen will kann man nicht bestimmen. Daraus folgt, dass es nur den ersten Part, also die neue Zeilen bei SW gibt
                                    SQLStmt = "Insert into sync_s_indivpreise (adrnrartnr,adrnr,artnr,change,ltzaend) values ("
                                    SQLStmt += "'" + FBText(AdrNr + "#" + ArtNr) + "',"
                                    SQLStmt += "'" + FBText(AdrNr) + "',"
                                    SQLStmt += "'" + FBText(ArtNr) + "',"
                                    SQLStmt += "'0',"
                                    ' The Firebird mirror gets the time in yyyy.MM.dd HH:mm:ss
                                    ' form and change '0'.
                                    SQLStmt += "'" + BPPreisbezugsdatum.ToString("yyyy.MM.dd HH:mm:ss") + "');"
                                Else
                                    SQLStmt = "update sync_s_indivpreise set change='0',ltzaend = '" + BPPreisbezugsdatum.ToString("yyyy.MM.dd HH:mm:ss") + "' where adrnrartnr='" + FBText(AdrNr + "#" + ArtNr) + "';"
                                End If

                                FBExecuteSQLNonQuery(SQLStmt, Nothing, "")

                            End If

                        End If

                    End If

                End With

                ' Per-row cancellation check for rows that reached the end of the body; rows left
                ' through Continue For checked earlier or not at all.
                If worker.CancellationPending = True Then
                    e.Cancel = True
                    Exit Sub
                End If

            Next
        End If

        '*********************************************
        SQLStmt = "Select AdrNrArtNr,AdrNr,ArtNr,Change,Ltzaend from sync_s_IndivPreise where sync_s_IndivPreise.change='D';"

        ' sync_s_indivpreise is read through the NorviDexShop connection, not NorviDex.
        FBFillDataset("sync_s_IndivPreise", FBDatabaseConnection.NorviDexShop, "", SQLStmt, "", Nothing, Nothing)

        Rekordzahl = FBDataset.Tables("sync_s_IndivPreise").Rows.Count

        If Rekordzahl = 1 Then
            Meldung = "Ein kundenspezifischer Preis wird im Shop gelöscht."
        Else
            Meldung = "Es werden " + Rekordzahl.ToString + " kundenspezifische Preise im Shop gelöscht."
        End If
        BGWP.Art = BGWProgressArt.DGVStatusmeldung
        BGWP.DGVStatusmeldung = Meldung
        worker.ReportProgress(0, BGWP)

        If Rekordzahl <> 0 Then
            indivpreiseloeschen.Clear()

            For Each ArSPRow In FBDataset.Tables("sync_s_IndivPreise").Rows
                AdrNr = CStr(ArSPRow.Item("AdrNr"))

                ArtNr = CStr(ArSPRow.Item("ArtNr"))
                articledetailsid = 0
                articleid = 0
                articledetailsid = MySQLGetLongVALUE("select id from s_articles_details where s_articles_details.ordernumber='" + MySQLText(ArtNr) + "';")

                If articledetailsid = 0 Then
                    Protokoll.WriteEntryProcedure("Der kundenspezifische Preis vom Artikel: " + ArtNr + " soll gelöscht werden - der Artikel kann im Shop aber nicht gefunden werden.", 999)
                Else

                    articleid = MySQLGetLongVALUE("select articleID from s_articles_details where s_articles_details.ordernumber='" + MySQLText(ArtNr) + "';")

                    If articleid = 0 Then
                        Protokoll.WriteEntryProcedure("Der Artikel: " + ArtNr + " hat zwar einen Eintrag in der s_articles_details Tabelle, dazu findet sich aber kein Eintrag in der s_articles Tabelle", 999)
                    Else

                        ' Here the price group is found by a group name equal to the address
                        ' number, not through contact persons as in the update phase; a result of
                        ' 0 leaves the row flagged D for the next run.
                        Preisgruppe = MySQLGetIDVALUE("Select id from s_plugin_pricegroups where s_plugin_pricegroups.`name`='" + MySQLText(AdrNr) + "';")


                        If Preisgruppe = 0 Then
                            Protokoll.WriteErrorEntry("Es kann keine gültige Preisgruppe für kundenspezifische Preise ermittelt werden - zum Löschen eines kundenspezifischen Preises...")
                        Else
                            ' Only a successful shop delete adds the key, once, to the list; rows
                            ' whose article, group or delete failed stay flagged D and are retried
                            ' later.
                            If MySQLExecuteSQLNonQuery("delete from s_plugin_pricegroups_prices where pricegroup=" + Preisgruppe.ToString + " and articleID=" + articleid.ToString + " and articledetailsID=" + articledetailsid.ToString + ";", False) = True Then
                                If Not indivpreiseloeschen.Contains(AdrNr + "#" + ArtNr) Then
                                    indivpreiseloeschen.Add(AdrNr + "#" + ArtNr)
                                End If

                            End If
                        End If
                    End If

                End If
            Next


            If indivpreiseloeschen.Count > 0 Then
                For Each _ADR As String In indivpreiseloeschen
                    ' Removes only mirror rows that are still flagged D, for the keys whose shop
                    ' delete succeeded.
                    SQLStmt = "delete from sync_s_indivpreise where adrnrartnr='" + FBText(_ADR) + "' and change='D';"
                    FBExecuteSQLNonQuery(SQLStmt, Nothing, "")
                Next
            End If

        End If

        ' Saves the time captured at the start as the new lower bound; this happens before the
        ' final cancellation check, so a cancel arriving here still counts as a completed run.
        FBSetProgrammParameter("SYNCZEIT_IndivPreise_LTZERFOLG", FBProgramParameterType.DATE, AktZeit, "APPPARAMETER", Nothing)

        Try
            ' Drops this parameter's entry from FBHashProgrammParameter after the new value is
            ' written; any exception from Remove is swallowed so the run can still finish.
            FBHashProgrammParameter.Remove("SYNCZEIT_IndivPreise_LTZERFOLG")
        Catch ex As Exception

        End Try
        If worker.CancellationPending = True Then
            e.Cancel = True
            Exit Sub
        End If

        ' 100 is returned as the result of a finished run.
        e.Result = 100
    End Sub

End Class
