<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgMySQLSpeedtest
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
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.lblAnzahlDatensätze = New PureComponents.EntrySet.Controls.Label()
        Me.txtAblauf = New System.Windows.Forms.TextBox()
        Me.cmdTestStart = New PureComponents.EntrySet.Controls.Button()
        Me.cmdAbbruch = New PureComponents.EntrySet.Controls.Button()
        Me.lblReferenzgeschwindigkeit = New PureComponents.EntrySet.Controls.Label()
        Me.PBarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.BGWSpeedtest = New System.ComponentModel.BackgroundWorker()
        Me.ComboAnzahlDatensätze = New System.Windows.Forms.ComboBox()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAnzahlDatensätze, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdTestStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbruch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblReferenzgeschwindigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(739, 41)
        Me.PanelOben.TabIndex = 2
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(161, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "MySQL Speedtest"
        '
        'lblHinweis
        '
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(12, 47)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(715, 140)
        LabelStyle1.BorderStyle = PureComponents.EntrySet.BorderStyle.FixedSingle
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle1
        Me.lblHinweis.TabIndex = 3
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "Hinweis"
        '
        'lblAnzahlDatensätze
        '
        Me.lblAnzahlDatensätze.BackColor = System.Drawing.Color.Transparent
        Me.lblAnzahlDatensätze.ForeColor = System.Drawing.Color.Black
        Me.lblAnzahlDatensätze.Location = New System.Drawing.Point(16, 200)
        Me.lblAnzahlDatensätze.Name = "lblAnzahlDatensätze"
        Me.lblAnzahlDatensätze.Size = New System.Drawing.Size(136, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzahlDatensätze.Style = LabelStyle2
        Me.lblAnzahlDatensätze.TabIndex = 5
        Me.lblAnzahlDatensätze.TabStop = False
        Me.lblAnzahlDatensätze.Text = "Anzahl Testdatensätze"
        '
        'txtAblauf
        '
        Me.txtAblauf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtAblauf.Location = New System.Drawing.Point(16, 226)
        Me.txtAblauf.Multiline = True
        Me.txtAblauf.Name = "txtAblauf"
        Me.txtAblauf.ReadOnly = True
        Me.txtAblauf.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAblauf.Size = New System.Drawing.Size(315, 105)
        Me.txtAblauf.TabIndex = 7
        '
        'cmdTestStart
        '
        Me.cmdTestStart.Description = Nothing
        Me.cmdTestStart.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdTestStart.Location = New System.Drawing.Point(337, 200)
        Me.cmdTestStart.Name = "cmdTestStart"
        Me.cmdTestStart.Size = New System.Drawing.Size(100, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestStart.Style = ButtonStyle1
        Me.cmdTestStart.TabIndex = 8
        Me.cmdTestStart.Text = "&Test starten"
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Description = Nothing
        Me.cmdAbbruch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAbbruch.Location = New System.Drawing.Point(478, 200)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(100, 20)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbbruch.Style = ButtonStyle2
        Me.cmdAbbruch.TabIndex = 9
        Me.cmdAbbruch.Text = "&Abbruch"
        '
        'lblReferenzgeschwindigkeit
        '
        Me.lblReferenzgeschwindigkeit.BackColor = System.Drawing.Color.Transparent
        Me.lblReferenzgeschwindigkeit.ForeColor = System.Drawing.Color.Black
        Me.lblReferenzgeschwindigkeit.Location = New System.Drawing.Point(337, 226)
        Me.lblReferenzgeschwindigkeit.Name = "lblReferenzgeschwindigkeit"
        Me.lblReferenzgeschwindigkeit.Size = New System.Drawing.Size(390, 147)
        LabelStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReferenzgeschwindigkeit.Style = LabelStyle3
        Me.lblReferenzgeschwindigkeit.TabIndex = 10
        Me.lblReferenzgeschwindigkeit.TabStop = False
        Me.lblReferenzgeschwindigkeit.Text = "Referenzgeschwindigkeit"
        '
        'PBarFortschritt
        '
        Me.PBarFortschritt.Location = New System.Drawing.Point(604, 200)
        Me.PBarFortschritt.Name = "PBarFortschritt"
        Me.PBarFortschritt.Size = New System.Drawing.Size(123, 20)
        Me.PBarFortschritt.TabIndex = 11
        '
        'BGWSpeedtest
        '
        Me.BGWSpeedtest.WorkerReportsProgress = True
        Me.BGWSpeedtest.WorkerSupportsCancellation = True
        '
        'ComboAnzahlDatensätze
        '
        Me.ComboAnzahlDatensätze.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboAnzahlDatensätze.FormattingEnabled = True
        Me.ComboAnzahlDatensätze.Items.AddRange(New Object() {"250", "500"})
        Me.ComboAnzahlDatensätze.Location = New System.Drawing.Point(158, 200)
        Me.ComboAnzahlDatensätze.Name = "ComboAnzahlDatensätze"
        Me.ComboAnzahlDatensätze.Size = New System.Drawing.Size(72, 21)
        Me.ComboAnzahlDatensätze.TabIndex = 12
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(717, 376)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstReorgMySQLSpeedtest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(739, 427)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.ComboAnzahlDatensätze)
        Me.Controls.Add(Me.PBarFortschritt)
        Me.Controls.Add(Me.lblReferenzgeschwindigkeit)
        Me.Controls.Add(Me.cmdAbbruch)
        Me.Controls.Add(Me.cmdTestStart)
        Me.Controls.Add(Me.txtAblauf)
        Me.Controls.Add(Me.lblAnzahlDatensätze)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgMySQLSpeedtest"
        Me.Text = "frmEinstReorgMySQLSpeedtest"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAnzahlDatensätze, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdTestStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbruch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblReferenzgeschwindigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtAblauf As TextBox
    Friend WithEvents lblAnzahlDatensätze As PureComponents.EntrySet.Controls.Label
    Friend WithEvents BGWSpeedtest As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmdAbbruch As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdTestStart As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblReferenzgeschwindigkeit As PureComponents.EntrySet.Controls.Label
    Friend WithEvents PBarFortschritt As ProgressBar
    Friend WithEvents ComboAnzahlDatensätze As ComboBox
    Friend WithEvents LblRechtsUnten As Label
End Class
