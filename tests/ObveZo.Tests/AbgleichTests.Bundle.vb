Imports Xunit

Partial Public Class AbgleichTests
    ''' <summary>
    ''' An ERP bundle article (bundle prefix, parts list of two articles) becomes a bundle at the shop article of
    ''' its top part, with the type and price its formulas give and the other part as its article; the next run
    ''' updates that bundle.
    ''' </summary>
    <Fact>
    Public Sub Bundle_hochladen_und_aktualisieren()
        Dim f = Oeffnen()
        ' The bundle number starts with BUNDLE, the prefix set in ArtikBundleKuerzel below, which
        ' marks it as a bundle article.
        Dim Nr = Zufall.Next(100000, 999999).ToString, Bundle = "BUNDLE" & Nr, Teile = {"BT1-" & Nr, "BT2-" & Nr}
        ' Keeps the previous NoSyncBundle value so that Finally can restore it.
        Dim Alt = Ausfuehren(Function() CStr(FBGetProgrammParameter("NoSyncBundle", FBProgramParameterType.STRING)))
        Ausfuehren(Sub()
                       FBSetProgrammParameter("NoSyncBundle", FBProgramParameterType.BOOLEAN, False)
                       FBSetProgrammParameter("ArtikBundleKuerzel", FBProgramParameterType.STRING, "BUNDLE")
                   End Sub)
        ' SCSW_BUNDLESELEKTIERBAR is Vk>50. The bundle's Vk of 30 gives false and bundle_type 1;
        ' after Preis_aendern sets 60 it gives true and bundle_type 2.
        For Each z In {"s_articles|name|STRING|ARTIKEL.Bez", "s_articles|active|INTEGER|1", "s_articles|taxID|INTEGER|1", "s_articles_details|active|INTEGER|1",
                       "s_articles_bundles|SCSW_BUNDLERABTYPE|STRING|""abs""", "s_articles_bundles|SCSW_BUNDLESELEKTIERBAR|STRING|ARTIKEL.Vk>50"}
            Dim t = z.Split("|"c)
            Zuweisen(t(0), t(1), t(2), t(3))
        Next
        For Each p In {"swprice|DOUBLE|ARTIKEL.Vk", "swpricefrom|INTEGER|1", "swpriceto|STRING|""beliebig""", "swpricepercent|DOUBLE|0", "swpricepseudo|DOUBLE|0"}
            Zuweisen("s_articles_prices", p.Split("|"c)(0), p.Split("|"c)(1), p.Split("|"c)(2), "ARTIKEL", "EK")
        Next
        For Each a In {Teile(0), Teile(1), Bundle}
            Erp("Artikel", New Dictionary(Of String, Object) From {{"ArtNr", a}, {"Bez", "Teil " & a}, {"Vk", If(a = Bundle, 30, 10)}, {"WShopKZ", True}, {"StSchl", 1}})
        Next
        ' The second part stands at the top of the parts list.
        Erp("ArtikelStueckliste", New Dictionary(Of String, Object) From {{"ArtNr", Bundle}, {"Pos", 2}, {"SlArtNr", Teile(0)}, {"Mge", 3}})
        Erp("ArtikelStueckliste", New Dictionary(Of String, Object) From {{"ArtNr", Bundle}, {"Pos", 1}, {"SlArtNr", Teile(1)}, {"Mge", 1}})
        ' Joins one bundle's discount type, bundle type, owning article number, whether stint
        ' points at that detail, price, customer group, part quantity and part number into one
        ' string.
        Dim Bundlezeile = "select concat(b.rab_type,'|',b.bundle_type,'|',d.ordernumber,'|',s.article_detail_id=d.id,'|',p.price,'|',g.groupkey,'|',a.quantity,'|',ad.ordernumber)" &
            " from s_articles_bundles b join s_articles_details d on d.articleID=b.articleID join s_articles_bundles_stint s on s.bundle_id=b.id" &
            " join s_articles_bundles_prices p on p.bundle_id=b.id join s_core_customergroups g on g.id=p.customer_group_id" &
            " join s_articles_bundles_articles a on a.bundle_id=b.id join s_articles_details ad on ad.id=a.article_detail_id where b.ordernumber=@p0"
        Try
            Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
            ' Traced: rab_type abs, type 1, owner Teile(1) at position 1 with stint on its detail,
            ' price 30 for EK, and Teile(0) with quantity 3 as the bundle article.
            Assert.True(Equals("abs|1|" & Teile(1) & "|1|30|EK|3|" & Teile(0), Shop(Bundlezeile, Bundle)), Status("ARTIKEL"))
            ' The bundle itself must not become a shop article.
            Assert.Null(Shop("select id from s_articles_details where ordernumber=@p0", Bundle))

            Preis_aendern(Bundle, 60)
            Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
            ' The second run must update the one bundle row, not add another.
            Assert.Equal(1L, CLng(Shop("select count(*) from s_articles_bundles where ordernumber=@p0", Bundle)))
            Assert.Equal("abs|2|" & Teile(1) & "|1|60|EK|3|" & Teile(0), Shop(Bundlezeile, Bundle))
        Finally
            Ausfuehren(Sub() FBSetProgrammParameter("NoSyncBundle", FBProgramParameterType.STRING, Alt))
        End Try
    End Sub
End Class
