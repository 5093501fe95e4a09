<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstSyncVorgangVersand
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
        Me.chkVersandstatus_uebermitteln = New PureComponents.EntrySet.Controls.CheckBox()
        Me.lblVersandVorgangartArchiv = New Label()
        Me.ComboVersandVorgangartArchiv = New ComboBox()
        Me.txtVersandVorgangartArchiv = New TextBox()
        Me.lblVersandVorgangart2Archiv = New Label()
        Me.ComboVersandVorgangart2Archiv = New ComboBox()
        Me.txtVersandVorgangart2Archiv = New TextBox()
        Me.lblUhrzeit_Versand = New Label()
        Me.ComboUhrzeit_Versand_von = New ComboBox()
        Me.ComboUhrzeit_Versand_bis = New ComboBox()
        Me.lblVersandarchivBPSelFeld1 = New Label()
        Me.ComboVersandarchivBPSelFeld1 = New ComboBox()
        Me.lblVersandarchivShopAttrFeld1 = New Label()
        Me.ComboVersandarchivShopAttrFeld1 = New ComboBox()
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
        Me.lblHeadline.Text = "Versandstatus"
        Me.chkVersandstatus_uebermitteln.Location = New Point(16, 50)
        Me.chkVersandstatus_uebermitteln.Name = "chkVersandstatus_uebermitteln"
        Me.chkVersandstatus_uebermitteln.Size = New Size(600, 20)
        Me.chkVersandstatus_uebermitteln.Text = "Versandstatus (Paketnummern) beim Bestellabgleich an den Shop übermitteln"
        Me.lblVersandVorgangartArchiv.Location = New Point(16, 83)
        Me.lblVersandVorgangartArchiv.Name = "lblVersandVorgangartArchiv"
        Me.lblVersandVorgangartArchiv.Size = New Size(260, 18)
        Me.lblVersandVorgangartArchiv.Text = "Vorgangart im Archiv, zu der der Versand gesucht wird"
        Me.ComboVersandVorgangartArchiv.Location = New Point(282, 80)
        Me.ComboVersandVorgangartArchiv.Name = "ComboVersandVorgangartArchiv"
        Me.ComboVersandVorgangartArchiv.Size = New Size(240, 21)
        Me.ComboVersandVorgangartArchiv.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboVersandVorgangartArchiv.Tag = "indirekt"
        Me.txtVersandVorgangartArchiv.Location = New Point(528, 80)
        Me.txtVersandVorgangartArchiv.Name = "txtVersandVorgangartArchiv"
        Me.txtVersandVorgangartArchiv.Size = New Size(60, 20)
        Me.txtVersandVorgangartArchiv.Visible = False
        Me.lblVersandVorgangart2Archiv.Location = New Point(16, 111)
        Me.lblVersandVorgangart2Archiv.Name = "lblVersandVorgangart2Archiv"
        Me.lblVersandVorgangart2Archiv.Size = New Size(260, 18)
        Me.lblVersandVorgangart2Archiv.Text = "zweite Vorgangart (wenn die erste keinen Versand hat)"
        Me.ComboVersandVorgangart2Archiv.Location = New Point(282, 108)
        Me.ComboVersandVorgangart2Archiv.Name = "ComboVersandVorgangart2Archiv"
        Me.ComboVersandVorgangart2Archiv.Size = New Size(240, 21)
        Me.ComboVersandVorgangart2Archiv.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboVersandVorgangart2Archiv.Tag = "indirekt"
        Me.txtVersandVorgangart2Archiv.Location = New Point(528, 108)
        Me.txtVersandVorgangart2Archiv.Name = "txtVersandVorgangart2Archiv"
        Me.txtVersandVorgangart2Archiv.Size = New Size(60, 20)
        Me.txtVersandVorgangart2Archiv.Visible = False
        Me.lblUhrzeit_Versand.Location = New Point(16, 139)
        Me.lblUhrzeit_Versand.Name = "lblUhrzeit_Versand"
        Me.lblUhrzeit_Versand.Size = New Size(260, 18)
        Me.lblUhrzeit_Versand.Text = "prüfen von / bis (Stunde, jeweils einschließlich)"
        Me.ComboUhrzeit_Versand_von.Location = New Point(282, 136)
        Me.ComboUhrzeit_Versand_von.Name = "ComboUhrzeit_Versand_von"
        Me.ComboUhrzeit_Versand_von.Size = New Size(50, 21)
        Me.ComboUhrzeit_Versand_bis.Location = New Point(342, 136)
        Me.ComboUhrzeit_Versand_bis.Name = "ComboUhrzeit_Versand_bis"
        Me.ComboUhrzeit_Versand_bis.Size = New Size(50, 21)
        Me.lblVersandarchivBPSelFeld1.Location = New Point(16, 167)
        Me.lblVersandarchivBPSelFeld1.Name = "lblVersandarchivBPSelFeld1"
        Me.lblVersandarchivBPSelFeld1.Size = New Size(260, 18)
        Me.lblVersandarchivBPSelFeld1.Text = "Feld des Versandarchivs ..."
        Me.ComboVersandarchivBPSelFeld1.Location = New Point(282, 164)
        Me.ComboVersandarchivBPSelFeld1.Name = "ComboVersandarchivBPSelFeld1"
        Me.ComboVersandarchivBPSelFeld1.Size = New Size(240, 21)
        Me.lblVersandarchivShopAttrFeld1.Location = New Point(16, 195)
        Me.lblVersandarchivShopAttrFeld1.Name = "lblVersandarchivShopAttrFeld1"
        Me.lblVersandarchivShopAttrFeld1.Size = New Size(260, 18)
        Me.lblVersandarchivShopAttrFeld1.Text = "... in dieses Feld von s_order_attributes schreiben"
        Me.ComboVersandarchivShopAttrFeld1.Location = New Point(282, 192)
        Me.ComboVersandarchivShopAttrFeld1.Name = "ComboVersandarchivShopAttrFeld1"
        Me.ComboVersandarchivShopAttrFeld1.Size = New Size(240, 21)
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.LightSteelBlue
        Me.ClientSize = New Size(722, 507)
        Me.Controls.Add(Me.ComboVersandarchivShopAttrFeld1)
        Me.Controls.Add(Me.lblVersandarchivShopAttrFeld1)
        Me.Controls.Add(Me.ComboVersandarchivBPSelFeld1)
        Me.Controls.Add(Me.lblVersandarchivBPSelFeld1)
        Me.Controls.Add(Me.ComboUhrzeit_Versand_bis)
        Me.Controls.Add(Me.ComboUhrzeit_Versand_von)
        Me.Controls.Add(Me.lblUhrzeit_Versand)
        Me.Controls.Add(Me.txtVersandVorgangart2Archiv)
        Me.Controls.Add(Me.ComboVersandVorgangart2Archiv)
        Me.Controls.Add(Me.lblVersandVorgangart2Archiv)
        Me.Controls.Add(Me.txtVersandVorgangartArchiv)
        Me.Controls.Add(Me.ComboVersandVorgangartArchiv)
        Me.Controls.Add(Me.lblVersandVorgangartArchiv)
        Me.Controls.Add(Me.chkVersandstatus_uebermitteln)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncVorgangVersand"
        Me.Text = "Versandstatus"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents chkVersandstatus_uebermitteln As PureComponents.EntrySet.Controls.CheckBox
    Friend WithEvents lblVersandVorgangartArchiv As Label
    Friend WithEvents ComboVersandVorgangartArchiv As ComboBox
    Friend WithEvents txtVersandVorgangartArchiv As TextBox
    Friend WithEvents lblVersandVorgangart2Archiv As Label
    Friend WithEvents ComboVersandVorgangart2Archiv As ComboBox
    Friend WithEvents txtVersandVorgangart2Archiv As TextBox
    Friend WithEvents lblUhrzeit_Versand As Label
    Friend WithEvents ComboUhrzeit_Versand_von As ComboBox
    Friend WithEvents ComboUhrzeit_Versand_bis As ComboBox
    Friend WithEvents lblVersandarchivBPSelFeld1 As Label
    Friend WithEvents ComboVersandarchivBPSelFeld1 As ComboBox
    Friend WithEvents lblVersandarchivShopAttrFeld1 As Label
    Friend WithEvents ComboVersandarchivShopAttrFeld1 As ComboBox
End Class
