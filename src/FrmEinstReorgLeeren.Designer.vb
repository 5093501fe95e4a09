<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstReorgLeeren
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
        Me.lstIDs = New CheckedListBox()
        Me.cmdLeeren = New PureComponents.EntrySet.Controls.Button()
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
        Me.lblHeadline.Text = "ID's leeren"
        Me.lblHinweis.Location = New Point(16, 50)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New Size(700, 44)
        Me.lblHinweis.Text = "Die im büro+ hinterlegten Shopware IDs der gewählten Tabellen werden gelöscht (z.B. nach einem Wechsel des Shops). Beim Artikel wird zusätzlich der Datenbankabgleich zurückgesetzt, damit die Artikel über die Artikelnummer neu zugeordnet werden."
        Me.lstIDs.Location = New Point(16, 100)
        Me.lstIDs.Name = "lstIDs"
        Me.lstIDs.Size = New Size(400, 100)
        Me.lstIDs.CheckOnClick = True
        Me.cmdLeeren.Location = New Point(430, 100)
        Me.cmdLeeren.Name = "cmdLeeren"
        Me.cmdLeeren.Size = New Size(120, 25)
        Me.cmdLeeren.Text = "IDs leeren"
        Me.txtAblauf.Location = New Point(16, 210)
        Me.txtAblauf.Name = "txtAblauf"
        Me.txtAblauf.Size = New Size(700, 200)
        Me.txtAblauf.Multiline = True
        Me.txtAblauf.ReadOnly = True
        Me.txtAblauf.ScrollBars = ScrollBars.Vertical
        Me.txtAblauf.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.LightSteelBlue
        Me.ClientSize = New Size(739, 427)
        Me.Controls.Add(Me.txtAblauf)
        Me.Controls.Add(Me.cmdLeeren)
        Me.Controls.Add(Me.lstIDs)
        Me.Controls.Add(Me.lblHinweis)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgLeeren"
        Me.Text = "ID's leeren"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblHinweis As Label
    Friend WithEvents lstIDs As CheckedListBox
    Friend WithEvents cmdLeeren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtAblauf As TextBox
End Class
