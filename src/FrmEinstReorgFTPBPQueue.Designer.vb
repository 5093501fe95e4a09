<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgFTPBPQueue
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

    'Wird vom Windows Form-Designer benötigt
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstReorgFTPBPQueue))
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
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.CmdCSVExport = New System.Windows.Forms.Button()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.DGVKorrekturen = New PureComponents.EntrySet.Lists.LightGrid()
        Me.pbarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.PanelUnten = New System.Windows.Forms.Panel()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.TxtFTPID = New System.Windows.Forms.TextBox()
        Me.LblFTPDaten = New System.Windows.Forms.Label()
        Me.CmdKorrektur = New System.Windows.Forms.Button()
        Me.CmdAllekorrigieren = New System.Windows.Forms.Button()
        Me.PanelHinweis = New System.Windows.Forms.Panel()
        Me.LblHinweis = New System.Windows.Forms.Label()
        Me.PanelRechts = New System.Windows.Forms.Panel()
        Me.CmdShopIDZuweisung = New System.Windows.Forms.Button()
        Me.PanelOben.SuspendLayout()
        CType(Me.DGVKorrekturen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelUnten.SuspendLayout()
        Me.PanelHinweis.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.SteelBlue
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
        Me.CmdCSVExport.Location = New System.Drawing.Point(444, 4)
        Me.CmdCSVExport.Name = "CmdCSVExport"
        Me.CmdCSVExport.Size = New System.Drawing.Size(154, 29)
        Me.CmdCSVExport.TabIndex = 17
        Me.CmdCSVExport.Text = "CSV Export der Tabelle"
        Me.CmdCSVExport.UseVisualStyleBackColor = True
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.SteelBlue
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.ForeColor = System.Drawing.Color.White
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(286, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Medien Warteschlange Korrektur"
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
        Me.DGVKorrekturen.Location = New System.Drawing.Point(0, 100)
        Me.DGVKorrekturen.Name = "DGVKorrekturen"
        Me.DGVKorrekturen.SelectionMode = CType(3, PureComponents.EntrySet.Lists.LightGridSelectionMode)
        Me.DGVKorrekturen.ShowFxText = False
        Me.DGVKorrekturen.ShowGridHeader = False
        Me.DGVKorrekturen.ShowInsertRow = False
        Me.DGVKorrekturen.ShowListNavigator = False
        Me.DGVKorrekturen.ShowRowHeader = False
        Me.DGVKorrekturen.ShowStatusRow = False
        Me.DGVKorrekturen.ShowTotalRow = False
        Me.DGVKorrekturen.Size = New System.Drawing.Size(809, 226)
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
        'pbarFortschritt
        '
        Me.pbarFortschritt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarFortschritt.Location = New System.Drawing.Point(321, 48)
        Me.pbarFortschritt.Name = "pbarFortschritt"
        Me.pbarFortschritt.Size = New System.Drawing.Size(489, 20)
        Me.pbarFortschritt.TabIndex = 15
        Me.pbarFortschritt.Visible = False
        '
        'PanelUnten
        '
        Me.PanelUnten.Controls.Add(Me.LblRechtsUnten)
        Me.PanelUnten.Controls.Add(Me.TxtFTPID)
        Me.PanelUnten.Controls.Add(Me.LblFTPDaten)
        Me.PanelUnten.Controls.Add(Me.CmdKorrektur)
        Me.PanelUnten.Controls.Add(Me.pbarFortschritt)
        Me.PanelUnten.Controls.Add(Me.CmdAllekorrigieren)
        Me.PanelUnten.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelUnten.Location = New System.Drawing.Point(0, 326)
        Me.PanelUnten.Name = "PanelUnten"
        Me.PanelUnten.Size = New System.Drawing.Size(859, 154)
        Me.PanelUnten.TabIndex = 16
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(799, 71)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'TxtFTPID
        '
        Me.TxtFTPID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFTPID.Location = New System.Drawing.Point(446, 9)
        Me.TxtFTPID.Name = "TxtFTPID"
        Me.TxtFTPID.Size = New System.Drawing.Size(364, 20)
        Me.TxtFTPID.TabIndex = 17
        '
        'LblFTPDaten
        '
        Me.LblFTPDaten.AutoSize = True
        Me.LblFTPDaten.Location = New System.Drawing.Point(318, 12)
        Me.LblFTPDaten.Name = "LblFTPDaten"
        Me.LblFTPDaten.Size = New System.Drawing.Size(105, 13)
        Me.LblFTPDaten.TabIndex = 16
        Me.LblFTPDaten.Text = "ausgewählte Medien"
        '
        'CmdKorrektur
        '
        Me.CmdKorrektur.Location = New System.Drawing.Point(12, 3)
        Me.CmdKorrektur.Name = "CmdKorrektur"
        Me.CmdKorrektur.Size = New System.Drawing.Size(300, 30)
        Me.CmdKorrektur.TabIndex = 1
        Me.CmdKorrektur.Text = "ausgewählte Medien Daten aus Warteschlange löschen"
        Me.CmdKorrektur.UseVisualStyleBackColor = True
        '
        'CmdAllekorrigieren
        '
        Me.CmdAllekorrigieren.Location = New System.Drawing.Point(12, 39)
        Me.CmdAllekorrigieren.Name = "CmdAllekorrigieren"
        Me.CmdAllekorrigieren.Size = New System.Drawing.Size(300, 30)
        Me.CmdAllekorrigieren.TabIndex = 0
        Me.CmdAllekorrigieren.Text = "komplette Medien Warteschlange leeren"
        Me.CmdAllekorrigieren.UseVisualStyleBackColor = True
        '
        'PanelHinweis
        '
        Me.PanelHinweis.Controls.Add(Me.CmdShopIDZuweisung)
        Me.PanelHinweis.Controls.Add(Me.LblHinweis)
        Me.PanelHinweis.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHinweis.Location = New System.Drawing.Point(0, 41)
        Me.PanelHinweis.Name = "PanelHinweis"
        Me.PanelHinweis.Size = New System.Drawing.Size(859, 59)
        Me.PanelHinweis.TabIndex = 17
        '
        'LblHinweis
        '
        Me.LblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblHinweis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblHinweis.Location = New System.Drawing.Point(12, 12)
        Me.LblHinweis.Name = "LblHinweis"
        Me.LblHinweis.Size = New System.Drawing.Size(586, 44)
        Me.LblHinweis.TabIndex = 5
        Me.LblHinweis.Text = "LblHinweis"
        '
        'PanelRechts
        '
        Me.PanelRechts.BackColor = System.Drawing.Color.LightSteelBlue
        Me.PanelRechts.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelRechts.Location = New System.Drawing.Point(809, 100)
        Me.PanelRechts.Name = "PanelRechts"
        Me.PanelRechts.Size = New System.Drawing.Size(50, 226)
        Me.PanelRechts.TabIndex = 18
        '
        'CmdShopIDZuweisung
        '
        Me.CmdShopIDZuweisung.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdShopIDZuweisung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CmdShopIDZuweisung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdShopIDZuweisung.Location = New System.Drawing.Point(604, 12)
        Me.CmdShopIDZuweisung.Name = "CmdShopIDZuweisung"
        Me.CmdShopIDZuweisung.Size = New System.Drawing.Size(205, 44)
        Me.CmdShopIDZuweisung.TabIndex = 6
        Me.CmdShopIDZuweisung.Text = "ShopID fehlt --> Zuweisung"
        Me.CmdShopIDZuweisung.UseVisualStyleBackColor = False
        Me.CmdShopIDZuweisung.Visible = False
        '
        'FrmEinstReorgFTPBPQueue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(859, 480)
        Me.Controls.Add(Me.DGVKorrekturen)
        Me.Controls.Add(Me.PanelRechts)
        Me.Controls.Add(Me.PanelHinweis)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.PanelUnten)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmEinstReorgFTPBPQueue"
        Me.Text = "FrmEinstReorgFTPBPQueue"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.DGVKorrekturen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelUnten.ResumeLayout(False)
        Me.PanelUnten.PerformLayout()
        Me.PanelHinweis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents DGVKorrekturen As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents pbarFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelUnten As System.Windows.Forms.Panel
    Friend WithEvents CmdCSVExport As System.Windows.Forms.Button
    Friend WithEvents TxtFTPID As TextBox
    Friend WithEvents LblFTPDaten As Label
    Friend WithEvents CmdKorrektur As Button
    Friend WithEvents CmdAllekorrigieren As Button
    Friend WithEvents PanelHinweis As Panel
    Friend WithEvents LblHinweis As Label
    Friend WithEvents PanelRechts As Panel
    Friend WithEvents LblRechtsUnten As Label
    Friend WithEvents CmdShopIDZuweisung As Button
End Class
