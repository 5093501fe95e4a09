Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

#Region "Artikel hochladen - Bundles"
    ''' <summary>Bundle prefix (upper case) of the running article upload; "" when bundles are not synced.</summary>
    Private BundleKuerzel As String = ""
    ''' <summary>The bundle articles that the running article upload set aside for its bundle part.</summary>
    Private ReadOnly BundleArtikel As New List(Of String)

    ''' <summary>
    ''' Bundles are synced unless NoSyncBundle is set or the shop lacks the bundle plugin's tables. The
    ''' prefix is ArtikBundleKuerzel, BUNDLE when empty (as the settings page and the prerequisites check set it).
    ''' </summary>
    Private Sub BGWUP_Artikel_BundlesVorbereiten()
        BundleArtikel.Clear()
        BundleKuerzel = ""
        If CBool(FBGetProgrammParameter("NoSyncBundle", mdlFBDatenbank.FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) OrElse Not SW_PluginVorhanden("BUNDLE") Then Exit Sub
        BundleKuerzel = FBGetProgrammParameter("ArtikBundleKuerzel", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString.Trim.ToUpper
        If BundleKuerzel = "" Then BundleKuerzel = "BUNDLE"
    End Sub

    ''' <summary>
    ''' True (and set aside for the bundle part) when the article is a bundle: its number begins with the
    ''' prefix and it is an article with a parts list.
    ''' </summary>
    Private Function BGWUP_Artikel_IstBundle(ArtNr As String) As Boolean
        If BundleKuerzel = "" OrElse Not ArtNr.ToUpper.StartsWith(BundleKuerzel) OrElse BGWUP_Artikel_Stueckliste(ArtNr).Count = 0 Then Return False
        BundleArtikel.Add(ArtNr)
        Return True
    End Function

    ''' <summary>Parts list of an ERP article in the order of its positions: part number and quantity.</summary>
    Private Function BGWUP_Artikel_Stueckliste(ArtNr As String) As List(Of KeyValuePair(Of String, Double))
        Dim Teile As New List(Of KeyValuePair(Of String, Double))
        BGWUP_Artikel_Bereich(BPArtikelStueckliste, "ArtNr", ArtNr)
        With BPArtikelStueckliste
            Do While Not .Eof
                Teile.Add(New KeyValuePair(Of String, Double)(StringNOTDBNull(.Fields("SlArtNr").Text, "").Trim, DoubleNOTDBNull(.Fields("Mge").Value, 1)))
                .Next()
            Loop
            .CancelRange()
        End With
        Return Teile
    End Function

    ''' <summary>
    ''' The bundle part of the article upload, once the run's articles are in the shop. A bundle is shown at
    ''' the shop article of the top part of its parts list (limited to that detail), the other parts are its
    ''' articles. SCSW_BUNDLERABTYPE gives "abs" (the bundle article's price of each price group is the bundle
    ''' price) or "pro" (its discount percent of scale 0 is the bundle's discount); SCSW_BUNDLESELEKTIERBAR True
    ''' makes it a selectable bundle (bundle_type 2), else a normal one (1). A bundle with the same order
    ''' number in the shop is updated.
    ''' </summary>
    Private Sub BGWUP_Artikel_Bundles(SWDetails As Dictionary(Of Long, Long), selFeldinSWID As String)
        If BundleArtikel.Count = 0 Then Exit Sub
        Dim FxRabTyp As String = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='SCSW_BUNDLERABTYPE' and Zieltabelle='s_articles_bundles';", "", Nothing)
        Dim FxSelektierbar As String = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='SCSW_BUNDLESELEKTIERBAR' and Zieltabelle='s_articles_bundles';", "", Nothing)
        FBFillDataset("BUNDLEPREISE", 97, "", "Select PREISGRUPPE, FELDNAME, FELDZUWEISUNG from Feldzuweisungen where Zieltabelle='s_articles_prices' and (Feldname='swprice' or Feldname='swpricepercent0') and Feldzuweisung<>'' and UPPER(INAKTIV)<>'TRUE';", "", Nothing, Nothing)
        Dim SWBundles As New Dictionary(Of String, Long)(StringComparer.OrdinalIgnoreCase)
        MySQLFillDataset("s_articles_bundles_ids", 471, "", "Select id,ordernumber from s_articles_bundles;", "")
        For Each Dr As DataRow In MySQLDataset.Tables("s_articles_bundles_ids").Rows
            SWBundles(StringNOTDBNull(Dr("ordernumber"), "")) = LongNotDBNull(Dr("id"), 0)
        Next
        Dim Kundengruppen As New Dictionary(Of String, Long)(StringComparer.OrdinalIgnoreCase)
        MySQLFillDataset("s_core_customergroups_ids", 472, "", "Select id,groupkey from s_core_customergroups;", "")
        For Each Dr As DataRow In MySQLDataset.Tables("s_core_customergroups_ids").Rows
            Kundengruppen(StringNOTDBNull(Dr("groupkey"), "")) = LongNotDBNull(Dr("id"), 0)
        Next

        For Each ArtNr As String In BundleArtikel
            'Die Artikel der Stückliste (articledetailsID im Selektionsfeld) müssen im Shop sein
            Dim Teile As List(Of KeyValuePair(Of String, Double)) = BGWUP_Artikel_Stueckliste(ArtNr)
            Dim Details As New List(Of Long)
            BPArtikel.Indices("Nr").Select()
            For Each Teil In Teile
                BPArtikel.SetKey()
                BPARTIKEL_ARTNR.AsString = Teil.Key
                Dim SWADID As Long = If(BPArtikel.GotoKey, LongNotDBNull(BPArtikel.Fields(selFeldinSWID).Value, 0), 0)
                If SWDetails.ContainsKey(SWADID) Then Details.Add(SWADID)
            Next
            If Details.Count < Teile.Count Then
                Protokoll.WriteErrorEntry("Bundle " & ArtNr & ": nicht alle Artikel der Stückliste sind im Shop - das Bundle wird nicht übertragen.")
                Continue For
            End If
            BPArtikel.SetKey()
            BPARTIKEL_ARTNR.AsString = ArtNr
            BPArtikel.GotoKey()
            LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, Nothing, False, SCSWFlexLizenz.ModulGeschwindigkeit)
            Dim RabTyp As String = StringNOTDBNull(BGWUP_Artikel_Wert(FxRabTyp), "").Trim.ToLower
            If RabTyp <> "abs" AndAlso RabTyp <> "pro" Then
                Protokoll.WriteErrorEntry("Bundle " & ArtNr & ": der Rabatt-Typ (" & FxRabTyp & ") ergibt '" & RabTyp & "' - nur 'abs' oder 'pro' sind zugelassen.")
                Continue For
            End If
            Dim htBundle As New Hashtable From {{"articleID", SWDetails(Details(0))}, {"name", ArtNr}, {"ordernumber", ArtNr}, {"active", 1}, {"rab_type", RabTyp},
                                                {"bundle_type", If(StringNOTDBNull(BGWUP_Artikel_Wert(FxSelektierbar), "").ToUpper = "TRUE", 2, 1)}}
            Dim BundleID As Long
            If SWBundles.TryGetValue(ArtNr, BundleID) Then
                If MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_articles_bundles", htBundle, " where id=" & BundleID.ToString & ";") <> -1 Then Continue For
            Else
                htBundle("datum") = Now
                BundleID = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_articles_bundles", htBundle, "")
                If BundleID <= 0 Then Continue For
            End If
            For Each Tabelle As String In {"s_articles_bundles_articles", "s_articles_bundles_prices", "s_articles_bundles_stint"}
                BGWUP_Artikel_MySQL("Delete from " & Tabelle & " where bundle_id=@P0;", BundleID)
            Next
            BGWUP_Artikel_MySQL("Insert into s_articles_bundles_stint (bundle_id,article_detail_id) values (@P0,@P1);", BundleID, Details(0))
            For i As Integer = 1 To Details.Count - 1
                BGWUP_Artikel_MySQL("Insert into s_articles_bundles_articles (bundle_id,article_detail_id,quantity,position) values (@P0,@P1,@P2,@P3);", BundleID, Details(i), CInt(Teile(i).Value), i)
            Next
            For Each Dr As DataRow In FBDataset.Tables("BUNDLEPREISE").Rows
                If Not Dr("FELDNAME").ToString.Equals(If(RabTyp = "abs", "swprice", "swpricepercent0"), StringComparison.OrdinalIgnoreCase) OrElse Not Kundengruppen.ContainsKey(Dr("PREISGRUPPE").ToString) Then Continue For
                BGWUP_Artikel_MySQL("Insert into s_articles_bundles_prices (bundle_id,customer_group_id,price) values (@P0,@P1,@P2);", BundleID, Kundengruppen(Dr("PREISGRUPPE").ToString), DoubleNOTDBNull(BGWUP_Artikel_Wert(Dr("FELDZUWEISUNG").ToString), 0))
            Next
            Protokoll.WriteEntryProcedure("Bundle " & ArtNr & " (" & RabTyp & ") beim Artikel " & Teile(0).Key & " übertragen (Bundle-ID " & BundleID.ToString & ")", 10)
        Next
        BundleArtikel.Clear()
    End Sub
#End Region

End Class
