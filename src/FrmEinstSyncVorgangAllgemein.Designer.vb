<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstSyncVorgangAllgemein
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
        Me.PanelOben = New Panel()
        Me.lblHeadline = New Label()
        Me.lblBPVPOSelFeld_WSHOPID = New Label()
        Me.ComboBPVPOSelFeld_WSHOPID = New ComboBox()
        Me.txtBPVPOSelFeld_WSHOPID = New TextBox()
        Me.chkVorgangBuchen = New PureComponents.EntrySet.Controls.CheckBox()
        Me.chkVorgangCheckUserMailAdress = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblZahlartLastschriftMandat = New Label()
        Me.txtZahlartLastschriftMandat = New TextBox()
        Me.GroupBezahlstatus = New GroupBox()
        Me.chkNoSyncBezahlstatus = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblBezahlstatusVorgangartArchiv = New Label()
        Me.ComboBezahlstatusVorgangartArchiv = New ComboBox()
        Me.txtBezahlstatusVorgangartArchiv = New TextBox()
        Me.lblUhrzeit_Bezahlstatus = New Label()
        Me.ComboUhrzeit_Bezahlstatus_von = New ComboBox()
        Me.ComboUhrzeit_Bezahlstatus_bis = New ComboBox()
        Me.lblTriggerBezahlStatusBedingung = New Label()
        Me.txtTriggerBezahlStatusBedingung = New TextBox()
        Me.PanelOben.SuspendLayout()
        Me.GroupBezahlstatus.SuspendLayout()
        Me.SuspendLayout()
        Me.PanelOben.BackColor = Color.FromArgb(192, 255, 255)
        Me.PanelOben.Dock = DockStyle.Top
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New Size(722, 41)
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Text = "Allgemeine Vorgangseinstellungen"
        Me.lblBPVPOSelFeld_WSHOPID.Location = New Point(16, 50)
        Me.lblBPVPOSelFeld_WSHOPID.Name = "lblBPVPOSelFeld_WSHOPID"
        Me.lblBPVPOSelFeld_WSHOPID.Size = New Size(600, 18)
        Me.lblBPVPOSelFeld_WSHOPID.Text = "Selektionsfeld der Vorgangposition, in dem die Shopware ID der Bestellposition steht"
        Me.ComboBPVPOSelFeld_WSHOPID.Location = New Point(16, 70)
        Me.ComboBPVPOSelFeld_WSHOPID.Name = "ComboBPVPOSelFeld_WSHOPID"
        Me.ComboBPVPOSelFeld_WSHOPID.Size = New Size(387, 21)
        Me.ComboBPVPOSelFeld_WSHOPID.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBPVPOSelFeld_WSHOPID.Tag = "indirekt"
        Me.txtBPVPOSelFeld_WSHOPID.Location = New Point(409, 70)
        Me.txtBPVPOSelFeld_WSHOPID.Name = "txtBPVPOSelFeld_WSHOPID"
        Me.txtBPVPOSelFeld_WSHOPID.Size = New Size(77, 20)
        Me.txtBPVPOSelFeld_WSHOPID.Visible = False
        Me.chkVorgangBuchen.Location = New Point(16, 100)
        Me.chkVorgangBuchen.Name = "chkVorgangBuchen"
        Me.chkVorgangBuchen.Size = New Size(600, 20)
        Me.chkVorgangBuchen.Text = "angelegte Vorgänge im büro+ buchen"
        Me.chkVorgangCheckUserMailAdress.Location = New Point(16, 124)
        Me.chkVorgangCheckUserMailAdress.Name = "chkVorgangCheckUserMailAdress"
        Me.chkVorgangCheckUserMailAdress.Size = New Size(600, 20)
        Me.chkVorgangCheckUserMailAdress.Text = "Mailadresse des Shopkunden mit den Ansprechpartnern im büro+ abgleichen"
        Me.lblZahlartLastschriftMandat.Location = New Point(16, 152)
        Me.lblZahlartLastschriftMandat.Name = "lblZahlartLastschriftMandat"
        Me.lblZahlartLastschriftMandat.Size = New Size(430, 18)
        Me.lblZahlartLastschriftMandat.Text = "Shopware Zahlart-ID(s) der Lastschrift mit SEPA-Mandat (mit Komma getrennt, leer = 2)"
        Me.txtZahlartLastschriftMandat.Location = New Point(452, 150)
        Me.txtZahlartLastschriftMandat.Name = "txtZahlartLastschriftMandat"
        Me.txtZahlartLastschriftMandat.Size = New Size(100, 20)
        Me.GroupBezahlstatus.Location = New Point(16, 185)
        Me.GroupBezahlstatus.Name = "GroupBezahlstatus"
        Me.GroupBezahlstatus.Size = New Size(600, 190)
        Me.GroupBezahlstatus.Text = "Bezahlstatus"
        Me.chkNoSyncBezahlstatus.Location = New Point(10, 20)
        Me.chkNoSyncBezahlstatus.Name = "chkNoSyncBezahlstatus"
        Me.chkNoSyncBezahlstatus.Size = New Size(580, 20)
        Me.chkNoSyncBezahlstatus.Text = "Bezahlstatus beim Bestellabgleich nicht prüfen"
        Me.lblBezahlstatusVorgangartArchiv.Location = New Point(10, 48)
        Me.lblBezahlstatusVorgangartArchiv.Name = "lblBezahlstatusVorgangartArchiv"
        Me.lblBezahlstatusVorgangartArchiv.Size = New Size(250, 18)
        Me.lblBezahlstatusVorgangartArchiv.Text = "Vorgangart im Archiv (Vorgabe 70)"
        Me.ComboBezahlstatusVorgangartArchiv.Location = New Point(266, 45)
        Me.ComboBezahlstatusVorgangartArchiv.Name = "ComboBezahlstatusVorgangartArchiv"
        Me.ComboBezahlstatusVorgangartArchiv.Size = New Size(240, 21)
        Me.ComboBezahlstatusVorgangartArchiv.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBezahlstatusVorgangartArchiv.Tag = "indirekt"
        Me.txtBezahlstatusVorgangartArchiv.Location = New Point(512, 45)
        Me.txtBezahlstatusVorgangartArchiv.Name = "txtBezahlstatusVorgangartArchiv"
        Me.txtBezahlstatusVorgangartArchiv.Size = New Size(60, 20)
        Me.txtBezahlstatusVorgangartArchiv.Visible = False
        Me.lblUhrzeit_Bezahlstatus.Location = New Point(10, 78)
        Me.lblUhrzeit_Bezahlstatus.Name = "lblUhrzeit_Bezahlstatus"
        Me.lblUhrzeit_Bezahlstatus.Size = New Size(250, 18)
        Me.lblUhrzeit_Bezahlstatus.Text = "prüfen von / bis (Stunde, jeweils einschließlich)"
        Me.ComboUhrzeit_Bezahlstatus_von.Location = New Point(266, 75)
        Me.ComboUhrzeit_Bezahlstatus_von.Name = "ComboUhrzeit_Bezahlstatus_von"
        Me.ComboUhrzeit_Bezahlstatus_von.Size = New Size(50, 21)
        Me.ComboUhrzeit_Bezahlstatus_bis.Location = New Point(326, 75)
        Me.ComboUhrzeit_Bezahlstatus_bis.Name = "ComboUhrzeit_Bezahlstatus_bis"
        Me.ComboUhrzeit_Bezahlstatus_bis.Size = New Size(50, 21)
        Me.lblTriggerBezahlStatusBedingung.Location = New Point(10, 106)
        Me.lblTriggerBezahlStatusBedingung.Name = "lblTriggerBezahlStatusBedingung"
        Me.lblTriggerBezahlStatusBedingung.Size = New Size(580, 18)
        Me.lblTriggerBezahlStatusBedingung.Text = "Mail zur Änderung des Bezahlstatus senden: TRUE, FALSE oder Formel (Variablen VORGANGARCHIV.*)"
        Me.txtTriggerBezahlStatusBedingung.Location = New Point(10, 126)
        Me.txtTriggerBezahlStatusBedingung.Name = "txtTriggerBezahlStatusBedingung"
        Me.txtTriggerBezahlStatusBedingung.Size = New Size(580, 54)
        Me.txtTriggerBezahlStatusBedingung.Multiline = True
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.LightSteelBlue
        Me.ClientSize = New Size(722, 507)
        Me.GroupBezahlstatus.Controls.Add(Me.txtTriggerBezahlStatusBedingung)
        Me.GroupBezahlstatus.Controls.Add(Me.lblTriggerBezahlStatusBedingung)
        Me.GroupBezahlstatus.Controls.Add(Me.ComboUhrzeit_Bezahlstatus_bis)
        Me.GroupBezahlstatus.Controls.Add(Me.ComboUhrzeit_Bezahlstatus_von)
        Me.GroupBezahlstatus.Controls.Add(Me.lblUhrzeit_Bezahlstatus)
        Me.GroupBezahlstatus.Controls.Add(Me.txtBezahlstatusVorgangartArchiv)
        Me.GroupBezahlstatus.Controls.Add(Me.ComboBezahlstatusVorgangartArchiv)
        Me.GroupBezahlstatus.Controls.Add(Me.lblBezahlstatusVorgangartArchiv)
        Me.GroupBezahlstatus.Controls.Add(Me.chkNoSyncBezahlstatus)
        Me.Controls.Add(Me.GroupBezahlstatus)
        Me.Controls.Add(Me.txtZahlartLastschriftMandat)
        Me.Controls.Add(Me.lblZahlartLastschriftMandat)
        Me.Controls.Add(Me.chkVorgangCheckUserMailAdress)
        Me.Controls.Add(Me.chkVorgangBuchen)
        Me.Controls.Add(Me.txtBPVPOSelFeld_WSHOPID)
        Me.Controls.Add(Me.ComboBPVPOSelFeld_WSHOPID)
        Me.Controls.Add(Me.lblBPVPOSelFeld_WSHOPID)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncVorgangAllgemein"
        Me.Text = "Allgemeine Vorgangseinstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.GroupBezahlstatus.ResumeLayout(False)
        Me.GroupBezahlstatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblBPVPOSelFeld_WSHOPID As Label
    Friend WithEvents ComboBPVPOSelFeld_WSHOPID As ComboBox
    Friend WithEvents txtBPVPOSelFeld_WSHOPID As TextBox
    Friend WithEvents chkVorgangBuchen As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents chkVorgangCheckUserMailAdress As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblZahlartLastschriftMandat As Label
    Friend WithEvents txtZahlartLastschriftMandat As TextBox
    Friend WithEvents GroupBezahlstatus As GroupBox
    Friend WithEvents chkNoSyncBezahlstatus As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblBezahlstatusVorgangartArchiv As Label
    Friend WithEvents ComboBezahlstatusVorgangartArchiv As ComboBox
    Friend WithEvents txtBezahlstatusVorgangartArchiv As TextBox
    Friend WithEvents lblUhrzeit_Bezahlstatus As Label
    Friend WithEvents ComboUhrzeit_Bezahlstatus_von As ComboBox
    Friend WithEvents ComboUhrzeit_Bezahlstatus_bis As ComboBox
    Friend WithEvents lblTriggerBezahlStatusBedingung As Label
    Friend WithEvents txtTriggerBezahlStatusBedingung As TextBox
End Class
