<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncArtikEigenschaften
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
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim BorderlessMarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim BorderlessMarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle3 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim BorderlessMarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim BorderlessMarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle4 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim EditBoxStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim EditBoxStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim BorderlessMarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim BorderlessMarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle5 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.ComboBPVorschauDemoArtikNr = New System.Windows.Forms.ComboBox()
        Me.lblBPVorschauDemoArtikNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.txtArtikEigenschaftUebernehmen = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen = New PureComponents.EntrySet.Controls.Button()
        Me.rtfArtikEigenschaftUebernehmen = New System.Windows.Forms.RichTextBox()
        Me.lblSprachreihenfolge = New PureComponents.EntrySet.Controls.Label()
        Me.txtSCSW_EIGENSCHAFTENSET = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblSCSW_EIGENSCHAFTENSET = New PureComponents.EntrySet.Controls.Label()
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET = New PureComponents.EntrySet.Controls.Button()
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau = New PureComponents.EntrySet.Controls.Label()
        Me.chkNoSyncFilter = New PureComponents.EntrySet.Controls.CheckBox()
        Me.txtVorschauEigenschaft = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdHelpSelektionsfelder = New PureComponents.EntrySet.Controls.Button()
        Me.chkAlwaysSyncFilter = New PureComponents.EntrySet.Controls.CheckBox()
        Me.Timer_VorschauDemoNr = New System.Windows.Forms.Timer(Me.components)
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtikEigenschaftUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_ArtikEigenschaftUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSprachreihenfolge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSCSW_EIGENSCHAFTENSET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSCSW_EIGENSCHAFTENSET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSCSW_EIGENSCHAFTENSET_vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVorschauEigenschaft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdHelpSelektionsfelder, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ComboBPVorschauDemoArtikNr.Location = New System.Drawing.Point(281, 9)
        Me.ComboBPVorschauDemoArtikNr.Name = "ComboBPVorschauDemoArtikNr"
        Me.ComboBPVorschauDemoArtikNr.Size = New System.Drawing.Size(255, 21)
        Me.ComboBPVorschauDemoArtikNr.Sorted = True
        Me.ComboBPVorschauDemoArtikNr.TabIndex = 20
        '
        'lblBPVorschauDemoArtikNr
        '
        Me.lblBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoArtikNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoArtikNr.Location = New System.Drawing.Point(154, 13)
        Me.lblBPVorschauDemoArtikNr.Name = "lblBPVorschauDemoArtikNr"
        Me.lblBPVorschauDemoArtikNr.Size = New System.Drawing.Size(121, 17)
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoArtikNr.Style = EditBoxStyle2
        Me.lblBPVorschauDemoArtikNr.TabIndex = 1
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
        Me.lblHeadline.Size = New System.Drawing.Size(130, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Eigenschaften"
        '
        'txtArtikEigenschaftUebernehmen
        '
        Me.txtArtikEigenschaftUebernehmen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtikEigenschaftUebernehmen.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtArtikEigenschaftUebernehmen.Description = Nothing
        Me.txtArtikEigenschaftUebernehmen.HintText = ""
        Me.txtArtikEigenschaftUebernehmen.LeftMark.Style = BorderlessMarkStyle1
        Me.txtArtikEigenschaftUebernehmen.Location = New System.Drawing.Point(12, 380)
        Me.txtArtikEigenschaftUebernehmen.MaxLength = 60000
        Me.txtArtikEigenschaftUebernehmen.Name = "txtArtikEigenschaftUebernehmen"
        Me.txtArtikEigenschaftUebernehmen.RightMark.Style = BorderlessMarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtArtikEigenschaftUebernehmen.ScreenTip = ScreenTip1
        Me.txtArtikEigenschaftUebernehmen.Size = New System.Drawing.Size(440, 20)
        Me.txtArtikEigenschaftUebernehmen.StickyLabel = StickyLabel1
        EditBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle3.ProgressStyle = ControlProgressStyle1
        Me.txtArtikEigenschaftUebernehmen.Style = EditBoxStyle3
        Me.txtArtikEigenschaftUebernehmen.TabIndex = 7
        '
        'cmdLL_FX_ArtikEigenschaftUebernehmen
        '
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.Description = Nothing
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.Image = Global.ObveZo.My.Resources.Resources.FunctionHS
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.Location = New System.Drawing.Point(458, 380)
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.Name = "cmdLL_FX_ArtikEigenschaftUebernehmen"
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.Size = New System.Drawing.Size(52, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.Style = ButtonStyle1
        Me.cmdLL_FX_ArtikEigenschaftUebernehmen.TabIndex = 8
        '
        'rtfArtikEigenschaftUebernehmen
        '
        Me.rtfArtikEigenschaftUebernehmen.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.rtfArtikEigenschaftUebernehmen.Location = New System.Drawing.Point(12, 94)
        Me.rtfArtikEigenschaftUebernehmen.Name = "rtfArtikEigenschaftUebernehmen"
        Me.rtfArtikEigenschaftUebernehmen.ReadOnly = True
        Me.rtfArtikEigenschaftUebernehmen.Size = New System.Drawing.Size(698, 210)
        Me.rtfArtikEigenschaftUebernehmen.TabIndex = 10
        Me.rtfArtikEigenschaftUebernehmen.Text = ""
        '
        'lblSprachreihenfolge
        '
        Me.lblSprachreihenfolge.BackColor = System.Drawing.Color.Transparent
        Me.lblSprachreihenfolge.ForeColor = System.Drawing.Color.Black
        Me.lblSprachreihenfolge.Location = New System.Drawing.Point(12, 310)
        Me.lblSprachreihenfolge.Name = "lblSprachreihenfolge"
        Me.lblSprachreihenfolge.Size = New System.Drawing.Size(698, 64)
        EditBoxStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSprachreihenfolge.Style = EditBoxStyle9
        Me.lblSprachreihenfolge.TabIndex = 11
        Me.lblSprachreihenfolge.TabStop = False
        Me.lblSprachreihenfolge.Text = "Die Reihenfolge der Sprachen muss so hinterlegt werden:"
        '
        'txtSCSW_EIGENSCHAFTENSET
        '
        Me.txtSCSW_EIGENSCHAFTENSET.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSCSW_EIGENSCHAFTENSET.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSCSW_EIGENSCHAFTENSET.Description = Nothing
        Me.txtSCSW_EIGENSCHAFTENSET.HintText = ""
        Me.txtSCSW_EIGENSCHAFTENSET.LeftMark.Style = BorderlessMarkStyle3
        Me.txtSCSW_EIGENSCHAFTENSET.Location = New System.Drawing.Point(126, 550)
        Me.txtSCSW_EIGENSCHAFTENSET.Name = "txtSCSW_EIGENSCHAFTENSET"
        Me.txtSCSW_EIGENSCHAFTENSET.RightMark.Style = BorderlessMarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtSCSW_EIGENSCHAFTENSET.ScreenTip = ScreenTip2
        Me.txtSCSW_EIGENSCHAFTENSET.Size = New System.Drawing.Size(352, 20)
        Me.txtSCSW_EIGENSCHAFTENSET.StickyLabel = StickyLabel2
        EditBoxStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle4.ProgressStyle = ControlProgressStyle2
        Me.txtSCSW_EIGENSCHAFTENSET.Style = EditBoxStyle4
        Me.txtSCSW_EIGENSCHAFTENSET.TabIndex = 12
        '
        'lblSCSW_EIGENSCHAFTENSET
        '
        Me.lblSCSW_EIGENSCHAFTENSET.BackColor = System.Drawing.Color.Transparent
        Me.lblSCSW_EIGENSCHAFTENSET.ForeColor = System.Drawing.Color.Black
        Me.lblSCSW_EIGENSCHAFTENSET.Location = New System.Drawing.Point(12, 524)
        Me.lblSCSW_EIGENSCHAFTENSET.Name = "lblSCSW_EIGENSCHAFTENSET"
        Me.lblSCSW_EIGENSCHAFTENSET.Size = New System.Drawing.Size(103, 20)
        EditBoxStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCSW_EIGENSCHAFTENSET.Style = EditBoxStyle8
        Me.lblSCSW_EIGENSCHAFTENSET.TabIndex = 13
        Me.lblSCSW_EIGENSCHAFTENSET.TabStop = False
        Me.lblSCSW_EIGENSCHAFTENSET.Text = "Eigenschaftenset"
        '
        'cmdLL_FX_SCSW_EIGENSCHAFTENSET
        '
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.Description = Nothing
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.Image = Global.ObveZo.My.Resources.Resources.FunctionHS
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.Location = New System.Drawing.Point(484, 550)
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.Name = "cmdLL_FX_SCSW_EIGENSCHAFTENSET"
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.Size = New System.Drawing.Size(52, 21)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.Style = ButtonStyle2
        Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET.TabIndex = 14
        '
        'lblSCSW_EIGENSCHAFTENSET_vorschau
        '
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.ForeColor = System.Drawing.Color.Black
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.Location = New System.Drawing.Point(126, 576)
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.Name = "lblSCSW_EIGENSCHAFTENSET_vorschau"
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.Size = New System.Drawing.Size(352, 19)
        EditBoxStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        EditBoxStyle1.BorderStyle = PureComponents.EntrySet.BorderStyle.StrongBorder
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.Style = EditBoxStyle1
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.TabIndex = 15
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.TabStop = False
        Me.lblSCSW_EIGENSCHAFTENSET_vorschau.Text = "Vorschau"
        '
        'chkNoSyncFilter
        '
        Me.chkNoSyncFilter.Description = Nothing
        Me.chkNoSyncFilter.Location = New System.Drawing.Point(12, 47)
        Me.chkNoSyncFilter.Name = "chkNoSyncFilter"
        Me.chkNoSyncFilter.Size = New System.Drawing.Size(300, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkNoSyncFilter.Style = CheckBoxStyle1
        Me.chkNoSyncFilter.TabIndex = 16
        Me.chkNoSyncFilter.Text = "Niemals Eigenschaften synchronisieren"
        '
        'txtVorschauEigenschaft
        '
        Me.txtVorschauEigenschaft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVorschauEigenschaft.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtVorschauEigenschaft.Description = Nothing
        Me.txtVorschauEigenschaft.HintText = ""
        Me.txtVorschauEigenschaft.LeftMark.Style = BorderlessMarkStyle5
        Me.txtVorschauEigenschaft.Location = New System.Drawing.Point(12, 406)
        Me.txtVorschauEigenschaft.Multiline = True
        Me.txtVorschauEigenschaft.Name = "txtVorschauEigenschaft"
        Me.txtVorschauEigenschaft.ReadOnly = True
        Me.txtVorschauEigenschaft.RightMark.Style = BorderlessMarkStyle6
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtVorschauEigenschaft.ScreenTip = ScreenTip3
        Me.txtVorschauEigenschaft.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVorschauEigenschaft.Size = New System.Drawing.Size(524, 138)
        Me.txtVorschauEigenschaft.StickyLabel = StickyLabel3
        EditBoxStyle5.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle5.ProgressStyle = ControlProgressStyle3
        Me.txtVorschauEigenschaft.Style = EditBoxStyle5
        Me.txtVorschauEigenschaft.TabIndex = 17
        Me.txtVorschauEigenschaft.Tag = "indirekt"
        '
        'cmdHelpSelektionsfelder
        '
        Me.cmdHelpSelektionsfelder.Description = Nothing
        Me.cmdHelpSelektionsfelder.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdHelpSelektionsfelder.Image = Global.ObveZo.My.Resources.Resources.help16
        Me.cmdHelpSelektionsfelder.Location = New System.Drawing.Point(516, 354)
        Me.cmdHelpSelektionsfelder.Name = "cmdHelpSelektionsfelder"
        Me.cmdHelpSelektionsfelder.Size = New System.Drawing.Size(20, 20)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelpSelektionsfelder.Style = ButtonStyle3
        Me.cmdHelpSelektionsfelder.TabIndex = 18
        '
        'chkAlwaysSyncFilter
        '
        Me.chkAlwaysSyncFilter.Description = Nothing
        Me.chkAlwaysSyncFilter.Location = New System.Drawing.Point(39, 70)
        Me.chkAlwaysSyncFilter.Name = "chkAlwaysSyncFilter"
        Me.chkAlwaysSyncFilter.Size = New System.Drawing.Size(615, 18)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.chkAlwaysSyncFilter.Style = CheckBoxStyle2
        Me.chkAlwaysSyncFilter.TabIndex = 19
        Me.chkAlwaysSyncFilter.Text = "Eigenschaften grundsätzlich neu übertragen und nicht nur, wenn sie sich geändert h" &
    "aben (deutlich langsamer)"
        '
        'Timer_VorschauDemoNr
        '
        Me.Timer_VorschauDemoNr.Interval = 300
        '
        'FrmEinstSyncArtikEigenschaften
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 653)
        Me.Controls.Add(Me.chkAlwaysSyncFilter)
        Me.Controls.Add(Me.cmdHelpSelektionsfelder)
        Me.Controls.Add(Me.txtVorschauEigenschaft)
        Me.Controls.Add(Me.chkNoSyncFilter)
        Me.Controls.Add(Me.lblSCSW_EIGENSCHAFTENSET_vorschau)
        Me.Controls.Add(Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET)
        Me.Controls.Add(Me.lblSCSW_EIGENSCHAFTENSET)
        Me.Controls.Add(Me.txtSCSW_EIGENSCHAFTENSET)
        Me.Controls.Add(Me.lblSprachreihenfolge)
        Me.Controls.Add(Me.rtfArtikEigenschaftUebernehmen)
        Me.Controls.Add(Me.cmdLL_FX_ArtikEigenschaftUebernehmen)
        Me.Controls.Add(Me.txtArtikEigenschaftUebernehmen)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncArtikEigenschaften"
        Me.Text = "Eigenschaften / Filter"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtikEigenschaftUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_ArtikEigenschaftUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSprachreihenfolge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSCSW_EIGENSCHAFTENSET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSCSW_EIGENSCHAFTENSET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_SCSW_EIGENSCHAFTENSET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSCSW_EIGENSCHAFTENSET_vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVorschauEigenschaft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdHelpSelektionsfelder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelOben As Windows.Forms.Panel
    Friend WithEvents lblHeadline As Windows.Forms.Label
    Friend WithEvents lblBPVorschauDemoArtikNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdLL_FX_ArtikEigenschaftUebernehmen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtArtikEigenschaftUebernehmen As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents rtfArtikEigenschaftUebernehmen As Windows.Forms.RichTextBox
    Friend WithEvents lblSprachreihenfolge As PureComponents.EntrySet.Controls.Label
    Friend WithEvents Timer_VorschauDemoNr As Windows.Forms.Timer
    Friend WithEvents cmdLL_FX_SCSW_EIGENSCHAFTENSET As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblSCSW_EIGENSCHAFTENSET As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSCSW_EIGENSCHAFTENSET As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblSCSW_EIGENSCHAFTENSET_vorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkNoSyncFilter As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents txtVorschauEigenschaft As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdHelpSelektionsfelder As PureComponents.EntrySet.Controls.Button
    Friend WithEvents chkAlwaysSyncFilter As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents ComboBPVorschauDemoArtikNr As Windows.Forms.ComboBox
End Class
