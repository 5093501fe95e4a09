' Handles program shutdown, keeps the MySQL connection alive during the run, and builds the
' Firebird connection settings from an optional INI file. Mysql_CheckTableState lets one caller at
' a time ping and, if needed, rebuild the shared MySQLVerbindung. It uses a flag guarded by a lock
' object, and other callers wait for that flag. It reads its MySQL settings through
' FBHashGetProgrammParameter. FB_Database_Connectionstring fills the shared FBcsb and FBserver,
' using either a network server or an embedded database file. Programm_beenden writes the final
' log entry, releases resources and ends the process.
Option Explicit On
Option Strict On

Imports FirebirdSql.Data.FirebirdClient
Imports PureComponents.TextControl
Imports System.ComponentModel
Imports System.Threading

Imports MySql.Data.MySqlClient


Imports System.Management

Partial Module mdlSCSWFlex


    ''' <summary>
    ''' Declared WithEvents so event handlers can bind to it with a Handles clause.
    ''' </summary>
    Public WithEvents BGWShopcache_Leeren As New ComponentModel.BackgroundWorker
    Public LL_Define_Fields_LastField As String
    ''' <summary>
    ''' True while one caller of Mysql_CheckTableState is pinging or reconnecting; later callers
    ''' wait in 10 ms steps until it is cleared.
    ''' </summary>
    Public MySQL_CheckTableState_InBearbeitung As Boolean
    ''' <summary>
    ''' Guards the test-and-set of the busy flag, so two threads cannot both see False and both go
    ''' on.
    ''' </summary>
    Private ReadOnly MySQL_CheckTableState_Lock As New Object

    Public Sub Programm_Abbruch()
    End Sub


    ''' <summary>
    ''' Es wird eine Programm beenden - Routine ausgeführt, die angemeldete Sessions löscht.
    ''' Es werden dann die Login Maske und der Splashscreen geschlossen und das Programm beendet.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Programm_beenden()


        ' The log entry is written and the log closed first, and the message names an automatic
        ' shutdown when AutomaticShutDownCounter is above zero.
        If Protokollfunktion = True Then
            ' Protokoll - Eintrag
            If AutomaticShutDownCounter > 0 Then
                Meldung = "Das Programm wird automatisch beendet."
            Else
                Meldung = "Das Programm wurde beendet."
            End If
            Protokoll.WriteEntry(Meldung, 999)
            Protokoll.Close()
        End If


        Try
            ' Clears the stored ComputerName only when it matches this machine's name, ignoring
            ' case, so a name recorded by another computer stays; any error is swallowed so
            ' shutdown goes on.
            If FBGetProgrammParameter("ComputerName", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString.ToUpper() = My.Computer.Name.ToUpper Then
                FBSetProgrammParameter("ComputerName", mdlFBDatenbank.FBProgramParameterType.STRING, "", "APPPARAMETER", Nothing)
            End If
        Catch ex As Exception
        End Try

        Try
            ' Disconnect and Dispose sit in separate Try blocks, so a failing disconnect does not
            ' skip the dispose.
            ChilkatFTP.Disconnect()
        Catch ex As Exception
        End Try

        Try
            ChilkatFTP.Dispose()
        Catch ex As Exception
        End Try

        ' After this the forms are closed and End stops the process at once, so nothing placed
        ' after End will run.
        BPAPP_ComObject_loeschen(True)

        ' login Dialog schließen
        FrmLogin.Close()
        ' Splashscreen beenden
        frmSplashScreen.Close()

        End

    End Sub

    ''' <summary>
    ''' Es wird die Verbindung zu MySQL während der Programmlaufzeit geprüft.
    ''' </summary>
    ''' <returns>Boolean ob Verbindung besteht</returns>
    Public Function Mysql_CheckTableState() As Boolean
        Dim mysqlConnected As Boolean

        ' Spin-wait that claims the busy flag; leaving the loop with Exit Do also leaves the
        ' SyncLock block, which releases the lock.
        Do
            SyncLock MySQL_CheckTableState_Lock
                If MySQL_CheckTableState_InBearbeitung = False Then
                    MySQL_CheckTableState_InBearbeitung = True
                    Exit Do
                End If
            End SyncLock
            Threading.Thread.Sleep(10)
        Loop

        ' The Try opens only after the flag is claimed, so its Finally clears a flag this call
        ' really owns.
        Try
LOOPCHECK:
        Dim Ping As Boolean
        ' Jumping back to LOOPCHECK runs this initializer again, so each restart counts attempts
        ' from zero.
        Dim Versuche As Integer = 0

        ' Example: two failed pings and then a successful one give Versuche 3 and Ping True, so
        ' the result is connected; five failures stop the loop with Ping False.
        If Not IsNothing(MySQLVerbindung) Then
            Meldung = ""
            If MySQLVerbindung.State = ConnectionState.Open Then
                Do
                    Try
                        Ping = MySQLVerbindung.Ping
                    Catch ex As Exception
                    End Try
                    Versuche += 1

                    ' Keep pinging until a ping succeeds or five attempts have been counted; a
                    ' ping that throws is counted too.
                    If Ping = False And Versuche < 5 Then
                    Else

                        Exit Do
                    End If
                    Threading.Thread.Sleep(10)
                    ' If the connection closes between pings, checking restarts from the label
                    ' with a fresh attempt count.
                    If MySQLVerbindung.State = ConnectionState.Closed Then GoTo LOOPCHECK
                Loop

                If Ping = False Then
                    mysqlConnected = False
                Else
                    mysqlConnected = True
                End If

            ElseIf MySQLVerbindung.State = ConnectionState.Connecting Then
                ' While the connection is still opening, wait 10 ms and look at its state again.
                Threading.Thread.Sleep(10)
                GoTo LOOPCHECK
            Else
                ' Any other state, such as Closed or Broken, counts as not connected and leads to
                ' a reconnect.
                mysqlConnected = False
            End If
        Else
            mysqlConnected = False
        End If

        If Not mysqlConnected Then

            ' Whether to connect through SSH is passed on to MySQLConnectToDatabase.
            Dim usessh As Boolean = CType(FBHashGetProgrammParameter("SSHUse", mdlFBDatenbank.FBProgramParameterType.BOOLEAN), Boolean)

            Try
                ' geschlossen oder zuerst schließen
                If Not IsNothing(MySQLVerbindung) AndAlso MySQLVerbindung.State <> ConnectionState.Closed Then
                    ' Close, dispose, release and recreate each have their own Try, so one failure
                    ' does not stop the next step.
                    MySQLVerbindung.Close()
                End If
            Catch ex As Exception
            End Try

            Try
                If Not IsNothing(MySQLVerbindung) Then
                    MySQLVerbindung.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If Not IsNothing(MySQLVerbindung) Then
                    MySQLVerbindung = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                MySQLVerbindung = New MySql.Data.MySqlClient.MySqlConnection
            Catch ex As Exception
            End Try


            ' This variable holds the MySQLDatabase value, which becomes the database name. The
            ' port is read as a string and cast to Integer, so a non-numeric value throws here;
            ' Finally still clears the flag.
            Dim mysqlhost As String = CType(mdlFBDatenbank.FBHashGetProgrammParameter("MySQLDatabase", mdlFBDatenbank.FBProgramParameterType.STRING), String)
            Dim mysqlserver As String = CType(mdlFBDatenbank.FBHashGetProgrammParameter("MySQLServerIP", mdlFBDatenbank.FBProgramParameterType.STRING), String)
            Dim mysqlbenutzer As String = CType(mdlFBDatenbank.FBHashGetProgrammParameter("MySQLUserID", mdlFBDatenbank.FBProgramParameterType.STRING), String)
            Dim mysqlpasswort As String = CType(mdlFBDatenbank.FBHashGetProgrammParameter("MySQLPassword", mdlFBDatenbank.FBProgramParameterType.PASSWORD), String)
            Dim mysqlport As Integer = CType(mdlFBDatenbank.FBHashGetProgrammParameter("MySQLPort", mdlFBDatenbank.FBProgramParameterType.STRING), Integer)

            ' A new builder replaces the shared Mysqlcsb on every reconnect.
            Mysqlcsb = New MySqlConnectionStringBuilder

            Mysqlcsb.Database = mysqlhost
            Mysqlcsb.Server = mysqlserver
            Mysqlcsb.UserID = mysqlbenutzer
            Mysqlcsb.Password = mysqlpasswort
            Mysqlcsb.Port = CType(mysqlport, UInt32)

            Mysqlcsb.ConnectionTimeout = 30 ' Timeout Connection
            Mysqlcsb.AllowBatch = True
            Mysqlcsb.AllowUserVariables = True
            Mysqlcsb.AllowZeroDateTime = True
            ' With pooling off, closing really ends the physical connection, so a reconnect opens
            ' a fresh one rather than reusing a pooled one.
            Mysqlcsb.Pooling = False
            Mysqlcsb.DefaultCommandTimeout = 50 ' Timeout for Command
            Mysqlcsb.SslMode = MySqlSslMode.Preferred
            Mysqlcsb.CharacterSet = "utf8"

            ' neue Verbindung
            Dim Errorstring As String = MySQLConnectToDatabase(Mysqlcsb, usessh)
            ' An empty string from MySQLConnectToDatabase means success. Either outcome is logged,
            ' and the result is set by assigning to the function name.
            If Errorstring <> "" Then
                Errorstring = "Neues Verbinden hat nicht geklappt." & vbNewLine & Errorstring
                Errorstring = Errorstring & vbNewLine & " Verbindung war geschlossen - Neuverbindung hat nicht geklappt mit: " & mysqlhost & " - " & mysqlserver & " - " & mysqlbenutzer & mysqlport.ToString
                Protokoll.WriteEntryProcedure(Errorstring, 999)
                Application.DoEvents()
                Mysql_CheckTableState = False
            Else
                Errorstring = "Neues Verbinden zur MySQL Datenbank hat geklappt."
                Protokoll.WriteEntryProcedure(Errorstring, 999)
                Application.DoEvents()
                Mysql_CheckTableState = True
            End If
        Else
            ' A ping succeeded, so the existing connection is kept.
            Mysql_CheckTableState = True
        End If
        Finally
            ' Cleared on every path, including errors, so that waiting callers can
            ' continue.
            MySQL_CheckTableState_InBearbeitung = False
        End Try
    End Function

    ''' <summary>
    ''' Datenbank Connectionstring bilden
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FB_Database_Connectionstring()
        ' FBcsb is replaced on every call, so no setting from an earlier run carries over.
        FBcsb = New FbConnectionStringBuilder

        'Datenbank auf Netzwerk
        Dim Dateipfad As String = CommonAppDataFolder & "\Datenbank\ObveZo.INI"
        Dim FBServerType As String = ""
        Dim FBServerAlias As String = ""
        ' The SYSDBA password comes from the INI file's FBPassword entry; without one the server's
        ' standard password is used.
        Dim FBPassword As String = "masterkey"

        ' Without the INI file the embedded database is used, and the server lookup is skipped.
        If Not System.IO.File.Exists(Dateipfad) Then
            FBServerType = "EMBEDDED"
            Protokoll.WriteEntryProcedure("Datenbankzugriff erfolgt über Embedded Database", 999)
            GoTo weiterprüfung
        End If

        Dim inizugriff As New INIAccess

        ' FBserver is a shared module field, read from the Database section of the INI file.
        FBserver = inizugriff.INIRead(Dateipfad, "Database", "FBServer", "")
        FBServerAlias = inizugriff.INIRead(Dateipfad, "Database", "DATABASEALIAS", "")
        FBPassword = inizugriff.INIRead(Dateipfad, "Database", "FBPassword", FBPassword)

        ' An INI file with an empty FBServer entry also falls back to the embedded database.
        If FBserver = "" Then
            FBServerType = "EMBEDDED"
            Protokoll.WriteEntryProcedure("Ini Datei gefunden - aber kein Datenbankserver hinterlegt. Datenbankzugriff erfolgt über Embedded Database", 999)
            GoTo weiterprüfung
        End If

        Try
            ' Pings with a 250 ms timeout. A failed ping or an exception shows a message and calls
            ' Programm_Abbruch; once that returns, flow still reaches the SERVER assignment below.
            If Not My.Computer.Network.Ping(FBserver, 250) Then
                Meldung = "Der FBSERVER: " & FBserver & " kann nicht angepingt werden - evtl. besteht kein Zugriff auf den Rechner." & vbNewLine & "Prüfen Sie die INI Datei."
                Protokoll.WriteErrorEntry("FB_Database_Connectionstring: " & Meldung)
                ' The box has only an OK button, so closing it in any way returns OK.
                If MessageBox.Show(Meldung, "FBSERVER nicht erreichbar.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions), False) = DialogResult.OK Then
                    Programm_Abbruch()
                End If
            End If
        Catch ex As Exception
            Meldung = "Der FBSERVER: " & FBserver & " kann nicht angepingt werden - evtl. besteht kein Zugriff auf den Rechner." & vbNewLine & "Prüfen Sie die INI Datei."
            Protokoll.WriteErrorEntry("FB_Database_Connectionstring: " & Meldung)
            If MessageBox.Show(Meldung, "FBSERVER evtl. nicht erreichbar.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2, CType(0, MessageBoxOptions), False) = DialogResult.OK Then
                Programm_Abbruch()
            End If

        End Try

        FBServerType = "SERVER"


weiterprüfung:

        ' In the IDE the alias is always ObveZo. Otherwise the INI alias is used, or ObveZo when
        ' that is empty.
        If FBServerType = "SERVER" Then
            If IsIde() Then
                FBServerAlias = "ObveZo"
            Else
                If FBServerAlias = "" Then
                    FBServerAlias = "ObveZo"
                End If
            End If
            FBcsb.Database = FBServerAlias
            FBcsb.ServerType = FirebirdSql.Data.FirebirdClient.FbServerType.Default
            FBcsb.DataSource = FBserver.ToString
            ' Port 3050 is fixed, whatever the INI file says.
            FBcsb.Port = 3050
            FBcsb.Charset = "NONE"
            FBcsb.ConnectionLifeTime = 30 ' Timeout Zeit ---> Haarnadelkurve für Reconnect
            FBcsb.Pooling = False

            Meldung = "Datenbankserver: " & FBserver & " - Alias: " & FBServerAlias
            Protokoll.WriteEntryProcedure(Meldung, 999)

        Else
            ' Embedded mode opens the local ObveZo.FDB file in the Datenbank folder under
            ' CommonAppDataFolder.
            FBcsb.Database = CommonAppDataFolder & "\Datenbank\ObveZo.FDB"

            FBcsb.ServerType = FirebirdSql.Data.FirebirdClient.FbServerType.Embedded 'Local Datenbank als Embedded 

            FBcsb.Pooling = False

            Meldung = "Embedded Datenbank wird verwendet."
            FBcsb.Charset = "NONE"
            Protokoll.WriteEntryProcedure(Meldung, 999)

        End If

        ' Both modes log in as SYSDBA with the password from the INI file, or the fallback, and
        ' use SQL dialect 3.
        FBcsb.UserID = "SYSDBA"
        FBcsb.Password = FBPassword
        FBcsb.Dialect = 3



    End Sub


End Module
