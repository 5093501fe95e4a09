' A maintenance form that, once shown, runs a fixed sequence of consistency checks against the
' shop's MySQL database and reports each result on the form. Every check follows the same pattern.
' It writes a message into the shared Meldung variable and logs it through Protokoll. It puts text
' into its label, colours a label or group box light green for fine or not applicable, or pink for
' a problem, and enables the matching correction button only in the pink case. Several checks
' branch on SWVersionInteger, with 5200 as the dividing value. The PayPal checks compare
' collations of plugin tables and columns against s_order and can set shared existence flags.
Partial Public Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form

    Private Sub FrmEinstReorgZeiten_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Load runs before Shown, so the progress bar is already hidden when the checks start filling
    ''' in the form.
    ''' </summary>
    Private Sub FrmEinstReorgZeiten_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Wartung / Prüfung wurde aufgerufen", 999)
        pBarFortschritt.Visible = False
    End Sub

    ''' <summary>
    ''' The checks run here rather than in Load so the form is already visible while they execute
    ''' one after another on the UI thread. The wait cursor covers the whole sequence and is reset
    ''' only after the last check returns.
    ''' </summary>
    Private Sub FrmEinstReorgZeiten_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Protokoll.WriteEntry("Modul: Einstellungen->Reorg Wartung wurde aufgerufen", 999)
        Cursor.Current = Cursors.WaitCursor

        CheckUngueltig_article_articledetail()
        CheckArtikelAttribute()
        CheckArtikelKategorieAttribute()
        CheckBillingAttribute()
        CheckshippingAttribute()
        CheckDoppelteKategorien()
        CheckUngueltigeMedien()
        CheckUngueltigeVar2Image()
        CheckKeinVorschaubild()
        ' Per the label text below, values under 5200 mean a shop older than 5.2, where
        ' s_user_debit still exists. A value of 5200 or higher skips both bank-data checks, shows
        ' the explanation instead and disables the empty-bank-data button.
        If SWVersionInteger < 5200 Then
            CheckLeereBankdaten(False)
            CheckDoppelteBankdaten()
        Else
            lblLeereBankdaten.Text = "Seit Version 5.2 vom Shopware gibt es die Tabelle s_user_debit nicht mehr."
            cmdLeereBankdaten.Enabled = False
            ' The duplicate bank-data label reuses the same explanation text as the empty
            ' bank-data label.
            lbldoppelteBankdaten.Text = lblLeereBankdaten.Text
        End If
        CheckStandardVariante()
        CheckStandardvarianteInaktiv()
        CheckUngueltigeKatZuordnung()
        Suser_firstlogin_lastlogincheck()
        CheckNoUserAddresses()
        CheckFalscheDefaultBillingAddress()
        CheckFalscheDefaultShippingAddress()
        CheckNoBillingAddress()
        CheckNoFirstnameLastNameSalutation()
        ' The table-level collation checks run before the column-level ones. Both pairs set the
        ' same existence flags to True on a match and never set them to False. A flag therefore
        ' ends up True if either the table or the column comparison matched.
        Check_s_payment_paypal_plus_payment_instruction_Collation()
        Check_s_plugin_paypal_installments_financing_Collation()
        Check_s_payment_paypal_plus_payment_instruction_CollationField()
        Check_s_plugin_paypal_installments_financing_CollationField()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Column-level check that compares the collation of s_order.ordernumber with that of
    ''' orderNumber in the installments financing table. The comparison is a plain string equality
    ''' on the two values returned by MySQLGetCollationField.
    ''' </summary>
    Public Sub Check_s_plugin_paypal_installments_financing_CollationField()

        ' A missing table is treated as nothing to repair: the label turns green and the
        ' correction button stays disabled.
        If MySQLExistsTable("s_plugin_paypal_installments_financing") Then
            Dim collationorderordernumber As String
            Dim collationpaypalordernumber As String
            collationorderordernumber = MySQLGetCollationField("s_order", "ordernumber")
            collationpaypalordernumber = MySQLGetCollationField("s_plugin_paypal_installments_financing", "orderNumber")
            ' The flag set here is the financing table's flag.
            If collationorderordernumber = collationpaypalordernumber Then
                s_plugin_paypal_installments_financing_exists = True
                Meldung = "Das Tabellefeld 'orderNumber' der Paypaltabellefinancial hat die richtige Collation - alles in Ordnung."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                lbls_plugin_paypal_installments_financingFieldCollation.Text = Meldung
                lbls_plugin_paypal_installments_financingFieldCollation.Style.BackColor = Color.LightGreen
                cmds_plugin_paypal_installments_financingFieldCollation.Enabled = False
            Else
                ' On a mismatch the message goes to the error log instead of the procedure log,
                ' and the button is enabled so the user can trigger the correction.
                Meldung = "Das Tabellenfeld 'ordernumber' hat der Paypal Financial Tabelle eine andere Collation als erforderlich"
                Protokoll.WriteErrorEntry(Meldung)
                lbls_plugin_paypal_installments_financingFieldCollation.Text = Meldung
                lbls_plugin_paypal_installments_financingFieldCollation.Style.BackColor = Color.Pink
                cmds_plugin_paypal_installments_financingFieldCollation.Enabled = True
            End If
        Else
            Meldung = "Die Tabelle 's_plugin_paypal_installments_financing' existiert nicht."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            lbls_plugin_paypal_installments_financingFieldCollation.Text = Meldung
            lbls_plugin_paypal_installments_financingFieldCollation.Style.BackColor = Color.LightGreen
            cmds_plugin_paypal_installments_financingFieldCollation.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same column-level comparison as the financing check, here between s_order.ordernumber and
    ''' the ordernumber column of the PayPal Plus instruction table. It uses its own label and
    ''' button and sets s_payment_paypal_plus_payment_instruction_exists only when the collations
    ''' match.
    ''' </summary>
    Public Sub Check_s_payment_paypal_plus_payment_instruction_CollationField()
        If MySQLExistsTable("s_payment_paypal_plus_payment_instruction") Then
            Dim collationorderordernumber As String
            Dim collationpaypalordernumber As String
            collationorderordernumber = MySQLGetCollationField("s_order", "ordernumber")
            collationpaypalordernumber = MySQLGetCollationField("s_payment_paypal_plus_payment_instruction", "ordernumber")
            If collationorderordernumber = collationpaypalordernumber Then
                s_payment_paypal_plus_payment_instruction_exists = True
                Meldung = "Das Tabellefeld 'ordernumber' der Paypalinstructiontabelle hat die richtige Collation - alles in Ordnung."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Text = Meldung
                lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Style.BackColor = Color.LightGreen
                cmds_payment_paypal_plus_payment_instructionFieldCollation.Enabled = False
            Else
                Meldung = "Das Tabellenfeld 'ordernumber' der Paypalinstructiontabelle hat eine andere Collation als erforderlich"
                Protokoll.WriteErrorEntry(Meldung)
                lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Text = Meldung
                lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Style.BackColor = Color.Pink
                cmds_payment_paypal_plus_payment_instructionFieldCollation.Enabled = True
            End If

        Else
            ' Without the table, the result is reported as green with the button disabled, exactly
            ' like a matching collation.
            Meldung = "Die Tabelle 's_payment_paypal_plus_payment_instruction' existiert nicht."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Text = Meldung
            lbls_payment_paypal_plus_payment_instruction_Fieldcollation.Style.BackColor = Color.LightGreen
            cmds_payment_paypal_plus_payment_instructionFieldCollation.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Table-level variant: it compares the table collation returned by MySQLGetCollationTable for
    ''' s_order and for the financing table, independent of the column check that runs later.
    ''' </summary>
    Public Sub Check_s_plugin_paypal_installments_financing_Collation()

        If MySQLExistsTable("s_plugin_paypal_installments_financing") Then
            Dim collationorder As String
            Dim collationpaypal As String
            collationorder = MySQLGetCollationTable("s_order")
            collationpaypal = MySQLGetCollationTable("s_plugin_paypal_installments_financing")
            If collationorder = collationpaypal Then
                s_plugin_paypal_installments_financing_exists = True
                Meldung = "Die Tabelle 's_plugin_paypal_installments_financing' hat die gleiche Collation wie die Tabelle 's_order' - alles in Ordnung."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                lbls_plugin_paypal_installments_financing.Text = Meldung
                lbls_plugin_paypal_installments_financing.Style.BackColor = Color.LightGreen
                cmds_plugin_paypal_installments_financing.Enabled = False
            Else
                ' A differing table collation is shown in pink and enables the table-level
                ' correction button, which is separate from the column-level button.
                Meldung = "Die Tabelle 's_plugin_paypal_installments_financing' hat eine andere Collation als die Tabelle 's_order'"
                Protokoll.WriteErrorEntry(Meldung)
                lbls_plugin_paypal_installments_financing.Text = Meldung
                lbls_plugin_paypal_installments_financing.Style.BackColor = Color.Pink
                cmds_plugin_paypal_installments_financing.Enabled = True
            End If

        Else
            Meldung = "Die Tabelle 's_plugin_paypal_installments_financing' existiert nicht."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            lbls_plugin_paypal_installments_financing.Text = Meldung
            lbls_plugin_paypal_installments_financing.Style.BackColor = Color.LightGreen
            cmds_plugin_paypal_installments_financing.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Table-level collation comparison between s_order and the PayPal Plus instruction table, with
    ''' the same green/pink and button logic as the financing variant.
    ''' </summary>
    Public Sub Check_s_payment_paypal_plus_payment_instruction_Collation()

        If MySQLExistsTable("s_payment_paypal_plus_payment_instruction") Then
            Dim collationorder As String
            Dim collationpaypal As String
            collationorder = MySQLGetCollationTable("s_order")
            collationpaypal = MySQLGetCollationTable("s_payment_paypal_plus_payment_instruction")
            If collationorder = collationpaypal Then
                s_payment_paypal_plus_payment_instruction_exists = True
                Meldung = "Die Tabelle 's_payment_paypal_plus_payment_instruction' hat die gleiche Collation wie die Tabelle 's_order' - alles in Ordnung."
                Protokoll.WriteEntryProcedure(Meldung, 999)
                lbls_payment_paypal_plus_payment_instruction.Text = Meldung
                lbls_payment_paypal_plus_payment_instruction.Style.BackColor = Color.LightGreen
                cmds_payment_paypal_plus_payment_instruction.Enabled = False
            Else
                Meldung = "Die Tabelle 's_payment_paypal_plus_payment_instruction' hat eine andere Collation als die Tabelle 's_order'"
                Protokoll.WriteErrorEntry(Meldung)
                lbls_payment_paypal_plus_payment_instruction.Text = Meldung
                lbls_payment_paypal_plus_payment_instruction.Style.BackColor = Color.Pink
                cmds_payment_paypal_plus_payment_instruction.Enabled = True
            End If

        Else
            Meldung = "Die Tabelle 's_payment_paypal_plus_payment_instruction' existiert nicht."
            Protokoll.WriteEntryProcedure(Meldung, 999)
            lbls_payment_paypal_plus_payment_instruction.Text = Meldung
            lbls_payment_paypal_plus_payment_instruction.Style.BackColor = Color.LightGreen
            cmds_payment_paypal_plus_payment_instruction.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Finds customers who have no row at all in s_user_billingaddress. Only the email addresses go
    ''' to the error log; the label shows just a summary sentence.
    ''' </summary>
    Public Sub CheckNoBillingAddress()

        Dim dtsuser As System.Data.DataRow
        Dim strSqlsuser As String

        ' On shops below 5200 no query is made. The group box is marked green and the button
        ' disabled without any database access.
        If SWVersionInteger < 5200 Then
            Meldung = "Bei Shopware Versionen < 5.2 erfolgt keine Prüfung."
            cmdNoBillingAddress.Enabled = False
            grpBoxNoBillingAddress.Style.BackColor = Color.LightGreen
        Else
            ' The LEFT OUTER JOIN keeps every s_user row, and the IS NULL filter keeps only those
            ' without a matching billing row. Example: a user with no billing row returns one row
            ' with suserbillingaddress_id NULL, while a user with one or more billing rows returns
            ' nothing.
            strSqlsuser = " SELECT "
            strSqlsuser = strSqlsuser + "   `s_user`.`id`,"
            strSqlsuser = strSqlsuser + "    `s_user`.`email`,"
            strSqlsuser = strSqlsuser + "  `s_user_billingaddress`.`id` AS `suserbillingaddress_id`"
            strSqlsuser = strSqlsuser + "  FROM"
            strSqlsuser = strSqlsuser + "  `s_user`"
            strSqlsuser = strSqlsuser + "  LEFT OUTER JOIN `s_user_billingaddress` ON (`s_user`.`id` = `s_user_billingaddress`.`userID`)"
            strSqlsuser = strSqlsuser + "  WHERE"
            strSqlsuser = strSqlsuser + "  `s_user_billingaddress`.`id` IS NULL"
            MySQLFillDataset("suser", 580, "", strSqlsuser, "")
            ' If the result table is missing from MySQLDataset, the outcome is treated like an
            ' empty result and reported as all addresses valid.
            If Not IsNothing(MySQLDataset.Tables("suser")) Then
                If Not MySQLDataset.Tables("suser").Rows.Count = 0 Then
                    ' Meldung collects two explanatory header lines followed by one line per
                    ' affected email. This full list is written only to the error log.
                    Meldung = "Folgende Kunden haben keine gültigen Rechnungsadresse im Shop:" + vbCrLf
                    Meldung = Meldung + "Wenn Sie auf Korrigieren klicken werden den Usern im Shop gültige Rechnungsadressen angelegt. " + vbCrLf
                    Meldung = Meldung + "Die notwendige Information kommt aus der Adresstabelle."
                    For Each dtsuser In MySQLDataset.Tables("suser").Rows
                        Meldung = Meldung + StringNOTDBNull(dtsuser.Item("email"), "") + " hat keine gültige Rechnungsadresse hinterlegt." + vbCrLf
                    Next
                    Protokoll.WriteErrorEntry(Meldung)
                    lblNoBillingAddress.Text = "Es gibt Kunden, die keine gültige Rechnungsadresse im Shop haben - das darf nicht sein --> korrigieren!"
                    grpBoxNoBillingAddress.Style.BackColor = Color.Pink
                Else
                    lblNoBillingAddress.Text = "alle User-Rechnungsadressen im Shop sind gültig."
                    grpBoxNoBillingAddress.Style.BackColor = Color.LightGreen
                End If
            Else
                lblNoBillingAddress.Text = "alle User-Rechnungsadressen im Shop sind gültig."
                grpBoxNoBillingAddress.Style.BackColor = Color.LightGreen

            End If

            ' The button state is derived from the group box colour set in the branches above
            ' rather than from the row count. Any change to those colours therefore also changes
            ' whether the correction can be started.
            If grpBoxNoBillingAddress.Style.BackColor = Color.LightGreen Then
                cmdNoBillingAddress.Enabled = False
            Else
                cmdNoBillingAddress.Enabled = True
            End If
        End If
    End Sub


End Class
