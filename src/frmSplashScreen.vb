' Runs the startup sequence before login: the constructor sets component licensing and the report
' engine's help-text handler, and Load blocks a second instance, picks the data folder, checks the
' client installation, reads command-line switches, checks the client version and logs system
' data. A timer then opens the login form. The order in Load matters: CommonAppDataFolder must be
' set before StartParameterCheck, because that creates the log folder beneath it and assigns
' Protokoll, which the version entries written afterwards rely on. PBarPlus advances the splash
' progress bar.
Option Explicit On
Imports System.IO
Imports System.Text.RegularExpressions

Public NotInheritable Class frmSplashScreen

    Public Sub New()
        PureComponents.EntrySet.Licensing.RunTimeLicenseKey = "<ENTRYSET_RUNTIME_LICENSE_KEY>"
        PureComponents.ActionSet.Licensing.RunTimeLicenseKey = "<ACTIONSET_RUNTIME_LICENSE_KEY>"
        LL19.LL_Initialisieren()
        ' The handler from LL19 is swapped for the one in mdlBP_LL_Felder, so variable help texts
        ' come from the latter.
        RemoveHandler LL19.LL.VariableHelpText, AddressOf LL19.LL_VariableHelpText
        AddHandler LL19.LL.VariableHelpText, AddressOf mdlBP_LL_Felder.LL_VariableHelpText_BP
        InitializeComponent()
    End Sub

    Private Sub FrmSplashScreen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    Private Sub SplashScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim AnwendungsFolder As String = ""

        Dim Programmversion As String = ""
        Dim BPVersionTxt As String = ""
        Dim BPVersionNr As String = ""

        ' Processes are counted by this executable's file name. A count above one means another
        ' copy is already running, so this start is ended.
        If Process.GetProcessesByName(Path.GetFileNameWithoutExtension(Application.ExecutablePath)).Length > 1 Then
            Meldung = "Das Programm ist bereits gestartet. Es kann nur einmal gestartet sein."
            MessageBox.Show(Meldung, "ObveZo läuft bereits.", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Programm_beenden()
        End If

        Me.TransparencyKey = Color.White
        CSProgrammLizenz.LizenzMindestDatum = CDate("01.01.2019")
        CommonAppDataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

        CommonAppDataFolder = IO.Path.Combine(CommonAppDataFolder, "Allerex")
        ' This takes the last component of the executable's folder by cutting after the last "\".
        ' For example, "C:\Apps\Tool\Prog.exe" gives "Tool".
        AnwendungsFolder = Mid(Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath), InStrRev(Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath), "\") + 1)
        Dim Anwendung As String = Path.GetDirectoryName(System.Windows.Forms.Application.StartupPath)

        ' Under the IDE the data folder name is fixed. Otherwise it is named after the install
        ' folder, so installs in different folders keep separate data and logs.
        If IsIde() Then
            CommonAppDataFolder = IO.Path.Combine(CommonAppDataFolder, "ObveZo")
        Else
            CommonAppDataFolder = Path.Combine(CommonAppDataFolder, AnwendungsFolder)
        End If
        Version.Text = GetProgrammversion(False)
        Copyright.Text = My.Application.Info.Copyright

        Refresh()
        ' BPGetKundendaten returning False means the client software was not found, and the
        ' program is ended.
        If BPGetKundendaten() = False Then
            MessageBox.Show("büro+ Client nicht gefunden. Bitte installieren Sie zunächst den Client der Anwendung.", "Kein büro+ gefunden!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Programm_beenden()
        End If

        StartParameterCheck()

        BPVersionTxt = BPVersion_Registry()
        Protokoll.WriteEntry("büro+ Version Registry: *" & BPVersionTxt & "*", ProtokollTraceLevels.Error)
        ' The text before the first "|" is the name, and the part after the last "|" is the
        ' number, e.g. "Name|7120" gives "Name" and "7120". Without a "|" the name stays empty.
        Programmversion = Microsoft.VisualBasic.Left(BPVersionTxt, Math.Max(0, InStr(BPVersionTxt, "|") - 1))
        Protokoll.WriteEntry("büro+ Version Text: *" & Programmversion & "*", ProtokollTraceLevels.Error)
        BPVersionNr = Mid(BPVersionTxt, InStrRev(BPVersionTxt, "|") + 1)
        Protokoll.WriteEntry("büro+ Wert: *" & BPVersionNr & "*", ProtokollTraceLevels.Error)
        Protokoll.WriteEntry("büro+ Mindestversion: *7115*", ProtokollTraceLevels.Error)

        ' Val compares the values as numbers, and Val of non-numeric text is 0, so an unreadable
        ' version counts as too old. For example, "7120" passes, while "7110" or "" leads to the
        ' prompt. The default button is No, so pressing Enter ends the program.
        If Val(BPVersionNr) < Val("7115") Then
            Meldung = "ACHTUNG - Ihre Version vom " & Programmversion & " ist zu alt." & vbNewLine
            Meldung = Meldung & "Ihr Versionsstand: " & BPVersionNr & vbNewLine
            Meldung = Meldung & "Mindestversionsstand: 7115" & vbNewLine
            Meldung = Meldung & "Wenn Sie das Programm fortsetzen, dann kann es zu Störungen kommen." & vbNewLine
            Meldung = Meldung & "Hinweis: " & BPProgrammversion & " muss OHNE Fehlermeldungen / Hinweismeldungen starten." & vbNewLine
            Meldung = Meldung & "kommt beispielsweise die Meldung 'Simple Mapi fehlt' ö.ä. muss erst dafür die Lösung gefunden werden." & vbNewLine
            Meldung = Meldung & "Jetzt fortsetzen?"
            Protokoll.WriteErrorEntry("SplashScreen LOAD: " & Meldung)
            If MessageBox.Show(Meldung, "Programmversion zu alt!", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Programm_beenden()
            End If
        End If
        Dezimaltrennerzeichen_Pruefen()
        SysInfo_in_Protokoll()

        ' Outside the IDE the splash screen stays visible for about a second before login. In the
        ' IDE it moves on almost at once.
        Starttimer.Enabled = True
        If IsIde() Then
            Starttimer.Interval = 1
        Else
            Starttimer.Interval = 1000
        End If
    End Sub

    Private Sub Starttimer_Tick(sender As Object, e As EventArgs) Handles Starttimer.Tick
        ' The timer is disabled first so that the login form is opened only once.
        Starttimer.Enabled = False
        FrmLogin.Show()
    End Sub
    Public Sub StartParameterCheck()
        Dim RegOptions As RegexOptions = RegexOptions.Compiled
        Dim Regex As Regex = New Regex("^/(?<name>\w+)(?:\:(?<value>.+)$|\:$|$)", RegOptions)

        Dim Parameter As String
        Dim ParameterName As String
        Dim Dateiname As String
        Dim HilfeMeldung As Boolean = False

        ProgrammStartParameter = ""

        ' The switch name is the text between "/" and the first ":", matched without regard to
        ' case. For example, "/DBSync:x" gives "dbsync". Each later switch overwrites
        ' ProgrammStartParameter, so only the last of dbsync, noauto and noshutdown takes effect.
        For Each Parameter In Environment.GetCommandLineArgs
            If Parameter.StartsWith("/") Then
                Dim pos As Integer = Parameter.IndexOf(":"c)
                If pos <> -1 Then
                    ParameterName = Parameter.Substring(1, pos - 1)
                Else
                    ParameterName = Parameter.Substring(1)
                End If
                Select Case ParameterName.ToLower
                    Case "?"
                        HilfeMeldung = True
                    Case "dbsync"
                        ProgrammStartParameter = "dbsync"
                        Protokollfunktion = True
                    Case "noauto"
                        ProgrammStartParameter = "noauto"
                    Case "noshutdown"
                        ProgrammStartParameter = "noshutdown"
                    Case "maxprot", "maxprotokollierung"
                        Protokoll_Protokollierstufe = ProtokollTraceLevels.Lots
                End Select
            End If
        Next
        ' The help text is shown only after all arguments have been scanned. BPapp is released
        ' before the program ends.
        If HilfeMeldung Then
            Meldung = "Folgende Parameter sind möglich:" & vbNewLine
            Meldung = Meldung & "/DBSync     Startet die notwendige, regelmäßige Datenbanksynchronisierung. ObveZo wird anschließend beendet." & vbNewLine
            Meldung = Meldung & "/noAuto     deaktiviert alle Automatiken im Programm." & vbNewLine
            Meldung = Meldung & "/noshutdown deaktiviert das automatische Beenden zur hinterlegten Uhrzeit." & vbNewLine
            Meldung = Meldung & "/MaxProt    aktiviert die maximale Protokollierung dauerhaft" & vbNewLine
            Meldung = Meldung & vbNewLine
            Meldung = Meldung & "Der Aufruf des Programmes sieht dann beispielsweise so aus:" & vbNewLine
            Meldung = Meldung & """" & Application.ExecutablePath & """ /DBSync"
            MessageBox.Show(Meldung, "Mögliche Startparameter", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If Not IsNothing(BPapp) Then
                BPAPP_ComObject_loeschen(True)
            End If
            Programm_beenden()
        End If

        ' One log file per start. ":" and "/" from the date and time are replaced by "-" because
        ' Windows file names cannot contain ":" or "/".
        Dateiname = "\Protokoll"
        Dateiname = Dateiname & " " & Now.ToString
        Dateiname = Dateiname & ".txt"
        Dateiname = Replacestr(Dateiname, ":", "-")
        Dateiname = Replacestr(Dateiname, "/", "-")

        ' The folder is created on first use, so the log file below can be opened.
        If Not Directory.Exists(CommonAppDataFolder & "\Protokoll") Then
            Directory.CreateDirectory(CommonAppDataFolder & "\Protokoll")
        End If
        Protokoll = New Protokolldatei(CommonAppDataFolder & "\Protokoll" & Dateiname)

        ' Logging is switched on here for every start, so the start entry and the command line are
        ' always recorded.
        Protokollfunktion = True
        Meldung = "Das Programm wurde gestartet." & vbNewLine & "Die Startparameter waren: " & vbNewLine & Environment.CommandLine
        Protokoll.WriteEntry(Meldung, ProtokollTraceLevels.Error)
        Protokoll.WriteEntry("Programmversion: " & GetProgrammversion(True) & " (" & (5027001).ToString & ")", ProtokollTraceLevels.Error)
    End Sub

    ''' <summary>
    ''' When the bar is already full, Maximum is raised first, so Value never goes past Maximum. For
    ''' example, at Maximum 10 and Value 10 the result is 11 and 11, and the bar stays full.
    ''' </summary>
    Public Sub PBarPlus()
        If PBarFortschritt.Value = PBarFortschritt.Maximum Then
            PBarFortschritt.Maximum += 1
        End If
        PBarFortschritt.Value += 1

    End Sub
End Class
