Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' General helpers used by every part of the program: shared variables, the progress records of
''' the background workers, NULL-safe conversions, string, file and form helpers.
''' </summary>
Public Module mdlAllgemein

    Public Meldung As String = ""               ' Shared scratch text for messages and log entries
    Public CommonAppDataFolder As String = ""   ' Set by the splash screen: ProgramData\Allerex\<folder>
    Public CSProgrammName As String = ""        ' Set by SCLizenzcheck from a valid licence file
    Public Protokoll As New Protokolldatei(Nothing) ' Replaced by the splash screen with the log file of this start
    Public Protokollfunktion As Boolean = False ' True once the log file is open
    ''' <summary>
    ''' 0 is the normal level, 10 the maximum. Entries with level 999 are always written.
    ''' </summary>
    Public Protokoll_Protokollierstufe As Integer = 0
    Public AlleFormularControls As New ArrayList ' Filled by GetAlleFormularControls

    Public Enum BGW_Status
        AUS
        LAEUFT
        FERTIG
        ABBRUCH
    End Enum

    Public Enum Abgleich_Status
        AUS
        GESTARTET
        WARTEND
    End Enum

    Public Enum BGWProgressArt
        FORTSCHRITTSANZEIGE
        DGVSTATUSMELDUNG
        DGVSTATUSWARNMELDUNG
        DGVSTATUSMELDUNG_GELB
        MELDUNG
        FEHLER
        MESSAGEBOX
        HINWEISFORMULAR
    End Enum

    ''' <summary>
    ''' The values are the image indices of the traffic light list: 0 green, 1 yellow, 2 red.
    ''' </summary>
    Public Enum Ampel
        gruen = 0
        gelb = 1
        rot = 2
    End Enum

    ''' <summary>
    ''' UserState of ReportProgress for the sync workers. A structure, so each report is a copy.
    ''' </summary>
    Public Structure BGWProgress
        Public Art As BGWProgressArt
        Public Counter As Long
        Public Rekordanzahl As Long
        Public Labeltext As String
        Public DGVStatusmeldung As String
        Public Meldung As String
    End Structure

    ''' <summary>
    ''' UserState of ReportProgress for the prerequisite check. Grad is the image index of the row.
    ''' </summary>
    Public Structure BGWPrecheckProgressStruct
        Public Art As BGWProgressArt
        Public Ampel As Ampel
        Public Grad As Integer
        Public Counter As Integer
        Public Tabelle As String
        Public DGVStatusmeldung As String
        Public FehlerFelder As Boolean
        Public KeineFreischaltung As Boolean
    End Structure

    ''' <summary>
    ''' Minimum licence date set at start. The licence itself is read by SCLizenzcheck.
    ''' </summary>
    Public NotInheritable Class CSProgrammLizenz
        Public Shared LizenzMindestDatum As Date
    End Class

    ''' <summary>
    ''' Creates a form of this program from its class name (exact spelling).
    ''' </summary>
    Public NotInheritable Class ObjectFinder
        Public Shared Function CreateForm(Formularname As String) As Form
            For Each t As Type In Assembly.GetExecutingAssembly.GetTypes()
                If t.Name = Formularname AndAlso GetType(Form).IsAssignableFrom(t) Then
                    Return CType(Activator.CreateInstance(t), Form)
                End If
            Next
            Throw New ArgumentException("Formular nicht gefunden: " & Formularname)
        End Function
    End Class

