Imports System.IO
Imports System.Windows.Forms
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports Xunit
Imports ObveZo
Imports ObveZo.My.MyProject
Imports Typ = ObveZo.mdlFBDatenbank.FBProgramParameterType

''' <summary>
''' The start parameters (with the built program as a second process) and the items of the main menu.
''' </summary>
Public Class HauptmenueTests
    ''' <summary>
    ''' The test run's own folder. The built program is started from here, and its Protokoll
    ''' subfolder is searched for log files.
    ''' </summary>
    Private Shared ReadOnly Ordner As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' Opens a fresh connection for each call and returns only the first column of the first row.
    ''' The connection and command are disposed when the Using block is left, including on the early
    ''' Return.
    ''' </summary>
    Private Shared Function FB(SQL As String) As Object
        Using c As New FbConnection("User=SYSDBA;Password=masterkey;Database=ObveZo;DataSource=localhost;Charset=UTF8"), cmd As New FbCommand(SQL, c)
            c.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function Shop(SQL As String, ParamArray Werte() As Object) As Object
        Using c As New MySqlConnection("server=127.0.0.1;uid=shop;pwd=shop;database=shopware;charset=utf8mb4"), cmd As New MySqlCommand(SQL, c)
            For i = 0 To Werte.Length - 1 : cmd.Parameters.AddWithValue("@" & i, Werte(i)) : Next
            c.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Program parameters are written and read on the UI thread through Ausfuehren. This keeps them
    ''' in step with the work the program's own forms and timers do there.
    ''' </summary>
    Private Shared Sub Setzen(Name As String, t As Typ, Wert As Object)
        Ausfuehren(Sub() FBSetProgrammParameter(Name, t, Wert))
    End Sub
    Private Shared Function Lesen(Name As String, t As Typ) As Object
        Return Ausfuehren(Function() FBGetProgrammParameter(Name, t))
    End Function

    ''' <summary>
    ''' PerformClick runs inside the queued work, so Ausfuehren returns only after the click handler
    ''' has finished. A modal window opened by the handler would hold the test thread until it
    ''' closes, which is why KlickenModal exists for those items.
    ''' </summary>
    Private Shared Sub Klicken(Punkt As Func(Of FrmHauptForm, ToolStripItem))
        Ausfuehren(Sub() Punkt(Forms.FrmHauptForm).PerformClick())
    End Sub

    ''' <summary>Starts the built program as a second process with the given start parameter.</summary>
    Private Shared Function Prozess(Parameter As String) As Process
        ' The exe path is quoted so a folder with spaces stays one argument. The working directory
        ' is the test folder, so the second process runs from the folder whose Protokoll subfolder
        ' the test later reads.
        Return Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Ordner, "ObveZo.exe") & """ " & Parameter) With {.UseShellExecute = False, .WorkingDirectory = Ordner})
    End Function

    <Fact>
    Public Sub Start_mit_gespeicherter_Anmeldung_meldet_sich_selbst_an_und_endet_zur_hinterlegten_Uhrzeit()
        Programm.Starten()
        ' Past second 40, the test sleeps into the next minute. For example, at second 45 it
        ' sleeps (62 - 45) = 17 seconds and wakes at second 2. This leaves the HH:mm value taken
        ' next valid long enough for the second process to start, log on and reach the shutdown
        ' time within that minute.
        If Now.Second > 40 Then Threading.Thread.Sleep((62 - Now.Second) * 1000)
        ' The shutdown time is set to the current minute, so the second process should end as soon
        ' as it checks the time after logging on.
        Dim Uhrzeit = Now.ToString("HH:mm"), p As Process = Nothing
        ' This process was started without /noshutdown: it takes the part of one that was.
        Ausfuehren(Sub()
                       ProgrammStartParameter = "noshutdown"
                       FBSetProgrammParameter("AUTOLOGON", Typ.BOOLEAN, True)
                       FBSetProgrammParameter("BPAnmeldename", Typ.STRING, "Demo,admin")
                       FBSetProgrammParameter("BPAnmeldekennwort", Typ.PASSWORD, "")
                       FBSetProgrammParameter("UHRZEITPROGRAMMBEENDEN", Typ.STRING, Uhrzeit)
                       FBHashProgrammParameter.Clear()
                   End Sub)
        Try
            ' Taken before the launch so that only log files written by this run are considered.
            Dim Start = Now
            p = Prozess("/MaxProt")
            ' 70 seconds covers a full minute plus start-up. WaitForExit returns False if the
            ' process is still running, which fails the assertion, and the Finally block then
            ' kills it.
            Assert.True(p.WaitForExit(70000), "Das Programm endet nicht von selbst.")
            ' First throws if no recent log mentions the start with /MaxProt, so a missing log
            ' also fails the test.
            Dim Datei = New DirectoryInfo(Path.Combine(Ordner, "Protokoll")).GetFiles("*.txt").Where(Function(d) d.LastWriteTime >= Start).
                Select(Function(d) File.ReadAllText(d.FullName)).First(Function(t) t.Contains("ObveZo.exe /MaxProt"))
            Assert.Contains("Anmeldung an büro+: Demo,admin", Datei)
            Assert.Contains("Das Programm wird automatisch beendet.", Datei)
            ' Here the same rule ran on the clock and held off because of noshutdown.
            Assert.True(Warten(Function() Forms.FrmHauptForm.ToolStripStatusLabelUhrzeit.Text = Uhrzeit OrElse Now.ToString("HH:mm") <> Uhrzeit, 5))
            Assert.Equal(0, Ausfuehren(Function() AutomaticShutDownCounter))
        Finally
            ' p stays Nothing if Prozess threw, and an exited process must not be killed again.
            If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
            ' Undoes the auto logon, shutdown time and start parameter so that later tests in this
            ' process start without them.
            Ausfuehren(Sub()
                           FBSetProgrammParameter("UHRZEITPROGRAMMBEENDEN", Typ.STRING, "-----")
                           FBSetProgrammParameter("AUTOLOGON", Typ.BOOLEAN, False)
                           FBHashProgrammParameter.Clear()
                           ProgrammStartParameter = ""
                       End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Fragezeichen_als_Startparameter_zeigt_die_Hilfe()
        Programm.Starten()
        ' The help window does not end the process, so it is killed in Finally.
        Dim p = Prozess("/?")
        Try
            Dim Fenster = Function()
                              ' xwininfo lists every window on the X display with its title. The
                              ' locale is forced so the titles are printed as UTF-8.
                              Dim si As New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True}
                              si.EnvironmentVariables("LC_ALL") = "C.UTF-8"
                              Dim x = Process.Start(si)
                              Return x.StandardOutput.ReadToEnd()
                          End Function
            ' Polls for up to 30 seconds for a window whose title contains Startparameter. On
            ' failure, the whole window tree is put into the message.
            Assert.True(Warten(Function() Fenster().Contains("Startparameter"), 30), "Keine Hilfe: " & Fenster())
        Finally
            p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub NoAuto_laesst_die_gespeicherte_Anmeldung_stehen()
        Programm.Starten()
        ' A stored logon is put in place so the test can show that noauto keeps it rather than
        ' using or clearing it.
        Setzen("AUTOLOGON", Typ.BOOLEAN, True)
        Setzen("BPAnmeldename", Typ.STRING, "Demo,admin")
        Try
            Assert.True(Ausfuehren(Function()
                                       ' Set inside the UI work before FrmLogin is created, so the
                                       ' form already sees noauto while it loads.
                                       ProgrammStartParameter = "noauto"
                                       Using f As New FrmLogin
                                           f.Show()
                                           ' Lets the pending load and show messages run before
                                           ' the fields are read.
                                           System.Windows.Forms.Application.DoEvents()
                                           ' The stored name Demo,admin is expected to split into
                                           ' company Demo and user admin, with the logon button
                                           ' still usable.
                                           Dim Ergebnis = f.cmdAnmelden.Enabled AndAlso f.txtBenutzer.Text = "admin" AndAlso f.ComboMandant.Text = "Demo"
                                           f.Hide()
                                           Return Ergebnis
                                       End Using
                                   End Function))
        Finally
            ' Resets the start parameter and auto logon even when the assertion fails.
            Ausfuehren(Sub() ProgrammStartParameter = "")
            Setzen("AUTOLOGON", Typ.BOOLEAN, False)
        End Try
    End Sub

    <Fact>
    Public Sub Einstellungen_nur_mit_Supervisor_oder_Freigabe_und_danach_laeuft_die_Uhr_weiter()
        Programm.Starten()
        Setzen("NoSuperVisorNeeded", Typ.BOOLEAN, False)
        ' Emptied first so a caption left over from another test cannot satisfy the check.
        Meldungen.Clear()
        Klicken(Function(h) h.ToolStripMenuItemKonfigurationEinstellungen)
        ' The refusal arrives as a message box. Oberflaeche records its caption and closes it with
        ' the current Antwort.
        Assert.Contains("Kein Supervisor...", Meldungen)
        Assert.True(Ausfuehren(Function() Forms.FrmHauptForm.Visible))
        Setzen("NoSuperVisorNeeded", Typ.BOOLEAN, True)
        Klicken(Function(h) h.ToolStripMenuItemKonfigurationEinstellungen)
        Try
            ' With the release, the settings window becomes AnzeigeFormular and the main window is
            ' hidden while it is open.
            Assert.True(Ausfuehren(Function() TypeOf AnzeigeFormular Is FrmEinstAllgemein AndAlso AnzeigeFormular.Visible AndAlso Not Forms.FrmHauptForm.Visible))
        Finally
            ' Closed in Finally so the main window comes back even after a failed assertion.
            Ausfuehren(Sub() AnzeigeFormular.Close())
        End Try
        ' After closing, the main window must be visible again with its clock timer running and
        ' the configuration menu enabled.
        Assert.True(Ausfuehren(Function() Forms.FrmHauptForm.Visible AndAlso Forms.FrmHauptForm.Timer_Uhrzeit.Enabled AndAlso Forms.FrmHauptForm.ToolStripMenuItemKonfiguration.Enabled))
    End Sub

    <Fact>
    Public Sub Voraussetzungen_pruefen_setzt_die_Freigabe_nach_dem_Ergebnis()
        Programm.Starten()
        ' Starts from False, so a True afterwards can only come from the check itself.
        Setzen("PrecheckOK", Typ.BOOLEAN, False)
        Klicken(Function(h) h.ToolStripMenuItemVoraussetzungenPrüfen)
        ' The click leaves the check window in AnzeigeFormular. The cast throws if another form is
        ' there.
        Dim f As FrmVoraussetzungenPrüfen = Ausfuehren(Function() CType(AnzeigeFormular, FrmVoraussetzungenPrüfen))
        Try
            ' Runs the whole check synchronously on the UI thread before the label is read.
            Ausfuehren(Sub() f.cmdprüfen.PerformClick())
            Assert.Equal("Prüfung beendet...", Ausfuehren(Function() f.lblPrecheck.Text))
            Assert.True(Ausfuehren(Function() f.DGVBPCheck.Rows.Count) > 0)
            ' The stored flag must be True exactly when the licence label differs from KEINE
            ' FREISCHALTUNG.
            Assert.Equal(Ausfuehren(Function() f.lblFreischaltung.Text) <> "KEINE FREISCHALTUNG", CBool(Lesen("PrecheckOK", Typ.BOOLEAN)))
        Finally
            Ausfuehren(Sub() f.CmdExit.PerformClick())
        End Try
        Assert.True(Ausfuehren(Function() Forms.FrmHauptForm.ToolStripMenuItemKonfiguration.Enabled))
    End Sub

    <Fact>
    Public Sub AutoLogon_und_maximale_Protokollierung_schalten_um()
        Programm.Starten()
        Dim Vorher = CBool(Lesen("AUTOLOGON", Typ.BOOLEAN))
        ' The check mark is aligned with the stored value first, so each click flips both from the
        ' same starting point.
        Ausfuehren(Sub() Forms.FrmHauptForm.ToolStripMenuItemAutoLogonEinAusschalten.Checked = Vorher)
        Klicken(Function(h) h.ToolStripMenuItemAutoLogonEinAusschalten)
        Assert.Equal(Not Vorher, CBool(Lesen("AUTOLOGON", Typ.BOOLEAN)))
        Klicken(Function(h) h.ToolStripMenuItemAutoLogonEinAusschalten)
        Assert.Equal(Vorher, CBool(Lesen("AUTOLOGON", Typ.BOOLEAN)))
        Klicken(Function(h) h.ToolStripMenuItemMaximaleProtokollierung)
        ' The first click raises the log level to 10, and the second brings it back to 0.
        Assert.Equal(10, Ausfuehren(Function() Protokoll_Protokollierstufe))
        Klicken(Function(h) h.ToolStripMenuItemMaximaleProtokollierung)
        Assert.Equal(0, Ausfuehren(Function() Protokoll_Protokollierstufe))
    End Sub

    <Fact>
    Public Sub Shopcache_leeren_ruft_die_Shop_API()
        Programm.Starten()
        ' Counts exact matches in the API log. Comparing before and after keeps earlier entries
        ' from mattering. ReadAllLines throws if the log is missing.
        Dim Zeilen = Function() File.ReadAllLines("/tmp/shopwareapi.log").Count(Function(z) z = "DELETE /api/caches/http")
        Dim Vorher = Zeilen()
        Klicken(Function(h) h.ToolStripMenuItemShopcacheLeeren)
        ' The failure message carries SWVersionInteger to help tell which API path was taken.
        Assert.True(Warten(Function() Zeilen() > Vorher, 20), "Kein DELETE api/caches: " & Ausfuehren(Function() SWVersionInteger))
    End Sub

    <Fact>
    Public Sub DBSync_einleiten_und_DBSync_lesen_die_Artikel_aus_dem_ERP()
        Programm.Starten()
        ' An interval of 0 days makes the program refuse the sync with a message box.
        Setzen("INTERVALLDBSYNCTAGE", Typ.DOUBLE, 0)
        Meldungen.Clear()
        Klicken(Function(h) h.ToolStripMenuItemDBSyncEinleiten)
        Assert.Contains("Kein DBSync möglich!", Meldungen)
        Setzen("INTERVALLDBSYNCTAGE", Typ.DOUBLE, 7)
        ' The confirmation box is answered Yes. Antwort goes back to OK in Finally, so later
        ' message boxes in any test get OK again.
        Oberflaeche.Antwort = DialogResult.Yes
        Try
            Klicken(Function(h) h.ToolStripMenuItemDBSyncEinleiten)
        Finally
            Oberflaeche.Antwort = DialogResult.OK
        End Try
        ' After confirming, the article table is empty and the sync date is back at 1/1/1900.
        Assert.Equal(0, CInt(FB("select count(*) from SYNC_N_ARTIKEL")))
        Assert.Equal(#1/1/1900#, CDate(Lesen("DBSYNCDATUM", Typ.DATE)).Date)

        ' The sync window opens FrmDBSync over itself; the window stands behind the licence check.
        Dim Erp As New DataSet
        ' Reads the Demo company's article export. Soll is the number of articles flagged for the
        ' shop, which the sync is expected to import.
        Erp.ReadXml(Path.Combine(Environment.GetEnvironmentVariable("BPNT_DATA"), "Demo", "Artikel.xml"))
        Dim Soll = Erp.Tables("Artikel").Select("WShopKZ = true").Length
        Ausfuehren(Sub()
                       AnzeigeFormular = New FrmAbgleich
                       ' Posted with BeginInvoke so Ausfuehren returns before the sync window
                       ' starts its work.
                       Forms.FrmHauptForm.BeginInvoke(New MethodInvoker(Sub() Forms.FrmDBSync.Visible = True))
                   End Sub)
        Try
            ' The failure message joins every message box caption recorded so far.
            Assert.True(DBSync_fertig(), String.Join(" | ", Meldungen))
            Assert.Equal("Alle Tabellen korrekt eingelesen.", Ausfuehren(Function() Forms.FrmDBSync.lblAbarbeitung.Text))
            Assert.Equal(Soll, CInt(FB("select count(*) from SYNC_N_ARTIKEL where wshopkz=1")))
            Assert.Equal(Today, CDate(Lesen("DBSYNCDATUM", Typ.DATE)).Date)
        Finally
            Ausfuehren(Sub()
                           ' The auto-close timer is stopped before Close.
                           Forms.FrmDBSync.TimerAutoSchliessen.Stop()
                           Forms.FrmDBSync.Close()
                           AnzeigeFormular.Dispose()
                           AnzeigeFormular = Nothing
                       End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub Abgleichen_bleibt_in_der_Demo_gesperrt_und_Info_nennt_sie()
        Programm.Starten()
        Assert.False(Ausfuehren(Function() Forms.FrmHauptForm.ToolStripMenuItemAbgleichen.Enabled))
        ' Without a licence, the status bar names none and the sync menu item stays disabled.
        Assert.Equal("Keine Lizenz gefunden", Ausfuehren(Function() Forms.FrmHauptForm.lblToolStripStatusLizenzende.Text))
        Klicken(Function(h) h.ToolStripMenuItemInfo)
        Try
            Dim Text = Ausfuehren(Function() Forms.FrmInfo.lblInfo.Text)
            Assert.Contains("DEMO Modus", Text)
            Assert.Contains("Anmeldung: Demo,admin", Text)
        Finally
            Ausfuehren(Sub() Forms.FrmInfo.Close())
        End Try
    End Sub

    <Fact>
    Public Sub Statistik_zaehlt_die_Bestellungen_des_Shops()
        Programm.Starten()
        ' Mod binds tighter than &, so at most eight digits follow T1. For example, ticks ending
        ' in 12345678 give T112345678.
        Dim Nr = "T1" & Now.Ticks Mod 100000000
        Shop("insert into s_order (ordernumber, ordertime) values (@0, now())", Nr)
        ' The best seller has one order line more than any other article; another article sorts before it.
        Dim Zeilen = CInt(Shop("select coalesce(max(n), 0) + 1 from (select count(*) n from s_order_details where ordernumber<>'0' group by articleordernumber) a"))
        ' The loop runs Zeilen + 1 times: one line for article 00…, then Zeilen lines for ZZ…. ZZ
        ' therefore becomes the best seller by count, even though 00 sorts first by name.
        For i = 0 To Zeilen
            Shop("insert into s_order_details (ordernumber, articleordernumber) values (@0, @1)", Nr, If(i = 0, "00", "ZZ") & Nr)
        Next
        Try
            Klicken(Function(h) h.ToolStripMenuItemStatistik)
            Dim Text = Ausfuehren(Function() Forms.FrmStatistik.lblStatistik.Text)
            ' Closed before the assertions so a failure does not leave the window open.
            Ausfuehren(Sub() Forms.FrmStatistik.Close())
            ' The expected totals come from the same exclusions and date rule queried directly.
            Assert.Contains("Bestellungen gesamt: " & CInt(Shop("select count(*) from s_order where ordernumber<>'0'")), Text)
            Assert.Contains("Bestellungen heute: " & CInt(Shop("select count(*) from s_order where date(ordertime)=current_date")), Text)
            Assert.Contains("meistverkaufter Artikel: ZZ" & Nr & " (" & Zeilen & ")", Text)
        Finally
            ' Detail lines are removed before their order.
            Shop("delete from s_order_details where ordernumber=@0", Nr)
            Shop("delete from s_order where ordernumber=@0", Nr)
        End Try
    End Sub

    <Fact>
    Public Sub Feedback_geht_mit_den_Mail_Einstellungen_als_Mail_hinaus()
        Programm.Starten()
        ' The mail settings are typed into the settings form and the form is closed, as a user
        ' would do, pointing at a local SMTP server on port 2525.
        Ausfuehren(Sub()
                       Using m As New FrmEinstAllgMail
                           m.Show()
                           m.TxtSMTPServer.Text = "127.0.0.1"
                           m.TxtSMTPPort.Text = "2525"
                           m.TxtSMTPAbsender.Text = "shop@example.test"
                           m.TxtSMTPEmpfaenger.Text = "admin@example.test"
                           m.Close()
                       End Using
                   End Sub)
        ' A unique subject lets the test find this mail among others in the mail folder.
        Dim Betreff = "T1-" & Guid.NewGuid.ToString("N")
        Klicken(Function(h) h.ToolStripMenuItemAnregungenProblemeMelden)
        Ausfuehren(Sub()
                       Forms.FrmFeedback.txtBetreff.Text = Betreff
                       Forms.FrmFeedback.txtNachricht.Text = "Testnachricht"
                       Forms.FrmFeedback.cmdSenden.PerformClick()
                   End Sub)
        ' Scans the maildir's new folder and returns the first message containing the subject, or
        ' Nothing if there is none yet.
        Dim Mail = Function() Directory.GetFiles("/tmp/ObveZoMails/new").Select(Function(d) File.ReadAllText(d)).FirstOrDefault(Function(t) t.Contains(Betreff))
        ' On failure, the message shows the feedback window's status text.
        Assert.True(Warten(Function() Mail() IsNot Nothing, 20), Ausfuehren(Function() Forms.FrmFeedback.lblStatus.Text))
        Assert.Contains("info@vendor.example", Mail())
        ' The mail must go to the vendor address and carry the current logon.
        Assert.Contains("Anmeldung: Demo,admin", Mail())
    End Sub

    ''' <summary>Clicks a menu item whose window is modal: the click is posted, so the test goes on while the dialog runs.</summary>
    Private Shared Sub KlickenModal(Punkt As Func(Of FrmHauptForm, ToolStripItem))
        ' The click is posted, so the queued work ends at once. The dialog's own message loop
        ' keeps ticking the work timer, so later Ausfuehren calls still run.
        Ausfuehren(Sub() Forms.FrmHauptForm.BeginInvoke(New MethodInvoker(Sub() Punkt(Forms.FrmHauptForm).PerformClick())))
    End Sub

    ''' <summary>The open window of that type, if any; called on the UI thread (in Ausfuehren or Warten).</summary>
    Private Shared Function Offen(Of F As Form)() As F
        ' Returns Nothing when no window of that type is open.
        Return System.Windows.Forms.Application.OpenForms.OfType(Of F).FirstOrDefault()
    End Function

    ''' <summary>The vendor's site is served from /srv/vendor (tools/setup.sh); the test puts the files there.</summary>
    Private Shared Sub Herstellerdatei(Pfad As String, Inhalt As String)
        ' Any missing subfolders are created, and an existing file is overwritten.
        Dim Datei = Path.Combine("/srv/vendor/Dateien", Pfad)
        Directory.CreateDirectory(Path.GetDirectoryName(Datei))
        File.WriteAllText(Datei, Inhalt)
    End Sub

    <Fact>
    Public Sub Neue_Version_und_Neuerungen_kommen_von_der_Herstellerseite()
        Programm.Starten()
        ' A unique text, so a change log left from an earlier run cannot match.
        Dim Neu = "Neu in 5031: " & Guid.NewGuid.ToString("N")
        Herstellerdatei("V5/ObveZo/ObveZoChange.txt", Neu)
        ' Each case is a version and the status text expected for it, separated by a bar: 5031
        ' expects the new-version text, 5027 the current-version text.
        For Each Fall In {"5031|Eine neue Version ist verfügbar: 5031", "5027|Sie verwenden die aktuelle Version (5027)"}
            Herstellerdatei("V5/ObveZo/ObveZoVersion.php", Fall.Split("|"c)(0))
            KlickenModal(Function(h) h.ToolStripMenuItemAufNeueVersionPrüfen)
            ' While no update window is open, the null-conditional yields an empty string, so the
            ' check keeps polling instead of throwing.
            Assert.True(Warten(Function() If(Offen(Of FrmCheckforUpdates)()?.lblStatus.Text, "").Contains(Fall.Split("|"c)(1)), 20), Ausfuehren(Function() Offen(Of FrmCheckforUpdates)()?.lblStatus.Text))
            If Fall.StartsWith("5031") Then
                ' The change log button opens a modal window, so its click is also posted rather
                ' than run inside the queued work.
                Ausfuehren(Sub() Offen(Of FrmCheckforUpdates)().BeginInvoke(New MethodInvoker(Sub() Offen(Of FrmCheckforUpdates)().cmdChangelog.PerformClick())))
                Assert.True(Warten(Function() If(Offen(Of FrmChangelog)()?.txtChangelog.Text, "") = Neu, 20))
                Ausfuehren(Sub() Offen(Of FrmChangelog)().Close())
            End If
            Ausfuehren(Sub() Offen(Of FrmCheckforUpdates)().Close())
            ' Waits until the window is really gone, so the next round does not read the old one.
            Assert.True(Warten(Function() Offen(Of FrmCheckforUpdates)() Is Nothing))
        Next
        ' The menu's own change log item reads the same file.
        KlickenModal(Function(h) h.ToolStripMenuItemChangeLogNeuerungenAnsehen)
        ' The window is matched on the exact text written to the vendor folder.
        Assert.True(Warten(Function() If(Offen(Of FrmChangelog)()?.txtChangelog.Text, "") = Neu, 20))
        Ausfuehren(Sub() Offen(Of FrmChangelog)().Close())
    End Sub

    <Fact>
    Public Sub Fernwartung_wird_von_der_Herstellerseite_geladen_und_gestartet()
        Programm.Starten()
        ' Any program stands in for the remote support tool: Mono's assembly linker, which only prints its usage.
        Dim Werkzeug = "/usr/lib/mono/4.5/al.exe", Ziel = Path.Combine(Path.GetTempPath(), "Fernwartung.exe")
        Herstellerdatei("Fernwartung/Fernwartung.exe", "")
        File.Copy(Werkzeug, "/srv/vendor/Dateien/Fernwartung/Fernwartung.exe", True)
        ' Removed first, so equal bytes afterwards prove a fresh download.
        File.Delete(Ziel)
        Klicken(Function(h) h.ToolStripMenuItemFernwartungStarten)
        ' Once the download has started without an error, the window closes itself.
        Assert.True(Warten(Function() Not Forms.FrmDownload.Visible, 20), Ausfuehren(Function() Forms.FrmDownload.lblStatus.Text))
        ' The downloaded file must match the tool byte for byte.
        Assert.Equal(File.ReadAllBytes(Werkzeug), File.ReadAllBytes(Ziel))
    End Sub

    <Fact>
    Public Sub Hilfedatei_fehlt_und_das_wird_gemeldet()
        Programm.Starten()
        ' Any new message box after the click counts as the report that the help file is missing.
        Dim Vorher = Meldungen.Count
        Klicken(Function(h) h.ToolStripMenuItemHilfedateiAufrufen)
        Assert.True(Warten(Function() Meldungen.Count > Vorher, 10))
    End Sub
End Class
