<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDownload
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
        Me.PBarDownload = New System.Windows.Forms.ProgressBar()
        Me.cmdAbbruch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 12)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(396, 36)
        '
        'PBarDownload
        '
        Me.PBarDownload.Location = New System.Drawing.Point(12, 52)
        Me.PBarDownload.Name = "PBarDownload"
        Me.PBarDownload.Size = New System.Drawing.Size(396, 20)
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Location = New System.Drawing.Point(308, 80)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(100, 24)
        Me.cmdAbbruch.Text = "&Abbrechen"
        '
        'FrmDownload
        '
        Me.CancelButton = Me.cmdAbbruch
        Me.ClientSize = New System.Drawing.Size(420, 116)
        Me.Controls.Add(Me.cmdAbbruch)
        Me.Controls.Add(Me.PBarDownload)
        Me.Controls.Add(Me.lblStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDownload"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Download"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblStatus As Label
    Friend WithEvents PBarDownload As ProgressBar
    Friend WithEvents cmdAbbruch As Button
End Class