#Region "Programm und Umgebung"

    Public Function IsIde() As Boolean
        Return Debugger.IsAttached
    End Function

    ''' <summary>
    ''' True when an open form has this name (ignoring case); the form then becomes AnzeigeFormular.
    ''' </summary>
    Public Function FormIsLoaded(Formularname As String) As Boolean
        For Each f As Form In Application.OpenForms
            If String.Equals(f.Name, Formularname, StringComparison.OrdinalIgnoreCase) Then
                AnzeigeFormular = f
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Version of this program: Major.Minor.Build, with Lang also the revision.
    ''' </summary>
    Public Function GetProgrammversion(Lang As Boolean) As String
        Dim v As Version = My.Application.Info.Version
        Return If(Lang, v.ToString, v.ToString(3))
    End Function

    ''' <summary>
    ''' The program builds numbers for SQL and compares texts with a comma as decimal separator.
    ''' Any other separator is logged as a warning.
    ''' </summary>
    Public Sub Dezimaltrennerzeichen_Pruefen()
        Dim Trenner As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If Trenner = "," Then
            Protokoll.WriteEntry("Dezimaltrennzeichen: " & Trenner, 999)
        Else
            Protokoll.WriteErrorEntry("Das Dezimaltrennzeichen ist: '" & Trenner & "' - erwartet wird ','. Bitte die Ländereinstellungen prüfen.")
        End If
    End Sub

    Public Sub SysInfo_in_Protokoll()
        Dim sb As New StringBuilder
        sb.AppendLine("Systeminformationen:")
        sb.AppendLine("Betriebssystem: " & Environment.OSVersion.ToString & If(Environment.Is64BitOperatingSystem, " (64 Bit)", " (32 Bit)"))
        sb.AppendLine("Prozess: " & If(Environment.Is64BitProcess, "64 Bit", "32 Bit") & ", CLR " & Environment.Version.ToString)
        sb.AppendLine("Rechner: " & Environment.MachineName & ", Benutzer: " & Environment.UserName)
        sb.AppendLine("Kultur: " & Globalization.CultureInfo.CurrentCulture.Name & ", Prozessoren: " & Environment.ProcessorCount.ToString)
        sb.AppendLine("Programmpfad: " & Application.StartupPath)
        sb.Append("Datenordner: " & CommonAppDataFolder)
        Protokoll.WriteEntry(sb.ToString, 999)
    End Sub

    Public Sub Protokollordneröffnen()
        Oeffnen(Path.Combine(CommonAppDataFolder, "Protokoll"))
    End Sub

    Public Sub Webshopadresse_im_Browser_Öffnen(Adresse As String)
        If Not Adresse.Contains("://") Then Adresse = "http://" & Adresse
        Oeffnen(Adresse)
    End Sub

    ' Opens a folder or address with the program the system has for it.
    Private Sub Oeffnen(Ziel As String)
        Try
            Process.Start(Ziel)
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Kann nicht geöffnet werden: " & Ziel & " - " & ex.Message)
        End Try
    End Sub

#End Region

