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
        Me.PanelOben = New Panel()
        Me.lblHeadline = New Label()
        Me.lblHinweis = New Label()
        Me.lblTabelle = New Label()
        Me.ComboTabelle = New ComboBox()
        Me.lblAnzahlDatensätze = New Label()
        Me.ComboAnzahlDatensätze = New ComboBox()
        Me.cmdTestStart = New PureComponents.EntrySet.Controls.Button()
        Me.PBarFortschritt = New ProgressBar()
        Me.txtAblauf = New TextBox()
        Me.PanelOben.SuspendLayout()
        Me.SuspendLayout()
        Me.PanelOben.BackColor = Color.FromArgb(192, 255, 255)
        Me.PanelOben.Dock = DockStyle.Top
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New Size(739, 41)
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Text = "büro+ Speedtest"
        Me.lblHinweis.Location = New Point(16, 50)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New Size(700, 30)
        Me.lblHinweis.Text = "Aus der gewählten büro+ Tabelle werden die ersten x Datensätze mit allen Feldern gelesen; die benötigte Zeit wird angezeigt."
        Me.lblTabelle.Location = New Point(16, 88)
        Me.lblTabelle.Name = "lblTabelle"
        Me.lblTabelle.Size = New Size(120, 18)
        Me.lblTabelle.Text = "Tabelle"
        Me.ComboTabelle.Location = New Point(140, 85)
        Me.ComboTabelle.Name = "ComboTabelle"
        Me.ComboTabelle.Size = New Size(180, 21)
        Me.ComboTabelle.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboTabelle.Sorted = True
        Me.lblAnzahlDatensätze.Location = New Point(16, 114)
        Me.lblAnzahlDatensätze.Name = "lblAnzahlDatensätze"
        Me.lblAnzahlDatensätze.Size = New Size(120, 18)
        Me.lblAnzahlDatensätze.Text = "Anzahl Testdatensätze"
        Me.ComboAnzahlDatensätze.Location = New Point(140, 111)
        Me.ComboAnzahlDatensätze.Name = "ComboAnzahlDatensätze"
        Me.ComboAnzahlDatensätze.Size = New Size(80, 21)
        Me.ComboAnzahlDatensätze.Text = "500"
        Me.cmdTestStart.Location = New Point(340, 85)
        Me.cmdTestStart.Name = "cmdTestStart"
        Me.cmdTestStart.Size = New Size(120, 25)
        Me.cmdTestStart.Text = "&Test starten"
        Me.PBarFortschritt.Location = New Point(16, 140)
        Me.PBarFortschritt.Name = "PBarFortschritt"
        Me.PBarFortschritt.Size = New Size(700, 16)
        Me.PBarFortschritt.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.txtAblauf.Location = New Point(16, 162)
        Me.txtAblauf.Name = "txtAblauf"
        Me.txtAblauf.Size = New Size(700, 250)
        Me.txtAblauf.Multiline = True
        Me.txtAblauf.ReadOnly = True
        Me.txtAblauf.ScrollBars = ScrollBars.Vertical
        Me.txtAblauf.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.LightSteelBlue
        Me.ClientSize = New Size(739, 427)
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

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblHinweis As Label
    Friend WithEvents lblTabelle As Label
    Friend WithEvents ComboTabelle As ComboBox
    Friend WithEvents lblAnzahlDatensätze As Label
    Friend WithEvents ComboAnzahlDatensätze As ComboBox
    Friend WithEvents cmdTestStart As PureComponents.EntrySet.Controls.Button
    Friend WithEvents PBarFortschritt As ProgressBar
    Friend WithEvents txtAblauf As TextBox
End Class
