<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstSyncKategorieAllgemein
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
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle3 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstSyncKategorieAllgemein))
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblBPARTKATSelFeld_SCSWWSHOPID = New PureComponents.EntrySet.Controls.Label()
        Me.txtBPARTKATSelFeld_SCSWWSHOPID = New System.Windows.Forms.TextBox()
        Me.chkNoSyncSeoCategories = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblNoSyncSeoCategories = New PureComponents.EntrySet.Controls.Label()
        Me.ComboBPARTKATSelFeld_SCSWWSHOPID = New System.Windows.Forms.ComboBox()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPARTKATSelFeld_SCSWWSHOPID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNoSyncSeoCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(722, 41)
        Me.PanelOben.TabIndex = 0
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(352, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Allgemeine Artikelkategorieeinstellungen"
        '
        'lblBPARTKATSelFeld_SCSWWSHOPID
        '
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.BackColor = System.Drawing.Color.Transparent
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.ForeColor = System.Drawing.Color.Black
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(16, 47)
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.Name = "lblBPARTKATSelFeld_SCSWWSHOPID"
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(487, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.Style = LabelStyle2
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.TabIndex = 12
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.TabStop = False
        Me.lblBPARTKATSelFeld_SCSWWSHOPID.Text = "Selektionsfeld der Artikelkategorie, in dem die Shopware ID steht"
        '
        'txtBPARTKATSelFeld_SCSWWSHOPID
        '
        Me.txtBPARTKATSelFeld_SCSWWSHOPID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBPARTKATSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(409, 73)
        Me.txtBPARTKATSelFeld_SCSWWSHOPID.Name = "txtBPARTKATSelFeld_SCSWWSHOPID"
        Me.txtBPARTKATSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(77, 20)
        Me.txtBPARTKATSelFeld_SCSWWSHOPID.TabIndex = 14
        '
        'chkNoSyncSeoCategories
        '
        Me.chkNoSyncSeoCategories.Description = Nothing
        Me.chkNoSyncSeoCategories.Location = New System.Drawing.Point(16, 98)
        Me.chkNoSyncSeoCategories.Name = "chkNoSyncSeoCategories"
        Me.chkNoSyncSeoCategories.Size = New System.Drawing.Size(470, 20)
        CheckBoxStyle3.CheckStyle = CheckSignStyle1
        CheckBoxStyle3.LabelStyle = CheckBoxLabelStyle2
        Me.chkNoSyncSeoCategories.Style = CheckBoxStyle3
        Me.chkNoSyncSeoCategories.TabIndex = 15
        Me.chkNoSyncSeoCategories.Text = "niemals SEO Kategorieeinträge beim Artikel setzen"
        '
        'lblNoSyncSeoCategories
        '
        Me.lblNoSyncSeoCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNoSyncSeoCategories.BackColor = System.Drawing.Color.Transparent
        Me.lblNoSyncSeoCategories.ForeColor = System.Drawing.Color.Black
        Me.lblNoSyncSeoCategories.Location = New System.Drawing.Point(32, 124)
        Me.lblNoSyncSeoCategories.Name = "lblNoSyncSeoCategories"
        Me.lblNoSyncSeoCategories.Size = New System.Drawing.Size(575, 75)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoSyncSeoCategories.Style = LabelStyle3
        Me.lblNoSyncSeoCategories.TabIndex = 16
        Me.lblNoSyncSeoCategories.TabStop = False
        Me.lblNoSyncSeoCategories.Text = resources.GetString("lblNoSyncSeoCategories.Text")
        '
        'ComboBPARTKATSelFeld_SCSWWSHOPID
        '
        Me.ComboBPARTKATSelFeld_SCSWWSHOPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBPARTKATSelFeld_SCSWWSHOPID.FormattingEnabled = True
        Me.ComboBPARTKATSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(16, 73)
        Me.ComboBPARTKATSelFeld_SCSWWSHOPID.Name = "ComboBPARTKATSelFeld_SCSWWSHOPID"
        Me.ComboBPARTKATSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(387, 21)
        Me.ComboBPARTKATSelFeld_SCSWWSHOPID.TabIndex = 17
        Me.ComboBPARTKATSelFeld_SCSWWSHOPID.Tag = "indirekt"
        '
        'FrmEinstSyncKategorieAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 507)
        Me.Controls.Add(Me.ComboBPARTKATSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.lblNoSyncSeoCategories)
        Me.Controls.Add(Me.chkNoSyncSeoCategories)
        Me.Controls.Add(Me.txtBPARTKATSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.lblBPARTKATSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncKategorieAllgemein"
        Me.Text = "Allgemeine Artikelkategorieeinstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPARTKATSelFeld_SCSWWSHOPID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNoSyncSeoCategories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblBPARTKATSelFeld_SCSWWSHOPID As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtBPARTKATSelFeld_SCSWWSHOPID As TextBox
    Friend WithEvents chkNoSyncSeoCategories As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblNoSyncSeoCategories As PureComponents.EntrySet.Controls.Label
    Friend WithEvents ComboBPARTKATSelFeld_SCSWWSHOPID As ComboBox
End Class
