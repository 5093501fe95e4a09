<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChilkatFTPBrowser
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
        Me.lblFTPHostname = New System.Windows.Forms.Label()
        Me.txtFTPHostname = New System.Windows.Forms.TextBox()
        Me.lblFTPUSERID = New System.Windows.Forms.Label()
        Me.txtFTPUSERID = New System.Windows.Forms.TextBox()
        Me.lblFTPPASSWORD = New System.Windows.Forms.Label()
        Me.txtFTPPASSWORD = New System.Windows.Forms.TextBox()
        Me.lblFTPPort = New System.Windows.Forms.Label()
        Me.txtFTPPort = New System.Windows.Forms.TextBox()
        Me.lblFTPTimeOut = New System.Windows.Forms.Label()
        Me.TxtFTPTimeOut = New System.Windows.Forms.TextBox()
        Me.ComboFTPSSL = New System.Windows.Forms.ComboBox()
        Me.chkFTPPassiv = New System.Windows.Forms.CheckBox()
        Me.cmdVerbinden = New System.Windows.Forms.Button()
        Me.lblPfad = New System.Windows.Forms.Label()
        Me.lstOrdner = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'labels and fields
        '
        Me.lblFTPHostname.Location = New System.Drawing.Point(12, 12)
        Me.lblFTPHostname.Size = New System.Drawing.Size(90, 20)
        Me.lblFTPHostname.Text = "Hostname"
        Me.txtFTPHostname.Location = New System.Drawing.Point(105, 10)
        Me.txtFTPHostname.Name = "txtFTPHostname"
        Me.txtFTPHostname.Size = New System.Drawing.Size(200, 20)
        Me.lblFTPUSERID.Location = New System.Drawing.Point(12, 38)
        Me.lblFTPUSERID.Size = New System.Drawing.Size(90, 20)
        Me.lblFTPUSERID.Text = "Benutzer"
        Me.txtFTPUSERID.Location = New System.Drawing.Point(105, 36)
        Me.txtFTPUSERID.Name = "txtFTPUSERID"
        Me.txtFTPUSERID.Size = New System.Drawing.Size(200, 20)
        Me.lblFTPPASSWORD.Location = New System.Drawing.Point(12, 64)
        Me.lblFTPPASSWORD.Size = New System.Drawing.Size(90, 20)
        Me.lblFTPPASSWORD.Text = "Kennwort"
        Me.txtFTPPASSWORD.Location = New System.Drawing.Point(105, 62)
        Me.txtFTPPASSWORD.Name = "txtFTPPASSWORD"
        Me.txtFTPPASSWORD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtFTPPASSWORD.Size = New System.Drawing.Size(200, 20)
        Me.lblFTPPort.Location = New System.Drawing.Point(320, 12)
        Me.lblFTPPort.Size = New System.Drawing.Size(70, 20)
        Me.lblFTPPort.Text = "Port"
        Me.txtFTPPort.Location = New System.Drawing.Point(395, 10)
        Me.txtFTPPort.Name = "txtFTPPort"
        Me.txtFTPPort.Size = New System.Drawing.Size(60, 20)
        Me.lblFTPTimeOut.Location = New System.Drawing.Point(320, 38)
        Me.lblFTPTimeOut.Size = New System.Drawing.Size(70, 20)
        Me.lblFTPTimeOut.Text = "Timeout ms"
        Me.TxtFTPTimeOut.Location = New System.Drawing.Point(395, 36)
        Me.TxtFTPTimeOut.Name = "TxtFTPTimeOut"
        Me.TxtFTPTimeOut.Size = New System.Drawing.Size(60, 20)
        Me.ComboFTPSSL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFTPSSL.Items.AddRange(New Object() {"ohne", "implizit", "auth ssl"})
        Me.ComboFTPSSL.Location = New System.Drawing.Point(320, 62)
        Me.ComboFTPSSL.Name = "ComboFTPSSL"
        Me.ComboFTPSSL.Size = New System.Drawing.Size(135, 21)
        Me.chkFTPPassiv.Location = New System.Drawing.Point(105, 88)
        Me.chkFTPPassiv.Name = "chkFTPPassiv"
        Me.chkFTPPassiv.Size = New System.Drawing.Size(120, 20)
        Me.chkFTPPassiv.Text = "Passiv"
        '
        'cmdVerbinden
        '
        Me.cmdVerbinden.Location = New System.Drawing.Point(320, 88)
        Me.cmdVerbinden.Name = "cmdVerbinden"
        Me.cmdVerbinden.Size = New System.Drawing.Size(135, 24)
        Me.cmdVerbinden.Text = "&Verbinden"
        '
        'lblPfad
        '
        Me.lblPfad.Location = New System.Drawing.Point(12, 118)
        Me.lblPfad.Name = "lblPfad"
        Me.lblPfad.Size = New System.Drawing.Size(443, 20)
        '
        'lstOrdner
        '
        Me.lstOrdner.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstOrdner.IntegralHeight = False
        Me.lstOrdner.Location = New System.Drawing.Point(12, 140)
        Me.lstOrdner.Name = "lstOrdner"
        Me.lstOrdner.Size = New System.Drawing.Size(443, 250)
        '
        'FrmChilkatFTPBrowser
        '
        Me.AcceptButton = Me.cmdVerbinden
        Me.ClientSize = New System.Drawing.Size(467, 402)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFTPHostname, Me.txtFTPHostname, Me.lblFTPUSERID, Me.txtFTPUSERID, Me.lblFTPPASSWORD, Me.txtFTPPASSWORD, Me.lblFTPPort, Me.txtFTPPort, Me.lblFTPTimeOut, Me.TxtFTPTimeOut, Me.ComboFTPSSL, Me.chkFTPPassiv, Me.cmdVerbinden, Me.lblPfad, Me.lstOrdner})
        Me.MinimizeBox = False
        Me.Name = "FrmChilkatFTPBrowser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FTP Browser (Doppelklick öffnet den Ordner)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFTPHostname As Label
    Friend WithEvents txtFTPHostname As TextBox
    Friend WithEvents lblFTPUSERID As Label
    Friend WithEvents txtFTPUSERID As TextBox
    Friend WithEvents lblFTPPASSWORD As Label
    Friend WithEvents txtFTPPASSWORD As TextBox
    Friend WithEvents lblFTPPort As Label
    Friend WithEvents txtFTPPort As TextBox
    Friend WithEvents lblFTPTimeOut As Label
    Friend WithEvents TxtFTPTimeOut As TextBox
    Friend WithEvents ComboFTPSSL As ComboBox
    Friend WithEvents chkFTPPassiv As CheckBox
    Friend WithEvents cmdVerbinden As Button
    Friend WithEvents lblPfad As Label
    Friend WithEvents lstOrdner As ListBox
End Class
