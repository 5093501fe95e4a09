' Maintains Shopware-related data in two databases: one routine rewrites the default expressions
' in the Firebird Feldzuweisungen table according to the Shopware version, and the others work on
' the MySQL s_categories table. HashGet_scategories_RootID finds, creates or renumbers the Root
' category and caches its id in the shared s_categories_root_id. MYSQL_GetFullPath_ID reads that
' cached value directly, so the root lookup should run before it. MYSQL_GetFullPath_ID walks
' parent links upward into a slash-separated id chain. MYSQL_GetFullPath_Description turns that
' chain into readable names through a shared description cache, and GetFullPathSCATEGORIES_SQL
' builds the same chain for a root id passed in by the caller.
Imports System.Web
Imports System.Security.Cryptography

Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient

Imports ShopwareApiClient
Imports ShopwareApiClient.Serialization
Imports ObveZo.mdlGlobal
Imports System.Drawing.Design

Partial Module mdlSCSWFlex


    ''' <summary>
    ''' Each Vorgabe update is paired with a Vorgabebez update on the same row, so a stored default
    ''' expression and its readable description change together; the version check picks which set
    ''' of both is written.
    ''' </summary>
    Public Sub SCSWFlex_Feldzuweisungen_Vorgaben_Anpassen()
        ' Fehler is reset before every call and not read afterwards, so each statement runs
        ' whatever the outcome of the one before it.
        Dim Fehler As String
        ' Versions below 5000 get defaults that join the separate street and street-number fields
        ' and later split them again; from 5000 on, the street field is mapped as it is.
        If mdlShopwareRest.SWVersionInteger < 5000 Then
            ' The doubled single quotes escape a quote inside the SQL literal, so the stored
            ' expression reads street + ' ' + streetnumber.
            Dim SQl As String = "Update Feldzuweisungen set Vorgabe='sorder.sorderbillingaddress_street + '' '' +sorder.sorderbillingaddress_streetnumber' where Feldzuweisungen.Feldname='RESTR';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Strasse + Leerzeichen + Hausnummer der Rechnungsadresse' where Feldzuweisungen.Feldname='RESTR';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabe='sorder.sordershippingaddress_street + '' '' +sorder.sordershippingaddress_streetnumber' where Feldzuweisungen.Feldname='LISTR';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Strasse + Leerzeichen + Hausnummer der Lieferadresse' where Feldzuweisungen.Feldname='LISTR';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabe='suser.suserbillingaddress_street + '' ''+suser.suserbillingaddress_streetnumber' where Feldzuweisungen.Feldname='STR' and Feldzuweisungen.Zieltabelle='ANSCHRIFT_RE';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Strasse + Leerzeichen + Hausnummer der Rechnungsadresse' where Feldzuweisungen.Feldname='STR' and Feldzuweisungen.Zieltabelle='ANSCHRIFT_RE';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabe='suser.susershippingaddress_street + '' '' +suser.susershippingaddress_streetnumber' where Feldzuweisungen.Feldname='STR' and Feldzuweisungen.Zieltabelle='ANSCHRIFT_LI';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Strasse + Leerzeichen + Hausnummer der Lieferadresse' where Feldzuweisungen.Feldname='STR' and Feldzuweisungen.Zieltabelle='ANSCHRIFT_LI';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)

            ' This is the reverse direction: it cuts the house number off the combined STR before
            ' it goes to s_user_billingaddress. The doubled double quotes become literal quotes in
            ' the stored expression. According to the description, "Am Markt 12a" yields "Am
            ' Markt", because the text is kept up to the last space.
            SQl = "Update Feldzuweisungen set Vorgabe='IF(CONTAINS(ADRESSEN_RE_ANSCHRIFT.STR,"" "")=True,LEFT$(ADRESSEN_RE_ANSCHRIFT.STR,StrRPos(ADRESSEN_RE_ANSCHRIFT.STR,"" "")),IF(CONTAINS(ADRESSEN_RE_ANSCHRIFT.STR,""."")=True,LEFT$(ADRESSEN_RE_ANSCHRIFT.STR,StrRPos(ADRESSEN_RE_ANSCHRIFT.STR,""."")),ADRESSEN_RE_ANSCHRIFT.STR))' where Feldzuweisungen.Feldname='street' and Feldzuweisungen.Zieltabelle='s_user_billingaddress';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Wenn die Rechnungsstrasse ein Leerzeichen enthält, dann ist die Strasse alles bis zum letzten Leerzeichen. Enthält sie einen Punkt, dann ist die Strasse alles bis zum letzten Punkt. Enthält sie beides nicht, dann ist alles die Strasse. Das ist der beste Versuch die Hausnummer von der Strasse zu separieren.' where Feldzuweisungen.Feldname='street' and Feldzuweisungen.Zieltabelle='s_user_billingaddress';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            ' Applies the same split rule to the delivery address that feeds
            ' s_user_shippingaddress.
            SQl = "Update Feldzuweisungen set Vorgabe='IF(CONTAINS(ADRESSEN_LI_ANSCHRIFT.STR,"" "")=True,LEFT$(ADRESSEN_LI_ANSCHRIFT.STR,StrRPos(ADRESSEN_LI_ANSCHRIFT.STR,"" "")),IF(CONTAINS(ADRESSEN_LI_ANSCHRIFT.STR,""."")=True,LEFT$(ADRESSEN_LI_ANSCHRIFT.STR,StrRPos(ADRESSEN_LI_ANSCHRIFT.STR,""."")),ADRESSEN_LI_ANSCHRIFT.STR))' where Feldzuweisungen.Feldname='street' and Feldzuweisungen.Zieltabelle='s_user_shippingaddress';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Wenn die Lieferstrasse ein Leerzeichen enthält, dann ist die Strasse alles bis zum letzten Leerzeichen. Enthält sie einen Punkt, dann ist die Strasse alles bis zum letzten Punkt. Enthält sie beides nicht, dann ist alles die Strasse. Das ist der beste Versuch die Hausnummer von der Strasse zu separieren.' where Feldzuweisungen.Feldname='street' and Feldzuweisungen.Zieltabelle='s_user_shippingaddress';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
        Else
            ' From version 5000 on, the street defaults map one field to one field, with no
            ' concatenation and no splitting.
            Dim SQl As String = "Update Feldzuweisungen set Vorgabe='sorder.sorderbillingaddress_street' where Feldzuweisungen.Feldname='RESTR';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Strasse der Rechnungsadresse' where Feldzuweisungen.Feldname='RESTR';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabe='sorder.sordershippingaddress_street' where Feldzuweisungen.Feldname='LISTR';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Strasse der Lieferadresse' where Feldzuweisungen.Feldname='LISTR';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabe='suser.suserbillingaddress_street' where Feldzuweisungen.Feldname='STR' and Feldzuweisungen.Zieltabelle='ANSCHRIFT_RE';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Strasse der Rechnungsadresse' where Feldzuweisungen.Feldname='STR' and Feldzuweisungen.Zieltabelle='ANSCHRIFT_RE';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabe='suser.susershippingaddress_street' where Feldzuweisungen.Feldname='STR' and Feldzuweisungen.Zieltabelle='ANSCHRIFT_LI';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Strasse der Lieferadresse' where Feldzuweisungen.Feldname='STR' and Feldzuweisungen.Zieltabelle='ANSCHRIFT_LI';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)

            SQl = "Update Feldzuweisungen set Vorgabe='ADRESSEN_RE_ANSCHRIFT.STR' where Feldzuweisungen.Feldname='street' and Feldzuweisungen.Zieltabelle='s_user_billingaddress';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Rechnungsstrasse' where Feldzuweisungen.Feldname='street' and Feldzuweisungen.Zieltabelle='s_user_billingaddress';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabe='ADRESSEN_LI_ANSCHRIFT.STR' where Feldzuweisungen.Feldname='street' and Feldzuweisungen.Zieltabelle='s_user_shippingaddress';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
            SQl = "Update Feldzuweisungen set Vorgabebez='Lieferstrasse' where Feldzuweisungen.Feldname='street' and Feldzuweisungen.Zieltabelle='s_user_shippingaddress';"
            Fehler = ""
            mdlFBDatenbank.FBExecuteSQLNonQuery(SQl, Nothing, Fehler)
        End If
    End Sub


    ''' <summary>
    ''' Starts at ID and follows parent links up to the cached root id, joining the visited ids with
    ''' '/'. The root itself is left out, and a leaf comes first. Example: ID 15 with parent 7,
    ''' whose parent is root 1, gives "15/7". Passing the root id itself produces no rows.
    ''' </summary>
    Public Function MYSQL_GetFullPath_ID(ID As Long) As String
        Dim SQLQuery As String = "SELECT "
        ' format(id,'0') inserts thousands separators, so replace removes the commas: 12345
        ' becomes "12,345" and then "12345" again.
        SQLQuery = SQLQuery & " GROUP_CONCAT(replace(format(id,'0'),',','')  SEPARATOR '/') AS id_path"
        SQLQuery = SQLQuery & " FROM "
        SQLQuery = SQLQuery & " (SELECT "
        SQLQuery = SQLQuery & " @id AS id,"
        ' Once @id reaches the root it stays there. The outer WHERE then stops adding rows, so the
        ' chain can hold at most as many ids as s_categories has rows.
        SQLQuery = SQLQuery & " @id := IF(@id <> " & s_categories_root_id.ToString & ",(SELECT parent FROM s_categories WHERE id = @id), " & s_categories_root_id.ToString & ") AS parent"
        SQLQuery = SQLQuery & " FROM s_categories ,"
        SQLQuery = SQLQuery & " (SELECT @id := " & ID.ToString & ") AS vars WHERE "
        SQLQuery = SQLQuery & " @id <> " & s_categories_root_id.ToString & " ) as dat;"
        MYSQL_GetFullPath_ID = MySQLGetStringVALUE(SQLQuery)
    End Function

    ''' <summary>
    ''' Turns the id chain into category descriptions from the top down, for example
    ''' "Kleidung/Hemden", with a leading Root segment removed.
    ''' </summary>
    Public Function MYSQL_GetFullPath_Description(SWCatID As Long) As String
        Dim Kat As String = ""
        Dim Kategorie As String = ""
        Dim KategorienBlock() As String
        KategorienBlock = MYSQL_GetFullPath_ID(SWCatID).Split("/"c)
        ' Runs backwards because the id chain is leaf-first. For "15/7", where 7 is Kleidung and
        ' 15 is Hemden, the result is "Kleidung/Hemden/" before trimming. Empty segments, such as
        ' the one an empty chain yields, are skipped.
        For i As Integer = KategorienBlock.Length - 1 To 0 Step -1
            If KategorienBlock(i).Length > 0 Then
                Dim SQLQuery As String
                ' The cache outlives this call, so each category's description is queried from
                ' MySQL at most once while the cache holds it.
                If s_categories_id_description_hash.Contains(KategorienBlock(i)) = False Then
                    SQLQuery = "Select description from s_categories where s_categories.id=" & KategorienBlock(i).ToUpper & ";"
                    Kategorie = MySQLGetStringVALUE(SQLQuery)
                    s_categories_id_description_hash.Add(KategorienBlock(i), Kategorie)
                End If
                ' If reading the cached entry throws, that segment is silently left out and the
                ' remaining segments are still appended.
                Try
                    Kat = Kat & CStr(s_categories_id_description_hash.Item(KategorienBlock(i))) & "/"
                Catch ex As Exception

                End Try
            End If
        Next
        ' Strips a leading "Root/" in any letter case. The length check keeps a bare "Root/"
        ' intact, and the next step turns it into "Root".
        If Kat.ToUpper.StartsWith("ROOT/") And Kat.Length > 5 Then
            Kat = Mid(Kat, 6)
        End If
        If Kat.EndsWith("/") Then
            Kat = Left(Kat, Kat.Length - 1)
        End If
        MYSQL_GetFullPath_Description = Kat
    End Function


    ''' <summary>
    ''' Determines the id of the Root category and tries to make it 1, repairing the table where it
    ''' can, then caches the result in s_categories_root_id.
    ''' </summary>
    Public Function HashGet_scategories_RootID() As Long
        ' Only a cached value of 1 skips the database. Any other value, including the initial 0,
        ' causes a full check.
        If s_categories_root_id = 1 Then
            HashGet_scategories_RootID = s_categories_root_id
            Exit Function
        End If
        Dim SQLQuery As String = "Select id from s_categories where s_categories.parent is null and s_categories.description='Root';"
        Try
            s_categories_root_id = MySQLGetIDVALUE(SQLQuery)
        Catch ex As Exception
            Meldung = "Ein Fehler ist aufgetreten beim Versuch die Root-ID der Tabelle s_categories herauszufinden. " & vbCrLf
            Meldung = Meldung & "Es kann zu Fehlern kommen." & vbCrLf & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
            s_categories_root_id = 1
        End Try
        ' A result of 0 means no Root row was found. The routine inserts one with both timestamps
        ' formatted with the invariant culture, forces its id to 1 and reads the id again.
        If s_categories_root_id = 0 Then
            SQLQuery = "Insert ignore into s_categories (parent,description,position,added,changed,active) values (NULL,'Root',0,'" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',1);"
            Call MySQLExecuteSQLNonQuery(SQLQuery, False)
            SQLQuery = "Update s_categories set id=1 where s_categories.description='Root';"
            Call MySQLExecuteSQLNonQuery(SQLQuery, False)
            SQLQuery = "Select id from s_categories where s_categories.parent is null and s_categories.description='Root';"
            s_categories_root_id = MySQLGetIDVALUE(SQLQuery)
        End If
        ' The root is renumbered only when id 1 is free. If another category already holds id 1,
        ' the routine only logs the problem and returns the old id.
        If s_categories_root_id <> 1 Then
            SQLQuery = "Select id from s_categories where s_categories.id=1;"
            If MySQLGetLongVALUE(SQLQuery) > 0 Then
                Protokoll.WriteErrorEntry("Die Root ID hat nicht die Nummer 1 (es gibt aber eine andere Kategorie mit der ID 1) - das darf laut Shopware nicht sein. Die Kategorie mit der Description 'Root' MUSS die id 1 haben!")
            Else
                ' Foreign key checks are switched off so that the root's id and its children's
                ' parent values can be changed one after the other. They are switched back on once
                ' both updates have run.
                SQLQuery = "SET foreign_key_checks = 0;"
                Call MySQLExecuteSQLNonQuery(SQLQuery, False)
                SQLQuery = "Update s_categories set ID=1 where ID=" & s_categories_root_id & ";"
                Call MySQLExecuteSQLNonQuery(SQLQuery, False)
                SQLQuery = "Update s_categories set parent=1 where parent=" & s_categories_root_id & ";"
                Call MySQLExecuteSQLNonQuery(SQLQuery, False)
                SQLQuery = "SET foreign_key_checks = 1;"
                Call MySQLExecuteSQLNonQuery(SQLQuery, False)
                Protokoll.WriteEntry("Die Root ID hat nicht die Nummer 1 - das darf laut Shopware nicht sein. Der Wert wurde auf 1 angepasst.", 999)
                s_categories_root_id = 1
            End If
        End If
        ' Categories stored with parent 0 are moved under the root so that parent walks end at id
        ' 1.
        If s_categories_root_id = 1 Then
            SQLQuery = "update s_categories set parent=1 where s_categories.parent=0;"
            Call MySQLExecuteSQLNonQuery(SQLQuery, False)
        End If
        HashGet_scategories_RootID = s_categories_root_id
    End Function

    ''' <summary>
    ''' Builds the same leaf-first id chain as MYSQL_GetFullPath_ID, but stops at the KatRootID
    ''' passed in. A value of 0 means the root is resolved through HashGet_scategories_RootID, which
    ''' may also repair the table.
    ''' </summary>
    Public Function GetFullPathSCATEGORIES_SQL(ByVal Kategorienummer As Long, ByVal KatRootID As Long) As String
        If KatRootID = 0 Then
            KatRootID = HashGet_scategories_RootID()
        End If
        If KatRootID <> 1 Then
            Protokoll.WriteErrorEntry("GetFullPathSCATEGORIES: Die Root Kategorie (aktuelle ID: " & KatRootID.ToString & ") hat nicht die ID 1 - das kann zu Problemen führen")
        End If
        Dim SQLabfrage As String = "SELECT "
        SQLabfrage += " GROUP_CONCAT(replace(format(id,'0'),',','') SEPARATOR '/') AS id_path"
        SQLabfrage += " FROM "
        SQLabfrage += " (SELECT "
        SQLabfrage += " @id AS id,"
        SQLabfrage += " @id := IF(@id <> " & KatRootID.ToString & ",(SELECT parent FROM s_categories WHERE id = @id), " & KatRootID.ToString & ") AS parent"
        SQLabfrage += " FROM s_categories ,"
        SQLabfrage += " (SELECT @id := " & Kategorienummer.ToString & ") AS vars WHERE "
        SQLabfrage += " @id <> " & KatRootID.ToString & " ) as dat;"


        GetFullPathSCATEGORIES_SQL = MySQLGetStringVALUE(SQLabfrage)
        ' Writes the query text and its result to the procedure log at level 10.
        Meldung = SQLabfrage & vbCrLf & GetFullPathSCATEGORIES_SQL
        Protokoll.WriteEntryProcedure(Meldung, 10)
    End Function

End Module
