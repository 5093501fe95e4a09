' Stand-in for the ERP's special objects: document (Vorgang) with positions and booking, stored documents,
' address duplicate search, image fields and the amount group of a price field.

''' <summary>Creates, edits and books a document; header in Vorgang, positions in VorgangPosition.</summary>
Public Class AutoVorgang
    Implements IAutoVorgang3
    Public ReadOnly Property DataSet As AutoDataSet = New AutoDataSet(BpSchema.Defs("Vorgang")) Implements IAutoVorgang3.DataSet
    Public ReadOnly Property Positionen As AutoPositionen Implements IAutoVorgang3.Positionen

    Public Sub New()
        Positionen = New AutoPositionen(Me)
    End Sub

    ''' <summary>New document of the type Art for the address AdrNr with the next free BelegNr; Post writes it.</summary>
    Public Sub Append(Art As Integer, AdrNr As String) Implements IAutoVorgang3.Append
        Dim nr = {"Vorgang", "VorgangArchiv"}.SelectMany(Function(t) AutoApplication.Db.Tabelle(t).Rows.Cast(Of DataRow)).
            Select(Function(r) CLng(Val(r("BelegNr").ToString))).DefaultIfEmpty(100000).Max() + 1
        DataSet.Append()
        DataSet.Fields("BelegNr").AsString = Math.Max(nr, 100001).ToString
        DataSet.Fields("Art").AsInteger = Art
        DataSet.Fields("AdrNr").AsString = AdrNr
        DataSet.Fields("Dat").AsDateTime = Now
    End Sub
    Public Sub Edit(BelegNr As String) Implements IAutoVorgang3.Edit
        DataSet.Indices("Belegnr").Select()
        DataSet.SetKey()
        DataSet.Fields("BelegNr").AsString = BelegNr
        If Not DataSet.GotoKey() Then Throw New Exception("Der Vorgang " & BelegNr & " wurde nicht gefunden.")
        DataSet.Edit()
    End Sub
    Public Sub Post() Implements IAutoVorgang3.Post
        DataSet.Post()
    End Sub
    Public Sub Cancel() Implements IAutoVorgang3.Cancel
        DataSet.Cancel()
    End Sub
    ''' <summary>Books the document in edit: sets BuchKz, writes a stock movement (Lager) per position and lowers Lagerbestand.</summary>
    Public Function Buchen() As Boolean Implements IAutoVorgang3.Buchen
        If DataSet.Modus <> 1 Then Return False
        Dim lg = New AutoDataSet(BpSchema.Defs("Lager")), lb = New AutoDataSet(BpSchema.Defs("Lagerbestand"))
        Dim pos = Positionen.DataSet
        pos.First()
        Do Until pos.Eof
            Dim art = pos.Fields("ArtNr").AsString, mge = pos.Fields("Mge").AsFloat
            If art <> "" Then
                lg.Append()
                lg.Fields("ArtNr").AsString = art : lg.Fields("LagNr").AsString = "1" : lg.Fields("Mge").AsFloat = -mge
                lg.Fields("BelegNr").AsString = DataSet.Fields("BelegNr").AsString : lg.Fields("Dat").AsDateTime = Now
                lg.Post()
                lb.Indices("ArtNrLagNr").Select() : lb.SetKey()
                lb.Fields("ArtNr").AsString = art : lb.Fields("LagNr").AsString = "1"
                If lb.GotoKey() Then
                    lb.Edit()
                Else
                    lb.Append() : lb.Fields("ArtNr").AsString = art : lb.Fields("LagNr").AsString = "1"
                End If
                lb.Fields("Bestand").AsFloat = lb.Fields("Bestand").AsFloat - mge
                lb.Post()
            End If
            pos.Next()
        Loop
        DataSet.Fields("BuchKz").AsBoolean = True
        Return True
    End Function
End Class

''' <summary>The positions of a document: DataSet holds the positions of its BelegNr.</summary>
Public Class AutoPositionen
    Public ReadOnly Property DataSet As AutoDataSet
    Friend Sub New(v As AutoVorgang)
        DataSet = New AutoDataSet(BpSchema.Defs("VorgangPosition"), v.DataSet, "BelegNr")
        DataSet.Indices("Nr").Select()
    End Sub
    ''' <summary>Adds and posts a position; the text and tax key come from the article.</summary>
    Public Sub Add(Menge As Object, Einheit As String, ArtNr As String)
        DataSet.First()
        Dim nr = DataSet.RecordCount + 1
        DataSet.Append()
        DataSet.Fields("PosNr").AsInteger = nr
        DataSet.Fields("ArtNr").AsString = ArtNr
        DataSet.Fields("Mge").Value = Menge
        DataSet.Fields("Einh").AsString = Einheit
        Dim a = AutoApplication.Db.Tabelle("Artikel").Rows.Cast(Of DataRow).FirstOrDefault(Function(r) AutoDataSet.Vergleich(r("ArtNr"), ArtNr) = 0)
        If a IsNot Nothing Then
            DataSet.Fields("Bez").Value = a("Bez") : DataSet.Fields("StSchl").Value = a("StSchl") : DataSet.Fields("EPr").Value = a("Vk")
        End If
        DataSet.Post()
    End Sub
End Class

''' <summary>Amount group of a price field (EPr): the total is set gross or net and Save writes the unit prices.</summary>
Public Class AutoBetragGrp
    Private ReadOnly DS As AutoDataSet
    Private Brutto, Netto As Object
    Friend Sub New(ds As AutoDataSet)
        Me.DS = ds
    End Sub
    Public ReadOnly Property IstBrutto As Boolean = False
    Public Property GesBrutto As Double
        Get
            Return CDbl(If(Brutto, 0))
        End Get
        Set(v As Double)
            Brutto = v
        End Set
    End Property
    Public Property GesNetto As Double
        Get
            Return CDbl(If(Netto, 0))
        End Get
        Set(v As Double)
            Netto = v
        End Set
    End Property
    Public Sub Save()
        Dim m = DS.Fields("Mge").AsFloat
        If m = 0 Then m = 1
        If Brutto IsNot Nothing Then DS.Fields("EPrBt").AsFloat = GesBrutto / m : DS.Fields("EPr").AsFloat = GesBrutto / m
        If Netto IsNot Nothing Then DS.Fields("EPrNt").AsFloat = GesNetto / m : DS.Fields("EPr").AsFloat = GesNetto / m
    End Sub
