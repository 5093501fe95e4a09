Imports System.IO
Imports System.Windows.Forms
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports Xunit
Imports ObveZo.My.MyProject

''' <summary>
''' The tools (setup wizard, REST API test, progress window) and the rules the jobs rest on:
''' field formulas, program parameters, shop writes, PHP serialising, RTF, FTP upload, log levels.
''' </summary>
Public Class WerkzeugeTests
    Implements IDisposable
    ''' <summary>
    ''' Set only when a test opened a settings page through Seite, so Dispose closes the settings
    ''' window only in that case.
    ''' </summary>
    Private Einstellungen As Boolean

    ''' <summary>Closes the settings window a test opened, so that the main window is back.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the test class instance after each test. This closes the settings window
        ' a test left open before the next test runs. FormIsLoaded skips the close if the window
        ' is already gone.
        If Einstellungen Then Ausfuehren(Sub() If ObveZo.FormIsLoaded("frmEinstAllgemein") Then ObveZo.AnzeigeFormular.Close())
    End Sub

    ''' <summary>First value of a query on the program's Firebird database (values as @0, @1, ...).</summary>
    Private Shared Function FB(SQL As String, ParamArray Werte() As Object) As Object
        ' Each call opens and disposes its own connection, so it sees only data the program has
        ' committed.
        Using c As New FbConnection("User=SYSDBA;Password=masterkey;Database=ObveZo;DataSource=localhost;Charset=UTF8")
            c.Open()
            Using cmd As New FbCommand(SQL, c)
                ' Values are bound by position: Werte(0) to @0, Werte(1) to @1, and so on. With no
                ' values the SQL runs as written.
                For i = 0 To Werte.Length - 1 : cmd.Parameters.AddWithValue("@" & i, Werte(i)) : Next
                ' Returns the first column of the first row. Callers that run update or delete
                ' ignore the result.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>First value of a query on the shop's database.</summary>
    Private Shared Function Shop(SQL As String, ParamArray Werte() As Object) As Object
        ' Same pattern as FB, but on the shop's MySQL database, so tests can check what the
        ' program wrote there.
        Using c As New MySqlConnection("server=127.0.0.1;uid=shop;pwd=shop;database=shopware;charset=utf8mb4")
            c.Open()
            Using cmd As New MySqlCommand(SQL, c)
                For i = 0 To Werte.Length - 1 : cmd.Parameters.AddWithValue("@" & i, Werte(i)) : Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>Opens a settings page as the settings tree does and returns it.</summary>
    Private Function Seite(Name As String) As Form
        ' Starten returns at once after the first run, so any test can open a page without
        ' starting the program itself.
        Programm.Starten()
        Einstellungen = True
        Return Ausfuehren(Function()
                              ' The flag is written on every call, before the menu click that
                              ' opens the settings window.
                              ObveZo.FBSetProgrammParameter("NoSuperVisorNeeded", ObveZo.FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
                              ' The settings window is opened from the main menu only when it is
                              ' not loaded yet, so a second page in the same test reuses it.
                              If Not ObveZo.FormIsLoaded("frmEinstAllgemein") Then Forms.FrmHauptForm.ToolStripMenuItemKonfigurationEinstellungen.PerformClick()
                              ' AnzeigeFormular is cast to the settings window here, the page is
                              ' opened by its form name, and Einstform is returned as that page.
                              CType(ObveZo.AnzeigeFormular, ObveZo.FrmEinstAllgemein).Open_MDIForm_by_Name(Name)
                              Return ObveZo.Einstform
                          End Function)
    End Function

    <Fact>
    Public Sub Assistent_weist_Zahlart_und_TransaktionsID_den_Selektionsfeldern_des_Vorgangs_zu()
        Dim f = CType(Seite("FrmEinstSyncVorgang"), ObveZo.FrmEinstSyncVorgang)
        ' Yes answers the prompt raised by the field list refresh. The Finally block sets OK back
        ' even if the click throws, so later dialogs get the usual answer.
        Antwort = DialogResult.Yes
        Try
            Ausfuehren(Sub() f.cmdFeldListeAktualisieren.PerformClick())
        Finally
            Antwort = DialogResult.OK
        End Try
        ' The wizard is modal: the click is posted to the message loop so that the steps can be walked.
        Ausfuehren(Sub() f.BeginInvoke(New Action(Sub() f.cmdAssistent.PerformClick())))
        ' Each step is recognised by its headline: SEL1 by the payment-type text, SEL2 by the
        ' transaction-id text, spelled as the wizard shows it.
        For Each Schritt In {"SEL1", "SEL2"}
            Assert.True(Warten(Function() Forms.FrmAssistent.Visible AndAlso Forms.FrmAssistent.lblHeadline.Text.Contains(If(Schritt = "SEL1", "Zahlart", "Transkaktions-ID")), 30), Schritt & ": " & String.Join(" | ", Meldungen))
            Ausfuehren(Sub()
                           Dim a = Forms.FrmAssistent
                           a.radButton2.PerformClick()
                           ' Items are matched by the field name followed by a space, so "SEL1"
                           ' cannot pick an item such as "SEL10". First throws if no item matches.
                           a.ComboSelFeld.SelectedItem = a.ComboSelFeld.Items.Cast(Of String).First(Function(i) i.StartsWith(Schritt & " "))
                           a.cmdWeiterSave.PerformClick()
                       End Sub)
        Next
        ' The wizard has to close by itself after the second step has been saved.
        Assert.True(Warten(Function() Not Forms.FrmAssistent.Visible, 30))
        Ausfuehren(Sub() f.Close())
        Try
            ' The assignments are read only after the page is closed. SEL1 has to name the payment
            ' id field among its used identifiers, and SEL2's formula is the transaction id field
            ' itself.
            Dim Formel = CStr(FB("select FELDZUWEISUNG from FELDZUWEISUNGEN where FELDNAME='SEL1' and ZIELTABELLE='VORGANG'"))
            Assert.Equal("sorder.sorder_paymentID", CStr(FB("select USEDIDENTIFIERS from FELDZUWEISUNGEN where FELDNAME='SEL1' and ZIELTABELLE='VORGANG'")))
            Assert.Equal("sorder.sorder_transactionID", CStr(FB("select FELDZUWEISUNG from FELDZUWEISUNGEN where FELDNAME='SEL2' and ZIELTABELLE='VORGANG'")))
            ' The stored payment formula names each shop payment mean by its id.
            Dim Zahlart = Function(Id As Integer) Ausfuehren(Function()
                                                                  ' The shop field is set to the given id before the
                                                                  ' stored formula is evaluated. For example, id 4 has
                                                                  ' to give the shop's description for payment mean 4,
                                                                  ' and an unknown id such as 999 gives "unbekannt".
                                                                  ObveZo.LL.Variables.Add("sorder.sorder_paymentID", Id, combit.ListLabel19.LlFieldType.Numeric)
                                                                  Return ObveZo.LL_GetFXValue(New ObveZo.mdlBP_LL_Felder.LL_FXWertStruct With {.FeldTyp = "STRING", .FXFormel = Formel}).FXWert
                                                              End Function)
            Assert.Equal(CStr(Shop("select description from s_core_paymentmeans where id=4")), Zahlart(4))
            Assert.Equal("unbekannt", Zahlart(999))
        Finally
            ' The two assignments are emptied rather than deleted, so their rows stay in place for
            ' the next run.
            FB("update FELDZUWEISUNGEN set FELDZUWEISUNG='', USEDIDENTIFIERS='' where FELDNAME in ('SEL1','SEL2') and ZIELTABELLE='VORGANG'")
        End Try
    End Sub

    <Fact>
    Public Sub ApiTest_liest_die_Shopversion_und_legt_ein_Bild_an_ersetzt_und_loescht_es()
        Programm.Starten()
        Ausfuehren(Sub() ObveZo.FBSetProgrammParameter("APIPASSWORD", ObveZo.FBProgramParameterType.PASSWORD, "standin-api-key", "APPPARAMETER", Nothing))
        Dim f = CType(Seite("FrmShopware5Rest_ApiTest"), ObveZo.FrmShopware5Rest_ApiTest)
        ' Ergebnis reads the login button's colour and the output log together, so each check sees
        ' both the state and the text.
        Dim Ergebnis = Function() Ausfuehren(Function() f.CmdApiAnmeldung.BackColor.Name & ":" & f.TxtAusgabeprotokoll.Text)
        Ausfuehren(Sub()
                       f.CmdDatenHolen.PerformClick()
                       ' This test uses Basic authentication. The Digest test sets RadAuthDigest
                       ' instead on the same page.
                       f.RadAuthBasic.Checked = True
                       f.CmdApiAnmeldung.PerformClick()
                   End Sub)
        Assert.Matches("(?s)^LightGreen:.*""version"": ""5\.7\.18""", Ergebnis())
        Ausfuehren(Sub()
                       f.TxtAPIPasswortAusProtokoll.Text = ""
                       f.TxtAPIPAsswort.Text = "falsch"
                       f.CmdApiAnmeldung.PerformClick()
                   End Sub)
        ' With the wrong password only the pink colour is checked, not the log text.
        Assert.StartsWith("LightPink:", Ergebnis())
        ' Two temp files are written as JPEGs 8 and 9 pixels wide, so the replacing image differs
        ' from the one that was created.
        Dim Bilder = {Path.GetTempFileName, Path.GetTempFileName}
        For i = 0 To 1
            Using b As New Drawing.Bitmap(8 + i, 8)
                b.Save(Bilder(i), Drawing.Imaging.ImageFormat.Jpeg)
            End Using
        Next
        Ausfuehren(Sub()
                       f.CmdDatenHolen.PerformClick()
                       f.TxtBildNeuanlage.Text = Bilder(0)
                       f.TxtBildErsetzen.Text = Bilder(1)
                       f.CmdPictureUpload.PerformClick()
                   End Sub)
        Dim Bericht = Ausfuehren(Function() f.CmdPictureUpload.BackColor.Name & ":" & f.TxtAusgabeprotokoll.Text)
        ' Create has to answer 201, and replace and delete 200, in that order in the log.
        Assert.Matches("(?s)^LightGreen:.*Anlegen eines Bildes lautet: 201.*Ersetzen eines Bildes lautet: 200.*Löschen eines Bildes lautet: 200", Bericht)
        ' After create, replace and delete, no media row with the test image's name may remain in
        ' the shop.
        Assert.Equal(0L, CLng(Shop("select count(*) from s_media where name='111ALLEREXAPITESTDATEI'")))
    End Sub

    <Fact>
    Public Sub Fortschrittsanzeige_laeuft_beim_Protokollieren_der_ERP_Felder_bis_zum_Ende()
        Dim f = CType(Seite("FrmEinstReorgDiag"), ObveZo.FrmEinstReorgDiag)
        ' A GUID entry written to the log just before the click lets Protokolltext return only
        ' what this run logged.
        Dim Marke = Guid.NewGuid.ToString
        Ausfuehren(Sub()
                       ObveZo.Protokoll.WriteEntry(Marke)
                       f.cmdBPFelder.PerformClick()
                   End Sub)
        ' The progress window is taken as the last one of its type in OpenForms.
        Dim Anzeige = Ausfuehren(Function() System.Windows.Forms.Application.OpenForms.OfType(Of ObveZo.FrmFortschrittsanzeige).Last)
        ' The window has to be found yet invisible, so it is hidden rather than closed at the end.
        ' It must show the final text and 6 of 6 steps.
        Assert.Equal("Daten werden in Protokoll geschrieben|6/6|False", Ausfuehren(Function() Anzeige.lblFortschritt.Text & "|" & Anzeige.PBarFortschritt.Value & "/" & Anzeige.PBarFortschritt.Maximum & "|" & Anzeige.Visible))
        Assert.Contains("----- Felder der Tabelle VORGANGPOSITION -----", Protokolltext(Marke))
        ' The button has to be enabled again once the run has finished.
        Assert.True(Ausfuehren(Function() f.cmdBPFelder.Enabled))
    End Sub

    <Fact>
    Public Sub Feldformel_ergibt_ueber_dem_ERP_Satz_ihren_Wert_und_meldet_Fehler_ausser_mit_NULLSAFE()
        Programm.Starten()
        ' Nr is "T4" plus the time down to milliseconds, e.g. T4103015123 at 10:30:15.123, so each
        ' run uses a fresh field name and article number.
        Dim Nr = "T4" & Now.ToString("HHmmssfff")
        ' The formula joins ArtNr, "-" and KuBez1 with its spaces turned into "-", cuts the result
        ' to 95 characters and then appends "-1".
        FB("insert into FELDZUWEISUNGEN (FELDNAME, FELDTYP, QUELLTABELLE, ZIELTABELLE, FELDZUWEISUNG) values (@0, 'STRING', 'ARTIKEL', 's_articles', @1)",
           Nr, "LEFT$(ARTIKEL.ArtNr+""-""+StrSubst$(ARTIKEL.KuBez1,"" "",""-""),95)+""-1""")
        Try
            Dim W = Ausfuehren(Function()
                                   Dim A = ObveZo.BPArtikel
                                   ' A temporary article is posted so that the ARTIKEL variables
                                   ' read next come from it. The inner Finally deletes it even if
                                   ' an evaluation throws.
                                   A.Append()
                                   A.Fields("ArtNr").AsString = Nr
                                   A.Fields("KuBez1").AsString = "Rotes Hemd"
                                   A.Fields("Vk").AsFloat = 12.5
                                   A.Post()
                                   Try
                                       ' ARTIKEL's fields have to be loaded as variables before
                                       ' any formula below is evaluated.
                                       ObveZo.LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, False)
                                       Dim Wert = Function(Typ As String, Formel As String) ObveZo.LL_GetFXValue(New ObveZo.mdlBP_LL_Felder.LL_FXWertStruct With {.FeldTyp = Typ, .FXFormel = Formel, .Feldname = "T4"})
                                       ' The first formula is the one stored above, fetched back
                                       ' through GetFeldzuweisung by its field name Nr.
                                       Return {Wert("STRING", ObveZo.GetFeldzuweisung("s_articles", Nr, -100, Nothing)), Wert("DOUBLE", "ARTIKEL.Vk*2"), Wert("INTEGER", "VAL(""7"")"),
                                               Wert("BOOLEAN", "ARTIKEL.Vk>10"), Wert("STRING", "ARTIKEL.GIBTESNICHT"), Wert("DOUBLE", "NULLSAFE(ARTIKEL.GIBTESNICHT)"), Wert("DATE", "ARTIKEL.ErstDat")}
                                   Finally
                                       A.Delete()
                                   End Try
                               End Function)
            ' Worked example: ArtNr Nr and KuBez1 "Rotes Hemd" give Nr-Rotes-Hemd, well below 95
            ' characters, and then "-1".
            Assert.Equal(Nr & "-Rotes-Hemd-1", W(0).FXWert)
            ' Vk 12.5 times 2 gives 25.0, and 12.5 > 10 makes the BOOLEAN formula True.
            Assert.Equal(25.0, W(1).FXWert)
            Assert.Equal(7, W(2).FXWert)
            Assert.Equal(True, W(3).FXWert)
            ' An unknown field has to raise an error whose message names the Feldname passed in,
            ' "T4".
            Assert.True(W(4).Fehler_erhalten AndAlso W(4).Meldung.Contains("T4"), W(4).Meldung)
            ' Wrapped in NULLSAFE, the same unknown field gives no error and 0.0 as a DOUBLE.
            Assert.False(W(5).Fehler_erhalten)
            Assert.Equal(0.0, W(5).FXWert)
            ' ErstDat has to be today, since the article was created during this test.
            Assert.Equal(Today, CDate(W(6).FXWert).Date)
            Assert.False(W(0).Fehler_erhalten Or W(1).Fehler_erhalten Or W(6).Fehler_erhalten)
        Finally
            FB("delete from FELDZUWEISUNGEN where FELDNAME=@0", Nr)
        End Try
    End Sub

    <Fact>
    Public Sub Programmparameter_kommen_nach_neuer_Verbindung_zurueck_und_Kennwoerter_verschluesselt()
        Programm.Starten()
        ' Each tuple holds a name, a type, a first value and a second value that overwrites it.
        Dim Satz = {("T4_TEXT", ObveZo.FBProgramParameterType.STRING, CObj("alt"), CObj("Grüße 'x'")), ("T4_KENNWORT", ObveZo.FBProgramParameterType.PASSWORD, CObj("alt"), CObj("geheim!")),
                    ("T4_JA", ObveZo.FBProgramParameterType.BOOLEAN, CObj(False), CObj(True)), ("T4_ZAHL", ObveZo.FBProgramParameterType.INTEGER, CObj(1), CObj(42)),
                    ("T4_BETRAG", ObveZo.FBProgramParameterType.DOUBLE, CObj(1.5), CObj(3.25)), ("T4_TAG", ObveZo.FBProgramParameterType.DATE, CObj(Today), CObj(#3/4/2025 10:30:00 AM#))}
        ' Rows left over from an aborted run are removed first, so the first pass inserts and the
        ' second pass updates.
        FB("delete from APPPARAMETER where PARANAME starting with 'T4_'")
        ' Written twice (insert, then update) under a lower-case name; read back upper-case over a new connection.
        Dim Gelesen = Ausfuehren(Function()
                                     ' The first pass writes Item3 for every name and the second
                                     ' pass writes Item4, in the same order.
                                     For Each s In Satz.Select(Function(x) (x.Item1, x.Item2, x.Item3)).Concat(Satz.Select(Function(x) (x.Item1, x.Item2, x.Item4)))
                                         ' Any failed write makes the lambda return Nothing, which
                                         ' Assert.NotNull then reports.
                                         If Not ObveZo.FBSetProgrammParameter(s.Item1.ToLower, s.Item2, s.Item3, "APPPARAMETER", Nothing) Then Return Nothing
                                     Next
                                     ObveZo.FB_Tabellen.Close()
                                     ' After the reread values come two reads of a name that is
                                     ' never written, one as INTEGER and one as DATE, to get the
                                     ' defaults.
                                     Return Satz.Select(Function(s) ObveZo.FBGetProgrammParameter(s.Item1, s.Item2, "APPPARAMETER", Nothing)).Concat(
                                                        {ObveZo.FBGetProgrammParameter("T4_FEHLT", ObveZo.FBProgramParameterType.INTEGER, "APPPARAMETER", Nothing),
                                                         ObveZo.FBGetProgrammParameter("T4_FEHLT", ObveZo.FBProgramParameterType.DATE, "APPPARAMETER", Nothing)}).ToList
                                 End Function)
        Assert.NotNull(Gelesen)
        ' The expected list is the second values in order, followed by 0 for the missing INTEGER
        ' and the literal default for the missing DATE.
        Assert.Equal(Satz.Select(Function(s) s.Item4).Concat({CObj(0), CObj(#1/1/1900#)}), Gelesen)
        Dim Gespeichert = CStr(FB("select STRINGVALUE from APPPARAMETER where PARANAME='T4_KENNWORT'"))
        ' The stored password has to be non-empty and must not contain the plain text.
        Assert.True(Gespeichert <> "" AndAlso Not Gespeichert.Contains("geheim"), Gespeichert)
        ' Six rows mean the lower-case names were matched to one row each, with no duplicates from
        ' the second pass.
        Assert.Equal(6, CInt(FB("select count(*) from APPPARAMETER where PARANAME starting with 'T4_'")))
        FB("delete from APPPARAMETER where PARANAME starting with 'T4_'")
    End Sub

    <Fact>
    Public Sub MySQL_UpdateOrInsert_Hash_gibt_neue_Id_oder_minus_1_und_bei_Fehler_0()
        Programm.Starten()
        Dim Einheit = "t4" & Now.ToString("HHmmssfff")
        Dim Ergebnis = Ausfuehren(Function()
                                      ' An INSERT returns the new row's id, which the later calls
                                      ' use in their where clause.
                                      Dim Id = ObveZo.MySQL_UpdateOrInsert_Hash(ObveZo.MySQLUorI_ENUM.INSERT, "s_core_units", New Hashtable From {{"unit", Einheit}, {"description", "Stück"}}, "")
                                      ' Expected results, traced below: UPDATE gives -1, INSERT
                                      ' into an unknown column gives 0, and UPDATE that sets unit
                                      ' to Nothing gives 0.
                                      Return {Id, ObveZo.MySQL_UpdateOrInsert_Hash(ObveZo.MySQLUorI_ENUM.UPDATE, "s_core_units", New Hashtable From {{"description", "Meter"}}, " where id=" & Id & ";"),
                                              ObveZo.MySQL_UpdateOrInsert_Hash(ObveZo.MySQLUorI_ENUM.INSERT, "s_core_units", New Hashtable From {{"gibtsnicht", 1}}, ""),
                                              ObveZo.MySQL_UpdateOrInsert_Hash(ObveZo.MySQLUorI_ENUM.UPDATE, "s_core_units", New Hashtable From {{"unit", Nothing}}, " where id=" & Id & ";")}
                                  End Function)
        Try
            Assert.Equal(CLng(Shop("select id from s_core_units where unit=@0", Einheit)), Ergebnis(0))
            Assert.Equal({-1L, 0L, 0L}, Ergebnis.Skip(1))
            ' The UPDATE took effect even though it returned -1 rather than an id.
            Assert.Equal("Meter", CStr(Shop("select description from s_core_units where id=@0", Ergebnis(0))))
        Finally
            Shop("delete from s_core_units where unit=@0", Einheit)
        End Try
    End Sub

    <Fact>
    Public Sub Uebersetzung_wird_im_PHP_Format_gespeichert()
        Programm.Starten()
        ' The key is the second of the day plus 900000, e.g. 10:00:00 gives 36000 + 900000 =
        ' 936000.
        Dim Schluessel = CInt(Now.TimeOfDay.TotalSeconds) + 900000
        Dim Texte = Ausfuehren(Function()
                                   ' Writing the same key twice has to leave one row: group_concat
                                   ' shows only the second text.
                                   ObveZo.SetSCoreTranslation(Schluessel, "supplier", "2", New Hashtable From {{"description", "alt"}})
                                   ObveZo.SetSCoreTranslation(Schluessel, "supplier", "2", New Hashtable From {{"description", "Schöne Grüße ""x"""}})
                                   Return {ObveZo.GetSCoreTranslationString(New Hashtable), ObveZo.GetSCoreTranslationString(New Hashtable From {{"a", 2.5}}),
                                           ObveZo.GetSCoreTranslationString(New Hashtable From {{"b", True}})}
                               End Function)
        Try
            ' The PHP lengths count UTF-8 bytes. "Schöne Grüße "x"" has 16 characters, but ö, ü
            ' and ß take two bytes each, giving s:19. The inner quotes are stored as they are.
            Assert.Equal("a:1:{s:11:""description"";s:19:""Schöne Grüße ""x"""";}", CStr(Shop("select group_concat(objectdata) from s_core_translations where objecttype='supplier' and objectkey=@0", Schluessel)))
            ' An empty table gives an empty string, a double is written as d:2.5, and True as b:1.
            Assert.Equal({"", "a:1:{s:1:""a"";d:2.5;}", "a:1:{s:1:""b"";b:1;}"}, Texte)
        Finally
            Shop("delete from s_core_translations where objecttype='supplier' and objectkey=@0", Schluessel)
        End Try
    End Sub

    <Fact>
    Public Sub RTF_wird_HTML_mit_oder_ohne_Schriftart()
        Programm.Starten()
        ' The input uses Arial, escaped ü and ß characters, and a bold run ended by \b0.
        Dim Rtf = "{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs24 Gr\'fc\'dfe \b fett\b0\par}"
        ' The flag is passed as text and given in two cases, "TRUE" and "false".
        Dim Mit = ObveZo.ConvertRTF2HTML(Rtf, "TRUE"), Ohne = ObveZo.ConvertRTF2HTML(Rtf, "false")
        ' Either b or strong is accepted for the bold run.
        Assert.Matches("Grüße <(b|strong)>fett</(b|strong)>", Ohne)
        Assert.Contains("font-family", Mit)
        ' Without the font flag, no font-family or font-size may appear, and no empty style
        ' attribute may be left behind.
        Assert.DoesNotMatch("font-(family|size)|style=""""", Ohne)
        ' Text without an RTF header is returned unchanged.
        Assert.Equal("kein <b>RTF</b>", ObveZo.ConvertRTF2HTML("kein <b>RTF</b>", "TRUE"))
    End Sub

    <Fact>
    Public Sub FTP_Upload_meldet_fehlende_Quelle_Fehler_vorhandene_Datei_und_Erfolg()
        Programm.Starten()
        Dim Ordner = "t4_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Quelle = Path.GetTempFileName
        File.WriteAllText(Quelle, "eins")
        Dim Ergebnis = Ausfuehren(Function()
                                      ' The FTP parameters are stored before connecting, with
                                      ' FTPSSL left empty.
                                      For Each p In {("FTPHOSTNAME", "127.0.0.1"), ("FTPUSERID", "shopftp"), ("FTPPORT", "21"), ("FTPSSL", "")}
                                          ObveZo.FBSetProgrammParameter(p.Item1, ObveZo.FBProgramParameterType.STRING, p.Item2, "APPPARAMETER", Nothing)
                                      Next
                                      ObveZo.FBSetProgrammParameter("FTPPASSWORD", ObveZo.FBProgramParameterType.PASSWORD, "shopftp", "APPPARAMETER", Nothing)
                                      ObveZo.FBSetProgrammParameter("FTPPASSIV", ObveZo.FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
                                      ' The first entry is the connection result, which has to be
                                      ' empty.
                                      Dim r As New List(Of String) From {ObveZo.ChilkatFtp_Verbindung_Aufbauen(True)}
                                      ' Each upload goes to b/a.txt under the test folder and adds
                                      ' its result as text.
                                      Dim Hoch = Sub(Datei As String, Ueber As Boolean, Anlegen As Boolean) r.Add(ObveZo.ChilkatFTP_Uploadfile(Datei, Ordner & "/b/a.txt", Ueber, Anlegen).ToString)
                                      ' Traced: a missing source gives sourcenotfound; (True,
                                      ' False) gives error; (False, True) gives success; and a
                                      ' repeat of the same content with (True, True) gives
                                      ' existing.
                                      Hoch(Quelle & ".fehlt", True, True)
                                      Hoch(Quelle, True, False)
                                      Hoch(Quelle, False, True)
                                      Hoch(Quelle, True, True)
                                      ' With new content, (False, True) still reports existing,
                                      ' and only (True, True) uploads it again with success.
                                      File.WriteAllText(Quelle, "zwei!")
                                      Hoch(Quelle, False, True)
                                      Hoch(Quelle, True, True)
                                      Return r
                                  End Function)
        Try
            Assert.Equal({"", "sourcenotfound", "error", "success", "existing", "existing", "success"}, Ergebnis)
            ' The file is read straight from the server's folder to check that the second content
            ' arrived.
            Assert.Equal("zwei!", File.ReadAllText("/srv/shopftp/" & Ordner & "/b/a.txt"))
        Finally
            If Directory.Exists("/srv/shopftp/" & Ordner) Then Directory.Delete("/srv/shopftp/" & Ordner, True)
        End Try
    End Sub

    <Fact>
    Public Sub Protokoll_schreibt_Eintraege_nach_der_eingestellten_Stufe()
        Programm.Starten()
        Dim M = Guid.NewGuid.ToString("N")
        Ausfuehren(Sub()
                       Dim P = ObveZo.Protokoll, Menue = Forms.FrmHauptForm.ToolStripMenuItemMaximaleProtokollierung
                       ' Maximum logging is switched off and the level set to 0 before any entry
                       ' is written.
                       Menue.Checked = False
                       ObveZo.Protokoll_Protokollierstufe = 0
                       ' This entry has no "-" suffix, so the line filter drops it; it only marks
                       ' the start for Protokolltext.
                       P.WriteEntry(M)
                       P.WriteEntry(M & "-a10", 10)
                       P.WriteEntry(M & "-b999", 999)
                       P.WriteEntry(M & "-c0", 0)
                       P.WriteErrorEntry(M & "-d")
                       ' Between the two menu clicks maximum logging is on: level 10 is logged, 11
                       ' is not, and an entry with no level appears as [999].
                       Menue.PerformClick()
                       P.WriteEntry(M & "-e10", 10)
                       P.WriteEntry(M & "-f11", 11)
                       P.WriteEntry(M & "-g")
                       Menue.PerformClick()
                       P.WriteEntry(M & "-h10", 10)
                   End Sub)
        ' The first 24 characters of each line are cut off. TrimEnd removes the carriage return
        ' that is left after splitting on line feeds.
        Dim Zeilen = Protokolltext(M).Split({vbLf}, StringSplitOptions.None).Where(Function(z) z.Contains(M & "-")).Select(Function(z) z.Substring(24).TrimEnd).ToList
        ' Level 0 keeps only the 999 entry and the error. The final level-10 entry is missing
        ' because the second click switched maximum logging off again.
        Assert.Equal({"[999] " & M & "-b999", "[FEHLER] " & M & "-d", "[10] " & M & "-e10", "[999] " & M & "-g"}, Zeilen)
    End Sub
End Class
