Partial Public Class FrmAbgleich

#Region "Artikel hochladen: Varianten"
    ''' <summary>Main article number (SCSW_VARHAUPTARTIKELNUMMER) of the variant being uploaded; "" for any other article.</summary>
    Private BGWUP_Artikel_HauptNr As String = ""

    ''' <summary>
    ''' Before the article is written: a main article (SCSW_VARISTHAUPTARTIKEL) gets no detail of its
    ''' own, its variants make the shop article, so True skips it. A variant (SCSW_VARISTVARIANTE) gets
    ''' kind 1 as the standard variant (SCSW_VARISTSTANDARD), else 2, and in SWAID the shop article
    ''' that an earlier variant of its main article made (scswflex HAUPTARTIKEL); 0 makes a new one.
    ''' </summary>
    Private Function BGWUP_Artikel_Variante(htSCSW As Hashtable, htDetails As Hashtable, ArtNr As String, ByRef SWAID As Long) As Boolean
        SWAID = 0
        BGWUP_Artikel_HauptNr = ""
        If BooleanNotDBnull(htSCSW("SCSW_VARISTHAUPTARTIKEL"), False) Then
            Protokoll.WriteEntryProcedure("Der Hauptartikel " & ArtNr & " kommt mit seinen Varianten in den Shop.", 10)
            Return True
        End If
        If Not BooleanNotDBnull(htSCSW("SCSW_VARISTVARIANTE"), False) Then Return False
        BGWUP_Artikel_HauptNr = StringNOTDBNull(htSCSW("SCSW_VARHAUPTARTIKELNUMMER"), "").Trim
        htDetails("kind") = If(BooleanNotDBnull(htSCSW("SCSW_VARISTSTANDARD"), False), 1, 2)
        ' The value of the parameterized query is kept in a variable of the shop connection.
        BGWUP_Artikel_MySQL("Set @SCSWHAUPTARTIKEL=(Select f.swaid from scswflex f join s_articles a on a.id=f.swaid where f.swreffieldname='HAUPTARTIKEL' and f.screference=@P0 limit 1);", BGWUP_Artikel_HauptNr)
        SWAID = MySQLGetIDVALUE("Select @SCSWHAUPTARTIKEL;")
        Return False
    End Function

    ''' <summary>
    ''' After the variant's detail is written: links the main article number to the shop article,
    ''' gives the article its configurator set (type from SCSW_VARDARSTELLUNG), the set a group per
    ''' SCSW_VARAUSPRAEGUNG1-10 and an option per SCSW_VARVARIANTE1-10 (positions from the _POS
    ''' assignments) with their translations per subshop, the detail its options, and makes the
    ''' standard variant the main detail.
    ''' </summary>
    Private Sub BGWUP_Artikel_Konfigurator(htSCSW As Hashtable, SWAID As Long, SWADID As Long, subShopIDs As List(Of Long))
        If BGWUP_Artikel_HauptNr = "" Then Exit Sub
        BGWUP_Artikel_MySQL("Delete from scswflex where swreffieldname='HAUPTARTIKEL' and screference=@P0;", BGWUP_Artikel_HauptNr)
        BGWUP_Artikel_MySQL("Insert into scswflex (swtable,screference,swaid,swreffieldname,swrefid) values ('s_articles',@P0,@P1,'HAUPTARTIKEL',0);", BGWUP_Artikel_HauptNr, SWAID)
        ' LAST_INSERT_ID(id) hands back the id of an existing row as the insert id.
        BGWUP_Artikel_MySQL("Insert into s_article_configurator_sets (name,public,type) values (@P0,0,@P1) on duplicate key update type=@P1,id=LAST_INSERT_ID(id);", "Set-" & BGWUP_Artikel_HauptNr, IntegerNotDBNull(htSCSW("SCSW_VARDARSTELLUNG"), 0))
        Dim SetID As Long = MYSQL_LastInsertedId
        BGWUP_Artikel_MySQL("Update s_articles set configurator_set_id=@P0 where id=@P1;", SetID, SWAID)
        BGWUP_Artikel_MySQL("Delete from s_article_configurator_option_relations where article_id=@P0;", SWADID)
        For i As Integer = 1 To 10
            Dim Gruppe As String = StringNOTDBNull(htSCSW("SCSW_VARAUSPRAEGUNG" & i.ToString), "").Trim
            Dim Wert As String = StringNOTDBNull(htSCSW("SCSW_VARVARIANTE" & i.ToString), "").Trim
            If Gruppe = "" OrElse Wert = "" Then Continue For
            BGWUP_Artikel_MySQL("Insert into s_article_configurator_groups (name,position) values (@P0,@P1) on duplicate key update position=@P1,id=LAST_INSERT_ID(id);", Gruppe, IntegerNotDBNull(htSCSW("SCSW_VARAUSPRAEGUNG_POS" & i.ToString), i))
            Dim GruppeID As Long = MYSQL_LastInsertedId
            BGWUP_Artikel_MySQL("Insert into s_article_configurator_options (group_id,name,position) values (@P0,@P1,@P2) on duplicate key update position=@P2,id=LAST_INSERT_ID(id);", GruppeID, Wert, IntegerNotDBNull(htSCSW("SCSW_VARVARIANTE_POS" & i.ToString), 0))
            Dim OptionID As Long = MYSQL_LastInsertedId
            BGWUP_Artikel_MySQL("Insert ignore into s_article_configurator_set_group_relations (set_id,group_id) values (@P0,@P1);", SetID, GruppeID)
            BGWUP_Artikel_MySQL("Insert ignore into s_article_configurator_set_option_relations (set_id,option_id) values (@P0,@P1);", SetID, OptionID)
            BGWUP_Artikel_MySQL("Insert ignore into s_article_configurator_option_relations (article_id,option_id) values (@P0,@P1);", SWADID, OptionID)
            For Each intSubShopID As Long In subShopIDs
                Dim Übersetzung As String = HashGetSWArticleConfiguratorgroupTranslation(i, CInt(intSubShopID))
                If Übersetzung <> "" Then SetSCoreTranslation(GruppeID, "configuratorgroup", intSubShopID.ToString, New Hashtable From {{"name", Übersetzung}})
                Übersetzung = HashGetSWArticleConfiguratorOptionTranslation(i, CInt(intSubShopID))
                If Übersetzung <> "" Then SetSCoreTranslation(OptionID, "configuratoroption", intSubShopID.ToString, New Hashtable From {{"name", Übersetzung}})
            Next
        Next
        If BooleanNotDBnull(htSCSW("SCSW_VARISTSTANDARD"), False) Then BGWUP_Artikel_MySQL("Update s_articles_details set kind=2 where articleID=@P0 and id<>@P1;", SWAID, SWADID)
        BGWUP_Artikel_MySQL("Update s_articles set main_detail_id=ifnull((Select id from s_articles_details where articleID=@P0 and kind=1 limit 1),@P1) where id=@P0;", SWAID, SWADID)
    End Sub
#End Region

End Class
