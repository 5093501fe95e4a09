' Runs one-off maintenance jobs against the shop's MySQL tables, the FTP media folder and the
' BPArtikel records, each started by its own button. The variant, main-article, empty-group, BP
' and stock jobs run on the UI thread after one or two Yes/No confirmations and move
' pBarFortschritt as they go. The thumbnail and media-folder jobs run on the BGW_Thumbnail and
' BGW_MediaFolder workers, while the click handler spins on DoEvents until the matching
' BGWUP_Thumbnail_Status or BGWUP_Mediafolder_Status leaves LAEUFT. Each DoWork sends BGWProgress
' values to its ProgressChanged handler and sets e.Result to 100 on success, which
' RunWorkerCompleted turns into FERTIG; errors, cancellation and any other result become ABBRUCH.
' The shared Abbruch_Angefordert_Counter, raised by cmdAbbruch, drives cancellation, and past
' three clicks it replaces a worker that is still busy. Query results pass through the shared
' MySQLDataset under fixed table names, and message text through the shared Meldung string.
Imports Chilkat
Imports System.Math
Imports System.IO
Imports System.IO.File
Imports System.Security.Cryptography
Imports System.Data
Imports System.ComponentModel
Imports BpNT


Public Class FrmEinstReorgArtikel

    ''' <summary>
    ''' Runs on every close, whichever job ran, and passes the form itself and the "APPPARAMETER"
    ''' section to Pure_Formularfelder_Schreiben.
    ''' </summary>
    Private Sub FrmEinstReorgArtikel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Pure_Formularfelder_Schreiben(Me, "APPPARAMETER", Nothing, Nothing)
    End Sub

    Private Sub FrmEinstReorgArtikel_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Sets the starting state of the controls. The progress bar begins hidden, and after that
        ' only the jobs themselves show it.
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Artikel wurde aufgerufen", 999)
        pBarFortschritt.Visible = False
        ' The BP check loops from 1 to this count, so with zero enabled variant slots it has
        ' nothing to compare. The button is disabled and its label says so.
        If BPAnzahl_freigeschalteter_Artikelvarianten = 0 Then
            Me.cmdBPAuspraegungprüfen.Enabled = False
            Me.lblBPAuspraegungprüfen.Text = "Ausprägungen im büro+ prüfen (deaktiviert)"
        Else
            Me.cmdBPAuspraegungprüfen.Enabled = True
            Me.lblBPAuspraegungprüfen.Text = "Ausprägungen im büro+ prüfen"
        End If
        ' The thumbnail job is offered only when UseAPIMedienViaFTP reads as true. The empty Else
        ' leaves the controls as the designer set them.
        If Not CBool(FBGetProgrammParameter("UseAPIMedienViaFTP", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
            Me.cmdResizeImage.Visible = False
            Me.lblResizeImage.Visible = False
        Else
        End If

    End Sub

    Private Sub CmdResizeImage_Click(sender As Object, e As System.EventArgs) Handles cmdResizeImage.Click
        Dim res As DialogResult

        Meldung = "Was macht diese Funktion ?" & vbCrLf
        Meldung &= "Der Shop speichert intern zu jedem einzelnen Bild noch x weitere gleiche Bilder in unterschiedlicher Auflösung." & vbCrLf
        Meldung &= "Wenn Sie den Artikel beispielsweise in der Übersicht ansehen, wird das Bild dazu in einer anderen Größe benötigt als beim Artikel selbst." & vbCrLf
        Meldung &= "Diese Funktion berechnet zu jedem Vollbild eines Artikels im Shop dessen x kleinere weitere Thumbnailbilder." & vbCrLf
        Meldung &= "Diese Funktion dauert für jeweils ca. 1 Artikelbild je nach Internetgeschwindigkeit ca. 1 Sekunde." & vbCrLf
        Meldung &= "Der Vorgang würde sofort nach Bestätigung durchgeführt werden und lässt sich nicht abbrechen." & vbCrLf
        Meldung &= vbCrLf
        Meldung &= "Sollen wirklich alle Thumbnailbilder neu gerechnet werden?"
        ' Button2 is the default, so pressing Enter answers No.
        res = MessageBox.Show(Meldung, "Thumbnailbilder neu rechnen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If res = Windows.Forms.DialogResult.No Then
        Else
            ' A worker still busy from an earlier run is asked to stop first. CancelAsync only
            ' sets CancellationPending, and DoWork checks that once per media row.
            If Me.BGW_Thumbnail.IsBusy Then
                Me.BGW_Thumbnail.CancelAsync()
            End If
            ' More than three cancel clicks since the last reset mean the user gave up on a stuck
            ' run. A busy worker is then replaced and the counter cleared, but no new run starts;
            ' the next click on this button starts one.
            If Abbruch_Angefordert_Counter > 3 Then
                If BGW_Thumbnail.IsBusy Then
                    Try
                        BGW_Thumbnail.Dispose()
                    Catch ex As Exception
                    End Try
                    ' BGW_Thumbnail is bound through Handles, so assigning a new instance moves
                    ' the DoWork, ProgressChanged and RunWorkerCompleted handlers onto it. A new
                    ' BackgroundWorker starts with both flags off, and ReportProgress would throw
                    ' without the first one, so both are set again.
                    BGW_Thumbnail = New BackgroundWorker
                    BGW_Thumbnail.WorkerReportsProgress = True
                    BGW_Thumbnail.WorkerSupportsCancellation = True
                End If
                Abbruch_Angefordert_Counter = 0
            Else
                Abbruch_Angefordert_Counter = 0
                Protokoll.WriteEntryProcedure("BGWUP_Thumbnail_Status = LAEUFT", 999)
                ' The status must be LAEUFT before the worker starts, because the wait loop below
                ' ends only when RunWorkerCompleted changes it.
                BGWUP_Thumbnail_Status = BGW_Status.LAEUFT
                If BGW_Thumbnail.IsBusy Then
                    Try
                        BGW_Thumbnail.Dispose()
                    Catch ex As Exception

                    End Try
                    BGW_Thumbnail = New BackgroundWorker
                    BGW_Thumbnail.WorkerReportsProgress = True
                    BGW_Thumbnail.WorkerSupportsCancellation = True
                End If
                BGW_Thumbnail.RunWorkerAsync()
                ' Busy-waits on the UI thread. ProgressChanged, RunWorkerCompleted and cmdAbbruch
                ' clicks all run on this thread, so DoEvents has to keep pumping messages; without
                ' it the status would never leave LAEUFT.
                While BGWUP_Thumbnail_Status = BGW_Status.LAEUFT
                    ' Once any cancel click has come in, the cancellation request is repeated on
                    ' every pass. More than three clicks end the wait without waiting for the
                    ' worker.
                    If Abbruch_Angefordert_Counter > 0 Then
                        BGW_Thumbnail.CancelAsync()
                    End If
                    If Abbruch_Angefordert_Counter > 3 Then
                        Exit While
                    End If

                    Try
                        System.Windows.Forms.Application.DoEvents()
                    Catch ex As Exception
                        ' An exception while pumping messages is treated like many cancel clicks:
                        ' 10 is above 3, so the next pass leaves the loop.
                        Abbruch_Angefordert_Counter = 10
                    End Try
                End While
                ' Hides the progress controls that ProgressChanged made visible during the run.
                pBarFortschritt.Visible = False
                Me.lblFortschritt.Visible = False
                Me.cmdAbbruch.Visible = False
                ' ABBRUCH covers an error, a cancellation and a result other than 100, as set in
                ' BGW_Thumbnail_RunWorkerCompleted.
                If BGWUP_Thumbnail_Status = BGW_Status.ABBRUCH Then
                    MessageBox.Show("Abbruch beim Generieren der Thumbnails")
                Else
                    MessageBox.Show("Alle Thumbnails generiert - bitte Protokoll ansehen.")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes configurator option links from each article's set when none of that article's own
    ''' detail rows use the option. Runs entirely on the UI thread and can't be cancelled.
    ''' </summary>
    Private Sub CmdUnusedVariants_Click(sender As Object, e As System.EventArgs) Handles cmdUnusedVariants.Click
        Dim sqlstring As String
        Dim ds As DataRow = Nothing
        Dim ds2 As DataRow = Nothing
        Dim zg As Integer = 0
        Dim res As DialogResult
        Dim shopCache_auto As Boolean = False
        Dim AnzConfigVarianten As Integer = 0

        ' When ShopCache_Nie_Leeren is true the shop cache is left alone at the end. Otherwise
        ' Shopcache_leeren(False) runs once, after all articles.
        shopCache_auto = FBGetProgrammParameter("ShopCache_Nie_Leeren", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        Meldung = "Was macht diese Funktion ?" & vbCrLf
        Meldung &= "Wenn es einmal eine Variante von einem Artikel gab, der Artikel aber nicht mehr vorhanden ist, dann wird diese Variante dennoch in der Auswahl der möglichen Varianten angezeigt." & vbCrLf
        Meldung &= "Diese Routine prüft alle Varianten eines 'Hauptartikels', ob es dazu auch wirklich noch den Variantenartikel gibt." & vbCrLf
        Meldung &= "Da diese Routine Daten löschen kann erstellen Sie unbedingt vor der Durchführung eine Datensicherung der MySQL Datenbanktabelle!"
        Meldung &= "Der Vorgang würde sofort nach Bestätigung durchgeführt werden und lässt sich nicht abbrechen." & vbCrLf
        Meldung &= vbCrLf
        Meldung &= "Sollen wirklich alle Varianten geprüft werden?"
        res = MessageBox.Show(Meldung, "Varianten prüfen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If res = Windows.Forms.DialogResult.No Then
        Else
            Meldung = "Stop - hier geht es nur weiter, wenn bestätigt wird, dass eine Datensicherung der MySQL Datenbank vorhanden ist!"
            res = MessageBox.Show(Meldung, "Datensicherung vorhanden?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If res = Windows.Forms.DialogResult.No Then
            Else
                ' Loads every article with its set id into MySQLDataset table s_articles. The
                ' bar's maximum is one above the row count, so the last Value assigned, which
                ' equals the count, stays in range.
                sqlstring = "Select id,configurator_set_id from s_articles;"
                MySQLFillDataset("s_articles", 450, "", sqlstring, "")
                pBarFortschritt.Minimum = 0
                pBarFortschritt.Maximum = MySQLDataset.Tables("s_articles").Rows.Count + 1
                Me.pBarFortschritt.Visible = True
                Me.lblFortschritt.Visible = True
                For Each ds In MySQLDataset.Tables("s_articles").Rows
                    ' ist es ein mainartikel?
                    If StringNOTDBNull(ds("configurator_set_id").ToString, "") = "" Then
                        ' A DBNull set id becomes an empty string through ToString, so articles
                        ' without a configurator set are only logged and counted.
                        Protokoll.WriteEntry("Bei der ArtikelID: " & ds("id").ToString & " wurden keine Varianten gefunden.", 999)
                        GoTo Schritt_Zwei
                    End If

                    ' The joins follow set to set options, then to the articles using each option,
                    ' then to their detail rows. The WHERE keeps only detail rows of this same
                    ' article, so each result row names an option of the set that one of the
                    ' article's own variants still uses. Rows with a NULL articleID fail the
                    ' equality and drop out, which makes the outer joins behave like inner ones.
                    sqlstring = "SELECT "
                    sqlstring &= " `s_articles`.`id`,"
                    sqlstring &= " `s_article_configurator_set_option_relations`.`set_id`,"
                    sqlstring &= " `s_article_configurator_set_option_relations`.`option_id`,"
                    sqlstring &= " `s_article_configurator_option_relations`.`article_id`,"
                    sqlstring &= " `s_articles_details`.`articleID`"
                    sqlstring &= " FROM "
                    sqlstring &= " `s_articles`"
                    sqlstring &= " LEFT OUTER JOIN `s_article_configurator_set_option_relations` ON (`s_articles`.`configurator_set_id` = `s_article_configurator_set_option_relations`.`set_id`)"
                    sqlstring &= " LEFT OUTER JOIN `s_article_configurator_option_relations` ON (`s_article_configurator_set_option_relations`.`option_id` = `s_article_configurator_option_relations`.`option_id`)"
                    sqlstring &= " LEFT OUTER JOIN `s_articles_details` ON (`s_article_configurator_option_relations`.`article_id` = `s_articles_details`.`id`)"
                    sqlstring &= " WHERE"
                    sqlstring &= " `s_articles`.`id` = " & ds("id").ToString & " AND "
                    sqlstring &= " `s_articles_details`.`articleID` = " & ds("id").ToString

                    MySQLFillDataset("gultige_config", 950, "", sqlstring, "")

                    AnzConfigVarianten = 0
                    ' If the result table can't be read, the error is logged and the count taken
                    ' as zero. That leads into the delete-all branch below.
                    Try
                        AnzConfigVarianten = MySQLDataset.Tables("gultige_config").Rows.Count
                    Catch ex As Exception
                        AnzConfigVarianten = 0
                        Protokoll.WriteErrorEntry("Fehler bei UnusedVariants: " & ex.Message & vbCrLf & sqlstring)
                    End Try
                    ' No option is used at all, so every option link of the set is removed and the
                    ' article is counted.
                    If AnzConfigVarianten = 0 Then
                        sqlstring = "Delete from s_article_configurator_set_option_relations where set_id = " & ds("configurator_set_id").ToString
                        MySQLExecuteSQLNonQuery(sqlstring, False)
                        GoTo Jetzt_mach_weiter
                    End If

                    ' sonst vorhandene gültige Varianten untereinander löschen
                    ' die option_id und configurator_set_id darf nur noch in der db vorkommen
                    sqlstring = "Delete from s_article_configurator_set_option_relations where "
                    ' Builds one condition per used option, each excluding that option. Example
                    ' with set 3 and used options 5 and 7: "(set_id = 3 and option_id<>5) and
                    ' (set_id = 3 and option_id<>7)" deletes every option of set 3 except 5 and 7.
                    ' An option used by several variants repeats its condition, which doesn't
                    ' change the result.
                    For Each ds2 In MySQLDataset.Tables("gultige_config").Rows
                        sqlstring &= " (set_id = " & ds("configurator_set_id").ToString & " and option_id<>" & ds2("option_id").ToString & ") and "
                    Next
                    ' Each condition ends in ") and ", and cutting five characters removes " and
                    ' ", leaving the closing parenthesis. With no rows the string would still end
                    ' in "where ", so nothing would run; that case was already handled above.
                    If sqlstring.EndsWith("and ") Then
                        sqlstring = Strings.Left(sqlstring, sqlstring.Length - 5)
                        MySQLExecuteSQLNonQuery(sqlstring, False)
                    End If
' Both labels mark the same spot, so skipped and processed articles alike advance the counter and
' the bar.
Jetzt_mach_weiter:
Schritt_Zwei: ' das ist bei Standardvarianten
                    zg = zg + 1
                    pBarFortschritt.Value = zg
                Next
                ' Runs once after the loop, not per article, and only when ShopCache_Nie_Leeren
                ' was false.
                If Not shopCache_auto Then Shopcache_leeren(False)
                pBarFortschritt.Visible = False
                Me.lblFortschritt.Visible = False
                MessageBox.Show("Alles abgearbeitet.")
            End If
        End If
        Exit Sub


    End Sub

    ''' <summary>
    ''' Deletes articles that have no detail row at all, then calls CheckMainDetailID and clears the
    ''' shop cache unless ShopCache_Nie_Leeren is set. Runs on the UI thread without cancellation.
    ''' </summary>
    Private Sub CmdCheckMainID_Click(sender As Object, e As System.EventArgs) Handles cmdCheckMainID.Click
        Dim sqlstring As String
        Dim ds As DataRow
        Dim zg As Integer
        Dim res As DialogResult

        Dim shopCache_auto As Boolean = FBGetProgrammParameter("ShopCache_Nie_Leeren", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        Meldung = "Was macht diese Funktion ?" & vbCrLf
        Meldung &= "Es wird geprüft, ob zu einem Artikel mit Varianten auch eine gültige Standardvariante hinterlegt ist - wenn nicht wird eine zugewiesen." & vbCrLf
        Meldung &= "Da diese Routine Daten löschen kann erstellen Sie unbedingt vor der Durchführung eine Datensicherung der MySQL Datenbanktabelle!"
        Meldung &= "Der Vorgang würde sofort nach Bestätigung durchgeführt werden und lässt sich nicht abbrechen." & vbCrLf
        Meldung &= vbCrLf
        Meldung &= "Sollen wirklich alle Hauptvarianten geprüft werden?"
        res = MessageBox.Show(Meldung, "Hauptvarianten prüfen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If res = DialogResult.No Then
        Else
            Meldung = "Stop - hier geht es nur weiter, wenn bestätigt wird, dass eine Datensicherung der MySQL Datenbank vorhanden ist!"
            res = MessageBox.Show(Meldung, "Datensicherung vorhanden?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If res = Windows.Forms.DialogResult.No Then
            Else
                ' The LEFT JOIN with "articleID IS NULL" keeps only s_articles rows that no
                ' s_articles_details row points to.
                sqlstring = "SELECT "
                sqlstring &= " `s_articles`.`id`,"
                sqlstring &= " `s_articles`.`name`,"
                sqlstring &= " `s_articles_details`.`articleID`,"
                sqlstring &= " `s_articles_details`.`ordernumber`"
                sqlstring &= " FROM "
                sqlstring &= " `s_articles`"
                sqlstring &= " LEFT OUTER JOIN `s_articles_details` ON (`s_articles`.`id` = `s_articles_details`.`articleID`)"
                sqlstring &= " WHERE "
                sqlstring &= " `s_articles_details`.`articleID` IS NULL"
                MySQLFillDataset("s_articles", 450, "", sqlstring, "")
                pBarFortschritt.Minimum = 0
                pBarFortschritt.Maximum = MySQLDataset.Tables("s_articles").Rows.Count + 1
                Me.pBarFortschritt.Visible = True
                Me.lblFortschritt.Visible = True

                ' Each orphan is deleted by its id, one statement at a time. An empty result goes
                ' straight to CheckMainDetailID.
                For Each ds In MySQLDataset.Tables("s_articles").Rows
                    sqlstring = "Delete from s_articles where s_articles.id = " & ds("id").ToString
                    MySQLExecuteSQLNonQuery(sqlstring, False)
                    zg = zg + 1
                    pBarFortschritt.Value = zg
                Next
                ' CheckMainDetailID is called only after every orphan delete has been sent.
                CheckMainDetailID()
                If Not shopCache_auto Then Shopcache_leeren(False)
                pBarFortschritt.Visible = False
                Me.lblFortschritt.Visible = False
                MessageBox.Show("Alles abgearbeitet.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes a set-to-group link when the group has no option left in the article's set. Runs on
    ''' the UI thread without cancellation.
    ''' </summary>
    Private Sub CmdCheckEmptyVars_Click(sender As Object, e As System.EventArgs) Handles cmdCheckEmptyVars.Click
        Dim sqlstring As String
        Dim ds As DataRow
        Dim zg As Integer = 0
        Dim Anzahl As Integer
        Dim res As DialogResult
        Dim AnzGroup As Long
        Dim AnzArtikel As Long
        Dim shopCache_auto As Boolean = FBGetProgrammParameter("ShopCache_Nie_Leeren", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)

        Meldung = "Was macht diese Funktion ?" & vbCrLf
        Meldung &= "Wenn einmal einem Artikel zwei Varianten zugewiesen waren - nun aber nur noch eine, dann bleibt die zweite Variantenauswahl im Shop bestehen." & vbCrLf
        Meldung &= "Diese Routine löscht die zweite, ohnehin leere und ungültige Variantenauswahl aus dem Shop."
        Meldung &= "Der Vorgang würde sofort nach Bestätigung durchgeführt werden und lässt sich nicht abbrechen." & vbCrLf
        Meldung &= vbCrLf
        Meldung &= "Sollen wirklich alle Hauptvarianten geprüft werden?"
        res = MessageBox.Show(Meldung, "Hauptvarianten prüfen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If res = Windows.Forms.DialogResult.No Then
        Else
            Meldung = "Stop - hier geht es nur weiter, wenn bestätigt wird, dass eine Datensicherung der MySQL Datenbank vorhanden ist!"
            res = MessageBox.Show(Meldung, "Datensicherung vorhanden?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If res = Windows.Forms.DialogResult.No Then
            Else
                ' Only articles with a set id are loaded, so the direct assignments to Long below
                ' never meet DBNull.
                sqlstring = "Select id,configurator_set_id from s_articles where s_articles.configurator_set_id is not null;"
                MySQLFillDataset("s_articles", 450, "", sqlstring, "")
                pBarFortschritt.Minimum = 0
                pBarFortschritt.Maximum = MySQLDataset.Tables("s_articles").Rows.Count + 1
                Me.pBarFortschritt.Visible = True
                Me.lblFortschritt.Visible = True
                For Each row As DataRow In MySQLDataset.Tables("s_articles").Rows
                    ' AnzGroup holds the article's configurator_set_id and AnzArtikel the article
                    ' id, whatever the names suggest.
                    AnzGroup = row("configurator_set_id")
                    AnzArtikel = row("id")
                    ' Lists every group linked to the set, and each group is checked on its own.
                    sqlstring = "Select group_id from s_article_configurator_set_group_relations where s_article_configurator_set_group_relations.set_id=" & AnzGroup.ToString
                    MySQLFillDataset("sacsgr", 950, "", sqlstring, "")
                    For Each ds In MySQLDataset.Tables("sacsgr").Rows
                        ' Returns rows only when this article's set has an option relation whose
                        ' option belongs to the group being checked. Zero rows means the group is
                        ' still linked but offers nothing.
                        sqlstring = "SELECT sacs.id AS id0, sacs.name AS name1, "
                        sqlstring &= " sacg.id AS id4, sacg.name AS name5, saco.id AS id8,"
                        sqlstring &= " saco.group_id AS group_id9, saco.name AS name10"
                        sqlstring &= " FROM  s_article_configurator_sets sacs "
                        sqlstring &= " INNER JOIN s_articles sa ON sacs.id = sa.configurator_set_id "
                        sqlstring &= " LEFT JOIN s_article_configurator_set_group_relations   s4_ ON sacs.id = s4_.set_id "
                        sqlstring &= " LEFT JOIN s_article_configurator_groups sacg ON sacg.id = s4_.group_id "
                        sqlstring &= " LEFT JOIN s_article_configurator_set_option_relations s5_ ON sacs.id = s5_.set_id "
                        sqlstring &= " LEFT JOIN s_article_configurator_options saco ON saco.id = s5_.option_id "
                        sqlstring &= " WHERE sa.id = '" & AnzArtikel.ToString & "' and sacg.id=" & ds("group_id").ToString & " and saco.group_id=" & ds("group_id").ToString

                        MySQLFillDataset("saco", 951, "", sqlstring, "")
                        ' A failed read is logged and counted as zero, which removes the group
                        ' link.
                        Try
                            Anzahl = MySQLDataset.Tables("saco").Rows.Count
                        Catch ex As Exception
                            Protokoll.WriteErrorEntry("Fehler CheckEmptyVars: " & ex.Message & vbCrLf & sqlstring)
                            Anzahl = 0
                        End Try
                        If Anzahl = 0 Then
                            ' Deletes only the one set-group pair; the group and its options stay
                            ' untouched.
                            sqlstring = "delete from s_article_configurator_set_group_relations where set_id = " & AnzGroup & " and group_id=" & ds("group_id").ToString
                            MySQLExecuteSQLNonQuery(sqlstring, False)
                        End If
                    Next
                    zg = zg + 1
                    pBarFortschritt.Value = zg
                Next

                If Not shopCache_auto Then Shopcache_leeren(False)
                pBarFortschritt.Visible = False
                Me.lblFortschritt.Visible = False
                MessageBox.Show("Alles abgearbeitet.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' In the BP data, copies each main article's VgbAusPVar values to all of its variants, and
    ''' clears ArtNrAMV on main articles. Runs on the UI thread; any unexpected error ends the walk.
    ''' </summary>
    Private Sub CmdBPAuspraegungprüfen_Click(sender As Object, e As System.EventArgs) Handles cmdBPAuspraegungprüfen.Click
        Dim zg As Integer = 0
        Dim res As DialogResult
        Dim i As Integer
        ' Used at indices 1 to BPAnzahl_freigeschalteter_Artikelvarianten. The array holds indices
        ' 0 to 10, so a count above 10 throws IndexOutOfRange, and the outer Try turns that into
        ' an error message that stops the run.
        Dim VGBAuspraegungen(10) As Integer
        Dim ht As New Hashtable
        Dim geaendert As Boolean
        Dim ArtNr As String = ""


        ht.Clear()

        Meldung = "Was macht diese Funktion ?" & vbCrLf
        Meldung &= "Wenn Variantenartikel im büro+ nachträglich mehr Ausprägungen erhalten oder Artikel später vom Standard- zum Hauptartikel werden, " & vbCrLf
        Meldung &= "Dann kann es passieren, dass zwar im büro+ die Daten dargestellt werden, die Information bei der Variante in der Datenbank aber nicht stehen." & vbCrLf
        Meldung &= "Diese Funktion korrigiert das." & vbCrLf
        Meldung &= "Der Vorgang würde sofort nach Bestätigung durchgeführt werden und lässt sich nicht abbrechen." & vbCrLf
        Meldung &= vbCrLf
        Meldung &= "Wurden Parameter im büro+ erst kürzlich geändert, hilft ein Neustart vom ShopConnect - dann stimmen die Werte normalerweise auch direkt hier." & vbCrLf
        Meldung &= "Sollen wirklich alle Varianten- und Hauptartikel im büro+ geprüft werden?"
        res = MessageBox.Show(Meldung, "Varianten- und Hauptartikel im büro+ prüfen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If res = Windows.Forms.DialogResult.No Then
        Else
            Meldung = "Stop - hier geht es nur weiter, wenn bestätigt wird, dass eine Datensicherung der büro+ Datenbank vorhanden ist!"
            res = MessageBox.Show(Meldung, "Datensicherung vorhanden?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If res = Windows.Forms.DialogResult.No Then
            Else
                ' Walks BPArtikel in the order of index Nr from its first record. BPArtikel2 is a
                ' second cursor that finds variants without moving this one.
                BPArtikel.Indices.Item("Nr").Select()
                BPArtikel.First()
                pBarFortschritt.Minimum = 0
                pBarFortschritt.Maximum = BPArtikel.RecordCount + 1
                pBarFortschritt.Value = 0
                Me.pBarFortschritt.Visible = True
                Me.lblFortschritt.Visible = True
                Try
                    While BPArtikel.Eof = False
                        ' Der ARTIKEL ist ein Hauptartikel
                        If BooleanNotDBnull(BPArtikel.Fields.Item("Variantenkz").Value, False) = True Then
                            ' The record is a main article here, so ArtNr is taken from
                            ' BPARTIKEL_ARTNR before any variant search. ArtNr also names the
                            ' article in later log and error messages.
                            ArtNr = StringNOTDBNull(BPARTIKEL_ARTNR.Text, "")
                            geaendert = False
                            ' Snapshot of the main article's values, read again for each main
                            ' article.
                            For i = 1 To BPAnzahl_freigeschalteter_Artikelvarianten
                                VGBAuspraegungen(i) = IntegerNotDBNull(BPArtikel.Fields.Item("VgbAusPVar" & i.ToString).Value, 0)
                            Next
                            Protokoll.WriteEntry("Hauptartikelnummer: " & ArtNr, 999)
                            ' Suche nach allen Varianten
                            BPArtikel2.Indices.Item("AMVArtNr").Select()
                            ' SetKey, then the key field, then KeyFieldCount = 1 prepare a
                            ' one-field search on index AMVArtNr. GotoKey returns False when no
                            ' variant points to ArtNr, and the block is then skipped.
                            BPArtikel2.SetKey()
                            BPArtikel2.Fields.Item("ArtNrAMV").AsString = ArtNr
                            BPArtikel2.KeyFieldCount = 1
                            If BPArtikel2.GotoKey Then

                                ' The index keeps the variants of one main article together, so
                                ' reading stops at the first record with another ArtNrAMV or at
                                ' the end.
                                While BPArtikel2.Fields.Item("ArtNrAMV").Text = ArtNr And BPArtikel2.Eof = False
                                    ' geaendert is reset for each variant, so Edit is called at
                                    ' most once per variant and only when a value differs, and
                                    ' Post only after an Edit. Example: main values 2,5 and
                                    ' variant values 2,4 mean only field 2 is written.
                                    geaendert = False
                                    For i = 1 To BPAnzahl_freigeschalteter_Artikelvarianten
                                        If IntegerNotDBNull(BPArtikel2.Fields.Item("VGBAusPVar" & i.ToString).Value, 0) <> VGBAuspraegungen(i) Then
                                            If Not geaendert Then
                                                BPArtikel2.Edit()
                                                geaendert = True
                                            End If
                                            BPArtikel2.Fields.Item("VGBAusPVar" & i.ToString).Value = VGBAuspraegungen(i)
                                        End If
                                    Next
                                    If geaendert Then
                                        BPArtikel2.Post()
                                        Protokoll.WriteEntry("--- Variante angepasst: " & BPArtikel2_ArtNr.Text, 999)
                                    End If
                                    BPArtikel2.Next()
                                End While
                            End If
                        End If

                        ' Runs for every record but acts only on main articles that still carry an
                        ' ArtNrAMV value; that reference is blanked. Errors here are swallowed so
                        ' that one bad record doesn't stop the walk.
                        If BPAnzahl_freigeschalteter_Artikelvarianten > 0 Then
                            Try
                                If BooleanNotDBnull(BPArtikel.Fields.Item("VariantenKz").Value, False) AndAlso StringNOTDBNull(BPArtikel.Fields.Item("ArtNrAMV").Text, "") <> "" Then
                                    BPArtikel_Edit()
                                    BPArtikel.Fields.Item("ArtNrAMV").Text = ""
                                    BPArtikel.Post()
                                    ' The condition requires a main article, so ArtNr here is the
                                    ' number read for this record above.
                                    Protokoll.WriteEntryProcedure("Beim Artikel: " & ArtNr & " wurde im Feld ArtNrAMV der vorhandene (falsche) Wert entfernt.", 999)
                                End If
                            Catch ex As Exception

                            End Try

                        End If
                        ' The cursor moves on before the bar is updated. A Value above Maximum
                        ' would throw, so that assignment is wrapped.
                        BPArtikel.Next()
                        zg += 1
                        Try
                            pBarFortschritt.Value = zg
                        Catch ex As Exception

                        End Try
                    End While
                Catch exx As Exception
                    ' Any other exception ends the whole walk. ArtNr then names the last main
                    ' article read, which may not be the record that failed.
                    Protokoll.WriteErrorEntry("Fehler beim Prüfen der Ausprägungen (Artikel: " & ArtNr & "): " & exx.Message)
                    MessageBox.Show("Die Prüfung wurde beim Artikel " & ArtNr & " mit einem Fehler beendet: " & exx.Message, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End Try

                pBarFortschritt.Visible = False
                Me.lblFortschritt.Visible = False
                MessageBox.Show("Alles abgearbeitet - Neustart von büro+ und ShopConnectFlex notwendig - nur so werden die Anpassungen tatsächlich übernommen!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and takes one of two paths depending on SWVersionInteger. Each
    ''' path ends by setting e.Result to 100, or by setting e.Cancel when cancellation is pending.
    ''' Progress goes out only through ReportProgress.
    ''' </summary>
    Private Sub BGW_Thumbnail_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW_Thumbnail.DoWork
        Dim WorkBW As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim Progr As BGWProgress = Nothing
        Dim rk As String = ""
        Dim sqlstring As String
        Dim ds As DataRow
        Dim row As DataRow
        Dim ThumbnailArr() As String
        Dim Thumbnailwidth As String = ""
        Dim thumbnailheight As String = ""
        Dim shopadresse As String = ""
        Dim scriptstring As String = ""
        Dim scriptergebnis As String = ""
        Dim z As Integer = 0
        Dim zmax As Integer = 0
        Dim ftpkomplett As String = FBHashGetProgrammParameter("FTPROOTFOLDER", FBProgramParameterType.STRING)
        Dim ftpdatei As String = ""

        ' Below 5000, each thumbnail size of each image is requested from a PHP script by HTTP
        ' GET. From 5000 on, one request per article image asks the shop to rebuild that image's
        ' thumbnails.
        If SWVersionInteger < 5000 Then
            shopadresse = CStr(FBGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
            ' A "/" is inserted only when Shopadresse lacks one, so both forms of the setting give
            ' a single separator before the connector path. The FTPCRYPTOFOLDER value and the
            ' script name follow.
            If Microsoft.VisualBasic.Right(shopadresse, 1) = "/" Then
                shopadresse = shopadresse & "engine/connectors/scswflex/"
            Else
                shopadresse = shopadresse & "/engine/connectors/scswflex/"
            End If
            shopadresse = shopadresse & CStr(FBGetProgrammParameter("FTPCRYPTOFOLDER", FBProgramParameterType.STRING, "APPPARAMETER", Nothing))
            shopadresse = shopadresse & "/resizesingleimage4.php?filename="

            ' Only albums with create_thumbnails=1 are processed. Each album's thumbnail_size
            ' holds its sizes separated by ";".
            sqlstring = "Select albumID, thumbnail_size from s_media_album_settings where create_thumbnails=1;"
            MySQLFillDataset("s_media_album_settings", 510, "", sqlstring, "")
            ' Schleife über alle Albumverzeichnisse
            For Each row In MySQLDataset.Tables("s_media_album_settings").Rows
                ' alle möglichen Thumbnailgrößen
                ThumbnailArr = CStr(row("thumbnail_size")).Split(";"c)
                sqlstring = "Select extension,path from s_media where albumID=" & row("albumID").ToString
                MySQLFillDataset("s_media", 520, "", sqlstring, "")
                z = 0
                zmax = MySQLDataset.Tables("s_media").Rows.Count
                ' Progr is refilled before every report, and ProgressChanged reads Counter and
                ' Rekordanzahl for the label text.
                Progr.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                Progr.Counter = z
                Progr.Rekordanzahl = zmax
                Progr.Labeltext = "Thumbnailbilder:"
                ' Avoids dividing by zero for an empty album.
                If zmax > 0 Then
                    WorkBW.ReportProgress(100 * z / zmax, Progr)
                Else
                    WorkBW.ReportProgress(100, Progr)
                End If
                For Each ds In MySQLDataset.Tables("s_media").Rows
                    ' nicht jpg und png files überspringen
                    If StringNOTDBNull(ds("extension"), "").ToUpper <> "JPG" And StringNOTDBNull(ds("extension"), "").ToUpper <> "PNG" Then GoTo Schritt_zwei
                    For i = 0 To ThumbnailArr.Length - 1
                        Try
                            ' InStr is 1-based. In "140x140" the "x" is at 4, so Left takes 3
                            ' characters, "140", and Mid from 5 gives the height "140". Without an
                            ' "x", InStr returns 0, Left gets -1 and throws, so the width falls
                            ' back to "100"; Mid from 1 then returns the whole entry as the height
                            ' without an error.
                            Thumbnailwidth = Strings.Left(ThumbnailArr(i).ToLower, InStr(ThumbnailArr(i).ToLower, "x") - 1)
                        Catch exx As Exception
                            Meldung = "Kann Thumbnailbreite nicht ermitteln: " & ThumbnailArr(i).ToString
                            Protokoll.WriteErrorEntry(Meldung)
                            Thumbnailwidth = "100"
                        End Try
                        Try
                            thumbnailheight = Mid(ThumbnailArr(i).ToLower, InStr(ThumbnailArr(i).ToLower, "x") + 1)
                        Catch exxx As Exception
                            Meldung = "Kann ThumbnailHöhe nicht ermitteln: " & ThumbnailArr(i).ToString
                            Protokoll.WriteErrorEntry(Meldung)
                            thumbnailheight = "100"
                        End Try
                        ' Keeps only the part after the last "/": "media/image/abc.jpg" becomes
                        ' "abc.jpg". A path without "/" is used whole.
                        ftpdatei = ds("path").ToString
                        If InStrRev(ftpdatei, "/") > 0 Then
                            ftpdatei = Mid(ftpdatei, CInt(InStrRev(ftpdatei, "/")) + 1)
                        End If

                        ' jetzt kann es sein, dass ein PNG Bild in nichtdeckende JPG geändert wurde. Dann wird das Ergebnis nicht richtig sein ?
                        If StringNOTDBNull(ds("extension").ToString, "").ToUpper = "PNG" Then
                            ' The query string carries an empty subfolder, the width and height
                            ' parsed above, and asks for jpg output in jpeg format.
                            scriptstring = shopadresse & ftpdatei
                            scriptstring &= "&subfolder="
                            scriptstring &= "&w=" & Thumbnailwidth & "&h=" & thumbnailheight
                            scriptstring &= "&destext=jpg"
                            scriptstring &= "&format=jpeg"
                            Meldung = "mit PNG Umwandlung: " & scriptstring
                            Protokoll.WriteEntry(Meldung, 999)
                            scriptergebnis = ""
                            Try
                                ' QuickGetStr returns the response body. A thrown exception leaves
                                ' scriptergebnis empty, and a Nothing result is turned into an
                                ' empty string, so both are logged as failures. Only the exact
                                ' body "success" counts.
                                scriptergebnis = ChilKatHTTP.QuickGetStr(scriptstring)
                            Catch ex As Exception
                            End Try
                            If IsNothing(scriptergebnis) Then scriptergebnis = ""
                            If scriptergebnis <> "success" Then
                                Meldung = ": Fehler beim Erstellen der Thumbnail Bilder im Shop: " & scriptergebnis & " " & scriptstring
                                Protokoll.WriteErrorEntry(Meldung)
                            End If
                        End If

                        scriptstring = shopadresse & ftpdatei
                        scriptstring &= "&subfolder="
                        scriptstring &= "&w=" & Thumbnailwidth & "&h=" & thumbnailheight
                        scriptstring &= "&destext=jpg"
                        scriptstring &= "&format=jpeg"
                        Meldung = "Script gestartet: " & scriptstring
                        Protokoll.WriteEntry(Meldung, 999)
                        scriptergebnis = ""
                        Try
                            scriptergebnis = ChilKatHTTP.QuickGetStr(scriptstring)
                        Catch ex As Exception
                        End Try
                        If IsNothing(scriptergebnis) Then scriptergebnis = ""
                        If scriptergebnis <> "success" Then
                            Meldung = ": Fehler beim Erstellen der Thumbnail Bilder im Shop: " & scriptergebnis & " " & scriptstring
                            Protokoll.WriteErrorEntry(Meldung)
                        End If
                    Next
Schritt_zwei:
                    ' Cancellation is checked once per media row, after all its sizes. Setting
                    ' e.Cancel makes RunWorkerCompleted see Cancelled.
                    If WorkBW.CancellationPending Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    z = z + 1
                    Progr.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                    Progr.Counter = z
                    Progr.Rekordanzahl = zmax
                    Progr.Labeltext = "Thumbnailbilder:"
                    ' zmax is set to 1 only after being copied into Progr, so the label still
                    ' shows the real total.
                    If zmax = 0 Then zmax = 1
                    WorkBW.ReportProgress(100 * z / zmax, Progr)
                Next
            Next ' nächstes Album
            ' 100 is the only value RunWorkerCompleted accepts as success.
            e.Result = 100
            Exit Sub
        End If

        ' die Bilder zu jedem Artikel
        sqlstring = "Select id,path,extension from s_media where albumID=-1;"
        ' From 5000 on, only media of album -1 are processed.
        MySQLFillDataset("s_media", 520, "", sqlstring, "")
        Try
            zmax = MySQLDataset.Tables("s_media").Rows.Count
        Catch ex As Exception
            zmax = 0
        End Try

        ' Finding no images counts as success, not as an error.
        If zmax = 0 Then
            Protokoll.WriteEntry("Keine Datensätze in der Tabelle s_media gefunden.", 999)
            e.Result = 100
            Exit Sub
        End If
        shopadresse = CStr(FBHashGetProgrammParameter("Shopadresse", FBProgramParameterType.STRING))
        If Microsoft.VisualBasic.Right(shopadresse, 1) <> "/" Then shopadresse = shopadresse & "/"
        Meldung = "Shopware 5: Es wird versucht für insgesamt: " & zmax.ToString & " Bilder die Thumbnails zu erzeugen."
        Protokoll.WriteEntry(Meldung, 999)

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' An empty return means connected, and any other text is the error. On failure Meldung is
        ' set but e.Result is never assigned, so CInt(Nothing) gives 0 in RunWorkerCompleted and
        ' the run ends as ABBRUCH with the timed dialog.
        rk = ChilkatFtp_Verbindung_Aufbauen(True)
        Cursor.Current = System.Windows.Forms.Cursors.Default
        If rk <> "" Then
            Meldung = "FEHLER beim Versuch die Verbindung zum FTP Server herzustellen." & vbCrLf & rk
            Try
                ChilkatFTP.Disconnect()
            Catch ex As Exception

            End Try
        Else
            ' Alle Medien durchlaufen und - wenn vorhanden - die Thumbnails löschen und neu erzeugen
            z = 0
            For Each ds In MySQLDataset.Tables("s_media").Rows
                ' nicht jpg und png files überspringen
                If StringNOTDBNull(ds("extension"), "").ToUpper <> "JPG" And StringNOTDBNull(ds("extension"), "").ToUpper <> "PNG" And StringNOTDBNull(ds("extension"), "").ToUpper <> "GIF" Then GoTo Schritt_ZweiX
                ftpdatei = StringNOTDBNull(ds("path"), "")
                ' Called with the FTPROOTFOLDER value and the stored media path, before the
                ' rebuild is requested.
                Shopware5_Delete140erThumbnail(ftpkomplett, ftpdatei)

                ' Sends one GET per media id. The answer is compared with "success" ignoring case,
                ' and any exception is logged together with the request.
                scriptstring = shopadresse & "CSGenerateThumnailsFromMediaID?mediaId=" & ds("id").ToString & "&albumId=-1"
                scriptergebnis = ""
                Try
                    Protokoll.WriteEntry("Thumbnails werden generiert: " & scriptstring, 10)
                    scriptergebnis = ChilKatHTTP.QuickGetStr(scriptstring)
                Catch ex As Exception
                    Meldung = "URL meldet Fehler: " & vbCrLf
                    Meldung &= scriptstring & vbCrLf
                    Meldung &= ex.Message
                    Protokoll.WriteErrorEntry(Meldung)
                End Try
                If IsNothing(scriptergebnis) Then scriptergebnis = ""
                If scriptergebnis.ToLower <> "success" Then
                    Meldung = "Fehler beim Erstellen der Thumbnail Bilder im Shop (" & ds("id").ToString & "): " & scriptergebnis & " " & scriptstring
                    Protokoll.WriteErrorEntry(Meldung)
                Else
                    Protokoll.WriteEntryProcedure("Thumbnail für Medien-ID: " & ds("id").ToString & " wurde erzeugt.", 10)
                End If

                ' Cancellation is checked only for processed images; skipped extensions jump past
                ' it.
                If WorkBW.CancellationPending Then
                    e.Cancel = True
                    Exit Sub
                End If
Schritt_ZweiX:
                z += 1
                Progr.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                Progr.Counter = z
                Progr.Rekordanzahl = zmax
                Progr.Labeltext = "Thumbnailbilder:"
                If zmax = 0 Then zmax = 1
                WorkBW.ReportProgress(100 * z / zmax, Progr)

            Next
            ' z counts every row, skipped ones included, so the logged number equals the row
            ' count.
            Meldung = "Thumbnails erstellt: es wurden: " & z.ToString & " Bilder neu skaliert."
            Protokoll.WriteEntry(Meldung, 999)
            e.Result = 100
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Only FORTSCHRITTSANZEIGE reports change the display.
    ''' </summary>
    Private Sub BGW_Thumbnail_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW_Thumbnail.ProgressChanged

        Dim Nutzerobjekt As Object = e.UserState
        Dim Daten As BGWProgress = CType(Nutzerobjekt, BGWProgress)
        Select Case Daten.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                ' The first report makes the label, the bar and the cancel button visible. Refresh
                ' paints the label right away.
                If Me.lblFortschritt.Visible = False Then
                    Me.lblFortschritt.Visible = True
                    Me.Refresh()
                End If
                If Me.pBarFortschritt.Visible = False Then
                    Me.pBarFortschritt.Visible = True
                End If
                If Me.cmdAbbruch.Visible = False Then
                    Me.cmdAbbruch.Visible = True
                End If
                ' With Rekordanzahl 0 only the label text is shown; otherwise it reads, for
                ' example, "Thumbnailbilder: - 3/12".
                If Daten.Rekordanzahl > 0 Then
                    Me.lblFortschritt.Text = Daten.Labeltext & " - " & Daten.Counter & "/" & Daten.Rekordanzahl
                Else
                    Me.lblFortschritt.Text = Daten.Labeltext
                End If
                ' A percentage above the bar's Maximum is shown as Maximum - 1 instead of
                ' throwing. In this file Maximum is assigned only by the synchronous jobs.
                If e.ProgressPercentage > Me.pBarFortschritt.Maximum Then
                    Me.pBarFortschritt.Value = Me.pBarFortschritt.Maximum - 1
                Else
                    Me.pBarFortschritt.Value = e.ProgressPercentage
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The order matters: e.Result throws when the run failed or was cancelled, so Error and
    ''' Cancelled are checked first. Moving BGWUP_Thumbnail_Status away from LAEUFT releases the
    ''' wait loop in CmdResizeImage_Click.
    ''' </summary>
    Private Sub BGW_Thumbnail_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW_Thumbnail.RunWorkerCompleted
        lblFortschritt.Text = "Artikel bearbeitet."
        If (Not (e.Error Is Nothing)) Then
            Meldung = "Ein Fehler ist bei Thumbnailgenerieren aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            Meldung &= vbCrLf
            Meldung &= "Message: " & e.Error.Message & vbCrLf
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbCrLf
            Meldung &= "Source: " & e.Error.Source & vbCrLf
            If Not (IsNothing(e.Error.InnerException)) Then Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbCrLf
            Protokoll.WriteErrorEntry("Thumbnailgenerieren: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            BGWUP_Thumbnail_Status = BGW_Status.ABBRUCH
        ElseIf (e.Cancelled = True) Then
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWUP_Thumbnail_Status = BGW_Status.ABBRUCH
        Else
            ' Any result other than 100, including the 0 from a result that was never set, shows
            ' the timed dialog.
            If CInt(e.Result) = 100 Then
                Protokoll.WriteEntryProcedure("FERTIG", 999)
                BGWUP_Thumbnail_Status = BGW_Status.FERTIG
            Else
                Meldung = "Ein Fehler ist bei Thumbnailbilder generieren aufgetreten. Bitte prüfen Sie das Protokoll."
                ' FrmMessageboxTimer gets AutoCloseMessageBoxTime as its close time and a cancel
                ' button, and the log records the automatic answer before the dialog opens.
                FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime
                FrmMessageboxTimer.Messageboxmeldung = Meldung
                FrmMessageboxTimer.MessageboxTitel = "FEHLER"
                FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch
                Protokoll.WriteErrorEntry(Meldung & " - automatische Bestätigung: Abbruch")
                FrmMessageboxTimer.ShowDialog()
                BGWUP_Thumbnail_Status = BGW_Status.ABBRUCH
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each click raises the shared counter read by both wait loops. One click requests
    ''' cancellation of both workers; more than three replace any worker that is still busy, so a
    ''' later run can start.
    ''' </summary>
    Private Sub CmdAbbruch_Click(sender As Object, e As EventArgs) Handles cmdAbbruch.Click
        Abbruch_Angefordert_Counter += 1
        Protokoll.WriteEntryProcedure("Abbruch geklickt...", 999)
        If BGW_Thumbnail.IsBusy Then
            BGW_Thumbnail.CancelAsync()
        End If
        If BGW_MediaFolder.IsBusy Then
            BGW_MediaFolder.CancelAsync()
        End If
        If Abbruch_Angefordert_Counter > 3 Then
            If BGW_Thumbnail.IsBusy Then
                Try
                    BGW_Thumbnail.Dispose()
                Catch ex As Exception
                End Try
                ' Same replacement as in CmdResizeImage_Click: the new instance takes over the
                ' Handles bindings and needs both flags set again.
                BGW_Thumbnail = New BackgroundWorker
                BGW_Thumbnail.WorkerReportsProgress = True
                BGW_Thumbnail.WorkerSupportsCancellation = True
            End If
            If BGW_MediaFolder.IsBusy Then
                Try
                    BGW_MediaFolder.Dispose()
                Catch ex As Exception
                End Try
                BGW_MediaFolder = New BackgroundWorker
                BGW_MediaFolder.WorkerReportsProgress = True
                BGW_MediaFolder.WorkerSupportsCancellation = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes files in the FTP image folder that no article image uses, and then media entries
    ''' whose file is gone, on BGW_MediaFolder.
    ''' </summary>
    Private Sub CmdMediaFolder_Click(sender As Object, e As EventArgs) Handles cmdMediaFolder.Click
        Dim res As DialogResult

        Meldung = "Was macht diese Funktion ?" & vbCrLf
        Meldung &= "Der Shop hat einen allgemeinen Medien-Ordner, in dem alle Bilder zu einem Artikel liegen." & vbCrLf
        Meldung &= "Wird der Artikel gelöscht oder ändert sich der Name des Artikelbildes bleibt das alte Bild ewig auf dem FTP Server liegen." & vbCrLf
        Meldung &= "Diese Funktion prüft alle Bilder in dem 'Media' Ordner auf dem FTP und löscht diese, wenn sie nicht mehr einem Artikel zugeordnet sind." & vbCrLf
        Meldung &= "Ebenso werden die jeweiligen Thumbnailbilder gelöscht."
        Meldung &= vbCrLf
        Meldung &= "Sollen wirklich alle Bilder geprüft werden?"
        res = MessageBox.Show(Meldung, "Bilder prüfen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If res = Windows.Forms.DialogResult.No Then
        Else
            ' Bar and label are shown before the worker starts, and ProgressChanged adds the
            ' cancel button with the first report.
            Me.pBarFortschritt.Visible = True
            Me.lblFortschritt.Visible = True
            If Me.BGW_MediaFolder.IsBusy Then
                Me.BGW_MediaFolder.CancelAsync()
            End If
            ' Same start, cancel and replace logic as CmdResizeImage_Click, applied to
            ' BGW_MediaFolder and BGWUP_Mediafolder_Status.
            If Abbruch_Angefordert_Counter > 3 Then
                If BGW_MediaFolder.IsBusy Then
                    Try
                        BGW_MediaFolder.Dispose()
                    Catch ex As Exception
                    End Try
                    BGW_MediaFolder = New BackgroundWorker
                    BGW_MediaFolder.WorkerReportsProgress = True
                    BGW_MediaFolder.WorkerSupportsCancellation = True
                End If
                Abbruch_Angefordert_Counter = 0
            Else
                Abbruch_Angefordert_Counter = 0
                Protokoll.WriteEntryProcedure("BGW_MediaFolder Status = LAEUFT", 999)
                BGWUP_Mediafolder_Status = BGW_Status.LAEUFT
                If BGW_MediaFolder.IsBusy Then
                    Try
                        BGW_MediaFolder.Dispose()
                    Catch ex As Exception
                    End Try
                    BGW_MediaFolder = New BackgroundWorker
                    BGW_MediaFolder.WorkerReportsProgress = True
                    BGW_MediaFolder.WorkerSupportsCancellation = True
                End If
                BGW_MediaFolder.RunWorkerAsync()
                ' DoEvents lets BGW_MediaFolder_RunWorkerCompleted run on this thread; that
                ' handler is the only place that moves the status away from LAEUFT.
                While BGWUP_Mediafolder_Status = BGW_Status.LAEUFT
                    If Abbruch_Angefordert_Counter > 0 Then
                        BGW_MediaFolder.CancelAsync()
                    End If
                    If Abbruch_Angefordert_Counter > 3 Then
                        Exit While
                    End If
                    Try
                        System.Windows.Forms.Application.DoEvents()
                    Catch ex As Exception
                        Abbruch_Angefordert_Counter = 10
                    End Try
                End While
                pBarFortschritt.Visible = False
                Me.lblFortschritt.Visible = False
                Me.cmdAbbruch.Visible = False
                If BGWUP_Mediafolder_Status = BGW_Status.ABBRUCH Then
                    MessageBox.Show("Abbruch beim Prüfen des Medienordners")
                Else
                    MessageBox.Show("Medienordner komplett geprüft.")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works in three phases: list the FTP image folder, delete files that no article image uses,
    ''' then delete database entries whose file and thumbnails are all gone. Connection or listing
    ''' failures end with e.Result 50.
    ''' </summary>
    Private Sub BGW_MediaFolder_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGW_MediaFolder.DoWork
        Dim WorkBW As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim Progr As BGWProgress = Nothing
        Dim sqlstring As String
        Dim dir As List(Of Chilkat_FTPDatei_struktur)
        Dim d As Chilkat_FTPDatei_struktur
        Dim DateiListe As New List(Of String)
        Dim PfadListe As New List(Of String)
        Dim dateiname As String = ""
        Dim imagesize() As String
        Dim rootfolder As String = FBHashGetProgrammParameter("FTPROOTFOLDER", FBProgramParameterType.STRING)
        Dim ftpfolder As String = ""
        Dim MediaId As Long = 0
        Dim ftpdatei As String = ""
        ' Sizes come from Shopware5_HashGetThumbnailSize(-1), separated by ";". Both deleting
        ' phases use them to build thumbnail file names.
        imagesize = Shopware5_HashGetThumbnailSize(-1).Split(";"c)
        Dim z As Integer = 0
        Dim zmax As Integer = 0
        Dim ext As String = ""
        Dim imagename As String = ""
        Dim pfad As String = ""
        Dim ds As DataRow
        Dim artikelnummer As String = ""
        Dim Thumbnailexists As Boolean = False
        Dim fehlerstring As String = ""


        ' Stops in the debugger only when IsIde returns True.
        If IsIde() Then System.Diagnostics.Debugger.Break()

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' On failure the code jumps to Schritt_Zwei, which sets e.Result to 50, so
        ' RunWorkerCompleted reports an error.
        fehlerstring = ChilkatFtp_Verbindung_Aufbauen(True)
        Cursor.Current = System.Windows.Forms.Cursors.Default
        If fehlerstring <> "" Then
            Meldung = "FEHLER beim Versuch die Verbindung zum FTP Server herzustellen." & vbCrLf & fehlerstring
            Try
                ChilkatFTP.Disconnect()
            Catch ex As Exception
            End Try
            GoTo Schritt_Zwei
        End If

        ftpfolder = rootfolder & "/media/image"
        Protokoll.WriteEntryProcedure("'" & ftpfolder & "' Ordner wird gescannt...", 999)

        z = 0
        Progr.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        Progr.Counter = z
        Progr.Rekordanzahl = zmax
        Progr.Labeltext = "Dateinamen werden eingelesen..."
        ' Reported with Rekordanzahl 0, so the label shows only its text while the listing loads.
        WorkBW.ReportProgress(0, Progr)
        dir = ChilkatFTP_GetDirList(ftpfolder)
        ' dir.Count runs inside the Try, so a listing that yields no list also ends in
        ' Schritt_Zwei.
        Try
            Meldung = "Es wurden insgesamt: " & dir.Count.ToString & " Dateien im Ordner gefunden, die nun geprüft werden."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            For Each d In dir
                ' Entries starting with "." and directories are skipped. DateiListe keeps each
                ' bare name once.
                If d.Filename.StartsWith(".") Then Continue For
                If d.IsDirectory Then Continue For
                If Not DateiListe.Contains(d.Filename) Then
                    DateiListe.Add(d.Filename)
                End If
                ' These entries are compared with s_media.path in the second phase, so they must
                ' match that column's format, which leaves out the FTP root folder. Example:
                ' ftpfolder "/shop/media/image" and file "a.jpg" give "media/image/a.jpg".
                If Not PfadListe.Contains("media/image/" & d.Filename) Then
                    PfadListe.Add("media/image/" & d.Filename)
                End If
            Next
        Catch ex As Exception
            Meldung = "Ein Fehler ist aufgetreten beim Versuch die Dateinamenliste vom FTP Server zu laden: " & ex.Message
            Protokoll.WriteErrorEntry(Meldung)
            GoTo Schritt_Zwei
        End Try
        z = 0
        zmax = DateiListe.Count
        Progr.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
        Progr.Counter = z
        Progr.Rekordanzahl = zmax
        Progr.Labeltext = "Dateien:"
        ' zmax goes into Progr before the guard, so the label keeps the real total of 0 while the
        ' division uses 1.
        If zmax = 0 Then zmax = 1
        WorkBW.ReportProgress(100 * z / zmax, Progr)
        For Each dateiname In DateiListe
            ' gibt es die Bilddatei überhaupt noch ?
            sqlstring = "Select id from s_media where s_media.path like  '%/" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(dateiname).Replace("_", "\_").Replace("%", "\%") & "' or s_media.path like '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(dateiname).Replace("_", "\_").Replace("%", "\%") & "';"
            ' A return of 0 is taken to mean that no matching entry exists.
            MediaId = MySQLGetIDVALUE(sqlstring)
            ' A file is kept when its entry belongs to an album other than -1, or when an
            ' s_articles_img row uses it. Every other file, including one with no entry at all,
            ' falls through to deletion.
            If MediaId <> 0 Then
                ' noch vorhanden, aber sind es Fotos zu Artikeln?
                sqlstring = "Select albumID from s_media where s_media.id = " & MediaId.ToString & ";"
                If MySQLGetIDVALUE(sqlstring) <> -1 Then GoTo Schritt_Drei
                sqlstring = "select id from s_articles_img where s_articles_img.media_id=" & MediaId.ToString & ";"
                If MySQLGetIDVALUE(sqlstring) <> 0 Then GoTo Schritt_Drei
            End If

            ' Bild gibt es nicht mehr, kann auch auf FTP Server gelöscht werden
            Try
                ' A failed delete is logged, and the thumbnail deletions below still run.
                ftpdatei = ftpfolder & "/" & dateiname
                ChilkatFTP.DeleteRemoteFile(ftpdatei)
                Protokoll.WriteEntryProcedure("Datei: " & ftpdatei & " wurde gelöscht", 999)
            Catch ex As Exception
                Meldung = "Fehler beim Löschen der Datei: " & ftpdatei & " - " & ex.Message
                Protokoll.WriteErrorEntry(Meldung)
            End Try
            ' Example: "abc.jpg" gives imagename "abc" and ext "jpg"; a size "200x200" then names
            ' "thumbnail/abc_200x200.jpg". A name without an extension leaves ext empty, and the
            ' thumbnail name ends in ".".
            imagename = System.IO.Path.GetFileNameWithoutExtension(dateiname)
            ext = System.IO.Path.GetExtension(dateiname)
            If ext.StartsWith(".") And Len(ext) > 1 Then
                ext = Mid(ext, 2)
            End If

            ' Every configured size is tried. A failed delete, such as a missing thumbnail, is
            ' ignored.
            For i = 0 To imagesize.Length - 1
                ftpdatei = ftpfolder & "/thumbnail/" & imagename & "_" & imagesize(i) & "." & ext
                Try
                    ChilkatFTP.DeleteRemoteFile(ftpdatei)
                    Protokoll.WriteEntryProcedure("Datei: " & ftpdatei & " wurde gelöscht", 999)
                Catch ex As Exception

                End Try

            Next
Schritt_Drei:
            ' Checked once per file, after both kept and deleted files.
            If WorkBW.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            z = z + 1
            Progr.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
            Progr.Counter = z
            Progr.Rekordanzahl = zmax
            Progr.Labeltext = "Dateien:"
            If zmax = 0 Then zmax = 1
            WorkBW.ReportProgress(100 * z / zmax, Progr)
        Next dateiname
        ' alle Datensätze aus der s_media Tabelle raussuchen und den Pfad überprüfen
        sqlstring = "select id,path,extension,`s_media`.`name` from s_media where s_media.albumID=-1 and type='IMAGE';"
        MySQLFillDataset("s_media", 410, "", sqlstring, "")
        If Not IsNothing(MySQLDataset.Tables("s_media")) Then
            If MySQLDataset.Tables("s_media").Rows.Count = 0 Then
                Meldung = "keine Datensätze in der s_media Tabelle gefunden, die zu prüfen wären."
                Protokoll.WriteEntryProcedure(Meldung, 999)
            Else
                '      Schleife über alle Datensätze
                z = 0
                zmax = MySQLDataset.Tables("s_media").Rows.Count
                Progr.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                Progr.Counter = z
                Progr.Rekordanzahl = zmax
                Progr.Labeltext = "Datenbankeinträge werden gegengeprüft"
                WorkBW.ReportProgress(0, Progr)
                For Each ds In MySQLDataset.Tables("s_media").Rows
                    '           existiert der Pfad noch ?
                    MediaId = LongNotDBNull(ds("id"), 0)
                    pfad = StringNOTDBNull(ds("path"), "")
                    If PfadListe.Contains(pfad) Then GoTo Schritt_again
                    imagename = StringNOTDBNull(ds("Name"), "")
                    ext = StringNOTDBNull(ds("extension"), "")
                    ' A path absent from the listing is still kept if any thumbnail under the
                    ' stored name and extension exists. The first hit ends the search, and FTP
                    ' errors count as not found.
                    Thumbnailexists = False
                    For i = 0 To imagesize.Length - 1
                        ftpdatei = ftpfolder & "/thumbnail/" & imagename & "_" & imagesize(i) & "." & ext
                        Try
                            If ChilkatFTP_ExistsFile(ftpdatei) Then
                                Thumbnailexists = True
                                Exit For
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    If Thumbnailexists Then
                        ' oh, die Datei existiert wohl noch, dann hier raus
                        GoTo Schritt_again
                    End If
                    ' Falls die Datei auch im Ordner schon nicht mehr existiert sind zwei Aktionen notwendig:
                    ' Wenn das ein Bild eines Artikels ist, muss diese Verlinkung gelöscht werden.
                    ' Der Datenbankeintrag in der s_media Tabelle wird auch gelöscht, da es offensichtlich keine Datei mehr gibt.
                    sqlstring = "Select articleID from s_articles_img where s_articles_img.media_id = " & MediaId.ToString & ";"
                    MySQLFillDataset("s_articles", 450, "", sqlstring, "")
                    ' For each linking article that has an order number, the link is logged and
                    ' every link to this media id is deleted, so later passes find nothing left to
                    ' delete.
                    For Each row As DataRow In MySQLDataset.Tables("s_articles").Rows
                        sqlstring = "Select ordernumber from s_articles_details where s_articles_details.articleID=" & row("articleID").ToString & ";"
                        artikelnummer = MySQLGetStringVALUE(sqlstring)
                        If artikelnummer.Trim <> "" Then
                            Protokoll.WriteErrorEntry("Beim Artikel: " & artikelnummer & " ist ein Bild verlinkt, das es zwar im Medienmanager gibt, aber nicht mehr auf dem FTP Server vorhanden ist. Die Verlinkung wird entfernt.")
                            sqlstring = "delete from s_articles_img where media_id =" & MediaId.ToString & ";"
                            MySQLExecuteSQLNonQuery(sqlstring, False)
                        End If
                    Next

                    ' Every entry that reaches this line is removed, whether or not it had article
                    ' links.
                    sqlstring = "delete from s_media where s_media.id=" & MediaId.ToString & ";"
                    MySQLExecuteSQLNonQuery(sqlstring, False)
Schritt_again:
                    If WorkBW.CancellationPending Then
                        e.Cancel = True
                        Exit Sub
                    End If
                    z = z + 1
                    Progr.Art = BGWProgressArt.FORTSCHRITTSANZEIGE
                    Progr.Counter = z
                    Progr.Rekordanzahl = zmax
                    Progr.Labeltext = "Datenbankeinträge werden gegengeprüft"
                    If zmax = 0 Then zmax = 1
                    WorkBW.ReportProgress(100 * z / zmax, Progr)
                Next
            End If
        End If

        ' Reached after all phases, including when s_media returned no table or no rows.
        e.Result = 100
        Exit Sub
' Only the FTP connection and listing failures jump here, and RunWorkerCompleted treats 50 as an
' error.
Schritt_Zwei:
        e.Result = 50
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same display handling as BGW_Thumbnail_ProgressChanged, for the media-folder worker.
    ''' </summary>
    Private Sub BGW_MediaFolder_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW_MediaFolder.ProgressChanged
        Dim Nutzerobjekt As Object = e.UserState
        Dim Daten As BGWProgress = CType(Nutzerobjekt, BGWProgress)
        Select Case Daten.Art
            Case BGWProgressArt.FORTSCHRITTSANZEIGE
                If Me.lblFortschritt.Visible = False Then
                    Me.lblFortschritt.Visible = True
                    Me.Refresh()
                End If
                If Me.pBarFortschritt.Visible = False Then
                    Me.pBarFortschritt.Visible = True
                End If
                If Me.cmdAbbruch.Visible = False Then
                    Me.cmdAbbruch.Visible = True
                End If
                If Daten.Rekordanzahl > 0 Then
                    Me.lblFortschritt.Text = Daten.Labeltext & " - " & Daten.Counter & "/" & Daten.Rekordanzahl
                Else
                    Me.lblFortschritt.Text = Daten.Labeltext
                End If
                If e.ProgressPercentage > Me.pBarFortschritt.Maximum Then
                    Me.pBarFortschritt.Value = Me.pBarFortschritt.Maximum - 1
                Else
                    Me.pBarFortschritt.Value = e.ProgressPercentage
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Same order of checks as BGW_Thumbnail_RunWorkerCompleted. The 50 from a connection or
    ''' listing failure lands in the Else and ends as ABBRUCH.
    ''' </summary>
    Private Sub BGW_MediaFolder_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW_MediaFolder.RunWorkerCompleted
        lblFortschritt.Text = "Medienordner bearbeitet."
        If (Not (e.Error Is Nothing)) Then
            Meldung = "Ein Fehler ist bei Medienordner aufräumen aufgetreten. Bitte prüfen Sie das Protokoll und / oder mailen Sie es zur Überprüfung an Allerex."
            Meldung &= vbCrLf
            Meldung &= "Message: " & e.Error.Message & vbCrLf
            Meldung &= "Stacktrace: " & e.Error.StackTrace.ToString & vbCrLf
            Meldung &= "Source: " & e.Error.Source & vbCrLf
            If Not (IsNothing(e.Error.InnerException)) Then Meldung &= "InnerException: " & e.Error.InnerException.ToString & vbCrLf
            Protokoll.WriteErrorEntry("Mediafolder aufräumen: " & Meldung)
            MessageBox.Show(Meldung, "FEHLER", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            BGWUP_Mediafolder_Status = BGW_Status.ABBRUCH
        ElseIf (e.Cancelled = True) Then
            Protokoll.WriteEntryProcedure("ABBRUCH", 999)
            BGWUP_Mediafolder_Status = BGW_Status.ABBRUCH
        Else
            If CInt(e.Result) = 100 Then
                Protokoll.WriteEntryProcedure("FERTIG", 999)
                BGWUP_Mediafolder_Status = BGW_Status.FERTIG
            Else
                Meldung = "Ein Fehler ist bei Mediafolder aufräumen aufgetreten. Bitte prüfen Sie das Protokoll."
                FrmMessageboxTimer.MessageboxCloseTime = AutoCloseMessageBoxTime
                FrmMessageboxTimer.Messageboxmeldung = Meldung
                FrmMessageboxTimer.MessageboxTitel = "FEHLER"
                FrmMessageboxTimer.Btn = FrmMessageboxTimer.ButtonEnum.CancelButton
                FrmMessageboxTimer.Bild = FrmMessageboxTimer.BildEnum.Abbruch
                Protokoll.WriteErrorEntry(Meldung & " - automatische Bestätigung: Abbruch")
                FrmMessageboxTimer.ShowDialog()
                BGWUP_Mediafolder_Status = BGW_Status.ABBRUCH
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends stock and delivery time for every order number in s_articles_details through
    ''' Shipping_Instock_setzen in batches. Runs on the UI thread without cancellation.
    ''' </summary>
    Private Sub CmdLagerundLieferzeit_Click(sender As Object, e As EventArgs) Handles cmdLagerundLieferzeit.Click
        Dim sqlstring As String
        Dim AnzahldsArtikel As Integer


        Dim Artikelliste As New List(Of String)

        ' When NoInstockShippingUpload is true the job is blocked. Ausblenden only hides the
        ' progress controls.
        If CBool(FBGetProgrammParameter("NoInstockShippingUpload", FBProgramParameterType.BOOLEAN, "APPPARAMETER", Nothing)) Then
            Meldung = "In den allgemeinen Artikeleinstellungen ist hinterlegt, dass niemals Lager und Lieferzeiten in den Shop synchronsiert werden sollen." & vbCrLf
            Meldung &= "Aus diesem Grunde wird hier abgebrochen."
            MessageBox.Show(Meldung, "Kein Abgleich gewünscht!", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            GoTo Ausblenden
        End If

        Meldung = "Was macht diese Funktion ?" & vbCrLf
        Meldung &= "Bei allen Artikeln, die aktuell im Shop sind wird aus büro+ der aktuelle Bestand und die aktuelle Lieferzeit neu übertragen." & vbCrLf
        Meldung &= "Der Vorgang würde sofort nach Bestätigung durchgeführt werden und lässt sich nicht abbrechen." & vbCrLf
        Meldung &= vbCrLf
        Meldung &= "Sollen wirklich alle Bestände und Lieferzeiten im Shop neu gesetzt werden?"

        Dim result As DialogResult = MessageBox.Show(Meldung, "Bestand und Lieferzeit für alle Artikel neu übertragen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If result = DialogResult.No Then
            GoTo Ausblenden
        End If

        Meldung = "Stop - hier geht es nur weiter, wenn bestätigt wird, dass eine Datensicherung der Shopware Datenbank vorhanden ist!"
        result = MessageBox.Show(Meldung, "Datensicherung vorhanden?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If result = Windows.Forms.DialogResult.No Then
            GoTo Ausblenden
        End If

        ' Every detail row is loaded, so each variant's order number is sent, not only main
        ' articles.
        sqlstring = "Select s_articles_details.ordernumber from s_articles_details;"
        MySQLFillDataset("s_articles_details", 460, "", sqlstring, "")
        AnzahldsArtikel = MySQLDataset.Tables("s_articles_details").Rows.Count

        Protokoll.WriteEntry("Bestands- und Lieferzeitübertragung wurde gestartet. Es werden " & AnzahldsArtikel.ToString & " Artikel bzgl. Bestand- und Lieferzeit neu in den Shop übertragen.", 999)

        Dim rowcount As Integer
        pBarFortschritt.Minimum = 0
        pBarFortschritt.Maximum = AnzahldsArtikel + 1
        Me.lblFortschritt.Visible = True
        Me.lblFortschritt.Text = "0 / " & AnzahldsArtikel.ToString
        Me.cmdAbbruch.Visible = False

        Artikelliste.Clear()
        For Each ds As DataRow In MySQLDataset.Tables("s_articles_details").Rows

            ' Duplicates are skipped only within the current batch, because the list is cleared
            ' after each send.
            If Not Artikelliste.Contains(ds("ordernumber").ToString) Then
                Artikelliste.Add(ds("ordernumber").ToString)
            End If
            ' The check runs after the current number was added and before rowcount is raised. So
            ' the first batch holds 251 numbers, sent when rowcount is 250 on the 251st row, and
            ' later batches 250 each. Example: 600 rows send 251, then 250, then 99 below.
            If rowcount Mod 250 = 0 And rowcount > 0 Then
                Me.lblFortschritt.Text = "Daten werden weggeschrieben..."
                Me.Refresh()
                Shipping_Instock_setzen(Artikelliste)
                Artikelliste.Clear()
            End If

            rowcount += 1

            ' Bar and label update only every tenth row. Each needs its own Refresh because no
            ' messages are pumped during the loop.
            If rowcount Mod 10 = 0 Then
                pBarFortschritt.Value = rowcount
                Me.lblFortschritt.Text = rowcount.ToString & " / " & AnzahldsArtikel.ToString
                pBarFortschritt.Refresh()
                Me.lblFortschritt.Refresh()
            End If

        Next

        ' Sends the numbers collected after the last full batch. This runs only when numbers
        ' are left over.
        If Artikelliste.Count > 0 Then
            Me.lblFortschritt.Text = "Daten werden weggeschrieben..."
            Me.Refresh()
            Shipping_Instock_setzen(Artikelliste)
            Artikelliste.Clear()
        End If
        pBarFortschritt.Visible = False
        Me.lblFortschritt.Visible = False
        Me.cmdAbbruch.Visible = False

        ' rowcount counts every row read, duplicates included.
        Meldung = "Bei insgesamt " & rowcount.ToString & " Artikeln wurde der Lagerbestand und die Lieferzeit geprüft und gesetzt."
        MessageBox.Show(Meldung)
' Reached both on the early exits and after the summary message.
Ausblenden:
        pBarFortschritt.Visible = False
        Me.lblFortschritt.Visible = False
        Me.cmdAbbruch.Visible = False
    End Sub

    ''' <summary>
    ''' Writes the same log entry as Load, once the form is first displayed.
    ''' </summary>
    Private Sub FrmEinstReorgArtikel_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Artikel wurde aufgerufen", 999)
    End Sub


End Class
