<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncHerstellerAllgemein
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
        Dim LabelStyle13 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle14 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle15 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID = New PureComponents.EntrySet.Controls.Label()
        Me.txtBPHSTADRSelFeld_SCSWWSHOPID = New System.Windows.Forms.TextBox()
        Me.lblBPHstStdAdrNr = New PureComponents.EntrySet.Controls.Label()
        Me.txtBPHstStdAdrNr = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblStandardHersteller = New PureComponents.EntrySet.Controls.Label()
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID = New System.Windows.Forms.ComboBox()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPHstAdrSelFeld_SCSWWSHOPID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPHstStdAdrNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBPHstStdAdrNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStandardHersteller, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblHeadline.Size = New System.Drawing.Size(304, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Allgemeine Herstellereinstellungen"
        '
        'lblBPHstAdrSelFeld_SCSWWSHOPID
        '
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.BackColor = System.Drawing.Color.Transparent
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.ForeColor = System.Drawing.Color.Black
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(16, 47)
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.Name = "lblBPHstAdrSelFeld_SCSWWSHOPID"
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(487, 20)
        LabelStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.Style = LabelStyle13
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.TabIndex = 12
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.TabStop = False
        Me.lblBPHstAdrSelFeld_SCSWWSHOPID.Text = "Selektionsfeld der Adresse, in dem die Shopware ID des Herstellers steht (SCSWWSH" &
    "OPID)"
        '
        'txtBPHSTADRSelFeld_SCSWWSHOPID
        '
        Me.txtBPHSTADRSelFeld_SCSWWSHOPID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBPHSTADRSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(409, 73)
        Me.txtBPHSTADRSelFeld_SCSWWSHOPID.Name = "txtBPHSTADRSelFeld_SCSWWSHOPID"
        Me.txtBPHSTADRSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(77, 20)
        Me.txtBPHSTADRSelFeld_SCSWWSHOPID.TabIndex = 14
        '
        'lblBPHstStdAdrNr
        '
        Me.lblBPHstStdAdrNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPHstStdAdrNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPHstStdAdrNr.Location = New System.Drawing.Point(16, 117)
        Me.lblBPHstStdAdrNr.Name = "lblBPHstStdAdrNr"
        Me.lblBPHstStdAdrNr.Size = New System.Drawing.Size(387, 46)
        LabelStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPHstStdAdrNr.Style = LabelStyle14
        Me.lblBPHstStdAdrNr.TabIndex = 15
        Me.lblBPHstStdAdrNr.TabStop = False
        Me.lblBPHstStdAdrNr.Text = "Standard Herstelleradressnummer, falls keine oder eine ungültige Nummer beim Arti" &
    "kel hinterlegt ist. Das ist normalerweise die Nummer des eigenen Betriebes."
        Me.lblBPHstStdAdrNr.Visible = False
        '
        'txtBPHstStdAdrNr
        '
        Me.txtBPHstStdAdrNr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBPHstStdAdrNr.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBPHstStdAdrNr.Description = Nothing
        Me.txtBPHstStdAdrNr.HintText = ""
        Me.txtBPHstStdAdrNr.LeftMark.Style = MarkStyle3
        Me.txtBPHstStdAdrNr.Location = New System.Drawing.Point(16, 169)
        Me.txtBPHstStdAdrNr.Name = "txtBPHstStdAdrNr"
        Me.txtBPHstStdAdrNr.RightMark.Style = MarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtBPHstStdAdrNr.ScreenTip = ScreenTip2
        Me.txtBPHstStdAdrNr.Size = New System.Drawing.Size(103, 20)
        Me.txtBPHstStdAdrNr.StickyLabel = StickyLabel2
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.txtBPHstStdAdrNr.Style = EditBoxStyle2
        Me.txtBPHstStdAdrNr.TabIndex = 16
        Me.txtBPHstStdAdrNr.Visible = False
        '
        'lblStandardHersteller
        '
        Me.lblStandardHersteller.BackColor = System.Drawing.Color.Transparent
        Me.lblStandardHersteller.ForeColor = System.Drawing.Color.Black
        Me.lblStandardHersteller.Location = New System.Drawing.Point(125, 169)
        Me.lblStandardHersteller.Name = "lblStandardHersteller"
        Me.lblStandardHersteller.Size = New System.Drawing.Size(278, 20)
        LabelStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStandardHersteller.Style = LabelStyle15
        Me.lblStandardHersteller.TabIndex = 17
        Me.lblStandardHersteller.TabStop = False
        Me.lblStandardHersteller.Text = "Standard-Hersteller"
        Me.lblStandardHersteller.Visible = False
        '
        'ComboBPHSTADRSelFeld_SCSWWSHOPID
        '
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID.FormattingEnabled = True
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(16, 72)
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID.Name = "ComboBPHSTADRSelFeld_SCSWWSHOPID"
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(387, 21)
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID.Sorted = True
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID.TabIndex = 18
        Me.ComboBPHSTADRSelFeld_SCSWWSHOPID.Tag = "indirekt"
        '
        'FrmEinstSyncHerstellerAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 507)
        Me.Controls.Add(Me.ComboBPHSTADRSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.lblStandardHersteller)
        Me.Controls.Add(Me.txtBPHstStdAdrNr)
        Me.Controls.Add(Me.lblBPHstStdAdrNr)
        Me.Controls.Add(Me.txtBPHSTADRSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.lblBPHstAdrSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncHerstellerAllgemein"
        Me.Text = "Allgemeine Herstellereinstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPHstAdrSelFeld_SCSWWSHOPID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPHstStdAdrNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBPHstStdAdrNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStandardHersteller, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblBPHstAdrSelFeld_SCSWWSHOPID As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtBPHSTADRSelFeld_SCSWWSHOPID As TextBox
    Friend WithEvents lblBPHstStdAdrNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtBPHstStdAdrNr As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblStandardHersteller As PureComponents.EntrySet.Controls.Label
    Friend WithEvents ComboBPHSTADRSelFeld_SCSWWSHOPID As ComboBox
End Class
