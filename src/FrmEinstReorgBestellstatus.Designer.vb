<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgBestellstatus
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
        Dim ButtonStyle7 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LightGridImageResources7 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization7 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation7 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu7 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow7 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow7 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow7 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
        Dim LightGridStyle7 As PureComponents.EntrySet.Lists.LightGridStyle = New PureComponents.EntrySet.Lists.LightGridStyle()
        Dim LightGridBackgroundStyle7 As PureComponents.EntrySet.Lists.LightGridBackgroundStyle = New PureComponents.EntrySet.Lists.LightGridBackgroundStyle()
        Dim LightGridBandStyle7 As PureComponents.EntrySet.Lists.LightGridBandStyle = New PureComponents.EntrySet.Lists.LightGridBandStyle()
        Dim LightGridColumnHeaderStyle7 As PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle = New PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle()
        Dim LightGridFilterStyle7 As PureComponents.EntrySet.Lists.LightGridFilterStyle = New PureComponents.EntrySet.Lists.LightGridFilterStyle()
        Dim LightGridFxRowStyle7 As PureComponents.EntrySet.Lists.LightGridFxRowStyle = New PureComponents.EntrySet.Lists.LightGridFxRowStyle()
        Dim LightGridHeaderStyle7 As PureComponents.EntrySet.Lists.LightGridHeaderStyle = New PureComponents.EntrySet.Lists.LightGridHeaderStyle()
        Dim LightGridInsertStyle7 As PureComponents.EntrySet.Lists.LightGridInsertStyle = New PureComponents.EntrySet.Lists.LightGridInsertStyle()
        Dim LightGridListNavigatorStyle7 As PureComponents.EntrySet.Lists.LightGridListNavigatorStyle = New PureComponents.EntrySet.Lists.LightGridListNavigatorStyle()
        Dim LightGridListStyle7 As PureComponents.EntrySet.Lists.LightGridListStyle = New PureComponents.EntrySet.Lists.LightGridListStyle()
        Dim LightGridRowHeaderStyle7 As PureComponents.EntrySet.Lists.LightGridRowHeaderStyle = New PureComponents.EntrySet.Lists.LightGridRowHeaderStyle()
        Dim LightGridStatusRowStyle7 As PureComponents.EntrySet.Lists.LightGridStatusRowStyle = New PureComponents.EntrySet.Lists.LightGridStatusRowStyle()
        Dim LightGridTotalRowStyle7 As PureComponents.EntrySet.Lists.LightGridTotalRowStyle = New PureComponents.EntrySet.Lists.LightGridTotalRowStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle3 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle8 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle9 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LightGridImageResources8 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization8 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation8 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu8 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow8 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow8 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow8 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
        Dim LightGridStyle8 As PureComponents.EntrySet.Lists.LightGridStyle = New PureComponents.EntrySet.Lists.LightGridStyle()
        Dim LightGridBackgroundStyle8 As PureComponents.EntrySet.Lists.LightGridBackgroundStyle = New PureComponents.EntrySet.Lists.LightGridBackgroundStyle()
        Dim LightGridBandStyle8 As PureComponents.EntrySet.Lists.LightGridBandStyle = New PureComponents.EntrySet.Lists.LightGridBandStyle()
        Dim LightGridColumnHeaderStyle8 As PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle = New PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle()
        Dim LightGridFilterStyle8 As PureComponents.EntrySet.Lists.LightGridFilterStyle = New PureComponents.EntrySet.Lists.LightGridFilterStyle()
        Dim LightGridFxRowStyle8 As PureComponents.EntrySet.Lists.LightGridFxRowStyle = New PureComponents.EntrySet.Lists.LightGridFxRowStyle()
        Dim LightGridHeaderStyle8 As PureComponents.EntrySet.Lists.LightGridHeaderStyle = New PureComponents.EntrySet.Lists.LightGridHeaderStyle()
        Dim LightGridInsertStyle8 As PureComponents.EntrySet.Lists.LightGridInsertStyle = New PureComponents.EntrySet.Lists.LightGridInsertStyle()
        Dim LightGridListNavigatorStyle8 As PureComponents.EntrySet.Lists.LightGridListNavigatorStyle = New PureComponents.EntrySet.Lists.LightGridListNavigatorStyle()
        Dim LightGridListStyle8 As PureComponents.EntrySet.Lists.LightGridListStyle = New PureComponents.EntrySet.Lists.LightGridListStyle()
        Dim LightGridRowHeaderStyle8 As PureComponents.EntrySet.Lists.LightGridRowHeaderStyle = New PureComponents.EntrySet.Lists.LightGridRowHeaderStyle()
        Dim LightGridStatusRowStyle8 As PureComponents.EntrySet.Lists.LightGridStatusRowStyle = New PureComponents.EntrySet.Lists.LightGridStatusRowStyle()
        Dim LightGridTotalRowStyle8 As PureComponents.EntrySet.Lists.LightGridTotalRowStyle = New PureComponents.EntrySet.Lists.LightGridTotalRowStyle()
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstReorgBestellstatus))
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.cmdCSVExport = New PureComponents.EntrySet.Controls.Button()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.DGVKorrekturen = New PureComponents.EntrySet.Lists.LightGrid()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.lblBestellung = New PureComponents.EntrySet.Controls.Label()
        Me.txtBestellung = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdKorrektur = New PureComponents.EntrySet.Controls.Button()
        Me.cmdAllekorrigieren = New PureComponents.EntrySet.Controls.Button()
        Me.pbarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.DGVBestellstatus = New PureComponents.EntrySet.Lists.LightGrid()
        Me.lblBestellstatus = New PureComponents.EntrySet.Controls.Label()
        Me.LblHinweisShopstatusÄnderung = New System.Windows.Forms.Label()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.cmdCSVExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVKorrekturen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBestellung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBestellung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdKorrektur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAllekorrigieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVBestellstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBestellstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.cmdCSVExport)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(859, 41)
        Me.PanelOben.TabIndex = 2
        '
        'cmdCSVExport
        '
        Me.cmdCSVExport.Description = Nothing
        Me.cmdCSVExport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCSVExport.Image = Global.ObveZo.My.Resources.Resources.script
        Me.cmdCSVExport.Location = New System.Drawing.Point(353, 8)
        Me.cmdCSVExport.Name = "cmdCSVExport"
        Me.cmdCSVExport.Size = New System.Drawing.Size(152, 24)
        ButtonStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCSVExport.Style = ButtonStyle7
        Me.cmdCSVExport.TabIndex = 12
        Me.cmdCSVExport.Text = "CSVExport der Tabelle"
        Me.cmdCSVExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(123, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Korrekturen..."
        '
        'DGVKorrekturen
        '
        Me.DGVKorrekturen.AllowAutomaticColumnResizing = True
        Me.DGVKorrekturen.AllowDeleting = False
        Me.DGVKorrekturen.AllowEditing = False
        Me.DGVKorrekturen.AllowFixedColumnChange = False
        Me.DGVKorrekturen.AllowRowHeightChange = False
        Me.DGVKorrekturen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGVKorrekturen.HeaderText = "LightGrid"
        Me.DGVKorrekturen.ImageResources = LightGridImageResources7
        LightGridLocalization7.EditorValidation = LightGridLocalizationEditorValidation7
        LightGridLocalizationFilterMenu7.FxRow = "Fx Row"
        LightGridLocalization7.FilterMenu = LightGridLocalizationFilterMenu7
        LightGridLocalization7.FilterRow = LightGridLocalizationFilterRow7
        LightGridLocalization7.ListNavigatorRow = LightGridLocalizationListNavigatorRow7
        LightGridLocalization7.TotalRow = LightGridLocalizationTotalRow7
        Me.DGVKorrekturen.Localization = LightGridLocalization7
        Me.DGVKorrekturen.Location = New System.Drawing.Point(203, 147)
        Me.DGVKorrekturen.Name = "DGVKorrekturen"
        Me.DGVKorrekturen.SelectionMode = CType(3, PureComponents.EntrySet.Lists.LightGridSelectionMode)
        Me.DGVKorrekturen.ShowFilterRow = False
        Me.DGVKorrekturen.ShowFxText = False
        Me.DGVKorrekturen.ShowGridHeader = False
        Me.DGVKorrekturen.ShowInsertRow = False
        Me.DGVKorrekturen.ShowListNavigator = False
        Me.DGVKorrekturen.ShowRowHeader = False
        Me.DGVKorrekturen.ShowStatusRow = False
        Me.DGVKorrekturen.Size = New System.Drawing.Size(607, 118)
        Me.DGVKorrekturen.StatusRowText = "PureComponents LightGrid Status Row"
        LightGridStyle7.BackgroundStyle = LightGridBackgroundStyle7
        LightGridStyle7.BandStyle = LightGridBandStyle7
        LightGridStyle7.ColumnHeaderStyle = LightGridColumnHeaderStyle7
        LightGridStyle7.FilterStyle = LightGridFilterStyle7
        LightGridFxRowStyle7.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle7.FxRowStyle = LightGridFxRowStyle7
        LightGridStyle7.GridHeaderStyle = LightGridHeaderStyle7
        LightGridInsertStyle7.LineColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        LightGridStyle7.InsertStyle = LightGridInsertStyle7
        LightGridStyle7.ListNavigatorStyle = LightGridListNavigatorStyle7
        LightGridStyle7.ListStyle = LightGridListStyle7
        LightGridStyle7.RowHeaderStyle = LightGridRowHeaderStyle7
        LightGridStyle7.StatusRowStyle = LightGridStatusRowStyle7
        LightGridTotalRowStyle7.Width = 90
        LightGridStyle7.TotalRowStyle = LightGridTotalRowStyle7
        Me.DGVKorrekturen.Style = LightGridStyle7
        Me.DGVKorrekturen.TabIndex = 3
        '
        'lblHinweis
        '
        Me.lblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(12, 47)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(798, 42)
        LabelStyle7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LabelStyle7.BorderStyle = CType(1, PureComponents.EntrySet.BorderStyle)
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle7
        Me.lblHinweis.TabIndex = 4
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "lblHinweis"
        '
        'lblBestellung
        '
        Me.lblBestellung.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBestellung.BackColor = System.Drawing.Color.Transparent
        Me.lblBestellung.ForeColor = System.Drawing.Color.Black
        Me.lblBestellung.Location = New System.Drawing.Point(321, 272)
        Me.lblBestellung.Name = "lblBestellung"
        Me.lblBestellung.Size = New System.Drawing.Size(130, 19)
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBestellung.Style = LabelStyle8
        Me.lblBestellung.TabIndex = 5
        Me.lblBestellung.TabStop = False
        Me.lblBestellung.Text = "ausgewählte Bestellung"
        '
        'txtBestellung
        '
        Me.txtBestellung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBestellung.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBestellung.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBestellung.Description = Nothing
        Me.txtBestellung.HintText = ""
        Me.txtBestellung.LeftMark.Style = MarkStyle3
        Me.txtBestellung.Location = New System.Drawing.Point(457, 271)
        Me.txtBestellung.Name = "txtBestellung"
        Me.txtBestellung.ReadOnly = True
        Me.txtBestellung.RightMark.Style = MarkStyle4
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtBestellung.ScreenTip = ScreenTip3
        Me.txtBestellung.Size = New System.Drawing.Size(353, 20)
        Me.txtBestellung.StickyLabel = StickyLabel3
        EditBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle3.ProgressStyle = ControlProgressStyle3
        Me.txtBestellung.Style = EditBoxStyle3
        Me.txtBestellung.TabIndex = 6
        '
        'cmdKorrektur
        '
        Me.cmdKorrektur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdKorrektur.Description = Nothing
        Me.cmdKorrektur.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdKorrektur.Location = New System.Drawing.Point(12, 271)
        Me.cmdKorrektur.Name = "cmdKorrektur"
        Me.cmdKorrektur.Size = New System.Drawing.Size(303, 20)
        ButtonStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKorrektur.Style = ButtonStyle8
        Me.cmdKorrektur.TabIndex = 7
        Me.cmdKorrektur.Text = "Bestellung auf 'komplett abgeschlossen' setzen"
        '
        'cmdAllekorrigieren
        '
        Me.cmdAllekorrigieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAllekorrigieren.Description = Nothing
        Me.cmdAllekorrigieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAllekorrigieren.Location = New System.Drawing.Point(12, 297)
        Me.cmdAllekorrigieren.Name = "cmdAllekorrigieren"
        Me.cmdAllekorrigieren.Size = New System.Drawing.Size(303, 20)
        ButtonStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAllekorrigieren.Style = ButtonStyle9
        Me.cmdAllekorrigieren.TabIndex = 8
        Me.cmdAllekorrigieren.Text = "alle, die älter sind als 30 Tage setzen"
        '
        'pbarFortschritt
        '
        Me.pbarFortschritt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarFortschritt.Location = New System.Drawing.Point(457, 297)
        Me.pbarFortschritt.Name = "pbarFortschritt"
        Me.pbarFortschritt.Size = New System.Drawing.Size(353, 20)
        Me.pbarFortschritt.TabIndex = 10
        Me.pbarFortschritt.Visible = False
        '
        'DGVBestellstatus
        '
        Me.DGVBestellstatus.AllowColumnWidthChange = False
        Me.DGVBestellstatus.AllowDeleting = False
        Me.DGVBestellstatus.AllowEditing = False
        Me.DGVBestellstatus.AllowFixedColumnChange = False
        Me.DGVBestellstatus.AllowRowHeightChange = False
        Me.DGVBestellstatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DGVBestellstatus.HeaderText = "mögliche Bestellstatus"
        Me.DGVBestellstatus.ImageResources = LightGridImageResources8
        LightGridLocalization8.EditorValidation = LightGridLocalizationEditorValidation8
        LightGridLocalizationFilterMenu8.FxRow = "Fx Row"
        LightGridLocalization8.FilterMenu = LightGridLocalizationFilterMenu8
        LightGridLocalization8.FilterRow = LightGridLocalizationFilterRow8
        LightGridLocalization8.ListNavigatorRow = LightGridLocalizationListNavigatorRow8
        LightGridLocalization8.TotalRow = LightGridLocalizationTotalRow8
        Me.DGVBestellstatus.Localization = LightGridLocalization8
        Me.DGVBestellstatus.Location = New System.Drawing.Point(12, 147)
        Me.DGVBestellstatus.Name = "DGVBestellstatus"
        Me.DGVBestellstatus.ShowFilterRow = False
        Me.DGVBestellstatus.ShowFxText = False
        Me.DGVBestellstatus.ShowInsertRow = False
        Me.DGVBestellstatus.ShowListNavigator = False
        Me.DGVBestellstatus.ShowStatusRow = False
        Me.DGVBestellstatus.ShowTotalRow = False
        Me.DGVBestellstatus.Size = New System.Drawing.Size(185, 118)
        Me.DGVBestellstatus.StatusRowText = "PureComponents LightGrid Status Row"
        LightGridStyle8.BackgroundStyle = LightGridBackgroundStyle8
        LightGridStyle8.BandStyle = LightGridBandStyle8
        LightGridStyle8.ColumnHeaderStyle = LightGridColumnHeaderStyle8
        LightGridStyle8.FilterStyle = LightGridFilterStyle8
        LightGridFxRowStyle8.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle8.FxRowStyle = LightGridFxRowStyle8
        LightGridStyle8.GridHeaderStyle = LightGridHeaderStyle8
        LightGridInsertStyle8.LineColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        LightGridStyle8.InsertStyle = LightGridInsertStyle8
        LightGridStyle8.ListNavigatorStyle = LightGridListNavigatorStyle8
        LightGridStyle8.ListStyle = LightGridListStyle8
        LightGridStyle8.RowHeaderStyle = LightGridRowHeaderStyle8
        LightGridStyle8.StatusRowStyle = LightGridStatusRowStyle8
        LightGridTotalRowStyle8.Width = 90
        LightGridStyle8.TotalRowStyle = LightGridTotalRowStyle8
        Me.DGVBestellstatus.Style = LightGridStyle8
        Me.DGVBestellstatus.TabIndex = 11
        '
        'lblBestellstatus
        '
        Me.lblBestellstatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBestellstatus.BackColor = System.Drawing.Color.Transparent
        Me.lblBestellstatus.ForeColor = System.Drawing.Color.Black
        Me.lblBestellstatus.Location = New System.Drawing.Point(321, 301)
        Me.lblBestellstatus.Name = "lblBestellstatus"
        Me.lblBestellstatus.Size = New System.Drawing.Size(86, 16)
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBestellstatus.Style = LabelStyle9
        Me.lblBestellstatus.TabIndex = 12
        Me.lblBestellstatus.TabStop = False
        Me.lblBestellstatus.Text = "lblBestellstatus"
        '
        'LblHinweisShopstatusÄnderung
        '
        Me.LblHinweisShopstatusÄnderung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblHinweisShopstatusÄnderung.BackColor = System.Drawing.Color.PeachPuff
        Me.LblHinweisShopstatusÄnderung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHinweisShopstatusÄnderung.Location = New System.Drawing.Point(12, 92)
        Me.LblHinweisShopstatusÄnderung.Name = "LblHinweisShopstatusÄnderung"
        Me.LblHinweisShopstatusÄnderung.Size = New System.Drawing.Size(797, 52)
        Me.LblHinweisShopstatusÄnderung.TabIndex = 13
        Me.LblHinweisShopstatusÄnderung.Text = resources.GetString("LblHinweisShopstatusÄnderung.Text")
        Me.LblHinweisShopstatusÄnderung.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblHinweisShopstatusÄnderung.Visible = False
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(799, 320)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstReorgBestellstatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(859, 480)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.LblHinweisShopstatusÄnderung)
        Me.Controls.Add(Me.lblBestellstatus)
        Me.Controls.Add(Me.DGVBestellstatus)
        Me.Controls.Add(Me.pbarFortschritt)
        Me.Controls.Add(Me.cmdAllekorrigieren)
        Me.Controls.Add(Me.cmdKorrektur)
        Me.Controls.Add(Me.txtBestellung)
        Me.Controls.Add(Me.lblBestellung)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.DGVKorrekturen)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgBestellstatus"
        Me.Text = "frmEinstReorgBestellstatus"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.cmdCSVExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVKorrekturen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBestellung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBestellung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdKorrektur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAllekorrigieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVBestellstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBestellstatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents DGVKorrekturen As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtBestellung As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblBestellung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdKorrektur As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdAllekorrigieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents pbarFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents DGVBestellstatus As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents lblBestellstatus As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdCSVExport As PureComponents.EntrySet.Controls.Button
    Friend WithEvents LblHinweisShopstatusÄnderung As Label
    Friend WithEvents LblRechtsUnten As Label
End Class
