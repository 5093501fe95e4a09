Imports System.Globalization
Imports FirebirdSql.Data.FirebirdClient

''' <summary>
''' Access to the program's own Firebird database: the shared connection FB_Tabellen, the program
''' parameters in APPPARAMETER (PARANAME, STRINGVALUE, DATEVALUE) and small query helpers.
''' </summary>
Public Module mdlFBDatenbank

    ''' <summary>
    ''' The member chosen here sets both the column (DATEVALUE for DATE, STRINGVALUE for the rest)
    ''' and the conversion in FBGetProgrammParameter and FBSetProgrammParameter. A new member falls
    ''' into their Case Else and is stored and returned as plain text.
    ''' </summary>
    Public Enum FBProgramParameterType
        [STRING]
        PASSWORD
        [BOOLEAN]
        [INTEGER]
        [DOUBLE]
        [DATE]
    End Enum

    ''' <summary>
    ''' FBCreateTableField writes the member name itself as the SQL type, except TEXT, which becomes
    ''' varchar(Laenge). A new member must therefore be spelled as a valid Firebird type.
    ''' </summary>
    Public Enum FBFeldtypen
        TEXT
        SMALLINT
        TIMESTAMP
    End Enum

    ''' <summary>Adapter numbers of the two price sync tables.</summary>
    Public Enum FBDatabaseConnection As Integer
        ''' <summary>
        ''' These numbers can be passed as Adapternummer to FBFillDataset, which accepts the
        ''' argument but does not read it.
        ''' </summary>
        NorviDex = 33
        NorviDexShop = 34
    End Enum

    ''' <summary>
    ''' FBVerbindung builds the shared connection from this builder's text whenever FB_Tabellen is
    ''' missing or closed. While it is Nothing, FB_Database_Connectionstring is called first.
    ''' </summary>
    Public FBcsb As FbConnectionStringBuilder
    Public FBserver As String = ""
    ''' <summary>
    ''' FBConnectToDatabase and ReCheckFBConnection dispose and replace this object. A reference a
    ''' caller kept from before a reconnect can therefore end up pointing at a disposed connection.
    ''' </summary>
    Public FB_Tabellen As FbConnection
    ''' <summary>
    ''' Set by callers that use FB_Tabellen directly (FTP queue, table compare): True takes the lock of
    ''' this module's functions for the calling thread, False releases it. Reads False, so their waits pass.
    ''' </summary>
    Public Property FB_EXECUTE As Boolean
        Get
            ' The getter ignores the lock state entirely, so code polling this property never
            ' blocks on it.
            Return False
        End Get
        Set(value As Boolean)
            ' Monitor.Enter is re-entrant and counts per thread. Setting True twice and False once
            ' leaves the thread holding FBSperre, which blocks every other thread's call into this
            ' module.
            If value Then
                Threading.Monitor.Enter(FBSperre)
            ElseIf Threading.Monitor.IsEntered(FBSperre) Then
                ' IsEntered checks only the calling thread, so setting False from a thread that
                ' does not own the lock does nothing.
                Threading.Monitor.Exit(FBSperre)
            End If
        End Set
    End Property
    ''' <summary>
    ''' FBFillDataset removes and re-adds a table of the same name. A DataTable or DataRow taken
    ''' from here earlier keeps pointing at the removed table, not the new one.
    ''' </summary>
    Public FBDataset As New DataSet
    ''' <summary>Cache of FBHashGetProgrammParameter; keys ignore case.</summary>
    Public FBHashProgrammParameter As New Hashtable(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' All module functions run their commands on the one shared FbConnection under this lock.
    ''' SyncLock is re-entrant, so nested calls do not deadlock, e.g. FBFillDataset → FBBefehl →
    ''' FBVerbindung → FBConnectToDatabase.
    ''' </summary>
    Private ReadOnly FBSperre As New Object
    ''' <summary>
    ''' The same key goes to Text_Verschluesseln when writing and to Text_Entschluesseln when
    ''' reading PASSWORD parameters.
    ''' </summary>
    Private Const PasswortSchluessel As String = "ENCRYPTION_KEY_PLACEHOLDER"

    ''' <summary>Opens the shared connection FB_Tabellen with the given connection string.</summary>
    Public Function FBConnectToDatabase(Verbindungstext As String) As Boolean
        SyncLock FBSperre
            Try
                ' The connection is reused only when it is open and the connection string matches
                ' exactly. In every other case the old object is disposed first.
                If Not IsNothing(FB_Tabellen) AndAlso FB_Tabellen.State = ConnectionState.Open AndAlso FB_Tabellen.ConnectionString = Verbindungstext Then Return True
                If Not IsNothing(FB_Tabellen) Then FB_Tabellen.Dispose()
                FB_Tabellen = New FbConnection(Verbindungstext)
                ' If Open throws, FB_Tabellen stays as the new, unopened connection. The next
                ' FBVerbindung call sees it is not Open and tries again.
                FB_Tabellen.Open()
                Return True
            Catch ex As Exception
                Protokoll.WriteErrorEntry("FBConnectToDatabase: " & ex.Message)
                Return False
            End Try
        End SyncLock
    End Function

    ''' <summary>Returns the open shared connection, building and opening it when needed.</summary>
    Private Function FBVerbindung(Optional Verbindung As FbConnection = Nothing) As FbConnection
        ' A connection passed in by the caller is returned as is, without being opened or checked,
        ' and the shared one is left alone.
        If Not IsNothing(Verbindung) Then Return Verbindung
        If IsNothing(FB_Tabellen) OrElse FB_Tabellen.State <> ConnectionState.Open Then
            If IsNothing(FBcsb) Then FB_Database_Connectionstring()
            ' The return value is ignored. When opening fails, the unopened connection is
            ' returned, and the caller's command throws the error that its own Catch logs.
            FBConnectToDatabase(FBcsb.ToString)
        End If
        Return FB_Tabellen
    End Function

    ''' <summary>True when a count on the given table works over the shared connection.</summary>
    Public Function FBCheckFBConnection(Optional Tabelle As String = "APPPARAMETER", Optional Verbindung As FbConnection = Nothing) As Boolean
        Try
            SyncLock FBSperre
                ' Tabelle is concatenated into the SQL. The count itself is discarded; only
                ' whether the command throws decides the result.
                Using cmd As New FbCommand("select count(*) from " & Tabelle, FBVerbindung(Verbindung))
                    cmd.ExecuteScalar()
                End Using
            End SyncLock
            Return True
        Catch ex As Exception
            Protokoll.WriteErrorEntry("FBCheckFBConnection: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>Checks the shared connection and opens it anew once if the check fails.</summary>
    Public Function ReCheckFBConnection() As Boolean
        ' After a failed check the old connection is disposed, with any error ignored. FB_Tabellen
        ' is cleared so the second check rebuilds the connection from FBcsb, not from the string
        ' FBConnectToDatabase was last given.
        If FBCheckFBConnection() Then Return True
        Try
            If Not IsNothing(FB_Tabellen) Then FB_Tabellen.Dispose()
        Catch ex As Exception
        End Try
        FB_Tabellen = Nothing
        Return FBCheckFBConnection()
    End Function

    ''' <summary>
    ''' This helper takes no lock itself; every caller calls it inside SyncLock FBSperre.
    ''' </summary>
    Private Function FBBefehl(SQL As String, Verbindung As FbConnection) As FbCommand
        Return New FbCommand(SQL, FBVerbindung(Verbindung))
    End Function

    ''' <summary>Runs one statement; False and Fehlertext on error.</summary>
    Public Function FBExecuteSQLNonQuery(SQL As String, Optional Verbindung As FbConnection = Nothing, Optional ByRef Fehlertext As String = "") As Boolean
        Try
            SyncLock FBSperre
                Using cmd = FBBefehl(SQL, Verbindung)
                    cmd.ExecuteNonQuery()
                End Using
            End SyncLock
            Return True
        Catch ex As Exception
            ' Fehlertext is written only on failure. On success it keeps whatever the caller
            ' passed in.
            Fehlertext = ex.Message
            Protokoll.WriteErrorEntry("FBExecuteSQLNonQuery: " & ex.Message & vbNewLine & SQL)
            Return False
        End Try
    End Function

    Public Structure FBExecuteQueryWithParameterErgebnis
        Public Result As Boolean
        Public Message As String
    End Structure

    ''' <summary>Runs a prepared command; it gets the shared connection if it has none.</summary>
    Public Function FBExecuteQueryWithParameter(Befehl As FbCommand) As FBExecuteQueryWithParameterErgebnis
        ' Result starts as True and only an exception sets it to False. The affected row count is
        ' ignored, so an update that matches no row still reports success.
        Dim Ergebnis As New FBExecuteQueryWithParameterErgebnis With {.Result = True, .Message = ""}
        Try
            SyncLock FBSperre
                ' A command built without a connection, as in Formular_LL_FX_Click, gets the
                ' shared one. The command is not disposed here; the caller owns it.
                If IsNothing(Befehl.Connection) Then Befehl.Connection = FBVerbindung()
                Befehl.ExecuteNonQuery()
            End SyncLock
        Catch ex As Exception
            Ergebnis.Result = False
            Ergebnis.Message = ex.Message
            Protokoll.WriteErrorEntry("FBExecuteQueryWithParameter: " & ex.Message & vbNewLine & Befehl.CommandText)
        End Try
        Return Ergebnis
    End Function

    ''' <summary>First column of the first row, or Nothing when there is no row.</summary>
    Private Function FBErsterWert(SQL As String, Verbindung As FbConnection) As Object
        SyncLock FBSperre
            Using cmd = FBBefehl(SQL, Verbindung)
                Dim Wert = cmd.ExecuteScalar()
                ' ExecuteScalar already gives Nothing when there is no row. Turning DBNull into
                ' Nothing as well means callers cannot tell a NULL value from a missing row.
                If IsDBNull(Wert) Then Return Nothing
                Return Wert
            End Using
        End SyncLock
    End Function

    Public Function FBGetOneStringValue(SQL As String, Optional Vorgabe As String = "", Optional Verbindung As FbConnection = Nothing) As String
        Try
            Dim Wert = FBErsterWert(SQL, Verbindung)
            ' Vorgabe comes back in three cases: no row, a NULL value, or any error.
            Return If(IsNothing(Wert), Vorgabe, Wert.ToString)
        Catch ex As Exception
            Protokoll.WriteErrorEntry("FBGetOneStringValue: " & ex.Message & vbNewLine & SQL)
            Return Vorgabe
        End Try
    End Function

    ''' <summary>First column of the first row as Long; 0 when there is none or on error.</summary>
    Public Function FBGetIDVALUE(SQL As String, Optional Verbindung As FbConnection = Nothing) As Long
        Try
            Dim Wert = FBErsterWert(SQL, Verbindung)
            ' A value CLng cannot convert, such as a non-numeric string, is caught and gives 0.
            ' This looks the same as a real count of 0.
            Return If(IsNothing(Wert), 0L, CLng(Wert))
        Catch ex As Exception
            Protokoll.WriteErrorEntry("FBGetIDVALUE: " & ex.Message & vbNewLine & SQL)
            Return 0
        End Try
    End Function

    Public Function FBGetLongVALUE(SQL As String, Optional Verbindung As FbConnection = Nothing) As Long
        Return FBGetIDVALUE(SQL, Verbindung)
    End Function

    ''' <summary>
    ''' Count SQL for a table: an empty Abfrage counts the table, a "where ..." is appended, a
    ''' "select count(...)" runs as it is, any other select is counted row by row. Used by both
    ''' databases.
    ''' </summary>
    Friend Function ZaehlSQL(Tabelle As String, Abfrage As String) As String
        ' Trailing semicolons and blanks are removed before the checks. Example: Abfrage " where
        ' AKTIV=1; " on table T gives "select count(*) from T where AKTIV=1".
        Dim s As String = Abfrage.Trim.TrimEnd(";"c).Trim
        Dim k As String = s.ToLower
        If s = "" Then Return "select count(*) from " & Tabelle
        ' Only "where" followed by a space is recognised. Anything else that is not a select count
        ' falls through to the subquery form.
        If k.StartsWith("where ") Then Return "select count(*) from " & Tabelle & " " & s
        ' A count with group by returns one row per group, and the caller's ExecuteScalar would
        ' see only the first group's count. Such a query is therefore wrapped, which counts the
        ' groups.
        If k.StartsWith("select count(") AndAlso Not k.Contains("group by") Then Return s
        ' Example: "select NAME from T" becomes "select count(*) from (select NAME from T) x".
        Return "select count(*) from (" & s & ") x"
    End Function

    Public Function FBGetRecordcount(Tabelle As String, Optional SQL As String = "", Optional Verbindung As FbConnection = Nothing) As Long
        Return FBGetIDVALUE(ZaehlSQL(Tabelle, SQL), Verbindung)
    End Function

    Public Function FBDeleteTableContent(Tabelle As String, Optional Verbindung As FbConnection = Nothing) As Boolean
        Return FBExecuteSQLNonQuery("delete from " & Tabelle, Verbindung)
    End Function

    ''' <summary>
    ''' Fills FBDataset.Tables(Tabellenname) anew. Without SQL the whole table is read, with
    ''' Bedingung as where clause and Sortierung as order. Primary keys are taken over so that
    ''' Rows.Find works; the adapter number is not needed here.
    ''' </summary>
    Public Function FBFillDataset(Tabellenname As String, Optional Adapternummer As Integer = 0, Optional Bedingung As String = "", Optional SQL As String = "", Optional Sortierung As String = "", Optional Verbindung As FbConnection = Nothing, Optional Transaktion As FbTransaction = Nothing) As Boolean
        ' Bedingung and Sortierung are used only when SQL is empty; a given SQL runs unchanged.
        If SQL = "" Then
            SQL = "select * from " & Tabellenname
            If Bedingung <> "" Then SQL &= " where " & Bedingung
            If Sortierung <> "" Then SQL &= " order by " & Sortierung
        End If
        Try
            SyncLock FBSperre
                Using cmd = FBBefehl(SQL, Verbindung), da As New FbDataAdapter(cmd)
                    If Not IsNothing(Transaktion) Then cmd.Transaction = Transaktion
                    ' Removing the table before adding it puts the refreshed table last in Tables.
                    ' Formular_DGVFuellen relies on that when it is called without a table name.
                    If FBDataset.Tables.Contains(Tabellenname) Then FBDataset.Tables.Remove(Tabellenname)
                    Dim Tabelle = FBDataset.Tables.Add(Tabellenname)
                    ' AddWithKey copies the primary key from the schema so Rows.Find works. It
                    ' also enforces uniqueness, so a join that repeats key values raises
                    ' ConstraintException.
                    da.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    Try
                        da.Fill(Tabelle)
                    Catch ex As ConstraintException
                        ' A join may repeat key values: read again without keys.
                        Tabelle.Reset()
                        ' The second fill has no key, so Rows.Find on this table throws until a
                        ' key is set. Formular_DGVFuellen sets ID as the key when the column
                        ' exists.
                        da.MissingSchemaAction = MissingSchemaAction.Add
                        da.Fill(Tabelle)
                    End Try
                End Using
            End SyncLock
            Return True
        Catch ex As Exception
            Protokoll.WriteErrorEntry("FBFillDataset: " & ex.Message & vbNewLine & SQL)
            Return False
        End Try
    End Function

