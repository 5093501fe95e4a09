' Clears the shop's cache on a background worker and reports the outcome to the sync form.
' Shopcache_leeren prepares credentials and starts the worker with a Silent flag. DoWork either
' calls a connector PHP script over HTTP (version numbers below 5000) or goes through the API
' helper (5000 and up). It stores 100, 99 or 0 in e.Result, which RunWorkerCompleted turns into a
' log entry, a green status row or a red error row. The API password, the API URL and the message
' text Meldung are module state shared with other code.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Web.HttpUtility
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports FirebirdSql.Data.FirebirdClient
Imports System.Management
Imports MySql.Data
Imports SautinSoft

Partial Module mdlSCSWFlex

    ''' <summary>
    ''' The password is looked up only while it is still empty, so later calls reuse the value
    ''' already loaded.
    ''' </summary>
    Sub Shopcache_leeren(Optional Silent As Boolean = False)
        'wenn API das Passwort aus der Datnbank holen
        If SWVersionInteger >= 5000 Then
            If ShopwareAPIPassword = "" Then
                ShopwareAPIPassword = FBHashGetProgrammParameter("APIPassword", FBProgramParameterType.PASSWORD)
            End If
        End If

        BGWShopcache_Leeren = New System.ComponentModel.BackgroundWorker
        BGWShopcache_Leeren.WorkerReportsProgress = True
        BGWShopcache_Leeren.WorkerSupportsCancellation = False

        If BGWShopcache_Leeren.IsBusy Then
            Try
                BGWShopcache_Leeren.Dispose()
            Catch ex As Exception

            End Try
            BGWShopcache_Leeren = New System.ComponentModel.BackgroundWorker
            BGWShopcache_Leeren.WorkerReportsProgress = True
            BGWShopcache_Leeren.WorkerSupportsCancellation = False
        End If
        ' Silent is passed as the worker argument and only decides whether success is reported as
        ' 100 (visible) or 99 (log only).
        BGWShopcache_Leeren.RunWorkerAsync(Silent)
    End Sub
    Private Sub BGWShopcache_Leeren_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWShopcache_Leeren.DoWork
        Dim FTPPfad As String = ""
        Dim StrFTPLogin As String = ""
        Dim BGW As New mdlAllgemein.BGWProgress
        Dim st As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
        ' e.Argument is an Object and is converted implicitly; it always holds the Boolean passed
        ' by Shopcache_leeren.
        Dim Silent As Boolean = e.Argument

        BGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
        BGW.DGVStatusmeldung = "Shopcache wird geleert..."
        ' Every progress report carries a BGWProgress object, but the ProgressChanged handler only
        ' unpacks it.
        st.ReportProgress(0, BGW)
        If SWVersionInteger < 5000 Then
            Dim FBCryptoFolder As String = FBHashGetProgrammParameter("FTPCRYPTOFOLDER", FBProgramParameterType.STRING)
            FTPPfad = FBHashGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING)
            ' A trailing slash is dropped from the shop address so the connector path is joined
            ' with a single slash, e.g. "…/shop/" becomes "…/shop/engine/connectors/scswflex/".
            If Microsoft.VisualBasic.Right(FTPPfad, 1) = "/" Then
                FTPPfad = Microsoft.VisualBasic.Left(FTPPfad, Len(FTPPfad) - 1)
            End If
            StrFTPLogin = FTPPfad
            If Microsoft.VisualBasic.Right(StrFTPLogin, 1) = "/" Then
                StrFTPLogin = StrFTPLogin & "engine/connectors/scswflex/"
            Else
                StrFTPLogin = StrFTPLogin & "/engine/connectors/scswflex/"
            End If
            ' The script name follows the version number, e.g. 4000 gives delete.cache4.php and
            ' 4200 gives delete.cache41.php, placed under the configured crypto folder.
            If SWVersionInteger < 4100 Then
                StrFTPLogin = StrFTPLogin & FBCryptoFolder & "/delete.cache4.php"
            ElseIf SWVersionInteger > 4099 And SWVersionInteger < 5000 Then
                'SW updated /delete.cache4.php Schnittstelle. Es werden nun /delete.cache41.php benötigt
                StrFTPLogin = StrFTPLogin & FBCryptoFolder & "/delete.cache41.php"
            Else
                StrFTPLogin = StrFTPLogin & FBCryptoFolder & "/delete.cache5.php"
            End If
            Protokoll.WriteEntry("Shopcache_leeren: " & StrFTPLogin, 999)
            Meldung = ""
            Dim strLogin As String = ""
            Try
                ' The HTTP GET returns the script's whole response body as a string, and that body
                ' is checked below.
                strLogin = ChilKatHTTP.QuickGetStr(StrFTPLogin)
            Catch ex As Exception
                ' Exceptions whose message contains "DIRECTORY NOT EMPTY" are neither logged nor
                ' copied into Meldung, yet still end with result 0.
                If InStr(ex.Message.ToUpper, "DIRECTORY NOT EMPTY") = 0 Then
                    strLogin = mdlAllgemein.Replacestr(strLogin, "<strong>", "")
                    strLogin = mdlAllgemein.Replacestr(strLogin, "</strong>", "")
                    strLogin = mdlAllgemein.Replacestr(strLogin, "</b>", "")
                    strLogin = mdlAllgemein.Replacestr(strLogin, "<b>", "")
                    strLogin = mdlAllgemein.Replacestr(strLogin, "<br />", "")

                    Meldung = "Ein Fehler ist aufgetreten bei Shopcache_leeren: " & vbCrLf & ex.Message & vbCrLf & strLogin & vbCrLf & StrFTPLogin
                    Protokoll.WriteEntry("Shopcache_leeren: " & Meldung, 999)
                    ' The log receives the full detail including the URL, while Meldung keeps only
                    ' the exception text for the status line.
                    Meldung = ex.Message
                End If
                BGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                BGW.DGVStatusmeldung = "Fehler bei Shopcache leeren: " & Meldung
                st.ReportProgress(0, BGW)
                e.Result = 0
                Exit Sub
            End Try
            ' A missing response is treated as failure and written to the error log with the
            ' requested URL.
            If IsNothing(strLogin) Then
                BGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                BGW.DGVStatusmeldung = "Fehler bei Shopcache leeren!"
                st.ReportProgress(0, BGW)
                mdlAllgemein.Protokoll.WriteErrorEntry("Fehler bei Shopcache leeren: " & StrFTPLogin)
                e.Result = 0
                Exit Sub
            Else
                ' Line breaks are removed so the response can be logged and shown on one line;
                ' only a response containing "success" (any case) counts as cleared.
                strLogin = strLogin.Replace(vbLf, "")
                strLogin = strLogin.Replace(vbCr, "")
                If strLogin.ToLower.Contains("success") = False Then
                    If Meldung = "" Then
                        If InStr(strLogin.ToUpper, "DIRECTORY NOT EMPTY") = 0 Then
                            strLogin = mdlAllgemein.Replacestr(strLogin, "<strong>", "")
                            strLogin = mdlAllgemein.Replacestr(strLogin, "</strong>", "")
                            strLogin = mdlAllgemein.Replacestr(strLogin, "</b>", "")
                            strLogin = mdlAllgemein.Replacestr(strLogin, "<b>", "")
                            strLogin = mdlAllgemein.Replacestr(strLogin, "<br />", "")

                            Meldung = "Ein Fehler ist aufgetreten bei Shopcache_leeren: " & vbCrLf & strLogin & vbCrLf & StrFTPLogin
                            Protokoll.WriteEntry("Shopcache_leeren: " & Meldung, 999)
                        End If
                    End If

                    ' Meldung is set to the cleaned response even when the log entry above was
                    ' skipped.
                    Meldung = strLogin
                    BGW.Art = mdlAllgemein.BGWProgressArt.DGVSTATUSMELDUNG
                    BGW.DGVStatusmeldung = "Fehler bei Shopcache leeren: " & Meldung
                    st.ReportProgress(0, BGW)
                    e.Result = 0
                    Exit Sub
                Else
                    If Silent = False Then
                        e.Result = 100
                    Else
                        e.Result = 99
                    End If
                    Exit Sub
                End If
            End If
        Else
            If ShopwareAPIUrl = "" Then
                FTPPfad = FBHashGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING)
                If Microsoft.VisualBasic.Right(FTPPfad, 1) = "/" Then
                    FTPPfad = Microsoft.VisualBasic.Left(FTPPfad, Len(FTPPfad) - 1)
                End If
                ' The API URL is derived once from the shop address when none is set, e.g.
                ' "…/shop/" gives "…/shop/api".
                ShopwareAPIUrl = FTPPfad & "/api"
            End If
            Dim Antwort As String = Shopware5_APICacheleeren_HTTP(ShopwareCacheAktionen.LÖSCHEN, ShopwareCacheBereich.HTTP)
            ' A response containing "!" counts as failure; unlike the HTTP path, no status message
            ' is reported here.
            If Antwort.Contains("!") Then
                e.Result = 0
                Exit Sub
            Else
                If Silent = False Then
                    e.Result = 100
                Else
                    e.Result = 99
                End If
                Exit Sub
            End If

        End If
    End Sub
    Private Sub BGWShopcache_Leeren_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWShopcache_Leeren.ProgressChanged
        Dim BGW As mdlAllgemein.BGWProgress = e.UserState
    End Sub
    Private Sub BGWShopcache_Leeren_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGWShopcache_Leeren.RunWorkerCompleted
        ' Any result other than 99 or 100, including 0, falls through to the error branch.
        Dim SilentMode As Integer = e.Result
        Select Case SilentMode
            Case 99
                Protokoll.WriteEntry("Shopcache wurde geleert (Silent)", 999)
            Case 100
                ' The status row is written only while frmAbgleich is open; otherwise a visible
                ' success leaves no trace.
                If mdlAllgemein.FormIsLoaded("frmAbgleich") Then
                    mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, "Shopcache wurde geleert", mdlLL_Felder.Meldungsfarbe.hellgrün)
                End If
            Case Else
                ' Exceptions while writing the error row are swallowed so the completion handler
                ' never throws.
                Try
                    If mdlAllgemein.FormIsLoaded("frmAbgleich") Then
                        mdlLL_Felder.Abgleich_DGVStatus_Eintragen(mdlLL_Felder.DGVStatustabelle.ARTIKEL, "Fehler beim Versuch den Shopcache zu leeren", mdlLL_Felder.Meldungsfarbe.rot)
                    End If
                Catch ex As Exception

                End Try
        End Select

    End Sub

End Module
