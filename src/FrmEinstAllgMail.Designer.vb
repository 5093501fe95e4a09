<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstAllgMail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstAllgMail))
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.ControlHighlight = New PureComponents.EntrySet.Controls.ControlHighlight()
        Me.lblSMTPAuthPassword = New System.Windows.Forms.Label()
        Me.lblSMTPAuthUser = New System.Windows.Forms.Label()
        Me.lblSMTPServer = New System.Windows.Forms.Label()
        Me.lblSMTPEmpfaenger = New System.Windows.Forms.Label()
        Me.lblSMTPAbsender = New System.Windows.Forms.Label()
        Me.lblSMTPPort = New System.Windows.Forms.Label()
        Me.TxtSMTPAuthPassword = New System.Windows.Forms.TextBox()
        Me.TxtSMTPAuthUser = New System.Windows.Forms.TextBox()
        Me.TxtSMTPServer = New System.Windows.Forms.TextBox()
        Me.CmdFTPPasswordView = New System.Windows.Forms.Button()
        Me.TxtSMTPEmpfaenger = New System.Windows.Forms.TextBox()
        Me.TxtSMTPAbsender = New System.Windows.Forms.TextBox()
        Me.TxtSMTPPort = New System.Windows.Forms.TextBox()
        Me.chkSMTPEnableSSL = New System.Windows.Forms.CheckBox()
        Me.chkEmailNotice_10plus = New System.Windows.Forms.CheckBox()
        Me.chkEmailNotice_Hard_Error = New System.Windows.Forms.CheckBox()
        Me.lblSMTPVerbindungMeldung = New System.Windows.Forms.Label()
        Me.CmdMailTest = New System.Windows.Forms.Button()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.SteelBlue
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(684, 41)
        Me.PanelOben.TabIndex = 87
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.SteelBlue
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadline.ForeColor = System.Drawing.Color.White
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(657, 20)
        Me.lblHeadline.TabIndex = 2
        Me.lblHeadline.Text = "Hier sind die Einstellungen für den Versand von Mails aus dieser Anwendung zu hin" & _
    "terlegen."
        '
        'ControlHighlight
        '
        Me.ControlHighlight.DescriptionControl = Nothing
        Me.ControlHighlight.FocusBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ControlHighlight.HostingForm = Me
        '
        'lblSMTPAuthPassword
        '
        Me.lblSMTPAuthPassword.AutoSize = True
        Me.lblSMTPAuthPassword.Location = New System.Drawing.Point(78, 106)
        Me.lblSMTPAuthPassword.Name = "lblSMTPAuthPassword"
        Me.lblSMTPAuthPassword.Size = New System.Drawing.Size(80, 13)
        Me.lblSMTPAuthPassword.TabIndex = 93
        Me.lblSMTPAuthPassword.Text = "Auth. Kennwort"
        '
        'lblSMTPAuthUser
        '
        Me.lblSMTPAuthUser.AutoSize = True
        Me.lblSMTPAuthUser.Location = New System.Drawing.Point(55, 80)
        Me.lblSMTPAuthUser.Name = "lblSMTPAuthUser"
        Me.lblSMTPAuthUser.Size = New System.Drawing.Size(103, 13)
        Me.lblSMTPAuthUser.TabIndex = 92
        Me.lblSMTPAuthUser.Text = "Auth. Benutzername"
        '
        'lblSMTPServer
        '
        Me.lblSMTPServer.AutoSize = True
        Me.lblSMTPServer.Location = New System.Drawing.Point(13, 54)
        Me.lblSMTPServer.Name = "lblSMTPServer"
        Me.lblSMTPServer.Size = New System.Drawing.Size(145, 13)
        Me.lblSMTPServer.TabIndex = 91
        Me.lblSMTPServer.Text = "SMTP Server (IP oder Name)"
        '
        'lblSMTPEmpfaenger
        '
        Me.lblSMTPEmpfaenger.AutoSize = True
        Me.lblSMTPEmpfaenger.Location = New System.Drawing.Point(31, 183)
        Me.lblSMTPEmpfaenger.Name = "lblSMTPEmpfaenger"
        Me.lblSMTPEmpfaenger.Size = New System.Drawing.Size(127, 13)
        Me.lblSMTPEmpfaenger.TabIndex = 96
        Me.lblSMTPEmpfaenger.Text = "Empfänger Email Adresse"
        '
        'lblSMTPAbsender
        '
        Me.lblSMTPAbsender.AutoSize = True
        Me.lblSMTPAbsender.Location = New System.Drawing.Point(37, 157)
        Me.lblSMTPAbsender.Name = "lblSMTPAbsender"
        Me.lblSMTPAbsender.Size = New System.Drawing.Size(121, 13)
        Me.lblSMTPAbsender.TabIndex = 95
        Me.lblSMTPAbsender.Text = "Absender Email Adresse"
        '
        'lblSMTPPort
        '
        Me.lblSMTPPort.AutoSize = True
        Me.lblSMTPPort.Location = New System.Drawing.Point(132, 131)
        Me.lblSMTPPort.Name = "lblSMTPPort"
        Me.lblSMTPPort.Size = New System.Drawing.Size(26, 13)
        Me.lblSMTPPort.TabIndex = 94
        Me.lblSMTPPort.Text = "Port"
        '
        'TxtSMTPAuthPassword
        '
        Me.TxtSMTPAuthPassword.Location = New System.Drawing.Point(164, 103)
        Me.TxtSMTPAuthPassword.Name = "TxtSMTPAuthPassword"
        Me.TxtSMTPAuthPassword.Size = New System.Drawing.Size(220, 20)
        Me.TxtSMTPAuthPassword.TabIndex = 2
        '
        'TxtSMTPAuthUser
        '
        Me.TxtSMTPAuthUser.Location = New System.Drawing.Point(164, 76)
        Me.TxtSMTPAuthUser.Name = "TxtSMTPAuthUser"
        Me.TxtSMTPAuthUser.Size = New System.Drawing.Size(255, 20)
        Me.TxtSMTPAuthUser.TabIndex = 1
        '
        'TxtSMTPServer
        '
        Me.TxtSMTPServer.Location = New System.Drawing.Point(164, 51)
        Me.TxtSMTPServer.Name = "TxtSMTPServer"
        Me.TxtSMTPServer.Size = New System.Drawing.Size(255, 20)
        Me.TxtSMTPServer.TabIndex = 0
        '
        'CmdFTPPasswordView
        '
        Me.CmdFTPPasswordView.Location = New System.Drawing.Point(391, 103)
        Me.CmdFTPPasswordView.Name = "CmdFTPPasswordView"
        Me.CmdFTPPasswordView.Size = New System.Drawing.Size(28, 21)
        Me.CmdFTPPasswordView.TabIndex = 3
        Me.CmdFTPPasswordView.Text = "*"
        Me.CmdFTPPasswordView.UseVisualStyleBackColor = True
        '
        'TxtSMTPEmpfaenger
        '
        Me.TxtSMTPEmpfaenger.Location = New System.Drawing.Point(164, 180)
        Me.TxtSMTPEmpfaenger.Name = "TxtSMTPEmpfaenger"
        Me.TxtSMTPEmpfaenger.Size = New System.Drawing.Size(255, 20)
        Me.TxtSMTPEmpfaenger.TabIndex = 7
        '
        'TxtSMTPAbsender
        '
        Me.TxtSMTPAbsender.Location = New System.Drawing.Point(164, 154)
        Me.TxtSMTPAbsender.Name = "TxtSMTPAbsender"
        Me.TxtSMTPAbsender.Size = New System.Drawing.Size(255, 20)
        Me.TxtSMTPAbsender.TabIndex = 6
        '
        'TxtSMTPPort
        '
        Me.TxtSMTPPort.Location = New System.Drawing.Point(164, 128)
        Me.TxtSMTPPort.Name = "TxtSMTPPort"
        Me.TxtSMTPPort.Size = New System.Drawing.Size(56, 20)
        Me.TxtSMTPPort.TabIndex = 4
        '
        'chkSMTPEnableSSL
        '
        Me.chkSMTPEnableSSL.AutoSize = True
        Me.chkSMTPEnableSSL.Location = New System.Drawing.Point(226, 130)
        Me.chkSMTPEnableSSL.Name = "chkSMTPEnableSSL"
        Me.chkSMTPEnableSSL.Size = New System.Drawing.Size(318, 17)
        Me.chkSMTPEnableSSL.TabIndex = 5
        Me.chkSMTPEnableSSL.Text = "SSL (STARTTLS) ? - Für Office 365 beispielsweise ntowendig"
        Me.chkSMTPEnableSSL.UseVisualStyleBackColor = True
        '
        'chkEmailNotice_10plus
        '
        Me.chkEmailNotice_10plus.AutoSize = True
        Me.chkEmailNotice_10plus.Location = New System.Drawing.Point(372, 206)
        Me.chkEmailNotice_10plus.Name = "chkEmailNotice_10plus"
        Me.chkEmailNotice_10plus.Size = New System.Drawing.Size(230, 17)
        Me.chkEmailNotice_10plus.TabIndex = 9
        Me.chkEmailNotice_10plus.Text = "Mehr als 10 Mails / Programmstart zulassen"
        Me.chkEmailNotice_10plus.UseVisualStyleBackColor = True
        '
        'chkEmailNotice_Hard_Error
        '
        Me.chkEmailNotice_Hard_Error.AutoSize = True
        Me.chkEmailNotice_Hard_Error.Location = New System.Drawing.Point(164, 206)
        Me.chkEmailNotice_Hard_Error.Name = "chkEmailNotice_Hard_Error"
        Me.chkEmailNotice_Hard_Error.Size = New System.Drawing.Size(187, 17)
        Me.chkEmailNotice_Hard_Error.TabIndex = 8
        Me.chkEmailNotice_Hard_Error.Text = "Mail bei Ausnahmefehler schicken"
        Me.chkEmailNotice_Hard_Error.UseVisualStyleBackColor = True
        '
        'lblSMTPVerbindungMeldung
        '
        Me.lblSMTPVerbindungMeldung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSMTPVerbindungMeldung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSMTPVerbindungMeldung.Location = New System.Drawing.Point(0, 263)
        Me.lblSMTPVerbindungMeldung.Name = "lblSMTPVerbindungMeldung"
        Me.lblSMTPVerbindungMeldung.Size = New System.Drawing.Size(672, 70)
        Me.lblSMTPVerbindungMeldung.TabIndex = 107
        Me.lblSMTPVerbindungMeldung.Text = "SMTP Verbindung"
        Me.lblSMTPVerbindungMeldung.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdMailTest
        '
        Me.CmdMailTest.Image = CType(resources.GetObject("CmdMailTest.Image"), System.Drawing.Image)
        Me.CmdMailTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdMailTest.Location = New System.Drawing.Point(164, 229)
        Me.CmdMailTest.Name = "CmdMailTest"
        Me.CmdMailTest.Size = New System.Drawing.Size(141, 31)
        Me.CmdMailTest.TabIndex = 10
        Me.CmdMailTest.Text = "testen"
        Me.CmdMailTest.UseVisualStyleBackColor = True
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(659, 333)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 108
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstAllgMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(684, 421)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.CmdMailTest)
        Me.Controls.Add(Me.lblSMTPVerbindungMeldung)
        Me.Controls.Add(Me.chkEmailNotice_10plus)
        Me.Controls.Add(Me.chkEmailNotice_Hard_Error)
        Me.Controls.Add(Me.chkSMTPEnableSSL)
        Me.Controls.Add(Me.TxtSMTPEmpfaenger)
        Me.Controls.Add(Me.TxtSMTPAbsender)
        Me.Controls.Add(Me.TxtSMTPPort)
        Me.Controls.Add(Me.CmdFTPPasswordView)
        Me.Controls.Add(Me.TxtSMTPAuthPassword)
        Me.Controls.Add(Me.TxtSMTPAuthUser)
        Me.Controls.Add(Me.TxtSMTPServer)
        Me.Controls.Add(Me.lblSMTPEmpfaenger)
        Me.Controls.Add(Me.lblSMTPAbsender)
        Me.Controls.Add(Me.lblSMTPPort)
        Me.Controls.Add(Me.lblSMTPAuthPassword)
        Me.Controls.Add(Me.lblSMTPAuthUser)
        Me.Controls.Add(Me.lblSMTPServer)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstAllgMail"
        Me.Text = "frmEinstAllgMail"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ControlHighlight As PureComponents.EntrySet.Controls.ControlHighlight
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents TxtSMTPEmpfaenger As System.Windows.Forms.TextBox
    Friend WithEvents TxtSMTPAbsender As System.Windows.Forms.TextBox
    Friend WithEvents TxtSMTPPort As System.Windows.Forms.TextBox
    Friend WithEvents CmdFTPPasswordView As System.Windows.Forms.Button
    Friend WithEvents TxtSMTPAuthPassword As System.Windows.Forms.TextBox
    Friend WithEvents TxtSMTPAuthUser As System.Windows.Forms.TextBox
    Friend WithEvents TxtSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents lblSMTPEmpfaenger As System.Windows.Forms.Label
    Friend WithEvents lblSMTPAbsender As System.Windows.Forms.Label
    Friend WithEvents lblSMTPPort As System.Windows.Forms.Label
    Friend WithEvents lblSMTPAuthPassword As System.Windows.Forms.Label
    Friend WithEvents lblSMTPAuthUser As System.Windows.Forms.Label
    Friend WithEvents lblSMTPServer As System.Windows.Forms.Label
    Friend WithEvents CmdMailTest As System.Windows.Forms.Button
    Friend WithEvents lblSMTPVerbindungMeldung As System.Windows.Forms.Label
    Friend WithEvents chkEmailNotice_10plus As System.Windows.Forms.CheckBox
    Friend WithEvents chkEmailNotice_Hard_Error As System.Windows.Forms.CheckBox
    Friend WithEvents chkSMTPEnableSSL As System.Windows.Forms.CheckBox
    Friend WithEvents LblRechtsUnten As System.Windows.Forms.Label
End Class
