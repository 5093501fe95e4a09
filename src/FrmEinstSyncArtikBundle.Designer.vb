<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncArtikBundle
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
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle22 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle25 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle26 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle24 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle27 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle28 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle3 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.ComboBPVorschauDemoArtikNr = New System.Windows.Forms.ComboBox()
        Me.lblBPVorschauDemoArtikNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblArtikBundleHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.chkNoSyncBundle = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkArtikBundleAktiv = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblArtikBundleKuerzel = New PureComponents.EntrySet.Controls.Label()
        Me.txtArtikBundleKuerzel = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdEnableKuerzel = New System.Windows.Forms.Button()
        Me.lblArtikBundleRabType = New PureComponents.EntrySet.Controls.Label()
        Me.txtArtikBundleRabType = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdLL_FX_ArtikBundleRabType = New PureComponents.EntrySet.Controls.Button()
        Me.lblArtikBundleRabType_Vorschau = New PureComponents.EntrySet.Controls.Label()
        Me.lblArtikBundleSelektierbar = New PureComponents.EntrySet.Controls.Label()
        Me.txtArtikBundleSelektierbar = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblArtikBundleSelektierbar_vorschau = New PureComponents.EntrySet.Controls.Label()
        Me.cmdLL_FX_ArtikBundleSelektierbar = New PureComponents.EntrySet.Controls.Button()
        Me.Timer_VorschauDemoNr = New System.Windows.Forms.Timer(Me.components)
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikBundleHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikBundleKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtikBundleKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikBundleRabType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtikBundleRabType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_ArtikBundleRabType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikBundleRabType_Vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikBundleSelektierbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtikBundleSelektierbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikBundleSelektierbar_vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_ArtikBundleSelektierbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(722, 41)
        Me.PanelOben.TabIndex = 0
        '
        'ComboBPVorschauDemoArtikNr
        '
        Me.ComboBPVorschauDemoArtikNr.FormattingEnabled = True
        Me.ComboBPVorschauDemoArtikNr.Location = New System.Drawing.Point(252, 11)
        Me.ComboBPVorschauDemoArtikNr.Name = "ComboBPVorschauDemoArtikNr"
        Me.ComboBPVorschauDemoArtikNr.Size = New System.Drawing.Size(226, 21)
        Me.ComboBPVorschauDemoArtikNr.Sorted = True
        Me.ComboBPVorschauDemoArtikNr.TabIndex = 23
        '
        'lblBPVorschauDemoArtikNr
        '
        Me.lblBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoArtikNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoArtikNr.Location = New System.Drawing.Point(125, 12)
        Me.lblBPVorschauDemoArtikNr.Name = "lblBPVorschauDemoArtikNr"
        Me.lblBPVorschauDemoArtikNr.Size = New System.Drawing.Size(121, 20)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoArtikNr.Style = LabelStyle1
        Me.lblBPVorschauDemoArtikNr.TabIndex = 2
        Me.lblBPVorschauDemoArtikNr.TabStop = False
        Me.lblBPVorschauDemoArtikNr.Text = "Vorschaudaten: ArtNr"
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(79, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Bundles"
        '
        'lblArtikBundleHinweis
        '
        Me.lblArtikBundleHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArtikBundleHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikBundleHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblArtikBundleHinweis.Location = New System.Drawing.Point(12, 99)
        Me.lblArtikBundleHinweis.Name = "lblArtikBundleHinweis"
        Me.lblArtikBundleHinweis.Size = New System.Drawing.Size(694, 258)
        LabelStyle2.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikBundleHinweis.Style = LabelStyle2
        Me.lblArtikBundleHinweis.TabIndex = 5
        Me.lblArtikBundleHinweis.TabStop = False
        Me.lblArtikBundleHinweis.Text = "so funktionieren Bundles"
        '
        'chkNoSyncBundle
        '
        Me.chkNoSyncBundle.Description = Nothing
        Me.chkNoSyncBundle.Location = New System.Drawing.Point(12, 73)
        Me.chkNoSyncBundle.Name = "chkNoSyncBundle"
        Me.chkNoSyncBundle.Size = New System.Drawing.Size(300, 20)
        CheckBoxStyle22.CheckStyle = CheckSignStyle25
        CheckBoxStyle22.LabelStyle = CheckBoxLabelStyle26
        Me.chkNoSyncBundle.Style = CheckBoxStyle22
        Me.chkNoSyncBundle.TabIndex = 10
        Me.chkNoSyncBundle.Text = "Niemals Bundles synchronisieren"
        '
        'chkArtikBundleAktiv
        '
        Me.chkArtikBundleAktiv.Description = Nothing
        Me.chkArtikBundleAktiv.Enabled = False
        Me.chkArtikBundleAktiv.Location = New System.Drawing.Point(12, 47)
        Me.chkArtikBundleAktiv.Name = "chkArtikBundleAktiv"
        Me.chkArtikBundleAktiv.Size = New System.Drawing.Size(495, 20)
        CheckBoxStyle24.CheckStyle = CheckSignStyle27
        CheckBoxStyle24.LabelStyle = CheckBoxLabelStyle28
        Me.chkArtikBundleAktiv.Style = CheckBoxStyle24
        Me.chkArtikBundleAktiv.TabIndex = 11
        Me.chkArtikBundleAktiv.Text = "Artikel Bundle Modul im Shop vorhanden?"
        '
        'lblArtikBundleKuerzel
        '
        Me.lblArtikBundleKuerzel.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikBundleKuerzel.ForeColor = System.Drawing.Color.Black
        Me.lblArtikBundleKuerzel.Location = New System.Drawing.Point(17, 363)
        Me.lblArtikBundleKuerzel.Name = "lblArtikBundleKuerzel"
        Me.lblArtikBundleKuerzel.Size = New System.Drawing.Size(154, 20)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikBundleKuerzel.Style = LabelStyle3
        Me.lblArtikBundleKuerzel.TabIndex = 12
        Me.lblArtikBundleKuerzel.TabStop = False
        Me.lblArtikBundleKuerzel.Text = "Artikelnummer fängt an mit:"
        '
        'txtArtikBundleKuerzel
        '
        Me.txtArtikBundleKuerzel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtikBundleKuerzel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtArtikBundleKuerzel.Description = Nothing
        Me.txtArtikBundleKuerzel.Enabled = False
        Me.txtArtikBundleKuerzel.HintText = ""
        Me.txtArtikBundleKuerzel.LeftMark.Style = MarkStyle1
        Me.txtArtikBundleKuerzel.Location = New System.Drawing.Point(177, 363)
        Me.txtArtikBundleKuerzel.Name = "txtArtikBundleKuerzel"
        Me.txtArtikBundleKuerzel.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtArtikBundleKuerzel.ScreenTip = ScreenTip1
        Me.txtArtikBundleKuerzel.Size = New System.Drawing.Size(88, 20)
        Me.txtArtikBundleKuerzel.StickyLabel = StickyLabel1
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtArtikBundleKuerzel.Style = EditBoxStyle1
        Me.txtArtikBundleKuerzel.TabIndex = 13
        '
        'cmdEnableKuerzel
        '
        Me.cmdEnableKuerzel.Location = New System.Drawing.Point(272, 363)
        Me.cmdEnableKuerzel.Name = "cmdEnableKuerzel"
        Me.cmdEnableKuerzel.Size = New System.Drawing.Size(41, 20)
        Me.cmdEnableKuerzel.TabIndex = 14
        Me.cmdEnableKuerzel.Text = "..."
        Me.cmdEnableKuerzel.UseVisualStyleBackColor = True
        '
        'lblArtikBundleRabType
        '
        Me.lblArtikBundleRabType.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikBundleRabType.ForeColor = System.Drawing.Color.Black
        Me.lblArtikBundleRabType.Location = New System.Drawing.Point(17, 389)
        Me.lblArtikBundleRabType.Name = "lblArtikBundleRabType"
        Me.lblArtikBundleRabType.Size = New System.Drawing.Size(154, 16)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikBundleRabType.Style = LabelStyle4
        Me.lblArtikBundleRabType.TabIndex = 15
        Me.lblArtikBundleRabType.TabStop = False
        Me.lblArtikBundleRabType.Text = "Bundletyp: 'abs' oder 'pro'"
        '
        'txtArtikBundleRabType
        '
        Me.txtArtikBundleRabType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtikBundleRabType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtArtikBundleRabType.Description = Nothing
        Me.txtArtikBundleRabType.HintText = ""
        Me.txtArtikBundleRabType.LeftMark.Style = MarkStyle3
        Me.txtArtikBundleRabType.Location = New System.Drawing.Point(177, 389)
        Me.txtArtikBundleRabType.Name = "txtArtikBundleRabType"
        Me.txtArtikBundleRabType.RightMark.Style = MarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtArtikBundleRabType.ScreenTip = ScreenTip2
        Me.txtArtikBundleRabType.Size = New System.Drawing.Size(392, 20)
        Me.txtArtikBundleRabType.StickyLabel = StickyLabel2
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        EditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.txtArtikBundleRabType.Style = EditBoxStyle2
        Me.txtArtikBundleRabType.TabIndex = 16
        Me.txtArtikBundleRabType.Tag = "INDIREKT"
        '
        'cmdLL_FX_ArtikBundleRabType
        '
        Me.cmdLL_FX_ArtikBundleRabType.Description = Nothing
        Me.cmdLL_FX_ArtikBundleRabType.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_ArtikBundleRabType.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX_ArtikBundleRabType.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_ArtikBundleRabType.Location = New System.Drawing.Point(575, 389)
        Me.cmdLL_FX_ArtikBundleRabType.Name = "cmdLL_FX_ArtikBundleRabType"
        Me.cmdLL_FX_ArtikBundleRabType.Size = New System.Drawing.Size(33, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_ArtikBundleRabType.Style = ButtonStyle1
        Me.cmdLL_FX_ArtikBundleRabType.TabIndex = 17
        '
        'lblArtikBundleRabType_Vorschau
        '
        Me.lblArtikBundleRabType_Vorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikBundleRabType_Vorschau.ForeColor = System.Drawing.Color.Black
        Me.lblArtikBundleRabType_Vorschau.Location = New System.Drawing.Point(177, 415)
        Me.lblArtikBundleRabType_Vorschau.Name = "lblArtikBundleRabType_Vorschau"
        Me.lblArtikBundleRabType_Vorschau.Size = New System.Drawing.Size(392, 20)
        LabelStyle5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LabelStyle5.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikBundleRabType_Vorschau.Style = LabelStyle5
        Me.lblArtikBundleRabType_Vorschau.TabIndex = 18
        Me.lblArtikBundleRabType_Vorschau.TabStop = False
        Me.lblArtikBundleRabType_Vorschau.Text = "Rabatt-Typ"
        '
        'lblArtikBundleSelektierbar
        '
        Me.lblArtikBundleSelektierbar.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikBundleSelektierbar.ForeColor = System.Drawing.Color.Black
        Me.lblArtikBundleSelektierbar.Location = New System.Drawing.Point(17, 442)
        Me.lblArtikBundleSelektierbar.Name = "lblArtikBundleSelektierbar"
        Me.lblArtikBundleSelektierbar.Size = New System.Drawing.Size(100, 16)
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikBundleSelektierbar.Style = LabelStyle6
        Me.lblArtikBundleSelektierbar.TabIndex = 19
        Me.lblArtikBundleSelektierbar.TabStop = False
        Me.lblArtikBundleSelektierbar.Text = "ist selektierbar?"
        '
        'txtArtikBundleSelektierbar
        '
        Me.txtArtikBundleSelektierbar.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtikBundleSelektierbar.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtArtikBundleSelektierbar.Description = Nothing
        Me.txtArtikBundleSelektierbar.HintText = ""
        Me.txtArtikBundleSelektierbar.LeftMark.Style = MarkStyle5
        Me.txtArtikBundleSelektierbar.Location = New System.Drawing.Point(177, 441)
        Me.txtArtikBundleSelektierbar.Name = "txtArtikBundleSelektierbar"
        Me.txtArtikBundleSelektierbar.RightMark.Style = MarkStyle6
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtArtikBundleSelektierbar.ScreenTip = ScreenTip3
        Me.txtArtikBundleSelektierbar.Size = New System.Drawing.Size(392, 20)
        Me.txtArtikBundleSelektierbar.StickyLabel = StickyLabel3
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        EditBoxStyle3.ProgressStyle = ControlProgressStyle3
        Me.txtArtikBundleSelektierbar.Style = EditBoxStyle3
        Me.txtArtikBundleSelektierbar.TabIndex = 20
        Me.txtArtikBundleSelektierbar.Tag = "INDIREKT"
        '
        'lblArtikBundleSelektierbar_vorschau
        '
        Me.lblArtikBundleSelektierbar_vorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikBundleSelektierbar_vorschau.ForeColor = System.Drawing.Color.Black
        Me.lblArtikBundleSelektierbar_vorschau.Location = New System.Drawing.Point(177, 467)
        Me.lblArtikBundleSelektierbar_vorschau.Name = "lblArtikBundleSelektierbar_vorschau"
        Me.lblArtikBundleSelektierbar_vorschau.Size = New System.Drawing.Size(392, 20)
        LabelStyle7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LabelStyle7.BorderStyle = PureComponents.EntrySet.BorderStyle.Single
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikBundleSelektierbar_vorschau.Style = LabelStyle7
        Me.lblArtikBundleSelektierbar_vorschau.TabIndex = 21
        Me.lblArtikBundleSelektierbar_vorschau.TabStop = False
        Me.lblArtikBundleSelektierbar_vorschau.Text = "Rabatt-Typ"
        '
        'cmdLL_FX_ArtikBundleSelektierbar
        '
        Me.cmdLL_FX_ArtikBundleSelektierbar.Description = Nothing
        Me.cmdLL_FX_ArtikBundleSelektierbar.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_ArtikBundleSelektierbar.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX_ArtikBundleSelektierbar.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_ArtikBundleSelektierbar.Location = New System.Drawing.Point(575, 442)
        Me.cmdLL_FX_ArtikBundleSelektierbar.Name = "cmdLL_FX_ArtikBundleSelektierbar"
        Me.cmdLL_FX_ArtikBundleSelektierbar.Size = New System.Drawing.Size(33, 20)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_ArtikBundleSelektierbar.Style = ButtonStyle2
        Me.cmdLL_FX_ArtikBundleSelektierbar.TabIndex = 22
        '
        'Timer_VorschauDemoNr
        '
        Me.Timer_VorschauDemoNr.Interval = 300
        '
        'FrmEinstSyncArtikBundle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 533)
        Me.Controls.Add(Me.cmdLL_FX_ArtikBundleSelektierbar)
        Me.Controls.Add(Me.lblArtikBundleSelektierbar_vorschau)
        Me.Controls.Add(Me.txtArtikBundleSelektierbar)
        Me.Controls.Add(Me.lblArtikBundleSelektierbar)
        Me.Controls.Add(Me.lblArtikBundleRabType_Vorschau)
        Me.Controls.Add(Me.cmdLL_FX_ArtikBundleRabType)
        Me.Controls.Add(Me.txtArtikBundleRabType)
        Me.Controls.Add(Me.lblArtikBundleRabType)
        Me.Controls.Add(Me.cmdEnableKuerzel)
        Me.Controls.Add(Me.txtArtikBundleKuerzel)
        Me.Controls.Add(Me.lblArtikBundleKuerzel)
        Me.Controls.Add(Me.chkArtikBundleAktiv)
        Me.Controls.Add(Me.chkNoSyncBundle)
        Me.Controls.Add(Me.lblArtikBundleHinweis)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncArtikBundle"
        Me.Text = "Bundles"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikBundleHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikBundleKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtikBundleKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikBundleRabType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtikBundleRabType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_ArtikBundleRabType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikBundleRabType_Vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikBundleSelektierbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtikBundleSelektierbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikBundleSelektierbar_vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_ArtikBundleSelektierbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lblArtikBundleHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkNoSyncBundle As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkArtikBundleAktiv As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents txtArtikBundleKuerzel As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblArtikBundleKuerzel As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdEnableKuerzel As System.Windows.Forms.Button
    Friend WithEvents lblArtikBundleRabType As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtArtikBundleRabType As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdLL_FX_ArtikBundleRabType As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblArtikBundleRabType_Vorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBPVorschauDemoArtikNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdLL_FX_ArtikBundleSelektierbar As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblArtikBundleSelektierbar_vorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtArtikBundleSelektierbar As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblArtikBundleSelektierbar As PureComponents.EntrySet.Controls.Label
    Friend WithEvents Timer_VorschauDemoNr As System.Windows.Forms.Timer
    Friend WithEvents ComboBPVorschauDemoArtikNr As System.Windows.Forms.ComboBox

End Class
