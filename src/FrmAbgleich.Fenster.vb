' Drives the shop synchronisation window, which shows article and order sync status in two grids
' side by side. When the form is shown, DGVEinstellen creates and binds the status tables first. A
' MySQL table check then decides whether the sync controls are enabled, and a Shopware version
' check can stop the startup. Only after both checks pass are the auto-start settings read, which
' can start the sync timer at once. DGVSync_Status_Setzen compares record counts in the local
' tables with counts in the shop database. CmdDBSync_Click removes orphaned mapping rows before it
' opens the database sync window. On closing, the form restores the main window and empties three
' temp folders.
Imports BpNT
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Imports PureComponents.EntrySet
Imports PureComponents.EntrySet.Lists


Partial Public Class FrmAbgleich
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Errors from loading the background image are swallowed, so the menu, the status bar and the
    ''' temp folder cleanup still run on every close.
    ''' </summary>
    Private Sub FrmAbgleich_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            FrmHauptForm.Hintergrundbild_laden()
        Catch ex As Exception

        End Try
        FrmHauptForm.MenueDarstellung(True)
        FrmHauptForm.Statusbar_Eintragen()
        ' These three temp folders are emptied each time the form closes, whether or not a sync
        ' ran.
        Tempordner_Leeren("TEMP_ARTIKEL")
        Tempordner_Leeren("TEMP_ARTIKELKATEGORIEN")
        Tempordner_Leeren("TEMP_ADRESSEN")
    End Sub

    ''' <summary>
    ''' Each layout step has its own Try, so one failing control does not stop the later steps. The
    ''' order matters, because later steps read widths set by earlier ones.
    ''' </summary>
    Private Sub FrmAbgleich_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' Half the form width minus 48 for each grid: a 1000-pixel-wide form gives (1000-48)/2
            ' = 476. CInt rounds halves to even, so a width of 1001 gives 476.5, which becomes
            ' 476. Height is the form height minus 280, so an 800-pixel form gives 520.
            DGVSyncBestellungen.Width = CInt((Me.Width - 48) / 2)
            DGVSyncBestellungen.Height = Me.Height - 280
        Catch ex As Exception

        End Try
        Try
            ' The upload grid copies the order grid's width, so it relies on the step above. It is
            ' placed 4 pixels to the right of the order grid: with the example above, that is the
            ' order grid's Left + 476 + 4.
            DGVSyncUpload.Width = DGVSyncBestellungen.Width
            DGVSyncUpload.Left = DGVSyncBestellungen.Left + DGVSyncBestellungen.Width + 4
            DGVSyncUpload.Height = Me.Height - 280
        Catch ex As Exception

        End Try
        Try
            ' The group box ends 20 pixels short of the grid width minus the exit button's width.
            grpBoxBestellungen.Width = DGVSyncBestellungen.Width - CmdExit.Width - 20
        Catch ex As Exception

        End Try
        Try
            GrpBoxArtikel.Left = DGVSyncUpload.Left
            ' The article group box follows the upload grid's left edge. Its width leaves room for
            ' PBoxCS plus 20 pixels.
            GrpBoxArtikel.Width = DGVSyncUpload.Width - PBoxCS.Width - 20
        Catch ex As Exception

        End Try
        Try
            ' Placed relative to the right edge of the order group box, so it moves whenever that
            ' box is resized above.
            cmdAdrDublette.Left = grpBoxBestellungen.Left + grpBoxBestellungen.Width - cmdAdrDublette.Width - 80
        Catch ex As Exception

        End Try
        Try
            Divider.Left = DGVSyncUpload.Left - 10
            ' The DB sync button is centred on the form and brought to the front so it stays
            ' visible over the grids around it.
            cmdDBSync.Left = CInt(Me.Width / 2) - CInt(cmdDBSync.Width / 2)
            cmdDBSync.BringToFront()
        Catch ex As Exception

        End Try
        Try
            ' The label's Left is set from GrpBoxArtikel's width, as a position inside that group
            ' box. The form becomes fully opaque only once this last layout step succeeds.
            lblFTPQueue_Count.Left = GrpBoxArtikel.Width - lblFTPQueue_Count.Width - 20
            Me.Opacity = 1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Exit stays disabled during startup. It is re-enabled on every path that leaves this handler.
    ''' </summary>
    Private Sub FrmAbgleich_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim retvalBool As Boolean
        Dim useQueue As Boolean = CBool(FBHashGetProgrammParameter("FTPUSEQUEUE", FBProgramParameterType.BOOLEAN))
        CmdExit.Enabled = False
        Cursor.Current = Cursors.WaitCursor
        'DGV konfigurieren
        DGVEinstellen()
        ' The result of the MySQL table check decides whether the sync labels and buttons below
        ' are enabled or visible, and whether the status counts are filled in.
        retvalBool = Mysql_CheckTableState()
        If retvalBool = True Then
            DGVSync_Status_Setzen()
        End If
        PBarUpload.Value = 0
        PBarBestellungen.Value = 0
        lblSyncStatusBestellungen.Enabled = retvalBool
        lblSyncStatusUpload.Enabled = retvalBool
        cmdPlayBestellungen.Enabled = retvalBool
        cmdPlayUpload.Enabled = retvalBool
        lblNächsterSyncBestellungen.Visible = retvalBool
        lblNächsterSyncUpload.Visible = retvalBool
        lblLtzSyncBestellungen.Enabled = retvalBool
        lblLtzSyncUpload.Enabled = retvalBool
        cmdSyncBestellungen.Enabled = retvalBool
        cmdSyncUpload.Enabled = retvalBool
        ' Version 4002 or lower disables all sync buttons and exits before any auto-start.
        ' Versions from 4003 to 4019 pass here but are still refused by the DB sync button, which
        ' requires 4020.
        If SWVersionInteger <= 4002 Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Shopware Version kann nicht ausgelesen werden. FTP Einstellungen --> PHP Daten hochladen", Meldungsfarbe.rot)
            cmdPlayBestellungen.Enabled = False
            cmdSyncBestellungen.Enabled = False
            cmdPlayUpload.Enabled = False
            cmdSyncUpload.Enabled = False
            CmdExit.Enabled = True
            Exit Sub
        End If
        ' Two 50 ms pauses with DoEvents, about 100 ms in all, let pending UI messages be
        ' processed before the rest of startup.
        For i As Integer = 1 To 2
            Threading.Thread.Sleep(50)
            Application.DoEvents()
        Next
        Cursor.Current = Cursors.Default
        ' The controls were already disabled above when the check failed. This branch only writes
        ' the error to both status grids and leaves before any auto-start.
        If retvalBool = False Then
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.BESTELLUNG, "Keine Verbindung zur MySQL Datenbanktabelle", Meldungsfarbe.rot)
            Abgleich_DGVStatus_Eintragen(DGVStatustabelle.ARTIKEL, "Keine Verbindung zur MySQL Datenbanktabelle", Meldungsfarbe.rot)
            CmdExit.Enabled = True
            Exit Sub
        End If

        ' Buttonstati setzen
        DublettenButton_Anzeigen()
        DGVBildanzeige(DGVSyncBestellungen, -1)
        DGVBildanzeige(DGVSyncUpload, -1)

        DBSyncCheck()

        ' With the "dbsync" start parameter, the DB sync button is clicked in code. Its handler
        ' runs right away, and Shown then carries on with the remaining setup.
        If ProgrammStartParameter = "dbsync" Then
            CmdExit.Enabled = True
            cmdDBSync.PerformClick()
        End If

        If IsIde() Then cmdDiag.Visible = True

        ' Both sync directions start as off: image 1, status AUS and "---" as the next time. The
        ' auto-start settings below may switch either one to image 0 and WARTEND.
        cmdPlayBestellungen.ImageIndex = 1
        Status_BestellungAbgleich = Abgleich_Status.AUS
        lblNächsterSyncBestellungen.Text = "---"
        cmdPlayUpload.ImageIndex = 1
        Status_Artikelabgleich = Abgleich_Status.AUS
        lblNächsterSyncUpload.Text = "---"
        CmdExit.Enabled = True

        If useQueue Then
            lblFTPQueue_Count.Visible = True
            FTPQueueGetRecordCount()
        Else
            lblFTPQueue_Count.Visible = False
        End If

        ' The interval is stored as a double and converted with CInt, which rounds halves to even:
        ' 2.5 becomes 2 and 3.5 becomes 4.
        If CBool(FBGetProgrammParameter("AutoStartArtikelabgleich", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
            cmdPlayUpload.ImageIndex = 0
            Status_Artikelabgleich = Abgleich_Status.WARTEND
            IntervallArtikelAbgleich = CInt(FBGetProgrammParameter("IntervallArtikelabgleich", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing))
        End If
        If CBool(FBGetProgrammParameter("AutoStartBestellungabgleich", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
            cmdPlayBestellungen.ImageIndex = 0
            IntervallBestellungAbgleich = CInt(FBGetProgrammParameter("IntervallBestellungabgleich", FBProgramParameterType.DOUBLE, "APPPARAMETER", Nothing))
            Status_BestellungAbgleich = Abgleich_Status.WARTEND
        End If
        ' If either direction was set to auto-start (image 0), the timer handler is called once
        ' directly, so the first sync does not wait for a timer interval.
        If cmdPlayUpload.ImageIndex = 0 Or cmdPlayBestellungen.ImageIndex = 0 Then
            TimerAbgleichen_Tick(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Writes "shop count of local count" texts into the status rows of both grids. A failed query
    ''' only changes that grid's status text to an error message.
    ''' </summary>
    Public Sub DGVSync_Status_Setzen()
        ' Artikel zählen
        If BPArtikel.IsRanged() Then
            BPArtikel.CancelRange()
        End If
        BPArtikel.Indices.Item("ID").Select()
        If BPArtikelkategorien.IsRanged() Then
            BPArtikelkategorien.CancelRange()
        End If
        BPArtikelkategorien.Indices.Item("ID").Select()

        Try
            ' Meldung is a shared field and is overwritten here. If any count fails, the whole
            ' article text is replaced by the error message.
            Meldung = MySQLGetRecordcount("s_articles_details", "").ToString & " von " & BPArtikel.RecordCount.ToString & " Artikel im Shop, "
            ' One is subtracted from the shop category count, so 51 rows in s_categories are shown
            ' as 50.
            Meldung &= (MySQLGetRecordcount("s_categories", "") - 1).ToString & " von " & BPArtikelkategorien.RecordCount.ToString & " Artikelkategorien im Shop "
            DGVSyncUpload.StatusRowText = Meldung
        Catch ex As Exception
            DGVSyncUpload.StatusRowText = "Kann Artikelanzahl im Shop nicht ermitteln."
        End Try
        Try
            ' Bestellungen zählen
            Dim gesamt As Integer = MySQLGetRecordcount("s_order", "")
            ' The swtable condition sits in the ON clause, not in WHERE. That keeps orders with no
            ' 's_order' mapping row in scswflex as NULL matches. Orders with ordernumber '0' or
            ' status -1 are left out, and the next query counts exactly that group: for example,
            ' 100 orders, 5 cancelled and 3 unmapped.
            Dim ungesynct As Integer = CInt(MySQLGetLongVALUE(" SELECT count(*) as anz " &
                                                         " FROM" &
                                                         " `s_order`" &
                                                         " LEFT OUTER JOIN `scswflex` ON (`s_order`.`id` = `scswflex`.`swid`)" &
                                                         " AND (`scswflex`.`swtable` = 's_order')" &
                                                         " WHERE" &
                                                         " `scswflex`.`swid` IS NULL AND " &
                                                         " `s_order`.`ordernumber` <> '0' AND " &
                                                         " `s_order`.`status` <> -1;"))
            Dim abgebrochen As Integer = CInt(MySQLGetLongVALUE("select count(*) as anz from s_order where s_order.status=-1 or ordernumber='0';"))
            DGVSyncBestellungen.StatusRowText = gesamt.ToString & " Bestellungen im Shop, davon sind " & abgebrochen.ToString & " abgebrochen und " & ungesynct.ToString & " noch nicht synchronisiert."
        Catch ex As Exception
            DGVSyncBestellungen.StatusRowText = "Kann Bestellunganzahl im Shop nicht ermitteln."
        End Try
    End Sub

    ''' <summary>
    ''' The status tables are created only when missing, so calling this again keeps existing rows.
    ''' Grid options and columns are rebuilt on every call.
    ''' </summary>
    Public Sub DGVEinstellen()
        'Spalte hinzufügen / festlegen
        If DGVStatusDataset.Tables.Contains("ARTIKEL") = False Then
            DGVStatusDataset.Tables.Add("ARTIKEL")
            Dim id As DataColumn = DGVStatusDataset.Tables("ARTIKEL").Columns.Add("ID", GetType(Integer))
            ' The auto-increment ID from 1 records the order rows were added in. The hidden ID
            ' column below is sorted ascending, so the grids show events in that order.
            id.AutoIncrement = True
            id.AutoIncrementSeed = 1
            id.AutoIncrementStep = 1
            DGVStatusDataset.Tables("ARTIKEL").Columns.Add("UHRZEIT")
            DGVStatusDataset.Tables("ARTIKEL").Columns.Add("EREIGNIS")
            DGVStatusDataset.Tables("ARTIKEL").Columns.Add("FEHLERSTATUS")
        End If
        If DGVStatusDataset.Tables.Contains("BESTELLUNGEN") = False Then
            DGVStatusDataset.Tables.Add("BESTELLUNGEN")
            Dim id As DataColumn = DGVStatusDataset.Tables("BESTELLUNGEN").Columns.Add("ID", GetType(Integer))
            id.AutoIncrement = True
            id.AutoIncrementSeed = 1
            id.AutoIncrementStep = 1
            DGVStatusDataset.Tables("BESTELLUNGEN").Columns.Add("UHRZEIT")
            DGVStatusDataset.Tables("BESTELLUNGEN").Columns.Add("EREIGNIS")
            DGVStatusDataset.Tables("BESTELLUNGEN").Columns.Add("FEHLERSTATUS")
        End If
        DGVSyncUpload.ShowFilterRow = False
        DGVSyncUpload.ShowFxRow = False
        DGVSyncUpload.ShowGridHeader = True
        DGVSyncUpload.ShowTotalRow = False
        DGVSyncUpload.ShowAlternateRows = True
        DGVSyncUpload.ShowInsertRow = False
        DGVSyncUpload.ShowSelectedCellBorder = False
        DGVSyncUpload.ShowStatusRow = True
        DGVSyncUpload.ShowListNavigator = False
        DGVSyncUpload.ShowRowHeader = False
        DGVSyncUpload.AllowColumnWidthChange = True
        DGVSyncUpload.AllowSorting = True
        DGVSyncUpload.AllowRowHeightChange = True
        DGVSyncUpload.AllowFixedColumnChange = False
        DGVSyncUpload.AllowBanding = False
        DGVSyncUpload.AllowEditing = False
        DGVSyncUpload.SelectionMode = LightGridSelectionMode.Unrestricted
        DGVSyncUpload.Style.ListStyle.TrackingMode = LightGridTrackingMode.Cell
        DGVSyncUpload.StatusRowMode = LightGridStatusRowMode.Text
        DGVSyncUpload.HeaderText = "Artikel"
        DGVSyncUpload.Style.ListStyle.AlternatingRowBackColor = Color.LightYellow
        DGVSyncUpload.Style.ListStyle.RowHeight = 30
        Me.DGVSyncUpload.ImageList = Me.ImageListDGVFarben

        DGVSyncBestellungen.ShowFilterRow = False
        DGVSyncBestellungen.ShowFxRow = False
        DGVSyncBestellungen.ShowGridHeader = True
        DGVSyncBestellungen.ShowTotalRow = False
        DGVSyncBestellungen.ShowAlternateRows = True
        DGVSyncBestellungen.ShowInsertRow = False
        DGVSyncBestellungen.ShowSelectedCellBorder = False
        DGVSyncBestellungen.ShowStatusRow = True
        DGVSyncBestellungen.ShowListNavigator = False
        DGVSyncBestellungen.ShowRowHeader = False
        DGVSyncBestellungen.AllowColumnWidthChange = True
        DGVSyncBestellungen.AllowSorting = True
        DGVSyncBestellungen.AllowRowHeightChange = True
        DGVSyncBestellungen.AllowFixedColumnChange = False
        DGVSyncBestellungen.AllowBanding = False
        DGVSyncBestellungen.AllowEditing = False
        DGVSyncBestellungen.SelectionMode = LightGridSelectionMode.Unrestricted
        DGVSyncBestellungen.Style.ListStyle.TrackingMode = LightGridTrackingMode.Cell
        DGVSyncBestellungen.StatusRowMode = LightGridStatusRowMode.Text
        DGVSyncBestellungen.HeaderText = "Bestellungen"
        DGVSyncBestellungen.Style.ListStyle.AlternatingRowBackColor = Color.LightYellow
        DGVSyncBestellungen.Style.ListStyle.RowHeight = 30

        Me.DGVSyncBestellungen.ImageList = Me.ImageListDGVFarben

        ' Die Spalten konfigurieren
        DGVSyncUpload.Columns.Clear()
        DGVSyncBestellungen.Columns.Clear()

        ' One variable is reused: each Add stores the current column object, and then c is
        ' assigned a new instance for the next column.
        Dim c As New PureComponents.EntrySet.Lists.LightGridColumn("ID")
        c.AllowFilterMenu = False
        c.Width = 1
        c.DataType = LightGridColumnDataType.Numeric
        c.ColumnBinding.ValueMember = "ID"
        c.ColumnBinding.DisplayMember = "ID"
        c.Text = "ID"
        c.IsSorted = True
        c.Visible = False
        c.LastSortState = Lists.SortDirection.Ascending
        DGVSyncUpload.Columns.Add(c)

        c = New PureComponents.EntrySet.Lists.LightGridColumn("UHRZEIT")
        c.AllowFilterMenu = False
        c.Width = 60
        c.DataType = LightGridColumnDataType.String
        c.ColumnBinding.ValueMember = "UHRZEIT"
        c.ColumnBinding.DisplayMember = "UHRZEIT"
        c.Text = "UHRZEIT"
        c.IsSorted = False
        c.LastSortState = Lists.SortDirection.Ascending
        DGVSyncUpload.Columns.Add(c)

        c = New PureComponents.EntrySet.Lists.LightGridColumn("EREIGNIS")
        c.AllowFilterMenu = False
        c.Width = 600
        c.DataType = LightGridColumnDataType.String
        c.ColumnBinding.ValueMember = "EREIGNIS"
        c.ColumnBinding.DisplayMember = "EREIGNIS"
        c.Text = "EREIGNIS"
        DGVSyncUpload.Columns.Add(c)

        c = New PureComponents.EntrySet.Lists.LightGridColumn("FEHLERSTATUS")
        c.AllowFilterMenu = False
        c.Width = 10
        c.DataType = LightGridColumnDataType.String
        c.ColumnBinding.ValueMember = "FEHLERSTATUS"
        c.ColumnBinding.DisplayMember = "FEHLERSTATUS"
        c.Text = "FEHLERSTATUS"
        c.Visible = False
        c.ImageIndex = 0
        DGVSyncUpload.Columns.Add(c)

        ' The order grid gets the same four columns as the article grid, built as separate
        ' objects.
        c = New PureComponents.EntrySet.Lists.LightGridColumn("ID")
        c.AllowFilterMenu = False
        c.Width = 1
        c.DataType = LightGridColumnDataType.Numeric
        c.ColumnBinding.ValueMember = "ID"
        c.ColumnBinding.DisplayMember = "ID"
        c.Text = "ID"
        c.IsSorted = True
        c.Visible = False
        c.LastSortState = Lists.SortDirection.Ascending
        DGVSyncBestellungen.Columns.Add(c)

        c = New PureComponents.EntrySet.Lists.LightGridColumn("UHRZEIT")
        c.AllowFilterMenu = False
        c.Width = 60
        c.DataType = LightGridColumnDataType.String
        c.ColumnBinding.ValueMember = "UHRZEIT"
        c.ColumnBinding.DisplayMember = "UHRZEIT"
        c.Text = "UHRZEIT"
        c.IsSorted = False
        c.LastSortState = Lists.SortDirection.Ascending
        DGVSyncBestellungen.Columns.Add(c)

        c = New PureComponents.EntrySet.Lists.LightGridColumn("EREIGNIS")
        c.AllowFilterMenu = False
        c.Width = 600
        c.DataType = LightGridColumnDataType.String
        c.ColumnBinding.ValueMember = "EREIGNIS"
        c.ColumnBinding.DisplayMember = "EREIGNIS"
        c.Text = "EREIGNIS"
        DGVSyncBestellungen.Columns.Add(c)

        c = New PureComponents.EntrySet.Lists.LightGridColumn("FEHLERSTATUS")
        c.AllowFilterMenu = False
        c.Width = 10
        c.DataType = LightGridColumnDataType.String
        c.ColumnBinding.ValueMember = "FEHLERSTATUS"
        c.ColumnBinding.DisplayMember = "FEHLERSTATUS"
        c.Text = "FEHLERSTATUS"
        c.Visible = False
        c.ImageIndex = 0
        DGVSyncBestellungen.Columns.Add(c)

        ' Binding happens after the columns exist. Each column's ValueMember matches a DataColumn
        ' name in the table created above.
        Me.DGVSyncUpload.DataSource = DGVStatusDataset.Tables("ARTIKEL")
        Me.DGVSyncBestellungen.DataSource = DGVStatusDataset.Tables("BESTELLUNGEN")
    End Sub

    ''' <summary>
    ''' Needs version 4020 or higher. It deletes scswflex rows of swtable 'EIGENSCHAFTEN' whose
    ''' screference matches no ordernumber in s_articles_details. COLLATE puts both sides of the
    ''' comparison into one collation.
    ''' </summary>
    Private Sub CmdDBSync_Click(sender As Object, e As EventArgs) Handles cmdDBSync.Click
        If SWVersionInteger < 4020 Then
            MessageBox.Show("Shopware Version kann nicht ausgelesen werden!")
            Exit Sub
        End If
        Dim sql As String
        sql = " DELETE scw from scswflex as scw"
        sql += " left outer join s_articles_details as sad on scw.screference COLLATE utf8_unicode_ci = sad.ordernumber "
        sql += " where `sad`.`id` IS NULL AND `scw`.`swtable` = 'EIGENSCHAFTEN'"
        Try
            MySQLExecuteSQLNonQuery(sql, False)
        Catch ex As Exception
            ' A failed cleanup is only logged, with the SQL attached. The sync window still opens
            ' afterwards.
            Protokoll.WriteErrorEntry("Es gab einen Fehler beim Versuch die SCSWFlex Tabelle zu bereinigen: " & vbCrLf & ex.Message & vbCrLf & sql)
        End Try
        ' The flag is set before the window is shown, and it is set even when the cleanup failed.
        DBSync_gestartet = True
        FrmDBSync.Visible = True
    End Sub

End Class
