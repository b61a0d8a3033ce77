' Stand-in for the Jet database engine (Microsoft.Jet.OLEDB.4.0, and for 001 Oracle's OLE DB provider): the engine
' shared by OleDb.vb, DAO.vb, ADODB.vb and JRO.vb. The Data Source names a SQLite file, opened through
' Mono.Data.Sqlite; a missing Jet database is created from recdn2kh.sql beside the program. Jet SQL that SQLite lacks
' is rewritten in Rewrite. Results are read whole, so the callers can keep them open while they write.
Namespace Global.JetSqlite

    ''' <summary>An open database: one SQLite connection.</summary>
    Friend Class JetDb
        Friend Cn As Global.Mono.Data.Sqlite.SqliteConnection
        ''' <summary>Oracle's provider: double quotes enclose names, USER_TABLES and USER_TAB_COLUMNS exist.</summary>
        Friend Oracle As Boolean

        Private Const OracleViews As String =
            "CREATE TEMP VIEW IF NOT EXISTS USER_TABLES AS SELECT upper(name) AS TABLE_NAME FROM main.sqlite_master " &
            "WHERE type = 'table' AND name NOT LIKE 'sqlite!_%' ESCAPE '!';" &
            "CREATE TEMP VIEW IF NOT EXISTS USER_TAB_COLUMNS AS SELECT upper(m.name) AS TABLE_NAME, upper(c.name) AS COLUMN_NAME, " &
            "upper(trim(CASE WHEN instr(c.type, '(') > 0 THEN substr(c.type, 1, instr(c.type, '(') - 1) ELSE c.type END)) AS DATA_TYPE " &
            "FROM main.sqlite_master m JOIN pragma_table_info(m.name) c WHERE m.type = 'table'"

        Friend Shared Function Open(connectionString As String) As JetDb
            Dim db As New JetDb With {.Oracle = Part(connectionString, "PROVIDER").ToUpperInvariant().Contains("ORA")}
            Dim file As String = FindFile(Part(connectionString, "DATA SOURCE"))
            Dim create As Boolean = Not Global.System.IO.File.Exists(file)
            db.Cn = New Global.Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            db.Cn.Open()
            db.Raw("PRAGMA synchronous = OFF", Nothing)
            Dim script As String = Global.System.IO.Path.Combine(
                Global.System.IO.Path.GetDirectoryName(GetType(JetDb).Assembly.Location), "recdn2kh.sql")
            If create AndAlso Not db.Oracle AndAlso Global.System.IO.File.Exists(script) Then
                db.Raw(Global.System.IO.File.ReadAllText(script), Nothing)
            End If
            If db.Oracle Then db.Raw(OracleViews, Nothing)
            Return db
        End Function

        ''' <summary>A value of a connection string, without quotes; "" when absent.</summary>
        Private Shared Function Part(connectionString As String, key As String) As String
            For Each item As String In connectionString.Split(";"c)
                Dim eq As Integer = item.IndexOf("="c)
                If eq > 0 AndAlso item.Substring(0, eq).Trim().ToUpperInvariant() = key Then Return item.Substring(eq + 1).Trim().Trim(""""c)
            Next
            Return ""
        End Function

        ''' <summary>
        ''' \drs\win3\RECDN2KH.MDB, c:\drs\win3\recdn2kh.mdb and "\drs\WIN3\RECDN2KH.MDB" name the same file: the
        ''' drive is dropped and each part of the path takes the spelling of an existing entry, matched ignoring case.
        ''' </summary>
        Private Shared Function FindFile(source As String) As String
            If source.Length > 1 AndAlso source(1) = ":"c Then source = source.Substring(2)
            Dim found As String = "/"
            For Each part As String In Global.System.IO.Path.GetFullPath(source.Replace("\"c, "/"c)).Split("/"c)
                If part = "" Then Continue For
                Dim name As String = part
                If Global.System.IO.Directory.Exists(found) Then
                    For Each entry As String In Global.System.IO.Directory.GetFileSystemEntries(found)
                        Dim entryName As String = Global.System.IO.Path.GetFileName(entry)
                        If entryName = part Then name = entryName : Exit For
                        If String.Equals(entryName, part, StringComparison.OrdinalIgnoreCase) Then name = entryName
                    Next
                End If
                found = Global.System.IO.Path.Combine(found, name)
            Next
            Return found
        End Function

        ''' <summary>JRO's CompactDatabase: a compacted copy in the new file that the other connection string names.</summary>
        Friend Sub Compact(destinationConnection As String)
            Raw("VACUUM INTO ?", New Object() {FindFile(Part(destinationConnection, "DATA SOURCE"))})
        End Sub

        Friend Sub Close()
            Cn.Close()
            Cn.Dispose()
        End Sub

        ''' <summary>The one place where Jet SQL becomes SQLite SQL.</summary>
        Private Function Rewrite(sql As String) As String
            ' Jet: "text" is a string literal
            If Not Oracle Then sql = SingleQuoted(sql)
            ' DELETE * FROM t, DELETE t.* FROM t
            sql = Global.System.Text.RegularExpressions.Regex.Replace(sql, "^\s*DELETE\s+(\S+\.)?\*\s+FROM\b", "DELETE FROM",
                Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' CREATE TABLE t without columns: a placeholder column until the first ALTER TABLE t ADD (see Execute)
            sql = Global.System.Text.RegularExpressions.Regex.Replace(sql, "^\s*CREATE\s+TABLE\s+(\S+?)\s*;?\s*$",
                "CREATE TABLE $1 (jet_nocolumns)", Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' ALTER TABLE t ADD CONSTRAINT k PRIMARY KEY (c)
            Return Global.System.Text.RegularExpressions.Regex.Replace(sql,
                "^\s*ALTER\s+TABLE\s+(\S+)\s+ADD\s+CONSTRAINT\s+(\S+)\s+PRIMARY\s+KEY\b", "CREATE UNIQUE INDEX $2 ON $1",
                Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function

        ''' <summary>Turns each "text" into 'text', leaving 'strings' and [names] as they are.</summary>
        Private Shared Function SingleQuoted(sql As String) As String
            Dim sb As New Global.System.Text.StringBuilder()
            Dim i As Integer = 0
            While i < sql.Length
                Dim close As Char = If(sql(i) = "["c, "]"c, sql(i))
                If close <> "'"c AndAlso close <> "]"c AndAlso close <> """"c Then sb.Append(close) : i += 1 : Continue While
                Dim j As Integer = i + 1
                While j < sql.Length AndAlso Not (sql(j) = close AndAlso (close = "]"c OrElse j + 1 = sql.Length OrElse sql(j + 1) <> close))
                    j += If(sql(j) = close, 2, 1)
                End While
                Dim text As String = sql.Substring(i, Math.Min(j + 1, sql.Length) - i)
                If close = """"c Then text = "'" & text.Substring(1, text.Length - 2).Replace("""""", """").Replace("'", "''") & "'"
                sb.Append(text)
                i = j + 1
            End While
            Return sb.ToString()
        End Function

        Private Function Command(sql As String, values As IList) As Global.Mono.Data.Sqlite.SqliteCommand
            Dim cmd As Global.Mono.Data.Sqlite.SqliteCommand = Cn.CreateCommand()
            cmd.CommandText = sql
            If values IsNot Nothing Then
                For Each value As Object In values
                    cmd.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter() With {.Value = If(value, DBNull.Value)})
                Next
            End If
            Return cmd
        End Function

        Private Function Raw(sql As String, values As IList) As Integer
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = Command(sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Runs Jet SQL with its ? parameters in order.</summary>
        Friend Function Execute(sql As String, values As IList) As Integer
            sql = Rewrite(sql)
            Dim n As Integer = Raw(sql, values)
            Dim m As Global.System.Text.RegularExpressions.Match = Global.System.Text.RegularExpressions.Regex.Match(sql,
                "^\s*ALTER\s+TABLE\s+(\S+)\s+ADD\s", Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If m.Success Then
                Dim table As String = m.Groups(1).Value.Trim("["c, "]"c, """"c)
                If Query("SELECT 1 FROM pragma_table_info(?) WHERE name = 'jet_nocolumns'", New Object() {table}, False).Rows.Count > 0 Then
                    ' SQLite refuses the drop while a view made on an earlier table of this name names columns not
                    ' added yet (Jet doesn't check views); the next ADD tries again.
                    Try
                        Raw("ALTER TABLE [" & table & "] DROP COLUMN jet_nocolumns", Nothing)
                    Catch ex As Global.Mono.Data.Sqlite.SqliteException
                    End Try
                End If
            End If
            Return n
        End Function

        ''' <summary>
        ''' Reads a result whole. With rowIds, a SELECT from one table also reads each row's rowid, which the
        ''' updatable recordsets and the command builder use to find the row again.
        ''' </summary>
        Friend Function Query(sql As String, values As IList, rowIds As Boolean) As JetResult
            sql = Rewrite(sql)
            Dim r As New JetResult()
            If rowIds AndAlso Not Global.System.Text.RegularExpressions.Regex.IsMatch(sql,
                    "^\s*SELECT\s+DISTINCT\b|\bGROUP\s+BY\b|\bJOIN\b|\bUNION\b", Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                Dim m As Global.System.Text.RegularExpressions.Match = Global.System.Text.RegularExpressions.Regex.Match(sql,
                    "^\s*SELECT\s.*?\bFROM\s+(\[[^\]]+\]|[^\s;,()]+)\s*(;|\bWHERE\b|\bORDER\b|$)",
                    Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase Or Global.System.Text.RegularExpressions.RegexOptions.Singleline)
                Dim table As String = m.Groups(1).Value.Trim("["c, "]"c)
                If m.Success AndAlso Query("SELECT 1 FROM sqlite_master WHERE type = 'table' AND name = ? COLLATE NOCASE",
                                           New Object() {table}, False).Rows.Count > 0 Then
                    r.Table = table
                    sql = sql.Insert(sql.IndexOf("SELECT", StringComparison.OrdinalIgnoreCase) + 6, " _rowid_,")
                End If
            End If
            Dim first As Integer = If(r.Table Is Nothing, 0, 1)
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = Command(sql, values)
                Using rd As Global.Mono.Data.Sqlite.SqliteDataReader = cmd.ExecuteReader()
                    For i As Integer = first To rd.FieldCount - 1
                        r.Names.Add(rd.GetName(i))
                        r.Types.Add(JetType(rd.GetDataTypeName(i)))
                    Next
                    While rd.Read()
                        Dim row(r.Names.Count - 1) As Object
                        For i As Integer = 0 To row.Length - 1
                            row(i) = r.ToJet(rd.GetValue(i + first), i)
                        Next
                        r.Rows.Add(row)
                        If first = 1 Then r.RowIds.Add(rd.GetInt64(0))
                    End While
                End Using
            End Using
            Return r
        End Function

        ''' <summary>The .NET type that Jet gives a column of this declared type.</summary>
        Private Shared Function JetType(declared As String) As Type
            Dim t As String = If(declared, "").ToUpperInvariant()
            If t.Contains("CHAR") OrElse t.Contains("TEXT") Then Return GetType(String)
            If t.Contains("INT") OrElse t = "LONG" OrElse t = "COUNTER" Then Return GetType(Integer)
            If t = "SHORT" Then Return GetType(Short)
            If t.Contains("FLOA") OrElse t.Contains("DOUB") OrElse t = "REAL" Then Return GetType(Double)
            If t.Contains("DATE") Then Return GetType(Date)
            Return GetType(Object)
        End Function

        ''' <summary>Writes one row of a table; returns its rowid.</summary>
        Friend Function Insert(table As String, names As IList(Of String), values As IList) As Long
            Dim marks As New List(Of String)
            For Each name As String In names
                marks.Add("?")
            Next
            Raw("INSERT INTO [" & table & "] ([" & String.Join("], [", names) & "]) VALUES (" & String.Join(", ", marks) & ")", values)
            Return CLng(Query("SELECT last_insert_rowid()", Nothing, False).Rows(0)(0))
        End Function

        Friend Sub Update(table As String, rowId As Long, names As IList(Of String), values As IList)
            Dim sets As New List(Of String)
            For Each name As String In names
                sets.Add("[" & name & "] = ?")
            Next
            Dim all As New List(Of Object)
            For Each value As Object In values
                all.Add(value)
            Next
            all.Add(rowId)
            Raw("UPDATE [" & table & "] SET " & String.Join(", ", sets) & " WHERE _rowid_ = ?", all)
        End Sub

        Friend Sub Delete(table As String, rowId As Long)
            Raw("DELETE FROM [" & table & "] WHERE _rowid_ = ?", New Object() {rowId})
        End Sub
    End Class

    ''' <summary>A result read whole: names, Jet types, rows and, for one table, the rowid of each row.</summary>
    Friend Class JetResult
        Friend Names As New List(Of String)
        Friend Types As New List(Of Type)
        Friend Rows As New List(Of Object())
        Friend RowIds As New List(Of Long)
        ''' <summary>The table that the rows come from, when the rows can be written back.</summary>
        Friend Table As String

        ''' <summary>Column lookup ignoring case and character width, as .NET's readers do; -1 when absent.</summary>
        Friend Function Ordinal(name As String) As Integer
            Dim i As Integer = Names.IndexOf(name)
            If i >= 0 Then Return i
            Dim key As String = name.Normalize(Global.System.Text.NormalizationForm.FormKC).ToUpperInvariant()
            For i = 0 To Names.Count - 1
                If Names(i).Normalize(Global.System.Text.NormalizationForm.FormKC).ToUpperInvariant() = key Then Return i
            Next
            Return -1
        End Function

        ''' <summary>A value as Jet holds it in column i (text into a number column is converted, as Jet does).</summary>
        Friend Function ToJet(value As Object, i As Integer) As Object
            If value Is Nothing OrElse value Is DBNull.Value Then Return DBNull.Value
            If Types(i) Is GetType(Object) Then
                If TypeOf value Is Long AndAlso CLng(value) >= Integer.MinValue AndAlso CLng(value) <= Integer.MaxValue Then Return CInt(value)
                Return value
            End If
            If value.GetType() Is Types(i) Then Return value
            Return Convert.ChangeType(value, Types(i))
        End Function

        ''' <summary>
        ''' The row numbers in the order of a recordset's Sort ("a ASC, b DESC"): Null first, equal rows keeping
        ''' their order.
        ''' </summary>
        Friend Function SortedRows(rows As List(Of Integer), sort As String) As List(Of Integer)
            Dim keys As New List(Of KeyValuePair(Of Integer, Boolean))
            For Each part As String In If(sort, "").Split(","c)
                Dim words As String() = part.Trim().Split(" "c)
                If words(0) <> "" Then keys.Add(New KeyValuePair(Of Integer, Boolean)(Ordinal(words(0)), words(words.Length - 1).ToUpperInvariant() = "DESC"))
            Next
            Dim sorted As New List(Of Integer)(rows)
            sorted.Sort(Function(a, b)
                            For Each key As KeyValuePair(Of Integer, Boolean) In keys
                                Dim x As Object = Me.Rows(a)(key.Key), y As Object = Me.Rows(b)(key.Key)
                                Dim c As Integer = If(x Is DBNull.Value, If(y Is DBNull.Value, 0, -1), If(y Is DBNull.Value, 1, Comparer.Default.Compare(x, y)))
                                If c <> 0 Then Return If(key.Value, -c, c)
                            Next
                            Return a.CompareTo(b)
                        End Function)
            Return sorted
        End Function

        ''' <summary>Loads the rows into a DataTable (adding missing columns), noting each row's rowid.</summary>
        Friend Function Load(dt As DataTable, ids As Dictionary(Of DataRow, Long)) As Integer
            Dim map(Names.Count - 1) As Integer
            For i As Integer = 0 To Names.Count - 1
                If Not dt.Columns.Contains(Names(i)) Then dt.Columns.Add(Names(i), Types(i))
                map(i) = dt.Columns.IndexOf(Names(i))
            Next
            dt.BeginLoadData()
            For r As Integer = 0 To Rows.Count - 1
                Dim values(dt.Columns.Count - 1) As Object
                For i As Integer = 0 To Names.Count - 1
                    values(map(i)) = Rows(r)(i)
                Next
                Dim row As DataRow = dt.LoadDataRow(values, True)
                If Table IsNot Nothing Then ids(row) = RowIds(r)
            Next
            dt.EndLoadData()
            Return Rows.Count
        End Function
    End Class

End Namespace
