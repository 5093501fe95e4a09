' Settings form for the SSH tunnel, MySQL connection and API access, whose field values are loaded
' from and saved to the "APPPARAMETER" parameter store through Pure_Formularfelder_Laden and
' Pure_Formularfelder_Schreiben. The connection is checked as a chain of five button steps: SSH
' tunnel, MySQL server, chosen database, SCSWFlex table and API. A passing step paints its
' controls LightGreen and unlocks the next button, and a failing step paints LightPink. Those
' background colors are also the state the steps read from each other, so changing a color changes
' control flow. Each step's failure branch unchecks the auto-connect box, whose handler resets the
' whole form; when that box is checked on opening, the Shown handler runs the chain by itself.
Imports ObveZo.mdlAllgemein
Imports ObveZo.mdlMySQLDatenbank
Imports ObveZo.mdlSCSWFlex

Public Class FrmEinstAllgMySQL

    ''' <summary>
    ''' Masks the passwords, saves all fields, then reads the two retry settings back from the store
    ''' into the shared MySQLRetryConnect values, with 0 passed as the IntegerNotDBNull fallback.
    ''' The save must come first, or the shared values would get the previously stored settings.
    ''' </summary>
    Private Sub FrmEinstMySQL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SetPassWordChar()
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
        MySQLRetryConnectAttempt = IntegerNotDBNull(FBGetProgrammParameter("MySQLRetryConnectAttempt", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing), 0)
        MySQLRetryConnectWaitTimeInSeconds = IntegerNotDBNull(FBGetProgrammParameter("MySQLRetryConnectWaitTimeInSeconds", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing), 0)
    End Sub

    ''' <summary>
    ''' Left empty; all setup runs in the Shown handler once the form is visible.
    ''' </summary>
    Private Sub FrmEinstMySQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Auto-connect toggle: checking locks every input group and button, and unchecking unlocks
    ''' them and resets all test states through Grundinitialisierung. Call order matters:
    ''' MySQLEinschalten resets Cmd2 after SSHEinschalten has set it, SCSWFlexTabelleEinschalten
    ''' then overrides Cmd4, and Grundinitialisierung finally derives Cmd1 and Cmd2 from chkSSHUse
    ''' again. Both branches go through SSHEinschalten, which calls
    ''' ChilkatSSHTunnel_Verbindung_Trennen, so toggling always drops the tunnel.
    ''' </summary>
    Private Sub ChkMYSQLAutoConnectOnOpenSettings_CheckedChanged(sender As Object, e As EventArgs) Handles chkMYSQLAutoConnectOnOpenSettings.CheckedChanged
        If chkMYSQLAutoConnectOnOpenSettings.Checked Then
            'in dem Fall alle Buttons und Eingabefelder deaktivieren
            SSHEinschalten(False)
            MySQLEinschalten(False)
            SCSWFlexTabelleEinschalten(False)
            APIEinschalten(False)
        Else
            'ansonsten entsperren (wenn der Schalter gerade weg genommen wurde)
            SSHEinschalten(True)
            MySQLEinschalten(True)
            SCSWFlexTabelleEinschalten(True)
            APIEinschalten(True)
            Grundinitialisierung()
            ' The box stays disabled from here until Cmd5_APIPrüfen_Click succeeds and enables it
            ' again, so auto-connect can only be switched back on after a full passing chain.
            ' Every step's failure branch unchecks the box, which lands here and wipes the form
            ' before that step writes its own error state.
            chkMYSQLAutoConnectOnOpenSettings.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored fields, closes any open MySQL connection and resets every step, so each
    ''' visit to the form starts untested.
    ''' </summary>
    Private Sub FrmEinstAllgMySQL_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Protokoll.WriteEntry("Modul Einstellungen MySQL wurde aufgerufen", 999)
        SetPassWordChar()
        Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)
        ' dann alle Buttons freischalten und die Textfelder aktivieren
        Grundinitialisierung()
        ' Closing here forces the MySQL steps to reconnect; the MySQLVerbindung object itself
        ' stays assigned.
        If Not IsNothing(MySQLVerbindung) Then
            MySQLVerbindung.Close()
        End If

        ' diverse Vorgaben hier permanent eintragen
        If NUDMySQLRetryConnectAttempt.Value = 0 Then NUDMySQLRetryConnectAttempt.Value = 1
        ' A stored 0 in either retry setting is raised to 1, and the raised value is written back
        ' when the form closes.
        If nudMySQLRetryConnectWaitTimeInSeconds.Value = 0 Then nudMySQLRetryConnectWaitTimeInSeconds.Value = 1

        ' Auto-connect run: each step handler is called directly, and the next one runs only if
        ' the previous step left its indicator LightGreen. DoEvents and Refresh let colors and
        ' protocol texts paint between steps. Calling a handler directly ignores the button's
        ' Enabled state, so the color check is the only gate.
        If chkMYSQLAutoConnectOnOpenSettings.Checked Then
            ' Button für das Einschalten des Autoconnects an sich
            chkMYSQLAutoConnectOnOpenSettings.Enabled = True
            ' also auf jeden Fall den Startknopf für die Abfolge nicht deaktivieren
            If chkSSHUse.Checked Then
                ' durchtesten aller Verbindung. Die Check_xx Prozeduren dienen gleichzeitig zum persönlichen durchsteppe der Verbindung
                Cmd1_SSHTunnelConnectiontest_Click(Nothing, Nothing)
            Else
                ' Without SSH the tunnel step counts as passed, so the check below goes on to the
                ' MySQL server test.
                Me.LblSSHTunnelzustand.BackColor = Color.LightGreen
            End If
            Application.DoEvents()
            Me.Refresh()
            If LblSSHTunnelzustand.BackColor = Color.LightGreen Then
                Cmd2_MySQLTest_Click(Nothing, Nothing)
                Application.DoEvents()
                Me.Refresh()
                ' Cmd2_MySQLTest_Click sets this label LightGreen only on success and LightPink on
                ' its failure path.
                If LblMySQLzustand.BackColor = Color.LightGreen Then
                    Cmd3_MySQLDatenbanktest_Click(Nothing, Nothing)
                    Application.DoEvents()
                    Me.Refresh()
                    ' The same label is reused: Cmd3_MySQLDatenbanktest_Click overwrites its color
                    ' on success and on failure, so this check now reflects the database test.
                    If LblMySQLzustand.BackColor = Color.LightGreen Then
                        Cmd4_SCSWDBTabelleTest_Click(Nothing, Nothing)
                        Application.DoEvents()
                        Me.Refresh()
                        ' Cmd4_SCSWDBTabelleTest_Click colors this box LightGreen as soon as the
                        ' table exists, even when the API user lookup after it fails. The API test
                        ' still runs in that case and reports its own error.
                        If TxtSCSWDBTabelleTest.BackColor = Color.LightGreen Then
                            Cmd5_APIPrüfen_Click(Nothing, Nothing)
                            Application.DoEvents()
                            Me.Refresh()
                        End If
                    End If
                End If
            End If
        Else
            ' When auto-connect is off, the box stays disabled, so it can only be checked after a
            ' manual run of the chain has passed.
            chkMYSQLAutoConnectOnOpenSettings.Enabled = False
            ' im Regelfall aber auf jeden Fall den Startknopf vor dem Start der Ablaufkette hier deaktivieren (bei Automatischer Anzeige
            ' muss der Button natürlich weiter aktiv bleiben
            If chkSSHUse.Checked Then
                ' With SSH the chain has to start at the tunnel test, so Cmd2 stays locked until
                ' Cmd1 succeeds.
                Cmd1_SSHTunnelConnectiontest.Enabled = True
                Cmd1_SSHTunnelConnectiontest.BackColor = Color.PeachPuff
                Cmd2_MySQLTest.Enabled = False
                Me.LblSSHTunnelzustand.BackColor = Color.LightPink
            Else
                ' Without SSH the tunnel step is skipped and shown green, and the chain starts at
                ' Cmd2.
                Cmd1_SSHTunnelConnectiontest.Enabled = False
                Cmd1_SSHTunnelConnectiontest.BackColor = Color.LightGreen
                Cmd2_MySQLTest.Enabled = True
                Me.LblSSHTunnelzustand.BackColor = Color.LightGreen
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the six SSH fields together with the checkbox and moves the start of the chain. With
    ''' SSH the tunnel test is needed before Cmd2; without it the tunnel is marked as not needed and
    ''' Cmd2 is unlocked. Cmd3 is locked in both cases, because it needs a fresh server test first.
    ''' </summary>
    Private Sub ChkSSHUse_CheckedChanged(sender As Object, e As EventArgs) Handles chkSSHUse.CheckedChanged
        txtSSHHostname.Enabled = chkSSHUse.Checked
        txtSSHPassword.Enabled = chkSSHUse.Checked
        txtSSHPort.Enabled = chkSSHUse.Checked
        txtSSHUSERID.Enabled = chkSSHUse.Checked
        txtSSHListenIP.Enabled = chkSSHUse.Checked
        txtSSHHostPort.Enabled = chkSSHUse.Checked
        If chkSSHUse.Checked Then
            Cmd1_SSHTunnelConnectiontest.Enabled = True
            Cmd1_SSHTunnelConnectiontest.BackColor = Color.PeachPuff
            LblSSHTunnelzustand.Text = "SSH Tunnel testen..."
            Cmd2_MySQLTest.Enabled = False
            Cmd3_MySQLDatenbanktest.Enabled = False
        Else
            Cmd1_SSHTunnelConnectiontest.Enabled = False
            Cmd1_SSHTunnelConnectiontest.BackColor = Color.LightGreen
            LblSSHTunnelzustand.Text = "SSH Tunnel nicht notwendig"
            LblSSHTunnelzustand.BackColor = Color.LightGreen
            TxtProtokollSSH.Text = "SSH Tunnel Protokoll"
            Cmd2_MySQLTest.Enabled = True
            Cmd3_MySQLDatenbanktest.Enabled = False
        End If
    End Sub

    Private Sub cmdInternetShopoeffnen_Click(sender As Object, e As EventArgs) Handles cmdInternetShopoeffnen.Click
        TxtShopadresse.Text = Trim(TxtShopadresse.Text)
        'Pfad richtig zusammenbauen 
        '   Fall 1:  Webadresse mit www. im Text => http:// ergänzen
        '   Fall 2:  Vollständige Url => mit oder ohne http://
        If Strings.Left(TxtShopadresse.Text, 7) <> "http://" _
        And Strings.Left(TxtShopadresse.Text, 7) <> "http:\\" _
        And Strings.Left(TxtShopadresse.Text, 8) <> "https://" _
        And Strings.Left(TxtShopadresse.Text, 8) <> "https:\\" Then
            TxtShopadresse.Text = "http://" & TxtShopadresse.Text
        End If
        'nur zusätzliche fehlerabfangsicherung
        Try
            ' Process.Start with a URL hands it to the shell's default handler. Any exception is
            ' logged and shown in a message box instead of leaving the click handler.
            Process.Start(TxtShopadresse.Text)
        Catch Ex As Exception
            Meldung = "Fehler beim Versuch die Shopadresse im Standard-Browser zu öffnen."
            Protokoll.WriteErrorEntry("cmdInternetShopoeffnen_Click: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1,
                            CType(0, System.Windows.Forms.MessageBoxOptions), False)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles clear-text display: a PasswordChar of vbNullChar means no masking. Select gives the
    ''' field focus, and SetPassWordChar masks it again before any save.
    ''' </summary>
    Private Sub CmdSSHTunnelPasswordView_Click(sender As Object, e As EventArgs) Handles CmdSSHTunnelPasswordView.Click
        If txtSSHPassword.PasswordChar = vbNullChar Then
            txtSSHPassword.PasswordChar = "*"
        Else
            txtSSHPassword.PasswordChar = vbNullChar
        End If
        txtSSHPassword.Select()
        txtSSHPassword.Refresh()
    End Sub

    ''' <summary>
    ''' Same clear-text toggle, here for the MySQL password field.
    ''' </summary>
    Private Sub CmdMySQLPasswordView_Click(sender As Object, e As EventArgs) Handles CmdMySQLPasswordView.Click
        If txtMySQLPassword.PasswordChar = vbNullChar Then
            txtMySQLPassword.PasswordChar = "*"
        Else
            txtMySQLPassword.PasswordChar = vbNullChar
        End If
        txtMySQLPassword.Select()
        txtMySQLPassword.Refresh()
    End Sub

    ''' <summary>
    ''' Tunnel test: validates the SSH fields and the MySQL port, saves the settings, tears down any
    ''' existing tunnel, builds a new one and times the attempt. Success unlocks Cmd2 and locks Cmd3
    ''' to Cmd5, so every later step must be run again against the new tunnel. Each failure jumps to
    ''' Raussprung1 with the reason in ReturmCode.
    ''' </summary>
    Private Sub Cmd1_SSHTunnelConnectiontest_Click(sender As Object, e As EventArgs) Handles Cmd1_SSHTunnelConnectiontest.Click
        Dim ReturmCode As String
        Dim SSHTunneldaten As Chilkat_SSHTunnel_Struktur
        Dim stopwatch1 As New Stopwatch

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Blocks leaving the settings dialog while the test runs; both exits below enable it
        ' again.
        FrmEinstAllgemein.CmdExit.Enabled = False
        FrmEinstAllgemein.Refresh()

        'gleich mal das Protokoll zurücksetzen
        TxtProtokollSSH.Text = ""

        ' The checks run in field order; the first empty field sets the message, gets focus and
        ' stops the test.
        If txtSSHHostname.Text.Trim = "" Then
            ReturmCode = "Hostadresse fehlt"
            txtSSHHostname.Select()
            GoTo Raussprung1
        End If

        If txtSSHUSERID.Text.Trim = "" Then
            ReturmCode = "Username fehlt"
            txtSSHUSERID.Select()
            GoTo Raussprung1
        End If

        If txtSSHPassword.Text.Trim = "" Then
            ReturmCode = "Kennwort fehlt"
            txtSSHPassword.Select()
            GoTo Raussprung1
        End If

        If txtSSHPort.Text.Trim = "" Then
            ReturmCode = "Port fehlt"
            txtSSHPort.Select()
            GoTo Raussprung1
        End If


        If txtSSHHostPort.Text.Trim = "" Then
            ReturmCode = "Remoteport fehlt"
            txtSSHHostPort.Select()
            GoTo Raussprung1
        End If

        If txtSSHListenIP.Text.Trim = "" Then
            ReturmCode = "Listen IP fehlt"
            txtSSHListenIP.Select()
            GoTo Raussprung1
        End If
        If txtMySQLPort.Text.Trim = "" Then
            ReturmCode = "MySQL Port fehlt"
            txtMySQLPort.Select()
            GoTo Raussprung1
        End If

        ' Drops any existing tunnel first, so the test always builds a fresh one from the current
        ' field values.
        ChilkatSSHTunnel_Verbindung_Trennen()

        ' vor dem Testen immer noch schnell die aktuellen Werte speichern
        SetPassWordChar()
        ' Saving before the attempt keeps the stored settings in step with what is being tested.
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
        WriteZugangsdaten2Protokoll("SSH")

        stopwatch1.Reset()
        stopwatch1.Start()

        LblSSHTunnelzustand.Text = "SSH Tunnel wird aufgebaut..."
        LblSSHTunnelzustand.BackColor = Color.LightGreen
        TxtProtokollSSH.Text = "SSH Tunnel wird aufgebaut..." & vbNewLine & TxtProtokollSSH.Text
        ' The tunnel data is gathered only after the save above.
        SSHTunneldaten = GetSSHTunneldaten()
        ' An empty return string means the tunnel is up; any other text is the error shown in the
        ' protocol.
        ReturmCode = ChilkatSSHTunnel_Verbindung_Aufbauen(True, SSHTunneldaten)
        stopwatch1.Stop()

        If ReturmCode = "" Then
            ReturmCode = "Der SSH Tunnel konnte aufgebaut werden - alles in Ordnung" + vbNewLine
            ReturmCode = ReturmCode & "Zeit zum Verbindungsaufbau: " & stopwatch1.ElapsedMilliseconds.ToString & " ms"
        Else
            ' The elapsed time goes first and the error text after it; ReturmCode then becomes the
            ' protocol entry at Raussprung1.
            ReturmCode = "Zeit für den Versuch den SSH Tunnel aufzubauen: " & stopwatch1.ElapsedMilliseconds.ToString & " ms" _
                                                    & vbNewLine & ReturmCode
            GoTo Raussprung1
        End If

        ' New entries go above a separator line in front of the old text, so the newest result
        ' stays at the top of TxtProtokollSSH.
        TxtProtokollSSH.Text = ReturmCode & vbNewLine & "---------------" & TxtProtokollSSH.Text
        TxtProtokollSSH.BackColor = Color.LightGreen
        LblSSHTunnelzustand.Text = "SSH Tunnel ist aufgebaut"
        LblSSHTunnelzustand.BackColor = Color.LightGreen
        ' Cmd1's LightGreen background is the flag Cmd2_MySQLTest_Click reads to decide whether
        ' the tunnel must be built again.
        Cmd1_SSHTunnelConnectiontest.BackColor = Color.LightGreen
        Cmd2_MySQLTest.Enabled = True
        Cmd2_MySQLTest.BackColor = Color.PeachPuff
        Cmd3_MySQLDatenbanktest.Enabled = False
        Cmd4_SCSWDBTabelleTest.Enabled = False
        Cmd5_APIPrüfen.Enabled = False
        Cmd3_MySQLDatenbanktest.BackColor = Color.PeachPuff
        Cmd4_SCSWDBTabelleTest.BackColor = Color.PeachPuff
        Cmd5_APIPrüfen.BackColor = Color.PeachPuff
        Cursor.Current = System.Windows.Forms.Cursors.Default
        FrmEinstAllgemein.CmdExit.Enabled = True
        Exit Sub

