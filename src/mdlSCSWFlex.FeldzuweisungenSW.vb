' Three maintenance routines for the shop connection. The first writes the stored access settings
' for the shop, FTP, SSH tunnel, MySQL and API into the protocol. The second opens or reopens the
' module-wide ChilkatFTP connection from those settings. The third brings the Firebird table
' Feldzuweisungen in line with the live column lists of the MySQL target tables. All of them read
' their settings through FBGetProgrammParameter from the APPPARAMETER group. The FTP routine
' reports success with an empty string and failure with a short message, while the mapping routine
' returns a Boolean and leaves its changes in Feldzuweisungen for the rest of the program.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports System.Text


Partial Module mdlSCSWFlex


#Region "Protokoll"
    ''' <summary>
    ''' Auswahl picks which block is logged: "FTP", "SSH", "MYSQL" or "API" writes only that block,
    ''' and the default empty string writes all of them. The SHOPADRESSE line is written in every
    ''' case, even for an unknown Auswahl.
    ''' </summary>
    Public Sub WriteZugangsdaten2Protokoll(Optional Auswahl As String = "")
        Dim strInhalt As String = ""
        strInhalt &= "SHOPADRESSE:" & StringNOTDBNull(FBGetProgrammParameter("SHOPADRESSE", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
        If Auswahl = "FTP" Or Auswahl = "" Then
            ' strInhalt already holds the SHOPADRESSE line at this point, so this test always
            ' passes and the FTP block is always set off by a blank line.
            If strInhalt <> "" Then
                strInhalt &= vbCrLf
            End If
            strInhalt &= "FTPHOSTNAME:" & StringNOTDBNull(FBGetProgrammParameter("FTPHOSTNAME", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "FTPUSERID:" & StringNOTDBNull(FBGetProgrammParameter("FTPUSERID", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "FTPPASSWORD:" & StringNOTDBNull(FBGetProgrammParameter("FTPPASSWORD", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "FTPROOTFOLDER:" & StringNOTDBNull(FBGetProgrammParameter("FTPROOTFOLDER", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "FTPCRYPTOFOLDER:" & StringNOTDBNull(FBGetProgrammParameter("FTPCRYPTOFOLDER", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "FTPPORT:" & StringNOTDBNull(FBGetProgrammParameter("FTPPORT", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "FTPSSL:" & StringNOTDBNull(FBGetProgrammParameter("FTPSSL", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
        End If
        If Auswahl = "SSH" Or Auswahl = "" Then
            ' With SSHUSE off, no SSH values are read at all, and only a note that MySQL is
            ' reached without a tunnel is logged.
            If FBGetProgrammParameter("SSHUSE", FBProgramParameterType.BOOLEAN, "APPPARAMETER") Then
                strInhalt &= "SSHHOSTNAME:" & StringNOTDBNull(FBGetProgrammParameter("SSHHOSTNAME", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
                strInhalt &= "SSHUSERID:" & StringNOTDBNull(FBGetProgrammParameter("SSHUSERID", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
                strInhalt &= "SSHPASSWORD:" & StringNOTDBNull(FBGetProgrammParameter("SSHPASSWORD", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
                strInhalt &= "SSHLISTENIP:" & StringNOTDBNull(FBGetProgrammParameter("SSHLISTENIP", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
                strInhalt &= "SSHHOSTPORT (Remote Port):" & StringNOTDBNull(FBGetProgrammParameter("SSHHOSTPORT", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
                strInhalt &= "SSHPORT:" & StringNOTDBNull(FBGetProgrammParameter("SSHPORT", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            Else
                strInhalt &= "Der MySQL Zugriff erfolgt nicht über einen SSH Tunnel!" & vbCrLf
            End If
        End If
        If Auswahl = "MYSQL" Or Auswahl = "" Then
            strInhalt &= "MYSQLDATABASE:" & StringNOTDBNull(FBGetProgrammParameter("MYSQLDATABASE", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "MYSQLSERVERIP:" & StringNOTDBNull(FBGetProgrammParameter("MYSQLSERVERIP", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "MYSQLUSERID:" & StringNOTDBNull(FBGetProgrammParameter("MYSQLUSERID", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "MYSQLPASSWORD:" & StringNOTDBNull(FBGetProgrammParameter("MYSQLPASSWORD", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
            strInhalt &= "MYSQLPORT:" & StringNOTDBNull(FBGetProgrammParameter("MYSQLPORT", FBProgramParameterType.STRING, "APPPARAMETER"), "") & vbCrLf
        End If
        If Auswahl = "API" Or Auswahl = "" Then
            strInhalt &= "API Username: AllerexAPI" & vbCrLf
            ' Unlike the other entries, this value is not passed through StringNOTDBNull. It is
            ' converted directly with ToString.
            strInhalt &= "API Password:" & FBGetProgrammParameter("APIPassword", FBProgramParameterType.STRING, "APPPARAMETER").ToString & vbCrLf
        End If
        ' Everything is collected into one string and written as a single protocol entry at level
        ' 999, so the settings appear together.
        Protokoll.WriteEntry(strInhalt, 999)
    End Sub
#End Region


    ''' <summary>
    ''' Returns an empty string once the connection is open. On failure it returns a short message
    ''' ending in "(-&gt; Protokoll)", and the protocol receives the longer text. Callers must test
    ''' for a non-empty result, because a failed connect raises no exception.
    ''' </summary>
    Function ChilkatFtp_Verbindung_Aufbauen(Optional ResetVerbindung As Boolean = False) As String
        ' The module flag FTPStatusAnzeigen is refreshed from the settings on every call, so a
        ' change to FTPSHOWSTATUS takes effect at the next connect.
        FTPStatusAnzeigen = FBGetProgrammParameter("FTPSHOWSTATUS", FBProgramParameterType.BOOLEAN, "APPPARAMETER")
        ' A reset disconnects and disposes the old object and sets it to Nothing. Exceptions
        ' during this are swallowed, so even a half-broken connection is dropped and the next step
        ' builds a new one.
        If ResetVerbindung Then
            Try
                If Not IsNothing(ChilkatFTP) Then
                    ChilkatFTP.Disconnect()
                    ChilkatFTP.Dispose()
                    ChilkatFTP = Nothing
                End If
            Catch ex As Exception

            End Try
        End If
        ' A new object is created only when none exists, either on first use or after a reset.
        ' Otherwise the existing object is reconfigured and connected again.
        If IsNothing(ChilkatFTP) Then
            ChilkatFTP_Unlock_and_initialize()
        End If


        ChilkatFTP.Hostname = CType(FBGetProgrammParameter("FTPHOSTNAME", FBProgramParameterType.STRING, "APPPARAMETER"), String)
        ChilkatFTP.Username = CType(FBGetProgrammParameter("FTPUSERID", FBProgramParameterType.STRING, "APPPARAMETER"), String)
        ' The password is requested with parameter type PASSWORD, while every other FTP value is
        ' read as STRING.
        ChilkatFTP.Password = CType(FBGetProgrammParameter("FTPPASSWORD", FBProgramParameterType.PASSWORD, "APPPARAMETER"), String)
        ' The port is stored as text and converted by CType. A value that is not numeric makes
        ' CType throw, so the caller gets an exception instead of a message.
        ChilkatFTP.Port = CType(FBGetProgrammParameter("FTPPORT", FBProgramParameterType.STRING, "APPPARAMETER"), Integer)
        ' 30000 ms is 30 seconds.
        ChilkatFTP.IdleTimeoutMs = 30000
        If CType(FBGetProgrammParameter("FTPPASSIV", FBProgramParameterType.BOOLEAN, "APPPARAMETER"), Boolean) Then
            ChilkatFTP.Passive = True
        Else
            ChilkatFTP.Passive = False
        End If
        ' ToLower makes the match case-insensitive, so "Implizit" and "AUTH SSL" also match.
        ' "implizit" turns on implicit SSL, and "auth ssl" turns on explicit AUTH TLS. Any other
        ' value, including an empty one, gives plain unencrypted FTP.
        Select Case CType(FBGetProgrammParameter("FTPSSL", FBProgramParameterType.STRING, "APPPARAMETER"), String).ToLower
            Case "implizit"
                ChilkatFTP.Ssl = True
                ChilkatFTP.AuthTls = False
            Case "auth ssl"
                ChilkatFTP.Ssl = False
                ChilkatFTP.AuthTls = True
            Case Else
                ChilkatFTP.Ssl = False
                ChilkatFTP.AuthTls = False
        End Select


        If Not ChilkatFTP.Connect() Then
            Meldung = "Fehler beim Herstellen der FTP Verbindung: "
            ' Each known ConnectFailReason code adds a readable reason. For a code not listed,
            ' only the generic prefix and the protocol hint remain.
            Select Case ChilkatFTP.ConnectFailReason
                Case 1
                    Meldung &= "empty hostname (kein Hostname angegeben)"
                Case 2
                    Meldung &= "DNS lookup failes (kann Hostname nicht ermitteln)"
                Case 3
                    Meldung &= "DNS timeout (Zeitüberschreitung beim DNS)"
                Case 4
                    Meldung &= "Aborted by application. (Abbruch)"
                Case 5
                    Meldung &= "Internal failure (interner Fehler)"
                Case 6
                    Meldung &= "Connect Timed Out (Zeitüberschreitung)"
                Case 7
                    Meldung &= "Connect Rejected (or failed for some other reason) - Verbindung abgelehnt Port prüfen!"
                Case 100
                    Meldung &= "Internal schannel error (internet SSL Fehler)"
                Case 101
                    Meldung &= "Failed to create credentials (Zugangsdaten beim SSL Zugang falsch)"
                Case 102
                    Meldung &= "Failed to send initial message to proxy. (Proxy Fehler)"
                Case 103
                    Meldung &= "Handshake failed. (Aushandlung fehlgeschlagen)"
                Case 104
                    Meldung &= "Failed to obtain remote certificate. (Konnte Zertifikat nicht erhalten)"
                Case 300
                    Meldung &= "asynch op in progress - Da läuft schon ein Vorgang..."
                Case 301
                    Meldung &= "Login failure (allgemeiner Login-Fehler)"
            End Select
            Meldung &= " (-> Protokoll)"
            ' The return value is set before LastErrorText is added. The caller therefore gets the
            ' short text, and only the protocol entry carries the library's full error text.
            ChilkatFtp_Verbindung_Aufbauen = Meldung
            Meldung &= vbNewLine
            Meldung &= ChilkatFTP.LastErrorText
            Protokoll.WriteErrorEntry(Meldung)
            Exit Function
        End If
        ChilkatFtp_Verbindung_Aufbauen = ""
        Exit Function
    End Function
