' Repairs inconsistent data in a Shopware MySQL database from a maintenance form. Each button
' handler queries for broken rows, rewrites them with direct SQL statements and then calls a Check
' routine named after the same problem; the one exception is the handler that opens the log
' folder. Query results are loaded into the shared MySQLDataset under a table name and read back
' by that name right after the fill, and several handlers use the name "suser". Affected records
' go to the Protokoll log, and the user gets a message box. The collation handlers align PayPal
' plugin tables and their order number columns with s_order, and run only after the user confirms
' that a backup exists.
Partial Public Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles articles that have more than one detail row flagged kind=1. All of their details are
    ''' set to kind=2, then the detail with the lowest id becomes kind=1 and is stored as
    ''' s_articles.main_detail_id. Example: article 5 with details 20 and 21, both kind=1, gives
    ''' anz=2, so both become kind=2, detail 20 is set back to kind=1 and main_detail_id becomes 20.
    ''' </summary>
    Private Sub CmdStandardvariante_Click(sender As Object, e As EventArgs) Handles cmdStandardvariante.Click
        Dim mySQL As String
        ' The query groups only kind=1 rows per article, so anz counts main-variant rows, and
        ' HAVING keeps articles where that count exceeds one; an article with a single kind=1 row
        ' is left alone.
        mySQL = "SELECT "
        mySQL += "   count(`id`) AS `anz`,"
        mySQL += "   `s_articles_details`.`ordernumber`,"
        mySQL += " `s_articles_details`.`articleID`,"
        mySQL += " `s_articles_details`.`kind`"
        mySQL += " FROM"
        mySQL += " `s_articles_details`"
        mySQL += " WHERE"
        mySQL += " `s_articles_details`.`kind` = 1"
        mySQL += " GROUP BY"
        mySQL += " `s_articles_details`.`articleID`,"
        mySQL += " `s_articles_details`.`kind`"
        mySQL += " HAVING"
        mySQL += " `Anz` > 1"
        MySQLFillDataset("sarticlesdetails", 460, "", mySQL, "")

        Dim lngDetailID As Long
        Try
            ' The table lookup sits inside the Try, so if the fill produced no table, the
            ' NullReferenceException from reading Rows is caught and reported instead of ending
            ' the handler unhandled.
            If MySQLDataset.Tables("sarticlesdetails").Rows.Count > 0 Then
                For Each rowADetails As DataRow In MySQLDataset.Tables("sarticlesdetails").Rows
                    ' Demoting every detail of the article must come first, because this blanket
                    ' update would otherwise undo the promotion that follows.
                    mySQL = "update s_articles_details set kind=2 where s_articles_details.articleID=" & rowADetails("articleID").ToString & ";"
                    MySQLExecuteSQLNonQuery(mySQL, False)

                    ' ORDER BY id with LIMIT 1 makes the choice deterministic, so the oldest
                    ' detail row wins. A result of 0 is treated as not found, and the article then
                    ' keeps all details at kind=2.
                    mySQL = "select id from s_articles_details where s_articles_details.articleID=" & rowADetails("articleID").ToString & " order by id limit 1;"
                    lngDetailID = MySQLGetIDVALUE(mySQL)
                    If lngDetailID <> 0 Then
                        mySQL = "Update s_articles_details set kind=1 where id=" & lngDetailID.ToString & ";"
                        MySQLExecuteSQLNonQuery(mySQL, False)

                        ' main_detail_id has to point at the same row that now carries kind=1, so
                        ' both updates use lngDetailID.
                        mySQL = "update s_articles set main_detail_id=" & lngDetailID.ToString & " where s_articles.id=" & rowADetails("articleID").ToString & ";"
                        MySQLExecuteSQLNonQuery(mySQL, False)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception ends the whole run after logging and showing the message. Articles
            ' processed before the failure keep their changes, since nothing here reverses them,
            ' and the final check and the Fertig message are skipped.
            Meldung = "Fehler beim Versuch kind=1 bei nur einem Variantenartikel zu setzen." & vbNewLine & ex.Message
            Protokoll.WriteEntryProcedure(Meldung, 999)
            MsgBox(Meldung)
            Exit Sub
        End Try

        ' Reached only when no exception occurred.
        CheckStandardVariante()
        MsgBox("Fertig.")
    End Sub


    ''' <summary>
    ''' Deletes customers who have no row at all in s_user_addresses, together with their rows in
    ''' the legacy billing and shipping address tables and those tables' attribute rows.
    ''' </summary>
    Private Sub CmdNoUserAddresses_Click(sender As Object, e As EventArgs) Handles cmdNoUserAddresses.Click
        Dim mySQL As String
        ' Per the message, version 5.2 compares as 5200. Below it the button is disabled and
        ' nothing is changed, but CheckNoUserAddresses still runs at the end.
        If SWVersionInteger < 5200 Then
            MsgBox("Das funktioniert nicht bei Shopware Version kleiner 5.2 ! - hier wird abgebrochen.")
            cmdNoUserAddresses.Enabled = False
        Else
            ' The LEFT OUTER JOIN with the IS NULL filter is an anti-join that returns only users
            ' for whom no address row with their user_id exists. A user with two addresses
            ' produces joined rows that are all filtered out, so each returned user appears once.
            mySQL = "SELECT " & vbNewLine
            mySQL += " `s_user`.`id`," & vbNewLine
            mySQL += " `s_user`.`email`," & vbNewLine
            mySQL += " `s_user`.`firstname`," & vbNewLine
            mySQL += " `s_user`.`lastname`," & vbNewLine
            mySQL += " `s_user_addresses`.`id` AS `suseraddresses_id`" & vbNewLine
            mySQL += " FROM" & vbNewLine
            mySQL += " `s_user`" & vbNewLine
            mySQL += " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`id` = `s_user_addresses`.`user_id`)" & vbNewLine
            mySQL += " WHERE" & vbNewLine
            mySQL += " `s_user_addresses`.`id` IS NULL;"
            Protokoll.WriteEntryProcedure(mySQL, 10)
            MySQLFillDataset("suser", 580, "", mySQL, "")

            ' IsNothing guards against a missing table before the rows are counted. With no rows
            ' the button is disabled because there is nothing left to repair.
            If IsNothing(MySQLDataset.Tables("suser")) = False AndAlso MySQLDataset.Tables("suser").Rows.Count <> 0 Then

                ' Logged once as a heading before the per-customer entries written inside the
                ' loop.
                Meldung = "Folgende Kunden haben keine gültigen Adresseinträge im Shop:" & vbNewLine
                Meldung += "Die Userdaten werden im Shop gelöscht - eine Anmeldung des Kunden " & vbNewLine
                Meldung += "oder eine Bearbeitung im Backend ist ohnehin nicht möglich."
                Protokoll.WriteEntryProcedure(Meldung, 999)

                Dim lngBillingId As Long
                For Each roe As DataRow In MySQLDataset.Tables("suser").Rows
                    'alles löschen
                    mySQL = "Select id from s_user_billingaddress where s_user_billingaddress.userID=" & roe("id").ToString & ";"
                    lngBillingId = MySQLGetIDVALUE(mySQL)

                    If lngBillingId > 0 Then
                        mySQL = "Delete from s_user_billingaddress_attributes where s_user_billingaddress_attributes.billingID=" & lngBillingId.ToString & ";"
                        MySQLExecuteSQLNonQuery(mySQL, False)
                    End If

                    mySQL = "Delete from s_user_billingaddress where s_user_billingaddress.userID=" & roe("id").ToString & ";"
                    MySQLExecuteSQLNonQuery(mySQL, False)

                    ' Shipping follows the same pattern. Its id goes into the same variable,
                    ' overwriting the billing id, which is no longer needed at this point.
                    mySQL = "Select id from s_user_shippingaddress where s_user_shippingaddress.userID=" & roe("id").ToString & ";"
                    lngBillingId = MySQLGetIDVALUE(mySQL)

                    If lngBillingId > 0 Then
                        mySQL = "Delete from s_user_shippingaddress_attributes where s_user_shippingaddress_attributes.shippingID=" & lngBillingId.ToString & ";"
                        MySQLExecuteSQLNonQuery(mySQL, False)
                    End If

                    mySQL = "Delete from s_user_shippingaddress where s_user_shippingaddress.userID=" & roe("id").ToString & ";"
                    MySQLExecuteSQLNonQuery(mySQL, False)


                    ' The user row is deleted last, after every row in this loop that references
                    ' its id.
                    mySQL = "delete from s_user where s_user.id=" & roe("id").ToString & ";"
                    MySQLExecuteSQLNonQuery(mySQL, False)

                    ' StringNOTDBNull substitutes an empty string when email is DBNull, so the log
                    ' line is still written.
                    Meldung = StringNOTDBNull(roe("email"), "") & " hat keine Adresse(n) hinterlegt - dieser Kunde wurde im Shop gelöscht."
                    Protokoll.WriteEntryProcedure(Meldung, 999)
                Next

                MsgBox("Daten wurden bereinigt - weitere Info im Protkoll.")
            Else
                MsgBox("Es gibt nichts zu tun.")
                cmdNoUserAddresses.Enabled = False
            End If
        End If

        ' Runs on every path, including the version abort and the nothing-to-do case.
        CheckNoUserAddresses()
    End Sub

    Private Sub CmdProtokollordner_öffnen_Click(sender As Object, e As EventArgs) Handles cmdProtokollordner_öffnen.Click
        Protokollordneröffnen()
    End Sub

    ''' <summary>
    ''' Finds users whose default_billing_address_id matches no row in s_user_addresses and passes
    ''' each one to CheckDefaultaddress with "BILLING". A NULL default id also matches nothing in
    ''' the join, so those users are included too.
    ''' </summary>
    Private Sub CmdFalscheDefaultBillingAddress_Click(sender As Object, e As EventArgs) Handles cmdFalscheDefaultBillingAddress.Click
        Dim mySQL As String
        mySQL = "SELECT "
        mySQL += "  `s_user`.`id`,"
        mySQL += "   `s_user`.`email`,"
        mySQL += " `s_user`.`firstname`,"
        mySQL += " `s_user`.`lastname`,"
        mySQL += " `s_user_addresses`.`id` AS `suseraddresses_id`,"
        mySQL += " `s_user`.`default_billing_address_id`"
        mySQL += " FROM"
        mySQL += " `s_user`"
        mySQL += " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_billing_address_id` = `s_user_addresses`.`id`)"
        mySQL += " WHERE"
        mySQL += " `s_user_addresses`.`id` IS NULL"
        MySQLFillDataset("suser", 580, "", mySQL, "")

        If Not IsNothing(MySQLDataset.Tables("suser")) Then
            If MySQLDataset.Tables("suser").Rows.Count > 0 Then
                ' Meldung collects one line per customer and is written to the log once after the
                ' loop; with no rows nothing is logged.
                Meldung = "Folgende Kunden hatten falsche standard Rechnungsadressen - das wurde nun korrigiert." & vbNewLine
                For Each roe As DataRow In MySQLDataset.Tables("suser").Rows
                    Meldung += StringNOTDBNull(roe("email"), "") & " hat keine gültige Rechnungsadresse hinterlegt." & vbNewLine
                    CheckDefaultaddress("BILLING", CLng(roe("id")))
                Next
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If
        End If
        CheckFalscheDefaultBillingAddress()
    End Sub

    ''' <summary>
    ''' Follows the billing handler, but the join tests default_shipping_address_id and
    ''' CheckDefaultaddress receives "SHIPPING".
    ''' </summary>
    Private Sub CmdFalscheDefaultshippingAddress_Click(sender As Object, e As EventArgs) Handles cmdFalscheDefaultshippingAddress.Click
        Dim mySQL As String
        mySQL = "SELECT "
        mySQL += "  `s_user`.`id`,"
        mySQL += "   `s_user`.`email`,"
        mySQL += " `s_user`.`firstname`,"
        mySQL += " `s_user`.`lastname`,"
        mySQL += " `s_user_addresses`.`id` AS `suseraddresses_id`,"
        mySQL += " `s_user`.`default_billing_address_id`"
        mySQL += " FROM"
        mySQL += " `s_user`"
        mySQL += " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_shipping_address_id` = `s_user_addresses`.`id`)"
        mySQL += " WHERE"
        mySQL += " `s_user_addresses`.`id` IS NULL"
        MySQLFillDataset("suser", 580, "", mySQL, "")

        If Not IsNothing(MySQLDataset.Tables("suser")) Then
            If MySQLDataset.Tables("suser").Rows.Count > 0 Then
                Meldung = "Folgende Kunden hatten falsche standard Lieferadressen - das wurde nun korrigiert." & vbNewLine
                For Each roe As DataRow In MySQLDataset.Tables("suser").Rows
                    Meldung += StringNOTDBNull(roe("email"), "") & " hat keine gültige Lieferadresse hinterlegt." & vbNewLine
                    CheckDefaultaddress("SHIPPING", CLng(roe("id")))
                Next
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If
        End If
        CheckFalscheDefaultShippingAddress()
    End Sub

    ''' <summary>
    ''' Finds users with no row in the legacy s_user_billingaddress table and passes each id to
    ''' Update_suser_old_tables. This handler issues no statements of its own for them.
    ''' </summary>
    Private Sub CmdNoBillingAddress_Click(sender As Object, e As EventArgs) Handles cmdNoBillingAddress.Click
        Dim mySQL As String
        ' Uses the same 5.2 guard as the handler for missing user addresses, and
        ' CheckNoBillingAddress still runs after an abort.
        If SWVersionInteger < 5200 Then
            MsgBox("Das funktioniert nicht bei Shopware Version kleiner 5.2 ! - hier wird abgebrochen.")
            cmdNoBillingAddress.Enabled = False
        Else
            mySQL = " SELECT "
            mySQL += " `s_user`.`id`,"
            mySQL += " `s_user`.`email`,"
            mySQL += " `s_user_billingaddress`.`id` AS `suserbillingaddress_id`"
            mySQL += " FROM"
            mySQL += " `s_user`"
            mySQL += " LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user`.`id` = `s_user_billingaddress`.`userID`)"
            mySQL += " WHERE"
            mySQL += " `s_user_billingaddress`.`id` IS NULL"
            Protokoll.WriteEntryProcedure(mySQL, 10)
            MySQLFillDataset("suser", 580, "", mySQL, "")

            If IsNothing(MySQLDataset.Tables("suser")) = False AndAlso MySQLDataset.Tables("suser").Rows.Count <> 0 Then

                Meldung = "Folgende Kunden haben keinen gültigen Rechnungsadress im Shop:" & vbNewLine
                Meldung += "Die Daten werden korrigiert." & vbNewLine
                Protokoll.WriteEntryProcedure(Meldung, 999)

                ' cx gathers one email per line, so all affected customers end up in a single log
                ' entry after the loop.
                Dim cx As String = ""
                For Each roe As DataRow In MySQLDataset.Tables("suser").Rows
                    cx += StringNOTDBNull(roe("email"), "") & vbNewLine
                    ' LongNotDBNull falls back to 0 when the id is DBNull.
                    Update_suser_old_tables(LongNotDBNull(roe("id"), 0))
                Next
                Protokoll.WriteEntry(cx, 999)

                MsgBox("Daten wurden bereinigt - weitere Info im Protkoll.")
            Else
                MsgBox("Es gibt nichts zu tun.")
                cmdNoBillingAddress.Enabled = False
            End If
        End If

        CheckNoBillingAddress()
    End Sub


    ''' <summary>
    ''' Aligns the table collation of s_payment_paypal_plus_payment_instruction with that of
    ''' s_order, then converts its ordernumber column to the same collation.
    ''' </summary>
    Private Sub Cmds_payment_paypal_plus_payment_instruction_Click(sender As Object, e As EventArgs) Handles cmds_payment_paypal_plus_payment_instruction.Click
        Meldung = "Die Collation der Tabelle 's_payment_paypal_plus_payment_instruction' wird geändert. Bitte bestätigen Sie mit JA, dass Sie eine aktuelle Datensicherung der Shopware MySQL Datenbanktabelle haben!"
        ' The default button is No, so pressing Enter cancels; only an explicit Yes continues.
        If MessageBox.Show(Meldung, "Datensicherung vorhanden?",
           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        Protokoll.WriteEntryProcedure("Collation ändern in der Tabelle: s_payment_paypal_plus_payment_instruction - es wurde bestätigt, dass eine gültige Datensicherung vorliegt.", 999)
        ' If the table does not exist, nothing is changed and no message appears, but both check
        ' routines still run.
        If MySQLExistsTable("s_payment_paypal_plus_payment_instruction") Then
            Dim ColTable As String = MySQLGetCollationTable("s_order")
            Dim ColMediover_Status As String = MySQLGetCollationTable("s_payment_paypal_plus_payment_instruction")
            ' Only the collation names are compared, and when they match no ALTER is issued.
            ' Example: if s_order reports utf8_unicode_ci and the plugin table reports
            ' utf8_general_ci, both statements below run with utf8_unicode_ci.
            If ColTable <> ColMediover_Status Then
                ' In MySQL a table-level COLLATE only sets the default for columns added later and
                ' leaves existing columns as they are, which is why ordernumber is modified
                ' separately below.
                Dim SQL As String = "ALTER TABLE s_payment_paypal_plus_payment_instruction COLLATE " & ColTable
                Protokoll.WriteEntryProcedure("Collation wird geändert: " & vbNewLine & SQL, 999)
                If MySQLExecuteSQLNonQuery(SQL, False) = False Then
                    MessageBox.Show("Es gab einen Fehler beim Ausführen des Befehls zum Ändern der Collation - Bitte prüfen Sie das Protokoll.")
                Else
                    MessageBox.Show("Collation wurde geändert.")
                End If

                ' Runs even if the table-level ALTER failed, and uses the table collation of
                ' s_order rather than the collation of its ordernumber column; varchar(255) is
                ' restated because MODIFY redefines the whole column.
                SQL = "ALTER TABLE s_payment_paypal_plus_payment_instruction MODIFY ordernumber varchar(255) COLLATE " & ColTable
                Protokoll.WriteEntryProcedure("Collation wird geändert: " & vbNewLine & SQL, 999)
                If MySQLExecuteSQLNonQuery(SQL, False) = False Then
                    MessageBox.Show("Es gab einen Fehler beim Ausführen des Befehls zum Ändern der Collation des Feldes - Bitte prüfen Sie das Protokoll.")
                Else
                    MessageBox.Show("Collation (Feld ordernumber) wurde geändert.")
                End If

            Else
                MessageBox.Show("Die Collation war schon geändert - alles in Ordnung.")
            End If
        End If

        ' Both checks run whether or not anything was altered.
        Check_s_payment_paypal_plus_payment_instruction_Collation()
        Check_s_payment_paypal_plus_payment_instruction_CollationField()
    End Sub

    ''' <summary>
    ''' Follows the same sequence as the payment instruction handler, for
    ''' s_plugin_paypal_installments_financing, whose column is spelled orderNumber.
    ''' </summary>
    Private Sub Cmds_plugin_paypal_installments_financing_Click(sender As Object, e As EventArgs) Handles cmds_plugin_paypal_installments_financing.Click
        Meldung = "Die Collation der Tabelle 's_plugin_paypal_installments_financing' wird geändert. Bitte bestätigen Sie mit JA, dass Sie eine aktuelle Datensicherung der Shopware MySQL Datenbanktabelle haben!"
        If MessageBox.Show(Meldung, "Datensicherung vorhanden?",
           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        Protokoll.WriteEntryProcedure("Collation ändern in der Tabelle: s_plugin_paypal_installments_financing - es wurde bestätigt, dass eine gültige Datensicherung vorliegt.", 999)
        If MySQLExistsTable("s_plugin_paypal_installments_financing") Then
            Dim ColTable As String = MySQLGetCollationTable("s_order")
            Dim ColMediover_Status As String = MySQLGetCollationTable("s_plugin_paypal_installments_financing")
            If ColTable <> ColMediover_Status Then
                Dim SQL As String = "ALTER TABLE s_plugin_paypal_installments_financing COLLATE " & ColTable
                Protokoll.WriteEntryProcedure("Collation wird geändert: " & vbNewLine & SQL, 999)
                If MySQLExecuteSQLNonQuery(SQL, False) = False Then
                    MessageBox.Show("Es gab einen Fehler beim Ausführen des Befehls zum Ändern der Collation - Bitte prüfen Sie das Protokoll.")
                Else
                    MessageBox.Show("Collation wurde geändert.")
                End If

                SQL = "ALTER TABLE s_plugin_paypal_installments_financing MODIFY orderNumber varchar(255) COLLATE " & ColTable
                Protokoll.WriteEntryProcedure("Collation wird geändert: " & vbNewLine & SQL, 999)
                If MySQLExecuteSQLNonQuery(SQL, False) = False Then
                    MessageBox.Show("Es gab einen Fehler beim Ausführen des Befehls zum Ändern der Collation (Feld) - Bitte prüfen Sie das Protokoll.")
                Else
                    MessageBox.Show("Collation (Feld orderNumber) wurde geändert.")
                End If

            Else
                MessageBox.Show("Die Collation war schon geändert - alles in Ordnung.")
            End If
        End If

        Check_s_plugin_paypal_installments_financing_Collation()
        Check_s_plugin_paypal_installments_financing_CollationField()
    End Sub

    ''' <summary>
    ''' Converts only the ordernumber column. The target is the column collation of
    ''' s_order.ordernumber instead of a table collation.
    ''' </summary>
    Private Sub Cmds_payment_paypal_plus_payment_instructionFieldCollation_Click(sender As Object, e As EventArgs) Handles cmds_payment_paypal_plus_payment_instructionFieldCollation.Click
        Meldung = "Die Collation des Feldes ordernumber der Tabelle 's_payment_paypal_plus_payment_instruction' wird geändert. Bitte bestätigen Sie mit JA, dass Sie eine aktuelle Datensicherung der Shopware MySQL Datenbanktabelle haben!"
        If MessageBox.Show(Meldung, "Datensicherung vorhanden?",
           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
        Protokoll.WriteEntryProcedure("Collation ändern im Feld ordernumber in der Tabelle: s_payment_paypal_plus_payment_instruction - es wurde bestätigt, dass eine gültige Datensicherung vorliegt.", 999)
        If MySQLExistsTable("s_payment_paypal_plus_payment_instruction") Then
            Dim ColTable As String = MySQLGetCollationField("s_order", "ordernumber")
            Dim ColMediover_Status As String = MySQLGetCollationField("s_payment_paypal_plus_payment_instruction", "ordernumber")
            ' When the two column collations already match, nothing is altered.
            If ColTable <> ColMediover_Status Then
                ' CHARACTER SET utf8 is fixed in the statement, so MySQL accepts it only when the
                ' collation read from s_order belongs to utf8.
                Dim SQL As String = "ALTER TABLE s_payment_paypal_plus_payment_instruction MODIFY ordernumber varchar(255) CHARACTER SET utf8 COLLATE " & ColTable
                Protokoll.WriteEntryProcedure("Collation wird geändert: " & vbNewLine & SQL, 999)
                If MySQLExecuteSQLNonQuery(SQL, False) = False Then
                    MessageBox.Show("Es gab einen Fehler beim Ausführen des Befehls zum Ändern der Collation des Feldes - Bitte prüfen Sie das Protokoll.")
                Else
                    MessageBox.Show("Collation wurde geändert.")
                End If

            Else
                MessageBox.Show("Die Collation war schon geändert - alles in Ordnung.")
            End If
        End If

        Check_s_payment_paypal_plus_payment_instruction_Collation()
        Check_s_payment_paypal_plus_payment_instruction_CollationField()
    End Sub

    ''' <summary>
    ''' Works like the field handler above, for s_plugin_paypal_installments_financing. The source
    ''' column is read from s_order as ordernumber and the target column as orderNumber.
    ''' </summary>
    Private Sub Cmds_plugin_paypal_installments_financingFieldCollation_Click(sender As Object, e As EventArgs) Handles cmds_plugin_paypal_installments_financingFieldCollation.Click
        Meldung = "Die Collation des Feldes ordernumber der Tabelle 's_plugin_paypal_installments_financing' wird geändert. Bitte bestätigen Sie mit JA, dass Sie eine aktuelle Datensicherung der Shopware MySQL Datenbanktabelle haben!"
        If MessageBox.Show(Meldung, "Datensicherung vorhanden?",
           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
        Protokoll.WriteEntryProcedure("Collation ändern im Feld orderNumber in der Tabelle: s_plugin_paypal_installments_financing - es wurde bestätigt, dass eine gültige Datensicherung vorliegt.", 999)
        If MySQLExistsTable("s_plugin_paypal_installments_financing") Then
            Dim ColTable As String = MySQLGetCollationField("s_order", "ordernumber")
            Dim ColMediover_Status As String = MySQLGetCollationField("s_plugin_paypal_installments_financing", "orderNumber")
            If ColTable <> ColMediover_Status Then
                Dim SQL As String = "ALTER TABLE s_plugin_paypal_installments_financing MODIFY orderNumber varchar(255) CHARACTER SET utf8 COLLATE " & ColTable
                Protokoll.WriteEntryProcedure("Collation wird geändert: " & vbNewLine & SQL, 999)
                If MySQLExecuteSQLNonQuery(SQL, False) = False Then
                    MessageBox.Show("Es gab einen Fehler beim Ausführen des Befehls zum Ändern der Collation des Feldes - Bitte prüfen Sie das Protokoll.")
                Else
                    MessageBox.Show("Collation wurde geändert.")
                End If

            Else
                MessageBox.Show("Die Collation war schon geändert - alles in Ordnung.")
            End If
        End If

        ' Both checks run here too, in the reverse order of the other collation handlers.
        Check_s_plugin_paypal_installments_financing_CollationField()
        Check_s_plugin_paypal_installments_financing_Collation()
    End Sub

    ''' <summary>
    ''' For variant articles (configurator_set_id set) whose main detail, kind=1, is inactive, this
    ''' makes an active kind=2 detail the main variant. Example: article 7 has inactive main detail
    ''' 10 and active details 11 and 12. One of 11 or 12 is picked, say 11, then all details become
    ''' kind=2, 11 becomes kind=1 and main_detail_id is set to 11.
    ''' </summary>
    Private Sub CmdStandardvarianteInaktiv_Click(sender As Object, e As EventArgs) Handles cmdStandardvarianteInaktiv.Click
        Dim mySQL As String
        mySQL = "SELECT "
        mySQL += " `s_articles_details`.`ordernumber`,"
        mySQL += " `s_articles_details`.`articleID`"
        mySQL += " FROM"
        mySQL += " `s_articles`"
        mySQL += " LEFT OUTER JOIN `s_articles_details` ON (`s_articles`.`id` = `s_articles_details`.`articleID`)"
        mySQL += " WHERE"
        mySQL += " `s_articles`.`configurator_set_id` IS NOT NULL AND "
        mySQL += " `s_articles_details`.`kind` = 1 AND "
        mySQL += " `s_articles_details`.`active` = 0;"
        MySQLFillDataset("sarticlesdetails", 460, "", mySQL, "")

        Dim lngDetailID As Long
        Try
            If MySQLDataset.Tables("sarticlesdetails").Rows.Count > 0 Then
                For Each rowADetails As DataRow In MySQLDataset.Tables("sarticlesdetails").Rows
                    lngDetailID = 0
                    ' There is no ORDER BY, so when several active variants qualify, the database
                    ' decides which one is returned. 0 means no active kind=2 detail exists.
                    mySQL = "Select id from s_articles_details where s_articles_details.articleID=" & rowADetails("articleID").ToString & " and kind=2 and active=1 limit 1;"
                    lngDetailID = MySQLGetIDVALUE(mySQL)
                    If lngDetailID > 0 Then
                        ' The article is demoted first and then promoted, so this blanket update
                        ' cannot undo the new main variant.
                        mySQL = "update s_articles_details set kind=2 where s_articles_details.articleID=" & rowADetails("articleID").ToString & ";"
                        MySQLExecuteSQLNonQuery(mySQL, False)

                        mySQL = "update s_articles_details set kind=1 where s_articles_details.id=" & lngDetailID.ToString & ";"
                        MySQLExecuteSQLNonQuery(mySQL, False)

                        ' s_articles.main_detail_id is pointed at the promoted row to keep it
                        ' consistent with the kind flags.
                        mySQL = "update s_articles set main_detail_id=" & lngDetailID.ToString & " where s_articles.id=" & rowADetails("articleID").ToString & ";"
                        MySQLExecuteSQLNonQuery(mySQL, False)

                        Protokoll.WriteEntry("Beim Artikel: " & rowADetails("ordernumber").ToString & " wurde ein anderer Artikel zur Standardvariante gesetzt, weil sonst keine Variante im Shop dargestellt werden würde.", 999)

                    Else
                        ' Articles without any active variant are only logged as errors, and their
                        ' data stays as it was.
                        Protokoll.WriteErrorEntry("Es gibt zum Artikel: " & rowADetails("ordernumber").ToString & " keine einzige Variante, die aktiv ist - hier kann nichts gemacht werden.")
                    End If

                Next
            End If
        Catch ex As Exception
            ' As in the first handler, an exception stops the loop and skips the check and the
            ' Fertig message, while changes made to earlier articles remain.
            Meldung = "Fehler beim Versuch einen neuen Variantenartikel zur Standardvariante zu deklarieren." & vbNewLine & ex.Message
            Protokoll.WriteEntryProcedure(Meldung, 999)
            MsgBox(Meldung)
            Exit Sub
        End Try

        CheckStandardvarianteInaktiv()
        MsgBox("Fertig.")
    End Sub

End Class
