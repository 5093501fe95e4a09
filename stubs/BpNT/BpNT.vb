' Stand-in for the ERP's COM object model "BpNT": application, login, table infos, enums and interfaces.
Imports System.Runtime.InteropServices

Public Enum SpecialObjects
    soVorgang = 1
    biSpeclObjVorg = 1
    boSpecialObjectVorgang = 1
    Dokumente = 2
    soVorgangBuchen = 3
    sobjDoublette = 6
End Enum

Public Enum EditTyp
    aeu_Edit = 0
    etREFERENCE = 1
    etTable = 2
    etImage = 4
End Enum

Public NotInheritable Class Constants
End Class
Public NotInheritable Class BpConsts_Artikel
End Class
Public NotInheritable Class BpConsts_Vorgang
End Class

Public Interface IAutoField
    ReadOnly Property Name As String
    Property Text As String
    Property AsString As String
    Property AsInteger As Integer
    Property AsFloat As Double
    Property AsBoolean As Boolean
    Property AsDateTime As Date
    Property AsVariant As Object
    Property Value As Object
    ReadOnly Property FieldType As String
    ReadOnly Property FieldInfo As AutoFieldInfo
    ReadOnly Property Info As String
    ReadOnly Property Size As Integer
    ReadOnly Property CanAccess As Boolean
    Sub Clear()
    Function GetEditObject(Typ As EditTyp) As Object
End Interface
Public Interface IAutoField5
    Inherits IAutoField
End Interface
Public Interface IAutoIndex
    Sub [Select]()
End Interface
Public Interface IAutoDataSet14
    ReadOnly Property IsRanged As Boolean
    Sub CancelRange()
    ReadOnly Property Indices As AutoIndices
    Sub First()
    ReadOnly Property RecordCount As Integer
End Interface
Public Interface IAutoImage
    ReadOnly Property ImageType As Integer
    ReadOnly Property Extension As String
    Sub SaveToFile(Dateiname As String)
    Sub LoadFromFile(Dateiname As String)
End Interface
Public Interface IAutoVorgang3
    ReadOnly Property DataSet As AutoDataSet
    ReadOnly Property Positionen As AutoPositionen
    Sub Append(Art As Integer, AdrNr As String)
    Sub Edit(BelegNr As String)
    Sub Post()
    Sub Cancel()
    Function Buchen() As Boolean
End Interface
Public Interface IAutoDokument2
    ReadOnly Property DataSet As AutoDataSet
    Sub InitDB(Tabelle As AutoDataSet)
    Sub GetDokData(Dateiname As String)
End Interface
Public Interface IAutoDoublette
    Function FindFirstDoublette(Land As Object, PLZ As String, Ort As String, Str As String) As Boolean
    Function FindNextDoublette(Land As Object, Ort As String, Str As String) As Boolean
    ReadOnly Property LastAdrNr As String
    ReadOnly Property LastAnsNr As Integer
End Interface

''' <summary>The ERP application: log in with Init, then open tables through DataSetInfos.</summary>
<ComVisible(True), ProgId("BpNT.Application")>
Public Class AutoApplication
    Friend Shared Db As BpDb
    ' First cursor opened per table: the master that nested tables (Adressen_Ums, ...) follow
    Friend Shared ReadOnly Erste As New Dictionary(Of String, AutoDataSet)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Property DataSetInfos As New DataSetInfos
    Public ReadOnly Property Mandant As String = ""
    Public ReadOnly Property Benutzer As String = ""

    ''' <summary>Folder of the ERP data: BPNT_DATA or ~/BpNTDaten; one subfolder per client.</summary>
    Public Shared ReadOnly Property Datenordner As String
        Get
            Dim d = Environment.GetEnvironmentVariable("BPNT_DATA")
            Return If(String.IsNullOrEmpty(d), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "BpNTDaten"), d)
        End Get
    End Property

    Public Shared Function Mandanten() As String()
        If Not Directory.Exists(Datenordner) Then Return New String() {}
        Return Directory.GetDirectories(Datenordner).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>Logs in to a client; an empty client takes the first one. Throws on a wrong user or password.</summary>
    Public Function Init(Mandant As String, Arbeitsplatz As String, Benutzer As String, Passwort As String) As Boolean
        If String.IsNullOrEmpty(Mandant) Then Mandant = Mandanten().FirstOrDefault()
        Dim ordner = Path.Combine(Datenordner, If(Mandant, ""))
        If String.IsNullOrEmpty(Mandant) OrElse Not Directory.Exists(ordner) Then Throw New Exception("Mandant nicht gefunden: " & Mandant)
        Db = New BpDb(ordner) : Erste.Clear()
        Dim t = Db.Tabelle("Benutzer")
        If Not t.Rows.Cast(Of DataRow).Any(Function(r) String.Equals(r("Nr").ToString, Benutzer, StringComparison.OrdinalIgnoreCase) AndAlso r("Kennwort").ToString = If(Passwort, "")) Then
            Db = Nothing
            Throw New Exception("Benutzer oder Kennwort falsch.")
        End If
        _Mandant = Mandant : _Benutzer = Benutzer
        Return True
    End Function

    Public Sub LogOff()
        Db = Nothing
    End Sub

    Public Function GetSpecialObject(Art As SpecialObjects) As Object
        Select Case Art
            Case SpecialObjects.soVorgang, SpecialObjects.soVorgangBuchen : Return New AutoVorgang
            Case SpecialObjects.Dokumente : Return New AutoDokument
            Case SpecialObjects.sobjDoublette : Return New AutoDoublette
        End Select
        Throw New ArgumentException("Unbekanntes Sonderobjekt: " & Art)
    End Function
End Class

