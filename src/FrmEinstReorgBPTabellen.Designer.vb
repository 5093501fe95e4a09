<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstReorgBPTabellen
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
        Me.lstTabellen = New ListBox()
        Me.lblInfo = New Label()
        Me.DGVFelder = New DataGridView()
        Me.DGVIndizes = New DataGridView()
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
        Me.lblHeadline.Text = "büro+ Tabellen"
        Me.lstTabellen.Location = New Point(0, 41)
        Me.lstTabellen.Name = "lstTabellen"
        Me.lstTabellen.Size = New Size(180, 386)
        Me.lstTabellen.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        Me.lstTabellen.Sorted = True
        Me.lblInfo.Location = New Point(186, 44)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New Size(550, 18)
        Me.DGVFelder.Location = New Point(186, 64)
        Me.DGVFelder.Name = "DGVFelder"
        Me.DGVFelder.Size = New Size(553, 230)
        Me.DGVFelder.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.DGVFelder.ReadOnly = True
        Me.DGVFelder.AllowUserToAddRows = False
        Me.DGVIndizes.Location = New Point(186, 298)
        Me.DGVIndizes.Name = "DGVIndizes"
        Me.DGVIndizes.Size = New Size(553, 129)
        Me.DGVIndizes.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.DGVIndizes.ReadOnly = True
        Me.DGVIndizes.AllowUserToAddRows = False
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.LightSteelBlue
        Me.ClientSize = New Size(739, 427)
        Me.Controls.Add(Me.DGVIndizes)
        Me.Controls.Add(Me.DGVFelder)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lstTabellen)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgBPTabellen"
        Me.Text = "büro+ Tabellen"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lstTabellen As ListBox
    Friend WithEvents lblInfo As Label
    Friend WithEvents DGVFelder As DataGridView
    Friend WithEvents DGVIndizes As DataGridView
End Class
