Imports FirebirdSql.Data.FirebirdClient
Imports Xunit
Imports ObveZo.My.MyProject

Partial Public Class AbgleichTests
    ''' <summary>
    ''' A main article with two variants, set up through the wizard's steps from the article upload
    ''' page, becomes one shop article with a configurator set: a group per characteristic and an
    ''' option per value, translated for a language subshop, one detail per variant (the standard
    ''' variant kind 1 and main detail). A price change of one variant updates that detail only.
    ''' </summary>
    <Fact>
    Public Sub Hauptartikel_mit_zwei_Varianten_aus_dem_Assistenten_hochladen_dann_Preis_aendern()
        Dim f = Oeffnen()
        Dim Nr = Zufall.Next(10000, 99999), ArtNr = "V-" & Nr.ToString
        ' A language subshop, with the variant rows that the translation page's field list gives it.
        Dim Subshop = Shop("insert into s_core_shops (main_id, name, `default`, active) values (1, @p0, 0, 1)", ArtNr)
        Dim Uebersetzungen = Sub(SQL As String)
                                 Ausfuehren(Sub()
                                                Using cmd As New FbCommand(SQL)
                                                    cmd.Parameters.AddWithValue("@S", CInt(Subshop))
                                                    Assert.True(FBExecuteQueryWithParameter(cmd).Result)
                                                End Using
                                            End Sub)
                             End Sub
        For Each Feld In {"SCSW_VARAUSPRAEGUNG1", "SCSW_VARAUSPRAEGUNG2", "SCSW_VARVARIANTE1", "SCSW_VARVARIANTE2"}
            Uebersetzungen("insert into FELDZUWEISUNGEN (FELDNAME,FELDTYP,QUELLTABELLE,ZIELTABELLE,SUBSHOP) values ('" & Feld & "','STRING','ARTIKEL','s_core_translations',@S)")
        Next
        Try
            Hauptartikel_mit_Varianten(ArtNr, Nr, {"1|1|Rot|Red|10", "2|2|Blau|Blue|12"})
            Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
            Dim Details = "select group_concat(d.ordernumber, ':', d.kind, ':', p.price order by d.ordernumber) from s_articles_details d join s_articles_prices p on p.articledetailsID=d.id where d.articleID=@p0"
            Dim Artikel = Shop("select articleID from s_articles_details where ordernumber=@p0", ArtNr & "-2")
            Assert.True(Artikel IsNot Nothing, Status("ARTIKEL"))
            Assert.Null(Shop("select id from s_articles_details where ordernumber=@p0", ArtNr))
            Assert.Equal(ArtNr & "-1:1:10," & ArtNr & "-2:2:12", Shop(Details, Artikel))
            Assert.Equal(ArtNr & "-1", Shop("select d.ordernumber from s_articles a join s_articles_details d on d.id=a.main_detail_id where a.id=@p0", Artikel))
            Assert.Equal("Farbe " & ArtNr & ":Blau:2,Farbe " & ArtNr & ":Rot:1,Größe " & ArtNr & ":M:1", Shop("select group_concat(g.name, ':', o.name, ':', o.position order by g.position, o.name) from s_articles a " &
                         "join s_article_configurator_set_option_relations r on r.set_id=a.configurator_set_id join s_article_configurator_options o on o.id=r.option_id join s_article_configurator_groups g on g.id=o.group_id " &
                         "join s_article_configurator_set_group_relations gr on gr.set_id=a.configurator_set_id and gr.group_id=g.id where a.id=@p0", Artikel))
            Assert.Equal("Blau,M", Shop("select group_concat(o.name order by o.name) from s_articles_details d join s_article_configurator_option_relations r on r.article_id=d.id " &
                         "join s_article_configurator_options o on o.id=r.option_id where d.ordernumber=@p0", ArtNr & "-2"))
            Assert.Equal("Colour|Size|Blue|Red|M", Shop("select group_concat(substring_index(substring_index(t.objectdata, '""', -2), '""', 1) order by t.objecttype, g.position, o.name separator '|') from s_core_translations t " &
                         "left join s_article_configurator_options o on t.objecttype='configuratoroption' and o.id=t.objectkey join s_article_configurator_groups g on g.id=if(o.id is null, t.objectkey, o.group_id) " &
                         "where t.objectlanguage=@p1 and t.objecttype like 'configurator%' and g.name like @p0", "% " & ArtNr, Subshop))

            Preis_aendern(ArtNr & "-2", 13.5)
            Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
            Assert.Equal(ArtNr & "-1:1:10," & ArtNr & "-2:2:13.5", Shop(Details, Artikel))
        Finally
            Shop("delete from s_core_shops where id=@p0", Subshop)
            Uebersetzungen("delete from FELDZUWEISUNGEN where SUBSHOP=@S")
        End Try
    End Sub

    ''' <summary>
    ''' The prerequisites check opens the shop connection anew; in the same program run DBSync reads
    ''' the path of a shop category, and a main article whose non-standard variant comes first still
    ''' becomes one shop article with the standard variant as its main detail, with no error logged.
    ''' </summary>
    <Fact>
    Public Sub Nach_der_Voraussetzungspruefung_DBSync_und_Varianten_hochladen()
        Programm.Starten()
        Dim Nr = Zufall.Next(10000, 99999), ArtNr = "P-" & Nr.ToString, Marke = "Test " & ArtNr
        Ausfuehren(Sub()
                       Protokoll.WriteEntry(Marke)
                       Forms.FrmHauptForm.ToolStripMenuItemVoraussetzungenPrüfen.PerformClick()
                       Dim p = CType(AnzeigeFormular, ObveZo.FrmVoraussetzungenPrüfen)
                       p.cmdprüfen.PerformClick()
                       p.CmdExit.PerformClick()
                   End Sub)
        Dim f = Oeffnen()
        ' A shop category that no ERP category is linked to: DBSync looks it up by its path.
        Shop("insert into s_categories (parent, description) values (1, @p0)", "Pfad " & ArtNr)
        Ausfuehren(Sub()
                       ' As the window shows the button when a DB sync is due.
                       f.cmdDBSync.Visible = True
                       f.BeginInvoke(New Action(AddressOf f.cmdDBSync.PerformClick))
                   End Sub)
        Try
            Assert.True(DBSync_fertig(), String.Join(" | ", Meldungen))
        Finally
            Ausfuehren(Sub() Forms.FrmDBSync.cmdSchliessen.PerformClick())
        End Try

        Hauptartikel_mit_Varianten(ArtNr, Nr, {"L|2|Blau|Blue|12", "S|1|Rot|Red|10"})
        Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
        Dim Artikel = Shop("select articleID from s_articles_details where ordernumber=@p0", ArtNr & "-S")
        Assert.True(Artikel IsNot Nothing, Status("ARTIKEL"))
        Assert.Equal(ArtNr & "-L:2," & ArtNr & "-S:1", Shop("select group_concat(ordernumber, ':', kind order by ordernumber) from s_articles_details where articleID=@p0", Artikel))
        Assert.Equal(ArtNr & "-S", Shop("select d.ordernumber from s_articles a join s_articles_details d on d.id=a.main_detail_id where a.id=@p0", Artikel))
        Assert.DoesNotContain("Fatal error", Protokolltext(Marke))
    End Sub

    ''' <summary>
    ''' A main article with two characteristics (colour, size) and its variants, each given as
    ''' suffix|colour value|colour name|its translation|price (value 1 makes the standard variant),
    ''' with the variant settings that the article upload page's wizard makes for two variants.
    ''' </summary>
    Private Shared Sub Hauptartikel_mit_Varianten(ArtNr As String, Nr As Integer, Varianten As String())
        For Each z In {"s_articles|name|STRING|ARTIKEL.Bez", "s_articles|active|INTEGER|1", "s_articles|taxID|INTEGER|1", "s_articles_details|active|INTEGER|1",
                       "s_articles_details|SCSW_VARISTSTANDARD|BOOLEAN|ARTIKEL.ArtAusPVar1=""1"""}
            Zuweisen(z.Split("|"c)(0), z.Split("|"c)(1), z.Split("|"c)(2), z.Split("|"c)(3))
        Next
        For Each p In {"swprice|DOUBLE|ARTIKEL.Vk", "swpricefrom|INTEGER|1", "swpriceto|STRING|""beliebig""", "swpricepercent|DOUBLE|0", "swpricepseudo|DOUBLE|0"}
            Zuweisen("s_articles_prices", p.Split("|"c)(0), p.Split("|"c)(1), p.Split("|"c)(2), "ARTIKEL", "EK")
        Next
        Erp("Mandant_ArtAP", New Dictionary(Of String, Object) From {{"Nr", Nr}, {"Bez", "Farbe " & ArtNr & "|Colour"}})
        Erp("Mandant_ArtAP", New Dictionary(Of String, Object) From {{"Nr", Nr + 100000}, {"Bez", "Größe " & ArtNr & "|Size"}})
        Erp("Artikel", New Dictionary(Of String, Object) From {{"ArtNr", ArtNr}, {"Bez", "Hemd"}, {"VariantenKz", True}, {"VgbAusPVar1", Nr}, {"VgbAusPVar2", Nr + 100000}, {"WShopKZ", True}, {"StSchl", 1}})
        For Each v In Varianten
            Dim t = v.Split("|"c)
            Erp("Artikel", New Dictionary(Of String, Object) From {{"ArtNr", ArtNr & "-" & t(0)}, {"ArtNrAMV", ArtNr}, {"ArtikelArt", 5}, {"Bez", "Hemd"}, {"VgbAusPVar1", Nr}, {"VgbAusPVar2", Nr + 100000},
                {"ArtAusPVar1", t(1)}, {"ArtAusPVarBez1", t(2) & "|" & t(3)}, {"ArtAusPVar2", "1"}, {"ArtAusPVarBez2", "M|M"}, {"WShopKZ", True}, {"StSchl", 1}, {"Vk", CDbl(t(4))}})
        Next

        ' The wizard from the article upload page: every step passed over but the variants, two of them.
        Dim Seite = Ausfuehren(Function()
                                   Dim s As New ObveZo.FrmEinstSyncArtikUpload
                                   s.Show()
                                   s.BeginInvoke(New Action(AddressOf s.cmdAssistent.PerformClick))
                                   Return s
                               End Function)
        Try
            For Each Schritt In {"Min / Max", "inaktiv", "Bilder", "Varianten", "META-Keywords", "META-Titel", "frachtfrei"}
                Assert.True(Warten(Function() Forms.FrmAssistent.Visible AndAlso Forms.FrmAssistent.lblHeadline.Text.Contains(Schritt)), Schritt)
                Ausfuehren(Sub()
                               Dim w = Forms.FrmAssistent
                               If Schritt <> "Varianten" Then w.cmdWeiter.PerformClick() : Return
                               Assert.True(w.radButton2.Enabled, "büro+ Variantenmodul")
                               w.radButton2.PerformClick() : w.nudAnzahl.Value = 2 : w.cmdWeiterSave.PerformClick()
                           End Sub)
            Next
            Assert.True(Warten(Function() Not Forms.FrmAssistent.Visible))
        Finally
            Ausfuehren(Sub()
                           If Forms.FrmAssistent.Visible Then Forms.FrmAssistent.cmdAbbruch.PerformClick()
                           Seite.Close()
                       End Sub)
        End Try
    End Sub
End Class
