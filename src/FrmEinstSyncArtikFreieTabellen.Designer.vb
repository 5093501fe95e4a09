<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncArtikFreieTabellen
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
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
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
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle3 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle7 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle8 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip4 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel4 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle4 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle4 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle2 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle2 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle2 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle9 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle10 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip5 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel5 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle5 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle5 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle11 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle12 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip6 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel6 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle6 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle6 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle3 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle3 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle3 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Me.lblFeldArtNr = New PureComponents.EntrySet.Controls.Label()
        Me.lblFeldIndex = New PureComponents.EntrySet.Controls.Label()
        Me.lblHeadline = New PureComponents.EntrySet.Controls.Label()
        Me.lblUseArtikel = New PureComponents.EntrySet.Controls.Label()
        Me.lblHeadlineHeader = New System.Windows.Forms.Label()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHinweisFT001 = New PureComponents.EntrySet.Controls.Label()
        Me.txtFT001RefIndex = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtFT001RefField = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdFT001prüfen = New PureComponents.EntrySet.Controls.Button()
        Me.chkFT001Use = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblHinweisFT002 = New PureComponents.EntrySet.Controls.Label()
        Me.txtFT002RefIndex = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtFT002RefField = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdFT002prüfen = New PureComponents.EntrySet.Controls.Button()
        Me.chkFT002Use = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblHinweisFT003 = New PureComponents.EntrySet.Controls.Label()
        Me.txtFT003RefIndex = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtFT003RefField = New PureComponents.EntrySet.Controls.EditBox()
        Me.cmdFT003prüfen = New PureComponents.EntrySet.Controls.Button()
        Me.chkFT003Use = New PureComponents.EntrySet.Controls.CheckBox()
        Me.ComboFT001RefField = New System.Windows.Forms.ComboBox()
        Me.ComboFT001RefIndex = New System.Windows.Forms.ComboBox()
        Me.ComboFT002RefField = New System.Windows.Forms.ComboBox()
        Me.ComboFT002RefIndex = New System.Windows.Forms.ComboBox()
        Me.ComboFT003RefField = New System.Windows.Forms.ComboBox()
        Me.ComboFT003RefIndex = New System.Windows.Forms.ComboBox()
        CType(Me.lblFeldArtNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFeldIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHeadline, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUseArtikel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblHinweisFT001, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFT001RefIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFT001RefField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFT001prüfen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweisFT002, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFT002RefIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFT002RefField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFT002prüfen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweisFT003, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFT003RefIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFT003RefField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFT003prüfen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFeldArtNr
        '
        Me.lblFeldArtNr.BackColor = System.Drawing.Color.Transparent
        Me.lblFeldArtNr.ForeColor = System.Drawing.Color.Black
        Me.lblFeldArtNr.Location = New System.Drawing.Point(176, 131)
        Me.lblFeldArtNr.Name = "lblFeldArtNr"
        Me.lblFeldArtNr.Size = New System.Drawing.Size(225, 20)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeldArtNr.Style = LabelStyle1
        Me.lblFeldArtNr.TabIndex = 3
        Me.lblFeldArtNr.TabStop = False
        Me.lblFeldArtNr.Text = "in welchem Feld steht die Artikelnummer?"
        Me.lblFeldArtNr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFeldIndex
        '
        Me.lblFeldIndex.BackColor = System.Drawing.Color.Transparent
        Me.lblFeldIndex.ForeColor = System.Drawing.Color.Black
        Me.lblFeldIndex.Location = New System.Drawing.Point(407, 132)
        Me.lblFeldIndex.Name = "lblFeldIndex"
        Me.lblFeldIndex.Size = New System.Drawing.Size(230, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeldIndex.Style = LabelStyle2
        Me.lblFeldIndex.TabIndex = 4
        Me.lblFeldIndex.TabStop = False
        Me.lblFeldIndex.Text = "wie heisst der Index für die Artikelnummer?"
        '
        'lblHeadline
        '
        Me.lblHeadline.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeadline.BackColor = System.Drawing.Color.Transparent
        Me.lblHeadline.ForeColor = System.Drawing.Color.Black
        Me.lblHeadline.Location = New System.Drawing.Point(16, 47)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(819, 65)
        LabelStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadline.Style = LabelStyle3
        Me.lblHeadline.TabIndex = 12
        Me.lblHeadline.TabStop = False
        Me.lblHeadline.Text = "Hier können Sie den Zugriff auf die freien Tabellen einstellen"
        '
        'lblUseArtikel
        '
        Me.lblUseArtikel.BackColor = System.Drawing.Color.Transparent
        Me.lblUseArtikel.ForeColor = System.Drawing.Color.Black
        Me.lblUseArtikel.Location = New System.Drawing.Point(16, 134)
        Me.lblUseArtikel.Name = "lblUseArtikel"
        Me.lblUseArtikel.Size = New System.Drawing.Size(168, 19)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUseArtikel.Style = LabelStyle4
        Me.lblUseArtikel.TabIndex = 13
        Me.lblUseArtikel.TabStop = False
        Me.lblUseArtikel.Text = "für Artikel verwenden?"
        '
        'lblHeadlineHeader
        '
        Me.lblHeadlineHeader.AutoSize = True
        Me.lblHeadlineHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadlineHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadlineHeader.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadlineHeader.Name = "lblHeadlineHeader"
        Me.lblHeadlineHeader.Size = New System.Drawing.Size(399, 24)
        Me.lblHeadlineHeader.TabIndex = 1
        Me.lblHeadlineHeader.Text = "freie Datenbanktabellen für Artikel verwenden?"
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadlineHeader)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(872, 41)
        Me.PanelOben.TabIndex = 15
        '
        'lblHinweisFT001
        '
        Me.lblHinweisFT001.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweisFT001.ForeColor = System.Drawing.Color.Black
        Me.lblHinweisFT001.Location = New System.Drawing.Point(38, 159)
        Me.lblHinweisFT001.Name = "lblHinweisFT001"
        Me.lblHinweisFT001.Size = New System.Drawing.Size(694, 20)
        LabelStyle5.BorderStyle = CType(1, PureComponents.EntrySet.BorderStyle)
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweisFT001.Style = LabelStyle5
        Me.lblHinweisFT001.TabIndex = 22
        Me.lblHinweisFT001.TabStop = False
        Me.lblHinweisFT001.Text = "Hinweis zu FT001"
        '
        'txtFT001RefIndex
        '
        Me.txtFT001RefIndex.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFT001RefIndex.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFT001RefIndex.Description = Nothing
        Me.txtFT001RefIndex.HintText = ""
        Me.txtFT001RefIndex.LeftMark.Style = MarkStyle1
        Me.txtFT001RefIndex.Location = New System.Drawing.Point(784, 159)
        Me.txtFT001RefIndex.Name = "txtFT001RefIndex"
        Me.txtFT001RefIndex.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtFT001RefIndex.ScreenTip = ScreenTip1
        Me.txtFT001RefIndex.Size = New System.Drawing.Size(40, 20)
        Me.txtFT001RefIndex.StickyLabel = StickyLabel1
        EditBoxStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtFT001RefIndex.Style = EditBoxStyle1
        Me.txtFT001RefIndex.TabIndex = 21
        '
        'txtFT001RefField
        '
        Me.txtFT001RefField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFT001RefField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFT001RefField.Description = Nothing
        Me.txtFT001RefField.HintText = ""
        Me.txtFT001RefField.LeftMark.Style = MarkStyle3
        Me.txtFT001RefField.Location = New System.Drawing.Point(738, 159)
        Me.txtFT001RefField.Name = "txtFT001RefField"
        Me.txtFT001RefField.RightMark.Style = MarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtFT001RefField.ScreenTip = ScreenTip2
        Me.txtFT001RefField.Size = New System.Drawing.Size(40, 20)
        Me.txtFT001RefField.StickyLabel = StickyLabel2
        EditBoxStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.txtFT001RefField.Style = EditBoxStyle2
        Me.txtFT001RefField.TabIndex = 20
        '
        'cmdFT001prüfen
        '
        Me.cmdFT001prüfen.Description = Nothing
        Me.cmdFT001prüfen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFT001prüfen.Location = New System.Drawing.Point(643, 182)
        Me.cmdFT001prüfen.Name = "cmdFT001prüfen"
        Me.cmdFT001prüfen.Size = New System.Drawing.Size(89, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFT001prüfen.Style = ButtonStyle1
        Me.cmdFT001prüfen.TabIndex = 19
        Me.cmdFT001prüfen.Text = "prüfen"
        '
        'chkFT001Use
        '
        Me.chkFT001Use.Description = Nothing
        Me.chkFT001Use.Location = New System.Drawing.Point(17, 185)
        Me.chkFT001Use.Name = "chkFT001Use"
        Me.chkFT001Use.Size = New System.Drawing.Size(154, 16)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkFT001Use.Style = CheckBoxStyle1
        Me.chkFT001Use.TabIndex = 16
        Me.chkFT001Use.Text = "freie Datenbanktabelle 001"
        '
        'lblHinweisFT002
        '
        Me.lblHinweisFT002.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweisFT002.ForeColor = System.Drawing.Color.Black
        Me.lblHinweisFT002.Location = New System.Drawing.Point(38, 214)
        Me.lblHinweisFT002.Name = "lblHinweisFT002"
        Me.lblHinweisFT002.Size = New System.Drawing.Size(694, 20)
        LabelStyle6.BorderStyle = CType(1, PureComponents.EntrySet.BorderStyle)
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweisFT002.Style = LabelStyle6
        Me.lblHinweisFT002.TabIndex = 29
        Me.lblHinweisFT002.TabStop = False
        Me.lblHinweisFT002.Text = "Hinweis zu FT002"
        '
        'txtFT002RefIndex
        '
        Me.txtFT002RefIndex.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFT002RefIndex.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFT002RefIndex.Description = Nothing
        Me.txtFT002RefIndex.HintText = ""
        Me.txtFT002RefIndex.LeftMark.Style = MarkStyle5
        Me.txtFT002RefIndex.Location = New System.Drawing.Point(784, 214)
        Me.txtFT002RefIndex.Name = "txtFT002RefIndex"
        Me.txtFT002RefIndex.RightMark.Style = MarkStyle6
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtFT002RefIndex.ScreenTip = ScreenTip3
        Me.txtFT002RefIndex.Size = New System.Drawing.Size(40, 20)
        Me.txtFT002RefIndex.StickyLabel = StickyLabel3
        EditBoxStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        EditBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle3.ProgressStyle = ControlProgressStyle3
        Me.txtFT002RefIndex.Style = EditBoxStyle3
        Me.txtFT002RefIndex.TabIndex = 28
        '
        'txtFT002RefField
        '
        Me.txtFT002RefField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFT002RefField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFT002RefField.Description = Nothing
        Me.txtFT002RefField.HintText = ""
        Me.txtFT002RefField.LeftMark.Style = MarkStyle7
        Me.txtFT002RefField.Location = New System.Drawing.Point(738, 214)
        Me.txtFT002RefField.Name = "txtFT002RefField"
        Me.txtFT002RefField.RightMark.Style = MarkStyle8
        ScreenTip4.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip4.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip4.FadeColor = System.Drawing.Color.White
        ScreenTip4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip4.ForeColor = System.Drawing.Color.Black
        Me.txtFT002RefField.ScreenTip = ScreenTip4
        Me.txtFT002RefField.Size = New System.Drawing.Size(40, 20)
        Me.txtFT002RefField.StickyLabel = StickyLabel4
        EditBoxStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        EditBoxStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle4.FadeColor = System.Drawing.Color.White
        EditBoxStyle4.ProgressStyle = ControlProgressStyle4
        Me.txtFT002RefField.Style = EditBoxStyle4
        Me.txtFT002RefField.TabIndex = 27
        '
        'cmdFT002prüfen
        '
        Me.cmdFT002prüfen.Description = Nothing
        Me.cmdFT002prüfen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFT002prüfen.Location = New System.Drawing.Point(643, 237)
        Me.cmdFT002prüfen.Name = "cmdFT002prüfen"
        Me.cmdFT002prüfen.Size = New System.Drawing.Size(89, 20)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFT002prüfen.Style = ButtonStyle2
        Me.cmdFT002prüfen.TabIndex = 26
        Me.cmdFT002prüfen.Text = "prüfen"
        '
        'chkFT002Use
        '
        Me.chkFT002Use.Description = Nothing
        Me.chkFT002Use.Location = New System.Drawing.Point(17, 240)
        Me.chkFT002Use.Name = "chkFT002Use"
        Me.chkFT002Use.Size = New System.Drawing.Size(154, 16)
        CheckBoxStyle2.CheckStyle = CheckSignStyle2
        CheckBoxStyle2.LabelStyle = CheckBoxLabelStyle2
        Me.chkFT002Use.Style = CheckBoxStyle2
        Me.chkFT002Use.TabIndex = 23
        Me.chkFT002Use.Text = "freie Datenbanktabelle 002"
        '
        'lblHinweisFT003
        '
        Me.lblHinweisFT003.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweisFT003.ForeColor = System.Drawing.Color.Black
        Me.lblHinweisFT003.Location = New System.Drawing.Point(38, 266)
        Me.lblHinweisFT003.Name = "lblHinweisFT003"
        Me.lblHinweisFT003.Size = New System.Drawing.Size(694, 20)
        LabelStyle7.BorderStyle = CType(1, PureComponents.EntrySet.BorderStyle)
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweisFT003.Style = LabelStyle7
        Me.lblHinweisFT003.TabIndex = 36
        Me.lblHinweisFT003.TabStop = False
        Me.lblHinweisFT003.Text = "Hinweis zu FT003"
        '
        'txtFT003RefIndex
        '
        Me.txtFT003RefIndex.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFT003RefIndex.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFT003RefIndex.Description = Nothing
        Me.txtFT003RefIndex.HintText = ""
        Me.txtFT003RefIndex.LeftMark.Style = MarkStyle9
        Me.txtFT003RefIndex.Location = New System.Drawing.Point(784, 266)
        Me.txtFT003RefIndex.Name = "txtFT003RefIndex"
        Me.txtFT003RefIndex.RightMark.Style = MarkStyle10
        ScreenTip5.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip5.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip5.FadeColor = System.Drawing.Color.White
        ScreenTip5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip5.ForeColor = System.Drawing.Color.Black
        Me.txtFT003RefIndex.ScreenTip = ScreenTip5
        Me.txtFT003RefIndex.Size = New System.Drawing.Size(40, 20)
        Me.txtFT003RefIndex.StickyLabel = StickyLabel5
        EditBoxStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        EditBoxStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle5.FadeColor = System.Drawing.Color.White
        EditBoxStyle5.ProgressStyle = ControlProgressStyle5
        Me.txtFT003RefIndex.Style = EditBoxStyle5
        Me.txtFT003RefIndex.TabIndex = 35
        '
        'txtFT003RefField
        '
        Me.txtFT003RefField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFT003RefField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFT003RefField.Description = Nothing
        Me.txtFT003RefField.HintText = ""
        Me.txtFT003RefField.LeftMark.Style = MarkStyle11
        Me.txtFT003RefField.Location = New System.Drawing.Point(738, 266)
        Me.txtFT003RefField.Name = "txtFT003RefField"
        Me.txtFT003RefField.RightMark.Style = MarkStyle12
        ScreenTip6.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip6.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip6.FadeColor = System.Drawing.Color.White
        ScreenTip6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip6.ForeColor = System.Drawing.Color.Black
        Me.txtFT003RefField.ScreenTip = ScreenTip6
        Me.txtFT003RefField.Size = New System.Drawing.Size(40, 20)
        Me.txtFT003RefField.StickyLabel = StickyLabel6
        EditBoxStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        EditBoxStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle6.FadeColor = System.Drawing.Color.White
        EditBoxStyle6.ProgressStyle = ControlProgressStyle6
        Me.txtFT003RefField.Style = EditBoxStyle6
        Me.txtFT003RefField.TabIndex = 34
        '
        'cmdFT003prüfen
        '
        Me.cmdFT003prüfen.Description = Nothing
        Me.cmdFT003prüfen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdFT003prüfen.Location = New System.Drawing.Point(643, 289)
        Me.cmdFT003prüfen.Name = "cmdFT003prüfen"
        Me.cmdFT003prüfen.Size = New System.Drawing.Size(89, 20)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFT003prüfen.Style = ButtonStyle3
        Me.cmdFT003prüfen.TabIndex = 33
        Me.cmdFT003prüfen.Text = "prüfen"
        '
        'chkFT003Use
        '
        Me.chkFT003Use.Description = Nothing
        Me.chkFT003Use.Location = New System.Drawing.Point(17, 292)
        Me.chkFT003Use.Name = "chkFT003Use"
        Me.chkFT003Use.Size = New System.Drawing.Size(154, 16)
        CheckBoxStyle3.CheckStyle = CheckSignStyle3
        CheckBoxStyle3.LabelStyle = CheckBoxLabelStyle3
        Me.chkFT003Use.Style = CheckBoxStyle3
        Me.chkFT003Use.TabIndex = 30
        Me.chkFT003Use.Text = "freie Datenbanktabelle 003"
        '
        'ComboFT001RefField
        '
        Me.ComboFT001RefField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFT001RefField.FormattingEnabled = True
        Me.ComboFT001RefField.Location = New System.Drawing.Point(176, 182)
        Me.ComboFT001RefField.Name = "ComboFT001RefField"
        Me.ComboFT001RefField.Size = New System.Drawing.Size(220, 21)
        Me.ComboFT001RefField.Sorted = True
        Me.ComboFT001RefField.TabIndex = 37
        Me.ComboFT001RefField.Tag = "indirekt"
        '
        'ComboFT001RefIndex
        '
        Me.ComboFT001RefIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFT001RefIndex.FormattingEnabled = True
        Me.ComboFT001RefIndex.Location = New System.Drawing.Point(408, 182)
        Me.ComboFT001RefIndex.Name = "ComboFT001RefIndex"
        Me.ComboFT001RefIndex.Size = New System.Drawing.Size(220, 21)
        Me.ComboFT001RefIndex.Sorted = True
        Me.ComboFT001RefIndex.TabIndex = 37
        Me.ComboFT001RefIndex.Tag = "indirekt"
        '
        'ComboFT002RefField
        '
        Me.ComboFT002RefField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFT002RefField.FormattingEnabled = True
        Me.ComboFT002RefField.Location = New System.Drawing.Point(176, 240)
        Me.ComboFT002RefField.Name = "ComboFT002RefField"
        Me.ComboFT002RefField.Size = New System.Drawing.Size(220, 21)
        Me.ComboFT002RefField.Sorted = True
        Me.ComboFT002RefField.TabIndex = 37
        Me.ComboFT002RefField.Tag = "indirekt"
        '
        'ComboFT002RefIndex
        '
        Me.ComboFT002RefIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFT002RefIndex.FormattingEnabled = True
        Me.ComboFT002RefIndex.Location = New System.Drawing.Point(407, 240)
        Me.ComboFT002RefIndex.Name = "ComboFT002RefIndex"
        Me.ComboFT002RefIndex.Size = New System.Drawing.Size(220, 21)
        Me.ComboFT002RefIndex.Sorted = True
        Me.ComboFT002RefIndex.TabIndex = 37
        Me.ComboFT002RefIndex.Tag = "indirekt"
        '
        'ComboFT003RefField
        '
        Me.ComboFT003RefField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFT003RefField.FormattingEnabled = True
        Me.ComboFT003RefField.Location = New System.Drawing.Point(176, 292)
        Me.ComboFT003RefField.Name = "ComboFT003RefField"
        Me.ComboFT003RefField.Size = New System.Drawing.Size(220, 21)
        Me.ComboFT003RefField.Sorted = True
        Me.ComboFT003RefField.TabIndex = 37
        Me.ComboFT003RefField.Tag = "indirekt"
        '
        'ComboFT003RefIndex
        '
        Me.ComboFT003RefIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFT003RefIndex.FormattingEnabled = True
        Me.ComboFT003RefIndex.Location = New System.Drawing.Point(407, 292)
        Me.ComboFT003RefIndex.Name = "ComboFT003RefIndex"
        Me.ComboFT003RefIndex.Size = New System.Drawing.Size(220, 21)
        Me.ComboFT003RefIndex.Sorted = True
        Me.ComboFT003RefIndex.TabIndex = 37
        Me.ComboFT003RefIndex.Tag = "indirekt"
        '
        'FrmEinstSyncArtikFreieTabellen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(872, 561)
        Me.Controls.Add(Me.ComboFT003RefIndex)
        Me.Controls.Add(Me.ComboFT003RefField)
        Me.Controls.Add(Me.ComboFT002RefIndex)
        Me.Controls.Add(Me.ComboFT002RefField)
        Me.Controls.Add(Me.ComboFT001RefIndex)
        Me.Controls.Add(Me.ComboFT001RefField)
        Me.Controls.Add(Me.lblHinweisFT003)
        Me.Controls.Add(Me.txtFT003RefIndex)
        Me.Controls.Add(Me.txtFT003RefField)
        Me.Controls.Add(Me.cmdFT003prüfen)
        Me.Controls.Add(Me.chkFT003Use)
        Me.Controls.Add(Me.lblHinweisFT002)
        Me.Controls.Add(Me.txtFT002RefIndex)
        Me.Controls.Add(Me.txtFT002RefField)
        Me.Controls.Add(Me.cmdFT002prüfen)
        Me.Controls.Add(Me.chkFT002Use)
        Me.Controls.Add(Me.lblHinweisFT001)
        Me.Controls.Add(Me.txtFT001RefIndex)
        Me.Controls.Add(Me.txtFT001RefField)
        Me.Controls.Add(Me.cmdFT001prüfen)
        Me.Controls.Add(Me.chkFT001Use)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.lblUseArtikel)
        Me.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.lblFeldIndex)
        Me.Controls.Add(Me.lblFeldArtNr)
        Me.Name = "FrmEinstSyncArtikFreieTabellen"
        Me.ShowIcon = False
        Me.Text = "frmEinstSyncArtikFreieTabellen"
        CType(Me.lblFeldArtNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFeldIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHeadline, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUseArtikel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblHinweisFT001, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFT001RefIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFT001RefField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFT001prüfen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweisFT002, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFT002RefIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFT002RefField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFT002prüfen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweisFT003, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFT003RefIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFT003RefField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFT003prüfen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblFeldIndex As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblFeldArtNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblHeadline As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblUseArtikel As PureComponents.EntrySet.Controls.Label
    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadlineHeader As Label
    Friend WithEvents lblHinweisFT003 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtFT003RefIndex As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtFT003RefField As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdFT003prüfen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents chkFT003Use As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblHinweisFT002 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtFT002RefIndex As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtFT002RefField As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdFT002prüfen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents chkFT002Use As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblHinweisFT001 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtFT001RefIndex As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtFT001RefField As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdFT001prüfen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents chkFT001Use As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents ComboFT001RefField As System.Windows.Forms.ComboBox
    Friend WithEvents ComboFT001RefIndex As System.Windows.Forms.ComboBox
    Friend WithEvents ComboFT002RefField As System.Windows.Forms.ComboBox
    Friend WithEvents ComboFT002RefIndex As System.Windows.Forms.ComboBox
    Friend WithEvents ComboFT003RefField As System.Windows.Forms.ComboBox
    Friend WithEvents ComboFT003RefIndex As System.Windows.Forms.ComboBox
End Class
