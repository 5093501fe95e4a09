Imports MySql.Data.MySqlClient

''' <summary>
''' Access to the shop's MySQL database over the shared connection MySQLVerbindung. The access
''' data are program parameters (MySQLServerIP, MySQLPort, MySQLUserID, MySQLPassword,
''' MySQLDataBase); the SSH tunnel data come from mdlChilkat.GetSSHTunneldaten.
''' </summary>
Public Module mdlMySQLDatenbank

    Public Enum SCMySqlAktion As Integer
        ALLES = 0
    End Enum

    Public Enum SpMySQL_Connection As Integer
        SpMySQLCFG_Invoices = 541
    End Enum

    ''' <summary>
    ''' Selects the statement that MySQL_UpdateOrInsert_Hash builds; any value other than INSERT
    ''' takes the update branch.
    ''' </summary>
    Public Enum MySQLUorI_ENUM
        INSERT
        UPDATE
    End Enum

    ''' <summary>
    ''' MySQLCreateTableField writes the member name verbatim as the SQL column type, so renaming a
    ''' member changes the generated DDL; only VARCHAR gets a length suffix.
    ''' </summary>
    Public Enum MySQLFeldtypen
        BIGINT
        DATETIME
        VARCHAR
    End Enum

    ''' <summary>
    ''' Result is false only when MySQLExecuteQueryWithParameter caught an exception, and Message
    ''' then holds its text; on success Message is empty.
    ''' </summary>
    Public Structure MySQLEQWPErgebnis
        Public Result As Boolean
        Public Message As String
    End Structure

    ''' <summary>
    ''' The single connection every command in this module runs on; MySQLConnectToDatabase disposes
    ''' and replaces it, so a reference kept by a caller can go stale after a reconnect.
    ''' </summary>
    Public MySQLVerbindung As MySqlConnection
    ''' <summary>"JA" after a successful MySQLConnectToDatabase.</summary>
    Public MySQLVerbindungSteht As String = ""
    Public Mysqlcsb As MySqlConnectionStringBuilder
    ''' <summary>
    ''' Number of retries after the first connect attempt; negative values count as zero.
    ''' </summary>
    Public MySQLRetryConnectAttempt As Integer
    ''' <summary>
    ''' Seconds slept before each retry, not before the first attempt; negative values count as
    ''' zero.
    ''' </summary>
    Public MySQLRetryConnectWaitTimeInSeconds As Integer
    ''' <summary>
    ''' Holds the tables filled by MySQLFillDataset, keyed by table name; each fill replaces any
    ''' table of the same name.
    ''' </summary>
    Public MySQLDataset As New DataSet
    Public MySQLZeilenReader As MySqlDataReader
    ''' <summary>
    ''' While this is true, MySQLOffeneVerbindung waits before handing out the connection, so
    ''' whoever sets it must clear it again or every command here waits.
    ''' </summary>
    Public MYSQL_EXECUTE As Boolean
    ''' <summary>
    ''' Set after each successful statement; MySQLExecuteSQLNonQuery resets it to 0 on failure,
    ''' while the other runners leave it unchanged when they fail.
    ''' </summary>
    Public MYSQL_LastInsertedId As Long
    Public MySQLEQWP As MySQLEQWPErgebnis

    ''' <summary>
    ''' Serialises connection replacement and every command on the shared connection across threads;
    ''' a thread that already holds this lock can enter it again without blocking.
    ''' </summary>
    Private ReadOnly MySQLSperre As New Object

    ''' <summary>
    ''' Builds the connection data from the program parameters; MitDatenbank adds the selected
    ''' database.
    ''' </summary>
    Public Function GetMySQLZugangsdaten(MitDatenbank As Boolean) As MySqlConnectionStringBuilder
        ' Val turns the port text into a number, so "3306" gives 3306 and an empty parameter gives
        ' 0; with Pooling off, each new MySqlConnection opens its own physical connection, and
        ' AllowUserVariables lets @name variables appear in SQL without being taken as missing
        ' parameters.
        Dim csb As New MySqlConnectionStringBuilder With {
            .Server = CStr(FBGetProgrammParameter("MySQLServerIP", FBProgramParameterType.STRING)),
            .UserID = CStr(FBGetProgrammParameter("MySQLUserID", FBProgramParameterType.STRING)),
            .Password = CStr(FBGetProgrammParameter("MySQLPassword", FBProgramParameterType.PASSWORD)),
            .Port = CUInt(Val(FBGetProgrammParameter("MySQLPort", FBProgramParameterType.STRING))),
            .ConnectionTimeout = 30, .DefaultCommandTimeout = 50, .AllowBatch = True, .AllowUserVariables = True,
            .AllowZeroDateTime = True, .Pooling = False, .SslMode = MySqlSslMode.Preferred, .CharacterSet = "utf8"}
        ' Without a database, database() returns NULL on the connection, so the information_schema
        ' lookups in MySQLSchema find no rows.
        If MitDatenbank Then csb.Database = CStr(FBGetProgrammParameter("MySQLDataBase", FBProgramParameterType.STRING))
        Return csb
    End Function

    ''' <summary>
    ''' Opens MySQLVerbindung anew (through the SSH tunnel when asked), trying
    ''' MySQLRetryConnectAttempt times. Returns "" on success, otherwise the error text.
    ''' </summary>
    Public Function MySQLConnectToDatabase(csb As MySqlConnectionStringBuilder, SSHVerwenden As Boolean) As String
        Dim Fehler As String = ""
        ' Cleared before anything else, so a failed call never leaves an earlier "JA" standing.
        MySQLVerbindungSteht = ""
        If SSHVerwenden Then
            ' The tunnel is built outside the lock, and a tunnel error returns at once without
            ' touching the current connection.
            Fehler = ChilkatSSHTunnel_Verbindung_Aufbauen(False, GetSSHTunneldaten())
            If Fehler <> "" Then Return Fehler
        End If
        SyncLock MySQLSperre
            ' Sets up MySql.Data's pool manager now: under Mono its first use from a finalizer at
            ' program end fails because no thread can be started then.
            MySqlConnection.ClearAllPools()
            ' Runs MySQLRetryConnectAttempt + 1 times; with 2 there are attempts 0, 1 and 2, and
            ' the last two are each preceded by the wait.
            For Versuch = 0 To Math.Max(0, MySQLRetryConnectAttempt)
                If Versuch > 0 Then Threading.Thread.Sleep(1000 * Math.Max(0, MySQLRetryConnectWaitTimeInSeconds))
                Try
                    ' The previous connection is disposed before every attempt, so after all
                    ' attempts fail MySQLVerbindung is a new connection that never opened.
                    If Not IsNothing(MySQLVerbindung) Then MySQLVerbindung.Dispose()
                    MySQLVerbindung = New MySqlConnection(csb.ConnectionString)
                    MySQLVerbindung.Open()
                    MySQLVerbindungSteht = "JA"
                    Return ""
                Catch ex As Exception
                    ' Every failure is logged, but only the message of the last attempt is
                    ' returned.
                    Fehler = ex.Message
                    Protokoll.WriteErrorEntry("MySQLConnectToDatabase: " & ex.Message)
                End Try
            Next
        End SyncLock
        Return Fehler
    End Function

    ''' <summary>Waits for a running reader, then makes sure the connection is open.</summary>
    Private Function MySQLOffeneVerbindung() As MySqlConnection
        ' Polls every 10 ms for as long as MYSQL_EXECUTE stays true.
        While MYSQL_EXECUTE
            Threading.Thread.Sleep(10)
        End While
        ' Any state other than Open, including Closed, Broken or Connecting, hands over to
        ' Mysql_CheckTableState; afterwards whatever MySQLVerbindung then holds is returned.
        If IsNothing(MySQLVerbindung) OrElse MySQLVerbindung.State <> ConnectionState.Open Then Mysql_CheckTableState()
        Return MySQLVerbindung
    End Function

    Private Function MySQLBefehl(SQL As String) As MySqlCommand
        ' The command is bound to the connection at creation; the callers then run it under
        ' MySQLSperre.
        Return New MySqlCommand(SQL, MySQLOffeneVerbindung())
    End Function

    ''' <summary>Reads a command's result into a table (a new one by default); Nothing on error.</summary>
    Private Function MySQLTabelle(cmd As MySqlCommand, Optional Tabelle As DataTable = Nothing) As DataTable
        Try
            SyncLock MySQLSperre
                ' The connection is assigned inside the lock, so a command built earlier still
                ' runs on the current connection even if it was replaced in between.
                cmd.Connection = MySQLOffeneVerbindung()
                Using da As New MySqlDataAdapter(cmd)
                    ' A table that is passed in is filled in place, which is how
                    ' MySQLFillDataset's dataset table receives its rows.
                    If IsNothing(Tabelle) Then Tabelle = New DataTable
                    da.Fill(Tabelle)
                End Using
            End SyncLock
            Return Tabelle
        Catch ex As Exception
            Protokoll.WriteErrorEntry("MySQL: " & ex.Message & vbNewLine & cmd.CommandText)
            Return Nothing
        End Try
    End Function

    ''' <summary>Runs one statement and keeps its insert id in MYSQL_LastInsertedId.</summary>
    Public Function MySQLExecuteSQLNonQuery(SQL As String, Optional Protokollieren As Boolean = False) As Boolean
        Try
            SyncLock MySQLSperre
                Using cmd = MySQLBefehl(SQL)
                    cmd.ExecuteNonQuery()
                    ' The insert id is read inside the lock, directly after execution, so no
                    ' statement from another thread can overwrite it in between.
                    MYSQL_LastInsertedId = cmd.LastInsertedId
                End Using
            End SyncLock
            ' Only successful statements reach the procedure log; failures go to the error log
            ' together with the SQL text.
            If Protokollieren Then Protokoll.WriteEntryProcedure(SQL, 10)
            Return True
        Catch ex As Exception
            MYSQL_LastInsertedId = 0
            Protokoll.WriteErrorEntry("MySQLExecuteSQLNonQuery: " & ex.Message & vbNewLine & SQL)
            Return False
        End Try
    End Function

    Public Function MySQLExecuteQueryWithParameter(Befehl As MySqlCommand, Optional Protokollieren As Boolean = False) As MySQLEQWPErgebnis
        ' The result starts out as success; only the Catch block turns it false.
        Dim Ergebnis As New MySQLEQWPErgebnis With {.Result = True, .Message = ""}
        Try
            SyncLock MySQLSperre
                ' The connection is assigned here, so callers can build the command without one,
                ' as MySQL_UpdateOrInsert_Hash does.
                Befehl.Connection = MySQLOffeneVerbindung()
                Befehl.ExecuteNonQuery()
                MYSQL_LastInsertedId = Befehl.LastInsertedId
            End SyncLock
            If Protokollieren Then Protokoll.WriteEntryProcedure(Befehl.CommandText, 10)
        Catch ex As Exception
            Ergebnis.Result = False
            Ergebnis.Message = ex.Message
            Protokoll.WriteErrorEntry("MySQLExecuteQueryWithParameter: " & ex.Message & vbNewLine & Befehl.CommandText)
        End Try
        Return Ergebnis
    End Function

    ''' <summary>
    ''' ExecuteScalar yields the first column of the first row; NULL, no rows and an exception all
    ''' give Nothing, so callers cannot tell these apart.
    ''' </summary>
    Private Function MySQLErsterWert(SQL As String) As Object
        Try
            SyncLock MySQLSperre
                Using cmd = MySQLBefehl(SQL)
                    Dim Wert = cmd.ExecuteScalar()
                    MYSQL_LastInsertedId = cmd.LastInsertedId
                    ' Returning from inside Using and SyncLock still disposes the command and
                    ' releases the lock.
                    If IsDBNull(Wert) Then Return Nothing
                    Return Wert
                End Using
            End SyncLock
        Catch ex As Exception
            Protokoll.WriteErrorEntry("MySQL: " & ex.Message & vbNewLine & SQL)
            Return Nothing
        End Try
    End Function

    ''' <summary>First column of the first row as Long; 0 when there is none.</summary>
    Public Function MySQLGetIDVALUE(SQL As String) As Long
        Dim Wert = MySQLErsterWert(SQL)
        If IsNothing(Wert) Then Return 0
        ' CLng accepts numeric types and numeric text, so a count returned as 7 or "7" both give
        ' 7.
        Return CLng(Wert)
    End Function

    Public Function MySQLGetLongVALUE(SQL As String) As Long
        Return MySQLGetIDVALUE(SQL)
    End Function

    Public Function MySQLGetStringVALUE(SQL As String) As String
        Dim Wert = MySQLErsterWert(SQL)
        ' NULL, no row and an error all give "".
        Return If(IsNothing(Wert), "", Wert.ToString)
    End Function

    ''' <summary>Counts like FBGetRecordcount (mdlFBDatenbank.ZaehlSQL).</summary>
    Public Function MySQLGetRecordcount(Tabelle As String, Optional SQL As String = "") As Long
        ' The count query comes from ZaehlSQL; a failed query counts as 0.
        Return MySQLGetIDVALUE(ZaehlSQL(Tabelle, SQL))
    End Function

    ''' <summary>
    ''' Fills MySQLDataset.Tables(Tabellenname) anew; without SQL the whole table is read with
    ''' Bedingung as where clause and Sortierung as order. The adapter number is not needed here.
    ''' </summary>
    Public Function MySQLFillDataset(Tabellenname As String, Optional Adapternummer As Integer = 0, Optional Bedingung As String = "", Optional SQL As String = "", Optional Sortierung As String = "") As Boolean
        ' With Tabellenname "artikel", Bedingung "aktiv=1" and Sortierung "name" this builds
        ' "select * from artikel where aktiv=1 order by name"; Bedingung and Sortierung are
        ' ignored when SQL is given.
        If SQL = "" Then
            SQL = "select * from " & Tabellenname
            If Bedingung <> "" Then SQL &= " where " & Bedingung
            If Sortierung <> "" Then SQL &= " order by " & Sortierung
        End If
        ' Removing the old table keeps rows and columns from an earlier fill out of the new
        ' result.
        If MySQLDataset.Tables.Contains(Tabellenname) Then MySQLDataset.Tables.Remove(Tabellenname)
        Using cmd As New MySqlCommand(SQL)
            ' Tables.Add returns the new empty table, which MySQLTabelle fills in place; if the
            ' fill fails, the empty table stays in the dataset and False is returned.
            Return Not IsNothing(MySQLTabelle(cmd, MySQLDataset.Tables.Add(Tabellenname)))
        End Using
    End Function

    ''' <summary>
    ''' Writes the hashtable's fields (key = column) as parameters. INSERT returns the new id (0 on
    ''' error), UPDATE with the given where clause returns -1 (0 on error).
    ''' </summary>
    Public Function MySQL_UpdateOrInsert_Hash(Art As MySQLUorI_ENUM, Tabelle As String, Felder As Hashtable, WhereKlausel As String) As Long
        ' The keys are collected once, so the column list and the @P numbering follow the same
        ' order.
        Dim Namen As New List(Of String)
        For Each k In Felder.Keys
            Namen.Add(k.ToString)
        Next
        Dim SQL As String
        If Art = MySQLUorI_ENUM.INSERT Then
            ' With keys a and b this gives insert into `t` (`a`,`b`) values (@P0,@P1), where the
            ' key order is whatever the Hashtable yields.
            SQL = "insert into `" & Tabelle & "` (`" & String.Join("`,`", Namen) & "`) values (" &
                String.Join(",", Namen.Select(Function(n, i) "@P" & i)) & ")"
        Else
            ' WhereKlausel is appended verbatim after a space, so it must carry the word "where"
            ' itself, e.g. "where id=5"; an empty clause updates every row.
            SQL = "update `" & Tabelle & "` set " & String.Join(",", Namen.Select(Function(n, i) "`" & n & "`=@P" & i)) & " " & WhereKlausel
        End If
        Using cmd As New MySqlCommand(SQL)
            For i = 0 To Namen.Count - 1
                ' Keys whose value is Nothing are sent as DBNull, which writes SQL NULL.
                cmd.Parameters.AddWithValue("@P" & i, If(Felder(Namen(i)), DBNull.Value))
            Next
            If Not MySQLExecuteQueryWithParameter(cmd).Result Then Return 0
        End Using
        ' -1 marks a successful UPDATE because it has no id to return; 0 is reserved for failure.
        Return If(Art = MySQLUorI_ENUM.INSERT, MYSQL_LastInsertedId, -1)
    End Function

    ''' <summary>First value of an information_schema query on the current database ("" if none).</summary>
    Private Function MySQLSchema(Spalte As String, Quelle As String, Tabelle As String, Optional Feld As String = Nothing, Optional FeldSpalte As String = "column_name") As String
        ' FeldSpalte names the column matched against Feld: column_name by default, index_name for
        ' the statistics view; table_schema=database() limits the lookup to the connection's
        ' database.
        Using cmd As New MySqlCommand("select " & Spalte & " from information_schema." & Quelle & " where table_schema=database() and table_name=@T" & If(IsNothing(Feld), "", " and " & FeldSpalte & "=@F"))
            cmd.Parameters.AddWithValue("@T", Tabelle)
            cmd.Parameters.AddWithValue("@F", Feld)
            Dim t = MySQLTabelle(cmd)
            ' A failed query, no row and a NULL value all give "".
            If IsNothing(t) OrElse t.Rows.Count = 0 OrElse IsDBNull(t.Rows(0)(0)) Then Return ""
            Return t.Rows(0)(0).ToString
        End Using
    End Function

    Public Function MySQLExistsTable(Tabelle As String) As Boolean
        ' The count arrives as text; Val("") is 0, so a failed lookup reads as "does not exist".
        Return Val(MySQLSchema("count(*)", "tables", Tabelle)) > 0
    End Function

    Public Function MySQLFieldExists(Tabelle As String, Feld As String) As Boolean
        Return Val(MySQLSchema("count(*)", "columns", Tabelle, Feld)) > 0
    End Function

    Public Function MySQLIndexExists(Tabelle As String, Index As String) As Boolean
        ' The statistics view has one row per indexed column, so a composite index counts more
        ' than 1, which still satisfies > 0.
        Return Val(MySQLSchema("count(*)", "statistics", Tabelle, Index, "index_name")) > 0
    End Function

    Public Function MySQLGetCollationTable(Tabelle As String) As String
        Return MySQLSchema("table_collation", "tables", Tabelle)
    End Function

    Public Function MySQLGetCollationField(Tabelle As String, Feld As String) As String
        Return MySQLSchema("collation_name", "columns", Tabelle, Feld)
    End Function

    ''' <summary>The column names of a table in their order.</summary>
    Public Function MySQLGetFieldnames(Tabelle As String, Optional Grossschreibung As Boolean = False, Optional MitTabellenname As Boolean = False) As HashSet(Of String)
        Dim Namen As New HashSet(Of String)
        Using cmd As New MySqlCommand("select column_name from information_schema.columns where table_schema=database() and table_name=@T order by ordinal_position")
            cmd.Parameters.AddWithValue("@T", Tabelle)
            Dim t = MySQLTabelle(cmd)
            If Not IsNothing(t) Then
                For Each r As DataRow In t.Rows
                    ' With table "artikel", both flags set and column "name", this gives
                    ' "ARTIKEL.NAME", since upper-casing also covers the prefix; names that match
                    ' after upper-casing collapse into one entry.
                    Dim n As String = If(MitTabellenname, Tabelle & ".", "") & r(0).ToString
                    Namen.Add(If(Grossschreibung, n.ToUpper, n))
                Next
            End If
        End Using
        ' An empty set comes back when the lookup fails or the table does not exist.
        Return Namen
    End Function

    Public Function MySQLCreateTableField(Tabelle As String, Feld As String, Typ As MySQLFeldtypen, NichtNull As Boolean, NullErlaubt As Boolean, Laenge As Integer, Eindeutig As Boolean, Optional Protokollieren As Boolean = False) As Boolean
        ' With Laenge 50, VARCHAR becomes "VARCHAR(50)"; the other types ignore Laenge.
        Dim Typtext As String = Typ.ToString & If(Typ = MySQLFeldtypen.VARCHAR, "(" & Laenge & ")", "")
        ' The column is nullable only when NichtNull is false and NullErlaubt is true; every other
        ' combination gives not null.
        Return MySQLExecuteSQLNonQuery("alter table `" & Tabelle & "` add column `" & Feld & "` " & Typtext &
                                       If(NichtNull OrElse Not NullErlaubt, " not null", " null") & If(Eindeutig, " unique", ""), Protokollieren)
    End Function

    ''' <summary>Renumbers the nested set columns left, right and level from the parent ids.</summary>
    Public Sub MySQLRebuild_RightLeft_Tree(Tabelle As String)
        ' Loads id and parent into the temporary dataset table REBUILD_TREE; ordering by position,
        ' then id, fixes the sibling order used for numbering.
        If Not MySQLFillDataset("REBUILD_TREE", 0, "", "select id, parent from `" & Tabelle & "` order by position, id") Then Exit Sub
        Dim Zeilen = MySQLDataset.Tables("REBUILD_TREE").Rows.Cast(Of DataRow).ToList
        Dim Zaehler As Long = 0
        ' The delegate is declared before it is assigned, so the lambda can call itself for each
        ' child.
        Dim Nummerieren As Action(Of Object, Integer) =
            Sub(Elter, Ebene)
                ' The root call takes rows whose parent is NULL, later calls take rows whose
                ' parent equals Elter; rows whose parent never appears as a visited id are never
                ' renumbered.
                For Each r In Zeilen.Where(Function(z) If(IsDBNull(Elter), IsDBNull(z("parent")), Not IsDBNull(z("parent")) AndAlso CLng(z("parent")) = CLng(Elter)))
                    Zaehler += 1
                    ' For root A with one child B, A gets left 1 and level 0, B gets left 2, right
                    ' 3 and level 1, and A then gets right 4.
                    Dim Links As Long = Zaehler
                    Nummerieren(r("id"), Ebene + 1)
                    Zaehler += 1
                    ' Each row gets its own update statement; a failing update is logged by
                    ' MySQLExecuteSQLNonQuery and the numbering continues.
                    MySQLExecuteSQLNonQuery("update `" & Tabelle & "` set `left`=" & Links & ", `right`=" & Zaehler & ", `level`=" & Ebene & " where id=" & r("id").ToString)
                Next
            End Sub
        Nummerieren(DBNull.Value, 0)
        ' Removes the temporary table once every row has been numbered.
        MySQLDataset.Tables.Remove("REBUILD_TREE")
    End Sub

End Module
