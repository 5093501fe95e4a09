<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHauptForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHauptForm))
        Me.Menueleiste = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItemBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemKonfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemKonfigurationEinstellungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemVoraussetzungenPrüfen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAutoLogonEinAusschalten = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemWartung = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemShopcacheLeeren = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemDBSyncEinleiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAbgleichen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemStatistik = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemFragezeichen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAufNeueVersionPrüfen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemChangeLogNeuerungenAnsehen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemHilfedateiAufrufen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemFernwartungStarten = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemProtokollordnerÖffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemAnregungenProblemeMelden = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemLizenzordnerÖffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelUhrzeit = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblToolStripStatusAnmeldestatuslabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusAmpelGrün = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusAmpelGelb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusAmpelRot = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblToolStripStatusAnmeldestatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblToolStripStatusBPversion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblToolStripStatusLizenzende = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblToolStripSWProgrammversion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblStatus_SCSWProgrammversion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CMDToolStripDropDownShopOeffnen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Timer_Uhrzeit = New System.Windows.Forms.Timer(Me.components)
        Me.cmdDiag = New System.Windows.Forms.Button()
        Me.ToolStripMenuItemMaximaleProtokollierung = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menueleiste.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menueleiste
        '
        Me.Menueleiste.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemBeenden, Me.ToolStripMenuItemKonfiguration, Me.ToolStripMenuItemWartung, Me.ToolStripMenuItemAbgleichen, Me.ToolStripMenuItemStatistik, Me.ToolStripMenuItemFragezeichen})
        Me.Menueleiste.Location = New System.Drawing.Point(0, 0)
        Me.Menueleiste.Name = "Menueleiste"
        Me.Menueleiste.Size = New System.Drawing.Size(884, 24)
        Me.Menueleiste.TabIndex = 1
        Me.Menueleiste.Text = "MenuStrip1"
        '
        'ToolStripMenuItemBeenden
        '
        Me.ToolStripMenuItemBeenden.Image = My.Resources.Resources.Door
        Me.ToolStripMenuItemBeenden.Name = "ToolStripMenuItemBeenden"
        Me.ToolStripMenuItemBeenden.Size = New System.Drawing.Size(81, 20)
        Me.ToolStripMenuItemBeenden.Text = "&Beenden"
        '
        'ToolStripMenuItemKonfiguration
        '
        Me.ToolStripMenuItemKonfiguration.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemKonfigurationEinstellungen, Me.ToolStripMenuItemVoraussetzungenPrüfen, Me.ToolStripMenuItemAutoLogonEinAusschalten})
        Me.ToolStripMenuItemKonfiguration.Image = My.Resources.Resources.wrench
        Me.ToolStripMenuItemKonfiguration.Name = "ToolStripMenuItemKonfiguration"
        Me.ToolStripMenuItemKonfiguration.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.ToolStripMenuItemKonfiguration.Size = New System.Drawing.Size(108, 20)
        Me.ToolStripMenuItemKonfiguration.Text = "&Konfiguration"
        '
        'ToolStripMenuItemKonfigurationEinstellungen
        '
        Me.ToolStripMenuItemKonfigurationEinstellungen.Image = My.Resources.Resources.wrench_orange
        Me.ToolStripMenuItemKonfigurationEinstellungen.Name = "ToolStripMenuItemKonfigurationEinstellungen"
        Me.ToolStripMenuItemKonfigurationEinstellungen.ShortcutKeyDisplayString = ""
        Me.ToolStripMenuItemKonfigurationEinstellungen.Size = New System.Drawing.Size(224, 22)
        Me.ToolStripMenuItemKonfigurationEinstellungen.Text = "&Einstellungen"
        '
        'ToolStripMenuItemVoraussetzungenPrüfen
        '
        Me.ToolStripMenuItemVoraussetzungenPrüfen.Image = CType(resources.GetObject("ToolStripMenuItemVoraussetzungenPrüfen.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemVoraussetzungenPrüfen.Name = "ToolStripMenuItemVoraussetzungenPrüfen"
        Me.ToolStripMenuItemVoraussetzungenPrüfen.Size = New System.Drawing.Size(224, 22)
        Me.ToolStripMenuItemVoraussetzungenPrüfen.Text = "&Voraussetzungen prüfen"
        '
        'ToolStripMenuItemAutoLogonEinAusschalten
        '
        Me.ToolStripMenuItemAutoLogonEinAusschalten.Checked = True
        Me.ToolStripMenuItemAutoLogonEinAusschalten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItemAutoLogonEinAusschalten.Name = "ToolStripMenuItemAutoLogonEinAusschalten"
        Me.ToolStripMenuItemAutoLogonEinAusschalten.ShowShortcutKeys = False
        Me.ToolStripMenuItemAutoLogonEinAusschalten.Size = New System.Drawing.Size(224, 22)
        Me.ToolStripMenuItemAutoLogonEinAusschalten.Text = "Auto&Logon ein- / ausschalten"
        Me.ToolStripMenuItemAutoLogonEinAusschalten.Visible = False
        '
        'ToolStripMenuItemWartung
        '
        Me.ToolStripMenuItemWartung.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemShopcacheLeeren, Me.ToolStripMenuItemDBSyncEinleiten})
        Me.ToolStripMenuItemWartung.Image = My.Resources.Resources.link
        Me.ToolStripMenuItemWartung.Name = "ToolStripMenuItemWartung"
        Me.ToolStripMenuItemWartung.Size = New System.Drawing.Size(81, 20)
        Me.ToolStripMenuItemWartung.Text = "&Wartung"
        '
        'ToolStripMenuItemShopcacheLeeren
        '
        Me.ToolStripMenuItemShopcacheLeeren.Image = CType(resources.GetObject("ToolStripMenuItemShopcacheLeeren.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemShopcacheLeeren.Name = "ToolStripMenuItemShopcacheLeeren"
        Me.ToolStripMenuItemShopcacheLeeren.Size = New System.Drawing.Size(167, 22)
        Me.ToolStripMenuItemShopcacheLeeren.Text = "Shop&cache leeren"
        '
        'ToolStripMenuItemDBSyncEinleiten
        '
        Me.ToolStripMenuItemDBSyncEinleiten.Image = My.Resources.Resources.database
        Me.ToolStripMenuItemDBSyncEinleiten.Name = "ToolStripMenuItemDBSyncEinleiten"
        Me.ToolStripMenuItemDBSyncEinleiten.Size = New System.Drawing.Size(167, 22)
        Me.ToolStripMenuItemDBSyncEinleiten.Text = "DBS&ync einleiten"
        '
        'ToolStripMenuItemAbgleichen
        '
        Me.ToolStripMenuItemAbgleichen.Image = My.Resources.Resources.arrow_refresh_small
        Me.ToolStripMenuItemAbgleichen.Name = "ToolStripMenuItemAbgleichen"
        Me.ToolStripMenuItemAbgleichen.Size = New System.Drawing.Size(95, 20)
        Me.ToolStripMenuItemAbgleichen.Text = "&Abgleichen"
        '
        'ToolStripMenuItemStatistik
        '
        Me.ToolStripMenuItemStatistik.Image = My.Resources.Resources.chart_curve
        Me.ToolStripMenuItemStatistik.Name = "ToolStripMenuItemStatistik"
        Me.ToolStripMenuItemStatistik.Size = New System.Drawing.Size(76, 20)
        Me.ToolStripMenuItemStatistik.Text = "Statistik"
        '
        'ToolStripMenuItemFragezeichen
        '
        Me.ToolStripMenuItemFragezeichen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemInfo, Me.ToolStripMenuItemAufNeueVersionPrüfen, Me.ToolStripMenuItemChangeLogNeuerungenAnsehen, Me.ToolStripMenuItemHilfedateiAufrufen, Me.ToolStripMenuItemFernwartungStarten, Me.ToolStripMenuItemProtokollordnerÖffnen, Me.ToolStripMenuItemAnregungenProblemeMelden, Me.ToolStripMenuItemLizenzordnerÖffnen, Me.ToolStripMenuItemMaximaleProtokollierung})
        Me.ToolStripMenuItemFragezeichen.Name = "ToolStripMenuItemFragezeichen"
        Me.ToolStripMenuItemFragezeichen.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItemFragezeichen.Text = "&?"
        '
        'ToolStripMenuItemInfo
        '
        Me.ToolStripMenuItemInfo.Image = CType(resources.GetObject("ToolStripMenuItemInfo.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemInfo.Name = "ToolStripMenuItemInfo"
        Me.ToolStripMenuItemInfo.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemInfo.Text = "&Info"
        '
        'ToolStripMenuItemAufNeueVersionPrüfen
        '
        Me.ToolStripMenuItemAufNeueVersionPrüfen.Image = CType(resources.GetObject("ToolStripMenuItemAufNeueVersionPrüfen.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemAufNeueVersionPrüfen.Name = "ToolStripMenuItemAufNeueVersionPrüfen"
        Me.ToolStripMenuItemAufNeueVersionPrüfen.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemAufNeueVersionPrüfen.Text = "Auf neue &Version prüfen"
        '
        'ToolStripMenuItemChangeLogNeuerungenAnsehen
        '
        Me.ToolStripMenuItemChangeLogNeuerungenAnsehen.Image = My.Resources.Resources.star
        Me.ToolStripMenuItemChangeLogNeuerungenAnsehen.Name = "ToolStripMenuItemChangeLogNeuerungenAnsehen"
        Me.ToolStripMenuItemChangeLogNeuerungenAnsehen.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemChangeLogNeuerungenAnsehen.Text = "&ChangeLog - Neuerungen ansehen"
        '
        'ToolStripMenuItemHilfedateiAufrufen
        '
        Me.ToolStripMenuItemHilfedateiAufrufen.Image = My.Resources.Resources.help16
        Me.ToolStripMenuItemHilfedateiAufrufen.Name = "ToolStripMenuItemHilfedateiAufrufen"
        Me.ToolStripMenuItemHilfedateiAufrufen.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemHilfedateiAufrufen.Text = "&Hilfedatei aufrufen"
        '
        'ToolStripMenuItemFernwartungStarten
        '
        Me.ToolStripMenuItemFernwartungStarten.Image = My.Resources.Resources.TeamviewerIcon
        Me.ToolStripMenuItemFernwartungStarten.Name = "ToolStripMenuItemFernwartungStarten"
        Me.ToolStripMenuItemFernwartungStarten.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemFernwartungStarten.Text = "&Fernwartung starten"
        '
        'ToolStripMenuItemProtokollordnerÖffnen
        '
        Me.ToolStripMenuItemProtokollordnerÖffnen.Image = My.Resources.Resources.folder_star
        Me.ToolStripMenuItemProtokollordnerÖffnen.Name = "ToolStripMenuItemProtokollordnerÖffnen"
        Me.ToolStripMenuItemProtokollordnerÖffnen.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemProtokollordnerÖffnen.Text = "&Protokollordner öffnen..."
        '
        'ToolStripMenuItemAnregungenProblemeMelden
        '
        Me.ToolStripMenuItemAnregungenProblemeMelden.Image = CType(resources.GetObject("ToolStripMenuItemAnregungenProblemeMelden.Image"), System.Drawing.Image)
        Me.ToolStripMenuItemAnregungenProblemeMelden.Name = "ToolStripMenuItemAnregungenProblemeMelden"
        Me.ToolStripMenuItemAnregungenProblemeMelden.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemAnregungenProblemeMelden.Text = "&Anregungen / Probleme melden"
        '
        'ToolStripMenuItemLizenzordnerÖffnen
        '
        Me.ToolStripMenuItemLizenzordnerÖffnen.Image = My.Resources.Resources.color_swatch
        Me.ToolStripMenuItemLizenzordnerÖffnen.Name = "ToolStripMenuItemLizenzordnerÖffnen"
        Me.ToolStripMenuItemLizenzordnerÖffnen.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemLizenzordnerÖffnen.Text = "&Lizenzordner öffnen"
        '
        'StatusStrip
        '
        Me.StatusStrip.AutoSize = False
        Me.StatusStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelUhrzeit, Me.lblToolStripStatusAnmeldestatuslabel, Me.ToolStripStatusAmpelGrün, Me.ToolStripStatusAmpelGelb, Me.ToolStripStatusAmpelRot, Me.lblToolStripStatusAnmeldestatus, Me.lblToolStripStatusBPversion, Me.lblToolStripStatusLizenzende, Me.lblToolStripSWProgrammversion, Me.lblStatus_SCSWProgrammversion, Me.CMDToolStripDropDownShopOeffnen})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 588)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(884, 24)
        Me.StatusStrip.Stretch = False
        Me.StatusStrip.TabIndex = 3
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabelUhrzeit
        '
        Me.ToolStripStatusLabelUhrzeit.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabelUhrzeit.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusLabelUhrzeit.Name = "ToolStripStatusLabelUhrzeit"
        Me.ToolStripStatusLabelUhrzeit.Size = New System.Drawing.Size(48, 19)
        Me.ToolStripStatusLabelUhrzeit.Text = "Uhrzeit"
        '
        'lblToolStripStatusAnmeldestatuslabel
        '
        Me.lblToolStripStatusAnmeldestatuslabel.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblToolStripStatusAnmeldestatuslabel.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblToolStripStatusAnmeldestatuslabel.Name = "lblToolStripStatusAnmeldestatuslabel"
        Me.lblToolStripStatusAnmeldestatuslabel.Size = New System.Drawing.Size(93, 19)
        Me.lblToolStripStatusAnmeldestatuslabel.Text = "Anmeldestatus:"
        '
        'ToolStripStatusAmpelGrün
        '
        Me.ToolStripStatusAmpelGrün.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusAmpelGrün.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusAmpelGrün.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusAmpelGrün.Image = CType(resources.GetObject("ToolStripStatusAmpelGrün.Image"), System.Drawing.Image)
        Me.ToolStripStatusAmpelGrün.Name = "ToolStripStatusAmpelGrün"
        Me.ToolStripStatusAmpelGrün.Size = New System.Drawing.Size(20, 19)
        Me.ToolStripStatusAmpelGrün.Text = "ToolStripStatusAmpelGrün"
        '
        'ToolStripStatusAmpelGelb
        '
        Me.ToolStripStatusAmpelGelb.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusAmpelGelb.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusAmpelGelb.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusAmpelGelb.Image = CType(resources.GetObject("ToolStripStatusAmpelGelb.Image"), System.Drawing.Image)
        Me.ToolStripStatusAmpelGelb.Name = "ToolStripStatusAmpelGelb"
        Me.ToolStripStatusAmpelGelb.Size = New System.Drawing.Size(20, 19)
        Me.ToolStripStatusAmpelGelb.Text = "ToolStripStatusLabel1"
        '
        'ToolStripStatusAmpelRot
        '
        Me.ToolStripStatusAmpelRot.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusAmpelRot.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusAmpelRot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStatusAmpelRot.Image = CType(resources.GetObject("ToolStripStatusAmpelRot.Image"), System.Drawing.Image)
        Me.ToolStripStatusAmpelRot.Name = "ToolStripStatusAmpelRot"
        Me.ToolStripStatusAmpelRot.Size = New System.Drawing.Size(20, 19)
        Me.ToolStripStatusAmpelRot.Text = "ToolStripStatusLabel1"
        '
        'lblToolStripStatusAnmeldestatus
        '
        Me.lblToolStripStatusAnmeldestatus.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblToolStripStatusAnmeldestatus.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblToolStripStatusAnmeldestatus.Name = "lblToolStripStatusAnmeldestatus"
        Me.lblToolStripStatusAnmeldestatus.Size = New System.Drawing.Size(76, 19)
        Me.lblToolStripStatusAnmeldestatus.Text = "Angemeldet"
        '
        'lblToolStripStatusBPversion
        '
        Me.lblToolStripStatusBPversion.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblToolStripStatusBPversion.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblToolStripStatusBPversion.Name = "lblToolStripStatusBPversion"
        Me.lblToolStripStatusBPversion.Size = New System.Drawing.Size(63, 19)
        Me.lblToolStripStatusBPversion.Text = "BPversion"
        '
        'lblToolStripStatusLizenzende
        '
        Me.lblToolStripStatusLizenzende.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblToolStripStatusLizenzende.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblToolStripStatusLizenzende.Name = "lblToolStripStatusLizenzende"
        Me.lblToolStripStatusLizenzende.Size = New System.Drawing.Size(61, 19)
        Me.lblToolStripStatusLizenzende.Text = "Lizenz bis"
        '
        'lblToolStripSWProgrammversion
        '
        Me.lblToolStripSWProgrammversion.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblToolStripSWProgrammversion.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.lblToolStripSWProgrammversion.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblToolStripSWProgrammversion.Name = "lblToolStripSWProgrammversion"
        Me.lblToolStripSWProgrammversion.Size = New System.Drawing.Size(59, 19)
        Me.lblToolStripSWProgrammversion.Text = "                "
        '
        'lblStatus_SCSWProgrammversion
        '
        Me.lblStatus_SCSWProgrammversion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblStatus_SCSWProgrammversion.Name = "lblStatus_SCSWProgrammversion"
        Me.lblStatus_SCSWProgrammversion.Size = New System.Drawing.Size(172, 19)
        Me.lblStatus_SCSWProgrammversion.Text = "Version: 4.0.0.0 vom 30.04.2013"
        '
        'CMDToolStripDropDownShopOeffnen
        '
        Me.CMDToolStripDropDownShopOeffnen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CMDToolStripDropDownShopOeffnen.Image = My.Resources.Resources.world
        Me.CMDToolStripDropDownShopOeffnen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CMDToolStripDropDownShopOeffnen.Name = "CMDToolStripDropDownShopOeffnen"
        Me.CMDToolStripDropDownShopOeffnen.ShowDropDownArrow = False
        Me.CMDToolStripDropDownShopOeffnen.Size = New System.Drawing.Size(20, 22)
        Me.CMDToolStripDropDownShopOeffnen.Text = "Shop öffnen"
        '
        'Timer_Uhrzeit
        '
        Me.Timer_Uhrzeit.Enabled = True
        Me.Timer_Uhrzeit.Interval = 1000
        '
        'cmdDiag
        '
        Me.cmdDiag.Location = New System.Drawing.Point(703, 380)
        Me.cmdDiag.Name = "cmdDiag"
        Me.cmdDiag.Size = New System.Drawing.Size(103, 35)
        Me.cmdDiag.TabIndex = 4
        Me.cmdDiag.Text = "Diagnose"
        Me.cmdDiag.UseVisualStyleBackColor = True
        '
        'ToolStripMenuItemMaximaleProtokollierung
        '
        Me.ToolStripMenuItemMaximaleProtokollierung.CheckOnClick = True
        Me.ToolStripMenuItemMaximaleProtokollierung.Name = "ToolStripMenuItemMaximaleProtokollierung"
        Me.ToolStripMenuItemMaximaleProtokollierung.Size = New System.Drawing.Size(259, 22)
        Me.ToolStripMenuItemMaximaleProtokollierung.Text = "maximale Protokollierung"
        '
        'FrmHauptForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 612)
        Me.Controls.Add(Me.cmdDiag)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.Menueleiste)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(900, 650)
        Me.Name = "FrmHauptForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ShopConnect für Shopware"
        Me.Menueleiste.ResumeLayout(False)
        Me.Menueleiste.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Menueleiste As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItemBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemKonfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemKonfigurationEinstellungen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemVoraussetzungenPrüfen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAutoLogonEinAusschalten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemWartung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemShopcacheLeeren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemFragezeichen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAufNeueVersionPrüfen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemChangeLogNeuerungenAnsehen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemHilfedateiAufrufen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemFernwartungStarten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemProtokollordnerÖffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAnregungenProblemeMelden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabelUhrzeit As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblToolStripStatusAnmeldestatuslabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusAmpelGrün As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusAmpelGelb As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusAmpelRot As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblToolStripStatusAnmeldestatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblToolStripStatusBPversion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblToolStripStatusLizenzende As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblToolStripSWProgrammversion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CMDToolStripDropDownShopOeffnen As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents lblStatus_SCSWProgrammversion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripMenuItemAbgleichen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_Uhrzeit As System.Windows.Forms.Timer
    Friend WithEvents cmdDiag As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItemStatistik As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemLizenzordnerÖffnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDBSyncEinleiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemMaximaleProtokollierung As System.Windows.Forms.ToolStripMenuItem

End Class
