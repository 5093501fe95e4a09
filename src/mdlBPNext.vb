Imports BpNT
Imports ObveZo.mdlAllgemein

Module mdlBPNext

    Public BPapp As BpNT.AutoApplication
    ' Keys of the tables opened so far, e.g. "ARTIKEL" or "ARTIKELFTP".
    Public BPTabelleInitialisiert As New List(Of String)
    Public BPTabelleInitialisiert_Lower As New List(Of String)
    Public BPProgrammversion As String = "büro+"

    ' The numbers are the table numbers the prechecks use.
    Public Enum BPTabellenname_Auswahl
        ADRESSEN = 1
        ANSCHRIFTEN = 4
        ANSPRECHPARTNER = 6
        ARTIKEL = 8
        ARTIKELKATEGORIEN = 11
        ARTIKELLIEFERANTEN = 15
        ARTIKELSTUECKLISTE = 16
        ARTIKELZUSAETZE = 17
        DOKUMENTE = 21
        LAGER = 30
        LAGERBESTAND = 32
        MANDANT = 40
        VORGANG = 50
        VORGANGARCHIV = 51
        VORGANGPOSITION = 52
        VORGANGPOSITIONARCHIV = 53
        WARENGRUPPEN = 55
    End Enum

    ''' <summary>
    ''' Filled by BPSelFelder_Lesen for each field named SEL plus a digit. SelNumber is the number
    ''' after "SEL", and Fieldinfo and Fieldtype come from the field's definition.
    ''' </summary>
    Public Structure BPSelFeldStruct
        Public SelNumber As Integer
        Public Fieldinfo As String
        Public Fieldtype As String
    End Structure
    Public BPSelFeld As BPSelFeldStruct

    ''' <summary>
    ''' Filled from the registry by BPGetKundendaten; an empty Version there counts as no
    ''' installation.
    ''' </summary>
    Public Structure BPKundendatenStruct
        Public Version As String
        Public Firmenname As String
        Public Postleitzahl As String
    End Structure
    Public BPKundendaten As BPKundendatenStruct

    Public BPSpecialObjectDoublette As IAutoDoublette
    Public BPSpecialObjectVorgangAnlegen As IAutoVorgang3
    Public BPSpecialObjectVorgangBuchen As IAutoVorgang3
    Public BPSpecialObjectDokument2 As IAutoDokument2
    Public BPFTPSpecialObjectDokument2 As IAutoDokument2
    Public BPBetragGrp As Object
    Public BPFelderTypHash As New Hashtable

    ''' <summary>
    ''' These datasets stay Nothing until their _Initialisieren function has opened them through
    ''' BPTabelle_Erzeugen.
    ''' </summary>
    Public BPGlobalData, BPGlobalData_Lae, BPAdressen_BnkVb, BPBenutzer, BPBilder, BPDokumente, BPDokumenteFTP, BPKontenplan As AutoDataSet
    Public BPMandant, BPMandant_AdrVtl, BPMandant_ArtAP, BPMandant_Einh, BPMandant_FRW, BPMandant_Lags, BPMandant_Sts, BPMandant_Ust, BPMandant_Zab As AutoDataSet
    ''' <summary>
    ''' Slots 1 to 3 match the numbers 001 to 003 of the free tables. The flag of the same index
    ''' tells whether that table could be opened.
    ''' </summary>
    Public BPFreieTabelle(3) As AutoDataSet
    Public BPFreieTabelle_freigeschaltet(3) As Boolean
    ''' <summary>
    ''' Set by BPDokumente_Initialisieren through BPFeld, so it is Nothing when the Dokumente table
    ''' has no field Nr.
    ''' </summary>
    Public BPDokumente_Nr As AutoField
    Public BPLager_Stammlagerliste As New List(Of String)
    ''' <summary>
    ''' These counts and the two on the next line are set by BPAnzahlen_Ermitteln whenever
    ''' BPMandant_Initialisieren opens or finds the Mandant table.
    ''' </summary>
    Public BPAnzahl_freigeschalteter_Artikelbilder, BPAnzahl_freigeschalteter_Artikelbezeichnungen, BPAnzahl_freigeschalteter_Artikelvarianten As Integer
    Public BPAnzahl_freigeschalteter_Preise, BPAnzahl_Freigeschalteter_Rabattgruppen As Integer
    ''' <summary>
    ''' Holds one DataTable per table name read by BPXML2Dataset; each "[First" call drops and
    ''' rebuilds the table of that name.
    ''' </summary>
    Public BPXMLDataset As New DataSet
    ' Result of the last BPXML2Dataset call.
    Public MDLErgebnis As String = ""

