Imports System.IO
Imports System.Drawing
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit
Imports ObveZo.My.MyProject

Public Class EinstellungenTests
    ''' <summary>Opens the settings from the main menu (the ERP stand-in's user is no supervisor, so NoSuperVisorNeeded is set).</summary>
    Private Shared Function Einstellungen() As ObveZo.FrmEinstAllgemein
        Programm.Starten()
        Return Ausfuehren(Function()
                              ObveZo.FBSetProgrammParameter("NoSuperVisorNeeded", ObveZo.FBProgramParameterType.BOOLEAN, True, "APPPARAMETER", Nothing)
                              If Not ObveZo.FormIsLoaded("frmEinstAllgemein") Then
                                  Forms.FrmHauptForm.ToolStripMenuItemKonfigurationEinstellungen.PerformClick()
                                  ' The first page, opened while the window loads, shows its top left corner beside the tree.
                                  Assert.Equal(Point.Empty, ObveZo.Einstform.AutoScrollPosition)
                              End If
                              Return CType(ObveZo.AnzeigeFormular, ObveZo.FrmEinstAllgemein)
                          End Function)
    End Function

    Private Shared Function Knoten() As List(Of TreeNode)
        Dim l As New List(Of TreeNode)
        Dim Sammeln As Action(Of TreeNodeCollection) = Sub(c)
                                                           For Each n As TreeNode In c
                                                               l.Add(n) : Sammeln(n.Nodes)
                                                           Next
                                                       End Sub
        Dim f = CType(ObveZo.AnzeigeFormular, ObveZo.FrmEinstAllgemein)
        For Each t In {f.TVDatenbankzugriff2, f.TVSync2, f.TVWartung}
            Sammeln(t.Nodes)
        Next
        Return l
    End Function

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (Name As IntPtr) As IntPtr
    Private Declare Function XFlush Lib "libX11.so.6" (Anzeige As IntPtr) As Integer
    Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (Anzeige As IntPtr, Bildschirm As Integer, X As Integer, Y As Integer, Verzoegerung As ULong) As Integer
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (Anzeige As IntPtr, Taste As Integer, Gedrueckt As Integer, Verzoegerung As ULong) As Integer

    ''' <summary>
    ''' Clicks the left mouse button in the middle of the area r of control c through the X server (XTest), as a
    ''' user does, and waits until Angekommen holds: a disabled, hidden or covered control does not get the click.
    ''' </summary>
    Private Shared Sub Klicken(c As Control, r As Rectangle, Angekommen As Func(Of Boolean), Was As String)
        Static Anzeige As IntPtr = XOpenDisplay(IntPtr.Zero)
        ' Far enough from the click before, so that the two are no double click.
        Thread.Sleep(SystemInformation.DoubleClickTime + 100)
        Dim p = Ausfuehren(Function() c.PointToScreen(New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)))
        XTestFakeMotionEvent(Anzeige, -1, p.X, p.Y, 0)
        XTestFakeButtonEvent(Anzeige, 1, 1, 0)
        XTestFakeButtonEvent(Anzeige, 1, 0, 0)
        XFlush(Anzeige)
        Assert.True(Warten(Angekommen, 10), "Der Klick auf " & Was & " kommt nicht an")
    End Sub

    ''' <summary>
    ''' Clicks the node with this Tag with the mouse, after a click on the header of its group where its tree is
    ''' not shown, and returns the page then shown.
    ''' </summary>
    Private Shared Function Seite(Tag As String) As Form
        Dim f = Einstellungen()
        Dim n = Ausfuehren(Function() Knoten().First(Function(k) CStr(k.Tag) = Tag))
        Dim Gruppe = Ausfuehren(Function() f.Navigator.Groups.First(Function(g) g.Control.Contains(n.TreeView)))
        If Ausfuehren(Function() f.Navigator.ExpandedGroup IsNot Gruppe) Then
            Dim Kopf = Ausfuehren(Function() f.Navigator.Controls.OfType(Of Button).First(Function(b) b.Text = Gruppe.Text))
            Klicken(Kopf, Ausfuehren(Function() Kopf.ClientRectangle), Function() f.Navigator.ExpandedGroup Is Gruppe, Gruppe.Text)
        End If
        ' The program's own handler of the click runs first: once this one has seen the click, the page is open.
        Dim Geklickt As Boolean
        Dim Gesehen As TreeNodeMouseClickEventHandler = Sub(s, e) Geklickt = e.Node Is n
        Dim r = Ausfuehren(Function()
                               n.EnsureVisible()
                               AddHandler n.TreeView.NodeMouseClick, Gesehen
                               Return n.Bounds
                           End Function)
        Klicken(n.TreeView, r, Function() Geklickt, Tag)
        Ausfuehren(Sub() RemoveHandler n.TreeView.NodeMouseClick, Gesehen)
        Return Ausfuehren(Function() ObveZo.Einstform)
    End Function

    Private Shared Function Feld(Of T As Control)(f As Form, Name As String) As T
        Return CType(f.Controls.Find(Name, True).First, T)
    End Function

    Private Shared Function NeueMeldungen(Vorher As Integer) As String
        SyncLock Meldungen
            Return String.Join(" | ", Meldungen.Skip(Vorher))
        End SyncLock
    End Function

    ''' <summary>
    ''' Every node of the three trees opens its page without a message or an exception, on an installation
    ''' set up as a user does: a language subshop in the shop, main category 1 assigned to shop 1, one
    ''' special article number, a shop order not yet taken over and a queued media file (for the
    ''' correction and queue pages).
    ''' </summary>
    <Fact>
    Public Sub Jeder_Knoten_oeffnet_seine_Seite_ohne_Fehler()
        Dim Kennung = "T2-" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Shop = Sub(Sql As String) MySql.Data.MySqlClient.MySqlHelper.ExecuteNonQuery("server=127.0.0.1;port=3306;uid=shop;pwd=shop;database=shopware", Sql, New MySql.Data.MySqlClient.MySqlParameter("@n", Kennung))
        Dim Parameter = {"ZuweisungSubShop", "SONDERARTNR1"}
        Einstellungen()
        Dim Alt = Ausfuehren(Function() Parameter.Select(Function(n) CStr(ObveZo.FBGetProgrammParameter(n, ObveZo.FBProgramParameterType.STRING, "APPPARAMETER", Nothing))).ToList())
        Shop("INSERT INTO s_core_shops (main_id, name, `default`, active) VALUES (1, @n, 0, 1); INSERT INTO s_order (ordernumber, ordertime) VALUES (@n, NOW());" &
             "INSERT INTO s_order_details (orderID, ordernumber, articleordernumber, name, quantity) VALUES (LAST_INSERT_ID(), @n, '1000', @n, 1)")
        Try
            Ausfuehren(Sub()
                           ObveZo.FBSetProgrammParameter(Parameter(0), ObveZo.FBProgramParameterType.STRING, "1-1", "APPPARAMETER", Nothing)
                           ObveZo.FBSetProgrammParameter(Parameter(1), ObveZo.FBProgramParameterType.STRING, "1000", "APPPARAMETER", Nothing)
                           ObveZo.FTPInsertQueue(ObveZo.BPTabellenname_Auswahl.ARTIKEL, "ARTIKEL_BILD1", Kennung & ".jpg", "", Kennung, "", "")
                       End Sub)
            Seite("eMail")
            Dim Fehler As New List(Of String)
            For Each Tag In Ausfuehren(Function() Knoten().Where(Function(k) k.Nodes.Count = 0).Select(Function(k) CStr(k.Tag)).ToList())
                Dim Vorher = Meldungen.Count
                Dim Bisher = Ausfuehren(Function() ObveZo.Einstform)
                Dim Neu = Seite(Tag)
                If Neu Is Bisher AndAlso Tag <> "eMail" OrElse Not Ausfuehren(Function() Neu.Visible) Then Fehler.Add(Tag & ": keine Seite")
                If Meldungen.Count > Vorher Then Fehler.Add(Tag & ": " & NeueMeldungen(Vorher))
                ' The address page warns when it is left without a delivery address for its preview: the user picks one.
                If Tag = "ADRESSE_ALLGEMEIN" Then
                    Dim Anschrift = Ausfuehren(Function() Feld(Of ComboBox)(Neu, "ComboBPVorschauDemoAnsNr"))
                    Warten(Function() Anschrift.Items.Count > 0, 10)
                    Ausfuehren(Sub() Anschrift.SelectedIndex = 0)
                    Warten(Function() Anschrift.BackColor = Color.LightGreen, 10)
                End If
            Next
            Assert.True(Fehler.Count = 0, String.Join(vbLf, Fehler))
        Finally
            Seite("eMail")
            Shop("DELETE FROM s_core_shops WHERE name = @n; DELETE FROM s_order_details WHERE ordernumber = @n; DELETE FROM s_order WHERE ordernumber = @n")
            Ausfuehren(Sub()
                           Dim Befehl As New FirebirdSql.Data.FirebirdClient.FbCommand("DELETE FROM FTPQUEUE WHERE ARTNR = @a")
                           Befehl.Parameters.AddWithValue("@a", Kennung)
                           ObveZo.FBExecuteQueryWithParameter(Befehl)
                           For i = 0 To 1
                               ObveZo.FBSetProgrammParameter(Parameter(i), ObveZo.FBProgramParameterType.STRING, Alt(i), "APPPARAMETER", Nothing)
                           Next
                       End Sub)
        End Try
    End Sub

    ''' <summary>A page saved by Pure_Formularfelder_Schreiben and one with its own save code keep a changed value when left and opened again.</summary>
    <Theory>
    <InlineData("AUTOMATIK", "NUDIntervallArtikelabgleich", "IntervallArtikelabgleich")>
    <InlineData("CROSS-UPLOAD", "chkNoSyncCrossSelling", "NoSyncCrossSelling")>
    Public Sub Seite_speichert_und_laedt_ihre_Felder(Tag As String, Name As String, Parameter As String)
        Dim Lesen = Function(f As Form) As String
                        Dim c = Feld(Of Control)(f, Name)
                        Return If(TypeOf c Is CheckBox, CType(c, CheckBox).Checked.ToString, CType(c, NumericUpDown).Value.ToString)
                    End Function
        Dim Setzen = Sub(f As Form, Wert As String)
                         Dim c = Feld(Of Control)(f, Name)
                         If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = CBool(Wert) Else CType(c, NumericUpDown).Value = CDec(Wert)
                     End Sub
        Dim p = Seite(Tag)
        Dim Alt = Ausfuehren(Function() Lesen(p))
        Dim Neu = If(Alt = "True", "False", If(Alt = "False", "True", CStr(CDec(Alt) + 1)))
        Try
            Ausfuehren(Sub() Setzen(ObveZo.Einstform, Neu))
            ' Leaving the settings through their exit button closes (and so saves) the page.
            Ausfuehren(Sub() CType(ObveZo.AnzeigeFormular, ObveZo.FrmEinstAllgemein).CmdExit.PerformClick())
            Assert.Equal(Neu, Ausfuehren(Function() CStr(ObveZo.FBGetProgrammParameter(Parameter, ObveZo.FBProgramParameterType.STRING, "APPPARAMETER", Nothing))))
            p = Seite(Tag)
            Assert.Equal(Neu, Ausfuehren(Function() Lesen(p)))
        Finally
            p = Seite(Tag)
            Ausfuehren(Sub() Setzen(p, Alt))
            Seite("eMail")
        End Try
    End Sub

    ''' <summary>
    ''' A formula edited in the FX editor for a target field is saved into FELDZUWEISUNGEN, shown again
    ''' after the page is reopened, and its preview shows its value over the chosen ERP address.
    ''' </summary>
    <Fact>
    Public Sub Formel_einer_Feldzuweisung_wird_gespeichert_und_ausgewertet()
        Const Formel = "ADRESSEN.AdrNr + ""/"" + ADRESSEN.Suchbeg"
        Dim Waehlen = Function() As ObveZo.FrmEinstSyncHerstellerUpload
                          Dim f = CType(Seite("HERSTELLER_UPLOAD"), ObveZo.FrmEinstSyncHerstellerUpload)
                          Ausfuehren(Sub() f.DGVFelder.Rows.First(Function(r) CStr(CType(r.Value, DataRowView)("FELDNAME")) = "name").Cells(1).Selected = True)
                          Return f
                      End Function
        Dim Seite1 = CType(Seite("HERSTELLER_UPLOAD"), ObveZo.FrmEinstSyncHerstellerUpload)
        ' The field list is read from the shop's table first, as the user does on a new installation.
        Antwort = DialogResult.Yes
        Try
            Ausfuehren(Sub() Seite1.cmdFeldListeAktualisieren.PerformClick())
        Finally
            Antwort = DialogResult.OK
        End Try
        Seite1 = Waehlen()
        Dim Alt = Ausfuehren(Function() Seite1.txtFeldzuweisung.Text)
        Try
            ' The editor is modal: the click is posted to the message loop, so that the work of this thread runs while it is open.
            Ausfuehren(Sub() Seite1.BeginInvoke(New Action(AddressOf Seite1.cmdLL_FX.PerformClick)))
            Assert.True(Warten(Function() System.Windows.Forms.Application.OpenForms.Cast(Of Form).Any(Function(d) d.GetType.Name = "FormelDialog"), 20), "Der Formeleditor erscheint nicht")
            Ausfuehren(Sub()
                           Dim d = System.Windows.Forms.Application.OpenForms.Cast(Of Form).First(Function(x) x.GetType.Name = "FormelDialog")
                           d.Controls.OfType(Of TextBox).First.Text = Formel
                           CType(d.AcceptButton, Button).PerformClick()
                       End Sub)
            Assert.True(Warten(Function() Not System.Windows.Forms.Application.OpenForms.Cast(Of Form).Any(Function(d) d.GetType.Name = "FormelDialog"), 20))
            Dim Adresse = Ausfuehren(Function() Seite1.ComboBPVorschauDemoAdrNr.Text).Split({" - "}, StringSplitOptions.None)
            Assert.Equal(Adresse(0) & "/" & Adresse(1), Ausfuehren(Function() Seite1.lblVorschau.Text))
            Seite("eMail")
            Dim Seite2 = Waehlen()
            Assert.Equal(Formel, Ausfuehren(Function() Seite2.txtFeldzuweisung.Text))
            Assert.Equal(Adresse(0) & "/" & Adresse(1), Ausfuehren(Function() Seite2.lblVorschau.Text))
        Finally
            Seite1 = Waehlen()
            Ausfuehren(Sub() Seite1.txtFeldzuweisung.Text = Alt)
            Seite("eMail")
        End Try
    End Sub

    ''' <summary>On the price page the formula button opens the editor for the first price before any price box was clicked.</summary>
    <Fact>
    Public Sub Preisseite_oeffnet_den_Formeleditor_ohne_Klick_in_ein_Preisfeld()
        Dim f = CType(Seite("PREISE_UPLOAD"), ObveZo.FrmEinstSyncArtikPreise)
        Dim Editor = Function() System.Windows.Forms.Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(d) d.GetType.Name = "FormelDialog")
        Dim Fehler As Exception = Nothing
        ' The editor is modal: the click is posted to the message loop, and what it throws is kept.
        Ausfuehren(Sub() f.BeginInvoke(New Action(Sub()
                                                      Try
                                                          f.cmdLL_FX.PerformClick()
                                                      Catch ex As Exception
                                                          Fehler = ex
                                                      End Try
                                                  End Sub)))
        Assert.True(Warten(Function() Editor() IsNot Nothing OrElse Fehler IsNot Nothing, 20), "Der Formeleditor erscheint nicht")
        Assert.Null(Fehler)
        Ausfuehren(Sub() CType(Editor().CancelButton, Button).PerformClick())
        Seite("eMail")
    End Sub

    ''' <summary>On the order page, a formula just typed for a field is saved when the user then checks all fields.</summary>
    <Fact>
    Public Sub Alle_Felder_pruefen_speichert_die_eben_getippte_Formel()
        Const Formel = "sorder.sorder_transactionID"
        Einstellungen()
        ' The preview then takes the shop's first order, whichever demo order an earlier run left behind.
        Ausfuehren(Sub() ObveZo.FBSetProgrammParameter("SWVORSCHAUDEMOORDERNR", ObveZo.FBProgramParameterType.STRING, "", "APPPARAMETER", Nothing))
        Dim f = CType(Seite("VORGANG_VORGANG"), ObveZo.FrmEinstSyncVorgang)
        Antwort = DialogResult.Yes
        Try
            Ausfuehren(Sub() f.cmdFeldListeAktualisieren.PerformClick())
        Finally
            Antwort = DialogResult.OK
        End Try
        Dim Waehlen = Sub() f.DGVFelder.Rows.First(Function(r) CStr(CType(r.Value, DataRowView)("FELDNAME")) = "MANDATREF").Cells(1).Selected = True
        Dim Gespeichert = Function() Ausfuehren(Function() ObveZo.FBGetOneStringValue("select FELDZUWEISUNG from FELDZUWEISUNGEN where ZIELTABELLE='VORGANG' and FELDNAME='MANDATREF'"))
        Dim Alt = Gespeichert()
        Try
            Ausfuehren(Sub()
                           Waehlen()
                           f.txtFeldzuweisung.Text = Formel
                           f.cmdCheckAllForErrors.PerformClick()
                       End Sub)
            Assert.Equal(Formel, Gespeichert())
        Finally
            Ausfuehren(Sub()
                           Waehlen()
                           f.txtFeldzuweisung.Text = Alt
                       End Sub)
            Seite("eMail")
        End Try
    End Sub

    ''' <summary>On the property page, an expression typed while the sample article is not found is saved all the same.</summary>
    <Fact>
    Public Sub Eigenschaften_werden_ohne_gefundenen_Musterartikel_gespeichert()
        Const Formel = """Material:""+ARTIKEL.Bez"
        Einstellungen()
        Dim Muster = Ausfuehren(Function() CStr(ObveZo.FBGetProgrammParameter("BPVORSCHAUDEMOARTIKNR", ObveZo.FBProgramParameterType.STRING, "APPPARAMETER", Nothing)))
        Ausfuehren(Sub() ObveZo.FBSetProgrammParameter("BPVORSCHAUDEMOARTIKNR", ObveZo.FBProgramParameterType.STRING, "GIBTESNICHT", "APPPARAMETER", Nothing))
        Dim f = CType(Seite("EIGENSCHAFTEN_UPLOAD"), ObveZo.FrmEinstSyncArtikEigenschaften)
        Dim Gespeichert = Function() Ausfuehren(Function() ObveZo.FBGetOneStringValue("select FELDZUWEISUNG from FELDZUWEISUNGEN where FELDNAME='artikeigenschaftuebernehmen'"))
        Dim Alt = Gespeichert()
        Try
            Assert.True(Warten(Function() f.ComboBPVorschauDemoArtikNr.BackColor = Color.LightPink, 10))
            Ausfuehren(Sub() f.txtArtikEigenschaftUebernehmen.Text = Formel)
            Assert.Equal(Formel, Gespeichert())
        Finally
            ' The page keeps its sample article number when it closes.
            Ausfuehren(Sub()
                           f.txtArtikEigenschaftUebernehmen.Text = Alt
                           f.ComboBPVorschauDemoArtikNr.Text = Muster
                       End Sub)
            Seite("eMail")
        End Try
    End Sub

    ''' <summary>The free table check does not unlock a table whose chosen field is not unique, though its Nr is.</summary>
    <Fact>
    Public Sub Freie_Tabelle_mit_nicht_eindeutigem_Feld_wird_nicht_freigegeben()
        Dim f = CType(Seite("ARTIKEL_FT"), ObveZo.FrmEinstSyncArtikFreieTabellen)
        Dim Alt = Ausfuehren(Function() {f.ComboFT001RefField.SelectedIndex, f.ComboFT001RefIndex.SelectedIndex})
        Try
            Ausfuehren(Sub()
                           f.ComboFT001RefField.SelectedItem = "ArtNr"
                           f.ComboFT001RefIndex.SelectedItem = "Nr"
                           f.cmdFT001prüfen.PerformClick()
                       End Sub)
            Assert.False(Ausfuehren(Function() f.chkFT001Use.Enabled))
        Finally
            Ausfuehren(Sub()
                           f.ComboFT001RefField.SelectedIndex = Alt(0)
                           f.ComboFT001RefIndex.SelectedIndex = Alt(1)
                           ' The check's test records, which it cannot find again through an index on another field.
                           Dim ds = ObveZo.BPapp.DataSetInfos.Item("FreieTabelle001").CreateDataSet()
                           ds.Indices("Nr").Select()
                           For Each Nr In {"SCSWFlexTestartikel", "SCSWFlexTestartikel2"}
                               ds.SetKey() : ds.Fields("Nr").Value = Nr
                               If ds.GotoKey() Then ds.Delete()
                           Next
                       End Sub)
            Seite("eMail")
        End Try
    End Sub

    ''' <summary>The connection test of the MySQL page runs its steps against the shop's database and the shop API.</summary>
    <Fact>
    Public Sub MySQL_Verbindungstest_findet_Datenbank_Tabelle_und_API()
        Dim f = CType(Seite("SHOPWARE MySQL"), ObveZo.FrmEinstAllgMySQL)
        Ausfuehren(Sub()
                       f.TxtAPIUsername.Text = "AllerexAPI"
                       f.TxtAPIPassword.Text = "standin-api-key"
                       f.Cmd2_MySQLTest.PerformClick()
                   End Sub)
        Assert.Equal("MySQL Verbindung ist aufgebaut", Ausfuehren(Function() f.LblMySQLzustand.Text))
        Assert.Contains("shopware", Ausfuehren(Function() f.ComboMySQLDataBase.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToList()))
        Ausfuehren(Sub() f.Cmd3_MySQLDatenbanktest.PerformClick())
        Assert.True(Ausfuehren(Function() f.Cmd4_SCSWDBTabelleTest.Enabled), Ausfuehren(Function() f.TxtProtokollMySQL.Text))
        Ausfuehren(Sub() f.Cmd4_SCSWDBTabelleTest.PerformClick())
        Assert.True(Ausfuehren(Function() f.Cmd5_APIPrüfen.Enabled), Ausfuehren(Function() f.TxtSCSWDBTabelleTest.Text))
        Ausfuehren(Sub() f.Cmd5_APIPrüfen.PerformClick())
        Assert.Equal("API Zugangsdaten korrekt", Ausfuehren(Function() f.LblAPIZustand.Text))
    End Sub

    ''' <summary>With an SSH server on this computer, the MySQL test runs through the SSH tunnel (skipped without sshd).</summary>
    <Fact>
    Public Sub MySQL_Verbindungstest_ueber_SSH_Tunnel()
        If Not File.Exists("/usr/sbin/sshd") Then Return
        Dim Sshd = Diagnostics.Process.Start("/usr/sbin/sshd", "-D -p 2222 -o ListenAddress=127.0.0.1 -o PasswordAuthentication=yes")
        Dim f = CType(Seite("SHOPWARE MySQL"), ObveZo.FrmEinstAllgMySQL)
        Try
            Thread.Sleep(1000)
            Ausfuehren(Sub()
                           f.chkSSHUse.Checked = True
                           f.txtSSHHostname.Text = "127.0.0.1"
                           f.txtSSHPort.Text = "2222"
                           f.txtSSHUSERID.Text = "shopftp"
                           f.txtSSHPassword.Text = "shopftp"
                           f.txtSSHListenIP.Text = "127.0.0.1"
                           f.txtSSHHostPort.Text = "3306"
                           ' The tunnel's end on this computer; the shop's server itself uses 3306 here.
                           f.txtMySQLPort.Text = "3307"
                           f.Cmd1_SSHTunnelConnectiontest.PerformClick()
                       End Sub)
            Assert.True(Ausfuehren(Function() f.LblSSHTunnelzustand.Text) = "SSH Tunnel ist aufgebaut", Ausfuehren(Function() f.TxtProtokollSSH.Text))
            Ausfuehren(Sub() f.Cmd2_MySQLTest.PerformClick())
            Assert.Equal("MySQL Verbindung ist aufgebaut", Ausfuehren(Function() f.LblMySQLzustand.Text))
        Finally
            Ausfuehren(Sub()
                           f.chkSSHUse.Checked = False
                           f.txtMySQLPort.Text = "3306"
                           f.Cmd2_MySQLTest.PerformClick()
                       End Sub)
            Sshd.Kill() : Sshd.WaitForExit()
        End Try
    End Sub

    ''' <summary>On the FTP page the user enters the shop's FTP access and tests it; returns the page.</summary>
    Private Shared Function FTP_testen() As ObveZo.FrmEinstAllgFTP
        Dim f = CType(Seite("FTP Server"), ObveZo.FrmEinstAllgFTP)
        Ausfuehren(Sub()
                       f.txtFTPHostname.Text = "127.0.0.1"
                       f.txtFTPPort.Text = "21"
                       f.txtFTPUserID.Text = "shopftp"
                       f.txtFTPPassword.Text = "shopftp"
                       f.txtFTPRootfolder.Text = ""
                       f.chkFTPPassiv.Checked = True
                       f.cmdFTPTest.PerformClick()
                   End Sub)
        Return f
    End Function

    ''' <summary>The FTP test connects to the shop's FTP server (its login folder is the shop root), finds the media folder; the folder browser walks the folders.</summary>
    <Fact>
    Public Sub FTP_Test_und_Ordnerbrowser()
        Directory.CreateDirectory("/srv/shopftp/media/image")
        Dim f = FTP_testen()
        Assert.EndsWith("dass der FTP Zugriff korrekt funktioniert.", Ausfuehren(Function() f.lblFTPVerbindungMeldung.Text))
        Ausfuehren(Sub()
                       f.cmdFTPBrowser.PerformClick()
                       Forms.FrmChilkatFTPBrowser.cmdVerbinden.PerformClick()
                   End Sub)
        Dim Ordner = Function() Ausfuehren(Function() Forms.FrmChilkatFTPBrowser.lstOrdner.Items.Cast(Of Object).Select(Function(i) CStr(i)).ToList())
        Assert.Contains("media", Ordner())
        Ausfuehren(Sub()
                       Dim l = Forms.FrmChilkatFTPBrowser.lstOrdner
                       l.SelectedItem = "media"
                       GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l, {EventArgs.Empty})
                   End Sub)
        Assert.Contains("image", Ordner())
        Ausfuehren(Sub() Forms.FrmChilkatFTPBrowser.Close())
        ' A host name that begins with "ftp" is a plain name, not a protocol prefix: the test tries to connect
        ' (the name resolves nowhere here) instead of refusing it with a message.
        Dim Vorher = Meldungen.Count
        Try
            Ausfuehren(Sub()
                           f.txtFTPHostname.Text = "ftp.shop.example"
                           f.cmdFTPTest.PerformClick()
                       End Sub)
            Assert.True(Meldungen.Count = Vorher, "Der Hostname wird mit einer Meldung abgewiesen, statt die Verbindung zu versuchen")
        Finally
            FTP_testen()
        End Try
    End Sub

    ''' <summary>The mail page's test mail reaches the SMTP server.</summary>
    <Fact>
    Public Sub Testmail_kommt_an()
        Dim Empfaenger = "t" & Guid.NewGuid.ToString("N") & "@example.org"
        Dim f = CType(Seite("eMail"), ObveZo.FrmEinstAllgMail)
        Ausfuehren(Sub()
                       f.TxtSMTPServer.Text = "127.0.0.1"
                       f.TxtSMTPPort.Text = "2525"
                       f.TxtSMTPEmpfaenger.Text = Empfaenger
                       f.TxtSMTPAbsender.Text = "obvezo@example.org"
                       f.TxtSMTPAuthUser.Text = ""
                       f.TxtSMTPAuthPassword.Text = ""
                       f.chkSMTPEnableSSL.Checked = False
                       f.CmdMailTest.PerformClick()
                   End Sub)
        Assert.Equal(Color.LightGreen, Ausfuehren(Function() f.lblSMTPVerbindungMeldung.BackColor))
        Assert.True(Warten(Function() Directory.GetFiles("/tmp/ObveZoMails/new").Any(Function(d) File.ReadAllText(d).Contains(Empfaenger)), 10))
    End Sub
End Class
