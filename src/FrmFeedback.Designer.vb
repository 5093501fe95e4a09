<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFeedback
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
        Me.lblBetreff = New System.Windows.Forms.Label()
        Me.txtBetreff = New System.Windows.Forms.TextBox()
        Me.lblNachricht = New System.Windows.Forms.Label()
        Me.txtNachricht = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cmdSenden = New System.Windows.Forms.Button()
        Me.cmdAbbruch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblBetreff
        '
        Me.lblBetreff.Location = New System.Drawing.Point(12, 12)
        Me.lblBetreff.Name = "lblBetreff"
        Me.lblBetreff.Size = New System.Drawing.Size(80, 20)
        Me.lblBetreff.Text = "Betreff"
        '
        'txtBetreff
        '
        Me.txtBetreff.Location = New System.Drawing.Point(95, 10)
        Me.txtBetreff.Name = "txtBetreff"
        Me.txtBetreff.Size = New System.Drawing.Size(413, 20)
        Me.txtBetreff.TabIndex = 0
        '
        'lblNachricht
        '
        Me.lblNachricht.Location = New System.Drawing.Point(12, 38)
        Me.lblNachricht.Name = "lblNachricht"
        Me.lblNachricht.Size = New System.Drawing.Size(496, 20)
        Me.lblNachricht.Text = "Ihre Anregung oder das Problem:"
        '
        'txtNachricht
        '
        Me.txtNachricht.AcceptsReturn = True
        Me.txtNachricht.Location = New System.Drawing.Point(12, 60)
        Me.txtNachricht.Multiline = True
        Me.txtNachricht.Name = "txtNachricht"
        Me.txtNachricht.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNachricht.Size = New System.Drawing.Size(496, 220)
        Me.txtNachricht.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 288)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(290, 36)
        '
        'cmdSenden
        '
        Me.cmdSenden.Location = New System.Drawing.Point(308, 290)
        Me.cmdSenden.Name = "cmdSenden"
        Me.cmdSenden.Size = New System.Drawing.Size(97, 24)
        Me.cmdSenden.TabIndex = 2
        Me.cmdSenden.Text = "&Senden"
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Location = New System.Drawing.Point(411, 290)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(97, 24)
        Me.cmdAbbruch.TabIndex = 3
        Me.cmdAbbruch.Text = "&Abbrechen"
        '
        'FrmFeedback
        '
        Me.CancelButton = Me.cmdAbbruch
        Me.ClientSize = New System.Drawing.Size(520, 326)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblBetreff, Me.txtBetreff, Me.lblNachricht, Me.txtNachricht, Me.lblStatus, Me.cmdSenden, Me.cmdAbbruch})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmFeedback"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Anregungen und Probleme melden"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBetreff As Label
    Friend WithEvents txtBetreff As TextBox
    Friend WithEvents lblNachricht As Label
    Friend WithEvents txtNachricht As TextBox
    Friend WithEvents lblStatus As Label
    Friend WithEvents cmdSenden As Button
    Friend WithEvents cmdAbbruch As Button
End Class
