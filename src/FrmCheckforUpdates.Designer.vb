<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCheckforUpdates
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
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cmdChangelog = New System.Windows.Forms.Button()
        Me.cmdSchliessen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 12)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(396, 60)
        Me.lblStatus.Text = "Es wird nach einer neuen Version gesucht..."
        '
        'cmdChangelog
        '
        Me.cmdChangelog.Location = New System.Drawing.Point(12, 80)
        Me.cmdChangelog.Name = "cmdChangelog"
        Me.cmdChangelog.Size = New System.Drawing.Size(160, 24)
        Me.cmdChangelog.Text = "&Neuerungen ansehen"
        Me.cmdChangelog.Visible = False
        '
        'cmdSchliessen
        '
        Me.cmdSchliessen.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdSchliessen.Location = New System.Drawing.Point(308, 80)
        Me.cmdSchliessen.Name = "cmdSchliessen"
        Me.cmdSchliessen.Size = New System.Drawing.Size(100, 24)
        Me.cmdSchliessen.Text = "&Schließen"
        '
        'FrmCheckforUpdates
        '
        Me.AcceptButton = Me.cmdSchliessen
        Me.CancelButton = Me.cmdSchliessen
        Me.ClientSize = New System.Drawing.Size(420, 116)
        Me.Controls.Add(Me.cmdSchliessen)
        Me.Controls.Add(Me.cmdChangelog)
        Me.Controls.Add(Me.lblStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCheckforUpdates"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Auf neue Version prüfen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblStatus As Label
    Friend WithEvents cmdChangelog As Button
    Friend WithEvents cmdSchliessen As Button
End Class
