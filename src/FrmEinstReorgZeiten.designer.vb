<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgZeiten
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
        Dim GroupBoxStyle11 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle11 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim LabelStyle23 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle24 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle25 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle26 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle27 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle28 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle29 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle30 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle31 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle13 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle13 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle13 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle14 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle14 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle14 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle15 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle15 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle15 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim CheckBoxStyle16 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle16 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle16 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle32 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim Mark3 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle4 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim Mark4 As PureComponents.EntrySet.Mark = New PureComponents.EntrySet.Mark()
        Dim MarkStyle5 As PureComponents.EntrySet.MarkStyle = New PureComponents.EntrySet.MarkStyle()
        Dim ScreenTip2 As PureComponents.EntrySet.Controls.ScreenTip = New PureComponents.EntrySet.Controls.ScreenTip()
        Dim StickyLabel2 As PureComponents.EntrySet.Controls.StickyLabel = New PureComponents.EntrySet.Controls.StickyLabel()
        Dim DatePickerStyle2 As PureComponents.EntrySet.Controls.DatePickerStyle = New PureComponents.EntrySet.Controls.DatePickerStyle()
        Dim DatePickerCalendarStyle2 As PureComponents.EntrySet.Controls.DatePickerCalendarStyle = New PureComponents.EntrySet.Controls.DatePickerCalendarStyle()
        Dim ControlProgressStyle2 As PureComponents.EntrySet.Controls.ControlProgressStyle = New PureComponents.EntrySet.Controls.ControlProgressStyle()
        Dim ButtonStyle4 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim GroupBoxStyle12 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle12 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim CheckBoxStyle17 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle17 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle17 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle33 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle5 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim CheckBoxStyle18 As PureComponents.EntrySet.Controls.CheckBoxStyle = New PureComponents.EntrySet.Controls.CheckBoxStyle()
        Dim CheckSignStyle18 As PureComponents.EntrySet.Controls.CheckSignStyle = New PureComponents.EntrySet.Controls.CheckSignStyle()
        Dim CheckBoxLabelStyle18 As PureComponents.EntrySet.Controls.CheckBoxLabelStyle = New PureComponents.EntrySet.Controls.CheckBoxLabelStyle()
        Dim LabelStyle34 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.grpBoxSynczeiten = New PureComponents.EntrySet.Controls.GroupBox()
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG = New PureComponents.EntrySet.Controls.Label()
        Me.lblSYNCZEIT_KAT_LTZERFOLG = New PureComponents.EntrySet.Controls.Label()
        Me.dtpSYNCZEIT_IndivPreise_LTZERFOLG = New System.Windows.Forms.DateTimePicker()
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG = New PureComponents.EntrySet.Controls.Label()
        Me.dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New PureComponents.EntrySet.Controls.Label()
        Me.dtpSYNCZEIT_KAT_LTZERFOLG = New System.Windows.Forms.DateTimePicker()
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG = New PureComponents.EntrySet.Controls.Label()
        Me.dtpSYNCZEIT_ARTIK_LTZERFOLG = New System.Windows.Forms.DateTimePicker()
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG = New PureComponents.EntrySet.Controls.Label()
        Me.dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG = New System.Windows.Forms.DateTimePicker()
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG = New PureComponents.EntrySet.Controls.Label()
        Me.dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG = New System.Windows.Forms.DateTimePicker()
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG = New PureComponents.EntrySet.Controls.Label()
        Me.DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG = New System.Windows.Forms.DateTimePicker()
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG = New PureComponents.EntrySet.Controls.Label()
        Me.DTPSYNCZEIT_ADRESSEN_LTZERFOLG = New System.Windows.Forms.DateTimePicker()
        Me.pBarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.cmdReorgScSwFlex = New PureComponents.EntrySet.Controls.Button()
        Me.chkReorgScSwFlexArtikel = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkReorgScSwFlexBestellungen = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkReorgScSwFlexZubehör = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkReorgScSwFlexSimilar = New PureComponents.EntrySet.Controls.CheckBox()
        Me.cmdAbbruch = New PureComponents.EntrySet.Controls.Button()
        Me.lblMeldung = New PureComponents.EntrySet.Controls.Label()
        Me.DTP_Bestellungen_als_bearbeitet_markieren = New PureComponents.EntrySet.Controls.DatePicker()
        Me.cmdBestellungen_als_bearbeitet_markieren = New PureComponents.EntrySet.Controls.Button()
        Me.grpBoxScSwFlexTab = New PureComponents.EntrySet.Controls.GroupBox()
        Me.chkReorgScSwFlexHauptartikel = New PureComponents.EntrySet.Controls.CheckBox()
        Me.Label2 = New PureComponents.EntrySet.Controls.Label()
        Me.cmdKatEinlesen = New PureComponents.EntrySet.Controls.Button()
        Me.chkReorgScSwFlexArtikTranslation = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblFortschritt = New PureComponents.EntrySet.Controls.Label()
        Me.BGW_ReorgSCSWFlex = New System.ComponentModel.BackgroundWorker()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        Me.grpBoxSynczeiten.SuspendLayout()
        CType(Me.lblSYNCZEIT_IndivPreise_LTZERFOLG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSYNCZEIT_KAT_LTZERFOLG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSYNCZEIT_ARTIK_LTZERFOLG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdReorgScSwFlex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbruch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMeldung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTP_Bestellungen_als_bearbeitet_markieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBestellungen_als_bearbeitet_markieren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxScSwFlexTab.SuspendLayout()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdKatEinlesen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFortschritt, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblHeadline.Size = New System.Drawing.Size(63, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Zeiten"
        '
        'grpBoxSynczeiten
        '
        Me.grpBoxSynczeiten.Controls.Add(Me.lblSYNCZEIT_IndivPreise_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.lblSYNCZEIT_KAT_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.dtpSYNCZEIT_IndivPreise_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.Label1)
        Me.grpBoxSynczeiten.Controls.Add(Me.dtpSYNCZEIT_KAT_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.lblSYNCZEIT_ARTIK_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.dtpSYNCZEIT_ARTIK_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG)
        Me.grpBoxSynczeiten.Controls.Add(Me.DTPSYNCZEIT_ADRESSEN_LTZERFOLG)
        Me.grpBoxSynczeiten.Location = New System.Drawing.Point(16, 57)
        Me.grpBoxSynczeiten.Name = "grpBoxSynczeiten"
        Me.grpBoxSynczeiten.Size = New System.Drawing.Size(621, 241)
        GroupBoxStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle11.HeaderStyle = GroupBoxHeaderStyle11
        Me.grpBoxSynczeiten.Style = GroupBoxStyle11
        Me.grpBoxSynczeiten.TabIndex = 7
        Me.grpBoxSynczeiten.Text = "Synczeiten"
        '
        'lblSYNCZEIT_IndivPreise_LTZERFOLG
        '
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.BackColor = System.Drawing.Color.Transparent
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.ForeColor = System.Drawing.Color.Black
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.Location = New System.Drawing.Point(180, 180)
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.Name = "lblSYNCZEIT_IndivPreise_LTZERFOLG"
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.Size = New System.Drawing.Size(151, 20)
        LabelStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.Style = LabelStyle23
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.TabIndex = 68
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.TabStop = False
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.Text = "Kundenindividuelle Preise"
        Me.lblSYNCZEIT_IndivPreise_LTZERFOLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSYNCZEIT_KAT_LTZERFOLG
        '
        Me.lblSYNCZEIT_KAT_LTZERFOLG.BackColor = System.Drawing.Color.Transparent
        Me.lblSYNCZEIT_KAT_LTZERFOLG.ForeColor = System.Drawing.Color.Black
        Me.lblSYNCZEIT_KAT_LTZERFOLG.Location = New System.Drawing.Point(180, 154)
        Me.lblSYNCZEIT_KAT_LTZERFOLG.Name = "lblSYNCZEIT_KAT_LTZERFOLG"
        Me.lblSYNCZEIT_KAT_LTZERFOLG.Size = New System.Drawing.Size(151, 20)
        LabelStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSYNCZEIT_KAT_LTZERFOLG.Style = LabelStyle24
        Me.lblSYNCZEIT_KAT_LTZERFOLG.TabIndex = 67
        Me.lblSYNCZEIT_KAT_LTZERFOLG.TabStop = False
        Me.lblSYNCZEIT_KAT_LTZERFOLG.Text = "Artikelkategorien"
        Me.lblSYNCZEIT_KAT_LTZERFOLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpSYNCZEIT_IndivPreise_LTZERFOLG
        '
        Me.dtpSYNCZEIT_IndivPreise_LTZERFOLG.CustomFormat = "dd.MM.yyyy    HH:mm:ss"
        Me.dtpSYNCZEIT_IndivPreise_LTZERFOLG.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSYNCZEIT_IndivPreise_LTZERFOLG.Location = New System.Drawing.Point(14, 180)
        Me.dtpSYNCZEIT_IndivPreise_LTZERFOLG.Name = "dtpSYNCZEIT_IndivPreise_LTZERFOLG"
        Me.dtpSYNCZEIT_IndivPreise_LTZERFOLG.Size = New System.Drawing.Size(160, 20)
        Me.dtpSYNCZEIT_IndivPreise_LTZERFOLG.TabIndex = 6
        '
        'lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG
        '
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.BackColor = System.Drawing.Color.Transparent
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.ForeColor = System.Drawing.Color.Black
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Location = New System.Drawing.Point(180, 209)
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Name = "lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG"
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Size = New System.Drawing.Size(178, 16)
        LabelStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Style = LabelStyle25
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.TabIndex = 64
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.TabStop = False
        Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Text = "Bestellungen / Kundenlastlogin"
        '
        'dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG
        '
        Me.dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG.CustomFormat = "dd.MM.yyyy    HH:mm:ss"
        Me.dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Location = New System.Drawing.Point(14, 206)
        Me.dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Name = "dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG"
        Me.dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG.Size = New System.Drawing.Size(160, 20)
        Me.dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(401, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(202, 149)
        LabelStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Style = LabelStyle26
        Me.Label1.TabIndex = 61
        Me.Label1.TabStop = False
        Me.Label1.Text = "Die Automatik von ShopConnect setzt diese Werte. Bitte ändern Sie nur in Ausnahme" & _
    "fällen die Zeiten!"
        '
        'dtpSYNCZEIT_KAT_LTZERFOLG
        '
        Me.dtpSYNCZEIT_KAT_LTZERFOLG.CustomFormat = "dd.MM.yyyy    HH:mm:ss"
        Me.dtpSYNCZEIT_KAT_LTZERFOLG.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSYNCZEIT_KAT_LTZERFOLG.Location = New System.Drawing.Point(14, 154)
        Me.dtpSYNCZEIT_KAT_LTZERFOLG.Name = "dtpSYNCZEIT_KAT_LTZERFOLG"
        Me.dtpSYNCZEIT_KAT_LTZERFOLG.Size = New System.Drawing.Size(160, 20)
        Me.dtpSYNCZEIT_KAT_LTZERFOLG.TabIndex = 5
        '
        'lblSYNCZEIT_ARTIK_LTZERFOLG
        '
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.BackColor = System.Drawing.Color.Transparent
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.ForeColor = System.Drawing.Color.Black
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.Location = New System.Drawing.Point(180, 128)
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.Name = "lblSYNCZEIT_ARTIK_LTZERFOLG"
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.Size = New System.Drawing.Size(151, 20)
        LabelStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.Style = LabelStyle27
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.TabIndex = 56
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.TabStop = False
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.Text = "Artikel"
        Me.lblSYNCZEIT_ARTIK_LTZERFOLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpSYNCZEIT_ARTIK_LTZERFOLG
        '
        Me.dtpSYNCZEIT_ARTIK_LTZERFOLG.CustomFormat = "dd.MM.yyyy    HH:mm:ss"
        Me.dtpSYNCZEIT_ARTIK_LTZERFOLG.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSYNCZEIT_ARTIK_LTZERFOLG.Location = New System.Drawing.Point(14, 128)
        Me.dtpSYNCZEIT_ARTIK_LTZERFOLG.Name = "dtpSYNCZEIT_ARTIK_LTZERFOLG"
        Me.dtpSYNCZEIT_ARTIK_LTZERFOLG.Size = New System.Drawing.Size(160, 20)
        Me.dtpSYNCZEIT_ARTIK_LTZERFOLG.TabIndex = 4
        '
        'lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG
        '
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.BackColor = System.Drawing.Color.Transparent
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.ForeColor = System.Drawing.Color.Black
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Location = New System.Drawing.Point(180, 102)
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Name = "lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG"
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Size = New System.Drawing.Size(151, 20)
        LabelStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Style = LabelStyle28
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.TabIndex = 54
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.TabStop = False
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Text = "Änderungen an Vorgängen"
        Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG
        '
        Me.dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG.CustomFormat = "dd.MM.yyyy    HH:mm:ss"
        Me.dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Location = New System.Drawing.Point(14, 102)
        Me.dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Name = "dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG"
        Me.dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG.Size = New System.Drawing.Size(160, 20)
        Me.dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG.TabIndex = 3
        '
        'lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG
        '
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.BackColor = System.Drawing.Color.Transparent
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.ForeColor = System.Drawing.Color.Black
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Location = New System.Drawing.Point(180, 76)
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Name = "lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG"
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Size = New System.Drawing.Size(137, 20)
        LabelStyle29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Style = LabelStyle29
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.TabIndex = 52
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.TabStop = False
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Text = "Artikel letzter Umsatz"
        Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG
        '
        Me.dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.CustomFormat = "dd.MM.yyyy    HH:mm:ss"
        Me.dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Location = New System.Drawing.Point(14, 76)
        Me.dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Name = "dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG"
        Me.dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.Size = New System.Drawing.Size(160, 20)
        Me.dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG.TabIndex = 2
        '
        'lblSYNCZEIT_ARTIKLAGER_LTZERFOLG
        '
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.BackColor = System.Drawing.Color.Transparent
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.ForeColor = System.Drawing.Color.Black
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.Location = New System.Drawing.Point(180, 50)
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.Name = "lblSYNCZEIT_ARTIKLAGER_LTZERFOLG"
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.Size = New System.Drawing.Size(137, 20)
        LabelStyle30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.Style = LabelStyle30
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.TabIndex = 50
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.TabStop = False
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.Text = "Artikel Lager"
        Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG
        '
        Me.DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG.CustomFormat = "dd.MM.yyyy    HH:mm:ss"
        Me.DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG.Location = New System.Drawing.Point(14, 50)
        Me.DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG.Name = "DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG"
        Me.DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG.Size = New System.Drawing.Size(160, 20)
        Me.DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG.TabIndex = 1
        '
        'lblSYNCZEIT_ADRESSEN_LTZERFOLG
        '
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.BackColor = System.Drawing.Color.Transparent
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.ForeColor = System.Drawing.Color.Black
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.Location = New System.Drawing.Point(180, 24)
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.Name = "lblSYNCZEIT_ADRESSEN_LTZERFOLG"
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.Size = New System.Drawing.Size(137, 20)
        LabelStyle31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.Style = LabelStyle31
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.TabIndex = 47
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.TabStop = False
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.Text = "Upload: Adressen"
        Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTPSYNCZEIT_ADRESSEN_LTZERFOLG
        '
        Me.DTPSYNCZEIT_ADRESSEN_LTZERFOLG.CustomFormat = "dd.MM.yyyy    HH:mm:ss"
        Me.DTPSYNCZEIT_ADRESSEN_LTZERFOLG.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPSYNCZEIT_ADRESSEN_LTZERFOLG.Location = New System.Drawing.Point(14, 24)
        Me.DTPSYNCZEIT_ADRESSEN_LTZERFOLG.Name = "DTPSYNCZEIT_ADRESSEN_LTZERFOLG"
        Me.DTPSYNCZEIT_ADRESSEN_LTZERFOLG.Size = New System.Drawing.Size(160, 20)
        Me.DTPSYNCZEIT_ADRESSEN_LTZERFOLG.TabIndex = 0
        '
        'pBarFortschritt
        '
        Me.pBarFortschritt.Location = New System.Drawing.Point(18, 587)
        Me.pBarFortschritt.Name = "pBarFortschritt"
        Me.pBarFortschritt.Size = New System.Drawing.Size(619, 18)
        Me.pBarFortschritt.TabIndex = 14
        '
        'cmdReorgScSwFlex
        '
        Me.cmdReorgScSwFlex.Description = Nothing
        Me.cmdReorgScSwFlex.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdReorgScSwFlex.Location = New System.Drawing.Point(530, 5)
        Me.cmdReorgScSwFlex.Name = "cmdReorgScSwFlex"
        Me.cmdReorgScSwFlex.Size = New System.Drawing.Size(88, 23)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReorgScSwFlex.Style = ButtonStyle2
        Me.cmdReorgScSwFlex.TabIndex = 11
        Me.cmdReorgScSwFlex.Text = "neu aufbauen"
        '
        'chkReorgScSwFlexArtikel
        '
        Me.chkReorgScSwFlexArtikel.Description = Nothing
        Me.chkReorgScSwFlexArtikel.Location = New System.Drawing.Point(14, 30)
        Me.chkReorgScSwFlexArtikel.Name = "chkReorgScSwFlexArtikel"
        Me.chkReorgScSwFlexArtikel.Size = New System.Drawing.Size(413, 20)
        CheckBoxStyle13.CheckStyle = CheckSignStyle13
        CheckBoxStyle13.LabelStyle = CheckBoxLabelStyle13
        Me.chkReorgScSwFlexArtikel.Style = CheckBoxStyle13
        Me.chkReorgScSwFlexArtikel.TabIndex = 12
        Me.chkReorgScSwFlexArtikel.Tag = "INDIREKT"
        Me.chkReorgScSwFlexArtikel.Text = "Artikel (Alle Shopware Artikel werden erneut mit den büro+ Artikeln verknüpft)"
        '
        'chkReorgScSwFlexBestellungen
        '
        Me.chkReorgScSwFlexBestellungen.Description = Nothing
        Me.chkReorgScSwFlexBestellungen.Location = New System.Drawing.Point(14, 56)
        Me.chkReorgScSwFlexBestellungen.Name = "chkReorgScSwFlexBestellungen"
        Me.chkReorgScSwFlexBestellungen.Size = New System.Drawing.Size(589, 20)
        CheckBoxStyle14.CheckStyle = CheckSignStyle14
        CheckBoxStyle14.LabelStyle = CheckBoxLabelStyle14
        Me.chkReorgScSwFlexBestellungen.Style = CheckBoxStyle14
        Me.chkReorgScSwFlexBestellungen.TabIndex = 13
        Me.chkReorgScSwFlexBestellungen.Tag = "INDIREKT"
        Me.chkReorgScSwFlexBestellungen.Text = "Bestellungen (werden beim nächsten Sync ALLE erneut geprüft, aber nur geladen, wen" & _
    "n nicht bereits vorhanden)"
        '
        'chkReorgScSwFlexZubehör
        '
        Me.chkReorgScSwFlexZubehör.Description = Nothing
        Me.chkReorgScSwFlexZubehör.Location = New System.Drawing.Point(14, 108)
        Me.chkReorgScSwFlexZubehör.Name = "chkReorgScSwFlexZubehör"
        Me.chkReorgScSwFlexZubehör.Size = New System.Drawing.Size(525, 20)
        CheckBoxStyle15.CheckStyle = CheckSignStyle15
        CheckBoxStyle15.LabelStyle = CheckBoxLabelStyle15
        Me.chkReorgScSwFlexZubehör.Style = CheckBoxStyle15
        Me.chkReorgScSwFlexZubehör.TabIndex = 14
        Me.chkReorgScSwFlexZubehör.Tag = "INDIREKT"
        Me.chkReorgScSwFlexZubehör.Text = "Zubehör (nicht zuweisbare Artikel werden aus der Liste der Zuweisungen gelöscht)"
        '
        'chkReorgScSwFlexSimilar
        '
        Me.chkReorgScSwFlexSimilar.Description = Nothing
        Me.chkReorgScSwFlexSimilar.Location = New System.Drawing.Point(14, 134)
        Me.chkReorgScSwFlexSimilar.Name = "chkReorgScSwFlexSimilar"
        Me.chkReorgScSwFlexSimilar.Size = New System.Drawing.Size(495, 20)
        CheckBoxStyle16.CheckStyle = CheckSignStyle16
        CheckBoxStyle16.LabelStyle = CheckBoxLabelStyle16
        Me.chkReorgScSwFlexSimilar.Style = CheckBoxStyle16
        Me.chkReorgScSwFlexSimilar.TabIndex = 15
        Me.chkReorgScSwFlexSimilar.Tag = "INDIREKT"
        Me.chkReorgScSwFlexSimilar.Text = "Cross-Selling  (nicht zuweisbare Artikel werden aus der Liste der Zuweisungen ge" & _
    "löscht)"
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Description = Nothing
        Me.cmdAbbruch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAbbruch.Location = New System.Drawing.Point(530, 201)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(88, 22)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbbruch.Style = ButtonStyle3
        Me.cmdAbbruch.TabIndex = 16
        Me.cmdAbbruch.Text = "Abbruch"
        Me.cmdAbbruch.Visible = False
        '
        'lblMeldung
        '
        Me.lblMeldung.BackColor = System.Drawing.Color.Transparent
        Me.lblMeldung.ForeColor = System.Drawing.Color.Black
        Me.lblMeldung.Location = New System.Drawing.Point(250, 3)
        Me.lblMeldung.Name = "lblMeldung"
        Me.lblMeldung.Size = New System.Drawing.Size(259, 21)
        LabelStyle32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeldung.Style = LabelStyle32
        Me.lblMeldung.TabIndex = 2
        Me.lblMeldung.TabStop = False
        Me.lblMeldung.Text = "Meldung"
        Me.lblMeldung.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMeldung.Visible = False
        '
        'DTP_Bestellungen_als_bearbeitet_markieren
        '
        Me.DTP_Bestellungen_als_bearbeitet_markieren.Description = Nothing
        Mark3.Style = MarkStyle4
        Me.DTP_Bestellungen_als_bearbeitet_markieren.LeftMark = Mark3
        Me.DTP_Bestellungen_als_bearbeitet_markieren.Location = New System.Drawing.Point(14, 82)
        Me.DTP_Bestellungen_als_bearbeitet_markieren.Name = "DTP_Bestellungen_als_bearbeitet_markieren"
        Mark4.Style = MarkStyle5
        Me.DTP_Bestellungen_als_bearbeitet_markieren.RightMark = Mark4
        ScreenTip2.BackColor = System.Drawing.Color.WhiteSmoke
        ScreenTip2.BorderColor = System.Drawing.Color.DarkGray
        ScreenTip2.FadeColor = System.Drawing.Color.White
        ScreenTip2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        ScreenTip2.ForeColor = System.Drawing.Color.Black
        Me.DTP_Bestellungen_als_bearbeitet_markieren.ScreenTip = ScreenTip2
        Me.DTP_Bestellungen_als_bearbeitet_markieren.Size = New System.Drawing.Size(90, 20)
        Me.DTP_Bestellungen_als_bearbeitet_markieren.StickyLabel = StickyLabel2
        DatePickerCalendarStyle2.BackColor = System.Drawing.SystemColors.Window
        DatePickerCalendarStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DatePickerStyle2.CalendarStyle = DatePickerCalendarStyle2
        ControlProgressStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(187, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(187, Byte), Integer))
        ControlProgressStyle2.FadeColor = System.Drawing.Color.White
        DatePickerStyle2.ProgressStyle = ControlProgressStyle2
        Me.DTP_Bestellungen_als_bearbeitet_markieren.Style = DatePickerStyle2
        Me.DTP_Bestellungen_als_bearbeitet_markieren.TabIndex = 19
        Me.DTP_Bestellungen_als_bearbeitet_markieren.Value = New Date(2014, 8, 2, 0, 0, 0, 0)
        '
        'cmdBestellungen_als_bearbeitet_markieren
        '
        Me.cmdBestellungen_als_bearbeitet_markieren.Description = Nothing
        Me.cmdBestellungen_als_bearbeitet_markieren.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdBestellungen_als_bearbeitet_markieren.Location = New System.Drawing.Point(110, 82)
        Me.cmdBestellungen_als_bearbeitet_markieren.Name = "cmdBestellungen_als_bearbeitet_markieren"
        Me.cmdBestellungen_als_bearbeitet_markieren.Size = New System.Drawing.Size(335, 20)
        ButtonStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBestellungen_als_bearbeitet_markieren.Style = ButtonStyle4
        Me.cmdBestellungen_als_bearbeitet_markieren.TabIndex = 20
        Me.cmdBestellungen_als_bearbeitet_markieren.Text = "Bestellungen vor dem xx als bearbeitet markieren"
        '
        'grpBoxScSwFlexTab
        '
        Me.grpBoxScSwFlexTab.Controls.Add(Me.chkReorgScSwFlexHauptartikel)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.Label2)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.cmdKatEinlesen)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.chkReorgScSwFlexArtikTranslation)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.cmdBestellungen_als_bearbeitet_markieren)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.DTP_Bestellungen_als_bearbeitet_markieren)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.lblMeldung)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.cmdAbbruch)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.chkReorgScSwFlexSimilar)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.chkReorgScSwFlexZubehör)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.chkReorgScSwFlexBestellungen)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.chkReorgScSwFlexArtikel)
        Me.grpBoxScSwFlexTab.Controls.Add(Me.cmdReorgScSwFlex)
        Me.grpBoxScSwFlexTab.Location = New System.Drawing.Point(16, 304)
        Me.grpBoxScSwFlexTab.Name = "grpBoxScSwFlexTab"
        Me.grpBoxScSwFlexTab.Size = New System.Drawing.Size(621, 254)
        GroupBoxStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle12.HeaderStyle = GroupBoxHeaderStyle12
        Me.grpBoxScSwFlexTab.Style = GroupBoxStyle12
        Me.grpBoxScSwFlexTab.TabIndex = 13
        Me.grpBoxScSwFlexTab.Text = "SCSWFlex Zwischentabelle neu aufbauen"
        '
        'chkReorgScSwFlexHauptartikel
        '
        Me.chkReorgScSwFlexHauptartikel.Description = Nothing
        Me.chkReorgScSwFlexHauptartikel.Location = New System.Drawing.Point(14, 186)
        Me.chkReorgScSwFlexHauptartikel.Name = "chkReorgScSwFlexHauptartikel"
        Me.chkReorgScSwFlexHauptartikel.Size = New System.Drawing.Size(280, 20)
        CheckBoxStyle17.CheckStyle = CheckSignStyle17
        CheckBoxStyle17.LabelStyle = CheckBoxLabelStyle17
        Me.chkReorgScSwFlexHauptartikel.Style = CheckBoxStyle17
        Me.chkReorgScSwFlexHauptartikel.TabIndex = 27
        Me.chkReorgScSwFlexHauptartikel.Tag = "INDIREKT"
        Me.chkReorgScSwFlexHauptartikel.Text = "Hauptartikel in Zwischentabelle neu setzen"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(110, 216)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(355, 20)
        LabelStyle33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Style = LabelStyle33
        Me.Label2.TabIndex = 25
        Me.Label2.TabStop = False
        Me.Label2.Text = "Kategorien von ShopConnect4 Shops in büro+ verlinken"
        '
        'cmdKatEinlesen
        '
        Me.cmdKatEinlesen.Description = Nothing
        Me.cmdKatEinlesen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdKatEinlesen.Location = New System.Drawing.Point(14, 216)
        Me.cmdKatEinlesen.Name = "cmdKatEinlesen"
        Me.cmdKatEinlesen.Size = New System.Drawing.Size(90, 20)
        ButtonStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKatEinlesen.Style = ButtonStyle5
        Me.cmdKatEinlesen.TabIndex = 24
        Me.cmdKatEinlesen.Text = "einlesen..."
        '
        'chkReorgScSwFlexArtikTranslation
        '
        Me.chkReorgScSwFlexArtikTranslation.Description = Nothing
        Me.chkReorgScSwFlexArtikTranslation.Location = New System.Drawing.Point(14, 160)
        Me.chkReorgScSwFlexArtikTranslation.Name = "chkReorgScSwFlexArtikTranslation"
        Me.chkReorgScSwFlexArtikTranslation.Size = New System.Drawing.Size(256, 20)
        CheckBoxStyle18.CheckStyle = CheckSignStyle18
        CheckBoxStyle18.LabelStyle = CheckBoxLabelStyle18
        Me.chkReorgScSwFlexArtikTranslation.Style = CheckBoxStyle18
        Me.chkReorgScSwFlexArtikTranslation.TabIndex = 22
        Me.chkReorgScSwFlexArtikTranslation.Tag = "INDIREKT"
        Me.chkReorgScSwFlexArtikTranslation.Text = "Artikelübersetzungstabelle prüfen"
        '
        'lblFortschritt
        '
        Me.lblFortschritt.BackColor = System.Drawing.Color.Transparent
        Me.lblFortschritt.ForeColor = System.Drawing.Color.Black
        Me.lblFortschritt.Location = New System.Drawing.Point(18, 564)
        Me.lblFortschritt.Name = "lblFortschritt"
        Me.lblFortschritt.Size = New System.Drawing.Size(616, 17)
        LabelStyle34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFortschritt.Style = LabelStyle34
        Me.lblFortschritt.TabIndex = 15
        Me.lblFortschritt.TabStop = False
        Me.lblFortschritt.Text = "Fortschritt"
        Me.lblFortschritt.Visible = False
        '
        'BGW_ReorgSCSWFlex
        '
        Me.BGW_ReorgSCSWFlex.WorkerReportsProgress = True
        Me.BGW_ReorgSCSWFlex.WorkerSupportsCancellation = True
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(627, 608)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstReorgZeiten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 654)
        Me.Controls.Add(Me.LblRechtsUnten)
        Me.Controls.Add(Me.lblFortschritt)
        Me.Controls.Add(Me.pBarFortschritt)
        Me.Controls.Add(Me.grpBoxScSwFlexTab)
        Me.Controls.Add(Me.grpBoxSynczeiten)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgZeiten"
        Me.Text = "Zeiten"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.grpBoxSynczeiten.ResumeLayout(False)
        CType(Me.lblSYNCZEIT_IndivPreise_LTZERFOLG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSYNCZEIT_KAT_LTZERFOLG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSYNCZEIT_ARTIK_LTZERFOLG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSYNCZEIT_ARTIKLAGER_LTZERFOLG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSYNCZEIT_ADRESSEN_LTZERFOLG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdReorgScSwFlex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbruch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMeldung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTP_Bestellungen_als_bearbeitet_markieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBestellungen_als_bearbeitet_markieren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxScSwFlexTab.ResumeLayout(False)
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdKatEinlesen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFortschritt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents grpBoxSynczeiten As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents Label1 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents dtpSYNCZEIT_KAT_LTZERFOLG As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSYNCZEIT_ARTIK_LTZERFOLG As PureComponents.EntrySet.Controls.Label
    Friend WithEvents dtpSYNCZEIT_ARTIK_LTZERFOLG As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSYNCZEIT_ARTIKVORGANG_LTZERFOLG As PureComponents.EntrySet.Controls.Label
    Friend WithEvents dtpSYNCZEIT_ARTIKVORGANG_LTZERFOLG As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSYNCZEIT_ARTIKUMSATZ_LTZERFOLG As PureComponents.EntrySet.Controls.Label
    Friend WithEvents dtpSYNCZEIT_ARTIKUMSATZ_LTZERFOLG As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSYNCZEIT_ARTIKLAGER_LTZERFOLG As PureComponents.EntrySet.Controls.Label
    Friend WithEvents DTPSYNCZEIT_ARTIKLAGER_LTZERFOLG As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSYNCZEIT_ADRESSEN_LTZERFOLG As PureComponents.EntrySet.Controls.Label
    Friend WithEvents DTPSYNCZEIT_ADRESSEN_LTZERFOLG As System.Windows.Forms.DateTimePicker
    Friend WithEvents pBarFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents BGW_ReorgSCSWFlex As System.ComponentModel.BackgroundWorker
    Friend WithEvents grpBoxScSwFlexTab As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents cmdBestellungen_als_bearbeitet_markieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents DTP_Bestellungen_als_bearbeitet_markieren As PureComponents.EntrySet.Controls.DatePicker
    Friend WithEvents lblMeldung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdAbbruch As PureComponents.EntrySet.Controls.Button
    Friend WithEvents chkReorgScSwFlexSimilar As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkReorgScSwFlexZubehör As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkReorgScSwFlexBestellungen As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkReorgScSwFlexArtikel As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents cmdReorgScSwFlex As PureComponents.EntrySet.Controls.Button
    Friend WithEvents chkReorgScSwFlexArtikTranslation As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblFortschritt As PureComponents.EntrySet.Controls.Label
    Friend WithEvents Label2 As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdKatEinlesen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents chkReorgScSwFlexHauptartikel As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents dtpSYNCZEIT_BESTELLUNGEN_LTZERFOLG As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblSYNCZEIT_BESTELLUNGEN_LTZERFOLG As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblSYNCZEIT_IndivPreise_LTZERFOLG As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblSYNCZEIT_KAT_LTZERFOLG As PureComponents.EntrySet.Controls.Label
    Friend WithEvents dtpSYNCZEIT_IndivPreise_LTZERFOLG As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblRechtsUnten As System.Windows.Forms.Label
End Class
