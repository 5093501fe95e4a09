Partial Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim GroupBoxStyle1 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle1 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle2 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle2 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle3 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle3 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle4 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle4 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle4 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle5 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle5 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle5 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle6 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle6 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle6 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle7 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim TabControlStyle1 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle1 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim TabControlStyle2 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle2 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim GroupBoxStyle7 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle7 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle8 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle8 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle8 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle9 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle9 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle9 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim LabelStyle10 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim TabControlStyle3 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle3 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim TabControlStyle4 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle4 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim GroupBoxStyle10 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle10 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim LabelStyle11 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle11 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle11 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle10 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle12 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle12 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle12 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle11 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle13 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim TabControlStyle5 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle5 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim GroupBoxStyle13 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle13 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle12 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle14 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle14 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle14 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle13 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle15 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle15 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle15 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle14 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle16 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle16 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle16 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle15 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle17 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle17 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle17 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle16 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle18 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim TabControlStyle6 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle6 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim GroupBoxStyle18 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle18 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim LabelStyle19 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle17 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle20 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim TabControlStyle7 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle7 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
        Dim GroupBoxStyle19 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle19 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle18 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle21 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle19 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle22 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle20 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle23 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle21 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle24 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.cmdProtokollordner_öffnen = New PureComponents.EntrySet.Controls.Button()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.pBarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.grpBoxungueltigeDS = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdungueltigeKorrigieren = New PureComponents.EntrySet.Controls.Button()
        Me.lblungueltigeDS = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxArtKat = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdArtKatKorrigieren = New PureComponents.EntrySet.Controls.Button()
        Me.lblArtKatProbleme = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxArt = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdArtKorrigieren = New PureComponents.EntrySet.Controls.Button()
        Me.lblArtProbleme = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxBillingAttributProbleme = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdBillingAttributProbleme = New PureComponents.EntrySet.Controls.Button()
        Me.lblBillingAttributProbleme = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxShippingAttributProbleme = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdshippingAttributProbleme = New PureComponents.EntrySet.Controls.Button()
        Me.lblshippingAttributProbleme = New PureComponents.EntrySet.Controls.Label()
        Me.lblFortschritt = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxDoppelteKategorien = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdDoppelteKategorien = New PureComponents.EntrySet.Controls.Button()
        Me.lblDoppelteKategorien = New PureComponents.EntrySet.Controls.Label()
        Me.TabControl = New PureComponents.EntrySet.Controls.TabControl()
        Me.TabPage_Artikel = New PureComponents.EntrySet.Controls.TabPage()
        Me.grpBoxStandardvarianteinaktiv = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdStandardvarianteInaktiv = New PureComponents.EntrySet.Controls.Button()
        Me.lblStandardvarianteInaktiv = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxStandardvariante = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdStandardvariante = New PureComponents.EntrySet.Controls.Button()
        Me.lblStandardvariante = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxArtikel_nicht_in_Blattkategorie = New PureComponents.EntrySet.Controls.GroupBox()
        Me.lblArtikel_nicht_in_Blattkategorie = New PureComponents.EntrySet.Controls.Label()
        Me.TabPage_Kategorien = New PureComponents.EntrySet.Controls.TabPage()
        Me.TabPage_Bilder = New PureComponents.EntrySet.Controls.TabPage()
        Me.grpBoxVorschaubild = New PureComponents.EntrySet.Controls.GroupBox()
        Me.lblVorschaubild = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxUngueltigeVar2Image = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdUngueltigeVar2Image = New PureComponents.EntrySet.Controls.Button()
        Me.lblUngueltigeVar2Image = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxUngueltigeImage2Medien = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdArticleImage2MedienVerweis = New PureComponents.EntrySet.Controls.Button()
        Me.lblArticleImage2MedienVerweis = New PureComponents.EntrySet.Controls.Label()
        Me.TabPage_Anschriften = New PureComponents.EntrySet.Controls.TabPage()
        Me.grpBoxNoFirstnameLastNameSalutation = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdNoFirstnameLastNameSalutation = New PureComponents.EntrySet.Controls.Button()
        Me.lblNoFirstnameLastNameSalutation = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxNoBillingAddress = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdNoBillingAddress = New PureComponents.EntrySet.Controls.Button()
        Me.lblNoBillingAddress = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxFalscheDefaultshippingAddress = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdFalscheDefaultshippingAddress = New PureComponents.EntrySet.Controls.Button()
        Me.lblFalscheDefaultshippingAddress = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxFalscheDefaultBillingAddress = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdFalscheDefaultBillingAddress = New PureComponents.EntrySet.Controls.Button()
        Me.lblFalscheDefaultBillingAddress = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxNoUserAddresses = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdNoUserAddresses = New PureComponents.EntrySet.Controls.Button()
        Me.lblNoUserAddresses = New PureComponents.EntrySet.Controls.Label()
        Me.TabPage_Kunden = New PureComponents.EntrySet.Controls.TabPage()
        Me.grpBoxKundenDebit = New PureComponents.EntrySet.Controls.GroupBox()
        Me.lbldoppelteBankdaten = New PureComponents.EntrySet.Controls.Label()
        Me.cmdLeereBankdaten = New PureComponents.EntrySet.Controls.Button()
        Me.lblLeereBankdaten = New PureComponents.EntrySet.Controls.Label()
        Me.TabPageVorgang = New PureComponents.EntrySet.Controls.TabPage()
        Me.grpBoxVorgangPaypal = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmds_plugin_paypal_installments_financingFieldCollation = New PureComponents.EntrySet.Controls.Button()
        Me.lbls_plugin_paypal_installments_financingFieldCollation = New PureComponents.EntrySet.Controls.Label()
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation = New PureComponents.EntrySet.Controls.Button()
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation = New PureComponents.EntrySet.Controls.Label()
        Me.cmds_plugin_paypal_installments_financing = New PureComponents.EntrySet.Controls.Button()
        Me.lbls_plugin_paypal_installments_financing = New PureComponents.EntrySet.Controls.Label()
        Me.cmds_payment_paypal_plus_payment_instruction = New PureComponents.EntrySet.Controls.Button()
        Me.lbls_payment_paypal_plus_payment_instruction = New PureComponents.EntrySet.Controls.Label()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.cmdProtokollordner_öffnen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxungueltigeDS.SuspendLayout()
        CType(Me.cmdungueltigeKorrigieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblungueltigeDS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxArtKat.SuspendLayout()
        CType(Me.cmdArtKatKorrigieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtKatProbleme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxArt.SuspendLayout()
        CType(Me.cmdArtKorrigieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtProbleme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxBillingAttributProbleme.SuspendLayout()
        CType(Me.cmdBillingAttributProbleme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBillingAttributProbleme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxShippingAttributProbleme.SuspendLayout()
        CType(Me.cmdshippingAttributProbleme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblshippingAttributProbleme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFortschritt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxDoppelteKategorien.SuspendLayout()
        CType(Me.cmdDoppelteKategorien, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDoppelteKategorien, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.TabPage_Artikel.SuspendLayout()
        Me.grpBoxStandardvarianteinaktiv.SuspendLayout()
        CType(Me.cmdStandardvarianteInaktiv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStandardvarianteInaktiv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxStandardvariante.SuspendLayout()
        CType(Me.cmdStandardvariante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStandardvariante, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxArtikel_nicht_in_Blattkategorie.SuspendLayout()
        CType(Me.lblArtikel_nicht_in_Blattkategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Kategorien.SuspendLayout()
        Me.TabPage_Bilder.SuspendLayout()
        Me.grpBoxVorschaubild.SuspendLayout()
        CType(Me.lblVorschaubild, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxUngueltigeVar2Image.SuspendLayout()
        CType(Me.cmdUngueltigeVar2Image, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUngueltigeVar2Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxUngueltigeImage2Medien.SuspendLayout()
        CType(Me.cmdArticleImage2MedienVerweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArticleImage2MedienVerweis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Anschriften.SuspendLayout()
        Me.grpBoxNoFirstnameLastNameSalutation.SuspendLayout()
        CType(Me.cmdNoFirstnameLastNameSalutation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNoFirstnameLastNameSalutation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxNoBillingAddress.SuspendLayout()
        CType(Me.cmdNoBillingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNoBillingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxFalscheDefaultshippingAddress.SuspendLayout()
        CType(Me.cmdFalscheDefaultshippingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFalscheDefaultshippingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxFalscheDefaultBillingAddress.SuspendLayout()
        CType(Me.cmdFalscheDefaultBillingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFalscheDefaultBillingAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxNoUserAddresses.SuspendLayout()
        CType(Me.cmdNoUserAddresses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNoUserAddresses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Kunden.SuspendLayout()
        Me.grpBoxKundenDebit.SuspendLayout()
        CType(Me.lbldoppelteBankdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLeereBankdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLeereBankdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageVorgang.SuspendLayout()
        Me.grpBoxVorgangPaypal.SuspendLayout()
        CType(Me.cmds_plugin_paypal_installments_financingFieldCollation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbls_plugin_paypal_installments_financingFieldCollation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmds_payment_paypal_plus_payment_instructionFieldCollation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmds_plugin_paypal_installments_financing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbls_plugin_paypal_installments_financing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmds_payment_paypal_plus_payment_instruction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbls_payment_paypal_plus_payment_instruction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.cmdProtokollordner_öffnen)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(755, 41)
        Me.PanelOben.TabIndex = 0
        '
        'cmdProtokollordner_öffnen
        '
        Me.cmdProtokollordner_öffnen.Description = Nothing
        Me.cmdProtokollordner_öffnen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdProtokollordner_öffnen.Image = My.Resources.Resources.folder_star
        Me.cmdProtokollordner_öffnen.Location = New System.Drawing.Point(162, 6)
        Me.cmdProtokollordner_öffnen.Name = "cmdProtokollordner_öffnen"
        Me.cmdProtokollordner_öffnen.Size = New System.Drawing.Size(161, 27)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProtokollordner_öffnen.Style = ButtonStyle1
        Me.cmdProtokollordner_öffnen.TabIndex = 2
        Me.cmdProtokollordner_öffnen.Text = "Protokollordner öffnen"
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(98, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Prüfungen"
        '
        'pBarFortschritt
        '
        Me.pBarFortschritt.Location = New System.Drawing.Point(21, 554)
        Me.pBarFortschritt.Name = "pBarFortschritt"
        Me.pBarFortschritt.Size = New System.Drawing.Size(619, 18)
        Me.pBarFortschritt.TabIndex = 14
        '
        'grpBoxungueltigeDS
        '
        Me.grpBoxungueltigeDS.Controls.Add(Me.cmdungueltigeKorrigieren)
        Me.grpBoxungueltigeDS.Controls.Add(Me.lblungueltigeDS)
        Me.grpBoxungueltigeDS.Location = New System.Drawing.Point(8, 12)
        Me.grpBoxungueltigeDS.Name = "grpBoxungueltigeDS"
        Me.grpBoxungueltigeDS.Size = New System.Drawing.Size(644, 60)
        GroupBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle1.HeaderStyle = GroupBoxHeaderStyle1
        Me.grpBoxungueltigeDS.Style = GroupBoxStyle1
        Me.grpBoxungueltigeDS.TabIndex = 15
        Me.grpBoxungueltigeDS.Text = "ungültige Datensätze?"
        '
        'cmdungueltigeKorrigieren
        '
        Me.cmdungueltigeKorrigieren.Description = Nothing
        Me.cmdungueltigeKorrigieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdungueltigeKorrigieren.Location = New System.Drawing.Point(566, 24)
        Me.cmdungueltigeKorrigieren.Name = "cmdungueltigeKorrigieren"
        Me.cmdungueltigeKorrigieren.Size = New System.Drawing.Size(75, 22)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdungueltigeKorrigieren.Style = ButtonStyle2
        Me.cmdungueltigeKorrigieren.TabIndex = 0
        Me.cmdungueltigeKorrigieren.Text = "korrigieren"
        '
        'lblungueltigeDS
        '
        Me.lblungueltigeDS.BackColor = System.Drawing.Color.Transparent
        Me.lblungueltigeDS.ForeColor = System.Drawing.Color.Black
        Me.lblungueltigeDS.Location = New System.Drawing.Point(14, 26)
        Me.lblungueltigeDS.Name = "lblungueltigeDS"
        Me.lblungueltigeDS.Size = New System.Drawing.Size(533, 20)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblungueltigeDS.Style = LabelStyle1
        Me.lblungueltigeDS.TabIndex = 1
        Me.lblungueltigeDS.TabStop = False
        Me.lblungueltigeDS.Text = "Es gibt im Shop x Datensätze, die fehlerhaft sind. --> Bitte korrigieren!"
        '
        'grpBoxArtKat
        '
        Me.grpBoxArtKat.Controls.Add(Me.cmdArtKatKorrigieren)
        Me.grpBoxArtKat.Controls.Add(Me.lblArtKatProbleme)
        Me.grpBoxArtKat.Location = New System.Drawing.Point(8, 12)
        Me.grpBoxArtKat.Name = "grpBoxArtKat"
        Me.grpBoxArtKat.Size = New System.Drawing.Size(644, 60)
        GroupBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle2.HeaderStyle = GroupBoxHeaderStyle2
        Me.grpBoxArtKat.Style = GroupBoxStyle2
        Me.grpBoxArtKat.TabIndex = 16
        Me.grpBoxArtKat.Text = "ungültige Artikelkategorien (Attributeinträge zu Artikelkategorien fehlt)"
        '
        'cmdArtKatKorrigieren
        '
        Me.cmdArtKatKorrigieren.Description = Nothing
        Me.cmdArtKatKorrigieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdArtKatKorrigieren.Location = New System.Drawing.Point(566, 24)
        Me.cmdArtKatKorrigieren.Name = "cmdArtKatKorrigieren"
        Me.cmdArtKatKorrigieren.Size = New System.Drawing.Size(75, 22)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdArtKatKorrigieren.Style = ButtonStyle3
        Me.cmdArtKatKorrigieren.TabIndex = 0
        Me.cmdArtKatKorrigieren.Text = "korrigieren"
        '
        'lblArtKatProbleme
        '
        Me.lblArtKatProbleme.BackColor = System.Drawing.Color.Transparent
        Me.lblArtKatProbleme.ForeColor = System.Drawing.Color.Black
        Me.lblArtKatProbleme.Location = New System.Drawing.Point(14, 27)
        Me.lblArtKatProbleme.Name = "lblArtKatProbleme"
        Me.lblArtKatProbleme.Size = New System.Drawing.Size(533, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtKatProbleme.Style = LabelStyle2
        Me.lblArtKatProbleme.TabIndex = 1
        Me.lblArtKatProbleme.TabStop = False
        Me.lblArtKatProbleme.Text = "Artikelkategorien"
        '
        'grpBoxArt
        '
        Me.grpBoxArt.Controls.Add(Me.cmdArtKorrigieren)
        Me.grpBoxArt.Controls.Add(Me.lblArtProbleme)
        Me.grpBoxArt.Location = New System.Drawing.Point(8, 87)
        Me.grpBoxArt.Name = "grpBoxArt"
        Me.grpBoxArt.Size = New System.Drawing.Size(644, 60)
        GroupBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle3.HeaderStyle = GroupBoxHeaderStyle3
        Me.grpBoxArt.Style = GroupBoxStyle3
        Me.grpBoxArt.TabIndex = 17
        Me.grpBoxArt.Text = "ungültige Artikel (Attributeinträge zu Artikeln fehlt)"
        '
        'cmdArtKorrigieren
        '
        Me.cmdArtKorrigieren.Description = Nothing
        Me.cmdArtKorrigieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdArtKorrigieren.Location = New System.Drawing.Point(566, 23)
        Me.cmdArtKorrigieren.Name = "cmdArtKorrigieren"
        Me.cmdArtKorrigieren.Size = New System.Drawing.Size(75, 22)
        ButtonStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdArtKorrigieren.Style = ButtonStyle4
        Me.cmdArtKorrigieren.TabIndex = 0
        Me.cmdArtKorrigieren.Text = "korrigieren"
        '
        'lblArtProbleme
        '
        Me.lblArtProbleme.BackColor = System.Drawing.Color.Transparent
        Me.lblArtProbleme.ForeColor = System.Drawing.Color.Black
        Me.lblArtProbleme.Location = New System.Drawing.Point(14, 29)
        Me.lblArtProbleme.Name = "lblArtProbleme"
        Me.lblArtProbleme.Size = New System.Drawing.Size(533, 20)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtProbleme.Style = LabelStyle3
        Me.lblArtProbleme.TabIndex = 1
        Me.lblArtProbleme.TabStop = False
        Me.lblArtProbleme.Text = "Artikel"
        '
        'grpBoxBillingAttributProbleme
        '
        Me.grpBoxBillingAttributProbleme.Controls.Add(Me.cmdBillingAttributProbleme)
        Me.grpBoxBillingAttributProbleme.Controls.Add(Me.lblBillingAttributProbleme)
        Me.grpBoxBillingAttributProbleme.Location = New System.Drawing.Point(8, 12)
        Me.grpBoxBillingAttributProbleme.Name = "grpBoxBillingAttributProbleme"
        Me.grpBoxBillingAttributProbleme.Size = New System.Drawing.Size(644, 49)
        GroupBoxStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle4.HeaderStyle = GroupBoxHeaderStyle4
        Me.grpBoxBillingAttributProbleme.Style = GroupBoxStyle4
        Me.grpBoxBillingAttributProbleme.TabIndex = 17
        Me.grpBoxBillingAttributProbleme.Text = "ungültige Rechnungsanschrift-Attribute"
        '
        'cmdBillingAttributProbleme
        '
        Me.cmdBillingAttributProbleme.Description = Nothing
        Me.cmdBillingAttributProbleme.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdBillingAttributProbleme.Location = New System.Drawing.Point(566, 20)
        Me.cmdBillingAttributProbleme.Name = "cmdBillingAttributProbleme"
        Me.cmdBillingAttributProbleme.Size = New System.Drawing.Size(75, 22)
        ButtonStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBillingAttributProbleme.Style = ButtonStyle5
        Me.cmdBillingAttributProbleme.TabIndex = 0
        Me.cmdBillingAttributProbleme.Text = "korrigieren"
        '
        'lblBillingAttributProbleme
        '
        Me.lblBillingAttributProbleme.BackColor = System.Drawing.Color.Transparent
        Me.lblBillingAttributProbleme.ForeColor = System.Drawing.Color.Black
        Me.lblBillingAttributProbleme.Location = New System.Drawing.Point(14, 27)
        Me.lblBillingAttributProbleme.Name = "lblBillingAttributProbleme"
        Me.lblBillingAttributProbleme.Size = New System.Drawing.Size(533, 20)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBillingAttributProbleme.Style = LabelStyle4
        Me.lblBillingAttributProbleme.TabIndex = 1
        Me.lblBillingAttributProbleme.TabStop = False
        Me.lblBillingAttributProbleme.Text = "Rechnungsadressenattribute"
        '
        'grpBoxShippingAttributProbleme
        '
        Me.grpBoxShippingAttributProbleme.Controls.Add(Me.cmdshippingAttributProbleme)
        Me.grpBoxShippingAttributProbleme.Controls.Add(Me.lblshippingAttributProbleme)
        Me.grpBoxShippingAttributProbleme.Location = New System.Drawing.Point(8, 75)
        Me.grpBoxShippingAttributProbleme.Name = "grpBoxShippingAttributProbleme"
        Me.grpBoxShippingAttributProbleme.Size = New System.Drawing.Size(644, 49)
        GroupBoxStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle5.HeaderStyle = GroupBoxHeaderStyle5
        Me.grpBoxShippingAttributProbleme.Style = GroupBoxStyle5
        Me.grpBoxShippingAttributProbleme.TabIndex = 18
        Me.grpBoxShippingAttributProbleme.Text = "ungültige Lieferanschrift-Attribute"
        '
        'cmdshippingAttributProbleme
        '
        Me.cmdshippingAttributProbleme.Description = Nothing
        Me.cmdshippingAttributProbleme.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdshippingAttributProbleme.Location = New System.Drawing.Point(566, 18)
        Me.cmdshippingAttributProbleme.Name = "cmdshippingAttributProbleme"
        Me.cmdshippingAttributProbleme.Size = New System.Drawing.Size(75, 22)
        ButtonStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdshippingAttributProbleme.Style = ButtonStyle6
        Me.cmdshippingAttributProbleme.TabIndex = 0
        Me.cmdshippingAttributProbleme.Text = "korrigieren"
        '
        'lblshippingAttributProbleme
        '
        Me.lblshippingAttributProbleme.BackColor = System.Drawing.Color.Transparent
        Me.lblshippingAttributProbleme.ForeColor = System.Drawing.Color.Black
        Me.lblshippingAttributProbleme.Location = New System.Drawing.Point(14, 21)
        Me.lblshippingAttributProbleme.Name = "lblshippingAttributProbleme"
        Me.lblshippingAttributProbleme.Size = New System.Drawing.Size(533, 20)
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblshippingAttributProbleme.Style = LabelStyle5
        Me.lblshippingAttributProbleme.TabIndex = 1
        Me.lblshippingAttributProbleme.TabStop = False
        Me.lblshippingAttributProbleme.Text = "Lieferadressenattribute"
        '
        'lblFortschritt
        '
        Me.lblFortschritt.BackColor = System.Drawing.Color.Transparent
        Me.lblFortschritt.ForeColor = System.Drawing.Color.Black
        Me.lblFortschritt.Location = New System.Drawing.Point(21, 532)
        Me.lblFortschritt.Name = "lblFortschritt"
        Me.lblFortschritt.Size = New System.Drawing.Size(619, 20)
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFortschritt.Style = LabelStyle6
        Me.lblFortschritt.TabIndex = 19
        Me.lblFortschritt.TabStop = False
        Me.lblFortschritt.Text = "Fortschritt"
        Me.lblFortschritt.Visible = False
        '
        'grpBoxDoppelteKategorien
        '
        Me.grpBoxDoppelteKategorien.Controls.Add(Me.cmdDoppelteKategorien)
        Me.grpBoxDoppelteKategorien.Controls.Add(Me.lblDoppelteKategorien)
        Me.grpBoxDoppelteKategorien.Location = New System.Drawing.Point(8, 87)
        Me.grpBoxDoppelteKategorien.Name = "grpBoxDoppelteKategorien"
        Me.grpBoxDoppelteKategorien.Size = New System.Drawing.Size(644, 60)
        GroupBoxStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle6.HeaderStyle = GroupBoxHeaderStyle6
        Me.grpBoxDoppelteKategorien.Style = GroupBoxStyle6
        Me.grpBoxDoppelteKategorien.TabIndex = 19
        Me.grpBoxDoppelteKategorien.Text = "doppelte Kategorien?"
        '
        'cmdDoppelteKategorien
        '
        Me.cmdDoppelteKategorien.Description = Nothing
        Me.cmdDoppelteKategorien.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdDoppelteKategorien.Location = New System.Drawing.Point(566, 23)
        Me.cmdDoppelteKategorien.Name = "cmdDoppelteKategorien"
        Me.cmdDoppelteKategorien.Size = New System.Drawing.Size(75, 22)
        ButtonStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDoppelteKategorien.Style = ButtonStyle7
        Me.cmdDoppelteKategorien.TabIndex = 0
        Me.cmdDoppelteKategorien.Text = "korrigieren"
        '
        'lblDoppelteKategorien
        '
        Me.lblDoppelteKategorien.BackColor = System.Drawing.Color.Transparent
        Me.lblDoppelteKategorien.ForeColor = System.Drawing.Color.Black
        Me.lblDoppelteKategorien.Location = New System.Drawing.Point(14, 27)
        Me.lblDoppelteKategorien.Name = "lblDoppelteKategorien"
        Me.lblDoppelteKategorien.Size = New System.Drawing.Size(533, 20)
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDoppelteKategorien.Style = LabelStyle7
        Me.lblDoppelteKategorien.TabIndex = 1
        Me.lblDoppelteKategorien.TabStop = False
        Me.lblDoppelteKategorien.Text = "Laut Datenbank gibt es keine doppelten Kategorien"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage_Artikel)
        Me.TabControl.Location = New System.Drawing.Point(12, 47)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Pages.AddRange(New PureComponents.EntrySet.Controls.TabPage() {Me.TabPage_Artikel, Me.TabPage_Kategorien, Me.TabPage_Bilder, Me.TabPage_Anschriften, Me.TabPage_Kunden, Me.TabPageVorgang})
        Me.TabControl.Size = New System.Drawing.Size(671, 479)
        TabControlStyle1.FadeColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(86, Byte), Integer))
        TabControlStyle1.TabButtonStyle = TabButtonStyle1
        TabControlStyle1.Theme = PureComponents.EntrySet.Controls.TabControlTheme.Banana
        Me.TabControl.Style = TabControlStyle1
        Me.TabControl.TabIndex = 20
        '
        'TabPage_Artikel
        '
        Me.TabPage_Artikel.Controls.Add(Me.grpBoxStandardvarianteinaktiv)
        Me.TabPage_Artikel.Controls.Add(Me.grpBoxStandardvariante)
        Me.TabPage_Artikel.Controls.Add(Me.grpBoxArtikel_nicht_in_Blattkategorie)
        Me.TabPage_Artikel.Controls.Add(Me.grpBoxungueltigeDS)
        Me.TabPage_Artikel.Controls.Add(Me.grpBoxArt)
        Me.TabPage_Artikel.Location = New System.Drawing.Point(1, 22)
        Me.TabPage_Artikel.Name = "TabPage_Artikel"
        Me.TabPage_Artikel.Size = New System.Drawing.Size(669, 456)
        TabButtonStyle2.FillStyle = PureComponents.EntrySet.FillStyle.Alternating
        TabControlStyle2.TabButtonStyle = TabButtonStyle2
        TabControlStyle2.Theme = PureComponents.EntrySet.Controls.TabControlTheme.Sugar
        Me.TabPage_Artikel.Style = TabControlStyle2
        Me.TabPage_Artikel.TabIndex = 0
        Me.TabPage_Artikel.Text = "Artikel"
        '
        'grpBoxStandardvarianteinaktiv
        '
        Me.grpBoxStandardvarianteinaktiv.Controls.Add(Me.cmdStandardvarianteInaktiv)
        Me.grpBoxStandardvarianteinaktiv.Controls.Add(Me.lblStandardvarianteInaktiv)
        Me.grpBoxStandardvarianteinaktiv.Location = New System.Drawing.Point(8, 216)
        Me.grpBoxStandardvarianteinaktiv.Name = "grpBoxStandardvarianteinaktiv"
        Me.grpBoxStandardvarianteinaktiv.Size = New System.Drawing.Size(644, 90)
        GroupBoxStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle7.HeaderStyle = GroupBoxHeaderStyle7
        Me.grpBoxStandardvarianteinaktiv.Style = GroupBoxStyle7
        Me.grpBoxStandardvarianteinaktiv.TabIndex = 23
        Me.grpBoxStandardvarianteinaktiv.Text = "ist die Standardvariante inaktiv - dann wird keine der Varianten des Artikels ang" &
    "ezeigt!"
        '
        'cmdStandardvarianteInaktiv
        '
        Me.cmdStandardvarianteInaktiv.Description = Nothing
        Me.cmdStandardvarianteInaktiv.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdStandardvarianteInaktiv.Location = New System.Drawing.Point(566, 19)
        Me.cmdStandardvarianteInaktiv.Name = "cmdStandardvarianteInaktiv"
        Me.cmdStandardvarianteInaktiv.Size = New System.Drawing.Size(75, 22)
        ButtonStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStandardvarianteInaktiv.Style = ButtonStyle8
        Me.cmdStandardvarianteInaktiv.TabIndex = 3
        Me.cmdStandardvarianteInaktiv.Text = "korrigieren"
        '
        'lblStandardvarianteInaktiv
        '
        Me.lblStandardvarianteInaktiv.BackColor = System.Drawing.Color.Transparent
        Me.lblStandardvarianteInaktiv.ForeColor = System.Drawing.Color.Black
        Me.lblStandardvarianteInaktiv.Location = New System.Drawing.Point(14, 25)
        Me.lblStandardvarianteInaktiv.Name = "lblStandardvarianteInaktiv"
        Me.lblStandardvarianteInaktiv.Size = New System.Drawing.Size(533, 51)
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandardvarianteInaktiv.Style = LabelStyle8
        Me.lblStandardvarianteInaktiv.TabIndex = 1
        Me.lblStandardvarianteInaktiv.TabStop = False
        Me.lblStandardvarianteInaktiv.Text = "geprüft wird, ob es eine Variante mit Vorauswahl 'true' gibt, die inaktiv ist"
        '
        'grpBoxStandardvariante
        '
        Me.grpBoxStandardvariante.Controls.Add(Me.cmdStandardvariante)
        Me.grpBoxStandardvariante.Controls.Add(Me.lblStandardvariante)
        Me.grpBoxStandardvariante.Location = New System.Drawing.Point(8, 153)
        Me.grpBoxStandardvariante.Name = "grpBoxStandardvariante"
        Me.grpBoxStandardvariante.Size = New System.Drawing.Size(644, 57)
        GroupBoxStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle8.HeaderStyle = GroupBoxHeaderStyle8
        Me.grpBoxStandardvariante.Style = GroupBoxStyle8
        Me.grpBoxStandardvariante.TabIndex = 21
        Me.grpBoxStandardvariante.Text = "Hat ein Variantenartikel mehr als eine Standardvariante?"
        '
        'cmdStandardvariante
        '
        Me.cmdStandardvariante.Description = Nothing
        Me.cmdStandardvariante.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdStandardvariante.Location = New System.Drawing.Point(566, 20)
        Me.cmdStandardvariante.Name = "cmdStandardvariante"
        Me.cmdStandardvariante.Size = New System.Drawing.Size(75, 22)
        ButtonStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStandardvariante.Style = ButtonStyle9
        Me.cmdStandardvariante.TabIndex = 2
        Me.cmdStandardvariante.Text = "korrigieren"
        '
        'lblStandardvariante
        '
        Me.lblStandardvariante.BackColor = System.Drawing.Color.Transparent
        Me.lblStandardvariante.ForeColor = System.Drawing.Color.Black
        Me.lblStandardvariante.Location = New System.Drawing.Point(14, 26)
        Me.lblStandardvariante.Name = "lblStandardvariante"
        Me.lblStandardvariante.Size = New System.Drawing.Size(533, 18)
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandardvariante.Style = LabelStyle9
        Me.lblStandardvariante.TabIndex = 1
        Me.lblStandardvariante.TabStop = False
        Me.lblStandardvariante.Text = "geprüft wird, ob ein 'Hauptartikel' mehrere Varianten hat, die das Merkmal 'Ist S" &
    "tandard' haben"
        '
        'grpBoxArtikel_nicht_in_Blattkategorie
        '
        Me.grpBoxArtikel_nicht_in_Blattkategorie.Controls.Add(Me.lblArtikel_nicht_in_Blattkategorie)
        Me.grpBoxArtikel_nicht_in_Blattkategorie.Location = New System.Drawing.Point(8, 312)
        Me.grpBoxArtikel_nicht_in_Blattkategorie.Name = "grpBoxArtikel_nicht_in_Blattkategorie"
        Me.grpBoxArtikel_nicht_in_Blattkategorie.Size = New System.Drawing.Size(644, 127)
        GroupBoxStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle9.HeaderStyle = GroupBoxHeaderStyle9
        Me.grpBoxArtikel_nicht_in_Blattkategorie.Style = GroupBoxStyle9
        Me.grpBoxArtikel_nicht_in_Blattkategorie.TabIndex = 19
        Me.grpBoxArtikel_nicht_in_Blattkategorie.Text = "geprüft wird, ob alle Artikel - Kategoriezuordnungen plausibel sind"
        '
        'lblArtikel_nicht_in_Blattkategorie
        '
        Me.lblArtikel_nicht_in_Blattkategorie.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikel_nicht_in_Blattkategorie.ForeColor = System.Drawing.Color.Black
        Me.lblArtikel_nicht_in_Blattkategorie.Location = New System.Drawing.Point(14, 27)
        Me.lblArtikel_nicht_in_Blattkategorie.Name = "lblArtikel_nicht_in_Blattkategorie"
        Me.lblArtikel_nicht_in_Blattkategorie.Size = New System.Drawing.Size(619, 97)
        LabelStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikel_nicht_in_Blattkategorie.Style = LabelStyle10
        Me.lblArtikel_nicht_in_Blattkategorie.TabIndex = 1
        Me.lblArtikel_nicht_in_Blattkategorie.TabStop = False
        Me.lblArtikel_nicht_in_Blattkategorie.Text = "Alle Artikel sind Kategorien zugeordnet, die jeweils keine Oberkategorie sind - a" &
    "lles in Ordnung."
        '
        'TabPage_Kategorien
        '
        Me.TabPage_Kategorien.Controls.Add(Me.grpBoxArtKat)
        Me.TabPage_Kategorien.Controls.Add(Me.grpBoxDoppelteKategorien)
        Me.TabPage_Kategorien.Location = New System.Drawing.Point(1, 22)
        Me.TabPage_Kategorien.Name = "TabPage_Kategorien"
        Me.TabPage_Kategorien.Size = New System.Drawing.Size(669, 456)
        TabControlStyle3.TabButtonStyle = TabButtonStyle3
        Me.TabPage_Kategorien.Style = TabControlStyle3
        Me.TabPage_Kategorien.TabIndex = 1
        Me.TabPage_Kategorien.Text = "Kategorien"
        '
        'TabPage_Bilder
        '
        Me.TabPage_Bilder.Controls.Add(Me.grpBoxVorschaubild)
        Me.TabPage_Bilder.Controls.Add(Me.grpBoxUngueltigeVar2Image)
        Me.TabPage_Bilder.Controls.Add(Me.grpBoxUngueltigeImage2Medien)
        Me.TabPage_Bilder.Location = New System.Drawing.Point(1, 22)
        Me.TabPage_Bilder.Name = "TabPage_Bilder"
        Me.TabPage_Bilder.Size = New System.Drawing.Size(669, 456)
        TabControlStyle4.TabButtonStyle = TabButtonStyle4
        Me.TabPage_Bilder.Style = TabControlStyle4
        Me.TabPage_Bilder.TabIndex = 3
        Me.TabPage_Bilder.Text = "Bilder"
        '
        'grpBoxVorschaubild
        '
        Me.grpBoxVorschaubild.Controls.Add(Me.lblVorschaubild)
        Me.grpBoxVorschaubild.Location = New System.Drawing.Point(8, 156)
        Me.grpBoxVorschaubild.Name = "grpBoxVorschaubild"
        Me.grpBoxVorschaubild.Size = New System.Drawing.Size(644, 79)
        GroupBoxStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle10.HeaderStyle = GroupBoxHeaderStyle10
        Me.grpBoxVorschaubild.Style = GroupBoxStyle10
        Me.grpBoxVorschaubild.TabIndex = 19
        Me.grpBoxVorschaubild.Text = "ist bei allen Artikeln genau EIN Vorschaubild hinterlegt?"
        '
        'lblVorschaubild
        '
        Me.lblVorschaubild.BackColor = System.Drawing.Color.Transparent
        Me.lblVorschaubild.ForeColor = System.Drawing.Color.Black
        Me.lblVorschaubild.Location = New System.Drawing.Point(21, 38)
        Me.lblVorschaubild.Name = "lblVorschaubild"
        Me.lblVorschaubild.Size = New System.Drawing.Size(506, 20)
        LabelStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorschaubild.Style = LabelStyle11
        Me.lblVorschaubild.TabIndex = 1
        Me.lblVorschaubild.TabStop = False
        Me.lblVorschaubild.Text = "Es gibt x Artikel, die entweder kein oder mehrere Vorschaubilder hinterlegt haben"
        '
        'grpBoxUngueltigeVar2Image
        '
        Me.grpBoxUngueltigeVar2Image.Controls.Add(Me.cmdUngueltigeVar2Image)
        Me.grpBoxUngueltigeVar2Image.Controls.Add(Me.lblUngueltigeVar2Image)
        Me.grpBoxUngueltigeVar2Image.Location = New System.Drawing.Point(8, 87)
        Me.grpBoxUngueltigeVar2Image.Name = "grpBoxUngueltigeVar2Image"
        Me.grpBoxUngueltigeVar2Image.Size = New System.Drawing.Size(644, 60)
        GroupBoxStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle11.HeaderStyle = GroupBoxHeaderStyle11
        Me.grpBoxUngueltigeVar2Image.Style = GroupBoxStyle11
        Me.grpBoxUngueltigeVar2Image.TabIndex = 17
        Me.grpBoxUngueltigeVar2Image.Text = "ungültige Bildverweise auf Medien-Daten, die es nicht mehr gibt ?"
        '
        'cmdUngueltigeVar2Image
        '
        Me.cmdUngueltigeVar2Image.Description = Nothing
        Me.cmdUngueltigeVar2Image.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdUngueltigeVar2Image.Location = New System.Drawing.Point(566, 24)
        Me.cmdUngueltigeVar2Image.Name = "cmdUngueltigeVar2Image"
        Me.cmdUngueltigeVar2Image.Size = New System.Drawing.Size(75, 22)
        ButtonStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUngueltigeVar2Image.Style = ButtonStyle10
        Me.cmdUngueltigeVar2Image.TabIndex = 0
        Me.cmdUngueltigeVar2Image.Text = "korrigieren"
        '
        'lblUngueltigeVar2Image
        '
        Me.lblUngueltigeVar2Image.BackColor = System.Drawing.Color.Transparent
        Me.lblUngueltigeVar2Image.ForeColor = System.Drawing.Color.Black
        Me.lblUngueltigeVar2Image.Location = New System.Drawing.Point(14, 26)
        Me.lblUngueltigeVar2Image.Name = "lblUngueltigeVar2Image"
        Me.lblUngueltigeVar2Image.Size = New System.Drawing.Size(533, 20)
        LabelStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUngueltigeVar2Image.Style = LabelStyle12
        Me.lblUngueltigeVar2Image.TabIndex = 1
        Me.lblUngueltigeVar2Image.TabStop = False
        Me.lblUngueltigeVar2Image.Text = "Es gibt bei Artikeln x Datensätze, die zu keiner gültigen Mediendatei zeigen."
        '
        'grpBoxUngueltigeImage2Medien
        '
        Me.grpBoxUngueltigeImage2Medien.Controls.Add(Me.cmdArticleImage2MedienVerweis)
        Me.grpBoxUngueltigeImage2Medien.Controls.Add(Me.lblArticleImage2MedienVerweis)
        Me.grpBoxUngueltigeImage2Medien.Location = New System.Drawing.Point(8, 12)
        Me.grpBoxUngueltigeImage2Medien.Name = "grpBoxUngueltigeImage2Medien"
        Me.grpBoxUngueltigeImage2Medien.Size = New System.Drawing.Size(644, 60)
        GroupBoxStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle12.HeaderStyle = GroupBoxHeaderStyle12
        Me.grpBoxUngueltigeImage2Medien.Style = GroupBoxStyle12
        Me.grpBoxUngueltigeImage2Medien.TabIndex = 16
        Me.grpBoxUngueltigeImage2Medien.Text = "ungültige Bildverweise auf Medien-Daten, die es nicht mehr gibt ?"
        '
        'cmdArticleImage2MedienVerweis
        '
        Me.cmdArticleImage2MedienVerweis.Description = Nothing
        Me.cmdArticleImage2MedienVerweis.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdArticleImage2MedienVerweis.Location = New System.Drawing.Point(566, 24)
        Me.cmdArticleImage2MedienVerweis.Name = "cmdArticleImage2MedienVerweis"
        Me.cmdArticleImage2MedienVerweis.Size = New System.Drawing.Size(75, 22)
        ButtonStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdArticleImage2MedienVerweis.Style = ButtonStyle11
        Me.cmdArticleImage2MedienVerweis.TabIndex = 0
        Me.cmdArticleImage2MedienVerweis.Text = "korrigieren"
        '
        'lblArticleImage2MedienVerweis
        '
        Me.lblArticleImage2MedienVerweis.BackColor = System.Drawing.Color.Transparent
        Me.lblArticleImage2MedienVerweis.ForeColor = System.Drawing.Color.Black
        Me.lblArticleImage2MedienVerweis.Location = New System.Drawing.Point(14, 26)
        Me.lblArticleImage2MedienVerweis.Name = "lblArticleImage2MedienVerweis"
        Me.lblArticleImage2MedienVerweis.Size = New System.Drawing.Size(533, 20)
        LabelStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArticleImage2MedienVerweis.Style = LabelStyle13
        Me.lblArticleImage2MedienVerweis.TabIndex = 1
        Me.lblArticleImage2MedienVerweis.TabStop = False
        Me.lblArticleImage2MedienVerweis.Text = "Es gibt bei Artikeln x Datensätze, die zu keiner gültigen Mediendazei zeigen."
        '
        'TabPage_Anschriften
        '
        Me.TabPage_Anschriften.Controls.Add(Me.grpBoxNoFirstnameLastNameSalutation)
        Me.TabPage_Anschriften.Controls.Add(Me.grpBoxNoBillingAddress)
        Me.TabPage_Anschriften.Controls.Add(Me.grpBoxFalscheDefaultshippingAddress)
        Me.TabPage_Anschriften.Controls.Add(Me.grpBoxFalscheDefaultBillingAddress)
        Me.TabPage_Anschriften.Controls.Add(Me.grpBoxNoUserAddresses)
        Me.TabPage_Anschriften.Controls.Add(Me.grpBoxBillingAttributProbleme)
        Me.TabPage_Anschriften.Controls.Add(Me.grpBoxShippingAttributProbleme)
        Me.TabPage_Anschriften.Location = New System.Drawing.Point(1, 22)
        Me.TabPage_Anschriften.Name = "TabPage_Anschriften"
        Me.TabPage_Anschriften.Size = New System.Drawing.Size(669, 456)
        TabControlStyle5.TabButtonStyle = TabButtonStyle5
        Me.TabPage_Anschriften.Style = TabControlStyle5
        Me.TabPage_Anschriften.TabIndex = 2
        Me.TabPage_Anschriften.Text = "Anschriften"
        '
        'grpBoxNoFirstnameLastNameSalutation
        '
        Me.grpBoxNoFirstnameLastNameSalutation.Controls.Add(Me.cmdNoFirstnameLastNameSalutation)
        Me.grpBoxNoFirstnameLastNameSalutation.Controls.Add(Me.lblNoFirstnameLastNameSalutation)
        Me.grpBoxNoFirstnameLastNameSalutation.Location = New System.Drawing.Point(8, 353)
        Me.grpBoxNoFirstnameLastNameSalutation.Name = "grpBoxNoFirstnameLastNameSalutation"
        Me.grpBoxNoFirstnameLastNameSalutation.Size = New System.Drawing.Size(644, 83)
        GroupBoxStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle13.HeaderStyle = GroupBoxHeaderStyle13
        Me.grpBoxNoFirstnameLastNameSalutation.Style = GroupBoxStyle13
        Me.grpBoxNoFirstnameLastNameSalutation.TabIndex = 25
        Me.grpBoxNoFirstnameLastNameSalutation.Text = "Gibt es Adressen ohne Vor- und Nachname und ohne Anrede? (ab Shopware 5.2)"
        '
        'cmdNoFirstnameLastNameSalutation
        '
        Me.cmdNoFirstnameLastNameSalutation.Description = Nothing
        Me.cmdNoFirstnameLastNameSalutation.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNoFirstnameLastNameSalutation.Location = New System.Drawing.Point(566, 22)
        Me.cmdNoFirstnameLastNameSalutation.Name = "cmdNoFirstnameLastNameSalutation"
        Me.cmdNoFirstnameLastNameSalutation.Size = New System.Drawing.Size(75, 20)
        ButtonStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNoFirstnameLastNameSalutation.Style = ButtonStyle12
        Me.cmdNoFirstnameLastNameSalutation.TabIndex = 2
        Me.cmdNoFirstnameLastNameSalutation.Text = "korrigieren"
        '
        'lblNoFirstnameLastNameSalutation
        '
        Me.lblNoFirstnameLastNameSalutation.BackColor = System.Drawing.Color.Transparent
        Me.lblNoFirstnameLastNameSalutation.ForeColor = System.Drawing.Color.Black
        Me.lblNoFirstnameLastNameSalutation.Location = New System.Drawing.Point(14, 26)
        Me.lblNoFirstnameLastNameSalutation.Name = "lblNoFirstnameLastNameSalutation"
        Me.lblNoFirstnameLastNameSalutation.Size = New System.Drawing.Size(533, 43)
        LabelStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoFirstnameLastNameSalutation.Style = LabelStyle14
        Me.lblNoFirstnameLastNameSalutation.TabIndex = 1
        Me.lblNoFirstnameLastNameSalutation.TabStop = False
        Me.lblNoFirstnameLastNameSalutation.Text = "alle Adressen haben Vorname, Nachname und Anrede"
        '
        'grpBoxNoBillingAddress
        '
        Me.grpBoxNoBillingAddress.Controls.Add(Me.cmdNoBillingAddress)
        Me.grpBoxNoBillingAddress.Controls.Add(Me.lblNoBillingAddress)
        Me.grpBoxNoBillingAddress.Location = New System.Drawing.Point(8, 298)
        Me.grpBoxNoBillingAddress.Name = "grpBoxNoBillingAddress"
        Me.grpBoxNoBillingAddress.Size = New System.Drawing.Size(644, 49)
        GroupBoxStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle14.HeaderStyle = GroupBoxHeaderStyle14
        Me.grpBoxNoBillingAddress.Style = GroupBoxStyle14
        Me.grpBoxNoBillingAddress.TabIndex = 24
        Me.grpBoxNoBillingAddress.Text = "Gibt es Kunden ohne definierte Rechnungsadresse (ab Shopware 5.2)"
        '
        'cmdNoBillingAddress
        '
        Me.cmdNoBillingAddress.Description = Nothing
        Me.cmdNoBillingAddress.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNoBillingAddress.Location = New System.Drawing.Point(566, 22)
        Me.cmdNoBillingAddress.Name = "cmdNoBillingAddress"
        Me.cmdNoBillingAddress.Size = New System.Drawing.Size(75, 20)
        ButtonStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNoBillingAddress.Style = ButtonStyle13
        Me.cmdNoBillingAddress.TabIndex = 2
        Me.cmdNoBillingAddress.Text = "korrigieren"
        '
        'lblNoBillingAddress
        '
        Me.lblNoBillingAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblNoBillingAddress.ForeColor = System.Drawing.Color.Black
        Me.lblNoBillingAddress.Location = New System.Drawing.Point(14, 26)
        Me.lblNoBillingAddress.Name = "lblNoBillingAddress"
        Me.lblNoBillingAddress.Size = New System.Drawing.Size(533, 20)
        LabelStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoBillingAddress.Style = LabelStyle15
        Me.lblNoBillingAddress.TabIndex = 1
        Me.lblNoBillingAddress.TabStop = False
        Me.lblNoBillingAddress.Text = "alle Kunden haben auch eine eingetragene Rechnungsadresse"
        '
        'grpBoxFalscheDefaultshippingAddress
        '
        Me.grpBoxFalscheDefaultshippingAddress.Controls.Add(Me.cmdFalscheDefaultshippingAddress)
        Me.grpBoxFalscheDefaultshippingAddress.Controls.Add(Me.lblFalscheDefaultshippingAddress)
        Me.grpBoxFalscheDefaultshippingAddress.Location = New System.Drawing.Point(8, 243)
        Me.grpBoxFalscheDefaultshippingAddress.Name = "grpBoxFalscheDefaultshippingAddress"
        Me.grpBoxFalscheDefaultshippingAddress.Size = New System.Drawing.Size(644, 49)
        GroupBoxStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle15.HeaderStyle = GroupBoxHeaderStyle15
        Me.grpBoxFalscheDefaultshippingAddress.Style = GroupBoxStyle15
        Me.grpBoxFalscheDefaultshippingAddress.TabIndex = 23
        Me.grpBoxFalscheDefaultshippingAddress.Text = "falsche standard Lieferadresse? (ab Shopware 5.2)"
        '
        'cmdFalscheDefaultshippingAddress
        '
        Me.cmdFalscheDefaultshippingAddress.Description = Nothing
        Me.cmdFalscheDefaultshippingAddress.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFalscheDefaultshippingAddress.Location = New System.Drawing.Point(566, 22)
        Me.cmdFalscheDefaultshippingAddress.Name = "cmdFalscheDefaultshippingAddress"
        Me.cmdFalscheDefaultshippingAddress.Size = New System.Drawing.Size(75, 20)
        ButtonStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFalscheDefaultshippingAddress.Style = ButtonStyle14
        Me.cmdFalscheDefaultshippingAddress.TabIndex = 2
        Me.cmdFalscheDefaultshippingAddress.Text = "korrigieren"
        '
        'lblFalscheDefaultshippingAddress
        '
        Me.lblFalscheDefaultshippingAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblFalscheDefaultshippingAddress.ForeColor = System.Drawing.Color.Black
        Me.lblFalscheDefaultshippingAddress.Location = New System.Drawing.Point(14, 26)
        Me.lblFalscheDefaultshippingAddress.Name = "lblFalscheDefaultshippingAddress"
        Me.lblFalscheDefaultshippingAddress.Size = New System.Drawing.Size(533, 20)
        LabelStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFalscheDefaultshippingAddress.Style = LabelStyle16
        Me.lblFalscheDefaultshippingAddress.TabIndex = 1
        Me.lblFalscheDefaultshippingAddress.TabStop = False
        Me.lblFalscheDefaultshippingAddress.Text = "alle standard Lieferadressen sind gültig"
        '
        'grpBoxFalscheDefaultBillingAddress
        '
        Me.grpBoxFalscheDefaultBillingAddress.Controls.Add(Me.cmdFalscheDefaultBillingAddress)
        Me.grpBoxFalscheDefaultBillingAddress.Controls.Add(Me.lblFalscheDefaultBillingAddress)
        Me.grpBoxFalscheDefaultBillingAddress.Location = New System.Drawing.Point(8, 187)
        Me.grpBoxFalscheDefaultBillingAddress.Name = "grpBoxFalscheDefaultBillingAddress"
        Me.grpBoxFalscheDefaultBillingAddress.Size = New System.Drawing.Size(644, 49)
        GroupBoxStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle16.HeaderStyle = GroupBoxHeaderStyle16
        Me.grpBoxFalscheDefaultBillingAddress.Style = GroupBoxStyle16
        Me.grpBoxFalscheDefaultBillingAddress.TabIndex = 22
        Me.grpBoxFalscheDefaultBillingAddress.Text = "falsche standard Rechnungsadresse? (ab Shopware 5.2)"
        '
        'cmdFalscheDefaultBillingAddress
        '
        Me.cmdFalscheDefaultBillingAddress.Description = Nothing
        Me.cmdFalscheDefaultBillingAddress.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFalscheDefaultBillingAddress.Location = New System.Drawing.Point(566, 22)
        Me.cmdFalscheDefaultBillingAddress.Name = "cmdFalscheDefaultBillingAddress"
        Me.cmdFalscheDefaultBillingAddress.Size = New System.Drawing.Size(75, 20)
        ButtonStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFalscheDefaultBillingAddress.Style = ButtonStyle15
        Me.cmdFalscheDefaultBillingAddress.TabIndex = 2
        Me.cmdFalscheDefaultBillingAddress.Text = "korrigieren"
        '
        'lblFalscheDefaultBillingAddress
        '
        Me.lblFalscheDefaultBillingAddress.BackColor = System.Drawing.Color.Transparent
        Me.lblFalscheDefaultBillingAddress.ForeColor = System.Drawing.Color.Black
        Me.lblFalscheDefaultBillingAddress.Location = New System.Drawing.Point(14, 26)
        Me.lblFalscheDefaultBillingAddress.Name = "lblFalscheDefaultBillingAddress"
        Me.lblFalscheDefaultBillingAddress.Size = New System.Drawing.Size(533, 20)
        LabelStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFalscheDefaultBillingAddress.Style = LabelStyle17
        Me.lblFalscheDefaultBillingAddress.TabIndex = 1
        Me.lblFalscheDefaultBillingAddress.TabStop = False
        Me.lblFalscheDefaultBillingAddress.Text = "alle standard Rechnungsadressen sind gültig"
        '
        'grpBoxNoUserAddresses
        '
        Me.grpBoxNoUserAddresses.Controls.Add(Me.cmdNoUserAddresses)
        Me.grpBoxNoUserAddresses.Controls.Add(Me.lblNoUserAddresses)
        Me.grpBoxNoUserAddresses.Location = New System.Drawing.Point(8, 130)
        Me.grpBoxNoUserAddresses.Name = "grpBoxNoUserAddresses"
        Me.grpBoxNoUserAddresses.Size = New System.Drawing.Size(644, 49)
        GroupBoxStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle17.HeaderStyle = GroupBoxHeaderStyle17
        Me.grpBoxNoUserAddresses.Style = GroupBoxStyle17
        Me.grpBoxNoUserAddresses.TabIndex = 20
        Me.grpBoxNoUserAddresses.Text = "keine Adresse zum Kunde hinterlegt? (ab Shopware 5.2)"
        '
        'cmdNoUserAddresses
        '
        Me.cmdNoUserAddresses.Description = Nothing
        Me.cmdNoUserAddresses.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNoUserAddresses.Location = New System.Drawing.Point(566, 19)
        Me.cmdNoUserAddresses.Name = "cmdNoUserAddresses"
        Me.cmdNoUserAddresses.Size = New System.Drawing.Size(75, 20)
        ButtonStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNoUserAddresses.Style = ButtonStyle16
        Me.cmdNoUserAddresses.TabIndex = 2
        Me.cmdNoUserAddresses.Text = "korrigieren"
        '
        'lblNoUserAddresses
        '
        Me.lblNoUserAddresses.BackColor = System.Drawing.Color.Transparent
        Me.lblNoUserAddresses.ForeColor = System.Drawing.Color.Black
        Me.lblNoUserAddresses.Location = New System.Drawing.Point(14, 23)
        Me.lblNoUserAddresses.Name = "lblNoUserAddresses"
        Me.lblNoUserAddresses.Size = New System.Drawing.Size(533, 20)
        LabelStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoUserAddresses.Style = LabelStyle18
        Me.lblNoUserAddresses.TabIndex = 1
        Me.lblNoUserAddresses.TabStop = False
        Me.lblNoUserAddresses.Text = "Alle Kunden haben auch mind. 1 hinterlegte Adresse"
        '
        'TabPage_Kunden
        '
        Me.TabPage_Kunden.Controls.Add(Me.grpBoxKundenDebit)
        Me.TabPage_Kunden.Location = New System.Drawing.Point(1, 22)
        Me.TabPage_Kunden.Name = "TabPage_Kunden"
        Me.TabPage_Kunden.Size = New System.Drawing.Size(669, 456)
        TabControlStyle6.TabButtonStyle = TabButtonStyle6
        Me.TabPage_Kunden.Style = TabControlStyle6
        Me.TabPage_Kunden.TabIndex = 4
        Me.TabPage_Kunden.Text = "Kunden"
        '
        'grpBoxKundenDebit
        '
        Me.grpBoxKundenDebit.Controls.Add(Me.lbldoppelteBankdaten)
        Me.grpBoxKundenDebit.Controls.Add(Me.cmdLeereBankdaten)
        Me.grpBoxKundenDebit.Controls.Add(Me.lblLeereBankdaten)
        Me.grpBoxKundenDebit.Location = New System.Drawing.Point(8, 12)
        Me.grpBoxKundenDebit.Name = "grpBoxKundenDebit"
        Me.grpBoxKundenDebit.Size = New System.Drawing.Size(644, 145)
        GroupBoxStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle18.HeaderStyle = GroupBoxHeaderStyle18
        Me.grpBoxKundenDebit.Style = GroupBoxStyle18
        Me.grpBoxKundenDebit.TabIndex = 1
        Me.grpBoxKundenDebit.Text = "Bankverbindungsdaten der Kunden"
        '
        'lbldoppelteBankdaten
        '
        Me.lbldoppelteBankdaten.BackColor = System.Drawing.Color.Transparent
        Me.lbldoppelteBankdaten.ForeColor = System.Drawing.Color.Black
        Me.lbldoppelteBankdaten.Location = New System.Drawing.Point(14, 66)
        Me.lbldoppelteBankdaten.Name = "lbldoppelteBankdaten"
        Me.lbldoppelteBankdaten.Size = New System.Drawing.Size(619, 69)
        LabelStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldoppelteBankdaten.Style = LabelStyle19
        Me.lbldoppelteBankdaten.TabIndex = 3
        Me.lbldoppelteBankdaten.TabStop = False
        Me.lbldoppelteBankdaten.Text = "es gibt im Shop keine doppelten Bankverbindungsdaten - alles in Ordnung"
        '
        'cmdLeereBankdaten
        '
        Me.cmdLeereBankdaten.Description = Nothing
        Me.cmdLeereBankdaten.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLeereBankdaten.Location = New System.Drawing.Point(566, 24)
        Me.cmdLeereBankdaten.Name = "cmdLeereBankdaten"
        Me.cmdLeereBankdaten.Size = New System.Drawing.Size(75, 22)
        ButtonStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLeereBankdaten.Style = ButtonStyle17
        Me.cmdLeereBankdaten.TabIndex = 2
        Me.cmdLeereBankdaten.Text = "korrigieren"
        '
        'lblLeereBankdaten
        '
        Me.lblLeereBankdaten.BackColor = System.Drawing.Color.Transparent
        Me.lblLeereBankdaten.ForeColor = System.Drawing.Color.Black
        Me.lblLeereBankdaten.Location = New System.Drawing.Point(14, 27)
        Me.lblLeereBankdaten.Name = "lblLeereBankdaten"
        Me.lblLeereBankdaten.Size = New System.Drawing.Size(533, 20)
        LabelStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLeereBankdaten.Style = LabelStyle20
        Me.lblLeereBankdaten.TabIndex = 1
        Me.lblLeereBankdaten.TabStop = False
        Me.lblLeereBankdaten.Text = "es gibt im Shop keine leeren Bankverbindungsdaten - alles in Ordnung"
        '
        'TabPageVorgang
        '
        Me.TabPageVorgang.Controls.Add(Me.grpBoxVorgangPaypal)
        Me.TabPageVorgang.Location = New System.Drawing.Point(1, 22)
        Me.TabPageVorgang.Name = "TabPageVorgang"
        Me.TabPageVorgang.Size = New System.Drawing.Size(669, 456)
        TabControlStyle7.TabButtonStyle = TabButtonStyle7
        Me.TabPageVorgang.Style = TabControlStyle7
        Me.TabPageVorgang.TabIndex = 5
        Me.TabPageVorgang.Text = "Vorgänge"
        '
        'grpBoxVorgangPaypal
        '
        Me.grpBoxVorgangPaypal.Controls.Add(Me.cmds_plugin_paypal_installments_financingFieldCollation)
        Me.grpBoxVorgangPaypal.Controls.Add(Me.lbls_plugin_paypal_installments_financingFieldCollation)
        Me.grpBoxVorgangPaypal.Controls.Add(Me.cmds_payment_paypal_plus_payment_instructionFieldCollation)
        Me.grpBoxVorgangPaypal.Controls.Add(Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation)
        Me.grpBoxVorgangPaypal.Controls.Add(Me.cmds_plugin_paypal_installments_financing)
        Me.grpBoxVorgangPaypal.Controls.Add(Me.lbls_plugin_paypal_installments_financing)
        Me.grpBoxVorgangPaypal.Controls.Add(Me.cmds_payment_paypal_plus_payment_instruction)
        Me.grpBoxVorgangPaypal.Controls.Add(Me.lbls_payment_paypal_plus_payment_instruction)
        Me.grpBoxVorgangPaypal.Location = New System.Drawing.Point(8, 12)
        Me.grpBoxVorgangPaypal.Name = "grpBoxVorgangPaypal"
        Me.grpBoxVorgangPaypal.Size = New System.Drawing.Size(644, 305)
        GroupBoxStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle19.HeaderStyle = GroupBoxHeaderStyle19
        Me.grpBoxVorgangPaypal.Style = GroupBoxStyle19
        Me.grpBoxVorgangPaypal.TabIndex = 17
        Me.grpBoxVorgangPaypal.Text = "Paypal Plugin - richtige Datenbankformatierung?"
        '
        'cmds_plugin_paypal_installments_financingFieldCollation
        '
        Me.cmds_plugin_paypal_installments_financingFieldCollation.Description = Nothing
        Me.cmds_plugin_paypal_installments_financingFieldCollation.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmds_plugin_paypal_installments_financingFieldCollation.Location = New System.Drawing.Point(566, 231)
        Me.cmds_plugin_paypal_installments_financingFieldCollation.Name = "cmds_plugin_paypal_installments_financingFieldCollation"
        Me.cmds_plugin_paypal_installments_financingFieldCollation.Size = New System.Drawing.Size(75, 22)
        ButtonStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmds_plugin_paypal_installments_financingFieldCollation.Style = ButtonStyle18
        Me.cmds_plugin_paypal_installments_financingFieldCollation.TabIndex = 7
        Me.cmds_plugin_paypal_installments_financingFieldCollation.Text = "korrigieren"
        '
        'lbls_plugin_paypal_installments_financingFieldCollation
        '
        Me.lbls_plugin_paypal_installments_financingFieldCollation.BackColor = System.Drawing.Color.Transparent
        Me.lbls_plugin_paypal_installments_financingFieldCollation.ForeColor = System.Drawing.Color.Black
        Me.lbls_plugin_paypal_installments_financingFieldCollation.Location = New System.Drawing.Point(14, 233)
        Me.lbls_plugin_paypal_installments_financingFieldCollation.Name = "lbls_plugin_paypal_installments_financingFieldCollation"
        Me.lbls_plugin_paypal_installments_financingFieldCollation.Size = New System.Drawing.Size(533, 60)
        LabelStyle21.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbls_plugin_paypal_installments_financingFieldCollation.Style = LabelStyle21
        Me.lbls_plugin_paypal_installments_financingFieldCollation.TabIndex = 6
        Me.lbls_plugin_paypal_installments_financingFieldCollation.TabStop = False
        Me.lbls_plugin_paypal_installments_financingFieldCollation.Text = "Paypal Plugin Instruction Financial TableField"
        '
        'cmds_payment_paypal_plus_payment_instructionFieldCollation
        '
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation.Description = Nothing
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation.Location = New System.Drawing.Point(566, 91)
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation.Name = "cmds_payment_paypal_plus_payment_instructionFieldCollation"
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation.Size = New System.Drawing.Size(75, 22)
        ButtonStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation.Style = ButtonStyle19
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation.TabIndex = 5
        Me.cmds_payment_paypal_plus_payment_instructionFieldCollation.Text = "korrigieren"
        '
        'lbls_payment_paypal_plus_payment_instruction_Fieldcollation
        '
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.BackColor = System.Drawing.Color.Transparent
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.ForeColor = System.Drawing.Color.Black
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Location = New System.Drawing.Point(14, 93)
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Name = "lbls_payment_paypal_plus_payment_instruction_Fieldcollation"
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Size = New System.Drawing.Size(533, 60)
        LabelStyle22.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Style = LabelStyle22
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.TabIndex = 4
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.TabStop = False
        Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Text = "Paypal Instruction Field Collation"
        '
        'cmds_plugin_paypal_installments_financing
        '
        Me.cmds_plugin_paypal_installments_financing.Description = Nothing
        Me.cmds_plugin_paypal_installments_financing.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmds_plugin_paypal_installments_financing.Location = New System.Drawing.Point(566, 167)
        Me.cmds_plugin_paypal_installments_financing.Name = "cmds_plugin_paypal_installments_financing"
        Me.cmds_plugin_paypal_installments_financing.Size = New System.Drawing.Size(75, 22)
        ButtonStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmds_plugin_paypal_installments_financing.Style = ButtonStyle20
        Me.cmds_plugin_paypal_installments_financing.TabIndex = 2
        Me.cmds_plugin_paypal_installments_financing.Text = "korrigieren"
        '
        'lbls_plugin_paypal_installments_financing
        '
        Me.lbls_plugin_paypal_installments_financing.BackColor = System.Drawing.Color.Transparent
        Me.lbls_plugin_paypal_installments_financing.ForeColor = System.Drawing.Color.Black
        Me.lbls_plugin_paypal_installments_financing.Location = New System.Drawing.Point(14, 167)
        Me.lbls_plugin_paypal_installments_financing.Name = "lbls_plugin_paypal_installments_financing"
        Me.lbls_plugin_paypal_installments_financing.Size = New System.Drawing.Size(533, 60)
        LabelStyle23.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbls_plugin_paypal_installments_financing.Style = LabelStyle23
        Me.lbls_plugin_paypal_installments_financing.TabIndex = 3
        Me.lbls_plugin_paypal_installments_financing.TabStop = False
        Me.lbls_plugin_paypal_installments_financing.Text = "Paypal Plugin Instruction Financial Table"
        '
        'cmds_payment_paypal_plus_payment_instruction
        '
        Me.cmds_payment_paypal_plus_payment_instruction.Description = Nothing
        Me.cmds_payment_paypal_plus_payment_instruction.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmds_payment_paypal_plus_payment_instruction.Location = New System.Drawing.Point(566, 27)
        Me.cmds_payment_paypal_plus_payment_instruction.Name = "cmds_payment_paypal_plus_payment_instruction"
        Me.cmds_payment_paypal_plus_payment_instruction.Size = New System.Drawing.Size(75, 22)
        ButtonStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmds_payment_paypal_plus_payment_instruction.Style = ButtonStyle21
        Me.cmds_payment_paypal_plus_payment_instruction.TabIndex = 0
        Me.cmds_payment_paypal_plus_payment_instruction.Text = "korrigieren"
        '
        'lbls_payment_paypal_plus_payment_instruction
        '
        Me.lbls_payment_paypal_plus_payment_instruction.BackColor = System.Drawing.Color.Transparent
        Me.lbls_payment_paypal_plus_payment_instruction.ForeColor = System.Drawing.Color.Black
        Me.lbls_payment_paypal_plus_payment_instruction.Location = New System.Drawing.Point(14, 27)
        Me.lbls_payment_paypal_plus_payment_instruction.Name = "lbls_payment_paypal_plus_payment_instruction"
        Me.lbls_payment_paypal_plus_payment_instruction.Size = New System.Drawing.Size(533, 60)
        LabelStyle24.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbls_payment_paypal_plus_payment_instruction.Style = LabelStyle24
        Me.lbls_payment_paypal_plus_payment_instruction.TabIndex = 1
        Me.lbls_payment_paypal_plus_payment_instruction.TabStop = False
        Me.lbls_payment_paypal_plus_payment_instruction.Text = "Paypal Instruction Table Collation"
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(672, 559)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstReorgWartung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(755, 659)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.lblFortschritt)
        Me.Controls.Add(Me.pBarFortschritt)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.TabControl)
        Me.Name = "FrmEinstReorgWartung"
        Me.Text = "Prüfungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.cmdProtokollordner_öffnen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxungueltigeDS.ResumeLayout(False)
        CType(Me.cmdungueltigeKorrigieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblungueltigeDS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxArtKat.ResumeLayout(False)
        CType(Me.cmdArtKatKorrigieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtKatProbleme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxArt.ResumeLayout(False)
        CType(Me.cmdArtKorrigieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtProbleme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxBillingAttributProbleme.ResumeLayout(False)
        CType(Me.cmdBillingAttributProbleme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBillingAttributProbleme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxShippingAttributProbleme.ResumeLayout(False)
        CType(Me.cmdshippingAttributProbleme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblshippingAttributProbleme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFortschritt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxDoppelteKategorien.ResumeLayout(False)
        CType(Me.cmdDoppelteKategorien, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDoppelteKategorien, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl.ResumeLayout(False)
        Me.TabPage_Artikel.ResumeLayout(False)
        Me.grpBoxStandardvarianteinaktiv.ResumeLayout(False)
        CType(Me.cmdStandardvarianteInaktiv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStandardvarianteInaktiv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxStandardvariante.ResumeLayout(False)
        CType(Me.cmdStandardvariante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStandardvariante, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxArtikel_nicht_in_Blattkategorie.ResumeLayout(False)
        CType(Me.lblArtikel_nicht_in_Blattkategorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Kategorien.ResumeLayout(False)
        Me.TabPage_Bilder.ResumeLayout(False)
        Me.grpBoxVorschaubild.ResumeLayout(False)
        CType(Me.lblVorschaubild, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxUngueltigeVar2Image.ResumeLayout(False)
        CType(Me.cmdUngueltigeVar2Image, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUngueltigeVar2Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxUngueltigeImage2Medien.ResumeLayout(False)
        CType(Me.cmdArticleImage2MedienVerweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArticleImage2MedienVerweis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Anschriften.ResumeLayout(False)
        Me.grpBoxNoFirstnameLastNameSalutation.ResumeLayout(False)
        CType(Me.cmdNoFirstnameLastNameSalutation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNoFirstnameLastNameSalutation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxNoBillingAddress.ResumeLayout(False)
        CType(Me.cmdNoBillingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNoBillingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxFalscheDefaultshippingAddress.ResumeLayout(False)
        CType(Me.cmdFalscheDefaultshippingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFalscheDefaultshippingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxFalscheDefaultBillingAddress.ResumeLayout(False)
        CType(Me.cmdFalscheDefaultBillingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFalscheDefaultBillingAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxNoUserAddresses.ResumeLayout(False)
        CType(Me.cmdNoUserAddresses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNoUserAddresses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Kunden.ResumeLayout(False)
        Me.grpBoxKundenDebit.ResumeLayout(False)
        CType(Me.lbldoppelteBankdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLeereBankdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLeereBankdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageVorgang.ResumeLayout(False)
        Me.grpBoxVorgangPaypal.ResumeLayout(False)
        CType(Me.cmds_plugin_paypal_installments_financingFieldCollation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbls_plugin_paypal_installments_financingFieldCollation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmds_payment_paypal_plus_payment_instructionFieldCollation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbls_payment_paypal_plus_payment_instruction_Fieldcollation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmds_plugin_paypal_installments_financing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbls_plugin_paypal_installments_financing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmds_payment_paypal_plus_payment_instruction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbls_payment_paypal_plus_payment_instruction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
