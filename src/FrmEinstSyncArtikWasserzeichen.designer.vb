<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncArtikWasserzeichen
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
        Dim MarkStyle17 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle
        Dim MarkStyle18 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle
        Dim ScreenTip10 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip
        Dim StickyLabel10 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel
        Dim EditBoxStyle17 As PureComponents.EntrySet.Controls.EditBoxStyle = New PureComponents.EntrySet.Controls.EditBoxStyle
        Dim ControlProgressStyle17 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle
        Dim GroupBoxStyle17 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle
        Dim GroupBoxHeaderStyle17 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle
        Dim CheckBoxStyle97 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle97 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle97 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle98 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle98 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle98 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle99 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle99 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle99 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle100 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle100 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle100 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle101 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle101 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle101 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle102 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle102 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle102 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle103 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle103 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle103 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle104 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle104 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle104 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle105 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle105 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle105 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle106 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle106 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle106 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle107 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle107 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle107 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle108 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle108 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle108 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim GroupBoxStyle18 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle
        Dim GroupBoxHeaderStyle18 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle
        Dim CheckBoxStyle109 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle109 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle109 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle110 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle110 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle110 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle111 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle111 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle111 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle112 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle112 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle112 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle113 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle113 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle113 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle114 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle114 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle114 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle115 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle115 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle115 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle116 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle116 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle116 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle117 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle117 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle117 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim CheckBoxStyle118 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle118 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle118 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim ButtonStyle21 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle
        Dim ButtonStyle22 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle
        Dim CheckBoxStyle119 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle119 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle119 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim GroupBoxStyle19 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle
        Dim GroupBoxHeaderStyle19 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle
        Dim LabelStyle49 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle
        Dim LabelStyle50 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle
        Dim LabelStyle51 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle
        Dim CheckBoxStyle120 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle
        Dim CheckSignStyle120 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle
        Dim CheckBoxLabelStyle120 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle
        Dim GroupBoxStyle20 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle
        Dim GroupBoxHeaderStyle20 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle
        Dim LabelStyle52 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle
        Dim LabelStyle53 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle
        Dim ButtonStyle23 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle
        Dim ButtonStyle24 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEinstSyncArtikWasserzeichen))
        Dim LabelStyle54 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle
        Me.txtWatermark_Text_Position = New System.Windows.Forms.TextBox
        Me.FontDialog = New System.Windows.Forms.FontDialog
        Me.txtWatermark_Text_Font = New System.Windows.Forms.TextBox
        Me.txtWatermark_Text_Fontcolor = New System.Windows.Forms.TextBox
        Me.txtWatermark_Text = New PureComponents.EntrySet.Controls.EditBox
        Me.GrpPosition = New PureComponents.EntrySet.Controls.GroupBox
        Me.RadPosition9 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadPosition1 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadPosition8 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadPosition2 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadPosition7 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadPosition3 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadPosition6 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadPosition4 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadPosition5 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBMandLogo3 = New PureComponents.EntrySet.Controls.RadioButton
        Me.chkWatermark_use_Graphic = New PureComponents.EntrySet.Controls.CheckBox
        Me.RadWZBMandLogo2 = New PureComponents.EntrySet.Controls.RadioButton
        Me.grpWasserzeichenImagePosition = New PureComponents.EntrySet.Controls.GroupBox
        Me.RadWZBPosition9 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBPosition1 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBPosition8 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBPosition2 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBPosition7 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBPosition3 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBPosition6 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBPosition4 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBPosition5 = New PureComponents.EntrySet.Controls.RadioButton
        Me.RadWZBMandLogo1 = New PureComponents.EntrySet.Controls.RadioButton
        Me.NUDWatermark_Graphic_Scale = New System.Windows.Forms.NumericUpDown
        Me.txtWatermark_Graphic_Transparency_Color = New System.Windows.Forms.TextBox
        Me.txtWatermark_Graphic_Position = New System.Windows.Forms.TextBox
        Me.txtWatermark_LOGONR = New System.Windows.Forms.TextBox
        Me.cmdVorschau = New PureComponents.EntrySet.Controls.Button
        Me.cmdStandardbild = New PureComponents.EntrySet.Controls.Button
        Me.ControlHighlight = New PureComponents.EntrySet.Controls.ControlHighlight
        Me.chkWatermark_Graphic_Convert2Grey = New PureComponents.EntrySet.Controls.CheckBox
        Me.grpBoxGrafik = New PureComponents.EntrySet.Controls.GroupBox
        Me.lblWatermark_Graphic_TransparenceColor = New PureComponents.EntrySet.Controls.Label
        Me.lblWatermark_Graphic_Scale = New PureComponents.EntrySet.Controls.Label
        Me.lblWatermark_Graphic_Transparence = New PureComponents.EntrySet.Controls.Label
        Me.ComboWatermark_Graphic_Transparency = New System.Windows.Forms.ComboBox
        Me.PBoxWZB = New System.Windows.Forms.PictureBox
        Me.pbWatermark_Graphic_TransparencyColor = New System.Windows.Forms.PictureBox
        Me.chkWatermark_use_Text = New PureComponents.EntrySet.Controls.CheckBox
        Me.grpBoxBeschriftung = New PureComponents.EntrySet.Controls.GroupBox
        Me.lblWatermark_Text_Transparence = New PureComponents.EntrySet.Controls.Label
        Me.lblWatermark_Text = New PureComponents.EntrySet.Controls.Label
        Me.ComboWatermark_Text_Transparency = New System.Windows.Forms.ComboBox
        Me.cmdSchriftart = New PureComponents.EntrySet.Controls.Button
        Me.cmdBildLaden = New PureComponents.EntrySet.Controls.Button
        Me.PBOriginal = New System.Windows.Forms.PictureBox
        Me.PBBild = New System.Windows.Forms.PictureBox
        Me.ComboWatermark_BildNr = New System.Windows.Forms.ComboBox
        Me.lblWatermark_BPArtnr = New PureComponents.EntrySet.Controls.Label
        Me.ComboWatermark_BPARTNR = New System.Windows.Forms.ComboBox
        Me.lblPanelOben = New System.Windows.Forms.Label
        Me.PanelOben = New System.Windows.Forms.Panel
        CType(Me.txtWatermark_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpPosition.SuspendLayout()
        CType(Me.RadPosition9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPosition1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPosition8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPosition2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPosition7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPosition3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPosition6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPosition4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPosition5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBMandLogo3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBMandLogo2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWasserzeichenImagePosition.SuspendLayout()
        CType(Me.RadWZBPosition9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBPosition1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBPosition8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBPosition2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBPosition7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBPosition3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBPosition6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBPosition4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBPosition5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadWZBMandLogo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDWatermark_Graphic_Scale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdStandardbild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxGrafik.SuspendLayout()
        CType(Me.lblWatermark_Graphic_TransparenceColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWatermark_Graphic_Scale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWatermark_Graphic_Transparence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBoxWZB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbWatermark_Graphic_TransparencyColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxBeschriftung.SuspendLayout()
        CType(Me.lblWatermark_Text_Transparence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWatermark_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdSchriftart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBildLaden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBOriginal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBBild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblWatermark_BPArtnr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOben.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtWatermark_Text_Position
        '
        Me.txtWatermark_Text_Position.BackColor = System.Drawing.Color.Red
        Me.txtWatermark_Text_Position.Location = New System.Drawing.Point(332, 26)
        Me.txtWatermark_Text_Position.Name = "txtWatermark_Text_Position"
        Me.txtWatermark_Text_Position.Size = New System.Drawing.Size(28, 20)
        Me.txtWatermark_Text_Position.TabIndex = 18
        '
        'txtWatermark_Text_Font
        '
        Me.txtWatermark_Text_Font.BackColor = System.Drawing.Color.Red
        Me.txtWatermark_Text_Font.Location = New System.Drawing.Point(404, 26)
        Me.txtWatermark_Text_Font.Name = "txtWatermark_Text_Font"
        Me.txtWatermark_Text_Font.Size = New System.Drawing.Size(96, 20)
        Me.txtWatermark_Text_Font.TabIndex = 21
        '
        'txtWatermark_Text_Fontcolor
        '
        Me.txtWatermark_Text_Fontcolor.BackColor = System.Drawing.Color.Red
        Me.txtWatermark_Text_Fontcolor.Location = New System.Drawing.Point(366, 26)
        Me.txtWatermark_Text_Fontcolor.Name = "txtWatermark_Text_Fontcolor"
        Me.txtWatermark_Text_Fontcolor.Size = New System.Drawing.Size(32, 20)
        Me.txtWatermark_Text_Fontcolor.TabIndex = 22
        '
        'txtWatermark_Text
        '
        Me.txtWatermark_Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWatermark_Text.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWatermark_Text.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtWatermark_Text.Description = Nothing
        Me.txtWatermark_Text.HintText = ""
        Me.txtWatermark_Text.LeftMark.Style = MarkStyle17
        Me.txtWatermark_Text.Location = New System.Drawing.Point(6, 80)
        Me.txtWatermark_Text.Name = "txtWatermark_Text"
        Me.txtWatermark_Text.RightMark.Style = MarkStyle18
        ScreenTip10.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip10.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip10.FadeColor = System.Drawing.Color.White
        ScreenTip10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip10.ForeColor = System.Drawing.Color.Black
        Me.txtWatermark_Text.ScreenTip = ScreenTip10
        Me.txtWatermark_Text.Size = New System.Drawing.Size(402, 20)
        Me.txtWatermark_Text.StickyLabel = StickyLabel10
        EditBoxStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ControlProgressStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle17.FadeColor = System.Drawing.Color.White
        EditBoxStyle17.ProgressStyle = ControlProgressStyle17
        Me.txtWatermark_Text.Style = EditBoxStyle17
        Me.txtWatermark_Text.TabIndex = 1
        '
        'GrpPosition
        '
        Me.GrpPosition.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpPosition.Controls.Add(Me.RadPosition9)
        Me.GrpPosition.Controls.Add(Me.RadPosition1)
        Me.GrpPosition.Controls.Add(Me.RadPosition8)
        Me.GrpPosition.Controls.Add(Me.RadPosition2)
        Me.GrpPosition.Controls.Add(Me.RadPosition7)
        Me.GrpPosition.Controls.Add(Me.RadPosition3)
        Me.GrpPosition.Controls.Add(Me.RadPosition6)
        Me.GrpPosition.Controls.Add(Me.RadPosition4)
        Me.GrpPosition.Controls.Add(Me.RadPosition5)
        Me.GrpPosition.Location = New System.Drawing.Point(567, 12)
        Me.GrpPosition.Name = "GrpPosition"
        Me.GrpPosition.Size = New System.Drawing.Size(81, 88)
        GroupBoxStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle17.HeaderStyle = GroupBoxHeaderStyle17
        Me.GrpPosition.Style = GroupBoxStyle17
        Me.GrpPosition.TabIndex = 32
        Me.GrpPosition.Text = "Position"
        '
        'RadPosition9
        '
        Me.RadPosition9.Description = Nothing
        Me.RadPosition9.Location = New System.Drawing.Point(54, 67)
        Me.RadPosition9.Name = "RadPosition9"
        Me.RadPosition9.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle97.CheckStyle = CheckSignStyle97
        CheckBoxStyle97.LabelStyle = CheckBoxLabelStyle97
        Me.RadPosition9.Style = CheckBoxStyle97
        Me.RadPosition9.TabIndex = 7
        '
        'RadPosition1
        '
        Me.RadPosition1.Description = Nothing
        Me.RadPosition1.Location = New System.Drawing.Point(12, 24)
        Me.RadPosition1.Name = "RadPosition1"
        Me.RadPosition1.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle98.CheckStyle = CheckSignStyle98
        CheckBoxStyle98.LabelStyle = CheckBoxLabelStyle98
        Me.RadPosition1.Style = CheckBoxStyle98
        Me.RadPosition1.TabIndex = 1
        '
        'RadPosition8
        '
        Me.RadPosition8.Description = Nothing
        Me.RadPosition8.Location = New System.Drawing.Point(33, 67)
        Me.RadPosition8.Name = "RadPosition8"
        Me.RadPosition8.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle99.CheckStyle = CheckSignStyle99
        CheckBoxStyle99.LabelStyle = CheckBoxLabelStyle99
        Me.RadPosition8.Style = CheckBoxStyle99
        Me.RadPosition8.TabIndex = 6
        '
        'RadPosition2
        '
        Me.RadPosition2.Description = Nothing
        Me.RadPosition2.Location = New System.Drawing.Point(33, 24)
        Me.RadPosition2.Name = "RadPosition2"
        Me.RadPosition2.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle100.CheckStyle = CheckSignStyle100
        CheckBoxStyle100.LabelStyle = CheckBoxLabelStyle100
        Me.RadPosition2.Style = CheckBoxStyle100
        Me.RadPosition2.TabIndex = 2
        '
        'RadPosition7
        '
        Me.RadPosition7.Description = Nothing
        Me.RadPosition7.Location = New System.Drawing.Point(12, 67)
        Me.RadPosition7.Name = "RadPosition7"
        Me.RadPosition7.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle101.CheckStyle = CheckSignStyle101
        CheckBoxStyle101.LabelStyle = CheckBoxLabelStyle101
        Me.RadPosition7.Style = CheckBoxStyle101
        Me.RadPosition7.TabIndex = 5
        '
        'RadPosition3
        '
        Me.RadPosition3.Description = Nothing
        Me.RadPosition3.Location = New System.Drawing.Point(54, 24)
        Me.RadPosition3.Name = "RadPosition3"
        Me.RadPosition3.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle102.CheckStyle = CheckSignStyle102
        CheckBoxStyle102.LabelStyle = CheckBoxLabelStyle102
        Me.RadPosition3.Style = CheckBoxStyle102
        Me.RadPosition3.TabIndex = 33
        '
        'RadPosition6
        '
        Me.RadPosition6.Description = Nothing
        Me.RadPosition6.Location = New System.Drawing.Point(54, 45)
        Me.RadPosition6.Name = "RadPosition6"
        Me.RadPosition6.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle103.CheckStyle = CheckSignStyle103
        CheckBoxStyle103.LabelStyle = CheckBoxLabelStyle103
        Me.RadPosition6.Style = CheckBoxStyle103
        Me.RadPosition6.TabIndex = 4
        '
        'RadPosition4
        '
        Me.RadPosition4.Description = Nothing
        Me.RadPosition4.Location = New System.Drawing.Point(12, 45)
        Me.RadPosition4.Name = "RadPosition4"
        Me.RadPosition4.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle104.CheckStyle = CheckSignStyle104
        CheckBoxStyle104.LabelStyle = CheckBoxLabelStyle104
        Me.RadPosition4.Style = CheckBoxStyle104
        Me.RadPosition4.TabIndex = 3
        '
        'RadPosition5
        '
        Me.RadPosition5.Description = Nothing
        Me.RadPosition5.Location = New System.Drawing.Point(33, 45)
        Me.RadPosition5.Name = "RadPosition5"
        Me.RadPosition5.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle105.CheckStyle = CheckSignStyle105
        CheckBoxStyle105.LabelStyle = CheckBoxLabelStyle105
        Me.RadPosition5.Style = CheckBoxStyle105
        Me.RadPosition5.TabIndex = 35
        '
        'RadWZBMandLogo3
        '
        Me.RadWZBMandLogo3.Description = Nothing
        Me.RadWZBMandLogo3.Location = New System.Drawing.Point(233, 50)
        Me.RadWZBMandLogo3.Name = "RadWZBMandLogo3"
        Me.RadWZBMandLogo3.Size = New System.Drawing.Size(106, 14)
        CheckBoxStyle106.CheckStyle = CheckSignStyle106
        CheckBoxStyle106.LabelStyle = CheckBoxLabelStyle106
        Me.RadWZBMandLogo3.Style = CheckBoxStyle106
        Me.RadWZBMandLogo3.TabIndex = 4
        Me.RadWZBMandLogo3.Text = "Mandant Logo 3"
        '
        'chkWatermark_use_Graphic
        '
        Me.chkWatermark_use_Graphic.Description = Nothing
        Me.chkWatermark_use_Graphic.Location = New System.Drawing.Point(9, 27)
        Me.chkWatermark_use_Graphic.Name = "chkWatermark_use_Graphic"
        Me.chkWatermark_use_Graphic.Size = New System.Drawing.Size(246, 17)
        CheckBoxStyle107.CheckStyle = CheckSignStyle107
        CheckBoxStyle107.LabelStyle = CheckBoxLabelStyle107
        Me.chkWatermark_use_Graphic.Style = CheckBoxStyle107
        Me.chkWatermark_use_Graphic.TabIndex = 0
        Me.chkWatermark_use_Graphic.Text = "Grafik Wasserzeichen für Bilder verwenden"
        '
        'RadWZBMandLogo2
        '
        Me.RadWZBMandLogo2.Description = Nothing
        Me.RadWZBMandLogo2.Location = New System.Drawing.Point(121, 50)
        Me.RadWZBMandLogo2.Name = "RadWZBMandLogo2"
        Me.RadWZBMandLogo2.Size = New System.Drawing.Size(106, 14)
        CheckBoxStyle108.CheckStyle = CheckSignStyle108
        CheckBoxStyle108.LabelStyle = CheckBoxLabelStyle108
        Me.RadWZBMandLogo2.Style = CheckBoxStyle108
        Me.RadWZBMandLogo2.TabIndex = 3
        Me.RadWZBMandLogo2.Text = "Mandant Logo 2"
        '
        'grpWasserzeichenImagePosition
        '
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition9)
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition1)
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition8)
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition2)
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition7)
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition3)
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition6)
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition4)
        Me.grpWasserzeichenImagePosition.Controls.Add(Me.RadWZBPosition5)
        Me.grpWasserzeichenImagePosition.Location = New System.Drawing.Point(578, 206)
        Me.grpWasserzeichenImagePosition.Name = "grpWasserzeichenImagePosition"
        Me.grpWasserzeichenImagePosition.Size = New System.Drawing.Size(81, 88)
        GroupBoxStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle18.HeaderStyle = GroupBoxHeaderStyle18
        Me.grpWasserzeichenImagePosition.Style = GroupBoxStyle18
        Me.grpWasserzeichenImagePosition.TabIndex = 31
        Me.grpWasserzeichenImagePosition.Text = "Position"
        '
        'RadWZBPosition9
        '
        Me.RadWZBPosition9.Description = Nothing
        Me.RadWZBPosition9.Location = New System.Drawing.Point(54, 67)
        Me.RadWZBPosition9.Name = "RadWZBPosition9"
        Me.RadWZBPosition9.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle109.CheckStyle = CheckSignStyle109
        CheckBoxStyle109.LabelStyle = CheckBoxLabelStyle109
        Me.RadWZBPosition9.Style = CheckBoxStyle109
        Me.RadWZBPosition9.TabIndex = 39
        '
        'RadWZBPosition1
        '
        Me.RadWZBPosition1.Description = Nothing
        Me.RadWZBPosition1.Location = New System.Drawing.Point(12, 24)
        Me.RadWZBPosition1.Name = "RadWZBPosition1"
        Me.RadWZBPosition1.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle110.CheckStyle = CheckSignStyle110
        CheckBoxStyle110.LabelStyle = CheckBoxLabelStyle110
        Me.RadWZBPosition1.Style = CheckBoxStyle110
        Me.RadWZBPosition1.TabIndex = 1
        '
        'RadWZBPosition8
        '
        Me.RadWZBPosition8.Description = Nothing
        Me.RadWZBPosition8.Location = New System.Drawing.Point(33, 67)
        Me.RadWZBPosition8.Name = "RadWZBPosition8"
        Me.RadWZBPosition8.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle111.CheckStyle = CheckSignStyle111
        CheckBoxStyle111.LabelStyle = CheckBoxLabelStyle111
        Me.RadWZBPosition8.Style = CheckBoxStyle111
        Me.RadWZBPosition8.TabIndex = 38
        '
        'RadWZBPosition2
        '
        Me.RadWZBPosition2.Description = Nothing
        Me.RadWZBPosition2.Location = New System.Drawing.Point(33, 24)
        Me.RadWZBPosition2.Name = "RadWZBPosition2"
        Me.RadWZBPosition2.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle112.CheckStyle = CheckSignStyle112
        CheckBoxStyle112.LabelStyle = CheckBoxLabelStyle112
        Me.RadWZBPosition2.Style = CheckBoxStyle112
        Me.RadWZBPosition2.TabIndex = 32
        '
        'RadWZBPosition7
        '
        Me.RadWZBPosition7.Description = Nothing
        Me.RadWZBPosition7.Location = New System.Drawing.Point(12, 67)
        Me.RadWZBPosition7.Name = "RadWZBPosition7"
        Me.RadWZBPosition7.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle113.CheckStyle = CheckSignStyle113
        CheckBoxStyle113.LabelStyle = CheckBoxLabelStyle113
        Me.RadWZBPosition7.Style = CheckBoxStyle113
        Me.RadWZBPosition7.TabIndex = 37
        '
        'RadWZBPosition3
        '
        Me.RadWZBPosition3.Description = Nothing
        Me.RadWZBPosition3.Location = New System.Drawing.Point(54, 24)
        Me.RadWZBPosition3.Name = "RadWZBPosition3"
        Me.RadWZBPosition3.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle114.CheckStyle = CheckSignStyle114
        CheckBoxStyle114.LabelStyle = CheckBoxLabelStyle114
        Me.RadWZBPosition3.Style = CheckBoxStyle114
        Me.RadWZBPosition3.TabIndex = 33
        '
        'RadWZBPosition6
        '
        Me.RadWZBPosition6.Description = Nothing
        Me.RadWZBPosition6.Location = New System.Drawing.Point(54, 45)
        Me.RadWZBPosition6.Name = "RadWZBPosition6"
        Me.RadWZBPosition6.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle115.CheckStyle = CheckSignStyle115
        CheckBoxStyle115.LabelStyle = CheckBoxLabelStyle115
        Me.RadWZBPosition6.Style = CheckBoxStyle115
        Me.RadWZBPosition6.TabIndex = 36
        '
        'RadWZBPosition4
        '
        Me.RadWZBPosition4.Description = Nothing
        Me.RadWZBPosition4.Location = New System.Drawing.Point(12, 45)
        Me.RadWZBPosition4.Name = "RadWZBPosition4"
        Me.RadWZBPosition4.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle116.CheckStyle = CheckSignStyle116
        CheckBoxStyle116.LabelStyle = CheckBoxLabelStyle116
        Me.RadWZBPosition4.Style = CheckBoxStyle116
        Me.RadWZBPosition4.TabIndex = 34
        '
        'RadWZBPosition5
        '
        Me.RadWZBPosition5.Description = Nothing
        Me.RadWZBPosition5.Location = New System.Drawing.Point(33, 45)
        Me.RadWZBPosition5.Name = "RadWZBPosition5"
        Me.RadWZBPosition5.Size = New System.Drawing.Size(15, 15)
        CheckBoxStyle117.CheckStyle = CheckSignStyle117
        CheckBoxStyle117.LabelStyle = CheckBoxLabelStyle117
        Me.RadWZBPosition5.Style = CheckBoxStyle117
        Me.RadWZBPosition5.TabIndex = 35
        '
        'RadWZBMandLogo1
        '
        Me.RadWZBMandLogo1.Description = Nothing
        Me.RadWZBMandLogo1.Location = New System.Drawing.Point(9, 50)
        Me.RadWZBMandLogo1.Name = "RadWZBMandLogo1"
        Me.RadWZBMandLogo1.Size = New System.Drawing.Size(106, 14)
        CheckBoxStyle118.CheckStyle = CheckSignStyle118
        CheckBoxStyle118.LabelStyle = CheckBoxLabelStyle118
        Me.RadWZBMandLogo1.Style = CheckBoxStyle118
        Me.RadWZBMandLogo1.TabIndex = 1
        Me.RadWZBMandLogo1.Text = "Mandant Logo 1"
        '
        'NUDWatermark_Graphic_Scale
        '
        Me.NUDWatermark_Graphic_Scale.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUDWatermark_Graphic_Scale.Location = New System.Drawing.Point(371, 77)
        Me.NUDWatermark_Graphic_Scale.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUDWatermark_Graphic_Scale.Name = "NUDWatermark_Graphic_Scale"
        Me.NUDWatermark_Graphic_Scale.Size = New System.Drawing.Size(69, 20)
        Me.NUDWatermark_Graphic_Scale.TabIndex = 9
        Me.NUDWatermark_Graphic_Scale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUDWatermark_Graphic_Scale.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'txtWatermark_Graphic_Transparency_Color
        '
        Me.txtWatermark_Graphic_Transparency_Color.AcceptsReturn = True
        Me.txtWatermark_Graphic_Transparency_Color.BackColor = System.Drawing.Color.Red
        Me.txtWatermark_Graphic_Transparency_Color.Location = New System.Drawing.Point(106, 101)
        Me.txtWatermark_Graphic_Transparency_Color.Name = "txtWatermark_Graphic_Transparency_Color"
        Me.txtWatermark_Graphic_Transparency_Color.Size = New System.Drawing.Size(42, 20)
        Me.txtWatermark_Graphic_Transparency_Color.TabIndex = 7
        '
        'txtWatermark_Graphic_Position
        '
        Me.txtWatermark_Graphic_Position.BackColor = System.Drawing.Color.Red
        Me.txtWatermark_Graphic_Position.Location = New System.Drawing.Point(318, 19)
        Me.txtWatermark_Graphic_Position.Name = "txtWatermark_Graphic_Position"
        Me.txtWatermark_Graphic_Position.Size = New System.Drawing.Size(36, 20)
        Me.txtWatermark_Graphic_Position.TabIndex = 33
        '
        'txtWatermark_LOGONR
        '
        Me.txtWatermark_LOGONR.BackColor = System.Drawing.Color.Red
        Me.txtWatermark_LOGONR.Location = New System.Drawing.Point(26, 101)
        Me.txtWatermark_LOGONR.Name = "txtWatermark_LOGONR"
        Me.txtWatermark_LOGONR.Size = New System.Drawing.Size(45, 20)
        Me.txtWatermark_LOGONR.TabIndex = 6
        '
        'cmdVorschau
        '
        Me.cmdVorschau.Description = Nothing
        Me.cmdVorschau.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdVorschau.Location = New System.Drawing.Point(12, 321)
        Me.cmdVorschau.Name = "cmdVorschau"
        Me.cmdVorschau.Size = New System.Drawing.Size(97, 25)
        ButtonStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVorschau.Style = ButtonStyle21
        Me.cmdVorschau.TabIndex = 0
        Me.cmdVorschau.Text = "Vorschau"
        '
        'cmdStandardbild
        '
        Me.cmdStandardbild.Description = Nothing
        Me.cmdStandardbild.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdStandardbild.Location = New System.Drawing.Point(115, 321)
        Me.cmdStandardbild.Name = "cmdStandardbild"
        Me.cmdStandardbild.Size = New System.Drawing.Size(97, 25)
        ButtonStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStandardbild.Style = ButtonStyle22
        Me.cmdStandardbild.TabIndex = 1
        Me.cmdStandardbild.Text = "Standardbild"
        '
        'ControlHighlight
        '
        Me.ControlHighlight.DescriptionControl = Nothing
        Me.ControlHighlight.FocusBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ControlHighlight.FocusBorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ControlHighlight.HostingForm = Me
        '
        'chkWatermark_Graphic_Convert2Grey
        '
        Me.chkWatermark_Graphic_Convert2Grey.Description = Nothing
        Me.chkWatermark_Graphic_Convert2Grey.Location = New System.Drawing.Point(9, 72)
        Me.chkWatermark_Graphic_Convert2Grey.Name = "chkWatermark_Graphic_Convert2Grey"
        Me.chkWatermark_Graphic_Convert2Grey.Size = New System.Drawing.Size(175, 19)
        CheckBoxStyle119.CheckStyle = CheckSignStyle119
        CheckBoxStyle119.LabelStyle = CheckBoxLabelStyle119
        Me.chkWatermark_Graphic_Convert2Grey.Style = CheckBoxStyle119
        Me.chkWatermark_Graphic_Convert2Grey.TabIndex = 5
        Me.chkWatermark_Graphic_Convert2Grey.Text = "in Graustufen konvertieren"
        '
        'grpBoxGrafik
        '
        Me.grpBoxGrafik.Controls.Add(Me.lblWatermark_Graphic_TransparenceColor)
        Me.grpBoxGrafik.Controls.Add(Me.lblWatermark_Graphic_Scale)
        Me.grpBoxGrafik.Controls.Add(Me.lblWatermark_Graphic_Transparence)
        Me.grpBoxGrafik.Controls.Add(Me.ComboWatermark_Graphic_Transparency)
        Me.grpBoxGrafik.Controls.Add(Me.chkWatermark_use_Graphic)
        Me.grpBoxGrafik.Controls.Add(Me.chkWatermark_Graphic_Convert2Grey)
        Me.grpBoxGrafik.Controls.Add(Me.RadWZBMandLogo3)
        Me.grpBoxGrafik.Controls.Add(Me.PBoxWZB)
        Me.grpBoxGrafik.Controls.Add(Me.txtWatermark_LOGONR)
        Me.grpBoxGrafik.Controls.Add(Me.RadWZBMandLogo2)
        Me.grpBoxGrafik.Controls.Add(Me.txtWatermark_Graphic_Position)
        Me.grpBoxGrafik.Controls.Add(Me.txtWatermark_Graphic_Transparency_Color)
        Me.grpBoxGrafik.Controls.Add(Me.RadWZBMandLogo1)
        Me.grpBoxGrafik.Controls.Add(Me.pbWatermark_Graphic_TransparencyColor)
        Me.grpBoxGrafik.Controls.Add(Me.NUDWatermark_Graphic_Scale)
        Me.grpBoxGrafik.Location = New System.Drawing.Point(12, 179)
        Me.grpBoxGrafik.Name = "grpBoxGrafik"
        Me.grpBoxGrafik.Size = New System.Drawing.Size(560, 136)
        GroupBoxStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle19.HeaderStyle = GroupBoxHeaderStyle19
        Me.grpBoxGrafik.Style = GroupBoxStyle19
        Me.grpBoxGrafik.TabIndex = 31
        Me.grpBoxGrafik.Text = "Grafik"
        '
        'lblWatermark_Graphic_TransparenceColor
        '
        Me.lblWatermark_Graphic_TransparenceColor.BackColor = System.Drawing.Color.Transparent
        Me.lblWatermark_Graphic_TransparenceColor.ForeColor = System.Drawing.Color.Black
        Me.lblWatermark_Graphic_TransparenceColor.Location = New System.Drawing.Point(266, 112)
        Me.lblWatermark_Graphic_TransparenceColor.Name = "lblWatermark_Graphic_TransparenceColor"
        Me.lblWatermark_Graphic_TransparenceColor.Size = New System.Drawing.Size(99, 16)
        LabelStyle49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatermark_Graphic_TransparenceColor.Style = LabelStyle49
        Me.lblWatermark_Graphic_TransparenceColor.TabIndex = 46
        Me.lblWatermark_Graphic_TransparenceColor.TabStop = False
        Me.lblWatermark_Graphic_TransparenceColor.Text = "Transparenzfarbe"
        '
        'lblWatermark_Graphic_Scale
        '
        Me.lblWatermark_Graphic_Scale.BackColor = System.Drawing.Color.Transparent
        Me.lblWatermark_Graphic_Scale.ForeColor = System.Drawing.Color.Black
        Me.lblWatermark_Graphic_Scale.Location = New System.Drawing.Point(206, 77)
        Me.lblWatermark_Graphic_Scale.Name = "lblWatermark_Graphic_Scale"
        Me.lblWatermark_Graphic_Scale.Size = New System.Drawing.Size(159, 29)
        LabelStyle50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatermark_Graphic_Scale.Style = LabelStyle50
        Me.lblWatermark_Graphic_Scale.TabIndex = 45
        Me.lblWatermark_Graphic_Scale.TabStop = False
        Me.lblWatermark_Graphic_Scale.Text = "Skalierung, max x% vom Originalbild"
        Me.lblWatermark_Graphic_Scale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWatermark_Graphic_Transparence
        '
        Me.lblWatermark_Graphic_Transparence.BackColor = System.Drawing.Color.Transparent
        Me.lblWatermark_Graphic_Transparence.ForeColor = System.Drawing.Color.Black
        Me.lblWatermark_Graphic_Transparence.Location = New System.Drawing.Point(371, 21)
        Me.lblWatermark_Graphic_Transparence.Name = "lblWatermark_Graphic_Transparence"
        Me.lblWatermark_Graphic_Transparence.Size = New System.Drawing.Size(71, 16)
        LabelStyle51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatermark_Graphic_Transparence.Style = LabelStyle51
        Me.lblWatermark_Graphic_Transparence.TabIndex = 44
        Me.lblWatermark_Graphic_Transparence.TabStop = False
        Me.lblWatermark_Graphic_Transparence.Text = "Transparenz"
        '
        'ComboWatermark_Graphic_Transparency
        '
        Me.ComboWatermark_Graphic_Transparency.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboWatermark_Graphic_Transparency.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboWatermark_Graphic_Transparency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboWatermark_Graphic_Transparency.FormattingEnabled = True
        Me.ComboWatermark_Graphic_Transparency.Items.AddRange(New Object() {"100%", "75%", "50%", "25%", "10%"})
        Me.ComboWatermark_Graphic_Transparency.Location = New System.Drawing.Point(371, 43)
        Me.ComboWatermark_Graphic_Transparency.Name = "ComboWatermark_Graphic_Transparency"
        Me.ComboWatermark_Graphic_Transparency.Size = New System.Drawing.Size(69, 21)
        Me.ComboWatermark_Graphic_Transparency.TabIndex = 8
        '
        'PBoxWZB
        '
        Me.PBoxWZB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBoxWZB.Location = New System.Drawing.Point(448, 27)
        Me.PBoxWZB.Name = "PBoxWZB"
        Me.PBoxWZB.Size = New System.Drawing.Size(109, 101)
        Me.PBoxWZB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PBoxWZB.TabIndex = 27
        Me.PBoxWZB.TabStop = False
        '
        'pbWatermark_Graphic_TransparencyColor
        '
        Me.pbWatermark_Graphic_TransparencyColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbWatermark_Graphic_TransparencyColor.Location = New System.Drawing.Point(371, 109)
        Me.pbWatermark_Graphic_TransparencyColor.Name = "pbWatermark_Graphic_TransparencyColor"
        Me.pbWatermark_Graphic_TransparencyColor.Size = New System.Drawing.Size(69, 19)
        Me.pbWatermark_Graphic_TransparencyColor.TabIndex = 38
        Me.pbWatermark_Graphic_TransparencyColor.TabStop = False
        '
        'chkWatermark_use_Text
        '
        Me.chkWatermark_use_Text.Description = Nothing
        Me.chkWatermark_use_Text.Location = New System.Drawing.Point(6, 30)
        Me.chkWatermark_use_Text.Name = "chkWatermark_use_Text"
        Me.chkWatermark_use_Text.Size = New System.Drawing.Size(272, 16)
        CheckBoxStyle120.CheckStyle = CheckSignStyle120
        CheckBoxStyle120.LabelStyle = CheckBoxLabelStyle120
        Me.chkWatermark_use_Text.Style = CheckBoxStyle120
        Me.chkWatermark_use_Text.TabIndex = 0
        Me.chkWatermark_use_Text.Text = "Beschriftung Wasserzeichen für Bilder verwenden"
        '
        'grpBoxBeschriftung
        '
        Me.grpBoxBeschriftung.Controls.Add(Me.lblWatermark_Text_Transparence)
        Me.grpBoxBeschriftung.Controls.Add(Me.lblWatermark_Text)
        Me.grpBoxBeschriftung.Controls.Add(Me.ComboWatermark_Text_Transparency)
        Me.grpBoxBeschriftung.Controls.Add(Me.cmdSchriftart)
        Me.grpBoxBeschriftung.Controls.Add(Me.GrpPosition)
        Me.grpBoxBeschriftung.Controls.Add(Me.txtWatermark_Text_Font)
        Me.grpBoxBeschriftung.Controls.Add(Me.chkWatermark_use_Text)
        Me.grpBoxBeschriftung.Controls.Add(Me.txtWatermark_Text_Fontcolor)
        Me.grpBoxBeschriftung.Controls.Add(Me.txtWatermark_Text)
        Me.grpBoxBeschriftung.Controls.Add(Me.txtWatermark_Text_Position)
        Me.grpBoxBeschriftung.Location = New System.Drawing.Point(12, 57)
        Me.grpBoxBeschriftung.Name = "grpBoxBeschriftung"
        Me.grpBoxBeschriftung.Size = New System.Drawing.Size(654, 116)
        GroupBoxStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle20.HeaderStyle = GroupBoxHeaderStyle20
        Me.grpBoxBeschriftung.Style = GroupBoxStyle20
        Me.grpBoxBeschriftung.TabIndex = 32
        Me.grpBoxBeschriftung.Text = "Beschriftung"
        '
        'lblWatermark_Text_Transparence
        '
        Me.lblWatermark_Text_Transparence.BackColor = System.Drawing.Color.Transparent
        Me.lblWatermark_Text_Transparence.ForeColor = System.Drawing.Color.Black
        Me.lblWatermark_Text_Transparence.Location = New System.Drawing.Point(492, 58)
        Me.lblWatermark_Text_Transparence.Name = "lblWatermark_Text_Transparence"
        Me.lblWatermark_Text_Transparence.Size = New System.Drawing.Size(73, 16)
        LabelStyle52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatermark_Text_Transparence.Style = LabelStyle52
        Me.lblWatermark_Text_Transparence.TabIndex = 37
        Me.lblWatermark_Text_Transparence.TabStop = False
        Me.lblWatermark_Text_Transparence.Text = "Transparenz"
        '
        'lblWatermark_Text
        '
        Me.lblWatermark_Text.BackColor = System.Drawing.Color.Transparent
        Me.lblWatermark_Text.ForeColor = System.Drawing.Color.Black
        Me.lblWatermark_Text.Location = New System.Drawing.Point(6, 56)
        Me.lblWatermark_Text.Name = "lblWatermark_Text"
        Me.lblWatermark_Text.Size = New System.Drawing.Size(187, 18)
        LabelStyle53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatermark_Text.Style = LabelStyle53
        Me.lblWatermark_Text.TabIndex = 36
        Me.lblWatermark_Text.TabStop = False
        Me.lblWatermark_Text.Text = "Wasserzeichen Beschriftung"
        '
        'ComboWatermark_Text_Transparency
        '
        Me.ComboWatermark_Text_Transparency.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboWatermark_Text_Transparency.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboWatermark_Text_Transparency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboWatermark_Text_Transparency.FormattingEnabled = True
        Me.ComboWatermark_Text_Transparency.Items.AddRange(New Object() {"100%", "75%", "50%", "25%", "10%"})
        Me.ComboWatermark_Text_Transparency.Location = New System.Drawing.Point(492, 79)
        Me.ComboWatermark_Text_Transparency.Name = "ComboWatermark_Text_Transparency"
        Me.ComboWatermark_Text_Transparency.Size = New System.Drawing.Size(69, 21)
        Me.ComboWatermark_Text_Transparency.TabIndex = 3
        '
        'cmdSchriftart
        '
        Me.cmdSchriftart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSchriftart.Description = Nothing
        Me.cmdSchriftart.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdSchriftart.Image = My.Resources.Resources.applixware
        Me.cmdSchriftart.Location = New System.Drawing.Point(417, 74)
        Me.cmdSchriftart.Name = "cmdSchriftart"
        Me.cmdSchriftart.Size = New System.Drawing.Size(69, 31)
        ButtonStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSchriftart.Style = ButtonStyle23
        Me.cmdSchriftart.TabIndex = 2
        Me.cmdSchriftart.Text = "Schrift"
        '
        'cmdBildLaden
        '
        Me.cmdBildLaden.Description = Nothing
        Me.cmdBildLaden.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdBildLaden.Image = My.Resources.Resources.image
        Me.cmdBildLaden.Location = New System.Drawing.Point(496, 325)
        Me.cmdBildLaden.Name = "cmdBildLaden"
        Me.cmdBildLaden.Size = New System.Drawing.Size(26, 21)
        ButtonStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBildLaden.Style = ButtonStyle24
        Me.cmdBildLaden.TabIndex = 3
        '
        'PBOriginal
        '
        Me.PBOriginal.BackColor = System.Drawing.Color.Transparent
        Me.PBOriginal.InitialImage = CType(resources.GetObject("PBOriginal.InitialImage"), System.Drawing.Image)
        Me.PBOriginal.Location = New System.Drawing.Point(12, 352)
        Me.PBOriginal.Name = "PBOriginal"
        Me.PBOriginal.Size = New System.Drawing.Size(304, 119)
        Me.PBOriginal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PBOriginal.TabIndex = 25
        Me.PBOriginal.TabStop = False
        '
        'PBBild
        '
        Me.PBBild.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBBild.BackColor = System.Drawing.Color.Transparent
        Me.PBBild.InitialImage = CType(resources.GetObject("PBBild.InitialImage"), System.Drawing.Image)
        Me.PBBild.Location = New System.Drawing.Point(330, 352)
        Me.PBBild.Name = "PBBild"
        Me.PBBild.Size = New System.Drawing.Size(340, 119)
        Me.PBBild.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PBBild.TabIndex = 5
        Me.PBBild.TabStop = False
        '
        'ComboWatermark_BildNr
        '
        Me.ComboWatermark_BildNr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboWatermark_BildNr.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboWatermark_BildNr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboWatermark_BildNr.FormattingEnabled = True
        Me.ComboWatermark_BildNr.Location = New System.Drawing.Point(528, 326)
        Me.ComboWatermark_BildNr.Name = "ComboWatermark_BildNr"
        Me.ComboWatermark_BildNr.Size = New System.Drawing.Size(99, 21)
        Me.ComboWatermark_BildNr.TabIndex = 4
        Me.ComboWatermark_BildNr.Tag = "INDIREKT"
        '
        'lblWatermark_BPArtnr
        '
        Me.lblWatermark_BPArtnr.BackColor = System.Drawing.Color.Transparent
        Me.lblWatermark_BPArtnr.ForeColor = System.Drawing.Color.Black
        Me.lblWatermark_BPArtnr.Location = New System.Drawing.Point(218, 327)
        Me.lblWatermark_BPArtnr.Name = "lblWatermark_BPArtnr"
        Me.lblWatermark_BPArtnr.Size = New System.Drawing.Size(156, 16)
        LabelStyle54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWatermark_BPArtnr.Style = LabelStyle54
        Me.lblWatermark_BPArtnr.TabIndex = 38
        Me.lblWatermark_BPArtnr.TabStop = False
        Me.lblWatermark_BPArtnr.Text = "Bild von Artikel laden - ArtNr: "
        '
        'ComboWatermark_BPARTNR
        '
        Me.ComboWatermark_BPARTNR.FormattingEnabled = True
        Me.ComboWatermark_BPARTNR.Location = New System.Drawing.Point(383, 322)
        Me.ComboWatermark_BPARTNR.Name = "ComboWatermark_BPARTNR"
        Me.ComboWatermark_BPARTNR.Size = New System.Drawing.Size(107, 21)
        Me.ComboWatermark_BPARTNR.TabIndex = 39
        Me.ComboWatermark_BPARTNR.Tag = "INDIREKT"
        '
        'lblPanelOben
        '
        Me.lblPanelOben.AutoSize = True
        Me.lblPanelOben.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanelOben.Location = New System.Drawing.Point(12, 9)
        Me.lblPanelOben.Name = "lblPanelOben"
        Me.lblPanelOben.Size = New System.Drawing.Size(196, 24)
        Me.lblPanelOben.TabIndex = 0
        Me.lblPanelOben.Text = "Artikel Wasserzeichen"
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblPanelOben)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(679, 41)
        Me.PanelOben.TabIndex = 174
        '
        'FrmEinstSyncArtikWasserzeichen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(679, 542)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.ComboWatermark_BPARTNR)
        Me.Controls.Add(Me.lblWatermark_BPArtnr)
        Me.Controls.Add(Me.ComboWatermark_BildNr)
        Me.Controls.Add(Me.grpBoxBeschriftung)
        Me.Controls.Add(Me.grpBoxGrafik)
        Me.Controls.Add(Me.cmdBildLaden)
        Me.Controls.Add(Me.cmdStandardbild)
        Me.Controls.Add(Me.cmdVorschau)
        Me.Controls.Add(Me.grpWasserzeichenImagePosition)
        Me.Controls.Add(Me.PBOriginal)
        Me.Controls.Add(Me.PBBild)
        Me.MinimumSize = New System.Drawing.Size(598, 418)
        Me.Name = "FrmEinstSyncArtikWasserzeichen"
        Me.Text = "Wasserzeichen für Bilder"
        CType(Me.txtWatermark_Text, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpPosition.ResumeLayout(False)
        CType(Me.RadPosition9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPosition1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPosition8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPosition2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPosition7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPosition3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPosition6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPosition4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPosition5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBMandLogo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBMandLogo2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWasserzeichenImagePosition.ResumeLayout(False)
        CType(Me.RadWZBPosition9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBPosition1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBPosition8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBPosition2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBPosition7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBPosition3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBPosition6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBPosition4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBPosition5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadWZBMandLogo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDWatermark_Graphic_Scale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdStandardbild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ControlHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxGrafik.ResumeLayout(False)
        Me.grpBoxGrafik.PerformLayout()
        CType(Me.lblWatermark_Graphic_TransparenceColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWatermark_Graphic_Scale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWatermark_Graphic_Transparence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBoxWZB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbWatermark_Graphic_TransparencyColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxBeschriftung.ResumeLayout(False)
        Me.grpBoxBeschriftung.PerformLayout()
        CType(Me.lblWatermark_Text_Transparence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWatermark_Text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdSchriftart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBildLaden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBOriginal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBBild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblWatermark_BPArtnr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PBBild As System.Windows.Forms.PictureBox
    Friend WithEvents txtWatermark_Text_Position As System.Windows.Forms.TextBox
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents txtWatermark_Text_Font As System.Windows.Forms.TextBox
    Friend WithEvents txtWatermark_Text_Fontcolor As System.Windows.Forms.TextBox
    Friend WithEvents PBoxWZB As System.Windows.Forms.PictureBox
    Friend WithEvents txtWatermark_LOGONR As System.Windows.Forms.TextBox
    Friend WithEvents txtWatermark_Graphic_Position As System.Windows.Forms.TextBox
    Friend WithEvents txtWatermark_Graphic_Transparency_Color As System.Windows.Forms.TextBox
    Friend WithEvents PBOriginal As System.Windows.Forms.PictureBox
    Friend WithEvents pbWatermark_Graphic_TransparencyColor As System.Windows.Forms.PictureBox
    Friend WithEvents NUDWatermark_Graphic_Scale As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdVorschau As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdStandardbild As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdBildLaden As PureComponents.EntrySet.Controls.Button
    Friend WithEvents ControlHighlight As PureComponents.EntrySet.Controls.ControlHighlight
    Friend WithEvents grpWasserzeichenImagePosition As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents RadWZBPosition9 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBPosition1 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBPosition8 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBPosition2 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBPosition7 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBPosition3 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBPosition6 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBPosition4 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBPosition5 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents GrpPosition As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents RadPosition9 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadPosition1 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadPosition8 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadPosition2 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadPosition7 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadPosition3 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadPosition6 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadPosition4 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadPosition5 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBMandLogo3 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents chkWatermark_use_Graphic As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents RadWZBMandLogo2 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents RadWZBMandLogo1 As PureComponents.EntrySet.Controls.RadioButton
    Friend WithEvents chkWatermark_Graphic_Convert2Grey As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents grpBoxGrafik As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents txtWatermark_Text As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents chkWatermark_use_Text As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents cmdSchriftart As PureComponents.EntrySet.Controls.Button
    Friend WithEvents grpBoxBeschriftung As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents ComboWatermark_Text_Transparency As System.Windows.Forms.ComboBox
    Friend WithEvents ComboWatermark_Graphic_Transparency As System.Windows.Forms.ComboBox
    Friend WithEvents ComboWatermark_BildNr As System.Windows.Forms.ComboBox
    Friend WithEvents lblWatermark_Text_Transparence As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblWatermark_Text As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblWatermark_Graphic_Scale As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblWatermark_Graphic_Transparence As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblWatermark_BPArtnr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblWatermark_Graphic_TransparenceColor As PureComponents.EntrySet.Controls.Label
    Friend WithEvents ComboWatermark_BPARTNR As System.Windows.Forms.ComboBox
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblPanelOben As System.Windows.Forms.Label
End Class
