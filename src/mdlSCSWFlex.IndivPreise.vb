' Keeps the customer-specific prices of the büro+ data and the shop's MySQL database in step, and
' prepares the tables and shop records that this needs. The büro+ side is reached through the BP*
' record objects and the FB* SQL helpers. The shop side is reached through the MySQL* helpers. One
' routine clears every shop assignment in büro+ and deletes certain documents, and another makes
' sure a field-assignment row exists. Another creates the two sync tables for individual prices,
' together with their indices. The two functions create or link a shop price group for each büro+
' address number and report price groups that several shop users share.
Imports BpNT
Imports System.Web
Imports System.Data.DataTable
Imports System.Diagnostics
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions
Imports System.Data.Odbc
Imports ObveZo.mdlAllgemein
Imports ObveZo.mdlDaten
Imports ShopConnectDB_XF
Imports Vereinfacht.MySQLHelper


Partial Module mdlSCSWFlex
    ''' <summary>
    ''' Clears the shop-assignment markers on contacts, addresses, articles, article categories and
    ''' document positions, then deletes the documents whose number has one of three prefixes. Each
    ''' table is walked in id order. Every record is opened through its edit helper, changed and
    ''' posted before the cursor moves on, so each change is written record by record. There is no
    ''' rollback, so an abort partway through leaves the earlier tables already cleared.
    ''' </summary>
    Public Sub BPLöscheShopzuweisungen_fuer_Neustart_Test()
        ' Button2 makes "No" the default, so pressing Enter cancels. Only an explicit "No" leaves
        ' the routine.
        If MessageBox.Show("Alle Zuweisungen im büro+ zu einer Shopdatenbank werden gelöscht. Fortfahren?",
                          "Fortfahren?",
                           MessageBoxButtons.YesNo,
                          MessageBoxIcon.Exclamation,
                          MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        BPAnsprechpartner.Indices("id").Select()
        BPAnsprechpartner.First()
        While Not BPAnsprechpartner.Eof
            BPAnsprechpartner_Edit()
            BPAnsprechpartner.Fields("SEL11").Value = 0
            BPAnsprechpartner.Fields("SEL12").Value = 0
            BPAnsprechpartner.Post()
            BPAnsprechpartner.Next()
        End While
        BPAnschriften.Indices("id").Select()
        BPAnschriften.First()
        While Not BPAnschriften.Eof
            BPAnschriften_Edit()
            ' On addresses the marker is a text field, so it is emptied rather than set to 0 like
            ' the other markers.
            BPAnschriften.Fields("SEL2").Text = ""
            BPAnschriften.Post()
            BPAnschriften.Next()
        End While
        BPArtikel.Indices("id").Select()
        BPArtikel.First()
        While Not BPArtikel.Eof
            BPArtikel_Edit()
            BPArtikel.Fields("SEL28").Value = 0
            BPArtikel.Post()
            BPArtikel.Next()
        End While
        BPAdressen.Indices("id").Select()
        BPAdressen.First()
        While Not BPAdressen.Eof
            BPAdressen_Edit()
            BPAdressen.Fields("SEL4").Value = 0
            BPAdressen.Post()
            BPAdressen.Next()
        End While
        BPArtikelkategorien.Indices("id").Select()
        BPArtikelkategorien.First()
        While Not BPArtikelkategorien.Eof
            BPArtikelkategorien_Edit()
            BPArtikelkategorien.Fields("SEL17").Value = 0
            BPArtikelkategorien.Post()
            BPArtikelkategorien.Next()
        End While

        BPVorgangPosition.Indices("id").Select()
        BPVorgangPosition.First()
        While Not BPVorgangPosition.Eof
            BPVorgangposition_Edit()
            BPVorgangPosition.Fields("SEL2").Value = 0
            BPVorgangPosition.Post()
            BPVorgangPosition.Next()
        End While

        ' Discards any pending edit on the document table before it is repositioned and walked.
        BPVorgang.Cancel()
        BPVorgang.Indices("ID").Select()
        BPVorgang.First()
        ' Next is called only when nothing was deleted. The loop therefore relies on Delete
        ' leaving the cursor on the following record, otherwise the same record would be tested
        ' again.
        While Not BPVorgang.Eof
            ' Or evaluates all three tests. "VBEK" needs its own test because it does not start
            ' with "BEK". For example, "BEK0815" matches the second test and "VBEK12" matches the
            ' third.
            If BPVorgang_BelegNr.Text.StartsWith("ANL") Or BPVorgang_BelegNr.Text.StartsWith("BEK") Or BPVorgang_BelegNr.Text.StartsWith("VBEK") Then
                BPVorgang.Delete()
            Else
                BPVorgang.Next()
            End If
        End While
        MsgBox("Fertig")
    End Sub

    ''' <summary>
    ''' Looks up the field name in FELDZUWEISUNGEN and treats an id of 0 as "not there". Only the
    ''' name SCSW_BILDERHOCHLADEN has a Case that completes and executes the insert. For any other
    ''' missing name the statement is only partly built and is never run, so calling this routine
    ''' repeatedly is harmless.
    ''' </summary>
    Public Sub Artikel_Verify_Feldname(Feldname As String)
        'hier kann für alle Feldnamen der Tabelle ARTIKEL überprüft werden, ob der Eintrag in FELDZUWEISUNGEN vorhanden ist, falls nicht, wird er angelegt
        'Aufruf kann beim Verbindungstest geschehen, Um dort alle Spezialfelder zu prüfen
        Dim sBefehl As String
        Dim lTemp As Long

        ' Single quotes in the name are doubled so that the value stays inside the SQL literal;
        ' for example, ab'c becomes ab''c.
        sBefehl = "Select id from FELDZUWEISUNGEN where Feldzuweisungen.Feldname='" & Replace(Feldname, "'", "''") & "';"
        lTemp = FBGetIDVALUE(sBefehl, Nothing)
        If lTemp = 0 Then
            ' The 19 listed columns must match the 19 values that each Case appends, in the same
            ' order. Adding a column means extending every Case.
            sBefehl = "Insert into Feldzuweisungen (Feldname,Feldtyp,Feldbeschreibung,Quelltabelle,Zieltabelle,Feldzuweisung,Vorgabe,Vorgabebez,"
            sBefehl = sBefehl & "Feldnoupdate,HTML,HTML_Schriftart,PFLICHT,UpOrDown,Inaktiv,Feldlaenge,Gesperrt,Protokollstufe,History,invisible) values ("

            Select Case Feldname
                Case "SCSW_BILDERHOCHLADEN"
                    sBefehl = sBefehl & "'SCSW_BILDERHOCHLADEN','BOOLEAN','bestimmt, ob Bilder dieses Artikels hochgeladen werden','ARTIKEL','s_articles',"
                    sBefehl = sBefehl & "'True','True',"
                    sBefehl = sBefehl & "'Hier kann eine Formel hinterlegt werden, die beim jeweiligen Artikel abfragt, ob die Bilders des Artikels in den Shop übertragen werden sollen. Im Standard ist die Feldzuweisung True, dann werden die Bilder des Artikels übernommen. Die Haken ""inaktiv"" und ""nicht aktualisieren"" werden ebenfalls berücksichtigt.',"
                    ' These values map, in order, onto Feldnoupdate, HTML, HTML_Schriftart,
                    ' PFLICHT, UpOrDown, Inaktiv, Feldlaenge, Gesperrt, Protokollstufe, History
                    ' and invisible.
                    sBefehl = sBefehl & "'False','False','False','False','UP','False',0,'False',0,'False',0);"
                    FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Creates the two sync tables for individual prices step by step, adding each table, column
    ''' and index only if it is missing. The routine can therefore run again after a partial run, or
    ''' against an existing installation, without redoing anything. SYNC_N_INDIVPREISE also carries
    ''' LTZSYNC and WSHOPKZ, while SYNC_S_INDIVPREISE has neither. Its ADRNR and ARTNR columns are
    ''' 100 characters long instead of 50.
    ''' </summary>
    Public Sub IndivPreise_Tabelle_Anlegen()
        Dim sBefehl As String

        If FBExistsTable("SYNC_N_INDIVPREISE", Nothing) = False Then
            FBCreateTable("SYNC_N_INDIVPREISE", "SNIP", "ID", Nothing)
        End If
        ' ADRNRARTNR holds the combined key of address and article. Its unique index below allows
        ' one row per combination.
        If FBExistsField("SYNC_N_INDIVPREISE", "ADRNRARTNR", Nothing, True) = False Then
            FBCreateTableField("SYNC_N_INDIVPREISE", "ADRNRARTNR", FBFeldtypen.TEXT, True, 100, False, Nothing)
        End If
        If FBExistsField("SYNC_N_INDIVPREISE", "ADRNR", Nothing, True) = False Then
            FBCreateTableField("SYNC_N_INDIVPREISE", "ADRNR", FBFeldtypen.TEXT, True, 50, False, Nothing)
        End If
        If FBExistsField("SYNC_N_INDIVPREISE", "ARTNR", Nothing, True) = False Then
            FBCreateTableField("SYNC_N_INDIVPREISE", "ARTNR", FBFeldtypen.TEXT, True, 50, False, Nothing)
        End If
        If FBExistsField("SYNC_N_INDIVPREISE", "CHANGE", Nothing, True) = False Then
            ' CHANGE is only three characters wide, so any value written to it must fit that
            ' length.
            FBCreateTableField("SYNC_N_INDIVPREISE", "CHANGE", FBFeldtypen.TEXT, True, 3, False, Nothing)
        End If
        If FBExistsField("SYNC_N_INDIVPREISE", "LTZAEND", Nothing, True) = False Then
            FBCreateTableField("SYNC_N_INDIVPREISE", "LTZAEND", FBFeldtypen.TIMESTAMP, True, 50, False, Nothing)
        End If
        If FBExistsField("SYNC_N_INDIVPREISE", "LTZSYNC", Nothing, True) = False Then
            FBCreateTableField("SYNC_N_INDIVPREISE", "LTZSYNC", FBFeldtypen.TIMESTAMP, True, 50, False, Nothing)
        End If
        If FBExistsField("SYNC_N_INDIVPREISE", "WSHOPKZ", Nothing, True) = False Then
            FBCreateTableField("SYNC_N_INDIVPREISE", "WSHOPKZ", FBFeldtypen.SMALLINT, True, 50, False, Nothing)
        End If

        ' Errors from CREATE INDEX are swallowed. If, for example, duplicate ADRNRARTNR values
        ' already exist, the unique index is not created and the routine carries on. The
        ' FBExistsIndex check then retries the creation on the next call.
        If Not FBExistsIndex("SYNC_N_INDIVPREISE", "SNIP_ADRNRARTNR", Nothing) Then
            sBefehl = "CREATE UNIQUE INDEX SNIP_ADRNRARTNR ON SYNC_N_INDIVPREISE (ADRNRARTNR);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If
        If Not FBExistsIndex("SYNC_N_INDIVPREISE", "SNIP_ADRNR", Nothing) Then
            sBefehl = "CREATE INDEX SNIP_ADRNR ON SYNC_N_INDIVPREISE (ADRNR);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If
        If Not FBExistsIndex("SYNC_N_INDIVPREISE", "SNIP_ARTNR", Nothing) Then
            sBefehl = "CREATE INDEX SNIP_ARTNR ON SYNC_N_INDIVPREISE (ARTNR);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If
        If Not FBExistsIndex("SYNC_N_INDIVPREISE", "SNIP_WSHOPKZ", Nothing) Then
            sBefehl = "CREATE INDEX SNIP_WSHOPKZ ON SYNC_N_INDIVPREISE (WSHOPKZ);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If
        If Not FBExistsIndex("SYNC_N_INDIVPREISE", "SNIP_INDEX_LTZAEND", Nothing) Then
            sBefehl = "CREATE INDEX SNIP_INDEX_LTZAEND ON SYNC_N_INDIVPREISE (LTZAEND);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If

        If FBExistsTable("SYNC_S_INDIVPREISE", Nothing) = False Then
            FBCreateTable("SYNC_S_INDIVPREISE", "SSIP", "ID", Nothing)
        End If
        If FBExistsField("SYNC_S_INDIVPREISE", "ADRNRARTNR", Nothing, True) = False Then
            FBCreateTableField("SYNC_S_INDIVPREISE", "ADRNRARTNR", FBFeldtypen.TEXT, True, 100, False, Nothing)
        End If
        If FBExistsField("SYNC_S_INDIVPREISE", "ADRNR", Nothing, True) = False Then
            FBCreateTableField("SYNC_S_INDIVPREISE", "ADRNR", FBFeldtypen.TEXT, True, 100, False, Nothing)
        End If
        If FBExistsField("SYNC_S_INDIVPREISE", "ARTNR", Nothing, True) = False Then
            FBCreateTableField("SYNC_S_INDIVPREISE", "ARTNR", FBFeldtypen.TEXT, True, 100, False, Nothing)
        End If
        If FBExistsField("SYNC_S_INDIVPREISE", "CHANGE", Nothing, True) = False Then
            FBCreateTableField("SYNC_S_INDIVPREISE", "CHANGE", FBFeldtypen.TEXT, True, 3, False, Nothing)
        End If
        If FBExistsField("SYNC_S_INDIVPREISE", "LTZAEND", Nothing, True) = False Then
            FBCreateTableField("SYNC_S_INDIVPREISE", "LTZAEND", FBFeldtypen.TIMESTAMP, True, 50, False, Nothing)
        End If

        If Not FBExistsIndex("SYNC_S_INDIVPREISE", "SSIP_ADRNRARTNR", Nothing) Then
            sBefehl = "CREATE UNIQUE INDEX SSIP_ADRNRARTNR ON SYNC_S_INDIVPREISE (ADRNRARTNR);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If
        If Not FBExistsIndex("SYNC_S_INDIVPREISE", "SSIP_ADRNR", Nothing) Then
            sBefehl = "CREATE INDEX SSIP_ADRNR ON SYNC_S_INDIVPREISE (ADRNR);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If
        If Not FBExistsIndex("SYNC_S_INDIVPREISE", "SSIP_ARTNR", Nothing) Then
            sBefehl = "CREATE INDEX SSIP_ARTNR ON SYNC_S_INDIVPREISE (ARTNR);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If
        ' Only the S table gets an index on CHANGE; the N table is indexed on WSHOPKZ instead.
        If Not FBExistsIndex("SYNC_S_INDIVPREISE", "SSIP_INDEX_CHANGE", Nothing) Then
            sBefehl = "CREATE INDEX SSIP_INDEX_CHANGE ON SYNC_S_INDIVPREISE (CHANGE);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If
        If Not FBExistsIndex("SYNC_S_INDIVPREISE", "SSIP_INDEX_LTZAEND", Nothing) Then
            sBefehl = "CREATE INDEX SSIP_INDEX_LTZAEND ON SYNC_S_INDIVPREISE (LTZAEND);"
            Try
                FBExecuteSQLNonQuery(sBefehl, Nothing, "")
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns the id of the shop price group named after the trimmed büro+ address number,
    ''' creating the group if needed. It also stores that id in the user's swag_pricegroup
    ''' attribute. The function returns 0 if the plugin table or the attribute field is missing, and
    ''' also if the shop user does not exist. In that last case it returns 0 even when the group
    ''' itself was found or created, because the result is only assigned at the end. BPIklstKZ
    ''' decides whether the group shows gross prices.
    ''' </summary>
    Function Check_s_plugin_pricegroup(BPADRNR As String, SUSER_ID As Long, BPIklstKZ As Boolean) As Long
        Dim sTemp As String
        Dim lTemp As Long, lTemp2 As Long

        Check_s_plugin_pricegroup = 0
        Protokoll.WriteEntry("Check_s_plugin_pricegroup wurde aufgerufen mit diesen Parametern: BPadrNr: " & BPADRNR & ", SUSER_ID: " & SUSER_ID.ToString & ", InklStKz: " & BPIklstKZ.ToString, 10)

        ' Both checks guard against a shop where the customer-price plugin is not installed;
        ' without them the later SQL would fail.
        If Not MySQLExistsTable("s_plugin_pricegroups") Then
            Protokoll.WriteErrorEntry("Die Tabelle s_plugin_pricegroups existiert nicht - das Modul kundenspezifische Preise ist evtl. nicht freigeschaltet.")
            Exit Function
        End If

        If Not MySQLFieldExists("s_user_attributes", "swag_pricegroup") Then
            Protokoll.WriteErrorEntry("Das Feld swag_pricegroup in der Tabelle s_user_attributes fehlt - das Modul kundenspezifische Preise ist evtl. nicht freigeschaltet.")
            Exit Function
        End If

        'Einstieg eines Kunden findet an verschiedenen Stellen satt,. Wir gehen also einfach mal davon aus, dass ein Kunde immer sowohl brutto-als auch netto-Preise hat.
        sTemp = "Select id from s_plugin_pricegroups where `s_plugin_pricegroups`.`name`='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(BPADRNR.Trim) & "';"
        lTemp = MySQLGetIDVALUE(sTemp)

        If lTemp = 0 Then
            'es ist kein Eintrag als Preisgruppe vorhanden, es muss also angelegt werden
            Protokoll.WriteEntry("Zur Adresse: " & BPADRNR & " wurde keine Preisgruppen-ID gefunden - das wird nun angelegt.", 999)
            Protokoll.WriteEntry(sTemp, 10)
            ' INSERT IGNORE does not raise an error if the row cannot be inserted, so the id is
            ' read again by name afterwards. That read yields the new row, or a row that already
            ' existed.
            sTemp = "Insert ignore into s_plugin_pricegroups (`name`,`gross`,`active`) values ("
            sTemp &= "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(BPADRNR.Trim) & "',"
            ' gross is 1 when prices include tax and 0 otherwise. Every new group is created
            ' active.
            If BPIklstKZ Then
                sTemp &= "1,"
            Else
                sTemp &= "0,"
            End If
            sTemp &= "1);"
            MySQLExecuteSQLNonQuery(sTemp, False)
            Protokoll.WriteEntry(sTemp, 10)
            sTemp = "Select id from s_plugin_pricegroups where s_plugin_pricegroups.`name`='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(BPADRNR.Trim) & "';"
            lTemp = MySQLGetIDVALUE(sTemp)
            Protokoll.WriteEntry("In der Tabelle s_plugin_pricegroups war bislang keine Preisgruppe für die Adressnummer: " & BPADRNR.ToString & " zu finden - das wurde nun angelegt. ID: " & lTemp.ToString, 10)
        Else
            'Es ist bereits ein Kunde vorhanden - also wird festgelegt, ob die Preise brutto bi netto dargestellt werden.
            If BPIklstKZ Then
                ' An existing group gets its gross flag overwritten on every call. All users who
                ' share an address number therefore see the flag from the most recent call.
                sTemp = "update s_plugin_pricegroups set gross=1 where s_plugin_pricegroups.id=" & lTemp.ToString & ";"
            Else
                sTemp = "update s_plugin_pricegroups set gross=0 where s_plugin_pricegroups.id=" & lTemp.ToString & ";"
            End If

            MySQLExecuteSQLNonQuery(sTemp, False)
            Protokoll.WriteEntry("Zur Adresse: " & BPADRNR & " wurde die s_plugin_pricegroups ID: " & lTemp.ToString & " gefunden", 999)
        End If


        ' lTemp is still 0 here only if the group could neither be found nor created.
        If lTemp > 0 Then

            sTemp = "Select id from s_user where s_user.id=" & SUSER_ID.ToString & ";"

            ' The user counts as existing only when the lookup returns exactly the requested id.
            If Not MySQLGetIDVALUE(sTemp) = SUSER_ID Then
                Protokoll.WriteEntry("Es scheint so, dass es den User mit der ID: " & SUSER_ID.ToString & " in der Tabelle s_user nicht gibt - hier kann nichts angelegt werden.", 999)
                Exit Function
            End If

            Protokoll.WriteEntry("Für die Büro+ Adressnummer: " & BPADRNR & " im Speziellen die UserID " & SUSER_ID.ToString & " wird geprüft, ob da die PricegroupID: " & lTemp.ToString & " bereits hinterlegt ist.", 10)

            'Der Switch swag-pricegroup ist auch dafür da, dass bestimmte Zustieg nur bestimmte Preise sehen
            'ist aber kein solcher Zustieg dann wird der Standardzustieg als Switch s-user_attribute angelegt, ist dieser aber schon vorhanden, wird das RICHTIGE Feld aktualisiert.

            sTemp = "select id from s_user_attributes where s_user_attributes.userID = " & SUSER_ID.ToString & ";"
            ' Reads the attribute row of the user. An id of 0 means the user has no attribute row
            ' yet.
            lTemp2 = MySQLGetIDVALUE(sTemp)

            If lTemp2 = 0 Then
                'es gibt noch keine Attribute für den Kunden - das ist ein Problem...
                sTemp = "insert ignore into s_user_attributes (userID,swag_pricegroup) values ("
                sTemp &= SUSER_ID.ToString & "," & lTemp & ");"
                MySQLExecuteSQLNonQuery(sTemp, False)
                Protokoll.WriteEntry("In der Tabelle s_user_attributes gab es bislang noch keinen Eintrag für die UserID: " & SUSER_ID.ToString & " der wurde nun angelegt - als Attributfeld: swag_pricegroup wurde der Wert: " & lTemp.ToString & " gesetzt" & vbNewLine & sTemp, 10)
            Else
                ' Updates by the id of the attribute row, not by userID, so only the row found
                ' above is changed.
                sTemp = "Update s_user_attributes set swag_pricegroup=" & lTemp.ToString & " where id = " & lTemp2.ToString & ";"
                MySQLExecuteSQLNonQuery(sTemp, False)
                Protokoll.WriteEntry("In der Tabelle s_user_attributes wurde bei der UserID: " & SUSER_ID.ToString & " die PreisgruppenID:" & lTemp.ToString & " aktualisiert." & vbNewLine & sTemp, 10)
            End If
        Else
            Protokoll.WriteEntry("Es konnte keine PriceGroupID in der Tabelle s_plugin_pricegroups erkannt werden. (UserID: " & SUSER_ID.ToString & " - BPADRNR: " & BPADRNR.ToString, 999)
        End If

        Check_s_plugin_pricegroup = lTemp
    End Function

    ''' <summary>
    ''' Lists the shop users whose swag_pricegroup value is also used by another attribute row. It
    ''' returns an empty string when no such user is found or the plugin is not installed. Otherwise
    ''' it returns a short note with the number of affected users, and the full list of id and
    ''' e-mail goes to the log. Users of the same büro+ address legitimately share a group, so the
    ''' result is a hint to check rather than proof of an error.
    ''' </summary>
    Function Check_Doppelte_Indivpreise() As String
        'In s_user_attributes befindet sich das attribut swag_pricegroup - und hier verstecken sich jede Menge Zugriffsdatenbanken
        'Es kann aufgrund der Datenstruktur dazu kommen, dass eine büroplus ADnR in mehreren Shopadressen auftaucht und so die kundenindividuellen Preise in Shop-Zugriffsdatenbanken auftaucht, obwohl sie da nicht hingehören
        'in diesem Fall kann u. U. etwas unvorhergehsehbares passieren und der Kunde erhält falsche Preise...

        Dim sBefehl As String

        Check_Doppelte_Indivpreise = ""

        If MySQLExistsTable("s_plugin_pricegroups") AndAlso MySQLFieldExists("s_user_attributes", "swag_pricegroup") = True Then
            ' The inner query groups the attribute rows by swag_pricegroup and keeps the values
            ' that occur more than once. The join then brings back every userID with such a value.
            ' For example, if users 5 and 9 both have group 3, both users appear in the result.
            ' COUNT on the column ignores NULL, so users without a group are never reported.
            sBefehl = " Select id,email from s_user where s_user.id In ("
            sBefehl &= " Select "
            sBefehl &= " `s_user_attributes`.`userID` as id"
            sBefehl &= " FROM"
            sBefehl &= " `s_user_attributes`"
            sBefehl &= " INNER  Join(SELECT "
            sBefehl &= " `s_user_attributes`.`swag_pricegroup`"
            sBefehl &= " FROM"
            sBefehl &= " `s_user_attributes`"
            sBefehl &= " GROUP BY"
            sBefehl &= " `s_user_attributes`.`swag_pricegroup`"
            sBefehl &= " HAVING"
            sBefehl &= " COUNT(`swag_pricegroup`) > 1"
            sBefehl &= " ) AS `temp`  ON (`s_user_attributes`.`swag_pricegroup` = `temp`.`swag_pricegroup`))"

            ' The result goes into the shared MySQLDataset under the table name s_user_pricegroup,
            ' which the following lines read back.
            MySQLFillDataset("s_user_pricegroup", 667, "", sBefehl, "")
            If Not IsNothing(MySQLDataset.Tables("s_user_pricegroup")) Then
                If MySQLDataset.Tables("s_user_pricegroup").Rows.Count = 0 Then
                    Protokoll.WriteEntry("Die Prüfung auf doppelte Zuweisungen der kundenindividuellen Preise hat keine Auffälligkeiten gefunden.", 10)
                Else
                    Dim sTemp As String = ""
                    Dim R As DataRow
                    sTemp = "!!!" & vbNewLine
                    sTemp &= "Es gibt bei folgenden Adressen Probleme mit den kundenindividuellen Preisen:" & vbNewLine
                    sTemp &= "Eine Preisgruppe definiert sich über die Adressnummer im büro+" & vbNewLine
                    sTemp &= "Hat eine büro+ Adresse mehrere User im Shop, dann ist das Verhalten hier gewünscht und normal - jeder User dieser Adresse soll die kundenindividuellen Preise bekommen." & vbNewLine
                    sTemp &= "wenn die User aus dem Shop aber in keinem Zusammenhang stehen, dann stimmt hier etwas nicht." & vbNewLine
                    sTemp &= "Bei folgenden Mailadressen der User gibt es möglicherweise Konflikte:" & vbNewLine

                    For Each R In MySQLDataset.Tables("s_user_pricegroup").Rows
                        sTemp &= StringNOTDBNull(R("id"), "") & " - " & StringNOTDBNull(R("email"), "") & vbNewLine
                    Next
                    Protokoll.WriteEntry(sTemp, 10)
                    ' The count is the number of users, not of price groups. Two users sharing one
                    ' group give "2".
                    Check_Doppelte_Indivpreise = "Bei: " & MySQLDataset.Tables("s_user_pricegroup").Rows.Count.ToString & " Shopadressen sind die gleichen kundenindividuelle Preise zugewiesen (--> Protokoll)"
                    ' The result table is disposed only after a non-empty result has been read. An
                    ' empty result table stays in the dataset.
                    MySQLDataset.Tables("s_user_pricegroup").Dispose()
                End If

            End If
        End If

    End Function

End Module
