<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncArtikDokumente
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
        Me.components = New System.ComponentModel.Container()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle1 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle2 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip1 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel1 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle1 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle1 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim MarkStyle3 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle2 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim MarkStyle6 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip3 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel3 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim EditBoxStyle3 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle()
        Dim ControlProgressStyle3 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim CheckBoxStyle1 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle1 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle1 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstSyncArtikDokumente))
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle10 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.lblArtikDokumentUebernehmen_Hinweis = New PureComponents.EntrySet.Controls.Label()
        Me.txtArtikDokumentUebernehmen = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblArtikDokumentUebernehmen_Vorschau = New PureComponents.EntrySet.Controls.Label()
        Me.lblSCSW_DOCFILENAME = New PureComponents.EntrySet.Controls.Label()
        Me.txtSCSW_DOCFILENAME = New PureComponents.EntrySet.Controls.EditBox()
        Me.txtSCSW_DOCDESCRIPTION = New PureComponents.EntrySet.Controls.EditBox()
        Me.lblSCSW_DOCDESCRIPTION = New PureComponents.EntrySet.Controls.Label()
        Me.lblSCSW_DOCFILENAME_Vorschau = New PureComponents.EntrySet.Controls.Label()
        Me.lblSCSW_DOCDESCRIPTION_Vorschau = New PureComponents.EntrySet.Controls.Label()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.lblArtikDokumentUebernehmen = New PureComponents.EntrySet.Controls.Label()
        Me.chkNoSyncFiles = New PureComponents.EntrySet.Controls.CheckBox()
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION = New PureComponents.EntrySet.Controls.Button()
        Me.cmdLL_FX_SCSW_DOCFILENAME = New PureComponents.EntrySet.Controls.Button()
        Me.cmdLL_FX_UEBERNEHMEN = New PureComponents.EntrySet.Controls.Button()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.ComboBPVorschauDemoDokument = New System.Windows.Forms.ComboBox()
        Me.lblBPVorschauDemoDokument = New PureComponents.EntrySet.Controls.Label()
        Me.ComboBPVorschauDemoArtikNr = New System.Windows.Forms.ComboBox()
        Me.lblBPVorschauDemoArtikNr = New PureComponents.EntrySet.Controls.Label()
        Me.Timer_VorschauDemoNr = New System.Windows.Forms.Timer(Me.components)
        CType(Me.lblArtikDokumentUebernehmen_Hinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtikDokumentUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikDokumentUebernehmen_Vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSCSW_DOCFILENAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSCSW_DOCFILENAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSCSW_DOCDESCRIPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSCSW_DOCDESCRIPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSCSW_DOCFILENAME_Vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSCSW_DOCDESCRIPTION_Vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtikDokumentUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_SCSW_DOCDESCRIPTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_SCSW_DOCFILENAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLL_FX_UEBERNEHMEN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOben.SuspendLayout()
        CType(Me.lblBPVorschauDemoDokument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblArtikDokumentUebernehmen_Hinweis
        '
        Me.lblArtikDokumentUebernehmen_Hinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblArtikDokumentUebernehmen_Hinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikDokumentUebernehmen_Hinweis.ForeColor = System.Drawing.Color.Black
        Me.lblArtikDokumentUebernehmen_Hinweis.Location = New System.Drawing.Point(13, 75)
        Me.lblArtikDokumentUebernehmen_Hinweis.Name = "lblArtikDokumentUebernehmen_Hinweis"
        Me.lblArtikDokumentUebernehmen_Hinweis.Size = New System.Drawing.Size(694, 83)
        LabelStyle1.BorderStyle = PureComponents.EntrySet.BorderStyle.Thin
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikDokumentUebernehmen_Hinweis.Style = LabelStyle1
        Me.lblArtikDokumentUebernehmen_Hinweis.TabIndex = 5
        Me.lblArtikDokumentUebernehmen_Hinweis.TabStop = False
        Me.lblArtikDokumentUebernehmen_Hinweis.Text = "Dokument übernehmen wenn..."
        '
        'txtArtikDokumentUebernehmen
        '
        Me.txtArtikDokumentUebernehmen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArtikDokumentUebernehmen.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtArtikDokumentUebernehmen.Description = Nothing
        Me.txtArtikDokumentUebernehmen.HintText = ""
        Me.txtArtikDokumentUebernehmen.LeftMark.Style = MarkStyle1
        Me.txtArtikDokumentUebernehmen.Location = New System.Drawing.Point(96, 164)
        Me.txtArtikDokumentUebernehmen.Name = "txtArtikDokumentUebernehmen"
        Me.txtArtikDokumentUebernehmen.RightMark.Style = MarkStyle2
        ScreenTip1.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip1.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip1.FadeColor = System.Drawing.Color.White
        ScreenTip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip1.ForeColor = System.Drawing.Color.Black
        Me.txtArtikDokumentUebernehmen.ScreenTip = ScreenTip1
        Me.txtArtikDokumentUebernehmen.Size = New System.Drawing.Size(466, 20)
        Me.txtArtikDokumentUebernehmen.StickyLabel = StickyLabel1
        EditBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle1.FadeColor = System.Drawing.Color.White
        EditBoxStyle1.ProgressStyle = ControlProgressStyle1
        Me.txtArtikDokumentUebernehmen.Style = EditBoxStyle1
        Me.txtArtikDokumentUebernehmen.TabIndex = 7
        '
        'lblArtikDokumentUebernehmen_Vorschau
        '
        Me.lblArtikDokumentUebernehmen_Vorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikDokumentUebernehmen_Vorschau.ForeColor = System.Drawing.Color.Black
        Me.lblArtikDokumentUebernehmen_Vorschau.Location = New System.Drawing.Point(96, 190)
        Me.lblArtikDokumentUebernehmen_Vorschau.Name = "lblArtikDokumentUebernehmen_Vorschau"
        Me.lblArtikDokumentUebernehmen_Vorschau.Size = New System.Drawing.Size(466, 23)
        LabelStyle2.BorderColor = System.Drawing.Color.Black
        LabelStyle2.BorderStyle = PureComponents.EntrySet.BorderStyle.Thin
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikDokumentUebernehmen_Vorschau.Style = LabelStyle2
        Me.lblArtikDokumentUebernehmen_Vorschau.TabIndex = 9
        Me.lblArtikDokumentUebernehmen_Vorschau.TabStop = False
        Me.lblArtikDokumentUebernehmen_Vorschau.Text = "Vorschau Dokument"
        '
        'lblSCSW_DOCFILENAME
        '
        Me.lblSCSW_DOCFILENAME.BackColor = System.Drawing.Color.Transparent
        Me.lblSCSW_DOCFILENAME.ForeColor = System.Drawing.Color.Black
        Me.lblSCSW_DOCFILENAME.Location = New System.Drawing.Point(13, 219)
        Me.lblSCSW_DOCFILENAME.Name = "lblSCSW_DOCFILENAME"
        Me.lblSCSW_DOCFILENAME.Size = New System.Drawing.Size(77, 20)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCSW_DOCFILENAME.Style = LabelStyle3
        Me.lblSCSW_DOCFILENAME.TabIndex = 10
        Me.lblSCSW_DOCFILENAME.TabStop = False
        Me.lblSCSW_DOCFILENAME.Text = "Dateiname"
        Me.lblSCSW_DOCFILENAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSCSW_DOCFILENAME
        '
        Me.txtSCSW_DOCFILENAME.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSCSW_DOCFILENAME.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSCSW_DOCFILENAME.Description = Nothing
        Me.txtSCSW_DOCFILENAME.HintText = ""
        Me.txtSCSW_DOCFILENAME.LeftMark.Style = MarkStyle3
        Me.txtSCSW_DOCFILENAME.Location = New System.Drawing.Point(96, 219)
        Me.txtSCSW_DOCFILENAME.Name = "txtSCSW_DOCFILENAME"
        Me.txtSCSW_DOCFILENAME.RightMark.Style = MarkStyle4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.txtSCSW_DOCFILENAME.ScreenTip = ScreenTip2
        Me.txtSCSW_DOCFILENAME.Size = New System.Drawing.Size(466, 20)
        Me.txtSCSW_DOCFILENAME.StickyLabel = StickyLabel2
        EditBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        EditBoxStyle2.ProgressStyle = ControlProgressStyle2
        Me.txtSCSW_DOCFILENAME.Style = EditBoxStyle2
        Me.txtSCSW_DOCFILENAME.TabIndex = 11
        '
        'txtSCSW_DOCDESCRIPTION
        '
        Me.txtSCSW_DOCDESCRIPTION.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSCSW_DOCDESCRIPTION.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSCSW_DOCDESCRIPTION.Description = Nothing
        Me.txtSCSW_DOCDESCRIPTION.HintText = ""
        Me.txtSCSW_DOCDESCRIPTION.LeftMark.Style = MarkStyle5
        Me.txtSCSW_DOCDESCRIPTION.Location = New System.Drawing.Point(96, 271)
        Me.txtSCSW_DOCDESCRIPTION.Name = "txtSCSW_DOCDESCRIPTION"
        Me.txtSCSW_DOCDESCRIPTION.RightMark.Style = MarkStyle6
        ScreenTip3.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip3.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip3.FadeColor = System.Drawing.Color.White
        ScreenTip3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip3.ForeColor = System.Drawing.Color.Black
        Me.txtSCSW_DOCDESCRIPTION.ScreenTip = ScreenTip3
        Me.txtSCSW_DOCDESCRIPTION.Size = New System.Drawing.Size(466, 20)
        Me.txtSCSW_DOCDESCRIPTION.StickyLabel = StickyLabel3
        EditBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle3.FadeColor = System.Drawing.Color.White
        EditBoxStyle3.ProgressStyle = ControlProgressStyle3
        Me.txtSCSW_DOCDESCRIPTION.Style = EditBoxStyle3
        Me.txtSCSW_DOCDESCRIPTION.TabIndex = 12
        '
        'lblSCSW_DOCDESCRIPTION
        '
        Me.lblSCSW_DOCDESCRIPTION.BackColor = System.Drawing.Color.Transparent
        Me.lblSCSW_DOCDESCRIPTION.ForeColor = System.Drawing.Color.Black
        Me.lblSCSW_DOCDESCRIPTION.Location = New System.Drawing.Point(13, 271)
        Me.lblSCSW_DOCDESCRIPTION.Name = "lblSCSW_DOCDESCRIPTION"
        Me.lblSCSW_DOCDESCRIPTION.Size = New System.Drawing.Size(77, 20)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCSW_DOCDESCRIPTION.Style = LabelStyle4
        Me.lblSCSW_DOCDESCRIPTION.TabIndex = 16
        Me.lblSCSW_DOCDESCRIPTION.TabStop = False
        Me.lblSCSW_DOCDESCRIPTION.Text = "Beschreibung"
        Me.lblSCSW_DOCDESCRIPTION.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSCSW_DOCFILENAME_Vorschau
        '
        Me.lblSCSW_DOCFILENAME_Vorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblSCSW_DOCFILENAME_Vorschau.ForeColor = System.Drawing.Color.Black
        Me.lblSCSW_DOCFILENAME_Vorschau.Location = New System.Drawing.Point(96, 245)
        Me.lblSCSW_DOCFILENAME_Vorschau.Name = "lblSCSW_DOCFILENAME_Vorschau"
        Me.lblSCSW_DOCFILENAME_Vorschau.Size = New System.Drawing.Size(466, 20)
        LabelStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        LabelStyle5.BorderColor = System.Drawing.Color.Transparent
        LabelStyle5.BorderStyle = PureComponents.EntrySet.BorderStyle.Thin
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCSW_DOCFILENAME_Vorschau.Style = LabelStyle5
        Me.lblSCSW_DOCFILENAME_Vorschau.TabIndex = 25
        Me.lblSCSW_DOCFILENAME_Vorschau.TabStop = False
        Me.lblSCSW_DOCFILENAME_Vorschau.Text = "Label1"
        '
        'lblSCSW_DOCDESCRIPTION_Vorschau
        '
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.BackColor = System.Drawing.Color.Transparent
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.ForeColor = System.Drawing.Color.Black
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.Location = New System.Drawing.Point(96, 297)
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.Name = "lblSCSW_DOCDESCRIPTION_Vorschau"
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.Size = New System.Drawing.Size(466, 20)
        LabelStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        LabelStyle6.BorderColor = System.Drawing.Color.Transparent
        LabelStyle6.BorderStyle = PureComponents.EntrySet.BorderStyle.Thin
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.Style = LabelStyle6
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.TabIndex = 26
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.TabStop = False
        Me.lblSCSW_DOCDESCRIPTION_Vorschau.Text = "Label1"
        '
        'lblHinweis
        '
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(13, 323)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(643, 86)
        LabelStyle7.BackColor = System.Drawing.Color.White
        LabelStyle7.FadeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle7.FillStyle = PureComponents.EntrySet.FillStyle.HorizontalConstant
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle7
        Me.lblHinweis.TabIndex = 30
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "Hinweis"
        Me.lblHinweis.Visible = False
        '
        'lblArtikDokumentUebernehmen
        '
        Me.lblArtikDokumentUebernehmen.BackColor = System.Drawing.Color.Transparent
        Me.lblArtikDokumentUebernehmen.ForeColor = System.Drawing.Color.Black
        Me.lblArtikDokumentUebernehmen.Location = New System.Drawing.Point(13, 164)
        Me.lblArtikDokumentUebernehmen.Name = "lblArtikDokumentUebernehmen"
        Me.lblArtikDokumentUebernehmen.Size = New System.Drawing.Size(77, 20)
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtikDokumentUebernehmen.Style = LabelStyle8
        Me.lblArtikDokumentUebernehmen.TabIndex = 31
        Me.lblArtikDokumentUebernehmen.TabStop = False
        Me.lblArtikDokumentUebernehmen.Text = "übernehmen?"
        '
        'chkNoSyncFiles
        '
        Me.chkNoSyncFiles.Description = Nothing
        Me.chkNoSyncFiles.Location = New System.Drawing.Point(12, 47)
        Me.chkNoSyncFiles.Name = "chkNoSyncFiles"
        Me.chkNoSyncFiles.Size = New System.Drawing.Size(300, 20)
        CheckBoxStyle1.CheckStyle = CheckSignStyle1
        CheckBoxStyle1.LabelStyle = CheckBoxLabelStyle1
        Me.chkNoSyncFiles.Style = CheckBoxStyle1
        Me.chkNoSyncFiles.TabIndex = 32
        Me.chkNoSyncFiles.Text = "Niemals Dokumente synchronisieren"
        '
        'cmdLL_FX_SCSW_DOCDESCRIPTION
        '
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Description = Nothing
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Image = CType(resources.GetObject("cmdLL_FX_SCSW_DOCDESCRIPTION.Image"), System.Drawing.Image)
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Location = New System.Drawing.Point(568, 271)
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Name = "cmdLL_FX_SCSW_DOCDESCRIPTION"
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Size = New System.Drawing.Size(33, 20)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.Style = ButtonStyle1
        Me.cmdLL_FX_SCSW_DOCDESCRIPTION.TabIndex = 21
        '
        'cmdLL_FX_SCSW_DOCFILENAME
        '
        Me.cmdLL_FX_SCSW_DOCFILENAME.Description = Nothing
        Me.cmdLL_FX_SCSW_DOCFILENAME.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_SCSW_DOCFILENAME.Image = CType(resources.GetObject("cmdLL_FX_SCSW_DOCFILENAME.Image"), System.Drawing.Image)
        Me.cmdLL_FX_SCSW_DOCFILENAME.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_SCSW_DOCFILENAME.Location = New System.Drawing.Point(568, 219)
        Me.cmdLL_FX_SCSW_DOCFILENAME.Name = "cmdLL_FX_SCSW_DOCFILENAME"
        Me.cmdLL_FX_SCSW_DOCFILENAME.Size = New System.Drawing.Size(33, 20)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_SCSW_DOCFILENAME.Style = ButtonStyle2
        Me.cmdLL_FX_SCSW_DOCFILENAME.TabIndex = 20
        '
        'cmdLL_FX_UEBERNEHMEN
        '
        Me.cmdLL_FX_UEBERNEHMEN.Description = Nothing
        Me.cmdLL_FX_UEBERNEHMEN.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLL_FX_UEBERNEHMEN.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX_UEBERNEHMEN.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLL_FX_UEBERNEHMEN.Location = New System.Drawing.Point(568, 164)
        Me.cmdLL_FX_UEBERNEHMEN.Name = "cmdLL_FX_UEBERNEHMEN"
        Me.cmdLL_FX_UEBERNEHMEN.Size = New System.Drawing.Size(33, 20)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLL_FX_UEBERNEHMEN.Style = ButtonStyle3
        Me.cmdLL_FX_UEBERNEHMEN.TabIndex = 8
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(107, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Dokumente"
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoDokument)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoDokument)
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(722, 41)
        Me.PanelOben.TabIndex = 33
        '
        'ComboBPVorschauDemoDokument
        '
        Me.ComboBPVorschauDemoDokument.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBPVorschauDemoDokument.FormattingEnabled = True
        Me.ComboBPVorschauDemoDokument.Location = New System.Drawing.Point(553, 11)
        Me.ComboBPVorschauDemoDokument.Name = "ComboBPVorschauDemoDokument"
        Me.ComboBPVorschauDemoDokument.Size = New System.Drawing.Size(107, 21)
        Me.ComboBPVorschauDemoDokument.Sorted = True
        Me.ComboBPVorschauDemoDokument.TabIndex = 35
        '
        'lblBPVorschauDemoDokument
        '
        Me.lblBPVorschauDemoDokument.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoDokument.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoDokument.Location = New System.Drawing.Point(481, 12)
        Me.lblBPVorschauDemoDokument.Name = "lblBPVorschauDemoDokument"
        Me.lblBPVorschauDemoDokument.Size = New System.Drawing.Size(66, 20)
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoDokument.Style = LabelStyle9
        Me.lblBPVorschauDemoDokument.TabIndex = 4
        Me.lblBPVorschauDemoDokument.TabStop = False
        Me.lblBPVorschauDemoDokument.Text = "Dokument"
        '
        'ComboBPVorschauDemoArtikNr
        '
        Me.ComboBPVorschauDemoArtikNr.FormattingEnabled = True
        Me.ComboBPVorschauDemoArtikNr.Location = New System.Drawing.Point(252, 11)
        Me.ComboBPVorschauDemoArtikNr.Name = "ComboBPVorschauDemoArtikNr"
        Me.ComboBPVorschauDemoArtikNr.Size = New System.Drawing.Size(226, 21)
        Me.ComboBPVorschauDemoArtikNr.Sorted = True
        Me.ComboBPVorschauDemoArtikNr.TabIndex = 34
        '
        'lblBPVorschauDemoArtikNr
        '
        Me.lblBPVorschauDemoArtikNr.BackColor = System.Drawing.Color.Transparent
        Me.lblBPVorschauDemoArtikNr.ForeColor = System.Drawing.Color.Black
        Me.lblBPVorschauDemoArtikNr.Location = New System.Drawing.Point(125, 12)
        Me.lblBPVorschauDemoArtikNr.Name = "lblBPVorschauDemoArtikNr"
        Me.lblBPVorschauDemoArtikNr.Size = New System.Drawing.Size(121, 20)
        LabelStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPVorschauDemoArtikNr.Style = LabelStyle10
        Me.lblBPVorschauDemoArtikNr.TabIndex = 1
        Me.lblBPVorschauDemoArtikNr.TabStop = False
        Me.lblBPVorschauDemoArtikNr.Text = "Vorschaudaten: ArtNr"
        '
        'Timer_VorschauDemoNr
        '
        Me.Timer_VorschauDemoNr.Interval = 300
        '
        'FrmEinstSyncArtikDokumente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 551)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.chkNoSyncFiles)
        Me.Controls.Add(Me.lblArtikDokumentUebernehmen)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.lblSCSW_DOCDESCRIPTION_Vorschau)
        Me.Controls.Add(Me.lblSCSW_DOCFILENAME_Vorschau)
        Me.Controls.Add(Me.cmdLL_FX_SCSW_DOCDESCRIPTION)
        Me.Controls.Add(Me.cmdLL_FX_SCSW_DOCFILENAME)
        Me.Controls.Add(Me.lblSCSW_DOCDESCRIPTION)
        Me.Controls.Add(Me.txtSCSW_DOCDESCRIPTION)
        Me.Controls.Add(Me.txtSCSW_DOCFILENAME)
        Me.Controls.Add(Me.lblSCSW_DOCFILENAME)
        Me.Controls.Add(Me.lblArtikDokumentUebernehmen_Vorschau)
        Me.Controls.Add(Me.cmdLL_FX_UEBERNEHMEN)
        Me.Controls.Add(Me.txtArtikDokumentUebernehmen)
        Me.Controls.Add(Me.lblArtikDokumentUebernehmen_Hinweis)
        Me.Name = "FrmEinstSyncArtikDokumente"
        Me.Text = "Dokumente"
        CType(Me.lblArtikDokumentUebernehmen_Hinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtikDokumentUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikDokumentUebernehmen_Vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSCSW_DOCFILENAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSCSW_DOCFILENAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSCSW_DOCDESCRIPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSCSW_DOCDESCRIPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSCSW_DOCFILENAME_Vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSCSW_DOCDESCRIPTION_Vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtikDokumentUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_SCSW_DOCDESCRIPTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_SCSW_DOCFILENAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLL_FX_UEBERNEHMEN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.lblBPVorschauDemoDokument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPVorschauDemoArtikNr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblArtikDokumentUebernehmen_Hinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblArtikDokumentUebernehmen_Vorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdLL_FX_UEBERNEHMEN As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtArtikDokumentUebernehmen As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents lblSCSW_DOCFILENAME As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblSCSW_DOCDESCRIPTION As PureComponents.EntrySet.Controls.Label
    Friend WithEvents txtSCSW_DOCDESCRIPTION As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents txtSCSW_DOCFILENAME As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdLL_FX_SCSW_DOCDESCRIPTION As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdLL_FX_SCSW_DOCFILENAME As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblSCSW_DOCDESCRIPTION_Vorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblSCSW_DOCFILENAME_Vorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents Timer_VorschauDemoNr As System.Windows.Forms.Timer
    Friend WithEvents lblArtikDokumentUebernehmen As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkNoSyncFiles As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblBPVorschauDemoDokument As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBPVorschauDemoArtikNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents ComboBPVorschauDemoDokument As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBPVorschauDemoArtikNr As System.Windows.Forms.ComboBox
End Class
