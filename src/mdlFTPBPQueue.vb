' Keeps a Firebird table FTPQUEUE of pending picture and document uploads and works through it in
' the background. FTPBPQueueCheckTable creates the table, its indexes and a change-time trigger,
' and FTPInsertQueue adds or replaces one entry per article field or document number. A one-second
' UI timer starts the BackgroundWorker whenever rows remain. DoWork repeatedly takes the row with
' the lowest PRIO and oldest CHANGETIME, exports the file to the temp folder, uploads it by FTP or
' through the media API, patches the shop's MySQL media rows, builds thumbnails and then deletes
' the row, or adds 1000 to its PRIO on failure. Use of the shared Firebird connection is
' coordinated through the global FB_EXECUTE flag, and progress and the final result go back to a
' label on FrmAbgleich.
Imports BpNT
Imports ObveZo.mdlAllgemein
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports FirebirdSql.Data.FirebirdClient

Module mdlFTPBPQueue


    ''' <summary>
    ''' This is a Windows Forms timer, so Tick runs on the UI thread; FTPQueueStartTimer sets its
    ''' interval to 1000 ms.
    ''' </summary>
    Public WithEvents FTPQueueTimer As New Timer
    ''' <summary>
    ''' The field is declared WithEvents, so when the tick handler assigns a new BackgroundWorker,
    ''' the Handles clauses below move to the new instance.
    ''' </summary>
    Public WithEvents BGW_FTPQueueUpload As New BackgroundWorker

    Public Const FBDataAdapter_FTPQUEUEUPLOAD As Integer = 1001


    Public Presta_Categories_Thumbnail_Names_List As New List(Of String)
    Public Presta_Manufacturers_Thumbnail_Names_List As New List(Of String)
    Public Presta_Suppliers_Thumbnail_Names_List As New List(Of String)
    Public Presta_Products_Thumbnail_Names_List As New List(Of String)

    ''' <summary>
    ''' Makes sure the queue schema exists: the table, three indexes and the CHANGETIME trigger.
    ''' Each step checks for existence first, so repeated calls only create what is missing. The
    ''' first failing DDL statement is logged and returns False, which leaves the later steps undone
    ''' until the next call. True means everything already existed or was created.
    ''' </summary>
    Public Function FTPBPQueueCheckTable() As Boolean
        Dim SQL As String

        If FBExistsTable("FTPQUEUE", Nothing) = False Then
            SQL = "CREATE TABLE FTPQUEUE ("
            SQL &= " FTPID VARCHAR(40) NOT NULL,"
            SQL &= " SHOPID VARCHAR(40) NOT NULL,"

            SQL &= " TABLENAME VARCHAR(100),"
            SQL &= " FIELDNAME VARCHAR(255),"
            SQL &= " FILENAME VARCHAR(255),"
            SQL &= " DESTPATH VARCHAR(255),"
            SQL &= " DESTTNPATH VARCHAR(255),"
            SQL &= " ARTNR VARCHAR(100),"
            SQL &= " DOCTYPE VARCHAR(10),"

            SQL &= " NR VARCHAR(100),"
            ' PRIO is the worker's main sort key. Lower values are uploaded first, and the worker
            ' ignores rows with PRIO 50000 or more.
            SQL &= " PRIO  INTEGER,"
            SQL &= " CHECKSIZE SMALLINT DEFAULT 1,"
            SQL &= " DELETESOURCE SMALLINT DEFAULT 1,"

            SQL &= " CHANGETIME TIMESTAMP,"
            SQL &= " UPLOADTIME TIMESTAMP,"
            SQL &= " /* Keys */ "
            SQL &= " PRIMARY KEY(FTPID)"
            SQL &= ");"

            Try
                FBExecuteSQLNonQuery(SQL, Nothing, "")
            Catch ex As Exception

                Protokoll.WriteErrorEntry("FTPBPQueueCheckTable:" & ex.Message)
                Return False
            End Try

        End If
        If FBExistsIndex("FTPQUEUE", "FTPQUEUE_FTPID", Nothing) = False Then
            SQL = "CREATE INDEX FTPQUEUE_FTPID ON FTPQUEUE  (FTPID);"
            Try
                FBExecuteSQLNonQuery(SQL, Nothing, "")
            Catch ex As Exception
                Protokoll.WriteErrorEntry("FTPBPQueueCheckTable:" & ex.Message)
                Return False
            End Try
        End If


        ' Has the same column order as the worker's ORDER BY PRIO, CHANGETIME when it picks the
        ' next row.
        If FBExistsIndex("FTPQUEUE", "FTPQUEUE_PRIOCHANGE", Nothing) = False Then
            SQL = "CREATE INDEX FTPQUEUE_PRIOCHANGE ON FTPQUEUE (PRIO, CHANGETIME);"
            Try
                FBExecuteSQLNonQuery(SQL, Nothing, "")

            Catch ex As Exception

                Protokoll.WriteErrorEntry("FTPBPQueueCheckTable:" & ex.Message)
                Return False
            End Try
        End If


        ' Covers the same column pair as the duplicate lookup in FTPInsertQueue for non-document
        ' entries.
        If FBExistsIndex("FTPQUEUE", "FTPQUEUE_ARTNRFIELDNAME", Nothing) = False Then
            SQL = "CREATE INDEX FTPQUEUE_ARTNRFIELDNAME ON FTPQUEUE (ARTNR, FIELDNAME);"
            Try
                FBExecuteSQLNonQuery(SQL, Nothing, "")

            Catch ex As Exception
                Protokoll.WriteErrorEntry("FTPBPQueueCheckTable:" & ex.Message)
                Return False
            End Try
        End If

        ' The trigger overwrites CHANGETIME on every insert and update. As a result, the timestamp
        ' passed by FTPInsertQueue is replaced, and the priority bump after a failure also moves a
        ' row behind older rows of the same PRIO.
        If Not FBExistsTRIGGER("FTPQUEUE", "TGFTPQUEUE_CHANGETIME", Nothing) Then
            SQL = "CREATE TRIGGER TGFTPQUEUE_CHANGETIME FOR FTPQUEUE "
            SQL &= " ACTIVE BEFORE INSERT OR UPDATE POSITION 0 "
            SQL &= " AS BEGIN " & vbCrLf
            SQL &= " new.changetime = current_timestamp;" & vbCrLf
            SQL &= "  END;"
            Try
                FBExecuteSQLNonQuery(SQL, Nothing, "")
            Catch ex As Exception
                Protokoll.WriteErrorEntry("FTPBPQueueCheckTable:" & ex.Message)
                Return False
            End Try
        End If


        Return True
    End Function

    ''' <summary>
    ''' Queues one file for upload. It first looks up an existing row for the same document number,
    ''' or for the same article number and field name, and reuses that FTPID, so UPDATE OR INSERT
    ''' ... MATCHING (FTPID) replaces the row instead of adding a duplicate. It always returns True;
    ''' a failing statement is only logged.
    ''' </summary>
    Public Function FTPInsertQueue(BPTabelle As BPTabellenname_Auswahl, Feldname As String, FTPZielDateiname As String, Feldzuweisung As String, BPArtNr As String, DocArtNr As String, ShopID As String) As Boolean
        Dim SQL As String = ""
        Dim RecID As String = ""
        Dim quelldateiname As String = ""
        Dim destpfad As String = ""
        Dim SW5Bildnummer As Integer = 0
        Dim FTPPrio As Integer = 0
        Dim FehlerText As String = ""
        Dim CrazyBPFlag As Integer = 0
        Dim Checksize As Boolean = False

        ' Stored per row in CHECKSIZE as 1 or 0.
        Checksize = FBHashGetProgrammParameter("IMAGEALWAYSCHECKFTPSIZE", FBProgramParameterType.BOOLEAN)

        FehlerText = "FTPInsertQueue wurde aufgerufen. Die Übergabeparameter waren: " & vbCrLf
        ' 2019-04-08
        Select Case BPTabelle
            Case BPTabellenname_Auswahl.DOKUMENTE

                ' Documents are identified by NR alone, which holds DocArtNr for DOC rows.
                SQL = "Select FTPID from FTPQUEUE where nr='" & FBText(DocArtNr) & "';"
                FehlerText &= "Tabelle: Dokumente" & vbCrLf
            Case Else

                SQL = "Select FTPID from FTPQUEUE where artnr='" & FBText(BPArtNr) & "' and Fieldname='" & FBText(Feldname) & "';"
                FehlerText &= "Tabelle: Artikel o.ä. (nicht Dokumente)" & vbCrLf
        End Select

        FehlerText &= "Feldname: " & Feldname & vbCrLf
        FehlerText &= "FTPZielDateiname: " & FTPZielDateiname & vbCrLf
        FehlerText &= "Feldzuweisung: " & Feldzuweisung & vbCrLf
        FehlerText &= "BPArtNr: " & BPArtNr & vbCrLf
        FehlerText &= "DocArtNr: " & DocArtNr & vbCrLf
        FehlerText &= "ShopID: " & ShopID

        Protokoll.WriteEntryProcedure(FehlerText, 10)

        ' The second argument comes back when the lookup yields nothing usable. Both that value
        ' and an empty string mean no row exists, so a fresh GUID becomes the key.
        RecID = FBGetOneStringValue(SQL, "FEHLERFEHLERFEHLER", Nothing)

        If RecID = "" Or RecID = "FEHLERFEHLERFEHLER" Then
            RecID = Guid.NewGuid.ToString()
        End If
        SQL = "Update or Insert into FTPQueue "

        ' The 15 values below follow this column order. The full FTPZielDateiname lands in
        ' DESTPATH, which the worker reads back as the remote path. FILENAME gets the name without
        ' its extension, and DESTTNPATH gets the empty destpfad.
        SQL &= "(FTPID,SHOPID,TABLENAME,FIELDNAME,FILENAME,DESTPATH,DESTTNPATH,ARTNR,DOCTYPE,NR,PRIO,CHECKSIZE,DELETESOURCE,CHANGETIME,UPLOADTIME) values ("
        SQL &= "'" & RecID & "',"
        SQL &= "'" & FBText(ShopID) & "',"
        ' Any other enum value adds no table name, which leaves the value list one short, so the
        ' statement fails and is logged by the Catch below.
        Select Case BPTabelle
            Case BPTabellenname_Auswahl.ADRESSEN
                SQL &= "'ADRESSEN',"
            Case BPTabellenname_Auswahl.ARTIKEL
                SQL &= "'ARTIKEL',"
            Case BPTabellenname_Auswahl.ARTIKELKATEGORIEN
                SQL &= "'ARTIKELKATEGORIEN',"
            Case BPTabellenname_Auswahl.DOKUMENTE
                SQL &= "'DOKUMENTE',"
        End Select
        SQL &= "'" & FBText(Feldname) & "',"

        ' The selector is the literal "SCSW:", so only that branch runs and FILENAME gets the
        ' target name without its extension; for example, "x.jpg" is stored as "x".
        Select Case "SCSW:"
            Case "SCO:", "SCPR:"
                SQL &= "'" & FBText(FTPZielDateiname) & "',"

            Case "SCSW:"
                FehlerText = Path.GetFileNameWithoutExtension(FTPZielDateiname)

                SQL &= "'" & FBText(FehlerText) & "',"
        End Select
        Select Case BPTabelle

            Case BPTabellenname_Auswahl.ARTIKEL
                SW5Bildnummer = -1
                ' Counting down matters because InStr finds substrings. For an assignment
                ' containing "ARTIKEL.BILD12", the test for 12 succeeds before "ARTIKEL.BILD1"
                ' could match. If nothing matches, the number falls back to 1.
                For CrazyBPFlag = 20 To 1 Step -1 ' Count down von 20 bis 1
                    If InStr(Feldzuweisung.ToUpper().ToString, "ARTIKEL.BILD" & CrazyBPFlag.ToString) > 0 Then
                        SW5Bildnummer = CrazyBPFlag
                        Exit For
                    End If
                Next
                If SW5Bildnummer = -1 Then
                    SW5Bildnummer = 1

                End If
            Case Else
                SW5Bildnummer = 1

        End Select
        quelldateiname = FTPZielDateiname
        Select Case BPTabelle
            Case BPTabellenname_Auswahl.ARTIKEL
                destpfad = ""
                ' Priority is ten times the number from the 13th character of the field name on.
                ' For example, "ARTIKEL.BILD3" yields "3" and PRIO 30, while a non-numeric tail
                ' makes CInt throw outside any Try. Addresses (4) and categories (7) therefore
                ' come before article pictures, and documents (500) come after them.
                FTPPrio = CInt(Mid(Feldname, 13)) * 10
            Case BPTabellenname_Auswahl.ADRESSEN
                destpfad = ""
                FTPPrio = 4
            Case BPTabellenname_Auswahl.ARTIKELKATEGORIEN
                destpfad = ""
                FTPPrio = 7
            Case BPTabellenname_Auswahl.DOKUMENTE
                destpfad = ""
                FTPPrio = 500
        End Select
        SQL &= "'" & FBText(quelldateiname) & "',"
        SQL &= "'" & destpfad & "',"
        SQL &= "'" & FBText(BPArtNr) & "',"

        ' DOCTYPE and NR both depend on whether DocArtNr is empty. Pictures store the picture
        ' number and documents store the document ID, which the worker later reads back from NR.
        If DocArtNr = "" Then
            SQL &= "'PIC'," 'immer PIC oder DOC!
        Else
            SQL &= "'DOC',"
        End If

        If DocArtNr = "" Then
            SQL &= "'" & SW5Bildnummer.ToString & "',"
        Else
            SQL &= "'" & FBText(DocArtNr) & "',"
        End If
        SQL &= FTPPrio.ToString() & ","
        If Checksize Then
            SQL &= "1" & ","
        Else
            SQL &= "0" & ","
        End If
        ' DELETESOURCE is always written as 1 here.
        SQL &= "1" & ","
        SQL &= "'" & Now.ToString & "',"
        ' UPLOADTIME is set 100 years after the current time.
        SQL &= "'" & DateAdd(DateInterval.Year, +100, Now()) & "'"
        SQL &= ")"

        SQL &= " matching (FTPID);"
        Try
            FBExecuteSQLNonQuery(SQL, Nothing, "")
        Catch ex As Exception
            Meldung = "Es gab einen Fehler: " & ex.Message & " beim Versuch ein Datensatz in die FTPQueue aufzunehmen - möglicherweise wurde der Datensatz gerade bereits in den Shop geladen."
            Protokoll.WriteErrorEntry("FTPInsertQueue:" & Meldung)

        End Try

        ' The statement is logged whether or not it succeeded.
        Protokoll.WriteEntryProcedure(SQL, 10)

        Return True

    End Function

    ''' <summary>
    ''' Any argument other than START (case-insensitive) stops the timer and requests cancellation
    ''' of a running upload. Starting is skipped while the timer already runs, so repeated START
    ''' calls keep the current cycle.
    ''' </summary>
    Public Sub FTPQueueStartTimer(Start_oder_Stop As String)

        If Start_oder_Stop.ToUpper = "START" Then
            If FTPQueueTimer.Enabled = False Then
                FTPQueueTimer.Interval = 1000
                FTPQueueTimer.Start()
            End If
        Else
            FTPQueueTimer.Stop()
            If BGW_FTPQueueUpload.IsBusy Then
                BGW_FTPQueueUpload.CancelAsync()
            End If
        End If
    End Sub

    Public Function FTPQueueGetRecordCount() As Integer
        ' Counts every row with a shop ID, including rows pushed to PRIO 50000 or above that the
        ' worker no longer takes. Such rows keep the timer starting the worker, which then finds
        ' nothing below 50000 and finishes with result 100.
        Return FBGetRecordcount("FTPQUEUE", "SELECT FTPID from FTPQUEUE where FTPQueue.shopid<>''", Nothing)
    End Function

    ''' <summary>
    ''' Starts at most one worker at a time: a busy worker, or a failure while reading its state,
    ''' skips the tick. The count is shown first, and if the label cannot be set, the tick ends
    ''' without starting an upload.
    ''' </summary>
    Private Sub FTPQueueTimer_Tick(sender As Object, e As EventArgs) Handles FTPQueueTimer.Tick
        If IsNothing(BGW_FTPQueueUpload) Then Exit Sub

        Try
            If BGW_FTPQueueUpload.IsBusy Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        Dim RecordCount As Integer
        RecordCount = FTPQueueGetRecordCount()
        Try
            CType(AnzeigeFormular, FrmAbgleich).lblFTPQueue_Count.Text = "Uploaddateien: " & RecordCount.ToString
        Catch ex As Exception
            Exit Sub
        End Try

        ' With nothing queued, the tick ends without starting the worker.
        If RecordCount = 0 Then
            If IsNothing(BGW_FTPQueueUpload) = False Then
                If BGW_FTPQueueUpload.IsBusy = True Then
                    BGW_FTPQueueUpload.CancelAsync()
                End If

            End If
            Return
        End If


        Try
            ' A fresh worker is created for every run; because of WithEvents, the DoWork,
            ' ProgressChanged, RunWorkerCompleted and Disposed handlers below attach to it.
            BGW_FTPQueueUpload = New BackgroundWorker
            BGW_FTPQueueUpload.WorkerReportsProgress = True
            BGW_FTPQueueUpload.WorkerSupportsCancellation = True
        Catch ex As Exception

        End Try

        BGW_FTPQueueUpload.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' When the worker is disposed, closes the FTP status form if status display is switched on and
    ''' the form is visible.
    ''' </summary>
    Private Sub BGW_FTPQueueUpload_Disposed(sender As Object, e As EventArgs) Handles BGW_FTPQueueUpload.Disposed
        Try
            If FTPStatusAnzeigen Then
                If FrmChilkat.Visible Then
                    FrmChilkat.Visible = False
                    FrmChilkat.Hide()
                    FrmChilkat.Close()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Processes the queue one row at a time until no row below PRIO 50000 is left. Each pass
    ''' counts and reports the rows, honours cancellation, reads the next row under the FB_EXECUTE
    ''' flag, exports the file to TempOrdner_Artikel, uploads it, then updates MySQL and thumbnails.
    ''' It finishes by deleting the row (FTPLoescheEintrag) or adding 1000 to its PRIO
    ''' (FTPFehlerLoeschen). e.Result is 100 when the queue is empty or unreadable and 50 when no
    ''' FTP connection can be built.
    ''' </summary>
    Private Sub BGW_FTPQueueUpload_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW_FTPQueueUpload.DoWork
        Dim FTPUploadErgebnis As Chilkat_Upload_Result
        Dim SQL As String = ""
        Dim check As Integer = 0
        Dim MySQL As String = ""
        Dim quelldateiname As String = ""
        Dim destpfad As String = ""
        '2020-07-01 - Fehler beim Upload abfangen
        'Beim Fehler wird der Datensatz ans Ende verschoben...
        'Vielleicht klappt es später.
        Dim FTPQueueFehlerCounter As Integer = 0
        'Strukturübergabe
        Dim BPStruktur As New BPBildstruktur
        Dim FTPDateiname_mit_Endung As String = ""
        Dim SW5Bildname_ohne_Endung As String = ""
        Dim pbx_original As New PictureBox
        Dim pbx_TN As New PictureBox
        Dim Dateigroesse As Long = 0
        Dim Dateibreite As Integer = 0
        Dim Datehoehe As Integer = 0
        Dim ErrorText300 As String = ""

        Dim FTPRootfolder As String = FBHashGetProgrammParameter("FTPROOTFOLDER", FBProgramParameterType.STRING)
        Dim FTPZielDatei As String = ""
        Dim FTPDateiOrderpfad As String = "" 'Pfad
        Dim j As Integer = 0
        Dim FTPWorker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim FTPProgress As New BGWProgress
        Dim FTPAnzahl As Integer = 0
        Dim SW5Bildnummer As Long = 0
        Dim FTPDateiListe As New List(Of String)
        Dim FTPUseApi As Boolean = FBHashGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN) '2022-03-21
        Dim FTPUseApiMedia As Boolean = FBHashGetProgrammParameter("UseAPIMedienViaFTP", FBProgramParameterType.BOOLEAN) '2022-03-21
        Dim FTPArtikelID As String = ""
        Dim FTPMediaID As String = ""
        Dim FTPDateiname As String = ""
        Dim BPTabelle As String = ""
        Dim FTPID As String = ""
        Dim FTPBildreihenfolge As Integer = 1
        Dim FTPBildDestPath As String = ""
        Dim FTPThumbnailPath As String = ""
        Dim FTPBildFeldname As String = ""
        Dim SW5AlbumID As Integer = 0
        Dim SW5BildnameImShopOhneEndung As String = ""
        Dim FTPQueueFB_Befehl As FbCommand
        Dim fb_FTPQueueZeilenReader As FbDataReader = Nothing
        Dim SWMedia As New ShopwareMediumStruct
        Dim FTPEintragUebersprungen As Boolean = False

        '2023-01-26 Die Verbindung wird aufrecht erhalten. Im Fehlerfall wird natürlich neu verbunden

        Do
            'Gibts noch was zu tun:
            SQL = "SELECT FTPID from FTPQUEUE where FTPQueue.shopid<>'' and prio<50000;"  '2023-12-21
            ' Only rows below PRIO 50000 count. With 1000 added per failure, a picture starting at
            ' PRIO 30 drops out after its 50th failure, at PRIO 50030.
            FTPAnzahl = FBGetRecordcount("FTPQUEUE", SQL, Nothing)
            FTPProgress.Rekordanzahl = FTPAnzahl
            FTPProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
            FTPWorker.ReportProgress(0, FTPProgress)
            If FTPAnzahl = 0 Then
                ' 100 is the success code that RunWorkerCompleted turns into the green zero count.
                e.Result = 100
                Exit Do
            End If
            'Sind wir gerade abgewürgt worden?
            If FTPWorker.CancellationPending Then
                e.Cancel = True
                'Ende der Warteschlange
                Exit Sub
            End If


            SQL = "SELECT first 1 * from FTPQUEUE"

            SQL &= " where FTPQUEUE.SHOPID<>'' and FTPQUEUE.prio<50000"
            SQL &= " ORDER BY"
            SQL &= " FTPQUEUE.PRIO, FTPQUEUE.CHANGETIME;"
            check = 0

            ' Waits up to 500 × 10 ms = 5 s for other code to clear the shared FB_EXECUTE flag. It
            ' then sets the flag in any case before using the shared FB_Tabellen connection.
            While FB_EXECUTE And check < 500
                System.Threading.Thread.Sleep(10)
                check += 1
            End While

            FB_EXECUTE = True
            check = 0

            FTPQueueFB_Befehl = New FbCommand(SQL, FB_Tabellen)
            Try
                fb_FTPQueueZeilenReader = FTPQueueFB_Befehl.ExecuteReader
            Catch ex As Exception

            End Try
            ' No reader means the query failed, so the flag is released and the run ends with
            ' result 100; the next timer tick tries again.
            If IsNothing(fb_FTPQueueZeilenReader) Then
                FB_EXECUTE = False
                Try
                    fb_FTPQueueZeilenReader.Close()
                Catch ex2 As Exception

                End Try
                Try
                    FTPQueueFB_Befehl.Dispose()
                Catch ex2 As Exception

                End Try
                e.Result = 100
                Exit Do
            End If
            Try
                fb_FTPQueueZeilenReader.Read()
            Catch ex As Exception
                Meldung = "Fehler bei FTPQueue_Zeilenreader: " & ex.Message
                Protokoll.WriteEntryProcedure(Meldung, 999)
                Try
                    fb_FTPQueueZeilenReader.Close()
                Catch ex2 As Exception

                End Try
                FB_EXECUTE = False
                Try
                    FTPQueueFB_Befehl.Dispose()
                Catch ex2 As Exception

                End Try
                e.Result = 100
                Exit Do
            End Try
            ' All fields are copied into locals before the reader closes, because the row's values
            ' are used long after the connection flag is released.
            FTPArtikelID = StringNOTDBNull(fb_FTPQueueZeilenReader.Item("ARTNR"), "")
            FTPMediaID = StringNOTDBNull(fb_FTPQueueZeilenReader.Item("SHOPID"), "")
            FTPDateiname = StringNOTDBNull(fb_FTPQueueZeilenReader.Item("Filename"), "")
            BPTabelle = StringNOTDBNull(fb_FTPQueueZeilenReader.Item("TABLENAME"), "")
            FTPID = StringNOTDBNull(fb_FTPQueueZeilenReader.Item("FTPID"), "")  '2022-03-22 für Datensatzübertragung am Ende
            ' NR holds the picture number for pictures and the document ID for documents, as
            ' written by FTPInsertQueue; a missing value falls back to 1.
            FTPBildreihenfolge = IntegerNotDBNull(fb_FTPQueueZeilenReader.Item("Nr"), 1) 'die Reihenfolge
            ' DESTPATH carries the full remote file name that FTPInsertQueue stored there.
            FTPBildDestPath = StringNOTDBNull(fb_FTPQueueZeilenReader.Item("DestPath"), "")   '2022-04-07
            FTPThumbnailPath = StringNOTDBNull(fb_FTPQueueZeilenReader.Item("DestTNPath"), "") '2022-04-07
            FTPBildFeldname = StringNOTDBNull(fb_FTPQueueZeilenReader.Item("Fieldname"), "") '02.02.2023
            Try
                fb_FTPQueueZeilenReader.Close()
            Catch ex As Exception
                Protokoll.WriteEntryProcedure("Fehler bei FB_FTPQueueZeilenReader.close: " & ex.Message, 10)
            End Try
            Try
                FTPQueueFB_Befehl.Dispose()
            Catch ex As Exception
                Protokoll.WriteEntryProcedure("Fehler bei FB_FTPQueueZeilenReader.dispose: " & ex.Message, 10)
            End Try
            ' From here on the Firebird connection is free for other code, and every later Exit
            ' Sub happens with the flag already cleared.
            FB_EXECUTE = False


            ' The FTP component is initialized for each entry whenever it is missing or not
            ' unlocked.
            If IsNothing(ChilkatFTP) Then
                ChilkatFTP_Unlock_and_initialize()

            End If
            If Not ChilkatFTP.IsUnlocked Then
                ChilkatFTP_Unlock_and_initialize()
            End If


            FTPDateiOrderpfad = FTPBildDestPath
            FTPEintragUebersprungen = False
            ' Keeps the stored name for building the thumbnail file name further down.
            SW5BildnameImShopOhneEndung = FTPDateiname

            ' Each case leaves the exported file in TempOrdner_Artikel as FTPDateiname_mit_Endung
            ' and sets BPStruktur.GET_Endung. An empty picture, a disallowed type or an unknown
            ' table jumps to FTP_Queue_Next_Entry, which drops the entry.
            Select Case BPTabelle

                Case "ARTIKEL"
                    BPStruktur.SET_Bildnummer = FTPBildreihenfolge
                    BPStruktur.SET_MitGotoKeySuche = True
                    BPStruktur.SET_Tabellenname = BPTabellenname_Auswahl.ARTIKEL

                    SW5Bildname_ohne_Endung = FTPDateiname
                    BPStruktur.SET_Speicherort_mit_Name_ohne_Endung = TempOrdner_Artikel & "\" & SW5Bildname_ohne_Endung
                    BPStruktur.SET_IDFeld = FTPArtikelID
                    BPStruktur.SET_USEQUEUE = True
                    Meldung = "Es wird das Bild Nummer: " & BPStruktur.SET_Bildnummer.ToString & " aus büro+ vom Artikel: " & BPStruktur.SET_IDFeld & " in den Shop übertragen."
                    Protokoll.WriteEntryProcedure(Meldung, 10) '2009-01-08
                    ' BPBild_extrahieren fills the GET_ values, including the picture type and the
                    ' extension used below.
                    BPStruktur = BPBild_extrahieren(BPStruktur)
                    If BPStruktur.GET_Bildtyp = BPBildType.EMPTY Then
                        GoTo FTP_Queue_Next_Entry
                    ElseIf BPStruktur.GET_Bildtyp = BPBildType.ICON Or BPStruktur.GET_Bildtyp = BPBildType.LINK Or BPStruktur.GET_Bildtyp = BPBildType.METAFILE Or BPStruktur.GET_Bildtyp = BPBildType.UNKNOWN Then
                        Meldung = "Nicht zugelassener Bildtyp beim Artikel: (" & BPStruktur.SET_IDFeld & ") - (" & SW5Bildname_ohne_Endung & ")"
                        Protokoll.WriteErrorEntry("FTPQueueUpload: " & Meldung)
                        GoTo FTP_Queue_Next_Entry
                    End If
                    ' Appends the extension only once: "pic" with "png" gives "pic.png", while
                    ' "pic.png" stays as it is.
                    If Not SW5Bildname_ohne_Endung.ToLower.EndsWith(BPStruktur.GET_Endung.ToLower) Then
                        FTPDateiname_mit_Endung = SW5Bildname_ohne_Endung & "." & BPStruktur.GET_Endung
                    Else
                        FTPDateiname_mit_Endung = SW5Bildname_ohne_Endung
                    End If

                    ' A watermark is applied only when graphic or text watermarking is enabled.
                    ' The file is read into memory first, so Save can overwrite the same temp
                    ' file.
                    If (Not Wasserzeichen.USE_GRAPHIC And Not Wasserzeichen.USE_TEXT) Then
                        Protokoll.WriteEntryProcedure("Kein Wasserzeichen gewünscht", 10)
                    Else
                        If FTPWorker.CancellationPending Then
                            e.Cancel = True
                            'Ende der Warteschlange
                            Exit Sub
                        End If
                        pbx_original.Image = Image.FromStream(New IO.MemoryStream(My.Computer.FileSystem.ReadAllBytes(BPStruktur.GET_Bildname_mit_Endung)))
                        Dim FTPOriginalbild As Image = pbx_original.Image
                        Wasserzeichen.Originalbild = pbx_original.Image
                        Protokoll.WriteEntryProcedure("Wasserzeichen wurde eingelesen.", 999)
                        pbx_TN = pbx_original
                        pbx_original.Image = WasserzeichenEinbinden()
                        Dim FTPWasserzeichenbild As Image = pbx_original.Image

                        Dim FTPWasserzeichenEndung As String

                        Try
                            FTPWasserzeichenEndung = BPStruktur.GET_Endung.ToLower()
                            ' jpg and png keep their format; any other extension is written as
                            ' JPEG data under the unchanged name.
                            Select Case FTPWasserzeichenEndung

                                Case "jpg"
                                    Protokoll.WriteEntryProcedure("Endung: jpg, Dateiname: " & BPStruktur.GET_Bildname_mit_Endung, 999)
                                    pbx_original.Image.Save(BPStruktur.GET_Bildname_mit_Endung, System.Drawing.Imaging.ImageFormat.Jpeg)
                                Case "png"
                                    Protokoll.WriteEntryProcedure("Endung: png, Dateiname: " & BPStruktur.GET_Bildname_mit_Endung, 999)
                                    pbx_original.Image.Save(BPStruktur.GET_Bildname_mit_Endung, System.Drawing.Imaging.ImageFormat.Png)
                                Case Else
                                    Protokoll.WriteEntryProcedure("Endung: ???, Dateiname: " & BPStruktur.GET_Bildname_mit_Endung, 999)
                                    pbx_original.Image.Save(BPStruktur.GET_Bildname_mit_Endung, System.Drawing.Imaging.ImageFormat.Jpeg)
                            End Select

                            pbx_original.Dispose()

                        Catch ex As Exception
                            Protokoll.WriteErrorEntry("Wasserzeichenproblem:" & ex.Message)
                            Try
                                pbx_original.Dispose()
                            Catch exSave As Exception


                            End Try
                        End Try

                        If Not IsNothing(pbx_TN) Then 'Speicher freigeben
                            Try
                                pbx_TN.Dispose()
                            Catch ex As Exception

                            End Try
                        End If

                        If Not IsNothing(pbx_original) Then
                            Try
                                pbx_original.Dispose()
                            Catch ex As Exception

                            End Try
                        End If
                        If Not IsNothing(FTPWasserzeichenbild) Then
                            FTPWasserzeichenbild.Dispose()
                        End If
                        FTPOriginalbild.Dispose()
                    End If

                Case "ARTIKELKATEGORIEN"

                    BPStruktur.SET_Bildnummer = 1
                    BPStruktur.SET_MitGotoKeySuche = True
                    BPStruktur.SET_Tabellenname = BPTabellenname_Auswahl.ARTIKELKATEGORIEN
                    SW5Bildname_ohne_Endung = FTPDateiname
                    BPStruktur.SET_Speicherort_mit_Name_ohne_Endung = TempOrdner_Artikel & "\" & SW5Bildname_ohne_Endung
                    BPStruktur.SET_IDFeld = FTPArtikelID
                    BPStruktur.SET_USEQUEUE = True

                    Meldung = "Es wird das Bild Nummer: " & BPStruktur.SET_Bildnummer.ToString & " aus büro+ von der Artikelkategorie: " & BPStruktur.SET_IDFeld & " in den Shop übertragen."
                    Protokoll.WriteEntryProcedure(Meldung, 10) 'Bild holen

                    BPStruktur = BPBild_extrahieren(BPStruktur)
                    If BPStruktur.GET_Bildtyp = BPBildType.EMPTY Then
                        GoTo FTP_Queue_Next_Entry
                    ElseIf BPStruktur.GET_Bildtyp = BPBildType.ICON Or BPStruktur.GET_Bildtyp = BPBildType.LINK Or BPStruktur.GET_Bildtyp = BPBildType.METAFILE Or BPStruktur.GET_Bildtyp = BPBildType.UNKNOWN Then
                        Meldung = "Nicht zugelassener Bildtyp bei Artikelkategorie: (" & BPStruktur.SET_IDFeld & ") - (" & SW5Bildname_ohne_Endung & ")"
                        Protokoll.WriteErrorEntry("FTPQueueUpload: " & Meldung)
                        GoTo FTP_Queue_Next_Entry
                    End If

                    If Not SW5Bildname_ohne_Endung.ToLower.EndsWith(BPStruktur.GET_Endung.ToLower) Then
                        FTPDateiname_mit_Endung = SW5Bildname_ohne_Endung & "." & BPStruktur.GET_Endung
                    Else
                        FTPDateiname_mit_Endung = SW5Bildname_ohne_Endung
                    End If

                Case "ADRESSEN"
                    BPStruktur.SET_Bildnummer = 1
                    BPStruktur.SET_MitGotoKeySuche = True
                    BPStruktur.SET_Tabellenname = BPTabellenname_Auswahl.ADRESSEN
                    SW5Bildname_ohne_Endung = FTPDateiname
                    BPStruktur.SET_Speicherort_mit_Name_ohne_Endung = TempOrdner_Artikel & "\" & SW5Bildname_ohne_Endung
                    BPStruktur.SET_IDFeld = FTPArtikelID
                    BPStruktur.SET_USEQUEUE = True

                    Meldung = "Es wird das Bild Nummer: " & BPStruktur.SET_Bildnummer.ToString & " aus büro+ von der Adresse: " & BPStruktur.SET_IDFeld & " in den Shop übertragen."
                    Protokoll.WriteEntryProcedure(Meldung, 10) 'Bild holen

                    BPStruktur = BPBild_extrahieren(BPStruktur)
                    If BPStruktur.GET_Bildtyp = BPBildType.EMPTY Then
                        GoTo FTP_Queue_Next_Entry
                    ElseIf BPStruktur.GET_Bildtyp = BPBildType.ICON Or BPStruktur.GET_Bildtyp = BPBildType.LINK Or BPStruktur.GET_Bildtyp = BPBildType.METAFILE Or BPStruktur.GET_Bildtyp = BPBildType.UNKNOWN Then
                        Meldung = "Nicht zugelassener Bildtyp bei Adresse: (" & BPStruktur.SET_IDFeld & ") - (" & SW5Bildname_ohne_Endung & ")"
                        Protokoll.WriteErrorEntry("FTPQueueUpload: " & Meldung)
                        GoTo FTP_Queue_Next_Entry
                    End If
                    If Not SW5Bildname_ohne_Endung.ToLower.EndsWith(BPStruktur.GET_Endung.ToLower) Then
                        FTPDateiname_mit_Endung = SW5Bildname_ohne_Endung & "." & BPStruktur.GET_Endung
                    Else
                        FTPDateiname_mit_Endung = SW5Bildname_ohne_Endung
                    End If


                Case "DOKUMENTE"


                    ' For documents, NR is the document ID, which is searched with GotoKey on the
                    ' ID index.
                    SW5Bildnummer = FTPBildreihenfolge
                    'Lade das Dokument:
                    BPFTPSpecialObjectDokument2 = CType(BPapp.GetSpecialObject(CType(2, SpecialObjects)), IAutoDokument2)
                    BPFTPSpecialObjectDokument2.InitDB(BPArtikelFTP)
                    CType(BPFTPSpecialObjectDokument2.DataSet.Indices.Item("ID"), IAutoIndex).[Select]()
                    BPFTPSpecialObjectDokument2.DataSet.SetKey()
                    CType(BPFTPSpecialObjectDokument2.DataSet.Fields.Item("ID"), IAutoField).AsVariant = SW5Bildnummer

                    If BPFTPSpecialObjectDokument2.DataSet.GotoKey = False Then
                        Meldung = "Kein Dokument in der Dokumente-Tabelle gefunden mit der ID: " & SW5Bildnummer.ToString & "(ArtNR: " & FTPArtikelID & ")"
                        Protokoll.WriteEntry(Meldung, 999)
                        GoTo FTP_Queue_Next_Entry
                    Else

                        'Vorbereitung der Dateinamen, damit der Dateityp ermittelt wird
                        BPStruktur.GET_Endung = StringNOTDBNull(CType(BPFTPSpecialObjectDokument2.DataSet.Fields.Item("ext"), IAutoField).Text, "").Trim()
                        ' The stored extension may come with or without a leading dot; ".pdf" and
                        ' "pdf" both turn "manual" into "manual.pdf".
                        If BPStruktur.GET_Endung.StartsWith(".") Then
                            If Not FTPDateiname.ToLower.EndsWith(BPStruktur.GET_Endung.ToLower) Then
                                FTPDateiname_mit_Endung = FTPDateiname & BPStruktur.GET_Endung
                            Else
                                FTPDateiname_mit_Endung = FTPDateiname
                            End If
                        Else
                            ' andernfalls muss ein Punkt angehängt werden...
                            If Not FTPDateiname.ToLower.EndsWith(BPStruktur.GET_Endung.ToLower) Then
                                FTPDateiname_mit_Endung = FTPDateiname & "." & BPStruktur.GET_Endung
                            Else
                                FTPDateiname_mit_Endung = FTPDateiname
                            End If
                        End If

                        Try
                            ' Writes the document into the same temp folder that pictures are
                            ' exported to.
                            BPFTPSpecialObjectDokument2.GetDokData(TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung)
                        Catch ex As Exception
                            Meldung = "Fehler beim Versuch das Dokument mit der ID: " & CType(BPDokumenteFTP.Fields.Item("ID"), IAutoField).Text & "(ArtNR: " & FTPArtikelID & ") zu speichern" & ex.Message
                            Protokoll.WriteErrorEntry(Meldung)
                            GoTo FTP_Queue_Next_Entry
                        End Try

                        Meldung = "Es wird das Dokument: " & FTPDateiname_mit_Endung & " aus büro+ von dem Artikel: " & FTPArtikelID & " in den Shop übertragen."
                        Protokoll.WriteEntryProcedure(Meldung, 10)
                    End If
                Case Else
                    Protokoll.WriteErrorEntry("FTPQUEUE_Upload - kann die Quelltabelle nicht erkennen: " & BPTabelle)
                    GoTo FTP_Queue_Next_Entry


            End Select


            'Die SW5Datei ist im Pfad Temp-Verzeichnis

            'Sind wir gerade abgewürgt worden?
            If FTPWorker.CancellationPending Then
                e.Cancel = True
                'Ende der Warteschlange
                Exit Sub
            End If

            ' The size is reused for the MySQL file_size columns and for sync_ftpfiles.
            Dateigroesse = FileLen(TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung)
            If (BytesToMegabytes(Dateigroesse) > 1) Then
                Meldung = "ACHTUNG - die Datei ist sehr groß (" & BytesToMegabytes(Dateigroesse).ToString & " MB)"
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If
            'Test ob Shopware6
            If "SCSW:" = "SCSW:" And FTPUseApi And Not FTPUseApiMedia Then
                SWMedia.Beschreibung = ""
                SWMedia.Dateiname = FTPDateiname
                SWMedia.userID = 0
                Select Case BPTabelle

                    Case "ARTIKEL"
                        SWMedia.AlbumID = -1 'ist egal
                    Case "ARTIKELKATEGORIEN"
                        SWMedia.AlbumID = -2 'ist egal
                    Case "ADRESSEN"
                        SWMedia.AlbumID = -12 'ist egal
                    Case Else
                        SWMedia.AlbumID = -9 'ist egal
                End Select
                SWMedia.Datei_mit_Pfad = TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung
                If Shopware5_Media_Insert_or_Update(SWMedia) <> 0 Then
                    GoTo FTPLoescheEintrag
                Else
                    GoTo FTPFehlerLoeschen
                End If

            End If


            Dateibreite = 0
            Datehoehe = 0
            ' Width and height are measured only for pictures; an unreadable image leaves both at
            ' 0.
            If Not BPTabelle = "DOKUMENTE" Then

                Try
                    Dim TNTest As New Bitmap(TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung)
                    Dateibreite = TNTest.Width
                    Datehoehe = TNTest.Height
                    TNTest.Dispose()
                Catch

                End Try
            End If
            ' If reconnecting fails, the loop ends with result 50 and the current row stays
            ' unchanged in the queue for the next run.
            If Not ChilkatFTP.CheckConnection Then
                ErrorText300 = ChilkatFtp_Verbindung_Aufbauen(False) '20230126 2. Parameter entfernt
                If ErrorText300 <> "" Then
                    Meldung = "FEHLER BEIM FTP VERBINDUNGSAUFBAU! " & ErrorText300
                    Protokoll.WriteErrorEntry("FTPQueue_Upload: " & Meldung)
                    e.Result = 50 'Keine Verbindung zum FTP-Server
                    Exit Do

                End If
            End If
            'Sind wir gerade abgewürgt worden?
            If FTPWorker.CancellationPending Then
                e.Cancel = True
                'Ende der Warteschlange
                Exit Sub
            End If

            'Sonst gehts weiter zum Upload

            FTPDateiOrderpfad = FTPBildDestPath '2022-04-07 geändert

            ' Only the SCSW: branch can run with this literal selector.
            Select Case "SCSW:"

                Case "SCO:"
                    'Entweder mit Pfad+Filename+Endung aus büro+ oder mit Pfad+Filename ohne Endung
                    If Not BPStruktur.GET_Endung.ToLower.StartsWith(".") Then

                        If Not FTPDateiOrderpfad.ToLower.EndsWith("." & BPStruktur.GET_Endung.ToLower) Then
                            'Pfad und Filename sind ohne Endung
                            FTPZielDatei = FTPDateiOrderpfad & "." & BPStruktur.GET_Endung
                        Else
                            'Pfad und Filename haben schon die richtige Endung
                            FTPZielDatei = FTPDateiOrderpfad
                        End If
                    Else
                        'Pfad und Filename ohne Endung
                        If Not FTPDateiOrderpfad.ToLower.EndsWith(BPStruktur.GET_Endung.ToLower) Then
                            FTPZielDatei = FTPDateiOrderpfad & BPStruktur.GET_Endung
                        Else
                            'Pfad und Filename haben schon die richtige Endung
                            FTPZielDatei = FTPDateiOrderpfad
                        End If
                    End If
                Case "SCPR:"

                    Select Case BPTabelle
                        Case "ADRESSEN"
                            If Not BPStruktur.GET_Endung.ToUpper() = "JPG" Then
                                'Presta kann nur .jpg Dateien fürs Herstellerlogo
                                Meldung = "Prestashop kann bei Adressen (Hersteller, Lieferant) NUR JPG Dateitypen verarbeiten - Dieses '" & BPStruktur.GET_Endung.ToUpper & "' Bild von Hersteller: " & FTPArtikelID.ToUpper & " wird nicht übertragen!"
                                Protokoll.WriteErrorEntry(Meldung)
                                GoTo FTP_Queue_Next_Entry
                            Else
                                FTPZielDatei = FTPDateiOrderpfad & "." & BPStruktur.GET_Endung
                            End If
                        Case "ARTIKELKATEGORIEN"
                            If Not BPStruktur.GET_Endung.ToUpper() = "JPG" Then
                                'Presta kann nur .jpg Dateien
                                Meldung = "Prestashop kann bei Artikelkategorien NUR JPG Dateitypen verarbeiten - Dieses '" & BPStruktur.GET_Endung.ToUpper & "' Bild von Kategorie: " & FTPArtikelID.ToUpper & " wird nicht übertragen!"
                                Protokoll.WriteErrorEntry(Meldung)
                                GoTo FTP_Queue_Next_Entry
                            Else
                                FTPZielDatei = FTPDateiOrderpfad & "." & BPStruktur.GET_Endung
                            End If
                        Case "ARTIKEL"
                            If Not BPStruktur.GET_Endung.ToUpper() = "JPG" Then
                                'Prestashop kann nur .jpg Dateien
                                Meldung = "Prestashop kann bei Artikeln NUR JPG Dateitypen verarbeiten - Dieses '" & BPStruktur.GET_Endung.ToUpper & "' Bild von Artikel: " & FTPArtikelID.ToUpper & " wird nicht übertragen!"
                                Protokoll.WriteErrorEntry(Meldung)
                                GoTo FTP_Queue_Next_Entry
                            Else
                                FTPZielDatei = FTPDateiOrderpfad & "." & BPStruktur.GET_Endung
                            End If
                        Case "DOKUMENTE"
                            FTPZielDatei = FTPDateiOrderpfad '2023-01-30
                    End Select
                    FTPDateiOrderpfad = FTPZielDatei

                Case "SCSW:"

                    'endung annehmen und ggf korrigieren

                    If BPTabelle = "DOKUMENTE" Then
                        FTPZielDatei = FTPDateiOrderpfad
                    Else
                        ' The last three characters of the remote path are replaced by the real
                        ' extension. For example, "media/image/x.jpg" with "png" gives
                        ' "media/image/x.png", and with "jpeg" gives "media/image/x.jpeg".
                        ' FTPDateiOrderpfad follows, so MySQL and sync_ftpfiles see the new name.
                        FTPZielDatei = Left(FTPDateiOrderpfad, FTPDateiOrderpfad.Length - 3) & BPStruktur.GET_Endung
                        FTPDateiOrderpfad = FTPZielDatei
                    End If
                    ' From version 5100 on, the upload target goes through
                    ' Shopware5_GetRealMediaPath, while FTPDateiOrderpfad keeps the unmapped path.
                    If mdlShopwareRest.SWVersionInteger >= 5100 Then
                        ' Sobald Remote Bildverzeichnis gewählt ist, MUSS das Pfad-Korrektur-Feature eingeschaltet sein.
                        FTPZielDatei = Shopware5_GetRealMediaPath(FTPZielDatei)
                    End If
            End Select


            'Mit dem korrigierten Dateinamen (neue Endung) übertragen

            FTPUploadErgebnis = Chilkat_Upload_Result.empty
            ' An error or a missing source bumps the row's PRIO. "existing" means the remote file
            ' already has the same size and was not sent again; this later also skips thumbnails
            ' unless ImageThumbnailAlwaysCreate is set.
            FTPUploadErgebnis = ChilkatFTP_Uploadfile(TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung, FTPRootfolder & "/" & FTPZielDatei, True, True)
            If FTPUploadErgebnis = Chilkat_Upload_Result.[error] Or FTPUploadErgebnis = Chilkat_Upload_Result.sourcenotfound Then
                Meldung = "FEHLER beim FTP Upload..." & TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung & "  -->  " & FTPRootfolder & "/" & FTPZielDatei

                Protokoll.WriteErrorEntry("FTPQueue_Upload: " & Meldung)
                GoTo FTPFehlerLoeschen
            ElseIf FTPUploadErgebnis = Chilkat_Upload_Result.existing Then
                Meldung = "FTPUpload: Datei ist in gleicher Größe vorhanden und wurde nicht erneut hochgeladen."
            Else
                Meldung = "FTPUpload: Datei wurde hochgeladen von: " & TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung & vbCrLf & "nach: " & FTPRootfolder & "/" & FTPZielDatei

            End If
            Protokoll.WriteEntryProcedure(Meldung, 10)

            ' Closes the status form after each upload when it is shown.
            If FTPStatusAnzeigen Then
                If FrmChilkat.Visible Then
                    FrmChilkat.Visible = False
                    FrmChilkat.Hide()
                    FrmChilkat.Close()
                End If
            End If

            'Bild ist hochgeladen, nun kümmern wir uns um die mySQL Datensätze:


            'Sind wir gerade abgewürgt worden?
            If FTPWorker.CancellationPending Then
                e.Cancel = True
                'Ende der Warteschlange
                Exit Sub
            End If

            MySQL = ""
            Select Case BPTabelle

                Case "ARTIKEL"

                    ' SW5AlbumID selects the thumbnail handling below: -1 for articles, -2 for
                    ' categories, -12 for addresses and -9 for documents.
                    SW5AlbumID = -1

                    If mdlShopwareRest.SWVersionInteger >= 5000 Then
                        ' Applies the same three-character extension swap as the upload path to
                        ' s_media.path, for the row whose id is the queue's SHOPID. Width and
                        ' height are written only from version 5000 on.
                        MySQL = "update s_media set width = " & Dateibreite.ToString & ", height = " & Datehoehe.ToString & ",file_size=" & Dateigroesse.ToString & ",extension='" & BPStruktur.GET_Endung & "',s_media.`path`=concat(left(s_media.`path`,length(s_media.`path`)-3) , '" & BPStruktur.GET_Endung & "') where s_media.id='" & MySQLText(FTPMediaID) & "';"

                    Else
                        MySQL = "update s_media set file_size=" & Dateigroesse.ToString & ",extension='" & BPStruktur.GET_Endung & "',s_media.`path`=concat(left(s_media.`path`,length(s_media.`path`)-3) , '" & BPStruktur.GET_Endung & "') where s_media.id='" & MySQLText(FTPMediaID) & "';"

                    End If
                    MySQLExecuteSQLNonQuery(MySQL, False)

                    ' Article image rows carry their own extension and only need changing when it
                    ' is not jpg.
                    If BPStruktur.GET_Endung.ToLower <> "jpg" Then
                        '2022-03-31 - Die Bildendung in den Images aktualisieren
                        MySQL = "Update s_articles_img set extension='" & BPStruktur.GET_Endung & "' where s_articles_img.media_id='" & MySQLText(FTPMediaID) & "';"
                        MySQLExecuteSQLNonQuery(MySQL, False)
                    End If

                Case "ARTIKELKATEGORIEN"


                    SW5AlbumID = -2


                    If mdlShopwareRest.SWVersionInteger >= 5000 Then
                        MySQL = "update s_media set width = " & Dateibreite.ToString & ", height = " & Datehoehe.ToString & ",file_size=" & Dateigroesse.ToString & ",extension='" & BPStruktur.GET_Endung & "',s_media.`path`=concat(left(s_media.`path`,length(s_media.`path`)-3) , '" & BPStruktur.GET_Endung & "') where s_media.id='" & MySQLText(FTPMediaID) & "';"

                    Else
                        MySQL = "update s_media set file_size=" & Dateigroesse.ToString & ",extension='" & BPStruktur.GET_Endung & "',s_media.`path`=concat(left(s_media.`path`,length(s_media.`path`)-3) , '" & BPStruktur.GET_Endung & "') where s_media.id='" & MySQLText(FTPMediaID) & "';"

                    End If
                    MySQLExecuteSQLNonQuery(MySQL, False)
                    ' For EMARKE fields only, banner rows are found by their old path ending in
                    ' jpg and get the new extension.
                    If BPStruktur.GET_Endung.ToLower <> "jpg" And FTPBildFeldname.ToUpper.StartsWith("EMARKE") Then
                        'In jedem Fall wurde die Bildgröße und das Datum geändert. Also eintragen...
                        MySQL = "update s_emarketing_banners set extension='" & BPStruktur.GET_Endung & "', s_emarketing_banners.img=concat(left(s_emarketing_banners.img,length(s_emarketing_banners.img)-3) , '" & BPStruktur.GET_Endung & "')  where "
                        MySQL &= " s_emarketing_banners.img='" & MySQLText(Left(FTPDateiOrderpfad, FTPDateiOrderpfad.Length - 3)) & "jpg' ;"

                        MySQLExecuteSQLNonQuery(MySQL, False)

                    End If

                Case "ADRESSEN"

                    SW5AlbumID = -12

                    If mdlShopwareRest.SWVersionInteger >= 5000 Then

                        MySQL = "update s_media set width = " & Dateibreite.ToString & ", height = " & Datehoehe.ToString & ",file_size=" & Dateigroesse.ToString & ",extension='" & BPStruktur.GET_Endung & "',s_media.`path`=concat(left(s_media.`path`,length(s_media.`path`)-3) , '" & BPStruktur.GET_Endung & "') where s_media.id='" & MySQLText(FTPMediaID) & "';"

                    Else
                        MySQL = "update s_media set file_size=" & Dateigroesse.ToString & ",extension='" & BPStruktur.GET_Endung & "',s_media.`path`=concat(left(s_media.`path`,length(s_media.`path`)-3) , '" & BPStruktur.GET_Endung & "') where s_media.id='" & MySQLText(FTPMediaID) & "';"

                    End If


                    MySQLExecuteSQLNonQuery(MySQL, False)
                    ' Supplier rows are likewise found by the old jpg path and get the new
                    ' extension.
                    If BPStruktur.GET_Endung.ToLower <> "jpg" Then
                        'In jedem Fall wurde die Bildgröße und das Datum geändert. Also eintragen...

                        MySQL = "update s_articles_supplier set s_articles_supplier.img=concat(left(s_articles_supplier.img,length(s_articles_supplier.img)-3) ,'" & BPStruktur.GET_Endung & "') where s_articles_supplier.img = '" & MySQLText(Left(FTPDateiOrderpfad, FTPDateiOrderpfad.Length - 3)) & "jpg' ;"
                        MySQLExecuteSQLNonQuery(MySQL, False)

                    End If

                Case "DOKUMENTE"
                    'Das Dokument ist übertragen.

                    MySQL = "update s_media set file_size=" & Dateigroesse.ToString & " where s_media.id='" & MySQLText(FTPMediaID) & "';"
                    MySQLExecuteSQLNonQuery(MySQL, False)

                    ' Copies the stored size into download rows that still have size 0 and whose
                    ' filename equals the media path.
                    MySQL = "update s_articles_downloads, s_media set s_articles_downloads.size = s_media.file_size where s_articles_downloads.filename = s_media.`path` and  s_articles_downloads.size=0;"

                    MySQLExecuteSQLNonQuery(MySQL, False)
                    SW5AlbumID = -9
            End Select



            'Der aktuelle Upload wird in die sync_Ftpfiles eingetragen
            Try
                ' sync_ftpfiles is keyed by filename, so a re-upload of the same path only updates
                ' its size.
                SQL = "update or INSERT into sync_ftpfiles (FILENAME,FILESIZE) values ('" & FBText(FTPDateiOrderpfad) & "'," & Dateigroesse.ToString & ") matching (filename);"

                FBExecuteSQLNonQuery(SQL, Nothing, "")
            Catch ex As Exception
                Meldung = "SQL Befehl gescheitert: Fehlermeldung: " & ex.Message & vbCrLf
                Meldung &= SQL
                Protokoll.WriteErrorEntry("FTPQueue_Upload: " & Meldung)
            End Try
            ' Successful uploads jump past the cleanup block that follows.
            GoTo FTPTempDateiLoeschen

