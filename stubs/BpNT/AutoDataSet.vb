' Stand-in for the ERP's table cursor (AutoDataSet) with its fields and indices, over a DataTable of BpDb.

''' <summary>A cursor on one table: active index, key search, range, filter, edit and post.</summary>
Public Class AutoDataSet
    Implements IAutoDataSet14
    Friend ReadOnly Def As AutoDataSetInfo
    Friend ReadOnly Tab As DataTable
    Friend Master As AutoDataSet, LinkFeld As String
    Private Sicht As New List(Of DataRow)
    Private Pos As Integer, mEof As Boolean = True
    Private Aktiv As AutoIndexInfo
    ' 0 browse, 1 edit, 2 insert, 3 key, 4 range start, 5 range end
    Friend Modus As Integer
    Friend Puffer As DataRow
    Private Original As DataRow
    Friend ReadOnly Werte As New Dictionary(Of Integer, Dictionary(Of String, Object)) From {
        {3, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)}, {4, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)},
        {5, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)}}
    Private Bereich As Boolean, mFilter As String = "", mFiltered As Boolean
    Private NeuLtzAend As Object, SichtStand As Integer = -1
    Private ReadOnly FeldListen As New List(Of String())
    Private Sicherung As DataTable
    Public ReadOnly Property Fields As AutoFields
    Public ReadOnly Property Indices As AutoIndices Implements IAutoDataSet14.Indices
    Public Property KeyFieldCount As Integer
    Public Property AutoSetSatzDatum As Boolean = True

    Friend Sub New(Def As AutoDataSetInfo, Optional Master As AutoDataSet = Nothing, Optional Link As String = Nothing)
        If AutoApplication.Db Is Nothing Then Throw New InvalidOperationException("Nicht angemeldet.")
        Me.Def = Def : Me.Master = Master : LinkFeld = If(Link, Def.Link)
        If Master Is Nothing AndAlso Def.Link IsNot Nothing Then AutoApplication.Erste.TryGetValue(Def.Name.Split("_"c)(0), Me.Master)
        If Not AutoApplication.Erste.ContainsKey(Def.Name) Then AutoApplication.Erste(Def.Name) = Me
        Tab = AutoApplication.Db.Tabelle(Def.Name)
        Fields = New AutoFields(Me) : Indices = New AutoIndices(Me)
        Aktiv = Def.Indices(If(Def.Indices.Count > 1, 1, 0))
        First()
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return Def.Name
        End Get
    End Property
    Public ReadOnly Property Info As String
        Get
            Return Def.Info
        End Get
    End Property

    Friend ReadOnly Property Aktuell As DataRow
        Get
            If Pos < Sicht.Count AndAlso Sicht(Pos).RowState <> DataRowState.Detached Then Return Sicht(Pos)
            Return Nothing
        End Get
    End Property

    Friend Shared Function Vergleich(a As Object, b As Object) As Integer
        Dim na = a Is Nothing OrElse IsDBNull(a), nb = b Is Nothing OrElse IsDBNull(b)
        If na OrElse nb Then Return If(na, If(nb, 0, -1), 1)
        If TypeOf a Is String OrElse TypeOf b Is String Then Return String.Compare(a.ToString.Trim, b.ToString.Trim, StringComparison.OrdinalIgnoreCase)
        If a.GetType IsNot b.GetType Then Return CDbl(a).CompareTo(CDbl(b))
        Return Comparer.Default.Compare(a, b)
    End Function

    ''' <summary>Rebuilds the ordered view (filter, master link, range) and keeps the current record.</summary>
    Friend Sub Aufbauen(Optional Halten As Boolean = True, Optional NurBeiAenderung As Boolean = False)
        If NurBeiAenderung AndAlso Master Is Nothing AndAlso SichtStand = Stand() Then
            If Not Halten Then Pos = 0 : mEof = Sicht.Count = 0
            Return
        End If
        SichtStand = Stand()
        Dim alt = Aktuell
        Dim z As IEnumerable(Of DataRow) = Tab.Rows.Cast(Of DataRow)()
        If mFiltered AndAlso mFilter.Trim <> "" Then
            Try
                z = Tab.Select(mFilter)
            Catch
                z = Tab.Select(Text.RegularExpressions.Regex.Replace(mFilter, "\s+or\s+\w+\s*=\s*''", "", Text.RegularExpressions.RegexOptions.IgnoreCase))
            End Try
        End If
        If Master IsNot Nothing Then
            Dim mw = Master.Fields(LinkFeld).Value
            z = z.Where(Function(r) Vergleich(r(LinkFeld), mw) = 0)
        End If
        If Bereich Then z = z.Where(Function(r) Werte(4).All(Function(w) Vergleich(r(w.Key), w.Value) >= 0) AndAlso Werte(5).All(Function(w) Vergleich(r(w.Key), w.Value) <= 0))
        Dim l = z.ToList()
        l.Sort(Function(x, y)
                   For Each f In Aktiv.IndexFields
                       Dim c = Vergleich(x(f), y(f))
                       If c <> 0 Then Return c
                   Next
                   Return CInt(x("ID")).CompareTo(CInt(y("ID")))
               End Function)
        Sicht = l
        Pos = If(Halten AndAlso alt IsNot Nothing, Math.Max(0, Sicht.IndexOf(alt)), 0)
        mEof = Sicht.Count = 0
    End Sub

    Private Function Stand() As Integer
        Dim n As Integer
        AutoApplication.Db.Staende.TryGetValue(Tab, n)
        Return n
    End Function
    ''' <summary>Marks the table as changed and writes its file, unless a transaction is open.</summary>
    Private Sub Geaendert()
        AutoApplication.Db.Staende(Tab) = Stand() + 1
        If Sicherung Is Nothing Then AutoApplication.Db.Speichern(Tab)
    End Sub

    Friend Sub Waehlen(ix As AutoIndexInfo)
        ' Switching to another index drops the range, which belongs to the old index.
        If ix IsNot Aktiv Then Bereich = False
        Aktiv = ix : Aufbauen()
    End Sub

    Public Sub First() Implements IAutoDataSet14.First
        Modus = If(Modus > 2, 0, Modus)
        Aufbauen(False, True)
    End Sub
    Public Sub [Next]()
        If Pos < Sicht.Count - 1 Then Pos += 1 Else mEof = True
    End Sub
    Public ReadOnly Property Eof As Boolean
        Get
            Return mEof OrElse Aktuell Is Nothing
        End Get
    End Property
    Public ReadOnly Property RecordCount As Integer Implements IAutoDataSet14.RecordCount
        Get
            Return Sicht.Count
        End Get
    End Property

    Public Sub SetKey()
        Werte(3).Clear() : Modus = 3 : KeyFieldCount = Aktiv.IndexFields.Count
    End Sub
    ''' <summary>Goes to the first record of the active order whose fields equal the key values set after SetKey.</summary>
    Public Function GotoKey() As Boolean
        Modus = 0
        Aufbauen(True, True)
        Dim ohne = Aktiv.IndexFields.Skip(Math.Max(KeyFieldCount, 1)).ToList()
        Dim k = Werte(3).Where(Function(w) Not ohne.Contains(w.Key, StringComparer.OrdinalIgnoreCase)).ToList()
        If k.Count = 0 Then Return False
        Dim i = Sicht.FindIndex(Function(r) k.All(Function(w) Vergleich(r(w.Key), w.Value) = 0))
        If i < 0 Then Return False
        Pos = i : mEof = False
        Return True
    End Function

    Public Sub SetRangeStart()
        Werte(4).Clear() : Modus = 4
    End Sub
    Public Sub SetRangeEnd()
        Werte(5).Clear() : Modus = 5
    End Sub
    Public Sub ApplyRange()
        Modus = 0 : Bereich = True : Aufbauen(False)
    End Sub
    Public Sub CancelRange() Implements IAutoDataSet14.CancelRange
        Bereich = False : Aufbauen()
    End Sub
    Public ReadOnly Property IsRanged As Boolean Implements IAutoDataSet14.IsRanged
        Get
            Return Bereich
        End Get
    End Property
    Public Property Filter As String
        Get
            Return mFilter
        End Get
        Set(value As String)
            mFilter = If(value, "") : Aufbauen(False)
        End Set
    End Property
    Public Property Filtered As Boolean
        Get
            Return mFiltered
        End Get
        Set(value As Boolean)
            mFiltered = value : Aufbauen(False)
        End Set
    End Property

    Public Sub Edit()
        If Modus = 1 OrElse Modus = 2 Then Return
        If Aktuell Is Nothing Then Throw New InvalidOperationException("Kein Datensatz zum Bearbeiten in " & Name & ".")
        Original = Aktuell
        Puffer = Tab.NewRow() : Puffer.ItemArray = Original.ItemArray
        Modus = 1
    End Sub
    Public Sub Append()
        Puffer = Tab.NewRow() : Original = Nothing : Modus = 2
        If Master IsNot Nothing Then Puffer(LinkFeld) = Master.Fields(LinkFeld).Value
    End Sub
    Public Sub Cancel()
        Modus = 0 : Puffer = Nothing : NeuLtzAend = Nothing
    End Sub
    Public Sub SetupLtzAendDat(Datum As Date)
        NeuLtzAend = Datum
    End Sub
    Public Sub SetSatzDatum(ErstDat As Object, ErstBzr As Object, LtzAend As Object, Bzr As Object)
        Setzen("ErstDat", ErstDat) : Setzen("ErstBzr", ErstBzr) : NeuLtzAend = LtzAend
    End Sub
    Private Sub Setzen(Feld As String, Wert As Object)
        If Puffer IsNot Nothing AndAlso Tab.Columns.Contains(Feld) Then Puffer(Feld) = If(Wert, DBNull.Value)
    End Sub

    ''' <summary>Writes the edited or appended record to the table file; unique indices are checked.</summary>
    Public Sub Post()
        If Modus <> 1 AndAlso Modus <> 2 Then Modus = 0 : Return
        If AutoSetSatzDatum OrElse NeuLtzAend IsNot Nothing Then Setzen("LtzAend", If(NeuLtzAend, Now))
        If Modus = 2 AndAlso Tab.Columns.Contains("ErstDat") AndAlso IsDBNull(Puffer("ErstDat")) Then Puffer("ErstDat") = Now
        For Each ix In Def.Indices.Where(Function(x) x.Flags.ixUnique AndAlso x.Name <> "ID")
            If Tab.Rows.Cast(Of DataRow).Any(Function(r) r IsNot Original AndAlso ix.IndexFields.All(Function(f) Vergleich(r(f), Puffer(f)) = 0)) Then
                Throw New Exception("Key violation in " & Name & ", Index " & ix.Name & ".")
            End If
        Next
        Dim ziel = Original
        If Modus = 2 Then
            Puffer("ID") = If(Tab.Rows.Count = 0, 1, Tab.Rows.Cast(Of DataRow).Max(Function(r) CInt(r("ID"))) + 1)
            Tab.Rows.Add(Puffer) : ziel = Puffer
        Else
            ziel.ItemArray = Puffer.ItemArray
        End If
        Modus = 0 : Puffer = Nothing : NeuLtzAend = Nothing
        Geaendert() : Aufbauen()
        Dim i = Sicht.IndexOf(ziel)
        If i >= 0 Then Pos = i : mEof = False
    End Sub
    ''' <summary>Nested tables are written on their own Post; kept for the callers.</summary>
    Public Sub PostNestedDataSet()
        Post()
    End Sub
    Public Sub Delete()
        Dim r = Aktuell
        If r Is Nothing Then Throw New InvalidOperationException("Kein Datensatz zum Löschen in " & Name & ".")
        Dim p = Pos
        Tab.Rows.Remove(r) : Modus = 0
        Geaendert() : Aufbauen(False)
        Pos = Math.Min(p, Math.Max(Sicht.Count - 1, 0))
    End Sub

    ''' <summary>First free number from Start on in the first field of the unique index Nr (e.g. the AdrNr).</summary>
    Public Function SetupNr(Start As Object) As String
        Dim f = Def.Indices.First(Function(x) x.Name = "Nr").IndexFields(0)
        Dim n = CLng(Val(Start))
        Do While Tab.Rows.Cast(Of DataRow).Any(Function(r) r(f).ToString.Trim = n.ToString)
            n += 1
        Loop
        Return n.ToString
    End Function

    Public Sub StartTransaction()
        Sicherung = Tab.Copy()
    End Sub
    Public Sub Commit()
        Sicherung = Nothing : AutoApplication.Db.Speichern(Tab)
    End Sub
    Public Sub Rollback()
        If Sicherung Is Nothing Then Return
        Tab.Clear()
        For Each r As DataRow In Sicherung.Rows
            Tab.ImportRow(r)
        Next
        Sicherung = Nothing : Modus = 0
        Geaendert() : Aufbauen(False)
    End Sub

    ''' <summary>Registers a list "Name:Type,Name:Type" for ReadFieldListValuesChunk; returns its handle.</summary>
    Public Function AcquireFieldList(Liste As String) As Integer
        FeldListen.Add(Liste.Split(","c).Select(Function(f) f.Split(":"c)(0).Trim).ToArray())
        Return FeldListen.Count - 1
    End Function
    ''' <summary>Reads up to Anzahl records from the current one on as Object() rows; Gelesen returns how many.</summary>
    Public Function ReadFieldListValuesChunk(Handle As Integer, Anzahl As Integer, ByRef Gelesen As Integer) As Object
        Dim l As New List(Of Object)
        Do While l.Count < Anzahl AndAlso Not Eof
            l.Add(FeldListen(Handle).Select(Function(f) Fields(f).Value).ToArray())
            [Next]()
        Loop
        Gelesen = l.Count
        Return l.ToArray()
    End Function
End Class

''' <summary>A data set's fields or indices, by name (ignoring case) or by position.</summary>
Public MustInherit Class BenannteListe(Of T)
    Implements IEnumerable
    Private ReadOnly Liste As List(Of T)
    Private ReadOnly NameVon As Func(Of T, String), Art As String
    Protected Sub New(Eintraege As IEnumerable(Of T), NameVon As Func(Of T, String), Art As String)
        Liste = Eintraege.ToList() : Me.NameVon = NameVon : Me.Art = Art
    End Sub
    Default Public ReadOnly Property Item(Key As Object) As T
        Get
            If TypeOf Key Is String Then
                Dim e = Liste.FirstOrDefault(Function(x) String.Equals(NameVon(x), CStr(Key).Trim, StringComparison.OrdinalIgnoreCase))
                If e Is Nothing Then Throw New Exception(Art & " " & CStr(Key) & " nicht gefunden.")
                Return e
            End If
            Return Liste(CInt(Key))
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return Liste.Count
        End Get
    End Property
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Liste.GetEnumerator()
    End Function
