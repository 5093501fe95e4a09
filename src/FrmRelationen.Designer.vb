<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelationen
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
        Me.DGVRelationen = New System.Windows.Forms.DataGridView()
        CType(Me.DGVRelationen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVRelationen
        '
        Me.DGVRelationen.AllowUserToAddRows = False
        Me.DGVRelationen.AllowUserToDeleteRows = False
        Me.DGVRelationen.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGVRelationen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVRelationen.Name = "DGVRelationen"
        Me.DGVRelationen.ReadOnly = True
        Me.DGVRelationen.RowHeadersVisible = False
        Me.DGVRelationen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'FrmRelationen
        '
        Me.ClientSize = New System.Drawing.Size(480, 360)
        Me.Controls.Add(Me.DGVRelationen)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRelationen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Relationen"
        Me.TopMost = True
        CType(Me.DGVRelationen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGVRelationen As DataGridView
End Class
