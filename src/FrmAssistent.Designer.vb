<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAssistent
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
        Dim ButtonStyle6 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle4 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle5 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle3 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle3 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle3 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle4 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle4 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle4 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim Mark1 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim Mark2 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim stickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim SpinEditBoxStyle1 As PureComponents.EntrySet.Controls.SpinEditBoxStyle = New PureComponents.EntrySet.Controls.SpinEditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAssistent))
        Me.cmdWeiter = New PureComponents.EntrySet.Controls.Button()
        Me.cmdAbbruch = New PureComponents.EntrySet.Controls.Button()
        Me.cmdWeiterSave = New PureComponents.EntrySet.Controls.Button()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.radButton1 = New PureComponents.EntrySet.Controls.RadioButton()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.radButton2 = New PureComponents.EntrySet.Controls.RadioButton()
        Me.radButton3 = New PureComponents.EntrySet.Controls.RadioButton()
        Me.radButton4 = New PureComponents.EntrySet.Controls.RadioButton()
        Me.txtRadOption = New System.Windows.Forms.TextBox()
        Me.lblComboSelFeld = New PureComponents.EntrySet.Controls.Label()
        Me.nudAnzahl = New PureComponents.EntrySet.Controls.SpinEditBox()
        Me.lblAnzahl = New PureComponents.EntrySet.Controls.Label()
        Me.ComboSelFeld = New System.Windows.Forms.ComboBox()
        CType(Me.cmdWeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbruch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdWeiterSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOben.SuspendLayout()
        CType(Me.radButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radButton2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radButton3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radButton4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblComboSelFeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdWeiter
        '
        Me.cmdWeiter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdWeiter.Description = Nothing
        Me.cmdWeiter.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdWeiter.Image = My.Resources.Resources.CancelButton16
        Me.cmdWeiter.Location = New System.Drawing.Point(420, 354)
        Me.cmdWeiter.Name = "cmdWeiter"
        Me.cmdWeiter.Size = New System.Drawing.Size(139, 30)
        ButtonStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWeiter.Style = ButtonStyle6
        Me.cmdWeiter.TabIndex = 1
        Me.cmdWeiter.Text = "weiter ohne speichern"
        Me.cmdWeiter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAbbruch.Description = Nothing
        Me.cmdAbbruch.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.cmdAbbruch.Image = My.Resources.Resources.abbruch_klein
        Me.cmdAbbruch.Location = New System.Drawing.Point(12, 354)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(139, 30)
        ButtonStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbbruch.Style = ButtonStyle4
        Me.cmdAbbruch.TabIndex = 2
        Me.cmdAbbruch.Text = "Abbruch"
        '
        'cmdWeiterSave
        '
        Me.cmdWeiterSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdWeiterSave.Description = Nothing
        Me.cmdWeiterSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdWeiterSave.Image = My.Resources.Resources.OKButton16
        Me.cmdWeiterSave.Location = New System.Drawing.Point(565, 354)
        Me.cmdWeiterSave.Name = "cmdWeiterSave"
        Me.cmdWeiterSave.Size = New System.Drawing.Size(132, 30)
        ButtonStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdWeiterSave.Style = ButtonStyle5
        Me.cmdWeiterSave.TabIndex = 0
        Me.cmdWeiterSave.Text = "speichern und weiter"
        Me.cmdWeiterSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(709, 41)
        Me.PanelOben.TabIndex = 3
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(88, 16)
        Me.lblHeadline.TabIndex = 0
        Me.lblHeadline.Text = "lblHeadline"
        '
        'radButton1
        '
        Me.radButton1.Description = Nothing
        Me.radButton1.Location = New System.Drawing.Point(12, 145)
        Me.radButton1.Name = "radButton1"
        Me.radButton1.Size = New System.Drawing.Size(685, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.radButton1.Style = CheckBoxStyle1
        Me.radButton1.TabIndex = 4
        Me.radButton1.Text = "RadioOption1"
        '
        'lblHinweis
        '
        Me.lblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(12, 47)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(685, 92)
        LabelStyle6.BorderStyle = PureComponents.EntrySet.BorderStyle.None
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle6
        Me.lblHinweis.TabIndex = 5
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "lblHinweis"
        '
        'radButton2
        '
        Me.radButton2.Description = Nothing
        Me.radButton2.Location = New System.Drawing.Point(12, 171)
        Me.radButton2.Name = "radButton2"
        Me.radButton2.Size = New System.Drawing.Size(685, 20)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.radButton2.Style = CheckBoxStyle2
        Me.radButton2.TabIndex = 6
        Me.radButton2.Text = "RadioOption2"
        '
        'radButton3
        '
        Me.radButton3.Description = Nothing
        Me.radButton3.Location = New System.Drawing.Point(12, 197)
        Me.radButton3.Name = "radButton3"
        Me.radButton3.Size = New System.Drawing.Size(685, 20)
        CheckBoxStyle3.CheckStyle = CheckSignStyle3
        CheckBoxStyle3.LabelStyle = CheckBoxLabelStyle3
        Me.radButton3.Style = CheckBoxStyle3
        Me.radButton3.TabIndex = 7
        Me.radButton3.Text = "RadioOption3"
        '
        'radButton4
        '
        Me.radButton4.Description = Nothing
        Me.radButton4.Location = New System.Drawing.Point(12, 223)
        Me.radButton4.Name = "radButton4"
        Me.radButton4.Size = New System.Drawing.Size(685, 20)
        CheckBoxStyle4.CheckStyle = CheckSignStyle4
        CheckBoxStyle4.LabelStyle = CheckBoxLabelStyle4
        Me.radButton4.Style = CheckBoxStyle4
        Me.radButton4.TabIndex = 8
        Me.radButton4.Text = "RadioOption4"
        '
        'txtRadOption
        '
        Me.txtRadOption.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRadOption.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRadOption.Location = New System.Drawing.Point(320, 357)
        Me.txtRadOption.Name = "txtRadOption"
        Me.txtRadOption.Size = New System.Drawing.Size(48, 20)
        Me.txtRadOption.TabIndex = 9
        '
        'lblComboSelFeld
        '
        Me.lblComboSelFeld.BackColor = System.Drawing.Color.Transparent
        Me.lblComboSelFeld.ForeColor = System.Drawing.Color.Black
        Me.lblComboSelFeld.Location = New System.Drawing.Point(12, 249)
        Me.lblComboSelFeld.Name = "lblComboSelFeld"
        Me.lblComboSelFeld.Size = New System.Drawing.Size(546, 16)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComboSelFeld.Style = LabelStyle1
        Me.lblComboSelFeld.TabIndex = 11
        Me.lblComboSelFeld.TabStop = False
        Me.lblComboSelFeld.Text = "lblComboSelFeld"
        '
        'nudAnzahl
        '
        Me.nudAnzahl.DecimalPlaces = 0
        Me.nudAnzahl.Description = Nothing
        Me.nudAnzahl.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Mark1.Style = MarkStyle1
        Me.nudAnzahl.LeftMark = Mark1
        Me.nudAnzahl.Location = New System.Drawing.Point(12, 319)
        Me.nudAnzahl.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudAnzahl.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudAnzahl.Name = "nudAnzahl"
        Me.nudAnzahl.Prefix = ""
        Mark2.Style = MarkStyle2
        Me.nudAnzahl.RightMark = Mark2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.nudAnzahl.ScreenTip = ScreenTip1
        Me.nudAnzahl.Size = New System.Drawing.Size(71, 20)
        Me.nudAnzahl.StickyLabel = stickyLabel1
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        SpinEditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.nudAnzahl.Style = SpinEditBoxStyle1
        Me.nudAnzahl.Suffix = ""
        Me.nudAnzahl.TabIndex = 12
        Me.nudAnzahl.Text = "0"
        Me.nudAnzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudAnzahl.ThousandsSeparator = False
        Me.nudAnzahl.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblAnzahl
        '
        Me.lblAnzahl.BackColor = System.Drawing.Color.Transparent
        Me.lblAnzahl.ForeColor = System.Drawing.Color.Black
        Me.lblAnzahl.Location = New System.Drawing.Point(12, 297)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(71, 16)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzahl.Style = LabelStyle2
        Me.lblAnzahl.TabIndex = 13
        Me.lblAnzahl.TabStop = False
        Me.lblAnzahl.Text = "lblAnzahl"
        '
        'ComboSelFeld
        '
        Me.ComboSelFeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSelFeld.FormattingEnabled = True
        Me.ComboSelFeld.Location = New System.Drawing.Point(12, 271)
        Me.ComboSelFeld.Name = "ComboSelFeld"
        Me.ComboSelFeld.Size = New System.Drawing.Size(476, 21)
        Me.ComboSelFeld.Sorted = True
        Me.ComboSelFeld.TabIndex = 14
        '
        'FrmAssistent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(709, 396)
        Me.Controls.Add(Me.ComboSelFeld)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Controls.Add(Me.nudAnzahl)
        Me.Controls.Add(Me.lblComboSelFeld)
        Me.Controls.Add(Me.txtRadOption)
        Me.Controls.Add(Me.radButton4)
        Me.Controls.Add(Me.radButton3)
        Me.Controls.Add(Me.radButton2)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.radButton1)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.cmdAbbruch)
        Me.Controls.Add(Me.cmdWeiter)
        Me.Controls.Add(Me.cmdWeiterSave)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAssistent"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einrichtungsassistent"
        Me.TopMost = True
        CType(Me.cmdWeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbruch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdWeiterSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.radButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radButton2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radButton3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radButton4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblComboSelFeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdWeiterSave As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdWeiter As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdAbbruch As PureComponents.EntrySet.Controls.Button
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents radButton1 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents radButton2 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents txtRadOption As System.Windows.Forms.TextBox
    Friend WithEvents radButton4 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents radButton3 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents lblComboSelFeld As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblAnzahl As PureComponents.EntrySet.Controls.Label
    Friend WithEvents nudAnzahl As PureComponents.EntrySet.Controls.SpinEditBox
    Friend WithEvents ComboSelFeld As System.Windows.Forms.ComboBox

End Class
