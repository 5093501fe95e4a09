' Keeps customer address data in the shop database consistent and finds out which optional PayPal
' tables can be joined to orders. CheckDefaultaddress repairs a user's default billing or shipping
' pointer so that it names an existing address. Update_suser_old_tables copies the addresses those
' pointers name, with their text attributes, into per-user billing and shipping tables, so it
' joins on valid ids when the repair has run first. Suser_firstlogin_lastlogincheck fills in
' missing login timestamps. Check_PaypalTables resets and then sets four module-level flags that
' other code can read afterwards.
Partial Module mdlSCSWFlex

    ''' <summary>
    ''' Any value of was other than "shipping", in any letter case, works on the billing pointer.
    ''' The pointer is kept if it names an existing s_user_addresses row; otherwise one of the
    ''' user's own addresses is written in its place.
    ''' </summary>
    Public Sub CheckDefaultaddress(was As String, suser_id As Long)
        Dim Query As String
        If was.ToUpper = "SHIPPING" Then
            Query = "Select default_shipping_address_id from s_user where s_user.id=" & suser_id.ToString & ";"
        Else
            Query = "Select default_billing_address_id from s_user where s_user.id=" & suser_id.ToString & ";"
        End If
        ' A stored default of 0 or less counts as unset and skips the existence lookup, going
        ' straight to the replacement step.
        Dim default_id As Long = MySQLGetIDVALUE(Query)
        Dim default_check_id As Long
        If default_id > 0 Then
            ' Only confirms that the referenced address row still exists; a lookup result of 0 is
            ' treated as missing.
            Query = "Select id from s_user_addresses where id=" & default_id & ";"
            default_check_id = MySQLGetIDVALUE(Query)
        Else
            default_check_id = 0
        End If
        ' Example: default_billing_address_id is 17 but row 17 has been deleted, so the lookup
        ' yields 0, and the user's first found address, say 23, becomes the new default.
        If default_check_id = 0 Then
            ' es wird die erste gefundene Adresse des Kunden eingetragen.
            'nur dann
            Query = "select  id from s_user_addresses where user_id=" & suser_id.ToString & " limit 1;"
            ' The query has no ORDER BY, so when a user has several addresses MySQL does not
            ' guarantee which one LIMIT 1 returns.
            default_id = MySQLGetIDVALUE(Query)
            If was.ToUpper = "SHIPPING" Then
                Query = "Update s_user set default_shipping_address_id=" & default_id.ToString & " where s_user.id=" & suser_id.ToString & ";"
            Else
                Query = "Update s_user set default_billing_address_id=" & default_id.ToString & " where s_user.id=" & suser_id.ToString & ";"
            End If
            MySQLExecuteSQLNonQuery(Query, False)
        End If
    End Sub

    ''' <summary>
    ''' Copies the user's current default billing and default shipping address, each joined with its
    ''' s_user_addresses_attributes row, into s_user_billingaddress and s_user_shippingaddress and
    ''' their attribute tables, keeping one row per user: an existing row is updated and a missing
    ''' one is inserted. The billing half runs first. A failure there jumps on to the shipping half,
    ''' and a failure in the shipping half leaves the sub.
    ''' </summary>
    Public Sub Update_suser_old_tables(suser_id As Long)
        ' One hashtable serves all four writes; it is cleared before each fill so that keys meant
        ' for one table never reach another.
        Dim Kopffelder As New Hashtable
        ' Holds the billing row id first and is then reused for the shipping row id.
        Dim id As Long
        Dim Query As String
        ' Both joins are LEFT OUTER, so a user whose default pointer names no address still yields
        ' one row with NULL address fields. The NULL conversions below then turn these into empty
        ' strings and zeros instead of skipping the user.
        Query = "SELECT " & vbNewLine _
            & "  `s_user`.`id`," & vbNewLine _
            & "   `s_user`.`email`," & vbNewLine _
            & " `s_user_addresses`.`company`," & vbNewLine _
            & " `s_user_addresses`.`department`," & vbNewLine _
            & " `s_user_addresses`.`salutation`," & vbNewLine _
            & " `s_user_addresses`.`firstname`," & vbNewLine _
            & " `s_user_addresses`.`lastname`," & vbNewLine _
            & " `s_user_addresses`.`street`," & vbNewLine _
            & " `s_user_addresses`.`zipcode`," & vbNewLine _
            & " `s_user_addresses`.`city`," & vbNewLine _
            & " `s_user_addresses`.`phone`," & vbNewLine _
            & " `s_user_addresses`.`country_id`," & vbNewLine _
            & " `s_user_addresses`.`state_id`," & vbNewLine _
            & " `s_user_addresses`.`ustid`," & vbNewLine _
            & " `s_user_addresses`.`additional_address_line1`," & vbNewLine _
            & " `s_user_addresses`.`additional_address_line2`," & vbNewLine _
            & " `s_user_addresses`.`title`," & vbNewLine _
            & " `s_user_addresses`.`id`," & vbNewLine _
            & " `s_user_addresses`.`user_id`," & vbNewLine _
            & " `s_user_addresses_attributes`.`id`," & vbNewLine _
            & " `s_user_addresses_attributes`.`address_id`," & vbNewLine _
            & " `s_user_addresses_attributes`.`text1`," & vbNewLine _
            & " `s_user_addresses_attributes`.`text2`," & vbNewLine _
            & " `s_user_addresses_attributes`.`text3`," & vbNewLine _
            & " `s_user_addresses_attributes`.`text4`," & vbNewLine _
            & " `s_user_addresses_attributes`.`text5`," & vbNewLine _
            & " `s_user_addresses_attributes`.`text6`" & vbNewLine _
            & " FROM" & vbNewLine _
            & " `s_user`" & vbNewLine _
            & " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_billing_address_id` = `s_user_addresses`.`id`)" & vbNewLine _
            & " LEFT OUTER JOIN `s_user_addresses_attributes` ON (`s_user_addresses`.`id` = `s_user_addresses_attributes`.`address_id`)" & vbNewLine _
            & " WHERE" & vbNewLine _
            & " `s_user`.`id` = " + suser_id.ToString + ";"
        ' Fills the table named suser in the shared MySQLDataset; the shipping half later fills
        ' the same table name.
        MySQLFillDataset("suser", 580, "", Query, "")
        If IsNothing(MySQLDataset.Tables("suser").Rows) Then
            Protokoll.WriteEntry("Keine Rechnungsadresse gefunden.(1)", 999)
        Else
            ' Zero rows means there is no s_user row with this id, because the outer joins never
            ' drop the user row itself.
            If MySQLDataset.Tables("suser").Rows.Count = 0 Then
                Protokoll.WriteEntry("Keine Rechnungsadresse gefunden.(2)", 999)
            Else
                Dim sRow As DataRow
                Try
                    sRow = MySQLDataset.Tables("suser").Rows(0)
                Catch ex As Exception
                    Protokoll.WriteEntry("Keine Rechnungsadresse gefunden.(3)", 999)
                    ' Skips the billing write but still goes on to process the shipping address.
                    GoTo Lieferadresse
                End Try
                Kopffelder.Clear()

                Kopffelder.Add("company", StringNOTDBNull(sRow.Item("company"), ""))
                Kopffelder.Add("department", StringNOTDBNull(sRow.Item("department"), ""))
                Kopffelder.Add("salutation", StringNOTDBNull(sRow.Item("salutation"), ""))
                Kopffelder.Add("firstname", StringNOTDBNull(sRow.Item("firstname"), ""))
                Kopffelder.Add("lastname", StringNOTDBNull(sRow.Item("lastname"), ""))
                Kopffelder.Add("street", StringNOTDBNull(sRow.Item("street"), ""))
                Kopffelder.Add("zipcode", StringNOTDBNull(sRow.Item("zipcode"), ""))
                Kopffelder.Add("city", StringNOTDBNull(sRow.Item("city"), ""))
                Kopffelder.Add("phone", StringNOTDBNull(sRow.Item("phone"), ""))
                ' The column names change here: country_id and state_id become countryID and
                ' stateID, and NULL becomes 0.
                Kopffelder.Add("countryID", LongNotDBNull(sRow.Item("country_id"), 0))
                Kopffelder.Add("stateID", LongNotDBNull(sRow.Item("state_id"), 0))
                Kopffelder.Add("ustid", StringNOTDBNull(sRow.Item("ustid"), ""))
                Kopffelder.Add("additional_address_line1", StringNOTDBNull(sRow.Item("additional_address_line1"), ""))
                Kopffelder.Add("additional_address_line2", StringNOTDBNull(sRow.Item("additional_address_line2"), ""))
                Kopffelder.Add("title", StringNOTDBNull(sRow.Item("title"), ""))
                ' Finds the user's existing billing row by userID; a result of 0 is taken to mean
                ' there is none yet.
                Query = "select id from s_user_billingaddress where s_user_billingaddress.userID=" + suser_id.ToString + ";"
                id = MySQLGetIDVALUE(Query)
                If id = 0 Then
                    ' userID is added only for an insert, so an update leaves the row's owner as
                    ' it is and relies on the WHERE by id alone.
                    Kopffelder.Add("userID", suser_id)
                    id = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_user_billingaddress", Kopffelder, "")
                Else
                    Dim Where As String = " where id=" + id.ToString + ";"
                    MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_billingaddress", Kopffelder, Where)
                End If
                ' If the insert returned 0, the attribute write is skipped because there is no
                ' billing id to link it to.
                If id = 0 Then
                Else
                    Kopffelder.Clear()
                    Kopffelder.Add("text1", StringNOTDBNull(sRow.Item("text1"), ""))
                    Kopffelder.Add("text2", StringNOTDBNull(sRow.Item("text2"), ""))
                    Kopffelder.Add("text3", StringNOTDBNull(sRow.Item("text3"), ""))
                    Kopffelder.Add("text4", StringNOTDBNull(sRow.Item("text4"), ""))
                    Kopffelder.Add("text5", StringNOTDBNull(sRow.Item("text5"), ""))
                    Kopffelder.Add("text6", StringNOTDBNull(sRow.Item("text6"), ""))
                    Dim id2 As Long
                    ' Attribute rows are located through billingID, the id of the billing row, not
                    ' through the user id.
                    Query = "select id from s_user_billingaddress_attributes where s_user_billingaddress_attributes.billingID=" + id.ToString + ";"
                    id2 = MySQLGetIDVALUE(Query)
                    If id2 = 0 Then
                        ' The link column is set only on insert, so an update keeps the existing
                        ' link.
                        Kopffelder.Add("billingID", id)
                        id = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_user_billingaddress_attributes", Kopffelder, "")
                    Else
                        Dim Where As String = " where id=" + id2.ToString + ";"
                        MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_billingaddress_attributes", Kopffelder, Where)
                    End If

                End If
            End If
        End If
