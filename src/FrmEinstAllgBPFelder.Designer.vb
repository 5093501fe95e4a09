<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEinstAllgBPFelder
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
        Me.cmdEinlesen = New PureComponents.EntrySet.Controls.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.DGVBPFelder = New System.Windows.Forms.DataGridView()
        Me.PanelOben.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(722, 41)
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Text = "büro+ Felder"
        '
        'lblHinweis
        '
        Me.lblHinweis.Location = New System.Drawing.Point(16, 50)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(560, 44)
        Me.lblHinweis.Text = "Die Felder der büro+ Tabellen Adressen, Anschriften, Ansprechpartner, Vorgang und VorgangPosition werden in eine interne Tabelle eingelesen. Die Feldzuweisungen lesen sie von dort (schneller). Nach einer Änderung der Felder im büro+ neu einlesen."
        '
        'cmdEinlesen
        '
        Me.cmdEinlesen.Location = New System.Drawing.Point(590, 50)
        Me.cmdEinlesen.Name = "cmdEinlesen"
        Me.cmdEinlesen.Size = New System.Drawing.Size(120, 25)
        Me.cmdEinlesen.Text = "Felder einlesen"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(16, 98)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(694, 34)
        '
        'DGVBPFelder
        '
        Me.DGVBPFelder.Location = New System.Drawing.Point(0, 136)
        Me.DGVBPFelder.Name = "DGVBPFelder"
        Me.DGVBPFelder.Size = New System.Drawing.Size(722, 371)
        Me.DGVBPFelder.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.DGVBPFelder.AllowUserToAddRows = False
        Me.DGVBPFelder.AllowUserToDeleteRows = False
        Me.DGVBPFelder.ReadOnly = True
        '
        'FrmEinstAllgBPFelder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(722, 507)
        Me.Controls.Add(Me.DGVBPFelder)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdEinlesen)
        Me.Controls.Add(Me.lblHinweis)
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstAllgBPFelder"
        Me.Text = "büro+ Felder"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents lblHeadline As System.Windows.Forms.Label
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents cmdEinlesen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents DGVBPFelder As System.Windows.Forms.DataGridView
End Class
