Imports FirebirdSql.Data.FirebirdClient
Imports Xunit

Partial Public Class AbgleichTests
    ''' <summary>Runs the customer price upload as the article sync runs it past its licence module check.</summary>
    Private Shared Sub IndivPreise_hochladen(f As ObveZo.FrmAbgleich)
        Ausfuehren(Sub()
                       BGWUP_IndivPreise_Status = BGW_Status.LAEUFT
                       f.BGWUP_IndivPreise.RunWorkerAsync()
                   End Sub)
        Assert.True(Warten(Function() BGWUP_IndivPreise_Status <> BGW_Status.LAEUFT))
        Assert.True(Ausfuehren(Function() BGWUP_IndivPreise_Status) = BGW_Status.FERTIG, Status("ARTIKEL"))
    End Sub

    ''' <summary>An ERP customer price for an article in the shop goes to the customer's price group; its change updates that row, its blocking deletes it.</summary>
    <Fact>
    Public Sub Kundenspezifischen_Preis_hochladen_aendern_und_sperren()
        Dim f = Oeffnen()
        Dim Nr = Zufall.Next(100000, 999999).ToString, ArtNr = "IP-" & Nr
        ' The article and the customer are in the shop; the DB sync has listed the article.
        Dim Artikel = Shop("insert into s_articles (name, active) values (@p0, 1)", ArtNr)
        Dim Detail = Shop("insert into s_articles_details (articleID, ordernumber, active) values (@p0, @p1, 1)", Artikel, ArtNr)
        Dim Kunde = Shop("insert into s_user (email, active) values (@p0, 1)", "p" & Nr & "@example.com")
        Ausfuehren(Sub()
                       IndivPreise_Tabelle_Anlegen()
                       Using cmd As New FbCommand("insert into SYNC_N_ARTIKEL (ARTNR, WSHOPKZ) values (@A, 1)")
                           cmd.Parameters.AddWithValue("@A", ArtNr)
                           Assert.True(FBExecuteQueryWithParameter(cmd).Result)
                       End Using
                   End Sub)
        Erp("Adressen", New Dictionary(Of String, Object) From {{"AdrNr", Nr}, {"Na1", "Kunde " & Nr}})
        Erp("Ansprechpartner", New Dictionary(Of String, Object) From {{"AdrNr", Nr}, {"AnsNr", 1}, {"AspNr", 1}, {"NNa", "Kunde"}, {"SEL11", Kunde}})
        Erp("AbwArtikelDaten", New Dictionary(Of String, Object) From {{"AdrNr", Nr}, {"ArtNr", ArtNr}, {"AbwPr", 7.25}})

        ' While the shop's price table cannot be written, the price waits for the next run.
        Shop("rename table s_plugin_pricegroups_prices to s_plugin_pricegroups_prices_weg")
        Try
            IndivPreise_hochladen(f)
        Finally
            Shop("rename table s_plugin_pricegroups_prices_weg to s_plugin_pricegroups_prices")
        End Try
        IndivPreise_hochladen(f)
        Dim Gruppe = Shop("select id from s_plugin_pricegroups where name=@p0", Nr)
        Assert.True(Gruppe IsNot Nothing, Status("ARTIKEL"))
        Assert.Equal(CLng(Gruppe), CLng(Shop("select swag_pricegroup from s_user_attributes where userID=@p0", Kunde)))
        Dim Preis = "select price from s_plugin_pricegroups_prices where pricegroup=@p0 and articleID=@p1 and articledetailsID=@p2"
        Assert.Equal(7.25, CDbl(Shop(Preis, Gruppe, Artikel, Detail)))

        Dim Aendern = Sub(Feld As String, Wert As Object)
                          Threading.Thread.Sleep(1100) ' the sync compares change times in whole seconds
                          Ausfuehren(Sub()
                                         Dim ds = BPapp.DataSetInfos.Item("AbwArtikelDaten").CreateDataSet()
                                         ds.Indices("AdrNrArtNr").Select() : ds.SetKey() : ds.Fields("AdrNr").Value = Nr : ds.Fields("ArtNr").Value = ArtNr
                                         Assert.True(ds.GotoKey())
                                         ds.Edit() : ds.Fields(Feld).Value = Wert : ds.Post()
                                     End Sub)
                          IndivPreise_hochladen(f)
                      End Sub
        Aendern("AbwPr", 6.5)
        Assert.Equal(1L, CLng(Shop("select count(*) from s_plugin_pricegroups_prices where pricegroup=@p0", Gruppe)))
        Assert.Equal(6.5, CDbl(Shop(Preis, Gruppe, Artikel, Detail)))
        ' A blocked price leaves the shop.
        Aendern("GspKz", True)
        Assert.Null(Shop(Preis, Gruppe, Artikel, Detail))

        ' The net customer's gross price of a tax-free article (tax key 3, 0 %) goes to the shop unchanged.
        Dim FreiNr = ArtNr & "F"
        Dim FreiArtikel = Shop("insert into s_articles (name, active) values (@p0, 1)", FreiNr)
        Dim FreiDetail = Shop("insert into s_articles_details (articleID, ordernumber, active) values (@p0, @p1, 1)", FreiArtikel, FreiNr)
        Ausfuehren(Sub()
                       Using cmd As New FbCommand("insert into SYNC_N_ARTIKEL (ARTNR, WSHOPKZ) values (@A, 1)")
                           cmd.Parameters.AddWithValue("@A", FreiNr)
                           Assert.True(FBExecuteQueryWithParameter(cmd).Result)
                       End Using
                       Dim ds = BPapp.DataSetInfos.Item("Mandant_Ust").CreateDataSet()
                       ds.Indices("Nr").Select() : ds.SetKey() : ds.Fields("StSchl").Value = 3
                       If Not ds.GotoKey() Then ds.Append() : ds.Fields("StSchl").Value = 3 : ds.Fields("SZ").Value = 0 : ds.Post()
                   End Sub)
        Erp("Artikel", New Dictionary(Of String, Object) From {{"ArtNr", FreiNr}, {"StSchl", 3}})
        Erp("AbwArtikelDaten", New Dictionary(Of String, Object) From {{"AdrNr", Nr}, {"ArtNr", FreiNr}, {"AbwPr", 5.0}, {"IklStKz", True}})
        IndivPreise_hochladen(f)
        Assert.Equal(5.0, CDbl(Shop(Preis, Gruppe, FreiArtikel, FreiDetail)))
    End Sub
End Class
