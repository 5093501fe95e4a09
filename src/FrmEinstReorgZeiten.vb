' Runs one-off maintenance on the scswflex mapping table, which links local article, category and
' order records to rows in the shop's MySQL database, plus two repair actions for orders and
' categories. The reorg button runs the checked steps in a fixed order. The article mapping
' rebuild runs on a BackgroundWorker while the button handler waits in a DoEvents loop; the other
' steps then run as direct SQL on the UI thread. The worker and the UI share BGWReorg_Status and
' Abbruch_Angefordert_Counter: RunWorkerCompleted sets the status that ends the wait loop, and the
' cancel button raises the counter the loop reads. Each step fills a named table in MySQLDataset
' through a shared helper and reads its rows from that table right after the fill.
Imports System.ComponentModel
Imports PureComponents.EntrySet
Imports MySql.Data.MySqlClient

Public Class FrmEinstReorgZeiten
    ''' <summary>
    ''' Pairs with the Load handler: both pass this form and the key APPPARAMETER to the
    ''' Pure_Formularfelder helpers, so whatever the write call stores here is what the load call
    ''' reads back.
    ''' </summary>
    Private Sub FrmEinstReorgZeiten_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstReorgZeiten_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Call Pure_Formularfelder_Laden(Me, "APPPARAMETER", Nothing, Nothing)

        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Zeiten wurde aufgerufen", 999)

        ' The cancel button and progress bar appear only while a run is active;
        ' CmdReorgScSwFlex_Click shows them and hides them again on each of its exit paths.
        cmdAbbruch.Visible = False
        pBarFortschritt.Visible = False

        ' The translation and main-article checkboxes are not reset here.
        chkReorgScSwFlexArtikel.Checked = False
        chkReorgScSwFlexBestellungen.Checked = False
        chkReorgScSwFlexSimilar.Checked = False
        chkReorgScSwFlexZubehör.Checked = False

    End Sub

    ''' <summary>
    ''' Runs each checked step once, in this order: article mapping, orders, accessories,
    ''' cross-selling, translations, main articles. A failed or cancelled article step stops the run
    ''' before any later step, and those later boxes stay checked. Each finished step unchecks its
    ''' box and colours it light green, so a repeated click only redoes steps that did not reach
    ''' their end.
    ''' </summary>
    Private Sub CmdReorgScSwFlex_Click(sender As System.Object, e As System.EventArgs) Handles cmdReorgScSwFlex.Click
        Dim i1 As Integer
        Dim ME_SQL As String
        Dim delstrings As Integer = 0
        Dim delstring As String = ""
        Dim ArtikelID As Long = 0
        Dim Bestell_ArtikelNr_Shop As String = ""
        Dim InstockwcfSYNCLTZAEND As Date
        Dim MarkerZurBestimmungDerHauptArtikel As String
        Dim WertVariableBestimmungDerHauptArtikel As String = ""
        Dim UsedIdentifiers As String = ""

        ' Filled from UsedIdentifiers in the main-article step and passed to
        ' LL_GetVariables_From_BP for every variant.
        Dim delstringlist As New HashSet(Of String)

        ' Both values come from the same Feldzuweisungen row. The first is the expression whose
        ' result is a variant's main article number; the second is a comma list of identifiers
        ' used by the main-article step.
        MarkerZurBestimmungDerHauptArtikel = FBGetOneStringValue("Select Feldzuweisung from Feldzuweisungen where Feldname='SCSW_VARHAUPTARTIKELNUMMER';", "FEHLERFEHLERFEHLER", Nothing)
        UsedIdentifiers = FBGetOneStringValue("Select usedidentifiers from Feldzuweisungen where Feldname='SCSW_VARHAUPTARTIKELNUMMER';", "FEHLERFEHLERFEHLER", Nothing)

        cmdAbbruch.Visible = True
        ' Reset before each run, so cancel clicks from an earlier run do not cancel this one at
        ' once.
        Abbruch_Angefordert_Counter = 0

        lblMeldung.Style.BackColor = Color.LightGreen
        lblMeldung.Text = "gestartet..."
        lblMeldung.Visible = True
        pBarFortschritt.Visible = True

        ' With no step checked, the run ends at once and the UI returns to its idle state.
        If Not chkReorgScSwFlexBestellungen.Checked And _
           Not chkReorgScSwFlexSimilar.Checked And _
           Not chkReorgScSwFlexZubehör.Checked And _
           Not chkReorgScSwFlexArtikel.Checked And _
           Not chkReorgScSwFlexArtikTranslation.Checked And _
           Not chkReorgScSwFlexHauptartikel.Checked Then

            lblMeldung.Text = "nichts ausgewählt."
            lblMeldung.Style.BackColor = Color.Pink
            lblMeldung.Visible = True
            cmdAbbruch.Visible = False
            pBarFortschritt.Visible = False
            Exit Sub
        End If

        If chkReorgScSwFlexArtikel.Checked = True Then

            ' Set before the worker starts because the wait loop below runs while the status is
            ' LAEUFT. Only RunWorkerCompleted moves it to FERTIG or ABBRUCH.
            BGWReorg_Status = BGW_Status.LAEUFT

            ' A worker still running from an earlier, abandoned run is kept; no second run is
            ' started until it has ended.
            If BGW_ReorgSCSWFlex.IsBusy Then
                lblMeldung.Text = "Vorheriger Lauf ist noch aktiv - bitte später erneut starten."
                lblMeldung.Style.BackColor = Color.Pink
                lblMeldung.Visible = True
                cmdAbbruch.Visible = False
                pBarFortschritt.Visible = False
                Exit Sub
            End If


            ' Runs BGW_ReorgSCSWFlex_DoWork on a pool thread. Its ProgressChanged and
            ' RunWorkerCompleted events are raised on this UI thread, which is why the loop below
            ' must keep pumping messages.
            BGW_ReorgSCSWFlex.RunWorkerAsync()

            ' Without DoEvents the completion event could never run, and the status would stay
            ' LAEUFT. While the counter is non-zero, every pass sends another cancel request.
            While BGWReorg_Status = BGW_Status.LAEUFT
                If Abbruch_Angefordert_Counter > 0 Then
                    BGW_ReorgSCSWFlex.CancelAsync()
                End If

                If Abbruch_Angefordert_Counter > 3 Then
                    Exit While
                End If

                Try
                    Application.DoEvents()
                Catch ex As Exception
                    ' An exception from message pumping forces the counter past 3, so the next
                    ' pass leaves the loop and the run is reported as failed.
                    Abbruch_Angefordert_Counter = 10
                End Try
            End While

            ' The box is unchecked before the outcome is checked; on failure it turns pink instead
            ' of green, so a retry needs it ticked again.
            chkReorgScSwFlexArtikel.Checked = False

            ' Anything but FERTIG aborts the remaining steps. That covers ABBRUCH from the
            ' completion handler, and LAEUFT when cancel clicks ended the loop while the worker
            ' was still busy.
            If BGWReorg_Status <> BGW_Status.FERTIG Then
                lblMeldung.Text = "Fehler oder Abbruch!"
                lblMeldung.Style.BackColor = Color.Pink
                lblMeldung.Visible = True
                cmdAbbruch.Visible = False
                pBarFortschritt.Visible = False
                chkReorgScSwFlexArtikel.BackColor = Color.Pink

                Exit Sub
            End If

            chkReorgScSwFlexArtikel.BackColor = Color.LightGreen
        End If

        If chkReorgScSwFlexBestellungen.Checked = True Then

            chkReorgScSwFlexBestellungen.Checked = False

            chkReorgScSwFlexBestellungen.BackColor = Color.LightGreen
        End If

        If chkReorgScSwFlexZubehör.Checked = True Then

            ' Only accessory mapping rows with a negative swrefid are removed; rows with zero or
            ' positive swrefid stay.
            ME_SQL = "Delete from scswflex where swtable='zubehoer' and swrefid<0;"

            Call MySQLExecuteSQLNonQuery(ME_SQL, False)

            lblMeldung.Style.BackColor = Color.LightGreen
            lblMeldung.Text = "Zubehör erledigt."
            lblMeldung.Visible = True

            chkReorgScSwFlexZubehör.Checked = False
            chkReorgScSwFlexZubehör.BackColor = Color.LightGreen
        End If

        If chkReorgScSwFlexSimilar.Checked = True Then

            ' The same negative-swrefid rule as the accessory step, applied to the cross-selling
            ' rows.
            ME_SQL = "Delete from scswflex where swtable='similar' and swrefid<0;"

            Call MySQLExecuteSQLNonQuery(ME_SQL, False)

            lblMeldung.Style.BackColor = Color.LightGreen
            lblMeldung.Text = "Cross-Selling erledigt."
            lblMeldung.Visible = True

            chkReorgScSwFlexSimilar.Checked = False
            chkReorgScSwFlexSimilar.BackColor = Color.LightGreen
        End If

        If chkReorgScSwFlexArtikTranslation.Checked = True Then


            ' Finds translations of type article whose objectkey matches no s_articles row. The
            ' LEFT OUTER JOIN with the IS NULL test keeps only these orphans. The same pattern
            ' repeats below for configurator groups, configurator options, property options and
            ' property values.
            ME_SQL = "SELECT s_core_translations.id, s_core_translations.objecttype," & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations.objectkey, s_articles.id FROM " & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations " & vbCrLf
            ME_SQL = ME_SQL & " LEFT OUTER JOIN s_articles ON (s_core_translations.objectkey = s_articles.id)"
            ME_SQL = ME_SQL & " where s_core_translations.objecttype='article' and s_articles.id is null;"

            ' All five queries in this step fill the same table name Translation, and each delete
            ' loop reads that table right after its own fill.
            Call MySQLFillDataset("Translation", 500, "", ME_SQL, "")

            ' Errors while building or running the deletes, including a missing Translation table,
            ' are swallowed, so the next object type is still processed.
            Try

                ' Ids are batched into deletes of up to 100 OR-joined conditions. Each id appends
                ' " id=N or"; at every 100th id, Left(len-2) cuts the trailing "or" and the
                ' statement runs. Example: 250 orphans give deletes at ids 100 and 200, and the
                ' remaining 50 are deleted after the loop.
                delstring = "delete from s_core_translations where "
                ME_SQL = delstring
                delstrings = 0
                For Each re1 As DataRow In MySQLDataset.Tables("Translation").Rows

                    ME_SQL = ME_SQL & " id=" & re1("id").ToString & " or"

                    delstrings = delstrings + 1

                    If (delstrings Mod 100) = 0 Then
                        ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)

                        Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                        ME_SQL = delstring
                    End If
                Next

                ' Sends the last partial batch. With zero orphans, delstrings is 0 and 0 Mod 100
                ' is 0, so no bare "where" statement is sent. An exact multiple of 100 also skips
                ' this, because the loop has already flushed every id.
                If (delstrings Mod 100) <> 0 Then
                    ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                    Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                End If

            Catch ex As Exception

            End Try


            ' Configurator group translations: the same orphan search and batched delete, joined
            ' on s_article_configurator_groups.
            ME_SQL = "SELECT s_core_translations.id, s_core_translations.objecttype," & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations.objectkey, s_article_configurator_groups.id FROM " & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations " & vbCrLf
            ME_SQL = ME_SQL & " LEFT OUTER JOIN s_article_configurator_groups ON (s_core_translations.objectkey = s_article_configurator_groups.id)"
            ME_SQL = ME_SQL & " where s_core_translations.objecttype='configuratorgroup' and s_article_configurator_groups.id is null;"

            Call MySQLFillDataset("Translation", 500, "", ME_SQL, "")

            Try

                delstring = "delete from s_core_translations where "
                ME_SQL = delstring
                delstrings = 0
                For Each re1 As DataRow In MySQLDataset.Tables("Translation").Rows

                    ME_SQL = ME_SQL & " id=" & re1("id").ToString & " or"

                    delstrings = delstrings + 1

                    If (delstrings Mod 100) = 0 Then
                        ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                        Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                        ME_SQL = delstring
                    End If
                Next

                If (delstrings Mod 100) <> 0 Then
                    ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                    Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                End If

            Catch ex As Exception

            End Try

            ' Configurator option translations, joined on s_article_configurator_options.
            ME_SQL = "SELECT s_core_translations.id, s_core_translations.objecttype," & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations.objectkey, s_article_configurator_options.id FROM " & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations " & vbCrLf
            ME_SQL = ME_SQL & " LEFT OUTER JOIN s_article_configurator_options ON (s_core_translations.objectkey = s_article_configurator_options.id)"
            ME_SQL = ME_SQL & " where s_core_translations.objecttype='configuratoroption' and s_article_configurator_options.id is null;"

            Call MySQLFillDataset("Translation", 500, "", ME_SQL, "")

            Try

                delstring = "delete from s_core_translations where "
                ME_SQL = delstring
                delstrings = 0
                For Each re1 As DataRow In MySQLDataset.Tables("Translation").Rows

                    ME_SQL = ME_SQL & " id=" & re1("id").ToString & " or"

                    delstrings = delstrings + 1

                    If (delstrings Mod 100) = 0 Then
                        ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                        Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                        ME_SQL = delstring
                    End If
                Next

                If (delstrings Mod 100) <> 0 Then
                    ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                    Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                End If

            Catch ex As Exception

            End Try

            ' Property option translations, joined on s_filter_options.
            ME_SQL = "SELECT s_core_translations.id, s_core_translations.objecttype," & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations.objectkey, s_filter_options.id FROM " & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations " & vbCrLf
            ME_SQL = ME_SQL & " LEFT OUTER JOIN s_filter_options ON (s_core_translations.objectkey = s_filter_options.id)"
            ME_SQL = ME_SQL & " where s_core_translations.objecttype='propertyoption' and s_filter_options.id is null;"

            Call MySQLFillDataset("Translation", 500, "", ME_SQL, "")

            Try

                delstring = "delete from s_core_translations where "
                ME_SQL = delstring
                delstrings = 0
                For Each re1 As DataRow In MySQLDataset.Tables("Translation").Rows

                    ME_SQL = ME_SQL & " id=" & re1("id").ToString & " or"

                    delstrings = delstrings + 1

                    If (delstrings Mod 100) = 0 Then
                        ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                        Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                        ME_SQL = delstring
                    End If
                Next

                If (delstrings Mod 100) <> 0 Then
                    ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                    Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                End If

            Catch ex As Exception

            End Try

            ' Property value translations, joined on s_filter_values.
            ME_SQL = "SELECT s_core_translations.id, s_core_translations.objecttype," & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations.objectkey, s_filter_values.id FROM " & vbCrLf
            ME_SQL = ME_SQL & " s_core_translations " & vbCrLf
            ME_SQL = ME_SQL & " LEFT OUTER JOIN s_filter_values ON (s_core_translations.objectkey = s_filter_values.id)"
            ME_SQL = ME_SQL & " where s_core_translations.objecttype='propertyvalue' and s_filter_values.id is null;"

            Call MySQLFillDataset("Translation", 500, "", ME_SQL, "")

            Try

                delstring = "delete from s_core_translations where "
                ME_SQL = delstring
                delstrings = 0
                For Each re1 As DataRow In MySQLDataset.Tables("Translation").Rows

                    ME_SQL = ME_SQL & " id=" & re1("id").ToString & " or"

                    delstrings = delstrings + 1

                    If (delstrings Mod 100) = 0 Then
                        ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                        Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                        ME_SQL = delstring
                    End If
                Next

                If (delstrings Mod 100) <> 0 Then
                    ME_SQL = Microsoft.VisualBasic.Left(ME_SQL, ME_SQL.Length - 2)
                    Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                End If

            Catch ex As Exception

            End Try

            ' Reported as done even when a batch above failed, because the empty Catch blocks hide
            ' such errors.
            lblMeldung.Style.BackColor = Color.LightGreen
            lblMeldung.Text = "Artikel Übersetzungen erledigt."
            lblMeldung.Visible = True

            chkReorgScSwFlexArtikTranslation.Checked = False
            chkReorgScSwFlexArtikTranslation.BackColor = Color.LightGreen
        End If

        If chkReorgScSwFlexHauptartikel.Checked = True Then

            ' All main-article mappings are removed first. The loop below then rebuilds them, and
            ' its existence check only sees rows written during this run.
            ME_SQL = "Delete from scswflex where swreffieldname='HAUPTARTIKEL';"

            Call MySQLExecuteSQLNonQuery(ME_SQL, False)

            '**** suche alle Varianten-Shopware-Artikel mit ArtikelNr 
            ME_SQL = " SELECT " & vbCrLf
            ME_SQL = ME_SQL & " `s_articles`.`id`," & vbCrLf
            ME_SQL = ME_SQL & " `s_articles`.`main_detail_id`," & vbCrLf
            ' MIN(ordernumber) picks one variant's order number to stand for the article, and the
            ' grouping yields one row per configurator article. Example: an article with variants
            ' A-2 and A-1 is looked up as A-1, because the minimum compares strings.
            ME_SQL = ME_SQL & " MIN(`s_articles_details`.`ordernumber`) AS `ordernumber`" & vbCrLf
            ME_SQL = ME_SQL & " FROM" & vbCrLf
            ME_SQL = ME_SQL & " `s_articles`" & vbCrLf
            ME_SQL = ME_SQL & " LEFT OUTER JOIN `s_articles_details` ON (`s_articles`.`id` = `s_articles_details`.`articleID`)" & vbCrLf
            ME_SQL = ME_SQL & " WHERE" & vbCrLf
            ' Articles with a non-null, non-zero configurator_set_id count as variant articles;
            ' plain articles are excluded.
            ME_SQL = ME_SQL & " `s_articles`.`configurator_set_id` IS NOT NULL AND " & vbCrLf
            ME_SQL = ME_SQL & " `s_articles`.`configurator_set_id` <> 0" & vbCrLf
            ME_SQL = ME_SQL & " GROUP BY" & vbCrLf
            ME_SQL = ME_SQL & " `s_articles`.`id`," & vbCrLf
            ME_SQL = ME_SQL & " `s_articles`.`main_detail_id`;"

            Call MySQLFillDataset("s_articles", 450, "", ME_SQL, "")

            Call Protokoll.WriteEntryProcedure(ME_SQL, 10)

            ' If the fill produced no s_articles table, the step jumps to its end label. The
            ' success message is skipped and the box stays checked.
            If IsNothing(MySQLDataset.Tables("s_articles")) Then
                Call Protokoll.WriteErrorEntry("Es gab einen Fehler die MySQLDaten zu besorgen: " & vbCrLf & ME_SQL)
                GoTo LABHauptartikel_Ende
            End If

            ' Having no variant articles is logged as information, not as an error, but it also
            ' skips the success marking.
            If MySQLDataset.Tables("s_articles").Rows.Count = 0 Then
                Call Protokoll.WriteEntryProcedure("Es gibt keine Variantenartikel in der vorhandenen Shopware Datenbank.", 999)
                GoTo LABHauptartikel_Ende
            End If

            i1 = 0
            pBarFortschritt.Visible = True
            ' The maximum is count+1, so the final Value of count stays within range.
            pBarFortschritt.Maximum = MySQLDataset.Tables("s_articles").Rows.Count + 1
            pBarFortschritt.Value = i1

            ' Empty entries and duplicates are dropped. Example: "A,,B,A" gives the set {A, B}.
            Dim myarray1() As String = UsedIdentifiers.Split(New Char() {","c})

            For Each word As String In myarray1

                If (word.Length > 0) Then
                    If Not delstringlist.Contains(word) Then
                        delstringlist.Add(word)
                    End If
                End If
            Next

            For Each re1 As DataRow In MySQLDataset.Tables("s_articles").Rows
                ArtikelID = re1("id")
                Bestell_ArtikelNr_Shop = StringNOTDBNull(re1("ordernumber"), "")

                ' The Nr index is selected and any range is cancelled before SetKey/GotoKey, so
                ' the lookup by article number runs on that index with no range in force.
                BPArtikel.Indices("Nr").Select()
                If BPArtikel.IsRanged = True Then
                    BPArtikel.CancelRange()
                End If

                BPArtikel.SetKey
                BPARTIKEL_ARTNR.AsString = Bestell_ArtikelNr_Shop
                ' A variant whose order number has no matching local article is logged and
                ' skipped, but its progress step still counts.
                If BPArtikel.GotoKey = False Then
                    Meldung = "Im büro+ kann der Variantenartikel: " & Bestell_ArtikelNr_Shop & " (ArtikelID im Shop: " & ArtikelID.ToString & ") nicht gefunden werden - er ist zur Bestimmung der Hauptartikelnummer aber notwendig."
                    Protokoll.WriteErrorEntry(Meldung)
                    GoTo LABKaufeineBestell_Position
                End If

                WertVariableBestimmungDerHauptArtikel = ""
                ' Called after GotoKey has positioned the article and before the expression is
                ' evaluated, with the identifier set built above.
                LL_GetVariables_From_BP("ARTIKEL", "ARTIKEL", True, delstringlist, False, False)
                Try
                    ' An exception and an empty result are handled the same way: the variant has
                    ' no main article number and is skipped with a log entry.
                    WertVariableBestimmungDerHauptArtikel = LL19.LL.EvaluateExpression(MarkerZurBestimmungDerHauptArtikel, True)
                Catch ex As Exception
                    WertVariableBestimmungDerHauptArtikel = ""
                End Try

                If WertVariableBestimmungDerHauptArtikel = "" Then
                    Meldung = "Kann keine Hauptartikelnummer zum Variantenartikel: " & Bestell_ArtikelNr_Shop & " finden." & vbCrLf & "Feldzuweisung lautet: " & MarkerZurBestimmungDerHauptArtikel
                    Protokoll.WriteErrorEntry(Meldung)
                    GoTo LABKaufeineBestell_Position
                End If

                ' The first variant that yields a given main article number wins. Later variants
                ' with the same number find the existing HAUPTARTIKEL row and insert nothing.
                ' Example: shop articles 17 and 23 both yielding M100 store swaid 17 if 17 comes
                ' first.
                ME_SQL = "Select ID from scswflex where screference='" & MySqlHelper.EscapeString(WertVariableBestimmungDerHauptArtikel) & "' and swreffieldname='HAUPTARTIKEL';"

                If MySQLGetIDVALUE(ME_SQL) = 0 Then

                    ' The local article's LtzAend becomes scltzaend; a null value becomes
                    ' 1900-01-01.
                    InstockwcfSYNCLTZAEND = DateNOTDBNull(BPArtikel.Fields("LtzAend").Value, #1/1/1900#)

                    ME_SQL = "insert ignore into scswflex (swtable,screference,swaid,swreffieldname,swrefid,scltzaend) values ("
                    ME_SQL = ME_SQL & " 's_articles','" & MySqlHelper.EscapeString(WertVariableBestimmungDerHauptArtikel) & "'," & ArtikelID.ToString & ",'HAUPTARTIKEL',0,'" & InstockwcfSYNCLTZAEND.ToString("yyyy-MM-dd HH:mm:ss") & "');"

                    Call MySQLExecuteSQLNonQuery(ME_SQL, False)
                End If

' Skipped variants jump here, so progress advances for every row.
LABKaufeineBestell_Position:

                i1 = i1 + 1
                pBarFortschritt.Value = i1
                Application.DoEvents()
            Next

            pBarFortschritt.Visible = False

            lblMeldung.Style.BackColor = Color.LightGreen
            lblMeldung.Text = "Hauptartikel erledigt."
            lblMeldung.Visible = True

            chkReorgScSwFlexHauptartikel.Checked = False
            chkReorgScSwFlexHauptartikel.BackColor = Color.LightGreen
' Reached normally or through the fetch-failure jumps above; those jumps bypass the success
' marking.
LABHauptartikel_Ende:
        End If

        ' Shown after every run that got past the article step, even when single steps logged
        ' errors.
        lblMeldung.Style.BackColor = Color.LightGreen
        lblMeldung.Text = "Alles abgearbeitet."
        lblMeldung.Visible = True
        cmdAbbruch.Visible = False
        pBarFortschritt.Visible = False

        cmdReorgScSwFlex.Style.BackColor = Color.LightGreen

    End Sub

    ''' <summary>
    ''' Each click raises the counter. From the fourth click on, the wait loop stops waiting; a
    ''' busy worker keeps running until it ends.
    ''' </summary>
    Private Sub CmdAbbruch_Click(sender As System.Object, e As System.EventArgs) Handles cmdAbbruch.Click

        Abbruch_Angefordert_Counter = Abbruch_Angefordert_Counter + 1

        If BGW_ReorgSCSWFlex.IsBusy Then
            BGW_ReorgSCSWFlex.CancelAsync()
        End If

        lblMeldung.Text = "Abbruch angefordert..."
        lblMeldung.Visible = True
        lblMeldung.Style.BackColor = Color.Pink

    End Sub

    ''' <summary>
    ''' Rebuilds the article part of scswflex, then writes each shop detail id back into the local
    ''' article table. Phase one replaces every s_articles and s_articles_details mapping row from
    ''' the shop's detail list and builds a map from order number to detail id. Phase two walks
    ''' every local article and stores the mapped id wherever it differs. e.Result 100 marks
    ''' success; 50 together with e.Cancel marks an edit or post failure.
    ''' </summary>
    Private Sub BGW_ReorgSCSWFlex_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW_ReorgSCSWFlex.DoWork

        Dim worker As ComponentModel.BackgroundWorker = CType(sender, ComponentModel.BackgroundWorker)

        Dim myBGWProgress As New BGWProgress

        Dim ME_SQL As String = ""
        Dim ArtikelCounter As Integer = 0
        Dim ArtikelRekordanzahl As Integer = 0
        Dim ME_SQLI As String = ""
        Dim ME_SQLstart As String = ""
        ' Name of the local article field that holds the shop detail id, read from the application
        ' parameters.
        Dim FB_SCSWWSHOPID As String = FBGetProgrammParameter("BPARTSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim InstockwcfARTNR As String = ""
        Dim InstockwcfArtikelID As Long = 0
        Dim InstockwcfadidID As Long = 0
        Dim DetailabgleichHashTable As New Hashtable
        Dim bpaktuellerHaupt_Nebenarttypenwert As Long = 0
        Dim LiveArtikelHash As New Hashtable
        Dim ArtikelNr As String = ""
        Dim InstockwcfSYNCLTZAEND As Date
        Dim ArtikelID As Long = 0

        DetailabgleichHashTable.Clear()
        LiveArtikelHash.Clear()

        ' The old mappings are deleted up front, so they stay absent until the batched inserts
        ' below have run.
        ME_SQL = "delete from scswflex where scswflex.swtable='s_articles' or scswflex.swtable='s_articles_details';"
        Call MySQLExecuteSQLNonQuery(ME_SQL, False)

        ' There is no WHERE clause, so every detail is read. The outer join keeps details without
        ' an article, with null changetime and configurator_set_id.
        ME_SQL = "SELECT `s_articles_details`.`ordernumber`,`s_articles`.`changetime`,"
        ME_SQL = ME_SQL & " `s_articles`.`main_detail_id`, `s_articles`.`configurator_set_id`,"
        ME_SQL = ME_SQL & " `s_articles_details`.`articleID` as aid,"
        ME_SQL = ME_SQL & " `s_articles_details`.`id` as adid"
        ME_SQL = ME_SQL & " FROM "
        ME_SQL = ME_SQL & " `s_articles_details`"
        ME_SQL = ME_SQL & " LEFT OUTER JOIN `s_articles` ON (`s_articles_details`.`articleID` = `s_articles`.`id`)"
        Call MySQLFillDataset("Artikel", 450, "", ME_SQL, "")

        ArtikelRekordanzahl = MySQLDataset.Tables("Artikel").Rows.Count

        myBGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        myBGWProgress.Counter = 0
        myBGWProgress.Rekordanzahl = ArtikelRekordanzahl
        myBGWProgress.Labeltext = "Artikel..."
        worker.ReportProgress(0, myBGWProgress)

        ArtikelCounter = 0
        ME_SQLI = "Insert ignore into scswflex (swtable,screference,swaid,swadid,swreffieldname,swrefid,scltzaend) values "
        ME_SQLstart = ME_SQLI

        For Each re1 As DataRow In MySQLDataset.Tables("Artikel").Rows
            InstockwcfARTNR = re1("ordernumber").ToString.Trim
            ' A null configurator_set_id reads as 0, so such rows are treated as plain articles.
            bpaktuellerHaupt_Nebenarttypenwert = LongNotDBNull(re1("configurator_set_id"), 0)
            InstockwcfArtikelID = re1("aid")
            InstockwcfadidID = re1("adid")
            InstockwcfSYNCLTZAEND = DateNOTDBNull(re1("changetime").ToString, #1/1/1900#)

            ' A plain article gets an extra s_articles row besides its detail row; a variant
            ' detail gets only the detail row. Both rows use the trimmed order number as
            ' screference and leave swreffieldname and swrefid NULL.
            If bpaktuellerHaupt_Nebenarttypenwert = 0 Then
                ME_SQLI = ME_SQLI & "( "
                ME_SQLI = ME_SQLI & "'s_articles',"
                ME_SQLI = ME_SQLI & "'" & MySqlHelper.EscapeString(InstockwcfARTNR) & "',"
                ME_SQLI = ME_SQLI & InstockwcfArtikelID.ToString & ","
                ME_SQLI = ME_SQLI & InstockwcfadidID.ToString & ","
                ME_SQLI = ME_SQLI & "NULL,"
                ME_SQLI = ME_SQLI & "NULL,"
                ME_SQLI = ME_SQLI & "'" & InstockwcfSYNCLTZAEND.ToString("yyyy-MM-dd HH:mm:ss") & "'),"
            End If

            If ME_SQLI.EndsWith(",") = False And ME_SQLI.EndsWith("swrefid,scltzaend) values ") = False Then
                ME_SQLI = ME_SQLI & ","
            End If

            ME_SQLI = ME_SQLI & "( "
            ME_SQLI = ME_SQLI & "'s_articles_details',"
            ME_SQLI = ME_SQLI & "'" & MySqlHelper.EscapeString(InstockwcfARTNR) & "',"
            ME_SQLI = ME_SQLI & InstockwcfArtikelID.ToString & ","
            ME_SQLI = ME_SQLI & InstockwcfadidID.ToString & ","
            ME_SQLI = ME_SQLI & "NULL,"
            ME_SQLI = ME_SQLI & "NULL,"
            ME_SQLI = ME_SQLI & "'" & InstockwcfSYNCLTZAEND.ToString("yyyy-MM-dd HH:mm:ss") & "'),"

            ' Only the first detail id seen for each order number is kept; blank numbers and
            ' detail id 0 are not mapped. Phase two treats an unmapped number as detail id 0.
            If InstockwcfARTNR <> "" Then
                If Not DetailabgleichHashTable.Contains(InstockwcfARTNR) Then
                    If Not InstockwcfadidID = 0 Then
                        DetailabgleichHashTable.Add(InstockwcfARTNR, InstockwcfadidID)
                    End If
                End If
            End If

            ArtikelCounter = ArtikelCounter + 1

            ' Progress is reported every 100 rows as a percentage. Example: 300 of 1200 rows
            ' reports 25.
            If ArtikelCounter Mod 100 = 0 Then

                myBGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                myBGWProgress.Counter = ArtikelCounter
                myBGWProgress.Rekordanzahl = ArtikelRekordanzahl
                myBGWProgress.Labeltext = "Artikel:"

                If ArtikelRekordanzahl > 0 Then
                    worker.ReportProgress(CInt((ArtikelCounter * 100) / ArtikelRekordanzahl), myBGWProgress)
                End If

            End If

            ' Every 200 loop rows, the collected VALUES list is sent as one insert ignore after
            ' the trailing comma is cut. A plain article adds two tuples, so one batch holds 200
            ' to 400 tuples. Example: 450 rows flush at 200 and 400, and the last 50 are sent
            ' after the loop.
            If (ArtikelCounter Mod 200) = 0 Then

                ME_SQLI = Microsoft.VisualBasic.Left(ME_SQLI, ME_SQLI.Length - 1)

                Call MySQLExecuteSQLNonQuery(ME_SQLI, False)
                ME_SQLI = ME_SQLstart
            End If

        Next

        ' Skipped when the row count is zero or an exact multiple of 200, because ME_SQLI is then
        ' back at its bare prefix.
        If ME_SQLI <> ME_SQLstart Then

            ME_SQLI = Microsoft.VisualBasic.Left(ME_SQLI, ME_SQLI.Length - 1)


            Call MySQLExecuteSQLNonQuery(ME_SQLI, False)
        End If



        ' Phase two walks every local article in number order and compares it with the map built
        ' above.
        BPArtikel.Indices("nr").Select()
        BPArtikel.First

        ArtikelRekordanzahl = BPArtikel.RecordCount

        myBGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        myBGWProgress.Counter = 0
        myBGWProgress.Rekordanzahl = ArtikelRekordanzahl
        myBGWProgress.Labeltext = "Artikel..."
        worker.ReportProgress(0, myBGWProgress)

        ArtikelCounter = 0

        Do Until BPArtikel.Eof

            ' A null shop-id field reads as 0.
            ArtikelID = LongNotDBNull(BPArtikel.Fields(FB_SCSWWSHOPID).Value, 0)

            ArtikelNr = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "")

            If ArtikelNr <> "" Then

                InstockwcfadidID = 0
                If DetailabgleichHashTable.Contains(ArtikelNr) Then
                    InstockwcfadidID = DetailabgleichHashTable(ArtikelNr)
                End If

                ' An article missing from the map gets 0, so a stale id is reset. An article whose
                ' field already equals the mapped id is not edited. Example: field 512 and map 530
                ' writes 530; field 512 with a number absent from the shop writes 0.
                If Not ArtikelID = InstockwcfadidID Then

                    InstockwcfSYNCLTZAEND = DateNOTDBNull(BPArtikel.Fields("LTZAEND").Value, #1/1/1900#)

                    ' A non-empty return from BPArtikel_Edit counts as failure. The worker stops
                    ' with Result 50 and Cancel set, which RunWorkerCompleted reports as ABBRUCH.
                    If Not BPArtikel_Edit() = "" Then
                        Protokoll.WriteErrorEntry("Ein Fehler ist aufgetreten beim Versuch den Artikel: " & ArtikelNr & " zu editieren um die Shop Artikel-DetailID einzutragen.")
                        e.Result = 50
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Automatic date setting is switched off, and the LTZAEND read just before
                    ' editing is passed back through SetupLtzAendDat, so the post carries the
                    ' record's earlier change date.
                    BPArtikel.AutoSetSatzDatum = False

                    BPArtikel.Fields(FB_SCSWWSHOPID).Value = InstockwcfadidID
                    BPArtikel.SetupLtzAendDat(InstockwcfSYNCLTZAEND)
                    ' A failed post cancels the pending edit before the worker stops.
                    Try
                        BPArtikel.Post()
                    Catch ex As Exception
                        Protokoll.WriteErrorEntry("Abbruch wegen: " & ex.Message)
                        e.Result = 50
                        BPArtikel.Cancel()
                        e.Cancel = True
                        Exit Sub
                    End Try

                End If
            End If


            ArtikelCounter = ArtikelCounter + 1

            If ArtikelCounter Mod 100 = 0 Then

                myBGWProgress.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                myBGWProgress.Counter = ArtikelCounter
                myBGWProgress.Rekordanzahl = ArtikelRekordanzahl
                myBGWProgress.Labeltext = "Artikel:"

                If ArtikelRekordanzahl > 0 Then
                    worker.ReportProgress(CInt((ArtikelCounter * 100) / ArtikelRekordanzahl), myBGWProgress)
                End If

            End If

            BPArtikel.Next
        Loop

        ' Reached only after every article has been processed; RunWorkerCompleted maps 100 to
        ' FERTIG.
        e.Result = 100

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The worker in this form only sends FORTSCHRITTSANZEIGE reports; the
    ''' MESSAGEBOX case shows a timed dialog and logs it as confirmed with cancel.
    ''' </summary>
    Private Sub BGW_ReorgSCSWFlex_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW_ReorgSCSWFlex.ProgressChanged

        Dim myBGWProgress As BGWProgress = e.UserState

        Select Case myBGWProgress.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                ' Values above the maximum are clamped below it. Example: maximum 51 and a report
                ' of 60 sets Value 50.
                If e.ProgressPercentage > pBarFortschritt.Maximum Then
                    pBarFortschritt.Value = pBarFortschritt.Maximum - 1
                Else
                    pBarFortschritt.Value = e.ProgressPercentage
                End If

            Case BGWProgressArt.MESSAGEBOX
                BGWMessagebox_Is_Visible = True
                FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime

                FrmMessageboxTimer.Messageboxmeldung = myBGWProgress.Meldung
                FrmMessageboxTimer.MessageboxTitel = "FEHLER"
                FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch

                Protokoll.WriteErrorEntry(myBGWProgress.Meldung & " - automatische Bestätigung: Abbruch")

                FrmMessageboxTimer.ShowDialog()

                BGWMessagebox_Is_Visible = False

        End Select

    End Sub

    Private Sub BGW_ReorgSCSWFlex_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW_ReorgSCSWFlex.RunWorkerCompleted

        ' The checks run in this order because RunWorkerCompletedEventArgs.Result throws when
        ' Error is set or Cancelled is true, so Result is read only after both are ruled out. Each
        ' branch sets BGWReorg_Status, which ends the wait loop in CmdReorgScSwFlex_Click.
        If Not e.Error Is Nothing Then
            Meldung = "Ein Fehler ist bei ReorgScSwFlex aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."

            Meldung = Meldung & vbCrLf
            Meldung = Meldung & "Message: " & e.Error.Message & vbCrLf
            Meldung = Meldung & "Stacktrace: " & e.Error.StackTrace.ToString & vbCrLf
            Meldung = Meldung & "Source: " & e.Error.Source & vbCrLf
            If Not IsNothing(e.Error.InnerException) Then
                Meldung = Meldung & "InnerException: " & e.Error.InnerException.ToString & vbCrLf
            End If

            Protokoll.WriteErrorEntry("BGW_ReorgSCSWFlex_RunWorkerCompleted: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, False)

            BGWReorg_Status = BGW_Status.ABBRUCH

            Exit Sub
        ElseIf e.Cancelled Then
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWReorg_Status = BGW_Status.ABBRUCH
        ElseIf CInt(e.Result) = 100 Then
            Protokoll.WriteEntryProcedure("FERTIG", 999)
            BGWReorg_Status = BGW_Status.FERTIG
        Else
            Meldung = "Ein Fehler ist bei ReorgScSwFlex aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."

            FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime

            FrmMessageboxTimer.Messageboxmeldung = Meldung
            FrmMessageboxTimer.MessageboxTitel = "FEHLER"
            FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
            FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch

            Protokoll.WriteErrorEntry(Meldung & " - automatische Bestätigung: Abbruch")

            FrmMessageboxTimer.ShowDialog()

            BGWReorg_Status = BGW_Status.ABBRUCH

        End If

    End Sub

    ''' <summary>
    ''' After confirmation, clears all order and order-position mappings, then marks orders and
    ''' positions dated before the picked date as processed. Orders on or after that date stay
    ''' unmarked. The date is formatted yyyy.MM.dd, which MySQL reads as midnight of that day, so
    ''' the picked day itself is excluded.
    ''' </summary>
    Private Sub CmdBestellungen_als_bearbeitet_markieren_Click(sender As System.Object, e As System.EventArgs) Handles cmdBestellungen_als_bearbeitet_markieren.Click

        Dim SQLI As String
        Dim i As Integer
        Dim re1 As DataRow
        Dim anz As Integer
        Dim ArtikelRekordanzahl As Integer
        Dim SP As Integer
        Dim SONDERARTNR(10) As String

        Meldung = "Alle Bestellungen werden zunächst als 'noch nicht bearbeitet' markiert." & vbCrLf
        Meldung = Meldung & "im Anschluß daran werden alle Bestellungen VOR dem eingestellten Datum als 'bearbeitet' markiert." & vbCrLf
        Meldung = Meldung & "Bestellungen, die bereits abgeholt wurden und NACH diesem Datum liegen werden beim nächsten Bestellung-Sync als 'bearbeitet' markiert und nicht neu eingelesen." & vbCrLf
        Meldung = Meldung & "Also keine Angst - Bestellungen, die schon im büro+ vorhanden sind werden niemals doppelt geladen." & vbCrLf
        Meldung = Meldung & "Diese Funktion dient in erster Linie den Kunden, die bereits mit vorherigen Versionen vom ShopConnect gearbeitet haben und legt fest, dass alte Bestellungen nicht erneut eingelesen werden." & vbCrLf & vbCrLf
        Meldung = Meldung & "Sollen alte Bestellungen VOR dem " & DTP_Bestellungen_als_bearbeitet_markieren.Text & " als bearbeitet markiert werden?"

        If MessageBox.Show(Meldung, "Bestellungen als bearbeitet markieren?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, 0, False) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        For SP = 1 To 8
            SONDERARTNR(SP) = FBGetProgrammParameter("SONDERARTNR" & SP.ToString, FBProgramParameterType.STRING, "APPPARAMETER", Nothing)
        Next

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' alle bestellungen als noch nicht bearbeitet markieren
        SQLI = "Delete from scswflex where swtable='s_order';"
        ' Both deletes run before any insert. If a later fetch fails, the affected mappings stay
        ' deleted.
        Call MySQLExecuteSQLNonQuery(SQLI, False)

        ' alle bestellpos als noch nicht bearbeitet markieren
        SQLI = "Delete from scswflex where swtable='s_order_details';"
        Call MySQLExecuteSQLNonQuery(SQLI, False)

        SQLI = "Select id,userID from s_order where s_order.ordertime < '" & Format(DTP_Bestellungen_als_bearbeitet_markieren.Value, "yyyy.MM.dd") & "';"
        Call MySQLFillDataset("s_order", 610, "", SQLI, "")


        Try
            ArtikelRekordanzahl = MySQLDataset.Tables("s_order").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler beim Versuch die Bestellungen zu laden: " & ex.Message & vbCrLf & SQLI)
            ArtikelRekordanzahl = 0
            GoTo MI_Bestellpositionen
        End Try

        If ArtikelRekordanzahl = 0 Then
            GoTo MI_Bestellpositionen
        End If

        anz = MySQLDataset.Tables("s_order").Rows.Count

        pBarFortschritt.Minimum = 0
        pBarFortschritt.Maximum = anz + 1
        pBarFortschritt.Visible = True
        pBarFortschritt.Value = 0
        lblFortschritt.Text = "0 / " & anz.ToString & " Bestellungen bearbeitet"
        lblFortschritt.Visible = True

        Refresh()

        i = 0

        For Each re1 In MySQLDataset.Tables("s_order").Rows

            ' Each order gets eleven mapping rows in one statement, all with swid set to the order
            ' id: userid, orderid, versandstatus, and sonderartnr1 to sonderartnr8. Insert ignore
            ' skips rows the table rejects as duplicates.
            SQLI = "insert ignore into scswflex (swtable,screference,swid,swreffieldname,swrefid) values "
            SQLI = SQLI & " ("
            SQLI = SQLI & "'s_order',"
            SQLI = SQLI & "'<vor_scswflex>',"
            SQLI = SQLI & re1("id").ToString & ","
            SQLI = SQLI & "'userid',"
            SQLI = SQLI & re1("userID").ToString
            SQLI = SQLI & ")"
            SQLI = SQLI & " ,("

            SQLI = SQLI & "'s_order',"
            SQLI = SQLI & "'<vor_scswflex>',"
            SQLI = SQLI & re1("id").ToString & ","
            SQLI = SQLI & "'orderid',"
            SQLI = SQLI & re1("id").ToString
            SQLI = SQLI & ")"
            SQLI = SQLI & " ,("

            SQLI = SQLI & "'s_order',"
            SQLI = SQLI & "'versandstatus',"
            SQLI = SQLI & re1("id").ToString & ","
            SQLI = SQLI & "'',"
            SQLI = SQLI & re1("id").ToString
            SQLI = SQLI & ")"

            For SP = 1 To 8
                SQLI = SQLI & " ,("

                SQLI = SQLI & "'s_order',"
                SQLI = SQLI & "'" & "sonderartnr" & SP.ToString & "',"
                SQLI = SQLI & re1("id").ToString & ","
                SQLI = SQLI & "'id',"
                SQLI = SQLI & re1("id").ToString
                SQLI = SQLI & ")"
            Next

            Call MySQLExecuteSQLNonQuery(SQLI, False)

            i = i + 1

            ' The UI is refreshed every 5 orders. The bar's maximum is anz+1, so Value i stays in
            ' range.
            If (i Mod 5) = 0 Then
                lblFortschritt.Text = i.ToString & " / " & anz.ToString & " Bestellungen bearbeitet"
                pBarFortschritt.Value = i

                Application.DoEvents()
                Refresh()
            End If

        Next

        lblFortschritt.Text = "Alle Bestellungen bearbeitet - Bestellpositionen folgen"

MI_Bestellpositionen:

        ' Positions are chosen by their order's ordertime. The WHERE on s_order drops positions
        ' whose order row is missing, despite the outer join.
        SQLI = "SELECT "
        SQLI = SQLI & " s_order.ordertime,"
        SQLI = SQLI & " s_order_details.id"
        SQLI = SQLI & " FROM "
        SQLI = SQLI & " s_order_details"
        SQLI = SQLI & " LEFT OUTER JOIN s_order ON (s_order_details.orderID = s_order.id) "
        SQLI = SQLI & " WHERE"
        SQLI = SQLI & " s_order.ordertime < '" & Format(DTP_Bestellungen_als_bearbeitet_markieren.Value, "yyyy.MM.dd") & "'"

        Call MySQLFillDataset("s_order_details", 620, "", SQLI, "")

        Try
            ArtikelRekordanzahl = MySQLDataset.Tables("s_order_details").Rows.Count
        Catch ex As Exception
            Protokoll.WriteErrorEntry("Fehler beim Versuch Bestellpositionen zu laden: " & ex.Message & vbCrLf & SQLI)
            ArtikelRekordanzahl = 0
            GoTo MI_End
        End Try

        If ArtikelRekordanzahl = 0 Then
            GoTo MI_End
        End If

        anz = ArtikelRekordanzahl

        pBarFortschritt.Minimum = 0
        pBarFortschritt.Maximum = anz + 1
        pBarFortschritt.Visible = True
        pBarFortschritt.Value = 0
        lblFortschritt.Text = "0 / " & anz.ToString & " Bestellpositionen bearbeitet"
        lblFortschritt.Visible = True

        Refresh()

        i = 0

        For Each re1 In MySQLDataset.Tables("s_order_details").Rows
            ' One row per position, with the position id as both swid and swrefid.
            SQLI = "Insert ignore into scswflex (swtable,swid,swreffieldname,swrefid) values "
            SQLI = SQLI & "('s_order_details',"
            SQLI = SQLI & re1("Id").ToString & ","
            SQLI = SQLI & "'id',"
            SQLI = SQLI & re1("Id").ToString & ")"

            Call MySQLExecuteSQLNonQuery(SQLI, False)

            i = i + 1

            If (i Mod 5) = 0 Then
                lblFortschritt.Text = i.ToString & " / " & anz.ToString & " Bestellungen bearbeitet"
                pBarFortschritt.Value = i

                Application.DoEvents()
                Refresh()
            End If

        Next

' Also reached when either fetch fails or returns nothing; the button turns green in every case.
MI_End:
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        pBarFortschritt.Visible = False
        lblFortschritt.Visible = False

        cmdBestellungen_als_bearbeitet_markieren.Style.BackColor = Color.LightGreen
        cmdBestellungen_als_bearbeitet_markieren.BackColor = Color.LightGreen
        cmdBestellungen_als_bearbeitet_markieren.Style.FillStyle = FillStyle.Flat
        cmdBestellungen_als_bearbeitet_markieren.Style.Theme = PureComponents.EntrySet.Controls.ButtonTheme.Flat

    End Sub

    ''' <summary>
    ''' The default cut-off is one day before now; the order queries use only its date part.
    ''' </summary>
    Private Sub FrmEinstReorgZeiten_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Zeiten wurde aufgerufen", 999)

        DTP_Bestellungen_als_bearbeitet_markieren.Value = DateAdd(DateInterval.Day, -1, Now)

    End Sub

    ''' <summary>
    ''' Links shop categories to local categories. For each shop category with a shopconnect_nr, the
    ''' local category with that Nr gets the shop id in the field named by the
    ''' BPARTKATSelFeld_SCSWWSHOPID parameter. A field that already holds the same id is left alone,
    ''' and a different id is only logged, so repeated runs leave existing links unchanged. Any
    ''' problem sets Fehler, which selects the closing message.
    ''' </summary>
    Private Sub CmdKatEinlesen_Click(sender As System.Object, e As System.EventArgs) Handles cmdKatEinlesen.Click
        Dim Fehler As Boolean
        Dim SQLI As String
        Dim i1 As Integer
        Dim hshopconnect_nr As Integer
        Dim scswwShopID_in_BP As Integer
        Dim FB_SCSWWSHOPID As String = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Meldung = "Wenn Sie bislang mit ShopConnect4 für Shopware gearbeitet haben, dann sind die Kategorien im büro+ mit den Kategorien im Shop anders verlinkt als im neuen ShopConnectFlex Programm." & vbCrLf
        Meldung = Meldung & "Diese Routine verlinkt einmalig die Daten." & vbCrLf
        Meldung = Meldung & "Die Routine fügt im büro+ im Selektionsfeld SCSWSHOPID einer Kategorie die ID hinzu, die diese Kategorie aktuell im Shop hat." & vbCrLf
        Meldung = Meldung & "Dieser Vorgang dürfte beliebig oft wiederholt werden, solange an der Kategoriestruktur noch nicht gearbeitet wurde." & vbCrLf

        If MessageBox.Show(Meldung, "Anpassungen durchführen?", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2, 0, False) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        SQLI = "Select id,shopconnect_nr from s_categories;"
        Call MySQLFillDataset("s_categories", 370, "", SQLI, "")

        Try
            ' An empty result jumps to the end and still reports success; a missing table raises
            ' an error here, which is logged.
            If MySQLDataset.Tables("s_categories").Rows.Count = 0 Then
                GoTo LABKatEinlesen_weiter_ex
            End If
        Catch ex As Exception
            Meldung = "Es gab einen Fehler beim Versuch die Kategorien in ein Dataset einzulesen: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
            GoTo LABKatEinlesen_weiter_ex
        End Try

        pBarFortschritt.Minimum = 0
        pBarFortschritt.Maximum = MySQLDataset.Tables("s_categories").Rows.Count + 1
        pBarFortschritt.Visible = True
        pBarFortschritt.Value = 0

        i1 = 0
        For Each re1 As DataRow In MySQLDataset.Tables("s_categories").Rows

            hshopconnect_nr = 0

            ' A value that cannot be read stays 0 and is handled as a missing shopconnect_nr.
            Try
                hshopconnect_nr = IntegerNotDBNull(re1("shopconnect_nr"), 0)
            Catch ex As Exception

            End Try

            If hshopconnect_nr <> 0 Then

                BPArtikelkategorien.Indices("Nr").Select
                BPArtikelkategorien.SetKey
                BPArtikelkategorien.Fields("Nr").AsInteger = hshopconnect_nr

                If BPArtikelkategorien.GotoKey Then

                    scswwShopID_in_BP = IntegerNotDBNull(BPArtikelkategorien.Fields(FB_SCSWWSHOPID).Value, 0)

                    ' Only an empty (0) shop id is filled in. If the edit or post fails, the edit
                    ' is cancelled before the next category.
                    If scswwShopID_in_BP = 0 Then
                        Try
                            BPArtikelkategorien_Edit()
                            BPArtikelkategorien.Fields(FB_SCSWWSHOPID).Value = IntegerNotDBNull(re1("id"), 0)
                            BPArtikelkategorien.Post()
                        Catch ex As Exception
                            Meldung = "Die Kategorie mit der ShopConnectNr: " & hshopconnect_nr & " konnte nicht bearbeitet werden: " & ex.Message
                            Protokoll.WriteErrorEntry(Meldung)
                            BPArtikelkategorien.Cancel()
                            Fehler = True
                        End Try
                    Else
                        ' A different stored id is never overwritten; both ids are only logged.
                        If Not scswwShopID_in_BP = IntegerNotDBNull(re1("id"), 0) Then
                            Meldung = "Bei der Kategorie: '" & StringNOTDBNull(BPArtikelkategorien.Fields("Bez").Text, "") & "' (Nr: " & BPArtikelkategorien.Fields("Nr").Value.ToString & ") ist die Shop-ID: " & scswwShopID_in_BP.ToString & " hinterlegt. Es müsste aber die " & IntegerNotDBNull(re1("id"), 0).ToString & " sein!"
                            Protokoll.WriteErrorEntry(Meldung)
                            Fehler = True
                        End If
                    End If
                Else
                    Meldung = "Die Kategorie im Shop mit der ShopConnectNr: " & hshopconnect_nr & " ist im büro+ nicht vorhanden. Die Zuweisung kann nicht automatisch erfolgen."
                    Protokoll.WriteErrorEntry(Meldung)
                    Fehler = True
                End If
            Else
                Meldung = "Konnte bei der Kategorie " & re1("shopconnect_nr").ToString & " keine shopconnect_nr auslesen."
                Protokoll.WriteErrorEntry(Meldung)
                Fehler = True
            End If

            i1 = i1 + 1

            pBarFortschritt.Value = i1
            Application.DoEvents()

        Next

LABKatEinlesen_weiter_ex:

        pBarFortschritt.Visible = False

        ' Fehler starts as False and is only ever set to True, so one failed category is enough to
        ' show the warning.
        If Fehler Then
            MessageBox.Show("Routine abgearbeitet aber es gab Fehler. Bitte prüfen Sie das Protokoll!")
        Else
            MessageBox.Show("Fertig - alles in Ordnung.")
        End If

    End Sub

End Class
