' Checks the shop database for broken links between tables: orphaned child images, inconsistent
' article and detail rows, attribute rows for articles, categories and billing addresses,
' customers without addresses, and preview images. Each result is shown in a group box that is
' green or pink, with a message, and the matching correction button is enabled only when the box
' is not green. The Check methods run anti-join queries. A LEFT OUTER JOIN with IS NULL finds
' attribute rows whose owner is gone. A RIGHT OUTER JOIN with IS NULL finds owners that have no
' attribute row. The two Click handlers ask for confirmation, delete the orphaned attribute rows,
' insert minimal attribute rows for owners that lack one, and then call the matching Check method
' again. Rows are always read from the shared MySQLDataset under the table name given to the fill
' call just before, so each read depends on the fill that precedes it.
Partial Public Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses a self-join on s_articles_img to count image rows whose parent_id is set but matches no
    ''' existing image id. Rows with a null parent_id are never counted. The outer count(*) wraps
    ''' the subquery so that a single number comes back, and the ORDER BY inside the subquery does
    ''' not change that count.
    ''' </summary>
    Public Sub CheckUngueltigeVar2Image()
        Dim aimg As Long

        aimg = MySQLGetLongVALUE(
            " SELECT count(*) as anz from (" _
            & " select `s_articles_img`.`id`" _
            & " FROM" _
            & "   `s_articles_img`" _
            & "   LEFT OUTER JOIN `s_articles_img` `s_articles_img1` ON (`s_articles_img`.`parent_id` = `s_articles_img1`.`id`)" _
            & " WHERE" _
            & "   `s_articles_img`.`parent_id` IS NOT NULL AND " _
            & "   `s_articles_img1`.`id` IS NULL" _
            & " ORDER BY" _
            & "   `s_articles_img`.`id`" _
            & ") as aimg;")

        ' A count of zero turns the box green and disables the button, so there is nothing to
        ' correct. For example, a count of 3 turns the box pink, puts "3" into the message and
        ' enables the button.
        If aimg = 0 Then
            lblUngueltigeVar2Image.Text = "Alle Einträge in den Artikel --> Bildertabelle zeigen auf gültige Hauptbilddaten."
            cmdUngueltigeVar2Image.Enabled = False
            grpBoxUngueltigeVar2Image.Style.BackColor = Color.LightGreen
        Else
            grpBoxUngueltigeVar2Image.Style.BackColor = Color.LightPink
            lblUngueltigeVar2Image.Text = "Es wurden " & aimg.ToString & " falsche Einträge in den Tabelle s_articles_img gefunden. --> Bitte korrigieren."
            cmdUngueltigeVar2Image.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Gets three counts from helper functions. If any of them is nonzero, the group turns pink and
    ''' the correction button is enabled. Only when all three are zero does the group show green.
    ''' </summary>
    Public Sub CheckUngueltig_article_articledetail()
        Dim anz_ARTID As Integer
        Dim anz_MAINDETAILSID As Integer
        Dim anz_article_with_no_articdedetail As Integer

        anz_ARTID = Check_s_articles_details_articleID()
        anz_MAINDETAILSID = Check_s_articles_maindetailID()
        anz_article_with_no_articdedetail = Check_s_articles_no_detail_available()

        If anz_ARTID = 0 And anz_MAINDETAILSID = 0 And anz_article_with_no_articdedetail = 0 Then
            lblungueltigeDS.Text = "Alle Einträge in den Shopware Artikeltabellen scheinen korrekt zu sein."
            cmdungueltigeKorrigieren.Enabled = False
            grpBoxungueltigeDS.Style.BackColor = Color.LightGreen
        Else
            grpBoxungueltigeDS.Style.BackColor = Color.LightPink
            ' The message lists the counts in a different order from the calls above: main-detail,
            ' then articleID, then no-detail. For example, if the first call returns 2, the second
            ' 0 and the third 1, the text reads "0 / 2 / 1".
            lblungueltigeDS.Text = "Es wurden " & anz_MAINDETAILSID.ToString & " / " & anz_ARTID.ToString & " / " & anz_article_with_no_articdedetail & " falsche Einträge in den Shopwareartikeltabellen gefunden. --> Bitte korrigieren."
            cmdungueltigeKorrigieren.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs two queries, one for each direction of the link between attribute rows and detail rows,
    ''' and uses the group color as the combined result. That color then decides whether the
    ''' correction button is enabled.
    ''' </summary>
    Public Sub CheckArtikelAttribute()
        Dim SqlString As String
        Dim iCount As Integer

        ' Green is set first. A failed fill or a found row can only switch the group to pink, and
        ' nothing switches it back, so the final color is green only if every step passed.
        grpBoxArt.Style.BackColor = Color.LightGreen
        lblArtProbleme.Text = "Alle Artikel haben auch Attributeinträge."

        ' The first query finds attribute rows whose articledetailsID matches no
        ' s_articles_details row.
        SqlString = "SELECT "
        SqlString += " `s_articles_attributes`.`id`"
        SqlString += " FROM "
        SqlString += " `s_articles_attributes`"
        SqlString += " LEFT OUTER JOIN `s_articles_details` ON (`s_articles_attributes`.`articledetailsID` = `s_articles_details`.`id`)"
        SqlString += " where s_articles_details.id is null;"

        If Not MySQLFillDataset("s_articles_attributes", 461, "", SqlString, "") Then
            grpBoxArt.Style.BackColor = Color.Pink
            lblArtProbleme.Text = "Die Prüfung der Artikelattribute ist fehlgeschlagen (Protokoll ansehen)."
        End If
        Protokoll.WriteEntryProcedure(SqlString, 10)

        ' A failed query marks the group pink, so the unknown state is not shown as in order.
        ' Details are in the log.
        Try
            ' If the table cannot be read from the dataset, the error is logged and the count is
            ' treated as 0. Any pink color already set by a failed fill stays in place.
            iCount = MySQLDataset.Tables("s_articles_attributes").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei CheckArtikelAttribute: " & ex.Message & vbCrLf & SqlString)
            iCount = 0
        End Try

        If iCount > 0 Then
            grpBoxArt.Style.BackColor = Color.Pink
            ' If the second query also finds rows, its message replaces this one, so the label
            ' shows only the last finding.
            lblArtProbleme.Text = "Es gibt Artikelattributeinträge ohne passende Artikel dazu."
        End If

        ' The second query finds detail rows that have no attribute row. The RIGHT OUTER JOIN
        ' keeps every detail row, and a null attribute id marks the gap. The aliases sadid and
        ' said are the column names the correction handler reads.
        SqlString = "SELECT "
        SqlString += " `s_articles_details`.`id` as sadid,"
        SqlString += " `s_articles_details`.`articleID` as said,"
        SqlString += " `s_articles_attributes`.`id`"
        SqlString += " FROM "
        SqlString += " `s_articles_attributes`"
        SqlString += " RIGHT OUTER JOIN `s_articles_details` ON (`s_articles_attributes`.`articledetailsID` = `s_articles_details`.`id`)"
        SqlString += " WHERE "
        SqlString += " `s_articles_attributes`.`id` IS NULL"

        Protokoll.WriteEntryProcedure(SqlString, 10)
        If Not MySQLFillDataset("s_articles_attributes", 461, "", SqlString, "") Then
            grpBoxArt.Style.BackColor = Color.Pink
            lblArtProbleme.Text = "Die Prüfung der Artikelattribute ist fehlgeschlagen (Protokoll ansehen)."
        End If

        Try
            iCount = MySQLDataset.Tables("s_articles_attributes").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei CheckArtikelAttribute(2): " & ex.Message & vbCrLf & SqlString)
            iCount = 0
        End Try

        If iCount > 0 Then
            grpBoxArt.Style.BackColor = Color.Pink
            lblArtProbleme.Text = "Es gibt Artikel ohne passende Attributeinträge"
        End If

        ' The button state comes from the color alone. A failed query and a found problem both
        ' leave the group pink, and either one enables the correction.
        If grpBoxArt.Style.BackColor = Color.LightGreen Then
            cmdArtKorrigieren.Enabled = False
        Else
            cmdArtKorrigieren.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Repairs article attributes in two phases. The first deletes attribute rows that have no
    ''' detail row. The second gives every detail row with an existing article an attribute row, or
    ''' deletes the detail row if its article is missing. It ends by calling CheckArtikelAttribute
    ''' again.
    ''' </summary>
    Private Sub CmdArtKorrigieren_Click(sender As Object, e As EventArgs) Handles cmdArtKorrigieren.Click
        Dim SqlString As String
        Dim icounter As Integer
        Dim iCount As Integer
        Dim myDataRow As DataRow

        Meldung = "Die Einträge werden in der Attributetabelle vorgenommen. Die Tabelleneinträge werden dabei nur so korrigiert, dass der Artikel prinzipiell gültig ist. Die beim Artikel evtl. hinterlegten Attributeinträge werden hier nicht in den Shop geladen." & vbCrLf & "Korrigieren?"
        ' Button2 (No) is the default button, so pressing Enter does not start the correction.
        Dim MsgAns = MessageBox.Show(Meldung, "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Not MsgAns = DialogResult.No Then
            SqlString = "SELECT "
            SqlString += " `s_articles_attributes`.`id`"
            SqlString += " FROM "
            SqlString += " `s_articles_attributes`"
            SqlString += " LEFT OUTER JOIN `s_articles_details` ON (`s_articles_attributes`.`articledetailsID` = `s_articles_details`.`id`)"
            SqlString += " where s_articles_details.id is null;"
            ' The return value of the fill is not checked here. If the table cannot be read, the
            ' catch below sets the count to 0 and no delete runs.
            MySQLFillDataset("s_articles_attributes", 461, "", SqlString, "")
            Protokoll.WriteEntryProcedure(SqlString, 10)

            Try
                iCount = MySQLDataset.Tables("s_articles_attributes").Rows.Count
            Catch ex As Exception
                Protokoll.WriteErrorEntry("Fehler bei ArtKorrigieren: " & ex.Message & vbCrLf & SqlString)
                iCount = 0
            End Try
            If iCount <> 0 Then
                icounter = 0
                Dim lmax As Integer = iCount
                ' The maximum is set one above the row count, so the bar does not reach the end
                ' during the loop. It is set to Maximum afterwards. For example, 12 rows give a
                ' maximum of 13, the bar shows 5 and then 10, and finally 13.
                pBarFortschritt.Maximum = lmax + 1
                pBarFortschritt.Minimum = 0
                pBarFortschritt.Visible = True
                pBarFortschritt.Value = 0
                lblFortschritt.Visible = True
                lblFortschritt.Text = "0 / " & lmax.ToString
                lblFortschritt.Visible = True

                ' Each orphaned attribute id gets its own DELETE statement, and each statement is
                ' logged.
                For Each myDataRow In MySQLDataset.Tables("s_articles_attributes").Rows
                    SqlString = "delete from s_articles_attributes where id=" & myDataRow.Item("id").ToString
                    MySQLExecuteSQLNonQuery(SqlString, False)
                    Protokoll.WriteEntryProcedure(SqlString, 10)

                    icounter += 1
                    ' The progress display is updated only on every fifth row. DoEvents lets the
                    ' form repaint during the long loop. With 12 rows, updates happen at 5 and 10,
                    ' and the final value is set after the loop.
                    If icounter Mod 5 = 0 Then
                        Application.DoEvents()
                        pBarFortschritt.Value = icounter
                        lblFortschritt.Text = icounter.ToString & " / " & lmax.ToString
                        Refresh()
                    End If
                Next
                pBarFortschritt.Value = pBarFortschritt.Maximum
                lblFortschritt.Text = lmax.ToString & " / " & lmax.ToString
            End If

            ' The missing-attribute query runs after the deletes, so it sees the table as phase
            ' one left it.
            SqlString = "SELECT "
            SqlString += " `s_articles_details`.`id` as sadid,"
            SqlString += " `s_articles_details`.`articleID` as said,"
            SqlString += " `s_articles_attributes`.`id`"
            SqlString += " FROM "
            SqlString += " `s_articles_attributes`"
            SqlString += " RIGHT OUTER JOIN `s_articles_details` ON (`s_articles_attributes`.`articledetailsID` = `s_articles_details`.`id`)"
            SqlString += " WHERE "
            SqlString += " `s_articles_attributes`.`id` IS NULL"

            Protokoll.WriteEntryProcedure(SqlString, 10)
            MySQLFillDataset("s_articles_attributes", 461, "", SqlString, "")

            Try
                iCount = MySQLDataset.Tables("s_articles_attributes").Rows.Count
            Catch ex As Exception
                Protokoll.WriteErrorEntry("Fehler bei ArtKorrigieren: " & ex.Message & vbCrLf & SqlString)
                iCount = 0
            End Try
            If iCount <> 0 Then
                Dim lmax As Integer = iCount
                pBarFortschritt.Maximum = lmax + 1
                pBarFortschritt.Minimum = 0
                pBarFortschritt.Visible = True
                pBarFortschritt.Value = 0
                icounter = 0
                lblFortschritt.Visible = True
                lblFortschritt.Text = "0 / " & lmax.ToString
                For Each myDataRow In MySQLDataset.Tables("s_articles_attributes").Rows
                    ' said is the detail row's articleID. This lookup checks whether the parent
                    ' article still exists.
                    SqlString = "Select id from s_articles where s_articles.id=" & myDataRow("said").ToString & ";"
                    ' A result of 0 is taken to mean that the article does not exist. In that case
                    ' the detail row itself is deleted. Otherwise an attribute row is inserted
                    ' that holds only the two ids.
                    If MySQLGetIDVALUE(SqlString) = 0 Then
                        'da der parent auf den detaildatensatz fehlt eine Löschung des detaildatensatzes
                        SqlString = "Delete from s_articles_details where s_articles_details.id=" & myDataRow.Item("sadid").ToString.ToUpper & ";"
                        MySQLExecuteSQLNonQuery(SqlString, False)
                    Else
                        ' With INSERT IGNORE, MySQL skips a row that would break a unique key
                        ' instead of raising an error, so a repeated run does not stop on an entry
                        ' that already exists.
                        SqlString = "insert ignore into s_articles_attributes (articleID,articledetailsID) values (" & myDataRow.Item("said").ToString & "," & myDataRow.Item("sadid").ToString & ");"
                        MySQLExecuteSQLNonQuery(SqlString, False)
                        Protokoll.WriteEntryProcedure(SqlString, 10)
                    End If
                    icounter += 1
                    If icounter Mod 5 = 0 Then
                        Application.DoEvents()
                        pBarFortschritt.Value = icounter
                        lblFortschritt.Text = icounter.ToString & " / " & lmax.ToString
                        Refresh()
                    End If
                Next
                pBarFortschritt.Value = pBarFortschritt.Maximum
            End If

            ' The progress controls are hidden before the final check, so the check shows its
            ' result on a clean form.
            Refresh()
            pBarFortschritt.Visible = False
            lblFortschritt.Visible = False
            'und am Schluß nochmal kontrollieren
            CheckArtikelAttribute()
        End If
    End Sub

    ''' <summary>
    ''' Does for categories what CmdArtKorrigieren_Click does for articles. It deletes category
    ''' attribute rows whose category is gone, then inserts attribute rows for categories that have
    ''' none. Answering No leaves the method right away.
    ''' </summary>
    Private Sub CmdArtKatKorrigieren_Click(sender As Object, e As EventArgs) Handles cmdArtKatKorrigieren.Click
        Dim SqlString As String
        Dim icounter As Integer
        Dim iCount As Integer
        Dim myDataRow As DataRow

        Meldung = "Die Einträge werden in der Attributetabelle vorgenommen. Die Tabelleneinträge werden dabei nur so korrigiert, dass die Artikelkategorie prinzipiell gültig ist. Die bei der Kategorie evtl. hinterlegten Attributeinträge werden hier nicht in den Shop geladen." & vbCrLf & "Korrigieren?"
        Dim myResult = MessageBox.Show(Meldung, "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If myResult = DialogResult.No Then Exit Sub

        ' Finds s_categories_attributes rows whose categoryID matches no category. The results are
        ' filled under the table name "s_categories", which the second phase reuses.
        SqlString = "SELECT "
        SqlString += " `s_categories_attributes`.`id`"
        SqlString += " FROM "
        SqlString += " `s_categories_attributes`"
        SqlString += " LEFT OUTER JOIN `s_categories` ON (`s_categories_attributes`.`categoryID` = `s_categories`.`id`)"
        SqlString += " where s_categories.id is null;"
        MySQLFillDataset("s_categories", 370, "", SqlString, "")
        ' The statement is logged after the fill. Only the row count read below decides whether
        ' anything is deleted.
        Protokoll.WriteEntryProcedure(SqlString, 10)

        Try
            iCount = MySQLDataset.Tables("s_categories").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei ArtKatKorrigieren: " & ex.Message & vbCrLf & SqlString)
            iCount = 0
        End Try
        If iCount <> 0 Then
            icounter = 0
            Dim lmax As Integer = iCount
            lblFortschritt.Text = "0 / " & lmax.ToString
            lblFortschritt.Visible = True
            lblFortschritt.Visible = True

            ' The same one-extra maximum is used as for articles, so the bar reaches its end only
            ' when it is set after the loop.
            pBarFortschritt.Maximum = lmax + 1
            pBarFortschritt.Minimum = 0
            pBarFortschritt.Visible = True
            pBarFortschritt.Value = 0
            For Each myDataRow In MySQLDataset.Tables("s_categories").Rows
                SqlString = "delete from s_categories_attributes where id=" & myDataRow.Item("id").ToString
                MySQLExecuteSQLNonQuery(SqlString, False)
                Protokoll.WriteEntryProcedure(SqlString, 10)
                icounter += 1
                If icounter Mod 5 = 0 Then
                    Application.DoEvents()
                    pBarFortschritt.Value = icounter
                    lblFortschritt.Text = icounter.ToString & " / " & lmax.ToString
                    Refresh()
                End If
            Next
            pBarFortschritt.Value = pBarFortschritt.Maximum
            lblFortschritt.Text = lmax.ToString & " / " & lmax.ToString
        End If

        ' Finds categories with no attribute row. The category with id 1 is excluded, so it is
        ' never given an attribute row here. CheckArtikelKategorieAttribute uses the same filter,
        ' so the check and the correction agree.
        SqlString = "SELECT "
        SqlString += " `s_categories`.`id` as scid,"
        SqlString += " `s_categories_attributes`.`id` as scaid"
        SqlString += "  FROM "
        SqlString += " `s_categories_attributes`"
        SqlString += " RIGHT OUTER JOIN `s_categories` ON (`s_categories_attributes`.`categoryID` = `s_categories`.`id`)"
        SqlString += "  WHERE "
        SqlString += " `s_categories_attributes`.`id` IS NULL and s_categories.id<>1"

        Protokoll.WriteEntryProcedure(SqlString, 10)
        MySQLFillDataset("s_categories", 370, "", SqlString, "")

        Try
            iCount = MySQLDataset.Tables("s_categories").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei ArtKatKorrigieren: " & ex.Message & vbCrLf & SqlString)
            iCount = 0
        End Try
        If iCount <> 0 Then
            Dim lmax As Integer = iCount
            lblFortschritt.Text = "0 / " & lmax.ToString
            lblFortschritt.Visible = True
            lblFortschritt.Visible = True

            pBarFortschritt.Maximum = lmax + 1
            pBarFortschritt.Minimum = 0
            pBarFortschritt.Visible = True
            pBarFortschritt.Value = 0

            icounter = 0
            For Each myDataRow In MySQLDataset.Tables("s_categories").Rows
                ' Each new attribute row sets only categoryID. INSERT IGNORE skips rows that would
                ' break a unique key.
                SqlString = "insert ignore into s_categories_attributes (categoryID) values (" & myDataRow.Item("scid").ToString & ");"
                MySQLExecuteSQLNonQuery(SqlString, False)
                Protokoll.WriteEntryProcedure(SqlString, 10)

                icounter += 1
                If icounter Mod 5 = 0 Then
                    Application.DoEvents()
                    pBarFortschritt.Value = icounter
                    lblFortschritt.Text = icounter.ToString & " / " & lmax.ToString
                    Refresh()
                End If
            Next
            pBarFortschritt.Value = pBarFortschritt.Maximum
        End If
        pBarFortschritt.Visible = False
        lblFortschritt.Visible = False
        Refresh()
        ' Checks the categories again, so the group color and button state show what is left after
        ' the correction.
        CheckArtikelKategorieAttribute()
    End Sub

    ''' <summary>
    ''' Does for categories what CheckArtikelAttribute does for articles. It starts green, and each
    ''' failed fill or found row switches the group to pink. The final color decides the correction
    ''' button.
    ''' </summary>
    Public Sub CheckArtikelKategorieAttribute()
        Dim SqlString As String
        Dim iCount As Integer

        grpBoxArtKat.Style.BackColor = Color.LightGreen
        lblArtKatProbleme.Text = "Alle Artikelkategorien haben auch Attributeinträge."

        ' Finds category attribute rows whose categoryID has no matching category.
        SqlString = "SELECT "
        SqlString += " `s_categories_attributes`.`id`"
        SqlString += " FROM "
        SqlString += " `s_categories_attributes`"
        SqlString += " LEFT OUTER JOIN `s_categories` ON (`s_categories_attributes`.`categoryID` = `s_categories`.`id`)"
        SqlString += " where s_categories.id is null;"

        If Not MySQLFillDataset("s_categories", 370, "", SqlString, "") Then
            grpBoxArtKat.Style.BackColor = Color.Pink
            lblArtKatProbleme.Text = "Die Prüfung der Artikelkategorieattribute ist fehlgeschlagen (Protokoll ansehen)."
        End If
        Protokoll.WriteEntryProcedure(SqlString, 10)

        Try
            iCount = MySQLDataset.Tables("s_categories").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei CheckArtikelKategorieAttribute: " & ex.Message & vbCrLf & SqlString)
            iCount = 0
        End Try

        ' Rows in the table are orphaned attribute entries. Their message is replaced if the
        ' second query also finds rows.
        If iCount > 0 Then
            grpBoxArtKat.Style.BackColor = Color.Pink
            lblArtKatProbleme.Text = "Es gibt Artikelkategorieattributeinträge ohne passende Artikelkategorien dazu."
        End If

        ' Finds categories other than id 1 that have no attribute row, using the same filter as
        ' the correction handler.
        SqlString = "SELECT "
        SqlString += " `s_categories`.`id` as scid,"
        SqlString += " `s_categories_attributes`.`id` as scaid"
        SqlString += "  FROM "
        SqlString += " `s_categories_attributes`"
        SqlString += " RIGHT OUTER JOIN `s_categories` ON (`s_categories_attributes`.`categoryID` = `s_categories`.`id`)"
        SqlString += "  WHERE "
        SqlString += " `s_categories_attributes`.`id` IS NULL and s_categories.id<>1"

        Protokoll.WriteEntryProcedure(SqlString, 10)
        If Not MySQLFillDataset("s_categories", 370, "", SqlString, "") Then
            grpBoxArtKat.Style.BackColor = Color.Pink
            lblArtKatProbleme.Text = "Die Prüfung der Artikelkategorieattribute ist fehlgeschlagen (Protokoll ansehen)."
        End If
        Protokoll.WriteEntryProcedure(SqlString, 10)

        Try
            iCount = MySQLDataset.Tables("s_categories").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei CheckArtikelKategorieAttribute (2): " & ex.Message & vbCrLf & SqlString)
            iCount = 0
        End Try

        If iCount > 0 Then
            grpBoxArtKat.Style.BackColor = Color.Pink
            lblArtKatProbleme.Text = "Es gibt Artikelkategorien ohne passende Attributeinträge"
        End If

        ' Green disables the button. Pink, from a failed query or from found rows, enables it.
        If grpBoxArtKat.Style.BackColor = Color.LightGreen Then
            cmdArtKatKorrigieren.Enabled = False
        Else
            cmdArtKatKorrigieren.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks billing addresses in both directions: attribute rows whose billingID matches no
    ''' address, and addresses that have no attribute row. Unlike the article and category checks,
    ''' the result of the fill call is not checked here. The group turns pink only when the count
    ''' read from the "suser" table is above zero.
    ''' </summary>
    Public Sub CheckBillingAttribute()
        Dim SqlString As String
        Dim iCount As Integer

        grpBoxBillingAttributProbleme.Style.BackColor = Color.LightGreen
        lblBillingAttributProbleme.Text = "Alle Rechnungsadressen haben auch Attributeinträge."

        SqlString = "SELECT "
        SqlString += " `s_user_billingaddress_attributes`.`id`"
        SqlString += " FROM "
        SqlString += " `s_user_billingaddress_attributes`"
        ' The link between an attribute row and its address is billingID to
        ' s_user_billingaddress.id.
        SqlString += " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user_billingaddress_attributes`.`billingID` = `s_user_billingaddress`.`id`)"
        SqlString += " where s_user_billingaddress.id is null;"

        MySQLFillDataset("suser", 580, "", SqlString, "")
        Protokoll.WriteEntryProcedure(SqlString, 10)

        Try
            iCount = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei CheckBillingAttribute: " & ex.Message & vbCrLf & SqlString)
            iCount = 0
        End Try

        ' This message is replaced if the second query also finds addresses without attributes.
        If iCount > 0 Then
            grpBoxBillingAttributProbleme.Style.BackColor = Color.Pink
            lblBillingAttributProbleme.Text = "Es gibt Rechnungsattributeinträge ohne passende Rechnungsadresse dazu."
        End If

        SqlString = "SELECT "
        SqlString += " `s_user_billingaddress`.`id` as subid,"
        SqlString += " `s_user_billingaddress_attributes`.`id` as subaid"
        SqlString += "  FROM "
        SqlString += " `s_user_billingaddress_attributes`"
        ' The RIGHT OUTER JOIN keeps every billing address. Addresses whose attribute id is null
        ' have no attribute row.
        SqlString += " RIGHT OUTER JOIN `s_user_billingaddress` ON (`s_user_billingaddress_attributes`.`billingID` = `s_user_billingaddress`.`id`)"
        SqlString += "  WHERE "
        SqlString += " `s_user_billingaddress_attributes`.`id` IS NULL"

        Protokoll.WriteEntryProcedure(SqlString, 10)
        MySQLFillDataset("suser", 580, "", SqlString, "")
        Protokoll.WriteEntryProcedure(SqlString, 10)

        Try
            iCount = MySQLDataset.Tables("suser").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler bei CheckBillingAttribute(2): " & ex.Message & vbCrLf & SqlString)
            iCount = 0
        End Try

        If iCount > 0 Then
            grpBoxBillingAttributProbleme.Style.BackColor = Color.Pink
            lblBillingAttributProbleme.Text = "Es gibt Rechnungsadressen ohne passende Attributeinträge"
        End If

        ' As in the other checks, only the final color decides whether cmdBillingAttributProbleme
        ' can be clicked.
        If grpBoxBillingAttributProbleme.Style.BackColor = Color.LightGreen Then
            cmdBillingAttributProbleme.Enabled = False
        Else
            cmdBillingAttributProbleme.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Lists customers that have no row in s_user_addresses. When SWVersionInteger is at least 5200
    ''' and such customers exist, it logs one line per customer and shows the group as pink.
    ''' </summary>
    Public Sub CheckNoUserAddresses()
        Dim sqlstring As String
        Dim myDataRow As DataRow = Nothing

        ' Below 5200 the query is skipped and the group is set green, so the final block disables
        ' the button.
        If SWVersionInteger < 5200 Then
            lblNoUserAddresses.Text = "wird erst ab Shopware 5.2 geprüft."
            grpBoxNoUserAddresses.Style.BackColor = Color.LightGreen
        Else
            sqlstring = "SELECT " & vbNewLine
            sqlstring += " `s_user`.`email`," & vbNewLine
            sqlstring += " `s_user`.`firstname`," & vbNewLine
            sqlstring += " `s_user`.`lastname`," & vbNewLine
            sqlstring += " `s_user_addresses`.`id` AS `suseraddresses_id`" & vbNewLine
            sqlstring += " FROM" & vbNewLine
            sqlstring += " `s_user`" & vbNewLine
            ' The LEFT OUTER JOIN keeps every customer. A null s_user_addresses id means that
            ' customer has no address at all.
            sqlstring += " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`id` = `s_user_addresses`.`user_id`)" & vbNewLine
            sqlstring += " WHERE" & vbNewLine
            sqlstring += " `s_user_addresses`.`id` IS NULL;"
            Protokoll.WriteEntryProcedure(sqlstring, 10)

            MySQLFillDataset("suser", 580, "", sqlstring, "")

            ' If the table is missing from the dataset, it is treated the same as an empty result,
            ' and the group shows green.
            If Not IsNothing(MySQLDataset.Tables("suser")) AndAlso MySQLDataset.Tables("suser").Rows.Count <> 0 Then
                Meldung = "Folgende Kunden haben keine gültigen Adresseinträge im Shop:" & vbNewLine
                Meldung += "Wenn Sie auf Korrigieren klicken werden die User im Shop gelöscht - eine Anmeldung des Kunden " & vbNewLine
                Meldung += "oder eine Bearbeitung im Backend wäre ohnehin nicht möglich." & vbNewLine

                For Each myDataRow In MySQLDataset.Tables("suser").Rows
                    ' Each customer adds one line to the message, keyed by email, so the log names
                    ' every affected account.
                    Meldung += StringNOTDBNull(myDataRow.Item("email"), "") & " hat keine Adresse(n) hinterlegt." & vbNewLine
                Next
                ' The full list goes only to the log. The label just tells the user to look there.
                Protokoll.WriteErrorEntry(Meldung)
                lblNoUserAddresses.Text = "Es gibt Kunden, die keine Adressen im Shop haben - das darf nicht sein (Protokoll ansehen)"
                grpBoxNoUserAddresses.Style.BackColor = Color.Pink
            Else
                lblNoUserAddresses.Text = "Zu jedem Kunde gibt es mind. 1 Adresse im Shop - alles in Ordnung."
                grpBoxNoUserAddresses.Style.BackColor = Color.LightGreen
            End If
        End If

        ' Both branches above set the color, and this block turns that color into the button
        ' state.
        If grpBoxNoUserAddresses.Style.BackColor = Color.LightGreen Then
            cmdNoUserAddresses.Enabled = False
        Else
            cmdNoUserAddresses.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows green with an "all in order" message only when
    ''' CheckForUngueltigeVorschaubilder_und_korrigiere returns True. Any other result shows pink
    ''' with a message saying that the inconsistencies found were corrected.
    ''' </summary>
    Public Function CheckKeinVorschaubild() As Integer
        If CheckForUngueltigeVorschaubilder_und_korrigiere() = True Then
            lblVorschaubild.Text = "Bei allen Artikeln gibt es genau 1 Vorschaubild - alles in Ordnung."
            grpBoxVorschaubild.Style.BackColor = Color.LightGreen
        Else
            lblVorschaubild.Text = "Es gab Unstimmigkeiten bei einigen Artikeln bzgl. Vorschaubild - das wurde korrigiert."
            grpBoxVorschaubild.Style.BackColor = Color.LightPink
        End If
    End Function

End Class
