Imports BpNT
Imports ObveZo.mdlAllgemein

Module mdlBPKonstVorgangArchiv

    ''' <summary>
    ''' Shared cursors, each filled by its own Initialisieren function. The Bestellstatus functions
    ''' move BPVorgang, BPVorgangArchiv, BPVersand and BPVersandArchiv by index lookups. Callers
    ''' therefore cannot rely on the current record of these cursors after a check.
    ''' </summary>
    Public BPVorgang, BPVorgangArchiv, BPVorgangposition, BPVorgangpositionArchiv As AutoDataSet
    Public BPVersand, BPVersandArchiv, BPVersandarten, BPVorgangarten As AutoDataSet
    Public BPVorgang_BelegNr, BPVorgangArchiv_Art, BPVorgangarchiv_Belegnr As AutoField
    Public BPVorgangposition_ArtNr, BPVorgangposition_belegnr, BPVorgangpositionArchiv_ArtNr, BPVorgangpositionArchiv_Belegnr, BPVersandarchiv_BelegNr As AutoField
    Public BPSelFeldVorgang As New Hashtable
    ' Number → name of every document type of the client.
    Public BPVorgangarten_Hash As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' The result of BestellstatusPruefenVorgangArchiv: whether the rule holds, and the BelegNr
    ''' that was found, or "" when there is none.
    ''' </summary>
    Public Structure BestellstatusVorgangArchivStruktur
        Public BedingungVorgangArchiv_erfüllt As Boolean
        Public BPBelegNr As String
    End Structure
    ' The parcel numbers found by the last BestellstatusPruefenVersand, comma separated.
    Public BestellstatusTrackingnummer As String = ""

    Public Function BPVorgang_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        If Not BPTabelle_Erzeugen(BPVorgang, "VORGANG", "Vorgang") Then Return False
        BPVorgang_BelegNr = BPFeld(BPVorgang, "BelegNr")
        BPSelFeldVorgang = BPSelFelder_Lesen(BPVorgang)
        Return True
    End Function
    Public Function BPVorgangArchiv_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        If Not BPTabelle_Erzeugen(BPVorgangArchiv, "VORGANGARCHIV", "VorgangArchiv") Then Return False
        BPVorgangArchiv_Art = BPFeld(BPVorgangArchiv, "Art")
        BPVorgangarchiv_Belegnr = BPFeld(BPVorgangArchiv, "BelegNr")
        Return True
    End Function
    Public Function BPVorgangPosition_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        If Not BPTabelle_Erzeugen(BPVorgangposition, "VORGANGPOSITION", "VorgangPosition") Then Return False
        BPVorgangposition_ArtNr = BPFeld(BPVorgangposition, "ArtNr")
        BPVorgangposition_belegnr = BPFeld(BPVorgangposition, "BelegNr")
        Return True
    End Function
    Public Function BPVorgangpositionArchiv_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        If Not BPTabelle_Erzeugen(BPVorgangpositionArchiv, "VORGANGPOSITIONARCHIV", "VorgangPositionArchiv") Then Return False
        BPVorgangpositionArchiv_ArtNr = BPFeld(BPVorgangpositionArchiv, "ArtNr")
        BPVorgangpositionArchiv_Belegnr = BPFeld(BPVorgangpositionArchiv, "BelegNr")
        Return True
    End Function
    Public Function BPVersand_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPVersand, "VERSAND", "Versand")
    End Function
    Public Function BPVersandArchiv_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        If Not BPTabelle_Erzeugen(BPVersandArchiv, "VERSANDARCHIV", "VersandArchiv") Then Return False
        BPVersandarchiv_BelegNr = BPFeld(BPVersandArchiv, "BelegNr")
        Return True
    End Function
    Public Function BPVersandarten_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPVersandarten, "VERSANDARTEN", "Versandarten")
    End Function
    Public Function BPVorgangarten_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        If Not BPTabelle_Erzeugen(BPVorgangarten, "VORGANGARTEN", "Vorgangarten") Then Return False
        ' Cleared first, so a repeated initialisation drops document types that are gone. A null
        ' Nr becomes key 0. When two rows share a Nr, the later row overwrites the earlier one.
        BPVorgangarten_Hash.Clear()
        BPVorgangarten.First()
        Do Until BPVorgangarten.Eof
            BPVorgangarten_Hash(IntegerNotDBNull(BPVorgangarten.Fields("Nr").Value, 0)) = StringNOTDBNull(BPVorgangarten.Fields("Bez").Text, "")
            BPVorgangarten.Next()
        Loop
        Return True
    End Function

    Public Function BPVorgangposition_Edit() As String
        Return BPTabelle_Bearbeiten(BPVorgangposition, "VorgangPosition")
    End Function

#Region "Bestellstatus"
    ''' <summary>A flag condition of Ablaufbestellstatus: 'egal' (or empty) always holds, 'ja'/'nein' must match the flag.</summary>
    Private Function BestellstatusKzPasst(Bedingung As Object, Kennzeichen As Object) As Boolean
        ' A null Bedingung counts as "egal". Trimming and lowercasing let "JA " match. Any other
        ' text, such as "vielleicht", always holds. A null Kennzeichen reads as False, so "nein"
        ' is satisfied when the flag is missing.
        Select Case StringNOTDBNull(Bedingung, "egal").Trim.ToLower
            Case "ja", "true", "1", "wahr" : Return BooleanNotDBnull(Kennzeichen, False)
            Case "nein", "false", "0", "falsch" : Return Not BooleanNotDBnull(Kennzeichen, False)
            Case Else : Return True
        End Select
    End Function

    ''' <summary>
    ''' Finds the document of the shop order with the rule's document type (columns Praefix & "VArt", "ErledigtKz", "GebuchtKZ", with "OR" for the alternative)
    ''' and checks its flags. Returns its BelegNr, "" when the rule names no type (only for the first check), Nothing when nothing fits.
    ''' </summary>
    Private Function BestellstatusBelegSuchen(Tabelle As AutoDataSet, Status As DataRow, Praefix As String, Oder As Boolean, AuftragsID As String) As String
        ' Oder selects the alternative columns. For example, Praefix "VA" with Oder reads
        ' "VAVArtOR", "VAErledigtKzOR" and "VAGebuchtKZOR".
        Dim Zusatz As String = If(Oder, "OR", "")
        Dim Art As String = StringNOTDBNull(Status(Praefix & "VArt" & Zusatz), "-----").Trim
        ' A null type is treated like an empty one. The main rule then returns "", which callers
        ' testing IsNot Nothing count as met. The alternative returns Nothing instead.
        If Art = "-----" OrElse Art = "" Then Return If(Oder, Nothing, "")
        ' Looks up the key on the WShopID index. KeyFieldCount = 2 makes both fields count:
        ' "SCSW:" plus the order ID, and the type. Val takes the leading number, so "3 Rechnung"
        ' becomes 3.
        Tabelle.Indices("WShopID").Select()
        Tabelle.SetKey()
        Tabelle.Fields("WShopID").AsString = "SCSW:" & AuftragsID
        Tabelle.Fields("Art").AsInteger = CInt(Val(Art))
        Tabelle.KeyFieldCount = 2
        ' No document of that type for the order gives Nothing, which means the rule does not fit.
        If Not Tabelle.GotoKey Then Return Nothing
        ' Both flag conditions must hold for the document that was found. ErlKz is checked against
        ' ErledigtKz and BuchKz against GebuchtKZ.
        If Not (BestellstatusKzPasst(Status(Praefix & "ErledigtKz" & Zusatz), Tabelle.Fields("ErlKz").Value) AndAlso BestellstatusKzPasst(Status(Praefix & "GebuchtKZ" & Zusatz), Tabelle.Fields("BuchKz").Value)) Then Return Nothing
        Return StringNOTDBNull(Tabelle.Fields("BelegNr").Text, "")
    End Function

    ''' <summary>Does an active document of the shop order meet the rule (or its alternative when Oder)?</summary>
    Public Function BestellstatusPruefenVorgang(Status As DataRow, AuftragsID As String, Auftragsnummer As String, Oder As Boolean) As Boolean
        Dim Beleg As String = BestellstatusBelegSuchen(BPVorgang, Status, "V", Oder, AuftragsID)
        ' When the main rule names no type, Beleg is "". The check then counts as passed and is
        ' logged as "passt: " with an empty number.
        Protokoll.WriteEntry("Bestellstatus: Vorgang zur Bestellung " & Auftragsnummer & If(Beleg Is Nothing, " passt nicht.", " passt: " & Beleg), 10)
        Return Beleg IsNot Nothing
    End Function

    ''' <summary>The same check in the archive; with VANichtVorhanden the rule holds when no such document exists.</summary>
    Public Function BestellstatusPruefenVorgangArchiv(Status As DataRow, AuftragsID As String, Auftragsnummer As String, Oder As Boolean) As BestellstatusVorgangArchivStruktur
        Dim Ergebnis As New BestellstatusVorgangArchivStruktur
        Dim Beleg As String = BestellstatusBelegSuchen(BPVorgangArchiv, Status, "VA", Oder, AuftragsID)
        Ergebnis.BPBelegNr = StringNOTDBNull(Beleg, "")
        ' VANichtVorhanden inverts the result, so the rule holds when nothing was found. Because
        ' "" IsNot Nothing, a main rule without a type counts as found, which makes it fail when
        ' VANichtVorhanden is set.
        Ergebnis.BedingungVorgangArchiv_erfüllt = If(BooleanNotDBnull(Status("VANichtVorhanden"), False), Beleg Is Nothing, Beleg IsNot Nothing)
        Protokoll.WriteEntry("Bestellstatus: Vorgangarchiv zur Bestellung " & Auftragsnummer & ": " & Ergebnis.BedingungVorgangArchiv_erfüllt.ToString & " " & Ergebnis.BPBelegNr, 10)
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Is there a shipment (Archiv: in the shipping archive) for the order's document? With VsdNichtVorhanden / VsdANichtVorhanden the rule holds when there is none.
    ''' The parcel numbers found go to BestellstatusTrackingnummer.
    ''' </summary>
    Public Function BestellstatusPruefenVersand(Status As DataRow, AuftragsID As String, Auftragsnummer As String, Archiv As Boolean) As Boolean
        ' Archiv switches both the document table and the shipment table, so the archived document
        ' is matched with the shipping archive.
        Dim Versand As AutoDataSet = If(Archiv, BPVersandArchiv, BPVersand)
        Dim Gefunden As Boolean = False
        Dim Beleg As String = BestellstatusBelegSuchen(If(Archiv, BPVorgangArchiv, BPVorgang), Status, If(Archiv, "VA", "V"), False, AuftragsID)
        ' The main rule is tried first. The alternative is used only when the main rule gave "" or
        ' Nothing. If both give nothing, no shipment lookup happens and Gefunden stays False.
        If String.IsNullOrEmpty(Beleg) Then Beleg = BestellstatusBelegSuchen(If(Archiv, BPVorgangArchiv, BPVorgang), Status, If(Archiv, "VA", "V"), True, AuftragsID)
        If Not String.IsNullOrEmpty(Beleg) Then
            ' Positions on the first shipment with this BelegNr. The loop then reads the following
            ' rows until BelegNr changes or Eof is reached.
            Versand.Indices("Belegnr").Select()
            Versand.SetKey()
            Versand.Fields("BelegNr").AsString = Beleg
            If Versand.GotoKey Then
                Gefunden = True
                Do While Not Versand.Eof AndAlso Versand.Fields("BelegNr").Text = Beleg
                    Dim Paket As String = StringNOTDBNull(Versand.Fields("PktNr").Text, "").Trim
                    ' Empty parcel numbers are skipped. Each further number is appended after a
                    ' comma, for example "A1" and then "B2" give "A1,B2". This function appends to
                    ' BestellstatusTrackingnummer and never clears it.
                    If Paket <> "" Then BestellstatusTrackingnummer &= If(BestellstatusTrackingnummer = "", "", ",") & Paket
                    Versand.Next()
                Loop
            End If
        End If
        Protokoll.WriteEntry("Bestellstatus: Versand" & If(Archiv, "archiv", "") & " zur Bestellung " & Auftragsnummer & " (Beleg " & Beleg & "): " & Gefunden.ToString, 10)
        ' Xor applies the NichtVorhanden flag. Found and not flagged gives True. Not found and
        ' flagged gives True. Found and flagged gives False, and not found and not flagged gives
        ' False.
        Return Gefunden Xor BooleanNotDBnull(Status(If(Archiv, "VsdANichtVorhanden", "VsdNichtVorhanden")), False)
    End Function
#End Region

End Module
