<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgPosKorrektur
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstReorgPosKorrektur))
        Dim LightGridImageResources1 As PureComponents.EntrySet.Lists.LightGridImageResources = New PureComponents.EntrySet.Lists.LightGridImageResources()
        Dim LightGridLocalization1 As PureComponents.EntrySet.Lists.LightGridLocalization = New PureComponents.EntrySet.Lists.LightGridLocalization()
        Dim LightGridLocalizationEditorValidation1 As PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation = New PureComponents.EntrySet.Lists.LightGridLocalizationEditorValidation()
        Dim LightGridLocalizationFilterMenu1 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterMenu()
        Dim LightGridLocalizationFilterRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow = New PureComponents.EntrySet.Lists.LightGridLocalizationFilterRow()
        Dim LightGridLocalizationListNavigatorRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow = New PureComponents.EntrySet.Lists.LightGridLocalizationListNavigatorRow()
        Dim LightGridLocalizationTotalRow1 As PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow = New PureComponents.EntrySet.Lists.LightGridLocalizationTotalRow()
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
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.CmdCSVExport = New System.Windows.Forms.Button()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.DGVKorrekturen = New PureComponents.EntrySet.Lists.LightGrid()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.pbarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.PanelRechts = New System.Windows.Forms.Panel()
        Me.PanelUnten = New System.Windows.Forms.Panel()
        Me.TxtBestellposition = New System.Windows.Forms.TextBox()
        Me.LblBestellposition = New System.Windows.Forms.Label()
        Me.CmdAllekorrigieren = New System.Windows.Forms.Button()
        Me.CmdKorrektur = New System.Windows.Forms.Button()
        Me.PanelHinweis = New System.Windows.Forms.Panel()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.DGVKorrekturen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUnten.SuspendLayout()
        Me.PanelHinweis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.CmdCSVExport)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(859, 41)
        Me.PanelOben.TabIndex = 2
        '
        'CmdCSVExport
        '
        Me.CmdCSVExport.Image = CType(resources.GetObject("CmdCSVExport.Image"), System.Drawing.Image)
        Me.CmdCSVExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdCSVExport.Location = New System.Drawing.Point(166, 9)
        Me.CmdCSVExport.Name = "CmdCSVExport"
        Me.CmdCSVExport.Size = New System.Drawing.Size(160, 25)
        Me.CmdCSVExport.TabIndex = 4
        Me.CmdCSVExport.Text = "CSV Export der Tabelle"
        Me.CmdCSVExport.UseVisualStyleBackColor = True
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
        Me.DGVKorrekturen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVKorrekturen.HeaderText = "LightGrid"
        Me.DGVKorrekturen.ImageResources = LightGridImageResources1
        LightGridLocalization1.EditorValidation = LightGridLocalizationEditorValidation1
        LightGridLocalizationFilterMenu1.FxRow = "Fx Row"
        LightGridLocalization1.FilterMenu = LightGridLocalizationFilterMenu1
        LightGridLocalization1.FilterRow = LightGridLocalizationFilterRow1
        LightGridLocalization1.ListNavigatorRow = LightGridLocalizationListNavigatorRow1
        LightGridLocalization1.TotalRow = LightGridLocalizationTotalRow1
        Me.DGVKorrekturen.Localization = LightGridLocalization1
        Me.DGVKorrekturen.Location = New System.Drawing.Point(0, 93)
        Me.DGVKorrekturen.Name = "DGVKorrekturen"
        Me.DGVKorrekturen.SelectionMode = PureComponents.EntrySet.Lists.LightGridSelectionMode.MultiRow
        Me.DGVKorrekturen.ShowFxText = False
        Me.DGVKorrekturen.ShowGridHeader = False
        Me.DGVKorrekturen.ShowInsertRow = False
        Me.DGVKorrekturen.ShowListNavigator = False
        Me.DGVKorrekturen.ShowRowHeader = False
        Me.DGVKorrekturen.ShowStatusRow = False
        Me.DGVKorrekturen.ShowTotalRow = False
        Me.DGVKorrekturen.Size = New System.Drawing.Size(829, 250)
        Me.DGVKorrekturen.StatusRowText = "PureComponents LightGrid Status Row"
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
        Me.DGVKorrekturen.Style = LightGridStyle1
        Me.DGVKorrekturen.TabIndex = 3
        '
        'lblHinweis
        '
        Me.lblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(3, 3)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(823, 42)
        LabelStyle1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LabelStyle1.BorderStyle = PureComponents.EntrySet.BorderStyle.SingleLine
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle1
        Me.lblHinweis.TabIndex = 4
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "lblHinweis"
        '
        'pbarFortschritt
        '
        Me.pbarFortschritt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarFortschritt.Location = New System.Drawing.Point(321, 44)
        Me.pbarFortschritt.Name = "pbarFortschritt"
        Me.pbarFortschritt.Size = New System.Drawing.Size(489, 23)
        Me.pbarFortschritt.TabIndex = 9
        Me.pbarFortschritt.Visible = False
        '
        'PanelRechts
        '
        Me.PanelRechts.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PanelRechts.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelRechts.Location = New System.Drawing.Point(829, 41)
        Me.PanelRechts.Name = "PanelRechts"
        Me.PanelRechts.Size = New System.Drawing.Size(30, 439)
        Me.PanelRechts.TabIndex = 20
        '
        'PanelUnten
        '
        Me.PanelUnten.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PanelUnten.Controls.Add(Me.LblRechtsUnten)
        Me.PanelUnten.Controls.Add(Me.TxtBestellposition)
        Me.PanelUnten.Controls.Add(Me.LblBestellposition)
        Me.PanelUnten.Controls.Add(Me.CmdAllekorrigieren)
        Me.PanelUnten.Controls.Add(Me.CmdKorrektur)
        Me.PanelUnten.Controls.Add(Me.pbarFortschritt)
        Me.PanelUnten.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelUnten.Location = New System.Drawing.Point(0, 343)
        Me.PanelUnten.Name = "PanelUnten"
        Me.PanelUnten.Size = New System.Drawing.Size(829, 137)
        Me.PanelUnten.TabIndex = 21
        '
        'TxtBestellposition
        '
        Me.TxtBestellposition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtBestellposition.Location = New System.Drawing.Point(464, 17)
        Me.TxtBestellposition.Name = "TxtBestellposition"
        Me.TxtBestellposition.Size = New System.Drawing.Size(346, 20)
        Me.TxtBestellposition.TabIndex = 11
        '
        'LblBestellposition
        '
        Me.LblBestellposition.AutoSize = True
        Me.LblBestellposition.Location = New System.Drawing.Point(321, 20)
        Me.LblBestellposition.Name = "LblBestellposition"
        Me.LblBestellposition.Size = New System.Drawing.Size(137, 13)
        Me.LblBestellposition.TabIndex = 10
        Me.LblBestellposition.Text = "ausgewählte Bestellposition"
        '
        'CmdAllekorrigieren
        '
        Me.CmdAllekorrigieren.Location = New System.Drawing.Point(16, 44)
        Me.CmdAllekorrigieren.Name = "CmdAllekorrigieren"
        Me.CmdAllekorrigieren.Size = New System.Drawing.Size(300, 23)
        Me.CmdAllekorrigieren.TabIndex = 1
        Me.CmdAllekorrigieren.Text = "alle, die älter sind als 7 Tage automatisch korrigieren"
        Me.CmdAllekorrigieren.UseVisualStyleBackColor = True
        '
        'CmdKorrektur
        '
        Me.CmdKorrektur.Location = New System.Drawing.Point(15, 15)
        Me.CmdKorrektur.Name = "CmdKorrektur"
        Me.CmdKorrektur.Size = New System.Drawing.Size(300, 23)
        Me.CmdKorrektur.TabIndex = 0
        Me.CmdKorrektur.Text = "Bestellposition als abgeholt markieren"
        Me.CmdKorrektur.UseVisualStyleBackColor = True
        '
        'PanelHinweis
        '
        Me.PanelHinweis.Controls.Add(Me.lblHinweis)
        Me.PanelHinweis.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHinweis.Location = New System.Drawing.Point(0, 41)
        Me.PanelHinweis.Name = "PanelHinweis"
        Me.PanelHinweis.Size = New System.Drawing.Size(829, 52)
        Me.PanelHinweis.TabIndex = 22
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(813, 140)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstReorgPosKorrektur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(859, 480)
        Me.Controls.Add(Me.DGVKorrekturen)
        Me.Controls.Add(Me.PanelHinweis)
        Me.Controls.Add(Me.PanelUnten)
        Me.Controls.Add(Me.PanelRechts)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgPosKorrektur"
        Me.Text = "frmEinstReorgPosKorrektur"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.DGVKorrekturen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUnten.ResumeLayout(False)
        Me.PanelUnten.PerformLayout()
        Me.PanelHinweis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents DGVKorrekturen As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents pbarFortschritt As ProgressBar
    Friend WithEvents PanelRechts As Panel
    Friend WithEvents PanelUnten As Panel
    Friend WithEvents CmdKorrektur As Button
    Friend WithEvents LblBestellposition As Label
    Friend WithEvents CmdAllekorrigieren As Button
    Friend WithEvents TxtBestellposition As TextBox
    Friend WithEvents CmdCSVExport As Button
    Friend WithEvents PanelHinweis As Panel
    Friend WithEvents LblRechtsUnten As Label
End Class
