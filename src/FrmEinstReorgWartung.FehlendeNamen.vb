' Repairs Shopware customer address rows in MySQL whose first name, last name or salutation is
' null or empty, copying the value from the customer record that owns the address. One click
' handler refuses to run below a version threshold and otherwise runs three select-then-update
' passes in a fixed order. Each pass fills the dataset table "suser" through MySQLFillDataset and
' then sends one UPDATE per found row through MySQLExecuteSQLNonQuery, advancing the shared
' progress bar. Every run ends with CheckNoFirstnameLastNameSalutation, whichever branch was
' taken.
Imports MySql.Data.MySqlClient
Imports FirebirdSql.Data.FirebirdClient
Imports PureComponents.EntrySet.Controls
Imports PureComponents.EntrySet
Imports PureComponents.Logging
Partial Public Class FrmEinstReorgWartung
    Inherits System.Windows.Forms.Form

    Private Sub CmdNoFirstnameLastNameSalutation_Click(sender As Object, e As EventArgs) Handles cmdNoFirstnameLastNameSalutation.Click
        Dim sql As String
        Dim row As DataRow
        ' The value 5200 is the threshold that the message reports as version 5.2. Below it, none
        ' of the three passes run and the handler goes straight to the final check.
        If SWVersionInteger < 5200 Then
            MsgBox("Das funktioniert nicht bei Shopware Version kleiner 5.2 ! - hier wird abgebrochen.")
            Me.cmdNoBillingAddress.Enabled = False
        Else
            ' The INNER JOIN leaves out address rows whose user_id has no matching s_user row, so
            ' such addresses are never repaired. The customer's name and salutation columns are
            ' selected, but the update below reads them again from s_user.
            sql = " SELECT "
            sql = sql & "  `s_user_addresses`.`firstname`,"
            sql = sql & "  `s_user_addresses`.`id` as suaid,"
            sql = sql & "  `s_user_addresses`.`user_id` as suid,"
            sql = sql & " `s_user`.`email`,"
            sql = sql & " `s_user`.`firstname` as suf,"
            sql = sql & " `s_user`.`lastname` as sul,"
            sql = sql & " `s_user`.`salutation` as sus"
            sql = sql & " FROM"
            sql = sql & " `s_user_addresses`"
            sql = sql & " INNER JOIN `s_user` ON (`s_user_addresses`.`user_id` = `s_user`.`id`)"
            sql = sql & " WHERE"
            sql = sql & " `s_user_addresses`.`firstname` IS NULL OR "
            sql = sql & " `s_user_addresses`.`firstname` = ''"
            ' All three passes fill the same table name, "suser". Each pass reads its rows right
            ' after its own fill, so the passes depend on running one after another.
            MySQLFillDataset("suser", 580, "", sql, "")
            ' If the fill produced no "suser" table, or the table has no rows, this pass is
            ' skipped and the next one still runs.
            If Not IsNothing(MySQLDataset.Tables("suser")) Then
                If MySQLDataset.Tables("suser").Rows.Count <> 0 Then
                    Meldung = "VORNAME fehlt" & vbNewLine & "-----------------------------"
                    Me.pBarFortschritt.Minimum = 0
                    ' The maximum is one more than the row count. With 3 rows the maximum is 4,
                    ' and the bar stops at 3 before it is hidden.
                    Me.pBarFortschritt.Maximum = MySQLDataset.Tables("suser").Rows.Count + 1
                    Me.pBarFortschritt.Value = 0
                    Me.pBarFortschritt.Visible = True
                    For Each row In MySQLDataset.Tables("suser").Rows
                        ' CLng turns both ids into integers before they are put into the
                        ' statement. The subquery reads the customer's first name when the
                        ' statement runs. If that value is also empty, the address stays empty and
                        ' the final check can still find it.
                        sql = "update s_user_addresses set firstname=(select firstname from s_user where s_user.id=" & CLng(row("suid")).ToString & ") where  s_user_addresses.id=" & CLng(row("suaid")).ToString & ";"
                        MySQLExecuteSQLNonQuery(sql, False)
                        Me.pBarFortschritt.Value += 1
                    Next
                    Me.pBarFortschritt.Visible = False
                    Protokoll.WriteEntry("Vornamen wurden korrigiert.", LogLevel.Info)
                End If
            End If
            ' The second pass has the same shape as the first but works on lastname. It runs
            ' whether or not the first pass found rows.
            sql = " SELECT "
            sql = sql & "  `s_user_addresses`.`lastname`,"
            sql = sql & "  `s_user_addresses`.`id` as suaid,"
            sql = sql & "  `s_user_addresses`.`user_id` as suid,"
            sql = sql & " `s_user`.`email`,"
            sql = sql & " `s_user`.`firstname` as suf,"
            sql = sql & " `s_user`.`lastname` as sul,"
            sql = sql & " `s_user`.`salutation` as sus"
            sql = sql & " FROM"
            sql = sql & " `s_user_addresses`"
            sql = sql & " INNER JOIN `s_user` ON (`s_user_addresses`.`user_id` = `s_user`.`id`)"
            sql = sql & " WHERE"
            sql = sql & " `s_user_addresses`.`lastname` IS NULL OR "
            sql = sql & " `s_user_addresses`.`lastname` = ''"
            MySQLFillDataset("suser", 580, "", sql, "")
            If Not IsNothing(MySQLDataset.Tables("suser")) Then
                If MySQLDataset.Tables("suser").Rows.Count <> 0 Then
                    Meldung = "NACHMAME fehlt" & vbNewLine & "-----------------------------"
                    Me.pBarFortschritt.Minimum = 0
                    Me.pBarFortschritt.Maximum = MySQLDataset.Tables("suser").Rows.Count + 1
                    Me.pBarFortschritt.Value = 0
                    Me.pBarFortschritt.Visible = True
                    For Each row In MySQLDataset.Tables("suser").Rows
                        sql = "update s_user_addresses set lastname=(select lastname from s_user where s_user.id=" & CLng(row("suid")).ToString & ") where  s_user_addresses.id=" & CLng(row("suaid")).ToString & ";"
                        MySQLExecuteSQLNonQuery(sql, False)
                        Me.pBarFortschritt.Value += 1
                    Next
                    Me.pBarFortschritt.Visible = False
                    Protokoll.WriteEntry("Nachnamen wurden korrigiert.", LogLevel.Info)
                End If
            End If
            ' The third pass copies the customer's salutation into addresses whose salutation is
            ' null or empty.
            sql = " SELECT "
            sql = sql & "  `s_user_addresses`.`salutation`,"
            sql = sql & "  `s_user_addresses`.`id` as suaid,"
            sql = sql & "  `s_user_addresses`.`user_id` as suid,"
            sql = sql & " `s_user`.`email`,"
            sql = sql & " `s_user`.`firstname` as suf,"
            sql = sql & " `s_user`.`lastname` as sul,"
            sql = sql & " `s_user`.`salutation` as sus"
            sql = sql & " FROM"
            sql = sql & " `s_user_addresses`"
            sql = sql & " INNER JOIN `s_user` ON (`s_user_addresses`.`user_id` = `s_user`.`id`)"
            sql = sql & " WHERE"
            sql = sql & " `s_user_addresses`.`salutation` IS NULL OR "
            sql = sql & " `s_user_addresses`.`salutation` = ''"
            MySQLFillDataset("suser", 580, "", sql, "")
            If Not IsNothing(MySQLDataset.Tables("suser")) Then
                If MySQLDataset.Tables("suser").Rows.Count <> 0 Then
                    Meldung = "NACHMAME fehlt" & vbNewLine & "-----------------------------"
                    Me.pBarFortschritt.Minimum = 0
                    Me.pBarFortschritt.Maximum = MySQLDataset.Tables("suser").Rows.Count + 1
                    Me.pBarFortschritt.Value = 0
                    Me.pBarFortschritt.Visible = True
                    For Each row In MySQLDataset.Tables("suser").Rows
                        ' Each statement changes a single address, chosen by its own id, so one
                        ' failed row does not stop the remaining rows from being sent.
                        sql = "update s_user_addresses set salutation=(select salutation from s_user where s_user.id=" & CLng(row("suid")).ToString & ") where  s_user_addresses.id=" & CLng(row("suaid")).ToString & ";"
                        MySQLExecuteSQLNonQuery(sql, False)
                        Me.pBarFortschritt.Value += 1
                    Next
                    Me.pBarFortschritt.Visible = False
                    Protokoll.WriteEntry("Anreden wurden korrigiert.", LogLevel.Info)
                End If
            End If
        End If

        ' This check runs on both branches, including after the version refusal. It sees the state
        ' left after all three passes.
        CheckNoFirstnameLastNameSalutation()
    End Sub


End Class
