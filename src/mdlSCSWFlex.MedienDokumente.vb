' Prepares article documents and live-shopping prices for the shop database. ZielNameKorrektur
' turns a free text into a file-name-safe string. MedienUploadDokument takes the current record of
' BPDokumente and BPARTIKEL_ARTNR. It either queues the document or extracts and uploads it over
' FTP, then inserts or updates the matching s_media row by its lowercase path.
' Sarticles_liveshopping_anlegen always calls Liveshoppingartikel_loeschen first, then builds one
' live-shopping entry per price group. It resolves customer group ids through the
' HashSWCustomerGroupID cache in HashGetSWCustomergroupID.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System
Imports System.Data.OleDb
Imports System.IO.Path
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Net.Mail
Imports BpNT
Imports LL19
Imports MySql.Data.MySqlClient
Imports System.Reflection

Imports PureComponents.RichTextBox

Partial Module mdlSCSWFlex


    ''' <summary>
    ''' Works in stages: strips or transliterates known characters, calls CleanFilename with "_",
    ''' turns spaces into underscores, then whitelists. Because the final loop maps every character
    ''' outside the allowed set to "-", the result holds only ASCII letters, digits, "_" and "-". A
    ''' dot is not allowed either, so an input such as "Groesse A4.pdf" comes back as
    ''' "Groesse_A4-pdf".
    ''' </summary>
    Public Function ZielNameKorrektur(Zielname As String) As String
        Zielname = Zielname.Replace("/", "")
        Zielname = Zielname.Replace("\", "")
        Zielname = Zielname.Replace(":", "")
        Zielname = Zielname.Replace("*", "")
        Zielname = Zielname.Replace("?", "")
        Zielname = Zielname.Replace("""", "")
        Zielname = Zielname.Replace("<", "")
        Zielname = Zielname.Replace(">", "")
        Zielname = Zielname.Replace("|", "")
        Zielname = Zielname.Replace("(", "")
        Zielname = Zielname.Replace(")", "")
        Zielname = Zielname.Replace(",", "") 'das geht nicht im Filenamen
        Zielname = Zielname.Replace("+", "") 'im Link wird ein + als Space interpretiert
        Zielname = Zielname.Replace("&", "") 'das & verwirrt CSV und führt zu Zeilenumbrüchen
        Zielname = Zielname.Replace(vbCr, "")
        Zielname = Zielname.Replace(vbLf, "")
        ' Umlauts and similar letters are spelled out before the whitelist runs, so they survive
        ' as readable letters instead of collapsing to "-".
        Zielname = Zielname.Replace("ü", "ue")
        Zielname = Zielname.Replace("ö", "oe")
        Zielname = Zielname.Replace("ä", "ae")
        Zielname = Zielname.Replace("Ü", "UE")
        Zielname = Zielname.Replace("Ö", "OE")
        Zielname = Zielname.Replace("Ä", "AE")
        Zielname = Zielname.Replace("ß", "ss")
        Zielname = Zielname.Replace("²", "2")
        Zielname = Zielname.Replace("³", "3")
        Zielname = Zielname.Replace("µ", "micro")
        Zielname = CleanFilename(Zielname, "_")
        Zielname = Zielname.Replace(" ", "_")
        Zielname = Replacestr(Zielname, "__", "_")

        Dim bereinigt As String
        Dim Erlaubt As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz_"
        ' Len is evaluated once, which is safe here because each Replace swaps one character for
        ' one character and the length never changes. Replace acts on every occurrence, so later
        ' positions holding the same character are already fixed when the loop reaches them.
        For i = 1 To Len(Zielname)
            Dim ZeichenEinzeln As String = Mid(Zielname, i, 1)
            ' Binary comparison makes the test case-sensitive; the allowed set lists both cases
            ' explicitly for that reason.
            If InStr(Erlaubt, ZeichenEinzeln, CompareMethod.Binary) = 0 Then
                Zielname = Zielname.Replace(ZeichenEinzeln, "-")
            End If
        Next
        bereinigt = Zielname
        Return bereinigt

    End Function


    ''' <summary>
    ''' Returns a result with MediaID 0 and an empty path on every rejection or failure. On success
    ''' it returns the relative lowercase path, the byte size taken from the document database, and
    ''' the s_media id, which is either found by path or newly inserted.
    ''' </summary>
    Public Function MedienUploadDokument(Dokumentname As String, BPArtNR As String) As MediaUploadStruct
        Dim cmdSQL As String = ""
        Dim tmpVerzeichnis As String = ""
        Dim BPFilename As String = ""

        Dim DokumentenGroesseBP As Long = 0
        Dim DokumentenGroesseSW As Long = 0

        Dim Fehler As Boolean = False
        Dim Result As New MediaUploadStruct
        Result = Nothing

        Dim FTPBPath As String
        Dim SWShopURL As String
        Dim FehlerTxt As String = ""
        Dim Dateiendung As String = ""
        Dim ChilkatResult As Chilkat_Upload_Result

        ' UseAPI narrows the accepted file types, and together with FTPUseQueue decides between
        ' queuing and a direct FTP upload.
        Dim UseAPI As Boolean = FBHashGetProgrammParameter("UseAPIMedienViaFTP", FBProgramParameterType.BOOLEAN)
        Dim UseQueue As Boolean = FBHashGetProgrammParameter("FTPUseQueue", FBProgramParameterType.BOOLEAN)

        Dim BPArtNR2 As String = ""
        Dim BPArtikelDokumentenID As String = ""

        ' The FTP root folder is only prefixed to the remote path for size queries and uploads; it
        ' is never stored in s_media.
        SWShopURL = FBHashGetProgrammParameter("FTPROOTFOLDER", FBProgramParameterType.STRING)

        Try
            Dateiendung = Path.GetExtension(Dokumentname).ToUpper
        Catch ex As Exception
            Dateiendung = ""
        End Try
        ' Path.GetExtension keeps the leading dot, so ".PDF" becomes "PDF" here; every later
        ' comparison and the stored type and extension expect the bare form.
        If Dateiendung.StartsWith(".") Then
            Try
                Dateiendung = Mid(Dateiendung, 2)
            Catch ex As Exception

            End Try
        End If

        ' Without the API, PDF, ZIP, MP3 and MP4 are accepted; with the API only PDF and ZIP are.
        If UseAPI = False Then
            If Dateiendung.ToUpper.EndsWith("PDF") = False And Dateiendung.ToUpper.EndsWith("ZIP") = False And Dateiendung.ToUpper.EndsWith("MP3") = False And Dateiendung.ToUpper.EndsWith("MP4") = False Then

                Meldung = "Es können nur PDF, ZIP, MP3 und MP4 Dokumente in den Shop übernommen werden. Keine " & Dateiendung & " Dokumente!"
                Protokoll.WriteEntry("MedienUploadDokument: " & Meldung, 999)
                Result.Extension = ""
                Result.FTPDateinameMitPfadundEndung = ""
                Result.MediaID = 0
                Result.Dateigroesse = 0
                Return Result
            End If
        Else
            If Dateiendung.ToUpper.EndsWith("PDF") = False And Dateiendung.ToUpper.EndsWith("ZIP") = False Then

                Meldung = "Es können nur PDF und ZIP Dokumente in den Shop übernommen werden. Keine " & Dateiendung & " Dokumente!"
                Protokoll.WriteEntry("MedienUploadDokument: " & Meldung, 999)
                Result.Extension = ""
                Result.FTPDateinameMitPfadundEndung = ""
                Result.MediaID = 0
                Result.Dateigroesse = 0
                Return Result
            End If
        End If


        ' The same fixed album id is written on both the insert and the update path below.
        Dim AlbumID As Long = -9

        ' All accepted types, including MP3 and MP4, go under media/pdf. For example, "Manual.PDF"
        ' becomes "media/pdf/manual.pdf", which serves as both the remote FTP path and the s_media
        ' lookup key.
        FTPBPath = "media/pdf/" & Dokumentname
        FTPBPath = LCase(FTPBPath)

        ' Without the API the queue is forced, so a direct upload happens only when UseAPI is set
        ' and FTPUseQueue is not.
        If UseAPI = False Then
            UseQueue = True
        End If

        If UseQueue = True Then

            ' The queue branch extracts no file, so DokumentenGroesseBP stays 0 here and is later
            ' returned and stored as the file size.
            BPArtNR2 = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "")
            BPArtikelDokumentenID = IntegerNotDBNull(BPDokumente.Fields("ID").Value, 0).ToString

        Else
            ' The document is extracted into a fixed temp folder. Any earlier file with the same
            ' name is deleted first, so FileLen measures the freshly written content and not a
            ' stale copy.
            tmpVerzeichnis = CommonAppDataFolder & "\TEMP_ARTIKEL"
            If My.Computer.FileSystem.DirectoryExists(tmpVerzeichnis) = False Then
                My.Computer.FileSystem.CreateDirectory(tmpVerzeichnis)
            End If
            BPFilename = tmpVerzeichnis & "\" & Dokumentname

            If File.Exists(BPFilename) Then
                Try
                    Kill(BPFilename)
                Catch ex As Exception
                    Meldung = "Die Datei: " & BPFilename & " konnte nicht gelöscht werden." & ex.Message
                    Protokoll.WriteErrorEntry("MedienUploadDokument: " & Meldung)
                    Fehler = True
                End Try
            End If

            If Fehler = False Then
                'Zuerst Bildgröße, dann Dateninhalt aus der BP-Datenbank lesen. 
                BPSpecialObjectDokument2 = BPapp.GetSpecialObject(SpecialObjects.Dokumente)
                ' Positions the document dataset on the current document's ID. The ID index is
                ' selected and key mode set before the key field is assigned; GotoKey then returns
                ' False when no record matches.
                BPSpecialObjectDokument2.InitDB(BPArtikel)
                BPSpecialObjectDokument2.DataSet.Indices("ID").Select()
                BPSpecialObjectDokument2.DataSet.SetKey()
                BPSpecialObjectDokument2.DataSet.KeyFieldCount = 1
                BPSpecialObjectDokument2.DataSet.Fields("ID").AsInteger = IntegerNotDBNull(BPDokumente.Fields("ID").Value, 0)

                If Not BPSpecialObjectDokument2.DataSet.GotoKey() Then
                    Meldung = "Kein Dokument in der Dokumente-Tabelle gefunden zu Artikel: " & BPArtNR
                    Protokoll.WriteEntry(Meldung, 999)
                    Fehler = True

                Else

                    Try
                        BPSpecialObjectDokument2.GetDokData(BPFilename)
                    Catch ex As Exception
                        Meldung = "Fehler: " & ex.Message
                        Protokoll.WriteErrorEntry(Meldung)
                        Fehler = True
                    End Try

                    Try
                        ' FileLen measures the extracted file; if extraction produced no file, the
                        ' exception path sets the size to 0.
                        DokumentenGroesseBP = FileLen(BPFilename)
                    Catch ex As Exception
                        Meldung = "Das Dokument konnte nicht aus der Datenbank gelesen werden."
                        Protokoll.WriteErrorEntry(Meldung)
                        DokumentenGroesseBP = 0
                        Fehler = True
                    End Try

                End If
            End If

            ' A zero-byte extraction counts as a failure as well, because an empty document must
            ' not be uploaded or registered.
            If Fehler = True Or DokumentenGroesseBP = 0 Then
                Result.Extension = ""
                Result.FTPDateinameMitPfadundEndung = ""
                Result.MediaID = 0
                Result.Dateigroesse = 0
                Return Result
            End If
        End If

        'Kommen wir nun ans Hochladen:
        Dim MediaInMysqlenthalten As Boolean = False

        ' Looks for an existing media row by path, so re-uploading the same document name reuses
        ' its id instead of adding a row.
        cmdSQL = "select id,file_size from s_media where s_media.`path` = '" & MySqlHelper.EscapeString(FTPBPath.ToString()) & "';"
        Dim AnzZeilen As Integer
        ' The table is filled as "s_media_filesize" but read as "S_MEDIA_FILESIZE"; DataTable
        ' names resolve case-insensitively when only one table matches.
        MySQLFillDataset("s_media_filesize", 410, "", cmdSQL, "")
        Try
            ' If the table is missing, the exception is logged and the case is treated as "no
            ' existing row".
            AnzZeilen = MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei MedienUploadDokument: " & ex.Message & vbCrLf & cmdSQL)
            AnzZeilen = 0
        End Try

        If AnzZeilen = 0 Then
            MediaInMysqlenthalten = False
            ' The -1 can never equal a real extracted size, so a document without an s_media row
            ' always proceeds to the FTP size check.
            DokumentenGroesseSW = -1
            Result.MediaID = -1
        Else
            MediaInMysqlenthalten = True
            DokumentenGroesseSW = MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows(0).Item("file_size")
            Result.MediaID = MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows(0).Item("id")
        End If

        If UseQueue = False Then

            ' Matching sizes count as "already uploaded": with 120000 bytes both in the database
            ' and in s_media, no FTP call is made at all.
            If DokumentenGroesseBP <> DokumentenGroesseSW Then 'wir müssen uploaden!
                Try
                    ' The remote file size is checked next, so a file already on the server with
                    ' the right size is not sent again; an error here counts as size 0 and forces
                    ' the upload.
                    DokumentenGroesseSW = ChilkatFTP_GetFileSize(SWShopURL & "/" & FTPBPath)
                Catch ex As Exception
                    DokumentenGroesseSW = 0
                End Try

                If DokumentenGroesseBP <> DokumentenGroesseSW Then
                    Fehler = False
                    Try
                        ' An exception or an error result counts as a failure on this first
                        ' attempt, the same as on the retry.
                        ChilkatResult = ChilkatFTP_Uploadfile(BPFilename, SWShopURL & "/" & FTPBPath.ToString, False, True)
                        If ChilkatResult = Chilkat_Upload_Result.[error] Or ChilkatResult = Chilkat_Upload_Result.sourcenotfound Then
                            Fehler = True
                        Else
                            Protokoll.WriteEntry("Dokument wurde korrekt hochgeladen.", 999)
                        End If
                    Catch ex As Exception
                        Fehler = True
                    End Try

                    ' After a failed first attempt, the connection is rebuilt once and the upload
                    ' retried once; there is no further loop.
                    If Fehler = True Then
                        Fehler = False
                        Try
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            FehlerTxt = ChilkatFtp_Verbindung_Aufbauen(True)
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Catch ex As Exception
                            Protokoll.WriteErrorEntry("MedienUploadDokument: " & FehlerTxt & ex.Message)
                            Fehler = True
                        End Try

                        If Fehler = False Then
                            Try
                                ' A retry that returns an error result sets Fehler but shows no
                                ' message box; only an exception raised during the retry does.
                                ChilkatResult = ChilkatFTP_Uploadfile(BPFilename, SWShopURL & "/" & FTPBPath.ToString, False, True)
                                If ChilkatResult = Chilkat_Upload_Result.[error] Or ChilkatResult = Chilkat_Upload_Result.sourcenotfound Then
                                    Fehler = True
                                End If
                            Catch ex As Exception
                                Fehler = True

                                Meldung = "Schwerwiegender Fehler beim Dokumentupload: Die FTP Verbindung wurde beendet (Time Out)" & vbCrLf & "Die Bearbeitung wird abgebrochen."
                                MessageBox.Show(Meldung, "Schwerwiegender Fehler bei der FTP Verbindung!", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                                Protokoll.WriteErrorEntry("Dokument_Upload: " & Meldung)
                            End Try
                        End If

                        If Fehler = True Then
                            Meldung = "Das Dokument konnte nicht hochgeladen werden."
                            Protokoll.WriteErrorEntry(Meldung)
                        End If
                    End If
                End If
            End If

            ' A failed direct upload returns before s_media is touched, so no row is created or
            ' updated for a file that is not on the server.
            If Fehler = True Then
                Result.MediaID = 0
                Result.FTPDateinameMitPfadundEndung = ""
                Result.Extension = ""
                Result.Dateigroesse = 0
                Return Result
            End If
        End If

        ' Both branches store the database size; in the queue branch that value is still 0.
        If UseQueue = True Then
            Result.Dateigroesse = DokumentenGroesseBP
        Else
            Result.Dateigroesse = DokumentenGroesseBP
        End If


        ' The returned path is relative and excludes the FTP root folder.
        Result.FTPDateinameMitPfadundEndung = FTPBPath.ToString

        ' An existing row keeps its id; only the size, user and album are rewritten.
        If MediaInMysqlenthalten = True Then
            'Update:
            cmdSQL = "Update s_media set file_size = " & DokumentenGroesseBP & ",userID=5,albumID=" & AlbumID.ToString & " where id=" & Result.MediaID.ToString & ";"
            MySQLExecuteSQLNonQuery(cmdSQL, False)
        Else
            'Insert!
            cmdSQL = "Insert ignore into s_media set albumID=" & AlbumID.ToString & ",name='" & MySqlHelper.EscapeString(Dokumentname) & "',"
            cmdSQL = cmdSQL & "file_size = " & DokumentenGroesseBP & ","
            cmdSQL = cmdSQL & "`path`='" & MySqlHelper.EscapeString(FTPBPath) & "'"
            ' MP3 and MP4 map to MUSIC and VIDEO; every other type stores the uppercased
            ' extension, for example "PDF".
            Select Case Dateiendung.ToUpper
                Case "MP3"
                    cmdSQL = cmdSQL & ",`type`='MUSIC'"
                Case "MP4"
                    cmdSQL = cmdSQL & ",`type`='VIDEO'"
                Case Else
                    cmdSQL = cmdSQL & ",`type`='" & MySqlHelper.EscapeString(Dateiendung.ToUpper) & "'"
            End Select

            cmdSQL = cmdSQL & ",extension = '" & MySqlHelper.EscapeString(Dateiendung.ToLower) & "',"
            ' Only the day is stored as the creation value, formatted yyyy-MM-dd.
            cmdSQL = cmdSQL & "userID=5,created='" & Format(Now, "yyyy-MM-dd") & "';"
            MySQLExecuteSQLNonQuery(cmdSQL, False)
            Result.MediaID = MYSQL_LastInsertedId
        End If

        If UseQueue = True Then
            ' The queue entry carries the path, article number, document ID and media id, which is
            ' all a later transfer needs to upload the file and link it.
            FTPInsertQueue(BPTabellenname_Auswahl.DOKUMENTE, "DOKUMENTE", FTPBPath, "", BPArtNR2, BPArtikelDokumentenID, Result.MediaID.ToString)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Finds one live-shopping id through the article detail and treats 0 as "none". It then
    ''' deletes the stint, shop-relation, price and customer-group rows for that id, plus the
    ''' s_articles_lives rows whose order number matches the article number.
    ''' </summary>
    Public Sub Liveshoppingartikel_loeschen(SWArticleDetailID As Long, bpartnr As String)
        Dim liveshoppings_id As Long

        Protokoll.WriteEntry("Liveshoppingartikel_loeschen: ArticleDetailID:" & SWArticleDetailID.ToString, 999)
        liveshoppings_id = MySQLGetIDVALUE("Select live_shopping_id from s_articles_live_stint where s_articles_live_stint.article_detail_id=" & SWArticleDetailID.ToString & ";")
        If liveshoppings_id <> 0 Then
            'da müssen dann im Zuge des Löschens alle Preise mitgelöscht werden.
            MySQLExecuteSQLNonQuery("Delete from s_articles_live_stint where s_articles_live_stint.live_shopping_id=" & liveshoppings_id.ToString & ";", False)
            MySQLExecuteSQLNonQuery("Delete from s_articles_live_shoprelations where s_articles_live_shoprelations.live_shopping_id=" & liveshoppings_id.ToString & ";", False)
            MySQLExecuteSQLNonQuery("Delete from s_articles_live_prices where s_articles_live_prices.live_shopping_id=" & liveshoppings_id.ToString & ";", False)
            MySQLExecuteSQLNonQuery("Delete from s_articles_live_customer_groups where s_articles_live_customer_groups.live_shopping_id=" & liveshoppings_id.ToString & ";", False)
            ' A Nothing article number is escaped as an empty string, so the statement stays
            ' valid.
            MySQLExecuteSQLNonQuery("Delete from s_articles_lives where s_articles_lives.order_number='" & MySqlHelper.EscapeString(If(bpartnr, "")) & "';", False)
            Protokoll.WriteEntry("Liveshoppingartikel_loeschen: Liveshoppingpreise wurden gelöscht.", 999)

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds live-shopping data for one article. Existing data is deleted first. Then, for each
    ''' row of the Preisgruppe table, four field-assignment expressions are read and evaluated:
    ''' special price, regular price, from-date and to-date. A group is skipped with a log entry
    ''' when any assignment is blank, fails to evaluate, or the special price is 0. Otherwise
    ''' Liveshoppingartikel_anlegen is called once for that group.
    ''' </summary>
    Public Sub Sarticles_liveshopping_anlegen(SWArticleID As Long, SWArticleDetailID As Long, BPArtNr As String)
        Dim tmpLiveShop As New LiveShoppingParameter
        Dim tmpKundengruppe, Preisfeldzuweisung, zuweisung As String
        Dim PreisVonFeldzuweisung, PreisBisFeldzuweisung As String
        Dim Standard, Sonder As Double
        Dim tmpDatumVonSonder, tmpdatumBisSonder As Date

        ' The same tmpLiveShop is reused for every group; the per-group fields are overwritten
        ' before each call.
        tmpLiveShop = Nothing

        ' Deleting first means that groups skipped below end up with no live shopping at all,
        ' rather than keeping old entries.
        Liveshoppingartikel_loeschen(SWArticleDetailID, BPArtNr)

        'Dann muss der Artikel gefunden und die Preise übertragen werden.
        tmpLiveShop.SWArticleID = SWArticleID
        tmpLiveShop.BPArtNr = BPArtNr
        tmpLiveShop.SWArticleDetailID = SWArticleDetailID
        For Each row As DataRow In FBDataset.Tables("Preisgruppe").Rows
            tmpKundengruppe = row("Preisgruppe").ToString
            ' Single quotes in the group key are doubled so the key stays inside the SQL string
            ' literal.
            Preisfeldzuweisung = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='swpricelive' and zieltabelle='s_articles_live_prices' and Preisgruppe='" & tmpKundengruppe.Replace("'", "''") & "';", "FEHLERFEHLERFEHLER", Nothing)
            PreisVonFeldzuweisung = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='swpricelivevon' and zieltabelle='s_articles_live_prices' and Preisgruppe='" & tmpKundengruppe.Replace("'", "''") & "';", "FEHLERFEHLERFEHLER", Nothing)
            PreisBisFeldzuweisung = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='swpricelivebis' and zieltabelle='s_articles_live_prices' and Preisgruppe='" & tmpKundengruppe.Replace("'", "''") & "';", "FEHLERFEHLERFEHLER", Nothing)
            zuweisung = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='swprice' and zieltabelle='s_articles_prices' and Preisgruppe='" & tmpKundengruppe.Replace("'", "''") & "';", "FEHLERFEHLERFEHLER", Nothing)
            If Preisfeldzuweisung.Trim = "" Then
                Meldung = "Da stimmt was nicht bei der Feldzuweisung für den Liveshopping-Preis - die Zuweisung ist leer."
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End If
            If zuweisung.Trim = "" Then
                Meldung = "Da stimmt was nicht bei der Feldzuweisung für den Liveshopping-Standardpreis - die Zuweisung ist leer."
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End If
            If PreisVonFeldzuweisung.Trim = "" Then
                Meldung = "Da stimmt was nicht bei der Feldzuweisung für den Liveshopping-Preis (von Datum) - die Zuweisung ist leer."
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End If
            If PreisBisFeldzuweisung.Trim = "" Then
                Meldung = "Da stimmt was nicht bei der Feldzuweisung für den Liveshopping-Preis (Bis Datum) - die Zuweisung ist leer."
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End If

            Sonder = 0.0
            Try
                ' The stored assignment is an expression evaluated by LL at run time; a DBNull
                ' result falls back to 0.
                Sonder = DoubleNOTDBNull(LL.EvaluateExpression(Preisfeldzuweisung, True), 0)
            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swpricelive (Preis für Liveshopping) zu machen. " & vbCrLf
                Meldung = Meldung & "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                Meldung = Meldung & "Die Zuweisung lautet: " & Preisfeldzuweisung & vbCrLf
                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End Try

            ' A special price of 0 means "no offer" for this group, so nothing is created for it.
            If Sonder = 0.0 Then
                Protokoll.WriteEntryProcedure("Preisgruppe: " & tmpKundengruppe.ToString & " - der hinterlegte Sonderpreis ist 0,- und wird nicht übertragen.", 999)
                Continue For
            End If

            ' The regular price is evaluated only for groups that actually have a special price.
            Standard = 0.0 'Hier geht die Regelmäßige Anlage los: 
            Try
                Standard = DoubleNOTDBNull(LL.EvaluateExpression(zuweisung, True), 0)
            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für swprice (regulärer Preis für Liveshopping) zu machen. " & vbCrLf
                Meldung = Meldung & "Das Zielfeld ist vom Typ: DOUBLE" & vbCrLf
                Meldung = Meldung & "Die Zuweisung lautet: " & zuweisung & vbCrLf
                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End Try

            ' 01.01.1900 is the fallback when the evaluated date is DBNull.
            tmpDatumVonSonder = CDate("01.01.1900")
            Try
                tmpDatumVonSonder = DateNOTDBNull(LL.EvaluateExpression(PreisVonFeldzuweisung, True), #1/1/1900#)
            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für SWLivePriceVon zu machen. " & vbCrLf
                Meldung = Meldung & "Das Zielfeld ist vom Typ: DATE" & vbCrLf
                Meldung = Meldung & "Die Zuweisung lautet: " & PreisVonFeldzuweisung & vbCrLf
                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End Try

            tmpdatumBisSonder = CDate("01.01.1900")
            Try
                tmpdatumBisSonder = DateNOTDBNull(LL.EvaluateExpression(PreisBisFeldzuweisung, True), #1/1/1900#)
            Catch ex As Exception
                Meldung = "Es gab einen Fehler beim Versuch die Feldzuweisung für SWLivePricebis zu machen. " & vbCrLf
                Meldung = Meldung & "Das Zielfeld ist vom Typ: DATE" & vbCrLf
                Meldung = Meldung & "Die Zuweisung lautet: " & PreisBisFeldzuweisung & vbCrLf
                Meldung = Meldung & "Die Fehlermeldung lautet: " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End Try

            Meldung = "Liveshopping wird hinterlegt: " & tmpKundengruppe.ToString & " von: " & tmpDatumVonSonder.ToString & " bis: " & tmpdatumBisSonder.ToString & " Sonderpreis: " & Sonder.ToString & " regulärer Preis: " & Standard.ToString
            tmpLiveShop.Groupkey = tmpKundengruppe
            ' Resolved through the cache, so each group key is queried at most once per cache
            ' lifetime.
            tmpLiveShop.CustomerGroupID = HashGetSWCustomergroupID(tmpLiveShop.Groupkey)
            tmpLiveShop.sDateVon = tmpDatumVonSonder
            tmpLiveShop.sdatebis = tmpdatumBisSonder
            tmpLiveShop.Sonderpreis = Sonder
            tmpLiveShop.Standardpreis = Standard

            'Bis fix eingetragen und das Datum um 23:59 erweitert, da das Anlegen sonst nicht geht!
            tmpLiveShop.sdatebis = DateAdd(DateInterval.Hour, 23, tmpLiveShop.sdatebis)
            ' Together with the hour step above, a to-date at midnight becomes 23:59:59 of the
            ' same day, which makes the end day inclusive.
            tmpLiveShop.sdatebis = DateAdd(DateInterval.Minute, 59, tmpLiveShop.sdatebis)
            tmpLiveShop.sdatebis = DateAdd(DateInterval.Second, 59, tmpLiveShop.sdatebis)

            ' Called once per group that passed every check.
            Liveshoppingartikel_anlegen(tmpLiveShop)
        Next
    End Sub

    ''' <summary>
    ''' Caches customer group ids by group key in HashSWCustomerGroupID. A Nothing key returns 0
    ''' without a query. Whatever MySQLGetLongVALUE returns, including for an unknown key, is
    ''' stored, so the same key is never queried twice.
    ''' </summary>
    Public Function HashGetSWCustomergroupID(groupkey As String) As Long
        ' The query is built before the Nothing check, so If(groupkey, "") keeps EscapeString from
        ' receiving Nothing.
        Dim cmdSQL As String = "Select id from s_core_customergroups where s_core_customergroups.groupkey='" & MySqlHelper.EscapeString(If(groupkey, "")) & "';"
        If IsNothing(groupkey) Then
            Return 0
        End If
        If HashSWCustomerGroupID.ContainsKey(groupkey) Then
            Return HashSWCustomerGroupID(groupkey)
        Else
            Dim tmpValue As Long = MySQLGetLongVALUE(cmdSQL)
            HashSWCustomerGroupID.Add(groupkey, tmpValue)
            Return tmpValue
        End If
    End Function

End Module