#Region "Gemeinsame Tabellenroutinen"
    ''' <summary>Opens an ERP table once under the key Schluessel; False when it cannot be opened.</summary>
    Friend Function BPTabelle_Erzeugen(ByRef Tabelle As AutoDataSet, Schluessel As String, Tabellenname As String) As Boolean
        ' The cache is keyed by Schluessel, not by the table name, so one table can be opened
        ' twice under two keys with independent cursors, as Dokumente and DokumenteFTP are. On a
        ' cache hit the variable passed in is left as it is.
        If BPTabelleInitialisiert.Contains(Schluessel) Then Return True
        Try
            ' An unknown or unlicensed table throws here. The key is not cached in that case, so a
            ' later call tries again.
            Tabelle = BPapp.DataSetInfos.Item(Tabellenname).CreateDataSet
        Catch ex As Exception
            Meldung = "Fehler beim Versuch die Tabelle " & Tabellenname & " zu initialisieren." & vbNewLine & ex.Message
            Protokoll.WriteEntry("BPTabelle_Erzeugen (" & Schluessel & "): " & Meldung, 999)
            MsgBox(Meldung, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Fehler beim Zugriff auf " & BPProgrammversion)
            Return False
        End Try
        ' The key is recorded only after the dataset exists, and the cursor then starts on the
        ' first record.
        BPTabelleInitialisiert.Add(Schluessel)
        Tabelle.First()
        Return True
    End Function

    ''' <summary>The field object of a table; Nothing when the field is missing.</summary>
    Friend Function BPFeld(Tabelle As AutoDataSet, Feldname As String) As AutoField
        Try
            ' Fields throws for an unknown name. Callers get Nothing instead and must check it
            ' before use.
            Return Tabelle.Fields(Feldname)
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Das Feld " & Feldname & " fehlt: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>Edit or Append with up to 10 attempts; returns "" or the last error.</summary>
    Friend Function BPTabelle_Bearbeiten(Tabelle As AutoDataSet, Tabellenname As String, Optional Anfuegen As Boolean = False) As String
        ' Edit or Append can fail while the record or table is busy, so each attempt is retried
        ' after a pause. Ten attempts with 500 ms sleeps mean up to about five seconds of waiting.
        For anz As Integer = 1 To 10
            Try
                If Anfuegen Then Tabelle.Append() Else Tabelle.Edit()
                Return ""
            Catch ex As Exception
                Try
                    ' Cancel returns the dataset to browse state so the next Edit or Append starts
                    ' clean. A failing Cancel is ignored.
                    Tabelle.Cancel()
                Catch
                End Try
                Meldung = "(" & anz.ToString & ") Es gab einen Fehler beim Versuch einen Datensatz der Tabelle " & Tabellenname & If(Anfuegen, " anzufügen.", " zu editieren.") & vbNewLine & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
                System.Threading.Thread.Sleep(500)
            End Try
        Next
        ' Only reached after all ten attempts failed. The shared Meldung then holds the text of
        ' the tenth failure, prefixed "(10)".
        Return Meldung
    End Function

    ''' <summary>The selection fields SELn of a table, keyed by n.</summary>
    Friend Function BPSelFelder_Lesen(Tabelle As AutoDataSet) As Hashtable
        ' Keys are Integer numbers, not field names.
        Dim Liste As New Hashtable
        For Each Feld As AutoField In Tabelle.Fields
            ' Like "SEL#*" matches SEL followed by one digit and anything after it, e.g. SEL1 or
            ' SEL12.
            If Feld.Name.ToUpper Like "SEL#*" Then
                Dim Sf As BPSelFeldStruct
                ' Mid from position 4 drops "SEL", so SEL12 gives 12.
                Sf.SelNumber = CInt(Mid(Feld.Name, 4))
                Sf.Fieldinfo = Feld.FieldInfo.Info
                Sf.Fieldtype = Feld.FieldType
                ' Two fields yielding the same number, such as SEL01 and SEL1, share one key, and
                ' the later field overwrites the earlier.
                Liste(Sf.SelNumber) = Sf
            End If
        Next
        Return Liste
    End Function

    ''' <summary>Highest value of Feld + 1 among the records whose leading key fields of Index hold Werte.</summary>
    Friend Function BPNaechsteNummer(Tabelle As AutoDataSet, Index As String, Feld As String, Schluesselfelder() As String, Werte() As Object) As Integer
        Dim Hoechste As Integer = 0
        Tabelle.Indices(Index).Select()
        ' SetKey puts the dataset into key-entry mode. The field assignments that follow fill the
        ' search key and do not edit a record.
        Tabelle.SetKey()
        For i As Integer = 0 To Schluesselfelder.Length - 1
            Tabelle.Fields(Schluesselfelder(i)).AsVariant = Werte(i)
        Next
        ' Limiting the key to the given leading fields makes GotoKey a partial-key search that
        ' lands on the first record of that group.
        Tabelle.KeyFieldCount = Schluesselfelder.Length
        If Tabelle.GotoKey Then
            ' The walk relies on the index keeping the group together and stops at the first
            ' record whose key fields differ. Values are compared as text, so Werte must not hold
            ' more entries than Schluesselfelder.
            Do While Not Tabelle.Eof AndAlso Enumerable.Range(0, Werte.Length).All(Function(i) StringNOTDBNull(Tabelle.Fields(Schluesselfelder(i)).Value, "") = Werte(i).ToString)
                Hoechste = Math.Max(Hoechste, IntegerNotDBNull(Tabelle.Fields(Feld).Value, 0))
                Tabelle.Next()
            Loop
        End If
        ' Example: the matching records hold 1, 3 and 2 in Feld, so Hoechste is 3 and 4 is
        ' returned. With no matching record the result is 1.
        Return Hoechste + 1
    End Function

    ''' <summary>The index of the table with this name, found without regard to case; Nothing if there is none.</summary>
    Private Function BPIndexInfo(Tabellenname As String, Indexname As String) As AutoIndexInfo
        Try
            ' Works on the table definitions, not on an opened dataset. An unknown table name
            ' throws inside Item and ends as Nothing with a log entry.
            Return BPapp.DataSetInfos.Item(Tabellenname).Indices.FirstOrDefault(Function(i) String.Equals(i.Name, Indexname, StringComparison.OrdinalIgnoreCase))
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPIndexInfo: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>The real name of the index, e.g. the one on the selection field that holds the shop ID; "" if the table has none.</summary>
    Public Function BPGetIndexSelName(Tabelle As BPTabellenname_Auswahl, Indexname As String) As String
        ' Returns the name as the ERP defines it, so a caller asking for "nr" receives "Nr".
        Dim Ix As AutoIndexInfo = BPIndexInfo(Tabelle.ToString, Indexname)
        If Ix IsNot Nothing Then Return Ix.Name
        Protokoll.WriteErrorEntry("BPGetIndexSelName: Der Index " & Indexname & " fehlt in der Tabelle " & Tabelle.ToString)
        Return ""
    End Function

    Public Function BPIstIndexFreigeschaltet(Tabelle As BPTabellenname_Auswahl, Indexname As String) As Boolean
        ' A missing index yields False without a log entry of its own.
        Return BPIndexInfo(Tabelle.ToString, Indexname) IsNot Nothing
    End Function

    Public Function BPFieldExists(Tabelle As BPTabellenname_Auswahl, Feldname As String) As Boolean
        Try
            ' Reads the table definition, so it works before the table is opened with
            ' BPTabelle_Erzeugen. The name comparison ignores case.
            Return BPapp.DataSetInfos.Item(Tabelle.ToString).Fields.Any(Function(f) String.Equals(f.Name, Feldname, StringComparison.OrdinalIgnoreCase))
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPFieldExists: " & ex.Message)
            Return False
        End Try
    End Function

    Public Sub BPFelder2Protokoll(Tabelle As BPTabellenname_Auswahl)
        Protokoll.WriteEntry("----- Felder der Tabelle " & Tabelle.ToString & " -----", 999)
        For Each Feld As AutoFieldInfo In BPapp.DataSetInfos.Item(Tabelle.ToString).Fields
            ' One log line per field in the form name - type - size - info.
            Protokoll.WriteEntry(Feld.Name & " - " & Feld.FieldType & " - " & Feld.Size.ToString & " - " & Feld.Info, 999)
        Next
    End Sub

    ''' <summary>Checks that the cached field list BPFelder holds every table the forms need; returns "" or the missing tables.</summary>
    Public Function BPFelder_Plausibelprüfung() As String
        Dim Fehlt As String = ""
        ' Grouping by Tabelle yields one row per table that has entries in BPFelder. A failed read
        ' returns a message at once.
        If Not FBFillDataset("BPFelderTabellen", FBDataAdapter_BPFelder, "", "Select Tabelle from BPFelder group by Tabelle;", "", Nothing, Nothing) Then Return "Die Feldliste BPFelder kann nicht gelesen werden."
        ' Names are upper-cased so that the check ignores case.
        Dim Vorhanden = FBDataset.Tables("BPFelderTabellen").Rows.Cast(Of DataRow).Select(Function(r) StringNOTDBNull(r("Tabelle"), "").ToUpper).ToList
        For Each Tabelle In {"Adressen", "Anschriften", "Ansprechpartner", "Vorgang", "VorgangPosition"}
            ' Each missing table adds one line to the result, so "" means all five are present.
            If Not Vorhanden.Contains(Tabelle.ToUpper) Then Fehlt &= "Es fehlen die Felder der Tabelle: " & Tabelle & vbNewLine
        Next
        Return Fehlt
    End Function
