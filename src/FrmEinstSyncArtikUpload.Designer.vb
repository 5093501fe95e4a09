<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstSyncArtikUpload
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanelOben = New Panel()
        Me.ComboBPVorschauDemoArtikNr = New ComboBox()
        Me.cmdCheckAllForErrors = New PureComponents.EntrySet.Controls.Button()
        Me.lblPossibleValues = New Label()
        Me.cmdLoadDefaultLayout = New PureComponents.EntrySet.Controls.CommandButton()
        Me.cmdFeldListeAktualisieren = New PureComponents.EntrySet.Controls.Button()
        Me.cmdAssistent = New PureComponents.EntrySet.Controls.Button()
        Me.lblFeldbeschreibung = New Label()
        Me.lblZielTabelle = New Label()
        Me.lblFeldTyp = New Label()
        Me.lblFeldname = New Label()
        Me.lblID = New Label()
        Me.lblBPVorschauDemoArtikNr = New PureComponents.EntrySet.Controls.Label()
        Me.DGVFelder = New PureComponents.EntrySet.Lists.LightGrid()
        Me.lblVorschau = New PureComponents.EntrySet.Controls.Label()
        Me.chkFeldNoUpdate = New PureComponents.EntrySet.Controls.CheckBox()
        Me.txtFeldzuweisung = New TextBox()
        Me.chkHTML = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkHTML_Schriftart = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkinaktiv = New PureComponents.EntrySet.Controls.CheckBox()
        Me.txtVorgabe = New PureComponents.EntrySet.Controls.EditBox()
        Me.chkGesperrt = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblPlausibilitätsprüfung = New PureComponents.EntrySet.Controls.Label()
        Me.cmdVorgabeClose = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVorgabe = New PureComponents.EntrySet.Controls.Button()
        Me.cmdLL_FX = New PureComponents.EntrySet.Controls.Button()
        Me.cmdVorgabeUebernehmen = New PureComponents.EntrySet.Controls.Button()
        Me.ControlHighlight = New PureComponents.EntrySet.Controls.ControlHighlight()
        Me.Timer_VorschauDemoNr = New Timer(Me.components)
        Me.PanelOben.SuspendLayout()
        Me.SuspendLayout()
        Me.PanelOben.BackColor = Color.FromArgb(192, 255, 255)
        Me.PanelOben.Controls.Add(Me.ComboBPVorschauDemoArtikNr)
        Me.PanelOben.Controls.Add(Me.cmdCheckAllForErrors)
        Me.PanelOben.Controls.Add(Me.lblPossibleValues)
        Me.PanelOben.Controls.Add(Me.cmdLoadDefaultLayout)
        Me.PanelOben.Controls.Add(Me.cmdFeldListeAktualisieren)
        Me.PanelOben.Controls.Add(Me.cmdAssistent)
        Me.PanelOben.Controls.Add(Me.lblFeldbeschreibung)
        Me.PanelOben.Controls.Add(Me.lblZielTabelle)
        Me.PanelOben.Controls.Add(Me.lblFeldTyp)
        Me.PanelOben.Controls.Add(Me.lblFeldname)
        Me.PanelOben.Controls.Add(Me.lblID)
        Me.PanelOben.Controls.Add(Me.lblBPVorschauDemoArtikNr)
        Me.PanelOben.Dock = DockStyle.Top
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New Size(745, 41)
        Me.ComboBPVorschauDemoArtikNr.DropDownWidth = 400
        Me.ComboBPVorschauDemoArtikNr.Location = New Point(216, 9)
        Me.ComboBPVorschauDemoArtikNr.Name = "ComboBPVorschauDemoArtikNr"
        Me.ComboBPVorschauDemoArtikNr.Size = New Size(180, 21)
        Me.ComboBPVorschauDemoArtikNr.Sorted = True
        Me.cmdCheckAllForErrors.Image = My.Resources.Resources.magnifier
        Me.cmdCheckAllForErrors.Location = New Point(44, 8)
        Me.cmdCheckAllForErrors.Name = "cmdCheckAllForErrors"
        Me.cmdCheckAllForErrors.Size = New Size(23, 23)
        Me.lblPossibleValues.Location = New Point(481, 21)
        Me.lblPossibleValues.Name = "lblPossibleValues"
        Me.lblPossibleValues.Size = New Size(78, 13)
        Me.cmdLoadDefaultLayout.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.cmdLoadDefaultLayout.Items.Add(New PureComponents.EntrySet.Controls.CommandButtonItem With {.Text = "1 Zeile"})
        Me.cmdLoadDefaultLayout.Items.Add(New PureComponents.EntrySet.Controls.CommandButtonItem With {.Text = "2 Zeilen"})
        Me.cmdLoadDefaultLayout.Location = New Point(656, 11)
        Me.cmdLoadDefaultLayout.Name = "cmdLoadDefaultLayout"
        Me.cmdLoadDefaultLayout.Size = New Size(62, 19)
        Me.cmdLoadDefaultLayout.Text = "1 Zeile"
        Me.cmdFeldListeAktualisieren.Image = My.Resources.Resources.arrow_refresh_small
        Me.cmdFeldListeAktualisieren.Location = New Point(15, 8)
        Me.cmdFeldListeAktualisieren.Name = "cmdFeldListeAktualisieren"
        Me.cmdFeldListeAktualisieren.Size = New Size(23, 23)
        Me.cmdAssistent.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.cmdAssistent.Image = My.Resources.Resources.Wizard
        Me.cmdAssistent.Location = New Point(612, 8)
        Me.cmdAssistent.Name = "cmdAssistent"
        Me.cmdAssistent.Size = New Size(38, 23)
        Me.lblFeldbeschreibung.Location = New Point(469, 8)
        Me.lblFeldbeschreibung.Name = "lblFeldbeschreibung"
        Me.lblFeldbeschreibung.Size = New Size(91, 13)
        Me.lblZielTabelle.Location = New Point(566, 8)
        Me.lblZielTabelle.Name = "lblZielTabelle"
        Me.lblZielTabelle.Size = New Size(42, 13)
        Me.lblFeldTyp.Location = New Point(596, 21)
        Me.lblFeldTyp.Name = "lblFeldTyp"
        Me.lblFeldTyp.Size = New Size(45, 13)
        Me.lblFeldname.AutoSize = True
        Me.lblFeldname.Location = New Point(402, 15)
        Me.lblFeldname.Name = "lblFeldname"
        Me.lblFeldname.Text = "Feldname"
        Me.lblID.Location = New Point(623, 8)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New Size(18, 13)
        Me.lblID.Text = "ID"
        Me.lblBPVorschauDemoArtikNr.BackColor = Color.Transparent
        Me.lblBPVorschauDemoArtikNr.Location = New Point(78, 11)
        Me.lblBPVorschauDemoArtikNr.Name = "lblBPVorschauDemoArtikNr"
        Me.lblBPVorschauDemoArtikNr.Size = New Size(132, 17)
        Me.lblBPVorschauDemoArtikNr.Text = "ArtNr für Vorschaudaten"
        Me.DGVFelder.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.DGVFelder.HeaderText = "Feldzuweisungen für Artikelupload"
        Me.DGVFelder.Location = New Point(0, 38)
        Me.DGVFelder.Name = "DGVFelder"
        Me.DGVFelder.Size = New Size(742, 319)
        Me.DGVFelder.TabIndex = 1
        Me.lblVorschau.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.lblVorschau.Location = New Point(187, 433)
        Me.lblVorschau.Name = "lblVorschau"
        Me.lblVorschau.Size = New Size(531, 48)
        Me.lblVorschau.Text = "Vorschau"
        Me.chkFeldNoUpdate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.chkFeldNoUpdate.Location = New Point(12, 389)
        Me.chkFeldNoUpdate.Name = "chkFeldNoUpdate"
        Me.chkFeldNoUpdate.Size = New Size(160, 20)
        Me.chkFeldNoUpdate.Text = "nicht aktualisieren"
        Me.chkHTML.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.chkHTML.Location = New Point(12, 415)
        Me.chkHTML.Name = "chkHTML"
        Me.chkHTML.Size = New Size(160, 20)
        Me.chkHTML.Text = "als HTML übertragen"
        Me.chkHTML_Schriftart.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.chkHTML_Schriftart.Location = New Point(12, 441)
        Me.chkHTML_Schriftart.Name = "chkHTML_Schriftart"
        Me.chkHTML_Schriftart.Size = New Size(160, 20)
        Me.chkHTML_Schriftart.Text = "HTML Schriftart übertragen"
        Me.chkinaktiv.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.chkinaktiv.Location = New Point(12, 363)
        Me.chkinaktiv.Name = "chkinaktiv"
        Me.chkinaktiv.Size = New Size(80, 20)
        Me.chkinaktiv.Text = "Inaktiv?"
        Me.txtFeldzuweisung.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.txtFeldzuweisung.Location = New Point(216, 363)
        Me.txtFeldzuweisung.Multiline = True
        Me.txtFeldzuweisung.Name = "txtFeldzuweisung"
        Me.txtFeldzuweisung.Size = New Size(503, 64)
        Me.txtFeldzuweisung.Tag = "indirekt"
        Me.txtVorgabe.BackColor = Color.FromArgb(128, 255, 128)
        Me.txtVorgabe.Location = New Point(100, 72)
        Me.txtVorgabe.Multiline = True
        Me.txtVorgabe.Name = "txtVorgabe"
        Me.txtVorgabe.Size = New Size(450, 145)
        Me.txtVorgabe.Visible = False
        Me.chkGesperrt.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.chkGesperrt.Location = New Point(12, 467)
        Me.chkGesperrt.Name = "chkGesperrt"
        Me.chkGesperrt.Size = New Size(706, 20)
        Me.chkGesperrt.Text = "Gesperrt - Die Eingabe einer anderen Zuweisung ist bei diesem Feld nicht möglich"
        Me.chkGesperrt.Visible = False
        Me.lblPlausibilitätsprüfung.BackColor = Color.FromArgb(255, 192, 192)
        Me.lblPlausibilitätsprüfung.Location = New Point(472, 199)
        Me.lblPlausibilitätsprüfung.Name = "lblPlausibilitätsprüfung"
        Me.lblPlausibilitätsprüfung.Size = New Size(220, 50)
        Me.lblPlausibilitätsprüfung.Visible = False
        Me.cmdVorgabeClose.Image = My.Resources.Resources.abbruch_klein
        Me.cmdVorgabeClose.Location = New Point(569, 157)
        Me.cmdVorgabeClose.Name = "cmdVorgabeClose"
        Me.cmdVorgabeClose.Size = New Size(20, 20)
        Me.cmdVorgabeClose.Visible = False
        Me.cmdVorgabe.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.cmdVorgabe.Image = My.Resources.Resources.help16
        Me.cmdVorgabe.Location = New Point(100, 366)
        Me.cmdVorgabe.Name = "cmdVorgabe"
        Me.cmdVorgabe.Size = New Size(81, 18)
        Me.cmdVorgabe.Text = "Vorgabe"
        Me.cmdLL_FX.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.cmdLL_FX.Image = My.Resources.Resources.FunctionHS
        Me.cmdLL_FX.Location = New Point(187, 363)
        Me.cmdLL_FX.Name = "cmdLL_FX"
        Me.cmdLL_FX.Size = New Size(23, 64)
        Me.cmdVorgabeUebernehmen.Image = My.Resources.Resources.arrow_down
        Me.cmdVorgabeUebernehmen.Location = New Point(599, 137)
        Me.cmdVorgabeUebernehmen.Name = "cmdVorgabeUebernehmen"
        Me.cmdVorgabeUebernehmen.Size = New Size(20, 40)
        Me.cmdVorgabeUebernehmen.Visible = False
        Me.ControlHighlight.FocusBackColor = Color.Yellow
        Me.ControlHighlight.HostingForm = Me
        Me.Timer_VorschauDemoNr.Interval = 300
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.LightSteelBlue
        Me.ClientSize = New Size(745, 492)
        Me.Controls.Add(Me.cmdVorgabeUebernehmen)
        Me.Controls.Add(Me.lblPlausibilitätsprüfung)
        Me.Controls.Add(Me.chkGesperrt)
        Me.Controls.Add(Me.cmdVorgabeClose)
        Me.Controls.Add(Me.txtVorgabe)
        Me.Controls.Add(Me.cmdVorgabe)
        Me.Controls.Add(Me.chkinaktiv)
        Me.Controls.Add(Me.chkHTML_Schriftart)
        Me.Controls.Add(Me.chkHTML)
        Me.Controls.Add(Me.txtFeldzuweisung)
        Me.Controls.Add(Me.chkFeldNoUpdate)
        Me.Controls.Add(Me.lblVorschau)
        Me.Controls.Add(Me.cmdLL_FX)
        Me.Controls.Add(Me.DGVFelder)
        Me.Controls.Add(Me.PanelOben)
        Me.KeyPreview = True
        Me.Name = "FrmEinstSyncArtikUpload"
        Me.Text = "Artikel Upload Einstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblBPVorschauDemoArtikNr As PureComponents.EntrySet.Controls.Label
    Friend WithEvents DGVFelder As PureComponents.EntrySet.Lists.LightGrid
    Friend WithEvents cmdLL_FX As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblVorschau As PureComponents.EntrySet.Controls.Label
    Friend WithEvents chkFeldNoUpdate As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents txtFeldzuweisung As TextBox
    Friend WithEvents chkHTML_Schriftart As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkHTML As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkinaktiv As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblZielTabelle As Label
    Friend WithEvents lblFeldTyp As Label
    Friend WithEvents lblFeldname As Label
    Friend WithEvents lblID As Label
    Friend WithEvents txtVorgabe As PureComponents.EntrySet.Controls.EditBox
    Friend WithEvents cmdVorgabe As PureComponents.EntrySet.Controls.Button
    Friend WithEvents ControlHighlight As PureComponents.EntrySet.Controls.ControlHighlight
    Friend WithEvents cmdVorgabeClose As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblFeldbeschreibung As Label
    Friend WithEvents cmdFeldListeAktualisieren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdAssistent As PureComponents.EntrySet.Controls.Button
    Friend WithEvents cmdLoadDefaultLayout As PureComponents.EntrySet.Controls.CommandButton
    Friend WithEvents chkGesperrt As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblPossibleValues As Label
    Friend WithEvents lblPlausibilitätsprüfung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents cmdCheckAllForErrors As PureComponents.EntrySet.Controls.Button
    Friend WithEvents Timer_VorschauDemoNr As Timer
    Friend WithEvents cmdVorgabeUebernehmen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents ComboBPVorschauDemoArtikNr As ComboBox
End Class
