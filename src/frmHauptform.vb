' Main window of the program. On load it restores its saved bounds and interval settings, shows a
' background image and a status bar with the shop version and license end, and may start a sync or
' an update check at once. Settings are read from and written to the "APPPARAMETER" store through
' mdlFBDatenbank, and the window bounds are written back there on closing. Work views are held in
' the shared AnzeigeFormular: the sync and prerequisite views are embedded as borderless children
' that ResizeFormular keeps filling the client area, and MenueDarstellung locks the menu while one
' is open. A clock timer updates the time and, every five seconds, runs the configured automatic
' shutdown.
Imports System.IO

Public Class FrmHauptForm

    ''' <summary>
    ''' Reads the shop address from the parameters and hands it to the shell, which opens it with
    ''' the default handler for that address. Any failure is logged with code 999 and shown in a
    ''' message box instead of being raised.
    ''' </summary>
    Private Sub CMDToolStripDropDownShopOeffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDToolStripDropDownShopOeffnen.Click
        Dim Shopadresse As String = ""
        Shopadresse = mdlFBDatenbank.FBGetProgrammParameter("Shopadresse", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)

        Try
            System.Diagnostics.Process.Start(Shopadresse)
            Me.BringToFront()
        Catch ex As Exception
            Meldung = "Fehler beim Versuch die Shopadresse im Standard-Browser zu öffnen."
            Protokoll.WriteEntry("cmdInternetShopoeffnen_Click: " & Meldung, 999)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window bounds as four integer parameters, which FrmHauptForm_Load reads back on
    ''' the next start. It then closes whichever of the three known child views is loaded and calls
    ''' Programm_beenden.
    ''' </summary>
    Private Sub FrmHauptForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mdlFBDatenbank.FBSetProgrammParameter("frmHauptform_left", mdlFBDatenbank.FBProgramParameterType.INTEGER, Me.Left, "APPPARAMETER", Nothing)
        mdlFBDatenbank.FBSetProgrammParameter("frmHauptform_top", mdlFBDatenbank.FBProgramParameterType.INTEGER, Me.Top, "APPPARAMETER", Nothing)
        mdlFBDatenbank.FBSetProgrammParameter("frmHauptform_height", mdlFBDatenbank.FBProgramParameterType.INTEGER, Me.Height, "APPPARAMETER", Nothing)
        mdlFBDatenbank.FBSetProgrammParameter("frmHauptform_width", mdlFBDatenbank.FBProgramParameterType.INTEGER, Me.Width, "APPPARAMETER", Nothing)
        If FormIsLoaded("frmEinstAllgemein") Then
            AnzeigeFormular.Close()
        End If
        If FormIsLoaded("frmAbgleich") Then
            AnzeigeFormular.Close()
        End If
        If FormIsLoaded("frmVoraussetzungenPrüfen") Then
            AnzeigeFormular.Close()
        End If

        mdlSCSWFlex.Programm_beenden()
    End Sub

    Private Sub FrmHauptForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The stored bounds are applied first and checked afterwards. When height and width both
        ' read as 0, the window opens maximized instead of using the stored values.
        Me.Height = mdlFBDatenbank.FBGetProgrammParameter("frmHauptform_height", mdlFBDatenbank.FBProgramParameterType.INTEGER, "APPPARAMETER", Nothing)
        Me.Top = mdlFBDatenbank.FBGetProgrammParameter("frmHauptform_top", mdlFBDatenbank.FBProgramParameterType.INTEGER, "APPPARAMETER", Nothing)
        Me.Left = mdlFBDatenbank.FBGetProgrammParameter("frmHauptform_left", mdlFBDatenbank.FBProgramParameterType.INTEGER, "APPPARAMETER", Nothing)
        Me.Width = mdlFBDatenbank.FBGetProgrammParameter("frmHauptform_width", mdlFBDatenbank.FBProgramParameterType.INTEGER, "APPPARAMETER", Nothing)
        If (Me.Height = 0 And Me.Width = 0) Then
            Me.WindowState = FormWindowState.Maximized
        Else
            ' Otherwise small or off-screen values are clamped. For example, a stored 150×300
            ' window at left -20 becomes 200×400 at left 0, and the MinimumSize check below can
            ' raise the size further.
            If Me.Height < 200 Then Me.Height = 200
            If Me.Width < 400 Then Me.Width = 400
            If Me.Left < 0 Then Me.Left = 0
            If Me.Top < 0 Then Me.Top = 0
        End If
        ' Mono, unlike Windows, lets a size set here fall below MinimumSize; the settings window takes
        ' this size after its first page is laid out, and shrunk below it Mono shifts the page left.
        If Me.Height < Me.MinimumSize.Height Then Me.Height = Me.MinimumSize.Height
        If Me.Width < Me.MinimumSize.Width Then Me.Width = Me.MinimumSize.Width
        ' The diagnostics button stays visible only when IsIde reports a run under the IDE.
        If mdlAllgemein.IsIde = False Then
            Me.cmdDiag.Visible = False
        End If

        ' A demo license cannot sync. MenueDarstellung also keeps this item disabled on every
        ' later call.
        If mdlGlobal.SCSWFlexLizenz.IST_DEMOVERSION = True Then
            Me.ToolStripMenuItemAbgleichen.Enabled = False
        End If
        ' Both sync intervals are read once here into mdlGlobal, where other code picks them up.
        mdlGlobal.IntervallBestellungAbgleich = mdlFBDatenbank.FBGetProgrammParameter("IntervallBestellungabgleich", mdlFBDatenbank.FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing)
        mdlGlobal.IntervallArtikelAbgleich = mdlFBDatenbank.FBGetProgrammParameter("IntervallArtikelabgleich", mdlFBDatenbank.FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing)

        ' Statusbar_Eintragen sets the version label here, but the label is set again further down
        ' unless one of the early exits below is taken.
        Hintergrundbild_laden()
        Statusbar_Eintragen()
        If Me.WindowState <> FormWindowState.Maximized Then Me.WindowState = FormWindowState.Normal
        Me.BringToFront()
        ' Only the first matching branch runs. The "dbsync" start parameter or either auto-start
        ' flag clicks the sync menu item and leaves the handler, so the autologon check mark and
        ' the version label below are not set on those paths. The update check runs only when none
        ' of them applies.
        If mdlGlobal.ProgrammStartParameter = "dbsync" Then
            Me.ToolStripMenuItemAbgleichen.PerformClick()
            Exit Sub
        ElseIf CBool(mdlFBDatenbank.FBGetProgrammParameter("AutoStartArtikelabgleich", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
            Me.ToolStripMenuItemAbgleichen.PerformClick()
            Exit Sub
        ElseIf CBool(mdlFBDatenbank.FBGetProgrammParameter("AutoStartBestellungabgleich", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
            Me.ToolStripMenuItemAbgleichen.PerformClick()
            Exit Sub
        ElseIf CBool(mdlFBDatenbank.FBGetProgrammParameter("AutoCheckForOnlineupdate", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
            ' Configures the shared Updatecheck settings for a full-release check only, with no
            ' beta address.
            Updatecheck.CheckforFull = True
            Updatecheck.URL_PHP_BETA = ""
            Updatecheck.URL_PHP_FULL = "http://www.vendor.example/Dateien/V5/ObveZo/ObveZoVersion.php"
            Updatecheck.CurrentFullVersion = 5027
            Updatecheck.ChangeURLPath = "http://www.vendor.example/Dateien/V5/ObveZo/ObveZoChange.txt"
            Updatecheck.CheckforBeta = False
            Updatecheck.Silent = True
            Dim UpdatePruefFormular = New FrmCheckforUpdates()
            ' The first pass runs silently. If that dialog returns Yes, the settings switch to
            ' non-silent and the same dialog instance is shown a second time.
            If UpdatePruefFormular.ShowDialog() = DialogResult.Yes Then
                Updatecheck.CheckforBeta = False
                Updatecheck.CheckforFull = True
                Updatecheck.Silent = False
                UpdatePruefFormular.ShowDialog()
            End If
        End If

        ' The check mark mirrors the stored AUTOLOGON flag, and the item's click handler keeps the
        ' two in step.
        Me.ToolStripMenuItemAutoLogonEinAusschalten.Visible = True
        If CBool(mdlFBDatenbank.FBGetProgrammParameter("AUTOLOGON", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
            Me.ToolStripMenuItemAutoLogonEinAusschalten.Checked = True
        Else
            Me.ToolStripMenuItemAutoLogonEinAusschalten.Checked = False
        End If
        ' This replaces the "SWVersion:" text that Statusbar_Eintragen wrote into the same label,
        ' appending the shop version only when one is known.
        If SWversionString <> "" Then
            Me.lblToolStripSWProgrammversion.Text = GetProgrammversion(False) & " Shop: " & SWversionString
        Else
            Me.lblToolStripSWProgrammversion.Text = GetProgrammversion(False)
        End If

    End Sub

    ''' <summary>
    ''' Fills the status bar with the shop version, the program version and the license end. The
    ''' shop version is requested over HTTP only when SWVersionInteger is 0, 100 or 400. Otherwise
    ''' the already known SWversionString is shown, or "???" when it is empty.
    ''' </summary>
    Public Sub Statusbar_Eintragen()
        If SWVersionInteger = 0 Or SWVersionInteger = 100 Or SWVersionInteger = 400 Then
            'Versionsabfrage mous HTTP API
            Shopware5_APIGetVersion_HTTP()
        End If

        If SWversionString <> "" Then
            Me.lblToolStripSWProgrammversion.Text = "SWVersion: " & SWversionString
        Else
            Me.lblToolStripSWProgrammversion.Text = "SWVersion: ???"
        End If
        Me.lblStatus_SCSWProgrammversion.Text = GetProgrammversion(False)
        ' With a full license, the end date turns pink when it lies within 10 days on either side
        ' of today, because the day difference is taken as an absolute value. For example, an end
        ' date 5 days ago gives -5, whose absolute value 5 is below 10, so the label turns pink.
        ' Errors in the date arithmetic are ignored and leave the label uncoloured.
        If mdlGlobal.SCSWFlexLizenz.IST_DEMOVERSION = False Then
            Me.lblToolStripStatusLizenzende.Text = "Lizenz bis: " & Trim(mdlGlobal.SCSWFlexLizenz.LizenzEndeDatum.ToShortDateString())
            Try
                If Math.Abs(DateDiff(DateInterval.Day, mdlGlobal.SCSWFlexLizenz.LizenzEndeDatum, Now())) < 10 Then
                    Me.lblToolStripStatusLizenzende.BackColor = Color.Pink
                End If
            Catch ex As Exception

            End Try
        Else
            ' On the demo path the label shows either that no license was found or the demo end
            ' date, and it is coloured pink in both cases.
            If mdlGlobal.Lizenz = False Then
                lblToolStripStatusLizenzende.Text = "Keine Lizenz gefunden"
            Else
                lblToolStripStatusLizenzende.Text = "DEMO-Lizenz bis: " & Trim(mdlGlobal.SCSWFlexLizenz.LizenzEndeDatum.ToShortDateString())
            End If
            Me.lblToolStripStatusLizenzende.BackColor = Color.Pink
        End If


    End Sub
    ''' <summary>
    ''' Chooses the background image. "&lt;STANDARD&gt;" in any letter case, or an empty parameter,
    ''' selects the built-in title image. An existing file path loads that file, zoomed to the form,
    ''' and a path to a missing file leaves no background. Exceptions inside the Try are swallowed,
    ''' so a broken image file leaves the form without a picture instead of stopping it.
    ''' </summary>
    Public Sub Hintergrundbild_laden()
        Dim strHintergrundbildPfad As String = mdlFBDatenbank.FBGetProgrammParameter("SCSWHINTERGRUNDBILD", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString()

        Try
            If (strHintergrundbildPfad.ToUpper = "<STANDARD>") Or strHintergrundbildPfad = "" Then
                Me.BackgroundImage = My.Resources.SCSWFlex_Titel
                Me.BackgroundImageLayout = ImageLayout.Zoom
            Else
                If File.Exists(strHintergrundbildPfad) Then
                    ' Read into memory first, as the image uploads do, so the file is not held open.
                    Dim backImage As Image = Image.FromStream(New MemoryStream(My.Computer.FileSystem.ReadAllBytes(strHintergrundbildPfad)))
                    Me.BackgroundImage = backImage
                    Me.BackgroundImageLayout = ImageLayout.Zoom
                    Me.Refresh()
                Else
                    Me.BackgroundImage = Nothing
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FrmHauptform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ResizeFormular()
    End Sub
    ''' <summary>
    ''' Makes the held child view fill the client area between the menu bar and the status strip.
    ''' For example, a client height of 600 with a 24-pixel menu and a 22-pixel status strip places
    ''' the child at top 24 with a height of 554. It runs on every resize of the main form and right
    ''' after a child is embedded, and it does nothing when no child is held; errors are ignored.
    ''' </summary>
    Public Sub ResizeFormular()
        If IsNothing(AnzeigeFormular) = False Then
            Try
                AnzeigeFormular.Left = 0
                AnzeigeFormular.Top = Menueleiste.Height
                AnzeigeFormular.Height = Me.ClientSize.Height - Menueleiste.Height - StatusStrip.Height
                AnzeigeFormular.Width = Me.ClientSize.Width

                AnzeigeFormular.Refresh()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the main menu items together. It is called with False when a view is
    ''' opened and with True when the sync view is closed. The sync item stays disabled under a demo
    ''' license whatever the argument is.
    ''' </summary>
    Public Sub MenueDarstellung(ByVal wirdDargestellt As Boolean)
        Me.ToolStripMenuItemKonfiguration.Enabled = wirdDargestellt
        Me.ToolStripMenuItemBeenden.Enabled = wirdDargestellt
        If mdlGlobal.SCSWFlexLizenz.IST_DEMOVERSION = True Then
            Me.ToolStripMenuItemAbgleichen.Enabled = False
        Else
            Me.ToolStripMenuItemAbgleichen.Enabled = wirdDargestellt
        End If
        Me.ToolStripMenuItemInfo.Enabled = wirdDargestellt
        Me.ToolStripMenuItemAufNeueVersionPrüfen.Enabled = wirdDargestellt
        Me.ToolStripMenuItemChangeLogNeuerungenAnsehen.Enabled = wirdDargestellt
        Me.ToolStripMenuItemAnregungenProblemeMelden.Enabled = wirdDargestellt
        Me.ToolStripMenuItemDBSyncEinleiten.Enabled = wirdDargestellt
    End Sub

    ''' <summary>
    ''' Once the window is first shown, the logging check mark is set from the current level, where
    ''' only level 10 counts as checked, and the login form is hidden.
    ''' </summary>
    Private Sub FrmHauptform_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If mdlAllgemein.Protokoll_Protokollierstufe = 10 Then
            Me.ToolStripMenuItemMaximaleProtokollierung.Checked = True
        Else
            Me.ToolStripMenuItemMaximaleProtokollierung.Checked = False
        End If
        FrmLogin.Hide()
    End Sub


    ''' <summary>
    ''' The settings are guarded only when the login status label contains a comma. In that case,
    ''' unless the NoSuperVisorNeeded parameter is true (read into SUPERVISORNEEDED with False as
    ''' the fallback), the label must contain ",SUPER" in any letter case. For example,
    ''' "user,SUPERVISOR" passes, while "user,USER" shows the message and stops here.
    ''' </summary>
    Private Sub MenuItemKonfigurationEinstellungen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemKonfigurationEinstellungen.Click
        Dim SUPERVISORNEEDED As Boolean = BooleanNotDBnull(mdlFBDatenbank.FBGetProgrammParameter("NoSuperVisorNeeded", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing), False)
        If InStr(Me.lblToolStripStatusAnmeldestatus.Text, ",") > 0 Then
            If SUPERVISORNEEDED = False Then
                If InStr(Me.lblToolStripStatusAnmeldestatus.Text.ToUpper, ",SUPER") = 0 Then
                    Meldung = "Sie benötigen einen büro+ Supervisor Account um die Einstellungen ändern zu können." & vbNewLine
                    Meldung = Meldung + "Starten Sie ObveZo erneut und melden Sie sich mit einem Benutzernamen an, der im büro+ Supervisorrechte hat."
                    MessageBox.Show(Meldung, "Kein Supervisor...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
        End If
        MenueDarstellung(False)
        If FormIsLoaded("frmAbgleich") Then
            AnzeigeFormular.Close()
        End If

        ' Unlike the embedded views, the settings open as their own sizable top-level window laid
        ' over the main form's bounds. The main form is then hidden and its clock timer stopped,
        ' so the automatic shutdown check does not run while the settings are open.
        AnzeigeFormular = New FrmEinstAllgemein()
        AnzeigeFormular.FormBorderStyle = FormBorderStyle.Sizable
        AnzeigeFormular.Show()
        AnzeigeFormular.Left = Me.Left
        AnzeigeFormular.Width = Me.Width
        AnzeigeFormular.Top = Me.Top
        AnzeigeFormular.Height = Me.Height
        Me.Timer_Uhrzeit.Enabled = False
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' If one of the three known views is loaded, only that view is closed and the main form stays
    ''' open. When none of them is loaded, any other held child is closed (errors ignored) and the
    ''' main form closes, which runs FrmHauptForm_FormClosing.
    ''' </summary>
    Private Sub ToolStripMenuItemBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemBeenden.Click
        Dim AnzeigeFormularWirdEntladen As Boolean = False
        If FormIsLoaded("frmEinstAllgemein") Then
            AnzeigeFormular.Close()
            AnzeigeFormularWirdEntladen = True
        End If
        If FormIsLoaded("frmAbgleich") Then
            AnzeigeFormularWirdEntladen = True
            MenueDarstellung(True)
            AnzeigeFormular.Close()
        End If
        If FormIsLoaded("frmVoraussetzungenPrüfen") Then
            AnzeigeFormularWirdEntladen = True
            AnzeigeFormular.Close()
        End If

        If AnzeigeFormularWirdEntladen = False Then
            Try
                If IsNothing(AnzeigeFormular) = False Then
                    AnzeigeFormular.Close()
                End If
            Catch ex As Exception
            End Try

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The license is checked again here, before the settings are closed or any view is created.
    ''' </summary>
    Private Sub ToolStripMenuItemAbgleichen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAbgleichen.Click
        If mdlGlobal.SCSWFlexLizenz.IST_DEMOVERSION Then
            MessageBox.Show("Keine gültige Lizenzdatei gefunden - dieser Programmbereich ist gesperrt.")
            Exit Sub
        End If
        If FormIsLoaded("frmEinstAllgemein") Then
            AnzeigeFormular.Close()
        End If
        ' If the sync view is already loaded nothing happens, so repeated clicks do not stack a
        ' second instance.
        If FormIsLoaded("frmAbgleich") Then
            'do nothing
        Else
            MenueDarstellung(False)
            Cursor.Current = Cursors.WaitCursor
            ' The sync view is embedded as a borderless, non-top-level child of this form. It must
            ' be shown before ResizeFormular sizes it to the client area, and the wait cursor
            ' covers its construction.
            AnzeigeFormular = New FrmAbgleich
            AnzeigeFormular.TopLevel = False
            AnzeigeFormular.Parent = Me
            AnzeigeFormular.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            AnzeigeFormular.WindowState = FormWindowState.Normal
            AnzeigeFormular.Show()
            Call ResizeFormular()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub ToolStripMenuItemHilfedateiAufrufen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemHilfedateiAufrufen.Click
        ' The help PDF is expected next to the executable. If it is missing, this is logged and
        ' shown to the user; errors while starting a viewer are ignored.
        Dim Datei As String = Application.StartupPath & "\ShopConnectFlex für Shopware Anleitung.pdf"

        If File.Exists(Datei) = False Then
            Meldung = "Kann Hilfedatei: " & Datei & " nicht finden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            MsgBox(Meldung)
            Exit Sub
        End If
        Try
            System.Diagnostics.Process.Start(Datei)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FernwartungStartenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemFernwartungStarten.Click
        FrmDownload.Fernwartung_starten()
    End Sub

    Private Sub ToolStripMenuItemAufNeueVersionPrüfen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAufNeueVersionPrüfen.Click
        ' Runs an interactive, non-silent full-release check. An IDE run passes a different
        ' CurrentFullVersion than an installed build.
        Updatecheck.CheckforBeta = False
        Updatecheck.CheckforFull = True
        Updatecheck.URL_PHP_BETA = ""
        Updatecheck.URL_PHP_FULL = "http://www.vendor.example/Dateien/V5/ObveZo/ObveZoVersion.php"
        If mdlAllgemein.IsIde Then
            Updatecheck.CurrentFullVersion = 5025
        Else
            Updatecheck.CurrentFullVersion = 5027
        End If
        Updatecheck.ChangeURLPath = "http://www.vendor.example/Dateien/V5/ObveZo/ObveZoChange.txt"
        Updatecheck.Silent = False
        Dim UpdatePruefFormular = New FrmCheckforUpdates()
        UpdatePruefFormular.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItemProtokollordnerÖffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemProtokollordnerÖffnen.Click
        mdlAllgemein.Protokollordneröffnen()
    End Sub


    Private Sub ToolStripMenuItem_AnregungenProblemeMelden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAnregungenProblemeMelden.Click
        ' Copies the SMTP settings from the parameters into FeedbackReceiver before the feedback
        ' form opens. The recipient differs between IDE and installed runs, and the port uses 25
        ' as the fallback argument of IntegerNotDBNull.
        FeedbackReceiver.SMTPAbsender = mdlFBDatenbank.FBGetProgrammParameter("SMTPAbsender", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        FeedbackReceiver.SMTPAuthPassword = mdlFBDatenbank.FBGetProgrammParameter("SMTPAuthPassword", mdlFBDatenbank.FBProgramParameterType.PASSWORD, "APPPARAMETER", Nothing)
        FeedbackReceiver.SMTPAuthUser = mdlFBDatenbank.FBGetProgrammParameter("SMTPAuthUser", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        If mdlAllgemein.IsIde Then
            FeedbackReceiver.SMTPEmpfaenger = "service@vendor.example"
        Else
            FeedbackReceiver.SMTPEmpfaenger = "info@vendor.example"
        End If
        FeedbackReceiver.SMTPPort = mdlAllgemein.IntegerNotDBNull(CStr(mdlFBDatenbank.FBGetProgrammParameter("SMTPPort", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)), 25)
        FeedbackReceiver.SMTPServer = mdlFBDatenbank.FBGetProgrammParameter("SMTPServer", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        FrmFeedback.Show()
        FrmFeedback.BringToFront()
    End Sub

    Private Sub ToolStripMenuItemVoraussetzungenPrüfen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemVoraussetzungenPrüfen.Click
        ' Embeds the prerequisite view the same way as the sync view, but without the license
        ' check or an already-loaded check, so each click creates a new instance in
        ' AnzeigeFormular.
        MenueDarstellung(False)
        If FormIsLoaded("frmAbgleich") Then
            AnzeigeFormular.Close()
        End If
        AnzeigeFormular = New FrmVoraussetzungenPrüfen
        ' Set the Parent Form of the Child window.
        AnzeigeFormular.TopLevel = False
        AnzeigeFormular.Parent = Me
        AnzeigeFormular.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        AnzeigeFormular.WindowState = FormWindowState.Normal
        AnzeigeFormular.Show()
        Call ResizeFormular()
    End Sub

    Private Sub Timer_Uhrzeit_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Uhrzeit.Tick
        ' The clock label is updated on every tick. The shutdown logic runs only when the current
        ' second is a multiple of 5, for example at :05 or :10.
        ToolStripStatusLabelUhrzeit.Text = Format(Now(), "HH:mm")
        If Val(Format(Now(), "ss")) Mod 5 = 0 Then
            'alle 5 Sekunden prüfen
            Dim Shutdowntime As String = FBHashGetProgrammParameter("UHRZEITPROGRAMMBEENDEN", mdlFBDatenbank.FBProgramParameterType.STRING)
            ' "-----" or an empty value means no shutdown time is set, and the start parameter
            ' "noshutdown" switches the feature off.
            If Shutdowntime <> "-----" And Shutdowntime <> "" Then
                If mdlGlobal.ProgrammStartParameter <> "noshutdown" Then
                    ' Shutdown fires in the minute that matches the stored HH:mm. Once
                    ' AutomaticShutDownCounter is above 0, it keeps retrying on later checks even
                    ' after that minute has passed.
                    If (Format(Now(), "HH:mm") = Shutdowntime) Or (mdlGlobal.AutomaticShutDownCounter > 0) Then
                        Meldung = "In den Automatik Einstellungen ist hinterlegt, dass das Programm nun automatisch beendet werden soll."
                        Protokoll.WriteEntry(Meldung, 999)
                        mdlGlobal.AutomaticShutDownCounter = mdlGlobal.AutomaticShutDownCounter + 1
                        ' Programm_beenden is tried in order when the database connection check
                        ' fails, when no child view is held or the held one is hidden, and when
                        ' neither sync is marked GESTARTET.
                        If mdlFBDatenbank.FBCheckFBConnection("APPPARAMETER", Nothing) = False Then
                            mdlSCSWFlex.Programm_beenden()
                        End If
                        If IsNothing(AnzeigeFormular) Then
                            mdlSCSWFlex.Programm_beenden()
                        Else
                            If AnzeigeFormular.Visible = False Then
                                mdlSCSWFlex.Programm_beenden()
                            End If
                        End If
                        If Status_BestellungAbgleich <> Abgleich_Status.GESTARTET And Status_Artikelabgleich <> Abgleich_Status.GESTARTET Then
                            AnzeigeFormular.Close()
                            mdlSCSWFlex.Programm_beenden()
                        End If


                        'Prüfen, ob nach 5 min eine Zwangsschließung eingeleitet werden soll
                        If mdlGlobal.AutomaticShutDownCounter > 60 Then
                            ' The counter rises by one on each check, so from the 61st check on,
                            ' this path closes any loaded child view and then the main form
                            ' itself.
                            Meldung = "Die Automatik konnte auch nach 5 Minuten das Programm nicht beenden - es wird nun zwangsweise beendet."
                            Protokoll.WriteEntry(Meldung, 999)


                            If FormIsLoaded("frmEinstAllgemein") Then
                                AnzeigeFormular.Close()
                            End If
                            If FormIsLoaded("frmAbgleich") Then
                                MenueDarstellung(True)
                                AnzeigeFormular.Close()
                            End If
                            If FormIsLoaded("frmVoraussetzungenPrüfen") Then
                                AnzeigeFormular.Close()
                            End If

                            Try
                                AnzeigeFormular.Close()
                            Catch ex As Exception
                            End Try

                            Me.Close()
                        End If
                    End If
                End If
            End If
            'Workaround, da Shopware5 eigene Cookies für das Logon verwendet und hier droppt
            FrmLogin.Hide()
        End If

    End Sub

    Private Sub ToolStripMenuItemShopcacheLeeren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemShopcacheLeeren.Click
        ' Calls Shopcache_leeren with False as its only argument.
        mdlSCSWFlex.Shopcache_leeren(False)
    End Sub
    Private Sub ToolStripMenuItemChangeLogNeuerungenAnsehen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemChangeLogNeuerungenAnsehen.Click
        ' Shows the same changelog address that the update check uses, as a modal dialog.
        Dim ChangeLogFormular As New FrmChangelog("http://www.vendor.example/Dateien/V5/ObveZo/ObveZoChange.txt")
        ChangeLogFormular.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItemInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemInfo.Click
        FrmInfo.Show()
    End Sub
    Private Sub ToolStripMenuItemStatistik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemStatistik.Click
        FrmStatistik.Show()
    End Sub

    Private Sub CmdDiag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiag.Click
        Me.cmdDiag.Visible = False
    End Sub

    Private Sub ToolStripMenuItemAutoLogonEinAusschalten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAutoLogonEinAusschalten.Click
        ' Flips both the stored AUTOLOGON flag and the check mark, which FrmHauptForm_Load set
        ' from that same flag.
        If Me.ToolStripMenuItemAutoLogonEinAusschalten.Checked = True Then
            mdlFBDatenbank.FBSetProgrammParameter("AUTOLOGON", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, False, "APPPARAMETER", Nothing)
            Me.ToolStripMenuItemAutoLogonEinAusschalten.Checked = False
        Else
            mdlFBDatenbank.FBSetProgrammParameter("AUTOLOGON", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
            Me.ToolStripMenuItemAutoLogonEinAusschalten.Checked = True
        End If

    End Sub

    Private Sub ToolStripMenuItemLizenzordnerÖffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemLizenzordnerÖffnen.Click
        ' Opens the Lizenz subfolder of CommonAppDataFolder through the shell, ignoring errors
        ' such as a missing folder.
        Dim ProStart As New ProcessStartInfo
        Try
            ProStart.FileName = mdlAllgemein.CommonAppDataFolder & "\Lizenz"
            ProStart.WindowStyle = ProcessWindowStyle.Normal
            Process.Start(ProStart)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ToolStripMenuItemDBSyncEinleiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDBSyncEinleiten.Click
        ' The interval is read as DOUBLE and assigned to an Integer, so VB's numeric conversion
        ' applies. A value of 0 days refuses a manual sync.
        Dim IntervallDBSync As Integer = mdlFBDatenbank.FBGetProgrammParameter("INTERVALLDBSYNCTAGE", mdlFBDatenbank.FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing)
        If IntervallDBSync = 0 Then
            MessageBox.Show("In den Automatikeinstellungen ist hinterlegt, dass niemals (0 Tage) ein DBSync stattfinden soll - hier kann kein manueller DBSync eingeleitet werden.", "Kein DBSync möglich!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The confirmation defaults to No, so pressing Enter cancels.
        If MessageBox.Show("Sicher, dass ein DBSync gewünscht wird?", "DBSync ?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Exit Sub
        End If
        'DBSync einleiten
        mdlFBDatenbank.FBDeleteTableContent("SYNC_N_ARTIKEL", Nothing)


        'GEN setzen
        Dim strSQL As String
        ' After SYNC_N_ARTIKEL is emptied, its GSNA_ID sequence is restarted. The same is then
        ' done for SYNC_s_articles and GEN_SYNC_S_ARTICLES_ID.
        strSQL = "ALTER SEQUENCE GSNA_ID RESTART WITH 1;"
        Dim FEHLERTEXT As String = ""
        mdlFBDatenbank.FBExecuteSQLNonQuery(strSQL, Nothing, FEHLERTEXT)


        'DBSync einleiten
        mdlFBDatenbank.FBDeleteTableContent("SYNC_s_articles", Nothing)


        'GEN setzen
        strSQL = "ALTER SEQUENCE GEN_SYNC_S_ARTICLES_ID RESTART WITH 1;"
        FEHLERTEXT = ""
        mdlFBDatenbank.FBExecuteSQLNonQuery(strSQL, Nothing, FEHLERTEXT)

        ' Last, DBSYNCDATUM is set back to a far-past date, after both tables have been emptied.
        mdlFBDatenbank.FBSetProgrammParameter("DBSYNCDATUM", mdlFBDatenbank.FBProgramParameterType.DATE, "01/01/1900", "APPPARAMETER", Nothing)
    End Sub

    Private Sub ToolStripMenuItemMaximaleProtokollierung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemMaximaleProtokollierung.Click
        ' Maps the check state to logging level 10 or 0, the same level that FrmHauptform_Shown
        ' reads to set this check mark.
        If ToolStripMenuItemMaximaleProtokollierung.Checked = True Then
            Protokoll_Protokollierstufe = 10
        Else
            Protokoll_Protokollierstufe = 0
        End If
    End Sub
End Class