End Class

Public Class AutoFields
    Inherits BenannteListe(Of AutoField)
    Friend Sub New(ds As AutoDataSet)
        MyBase.New(ds.Def.Fields.Select(Function(f) New AutoField(ds, f)), Function(f) f.Name, "Feld")
    End Sub
End Class

''' <summary>One field of a cursor: reads the current record, writes the edit, key or range buffer.</summary>
Public Class AutoField
    Implements IAutoField5
    Private ReadOnly DS As AutoDataSet
    Private ReadOnly Def As AutoFieldInfo
    Friend Sub New(ds As AutoDataSet, def As AutoFieldInfo)
        Me.DS = ds : Me.Def = def
    End Sub

    Private Function Lesen() As Object
        If Def.Typ = "T"c Then Return DBNull.Value
        Select Case DS.Modus
            Case 1, 2 : Return DS.Puffer(Def.Name)
            Case 3, 4, 5
                Dim v As Object = Nothing
                Return If(DS.Werte(DS.Modus).TryGetValue(Def.Name, v), v, DBNull.Value)
        End Select
        Dim r = DS.Aktuell
        Return If(r Is Nothing, DBNull.Value, r(Def.Name))
    End Function

    Private Sub Schreiben(v As Object)
        If v Is Nothing OrElse IsDBNull(v) OrElse (TypeOf v Is String AndAlso "SMP".IndexOf(Def.Typ) < 0 AndAlso CStr(v).Trim = "") Then
            v = DBNull.Value
        Else
            Select Case Def.Typ
                Case "I"c, "A"c : v = CInt(v)
                Case "F"c : v = CDbl(v)
                Case "B"c : v = CBool(v)
                Case "D"c : v = CDate(v)
                Case "T"c : Return
                Case Else : v = CStr(v)
            End Select
        End If
        Select Case DS.Modus
            Case 1, 2 : DS.Puffer(Def.Name) = v
            Case 3, 4, 5 : DS.Werte(DS.Modus)(Def.Name) = v
            Case Else : Throw New InvalidOperationException("Die Tabelle " & DS.Name & " ist nicht im Bearbeitungsmodus (Feld " & Def.Name & ").")
        End Select
    End Sub

    Public ReadOnly Property Name As String Implements IAutoField.Name
        Get
            Return Def.Name
        End Get
    End Property
    Public Property Value As Object Implements IAutoField.Value
        Get
            Return Lesen()
        End Get
        Set(v As Object)
            Schreiben(v)
        End Set
    End Property
    Public Property AsVariant As Object Implements IAutoField.AsVariant
        Get
            Return Lesen()
        End Get
        Set(v As Object)
            Schreiben(v)
        End Set
    End Property
    Public Property Text As String Implements IAutoField.Text
        Get
            Dim v = Lesen()
            Return If(IsDBNull(v), "", v.ToString)
        End Get
        Set(v As String)
            Schreiben(v)
        End Set
    End Property
    Public Property AsString As String Implements IAutoField.AsString
        Get
            Return Text
        End Get
        Set(v As String)
            Schreiben(v)
        End Set
    End Property
    Public Property AsInteger As Integer Implements IAutoField.AsInteger
        Get
            Dim v = Lesen()
            Return If(IsDBNull(v) OrElse v.ToString.Trim = "", 0, CInt(v))
        End Get
        Set(v As Integer)
            Schreiben(v)
        End Set
    End Property
    Public Property AsFloat As Double Implements IAutoField.AsFloat
        Get
            Dim v = Lesen()
            Return If(IsDBNull(v) OrElse v.ToString.Trim = "", 0, CDbl(v))
        End Get
        Set(v As Double)
            Schreiben(v)
        End Set
    End Property
    Public Property AsBoolean As Boolean Implements IAutoField.AsBoolean
        Get
            Dim v = Lesen()
            Return Not IsDBNull(v) AndAlso CBool(v)
        End Get
        Set(v As Boolean)
            Schreiben(v)
        End Set
    End Property
    Public Property AsDateTime As Date Implements IAutoField.AsDateTime
        Get
            Dim v = Lesen()
            Return If(IsDBNull(v), Date.MinValue, CDate(v))
        End Get
        Set(v As Date)
            Schreiben(v)
        End Set
    End Property
    Public ReadOnly Property FieldType As String Implements IAutoField.FieldType
        Get
            Return Def.FieldType
        End Get
    End Property
    Public ReadOnly Property FieldInfo As AutoFieldInfo Implements IAutoField.FieldInfo
        Get
            Return Def
        End Get
    End Property
    Public ReadOnly Property Info As String Implements IAutoField.Info
        Get
            Return Def.Info
        End Get
    End Property
    Public ReadOnly Property Size As Integer Implements IAutoField.Size
        Get
            Return Def.Size
        End Get
    End Property
    Public ReadOnly Property CanAccess As Boolean Implements IAutoField.CanAccess
        Get
            Return True
        End Get
    End Property
    Public Sub Clear() Implements IAutoField.Clear
        Schreiben(Nothing)
    End Sub
    ''' <summary>Image field: IAutoImage; nested table field: its rows of the current record as AutoDataSet; else the amount group (AutoBetragGrp).</summary>
    Public Function GetEditObject(Typ As EditTyp) As Object Implements IAutoField.GetEditObject
        Select Case Def.Typ
            Case "P"c : Return New AutoImage(Me)
            Case "T"c : Return New AutoDataSet(BpSchema.Defs(DS.Name & "_" & Def.Name), If(BpSchema.Defs(DS.Name & "_" & Def.Name).Link Is Nothing, Nothing, DS))
        End Select
        Return New AutoBetragGrp(DS)
    End Function
End Class

Public Class AutoIndices
    Inherits BenannteListe(Of AutoIndex)
    Friend Sub New(ds As AutoDataSet)
        MyBase.New(ds.Def.Indices.Select(Function(i) New AutoIndex(ds, i)), Function(i) i.Name, "Index")
    End Sub
End Class

Public Class AutoIndex
    Implements IAutoIndex
    Private ReadOnly DS As AutoDataSet
    Public ReadOnly Property Info As AutoIndexInfo
    Friend Sub New(ds As AutoDataSet, info As AutoIndexInfo)
        Me.DS = ds : Me.Info = info
    End Sub
    Public ReadOnly Property Name As String
        Get
            Return Info.Name
        End Get
    End Property
    ''' <summary>A key field of the index (by name or position), e.g. to set a key after SetKey.</summary>
    Public ReadOnly Property IndexFields(Key As Object) As AutoField
        Get
            Return DS.Fields(If(TypeOf Key Is String, Key, Info.IndexFields(CInt(Key))))
        End Get
    End Property
    ''' <summary>Makes this index the active order of its cursor.</summary>
    Public Sub [Select]() Implements IAutoIndex.Select
        DS.Waehlen(Info)
    End Sub
End Class
