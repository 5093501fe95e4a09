<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMessageboxTimer
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PicBild = New System.Windows.Forms.PictureBox()
        Me.txtMeldung = New System.Windows.Forms.TextBox()
        Me.cmdButton = New System.Windows.Forms.Button()
        Me.TimerSchliessen = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PicBild, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicBild
        '
        Me.PicBild.Location = New System.Drawing.Point(12, 12)
        Me.PicBild.Name = "PicBild"
        Me.PicBild.Size = New System.Drawing.Size(32, 32)
        Me.PicBild.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'txtMeldung
        '
        Me.txtMeldung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMeldung.BackColor = System.Drawing.SystemColors.Control
        Me.txtMeldung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMeldung.Location = New System.Drawing.Point(56, 12)
        Me.txtMeldung.Multiline = True
        Me.txtMeldung.Name = "txtMeldung"
        Me.txtMeldung.ReadOnly = True
        Me.txtMeldung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMeldung.Size = New System.Drawing.Size(456, 190)
        Me.txtMeldung.TabStop = False
        '
        'cmdButton
        '
        Me.cmdButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdButton.Location = New System.Drawing.Point(192, 212)
        Me.cmdButton.Name = "cmdButton"
        Me.cmdButton.Size = New System.Drawing.Size(140, 26)
        Me.cmdButton.TabIndex = 0
        '
        'TimerSchliessen
        '
        Me.TimerSchliessen.Interval = 1000
        '
        'FrmMessageboxTimer
        '
        Me.ClientSize = New System.Drawing.Size(524, 250)
        Me.Controls.Add(Me.cmdButton)
        Me.Controls.Add(Me.txtMeldung)
        Me.Controls.Add(Me.PicBild)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMessageboxTimer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.PicBild, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PicBild As PictureBox
    Friend WithEvents txtMeldung As TextBox
    Friend WithEvents cmdButton As Button
    Friend WithEvents TimerSchliessen As Timer
End Class
