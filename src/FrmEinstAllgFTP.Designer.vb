<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstAllgFTP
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
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle3 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle7 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle8 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip4 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel4 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle4 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle4 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle9 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle10 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip5 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel5 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle5 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle5 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim MarkStyle11 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle12 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip6 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel6 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle6 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle6 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim Mark1 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle13 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim Mark2 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle14 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip7 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel7 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim SpinEditBoxStyle1 As PureComponents.EntrySet.Controls.SpinEditBoxStyle = New PureComponents.EntrySet.Controls.SpinEditBoxStyle()
        Dim ControlProgressStyle7 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim Mark3 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle15 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim Mark4 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle16 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip8 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel8 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim SpinEditBoxStyle2 As PureComponents.EntrySet.Controls.SpinEditBoxStyle = New PureComponents.EntrySet.Controls.SpinEditBoxStyle()
        Dim ControlProgressStyle8 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle10 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle11 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle12 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle3 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle3 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle3 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle4 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle4 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle4 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle4 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Me.lblFTPHostname = New PureComponents.EntrySet.Controls.Label()
        Me.txtFTPHostname = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtFTPRootfolder = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblFTPRootfolder = New PureComponents.EntrySet.Controls.Label()
        Me.txtFTPUserID = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblFTPUserID = New PureComponents.EntrySet.Controls.Label()
        Me.txtFTPPassword = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblFTPPassword = New PureComponents.EntrySet.Controls.Label()
        Me.txtFTPPort = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblFTPPort = New PureComponents.EntrySet.Controls.Label()
        Me.lblFTPVerbindungMeldung = New PureComponents.EntrySet.Controls.Label()
        Me.chkFTPPassiv = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkFTPShowStatus = New PureComponents.EntrySet.Controls.CheckBox()
        Me.txtFTPCryptoFolder = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblFTPCryptoFolder = New PureComponents.EntrySet.Controls.Label()
        Me.cmdFTPCryptoFolderGenerieren = New PureComponents.EntrySet.Controls.Button()
        Me.cmdPHPScriptUpload = New PureComponents.EntrySet.Controls.Button()
        Me.nudFTPRetryConnectWaitTimeInSeconds = New PureComponents.EntrySet.Controls.SpinEditBox()
        Me.NUDFTPRetryConnectAttempt = New PureComponents.EntrySet.Controls.SpinEditBox()
        Me.lblFTPRetryConnectAttempt = New PureComponents.EntrySet.Controls.Label()
        Me.lblFTPRetryConnectWaitTimeInSeconds = New PureComponents.EntrySet.Controls.Label()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblMediaFolder = New PureComponents.EntrySet.Controls.Label()
        Me.lblftpssl = New PureComponents.EntrySet.Controls.Label()
        Me.lblFTPProtocol = New PureComponents.EntrySet.Controls.Label()
        Me.chkFTPDiagnoseprotokoll = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkFTPUseQueue = New PureComponents.EntrySet.Controls.CheckBox()
        Me.cmdFTPTest = New PureComponents.EntrySet.Controls.Button()
        Me.cmdFTPBrowser = New PureComponents.EntrySet.Controls.Button()
        Me.ControlHighlight = New PureComponents.EntrySet.Controls.ControlHighlight()
        Me.ComboFTPProtocol = New System.Windows.Forms.ComboBox()
        Me.comboftpssl = New System.Windows.Forms.ComboBox()
        Me.LblUseAPI = New System.Windows.Forms.Label()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        CType(Me.lblFTPHostname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFTPHostname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFTPRootfolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPRootfolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFTPUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFTPPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFTPPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPVerbindungMeldung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFTPCryptoFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPCryptoFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFTPCryptoFolderGenerieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPHPScriptUpload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFTPRetryConnectWaitTimeInSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDFTPRetryConnectAttempt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPRetryConnectAttempt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPRetryConnectWaitTimeInSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblMediaFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblftpssl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFTPProtocol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFTPTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFTPBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFTPHostname
        '
        Me.lblFTPHostname.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPHostname.ForeColor = System.Drawing.Color.Black
        Me.lblFTPHostname.Location = New System.Drawing.Point(12, 60)
        Me.lblFTPHostname.Name = "lblFTPHostname"
        Me.lblFTPHostname.Size = New System.Drawing.Size(140, 20)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPHostname.Style = LabelStyle1
        Me.lblFTPHostname.TabIndex = 0
        Me.lblFTPHostname.TabStop = False
        Me.lblFTPHostname.Text = "Hostname (IP oder Name)"
        Me.lblFTPHostname.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFTPHostname
        '
        Me.txtFTPHostname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFTPHostname.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFTPHostname.Description = Nothing
        Me.txtFTPHostname.HintText = ""
        Me.txtFTPHostname.LeftMark.Style = MarkStyle1
        Me.txtFTPHostname.Location = New System.Drawing.Point(158, 60)
        Me.txtFTPHostname.Name = "txtFTPHostname"
        Me.txtFTPHostname.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtFTPHostname.ScreenTip = ScreenTip1
        Me.txtFTPHostname.Size = New System.Drawing.Size(257, 20)
        Me.txtFTPHostname.StickyLabel = StickyLabel1
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtFTPHostname.Style = EditBoxStyle1
        Me.txtFTPHostname.TabIndex = 2
        '
        'txtFTPRootfolder
        '
        Me.txtFTPRootfolder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFTPRootfolder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFTPRootfolder.Description = Nothing
        Me.txtFTPRootfolder.HintText = ""
        Me.txtFTPRootfolder.LeftMark.Style = MarkStyle3
        Me.txtFTPRootfolder.Location = New System.Drawing.Point(158, 86)
        Me.txtFTPRootfolder.Name = "txtFTPRootfolder"
        Me.txtFTPRootfolder.RightMark.Style = MarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtFTPRootfolder.ScreenTip = ScreenTip2
        Me.txtFTPRootfolder.Size = New System.Drawing.Size(257, 20)
        Me.txtFTPRootfolder.StickyLabel = StickyLabel2
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.txtFTPRootfolder.Style = EditBoxStyle2
        Me.txtFTPRootfolder.TabIndex = 3
        '
        'lblFTPRootfolder
        '
        Me.lblFTPRootfolder.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPRootfolder.ForeColor = System.Drawing.Color.Black
        Me.lblFTPRootfolder.Location = New System.Drawing.Point(12, 89)
        Me.lblFTPRootfolder.Name = "lblFTPRootfolder"
        Me.lblFTPRootfolder.Size = New System.Drawing.Size(140, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPRootfolder.Style = LabelStyle2
        Me.lblFTPRootfolder.TabIndex = 3
        Me.lblFTPRootfolder.TabStop = False
        Me.lblFTPRootfolder.Text = "Rootfolder"
        Me.lblFTPRootfolder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFTPUserID
        '
        Me.txtFTPUserID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFTPUserID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFTPUserID.Description = Nothing
        Me.txtFTPUserID.HintText = ""
        Me.txtFTPUserID.LeftMark.Style = MarkStyle5
        Me.txtFTPUserID.Location = New System.Drawing.Point(158, 112)
        Me.txtFTPUserID.Name = "txtFTPUserID"
        Me.txtFTPUserID.RightMark.Style = MarkStyle6
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtFTPUserID.ScreenTip = ScreenTip3
        Me.txtFTPUserID.Size = New System.Drawing.Size(257, 20)
        Me.txtFTPUserID.StickyLabel = StickyLabel3
        EditBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle3.ProgressStyle = ControlProgressStyle3
        Me.txtFTPUserID.Style = EditBoxStyle3
        Me.txtFTPUserID.TabIndex = 4
        '
        'lblFTPUserID
        '
        Me.lblFTPUserID.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPUserID.ForeColor = System.Drawing.Color.Black
        Me.lblFTPUserID.Location = New System.Drawing.Point(12, 113)
        Me.lblFTPUserID.Name = "lblFTPUserID"
        Me.lblFTPUserID.Size = New System.Drawing.Size(140, 20)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPUserID.Style = LabelStyle3
        Me.lblFTPUserID.TabIndex = 5
        Me.lblFTPUserID.TabStop = False
        Me.lblFTPUserID.Text = "Benutzername"
        Me.lblFTPUserID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFTPPassword
        '
        Me.txtFTPPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFTPPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFTPPassword.Description = Nothing
        Me.txtFTPPassword.HintText = ""
        Me.txtFTPPassword.LeftMark.Style = MarkStyle7
        Me.txtFTPPassword.Location = New System.Drawing.Point(158, 138)
        Me.txtFTPPassword.Name = "txtFTPPassword"
        Me.txtFTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtFTPPassword.RightMark.Style = MarkStyle8
        ScreenTip4.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip4.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip4.FadeColor = System.Drawing.Color.White
        ScreenTip4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip4.ForeColor = System.Drawing.Color.Black
        Me.txtFTPPassword.ScreenTip = ScreenTip4
        Me.txtFTPPassword.Size = New System.Drawing.Size(257, 20)
        Me.txtFTPPassword.StickyLabel = StickyLabel4
        EditBoxStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle4.FadeColor = System.Drawing.Color.White
        EditBoxStyle4.ProgressStyle = ControlProgressStyle4
        Me.txtFTPPassword.Style = EditBoxStyle4
        Me.txtFTPPassword.TabIndex = 5
        '
        'lblFTPPassword
        '
        Me.lblFTPPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPPassword.ForeColor = System.Drawing.Color.Black
        Me.lblFTPPassword.Location = New System.Drawing.Point(12, 138)
        Me.lblFTPPassword.Name = "lblFTPPassword"
        Me.lblFTPPassword.Size = New System.Drawing.Size(140, 20)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPPassword.Style = LabelStyle4
        Me.lblFTPPassword.TabIndex = 7
        Me.lblFTPPassword.TabStop = False
        Me.lblFTPPassword.Text = "Kennwort"
        Me.lblFTPPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFTPPort
        '
        Me.txtFTPPort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFTPPort.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFTPPort.Description = Nothing
        Me.txtFTPPort.HintText = ""
        Me.txtFTPPort.LeftMark.Style = MarkStyle9
        Me.txtFTPPort.Location = New System.Drawing.Point(158, 164)
        Me.txtFTPPort.Name = "txtFTPPort"
        Me.txtFTPPort.RightMark.Style = MarkStyle10
        ScreenTip5.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip5.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip5.FadeColor = System.Drawing.Color.White
        ScreenTip5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip5.ForeColor = System.Drawing.Color.Black
        Me.txtFTPPort.ScreenTip = ScreenTip5
        Me.txtFTPPort.Size = New System.Drawing.Size(45, 20)
        Me.txtFTPPort.StickyLabel = StickyLabel5
        EditBoxStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle5.FadeColor = System.Drawing.Color.White
        EditBoxStyle5.ProgressStyle = ControlProgressStyle5
        Me.txtFTPPort.Style = EditBoxStyle5
        Me.txtFTPPort.TabIndex = 6
        '
        'lblFTPPort
        '
        Me.lblFTPPort.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPPort.ForeColor = System.Drawing.Color.Black
        Me.lblFTPPort.Location = New System.Drawing.Point(12, 164)
        Me.lblFTPPort.Name = "lblFTPPort"
        Me.lblFTPPort.Size = New System.Drawing.Size(140, 20)
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPPort.Style = LabelStyle5
        Me.lblFTPPort.TabIndex = 9
        Me.lblFTPPort.TabStop = False
        Me.lblFTPPort.Text = "Port"
        Me.lblFTPPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFTPVerbindungMeldung
        '
        Me.lblFTPVerbindungMeldung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFTPVerbindungMeldung.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPVerbindungMeldung.ForeColor = System.Drawing.Color.Black
        Me.lblFTPVerbindungMeldung.Location = New System.Drawing.Point(10, 344)
        Me.lblFTPVerbindungMeldung.Name = "lblFTPVerbindungMeldung"
        Me.lblFTPVerbindungMeldung.Size = New System.Drawing.Size(850, 79)
        LabelStyle6.BorderStyle = PureComponents.EntrySet.BorderStyle.Solid
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPVerbindungMeldung.Style = LabelStyle6
        Me.lblFTPVerbindungMeldung.TabIndex = 12
        Me.lblFTPVerbindungMeldung.TabStop = False
        Me.lblFTPVerbindungMeldung.Text = "FTP Verbindung"
        Me.lblFTPVerbindungMeldung.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFTPVerbindungMeldung.Visible = False
        '
        'chkFTPPassiv
        '
        Me.chkFTPPassiv.Description = Nothing
        Me.chkFTPPassiv.Location = New System.Drawing.Point(158, 191)
        Me.chkFTPPassiv.Name = "chkFTPPassiv"
        Me.chkFTPPassiv.Size = New System.Drawing.Size(101, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkFTPPassiv.Style = CheckBoxStyle1
        Me.chkFTPPassiv.TabIndex = 9
        Me.chkFTPPassiv.Text = "passiver Zugriff"
        '
        'chkFTPShowStatus
        '
        Me.chkFTPShowStatus.Description = Nothing
        Me.chkFTPShowStatus.Location = New System.Drawing.Point(271, 191)
        Me.chkFTPShowStatus.Name = "chkFTPShowStatus"
        Me.chkFTPShowStatus.Size = New System.Drawing.Size(104, 20)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.chkFTPShowStatus.Style = CheckBoxStyle2
        Me.chkFTPShowStatus.TabIndex = 10
        Me.chkFTPShowStatus.Text = "Status anzeigen"
        '
        'txtFTPCryptoFolder
        '
        Me.txtFTPCryptoFolder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFTPCryptoFolder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFTPCryptoFolder.Description = Nothing
        Me.txtFTPCryptoFolder.HintText = ""
        Me.txtFTPCryptoFolder.LeftMark.Style = MarkStyle11
        Me.txtFTPCryptoFolder.Location = New System.Drawing.Point(159, 268)
        Me.txtFTPCryptoFolder.Name = "txtFTPCryptoFolder"
        Me.txtFTPCryptoFolder.RightMark.Style = MarkStyle12
        ScreenTip6.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip6.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip6.FadeColor = System.Drawing.Color.White
        ScreenTip6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip6.ForeColor = System.Drawing.Color.Black
        Me.txtFTPCryptoFolder.ScreenTip = ScreenTip6
        Me.txtFTPCryptoFolder.Size = New System.Drawing.Size(196, 20)
        Me.txtFTPCryptoFolder.StickyLabel = StickyLabel6
        EditBoxStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle6.FadeColor = System.Drawing.Color.White
        EditBoxStyle6.ProgressStyle = ControlProgressStyle6
        Me.txtFTPCryptoFolder.Style = EditBoxStyle6
        Me.txtFTPCryptoFolder.TabIndex = 15
        '
        'lblFTPCryptoFolder
        '
        Me.lblFTPCryptoFolder.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPCryptoFolder.ForeColor = System.Drawing.Color.Black
        Me.lblFTPCryptoFolder.Location = New System.Drawing.Point(47, 270)
        Me.lblFTPCryptoFolder.Name = "lblFTPCryptoFolder"
        Me.lblFTPCryptoFolder.Size = New System.Drawing.Size(106, 18)
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPCryptoFolder.Style = LabelStyle7
        Me.lblFTPCryptoFolder.TabIndex = 15
        Me.lblFTPCryptoFolder.TabStop = False
        Me.lblFTPCryptoFolder.Text = "Krypto-Ordner"
        Me.lblFTPCryptoFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdFTPCryptoFolderGenerieren
        '
        Me.cmdFTPCryptoFolderGenerieren.Description = Nothing
        Me.cmdFTPCryptoFolderGenerieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFTPCryptoFolderGenerieren.Location = New System.Drawing.Point(361, 268)
        Me.cmdFTPCryptoFolderGenerieren.Name = "cmdFTPCryptoFolderGenerieren"
        Me.cmdFTPCryptoFolderGenerieren.Size = New System.Drawing.Size(86, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFTPCryptoFolderGenerieren.Style = ButtonStyle1
        Me.cmdFTPCryptoFolderGenerieren.TabIndex = 16
        Me.cmdFTPCryptoFolderGenerieren.Text = "generieren"
        '
        'cmdPHPScriptUpload
        '
        Me.cmdPHPScriptUpload.Description = Nothing
        Me.cmdPHPScriptUpload.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPHPScriptUpload.Enabled = False
        Me.cmdPHPScriptUpload.Location = New System.Drawing.Point(306, 294)
        Me.cmdPHPScriptUpload.Name = "cmdPHPScriptUpload"
        Me.cmdPHPScriptUpload.Size = New System.Drawing.Size(141, 31)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPHPScriptUpload.Style = ButtonStyle2
        Me.cmdPHPScriptUpload.TabIndex = 19
        Me.cmdPHPScriptUpload.Text = "php Dateien hochladen"
        '
        'nudFTPRetryConnectWaitTimeInSeconds
        '
        Me.nudFTPRetryConnectWaitTimeInSeconds.DecimalPlaces = 0
        Me.nudFTPRetryConnectWaitTimeInSeconds.Description = Nothing
        Me.nudFTPRetryConnectWaitTimeInSeconds.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Mark1.Style = MarkStyle13
        Me.nudFTPRetryConnectWaitTimeInSeconds.LeftMark = Mark1
        Me.nudFTPRetryConnectWaitTimeInSeconds.Location = New System.Drawing.Point(159, 242)
        Me.nudFTPRetryConnectWaitTimeInSeconds.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudFTPRetryConnectWaitTimeInSeconds.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudFTPRetryConnectWaitTimeInSeconds.Name = "nudFTPRetryConnectWaitTimeInSeconds"
        Me.nudFTPRetryConnectWaitTimeInSeconds.Prefix = ""
        Mark2.Style = MarkStyle14
        Me.nudFTPRetryConnectWaitTimeInSeconds.RightMark = Mark2
        ScreenTip7.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip7.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip7.FadeColor = System.Drawing.Color.White
        ScreenTip7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip7.ForeColor = System.Drawing.Color.Black
        Me.nudFTPRetryConnectWaitTimeInSeconds.ScreenTip = ScreenTip7
        Me.nudFTPRetryConnectWaitTimeInSeconds.Size = New System.Drawing.Size(51, 20)
        Me.nudFTPRetryConnectWaitTimeInSeconds.StickyLabel = StickyLabel7
        ControlProgressStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle7.FadeColor = System.Drawing.Color.White
        SpinEditBoxStyle1.ProgressStyle = ControlProgressStyle7
        Me.nudFTPRetryConnectWaitTimeInSeconds.Style = SpinEditBoxStyle1
        Me.nudFTPRetryConnectWaitTimeInSeconds.Suffix = ""
        Me.nudFTPRetryConnectWaitTimeInSeconds.TabIndex = 14
        Me.nudFTPRetryConnectWaitTimeInSeconds.Text = "1"
        Me.nudFTPRetryConnectWaitTimeInSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudFTPRetryConnectWaitTimeInSeconds.ThousandsSeparator = False
        Me.nudFTPRetryConnectWaitTimeInSeconds.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUDFTPRetryConnectAttempt
        '
        Me.NUDFTPRetryConnectAttempt.DecimalPlaces = 0
        Me.NUDFTPRetryConnectAttempt.Description = Nothing
        Me.NUDFTPRetryConnectAttempt.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Mark3.Style = MarkStyle15
        Me.NUDFTPRetryConnectAttempt.LeftMark = Mark3
        Me.NUDFTPRetryConnectAttempt.Location = New System.Drawing.Point(159, 216)
        Me.NUDFTPRetryConnectAttempt.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUDFTPRetryConnectAttempt.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUDFTPRetryConnectAttempt.Name = "NUDFTPRetryConnectAttempt"
        Me.NUDFTPRetryConnectAttempt.Prefix = ""
        Mark4.Style = MarkStyle16
        Me.NUDFTPRetryConnectAttempt.RightMark = Mark4
        ScreenTip8.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip8.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip8.FadeColor = System.Drawing.Color.White
        ScreenTip8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip8.ForeColor = System.Drawing.Color.Black
        Me.NUDFTPRetryConnectAttempt.ScreenTip = ScreenTip8
        Me.NUDFTPRetryConnectAttempt.Size = New System.Drawing.Size(51, 20)
        Me.NUDFTPRetryConnectAttempt.StickyLabel = StickyLabel8
        ControlProgressStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle8.FadeColor = System.Drawing.Color.White
        SpinEditBoxStyle2.ProgressStyle = ControlProgressStyle8
        Me.NUDFTPRetryConnectAttempt.Style = SpinEditBoxStyle2
        Me.NUDFTPRetryConnectAttempt.Suffix = ""
        Me.NUDFTPRetryConnectAttempt.TabIndex = 12
        Me.NUDFTPRetryConnectAttempt.Text = "1"
        Me.NUDFTPRetryConnectAttempt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUDFTPRetryConnectAttempt.ThousandsSeparator = False
        Me.NUDFTPRetryConnectAttempt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblFTPRetryConnectAttempt
        '
        Me.lblFTPRetryConnectAttempt.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPRetryConnectAttempt.ForeColor = System.Drawing.Color.Black
        Me.lblFTPRetryConnectAttempt.Location = New System.Drawing.Point(216, 217)
        Me.lblFTPRetryConnectAttempt.Name = "lblFTPRetryConnectAttempt"
        Me.lblFTPRetryConnectAttempt.Size = New System.Drawing.Size(223, 20)
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPRetryConnectAttempt.Style = LabelStyle8
        Me.lblFTPRetryConnectAttempt.TabIndex = 84
        Me.lblFTPRetryConnectAttempt.TabStop = False
        Me.lblFTPRetryConnectAttempt.Text = "Anzahl Verbindungsversuche"
        '
        'lblFTPRetryConnectWaitTimeInSeconds
        '
        Me.lblFTPRetryConnectWaitTimeInSeconds.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPRetryConnectWaitTimeInSeconds.ForeColor = System.Drawing.Color.Black
        Me.lblFTPRetryConnectWaitTimeInSeconds.Location = New System.Drawing.Point(216, 242)
        Me.lblFTPRetryConnectWaitTimeInSeconds.Name = "lblFTPRetryConnectWaitTimeInSeconds"
        Me.lblFTPRetryConnectWaitTimeInSeconds.Size = New System.Drawing.Size(249, 20)
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPRetryConnectWaitTimeInSeconds.Style = LabelStyle9
        Me.lblFTPRetryConnectWaitTimeInSeconds.TabIndex = 85
        Me.lblFTPRetryConnectWaitTimeInSeconds.TabStop = False
        Me.lblFTPRetryConnectWaitTimeInSeconds.Text = "Wartezeit zwischen Verbindungsversuchen"
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(889, 41)
        Me.PanelOben.TabIndex = 86
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(521, 16)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Hier sind die Einstellungen für die FTP Verbindung zum Shopware-Shop zu hinterleg" & _
    "en."
        '
        'lblMediaFolder
        '
        Me.lblMediaFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMediaFolder.BackColor = System.Drawing.Color.Transparent
        Me.lblMediaFolder.ForeColor = System.Drawing.Color.Black
        Me.lblMediaFolder.Location = New System.Drawing.Point(421, 60)
        Me.lblMediaFolder.Name = "lblMediaFolder"
        Me.lblMediaFolder.Size = New System.Drawing.Size(439, 98)
        LabelStyle10.BorderColor = System.Drawing.Color.Black
        LabelStyle10.BorderStyle = PureComponents.EntrySet.BorderStyle.Solid
        LabelStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMediaFolder.Style = LabelStyle10
        Me.lblMediaFolder.TabIndex = 87
        Me.lblMediaFolder.TabStop = False
        Me.lblMediaFolder.Text = "Medienordner im Klartext"
        '
        'lblftpssl
        '
        Me.lblftpssl.BackColor = System.Drawing.Color.Transparent
        Me.lblftpssl.ForeColor = System.Drawing.Color.Black
        Me.lblftpssl.Location = New System.Drawing.Point(346, 165)
        Me.lblftpssl.Name = "lblftpssl"
        Me.lblftpssl.Size = New System.Drawing.Size(40, 20)
        LabelStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblftpssl.Style = LabelStyle11
        Me.lblftpssl.TabIndex = 89
        Me.lblftpssl.TabStop = False
        Me.lblftpssl.Text = "SSL"
        Me.lblftpssl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFTPProtocol
        '
        Me.lblFTPProtocol.BackColor = System.Drawing.Color.Transparent
        Me.lblFTPProtocol.ForeColor = System.Drawing.Color.Black
        Me.lblFTPProtocol.Location = New System.Drawing.Point(209, 165)
        Me.lblFTPProtocol.Name = "lblFTPProtocol"
        Me.lblFTPProtocol.Size = New System.Drawing.Size(56, 20)
        LabelStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFTPProtocol.Style = LabelStyle12
        Me.lblFTPProtocol.TabIndex = 91
        Me.lblFTPProtocol.TabStop = False
        Me.lblFTPProtocol.Text = "Protokoll"
        Me.lblFTPProtocol.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkFTPDiagnoseprotokoll
        '
        Me.chkFTPDiagnoseprotokoll.Description = Nothing
        Me.chkFTPDiagnoseprotokoll.Location = New System.Drawing.Point(392, 213)
        Me.chkFTPDiagnoseprotokoll.Name = "chkFTPDiagnoseprotokoll"
        Me.chkFTPDiagnoseprotokoll.Size = New System.Drawing.Size(155, 20)
        CheckBoxStyle3.CheckStyle = CheckSignStyle3
        CheckBoxStyle3.LabelStyle = CheckBoxLabelStyle3
        Me.chkFTPDiagnoseprotokoll.Style = CheckBoxStyle3
        Me.chkFTPDiagnoseprotokoll.TabIndex = 13
        Me.chkFTPDiagnoseprotokoll.Text = "Diagnoseprotokollierung"
        Me.chkFTPDiagnoseprotokoll.Visible = False
        '
        'chkFTPUseQueue
        '
        Me.chkFTPUseQueue.Description = Nothing
        Me.chkFTPUseQueue.Location = New System.Drawing.Point(392, 191)
        Me.chkFTPUseQueue.Name = "chkFTPUseQueue"
        Me.chkFTPUseQueue.Size = New System.Drawing.Size(239, 16)
        CheckBoxStyle4.CheckStyle = CheckSignStyle4
        CheckBoxStyle4.LabelStyle = CheckBoxLabelStyle4
        Me.chkFTPUseQueue.Style = CheckBoxStyle4
        Me.chkFTPUseQueue.TabIndex = 11
        Me.chkFTPUseQueue.Text = "FTP Warteschlange für Upload verwenden"
        '
        'cmdFTPTest
        '
        Me.cmdFTPTest.Description = Nothing
        Me.cmdFTPTest.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFTPTest.Image = My.Resources.Resources.wand
        Me.cmdFTPTest.Location = New System.Drawing.Point(159, 294)
        Me.cmdFTPTest.Name = "cmdFTPTest"
        Me.cmdFTPTest.Size = New System.Drawing.Size(99, 31)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFTPTest.Style = ButtonStyle3
        Me.cmdFTPTest.TabIndex = 17
        Me.cmdFTPTest.Text = "testen"
        '
        'cmdFTPBrowser
        '
        Me.cmdFTPBrowser.Description = Nothing
        Me.cmdFTPBrowser.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFTPBrowser.Image = My.Resources.Resources.magifier_zoom_out
        Me.cmdFTPBrowser.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdFTPBrowser.Location = New System.Drawing.Point(264, 294)
        Me.cmdFTPBrowser.Name = "cmdFTPBrowser"
        Me.cmdFTPBrowser.Size = New System.Drawing.Size(36, 31)
        ButtonStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFTPBrowser.Style = ButtonStyle4
        Me.cmdFTPBrowser.TabIndex = 18
        '
        'ControlHighlight
        '
        Me.ControlHighlight.DescriptionControl = Nothing
        Me.ControlHighlight.FocusBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ControlHighlight.HostingForm = Me
        '
        'ComboFTPProtocol
        '
        Me.ComboFTPProtocol.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboFTPProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFTPProtocol.FormattingEnabled = True
        Me.ComboFTPProtocol.Items.AddRange(New Object() {"FTP"})
        Me.ComboFTPProtocol.Location = New System.Drawing.Point(271, 164)
        Me.ComboFTPProtocol.Name = "ComboFTPProtocol"
        Me.ComboFTPProtocol.Size = New System.Drawing.Size(69, 21)
        Me.ComboFTPProtocol.TabIndex = 92
        '
        'comboftpssl
        '
        Me.comboftpssl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.comboftpssl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboftpssl.FormattingEnabled = True
        Me.comboftpssl.Items.AddRange(New Object() {"ohne", "implizit", "auth ssl"})
        Me.comboftpssl.Location = New System.Drawing.Point(394, 165)
        Me.comboftpssl.Name = "comboftpssl"
        Me.comboftpssl.Size = New System.Drawing.Size(140, 21)
        Me.comboftpssl.TabIndex = 93
        '
        'LblUseAPI
        '
        Me.LblUseAPI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblUseAPI.BackColor = System.Drawing.Color.MistyRose
        Me.LblUseAPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblUseAPI.Location = New System.Drawing.Point(10, 60)
        Me.LblUseAPI.Name = "LblUseAPI"
        Me.LblUseAPI.Size = New System.Drawing.Size(850, 419)
        Me.LblUseAPI.TabIndex = 94
        Me.LblUseAPI.Text = "Hier sind keine Einstellungen zu machen - der Zugriff erfolgt über die API Schnitt" & _
    "stelle!"
        Me.LblUseAPI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblUseAPI.Visible = False
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(850, 479)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 95
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstAllgFTP
        '
        Me.AcceptButton = Me.cmdFTPTest
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(889, 501)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.LblUseAPI)
        Me.Controls.Add(Me.comboftpssl)
        Me.Controls.Add(Me.ComboFTPProtocol)
        Me.Controls.Add(Me.cmdFTPBrowser)
        Me.Controls.Add(Me.chkFTPUseQueue)
        Me.Controls.Add(Me.chkFTPDiagnoseprotokoll)
        Me.Controls.Add(Me.lblFTPProtocol)
        Me.Controls.Add(Me.lblftpssl)
        Me.Controls.Add(Me.lblMediaFolder)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.lblFTPRetryConnectWaitTimeInSeconds)
        Me.Controls.Add(Me.lblFTPRetryConnectAttempt)
        Me.Controls.Add(Me.nudFTPRetryConnectWaitTimeInSeconds)
        Me.Controls.Add(Me.NUDFTPRetryConnectAttempt)
        Me.Controls.Add(Me.cmdPHPScriptUpload)
        Me.Controls.Add(Me.cmdFTPCryptoFolderGenerieren)
        Me.Controls.Add(Me.txtFTPCryptoFolder)
        Me.Controls.Add(Me.lblFTPCryptoFolder)
        Me.Controls.Add(Me.chkFTPShowStatus)
        Me.Controls.Add(Me.chkFTPPassiv)
        Me.Controls.Add(Me.lblFTPVerbindungMeldung)
        Me.Controls.Add(Me.cmdFTPTest)
        Me.Controls.Add(Me.txtFTPPort)
        Me.Controls.Add(Me.lblFTPPort)
        Me.Controls.Add(Me.txtFTPPassword)
        Me.Controls.Add(Me.lblFTPPassword)
        Me.Controls.Add(Me.txtFTPUserID)
        Me.Controls.Add(Me.lblFTPUserID)
        Me.Controls.Add(Me.txtFTPRootfolder)
        Me.Controls.Add(Me.lblFTPRootfolder)
        Me.Controls.Add(Me.txtFTPHostname)
        Me.Controls.Add(Me.lblFTPHostname)
        Me.Name = "FrmEinstAllgFTP"
        Me.Text = "frmEinstAllgFTP"
        CType(Me.lblFTPHostname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFTPHostname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFTPRootfolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPRootfolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFTPUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFTPPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFTPPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPVerbindungMeldung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFTPCryptoFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPCryptoFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFTPCryptoFolderGenerieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPHPScriptUpload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFTPRetryConnectWaitTimeInSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDFTPRetryConnectAttempt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPRetryConnectAttempt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPRetryConnectWaitTimeInSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblMediaFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblftpssl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFTPProtocol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFTPTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFTPBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtFTPHostname As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblFTPHostname As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtFTPRootfolder As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblFTPRootfolder As PureComponents.EntrySet.Controls.Label
    Friend WithEvents ControlHighlight As PureComponents.EntrySet.Controls.ControlHighlight
    Friend WithEvents txtFTPPassword As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblFTPPassword As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtFTPUserID As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblFTPUserID As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtFTPPort As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblFTPPort As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdFTPTest As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblFTPVerbindungMeldung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkFTPShowStatus As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkFTPPassiv As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents cmdPHPScriptUpload As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdFTPCryptoFolderGenerieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtFTPCryptoFolder As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblFTPCryptoFolder As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblFTPRetryConnectWaitTimeInSeconds As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblFTPRetryConnectAttempt As PureComponents.EntrySet.Controls.Label
    Friend WithEvents nudFTPRetryConnectWaitTimeInSeconds As PureComponents.EntrySet.Controls.SpinEditBox
    Friend WithEvents NUDFTPRetryConnectAttempt As PureComponents.EntrySet.Controls.SpinEditBox
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lblMediaFolder As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblftpssl As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblFTPProtocol As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkFTPDiagnoseprotokoll As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkFTPUseQueue As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents cmdFTPBrowser As PureComponents.EntrySet.Controls.Button
    Friend WithEvents ComboFTPProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents comboftpssl As System.Windows.Forms.ComboBox
    Friend WithEvents LblUseAPI As System.Windows.Forms.Label
    Friend WithEvents LblRechtsUnten As System.Windows.Forms.Label
End Class
