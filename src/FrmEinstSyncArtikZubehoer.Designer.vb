<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstSyncArtikZubehoer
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
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.comboBPVorschauDemoZubArtikNr = New System.Windows.Forms.ComboBox()
        Me.ComboBPVorschauDemoArtikNr = New System.Windows.Forms.ComboBox()
        Me.lblBPVorschauDemoZubArtikNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblBPVorschauDemoArtikNr = New PureComponents.EntrySet.Controls.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblVorschauZubehör = New PureComponents.EntrySet.Controls.Label()
        Me.lblArtikZubehoerUebernehmen = New PureComponents.EntrySet.Controls.Label()
        Me.txtArtikZubehoerUebernehmen = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdLL_FX_Zubehoer = New PureComponents.EntrySet.Controls.Button()
        Me.chkNoSyncReference = New PureComponents.EntrySet.Controls.CheckBox()
        Me.Timer_VorschauDemoNr = New System.Windows.Forms.Timer(Me.components)
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPVorschauDemoZubArtikNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblVorschauZubehör, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikZubehoerUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtikZubehoerUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_Zubehoer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.comboBPVorschauDemoZubArtikNr)
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoZubArtikNr)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.Label1)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(722, 41)
        Me.PanelOben.TabIndex = 0
        '
        'comboBPVorschauDemoZubArtikNr
        '
        Me.comboBPVorschauDemoZubArtikNr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBPVorschauDemoZubArtikNr.FormattingEnabled = True
        Me.comboBPVorschauDemoZubArtikNr.Location = New System.Drawing.Point(510, 12)
        Me.comboBPVorschauDemoZubArtikNr.Name = "comboBPVorschauDemoZubArtikNr"
        Me.comboBPVorschauDemoZubArtikNr.Size = New System.Drawing.Size(133, 21)
        Me.comboBPVorschauDemoZubArtikNr.Sorted = True
        Me.comboBPVorschauDemoZubArtikNr.TabIndex = 6
        '
        'ComboBPVorschauDemoArtikNr
        '
        Me.ComboBPVorschauDemoArtikNr.FormattingEnabled = True
        Me.ComboBPVorschauDemoArtikNr.Location = New System.Drawing.Point(228, 10)
        Me.ComboBPVorschauDemoArtikNr.Name = "ComboBPVorschauDemoArtikNr"
        Me.ComboBPVorschauDemoArtikNr.Size = New System.Drawing.Size(209, 21)
        Me.ComboBPVorschauDemoArtikNr.Sorted = True
        Me.ComboBPVorschauDemoArtikNr.TabIndex = 6
        '
        'lblBPVorschauDemoZubArtikNr
        '
        Me.lblBPVorschauDemoZubArtikNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoZubArtikNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoZubArtikNr.Location = New System.Drawing.Point(443, 13)
        Me.lblBPVorschauDemoZubArtikNr.Name = "lblBPVorschauDemoZubArtikNr"
        Me.lblBPVorschauDemoZubArtikNr.Size = New System.Drawing.Size(61, 17)
        LabelStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoZubArtikNr.Style = LabelStyle1
        Me.lblBPVorschauDemoZubArtikNr.TabIndex = 1
        Me.lblBPVorschauDemoZubArtikNr.TabStop = False
        Me.lblBPVorschauDemoZubArtikNr.Text = "ZubArtnr"
        '
        'lblBPVorschauDemoArtikNr
        '
        Me.lblBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoArtikNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoArtikNr.Location = New System.Drawing.Point(101, 12)
        Me.lblBPVorschauDemoArtikNr.Name = "lblBPVorschauDemoArtikNr"
        Me.lblBPVorschauDemoArtikNr.Size = New System.Drawing.Size(121, 17)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoArtikNr.Style = LabelStyle2
        Me.lblBPVorschauDemoArtikNr.TabIndex = 1
        Me.lblBPVorschauDemoArtikNr.TabStop = False
        Me.lblBPVorschauDemoArtikNr.Text = "Vorschaudaten: ArtNr"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Zubehör"
        '
        'lblVorschauZubehör
        '
        Me.lblVorschauZubehör.BackColor = System.Drawing.Color.Transparent
        Me.lblVorschauZubehör.ForeColor = System.Drawing.Color.Black
        Me.lblVorschauZubehör.Location = New System.Drawing.Point(16, 171)
        Me.lblVorschauZubehör.Name = "lblVorschauZubehör"
        Me.lblVorschauZubehör.Size = New System.Drawing.Size(466, 23)
        LabelStyle3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LabelStyle3.BorderStyle = PureComponents.EntrySet.BorderStyle.Thin
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorschauZubehör.Style = LabelStyle3
        Me.lblVorschauZubehör.TabIndex = 1
        Me.lblVorschauZubehör.TabStop = False
        Me.lblVorschauZubehör.Text = "Vorschau Zubehör"
        '
        'lblArtikZubehoerUebernehmen
        '
        Me.lblArtikZubehoerUebernehmen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArtikZubehoerUebernehmen.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikZubehoerUebernehmen.ForeColor = System.Drawing.Color.Black
        Me.lblArtikZubehoerUebernehmen.Location = New System.Drawing.Point(16, 73)
        Me.lblArtikZubehoerUebernehmen.Name = "lblArtikZubehoerUebernehmen"
        Me.lblArtikZubehoerUebernehmen.Size = New System.Drawing.Size(694, 66)
        LabelStyle4.BorderStyle = PureComponents.EntrySet.BorderStyle.Thin
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikZubehoerUebernehmen.Style = LabelStyle4
        Me.lblArtikZubehoerUebernehmen.TabIndex = 2
        Me.lblArtikZubehoerUebernehmen.TabStop = False
        Me.lblArtikZubehoerUebernehmen.Text = "Zubehör übernehmen wenn... "
        '
        'txtArtikZubehoerUebernehmen
        '
        Me.txtArtikZubehoerUebernehmen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtikZubehoerUebernehmen.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtArtikZubehoerUebernehmen.Description = Nothing
        Me.txtArtikZubehoerUebernehmen.HintText = ""
        Me.txtArtikZubehoerUebernehmen.LeftMark.Style = MarkStyle1
        Me.txtArtikZubehoerUebernehmen.Location = New System.Drawing.Point(16, 145)
        Me.txtArtikZubehoerUebernehmen.Name = "txtArtikZubehoerUebernehmen"
        Me.txtArtikZubehoerUebernehmen.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtArtikZubehoerUebernehmen.ScreenTip = ScreenTip1
        Me.txtArtikZubehoerUebernehmen.Size = New System.Drawing.Size(466, 20)
        Me.txtArtikZubehoerUebernehmen.StickyLabel = StickyLabel1
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtArtikZubehoerUebernehmen.Style = EditBoxStyle1
        Me.txtArtikZubehoerUebernehmen.TabIndex = 3
        '
        'cmdLL_FX_Zubehoer
        '
        Me.cmdLL_FX_Zubehoer.Description = Nothing
        Me.cmdLL_FX_Zubehoer.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_Zubehoer.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX_Zubehoer.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_Zubehoer.Location = New System.Drawing.Point(488, 145)
        Me.cmdLL_FX_Zubehoer.Name = "cmdLL_FX_Zubehoer"
        Me.cmdLL_FX_Zubehoer.Size = New System.Drawing.Size(52, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_Zubehoer.Style = ButtonStyle1
        Me.cmdLL_FX_Zubehoer.TabIndex = 4
        '
        'chkNoSyncReference
        '
        Me.chkNoSyncReference.Description = Nothing
        Me.chkNoSyncReference.Location = New System.Drawing.Point(16, 47)
        Me.chkNoSyncReference.Name = "chkNoSyncReference"
        Me.chkNoSyncReference.Size = New System.Drawing.Size(300, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkNoSyncReference.Style = CheckBoxStyle1
        Me.chkNoSyncReference.TabIndex = 5
        Me.chkNoSyncReference.Text = "Niemals Zubehör synchronisieren"
        '
        'Timer_VorschauDemoNr
        '
        Me.Timer_VorschauDemoNr.Interval = 300
        '
        'FrmEinstSyncArtikZubehoer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 507)
        Me.Controls.Add(Me.chkNoSyncReference)
        Me.Controls.Add(Me.cmdLL_FX_Zubehoer)
        Me.Controls.Add(Me.txtArtikZubehoerUebernehmen)
        Me.Controls.Add(Me.lblArtikZubehoerUebernehmen)
        Me.Controls.Add(Me.lblVorschauZubehör)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncArtikZubehoer"
        Me.Text = "Zubehör"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPVorschauDemoZubArtikNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblVorschauZubehör, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikZubehoerUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtikZubehoerUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_Zubehoer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBPVorschauDemoArtikNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBPVorschauDemoZubArtikNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblArtikZubehoerUebernehmen As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblVorschauZubehör As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdLL_FX_Zubehoer As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtArtikZubehoerUebernehmen As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents Timer_VorschauDemoNr As System.Windows.Forms.Timer
    Friend WithEvents chkNoSyncReference As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents comboBPVorschauDemoZubArtikNr As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBPVorschauDemoArtikNr As System.Windows.Forms.ComboBox

End Class