' Reached either normally after the billing half or through the jump taken when the billing row
' could not be read.
Lieferadresse:

        ' Same shape as the billing query but joined through default_shipping_address_id and
        ' without phone and ustid, so the shipping row never receives those two fields.
        Query = "SELECT " & vbNewLine _
           & "  `s_user`.`id`," & vbNewLine _
           & "   `s_user`.`email`," & vbNewLine _
           & " `s_user_addresses`.`company`," & vbNewLine _
           & " `s_user_addresses`.`department`," & vbNewLine _
           & " `s_user_addresses`.`salutation`," & vbNewLine _
           & " `s_user_addresses`.`firstname`," & vbNewLine _
           & " `s_user_addresses`.`lastname`," & vbNewLine _
           & " `s_user_addresses`.`street`," & vbNewLine _
           & " `s_user_addresses`.`zipcode`," & vbNewLine _
           & " `s_user_addresses`.`city`," & vbNewLine _
           & " `s_user_addresses`.`country_id`," & vbNewLine _
           & " `s_user_addresses`.`state_id`," & vbNewLine _
           & " `s_user_addresses`.`additional_address_line1`," & vbNewLine _
           & " `s_user_addresses`.`additional_address_line2`," & vbNewLine _
           & " `s_user_addresses`.`title`," & vbNewLine _
           & " `s_user_addresses`.`id`," & vbNewLine _
           & " `s_user_addresses`.`user_id`," & vbNewLine _
           & " `s_user_addresses_attributes`.`id`," & vbNewLine _
           & " `s_user_addresses_attributes`.`address_id`," & vbNewLine _
           & " `s_user_addresses_attributes`.`text1`," & vbNewLine _
           & " `s_user_addresses_attributes`.`text2`," & vbNewLine _
           & " `s_user_addresses_attributes`.`text3`," & vbNewLine _
           & " `s_user_addresses_attributes`.`text4`," & vbNewLine _
           & " `s_user_addresses_attributes`.`text5`," & vbNewLine _
           & " `s_user_addresses_attributes`.`text6`" & vbNewLine _
           & " FROM" & vbNewLine _
           & " `s_user`" & vbNewLine _
           & " LEFT OUTER JOIN `s_user_addresses` ON (`s_user`.`default_shipping_address_id` = `s_user_addresses`.`id`)" & vbNewLine _
           & " LEFT OUTER JOIN `s_user_addresses_attributes` ON (`s_user_addresses`.`id` = `s_user_addresses_attributes`.`address_id`)" & vbNewLine _
           & " WHERE" & vbNewLine _
           & " `s_user`.`id` = " + suser_id.ToString + ";"
        MySQLFillDataset("suser", 580, "", Query, "")
        ' The three checks mirror the billing half, each writing its own numbered log entry so the
        ' failing case can be told apart.
        If IsNothing(MySQLDataset.Tables("suser").Rows) Then
            Protokoll.WriteEntry("Keine Lieferadresse gefunden.(1)", 999)
        Else
            If MySQLDataset.Tables("suser").Rows.Count = 0 Then
                Protokoll.WriteEntry("Keine Lieferadresse gefunden.(2)", 999)
            Else
                Dim sRow As DataRow
                Try
                    sRow = MySQLDataset.Tables("suser").Rows(0)
                Catch ex As Exception
                    Protokoll.WriteEntry("Keine Lieferadresse gefunden.(3)", 999)
                    ' Unlike the billing half, a failure here ends the sub, since nothing else
                    ' follows.
                    Exit Sub
                End Try
                Kopffelder.Clear()

                Kopffelder.Add("company", StringNOTDBNull(sRow.Item("company"), ""))
                Kopffelder.Add("department", StringNOTDBNull(sRow.Item("department"), ""))
                Kopffelder.Add("salutation", StringNOTDBNull(sRow.Item("salutation"), ""))
                Kopffelder.Add("firstname", StringNOTDBNull(sRow.Item("firstname"), ""))
                Kopffelder.Add("lastname", StringNOTDBNull(sRow.Item("lastname"), ""))
                Kopffelder.Add("street", StringNOTDBNull(sRow.Item("street"), ""))
                Kopffelder.Add("zipcode", StringNOTDBNull(sRow.Item("zipcode"), ""))
                Kopffelder.Add("city", StringNOTDBNull(sRow.Item("city"), ""))
                ' The columns are named country_ID and state_ID here; DataRow lookup by name falls
                ' back to a case-insensitive match, so they resolve to country_id and state_id.
                Kopffelder.Add("countryID", LongNotDBNull(sRow.Item("country_ID"), 0))
                Kopffelder.Add("stateID", LongNotDBNull(sRow.Item("state_ID"), 0))
                Kopffelder.Add("additional_address_line1", StringNOTDBNull(sRow.Item("additional_address_line1"), ""))
                Kopffelder.Add("additional_address_line2", StringNOTDBNull(sRow.Item("additional_address_line2"), ""))
                Kopffelder.Add("title", StringNOTDBNull(sRow.Item("title"), ""))
                ' One shipping row per user, found by userID, with 0 meaning none exists.
                Query = "select id from s_user_shippingaddress where s_user_shippingaddress.userID=" + suser_id.ToString + ";"
                id = MySQLGetIDVALUE(Query)
                If id = 0 Then
                    ' As in the billing half, userID is written only when a new row is inserted.
                    Kopffelder.Add("userID", suser_id)
                    id = MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_user_shippingaddress", Kopffelder, "")
                Else
                    Dim Where As String = " where id=" + id.ToString + ";"
                    MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_shippingaddress", Kopffelder, Where)
                End If
                ' An id of 0 from the insert skips the attribute write, because no shipping row
                ' exists to link it to.
                If id = 0 Then
                Else
                    Kopffelder.Clear()
                    Kopffelder.Add("text1", StringNOTDBNull(sRow.Item("text1"), ""))
                    Kopffelder.Add("text2", StringNOTDBNull(sRow.Item("text2"), ""))
                    Kopffelder.Add("text3", StringNOTDBNull(sRow.Item("text3"), ""))
                    Kopffelder.Add("text4", StringNOTDBNull(sRow.Item("text4"), ""))
                    Kopffelder.Add("text5", StringNOTDBNull(sRow.Item("text5"), ""))
                    Kopffelder.Add("text6", StringNOTDBNull(sRow.Item("text6"), ""))
                    Dim id2 As Long
                    ' Shipping attribute rows are located through shippingID, the shipping row's
                    ' id.
                    Query = "select id from s_user_shippingaddress_attributes where s_user_shippingaddress_attributes.shippingID=" + id.ToString + ";"
                    id2 = MySQLGetIDVALUE(Query)
                    If id2 = 0 Then
                        Kopffelder.Add("shippingID", id)
                        MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.INSERT, "s_user_shippingaddress_attributes", Kopffelder, "")
                    Else
                        Dim Where As String = " where id=" + id2.ToString + ";"
                        MySQL_UpdateOrInsert_Hash(MySQLUorI_ENUM.UPDATE, "s_user_shippingaddress_attributes", Kopffelder, Where)
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets firstlogin to today's date and lastlogin to the current date and time, but only for
    ''' users whose value is NULL. Existing values are never changed, so once none are NULL,
    ''' repeated calls do nothing. Both UPDATE statements are sent as one string in a single call.
    ''' </summary>
    Public Sub Suser_firstlogin_lastlogincheck()
        Dim sql As String
        sql = "update s_user set firstlogin=current_date where firstlogin is null;"
        sql = sql + "update s_user set lastlogin=now() where lastlogin is null;"
        MySQLExecuteSQLNonQuery(sql, False)
    End Sub

    ''' <summary>
    ''' Decides which of four PayPal tables can be used together with s_order. Each flag is reset to
    ''' False and set True only when its table exists and its collation equals that of s_order,
    ''' because the logged message states that tables with differing collations cannot be joined
    ''' directly. A mismatch is written as an error entry, while a missing table produces only a
    ''' normal log entry.
    ''' </summary>
    Public Sub Check_PaypalTables()

        ' Resetting first means a table that has been dropped or altered since an earlier call
        ' does not keep a stale True.
        s_payment_paypal_plus_payment_instruction_exists = False
        s_plugin_paypal_installments_financing_exists = False
        swag_payment_paypal_unified_payment_instruction_exists = False
        swag_payment_paypal_unified_financing_information_exists = False
        ' Reused for every comparison: the first variable always holds the collation of s_order,
        ' the second that of the table being tested.
        Dim Datenbank_Zeichensatz_Tabelle1 As String
        Dim Datenbank_Zeichensatz_Tabelle2 As String

        ' The two version tests overlap. With a value of 5300 both blocks run, with 5100 only this
        ' block runs, and with 5500 only the second block runs.
        If SWVersionInteger < 5470 Then

            If MySQLExistsTable("s_payment_paypal_plus_payment_instruction") Then
                ' The collation of s_order is read again for every table rather than once for the
                ' whole sub.
                Datenbank_Zeichensatz_Tabelle1 = MySQLGetCollationTable("s_order")
                Datenbank_Zeichensatz_Tabelle2 = MySQLGetCollationTable("s_payment_paypal_plus_payment_instruction")
                ' Only equal collation names set the flag; the table existing is not enough on its
                ' own.
                If Datenbank_Zeichensatz_Tabelle1 = Datenbank_Zeichensatz_Tabelle2 Then
                    s_payment_paypal_plus_payment_instruction_exists = True
                Else
                    ' Meldung is declared outside this sub; the first assignment here replaces any
                    ' earlier text before the following lines append to it.
                    Meldung = "Die Tabelle 's_payment_paypal_plus_payment_instruction' existiert, aber die Collation (Character Set) stimmen nicht überein." + vbNewLine
                    Meldung += "Die Tabelle 's_order' ist mit der Collation: " & Datenbank_Zeichensatz_Tabelle1 & " hinterlegt, die Tabelle 's_payment_paypal_plus_payment_instruction' hat die Collation: " + Datenbank_Zeichensatz_Tabelle2 + vbNewLine
                    Meldung += "So kann keine direkte Datenbankverbindung zwischen den Tabellen hergestellt werden. --> Prüfungen aufrufen, da kann das korrigiert werden."
                    Protokoll.WriteErrorEntry(Meldung)
                End If
            Else
                ' A missing table is treated as an expected state, not an error, and its flag
                ' stays False.
                Meldung = "Die Tabelle 's_payment_paypal_plus_payment_instruction' existiert nicht - offensichtlich ist das Paypal Plugin nicht installiert."
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If

            If MySQLExistsTable("s_plugin_paypal_installments_financing") Then
                Datenbank_Zeichensatz_Tabelle1 = MySQLGetCollationTable("s_order")
                Datenbank_Zeichensatz_Tabelle2 = MySQLGetCollationTable("s_plugin_paypal_installments_financing")
                If Datenbank_Zeichensatz_Tabelle1 = Datenbank_Zeichensatz_Tabelle2 Then
                    s_plugin_paypal_installments_financing_exists = True
                Else
                    Meldung = "Die Tabelle 's_plugin_paypal_installments_financing' existiert, aber die Collation (Character Set) stimmen nicht überein." + vbNewLine
                    Meldung += "Die Tabelle 's_order' ist mit der Collation: " & Datenbank_Zeichensatz_Tabelle1 & " hinterlegt, die Tabelle 's_plugin_paypal_installments_financing' hat die Collation: " + Datenbank_Zeichensatz_Tabelle2 + vbNewLine
                    Meldung += "So kann keine direkte Datenbankverbindung zwischen den Tabellen hergestellt werden. --> Prüfungen aufrufen, da kann das korrigiert werden."
                    Protokoll.WriteErrorEntry(Meldung)
                End If
            Else
                Meldung = "Die Tabelle 's_plugin_paypal_installments_financing' existiert nicht - offensichtlich ist das Paypal Plus Plugin nicht installiert."
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If

        End If

        ' This block checks the two unified PayPal tables in the same way: existence first, then a
        ' collation comparison against s_order.
        If SWVersionInteger > 5199 Then

            If MySQLExistsTable("swag_payment_paypal_unified_payment_instruction") Then
                Datenbank_Zeichensatz_Tabelle1 = MySQLGetCollationTable("s_order")
                Datenbank_Zeichensatz_Tabelle2 = MySQLGetCollationTable("swag_payment_paypal_unified_payment_instruction")
                If Datenbank_Zeichensatz_Tabelle1 = Datenbank_Zeichensatz_Tabelle2 Then
                    swag_payment_paypal_unified_payment_instruction_exists = True
                Else
                    Meldung = "Die Tabelle 'swag_payment_paypal_unified_payment_instruction' existiert, aber die Collation (Character Set) stimmen nicht überein." + vbNewLine
                    Meldung += "Die Tabelle 's_order' ist mit der Collation: " & Datenbank_Zeichensatz_Tabelle1 & " hinterlegt, die Tabelle 'swag_payment_paypal_unified_payment_instruction' hat die Collation: " + Datenbank_Zeichensatz_Tabelle2 + vbNewLine
                    Meldung += "So kann keine direkte Datenbankverbindung zwischen den Tabellen hergestellt werden. --> Prüfungen aufrufen, da kann das korrigiert werden."
                    Protokoll.WriteErrorEntry(Meldung)
                End If
            Else
                Meldung = "Die Tabelle 'swag_payment_paypal_unified_payment_instruction' existiert nicht - offensichtlich ist das Paypal Plugin nicht installiert."
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If

            ' The same collation rule applies to the financing information table, which has its
            ' own flag.
            If MySQLExistsTable("swag_payment_paypal_unified_financing_information") Then
                Datenbank_Zeichensatz_Tabelle1 = MySQLGetCollationTable("s_order")
                Datenbank_Zeichensatz_Tabelle2 = MySQLGetCollationTable("swag_payment_paypal_unified_financing_information")
                If Datenbank_Zeichensatz_Tabelle1 = Datenbank_Zeichensatz_Tabelle2 Then
                    swag_payment_paypal_unified_financing_information_exists = True
                Else
                    Meldung = "Die Tabelle 'swag_payment_paypal_unified_financing_information' existiert, aber die Collation (Character Set) stimmen nicht überein." + vbNewLine
                    Meldung += "Die Tabelle 's_order' ist mit der Collation: " & Datenbank_Zeichensatz_Tabelle1 & " hinterlegt, die Tabelle 'swag_payment_paypal_unified_financing_information' hat die Collation: " + Datenbank_Zeichensatz_Tabelle2 + vbNewLine
                    Meldung += "So kann keine direkte Datenbankverbindung zwischen den Tabellen hergestellt werden. --> Prüfungen aufrufen, da kann das korrigiert werden."
                    Protokoll.WriteErrorEntry(Meldung)
                End If
            Else
                Meldung = "Die Tabelle 'swag_payment_paypal_unified_financing_information' existiert nicht - offensichtlich ist das Paypal Plugin nicht installiert."
                Protokoll.WriteEntryProcedure(Meldung, 999)
            End If

        End If


    End Sub


End Module