#End Region

#Region "Anwendung"
    ''' <summary>
    ''' Per-user registry key of the installed client, read by both registry functions.
    ''' </summary>
    Private Const BPRegistrySchluessel As String = "HKEY_CURRENT_USER\Software\BpNT\Client"

    ''' <summary>Reads the client data of the ERP installation from the registry; False when it is not installed.</summary>
    Public Function BPGetKundendaten() As Boolean
        ' The company name and postcode on the next lines are read the same way. Only Version
        ' decides the result.
        BPKundendaten.Version = StringNOTDBNull(My.Computer.Registry.GetValue(BPRegistrySchluessel, "Version", ""), "")
        BPKundendaten.Firmenname = StringNOTDBNull(My.Computer.Registry.GetValue(BPRegistrySchluessel, "Firmenname", ""), "")
        BPKundendaten.Postleitzahl = StringNOTDBNull(My.Computer.Registry.GetValue(BPRegistrySchluessel, "Postleitzahl", ""), "")
        Return BPKundendaten.Version <> ""
    End Function

    ''' <summary>The version text of the installation, "Name|…|Number".</summary>
    Public Function BPVersion_Registry() As String
        Return StringNOTDBNull(My.Computer.Registry.GetValue(BPRegistrySchluessel, "Version", ""), "")
    End Function

    Public Sub BPAPP_ComObject_loeschen(Optional ByVal Aufraeumen As Boolean = True)
        Try
            ' LogOff errors are only logged. The reference and the table cache are cleared in any
            ' case.
            If Not IsNothing(BPapp) Then BPapp.LogOff()
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPAPP_ComObject_loeschen: " & ex.Message)
        End Try
        BPapp = Nothing
        ' Clearing the cache makes every later BPTabelle_Erzeugen create fresh datasets against
        ' whatever application object is set next.
        BPTabelleInitialisiert.Clear()
        ' GC.Collect lets the runtime reclaim the now unreferenced wrapper objects at once instead
        ' of at some later collection.
        If Aufraeumen Then GC.Collect()
    End Sub

    ''' <summary>The ERP's clock: a test article is written, its creation date read and the article deleted again.</summary>
    Public Function BPUhrzeitCheck() As DateTime
        Try
            BPArtikel2.Append()
            ' Now.Ticks makes the test article number unique per call, so it cannot collide with a
            ' real article or an earlier check.
            BPArtikel2.Fields("ArtNr").AsString = "SCUHRZEIT" & Now.Ticks.ToString
            BPArtikel2.Post()
            ' ErstDat is set by the ERP when the record is posted, so it reflects the ERP side's
            ' clock, not this machine's.
            BPUhrzeitCheck = BPArtikel2.Fields("ErstDat").AsDateTime
            BPArtikel2.Delete()
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPUhrzeitCheck: " & ex.Message)
            Try
                BPArtikel2.Cancel()
            Catch
            End Try
            ' On failure the local clock is returned, and the caller cannot tell it apart from an
            ' ERP time.
            BPUhrzeitCheck = Now
        End Try
    End Function
