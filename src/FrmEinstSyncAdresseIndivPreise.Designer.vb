<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncAdresseIndivPreise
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
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblLizenzinfo = New PureComponents.EntrySet.Controls.Label()
        Me.chkKundenspezifischePreiseÜbertragen = New PureComponents.EntrySet.Controls.CheckBox()
        Me.LinkLabelShopStore = New System.Windows.Forms.LinkLabel()
        Me.lblPrüfung = New System.Windows.Forms.Label()
        Me.chkNoKundenspezifische0EuroPreise = New PureComponents.EntrySet.Controls.CheckBox()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblLizenzinfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(671, 41)
        Me.PanelOben.TabIndex = 0
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(228, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Kundenspezifische Preise"
        '
        'lblLizenzinfo
        '
        Me.lblLizenzinfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLizenzinfo.BackColor = System.Drawing.Color.Transparent
        Me.lblLizenzinfo.ForeColor = System.Drawing.Color.Black
        Me.lblLizenzinfo.Location = New System.Drawing.Point(12, 153)
        Me.lblLizenzinfo.Name = "lblLizenzinfo"
        Me.lblLizenzinfo.Size = New System.Drawing.Size(611, 22)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLizenzinfo.Style = LabelStyle1
        Me.lblLizenzinfo.TabIndex = 3
        Me.lblLizenzinfo.TabStop = False
        Me.lblLizenzinfo.Text = "Lizenzinfo"
        '
        'chkKundenspezifischePreiseÜbertragen
        '
        Me.chkKundenspezifischePreiseÜbertragen.Description = Nothing
        Me.chkKundenspezifischePreiseÜbertragen.Location = New System.Drawing.Point(27, 181)
        Me.chkKundenspezifischePreiseÜbertragen.Name = "chkKundenspezifischePreiseÜbertragen"
        Me.chkKundenspezifischePreiseÜbertragen.Size = New System.Drawing.Size(243, 23)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkKundenspezifischePreiseÜbertragen.Style = CheckBoxStyle1
        Me.chkKundenspezifischePreiseÜbertragen.TabIndex = 0
        Me.chkKundenspezifischePreiseÜbertragen.Text = "Kundenspezifische Preise übertragen"
        '
        'LinkLabelShopStore
        '
        Me.LinkLabelShopStore.AutoSize = True
        Me.LinkLabelShopStore.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabelShopStore.Location = New System.Drawing.Point(12, 113)
        Me.LinkLabelShopStore.Name = "LinkLabelShopStore"
        Me.LinkLabelShopStore.Size = New System.Drawing.Size(516, 20)
        Me.LinkLabelShopStore.TabIndex = 2
        Me.LinkLabelShopStore.TabStop = True
        Me.LinkLabelShopStore.Text = "http://store.shopware.com/swaguserprice/kundenspezifische-preise.html"
        Me.LinkLabelShopStore.Visible = False
        '
        'lblPrüfung
        '
        Me.lblPrüfung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrüfung.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPrüfung.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrüfung.Location = New System.Drawing.Point(9, 44)
        Me.lblPrüfung.Name = "lblPrüfung"
        Me.lblPrüfung.Size = New System.Drawing.Size(650, 59)
        Me.lblPrüfung.TabIndex = 6
        Me.lblPrüfung.Text = "Prüfung..."
        '
        'chkNoKundenspezifische0EuroPreise
        '
        Me.chkNoKundenspezifische0EuroPreise.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkNoKundenspezifische0EuroPreise.Description = Nothing
        Me.chkNoKundenspezifische0EuroPreise.Location = New System.Drawing.Point(59, 218)
        Me.chkNoKundenspezifische0EuroPreise.Name = "chkNoKundenspezifische0EuroPreise"
        Me.chkNoKundenspezifische0EuroPreise.Size = New System.Drawing.Size(564, 33)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.chkNoKundenspezifische0EuroPreise.Style = CheckBoxStyle2
        Me.chkNoKundenspezifische0EuroPreise.TabIndex = 1
        Me.chkNoKundenspezifische0EuroPreise.Text = "0,- Euro Preise nicht übertragen. (Wenn beim Kunde versehentlich ein kundenspezifi" &
    "scher Preis mit 0,- Euro hinterlegt ist, dann wird der nicht übertragen.)"
        '
        'FrmEinstSyncAdresseIndivPreise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(671, 651)
        Me.Controls.Add(Me.chkNoKundenspezifische0EuroPreise)
        Me.Controls.Add(Me.lblPrüfung)
        Me.Controls.Add(Me.LinkLabelShopStore)
        Me.Controls.Add(Me.chkKundenspezifischePreiseÜbertragen)
        Me.Controls.Add(Me.lblLizenzinfo)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncAdresseIndivPreise"
        Me.Text = "Kundenspezifische Preise"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblLizenzinfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents chkKundenspezifischePreiseÜbertragen As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblLizenzinfo As PureComponents.EntrySet.Controls.Label
    Friend WithEvents LinkLabelShopStore As LinkLabel
    Friend WithEvents lblPrüfung As Label
    Friend WithEvents chkNoKundenspezifische0EuroPreise As PureComponents.EntrySet.Controls.CheckBox
End Class