#Region "NULL-sichere Umwandlungen"
    ' Each returns the default for Nothing, DBNull or a value that cannot be converted.

    Public Function StringNOTDBNull(Wert As Object, Optional Vorgabe As String = "") As String
        If Wert Is Nothing OrElse IsDBNull(Wert) Then Return Vorgabe
        Return Wert.ToString
    End Function

    Public Function IntegerNotDBNull(Wert As Object, Vorgabe As Integer) As Integer
        Return NotDBNull(Wert, Vorgabe, Function(w) CInt(w))
    End Function

    Public Function LongNotDBNull(Wert As Object, Vorgabe As Long) As Long
        Return NotDBNull(Wert, Vorgabe, Function(w) CLng(w))
    End Function

    Public Function DoubleNOTDBNull(Wert As Object, Vorgabe As Double) As Double
        Return NotDBNull(Wert, Vorgabe, Function(w) CDbl(w))
    End Function

    Public Function DateNOTDBNull(Wert As Object, Vorgabe As Date) As Date
        Return NotDBNull(Wert, Vorgabe, Function(w) CDate(w))
    End Function

    Public Function BooleanNotDBnull(Wert As Object, Vorgabe As Boolean) As Boolean
        Return NotDBNull(Wert, Vorgabe, Function(w) CBool(w))
    End Function

    ''' <summary>The default for Nothing, DBNull, blank text or a value the conversion refuses.</summary>
    Private Function NotDBNull(Of T)(Wert As Object, Vorgabe As T, Umwandeln As Func(Of Object, T)) As T
        Try
            If Wert Is Nothing OrElse IsDBNull(Wert) OrElse Wert.ToString.Trim = "" Then Return Vorgabe
            Return Umwandeln(Wert)
        Catch ex As Exception
            Return Vorgabe
        End Try
    End Function

#End Region

#Region "Zeichenketten"

    Public Function Replacestr(Text As String, Suchen As String, Ersetzen As String) As String
        If String.IsNullOrEmpty(Text) OrElse String.IsNullOrEmpty(Suchen) Then Return If(Text, "")
        Return Text.Replace(Suchen, If(Ersetzen, ""))
    End Function

    ''' <summary>
    ''' Keeps the digits of a version text and fills them up to four places, so "5.7.8" gives 5780
    ''' and "5.2.0" gives 5200, which the callers compare with values like 5708 or 5200.
    ''' </summary>
    Public Function StripAlpha(Text As String) As Integer
        Dim Ziffern As String = Regex.Replace(If(Text, ""), "[^0-9]", "")
        Return CInt(Ziffern.PadRight(4, "0"c))
    End Function

    Public Function StripHTML(Text As String) As String
        Return Regex.Replace(If(Text, ""), "<[^>]*>", "")
    End Function

    ''' <summary>
    ''' Replaces the characters that a Windows file name may not contain.
    ''' </summary>
    Public Function CleanFilename(Dateiname As String, Ersatz As String) As String
        Return Regex.Replace(If(Dateiname, ""), "[\\/:*?""<>|\x00-\x1F]", Ersatz)
    End Function

    ''' <summary>
    ''' Number of (non-overlapping) occurrences of Suchtext in Text.
    ''' </summary>
    Public Function CountChars_Zeichenkette(Text As String, Suchtext As String) As Integer
        If String.IsNullOrEmpty(Text) OrElse String.IsNullOrEmpty(Suchtext) Then Return 0
        Return (Text.Length - Text.Replace(Suchtext, "").Length) \ Suchtext.Length
    End Function

    ''' <summary>
    ''' Turns "a-b;c-d" (pair and list separator given) into a Hashtable a=>b, or with Umkehren b=>a.
    ''' </summary>
    Public Function String2Hash(Text As String, Paartrenner As Char, Listentrenner As Char, Umkehren As Boolean) As Hashtable
        Dim ht As New Hashtable
        For Each Paar As String In If(Text, "").Split(Listentrenner)
            Dim Teile() As String = Paar.Split(Paartrenner)
            If Teile.Length < 2 OrElse Teile(0).Trim = "" Then Continue For
            If Umkehren Then ht(Teile(1).Trim) = Teile(0).Trim Else ht(Teile(0).Trim) = Teile(1).Trim
        Next
        Return ht
    End Function

    Public Function ConvertStringArray2ListOfString(Liste As String(), LeereEntfernen As Boolean) As List(Of String)
        Dim Ergebnis As New List(Of String)
        For Each s As String In Liste
            If Not (LeereEntfernen AndAlso String.IsNullOrEmpty(s)) Then Ergebnis.Add(s)
        Next
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Splits a list into parts of at most Groesse entries.
    ''' </summary>
    Public Function SplitList(Of T)(Liste As List(Of T), Groesse As Integer) As List(Of T)()
        Dim Teile As New List(Of List(Of T))
        For i As Integer = 0 To Liste.Count - 1 Step Groesse
            Teile.Add(Liste.GetRange(i, Math.Min(Groesse, Liste.Count - i)))
        Next
        Return Teile.ToArray
    End Function

    ''' <summary>
    ''' Random text of Laenge characters from Zeichenvorrat (empty: lower case letters and digits);
    ''' a Startwert other than 0 gives a repeatable sequence.
    ''' </summary>
    Public Function RandomNumberGenerator(Laenge As Integer, Zeichenvorrat As String, Startwert As Integer) As String
        If String.IsNullOrEmpty(Zeichenvorrat) Then Zeichenvorrat = "abcdefghijklmnopqrstuvwxyz0123456789"
        Dim Zufall As Random = If(Startwert = 0, New Random, New Random(Startwert))
        Dim sb As New StringBuilder
        For i As Integer = 1 To Laenge
            sb.Append(Zeichenvorrat(Zufall.Next(Zeichenvorrat.Length)))
        Next
        Return sb.ToString
    End Function

    Public Function Font2String(Schrift As Font) As String
        Return New FontConverter().ConvertToInvariantString(Schrift)
    End Function

    Public Function String2Font(Text As String) As Font
        Return CType(New FontConverter().ConvertFromInvariantString(Text), Font)
    End Function

    ''' <summary>
    ''' Path of an address without host and trailing slash: "http://host/shop/" gives "/shop".
    ''' </summary>
    Public Function ExtractAbsolutePathfromURL(URL As String) As String
        If Not URL.Contains("://") Then URL = "http://" & URL
        Return New Uri(URL).AbsolutePath.TrimEnd("/"c)
    End Function

#End Region

