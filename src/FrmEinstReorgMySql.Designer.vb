<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEinstReorgMySql
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.lblHeadline = New System.Windows.Forms.Label()
        Me.PanelSQLFreischaltung = New System.Windows.Forms.Panel()
        Me.txtSQL = New System.Windows.Forms.TextBox()
        Me.cmdAusfuehren = New System.Windows.Forms.Button()
        Me.lblErgebnis = New System.Windows.Forms.Label()
        Me.DGVErgebnis = New System.Windows.Forms.DataGridView()
        Me.PanelOben.SuspendLayout()
        Me.PanelSQLFreischaltung.SuspendLayout()
        CType(Me.DGVErgebnis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelOben.Controls.Add(Me.lblHeadline)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(739, 41)
        '
        'lblHeadline
        '
        Me.lblHeadline.AutoSize = True
        Me.lblHeadline.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeadline.Location = New System.Drawing.Point(12, 9)
        Me.lblHeadline.Name = "lblHeadline"
        Me.lblHeadline.Text = "MySQL Abfrage (Shop-Datenbank)"
        '
        'PanelSQLFreischaltung
        '
        Me.PanelSQLFreischaltung.BackColor = System.Drawing.Color.LightPink
        Me.PanelSQLFreischaltung.Controls.Add(Me.txtSQL)
        Me.PanelSQLFreischaltung.Controls.Add(Me.cmdAusfuehren)
        Me.PanelSQLFreischaltung.Controls.Add(Me.lblErgebnis)
        Me.PanelSQLFreischaltung.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSQLFreischaltung.Name = "PanelSQLFreischaltung"
        Me.PanelSQLFreischaltung.Size = New System.Drawing.Size(739, 150)
        '
        'txtSQL
        '
        Me.txtSQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSQL.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.txtSQL.Location = New System.Drawing.Point(12, 8)
        Me.txtSQL.Multiline = True
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSQL.Size = New System.Drawing.Size(715, 100)
        Me.txtSQL.TabIndex = 0
        '
        'cmdAusfuehren
        '
        Me.cmdAusfuehren.Location = New System.Drawing.Point(12, 116)
        Me.cmdAusfuehren.Name = "cmdAusfuehren"
        Me.cmdAusfuehren.Size = New System.Drawing.Size(120, 24)
        Me.cmdAusfuehren.TabIndex = 1
        Me.cmdAusfuehren.Text = "SQL &ausführen"
        '
        'lblErgebnis
        '
        Me.lblErgebnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblErgebnis.Location = New System.Drawing.Point(140, 116)
        Me.lblErgebnis.Name = "lblErgebnis"
        Me.lblErgebnis.Size = New System.Drawing.Size(587, 30)
        '
        'DGVErgebnis
        '
        Me.DGVErgebnis.AllowUserToAddRows = False
        Me.DGVErgebnis.AllowUserToDeleteRows = False
        Me.DGVErgebnis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVErgebnis.Name = "DGVErgebnis"
        Me.DGVErgebnis.ReadOnly = True
        Me.DGVErgebnis.TabIndex = 2
        '
        'FrmEinstReorgMySql
        '
        Me.ClientSize = New System.Drawing.Size(739, 500)
        Me.Controls.Add(Me.DGVErgebnis)
        Me.Controls.Add(Me.PanelSQLFreischaltung)
        Me.Controls.Add(Me.PanelOben)
        Me.Name = "FrmEinstReorgMySql"
        Me.Text = "FrmEinstReorgMySql"
        Me.PanelOben.ResumeLayout(False)
        Me.PanelOben.PerformLayout()
        Me.PanelSQLFreischaltung.ResumeLayout(False)
        Me.PanelSQLFreischaltung.PerformLayout()
        CType(Me.DGVErgebnis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelOben As Panel
    Friend WithEvents lblHeadline As Label
    Friend WithEvents PanelSQLFreischaltung As Panel
    Friend WithEvents txtSQL As TextBox
    Friend WithEvents cmdAusfuehren As Button
    Friend WithEvents lblErgebnis As Label
    Friend WithEvents DGVErgebnis As DataGridView
End Class
