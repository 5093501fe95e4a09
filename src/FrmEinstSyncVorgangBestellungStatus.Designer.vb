<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstSyncVorgangBestellungStatus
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
        Me.lblUhrzeit_Bestellstatus = New Label()
        Me.ComboUhrzeit_Bestellstatus_von = New ComboBox()
        Me.ComboUhrzeit_Bestellstatus_bis = New ComboBox()
        Me.lblBSTSTAT_IN_ATTR = New Label()
        Me.ComboBSTSTAT_IN_ATTR = New ComboBox()
        Me.chkBezahlstatusStorniertsetzen = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblAblaufbestellstatus = New Label()
        Me.DGVAblaufBestellstatus = New DataGridView()
        Me.PanelOben.SuspendLayout()
        Me.SuspendLayout()
        Me.PanelOben.BackColor = Color.FromArgb(192, 255, 255)
        Me.PanelOben.Dock = DockStyle.Top
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New Size(722, 41)
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Text = "Bestellstatus"
        Me.lblUhrzeit_Bestellstatus.Location = New Point(16, 50)
        Me.lblUhrzeit_Bestellstatus.Name = "lblUhrzeit_Bestellstatus"
        Me.lblUhrzeit_Bestellstatus.Size = New Size(260, 18)
        Me.lblUhrzeit_Bestellstatus.Text = "prüfen von / bis (Stunde, jeweils einschließlich)"
        Me.ComboUhrzeit_Bestellstatus_von.Location = New Point(282, 47)
        Me.ComboUhrzeit_Bestellstatus_von.Name = "ComboUhrzeit_Bestellstatus_von"
        Me.ComboUhrzeit_Bestellstatus_von.Size = New Size(50, 21)
        Me.ComboUhrzeit_Bestellstatus_bis.Location = New Point(342, 47)
        Me.ComboUhrzeit_Bestellstatus_bis.Name = "ComboUhrzeit_Bestellstatus_bis"
        Me.ComboUhrzeit_Bestellstatus_bis.Size = New Size(50, 21)
        Me.lblBSTSTAT_IN_ATTR.Location = New Point(16, 78)
        Me.lblBSTSTAT_IN_ATTR.Name = "lblBSTSTAT_IN_ATTR"
        Me.lblBSTSTAT_IN_ATTR.Size = New Size(260, 18)
        Me.lblBSTSTAT_IN_ATTR.Text = "Belegnummer des Archivvorgangs in s_order_attributes"
        Me.ComboBSTSTAT_IN_ATTR.Location = New Point(282, 75)
        Me.ComboBSTSTAT_IN_ATTR.Name = "ComboBSTSTAT_IN_ATTR"
        Me.ComboBSTSTAT_IN_ATTR.Size = New Size(240, 21)
        Me.chkBezahlstatusStorniertsetzen.Location = New Point(16, 102)
        Me.chkBezahlstatusStorniertsetzen.Name = "chkBezahlstatusStorniertsetzen"
        Me.chkBezahlstatusStorniertsetzen.Size = New Size(600, 20)
        Me.chkBezahlstatusStorniertsetzen.Text = "bei stornierten Bestellungen auch den Bezahlstatus auf storniert setzen"
        Me.lblAblaufbestellstatus.Location = New Point(16, 128)
        Me.lblAblaufbestellstatus.Name = "lblAblaufbestellstatus"
        Me.lblAblaufbestellstatus.Size = New Size(690, 30)
        Me.lblAblaufbestellstatus.Text = "Regeln je Shop-Bestellstatus (in der Reihenfolge von Pos): Vorgangarten (V = Vorgang, VA = Archiv, OR = alternativ), Kennzeichen egal/ja/nein, Versand prüfen, Statusmail (TRUE, FALSE oder Formel)"
        Me.DGVAblaufBestellstatus.Location = New Point(0, 160)
        Me.DGVAblaufBestellstatus.Name = "DGVAblaufBestellstatus"
        Me.DGVAblaufBestellstatus.Size = New Size(722, 347)
        Me.DGVAblaufBestellstatus.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.DGVAblaufBestellstatus.AllowUserToAddRows = False
        Me.DGVAblaufBestellstatus.AllowUserToDeleteRows = False
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.LightSteelBlue
        Me.ClientSize = New Size(722, 507)
        Me.Controls.Add(Me.DGVAblaufBestellstatus)
        Me.Controls.Add(Me.lblAblaufbestellstatus)
        Me.Controls.Add(Me.chkBezahlstatusStorniertsetzen)
        Me.Controls.Add(Me.ComboBSTSTAT_IN_ATTR)
        Me.Controls.Add(Me.lblBSTSTAT_IN_ATTR)
        Me.Controls.Add(Me.ComboUhrzeit_Bestellstatus_bis)
        Me.Controls.Add(Me.ComboUhrzeit_Bestellstatus_von)
        Me.Controls.Add(Me.lblUhrzeit_Bestellstatus)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncVorgangBestellungStatus"
        Me.Text = "Bestellstatus"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblUhrzeit_Bestellstatus As Label
    Friend WithEvents ComboUhrzeit_Bestellstatus_von As ComboBox
    Friend WithEvents ComboUhrzeit_Bestellstatus_bis As ComboBox
    Friend WithEvents lblBSTSTAT_IN_ATTR As Label
    Friend WithEvents ComboBSTSTAT_IN_ATTR As ComboBox
    Friend WithEvents chkBezahlstatusStorniertsetzen As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblAblaufbestellstatus As Label
    Friend WithEvents DGVAblaufBestellstatus As DataGridView
End Class