#End Region

#Region "Stammdaten"
    Public Function BPGlobalData_Initialisieren() As Boolean
        Return BPTabelle_Erzeugen(BPGlobalData, "GLOBALDATA", "GlobalData")
    End Function
    Public Function BPGlobalData_Lae_Initialisieren() As Boolean
        Return BPTabelle_Erzeugen(BPGlobalData_Lae, "GLOBALDATA_LAE", "GlobalData_Lae")
    End Function
    Public Function BPAdressen_BnkVb_Initialisieren() As Boolean
        Return BPTabelle_Erzeugen(BPAdressen_BnkVb, "ADRESSEN_BNKVB", "Adressen_BnkVb")
    End Function
    Public Function BPBenutzer_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPBenutzer, "BENUTZER", "Benutzer")
    End Function
    Public Function BPBilder_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPBilder, "BILDER", "Bilder")
    End Function
    Public Function BPKontenplan_Initialisieren() As Boolean
        Return BPTabelle_Erzeugen(BPKontenplan, "KONTENPLAN", "Kontenplan")
    End Function

    Public Function BPDokumente_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' Both keys open the same Dokumente table, giving two independent cursors. The function
        ' fails unless both open.
        If Not (BPTabelle_Erzeugen(BPDokumente, "DOKUMENTE", "Dokumente") AndAlso BPTabelle_Erzeugen(BPDokumenteFTP, "DOKUMENTEFTP", "Dokumente")) Then Return False
        ' Nothing when the field is missing, since BPFeld does not throw.
        BPDokumente_Nr = BPFeld(BPDokumente, "Nr")
        Return True
    End Function

    ''' <summary>Opens the free tables 001 to 003 that exist; a missing one only stays disabled.</summary>
    Public Function BPFreieTabelle_Initialisieren() As Boolean
        For i As Integer = 1 To 3
            ' Format gives three digits, e.g. FreieTabelle001, and the key is its upper-case form.
            Dim Name As String = "FreieTabelle" & Format(i, "000")
            If BPTabelleInitialisiert.Contains(Name.ToUpper) Then Continue For
            Try
                BPFreieTabelle(i) = BPapp.DataSetInfos.Item(Name).CreateDataSet
                ' A table that cannot be opened is not cached, so the next call tries it again.
                ' The function returns True even if none of the three opened.
                BPFreieTabelle_freigeschaltet(i) = True
                BPTabelleInitialisiert.Add(Name.ToUpper)
            Catch ex As Exception
                BPFreieTabelle_freigeschaltet(i) = False
                Protokoll.WriteEntry(Name & " ist nicht freigeschaltet: " & ex.Message, 999)
            End Try
        Next
        Return True
    End Function

    ''' <summary>Creates the booking account Kontonummer for an address unless it exists; returns the number or "FEHLER".</summary>
    Public Function BPBuchungskonto_Anlegen(AdrNr As String, Name As String, Na2 As String, Na3 As String, Kontonummer As String) As String
        ' A blank account number is refused with the same "FEHLER" marker used for any other
        ' failure.
        If Kontonummer.Trim = "" Then Return "FEHLER"
        Try
            BPKontenplan.Indices("Nr").Select()
            BPKontenplan.SetKey()
            BPKontenplan.Fields("Nr").AsString = Kontonummer.Trim
            ' If the account already exists, it is returned unchanged and its name and address are
            ' not updated.
            If BPKontenplan.GotoKey Then Return Kontonummer.Trim
            ' Appends with up to ten retries through BPTabelle_Bearbeiten. Any returned message
            ' means no record was added.
            If BPTabelle_Bearbeiten(BPKontenplan, "Kontenplan", True) <> "" Then Return "FEHLER"
            BPKontenplan.Fields("Nr").AsString = Kontonummer.Trim
            ' Empty parts leave inner double spaces, but Trim removes the outer ones. "Muster",
            ' "", "" becomes "Muster".
            BPKontenplan.Fields("Bez").AsString = Trim(Name & " " & Na2 & " " & Na3)
            BPKontenplan.Fields("AdrNr").AsString = AdrNr
            BPKontenplan.Post()
            Protokoll.WriteEntryProcedure("Buchungskonto " & Kontonummer & " für die Adresse " & AdrNr & " angelegt.", 999)
            Return Kontonummer.Trim
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPBuchungskonto_Anlegen: " & ex.Message)
            Try
                ' Drops the half-built record so the Kontenplan dataset is not left in append
                ' state.
                BPKontenplan.Cancel()
            Catch
            End Try
            Return "FEHLER"
        End Try
    End Function
