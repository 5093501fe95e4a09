' Runs a series of database consistency checks on the shop tables and shows each result on the
' maintenance form. Each check builds a SQL query, loads the result into a named table of the
' shared MySQLDataset with MySQLFillDataset, and then sets a label text, colours a group box or
' label (LightGreen for no findings, Pink or LightPink for findings) and enables or disables the
' matching correction button. Findings are also collected in the shared Meldung string and written
' to Protokoll. The two default-address checks read the colour that another check left on
' grpBoxNoUserAddresses, so that check has to run before them. CheckLeereBankdaten can delete rows
' and then re-runs itself and the duplicate bank data check.
Imports PureComponents.EntrySet
Partial Public Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Lists customers whose default shipping address id does not point to an existing address row,
    ''' but only for SWVersionInteger &gt;= 5200, the threshold the name check below describes as
    ''' version 5.2.
    ''' </summary>
    Public Sub CheckFalscheDefaultShippingAddress()


        If SWVersionInteger >= 5200 Then
            ' Only a LightGreen group box counts as "no customers without addresses". Any other
            ' colour, including one left unset because that check never ran, blocks this check and
            ' its button.
            If grpBoxNoUserAddresses.Style.BackColor <> Color.LightGreen Then


                lblFalscheDefaultshippingAddress.Text = "Es gibt Kunden ohne Adressen - das muss zuerst korrigiert werden."

                cmdFalscheDefaultshippingAddress.Enabled = False
                Exit Sub
            End If




            ' The LEFT OUTER JOIN with "id IS NULL" keeps only users without a matching address.
            ' For example, a user with default_shipping_address_id = 17 and no address with id 17
            ' is returned, and so is a user whose default_shipping_address_id is NULL, because
            ' NULL never matches in the join.
            Dim strSQL As String
            strSQL = "SELECT "
            strSQL &= "  `s_user`.`id`,"
            strSQL &= "   `s_user`.`email`,"
            strSQL &= " `s_user`.`firstname`,"
            strSQL &= " `s_user`.`lastname`,"
            strSQL &= " `s_user_addresses`.`id` AS `suseraddresses_id`,"
            strSQL &= " `s_user`.`default_billing_address_id`"
            strSQL &= " FROM"
            strSQL &= " `s_user`"
            strSQL &= " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_shipping_address_id` = `s_user_addresses`.`id`)"
            strSQL &= " WHERE"
            strSQL &= " `s_user_addresses`.`id` IS NULL"
            MySQLFillDataset("suser", 580, "", strSQL, "")
            ' If the fill produced no table, or a table with no rows, control falls through to the
            ' green "all valid" branch below.
            If Not IsNothing(MySQLDataset.Tables("suser")) Then
                If MySQLDataset.Tables("suser").Rows.Count <> 0 Then

                    ' The log text explains the correction, one line per affected e-mail address.
                    ' An empty string is used when the e-mail is DBNull.
                    Meldung = "Folgende Kunden haben keine gültigen Standard-Lieferadresseinträge im Shop:" & vbCrLf
                    Meldung &= "Wenn Sie auf Korrigieren klicken werden den Usern im Shop die jeweils erste gefundene Adresse des Users als Standard-Lieferadresse zugewiesen. " & vbCrLf
                    For Each mySQLrow1 As DataRow In MySQLDataset.Tables("suser").Rows
                        Meldung &= StringNOTDBNull(mySQLrow1.Item("email"), "") & " hat keine gültige Lieferadresse hinterlegt." & vbCrLf

                    Next
                    Protokoll.WriteErrorEntry(Meldung)
                    lblFalscheDefaultshippingAddress.Text = "Es gibt Kunden, die keine gültige Lieferadresse im Shop haben - das darf nicht sein --> korrigieren!"


                    grpBoxFalscheDefaultshippingAddress.Style.BackColor = Color.Pink
                    ' The jump skips the green reset below, so the Pink colour survives to the
                    ' button logic at Anzeigefertig.
                    GoTo Anzeigefertig
                End If
            End If
        End If
        ' Reached when the version is below 5200, when there is no result table, or when there are
        ' no rows, so older versions always show green.
        lblFalscheDefaultshippingAddress.Text = "alle Standardlieferadressen im Shop sind gültig."
        grpBoxFalscheDefaultshippingAddress.Style.BackColor = Color.LightGreen
Anzeigefertig:
        ' The button state comes only from the colour that was just set: green disables
        ' correction, Pink enables it.
        If grpBoxFalscheDefaultshippingAddress.Style.BackColor = Color.LightGreen Then
            cmdFalscheDefaultshippingAddress.Enabled = False
        Else
            cmdFalscheDefaultshippingAddress.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Works like the shipping check but joins on default_billing_address_id. It returns users
    ''' whose default billing address id is NULL or refers to no address row, and uses the same
    ''' GoTo/colour scheme to set the button.
    ''' </summary>
    Public Sub CheckFalscheDefaultBillingAddress()


        If SWVersionInteger >= 5200 Then
            ' This check also depends on the no-user-addresses group box already being LightGreen.
            ' Otherwise it stops with the button disabled and leaves its own group box colour
            ' unchanged.
            If grpBoxNoUserAddresses.Style.BackColor <> Color.LightGreen Then

                lblFalscheDefaultBillingAddress.Text = "Es gibt Kunden ohne Adressen - das muss zuerst korrigiert werden."

                cmdFalscheDefaultBillingAddress.Enabled = False
                Exit Sub
            End If




            Dim strSQL As String
            strSQL = "SELECT "
            strSQL &= "  `s_user`.`id`,"
            strSQL &= "   `s_user`.`email`,"
            strSQL &= " `s_user`.`firstname`,"
            strSQL &= " `s_user`.`lastname`,"
            strSQL &= " `s_user_addresses`.`id` AS `suseraddresses_id`,"
            strSQL &= " `s_user`.`default_billing_address_id`"
            strSQL &= " FROM"
            strSQL &= " `s_user`"
            strSQL &= " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_billing_address_id` = `s_user_addresses`.`id`)"
            strSQL &= " WHERE"
            strSQL &= " `s_user_addresses`.`id` IS NULL"
            ' Only the emptiness of the result matters here. The column list is used just for the
            ' e-mail in the log lines.
            MySQLFillDataset("suser", 580, "", strSQL, "")
            If Not IsNothing(MySQLDataset.Tables("suser")) Then
                If MySQLDataset.Tables("suser").Rows.Count <> 0 Then

                    Meldung = "Folgende Kunden haben keine gültigen Standard-Rechnungsadresseinträge im Shop:" & vbCrLf
                    Meldung &= "Wenn Sie auf Korrigieren klicken werden den Usern im Shop die jeweils erste gefundene Adresse des Users als Standard-Rechnungsadresse zugewiesen. " & vbCrLf
                    For Each mySQLrow1 As DataRow In MySQLDataset.Tables("suser").Rows

                        Meldung &= StringNOTDBNull(mySQLrow1.Item("email"), "") & " hat keine gültige Rechnungsadresse hinterlegt." & vbCrLf
                    Next
                    Protokoll.WriteErrorEntry(Meldung)
                    lblFalscheDefaultBillingAddress.Text = "Es gibt Kunden, die keine gültige Rechnungsadresse im Shop haben - das darf nicht sein --> korrigieren!"
                    grpBoxFalscheDefaultBillingAddress.Style.BackColor = Color.Pink
                    ' Skipping the green reset keeps Pink, which the code at Anzeigefertig turns
                    ' into an enabled button.
                    GoTo Anzeigefertig
                End If
            End If
        End If
        lblFalscheDefaultBillingAddress.Text = "alle Standardrechnungsadressen im Shop sind gültig."
        grpBoxFalscheDefaultBillingAddress.Style.BackColor = Color.LightGreen
