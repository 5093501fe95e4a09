<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdressDubletten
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
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle10 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim TabControlStyle2 As PureComponents.EntrySet.Controls.TabControlStyle = New PureComponents.EntrySet.Controls.TabControlStyle()
        Dim TabButtonStyle2 As PureComponents.EntrySet.Controls.TabButtonStyle = New PureComponents.EntrySet.Controls.TabButtonStyle()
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
        Dim LightGridImageResources3 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization3 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation3 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu3 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow3 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow3 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow3 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
        Dim LightGridStyle3 As PureComponents.EntrySet.Lists.LightGridStyle = New PureComponents.EntrySet.Lists.LightGridStyle()
        Dim LightGridBackgroundStyle3 As PureComponents.EntrySet.Lists.LightGridBackgroundStyle = New PureComponents.EntrySet.Lists.LightGridBackgroundStyle()
        Dim LightGridBandStyle3 As PureComponents.EntrySet.Lists.LightGridBandStyle = New PureComponents.EntrySet.Lists.LightGridBandStyle()
        Dim LightGridColumnHeaderStyle3 As PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle = New PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle()
        Dim LightGridFilterStyle3 As PureComponents.EntrySet.Lists.LightGridFilterStyle = New PureComponents.EntrySet.Lists.LightGridFilterStyle()
        Dim LightGridFxRowStyle3 As PureComponents.EntrySet.Lists.LightGridFxRowStyle = New PureComponents.EntrySet.Lists.LightGridFxRowStyle()
        Dim LightGridHeaderStyle3 As PureComponents.EntrySet.Lists.LightGridHeaderStyle = New PureComponents.EntrySet.Lists.LightGridHeaderStyle()
        Dim LightGridInsertStyle3 As PureComponents.EntrySet.Lists.LightGridInsertStyle = New PureComponents.EntrySet.Lists.LightGridInsertStyle()
        Dim LightGridListNavigatorStyle3 As PureComponents.EntrySet.Lists.LightGridListNavigatorStyle = New PureComponents.EntrySet.Lists.LightGridListNavigatorStyle()
        Dim LightGridListStyle3 As PureComponents.EntrySet.Lists.LightGridListStyle = New PureComponents.EntrySet.Lists.LightGridListStyle()
        Dim LightGridRowHeaderStyle3 As PureComponents.EntrySet.Lists.LightGridRowHeaderStyle = New PureComponents.EntrySet.Lists.LightGridRowHeaderStyle()
        Dim LightGridStatusRowStyle3 As PureComponents.EntrySet.Lists.LightGridStatusRowStyle = New PureComponents.EntrySet.Lists.LightGridStatusRowStyle()
        Dim LightGridTotalRowStyle3 As PureComponents.EntrySet.Lists.LightGridTotalRowStyle = New PureComponents.EntrySet.Lists.LightGridTotalRowStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdressDubletten))
        Me.PanelGanzOben = New System.Windows.Forms.Panel()
        Me.lblBPAdrNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblSWUserID = New PureComponents.EntrySet.Controls.Label()
        Me.cmdExit = New PureComponents.EntrySet.Controls.Button()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.TP_OhneKK = New PureComponents.EntrySet.Controls.TabPage()
        Me.DGVShop_OhneKK = New PureComponents.EntrySet.Lists.LightGrid()
        Me.DGVBP = New PureComponents.EntrySet.Lists.LightGrid()
        Me.cmdNeuerAsp = New PureComponents.EntrySet.Controls.Button()
        Me.cmdNeueAdr = New PureComponents.EntrySet.Controls.Button()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.DGVSHOP = New PureComponents.EntrySet.Lists.LightGrid()
        Me.Timer_SetLayoutOrderShop = New System.Windows.Forms.Timer(Me.components)
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.PanelGanzOben.SuspendLayout()
        CType(Me.lblBPAdrNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSWUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdExit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_OhneKK.SuspendLayout()
        CType(Me.DGVShop_OhneKK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVBP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdNeuerAsp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdNeueAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVSHOP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOben.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelGanzOben
        '
        Me.PanelGanzOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelGanzOben.Controls.Add(Me.lblBPAdrNr)
        Me.PanelGanzOben.Controls.Add(Me.lblSWUserID)
        Me.PanelGanzOben.Controls.Add(Me.cmdExit)
        Me.PanelGanzOben.Controls.Add(Me.lblHeadline)
        Me.PanelGanzOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelGanzOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelGanzOben.Name = "PanelGanzOben"
        Me.PanelGanzOben.Size = New System.Drawing.Size(584, 43)
        Me.PanelGanzOben.TabIndex = 1
        '
        'lblBPAdrNr
        '
        Me.lblBPAdrNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPAdrNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPAdrNr.Location = New System.Drawing.Point(300, 24)
        Me.lblBPAdrNr.Name = "lblBPAdrNr"
        Me.lblBPAdrNr.Size = New System.Drawing.Size(152, 16)
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPAdrNr.Style = LabelStyle9
        Me.lblBPAdrNr.TabIndex = 23
        Me.lblBPAdrNr.TabStop = False
        Me.lblBPAdrNr.Text = "BPAdrNr"
        '
        'lblSWUserID
        '
        Me.lblSWUserID.BackColor = System.Drawing.Color.Transparent
        Me.lblSWUserID.ForeColor = System.Drawing.Color.Black
        Me.lblSWUserID.Location = New System.Drawing.Point(300, 3)
        Me.lblSWUserID.Name = "lblSWUserID"
        Me.lblSWUserID.Size = New System.Drawing.Size(152, 16)
        LabelStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSWUserID.Style = LabelStyle10
        Me.lblSWUserID.TabIndex = 22
        Me.lblSWUserID.TabStop = False
        Me.lblSWUserID.Text = "SWUserID"
        '
        'cmdExit
        '
        Me.cmdExit.Description = Nothing
        Me.cmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdExit.Image = My.Resources.Resources.Door
        Me.cmdExit.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdExit.Location = New System.Drawing.Point(12, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(30, 30)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Style = ButtonStyle1
        Me.cmdExit.TabIndex = 21
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(48, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(232, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Adressdubletten zuweisen"
        '
        'TP_OhneKK
        '
        Me.TP_OhneKK.Controls.Add(Me.DGVShop_OhneKK)
        Me.TP_OhneKK.Location = New System.Drawing.Point(1, 22)
        Me.TP_OhneKK.Name = "TP_OhneKK"
        Me.TP_OhneKK.Size = New System.Drawing.Size(328, 458)
        TabControlStyle2.TabButtonStyle = TabButtonStyle2
        Me.TP_OhneKK.Style = TabControlStyle2
        Me.TP_OhneKK.TabIndex = 1
        Me.TP_OhneKK.Text = "ohne Kundenkonto"
        '
        'DGVShop_OhneKK
        '
        Me.DGVShop_OhneKK.AllowBanding = True
        Me.DGVShop_OhneKK.AllowColumnWidthChange = False
        Me.DGVShop_OhneKK.AllowDeleting = False
        Me.DGVShop_OhneKK.AllowFixedColumnChange = False
        Me.DGVShop_OhneKK.AllowRowHeightChange = False
        Me.DGVShop_OhneKK.AllowSorting = False
        Me.DGVShop_OhneKK.CellWordWrap = True
        Me.DGVShop_OhneKK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVShop_OhneKK.HeaderText = "Adresse im Shop ohne Kundenkonto"
        Me.DGVShop_OhneKK.ImageResources = LightGridImageResources2
        LightGridLocalizationFilterMenu2.FxRow = "Fx Row"
        LightGridLocalization2.EditorValidation = LightGridLocalizationEditorValidation2
        LightGridLocalization2.FilterMenu = LightGridLocalizationFilterMenu2
        LightGridLocalization2.FilterRow = LightGridLocalizationFilterRow2
        LightGridLocalization2.ListNavigatorRow = LightGridLocalizationListNavigatorRow2
        LightGridLocalization2.TotalRow = LightGridLocalizationTotalRow2
        Me.DGVShop_OhneKK.Localization = LightGridLocalization2
        Me.DGVShop_OhneKK.Location = New System.Drawing.Point(0, 0)
        Me.DGVShop_OhneKK.Name = "DGVShop_OhneKK"
        Me.DGVShop_OhneKK.ShowColumnHeader = False
        Me.DGVShop_OhneKK.ShowFilterRow = False
        Me.DGVShop_OhneKK.ShowFxText = False
        Me.DGVShop_OhneKK.ShowInsertRow = False
        Me.DGVShop_OhneKK.ShowListNavigator = False
        Me.DGVShop_OhneKK.ShowSelectedCellBorder = False
        Me.DGVShop_OhneKK.ShowStatusRow = False
        Me.DGVShop_OhneKK.ShowTotalRow = False
        Me.DGVShop_OhneKK.Size = New System.Drawing.Size(328, 458)
        Me.DGVShop_OhneKK.StatusRowText = "Statustext"
        LightGridFxRowStyle2.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle2.BackgroundStyle = LightGridBackgroundStyle2
        LightGridStyle2.BandStyle = LightGridBandStyle2
        LightGridStyle2.ColumnHeaderStyle = LightGridColumnHeaderStyle2
        LightGridStyle2.FilterStyle = LightGridFilterStyle2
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
        Me.DGVShop_OhneKK.Style = LightGridStyle2
        Me.DGVShop_OhneKK.TabIndex = 3
        '
        'DGVBP
        '
        Me.DGVBP.AllowBanding = True
        Me.DGVBP.AllowColumnWidthChange = False
        Me.DGVBP.AllowDeleting = False
        Me.DGVBP.AllowFixedColumnChange = False
        Me.DGVBP.AllowRowHeightChange = False
        Me.DGVBP.AllowSorting = False
        Me.DGVBP.CellWordWrap = True
        Me.DGVBP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVBP.HeaderText = "Adresse im büro+"
        Me.DGVBP.ImageResources = LightGridImageResources3
        LightGridLocalizationFilterMenu3.FxRow = "Fx Row"
        LightGridLocalization3.EditorValidation = LightGridLocalizationEditorValidation3
        LightGridLocalization3.FilterMenu = LightGridLocalizationFilterMenu3
        LightGridLocalization3.FilterRow = LightGridLocalizationFilterRow3
        LightGridLocalization3.ListNavigatorRow = LightGridLocalizationListNavigatorRow3
        LightGridLocalization3.TotalRow = LightGridLocalizationTotalRow3
        Me.DGVBP.Localization = LightGridLocalization3
        Me.DGVBP.Location = New System.Drawing.Point(0, 0)
        Me.DGVBP.Name = "DGVBP"
        Me.DGVBP.ShowColumnHeader = False
        Me.DGVBP.ShowFilterRow = False
        Me.DGVBP.ShowFxText = False
        Me.DGVBP.ShowInsertRow = False
        Me.DGVBP.ShowListNavigator = False
        Me.DGVBP.ShowSelectedCellBorder = False
        Me.DGVBP.ShowStatusRow = False
        Me.DGVBP.ShowTotalRow = False
        Me.DGVBP.Size = New System.Drawing.Size(199, 327)
        Me.DGVBP.StatusRowText = "Statustext"
        LightGridFxRowStyle3.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle3.BackgroundStyle = LightGridBackgroundStyle3
        LightGridStyle3.BandStyle = LightGridBandStyle3
        LightGridStyle3.ColumnHeaderStyle = LightGridColumnHeaderStyle3
        LightGridStyle3.FilterStyle = LightGridFilterStyle3
        LightGridStyle3.FxRowStyle = LightGridFxRowStyle3
        LightGridStyle3.GridHeaderStyle = LightGridHeaderStyle3
        LightGridInsertStyle3.LineColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        LightGridStyle3.InsertStyle = LightGridInsertStyle3
        LightGridStyle3.ListNavigatorStyle = LightGridListNavigatorStyle3
        LightGridListStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LightGridStyle3.ListStyle = LightGridListStyle3
        LightGridStyle3.RowHeaderStyle = LightGridRowHeaderStyle3
        LightGridStyle3.StatusRowStyle = LightGridStatusRowStyle3
        LightGridTotalRowStyle3.Width = 90
        LightGridStyle3.TotalRowStyle = LightGridTotalRowStyle3
        Me.DGVBP.Style = LightGridStyle3
        Me.DGVBP.TabIndex = 6
        '
        'cmdNeuerAsp
        '
        Me.cmdNeuerAsp.Description = Nothing
        Me.cmdNeuerAsp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNeuerAsp.Image = My.Resources.Resources.aim
        Me.cmdNeuerAsp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdNeuerAsp.Location = New System.Drawing.Point(14, 98)
        Me.cmdNeuerAsp.Name = "cmdNeuerAsp"
        Me.cmdNeuerAsp.Size = New System.Drawing.Size(128, 64)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNeuerAsp.Style = ButtonStyle2
        Me.cmdNeuerAsp.TabIndex = 8
        Me.cmdNeuerAsp.Text = "neuer Ansprechpartner"
        Me.cmdNeuerAsp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cmdNeueAdr
        '
        Me.cmdNeueAdr.Description = Nothing
        Me.cmdNeueAdr.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNeueAdr.Image = My.Resources.Resources.designer
        Me.cmdNeueAdr.Location = New System.Drawing.Point(14, 16)
        Me.cmdNeueAdr.Name = "cmdNeueAdr"
        Me.cmdNeueAdr.Size = New System.Drawing.Size(128, 64)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNeueAdr.Style = ButtonStyle3
        Me.cmdNeueAdr.TabIndex = 7
        Me.cmdNeueAdr.Text = "neue Adresse"
        Me.cmdNeueAdr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHinweis
        '
        Me.lblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(12, 6)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(569, 18)
        LabelStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        LabelStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle11
        Me.lblHinweis.TabIndex = 4
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "Adresse abcdef wurde angelegt"
        Me.lblHinweis.Visible = False
        '
        'DGVSHOP
        '
        Me.DGVSHOP.AllowBanding = True
        Me.DGVSHOP.AllowColumnWidthChange = False
        Me.DGVSHOP.AllowDeleting = False
        Me.DGVSHOP.AllowFixedColumnChange = False
        Me.DGVSHOP.AllowRowHeightChange = False
        Me.DGVSHOP.AllowSorting = False
        Me.DGVSHOP.CellWordWrap = True
        Me.DGVSHOP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVSHOP.HeaderText = "Adresse im Shop mit Kundenkonto"
        Me.DGVSHOP.ImageResources = LightGridImageResources4
        LightGridLocalizationFilterMenu4.FxRow = "Fx Row"
        LightGridLocalization4.EditorValidation = LightGridLocalizationEditorValidation4
        LightGridLocalization4.FilterMenu = LightGridLocalizationFilterMenu4
        LightGridLocalization4.FilterRow = LightGridLocalizationFilterRow4
        LightGridLocalization4.ListNavigatorRow = LightGridLocalizationListNavigatorRow4
        LightGridLocalization4.TotalRow = LightGridLocalizationTotalRow4
        Me.DGVSHOP.Localization = LightGridLocalization4
        Me.DGVSHOP.Location = New System.Drawing.Point(0, 0)
        Me.DGVSHOP.Name = "DGVSHOP"
        Me.DGVSHOP.ShowColumnHeader = False
        Me.DGVSHOP.ShowFilterRow = False
        Me.DGVSHOP.ShowFxText = False
        Me.DGVSHOP.ShowInsertRow = False
        Me.DGVSHOP.ShowListNavigator = False
        Me.DGVSHOP.ShowSelectedCellBorder = False
        Me.DGVSHOP.ShowStatusRow = False
        Me.DGVSHOP.ShowTotalRow = False
        Me.DGVSHOP.Size = New System.Drawing.Size(199, 327)
        Me.DGVSHOP.StatusRowText = "Statustext"
        LightGridFxRowStyle4.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle4.BackgroundStyle = LightGridBackgroundStyle4
        LightGridStyle4.BandStyle = LightGridBandStyle4
        LightGridStyle4.ColumnHeaderStyle = LightGridColumnHeaderStyle4
        LightGridStyle4.FilterStyle = LightGridFilterStyle4
        LightGridStyle4.FxRowStyle = LightGridFxRowStyle4
        LightGridStyle4.GridHeaderStyle = LightGridHeaderStyle4
        LightGridInsertStyle4.LineColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        LightGridStyle4.InsertStyle = LightGridInsertStyle4
        LightGridStyle4.ListNavigatorStyle = LightGridListNavigatorStyle4
        LightGridListStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LightGridStyle4.ListStyle = LightGridListStyle4
        LightGridStyle4.RowHeaderStyle = LightGridRowHeaderStyle4
        LightGridStyle4.StatusRowStyle = LightGridStatusRowStyle4
        LightGridTotalRowStyle4.Width = 90
        LightGridStyle4.TotalRowStyle = LightGridTotalRowStyle4
        Me.DGVSHOP.Style = LightGridStyle4
        Me.DGVSHOP.TabIndex = 9
        '
        'Timer_SetLayoutOrderShop
        '
        '
        'PanelOben
        '
        Me.PanelOben.Controls.Add(Me.lblHinweis)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 43)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(584, 33)
        Me.PanelOben.TabIndex = 10
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(12, 82)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DGVSHOP)
        Me.SplitContainer1.Panel1MinSize = 150
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2MinSize = 250
        Me.SplitContainer1.Size = New System.Drawing.Size(560, 327)
        Me.SplitContainer1.SplitterDistance = 199
        Me.SplitContainer1.TabIndex = 11
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmdNeueAdr)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmdNeuerAsp)
        Me.SplitContainer2.Panel1MinSize = 150
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DGVBP)
        Me.SplitContainer2.Panel2MinSize = 150
        Me.SplitContainer2.Size = New System.Drawing.Size(357, 327)
        Me.SplitContainer2.SplitterDistance = 154
        Me.SplitContainer2.TabIndex = 0
        '
        'FrmAdressDubletten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.cmdExit
        Me.ClientSize = New System.Drawing.Size(584, 421)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.PanelGanzOben)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 460)
        Me.Name = "FrmAdressDubletten"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adressdubletten zuweisen"
        Me.TopMost = True
        Me.PanelGanzOben.ResumeLayout(False)
        Me.PanelGanzOben.PerformLayout()
        CType(Me.lblBPAdrNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSWUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdExit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_OhneKK.ResumeLayout(False)
        CType(Me.DGVShop_OhneKK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVBP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdNeuerAsp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdNeueAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVSHOP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOben.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelGanzOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents TP_OhneKK As PureComponents.EntrySet.Controls.TabPage
    Friend WithEvents cmdExit As PureComponents.EntrySet.Controls.Button
    Friend WithEvents Timer_SetLayoutOrderShop As Timer
    Friend WithEvents DGVShop_OhneKK As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents DGVBP As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents lblSWUserID As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdNeueAdr As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdNeuerAsp As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBPAdrNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents DGVSHOP As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents PanelOben As Panel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
End Class