#End Region

#Region "Mandant"
    Public Function BPMandant_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        If Not BPTabelle_Erzeugen(BPMandant, "MANDANT", "Mandant") Then Return False
        ' BPTabelle_Erzeugen also returns True on a cache hit, so the counts are worked out again
        ' on every call.
        BPAnzahlen_Ermitteln()
        Return True
    End Function
    Public Function BPMandant_AdrVtl_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPMandant_AdrVtl, "MANDANT_ADRVTL", "Mandant_AdrVtl")
    End Function
    Public Function BPMandant_ArtAP_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPMandant_ArtAP, "MANDANT_ARTAP", "Mandant_ArtAP")
    End Function
    Public Function BPMandant_Einh_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPMandant_Einh, "MANDANT_EINH", "Mandant_Einh")
    End Function
    Public Function BPMandant_FRW_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPMandant_FRW, "MANDANT_FRW", "Mandant_FRW")
    End Function
    Public Function BPMandant_Lags_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPMandant_Lags, "MANDANT_LAGS", "Mandant_Lags")
    End Function
    Public Function BPMandant_STS_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPMandant_Sts, "MANDANT_STS", "Mandant_Sts")
    End Function
    Public Function BPMandant_UST_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPMandant_Ust, "MANDANT_UST", "Mandant_Ust")
    End Function
    Public Function BPMandant_ZaB_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPMandant_Zab, "MANDANT_ZAB", "Mandant_Zab")
    End Function

    ''' <summary>The warehouse numbers of the client.</summary>
    Public Function BPGetLager_Stammlagerliste() As List(Of String)
        Dim Liste As New List(Of String)
        ' Walks the shared dataset from the start and leaves its cursor at Eof. BPMandant_Lags
        ' must already be open.
        BPMandant_Lags.First()
        Do Until BPMandant_Lags.Eof
            Liste.Add(StringNOTDBNull(BPMandant_Lags.Fields("LagNr").Text, ""))
            BPMandant_Lags.Next()
        Loop
        Return Liste
    End Function

    ''' <summary>The client's creditor ID for direct debit mandates.</summary>
    Public Function BPMandant_Get_GlbIDs() As String
        ' Reads the first Mandant record and moves the shared cursor there.
        BPMandant.First()
        Return StringNOTDBNull(BPMandant.Fields("GlbID").Text, "")
    End Function

    ''' <summary>How many pictures, descriptions and variant groups the article table has, and how many price and discount groups the client uses.</summary>
    Private Sub BPAnzahlen_Ermitteln()
        ' Taken from the Artikel table definition, so the Artikel dataset does not need to be
        ' open.
        Dim Namen = BPapp.DataSetInfos.Item("Artikel").Fields.Select(Function(f) f.Name.ToUpper).ToList
        ' Upper-case names like BILD, BILD2 and BILD3 give 3. The descriptions and variant groups
        ' are counted the same way.
        BPAnzahl_freigeschalteter_Artikelbilder = Namen.Where(Function(n) n Like "BILD" OrElse n Like "BILD#*").Count
        BPAnzahl_freigeschalteter_Artikelbezeichnungen = Namen.Where(Function(n) n Like "BEZ" OrElse n Like "BEZ#*").Count
        BPAnzahl_freigeschalteter_Artikelvarianten = Namen.Where(Function(n) n Like "VGBAUSPVAR#*").Count
        ' Only the Mandant reads are guarded, and on an error the two previous counts stay as they
        ' were.
        Try
            BPMandant.First()
            BPAnzahl_freigeschalteter_Preise = IntegerNotDBNull(BPMandant.Fields("AnzVkPr").Value, 0)
            BPAnzahl_Freigeschalteter_Rabattgruppen = IntegerNotDBNull(BPMandant.Fields("AnzRabGrp").Value, 0)
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPAnzahlen_Ermitteln: " & ex.Message)
        End Try
    End Sub
#End Region

#Region "Bilder"
    ' Kind of picture in an ERP picture field; EMPTY: the field holds none.
    Public Enum BPBildType
        ''' <summary>
        ''' EMPTY is -1, the same value an empty picture field reports as ImageType.
        ''' </summary>
        EMPTY = -1
        NOIMAGE = 0
        BITMAP = 1
        JPEG = 2
        PNG = 3
        GIF = 4
        TIFF = 5
        ICON = 6
        METAFILE = 7
        LINK = 8
        FILENAME = 9
        EMBEDDEDPATH = 10
        DATABASE = 11
        UNKNOWN = 99
    End Enum

    ''' <summary>In: which picture of which record and where to save it. Out: its type, extension and file.</summary>
    Public Structure BPBildstruktur
        ''' <summary>
        ''' SET_ members are filled by the caller. GET_ members are written by BPBild_extrahieren,
        ''' and the error text also by BPBild_Feld.
        ''' </summary>
        Public SET_Tabellenname As BPTabellenname_Auswahl
        Public SET_IDFeld As String
        Public SET_Bildnummer As Integer
        Public SET_MitGotoKeySuche As Boolean
        Public SET_USEQUEUE As Boolean
        Public SET_Speicherort_mit_Name_ohne_Endung As String
        Public GET_Bildtyp As BPBildType
        Public GET_Endung As String
        Public GET_Bildname_mit_Endung As String
        Public GET_Fehlermeldung As String
    End Structure

    ''' <summary>The picture field of the record the structure names; with SET_MitGotoKeySuche the record is looked up by its number first.</summary>
    Private Function BPBild_Feld(ByRef Bild As BPBildstruktur) As IAutoImage
        ' Any table other than Artikel and ArtikelKategorien falls back to Adressen with key
        ' AdrNr.
        Dim Tabelle As AutoDataSet = BPAdressen
        Dim Schluessel As String = "AdrNr"
        Select Case Bild.SET_Tabellenname
            ' SET_USEQUEUE picks the second dataset of the same table, so the cursor of the main
            ' dataset is not moved.
            Case BPTabellenname_Auswahl.ARTIKEL : Tabelle = If(Bild.SET_USEQUEUE, BPArtikelFTP, BPArtikel) : Schluessel = "ArtNr"
            Case BPTabellenname_Auswahl.ARTIKELKATEGORIEN : Tabelle = If(Bild.SET_USEQUEUE, BPArtikelKategorien2, BPArtikelkategorien) : Schluessel = "Nr"
        End Select
        If Bild.SET_MitGotoKeySuche Then
            ' All three tables are searched through an index named Nr.
            Tabelle.Indices("Nr").Select()
            Tabelle.SetKey()
            Tabelle.Fields(Schluessel).AsString = Bild.SET_IDFeld
            ' Bild is ByRef, so the error text reaches the caller's structure together with the
            ' Nothing result.
            If Not Tabelle.GotoKey Then
                Bild.GET_Fehlermeldung = "Der Datensatz " & Bild.SET_IDFeld & " fehlt in der Tabelle " & Bild.SET_Tabellenname.ToString
                Return Nothing
            End If
        End If
        ' Picture number 1 or less uses the field Bild. Number 2 uses Bild2, and so on.
        Return CType(Tabelle.Fields(If(Bild.SET_Bildnummer > 1, "Bild" & Bild.SET_Bildnummer.ToString, "Bild")).GetEditObject(EditTyp.etImage), IAutoImage)
    End Function

    Public Function BPBild_vorhanden(Bild As BPBildstruktur) As Boolean
        Try
            Dim Feld As IAutoImage = BPBild_Feld(Bild)
            ' The field counts as filled when the lookup found the record and ImageType is not -1.
            Return Feld IsNot Nothing AndAlso Feld.ImageType <> -1
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPBild_vorhanden: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Saves a bitmap, JPEG, PNG, GIF or TIFF picture as SET_Speicherort_mit_Name_ohne_Endung plus its extension.</summary>
    Public Function BPBild_extrahieren(ByVal Bild As BPBildstruktur) As BPBildstruktur
        ' Starting from EMPTY and "", a return before saving reports no picture with whatever
        ' error text was set.
        Bild.GET_Bildtyp = BPBildType.EMPTY
        Bild.GET_Fehlermeldung = ""
        Try
            Dim Feld As IAutoImage = BPBild_Feld(Bild)
            If Feld Is Nothing Then Return Bild
            ' The format follows from the stored extension; -1 means an empty field.
            Bild.GET_Endung = StringNOTDBNull(Feld.Extension, "").TrimStart("."c).ToLower
            ' Example: ".JPG" becomes "jpg" and maps to JPEG. An extension not listed takes the
            ' type from ImageType, and UNKNOWN when that is 0 or less.
            Select Case Bild.GET_Endung
                Case "bmp" : Bild.GET_Bildtyp = BPBildType.BITMAP
                Case "jpg", "jpeg" : Bild.GET_Bildtyp = BPBildType.JPEG
                Case "png" : Bild.GET_Bildtyp = BPBildType.PNG
                Case "gif" : Bild.GET_Bildtyp = BPBildType.GIF
                Case "tif", "tiff" : Bild.GET_Bildtyp = BPBildType.TIFF
                Case Else : Bild.GET_Bildtyp = If(Feld.ImageType > 0, CType(Feld.ImageType, BPBildType), BPBildType.UNKNOWN)
            End Select
            ' An empty field wins over whatever the extension suggested.
            If Feld.ImageType = -1 Then Bild.GET_Bildtyp = BPBildType.EMPTY
            ' Only types 1 to 5, bitmap to TIFF, are written to disk. Links, file names, database
            ' pictures and unknown kinds are returned without a file.
            If Bild.GET_Bildtyp < BPBildType.BITMAP OrElse Bild.GET_Bildtyp > BPBildType.TIFF Then Return Bild
            ' Example: SET_Speicherort_mit_Name_ohne_Endung "X" and extension "jpg" give the file
            ' X.jpg.
            Bild.GET_Bildname_mit_Endung = Bild.SET_Speicherort_mit_Name_ohne_Endung & "." & Bild.GET_Endung
            Feld.SaveToFile(Bild.GET_Bildname_mit_Endung)
        Catch ex As Exception
            ' Any exception, including one from the record lookup, is reported as an empty picture
            ' carrying the exception text.
            Bild.GET_Bildtyp = BPBildType.EMPTY
            Bild.GET_Fehlermeldung = ex.Message
            Protokoll.WriteErrorEntry("BPBild_extrahieren (" & Bild.SET_IDFeld & "): " & ex.Message)
        End Try
        Return Bild
    End Function

    ''' <summary>A file name the shop accepts: umlauts spelled out, every character but letters, digits, "_", "-" (with MitEndung also ".") turned into "-".</summary>
    Public Function BPBildnameKorrektur(Bildname As String, MitEndung As Boolean) As String
        Dim Name As String = StringNOTDBNull(Bildname, "").Trim
        For Each Paar In {"ä|ae", "ö|oe", "ü|ue", "Ä|Ae", "Ö|Oe", "Ü|Ue", "ß|ss"}
            ' Umlauts are replaced before the regular expression runs, which would otherwise turn
            ' them into "-".
            Name = Name.Replace(Paar.Split("|"c)(0), Paar.Split("|"c)(1))
        Next
        ' Example: "Größe 1/2.jpg" becomes "Groesse-1-2.jpg" with MitEndung, and "Groesse-1-2-jpg"
        ' without it.
        Return System.Text.RegularExpressions.Regex.Replace(Name, If(MitEndung, "[^A-Za-z0-9_.-]", "[^A-Za-z0-9_-]"), "-")
    End Function
#End Region

#Region "XML-Export"
    ''' <summary>
    ''' Reads a table into BPXMLDataset. Parameter: "Table|Index|[Value]|[First…] or [Next…]|[Field,Field,…]".
    ''' First starts the table (returns ""), each Next adds up to 500 records; "ENDE" when all are read, otherwise the error.
    ''' </summary>
    Public Function BPXML2Dataset(Parameter As String, Zieldatei As String) As String
        Dim Teile() As String = Parameter.Split("|"c)
        Dim Tabellenname As String = Teile(0)
        ' The field list is whatever follows the last "[". Example:
        ' "ARTIKEL|Nr||[First]|[ArtNr,Bez]" gives ArtNr and Bez, so the field list must come last.
        Dim Felder = Mid(Parameter, InStrRev(Parameter, "[") + 1).TrimEnd("]"c).Split(","c).Select(Function(f) f.Trim).Where(Function(f) f <> "").ToList
        ' Brackets are trimmed, so "[TRUE]" filters on TRUE and an empty part means no filter.
        Dim Filterwert As String = Teile(2).Trim("["c, "]"c)
        Dim Quelle As AutoDataSet
        Select Case Tabellenname.ToUpper
            Case "ARTIKEL" : Quelle = BPArtikel
            Case "ARTIKELKATEGORIEN" : Quelle = BPArtikelkategorien
            Case "ABWARTIKELDATEN" : Quelle = BPAbwArtikelDaten
            Case Else : Return "BPXML2Dataset: unbekannte Tabelle " & Tabellenname
        End Select
        Try
            Dim Filterfeld As String = ""
            ' The filter uses the first field of the named index. A missing index makes
            ' BPIndexInfo return Nothing, and the call then ends in the catch with the error text.
            If Teile(1) <> "" AndAlso Filterwert <> "" Then Filterfeld = BPIndexInfo(Tabellenname, Teile(1)).IndexFields(0)
            If Parameter.Contains("[First") Then
                ' Each First starts over: the old table is dropped and a new one gets one Object
                ' column per requested field.
                If BPXMLDataset.Tables.Contains(Tabellenname) Then BPXMLDataset.Tables.Remove(Tabellenname)
                Dim Neu As DataTable = BPXMLDataset.Tables.Add(Tabellenname)
                For Each Feld In Felder
                    Neu.Columns.Add(Feld, GetType(Object))
                Next
                ' First only rewinds the source and reads no record, so the first batch comes with
                ' the first Next call.
                Quelle.First()
                Return ""
            End If
            ' Next calls need the table built by an earlier First for the same name.
            Dim Tabelle As DataTable = BPXMLDataset.Tables(Tabellenname)
            ' A batch moves over at most 500 source records. Records skipped by the filter count
            ' too, so a batch may add fewer rows.
            For i As Integer = 1 To 500
                If Quelle.Eof Then Exit For
                ' [Value] keeps only records whose first field of the index Teile(1) holds it, e.g. WShopKZ = TRUE.
                If Filterfeld = "" OrElse String.Equals(StringNOTDBNull(Quelle.Fields(Filterfeld).Value, ""), Filterwert, StringComparison.OrdinalIgnoreCase) Then
                    Dim Zeile As DataRow = Tabelle.NewRow
                    For Each Feld In Felder
                        ' A field value of Nothing is stored as DBNull.
                        Zeile(Feld) = If(Quelle.Fields(Feld).Value, DBNull.Value)
                    Next
                    Tabelle.Rows.Add(Zeile)
                End If
                Quelle.Next()
            Next
            ' Example: 1200 records give "", "" and then "ENDE" after 200. With exactly 1000
            ' records, the second batch already returns "ENDE".
            Return If(Quelle.Eof, "ENDE", "")
        Catch ex As Exception
            Protokoll.WriteErrorEntry("BPXML2Dataset (" & Tabellenname & "): " & ex.Message)
            Return ex.Message
        End Try
    End Function
#End Region

End Module
