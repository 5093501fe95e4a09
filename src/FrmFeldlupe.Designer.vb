<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFeldlupe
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
        Me.txtFeld = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdAbbruch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtFeld
        '
        Me.txtFeld.AcceptsReturn = True
        Me.txtFeld.AcceptsTab = True
        Me.txtFeld.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFeld.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.txtFeld.Location = New System.Drawing.Point(12, 12)
        Me.txtFeld.Multiline = True
        Me.txtFeld.Name = "txtFeld"
        Me.txtFeld.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtFeld.Size = New System.Drawing.Size(676, 376)
        Me.txtFeld.TabIndex = 0
        Me.txtFeld.WordWrap = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(508, 398)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(87, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&Übernehmen"
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbbruch.Location = New System.Drawing.Point(601, 398)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(87, 24)
        Me.cmdAbbruch.TabIndex = 2
        Me.cmdAbbruch.Text = "&Abbrechen"
        '
        'FrmFeldlupe
        '
        Me.CancelButton = Me.cmdAbbruch
        Me.ClientSize = New System.Drawing.Size(700, 434)
        Me.Controls.Add(Me.cmdAbbruch)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtFeld)
        Me.MinimizeBox = False
        Me.Name = "FrmFeldlupe"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Feldlupe (Strg+Enter übernimmt)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFeld As TextBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdAbbruch As Button
End Class
