Imports MySql.Data.MySqlClient

''' <summary>
''' Runs an SQL statement typed by the user against the shop's MySQL database and shows the result
''' in the grid. Statements that change data run only when the settings have unlocked SQL
''' (PanelSQLFreischaltung green). FrmEinstReorgFBSql is the same page for the Firebird database.
''' </summary>
Public Class FrmEinstReorgMySql

    ''' <summary>
    ''' True for one statement that only reads. A second statement after ";" counts as changing.
    ''' </summary>
    Private Function SQL_NurLesen(ByVal SQL As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(SQL, "^\s*(SELECT|SHOW|DESCRIBE|DESC|EXPLAIN)\s", System.Text.RegularExpressions.RegexOptions.IgnoreCase) AndAlso Not SQL.Trim.TrimEnd(";"c).Contains(";")
    End Function

    ''' <summary>
    ''' Fills Tabelle for a reading statement; returns the number of rows read or changed.
    ''' </summary>
    Protected Overridable Function SQL_Ausfuehren(ByVal SQL As String, ByVal NurLesen As Boolean, ByVal Tabelle As DataTable) As Integer
        If Not Mysql_CheckTableState() Then Throw New Exception("Keine Verbindung zur MySQL Datenbank.")
        Using Befehl As New MySqlCommand(SQL, MySQLVerbindung)
            If Not NurLesen Then Return Befehl.ExecuteNonQuery()
            Using Leser As MySqlDataReader = Befehl.ExecuteReader()
                Tabelle.Load(Leser)
            End Using
        End Using
        Return Tabelle.Rows.Count
    End Function

    Private Sub CmdAusfuehren_Click(sender As Object, e As EventArgs) Handles cmdAusfuehren.Click
        Dim SQL As String = txtSQL.Text.Trim
        Dim NurLesen As Boolean = SQL_NurLesen(SQL)
        Dim Tabelle As New DataTable
        If SQL = "" Then Exit Sub
        If Not NurLesen And PanelSQLFreischaltung.BackColor <> Color.LightGreen Then
            lblErgebnis.Text = "Nur lesende SQL Befehle (SELECT...) sind möglich - ändernde Befehle sind nicht freigeschaltet."
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Try
            lblErgebnis.Text = SQL_Ausfuehren(SQL, NurLesen, Tabelle).ToString & If(NurLesen, " Datensätze gelesen.", " Datensätze geändert.")
            If Not NurLesen Then Protokoll.WriteEntry(Name & " SQL Befehl ausgeführt: " & SQL, 999)
            DGVErgebnis.DataSource = Tabelle
        Catch ex As Exception
            lblErgebnis.Text = "Fehler: " & ex.Message
            Protokoll.WriteErrorEntry(Name & ": " & ex.Message & vbNewLine & SQL)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
