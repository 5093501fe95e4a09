Partial Class FrmEinstSyncArtikPreise
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle10 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle11 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle12 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle13 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim DividerStyle1 As PureComponents.EntrySet.Controls.DividerStyle = New PureComponents.EntrySet.Controls.DividerStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle3 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle7 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle8 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip4 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel4 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle4 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle4 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle9 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle10 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip5 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel5 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle5 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle5 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle11 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle12 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip6 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel6 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle6 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle6 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle13 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle14 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip7 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel7 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle7 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle7 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle15 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle16 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip8 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel8 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle8 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle8 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle17 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle18 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip9 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel9 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle9 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle9 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle19 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle20 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip10 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel10 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle10 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle10 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle21 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle22 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip11 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel11 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle11 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle11 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle23 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle24 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip12 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel12 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle12 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle12 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle25 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle26 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip13 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel13 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle13 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle13 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle27 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle28 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip14 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel14 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Me.lblPanelOben = New System.Windows.Forms.Label()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.ComboBPVorschauDemoArtikNr = New System.Windows.Forms.ComboBox()
        Me.lblBPVorschauDemoArtikNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.lbl0 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl1 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl2 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl3 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl4 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl5 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl6 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl7 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl8 = New PureComponents.EntrySet.Controls.Label()
        Me.lbl9 = New PureComponents.EntrySet.Controls.Label()
        Me.lblAbMenge = New PureComponents.EntrySet.Controls.Label()
        Me.Divider1 = New PureComponents.EntrySet.Controls.Divider()
        Me.txtSWPRICEFROM1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICEFROM2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICEFROM4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICEFROM3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICEFROM8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICEFROM9 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICEFROM7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICEFROM6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICEFROM5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE9 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE0 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblPreis = New PureComponents.EntrySet.Controls.Label()
        Me.txtSWPricePercent8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent9 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent0 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblProzente = New PureComponents.EntrySet.Controls.Label()
        Me.txtSWPRICETO8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO9 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO0 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblBisMenge = New PureComponents.EntrySet.Controls.Label()
        Me.lblVorschau = New PureComponents.EntrySet.Controls.Label()
        Me.txtSWPRICEFROM0 = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblVerkaufspreisgruppeBeschreibung = New PureComponents.EntrySet.Controls.Label()
        Me.cmdVKPreisgruppePREIS = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVKPreisgruppeProzent = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVKPreisgruppeAbbruch = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVerkaufspreisgruppeAutofill = New PureComponents.EntrySet.Controls.Button()
        Me.cmdLL_FX = New PureComponents.EntrySet.Controls.Button()
        Me.lblVerkaufspreisgruppe = New PureComponents.EntrySet.Controls.Label()
        Me.lblPriceGroup = New PureComponents.EntrySet.Controls.Label()
        Me.lblPreis_Basis = New PureComponents.EntrySet.Controls.Label()
        Me.lblPseudopreis = New PureComponents.EntrySet.Controls.Label()
        Me.txtSWPRICEFROM = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICETO = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPRICE = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO0 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePSEUDO9 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPricePercent = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblSelFeldPseudopreis = New PureComponents.EntrySet.Controls.Label()
        Me.lblSWPriceLiveVon = New PureComponents.EntrySet.Controls.Label()
        Me.txtSWPriceLiveVon = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceLiveBis = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblSWPriceLiveBis = New PureComponents.EntrySet.Controls.Label()
        Me.lblSWPriceLive = New PureComponents.EntrySet.Controls.Label()
        Me.txtSWPriceLive = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblLiveshoppingHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.chkArtikLiveshoppingAktiv = New PureComponents.EntrySet.Controls.CheckBox()
        Me.Timer_VorschauDemoNr = New System.Windows.Forms.Timer(Me.components)
        Me.ComboPriceGroup = New System.Windows.Forms.ComboBox()
        Me.ComboVerkaufspreisgruppe = New System.Windows.Forms.ComboBox()
        Me.ComboSelFeldPseudopreis = New System.Windows.Forms.ComboBox()
        Me.Lbl30TagePreis = New PureComponents.EntrySet.Controls.Label()
        Me.txtSWPriceRegulation = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation0 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation1 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation2 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation3 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation4 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation5 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation6 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation7 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation8 = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSWPriceRegulation9 = New PureComponents.EntrySet.Controls.EditBox()
        Me.CmdPrüfen = New System.Windows.Forms.Button()
        Me.lblVorschautext = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbl9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAbMenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPreis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblProzente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBisMenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVerkaufspreisgruppeBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVKPreisgruppePREIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVKPreisgruppeProzent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVKPreisgruppeAbbruch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVerkaufspreisgruppeAutofill, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVerkaufspreisgruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPriceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPreis_Basis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPseudopreis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICEFROM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICETO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPRICE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePSEUDO9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPricePercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSelFeldPseudopreis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSWPriceLiveVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceLiveVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceLiveBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSWPriceLiveBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSWPriceLive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceLive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLiveshoppingHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lbl30TagePreis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSWPriceRegulation9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPanelOben
        '
        Me.lblPanelOben.AutoSize = True
        Me.lblPanelOben.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanelOben.Location = New System.Drawing.Point(12, 9)
        Me.lblPanelOben.Name = "lblPanelOben"
        Me.lblPanelOben.Size = New System.Drawing.Size(167, 24)
        Me.lblPanelOben.TabIndex = 0
        Me.lblPanelOben.Text = "Artikel Staffelpreise"
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.lblPanelOben)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(1065, 41)
        Me.PanelOben.TabIndex = 174
        '
        'ComboBPVorschauDemoArtikNr
        '
        Me.ComboBPVorschauDemoArtikNr.FormattingEnabled = True
        Me.ComboBPVorschauDemoArtikNr.Location = New System.Drawing.Point(327, 12)
        Me.ComboBPVorschauDemoArtikNr.Name = "ComboBPVorschauDemoArtikNr"
        Me.ComboBPVorschauDemoArtikNr.Size = New System.Drawing.Size(313, 21)
        Me.ComboBPVorschauDemoArtikNr.Sorted = True
        Me.ComboBPVorschauDemoArtikNr.TabIndex = 271
        '
        'lblBPVorschauDemoArtikNr
        '
        Me.lblBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoArtikNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoArtikNr.Location = New System.Drawing.Point(185, 12)
        Me.lblBPVorschauDemoArtikNr.Name = "lblBPVorschauDemoArtikNr"
        Me.lblBPVorschauDemoArtikNr.Size = New System.Drawing.Size(136, 17)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoArtikNr.Style = LabelStyle1
        Me.lblBPVorschauDemoArtikNr.TabIndex = 1
        Me.lblBPVorschauDemoArtikNr.TabStop = False
        Me.lblBPVorschauDemoArtikNr.Text = "ArtNr für Vorschaudaten"
        '
        'lblHinweis
        '
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(208, 47)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(566, 54)
        LabelStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle2
        Me.lblHinweis.TabIndex = 176
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "Hier legen Sie fest"
        '
        'lbl0
        '
        Me.lbl0.BackColor = System.Drawing.Color.Transparent
        Me.lbl0.ForeColor = System.Drawing.Color.Black
        Me.lbl0.Location = New System.Drawing.Point(22, 199)
        Me.lbl0.Name = "lbl0"
        Me.lbl0.Size = New System.Drawing.Size(82, 20)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl0.Style = LabelStyle3
        Me.lbl0.TabIndex = 177
        Me.lbl0.TabStop = False
        Me.lbl0.Text = "Staffelpreis 0"
        '
        'lbl1
        '
        Me.lbl1.BackColor = System.Drawing.Color.Transparent
        Me.lbl1.ForeColor = System.Drawing.Color.Black
        Me.lbl1.Location = New System.Drawing.Point(22, 225)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(82, 20)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.Style = LabelStyle4
        Me.lbl1.TabIndex = 178
        Me.lbl1.TabStop = False
        Me.lbl1.Text = "Staffelpreis 1"
        '
        'lbl2
        '
        Me.lbl2.BackColor = System.Drawing.Color.Transparent
        Me.lbl2.ForeColor = System.Drawing.Color.Black
        Me.lbl2.Location = New System.Drawing.Point(22, 251)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(82, 20)
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.Style = LabelStyle5
        Me.lbl2.TabIndex = 179
        Me.lbl2.TabStop = False
        Me.lbl2.Text = "Staffelpreis 2"
        '
        'lbl3
        '
        Me.lbl3.BackColor = System.Drawing.Color.Transparent
        Me.lbl3.ForeColor = System.Drawing.Color.Black
        Me.lbl3.Location = New System.Drawing.Point(22, 277)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(82, 20)
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.Style = LabelStyle6
        Me.lbl3.TabIndex = 180
        Me.lbl3.TabStop = False
        Me.lbl3.Text = "Staffelpreis 3"
        '
        'lbl4
        '
        Me.lbl4.BackColor = System.Drawing.Color.Transparent
        Me.lbl4.ForeColor = System.Drawing.Color.Black
        Me.lbl4.Location = New System.Drawing.Point(22, 303)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(82, 20)
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.Style = LabelStyle7
        Me.lbl4.TabIndex = 181
        Me.lbl4.TabStop = False
        Me.lbl4.Text = "Staffelpreis 4"
        '
        'lbl5
        '
        Me.lbl5.BackColor = System.Drawing.Color.Transparent
        Me.lbl5.ForeColor = System.Drawing.Color.Black
        Me.lbl5.Location = New System.Drawing.Point(22, 329)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(82, 20)
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl5.Style = LabelStyle8
        Me.lbl5.TabIndex = 182
        Me.lbl5.TabStop = False
        Me.lbl5.Text = "Staffelpreis 5"
        '
        'lbl6
        '
        Me.lbl6.BackColor = System.Drawing.Color.Transparent
        Me.lbl6.ForeColor = System.Drawing.Color.Black
        Me.lbl6.Location = New System.Drawing.Point(22, 355)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(82, 20)
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl6.Style = LabelStyle9
        Me.lbl6.TabIndex = 183
        Me.lbl6.TabStop = False
        Me.lbl6.Text = "Staffelpreis 6"
        '
        'lbl7
        '
        Me.lbl7.BackColor = System.Drawing.Color.Transparent
        Me.lbl7.ForeColor = System.Drawing.Color.Black
        Me.lbl7.Location = New System.Drawing.Point(22, 381)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(82, 20)
        LabelStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl7.Style = LabelStyle10
        Me.lbl7.TabIndex = 184
        Me.lbl7.TabStop = False
        Me.lbl7.Text = "Staffelpreis 7"
        '
        'lbl8
        '
        Me.lbl8.BackColor = System.Drawing.Color.Transparent
        Me.lbl8.ForeColor = System.Drawing.Color.Black
        Me.lbl8.Location = New System.Drawing.Point(22, 407)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(82, 20)
        LabelStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl8.Style = LabelStyle11
        Me.lbl8.TabIndex = 185
        Me.lbl8.TabStop = False
        Me.lbl8.Text = "Staffelpreis 8"
        '
        'lbl9
        '
        Me.lbl9.BackColor = System.Drawing.Color.Transparent
        Me.lbl9.ForeColor = System.Drawing.Color.Black
        Me.lbl9.Location = New System.Drawing.Point(22, 433)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(82, 20)
        LabelStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl9.Style = LabelStyle12
        Me.lbl9.TabIndex = 186
        Me.lbl9.TabStop = False
        Me.lbl9.Text = "Staffelpreis 9"
        '
        'lblAbMenge
        '
        Me.lblAbMenge.BackColor = System.Drawing.Color.Transparent
        Me.lblAbMenge.ForeColor = System.Drawing.Color.Black
        Me.lblAbMenge.Location = New System.Drawing.Point(110, 133)
        Me.lblAbMenge.Name = "lblAbMenge"
        Me.lblAbMenge.Size = New System.Drawing.Size(128, 18)
        LabelStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbMenge.Style = LabelStyle13
        Me.lblAbMenge.TabIndex = 187
        Me.lblAbMenge.TabStop = False
        Me.lblAbMenge.Text = "ab Menge"
        Me.lblAbMenge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Divider1
        '
        Me.Divider1.Location = New System.Drawing.Point(22, 157)
        Me.Divider1.Name = "Divider1"
        Me.Divider1.Size = New System.Drawing.Size(1010, 10)
        DividerStyle1.Fading = PureComponents.EntrySet.Controls.DividerFading.None
        DividerStyle1.LineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Divider1.Style = DividerStyle1
        Me.Divider1.TabIndex = 188
        Me.Divider1.TabStop = False
        '
        'txtSWPRICEFROM1
        '
        Me.txtSWPRICEFROM1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM1.Description = Nothing
        Me.txtSWPRICEFROM1.HintText = ""
        Me.txtSWPRICEFROM1.LeftMark.Style = MarkStyle1
        Me.txtSWPRICEFROM1.Location = New System.Drawing.Point(110, 225)
        Me.txtSWPRICEFROM1.Name = "txtSWPRICEFROM1"
        Me.txtSWPRICEFROM1.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM1.ScreenTip = ScreenTip1
        Me.txtSWPRICEFROM1.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM1.StickyLabel = StickyLabel1
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtSWPRICEFROM1.Style = EditBoxStyle1
        Me.txtSWPRICEFROM1.TabIndex = 6
        '
        'txtSWPRICEFROM2
        '
        Me.txtSWPRICEFROM2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM2.Description = Nothing
        Me.txtSWPRICEFROM2.HintText = ""
        Me.txtSWPRICEFROM2.LeftMark.Style = MarkStyle3
        Me.txtSWPRICEFROM2.Location = New System.Drawing.Point(110, 251)
        Me.txtSWPRICEFROM2.Name = "txtSWPRICEFROM2"
        Me.txtSWPRICEFROM2.RightMark.Style = MarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM2.ScreenTip = ScreenTip2
        Me.txtSWPRICEFROM2.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM2.StickyLabel = StickyLabel2
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.txtSWPRICEFROM2.Style = EditBoxStyle2
        Me.txtSWPRICEFROM2.TabIndex = 10
        '
        'txtSWPRICEFROM4
        '
        Me.txtSWPRICEFROM4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM4.Description = Nothing
        Me.txtSWPRICEFROM4.HintText = ""
        Me.txtSWPRICEFROM4.LeftMark.Style = MarkStyle5
        Me.txtSWPRICEFROM4.Location = New System.Drawing.Point(110, 303)
        Me.txtSWPRICEFROM4.Name = "txtSWPRICEFROM4"
        Me.txtSWPRICEFROM4.RightMark.Style = MarkStyle6
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM4.ScreenTip = ScreenTip3
        Me.txtSWPRICEFROM4.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM4.StickyLabel = StickyLabel3
        EditBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle3.ProgressStyle = ControlProgressStyle3
        Me.txtSWPRICEFROM4.Style = EditBoxStyle3
        Me.txtSWPRICEFROM4.TabIndex = 18
        '
        'txtSWPRICEFROM3
        '
        Me.txtSWPRICEFROM3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM3.Description = Nothing
        Me.txtSWPRICEFROM3.HintText = ""
        Me.txtSWPRICEFROM3.LeftMark.Style = MarkStyle7
        Me.txtSWPRICEFROM3.Location = New System.Drawing.Point(110, 277)
        Me.txtSWPRICEFROM3.Name = "txtSWPRICEFROM3"
        Me.txtSWPRICEFROM3.RightMark.Style = MarkStyle8
        ScreenTip4.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip4.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip4.FadeColor = System.Drawing.Color.White
        ScreenTip4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip4.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM3.ScreenTip = ScreenTip4
        Me.txtSWPRICEFROM3.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM3.StickyLabel = StickyLabel4
        EditBoxStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle4.FadeColor = System.Drawing.Color.White
        EditBoxStyle4.ProgressStyle = ControlProgressStyle4
        Me.txtSWPRICEFROM3.Style = EditBoxStyle4
        Me.txtSWPRICEFROM3.TabIndex = 14
        '
        'txtSWPRICEFROM8
        '
        Me.txtSWPRICEFROM8.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM8.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM8.Description = Nothing
        Me.txtSWPRICEFROM8.HintText = ""
        Me.txtSWPRICEFROM8.LeftMark.Style = MarkStyle9
        Me.txtSWPRICEFROM8.Location = New System.Drawing.Point(110, 407)
        Me.txtSWPRICEFROM8.Name = "txtSWPRICEFROM8"
        Me.txtSWPRICEFROM8.RightMark.Style = MarkStyle10
        ScreenTip5.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip5.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip5.FadeColor = System.Drawing.Color.White
        ScreenTip5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip5.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM8.ScreenTip = ScreenTip5
        Me.txtSWPRICEFROM8.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM8.StickyLabel = StickyLabel5
        EditBoxStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle5.FadeColor = System.Drawing.Color.White
        EditBoxStyle5.ProgressStyle = ControlProgressStyle5
        Me.txtSWPRICEFROM8.Style = EditBoxStyle5
        Me.txtSWPRICEFROM8.TabIndex = 34
        '
        'txtSWPRICEFROM9
        '
        Me.txtSWPRICEFROM9.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM9.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM9.Description = Nothing
        Me.txtSWPRICEFROM9.HintText = ""
        Me.txtSWPRICEFROM9.LeftMark.Style = MarkStyle11
        Me.txtSWPRICEFROM9.Location = New System.Drawing.Point(110, 433)
        Me.txtSWPRICEFROM9.Name = "txtSWPRICEFROM9"
        Me.txtSWPRICEFROM9.RightMark.Style = MarkStyle12
        ScreenTip6.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip6.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip6.FadeColor = System.Drawing.Color.White
        ScreenTip6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip6.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM9.ScreenTip = ScreenTip6
        Me.txtSWPRICEFROM9.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM9.StickyLabel = StickyLabel6
        EditBoxStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle6.FadeColor = System.Drawing.Color.White
        EditBoxStyle6.ProgressStyle = ControlProgressStyle6
        Me.txtSWPRICEFROM9.Style = EditBoxStyle6
        Me.txtSWPRICEFROM9.TabIndex = 38
        '
        'txtSWPRICEFROM7
        '
        Me.txtSWPRICEFROM7.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM7.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM7.Description = Nothing
        Me.txtSWPRICEFROM7.HintText = ""
        Me.txtSWPRICEFROM7.LeftMark.Style = MarkStyle13
        Me.txtSWPRICEFROM7.Location = New System.Drawing.Point(110, 381)
        Me.txtSWPRICEFROM7.Name = "txtSWPRICEFROM7"
        Me.txtSWPRICEFROM7.RightMark.Style = MarkStyle14
        ScreenTip7.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip7.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip7.FadeColor = System.Drawing.Color.White
        ScreenTip7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip7.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM7.ScreenTip = ScreenTip7
        Me.txtSWPRICEFROM7.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM7.StickyLabel = StickyLabel7
        EditBoxStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle7.FadeColor = System.Drawing.Color.White
        EditBoxStyle7.ProgressStyle = ControlProgressStyle7
        Me.txtSWPRICEFROM7.Style = EditBoxStyle7
        Me.txtSWPRICEFROM7.TabIndex = 30
        '
        'txtSWPRICEFROM6
        '
        Me.txtSWPRICEFROM6.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM6.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM6.Description = Nothing
        Me.txtSWPRICEFROM6.HintText = ""
        Me.txtSWPRICEFROM6.LeftMark.Style = MarkStyle15
        Me.txtSWPRICEFROM6.Location = New System.Drawing.Point(110, 355)
        Me.txtSWPRICEFROM6.Name = "txtSWPRICEFROM6"
        Me.txtSWPRICEFROM6.RightMark.Style = MarkStyle16
        ScreenTip8.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip8.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip8.FadeColor = System.Drawing.Color.White
        ScreenTip8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip8.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM6.ScreenTip = ScreenTip8
        Me.txtSWPRICEFROM6.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM6.StickyLabel = StickyLabel8
        EditBoxStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle8.FadeColor = System.Drawing.Color.White
        EditBoxStyle8.ProgressStyle = ControlProgressStyle8
        Me.txtSWPRICEFROM6.Style = EditBoxStyle8
        Me.txtSWPRICEFROM6.TabIndex = 26
        '
        'txtSWPRICEFROM5
        '
        Me.txtSWPRICEFROM5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICEFROM5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICEFROM5.Description = Nothing
        Me.txtSWPRICEFROM5.HintText = ""
        Me.txtSWPRICEFROM5.LeftMark.Style = MarkStyle17
        Me.txtSWPRICEFROM5.Location = New System.Drawing.Point(110, 329)
        Me.txtSWPRICEFROM5.Name = "txtSWPRICEFROM5"
        Me.txtSWPRICEFROM5.RightMark.Style = MarkStyle18
        ScreenTip9.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip9.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip9.FadeColor = System.Drawing.Color.White
        ScreenTip9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip9.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICEFROM5.ScreenTip = ScreenTip9
        Me.txtSWPRICEFROM5.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICEFROM5.StickyLabel = StickyLabel9
        EditBoxStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle9.FadeColor = System.Drawing.Color.White
        EditBoxStyle9.ProgressStyle = ControlProgressStyle9
        Me.txtSWPRICEFROM5.Style = EditBoxStyle9
        Me.txtSWPRICEFROM5.TabIndex = 22
        '
        'txtSWPRICE8
        '
        Me.txtSWPRICE8.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICE8.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICE8.Description = Nothing
        Me.txtSWPRICE8.HintText = ""
        Me.txtSWPRICE8.LeftMark.Style = MarkStyle19
        Me.txtSWPRICE8.Location = New System.Drawing.Point(378, 406)
        Me.txtSWPRICE8.Name = "txtSWPRICE8"
        Me.txtSWPRICE8.RightMark.Style = MarkStyle20
        ScreenTip10.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip10.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip10.FadeColor = System.Drawing.Color.White
        ScreenTip10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip10.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICE8.ScreenTip = ScreenTip10
        Me.txtSWPRICE8.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICE8.StickyLabel = StickyLabel10
        EditBoxStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle10.FadeColor = System.Drawing.Color.White
        EditBoxStyle10.ProgressStyle = ControlProgressStyle10
        Me.txtSWPRICE8.Style = EditBoxStyle10
        Me.txtSWPRICE8.TabIndex = 36
        '
        'txtSWPRICE9
        '
        Me.txtSWPRICE9.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICE9.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICE9.Description = Nothing
        Me.txtSWPRICE9.HintText = ""
        Me.txtSWPRICE9.LeftMark.Style = MarkStyle21
        Me.txtSWPRICE9.Location = New System.Drawing.Point(378, 432)
        Me.txtSWPRICE9.Name = "txtSWPRICE9"
        Me.txtSWPRICE9.RightMark.Style = MarkStyle22
        ScreenTip11.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip11.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip11.FadeColor = System.Drawing.Color.White
        ScreenTip11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip11.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICE9.ScreenTip = ScreenTip11
        Me.txtSWPRICE9.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICE9.StickyLabel = StickyLabel11
        EditBoxStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle11.FadeColor = System.Drawing.Color.White
        EditBoxStyle11.ProgressStyle = ControlProgressStyle11
        Me.txtSWPRICE9.Style = EditBoxStyle11
        Me.txtSWPRICE9.TabIndex = 40
        '
        'txtSWPRICE7
        '
        Me.txtSWPRICE7.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICE7.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICE7.Description = Nothing
        Me.txtSWPRICE7.HintText = ""
        Me.txtSWPRICE7.LeftMark.Style = MarkStyle23
        Me.txtSWPRICE7.Location = New System.Drawing.Point(378, 380)
        Me.txtSWPRICE7.Name = "txtSWPRICE7"
        Me.txtSWPRICE7.RightMark.Style = MarkStyle24
        ScreenTip12.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip12.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip12.FadeColor = System.Drawing.Color.White
        ScreenTip12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip12.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICE7.ScreenTip = ScreenTip12
        Me.txtSWPRICE7.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICE7.StickyLabel = StickyLabel12
        EditBoxStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle12.FadeColor = System.Drawing.Color.White
        EditBoxStyle12.ProgressStyle = ControlProgressStyle12
        Me.txtSWPRICE7.Style = EditBoxStyle12
        Me.txtSWPRICE7.TabIndex = 32
        '
        'txtSWPRICE6
        '
        Me.txtSWPRICE6.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICE6.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICE6.Description = Nothing
        Me.txtSWPRICE6.HintText = ""
        Me.txtSWPRICE6.LeftMark.Style = MarkStyle25
        Me.txtSWPRICE6.Location = New System.Drawing.Point(378, 354)
        Me.txtSWPRICE6.Name = "txtSWPRICE6"
        Me.txtSWPRICE6.RightMark.Style = MarkStyle26
        ScreenTip13.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip13.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip13.FadeColor = System.Drawing.Color.White
        ScreenTip13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip13.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICE6.ScreenTip = ScreenTip13
        Me.txtSWPRICE6.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICE6.StickyLabel = StickyLabel13
        EditBoxStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle13.FadeColor = System.Drawing.Color.White
        EditBoxStyle13.ProgressStyle = ControlProgressStyle13
        Me.txtSWPRICE6.Style = EditBoxStyle13
        Me.txtSWPRICE6.TabIndex = 28
        '
        'txtSWPRICE5
        '
        Me.txtSWPRICE5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSWPRICE5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSWPRICE5.Description = Nothing
        Me.txtSWPRICE5.HintText = ""
        Me.txtSWPRICE5.LeftMark.Style = MarkStyle27
        Me.txtSWPRICE5.Location = New System.Drawing.Point(378, 328)
        Me.txtSWPRICE5.Name = "txtSWPRICE5"
        Me.txtSWPRICE5.RightMark.Style = MarkStyle28
        ScreenTip14.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip14.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip14.FadeColor = System.Drawing.Color.White
        ScreenTip14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip14.ForeColor = System.Drawing.Color.Black
        Me.txtSWPRICE5.ScreenTip = ScreenTip14
        Me.txtSWPRICE5.Size = New System.Drawing.Size(128, 20)
        Me.txtSWPRICE5.StickyLabel = StickyLabel14
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
