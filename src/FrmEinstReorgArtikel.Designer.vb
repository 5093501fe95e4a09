<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgArtikel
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
        Dim ButtonStyle1 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle1 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle2 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle2 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle3 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle3 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle4 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle4 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle5 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle6 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle5 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle6 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim GroupBoxStyle1 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle1 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim GroupBoxStyle2 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle2 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim GroupBoxStyle3 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle3 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle7 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Dim GroupBoxStyle4 As PureComponents.EntrySet.Controls.GroupBoxStyle = New PureComponents.EntrySet.Controls.GroupBoxStyle()
        Dim GroupBoxHeaderStyle4 As PureComponents.EntrySet.Controls.GroupBoxHeaderStyle = New PureComponents.EntrySet.Controls.GroupBoxHeaderStyle()
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim ButtonStyle8 As PureComponents.EntrySet.Controls.ButtonStyle = New PureComponents.EntrySet.Controls.ButtonStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.pBarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.cmdResizeImage = New PureComponents.EntrySet.Controls.Button()
        Me.lblResizeImage = New PureComponents.EntrySet.Controls.Label()
        Me.lblBPAuspraegungprüfen = New PureComponents.EntrySet.Controls.Label()
        Me.cmdBPAuspraegungprüfen = New PureComponents.EntrySet.Controls.Button()
        Me.lblCheckEmptyVars = New PureComponents.EntrySet.Controls.Label()
        Me.cmdCheckEmptyVars = New PureComponents.EntrySet.Controls.Button()
        Me.lblCheckMainID = New PureComponents.EntrySet.Controls.Label()
        Me.cmdCheckMainID = New PureComponents.EntrySet.Controls.Button()
        Me.lblUnusedVariants = New PureComponents.EntrySet.Controls.Label()
        Me.lblFortschritt = New PureComponents.EntrySet.Controls.Label()
        Me.cmdAbbruch = New PureComponents.EntrySet.Controls.Button()
        Me.lblHinweis = New PureComponents.EntrySet.Controls.Label()
        Me.cmdUnusedVariants = New PureComponents.EntrySet.Controls.Button()
        Me.grpBoxShopwareKorrektur = New PureComponents.EntrySet.Controls.GroupBox()
        Me.grpBoxBPKorrektur = New PureComponents.EntrySet.Controls.GroupBox()
        Me.grpBoxMediaOrdner = New PureComponents.EntrySet.Controls.GroupBox()
        Me.lblMediaFolder = New PureComponents.EntrySet.Controls.Label()
        Me.cmdMediaFolder = New PureComponents.EntrySet.Controls.Button()
        Me.grpBoxLagerundLieferzeit = New PureComponents.EntrySet.Controls.GroupBox()
        Me.lblLagerundLieferzeit = New PureComponents.EntrySet.Controls.Label()
        Me.cmdLagerundLieferzeit = New PureComponents.EntrySet.Controls.Button()
        Me.BGW_Thumbnail = New System.ComponentModel.BackgroundWorker()
        Me.BGW_MediaFolder = New System.ComponentModel.BackgroundWorker()
        Me.LblRechtsUnten = New System.Windows.Forms.Label()
        Me.PanelOben.SuspendLayout()
        CType(Me.cmdResizeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblResizeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBPAuspraegungprüfen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdBPAuspraegungprüfen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCheckEmptyVars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdCheckEmptyVars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCheckMainID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdCheckMainID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUnusedVariants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFortschritt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdAbbruch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdUnusedVariants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxShopwareKorrektur.SuspendLayout()
        Me.grpBoxBPKorrektur.SuspendLayout()
        Me.grpBoxMediaOrdner.SuspendLayout()
        CType(Me.lblMediaFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdMediaFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBoxLagerundLieferzeit.SuspendLayout()
        CType(Me.lblLagerundLieferzeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdLagerundLieferzeit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(629, 41)
        Me.PanelOben.TabIndex = 0
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Size = New System.Drawing.Size(61, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Artikel"
        '
        'pBarFortschritt
        '
        Me.pBarFortschritt.Location = New System.Drawing.Point(34, 376)
        Me.pBarFortschritt.Name = "pBarFortschritt"
        Me.pBarFortschritt.Size = New System.Drawing.Size(131, 20)
        Me.pBarFortschritt.TabIndex = 14
        Me.pBarFortschritt.Visible = False
        '
        'cmdResizeImage
        '
        Me.cmdResizeImage.Description = Nothing
        Me.cmdResizeImage.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdResizeImage.Location = New System.Drawing.Point(34, 325)
        Me.cmdResizeImage.Name = "cmdResizeImage"
        Me.cmdResizeImage.Size = New System.Drawing.Size(131, 25)
        ButtonStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdResizeImage.Style = ButtonStyle1
        Me.cmdResizeImage.TabIndex = 0
        Me.cmdResizeImage.Text = "Bildergröße"
        '
        'lblResizeImage
        '
        Me.lblResizeImage.BackColor = System.Drawing.Color.Transparent
        Me.lblResizeImage.ForeColor = System.Drawing.Color.Black
        Me.lblResizeImage.Location = New System.Drawing.Point(171, 326)
        Me.lblResizeImage.Name = "lblResizeImage"
        Me.lblResizeImage.Size = New System.Drawing.Size(261, 25)
        LabelStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResizeImage.Style = LabelStyle1
        Me.lblResizeImage.TabIndex = 15
        Me.lblResizeImage.TabStop = False
        Me.lblResizeImage.Text = "Artikel Thumbnailbilder im Shop neu erzeugen"
        Me.lblResizeImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBPAuspraegungprüfen
        '
        Me.lblBPAuspraegungprüfen.BackColor = System.Drawing.Color.Transparent
        Me.lblBPAuspraegungprüfen.ForeColor = System.Drawing.Color.Black
        Me.lblBPAuspraegungprüfen.Location = New System.Drawing.Point(159, 29)
        Me.lblBPAuspraegungprüfen.Name = "lblBPAuspraegungprüfen"
        Me.lblBPAuspraegungprüfen.Size = New System.Drawing.Size(224, 20)
        LabelStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBPAuspraegungprüfen.Style = LabelStyle2
        Me.lblBPAuspraegungprüfen.TabIndex = 25
        Me.lblBPAuspraegungprüfen.TabStop = False
        Me.lblBPAuspraegungprüfen.Text = "Ausprägungen im büro+ prüfen"
        Me.lblBPAuspraegungprüfen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBPAuspraegungprüfen
        '
        Me.cmdBPAuspraegungprüfen.Description = Nothing
        Me.cmdBPAuspraegungprüfen.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdBPAuspraegungprüfen.Location = New System.Drawing.Point(22, 27)
        Me.cmdBPAuspraegungprüfen.Name = "cmdBPAuspraegungprüfen"
        Me.cmdBPAuspraegungprüfen.Size = New System.Drawing.Size(131, 23)
        ButtonStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBPAuspraegungprüfen.Style = ButtonStyle2
        Me.cmdBPAuspraegungprüfen.TabIndex = 0
        Me.cmdBPAuspraegungprüfen.Text = "Auspräg. prüfen"
        '
        'lblCheckEmptyVars
        '
        Me.lblCheckEmptyVars.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckEmptyVars.ForeColor = System.Drawing.Color.Black
        Me.lblCheckEmptyVars.Location = New System.Drawing.Point(159, 91)
        Me.lblCheckEmptyVars.Name = "lblCheckEmptyVars"
        Me.lblCheckEmptyVars.Size = New System.Drawing.Size(213, 23)
        LabelStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckEmptyVars.Style = LabelStyle3
        Me.lblCheckEmptyVars.TabIndex = 23
        Me.lblCheckEmptyVars.TabStop = False
        Me.lblCheckEmptyVars.Text = "Leere Ausprägungen löschen"
        Me.lblCheckEmptyVars.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCheckEmptyVars
        '
        Me.cmdCheckEmptyVars.Description = Nothing
        Me.cmdCheckEmptyVars.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCheckEmptyVars.Location = New System.Drawing.Point(22, 91)
        Me.cmdCheckEmptyVars.Name = "cmdCheckEmptyVars"
        Me.cmdCheckEmptyVars.Size = New System.Drawing.Size(131, 23)
        ButtonStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheckEmptyVars.Style = ButtonStyle3
        Me.cmdCheckEmptyVars.TabIndex = 2
        Me.cmdCheckEmptyVars.Text = "leere Auspräg. löschen"
        '
        'lblCheckMainID
        '
        Me.lblCheckMainID.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckMainID.ForeColor = System.Drawing.Color.Black
        Me.lblCheckMainID.Location = New System.Drawing.Point(159, 62)
        Me.lblCheckMainID.Name = "lblCheckMainID"
        Me.lblCheckMainID.Size = New System.Drawing.Size(236, 23)
        LabelStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckMainID.Style = LabelStyle4
        Me.lblCheckMainID.TabIndex = 21
        Me.lblCheckMainID.TabStop = False
        Me.lblCheckMainID.Text = "Hauptartikel von Varianten prüfen"
        Me.lblCheckMainID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCheckMainID
        '
        Me.cmdCheckMainID.Description = Nothing
        Me.cmdCheckMainID.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdCheckMainID.Location = New System.Drawing.Point(22, 62)
        Me.cmdCheckMainID.Name = "cmdCheckMainID"
        Me.cmdCheckMainID.Size = New System.Drawing.Size(131, 23)
        ButtonStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCheckMainID.Style = ButtonStyle4
        Me.cmdCheckMainID.TabIndex = 1
        Me.cmdCheckMainID.Text = "Hauptvarianten prüfen"
        '
        'lblUnusedVariants
        '
        Me.lblUnusedVariants.BackColor = System.Drawing.Color.Transparent
        Me.lblUnusedVariants.ForeColor = System.Drawing.Color.Black
        Me.lblUnusedVariants.Location = New System.Drawing.Point(159, 33)
        Me.lblUnusedVariants.Name = "lblUnusedVariants"
        Me.lblUnusedVariants.Size = New System.Drawing.Size(213, 23)
        LabelStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnusedVariants.Style = LabelStyle5
        Me.lblUnusedVariants.TabIndex = 19
        Me.lblUnusedVariants.TabStop = False
        Me.lblUnusedVariants.Text = "nicht mehr gültige Varianten prüfen"
        Me.lblUnusedVariants.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFortschritt
        '
        Me.lblFortschritt.BackColor = System.Drawing.Color.Transparent
        Me.lblFortschritt.ForeColor = System.Drawing.Color.Black
        Me.lblFortschritt.Location = New System.Drawing.Point(171, 380)
        Me.lblFortschritt.Name = "lblFortschritt"
        Me.lblFortschritt.Size = New System.Drawing.Size(239, 49)
        LabelStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFortschritt.Style = LabelStyle6
        Me.lblFortschritt.TabIndex = 27
        Me.lblFortschritt.TabStop = False
        Me.lblFortschritt.Text = "Fortschritt:"
        Me.lblFortschritt.Visible = False
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Description = Nothing
        Me.cmdAbbruch.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAbbruch.Image = My.Resources.Resources.abbruch_klein
        Me.cmdAbbruch.Location = New System.Drawing.Point(34, 402)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(131, 23)
        ButtonStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbbruch.Style = ButtonStyle5
        Me.cmdAbbruch.TabIndex = 1
        Me.cmdAbbruch.Text = "Abbruch"
        Me.cmdAbbruch.Visible = False
        '
        'lblHinweis
        '
        Me.lblHinweis.BackColor = System.Drawing.Color.Transparent
        Me.lblHinweis.ForeColor = System.Drawing.Color.Black
        Me.lblHinweis.Location = New System.Drawing.Point(416, 54)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(167, 236)
        LabelStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Style = LabelStyle7
        Me.lblHinweis.TabIndex = 29
        Me.lblHinweis.TabStop = False
        Me.lblHinweis.Text = "Klicken Sie den Button - dann kommt eine ausführliche Erklärung was passiert. Die " &
    "jeweilige Routine startet dann erst nach erneuter Abfrage."
        '
        'cmdUnusedVariants
        '
        Me.cmdUnusedVariants.Description = Nothing
        Me.cmdUnusedVariants.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdUnusedVariants.Location = New System.Drawing.Point(22, 33)
        Me.cmdUnusedVariants.Name = "cmdUnusedVariants"
        Me.cmdUnusedVariants.Size = New System.Drawing.Size(131, 23)
        ButtonStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUnusedVariants.Style = ButtonStyle6
        Me.cmdUnusedVariants.TabIndex = 0
        Me.cmdUnusedVariants.Text = "Varianten prüfen"
        '
        'grpBoxShopwareKorrektur
        '
        Me.grpBoxShopwareKorrektur.Controls.Add(Me.lblUnusedVariants)
        Me.grpBoxShopwareKorrektur.Controls.Add(Me.cmdUnusedVariants)
        Me.grpBoxShopwareKorrektur.Controls.Add(Me.lblCheckMainID)
        Me.grpBoxShopwareKorrektur.Controls.Add(Me.cmdCheckMainID)
        Me.grpBoxShopwareKorrektur.Controls.Add(Me.cmdCheckEmptyVars)
        Me.grpBoxShopwareKorrektur.Controls.Add(Me.lblCheckEmptyVars)
        Me.grpBoxShopwareKorrektur.Location = New System.Drawing.Point(12, 54)
        Me.grpBoxShopwareKorrektur.Name = "grpBoxShopwareKorrektur"
        Me.grpBoxShopwareKorrektur.Size = New System.Drawing.Size(398, 125)
        GroupBoxStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle1.HeaderStyle = GroupBoxHeaderStyle1
        Me.grpBoxShopwareKorrektur.Style = GroupBoxStyle1
        Me.grpBoxShopwareKorrektur.TabIndex = 31
        Me.grpBoxShopwareKorrektur.Text = "Korrekturen in der Shopware Datenbank"
        '
        'grpBoxBPKorrektur
        '
        Me.grpBoxBPKorrektur.Controls.Add(Me.lblBPAuspraegungprüfen)
        Me.grpBoxBPKorrektur.Controls.Add(Me.cmdBPAuspraegungprüfen)
        Me.grpBoxBPKorrektur.Location = New System.Drawing.Point(12, 185)
        Me.grpBoxBPKorrektur.Name = "grpBoxBPKorrektur"
        Me.grpBoxBPKorrektur.Size = New System.Drawing.Size(398, 66)
        GroupBoxStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle2.HeaderStyle = GroupBoxHeaderStyle2
        Me.grpBoxBPKorrektur.Style = GroupBoxStyle2
        Me.grpBoxBPKorrektur.TabIndex = 32
        Me.grpBoxBPKorrektur.Text = "Korrekturen in der büro+ Datenbank"
        '
        'grpBoxMediaOrdner
        '
        Me.grpBoxMediaOrdner.Controls.Add(Me.LblRechtsUnten)
        Me.grpBoxMediaOrdner.Controls.Add(Me.lblMediaFolder)
        Me.grpBoxMediaOrdner.Controls.Add(Me.cmdMediaFolder)
        Me.grpBoxMediaOrdner.Location = New System.Drawing.Point(12, 453)
        Me.grpBoxMediaOrdner.Name = "grpBoxMediaOrdner"
        Me.grpBoxMediaOrdner.Size = New System.Drawing.Size(571, 73)
        GroupBoxStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle3.HeaderStyle = GroupBoxHeaderStyle3
        Me.grpBoxMediaOrdner.Style = GroupBoxStyle3
        Me.grpBoxMediaOrdner.TabIndex = 33
        Me.grpBoxMediaOrdner.Text = "FTP - Bilddateien aufräumen"
        Me.grpBoxMediaOrdner.Visible = False
        '
        'lblMediaFolder
        '
        Me.lblMediaFolder.BackColor = System.Drawing.Color.Transparent
        Me.lblMediaFolder.ForeColor = System.Drawing.Color.Black
        Me.lblMediaFolder.Location = New System.Drawing.Point(159, 28)
        Me.lblMediaFolder.Name = "lblMediaFolder"
        Me.lblMediaFolder.Size = New System.Drawing.Size(399, 32)
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMediaFolder.Style = LabelStyle8
        Me.lblMediaFolder.TabIndex = 2
        Me.lblMediaFolder.TabStop = False
        Me.lblMediaFolder.Text = "Bilderordner aufräumen - Bilder, die keinem Artikel mehr zugeordnet sind auf dem " &
    "FTP Server löschen."
        '
        'cmdMediaFolder
        '
        Me.cmdMediaFolder.Description = Nothing
        Me.cmdMediaFolder.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdMediaFolder.Location = New System.Drawing.Point(22, 28)
        Me.cmdMediaFolder.Name = "cmdMediaFolder"
        Me.cmdMediaFolder.Size = New System.Drawing.Size(131, 23)
        ButtonStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMediaFolder.Style = ButtonStyle7
        Me.cmdMediaFolder.TabIndex = 0
        Me.cmdMediaFolder.Text = "aufräumen..."
        '
        'grpBoxLagerundLieferzeit
        '
        Me.grpBoxLagerundLieferzeit.Controls.Add(Me.lblLagerundLieferzeit)
        Me.grpBoxLagerundLieferzeit.Controls.Add(Me.cmdLagerundLieferzeit)
        Me.grpBoxLagerundLieferzeit.Location = New System.Drawing.Point(12, 257)
        Me.grpBoxLagerundLieferzeit.Name = "grpBoxLagerundLieferzeit"
        Me.grpBoxLagerundLieferzeit.Size = New System.Drawing.Size(398, 62)
        GroupBoxStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        GroupBoxStyle4.HeaderStyle = GroupBoxHeaderStyle4
        Me.grpBoxLagerundLieferzeit.Style = GroupBoxStyle4
        Me.grpBoxLagerundLieferzeit.TabIndex = 34
        Me.grpBoxLagerundLieferzeit.Text = "Lager und Lieferzeit"
        '
        'lblLagerundLieferzeit
        '
        Me.lblLagerundLieferzeit.BackColor = System.Drawing.Color.Transparent
        Me.lblLagerundLieferzeit.ForeColor = System.Drawing.Color.Black
        Me.lblLagerundLieferzeit.Location = New System.Drawing.Point(159, 32)
        Me.lblLagerundLieferzeit.Name = "lblLagerundLieferzeit"
        Me.lblLagerundLieferzeit.Size = New System.Drawing.Size(196, 16)
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLagerundLieferzeit.Style = LabelStyle9
        Me.lblLagerundLieferzeit.TabIndex = 2
        Me.lblLagerundLieferzeit.TabStop = False
        Me.lblLagerundLieferzeit.Text = "bei allen Shopartikeln neu setzen"
        '
        'cmdLagerundLieferzeit
        '
        Me.cmdLagerundLieferzeit.Description = Nothing
        Me.cmdLagerundLieferzeit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdLagerundLieferzeit.Location = New System.Drawing.Point(22, 29)
        Me.cmdLagerundLieferzeit.Name = "cmdLagerundLieferzeit"
        Me.cmdLagerundLieferzeit.Size = New System.Drawing.Size(131, 23)
        ButtonStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLagerundLieferzeit.Style = ButtonStyle8
        Me.cmdLagerundLieferzeit.TabIndex = 0
        Me.cmdLagerundLieferzeit.Text = "Lager und Lieferzeit"
        '
        'BGW_Thumbnail
        '
        Me.BGW_Thumbnail.WorkerReportsProgress = True
        Me.BGW_Thumbnail.WorkerSupportsCancellation = True
        '
        'BGW_MediaFolder
        '
        Me.BGW_MediaFolder.WorkerReportsProgress = True
        Me.BGW_MediaFolder.WorkerSupportsCancellation = True
        '
        'LblRechtsUnten
        '
        Me.LblRechtsUnten.AutoSize = True
        Me.LblRechtsUnten.Location = New System.Drawing.Point(561, 63)
        Me.LblRechtsUnten.Name = "LblRechtsUnten"
        Me.LblRechtsUnten.Size = New System.Drawing.Size(10, 13)
        Me.LblRechtsUnten.TabIndex = 96
        Me.LblRechtsUnten.Text = "."
        '
        'FrmEinstReorgArtikel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(629, 538)
        Me.Controls.Add(Me.grpBoxLagerundLieferzeit)
        Me.Controls.Add(Me.grpBoxMediaOrdner)
        Me.Controls.Add(Me.grpBoxBPKorrektur)
        Me.Controls.Add(Me.grpBoxShopwareKorrektur)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.cmdAbbruch)
        Me.Controls.Add(Me.lblFortschritt)
        Me.Controls.Add(Me.cmdResizeImage)
        Me.Controls.Add(Me.lblResizeImage)
        Me.Controls.Add(Me.pBarFortschritt)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgArtikel"
        Me.Text = "Artikel"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        CType(Me.cmdResizeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblResizeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBPAuspraegungprüfen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdBPAuspraegungprüfen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCheckEmptyVars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdCheckEmptyVars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCheckMainID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdCheckMainID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUnusedVariants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFortschritt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdAbbruch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdUnusedVariants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxShopwareKorrektur.ResumeLayout(False)
        Me.grpBoxBPKorrektur.ResumeLayout(False)
        Me.grpBoxMediaOrdner.ResumeLayout(False)
        Me.grpBoxMediaOrdner.PerformLayout()
        CType(Me.lblMediaFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdMediaFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBoxLagerundLieferzeit.ResumeLayout(False)
        CType(Me.lblLagerundLieferzeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdLagerundLieferzeit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents pBarFortschritt As ProgressBar
    Friend WithEvents cmdResizeImage As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblResizeImage As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblBPAuspraegungprüfen As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdBPAuspraegungprüfen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblCheckEmptyVars As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdCheckEmptyVars As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblCheckMainID As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdCheckMainID As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblUnusedVariants As PureComponents.EntrySet.Controls.Label
    Friend WithEvents BGW_Thumbnail As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblFortschritt As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdAbbruch As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblHinweis As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdUnusedVariants As PureComponents.EntrySet.Controls.Button
    Friend WithEvents grpBoxShopwareKorrektur As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents grpBoxBPKorrektur As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents grpBoxMediaOrdner As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents lblMediaFolder As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdMediaFolder As PureComponents.EntrySet.Controls.Button
    Friend WithEvents BGW_MediaFolder As System.ComponentModel.BackgroundWorker
    Friend WithEvents grpBoxLagerundLieferzeit As PureComponents.EntrySet.Controls.GroupBox
    Friend WithEvents lblLagerundLieferzeit As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdLagerundLieferzeit As PureComponents.EntrySet.Controls.Button
    Friend WithEvents LblRechtsUnten As Label
End Class
