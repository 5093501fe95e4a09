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
        Me.PanelOben = New Panel()
        Me.lblHeadline = New Label()
        Me.lblHinweis = New Label()
        Me.cmdEinlesen = New PureComponents.EntrySet.Controls.Button()
        Me.lblStatus = New Label()
        Me.DGVBPFelder = New DataGridView()
        Me.PanelOben.SuspendLayout()
        Me.SuspendLayout()
        Me.PanelOben.BackColor = Color.FromArgb(192, 255, 255)
        Me.PanelOben.Dock = DockStyle.Top
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New Size(722, 41)
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Text = "büro+ Felder"
        Me.lblHinweis.Location = New Point(16, 50)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New Size(560, 44)
        Me.lblHinweis.Text = "Die Felder der büro+ Tabellen Adressen, Anschriften, Ansprechpartner, Vorgang und VorgangPosition werden in eine interne Tabelle eingelesen. Die Feldzuweisungen lesen sie von dort (schneller). Nach einer Änderung der Felder im büro+ neu einlesen."
        Me.cmdEinlesen.Location = New Point(590, 50)
        Me.cmdEinlesen.Name = "cmdEinlesen"
        Me.cmdEinlesen.Size = New Size(120, 25)
        Me.cmdEinlesen.Text = "Felder einlesen"
        Me.lblStatus.Location = New Point(16, 98)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New Size(694, 34)
        Me.DGVBPFelder.Location = New Point(0, 136)
        Me.DGVBPFelder.Name = "DGVBPFelder"
        Me.DGVBPFelder.Size = New Size(722, 371)
        Me.DGVBPFelder.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.DGVBPFelder.AllowUserToAddRows = False
        Me.DGVBPFelder.AllowUserToDeleteRows = False
        Me.DGVBPFelder.ReadOnly = True
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = Color.LightSteelBlue
        Me.ClientSize = New Size(722, 507)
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

    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents lblHinweis As Label
    Friend WithEvents cmdEinlesen As PureComponents.EntrySet.Controls.Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents DGVBPFelder As DataGridView
End Class
