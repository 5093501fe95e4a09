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
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.lstTabellen = New System.Windows.Forms.ListBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.DGVFelder = New System.Windows.Forms.DataGridView()
        Me.DGVIndizes = New System.Windows.Forms.DataGridView()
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
        Me.lblHeadline.Text = "büro+ Tabellen"
        '
        'lstTabellen
        '
        Me.lstTabellen.Location = New System.Drawing.Point(0, 41)
        Me.lstTabellen.Name = "lstTabellen"
        Me.lstTabellen.Size = New System.Drawing.Size(180, 386)
        Me.lstTabellen.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.lstTabellen.Sorted = True
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(186, 44)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(550, 18)
        '
        'DGVFelder
        '
        Me.DGVFelder.Location = New System.Drawing.Point(186, 64)
        Me.DGVFelder.Name = "DGVFelder"
        Me.DGVFelder.Size = New System.Drawing.Size(553, 230)
        Me.DGVFelder.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.DGVFelder.ReadOnly = True
        Me.DGVFelder.AllowUserToAddRows = False
        '
        'DGVIndizes
        '
        Me.DGVIndizes.Location = New System.Drawing.Point(186, 298)
        Me.DGVIndizes.Name = "DGVIndizes"
        Me.DGVIndizes.Size = New System.Drawing.Size(553, 129)
        Me.DGVIndizes.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.DGVIndizes.ReadOnly = True
        Me.DGVIndizes.AllowUserToAddRows = False
        '
        'FrmEinstReorgBPTabellen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(739, 427)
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

    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lstTabellen As System.Windows.Forms.ListBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents DGVFelder As System.Windows.Forms.DataGridView
    Friend WithEvents DGVIndizes As System.Windows.Forms.DataGridView
End Class
