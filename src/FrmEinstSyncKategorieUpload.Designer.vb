<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncKategorieUpload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ButtonStyle21 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstSyncKategorieUpload))
        Dim CommandButtonStyle1 As PureComponents.EntrySet.Controls.CommandButtonStyle = New PureComponents.EntrySet.Controls.CommandButtonStyle()
        Dim CommandButtonMenuStyle4 As PureComponents.EntrySet.Controls.CommandButtonMenuStyle = New PureComponents.EntrySet.Controls.CommandButtonMenuStyle()
        Dim CommandButtonItemStyle4 As PureComponents.EntrySet.Controls.CommandButtonItemStyle = New PureComponents.EntrySet.Controls.CommandButtonItemStyle()
        Dim ButtonStyle12 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle11 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LightGridImageResources4 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization4 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation4 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu4 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow4 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow4 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow4 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
        Dim LightGridStyle4 As PureComponents.EntrySet.Lists.LightGridStyle = New PureComponents.EntrySet.Lists.LightGridStyle()
        Dim LightGridBackgroundStyle4 As PureComponents.EntrySet.Lists.LightGridBackgroundStyle = New PureComponents.EntrySet.Lists.LightGridBackgroundStyle()
        Dim LightGridBandStyle4 As PureComponents.EntrySet.Lists.LightGridBandStyle = New PureComponents.EntrySet.Lists.LightGridBandStyle()
        Dim LightGridColumnHeaderStyle4 As PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle = New PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle()
        Dim LightGridFilterStyle4 As PureComponents.EntrySet.Lists.LightGridFilterStyle = New PureComponents.EntrySet.Lists.LightGridFilterStyle()
        Dim LightGridFxRowStyle4 As PureComponents.EntrySet.Lists.LightGridFxRowStyle = New PureComponents.EntrySet.Lists.LightGridFxRowStyle()
        Dim LightGridHeaderStyle4 As PureComponents.EntrySet.Lists.LightGridHeaderStyle = New PureComponents.EntrySet.Lists.LightGridHeaderStyle()
        Dim LightGridInsertStyle4 As PureComponents.EntrySet.Lists.LightGridInsertStyle = New PureComponents.EntrySet.Lists.LightGridInsertStyle()
        Dim LightGridListNavigatorStyle4 As PureComponents.EntrySet.Lists.LightGridListNavigatorStyle = New PureComponents.EntrySet.Lists.LightGridListNavigatorStyle()
        Dim LightGridListStyle4 As PureComponents.EntrySet.Lists.LightGridListStyle = New PureComponents.EntrySet.Lists.LightGridListStyle()
        Dim LightGridRowHeaderStyle4 As PureComponents.EntrySet.Lists.LightGridRowHeaderStyle = New PureComponents.EntrySet.Lists.LightGridRowHeaderStyle()
        Dim LightGridStatusRowStyle4 As PureComponents.EntrySet.Lists.LightGridStatusRowStyle = New PureComponents.EntrySet.Lists.LightGridStatusRowStyle()
        Dim LightGridTotalRowStyle4 As PureComponents.EntrySet.Lists.LightGridTotalRowStyle = New PureComponents.EntrySet.Lists.LightGridTotalRowStyle()
        Dim LabelStyle18 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle17 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle17 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle17 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle18 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle18 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle18 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle19 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle19 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle19 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle20 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle20 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle20 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim CheckBoxStyle21 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle21 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle21 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle19 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle13 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle14 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle15 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle16 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle17 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle18 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.ComboBPVorschauDemoKatNr = New System.Windows.Forms.ComboBox()
        Me.cmdCheckAllForErrors = New PureComponents.EntrySet.Controls.Button()
        Me.lblPossibleValues = New System.Windows.Forms.Label()
        Me.cmdLoadDefaultLayout = New PureComponents.EntrySet.Controls.CommandButton()
        Me.cmdFeldListeAktualisieren = New PureComponents.EntrySet.Controls.Button()
        Me.lblFeldbeschreibung = New System.Windows.Forms.Label()
        Me.lblZielTabelle = New System.Windows.Forms.Label()
        Me.lblFeldTyp = New System.Windows.Forms.Label()
        Me.lblFeldname = New System.Windows.Forms.Label()
        Me.lblID = New System.Windows.Forms.Label()
        Me.lblBPVorschauDemoKatNr = New PureComponents.EntrySet.Controls.Label()
        Me.DGVFelder = New PureComponents.EntrySet.Lists.LightGrid()
        Me.lblVorschau = New PureComponents.EntrySet.Controls.Label()
        Me.chkFeldNoUpdate = New PureComponents.EntrySet.Controls.CheckBox()
        Me.txtFeldzuweisung = New System.Windows.Forms.TextBox()
        Me.chkHTML = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkHTML_Schriftart = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkinaktiv = New PureComponents.EntrySet.Controls.CheckBox()
        Me.txtVorgabe = New PureComponents.EntrySet.Controls.EditBox()
        Me.chkGesperrt = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblPlausibilitätsprüfung = New PureComponents.EntrySet.Controls.Label()
        Me.cmdAssistent = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVorgabeClose = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVorgabe = New PureComponents.EntrySet.Controls.Button()
        Me.cmdLL_FX = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVorgabeUebernehmen = New PureComponents.EntrySet.Controls.Button()
        Me.cmdRelations = New PureComponents.EntrySet.Controls.Button()
        Me.ControlHighlight = New PureComponents.EntrySet.Controls.ControlHighlight()
        Me.Timer_VorschauDemoNr = New System.Windows.Forms.Timer(Me.components)
        Me.PanelOben.SuspendLayout()
        CType(Me.cmdCheckAllForErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLoadDefaultLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFeldListeAktualisieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPVorschauDemoKatNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVorgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPlausibilitätsprüfung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAssistent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVorgabeClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVorgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVorgabeUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdRelations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoKatNr)
        Me.PanelOben.Controls.Add(Me.cmdCheckAllForErrors)
        Me.PanelOben.Controls.Add(Me.lblPossibleValues)
        Me.PanelOben.Controls.Add(Me.cmdLoadDefaultLayout)
        Me.PanelOben.Controls.Add(Me.cmdFeldListeAktualisieren)
        Me.PanelOben.Controls.Add(Me.lblFeldbeschreibung)
        Me.PanelOben.Controls.Add(Me.lblZielTabelle)
        Me.PanelOben.Controls.Add(Me.lblFeldTyp)
        Me.PanelOben.Controls.Add(Me.lblFeldname)
        Me.PanelOben.Controls.Add(Me.lblID)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoKatNr)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(745, 41)
        Me.PanelOben.TabIndex = 0
        '
        'ComboBPVorschauDemoKatNr
        '
        Me.ComboBPVorschauDemoKatNr.DropDownWidth = 400
        Me.ComboBPVorschauDemoKatNr.FormattingEnabled = True
        Me.ComboBPVorschauDemoKatNr.Location = New System.Drawing.Point(187, 11)
        Me.ComboBPVorschauDemoKatNr.Name = "ComboBPVorschauDemoKatNr"
        Me.ComboBPVorschauDemoKatNr.Size = New System.Drawing.Size(204, 21)
        Me.ComboBPVorschauDemoKatNr.Sorted = True
        Me.ComboBPVorschauDemoKatNr.TabIndex = 19
        '
        'cmdCheckAllForErrors
        '
        Me.cmdCheckAllForErrors.Description = Nothing
        Me.cmdCheckAllForErrors.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCheckAllForErrors.Image = Global.ObveZo.My.Resources.Resources.magnifier
        Me.cmdCheckAllForErrors.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdCheckAllForErrors.Location = New System.Drawing.Point(44, 8)
        Me.cmdCheckAllForErrors.Name = "cmdCheckAllForErrors"
        Me.cmdCheckAllForErrors.Size = New System.Drawing.Size(23, 23)
        ButtonStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheckAllForErrors.Style = ButtonStyle21
        Me.cmdCheckAllForErrors.TabIndex = 14
        '
        'lblPossibleValues
        '
        Me.lblPossibleValues.Location = New System.Drawing.Point(493, 19)
        Me.lblPossibleValues.Name = "lblPossibleValues"
        Me.lblPossibleValues.Size = New System.Drawing.Size(26, 13)
        Me.lblPossibleValues.TabIndex = 10
        Me.lblPossibleValues.Text = "PossibleValues"
        '
        'cmdLoadDefaultLayout
        '
        Me.cmdLoadDefaultLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLoadDefaultLayout.Description = Nothing
        Me.cmdLoadDefaultLayout.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLoadDefaultLayout.Items.AddRange(New PureComponents.EntrySet.Controls.CommandButtonItem() {CType(resources.GetObject("cmdLoadDefaultLayout.Items"), PureComponents.EntrySet.Controls.CommandButtonItem), CType(resources.GetObject("cmdLoadDefaultLayout.Items1"), PureComponents.EntrySet.Controls.CommandButtonItem)})
        Me.cmdLoadDefaultLayout.Location = New System.Drawing.Point(656, 11)
        Me.cmdLoadDefaultLayout.Name = "cmdLoadDefaultLayout"
        Me.cmdLoadDefaultLayout.Size = New System.Drawing.Size(62, 19)
        CommandButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CommandButtonMenuStyle4.ItemStyle = CommandButtonItemStyle4
        CommandButtonStyle1.MenuStyle = CommandButtonMenuStyle4
        Me.cmdLoadDefaultLayout.Style = CommandButtonStyle1
        Me.cmdLoadDefaultLayout.TabIndex = 9
        Me.cmdLoadDefaultLayout.Text = "1 Zeile"
        '
        'cmdFeldListeAktualisieren
        '
        Me.cmdFeldListeAktualisieren.Description = Nothing
        Me.cmdFeldListeAktualisieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFeldListeAktualisieren.Image = Global.ObveZo.My.Resources.Resources.arrow_refresh_small
        Me.cmdFeldListeAktualisieren.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdFeldListeAktualisieren.Location = New System.Drawing.Point(15, 8)
        Me.cmdFeldListeAktualisieren.Name = "cmdFeldListeAktualisieren"
        Me.cmdFeldListeAktualisieren.Size = New System.Drawing.Size(23, 23)
        ButtonStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFeldListeAktualisieren.Style = ButtonStyle12
        Me.cmdFeldListeAktualisieren.TabIndex = 8
        '
        'lblFeldbeschreibung
        '
        Me.lblFeldbeschreibung.Location = New System.Drawing.Point(493, 6)
        Me.lblFeldbeschreibung.Name = "lblFeldbeschreibung"
        Me.lblFeldbeschreibung.Size = New System.Drawing.Size(26, 13)
        Me.lblFeldbeschreibung.TabIndex = 7
        Me.lblFeldbeschreibung.Text = "Feldbeschreibung"
        '
        'lblZielTabelle
        '
        Me.lblZielTabelle.Location = New System.Drawing.Point(525, 6)
        Me.lblZielTabelle.Name = "lblZielTabelle"
        Me.lblZielTabelle.Size = New System.Drawing.Size(25, 13)
        Me.lblZielTabelle.TabIndex = 5
        Me.lblZielTabelle.Text = "Zieltabelle"
        '
        'lblFeldTyp
        '
        Me.lblFeldTyp.Location = New System.Drawing.Point(525, 22)
        Me.lblFeldTyp.Name = "lblFeldTyp"
        Me.lblFeldTyp.Size = New System.Drawing.Size(21, 13)
        Me.lblFeldTyp.TabIndex = 4
        Me.lblFeldTyp.Text = "FeldTyp"
        '
        'lblFeldname
        '
        Me.lblFeldname.AutoSize = True
        Me.lblFeldname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeldname.Location = New System.Drawing.Point(426, 15)
        Me.lblFeldname.Name = "lblFeldname"
        Me.lblFeldname.Size = New System.Drawing.Size(61, 13)
        Me.lblFeldname.TabIndex = 3
        Me.lblFeldname.Text = "Feldname"
        '
        'lblID
        '
        Me.lblID.Location = New System.Drawing.Point(556, 6)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(18, 13)
        Me.lblID.TabIndex = 2
        Me.lblID.Text = "ID"
        '
        'lblBPVorschauDemoKatNr
        '
        Me.lblBPVorschauDemoKatNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoKatNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoKatNr.Location = New System.Drawing.Point(81, 12)
        Me.lblBPVorschauDemoKatNr.Name = "lblBPVorschauDemoKatNr"
        Me.lblBPVorschauDemoKatNr.Size = New System.Drawing.Size(129, 17)
        LabelStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoKatNr.Style = LabelStyle11
        Me.lblBPVorschauDemoKatNr.TabIndex = 1
        Me.lblBPVorschauDemoKatNr.TabStop = False
        Me.lblBPVorschauDemoKatNr.Text = "KatNr für Vorschaudaten"
        '
        'DGVFelder
        '
        Me.DGVFelder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVFelder.HeaderText = "Feldzuweisungen für Kategorieupload"
        Me.DGVFelder.ImageResources = LightGridImageResources4
        LightGridLocalization4.EditorValidation = LightGridLocalizationEditorValidation4
        LightGridLocalizationFilterMenu4.FxRow = "Fx Row"
        LightGridLocalization4.FilterMenu = LightGridLocalizationFilterMenu4
        LightGridLocalization4.FilterRow = LightGridLocalizationFilterRow4
        LightGridLocalization4.ListNavigatorRow = LightGridLocalizationListNavigatorRow4
        LightGridLocalization4.TotalRow = LightGridLocalizationTotalRow4
        Me.DGVFelder.Localization = LightGridLocalization4
        Me.DGVFelder.Location = New System.Drawing.Point(0, 38)
        Me.DGVFelder.Name = "DGVFelder"
        Me.DGVFelder.ShowFilterRow = False
        Me.DGVFelder.ShowFxText = False
        Me.DGVFelder.ShowInsertRow = False
        Me.DGVFelder.ShowListNavigator = False
        Me.DGVFelder.ShowStatusRow = False
        Me.DGVFelder.ShowTotalRow = False
        Me.DGVFelder.Size = New System.Drawing.Size(742, 320)
        Me.DGVFelder.StatusRowMode = CType(1, PureComponents.EntrySet.Lists.LightGridStatusRowMode)
        Me.DGVFelder.StatusRowText = "PureComponents LightGrid Status Row"
        LightGridStyle4.BackgroundStyle = LightGridBackgroundStyle4
        LightGridStyle4.BandStyle = LightGridBandStyle4
        LightGridStyle4.ColumnHeaderStyle = LightGridColumnHeaderStyle4
        LightGridStyle4.FilterStyle = LightGridFilterStyle4
        LightGridFxRowStyle4.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle4.FxRowStyle = LightGridFxRowStyle4
        LightGridStyle4.GridHeaderStyle = LightGridHeaderStyle4
        LightGridInsertStyle4.LineColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        LightGridStyle4.InsertStyle = LightGridInsertStyle4
        LightGridStyle4.ListNavigatorStyle = LightGridListNavigatorStyle4
        LightGridStyle4.ListStyle = LightGridListStyle4
        LightGridStyle4.RowHeaderStyle = LightGridRowHeaderStyle4
        LightGridStyle4.StatusRowStyle = LightGridStatusRowStyle4
        LightGridTotalRowStyle4.Width = 90
        LightGridStyle4.TotalRowStyle = LightGridTotalRowStyle4
        Me.DGVFelder.Style = LightGridStyle4
        Me.DGVFelder.TabIndex = 1
        '
        'lblVorschau
        '
        Me.lblVorschau.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblVorschau.ForeColor = System.Drawing.Color.Black
        Me.lblVorschau.Location = New System.Drawing.Point(216, 434)
        Me.lblVorschau.Name = "lblVorschau"
        Me.lblVorschau.Size = New System.Drawing.Size(502, 48)
        LabelStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        LabelStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorschau.Style = LabelStyle18
        Me.lblVorschau.TabIndex = 3
        Me.lblVorschau.TabStop = False
        Me.lblVorschau.Text = "Vorschau"
        '
        'chkFeldNoUpdate
        '
        Me.chkFeldNoUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkFeldNoUpdate.Description = Nothing
        Me.chkFeldNoUpdate.Location = New System.Drawing.Point(12, 390)
        Me.chkFeldNoUpdate.Name = "chkFeldNoUpdate"
        Me.chkFeldNoUpdate.Size = New System.Drawing.Size(113, 20)
        CheckBoxStyle17.CheckStyle = CheckSignStyle17
        CheckBoxStyle17.LabelStyle = CheckBoxLabelStyle17
        Me.chkFeldNoUpdate.Style = CheckBoxStyle17
        Me.chkFeldNoUpdate.TabIndex = 4
        Me.chkFeldNoUpdate.Tag = "INDIREKT"
        Me.chkFeldNoUpdate.Text = "nicht aktualisieren"
        '
        'txtFeldzuweisung
        '
        Me.txtFeldzuweisung.AllowDrop = True
        Me.txtFeldzuweisung.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtFeldzuweisung.Location = New System.Drawing.Point(216, 364)
        Me.txtFeldzuweisung.Multiline = True
        Me.txtFeldzuweisung.Name = "txtFeldzuweisung"
        Me.txtFeldzuweisung.Size = New System.Drawing.Size(503, 64)
        Me.txtFeldzuweisung.TabIndex = 5
        Me.txtFeldzuweisung.Tag = "indirekt"
        '
        'chkHTML
        '
        Me.chkHTML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkHTML.Description = Nothing
        Me.chkHTML.Location = New System.Drawing.Point(12, 416)
        Me.chkHTML.Name = "chkHTML"
        Me.chkHTML.Size = New System.Drawing.Size(134, 20)
        CheckBoxStyle18.CheckStyle = CheckSignStyle18
        CheckBoxStyle18.LabelStyle = CheckBoxLabelStyle18
        Me.chkHTML.Style = CheckBoxStyle18
        Me.chkHTML.TabIndex = 6
        Me.chkHTML.Tag = "INDIREKT"
        Me.chkHTML.Text = "als HTML übertragen"
        '
        'chkHTML_Schriftart
        '
        Me.chkHTML_Schriftart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkHTML_Schriftart.Description = Nothing
        Me.chkHTML_Schriftart.Location = New System.Drawing.Point(12, 442)
        Me.chkHTML_Schriftart.Name = "chkHTML_Schriftart"
        Me.chkHTML_Schriftart.Size = New System.Drawing.Size(157, 20)
        CheckBoxStyle19.CheckStyle = CheckSignStyle19
        CheckBoxStyle19.LabelStyle = CheckBoxLabelStyle19
        Me.chkHTML_Schriftart.Style = CheckBoxStyle19
        Me.chkHTML_Schriftart.TabIndex = 7
        Me.chkHTML_Schriftart.Tag = "INDIREKT"
        Me.chkHTML_Schriftart.Text = "HTML Schriftart übertragen"
        '
        'chkinaktiv
        '
        Me.chkinaktiv.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkinaktiv.Description = Nothing
        Me.chkinaktiv.Location = New System.Drawing.Point(12, 364)
        Me.chkinaktiv.Name = "chkinaktiv"
        Me.chkinaktiv.Size = New System.Drawing.Size(63, 20)
        CheckBoxStyle20.CheckStyle = CheckSignStyle20
        CheckBoxStyle20.LabelStyle = CheckBoxLabelStyle20
        Me.chkinaktiv.Style = CheckBoxStyle20
        Me.chkinaktiv.TabIndex = 8
        Me.chkinaktiv.Tag = "INDIREKT"
        Me.chkinaktiv.Text = "Inaktiv?"
        '
        'txtVorgabe
        '
        Me.txtVorgabe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVorgabe.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtVorgabe.Description = Nothing
        Me.txtVorgabe.HintText = ""
        Me.txtVorgabe.LeftMark.Style = MarkStyle1
        Me.txtVorgabe.Location = New System.Drawing.Point(100, 72)
        Me.txtVorgabe.Multiline = True
        Me.txtVorgabe.Name = "txtVorgabe"
        Me.txtVorgabe.RightMark.Style = MarkStyle2
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtVorgabe.ScreenTip = ScreenTip2
        Me.txtVorgabe.Size = New System.Drawing.Size(450, 145)
        Me.txtVorgabe.StickyLabel = StickyLabel2
        EditBoxStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.txtVorgabe.Style = EditBoxStyle2
        Me.txtVorgabe.TabIndex = 10
        Me.txtVorgabe.Text = "VORGABE - NICHT SICHTBAR"
        Me.txtVorgabe.Visible = False
        '
        'chkGesperrt
        '
        Me.chkGesperrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkGesperrt.Description = Nothing
        Me.chkGesperrt.Location = New System.Drawing.Point(12, 468)
        Me.chkGesperrt.Name = "chkGesperrt"
        Me.chkGesperrt.Size = New System.Drawing.Size(706, 20)
        CheckBoxStyle21.CheckStyle = CheckSignStyle21
        CheckBoxLabelStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        CheckBoxStyle21.LabelStyle = CheckBoxLabelStyle21
        Me.chkGesperrt.Style = CheckBoxStyle21
        Me.chkGesperrt.TabIndex = 12
        Me.chkGesperrt.Text = "Gesperrt - Die Eingabe einer anderen Zuweisung ist bei diesem Feld nicht möglich"
        Me.chkGesperrt.Visible = False
        '
        'lblPlausibilitätsprüfung
        '
        Me.lblPlausibilitätsprüfung.BackColor = System.Drawing.Color.Transparent
        Me.lblPlausibilitätsprüfung.ForeColor = System.Drawing.Color.Black
        Me.lblPlausibilitätsprüfung.Location = New System.Drawing.Point(472, 201)
        Me.lblPlausibilitätsprüfung.Name = "lblPlausibilitätsprüfung"
        Me.lblPlausibilitätsprüfung.Size = New System.Drawing.Size(220, 50)
        LabelStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle19.BorderColor = System.Drawing.Color.Red
        LabelStyle19.BorderStyle = CType(3, PureComponents.EntrySet.BorderStyle)
        LabelStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlausibilitätsprüfung.Style = LabelStyle19
        Me.lblPlausibilitätsprüfung.TabIndex = 13
        Me.lblPlausibilitätsprüfung.TabStop = False
        Me.lblPlausibilitätsprüfung.Text = "Plausibilitätsprüfung"
        Me.lblPlausibilitätsprüfung.Visible = False
        '
        'cmdAssistent
        '
        Me.cmdAssistent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAssistent.Description = Nothing
        Me.cmdAssistent.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAssistent.Image = Global.ObveZo.My.Resources.Resources.Wizard
        Me.cmdAssistent.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdAssistent.Location = New System.Drawing.Point(612, 6)
        Me.cmdAssistent.Name = "cmdAssistent"
        Me.cmdAssistent.Size = New System.Drawing.Size(38, 25)
        ButtonStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(55, Byte), Integer))
        ButtonStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ButtonStyle13.Theme = CType(0, PureComponents.EntrySet.Controls.ButtonTheme)
        Me.cmdAssistent.Style = ButtonStyle13
        Me.cmdAssistent.TabIndex = 14
        '
        'cmdVorgabeClose
        '
        Me.cmdVorgabeClose.Description = Nothing
        Me.cmdVorgabeClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdVorgabeClose.Image = Global.ObveZo.My.Resources.Resources.abbruch_klein
        Me.cmdVorgabeClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdVorgabeClose.Location = New System.Drawing.Point(569, 157)
        Me.cmdVorgabeClose.Name = "cmdVorgabeClose"
        Me.cmdVorgabeClose.Size = New System.Drawing.Size(20, 20)
        ButtonStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVorgabeClose.Style = ButtonStyle14
        Me.cmdVorgabeClose.TabIndex = 11
        Me.cmdVorgabeClose.Visible = False
        '
        'cmdVorgabe
        '
        Me.cmdVorgabe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdVorgabe.Description = Nothing
        Me.cmdVorgabe.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdVorgabe.Image = Global.ObveZo.My.Resources.Resources.help16
        Me.cmdVorgabe.Location = New System.Drawing.Point(100, 367)
        Me.cmdVorgabe.Name = "cmdVorgabe"
        Me.cmdVorgabe.Size = New System.Drawing.Size(81, 18)
        ButtonStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVorgabe.Style = ButtonStyle15
        Me.cmdVorgabe.TabIndex = 9
        Me.cmdVorgabe.Text = "Vorgabe"
        '
        'cmdLL_FX
        '
        Me.cmdLL_FX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdLL_FX.Description = Nothing
        Me.cmdLL_FX.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX.Image = Global.ObveZo.My.Resources.Resources.FunctionHS
        Me.cmdLL_FX.Location = New System.Drawing.Point(187, 364)
        Me.cmdLL_FX.Name = "cmdLL_FX"
        Me.cmdLL_FX.Size = New System.Drawing.Size(23, 64)
        ButtonStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX.Style = ButtonStyle16
        Me.cmdLL_FX.TabIndex = 2
        '
        'cmdVorgabeUebernehmen
        '
        Me.cmdVorgabeUebernehmen.Description = Nothing
        Me.cmdVorgabeUebernehmen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdVorgabeUebernehmen.Image = Global.ObveZo.My.Resources.Resources.arrow_down
        Me.cmdVorgabeUebernehmen.Location = New System.Drawing.Point(630, 118)
        Me.cmdVorgabeUebernehmen.Name = "cmdVorgabeUebernehmen"
        Me.cmdVorgabeUebernehmen.Size = New System.Drawing.Size(20, 40)
        ButtonStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVorgabeUebernehmen.Style = ButtonStyle17
        Me.cmdVorgabeUebernehmen.TabIndex = 17
        Me.cmdVorgabeUebernehmen.Visible = False
        '
        'cmdRelations
        '
        Me.cmdRelations.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRelations.Description = Nothing
        Me.cmdRelations.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdRelations.Location = New System.Drawing.Point(455, 335)
        Me.cmdRelations.Name = "cmdRelations"
        Me.cmdRelations.Size = New System.Drawing.Size(287, 23)
        ButtonStyle18.BackColor = System.Drawing.Color.Red
        ButtonStyle18.FillStyle = CType(0, PureComponents.EntrySet.FillStyle)
        ButtonStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ButtonStyle18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ButtonStyle18.Theme = CType(1, PureComponents.EntrySet.Controls.ButtonTheme)
        Me.cmdRelations.Style = ButtonStyle18
        Me.cmdRelations.TabIndex = 18
        Me.cmdRelations.Text = "Relationen"
        '
        'ControlHighlight
        '
        Me.ControlHighlight.DescriptionControl = Nothing
        Me.ControlHighlight.FocusBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ControlHighlight.FocusBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ControlHighlight.HostingForm = Me
        '
        'Timer_VorschauDemoNr
        '
        Me.Timer_VorschauDemoNr.Interval = 300
        '
        'FrmEinstSyncKategorieUpload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(745, 492)
        Me.Controls.Add(Me.cmdRelations)
        Me.Controls.Add(Me.cmdVorgabeUebernehmen)
        Me.Controls.Add(Me.cmdAssistent)
        Me.Controls.Add(Me.lblPlausibilitätsprüfung)
        Me.Controls.Add(Me.chkGesperrt)
        Me.Controls.Add(Me.cmdVorgabeClose)
        Me.Controls.Add(Me.txtVorgabe)
        Me.Controls.Add(Me.cmdVorgabe)
        Me.Controls.Add(Me.chkinaktiv)
        Me.Controls.Add(Me.chkHTML_Schriftart)
        Me.Controls.Add(Me.chkHTML)
        Me.Controls.Add(Me.txtFeldzuweisung)
        Me.Controls.Add(Me.chkFeldNoUpdate)
        Me.Controls.Add(Me.lblVorschau)
        Me.Controls.Add(Me.cmdLL_FX)
        Me.Controls.Add(Me.DGVFelder)
        Me.Controls.Add(Me.PanelOben)
        Me.KeyPreview = True
        Me.Name = "FrmEinstSyncKategorieUpload"
        Me.Text = "Kategorie Upload Einstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.cmdCheckAllForErrors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLoadDefaultLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFeldListeAktualisieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPVorschauDemoKatNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVorgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPlausibilitätsprüfung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAssistent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVorgabeClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVorgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVorgabeUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdRelations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblBPVorschauDemoKatNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents DGVFelder As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents cmdLL_FX As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblVorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkFeldNoUpdate As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents txtFeldzuweisung As System.Windows.Forms.TextBox
    Friend WithEvents chkHTML_Schriftart As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkHTML As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkinaktiv As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblZielTabelle As System.Windows.Forms.Label
    Friend WithEvents lblFeldTyp As System.Windows.Forms.Label
    Friend WithEvents lblFeldname As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents txtVorgabe As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdVorgabe As PureComponents.EntrySet.Controls.Button
    Friend WithEvents ControlHighlight As PureComponents.EntrySet.Controls.ControlHighlight
    Friend WithEvents cmdVorgabeClose As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblFeldbeschreibung As System.Windows.Forms.Label
    Friend WithEvents cmdFeldListeAktualisieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdLoadDefaultLayout As PureComponents.EntrySet.Controls.CommandButton
    Friend WithEvents chkGesperrt As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblPossibleValues As System.Windows.Forms.Label
    Friend WithEvents lblPlausibilitätsprüfung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdCheckAllForErrors As PureComponents.EntrySet.Controls.Button
    Friend WithEvents Timer_VorschauDemoNr As System.Windows.Forms.Timer
    Friend WithEvents cmdAssistent As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdVorgabeUebernehmen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdRelations As PureComponents.EntrySet.Controls.Button
    Friend WithEvents ComboBPVorschauDemoKatNr As System.Windows.Forms.ComboBox
End Class
