<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmShopware5Rest_ApiTest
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
        Me.LblShopadresse = New System.Windows.Forms.Label()
        Me.TxtShopadresse = New System.Windows.Forms.TextBox()
        Me.LblAPIUsername = New System.Windows.Forms.Label()
        Me.TxtAPIUsername = New System.Windows.Forms.TextBox()
        Me.LblAPIPasswortAusProtokoll = New System.Windows.Forms.Label()
        Me.TxtAPIPasswortAusProtokoll = New System.Windows.Forms.TextBox()
        Me.LblAPIPasswort = New System.Windows.Forms.Label()
        Me.TxtAPIPAsswort = New System.Windows.Forms.TextBox()
        Me.CmdDatenHolen = New System.Windows.Forms.Button()
        Me.LblBildNeuanlage = New System.Windows.Forms.Label()
        Me.TxtBildNeuanlage = New System.Windows.Forms.TextBox()
        Me.CmdBildNeuanlage = New System.Windows.Forms.Button()
        Me.RadAuthBasic = New System.Windows.Forms.RadioButton()
        Me.RadAuthDigest = New System.Windows.Forms.RadioButton()
        Me.CmdPictureUpload = New System.Windows.Forms.Button()
        Me.CmdApiAnmeldung = New System.Windows.Forms.Button()
        Me.TxtAusgabeprotokoll = New System.Windows.Forms.TextBox()
        Me.PBoxBildNeuanlage = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdDiag = New System.Windows.Forms.Button()
        Me.LblBildErsetzen = New System.Windows.Forms.Label()
        Me.TxtBildErsetzen = New System.Windows.Forms.TextBox()
        Me.CmdBildErsetzen = New System.Windows.Forms.Button()
        Me.PBoxBildErsetzen = New System.Windows.Forms.PictureBox()
        Me.ChkMaxDiag = New System.Windows.Forms.CheckBox()
        CType(Me.PBoxBildNeuanlage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBoxBildErsetzen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblShopadresse
        '
        Me.LblShopadresse.AutoSize = True
        Me.LblShopadresse.Location = New System.Drawing.Point(152, 15)
        Me.LblShopadresse.Name = "LblShopadresse"
        Me.LblShopadresse.Size = New System.Drawing.Size(69, 13)
        Me.LblShopadresse.TabIndex = 0
        Me.LblShopadresse.Text = "Shopadresse"
        '
        'TxtShopadresse
        '
        Me.TxtShopadresse.Location = New System.Drawing.Point(227, 12)
        Me.TxtShopadresse.Name = "TxtShopadresse"
        Me.TxtShopadresse.Size = New System.Drawing.Size(264, 20)
        Me.TxtShopadresse.TabIndex = 1
        '
        'LblAPIUsername
        '
        Me.LblAPIUsername.AutoSize = True
        Me.LblAPIUsername.Location = New System.Drawing.Point(146, 41)
        Me.LblAPIUsername.Name = "LblAPIUsername"
        Me.LblAPIUsername.Size = New System.Drawing.Size(75, 13)
        Me.LblAPIUsername.TabIndex = 0
        Me.LblAPIUsername.Text = "API Username"
        '
        'TxtAPIUsername
        '
        Me.TxtAPIUsername.Location = New System.Drawing.Point(227, 38)
        Me.TxtAPIUsername.Name = "TxtAPIUsername"
        Me.TxtAPIUsername.Size = New System.Drawing.Size(264, 20)
        Me.TxtAPIUsername.TabIndex = 1
        Me.TxtAPIUsername.Text = "AllerexAPI"
        '
        'LblAPIPasswortAusProtokoll
        '
        Me.LblAPIPasswortAusProtokoll.AutoSize = True
        Me.LblAPIPasswortAusProtokoll.Location = New System.Drawing.Point(12, 67)
        Me.LblAPIPasswortAusProtokoll.Name = "LblAPIPasswortAusProtokoll"
        Me.LblAPIPasswortAusProtokoll.Size = New System.Drawing.Size(209, 13)
        Me.LblAPIPasswortAusProtokoll.TabIndex = 0
        Me.LblAPIPasswortAusProtokoll.Text = "API Kennwort (aus Protokoll, verschlüsselt)"
        '
        'TxtAPIPasswortAusProtokoll
        '
        Me.TxtAPIPasswortAusProtokoll.Location = New System.Drawing.Point(227, 64)
        Me.TxtAPIPasswortAusProtokoll.Name = "TxtAPIPasswortAusProtokoll"
        Me.TxtAPIPasswortAusProtokoll.Size = New System.Drawing.Size(531, 20)
        Me.TxtAPIPasswortAusProtokoll.TabIndex = 1
        '
        'LblAPIPasswort
        '
        Me.LblAPIPasswort.AutoSize = True
        Me.LblAPIPasswort.Location = New System.Drawing.Point(35, 93)
        Me.LblAPIPasswort.Name = "LblAPIPasswort"
        Me.LblAPIPasswort.Size = New System.Drawing.Size(186, 13)
        Me.LblAPIPasswort.TabIndex = 0
        Me.LblAPIPasswort.Text = "Alternativ: API Kennwort entschlüsselt"
        '
        'TxtAPIPAsswort
        '
        Me.TxtAPIPAsswort.Location = New System.Drawing.Point(227, 90)
        Me.TxtAPIPAsswort.Name = "TxtAPIPAsswort"
        Me.TxtAPIPAsswort.Size = New System.Drawing.Size(264, 20)
        Me.TxtAPIPAsswort.TabIndex = 1
        '
        'CmdDatenHolen
        '
        Me.CmdDatenHolen.Location = New System.Drawing.Point(12, 12)
        Me.CmdDatenHolen.Name = "CmdDatenHolen"
        Me.CmdDatenHolen.Size = New System.Drawing.Size(88, 27)
        Me.CmdDatenHolen.TabIndex = 3
        Me.CmdDatenHolen.Text = "Daten holen..."
        Me.CmdDatenHolen.UseVisualStyleBackColor = True
        '
        'LblBildNeuanlage
        '
        Me.LblBildNeuanlage.AutoSize = True
        Me.LblBildNeuanlage.Location = New System.Drawing.Point(105, 134)
        Me.LblBildNeuanlage.Name = "LblBildNeuanlage"
        Me.LblBildNeuanlage.Size = New System.Drawing.Size(116, 13)
        Me.LblBildNeuanlage.TabIndex = 4
        Me.LblBildNeuanlage.Text = "Musterbild (Neuanlage)"
        '
        'TxtBildNeuanlage
        '
        Me.TxtBildNeuanlage.Location = New System.Drawing.Point(227, 131)
        Me.TxtBildNeuanlage.Name = "TxtBildNeuanlage"
        Me.TxtBildNeuanlage.Size = New System.Drawing.Size(264, 20)
        Me.TxtBildNeuanlage.TabIndex = 5
        '
        'CmdBildNeuanlage
        '
        Me.CmdBildNeuanlage.Location = New System.Drawing.Point(497, 130)
        Me.CmdBildNeuanlage.Name = "CmdBildNeuanlage"
        Me.CmdBildNeuanlage.Size = New System.Drawing.Size(24, 20)
        Me.CmdBildNeuanlage.TabIndex = 6
        Me.CmdBildNeuanlage.Text = "..."
        Me.CmdBildNeuanlage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdBildNeuanlage.UseVisualStyleBackColor = True
        '
        'RadAuthBasic
        '
        Me.RadAuthBasic.AutoSize = True
        Me.RadAuthBasic.Location = New System.Drawing.Point(121, 201)
        Me.RadAuthBasic.Name = "RadAuthBasic"
        Me.RadAuthBasic.Size = New System.Drawing.Size(172, 17)
        Me.RadAuthBasic.TabIndex = 7
        Me.RadAuthBasic.Text = "BasicAuth (ab Shopware 5.3.2)"
        Me.RadAuthBasic.UseVisualStyleBackColor = True
        '
        'RadAuthDigest
        '
        Me.RadAuthDigest.AutoSize = True
        Me.RadAuthDigest.Checked = True
        Me.RadAuthDigest.Location = New System.Drawing.Point(23, 201)
        Me.RadAuthDigest.Name = "RadAuthDigest"
        Me.RadAuthDigest.Size = New System.Drawing.Size(77, 17)
        Me.RadAuthDigest.TabIndex = 7
        Me.RadAuthDigest.TabStop = True
        Me.RadAuthDigest.Text = "DigestAuth"
        Me.RadAuthDigest.UseVisualStyleBackColor = True
        '
        'CmdPictureUpload
        '
        Me.CmdPictureUpload.Location = New System.Drawing.Point(304, 261)
        Me.CmdPictureUpload.Name = "CmdPictureUpload"
        Me.CmdPictureUpload.Size = New System.Drawing.Size(240, 30)
        Me.CmdPictureUpload.TabIndex = 8
        Me.CmdPictureUpload.Text = "2. Bild hochladen und gleich wieder löschen"
        Me.CmdPictureUpload.UseVisualStyleBackColor = True
        '
        'CmdApiAnmeldung
        '
        Me.CmdApiAnmeldung.Location = New System.Drawing.Point(169, 261)
        Me.CmdApiAnmeldung.Name = "CmdApiAnmeldung"
        Me.CmdApiAnmeldung.Size = New System.Drawing.Size(107, 30)
        Me.CmdApiAnmeldung.TabIndex = 8
        Me.CmdApiAnmeldung.Text = "1. API Anmeldung"
        Me.CmdApiAnmeldung.UseVisualStyleBackColor = True
        '
        'TxtAusgabeprotokoll
        '
        Me.TxtAusgabeprotokoll.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAusgabeprotokoll.Location = New System.Drawing.Point(12, 297)
        Me.TxtAusgabeprotokoll.Multiline = True
        Me.TxtAusgabeprotokoll.Name = "TxtAusgabeprotokoll"
        Me.TxtAusgabeprotokoll.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtAusgabeprotokoll.Size = New System.Drawing.Size(746, 77)
        Me.TxtAusgabeprotokoll.TabIndex = 9
        '
        'PBoxBildNeuanlage
        '
        Me.PBoxBildNeuanlage.Location = New System.Drawing.Point(531, 90)
        Me.PBoxBildNeuanlage.Name = "PBoxBildNeuanlage"
        Me.PBoxBildNeuanlage.Size = New System.Drawing.Size(105, 60)
        Me.PBoxBildNeuanlage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBoxBildNeuanlage.TabIndex = 10
        Me.PBoxBildNeuanlage.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 221)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(746, 37)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Hier hat man die Möglichkeit die API Verbindung zu testen. Es wird ein Bild hochg" &
    "eladen und dann gleich wieder gelöscht. Das detaillierte Ergebnis der HTTP Befeh" &
    "le sieht man hier im Protokoll."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdDiag
        '
        Me.CmdDiag.Location = New System.Drawing.Point(620, 269)
        Me.CmdDiag.Name = "CmdDiag"
        Me.CmdDiag.Size = New System.Drawing.Size(111, 22)
        Me.CmdDiag.TabIndex = 12
        Me.CmdDiag.Text = "Diag"
        Me.CmdDiag.UseVisualStyleBackColor = True
        '
        'LblBildErsetzen
        '
        Me.LblBildErsetzen.AutoSize = True
        Me.LblBildErsetzen.Location = New System.Drawing.Point(105, 160)
        Me.LblBildErsetzen.Name = "LblBildErsetzen"
        Me.LblBildErsetzen.Size = New System.Drawing.Size(116, 13)
        Me.LblBildErsetzen.TabIndex = 4
        Me.LblBildErsetzen.Text = "Musterbild (Neuanlage)"
        '
        'TxtBildErsetzen
        '
        Me.TxtBildErsetzen.Location = New System.Drawing.Point(227, 157)
        Me.TxtBildErsetzen.Name = "TxtBildErsetzen"
        Me.TxtBildErsetzen.Size = New System.Drawing.Size(264, 20)
        Me.TxtBildErsetzen.TabIndex = 5
        '
        'CmdBildErsetzen
        '
        Me.CmdBildErsetzen.Location = New System.Drawing.Point(497, 156)
        Me.CmdBildErsetzen.Name = "CmdBildErsetzen"
        Me.CmdBildErsetzen.Size = New System.Drawing.Size(24, 20)
        Me.CmdBildErsetzen.TabIndex = 6
        Me.CmdBildErsetzen.Text = "..."
        Me.CmdBildErsetzen.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdBildErsetzen.UseVisualStyleBackColor = True
        '
        'PBoxBildErsetzen
        '
        Me.PBoxBildErsetzen.Location = New System.Drawing.Point(642, 134)
        Me.PBoxBildErsetzen.Name = "PBoxBildErsetzen"
        Me.PBoxBildErsetzen.Size = New System.Drawing.Size(105, 60)
        Me.PBoxBildErsetzen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBoxBildErsetzen.TabIndex = 10
        Me.PBoxBildErsetzen.TabStop = False
        '
        'ChkMaxDiag
        '
        Me.ChkMaxDiag.AutoSize = True
        Me.ChkMaxDiag.Location = New System.Drawing.Point(549, 16)
        Me.ChkMaxDiag.Name = "ChkMaxDiag"
        Me.ChkMaxDiag.Size = New System.Drawing.Size(154, 17)
        Me.ChkMaxDiag.TabIndex = 13
        Me.ChkMaxDiag.Text = "Max. Diagnose einschalten"
        Me.ChkMaxDiag.UseVisualStyleBackColor = True
        '
        'FrmShopware5Rest_ApiTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.ChkMaxDiag)
        Me.Controls.Add(Me.CmdDiag)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PBoxBildErsetzen)
        Me.Controls.Add(Me.PBoxBildNeuanlage)
        Me.Controls.Add(Me.TxtAusgabeprotokoll)
        Me.Controls.Add(Me.CmdApiAnmeldung)
        Me.Controls.Add(Me.CmdPictureUpload)
        Me.Controls.Add(Me.RadAuthDigest)
        Me.Controls.Add(Me.RadAuthBasic)
        Me.Controls.Add(Me.CmdBildErsetzen)
        Me.Controls.Add(Me.CmdBildNeuanlage)
        Me.Controls.Add(Me.TxtBildErsetzen)
        Me.Controls.Add(Me.LblBildErsetzen)
        Me.Controls.Add(Me.TxtBildNeuanlage)
        Me.Controls.Add(Me.LblBildNeuanlage)
        Me.Controls.Add(Me.CmdDatenHolen)
        Me.Controls.Add(Me.TxtAPIPAsswort)
        Me.Controls.Add(Me.TxtAPIPasswortAusProtokoll)
        Me.Controls.Add(Me.LblAPIPasswort)
        Me.Controls.Add(Me.TxtAPIUsername)
        Me.Controls.Add(Me.LblAPIPasswortAusProtokoll)
        Me.Controls.Add(Me.TxtShopadresse)
        Me.Controls.Add(Me.LblAPIUsername)
        Me.Controls.Add(Me.LblShopadresse)
        Me.Name = "FrmShopware5Rest_ApiTest"
        Me.Text = "FrmShopware5Rest_ApiTest"
        CType(Me.PBoxBildNeuanlage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBoxBildErsetzen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblShopadresse As Label
    Friend WithEvents TxtShopadresse As TextBox
    Friend WithEvents LblAPIUsername As Label
    Friend WithEvents TxtAPIUsername As TextBox
    Friend WithEvents LblAPIPasswortAusProtokoll As Label
    Friend WithEvents TxtAPIPasswortAusProtokoll As TextBox
    Friend WithEvents LblAPIPasswort As Label
    Friend WithEvents TxtAPIPAsswort As TextBox
    Friend WithEvents CmdDatenHolen As Button
    Friend WithEvents LblBildNeuanlage As Label
    Friend WithEvents TxtBildNeuanlage As TextBox
    Friend WithEvents CmdBildNeuanlage As Button
    Friend WithEvents RadAuthBasic As RadioButton
    Friend WithEvents RadAuthDigest As RadioButton
    Friend WithEvents CmdPictureUpload As Button
    Friend WithEvents CmdApiAnmeldung As Button
    Friend WithEvents TxtAusgabeprotokoll As TextBox
    Friend WithEvents PBoxBildNeuanlage As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents CmdDiag As Button
    Friend WithEvents LblBildErsetzen As Label
    Friend WithEvents TxtBildErsetzen As TextBox
    Friend WithEvents CmdBildErsetzen As Button
    Friend WithEvents PBoxBildErsetzen As PictureBox
    Friend WithEvents ChkMaxDiag As CheckBox
End Class
