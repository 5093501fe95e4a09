<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstReorgBPSpeedtest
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
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblHinweis = New System.Windows.Forms.Label()
        Me.lblTabelle = New System.Windows.Forms.Label()
        Me.ComboTabelle = New System.Windows.Forms.ComboBox()
        Me.lblAnzahlDatensätze = New System.Windows.Forms.Label()
        Me.ComboAnzahlDatensätze = New System.Windows.Forms.ComboBox()
        Me.cmdTestStart = New PureComponents.EntrySet.Controls.Button()
        Me.PBarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.txtAblauf = New System.Windows.Forms.TextBox()
        Me.PanelOben.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(739, 41)
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Text = "büro+ Speedtest"
        '
        'lblHinweis
        '
        Me.lblHinweis.Location = New System.Drawing.Point(16, 50)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(700, 30)
        Me.lblHinweis.Text = "Aus der gewählten büro+ Tabelle werden die ersten x Datensätze mit allen Feldern gelesen; die benötigte Zeit wird angezeigt."
        '
        'lblTabelle
        '
        Me.lblTabelle.Location = New System.Drawing.Point(16, 88)
        Me.lblTabelle.Name = "lblTabelle"
        Me.lblTabelle.Size = New System.Drawing.Size(120, 18)
        Me.lblTabelle.Text = "Tabelle"
        '
        'ComboTabelle
        '
        Me.ComboTabelle.Location = New System.Drawing.Point(140, 85)
        Me.ComboTabelle.Name = "ComboTabelle"
        Me.ComboTabelle.Size = New System.Drawing.Size(180, 21)
        Me.ComboTabelle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTabelle.Sorted = True
        '
        'lblAnzahlDatensätze
        '
        Me.lblAnzahlDatensätze.Location = New System.Drawing.Point(16, 114)
        Me.lblAnzahlDatensätze.Name = "lblAnzahlDatensätze"
        Me.lblAnzahlDatensätze.Size = New System.Drawing.Size(120, 18)
        Me.lblAnzahlDatensätze.Text = "Anzahl Testdatensätze"
        '
        'ComboAnzahlDatensätze
        '
        Me.ComboAnzahlDatensätze.Location = New System.Drawing.Point(140, 111)
        Me.ComboAnzahlDatensätze.Name = "ComboAnzahlDatensätze"
        Me.ComboAnzahlDatensätze.Size = New System.Drawing.Size(80, 21)
        Me.ComboAnzahlDatensätze.Text = "500"
        '
        'cmdTestStart
        '
        Me.cmdTestStart.Location = New System.Drawing.Point(340, 85)
        Me.cmdTestStart.Name = "cmdTestStart"
        Me.cmdTestStart.Size = New System.Drawing.Size(120, 25)
        Me.cmdTestStart.Text = "&Test starten"
        '
        'PBarFortschritt
        '
        Me.PBarFortschritt.Location = New System.Drawing.Point(16, 140)
        Me.PBarFortschritt.Name = "PBarFortschritt"
        Me.PBarFortschritt.Size = New System.Drawing.Size(700, 16)
        Me.PBarFortschritt.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        '
        'txtAblauf
        '
        Me.txtAblauf.Location = New System.Drawing.Point(16, 162)
        Me.txtAblauf.Name = "txtAblauf"
        Me.txtAblauf.Size = New System.Drawing.Size(700, 250)
        Me.txtAblauf.Multiline = True
        Me.txtAblauf.ReadOnly = True
        Me.txtAblauf.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAblauf.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        '
        'FrmEinstReorgBPSpeedtest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(739, 427)
        Me.Controls.Add(Me.txtAblauf)
        Me.Controls.Add(Me.PBarFortschritt)
        Me.Controls.Add(Me.cmdTestStart)
        Me.Controls.Add(Me.ComboAnzahlDatensätze)
        Me.Controls.Add(Me.lblAnzahlDatensätze)
        Me.Controls.Add(Me.ComboTabelle)
        Me.Controls.Add(Me.lblTabelle)
        Me.Controls.Add(Me.lblHinweis)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgBPSpeedtest"
        Me.Text = "büro+ Speedtest"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents lblTabelle As System.Windows.Forms.Label
    Friend WithEvents ComboTabelle As System.Windows.Forms.ComboBox
    Friend WithEvents lblAnzahlDatensätze As System.Windows.Forms.Label
    Friend WithEvents ComboAnzahlDatensätze As System.Windows.Forms.ComboBox
    Friend WithEvents cmdTestStart As PureComponents.EntrySet.Controls.Button
    Friend WithEvents PBarFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents txtAblauf As System.Windows.Forms.TextBox
End Class