Anzeigefertig:
        If grpBoxFalscheDefaultBillingAddress.Style.BackColor = Color.LightGreen Then
            cmdFalscheDefaultBillingAddress.Enabled = False
        Else
            cmdFalscheDefaultBillingAddress.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs three separate queries for address rows with an empty or NULL first name, last name or
    ''' salutation. The group box starts green, and any query with rows turns it Pink, so the button
    ''' ends up enabled if at least one of the three found something.
    ''' </summary>
    Public Sub CheckNoFirstnameLastNameSalutation()
        Dim strSQL As String
        grpBoxNoFirstnameLastNameSalutation.Style.BackColor = Color.LightGreen
        lblNoFirstnameLastNameSalutation.Text = "alle Adressen haben Vorname, Nachname und Anrede"

        ' Below 5200 the method returns early with the button disabled and the green state set
        ' above. Meldung is filled but not logged here.
        If SWVersionInteger < 5200 Then
            Meldung = "Bei Shopware Versionen < 5.2 erfolgt keine Prüfung."
            cmdNoFirstnameLastNameSalutation.Enabled = False
            grpBoxNoFirstnameLastNameSalutation.Style.BackColor = Color.LightGreen
            Exit Sub
        End If


        'Vorname
        '---------------------------------'
        Dim mySQLrow1 As DataRow = Nothing

        ' Each query joins addresses to their owning user, so the log can show the user's e-mail
        ' and the user-level name fields (aliases suf and sul) next to the missing address field.
        strSQL = " SELECT "
        strSQL &= "  `s_user_addresses`.`firstname`,"
        strSQL &= " `s_user`.`email`,"
        strSQL &= " `s_user`.`firstname` as suf,"
        strSQL &= " `s_user`.`lastname` as sul,"
        strSQL &= " `s_user`.`salutation` as sus"
        strSQL &= " FROM"
        strSQL &= " `s_user_addresses`"
        strSQL &= " INNER JOIN `s_user` ON (`s_user_addresses`.`user_id` = `s_user`.`id`)"
        strSQL &= " WHERE"
        ' Without parentheses, this WHERE is simply "NULL or empty string". Both forms count as
        ' missing.
        strSQL &= " `s_user_addresses`.`firstname` IS NULL OR "
        strSQL &= " `s_user_addresses`.`firstname` = ''"

        MySQLFillDataset("suser", 580, "", strSQL, "")
        If Not IsNothing(MySQLDataset.Tables("suser")) Then
            If MySQLDataset.Tables("suser").Rows.Count <> 0 Then

                ' Meldung is overwritten for each of the three sub-checks, so each one writes its
                ' own separate protocol entry instead of adding to the previous one.
                Meldung = "VORNAME fehlt" & vbCrLf & "-----------------------------"

                For Each mySQLrow1 In MySQLDataset.Tables("suser").Rows

                    Meldung &= StringNOTDBNull(mySQLrow1.Item("email"), "") & " " & StringNOTDBNull(mySQLrow1.Item("suf"), "") & " " & StringNOTDBNull(mySQLrow1.Item("sul"), "") & " hat keinen gültige Vornamen in der Adresstabelle hinterlegt." & vbCrLf
                Next
                Protokoll.WriteErrorEntry(Meldung)
                ' All three sub-checks set the same label text and the same Pink colour, so the
                ' display does not say which field is missing. Only the protocol entries do.
                lblNoFirstnameLastNameSalutation.Text = "Es gibt Kunden, die keinen gültige Vor- / Nachnamen oder keine gültige Anrede in der Adresstabelle haben --> korrigieren!"
                grpBoxNoFirstnameLastNameSalutation.Style.BackColor = Color.Pink
            End If
        End If
        'Nachname
        '---------------------------------'
        strSQL = " SELECT "
        strSQL &= " `s_user_addresses`.`lastname`,"
        strSQL &= " `s_user`.`email`,"
        strSQL &= " `s_user`.`firstname` as suf,"
        strSQL &= " `s_user`.`lastname` as sul,"
        strSQL &= " `s_user`.`salutation` as sus"
        strSQL &= " FROM"
        strSQL &= " `s_user_addresses`"
        strSQL &= " INNER JOIN `s_user` ON (`s_user_addresses`.`user_id` = `s_user`.`id`)"
        strSQL &= " WHERE"
        strSQL &= " `s_user_addresses`.`lastname` IS NULL OR "
        strSQL &= " `s_user_addresses`.`lastname` = ''"

        ' This fill reuses the table name "suser" from the first-name query, and the code reads
        ' the rows straight after the fill.
        MySQLFillDataset("suser", 580, "", strSQL, "")
        If Not IsNothing(MySQLDataset.Tables("suser")) Then
            If MySQLDataset.Tables("suser").Rows.Count <> 0 Then

                Meldung = "NACHNAME fehlt" & vbCrLf & "-----------------------------"

                For Each mySQLrow1 In MySQLDataset.Tables("suser").Rows
                    Meldung &= StringNOTDBNull(mySQLrow1.Item("email"), "") & " " & StringNOTDBNull(mySQLrow1.Item("suf"), "") & " " & StringNOTDBNull(mySQLrow1.Item("sul"), "") & " hat keinen gültige Nachnamen in der Adresstabelle hinterlegt." & vbCrLf
                Next
                Protokoll.WriteErrorEntry(Meldung)
                lblNoFirstnameLastNameSalutation.Text = "Es gibt Kunden, die keinen gültige Vor- / Nachnamen oder keine gültige Anrede in der Adresstabelle haben --> korrigieren!"
                grpBoxNoFirstnameLastNameSalutation.Style.BackColor = Color.Pink
            End If
        End If
        'Anrede
        '---------------------------------'
        strSQL = " SELECT "
        strSQL &= " `s_user_addresses`.`salutation`,"
        strSQL &= " `s_user`.`email`,"
        strSQL &= " `s_user`.`firstname` as suf,"
        strSQL &= " `s_user`.`lastname` as sul,"
        strSQL &= " `s_user`.`salutation` as sus"
        strSQL &= " FROM"
        strSQL &= " `s_user_addresses`"
        strSQL &= " INNER JOIN `s_user` ON (`s_user_addresses`.`user_id` = `s_user`.`id`)"
        strSQL &= " WHERE"
        strSQL &= " `s_user_addresses`.`salutation` IS NULL OR "
        strSQL &= " `s_user_addresses`.`salutation` = ''"

        ' The third query follows the same pattern for the salutation column of the address table.
        MySQLFillDataset("suser", 580, "", strSQL, "")
        If Not IsNothing(MySQLDataset.Tables("suser")) Then
            If MySQLDataset.Tables("suser").Rows.Count <> 0 Then

                Meldung = "Anrede fehlt" & vbCrLf & "-----------------------------"

                For Each mySQLrow1 In MySQLDataset.Tables("suser").Rows
                    Meldung &= StringNOTDBNull(mySQLrow1.Item("email"), "") & " " & StringNOTDBNull(mySQLrow1.Item("suf"), "") & " " & StringNOTDBNull(mySQLrow1.Item("sul"), "") & " hat keine gültige Anrede in der Adresstabelle hinterlegt." & vbCrLf
                Next
                Protokoll.WriteErrorEntry(Meldung)
                lblNoFirstnameLastNameSalutation.Text = "Es gibt Kunden, die keinen gültige Vor- / Nachnamen oder keine gültige Anrede in der Adresstabelle haben --> korrigieren!"
                grpBoxNoFirstnameLastNameSalutation.Style.BackColor = Color.Pink
            End If
        End If

        ' The final colour decides the button: it is enabled only if one of the three queries
        ' turned the box Pink.
        If grpBoxNoFirstnameLastNameSalutation.Style.BackColor = Color.LightGreen Then
            cmdNoFirstnameLastNameSalutation.Enabled = False
        Else
            cmdNoFirstnameLastNameSalutation.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Finds articles with more than one detail row of kind = 1 (the default variant). For example,
    ''' an articleID with two kind = 1 rows gives anz = 2, passes HAVING anz &gt; 1, and appears
    ''' once in the result, because rows are grouped per article.
    ''' </summary>
    Public Sub CheckStandardVariante()
        'Doppelte Standardvarianten
        '-----------------------------------'
        Dim strSQL As String
        strSQL = "SELECT "
        strSQL &= "   count(`id`) AS `anz`,"
        strSQL &= "   `s_articles_details`.`ordernumber`,"
        strSQL &= " `s_articles_details`.`articleID`,"
        strSQL &= " `s_articles_details`.`kind`"
        strSQL &= " FROM"
        strSQL &= " `s_articles_details`"
        strSQL &= " WHERE"
        strSQL &= " `s_articles_details`.`kind` = 1"
        strSQL &= " GROUP BY"
        strSQL &= " `s_articles_details`.`articleID`,"
        strSQL &= " `s_articles_details`.`kind`"
        strSQL &= " HAVING"
        strSQL &= " `Anz` > 1"
        ' If the fill leaves no "sarticlesdetails" table, reading Rows throws, and the Catch below
        ' logs the message with code 999 instead of updating the display.
        MySQLFillDataset("sarticlesdetails", 460, "", strSQL, "")
        Try
            If MySQLDataset.Tables("sarticlesdetails").Rows.Count > 0 Then
                lblStandardvariante.Text = "Es gibt Variantenartikel die mehr als eine Standardvariante haben -> Protokoll -> korrigieren"
                cmdStandardvariante.Enabled = True
                ' This check colours the label itself, not a group box, and sets the button state
                ' directly instead of deriving it from the colour.
                lblStandardvariante.Style.BackColor = Color.LightPink

                Meldung = "Doppelte Standardvariante bei folgenden Artikelnummern gefunden:" & vbCrLf

                For Each mySQLrow1 As DataRow In MySQLDataset.Tables("sarticlesdetails").Rows

                    ' The log lists one order number per affected article group.
                    Meldung &= "Artikel: " & mySQLrow1.Item("ordernumber").ToString & vbCrLf
                Next

                Protokoll.WriteErrorEntry(Meldung)
            Else
                lblStandardvariante.Text = "Es gibt keine doppelten Standardvarianten bei Artikeln - alles in Ordnung."
                cmdStandardvariante.Enabled = False
                lblStandardvariante.Style.BackColor = Color.LightGreen
            End If

        Catch ex As Exception
            Protokoll.WriteEntryProcedure("Fehler beim Versuch herauszufinden, ob es doppelte Standardvarianten gibt." & vbCrLf & ex.Message, 999)
        End Try
    End Sub

    ''' <summary>
    ''' Finds configurator articles (configurator_set_id not NULL) whose default variant (kind = 1)
    ''' has active = 0. According to the log text, the shop then hides the whole article, and the
    ''' label says correction will make some variant the default.
    ''' </summary>
    Public Sub CheckStandardvarianteInaktiv()
        'In-aktive Standardvarianten
        '-----------------------------------'
        Dim strSQL As String
        strSQL = "SELECT "
        strSQL &= " `s_articles`.`description`,"
        strSQL &= " `s_articles_details`.`ordernumber`"
        strSQL &= " FROM"
        strSQL &= " `s_articles`"
        strSQL &= " LEFT OUTER JOIN `s_articles_details` ON (`s_articles`.`id` = `s_articles_details`.`articleID`)"
        strSQL &= " WHERE"
        ' The conditions on s_articles_details columns in this WHERE drop any articles that have
        ' no detail row at all, so only existing default variants are checked.
        strSQL &= " `s_articles`.`configurator_set_id` IS NOT NULL AND "
        strSQL &= " `s_articles_details`.`kind` = 1 AND "
        strSQL &= " `s_articles_details`.`active` = 0;"
        MySQLFillDataset("sarticlesdetails", 460, "", strSQL, "")
        Try
            If MySQLDataset.Tables("sarticlesdetails").Rows.Count > 0 Then
                lblStandardvarianteInaktiv.Text = "Es gibt Variantenartikel die als 'Vorauswahl' deklariert sind - diese sind aber inaktiv!" & vbCrLf & "Im Protokoll sind die Artikelnummern aufgelistet - Korrigieren setzt eine bel. Variante als Standard."
                cmdStandardvarianteInaktiv.Enabled = True
                lblStandardvarianteInaktiv.Style.BackColor = Color.LightPink

                Meldung = "inaktive Standardvariante bei folgenden Artikelnummern gefunden: Hintergrund: Ist die Variante, die als Vorauswahl markiert ist inaktiv, dann wird der komplette Artikel im Shop nicht angezeigt" & vbCrLf

                ' One log line per matching detail row, identified by its order number.
                For Each mySQLrow1 As DataRow In MySQLDataset.Tables("sarticlesdetails").Rows

                    Meldung &= "Artikel: " & mySQLrow1.Item("ordernumber").ToString & vbCrLf
                Next

                Protokoll.WriteErrorEntry(Meldung)
            Else
                lblStandardvarianteInaktiv.Text = "Es gibt keine Standardvariantenartikel, die inaktiv sind - alles in Ordnung."
                cmdStandardvarianteInaktiv.Enabled = False
                lblStandardvarianteInaktiv.Style.BackColor = Color.LightGreen
            End If

        Catch ex As Exception
            Protokoll.WriteEntryProcedure("Fehler beim Versuch herauszufinden, ob es inaktive Standardvarianten gibt." & vbCrLf & ex.Message, 999)
        End Try
    End Sub


    ''' <summary>
    ''' Finds article-to-category assignments whose category has at least one child category,
    ''' meaning it is not a leaf. Only the label and protocol are updated, and no correction button
    ''' is touched.
    ''' </summary>
    Public Sub CheckUngueltigeKatZuordnung()
        'Artikel in Hauptkategorien zugeordnet
        '---------------------------------------'
        Dim strSQL As String
        strSQL = " SELECT "
        strSQL &= " `s_articles_details`.`ordernumber` as ordernumber,"
        strSQL &= " `s_categories1`.`parent`,"
        strSQL &= " `s_categories`.`id`,"
        strSQL &= " `s_articles_categories`.`categoryID`,"
        strSQL &= " `s_articles_categories`.`articleID`,"
        strSQL &= " `s_categories`.`description` as description"
        strSQL &= " FROM"
        strSQL &= " `s_articles_categories`"
        ' The INNER JOIN to s_articles_details gives one row per variant order number, so an
        ' article with three variants in a bad category is listed three times, once per order
        ' number.
        strSQL &= " INNER JOIN `s_articles_details` ON (`s_articles_categories`.`articleID` = `s_articles_details`.`articleID`)"
        strSQL &= " LEFT OUTER JOIN `s_categories` ON (`s_articles_categories`.`categoryID` = `s_categories`.`id`)"
        ' s_categories1 is a self-join on child categories: the row survives only if some category
        ' has parent = the assigned category's id. For example, an article in category 5, where
        ' category 9 has parent 5, is reported.
        strSQL &= " LEFT OUTER JOIN `s_categories` `s_categories1` ON (`s_categories`.`id` = `s_categories1`.`parent`)"
        strSQL &= " WHERE"
        strSQL &= " `s_categories1`.`parent` IS NOT NULL"
        ' Grouping removes repeats caused by several children. If categories 9 and 10 both have
        ' parent 5, the article/category-5 pair still appears only once per order number.
        strSQL &= " GROUP BY"
        strSQL &= " s_articles_details.ordernumber,"
        strSQL &= " s_categories1.parent,"
        strSQL &= " s_categories.id,"
        strSQL &= " s_articles_categories.categoryID,"
        strSQL &= " s_articles_categories.articleID;"
        MySQLFillDataset("sarticles", 450, "", strSQL, "")

        If MySQLDataset.Tables("sarticles").Rows.Count = 0 Then
            lblArtikel_nicht_in_Blattkategorie.Text = "Alle Artikel sind Kategorien zugeordnet, die jeweils keine Oberkategorie sind - alles in Ordnung."
            lblArtikel_nicht_in_Blattkategorie.Style.BackColor = Color.LightGreen
        Else
            ' The label gets only this explanatory text. The per-article lines are appended to
            ' Meldung afterwards, so they appear only in the protocol entry.
            Meldung = "Es gibt Artikel, die in einer Kategorie zugeordnet sind, deren Kategorie nicht die unterste Kategorieebene ist."
            Meldung &= vbCrLf & "Schauen Sie im Protokoll - da werden die Artikel und die fehlerhaften Kategoriezuweisungen aufgelistet."
            Meldung &= vbCrLf & "Eine automatische Korrektur kann hier nicht vorgenommen werden."
            lblArtikel_nicht_in_Blattkategorie.Text = Meldung
            lblArtikel_nicht_in_Blattkategorie.Style.BackColor = Color.LightPink

            For Each mySQLrow1 As DataRow In MySQLDataset.Tables("sarticles").Rows
                Meldung &= vbCrLf & "Artikel: " & mySQLrow1.Item("ordernumber").ToString & " - in Kategorie: " & mySQLrow1.Item("description").ToString
            Next
            Protokoll.WriteErrorEntry(Meldung)
        End If
    End Sub

    ''' <summary>
    ''' Reports userIDs that have more than one s_user_debit row. For example, two rows for userID 7
    ''' give anz = 2 and list 7. No automatic correction is offered, so there is no button.
    ''' </summary>
    Public Sub CheckDoppelteBankdaten()

        Dim strSQL As String = "SELECT count(userID) as anz,userID  FROM s_user_debit GROUP BY s_user_debit.userID HAVING Anz > 1"
        MySQLFillDataset("s_user_debit", 661, "", strSQL, "")
        If MySQLDataset.Tables("s_user_debit").Rows.Count > 0 Then
            Meldung = "es gibt in der Tabelle s_user_debit doppelte Einträge zu der identischen userID - das darf nicht sein!" & vbCrLf
            Meldung &= "Da nicht automatisch erkannt werden kann, welche Daten die gültigen sind schauen Sie mit PHPmyAdmin direkt in die Datenbank und korrigieren Sie das Problem." & vbCrLf
            Meldung &= "Allerex ist gerne bei der Problemlösung behilflich."
            ' The label is set before the user IDs are appended, so the ID list goes only to the
            ' protocol, while the label keeps the explanation.
            lbldoppelteBankdaten.Text = Meldung
            Meldung &= vbCrLf & "Folgende UserID's sind doppelt:" & vbCrLf
            For Each mySQLrow1 As DataRow In MySQLDataset.Tables("s_user_debit").Rows
                Meldung &= mySQLrow1.Item("userid").ToString & vbCrLf
            Next
            Protokoll.WriteErrorEntry(Meldung)
            lbldoppelteBankdaten.Style.BackColor = Color.LightPink
        Else
            lbldoppelteBankdaten.Style.BackColor = Color.LightGreen
            lbldoppelteBankdaten.Text = "Es gibt keine doppelten Einträge in der s_user_debit Tabelle - alles in Ordnung."
        End If
    End Sub

    ''' <summary>
    ''' Calls the routine named for correcting invalid articles first and the article/articledetail
    ''' check second, so the second call runs after the first has finished.
    ''' </summary>
    Private Sub CmdungueltigeKorrigieren_Click(sender As Object, e As EventArgs) Handles cmdungueltigeKorrigieren.Click
        CheckForUngueltigeArtikel_und_korrigiere()

        CheckUngueltig_article_articledetail()

    End Sub

    ''' <summary>
    ''' Finds s_user_debit rows where account, bankcode, bankname and bankholder are all NULL or
    ''' empty. With mit_loeschen = False it only updates the display. With True it also deletes each
    ''' found row by its id.
    ''' </summary>
    Public Sub CheckLeereBankdaten(mit_loeschen As Boolean)
        Dim strSQL As String
        strSQL = "SELECT "
        strSQL &= " `s_user_debit`.`userID`,id "
        strSQL &= "  FROM"
        strSQL &= " `s_user_debit`"
        strSQL &= " WHERE"
        ' A row counts only when all four fields are empty. A row with only a bank name filled in,
        ' for example, is kept.
        strSQL &= " (`s_user_debit`.`account` IS NULL or `s_user_debit`.`account`='') AND "
        strSQL &= " (`s_user_debit`.`bankcode` IS NULL or  `s_user_debit`.`bankcode`='' ) AND "
        strSQL &= " (`s_user_debit`.`bankname` IS NULL or `s_user_debit`.`bankname`='') AND "
        strSQL &= " (`s_user_debit`.`bankholder` IS NULL or `s_user_debit`.bankholder ='');"
        MySQLFillDataset("s_user_debit", 661, "", strSQL, "")
        If MySQLDataset.Tables("s_user_debit").Rows.Count = 0 Then
            lblLeereBankdaten.Style.BackColor = Color.LightGreen

            lblLeereBankdaten.Text = "es gibt im Shop keine leeren Bankverbindungsdaten - alles in Ordnung."
            cmdLeereBankdaten.Enabled = False
        Else
            lblLeereBankdaten.Style.BackColor = Color.LightPink
            ' The label shows the number of found rows, for example "es gibt im Shop 3 leere
            ' Bankverbindungsdaten".
            lblLeereBankdaten.Text = "es gibt im Shop " & MySQLDataset.Tables("s_user_debit").Rows.Count.ToString & " leere Bankverbindungsdaten, die gelöscht werden können."
            cmdLeereBankdaten.Enabled = True
            If mit_loeschen = True Then
                For Each mySQLRow1 As DataRow In MySQLDataset.Tables("s_user_debit").Rows
                    ' The id comes from the result row just loaded and is built into the statement
                    ' as text. One DELETE is run per row.
                    strSQL = "delete from s_user_debit where s_user_debit.id=" & mySQLRow1.Item("id").ToString & ";"
                    MySQLExecuteSQLNonQuery(strSQL, False)
                Next
                Protokoll.WriteEntry("Leere Bankdaten zu Kunden wurden gelöscht.", 999)
                ' Re-running with False refreshes the label and button from the database after the
                ' deletes. It cannot delete again or recurse further.
                CheckLeereBankdaten(False)
                ' Deleting empty rows can change the duplicate result. For example, a userID 7
                ' with one filled and one empty debit row no longer counts as a duplicate once the
                ' empty row is gone.
                CheckDoppelteBankdaten()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts s_articles_img rows whose media_id matches no s_media row, which includes rows with a
    ''' NULL media_id. The count alone drives the label text, the group box colour and the
    ''' correction button.
    ''' </summary>
    Public Sub CheckUngueltigeMedien()
        Dim anz As Long

        ' The outer count(*) over the derived table returns a single number, so MySQLGetLongVALUE
        ' can read it directly without filling a dataset table.
        anz = MySQLGetLongVALUE("SELECT count(*) as anz from (SELECT `s_articles_img`.`id`, `s_media`.`id` AS `mediaID` FROM" &
                      "  `s_articles_img`  LEFT OUTER JOIN `s_media` ON (`s_articles_img`.`media_id` = `s_media`.`id`)" &
                      " WHERE   `s_media`.`id` IS NULL) as Medien;")

        If anz = 0 Then
            lblArticleImage2MedienVerweis.Text = "Alle Einträge in den Artikel --> Bildertabelle zeigen auf gültige Mediendateien."
            cmdArticleImage2MedienVerweis.Enabled = False
            grpBoxUngueltigeImage2Medien.Style.BackColor = Color.LightGreen
        Else
            grpBoxUngueltigeImage2Medien.Style.BackColor = Color.LightPink
            ' The text includes the count, for example "Es wurden 4 falsche Einträge ..." for four
            ' image rows without media.
            lblArticleImage2MedienVerweis.Text = "Es wurden " & anz.ToString & " falsche Einträge in den Tabelle s_articles_img gefunden. --> Bitte korrigieren."
            cmdArticleImage2MedienVerweis.Enabled = True
        End If
    End Sub

End Class
