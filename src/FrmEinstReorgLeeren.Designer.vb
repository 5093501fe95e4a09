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
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lblHinweis = New System.Windows.Forms.Label()
        Me.lstIDs = New System.Windows.Forms.CheckedListBox()
        Me.cmdLeeren = New PureComponents.EntrySet.Controls.Button()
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
        Me.lblHeadline.Text = "ID's leeren"
        '
        'lblHinweis
        '
        Me.lblHinweis.Location = New System.Drawing.Point(16, 50)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(700, 44)
        Me.lblHinweis.Text = "Die im büro+ hinterlegten Shopware IDs der gewählten Tabellen werden gelöscht (z.B. nach einem Wechsel des Shops). Beim Artikel wird zusätzlich der Datenbankabgleich zurückgesetzt, damit die Artikel über die Artikelnummer neu zugeordnet werden."
        '
        'lstIDs
        '
        Me.lstIDs.Location = New System.Drawing.Point(16, 100)
        Me.lstIDs.Name = "lstIDs"
        Me.lstIDs.Size = New System.Drawing.Size(400, 100)
        Me.lstIDs.CheckOnClick = True
        '
        'cmdLeeren
        '
        Me.cmdLeeren.Location = New System.Drawing.Point(430, 100)
        Me.cmdLeeren.Name = "cmdLeeren"
        Me.cmdLeeren.Size = New System.Drawing.Size(120, 25)
        Me.cmdLeeren.Text = "IDs leeren"
        '
        'txtAblauf
        '
        Me.txtAblauf.Location = New System.Drawing.Point(16, 210)
        Me.txtAblauf.Name = "txtAblauf"
        Me.txtAblauf.Size = New System.Drawing.Size(700, 200)
        Me.txtAblauf.Multiline = True
        Me.txtAblauf.ReadOnly = True
        Me.txtAblauf.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAblauf.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        '
        'FrmEinstReorgLeeren
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(739, 427)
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

    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents lstIDs As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdLeeren As PureComponents.EntrySet.Controls.Button
    Friend WithEvents txtAblauf As System.Windows.Forms.TextBox
End Class