' Reached for entries that cannot be exported or are not allowed. The entry's shop media records
' are deleted (addresses have none here) and its sync_ftpfiles row is removed. Control then falls
' through to temp-file deletion and FTPLoescheEintrag, so the queue row is removed rather than
' retried.
FTP_Queue_Next_Entry:
            FTPEintragUebersprungen = True
            'Sind wir gerade abgewürgt worden?
            If FTPWorker.CancellationPending Then
                e.Cancel = True
                'Ende der Warteschlange
                Exit Sub
            End If

            MySQL = ""
            Select Case BPTabelle

                Case "ARTIKEL"
                    'Alles löschen, was zum Bild gehört:
                    MySQL = "delete from s_articles_img where media_id= '" & MySQLText(FTPMediaID) & "';"
                    MySQL &= "delete from s_media where id= '" & MySQLText(FTPMediaID) & "';"

                Case "ARTIKELKATEGORIEN"

                    If FTPBildFeldname.StartsWith("EMARKE") Then
                        MySQL = "delete from s_emarketing_banners where categoryID='" & MySQLText(FTPArtikelID) & "';"

                    End If
                    MySQL &= "delete from s_media where id= '" & MySQLText(FTPMediaID) & "';"

                Case "DOKUMENTE"
                    MySQL &= "delete from s_media where id= '" & MySQLText(FTPMediaID) & "';"
                    ' Several statements go to MySQLExecuteSQLNonQuery in one string, separated by
                    ' semicolons.
                    MySQL &= "delete from s_articles_downloads where filename='" & MySQLText(FTPDateiOrderpfad) & "';"

            End Select
            If MySQL <> "" Then
                MySQLExecuteSQLNonQuery(MySQL, False)
            End If

            ' Die Datei gilt als übertragen:
            Try
                SQL = "delete from sync_ftpfiles where filename='" & FBText(FTPDateiOrderpfad) & "';"

                FBExecuteSQLNonQuery(SQL, Nothing, "")
            Catch ex As Exception
                Meldung = "SQL Befehl gescheitert: Fehlermeldung: " & ex.Message & vbCrLf
                Meldung &= SQL
                Protokoll.WriteErrorEntry("FTPQueue_Upload: " & Meldung)
            End Try

