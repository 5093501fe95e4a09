<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLogin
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
        Me.lblMandant = New System.Windows.Forms.Label()
        Me.ComboMandant = New System.Windows.Forms.ComboBox()
        Me.lblBenutzer = New System.Windows.Forms.Label()
        Me.txtBenutzer = New System.Windows.Forms.TextBox()
        Me.lblKennwort = New System.Windows.Forms.Label()
        Me.txtKennwort = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cmdAnmelden = New System.Windows.Forms.Button()
        Me.cmdAbbruch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMandant
        '
        Me.lblMandant.Location = New System.Drawing.Point(12, 15)
        Me.lblMandant.Name = "lblMandant"
        Me.lblMandant.Size = New System.Drawing.Size(90, 20)
        Me.lblMandant.Text = "Mandant"
        '
        'ComboMandant
        '
        Me.ComboMandant.Location = New System.Drawing.Point(105, 12)
        Me.ComboMandant.Name = "ComboMandant"
        Me.ComboMandant.Size = New System.Drawing.Size(200, 21)
        Me.ComboMandant.TabIndex = 0
        '
        'lblBenutzer
        '
        Me.lblBenutzer.Location = New System.Drawing.Point(12, 42)
        Me.lblBenutzer.Name = "lblBenutzer"
        Me.lblBenutzer.Size = New System.Drawing.Size(90, 20)
        Me.lblBenutzer.Text = "Benutzer"
        '
        'txtBenutzer
        '
        Me.txtBenutzer.Location = New System.Drawing.Point(105, 40)
        Me.txtBenutzer.Name = "txtBenutzer"
        Me.txtBenutzer.Size = New System.Drawing.Size(200, 20)
        Me.txtBenutzer.TabIndex = 1
        '
        'lblKennwort
        '
        Me.lblKennwort.Location = New System.Drawing.Point(12, 68)
        Me.lblKennwort.Name = "lblKennwort"
        Me.lblKennwort.Size = New System.Drawing.Size(90, 20)
        Me.lblKennwort.Text = "Kennwort"
        '
        'txtKennwort
        '
        Me.txtKennwort.Location = New System.Drawing.Point(105, 66)
        Me.txtKennwort.Name = "txtKennwort"
        Me.txtKennwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtKennwort.Size = New System.Drawing.Size(200, 20)
        Me.txtKennwort.TabIndex = 2
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 96)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(293, 46)
        '
        'cmdAnmelden
        '
        Me.cmdAnmelden.Location = New System.Drawing.Point(105, 148)
        Me.cmdAnmelden.Name = "cmdAnmelden"
        Me.cmdAnmelden.Size = New System.Drawing.Size(97, 24)
        Me.cmdAnmelden.TabIndex = 3
        Me.cmdAnmelden.Text = "&Anmelden"
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Location = New System.Drawing.Point(208, 148)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(97, 24)
        Me.cmdAbbruch.TabIndex = 4
        Me.cmdAbbruch.Text = "&Beenden"
        '
        'FrmLogin
        '
        Me.AcceptButton = Me.cmdAnmelden
        Me.CancelButton = Me.cmdAbbruch
        Me.ClientSize = New System.Drawing.Size(318, 184)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMandant, Me.ComboMandant, Me.lblBenutzer, Me.txtBenutzer, Me.lblKennwort, Me.txtKennwort, Me.lblStatus, Me.cmdAnmelden, Me.cmdAbbruch})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ObveZo - Anmeldung an büro+"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMandant As Label
    Friend WithEvents ComboMandant As ComboBox
    Friend WithEvents lblBenutzer As Label
    Friend WithEvents txtBenutzer As TextBox
    Friend WithEvents lblKennwort As Label
    Friend WithEvents txtKennwort As TextBox
    Friend WithEvents lblStatus As Label
    Friend WithEvents cmdAnmelden As Button
    Friend WithEvents cmdAbbruch As Button
End Class