End Class

''' <summary>Stored documents (table Dokumente); GetDokData writes the current document's content to a file.</summary>
Public Class AutoDokument
    Implements IAutoDokument2
    Public ReadOnly Property DataSet As AutoDataSet = New AutoDataSet(BpSchema.Defs("Dokumente")) Implements IAutoDokument2.DataSet
    Public Sub InitDB(Tabelle As AutoDataSet) Implements IAutoDokument2.InitDB
    End Sub
    Public Sub GetDokData(Dateiname As String) Implements IAutoDokument2.GetDokData
        File.WriteAllBytes(AutoImage.Pfad(Dateiname), Convert.FromBase64String(DataSet.Fields("Daten").AsString))
    End Sub
End Class

''' <summary>Address duplicate search over Anschriften by country, postcode, town and street.</summary>
Public Class AutoDoublette
    Implements IAutoDoublette
    Private Treffer As New List(Of DataRow), Nr As Integer
    Public Function FindFirstDoublette(Land As Object, PLZ As String, Ort As String, Str As String) As Boolean Implements IAutoDoublette.FindFirstDoublette
        Treffer = AutoApplication.Db.Tabelle("Anschriften").Rows.Cast(Of DataRow).Where(Function(r) AutoDataSet.Vergleich(r("PLZ"), PLZ) = 0 AndAlso
            AutoDataSet.Vergleich(r("Ort"), Ort) = 0 AndAlso AutoDataSet.Vergleich(r("Str"), Str) = 0 AndAlso
            (IsDBNull(r("Land")) OrElse Val(Land) = 0 OrElse CInt(r("Land")) = Val(Land))).OrderBy(Function(r) r("AdrNr").ToString).ToList()
        Nr = 0
        Return Treffer.Count > 0
    End Function
    Public Function FindNextDoublette(Land As Object, Ort As String, Str As String) As Boolean Implements IAutoDoublette.FindNextDoublette
        Nr += 1
        Return Nr < Treffer.Count
    End Function
    Public ReadOnly Property LastAdrNr As String Implements IAutoDoublette.LastAdrNr
        Get
            Return If(Nr < Treffer.Count, Treffer(Nr)("AdrNr").ToString, "")
        End Get
    End Property
    Public ReadOnly Property LastAnsNr As Integer Implements IAutoDoublette.LastAnsNr
        Get
            Return If(Nr < Treffer.Count AndAlso Not IsDBNull(Treffer(Nr)("AnsNr")), CInt(Treffer(Nr)("AnsNr")), 0)
        End Get
    End Property
End Class

''' <summary>Image field: stored as "extension|base64"; ImageType -1 = no image, 0 = image in the database.</summary>
Public Class AutoImage
    Implements IAutoImage
    Private ReadOnly Feld As AutoField
    Friend Sub New(Feld As AutoField)
        Me.Feld = Feld
    End Sub
    Friend Shared Function Pfad(p As String) As String
        Return If(Path.DirectorySeparatorChar = "/"c, p.Replace("\"c, "/"c), p)
    End Function
    Public ReadOnly Property ImageType As Integer Implements IAutoImage.ImageType
        Get
            Return If(Feld.Text.Contains("|"), 0, -1)
        End Get
    End Property
    Public ReadOnly Property Extension As String Implements IAutoImage.Extension
        Get
            Return Feld.Text.Split("|"c)(0)
        End Get
    End Property
    Public Sub SaveToFile(Dateiname As String) Implements IAutoImage.SaveToFile
        File.WriteAllBytes(Pfad(Dateiname), Convert.FromBase64String(Feld.Text.Split("|"c)(1)))
    End Sub
    Public Sub LoadFromFile(Dateiname As String) Implements IAutoImage.LoadFromFile
        Feld.Value = Path.GetExtension(Dateiname).TrimStart("."c).ToLower & "|" & Convert.ToBase64String(File.ReadAllBytes(Pfad(Dateiname)))
    End Sub
End Class