' Failure path: unchecking auto-connect first fires its handler, which resets the whole form
' through Grundinitialisierung. Only after that are the error state and message written, so the
' reset cannot overwrite them.
Raussprung1:
        If chkMYSQLAutoConnectOnOpenSettings.Checked Then
            chkMYSQLAutoConnectOnOpenSettings.Checked = False
        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
        LblSSHTunnelzustand.Text = "SSH Tunnel ist nicht aufgebaut"
        LblSSHTunnelzustand.BackColor = Color.LightPink
        Cmd1_SSHTunnelConnectiontest.BackColor = Color.LightPink
        TxtProtokollSSH.Text = ReturmCode & vbNewLine & "---------------" & TxtProtokollSSH.Text
        TxtProtokollSSH.BackColor = Color.LightPink
        ' Cmd2 to Cmd5 are locked, since none of the later steps can run without the tunnel.
        Cmd2_MySQLTest.Enabled = False
        Cmd2_MySQLTest.BackColor = Color.PeachPuff
        FrmEinstAllgemein.CmdExit.Enabled = True
        Cmd3_MySQLDatenbanktest.Enabled = False
        Cmd4_SCSWDBTabelleTest.Enabled = False
        Cmd5_APIPrüfen.Enabled = False
        Cmd3_MySQLDatenbanktest.BackColor = Color.PeachPuff
        Cmd4_SCSWDBTabelleTest.BackColor = Color.PeachPuff
        Cmd5_APIPrüfen.BackColor = Color.PeachPuff
    End Sub

    ''' <summary>
    ''' Server test: makes sure the tunnel is up when SSH is used, validates the MySQL fields,
    ''' connects and lists the server's databases in ComboMySQLDataBase. Success unlocks Cmd3. Each
    ''' failure puts its message in WertString and jumps to Raussprung2.
    ''' </summary>
    Private Sub Cmd2_MySQLTest_Click(sender As Object, e As EventArgs) Handles Cmd2_MySQLTest.Click
        ' hier prüfen, ob man eine Verbindung aufbauen kann, ohne dabei in ein bestimmte Datenbank zu gehen
        Dim tmpDatenbankEinstellung As String
        Dim WertString As String
        Dim stopwatch1 As New Stopwatch
        Dim MySQLAdapterTestDBQuery As New MySql.Data.MySqlClient.MySqlCommand
        Dim MySQLDatenAdapterTestDBList As New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MySQLDatentabelleTestDBList As New DataTable
        Dim MySQLDatensatzTestDBList As DataRow
        Dim Intwert As Integer

        ' Clears the shared connection flag that MySQLEinschalten and Cmd5_APIPrüfen_Click compare
        ' with "JA".
        MySQLVerbindungSteht = ""

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        FrmEinstAllgemein.CmdExit.Enabled = False

        SetPassWordChar()

        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
        WriteZugangsdaten2Protokoll("MYSQL")

        ' zuerst vorherige Verbindung abbauen
        If Not IsNothing(MySQLVerbindung) Then
            ' Closing the previous connection is best effort; an exception is ignored because a
            ' new connection is made below.
            Try
                MySQLVerbindung.Close()
            Catch ex As Exception
                ' keine weitere Aktion ,d.h. keine Benachrichtigung des Benutzers nötig
            End Try
        End If

        ' Without SSH any tunnel is dropped, so the connection goes direct. With SSH, unless Cmd1
        ' is already LightGreen, the tunnel test runs synchronously through PerformClick, and the
        ' color is read again afterwards to learn whether it passed.
        If Not chkSSHUse.Checked Then
            ChilkatSSHTunnel_Verbindung_Trennen()
        Else
            If Cmd1_SSHTunnelConnectiontest.BackColor <> Color.LightGreen Then
                Cmd1_SSHTunnelConnectiontest.PerformClick()
                If Cmd1_SSHTunnelConnectiontest.BackColor <> Color.LightGreen Then
                    WertString = "Der SSH Tunnel konnte nicht aufgebaut werden."
                    GoTo Raussprung2
                End If
            End If
        End If

        ' This reset is reached only once the tunnel is fine. An SSH failure above skips it, and
        ' its message goes in front of the previous protocol text.
        TxtProtokollMySQL.Text = ""
        Refresh()
        ' The password is checked first, then port, server IP and user name; the first missing one
        ' gets focus.
        If txtMySQLPassword.Text.Trim = "" Then
            WertString = "Es ist kein Kennwort für die MySQL Datenbanktabelle hinterlegt. Verbindung kann nicht aufgebaut werden."
            txtMySQLPassword.Select()
            GoTo Raussprung2
        End If
        If txtMySQLPort.Text.Trim = "" Then
            WertString = "Es ist kein Datenbankport für die MySQL Datenbanktabelle hinterlegt. Verbindung kann nicht aufgebaut werden."
            txtMySQLPort.Select()
            GoTo Raussprung2
        End If
        If txtMySQLServerIP.Text.Trim = "" Then
            WertString = "Es ist kein ServerIP für die MySQL Datenbanktabelle hinterlegt. Verbindung kann nicht aufgebaut werden."
            txtMySQLServerIP.Select()
            GoTo Raussprung2
        End If
        If txtMySQLUserID.Text.Trim = "" Then
            WertString = "Es ist kein Benutzername für die MySQL Datenbanktabelle hinterlegt. Verbindung kann nicht aufgebaut werden."
            txtMySQLUserID.Select()
            GoTo Raussprung2
        End If

        ' The stopwatch keeps running, so the time logged on success covers the whole connect
        ' call.
        stopwatch1.Reset()
        stopwatch1.Start()

        LblMySQLzustand.Text = "MySQL Verbindung wird aufgebaut..."
        LblMySQLzustand.BackColor = Color.LightGreen
        Me.Refresh()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Mysqlcsb = New MySql.Data.MySqlClient.MySqlConnectionStringBuilder
        ' Cmd3_MySQLDatenbanktest_Click makes the same call with True.
        Mysqlcsb = GetMySQLZugangsdaten(False)

        ' An empty return string means connected; any other text is the error and leads to
        ' Raussprung2. The second argument passes whether SSH is selected.
        WertString = MySQLConnectToDatabase(Mysqlcsb, chkSSHUse.Checked)

        If WertString = "" Then
            ' damit alles ok

            ' dann direkt einen Datenreader auf die gefundenen Dateien setzen
            WertString = "Die MySQL Verbindung wurde aufgebaut."
            TxtProtokollMySQL.Text = WertString & vbNewLine & "Zeit: " & stopwatch1.ElapsedMilliseconds.ToString & " ms" &
                        vbNewLine & "---------------" & vbNewLine &
                        TxtProtokollMySQL.Text
            ' The database listing runs on the shared MySQLVerbindung.
            MySQLAdapterTestDBQuery.Connection = MySQLVerbindung
            MySQLAdapterTestDBQuery.CommandText = "Show Databases;"
            MySQLDatenAdapterTestDBList.SelectCommand = MySQLAdapterTestDBQuery

            ' Dataset füllen

            Try
                ' A failed query ends the test, with the driver's message behind a leading "!".
                MySQLDatenAdapterTestDBList.Fill(MySQLDatentabelleTestDBList)
            Catch ex As Exception
                WertString = "!Fehler beim Auslesen der möglichen Datenbankdateien: " + ex.Message
                GoTo Raussprung2
            End Try

            If IsNothing(MySQLDatentabelleTestDBList) Then
                WertString = "Es wurde keine Datenbank gefunden. Schon der Versuch diese auszulesen hat nicht funktioniert."
                GoTo Raussprung2
            End If

            ' The current selection is kept before the list is cleared and put back afterwards, so
            ' a database chosen earlier survives the refresh.
            tmpDatenbankEinstellung = ComboMySQLDataBase.Text
            ComboMySQLDataBase.Items.Clear()
            Intwert = 0
            For Each MySQLDatensatzTestDBList In MySQLDatentabelleTestDBList.Rows

                ' information_schema is left out of the list but still counted in Intwert.
                If MySQLDatensatzTestDBList.Item("Database").ToString <> "information_schema" Then
                    ' alle Datanbanken die nicht "information_schema" heißen einfach anzeigen
                    ComboMySQLDataBase.Items.Add(CStr(MySQLDatensatzTestDBList.Item("Database").ToString))
                End If
                Intwert = Intwert + 1
            Next
            ' Intwert counts the rows returned. Example: information_schema plus one other
            ' database give Intwert 2 and one combo entry; a single returned row gives Intwert 1
            ' and the failure below.
            If Intwert = 0 Then
                WertString = "Es wurde keine Datenbank gefunden!"
                GoTo Raussprung2
            End If
            If Intwert = 1 Then
                WertString = "Es wurde ausser der 'information_schema' Datenbank keine weitere Datenbank gefunden!"
                GoTo Raussprung2
            End If
            If tmpDatenbankEinstellung <> "" Then ComboMySQLDataBase.Text = tmpDatenbankEinstellung

        Else
            ' Fehler ist aufgetreten, d.h. hier sofort wieder aussteigen
            GoTo Raussprung2
        End If
        ' Only Cmd3 is unlocked; the SCSWFlex and API steps stay locked until the database test
        ' passes.
        LblMySQLzustand.Text = "MySQL Verbindung ist aufgebaut"
        LblMySQLzustand.BackColor = Color.LightGreen
        TxtProtokollMySQL.BackColor = Color.LightGreen
        Cmd2_MySQLTest.BackColor = Color.LightGreen
        FrmEinstAllgemein.CmdExit.Enabled = True
        Cmd3_MySQLDatenbanktest.Enabled = True
        Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub

' Failure path in the same order as Raussprung1: unchecking auto-connect resets the form before
' this step's error state is written, and WertString goes in front of the protocol text.
Raussprung2:
        If chkMYSQLAutoConnectOnOpenSettings.Checked Then
            chkMYSQLAutoConnectOnOpenSettings.Checked = False
        End If
        LblMySQLzustand.Text = "MySQL Verbindung ist nicht aufgebaut"
        LblMySQLzustand.BackColor = Color.LightPink
        TxtProtokollMySQL.BackColor = Color.LightPink
        Cmd2_MySQLTest.BackColor = Color.LightPink
        TxtProtokollMySQL.Text = WertString & vbNewLine & "---------------" & vbNewLine & TxtProtokollMySQL.Text
        FrmEinstAllgemein.CmdExit.Enabled = True
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Database test: needs a database picked in ComboMySQLDataBase, saves the settings, reconnects
    ''' with GetMySQLZugangsdaten(True) and runs SHOW TABLES. A query that completes counts as
    ''' success and unlocks Cmd4.
    ''' </summary>
    Private Sub Cmd3_MySQLDatenbanktest_Click(sender As Object, e As EventArgs) Handles Cmd3_MySQLDatenbanktest.Click
        ' so prüfen, ob die Verbindung in eine vorhandene Datenbank geht
        Dim MySQLAdapterTestDB As New MySql.Data.MySqlClient.MySqlCommand
        Dim MySQLDatenAdapterTestDB As New MySql.Data.MySqlClient.MySqlDataAdapter
        Dim MySQLDatentabelleTestDB As New DataTable
        Dim stopwatch1 As New Stopwatch
        Dim sMeldung As String

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        FrmEinstAllgemein.CmdExit.Enabled = False

        ' An empty selection stops the test before anything is saved or connected.
        If ComboMySQLDataBase.Text = "" Then
            sMeldung = "Keine Datenbanktabelle ausgewählt!"
            GoTo Raussprung3

        End If

        ' vor dem Testen immer noch schnell die aktuellen Werte speichern
        SetPassWordChar()
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)

        ' und jetzt ins Protokoll eintragen
        WriteZugangsdaten2Protokoll("SSH")
        ' Logs both SSH and MySQL data, whereas Cmd2 writes only the MySQL part.
        WriteZugangsdaten2Protokoll("MYSQL")
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Mysqlcsb = New MySql.Data.MySqlClient.MySqlConnectionStringBuilder
        Mysqlcsb = GetMySQLZugangsdaten(True)

        ' A non-empty result skips the If block and falls through to Raussprung3 with the error
        ' text already in sMeldung.
        sMeldung = MySQLConnectToDatabase(Mysqlcsb, chkSSHUse.Checked)

        If sMeldung = "" Then
            ' damit alles ok

            stopwatch1.Restart()
            ' Timing starts only after connecting, so the logged time covers the SHOW TABLES query
            ' alone, unlike the server test.
            MySQLAdapterTestDB.Connection = MySQLVerbindung
            MySQLAdapterTestDB.CommandText = "Show Tables;"
            MySQLDatenAdapterTestDB.SelectCommand = MySQLAdapterTestDB

            ' Dataset füllen

            Try
                MySQLDatenAdapterTestDB.Fill(MySQLDatentabelleTestDB)
            Catch ex As Exception
                sMeldung = "!Fehler beim Auslesen der möglichen Datenbanktabellen: " + vbNewLine + ex.Message
                GoTo Raussprung3
            End Try

            If IsNothing(MySQLDatentabelleTestDB) Then
                sMeldung = "Keine Datenbanktabelle gefunden."
                GoTo Raussprung3
            End If
            ' Zero tables still reports success: the count is only shown, not checked.
            sMeldung = "Es wurden insgesamt: " + MySQLDatentabelleTestDB.Rows.Count.ToString + " Datenbanktabellen gefunden - die Verbindung ist OK." + vbNewLine
            sMeldung = sMeldung & "Zeit: " & stopwatch1.ElapsedMilliseconds.ToString & " ms"
            LblMySQLzustand.Text = "MySQL DB konnte geöffnet werden."
            LblMySQLzustand.BackColor = Color.LightGreen
            Cmd3_MySQLDatenbanktest.BackColor = Color.LightGreen
            Cmd4_SCSWDBTabelleTest.Enabled = True
            Cmd4_SCSWDBTabelleTest.BackColor = Color.PeachPuff
            TxtProtokollMySQL.Text = sMeldung & vbNewLine & "---------------" & vbNewLine &
                        TxtProtokollMySQL.Text
            TxtProtokollMySQL.BackColor = Color.LightGreen
            FrmEinstAllgemein.CmdExit.Enabled = True
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

