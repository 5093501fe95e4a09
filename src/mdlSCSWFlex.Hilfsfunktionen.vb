' Maintenance and repair helpers for a MySQL shop database and a second database reached through
' the FB helpers. Some methods find inconsistent shop rows and fix them: orphaned category
' attributes, missing main details and empty defaults. Others recompute the stored UsedIdentifiers
' of field assignments, report duplicated category IDs, map customer groups to price columns, hash
' passwords and build nested if() expression text. A fill helper loads a query into the shared
' MySQLDataset or FBDataset under a table name, and the code then reads that table back by the
' same name, so each fill must come before its read.
Option Explicit On
Imports ObveZo.PluginEnumerations

Partial Module mdlSCSWFlex

    ''' <summary>
    ''' Deletes attribute rows whose categoryID matches no category. The LEFT OUTER JOIN with an IS
    ''' NULL test keeps only those orphans.
    ''' </summary>
    Public Sub Check_s_categories_attributes()
        Dim SQLString As String
        Dim DRow As DataRow

        SQLString = "SELECT "
        SQLString &= " `s_categories_attributes`.`id` as sca_id,"
        SQLString &= " `s_categories_attributes`.`categoryID` as sca_catid,"
        SQLString &= " `s_categories`.`id` as scid"
        SQLString &= " FROM "
        SQLString &= " `s_categories_attributes`"
        SQLString &= " LEFT OUTER JOIN `s_categories` ON (`s_categories_attributes`.`categoryID` = `s_categories`.`id`)"
        SQLString &= " where `s_categories`.`id` is null;"
        Try
            MySQLFillDataset("s_categories_attributes", 370, "", SQLString, "")

        Catch ex As Exception

        End Try
        ' A missing table after a failed fill throws here, and that also ends the method, the same
        ' as when no orphans are found.
        Try
            If MySQLDataset.Tables("s_categories_attributes").Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Exit Sub
        End Try

        SQLString = "Delete from s_categories_attributes where "
        ' Builds one DELETE with an OR term per orphan, for example "where  id = 5 OR id = 7 OR".
        For Each DRow In MySQLDataset.Tables("s_categories_attributes").Rows
            SQLString &= " id = " & DRow("sca_id").ToString & " OR"
        Next
        If SQLString.EndsWith(" OR") Then
            ' Cutting two characters removes the trailing "OR" and leaves a harmless space: "...
            ' id = 7 ".
            SQLString = Left(SQLString, SQLString.Length - 2)
            MySQLExecuteSQLNonQuery(SQLString, False)
        End If
    End Sub

    ''' <summary>
    ''' Repairs configurator articles whose main_detail_id points to no detail row. The join leaves
    ''' articleID null exactly for those.
    ''' </summary>
    Public Function CheckMainDetailID() As Boolean
        Dim SQLString As String
        Dim DRow As DataRow
        Dim detailID As Long

        SQLString = "SELECT *"
        SQLString &= " FROM "
        SQLString &= " `s_articles`"
        SQLString &= " LEFT OUTER JOIN `s_articles_details` ON (`s_articles`.`main_detail_id` = `s_articles_details`.`id`)"
        SQLString &= " WHERE "
        SQLString &= " `s_articles`.`configurator_set_id` IS NOT NULL AND "
        SQLString &= " `s_articles_details`.`articleID` IS NULL"
        MySQLFillDataset("s_articles", 450, "", SQLString, "")
        For Each DRow In MySQLDataset.Tables("s_articles").Rows
            ' The method prefers a detail already marked kind=1 and falls back to any detail of
            ' the article. A result of 0 is treated as meaning no detail was found.
            SQLString = "Select id from s_articles_details where s_articles_details.articleid = " & DRow("id").ToString & " and kind=1"
            detailID = MySQLGetIDVALUE(SQLString)
            If detailID = 0 Then
                SQLString = "Select id from s_articles_details where s_articles_details.articleid = " & DRow("id").ToString
                detailID = MySQLGetIDVALUE(SQLString)
            End If
            ' An article without any detail is left unchanged.
            If detailID = 0 Then

            Else
                SQLString = "Update s_articles set main_detail_id = " & detailID.ToString & " where s_articles.id = " & DRow("id").ToString
                MySQLExecuteSQLNonQuery(SQLString, False)
                ' After the new main detail is set, every other detail of the article is set to
                ' kind=2 and the main detail to kind=1, so only one remains kind=1.
                SQLString = "Update s_articles_details set kind=2 where s_articles_details.articleID=" & DRow("id").ToString & " and s_articles_details.id <>" & detailID & ";"
                MySQLExecuteSQLNonQuery(SQLString, False)
                SQLString = "Update s_articles_details set kind=1 where s_articles_details.id=" & detailID.ToString & ";"
                MySQLExecuteSQLNonQuery(SQLString, False)
            End If
        Next
    End Function

    ''' <summary>
    ''' For each field name, it finds the assignments case-insensitively and stores the identifier
    ''' list derived from each assignment text. Single quotes are doubled so the values fit the SQL
    ''' literals.
    ''' </summary>
    Public Sub Update_GetUsedIdentifier(Feldnamenliste As List(Of String))
        Dim SQLString As String
        Dim DRow As DataRow
        Dim UsedIdent As String 'Hier wird die Zuweisung gespeichert
        Dim Feldname As String

        For Each Feldname In Feldnamenliste
            SQLString = "Select id,Feldzuweisung from Feldzuweisungen where upper(Feldname)='" & Feldname.ToUpper.Replace("'", "''") & "';"
            FBFillDataset("Feldzuweisung_Ident", 270, "", SQLString, "", Nothing, Nothing)
            ' An error while processing one field name is swallowed, and the loop continues with
            ' the next name.
            Try
                For Each DRow In FBDataset.Tables("Feldzuweisung_Ident").Rows
                    UsedIdent = LL_Get_UsedIdentifierslist(StringNOTDBNull(DRow("Feldzuweisung"), ""))
                    SQLString = "Update Feldzuweisungen set UsedIdentifiers='" & Replace(UsedIdent, "'", "''") & "' where feldzuweisungen.id=" & DRow("ID").ToString & ";"
                    FBExecuteSQLNonQuery(SQLString, Nothing, "")
                Next
            Catch ex As Exception

            End Try

        Next

    End Sub


    ''' <summary>
    ''' Result example: each hash byte becomes lowercase hex padded to two characters, so byte 10
    ''' gives "0a" rather than "a". The 16 bytes therefore give 32 characters. The input is encoded
    ''' as UTF-8 first.
    ''' </summary>
    Public Function MD5Encrypt(kennwort As String) As String
        ' calculate an md5 sum for the given string
        MD5Encrypt = ""
        Dim kennwortHash As String = ""

        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim ByteSourceText() As Byte
        Dim ByteHash() As Byte
        ByteSourceText = System.Text.Encoding.UTF8.GetBytes(kennwort)
        ByteHash = md5.ComputeHash(ByteSourceText)
        md5.Clear()
        Dim i As Integer
        For i = 0 To ByteHash.Length - 1
            kennwortHash = kennwortHash + ByteHash(i).ToString("x").PadLeft(2, "0"c)
        Next i
        MD5Encrypt = kennwortHash

    End Function

    ''' <summary>
    ''' Returns an empty string when no duplicates exist. Otherwise it returns the message it also
    ''' logs as an error.
    ''' </summary>
    Public Function CheckDoppelteArtikelKategorieSWID() As String
        Dim SQLString As String
        Dim DRow As DataRow
        Dim Meldung As String
        Dim Liste As String
        Dim BooDoppelteNull As Boolean

        Dim DoppelteNummern As String

        CheckDoppelteArtikelKategorieSWID = ""

        SQLString = ""
        Meldung = ""
        Liste = ""
        BooDoppelteNull = False
        ' The condition swid>-1 excludes negative IDs but keeps 0, so duplicated zeros are
        ' reported too.
        SQLString = "select swid, count(*) from sync_n_artikelkategorien group by swid having count(*) > 1 and swid>-1;"
        FBFillDataset("sync_n_artikelkategorien", 30, "", SQLString, "", Nothing, Nothing)
        If FBDataset.Tables("sync_n_artikelkategorien").Rows.Count = 0 Then
            Protokoll.WriteEntryProcedure("Alle Artikelkategorien im büro+ scheinen eindeutig zu sein --> alles in Ordnung.", 999)
        Else
            DoppelteNummern = ""
            For Each DRow In FBDataset.Tables("sync_n_artikelkategorien").Rows
                DoppelteNummern &= DRow("swid").ToString & ","
                ' If the duplicates are 5 and 0, the list reads "5,0", and the extra hint about 0
                ' is appended.
                If CLng(DRow("swid")) = 0 Then BooDoppelteNull = True
            Next
            If DoppelteNummern.EndsWith(",") Then
                DoppelteNummern = Left(DoppelteNummern, DoppelteNummern.Length - 1)
            End If

            ' SQLString is reused here to hold the user message text rather than SQL.
            SQLString = "Suchen Sie im büro+ nach folgenden SCSWSHOPID's in den Artikelkategorien." & vbCrLf
            SQLString &= "Diese sind doppelt vorhanden, das darf nicht sein. Bei der zu letzt angelegten Kategorie die Nummer entfernen!" & vbCrLf
            SQLString &= "Das passiert beim Kopieren von Artikelkategorien, wenn die SCSWSHOPID bei der Kopie nicht geleert wird." & vbCrLf
            SQLString &= "Führen Sie anschließend einen dbsync durch." & vbCrLf
            SQLString &= "Hier die Nummern, nach denen zu suchen ist:" & vbCrLf
            SQLString &= DoppelteNummern

            If BooDoppelteNull Then
                SQLString &= vbCrLf
                SQLString &= "Da der Wert 0 enthalten ist hilft evtl. auch ein DBSync."
            End If
            Protokoll.WriteErrorEntry(SQLString)
            Return SQLString
        End If
    End Function

    Public Sub Alle_SCSW_Feldzuweisungen_Zeigen()
        Dim SQLString As String
        Dim Meldung As String

        SQLString = ""
        Meldung = ""
        ' In LIKE, "_" matches any single character, so every Feldname starting with SCSW followed
        ' by at least one more character is made visible.
        SQLString = "Update Feldzuweisungen set invisible=0 where Feldzuweisungen.Feldname like 'SCSW_%';"
        FBExecuteSQLNonQuery(SQLString, Nothing, Meldung)
    End Sub

    ''' <summary>
    ''' Looks up a cached price column for the customer group first. On a miss it reads the group's
    ''' swprice assignment and caches the first index i whose text contains ARTIKEL.VKi. If nothing
    ''' matches, the function falls through and returns the Integer default 0 without caching it.
    ''' </summary>
    Public Function HashGetBP_Preisgruppe_From_SWCustomergroup(CustGroup As String) As Integer
        Dim rtn As String
        Dim i As Integer

        If HashSWCustomergroup_VKPreisgruppe.Contains(CustGroup) Then
            Return CInt(HashSWCustomergroup_VKPreisgruppe(CustGroup))
        Else
            '==== evtl. nachschaun, welche Preisliste im büro+
            rtn = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldzuweisungen.Feldname='swprice' and Preisgruppe='" & Replace(CustGroup, "'", "''") & "';",
                                  "FEHLERFEHLERFEHLER", Nothing).ToUpper
            ' The match is by substring with i ascending and inclusive of the upper bound, so a
            ' text containing ARTIKEL.VK12 already matches at i=1.
            For i = 0 To BPAnzahl_freigeschalteter_Preise
                If InStr(rtn, "ARTIKEL.VK" & i.ToString, CompareMethod.Binary) > 0 Then
                    HashSWCustomergroup_VKPreisgruppe.Add(CustGroup, i)
                    Return i
                End If
            Next
        End If
    End Function

    Public Sub SetShopDefaultValues()
        '=== Setzen des Startdatum, wenn leer (03.06.2011)
        MySQLExecuteSQLNonQuery("update s_articles set datum='2000-01-01' where isnull(datum)=true;", False)
        ' A minimum purchase of 0 or null becomes 1.
        MySQLExecuteSQLNonQuery("update s_articles_details set minpurchase=1 where minpurchase = 0 or isnull(minpurchase)=true;", False)
    End Sub


    ''' <summary>
    ''' Like Update_GetUsedIdentifier, but it covers every assignment whose Feldname starts with
    ''' swprice. Each failing row is logged, and the loop continues.
    ''' </summary>
    Public Sub UsedIdentifiers_swprice_setzen()
        Dim SQLstring As String
        Dim DRow As DataRow
        Dim UsedIdent As String 'Hier wird die Zuweisung gespeichert

        SQLstring = "Select id,Feldzuweisung from Feldzuweisungen where Feldname like 'swprice%';"
        FBFillDataset("Feldzuweisungen_Einzel", 21, "", SQLstring, "", Nothing, Nothing)
        For Each DRow In FBDataset.Tables("Feldzuweisungen_Einzel").Rows

            Try
                UsedIdent = LL_Get_UsedIdentifierslist(DRow("Feldzuweisung").ToString)
                SQLstring = "update Feldzuweisungen set UsedIdentifiers='" & Replace(UsedIdent, "'", "''") & "' where Feldzuweisungen.id=" & DRow("id").ToString & ";"
                FBExecuteSQLNonQuery(SQLstring, Nothing, "")
            Catch ex As Exception
                Meldung = ex.Message
                Protokoll.WriteErrorEntry("ArtikPreise FormClosing: " & Meldung)
            End Try
        Next
    End Sub


    Public Function OXID_IMAGE_DELETE_GENERATED(Bildname As String, Bildordner As String) As Boolean
        '=== Löscht alle Generated Bilder
        OXID_IMAGE_DELETE_GENERATED = True

    End Function

    ''' <summary>
    ''' Builds a nested if() expression that maps ISO country codes in Quellfeld to country numbers.
    ''' For example, rows (X,1) and (Y,2) give "if(f='X',1,", "if(f='Y',2,", the default value, and
    ''' then "))". Rows with an empty ISO code are skipped, and any exception yields an empty
    ''' string.
    ''' </summary>
    Public Function LL_Get_Land_Zuweisung_Shopware(Quellfeld As String, Optional DefaultLand As Integer = 276) As String
        Dim rtn_String As String
        Dim AnzZuweisung As Integer

        rtn_String = ""
        AnzZuweisung = 0
        Try
            ' The shared country cursor is rewound first and is left at its end afterwards.
            BPGlobalData_Lae.First()
            Do While Not BPGlobalData_Lae.Eof
                If StringNOTDBNull(BPGlobalData_Lae.Fields("LandISOKennz").Text, "").Length > 0 Then
                    AnzZuweisung += 1
                    rtn_String &= "if(" & Quellfeld & "='" & BPGlobalData_Lae.Fields("LandISOKennz").Text & "'," & BPGlobalData_Lae.Fields("Landnr").Text & "," & vbCrLf
                End If
                BPGlobalData_Lae.Next()
            Loop
            rtn_String &= DefaultLand.ToString & vbCrLf
            ' One closing parenthesis is added per emitted if(, which keeps the nesting balanced.
            For i As Integer = 1 To AnzZuweisung
                rtn_String &= ")"
            Next
            Return rtn_String
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module
