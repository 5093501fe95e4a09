<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDBSync
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DividerStyle1 As PureComponents.EntrySet.Controls.DividerStyle = New PureComponents.EntrySet.Controls.DividerStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDBSync))
        Me.checkLBTabellen = New System.Windows.Forms.CheckedListBox()
        Me.TimerAutoSchliessen = New System.Windows.Forms.Timer(Me.components)
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.LblHeadline = New System.Windows.Forms.Label()
        Me.LblUeberschrift = New System.Windows.Forms.Label()
        Me.Divider1 = New PureComponents.EntrySet.Controls.Divider()
        Me.CmdAbbruch = New System.Windows.Forms.Button()
        Me.cmdSchliessen = New System.Windows.Forms.Button()
        Me.LblFortschritt = New System.Windows.Forms.Label()
        Me.LblFortschrittZeit = New System.Windows.Forms.Label()
        Me.lblAutoSchliessen = New System.Windows.Forms.Label()
        Me.PBarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.lblAbarbeitung = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        Me.SuspendLayout()
        '
        'checkLBTabellen
        '
        Me.checkLBTabellen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.checkLBTabellen.FormattingEnabled = True
        Me.checkLBTabellen.Location = New System.Drawing.Point(15, 86)
        Me.checkLBTabellen.Name = "checkLBTabellen"
        Me.checkLBTabellen.Size = New System.Drawing.Size(255, 169)
        Me.checkLBTabellen.Sorted = True
        Me.checkLBTabellen.TabIndex = 0
        Me.checkLBTabellen.ThreeDCheckBoxes = True
        '
        'TimerAutoSchliessen
        '
        Me.TimerAutoSchliessen.Interval = 1000
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.SteelBlue
        Me.PanelOben.Controls.Add(Me.LblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(601, 42)
        Me.PanelOben.TabIndex = 16
        '
        'LblHeadline
        '
        Me.LblHeadline.AutoSize = True
        Me.LblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHeadline.ForeColor = System.Drawing.Color.White
        Me.LblHeadline.Location = New System.Drawing.Point(12, 11)
        Me.LblHeadline.Name = "LblHeadline"
        Me.LblHeadline.Size = New System.Drawing.Size(569, 20)
        Me.LblHeadline.TabIndex = 0
        Me.LblHeadline.Text = "Tabellen werden für den schnellen Vergleich in eine Zwischentabelle eingelesen"
        '
        'LblUeberschrift
        '
        Me.LblUeberschrift.AutoSize = True
        Me.LblUeberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUeberschrift.Location = New System.Drawing.Point(13, 45)
        Me.LblUeberschrift.Name = "LblUeberschrift"
        Me.LblUeberschrift.Size = New System.Drawing.Size(145, 15)
        Me.LblUeberschrift.TabIndex = 17
        Me.LblUeberschrift.Text = "Der letzte DBSync lief am"
        '
        'Divider1
        '
        Me.Divider1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Divider1.Location = New System.Drawing.Point(15, 63)
        Me.Divider1.Name = "Divider1"
        Me.Divider1.Size = New System.Drawing.Size(578, 17)
        Me.Divider1.Style = DividerStyle1
        Me.Divider1.TabIndex = 18
        Me.Divider1.TabStop = False
        '
        'CmdAbbruch
        '
        Me.CmdAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdAbbruch.Image = My.Resources.Resources.abbruch_klein
        Me.CmdAbbruch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdAbbruch.Location = New System.Drawing.Point(361, 231)
        Me.CmdAbbruch.Name = "CmdAbbruch"
        Me.CmdAbbruch.Size = New System.Drawing.Size(89, 30)
        Me.CmdAbbruch.TabIndex = 20
        Me.CmdAbbruch.Text = "Abbruch"
        Me.CmdAbbruch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdAbbruch.UseVisualStyleBackColor = True
        '
        'cmdSchliessen
        '
        Me.cmdSchliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSchliessen.Image = My.Resources.Resources.Door
        Me.cmdSchliessen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSchliessen.Location = New System.Drawing.Point(504, 231)
        Me.cmdSchliessen.Name = "cmdSchliessen"
        Me.cmdSchliessen.Size = New System.Drawing.Size(89, 30)
        Me.cmdSchliessen.TabIndex = 21
        Me.cmdSchliessen.Text = "schliessen"
        Me.cmdSchliessen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSchliessen.UseVisualStyleBackColor = True
        '
        'LblFortschritt
        '
        Me.LblFortschritt.Location = New System.Drawing.Point(276, 155)
        Me.LblFortschritt.Name = "LblFortschritt"
        Me.LblFortschritt.Size = New System.Drawing.Size(320, 16)
        Me.LblFortschritt.TabIndex = 22
        Me.LblFortschritt.Text = "LblFortschritt"
        '
        'LblFortschrittZeit
        '
        Me.LblFortschrittZeit.Location = New System.Drawing.Point(276, 182)
        Me.LblFortschrittZeit.Name = "LblFortschrittZeit"
        Me.LblFortschrittZeit.Size = New System.Drawing.Size(320, 16)
        Me.LblFortschrittZeit.TabIndex = 23
        Me.LblFortschrittZeit.Text = "LblFortschrittZeit"
        '
        'lblAutoSchliessen
        '
        Me.lblAutoSchliessen.Location = New System.Drawing.Point(361, 212)
        Me.lblAutoSchliessen.Name = "lblAutoSchliessen"
        Me.lblAutoSchliessen.Size = New System.Drawing.Size(232, 16)
        Me.lblAutoSchliessen.TabIndex = 24
        Me.lblAutoSchliessen.Text = "Dieses Fenster schliesst sich in x Sekunden."
        Me.lblAutoSchliessen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAutoSchliessen.Visible = False
        '
        'PBarFortschritt
        '
        Me.PBarFortschritt.Location = New System.Drawing.Point(276, 134)
        Me.PBarFortschritt.Name = "PBarFortschritt"
        Me.PBarFortschritt.Size = New System.Drawing.Size(320, 18)
        Me.PBarFortschritt.TabIndex = 25
        Me.PBarFortschritt.Visible = False
        '
        'lblAbarbeitung
        '
        Me.lblAbarbeitung.Location = New System.Drawing.Point(273, 86)
        Me.lblAbarbeitung.Name = "lblAbarbeitung"
        Me.lblAbarbeitung.Size = New System.Drawing.Size(320, 33)
        Me.lblAbarbeitung.TabIndex = 26
        Me.lblAbarbeitung.Text = "Abarbeitung"
        '
        'frmDBSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(601, 265)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblAbarbeitung)
        Me.Controls.Add(Me.PBarFortschritt)
        Me.Controls.Add(Me.lblAutoSchliessen)
        Me.Controls.Add(Me.LblFortschrittZeit)
        Me.Controls.Add(Me.LblFortschritt)
        Me.Controls.Add(Me.cmdSchliessen)
        Me.Controls.Add(Me.CmdAbbruch)
        Me.Controls.Add(Me.Divider1)
        Me.Controls.Add(Me.LblUeberschrift)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.checkLBTabellen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBSync"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents checkLBTabellen As CheckedListBox
    Friend WithEvents TimerAutoSchliessen As Timer
    Friend WithEvents PanelOben As Panel
    Friend WithEvents LblHeadline As Label
    Friend WithEvents LblUeberschrift As Label
    Friend WithEvents Divider1 As PureComponents.EntrySet.Controls.Divider
    Friend WithEvents CmdAbbruch As Button
    Friend WithEvents cmdSchliessen As Button
    Friend WithEvents LblFortschritt As Label
    Friend WithEvents LblFortschrittZeit As Label
    Friend WithEvents lblAutoSchliessen As Label
    Friend WithEvents PBarFortschritt As ProgressBar
    Friend WithEvents lblAbarbeitung As Label
End Class
