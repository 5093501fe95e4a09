<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstSyncVorgangBedingung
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
    <System.Diagnostics.DebuggerStepThrough>
    Private Sub InitializeComponent()
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle13 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle14 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip13 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel13 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle13 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle13 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle15 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle16 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip14 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel14 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle14 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle14 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle10 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle11 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle12 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblBestellungnurLadenwenn = New PureComponents.EntrySet.Controls.Label()
        Me.txtBestellungBedingungZahlstatus = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtBestellungBedingungBestellstatus = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblBestellungBedingungZahlstatus = New PureComponents.EntrySet.Controls.Label()
        Me.lblBestellungBedingungBestellstatus = New PureComponents.EntrySet.Controls.Label()
        Me.lboxBestellungBedingungZahlstatus = New System.Windows.Forms.CheckedListBox()
        Me.lboxBestellungBedingungBestellstatus = New System.Windows.Forms.CheckedListBox()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBestellungnurLadenwenn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBestellungBedingungZahlstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBestellungBedingungBestellstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBestellungBedingungZahlstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBestellungBedingungBestellstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(647, 41)
        Me.PanelOben.TabIndex = 0
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(372, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Bedingung zum Abholen von Bestellungen"
        '
        'lblBestellungnurLadenwenn
        '
        Me.lblBestellungnurLadenwenn.BackColor = System.Drawing.Color.Transparent
        Me.lblBestellungnurLadenwenn.ForeColor = System.Drawing.Color.Black
        Me.lblBestellungnurLadenwenn.Location = New System.Drawing.Point(16, 159)
        Me.lblBestellungnurLadenwenn.Name = "lblBestellungnurLadenwenn"
        Me.lblBestellungnurLadenwenn.Size = New System.Drawing.Size(273, 20)
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBestellungnurLadenwenn.Style = LabelStyle8
        Me.lblBestellungnurLadenwenn.TabIndex = 5
        Me.lblBestellungnurLadenwenn.TabStop = False
        Me.lblBestellungnurLadenwenn.Text = "Bestellung nur dann aus dem Shop laden wenn:"
        '
        'txtBestellungBedingungZahlstatus
        '
        Me.txtBestellungBedingungZahlstatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBestellungBedingungZahlstatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBestellungBedingungZahlstatus.Description = Nothing
        Me.txtBestellungBedingungZahlstatus.HintText = ""
        Me.txtBestellungBedingungZahlstatus.LeftMark.Style = MarkStyle13
        Me.txtBestellungBedingungZahlstatus.Location = New System.Drawing.Point(501, 180)
        Me.txtBestellungBedingungZahlstatus.Name = "txtBestellungBedingungZahlstatus"
        Me.txtBestellungBedingungZahlstatus.RightMark.Style = MarkStyle14
        ScreenTip13.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip13.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip13.FadeColor = System.Drawing.Color.White
        ScreenTip13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip13.ForeColor = System.Drawing.Color.Black
        Me.txtBestellungBedingungZahlstatus.ScreenTip = ScreenTip13
        Me.txtBestellungBedingungZahlstatus.Size = New System.Drawing.Size(86, 20)
        Me.txtBestellungBedingungZahlstatus.StickyLabel = StickyLabel13
        EditBoxStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        EditBoxStyle13.FillStyle = PureComponents.EntrySet.FillStyle.Flat
        EditBoxStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle13.FadeColor = System.Drawing.Color.White
        EditBoxStyle13.ProgressStyle = ControlProgressStyle13
        Me.txtBestellungBedingungZahlstatus.Style = EditBoxStyle13
        Me.txtBestellungBedingungZahlstatus.TabIndex = 9
        '
        'txtBestellungBedingungBestellstatus
        '
        Me.txtBestellungBedingungBestellstatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBestellungBedingungBestellstatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBestellungBedingungBestellstatus.Description = Nothing
        Me.txtBestellungBedingungBestellstatus.HintText = ""
        Me.txtBestellungBedingungBestellstatus.LeftMark.Style = MarkStyle15
        Me.txtBestellungBedingungBestellstatus.Location = New System.Drawing.Point(133, 185)
        Me.txtBestellungBedingungBestellstatus.Name = "txtBestellungBedingungBestellstatus"
        Me.txtBestellungBedingungBestellstatus.RightMark.Style = MarkStyle16
        ScreenTip14.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip14.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip14.FadeColor = System.Drawing.Color.White
        ScreenTip14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip14.ForeColor = System.Drawing.Color.Black
        Me.txtBestellungBedingungBestellstatus.ScreenTip = ScreenTip14
        Me.txtBestellungBedingungBestellstatus.Size = New System.Drawing.Size(96, 20)
        Me.txtBestellungBedingungBestellstatus.StickyLabel = StickyLabel14
        EditBoxStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        EditBoxStyle14.FillStyle = PureComponents.EntrySet.FillStyle.Flat
        EditBoxStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle14.FadeColor = System.Drawing.Color.White
        EditBoxStyle14.ProgressStyle = ControlProgressStyle14
        Me.txtBestellungBedingungBestellstatus.Style = EditBoxStyle14
        Me.txtBestellungBedingungBestellstatus.TabIndex = 8
        '
        'lblBestellungBedingungZahlstatus
        '
        Me.lblBestellungBedingungZahlstatus.BackColor = System.Drawing.Color.Transparent
        Me.lblBestellungBedingungZahlstatus.ForeColor = System.Drawing.Color.Black
        Me.lblBestellungBedingungZahlstatus.Location = New System.Drawing.Point(342, 181)
        Me.lblBestellungBedingungZahlstatus.Name = "lblBestellungBedingungZahlstatus"
        Me.lblBestellungBedingungZahlstatus.Size = New System.Drawing.Size(153, 20)
        LabelStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBestellungBedingungZahlstatus.Style = LabelStyle10
        Me.lblBestellungBedingungZahlstatus.TabIndex = 11
        Me.lblBestellungBedingungZahlstatus.TabStop = False
        Me.lblBestellungBedingungZahlstatus.Text = "und Zahlungsstatus ist..."
        '
        'lblBestellungBedingungBestellstatus
        '
        Me.lblBestellungBedingungBestellstatus.BackColor = System.Drawing.Color.Transparent
        Me.lblBestellungBedingungBestellstatus.ForeColor = System.Drawing.Color.Black
        Me.lblBestellungBedingungBestellstatus.Location = New System.Drawing.Point(16, 185)
        Me.lblBestellungBedingungBestellstatus.Name = "lblBestellungBedingungBestellstatus"
        Me.lblBestellungBedingungBestellstatus.Size = New System.Drawing.Size(109, 20)
        LabelStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBestellungBedingungBestellstatus.Style = LabelStyle11
        Me.lblBestellungBedingungBestellstatus.TabIndex = 10
        Me.lblBestellungBedingungBestellstatus.TabStop = False
        Me.lblBestellungBedingungBestellstatus.Text = "Bestellstatus ist..."
        '
        'lboxBestellungBedingungZahlstatus
        '
        Me.lboxBestellungBedingungZahlstatus.CheckOnClick = True
        Me.lboxBestellungBedingungZahlstatus.FormattingEnabled = True
        Me.lboxBestellungBedingungZahlstatus.Location = New System.Drawing.Point(342, 211)
        Me.lboxBestellungBedingungZahlstatus.Name = "lboxBestellungBedingungZahlstatus"
        Me.lboxBestellungBedingungZahlstatus.Size = New System.Drawing.Size(270, 259)
        Me.lboxBestellungBedingungZahlstatus.TabIndex = 13
        Me.lboxBestellungBedingungZahlstatus.Tag = "indirekt"
        '
        'lboxBestellungBedingungBestellstatus
        '
        Me.lboxBestellungBedingungBestellstatus.CheckOnClick = True
        Me.lboxBestellungBedingungBestellstatus.FormattingEnabled = True
        Me.lboxBestellungBedingungBestellstatus.Location = New System.Drawing.Point(16, 211)
        Me.lboxBestellungBedingungBestellstatus.Name = "lboxBestellungBedingungBestellstatus"
        Me.lboxBestellungBedingungBestellstatus.Size = New System.Drawing.Size(270, 259)
        Me.lboxBestellungBedingungBestellstatus.TabIndex = 12
        Me.lboxBestellungBedingungBestellstatus.Tag = "indirekt"
        '
        'lblHinweis
        '
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(16, 47)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(596, 106)
        LabelStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle12
        Me.lblHinweis.TabIndex = 15
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "Hinweis"
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(602, 473)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 16
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstSyncVorgangBedingung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(647, 513)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.lboxBestellungBedingungZahlstatus)
        Me.Controls.Add(Me.lboxBestellungBedingungBestellstatus)
        Me.Controls.Add(Me.txtBestellungBedingungZahlstatus)
        Me.Controls.Add(Me.txtBestellungBedingungBestellstatus)
        Me.Controls.Add(Me.lblBestellungBedingungZahlstatus)
        Me.Controls.Add(Me.lblBestellungBedingungBestellstatus)
        Me.Controls.Add(Me.lblBestellungnurLadenwenn)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncVorgangBedingung"
        Me.Text = "Bedingung zum Abholen von Bestellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBestellungnurLadenwenn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBestellungBedingungZahlstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBestellungBedingungBestellstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBestellungBedingungZahlstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBestellungBedingungBestellstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lboxBestellungBedingungZahlstatus As CheckedListBox
    Friend WithEvents lboxBestellungBedingungBestellstatus As CheckedListBox
    Friend WithEvents txtBestellungBedingungZahlstatus As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtBestellungBedingungBestellstatus As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblBestellungBedingungZahlstatus As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBestellungBedingungBestellstatus As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBestellungnurLadenwenn As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents LblRechtsUnten As Label
End Class