#Region "Zuweisungsliste pflegen"

    ''' <summary>
    ''' Returns False only when the column list of a target table cannot be read. Changes already
    ''' made for earlier tables in Zieltabellen are kept. Every other path ends with True. Subshop
    ''' -1 means the lookup does not filter by subshop, but -1 is still written into the subshop
    ''' column of every inserted or updated row.
    ''' </summary>
    Function Feldzuweisungsliste_SW_aktualisieren(Quelltabelle As String, Zieltabellen As List(Of String), Optional Subshop As Integer = -1) As Boolean
        Dim Tabellenliste As New List(Of String)
        Dim TabellenlisteHidden As New List(Of String)
        Dim FelderlisteHidden As New List(Of String)

        Tabellenliste.Clear()
        TabellenlisteHidden.Clear()
        Dim SQL As String
        For Each Zieltabelle In Zieltabellen
            Protokoll.WriteEntry("Feldliste einlesen - geprüft wird Tabelle: " & Zieltabelle, 999)
            ' SHOW COLUMNS fills MySQLDataset table ALLEFELDER with one row per column of the
            ' target table. The loop below reads its Field and Type columns, and the table is
            ' refilled for each target.
            If MySQLFillDataset("ALLEFELDER", 300, "", "Show columns from " & Zieltabelle, "") = False Then
                Meldung = "Konnte keine Feldliste für Tabelle: " & Zieltabelle & " einlesen. Bitte prüfen Sie das Protokoll."
                Protokoll.WriteEntry(Meldung, 999)
                MessageBox.Show(Meldung)
                Return False
            End If
            Cursor.Current = Cursors.WaitCursor
            For Each ZeileFelder As DataRow In MySQLDataset.Tables("ALLEFELDER").Rows
                ' A mapping row is identified by field name, target table and source table, plus
                ' the subshop when one is given. Single quotes in names are doubled so they stay
                ' inside the SQL literals.
                SQL = "Select ID from Feldzuweisungen where Feldname='" & Replace(ZeileFelder("Field").ToString, "'", "''") & "' and "
                SQL &= "Zieltabelle='" & Replace(Zieltabelle, "'", "''") & "' "
                If Subshop > -1 Then
                    SQL &= " and subshop = " & Subshop.ToString
                End If
                SQL &= " and Quelltabelle='" & Replace(Quelltabelle, "'", "''") & "';"
                Dim LngID As Long = FBGetIDVALUE(SQL)
                ' An ID of 0 is treated as "no row yet", so a new mapping row is inserted with
                ' default values.
                If LngID = 0 Then
                    SQL = "Insert into FELDZUWEISUNGEN "
                    SQL &= "("
                    SQL &= " Feldname, Feldtyp, Feldbeschreibung,Quelltabelle, ZielTabelle,Feldlaenge, Feldzuweisung, "
                    SQL &= "Vorgabe,FeldNoUpdate,HTML,HTML_Schriftart,Pflicht,UpOrDown,Inaktiv,subshop,Invisible"
                    SQL &= ") values ("
                    SQL &= "'" & Replace(ZeileFelder("Field").ToString, "'", "''") & "',"
                    Protokoll.WriteEntry("Das neue Feld: " & ZeileFelder("Field").ToString & " wurde gefunden.", 999)
                    ' The order of the prefix tests matters. "datetime" matches "date" before
                    ' "time" is tested, and "tinyint" matches "tiny" before "int". "int" catches
                    ' only types that begin with int, so bigint, smallint and mediumint fall
                    ' through to STRING, as do varchar and text.
                    If ZeileFelder("Type").ToString.ToLower.StartsWith("date") Then
                        SQL &= "'DATE',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("time") Then
                        SQL &= "'TIMESTAMP',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("tiny") Then
                        SQL &= "'INTEGER',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("double") Then
                        SQL &= "'DOUBLE',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("int") Then
                        SQL &= "'INTEGER',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("float") Then
                        SQL &= "'DOUBLE',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("numeric") Or
                        ZeileFelder("Type").ToString.ToLower.StartsWith("decimal") Then
                        SQL &= "'DOUBLE',"
                    Else
                        SQL &= "'STRING',"
                    End If
                    ' This empty string is Feldbeschreibung. The values follow the column list
                    ' above in order.
                    SQL &= "'',"
                    SQL &= "'" & Replace(Quelltabelle, "'", "''") & "',"
                    SQL &= "'" & Replace(Zieltabelle, "'", "''") & "',"
                    ' The length is the number right after the first parenthesis. "varchar(255)"
                    ' gives Mid "255)" and Val 255, while "decimal(10,2)" gives Val("10,2)") = 10
                    ' because Val stops at the comma. A type without parentheses, such as "text",
                    ' gets 0.
                    If InStr(ZeileFelder("Type").ToString, "(") > 0 Then
                        Dim lnglaenge As Long = Val(Mid(ZeileFelder("Type").ToString, InStr(ZeileFelder("Type").ToString, "(") + 1))
                        SQL &= lnglaenge.ToString & ","
                    Else
                        SQL &= "0,"
                    End If
                    ' These are empty Feldzuweisung and Vorgabe, then 'False' for FeldNoUpdate,
                    ' HTML, HTML_Schriftart and Pflicht, UpOrDown 'UP', Inaktiv 'False', the
                    ' subshop, and Invisible 0, so new fields start visible and unassigned.
                    SQL &= "'',"
                    SQL &= "'',"
                    SQL &= "'False',"
                    SQL &= "'False',"
                    SQL &= "'False',"
                    SQL &= "'False',"
                    SQL &= "'UP',"
                    SQL &= "'False',"
                    SQL &= Subshop.ToString & ","
                    SQL &= "0);"
                    FBExecuteSQLNonQuery(SQL)
                Else
                    ' An existing row gets only its type, length and subshop refreshed and is made
                    ' visible again. User-maintained columns such as Feldzuweisung, Vorgabe and
                    ' the flags are left untouched, so a column that reappears in MySQL keeps its
                    ' old assignment.
                    SQL = "Update FELDZUWEISUNGEN SET "
                    If ZeileFelder("Type").ToString.ToLower.StartsWith("date") Then
                        SQL &= " FELDTYP='DATE',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("time") Then
                        SQL &= " FELDTYP='TIMESTAMP',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("tiny") Then
                        SQL &= " FELDTYP='INTEGER',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("double") Then
                        SQL &= " FELDTYP='DOUBLE',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("int") Then
                        SQL &= " FELDTYP='INTEGER',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("float") Then
                        SQL &= " FELDTYP='DOUBLE',"
                    ElseIf ZeileFelder("Type").ToString.ToLower.StartsWith("numeric") Or
                        ZeileFelder("Type").ToString.ToLower.StartsWith("decimal") Then
                        SQL &= " FELDTYP='DOUBLE',"
                    Else
                        SQL &= " FELDTYP='STRING',"
                    End If
                    SQL &= " INVISIBLE=0,"
                    If InStr(ZeileFelder("Type").ToString, "(") > 0 Then
                        Dim lnglaenge As Long = Val(Mid(ZeileFelder("Type").ToString, InStr(ZeileFelder("Type").ToString, "(") + 1))
                        SQL &= " FELDLAENGE=" & lnglaenge.ToString & ","
                    Else
                        SQL &= " FELDLAENGE =0,"
                    End If
                    SQL &= " SUBSHOP=" & Subshop.ToString
                    SQL &= " where Feldzuweisungen.id = " & LngID.ToString & ";"
                    FBExecuteSQLNonQuery(SQL)
                End If
            Next
        Next
        ' In the second pass, all mapping rows are reloaded, and rows for the given target tables
        ' whose column no longer exists in MySQL are hidden. Names starting with SCSW_ are skipped
        ' and stay as they are.
        FBFillDataset("Feldzuweisungen")
        For Each ZeileFeldzuweisung As DataRow In FBDataset.Tables("Feldzuweisungen").Rows
            If Not ZeileFeldzuweisung.Item("Feldname").ToString.StartsWith("SCSW_") Then
                If Zieltabellen.Contains(ZeileFeldzuweisung.Item("ZIELTABELLE").ToString) Then
                    If Not MySQLFieldExists(ZeileFeldzuweisung.Item("ZIELTabelle").ToString, ZeileFeldzuweisung.Item("Feldname").ToString) Then
                        ' The hiding update has no subshop condition. A vanished column is
                        ' therefore hidden for every subshop row with the same field, target and
                        ' source table.
                        SQL = "Update Feldzuweisungen set Invisible=1 where Feldname='" & Replace(ZeileFeldzuweisung.Item("Feldname").ToString, "'", "''") &
                    "' and ZielTabelle='" & Replace(ZeileFeldzuweisung.Item("Zieltabelle").ToString, "'", "''") &
                    "'  and QuellTabelle='" & Replace(ZeileFeldzuweisung.Item("Quelltabelle").ToString, "'", "''") &
                    "' ;"
                        FBExecuteSQLNonQuery(SQL)
                        Meldung = "Die Feldzuweisung für " & ZeileFeldzuweisung.Item("Feldname").ToString &
                    ", aus Zieltabelle: " & ZeileFeldzuweisung.Item("Zieltabelle").ToString &
                    ",Quelltabelle: " & ZeileFeldzuweisung.Item("Quelltabelle").ToString &
                    " wurde unsichtbar gemacht."
                        Protokoll.WriteEntry(Meldung, 999)
                    End If
                End If
            End If
        Next
        ' Each entry holds nine comma-separated fields: Quelltabelle, Zieltabelle, Feldname,
        ' Feldbeschreibung, Vorgabe, Vorgabebez, Pflicht, FeldNoUpdate, Inaktiv, read back by
        ' index 0 to 8. Because the entry is split on commas, none of the texts may contain a
        ' comma.
        Tabellenliste.Add("ARTIKELKATEGORIEN,s_categories,product_box_layout,Produkt Layout,Darstellung:vererbt,Beschreibt das Produkt Layout,False,False,False")
        ' The template entry is added only when SWVersionInteger is at least 5200. It sets
        ' FeldNoUpdate and Inaktiv to True, so that field is neither assigned nor updated.
        If SWVersionInteger >= 5200 Then
            Tabellenliste.Add("ARTIKELKATEGORIEN,s_categories,template,zu verwendendes Template,,Keine Zuweisung - Inaktiv und nicht aktualisieren ist ausgewählt,False,True,True")
        End If
        For Each Tabelle As String In Tabellenliste
            Dim strings() As String = Replacestr(Replacestr(Tabelle, "'", "%%%"), "%%%", "''").Split(","c)
            SQL = "Update Feldzuweisungen set "
            SQL &= " Feldbeschreibung='" & strings(3) & "'," & vbCrLf
            SQL &= " Vorgabe='" & strings(4) & "'," & vbCrLf
            SQL &= " Vorgabebez='" & strings(5) & "'," & vbCrLf
            SQL &= " Pflicht='" & strings(6) & "'," & vbCrLf
            SQL &= " FeldNoUpdate='" & strings(7) & "'," & vbCrLf
            SQL &= " Inaktiv='" & strings(8) & "'" & vbCrLf
            SQL &= " where " & vbCrLf
            ' The update matches on field, target and source table only, so it applies to every
            ' subshop. If the field was never inserted, nothing changes.
            SQL &= " Feldname='" & strings(2) & "' AND ZielTabelle='" & strings(1) & "' and quelltabelle='" & strings(0) & "';"
            FBExecuteSQLNonQuery(SQL)
        Next
        '' Felder die nicht mehr in der Tabelle enthalten sind, aber weiterhin bestehen bleiben müssen,
        '' damit die Zuweisung (Resourceliste, etc.) weiter funktioniert .
        FelderlisteHidden.Add("s_articles,id")
        FelderlisteHidden.Add("s_articles,supplierID")
        FelderlisteHidden.Add("s_articles,filtergroupID")
        FelderlisteHidden.Add("s_articles,main_detail_id")
        FelderlisteHidden.Add("s_articles,configurator_set_id")
        FelderlisteHidden.Add("s_articles,shippingtime")
        FelderlisteHidden.Add("s_articles,shopconnect_hauptartnr")
        FelderlisteHidden.Add("s_articles_supplier,id")
        FelderlisteHidden.Add("s_articles_supplier,shopconnect_adrnr")
        FelderlisteHidden.Add("s_articles_supplier,shopconnect_ltzaend")
        FelderlisteHidden.Add("s_articles_supplier,changed")
        FelderlisteHidden.Add("s_articles_supplier_attributes,id")
        FelderlisteHidden.Add("s_articles_supplier_attributes,supplierID")
        FelderlisteHidden.Add("s_articles_details,id")
        FelderlisteHidden.Add("s_articles_details,articleID")
        FelderlisteHidden.Add("s_articles_details,kind")
        FelderlisteHidden.Add("s_articles_details,impressions")
        FelderlisteHidden.Add("s_articles_details,shopconnect_ltzaend")
        FelderlisteHidden.Add("s_articles_attributes,id")
        FelderlisteHidden.Add("s_articles_attributes,articleID")
        FelderlisteHidden.Add("s_articles_attributes,articledetailsID")
        FelderlisteHidden.Add("s_categories,id")
        FelderlisteHidden.Add("s_categories,mediaID")
        FelderlisteHidden.Add("s_categories,right")
        FelderlisteHidden.Add("s_categories,left")
        FelderlisteHidden.Add("s_categories,parent")
        FelderlisteHidden.Add("s_categories,path")
        FelderlisteHidden.Add("s_categories_attributes,id")
        FelderlisteHidden.Add("s_categories_attributes,categoryID")
        FelderlisteHidden.Add("s_emarketing_banners,id")
        FelderlisteHidden.Add("s_emarketing_banners,categoryID")
        FelderlisteHidden.Add("s_emarketing_banners,extension")
        FelderlisteHidden.Add("s_emarketing_banners,liveshoppingID")
        FelderlisteHidden.Add("s_emarketing_banners,img")
        FelderlisteHidden.Add("s_user,id")
        FelderlisteHidden.Add("s_user,sessionID")
        FelderlisteHidden.Add("s_user,encoder")
        FelderlisteHidden.Add("s_user,default_billing_address_id")
        FelderlisteHidden.Add("s_user,default_shipping_address_id")
        FelderlisteHidden.Add("s_user_attributes,id")
        FelderlisteHidden.Add("s_user_attributes,userID")
        FelderlisteHidden.Add("s_user_addresses,id")
        FelderlisteHidden.Add("s_user_addresses,user_id")
        FelderlisteHidden.Add("s_user_addresses_attributes,id")
        FelderlisteHidden.Add("s_user_addresses_attributes,address_id")
        FelderlisteHidden.Add("s_user_billingaddress,id")
        FelderlisteHidden.Add("s_user_billingaddress,userID")
        FelderlisteHidden.Add("s_user_billingaddress_attributes,id")
        FelderlisteHidden.Add("s_user_billingaddress_attributes,billingID")
        FelderlisteHidden.Add("s_user_shippingaddress,id")
        FelderlisteHidden.Add("s_user_shippingaddress,userID")
        FelderlisteHidden.Add("s_user_shippingaddress_attributes,id")
        FelderlisteHidden.Add("s_user_shippingaddress_attributes,shippingID")
        ' Each pair is table,field and is hidden for every source table and subshop. The values
        ' are fixed literals, so no quote doubling is applied here.
        For Each Tabelle As String In FelderlisteHidden
            Dim strings() As String = Tabelle.Split(","c)
            SQL = "Update Feldzuweisungen set Invisible = 1 where Feldzuweisungen.zieltabelle='" & strings(0).ToString & "' AND Feldzuweisungen.Feldname='" & strings(1).ToString & "';"
            FBExecuteSQLNonQuery(SQL)
        Next
        Dim FelderlisteUnhide As New List(Of String)
        For Each Tabelle As String In FelderlisteUnhide
            Dim strings() As String = Tabelle.Split(","c)
            SQL = "Update Feldzuweisungen set Invisible = 0 where Feldzuweisungen.Zieltabelle='" & strings(0).ToString & "' AND Feldzuweisungen.Feldname='" & strings(1).ToString & "'"
            If Quelltabelle <> "" Then
                SQL &= " and Quelltabelle='" & Replace(Quelltabelle, "'", "''") & "'"
            End If
            SQL &= ";"
            FBExecuteSQLNonQuery(SQL)
        Next
        ' Runs after the type pass, so a column such as tinyint(1) in s_articles, which becomes
        ' INTEGER with length 1, gets the allowed values '0,1'.
        SQL = "Update Feldzuweisungen set PossibleValues='0,1' where Feldzuweisungen.Zieltabelle='s_articles' and Feldtyp='INTEGER' and Feldlaenge=1;"
        FBExecuteSQLNonQuery(SQL)
        ' Called only after all inserts and visibility updates, so it works on the final state of
        ' Feldzuweisungen.
        Alle_SCSW_Feldzuweisungen_Zeigen()
        ' The wait cursor set in the column loop is reset here, just before the success message
        ' and the True result.
        Cursor.Current = Cursors.Default
        MessageBox.Show("Die Feldliste wurde aktualisiert.")
        Return True
    End Function


#End Region

End Module
