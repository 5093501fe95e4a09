<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstSyncArtikAllgemein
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
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.txtBPARTSelFeld_SCSWWSHOPID = New System.Windows.Forms.TextBox()
        Me.chkNoLagerFeldzuweisung = New System.Windows.Forms.CheckBox()
        Me.ComboBPARTSelFeld_SCSWWSHOPID = New System.Windows.Forms.ComboBox()
        Me.chkImageThumbnailAlwaysCreate = New System.Windows.Forms.CheckBox()
        Me.chkImageAlwaysCheckFTPSize = New System.Windows.Forms.CheckBox()
        Me.ChkNoInstockShippingUpload = New System.Windows.Forms.CheckBox()
        Me.GrpBoxBilderFTP = New System.Windows.Forms.GroupBox()
        Me.GrpBoxFeldzuweisungen = New System.Windows.Forms.GroupBox()
        Me.GrpBoxNoInstockShipping = New System.Windows.Forms.GroupBox()
        Me.LblBPARTSelFeld_SCSWWSHOPID = New System.Windows.Forms.Label()
        Me.GrpBoxBilderAPI = New System.Windows.Forms.GroupBox()
        Me.ChkImageAlwaysUpload = New System.Windows.Forms.CheckBox()
        Me.PanelOben.SuspendLayout()
        Me.GrpBoxBilderFTP.SuspendLayout()
        Me.GrpBoxFeldzuweisungen.SuspendLayout()
        Me.GrpBoxNoInstockShipping.SuspendLayout()
        Me.GrpBoxBilderAPI.SuspendLayout()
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
        Me.lblHeadline.Size = New System.Drawing.Size(275, 24)
        Me.lblHeadline.TabIndex = 1
        Me.lblHeadline.Text = "Allgemeine Artikeleinstellungen"
        '
        'txtBPARTSelFeld_SCSWWSHOPID
        '
        Me.txtBPARTSelFeld_SCSWWSHOPID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBPARTSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(409, 73)
        Me.txtBPARTSelFeld_SCSWWSHOPID.Name = "txtBPARTSelFeld_SCSWWSHOPID"
        Me.txtBPARTSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(77, 20)
        Me.txtBPARTSelFeld_SCSWWSHOPID.TabIndex = 2
        '
        'chkNoLagerFeldzuweisung
        '
        Me.chkNoLagerFeldzuweisung.AutoSize = True
        Me.chkNoLagerFeldzuweisung.Location = New System.Drawing.Point(8, 19)
        Me.chkNoLagerFeldzuweisung.Name = "chkNoLagerFeldzuweisung"
        Me.chkNoLagerFeldzuweisung.Size = New System.Drawing.Size(287, 17)
        Me.chkNoLagerFeldzuweisung.TabIndex = 0
        Me.chkNoLagerFeldzuweisung.Text = "Keine individuellen Lager für Feldzuweisung einblenden"
        Me.chkNoLagerFeldzuweisung.UseVisualStyleBackColor = True
        '
        'ComboBPARTSelFeld_SCSWWSHOPID
        '
        Me.ComboBPARTSelFeld_SCSWWSHOPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBPARTSelFeld_SCSWWSHOPID.FormattingEnabled = True
        Me.ComboBPARTSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(16, 72)
        Me.ComboBPARTSelFeld_SCSWWSHOPID.Name = "ComboBPARTSelFeld_SCSWWSHOPID"
        Me.ComboBPARTSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(387, 21)
        Me.ComboBPARTSelFeld_SCSWWSHOPID.TabIndex = 1
        Me.ComboBPARTSelFeld_SCSWWSHOPID.Tag = "indirekt"
        '
        'chkImageThumbnailAlwaysCreate
        '
        Me.chkImageThumbnailAlwaysCreate.AutoSize = True
        Me.chkImageThumbnailAlwaysCreate.Location = New System.Drawing.Point(8, 19)
        Me.chkImageThumbnailAlwaysCreate.Name = "chkImageThumbnailAlwaysCreate"
        Me.chkImageThumbnailAlwaysCreate.Size = New System.Drawing.Size(368, 17)
        Me.chkImageThumbnailAlwaysCreate.TabIndex = 0
        Me.chkImageThumbnailAlwaysCreate.Text = "Thumbnailbilder immer neu erzeugen, auch wenn sie schon im Shop sind"
        Me.chkImageThumbnailAlwaysCreate.UseVisualStyleBackColor = True
        '
        'chkImageAlwaysCheckFTPSize
        '
        Me.chkImageAlwaysCheckFTPSize.AutoSize = True
        Me.chkImageAlwaysCheckFTPSize.Location = New System.Drawing.Point(8, 42)
        Me.chkImageAlwaysCheckFTPSize.Name = "chkImageAlwaysCheckFTPSize"
        Me.chkImageAlwaysCheckFTPSize.Size = New System.Drawing.Size(389, 17)
        Me.chkImageAlwaysCheckFTPSize.TabIndex = 1
        Me.chkImageAlwaysCheckFTPSize.Text = "vor dem Bildupload IMMER per FTP prüfen, ob das Bild schon vorhanden ist."
        Me.chkImageAlwaysCheckFTPSize.UseVisualStyleBackColor = True
        '
        'ChkNoInstockShippingUpload
        '
        Me.ChkNoInstockShippingUpload.AutoSize = True
        Me.ChkNoInstockShippingUpload.Location = New System.Drawing.Point(8, 19)
        Me.ChkNoInstockShippingUpload.Name = "ChkNoInstockShippingUpload"
        Me.ChkNoInstockShippingUpload.Size = New System.Drawing.Size(572, 17)
        Me.ChkNoInstockShippingUpload.TabIndex = 0
        Me.ChkNoInstockShippingUpload.Text = "niemals Lagerbestand und Lieferzeit im Shop aktualisieren (für Webshops, die kein" &
    "en Lagerbestand pflegen sinnvoll)"
        Me.ChkNoInstockShippingUpload.UseVisualStyleBackColor = True
        '
        'GrpBoxBilderFTP
        '
        Me.GrpBoxBilderFTP.Controls.Add(Me.chkImageAlwaysCheckFTPSize)
        Me.GrpBoxBilderFTP.Controls.Add(Me.chkImageThumbnailAlwaysCreate)
        Me.GrpBoxBilderFTP.Location = New System.Drawing.Point(16, 259)
        Me.GrpBoxBilderFTP.Name = "GrpBoxBilderFTP"
        Me.GrpBoxBilderFTP.Size = New System.Drawing.Size(586, 76)
        Me.GrpBoxBilderFTP.TabIndex = 23
        Me.GrpBoxBilderFTP.TabStop = False
        Me.GrpBoxBilderFTP.Text = "Bilder"
        '
        'GrpBoxFeldzuweisungen
        '
        Me.GrpBoxFeldzuweisungen.Controls.Add(Me.chkNoLagerFeldzuweisung)
        Me.GrpBoxFeldzuweisungen.Location = New System.Drawing.Point(16, 99)
        Me.GrpBoxFeldzuweisungen.Name = "GrpBoxFeldzuweisungen"
        Me.GrpBoxFeldzuweisungen.Size = New System.Drawing.Size(586, 51)
        Me.GrpBoxFeldzuweisungen.TabIndex = 24
        Me.GrpBoxFeldzuweisungen.TabStop = False
        Me.GrpBoxFeldzuweisungen.Text = "Feldzuweisung beschleunigen"
        '
        'GrpBoxNoInstockShipping
        '
        Me.GrpBoxNoInstockShipping.Controls.Add(Me.ChkNoInstockShippingUpload)
        Me.GrpBoxNoInstockShipping.Location = New System.Drawing.Point(16, 156)
        Me.GrpBoxNoInstockShipping.Name = "GrpBoxNoInstockShipping"
        Me.GrpBoxNoInstockShipping.Size = New System.Drawing.Size(586, 44)
        Me.GrpBoxNoInstockShipping.TabIndex = 25
        Me.GrpBoxNoInstockShipping.TabStop = False
        Me.GrpBoxNoInstockShipping.Text = "Lagerbestand und Lieferzeit pflegen"
        '
        'LblBPARTSelFeld_SCSWWSHOPID
        '
        Me.LblBPARTSelFeld_SCSWWSHOPID.AutoSize = True
        Me.LblBPARTSelFeld_SCSWWSHOPID.Location = New System.Drawing.Point(13, 56)
        Me.LblBPARTSelFeld_SCSWWSHOPID.Name = "LblBPARTSelFeld_SCSWWSHOPID"
        Me.LblBPARTSelFeld_SCSWWSHOPID.Size = New System.Drawing.Size(336, 13)
        Me.LblBPARTSelFeld_SCSWWSHOPID.TabIndex = 0
        Me.LblBPARTSelFeld_SCSWWSHOPID.Text = "Selektionsfeld des Artikels, in dem die Shopware ArtikelDetailsID steht"
        '
        'GrpBoxBilderAPI
        '
        Me.GrpBoxBilderAPI.Controls.Add(Me.ChkImageAlwaysUpload)
        Me.GrpBoxBilderAPI.Location = New System.Drawing.Point(16, 206)
        Me.GrpBoxBilderAPI.Name = "GrpBoxBilderAPI"
        Me.GrpBoxBilderAPI.Size = New System.Drawing.Size(586, 47)
        Me.GrpBoxBilderAPI.TabIndex = 26
        Me.GrpBoxBilderAPI.TabStop = False
        Me.GrpBoxBilderAPI.Text = "Bilder"
        '
        'ChkImageAlwaysUpload
        '
        Me.ChkImageAlwaysUpload.AutoSize = True
        Me.ChkImageAlwaysUpload.Location = New System.Drawing.Point(8, 19)
        Me.ChkImageAlwaysUpload.Name = "ChkImageAlwaysUpload"
        Me.ChkImageAlwaysUpload.Size = New System.Drawing.Size(504, 17)
        Me.ChkImageAlwaysUpload.TabIndex = 0
        Me.ChkImageAlwaysUpload.Text = "Bilder immer neu hochladen - keine Prüfung, ob schon vorhanden (Thumbnails werden" &
    " immer erzeugt)"
        Me.ChkImageAlwaysUpload.UseVisualStyleBackColor = True
        '
        'FrmEinstSyncArtikAllgemein
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 507)
        Me.Controls.Add(Me.GrpBoxBilderAPI)
        Me.Controls.Add(Me.LblBPARTSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.GrpBoxNoInstockShipping)
        Me.Controls.Add(Me.GrpBoxFeldzuweisungen)
        Me.Controls.Add(Me.GrpBoxBilderFTP)
        Me.Controls.Add(Me.ComboBPARTSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.txtBPARTSelFeld_SCSWWSHOPID)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstSyncArtikAllgemein"
        Me.Text = "Allgemeine Artikeleinstellungen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.GrpBoxBilderFTP.ResumeLayout(False)
        Me.GrpBoxBilderFTP.PerformLayout()
        Me.GrpBoxFeldzuweisungen.ResumeLayout(False)
        Me.GrpBoxFeldzuweisungen.PerformLayout()
        Me.GrpBoxNoInstockShipping.ResumeLayout(False)
        Me.GrpBoxNoInstockShipping.PerformLayout()
        Me.GrpBoxBilderAPI.ResumeLayout(False)
        Me.GrpBoxBilderAPI.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents txtBPARTSelFeld_SCSWWSHOPID As System.Windows.Forms.TextBox
    Friend WithEvents chkNoLagerFeldzuweisung As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBPARTSelFeld_SCSWWSHOPID As System.Windows.Forms.ComboBox
    Friend WithEvents chkImageThumbnailAlwaysCreate As System.Windows.Forms.CheckBox
    Friend WithEvents chkImageAlwaysCheckFTPSize As CheckBox
    Friend WithEvents ChkNoInstockShippingUpload As CheckBox
    Friend WithEvents GrpBoxBilderFTP As GroupBox
    Friend WithEvents GrpBoxFeldzuweisungen As GroupBox
    Friend WithEvents GrpBoxNoInstockShipping As GroupBox
    Friend WithEvents LblBPARTSelFeld_SCSWWSHOPID As Label
    Friend WithEvents GrpBoxBilderAPI As GroupBox
    Friend WithEvents ChkImageAlwaysUpload As CheckBox
End Class
