<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncArtikCross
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
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.ComboBPVorschauDemoArtikNr = New System.Windows.Forms.ComboBox()
        Me.lblBPVorschauDemoArtikNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblArtikReferenzUebernehmen = New PureComponents.EntrySet.Controls.Label()
        Me.txtArtikReferenz = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblVorschauReferenz = New PureComponents.EntrySet.Controls.Label()
        Me.cmdLL_FX = New PureComponents.EntrySet.Controls.Button()
        Me.chkNoSyncCrossSelling = New PureComponents.EntrySet.Controls.CheckBox()
        Me.Timer_VorschauDemoNr = New System.Windows.Forms.Timer(Me.components)
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikReferenzUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtikReferenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVorschauReferenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ComboBPVorschauDemoArtikNr.Location = New System.Drawing.Point(353, 9)
        Me.ComboBPVorschauDemoArtikNr.Name = "ComboBPVorschauDemoArtikNr"
        Me.ComboBPVorschauDemoArtikNr.Size = New System.Drawing.Size(212, 21)
        Me.ComboBPVorschauDemoArtikNr.Sorted = True
        Me.ComboBPVorschauDemoArtikNr.TabIndex = 11
        '
        'lblBPVorschauDemoArtikNr
        '
        Me.lblBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoArtikNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoArtikNr.Location = New System.Drawing.Point(226, 9)
        Me.lblBPVorschauDemoArtikNr.Name = "lblBPVorschauDemoArtikNr"
        Me.lblBPVorschauDemoArtikNr.Size = New System.Drawing.Size(121, 17)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoArtikNr.Style = LabelStyle1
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
        Me.lblHeadline.Size = New System.Drawing.Size(138, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "ähnliche Artikel"
        '
        'lblArtikReferenzUebernehmen
        '
        Me.lblArtikReferenzUebernehmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArtikReferenzUebernehmen.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikReferenzUebernehmen.ForeColor = System.Drawing.Color.Black
        Me.lblArtikReferenzUebernehmen.Location = New System.Drawing.Point(12, 73)
        Me.lblArtikReferenzUebernehmen.Name = "lblArtikReferenzUebernehmen"
        Me.lblArtikReferenzUebernehmen.Size = New System.Drawing.Size(694, 160)
        LabelStyle2.BorderStyle = PureComponents.EntrySet.BorderStyle.[Single]
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikReferenzUebernehmen.Style = LabelStyle2
        Me.lblArtikReferenzUebernehmen.TabIndex = 5
        Me.lblArtikReferenzUebernehmen.TabStop = False
        Me.lblArtikReferenzUebernehmen.Text = "Referenz übernehmen wenn..."
        '
        'txtArtikReferenz
        '
        Me.txtArtikReferenz.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtikReferenz.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtArtikReferenz.Description = Nothing
        Me.txtArtikReferenz.HintText = ""
        Me.txtArtikReferenz.LeftMark.Style = MarkStyle1
        Me.txtArtikReferenz.Location = New System.Drawing.Point(12, 239)
        Me.txtArtikReferenz.Name = "txtArtikReferenz"
        Me.txtArtikReferenz.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtArtikReferenz.ScreenTip = ScreenTip1
        Me.txtArtikReferenz.Size = New System.Drawing.Size(466, 20)
        Me.txtArtikReferenz.StickyLabel = StickyLabel1
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtArtikReferenz.Style = EditBoxStyle1
        Me.txtArtikReferenz.TabIndex = 7
        '
        'lblVorschauReferenz
        '
        Me.lblVorschauReferenz.BackColor = System.Drawing.Color.Transparent
        Me.lblVorschauReferenz.ForeColor = System.Drawing.Color.Black
        Me.lblVorschauReferenz.Location = New System.Drawing.Point(12, 265)
        Me.lblVorschauReferenz.Name = "lblVorschauReferenz"
        Me.lblVorschauReferenz.Size = New System.Drawing.Size(466, 23)
        LabelStyle3.BorderColor = System.Drawing.Color.Black
        LabelStyle3.BorderStyle = PureComponents.EntrySet.BorderStyle.[Single]
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorschauReferenz.Style = LabelStyle3
        Me.lblVorschauReferenz.TabIndex = 9
        Me.lblVorschauReferenz.TabStop = False
        Me.lblVorschauReferenz.Text = "Vorschau"
        '
        'cmdLL_FX
        '
        Me.cmdLL_FX.Description = Nothing
        Me.cmdLL_FX.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX.Location = New System.Drawing.Point(484, 239)
        Me.cmdLL_FX.Name = "cmdLL_FX"
        Me.cmdLL_FX.Size = New System.Drawing.Size(52, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX.Style = ButtonStyle1
        Me.cmdLL_FX.TabIndex = 8
        '
        'chkNoSyncCrossSelling
        '
        Me.chkNoSyncCrossSelling.Description = Nothing
        Me.chkNoSyncCrossSelling.Location = New System.Drawing.Point(12, 47)
        Me.chkNoSyncCrossSelling.Name = "chkNoSyncCrossSelling"
        Me.chkNoSyncCrossSelling.Size = New System.Drawing.Size(300, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkNoSyncCrossSelling.Style = CheckBoxStyle1
        Me.chkNoSyncCrossSelling.TabIndex = 10
        Me.chkNoSyncCrossSelling.Text = "Niemals ähnliche Artikel synchronisieren"
        '
        'Timer_VorschauDemoNr
        '
        Me.Timer_VorschauDemoNr.Interval = 300
        '
        'FrmEinstSyncArtikCross
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 507)
        Me.Controls.Add(Me.chkNoSyncCrossSelling)
        Me.Controls.Add(Me.lblVorschauReferenz)
        Me.Controls.Add(Me.cmdLL_FX)
        Me.Controls.Add(Me.txtArtikReferenz)
        Me.Controls.Add(Me.lblArtikReferenzUebernehmen)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncArtikCross"
        Me.ShowIcon = False
        Me.Text = "ähnliche Artikel"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikReferenzUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtikReferenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVorschauReferenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblBPVorschauDemoArtikNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblArtikReferenzUebernehmen As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblVorschauReferenz As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdLL_FX As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtArtikReferenz As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents Timer_VorschauDemoNr As Timer
    Friend WithEvents chkNoSyncCrossSelling As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents ComboBPVorschauDemoArtikNr As ComboBox
End Class
