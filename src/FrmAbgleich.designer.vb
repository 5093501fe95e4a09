Partial Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim GroupBoxStyle1 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle1 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAbgleich))
        Dim DividerStyle1 As PureComponents.EntrySet.Controls.DividerStyle = New PureComponents.EntrySet.Controls.DividerStyle()
        Dim GroupBoxStyle2 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle2 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LightGridImageResources1 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization1 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation1 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu1 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
        Dim LightGridStyle1 As PureComponents.EntrySet.Lists.LightGridStyle = New PureComponents.EntrySet.Lists.LightGridStyle()
        Dim LightGridBackgroundStyle1 As PureComponents.EntrySet.Lists.LightGridBackgroundStyle = New PureComponents.EntrySet.Lists.LightGridBackgroundStyle()
        Dim LightGridBandStyle1 As PureComponents.EntrySet.Lists.LightGridBandStyle = New PureComponents.EntrySet.Lists.LightGridBandStyle()
        Dim LightGridColumnHeaderStyle1 As PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle = New PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle()
        Dim LightGridFilterStyle1 As PureComponents.EntrySet.Lists.LightGridFilterStyle = New PureComponents.EntrySet.Lists.LightGridFilterStyle()
        Dim LightGridFxRowStyle1 As PureComponents.EntrySet.Lists.LightGridFxRowStyle = New PureComponents.EntrySet.Lists.LightGridFxRowStyle()
        Dim LightGridHeaderStyle1 As PureComponents.EntrySet.Lists.LightGridHeaderStyle = New PureComponents.EntrySet.Lists.LightGridHeaderStyle()
        Dim LightGridInsertStyle1 As PureComponents.EntrySet.Lists.LightGridInsertStyle = New PureComponents.EntrySet.Lists.LightGridInsertStyle()
        Dim LightGridListNavigatorStyle1 As PureComponents.EntrySet.Lists.LightGridListNavigatorStyle = New PureComponents.EntrySet.Lists.LightGridListNavigatorStyle()
        Dim LightGridListStyle1 As PureComponents.EntrySet.Lists.LightGridListStyle = New PureComponents.EntrySet.Lists.LightGridListStyle()
        Dim LightGridRowHeaderStyle1 As PureComponents.EntrySet.Lists.LightGridRowHeaderStyle = New PureComponents.EntrySet.Lists.LightGridRowHeaderStyle()
        Dim LightGridStatusRowStyle1 As PureComponents.EntrySet.Lists.LightGridStatusRowStyle = New PureComponents.EntrySet.Lists.LightGridStatusRowStyle()
        Dim LightGridTotalRowStyle1 As PureComponents.EntrySet.Lists.LightGridTotalRowStyle = New PureComponents.EntrySet.Lists.LightGridTotalRowStyle()
        Dim LightGridImageResources2 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization2 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation2 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu2 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow2 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow2 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow2 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
        Dim LightGridStyle2 As PureComponents.EntrySet.Lists.LightGridStyle = New PureComponents.EntrySet.Lists.LightGridStyle()
        Dim LightGridBackgroundStyle2 As PureComponents.EntrySet.Lists.LightGridBackgroundStyle = New PureComponents.EntrySet.Lists.LightGridBackgroundStyle()
        Dim LightGridBandStyle2 As PureComponents.EntrySet.Lists.LightGridBandStyle = New PureComponents.EntrySet.Lists.LightGridBandStyle()
        Dim LightGridColumnHeaderStyle2 As PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle = New PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle()
        Dim LightGridFilterStyle2 As PureComponents.EntrySet.Lists.LightGridFilterStyle = New PureComponents.EntrySet.Lists.LightGridFilterStyle()
        Dim LightGridFxRowStyle2 As PureComponents.EntrySet.Lists.LightGridFxRowStyle = New PureComponents.EntrySet.Lists.LightGridFxRowStyle()
        Dim LightGridHeaderStyle2 As PureComponents.EntrySet.Lists.LightGridHeaderStyle = New PureComponents.EntrySet.Lists.LightGridHeaderStyle()
        Dim LightGridInsertStyle2 As PureComponents.EntrySet.Lists.LightGridInsertStyle = New PureComponents.EntrySet.Lists.LightGridInsertStyle()
        Dim LightGridListNavigatorStyle2 As PureComponents.EntrySet.Lists.LightGridListNavigatorStyle = New PureComponents.EntrySet.Lists.LightGridListNavigatorStyle()
        Dim LightGridListStyle2 As PureComponents.EntrySet.Lists.LightGridListStyle = New PureComponents.EntrySet.Lists.LightGridListStyle()
        Dim LightGridRowHeaderStyle2 As PureComponents.EntrySet.Lists.LightGridRowHeaderStyle = New PureComponents.EntrySet.Lists.LightGridRowHeaderStyle()
        Dim LightGridStatusRowStyle2 As PureComponents.EntrySet.Lists.LightGridStatusRowStyle = New PureComponents.EntrySet.Lists.LightGridStatusRowStyle()
        Dim LightGridTotalRowStyle2 As PureComponents.EntrySet.Lists.LightGridTotalRowStyle = New PureComponents.EntrySet.Lists.LightGridTotalRowStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.grpBoxBestellungen = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdSyncBestellungen = New System.Windows.Forms.Button()
        Me.lblLtzSyncBestellungen = New PureComponents.EntrySet.Controls.Label()
        Me.cmdAdrDublette = New PureComponents.EntrySet.Controls.Button()
        Me.lblNächsterSyncBestellungen = New PureComponents.EntrySet.Controls.Label()
        Me.lblSyncStatusBestellungen = New PureComponents.EntrySet.Controls.Label()
        Me.PBarBestellungen = New System.Windows.Forms.ProgressBar()
        Me.cmdPlayBestellungen = New System.Windows.Forms.Button()
        Me.ILPlay = New System.Windows.Forms.ImageList(Me.components)
        Me.Divider = New PureComponents.EntrySet.Controls.Divider()
        Me.PBoxCS = New System.Windows.Forms.PictureBox()
        Me.GrpBoxArtikel = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdSyncUpload = New System.Windows.Forms.Button()
        Me.lblFTPQueue_Count = New PureComponents.EntrySet.Controls.Label()
        Me.lblLtzSyncUpload = New PureComponents.EntrySet.Controls.Label()
        Me.cmdPlayUpload = New System.Windows.Forms.Button()
        Me.lblNächsterSyncUpload = New PureComponents.EntrySet.Controls.Label()
        Me.lblSyncStatusUpload = New PureComponents.EntrySet.Controls.Label()
        Me.PBarUpload = New System.Windows.Forms.ProgressBar()
        Me.cmdDBSync = New PureComponents.EntrySet.Controls.Button()
        Me.DGVSyncUpload = New PureComponents.EntrySet.Lists.LightGrid()
        Me.DGVSyncBestellungen = New PureComponents.EntrySet.Lists.LightGrid()
        Me.BGWUP_ArtikelKategorien = New System.ComponentModel.BackgroundWorker()
        Me.ImageListDGVFarben = New System.Windows.Forms.ImageList(Me.components)
        Me.BGWUP_Artikel = New System.ComponentModel.BackgroundWorker()
        Me.BGWUP_Adresse = New System.ComponentModel.BackgroundWorker()
        Me.BGWUP_LagerUndUmsatz = New System.ComponentModel.BackgroundWorker()
        Me.TimerAbgleichen = New System.Windows.Forms.Timer(Me.components)
        Me.BGWDown_Adresse = New System.ComponentModel.BackgroundWorker()
        Me.BGWDown_Order = New System.ComponentModel.BackgroundWorker()
        Me.BGWDown_Versandstatus = New System.ComponentModel.BackgroundWorker()
        Me.BGWDown_Bestellungstatus = New System.ComponentModel.BackgroundWorker()
        Me.BGWDown_Bezahlstatus = New System.ComponentModel.BackgroundWorker()
        Me.BGWUP_Adresse52 = New System.ComponentModel.BackgroundWorker()
        Me.BGWUP_IndivPreise = New System.ComponentModel.BackgroundWorker()
        Me.cmdDiag = New System.Windows.Forms.Button()
        Me.PanelOben.SuspendLayout()
        Me.grpBoxBestellungen.SuspendLayout()
        CType(Me.lblLtzSyncBestellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAdrDublette, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNächsterSyncBestellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyncStatusBestellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBoxCS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBoxArtikel.SuspendLayout()
        CType(Me.lblFTPQueue_Count, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLtzSyncUpload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNächsterSyncUpload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyncStatusUpload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdDBSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVSyncUpload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVSyncBestellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.Transparent
        Me.PanelOben.Controls.Add(Me.CmdExit)
        Me.PanelOben.Controls.Add(Me.grpBoxBestellungen)
        Me.PanelOben.Controls.Add(Me.Divider)
        Me.PanelOben.Controls.Add(Me.PBoxCS)
        Me.PanelOben.Controls.Add(Me.GrpBoxArtikel)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(949, 151)
        Me.PanelOben.TabIndex = 0
        '
        'CmdExit
        '
        Me.CmdExit.Image = My.Resources.Resources.Door
        Me.CmdExit.Location = New System.Drawing.Point(12, 12)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(41, 41)
        Me.CmdExit.TabIndex = 13
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'grpBoxBestellungen
        '
        Me.grpBoxBestellungen.Controls.Add(Me.cmdDiag)
        Me.grpBoxBestellungen.Controls.Add(Me.cmdSyncBestellungen)
        Me.grpBoxBestellungen.Controls.Add(Me.lblLtzSyncBestellungen)
        Me.grpBoxBestellungen.Controls.Add(Me.cmdAdrDublette)
        Me.grpBoxBestellungen.Controls.Add(Me.lblNächsterSyncBestellungen)
        Me.grpBoxBestellungen.Controls.Add(Me.lblSyncStatusBestellungen)
        Me.grpBoxBestellungen.Controls.Add(Me.PBarBestellungen)
        Me.grpBoxBestellungen.Controls.Add(Me.cmdPlayBestellungen)
        Me.grpBoxBestellungen.Location = New System.Drawing.Point(59, 12)
        Me.grpBoxBestellungen.Name = "grpBoxBestellungen"
        Me.grpBoxBestellungen.Size = New System.Drawing.Size(407, 125)
        GroupBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle1.HeaderStyle = GroupBoxHeaderStyle1
        Me.grpBoxBestellungen.Style = GroupBoxStyle1
        Me.grpBoxBestellungen.TabIndex = 19
        Me.grpBoxBestellungen.Text = "Download: Bestellungen + Adressen"
        '
        'cmdSyncBestellungen
        '
        Me.cmdSyncBestellungen.Image = My.Resources.Resources.OKButton16
        Me.cmdSyncBestellungen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSyncBestellungen.Location = New System.Drawing.Point(8, 23)
        Me.cmdSyncBestellungen.Name = "cmdSyncBestellungen"
        Me.cmdSyncBestellungen.Size = New System.Drawing.Size(108, 24)
        Me.cmdSyncBestellungen.TabIndex = 13
        Me.cmdSyncBestellungen.Text = "jetzt abgleichen"
        Me.cmdSyncBestellungen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSyncBestellungen.UseVisualStyleBackColor = True
        '
        'lblLtzSyncBestellungen
        '
        Me.lblLtzSyncBestellungen.BackColor = System.Drawing.Color.Transparent
        Me.lblLtzSyncBestellungen.ForeColor = System.Drawing.Color.Black
        Me.lblLtzSyncBestellungen.Location = New System.Drawing.Point(122, 29)
        Me.lblLtzSyncBestellungen.Name = "lblLtzSyncBestellungen"
        Me.lblLtzSyncBestellungen.Size = New System.Drawing.Size(271, 15)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLtzSyncBestellungen.Style = LabelStyle1
        Me.lblLtzSyncBestellungen.TabIndex = 8
        Me.lblLtzSyncBestellungen.TabStop = False
        Me.lblLtzSyncBestellungen.Text = "letzter Abgleich: -----"
        '
        'cmdAdrDublette
        '
        Me.cmdAdrDublette.Description = Nothing
        Me.cmdAdrDublette.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAdrDublette.Image = My.Resources.Resources.lightning
        Me.cmdAdrDublette.Location = New System.Drawing.Point(247, 54)
        Me.cmdAdrDublette.Name = "cmdAdrDublette"
        Me.cmdAdrDublette.Size = New System.Drawing.Size(146, 40)
        ButtonStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        ButtonStyle1.BorderColor = System.Drawing.Color.Gray
        ButtonStyle1.FadeColor = System.Drawing.Color.Gainsboro
        ButtonStyle1.FillStyle = PureComponents.EntrySet.FillStyle.On
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        ButtonStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ButtonStyle1.Theme = PureComponents.EntrySet.Controls.ButtonTheme.Custom
        Me.cmdAdrDublette.Style = ButtonStyle1
        Me.cmdAdrDublette.TabIndex = 22
        Me.cmdAdrDublette.Text = "Dublette gefunden"
        Me.cmdAdrDublette.Visible = False
        '
        'lblNächsterSyncBestellungen
        '
        Me.lblNächsterSyncBestellungen.BackColor = System.Drawing.Color.Transparent
        Me.lblNächsterSyncBestellungen.ForeColor = System.Drawing.Color.Black
        Me.lblNächsterSyncBestellungen.Location = New System.Drawing.Point(36, 54)
        Me.lblNächsterSyncBestellungen.Name = "lblNächsterSyncBestellungen"
        Me.lblNächsterSyncBestellungen.Size = New System.Drawing.Size(194, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNächsterSyncBestellungen.Style = LabelStyle2
        Me.lblNächsterSyncBestellungen.TabIndex = 9
        Me.lblNächsterSyncBestellungen.TabStop = False
        Me.lblNächsterSyncBestellungen.Text = "nächste Synchronisation"
        Me.lblNächsterSyncBestellungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyncStatusBestellungen
        '
        Me.lblSyncStatusBestellungen.BackColor = System.Drawing.Color.Transparent
        Me.lblSyncStatusBestellungen.ForeColor = System.Drawing.Color.Black
        Me.lblSyncStatusBestellungen.Location = New System.Drawing.Point(9, 79)
        Me.lblSyncStatusBestellungen.Name = "lblSyncStatusBestellungen"
        Me.lblSyncStatusBestellungen.Size = New System.Drawing.Size(221, 17)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncStatusBestellungen.Style = LabelStyle3
        Me.lblSyncStatusBestellungen.TabIndex = 11
        Me.lblSyncStatusBestellungen.TabStop = False
        Me.lblSyncStatusBestellungen.Text = "Bestellungensynchronisation"
        '
        'PBarBestellungen
        '
        Me.PBarBestellungen.Location = New System.Drawing.Point(8, 102)
        Me.PBarBestellungen.Name = "PBarBestellungen"
        Me.PBarBestellungen.Size = New System.Drawing.Size(260, 15)
        Me.PBarBestellungen.TabIndex = 7
        Me.PBarBestellungen.Value = 50
        '
        'cmdPlayBestellungen
        '
        Me.cmdPlayBestellungen.ImageIndex = 1
        Me.cmdPlayBestellungen.ImageList = Me.ILPlay
        Me.cmdPlayBestellungen.Location = New System.Drawing.Point(8, 53)
        Me.cmdPlayBestellungen.Name = "cmdPlayBestellungen"
        Me.cmdPlayBestellungen.Size = New System.Drawing.Size(22, 22)
        Me.cmdPlayBestellungen.TabIndex = 20
        Me.cmdPlayBestellungen.UseVisualStyleBackColor = True
        '
        'ILPlay
        '
        Me.ILPlay.ImageStream = CType(resources.GetObject("ILPlay.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILPlay.TransparentColor = System.Drawing.Color.Transparent
        Me.ILPlay.Images.SetKeyName(0, "control_stop.png")
        Me.ILPlay.Images.SetKeyName(1, "control_play_blue.png")
        '
        'Divider
        '
        Me.Divider.Location = New System.Drawing.Point(472, 15)
        Me.Divider.Name = "Divider"
        Me.Divider.Orientation = PureComponents.EntrySet.Controls.DividerOrientation.Vertical
        Me.Divider.Size = New System.Drawing.Size(10, 122)
        DividerStyle1.Fading = PureComponents.EntrySet.Controls.DividerFading.End
        DividerStyle1.LineStyle = PureComponents.EntrySet.Controls.DividerLineStyle.Dashed
        Me.Divider.Style = DividerStyle1
        Me.Divider.TabIndex = 5
        Me.Divider.TabStop = False
        '
        'PBoxCS
        '
        Me.PBoxCS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBoxCS.Image = CType(resources.GetObject("PBoxCS.Image"), System.Drawing.Image)
        Me.PBoxCS.Location = New System.Drawing.Point(858, 3)
        Me.PBoxCS.Name = "PBoxCS"
        Me.PBoxCS.Size = New System.Drawing.Size(48, 42)
        Me.PBoxCS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PBoxCS.TabIndex = 18
        Me.PBoxCS.TabStop = False
        '
        'GrpBoxArtikel
        '
        Me.GrpBoxArtikel.Controls.Add(Me.cmdSyncUpload)
        Me.GrpBoxArtikel.Controls.Add(Me.lblFTPQueue_Count)
        Me.GrpBoxArtikel.Controls.Add(Me.lblLtzSyncUpload)
        Me.GrpBoxArtikel.Controls.Add(Me.cmdPlayUpload)
        Me.GrpBoxArtikel.Controls.Add(Me.lblNächsterSyncUpload)
        Me.GrpBoxArtikel.Controls.Add(Me.lblSyncStatusUpload)
        Me.GrpBoxArtikel.Controls.Add(Me.PBarUpload)
        Me.GrpBoxArtikel.Location = New System.Drawing.Point(488, 12)
        Me.GrpBoxArtikel.Name = "GrpBoxArtikel"
        Me.GrpBoxArtikel.Size = New System.Drawing.Size(350, 125)
        GroupBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle2.HeaderStyle = GroupBoxHeaderStyle2
        Me.GrpBoxArtikel.Style = GroupBoxStyle2
        Me.GrpBoxArtikel.TabIndex = 13
        Me.GrpBoxArtikel.Text = "Upload: Artikel + Adressen"
        '
        'cmdSyncUpload
        '
        Me.cmdSyncUpload.Image = My.Resources.Resources.OKButton16
        Me.cmdSyncUpload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSyncUpload.Location = New System.Drawing.Point(9, 23)
        Me.cmdSyncUpload.Name = "cmdSyncUpload"
        Me.cmdSyncUpload.Size = New System.Drawing.Size(108, 24)
        Me.cmdSyncUpload.TabIndex = 13
        Me.cmdSyncUpload.Text = "jetzt abgleichen"
        Me.cmdSyncUpload.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSyncUpload.UseVisualStyleBackColor = True
        '
        'lblFTPQueue_Count
        '
        Me.lblFTPQueue_Count.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPQueue_Count.ForeColor = System.Drawing.Color.Black
        Me.lblFTPQueue_Count.Location = New System.Drawing.Point(193, 52)
        Me.lblFTPQueue_Count.Name = "lblFTPQueue_Count"
        Me.lblFTPQueue_Count.Size = New System.Drawing.Size(225, 30)
        LabelStyle4.BackColor = System.Drawing.Color.Aquamarine
        LabelStyle4.BorderStyle = PureComponents.EntrySet.BorderStyle.Rectangle
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPQueue_Count.Style = LabelStyle4
        Me.lblFTPQueue_Count.TabIndex = 20
        Me.lblFTPQueue_Count.TabStop = False
        Me.lblFTPQueue_Count.Text = "0 Dateien in der Uploadwarteschlange"
        Me.lblFTPQueue_Count.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLtzSyncUpload
        '
        Me.lblLtzSyncUpload.BackColor = System.Drawing.Color.Transparent
        Me.lblLtzSyncUpload.ForeColor = System.Drawing.Color.Black
        Me.lblLtzSyncUpload.Location = New System.Drawing.Point(122, 29)
        Me.lblLtzSyncUpload.Name = "lblLtzSyncUpload"
        Me.lblLtzSyncUpload.Size = New System.Drawing.Size(225, 15)
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLtzSyncUpload.Style = LabelStyle5
        Me.lblLtzSyncUpload.TabIndex = 14
        Me.lblLtzSyncUpload.TabStop = False
        Me.lblLtzSyncUpload.Text = "letzter Abgleich: -----"
        '
        'cmdPlayUpload
        '
        Me.cmdPlayUpload.ImageIndex = 1
        Me.cmdPlayUpload.ImageList = Me.ILPlay
        Me.cmdPlayUpload.Location = New System.Drawing.Point(8, 53)
        Me.cmdPlayUpload.Name = "cmdPlayUpload"
        Me.cmdPlayUpload.Size = New System.Drawing.Size(22, 22)
        Me.cmdPlayUpload.TabIndex = 4
        Me.cmdPlayUpload.UseVisualStyleBackColor = True
        '
        'lblNächsterSyncUpload
        '
        Me.lblNächsterSyncUpload.BackColor = System.Drawing.Color.Transparent
        Me.lblNächsterSyncUpload.ForeColor = System.Drawing.Color.Black
        Me.lblNächsterSyncUpload.Location = New System.Drawing.Point(36, 54)
        Me.lblNächsterSyncUpload.Name = "lblNächsterSyncUpload"
        Me.lblNächsterSyncUpload.Size = New System.Drawing.Size(211, 20)
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNächsterSyncUpload.Style = LabelStyle6
        Me.lblNächsterSyncUpload.TabIndex = 15
        Me.lblNächsterSyncUpload.TabStop = False
        Me.lblNächsterSyncUpload.Text = "nächste Synchronisation"
        Me.lblNächsterSyncUpload.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyncStatusUpload
        '
        Me.lblSyncStatusUpload.BackColor = System.Drawing.Color.Transparent
        Me.lblSyncStatusUpload.ForeColor = System.Drawing.Color.Black
        Me.lblSyncStatusUpload.Location = New System.Drawing.Point(9, 79)
        Me.lblSyncStatusUpload.Name = "lblSyncStatusUpload"
        Me.lblSyncStatusUpload.Size = New System.Drawing.Size(260, 15)
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncStatusUpload.Style = LabelStyle7
        Me.lblSyncStatusUpload.TabIndex = 17
        Me.lblSyncStatusUpload.TabStop = False
        Me.lblSyncStatusUpload.Text = "Artikelsynchronisation"
        '
        'PBarUpload
        '
        Me.PBarUpload.Location = New System.Drawing.Point(8, 102)
        Me.PBarUpload.Name = "PBarUpload"
        Me.PBarUpload.Size = New System.Drawing.Size(260, 15)
        Me.PBarUpload.TabIndex = 13
        Me.PBarUpload.Value = 50
        '
        'cmdDBSync
        '
        Me.cmdDBSync.Description = Nothing
        Me.cmdDBSync.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdDBSync.Location = New System.Drawing.Point(306, 230)
        Me.cmdDBSync.Name = "cmdDBSync"
        Me.cmdDBSync.Size = New System.Drawing.Size(226, 76)
        ButtonStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        ButtonStyle2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        ButtonStyle2.FillStyle = PureComponents.EntrySet.FillStyle.On
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ButtonStyle2.Theme = PureComponents.EntrySet.Controls.ButtonTheme.Custom
        Me.cmdDBSync.Style = ButtonStyle2
        Me.cmdDBSync.TabIndex = 12
        Me.cmdDBSync.Text = "DBSync"
        Me.cmdDBSync.Visible = False
        '
        'DGVSyncUpload
        '
        Me.DGVSyncUpload.HeaderText = "Artikel"
        Me.DGVSyncUpload.ImageResources = LightGridImageResources1
        LightGridLocalization1.EditorValidation = LightGridLocalizationEditorValidation1
        LightGridLocalizationFilterMenu1.FxRow = "Fx Row"
        LightGridLocalization1.FilterMenu = LightGridLocalizationFilterMenu1
        LightGridLocalization1.FilterRow = LightGridLocalizationFilterRow1
        LightGridLocalization1.ListNavigatorRow = LightGridLocalizationListNavigatorRow1
        LightGridLocalization1.TotalRow = LightGridLocalizationTotalRow1
        Me.DGVSyncUpload.Localization = LightGridLocalization1
        Me.DGVSyncUpload.Location = New System.Drawing.Point(512, 157)
        Me.DGVSyncUpload.Name = "DGVSyncUpload"
        Me.DGVSyncUpload.Size = New System.Drawing.Size(260, 208)
        Me.DGVSyncUpload.StatusRowText = "Anzahl Artikel im Shop"
        LightGridStyle1.BackgroundStyle = LightGridBackgroundStyle1
        LightGridStyle1.BandStyle = LightGridBandStyle1
        LightGridStyle1.ColumnHeaderStyle = LightGridColumnHeaderStyle1
        LightGridStyle1.FilterStyle = LightGridFilterStyle1
        LightGridFxRowStyle1.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle1.FxRowStyle = LightGridFxRowStyle1
        LightGridStyle1.GridHeaderStyle = LightGridHeaderStyle1
        LightGridInsertStyle1.LineColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        LightGridStyle1.InsertStyle = LightGridInsertStyle1
        LightGridStyle1.ListNavigatorStyle = LightGridListNavigatorStyle1
        LightGridStyle1.ListStyle = LightGridListStyle1
        LightGridStyle1.RowHeaderStyle = LightGridRowHeaderStyle1
        LightGridStyle1.StatusRowStyle = LightGridStatusRowStyle1
        LightGridTotalRowStyle1.Width = 90
        LightGridStyle1.TotalRowStyle = LightGridTotalRowStyle1
        Me.DGVSyncUpload.Style = LightGridStyle1
        Me.DGVSyncUpload.TabIndex = 1
        '
        'DGVSyncBestellungen
        '
        Me.DGVSyncBestellungen.HeaderText = "Bestellungen"
        Me.DGVSyncBestellungen.ImageResources = LightGridImageResources2
        LightGridLocalization2.EditorValidation = LightGridLocalizationEditorValidation2
        LightGridLocalizationFilterMenu2.FxRow = "Fx Row"
        LightGridLocalization2.FilterMenu = LightGridLocalizationFilterMenu2
        LightGridLocalization2.FilterRow = LightGridLocalizationFilterRow2
        LightGridLocalization2.ListNavigatorRow = LightGridLocalizationListNavigatorRow2
        LightGridLocalization2.TotalRow = LightGridLocalizationTotalRow2
        Me.DGVSyncBestellungen.Localization = LightGridLocalization2
        Me.DGVSyncBestellungen.Location = New System.Drawing.Point(12, 157)
        Me.DGVSyncBestellungen.Name = "DGVSyncBestellungen"
        Me.DGVSyncBestellungen.Size = New System.Drawing.Size(260, 208)
        Me.DGVSyncBestellungen.StatusRowText = "offene Bestellungen im Shop:"
        LightGridStyle2.BackgroundStyle = LightGridBackgroundStyle2
        LightGridStyle2.BandStyle = LightGridBandStyle2
        LightGridStyle2.ColumnHeaderStyle = LightGridColumnHeaderStyle2
        LightGridStyle2.FilterStyle = LightGridFilterStyle2
        LightGridFxRowStyle2.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle2.FxRowStyle = LightGridFxRowStyle2
        LightGridStyle2.GridHeaderStyle = LightGridHeaderStyle2
        LightGridInsertStyle2.LineColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        LightGridStyle2.InsertStyle = LightGridInsertStyle2
        LightGridStyle2.ListNavigatorStyle = LightGridListNavigatorStyle2
        LightGridStyle2.ListStyle = LightGridListStyle2
        LightGridStyle2.RowHeaderStyle = LightGridRowHeaderStyle2
        LightGridStyle2.StatusRowStyle = LightGridStatusRowStyle2
        LightGridTotalRowStyle2.Width = 90
        LightGridStyle2.TotalRowStyle = LightGridTotalRowStyle2
        Me.DGVSyncBestellungen.Style = LightGridStyle2
        Me.DGVSyncBestellungen.TabIndex = 3
        '
        'BGWUP_ArtikelKategorien
        '
        Me.BGWUP_ArtikelKategorien.WorkerReportsProgress = True
        Me.BGWUP_ArtikelKategorien.WorkerSupportsCancellation = True
        '
        'ImageListDGVFarben
        '
        Me.ImageListDGVFarben.ImageStream = CType(resources.GetObject("ImageListDGVFarben.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListDGVFarben.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListDGVFarben.Images.SetKeyName(0, "Farbkugel_weiss.png")
        Me.ImageListDGVFarben.Images.SetKeyName(1, "Farbkugel_hellgrün.png")
        Me.ImageListDGVFarben.Images.SetKeyName(2, "Farbkugel_grün.png")
        Me.ImageListDGVFarben.Images.SetKeyName(3, "Farbkugel_hellgelb.png")
        Me.ImageListDGVFarben.Images.SetKeyName(4, "Farbkugel_gelb.png")
        Me.ImageListDGVFarben.Images.SetKeyName(5, "Farbkugel_hellrot.png")
        Me.ImageListDGVFarben.Images.SetKeyName(6, "Farbkugel_rot.png")
        '
        'BGWUP_Artikel
        '
        Me.BGWUP_Artikel.WorkerReportsProgress = True
        Me.BGWUP_Artikel.WorkerSupportsCancellation = True
        '
        'BGWUP_Adresse
        '
        Me.BGWUP_Adresse.WorkerReportsProgress = True
        Me.BGWUP_Adresse.WorkerSupportsCancellation = True
        '
        'BGWUP_LagerUndUmsatz
        '
        Me.BGWUP_LagerUndUmsatz.WorkerReportsProgress = True
        Me.BGWUP_LagerUndUmsatz.WorkerSupportsCancellation = True
        '
        'TimerAbgleichen
        '
        Me.TimerAbgleichen.Enabled = True
        Me.TimerAbgleichen.Interval = 1000
        '
        'BGWDown_Adresse
        '
        Me.BGWDown_Adresse.WorkerReportsProgress = True
        Me.BGWDown_Adresse.WorkerSupportsCancellation = True
        '
        'BGWDown_Order
        '
        Me.BGWDown_Order.WorkerReportsProgress = True
        Me.BGWDown_Order.WorkerSupportsCancellation = True
        '
        'BGWDown_Versandstatus
        '
        Me.BGWDown_Versandstatus.WorkerReportsProgress = True
        Me.BGWDown_Versandstatus.WorkerSupportsCancellation = True
        '
        'BGWDown_Bestellungstatus
        '
        Me.BGWDown_Bestellungstatus.WorkerReportsProgress = True
        Me.BGWDown_Bestellungstatus.WorkerSupportsCancellation = True
        '
        'BGWDown_Bezahlstatus
        '
        Me.BGWDown_Bezahlstatus.WorkerReportsProgress = True
        Me.BGWDown_Bezahlstatus.WorkerSupportsCancellation = True
        '
        'BGWUP_Adresse52
        '
        Me.BGWUP_Adresse52.WorkerReportsProgress = True
        Me.BGWUP_Adresse52.WorkerSupportsCancellation = True
        '
        'BGWUP_IndivPreise
        '
        Me.BGWUP_IndivPreise.WorkerReportsProgress = True
        Me.BGWUP_IndivPreise.WorkerSupportsCancellation = True
        '
        'cmdDiag
        '
        Me.cmdDiag.Location = New System.Drawing.Point(267, 0)
        Me.cmdDiag.Name = "cmdDiag"
        Me.cmdDiag.Size = New System.Drawing.Size(126, 20)
        Me.cmdDiag.TabIndex = 13
        Me.cmdDiag.Text = "Diag"
        Me.cmdDiag.UseVisualStyleBackColor = True
        Me.cmdDiag.Visible = False
        '
        'FrmAbgleich
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(949, 563)
        Me.Controls.Add(Me.cmdDBSync)
        Me.Controls.Add(Me.DGVSyncBestellungen)
        Me.Controls.Add(Me.DGVSyncUpload)
        Me.Controls.Add(Me.PanelOben)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmAbgleich"
        Me.Opacity = 0R
        Me.Text = "frmAbgleich"
        Me.PanelOben.ResumeLayout(False)
        Me.grpBoxBestellungen.ResumeLayout(False)
        CType(Me.lblLtzSyncBestellungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAdrDublette, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNächsterSyncBestellungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyncStatusBestellungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBoxCS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBoxArtikel.ResumeLayout(False)
        CType(Me.lblFTPQueue_Count, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLtzSyncUpload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNächsterSyncUpload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyncStatusUpload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdDBSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVSyncUpload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVSyncBestellungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
