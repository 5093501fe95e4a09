<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDiagnose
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDiagnose))
        Me.cmdDeleteswarticles = New System.Windows.Forms.Button()
        Me.cmdDelete_s_categories = New System.Windows.Forms.Button()
        Me.cmdDeleteDubletten = New System.Windows.Forms.Button()
        Me.cmdDeleteVorgang = New System.Windows.Forms.Button()
        Me.cmdDBSync = New System.Windows.Forms.Button()
        Me.cmdBPArtKatID_Delete = New System.Windows.Forms.Button()
        Me.cmdBPArtID_Delete = New System.Windows.Forms.Button()
        Me.cmdBPHstAdrID_Delete = New System.Windows.Forms.Button()
        Me.cmdDeleteSuppliers_SyncTab = New System.Windows.Forms.Button()
        Me.cmdDeleteAllRight = New System.Windows.Forms.Button()
        Me.lblHinweis = New System.Windows.Forms.Label()
        Me.cmdEXIT = New System.Windows.Forms.Button()
        Me.PBarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.cmdBPAdrDelete = New System.Windows.Forms.Button()
        Me.cmdShopadresseloeschen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdDeleteswarticles
        '
        Me.cmdDeleteswarticles.Location = New System.Drawing.Point(238, 241)
        Me.cmdDeleteswarticles.Name = "cmdDeleteswarticles"
        Me.cmdDeleteswarticles.Size = New System.Drawing.Size(186, 36)
        Me.cmdDeleteswarticles.TabIndex = 0
        Me.cmdDeleteswarticles.Text = "Artikel im Shop löschen"
        Me.cmdDeleteswarticles.UseVisualStyleBackColor = True
        '
        'cmdDelete_s_categories
        '
        Me.cmdDelete_s_categories.Location = New System.Drawing.Point(237, 161)
        Me.cmdDelete_s_categories.Name = "cmdDelete_s_categories"
        Me.cmdDelete_s_categories.Size = New System.Drawing.Size(186, 32)
        Me.cmdDelete_s_categories.TabIndex = 1
        Me.cmdDelete_s_categories.Text = "Artikelkategorien im Shop löschen"
        Me.cmdDelete_s_categories.UseVisualStyleBackColor = True
        '
        'cmdDeleteDubletten
        '
        Me.cmdDeleteDubletten.Enabled = False
        Me.cmdDeleteDubletten.Location = New System.Drawing.Point(14, 161)
        Me.cmdDeleteDubletten.Name = "cmdDeleteDubletten"
        Me.cmdDeleteDubletten.Size = New System.Drawing.Size(154, 32)
        Me.cmdDeleteDubletten.TabIndex = 2
        Me.cmdDeleteDubletten.Text = "Dubletten löschen"
        Me.cmdDeleteDubletten.UseVisualStyleBackColor = True
        '
        'cmdDeleteVorgang
        '
        Me.cmdDeleteVorgang.Location = New System.Drawing.Point(14, 322)
        Me.cmdDeleteVorgang.Name = "cmdDeleteVorgang"
        Me.cmdDeleteVorgang.Size = New System.Drawing.Size(154, 36)
        Me.cmdDeleteVorgang.TabIndex = 3
        Me.cmdDeleteVorgang.Text = "Vorgang löschen"
        Me.cmdDeleteVorgang.UseVisualStyleBackColor = True
        '
        'cmdDBSync
        '
        Me.cmdDBSync.Location = New System.Drawing.Point(124, 115)
        Me.cmdDBSync.Name = "cmdDBSync"
        Me.cmdDBSync.Size = New System.Drawing.Size(184, 31)
        Me.cmdDBSync.TabIndex = 4
        Me.cmdDBSync.Text = "DBSync neu machen"
        Me.cmdDBSync.UseVisualStyleBackColor = True
        '
        'cmdBPArtKatID_Delete
        '
        Me.cmdBPArtKatID_Delete.Enabled = False
        Me.cmdBPArtKatID_Delete.Location = New System.Drawing.Point(237, 360)
        Me.cmdBPArtKatID_Delete.Name = "cmdBPArtKatID_Delete"
        Me.cmdBPArtKatID_Delete.Size = New System.Drawing.Size(186, 35)
        Me.cmdBPArtKatID_Delete.TabIndex = 5
        Me.cmdBPArtKatID_Delete.Text = "BP ArtikelKategorie ID löschen"
        Me.cmdBPArtKatID_Delete.UseVisualStyleBackColor = True
        '
        'cmdBPArtID_Delete
        '
        Me.cmdBPArtID_Delete.Enabled = False
        Me.cmdBPArtID_Delete.Location = New System.Drawing.Point(237, 401)
        Me.cmdBPArtID_Delete.Name = "cmdBPArtID_Delete"
        Me.cmdBPArtID_Delete.Size = New System.Drawing.Size(187, 33)
        Me.cmdBPArtID_Delete.TabIndex = 6
        Me.cmdBPArtID_Delete.Text = "BP Artikel ID löschen"
        Me.cmdBPArtID_Delete.UseVisualStyleBackColor = True
        '
        'cmdBPHstAdrID_Delete
        '
        Me.cmdBPHstAdrID_Delete.Enabled = False
        Me.cmdBPHstAdrID_Delete.Location = New System.Drawing.Point(237, 441)
        Me.cmdBPHstAdrID_Delete.Name = "cmdBPHstAdrID_Delete"
        Me.cmdBPHstAdrID_Delete.Size = New System.Drawing.Size(187, 33)
        Me.cmdBPHstAdrID_Delete.TabIndex = 8
        Me.cmdBPHstAdrID_Delete.Text = "BP Hersteller ID löschen"
        Me.cmdBPHstAdrID_Delete.UseVisualStyleBackColor = True
        '
        'cmdDeleteSuppliers_SyncTab
        '
        Me.cmdDeleteSuppliers_SyncTab.Location = New System.Drawing.Point(237, 200)
        Me.cmdDeleteSuppliers_SyncTab.Name = "cmdDeleteSuppliers_SyncTab"
        Me.cmdDeleteSuppliers_SyncTab.Size = New System.Drawing.Size(186, 35)
        Me.cmdDeleteSuppliers_SyncTab.TabIndex = 7
        Me.cmdDeleteSuppliers_SyncTab.Text = "Hersteller in Zwischentabelle löschen"
        Me.cmdDeleteSuppliers_SyncTab.UseVisualStyleBackColor = True
        '
        'cmdDeleteAllRight
        '
        Me.cmdDeleteAllRight.Enabled = False
        Me.cmdDeleteAllRight.Location = New System.Drawing.Point(238, 59)
        Me.cmdDeleteAllRight.Name = "cmdDeleteAllRight"
        Me.cmdDeleteAllRight.Size = New System.Drawing.Size(186, 32)
        Me.cmdDeleteAllRight.TabIndex = 10
        Me.cmdDeleteAllRight.Text = "alles rechte Seite"
        Me.cmdDeleteAllRight.UseVisualStyleBackColor = True
        '
        'lblHinweis
        '
        Me.lblHinweis.AutoSize = True
        Me.lblHinweis.BackColor = System.Drawing.Color.White
        Me.lblHinweis.Location = New System.Drawing.Point(12, 9)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(339, 13)
        Me.lblHinweis.TabIndex = 11
        Me.lblHinweis.Text = "Achtung - hiermit löscht man Daten - entweder im büro+ oder im Shop !"
        '
        'cmdEXIT
        '
        Me.cmdEXIT.Location = New System.Drawing.Point(382, 8)
        Me.cmdEXIT.Name = "cmdEXIT"
        Me.cmdEXIT.Size = New System.Drawing.Size(67, 31)
        Me.cmdEXIT.TabIndex = 12
        Me.cmdEXIT.Text = "E&xit"
        Me.cmdEXIT.UseVisualStyleBackColor = True
        '
        'PBarFortschritt
        '
        Me.PBarFortschritt.Location = New System.Drawing.Point(12, 25)
        Me.PBarFortschritt.Name = "PBarFortschritt"
        Me.PBarFortschritt.Size = New System.Drawing.Size(339, 14)
        Me.PBarFortschritt.TabIndex = 13
        Me.PBarFortschritt.Visible = False
        '
        'cmdBPAdrDelete
        '
        Me.cmdBPAdrDelete.Location = New System.Drawing.Point(14, 282)
        Me.cmdBPAdrDelete.Name = "cmdBPAdrDelete"
        Me.cmdBPAdrDelete.Size = New System.Drawing.Size(154, 34)
        Me.cmdBPAdrDelete.TabIndex = 14
        Me.cmdBPAdrDelete.Text = "BPAdr löschen"
        Me.cmdBPAdrDelete.UseVisualStyleBackColor = True
        '
        'cmdShopadresseloeschen
        '
        Me.cmdShopadresseloeschen.Location = New System.Drawing.Point(14, 399)
        Me.cmdShopadresseloeschen.Name = "cmdShopadresseloeschen"
        Me.cmdShopadresseloeschen.Size = New System.Drawing.Size(154, 35)
        Me.cmdShopadresseloeschen.TabIndex = 15
        Me.cmdShopadresseloeschen.Text = "Shopadr löschen"
        Me.cmdShopadresseloeschen.UseVisualStyleBackColor = True
        '
        'frmDiagnose
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(461, 503)
        Me.Controls.Add(Me.cmdShopadresseloeschen)
        Me.Controls.Add(Me.cmdBPAdrDelete)
        Me.Controls.Add(Me.PBarFortschritt)
        Me.Controls.Add(Me.cmdEXIT)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.cmdDeleteAllRight)
        Me.Controls.Add(Me.cmdBPHstAdrID_Delete)
        Me.Controls.Add(Me.cmdDeleteSuppliers_SyncTab)
        Me.Controls.Add(Me.cmdBPArtID_Delete)
        Me.Controls.Add(Me.cmdBPArtKatID_Delete)
        Me.Controls.Add(Me.cmdDBSync)
        Me.Controls.Add(Me.cmdDeleteVorgang)
        Me.Controls.Add(Me.cmdDeleteDubletten)
        Me.Controls.Add(Me.cmdDelete_s_categories)
        Me.Controls.Add(Me.cmdDeleteswarticles)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDiagnose"
        Me.Text = "Diagnose"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdDeleteswarticles As System.Windows.Forms.Button
    Friend WithEvents cmdDelete_s_categories As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteDubletten As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteVorgang As System.Windows.Forms.Button
    Friend WithEvents cmdDBSync As System.Windows.Forms.Button
    Friend WithEvents cmdBPArtKatID_Delete As System.Windows.Forms.Button
    Friend WithEvents cmdBPArtID_Delete As System.Windows.Forms.Button
    Friend WithEvents cmdBPHstAdrID_Delete As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteSuppliers_SyncTab As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteAllRight As System.Windows.Forms.Button
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents cmdEXIT As System.Windows.Forms.Button
    Friend WithEvents PBarFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdBPAdrDelete As System.Windows.Forms.Button
    Friend WithEvents cmdShopadresseloeschen As System.Windows.Forms.Button
End Class
