''' <summary>
''' Reading the field assignments (table Feldzuweisungen) and the status lines of the sync form.
''' </summary>
Public Module mdlLL_Felder

    Public Enum DGVStatustabelle
        ARTIKEL
        BESTELLUNG
    End Enum

    ''' <summary>Index of the coloured ball in FrmAbgleich.ImageListDGVFarben.</summary>
    Public Enum Meldungsfarbe
        neutral = 0
        hellgrün = 1
        grün = 2
        hellgelb = 3
        gelb = 4
        hellrot = 5
        rot = 6
    End Enum

    ''' <summary>Working value of the sync routines for one target field.</summary>
    Public LL_FXWert As mdlBP_LL_Felder.LL_FXWertStruct
    ''' <summary>Required-flag of the row shown on a field assignment page.</summary>
    Public Feldzuweisung_Ist_Pflichtfeld As Boolean

    Private FZ_Cache As DataTable
    Private FZ_CacheZeit As Date = Date.MinValue

    ''' <summary>All assignment rows, read fresh (the query holds no values).</summary>
    Private Function FZ_Lesen() As DataTable
        FBFillDataset("FZ_LLFELDER", 700, "", "Select ZIELTABELLE,FELDNAME,QUELLTABELLE,UPORDOWN,INAKTIV,PREISGRUPPE,FELDZUWEISUNG,USEDIDENTIFIERS from Feldzuweisungen;", "", Nothing, Nothing)
        If FBDataset.Tables.Contains("FZ_LLFELDER") Then Return FBDataset.Tables("FZ_LLFELDER").Copy
        Return New DataTable
    End Function

    Private Function FZ_Suchen(ByVal Tabelle As DataTable, ByVal Zieltabelle As String, ByVal Feldname As String, ByVal Preisgruppe As String) As String
        For Each r As DataRow In Tabelle.Rows
            If String.Equals(StringNOTDBNull(r("ZIELTABELLE"), ""), Zieltabelle, StringComparison.OrdinalIgnoreCase) AndAlso
               String.Equals(StringNOTDBNull(r("FELDNAME"), ""), Feldname, StringComparison.OrdinalIgnoreCase) AndAlso
               (Preisgruppe Is Nothing OrElse StringNOTDBNull(r("PREISGRUPPE"), "") = Preisgruppe) Then
                If StringNOTDBNull(r("INAKTIV"), "").ToUpper = "TRUE" Then Return ""
                Return StringNOTDBNull(r("FELDZUWEISUNG"), "")
            End If
        Next
        Return ""
    End Function

    ''' <summary>The formula of a target field ("" when missing or inactive). Preisgruppe -100 means any price group.</summary>
    Public Function GetFeldzuweisung(ByVal Zieltabelle As String, ByVal Feldname As String, ByVal Preisgruppe As Integer, ByVal Verbindung As Object) As String
        Return FZ_Suchen(FZ_Lesen(), Zieltabelle, Feldname, If(Preisgruppe = -100, Nothing, Preisgruppe.ToString))
    End Function

    ''' <summary>Like GetFeldzuweisung for "zieltabelle.feldname" and a price group, from a copy of the table kept for one minute.</summary>
    Public Function HashGetFeldzuweisung(ByVal ZieltabelleFeldname As String, ByVal Preisgruppe As String) As String
        If FZ_Cache Is Nothing OrElse FZ_CacheZeit < Now.AddMinutes(-1) Then
            FZ_Cache = FZ_Lesen()
            FZ_CacheZeit = Now
        End If
        Dim Punkt As Integer = ZieltabelleFeldname.IndexOf("."c)
        Return FZ_Suchen(FZ_Cache, ZieltabelleFeldname.Substring(0, Math.Max(Punkt, 0)), ZieltabelleFeldname.Substring(Punkt + 1), Preisgruppe)
    End Function

    ''' <summary>
    ''' Union of the UsedIdentifiers (upper case) of the active, filled assignments of the given
    ''' target tables, optionally only of the given field names, source table and direction.
    ''' </summary>
    Public Function GetBenötigteZuweisungsVariablen(ByVal Zieltabellen As HashSet(Of String), ByVal Feldnamen As HashSet(Of String), ByVal Quelltabelle As String, ByVal UpOrDown As String, ByVal Geschwindigkeit As Boolean, ByVal Verbindung As Object) As HashSet(Of String)
        Dim Ergebnis As New HashSet(Of String)
        Dim Ziele As New HashSet(Of String)(Zieltabellen, StringComparer.OrdinalIgnoreCase)
        Dim Felder As HashSet(Of String) = If(Feldnamen Is Nothing, Nothing, New HashSet(Of String)(Feldnamen, StringComparer.OrdinalIgnoreCase))
        For Each r As DataRow In FZ_Lesen().Rows
            If Not Ziele.Contains(StringNOTDBNull(r("ZIELTABELLE"), "")) Then Continue For
            If Felder IsNot Nothing AndAlso Not Felder.Contains(StringNOTDBNull(r("FELDNAME"), "")) Then Continue For
            If Quelltabelle <> "" AndAlso StringNOTDBNull(r("QUELLTABELLE"), "").ToUpper <> Quelltabelle.ToUpper Then Continue For
            If UpOrDown <> "" AndAlso StringNOTDBNull(r("UPORDOWN"), "").ToUpper <> UpOrDown.ToUpper Then Continue For
            If StringNOTDBNull(r("INAKTIV"), "").ToUpper = "TRUE" OrElse StringNOTDBNull(r("FELDZUWEISUNG"), "") = "" Then Continue For
            For Each Name As String In StringNOTDBNull(r("USEDIDENTIFIERS"), "").ToUpper.Split(","c)
                If Name.Trim <> "" Then Ergebnis.Add(Name.Trim)
            Next
        Next
        Return Ergebnis
    End Function

    ''' <summary>Adds a time-stamped line to the article or order status grid of FrmAbgleich.</summary>
    Public Sub Abgleich_DGVStatus_Eintragen(ByVal Tabelle As DGVStatustabelle, ByVal Meldung As String, ByVal Farbe As Meldungsfarbe)
        Dim Name As String = If(Tabelle = DGVStatustabelle.ARTIKEL, "ARTIKEL", "BESTELLUNGEN")
        If Not DGVStatusDataset.Tables.Contains(Name) Then Exit Sub
        Dim Zeile As DataRow = DGVStatusDataset.Tables(Name).NewRow
        Zeile("UHRZEIT") = Now.ToString("HH:mm:ss")
        Zeile("EREIGNIS") = Meldung
        Zeile("FEHLERSTATUS") = CInt(Farbe).ToString
        DGVStatusDataset.Tables(Name).Rows.Add(Zeile)
    End Sub
End Module