FTPTempDateiLoeschen:
            'Sind wir gerade abgewürgt worden?
            If FTPWorker.CancellationPending Then
                e.Cancel = True
                'Ende der Warteschlange
                Exit Sub
            End If


            j = 0
            ' Makes up to 10 delete attempts, and success leaves the loop at once. Each exception
            ' increments j and, from the second failure on, waits 100 ms, so ten failures take
            ' about 0.9 s. The file is reported only if it still exists once j has reached 9 or
            ' more.
            While File.Exists(TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung) And j < 10
                Try
                    File.Delete(TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung)
                Catch ex As Exception
                    GoTo FTPLoeschNochnichtAufgehoben
                End Try

                Exit While
FTPLoeschNochnichtAufgehoben:
                j += 1
                If j > 1 Then
                    System.Threading.Thread.Sleep(100)
                End If
            End While
            If j >= 9 Then
                If File.Exists(TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung) Then
                    Meldung = "Die temporäre Datei: " & TempOrdner_Artikel & "\" & FTPDateiname_mit_Endung & " konnte nicht gelöscht werden."
                    Protokoll.WriteErrorEntry("FTPQueue_Upload: " & Meldung)
                End If
            End If
            'Sind wir gerade abgewürgt worden?
            If FTPWorker.CancellationPending Then
                e.Cancel = True
                'Ende der Warteschlange
                Exit Sub
            End If
            'Thumbnails erstellen.
            MySQL = ""
            ' Thumbnails are built only for pictures that were actually uploaded, or always when
            ' ImageThumbnailAlwaysCreate is set. Below 5000 and from 5000 to 5099, the name and
            ' extension are passed. From 5100 on, the media ID and path are passed, and only
            ' albums enabled by Shopware5_HashGetThumbnailCreate get thumbnails. A failure bumps
            ' PRIO so the entry is processed again later.
            If Not BPTabelle = "DOKUMENTE" And Not FTPEintragUebersprungen Then
                '2023-02-02
                If CBool(FBHashGetProgrammParameter("ImageThumbnailAlwaysCreate", FBProgramParameterType.BOOLEAN)) Or FTPUploadErgebnis <> Chilkat_Upload_Result.existing Then
                    If mdlShopwareRest.SWVersionInteger < 5000 Then
                        ShopwareThumbnail.ShopwareVersion = mdlShopwareRest.SWVersionInteger
                        ShopwareThumbnail.ArtNr = FTPArtikelID
                        ShopwareThumbnail.Dateiextension = BPStruktur.GET_Endung.ToLower()
                        ShopwareThumbnail.AlbumId = SW5AlbumID

                        ShopwareThumbnail.FTPRootfolder = FTPRootfolder
                        ShopwareThumbnail.Dateiname_mit_Endung = SW5BildnameImShopOhneEndung & "." & BPStruktur.GET_Endung.ToLower()
                        ShopwareThumbnail.Bildpfad_in_s_media = "" 'wird beim Löschen nicht abgefragt. Daher muss zuerst gesichert werden und dann gelöscht werden.
                        ShopwareThumbnail.MediaID = 0

                        If Not Shopware5_GenerateThumbnail(ShopwareThumbnail) Then
                            Meldung = "Fehler beim Erstellen der Thumbnails."
                            Protokoll.WriteErrorEntry(Meldung)
                            GoTo FTPFehlerLoeschen
                        End If

                    ElseIf mdlShopwareRest.SWVersionInteger >= 5000 And mdlShopwareRest.SWVersionInteger < 5100 Then
                        ShopwareThumbnail.ArtNr = FTPArtikelID
                        ShopwareThumbnail.ShopwareVersion = mdlShopwareRest.SWVersionInteger
                        ShopwareThumbnail.FTPRootfolder = FTPRootfolder
                        ShopwareThumbnail.AlbumId = SW5AlbumID
                        ShopwareThumbnail.Dateiname_mit_Endung = SW5BildnameImShopOhneEndung & "." & BPStruktur.GET_Endung.ToLower()
                        ShopwareThumbnail.Bildpfad_in_s_media = "" 'wird beim Löschen nicht abgefragt. Daher muss zuerst gesichert werden und dann gelöscht werden.
                        ShopwareThumbnail.MediaID = 0
                        ShopwareThumbnail.Dateiextension = BPStruktur.GET_Endung.ToLower()

                        If Not Shopware5_GenerateThumbnail(ShopwareThumbnail) Then

                            Meldung = "Fehler beim Erstellen der Thumbnails."
                            Protokoll.WriteErrorEntry(Meldung)
                            GoTo FTPFehlerLoeschen
                        End If

                    Else
                        If Shopware5_HashGetThumbnailCreate(SW5AlbumID) Then
                            ShopwareThumbnail.ArtNr = FTPArtikelID
                            ShopwareThumbnail.Bildpfad_in_s_media = FTPDateiOrderpfad
                            ShopwareThumbnail.FTPRootfolder = FTPRootfolder
                            ShopwareThumbnail.MediaID = FTPMediaID
                            ShopwareThumbnail.ShopwareVersion = mdlShopwareRest.SWVersionInteger
                            ShopwareThumbnail.AlbumId = SW5AlbumID
                            If Not Shopware5_GenerateThumbnail(ShopwareThumbnail) Then
                                Meldung = "Fehler beim Erstellen der Thumbnails."
                                Protokoll.WriteErrorEntry(Meldung)
                                GoTo FTPFehlerLoeschen
                            End If
                        End If
                    End If
                End If
            End If

