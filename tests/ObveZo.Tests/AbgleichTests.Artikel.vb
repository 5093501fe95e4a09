Imports Xunit

Partial Public Class AbgleichTests
    ''' <summary>Appends an ERP article, or changes it when its number exists; Bild loads the first picture from a file.</summary>
    Private Shared Sub ErpArtikel(ArtNr As String, Felder As Dictionary(Of String, Object), Optional Bild As String = Nothing)
        Ausfuehren(Sub()
                       Dim ds = BPapp.DataSetInfos.Item("Artikel").CreateDataSet()
                       ' Selecting the Nr index and putting ArtNr in the key makes GotoKey look up
                       ' exactly this article number.
                       ds.Indices("Nr").Select() : ds.SetKey() : ds.Fields("ArtNr").Value = ArtNr
                       ' In this single-line If, both statements after Else run only when the
                       ' number is not found. An existing record is opened for edit and keeps its
                       ' number.
                       If ds.GotoKey() Then ds.Edit() Else ds.Append() : ds.Fields("ArtNr").Value = ArtNr
                       For Each f In Felder
                           ds.Fields(f.Key).Value = f.Value
                       Next
                       ' The picture is loaded into Bild before Post, so it is saved with the
                       ' other fields. Without Bild the stored picture stays as it was, which the
                       ' third test relies on.
                       If Bild IsNot Nothing Then CType(ds.Fields("Bild").GetEditObject(BpNT.EditTyp.etImage), BpNT.IAutoImage).LoadFromFile(Bild)
                       ds.Post()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Sets each named boolean program parameter to Wert. The tests use it to switch options on
    ''' before a run and off again in Finally.
    ''' </summary>
    Private Shared Sub Schalter(Wert As Boolean, ParamArray Namen() As String)
        Ausfuehren(Sub()
                       For Each n In Namen
                           FBSetProgrammParameter(n, FBProgramParameterType.BOOLEAN, Wert)
                       Next
                   End Sub)
    End Sub

    Private Shared Sub Hochladen(f As ObveZo.FrmAbgleich)
        Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
    End Sub

    ''' <summary>A number with other characters stays out; a new article gets its link rows; a cleared shop flag takes it off the shop.</summary>
    <Fact>
    Public Sub Artikelnummer_Verknuepfung_und_entferntes_Webshopkennzeichen()
        Dim f = Oeffnen()
        ' With Nr 123456, Gut is CEO-123456. The second number, ceo 123456, has lower-case letters
        ' and a space instead of the hyphen, and must not reach the shop.
        Dim Nr = Zufall.Next(100000, 999999).ToString, Gut = "CEO-" & Nr
        Zuweisen("s_articles", "name", "STRING", "ARTIKEL.Bez")
        For Each a In {Gut, "ceo " & Nr}
            ErpArtikel(a, New Dictionary(Of String, Object) From {{"Bez", "Becher"}, {"WShopKZ", True}})
        Next
        Hochladen(f)
        Dim Detail = Shop("select id from s_articles_details where ordernumber=@p0", Gut)
        Assert.True(Detail IsNot Nothing, Status("ARTIKEL"))
        Assert.Null(Shop("select id from s_articles_details where ordernumber=@p0", "ceo " & Nr))
        Dim Artikel = Shop("select articleID from s_articles_details where id=@p0", Detail)
        ' Expects one link row per table, s_articles and s_articles_details. Each row must tie the
        ' ERP number to the new shop article id and detail id.
        Assert.Equal(2L, CLng(Shop("select count(*) from scswflex where swtable in ('s_articles','s_articles_details') and screference=@p0 and swaid=@p1 and swadid=@p2", Gut, Artikel, Detail)))

        ' Only WShopKZ changes; since the number exists, ErpArtikel edits the record.
        ErpArtikel(Gut, New Dictionary(Of String, Object) From {{"WShopKZ", False}})
        Hochladen(f)
        ' Clearing the flag must remove the detail, the article and every link row of that detail
        ' from the shop.
        Assert.Null(Shop("select id from s_articles_details where id=@p0", Detail))
        Assert.Null(Shop("select id from s_articles where id=@p0", Artikel))
        Assert.Equal(0L, CLng(Shop("select count(*) from scswflex where swadid=@p0", Detail)))
    End Sub

    ''' <summary>A quick-update switch leaves its part out for a changed article only, and the run resets it; "Artikel neu übertragen" sends unchanged articles again once.</summary>
    <Fact>
    Public Sub Schnellabgleich_und_Artikel_neu_uebertragen()
        Dim f = Oeffnen()
        Dim ArtNr = "QU-" & Zufall.Next(100000, 999999).ToString
        Zuweisen("s_articles", "name", "STRING", "ARTIKEL.Bez")
        ' Each entry is field|type|formula. All five price fields are assigned for table ARTIKEL
        ' and customer group EK.
        For Each p In {"swprice|DOUBLE|ARTIKEL.Vk", "swpricefrom|INTEGER|1", "swpriceto|STRING|""beliebig""", "swpricepercent|DOUBLE|0", "swpricepseudo|DOUBLE|0"}
            Zuweisen("s_articles_prices", p.Split("|"c)(0), p.Split("|"c)(1), p.Split("|"c)(2), "ARTIKEL", "EK")
        Next
        Dim Preis = "select p.price from s_articles_prices p join s_articles_details d on d.id=p.articledetailsID where d.ordernumber=@p0 and p.pricegroup='EK'"
        Dim Name = "select a.name from s_articles a join s_articles_details d on d.articleID=a.id where d.ordernumber=@p0"
        ' Reads a switch back from the program parameters, so the test can check that a run reset
        ' it.
        Dim Aus = Function(p As String) Ausfuehren(Function() CBool(FBGetProgrammParameter(p, FBProgramParameterType.BOOLEAN)))
        Schalter(True, "QuickupdateNoPrice")
        ' The article is new, so the price of 10 must arrive although QuickupdateNoPrice is on.
        ErpArtikel(ArtNr, New Dictionary(Of String, Object) From {{"Bez", "Kanne"}, {"Vk", 10}, {"StSchl", 1}, {"WShopKZ", True}})
        Hochladen(f)
        ' If(..., 0) turns a missing price row into 0, so the assertion fails with the Status text
        ' instead of a cast error.
        Assert.True(10.0 = CDbl(If(Shop(Preis, ArtNr), 0)), Status("ARTIKEL"))
        Assert.False(Aus("QuickupdateNoPrice"))

        Schalter(True, "QuickupdateNoPrice")
        ErpArtikel(ArtNr, New Dictionary(Of String, Object) From {{"Bez", "Kanne groß"}, {"Vk", 12}})
        Hochladen(f)
        Assert.Equal("Kanne groß", Shop(Name, ArtNr))
        ' Vk went to 12, but with QuickupdateNoPrice on the changed article keeps its old price of
        ' 10 while the name is updated.
        Assert.Equal(10.0, CDbl(Shop(Preis, ArtNr)))
        Assert.False(Aus("QuickupdateNoPrice"))

        ' This changes the name only in the shop. The next upload has no ERP change, so the shop
        ' must keep x.
        Shop("update s_articles a join s_articles_details d on d.articleID=a.id set a.name='x' where d.ordernumber=@p0", ArtNr)
        Hochladen(f)
        Assert.Equal("x", Shop(Name, ArtNr))
        ' ReDoArtikelupload resends the unchanged article. The name returns, and the price is now
        ' 12 because the previous run switched QuickupdateNoPrice off.
        Schalter(True, "ReDoArtikelupload")
        Hochladen(f)
        Assert.Equal("Kanne groß", Shop(Name, ArtNr))
        Assert.Equal(12.0, CDbl(Shop(Preis, ArtNr)))
        Assert.False(Aus("ReDoArtikelupload"))
    End Sub

    ''' <summary>
    ''' Properties go to s_filter and are sent again unchanged only with AlwaysSyncFilter; formulas read the related ERP
    ''' records and, unless NoLagerFeldzuweisung, the warehouse stock; a picture in the shop is uploaded again only with ImageAlwaysUpload.
    ''' </summary>
    <Fact>
    Public Sub Eigenschaften_Variablen_Lager_und_Bilder()
        Dim f = Oeffnen()
        Dim ArtNr = "EV-" & Zufall.Next(100000, 999999).ToString
        Zuweisen("s_filter", "SCSW_EIGENSCHAFTENSET", "STRING", """Set EV""")
        Zuweisen("s_filter_options", "artikeigenschaftuebernehmen", "STRING", """Farbe:""+ARTIKEL.Suchbeg")
        Zuweisen("s_articles", "keywords", "STRING", "ARTIKEL_MANDANT_ARTAP1.Bez+""/""+WARENGRUPPEN.Bez+""/""+ARTIKEL_MANDANT_EINH.Bez")
        Zuweisen("s_articles_details", "instock", "INTEGER", "ARTIKEL_LAGER_1.Mge")
        Zuweisen("s_articles", "SCSW_BILD1", "STRING", """(BLOB)""+ARTIKEL.ArtNr")
        ' Two PNGs of 4x4 and 16x16 pixels have different file sizes, so FTPGroesse can tell which
        ' one reached the shop.
        Dim Bilder = {4, 16}.Select(Function(g)
                                        Dim Datei = IO.Path.GetTempFileName() & ".png"
                                        Using b As New Drawing.Bitmap(g, g)
                                            b.Save(Datei, Drawing.Imaging.ImageFormat.Png)
                                        End Using
                                        Return Datei
                                    End Function).ToArray
        ' Gives the size of the first <ArtNr>.png anywhere under the media folder, or 0 when there
        ' is none. The path matches the API's default web root.
        Dim FTPGroesse = Function() IO.Directory.GetFiles("/srv/shopftp/media", ArtNr & ".png", IO.SearchOption.AllDirectories).Select(Function(d) New IO.FileInfo(d).Length).FirstOrDefault
        Dim Filter = "select count(*) from s_filter_articles fa join s_filter_values v on v.id=fa.valueID join s_articles_details d on d.articleID=fa.articleID where d.ordernumber=@p0 and v.value='ROT'"
        Dim Bestand = "select instock from s_articles_details where ordernumber=@p0"
        ' Puts 5 pieces in warehouse 1, which the instock formula ARTIKEL_LAGER_1.Mge reads.
        Erp("Lager", New Dictionary(Of String, Object) From {{"ArtNr", ArtNr}, {"LagNr", "1"}, {"Mge", 5}, {"Dat", Now}})
        Schalter(True, "NoInstockShippingUpload")
        Try
            ErpArtikel(ArtNr, New Dictionary(Of String, Object) From {{"Bez", "Tasse"}, {"Suchbeg", "ROT"}, {"VgbAusPVar1", "1"}, {"WgrNr", "100"}, {"Einh", "Stk"}, {"WShopKZ", True}}, Bilder(0))
            Hochladen(f)
            Assert.True("Standard/Allgemein/Stück" = CStr(Shop("select a.keywords from s_articles a join s_articles_details d on d.articleID=a.id where d.ordernumber=@p0", ArtNr)), Status("ARTIKEL"))
            Assert.Equal(5, CInt(Shop(Bestand, ArtNr)))
            Assert.Equal(1L, CLng(Shop(Filter, ArtNr)))
            Assert.Equal("Set EV", Shop("select s.name from s_filter s join s_articles a on a.filtergroupID=s.id join s_articles_details d on d.articleID=a.id where d.ordernumber=@p0", ArtNr))
            Assert.True(Warten(Function() FTPGroesse() > 0, 30), "Das Bild kommt nicht per FTP an.")
            Dim Klein = FTPGroesse()

            ' Removing the filter links and zeroing the stock in the shop shows whether the next
            ' run sends them again.
            Shop("delete fa from s_filter_articles fa join s_articles_details d on d.articleID=fa.articleID where d.ordernumber=@p0", ArtNr)
            Shop("update s_articles_details set instock=0 where ordernumber=@p0", ArtNr)
            Schalter(True, "NoLagerFeldzuweisung")
            ErpArtikel(ArtNr, New Dictionary(Of String, Object) From {{"Bez", "Tasse 2"}}, Bilder(1))
            Hochladen(f)
            Assert.Equal(0L, CLng(Shop(Filter, ArtNr)))
            Assert.Equal(0, CInt(Shop(Bestand, ArtNr)))
            ' A fixed wait is used here because nothing should arrive. A poll would only pass at
            ' once.
            Threading.Thread.Sleep(3000)
            Assert.Equal(Klein, FTPGroesse())

            Schalter(True, "AlwaysSyncFilter", "ImageAlwaysUpload")
            ' No picture is passed, so the ERP still holds the 16x16 picture from the second run.
            ' ImageAlwaysUpload must now send it, which changes the file size.
            ErpArtikel(ArtNr, New Dictionary(Of String, Object) From {{"Bez", "Tasse 3"}})
            Hochladen(f)
            Assert.Equal(1L, CLng(Shop(Filter, ArtNr)))
            Assert.True(Warten(Function() FTPGroesse() <> Klein, 30), "Das geänderte Bild kommt nicht per FTP an.")
        Finally
            ' Resets the switches and the property set assignment even when an assertion fails, so
            ' later tests start without them.
            Schalter(False, "NoInstockShippingUpload", "NoLagerFeldzuweisung", "AlwaysSyncFilter", "ImageAlwaysUpload")
            Zuweisen("s_filter", "SCSW_EIGENSCHAFTENSET", "STRING", "")
        End Try
    End Sub
End Class