' Failure path: Cmd4 is locked again, so the table test needs a passing database test first.
Raussprung3:
        If chkMYSQLAutoConnectOnOpenSettings.Checked Then
            chkMYSQLAutoConnectOnOpenSettings.Checked = False
        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
        LblMySQLzustand.Text = "MySQL Datenbankverbindungsfehler"
        LblMySQLzustand.BackColor = Color.LightPink
        Cmd3_MySQLDatenbanktest.BackColor = Color.LightPink
        Cmd4_SCSWDBTabelleTest.Enabled = False
        Cmd4_SCSWDBTabelleTest.BackColor = Color.PeachPuff
        TxtProtokollMySQL.Text = sMeldung & vbNewLine & "---------------" & vbNewLine & TxtProtokollMySQL.Text
        TxtProtokollMySQL.BackColor = Color.LightPink
        FrmEinstAllgemein.CmdExit.Enabled = True
    End Sub

    ''' <summary>
    ''' Masks all three password boxes again, undoing any clear-text view; called before every save
    ''' and when the form is shown.
    ''' </summary>
    Private Sub SetPassWordChar()
        txtSSHPassword.PasswordChar = "*"
        txtMySQLPassword.PasswordChar = "*"
        TxtAPIPassword.PasswordChar = "*"
    End Sub

    ''' <summary>
    ''' Enables or locks the MySQL inputs and Cmd2. Cmd3 and the SCSWFlex step are unlocked only
    ''' when enabling while MySQLVerbindungSteht is "JA"; otherwise both are locked.
    ''' </summary>
    Public Sub MySQLEinschalten(Einschalten As Boolean)
        ComboMySQLDataBase.Enabled = Einschalten
        txtMySQLPassword.Enabled = Einschalten
        txtMySQLPort.Enabled = Einschalten
        txtMySQLServerIP.Enabled = Einschalten
        txtMySQLUserID.Enabled = Einschalten
        NUDMySQLRetryConnectAttempt.Enabled = Einschalten
        nudMySQLRetryConnectWaitTimeInSeconds.Enabled = Einschalten
        CmdMySQLPasswordView.Enabled = Einschalten
        If MySQLVerbindungSteht = "JA" And Einschalten Then
            Cmd3_MySQLDatenbanktest.Enabled = Einschalten
            SCSWFlexTabelleEinschalten(True)
        Else
            Cmd3_MySQLDatenbanktest.Enabled = False
            SCSWFlexTabelleEinschalten(False)
        End If
        Cmd2_MySQLTest.Enabled = Einschalten
    End Sub

    ''' <summary>
    ''' Enables or locks all API fields, options and the API test button together.
    ''' </summary>
    Public Sub APIEinschalten(Einschalten As Boolean)
        'API Tests
        TxtAPIUsername.Enabled = Einschalten
        TxtAPIPassword.Enabled = Einschalten
        Cmd5_APIPrüfen.Enabled = Einschalten
        ChkUseAPI.Enabled = Einschalten
        ChkUseAPIMedienViaFTP.Enabled = Einschalten
        ChkUseDigestAuth.Enabled = Einschalten

    End Sub

    ''' <summary>
    ''' Affects only Cmd4; TxtSCSWDBTabelleTest and its color are left as they are.
    ''' </summary>
    Public Sub SCSWFlexTabelleEinschalten(Einschalten As Boolean)
        'die SCSWFlex Tabelle in der Datenbank
        Cmd4_SCSWDBTabelleTest.Enabled = Einschalten
    End Sub

    ''' <summary>
    ''' Enables or locks the SSH inputs and resets the tunnel display. Enabling marks the tunnel as
    ''' not built and locks Cmd2; locking marks it as not needed and unlocks Cmd2, which later calls
    ''' such as MySQLEinschalten may override. In both cases the tunnel is torn down.
    ''' </summary>
    Public Sub SSHEinschalten(Einschalten As Boolean)
        'SSH tests
        txtSSHHostname.Enabled = Einschalten
        txtSSHPassword.Enabled = Einschalten
        txtSSHPort.Enabled = Einschalten
        txtSSHUSERID.Enabled = Einschalten
        txtSSHListenIP.Enabled = Einschalten
        txtSSHHostPort.Enabled = Einschalten
        Cmd1_SSHTunnelConnectiontest.Enabled = Einschalten
        CmdSSHTunnelPasswordView.Enabled = Einschalten
        chkSSHUse.Enabled = Einschalten
        If Einschalten Then
            LblSSHTunnelzustand.Text = "SSH Tunnel nicht aufgebaut"
            LblSSHTunnelzustand.BackColor = Color.LightPink
            TxtProtokollSSH.Text = "SSH Tunnel Protokoll"
            Cmd2_MySQLTest.Enabled = False
        Else
            LblSSHTunnelzustand.Text = "SSH Tunnel nicht notwendig"
            LblSSHTunnelzustand.BackColor = Color.LightGreen
            TxtProtokollSSH.Text = "SSH Tunnel Protokoll"
            Cmd2_MySQLTest.Enabled = True
        End If
        'und jetzt vor dem Start überhaupt alles zurücksetzen
        ChilkatSSHTunnel_Verbindung_Trennen()
    End Sub

    ''' <summary>
    ''' SCSWFlex step: when Check_SCSWFlex_Table reports the table, the API user is looked up in
    ''' s_core_auth. If that user exists and is active, its apiKey goes into TxtAPIPassword and Cmd5
    ''' is unlocked. Cmd5 is locked first, so every path that finds no active user leaves it locked.
    ''' </summary>
    Private Sub Cmd4_SCSWDBTabelleTest_Click(sender As Object, e As EventArgs) Handles Cmd4_SCSWDBTabelleTest.Click
        FrmEinstAllgemein.CmdExit.Enabled = False

        Check_SCSWFlex_Table()

        Cmd5_APIPrüfen.Enabled = False

        Cursor = Cursors.WaitCursor
        If Check_SCSWFlex_Table() Then

            ' die SCSWFlex Tabelle gibt es in der Datenbank
            Cmd4_SCSWDBTabelleTest.BackColor = Color.LightGreen
            TxtSCSWDBTabelleTest.Text = "SCSWFlex Tabelle vorhanden"
            TxtSCSWDBTabelleTest.BackColor = Color.LightGreen
            Dim Testquery As String
            ' The query selects by a fixed user name, which is also written into TxtAPIUsername
            ' below.
            Testquery = "Select apiKey,active from s_core_auth where s_core_auth.username='AllerexAPI';"
            MySQLFillDataset("s_core_auth", 545, "", Testquery, "")
            ' MySQLFillDataset puts the result under the name "s_core_auth" in the shared
            ' MySQLDataset; a missing table there means the query failed.
            If IsNothing(MySQLDataset.Tables("s_core_auth")) Then
                TxtProtokollAPI.Text = "Fehler beim Zugriff auf die Benutzerdatenbank."
                TxtProtokollAPI.BackColor = Color.LightPink
            Else
                TxtAPIUsername.Text = "AllerexAPI"
                ' No row means the user does not exist; the user name field is still filled in.
                If MySQLDataset.Tables("s_core_auth").Rows.Count = 0 Then
                    TxtProtokollAPI.Text = "Den Benutzername AllerexAPI gibt es nicht..."
                    TxtProtokollAPI.BackColor = Color.LightPink
                Else
                    ' active must equal 1; any other value reports the user as inactive.
                    If CInt(MySQLDataset.Tables("s_core_auth").Rows(0).Item("active")) <> 1 Then
                        TxtProtokollAPI.Text = "Den Benutzer AllerexAPI gibt es - er ist aber inaktiv!"
                        TxtProtokollAPI.BackColor = Color.LightPink
                    Else
                        ' With "" as the StringNOTDBNull fallback, a NULL key gives an empty
                        ' password, which Cmd5_APIPrüfen_Click then rejects as missing.
                        TxtAPIPassword.Text = StringNOTDBNull(MySQLDataset.Tables("s_core_auth").Rows(0).Item("apiKey"), "")
                        Cmd5_APIPrüfen.Enabled = True
                    End If
                End If
            End If


        Else ' es gibt die Tabelle nicht

            ' Only a missing table counts as a step failure and cancels auto-connect; API user
            ' problems above are shown in TxtProtokollAPI without doing so.
            If chkMYSQLAutoConnectOnOpenSettings.Checked Then
                chkMYSQLAutoConnectOnOpenSettings.Checked = False
            End If
            Cmd4_SCSWDBTabelleTest.BackColor = Color.LightPink
            TxtSCSWDBTabelleTest.Text = "SCSWFlex Tabelle nicht vorhanden"
            TxtSCSWDBTabelleTest.BackColor = Color.LightPink
            Cmd5_APIPrüfen.Enabled = False

        End If
        Cursor = Cursors.Default
        FrmEinstAllgemein.CmdExit.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets every step to untested: Cmd1, Cmd2 and the tunnel label follow chkSSHUse, Cmd3 to
    ''' Cmd5 are locked and PeachPuff, and protocols and status labels get their default texts. It
    ''' also marks the connection as closed on AnzeigeFormular.
    ''' </summary>
    Public Sub Grundinitialisierung()
        If chkSSHUse.Checked Then
            Cmd1_SSHTunnelConnectiontest.Enabled = True
            Cmd1_SSHTunnelConnectiontest.BackColor = Color.PeachPuff
            Cmd2_MySQLTest.Enabled = False
            LblSSHTunnelzustand.BackColor = Color.LightPink
            LblSSHTunnelzustand.Text = "SSH Tunnel nicht aufgebaut"
        Else
            Cmd1_SSHTunnelConnectiontest.Enabled = False
            Cmd1_SSHTunnelConnectiontest.BackColor = Color.LightGreen
            Cmd2_MySQLTest.Enabled = True
            LblSSHTunnelzustand.BackColor = Color.LightGreen
            LblSSHTunnelzustand.Text = "SSH Tunnel nicht notwendig"
        End If
        Cmd3_MySQLDatenbanktest.Enabled = False
        Cmd4_SCSWDBTabelleTest.Enabled = False
        Cmd5_APIPrüfen.Enabled = False
        Cmd2_MySQLTest.BackColor = Color.PeachPuff
        Cmd3_MySQLDatenbanktest.BackColor = Color.PeachPuff
        Cmd4_SCSWDBTabelleTest.BackColor = Color.PeachPuff
        Cmd5_APIPrüfen.BackColor = Color.PeachPuff
        TxtProtokollSSH.BackColor = SystemColors.Control
        TxtProtokollMySQL.BackColor = SystemColors.Control
        TxtSCSWDBTabelleTest.BackColor = SystemColors.Control
        TxtProtokollAPI.BackColor = SystemColors.Control
        TxtProtokollSSH.Text = "SSH Tunnel Protokoll"
        TxtProtokollMySQL.Text = "MySQL Verbindungsprotokoll"
        TxtSCSWDBTabelleTest.Text = ""
        TxtProtokollAPI.Text = "API Verbindungsprotokoll"
        LblMySQLzustand.Text = "MySql Verbindung ist nicht aufgebaut"
        LblAPIZustand.Text = "API Zugangsdaten nicht geprüft."
        LblMySQLzustand.BackColor = Color.LightPink
        LblAPIZustand.BackColor = Color.LightPink

        ' Verbindungsstatus und Navigator im Anzeigeformular zurücksetzen
        For Each C As Control In AllControls(AnzeigeFormular)
            ' Controls are matched by name without regard to case, so a control named like this
            ' must be a Label, and one named Navigator must be the navigator type, or the CType
            ' conversion throws.
            If C.Name.ToUpper = "LBLMYSQLVERBINDUNGSSTATUS" Then
                CType(C, Label).Text = "SW-DB getrennt"
                CType(C, Label).BackColor = Color.LightPink
            End If
            If C.Name.ToUpper = "NAVIGATOR" Then CType(C, PureComponents.ActionSet.Navigators.OutlookNavigator).Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' Opens the shop's admin area. The address gets a scheme if it has none, checked without
    ''' regard to case, and then "backend" is added with one separator. Example: an address ending
    ''' in "/" gets "backend" directly; one without gets "/backend".
    ''' </summary>
    Private Sub CmdAdminBackend_Click(sender As Object, e As EventArgs) Handles CmdAdminBackend.Click
        Dim adminadress As String

        ' sicherstellen, dass die Webadresse auch eine Webadresse ist

        TxtShopadresse.Text = TxtShopadresse.Text.Trim  ' Trim und einmal kontrollieren
        '
        ' nur als weitere "PrüfRoutine"
        If Not TxtShopadresse.Text.ToLower.StartsWith("http://") And
            Not TxtShopadresse.Text.ToLower.StartsWith("http:\\") And
            Not TxtShopadresse.Text.ToLower.StartsWith("https://") And
            Not TxtShopadresse.Text.ToLower.StartsWith("https:\\") Then
            TxtShopadresse.Text = "http://" & TxtShopadresse.Text
        End If
        If TxtShopadresse.Text.EndsWith("\") Or TxtShopadresse.Text.EndsWith("/") Then
            adminadress = TxtShopadresse.Text + "backend"
        Else
            adminadress = TxtShopadresse.Text + "/backend"
        End If
        Webshopadresse_im_Browser_Öffnen(adminadress)

    End Sub

    ''' <summary>
    ''' API step: needs an open MySQL connection and API credentials, strips a trailing slash from
    ''' the shop address, reads the shop version through Shopware5_APIGetVersion_HTTP and sets the
    ''' API and FTP options from the result. Success marks the connection as usable on
    ''' AnzeigeFormular and enables the auto-connect box again.
    ''' </summary>
    Private Sub Cmd5_APIPrüfen_Click(sender As Object, e As EventArgs) Handles Cmd5_APIPrüfen.Click
        Dim meldungszeile As String
        Dim stopwatch1 As New Stopwatch

        stopwatch1.Restart()

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        FrmEinstAllgemein.CmdExit.Enabled = False

        WriteZugangsdaten2Protokoll("API")

        ' Only this check shows a message box; all failures also write their text to the API
        ' protocol at Raussprung5.
        If MySQLVerbindungSteht <> "JA" Then
            meldungszeile = "Die MySQL Verbindung ist nicht aktiv - diese zunächst aufbauen!"
            MessageBox.Show(meldungszeile)
            GoTo Raussprung5
        End If
        If TxtAPIUsername.Text.Trim = "" Then
            meldungszeile = "Kein API Username eingetragen!"
            GoTo Raussprung5
        End If
        If TxtAPIPassword.Text.Trim = "" Then
            meldungszeile = "Kein API Kennwort eingetragen!"
            GoTo Raussprung5
        End If

        ' zuerst prüfen, ob die Shop_Adresse noch soweit passt
        If TxtShopadresse.Text.Trim.EndsWith("/") Then
            TxtShopadresse.Text = TxtShopadresse.Text.Trim
            TxtShopadresse.Text = Strings.Left(TxtShopadresse.Text, TxtShopadresse.Text.Length - 1)
        End If

        ' 1000 is a starting value: if the version call does not raise SWVersionInteger above
        ' 4000, the check below treats the API as not working. Example: a value still at 1000
        ' leads to failure, the API option unchecked and media forced to FTP.
        SWVersionInteger = 1000
        SWversionString = ""
        ' gleich am Anfang die Version ermitteln, damit man weiß, ob das überhaupt funktioniert
        Shopware5_APIGetVersion_HTTP()
        ' gleich zu Anfang schauen, ob der API  überhaupt funktioniert
        If SWVersionInteger <= 4000 Then
            meldungszeile = "!! Keine gültige Shopware Version über den API Zugriff gefunden!" & vbNewLine &
                            "Zeit: " & stopwatch1.ElapsedMilliseconds.ToString & " ms"
            ChkUseAPI.Checked = False
            ChkUseAPI.BackColor = Color.LightPink
            ' Medien immer per Ftp übertragen
            ChkUseAPIMedienViaFTP.Checked = True
            GoTo Raussprung5
        Else
            meldungszeile = "API Zugriff funktioniert: Gefundene Shopware Version: " & SWversionString &
                            vbNewLine &
                            "Zeit: " & stopwatch1.ElapsedMilliseconds.ToString & " ms"
            ' A working API does not switch the option on; the color only signals whether it is
            ' checked.
            If Not ChkUseAPI.Checked Then
                ChkUseAPI.BackColor = Color.LightPink
            Else
                ChkUseAPI.BackColor = Color.LightSteelBlue
            End If
        End If
        'zumindest bis Shopware Version 5.5 ist die API Medienübertragung nicht brauchbar
        If SWVersionInteger < 5600 Then
            ChkUseAPIMedienViaFTP.Checked = True
            ChkUseAPIMedienViaFTP.Enabled = False
            ChkUseAPIMedienViaFTP.Text = "Medien in jedem Fall per FTP übertragen (SW Version zu alt!)"
            GoTo weiter
        End If

        ' With API use off, media must go via FTP. BackColor is set after Checked, so it overrides
        ' whatever color the CheckedChanged handler painted.
        If Not ChkUseAPI.Checked Then
            ChkUseAPIMedienViaFTP.Checked = True
            ChkUseAPIMedienViaFTP.BackColor = Color.LightSteelBlue
            ChkUseAPIMedienViaFTP.Enabled = False
        Else
            ChkUseAPIMedienViaFTP.Enabled = True
            ChkUseAPIMedienViaFTP.Text = "Medien in jedem Fall per FTP übertragen"
            If ChkUseAPIMedienViaFTP.Checked Then
                ChkUseAPIMedienViaFTP.BackColor = Color.LightPink
            Else
                ChkUseAPIMedienViaFTP.BackColor = Color.LightSteelBlue
            End If
        End If

weiter:

        ' Success: AnzeigeFormular's status label and navigator are enabled below, the counterpart
        ' of the reset in Grundinitialisierung, and the auto-connect box becomes available.
        TxtProtokollAPI.BackColor = Color.LightGreen
        Cmd5_APIPrüfen.BackColor = Color.LightGreen
        TxtProtokollAPI.Text = meldungszeile
        LblAPIZustand.Text = "API Zugangsdaten korrekt"
        LblAPIZustand.BackColor = Color.LightGreen
        chkMYSQLAutoConnectOnOpenSettings.Enabled = True
        For Each C As Control In AllControls(AnzeigeFormular)
            If C.Name.ToUpper = "LBLMYSQLVERBINDUNGSSTATUS" Then
                CType(C, Label).Text = "SW-DB verbunden"
                CType(C, Label).BackColor = Color.LightGreen
            End If
            If C.Name.ToUpper = "NAVIGATOR" Then CType(C, PureComponents.ActionSet.Navigators.OutlookNavigator).Enabled = True
        Next
        Cursor.Current = Me.DefaultCursor
        FrmEinstAllgemein.CmdExit.Enabled = True
        Exit Sub

' Failure: unchecking auto-connect resets the form first, as in the other steps, and the message
' then goes in front of the API protocol text.
Raussprung5:

        If chkMYSQLAutoConnectOnOpenSettings.Checked Then
            chkMYSQLAutoConnectOnOpenSettings.Checked = False
        End If
        TxtProtokollAPI.BackColor = Color.LightPink
        Cmd5_APIPrüfen.BackColor = Color.LightPink
        TxtProtokollAPI.Text = meldungszeile & vbNewLine & TxtProtokollAPI.Text
        LblAPIZustand.Text = "Zugangsdaten nicht korrekt"
        LblAPIZustand.BackColor = Color.LightPink
        Cursor.Current = Me.DefaultCursor
        FrmEinstAllgemein.CmdExit.Enabled = True
    End Sub

    ''' <summary>
    ''' Same clear-text toggle, here for the API key field.
    ''' </summary>
    Private Sub CmdAPIPasswordView_Click(sender As Object, e As EventArgs) Handles CmdAPIPasswordView.Click
        If TxtAPIPassword.PasswordChar = vbNullChar Then
            TxtAPIPassword.PasswordChar = "*"
        Else
            TxtAPIPassword.PasswordChar = vbNullChar
        End If
        TxtAPIPassword.Select()
        TxtAPIPassword.Refresh()
    End Sub

    ''' <summary>
    ''' Keeps the FTP option in line with API use: with the API off, or with SWVersionInteger below
    ''' 5600, media must go via FTP and the option is locked; otherwise it is unlocked.
    ''' </summary>
    Private Sub ChkUseAPI_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUseAPI.CheckedChanged
        If ChkUseAPI.Checked Then
            ChkUseAPI.BackColor = Color.LightSteelBlue
        Else
            ChkUseAPI.BackColor = Color.LightPink
            'in dem Fall gibt es nur die Datenübertragung über FTP
            ChkUseAPIMedienViaFTP.Checked = True
            ChkUseAPIMedienViaFTP.Enabled = False
        End If
        ' auf alle Fälle prüfen, ob nicht eine Version vorliegt, bei der der API Zugriff nicht möglich ist
        If SWVersionInteger < 5600 Or Not ChkUseAPI.Checked Then
            ChkUseAPIMedienViaFTP.Enabled = False
            ChkUseAPIMedienViaFTP.Checked = True
        Else
            ChkUseAPIMedienViaFTP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Colors the FTP option: while it is editable, checked gives LightPink and unchecked
    ''' LightSteelBlue; a locked option is always LightSteelBlue. Because this reads Enabled, the
    ''' color depends on whether the caller assigns Enabled or Checked first.
    ''' </summary>
    Private Sub ChkUseAPIMedienViaFTP_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUseAPIMedienViaFTP.CheckedChanged
        If ChkUseAPIMedienViaFTP.Enabled Then
            If ChkUseAPIMedienViaFTP.Checked Then
                ChkUseAPIMedienViaFTP.BackColor = Color.LightPink
            Else
                ChkUseAPIMedienViaFTP.BackColor = Color.LightSteelBlue
            End If
        Else
            ChkUseAPIMedienViaFTP.BackColor = Color.LightSteelBlue
        End If

    End Sub
End Class
