Imports System.Windows.Forms
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports Xunit
Imports ObveZo.My.MyProject

''' <summary>
''' The sync window (FrmAbgleich), opened as the main menu's Abgleichen opens it behind the licence
''' check, with the settings that the precheck and the settings pages leave behind.
''' </summary>
Public Class AbgleichTests
    ''' <summary>
    ''' This is the one sync window shared by every test of the class. Oeffnen builds it only when
    ''' it is missing or disposed, so tests reuse the same instance and whatever state it holds.
    ''' </summary>
    Private Shared Fenster As ObveZo.FrmAbgleich
    ''' <summary>
    ''' Source of the random numbers that give each test's articles, addresses and orders their own
    ''' keys, so repeated runs against the same databases don't collide.
    ''' </summary>
    Private Shared ReadOnly Zufall As New Random

    ''' <summary>
    ''' Brings the program, its settings and the sync window into the state every test expects, and
    ''' returns the window; each test calls it first.
    ''' </summary>
    Private Shared Function Oeffnen() As ObveZo.FrmAbgleich
        Programm.Starten()
        ' Categories in the ERP go to the shop with a name, whichever test makes the first run.
        Zuweisen("s_categories", "description", "STRING", "ARTIKELKATEGORIEN.Bez", "ARTIKELKATEGORIEN")
        ' Active is a constant formula, so every uploaded category is active.
        Zuweisen("s_categories", "active", "INTEGER", "1", "ARTIKELKATEGORIEN")
        Return Ausfuehren(Function()
                              FBSetProgrammParameter("APIPassword", FBProgramParameterType.PASSWORD, "standin-api-key")
                              FBSetProgrammParameter("FTPPASSWORD", FBProgramParameterType.PASSWORD, "shopftp")
                              For Each p In {"PRECHECKOK=True", "AutoCloseMessageBox=1", "BPARTSelFeld_SCSWWSHOPID=SEL28", "BPARTKATSelFeld_SCSWWSHOPID=SEL17",
                                             "FTPHOSTNAME=127.0.0.1", "FTPUSERID=shopftp", "FTPROOTFOLDER=", "FTPPORT=21", "FTPSSL=ohne",
                                             "UseAPIMedienViaFTP=False", "UseAPI=False", "FTPUseQueue=True", "NOTSTOPMELDUNG=", "SYNCUPLOADKENNWORT=", "SyncBestellungenKennwort=",
                                             "BPAnspSelFeld_RE=SEL11", "BPAnspSelFeld_LI=SEL12", "BPADRSELFELD=SEL2", "BPVPOSelFeld_WSHOPID=SEL2", "VorgangBuchen=True",
                                             "BestellungBedingungBestellstatus=BSTSTAT0", "BestellungBedingungZahlstatus=ZAHLSTAT17", "BPAdrNR_Neu_ab=70000",
                                             "Uhrzeit_Bestellstatus_von=0", "Uhrzeit_Bestellstatus_bis=24",
                                             "Versandstatus_uebermitteln=True", "VersandVorgangartArchiv=3", "Uhrzeit_Versand_von=0", "Uhrzeit_Versand_bis=24",
                                             "Uhrzeit_Bezahlstatus_von=0", "Uhrzeit_Bezahlstatus_bis=24", "NOSYNCBEZAHLSTATUS=False", "INTERVALLDBSYNCTAGE=0"}
                                  ' Each entry is name=value split at "=", and every value is
                                  ' stored as STRING. For example, "BPAdrNR_Neu_ab=70000" stores
                                  ' 70000 under BPAdrNR_Neu_ab, while "FTPROOTFOLDER=" stores an
                                  ' empty value.
                                  FBSetProgrammParameter(p.Split("="c)(0), FBProgramParameterType.STRING, p.Split("="c)(1))
                              Next
                              Check_SCSWFlex_Table()
                              FTPBPQueueCheckTable()
                              ' The cached parameter values are cleared after all the writes, so
                              ' the program picks up the settings just stored.
                              FBHashProgrammParameter.Clear()
                              ' The window is built once and kept for later tests; a closed window
                              ' counts as missing and is built anew.
                              If Fenster Is Nothing OrElse Fenster.IsDisposed Then
                                  ' As ToolStripMenuItemAbgleichen_Click past its licence check.
                                  Forms.FrmHauptForm.MenueDarstellung(False)
                                  ' The window is embedded borderless inside the main form as a
                                  ' child, not shown as a separate top-level window.
                                  Fenster = New ObveZo.FrmAbgleich With {.TopLevel = False, .Parent = Forms.FrmHauptForm, .FormBorderStyle = FormBorderStyle.None}
                                  Fenster.Show()
                              End If
                              ' AnzeigeFormular is set again even when the window is reused,
                              ' because Adresse_hochladen points it to another window and back.
                              AnzeigeFormular = Fenster
                              Return Fenster
                          End Function)
    End Function

    ''' <summary>
    ''' Joins the EREIGNIS column of the given sync's status table, one event per line. Assertions
    ''' use it as their failure message, so a failed sync shows its own log.
    ''' </summary>
    Private Shared Function Status(Tabelle As String) As String
        Return Ausfuehren(Function() String.Join(vbLf, DGVStatusDataset.Tables(Tabelle).Rows.Cast(Of DataRow).Select(Function(r) r("EREIGNIS").ToString)))
    End Function

    ''' <summary>Sets a field assignment as the settings page stores it (formula and the identifiers it uses).</summary>
    Private Shared Sub Zuweisen(Ziel As String, Feld As String, Typ As String, Formel As String, Optional Quelle As String = "ARTIKEL", Optional Preisgruppe As String = "", Optional Richtung As String = "UP")
        Ausfuehren(Sub()
                       ' Update or insert matching on field, target table, source table and price
                       ' group lets a test repeat an assignment: the formula of the existing row
                       ' is replaced and no second row is added.
                       Using cmd As New FbCommand("update or insert into FELDZUWEISUNGEN (FELDNAME,FELDTYP,QUELLTABELLE,ZIELTABELLE,FELDZUWEISUNG,USEDIDENTIFIERS,PREISGRUPPE,UPORDOWN,INAKTIV,INVISIBLE) values (@F,@T,@Q,@Z,@X,@U,@P,@R,false,0) matching (FELDNAME,ZIELTABELLE,QUELLTABELLE,PREISGRUPPE)")
                           ' Parameters are laid out as name/value pairs and added two at a time
                           ' below. An empty price group is stored as NULL rather than empty text,
                           ' and USEDIDENTIFIERS holds what LL19 lists as the identifiers used in
                           ' the formula.
                           Dim w = {"@F", Feld, "@T", Typ, "@Q", Quelle, "@Z", Ziel, "@X", Formel, "@U", LL19.LL_Get_UsedIdentifierslist(Formel), "@P", If(Preisgruppe = "", CObj(DBNull.Value), Preisgruppe), "@R", Richtung}
                           For i = 0 To w.Length - 1 Step 2
                               cmd.Parameters.AddWithValue(w(i), w(i + 1))
                           Next
                           Assert.True(FBExecuteQueryWithParameter(cmd).Result)
                       End Using
                   End Sub)
    End Sub

    ''' <summary>First value of a query on the shop database; for an insert the new id.</summary>
    Private Shared Function Shop(SQL As String, ParamArray Werte() As Object) As Object
        ' Each query opens a new connection, so calls don't share a session and each one reads the
        ' shop as it stands at that moment.
        Using con As New MySqlConnection("server=127.0.0.1;uid=shop;pwd=shop;database=shopware"), cmd As New MySqlCommand(SQL, con)
            For i = 0 To Werte.Length - 1
                ' Values are bound in order as @p0, @p1 and so on, and a query may use one of them
                ' twice; for example, @p1 fills both customernumber and lastname in the order
                ' test.
                cmd.Parameters.AddWithValue("@p" & i, Werte(i))
            Next
            con.Open()
            ' Inserts are recognised only by their lowercase leading text and return
            ' LastInsertedId, the id of the new row. Every other statement, updates and deletes
            ' included, returns the first column of the first row, or Nothing when no row comes
            ' back.
            If SQL.StartsWith("insert") Then cmd.ExecuteNonQuery() : Return cmd.LastInsertedId
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Appends a record to an ERP table through a cursor of its own.</summary>
    Private Shared Sub Erp(Tabelle As String, Felder As Dictionary(Of String, Object))
        Ausfuehren(Sub()
                       ' Each call creates a dataset of its own from the table's info, so records
                       ' appended here don't move a cursor that the program holds.
                       Dim ds = BPapp.DataSetInfos.Item(Tabelle).CreateDataSet()
                       ds.Append()
                       For Each f In Felder
                           ds.Fields(f.Key).Value = f.Value
                       Next
                       ds.Post()
                   End Sub)
    End Sub

    ''' <summary>Changes an ERP article's sales price, as the user does in the ERP.</summary>
    Private Shared Sub Preis_aendern(ArtNr As String, Vk As Double)
        Ausfuehren(Sub()
                       Dim ds = BPapp.DataSetInfos.Item("Artikel").CreateDataSet()
                       ' Selects the Nr index, enters key mode and sets ArtNr as the search key;
                       ' GotoKey must then find the article, or the test fails.
                       ds.Indices("Nr").Select() : ds.SetKey() : ds.Fields("ArtNr").Value = ArtNr
                       Assert.True(ds.GotoKey())
                       ds.Edit() : ds.Fields("Vk").Value = Vk : ds.Post()
                   End Sub)
    End Sub

    ''' <summary>
    ''' An ERP article with category, image and price reaches the shop; a price change and a stock
    ''' booking then update that same detail.
    ''' </summary>
    <Fact>
    Public Sub Artikel_und_Kategorie_hochladen_dann_Preis_aendern()
        Dim f = Oeffnen()
        Dim KatNr = Zufall.Next(10000, 99999), ArtNr = "T3-" & KatNr.ToString
        Zuweisen("s_articles", "name", "STRING", "ARTIKEL.Bez")
        Zuweisen("s_articles", "active", "INTEGER", "1")
        Zuweisen("s_articles", "taxID", "INTEGER", "1")
        ' The image formula is the text (BLOB) followed by the article number, and the media check
        ' below expects the media name to equal ArtNr.
        Zuweisen("s_articles", "SCSW_BILD1", "STRING", """(BLOB)""+ARTIKEL.ArtNr")
        Zuweisen("s_articles_details", "active", "INTEGER", "1")
        ' Each entry is field|type|formula for price group EK: the price comes from Vk, runs from
        ' quantity 1 to "beliebig", and has 0 as its percentage and pseudo price.
        For Each p In {"swprice|DOUBLE|ARTIKEL.Vk", "swpricefrom|INTEGER|1", "swpriceto|STRING|""beliebig""", "swpricepercent|DOUBLE|0", "swpricepseudo|DOUBLE|0"}
            Zuweisen("s_articles_prices", p.Split("|"c)(0), p.Split("|"c)(1), p.Split("|"c)(2), "ARTIKEL", "EK")
        Next
        ' GetTempFileName creates an empty file, and the image is saved under that name with .png
        ' appended, so it is a separate file.
        Dim Bild = IO.Path.GetTempFileName() & ".png"
        Using b As New Drawing.Bitmap(4, 4)
            b.Save(Bild, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' The category hangs under parent 1 with a text path and a number path, and the next
        ' record links it to the article.
        Erp("Artikelkategorien", New Dictionary(Of String, Object) From {{"Nr", KatNr}, {"ParentNr", 1}, {"Bez", "Kat " & ArtNr}, {"BazPath", "Shop\" & ArtNr}, {"NRPath", "1\" & KatNr}})
        Erp("ArtikelkategorienZO", New Dictionary(Of String, Object) From {{"ArtNr", ArtNr}, {"KatNr", KatNr}})
        Ausfuehren(Sub()
                       Dim ds = BPapp.DataSetInfos.Item("Artikel").CreateDataSet()
                       ds.Append()
                       ds.Fields("ArtNr").Value = ArtNr : ds.Fields("Bez").Value = "Becher " & ArtNr : ds.Fields("Vk").Value = 12.5
                       ds.Fields("WShopKZ").Value = True : ds.Fields("StSchl").Value = 1 : ds.Fields("Einh").Value = "Stk"
                       ' The image is loaded through the field's image edit object, not assigned
                       ' as a value.
                       CType(ds.Fields("Bild").GetEditObject(BpNT.EditTyp.etImage), BpNT.IAutoImage).LoadFromFile(Bild)
                       ds.Post()
                   End Sub)

        ' The assertions that follow read the shop as soon as the click returns.
        Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
        Dim Detail = Shop("select id from s_articles_details where ordernumber=@p0", ArtNr)
        Assert.True(Detail IsNot Nothing, Status("ARTIKEL"))
        Dim Artikel = CLng(Shop("select articleID from s_articles_details where id=@p0", Detail))
        Assert.Equal("Becher " & ArtNr, Shop("select name from s_articles where id=@p0", Artikel))
        Assert.Equal(12.5, CDbl(Shop("select price from s_articles_prices where articledetailsID=@p0 and pricegroup='EK'", Detail)))
        Assert.Equal("Kat " & ArtNr, Shop("select c.description from s_articles_categories ac join s_categories c on c.id=ac.categoryID where ac.articleID=@p0", Artikel))
        Assert.Equal(ArtNr, Shop("select m.name from s_articles_img i join s_media m on m.id=i.media_id where i.articleID=@p0", Artikel))
        ' The image waits in the FTP queue until the queue's timer uploads it.
        Assert.True(Warten(Function() IO.Directory.Exists("/srv/shopftp/media") AndAlso IO.Directory.GetFiles("/srv/shopftp/media", ArtNr & ".png", IO.SearchOption.AllDirectories).Length = 1, 30), "Das Bild kommt nicht per FTP an.")

        ' The second run brings a changed price and a new stock assignment, and both must land on
        ' the existing detail.
        Preis_aendern(ArtNr, 15)
        ' A stock change in the main warehouse goes to the shop with the next run.
        Zuweisen("s_articles_details", "instock", "INTEGER", "ARTIKEL_LAGER_1.Mge")
        ' Books 7 pieces into warehouse 1, the warehouse that the instock formula reads.
        Erp("Lager", New Dictionary(Of String, Object) From {{"ArtNr", ArtNr}, {"LagNr", "1"}, {"Mge", 7}, {"Dat", Now}})
        Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
        ' A single detail with this order number shows that the second run updated the article
        ' rather than inserting it again.
        Assert.Equal(1L, CLng(Shop("select count(*) from s_articles_details where ordernumber=@p0", ArtNr)))
        Assert.Equal(15.0, CDbl(Shop("select price from s_articles_prices where articledetailsID=@p0 and pricegroup='EK'", Detail)))
        Assert.Equal(7, CInt(Shop("select instock from s_articles_details where id=@p0", Detail)))
    End Sub

    ''' <summary>Rows of an ERP table as its file holds them.</summary>
    Private Shared Function ErpDatei(Tabelle As String) As DataRow()
        Dim d As New DataSet
        ' Reads the table's XML file from BPNT_DATA, or from BpNTDaten under HOME when that is
        ' unset, inside its Demo folder. It checks what the ERP stored on disk.
        d.ReadXml(IO.Path.Combine(If(Environment.GetEnvironmentVariable("BPNT_DATA"), IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "BpNTDaten")), "Demo", Tabelle & ".xml"))
        ' Select with no filter returns every row of the first table.
        Return d.Tables(0).Select()
    End Function

    ''' <summary>The address and order assignments that the order download reads.</summary>
    Private Shared Sub Bestellzuweisungen()
        ' Each entry is table|field|type|formula, with source SHOPWARE and direction DOWN, so
        ' these assignments feed the download into the ERP. Land is the constant 49 and ART the
        ' constant 2.
        For Each z In {"ADRESSE|Na1|STRING|suser.suseraddresses_lastname", "ADRESSE|Suchbeg|STRING|suser.suseraddresses_lastname",
                       "ANSCHRIFT|Na1|STRING|suser.suseraddresses_lastname", "ANSCHRIFT|Str|STRING|suser.suseraddresses_street",
                       "ANSCHRIFT|PLZ|STRING|suser.suseraddresses_zipcode", "ANSCHRIFT|Ort|STRING|suser.suseraddresses_city", "ANSCHRIFT|Land|INTEGER|49",
                       "ANSPRECHPARTNER|NNa|STRING|suser.suser_lastname", "ANSPRECHPARTNER|EMail1|STRING|suser.suser_email",
                       "VORGANG|ART|INTEGER|2", "VORGANG|WShopID|STRING|sorder.sorder_id",
                       "VORGANGPOSITION|MGE|DOUBLE|sorderdetails.sorderdetails_quantity", "VORGANGPOSITION|ARTNR|STRING|sorderdetails.sorderdetails_articleordernumber",
                       "VORGANGPOSITION|EPRNT|DOUBLE|sorderdetails.sorderdetails_price"}
            Dim t = z.Split("|"c)
            Zuweisen(t(0), t(1), t(2), t(3), "SHOPWARE", "", "DOWN")
        Next
    End Sub

    ''' <summary>
    ''' A shop order from a customer the ERP doesn't know yet is fetched and booked, and the
    ''' customer becomes a new ERP address.
    ''' </summary>
    <Fact>
    Public Sub Bestellung_mit_neuem_Kunden_abholen_und_buchen()
        Dim f = Oeffnen()
        Dim Nr = Zufall.Next(100000, 999999).ToString
        Bestellzuweisungen()
        Dim Kunde = Shop("insert into s_user (email, active, firstlogin, lastlogin, customernumber, firstname, lastname) values (@p0, 1, now(), now(), @p1, 'Erika', @p1)", "k" & Nr & "@example.com", "K" & Nr)
        Dim Anschrift = Shop("insert into s_user_addresses (user_id, firstname, lastname, street, zipcode, city, country_id) values (@p0, 'Erika', @p1, 'Ring 5', '12345', 'Neustadt', 2)", Kunde, "K" & Nr)
        Shop("update s_user set default_billing_address_id=@p1, default_shipping_address_id=@p1 where id=@p0", Kunde, Anschrift)
        ' Status 0 and cleared 17 are chosen to match the download conditions BSTSTAT0 and
        ' ZAHLSTAT17 set in Oeffnen.
        Dim Bestellung = Shop("insert into s_order (ordernumber, userID, invoice_amount, invoice_amount_net, ordertime, status, cleared, paymentID) values (@p0, @p1, 19.8, 16.64, now(), 0, 17, 5)", Nr, Kunde)
        For Each t In {"billing", "shipping"}
            Shop("insert into s_order_" & t & "address (userID, orderID, firstname, lastname, street, zipcode, city, countryID) values (@p0, @p1, 'Erika', @p2, 'Ring 5', '12345', 'Neustadt', 2)", Kunde, Bestellung, "K" & Nr)
        Next
        ' One line of two pieces at 9.9, so the ERP position must carry article 1000 with quantity
        ' 2.
        Shop("insert into s_order_details (orderID, ordernumber, articleordernumber, price, quantity, name, taxID, tax_rate) values (@p0, @p1, '1000', 9.9, 2, 'Tasse weiß', 1, 19)", Bestellung, Nr)

        Ausfuehren(Sub() f.cmdSyncBestellungen.PerformClick())
        ' The ERP order is found by its WShopID, which is SCSW: followed by the shop order id.
        Dim Vorgang = ErpDatei("Vorgang").SingleOrDefault(Function(r) r("WShopID").ToString = "SCSW:" & Bestellung.ToString)
        Assert.True(Vorgang IsNot Nothing, Status("BESTELLUNGEN"))
        Dim Position = ErpDatei("VorgangPosition").Single(Function(r) r("BelegNr").ToString = Vorgang("BelegNr").ToString)
        Assert.Equal("1000", Position("ArtNr").ToString)
        Assert.Equal(2.0, CDbl(Position("Mge")))
        ' BuchKz True shows the order was booked, matching VorgangBuchen=True from Oeffnen.
        Assert.Equal("True", Vorgang("BuchKz").ToString)
        ' The new address is found through the order's AdrNr, and its Na1 must be the shop
        ' customer's last name, K followed by Nr.
        Assert.Equal("K" & Nr, ErpDatei("Adressen").Single(Function(r) r("AdrNr").ToString = Vorgang("AdrNr").ToString)("Na1").ToString)
    End Sub

    ''' <summary>Uploads a new ERP address released for the shop; the shop version picks the address worker (below 5.2: BGWUP_Adresse).</summary>
    <Theory, InlineData(5718), InlineData(5100)>
    Public Sub Adresse_hochladen(Version As Integer)
        Dim f = Oeffnen()
        ' Versions below 5200 take the older scheme, reading ADRESSEN_RE_ANSCHRIFT and writing
        ' s_user_billingaddress; other versions read ADRESSEN_ANSCHRIFT and write
        ' s_user_addresses. So 5718 takes the newer path and 5100 the older one.
        Dim AdrNr = Zufall.Next(80000, 99999).ToString, A = If(Version < 5200, "ADRESSEN_RE_ANSCHRIFT", "ADRESSEN_ANSCHRIFT"), Ziel = If(Version < 5200, "s_user_billingaddress", "s_user_addresses")
        ' The address condition reads WShopAdrKz, which is set on the address below; the contact
        ' condition 1=1 is always true.
        For Each z In {"allgemein|adresse_upload_bedingung|BOOLEAN|ADRESSEN.WShopAdrKz", "allgemein|ansprechpartner_upload_bedingung|BOOLEAN|1=1",
                       "s_user|email|STRING|" & A & "_ASP.EMail1", "s_user|customernumber|STRING|ADRESSEN.AdrNr", "s_user|firstname|STRING|""Max""", "s_user|salutation|STRING|""mr""", "s_user|lastname|STRING|" & A & "_ASP.NNa",
                       "s_user|password|STRING|""Willkommen1""",
                       Ziel & "|lastname|STRING|" & A & ".Na1", Ziel & "|street|STRING|" & A & ".Str", Ziel & "|zipcode|STRING|" & A & ".PLZ", Ziel & "|city|STRING|" & A & ".Ort",
                       Ziel & If(Version < 5200, "|countryID", "|country_id") & "|INTEGER|2"}
            Dim t = z.Split("|"c)
            Zuweisen(t(0), t(1), t(2), t(3), "ADRESSEN")
        Next
        ' ReAnsNr and LiAnsNr both point to postal address 1, which the next record creates as the
        ' standard billing and delivery address.
        Erp("Adressen", New Dictionary(Of String, Object) From {{"AdrNr", AdrNr}, {"Na1", "Firma " & AdrNr}, {"ReAnsNr", 1}, {"LiAnsNr", 1}, {"WShopAdrKz", True}})
        Erp("Anschriften", New Dictionary(Of String, Object) From {{"AdrNr", AdrNr}, {"AnsNr", 1}, {"Na1", "Firma " & AdrNr}, {"Str", "Gasse 1"}, {"PLZ", "10115"}, {"Ort", "Berlin"}, {"Land", 49}, {"StdReKz", True}, {"StdLiKz", True}})
        ' The contact's e-mail is how the shop user is found after the upload.
        Erp("Ansprechpartner", New Dictionary(Of String, Object) From {{"AdrNr", AdrNr}, {"AnsNr", 1}, {"AspNr", 1}, {"NNa", "Meier"}, {"EMail1", "a" & AdrNr & "@example.com"}, {"StdKz", True}})

        ' An older shop is read once when the window opens, as after a shop update.
        Dim Alt = SWVersionInteger
        ' A new window is made only when the requested version differs from the stored one.
        ' SWVersionInteger is set before that window is shown, and AnzeigeFormular points to it
        ' while the upload runs.
        Dim g = If(Version = Alt, f, Ausfuehren(Function()
                                                    SWVersionInteger = Version
                                                    Dim n As New ObveZo.FrmAbgleich With {.TopLevel = False, .Parent = Forms.FrmHauptForm}
                                                    AnzeigeFormular = n
                                                    n.Show()
                                                    Return n
                                                End Function))
        Try
            Ausfuehren(Sub() g.cmdSyncUpload.PerformClick())
        Finally
            ' Restores the version and, if a second window was made, closes it and points
            ' AnzeigeFormular back to the shared window, even after a failed upload.
            Ausfuehren(Sub()
                           SWVersionInteger = Alt
                           If g IsNot f Then g.Close() : AnzeigeFormular = f
                       End Sub)
        End Try
        Dim Kunde = Shop("select id from s_user where email=@p0", "a" & AdrNr & "@example.com")
        Assert.True(Kunde IsNot Nothing, Status("ARTIKEL"))
        Assert.Equal("Berlin", Shop(If(Version < 5200, "select city from s_user_billingaddress where userID=@p0", "select a.city from s_user u join s_user_addresses a on a.id=u.default_billing_address_id where u.id=@p0"), Kunde))
        ' The upload writes the shop user id back into the contact's SEL11, the field set as
        ' BPAnspSelFeld_RE in Oeffnen.
        Assert.Equal(CDbl(Kunde), CDbl(ErpDatei("Ansprechpartner").Single(Function(r) r("AdrNr").ToString = AdrNr)("SEL11")))
        ' The password encoder check runs only for the newer address scheme.
        If Version < 5200 Then Return

        ' The customer has since set a password in the shop (kept as bcrypt); the next upload of the changed
        ' address stores the MD5 hash of the assigned password, so the shop must read it as md5.
        Shop("update s_user set encoder='bcrypt' where id=@p0", Kunde)
        Ausfuehren(Sub()
                       Dim ds = BPapp.DataSetInfos.Item("Adressen").CreateDataSet()
                       ds.Indices("Nr").Select() : ds.SetKey() : ds.Fields("AdrNr").Value = AdrNr
                       Assert.True(ds.GotoKey())
                       ' Changing the phone number makes the address a changed one for the next
                       ' upload.
                       ds.Edit() : ds.Fields("Tel").Value = "030 " & AdrNr : ds.Post()
                   End Sub)
        ' This runs in the shared window, which is only reached for 5718, where no second window
        ' was made.
        Ausfuehren(Sub() f.cmdSyncUpload.PerformClick())
        Assert.Equal("md5", Shop("select encoder from s_user where id=@p0", Kunde))
    End Sub

    <Fact>
    Public Sub Versand_Bestell_und_Bezahlstatus_aus_dem_Archiv_in_den_Shop()
        ' The archived delivery note, the paid invoice and the shipment of an ERP order set the
        ' shop order's tracking code, payment status and order status.
        Dim f = Oeffnen()
        ' Order state rule as the settings page leaves it: an archived delivery note means "completely delivered" (7).
        ' The shop mails each new order and payment status; no check hours are saved, as after a fresh install.
        Ausfuehren(Sub()
                       AblaufBestellStatusCheck()
                       ' The rule for shop status 7 reads archived documents of kind 3, the kind
                       ' of the delivery note archived below.
                       Using cmd As New FbCommand("update ABLAUFBESTELLSTATUS set VAVART='3', INAKTIV=0, TRIGGERSTATUSBEDINGUNG='TRUE' where SHOPSTATUSID=7")
                           Assert.True(FBExecuteQueryWithParameter(cmd).Result)
                       End Using
                       ' The empty hour values replace the 0 to 24 set in Oeffnen, and the payment
                       ' trigger condition is set to TRUE; the cache is cleared afterwards so the
                       ' program reads the new values.
                       For Each p In {"TriggerBezahlStatusBedingung=TRUE", "Uhrzeit_Bestellstatus_von=", "Uhrzeit_Bestellstatus_bis=", "Uhrzeit_Versand_von=", "Uhrzeit_Versand_bis=", "Uhrzeit_Bezahlstatus_von=", "Uhrzeit_Bezahlstatus_bis="}
                           FBSetProgrammParameter(p.Split("="c)(0), FBProgramParameterType.STRING, p.Split("="c)(1))
                       Next
                       FBHashProgrammParameter.Clear()
                   End Sub)
        Dim Nr = Zufall.Next(100000, 999999).ToString
        Dim Kunde = Shop("insert into s_user (email, active, lastlogin, lastname) values (@p0, 1, now(), 'Versand')", "v" & Nr & "@example.com")
        ' The order starts at status 2 and cleared 17, so the expected 7 and 12 are both real
        ' changes.
        Dim Bestellung = Shop("insert into s_order (ordernumber, userID, invoice_amount, ordertime, status, cleared) values (@p0, @p1, 19.8, now(), 2, 17)", Nr, Kunde)
        ' The order came into the ERP earlier: delivery note and paid invoice are archived, the parcel is shipped.
        Shop("insert into scswflex (swtable, swid, swreffieldname, swrefid, screference) values ('s_order', @p0, 'orderid', @p0, @p1)", Bestellung, "A" & Nr)
        ' Kind 3 makes the delivery note A plus Nr and kind 70 the invoice R plus Nr. Both carry
        ' the order's WShopID, with 19.8 paid of 19.8.
        For Each Art In {3, 70}
            Erp("VorgangArchiv", New Dictionary(Of String, Object) From {{"BelegNr", If(Art = 3, "A", "R") & Nr}, {"Art", Art}, {"WShopID", "SCSW:" & Bestellung.ToString}, {"GPreisBt", 19.8}, {"KdBezBet", 19.8}, {"RBetPrNaKz", True}})
        Next
        ' The shipment record of the delivery note holds the parcel number that must become the
        ' tracking code.
        Erp("VersandArchiv", New Dictionary(Of String, Object) From {{"BelegNr", "A" & Nr}, {"PktNr", "PKT" & Nr}})

        Ausfuehren(Sub() f.cmdSyncBestellungen.PerformClick())
        Assert.True("PKT" & Nr = Shop("select trackingcode from s_order where id=@p0", Bestellung).ToString, Status("BESTELLUNGEN"))
        Assert.Equal(12, CInt(Shop("select cleared from s_order where id=@p0", Bestellung)))
        Assert.Equal(7, CInt(Shop("select status from s_order where id=@p0", Bestellung)))
        ' The customer gets the shop's mail of each new status ("Der Status Ihrer Bestellung ... ist jetzt: <Status>").
        Dim Mails = IO.Directory.GetFiles("/tmp/ObveZoMails/new").Select(Function(d) IO.File.ReadAllText(d)).Where(Function(t) t.Contains("To: v" & Nr & "@example.com")) _
                      .Select(Function(t) System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(t.Split({vbLf & vbLf}, 2, StringSplitOptions.None)(1))).Split(":"c).Last.Trim)
        ' Mail files are picked by recipient. Each body after the first blank line is
        ' Base64-decoded, and the text after its last colon is taken as the status name. Sorted,
        ' the two must be exactly the delivery status and the payment status.
        Assert.Equal({"Komplett ausgeliefert", "Komplett bezahlt"}, Mails.OrderBy(Function(m) m))
    End Sub

    <Fact>
    Public Sub Adressdublette_im_Dialog_als_Ansprechpartner_zuweisen()
        ' A new shop customer at the same place as an existing ERP address is held back by the
        ' duplicate check, and the duplicate dialog then adds the customer to that address as a
        ' contact.
        Dim f = Oeffnen()
        Dim Nr = Zufall.Next(100000, 999999).ToString
        Bestellzuweisungen()
        ' An ERP address at the same place as the new shop customer.
        Erp("Adressen", New Dictionary(Of String, Object) From {{"AdrNr", Nr}, {"Na1", "Alt " & Nr}, {"ReAnsNr", 1}, {"LiAnsNr", 1}})
        Erp("Anschriften", New Dictionary(Of String, Object) From {{"AdrNr", Nr}, {"AnsNr", 1}, {"Na1", "Alt " & Nr}, {"Str", "Allee " & Nr}, {"PLZ", "54321"}, {"Ort", "Dorf"}, {"Land", 49}})
        Dim Kunde = Shop("insert into s_user (email, active, lastlogin, lastname) values (@p0, 1, now(), 'Neu')", "d" & Nr & "@example.com")
        Dim Anschrift = Shop("insert into s_user_addresses (user_id, firstname, lastname, street, zipcode, city, country_id) values (@p0, 'Eva', 'Neu', @p1, '54321', 'Dorf', 2)", Kunde, "Allee " & Nr)
        Shop("update s_user set default_billing_address_id=@p1, default_shipping_address_id=@p1 where id=@p0", Kunde, Anschrift)
        Shop("insert into s_order (ordernumber, userID, invoice_amount, ordertime, status, cleared) values (@p0, @p1, 9.9, now(), 0, 17)", Nr, Kunde)
        Ausfuehren(Sub()
                       ' The duplicate check is on only for this one download and is switched off
                       ' in the same call, with the cache cleared after each change, so other
                       ' tests run without it.
                       FBSetProgrammParameter("DublettenCheckAktiv", FBProgramParameterType.BOOLEAN, True)
                       FBHashProgrammParameter.Clear()
                       f.cmdSyncBestellungen.PerformClick()
                       FBSetProgrammParameter("DublettenCheckAktiv", FBProgramParameterType.BOOLEAN, False)
                       FBHashProgrammParameter.Clear()
                   End Sub)
        ' After the download no contact carries the shop user id yet.
        Assert.DoesNotContain(ErpDatei("Ansprechpartner"), Function(r) r("SEL11").ToString = Kunde.ToString)

        ' The user picks the shop customer and the ERP address and adds the customer as a contact there.
        Ausfuehren(Sub()
                       f.cmdAdrDublette.PerformClick()
                       Dim d = Forms.FrmAdressDubletten
                       ' The labels are filled as the user's picks would fill them: the shop user
                       ' id, and the address number followed by /1.
                       d.lblSWUserID.Text = Kunde.ToString
                       d.BPAdressen_holen()
                       d.lblBPAdrNr.Text = Nr & "/1"
                       ' Antwort is Yes while cmdNeuerAsp runs and is set back to OK afterwards
                       ' for later message boxes.
                       Antwort = DialogResult.Yes
                       d.cmdNeuerAsp.PerformClick()
                       Antwort = DialogResult.OK
                       d.Close()
                   End Sub)
        ' Exactly one contact of the ERP address now carries the shop user id in SEL11.
        Assert.Equal(Kunde.ToString, ErpDatei("Ansprechpartner").Single(Function(r) r("AdrNr").ToString = Nr)("SEL11").ToString)
    End Sub
End Class
