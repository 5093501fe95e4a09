<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstAllgMySQL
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
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.ControlHighlight = New PureComponents.EntrySet.Controls.ControlHighlight()
        Me.ChkUseAPI = New System.Windows.Forms.CheckBox()
        Me.PanelSSH = New System.Windows.Forms.Panel()
        Me.TxtProtokollSSH = New System.Windows.Forms.TextBox()
        Me.LblSSHTunnelzustand = New System.Windows.Forms.Label()
        Me.Cmd1_SSHTunnelConnectiontest = New System.Windows.Forms.Button()
        Me.CmdSSHTunnelPasswordView = New System.Windows.Forms.Button()
        Me.LblSSHTunnelPassword = New System.Windows.Forms.Label()
        Me.LblSSHTunnelListenIP = New System.Windows.Forms.Label()
        Me.LblSSHTunnelRemotePort = New System.Windows.Forms.Label()
        Me.LblSSHTunnelPort = New System.Windows.Forms.Label()
        Me.lblBemSSHPort = New System.Windows.Forms.Label()
        Me.lblBemSSHHostPort = New System.Windows.Forms.Label()
        Me.lblBemSSHListenIP = New System.Windows.Forms.Label()
        Me.lblBemSSHHostname = New System.Windows.Forms.Label()
        Me.txtSSHPort = New System.Windows.Forms.TextBox()
        Me.txtSSHHostPort = New System.Windows.Forms.TextBox()
        Me.txtSSHListenIP = New System.Windows.Forms.TextBox()
        Me.txtSSHPassword = New System.Windows.Forms.TextBox()
        Me.txtSSHUSERID = New System.Windows.Forms.TextBox()
        Me.txtSSHHostname = New System.Windows.Forms.TextBox()
        Me.lblSSHUserId = New System.Windows.Forms.Label()
        Me.lblSSHHostname = New System.Windows.Forms.Label()
        Me.chkSSHUse = New PureComponents.EntrySet.Controls.CheckBox()
        Me.PanelWebadresse = New System.Windows.Forms.Panel()
        Me.chkMYSQLAutoConnectOnOpenSettings = New System.Windows.Forms.CheckBox()
        Me.TxtShopadresse = New System.Windows.Forms.TextBox()
        Me.LblShopadresse = New System.Windows.Forms.Label()
        Me.cmdInternetShopoeffnen = New System.Windows.Forms.Button()
        Me.PanelMySQL = New System.Windows.Forms.Panel()
        Me.ComboMySQLDataBase = New System.Windows.Forms.ComboBox()
        Me.LblMySQLzustand = New System.Windows.Forms.Label()
        Me.TxtProtokollMySQL = New System.Windows.Forms.TextBox()
        Me.Cmd3_MySQLDatenbanktest = New System.Windows.Forms.Button()
        Me.Cmd2_MySQLTest = New System.Windows.Forms.Button()
        Me.lblBemMySQLPort = New System.Windows.Forms.Label()
        Me.lblMySQLRetryConnectWaitTimeInSeconds = New System.Windows.Forms.Label()
        Me.CmdMySQLPasswordView = New System.Windows.Forms.Button()
        Me.nudMySQLRetryConnectWaitTimeInSeconds = New System.Windows.Forms.NumericUpDown()
        Me.NUDMySQLRetryConnectAttempt = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMySQLPassword = New System.Windows.Forms.Label()
        Me.lblMySQLUserID = New System.Windows.Forms.Label()
        Me.lblMySQLServerIP = New System.Windows.Forms.Label()
        Me.txtMySQLPort = New System.Windows.Forms.TextBox()
        Me.txtMySQLUserID = New System.Windows.Forms.TextBox()
        Me.txtMySQLServerIP = New System.Windows.Forms.TextBox()
        Me.lblMySQLRetryConnectAttempt = New System.Windows.Forms.Label()
        Me.lblBemMySQLServerIP = New System.Windows.Forms.Label()
        Me.txtMySQLPassword = New System.Windows.Forms.TextBox()
        Me.PanelSCSWTabelle = New System.Windows.Forms.Panel()
        Me.TxtSCSWDBTabelleTest = New System.Windows.Forms.TextBox()
        Me.Cmd4_SCSWDBTabelleTest = New System.Windows.Forms.Button()
        Me.LblSCSWDBTabelle = New System.Windows.Forms.Label()
        Me.PanelAPI = New System.Windows.Forms.Panel()
        Me.ChkUseDigestAuth = New System.Windows.Forms.CheckBox()
        Me.ChkUseAPIMedienViaFTP = New System.Windows.Forms.CheckBox()
        Me.LblAPIZustand = New System.Windows.Forms.Label()
        Me.TxtProtokollAPI = New System.Windows.Forms.TextBox()
        Me.CmdAdminBackend = New System.Windows.Forms.Button()
        Me.TxtAPIPassword = New System.Windows.Forms.TextBox()
        Me.TxtAPIUsername = New System.Windows.Forms.TextBox()
        Me.Cmd5_APIPrüfen = New System.Windows.Forms.Button()
        Me.LblAPIUsername = New System.Windows.Forms.Label()
        Me.CmdAPIPasswordView = New System.Windows.Forms.Button()
        Me.LblAPIPassword = New System.Windows.Forms.Label()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSSH.SuspendLayout()
        Me.PanelWebadresse.SuspendLayout()
        Me.PanelMySQL.SuspendLayout()
        CType(Me.nudMySQLRetryConnectWaitTimeInSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDMySQLRetryConnectAttempt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSCSWTabelle.SuspendLayout()
        Me.PanelAPI.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.SteelBlue
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(908, 35)
        Me.PanelOben.TabIndex = 88
        '
        'lblHeadline
        '
        Me.lblHeadline.BackColor = System.Drawing.Color.SteelBlue
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadline.ForeColor = System.Drawing.Color.White
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(535, 23)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Hier sind die Einstellungen für den Datenbankzugriff auf die MySQL Datenbank von " &
    "Shopware zu hinterlegen."
        '
        'ControlHighlight
        '
        Me.ControlHighlight.DescriptionControl = Nothing
        Me.ControlHighlight.FocusBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ControlHighlight.HostingForm = Me
        '
        'ChkUseAPI
        '
        Me.ChkUseAPI.AutoSize = True
        Me.ChkUseAPI.Location = New System.Drawing.Point(143, 61)
        Me.ChkUseAPI.Name = "ChkUseAPI"
        Me.ChkUseAPI.Size = New System.Drawing.Size(302, 17)
        Me.ChkUseAPI.TabIndex = 5
        Me.ChkUseAPI.Text = "API für Synchronisation nutzen? Empfehlung: einschalten !"
        Me.ChkUseAPI.UseVisualStyleBackColor = True
        '
        'PanelSSH
        '
        Me.PanelSSH.Controls.Add(Me.TxtProtokollSSH)
        Me.PanelSSH.Controls.Add(Me.LblSSHTunnelzustand)
        Me.PanelSSH.Controls.Add(Me.Cmd1_SSHTunnelConnectiontest)
        Me.PanelSSH.Controls.Add(Me.CmdSSHTunnelPasswordView)
        Me.PanelSSH.Controls.Add(Me.LblSSHTunnelPassword)
        Me.PanelSSH.Controls.Add(Me.LblSSHTunnelListenIP)
        Me.PanelSSH.Controls.Add(Me.LblSSHTunnelRemotePort)
        Me.PanelSSH.Controls.Add(Me.LblSSHTunnelPort)
        Me.PanelSSH.Controls.Add(Me.lblBemSSHPort)
        Me.PanelSSH.Controls.Add(Me.lblBemSSHHostPort)
        Me.PanelSSH.Controls.Add(Me.lblBemSSHListenIP)
        Me.PanelSSH.Controls.Add(Me.lblBemSSHHostname)
        Me.PanelSSH.Controls.Add(Me.txtSSHPort)
        Me.PanelSSH.Controls.Add(Me.txtSSHHostPort)
        Me.PanelSSH.Controls.Add(Me.txtSSHListenIP)
        Me.PanelSSH.Controls.Add(Me.txtSSHPassword)
        Me.PanelSSH.Controls.Add(Me.txtSSHUSERID)
        Me.PanelSSH.Controls.Add(Me.txtSSHHostname)
        Me.PanelSSH.Controls.Add(Me.lblSSHUserId)
        Me.PanelSSH.Controls.Add(Me.lblSSHHostname)
        Me.PanelSSH.Controls.Add(Me.chkSSHUse)
        Me.PanelSSH.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSSH.Location = New System.Drawing.Point(0, 102)
        Me.PanelSSH.Name = "PanelSSH"
        Me.PanelSSH.Size = New System.Drawing.Size(908, 182)
        Me.PanelSSH.TabIndex = 133
        '
        'TxtProtokollSSH
        '
        Me.TxtProtokollSSH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtProtokollSSH.BackColor = System.Drawing.SystemColors.Control
        Me.TxtProtokollSSH.Location = New System.Drawing.Point(528, 25)
        Me.TxtProtokollSSH.Multiline = True
        Me.TxtProtokollSSH.Name = "TxtProtokollSSH"
        Me.TxtProtokollSSH.ReadOnly = True
        Me.TxtProtokollSSH.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtProtokollSSH.Size = New System.Drawing.Size(372, 146)
        Me.TxtProtokollSSH.TabIndex = 167
        Me.TxtProtokollSSH.Tag = "indirekt"
        Me.TxtProtokollSSH.Text = "SSH Tunnel Protokoll"
        '
        'LblSSHTunnelzustand
        '
        Me.LblSSHTunnelzustand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblSSHTunnelzustand.BackColor = System.Drawing.Color.LightPink
        Me.LblSSHTunnelzustand.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblSSHTunnelzustand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSSHTunnelzustand.Location = New System.Drawing.Point(528, 5)
        Me.LblSSHTunnelzustand.Name = "LblSSHTunnelzustand"
        Me.LblSSHTunnelzustand.Size = New System.Drawing.Size(372, 17)
        Me.LblSSHTunnelzustand.TabIndex = 168
        Me.LblSSHTunnelzustand.Text = "SSH Tunnel ist nicht aufgebaut"
        Me.LblSSHTunnelzustand.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Cmd1_SSHTunnelConnectiontest
        '
        Me.Cmd1_SSHTunnelConnectiontest.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd1_SSHTunnelConnectiontest.Enabled = False
        Me.Cmd1_SSHTunnelConnectiontest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Cmd1_SSHTunnelConnectiontest.Location = New System.Drawing.Point(306, 141)
        Me.Cmd1_SSHTunnelConnectiontest.Name = "Cmd1_SSHTunnelConnectiontest"
        Me.Cmd1_SSHTunnelConnectiontest.Size = New System.Drawing.Size(173, 30)
        Me.Cmd1_SSHTunnelConnectiontest.TabIndex = 11
        Me.Cmd1_SSHTunnelConnectiontest.Text = "1. SSH Verbindungstest"
        Me.Cmd1_SSHTunnelConnectiontest.UseVisualStyleBackColor = False
        '
        'CmdSSHTunnelPasswordView
        '
        Me.CmdSSHTunnelPasswordView.Location = New System.Drawing.Point(272, 77)
        Me.CmdSSHTunnelPasswordView.Name = "CmdSSHTunnelPasswordView"
        Me.CmdSSHTunnelPasswordView.Size = New System.Drawing.Size(28, 20)
        Me.CmdSSHTunnelPasswordView.TabIndex = 4
        Me.CmdSSHTunnelPasswordView.Text = "*"
        Me.CmdSSHTunnelPasswordView.UseVisualStyleBackColor = True
        '
        'LblSSHTunnelPassword
        '
        Me.LblSSHTunnelPassword.AutoSize = True
        Me.LblSSHTunnelPassword.Location = New System.Drawing.Point(59, 80)
        Me.LblSSHTunnelPassword.Name = "LblSSHTunnelPassword"
        Me.LblSSHTunnelPassword.Size = New System.Drawing.Size(77, 13)
        Me.LblSSHTunnelPassword.TabIndex = 144
        Me.LblSSHTunnelPassword.Text = "SSH Kennwort"
        '
        'LblSSHTunnelListenIP
        '
        Me.LblSSHTunnelListenIP.AutoSize = True
        Me.LblSSHTunnelListenIP.Location = New System.Drawing.Point(62, 107)
        Me.LblSSHTunnelListenIP.Name = "LblSSHTunnelListenIP"
        Me.LblSSHTunnelListenIP.Size = New System.Drawing.Size(73, 13)
        Me.LblSSHTunnelListenIP.TabIndex = 145
        Me.LblSSHTunnelListenIP.Text = "SSH Listen IP"
        '
        'LblSSHTunnelRemotePort
        '
        Me.LblSSHTunnelRemotePort.AutoSize = True
        Me.LblSSHTunnelRemotePort.Location = New System.Drawing.Point(45, 132)
        Me.LblSSHTunnelRemotePort.Name = "LblSSHTunnelRemotePort"
        Me.LblSSHTunnelRemotePort.Size = New System.Drawing.Size(91, 13)
        Me.LblSSHTunnelRemotePort.TabIndex = 146
        Me.LblSSHTunnelRemotePort.Text = "SSH Remote Port"
        '
        'LblSSHTunnelPort
        '
        Me.LblSSHTunnelPort.AutoSize = True
        Me.LblSSHTunnelPort.Location = New System.Drawing.Point(85, 158)
        Me.LblSSHTunnelPort.Name = "LblSSHTunnelPort"
        Me.LblSSHTunnelPort.Size = New System.Drawing.Size(51, 13)
        Me.LblSSHTunnelPort.TabIndex = 147
        Me.LblSSHTunnelPort.Text = "SSH Port"
        '
        'lblBemSSHPort
        '
        Me.lblBemSSHPort.AutoSize = True
        Me.lblBemSSHPort.Location = New System.Drawing.Point(208, 158)
        Me.lblBemSSHPort.Name = "lblBemSSHPort"
        Me.lblBemSSHPort.Size = New System.Drawing.Size(63, 13)
        Me.lblBemSSHPort.TabIndex = 10
        Me.lblBemSSHPort.Text = "meistens 22"
        '
        'lblBemSSHHostPort
        '
        Me.lblBemSSHHostPort.AutoSize = True
        Me.lblBemSSHHostPort.Location = New System.Drawing.Point(208, 132)
        Me.lblBemSSHHostPort.Name = "lblBemSSHHostPort"
        Me.lblBemSSHHostPort.Size = New System.Drawing.Size(75, 13)
        Me.lblBemSSHHostPort.TabIndex = 8
        Me.lblBemSSHHostPort.Text = "meistens 3306"
        '
        'lblBemSSHListenIP
        '
        Me.lblBemSSHListenIP.AutoSize = True
        Me.lblBemSSHListenIP.Location = New System.Drawing.Point(306, 106)
        Me.lblBemSSHListenIP.Name = "lblBemSSHListenIP"
        Me.lblBemSSHListenIP.Size = New System.Drawing.Size(96, 13)
        Me.lblBemSSHListenIP.TabIndex = 6
        Me.lblBemSSHListenIP.Text = "meistens 127.0.0.1"
        '
        'lblBemSSHHostname
        '
        Me.lblBemSSHHostname.AutoSize = True
        Me.lblBemSSHHostname.Location = New System.Drawing.Point(306, 28)
        Me.lblBemSSHHostname.Name = "lblBemSSHHostname"
        Me.lblBemSSHHostname.Size = New System.Drawing.Size(140, 13)
        Me.lblBemSSHHostname.TabIndex = 1
        Me.lblBemSSHHostname.Text = "IP Adresse vom SSH Server"
        '
        'txtSSHPort
        '
        Me.txtSSHPort.Location = New System.Drawing.Point(142, 155)
        Me.txtSSHPort.Name = "txtSSHPort"
        Me.txtSSHPort.Size = New System.Drawing.Size(60, 20)
        Me.txtSSHPort.TabIndex = 9
        '
        'txtSSHHostPort
        '
        Me.txtSSHHostPort.Location = New System.Drawing.Point(142, 129)
        Me.txtSSHHostPort.Name = "txtSSHHostPort"
        Me.txtSSHHostPort.Size = New System.Drawing.Size(60, 20)
        Me.txtSSHHostPort.TabIndex = 7
        '
        'txtSSHListenIP
        '
        Me.txtSSHListenIP.Location = New System.Drawing.Point(142, 103)
        Me.txtSSHListenIP.Name = "txtSSHListenIP"
        Me.txtSSHListenIP.Size = New System.Drawing.Size(158, 20)
        Me.txtSSHListenIP.TabIndex = 5
        '
        'txtSSHPassword
        '
        Me.txtSSHPassword.Location = New System.Drawing.Point(142, 77)
        Me.txtSSHPassword.Name = "txtSSHPassword"
        Me.txtSSHPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSSHPassword.Size = New System.Drawing.Size(124, 20)
        Me.txtSSHPassword.TabIndex = 3
        '
        'txtSSHUSERID
        '
        Me.txtSSHUSERID.Location = New System.Drawing.Point(142, 51)
        Me.txtSSHUSERID.Name = "txtSSHUSERID"
        Me.txtSSHUSERID.Size = New System.Drawing.Size(158, 20)
        Me.txtSSHUSERID.TabIndex = 2
        '
        'txtSSHHostname
        '
        Me.txtSSHHostname.Location = New System.Drawing.Point(142, 25)
        Me.txtSSHHostname.Name = "txtSSHHostname"
        Me.txtSSHHostname.Size = New System.Drawing.Size(158, 20)
        Me.txtSSHHostname.TabIndex = 0
        '
        'lblSSHUserId
        '
        Me.lblSSHUserId.AutoSize = True
        Me.lblSSHUserId.Location = New System.Drawing.Point(36, 54)
        Me.lblSSHUserId.Name = "lblSSHUserId"
        Me.lblSSHUserId.Size = New System.Drawing.Size(100, 13)
        Me.lblSSHUserId.TabIndex = 9
        Me.lblSSHUserId.Text = "SSH Benutzername"
        '
        'lblSSHHostname
        '
        Me.lblSSHHostname.AutoSize = True
        Me.lblSSHHostname.Location = New System.Drawing.Point(36, 28)
        Me.lblSSHHostname.Name = "lblSSHHostname"
        Me.lblSSHHostname.Size = New System.Drawing.Size(100, 13)
        Me.lblSSHHostname.TabIndex = 9
        Me.lblSSHHostname.Text = "SSH Serveradresse"
        '
        'chkSSHUse
        '
        Me.chkSSHUse.Description = Nothing
        Me.chkSSHUse.Location = New System.Drawing.Point(14, 6)
        Me.chkSSHUse.Name = "chkSSHUse"
        Me.chkSSHUse.Size = New System.Drawing.Size(146, 17)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkSSHUse.Style = CheckBoxStyle1
        Me.chkSSHUse.TabIndex = 7
        Me.chkSSHUse.Text = "SSH Tunnel verwenden"
        '
        'PanelWebadresse
        '
        Me.PanelWebadresse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelWebadresse.Controls.Add(Me.chkMYSQLAutoConnectOnOpenSettings)
        Me.PanelWebadresse.Controls.Add(Me.TxtShopadresse)
        Me.PanelWebadresse.Controls.Add(Me.LblShopadresse)
        Me.PanelWebadresse.Controls.Add(Me.cmdInternetShopoeffnen)
        Me.PanelWebadresse.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelWebadresse.Location = New System.Drawing.Point(0, 35)
        Me.PanelWebadresse.Name = "PanelWebadresse"
        Me.PanelWebadresse.Size = New System.Drawing.Size(908, 67)
        Me.PanelWebadresse.TabIndex = 134
        '
        'chkMYSQLAutoConnectOnOpenSettings
        '
        Me.chkMYSQLAutoConnectOnOpenSettings.AutoSize = True
        Me.chkMYSQLAutoConnectOnOpenSettings.Location = New System.Drawing.Point(12, 42)
        Me.chkMYSQLAutoConnectOnOpenSettings.Name = "chkMYSQLAutoConnectOnOpenSettings"
        Me.chkMYSQLAutoConnectOnOpenSettings.Size = New System.Drawing.Size(277, 17)
        Me.chkMYSQLAutoConnectOnOpenSettings.TabIndex = 138
        Me.chkMYSQLAutoConnectOnOpenSettings.Text = "automatisch beim Öffnen der Einstellungen verbinden"
        Me.chkMYSQLAutoConnectOnOpenSettings.UseVisualStyleBackColor = True
        '
        'TxtShopadresse
        '
        Me.TxtShopadresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtShopadresse.Location = New System.Drawing.Point(143, 7)
        Me.TxtShopadresse.Name = "TxtShopadresse"
        Me.TxtShopadresse.Size = New System.Drawing.Size(382, 29)
        Me.TxtShopadresse.TabIndex = 0
        '
        'LblShopadresse
        '
        Me.LblShopadresse.AutoSize = True
        Me.LblShopadresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblShopadresse.Location = New System.Drawing.Point(15, 10)
        Me.LblShopadresse.Name = "LblShopadresse"
        Me.LblShopadresse.Size = New System.Drawing.Size(122, 24)
        Me.LblShopadresse.TabIndex = 131
        Me.LblShopadresse.Text = "Shopadresse"
        '
        'cmdInternetShopoeffnen
        '
        Me.cmdInternetShopoeffnen.Image = My.Resources.Resources.world
        Me.cmdInternetShopoeffnen.Location = New System.Drawing.Point(531, 7)
        Me.cmdInternetShopoeffnen.Name = "cmdInternetShopoeffnen"
        Me.cmdInternetShopoeffnen.Size = New System.Drawing.Size(28, 29)
        Me.cmdInternetShopoeffnen.TabIndex = 1
        Me.cmdInternetShopoeffnen.UseVisualStyleBackColor = True
        '
        'PanelMySQL
        '
        Me.PanelMySQL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelMySQL.Controls.Add(Me.ComboMySQLDataBase)
        Me.PanelMySQL.Controls.Add(Me.LblMySQLzustand)
        Me.PanelMySQL.Controls.Add(Me.TxtProtokollMySQL)
        Me.PanelMySQL.Controls.Add(Me.Cmd3_MySQLDatenbanktest)
        Me.PanelMySQL.Controls.Add(Me.Cmd2_MySQLTest)
        Me.PanelMySQL.Controls.Add(Me.lblBemMySQLPort)
        Me.PanelMySQL.Controls.Add(Me.lblMySQLRetryConnectWaitTimeInSeconds)
        Me.PanelMySQL.Controls.Add(Me.CmdMySQLPasswordView)
        Me.PanelMySQL.Controls.Add(Me.nudMySQLRetryConnectWaitTimeInSeconds)
        Me.PanelMySQL.Controls.Add(Me.NUDMySQLRetryConnectAttempt)
        Me.PanelMySQL.Controls.Add(Me.Label4)
        Me.PanelMySQL.Controls.Add(Me.Label3)
        Me.PanelMySQL.Controls.Add(Me.lblMySQLPassword)
        Me.PanelMySQL.Controls.Add(Me.lblMySQLUserID)
        Me.PanelMySQL.Controls.Add(Me.lblMySQLServerIP)
        Me.PanelMySQL.Controls.Add(Me.txtMySQLPort)
        Me.PanelMySQL.Controls.Add(Me.txtMySQLUserID)
        Me.PanelMySQL.Controls.Add(Me.txtMySQLServerIP)
        Me.PanelMySQL.Controls.Add(Me.lblMySQLRetryConnectAttempt)
        Me.PanelMySQL.Controls.Add(Me.lblBemMySQLServerIP)
        Me.PanelMySQL.Controls.Add(Me.txtMySQLPassword)
        Me.PanelMySQL.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelMySQL.Location = New System.Drawing.Point(0, 284)
        Me.PanelMySQL.Name = "PanelMySQL"
        Me.PanelMySQL.Size = New System.Drawing.Size(908, 165)
        Me.PanelMySQL.TabIndex = 135
        '
        'ComboMySQLDataBase
        '
        Me.ComboMySQLDataBase.FormattingEnabled = True
        Me.ComboMySQLDataBase.Location = New System.Drawing.Point(142, 124)
        Me.ComboMySQLDataBase.Name = "ComboMySQLDataBase"
        Me.ComboMySQLDataBase.Size = New System.Drawing.Size(158, 21)
        Me.ComboMySQLDataBase.TabIndex = 12
        '
        'LblMySQLzustand
        '
        Me.LblMySQLzustand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblMySQLzustand.BackColor = System.Drawing.Color.LightPink
        Me.LblMySQLzustand.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblMySQLzustand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMySQLzustand.Location = New System.Drawing.Point(525, 9)
        Me.LblMySQLzustand.Name = "LblMySQLzustand"
        Me.LblMySQLzustand.Size = New System.Drawing.Size(374, 13)
        Me.LblMySQLzustand.TabIndex = 169
        Me.LblMySQLzustand.Text = "MySQL Verbindung ist nicht aufgebaut"
        Me.LblMySQLzustand.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtProtokollMySQL
        '
        Me.TxtProtokollMySQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtProtokollMySQL.BackColor = System.Drawing.SystemColors.Control
        Me.TxtProtokollMySQL.Location = New System.Drawing.Point(525, 25)
        Me.TxtProtokollMySQL.Multiline = True
        Me.TxtProtokollMySQL.Name = "TxtProtokollMySQL"
        Me.TxtProtokollMySQL.ReadOnly = True
        Me.TxtProtokollMySQL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtProtokollMySQL.Size = New System.Drawing.Size(374, 127)
        Me.TxtProtokollMySQL.TabIndex = 168
        Me.TxtProtokollMySQL.Tag = "indirekt"
        Me.TxtProtokollMySQL.Text = "MySQL Verbindungsprotokoll"
        '
        'Cmd3_MySQLDatenbanktest
        '
        Me.Cmd3_MySQLDatenbanktest.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd3_MySQLDatenbanktest.Enabled = False
        Me.Cmd3_MySQLDatenbanktest.Location = New System.Drawing.Point(306, 120)
        Me.Cmd3_MySQLDatenbanktest.Name = "Cmd3_MySQLDatenbanktest"
        Me.Cmd3_MySQLDatenbanktest.Size = New System.Drawing.Size(165, 30)
        Me.Cmd3_MySQLDatenbanktest.TabIndex = 13
        Me.Cmd3_MySQLDatenbanktest.Text = "3. MySQL Datenbanktest"
        Me.Cmd3_MySQLDatenbanktest.UseVisualStyleBackColor = False
        '
        'Cmd2_MySQLTest
        '
        Me.Cmd2_MySQLTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd2_MySQLTest.Enabled = False
        Me.Cmd2_MySQLTest.Location = New System.Drawing.Point(306, 84)
        Me.Cmd2_MySQLTest.Name = "Cmd2_MySQLTest"
        Me.Cmd2_MySQLTest.Size = New System.Drawing.Size(165, 30)
        Me.Cmd2_MySQLTest.TabIndex = 11
        Me.Cmd2_MySQLTest.Text = "2. MySQL Verbindungstest"
        Me.Cmd2_MySQLTest.UseVisualStyleBackColor = False
        '
        'lblBemMySQLPort
        '
        Me.lblBemMySQLPort.AutoSize = True
        Me.lblBemMySQLPort.Location = New System.Drawing.Point(208, 87)
        Me.lblBemMySQLPort.Name = "lblBemMySQLPort"
        Me.lblBemMySQLPort.Size = New System.Drawing.Size(75, 13)
        Me.lblBemMySQLPort.TabIndex = 10
        Me.lblBemMySQLPort.Text = "meistens 3306"
        '
        'lblMySQLRetryConnectWaitTimeInSeconds
        '
        Me.lblMySQLRetryConnectWaitTimeInSeconds.AutoSize = True
        Me.lblMySQLRetryConnectWaitTimeInSeconds.Location = New System.Drawing.Point(357, 60)
        Me.lblMySQLRetryConnectWaitTimeInSeconds.Name = "lblMySQLRetryConnectWaitTimeInSeconds"
        Me.lblMySQLRetryConnectWaitTimeInSeconds.Size = New System.Drawing.Size(156, 13)
        Me.lblMySQLRetryConnectWaitTimeInSeconds.TabIndex = 8
        Me.lblMySQLRetryConnectWaitTimeInSeconds.Text = "Zeit zw. Verbindungsversuchen"
        '
        'CmdMySQLPasswordView
        '
        Me.CmdMySQLPasswordView.Location = New System.Drawing.Point(272, 58)
        Me.CmdMySQLPasswordView.Name = "CmdMySQLPasswordView"
        Me.CmdMySQLPasswordView.Size = New System.Drawing.Size(28, 20)
        Me.CmdMySQLPasswordView.TabIndex = 6
        Me.CmdMySQLPasswordView.Text = "*"
        Me.CmdMySQLPasswordView.UseVisualStyleBackColor = True
        '
        'nudMySQLRetryConnectWaitTimeInSeconds
        '
        Me.nudMySQLRetryConnectWaitTimeInSeconds.Location = New System.Drawing.Point(306, 58)
        Me.nudMySQLRetryConnectWaitTimeInSeconds.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMySQLRetryConnectWaitTimeInSeconds.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMySQLRetryConnectWaitTimeInSeconds.Name = "nudMySQLRetryConnectWaitTimeInSeconds"
        Me.nudMySQLRetryConnectWaitTimeInSeconds.Size = New System.Drawing.Size(45, 20)
        Me.nudMySQLRetryConnectWaitTimeInSeconds.TabIndex = 7
        Me.nudMySQLRetryConnectWaitTimeInSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudMySQLRetryConnectWaitTimeInSeconds.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUDMySQLRetryConnectAttempt
        '
        Me.NUDMySQLRetryConnectAttempt.Location = New System.Drawing.Point(306, 33)
        Me.NUDMySQLRetryConnectAttempt.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUDMySQLRetryConnectAttempt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDMySQLRetryConnectAttempt.Name = "NUDMySQLRetryConnectAttempt"
        Me.NUDMySQLRetryConnectAttempt.Size = New System.Drawing.Size(45, 20)
        Me.NUDMySQLRetryConnectAttempt.TabIndex = 3
        Me.NUDMySQLRetryConnectAttempt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUDMySQLRetryConnectAttempt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(124, 13)
        Me.Label4.TabIndex = 146
        Me.Label4.Text = "MySQL Datenbankname"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(72, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 146
        Me.Label3.Text = "MySQL Port"
        '
        'lblMySQLPassword
        '
        Me.lblMySQLPassword.AutoSize = True
        Me.lblMySQLPassword.Location = New System.Drawing.Point(46, 61)
        Me.lblMySQLPassword.Name = "lblMySQLPassword"
        Me.lblMySQLPassword.Size = New System.Drawing.Size(90, 13)
        Me.lblMySQLPassword.TabIndex = 146
        Me.lblMySQLPassword.Text = "MySQL Kennwort"
        '
        'lblMySQLUserID
        '
        Me.lblMySQLUserID.AutoSize = True
        Me.lblMySQLUserID.Location = New System.Drawing.Point(23, 35)
        Me.lblMySQLUserID.Name = "lblMySQLUserID"
        Me.lblMySQLUserID.Size = New System.Drawing.Size(113, 13)
        Me.lblMySQLUserID.TabIndex = 146
        Me.lblMySQLUserID.Text = "MySQL Benutzername"
        '
        'lblMySQLServerIP
        '
        Me.lblMySQLServerIP.AutoSize = True
        Me.lblMySQLServerIP.Location = New System.Drawing.Point(23, 9)
        Me.lblMySQLServerIP.Name = "lblMySQLServerIP"
        Me.lblMySQLServerIP.Size = New System.Drawing.Size(113, 13)
        Me.lblMySQLServerIP.TabIndex = 146
        Me.lblMySQLServerIP.Text = "MySQL Serveradresse"
        '
        'txtMySQLPort
        '
        Me.txtMySQLPort.Location = New System.Drawing.Point(142, 84)
        Me.txtMySQLPort.Name = "txtMySQLPort"
        Me.txtMySQLPort.Size = New System.Drawing.Size(60, 20)
        Me.txtMySQLPort.TabIndex = 9
        '
        'txtMySQLUserID
        '
        Me.txtMySQLUserID.Location = New System.Drawing.Point(142, 32)
        Me.txtMySQLUserID.Name = "txtMySQLUserID"
        Me.txtMySQLUserID.Size = New System.Drawing.Size(158, 20)
        Me.txtMySQLUserID.TabIndex = 2
        '
        'txtMySQLServerIP
        '
        Me.txtMySQLServerIP.Location = New System.Drawing.Point(142, 6)
        Me.txtMySQLServerIP.Name = "txtMySQLServerIP"
        Me.txtMySQLServerIP.Size = New System.Drawing.Size(158, 20)
        Me.txtMySQLServerIP.TabIndex = 0
        '
        'lblMySQLRetryConnectAttempt
        '
        Me.lblMySQLRetryConnectAttempt.AutoSize = True
        Me.lblMySQLRetryConnectAttempt.Location = New System.Drawing.Point(357, 35)
        Me.lblMySQLRetryConnectAttempt.Name = "lblMySQLRetryConnectAttempt"
        Me.lblMySQLRetryConnectAttempt.Size = New System.Drawing.Size(145, 13)
        Me.lblMySQLRetryConnectAttempt.TabIndex = 4
        Me.lblMySQLRetryConnectAttempt.Text = "Anzahl Verbindungsversuche"
        '
        'lblBemMySQLServerIP
        '
        Me.lblBemMySQLServerIP.AutoSize = True
        Me.lblBemMySQLServerIP.Location = New System.Drawing.Point(306, 9)
        Me.lblBemMySQLServerIP.Name = "lblBemMySQLServerIP"
        Me.lblBemMySQLServerIP.Size = New System.Drawing.Size(207, 13)
        Me.lblBemMySQLServerIP.TabIndex = 1
        Me.lblBemMySQLServerIP.Text = "bei SSH Verbindungen meistens 127.0.0.1"
        '
        'txtMySQLPassword
        '
        Me.txtMySQLPassword.Location = New System.Drawing.Point(142, 58)
        Me.txtMySQLPassword.Name = "txtMySQLPassword"
        Me.txtMySQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMySQLPassword.Size = New System.Drawing.Size(124, 20)
        Me.txtMySQLPassword.TabIndex = 5
        '
        'PanelSCSWTabelle
        '
        Me.PanelSCSWTabelle.Controls.Add(Me.TxtSCSWDBTabelleTest)
        Me.PanelSCSWTabelle.Controls.Add(Me.Cmd4_SCSWDBTabelleTest)
        Me.PanelSCSWTabelle.Controls.Add(Me.LblSCSWDBTabelle)
        Me.PanelSCSWTabelle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSCSWTabelle.Location = New System.Drawing.Point(0, 449)
        Me.PanelSCSWTabelle.Name = "PanelSCSWTabelle"
        Me.PanelSCSWTabelle.Size = New System.Drawing.Size(908, 44)
        Me.PanelSCSWTabelle.TabIndex = 136
        '
        'TxtSCSWDBTabelleTest
        '
        Me.TxtSCSWDBTabelleTest.Location = New System.Drawing.Point(525, 13)
        Me.TxtSCSWDBTabelleTest.Name = "TxtSCSWDBTabelleTest"
        Me.TxtSCSWDBTabelleTest.ReadOnly = True
        Me.TxtSCSWDBTabelleTest.Size = New System.Drawing.Size(375, 20)
        Me.TxtSCSWDBTabelleTest.TabIndex = 190
        Me.TxtSCSWDBTabelleTest.Tag = "indirekt"
        '
        'Cmd4_SCSWDBTabelleTest
        '
        Me.Cmd4_SCSWDBTabelleTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd4_SCSWDBTabelleTest.Enabled = False
        Me.Cmd4_SCSWDBTabelleTest.Location = New System.Drawing.Point(306, 3)
        Me.Cmd4_SCSWDBTabelleTest.Name = "Cmd4_SCSWDBTabelleTest"
        Me.Cmd4_SCSWDBTabelleTest.Size = New System.Drawing.Size(165, 30)
        Me.Cmd4_SCSWDBTabelleTest.TabIndex = 0
        Me.Cmd4_SCSWDBTabelleTest.Text = "4. SCSW Tabelle prüfen"
        Me.Cmd4_SCSWDBTabelleTest.UseVisualStyleBackColor = False
        '
        'LblSCSWDBTabelle
        '
        Me.LblSCSWDBTabelle.AutoSize = True
        Me.LblSCSWDBTabelle.Location = New System.Drawing.Point(14, 16)
        Me.LblSCSWDBTabelle.Name = "LblSCSWDBTabelle"
        Me.LblSCSWDBTabelle.Size = New System.Drawing.Size(230, 13)
        Me.LblSCSWDBTabelle.TabIndex = 189
        Me.LblSCSWDBTabelle.Text = "Prüfen der ShopConnectFlex Datenbanktabelle"
        '
        'PanelAPI
        '
        Me.PanelAPI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelAPI.Controls.Add(Me.ChkUseDigestAuth)
        Me.PanelAPI.Controls.Add(Me.ChkUseAPIMedienViaFTP)
        Me.PanelAPI.Controls.Add(Me.ChkUseAPI)
        Me.PanelAPI.Controls.Add(Me.LblAPIZustand)
        Me.PanelAPI.Controls.Add(Me.TxtProtokollAPI)
        Me.PanelAPI.Controls.Add(Me.CmdAdminBackend)
        Me.PanelAPI.Controls.Add(Me.TxtAPIPassword)
        Me.PanelAPI.Controls.Add(Me.TxtAPIUsername)
        Me.PanelAPI.Controls.Add(Me.Cmd5_APIPrüfen)
        Me.PanelAPI.Controls.Add(Me.LblAPIUsername)
        Me.PanelAPI.Controls.Add(Me.CmdAPIPasswordView)
        Me.PanelAPI.Controls.Add(Me.LblAPIPassword)
        Me.PanelAPI.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelAPI.Location = New System.Drawing.Point(0, 493)
        Me.PanelAPI.Name = "PanelAPI"
        Me.PanelAPI.Size = New System.Drawing.Size(908, 117)
        Me.PanelAPI.TabIndex = 137
        '
        'ChkUseDigestAuth
        '
        Me.ChkUseDigestAuth.AutoSize = True
        Me.ChkUseDigestAuth.Location = New System.Drawing.Point(320, 41)
        Me.ChkUseDigestAuth.Name = "ChkUseDigestAuth"
        Me.ChkUseDigestAuth.Size = New System.Drawing.Size(137, 17)
        Me.ChkUseDigestAuth.TabIndex = 4
        Me.ChkUseDigestAuth.Text = "Digest Auth verwenden"
        Me.ChkUseDigestAuth.UseVisualStyleBackColor = True
        '
        'ChkUseAPIMedienViaFTP
        '
        Me.ChkUseAPIMedienViaFTP.AutoSize = True
        Me.ChkUseAPIMedienViaFTP.Location = New System.Drawing.Point(154, 84)
        Me.ChkUseAPIMedienViaFTP.Name = "ChkUseAPIMedienViaFTP"
        Me.ChkUseAPIMedienViaFTP.Size = New System.Drawing.Size(217, 17)
        Me.ChkUseAPIMedienViaFTP.TabIndex = 6
        Me.ChkUseAPIMedienViaFTP.Text = "Medien in jedem Fall per FTP übertragen"
        Me.ChkUseAPIMedienViaFTP.UseVisualStyleBackColor = True
        '
        'LblAPIZustand
        '
        Me.LblAPIZustand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblAPIZustand.BackColor = System.Drawing.Color.LightPink
        Me.LblAPIZustand.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LblAPIZustand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAPIZustand.Location = New System.Drawing.Point(525, 9)
        Me.LblAPIZustand.Name = "LblAPIZustand"
        Me.LblAPIZustand.Size = New System.Drawing.Size(374, 13)
        Me.LblAPIZustand.TabIndex = 196
        Me.LblAPIZustand.Text = "API Zugangsdaten nicht geprüft."
        Me.LblAPIZustand.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtProtokollAPI
        '
        Me.TxtProtokollAPI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtProtokollAPI.BackColor = System.Drawing.SystemColors.Control
        Me.TxtProtokollAPI.Location = New System.Drawing.Point(525, 25)
        Me.TxtProtokollAPI.Multiline = True
        Me.TxtProtokollAPI.Name = "TxtProtokollAPI"
        Me.TxtProtokollAPI.ReadOnly = True
        Me.TxtProtokollAPI.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtProtokollAPI.Size = New System.Drawing.Size(374, 59)
        Me.TxtProtokollAPI.TabIndex = 195
        Me.TxtProtokollAPI.Tag = "indirekt"
        Me.TxtProtokollAPI.Text = "API Verbindungsprotokoll"
        '
        'CmdAdminBackend
        '
        Me.CmdAdminBackend.Image = My.Resources.Resources.world
        Me.CmdAdminBackend.Location = New System.Drawing.Point(461, 8)
        Me.CmdAdminBackend.Name = "CmdAdminBackend"
        Me.CmdAdminBackend.Size = New System.Drawing.Size(24, 24)
        Me.CmdAdminBackend.TabIndex = 194
        Me.CmdAdminBackend.UseVisualStyleBackColor = True
        '
        'TxtAPIPassword
        '
        Me.TxtAPIPassword.Enabled = False
        Me.TxtAPIPassword.Location = New System.Drawing.Point(142, 35)
        Me.TxtAPIPassword.Name = "TxtAPIPassword"
        Me.TxtAPIPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtAPIPassword.Size = New System.Drawing.Size(129, 20)
        Me.TxtAPIPassword.TabIndex = 2
        '
        'TxtAPIUsername
        '
        Me.TxtAPIUsername.Enabled = False
        Me.TxtAPIUsername.Location = New System.Drawing.Point(142, 10)
        Me.TxtAPIUsername.Name = "TxtAPIUsername"
        Me.TxtAPIUsername.Size = New System.Drawing.Size(158, 20)
        Me.TxtAPIUsername.TabIndex = 0
        '
        'Cmd5_APIPrüfen
        '
        Me.Cmd5_APIPrüfen.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Cmd5_APIPrüfen.Enabled = False
        Me.Cmd5_APIPrüfen.Location = New System.Drawing.Point(320, 5)
        Me.Cmd5_APIPrüfen.Name = "Cmd5_APIPrüfen"
        Me.Cmd5_APIPrüfen.Size = New System.Drawing.Size(135, 30)
        Me.Cmd5_APIPrüfen.TabIndex = 1
        Me.Cmd5_APIPrüfen.Text = "5. API Zugang prüfen"
        Me.Cmd5_APIPrüfen.UseVisualStyleBackColor = False
        '
        'LblAPIUsername
        '
        Me.LblAPIUsername.AutoSize = True
        Me.LblAPIUsername.Location = New System.Drawing.Point(41, 13)
        Me.LblAPIUsername.Name = "LblAPIUsername"
        Me.LblAPIUsername.Size = New System.Drawing.Size(95, 13)
        Me.LblAPIUsername.TabIndex = 190
        Me.LblAPIUsername.Text = "API Benutzername"
        '
        'CmdAPIPasswordView
        '
        Me.CmdAPIPasswordView.Location = New System.Drawing.Point(272, 34)
        Me.CmdAPIPasswordView.Name = "CmdAPIPasswordView"
        Me.CmdAPIPasswordView.Size = New System.Drawing.Size(28, 20)
        Me.CmdAPIPasswordView.TabIndex = 3
        Me.CmdAPIPasswordView.Text = "*"
        Me.CmdAPIPasswordView.UseVisualStyleBackColor = True
        '
        'LblAPIPassword
        '
        Me.LblAPIPassword.AutoSize = True
        Me.LblAPIPassword.Location = New System.Drawing.Point(64, 38)
        Me.LblAPIPassword.Name = "LblAPIPassword"
        Me.LblAPIPassword.Size = New System.Drawing.Size(72, 13)
        Me.LblAPIPassword.TabIndex = 193
        Me.LblAPIPassword.Text = "API Kennwort"
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(889, 622)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 138
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstAllgMySQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(908, 644)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.PanelAPI)
        Me.Controls.Add(Me.PanelSCSWTabelle)
        Me.Controls.Add(Me.PanelMySQL)
        Me.Controls.Add(Me.PanelSSH)
        Me.Controls.Add(Me.PanelWebadresse)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstAllgMySQL"
        Me.Text = "frmEinstAllgMySQL"
        Me.PanelOben.ResumeLayout(False)
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSSH.ResumeLayout(False)
        Me.PanelSSH.PerformLayout()
        Me.PanelWebadresse.ResumeLayout(False)
        Me.PanelWebadresse.PerformLayout()
        Me.PanelMySQL.ResumeLayout(False)
        Me.PanelMySQL.PerformLayout()
        CType(Me.nudMySQLRetryConnectWaitTimeInSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDMySQLRetryConnectAttempt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSCSWTabelle.ResumeLayout(False)
        Me.PanelSCSWTabelle.PerformLayout()
        Me.PanelAPI.ResumeLayout(False)
        Me.PanelAPI.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ControlHighlight As PureComponents.EntrySet.Controls.ControlHighlight
    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents ChkUseAPI As CheckBox
    Friend WithEvents PanelSSH As Panel
    Friend WithEvents CmdSSHTunnelPasswordView As Button
    Friend WithEvents LblSSHTunnelPassword As Label
    Friend WithEvents LblSSHTunnelListenIP As Label
    Friend WithEvents LblSSHTunnelRemotePort As Label
    Friend WithEvents LblSSHTunnelPort As Label
    Friend WithEvents lblBemSSHPort As Label
    Friend WithEvents lblBemSSHHostPort As Label
    Friend WithEvents lblBemSSHListenIP As Label
    Friend WithEvents lblBemSSHHostname As Label
    Friend WithEvents txtSSHPort As TextBox
    Friend WithEvents txtSSHHostPort As TextBox
    Friend WithEvents txtSSHListenIP As TextBox
    Friend WithEvents txtSSHPassword As TextBox
    Friend WithEvents txtSSHUSERID As TextBox
    Friend WithEvents txtSSHHostname As TextBox
    Friend WithEvents lblSSHUserId As Label
    Friend WithEvents lblSSHHostname As Label
    Friend WithEvents chkSSHUse As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents PanelWebadresse As Panel
    Friend WithEvents PanelMySQL As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblMySQLPassword As Label
    Friend WithEvents lblMySQLUserID As Label
    Friend WithEvents lblMySQLServerIP As Label
    Friend WithEvents txtMySQLUserID As TextBox
    Friend WithEvents txtMySQLServerIP As TextBox
    Friend WithEvents lblBemMySQLServerIP As Label
    Friend WithEvents NUDMySQLRetryConnectAttempt As NumericUpDown
    Friend WithEvents lblMySQLRetryConnectAttempt As Label
    Friend WithEvents lblBemMySQLPort As Label
    Friend WithEvents lblMySQLRetryConnectWaitTimeInSeconds As Label
    Friend WithEvents CmdMySQLPasswordView As Button
    Friend WithEvents nudMySQLRetryConnectWaitTimeInSeconds As NumericUpDown
    Friend WithEvents txtMySQLPort As TextBox
    Friend WithEvents txtMySQLPassword As TextBox
    Friend WithEvents Cmd1_SSHTunnelConnectiontest As Button
    Friend WithEvents TxtProtokollSSH As TextBox
    Friend WithEvents LblSSHTunnelzustand As Label
    Friend WithEvents Cmd3_MySQLDatenbanktest As Button
    Friend WithEvents Cmd2_MySQLTest As Button
    Friend WithEvents LblMySQLzustand As Label
    Friend WithEvents TxtProtokollMySQL As TextBox
    Friend WithEvents ComboMySQLDataBase As ComboBox
    Friend WithEvents PanelAPI As Panel
    Friend WithEvents LblAPIZustand As Label
    Friend WithEvents TxtProtokollAPI As TextBox
    Friend WithEvents CmdAdminBackend As Button
    Friend WithEvents TxtAPIPassword As TextBox
    Friend WithEvents TxtAPIUsername As TextBox
    Friend WithEvents Cmd5_APIPrüfen As Button
    Friend WithEvents LblAPIUsername As Label
    Friend WithEvents CmdAPIPasswordView As Button
    Friend WithEvents LblAPIPassword As Label
    Friend WithEvents PanelSCSWTabelle As Panel
    Friend WithEvents TxtSCSWDBTabelleTest As TextBox
    Friend WithEvents Cmd4_SCSWDBTabelleTest As Button
    Friend WithEvents LblSCSWDBTabelle As Label
    Friend WithEvents TxtShopadresse As TextBox
    Friend WithEvents LblShopadresse As Label
    Friend WithEvents cmdInternetShopoeffnen As Button
    Friend WithEvents chkMYSQLAutoConnectOnOpenSettings As CheckBox
    Friend WithEvents ChkUseAPIMedienViaFTP As CheckBox
    Friend WithEvents ChkUseDigestAuth As CheckBox
    Friend WithEvents LblRechtsUnten As Label
End Class
