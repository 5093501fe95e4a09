Imports BpNT
Imports ObveZo.mdlAllgemein

Module mdlbpkonstArtikel

    ' BPArtikel2 and BPArtikelFTP are further cursors on Artikel for searches and the FTP queue.
    Public BPArtikel, BPArtikel2, BPArtikelFTP As AutoDataSet
    ''' <summary>
    ''' These field objects are Nothing until BPArtikel2_Initialisieren or BPLager_Initialisieren
    ''' has succeeded, and they are fetched again on each successful call.
    ''' </summary>
    Public BPARTIKEL_ARTNR, BPARTIKEL_ARTIKELART, BPARTIKEL_EINH, BPARTIKEL_STSCHL, BPArtikel2_ArtNr As AutoField
    ''' <summary>
    ''' Replaced by BPSelFelder_Lesen on each successful article initialisation rather than merged.
    ''' </summary>
    Public BPSelFeldArtikel As New Hashtable
    Public BPArtikelkategorien, BPArtikelKategorien2, BPArtikelKategorienZO As AutoDataSet
    Public BPSelFeldArtikelKategorien As New Hashtable
    ' True when the client has no free category assignment table (ArtikelkategorienZO).
    Public BPArtikelKategorie_Fixe_Zuordnung As Boolean
    Public BPARTIKELLIEFERANTEN, BPArtikelStueckliste, BPAbwArtikelDaten, BPArtikelZusaetze, BPWarengruppen As AutoDataSet
    Public BPLager, BPLager2, BPLagerbestand As AutoDataSet
    Public BPLAGER_LagNR, BPLager_ArtNr As AutoField

    ''' <summary>Opens the article table with its cursors Artikel2 and ArtikelFTP.</summary>
    Public Function BPArtikel2_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' All three cursors must be created. AndAlso stops at the first failure, so the function
        ' returns False before any field object or the selection list is refreshed.
        If Not (BPTabelle_Erzeugen(BPArtikel, "ARTIKEL", "Artikel") AndAlso BPTabelle_Erzeugen(BPArtikelFTP, "ARTIKELFTP", "Artikel") AndAlso BPTabelle_Erzeugen(BPArtikel2, "ARTIKEL2", "Artikel")) Then Return False
        BPARTIKEL_ARTNR = BPFeld(BPArtikel, "ArtNr")
        BPARTIKEL_ARTIKELART = BPFeld(BPArtikel, "ArtikelArt")
        BPARTIKEL_EINH = BPFeld(BPArtikel, "Einh")
        BPARTIKEL_STSCHL = BPFeld(BPArtikel, "StSchl")
        ' This field belongs to the second cursor, so it follows BPArtikel2's position, not
        ' BPArtikel's.
        BPArtikel2_ArtNr = BPFeld(BPArtikel2, "ArtNr")
        BPSelFeldArtikel = BPSelFelder_Lesen(BPArtikel)
        Return True
    End Function

    Public Function BPArtikel_Edit() As String
        ' Passes the opened cursor and the table name "Artikel" to BPTabelle_Bearbeiten and
        ' returns its text result unchanged.
        Return BPTabelle_Bearbeiten(BPArtikel, "Artikel")
    End Function

    Public Function BPArtikelKategorien_Initialisieren(Optional ByVal MitInit As Boolean = True, Optional ByVal ZuordnungPruefen As Boolean = False) As Boolean
        If Not BPTabelle_Erzeugen(BPArtikelkategorien, "ARTIKELKATEGORIEN", "Artikelkategorien") Then Return False
        BPSelFeldArtikelKategorien = BPSelFelder_Lesen(BPArtikelkategorien)
        ' The check runs only on request. Without it, BPArtikelKategorie_Fixe_Zuordnung keeps its
        ' last value, which is False until a check has run.
        If ZuordnungPruefen Then
            BPArtikelKategorie_Fixe_Zuordnung = True
            ' The flag starts as True and turns False if any data set definition is named
            ' ArtikelkategorienZO, ignoring case; for example, a definition named
            ' "ARTIKELKATEGORIENZO" counts.
            For Each Info As AutoDataSetInfo In BPapp.DataSetInfos
                If String.Equals(Info.Name, "ArtikelkategorienZO", StringComparison.OrdinalIgnoreCase) Then BPArtikelKategorie_Fixe_Zuordnung = False
            Next
        End If
        Return True
    End Function
    Public Function BPArtikelKategorien2_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' Opens the Artikelkategorien table a second time under the name ARTIKELKATEGORIEN2, so it
        ' can be moved without disturbing BPArtikelkategorien.
        Return BPTabelle_Erzeugen(BPArtikelKategorien2, "ARTIKELKATEGORIEN2", "Artikelkategorien")
    End Function
    Public Function BPArtikelKategorienZO_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' Creation is attempted whatever BPArtikelKategorie_Fixe_Zuordnung says, so callers check
        ' the flag before relying on this table.
        Return BPTabelle_Erzeugen(BPArtikelKategorienZO, "ARTIKELKATEGORIENZO", "ArtikelkategorienZO")
    End Function

    Public Function BPArtikelkategorien_Edit() As String
        Return BPTabelle_Bearbeiten(BPArtikelkategorien, "Artikelkategorien")
    End Function

    Public Function BPArtikelLieferanten_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPARTIKELLIEFERANTEN, "ARTIKELLIEFERANTEN", "ArtikelLieferanten")
    End Function
    Public Function BPArtikelStueckliste_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPArtikelStueckliste, "ARTIKELSTUECKLISTE", "ArtikelStueckliste")
    End Function
    Public Function BPAbwArtikelDaten_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPAbwArtikelDaten, "ABWARTIKELDATEN", "AbwArtikelDaten")
    End Function
    Public Function BPArtikelzusaetze_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPArtikelZusaetze, "ARTIKELZUSAETZE", "ArtikelZusaetze")
    End Function
    Public Function BPWarengruppen_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPWarengruppen, "WARENGRUPPEN", "Warengruppen")
    End Function

    Public Function BPLager_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' On failure it returns before fetching LagNr and ArtNr, so those field objects keep
        ' whatever they held before.
        If Not BPTabelle_Erzeugen(BPLager, "LAGER", "Lager") Then Return False
        BPLAGER_LagNR = BPFeld(BPLager, "LagNr")
        BPLager_ArtNr = BPFeld(BPLager, "ArtNr")
        Return True
    End Function
    Public Function BPLager2_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        ' A second cursor on the Lager table with no field objects of its own; its fields are
        ' reached through BPLager2 directly.
        Return BPTabelle_Erzeugen(BPLager2, "LAGER2", "Lager")
    End Function
    Public Function BPLagerbestand_Initialisieren(Optional ByVal MitInit As Boolean = True) As Boolean
        Return BPTabelle_Erzeugen(BPLagerbestand, "LAGERBESTAND", "Lagerbestand")
    End Function

End Module
