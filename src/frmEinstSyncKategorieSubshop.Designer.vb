<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstSyncKategorieSubShop
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim LightGridImageResources3 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization5 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation5 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu5 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow5 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow5 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow5 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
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
        Dim LightGridImageResources4 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization6 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation6 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu6 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow6 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow6 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow6 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
        Dim LightGridStyle5 As PureComponents.EntrySet.Lists.LightGridStyle = New PureComponents.EntrySet.Lists.LightGridStyle()
        Dim LightGridBackgroundStyle5 As PureComponents.EntrySet.Lists.LightGridBackgroundStyle = New PureComponents.EntrySet.Lists.LightGridBackgroundStyle()
        Dim LightGridBandStyle5 As PureComponents.EntrySet.Lists.LightGridBandStyle = New PureComponents.EntrySet.Lists.LightGridBandStyle()
        Dim LightGridColumnHeaderStyle5 As PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle = New PureComponents.EntrySet.Lists.LightGridColumnHeaderStyle()
        Dim LightGridFilterStyle5 As PureComponents.EntrySet.Lists.LightGridFilterStyle = New PureComponents.EntrySet.Lists.LightGridFilterStyle()
        Dim LightGridFxRowStyle5 As PureComponents.EntrySet.Lists.LightGridFxRowStyle = New PureComponents.EntrySet.Lists.LightGridFxRowStyle()
        Dim LightGridHeaderStyle5 As PureComponents.EntrySet.Lists.LightGridHeaderStyle = New PureComponents.EntrySet.Lists.LightGridHeaderStyle()
        Dim LightGridInsertStyle5 As PureComponents.EntrySet.Lists.LightGridInsertStyle = New PureComponents.EntrySet.Lists.LightGridInsertStyle()
        Dim LightGridListNavigatorStyle5 As PureComponents.EntrySet.Lists.LightGridListNavigatorStyle = New PureComponents.EntrySet.Lists.LightGridListNavigatorStyle()
        Dim LightGridListStyle5 As PureComponents.EntrySet.Lists.LightGridListStyle = New PureComponents.EntrySet.Lists.LightGridListStyle()
        Dim LightGridRowHeaderStyle5 As PureComponents.EntrySet.Lists.LightGridRowHeaderStyle = New PureComponents.EntrySet.Lists.LightGridRowHeaderStyle()
        Dim LightGridStatusRowStyle5 As PureComponents.EntrySet.Lists.LightGridStatusRowStyle = New PureComponents.EntrySet.Lists.LightGridStatusRowStyle()
        Dim LightGridTotalRowStyle5 As PureComponents.EntrySet.Lists.LightGridTotalRowStyle = New PureComponents.EntrySet.Lists.LightGridTotalRowStyle()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.PicBoxAmpel = New System.Windows.Forms.PictureBox()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.DGVBPHauptKategorien = New PureComponents.EntrySet.Lists.LightGrid()
        Me.DGVSWSubShops = New PureComponents.EntrySet.Lists.LightGrid()
        Me.lblZuweisungSubshop = New PureComponents.EntrySet.Controls.Label()
        Me.txtZuweisungSubShop = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.cmdAktualisieren = New PureComponents.EntrySet.Controls.Button()
        Me.cmdconnect = New PureComponents.EntrySet.Controls.Button()
        Me.TimerHinweis = New System.Windows.Forms.Timer(Me.components)
        Me.PanelOben.SuspendLayout()
        CType(Me.PicBoxAmpel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVBPHauptKategorien, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVSWSubShops, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblZuweisungSubshop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZuweisungSubShop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAktualisieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdconnect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.PicBoxAmpel)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(722, 41)
        Me.PanelOben.TabIndex = 0
        '
        'PicBoxAmpel
        '
        Me.PicBoxAmpel.BackColor = System.Drawing.Color.Transparent
        Me.PicBoxAmpel.Image = My.Resources.Resources.AmpelGrün
        Me.PicBoxAmpel.ImageLocation = ""
        Me.PicBoxAmpel.Location = New System.Drawing.Point(12, 9)
        Me.PicBoxAmpel.Name = "PicBoxAmpel"
        Me.PicBoxAmpel.Size = New System.Drawing.Size(26, 29)
        Me.PicBoxAmpel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBoxAmpel.TabIndex = 12
        Me.PicBoxAmpel.TabStop = False
        Me.PicBoxAmpel.Visible = False
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(44, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(284, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Subshop Kategorieeinstellungen"
        '
        'DGVBPHauptKategorien
        '
        Me.DGVBPHauptKategorien.AllowDeleting = False
        Me.DGVBPHauptKategorien.AllowEditing = False
        Me.DGVBPHauptKategorien.AllowFixedColumnChange = False
        Me.DGVBPHauptKategorien.AllowRowHeightChange = False
        Me.DGVBPHauptKategorien.AllowSorting = False
        Me.DGVBPHauptKategorien.AutoBinding = True
        Me.DGVBPHauptKategorien.HeaderText = "Hauptkategorien im büro+"
        Me.DGVBPHauptKategorien.ImageResources = LightGridImageResources3
        LightGridLocalization5.EditorValidation = LightGridLocalizationEditorValidation5
        LightGridLocalizationFilterMenu5.FxRow = "Fx Row"
        LightGridLocalization5.FilterMenu = LightGridLocalizationFilterMenu5
        LightGridLocalization5.FilterRow = LightGridLocalizationFilterRow5
        LightGridLocalization5.ListNavigatorRow = LightGridLocalizationListNavigatorRow5
        LightGridLocalization5.TotalRow = LightGridLocalizationTotalRow5
        Me.DGVBPHauptKategorien.Localization = LightGridLocalization5
        Me.DGVBPHauptKategorien.Location = New System.Drawing.Point(12, 47)
        Me.DGVBPHauptKategorien.Name = "DGVBPHauptKategorien"
        Me.DGVBPHauptKategorien.ShowAlternateRows = False
        Me.DGVBPHauptKategorien.ShowInsertRow = False
        Me.DGVBPHauptKategorien.ShowListNavigator = False
        Me.DGVBPHauptKategorien.ShowRowHeader = False
        Me.DGVBPHauptKategorien.ShowStatusRow = False
        Me.DGVBPHauptKategorien.ShowTotalRow = False
        Me.DGVBPHauptKategorien.Size = New System.Drawing.Size(284, 277)
        Me.DGVBPHauptKategorien.StatusRowText = "PureComponents LightGrid Status Row"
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
        Me.DGVBPHauptKategorien.Style = LightGridStyle4
        Me.DGVBPHauptKategorien.TabIndex = 1
        '
        'DGVSWSubShops
        '
        Me.DGVSWSubShops.AllowDeleting = False
        Me.DGVSWSubShops.AllowEditing = False
        Me.DGVSWSubShops.AllowFixedColumnChange = False
        Me.DGVSWSubShops.AllowRowHeightChange = False
        Me.DGVSWSubShops.AllowSorting = False
        Me.DGVSWSubShops.AutoBinding = True
        Me.DGVSWSubShops.HeaderText = "SubShops im Shopwareshop"
        Me.DGVSWSubShops.ImageResources = LightGridImageResources4
        LightGridLocalization6.EditorValidation = LightGridLocalizationEditorValidation6
        LightGridLocalizationFilterMenu6.FxRow = "Fx Row"
        LightGridLocalization6.FilterMenu = LightGridLocalizationFilterMenu6
        LightGridLocalization6.FilterRow = LightGridLocalizationFilterRow6
        LightGridLocalization6.ListNavigatorRow = LightGridLocalizationListNavigatorRow6
        LightGridLocalization6.TotalRow = LightGridLocalizationTotalRow6
        Me.DGVSWSubShops.Localization = LightGridLocalization6
        Me.DGVSWSubShops.Location = New System.Drawing.Point(344, 47)
        Me.DGVSWSubShops.Name = "DGVSWSubShops"
        Me.DGVSWSubShops.ShowAlternateRows = False
        Me.DGVSWSubShops.ShowInsertRow = False
        Me.DGVSWSubShops.ShowListNavigator = False
        Me.DGVSWSubShops.ShowRowHeader = False
        Me.DGVSWSubShops.ShowStatusRow = False
        Me.DGVSWSubShops.ShowTotalRow = False
        Me.DGVSWSubShops.Size = New System.Drawing.Size(284, 277)
        Me.DGVSWSubShops.StatusRowText = "PureComponents LightGrid Status Row"
        LightGridStyle5.BackgroundStyle = LightGridBackgroundStyle5
        LightGridStyle5.BandStyle = LightGridBandStyle5
        LightGridStyle5.ColumnHeaderStyle = LightGridColumnHeaderStyle5
        LightGridStyle5.FilterStyle = LightGridFilterStyle5
        LightGridFxRowStyle5.FxForeColor = System.Drawing.Color.LightSlateGray
        LightGridStyle5.FxRowStyle = LightGridFxRowStyle5
        LightGridStyle5.GridHeaderStyle = LightGridHeaderStyle5
        LightGridInsertStyle5.LineColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        LightGridStyle5.InsertStyle = LightGridInsertStyle5
        LightGridStyle5.ListNavigatorStyle = LightGridListNavigatorStyle5
        LightGridStyle5.ListStyle = LightGridListStyle5
        LightGridStyle5.RowHeaderStyle = LightGridRowHeaderStyle5
        LightGridStyle5.StatusRowStyle = LightGridStatusRowStyle5
        LightGridTotalRowStyle5.Width = 90
        LightGridStyle5.TotalRowStyle = LightGridTotalRowStyle5
        Me.DGVSWSubShops.Style = LightGridStyle5
        Me.DGVSWSubShops.TabIndex = 2
        '
        'lblZuweisungSubshop
        '
        Me.lblZuweisungSubshop.BackColor = System.Drawing.Color.Transparent
        Me.lblZuweisungSubshop.ForeColor = System.Drawing.Color.Black
        Me.lblZuweisungSubshop.Location = New System.Drawing.Point(12, 341)
        Me.lblZuweisungSubshop.Name = "lblZuweisungSubshop"
        Me.lblZuweisungSubshop.Size = New System.Drawing.Size(616, 52)
        LabelStyle1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        LabelStyle1.BorderStyle = PureComponents.EntrySet.BorderStyle.RoundedBox
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZuweisungSubshop.Style = LabelStyle1
        Me.lblZuweisungSubshop.TabIndex = 20
        Me.lblZuweisungSubshop.TabStop = False
        Me.lblZuweisungSubshop.Text = "ZuweisungSubShop"
        '
        'txtZuweisungSubShop
        '
        Me.txtZuweisungSubShop.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZuweisungSubShop.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtZuweisungSubShop.Description = Nothing
        Me.txtZuweisungSubShop.HintText = ""
        Me.txtZuweisungSubShop.LeftMark.Style = MarkStyle1
        Me.txtZuweisungSubShop.Location = New System.Drawing.Point(12, 399)
        Me.txtZuweisungSubShop.Name = "txtZuweisungSubShop"
        Me.txtZuweisungSubShop.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtZuweisungSubShop.ScreenTip = ScreenTip1
        Me.txtZuweisungSubShop.Size = New System.Drawing.Size(590, 20)
        Me.txtZuweisungSubShop.StickyLabel = StickyLabel3
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtZuweisungSubShop.Style = EditBoxStyle1
        Me.txtZuweisungSubShop.TabIndex = 21
        '
        'lblHinweis
        '
        Me.lblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(220, 241)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(118, 30)
        LabelStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle2.BorderStyle = PureComponents.EntrySet.BorderStyle.RoundedBox
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle2
        Me.lblHinweis.TabIndex = 23
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "Label1"
        Me.lblHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHinweis.Visible = False
        '
        'cmdAktualisieren
        '
        Me.cmdAktualisieren.Description = Nothing
        Me.cmdAktualisieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAktualisieren.Image = My.Resources.Resources.arrow_refresh_small
        Me.cmdAktualisieren.Location = New System.Drawing.Point(608, 399)
        Me.cmdAktualisieren.Name = "cmdAktualisieren"
        Me.cmdAktualisieren.Size = New System.Drawing.Size(20, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAktualisieren.Style = ButtonStyle1
        Me.cmdAktualisieren.TabIndex = 22
        '
        'cmdconnect
        '
        Me.cmdconnect.Description = Nothing
        Me.cmdconnect.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdconnect.Image = My.Resources.Resources.link
        Me.cmdconnect.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdconnect.Location = New System.Drawing.Point(302, 184)
        Me.cmdconnect.Name = "cmdconnect"
        Me.cmdconnect.Size = New System.Drawing.Size(36, 28)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdconnect.Style = ButtonStyle2
        Me.cmdconnect.TabIndex = 3
        '
        'TimerHinweis
        '
        Me.TimerHinweis.Interval = 1000
        '
        'FrmEinstSyncKategorieSubShop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 507)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.cmdAktualisieren)
        Me.Controls.Add(Me.txtZuweisungSubShop)
        Me.Controls.Add(Me.lblZuweisungSubshop)
        Me.Controls.Add(Me.cmdconnect)
        Me.Controls.Add(Me.DGVSWSubShops)
        Me.Controls.Add(Me.DGVBPHauptKategorien)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "frmEinstSyncKategorieSubShop"
        Me.Text = "Subshop Kategorieeinstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.PicBoxAmpel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVBPHauptKategorien, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVSWSubShops, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblZuweisungSubshop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZuweisungSubShop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAktualisieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdconnect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents DGVBPHauptKategorien As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents DGVSWSubShops As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents PicBoxAmpel As PictureBox
    Friend WithEvents cmdconnect As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdAktualisieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtZuweisungSubShop As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblZuweisungSubshop As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents TimerHinweis As Timer
End Class