Public Class DataSetInfos
    Implements IEnumerable
    Default Public ReadOnly Property Item(Name As String) As AutoDataSetInfo
        Get
            If Not BpSchema.Defs.ContainsKey(Name) Then Throw New Exception("Die Tabelle " & Name & " ist nicht vorhanden.")
            Return BpSchema.Defs(Name)
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return BpSchema.Defs.Count
        End Get
    End Property
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return BpSchema.Defs.Values.GetEnumerator()
    End Function
End Class

Public Class AutoDataSetInfo
    Public Property Name As String
    Public Property Info As String = ""
    Public ReadOnly Property Fields As New List(Of AutoFieldInfo)
    Public ReadOnly Property Indices As New List(Of AutoIndexInfo)
    Friend Link As String
    Public Function CreateDataSet() As AutoDataSet
        Return New AutoDataSet(Me)
    End Function
End Class

Public Class AutoFieldInfo
    Public Property Name As String
    Public Property FieldType As String
    Public Property Size As Integer
    Public Property Info As String = ""
    Friend Typ As Char
End Class

Public Class IndexFlags
    Public Property ixUnique As Boolean
End Class

Public Class AutoIndexInfo
    Public Property Name As String
    Public ReadOnly Property IndexFields As New List(Of String)
    Public ReadOnly Property Flags As New IndexFlags
End Class

''' <summary>Reads Schema.txt: the tables, fields and indices of the stand-in.</summary>
Friend Module BpSchema
    Private ReadOnly Typen As New Dictionary(Of Char, String) From {{"S"c, "WideString"}, {"I"c, "Integer"}, {"F"c, "Double"}, {"B"c, "Boolean"},
        {"D"c, "DateTime"}, {"M"c, "Blob"}, {"P"c, "Bild"}, {"T"c, "Table"}, {"A"c, "AutoInc"}}
    Public ReadOnly Defs As Dictionary(Of String, AutoDataSetInfo) = Laden()

    Friend Function Zeilen(Name As String) As IEnumerable(Of String)
        Using r As New StreamReader(GetType(BpSchema).Assembly.GetManifestResourceStream("BpNT." & Name))
            Return r.ReadToEnd().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(z) Not z.StartsWith("#")).ToList()
        End Using
    End Function

    Friend Function Spaltentyp(c As Char) As Type
        Select Case c
            Case "I"c, "A"c : Return GetType(Integer)
            Case "F"c : Return GetType(Double)
            Case "B"c : Return GetType(Boolean)
            Case "D"c : Return GetType(Date)
        End Select
        Return GetType(String)
    End Function

    Private Function Laden() As Dictionary(Of String, AutoDataSetInfo)
        Dim d As New Dictionary(Of String, AutoDataSetInfo)(StringComparer.OrdinalIgnoreCase)
        For Each z In Zeilen("Schema.txt")
            Dim t = z.Split("|"c), n = t(0).Split(">"c)
            Dim info As New AutoDataSetInfo With {.Name = n(0), .Info = n(0), .Link = If(n.Length > 1, n(1), Nothing)}
            info.Fields.Add(New AutoFieldInfo With {.Name = "ID", .Typ = "A"c, .FieldType = Typen("A"c), .Size = 4})
            Dim ix As New AutoIndexInfo With {.Name = "ID"} : ix.IndexFields.Add("ID") : ix.Flags.ixUnique = True : info.Indices.Add(ix)
            For Each f In t(1).Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim nt = f.Split(":"c), m = Text.RegularExpressions.Regex.Match(nt(0), "^(\D+)(\d+)-(\d+)$")
                Dim namen = If(m.Success, Enumerable.Range(CInt(m.Groups(2).Value), CInt(m.Groups(3).Value) - CInt(m.Groups(2).Value) + 1).Select(Function(i) m.Groups(1).Value & i), {nt(0)})
                For Each fn In namen
                    info.Fields.Add(New AutoFieldInfo With {.Name = fn, .Typ = nt(1)(0), .FieldType = Typen(nt(1)(0)), .Size = If(nt(1) = "S", 80, 8), .Info = fn})
                Next
            Next
            For Each i In t(2).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim p = i.Split("="c)
                ix = New AutoIndexInfo With {.Name = p(0).TrimEnd("!"c)}
                ix.Flags.ixUnique = p(0).EndsWith("!")
                ix.IndexFields.AddRange(p(1).Split("+"c))
                info.Indices.Add(ix)
            Next
            d(info.Name) = info
        Next
        Return d
    End Function
End Module

''' <summary>The tables of one client, loaded from and saved to one XML file each.</summary>
Friend Class BpDb
    Private ReadOnly Ordner As String
    Private ReadOnly Tabellen As New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)
    ' Change count per table; cursors rebuild their order only after a change
    Friend ReadOnly Staende As New Dictionary(Of DataTable, Integer)
    Friend Sub New(Ordner As String)
        Me.Ordner = Ordner
    End Sub
    Friend Function Tabelle(Name As String) As DataTable
        SyncLock Tabellen
            If Not Tabellen.ContainsKey(Name) Then
                Dim info = BpSchema.Defs(Name), t As New DataTable(info.Name)
                For Each f In info.Fields.Where(Function(x) x.Typ <> "T"c)
                    t.Columns.Add(f.Name, BpSchema.Spaltentyp(f.Typ))
                Next
                Dim datei = Path.Combine(Ordner, info.Name & ".xml")
                If File.Exists(datei) Then t.ReadXml(datei)
                t.AcceptChanges()
                Tabellen(Name) = t
            End If
            Return Tabellen(Name)
        End SyncLock
    End Function
    Friend Sub Speichern(t As DataTable)
        t.AcceptChanges()
        t.WriteXml(Path.Combine(Ordner, t.TableName & ".xml"), XmlWriteMode.WriteSchema)
    End Sub
End Class
