<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgAllgemein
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
        Dim Mark1 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim Mark2 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim SpinEditBoxStyle1 As PureComponents.EntrySet.Controls.SpinEditBoxStyle = New PureComponents.EntrySet.Controls.SpinEditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle1 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle1 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim ButtonStyle4 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim GroupBoxStyle2 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle2 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim CheckBoxStyle3 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle3 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle3 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle4 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle4 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle4 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle5 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle5 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle5 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle6 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle6 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle6 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle7 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle7 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle7 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle8 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle8 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle8 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle9 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle9 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle9 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle10 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle10 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle10 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle11 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle11 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle11 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle12 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle12 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle12 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle13 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle13 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle13 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle14 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle14 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle14 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle15 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle15 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle15 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE = New PureComponents.EntrySet.Controls.SpinEditBox()
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE = New PureComponents.EntrySet.Controls.Label()
        Me.txtSCSWHINTERGRUNDBILD = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdSCSWHINTERGRUNDBILD = New PureComponents.EntrySet.Controls.Button()
        Me.lblSCSWHINTERGRUNDBILD = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxReDo = New PureComponents.EntrySet.Controls.GroupBox()
        Me.cmdReDoArtikelupload = New PureComponents.EntrySet.Controls.Button()
        Me.cmdResetArtKat = New PureComponents.EntrySet.Controls.Button()
        Me.chkReDoArtikelkategorienupload = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkReDoArtikelupload = New PureComponents.EntrySet.Controls.CheckBox()
        Me.cmdDbSync = New PureComponents.EntrySet.Controls.Button()
        Me.lblDBSync = New PureComponents.EntrySet.Controls.Label()
        Me.grpBoxQuick = New PureComponents.EntrySet.Controls.GroupBox()
        Me.chkQuickupdateNoFiles = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoReference = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoLinks = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoCrossSelling = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickUpdateNoPic = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoFilter = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoCustomergroups = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoLiveShopping = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoPrice = New PureComponents.EntrySet.Controls.CheckBox()
        Me.QuickUpdateNoCategories = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoAttributes = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickupdateNoVariants = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkQuickUpdateNoTranslation = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblQuickuploadHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSCSWHINTERGRUNDBILD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSCSWHINTERGRUNDBILD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSCSWHINTERGRUNDBILD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxReDo.SuspendLayout()
        CType(Me.cmdReDoArtikelupload, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdResetArtKat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdDbSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDBSync, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxQuick.SuspendLayout()
        CType(Me.lblQuickuploadHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(722, 41)
        Me.PanelOben.TabIndex = 0
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(226, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Allgemeine Einstellungen"
        '
        'NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE
        '
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.DecimalPlaces = 0
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Description = Nothing
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Mark1.Style = MarkStyle1
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.LeftMark = Mark1
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Location = New System.Drawing.Point(15, 47)
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Name = "NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE"
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Prefix = ""
        Mark2.Style = MarkStyle2
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.RightMark = Mark2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.ScreenTip = ScreenTip1
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Size = New System.Drawing.Size(70, 20)
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.StickyLabel = StickyLabel1
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        SpinEditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Style = SpinEditBoxStyle1
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Suffix = ""
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.TabIndex = 1
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Text = "0"
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.ThousandsSeparator = False
        Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblPROTOKOLLDATEIEN_LOESCHEN_TAGE
        '
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.BackColor = System.Drawing.Color.Transparent
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.ForeColor = System.Drawing.Color.Black
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.Location = New System.Drawing.Point(91, 47)
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.Name = "lblPROTOKOLLDATEIEN_LOESCHEN_TAGE"
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.Size = New System.Drawing.Size(355, 20)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.Style = LabelStyle1
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.TabIndex = 2
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.TabStop = False
        Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE.Text = "nach wieviel Tagen sollen alte Protokolldateien gelöscht werden?"
        '
        'txtSCSWHINTERGRUNDBILD
        '
        Me.txtSCSWHINTERGRUNDBILD.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSCSWHINTERGRUNDBILD.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSCSWHINTERGRUNDBILD.Description = Nothing
        Me.txtSCSWHINTERGRUNDBILD.HintText = ""
        Me.txtSCSWHINTERGRUNDBILD.LeftMark.Style = MarkStyle3
        Me.txtSCSWHINTERGRUNDBILD.Location = New System.Drawing.Point(16, 73)
        Me.txtSCSWHINTERGRUNDBILD.Name = "txtSCSWHINTERGRUNDBILD"
        Me.txtSCSWHINTERGRUNDBILD.RightMark.Style = MarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtSCSWHINTERGRUNDBILD.ScreenTip = ScreenTip2
        Me.txtSCSWHINTERGRUNDBILD.Size = New System.Drawing.Size(383, 20)
        Me.txtSCSWHINTERGRUNDBILD.StickyLabel = StickyLabel2
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle2
        Me.txtSCSWHINTERGRUNDBILD.Style = EditBoxStyle1
        Me.txtSCSWHINTERGRUNDBILD.TabIndex = 3
        '
        'cmdSCSWHINTERGRUNDBILD
        '
        Me.cmdSCSWHINTERGRUNDBILD.Description = Nothing
        Me.cmdSCSWHINTERGRUNDBILD.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdSCSWHINTERGRUNDBILD.Location = New System.Drawing.Point(405, 73)
        Me.cmdSCSWHINTERGRUNDBILD.Name = "cmdSCSWHINTERGRUNDBILD"
        Me.cmdSCSWHINTERGRUNDBILD.Size = New System.Drawing.Size(25, 21)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSCSWHINTERGRUNDBILD.Style = ButtonStyle1
        Me.cmdSCSWHINTERGRUNDBILD.TabIndex = 4
        Me.cmdSCSWHINTERGRUNDBILD.Text = "..."
        '
        'lblSCSWHINTERGRUNDBILD
        '
        Me.lblSCSWHINTERGRUNDBILD.BackColor = System.Drawing.Color.Transparent
        Me.lblSCSWHINTERGRUNDBILD.ForeColor = System.Drawing.Color.Black
        Me.lblSCSWHINTERGRUNDBILD.Location = New System.Drawing.Point(436, 73)
        Me.lblSCSWHINTERGRUNDBILD.Name = "lblSCSWHINTERGRUNDBILD"
        Me.lblSCSWHINTERGRUNDBILD.Size = New System.Drawing.Size(135, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCSWHINTERGRUNDBILD.Style = LabelStyle2
        Me.lblSCSWHINTERGRUNDBILD.TabIndex = 5
        Me.lblSCSWHINTERGRUNDBILD.TabStop = False
        Me.lblSCSWHINTERGRUNDBILD.Text = "Hintergrundbild"
        '
        'grpBoxReDo
        '
        Me.grpBoxReDo.Controls.Add(Me.cmdReDoArtikelupload)
        Me.grpBoxReDo.Controls.Add(Me.cmdResetArtKat)
        Me.grpBoxReDo.Controls.Add(Me.chkReDoArtikelkategorienupload)
        Me.grpBoxReDo.Controls.Add(Me.chkReDoArtikelupload)
        Me.grpBoxReDo.Location = New System.Drawing.Point(15, 131)
        Me.grpBoxReDo.Name = "grpBoxReDo"
        Me.grpBoxReDo.Size = New System.Drawing.Size(621, 59)
        GroupBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle1.HeaderStyle = GroupBoxHeaderStyle1
        Me.grpBoxReDo.Style = GroupBoxStyle1
        Me.grpBoxReDo.TabIndex = 9
        Me.grpBoxReDo.Text = "BP2SHOPWARE: nochmals synchronisieren - unabhändig von dem jeweiligen Änderungsda" &
    "tum"
        '
        'cmdReDoArtikelupload
        '
        Me.cmdReDoArtikelupload.Description = Nothing
        Me.cmdReDoArtikelupload.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdReDoArtikelupload.Location = New System.Drawing.Point(17, 25)
        Me.cmdReDoArtikelupload.Name = "cmdReDoArtikelupload"
        Me.cmdReDoArtikelupload.Size = New System.Drawing.Size(88, 22)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReDoArtikelupload.Style = ButtonStyle2
        Me.cmdReDoArtikelupload.TabIndex = 6
        Me.cmdReDoArtikelupload.Text = "Artikel"
        '
        'cmdResetArtKat
        '
        Me.cmdResetArtKat.Description = Nothing
        Me.cmdResetArtKat.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdResetArtKat.Location = New System.Drawing.Point(344, 26)
        Me.cmdResetArtKat.Name = "cmdResetArtKat"
        Me.cmdResetArtKat.Size = New System.Drawing.Size(261, 22)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdResetArtKat.Style = ButtonStyle3
        Me.cmdResetArtKat.TabIndex = 4
        Me.cmdResetArtKat.Text = "Kategorie im Shop löschen und neu übertragen"
        '
        'chkReDoArtikelkategorienupload
        '
        Me.chkReDoArtikelkategorienupload.Description = Nothing
        Me.chkReDoArtikelkategorienupload.Location = New System.Drawing.Point(222, 28)
        Me.chkReDoArtikelkategorienupload.Name = "chkReDoArtikelkategorienupload"
        Me.chkReDoArtikelkategorienupload.Size = New System.Drawing.Size(116, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkReDoArtikelkategorienupload.Style = CheckBoxStyle1
        Me.chkReDoArtikelkategorienupload.TabIndex = 2
        Me.chkReDoArtikelkategorienupload.Text = "Artikelkategorien"
        '
        'chkReDoArtikelupload
        '
        Me.chkReDoArtikelupload.Description = Nothing
        Me.chkReDoArtikelupload.Enabled = False
        Me.chkReDoArtikelupload.Location = New System.Drawing.Point(111, 26)
        Me.chkReDoArtikelupload.Name = "chkReDoArtikelupload"
        Me.chkReDoArtikelupload.Size = New System.Drawing.Size(63, 20)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.chkReDoArtikelupload.Style = CheckBoxStyle2
        Me.chkReDoArtikelupload.TabIndex = 1
        Me.chkReDoArtikelupload.Text = "Artikel"
        '
        'cmdDbSync
        '
        Me.cmdDbSync.Description = Nothing
        Me.cmdDbSync.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdDbSync.Location = New System.Drawing.Point(12, 99)
        Me.cmdDbSync.Name = "cmdDbSync"
        Me.cmdDbSync.Size = New System.Drawing.Size(177, 26)
        ButtonStyle4.BackColor = System.Drawing.SystemColors.Control
        ButtonStyle4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        ButtonStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ButtonStyle4.Theme = PureComponents.EntrySet.Controls.ButtonTheme.Royale
        Me.cmdDbSync.Style = ButtonStyle4
        Me.cmdDbSync.TabIndex = 19
        Me.cmdDbSync.Text = "DBSync veranlassen"
        '
        'lblDBSync
        '
        Me.lblDBSync.BackColor = System.Drawing.Color.Transparent
        Me.lblDBSync.ForeColor = System.Drawing.Color.Black
        Me.lblDBSync.Location = New System.Drawing.Point(195, 101)
        Me.lblDBSync.Name = "lblDBSync"
        Me.lblDBSync.Size = New System.Drawing.Size(438, 24)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBSync.Style = LabelStyle3
        Me.lblDBSync.TabIndex = 20
        Me.lblDBSync.TabStop = False
        Me.lblDBSync.Text = "vor dem nächsten Abgleich muss ein Datenbank-Sync durchgeführt werden."
        Me.lblDBSync.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpBoxQuick
        '
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoFiles)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoReference)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoLinks)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoCrossSelling)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickUpdateNoPic)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoFilter)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoCustomergroups)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoLiveShopping)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoPrice)
        Me.grpBoxQuick.Controls.Add(Me.QuickUpdateNoCategories)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoAttributes)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickupdateNoVariants)
        Me.grpBoxQuick.Controls.Add(Me.chkQuickUpdateNoTranslation)
        Me.grpBoxQuick.Controls.Add(Me.lblQuickuploadHinweis)
        Me.grpBoxQuick.Location = New System.Drawing.Point(16, 196)
        Me.grpBoxQuick.Name = "grpBoxQuick"
        Me.grpBoxQuick.Size = New System.Drawing.Size(621, 190)
        GroupBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle2.HeaderStyle = GroupBoxHeaderStyle2
        Me.grpBoxQuick.Style = GroupBoxStyle2
        Me.grpBoxQuick.TabIndex = 21
        Me.grpBoxQuick.Text = "Quickupload - bei der Synchronisation von Artikeln wird folgendes nicht berücksich" &
    "tigt"
        '
        'chkQuickupdateNoFiles
        '
        Me.chkQuickupdateNoFiles.Description = Nothing
        Me.chkQuickupdateNoFiles.Location = New System.Drawing.Point(14, 88)
        Me.chkQuickupdateNoFiles.Name = "chkQuickupdateNoFiles"
        Me.chkQuickupdateNoFiles.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle3.CheckStyle = CheckSignStyle3
        CheckBoxStyle3.LabelStyle = CheckBoxLabelStyle3
        Me.chkQuickupdateNoFiles.Style = CheckBoxStyle3
        Me.chkQuickupdateNoFiles.TabIndex = 14
        Me.chkQuickupdateNoFiles.Text = "Dokumente"
        '
        'chkQuickupdateNoReference
        '
        Me.chkQuickupdateNoReference.Description = Nothing
        Me.chkQuickupdateNoReference.Location = New System.Drawing.Point(368, 88)
        Me.chkQuickupdateNoReference.Name = "chkQuickupdateNoReference"
        Me.chkQuickupdateNoReference.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle4.CheckStyle = CheckSignStyle4
        CheckBoxStyle4.LabelStyle = CheckBoxLabelStyle4
        Me.chkQuickupdateNoReference.Style = CheckBoxStyle4
        Me.chkQuickupdateNoReference.TabIndex = 13
        Me.chkQuickupdateNoReference.Text = "Zubehör"
        '
        'chkQuickupdateNoLinks
        '
        Me.chkQuickupdateNoLinks.Description = Nothing
        Me.chkQuickupdateNoLinks.Location = New System.Drawing.Point(368, 110)
        Me.chkQuickupdateNoLinks.Name = "chkQuickupdateNoLinks"
        Me.chkQuickupdateNoLinks.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle5.CheckStyle = CheckSignStyle5
        CheckBoxStyle5.LabelStyle = CheckBoxLabelStyle5
        Me.chkQuickupdateNoLinks.Style = CheckBoxStyle5
        Me.chkQuickupdateNoLinks.TabIndex = 12
        Me.chkQuickupdateNoLinks.Text = "externe Links"
        '
        'chkQuickupdateNoCrossSelling
        '
        Me.chkQuickupdateNoCrossSelling.Description = Nothing
        Me.chkQuickupdateNoCrossSelling.Location = New System.Drawing.Point(183, 154)
        Me.chkQuickupdateNoCrossSelling.Name = "chkQuickupdateNoCrossSelling"
        Me.chkQuickupdateNoCrossSelling.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle6.CheckStyle = CheckSignStyle6
        CheckBoxStyle6.LabelStyle = CheckBoxLabelStyle6
        Me.chkQuickupdateNoCrossSelling.Style = CheckBoxStyle6
        Me.chkQuickupdateNoCrossSelling.TabIndex = 11
        Me.chkQuickupdateNoCrossSelling.Text = "Referenzartikel"
        '
        'chkQuickUpdateNoPic
        '
        Me.chkQuickUpdateNoPic.Description = Nothing
        Me.chkQuickUpdateNoPic.Location = New System.Drawing.Point(14, 66)
        Me.chkQuickUpdateNoPic.Name = "chkQuickUpdateNoPic"
        Me.chkQuickUpdateNoPic.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle7.CheckStyle = CheckSignStyle7
        CheckBoxStyle7.LabelStyle = CheckBoxLabelStyle7
        Me.chkQuickUpdateNoPic.Style = CheckBoxStyle7
        Me.chkQuickUpdateNoPic.TabIndex = 10
        Me.chkQuickUpdateNoPic.Text = "Bilder"
        '
        'chkQuickupdateNoFilter
        '
        Me.chkQuickupdateNoFilter.Description = Nothing
        Me.chkQuickupdateNoFilter.Location = New System.Drawing.Point(14, 110)
        Me.chkQuickupdateNoFilter.Name = "chkQuickupdateNoFilter"
        Me.chkQuickupdateNoFilter.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle8.CheckStyle = CheckSignStyle8
        CheckBoxStyle8.LabelStyle = CheckBoxLabelStyle8
        Me.chkQuickupdateNoFilter.Style = CheckBoxStyle8
        Me.chkQuickupdateNoFilter.TabIndex = 9
        Me.chkQuickupdateNoFilter.Text = "Artikelvergleich / -filter"
        '
        'chkQuickupdateNoCustomergroups
        '
        Me.chkQuickupdateNoCustomergroups.Description = Nothing
        Me.chkQuickupdateNoCustomergroups.Location = New System.Drawing.Point(183, 110)
        Me.chkQuickupdateNoCustomergroups.Name = "chkQuickupdateNoCustomergroups"
        Me.chkQuickupdateNoCustomergroups.Size = New System.Drawing.Size(174, 16)
        CheckBoxStyle9.CheckStyle = CheckSignStyle9
        CheckBoxStyle9.LabelStyle = CheckBoxLabelStyle9
        Me.chkQuickupdateNoCustomergroups.Style = CheckBoxStyle9
        Me.chkQuickupdateNoCustomergroups.TabIndex = 8
        Me.chkQuickupdateNoCustomergroups.Text = "Kundengruppen ausschließen"
        '
        'chkQuickupdateNoLiveShopping
        '
        Me.chkQuickupdateNoLiveShopping.Description = Nothing
        Me.chkQuickupdateNoLiveShopping.Location = New System.Drawing.Point(183, 88)
        Me.chkQuickupdateNoLiveShopping.Name = "chkQuickupdateNoLiveShopping"
        Me.chkQuickupdateNoLiveShopping.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle10.CheckStyle = CheckSignStyle10
        CheckBoxStyle10.LabelStyle = CheckBoxLabelStyle10
        Me.chkQuickupdateNoLiveShopping.Style = CheckBoxStyle10
        Me.chkQuickupdateNoLiveShopping.TabIndex = 7
        Me.chkQuickupdateNoLiveShopping.Text = "Liveshoppingpreise"
        '
        'chkQuickupdateNoPrice
        '
        Me.chkQuickupdateNoPrice.Description = Nothing
        Me.chkQuickupdateNoPrice.Location = New System.Drawing.Point(183, 66)
        Me.chkQuickupdateNoPrice.Name = "chkQuickupdateNoPrice"
        Me.chkQuickupdateNoPrice.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle11.CheckStyle = CheckSignStyle11
        CheckBoxStyle11.LabelStyle = CheckBoxLabelStyle11
        Me.chkQuickupdateNoPrice.Style = CheckBoxStyle11
        Me.chkQuickupdateNoPrice.TabIndex = 6
        Me.chkQuickupdateNoPrice.Text = "Preise"
        '
        'QuickUpdateNoCategories
        '
        Me.QuickUpdateNoCategories.Description = Nothing
        Me.QuickUpdateNoCategories.Location = New System.Drawing.Point(183, 132)
        Me.QuickUpdateNoCategories.Name = "QuickUpdateNoCategories"
        Me.QuickUpdateNoCategories.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle12.CheckStyle = CheckSignStyle12
        CheckBoxStyle12.LabelStyle = CheckBoxLabelStyle12
        Me.QuickUpdateNoCategories.Style = CheckBoxStyle12
        Me.QuickUpdateNoCategories.TabIndex = 5
        Me.QuickUpdateNoCategories.Text = "Kategoriezuordnungen"
        '
        'chkQuickupdateNoAttributes
        '
        Me.chkQuickupdateNoAttributes.Description = Nothing
        Me.chkQuickupdateNoAttributes.Location = New System.Drawing.Point(368, 66)
        Me.chkQuickupdateNoAttributes.Name = "chkQuickupdateNoAttributes"
        Me.chkQuickupdateNoAttributes.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle13.CheckStyle = CheckSignStyle13
        CheckBoxStyle13.LabelStyle = CheckBoxLabelStyle13
        Me.chkQuickupdateNoAttributes.Style = CheckBoxStyle13
        Me.chkQuickupdateNoAttributes.TabIndex = 4
        Me.chkQuickupdateNoAttributes.Text = "Attribute"
        '
        'chkQuickupdateNoVariants
        '
        Me.chkQuickupdateNoVariants.Description = Nothing
        Me.chkQuickupdateNoVariants.Location = New System.Drawing.Point(14, 154)
        Me.chkQuickupdateNoVariants.Name = "chkQuickupdateNoVariants"
        Me.chkQuickupdateNoVariants.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle14.CheckStyle = CheckSignStyle14
        CheckBoxStyle14.LabelStyle = CheckBoxLabelStyle14
        Me.chkQuickupdateNoVariants.Style = CheckBoxStyle14
        Me.chkQuickupdateNoVariants.TabIndex = 3
        Me.chkQuickupdateNoVariants.Text = "Varianteninformationen"
        '
        'chkQuickUpdateNoTranslation
        '
        Me.chkQuickUpdateNoTranslation.Description = Nothing
        Me.chkQuickUpdateNoTranslation.Location = New System.Drawing.Point(14, 132)
        Me.chkQuickUpdateNoTranslation.Name = "chkQuickUpdateNoTranslation"
        Me.chkQuickUpdateNoTranslation.Size = New System.Drawing.Size(140, 16)
        CheckBoxStyle15.CheckStyle = CheckSignStyle15
        CheckBoxStyle15.LabelStyle = CheckBoxLabelStyle15
        Me.chkQuickUpdateNoTranslation.Style = CheckBoxStyle15
        Me.chkQuickUpdateNoTranslation.TabIndex = 2
        Me.chkQuickUpdateNoTranslation.Text = "Übersetzung"
        '
        'lblQuickuploadHinweis
        '
        Me.lblQuickuploadHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblQuickuploadHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblQuickuploadHinweis.Location = New System.Drawing.Point(14, 29)
        Me.lblQuickuploadHinweis.Name = "lblQuickuploadHinweis"
        Me.lblQuickuploadHinweis.Size = New System.Drawing.Size(590, 31)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuickuploadHinweis.Style = LabelStyle4
        Me.lblQuickuploadHinweis.TabIndex = 1
        Me.lblQuickuploadHinweis.TabStop = False
        Me.lblQuickuploadHinweis.Text = "Diese Haken machen nur dann Sinn, wenn Sie ausgesuchte Teilbereiche eines Artike" &
    "ls ändern wollen. Ist ein Artikel neu werden diese Haken ignoriert und alle Date" &
    "n des Artikels synchronisiert."
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(623, 389)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstReorgAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 507)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.grpBoxQuick)
        Me.Controls.Add(Me.lblDBSync)
        Me.Controls.Add(Me.cmdDbSync)
        Me.Controls.Add(Me.grpBoxReDo)
        Me.Controls.Add(Me.lblSCSWHINTERGRUNDBILD)
        Me.Controls.Add(Me.cmdSCSWHINTERGRUNDBILD)
        Me.Controls.Add(Me.txtSCSWHINTERGRUNDBILD)
        Me.Controls.Add(Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE)
        Me.Controls.Add(Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgAllgemein"
        Me.Text = "Allgemeine Einstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPROTOKOLLDATEIEN_LOESCHEN_TAGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSCSWHINTERGRUNDBILD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSCSWHINTERGRUNDBILD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSCSWHINTERGRUNDBILD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxReDo.ResumeLayout(False)
        CType(Me.cmdReDoArtikelupload, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdResetArtKat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdDbSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDBSync, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxQuick.ResumeLayout(False)
        CType(Me.lblQuickuploadHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents NUDPROTOKOLLDATEIEN_LOESCHEN_TAGE As PureComponents.EntrySet.Controls.SpinEditBox
    Friend WithEvents lblPROTOKOLLDATEIEN_LOESCHEN_TAGE As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdSCSWHINTERGRUNDBILD As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtSCSWHINTERGRUNDBILD As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblSCSWHINTERGRUNDBILD As PureComponents.EntrySet.Controls.Label
    Friend WithEvents grpBoxReDo As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents chkReDoArtikelkategorienupload As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkReDoArtikelupload As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblDBSync As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdDbSync As PureComponents.EntrySet.Controls.Button
    Friend WithEvents grpBoxQuick As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents lblQuickuploadHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkQuickupdateNoVariants As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickUpdateNoTranslation As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoFilter As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoCustomergroups As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoLiveShopping As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoPrice As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents QuickUpdateNoCategories As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoAttributes As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoFiles As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoReference As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoLinks As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickupdateNoCrossSelling As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkQuickUpdateNoPic As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents cmdResetArtKat As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdReDoArtikelupload As PureComponents.EntrySet.Controls.Button
    Friend WithEvents LblRechtsUnten As Label
End Class
