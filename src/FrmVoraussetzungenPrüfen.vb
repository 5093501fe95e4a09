<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmVoraussetzungenPrüfen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every control through InitializeComponent, so code that touches controls must run
    ''' after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only the two ImageLists were created with components as their container. When
            ' disposing is False, no managed objects are touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally, so the base form releases its handle even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim LabelStyle7 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVoraussetzungenPrüfen))
        Dim LabelStyle8 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Dim LabelStyle9 As PureComponents.EntrySet.Controls.LabelStyle = New PureComponents.EntrySet.Controls.LabelStyle()
        Me.PanelOben = New System.Windows.Forms.Panel()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.lblUeberschrift = New PureComponents.EntrySet.Controls.Label()
        Me.PBoxCS = New System.Windows.Forms.PictureBox()
        Me.lblPrecheck = New PureComponents.EntrySet.Controls.Label()
        Me.lblFreischaltung = New PureComponents.EntrySet.Controls.Label()
        Me.PBAmpel = New System.Windows.Forms.PictureBox()
        Me.cmdAbbruch = New System.Windows.Forms.Button()
        Me.cmdprüfen = New System.Windows.Forms.Button()
        Me.PBarFortschritt = New System.Windows.Forms.ProgressBar()
        Me.DGVBPCheck = New System.Windows.Forms.DataGridView()
        Me.cmdSetPrecheckOK = New System.Windows.Forms.Button()
        Me.BGWPrecheck = New System.ComponentModel.BackgroundWorker()
        Me.ILBPCheck = New System.Windows.Forms.ImageList(Me.components)
        Me.ILAmpel = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelOben.SuspendLayout()
        CType(Me.lblUeberschrift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBoxCS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrecheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFreischaltung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBAmpel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVBPCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelOben
        '
        Me.PanelOben.BackColor = System.Drawing.Color.Transparent
        Me.PanelOben.Controls.Add(Me.CmdExit)
        Me.PanelOben.Controls.Add(Me.lblUeberschrift)
        Me.PanelOben.Controls.Add(Me.PBoxCS)
        Me.PanelOben.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelOben.Location = New System.Drawing.Point(0, 0)
        Me.PanelOben.Name = "PanelOben"
        Me.PanelOben.Size = New System.Drawing.Size(719, 50)
        Me.PanelOben.TabIndex = 1
        '
        'CmdExit
        '
        Me.CmdExit.Image = Global.ObveZo.My.Resources.Resources.Door
        Me.CmdExit.Location = New System.Drawing.Point(12, 5)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(41, 41)
        Me.CmdExit.TabIndex = 26
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'lblUeberschrift
        '
        Me.lblUeberschrift.BackColor = System.Drawing.Color.Transparent
        Me.lblUeberschrift.ForeColor = System.Drawing.Color.Black
        Me.lblUeberschrift.Location = New System.Drawing.Point(59, 6)
        Me.lblUeberschrift.Name = "lblUeberschrift"
        Me.lblUeberschrift.Size = New System.Drawing.Size(221, 41)
        LabelStyle7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUeberschrift.Style = LabelStyle7
        Me.lblUeberschrift.TabIndex = 26
        Me.lblUeberschrift.TabStop = False
        Me.lblUeberschrift.Text = "Voraussetzungen prüfen"
        Me.lblUeberschrift.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PBoxCS
        '
        Me.PBoxCS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBoxCS.Image = CType(resources.GetObject("PBoxCS.Image"), System.Drawing.Image)
        Me.PBoxCS.Location = New System.Drawing.Point(632, 5)
        Me.PBoxCS.Name = "PBoxCS"
        Me.PBoxCS.Size = New System.Drawing.Size(48, 42)
        Me.PBoxCS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PBoxCS.TabIndex = 18
        Me.PBoxCS.TabStop = False
        '
        'lblPrecheck
        '
        Me.lblPrecheck.BackColor = System.Drawing.Color.Transparent
        Me.lblPrecheck.ForeColor = System.Drawing.Color.Black
        Me.lblPrecheck.Location = New System.Drawing.Point(284, 56)
        Me.lblPrecheck.Name = "lblPrecheck"
        Me.lblPrecheck.Size = New System.Drawing.Size(197, 30)
        LabelStyle8.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        LabelStyle8.BorderStyle = PureComponents.EntrySet.BorderStyle.Solid
        LabelStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecheck.Style = LabelStyle8
        Me.lblPrecheck.TabIndex = 24
        Me.lblPrecheck.TabStop = False
        Me.lblPrecheck.Text = "Voraussetzungen prüfen"
        Me.lblPrecheck.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreischaltung
        '
        Me.lblFreischaltung.BackColor = System.Drawing.Color.Transparent
        Me.lblFreischaltung.ForeColor = System.Drawing.Color.Black
        Me.lblFreischaltung.Location = New System.Drawing.Point(487, 56)
        Me.lblFreischaltung.Name = "lblFreischaltung"
        Me.lblFreischaltung.Size = New System.Drawing.Size(193, 30)
        LabelStyle9.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LabelStyle9.BorderStyle = PureComponents.EntrySet.BorderStyle.Solid
        LabelStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFreischaltung.Style = LabelStyle9
        Me.lblFreischaltung.TabIndex = 23
        Me.lblFreischaltung.TabStop = False
        Me.lblFreischaltung.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFreischaltung.Visible = False
        '
        'PBAmpel
        '
        Me.PBAmpel.BackColor = System.Drawing.Color.Transparent
        Me.PBAmpel.Location = New System.Drawing.Point(249, 56)
        Me.PBAmpel.Name = "PBAmpel"
        Me.PBAmpel.Size = New System.Drawing.Size(29, 30)
        Me.PBAmpel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBAmpel.TabIndex = 21
        Me.PBAmpel.TabStop = False
        '
        'cmdAbbruch
        '
        Me.cmdAbbruch.Image = Global.ObveZo.My.Resources.Resources.CancelButton16
        Me.cmdAbbruch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAbbruch.Location = New System.Drawing.Point(84, 56)
        Me.cmdAbbruch.Name = "cmdAbbruch"
        Me.cmdAbbruch.Size = New System.Drawing.Size(80, 30)
        Me.cmdAbbruch.TabIndex = 20
        Me.cmdAbbruch.Text = "Abbruch"
        Me.cmdAbbruch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAbbruch.UseVisualStyleBackColor = True
        '
        'cmdprüfen
        '
        Me.cmdprüfen.Image = Global.ObveZo.My.Resources.Resources.OKButton16
        Me.cmdprüfen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdprüfen.Location = New System.Drawing.Point(12, 56)
        Me.cmdprüfen.Name = "cmdprüfen"
        Me.cmdprüfen.Size = New System.Drawing.Size(66, 30)
        Me.cmdprüfen.TabIndex = 19
        Me.cmdprüfen.Text = "Prüfen"
        Me.cmdprüfen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdprüfen.UseVisualStyleBackColor = True
        '
        'PBarFortschritt
        '
        Me.PBarFortschritt.Location = New System.Drawing.Point(12, 92)
        Me.PBarFortschritt.Name = "PBarFortschritt"
        Me.PBarFortschritt.Size = New System.Drawing.Size(515, 10)
        Me.PBarFortschritt.TabIndex = 7
        Me.PBarFortschritt.Value = 50
        '
        'DGVBPCheck
        '
        Me.DGVBPCheck.AllowUserToAddRows = False
        Me.DGVBPCheck.AllowUserToDeleteRows = False
        Me.DGVBPCheck.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGVBPCheck.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVBPCheck.Location = New System.Drawing.Point(12, 108)
        Me.DGVBPCheck.Name = "DGVBPCheck"
        Me.DGVBPCheck.ReadOnly = True
        Me.DGVBPCheck.RowHeadersVisible = False
        Me.DGVBPCheck.Size = New System.Drawing.Size(668, 287)
        Me.DGVBPCheck.TabIndex = 20
        '
        'cmdSetPrecheckOK
        '
        Me.cmdSetPrecheckOK.Image = Global.ObveZo.My.Resources.Resources.wrench
        Me.cmdSetPrecheckOK.Location = New System.Drawing.Point(170, 56)
        Me.cmdSetPrecheckOK.Name = "cmdSetPrecheckOK"
        Me.cmdSetPrecheckOK.Size = New System.Drawing.Size(28, 30)
        Me.cmdSetPrecheckOK.TabIndex = 25
        Me.cmdSetPrecheckOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSetPrecheckOK.UseVisualStyleBackColor = True
        Me.cmdSetPrecheckOK.Visible = False
        '
        'BGWPrecheck
        '
        Me.BGWPrecheck.WorkerReportsProgress = True
        Me.BGWPrecheck.WorkerSupportsCancellation = True
        '
        'ILBPCheck
        '
        Me.ILBPCheck.ImageStream = CType(resources.GetObject("ILBPCheck.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILBPCheck.TransparentColor = System.Drawing.Color.Transparent
        Me.ILBPCheck.Images.SetKeyName(0, "ok.png")
        Me.ILBPCheck.Images.SetKeyName(1, "warning.png")
        Me.ILBPCheck.Images.SetKeyName(2, "stop.png")
        '
        'ILAmpel
        '
        Me.ILAmpel.ImageStream = CType(resources.GetObject("ILAmpel.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ILAmpel.TransparentColor = System.Drawing.Color.Transparent
        Me.ILAmpel.Images.SetKeyName(0, "AmpelGrün.ico")
        Me.ILAmpel.Images.SetKeyName(1, "AmpelGelb.ico")
        Me.ILAmpel.Images.SetKeyName(2, "AmpelRot.ico")
        '
        'FrmVoraussetzungenPrüfen
        '
        Me.AcceptButton = Me.cmdprüfen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(719, 514)
        Me.Controls.Add(Me.cmdSetPrecheckOK)
        Me.Controls.Add(Me.DGVBPCheck)
        Me.Controls.Add(Me.PBAmpel)
        Me.Controls.Add(Me.lblFreischaltung)
        Me.Controls.Add(Me.lblPrecheck)
        Me.Controls.Add(Me.PanelOben)
        Me.Controls.Add(Me.PBarFortschritt)
        Me.Controls.Add(Me.cmdprüfen)
        Me.Controls.Add(Me.cmdAbbruch)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmVoraussetzungenPrüfen"
        Me.Text = "frmVoraussetzungenPrüfen"
        Me.PanelOben.ResumeLayout(False)
        CType(Me.lblUeberschrift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBoxCS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrecheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFreischaltung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBAmpel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVBPCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelOben As System.Windows.Forms.Panel
    Friend WithEvents PBoxCS As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Images are read by index: 0 ok, 1 warning, 2 stop. Bildnummer in DGVBPCheck_Eintrag_Hinzu
    ''' follows this order.
    ''' </summary>
    Friend WithEvents ILBPCheck As System.Windows.Forms.ImageList
    Friend WithEvents cmdAbbruch As System.Windows.Forms.Button
    Friend WithEvents PBAmpel As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Index 0 is green, 1 yellow and 2 red. The Load handler picks index 1.
    ''' </summary>
    Friend WithEvents ILAmpel As System.Windows.Forms.ImageList
    Friend WithEvents lblFreischaltung As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblPrecheck As PureComponents.EntrySet.Controls.Label
    Friend WithEvents lblUeberschrift As PureComponents.EntrySet.Controls.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button

    ''' <summary>
    ''' Holds the finding rows. DGVBPCheck_Eintrag_Hinzu looks up its table here by name on every
    ''' call.
    ''' </summary>
    Dim DGVDataset As New DataSet

    ''' <summary>
    ''' Formular schließen, das Hintergrundbild des Hauptforms laden, das Hauptmenü wieder einschalten und die Statusbar aktualisieren.
    ''' </summary>
    Private Sub FrmVoraussetzungenPrüfen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Each closing step has its own Try so a failure does not stop the cleanup that follows.
        Try
            ' Errors while closing Einstform are swallowed, so the main form is still restored
            ' below.
            If Not IsNothing( Einstform ) Then Einstform.Close()
        Catch ex As Exception
        End Try

        Try
            FrmHauptForm.Hintergrundbild_laden()
        Catch ex As Exception

        End Try


        ' Program parameters are cleared on every close, so the next opening starts empty.
        FBHashProgrammParameter.Clear()

        ' Unlike the steps above, this call and the next one have no Try. An exception here
        ' escapes the closing handler, and the status bar is then not updated.
        FrmHauptForm.MenueDarstellung(True)

        FrmHauptForm.Statusbar_Eintragen()

    End Sub

    Private Sub FrmVoraussetzungenPrüfen_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The designer sets Value 50; the bar stays hidden until a check runs.
        PBarFortschritt.Visible = False

        ' Adds the grid columns. Running it a second time on the same form would add a second set
        ' of columns.
        DGVBPCheck_Initialisieren()
        ' ILAmpel index 1 is AmpelGelb, so the light shows yellow until a check sets it.
        PBAmpel.Image = ILAmpel.Images(1)
    End Sub

    Private Sub DGVBPCheck_Initialisieren()

        ' neue Spalte für die Datagrid-Liste erzeugen
        Dim dgcImage As New DataGridViewImageColumn

        ' The order of adding sets the display order left to right: Grad, Zieltabelle, Ereignis.
        DGVBPCheck.Columns.Add(dgcImage)
        dgcImage.HeaderText = " "   ' kein Text drin...
        dgcImage.Name = "Grad"
        dgcImage.Visible = True
        dgcImage.SortMode = DataGridViewColumnSortMode.Automatic
        ' Sizes to the icons in the visible cells, so the blank header does not widen the column.
        dgcImage.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader

        ' und noch ein paar Eigenschaften zuweisen
        Dim dgcZieltabelle As New DataGridViewTextBoxColumn
        DGVBPCheck.Columns.Add(dgcZieltabelle)
        dgcZieltabelle.HeaderText = "Zieltabelle"
        dgcZieltabelle.Name = "Zieltabelle"
        dgcZieltabelle.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        dgcZieltabelle.SortMode = DataGridViewColumnSortMode.Automatic

        Dim dgcMeldung As New DataGridViewTextBoxColumn
        DGVBPCheck.Columns.Add(dgcMeldung)
        dgcMeldung.HeaderText = "Ereignis"
        dgcMeldung.Name = "Ereignis"
        ' Fill gives Ereignis all the width the other two columns leave free.
        dgcMeldung.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgcMeldung.SortMode = DataGridViewColumnSortMode.Automatic
        ' Together with AutoSizeRowsMode AllCells below, long messages wrap and make their row
        ' taller instead of being cut off.
        dgcMeldung.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        ' Sorts descending on Grad, the column named like the Grad value stored per row.
        DGVBPCheck.Sort(DGVBPCheck.Columns("Grad"), System.ComponentModel.ListSortDirection.Descending)
        DGVBPCheck.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DGVBPCheck.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        DGVBPCheck.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DGVBPCheck.AllowUserToAddRows = False
        DGVBPCheck.AllowUserToDeleteRows = False
        DGVBPCheck.AllowUserToOrderColumns = False
        DGVBPCheck.ShowEditingIcon = False
        ' Ctrl+C in the grid copies nothing.
        DGVBPCheck.ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable
        DGVBPCheck.AllowUserToResizeColumns = True
        ' Row heights stay under autosizing control and cannot be dragged.
        DGVBPCheck.AllowUserToResizeRows = False
    End Sub

    ''' <summary>
    ''' Adds one finding row and advances the progress bar. Bildnummer indexes ILBPCheck: 0 ok, 1
    ''' warning, 2 stop.
    ''' </summary>
    Public Sub DGVBPCheck_Eintrag_Hinzu(ByVal Bildnummer As Integer, ByVal Tabellenname As String, ByVal Eintrag As String)

        Try
            ' Needs table DGV_BPCHECKtable with columns Image, Grad, Zieltabelle and Ereignis in
            ' DGVDataset. A missing table or a Bildnummer outside 0 to 2 throws here, the row is
            ' dropped silently, and the progress bar still advances.
            Dim NewRow As DataRow = DGVDataset.Tables("DGV_BPCHECKtable").NewRow
            NewRow.Item("Image") = ILBPCheck.Images(Bildnummer)
            ' Keeps the index as a number beside the image, so each row carries its severity as a
            ' value: 2 stop, 1 warning, 0 ok.
            NewRow.Item("Grad") = Bildnummer
            NewRow.Item("Zieltabelle") = Tabellenname
            NewRow.Item("Ereignis") = Eintrag
            ' NewRow only creates a row that matches the table's columns. The row becomes part of
            ' the table only here.
            DGVDataset.Tables("DGV_BPCHECKtable").Rows.Add(NewRow)
        Catch ex As Exception

        End Try

        ' A ProgressBar Value may not exceed Maximum, so a full bar gains one step first: Maximum
        ' 100 and Value 100 become 101 and 101.
        If PBarFortschritt.Maximum = PBarFortschritt.Value Then PBarFortschritt.Maximum += 1
        ' Counts every call, including calls whose row was dropped. With the designer's Value 50
        ' and the default Maximum of 100, fifty calls fill the bar. After that, Maximum grows
        ' together with Value, so the bar stays full.
        PBarFortschritt.Value += 1
        ' Repaints the grid at once, so each new finding shows without waiting for the next normal
        ' paint.
        DGVBPCheck.Refresh()

    End Sub

End Class
