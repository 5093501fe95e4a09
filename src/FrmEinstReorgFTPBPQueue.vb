' Shows the pending media upload queue from one of two database tables, and lets the user delete
' selected or all entries, export them to CSV, or fill in missing shop IDs for article entries.
' Dgvaufbauen picks the source table, loads it into the shared FBDataset under the table name
' "MediaQueue", and binds the grid. It runs when the form is shown and again after every delete or
' repair, so the grid always shows the database state after the last action. Selecting rows writes
' their IDs as a comma list into TxtFTPID, and the delete handler splits that list again.
' FBTabellenname records which table was loaded, and both delete handlers build their SQL from it.
Imports System.Windows.Forms

Public Class FrmEinstReorgFTPBPQueue
    ''' <summary>
    ''' Set only by Dgvaufbauen to "MediaQueue" or "FTPQueue", and read by CmdKorrektur_Click and
    ''' CmdAllekorrigieren_Click to target the same table the grid shows.
    ''' </summary>
    Private FBTabellenname As String
    Private Sub FrmEinstReorgFTPBPQueue_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub FrmEinstReorgFTPBPQueue_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        Protokoll.WriteEntry("Modul: Einstellungen->Reorg FTPQueue wurde aufgerufen", 999)

        Meldung = "Hier können Sie einsehen, welche Medien Dateien zum Upload anstehen." & vbNewLine
        Meldung = Meldung & "die Daten können markiert - und dann gelöscht werden."
        LblHinweis.Text = Meldung

        Call Dgvaufbauen()

        ' The selector is a fixed literal that matches no Case, so the Case Else sizes (150 and
        ' 30) are the ones applied.
        Select Case "SCSW:"
            Case "SC6:"
                PanelUnten.Height = 95
                PanelRechts.Width = 0
            Case Else
                PanelUnten.Height = 150
                PanelRechts.Width = 30
        End Select
    End Sub

    ''' <summary>
    ''' Disables the grid and the delete button and clears the ID list first; they are enabled again
    ''' only when the query returns rows.
    ''' </summary>
    Sub Dgvaufbauen()

        DGVKorrekturen.Enabled = False
        CmdKorrektur.Enabled = False
        CmdShopIDZuweisung.Visible = False

        TxtFTPID.Text = ""
        Dim SQLString As String

        ' MediaQueue is read only when that table exists and the program name is not
        ' "SHOPCONNECTOXID"; in every other case the FTPQueue table is used.
        If FBCheckIfTableExists("MediaQueue", Nothing) And CSProgrammName <> "SHOPCONNECTOXID" Then
            FBTabellenname = "MediaQueue"

            SQLString = "SELECT "
            SQLString = SQLString & " MEDIAQUEUE.ID,"
            SQLString = SQLString & " MEDIAQUEUE.BPID,"
            SQLString = SQLString & " MEDIAQUEUE.TABLENAME,"
            SQLString = SQLString & " MEDIAQUEUE.ZUWEISEN_ZU_SWID,"
            SQLString = SQLString & " MEDIAQUEUE.DATEI,"
            SQLString = SQLString & " MEDIAQUEUE.PRIO,"
            SQLString = SQLString & " MEDIAQUEUE.CHANGETIME,"
            SQLString = SQLString & " MEDIAQUEUE.BILDNUMMER,"
            SQLString = SQLString & " MEDIAQUEUE.META_ALTTEXT,"
            SQLString = SQLString & " MEDIAQUEUE.META_TITLE,"
            SQLString = SQLString & " MEDIAQUEUE.BPNR"
            SQLString = SQLString & " FROM"
            SQLString = SQLString & " MEDIAQUEUE;"

        Else
            FBTabellenname = "FTPQueue"

            'Hat ein Spätupload die Shop ID zugewiesen?
            If FBGetRecordcount("FTPQUEUE", "SELECT COUNT(*) AS ANZ FROM FTPQUEUE where FTPQUEUE.SHOPID='';", Nothing) > 0 Then
                CmdShopIDZuweisung.Visible = True
            End If

            SQLString = " Select "
            SQLString = SQLString & " FTPQUEUE.FTPID,"
            SQLString = SQLString & " FTPQUEUE.SHOPID,"
            SQLString = SQLString & " FTPQUEUE.TABLENAME,"
            SQLString = SQLString & " FTPQUEUE.FIELDNAME,"
            SQLString = SQLString & " FTPQUEUE.FILENAME,"
            SQLString = SQLString & " FTPQUEUE.DESTPATH,"
            SQLString = SQLString & " FTPQUEUE.DESTTNPATH,"
            SQLString = SQLString & " FTPQUEUE.ARTNR,"
            SQLString = SQLString & " FTPQUEUE.DOCTYPE,"
            SQLString = SQLString & " FTPQUEUE.NR,"
            SQLString = SQLString & " FTPQUEUE.PRIO,"
            SQLString = SQLString & " FTPQUEUE.CHECKSIZE,"
            SQLString = SQLString & " FTPQUEUE.DELETESOURCE,"
            SQLString = SQLString & " FTPQUEUE.CHANGETIME,"
            SQLString = SQLString & " FTPQUEUE.UPLOADTIME"
            SQLString = SQLString & " FROM"
            SQLString = SQLString & " FTPQUEUE;"

        End If

        ' Both queries fill the dataset table named "MediaQueue", so the grid, the status count
        ' and the CSV export all read that one name whichever queue was loaded.
        FBFillDataset("MediaQueue", 282, "", SQLString, "", Nothing, Nothing)
        ' Reading the row count is the check that the fill produced a table; if it did not, the
        ' access throws and the catch hides the queue controls and logs the SQL.
        Try
            Dim Anz As Integer = FBDataset.Tables("MediaQueue").Rows.Count

        Catch ex As Exception

            Meldung = "Ein Fehler ist aufgetreten beim Versuch die Medien Warteschlange zu ermitteln."
            Protokoll.WriteErrorEntry(Meldung & ex.Message & vbNewLine & SQLString)
            DGVKorrekturen.Visible = False
            LblFTPDaten.Visible = False
            TxtFTPID.Visible = False
            CmdKorrektur.Visible = False
            CmdAllekorrigieren.Visible = False
            MessageBox.Show(Meldung)
            Exit Sub

        End Try

        ' With an empty queue the method returns before binding, and the grid and the delete
        ' buttons stay hidden.
        If FBDataset.Tables("MediaQueue").Rows.Count = 0 Then
            Meldung = "Keine Mediendaten in der Warteschlange gefunden."
            DGVKorrekturen.Visible = False
            LblFTPDaten.Visible = False
            TxtFTPID.Visible = False
            CmdKorrektur.Visible = False
            CmdAllekorrigieren.Visible = False
            MessageBox.Show(Meldung)
            Exit Sub
        Else
            DGVKorrekturen.Enabled = True
            DGVKorrekturen.Visible = True
            LblFTPDaten.Visible = True
            TxtFTPID.Visible = True
            CmdKorrektur.Visible = True
            CmdKorrektur.Enabled = True
            CmdAllekorrigieren.Visible = True

        End If
        DGVKorrekturen.ShowGridHeader = False
        DGVKorrekturen.ShowInsertRow = False
        DGVKorrekturen.ShowRowHeader = False
        DGVKorrekturen.ShowInsertRow = False
        DGVKorrekturen.ShowTotalRow = False
        DGVKorrekturen.ShowFilterRow = False
        DGVKorrekturen.AllowBanding = False
        DGVKorrekturen.AllowDeleting = False
        ' The grid binds to the dataset table directly, so the first column is ID for MediaQueue
        ' or FTPID for FTPQueue, which is what DGVTabellenfelderClick reads.
        DGVKorrekturen.DataSource = FBDataset.Tables("MediaQueue")
        DGVKorrekturen.AutoBinding = True
        DGVKorrekturen.DataBind()
        DGVKorrekturen.ShowStatusRow = True
        ' The status row shows the loaded row count, e.g. "Anzahl: 12" for twelve queued files.
        DGVKorrekturen.StatusRowText = "Anzahl: " & FBDataset.Tables("MediaQueue").Rows.Count.ToString

    End Sub
    Private Sub DGVKorrekturen_CellClick(source As System.Object, e As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs) Handles DGVKorrekturen.CellClick

        DGVTabellenfelderClick(e)
    End Sub


    Private Sub DGVKorrekturen_ColumnBound(sender As System.Object, e As PureComponents.EntrySet.Lists.LightGrid.ColumnBoundEventArgs) Handles DGVKorrekturen.ColumnBound
        ' Date columns get a day-first format with seconds and an AM/PM designator.
        If DGVKorrekturen.Columns(e.Column.Index).DataType.ToString.ToUpper = "DATE" Then
            DGVKorrekturen.Columns(e.Column.Index).Format = "dd.MM.yyyy HH:mm:ss tt"
        End If
    End Sub

    ''' <summary>
    ''' Forwards row selection to the click handler, so selecting a row also refreshes the ID list
    ''' in TxtFTPID.
    ''' </summary>
    Private Sub DGVKorrekturen_RowSelected(sender As System.Object, e As PureComponents.EntrySet.Lists.LightGrid.RowSelectedEventArgs) Handles DGVKorrekturen.RowSelected
        DGVKorrekturen_CellClick(DGVKorrekturen, New PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs(e.Cell))

    End Sub
    Private Sub DGVKorrekturen_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles DGVKorrekturen.MouseWheel

        ' The grid is repainted only when the scroll helper returns a non-negative value.
        If PureLightGridMouseScroll(e, DGVKorrekturen) >= 0 Then
            DGVKorrekturen.Invalidate()
        End If

    End Sub
    ''' <summary>
    ''' Ignores the cell passed in and rescans every grid row, joining the first-cell text of each
    ''' selected row with commas; selecting rows with IDs 5 and 9 gives "5,9".
    ''' </summary>
    Sub DGVTabellenfelderClick(ByVal Zelle As PureComponents.EntrySet.Lists.LightGrid.CellClickEventArgs)

        Dim R As String = ""
        Dim i As Integer = 0

        For i = 0 To DGVKorrekturen.Rows.Count - 1
            If DGVKorrekturen.Rows(i).Selected Then
                R = R & StringNOTDBNull(DGVKorrekturen.Rows(i).Cells(0).Text, "") & ","
            End If

        Next

        ' Removes the trailing comma; when nothing is selected R stays empty, which
        ' CmdKorrektur_Click treats as no selection.
        If R.EndsWith(",") Then
            R = Microsoft.VisualBasic.Left(R, R.Length - 1)
        End If
        TxtFTPID.Text = R

    End Sub

    Private Sub CmdKorrektur_Click(sender As System.Object, e As System.EventArgs) Handles CmdKorrektur.Click

        Dim SQLString As String

        If TxtFTPID.Text = "" Then
            Meldung = "Es ist keine Zeile mit einer Medien-Datei markiert."
            MessageBox.Show(Meldung)
            Exit Sub
        End If

        Meldung = "Sind Sie sicher, dass die markierten Medien-Daten aus der Uploadwarteschlange gelöscht werden sollen - die Bilder / Dokumente werden dann nicht hochgeladen."

        If MessageBox.Show(Meldung,
                            "löschen?",
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question,
                            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            ' Splits the comma list built by DGVTabellenfelderClick; the progress bar maximum is
            ' one more than the item count, so for 3 items it runs 1 to 3 of 4.
            Dim arrBestList() As String = TxtFTPID.Text.Split(",")

            pbarFortschritt.Visible = True
            pbarFortschritt.Minimum = 0
            pbarFortschritt.Maximum = arrBestList.Length + 1

            Dim item As String
            Dim ii As Integer = 0

            For Each item In arrBestList
                ' MediaQueue IDs are numeric and parsed as Long, and text that fails to parse
                ' becomes 0; FTPQueue IDs are quoted as strings with single quotes doubled.
                If FBTabellenname = "MediaQueue" Then
                    Dim IDWert As Long = 0
                    Long.TryParse(item, IDWert)
                    SQLString = "Delete from MediaQueue where ID=" & IDWert.ToString & ";"
                Else
                    SQLString = "Delete from FTPQueue where FTPID='" & item.Replace("'", "''") & "';"
                End If
                FBExecuteSQLNonQuery(SQLString, Nothing, "")
                ii += 1
                pbarFortschritt.Value = ii
            Next
            pbarFortschritt.Visible = False

            ' Rebuilding clears TxtFTPID and reloads the grid, so deleted rows disappear and the
            ' selection starts empty.
            Call Dgvaufbauen()

        End If
    End Sub

    Private Sub CmdAllekorrigieren_Click(sender As System.Object, e As System.EventArgs) Handles CmdAllekorrigieren.Click
        Dim SQLString As String

        Meldung = "Sollen wirklich alle anstehenden Medien Uploaddaten gelöscht werden?"

        If MessageBox.Show(Meldung, _
                        "Alle löschen?", _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Removes every row of whichever table the last Dgvaufbauen call loaded, after the Yes/No
        ' prompt above; the default button is No.
        SQLString = "Delete from " & FBTabellenname & ";"

        FBExecuteSQLNonQuery(SQLString, Nothing, "")

        Call Dgvaufbauen()

    End Sub

    Private Sub CmdCSVExport_Click(sender As System.Object, e As System.EventArgs) Handles CmdCSVExport.Click
        ' Exports the dataset table "MediaQueue", which holds the rows of whichever queue was
        ' loaded last.
        ExportDataset2CSV_Dialog(FBDataset, "MediaQueue")
    End Sub

    Private Sub CmdShopIDZuweisung_Click(sender As Object, e As EventArgs) Handles CmdShopIDZuweisung.Click

        Meldung = "Es gibt offensichtlich Einträge in dieser Tabelle, bei denen keine ShopID des Datensatzes vorhanden ist." & vbNewLine
        Meldung = Meldung & "Dieses Dokument könnte niemals einem Datensatz im Shop zugewiesen werden." & vbNewLine
        Meldung = Meldung & "Diese Routine versucht die Fehler zu korrigieren." & vbNewLine
        Meldung = Meldung & "Starten?"

        If MessageBox.Show(Meldung,
                            "Reparieren?",
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Question,
                            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

            Exit Sub
        End If

        ' Only entries for the ARTIKEL table with an empty ShopID are repaired; they are loaded
        ' into a separate dataset table, "Medien", so the grid's table is not overwritten.
        Dim SQLString As String = "Select * from FTPQueue where FTPQueue.ShopID = '' and TABLENAME='ARTIKEL';"
        Dim RS As DataRow
        FBFillDataset("Medien", 1001, "", SQLString, "", Nothing, Nothing)
        Dim ShopID As String = ""
        Dim SQLStringLokal As String = ""

        ' A missing result table ends the routine; an empty one also hides the repair button,
        ' since there is nothing left to fix.
        If IsNothing(FBDataset.Tables("Medien")) Then Exit Sub
        If FBDataset.Tables("Medien").Rows.Count = 0 Then
            CmdShopIDZuweisung.Visible = False
            Exit Sub
        End If
        pbarFortschritt.Maximum = FBDataset.Tables("Medien").Rows.Count + 1
        pbarFortschritt.Value = 0
        pbarFortschritt.Visible = True
        For Each RS In FBDataset.Tables("MEDIEN").Rows
            ' Looks up the shop article's OXID by the trimmed article number, escaping backslashes
            ' and doubling single quotes for the MySQL string literal.
            ShopID = MySQLGetStringVALUE("Select OXID from oxarticles where oxarticles.oxartnum='" & RS("ARTNR").ToString.Trim.Replace("\", "\\").Replace("'", "''") & "';")
            ' An empty result means no matching shop article, so that queue row keeps its empty
            ' ShopID and is still listed after the run.
            If ShopID <> "" Then
                SQLStringLokal = "Update FTPQUEUE set SHOPID='" & ShopID.Replace("'", "''") & "' where FTPQueue.FTPID='" & RS("FTPID").ToString.Replace("'", "''") & "';"
                FBExecuteSQLNonQuery(SQLStringLokal, Nothing, "")
            End If
            ' The progress step and repaint run inside a Try that swallows any error, so a failed
            ' progress update never stops the repair loop.
            Try
                pbarFortschritt.Value += 1
                Me.Refresh()
            Catch ex As Exception
            End Try
        Next
        pbarFortschritt.Visible = False
        ' The rebuild re-runs the empty-ShopID count, so the repair button stays visible only
        ' while unmatched rows remain.
        Call Dgvaufbauen()
        MessageBox.Show("Alles abgearbeitet - wenn jetzt bei einem Artikeldatensatz noch keine ShopID vorhanden ist, dann ist der Artikel nicht im Shop, dann kann hier nichts repariert werden.")

    End Sub

End Class
