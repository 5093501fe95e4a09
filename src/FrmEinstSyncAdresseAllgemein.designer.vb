Partial Class FrmEinstSyncAdresseAllgemein
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle27 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle3 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle3 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle3 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle18 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle7 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle7 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle7 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle7 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle7 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle31 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle7 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim MarkStyle10 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle9 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip4 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle5 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle5 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim CheckBoxStyle11 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle10 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle10 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle9 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle9 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle9 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle5 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle5 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle5 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle6 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle6 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle6 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle12 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle12 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle12 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle8 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle8 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle8 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle12 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle8 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip5 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel4 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle13 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim TabControlStyle1 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle1 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim TabControlStyle2 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle2 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle4 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle5 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel5 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle6 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle6 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle6 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle10 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle11 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle11 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim TabControlStyle3 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle3 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim LabelStyle10 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle7 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim MarkStyle11 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle12 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip6 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel6 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle8 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle9 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle11 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle8 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.ComboBPVorschauDemoAspNr = New System.Windows.Forms.ComboBox()
        Me.ComboBPVorschauDemoAnsNr = New System.Windows.Forms.ComboBox()
        Me.ComboBPVorschauDemoAdrNr = New System.Windows.Forms.ComboBox()
        Me.lblBPVorschauDemoAspNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblBPVorschauDemoAnsNr = New PureComponents.EntrySet.Controls.Label()
        Me.LBLBPVorschauDemoAdrNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.txtAdrUploadVorgabe = New System.Windows.Forms.TextBox()
        Me.radAdrUploadAlways = New PureComponents.EntrySet.Controls.RadioButton()
        Me.radAdrUploadOnce = New PureComponents.EntrySet.Controls.RadioButton()
        Me.radAdrUploadNever = New PureComponents.EntrySet.Controls.RadioButton()
        Me.lblAdresse_Upload_Bedingung = New PureComponents.EntrySet.Controls.Label()
        Me.txtAdresse_Upload_Bedingung = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblAdresse_Upload_Bedingung_Vorschau = New PureComponents.EntrySet.Controls.Label()
        Me.chkDublettenCheckAktiv = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblBPAdrNR_Neu_ab = New PureComponents.EntrySet.Controls.Label()
        Me.txtBPAdrNR_Neu_ab = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblBPAnspSelFeld_RE = New PureComponents.EntrySet.Controls.Label()
        Me.txtBPAnspSelFeld_RE = New System.Windows.Forms.TextBox()
        Me.cmdDubletten_OpenFile = New PureComponents.EntrySet.Controls.Button()
        Me.txtDublettenKlangdatei = New PureComponents.EntrySet.Controls.EditBox()
        Me.chkDublettenPlaySound = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkDublettenSendmail = New PureComponents.EntrySet.Controls.CheckBox()
        Me.cmdDubletten_PlaySound = New PureComponents.EntrySet.Controls.Button()
        Me.cmdLL_FX_Adresse = New PureComponents.EntrySet.Controls.Button()
        Me.chkDublettenCheckAspEmail = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkAdrSyncAll = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkNoSyncShippingAddress = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkADROhneKKUseStdAdrNr = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblAdrDummyNrOhneKK_Hinweis = New PureComponents.EntrySet.Controls.Label()
        Me.txtAdrDummyNrOhneKK = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblADRDummyNrohneKK = New PureComponents.EntrySet.Controls.Label()
        Me.txtBPAnspSelFeld_LI = New System.Windows.Forms.TextBox()
        Me.lblBPAnspSelFeld_LI = New PureComponents.EntrySet.Controls.Label()
        Me.txtBPAdrSelFeld = New System.Windows.Forms.TextBox()
        Me.lblBPAdrSelFeld = New PureComponents.EntrySet.Controls.Label()
        Me.TCAdressen = New PureComponents.EntrySet.Controls.TabControl()
        Me.TPAdressen_Down = New PureComponents.EntrySet.Controls.TabPage()
        Me.lbllblBKtoNrVorschau_Text = New PureComponents.EntrySet.Controls.Label()
        Me.lblBKtoNrVorschau = New PureComponents.EntrySet.Controls.Label()
        Me.cmdBKtoNrFeldzuweisungHelp = New PureComponents.EntrySet.Controls.Button()
        Me.cmdBKtoNrFeldzuweisung = New PureComponents.EntrySet.Controls.Button()
        Me.txtBKtoNrFeldzuweisung = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblBKtoNrFeldzuweisung = New PureComponents.EntrySet.Controls.Label()
        Me.cmdHelpOhneKK = New PureComponents.EntrySet.Controls.Button()
        Me.chkAspWandern = New PureComponents.EntrySet.Controls.CheckBox()
        Me.TPAdressen_Up = New PureComponents.EntrySet.Controls.TabPage()
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau = New PureComponents.EntrySet.Controls.Label()
        Me.cmdLL_FX_Ansprechpartner = New PureComponents.EntrySet.Controls.Button()
        Me.txtAnsprechpartner_Upload_Bedingung = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblAnsprechpartner_Upload_Bedingung = New PureComponents.EntrySet.Controls.Label()
        Me.cmdHide = New PureComponents.EntrySet.Controls.Button()
        Me.Timer_VorschauDemoAdrNr = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_VorschauDemoAnsNr = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_VorschauDemoAspNr = New System.Windows.Forms.Timer(Me.components)
        Me.ComboBPAnspSelFeld_RE = New System.Windows.Forms.ComboBox()
        Me.ComboBPAnspSelFeld_LI = New System.Windows.Forms.ComboBox()
        Me.ComboBPAdrSelFeld = New System.Windows.Forms.ComboBox()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPVorschauDemoAspNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPVorschauDemoAnsNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LBLBPVorschauDemoAdrNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radAdrUploadAlways, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radAdrUploadOnce, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radAdrUploadNever, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAdresse_Upload_Bedingung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdresse_Upload_Bedingung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAdresse_Upload_Bedingung_Vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPAdrNR_Neu_ab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBPAdrNR_Neu_ab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPAnspSelFeld_RE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdDubletten_OpenFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDublettenKlangdatei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdDubletten_PlaySound, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_Adresse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAdrDummyNrOhneKK_Hinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdrDummyNrOhneKK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblADRDummyNrohneKK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPAnspSelFeld_LI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPAdrSelFeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TCAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TCAdressen.SuspendLayout()
        Me.TPAdressen_Down.SuspendLayout()
        CType(Me.lbllblBKtoNrVorschau_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBKtoNrVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBKtoNrFeldzuweisungHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBKtoNrFeldzuweisung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBKtoNrFeldzuweisung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBKtoNrFeldzuweisung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHelpOhneKK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TPAdressen_Up.SuspendLayout()
        CType(Me.lblAnsprechpartner_Upload_Bedingung_Vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_Ansprechpartner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsprechpartner_Upload_Bedingung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAnsprechpartner_Upload_Bedingung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoAspNr)
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoAnsNr)
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoAdrNr)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoAspNr)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoAnsNr)
        Me.PanelOben.Controls.Add(Me.LBLBPVorschauDemoAdrNr)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(763, 94)
        Me.PanelOben.TabIndex = 0
        '
        'ComboBPVorschauDemoAspNr
        '
        Me.ComboBPVorschauDemoAspNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBPVorschauDemoAspNr.FormattingEnabled = True
        Me.ComboBPVorschauDemoAspNr.Location = New System.Drawing.Point(454, 63)
        Me.ComboBPVorschauDemoAspNr.Name = "ComboBPVorschauDemoAspNr"
        Me.ComboBPVorschauDemoAspNr.Size = New System.Drawing.Size(213, 21)
        Me.ComboBPVorschauDemoAspNr.TabIndex = 2
        '
        'ComboBPVorschauDemoAnsNr
        '
        Me.ComboBPVorschauDemoAnsNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBPVorschauDemoAnsNr.FormattingEnabled = True
        Me.ComboBPVorschauDemoAnsNr.Location = New System.Drawing.Point(454, 36)
        Me.ComboBPVorschauDemoAnsNr.Name = "ComboBPVorschauDemoAnsNr"
        Me.ComboBPVorschauDemoAnsNr.Size = New System.Drawing.Size(213, 21)
        Me.ComboBPVorschauDemoAnsNr.TabIndex = 1
        '
        'ComboBPVorschauDemoAdrNr
        '
        Me.ComboBPVorschauDemoAdrNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBPVorschauDemoAdrNr.FormattingEnabled = True
        Me.ComboBPVorschauDemoAdrNr.Location = New System.Drawing.Point(454, 9)
        Me.ComboBPVorschauDemoAdrNr.Name = "ComboBPVorschauDemoAdrNr"
        Me.ComboBPVorschauDemoAdrNr.Size = New System.Drawing.Size(213, 21)
        Me.ComboBPVorschauDemoAdrNr.TabIndex = 0
        '
        'lblBPVorschauDemoAspNr
        '
        Me.lblBPVorschauDemoAspNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoAspNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoAspNr.Location = New System.Drawing.Point(314, 61)
        Me.lblBPVorschauDemoAspNr.Name = "lblBPVorschauDemoAspNr"
        Me.lblBPVorschauDemoAspNr.Size = New System.Drawing.Size(135, 20)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoAspNr.Style = LabelStyle3
        Me.lblBPVorschauDemoAspNr.TabIndex = 5
        Me.lblBPVorschauDemoAspNr.TabStop = False
        Me.lblBPVorschauDemoAspNr.Text = "AspNr für Vorschaudaten"
        Me.lblBPVorschauDemoAspNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBPVorschauDemoAnsNr
        '
        Me.lblBPVorschauDemoAnsNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoAnsNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoAnsNr.Location = New System.Drawing.Point(314, 35)
        Me.lblBPVorschauDemoAnsNr.Name = "lblBPVorschauDemoAnsNr"
        Me.lblBPVorschauDemoAnsNr.Size = New System.Drawing.Size(135, 20)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoAnsNr.Style = LabelStyle4
        Me.lblBPVorschauDemoAnsNr.TabIndex = 4
        Me.lblBPVorschauDemoAnsNr.TabStop = False
        Me.lblBPVorschauDemoAnsNr.Text = "AnsNr für Vorschaudaten"
        Me.lblBPVorschauDemoAnsNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBLBPVorschauDemoAdrNr
        '
        Me.LBLBPVorschauDemoAdrNr.BackColor = System.Drawing.Color.Transparent
        Me.LBLBPVorschauDemoAdrNr.ForeColor = System.Drawing.Color.Black
        Me.LBLBPVorschauDemoAdrNr.Location = New System.Drawing.Point(314, 10)
        Me.LBLBPVorschauDemoAdrNr.Name = "LBLBPVorschauDemoAdrNr"
        Me.LBLBPVorschauDemoAdrNr.Size = New System.Drawing.Size(135, 20)
        LabelStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBLBPVorschauDemoAdrNr.Style = LabelStyle27
        Me.LBLBPVorschauDemoAdrNr.TabIndex = 2
        Me.LBLBPVorschauDemoAdrNr.TabStop = False
        Me.LBLBPVorschauDemoAdrNr.Text = "AdrNr für Vorschaudaten"
        Me.LBLBPVorschauDemoAdrNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(283, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Allgemeine Adresseinstellungen"
        '
        'txtAdrUploadVorgabe
        '
        Me.txtAdrUploadVorgabe.Location = New System.Drawing.Point(331, 10)
        Me.txtAdrUploadVorgabe.Name = "txtAdrUploadVorgabe"
        Me.txtAdrUploadVorgabe.Size = New System.Drawing.Size(71, 20)
        Me.txtAdrUploadVorgabe.TabIndex = 1
        '
        'radAdrUploadAlways
        '
        Me.radAdrUploadAlways.Description = Nothing
        Me.radAdrUploadAlways.Location = New System.Drawing.Point(13, 66)
        Me.radAdrUploadAlways.Name = "radAdrUploadAlways"
        Me.radAdrUploadAlways.Size = New System.Drawing.Size(458, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.radAdrUploadAlways.Style = CheckBoxStyle1
        Me.radAdrUploadAlways.TabIndex = 3
        Me.radAdrUploadAlways.Text = "Adresse permanent im Shop mit den evtl. geänderten Daten im büro+ synchronisieren"
        '
        'radAdrUploadOnce
        '
        Me.radAdrUploadOnce.Description = Nothing
        Me.radAdrUploadOnce.Location = New System.Drawing.Point(13, 40)
        Me.radAdrUploadOnce.Name = "radAdrUploadOnce"
        Me.radAdrUploadOnce.Size = New System.Drawing.Size(402, 20)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.radAdrUploadOnce.Style = CheckBoxStyle2
        Me.radAdrUploadOnce.TabIndex = 2
        Me.radAdrUploadOnce.Text = "Adresse nur einmalig im Shop anlegen - danach nie wieder synchronisieren"
        '
        'radAdrUploadNever
        '
        Me.radAdrUploadNever.Description = Nothing
        Me.radAdrUploadNever.Location = New System.Drawing.Point(13, 11)
        Me.radAdrUploadNever.Name = "radAdrUploadNever"
        Me.radAdrUploadNever.Size = New System.Drawing.Size(312, 20)
        CheckBoxStyle3.CheckStyle = CheckSignStyle3
        CheckBoxStyle3.LabelStyle = CheckBoxLabelStyle3
        Me.radAdrUploadNever.Style = CheckBoxStyle3
        Me.radAdrUploadNever.TabIndex = 0
        Me.radAdrUploadNever.Text = "niemals Adresse von büro+ in den Shop synchronisieren"
        '
        'lblAdresse_Upload_Bedingung
        '
        Me.lblAdresse_Upload_Bedingung.BackColor = System.Drawing.Color.Transparent
        Me.lblAdresse_Upload_Bedingung.ForeColor = System.Drawing.Color.Black
        Me.lblAdresse_Upload_Bedingung.Location = New System.Drawing.Point(13, 92)
        Me.lblAdresse_Upload_Bedingung.Name = "lblAdresse_Upload_Bedingung"
        Me.lblAdresse_Upload_Bedingung.Size = New System.Drawing.Size(402, 18)
        LabelStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdresse_Upload_Bedingung.Style = LabelStyle18
        Me.lblAdresse_Upload_Bedingung.TabIndex = 2
        Me.lblAdresse_Upload_Bedingung.TabStop = False
        Me.lblAdresse_Upload_Bedingung.Text = "Adresse nur dann in den Shop übertragen, wenn folgende Bedingung erfüllt ist"
        '
        'txtAdresse_Upload_Bedingung
        '
        Me.txtAdresse_Upload_Bedingung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdresse_Upload_Bedingung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAdresse_Upload_Bedingung.Description = Nothing
        Me.txtAdresse_Upload_Bedingung.HintText = ""
        Me.txtAdresse_Upload_Bedingung.LeftMark.Style = MarkStyle1
        Me.txtAdresse_Upload_Bedingung.Location = New System.Drawing.Point(13, 116)
        Me.txtAdresse_Upload_Bedingung.Name = "txtAdresse_Upload_Bedingung"
        Me.txtAdresse_Upload_Bedingung.RightMark.Style = MarkStyle3
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtAdresse_Upload_Bedingung.ScreenTip = ScreenTip1
        Me.txtAdresse_Upload_Bedingung.Size = New System.Drawing.Size(557, 20)
        Me.txtAdresse_Upload_Bedingung.StickyLabel = StickyLabel1
        EditBoxStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle7.FadeColor = System.Drawing.Color.White
        EditBoxStyle7.ProgressStyle = ControlProgressStyle7
        Me.txtAdresse_Upload_Bedingung.Style = EditBoxStyle7
        Me.txtAdresse_Upload_Bedingung.TabIndex = 4
        Me.txtAdresse_Upload_Bedingung.Tag = "INDIREKT"
        '
        'lblAdresse_Upload_Bedingung_Vorschau
        '
        Me.lblAdresse_Upload_Bedingung_Vorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblAdresse_Upload_Bedingung_Vorschau.ForeColor = System.Drawing.Color.Black
        Me.lblAdresse_Upload_Bedingung_Vorschau.Location = New System.Drawing.Point(13, 142)
        Me.lblAdresse_Upload_Bedingung_Vorschau.Name = "lblAdresse_Upload_Bedingung_Vorschau"
        Me.lblAdresse_Upload_Bedingung_Vorschau.Size = New System.Drawing.Size(607, 20)
        LabelStyle1.BorderColor = System.Drawing.Color.Black
        LabelStyle1.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdresse_Upload_Bedingung_Vorschau.Style = LabelStyle1
        Me.lblAdresse_Upload_Bedingung_Vorschau.TabIndex = 5
        Me.lblAdresse_Upload_Bedingung_Vorschau.TabStop = False
        '
        'chkDublettenCheckAktiv
        '
        Me.chkDublettenCheckAktiv.Description = Nothing
        Me.chkDublettenCheckAktiv.Location = New System.Drawing.Point(13, 140)
        Me.chkDublettenCheckAktiv.Name = "chkDublettenCheckAktiv"
        Me.chkDublettenCheckAktiv.Size = New System.Drawing.Size(430, 20)
        CheckBoxStyle7.CheckStyle = CheckSignStyle7
        CheckBoxStyle7.LabelStyle = CheckBoxLabelStyle7
        Me.chkDublettenCheckAktiv.Style = CheckBoxStyle7
        Me.chkDublettenCheckAktiv.TabIndex = 6
        Me.chkDublettenCheckAktiv.Text = "Beim Download von neuen Adressen eine Dublettenprüfung durchführen"
        '
        'lblBPAdrNR_Neu_ab
        '
        Me.lblBPAdrNR_Neu_ab.BackColor = System.Drawing.Color.Transparent
        Me.lblBPAdrNR_Neu_ab.ForeColor = System.Drawing.Color.Black
        Me.lblBPAdrNR_Neu_ab.Location = New System.Drawing.Point(13, 11)
        Me.lblBPAdrNR_Neu_ab.Name = "lblBPAdrNR_Neu_ab"
        Me.lblBPAdrNR_Neu_ab.Size = New System.Drawing.Size(170, 20)
        LabelStyle31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPAdrNR_Neu_ab.Style = LabelStyle31
        Me.lblBPAdrNR_Neu_ab.TabIndex = 8
        Me.lblBPAdrNR_Neu_ab.TabStop = False
        Me.lblBPAdrNR_Neu_ab.Text = "Neue Adressnummer suchen ab"
        '
        'txtBPAdrNR_Neu_ab
        '
        Me.txtBPAdrNR_Neu_ab.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBPAdrNR_Neu_ab.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBPAdrNR_Neu_ab.Description = Nothing
        Me.txtBPAdrNR_Neu_ab.HintText = ""
        Me.txtBPAdrNR_Neu_ab.LeftMark.Style = MarkStyle6
        Me.txtBPAdrNR_Neu_ab.Location = New System.Drawing.Point(189, 10)
        Me.txtBPAdrNR_Neu_ab.Name = "txtBPAdrNR_Neu_ab"
        Me.txtBPAdrNR_Neu_ab.RightMark.Style = MarkStyle7
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtBPAdrNR_Neu_ab.ScreenTip = ScreenTip3
        Me.txtBPAdrNR_Neu_ab.Size = New System.Drawing.Size(74, 20)
        Me.txtBPAdrNR_Neu_ab.StickyLabel = StickyLabel3
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle2
        Me.txtBPAdrNR_Neu_ab.Style = EditBoxStyle1
        Me.txtBPAdrNR_Neu_ab.TabIndex = 0
        '
        'lblBPAnspSelFeld_RE
        '
        Me.lblBPAnspSelFeld_RE.BackColor = System.Drawing.Color.Transparent
        Me.lblBPAnspSelFeld_RE.ForeColor = System.Drawing.Color.Black
        Me.lblBPAnspSelFeld_RE.Location = New System.Drawing.Point(12, 103)
        Me.lblBPAnspSelFeld_RE.Name = "lblBPAnspSelFeld_RE"
        Me.lblBPAnspSelFeld_RE.Size = New System.Drawing.Size(487, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPAnspSelFeld_RE.Style = LabelStyle2
        Me.lblBPAnspSelFeld_RE.TabIndex = 12
        Me.lblBPAnspSelFeld_RE.TabStop = False
        Me.lblBPAnspSelFeld_RE.Text = "Selektionsfeld des Ansprechpartners, in dem die SWID der RECHNUNGSANSCHRIFT steht" &
    ""
        '
        'txtBPAnspSelFeld_RE
        '
        Me.txtBPAnspSelFeld_RE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBPAnspSelFeld_RE.Location = New System.Drawing.Point(405, 130)
        Me.txtBPAnspSelFeld_RE.Name = "txtBPAnspSelFeld_RE"
        Me.txtBPAnspSelFeld_RE.Size = New System.Drawing.Size(77, 20)
        Me.txtBPAnspSelFeld_RE.TabIndex = 14
        '
        'cmdDubletten_OpenFile
        '
        Me.cmdDubletten_OpenFile.Description = Nothing
        Me.cmdDubletten_OpenFile.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdDubletten_OpenFile.Location = New System.Drawing.Point(463, 218)
        Me.cmdDubletten_OpenFile.Name = "cmdDubletten_OpenFile"
        Me.cmdDubletten_OpenFile.Size = New System.Drawing.Size(24, 20)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDubletten_OpenFile.Style = ButtonStyle3
        Me.cmdDubletten_OpenFile.TabIndex = 11
        Me.cmdDubletten_OpenFile.Text = "..."
        '
        'txtDublettenKlangdatei
        '
        Me.txtDublettenKlangdatei.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDublettenKlangdatei.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDublettenKlangdatei.Description = Nothing
        Me.txtDublettenKlangdatei.HintText = ""
        Me.txtDublettenKlangdatei.LeftMark.Style = MarkStyle10
        Me.txtDublettenKlangdatei.Location = New System.Drawing.Point(237, 218)
        Me.txtDublettenKlangdatei.Name = "txtDublettenKlangdatei"
        Me.txtDublettenKlangdatei.RightMark.Style = MarkStyle9
        ScreenTip4.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip4.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip4.FadeColor = System.Drawing.Color.White
        ScreenTip4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip4.ForeColor = System.Drawing.Color.Black
        Me.txtDublettenKlangdatei.ScreenTip = ScreenTip4
        Me.txtDublettenKlangdatei.Size = New System.Drawing.Size(220, 20)
        Me.txtDublettenKlangdatei.StickyLabel = StickyLabel2
        EditBoxStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle5.FadeColor = System.Drawing.Color.White
        EditBoxStyle5.ProgressStyle = ControlProgressStyle5
        Me.txtDublettenKlangdatei.Style = EditBoxStyle5
        Me.txtDublettenKlangdatei.TabIndex = 10
        '
        'chkDublettenPlaySound
        '
        Me.chkDublettenPlaySound.Description = Nothing
        Me.chkDublettenPlaySound.Location = New System.Drawing.Point(34, 218)
        Me.chkDublettenPlaySound.Name = "chkDublettenPlaySound"
        Me.chkDublettenPlaySound.Size = New System.Drawing.Size(197, 20)
        CheckBoxStyle11.CheckStyle = CheckSignStyle10
        CheckBoxStyle11.LabelStyle = CheckBoxLabelStyle10
        Me.chkDublettenPlaySound.Style = CheckBoxStyle11
        Me.chkDublettenPlaySound.TabIndex = 9
        Me.chkDublettenPlaySound.Text = "Klang bei Dublettenfund abspielen"
        '
        'chkDublettenSendmail
        '
        Me.chkDublettenSendmail.Description = Nothing
        Me.chkDublettenSendmail.Location = New System.Drawing.Point(34, 192)
        Me.chkDublettenSendmail.Name = "chkDublettenSendmail"
        Me.chkDublettenSendmail.Size = New System.Drawing.Size(291, 20)
        CheckBoxStyle9.CheckStyle = CheckSignStyle9
        CheckBoxStyle9.LabelStyle = CheckBoxLabelStyle9
        Me.chkDublettenSendmail.Style = CheckBoxStyle9
        Me.chkDublettenSendmail.TabIndex = 8
        Me.chkDublettenSendmail.Text = "Mail bei Dublettenfund senden"
        '
        'cmdDubletten_PlaySound
        '
        Me.cmdDubletten_PlaySound.Description = Nothing
        Me.cmdDubletten_PlaySound.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdDubletten_PlaySound.Image = My.Resources.Resources.sound
        Me.cmdDubletten_PlaySound.Location = New System.Drawing.Point(493, 218)
        Me.cmdDubletten_PlaySound.Name = "cmdDubletten_PlaySound"
        Me.cmdDubletten_PlaySound.Size = New System.Drawing.Size(24, 20)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDubletten_PlaySound.Style = ButtonStyle2
        Me.cmdDubletten_PlaySound.TabIndex = 12
        '
        'cmdLL_FX_Adresse
        '
        Me.cmdLL_FX_Adresse.Description = Nothing
        Me.cmdLL_FX_Adresse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_Adresse.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX_Adresse.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_Adresse.Location = New System.Drawing.Point(576, 116)
        Me.cmdLL_FX_Adresse.Name = "cmdLL_FX_Adresse"
        Me.cmdLL_FX_Adresse.Size = New System.Drawing.Size(44, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_Adresse.Style = ButtonStyle1
        Me.cmdLL_FX_Adresse.TabIndex = 0
        '
        'chkDublettenCheckAspEmail
        '
        Me.chkDublettenCheckAspEmail.Description = Nothing
        Me.chkDublettenCheckAspEmail.Location = New System.Drawing.Point(34, 166)
        Me.chkDublettenCheckAspEmail.Name = "chkDublettenCheckAspEmail"
        Me.chkDublettenCheckAspEmail.Size = New System.Drawing.Size(551, 20)
        CheckBoxStyle5.CheckStyle = CheckSignStyle5
        CheckBoxStyle5.LabelStyle = CheckBoxLabelStyle5
        Me.chkDublettenCheckAspEmail.Style = CheckBoxStyle5
        Me.chkDublettenCheckAspEmail.TabIndex = 7
        Me.chkDublettenCheckAspEmail.Text = "Dublette automatisch zuweisen, wenn mind. 1 Ansprechpartner der Adresse die gleic" &
    "he e-Mail Adresse hat."
        '
        'chkAdrSyncAll
        '
        Me.chkAdrSyncAll.Description = Nothing
        Me.chkAdrSyncAll.Location = New System.Drawing.Point(13, 88)
        Me.chkAdrSyncAll.Name = "chkAdrSyncAll"
        Me.chkAdrSyncAll.Size = New System.Drawing.Size(570, 20)
        CheckBoxStyle6.CheckStyle = CheckSignStyle6
        CheckBoxStyle6.LabelStyle = CheckBoxLabelStyle6
        Me.chkAdrSyncAll.Style = CheckBoxStyle6
        Me.chkAdrSyncAll.TabIndex = 4
        Me.chkAdrSyncAll.Text = "alle neuen Adressen vom Shop im büro+ anlegen (und nicht nur die, die eine Bestell" &
    "ung haben)"
        '
        'chkNoSyncShippingAddress
        '
        Me.chkNoSyncShippingAddress.Description = Nothing
        Me.chkNoSyncShippingAddress.Location = New System.Drawing.Point(13, 114)
        Me.chkNoSyncShippingAddress.Name = "chkNoSyncShippingAddress"
        Me.chkNoSyncShippingAddress.Size = New System.Drawing.Size(609, 20)
        CheckBoxStyle8.CheckStyle = CheckSignStyle8
        CheckBoxStyle8.LabelStyle = CheckBoxLabelStyle8
        Me.chkNoSyncShippingAddress.Style = CheckBoxStyle8
        Me.chkNoSyncShippingAddress.TabIndex = 5
        Me.chkNoSyncShippingAddress.Text = "niemals Lieferadressen (ab Shopware 5.2 alle weiteren Adresse) in die Adress-Stam" &
    "mdaten von büro+ übernehmen"
        '
        'chkADROhneKKUseStdAdrNr
        '
        Me.chkADROhneKKUseStdAdrNr.Description = Nothing
        Me.chkADROhneKKUseStdAdrNr.Location = New System.Drawing.Point(13, 36)
        Me.chkADROhneKKUseStdAdrNr.Name = "chkADROhneKKUseStdAdrNr"
        Me.chkADROhneKKUseStdAdrNr.Size = New System.Drawing.Size(352, 20)
        CheckBoxStyle12.CheckStyle = CheckSignStyle12
        CheckBoxStyle12.LabelStyle = CheckBoxLabelStyle12
        Me.chkADROhneKKUseStdAdrNr.Style = CheckBoxStyle12
        Me.chkADROhneKKUseStdAdrNr.TabIndex = 1
        Me.chkADROhneKKUseStdAdrNr.Text = "Kundenadressen OHNE Kundenkonto auf Standardadresse buchen"
        '
        'lblAdrDummyNrOhneKK_Hinweis
        '
        Me.lblAdrDummyNrOhneKK_Hinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblAdrDummyNrOhneKK_Hinweis.ForeColor = System.Drawing.Color.Black
        Me.lblAdrDummyNrOhneKK_Hinweis.Location = New System.Drawing.Point(392, 63)
        Me.lblAdrDummyNrOhneKK_Hinweis.Name = "lblAdrDummyNrOhneKK_Hinweis"
        Me.lblAdrDummyNrOhneKK_Hinweis.Size = New System.Drawing.Size(200, 18)
        LabelStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdrDummyNrOhneKK_Hinweis.Style = LabelStyle12
        Me.lblAdrDummyNrOhneKK_Hinweis.TabIndex = 42
        Me.lblAdrDummyNrOhneKK_Hinweis.TabStop = False
        Me.lblAdrDummyNrOhneKK_Hinweis.Text = "..."
        Me.lblAdrDummyNrOhneKK_Hinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAdrDummyNrOhneKK
        '
        Me.txtAdrDummyNrOhneKK.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAdrDummyNrOhneKK.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAdrDummyNrOhneKK.Description = Nothing
        Me.txtAdrDummyNrOhneKK.HintText = ""
        Me.txtAdrDummyNrOhneKK.LeftMark.Style = MarkStyle2
        Me.txtAdrDummyNrOhneKK.Location = New System.Drawing.Point(319, 62)
        Me.txtAdrDummyNrOhneKK.Name = "txtAdrDummyNrOhneKK"
        Me.txtAdrDummyNrOhneKK.RightMark.Style = MarkStyle8
        ScreenTip5.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip5.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip5.FadeColor = System.Drawing.Color.White
        ScreenTip5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip5.ForeColor = System.Drawing.Color.Black
        Me.txtAdrDummyNrOhneKK.ScreenTip = ScreenTip5
        Me.txtAdrDummyNrOhneKK.Size = New System.Drawing.Size(67, 20)
        Me.txtAdrDummyNrOhneKK.StickyLabel = StickyLabel4
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.ProgressStyle = ControlProgressStyle3
        Me.txtAdrDummyNrOhneKK.Style = EditBoxStyle2
        Me.txtAdrDummyNrOhneKK.TabIndex = 3
        '
        'lblADRDummyNrohneKK
        '
        Me.lblADRDummyNrohneKK.BackColor = System.Drawing.Color.Transparent
        Me.lblADRDummyNrohneKK.ForeColor = System.Drawing.Color.Black
        Me.lblADRDummyNrohneKK.Location = New System.Drawing.Point(43, 62)
        Me.lblADRDummyNrohneKK.Name = "lblADRDummyNrohneKK"
        Me.lblADRDummyNrohneKK.Size = New System.Drawing.Size(270, 20)
        LabelStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADRDummyNrohneKK.Style = LabelStyle13
        Me.lblADRDummyNrohneKK.TabIndex = 41
        Me.lblADRDummyNrohneKK.TabStop = False
        Me.lblADRDummyNrohneKK.Text = "Adressnummer für Bestellungen ohne Kundenkonto"
        Me.lblADRDummyNrohneKK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBPAnspSelFeld_LI
        '
        Me.txtBPAnspSelFeld_LI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBPAnspSelFeld_LI.Location = New System.Drawing.Point(406, 181)
        Me.txtBPAnspSelFeld_LI.Name = "txtBPAnspSelFeld_LI"
        Me.txtBPAnspSelFeld_LI.Size = New System.Drawing.Size(79, 20)
        Me.txtBPAnspSelFeld_LI.TabIndex = 45
        '
        'lblBPAnspSelFeld_LI
        '
        Me.lblBPAnspSelFeld_LI.BackColor = System.Drawing.Color.Transparent
        Me.lblBPAnspSelFeld_LI.ForeColor = System.Drawing.Color.Black
        Me.lblBPAnspSelFeld_LI.Location = New System.Drawing.Point(13, 155)
        Me.lblBPAnspSelFeld_LI.Name = "lblBPAnspSelFeld_LI"
        Me.lblBPAnspSelFeld_LI.Size = New System.Drawing.Size(487, 20)
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPAnspSelFeld_LI.Style = LabelStyle5
        Me.lblBPAnspSelFeld_LI.TabIndex = 44
        Me.lblBPAnspSelFeld_LI.TabStop = False
        Me.lblBPAnspSelFeld_LI.Text = "Selektionsfeld des Ansprechpartners, in dem die SWID der LIEFERANSCHRIFT steht"
        '
        'txtBPAdrSelFeld
        '
        Me.txtBPAdrSelFeld.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBPAdrSelFeld.Location = New System.Drawing.Point(406, 230)
        Me.txtBPAdrSelFeld.Name = "txtBPAdrSelFeld"
        Me.txtBPAdrSelFeld.Size = New System.Drawing.Size(79, 20)
        Me.txtBPAdrSelFeld.TabIndex = 48
        '
        'lblBPAdrSelFeld
        '
        Me.lblBPAdrSelFeld.BackColor = System.Drawing.Color.Transparent
        Me.lblBPAdrSelFeld.ForeColor = System.Drawing.Color.Black
        Me.lblBPAdrSelFeld.Location = New System.Drawing.Point(13, 207)
        Me.lblBPAdrSelFeld.Name = "lblBPAdrSelFeld"
        Me.lblBPAdrSelFeld.Size = New System.Drawing.Size(518, 20)
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPAdrSelFeld.Style = LabelStyle7
        Me.lblBPAdrSelFeld.TabIndex = 47
        Me.lblBPAdrSelFeld.TabStop = False
        Me.lblBPAdrSelFeld.Text = "Selektionsfeld der Anschrift, in dem die SWID der Shopadresse steht (ab SW 5.2) (" &
    "SCSWADRID)"
        '
        'TCAdressen
        '
        Me.TCAdressen.Controls.Add(Me.TPAdressen_Up)
        Me.TCAdressen.Location = New System.Drawing.Point(13, 256)
        Me.TCAdressen.Name = "TCAdressen"
        Me.TCAdressen.Pages.AddRange(New PureComponents.EntrySet.Controls.TabPage() {Me.TPAdressen_Up, Me.TPAdressen_Down})
        Me.TCAdressen.Size = New System.Drawing.Size(637, 348)
        TabControlStyle1.TabButtonStyle = TabButtonStyle1
        Me.TCAdressen.Style = TabControlStyle1
        Me.TCAdressen.TabIndex = 49
        '
        'TPAdressen_Down
        '
        Me.TPAdressen_Down.Controls.Add(Me.lbllblBKtoNrVorschau_Text)
        Me.TPAdressen_Down.Controls.Add(Me.lblBKtoNrVorschau)
        Me.TPAdressen_Down.Controls.Add(Me.cmdBKtoNrFeldzuweisungHelp)
        Me.TPAdressen_Down.Controls.Add(Me.cmdBKtoNrFeldzuweisung)
        Me.TPAdressen_Down.Controls.Add(Me.txtBKtoNrFeldzuweisung)
        Me.TPAdressen_Down.Controls.Add(Me.lblBKtoNrFeldzuweisung)
        Me.TPAdressen_Down.Controls.Add(Me.cmdHelpOhneKK)
        Me.TPAdressen_Down.Controls.Add(Me.chkAspWandern)
        Me.TPAdressen_Down.Controls.Add(Me.txtBPAdrNR_Neu_ab)
        Me.TPAdressen_Down.Controls.Add(Me.lblBPAdrNR_Neu_ab)
        Me.TPAdressen_Down.Controls.Add(Me.chkADROhneKKUseStdAdrNr)
        Me.TPAdressen_Down.Controls.Add(Me.lblADRDummyNrohneKK)
        Me.TPAdressen_Down.Controls.Add(Me.txtAdrDummyNrOhneKK)
        Me.TPAdressen_Down.Controls.Add(Me.lblAdrDummyNrOhneKK_Hinweis)
        Me.TPAdressen_Down.Controls.Add(Me.chkDublettenCheckAktiv)
        Me.TPAdressen_Down.Controls.Add(Me.cmdDubletten_PlaySound)
        Me.TPAdressen_Down.Controls.Add(Me.chkNoSyncShippingAddress)
        Me.TPAdressen_Down.Controls.Add(Me.cmdDubletten_OpenFile)
        Me.TPAdressen_Down.Controls.Add(Me.chkDublettenCheckAspEmail)
        Me.TPAdressen_Down.Controls.Add(Me.txtDublettenKlangdatei)
        Me.TPAdressen_Down.Controls.Add(Me.chkAdrSyncAll)
        Me.TPAdressen_Down.Controls.Add(Me.chkDublettenPlaySound)
        Me.TPAdressen_Down.Controls.Add(Me.chkDublettenSendmail)
        Me.TPAdressen_Down.Location = New System.Drawing.Point(1, 22)
        Me.TPAdressen_Down.Name = "TPAdressen_Down"
        Me.TPAdressen_Down.Size = New System.Drawing.Size(635, 325)
        TabControlStyle2.TabButtonStyle = TabButtonStyle2
        Me.TPAdressen_Down.Style = TabControlStyle2
        Me.TPAdressen_Down.TabIndex = 0
        Me.TPAdressen_Down.Text = "Download (shop to büro+)"
        '
        'lbllblBKtoNrVorschau_Text
        '
        Me.lbllblBKtoNrVorschau_Text.BackColor = System.Drawing.Color.Transparent
        Me.lbllblBKtoNrVorschau_Text.ForeColor = System.Drawing.Color.Black
        Me.lbllblBKtoNrVorschau_Text.Location = New System.Drawing.Point(34, 292)
        Me.lbllblBKtoNrVorschau_Text.Name = "lbllblBKtoNrVorschau_Text"
        Me.lbllblBKtoNrVorschau_Text.Size = New System.Drawing.Size(59, 18)
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllblBKtoNrVorschau_Text.Style = LabelStyle6
        Me.lbllblBKtoNrVorschau_Text.TabIndex = 52
        Me.lbllblBKtoNrVorschau_Text.TabStop = False
        Me.lbllblBKtoNrVorschau_Text.Text = "Vorschau"
        '
        'lblBKtoNrVorschau
        '
        Me.lblBKtoNrVorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblBKtoNrVorschau.ForeColor = System.Drawing.Color.Black
        Me.lblBKtoNrVorschau.Location = New System.Drawing.Point(99, 293)
        Me.lblBKtoNrVorschau.Name = "lblBKtoNrVorschau"
        Me.lblBKtoNrVorschau.Size = New System.Drawing.Size(441, 21)
        LabelStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBKtoNrVorschau.Style = LabelStyle8
        Me.lblBKtoNrVorschau.TabIndex = 50
        Me.lblBKtoNrVorschau.TabStop = False
        Me.lblBKtoNrVorschau.Text = "<Vorschau für Fibu-Buchungskontonummer>"
        Me.lblBKtoNrVorschau.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdBKtoNrFeldzuweisungHelp
        '
        Me.cmdBKtoNrFeldzuweisungHelp.Description = Nothing
        Me.cmdBKtoNrFeldzuweisungHelp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdBKtoNrFeldzuweisungHelp.Image = My.Resources.Resources.help16
        Me.cmdBKtoNrFeldzuweisungHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdBKtoNrFeldzuweisungHelp.Location = New System.Drawing.Point(576, 266)
        Me.cmdBKtoNrFeldzuweisungHelp.Name = "cmdBKtoNrFeldzuweisungHelp"
        Me.cmdBKtoNrFeldzuweisungHelp.Size = New System.Drawing.Size(24, 20)
        ButtonStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBKtoNrFeldzuweisungHelp.Style = ButtonStyle4
        Me.cmdBKtoNrFeldzuweisungHelp.TabIndex = 16
        '
        'cmdBKtoNrFeldzuweisung
        '
        Me.cmdBKtoNrFeldzuweisung.Description = Nothing
        Me.cmdBKtoNrFeldzuweisung.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdBKtoNrFeldzuweisung.Image = My.Resources.Resources.FunctionHS
        Me.cmdBKtoNrFeldzuweisung.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdBKtoNrFeldzuweisung.Location = New System.Drawing.Point(546, 266)
        Me.cmdBKtoNrFeldzuweisung.Name = "cmdBKtoNrFeldzuweisung"
        Me.cmdBKtoNrFeldzuweisung.Size = New System.Drawing.Size(24, 20)
        ButtonStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBKtoNrFeldzuweisung.Style = ButtonStyle5
        Me.cmdBKtoNrFeldzuweisung.TabIndex = 15
        '
        'txtBKtoNrFeldzuweisung
        '
        Me.txtBKtoNrFeldzuweisung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBKtoNrFeldzuweisung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBKtoNrFeldzuweisung.Description = Nothing
        Me.txtBKtoNrFeldzuweisung.HintText = ""
        Me.txtBKtoNrFeldzuweisung.LeftMark.Style = MarkStyle4
        Me.txtBKtoNrFeldzuweisung.Location = New System.Drawing.Point(346, 266)
        Me.txtBKtoNrFeldzuweisung.Name = "txtBKtoNrFeldzuweisung"
        Me.txtBKtoNrFeldzuweisung.RightMark.Style = MarkStyle5
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtBKtoNrFeldzuweisung.ScreenTip = ScreenTip2
        Me.txtBKtoNrFeldzuweisung.Size = New System.Drawing.Size(194, 20)
        Me.txtBKtoNrFeldzuweisung.StickyLabel = StickyLabel5
        EditBoxStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle6.FadeColor = System.Drawing.Color.White
        EditBoxStyle6.ProgressStyle = ControlProgressStyle6
        Me.txtBKtoNrFeldzuweisung.Style = EditBoxStyle6
        Me.txtBKtoNrFeldzuweisung.TabIndex = 14
        '
        'lblBKtoNrFeldzuweisung
        '
        Me.lblBKtoNrFeldzuweisung.BackColor = System.Drawing.Color.Transparent
        Me.lblBKtoNrFeldzuweisung.ForeColor = System.Drawing.Color.Black
        Me.lblBKtoNrFeldzuweisung.Location = New System.Drawing.Point(13, 267)
        Me.lblBKtoNrFeldzuweisung.Name = "lblBKtoNrFeldzuweisung"
        Me.lblBKtoNrFeldzuweisung.Size = New System.Drawing.Size(330, 20)
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBKtoNrFeldzuweisung.Style = LabelStyle9
        Me.lblBKtoNrFeldzuweisung.TabIndex = 46
        Me.lblBKtoNrFeldzuweisung.TabStop = False
        Me.lblBKtoNrFeldzuweisung.Text = "Vorgabe für Fibu-Buchungskontonummer, die SCSWFlex anlegt"
        '
        'cmdHelpOhneKK
        '
        Me.cmdHelpOhneKK.Description = Nothing
        Me.cmdHelpOhneKK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdHelpOhneKK.Image = My.Resources.Resources.help16
        Me.cmdHelpOhneKK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdHelpOhneKK.Location = New System.Drawing.Point(379, 36)
        Me.cmdHelpOhneKK.Name = "cmdHelpOhneKK"
        Me.cmdHelpOhneKK.Size = New System.Drawing.Size(22, 19)
        ButtonStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelpOhneKK.Style = ButtonStyle6
        Me.cmdHelpOhneKK.TabIndex = 2
        '
        'chkAspWandern
        '
        Me.chkAspWandern.Description = Nothing
        Me.chkAspWandern.Location = New System.Drawing.Point(13, 244)
        Me.chkAspWandern.Name = "chkAspWandern"
        Me.chkAspWandern.Size = New System.Drawing.Size(609, 17)
        CheckBoxStyle10.CheckStyle = CheckSignStyle11
        CheckBoxStyle10.LabelStyle = CheckBoxLabelStyle11
        Me.chkAspWandern.Style = CheckBoxStyle10
        Me.chkAspWandern.TabIndex = 13
        Me.chkAspWandern.Text = "Der Kunde aus dem Shop wandert als Ansprechpartner im büro+ immer zur Standardrec" &
    "hnungsanschrift"
        '
        'TPAdressen_Up
        '
        Me.TPAdressen_Up.Controls.Add(Me.lblAnsprechpartner_Upload_Bedingung_Vorschau)
        Me.TPAdressen_Up.Controls.Add(Me.cmdLL_FX_Ansprechpartner)
        Me.TPAdressen_Up.Controls.Add(Me.txtAnsprechpartner_Upload_Bedingung)
        Me.TPAdressen_Up.Controls.Add(Me.lblAnsprechpartner_Upload_Bedingung)
        Me.TPAdressen_Up.Controls.Add(Me.txtAdrUploadVorgabe)
        Me.TPAdressen_Up.Controls.Add(Me.radAdrUploadNever)
        Me.TPAdressen_Up.Controls.Add(Me.radAdrUploadAlways)
        Me.TPAdressen_Up.Controls.Add(Me.radAdrUploadOnce)
        Me.TPAdressen_Up.Controls.Add(Me.lblAdresse_Upload_Bedingung)
        Me.TPAdressen_Up.Controls.Add(Me.txtAdresse_Upload_Bedingung)
        Me.TPAdressen_Up.Controls.Add(Me.cmdLL_FX_Adresse)
        Me.TPAdressen_Up.Controls.Add(Me.lblAdresse_Upload_Bedingung_Vorschau)
        Me.TPAdressen_Up.Location = New System.Drawing.Point(1, 22)
        Me.TPAdressen_Up.Name = "TPAdressen_Up"
        Me.TPAdressen_Up.Size = New System.Drawing.Size(635, 325)
        TabControlStyle3.TabButtonStyle = TabButtonStyle3
        Me.TPAdressen_Up.Style = TabControlStyle3
        Me.TPAdressen_Up.TabIndex = 1
        Me.TPAdressen_Up.Text = "Upload (büro+ to Shop)"
        '
        'lblAnsprechpartner_Upload_Bedingung_Vorschau
        '
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.ForeColor = System.Drawing.Color.Black
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Location = New System.Drawing.Point(29, 218)
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Name = "lblAnsprechpartner_Upload_Bedingung_Vorschau"
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Size = New System.Drawing.Size(591, 20)
        LabelStyle10.BorderColor = System.Drawing.Color.Black
        LabelStyle10.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.Style = LabelStyle10
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.TabIndex = 10
        Me.lblAnsprechpartner_Upload_Bedingung_Vorschau.TabStop = False
        '
        'cmdLL_FX_Ansprechpartner
        '
        Me.cmdLL_FX_Ansprechpartner.Description = Nothing
        Me.cmdLL_FX_Ansprechpartner.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_Ansprechpartner.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX_Ansprechpartner.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_Ansprechpartner.Location = New System.Drawing.Point(576, 192)
        Me.cmdLL_FX_Ansprechpartner.Name = "cmdLL_FX_Ansprechpartner"
        Me.cmdLL_FX_Ansprechpartner.Size = New System.Drawing.Size(44, 20)
        ButtonStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_Ansprechpartner.Style = ButtonStyle7
        Me.cmdLL_FX_Ansprechpartner.TabIndex = 1
        '
        'txtAnsprechpartner_Upload_Bedingung
        '
        Me.txtAnsprechpartner_Upload_Bedingung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnsprechpartner_Upload_Bedingung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAnsprechpartner_Upload_Bedingung.Description = Nothing
        Me.txtAnsprechpartner_Upload_Bedingung.HintText = ""
        Me.txtAnsprechpartner_Upload_Bedingung.LeftMark.Style = MarkStyle11
        Me.txtAnsprechpartner_Upload_Bedingung.Location = New System.Drawing.Point(29, 192)
        Me.txtAnsprechpartner_Upload_Bedingung.Name = "txtAnsprechpartner_Upload_Bedingung"
        Me.txtAnsprechpartner_Upload_Bedingung.RightMark.Style = MarkStyle12
        ScreenTip6.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip6.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip6.FadeColor = System.Drawing.Color.White
        ScreenTip6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip6.ForeColor = System.Drawing.Color.Black
        Me.txtAnsprechpartner_Upload_Bedingung.ScreenTip = ScreenTip6
        Me.txtAnsprechpartner_Upload_Bedingung.Size = New System.Drawing.Size(541, 20)
        Me.txtAnsprechpartner_Upload_Bedingung.StickyLabel = StickyLabel6
        EditBoxStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle9.FadeColor = System.Drawing.Color.White
        EditBoxStyle8.ProgressStyle = ControlProgressStyle9
        Me.txtAnsprechpartner_Upload_Bedingung.Style = EditBoxStyle8
        Me.txtAnsprechpartner_Upload_Bedingung.TabIndex = 6
        Me.txtAnsprechpartner_Upload_Bedingung.Tag = "INDIREKT"
        '
        'lblAnsprechpartner_Upload_Bedingung
        '
        Me.lblAnsprechpartner_Upload_Bedingung.BackColor = System.Drawing.Color.Transparent
        Me.lblAnsprechpartner_Upload_Bedingung.ForeColor = System.Drawing.Color.Black
        Me.lblAnsprechpartner_Upload_Bedingung.Location = New System.Drawing.Point(29, 168)
        Me.lblAnsprechpartner_Upload_Bedingung.Name = "lblAnsprechpartner_Upload_Bedingung"
        Me.lblAnsprechpartner_Upload_Bedingung.Size = New System.Drawing.Size(442, 18)
        LabelStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnsprechpartner_Upload_Bedingung.Style = LabelStyle11
        Me.lblAnsprechpartner_Upload_Bedingung.TabIndex = 7
        Me.lblAnsprechpartner_Upload_Bedingung.TabStop = False
        Me.lblAnsprechpartner_Upload_Bedingung.Text = "Ansprechpartner nur dann in den Shop übertragen, wenn folgende Bedingung erfüllt " &
    "ist"
        '
        'cmdHide
        '
        Me.cmdHide.Description = Nothing
        Me.cmdHide.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdHide.Location = New System.Drawing.Point(585, 157)
        Me.cmdHide.Name = "cmdHide"
        Me.cmdHide.Size = New System.Drawing.Size(82, 24)
        ButtonStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHide.Style = ButtonStyle8
        Me.cmdHide.TabIndex = 50
        Me.cmdHide.Text = "Hide"
        Me.cmdHide.Visible = False
        '
        'Timer_VorschauDemoAdrNr
        '
        Me.Timer_VorschauDemoAdrNr.Interval = 300
        '
        'Timer_VorschauDemoAnsNr
        '
        Me.Timer_VorschauDemoAnsNr.Interval = 300
        '
        'Timer_VorschauDemoAspNr
        '
        Me.Timer_VorschauDemoAspNr.Interval = 300
        '
        'ComboBPAnspSelFeld_RE
        '
        Me.ComboBPAnspSelFeld_RE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBPAnspSelFeld_RE.FormattingEnabled = True
        Me.ComboBPAnspSelFeld_RE.Location = New System.Drawing.Point(12, 129)
        Me.ComboBPAnspSelFeld_RE.Name = "ComboBPAnspSelFeld_RE"
        Me.ComboBPAnspSelFeld_RE.Size = New System.Drawing.Size(383, 21)
        Me.ComboBPAnspSelFeld_RE.TabIndex = 0
        Me.ComboBPAnspSelFeld_RE.Tag = "indirekt"
        '
        'ComboBPAnspSelFeld_LI
        '
        Me.ComboBPAnspSelFeld_LI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBPAnspSelFeld_LI.FormattingEnabled = True
        Me.ComboBPAnspSelFeld_LI.Location = New System.Drawing.Point(12, 181)
        Me.ComboBPAnspSelFeld_LI.Name = "ComboBPAnspSelFeld_LI"
        Me.ComboBPAnspSelFeld_LI.Size = New System.Drawing.Size(383, 21)
        Me.ComboBPAnspSelFeld_LI.TabIndex = 1
        Me.ComboBPAnspSelFeld_LI.Tag = "indirekt"
        '
        'ComboBPAdrSelFeld
        '
        Me.ComboBPAdrSelFeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBPAdrSelFeld.FormattingEnabled = True
        Me.ComboBPAdrSelFeld.Location = New System.Drawing.Point(12, 229)
        Me.ComboBPAdrSelFeld.Name = "ComboBPAdrSelFeld"
        Me.ComboBPAdrSelFeld.Size = New System.Drawing.Size(383, 21)
        Me.ComboBPAdrSelFeld.TabIndex = 2
        Me.ComboBPAdrSelFeld.Tag = "indirekt"
        '
        'FrmEinstSyncAdresseAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(763, 674)
        Me.Controls.Add(Me.ComboBPAdrSelFeld)
        Me.Controls.Add(Me.ComboBPAnspSelFeld_LI)
        Me.Controls.Add(Me.ComboBPAnspSelFeld_RE)
        Me.Controls.Add(Me.cmdHide)
        Me.Controls.Add(Me.TCAdressen)
        Me.Controls.Add(Me.txtBPAdrSelFeld)
        Me.Controls.Add(Me.lblBPAdrSelFeld)
        Me.Controls.Add(Me.txtBPAnspSelFeld_LI)
        Me.Controls.Add(Me.lblBPAnspSelFeld_LI)
        Me.Controls.Add(Me.txtBPAnspSelFeld_RE)
        Me.Controls.Add(Me.lblBPAnspSelFeld_RE)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncAdresseAllgemein"
        Me.Text = "Allgemeine Adresseinstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPVorschauDemoAspNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPVorschauDemoAnsNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LBLBPVorschauDemoAdrNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radAdrUploadAlways, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radAdrUploadOnce, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radAdrUploadNever, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAdresse_Upload_Bedingung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdresse_Upload_Bedingung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAdresse_Upload_Bedingung_Vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPAdrNR_Neu_ab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBPAdrNR_Neu_ab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPAnspSelFeld_RE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdDubletten_OpenFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDublettenKlangdatei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdDubletten_PlaySound, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_Adresse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAdrDummyNrOhneKK_Hinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdrDummyNrOhneKK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblADRDummyNrohneKK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPAnspSelFeld_LI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPAdrSelFeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TCAdressen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TCAdressen.ResumeLayout(False)
        Me.TPAdressen_Down.ResumeLayout(False)
        CType(Me.lbllblBKtoNrVorschau_Text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBKtoNrVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBKtoNrFeldzuweisungHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBKtoNrFeldzuweisung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBKtoNrFeldzuweisung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBKtoNrFeldzuweisung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHelpOhneKK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TPAdressen_Up.ResumeLayout(False)
        Me.TPAdressen_Up.PerformLayout()
        CType(Me.lblAnsprechpartner_Upload_Bedingung_Vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_Ansprechpartner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsprechpartner_Upload_Bedingung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAnsprechpartner_Upload_Bedingung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
