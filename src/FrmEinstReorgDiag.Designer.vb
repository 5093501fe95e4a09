<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgDiag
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
        Dim LightGridImageResources1 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization1 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation1 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim DGVUnterschiede_Localization_FilterMenu1 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
        Dim LightGridRow101 As PureComponents.EntrySet.Lists.LightGridRow = New PureComponents.EntrySet.Lists.LightGridRow()
        Dim LightGridCell100 As PureComponents.EntrySet.Lists.LightGridCell = New PureComponents.EntrySet.Lists.LightGridCell()
        Dim LightGridFlag100 As PureComponents.EntrySet.Lists.LightGridFlag = New PureComponents.EntrySet.Lists.LightGridFlag()
        Dim LightGridHighlight100 As PureComponents.EntrySet.Lists.LightGridHighlight = New PureComponents.EntrySet.Lists.LightGridHighlight()
        Dim Mark100 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle100 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim LightGridProgressBarStyle100 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridCellStyle100 As PureComponents.EntrySet.Lists.LightGridCellStyle = New PureComponents.EntrySet.Lists.LightGridCellStyle()
        Dim LightGridCell101 As PureComponents.EntrySet.Lists.LightGridCell = New PureComponents.EntrySet.Lists.LightGridCell()
        Dim LightGridFlag101 As PureComponents.EntrySet.Lists.LightGridFlag = New PureComponents.EntrySet.Lists.LightGridFlag()
        Dim LightGridHighlight101 As PureComponents.EntrySet.Lists.LightGridHighlight = New PureComponents.EntrySet.Lists.LightGridHighlight()
        Dim Mark101 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle101 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim LightGridProgressBarStyle101 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridCellStyle101 As PureComponents.EntrySet.Lists.LightGridCellStyle = New PureComponents.EntrySet.Lists.LightGridCellStyle()
        Dim LightGridCell102 As PureComponents.EntrySet.Lists.LightGridCell = New PureComponents.EntrySet.Lists.LightGridCell()
        Dim LightGridFlag102 As PureComponents.EntrySet.Lists.LightGridFlag = New PureComponents.EntrySet.Lists.LightGridFlag()
        Dim LightGridHighlight102 As PureComponents.EntrySet.Lists.LightGridHighlight = New PureComponents.EntrySet.Lists.LightGridHighlight()
        Dim Mark102 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle102 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim LightGridProgressBarStyle102 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridCellStyle102 As PureComponents.EntrySet.Lists.LightGridCellStyle = New PureComponents.EntrySet.Lists.LightGridCellStyle()
        Dim LightGridCell103 As PureComponents.EntrySet.Lists.LightGridCell = New PureComponents.EntrySet.Lists.LightGridCell()
        Dim LightGridFlag103 As PureComponents.EntrySet.Lists.LightGridFlag = New PureComponents.EntrySet.Lists.LightGridFlag()
        Dim LightGridHighlight103 As PureComponents.EntrySet.Lists.LightGridHighlight = New PureComponents.EntrySet.Lists.LightGridHighlight()
        Dim Mark103 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle103 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim LightGridProgressBarStyle103 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridCellStyle103 As PureComponents.EntrySet.Lists.LightGridCellStyle = New PureComponents.EntrySet.Lists.LightGridCellStyle()
        Dim LightGridRow102 As PureComponents.EntrySet.Lists.LightGridRow = New PureComponents.EntrySet.Lists.LightGridRow()
        Dim LightGridCell104 As PureComponents.EntrySet.Lists.LightGridCell = New PureComponents.EntrySet.Lists.LightGridCell()
        Dim LightGridFlag104 As PureComponents.EntrySet.Lists.LightGridFlag = New PureComponents.EntrySet.Lists.LightGridFlag()
        Dim LightGridHighlight104 As PureComponents.EntrySet.Lists.LightGridHighlight = New PureComponents.EntrySet.Lists.LightGridHighlight()
        Dim Mark104 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle104 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim LightGridProgressBarStyle104 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridCellStyle104 As PureComponents.EntrySet.Lists.LightGridCellStyle = New PureComponents.EntrySet.Lists.LightGridCellStyle()
        Dim LightGridCell105 As PureComponents.EntrySet.Lists.LightGridCell = New PureComponents.EntrySet.Lists.LightGridCell()
        Dim LightGridFlag105 As PureComponents.EntrySet.Lists.LightGridFlag = New PureComponents.EntrySet.Lists.LightGridFlag()
        Dim LightGridHighlight105 As PureComponents.EntrySet.Lists.LightGridHighlight = New PureComponents.EntrySet.Lists.LightGridHighlight()
        Dim Mark105 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle105 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim LightGridProgressBarStyle105 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridCellStyle105 As PureComponents.EntrySet.Lists.LightGridCellStyle = New PureComponents.EntrySet.Lists.LightGridCellStyle()
        Dim LightGridCell106 As PureComponents.EntrySet.Lists.LightGridCell = New PureComponents.EntrySet.Lists.LightGridCell()
        Dim LightGridFlag106 As PureComponents.EntrySet.Lists.LightGridFlag = New PureComponents.EntrySet.Lists.LightGridFlag()
        Dim LightGridHighlight106 As PureComponents.EntrySet.Lists.LightGridHighlight = New PureComponents.EntrySet.Lists.LightGridHighlight()
        Dim Mark106 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle106 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim LightGridProgressBarStyle106 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridCellStyle106 As PureComponents.EntrySet.Lists.LightGridCellStyle = New PureComponents.EntrySet.Lists.LightGridCellStyle()
        Dim LightGridCell107 As PureComponents.EntrySet.Lists.LightGridCell = New PureComponents.EntrySet.Lists.LightGridCell()
        Dim LightGridFlag107 As PureComponents.EntrySet.Lists.LightGridFlag = New PureComponents.EntrySet.Lists.LightGridFlag()
        Dim LightGridHighlight107 As PureComponents.EntrySet.Lists.LightGridHighlight = New PureComponents.EntrySet.Lists.LightGridHighlight()
        Dim Mark107 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle107 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim LightGridProgressBarStyle107 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridCellStyle107 As PureComponents.EntrySet.Lists.LightGridCellStyle = New PureComponents.EntrySet.Lists.LightGridCellStyle()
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
        Dim LightGridColumnBinding1 As PureComponents.EntrySet.Lists.LightGridColumnBinding = New PureComponents.EntrySet.Lists.LightGridColumnBinding()
        Dim LightGridListBoxBinding1 As PureComponents.EntrySet.Lists.LightGridListBoxBinding = New PureComponents.EntrySet.Lists.LightGridListBoxBinding()
        Dim LightGridProgressBarStyle108 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridColumnStyle1 As PureComponents.EntrySet.Lists.LightGridColumnStyle = New PureComponents.EntrySet.Lists.LightGridColumnStyle()
        Dim LightGridColumnBinding2 As PureComponents.EntrySet.Lists.LightGridColumnBinding = New PureComponents.EntrySet.Lists.LightGridColumnBinding()
        Dim LightGridListBoxBinding2 As PureComponents.EntrySet.Lists.LightGridListBoxBinding = New PureComponents.EntrySet.Lists.LightGridListBoxBinding()
        Dim LightGridProgressBarStyle109 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridColumnStyle2 As PureComponents.EntrySet.Lists.LightGridColumnStyle = New PureComponents.EntrySet.Lists.LightGridColumnStyle()
        Dim LightGridColumnBinding3 As PureComponents.EntrySet.Lists.LightGridColumnBinding = New PureComponents.EntrySet.Lists.LightGridColumnBinding()
        Dim LightGridListBoxBinding3 As PureComponents.EntrySet.Lists.LightGridListBoxBinding = New PureComponents.EntrySet.Lists.LightGridListBoxBinding()
        Dim LightGridProgressBarStyle110 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridColumnStyle3 As PureComponents.EntrySet.Lists.LightGridColumnStyle = New PureComponents.EntrySet.Lists.LightGridColumnStyle()
        Dim LightGridColumnBinding4 As PureComponents.EntrySet.Lists.LightGridColumnBinding = New PureComponents.EntrySet.Lists.LightGridColumnBinding()
        Dim LightGridListBoxBinding4 As PureComponents.EntrySet.Lists.LightGridListBoxBinding = New PureComponents.EntrySet.Lists.LightGridListBoxBinding()
        Dim LightGridProgressBarStyle111 As PureComponents.EntrySet.Lists.LightGridProgressBarStyle = New PureComponents.EntrySet.Lists.LightGridProgressBarStyle()
        Dim LightGridColumnStyle4 As PureComponents.EntrySet.Lists.LightGridColumnStyle = New PureComponents.EntrySet.Lists.LightGridColumnStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim GroupBoxStyle1 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle1 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle3 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle3 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle3 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Me.DGVUnterschiede = New PureComponents.EntrySet.Lists.LightGrid()
        Me.Tabelle = New PureComponents.EntrySet.Lists.LightGridColumn()
        Me.Feldname = New PureComponents.EntrySet.Lists.LightGridColumn()
        Me.Empfehlung = New PureComponents.EntrySet.Lists.LightGridColumn()
        Me.IST = New PureComponents.EntrySet.Lists.LightGridColumn()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.cmdFeldzuweisungen = New PureComponents.EntrySet.Controls.Button()
        Me.lblFeldzuweisungen = New PureComponents.EntrySet.Controls.Label()
        Me.cmdProtokollordner_oeffnen = New PureComponents.EntrySet.Controls.Button()
        Me.chkProtokollstufeMax = New PureComponents.EntrySet.Controls.CheckBox()
        Me.cmdBPFelder = New System.Windows.Forms.Button()
        Me.grpBoxZuweisungen = New PureComponents.EntrySet.Controls.GroupBox()
        Me.radZuweisungenunterschiedliche = New PureComponents.EntrySet.Controls.RadioButton()
        Me.RadZuweisungenAlle = New PureComponents.EntrySet.Controls.RadioButton()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        CType(Me.DGVUnterschiede, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOben.SuspendLayout()
        CType(Me.cmdFeldzuweisungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFeldzuweisungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdProtokollordner_oeffnen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxZuweisungen.SuspendLayout()
        CType(Me.radZuweisungenunterschiedliche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadZuweisungenAlle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVUnterschiede
        '
        Me.DGVUnterschiede.AllowDeleting = False
        Me.DGVUnterschiede.AllowEditing = False
        Me.DGVUnterschiede.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVUnterschiede.Columns.AddRange(New PureComponents.EntrySet.Lists.LightGridColumn() {Me.Tabelle, Me.Feldname, Me.Empfehlung, Me.IST})
        Me.DGVUnterschiede.HeaderText = "Unterschiedliche Einstellungen"
        Me.DGVUnterschiede.ImageResources = LightGridImageResources1
        LightGridLocalization1.EditorValidation = LightGridLocalizationEditorValidation1
        DGVUnterschiede_Localization_FilterMenu1.FxRow = "Fx Row"
        LightGridLocalization1.FilterMenu = DGVUnterschiede_Localization_FilterMenu1
        LightGridLocalization1.FilterRow = LightGridLocalizationFilterRow1
        LightGridLocalization1.ListNavigatorRow = LightGridLocalizationListNavigatorRow1
        LightGridLocalization1.TotalRow = LightGridLocalizationTotalRow1
        Me.DGVUnterschiede.Localization = LightGridLocalization1
        Me.DGVUnterschiede.Location = New System.Drawing.Point(16, 150)
        Me.DGVUnterschiede.MinimumSize = New System.Drawing.Size(620, 220)
        Me.DGVUnterschiede.Name = "DGVUnterschiede"
        LightGridCell100.Flag = LightGridFlag100
        LightGridCell100.Highlight = LightGridHighlight100
        Mark100.Style = MarkStyle100
        LightGridCell100.Mark = Mark100
        LightGridCell100.Parent = Me.DGVUnterschiede
        LightGridCell100.ProgressBar = LightGridProgressBarStyle100
        LightGridCell100.Style = LightGridCellStyle100
        LightGridCell101.Flag = LightGridFlag101
        LightGridCell101.Highlight = LightGridHighlight101
        Mark101.Style = MarkStyle101
        LightGridCell101.Mark = Mark101
        LightGridCell101.Parent = Me.DGVUnterschiede
        LightGridCell101.ProgressBar = LightGridProgressBarStyle101
        LightGridCell101.Style = LightGridCellStyle101
        LightGridCell102.Flag = LightGridFlag102
        LightGridCell102.Highlight = LightGridHighlight102
        Mark102.Style = MarkStyle102
        LightGridCell102.Mark = Mark102
        LightGridCell102.Parent = Me.DGVUnterschiede
        LightGridCell102.ProgressBar = LightGridProgressBarStyle102
        LightGridCell102.Style = LightGridCellStyle102
        LightGridCell103.Flag = LightGridFlag103
        LightGridCell103.Highlight = LightGridHighlight103
        Mark103.Style = MarkStyle103
        LightGridCell103.Mark = Mark103
        LightGridCell103.Parent = Me.DGVUnterschiede
        LightGridCell103.ProgressBar = LightGridProgressBarStyle103
        LightGridCell103.Style = LightGridCellStyle103
        LightGridRow101.Cells.AddRange(New PureComponents.EntrySet.Lists.LightGridCell() {LightGridCell100, LightGridCell101, LightGridCell102, LightGridCell103})
        LightGridRow101.Parent = Me.DGVUnterschiede
        LightGridRow101.Value = Nothing
        LightGridCell104.Flag = LightGridFlag104
        LightGridCell104.Highlight = LightGridHighlight104
        Mark104.Style = MarkStyle104
        LightGridCell104.Mark = Mark104
        LightGridCell104.Parent = Me.DGVUnterschiede
        LightGridCell104.ProgressBar = LightGridProgressBarStyle104
        LightGridCell104.Style = LightGridCellStyle104
        LightGridCell105.Flag = LightGridFlag105
        LightGridCell105.Highlight = LightGridHighlight105
        Mark105.Style = MarkStyle105
        LightGridCell105.Mark = Mark105
        LightGridCell105.Parent = Me.DGVUnterschiede
        LightGridCell105.ProgressBar = LightGridProgressBarStyle105
        LightGridCell105.Style = LightGridCellStyle105
        LightGridCell106.Flag = LightGridFlag106
        LightGridCell106.Highlight = LightGridHighlight106
        Mark106.Style = MarkStyle106
        LightGridCell106.Mark = Mark106
        LightGridCell106.Parent = Me.DGVUnterschiede
        LightGridCell106.ProgressBar = LightGridProgressBarStyle106
        LightGridCell106.Style = LightGridCellStyle106
        LightGridCell107.Flag = LightGridFlag107
        LightGridCell107.Highlight = LightGridHighlight107
        Mark107.Style = MarkStyle107
        LightGridCell107.Mark = Mark107
        LightGridCell107.Parent = Me.DGVUnterschiede
        LightGridCell107.ProgressBar = LightGridProgressBarStyle107
        LightGridCell107.Style = LightGridCellStyle107
        LightGridRow102.Cells.AddRange(New PureComponents.EntrySet.Lists.LightGridCell() {LightGridCell104, LightGridCell105, LightGridCell106, LightGridCell107})
        LightGridRow102.Parent = Me.DGVUnterschiede
        LightGridRow102.Value = Nothing
        Me.DGVUnterschiede.Rows.AddRange(New PureComponents.EntrySet.Lists.LightGridRow() {LightGridRow101, LightGridRow102})
        Me.DGVUnterschiede.ShowFilterRow = False
        Me.DGVUnterschiede.ShowFxText = False
        Me.DGVUnterschiede.ShowInsertRow = False
        Me.DGVUnterschiede.ShowListNavigator = False
        Me.DGVUnterschiede.ShowRowHeader = False
        Me.DGVUnterschiede.ShowStatusRow = False
        Me.DGVUnterschiede.ShowTotalRow = False
        Me.DGVUnterschiede.Size = New System.Drawing.Size(620, 220)
        Me.DGVUnterschiede.StatusRowText = "PureComponents LightGrid Status Row"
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
        Me.DGVUnterschiede.Style = LightGridStyle1
        Me.DGVUnterschiede.TabIndex = 6
        LightGridColumnBinding1.Parent = Me.DGVUnterschiede
        Me.Tabelle.ColumnBinding = LightGridColumnBinding1
        Me.Tabelle.Filter = ""
        Me.Tabelle.ListBoxBinding = LightGridListBoxBinding1
        Me.Tabelle.Parent = Me.DGVUnterschiede
        Me.Tabelle.ProgressBar = LightGridProgressBarStyle108
        Me.Tabelle.Style = LightGridColumnStyle1
        Me.Tabelle.Text = "Tabelle"
        LightGridColumnBinding2.Parent = Me.DGVUnterschiede
        Me.Feldname.ColumnBinding = LightGridColumnBinding2
        Me.Feldname.Filter = ""
        Me.Feldname.ListBoxBinding = LightGridListBoxBinding2
        Me.Feldname.Parent = Me.DGVUnterschiede
        Me.Feldname.ProgressBar = LightGridProgressBarStyle109
        Me.Feldname.Style = LightGridColumnStyle2
        Me.Feldname.Text = "Feldname"
        LightGridColumnBinding3.Parent = Me.DGVUnterschiede
        Me.Empfehlung.ColumnBinding = LightGridColumnBinding3
        Me.Empfehlung.Filter = ""
        Me.Empfehlung.ListBoxBinding = LightGridListBoxBinding3
        Me.Empfehlung.Parent = Me.DGVUnterschiede
        Me.Empfehlung.ProgressBar = LightGridProgressBarStyle110
        Me.Empfehlung.Style = LightGridColumnStyle3
        Me.Empfehlung.Text = "Empfehlung"
        LightGridColumnBinding4.Parent = Me.DGVUnterschiede
        Me.IST.ColumnBinding = LightGridColumnBinding4
        Me.IST.Filter = ""
        Me.IST.ListBoxBinding = LightGridListBoxBinding4
        Me.IST.Parent = Me.DGVUnterschiede
        Me.IST.ProgressBar = LightGridProgressBarStyle111
        Me.IST.Style = LightGridColumnStyle4
        Me.IST.Text = "Aktuelle Einstellung"
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(644, 41)
        Me.PanelOben.TabIndex = 2
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(90, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Diagnose"
        '
        'cmdFeldzuweisungen
        '
        Me.cmdFeldzuweisungen.Description = Nothing
        Me.cmdFeldzuweisungen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFeldzuweisungen.Location = New System.Drawing.Point(232, 119)
        Me.cmdFeldzuweisungen.Name = "cmdFeldzuweisungen"
        Me.cmdFeldzuweisungen.Size = New System.Drawing.Size(196, 25)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFeldzuweisungen.Style = ButtonStyle1
        Me.cmdFeldzuweisungen.TabIndex = 3
        Me.cmdFeldzuweisungen.Text = "Zuweisungen in Protokoll schreiben"
        '
        'lblFeldzuweisungen
        '
        Me.lblFeldzuweisungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFeldzuweisungen.BackColor = System.Drawing.Color.Transparent
        Me.lblFeldzuweisungen.ForeColor = System.Drawing.Color.Black
        Me.lblFeldzuweisungen.Location = New System.Drawing.Point(12, 47)
        Me.lblFeldzuweisungen.Name = "lblFeldzuweisungen"
        Me.lblFeldzuweisungen.Size = New System.Drawing.Size(575, 35)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeldzuweisungen.Style = LabelStyle1
        Me.lblFeldzuweisungen.TabIndex = 4
        Me.lblFeldzuweisungen.TabStop = False
        Me.lblFeldzuweisungen.Text = "Feldzuweisungen werden geprüft - alle Feldzuweisungen die nicht der Vorgabe entsp" &
    "rechen werden in die Protokolldatei geschrieben - diese können Sie dann an " &
    "Allerex zur Überprüfung schicken."
        '
        'cmdProtokollordner_oeffnen
        '
        Me.cmdProtokollordner_oeffnen.Description = Nothing
        Me.cmdProtokollordner_oeffnen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdProtokollordner_oeffnen.Image = My.Resources.Resources.folder_star
        Me.cmdProtokollordner_oeffnen.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdProtokollordner_oeffnen.Location = New System.Drawing.Point(232, 88)
        Me.cmdProtokollordner_oeffnen.Name = "cmdProtokollordner_oeffnen"
        Me.cmdProtokollordner_oeffnen.Size = New System.Drawing.Size(25, 25)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProtokollordner_oeffnen.Style = ButtonStyle2
        Me.cmdProtokollordner_oeffnen.TabIndex = 5
        '
        'chkProtokollstufeMax
        '
        Me.chkProtokollstufeMax.Description = Nothing
        Me.chkProtokollstufeMax.Location = New System.Drawing.Point(433, 98)
        Me.chkProtokollstufeMax.Name = "chkProtokollstufeMax"
        Me.chkProtokollstufeMax.Size = New System.Drawing.Size(217, 15)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkProtokollstufeMax.Style = CheckBoxStyle1
        Me.chkProtokollstufeMax.TabIndex = 7
        Me.chkProtokollstufeMax.Tag = "indirekt"
        Me.chkProtokollstufeMax.Text = "maximale Protokollierung einschalten"
        '
        'cmdBPFelder
        '
        Me.cmdBPFelder.Location = New System.Drawing.Point(263, 88)
        Me.cmdBPFelder.Name = "cmdBPFelder"
        Me.cmdBPFelder.Size = New System.Drawing.Size(133, 25)
        Me.cmdBPFelder.TabIndex = 9
        Me.cmdBPFelder.Text = "büro+ Felder in Protokoll"
        Me.cmdBPFelder.UseVisualStyleBackColor = True
        '
        'grpBoxZuweisungen
        '
        Me.grpBoxZuweisungen.Controls.Add(Me.radZuweisungenunterschiedliche)
        Me.grpBoxZuweisungen.Controls.Add(Me.RadZuweisungenAlle)
        Me.grpBoxZuweisungen.Location = New System.Drawing.Point(19, 80)
        Me.grpBoxZuweisungen.Name = "grpBoxZuweisungen"
        Me.grpBoxZuweisungen.Size = New System.Drawing.Size(204, 64)
        GroupBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle1.HeaderStyle = GroupBoxHeaderStyle1
        Me.grpBoxZuweisungen.Style = GroupBoxStyle1
        Me.grpBoxZuweisungen.TabIndex = 10
        Me.grpBoxZuweisungen.Text = "Zuweisungen anzeigen..."
        '
        'radZuweisungenunterschiedliche
        '
        Me.radZuweisungenunterschiedliche.Description = Nothing
        Me.radZuweisungenunterschiedliche.Location = New System.Drawing.Point(14, 28)
        Me.radZuweisungenunterschiedliche.Name = "radZuweisungenunterschiedliche"
        Me.radZuweisungenunterschiedliche.Size = New System.Drawing.Size(131, 17)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.radZuweisungenunterschiedliche.Style = CheckBoxStyle2
        Me.radZuweisungenunterschiedliche.TabIndex = 2
        Me.radZuweisungenunterschiedliche.Text = "nur unterschiedliche"
        '
        'RadZuweisungenAlle
        '
        Me.RadZuweisungenAlle.Description = Nothing
        Me.RadZuweisungenAlle.Location = New System.Drawing.Point(151, 28)
        Me.RadZuweisungenAlle.Name = "RadZuweisungenAlle"
        Me.RadZuweisungenAlle.Size = New System.Drawing.Size(45, 17)
        CheckBoxStyle3.CheckStyle = CheckSignStyle3
        CheckBoxStyle3.LabelStyle = CheckBoxLabelStyle3
        Me.RadZuweisungenAlle.Style = CheckBoxStyle3
        Me.RadZuweisungenAlle.TabIndex = 1
        Me.RadZuweisungenAlle.Text = "alle"
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(672, 296)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstReorgDiag
        '
        Me.AcceptButton = Me.cmdFeldzuweisungen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(644, 384)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.grpBoxZuweisungen)
        Me.Controls.Add(Me.cmdBPFelder)
        Me.Controls.Add(Me.chkProtokollstufeMax)
        Me.Controls.Add(Me.DGVUnterschiede)
        Me.Controls.Add(Me.cmdProtokollordner_oeffnen)
        Me.Controls.Add(Me.lblFeldzuweisungen)
        Me.Controls.Add(Me.cmdFeldzuweisungen)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgDiag"
        Me.Text = "frmEinstReorgDiag"
        CType(Me.DGVUnterschiede, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.cmdFeldzuweisungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFeldzuweisungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdProtokollordner_oeffnen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxZuweisungen.ResumeLayout(False)
        CType(Me.radZuweisungenunterschiedliche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadZuweisungenAlle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents cmdProtokollordner_oeffnen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblFeldzuweisungen As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdFeldzuweisungen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents DGVUnterschiede As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents Empfehlung As PureComponents.EntrySet.Lists.LightGridColumn
    Friend WithEvents IST As PureComponents.EntrySet.Lists.LightGridColumn
    Friend WithEvents Feldname As PureComponents.EntrySet.Lists.LightGridColumn
    Friend WithEvents Tabelle As PureComponents.EntrySet.Lists.LightGridColumn
    Friend WithEvents chkProtokollstufeMax As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents cmdBPFelder As System.Windows.Forms.Button
    Friend WithEvents grpBoxZuweisungen As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents radZuweisungenunterschiedliche As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadZuweisungenAlle As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents LblRechtsUnten As System.Windows.Forms.Label
End Class
