' Uploads one picture of the current article, article category or address record to the shop's
' media storage over FTP and registers it in the MySQL s_media table. It returns the media id,
' relative path, extension, byte size and pixel size. The picture is first extracted from the
' selected record into a temp folder under CommonAppDataFolder. Its local size is then compared
' with the size known on the web side, taken from FTP or from s_media, so that an identical file
' is not sent again. When the central FTP queue is active, nothing is extracted or uploaded here:
' only an s_media row is ensured, and the job is handed to FTPInsertQueue. Control moves through
' GoTo labels, so the order of those labels decides which steps each table and mode runs.
Imports System.Drawing.Image
Imports System.Data.SqlClient
Imports ObveZo.mdlBPNext
Imports combit.ListLabel19
Imports combit.ListLabel19.DataProviders
Imports BpNT
Imports MySql.Data.MySqlClient
Imports System.Drawing

Partial Module mdlSCSWFlex

    ''' <summary>
    ''' Upload der Bilder pro Artikel, Artikelkategorie oder Adresse
    ''' </summary>
    ''' <param name="Tabelle">Tabelle, zu der das Bild gehört</param>
    ''' <param name="Bildname">Als Bildname wird die Bildnummer aus den entsprechenden Tabellen zugewiesen => Bilder bei Artikeln, Artikelkategorien sind verknüpft
    ''' Bilder bei Adressen sind nicht verknüpft, da immer nur ein Bild</param>
    ''' <param name="Bildnummer">Um welches Bild handelt es sich</param>
    ''' <returns>Medien-ID, Pfad, Endung, Dateigröße und Bildmaße des hochgeladenen Bildes</returns>
    ''' <remarks>AlbumID -2 (Artikelkategorien), -1 (Artikel) oder -12 (Adressen)</remarks>
    Public Function MedienUploadImage(Tabelle As BPTabellenname_Auswahl, Bildname As String, Optional Bildnummer As Integer = 1) As MediaUploadStruct

        ' Tells BPBild_extrahieren which record and picture number to extract and where to write
        ' it. After extraction it also carries the image type, the extension and the full local
        ' file name that all later steps use.
        Dim Bildstruktur As New BPBildstruktur
        Dim Verzeichnis As String = ""

        Dim ImageVariable As Drawing.Image
        'Return-Werte
        'Variablen für die Response-Zuweisung
        Dim mediaUploadReturn As New MediaUploadStruct

        Dim MediaFilesizeDataset_Count As Integer = 0

        Dim Fehler As Boolean = False
        Dim Bildname_Zuordnung As String = ""
        ' Only the key of the selected table is filled; the thumbnail step at the end picks the
        ' matching one as ArtNr.
        Dim Artnr As String = ""
        Dim Adressnummer As String = ""
        Dim Kategorienummer As Integer = 0
        Dim Bildgroesse As Long = 0
        Dim Bildgroesse_im_Web As Long = 0

        Dim sql As String = ""

        Dim remoteDateiname As String = ""

        Dim realMediaPath As String = ""
        ' Remote base folder; every FTP path below is built as this value, then "/", then the
        ' media path.
        Dim ftprootfolder_variable As String = FBHashGetProgrammParameter("FTPROOTFOLDER", FBProgramParameterType.STRING)

        ' When False, the web-side size is taken from s_media.file_size instead of asking the FTP
        ' server.
        Dim Dateigrösse_auf_FTP_ermitteln As Boolean

        ' Set only after a confirmed upload; together with datei_in_S_Media_eingetragen it decides
        ' thumbnail creation for version 5100 and above.
        Dim Bild_Vorhanden_auf_Webserver As Boolean = False
        Dim Fehler_beim_Bildupload As Boolean = False

        Dim MysqlMediaID As String = ""
        Dim Bild_hochladen As Boolean = False
        Dim Errormessage As String = ""

        ' Album of the s_media row; it stays 0 only for tables not handled in the Select below.
        Dim AlbumCategoryId As Long = 0

        Dim Picturebox As New Windows.Forms.PictureBox
        Dim Picturebox_Vorlage As New Windows.Forms.PictureBox
        Dim download_dateigrösse As Double = 0

        'Gibt es Einträge in der (S_)MEDIA Tabelle
        Dim datei_in_S_Media_eingetragen As Boolean = False
        Dim resultcode As Chilkat_Upload_Result

        ' Both settings are read once per call; ImageDirectlyToFTP also decides at the end whether
        ' existing s_media rows are updated.
        Dim useCentralFTPQueue As Boolean = FBHashGetProgrammParameter("FTPUseQueue", FBProgramParameterType.BOOLEAN)
        Dim ImageDirectlyToFTP As Boolean = FBHashGetProgrammParameter("UseAPIMedienViaFTP", FBProgramParameterType.BOOLEAN)

        Dim QueueTabelle As BPTabellenname_Auswahl
        Dim QueueFieldname As String = ""
        Dim QueueDateiname As String = ""
        Dim QueueFieldname_index As String = ""
        Dim QueueId As String = "" 'Primary Key
        Dim QueueBildnummer As String = ""

        ' Without direct FTP upload the queue is forced on, so every table goes through its queue
        ' branch; the FTP size check is only read in direct mode.
        If Not ImageDirectlyToFTP Then
            Dateigrösse_auf_FTP_ermitteln = False
            useCentralFTPQueue = True
        Else
            Dateigrösse_auf_FTP_ermitteln = FBHashGetProgrammParameter("IMAGEALWAYSCHECKFTPSIZE", FBProgramParameterType.BOOLEAN)
        End If

        ' Kept unchanged for FTPInsertQueue, which is the only consumer of the Queue variables.
        QueueTabelle = Tabelle

        QueueFieldname = ""
        QueueFieldname_index = ""

        ' Width, height, size and extension start empty, so every early return hands back a result
        ' without stale values.
        mediaUploadReturn.BildBreite = 0
        mediaUploadReturn.BildHöhe = 0

        mediaUploadReturn.Dateigroesse = 0
        mediaUploadReturn.Extension = ""

        'Prüfung welches Bild zugeordnet wird
        Select Case Tabelle

            'ADRESSEN
            Case BPTabellenname_Auswahl.ADRESSEN
                AlbumCategoryId = -12

                'Bilder pro Adresse
                'Adressnummer
                '-------------------
                Try
                    ' Reading the address number from the open record can throw when no record is
                    ' loaded; that case ends the call with media id 0.
                    Adressnummer = StringNOTDBNull(BPAdressen_AdrNr.Text, "")
                Catch ex As Exception
                    mediaUploadReturn.MediaID = 0
                    mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                    mediaUploadReturn.Extension = ""
                    Return mediaUploadReturn
                End Try

                ' Each table has its own temp folder, so extracted pictures of different tables
                ' with the same name cannot overwrite each other.
                Verzeichnis = CommonAppDataFolder & "\" & "TEMP_ADRESSEN"
                If Not My.Computer.FileSystem.DirectoryExists(Verzeichnis) Then
                    My.Computer.FileSystem.CreateDirectory(Verzeichnis)
                End If

                Bildstruktur.SET_Bildnummer = Bildnummer
                Bildstruktur.SET_MitGotoKeySuche = False
                Bildstruktur.SET_IDFeld = Adressnummer
                Bildstruktur.SET_Tabellenname = BPTabellenname_Auswahl.ADRESSEN
                ' The extension is left off here; BPBild_extrahieren determines it from the stored
                ' picture and reports the full name through GET_Bildname_mit_Endung.
                Bildstruktur.SET_Speicherort_mit_Name_ohne_Endung = Verzeichnis & "\" & Bildname
                Bildstruktur.SET_USEQUEUE = False

                If useCentralFTPQueue Then

                    ' In queue mode the picture is only checked for existence, not extracted. The
                    ' queue entry refers to the field ADRESSEN.BILDn (for example BILD2 for
                    ' Bildnummer 2), and the remote name always ends in .jpg.
                    If Not BPBild_vorhanden(Bildstruktur) Then
                        mediaUploadReturn.MediaID = 0
                        mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                        mediaUploadReturn.Extension = ""
                        Return mediaUploadReturn
                    End If

                    QueueFieldname_index = "ADRESSEN.BILD" & Bildnummer.ToString
                    QueueFieldname = "ADRESSEN.BILD" & Bildnummer.ToString
                    QueueId = Adressnummer
                    QueueBildnummer = ""
                    mediaUploadReturn.Extension = "jpg"
                    Bildname_Zuordnung = "media/image/" & Bildname & ".jpg"
                    ' Jumps past the size check, because no local file exists whose size could be
                    ' read.
                    GoTo Medientabelle_pruefen
                End If

                Bildstruktur = BPBild_extrahieren(Bildstruktur)

                ' An empty picture field is not logged as an error; it just yields media id 0.
                If Bildstruktur.GET_Bildtyp = BPBildType.EMPTY Then
                    mediaUploadReturn.MediaID = 0
                    mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                    Return mediaUploadReturn
                End If

                Select Case Bildstruktur.GET_Bildtyp
                    ' These four types are rejected and logged. Any other type is expected to have
                    ' been written to GET_Bildname_mit_Endung, so that its length can be read.
                    Case BPBildType.DATABASE, BPBildType.EMBEDDEDPATH, BPBildType.FILENAME, BPBildType.NOIMAGE
                        Fehler = True
                        Meldung = "Nicht zugelassener Bildtyp: bei Adresse: " & Bildname
                        Protokoll.WriteErrorEntry(Meldung)

                        mediaUploadReturn.MediaID = 0
                        mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                        Return mediaUploadReturn
                    Case Else
                        ' Remote path relative to the shop root, with the extension in lower case;
                        ' for example, Bildname 4711 with extension JPG gives
                        ' media/image/4711.jpg.
                        Bildname_Zuordnung = "media/image/" & Bildname & "." & Bildstruktur.GET_Endung.ToLower
                        Try
                            ' If FileLen fails, Fehler is set, which makes the size check below
                            ' return an empty result.
                            Bildgroesse = FileLen(Bildstruktur.GET_Bildname_mit_Endung)
                        Catch ex As Exception
                            Fehler = True
                            Bildgroesse = 0
                        End Try

                        mediaUploadReturn.Extension = Bildstruktur.GET_Endung
                        mediaUploadReturn.FTPDateinameMitPfadundEndung = Bildname_Zuordnung
                        ' Addresses skip the watermark step, which runs for articles only.
                        GoTo Bildgroesse_pruefen

                End Select

                'ARTIKEL
            Case BPTabellenname_Auswahl.ARTIKEL
                ' Articles are handled after this Select block, under Upload_Artikel.
                GoTo Upload_Artikel

                'ARTIKELKATEGORIEN
            Case BPTabellenname_Auswahl.ARTIKELKATEGORIEN
                AlbumCategoryId = -2

                Verzeichnis = CommonAppDataFolder & "\" & "TEMP_ARTIKELKATEGORIEN"
                If Not My.Computer.FileSystem.DirectoryExists(Verzeichnis) Then
                    My.Computer.FileSystem.CreateDirectory(Verzeichnis)
                End If

                'Kategorienummer
                '-------------------
                Try
                    ' The category number comes from field Nr of the open category record and
                    ' serves as the picture key.
                    Kategorienummer = CInt(IntegerNotDBNull(BPArtikelkategorien.Fields.Item("Nr").Value, 0))
                Catch ex As Exception
                    mediaUploadReturn.MediaID = 0
                    mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                    mediaUploadReturn.Extension = ""
                    Return mediaUploadReturn
                End Try

                remoteDateiname = ""

                ' Categories always extract picture 1 whatever Bildnummer is; Bildnummer only
                ' selects the queue field name.
                Bildstruktur.SET_Bildnummer = 1
                Bildstruktur.SET_MitGotoKeySuche = False
                Bildstruktur.SET_IDFeld = Kategorienummer.ToString
                Bildstruktur.SET_Tabellenname = BPTabellenname_Auswahl.ARTIKELKATEGORIEN
                Bildstruktur.SET_Speicherort_mit_Name_ohne_Endung = Verzeichnis & "\" & Bildname
                Bildstruktur.SET_USEQUEUE = False

                If useCentralFTPQueue Then
                    If Not BPBild_vorhanden(Bildstruktur) Then
                        mediaUploadReturn.MediaID = 0
                        mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                        mediaUploadReturn.Extension = ""
                        Return mediaUploadReturn
                    End If
                    ' Picture numbers other than 1 are queued against the EMARKETING field, for
                    ' example EMARKETING.BILD2 for Bildnummer 2; number 1 uses
                    ' ARTIKELKATEGORIEN.BILD1.
                    If Bildnummer <> 1 Then
                        QueueFieldname_index = "EMARKETING.BILD" & Bildnummer.ToString
                        QueueFieldname = "EMARKETING.BILD" & Bildnummer.ToString
                    Else
                        QueueFieldname_index = "ARTIKELKATEGORIEN.BILD" & Bildnummer.ToString
                        QueueFieldname = "ARTIKELKATEGORIEN.BILD" & Bildnummer.ToString
                    End If
                    ' QueueId is the text form of Nr, while the picture key above uses the integer
                    ' conversion.
                    QueueId = StringNOTDBNull(BPArtikelkategorien.Fields.Item("Nr").Text, "")
                    QueueBildnummer = ""
                    mediaUploadReturn.Extension = "jpg"
                    Bildname_Zuordnung = "media/image/" & Bildname & ".jpg"
                    GoTo Medientabelle_pruefen
                End If

                Bildstruktur = BPBild_extrahieren(Bildstruktur)

                If Bildstruktur.GET_Bildtyp = BPBildType.EMPTY Then
                    mediaUploadReturn.MediaID = 0
                    mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                    Return mediaUploadReturn
                End If

                Select Case Bildstruktur.GET_Bildtyp

                    Case BPBildType.DATABASE, BPBildType.EMBEDDEDPATH, BPBildType.FILENAME, BPBildType.NOIMAGE
                        Fehler = True
                        Meldung = "Nicht zugelassener Bildtyp: bei Adresse: " & Bildname
                        Protokoll.WriteErrorEntry(Meldung)
                        mediaUploadReturn.MediaID = 0
                        mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                        Return mediaUploadReturn
                    Case Else
                        Bildname_Zuordnung = "media/image/" & Bildname & "." & Bildstruktur.GET_Endung.ToLower

                        Try
                            Bildgroesse = FileLen(Bildstruktur.GET_Bildname_mit_Endung)
                        Catch ex As Exception
                            Fehler = True
                            Bildgroesse = 0
                        End Try

                        mediaUploadReturn.Extension = Bildstruktur.GET_Endung
                        mediaUploadReturn.FTPDateinameMitPfadundEndung = Bildname_Zuordnung
                        GoTo Bildgroesse_pruefen
                End Select

            Case Else
                ' Any other table has no picture key, and Bildgroesse is still 0, so the size
                ' check returns media id 0.
                GoTo Bildgroesse_pruefen
        End Select

' Reached only from the ARTIKEL case; the GoTo skips the address and category blocks.
Upload_Artikel:
        AlbumCategoryId = -1

        Verzeichnis = CommonAppDataFolder & "\" & "TEMP_ARTIKEL"
        If Not My.Computer.FileSystem.DirectoryExists(Verzeichnis) Then
            My.Computer.FileSystem.CreateDirectory(Verzeichnis)
        End If

        'Artikelnummer
        '-------------------
        Try
            Artnr = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "")
        Catch ex As Exception
            mediaUploadReturn.MediaID = 0
            mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
            mediaUploadReturn.Extension = ""
            Return mediaUploadReturn
        End Try


        Bildstruktur.SET_Bildnummer = Bildnummer
        Bildstruktur.SET_IDFeld = Artnr
        Bildstruktur.SET_MitGotoKeySuche = False
        Bildstruktur.SET_Tabellenname = BPTabellenname_Auswahl.ARTIKEL
        Bildstruktur.SET_Speicherort_mit_Name_ohne_Endung = Verzeichnis & "\" & Bildname
        Bildstruktur.SET_USEQUEUE = False

        ' Unlike the address and category branches, this branch does not set the extension here;
        ' the queue path sets it to jpg after Medientabelle_pruefen.
        If useCentralFTPQueue Then

            If Not BPBild_vorhanden(Bildstruktur) Then
                mediaUploadReturn.MediaID = 0
                mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                mediaUploadReturn.Extension = ""
                Return mediaUploadReturn
            End If

            QueueFieldname_index = "ARTIKEL.BILD" & Bildnummer.ToString
            QueueFieldname = "ARTIKEL.BILD" & Bildnummer.ToString
            QueueId = Artnr
            QueueBildnummer = ""
            Bildname_Zuordnung = "media/image/" & Bildname & ".jpg"
            GoTo Medientabelle_pruefen
        End If

        Bildstruktur = BPBild_extrahieren(Bildstruktur)
        If Bildstruktur.GET_Bildtyp = BPBildType.EMPTY Then
            mediaUploadReturn.MediaID = 0
            mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
            mediaUploadReturn.Extension = ""
            Return mediaUploadReturn
        End If

        Select Case Bildstruktur.GET_Bildtyp

            ' Same rejected types as for addresses and categories, logged with the picture name.
            Case BPBildType.DATABASE, BPBildType.EMBEDDEDPATH, BPBildType.FILENAME, BPBildType.NOIMAGE
                Fehler = True

                Meldung = "Nicht zugelassener Bildtyp: bei Bild: " & Bildname
                Protokoll.WriteErrorEntry(Meldung)

                mediaUploadReturn.MediaID = 0
                mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
                mediaUploadReturn.Extension = ""
                Return mediaUploadReturn

        End Select


        '12.10.2022
        If (Wasserzeichen.USE_GRAPHIC = False) And (Wasserzeichen.USE_TEXT = False) Then
            ' With neither a graphic nor a text watermark configured, the local file is uploaded
            ' exactly as extracted.
            GoTo WasserzeichenÜberspringen
        End If
        ' The bytes are read into a MemoryStream rather than opened with Image.FromFile, so the
        ' file is not kept locked; the watermarked picture is saved back to the same path below.
        Picturebox.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(My.Computer.FileSystem.ReadAllBytes(Bildstruktur.GET_Bildname_mit_Endung)))
        ' WasserzeichenEinbinden works on Wasserzeichen.Originalbild, so that property must be set
        ' before the call.
        Wasserzeichen.Originalbild = Picturebox.Image
        Dim Originalbild As Image = Picturebox.Image

        Protokoll.WriteEntry("Bild_Upload_Artikel: Wasserzeichen wurde eingelesen.", 999)
        ' Picturebox_Vorlage now refers to the same control as Picturebox, not to a copy, so the
        ' Dispose calls below all act on that one control.
        Picturebox_Vorlage = Picturebox

        Picturebox.Image = WasserzeichenEinbinden()
        Dim Wasserzeichenbild As Image = Picturebox.Image

        Try
            ' Only jpg and png keep their own format; any other extension is rewritten as JPEG
            ' data under its old file name.
            Select Case Bildstruktur.GET_Endung.ToLower
                Case "jpg"
                    Protokoll.WriteEntry("Bild_Upload_Artikel: Endung: jpg, Dateiname: " & Bildstruktur.GET_Bildname_mit_Endung, 999)
                    Picturebox.Image.Save(Bildstruktur.GET_Bildname_mit_Endung, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case "png"
                    Protokoll.WriteEntry("Bild_Upload_Artikel: Endung: png, Dateiname: " & Bildstruktur.GET_Bildname_mit_Endung, 999)
                    Picturebox.Image.Save(Bildstruktur.GET_Bildname_mit_Endung, System.Drawing.Imaging.ImageFormat.Png)
                Case Else
                    Protokoll.WriteEntry("Bild_Upload_Artikel: Endung: ???, Dateiname: " & Bildstruktur.GET_Bildname_mit_Endung, 999)
                    Picturebox.Image.Save(Bildstruktur.GET_Bildname_mit_Endung, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Select
            Picturebox.Dispose()
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Bild_Upload_Artikel: Problem beim Artikel: " & Artnr & " Bild:  " & Bildnummer.ToString & " - " & Bildstruktur.GET_Bildname_mit_Endung & " - " & ex.Message)

            Try
                Picturebox.Dispose()
            Catch ex1 As Exception
            End Try
        End Try

        ' The control and both bitmaps are released before the file is reopened for FileLen and
        ' FromFile.
        If Not IsNothing(Picturebox_Vorlage) Then

            Try
                Picturebox_Vorlage.Dispose()
            Catch ex As Exception
            End Try

        End If

        If Not IsNothing(Picturebox) Then
            Try
                Picturebox.Dispose()
            Catch ex As Exception
            End Try

        End If
        If Not IsNothing(Wasserzeichenbild) Then
            Wasserzeichenbild.Dispose()
        End If
        Originalbild.Dispose()

WasserzeichenÜberspringen:

        ' With a non-empty remoteDateiname the picture goes into that subfolder under media/image;
        ' otherwise it goes directly under media/image.
        If remoteDateiname.Length > 0 Then
            Bildname_Zuordnung = "media/image/" & remoteDateiname & "/" & Bildname & "." & Bildstruktur.GET_Endung.ToLower
        Else
            Bildname_Zuordnung = "media/image/" & Bildname & "." & Bildstruktur.GET_Endung.ToLower
        End If

        Try
            ' Measured after the watermark step, so the size compared with the web side and
            ' written to s_media is that of the watermarked file.
            Bildgroesse = FileLen(Bildstruktur.GET_Bildname_mit_Endung)
        Catch ex As Exception
            Fehler = True
            Bildgroesse = 0
        End Try

        mediaUploadReturn.Extension = Bildstruktur.GET_Endung
        mediaUploadReturn.FTPDateinameMitPfadundEndung = Bildname_Zuordnung

Bildgroesse_pruefen:

        'Prüfung ob Bild grösser als 0 Bytes ist
        If (Bildgroesse = 0) Or Fehler = True Then
            ' A zero-byte or unreadable file is never uploaded or registered.
            mediaUploadReturn.MediaID = 0
            mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
            mediaUploadReturn.Extension = ""
            Return mediaUploadReturn
        End If

' Queue mode enters here directly from each table branch; direct mode arrives after the size
' check.
Medientabelle_pruefen:

        'Gibt es das Bild in der (S_)MEDIA Tabelle?
        '-------------------------------------------
        sql = "Select id,file_size from s_media where binary s_media." & Chr(96) & "name" & Chr(96) & "='" & MySqlHelper.EscapeString(Bildname) & "' and s_media.albumid=" & AlbumCategoryId.ToString & " and s_media." & Chr(96) & "type" & Chr(96) & "='IMAGE';"

        ' Finds the media by exact, case-sensitive name (binary comparison) within the table's
        ' album and type IMAGE; Chr(96) is the backtick quoting the column names. The result is
        ' read back as S_MEDIA_FILESIZE, which DataSet matches case-insensitively.
        MySQLFillDataset("s_media_filesize", 410, "", sql, "")

        Try
            ' A failed query leaves no table, which counts as not found, so a new row is inserted
            ' later.
            If Not IsNothing(MySQLDataset.Tables("S_MEDIA_FILESIZE")) Then
                MediaFilesizeDataset_Count = MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows.Count
            Else
                MediaFilesizeDataset_Count = 0
            End If
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler MedienUploadImage: " & ex.Message & vbNewLine & sql)
            MediaFilesizeDataset_Count = 0
        End Try

        If useCentralFTPQueue Then

            ' In queue mode the remote path goes to the queue. The media id is -1 when no row
            ' exists yet, which triggers the insert further down.
            QueueDateiname = Bildname_Zuordnung

            If MediaFilesizeDataset_Count > 0 Then
                mediaUploadReturn.MediaID = CLng(MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows(0).Item("id"))
            Else
                mediaUploadReturn.MediaID = -1
            End If

            mediaUploadReturn.Extension = "jpg"
            GoTo ARTIKELIMAGEUPLOAD_JPG

        End If


        ' For SWVersionInteger 5100 and above, the FTP target is the path returned by
        ' Shopware5_GetRealMediaPath, while s_media keeps Bildname_Zuordnung; older versions use
        ' the same path for both.
        If SWVersionInteger >= 5100 Then
            realMediaPath = Shopware5_GetRealMediaPath(Bildname_Zuordnung)
        Else
            realMediaPath = Bildname_Zuordnung
        End If

        ' In database-only mode, s_media.file_size takes the place of the FTP size. A value of -1
        ' marks a picture not yet known, so it is always uploaded.
        If Not Dateigrösse_auf_FTP_ermitteln Then

            If MediaFilesizeDataset_Count = 0 Then
                datei_in_S_Media_eingetragen = False
                Bildgroesse_im_Web = -1
                mediaUploadReturn.MediaID = -1
                Protokoll.WriteEntryProcedure("Bildergröße soll nur mit der Datenbank abgeglichen werden: Bild ist in s_media Tabelle noch nicht vorhanden.", 10)
            Else
                datei_in_S_Media_eingetragen = True
                Bildgroesse_im_Web = MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows(0).Item("file_size")
                mediaUploadReturn.MediaID = CLng(MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows(0).Item("id"))
                Protokoll.WriteEntry("Bilddateigröße aus Datenbank ausgelesen: " & Bildname_Zuordnung & " - " & Bildgroesse_im_Web.ToString & " - MedienID:" & mediaUploadReturn.MediaID.ToString, 10)

            End If

            GoTo ARTIKELIMAGEUPLOAD_JPG_FORCEN
        End If

        Try
            ' Any FTP error is treated as size 0, that is, the file is absent.
            download_dateigrösse = ChilkatFTP_GetFileSize(ftprootfolder_variable & "/" & realMediaPath)
        Catch ex As Exception
            download_dateigrösse = 0
        End Try

        ' In this mode datei_in_S_Media_eingetragen means the file exists on FTP, even when
        ' s_media has no row yet.
        If download_dateigrösse > 0 Then
            Bildgroesse_im_Web = download_dateigrösse  'AnzahlByte

            If MediaFilesizeDataset_Count = 0 Then
                mediaUploadReturn.MediaID = -1
                Protokoll.WriteEntryProcedure("Bild auf dem FTP vorhanden - aber noch nicht in der s_media Tabelle.", 10)
            Else
                mediaUploadReturn.MediaID = CLng(MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows(0).Item("id"))
                Protokoll.WriteEntryProcedure("Bild auf dem FTP vorhanden - s_media.id: " & mediaUploadReturn.MediaID, 10)
            End If
            datei_in_S_Media_eingetragen = True
        Else
            Bildgroesse_im_Web = -1

            If MediaFilesizeDataset_Count = 0 Then
                mediaUploadReturn.MediaID = -1
                Protokoll.WriteEntryProcedure("Bild auf dem FTP nicht vorhanden und auch nicht in der s_media Tabelle.", 10)
            Else
                mediaUploadReturn.MediaID = CLng(MySQLDataset.Tables("S_MEDIA_FILESIZE").Rows(0).Item("id"))
                Protokoll.WriteEntryProcedure("Bild auf dem FTP nicht vorhanden, aber in der s_media.id: " & mediaUploadReturn.MediaID, 10)
            End If

            datei_in_S_Media_eingetragen = False
        End If

        Protokoll.WriteEntry("Bilddateigröße auf FTP geprüft: " & _
                    ftprootfolder_variable & "/" & realMediaPath & " - " & Bildgroesse_im_Web.ToString, 10)

ARTIKELIMAGEUPLOAD_JPG_FORCEN:
        ' A web size of -1 or 0 marks the picture for upload; for versions below 5100,
        ' Bild_hochladen later also forces thumbnail creation.
        If Bildgroesse_im_Web <= 0 Then
            Bild_hochladen = True
        End If

        'Optimierung 11.2023
        If (BytesToMegabytes(Bildgroesse) > 1) Then
            Meldung = "ACHTUNG - das Bild ist sehr groß (" & BytesToMegabytes(Bildgroesse).ToString & " MB)"
            Protokoll.WriteEntryProcedure(Meldung, 999)
        End If

        Bild_Vorhanden_auf_Webserver = False

        'Variable einlesen, um Bildgröße zu ermitteln
        Try
            ' Width and height are read from the local file; on failure they stay 0 and are then
            ' left out of the s_media statements.
            ImageVariable = FromFile(Bildstruktur.GET_Bildname_mit_Endung, True)
            mediaUploadReturn.BildBreite = ImageVariable.Width
            mediaUploadReturn.BildHöhe = ImageVariable.Height

            ImageVariable.Dispose()

        Catch ex As Exception
        End Try

        ' Equal byte counts are treated as the same picture: 20480 locally and 20480 on the web
        ' side skip the upload. Any difference, including -1 for an unknown web size, leads to an
        ' upload.
        If Bildgroesse = Bildgroesse_im_Web Then

            Fehler_beim_Bildupload = False
            Meldung = "Bild nicht hochgeladen: lokal (" & Bildgroesse.ToString & ") und auf dem FTP (" & Bildgroesse_im_Web.ToString & ") in gleicher Größe vorhanden: " & Bildstruktur.GET_Bildname_mit_Endung
            Protokoll.WriteEntryProcedure(Meldung, 999)
            GoTo AA_FEHLERPRÜFUNG

        End If

        'Bild wird nach Shopware hochgeladen
        Meldung = "Bild wird hochgeladen: " & Bildstruktur.GET_Bildname_mit_Endung & " nach: " & ftprootfolder_variable & "/" & realMediaPath & vbNewLine
        Meldung = Meldung & "Lokale Bildgröße:" & Bildgroesse.ToString & " - Web: " & Bildgroesse_im_Web.ToString
        Protokoll.WriteEntryProcedure(Meldung, 999)

        'FTP Verbindung 
        '----------------------------------------------------
        If Not ChilkatFTP.IsConnected Then
            Errormessage = ChilkatFtp_Verbindung_Aufbauen(False)
            If Errormessage <> "" Then
                Meldung = "FEHLER BEIM FTP VERBINDUNGSAUFBAU! " & Errormessage
                Protokoll.WriteErrorEntry("MedienUploadImage: " & Meldung)
                Fehler_beim_Bildupload = True
                GoTo ARTIKELIMAGEUPLOAD_JPG_UploadBildüberspringen
            End If
        End If

        'Bilddatei-Upload
        '----------------------------------------------------
        Bild_hochladen = True

ARTIKELIMAGEUPLOAD_JPG_UPLOADBILD:

        Fehler_beim_Bildupload = False

        Try
            ' Both existing and success count as the file being on the server.
            resultcode = ChilkatFTP_Uploadfile(Bildstruktur.GET_Bildname_mit_Endung, ftprootfolder_variable & "/" & realMediaPath, True, True)

            If resultcode <> Chilkat_Upload_Result.existing And resultcode <> Chilkat_Upload_Result.success Then
                Fehler_beim_Bildupload = True
            Else
                Bild_Vorhanden_auf_Webserver = True
                Protokoll.WriteEntry("Bild_Upload: Bild wurde korrekt hochgeladen: " & ftprootfolder_variable & "/" & realMediaPath, 999)
            End If
        Catch ex As Exception

            '20.04.2022
            Fehler_beim_Bildupload = True
        End Try

        ' Exactly one retry follows: the connection is rebuilt with
        ' ChilkatFtp_Verbindung_Aufbauen(True) and the same upload is repeated. Only an exception
        ' during the retry shows a message box; a bad result code just leads into the error check.
        If Fehler_beim_Bildupload Then
            Fehler_beim_Bildupload = False

            'Netzwerkkarten schalten auf Stromsparmodus und dann kann der Upload scheitern.
            'Daher erneut versuchen, Daten (ftp-Zugang und Mandanten-Ordner) hochzuladen.
            Try
                ' The wait cursor is shown only while reconnecting.
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ChilkatFtp_Verbindung_Aufbauen(True)
                Windows.Forms.Cursor.Current = Cursors.Default
            Catch ex As Exception
                Fehler_beim_Bildupload = True
            End Try

            If Not Fehler_beim_Bildupload Then
                Try
                    resultcode = ChilkatFTP_Uploadfile(Bildstruktur.GET_Bildname_mit_Endung, ftprootfolder_variable & "/" & realMediaPath, True, True)

                    If resultcode <> Chilkat_Upload_Result.existing And resultcode <> Chilkat_Upload_Result.success Then
                        Fehler_beim_Bildupload = True
                    Else
                        Protokoll.WriteEntry("Bild_Upload: Bild wurde nun korrekt hochgeladen: " & ftprootfolder_variable & "/" & realMediaPath, 999)
                        Bild_Vorhanden_auf_Webserver = True
                        Fehler_beim_Bildupload = False
                    End If
                Catch ex As Exception

                    '20.04.2022
                    Fehler_beim_Bildupload = True

                    Meldung = "Schwerwiegender Fehler beim Bildupload: Die FTP Verbindung wurde beendet (Time Out)" & vbNewLine & "Die Bearbeitung wird abgebrochen."

                    Windows.Forms.MessageBox.Show(Meldung, "Schwerwiegender Fehler bei der FTP Verbindung!", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, CType(0, MessageBoxOptions), False)

                    Protokoll.WriteErrorEntry("Bild_Upload: " & Meldung)
                End Try

            End If

        End If

ARTIKELIMAGEUPLOAD_JPG_UploadBildüberspringen:

AA_FEHLERPRÜFUNG:

        ' After a failed upload every result field is reset, so callers see media id 0 and nothing
        ' is written to s_media.
        If Fehler_beim_Bildupload Then
            Protokoll.WriteEntryProcedure("Es gab einen Fehler - daher wird kein Eintrag in der s_media Tabelle erzeugt oder aktualisiert.", 10)
            mediaUploadReturn.MediaID = 0
            mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
            mediaUploadReturn.Extension = ""
            mediaUploadReturn.Dateigroesse = 0
            mediaUploadReturn.BildHöhe = 0
            mediaUploadReturn.BildBreite = 0
            Return mediaUploadReturn
        End If


        '04.11.2023 => es ist immer von der realen Grösse auf dem FTP auszugehen.
        If CBool(FBHashGetProgrammParameter("ImageThumbnailAlwaysCreate", FBProgramParameterType.BOOLEAN)) Or Not datei_in_S_Media_eingetragen Or Bild_hochladen Then


            ' For versions below 5100, thumbnails are built before the s_media row exists, from
            ' album, file name and extension, with media id 0 and an empty path. This happens when
            ' ImageThumbnailAlwaysCreate is on, when the file was not known on the web side, or
            ' when an upload took place.
            If SWVersionInteger < 5000 Then

                'Thumbnail für das angegebene Verzeichnis erzeugen
                ShopwareThumbnail.ShopwareVersion = SWVersionInteger
                ShopwareThumbnail.ArtNr = Artnr
                ShopwareThumbnail.Dateiextension = Bildstruktur.GET_Endung.ToLower
                ShopwareThumbnail.AlbumId = AlbumCategoryId
                ShopwareThumbnail.FTPRootfolder = ftprootfolder_variable
                ShopwareThumbnail.Dateiname_mit_Endung = Bildname & "." & Bildstruktur.GET_Endung.ToLower
                ShopwareThumbnail.Bildpfad_in_s_media = ""
                ShopwareThumbnail.MediaID = 0

                If Shopware5_GenerateThumbnail(ShopwareThumbnail) = False Then
                    Meldung = "Fehler beim Erstellen der Thumbnails."
                    Protokoll.WriteErrorEntry(Meldung)
                End If

            ElseIf SWVersionInteger >= 5000 And SWVersionInteger < 5100 Then

                ShopwareThumbnail.ArtNr = Artnr
                ShopwareThumbnail.ShopwareVersion = SWVersionInteger
                ShopwareThumbnail.FTPRootfolder = ftprootfolder_variable
                ShopwareThumbnail.AlbumId = AlbumCategoryId
                ShopwareThumbnail.Dateiname_mit_Endung = Bildname & "." & Bildstruktur.GET_Endung.ToLower
                ShopwareThumbnail.Bildpfad_in_s_media = ""
                ShopwareThumbnail.MediaID = 0
                ShopwareThumbnail.Dateiextension = Bildstruktur.GET_Endung.ToLower

                If Shopware5_GenerateThumbnail(ShopwareThumbnail) = False Then
                    Meldung = "Fehler beim Erstellen der Thumbnails."
                    Protokoll.WriteErrorEntry(Meldung)
                End If

            End If

        End If

        If Fehler_beim_Bildupload Then
            Protokoll.WriteEntryProcedure("Es gab einen Fehler - daher wird kein Eintrag in der s_media Tabelle erzeugt oder aktualisiert.", 10)
            mediaUploadReturn.MediaID = 0
            mediaUploadReturn.FTPDateinameMitPfadundEndung = ""
            mediaUploadReturn.Extension = ""
            mediaUploadReturn.Dateigroesse = 0
            mediaUploadReturn.BildBreite = 0
            mediaUploadReturn.BildHöhe = 0
            Return mediaUploadReturn
        End If

        ' Only a successful or skipped upload reaches this line, so Dateigroesse holds the
        ' measured local size.
        mediaUploadReturn.Dateigroesse = Bildgroesse

ARTIKELIMAGEUPLOAD:

        'Kategoriebild eintragen
        '-----------------------------------------------------
        'Insert für EMARKETING Tabellenname (Artikel Bild1 und Artikel Bild2 => Bild2 ist Emarketing).
ARTIKELIMAGEUPLOAD_JPG:

        If useCentralFTPQueue Then
            ' In queue mode no local file was measured. The size is set to 1 so the file_size
            ' clause is still written, width and height to 0 so they are left out, and the
            ' extension to jpg.
            mediaUploadReturn.Dateigroesse = 1
            mediaUploadReturn.BildBreite = 0
            mediaUploadReturn.BildHöhe = 0
            mediaUploadReturn.Extension = "jpg"
            Bildgroesse = 1
            Bildstruktur.GET_Endung = "jpg"
        End If

        ' -1 means no s_media row was found; any other value is the id of an existing row.
        If Not mediaUploadReturn.MediaID = -1 Then

            'UPDATE von vorhandenen Bildern
            '-------------------------------------------------
            If ImageDirectlyToFTP Then

                ' Existing rows are only updated in direct FTP mode; in queue-only mode the row is
                ' left as it is.
                sql = "Update s_media set "

                'Nur einsetzen, wenn Bildgrösse grösser als 0 ist.
                '-----------------------------------------------------
                If mediaUploadReturn.Dateigroesse > 0 Then
                    ' Each optional clause ends with a comma, so the fixed userID and albumID part
                    ' must stay last.
                    sql = sql & " file_size = " & Bildgroesse & ","
                End If

                ' Height and width columns are written only for version 5100 and above.
                If SWVersionInteger >= 5100 Then
                    If mediaUploadReturn.BildHöhe > 0 Then
                        sql = sql & " height=" & mediaUploadReturn.BildHöhe.ToString & ","
                    End If

                    If mediaUploadReturn.BildBreite > 0 Then
                        sql = sql & " width=" & mediaUploadReturn.BildBreite.ToString & ","
                    End If

                End If

                sql = sql & " userID=5,albumID=" & AlbumCategoryId.ToString & " where id=" & mediaUploadReturn.MediaID.ToString & ";"

                MySQLExecuteSQLNonQuery(sql, False)

                Protokoll.WriteEntryProcedure(sql, 10)

            End If

        Else

            'Insert in die s_media Tabelle, wenn Bild noch nicht vorhanden
            '-----------------------------------------------------
            sql = "Insert ignore into s_media set albumID=" & AlbumCategoryId.ToString & ",name='" & MySqlHelper.EscapeString(Bildname) & "',"
            sql = sql & "" & Chr(96) & "path" & Chr(96) & "='" & MySqlHelper.EscapeString(Bildname_Zuordnung) & "',"
            sql = sql & "" & Chr(96) & "type" & Chr(96) & "='IMAGE'"
            sql = sql & ",extension = '" & MySqlHelper.EscapeString(mediaUploadReturn.Extension) & "',"

            ' file_size is always written here: 1 in queue mode, or the measured byte count in
            ' direct mode.
            sql = sql & "file_size = " & mediaUploadReturn.Dateigroesse & ","
            If SWVersionInteger >= 5100 Then

                If mediaUploadReturn.BildHöhe > 0 Then
                    sql = sql & "height=" & mediaUploadReturn.BildHöhe.ToString & ","
                End If
                If mediaUploadReturn.BildBreite > 0 Then
                    sql = sql & "width=" & mediaUploadReturn.BildBreite.ToString & ","
                End If

            End If

            ' created gets only the current day, without a time.
            sql = sql & "userID=5,created='" & Format(Now, "yyyy-MM-dd") & "'"
            sql = sql & ";"

            MySQLExecuteSQLNonQuery(sql, False)

            Protokoll.WriteEntryProcedure(sql, 10)

            ' The new row's id becomes the media id that is returned and queued.
            mediaUploadReturn.MediaID = MYSQL_LastInsertedId

            Protokoll.WriteEntryProcedure("medienID: " & mediaUploadReturn.MediaID.ToString, 10)

        End If

        ' Queue mode continues to FTPInsertQueue; direct mode returns inside the Else branch.
        If useCentralFTPQueue Then
            MysqlMediaID = mediaUploadReturn.MediaID.ToString
        Else

            ' From version 5100 on, thumbnails are built after the row exists, using the media id
            ' and the s_media path. This happens only for albums for which
            ' Shopware5_HashGetThumbnailCreate returns True.
            If SWVersionInteger >= 5100 AndAlso Shopware5_HashGetThumbnailCreate(AlbumCategoryId) Then

                If mediaUploadReturn.MediaID <> 0 Then
                    ' With ImageThumbnailAlwaysCreate on, thumbnails are built for every non-zero
                    ' media id. With it off, they are built only when the file was not found on
                    ' the web side before (by s_media row or FTP size, depending on mode) and has
                    ' now been uploaded.
                    If (CBool(FBHashGetProgrammParameter("ImageThumbnailAlwaysCreate", FBProgramParameterType.BOOLEAN)) Or Not datei_in_S_Media_eingetragen) AndAlso _
                       (CBool(FBHashGetProgrammParameter("ImageThumbnailAlwaysCreate", FBProgramParameterType.BOOLEAN)) Or Bild_Vorhanden_auf_Webserver) Then

                        ' The record key of the selected table is passed as ArtNr for all three
                        ' tables.
                        Select Case Tabelle

                            Case BPTabellenname_Auswahl.ARTIKEL
                                ShopwareThumbnail.ArtNr = Artnr

                            Case BPTabellenname_Auswahl.ADRESSEN
                                ShopwareThumbnail.ArtNr = Adressnummer

                            Case BPTabellenname_Auswahl.ARTIKELKATEGORIEN
                                ShopwareThumbnail.ArtNr = Kategorienummer.ToString

                        End Select

                        ShopwareThumbnail.Bildpfad_in_s_media = Bildname_Zuordnung
                        ShopwareThumbnail.FTPRootfolder = ftprootfolder_variable
                        ShopwareThumbnail.MediaID = mediaUploadReturn.MediaID
                        ShopwareThumbnail.ShopwareVersion = SWVersionInteger
                        ShopwareThumbnail.AlbumId = AlbumCategoryId

                        If Shopware5_GenerateThumbnail(ShopwareThumbnail) = False Then
                            Meldung = "Fehler beim Erstellen der Thumbnails."
                            Protokoll.WriteErrorEntry(Meldung)
                        End If

                    End If

                End If

            End If

            Return mediaUploadReturn
        End If

        ' The queue entry ties together the table, field, remote path, record key and media id;
        ' QueueBildnummer is always empty here.
        FTPInsertQueue(QueueTabelle,
                       QueueFieldname,
                       QueueDateiname,
                       QueueFieldname_index,
                       QueueId,
                       QueueBildnummer,
                       mediaUploadReturn.MediaID.ToString)

        Return mediaUploadReturn

    End Function

End Module
