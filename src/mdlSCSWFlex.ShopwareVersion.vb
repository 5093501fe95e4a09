' Determines the shop's software version by fetching a small PHP script from the shop over HTTP.
' The answer is normalised into a four-digit number held in module-level state (SWVersionInteger,
' SWversionString), and a changed version is recorded in the program parameters. SW_FrontEndCheck
' reads that stored number: from 5600 on, it downloads frontend.xml over FTP and inserts two
' controller service registrations if they are missing. It then renames the remote original,
' uploads the patched copy and verifies the upload by comparing file sizes. SW_PluginVorhanden
' reports whether all four database tables of a named plugin exist.
Imports System.IO


Partial Module mdlSCSWFlex


    ''' <summary>
    ''' Tries getVersion56.php first and getVersion4.php second; if both fail, it falls back to
    ''' "4.0.0"/4000. A valid answer is scaled to four digits, and a change against the stored
    ''' SWVERSION parameter is announced and persisted.
    ''' </summary>
    Public Sub Get_SW_Version()

        Dim ShopURL As String = ""
        Dim FTPCryptoFolder As String = ""
        Dim SWDateiAdresse As String = ""
        Dim SWVersionAntwort As String = ""

        ' Used as an "attempt failed" flag rather than as a version marker: it is set on each
        ' failed fetch and reset before the second attempt and before the result is used.
        Dim SWVersion4 As Boolean = False   ' In Shopware 4 gibt es kein getVersion56.php

        Dim Fehlermeldung As String = ""

        ' A version already read above 4000 is kept, so repeated calls cost no HTTP request; the
        ' fallback value 4000 does not pass this test, so a failed read is retried on the next
        ' call.
        If SWVersionInteger > 4000 Then Exit Sub

        ShopURL = CType(FBGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), String)
        FTPCryptoFolder = CType(FBGetProgrammParameter("FTPCRYPTOFOLDER", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), String)
        ' Only one trailing slash is removed, so the test just below takes its first branch only
        ' when the parameter ended in two slashes.
        If Right(ShopURL, 1) = "/" Then ShopURL = Left(ShopURL, Len(ShopURL) - 1)

        ' --> Shopwareversion auslesen, aber noch kein Protokolleintrag, da der Versionsstand
        '     Auch danach noch nicht feststeht
        SWDateiAdresse = ShopURL
        If Right(SWDateiAdresse, 1) = "/" Then
            SWDateiAdresse = SWDateiAdresse & "engine/connectors/scswflex/"
        Else
            SWDateiAdresse = SWDateiAdresse & "/engine/connectors/scswflex/"
        End If


        ' Ab Shopware 5.6 wird der Aufruf anders gemacht - wir probieren zuerst, ob der neue geht...
        SWDateiAdresse = SWDateiAdresse & FTPCryptoFolder & "/getVersion56.php"

        ' Meldung is module-level state shared with other routines; it is cleared here so that
        ' later text is not appended to an older message.
        Meldung = ""

        ' The HTTP object must be unlocked and initialised before QuickGetStr is used, both here
        ' and in the second attempt.
        ChilkatHTTP_Unlock_and_initialize()
        IsIde()
        Try
            ' A transport failure throws into the Catch, while a reachable server that returns an
            ' error page or empty body arrives here as text and is judged by the length test
            ' below.
            SWVersionAntwort = ChilKatHTTP.QuickGetStr(SWDateiAdresse)
        Catch ex As Exception
            SWVersion4 = True
            ' Bei allen anderen Versionen geht's mit dem neuen Befehl los.
            ' Wenn der nicht geht, dann kann das Plugin fehlen --> getVersion4.php wird dann eingesetzt.
            Meldung = "Ein Fehler ist aufgetreten: " & ex.Message & " beim Versuch die Shopwareversion auszulesen." & vbNewLine
            Meldung = Meldung & ChilKatHTTP.LastErrorText
            Protokoll.WriteEntry(Meldung, 999)
            Protokoll.WriteEntry("Geprüft wurde mit dem Befehl: " & SWDateiAdresse, 999)
            SWVersionAntwort = ""
        End Try
        ' An answer counts as valid only when it is non-null and its trimmed length is 1 to 8
        ' characters; for example, "5.7.19" (6 characters) passes, while an empty body or any
        ' longer page text triggers the fallback request.
        If IsNothing(SWVersionAntwort) Then
            SWVersion4 = True
        Else
            If SWVersionAntwort.Trim.Length = 0 Or SWVersionAntwort.Trim.Length > 8 Then SWVersion4 = True
        End If

        ' Wenn nicht geklappt hat - dann mit getVersion4.php nachfragen
        If SWVersion4 Then
            ' Reset so that only the outcome of the getVersion4.php request decides whether the
            ' fallback values are used.
            SWVersion4 = False
            SWDateiAdresse = ShopURL
            If Right(SWDateiAdresse, 1) = "/" Then
                SWDateiAdresse = SWDateiAdresse & "engine/connectors/scswflex/"
            Else
                SWDateiAdresse = SWDateiAdresse & "/engine/connectors/scswflex/"
            End If
            SWDateiAdresse = SWDateiAdresse & FTPCryptoFolder & "/getVersion4.php"
            Try
                SWVersionAntwort = ChilKatHTTP.QuickGetStr(SWDateiAdresse)
            Catch ex As Exception
                Meldung = "Ein Fehler ist aufgetreten: " & ex.Message & " beim Versuch die Shopwareversion auszulesen." & vbNewLine
                Meldung = Meldung & ChilKatHTTP.LastErrorText
                Protokoll.WriteEntry(Meldung, 999)
                Protokoll.WriteEntry("Geprüft wurde mit dem Befehl: " & SWDateiAdresse, 999)
                ' Fehlermeldung is filled only here, so the hints below reflect only the second
                ' request. If that request returned empty or over-long text without throwing,
                ' Fehlermeldung stays empty and neither hint is added.
                Fehlermeldung = ex.Message
                SWVersionAntwort = ""
            End Try
            If IsNothing(SWVersionAntwort) Then
                SWVersion4 = True
            Else
                If SWVersionAntwort.Trim.Length = 0 Or SWVersionAntwort.Trim.Length > 8 Then SWVersion4 = True
            End If
        End If

        If SWVersion4 Then

            ' Die Shopwareversion kann nicht aus dem Shop gelesen werden - wahrscheinlich kein Zugriff
            SWVersion4 = False
            SWVersionAntwort = ""
            Meldung = "Kann Versionsstand der Software nicht laden. "
            ' The 404 and connection texts are matched as substrings of the exception message, so
            ' each hint appears only when that wording is part of the message.
            If InStr(Fehlermeldung, "404") > 0 Then
                Meldung = Meldung & vbNewLine & "Bitte erst die PHP Scripte hochladen (Einstellungen -> FTP) "
            End If
            If InStr(Fehlermeldung, "Die Verbindung mit dem Remoteserver kann nicht hergestellt werden.") > 0 Then
                Meldung = Meldung & vbNewLine & "Entweder ist die Internetverbindung gestört oder der Webshop HTTP Server ist nicht gestartet."
            End If
            Meldung = Meldung & vbNewLine & Fehlermeldung
            Protokoll.WriteErrorEntry(Meldung)
            Protokoll.WriteErrorEntry(SWDateiAdresse)

            ' These fallback values are what the check on "4.0.0" below relies on to leave before
            ' the stored version is compared, so a failed read never overwrites SWVERSION.
            SWversionString = "4.0.0"
            SWVersionInteger = 4000
        Else
            SWversionString = SWVersionAntwort.Trim
            ' Line breaks inside the answer are removed as well as at its ends, so a script that
            ' prints the version over several lines still yields one string.
            SWversionString = SWversionString.Replace(vbNewLine, "").Trim

            Protokoll.WriteEntry("Dieser Shopware Versionsstand wurde empfangen: " & SWversionString, 999)

            Try
                ' If StripAlpha's result cannot be assigned to the integer, 1000 is used, which
                ' the scaling below turns into 4000.
                SWVersionInteger = StripAlpha(SWversionString)
            Catch ex As Exception
                SWVersionInteger = 1000
            End Try

            ' The three tests cascade to reach four digits: 5 becomes 5000, 56 becomes 5600, 562
            ' becomes 5620, and a four-digit value such as 5719 passes through unchanged.
            If SWVersionInteger < 10 Then SWVersionInteger = SWVersionInteger * 1000
            If SWVersionInteger < 100 Then SWVersionInteger = SWVersionInteger * 100
            If SWVersionInteger < 1000 Then SWVersionInteger = SWVersionInteger * 10
            ' Exactly 1000, whether from the Catch above or from an answer of 1 scaled by 1000, is
            ' mapped to the Shopware 4 value 4000.
            If SWVersionInteger = 1000 Then SWVersionInteger = 4000
            Protokoll.WriteEntry("Get_SW_Version: " & SWVersionInteger.ToString & ", " & SWversionString, 999)
            ' The field-assignment defaults are adjusted only after a version was actually
            ' received, never on the fallback path.
            SCSWFlex_Feldzuweisungen_Vorgaben_Anpassen()
        End If


        '
        ' Anschließend prüfen wir, ob die Versionsnummer sich geändert hat
        '
        Dim DBSWVersion As String = FBGetProgrammParameter("SWVERSION", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' On the fallback path this only fills Meldung and leaves, so the stored version,
        ' PrecheckOK and DBSYNCDATUM stay untouched.
        If SWversionString = "4.0.0" Then
            ' Die Shopwareversion kann nicht aus dem Shop gelesen werden - wahrscheinlich kein Zugriff
            Meldung = "Die Shopwareversion kann nicht ausgelesen werden - " &
                  "wahrscheinlich kein Zugriff auf den Shop möglich - " &
                  "Bitte prüfen Sie die FTP und MYSQL Einstellungen - " &
                  "laden Sie in den FTP Einstellungen die PHP Dateien neu hoch - " &
                  "kontaktieren Sie Allerex, falls Sie anhand der Anleitung keine Lösung finden."
            Exit Sub
        End If

        ' The empty-string test keeps a blank result from being stored as a new version; on a real
        ' change the message box blocks until the user confirms, and then three parameters are
        ' written.
        If (DBSWVersion <> SWversionString) And SWversionString <> "" Then
            Meldung = "Die bisherige Version vom Shopware Shop war: " & DBSWVersion & vbNewLine
            Meldung = Meldung & "Die neue Version ist die: " & SWversionString & vbNewLine
            Meldung = Meldung & "Bei den Feldzuweisungen müssen die Zielfelder neu eingelesen und gegebenenfalls neu zugewiesen werden!" & vbNewLine
            Protokoll.WriteErrorEntry(Meldung)
            MessageBox.Show(Meldung)
            ' Neuen Versionsstand festschreiben
            FBSetProgrammParameter("SWVERSION", FBProgramParameterType.STRING, SWversionString, "APPPARAMETER", Nothing)
            ' Clearing PrecheckOK and resetting DBSYNCDATUM makes the stored state no longer count
            ' as checked for the new version.
            FBSetProgrammParameter("PrecheckOK", FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
            FBSetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, CDate("01.01.1900"), "APPPARAMETER", Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when no change is needed or the patched file was uploaded with a matching size.
    ''' Every failure jumps to Pruefung_Ende, which logs instructions for making the change by hand
    ''' whenever the result is False. It depends on SWVersionInteger having been set by
    ''' Get_SW_Version.
    ''' </summary>
    Public Function SW_FrontEndCheck() As Boolean
        Dim frontendxmlPfadName As String = ""
        Dim NeuefrontendxmlPfadName As String = ""
        Dim ChilkatFTPMeldung As String = ""

        Dim FTPRootfolder As String
        Dim frontendFileSize As Integer = 0
        Dim SourceFileSize As Long = 0

        Dim SWFrontEndCheck As Boolean = False

        FTPRootfolder = StringNOTDBNull(FBGetProgrammParameter("FTPRootfolder", FBProgramParameterType.STRING, "APPPARAMETER", Nothing), "")

        ' Versions below 5600 need no registration, so True is returned without opening an FTP
        ' connection.
        If SWVersionInteger < 5600 Then
            SWFrontEndCheck = True
            GoTo Pruefung_Ende
        End If

        ' An empty string from the connect helper means success; any text is the error
        ' description.
        ChilkatFTPMeldung = ChilkatFtp_Verbindung_Aufbauen(True)
        If ChilkatFTPMeldung <> "" Then
            Meldung = "FEHLER beim Versuch die Verbindung zum FTP Server herzustellen." & vbNewLine & ChilkatFTPMeldung
            Protokoll.WriteErrorEntry(Meldung)
            Try
                ' Disconnect errors are swallowed because the connection may never have been
                ' established.
                ChilkatFTP.Disconnect()
            Catch ex As Exception

            End Try
            SWFrontEndCheck = False
            GoTo Pruefung_Ende
        End If

        If Not ChilKatFTP_ExistsDir(FTPRootfolder & "/engine/Shopware/Components/DependencyInjection/Controllers/") Then
            Meldung = "Der Ordner: " & FTPRootfolder & "/engine/Shopware/Components/DependencyInjection/Controllers kann nicht gefunden werden."
            Protokoll.WriteErrorEntry(Meldung)
            SWFrontEndCheck = False
            GoTo Pruefung_Ende
        End If

        frontendxmlPfadName = FTPRootfolder & "/engine/Shopware/Components/DependencyInjection/Controllers/frontend.xml"
        ' The local working copy is deleted first so that the download writes a fresh file; a
        ' missing file or a failed delete is ignored.
        NeuefrontendxmlPfadName = CommonAppDataFolder & "\TEMP_ARTIKEL\frontend.xml"

        Try
            File.Delete(NeuefrontendxmlPfadName)
        Catch ex As Exception

        End Try
        If Not ChilkatFTP.GetFile(frontendxmlPfadName, NeuefrontendxmlPfadName) Then
            Try
                Protokoll.WriteErrorEntry(ChilkatFTP.LastErrorText)
            Catch ex As Exception

            End Try
            SWFrontEndCheck = False
            GoTo Pruefung_Ende
        End If
        '
        ' Die Datei ist bereits heruntergeladen. Nun also abändern.
        '
        Dim BenötigteEinfügung As Boolean = False

        Dim Vortext As String
        Dim xmlText As String
        Dim NeuxmlText As String

        Dim Nachtext As String

        xmlText = My.Computer.FileSystem.ReadAllText(NeuefrontendxmlPfadName)

        ' Presence is tested with the exact opening tag text, so an entry that differs in spacing
        ' or attribute order counts as missing and would be inserted a second time.
        If Not xmlText.Contains("<service id=""shopware_controllers_frontend_csgeneratethumnailsfrommediaid"" class=""Shopware_Controllers_Frontend_CSGenerateThumnailsFromMediaID"">") Then
            If Not xmlText.Contains("</services>") Then
                Meldung = "Es scheint sich nicht um eine gültige XML Datei zu handeln - bitte kontaktieren Sie Allerex."
                Protokoll.WriteErrorEntry(Meldung)
                SWFrontEndCheck = False
                GoTo Pruefung_Ende
            End If


            ' InStr is 1-based and finds the first "</services>"; with "<a></services>" it returns
            ' 4, so Vortext is "<a>" and Nachtext is "</services>", and the new service block
            ' lands directly before the closing tag.
            Vortext = Left(xmlText, InStr(xmlText, "</services>") - 1)
            Nachtext = Mid(xmlText, InStr(xmlText, "</services>"))
            NeuxmlText = Vortext

            NeuxmlText = NeuxmlText & vbNewLine
            NeuxmlText = NeuxmlText & "        <service id=""shopware_controllers_frontend_csgeneratethumnailsfrommediaid"" class=""Shopware_Controllers_Frontend_CSGenerateThumnailsFromMediaID"">" & vbNewLine
            NeuxmlText = NeuxmlText & "            <tag name=""shopware.controller"" module=""frontend"" controller=""csgeneratethumnailsfrommediaid""/>" & vbNewLine
            NeuxmlText = NeuxmlText & "        </service>" & vbNewLine & vbNewLine

            NeuxmlText = NeuxmlText & Nachtext

            ' Und abspeichern.
            My.Computer.FileSystem.WriteAllText(NeuefrontendxmlPfadName, NeuxmlText, False)
            BenötigteEinfügung = True
        End If


        ' The file is read again so that the second insertion builds on the text already written
        ' by the first one.
        xmlText = My.Computer.FileSystem.ReadAllText(NeuefrontendxmlPfadName)

        ' Uses the same split-and-insert steps as the first service, now for the order status
        ' controller.
        If Not xmlText.Contains("<service id=""shopware_controllers_frontend_csorderstatuschangetrigger"" class=""Shopware_Controllers_Frontend_CSOrderStatusChangeTrigger"">") Then
            If Not xmlText.Contains("</services>") Then
                Meldung = "Es scheint sich nicht um eine gültige XML Datei zu handeln - bitte kontaktieren Sie Allerex."
                Protokoll.WriteErrorEntry(Meldung)
                SWFrontEndCheck = False
                GoTo Pruefung_Ende
            End If

            Vortext = Left(xmlText, InStr(xmlText, "</services>") - 1)
            Nachtext = Mid(xmlText, InStr(xmlText, "</services>"))
            NeuxmlText = Vortext

            NeuxmlText = NeuxmlText & vbNewLine
            NeuxmlText = NeuxmlText & "        <service id=""shopware_controllers_frontend_csorderstatuschangetrigger"" class=""Shopware_Controllers_Frontend_CSOrderStatusChangeTrigger"">" & vbNewLine
            NeuxmlText = NeuxmlText & "            <tag name=""shopware.controller"" module=""frontend"" controller=""csorderstatuschangetrigger""/>" & vbNewLine
            NeuxmlText = NeuxmlText & "        </service>" & vbNewLine & vbNewLine

            NeuxmlText = NeuxmlText & Nachtext

            ' Und abspeichern.
            My.Computer.FileSystem.WriteAllText(NeuefrontendxmlPfadName, NeuxmlText, False)
            BenötigteEinfügung = True

        End If

        ' Nothing is renamed or uploaded when both entries were already present.
        If BenötigteEinfügung Then
            ' Umbenennen, wenn sie auf dem FTP nicht schon so heißt
            If ChilkatFTP_ExistsFile(frontendxmlPfadName) Then
                ' A failed rename sets the result to False but does not stop the upload; a later
                ' upload with matching size sets the result back to True.
                If Not ChilKatFTP_RenameFile(frontendxmlPfadName, FTPRootfolder & "/engine/Shopware/Components/DependencyInjection/Controllers/frontend_org_scswflex.xml") Then
                    Meldung = "Es gab einen Fehler die frontend.xml Datei in frontendorg_scswflex.xml umzubenennen." & vbNewLine
                    Meldung = Meldung & "Die Datei befindet sich hier: " & vbNewLine
                    Meldung = Meldung & FTPRootfolder & "/engine/Shopware/Components/DependencyInjection/Controllers/"
                    Protokoll.WriteErrorEntry(Meldung)
                    SWFrontEndCheck = False
                End If
            End If

            If ChilkatFTP_Uploadfile(NeuefrontendxmlPfadName, frontendxmlPfadName, True, False) = Chilkat_Upload_Result.error Then
                Meldung = "Ein Fehler ist aufgetreten beim Versuch eine Datei hochzuladen: " & ChilkatFTP.LastErrorText & vbNewLine
                Meldung = Meldung & "Quelldatei: " & NeuefrontendxmlPfadName & " - Zieldatei: " & frontendxmlPfadName & vbNewLine
                Meldung = Meldung & "Die Original Datei: frontend.xml wurde umbenannt und befindet sich hier:" & vbNewLine
                Meldung = Meldung & FTPRootfolder & "/engine/Shopware/Components/DependencyInjection/Controllers/frontend_org_scswflex.xml"
                Protokoll.WriteErrorEntry(Meldung)
                SWFrontEndCheck = False
            Else

                ' Auf unterschiedliche Dateigröße prüfen
                frontendFileSize = ChilkatFTP_GetFileSize(frontendxmlPfadName)
                ' The remote size and the local byte count are compared as a plain equality check
                ' for a complete upload.
                SourceFileSize = FileLen(NeuefrontendxmlPfadName)
                If frontendFileSize <> SourceFileSize Then
                    ' This appends to whatever Meldung already holds, which may be the rename
                    ' error from above.
                    Meldung = Meldung & "Quelldatei: " & NeuefrontendxmlPfadName & " - Zieldatei: " & frontendxmlPfadName & vbNewLine
                    Protokoll.WriteErrorEntry(Meldung & "Datei hochgeladen aber: die Dateigröße lokal ist: " & SourceFileSize.ToString &
                                          " - die Dateigröße auf dem FTP ist: " & frontendFileSize.ToString)
                    SWFrontEndCheck = False
                Else
                    Protokoll.WriteEntry("Der notwendige Eintrag zum Registrieren der SCSWFlex PHP Dateien in der frontend.xml Datei wurde gemacht.", 999)
                    SWFrontEndCheck = True
                End If
            End If
        Else
            Meldung = "Die notwendigen Werte für ShopConnectFlex sind bereits in der XML Datei vorhanden."
            ' Both entries already existed, so the unchanged remote file is left as it is.
            Protokoll.WriteEntryProcedure(Meldung, 999)
            SWFrontEndCheck = True
        End If

Pruefung_Ende:
        ' Runs for every False result, including early exits, and logs the exact XML the user must
        ' add by hand.
        If Not SWFrontEndCheck Then
            Meldung = "Hintergrundinformation: " & vbNewLine
            Meldung = Meldung & "Seit Shopware 5.6 müssen alle PHP Scripte, die über das Frontend abrufbar sind - wie beispielsweise unsere Scripte zum Generieren der Thumbnailbilder - im System 'registriert' werden." & vbNewLine
            Meldung = Meldung & "Aus Sicherheitsgründen ist ein Starten dieser PHP Dateien sonst nicht möglich." & vbNewLine
            Meldung = Meldung & "Hier gibt es die zu ändernde frontend.xml Datei: " & vbNewLine
            Meldung = Meldung & FTPRootfolder & "/engine/Shopware/Components/DependencyInjection/Controllers/frontend.xml" & vbNewLine
            Meldung = Meldung & "Die Anpassungen in dieser Datei sehen so aus (Das muss zusätzlich in der Datei enthalten sein)" & vbNewLine
            Meldung = Meldung & "        <service id=""shopware_controllers_frontend_csgeneratethumnailsfrommediaid"" class=""Shopware_Controllers_Frontend_CSGenerateThumnailsFromMediaID"">" & vbNewLine
            Meldung = Meldung & "            <tag name=""shopware.controller"" module=""frontend"" controller=""csgeneratethumnailsfrommediaid""/>" & vbNewLine
            Meldung = Meldung & "        </service>" & vbNewLine
            Meldung = Meldung & "        <service id=""shopware_controllers_frontend_csorderstatuschangetrigger"" class=""Shopware_Controllers_Frontend_CSOrderStatusChangeTrigger"">" & vbNewLine
            Meldung = Meldung & "            <tag name=""shopware.controller"" module=""frontend"" controller=""csorderstatuschangetrigger""/>" & vbNewLine
            Meldung = Meldung & "        </service>" & vbNewLine & vbNewLine

            Meldung = Meldung & "Die Anpassungen können auch manuell vorgenommen werden - das ShopConnectFlex prüft das Vorhandensein der ersten Zeile in der frontend.xml Datei." & vbNewLine
            Protokoll.WriteErrorEntry("FrontEnd.XML_Check: " & Meldung)

        End If

        Return SWFrontEndCheck
    End Function

    ''' <summary>
    ''' Pluginname is upper-cased, so matching is case-insensitive, and it must not be Nothing
    ''' because ToUpper is called on it. Names other than BUNDLE and LIVESHOPPING return False
    ''' without any log entry.
    ''' </summary>
    Public Function SW_PluginVorhanden(Pluginname As String) As Boolean
        ' Wenn das Plugin vorhanden ist und verwendbar, wird TRUE sonst false zurückgegeben.
        ' Diese Funktion prüft nicht, ob das Plugin aktiviert ist.
        Dim Bereit As Boolean = False

        Select Case Pluginname.ToUpper

            Case "BUNDLE"
                ' The tables are checked one after another, and only the first missing table is
                ' logged; later tables are not queried once one is absent.
                If MySQLExistsTable("s_articles_bundles") Then
                    If MySQLExistsTable("s_articles_bundles_articles") Then
                        If MySQLExistsTable("s_articles_bundles_prices") Then
                            If MySQLExistsTable("s_articles_bundles_stint") Then
                                Bereit = True
                                Protokoll.WriteEntry("Pluginprüfung: alle Tabellen für das Plugin BUNDLE sind vorhanden.", 10)
                            Else
                                Protokoll.WriteEntry("Pluginprüfung: Tabelle s_articles_bundles_stint nicht vorhanden --> Modul Bundle nicht vorhanden.", 10)
                            End If
                        Else
                            Protokoll.WriteEntry("Pluginprüfung: Tabelle s_articles_bundles_prices nicht vorhanden --> Modul Bundle nicht vorhanden.", 10)
                        End If
                    Else
                        Protokoll.WriteEntry("Pluginprüfung: Tabelle s_articles_bundles_articles nicht vorhanden --> Modul Bundle nicht vorhanden.", 10)
                    End If
                Else
                    Protokoll.WriteEntry("Pluginprüfung: Tabelle s_articles_bundles nicht vorhanden --> Modul Bundle nicht vorhanden.", 10)
                End If

            Case "LIVESHOPPING"
                ' Uses the same nested order as BUNDLE; Bereit becomes True only when all four
                ' Liveshopping tables exist.
                If MySQLExistsTable("s_articles_lives") Then
                    If MySQLExistsTable("s_articles_live_customer_groups") Then
                        If MySQLExistsTable("s_articles_live_prices") Then
                            If MySQLExistsTable("s_articles_live_stint") Then
                                Bereit = True
                                Protokoll.WriteEntry("Pluginprüfung: alle Tabellen für das Plugin LIVESHOPPING sind vorhanden.", 10)
                            Else
                                Protokoll.WriteEntry("Pluginprüfung: Tabelle s_articles_live_stint nicht vorhanden --> Modul Liveshopping nicht vorhanden.", 10)
                            End If
                        Else
                            Protokoll.WriteEntry("Pluginprüfung: Tabelle s_articles_live_prices nicht vorhanden --> Modul Liveshopping nicht vorhanden.", 10)
                        End If
                    Else
                        Protokoll.WriteEntry("Pluginprüfung: Tabelle s_articles_live_customer_groups nicht vorhanden --> Modul Liveshopping nicht vorhanden.", 10)
                    End If
                Else
                    Protokoll.WriteEntry("Pluginprüfung: Tabelle s_articles_lives nicht vorhanden --> Modul Liveshopping nicht vorhanden.", 10)
                End If

        End Select

        Return Bereit
    End Function

End Module