#Region "Programmparameter"

    ''' <summary>
    ''' Reads a parameter. Names ignore case (stored in capitals). STRING, BOOLEAN, INTEGER, DOUBLE
    ''' and PASSWORD live in STRINGVALUE (PASSWORD encrypted), DATE in DATEVALUE. A missing
    ''' parameter gives "", False, 0 or 01.01.1900.
    ''' </summary>
    Public Function FBGetProgrammParameter(Name As String, Typ As FBProgramParameterType, Optional Tabelle As String = "APPPARAMETER", Optional Verbindung As FbConnection = Nothing) As Object
        Dim Wert As Object = Nothing
        Try
            SyncLock FBSperre
                Using cmd = FBBefehl("select STRINGVALUE, DATEVALUE from " & Tabelle & " where PARANAME=@NAME", Verbindung)
                    ' Names are stored in capitals, so uppercasing the name makes lookups ignore
                    ' case. When several rows match, only the first is read.
                    cmd.Parameters.AddWithValue("@NAME", Name.ToUpper)
                    Using dr = cmd.ExecuteReader()
                        ' Column 1 is DATEVALUE, used only for DATE; every other type reads
                        ' STRINGVALUE.
                        If dr.Read() Then Wert = dr.GetValue(If(Typ = FBProgramParameterType.DATE, 1, 0))
                    End Using
                End Using
            End SyncLock
        Catch ex As Exception
            ' A read error is logged and then handled like a missing parameter, so the caller gets
            ' the type's default value.
            Protokoll.WriteErrorEntry("FBGetProgrammParameter " & Name & ": " & ex.Message)
        End Try
        If IsDBNull(Wert) Then Wert = Nothing
        Dim s As String = If(IsNothing(Wert), "", Wert.ToString)
        Dim d As Double
        Select Case Typ
            Case FBProgramParameterType.DATE
                Return If(IsNothing(Wert), #1/1/1900#, CDate(Wert))
            Case FBProgramParameterType.BOOLEAN
                Dim b As Boolean
                If Boolean.TryParse(s, b) Then Return b
                ' "True" or "false" parse directly. Otherwise any number other than zero counts as
                ' True: "1" gives True, while "0", "" and "abc" give False.
                Return Double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) AndAlso d <> 0
            Case FBProgramParameterType.INTEGER, FBProgramParameterType.DOUBLE
                ' The invariant culture treats a comma as a thousands separator. "2.5" reads as
                ' 2.5, but "2,5" reads as 25.
                If Not Double.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then d = 0
                ' CInt rounds half to even, so a stored 2.5 gives 2 and 3.5 gives 4.
                If Typ = FBProgramParameterType.INTEGER Then Return CInt(d)
                Return d
            Case FBProgramParameterType.PASSWORD
                If s = "" Then Return ""
                ' An empty value is returned without decryption, matching FBSetProgrammParameter,
                ' which stores "" for an empty password.
                Return Text_Entschluesseln(PasswortSchluessel, s, True)
            Case Else
                Return s
        End Select
    End Function

    ''' <summary>Writes a parameter (see FBGetProgrammParameter for the storage).</summary>
    Public Function FBSetProgrammParameter(Name As String, Typ As FBProgramParameterType, Wert As Object, Optional Tabelle As String = "APPPARAMETER", Optional Verbindung As FbConnection = Nothing) As Boolean
        Dim Spalte As String = "STRINGVALUE"
        Dim Inhalt As Object
        ' These conversions run before the Try, so a value CBool, CInt, CDbl or CDate cannot
        ' convert throws to the caller instead of returning False.
        If IsNothing(Wert) OrElse IsDBNull(Wert) Then Wert = ""
        Select Case Typ
            Case FBProgramParameterType.DATE
                Spalte = "DATEVALUE"
                ' An empty date is stored as NULL, which FBGetProgrammParameter reads back as
                ' 01.01.1900.
                Inhalt = If(Wert.ToString = "", CType(DBNull.Value, Object), CDate(Wert))
            Case FBProgramParameterType.BOOLEAN
                ' Boolean.ToString writes "True" or "False", which Boolean.TryParse in
                ' FBGetProgrammParameter reads back directly.
                Inhalt = If(Wert.ToString = "", False, CBool(Wert)).ToString
            Case FBProgramParameterType.INTEGER
                ' Numbers are written with the invariant culture because FBGetProgrammParameter
                ' parses them the same way.
                Inhalt = If(Wert.ToString = "", 0, CInt(Wert)).ToString(CultureInfo.InvariantCulture)
            Case FBProgramParameterType.DOUBLE
                Inhalt = If(Wert.ToString = "", 0, CDbl(Wert)).ToString(CultureInfo.InvariantCulture)
            Case FBProgramParameterType.PASSWORD
                Inhalt = If(Wert.ToString = "", "", Text_Verschluesseln(PasswortSchluessel, Wert.ToString, True))
            Case Else
                Inhalt = Wert.ToString
        End Select
        Try
            SyncLock FBSperre
                ' The update runs first; if it changes no row, the insert follows. False is
                ' returned only when neither statement changes a row or an error occurs. A DATE
                ' parameter inserted this way leaves STRINGVALUE NULL.
                For Each Befehlstext In {"update " & Tabelle & " set " & Spalte & "=@WERT where PARANAME=@NAME",
                                 "insert into " & Tabelle & " (PARANAME, " & Spalte & ") values (@NAME, @WERT)"}
                    Using cmd = FBBefehl(Befehlstext, Verbindung)
                        cmd.Parameters.AddWithValue("@NAME", Name.ToUpper)
                        cmd.Parameters.AddWithValue("@WERT", Inhalt)
                        If cmd.ExecuteNonQuery() > 0 Then Return True
                    End Using
                Next
            End SyncLock
        Catch ex As Exception
            Protokoll.WriteErrorEntry("FBSetProgrammParameter " & Name & ": " & ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>FBGetProgrammParameter from APPPARAMETER, kept in FBHashProgrammParameter.</summary>
    Public Function FBHashGetProgrammParameter(Name As String, Typ As FBProgramParameterType) As Object
        ' The cache key is the name only, so the type of the first call decides the cached value.
        ' A failed read caches its default too. Nothing here refreshes an entry, so a later
        ' FBSetProgrammParameter is seen only after the entry is removed.
        SyncLock FBHashProgrammParameter.SyncRoot
            If Not FBHashProgrammParameter.ContainsKey(Name) Then
                FBHashProgrammParameter(Name) = FBGetProgrammParameter(Name, Typ)
            End If
            Return FBHashProgrammParameter(Name)
        End SyncLock
    End Function

#End Region

#Region "Tabellenstruktur"

    Private Function FBZaehlt(SQL As String, Verbindung As FbConnection, ParamArray Werte() As String) As Boolean
        Try
            SyncLock FBSperre
                Using cmd = FBBefehl(SQL, Verbindung)
                    For i = 0 To Werte.Length - 1
                        ' Values are trimmed and uppercased to match names in the system tables.
                        ' The SQL trims the stored, blank-padded names in the same way.
                        cmd.Parameters.AddWithValue("@P" & i, Werte(i).Trim.ToUpper)
                    Next
                    Return CLng(cmd.ExecuteScalar()) > 0
                End Using
            End SyncLock
        Catch ex As Exception
            ' An error returns False, so a failed query reads as "does not exist".
            Protokoll.WriteErrorEntry("FBExists: " & ex.Message)
            Return False
        End Try
    End Function

    Public Function FBExistsTable(Tabelle As String, Optional Verbindung As FbConnection = Nothing) As Boolean
        Return FBZaehlt("select count(*) from RDB$RELATIONS where trim(RDB$RELATION_NAME)=@P0", Verbindung, Tabelle)
    End Function

    Public Function FBCheckIfTableExists(Tabelle As String, Optional Verbindung As FbConnection = Nothing) As Boolean
        Return FBExistsTable(Tabelle, Verbindung)
    End Function

    Public Function FBExistsField(Tabelle As String, Feld As String, Optional Verbindung As FbConnection = Nothing, Optional Grossschreibung As Boolean = True) As Boolean
        ' Table and field are both matched in RDB$RELATION_FIELDS after trimming and uppercasing.
        Return FBZaehlt("select count(*) from RDB$RELATION_FIELDS where trim(RDB$RELATION_NAME)=@P0 and trim(RDB$FIELD_NAME)=@P1", Verbindung, Tabelle, Feld)
    End Function

    Public Function FBExistsIndex(Tabelle As String, Index As String, Optional Verbindung As FbConnection = Nothing) As Boolean
        ' The index name is matched together with its table, so an index of that name on another
        ' table does not count.
        Return FBZaehlt("select count(*) from RDB$INDICES where trim(RDB$RELATION_NAME)=@P0 and trim(RDB$INDEX_NAME)=@P1", Verbindung, Tabelle, Index)
    End Function

    Public Function FBExistsTRIGGER(Tabelle As String, Trigger As String, Optional Verbindung As FbConnection = Nothing) As Boolean
        ' The trigger must belong to the given table to count.
        Return FBZaehlt("select count(*) from RDB$TRIGGERS where trim(RDB$RELATION_NAME)=@P0 and trim(RDB$TRIGGER_NAME)=@P1", Verbindung, Tabelle, Trigger)
    End Function

    ''' <summary>
    ''' Creates a table with only its key field, filled from sequence G{Praefix}_ID by trigger
    ''' T{Praefix}_BI (e.g. GSNIP_ID for prefix SNIP).
    ''' </summary>
    Public Function FBCreateTable(Tabelle As String, Praefix As String, IDFeld As String, Optional Verbindung As FbConnection = Nothing) As Boolean
        ' AndAlso stops at the first failed statement without undoing earlier ones. If the
        ' sequence already exists, the table stays without its trigger. The trigger fills the key
        ' only when it is null, so an explicit ID is kept.
        Return FBExecuteSQLNonQuery("create table " & Tabelle & " (" & IDFeld & " bigint not null primary key)", Verbindung) AndAlso
            FBExecuteSQLNonQuery("create sequence G" & Praefix & "_ID", Verbindung) AndAlso
            FBExecuteSQLNonQuery("create trigger T" & Praefix & "_BI for " & Tabelle & " active before insert position 0 as begin" &
                                 " if (new." & IDFeld & " is null) then new." & IDFeld & " = next value for G" & Praefix & "_ID; end", Verbindung)
    End Function

    Public Function FBCreateTableField(Tabelle As String, Feld As String, Typ As FBFeldtypen, NullErlaubt As Boolean, Laenge As Integer, Eindeutig As Boolean, Optional Verbindung As FbConnection = Nothing) As Boolean
        Dim Typtext As String = Typ.ToString
        If Typ = FBFeldtypen.TEXT Then Typtext = "varchar(" & Laenge & ")"
        ' Example: TEXT with Laenge 40, not nullable and unique, gives "alter table T add NAME
        ' varchar(40) not null unique". Laenge is ignored for SMALLINT and TIMESTAMP.
        Return FBExecuteSQLNonQuery("alter table " & Tabelle & " add " & Feld & " " & Typtext & If(NullErlaubt, "", " not null") & If(Eindeutig, " unique", ""), Verbindung)
    End Function

#End Region

End Module
