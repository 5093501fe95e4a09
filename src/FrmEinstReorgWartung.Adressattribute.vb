' Finds and repairs inconsistencies in the shop's MySQL tables from a maintenance form. It handles
' attribute rows without a billing or shipping address, addresses without attribute rows, one
' category mapped to several shop categories, and article image rows whose media or parent row is
' gone. Each repair handler asks a Yes/No question whose default is No, runs a detecting SELECT
' into the shared MySQLDataset, then sends one DELETE or INSERT per found row. Every query here
' refills the same named table, so rows must be read before the next fill. Check routines colour a
' group box green or pink and enable the repair button only when it is pink, and the repair
' handlers rerun their check at the end to refresh that state.
Option Explicit On
Option Infer Off

Imports PureComponents.EntrySet.Controls
Imports BpNT

Imports System.Text.RegularExpressions

Imports MySql.Data.MySqlClient

Partial Public Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two passes over the billing address attribute table. It first deletes attribute rows
    ''' whose billingID matches no billing address, then inserts an attribute row for every billing
    ''' address that has none. It ends by calling CheckBillingAttribute so the status box reflects
    ''' the new data.
    ''' </summary>
    Private Sub CmdBillingAttributProbleme_Click(sender As Object, e As EventArgs) Handles cmdBillingAttributProbleme.Click
        Dim SqlCmd As String
        Dim TabRow As DataRow
        Dim SubCounter As Integer
        Dim SubRowCount As Integer

        Meldung = "Die Einträge werden in der Rechnungsanschrift-Attributtabelle vorgenommen. Die Tabelleneinträge werden dabei nur so korrigiert, dass die Rechnungsadressen prinzipiell gültig ist. Die bei der Adresse evtl. hinterlegten Attributeinträge werden hier nicht in den Shop geladen." & vbNewLine
        Meldung &= "Korrigieren?"
        ' The default button is No (Button2), so pressing Enter cancels before any query runs.
        If MessageBox.Show(Meldung, "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

        SqlCmd = "SELECT "
        SqlCmd &= " `s_user_billingaddress_attributes`.`id`"
        SqlCmd &= " FROM "
        SqlCmd &= " `s_user_billingaddress_attributes`"
        ' The LEFT OUTER JOIN keeps every attribute row and returns NULL address columns where no
        ' address matches; the WHERE filter then keeps only those orphaned rows.
        SqlCmd &= " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user_billingaddress_attributes`.`billingID` = `s_user_billingaddress`.`id`)"
        SqlCmd &= " where s_user_billingaddress.id is null;"

        ' The result lands in table "suser" of the shared MySQLDataset. The count and the delete
        ' loop below read that table, and the second fill further down replaces it.
        MySQLFillDataset("suser", 580, "", SqlCmd, "")
        Protokoll.WriteEntryProcedure(SqlCmd, 10)

        ' If the fill left no "suser" table, the access throws; the error is logged with the SQL
        ' and the count falls back to 0, so the delete pass is skipped.
        Try
            SubRowCount = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei BillingAttributProbleme: " & ex.Message & vbNewLine & SqlCmd)
            SubRowCount = 0
        End Try
        If SubRowCount <> 0 Then
            SubCounter = 0
            SubRowCount = SubRowCount
            ' Maximum is count plus one, so the bar stays short of full while rows remain. For
            ' example, 12 orphans give Maximum 13, the last in-loop update shows 10 / 12, and the
            ' bar is set to 13 after the loop.
            pBarFortschritt.Maximum = SubRowCount + 1
            pBarFortschritt.Minimum = 0
            pBarFortschritt.Visible = True
            pBarFortschritt.Value = 0
            lblFortschritt.Text = "0 / " & SubRowCount.ToString
            lblFortschritt.Visible = True
            For Each TabRow In MySQLDataset.Tables("suser").Rows
                SqlCmd = "delete from s_user_billingaddress_attributes where id=" & TabRow("id").ToString
                MySQLExecuteSQLNonQuery(SqlCmd, False)
                Protokoll.WriteEntryProcedure(SqlCmd, 10)
                SubCounter += 1
                ' The UI refreshes only every fifth row, so with 12 rows it updates at 5 and 10.
                ' DoEvents keeps the form responsive, but it also lets other clicks run while the
                ' loop is still going.
                If SubCounter Mod 5 = 0 Then
                    Application.DoEvents()
                    pBarFortschritt.Value = SubCounter
                    lblFortschritt.Text = SubCounter.ToString & " / " & SubRowCount.ToString
                    Me.Refresh()
                End If
            Next
            pBarFortschritt.Value = pBarFortschritt.Maximum
            lblFortschritt.Text = SubRowCount.ToString & " / " & SubRowCount.ToString
        End If

        SqlCmd = "SELECT "
        SqlCmd &= " `s_user_billingaddress`.`id` as subid,"
        SqlCmd &= " `s_user_billingaddress_attributes`.`id` as subaid"
        SqlCmd &= "  FROM "
        SqlCmd &= " `s_user_billingaddress_attributes`"
        ' The RIGHT OUTER JOIN keeps every billing address. subaid is NULL where no attribute row
        ' exists, and subid carries the address id that the insert needs.
        SqlCmd &= " RIGHT OUTER JOIN `s_user_billingaddress` ON (`s_user_billingaddress_attributes`.`billingID` = `s_user_billingaddress`.`id`)"
        SqlCmd &= "  WHERE "
        SqlCmd &= " `s_user_billingaddress_attributes`.`id` IS NULL"

        Protokoll.WriteEntryProcedure(SqlCmd, 10)
        MySQLFillDataset("suser", 580, "", SqlCmd, "")

        Try
            SubRowCount = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei BillingAttributProbleme (2):" & ex.Message & vbNewLine & SqlCmd)
            SubRowCount = 0
        End Try

        If SubRowCount <> 0 Then
            SubRowCount = MySQLDataset.Tables("suser").Rows.Count
            pBarFortschritt.Maximum = SubRowCount + 1
            pBarFortschritt.Minimum = 0
            pBarFortschritt.Visible = True
            pBarFortschritt.Value = 0
            lblFortschritt.Visible = True
            lblFortschritt.Text = "0 / " & SubRowCount.ToString
            SubCounter = 0
            For Each TabRow In MySQLDataset.Tables("suser").Rows
                ' INSERT IGNORE supplies only billingID, so the other columns take their table
                ' defaults. A row rejected by a key conflict is skipped without raising an error.
                SqlCmd = "insert ignore into s_user_billingaddress_attributes (billingID) values (" & TabRow("subid").ToString & ");"
                MySQLExecuteSQLNonQuery(SqlCmd, False)
                Protokoll.WriteEntryProcedure(SqlCmd, 10)
                SubCounter += 1
                If SubCounter Mod 5 = 0 Then
                    Application.DoEvents()
                    pBarFortschritt.Value = SubCounter
                    lblFortschritt.Text = SubCounter.ToString & " / " & SubRowCount.ToString
                    Me.Refresh()
                End If
            Next
            pBarFortschritt.Value = pBarFortschritt.Maximum
        End If
        ' The progress controls are hidden whether or not either pass found rows.
        pBarFortschritt.Visible = False
        lblFortschritt.Visible = False
        CheckBillingAttribute()
    End Sub
    ''' <summary>
    ''' Starts from green and the all-fine text, then turns pink when either query returns rows.
    ''' When both find rows, the second message overwrites the first. The repair button is enabled
    ''' exactly when the colour ended up pink.
    ''' </summary>
    Public Sub CheckshippingAttribute()
        Dim SqlCmd As String
        Dim AnzahlEintraege As Integer

        grpBoxShippingAttributProbleme.Style.BackColor = Color.LightGreen
        lblshippingAttributProbleme.Text = "Alle Lieferadressen haben auch Attributeinträge."

        SqlCmd = "SELECT "
        SqlCmd &= " `s_user_shippingaddress_attributes`.`id`"
        SqlCmd &= " FROM "
        SqlCmd &= " `s_user_shippingaddress_attributes`"
        SqlCmd &= " LEFT OUTER JOIN `s_user_shippingaddress` ON (`s_user_shippingaddress_attributes`.`shippingID` = `s_user_shippingaddress`.`id`)"
        SqlCmd &= " where s_user_shippingaddress.id is null;"
        ' This fills the same "suser" table that the repair handlers use, so the check must not
        ' run while a repair loop is still iterating those rows.
        MySQLFillDataset("suser", 580, "", SqlCmd, "")
        Protokoll.WriteEntryProcedure(SqlCmd, 10)
        Try
            AnzahlEintraege = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei CheckShippingAttribute: " & ex.Message & vbNewLine & SqlCmd)
            AnzahlEintraege = 0
        End Try
        If AnzahlEintraege > 0 Then
            grpBoxShippingAttributProbleme.Style.BackColor = Color.Pink
            lblshippingAttributProbleme.Text = "Es gibt Lieferadresseattributeinträge ohne passende Lieferadresse dazu."
        End If

        ' The second check finds shipping addresses with no attribute row: RIGHT OUTER JOIN on
        ' shippingID, keeping rows where the attribute id is NULL.
        SqlCmd = "SELECT "
        SqlCmd &= " `s_user_shippingaddress`.`id` as subid,"
        SqlCmd &= " `s_user_shippingaddress_attributes`.`id` as subaid"
        SqlCmd &= "  FROM "
        SqlCmd &= " `s_user_shippingaddress_attributes`"
        SqlCmd &= " RIGHT OUTER JOIN `s_user_shippingaddress` ON (`s_user_shippingaddress_attributes`.`shippingID` = `s_user_shippingaddress`.`id`)"
        SqlCmd &= "  WHERE "
        SqlCmd &= " `s_user_shippingaddress_attributes`.`id` IS NULL"

        Protokoll.WriteEntryProcedure(SqlCmd, 10)
        MySQLFillDataset("suser", 580, "", SqlCmd, "")
        Protokoll.WriteEntryProcedure(SqlCmd, 10)
        Try
            AnzahlEintraege = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei CheckShippingAttribute (2): " & ex.Message & vbNewLine & SqlCmd)
            AnzahlEintraege = 0
        End Try
        If AnzahlEintraege > 0 Then
            grpBoxShippingAttributProbleme.Style.BackColor = Color.Pink
            lblshippingAttributProbleme.Text = "Es gibt Lieferadressen ohne passende Attributeinträge"
        End If
        ' The button state is read back from the colour itself, so either pink branch above
        ' enables the repair.
        If grpBoxShippingAttributProbleme.Style.BackColor = Color.LightGreen Then
            cmdshippingAttributProbleme.Enabled = False
        Else
            cmdshippingAttributProbleme.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shipping counterpart of the billing repair. It deletes attribute rows whose shippingID
    ''' matches no shipping address, then inserts a row holding only shippingID for each shipping
    ''' address without one. It finishes by rerunning CheckshippingAttribute.
    ''' </summary>
    Private Sub CmdshippingAttributProbleme_Click(sender As Object, e As EventArgs) Handles cmdshippingAttributProbleme.Click
        Dim SqlCmd As String
        Dim SubCounter As Integer
        Dim SubRowCount As Integer

        Dim TabRow As DataRow

        Meldung = "Die Einträge werden in der Lieferanschrift-Attributtabelle vorgenommen. Die Tabelleneinträge werden dabei nur so korrigiert, dass die Lieferadressen prinzipiell gültig ist. Die bei der Adresse evtl. hinterlegten Attributeinträge werden hier nicht in den Shop geladen." & vbNewLine
        Meldung &= "Korrigieren?"
        If MessageBox.Show(Meldung, "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

        SqlCmd = "SELECT "
        SqlCmd &= " `s_user_shippingaddress_attributes`.`id`"
        SqlCmd &= " FROM "
        SqlCmd &= " `s_user_shippingaddress_attributes`"
        SqlCmd &= " LEFT OUTER JOIN `s_user_shippingaddress` ON (`s_user_shippingaddress_attributes`.`shippingID` = `s_user_shippingaddress`.`id`)"
        SqlCmd &= " where s_user_shippingaddress.id is null;"

        MySQLFillDataset("suser", 580, "", SqlCmd, "")
        Protokoll.WriteEntryProcedure(SqlCmd, 10)

        Try
            SubRowCount = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler shippingAttributProblem: " & ex.Message & vbNewLine & SqlCmd)
            SubRowCount = 0
        End Try

        If SubRowCount <> 0 Then
            SubCounter = 0
            SubRowCount = SubRowCount
            pBarFortschritt.Maximum = SubRowCount + 1
            pBarFortschritt.Minimum = 0
            pBarFortschritt.Visible = True
            pBarFortschritt.Value = 0
            lblFortschritt.Text = "0 / " & SubRowCount.ToString
            lblFortschritt.Visible = True
            For Each TabRow In MySQLDataset.Tables("suser").Rows
                SqlCmd = "delete from s_user_shippingaddress_attributes where id=" & TabRow("id").ToString
                MySQLExecuteSQLNonQuery(SqlCmd, False)
                Protokoll.WriteEntryProcedure(SqlCmd, 10)
                SubCounter += 1
                If SubCounter Mod 5 = 0 Then
                    Application.DoEvents()
                    pBarFortschritt.Value = SubCounter
                    lblFortschritt.Text = SubCounter.ToString & " / " & SubRowCount.ToString
                    Me.Refresh()
                End If
            Next
            pBarFortschritt.Value = pBarFortschritt.Maximum
        End If

        SqlCmd = "SELECT "
        SqlCmd &= " `s_user_shippingaddress`.`id` as subid,"
        SqlCmd &= " `s_user_shippingaddress_attributes`.`id` as subaid"
        SqlCmd &= "  FROM "
        SqlCmd &= " `s_user_shippingaddress_attributes`"
        SqlCmd &= " RIGHT OUTER JOIN `s_user_shippingaddress` ON (`s_user_shippingaddress_attributes`.`shippingID` = `s_user_shippingaddress`.`id`)"
        SqlCmd &= "  WHERE "
        SqlCmd &= " `s_user_shippingaddress_attributes`.`id` IS NULL"

        Protokoll.WriteEntryProcedure(SqlCmd, 10)
        MySQLFillDataset("suser", 580, "", SqlCmd, "")

        Try
            SubRowCount = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler shippingAttributProblem(2): " & ex.Message & vbNewLine & SqlCmd)
            SubRowCount = 0
        End Try

        If SubRowCount <> 0 Then
            SubRowCount = SubRowCount
            pBarFortschritt.Maximum = SubRowCount + 1
            pBarFortschritt.Minimum = 0
            pBarFortschritt.Visible = True
            pBarFortschritt.Value = 0
            SubCounter = 0
            lblFortschritt.Visible = True
            lblFortschritt.Text = "0 / " & SubRowCount.ToString
            For Each TabRow In MySQLDataset.Tables("suser").Rows
                ' subid is the shipping address id from the RIGHT OUTER JOIN above; the row for it
                ' is created with table defaults for all other columns.
                SqlCmd = "insert ignore into s_user_shippingaddress_attributes (shippingID) values (" & TabRow("subid").ToString & ");"
                MySQLExecuteSQLNonQuery(SqlCmd, False)
                Protokoll.WriteEntryProcedure(SqlCmd, 10)
                SubCounter += 1
                If SubCounter Mod 5 = 0 Then
                    Application.DoEvents()
                    pBarFortschritt.Value = SubCounter
                    lblFortschritt.Text = SubCounter.ToString & " / " & SubRowCount.ToString
                    Me.Refresh()
                End If
            Next
            pBarFortschritt.Value = pBarFortschritt.Maximum
        End If
        pBarFortschritt.Visible = False
        lblFortschritt.Visible = False
        CheckshippingAttribute()
    End Sub

    ''' <summary>
    ''' Treats any BPKATID that occurs in more than one sync_s_categories row as a duplicate. A
    ''' nonzero count turns the box pink and enables the repair button.
    ''' </summary>
    Public Sub CheckDoppelteKategorien()
        grpBoxDoppelteKategorien.Style.BackColor = Color.LightGreen
        lblDoppelteKategorien.Text = "Es gibt keine doppelten Artikelkategorien im Shop."

        ' prüfen, ob alles passt
        Dim SqlCommand As String
        Dim Anzahl As Integer

        ' Datensätze, zu denen es mehr als einen Eintrag gibt
        SqlCommand = "select BPKATID from sync_s_categories group by BPKATID having count(*) > 1; "

        ' The grouped SELECT is passed together with the table name. The returned number is used
        ' only as zero versus greater than zero.
        Anzahl = FBGetRecordcount("sync_s_categories", SqlCommand, Nothing)
        If Anzahl > 0 Then
            grpBoxDoppelteKategorien.Style.BackColor = Color.Pink
            lblDoppelteKategorien.Text = "Es gibt doppelte Artikelkategorien - bitte korrigieren."
        End If
        If grpBoxDoppelteKategorien.Style.BackColor = Color.LightGreen Then
            cmdDoppelteKategorien.Enabled = False
        Else
            cmdDoppelteKategorien.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Resolves duplicated shop categories. For each BPKATID with several sync rows, the shop id
    ''' stored on the local category record is kept. Every other SWID mapped to that BPKATID is
    ''' collected as surplus and then removed from the shop.
    ''' </summary>
    Private Sub CmdDoppelteKategorien_Click(sender As Object, e As EventArgs) Handles cmdDoppelteKategorien.Click
        Dim SqlCommand As String
        Dim tab As DataTable
        Dim Row As DataRow
        Dim BpNummer As Integer
        Dim SwId As Integer
        Dim BpSWID As Integer
        Dim BpSWCategoryID As String
        Dim SwIDListe As New List(Of Integer)
        Dim HashListe As Hashtable

        ' The local category field holding the shop id is named by a program parameter, so the
        ' field read further down depends on configuration.
        BpSWCategoryID = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        SwIDListe.Clear()
        HashListe = New Hashtable
        HashListe.Clear()

        Meldung = "Es kann vorkommen, dass im Shop doppelte, identische Kategorien vorkommen, zu denen es nur eine Kategorie im büro+ gibt. Diese Routine korrigiert die Daten." & vbNewLine
        Meldung &= "Korrigieren?"
        If MessageBox.Show(Meldung, "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub

        SqlCommand = "select BPKATID from sync_s_categories group by BPKATID having count(*) > 1;"

        FBFillDataset("sync_s_categories", 210, "", SqlCommand, "", Nothing, Nothing)
        Try
            ' The name differs from the fill only in case. DataTableCollection lookup ignores case
            ' when just one table matches, so this finds the table filled above.
            tab = FBDataset.Tables("Sync_s_categories")
        Catch ex As Exception
            lblDoppelteKategorien.Text = "Fehler: " & ex.Message
            Exit Sub
        End Try
        If IsNothing(tab) Then Exit Sub

        ' Builds HashListe, mapping each BPKATID to the shop id on its local category record. A
        ' row is skipped when BPKATID is 0 or NULL, the category is not found, its shop id is 0 or
        ' NULL, or the key is already present.
        For Each Row In tab.Rows
            BpNummer = IntegerNotDBNull(Row("BPKATID"), 0)
            If BpNummer = 0 Then Continue For
            ' The "nr" index is selected and key mode entered before the key field is set. A False
            ' from GotoKey means no record was positioned, and the row is skipped.
            BPArtikelkategorien.Indices("nr").Select()
            BPArtikelkategorien.SetKey()
            BPArtikelkategorien.Fields("Nr").AsInteger = BpNummer
            If BPArtikelkategorien.GotoKey = False Then Continue For
            BpSWID = IntegerNotDBNull(BPArtikelkategorien.Fields(BpSWCategoryID).Value, 0)
            If BpSWID = 0 Then Continue For
            If HashListe.Contains(BpNummer) Then Continue For
            HashListe.Add(BpNummer, BpSWID)

        Next

        ' For each kept mapping, every SWID stored under that BPKATID is read back. The SWID equal
        ' to the kept shop id survives, and each other SWID enters SwIDListe once. Example:
        ' BPKATID 7 with kept id 40 and sync rows 40, 55 and 55 yields SwIDListe {55}.
        For Each objNTHash As DictionaryEntry In HashListe
            SqlCommand = "Select swid from sync_s_categories where bpkatid=" & objNTHash.Key.ToString
            FBFillDataset("sync_s_categories", 210, "", SqlCommand, "", Nothing, Nothing)
            For Each Row In FBDataset.Tables("sync_s_categories").Rows
                SwId = IntegerNotDBNull(Row("SWID"), 0)
                ' Hashtable values are Object, so the kept id is converted before comparing it
                ' with the integer SWID.
                If SwId = CInt(objNTHash.Value) Then Continue For
                If SwIDListe.Contains(SwId) Then Continue For
                SwIDListe.Add(SwId)
            Next
        Next

        ' Dann mal ins Shop:
        ' Kategorien
        For Each SwId In SwIDListe
            ' All rows that reference a surplus shop category are removed from these shop tables:
            ' article assignments, attributes and banners. The surplus category row itself is
            ' removed as well, unless categories still hang below it.
            MySQLExecuteSQLNonQuery("Delete from s_articles_categories where categoryID=" & SwId.ToString, False)
            MySQLExecuteSQLNonQuery("Delete from s_articles_categories_ro where categoryID=" & SwId.ToString, False)
            MySQLExecuteSQLNonQuery("Delete from s_articles_categories_seo where category_id=" & SwId.ToString, False)
            MySQLExecuteSQLNonQuery("Delete from s_categories_attributes where categoryID=" & SwId.ToString, False)
            MySQLExecuteSQLNonQuery("Delete from s_emarketing_banners where categoryID=" & SwId.ToString, False)
            If MySQLGetRecordcount("s_categories", "where parent=" & SwId.ToString) = 0 Then
                MySQLExecuteSQLNonQuery("Delete from s_categories where id=" & SwId.ToString, False)
            End If
        Next

        ' When any shop category was removed, the article and category sync tables are emptied,
        ' the two id sequences restart at 1, and DBSYNCDATUM is set back to 01/01/1900. No old
        ' mapping or sync date from before the cleanup remains.
        If SwIDListe.Count > 0 Then
            FBDeleteTableContent("SYNC_N_ARTIKEL", Nothing)
            SqlCommand = "ALTER SEQUENCE GSNA_ID RESTART WITH 1;"
            FBExecuteSQLNonQuery(SqlCommand, Nothing, "")

            FBDeleteTableContent("SYNC_s_articles", Nothing)
            SqlCommand = "ALTER SEQUENCE GEN_SYNC_S_ARTICLES_ID RESTART WITH 1;"
            FBExecuteSQLNonQuery(SqlCommand, Nothing, "")

            SqlCommand = "Delete from sync_s_categories;"
            FBExecuteSQLNonQuery(SqlCommand, Nothing, "")

            FBSetProgrammParameter("DBSYNCDATUM", FBProgramParameterType.DATE, "01/01/1900", "APPPARAMETER", Nothing)
            grpBoxDoppelteKategorien.Style.BackColor = Color.LightGreen
            cmdDoppelteKategorien.Enabled = False
            MessageBox.Show("Daten wurden korrigiert.")
        Else
            ' This branch also runs when duplicates existed but every one was skipped above, for
            ' example because the local category had no shop id. In that case too the box turns
            ' green and the button is disabled.
            grpBoxDoppelteKategorien.Style.BackColor = Color.LightGreen
            cmdDoppelteKategorien.Enabled = False
            MessageBox.Show("Es gab nichts zu korrigieren.")
        End If
    End Sub
    ''' <summary>
    ''' Removes article image rows whose media_id has no s_media row. For each such row, its child
    ''' rows (parent_id pointing at it) are deleted before the row itself. CheckUngueltigeMedien is
    ''' then rerun.
    ''' </summary>
    Private Sub CmdArticleImage2MedienVerweis_Click(sender As Object, e As EventArgs) Handles cmdArticleImage2MedienVerweis.Click

        Meldung = "Es wird geprüft, ob es in der Tabelle s_articles_img Einträge gibt, zu denen es in der Tabelle s_media keine Datensätze mehr gibt." & vbNewLine
        Meldung &= "Dann würde nämlich ein Bild bei einem Artikel verlinkt sein, dass es nicht mehr gibt." & vbNewLine
        Meldung &= "Diese Routine hier korrigiert das."

        Dim SqlCmd As String
        Dim tab As DataTable

        ' Any answer other than No proceeds, and with YesNo buttons that can only be Yes. The
        ' closing message appears even when the user declines.
        If MessageBox.Show(Meldung, "Korrigieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.No Then

            SqlCmd = "SELECT `s_articles_img`.`id`, `s_media`.`id` AS `mediaID` FROM"
            SqlCmd &= "  `s_articles_img`  LEFT OUTER JOIN `s_media` ON (`s_articles_img`.`media_id` = `s_media`.`id`)"
            SqlCmd &= " WHERE   `s_media`.`id` IS NULL ORDER BY `s_articles_img`.`id`;"

            MySQLFillDataset("s_articles_img", 542, "", SqlCmd, "")
            If IsNothing(MySQLDataset.Tables("s_articles_img")) = False Then
                tab = MySQLDataset.Tables("s_articles_img")
                For Each Row As DataRow In tab.Rows
                    ' The children are deleted first, so no variant image is left pointing at an
                    ' id that no longer exists.
                    SqlCmd = "Delete from s_articles_img where s_articles_img.parent_id=" & Row("id").ToString & ";"
                    MySQLExecuteSQLNonQuery(SqlCmd, False)
                    SqlCmd = "Delete from s_articles_img where s_articles_img.id=" & Row("id").ToString & ";"
                    MySQLExecuteSQLNonQuery(SqlCmd, False)
                Next
                CheckUngueltigeMedien()
            End If
        End If
        MessageBox.Show("Alles abgearbeitet.")
    End Sub
    ''' <summary>
    ''' Deletes image rows whose parent_id is set but names no existing s_articles_img row. It then
    ''' refreshes the status through CheckUngueltigeVar2Image.
    ''' </summary>
    Private Sub CmdUngueltigeVar2Image_Click(sender As Object, e As EventArgs) Handles cmdUngueltigeVar2Image.Click

        Meldung = "Bei Varianten ist es so, dass in der Tabelle s_articles_img zwei Datensätze vorhanden sind." & vbNewLine
        Meldung &= "der erste bestimmt den 'Hauptteil' des Bildes, der zweite das jeweilige zur Variante." & vbNewLine
        Meldung &= "Wenn nun bei der Variante eine Zuweisung enthalten ist zu einem Hauptteil, den es nicht mehr gibt kann das hier korrigiert werden."

        Dim SqlCmd As String
        Dim tab As DataTable

        If MessageBox.Show(Meldung, "Korrigieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.No Then

            SqlCmd = "  Select `s_articles_img`.`id`"
            SqlCmd &= " FROM"
            SqlCmd &= "   `s_articles_img`"
            ' The alias s_articles_img1 stands for the parent row in a self-join. A NULL parent id
            ' with a non-NULL parent_id means the parent is gone, and rows without any parent_id
            ' are excluded by the first condition.
            SqlCmd &= "   LEFT OUTER JOIN `s_articles_img` `s_articles_img1` ON (`s_articles_img`.`parent_id` = `s_articles_img1`.`id`)"
            SqlCmd &= " WHERE"
            SqlCmd &= "   `s_articles_img`.`parent_id` IS NOT NULL AND "
            SqlCmd &= "   `s_articles_img1`.`id` IS NULL"
            SqlCmd &= " ORDER BY"
            SqlCmd &= "   `s_articles_img`.`id`"
            SqlCmd &= ";"

            MySQLFillDataset("s_articles_img", 542, "", SqlCmd, "")
            If IsNothing(MySQLDataset.Tables("s_articles_img")) = False Then
                tab = MySQLDataset.Tables("s_articles_img")
                For Each Row As DataRow In tab.Rows
                    SqlCmd = "Delete from s_articles_img where s_articles_img.id=" & Row("id").ToString & ";"
                    MySQLExecuteSQLNonQuery(SqlCmd, False)
                Next
                CheckUngueltigeVar2Image()
            End If
        End If
        MessageBox.Show("Alles abgearbeitet.")
    End Sub
    ''' <summary>
    ''' All work happens in CheckLeereBankdaten, which is called here with True.
    ''' </summary>
    Private Sub CmdLeereBankdaten_Click(sender As Object, e As EventArgs) Handles cmdLeereBankdaten.Click
        CheckLeereBankdaten(True)
    End Sub
End Class
