<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstAllgAutomatik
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
        Dim Mark1 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim Mark2 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim SpinEditBoxStyle1 As PureComponents.EntrySet.Controls.SpinEditBoxStyle = New PureComponents.EntrySet.Controls.SpinEditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim Mark3 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim Mark4 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim SpinEditBoxStyle2 As PureComponents.EntrySet.Controls.SpinEditBoxStyle = New PureComponents.EntrySet.Controls.SpinEditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle3 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle3 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle3 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle4 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle4 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle4 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim Mark5 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim Mark6 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim SpinEditBoxStyle3 As PureComponents.EntrySet.Controls.SpinEditBoxStyle = New PureComponents.EntrySet.Controls.SpinEditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim DividerStyle1 As PureComponents.EntrySet.Controls.DividerStyle = New PureComponents.EntrySet.Controls.DividerStyle()
        Dim CheckBoxStyle5 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle5 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle5 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle6 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle6 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle6 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblIntervallArtikelabgleich = New PureComponents.EntrySet.Controls.Label()
        Me.NUDIntervallArtikelabgleich = New PureComponents.EntrySet.Controls.SpinEditBox()
        Me.NUDIntervallBestellungabgleich = New PureComponents.EntrySet.Controls.SpinEditBox()
        Me.lblIntervallBestellungabgleich = New PureComponents.EntrySet.Controls.Label()
        Me.chkAutoLogon = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkAutoStartArtikelabgleich = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkAutoStartBestellungabgleich = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkAutoCheckForOnlineupdate = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblDBSyncLetzterGueltigerAbgleich = New PureComponents.EntrySet.Controls.Label()
        Me.lblUhrzeitProgrammBeenden = New PureComponents.EntrySet.Controls.Label()
        Me.lblIntervallDBSyncTage = New PureComponents.EntrySet.Controls.Label()
        Me.nudIntervallDBSyncTage = New PureComponents.EntrySet.Controls.SpinEditBox()
        Me.lblAutoCloseMessageBox = New PureComponents.EntrySet.Controls.Label()
        Me.Divider1 = New PureComponents.EntrySet.Controls.Divider()
        Me.chkNoSuperVisorNeeded = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkShopCache_nie_leeren = New PureComponents.EntrySet.Controls.CheckBox()
        Me.ControlHighlight = New PureComponents.EntrySet.Controls.ControlHighlight()
        Me.ComboUhrzeitProgrammBeenden = New System.Windows.Forms.ComboBox()
        Me.ComboAutoCloseMessageBox = New System.Windows.Forms.ComboBox()
        Me.LblSyncUploadBestellungenKennwortHinweis = New System.Windows.Forms.Label()
        Me.TxtSyncUploadKennwort = New System.Windows.Forms.TextBox()
        Me.LblSyncUploadKennwort = New System.Windows.Forms.Label()
        Me.TxtSyncBestellungenKennwort = New System.Windows.Forms.TextBox()
        Me.LblSyncBestellungenKennwort = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblIntervallArtikelabgleich,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NUDIntervallArtikelabgleich,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NUDIntervallBestellungabgleich,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblIntervallBestellungabgleich,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblDBSyncLetzterGueltigerAbgleich,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblUhrzeitProgrammBeenden,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblIntervallDBSyncTage,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudIntervallDBSyncTage,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.lblAutoCloseMessageBox,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.ControlHighlight,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.SteelBlue
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(791, 41)
        Me.PanelOben.TabIndex = 87
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = true
        Me.lblHeadline.BackColor = System.Drawing.Color.SteelBlue
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblHeadline.ForeColor = System.Drawing.Color.White
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(352, 16)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Hier sind die Einstellungen für die Automatik zu hinterlegen"
        '
        'lblIntervallArtikelabgleich
        '
        Me.lblIntervallArtikelabgleich.BackColor = System.Drawing.Color.Transparent
        Me.lblIntervallArtikelabgleich.ForeColor = System.Drawing.Color.Black
        Me.lblIntervallArtikelabgleich.Location = New System.Drawing.Point(92, 47)
        Me.lblIntervallArtikelabgleich.Name = "lblIntervallArtikelabgleich"
        Me.lblIntervallArtikelabgleich.Size = New System.Drawing.Size(233, 20)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblIntervallArtikelabgleich.Style = LabelStyle1
        Me.lblIntervallArtikelabgleich.TabIndex = 88
        Me.lblIntervallArtikelabgleich.TabStop = false
        Me.lblIntervallArtikelabgleich.Text = "Intervall Artikelabgleich in Minuten"
        '
        'NUDIntervallArtikelabgleich
        '
        Me.NUDIntervallArtikelabgleich.DecimalPlaces = 0
        Me.NUDIntervallArtikelabgleich.Description = Nothing
        Me.NUDIntervallArtikelabgleich.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Mark1.Style = MarkStyle1
        Me.NUDIntervallArtikelabgleich.LeftMark = Mark1
        Me.NUDIntervallArtikelabgleich.Location = New System.Drawing.Point(15, 47)
        Me.NUDIntervallArtikelabgleich.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NUDIntervallArtikelabgleich.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDIntervallArtikelabgleich.Name = "NUDIntervallArtikelabgleich"
        Me.NUDIntervallArtikelabgleich.Prefix = ""
        Mark2.Style = MarkStyle2
        Me.NUDIntervallArtikelabgleich.RightMark = Mark2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.NUDIntervallArtikelabgleich.ScreenTip = ScreenTip1
        Me.NUDIntervallArtikelabgleich.Size = New System.Drawing.Size(70, 20)
        Me.NUDIntervallArtikelabgleich.StickyLabel = StickyLabel1
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(187,Byte),Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        SpinEditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.NUDIntervallArtikelabgleich.Style = SpinEditBoxStyle1
        Me.NUDIntervallArtikelabgleich.Suffix = ""
        Me.NUDIntervallArtikelabgleich.TabIndex = 89
        Me.NUDIntervallArtikelabgleich.Text = "1"
        Me.NUDIntervallArtikelabgleich.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUDIntervallArtikelabgleich.ThousandsSeparator = false
        Me.NUDIntervallArtikelabgleich.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUDIntervallBestellungabgleich
        '
        Me.NUDIntervallBestellungabgleich.DecimalPlaces = 0
        Me.NUDIntervallBestellungabgleich.Description = Nothing
        Me.NUDIntervallBestellungabgleich.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Mark3.Style = MarkStyle3
        Me.NUDIntervallBestellungabgleich.LeftMark = Mark3
        Me.NUDIntervallBestellungabgleich.Location = New System.Drawing.Point(15, 73)
        Me.NUDIntervallBestellungabgleich.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NUDIntervallBestellungabgleich.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDIntervallBestellungabgleich.Name = "NUDIntervallBestellungabgleich"
        Me.NUDIntervallBestellungabgleich.Prefix = ""
        Mark4.Style = MarkStyle4
        Me.NUDIntervallBestellungabgleich.RightMark = Mark4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.NUDIntervallBestellungabgleich.ScreenTip = ScreenTip2
        Me.NUDIntervallBestellungabgleich.Size = New System.Drawing.Size(70, 20)
        Me.NUDIntervallBestellungabgleich.StickyLabel = StickyLabel2
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(187,Byte),Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        SpinEditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.NUDIntervallBestellungabgleich.Style = SpinEditBoxStyle2
        Me.NUDIntervallBestellungabgleich.Suffix = ""
        Me.NUDIntervallBestellungabgleich.TabIndex = 90
        Me.NUDIntervallBestellungabgleich.Text = "1"
        Me.NUDIntervallBestellungabgleich.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUDIntervallBestellungabgleich.ThousandsSeparator = false
        Me.NUDIntervallBestellungabgleich.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblIntervallBestellungabgleich
        '
        Me.lblIntervallBestellungabgleich.BackColor = System.Drawing.Color.Transparent
        Me.lblIntervallBestellungabgleich.ForeColor = System.Drawing.Color.Black
        Me.lblIntervallBestellungabgleich.Location = New System.Drawing.Point(92, 73)
        Me.lblIntervallBestellungabgleich.Name = "lblIntervallBestellungabgleich"
        Me.lblIntervallBestellungabgleich.Size = New System.Drawing.Size(233, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblIntervallBestellungabgleich.Style = LabelStyle2
        Me.lblIntervallBestellungabgleich.TabIndex = 91
        Me.lblIntervallBestellungabgleich.TabStop = false
        Me.lblIntervallBestellungabgleich.Text = "Intervall Bestellungabgleich in Minuten"
        '
        'chkAutoLogon
        '
        Me.chkAutoLogon.Description = Nothing
        Me.chkAutoLogon.Location = New System.Drawing.Point(92, 227)
        Me.chkAutoLogon.Name = "chkAutoLogon"
        Me.chkAutoLogon.Size = New System.Drawing.Size(259, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkAutoLogon.Style = CheckBoxStyle1
        Me.chkAutoLogon.TabIndex = 92
        Me.chkAutoLogon.Text = "Autologon bei Programmstart"
        '
        'chkAutoStartArtikelabgleich
        '
        Me.chkAutoStartArtikelabgleich.Description = Nothing
        Me.chkAutoStartArtikelabgleich.Location = New System.Drawing.Point(92, 253)
        Me.chkAutoStartArtikelabgleich.Name = "chkAutoStartArtikelabgleich"
        Me.chkAutoStartArtikelabgleich.Size = New System.Drawing.Size(272, 20)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.chkAutoStartArtikelabgleich.Style = CheckBoxStyle2
        Me.chkAutoStartArtikelabgleich.TabIndex = 93
        Me.chkAutoStartArtikelabgleich.Text = "Autostart Artikelabgleich bei Programmstart"
        '
        'chkAutoStartBestellungabgleich
        '
        Me.chkAutoStartBestellungabgleich.Description = Nothing
        Me.chkAutoStartBestellungabgleich.Location = New System.Drawing.Point(92, 279)
        Me.chkAutoStartBestellungabgleich.Name = "chkAutoStartBestellungabgleich"
        Me.chkAutoStartBestellungabgleich.Size = New System.Drawing.Size(272, 20)
        CheckBoxStyle3.CheckStyle = CheckSignStyle3
        CheckBoxStyle3.LabelStyle = CheckBoxLabelStyle3
        Me.chkAutoStartBestellungabgleich.Style = CheckBoxStyle3
        Me.chkAutoStartBestellungabgleich.TabIndex = 94
        Me.chkAutoStartBestellungabgleich.Text = "Autostart Bestellungabgleich bei Programmstart"
        '
        'chkAutoCheckForOnlineupdate
        '
        Me.chkAutoCheckForOnlineupdate.Description = Nothing
        Me.chkAutoCheckForOnlineupdate.Location = New System.Drawing.Point(92, 305)
        Me.chkAutoCheckForOnlineupdate.Name = "chkAutoCheckForOnlineupdate"
        Me.chkAutoCheckForOnlineupdate.Size = New System.Drawing.Size(272, 20)
        CheckBoxStyle4.CheckStyle = CheckSignStyle4
        CheckBoxStyle4.LabelStyle = CheckBoxLabelStyle4
        Me.chkAutoCheckForOnlineupdate.Style = CheckBoxStyle4
        Me.chkAutoCheckForOnlineupdate.TabIndex = 95
        Me.chkAutoCheckForOnlineupdate.Text = "Beim Starten auf Online Updates prüfen"
        '
        'lblDBSyncLetzterGueltigerAbgleich
        '
        Me.lblDBSyncLetzterGueltigerAbgleich.BackColor = System.Drawing.Color.Transparent
        Me.lblDBSyncLetzterGueltigerAbgleich.ForeColor = System.Drawing.Color.Black
        Me.lblDBSyncLetzterGueltigerAbgleich.Location = New System.Drawing.Point(92, 125)
        Me.lblDBSyncLetzterGueltigerAbgleich.Name = "lblDBSyncLetzterGueltigerAbgleich"
        Me.lblDBSyncLetzterGueltigerAbgleich.Size = New System.Drawing.Size(376, 20)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblDBSyncLetzterGueltigerAbgleich.Style = LabelStyle3
        Me.lblDBSyncLetzterGueltigerAbgleich.TabIndex = 97
        Me.lblDBSyncLetzterGueltigerAbgleich.TabStop = false
        Me.lblDBSyncLetzterGueltigerAbgleich.Text = "Der letzte komplette Abgleich war am..."
        '
        'lblUhrzeitProgrammBeenden
        '
        Me.lblUhrzeitProgrammBeenden.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lblUhrzeitProgrammBeenden.BackColor = System.Drawing.Color.Transparent
        Me.lblUhrzeitProgrammBeenden.ForeColor = System.Drawing.Color.Black
        Me.lblUhrzeitProgrammBeenden.Location = New System.Drawing.Point(92, 151)
        Me.lblUhrzeitProgrammBeenden.Name = "lblUhrzeitProgrammBeenden"
        Me.lblUhrzeitProgrammBeenden.Size = New System.Drawing.Size(701, 36)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblUhrzeitProgrammBeenden.Style = LabelStyle4
        Me.lblUhrzeitProgrammBeenden.TabIndex = 98
        Me.lblUhrzeitProgrammBeenden.TabStop = false
        Me.lblUhrzeitProgrammBeenden.Text = "Um eine externe Datensicherung zu ermöglichen können Sie hier eine Uhrzeit einstel" & _ 
    "len, wann das Programm zeitgesteuert beendet wird."
        '
        'lblIntervallDBSyncTage
        '
        Me.lblIntervallDBSyncTage.BackColor = System.Drawing.Color.Transparent
        Me.lblIntervallDBSyncTage.ForeColor = System.Drawing.Color.Black
        Me.lblIntervallDBSyncTage.Location = New System.Drawing.Point(92, 99)
        Me.lblIntervallDBSyncTage.Name = "lblIntervallDBSyncTage"
        Me.lblIntervallDBSyncTage.Size = New System.Drawing.Size(512, 20)
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblIntervallDBSyncTage.Style = LabelStyle5
        Me.lblIntervallDBSyncTage.TabIndex = 100
        Me.lblIntervallDBSyncTage.TabStop = false
        Me.lblIntervallDBSyncTage.Text = "Alle wieviel Tage soll die komplette Datenbank synchronisiert werden? (0 für niem" & _ 
    "als)"
        '
        'nudIntervallDBSyncTage
        '
        Me.nudIntervallDBSyncTage.DecimalPlaces = 0
        Me.nudIntervallDBSyncTage.Description = Nothing
        Me.nudIntervallDBSyncTage.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Mark5.Style = MarkStyle5
        Me.nudIntervallDBSyncTage.LeftMark = Mark5
        Me.nudIntervallDBSyncTage.Location = New System.Drawing.Point(15, 99)
        Me.nudIntervallDBSyncTage.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudIntervallDBSyncTage.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudIntervallDBSyncTage.Name = "nudIntervallDBSyncTage"
        Me.nudIntervallDBSyncTage.Prefix = ""
        Mark6.Style = MarkStyle6
        Me.nudIntervallDBSyncTage.RightMark = Mark6
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.nudIntervallDBSyncTage.ScreenTip = ScreenTip3
        Me.nudIntervallDBSyncTage.Size = New System.Drawing.Size(70, 20)
        Me.nudIntervallDBSyncTage.StickyLabel = StickyLabel3
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(187,Byte),Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        SpinEditBoxStyle3.ProgressStyle = ControlProgressStyle3
        Me.nudIntervallDBSyncTage.Style = SpinEditBoxStyle3
        Me.nudIntervallDBSyncTage.Suffix = ""
        Me.nudIntervallDBSyncTage.TabIndex = 101
        Me.nudIntervallDBSyncTage.Text = "0"
        Me.nudIntervallDBSyncTage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudIntervallDBSyncTage.ThousandsSeparator = false
        Me.nudIntervallDBSyncTage.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblAutoCloseMessageBox
        '
        Me.lblAutoCloseMessageBox.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoCloseMessageBox.ForeColor = System.Drawing.Color.Black
        Me.lblAutoCloseMessageBox.Location = New System.Drawing.Point(92, 191)
        Me.lblAutoCloseMessageBox.Name = "lblAutoCloseMessageBox"
        Me.lblAutoCloseMessageBox.Size = New System.Drawing.Size(432, 30)
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblAutoCloseMessageBox.Style = LabelStyle6
        Me.lblAutoCloseMessageBox.TabIndex = 103
        Me.lblAutoCloseMessageBox.TabStop = false
        Me.lblAutoCloseMessageBox.Text = "Abfrage und Warnmeldungen automatisch nach x Sekunden schließen. 0 einstellen, wen"& _ 
    "n die Nachrichten nicht automatisch geschlossen werden sollen."
        '
        'Divider1
        '
        Me.Divider1.Location = New System.Drawing.Point(92, 331)
        Me.Divider1.Name = "Divider1"
        Me.Divider1.Size = New System.Drawing.Size(376, 14)
        DividerStyle1.Fading = CType(0, PureComponents.EntrySet.Controls.DividerFading)
        Me.Divider1.Style = DividerStyle1
        Me.Divider1.TabIndex = 104
        Me.Divider1.TabStop = false
        '
        'chkNoSuperVisorNeeded
        '
        Me.chkNoSuperVisorNeeded.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkNoSuperVisorNeeded.Description = Nothing
        Me.chkNoSuperVisorNeeded.Location = New System.Drawing.Point(92, 351)
        Me.chkNoSuperVisorNeeded.Name = "chkNoSuperVisorNeeded"
        Me.chkNoSuperVisorNeeded.Size = New System.Drawing.Size(666, 20)
        CheckBoxStyle5.CheckStyle = CheckSignStyle5
        CheckBoxStyle5.LabelStyle = CheckBoxLabelStyle5
        Me.chkNoSuperVisorNeeded.Style = CheckBoxStyle5
        Me.chkNoSuperVisorNeeded.TabIndex = 105
        Me.chkNoSuperVisorNeeded.Text = "Konfigurationseinstellungen dürfen auch ohne Supervisor Account aufgerufen werden"
        '
        'chkShopCache_nie_leeren
        '
        Me.chkShopCache_nie_leeren.Description = Nothing
        Me.chkShopCache_nie_leeren.Location = New System.Drawing.Point(92, 377)
        Me.chkShopCache_nie_leeren.Name = "chkShopCache_nie_leeren"
        Me.chkShopCache_nie_leeren.Size = New System.Drawing.Size(422, 20)
        CheckBoxStyle6.CheckStyle = CheckSignStyle6
        CheckBoxStyle6.LabelStyle = CheckBoxLabelStyle6
        Me.chkShopCache_nie_leeren.Style = CheckBoxStyle6
        Me.chkShopCache_nie_leeren.TabIndex = 106
        Me.chkShopCache_nie_leeren.Text = "ShopCache niemals automatisch leeren"
        '
        'ControlHighlight
        '
        Me.ControlHighlight.DescriptionControl = Nothing
        Me.ControlHighlight.FocusBackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(0,Byte),Integer))
        Me.ControlHighlight.HostingForm = Me
        '
        'ComboUhrzeitProgrammBeenden
        '
        Me.ComboUhrzeitProgrammBeenden.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboUhrzeitProgrammBeenden.FormattingEnabled = true
        Me.ComboUhrzeitProgrammBeenden.Location = New System.Drawing.Point(15, 151)
        Me.ComboUhrzeitProgrammBeenden.Name = "ComboUhrzeitProgrammBeenden"
        Me.ComboUhrzeitProgrammBeenden.Size = New System.Drawing.Size(70, 21)
        Me.ComboUhrzeitProgrammBeenden.TabIndex = 107
        '
        'ComboAutoCloseMessageBox
        '
        Me.ComboAutoCloseMessageBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAutoCloseMessageBox.FormattingEnabled = true
        Me.ComboAutoCloseMessageBox.Location = New System.Drawing.Point(15, 191)
        Me.ComboAutoCloseMessageBox.Name = "ComboAutoCloseMessageBox"
        Me.ComboAutoCloseMessageBox.Size = New System.Drawing.Size(70, 21)
        Me.ComboAutoCloseMessageBox.TabIndex = 107
        '
        'LblSyncUploadBestellungenKennwortHinweis
        '
        Me.LblSyncUploadBestellungenKennwortHinweis.AutoSize = true
        Me.LblSyncUploadBestellungenKennwortHinweis.Location = New System.Drawing.Point(12, 415)
        Me.LblSyncUploadBestellungenKennwortHinweis.Name = "LblSyncUploadBestellungenKennwortHinweis"
        Me.LblSyncUploadBestellungenKennwortHinweis.Size = New System.Drawing.Size(597, 13)
        Me.LblSyncUploadBestellungenKennwortHinweis.TabIndex = 108
        Me.LblSyncUploadBestellungenKennwortHinweis.Text = "Optional: Geben Sie hier ein Kennwort, das vor dem Up- oder Download eingegeben w"& _ 
    "erden muss, damit der Vorgang startet."
        '
        'TxtSyncUploadKennwort
        '
        Me.TxtSyncUploadKennwort.Location = New System.Drawing.Point(15, 440)
        Me.TxtSyncUploadKennwort.Name = "TxtSyncUploadKennwort"
        Me.TxtSyncUploadKennwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSyncUploadKennwort.Size = New System.Drawing.Size(99, 20)
        Me.TxtSyncUploadKennwort.TabIndex = 109
        '
        'LblSyncUploadKennwort
        '
        Me.LblSyncUploadKennwort.AutoSize = true
        Me.LblSyncUploadKennwort.Location = New System.Drawing.Point(120, 443)
        Me.LblSyncUploadKennwort.Name = "LblSyncUploadKennwort"
        Me.LblSyncUploadKennwort.Size = New System.Drawing.Size(184, 13)
        Me.LblSyncUploadKennwort.TabIndex = 110
        Me.LblSyncUploadKennwort.Text = "Kennwort für den Upload von Artikeln"
        '
        'TxtSyncBestellungenKennwort
        '
        Me.TxtSyncBestellungenKennwort.Location = New System.Drawing.Point(15, 466)
        Me.TxtSyncBestellungenKennwort.Name = "TxtSyncBestellungenKennwort"
        Me.TxtSyncBestellungenKennwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSyncBestellungenKennwort.Size = New System.Drawing.Size(99, 20)
        Me.TxtSyncBestellungenKennwort.TabIndex = 109
        '
        'LblSyncBestellungenKennwort
        '
        Me.LblSyncBestellungenKennwort.AutoSize = true
        Me.LblSyncBestellungenKennwort.Location = New System.Drawing.Point(120, 469)
        Me.LblSyncBestellungenKennwort.Name = "LblSyncBestellungenKennwort"
        Me.LblSyncBestellungenKennwort.Size = New System.Drawing.Size(224, 13)
        Me.LblSyncBestellungenKennwort.TabIndex = 110
        Me.LblSyncBestellungenKennwort.Text = "Kennwort für den Download von Bestellungen"
        '
        'FrmEinstAllgAutomatik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(791, 520)
        Me.Controls.Add(Me.LblSyncBestellungenKennwort)
        Me.Controls.Add(Me.LblSyncUploadKennwort)
        Me.Controls.Add(Me.TxtSyncBestellungenKennwort)
        Me.Controls.Add(Me.TxtSyncUploadKennwort)
        Me.Controls.Add(Me.LblSyncUploadBestellungenKennwortHinweis)
        Me.Controls.Add(Me.ComboAutoCloseMessageBox)
        Me.Controls.Add(Me.ComboUhrzeitProgrammBeenden)
        Me.Controls.Add(Me.chkShopCache_nie_leeren)
        Me.Controls.Add(Me.chkNoSuperVisorNeeded)
        Me.Controls.Add(Me.Divider1)
        Me.Controls.Add(Me.lblAutoCloseMessageBox)
        Me.Controls.Add(Me.nudIntervallDBSyncTage)
        Me.Controls.Add(Me.lblIntervallDBSyncTage)
        Me.Controls.Add(Me.lblUhrzeitProgrammBeenden)
        Me.Controls.Add(Me.lblDBSyncLetzterGueltigerAbgleich)
        Me.Controls.Add(Me.chkAutoCheckForOnlineupdate)
        Me.Controls.Add(Me.chkAutoStartBestellungabgleich)
        Me.Controls.Add(Me.chkAutoStartArtikelabgleich)
        Me.Controls.Add(Me.chkAutoLogon)
        Me.Controls.Add(Me.lblIntervallBestellungabgleich)
        Me.Controls.Add(Me.NUDIntervallBestellungabgleich)
        Me.Controls.Add(Me.NUDIntervallArtikelabgleich)
        Me.Controls.Add(Me.lblIntervallArtikelabgleich)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstAllgAutomatik"
        Me.Text = "frmEinstAllgAutomatik"
        Me.PanelOben.ResumeLayout(false)
        Me.PanelOben.PerformLayout
        CType(Me.lblIntervallArtikelabgleich,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NUDIntervallArtikelabgleich,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NUDIntervallBestellungabgleich,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblIntervallBestellungabgleich,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblDBSyncLetzterGueltigerAbgleich,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblUhrzeitProgrammBeenden,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblIntervallDBSyncTage,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudIntervallDBSyncTage,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.lblAutoCloseMessageBox,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.ControlHighlight,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents ControlHighlight As PureComponents.EntrySet.Controls.ControlHighlight
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lblIntervallBestellungabgleich As PureComponents.EntrySet.Controls.Label
    Friend WithEvents NUDIntervallBestellungabgleich As PureComponents.EntrySet.Controls.SpinEditBox
    Friend WithEvents NUDIntervallArtikelabgleich As PureComponents.EntrySet.Controls.SpinEditBox
    Friend WithEvents lblIntervallArtikelabgleich As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkAutoStartBestellungabgleich As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkAutoStartArtikelabgleich As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkAutoLogon As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents nudIntervallDBSyncTage As PureComponents.EntrySet.Controls.SpinEditBox
    Friend WithEvents lblIntervallDBSyncTage As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblUhrzeitProgrammBeenden As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblDBSyncLetzterGueltigerAbgleich As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkAutoCheckForOnlineupdate As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblAutoCloseMessageBox As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkNoSuperVisorNeeded As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents Divider1 As PureComponents.EntrySet.Controls.Divider
    Friend WithEvents chkShopCache_nie_leeren As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents ComboAutoCloseMessageBox As System.Windows.Forms.ComboBox
    Friend WithEvents ComboUhrzeitProgrammBeenden As System.Windows.Forms.ComboBox
    Friend WithEvents LblSyncUploadBestellungenKennwortHinweis As System.Windows.Forms.Label
    Friend WithEvents TxtSyncUploadKennwort As System.Windows.Forms.TextBox
    Friend WithEvents LblSyncBestellungenKennwort As System.Windows.Forms.Label
    Friend WithEvents LblSyncUploadKennwort As System.Windows.Forms.Label
    Friend WithEvents TxtSyncBestellungenKennwort As System.Windows.Forms.TextBox
End Class
