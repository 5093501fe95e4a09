' Tests and configures the FTP access that the program uses to put PHP helper scripts on the shop
' server and to transfer media. The test button validates the entered host, user, password, port
' and root folder, stores the form, connects through the shared ChilkatFTP connection, looks for
' the media folder and config.php, and then asks the shop for its version. The upload button is
' disabled when the form is shown and is enabled only by a successful test connection. The upload
' creates the connector folder chain below the root folder, uploads scripts from the local
' PHPSkripte folder, compares remote and local sizes and, if nothing set ErrorExists, runs the
' test again. When UseAPI is on and the detected version is 5600 or higher, the FTP buttons are
' disabled and the fields are neither loaded nor saved on close.
Imports System.IO

''' <summary>
''' The handlers share state only through the controls and through Meldung, SWVersionInteger and
''' ChilkatFTP, which are declared outside this class; they read the text boxes directly each time
''' instead of caching them.
''' </summary>
Public Class FrmEinstAllgFTP

    ''' <summary>
    ''' Runs validation, saving, connecting, the remote checks and the version read in that order;
    ''' any validation failure leaves through Exit Sub before anything is written or any connection
    ''' is opened.
    ''' </summary>
    Private Sub CmdFTPTest_Click(sender As Object, e As EventArgs) Handles cmdFTPTest.Click
        ' Stays empty when no root folder is entered, so the remote paths built below then start
        ' directly with "/media/" and "/config.php".
        Dim FTPRootfolder As String = ""
        Dim Shopadresse As String = ""

        'Mediafolder
        Dim Shopmediafolder As String = ""

        Dim PHPExistsMedia As Boolean = False
        Dim PHPExistsConfig As Boolean = False

        ' Receives the connection routine's return; the code treats an empty string as success and
        ' any other text as the error to display.
        Dim VerbindungsProtokollString As String = ""

        'Prüfen das hier keine Adresse mit ftp:// oder so davor steht:

        If txtFTPHostname.Text.Contains("://") Then
            ' A host that carries a protocol prefix such as "ftp://" or "http://" is rejected.
            Meldung = "Der FTP Hostname ist NUR die reine Adresse ohne ftp:// oder http:// - Anstelle des Namens können Sie auch die entsprechende IP Adresse eingeben."
            ' This check comes before the empty-field checks, so this message appears even when
            ' the user name or password are still missing.
            Protokoll.WriteEntry(Meldung, 999)
            MessageBox.Show(Meldung)
            Exit Sub
        End If
        'Formulardaten übertragen:
        If txtFTPUserID.Text = "" Then
            MessageBox.Show("Kein Hostbenutzername eingetragen.", "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If txtFTPPassword.Text = "" Then
            MessageBox.Show("Kein Hostkennwort eingetragen.", "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        If txtFTPPort.Text = "" Then
            MessageBox.Show("Keine Portnummer eingetragen.", "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If txtFTPHostname.Text = "" Then
            MessageBox.Show("Kein Hostname eingetragen.", "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        ' An empty root folder is allowed; a non-empty one must begin with "/" and must not end
        ' with "/" or "\": "/shop" passes, "shop" and "/shop/" are rejected.
        If txtFTPRootfolder.Text <> "" Then
            If Not txtFTPRootfolder.Text.StartsWith("/") Then
                MessageBox.Show("Der Rootfolder muss mit einem / Zeichen anfangen", "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' The LostFocus cleanup removes only one trailing slash, so input such as
                ' "/shop//" still reaches this check with a slash at the end.
                If txtFTPRootfolder.Text.EndsWith("/") Or txtFTPRootfolder.Text.EndsWith("\") Then
                    MessageBox.Show("Der Rootfolder darf nicht mit \ oder / enden", "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End If
        End If
        'Formulardaten sichern:
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)


        '1. Shopadresse ermitteln:
        Shopadresse = FBGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)

        Cursor.Current = Cursors.WaitCursor

        WriteZugangsdaten2Protokoll("")

        'Testen ob die Webseite verfügbar ist:

        lblFTPVerbindungMeldung.Visible = True
        ' Orange marks the attempt as in progress; later branches switch the label to pink on
        ' failure or to light green once a version has been read.
        lblFTPVerbindungMeldung.Text = "FTP Verbindung wird aufgebaut - Timeout: 30 Sekunden..."
        lblFTPVerbindungMeldung.Style.BackColor = Color.Orange

        'Wenn der root ordner eingetragen ist, diesen als FTPRootfolder verwenden:
        If txtFTPRootfolder.Text <> "" Then
            FTPRootfolder = txtFTPRootfolder.Text
        End If

        Cursor.Current = Cursors.WaitCursor
        ' Blocks the UI thread for the whole connection attempt; the result is evaluated only
        ' afterwards.
        VerbindungsProtokollString = ChilkatFtp_Verbindung_Aufbauen(True)
        Cursor.Current = Cursors.Default

        ' A non-empty return is the connection error; the Disconnect call sits in an empty Try so
        ' a half-open or already closed connection cannot raise out of the handler.
        If VerbindungsProtokollString <> "" Then
            lblFTPVerbindungMeldung.Text = "FEHLER beim Versuch die Verbindung zum FTP Server herzustellen." & vbNewLine & VerbindungsProtokollString
            lblFTPVerbindungMeldung.Style.BackColor = Color.LightPink
            Try
                ChilkatFTP.Disconnect()
            Catch ex As Exception
            End Try
        Else

            Meldung = "FTP Verbindung korrekt aufgebaut. Media Ordner wird geprüft."
            lblFTPVerbindungMeldung.Text = Meldung
            ' In this form, this is the only line that enables the upload button after Shown has
            ' disabled it, so an upload always follows a successful test connection.
            cmdPHPScriptUpload.Enabled = True
            ' Paths are joined by plain concatenation: with root "/shop" the checks target
            ' "/shop/media/" and "/shop/config.php".
            If Not ChilKatFTP_ExistsDir(FTPRootfolder & "/media/") Then
                PHPExistsMedia = False
            Else
                PHPExistsMedia = True
            End If

            If Not ChilkatFTP_ExistsFile(FTPRootfolder & "/config.php") Then
                PHPExistsConfig = False
            Else
                PHPExistsConfig = True
            End If


            'Wenn kein Crypto-Ordner eingetragen ist, einen neuen erstellen
            If txtFTPCryptoFolder.Text.Length = 0 Then
                ' PerformClick runs the generator handler; because the folder text is empty here,
                ' that handler skips its confirmation prompt.
                cmdFTPCryptoFolderGenerieren.PerformClick()
            End If

            Cursor.Current = Cursors.Default

            ' A missing media folder ends the test at this point, so the version is not read; the
            ' message treats it as a sign of a wrong root folder.
            If PHPExistsMedia = False Then
                Meldung = "Der Ordner " & vbNewLine
                Meldung = Meldung & FTPRootfolder & "/media" & vbNewLine
                Meldung = Meldung & "der auf dem FTP Server im Hauptverzeichnis vorhanden sein sollte kann nicht gefunden werden." & vbNewLine
                Meldung = Meldung & "Das ist meistens ein Zeichen dafür, dass der FTP-Rootfolder falsch ist." & vbNewLine
                Meldung = Meldung & "Der Ordner darf keinesfalls manuell angelegt werden - sondern die Einstellungen hier im ObveZo stimmen nicht!" & vbNewLine
                Meldung = Meldung & "Bitte prüfen Sie den Rootfolder !"
                Protokoll.WriteEntryProcedure(Meldung, 999)
                lblFTPVerbindungMeldung.Text = Meldung
                lblFTPVerbindungMeldung.Visible = True
                lblFTPVerbindungMeldung.Style.BackColor = Color.Pink
                MessageBox.Show(Meldung, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' A missing config.php only produces a warning: there is no Exit Sub, so the version
            ' read below still runs.
            If PHPExistsConfig = False Then
                Meldung = "Die Datei: " & vbNewLine
                Meldung = Meldung & FTPRootfolder & "/config.php" & vbNewLine
                Meldung = Meldung & "solle es eigentlich geben - normalerweise liegt die im Hauptverzeichnis vom Shop..."
                Meldung = Meldung & "Bitte prüfen Sie gegebenenfalls den Root-Folder, ob der wirklich passt und der Shop an dieser Stelle liegt..."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                lblFTPVerbindungMeldung.Text = Meldung
                lblFTPVerbindungMeldung.Visible = True
                lblFTPVerbindungMeldung.Style.BackColor = Color.Pink
                MessageBox.Show(Meldung, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            'Shopadresse für Aufruf in String kopieren:
            SWVersionInteger = 0
            ' SWVersionInteger is set to 0 just before this call, so a value of 4001 or less
            ' afterwards, including an untouched 0, is handled as a failed version read.
            Shopware5_APIGetVersion_HTTP()
            If SWVersionInteger <= 4001 Then
                ' One trailing "/" is cut from the shop address before the connector path is
                ' appended, which keeps the joined path free of a double slash.
                If Strings.Right(Shopadresse, 1) = "/" Then
                    Shopadresse = Strings.Left(Shopadresse, Len(Shopadresse) - 1)
                End If

                Dim Shopadressestring As String = Shopadresse

                If Strings.Right(Shopadressestring, 1) = "/" Then
                    Shopadressestring = Shopadressestring & "engine/connectors/scswflex/"
                Else
                    Shopadressestring = Shopadressestring & "/engine/connectors/scswflex/"
                End If

                ' The path ends in the crypto folder name and getVersion4.php, the same file that
                ' the upload handler places into that folder.
                Shopadressestring = Shopadressestring & txtFTPCryptoFolder.Text & "/getVersion4.php"


                Meldung = "FTP Verbindung korrekt aufgebaut - aber beim Versuch die Shopware Version auszulesen gab es ein Problem: " & vbNewLine
                Meldung = Meldung & "Laden Sie die PHP Dateien erneut hoch und prüfen Sie, ob die Shopadresse wirklich stimmt. (https anstatt http?)"
                lblFTPVerbindungMeldung.Text = Meldung
                lblFTPVerbindungMeldung.Visible = True
                lblFTPVerbindungMeldung.Style.BackColor = Color.Pink
                MessageBox.Show(Meldung, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Host, user and root folder are logged for diagnosis, while the password is
                ' written only as asterisks.
                Protokoll.WriteEntryProcedure("FTP: " & txtFTPHostname.Text, 999)
                Protokoll.WriteEntryProcedure("FTPUser: " & txtFTPUserID.Text, 999)
                Protokoll.WriteEntryProcedure("FTPPassword: ********", 999)
                Protokoll.WriteEntryProcedure("FTPRootfolder: " & txtFTPRootfolder.Text, 999)
            Else
                ' Reached only when a version above 4001 was read; the main form's status bar is
                ' refreshed and the label turns light green.
                FrmHauptForm.Statusbar_Eintragen()

                Meldung = "Shopwareversion: " & SWversionString & " gefunden - das zeigt, dass der FTP Zugriff korrekt funktioniert."
                lblFTPVerbindungMeldung.Text = Meldung
                lblFTPVerbindungMeldung.Visible = True
                lblFTPVerbindungMeldung.Style.BackColor = Color.LightGreen
            End If

            ' Logs whichever message the version branch left in Meldung, for success and failure
            ' alike.
            Protokoll.WriteEntryProcedure(Meldung, 999)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves on close only when the API notice is hidden; in API mode Shown never loads the fields,
    ''' so skipping the write keeps the stored values from being replaced by the contents of
    ''' unloaded controls.
    ''' </summary>
    Private Sub FrmEinstMySQL_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Formulardaten speichern:
        If LblUseAPI.Visible = False Then
            Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Replaces the crypto folder name, which is part of every remote script path, so after a new
    ''' name the test and the upload point at a different remote folder.
    ''' </summary>
    Private Sub CmdFTPCryptoFolderGenerieren_Click(sender As Object, e As EventArgs) Handles cmdFTPCryptoFolderGenerieren.Click
        If txtFTPCryptoFolder.Text.Length > 0 Then
            'Sicherheitsabfrage nachschieben:
            If MessageBox.Show("Ein Krypto-Ordner existiert bereits. Sicher, dass Sie einen neuen generieren wollen?", "Neuen Ordner generieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        ' ReadOnly is lifted only around the assignment, so the user cannot type a folder name by
        ' hand.
        txtFTPCryptoFolder.ReadOnly = False
        txtFTPCryptoFolder.Text = RandomNumberGenerator(25, "", 0)
        txtFTPCryptoFolder.ReadOnly = True

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Stores the form, then connects, checks the queue table, builds the remote folder chain and
    ''' uploads two groups of scripts; this order matters because the uploads target folders that
    ''' the chain creates.
    ''' </summary>
    Private Sub CmdPHPScriptUpload_Click(sender As Object, e As EventArgs) Handles cmdPHPScriptUpload.Click
        'Auf FTP Server verbinden:

        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)

        Dim FTPRootfolder As String = ""
        Dim Dateiliste As New List(Of String)
        Dim Verzeichnisliste As New List(Of String)
        Dim UploadResult As Chilkat_Upload_Result
        Dim UploadlocalFileSize As Long
        Dim Shopadresse As String = ""
        Dim FTPUploadLog As String
        Dim ErrorExists As Boolean = False

        '1. Shopadresse ermitteln:
        Shopadresse = FBGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING, "APPPARAMETER", Nothing)

        'Prüfen ob ein Crypto-Ordner eingetragen ist:
        If txtFTPCryptoFolder.Text.Length = 0 Then
            ' Without a crypto folder the last folder in the chain and every script path would end
            ' directly after "scswflex/", so the upload stops before connecting.
            Meldung = "ACHTUNG - bitte erst einen Crypto-Ordner generieren."
            MessageBox.Show(Meldung)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor


        ' Refresh repaints the form so that the changed button text is visible before the blocking
        ' work starts.
        cmdPHPScriptUpload.Text = "Moment..."
        Refresh()

        'Wenn der root ordner eingetragen ist, diesen als FTPRootfolder verwenden:
        If txtFTPRootfolder.Text <> "" Then
            FTPRootfolder = txtFTPRootfolder.Text
        End If

        'STEP 1 - Anmeldung am FTP Server:

        lblFTPVerbindungMeldung.Text = "Anmeldung läuft..."
        lblFTPVerbindungMeldung.Style.BackColor = Color.LightGreen

        Cursor.Current = Cursors.WaitCursor
        ' Uses the same connection routine as the test; a non-empty result is its error text and
        ' jumps to Ende with ErrorExists set.
        FTPUploadLog = ChilkatFtp_Verbindung_Aufbauen(True)
        Cursor.Current = Cursors.Default

        If FTPUploadLog <> "" Then
            lblFTPVerbindungMeldung.Text = "FEHLER beim Versuch die Verbindung zum FTP Server herzustellen." & vbNewLine & FTPUploadLog
            lblFTPVerbindungMeldung.Style.BackColor = Color.LightPink
            Try
                ChilkatFTP.Disconnect()
            Catch ex As Exception
            End Try
            ErrorExists = True
            GoTo Ende
        End If

        ' A False result from FTPBPQueueCheckTable stops the upload before any remote folder is
        ' checked.
        If Not FTPBPQueueCheckTable() Then
            Meldung = "Fehler beim erstellen der FTP QUEUE Tabelle --> Protokoll!"
            lblFTPVerbindungMeldung.Text = Meldung
            lblFTPVerbindungMeldung.Style.BackColor = Color.LightPink
            ErrorExists = True
            GoTo Ende
        End If

        '2. Prüfen ob die Ordnerstruktur angelegt ist:

        'Liste mit Unterverzeichnissen aufbauen und jeweils prüfen ob die existieren:
        Verzeichnisliste.Clear()
        'Wenn das hier nicht existiert - dann ist das Hauptverzeichnis falsch ausgefüllt
        'Dann kann natürlich auch kein Upload stattfinden...

        Verzeichnisliste.Add("/engine")
        ' Entries go from parent to child so that each folder is checked, and created if missing,
        ' after the folder that contains it; with root "/shop" the first check is "/shop/engine".
        Verzeichnisliste.Add("/engine/connectors")
        Verzeichnisliste.Add("/engine/connectors/scswflex")
        Verzeichnisliste.Add("/engine/connectors/scswflex/" & txtFTPCryptoFolder.Text)

        For Each Unterverzeichnis In Verzeichnisliste
            Meldung = "Ordner " & Unterverzeichnis & " wird geprüft und gegebenenfalls angelegt..."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            ' A folder that already exists is left untouched; only missing folders are created.
            If Not ChilKatFTP_ExistsDir(FTPRootfolder & Unterverzeichnis) Then
                Meldung = "Ordner " & Unterverzeichnis & " wurde nicht gefunden - er wird nun angelegt."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                ' Exceptions from CreateRemoteDir are caught and logged with LastErrorText; the
                ' second existence check, not the call itself, decides whether the upload goes on.
                Try
                    ChilkatFTP.CreateRemoteDir(FTPRootfolder & Unterverzeichnis)
                    Meldung = "Ordner " & Unterverzeichnis & " wurde erfolgreich angelegt."
                Catch ex As Exception
                    Meldung = "Fehler beim Anlegen vom Ordner: " & Unterverzeichnis & vbNewLine & ChilkatFTP.LastErrorText
                End Try
                Protokoll.WriteEntryProcedure(Meldung, 999)
                If Not ChilKatFTP_ExistsDir(FTPRootfolder & Unterverzeichnis) Then
                    'Ist das Verzeichnis nach dem guten Versuch immer noch nicht angelegt, dann hier abbrechen:
                    'Es darf nicht weitergemacht werden, wenn der Ordner nicht angelegt werden kann, den kann es dann keinesfalls geben...

                    Meldung = "Der Ordner: " & FTPRootfolder & Unterverzeichnis & " konnte nicht angelegt werden..." & vbNewLine
                    Meldung = Meldung & "Der Vorgang wird abgebrochen."
                    Protokoll.WriteErrorEntry(Meldung)
                    MessageBox.Show(Meldung)
                    ErrorExists = True
                    GoTo Ende
                End If
            End If
        Next

        'STEP 2 - PHP Script Wrapper hochladen:
        Dim ResourceFileName As String
        ' Compared below with the Long local size; both are byte counts of the same file.
        Dim ftpDateigroesse As Integer
        Dim SourceFile As String

        ' The first group goes into the crypto folder: five names are always listed, and
        ' resizeimage501.php is added only when it exists locally, so its absence is never
        ' reported.
        Dateiliste.Clear()

        Dateiliste.Add("delete.cache4.php")
        Dateiliste.Add("delete.cache41.php")
        Dateiliste.Add("getVersion4.php")
        Dateiliste.Add("getVersion56.php")
        Dateiliste.Add("resizesingleimage4.php")

        If File.Exists(CommonAppDataFolder & "\PHPSkripte\" & "resizeimage501.php") Then
            Dateiliste.Add("resizeimage501.php")
        End If

        For Each ResourceFileName In Dateiliste
            Meldung = ResourceFileName & " wird geprüft..."
            lblFTPVerbindungMeldung.Text = Meldung
            Protokoll.WriteEntry(Meldung, 10)


            SourceFile = CommonAppDataFolder & "\PHPSkripte\" & ResourceFileName

            ' A missing local file is shown and logged, then skipped without changing ErrorExists.
            If Not File.Exists(SourceFile) Then
                Meldung = "Es sollte eigentlich die Datei: " & SourceFile & " hochgeladen werden - diese Datei kann aber nicht gefunden werden."
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End If

            Try
                'Mit Overwrite = True arbeiten um alten cache zu löschen oder das neue Upload Skript auf den Server zu sichern:
                UploadResult = ChilkatFTP_Uploadfile(SourceFile, FTPRootfolder & "/engine/connectors/scswflex/" & txtFTPCryptoFolder.Text & "/" & ResourceFileName, True, True)
                ' Both existing and success count as uploaded; each is then confirmed by comparing
                ' the remote size with the local size.
                If UploadResult = Chilkat_Upload_Result.existing Or UploadResult = Chilkat_Upload_Result.success Then
                    Meldung = "Script: " & ResourceFileName & " erfolgreich hochgeladen."
                    'Zusätzlich noch Dateigröße prüfen:
                    ftpDateigroesse = ChilkatFTP_GetFileSize(FTPRootfolder & "/engine/connectors/scswflex/" & txtFTPCryptoFolder.Text & "/" & ResourceFileName)

                    UploadlocalFileSize = FileLen(CommonAppDataFolder & "\PHPSkripte\" & ResourceFileName)
                    ' A size mismatch lets the loop continue but marks the run as failed; for
                    ' example, 2048 bytes locally against 0 remotely logs both numbers.
                    If ftpDateigroesse <> UploadlocalFileSize Then
                        Meldung = "Fehler Script: " & ResourceFileName & " wurde hochgeladen hat aber falsche Dateigröße!"
                        Protokoll.WriteErrorEntry("PHP Datei hochgeladen aber: die Dateigröße lokal ist: " & UploadlocalFileSize.ToString & " - die Dateigröße auf dem FTP ist: " & ftpDateigroesse.ToString)
                        ErrorExists = True
                    End If

                Else
                    Meldung = "Fehler Script: " & ResourceFileName & " konnte nicht hochgeladen werden!"
                    ErrorExists = True
                End If

                ' The label gets the short message, while the log also receives the full remote
                ' path.
                lblFTPVerbindungMeldung.Text = Meldung
                Meldung = Meldung & vbNewLine & FTPRootfolder & "/engine/connectors/scswflex/" & txtFTPCryptoFolder.Text & "/" & ResourceFileName
                Protokoll.WriteEntryProcedure(Meldung, 999)
            Catch ex As Exception
                ' An exception sets ErrorExists, and the For Each then moves on to the next file.
                Meldung = "FEHLER: Script: " & ResourceFileName & " konnte nicht hochgeladen werden." & vbNewLine & ex.Message
                lblFTPVerbindungMeldung.Text = Meldung
                Meldung = Meldung & vbNewLine & FTPRootfolder & "/engine/connectors/scswflex/" & txtFTPCryptoFolder.Text & "/" & ResourceFileName
                Meldung = Meldung & vbNewLine & "Es wird nicht weiter versucht Scriptdateien hochzuladen."
                Protokoll.WriteErrorEntry("PHPScriptUpload:" & Meldung)
                ErrorExists = True
            End Try

        Next


        'FrontendControler prüfen und gegebenenfalls DeliveryService

        Dateiliste.Clear()

        ' The second group targets the Frontend controllers folder below the root instead of the
        ' crypto folder, and it is uploaded with False as the third argument.
        Dateiliste.Add("CSGenerateThumnailsFromMediaID.php")
        Dateiliste.Add("CSOrderStatusChangeTrigger.php")

        For Each ResourceFileName In Dateiliste
            Meldung = ResourceFileName & " wird geprüft..."
            lblFTPVerbindungMeldung.Text = Meldung
            Protokoll.WriteEntry(Meldung, 10)

            SourceFile = CommonAppDataFolder & "\PHPSkripte\" & ResourceFileName

            If Not File.Exists(SourceFile) Then
                Meldung = "Es sollte eigentlich die Datei: " & SourceFile & " hochgeladen werden - diese Datei kann aber nicht gefunden werden."
                MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Protokoll.WriteErrorEntry(Meldung)
                Continue For
            End If

            Try
                UploadResult = ChilkatFTP_Uploadfile(SourceFile, FTPRootfolder & "/engine/Shopware/Controllers/Frontend/" & ResourceFileName, False, True)
                ' In this group only a size mismatch sets ErrorExists; a failed result or an
                ' exception changes the message and the log but not the final outcome.
                If UploadResult = Chilkat_Upload_Result.existing Or UploadResult = Chilkat_Upload_Result.success Then
                    Meldung = "Script: " & ResourceFileName & " erfolgreich hochgeladen."
                    'Zusätzlich noch Dateigröße prüfen:
                    ftpDateigroesse = ChilkatFTP_GetFileSize(FTPRootfolder & "/engine/Shopware/Controllers/Frontend/" & ResourceFileName)
                    UploadlocalFileSize = FileLen(SourceFile)
                    If ftpDateigroesse <> UploadlocalFileSize Then
                        Meldung = "Fehler Script: " & ResourceFileName & " wurde hochgeladen hat aber falsche Dateigröße!"
                        Protokoll.WriteErrorEntry("PHP Datei hochgeladen aber: die Dateigröße lokal ist: " & UploadlocalFileSize.ToString & " - die Dateigröße auf dem FTP ist: " & ftpDateigroesse.ToString)
                        ErrorExists = True
                    End If

                Else
                    Meldung = "Fehler Script: " & ResourceFileName & " konnte nicht hochgeladen werden!"
                End If

                lblFTPVerbindungMeldung.Text = Meldung
                Meldung = Meldung & vbNewLine & FTPRootfolder & "/engine/Shopware/Controllers/Frontend/" & ResourceFileName
                Protokoll.WriteEntryProcedure(Meldung, 999)
            Catch ex As Exception
                Meldung = "FEHLER: Script: " & ResourceFileName & " konnte nicht hochgeladen werden." & vbNewLine & ex.Message
                lblFTPVerbindungMeldung.Text = Meldung
                Meldung = Meldung & vbNewLine & FTPRootfolder & "/engine/Shopware/Controllers/Frontend/" & ResourceFileName
                Meldung = Meldung & vbNewLine & "Es wird nicht weiter versucht Scriptdateien hochzuladen."
                Protokoll.WriteErrorEntry("PHPScriptUpload:" & Meldung)
            End Try
        Next

        ' When no version above 4001 is known yet, a fresh read is tried so that the frontend
        ' check below can decide based on it.
        If SWVersionInteger <= 4001 Then
            'In neueren 5.6 Versionen gibt es den engine dir nicht auf oberster Ebene im FTP
            'd.h. falls die version nicht stimmt ermitteln ob softwarekonform/kompatibel

            Shopware5_APIGetVersion_HTTP()
        End If
        'Wenn das Shopware Frontend nicht gefunden wird, dann Fehler
        'Bei neueren 5.6 Versionen gibt es den Ordner engine nicht auf oberster Ebene
        If (SWVersionInteger >= 5600 Or SWVersionInteger <= 4001) AndAlso Not SW_FrontEndCheck() Then
            ' The frontend check runs only for 5600 and above or when no version was read; values
            ' from 4002 to 5599 skip it.
            ErrorExists = True
        End If
        Meldung = "Alles abgearbeitet."
        lblFTPVerbindungMeldung.Text = Meldung
        Cursor.Current = Cursors.Default
        ' The final colour is pink, with a pointer to the log, when any step set ErrorExists, and
        ' light green otherwise.
        If ErrorExists Then
            lblFTPVerbindungMeldung.Style.BackColor = Color.LightPink
            Meldung = "Fehler - Siehe Protokoll!"
            lblFTPVerbindungMeldung.Text = Meldung
            Meldung = "Es gab Fehler beim Upload der PHP Dateien - ein Abgleich der Artikel mit dem Shop wird nicht funktionieren." & vbNewLine
            Meldung = Meldung & "Prüfen Sie das Protokoll und kontaktieren Sie gegebenenfalls Allerex."
            MessageBox.Show(Meldung)
            Protokoll.WriteErrorEntry(Meldung)
        Else
            lblFTPVerbindungMeldung.Style.BackColor = Color.LightGreen
        End If
Ende:
        ' Ende is also reached after a failed connection, a failed queue check or a folder that
        ' could not be created. In those cases ErrorExists is True.
        cmdPHPScriptUpload.Text = "hochladen"
        Cursor.Current = Cursors.Default

        ' The test then runs again, which shows the shop version once the uploads are done.
        ' It does not run after those early failures.
        If Not ErrorExists Then cmdFTPTest.PerformClick()

    End Sub

    ''' <summary>
    ''' Normalizes the root folder when the field loses focus: a lone "/" or "\" becomes empty,
    ''' backslashes turn into "/", and one trailing "/" is removed, so "\shop\" becomes "/shop".
    ''' </summary>
    Private Sub TxtFTPRootfolder_LostFocus(sender As Object, e As EventArgs) Handles txtFTPRootfolder.LostFocus
        'Der Ordner darf nicht mit / enden:

        If txtFTPRootfolder.Text = "/" Or txtFTPRootfolder.Text = "\" Then
            txtFTPRootfolder.Text = ""
        End If

        ' The replacement runs before the trailing check, so a trailing "\" is removed as well.
        txtFTPRootfolder.Text = Replacestr(txtFTPRootfolder.Text, "\", "/")

        If txtFTPRootfolder.Text.EndsWith("/") Then
            txtFTPRootfolder.Text = Strings.Left(txtFTPRootfolder.Text, txtFTPRootfolder.Text.Length - 1)
        End If
    End Sub

    Sub MediaFolderMeldung()
        Dim ftproot As String

        Meldung = "Aus obigen Einstellungen ergeben sich folgende Ordner: " & vbNewLine

        ftproot = txtFTPRootfolder.Text

        If txtFTPRootfolder.Text.Length > 0 Then
            Meldung = Meldung & "Bilder: " & "http://" & txtFTPHostname.Text & txtFTPRootfolder.Text & "/media/image" & vbNewLine
            Meldung = Meldung & "PDF: " & "http://" & txtFTPHostname.Text & ftproot & "/media/pdf" & vbNewLine
        Else
            Meldung = Meldung & "Bilder: " & "http://" & txtFTPHostname.Text & "/media/image" & vbNewLine
            Meldung = Meldung & "PDF: " & "http://" & txtFTPHostname.Text & "/media/pdf" & vbNewLine
        End If


        lblMediaFolder.Text = Meldung

    End Sub



    ''' <summary>
    ''' Both text handlers rebuild the preview on every change, so it always shows the current host
    ''' and root.
    ''' </summary>
    Private Sub TxtFTPHostname_TextChanged(sender As Object, e As EventArgs) Handles txtFTPHostname.TextChanged
        MediaFolderMeldung()
    End Sub

    Private Sub TxtFTPRootfolder_TextChanged(sender As Object, e As EventArgs) Handles txtFTPRootfolder.TextChanged
        MediaFolderMeldung()
    End Sub

    ''' <summary>
    ''' Opens the FTP browser form and copies the connection fields into it after Show; the timeout
    ''' field is always set to "30000" instead of a value taken from this form.
    ''' </summary>
    Private Sub CmdFTPBrowser_Click(sender As Object, e As EventArgs) Handles cmdFTPBrowser.Click
        FrmChilkatFTPBrowser.Show()
        FrmChilkatFTPBrowser.txtFTPHostname.Text = txtFTPHostname.Text
        FrmChilkatFTPBrowser.txtFTPPASSWORD.Text = txtFTPPassword.Text
        FrmChilkatFTPBrowser.txtFTPPort.Text = txtFTPPort.Text
        FrmChilkatFTPBrowser.txtFTPUSERID.Text = txtFTPUserID.Text
        FrmChilkatFTPBrowser.chkFTPPassiv.Checked = chkFTPPassiv.Checked
        FrmChilkatFTPBrowser.ComboFTPSSL.Text = comboftpssl.Text
        FrmChilkatFTPBrowser.TxtFTPTimeOut.Text = "30000"

    End Sub


    ''' <summary>
    ''' API mode needs both the UseAPI parameter and an SWVersionInteger of 5600 or more; the
    ''' version is not read in this handler, so a value of 0 leads to the FTP branch.
    ''' </summary>
    Private Sub FrmEinstAllgFTP_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Wenn die Anwendung mit API nutzt, dann hier alles deaktivieren:
        If CBool(FBGetProgrammParameter("UseAPI", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) And SWVersionInteger >= 5600 Then
            Protokoll.WriteEntry("Erkannte Shopware Version: " & SWVersionInteger.ToString() & " API ist eingeschaltet - keine FTP Einstellungen notwendig.", 999)
            LblUseAPI.Visible = True
            LblUseAPI.BringToFront()
            cmdFTPBrowser.Enabled = False
            cmdFTPCryptoFolderGenerieren.Enabled = False
            cmdFTPTest.Enabled = False
            cmdPHPScriptUpload.Enabled = False

        Else
            Protokoll.WriteEntry("Erkannte Shopware Version: " & SWVersionInteger.ToString() & " API ist ausgeschaltet oder Version zu alt - Übertragung der Medien muss über FTP erfolgen.", 999)
            LblUseAPI.Visible = False
            cmdFTPBrowser.Enabled = True
            cmdFTPCryptoFolderGenerieren.Enabled = True
            cmdFTPTest.Enabled = True
            ' Stored values are loaded before the defaults below, so the defaults only fill fields
            ' that come back as zero or empty.
            Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
            Protokoll.WriteEntry("Modul Einstellungen FTP wurde aufgerufen", 999)
            ' Zero retry attempts or zero wait seconds are raised to 1, and empty combo boxes get
            ' "ohne" for SSL and "FTP" for the protocol.
            If NUDFTPRetryConnectAttempt.Value = 0 Then
                NUDFTPRetryConnectAttempt.Value = 1
            End If
            If nudFTPRetryConnectWaitTimeInSeconds.Value = 0 Then
                nudFTPRetryConnectWaitTimeInSeconds.Value = 1
            End If
            If comboftpssl.Text = "" Then
                comboftpssl.Text = "ohne"
            End If
            If ComboFTPProtocol.Text = "" Then
                ComboFTPProtocol.Text = "FTP"
            End If

            'PHPScriptUpload immer erstmal deaktivieren:
            cmdPHPScriptUpload.Enabled = False

        End If
    End Sub

End Class
