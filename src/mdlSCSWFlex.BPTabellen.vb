' Loads a long, fixed sequence of table initializers at startup and advances a splash-screen
' progress bar after each one. Each initializer is called in turn, and the first one that returns
' False jumps to a shared failure block; the later steps are not run. The category-assignment
' table is the exception: it is tried only when category assignment is variable, and its errors
' are swallowed. A successful run rebuilds a lowercase list of the initialized tables, leaving out
' the "2" and "ftp" variants. The failure block calls BPAPP_ComObject_loeschen(True).
Partial Module mdlSCSWFlex

    ''' <summary>
    ''' Returns True only when every checked initializer succeeded and the lowercase table list was
    ''' rebuilt. It returns False as soon as one reports False, after hiding the bar and calling the
    ''' COM cleanup.
    ''' </summary>
    Public Function BP_Tabellen_Initialisieren() As Boolean


        Dim stpTest As New Stopwatch

        stpTest.Reset()
        stpTest.Start()


        With frmSplashScreen.PBarFortschritt

            .Minimum = 0
            ' A full successful run calls PBarPlus 45 times, once per step, which matches this
            ' Maximum. Adding or removing a step changes that count, so both must be changed
            ' together.
            .Maximum = 45
            ' Value is reset to 0 so that a repeated call starts the bar from empty.
            .Value = 0
            .Visible = True

        End With


        '*** 1

        If BPGlobalData_Initialisieren() = False Then GoTo FehlerDuringTableInit

        ' The bar advances only after the initializer succeeded. On failure, the bar position
        ' shows how many steps completed before the stop.
        frmSplashScreen.PBarPlus()

        '*** 1
        If BPGlobalData_Lae_Initialisieren() = False Then GoTo FehlerDuringTableInit

        frmSplashScreen.PBarPlus()

        '*** 2
        If BPAdressen_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 3
        If BPAdressen_BnkVb_Initialisieren() = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 4
        If BPAdressen_Ums_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 5
        If BPAnschriften_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 6
        If BPAnschriften2_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 10
        If BPAnsprechpartner_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 11
        If BPAnsprechpartner2_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 15
        If BPArtikel2_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 16
        If BPArtikelKategorien_Initialisieren(False, True) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 16
        If BPArtikelKategorien2_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()

        ' Nur ausführen wenn die Kategoriezuordnung variabel ist (freie Zuordnung)
        If Not BPArtikelKategorie_Fixe_Zuordnung Then

            Protokoll.WriteEntryProcedure("Die Kategoriezuordnung ist variabel eingestellt.", 999)

            ' Any exception is caught and ignored, and the Boolean result is not checked, so this
            ' step can never abort the chain.
            Try
                '*** 19
                BPArtikelKategorienZO_Initialisieren(False)
            Catch ex As Exception
                ' nicht vorhanden ..... also weiter
            End Try

        Else
            Protokoll.WriteEntryProcedure("Die Kategoriezuordnung im büro+ ist nicht Variabel eingestellt (freie Zuordnung).", 999)
        End If
        ' This sits outside the If, so the bar advances exactly once whichever branch ran, keeping
        ' the total at 45.
        frmSplashScreen.PBarPlus()

        '*** 20
        If BPArtikelLieferanten_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 21
        If BPArtikelStueckliste_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()


        '*** 22
        If BPAbwArtikelDaten_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 23
        If BPArtikelzusaetze_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 28
        If BPBenutzer_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 29
        If BPBestelleingang_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 30
        If BPBilder_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 31
        If BPDokumente_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 31
        If BPFreieTabelle_Initialisieren() = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()

        '*** 31
        If BPKontenplan_Initialisieren() = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()

        '*** 33
        If BPLager_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 34
        If BPLager2_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 35
        If BPLagerbestand_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 38
        If BPMandant_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 38
        If BPMandant_AdrVtl_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 39
        If BPMandant_ArtAP_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 41
        If BPMandant_Einh_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 42
        If BPMandant_FRW_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 52
        If BPMandant_Lags_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 52
        BPLager_Stammlagerliste = BPGetLager_Stammlagerliste()

        '*** 52
        If BPMandant_STS_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 53
        If BPMandant_UST_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()

        '*** 56
        If BPMandant_ZaB_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()

        '*** 56
        If BPSepaMandate_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()


        '*** 58
        If BPVersand_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()


        '*** 59
        If BPVersandArchiv_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()

        '*** 60
        If BPVersandarten_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()

        '*** 61
        If BPVorgang_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 62
        If BPVorgangArchiv_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 63
        If BPVorgangarten_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()
        '*** 64
        If BPVorgangPosition_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()

        '*** 64
        If BPVorgangpositionArchiv_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()


        If BPWarengruppen_Initialisieren(False) = False Then GoTo FehlerDuringTableInit
        frmSplashScreen.PBarPlus()


        ' The list is cleared first so that a repeated call does not keep entries from an earlier
        ' run.
        BPTabelleInitialisiert_Lower.Clear()
        ' Create Eine Liste in der alle Tabellen eingetragen sind
        For Each Vorgangskopf In BPTabelleInitialisiert
            ' Each entry is copied in lowercase, for example "Artikel2" becomes "artikel2". That
            ' is why the removals below use lowercase names only.
            BPTabelleInitialisiert_Lower.Add(Vorgangskopf.ToLower)
        Next

        ' Entfernen der *2 und *ftp Tabellen
        BPTabelleInitialisiert_Lower.Remove("anschriften2")
        BPTabelleInitialisiert_Lower.Remove("ansprechpartner2")
        BPTabelleInitialisiert_Lower.Remove("artikelkategorien2")
        BPTabelleInitialisiert_Lower.Remove("artikel2")
        BPTabelleInitialisiert_Lower.Remove("adressenftp")
        BPTabelleInitialisiert_Lower.Remove("artikelftp")
        BPTabelleInitialisiert_Lower.Remove("artikelkategorienftp")
        BPTabelleInitialisiert_Lower.Remove("bilderftp")
        BPTabelleInitialisiert_Lower.Remove("dokumenteftp")
        BPTabelleInitialisiert_Lower.Remove("lager2")
        BPTabelleInitialisiert_Lower.Remove("vorgang2")

        ' The bar is hidden on both the success and the failure path before returning.
        frmSplashScreen.PBarFortschritt.Visible = False
        Return True

' Every failed check jumps here, and all later steps are skipped, including the rebuild at the
' end. BPTabelleInitialisiert_Lower therefore keeps whatever it held before this call.
FehlerDuringTableInit:
        frmSplashScreen.PBarFortschritt.Visible = False
        ' The COM object is removed with True before False is returned, so callers receive False
        ' only after this cleanup has run.
        BPAPP_ComObject_loeschen(True)
        Return False

    End Function

End Module