FTPLoescheEintrag:


            ' The row is done, either uploaded or skipped, so it leaves the queue.
            SQL = "Delete from FTPQueue where FTPID='" & FBText(FTPID) & "';"
            FBExecuteSQLNonQuery(SQL, Nothing, "")
            'Sind wir gerade abgewürgt worden?
            If FTPWorker.CancellationPending Then
                e.Cancel = True
                'Ende der Warteschlange
                Exit Sub
            End If

            Continue Do
' Adding 1000 pushes the row behind all fresh entries, and the trigger's new CHANGETIME puts it
' behind older rows with the same PRIO.
FTPFehlerLoeschen:
            'Datensatz in der Dringlichkeit zurückstellen
            SQL = "update FTPQueue set prio = prio + 1000 where FTPID='" & FBText(FTPID) & "';"
            FBExecuteSQLNonQuery(SQL, Nothing, "")

            Protokoll.WriteEntryProcedure("Fehler beim Übertragen eine FTP Datensatzes zu Artikel: " & FTPArtikelID & " - der Datensatz wird zurückgestellt.", 999)
        Loop

        ' Releases the shared connection flag once the loop has ended.
        FB_EXECUTE = False

    End Sub

    ''' <summary>
    ''' Runs on the thread that started the worker, so the label can be updated directly. Aquamarine
    ''' marks an upload in progress, and an unexpected UserState is ignored.
    ''' </summary>
    Private Sub BGW_FTPQueueUpload_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGW_FTPQueueUpload.ProgressChanged
        'Thread sicher
        Dim p As New BGWProgress
        Try
            p = e.UserState
        Catch ex As Exception

        End Try
        Try
            Select Case p.Art
                Case BGWProgressArt.FORTSCHRITTSANZEIGE
                    CType(AnzeigeFormular, FrmAbgleich).lblFTPQueue_Count.Text = "Uploaddateien: " & p.Rekordanzahl.ToString '2022-03-14
                    CType(AnzeigeFormular, FrmAbgleich).lblFTPQueue_Count.BackColor = Color.Aquamarine
            End Select
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' An exception in DoWork, or any result other than 100 (such as 50 for no FTP connection),
    ''' shows an error dialog that closes after ten seconds. Cancellation is only logged, and result
    ''' 100 sets the count to 0 in green.
    ''' </summary>
    Private Sub BGW_FTPQueueUpload_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW_FTPQueueUpload.RunWorkerCompleted
        'Hier werden die Aufräumarbeiten durchgeführt
        If e.Error IsNot Nothing Then
            Meldung = "Ein Fehler ist beim Abarbeiten der FTP Warteschlange aufgetreten. Bitte wiederholen Sie den Vorgang mit PROTOKOLL und mailen das Protokoll zur Überprüfung an Allerex." & vbCrLf
            Meldung &= e.Error.Message
            Protokoll.WriteErrorEntry("BGW_FTPQueueUpload_RunWorkerCompleted: " & Meldung)
            FrmMessageboxTimer.MessageboxCloseTime = 10
            FrmMessageboxTimer.Messageboxmeldung = Meldung
            FrmMessageboxTimer.MessageboxTitel = "FEHLER"
            FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.OKButton
            FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
            FrmMessageboxTimer.ShowDialog()
        ElseIf e.Cancelled Then
            Protokoll.WriteEntry("BGW_FTPQUEUEUpload: ABBRUCH", 999)
        Else
            If e.Result = 100 Then
                CType(AnzeigeFormular, FrmAbgleich).lblFTPQueue_Count.Text = ("Uploaddateien: 0") '2022-03-14
                CType(AnzeigeFormular, FrmAbgleich).lblFTPQueue_Count.BackColor = Color.LightGreen
            Else

                Meldung = "Ein Fehler ist beim Abarbeiten der FTP Warteschlange aufgetreten. Bitte wiederholen Sie den Vorgang mit PROTOKOLL und mailen das Protokoll zur Überprüfung an Allerex." & vbCrLf

                Try
                    If Not IsNothing(e.Error.Message) Then
                        Meldung &= e.Error.Message
                    End If
                Catch ex As Exception

                End Try

                Protokoll.WriteErrorEntry("BGW_FTPQueueUpload_RunWorkerCompleted: " & Meldung)
                FrmMessageboxTimer.MessageboxCloseTime = 10
                FrmMessageboxTimer.Messageboxmeldung = Meldung
                FrmMessageboxTimer.MessageboxTitel = "FEHLER"
                FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.OKButton
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Ausrufezeichen
                FrmMessageboxTimer.ShowDialog()
            End If

        End If

    End Sub

    'Textwert für ein Firebird-SQL-Literal
    Private Function FBText(Wert As String) As String
        ' Doubles single quotes for a Firebird string literal, so "it's" becomes "it''s"; Nothing
        ' is passed through unchanged.
        If Wert Is Nothing Then Return Wert
        Return Wert.Replace("'", "''")
    End Function

    'Textwert für ein MySQL-Literal
    Private Function MySQLText(Wert As String) As String
        ' Escapes the value with the MySQL connector's EscapeString; Nothing is returned
        ' unchanged.
        If Wert Is Nothing Then Return Wert
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(Wert)
    End Function

End Module
