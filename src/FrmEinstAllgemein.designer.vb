<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstAllgemein
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim NavigatorScreenTip1 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SHOPWARE MySQL", 0, 0)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("FTP Server", 1, 1)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("büro+ Felder", 2, 2)
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Automatik", 3, 3)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("eMail", 4, 4)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstAllgemein))
        Dim NavigatorScreenTip2 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip()
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemein", 1, 1)
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("büro+ to Shopware", 2, 2)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Shopware to büro+", 3, 3)
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Indiv. Preise", 4, 4)
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Adresse", 0, 0, New System.Windows.Forms.TreeNode() {TreeNode6, TreeNode7, TreeNode8, TreeNode9})
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemein", 0, 0)
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Upload", 6, 6)
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Upload Übersetzung", 6, 6)
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Preise", 4, 4)
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bundles", 7, 7)
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Cross-Selling", 8, 8)
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Dokumente", 9, 9)
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Eigenschaften/Filter", 10, 10)
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("freie Tabellen", 1, 1)
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Links", 12, 12)
        Dim TreeNode21 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Wasserzeichen", 13, 13)
        Dim TreeNode22 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Zubehör", 14, 14)
        Dim TreeNode23 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Artikel", 5, 5, New System.Windows.Forms.TreeNode() {TreeNode11, TreeNode12, TreeNode13, TreeNode14, TreeNode15, TreeNode16, TreeNode17, TreeNode18, TreeNode19, TreeNode20, TreeNode21, TreeNode22})
        Dim TreeNode24 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemein", 1, 1)
        Dim TreeNode25 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Hersteller", 15, 15)
        Dim TreeNode26 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Übersetzung", 15, 15)
        Dim TreeNode27 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Hersteller", 15, 15, New System.Windows.Forms.TreeNode() {TreeNode24, TreeNode25, TreeNode26})
        Dim TreeNode28 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemein", 1, 1)
        Dim TreeNode29 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Subshop", 17, 17)
        Dim TreeNode30 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Upload", 11, 11)
        Dim TreeNode31 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Übersetzung", 11, 11)
        Dim TreeNode32 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Kategorien", 11, 11, New System.Windows.Forms.TreeNode() {TreeNode28, TreeNode29, TreeNode30, TreeNode31})
        Dim TreeNode33 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemein", 1, 1)
        Dim TreeNode34 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vorgang", 19, 19)
        Dim TreeNode35 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vorgangposition", 20, 20)
        Dim TreeNode36 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sondernummer", 21, 21)
        Dim TreeNode37 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bedingung", 22, 22)
        Dim TreeNode38 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bestellstatus", 23, 23)
        Dim TreeNode39 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Versand", 24, 24)
        Dim TreeNode40 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Vorgang", 18, 18, New System.Windows.Forms.TreeNode() {TreeNode33, TreeNode34, TreeNode35, TreeNode36, TreeNode37, TreeNode38, TreeNode39})
        Dim NavigatorScreenTip3 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip()
        Dim TreeNode41 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Allgemein")
        Dim TreeNode42 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Artikel", 1, 1)
        Dim TreeNode43 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Diagnose", 2, 2)
        Dim TreeNode44 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Zeiten", 3, 3)
        Dim TreeNode45 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("FBSql", 4, 4)
        Dim TreeNode46 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MySql", 5, 5)
        Dim TreeNode47 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Medien Warteschlange", 6, 6)
        Dim TreeNode48 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Order Korrektur", 7, 7)
        Dim TreeNode49 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Pos.Korrektur", 7, 7)
        Dim TreeNode50 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bestellstatus", 7, 7)
        Dim TreeNode51 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Bezahlstatus", 7, 7)
        Dim TreeNode52 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Versandstatus", 7, 7)
        Dim TreeNode53 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SonderArtNr Korrektur", 7, 7)
        Dim TreeNode54 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Prüfungen", 8, 9)
        Dim TreeNode55 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("ID's leeren", 9, 9)
        Dim TreeNode56 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MySQL Speedtest", 10, 10)
        Dim TreeNode57 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("büro+ Speedtest", 10, 10)
        Dim TreeNode58 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("büro+ Tabellen", 11, 11)
        Dim TreeNode59 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("API Tests", 12, 12)
        Dim NavigatorScreenTip4 As PureComponents.ActionSet.Controls.ActionScreenTip = New PureComponents.ActionSet.Controls.ActionScreenTip()
        Me.Panellinks = New System.Windows.Forms.Panel()
        Me.Navigator = New PureComponents.ActionSet.Navigators.OutlookNavigator()
        Me.NavDatenbankzugriff = New PureComponents.ActionSet.Navigators.Items.NavigatorControlGroup()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TVDatenbankzugriff2 = New System.Windows.Forms.TreeView()
        Me.ImageListDatenbankzugriff = New System.Windows.Forms.ImageList(Me.components)
        Me.NavSynchronisation = New PureComponents.ActionSet.Navigators.Items.NavigatorControlGroup()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TVSync2 = New System.Windows.Forms.TreeView()
        Me.ImageListSynchronisation = New System.Windows.Forms.ImageList(Me.components)
        Me.NavWartung = New PureComponents.ActionSet.Navigators.Items.NavigatorControlGroup()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TVWartung = New System.Windows.Forms.TreeView()
        Me.ImageListWartung = New System.Windows.Forms.ImageList(Me.components)
        Me.Paneloben = New System.Windows.Forms.Panel()
        Me.CmdHilfe = New System.Windows.Forms.Button()
        Me.LblDemo = New System.Windows.Forms.Label()
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.PBoxCS = New System.Windows.Forms.PictureBox()
        Me.lblMySQLVerbindungsstatus = New System.Windows.Forms.Label()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.NavAllgemein = New PureComponents.ActionSet.Navigators.Items.NavigatorControlGroup()
        Me.Panellinks.SuspendLayout()
        CType(Me.Navigator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Navigator, System.Windows.Forms.Control).SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Paneloben.SuspendLayout()
        CType(Me.PBoxCS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panellinks
        '
        Me.Panellinks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panellinks.Controls.Add(Me.Navigator)
        Me.Panellinks.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panellinks.Location = New System.Drawing.Point(0, 50)
        Me.Panellinks.Name = "Panellinks"
        Me.Panellinks.Size = New System.Drawing.Size(234, 487)
        Me.Panellinks.TabIndex = 0
        '
        'Navigator
        '
        Me.Navigator.AllowAnimations = False
        Me.Navigator.Cursor = System.Windows.Forms.Cursors.Default
        Me.Navigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Navigator.Enabled = False
        Me.Navigator.Groups.Add(Me.NavDatenbankzugriff)
        Me.Navigator.Groups.Add(Me.NavSynchronisation)
        Me.Navigator.Groups.Add(Me.NavWartung)
        Me.Navigator.Location = New System.Drawing.Point(0, 0)
        Me.Navigator.Maximalized = True
        Me.Navigator.Name = "Navigator"
        Me.Navigator.NavigatorMinimalizable = False
        Me.Navigator.Size = New System.Drawing.Size(232, 485)
        Me.Navigator.TabIndex = 0
        Me.Navigator.Text = "Navigator"
        Me.Navigator.VisibleGroupCount = 3
        '
        'NavDatenbankzugriff
        '
        Me.NavDatenbankzugriff.Control = Me.Panel1
        Me.NavDatenbankzugriff.Expanded = False
        Me.NavDatenbankzugriff.Image = CType(resources.GetObject("NavDatenbankzugriff.Image"), System.Drawing.Image)
        Me.NavDatenbankzugriff.ScreenTip = NavigatorScreenTip1
        Me.NavDatenbankzugriff.Text = "Datenbankzugriff"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TVDatenbankzugriff2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(230, 320)
        Me.Panel1.TabIndex = 15
        '
        'TVDatenbankzugriff2
        '
        Me.TVDatenbankzugriff2.BackColor = System.Drawing.Color.Azure
        Me.TVDatenbankzugriff2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TVDatenbankzugriff2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVDatenbankzugriff2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TVDatenbankzugriff2.FullRowSelect = True
        Me.TVDatenbankzugriff2.ImageIndex = 0
        Me.TVDatenbankzugriff2.ImageList = Me.ImageListDatenbankzugriff
        Me.TVDatenbankzugriff2.ItemHeight = 35
        Me.TVDatenbankzugriff2.Location = New System.Drawing.Point(0, 0)
        Me.TVDatenbankzugriff2.Name = "TVDatenbankzugriff2"
        TreeNode1.ImageIndex = 0
        TreeNode1.Name = "TVDatenbankzugriff_SW2"
        TreeNode1.SelectedImageIndex = 0
        TreeNode1.Tag = "SHOPWARE MySQL"
        TreeNode1.Text = "SHOPWARE MySQL"
        TreeNode2.ImageIndex = 1
        TreeNode2.Name = "TVDatenbankzugriff_FTP2"
        TreeNode2.SelectedImageIndex = 1
        TreeNode2.Tag = "FTP Server"
        TreeNode2.Text = "FTP Server"
        TreeNode3.ImageIndex = 2
        TreeNode3.Name = "TVDatenbankzugriff_BP2"
        TreeNode3.SelectedImageIndex = 2
        TreeNode3.Tag = "MICROTECH"
        TreeNode3.Text = "büro+ Felder"
        TreeNode4.ImageIndex = 3
        TreeNode4.Name = "TVDatenbankzugriff_Automatik2"
        TreeNode4.SelectedImageIndex = 3
        TreeNode4.Tag = "AUTOMATIK"
        TreeNode4.Text = "Automatik"
        TreeNode5.ImageIndex = 4
        TreeNode5.Name = "TVDatenbankzugriff_Mail2"
        TreeNode5.SelectedImageIndex = 4
        TreeNode5.Tag = "eMail"
        TreeNode5.Text = "eMail"
        Me.TVDatenbankzugriff2.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5})
        Me.TVDatenbankzugriff2.Scrollable = False
        Me.TVDatenbankzugriff2.SelectedImageIndex = 0
        Me.TVDatenbankzugriff2.ShowLines = False
        Me.TVDatenbankzugriff2.ShowPlusMinus = False
        Me.TVDatenbankzugriff2.ShowRootLines = False
        Me.TVDatenbankzugriff2.Size = New System.Drawing.Size(230, 320)
        Me.TVDatenbankzugriff2.TabIndex = 5
        '
        'ImageListDatenbankzugriff
        '
        Me.ImageListDatenbankzugriff.ImageStream = CType(resources.GetObject("ImageListDatenbankzugriff.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListDatenbankzugriff.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListDatenbankzugriff.Images.SetKeyName(0, "Shopwarelogo15x15.bmp")
        Me.ImageListDatenbankzugriff.Images.SetKeyName(1, "world.png")
        Me.ImageListDatenbankzugriff.Images.SetKeyName(2, "microtechKlein.PNG")
        Me.ImageListDatenbankzugriff.Images.SetKeyName(3, "time.png")
        Me.ImageListDatenbankzugriff.Images.SetKeyName(4, "email.png")
        '
        'NavSynchronisation
        '
        Me.NavSynchronisation.Control = Me.Panel3
        Me.NavSynchronisation.Expanded = True
        Me.NavSynchronisation.Image = CType(resources.GetObject("NavSynchronisation.Image"), System.Drawing.Image)
        Me.NavSynchronisation.ScreenTip = NavigatorScreenTip2
        Me.NavSynchronisation.Text = "Synchronisation"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TVSync2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(1, 29)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(230, 320)
        Me.Panel3.TabIndex = 14
        '
        'TVSync2
        '
        Me.TVSync2.BackColor = System.Drawing.Color.Azure
        Me.TVSync2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TVSync2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVSync2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TVSync2.FullRowSelect = True
        Me.TVSync2.ImageIndex = 0
        Me.TVSync2.ImageList = Me.ImageListSynchronisation
        Me.TVSync2.ItemHeight = 30
        Me.TVSync2.Location = New System.Drawing.Point(0, 0)
        Me.TVSync2.Name = "TVSync2"
        TreeNode6.ImageIndex = 1
        TreeNode6.Name = "TVSync_Adresse_Allgemein2"
        TreeNode6.SelectedImageIndex = 1
        TreeNode6.Tag = "ADRESSE_ALLGEMEIN"
        TreeNode6.Text = "Allgemein"
        TreeNode7.ImageIndex = 2
        TreeNode7.Name = "TVSync_Adresse_UPLOAD2"
        TreeNode7.SelectedImageIndex = 2
        TreeNode7.Tag = "ADRESSE_UPLOAD"
        TreeNode7.Text = "büro+ to Shopware"
        TreeNode8.ImageIndex = 3
        TreeNode8.Name = "TVSync_Adresse_DOWNLOAD2"
        TreeNode8.SelectedImageIndex = 3
        TreeNode8.Tag = "ADRESSE_DOWNLOAD"
        TreeNode8.Text = "Shopware to büro+"
        TreeNode9.ImageIndex = 4
        TreeNode9.Name = "TVSync_Adresse_IndiPreise2"
        TreeNode9.SelectedImageIndex = 4
        TreeNode9.Tag = "ADRESSE_INDIVPREISE"
        TreeNode9.Text = "Indiv. Preise"
        TreeNode10.ImageIndex = 0
        TreeNode10.Name = "TVSync_Adresse2"
        TreeNode10.SelectedImageIndex = 0
        TreeNode10.Tag = "Adresse"
        TreeNode10.Text = "Adresse"
        TreeNode11.ImageIndex = 0
        TreeNode11.Name = "TVSync_Artikel_Allgemein"
        TreeNode11.SelectedImageIndex = 0
        TreeNode11.Tag = "ARTIKEL_ALLGEMEIN"
        TreeNode11.Text = "Allgemein"
        TreeNode12.ImageIndex = 6
        TreeNode12.Name = "TVSync_Artikel_Upload2"
        TreeNode12.SelectedImageIndex = 6
        TreeNode12.Tag = "ARTIKEL_UPLOAD"
        TreeNode12.Text = "Upload"
        TreeNode13.ImageIndex = 6
        TreeNode13.Name = "TVSync_Artikel_UploadTRANSLATE2"
        TreeNode13.SelectedImageIndex = 6
        TreeNode13.Tag = "ARTIKEL_UPLOADTRANSLATE"
        TreeNode13.Text = "Upload Übersetzung"
        TreeNode14.ImageIndex = 4
        TreeNode14.Name = "TVSync_Artikel_Preise_Upload2"
        TreeNode14.SelectedImageIndex = 4
        TreeNode14.Tag = "PREISE_UPLOAD"
        TreeNode14.Text = "Preise"
        TreeNode15.ImageIndex = 7
        TreeNode15.Name = "TVSync_Artikel_BUNDLE2"
        TreeNode15.SelectedImageIndex = 7
        TreeNode15.Tag = "BUNDLE_UPLOAD"
        TreeNode15.Text = "Bundles"
        TreeNode16.ImageIndex = 8
        TreeNode16.Name = "TVSync_Artikel_Cross_Upload2"
        TreeNode16.SelectedImageIndex = 8
        TreeNode16.Tag = "CROSS-UPLOAD"
        TreeNode16.Text = "Cross-Selling"
        TreeNode17.ImageIndex = 9
        TreeNode17.Name = "TVSync_Artikel_Dokumente_Upload2"
        TreeNode17.SelectedImageIndex = 9
        TreeNode17.Tag = "DOKUMENTE_UPLOAD"
        TreeNode17.Text = "Dokumente"
        TreeNode18.ImageIndex = 10
        TreeNode18.Name = "TVSync_Artikel_Eigenschaften_Upload2"
        TreeNode18.SelectedImageIndex = 10
        TreeNode18.Tag = "EIGENSCHAFTEN_UPLOAD"
        TreeNode18.Text = "Eigenschaften/Filter"
        TreeNode19.ImageIndex = 1
        TreeNode19.Name = "TVSync_Artikel_FT"
        TreeNode19.SelectedImageIndex = 1
        TreeNode19.Tag = "ARTIKEL_FT"
        TreeNode19.Text = "freie Tabellen"
        TreeNode20.ImageIndex = 12
        TreeNode20.Name = "TVSync_Artikel_Links2"
        TreeNode20.SelectedImageIndex = 12
        TreeNode20.Tag = "ARTIKLINKS_UPLOAD"
        TreeNode20.Text = "Links"
        TreeNode21.ImageIndex = 13
        TreeNode21.Name = "TVSync_Artikel_Wasserzeichen2"
        TreeNode21.SelectedImageIndex = 13
        TreeNode21.Tag = "Wasserzeichen"
        TreeNode21.Text = "Wasserzeichen"
        TreeNode22.ImageIndex = 14
        TreeNode22.Name = "TVSync_Artikel_Zubehoer_Upload2"
        TreeNode22.SelectedImageIndex = 14
        TreeNode22.Tag = "ZUBEHOER_UPLOAD"
        TreeNode22.Text = "Zubehör"
        TreeNode23.ImageIndex = 5
        TreeNode23.Name = "TVSync_Artikel2"
        TreeNode23.SelectedImageIndex = 5
        TreeNode23.Tag = "Artikel"
        TreeNode23.Text = "Artikel"
        TreeNode24.ImageIndex = 1
        TreeNode24.Name = "TVSync_Hersteller_Allgemein2"
        TreeNode24.SelectedImageIndex = 1
        TreeNode24.Tag = "HERSTELLER_ALLGEMEIN"
        TreeNode24.Text = "Allgemein"
        TreeNode25.ImageIndex = 15
        TreeNode25.Name = "TVSync_Artikel_Hersteller_Upload2"
        TreeNode25.SelectedImageIndex = 15
        TreeNode25.Tag = "HERSTELLER_UPLOAD"
        TreeNode25.Text = "Hersteller"
        TreeNode26.ImageIndex = 15
        TreeNode26.Name = "TVSync_Artikel_Hersteller_UploadTranslate"
        TreeNode26.SelectedImageIndex = 15
        TreeNode26.Tag = "HERSTELLER_UPLOADTRANSLATE"
        TreeNode26.Text = "Übersetzung"
        TreeNode27.ImageIndex = 15
        TreeNode27.Name = "TVSync_Hersteller2"
        TreeNode27.SelectedImageIndex = 15
        TreeNode27.Tag = "Hersteller"
        TreeNode27.Text = "Hersteller"
        TreeNode28.ImageIndex = 1
        TreeNode28.Name = "TVSync_KategorieAllgemein_Upload"
        TreeNode28.SelectedImageIndex = 1
        TreeNode28.Tag = "ARTKAT_ALLGEMEIN"
        TreeNode28.Text = "Allgemein"
        TreeNode29.ImageIndex = 17
        TreeNode29.Name = "TVSync_Kategorie_SubShop"
        TreeNode29.SelectedImageIndex = 17
        TreeNode29.Tag = "KATEGORIE_SUBSHOP"
        TreeNode29.Text = "Subshop"
        TreeNode30.ImageIndex = 11
        TreeNode30.Name = "TVSync_Kategorie_Upload2"
        TreeNode30.SelectedImageIndex = 11
        TreeNode30.Tag = "KATEGORIE_UPLOAD"
        TreeNode30.Text = "Upload"
        TreeNode31.ImageIndex = 11
        TreeNode31.Name = "TVSync_Kategorie_UploadSprache2"
        TreeNode31.SelectedImageIndex = 11
        TreeNode31.Tag = "KATEGORIE_UPLOADTRANSLATE"
        TreeNode31.Text = "Übersetzung"
        TreeNode32.ImageIndex = 11
        TreeNode32.Name = "TVSync_Kategorie"
        TreeNode32.SelectedImageIndex = 11
        TreeNode32.Tag = "Kategorien"
        TreeNode32.Text = "Kategorien"
        TreeNode33.ImageIndex = 1
        TreeNode33.Name = "TVSYNC_VORGANG_Allgemein2"
        TreeNode33.SelectedImageIndex = 1
        TreeNode33.Tag = "VORGANG_ALLGEMEIN"
        TreeNode33.Text = "Allgemein"
        TreeNode34.ImageIndex = 19
        TreeNode34.Name = "TVSYNC_VORGANG_VORGANG2"
        TreeNode34.SelectedImageIndex = 19
        TreeNode34.Tag = "VORGANG_VORGANG"
        TreeNode34.Text = "Vorgang"
        TreeNode35.ImageIndex = 20
        TreeNode35.Name = "TVSync_VORGANG_VORGANGPOSITION2"
        TreeNode35.SelectedImageIndex = 20
        TreeNode35.Tag = "VORGANG_VORGANGPOSITION"
        TreeNode35.Text = "Vorgangposition"
        TreeNode36.ImageIndex = 21
        TreeNode36.Name = "TVSync_VORGANG_SONDERARTNR2"
        TreeNode36.SelectedImageIndex = 21
        TreeNode36.Tag = "VORGANG_SONDERARTNR"
        TreeNode36.Text = "Sondernummer"
        TreeNode37.ImageIndex = 22
        TreeNode37.Name = "TVSYNC_VORGANG_BEDINGUNG2"
        TreeNode37.SelectedImageIndex = 22
        TreeNode37.Tag = "VORGANG_BEDINGUNG"
        TreeNode37.Text = "Bedingung"
        TreeNode38.ImageIndex = 23
        TreeNode38.Name = "TVSync_VORGANG_STATUS2"
        TreeNode38.SelectedImageIndex = 23
        TreeNode38.Tag = "VORGANG_BESTELLSTATUS"
        TreeNode38.Text = "Bestellstatus"
        TreeNode39.ImageIndex = 24
        TreeNode39.Name = "TVSYNC_VORGANG_VERSAND2"
        TreeNode39.SelectedImageIndex = 24
        TreeNode39.Tag = "VORGANG_VERSAND"
        TreeNode39.Text = "Versand"
        TreeNode40.ImageIndex = 18
        TreeNode40.Name = "TVSync_VORGANG2"
        TreeNode40.SelectedImageIndex = 18
        TreeNode40.Tag = "Vorgang"
        TreeNode40.Text = "Vorgang"
        Me.TVSync2.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode10, TreeNode23, TreeNode27, TreeNode32, TreeNode40})
        Me.TVSync2.SelectedImageIndex = 0
        Me.TVSync2.Size = New System.Drawing.Size(230, 320)
        Me.TVSync2.TabIndex = 6
        '
        'ImageListSynchronisation
        '
        Me.ImageListSynchronisation.ImageStream = CType(resources.GetObject("ImageListSynchronisation.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListSynchronisation.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListSynchronisation.Images.SetKeyName(0, "user_female.png")
        Me.ImageListSynchronisation.Images.SetKeyName(1, "freitexte.png")
        Me.ImageListSynchronisation.Images.SetKeyName(2, "user_green.png")
        Me.ImageListSynchronisation.Images.SetKeyName(3, "user_add.png")
        Me.ImageListSynchronisation.Images.SetKeyName(4, "money_euro.png")
        Me.ImageListSynchronisation.Images.SetKeyName(5, "application_view_detail.png")
        Me.ImageListSynchronisation.Images.SetKeyName(6, "page_world.png")
        Me.ImageListSynchronisation.Images.SetKeyName(7, "bgreen.ico")
        Me.ImageListSynchronisation.Images.SetKeyName(8, "color_swatch.png")
        Me.ImageListSynchronisation.Images.SetKeyName(9, "page_white_word.png")
        Me.ImageListSynchronisation.Images.SetKeyName(10, "script.png")
        Me.ImageListSynchronisation.Images.SetKeyName(11, "books_016.png")
        Me.ImageListSynchronisation.Images.SetKeyName(12, "link.png")
        Me.ImageListSynchronisation.Images.SetKeyName(13, "rainbow.png")
        Me.ImageListSynchronisation.Images.SetKeyName(14, "anchor.png")
        Me.ImageListSynchronisation.Images.SetKeyName(15, "house.png")
        Me.ImageListSynchronisation.Images.SetKeyName(16, "layout.png")
        Me.ImageListSynchronisation.Images.SetKeyName(17, "cart.png")
        Me.ImageListSynchronisation.Images.SetKeyName(18, "newspaper_add.png")
        Me.ImageListSynchronisation.Images.SetKeyName(19, "basket.png")
        Me.ImageListSynchronisation.Images.SetKeyName(20, "basket_go.png")
        Me.ImageListSynchronisation.Images.SetKeyName(21, "attach.png")
        Me.ImageListSynchronisation.Images.SetKeyName(22, "ruby.png")
        Me.ImageListSynchronisation.Images.SetKeyName(23, "drive.png")
        Me.ImageListSynchronisation.Images.SetKeyName(24, "package.png")
        '
        'NavWartung
        '
        Me.NavWartung.Control = Me.Panel2
        Me.NavWartung.Expanded = False
        Me.NavWartung.Image = CType(resources.GetObject("NavWartung.Image"), System.Drawing.Image)
        Me.NavWartung.ScreenTip = NavigatorScreenTip3
        Me.NavWartung.Text = "Wartung"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TVWartung)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(1, 29)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(230, 320)
        Me.Panel2.TabIndex = 13
        '
        'TVWartung
        '
        Me.TVWartung.BackColor = System.Drawing.Color.Azure
        Me.TVWartung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TVWartung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVWartung.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TVWartung.FullRowSelect = True
        Me.TVWartung.ImageIndex = 0
        Me.TVWartung.ImageList = Me.ImageListWartung
        Me.TVWartung.ItemHeight = 30
        Me.TVWartung.LineColor = System.Drawing.Color.Empty
        Me.TVWartung.Location = New System.Drawing.Point(0, 0)
        Me.TVWartung.Name = "TVWartung"
        TreeNode41.Name = "TVReorg_Allgemein"
        TreeNode41.Tag = "REORG_ALLGEMEIN"
        TreeNode41.Text = "Allgemein"
        TreeNode42.ImageIndex = 1
        TreeNode42.Name = "TVReorg_Artikel"
        TreeNode42.SelectedImageIndex = 1
        TreeNode42.Tag = "REORG_ARTIKEL"
        TreeNode42.Text = "Artikel"
        TreeNode43.ImageIndex = 2
        TreeNode43.Name = "TVReorg_Diagnose"
        TreeNode43.SelectedImageIndex = 2
        TreeNode43.Tag = "REORG_DIAGNOSE"
        TreeNode43.Text = "Diagnose"
        TreeNode44.ImageIndex = 3
        TreeNode44.Name = "TVReorg_Zeiten2"
        TreeNode44.SelectedImageIndex = 3
        TreeNode44.Tag = "REORG_ZEITEN"
        TreeNode44.Text = "Zeiten"
        TreeNode45.ImageIndex = 4
        TreeNode45.Name = "TVReorg_FBsql"
        TreeNode45.SelectedImageIndex = 4
        TreeNode45.Tag = "REORG_FBSQL"
        TreeNode45.Text = "FBSql"
        TreeNode46.ImageIndex = 5
        TreeNode46.Name = "TVReorg_Mysql"
        TreeNode46.SelectedImageIndex = 5
        TreeNode46.Tag = "REORG_MYSQL"
        TreeNode46.Text = "MySql"
        TreeNode47.ImageIndex = 6
        TreeNode47.Name = "TVReorg_FTPQUEUE2"
        TreeNode47.SelectedImageIndex = 6
        TreeNode47.Tag = "REORG_FTPQUEUE"
        TreeNode47.Text = "Medien Warteschlange"
        TreeNode48.ImageIndex = 7
        TreeNode48.Name = "TVReorg_OrderKorrektur2"
        TreeNode48.SelectedImageIndex = 7
        TreeNode48.Tag = "REORG_ORDERKORREKTUR"
        TreeNode48.Text = "Order Korrektur"
        TreeNode49.ImageIndex = 7
        TreeNode49.Name = "TVReorg_PosKorrektur"
        TreeNode49.SelectedImageIndex = 7
        TreeNode49.Tag = "REORG_POSKORREKTUR"
        TreeNode49.Text = "Pos.Korrektur"
        TreeNode50.ImageIndex = 7
        TreeNode50.Name = "TVReorg_Bestellstatus"
        TreeNode50.SelectedImageIndex = 7
        TreeNode50.Tag = "REORG_BESTELLSTATUS"
        TreeNode50.Text = "Bestellstatus"
        TreeNode51.ImageIndex = 7
        TreeNode51.Name = "TVReorg_Bezahlstatus"
        TreeNode51.SelectedImageIndex = 7
        TreeNode51.Tag = "REORG_BEZAHLSTATUS"
        TreeNode51.Text = "Bezahlstatus"
        TreeNode52.ImageIndex = 7
        TreeNode52.Name = "TVReorg_Versandstatus"
        TreeNode52.SelectedImageIndex = 7
        TreeNode52.Tag = "REORG_VERSANDSTATUS"
        TreeNode52.Text = "Versandstatus"
        TreeNode53.ImageIndex = 7
        TreeNode53.Name = "TVReorg_SondKorrektur2"
        TreeNode53.SelectedImageIndex = 7
        TreeNode53.Tag = "REORG_SONDERARTNRKORREKTUR"
        TreeNode53.Text = "SonderArtNr Korrektur"
        TreeNode54.ImageIndex = 8
        TreeNode54.Name = "TVReorg_Wartung"
        TreeNode54.SelectedImageIndex = 9
        TreeNode54.Tag = "REORG_WARTUNG"
        TreeNode54.Text = "Prüfungen"
        TreeNode55.ImageIndex = 9
        TreeNode55.Name = "TVReorg_Leeren"
        TreeNode55.SelectedImageIndex = 9
        TreeNode55.Tag = "REORG_LEEREN"
        TreeNode55.Text = "ID's leeren"
        TreeNode56.ImageIndex = 10
        TreeNode56.Name = "TVReorg_MySQLSpeedtest2"
        TreeNode56.SelectedImageIndex = 10
        TreeNode56.Tag = "REORG_MYSQLSPEEDTEST"
        TreeNode56.Text = "MySQL Speedtest"
        TreeNode57.ImageIndex = 10
        TreeNode57.Name = "TVReorg_BPSpeedtest2"
        TreeNode57.SelectedImageIndex = 10
        TreeNode57.Tag = "REORG_BPSPEEDTEST"
        TreeNode57.Text = "büro+ Speedtest"
        TreeNode58.ImageIndex = 11
        TreeNode58.Name = "TVReorg_BPTabellen2"
        TreeNode58.SelectedImageIndex = 11
        TreeNode58.Tag = "REORG_BPTABELLEN"
        TreeNode58.Text = "büro+ Tabellen"
        TreeNode59.ImageIndex = 12
        TreeNode59.Name = "TVReorg_APITest"
        TreeNode59.SelectedImageIndex = 12
        TreeNode59.Tag = "REORG_APITEST"
        TreeNode59.Text = "API Tests"
        Me.TVWartung.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode41, TreeNode42, TreeNode43, TreeNode44, TreeNode45, TreeNode46, TreeNode47, TreeNode48, TreeNode49, TreeNode50, TreeNode51, TreeNode52, TreeNode53, TreeNode54, TreeNode55, TreeNode56, TreeNode57, TreeNode58, TreeNode59})
        Me.TVWartung.SelectedImageIndex = 0
        Me.TVWartung.ShowLines = False
        Me.TVWartung.ShowPlusMinus = False
        Me.TVWartung.Size = New System.Drawing.Size(230, 320)
        Me.TVWartung.TabIndex = 7
        '
        'ImageListWartung
        '
        Me.ImageListWartung.ImageStream = CType(resources.GetObject("ImageListWartung.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListWartung.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListWartung.Images.SetKeyName(0, "freitexte.png")
        Me.ImageListWartung.Images.SetKeyName(1, "application_view_detail.png")
        Me.ImageListWartung.Images.SetKeyName(2, "magnifier.png")
        Me.ImageListWartung.Images.SetKeyName(3, "time.png")
        Me.ImageListWartung.Images.SetKeyName(4, "database.png")
        Me.ImageListWartung.Images.SetKeyName(5, "calendar.png")
        Me.ImageListWartung.Images.SetKeyName(6, "world.png")
        Me.ImageListWartung.Images.SetKeyName(7, "error_delete.png")
        Me.ImageListWartung.Images.SetKeyName(8, "wrench_orange.png")
        Me.ImageListWartung.Images.SetKeyName(9, "trashcan_full.png")
        Me.ImageListWartung.Images.SetKeyName(10, "Run.png")
        Me.ImageListWartung.Images.SetKeyName(11, "chart_curve.png")
        Me.ImageListWartung.Images.SetKeyName(12, "Community Help.png")
        '
        'Paneloben
        '
        Me.Paneloben.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Paneloben.Controls.Add(Me.CmdHilfe)
        Me.Paneloben.Controls.Add(Me.LblDemo)
        Me.Paneloben.Controls.Add(Me.LblUeberschrift)
        Me.Paneloben.Controls.Add(Me.PBoxCS)
        Me.Paneloben.Controls.Add(Me.lblMySQLVerbindungsstatus)
        Me.Paneloben.Controls.Add(Me.CmdExit)
        Me.Paneloben.Dock = System.Windows.Forms.DockStyle.Top
        Me.Paneloben.Location = New System.Drawing.Point(0, 0)
        Me.Paneloben.Name = "Paneloben"
        Me.Paneloben.Size = New System.Drawing.Size(858, 50)
        Me.Paneloben.TabIndex = 2
        '
        'CmdHilfe
        '
        Me.CmdHilfe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdHilfe.BackColor = System.Drawing.Color.Blue
        Me.CmdHilfe.Image = My.Resources.Resources.help16
        Me.CmdHilfe.Location = New System.Drawing.Point(816, 7)
        Me.CmdHilfe.Name = "CmdHilfe"
        Me.CmdHilfe.Size = New System.Drawing.Size(37, 33)
        Me.CmdHilfe.TabIndex = 20
        Me.CmdHilfe.UseVisualStyleBackColor = False
        '
        'LblDemo
        '
        Me.LblDemo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblDemo.BackColor = System.Drawing.Color.Red
        Me.LblDemo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDemo.Location = New System.Drawing.Point(555, 2)
        Me.LblDemo.Name = "LblDemo"
        Me.LblDemo.Size = New System.Drawing.Size(96, 41)
        Me.LblDemo.TabIndex = 3
        Me.LblDemo.Text = "DEMO"
        Me.LblDemo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUeberschrift.Location = New System.Drawing.Point(62, 12)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Size = New System.Drawing.Size(197, 20)
        Me.LblUeberschrift.TabIndex = 3
        Me.LblUeberschrift.Text = "Programmeinstellungen"
        '
        'PBoxCS
        '
        Me.PBoxCS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBoxCS.Image = CType(resources.GetObject("PBoxCS.Image"), System.Drawing.Image)
        Me.PBoxCS.Location = New System.Drawing.Point(762, 4)
        Me.PBoxCS.Name = "PBoxCS"
        Me.PBoxCS.Size = New System.Drawing.Size(48, 41)
        Me.PBoxCS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PBoxCS.TabIndex = 19
        Me.PBoxCS.TabStop = False
        '
        'lblMySQLVerbindungsstatus
        '
        Me.lblMySQLVerbindungsstatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMySQLVerbindungsstatus.BackColor = System.Drawing.Color.LightPink
        Me.lblMySQLVerbindungsstatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMySQLVerbindungsstatus.Location = New System.Drawing.Point(657, 4)
        Me.lblMySQLVerbindungsstatus.Name = "lblMySQLVerbindungsstatus"
        Me.lblMySQLVerbindungsstatus.Size = New System.Drawing.Size(98, 41)
        Me.lblMySQLVerbindungsstatus.TabIndex = 4
        Me.lblMySQLVerbindungsstatus.Text = "SW-DB getrennt"
        Me.lblMySQLVerbindungsstatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdExit
        '
        Me.CmdExit.Image = My.Resources.Resources.Door
        Me.CmdExit.Location = New System.Drawing.Point(3, 3)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(41, 41)
        Me.CmdExit.TabIndex = 0
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(200, 100)
        Me.Panel4.TabIndex = 0
        '
        'NavAllgemein
        '
        Me.NavAllgemein.Control = Nothing
        Me.NavAllgemein.Expanded = True
        Me.NavAllgemein.Image = CType(resources.GetObject("NavAllgemein.Image"), System.Drawing.Image)
        Me.NavAllgemein.ScreenTip = NavigatorScreenTip4
        Me.NavAllgemein.Text = "Datenzugriff"
        '
        'FrmEinstAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(858, 537)
        Me.Controls.Add(Me.Panellinks)
        Me.Controls.Add(Me.Paneloben)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "FrmEinstAllgemein"
        Me.Text = "Konfigurationseinstellungen - ShopConnectFlex für Shopware 5"
        Me.Panellinks.ResumeLayout(False)
        CType(Me.Navigator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Navigator, System.Windows.Forms.Control).ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Paneloben.ResumeLayout(False)
        Me.Paneloben.PerformLayout()
        CType(Me.PBoxCS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panellinks As Panel
    Friend WithEvents Paneloben As Panel
    Friend WithEvents CmdExit As Button
    Friend WithEvents Navigator As PureComponents.ActionSet.Navigators.OutlookNavigator
    Friend WithEvents NavAllgemein As PureComponents.ActionSet.Navigators.Items.NavigatorControlGroup
    Friend WithEvents NavWartung As PureComponents.ActionSet.Navigators.Items.NavigatorControlGroup
    Friend WithEvents Panel2 As Panel
    Friend WithEvents NavSynchronisation As PureComponents.ActionSet.Navigators.Items.NavigatorControlGroup
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents NavDatenbankzugriff As PureComponents.ActionSet.Navigators.Items.NavigatorControlGroup
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblMySQLVerbindungsstatus As Label
    Friend WithEvents PBoxCS As PictureBox
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents LblDemo As Label
    Friend WithEvents ImageListDatenbankzugriff As ImageList
    Friend WithEvents ImageListSynchronisation As ImageList
    Friend WithEvents ImageListWartung As ImageList
    Friend WithEvents TVDatenbankzugriff2 As TreeView
    Friend WithEvents TVSync2 As TreeView
    Friend WithEvents TVWartung As TreeView
    Friend WithEvents CmdHilfe As Button
End Class
