' Keeps the scswflex mapping table in shape and checks and repairs how articles, article details
' and article images relate in the MySQL shop database. Check_SCSWFlex_Table can run on every
' start: each step first asks whether the table, column or index exists, so a run on a finished
' table changes nothing. Three Check_s… functions count broken links and log them.
' CheckForUngueltigeArtikel_und_korrigiere takes all three counts first and then runs its repair
' passes in a fixed order. The preview-image check marks one image per article as main and sets
' extra main images to 2. All query results pass through named tables of the shared MySQLDataset
' and the shared Meldung string, so a later fill under the same name takes the place of the
' earlier rows.
Partial Module mdlSCSWFlex
    ''' <summary>
    ''' Diese Funktion erstellt die benötigt Tabelle 'scswflex', in der die Informationen zum synchronisierten Artikel abgelegt wird
    ''' </summary>
    ''' <returns>Boolean als Ergebnis, ob die Tabelle erfolgreich vorhanden ist bzw. vorhanden war</returns>
    Function Check_SCSWFlex_Table() As Boolean
        ' The full schema is only created when the table is missing. The column checks below still
        ' run every time, so an older table that lacks a later column gets it added without losing
        ' data.
        If MySQLExistsTable("scswflex") = False Then
            MySQLExecuteSQLNonQuery("CREATE TABLE scswflex (" _
                                    & " id bigint AUTO_INCREMENT NOT NULL," _
                                    & " swtable varchar(50)," _
                                    & " swid bigint," _
                                    & " swaid bigint," _
                                    & " swadid bigint," _
                                    & " swreffieldname varchar(50)," _
                                    & " swrefid bigint," _
                                    & " screference varchar(50)," _
                                    & "  scltzaend  datetime," _
                                    & " changetime timestamp NOT NULL DEFAULT CURRENT_TIMESTAMP ON UPDATE CURRENT_TIMESTAMP," _
                                    & " PRIMARY KEY(id)" _
                                    & ") ENGINE = InnoDB;", False)
        End If

        ' Each missing column is added through MySQLCreateTableField with the same flag pattern.
        ' The length 50 is passed for the BIGINT and DATETIME columns as well as for the VARCHAR
        ' ones.
        If MySQLFieldExists("scswflex", "swtable") = False Then
            MySQLCreateTableField("scswflex", "swtable", MySQLFeldtypen.VARCHAR, False, True, 50, False, True)
        End If

        If MySQLFieldExists("scswflex", "swid") = False Then
            MySQLCreateTableField("scswflex", "swid", MySQLFeldtypen.BIGINT, False, True, 50, False, True)
        End If

        If MySQLFieldExists("scswflex", "swaid") = False Then
            MySQLCreateTableField("scswflex", "swaid", MySQLFeldtypen.BIGINT, False, True, 50, False, True)
        End If

        If MySQLFieldExists("scswflex", "swadid") = False Then
            MySQLCreateTableField("scswflex", "swadid", MySQLFeldtypen.BIGINT, False, True, 50, False, True)
        End If

        If MySQLFieldExists("scswflex", "swreffieldname") = False Then
            MySQLCreateTableField("scswflex", "swreffieldname", MySQLFeldtypen.VARCHAR, False, True, 50, False, True)
        End If

        If MySQLFieldExists("scswflex", "swrefid") = False Then
            MySQLCreateTableField("scswflex", "swrefid", MySQLFeldtypen.BIGINT, False, True, 50, False, True)
        End If

        If MySQLFieldExists("scswflex", "screference") = False Then
            MySQLCreateTableField("scswflex", "screference", MySQLFeldtypen.VARCHAR, False, True, 50, False, True)
        End If

        If MySQLFieldExists("scswflex", "scltzaend") = False Then
            MySQLCreateTableField("scswflex", "scltzaend", MySQLFeldtypen.DATETIME, False, True, 50, False, True)
        End If

        If MySQLFieldExists("scswflex", "changetime") = False Then
            ' changetime is added with raw SQL because it needs the DEFAULT and ON UPDATE
            ' CURRENT_TIMESTAMP clauses, so MySQL fills it on insert and refreshes it on every
            ' update.
            MySQLExecuteSQLNonQuery("ALTER TABLE scswflex ADD changetime timestamp NOT NULL DEFAULT CURRENT_TIMESTAMP ON UPDATE CURRENT_TIMESTAMP;", False)
        End If

        ' The composite index (swtable, swid) serves lookups by table and id together. The
        ' single-column indexes below serve lookups by one field, such as the deletes by swaid and
        ' swadid in the repair functions.
        If MySQLIndexExists("scswflex", "scswflex_swtable") = False Then
            MySQLExecuteSQLNonQuery("CREATE INDEX scswflex_swtable " _
                                  & " ON scswflex" _
                                  & " (swtable, swid);", False)
        End If

        If MySQLIndexExists("scswflex", "scswflex_reference") = False Then
            MySQLExecuteSQLNonQuery("CREATE INDEX scswflex_reference " _
                                  & " ON scswflex" _
                                  & " (screference);", False)
        End If

        If MySQLIndexExists("scswflex", "scswflex_swid") = False Then
            MySQLExecuteSQLNonQuery("CREATE INDEX scswflex_swid " _
                                  & " ON scswflex" _
                                  & " (swid);", False)
        End If

        If MySQLIndexExists("scswflex", "scswflex_swaid") = False Then
            MySQLExecuteSQLNonQuery("CREATE INDEX scswflex_swaid " _
                                  & " ON scswflex" _
                                  & " (swaid);", False)
        End If

        If MySQLIndexExists("scswflex", "scswflex_swadid") = False Then
            MySQLExecuteSQLNonQuery("CREATE INDEX scswflex_swadid " _
                                  & " ON scswflex" _
                                  & " (swadid);", False)
        End If

        If MySQLIndexExists("scswflex", "scswflex_swreffieldname") = False Then
            MySQLExecuteSQLNonQuery("CREATE INDEX scswflex_swreffieldname " _
                                  & " ON scswflex" _
                                  & " (swreffieldname);", False)
        End If

        If MySQLIndexExists("scswflex", "scswflex_swrefid") = False Then
            MySQLExecuteSQLNonQuery("CREATE INDEX scswflex_swrefid " _
                                  & " ON scswflex" _
                                  & " (swrefid);", False)
        End If

        If MySQLIndexExists("scswflex", "scswflex_scltzaend") = False Then
            MySQLExecuteSQLNonQuery("CREATE INDEX scswflex_scltzaend " _
                                  & " ON scswflex" _
                                  & " (scltzaend);", False)
        End If

        ' Converts the table to utf8 with utf8_unicode_ci whenever the collation name returned by
        ' the helper differs from the compared string.
        If MySQLGetCollationTable("scswflex") <> "UTF8_UNICODE_CI" Then
            MySQLExecuteSQLNonQuery("ALTER TABLE scswflex CHARACTER SET utf8 COLLATE utf8_unicode_ci;", False)
        End If

        ' The result only reports whether the table exists after all the steps. A column or index
        ' that failed to be created still gives True.
        If MySQLExistsTable("scswflex") = False Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Writes False into each QuickUpdate… BOOLEAN program parameter under APPPARAMETER. The keys
    ''' are passed with their mixed spelling (QuickUpdate… and Quickupdate…), so they must match the
    ''' stored names as written.
    ''' </summary>
    Sub ResetQuickUpload()


        FBSetProgrammParameter("QuickUpdateNoTranslation", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoVariants", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoAttributes", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickUpdateNoCategories", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoPrice", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoLiveShopping", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoCustomergroups", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoFilter", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickUpdateNoPic", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoCrossSelling", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoLinks", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoReference", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
        FBSetProgrammParameter("QuickupdateNoFiles", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
    End Sub


    ''' <summary>
    ''' Counts articles whose main_detail_id is NULL or 0, logs a summary and then one error line
    ''' per affected id and name. The count is returned even when the listing fails.
    ''' </summary>
    Function Check_s_articles_maindetailID() As Integer
        Dim SQLbefehl As String
        Dim AnzahlDatensaetze As Integer
        SQLbefehl = "Select count(*) as anz from s_articles where isnull(s_articles.main_detail_id)=true or s_articles.main_detail_id=0;"
        ' The count comes from the count(*) query. The table name is only passed along to the
        ' helper.
        AnzahlDatensaetze = MySQLGetRecordcount("s_articles", SQLbefehl)

        If AnzahlDatensaetze > 0 Then
            Meldung = "Es gibt in der Tabelle s_articles Werte, die beim main_detail_id nichts oder eine 0 eingetragen haben - das darf so nicht sein!"
            Protokoll.WriteEntry(Meldung, 999)

            SQLbefehl = "Select id,`s_articles`.`name` from s_articles where isnull(s_articles.main_detail_id)=true or s_articles.main_detail_id=0;"
            ' Only the listing is guarded, so a failed fill or a missing SARTICLES_FAIL table logs
            ' one error and does not change the count that is returned.
            Try
                MySQLFillDataset("SARTICLES_FAIL", 451, "", SQLbefehl, "")
                For Each row As DataRow In MySQLDataset.Tables("SARTICLES_FAIL").Rows
                    Meldung = "s_articles ID: " & StringNOTDBNull(row.Item("id"), "") & " - Name: " & StringNOTDBNull(row.Item("name"), "")
                    Protokoll.WriteErrorEntry(Meldung)
                Next
            Catch ex As Exception
                Protokoll.WriteErrorEntry("Das Auflisten der falschen Datensätze s_articles: main_detail_id = 0 ist fehlgeschlagen. " & ex.Message)
            End Try
        End If

        Return AnzahlDatensaetze

    End Function

    ''' <summary>
    ''' Counts articles without any detail row by an anti-join. For example, article 5 with no
    ''' details joins to one row whose s_articles_details.id is NULL and is counted once. An article
    ''' with three details gives three non-NULL rows and is not counted.
    ''' </summary>
    Function Check_s_articles_no_detail_available() As Integer
        Dim SQLbefehl As String
        Dim AnzahlDatensaetze As Integer

        SQLbefehl = " select count(*) as anz from s_articles"
        SQLbefehl = SQLbefehl & " LEFT OUTER JOIN s_articles_details ON (s_articles.id = s_articles_details.articleID)"
        SQLbefehl = SQLbefehl & " where s_articles_details.id is null;"
        AnzahlDatensaetze = MySQLGetRecordcount("s_articles", SQLbefehl)
        Return AnzahlDatensaetze
    End Function


    ''' <summary>
    ''' Counts detail rows whose articleID is NULL or 0 and lists id and ordernumber for each one.
    ''' The listing reuses the dataset table name SARTICLES_FAIL, so it replaces the rows of the
    ''' main_detail_id check.
    ''' </summary>
    Function Check_s_articles_details_articleID() As Integer
        Dim SQLbefehl As String
        Dim AnzahlDatensaetze As Integer


        'Es liegt manchmal eine Verwaiste Verarbeitung vor, die ihren bezug zum Artikel verloren hat, somit landet der s_articles_details eintrag auf eine 0
        SQLbefehl = "Select count(*) as anz from s_articles_details where isnull(s_articles_details.articleID)=true or s_articles_details.articleID =0;"
        ' The counted table is s_articles_details. The name "s_articles" is only what is handed to
        ' the helper.
        AnzahlDatensaetze = MySQLGetRecordcount("s_articles", SQLbefehl)

        If AnzahlDatensaetze > 0 Then
            Meldung = "Es gibt in der Tabelle s_articles_details Werte, die beim articleID nichts oder eine 0 eingetragen haben - das darf so nicht sein!"
            Protokoll.WriteEntry(Meldung, 999)

            SQLbefehl = "Select id,ordernumber from s_articles_details where isnull(s_articles_details.articleID)=true or s_articles_details.articleID=0;"
            Try
                MySQLFillDataset("SARTICLES_FAIL", 451, "", SQLbefehl, "")
                For Each row As DataRow In MySQLDataset.Tables("SARTICLES_FAIL").Rows
                    Meldung = "s_articles_details ID: " & StringNOTDBNull(row.Item("id"), "") & " - Ordernumber: " & StringNOTDBNull(row.Item("ordernumber"), "")
                    Protokoll.WriteErrorEntry(Meldung)
                Next
            Catch ex As Exception
                Protokoll.WriteErrorEntry("Das Auflisten der falschen Datensätze s_articled_details - articleID ist fehlgeschlagen. " & ex.Message)
            End Try
        End If

        Return AnzahlDatensaetze
    End Function

    ''' <summary>
    ''' Diese Prozedur prüft eine Tabelle auf einen in einer anderen Tabelle heruntergelöschten Bezugsdatensatz
    ''' Die prüfungsansätze sind vorher gerechnet mit 'Check_s...'
    ''' </summary>
    ''' <returns>True, wenn alles OK ist, Flase, wenn Fehler vorliegen</returns>
    Function CheckForUngueltigeArtikel_und_korrigiere() As Boolean
        ' Takes all three counts before any change and then repairs in three passes: articles
        ' without main_detail_id, details without articleID, articles without any detail. Because
        ' the counts are taken up front, a later pass decides whether to run from the earlier
        ' state. Its own query is rerun, though, so it only sees rows that are still broken. Only
        ' the deletion branch of the first pass sets the result to False.
        Dim SQLbefehl As String
        Dim AnzahlDatensaetze_Detail As Integer
        Dim AnzahlDatensaetze_Maindetail As Integer
        Dim AnzahlDatensaetze_failed As Integer
        Dim Prüfergebnis As Boolean = True
        Dim Datensatz As DataRow
        Dim needed_detailID As Long
        Dim newMaindetailID As Long
        Dim needed_articleID As Long
        Dim exists_s_articles_categories_seo As Boolean
        Dim ArtNr As String

        'eigenschaften prüfen
        'Die Prüfung in der s_articles_detail findet zuerst statt, da sonst prüfung1 schon fehlerhaft ist - die Details haben ja keinen 'bezug'
        AnzahlDatensaetze_Detail = Check_s_articles_details_articleID()

        'Prüfung in der Artikeltabelle, ob es datensätze gibt, die einen main_detail_id von 0 haben
        AnzahlDatensaetze_Maindetail = Check_s_articles_maindetailID()

        'Prüfung nach verwaisten Hauptartikeln ohne 'Unterartikel
        AnzahlDatensaetze_failed = Check_s_articles_no_detail_available()

        ' Checked once, because s_articles_categories_seo may be absent. Its delete is skipped in
        ' both passes when the table is missing.
        exists_s_articles_categories_seo = MySQLExistsTable("s_articles_categories_seo")

        If AnzahlDatensaetze_Maindetail > 0 Then

            Meldung = "Es gibt Einträge in der s_articles Tabelle bei denen keine 'main_detail_id' vorhanden ist"
            Protokoll.WriteEntryProcedure(Meldung, 999)

            'Suche nach articleID und main_detail_ID=0
            SQLbefehl = "select id,main_detail_id,`s_articles`.`name` from s_articles where isnull(s_articles.main_detail_id)=true or s_articles.main_detail_id=0;"

            ' Fills the dataset table "s_articles". The third pass fills the same name later with
            ' other columns.
            MySQLFillDataset("s_articles", 450, "", SQLbefehl, "")
            For Each Datensatz In MySQLDataset.Tables("s_articles").Rows
                newMaindetailID = IntegerNotDBNull(Datensatz.Item("main_detail_id"), 0)
                needed_articleID = IntegerNotDBNull(Datensatz.Item("id"), 0)
                needed_detailID = 0  'Reset vorher


                'Suche eine detail ID
                SQLbefehl = "Select id from s_articles_details where s_articles_details.articleID=" & needed_articleID.ToString
                ' The code treats a return of 0 as "no detail found". If an article has several
                ' details, the query has no ORDER BY, so which detail id comes back is not fixed
                ' by SQL.
                needed_detailID = MySQLGetIDVALUE(SQLbefehl)

                If needed_detailID > 0 Then
                    ' Example: article 17 with main_detail_id 0 and a detail 42 whose articleID is
                    ' 17 gets main_detail_id = 42 and stays in place.
                    SQLbefehl = "Update s_articles set main_detail_id = " & needed_detailID & " where s_articles.id=" & needed_articleID.ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)
                    Meldung = "Eintrag in der s_articles bei der id: " & needed_articleID.ToString & " wurde angepasst - sadid ID gefunden."
                    Protokoll.WriteEntryProcedure(Meldung, 10)
                Else

                    'ArtNr aus der Ziel-Tabelle lesen
                    SQLbefehl = "Select screference from scswflex where swaid=" & needed_articleID.ToString & " and swreffieldname='HAUPTARTIKEL';"
                    ArtNr = MySQLGetStringVALUE(SQLbefehl)


                    ' The article row and its attributes, categories, categories_ro and (if
                    ' present) seo category rows are deleted one statement at a time, with no
                    ' transaction around them.
                    SQLbefehl = "Delete from s_articles where id=" & needed_articleID.ToString

                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    SQLbefehl = "Delete from s_articles_attributes where s_articles_attributes.articleID=" & needed_articleID.ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    SQLbefehl = "Delete from s_articles_categories where s_articles_categories.articleID=" & needed_articleID.ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    SQLbefehl = "Delete from s_articles_categories_ro where s_articles_categories_ro.articleID=" & needed_articleID.ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    If exists_s_articles_categories_seo = True Then
                        SQLbefehl = "Delete from s_articles_categories_seo where s_articles_categories_seo.article_id=" & needed_articleID.ToString
                        MySQLExecuteSQLNonQuery(SQLbefehl, False)
                    End If

                    'Artikel gelöscht - Daten in scswflex löschen
                    SQLbefehl = "Delete from scswflex where scswflex.swaid=" & needed_articleID.ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    ' If MySQLGetStringVALUE returned Nothing, ArtNr.Trim throws. The catch then
                    ' falls back to the short message without article number and name.
                    Try
                        Meldung = ""
                        If ArtNr.Trim <> "" Then Meldung = Meldung & "ArtNr: " & ArtNr & " - "
                        Meldung = Meldung & "Keine Information in der Details-Tabelle zu articleID: " & needed_articleID.ToString & " "
                        Meldung = Meldung & "gefunden - Wert wurde in der s_articles Tabelle gelöscht." & vbCrLf
                        Meldung = Meldung & "Es handelt sich wohl um einen Hauptartikel, zu dem keine Varianten synchronisiert wurden." & vbCrLf
                        Meldung = Meldung & "Gehen Sie im büro+ in den Hauptartikel mit der nachfolgenden Bezeichnung und speichern Sie den Datensatz neu - gehen Sie zusätzlich in mind. 1 Variante und speichern Sie auch diesen Datensatz." & vbCrLf
                        Meldung = Meldung & "Automatisiert klappt nur, wenn man unter Wartung --> Allgemein hinterlegt, dass alle Artikel neu übertragen werden sollen. Kubez des problematischen Hauptartikels:" & vbCrLf
                        Meldung = Meldung & StringNOTDBNull(Datensatz.Item("name"), "")
                    Catch ex As Exception
                        Meldung = "Keine Information in der Details-Tabelle zu articleID: " & needed_articleID.ToString & " gefunden - Wert wurde in der s_articles Tabelle gelöscht."
                    End Try
                    Protokoll.WriteErrorEntry(Meldung)


                    ' Only this case marks the check as failed, because the article could not be
                    ' repaired and had to be deleted.
                    Prüfergebnis = False
                End If

            Next


        End If

        'Prüfung

        If AnzahlDatensaetze_Detail > 0 Then
            ' For each detail without articleID, looks for an article whose main_detail_id points
            ' at it. If one exists the link is restored, otherwise the detail and its scswflex
            ' rows are deleted. Example: detail 42 with articleID 0 and article 17 with
            ' main_detail_id 42 gives articleID = 17.
            Meldung = "Es gibt Einträge in der s_articles_details Tabelle bei denen keine 'articleID' aus der s_Articles Tabelle vorhanden ist"
            Protokoll.WriteEntryProcedure(Meldung, 999)

            'gegebenenfalls Löschen um eine saubere Lösung
            SQLbefehl = "select id,ordernumber from s_articles_details where isnull(s_articles_details.articleID)=true or s_articles_details.articleID=0;"

            MySQLFillDataset("s_articles_details", 460, "", SQLbefehl, "")
            For Each Datensatz In MySQLDataset.Tables("s_articles_details").Rows
                ' Uses the first article id returned. A result of 0 is treated as "no article
                ' refers to this detail".
                SQLbefehl = "Select ID from s_articles where s_articles.main_detail_id=" & (Datensatz.Item("ID").ToString)
                needed_articleID = MySQLGetIDVALUE(SQLbefehl)
                If needed_articleID > 0 Then
                    'Datensatz korrigieren
                    SQLbefehl = "Update s_articles_details set articleID = " & needed_articleID.ToString & " where id=" & (Datensatz.Item("ID").ToString)
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)
                    ' Both branches only build Meldung. The shared log call after the If writes it
                    ' at level 10, and the result stays unchanged.
                    Meldung = "Es gab bei Artikelnummer: " & Datensatz.Item("ordernumber").ToString & " keinen Verweis auf die Artikeltabelle - das wurde nun eingetragen."
                Else
                    'Ranhängenden Datenmüll löschen
                    SQLbefehl = "Delete from s_articles_details where id=" & Datensatz.Item("ID").ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    'Artikel gelöscht - Daten in scswflex löschen
                    SQLbefehl = "Delete from scswflex where scswflex.swadid=" & Datensatz.Item("id").ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    Meldung = "In der s_articles_details Tabelle war bei Artikelnummer: " & Datensatz.Item("ordernumber").ToString & " kein Bezug zur s_Articles Tabelle. Daten wurden gelöscht."
                End If
                Protokoll.WriteEntryProcedure(Meldung, 10)
            Next
        End If

        ' Deletes articles that still have no detail row, together with their attribute and
        ' category rows. This pass writes no log line per article and does not change the result.
        If AnzahlDatensaetze_failed > 0 Then
            Meldung = "Es gibt Einträge in der s_articles Tabelle, die keinen Eintrag in der s_articles_details Tabelle haben"
            Protokoll.WriteEntryProcedure(Meldung, 999)

            'gegebenenfalls Löschen / OK ist nicht möglich, da in den detail-Tabellen dann keine Eintäge sind, die Hinweisen, zu welchem Datensatz die Artikel gehören
            'Datenmüll in der Artikeltabelle löschen
            SQLbefehl = "SELECT s_articles.id as said"
            SQLbefehl = SQLbefehl & " FROM"
            SQLbefehl = SQLbefehl & " s_articles"
            SQLbefehl = SQLbefehl & " LEFT OUTER JOIN s_articles_details ON (s_articles.id = s_articles_details.articleID)"
            SQLbefehl = SQLbefehl & " where s_articles_details.id is null;"

            ' Refills the dataset table "s_articles" with the column alias said. This replaces the
            ' rows used in the first pass.
            MySQLFillDataset("s_articles", 450, "", SQLbefehl, "")
            For Each Datensatz In MySQLDataset.Tables("s_articles").Rows
                SQLbefehl = "Select ID from s_articles_details where s_articles_details.articleID=" & Datensatz.Item("said").ToString
                ' Checks the article again right before deleting it. Only a lookup that still
                ' returns 0 leads to the deletes.
                needed_detailID = MySQLGetIDVALUE(SQLbefehl)

                'gibt es noch eine detail-ID? Wenn nein, kann die Artikeltabelle gelöscht werden, da sonst 'lose werte in der Artikeltabelle verbleiben
                If needed_detailID = 0 Then
                    'Ranhängenden Datenmüll löschen
                    SQLbefehl = "Delete from s_articles where id=" & Datensatz.Item("said").ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    SQLbefehl = "Delete from s_articles_attributes where s_articles_attributes.articleID=" & Datensatz.Item("said").ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    SQLbefehl = "Delete from s_articles_categories where s_articles_categories.articleID=" & Datensatz.Item("said").ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    SQLbefehl = "Delete from s_articles_categories_ro where s_articles_categories_ro.articleID=" & Datensatz.Item("said").ToString
                    MySQLExecuteSQLNonQuery(SQLbefehl, False)

                    If exists_s_articles_categories_seo = True Then
                        SQLbefehl = "Delete from s_articles_categories_seo where s_articles_categories_seo.article_id=" & Datensatz.Item("said").ToString
                        MySQLExecuteSQLNonQuery(SQLbefehl, False)
                    End If

                End If

            Next

        End If

        Return Prüfergebnis
    End Function


    ''' <summary>
    ''' Es wird geprüft, ob es Artikel gibt, die keine Vorschaubilder haben, oder zweimal als Vorschaubild markiert sind - schlussendlich wird immer das erste als Vorschaubild markiert
    ''' </summary>
    ''' <returns>boolean Werd, ob alle Artikel ein Vorschaubild haben</returns>
    Function CheckForUngueltigeVorschaubilder_und_korrigiere() As Boolean
        ' Works in two phases. First, each article that has images but none with main = 1 gets one
        ' image marked as main. Second, each article with more than one main image keeps a single
        ' image and all its other images are set to main = 2. The result is False as soon as
        ' either phase has an article to handle, even when no image could be marked.
        Dim Result As Boolean = True
        Dim SQLbefehl As String
        Dim need_error_correction As Boolean
        Dim needed_Position As Long
        Dim Datensatz As DataRow
        Dim detailID As Long
        Dim imgID As Long
        Dim ordernumber As String

        Protokoll.WriteEntryProcedure("Es wird geprüft, ob alle Artikel ein gültiges Vorschaubild haben.", 999)

        'Prüfung durchführen
        SQLbefehl = "SELECT "
        SQLbefehl = SQLbefehl & " `s_articles_img`.`articleid`"
        SQLbefehl = SQLbefehl & " FROM "
        SQLbefehl = SQLbefehl & " `s_articles_img`"
        SQLbefehl = SQLbefehl & " WHERE "
        ' The subquery drops NULL articleids, because a single NULL in a NOT IN list would make
        ' the outer condition unknown for every row. Example: article 8 has two images with main 0
        ' and is listed once through GROUP BY. Article 9 with one main = 1 image is left out.
        SQLbefehl = SQLbefehl & " `articleid` NOT IN (SELECT `s_articles_img`.`articleid` FROM `s_articles_img` WHERE `s_articles_img`.`main` = 1 AND `articleid` IS NOT NULL) GROUP BY `s_articles_img`.`articleid`;"

        'Result = True, wenn alles OK ist
        'Ansonsten vorhandene Fehler korrigieren und Prüfung neu laufen lassen
        MySQLFillDataset("Doppelte", 430, "", SQLbefehl, "")

        ' The SQL text is logged at level 10 to support tracing.
        Protokoll.WriteEntryProcedure(SQLbefehl, 10)

        ' Correction is assumed to be needed. It is switched off when no article is listed, or
        ' when reading the "Doppelte" table throws; in both cases the result stays True.
        need_error_correction = True
        Try
            If MySQLDataset.Tables("Doppelte").Rows.Count = 0 Then
                Meldung = "Alle Artikel haben 'Vorschaubilder' angegeben."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                Result = True
                need_error_correction = False
            End If
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Kann keine Datensätze finden, um zu prüfen, ob es Artikel ohne Vorschaubilder gibt. " & ex.Message)
            Result = True
            need_error_correction = False
        End Try


        'Fehlerkorrektur durchführen
        If need_error_correction Then
            ' The result is set to False for every listed article, including those where no image
            ' is found or the parent image no longer exists.
            For Each Datensatz In MySQLDataset.Tables("Doppelte").Rows
                imgID = 0
                'Die erste Form der Bilder ist der detail Bezug - dort kann das erste gesuchte Bild in dem Artikel eingetragen werden, ist dort kein Bild, wird es einfach am Haupartikel festgesetzt
                '(artikel ohne variante)
                SQLbefehl = "Select id from s_articles_details where s_articles_details.articleID=" & Datensatz.Item("articleID").ToString & " and kind=1;"
                detailID = MySQLGetIDVALUE(SQLbefehl)
                If detailID = 0 Then
                    'Hauptartikel ohne Details
                    'Das erste Bild nehmen und als Vorschaubild markieren
                    SQLbefehl = "select id from s_articles_img where s_articles_img.articleID=" & Datensatz.Item("articleID").ToString & " order by position limit 1;"
                    imgID = MySQLGetIDVALUE(SQLbefehl)
                    If imgID > 0 Then
                        SQLbefehl = "update s_articles_img set main=1 where id=" & imgID.ToString & ";"
                        MySQLExecuteSQLNonQuery(SQLbefehl, False)
                        Meldung = "Beim Artikel mit der ID: " & (Datensatz.Item("articleID").ToString) & " wurde ein Bild als Vorschaubild markiert."
                        Protokoll.WriteEntryProcedure(Meldung, 999)
                    End If
                Else
                    'Detail gefunden
                    'Das Bild was aus der Ziel-Tabelle kommt nehmen und eintragen
                    'Ist an dieser ID kein Bild, dann den ersten Bildeintrag des Artikels unter s_articles_img nehmen
                    needed_Position = 0
                    ' The value read is the parent_id of the detail's first image, that is, the id
                    ' of an article image, despite the variable name. Example: detail 42 has an
                    ' image with parent_id 300, so image 300 is checked and marked main = 1.
                    SQLbefehl = "Select parent_id from s_articles_img where s_articles_img.article_detail_id=" & detailID & " order by position limit 1;"
                    needed_Position = MySQLGetLongVALUE(SQLbefehl)
                    If needed_Position > 0 Then
                        'Bild gefunden
                        'Check, ob das Bild noch existiert
                        SQLbefehl = "Select id from s_articles_img where id=" & needed_Position.ToString & ";"
                        imgID = MySQLGetIDVALUE(SQLbefehl)
                        ' When the parent image is gone, only an error with the variant's
                        ' ordernumber is logged. There is no fallback to the article's first image
                        ' in this branch.
                        If imgID = 0 Then
                            SQLbefehl = "Select ordernumber from s_articles_details where s_articles_details.id=" & detailID.ToString & ";"
                            ordernumber = MySQLGetStringVALUE(SQLbefehl)
                            Meldung = "Achtung - es gibt ein Problem bei dem Variantenartikel '" & ordernumber & "' ein Vorschaubild zu setzen. Gehen Sie in den Artikel und mit 'Speichern und Schließen' wieder raus, dann bekommt er ein neues Änderungsdatum und wird beim nächsten Sync neu übertragen."
                            Protokoll.WriteErrorEntry("CheckForUngueltigeVorschaubilder_und_korrigiere:" & Meldung)
                        Else
                            SQLbefehl = "update s_articles_img set main=1 where id=" & needed_Position.ToString & ";"
                            MySQLExecuteSQLNonQuery(SQLbefehl, False)
                            Meldung = "Beim Artikel mit der ID: " & (Datensatz.Item("articleID").ToString) & " wurde ein Bild als Vorschaubild markiert."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                        End If
                    Else
                        'Kein Bild gefunden
                        SQLbefehl = "select id from s_articles_img where s_articles_img.articleID=" & Datensatz.Item("articleID").ToString & " order by position limit 1;"
                        imgID = MySQLGetIDVALUE(SQLbefehl)
                        If imgID > 0 Then
                            SQLbefehl = "update s_articles_img set main=1 where id=" & imgID.ToString & ";"
                            MySQLExecuteSQLNonQuery(SQLbefehl, False)
                            Meldung = "Beim Artikel mit der ID: " & (Datensatz.Item("articleID").ToString) & " wurde ein Bild als Vorschaubild markiert."
                            Protokoll.WriteEntryProcedure(Meldung, 999)
                        End If

                    End If
                End If

                Result = False
            Next
        End If
        'Befehl zur Prüfung der mehrfach als Vorschaubild vorhandenen Bildkennwerten
        SQLbefehl = "SELECT articleid,count(id) as anz, s_articles_img.main " & vbCrLf
        SQLbefehl = SQLbefehl & " FROM s_articles_img where articleid is not null and main=1 " & vbCrLf
        SQLbefehl = SQLbefehl & " GROUP BY s_articles_img.articleID HAVING Anz > 1"



        ' Reuses the dataset table name "Doppelte", so the rows of the first phase are replaced.
        MySQLFillDataset("Doppelte", 430, "", SQLbefehl, "")
        Protokoll.WriteEntryProcedure(SQLbefehl, 10)

        ' The inner query lists every image of the article, not only the main ones. Apart from the
        ' first one in the order, all are set to main = 2, including those that had main = 0.
        ' Example: A (main 1, no detail, pos 1), B (main 1, detail 42), C (main 0) keeps A and
        ' sets B and C to main = 2.
        For Each Datensatz In MySQLDataset.Tables("Doppelte").Rows
            SQLbefehl = "SELECT "
            SQLbefehl = SQLbefehl & " `s_articles_img`.`id`" & vbCrLf
            SQLbefehl = SQLbefehl & " FROM" & vbCrLf
            SQLbefehl = SQLbefehl & " `s_articles_img`" & vbCrLf
            SQLbefehl = SQLbefehl & " WHERE" & vbCrLf
            SQLbefehl = SQLbefehl & " `s_articles_img`.`articleID` = " & Datensatz.Item("articleID").ToString & vbCrLf
            SQLbefehl = SQLbefehl & " ORDER BY" & vbCrLf
            SQLbefehl = SQLbefehl & " (`s_articles_img`.`main` = 1) DESC," & vbCrLf
            SQLbefehl = SQLbefehl & " `s_articles_img`.`article_detail_id`," & vbCrLf
            SQLbefehl = SQLbefehl & " `s_articles_img`.`position`" & vbCrLf
            ' Offset 1 keeps the first image in this order and returns up to 1,000,000 others.
            ' Images marked main=1 sort first. Among them MySQL sorts NULL first in ascending
            ' order, so a row with article_detail_id NULL is kept ahead of rows bound to a variant.
            SQLbefehl = SQLbefehl & " limit 1, 1000000" & vbCrLf

            ' Each article's image list is filled into "Artikelbilder" and then updated row by
            ' row.
            MySQLFillDataset("Artikelbilder", 660, "", SQLbefehl, "")
            For Each Datensatzbild As DataRow In MySQLDataset.Tables("Artikelbilder").Rows
                SQLbefehl = "Update s_articles_img set main=2 where s_articles_img.id=" & Datensatzbild.Item("id").ToString & ";"
                MySQLExecuteSQLNonQuery(SQLbefehl, False)
                ' Any image demoted from main marks the check as failed.
                Result = False
            Next
        Next

        ' True only when neither phase found an article to correct, or when the first phase could
        ' not read its result table and the second phase found no duplicates.
        Return Result

    End Function


End Module