#Region "Zahlen und Zeiten"

    Public Function IsBitSet(Wert As Integer, Bit As Integer) As Boolean
        Return (Wert And (1 << Bit)) <> 0
    End Function

    Public Function BytesToMegabytes(Bytes As Long) As Double
        Return Bytes / 1024.0 / 1024.0
    End Function

    ''' <summary>
    ''' Remaining time as hh:mm:ss, from the time taken so far for Aktuell of Gesamt records.
    ''' </summary>
    Public Function Restzeitberechnung(Startzeit As DateTime, Gesamt As Long, Aktuell As Long) As String
        If Aktuell <= 0 OrElse Gesamt <= Aktuell Then Return "00:00:00"
        Dim Rest As TimeSpan = TimeSpan.FromTicks(CLng((Now - Startzeit).Ticks / Aktuell * (Gesamt - Aktuell)))
        Return String.Format("{0:00}:{1:00}:{2:00}", Math.Floor(Rest.TotalHours), Rest.Minutes, Rest.Seconds)
    End Function

    ''' <summary>
    ''' Difference of two times in whole seconds, without sign.
    ''' </summary>
    Public Function ZeitdifferenzZweiUhrzeiten(Zeit1 As DateTime, Zeit2 As DateTime) As Long
        Return CLng(Math.Abs((Zeit1 - Zeit2).TotalSeconds))
    End Function

#End Region

#Region "Dateien und Ordner"

    Public Function Schreibrechte_in_Ordner(Ordner As String) As Boolean
        Try
            Dim Testdatei As String = Path.Combine(Ordner, "Schreibtest_" & Guid.NewGuid.ToString("N") & ".tmp")
            File.WriteAllText(Testdatei, "Test")
            File.Delete(Testdatei)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub RemoveWriteProtection(Dateiname As String)
        If File.Exists(Dateiname) Then
            File.SetAttributes(Dateiname, File.GetAttributes(Dateiname) And Not FileAttributes.ReadOnly)
        End If
    End Sub

    ''' <summary>
    ''' Creates the folder below CommonAppDataFolder if needed and deletes its files. Files in use
    ''' are left behind.
    ''' </summary>
    Public Sub Tempordner_Leeren(Ordnername As String)
        Dim Ordner As String = Path.Combine(CommonAppDataFolder, Ordnername)
        Try
            Directory.CreateDirectory(Ordner)
            For Each Datei As String In Directory.GetFiles(Ordner)
                Try
                    File.SetAttributes(Datei, FileAttributes.Normal)
                    File.Delete(Datei)
                Catch ex As Exception
                    Protokoll.WriteEntry("Tempordner_Leeren: " & Datei & " - " & ex.Message, 10)
                End Try
            Next
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Tempordner_Leeren: " & Ordner & " - " & ex.Message)
        End Try
    End Sub

    Public Function ConvertFileToBase64(Dateiname As String) As String
        Return Convert.ToBase64String(File.ReadAllBytes(Dateiname))
    End Function

    ''' <summary>
    ''' Asks for a file name and writes the table as CSV (separator ";", texts in quotes).
    ''' </summary>
    Public Sub ExportDataset2CSV_Dialog(Datenbestand As DataSet, Tabellenname As String)
        If Datenbestand Is Nothing OrElse Not Datenbestand.Tables.Contains(Tabellenname) Then
            MessageBox.Show("Es gibt keine Daten zum Exportieren.", "CSV Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Using Dialog As New SaveFileDialog With {.Filter = "CSV Dateien (*.csv)|*.csv", .FileName = Tabellenname & ".csv"}
            If Dialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim Tabelle As DataTable = Datenbestand.Tables(Tabellenname)
            Dim Feld As Func(Of Object, String) = Function(o) """" & StringNOTDBNull(o, "").Replace("""", """""") & """"
            Using sw As New StreamWriter(Dialog.FileName, False, Encoding.UTF8)
                sw.WriteLine(String.Join(";", Tabelle.Columns.Cast(Of DataColumn).Select(Function(c) Feld(c.ColumnName))))
                For Each Zeile As DataRow In Tabelle.Rows
                    sw.WriteLine(String.Join(";", Zeile.ItemArray.Select(Feld)))
                Next
            End Using
            Protokoll.WriteEntry("CSV Export: " & Dialog.FileName, 999)
        End Using
    End Sub

#End Region

#Region "Formulare"

    ''' <summary>
    ''' All controls inside a control, also those nested in containers.
    ''' </summary>
    Public Function AllControls(Behaelter As Control) As ArrayList
        Dim Liste As New ArrayList
        For Each c As Control In Behaelter.Controls
            Liste.Add(c)
            Liste.AddRange(AllControls(c))
        Next
        Return Liste
    End Function

    ''' <summary>
    ''' Collects all controls of a form into AlleFormularControls.
    ''' </summary>
    Public Sub GetAlleFormularControls(Formular As Control)
        AlleFormularControls = AllControls(Formular)
    End Sub

#End Region

End Module
