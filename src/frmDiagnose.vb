' Resets the synchronization state between the local BpNT tables (read and written through record
' cursors and Firebird SQL) and a MySQL database. Each button handler does one or more of three
' things: it empties MySQL tables, it blanks a link field on every local record by walking the
' table in index order with Edit, Post and Next, or it sets a stored sync time in APPPARAMETER
' back to an early date. Several link field names are not fixed; they are read from APPPARAMETER
' when the click runs. A finished handler turns its button light green, and the delete-all button
' runs other handlers in a fixed order through PerformClick.
Imports BpNT
Imports FirebirdSql.Data.FirebirdClient
Imports MySql.Data.MySqlClient
Public Class FrmDiagnose

    Private Sub CmdDeleteswarticles_Click( sender As Object,  e As EventArgs) Handles cmdDeleteswarticles.Click
        'Tabelle s_articles im SW leeren und dazugehörige artikel_DBs leeren
        Dim strSWArtIDFeld As String = FBGetProgrammParameter("BPHSTADRSelFeld_SCSWWSHOPID", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' The deletes run one after another as separate statements, starting with the main article
        ' table and then its detail, attribute, category, image, price and relation tables.
        MySQLExecuteSQLNonQuery("Delete from s_articles", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_details;", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_attributes;", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_categories;", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_categories_ro;", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_img;", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_prices;", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_relationships;", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_similar;", False)
        MySQLExecuteSQLNonQuery("Delete from s_articles_translations;", False)
        ' Only scswflex rows tagged with the article-related swtable values are removed; rows for
        ' orders, users and other tables stay.
        MySQLExecuteSQLNonQuery("Delete from scswflex where scswflex.swtable='s_articles';", False)
        MySQLExecuteSQLNonQuery("Delete from scswflex where scswflex.swtable='s_articles_details';", False)
        MySQLExecuteSQLNonQuery("Delete from scswflex where scswflex.swtable='similar';", False)
        MySQLExecuteSQLNonQuery("Delete from scswflex where scswflex.swtable='zubehoer';", False)
        '-----------------------------
        MySQLExecuteSQLNonQuery("Delete from s_article_configurator_groups;", False)
        MySQLExecuteSQLNonQuery("Delete from s_article_configurator_options;", False)
        MySQLExecuteSQLNonQuery("delete from s_article_configurator_templates;", False)
        MySQLExecuteSQLNonQuery("delete from s_article_configurator_templates_attributes", False)
        MySQLExecuteSQLNonQuery("delete from s_article_configurator_template_prices", False)
        MySQLExecuteSQLNonQuery("delete from s_article_configurator_template_prices_attributes", False)
        MySQLExecuteSQLNonQuery("Delete from s_article_configurator_option_relations;", False)
        MySQLExecuteSQLNonQuery("Delete from s_article_configurator_sets;", False)
        MySQLExecuteSQLNonQuery("Delete from s_article_configurator_set_group_relations;", False)
        MySQLExecuteSQLNonQuery("Delete from s_article_configurator_set_option_relations;", False)
        '-----------------------------
        BPAdressen.Indices("Nr").Select()
        BPAdressen.First()
        While Not (BPAdressen.Eof)
            BPAdressen_Edit()
            CType(BPAdressen.Fields(strSWArtIDFeld), IAutoField5).Text = ""
            BPAdressen.Post()
            BPAdressen.Next()
            Try
                PBarFortschritt.Value += 1
            Catch ex As Exception

            End Try

        End While
        ' Sets the stored last-success time for the article sync back to an early date.
        FBSetProgrammParameter("SYNCZEIT_ARTIK_LTZERFOLG", FBProgramParameterType.DATE, "01.01.1900", "APPPARAMETER", Nothing)
        cmdDeleteswarticles.BackColor = Color.LightGreen
    End Sub

    ''' <summary>
    ''' Only these five buttons get their default color back; buttons such as cmdDeleteVorgang or
    ''' cmdBPArtID_Delete keep their green from earlier clicks on the same form instance.
    ''' </summary>
    Private Sub FrmDiagnose_Load( sender As Object,  e As EventArgs) Handles MyBase.Load
        cmdDeleteswarticles.BackColor = Color.FromKnownColor(KnownColor.Control)
        cmdDelete_s_categories.BackColor = Color.FromKnownColor(KnownColor.Control)
        cmdDeleteDubletten.BackColor = Color.FromKnownColor(KnownColor.Control)
        cmdDBSync.BackColor = Color.FromKnownColor(KnownColor.Control)
        cmdBPArtKatID_Delete.BackColor = Color.FromKnownColor(KnownColor.Control)

    End Sub

    Private Sub CmdDelete_s_categories_Click(sender As Object, e As EventArgs) Handles cmdDelete_s_categories.Click
        'Tabelle s_categories leeren
        Dim strSWArtIDFeld As String
        strSWArtIDFeld = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' The row described as 'Root' is kept, and every other category row is removed.
        MySQLExecuteSQLNonQuery("Delete from s_categories where description<>'Root';", False)
        MySQLExecuteSQLNonQuery("Delete from s_categories_attributes", False)
        MySQLExecuteSQLNonQuery("Delete from s_emarketing_banners", False)
        ' The matching Firebird sync tables and the sync_ftpfiles list are emptied too, so the
        ' MySQL side and the local bookkeeping stay in step.
        FBExecuteSQLNonQuery("Delete from sync_s_categories", Nothing, "")
        FBExecuteSQLNonQuery("Delete from sync_n_artikelkategorien", Nothing, "")
        FBExecuteSQLNonQuery("Delete from sync_ftpfiles", Nothing, "")
        BPArtikelkategorien.Indices("Nr").Select()
        BPArtikelkategorien.First()
        While Not (BPArtikelkategorien.Eof)
            BPArtikelkategorien_Edit()
            ' This loop writes the numeric value 0, while CmdBPArtKatID_Delete_Click writes an
            ' empty text to the same configured field.
            CType(BPArtikelkategorien.Fields(strSWArtIDFeld), IAutoField5).Value = 0
            BPArtikelkategorien.Post()
            BPArtikelkategorien.Next()
        End While

        cmdDelete_s_categories.BackColor = Color.LightGreen
        ' This repeats what CmdDBSync_Click does to DBSYNCDATUM and the button color, but it does
        ' not make the FrmAbgleich button visible.
        FBSetProgrammParameter("DBSYNCDATUM", mdlFBDatenbank.FBProgramParameterType.DATE, "01/01/1900", "APPPARAMETER", Nothing)
        cmdDBSync.BackColor = Color.LightGreen
    End Sub

    Private Sub CmdDeleteDubletten_Click(sender As Object, e As EventArgs) Handles cmdDeleteDubletten.Click
    End Sub

    Private Sub CmdDeleteVorgang_Click(sender As Object, e As EventArgs) Handles cmdDeleteVorgang.Click
        BPVorgang.Indices("ID").Select()
        BPVorgang.SetKey()
        BPVorgang.First()
        ' Delete is not followed by Next, so the loop relies on Delete leaving the cursor on the
        ' following record. Calling Next after a delete would skip one record.
        While Not (BPVorgang.Eof)
            ' The number is compared in upper case, so "bek12-0001" matches as well.
            If BPVorgang_BelegNr.Text.ToUpper.StartsWith("BEK12-") = True Then
                BPVorgang.Delete()
            Else
                BPVorgang.Next()
            End If

        End While
        ' A second pass is needed because "VBEK12-0003" does not start with "BEK12-" and survives
        ' the first loop.
        BPVorgang.First()
        While Not (BPVorgang.Eof)
            If BPVorgang_BelegNr.Text.ToUpper.StartsWith("VBEK12-") = True Then
                BPVorgang.Delete()
            Else
                BPVorgang.Next()
            End If
        End While
        MySQLExecuteSQLNonQuery("Delete from scswflex where swtable='s_order';", False)
        MySQLExecuteSQLNonQuery("Delete from scswflex where swtable='s_order_details';", False)
        ' Sets the order sync time back through raw SQL instead of FBSetProgrammParameter.
        FBExecuteSQLNonQuery("Update APPParameter set datevalue='2001-01-01' where paraname='SYNCZEIT_BESTELLUNGEN_LTZERFOLG';", Nothing, "")
        cmdDeleteVorgang.BackColor = Color.LightGreen

    End Sub

    Private Sub CmdDBSync_Click(sender As Object, e As EventArgs) Handles cmdDBSync.Click
        ' Besides resetting the date, this makes the sync button on FrmAbgleich visible. Other
        ' handlers call this one through PerformClick.
        FBSetProgrammParameter("DBSYNCDATUM", mdlFBDatenbank.FBProgramParameterType.DATE, "01/01/1900", "APPPARAMETER", Nothing)
        cmdDBSync.BackColor = Color.LightGreen

        FrmAbgleich.cmdDBSync.Visible = True

    End Sub

    Private Sub CmdBPArtKatID_Delete_Click(sender As Object, e As EventArgs) Handles cmdBPArtKatID_Delete.Click
        Dim strSWArtKatIDFeld As String = FBGetProgrammParameter("BPARTKATSelFeld_SCSWWSHOPID", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        PBarFortschritt.Minimum = 0
        PBarFortschritt.Value = 0
        ' The +1 keeps the last increment in range: with 120 records, Maximum is 121 and Value
        ' ends at 120. The Try inside the loop still guards against overflow.
        PBarFortschritt.Maximum = BPArtikelkategorien.RecordCount() + 1
        PBarFortschritt.Visible = True
        BPArtikelkategorien.Indices("Nr").Select()
        BPArtikelkategorien.First()
        While Not (BPArtikelkategorien.Eof)
            BPArtikelkategorien_Edit()
            ' Both the fixed KATID column and the configured ID field are cleared on every
            ' category record.
            CType(BPArtikelkategorien.Fields("KATID"), IAutoField5).Text = ""
            CType(BPArtikelkategorien.Fields(strSWArtKatIDFeld), IAutoField5).Text = ""
            BPArtikelkategorien.Post()
            BPArtikelkategorien.Next()
            Try
                PBarFortschritt.Value += 1
            Catch ex As Exception

            End Try
        End While
        PBarFortschritt.Visible = False
        cmdBPArtKatID_Delete.BackColor = Color.LightGreen
    End Sub

    Private Sub CmdBPArtID_Delete_Click(sender As Object, e As EventArgs) Handles cmdBPArtID_Delete.Click
        'ArtikelID löschen
        Dim strSWArtIDFeld As String = FBGetProgrammParameter("BPARTSelFeld_SCSWWSHOPID", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' The range and the filter are dropped first so that RecordCount and the loop cover the
        ' whole article table and not just a subset.
        If BPArtikel.IsRanged Then BPArtikel.CancelRange()
        If BPArtikel.Filtered = True Then
            BPArtikel.Filtered = False
        End If

        BPArtikel.Indices("Nr").Select()
        PBarFortschritt.Minimum = 0
        PBarFortschritt.Value = 0
        PBarFortschritt.Maximum = BPArtikel.RecordCount() + 1
        PBarFortschritt.Visible = True
        BPArtikel.Indices("Nr").Select()
        BPArtikel.First()
        While Not (BPArtikel.Eof)
            BPArtikel_Edit()
            CType(BPArtikel.Fields(strSWArtIDFeld), IAutoField5).Text = ""
            BPArtikel.Post()
            BPArtikel.Next()
            Try
                PBarFortschritt.Value += 1
            Catch ex As Exception

            End Try
        End While
        cmdBPArtID_Delete.BackColor = Color.LightGreen
        PBarFortschritt.Visible = False
    End Sub

    Private Sub CmdDeleteSuppliers_Click(sender As Object, e As EventArgs) Handles cmdDeleteSuppliers_SyncTab.Click
        'alle Hersteller löschen
        FBExecuteSQLNonQuery("Delete from sync_n_hersteller;", Nothing, "")
        ' After both supplier sync tables are emptied, the click on cmdDBSync also resets
        ' DBSYNCDATUM and shows the FrmAbgleich sync button.
        FBExecuteSQLNonQuery("Delete from sync_s_supplier;", Nothing, "")
        cmdDeleteSuppliers_SyncTab.BackColor = Color.LightGreen
        'refresh
        cmdDBSync.PerformClick()
    End Sub

    Private Sub CmdBPHstAdrID_Delete_Click(sender As Object, e As EventArgs) Handles cmdBPHstAdrID_Delete.Click
        'BPHID löschen
        Dim strSWArtIDFeld As String = FBGetProgrammParameter("BPHSTADRSelFeld_SCSWWSHOPID", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        ' Same pattern as the article loop: dropping the range and filter makes the walk reach
        ' every address. The configured field is the one CmdDeleteswarticles_Click also blanks.
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        If BPAdressen.Filtered = True Then
            BPAdressen.Filtered = False
        End If
        PBarFortschritt.Minimum = 0
        PBarFortschritt.Value = 0
        PBarFortschritt.Maximum = BPAdressen.RecordCount() + 1
        PBarFortschritt.Visible = True
        BPAdressen.Indices("Nr").Select()
        BPAdressen.First()
        While Not (BPAdressen.Eof)
            BPAdressen_Edit()
            CType(BPAdressen.Fields(strSWArtIDFeld), IAutoField5).Text = ""
            BPAdressen.Post()
            BPAdressen.Next()
            Try
                PBarFortschritt.Value += 1
            Catch ex As Exception

            End Try
        End While
        PBarFortschritt.Visible = False
        cmdBPHstAdrID_Delete.BackColor = Color.LightGreen
    End Sub

    Private Sub CmdDeleteAllRight_Click(sender As Object, e As EventArgs) Handles cmdDeleteAllRight.Click
        ' PerformClick runs each handler to completion before the next starts.
        ' CmdDeleteSuppliers_Click clicks cmdDBSync a second time, and the address, order and user
        ' deletions are not part of this chain.
        cmdDBSync.PerformClick()
        cmdDelete_s_categories.PerformClick()
        cmdDeleteswarticles.PerformClick()
        cmdDeleteSuppliers_SyncTab.PerformClick()
        cmdBPArtKatID_Delete.PerformClick()
        cmdBPArtID_Delete.PerformClick()
        cmdBPHstAdrID_Delete.PerformClick()

    End Sub

    Private Sub CmdEXIT_Click(sender As Object, e As EventArgs) Handles cmdEXIT.Click
        Me.Close()
    End Sub

    Private Sub CmdBPAdrDelete_Click(sender As Object, e As EventArgs) Handles cmdBPAdrDelete.Click
        '*****************************************************************************************
        '*                                                                                       *
        '*                                                                                       *
        '* Achtung - ShopadressenID bei ALLEN SHOPADRESSEN NEU ZUWEISEN, MUß AUCH "BPADRNR_NEU_AB" *
        '*       auf 10005 stehen, ansonsten gibt es gewaltige DUBLETTENPROBLEMATIK!!!!          *
        '*                                                                                       *
        '*****************************************************************************************
        If BPAdressen.IsRanged Then BPAdressen.CancelRange()
        If BPAdressen.Filtered Then BPAdressen.Filtered = False
        ' Works through address numbers 10005 to 10042 inclusive, which is 38 numbers. For each
        ' one it deletes contact persons and postal addresses before the address record itself, so
        ' no child rows are left pointing at a removed number.
        Dim i As Integer = 10005

        Do
            BPAnsprechpartner.Indices("AdrNrAnsNrAspNr").Select()
            BPAnsprechpartner.SetKey()
            BPAnsprechpartner_AdrNr.AsString = i.ToString
            ' With one key field, GotoKey matches on AdrNr alone within the compound index, and
            ' the loop below deletes forward until AdrNr changes or the table ends.
            BPAnsprechpartner.KeyFieldCount = 1
            If BPAnsprechpartner.GotoKey() Then
                While Not BPAnsprechpartner.Eof And BPAnsprechpartner_AdrNr.AsString = i.ToString
                    BPAnsprechpartner.Delete()
                End While
            End If


            BPAnschriften.Indices("AdrNrAnsNr").Select()
            BPAnschriften.SetKey()
            BPAnschriften_AdrNr.AsString = i.ToString
            BPAnschriften.KeyFieldCount = 1
            If BPAnschriften.GotoKey() Then
                While Not BPAnschriften.Eof And BPAnschriften_AdrNr.AsString = i.ToString
                    BPAnschriften.Delete()
                End While
            End If


            BPAdressen.Indices("Nr").Select()
            BPAdressen.SetKey()
            BPAdressen_AdrNr.AsString = i.ToString
            If BPAdressen.GotoKey Then
                ' A failed delete of a single address is ignored, and the loop goes on with the
                ' next number.
                Try
                    BPAdressen.Delete()
                Catch ex As Exception

                End Try

            End If
            i = i + 1
        Loop While i <= 10042
        MySQLExecuteSQLNonQuery("Delete from scswflex where swreffieldname='userid';", False)

        ' Puts BPADRNR_NEU_AB back to 10005, which the warning above requires alongside the
        ' reassignment of shop address IDs. It also resets the order sync time and empties
        ' USER_DUBLETTE.
        FBExecuteSQLNonQuery("Update APPParameter set Stringvalue='10005' where paraname='BPADRNR_NEU_AB';", Nothing, "")
        FBExecuteSQLNonQuery("Update APPParameter set datevalue='2001-01-01' where paraname='SYNCZEIT_BESTELLUNGEN_LTZERFOLG';", Nothing, "")
        FBDeleteTableContent("USER_DUBLETTE", Nothing)
        cmdBPAdrDelete.BackColor = Color.LightGreen
    End Sub

    Private Sub CmdShopadresseloeschen_Click(sender As Object, e As EventArgs) Handles cmdShopadresseloeschen.Click
        Dim strSAnspReFeld As String = FBGetProgrammParameter("BPAnspSelFeld_RE", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim strSAnspLiFeld As String = FBGetProgrammParameter("BPAnspSelFeld_LI", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString
        Dim strSAnspSOFeld As String = FBGetProgrammParameter("BPADRSELFELD", mdlFBDatenbank.FBProgramParameterType.STRING, "APPPARAMETER", Nothing).ToString

        ' The user rows with id up to 5 are kept. The attribute tables use a limit of 6 on their
        ' own id column.
        MySQLExecuteSQLNonQuery("Delete from s_user where s_user.id>5;", False)
        MySQLExecuteSQLNonQuery("Delete from s_user_attributes where s_user_attributes.userID>5;", False)
        MySQLExecuteSQLNonQuery("Delete from s_user_addresses where s_user_addresses.user_id>5;", False)
        MySQLExecuteSQLNonQuery("Delete from s_user_addresses_attributes where s_user_addresses_attributes.id>6;", False)
        MySQLExecuteSQLNonQuery("Delete from s_user_billingaddress where s_user_billingaddress.userID>5;", False)
        MySQLExecuteSQLNonQuery("Delete from s_user_billingaddress_attributes where s_user_billingaddress_attributes.id>6;", False)
        MySQLExecuteSQLNonQuery("Delete from s_user_shippingaddress where s_user_shippingaddress.userID>5;", False)
        MySQLExecuteSQLNonQuery("Delete from s_user_shippingaddress_attributes where s_user_shippingaddress_attributes.id>6;", False)

        BPAnschriften.Indices("ID").Select()
        BPAnschriften.First()
        While BPAnschriften.Eof = False
            ' Val turns an empty text into 0, so records with a blank AdrNr fall inside the range
            ' and are cleared. "10500" is cleared too, while "11000" and anything above it are
            ' left alone.
            If Val(StringNOTDBNull(BPAnschriften_AdrNr.Text, "")) >= 0 And Val(StringNOTDBNull(BPAnschriften_AdrNr.Text, "")) < 11000 Then
                BPAnschriften_Edit()
                ' The field name here comes from BPADRSELFELD, even though it is applied to the
                ' postal address table.
                CType(BPAnschriften.Fields(strSAnspSOFeld), IAutoField5).Text = ""
                BPAnschriften.Post()

            End If
            BPAnschriften.Next()
        End While

        BPAnsprechpartner.Indices("id").Select()
        BPAnsprechpartner.First()
        While BPAnsprechpartner.Eof = False
            If Val(StringNOTDBNull(BPAnsprechpartner_AdrNr.Text, "")) >= 0 And Val(StringNOTDBNull(BPAnsprechpartner_AdrNr.Text, "")) < 11000 Then
                BPAnsprechpartner_Edit()
                ' Both configured contact person fields, one from the RE parameter and one from
                ' the LI parameter, are set to 0 and not emptied.
                CType(BPAnsprechpartner.Fields(strSAnspReFeld), IAutoField5).Value = 0
                CType(BPAnsprechpartner.Fields(strSAnspLiFeld), IAutoField5).Value = 0
                BPAnsprechpartner.Post()
            End If
            BPAnsprechpartner.Next()
        End While

        BPAdressen.Indices("id").Select()
        BPAdressen.First()
        While BPAdressen.Eof = False
            If Val(StringNOTDBNull(BPAdressen_AdrNr.Text, "")) >= 0 And Val(StringNOTDBNull(BPAdressen_AdrNr.Text, "")) < 11000 Then
                BPAdressen_Edit()
                ' On addresses it is the fixed Memo field that is blanked, not a configured field.
                CType(BPAdressen.Fields("Memo"), IAutoField5).Text = ""
                BPAdressen.Post()
            End If
            BPAdressen.Next()
        End While

        cmdShopadresseloeschen.BackColor = Color.LightGreen
    End Sub
End Class
