' A stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0): an .mdb file here is an SQLite file
' (served package SQLitePCLRaw). Its database password is kept in the table MSysPassword (plain, no
' encryption) and checked on Open. Runs the translated statements (JetSql) and returns typed DataTables.
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports SQLitePCL

Namespace Global.System.Data.OleDb

    ''' <summary>One open .mdb (SQLite) file</summary>
    Friend NotInheritable Class JetStore
        Implements IDisposable

        Friend Const DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss"
        Friend Const PASSWORD_TABLE As String = "MSysPassword"
        ''' <summary>NativeError values of Jet's errors that the program tests (DatabaseOperateJet)</summary>
        Friend Const NATIVE_LOCKED As Integer = -544083682
        Friend Const NATIVE_BROKEN As Integer = -67306500
        Friend Const NATIVE_UNIQUE As Integer = -105121349

        Private mDb As sqlite3
        Private mTextColumns As HashSet(Of String)

        Shared Sub New()
            raw.SetProvider(New SQLite3Provider_e_sqlite3())
        End Sub

        ''' <summary>Opens an existing file (Jet creates none on Open).</summary>
        Friend Sub New(path As String)
            Dim file As String = MapPath(path)
            If Not IO.File.Exists(file) Then Throw Fail("ファイル '" & path & "' が見つかりません。", -1)
            Check(raw.sqlite3_open_v2(file, mDb, raw.SQLITE_OPEN_READWRITE, Nothing))
            raw.sqlite3_busy_timeout(mDb, 3000)
            AddFunction("J_LEFT", 2, Function(a) If(a(0) Is Nothing, Nothing, Strings.Left(ToText(a(0)), CInt(a(1)))))
            AddFunction("J_RIGHT", 2, Function(a) If(a(0) Is Nothing, Nothing, Strings.Right(ToText(a(0)), CInt(a(1)))))
            ' Jet's CINT returns a 16-bit Integer and overflows above 32767 or below -32768. VB's
            ' CInt here is 32-bit, so CINT(40000) gives 40000 in this stub, where Jet raises an
            ' overflow error.
            AddFunction("J_CINT", 1, Function(a) CLng(CInt(NotNull(a(0)))))
            AddFunction("J_CSTR", 1, Function(a) If(IsStoredDate(a(0)), CStr(ParseStored(CStr(a(0)))), ToText(NotNull(a(0)))))
            AddFunction("J_FORMAT", 2, AddressOf FormatValue)
            AddFunction("J_STRCONV", 2, Function(a) If(a(0) Is Nothing, Nothing, Strings.StrConv(ToText(a(0)), CType(CInt(a(1)), VbStrConv))))
        End Sub

        ''' <summary>Makes a new, empty .mdb with the given database password (the program only copies files; the shipped ones are made with this).</summary>
        Friend Shared Sub CreateDatabase(path As String, password As String)
            Dim db As sqlite3 = Nothing
            raw.sqlite3_open(MapPath(path), db)
            Try
                Dim stmt As sqlite3_stmt = Nothing
                raw.sqlite3_exec(db, "CREATE TABLE " & PASSWORD_TABLE & " (Pwd NVARCHAR(20))")
                raw.sqlite3_prepare_v2(db, "INSERT INTO " & PASSWORD_TABLE & " VALUES (?)", stmt)
                raw.sqlite3_bind_text(stmt, 1, If(password, ""))
                raw.sqlite3_step(stmt)
                raw.sqlite3_finalize(stmt)
            Finally
                raw.sqlite3_close_v2(db)
            End Try
        End Sub

        ''' <summary>A Windows path (C:\dir\a.mdb, dir\a.mdb) as a path here: / for \, no drive, names matched without case.</summary>
        Friend Shared Function MapPath(path As String) As String
            ' Dropping the drive letter sends C:\data\a.mdb and D:\data\a.mdb to the same path,
            ' /data/a.mdb, while Windows and Jet keep them apart.
            Dim p As String = Regex.Replace(path.Trim().Replace("\"c, "/"c), "^[A-Za-z]:", "")
            If IO.File.Exists(p) OrElse Directory.Exists(p) Then Return p
            Dim parts As String() = p.Split("/"c)
            Dim found As String = If(p.StartsWith("/"), "/", ".")
            For Each part In parts.Where(Function(s) s.Length > 0)
                Dim exact As String = IO.Path.Combine(found, part)
                If Not Directory.Exists(found) Then Return p
                found = If(Directory.EnumerateFileSystemEntries(found).FirstOrDefault(Function(e) String.Equals(IO.Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase)), exact)
            Next
            Return found
        End Function

        ''' <summary>The database password stored in the file ("" for none)</summary>
        Friend Function Password(Optional schema As String = "main") As String
            If Run("SELECT 1 FROM " & schema & ".sqlite_master WHERE name = '" & PASSWORD_TABLE & "'").Rows.Count = 0 Then Return ""
            Dim t As DataTable = Run("SELECT Pwd FROM " & schema & "." & PASSWORD_TABLE)
            Return If(t.Rows.Count = 0, "", t.Rows(0)(0).ToString())
        End Function

        Friend Sub Exec(sql As String)
            Check(raw.sqlite3_exec(mDb, sql))
        End Sub

        ''' <summary>Runs one Jet statement with the ? values; returns the rows (empty table for none) and the rows changed.</summary>
        Friend Function Execute(jet As String, values As IList(Of Object), ByRef affected As Integer) As DataTable
            Dim q As JetSql = JetSql.Translate(jet, Me)
            If q.AlterColumn IsNot Nothing Then
                AlterColumn(q.AlterColumn(0), q.AlterColumn(1), q.AlterColumn(2))
                Return New DataTable
            End If
            Try
                For Each a In q.Attach
                    If Not IO.File.Exists(MapPath(a(1))) Then Throw Fail("ファイル '" & a(1) & "' が見つかりません。", -1)
                    Run("ATTACH DATABASE ?1 AS " & a(0), {MapPath(a(1))})
                    If Password(a(0)) <> a(2) Then Throw Fail("パスワードが正しくありません。(" & a(1) & ")", -1)
                Next
                For Each o In q.OdbcSources
                    LoadServerTable(o(0), o(1), o(2))
                Next
                For Each v In q.TempViews
                    Exec(v)
                Next
                Dim before As Integer = raw.sqlite3_total_changes(mDb)
                Dim table As DataTable = Run(q.Sql, values, True)
                affected = raw.sqlite3_total_changes(mDb) - before
                If q.OdbcTarget IsNot Nothing Then
                    affected = InsertServerRows(q.OdbcTarget(0), q.OdbcTarget(1), table)
                    table = New DataTable
                End If
                If Regex.IsMatch(jet, "^\s*(CREATE|DROP|ALTER)\b", RegexOptions.IgnoreCase) Then mTextColumns = Nothing
                Return table
            Finally
                For Each o In q.OdbcSources
                    raw.sqlite3_exec(mDb, "DROP TABLE IF EXISTS temp." & o(0))
                Next
                For Each a In q.Attach
                    raw.sqlite3_exec(mDb, "DETACH DATABASE " & a(0))
                Next
            End Try
        End Function

        ''' <summary>Prepares, binds ?1…?n, steps and reads the rows into a DataTable typed by the declared column types.</summary>
        Private Function Run(sql As String, Optional values As IList(Of Object) = Nothing, Optional withKey As Boolean = False) As DataTable
            Dim stmt As sqlite3_stmt = Nothing
            Check(raw.sqlite3_prepare_v2(mDb, sql, stmt))
            Try
                Dim count As Integer = raw.sqlite3_bind_parameter_count(stmt)
                If count > If(values Is Nothing, 0, values.Count) Then Throw Fail("1 つ以上の必要なパラメータに値が設定されていません。", -1)
                For i As Integer = 1 To count
                    Bind(stmt, i, values(i - 1))
                Next
                Dim columns As Integer = raw.sqlite3_column_count(stmt)
                Dim rows As New List(Of Object())
                Dim rc As Integer = raw.sqlite3_step(stmt)
                Do While rc = raw.SQLITE_ROW
                    Dim row(columns - 1) As Object
                    For c As Integer = 0 To columns - 1
                        row(c) = ColumnValue(stmt, c)
                    Next
                    rows.Add(row)
                    rc = raw.sqlite3_step(stmt)
                Loop
                Check(rc)
                Return ToTable(stmt, columns, rows, withKey)
            Finally
                raw.sqlite3_finalize(stmt)
            End Try
        End Function

        ''' <summary>Columns named as Jet names them (an unnamed expression is Expr1000, Expr1001 …), typed by their declared type, else by their values.</summary>
        Private Function ToTable(stmt As sqlite3_stmt, columns As Integer, rows As List(Of Object()), withKey As Boolean) As DataTable
            Dim table As New DataTable
            Dim tables As New HashSet(Of String)
            Dim renamed As Boolean = False
            For c As Integer = 0 To columns - 1
                Dim name As String = raw.sqlite3_column_name(stmt, c).utf8_to_string()
                Dim origin As String = raw.sqlite3_column_table_name(stmt, c).utf8_to_string()
                Dim declared As String = raw.sqlite3_column_decltype(stmt, c).utf8_to_string()
                tables.Add(If(origin, ""))
                ' A bare literal column such as SELECT 1 keeps its text "1" as its name, because
                ' digits match \w; Jet names it Expr1000. The Expr number comes from the column's
                ' position, so an unnamed expression in the third column gets Expr1002.
                If declared Is Nothing AndAlso Not Regex.IsMatch(name, "^\w+$") Then name = "Expr1" & c.ToString("000")
                If table.Columns.Contains(name) AndAlso origin IsNot Nothing Then name = origin & "." & name
                Do While table.Columns.Contains(name)
                    name &= "_"
                Loop
                renamed = renamed OrElse name <> raw.sqlite3_column_name(stmt, c).utf8_to_string()
                Dim col As Integer = c
                Dim values As List(Of Object) = rows.Select(Function(r) r(col)).Where(Function(v) v IsNot Nothing).ToList()
                table.Columns.Add(name, If(ClrType(declared), Infer(values)))
            Next
            ' one base table: the adapter and OleDbCommandBuilder see its name and primary key
            If withKey AndAlso tables.Count = 1 AndAlso tables.First() <> "" AndAlso Not renamed Then
                table.TableName = tables.First()
                Dim keys As DataTable = Run("SELECT name FROM pragma_table_info(?1) WHERE pk > 0 ORDER BY pk", {table.TableName})
                Dim key As DataColumn() = keys.Rows.Cast(Of DataRow)().Select(Function(r) table.Columns(CStr(r(0)))).ToArray()
                If key.Length > 0 AndAlso Not key.Contains(Nothing) Then table.PrimaryKey = key
            End If
            table.BeginLoadData()
            For Each row In rows
                table.LoadDataRow(row.Select(Function(v, c) ToClr(v, table.Columns(c).DataType)).ToArray(), True)
            Next
            table.EndLoadData()
            Return table
        End Function

        ''' <summary>The .NET type of a declared column type (JetSql.MapType's names; Jet and ANSI names too)</summary>
        Friend Shared Function ClrType(declared As String) As Type
            If declared Is Nothing Then Return Nothing
            Dim name As String = Regex.Match(declared, "^\w+").Value
            Select Case If(JetSql.MapType(name), name.ToUpperInvariant())
                Case "NVARCHAR", "NTEXT" : Return GetType(String)
                Case "TINYINT" : Return GetType(Byte)
                Case "SMALLINT" : Return GetType(Short)
                Case "INT" : Return GetType(Integer)
                Case "BIGINT" : Return GetType(Long)
                Case "DATETIME" : Return GetType(Date)
                Case "FLOAT" : Return GetType(Double)
                Case "BIT" : Return GetType(Boolean)
            End Select
            Return Nothing
        End Function

        Private Shared Function Infer(values As List(Of Object)) As Type
            If values.Count > 0 AndAlso values.All(Function(v) TypeOf v Is Long) Then
                Return If(values.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), GetType(Integer), GetType(Double))
            End If
            If values.Count > 0 AndAlso values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then Return GetType(Double)
            If values.Count > 0 AndAlso values.All(AddressOf IsStoredDate) Then Return GetType(Date)
            If values.Any(Function(v) TypeOf v Is Byte()) Then Return GetType(Byte())
            Return GetType(String)
        End Function

        Private Shared Function ToClr(v As Object, type As Type) As Object
            If v Is Nothing Then Return DBNull.Value
            Try
                If type Is GetType(Date) Then Return If(TypeOf v Is String, ParseStored(CStr(v)), Date.FromOADate(CDbl(v)))
                If type Is GetType(Boolean) Then Return CDbl(v) <> 0
                If type Is GetType(String) Then Return ToText(v)
                If type Is GetType(Byte()) Then Return v
                Return Convert.ChangeType(v, type, CultureInfo.InvariantCulture)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Throw Fail("データ型が一致しません。(" & ToText(v) & ")", -1)
            End Try
        End Function

        Private Shared Function IsStoredDate(v As Object) As Boolean
            Return TypeOf v Is String AndAlso Regex.IsMatch(CStr(v), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$")
        End Function

        Private Shared Function ParseStored(text As String) As Date
            Dim d As Date
            If Date.TryParseExact(text, DATE_FORMAT, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Return Date.Parse(text, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function ColumnValue(stmt As sqlite3_stmt, c As Integer) As Object
            Select Case raw.sqlite3_column_type(stmt, c)
                Case raw.SQLITE_INTEGER : Return raw.sqlite3_column_int64(stmt, c)
                Case raw.SQLITE_FLOAT : Return raw.sqlite3_column_double(stmt, c)
                Case raw.SQLITE_TEXT : Return raw.sqlite3_column_text(stmt, c).utf8_to_string()
                Case raw.SQLITE_BLOB : Return raw.sqlite3_column_blob(stmt, c).ToArray()
            End Select
            Return Nothing
        End Function

        ''' <summary>Binds a value as Jet stores it: True is -1, date-times as DATE_FORMAT text.</summary>
        Private Shared Sub Bind(stmt As sqlite3_stmt, i As Integer, value As Object)
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                raw.sqlite3_bind_null(stmt, i)
            ElseIf TypeOf value Is Boolean Then
                raw.sqlite3_bind_int64(stmt, i, If(CBool(value), -1, 0))
            ElseIf TypeOf value Is [Enum] OrElse TypeOf value Is Long OrElse TypeOf value Is Integer OrElse TypeOf value Is Short OrElse TypeOf value Is Byte Then
                raw.sqlite3_bind_int64(stmt, i, Convert.ToInt64(value))
            ElseIf TypeOf value Is Double OrElse TypeOf value Is Single OrElse TypeOf value Is Decimal Then
                raw.sqlite3_bind_double(stmt, i, Convert.ToDouble(value))
            ElseIf TypeOf value Is Date Then
                raw.sqlite3_bind_text(stmt, i, CDate(value).ToString(DATE_FORMAT, CultureInfo.InvariantCulture))
            ElseIf TypeOf value Is Byte() Then
                raw.sqlite3_bind_blob(stmt, i, CType(value, Byte()))
            Else
                raw.sqlite3_bind_text(stmt, i, ToText(value))
            End If
        End Sub

        Private Shared Function ToText(v As Object) As String
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function NotNull(v As Object) As Object
            If v Is Nothing Then Throw New InvalidOperationException("Null の使い方が不正です。")
            Return v
        End Function

        ''' <summary>Format(value, "YYYYMMDD") as Jet's Format: date parts in either case (n for minutes)</summary>
        Private Shared Function FormatValue(a As Object()) As Object
            If a(0) Is Nothing Then Return Nothing
            If IsStoredDate(a(0)) Then
                ' Every m becomes month and every n becomes minute, so "hh:mm" gives hour and
                ' month here, where Jet reads an m that follows h as minutes. Lowercasing also
                ' turns "HH" into .NET's 12-hour "hh", so 15:00 formats as 03, while Jet's hh
                ' counts 24 hours.
                Dim pattern As String = Regex.Replace(ToText(a(1)).ToLowerInvariant(), "m+|n+", Function(m) If(m.Value.StartsWith("m"), m.Value.ToUpperInvariant(), New String("m"c, m.Value.Length)))
                Return ParseStored(CStr(a(0))).ToString(pattern, CultureInfo.InvariantCulture)
            End If
            Return Strings.Format(If(TypeOf a(0) Is String, a(0), CDbl(a(0))), ToText(a(1)))
        End Function

        ''' <summary>Registers an SQL function; f maps the arguments (Nothing, Long, Double, String, Byte()) to its value.</summary>
        Private Sub AddFunction(name As String, count As Integer, f As Func(Of Object(), Object))
            raw.sqlite3_create_function(mDb, name, count, Nothing,
                Sub(ctx As sqlite3_context, user As Object, args As sqlite3_value())
                    Try
                        Dim v As Object = f(args.Select(AddressOf ArgumentValue).ToArray())
                        If v Is Nothing Then
                            raw.sqlite3_result_null(ctx)
                        ElseIf TypeOf v Is Long Then
                            raw.sqlite3_result_int64(ctx, CLng(v))
                        Else
                            raw.sqlite3_result_text(ctx, CStr(v))
                        End If
                    Catch ex As Exception
                        raw.sqlite3_result_error(ctx, ex.Message)
                    End Try
                End Sub)
        End Sub

        Private Shared Function ArgumentValue(v As sqlite3_value) As Object
            Select Case raw.sqlite3_value_type(v)
                Case raw.SQLITE_INTEGER : Return raw.sqlite3_value_int64(v)
                Case raw.SQLITE_FLOAT : Return raw.sqlite3_value_double(v)
                Case raw.SQLITE_TEXT : Return raw.sqlite3_value_text(v).utf8_to_string()
                Case raw.SQLITE_BLOB : Return raw.sqlite3_value_blob(v).ToArray()
            End Select
            Return Nothing
        End Function

        ''' <summary>Names of the text columns of all tables (for Jet's + on text)</summary>
        Friend Function IsTextColumn(name As String) As Boolean
            If mTextColumns Is Nothing Then
                ' Column names are pooled over all tables, so a name that is text in any table
                ' counts as text. A + next to a numeric column that shares its name with another
                ' table's text column therefore joins strings here, where Jet adds by that
                ' column's own type.
                Dim t As DataTable = Run("SELECT p.name, p.type FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table'")
                mTextColumns = New HashSet(Of String)(t.Rows.Cast(Of DataRow)().Where(Function(r) ClrType(CStr(r(1))) Is GetType(String)).Select(Function(r) CStr(r(0))), StringComparer.OrdinalIgnoreCase)
            End If
            Return mTextColumns.Contains(name)
        End Function

        ''' <summary>Whether the file holds a table or view (a saved query) of that name</summary>
        Friend Function HasObject(name As String) As Boolean
            Return Run("SELECT 1 FROM sqlite_master WHERE type IN ('table','view') AND name = ?1 COLLATE NOCASE", {name}).Rows.Count > 0
        End Function

        ''' <summary>For a view SELECT * FROM base [WHERE cond]: {base, cond}, so writes through it reach the base table as in Jet</summary>
        Friend Function ViewBase(name As String) As String()
            Dim t As DataTable = Run("SELECT sql FROM sqlite_master WHERE type = 'view' AND name = ?1 COLLATE NOCASE", {name})
            If t.Rows.Count = 0 Then Return Nothing
            ' Only a view whose SQL is exactly SELECT * FROM one table, with an optional WHERE, is
            ' matched. Writes to any other view reach SQLite unchanged, and SQLite views are
            ' read-only without INSTEAD OF triggers, while Jet can update through column-listed
            ' and joined queries.
            Dim m As Match = Regex.Match(CStr(t.Rows(0)(0)), "^CREATE\s+VIEW\s+(?:""[^""]*""|\S+)\s+AS\s+SELECT\s+\*\s+FROM\s+(""[^""]*""|\S+)\s*(?:WHERE\s+(.*))?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return Nothing
            Return {m.Groups(1).Value, If(m.Groups(2).Success, m.Groups(2).Value, Nothing)}
        End Function

        ''' <summary>The file's tables ("TABLE", "SYSTEM TABLE" for MSys…) and views ("VIEW"), as Jet lists them</summary>
        Friend Function Objects() As DataTable
            Return Run("SELECT name, CASE WHEN type = 'view' THEN 'VIEW' WHEN name LIKE 'MSys%' THEN 'SYSTEM TABLE' ELSE 'TABLE' END, sql FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' ORDER BY name")
        End Function

        ''' <summary>The file's indexes: table, index, column (the primary keys are part of their tables here)</summary>
        Friend Function Indexes() As DataTable
            Return Run("SELECT m.tbl_name, m.name, i.name FROM sqlite_master m JOIN pragma_index_info(m.name) i WHERE m.type = 'index' AND m.sql IS NOT NULL")
        End Function

        ''' <summary>ALTER TABLE t ALTER COLUMN c def: rewrites the column in the table's definition (SQLite's writable_schema steps)</summary>
        Private Sub AlterColumn(table As String, column As String, definition As String)
            Dim t As DataTable = Run("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = ?1 COLLATE NOCASE", {table})
            If t.Rows.Count = 0 Then Throw Fail("テーブル '" & table & "' が見つかりません。", -1)
            Dim tokens As List(Of String) = JetSql.Tokenize(CStr(t.Rows(0)(0)))
            Dim depth As Integer = 0
            For k As Integer = 0 To tokens.Count - 1
                If tokens(k) = ")" Then depth -= 1
                If depth = 1 AndAlso (tokens(k - 1) = "(" OrElse tokens(k - 1) = ",") AndAlso String.Equals(JetSql.Unquote(tokens(k)), column, StringComparison.OrdinalIgnoreCase) Then
                    Dim e As Integer = k
                    Dim inner As Integer = 0
                    Do Until inner = 0 AndAlso (tokens(e) = "," OrElse tokens(e) = ")") AndAlso e > k
                        If tokens(e) = "(" Then inner += 1
                        If tokens(e) = ")" Then inner -= 1
                        e += 1
                    Loop
                    ' Only the stored CREATE TABLE text changes, and the rows keep their values as
                    ' they were stored. Jet's ALTER COLUMN converts the existing data to the new
                    ' type and fails on values that do not fit.
                    tokens.RemoveRange(k, e - k)
                    tokens.Insert(k, JetSql.Quote(column) & " " & definition)
                    Dim version As Long = CLng(Run("PRAGMA schema_version").Rows(0)(0))
                    Exec("SAVEPOINT alter_column")
                    Exec("PRAGMA writable_schema=ON")
                    Run("UPDATE sqlite_master SET sql = ?1 WHERE type = 'table' AND name = ?2 COLLATE NOCASE", {String.Join(" ", tokens), table})
                    Exec("PRAGMA schema_version=" & (version + 1))
                    Exec("PRAGMA writable_schema=OFF")
                    Exec("RELEASE alter_column")
                    mTextColumns = Nothing
                    Exit Sub
                End If
                If tokens(k) = "(" Then depth += 1
            Next
            Throw Fail("フィールド '" & column & "' が見つかりません。", -1)
        End Sub

        ''' <summary>[ODBC;…].table as a source: the server's rows (read through SqlClient) in a temp table</summary>
        Private Sub LoadServerTable(name As String, connection As String, table As String)
            Using con As New SqlClient.SqlConnection(connection), cmd As New SqlClient.SqlCommand("SELECT * FROM [" & table & "]", con)
                con.Open()
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    Dim types As New Dictionary(Of Type, String) From {{GetType(String), "NVARCHAR"}, {GetType(Byte), "TINYINT"}, {GetType(Short), "SMALLINT"},
                        {GetType(Integer), "INT"}, {GetType(Long), "BIGINT"}, {GetType(Date), "DATETIME"}, {GetType(Double), "FLOAT"}, {GetType(Boolean), "BIT"}}
                    Dim columns = Enumerable.Range(0, reader.FieldCount).Select(Function(c) JetSql.Quote(reader.GetName(c)) & " " & If(types.ContainsKey(reader.GetFieldType(c)), types(reader.GetFieldType(c)), "BLOB"))
                    Exec("CREATE TEMP TABLE " & name & " (" & String.Join(", ", columns) & ")")
                    Dim insert As String = "INSERT INTO temp." & name & " VALUES (" & String.Join(", ", Enumerable.Range(1, reader.FieldCount).Select(Function(c) "?" & c)) & ")"
                    Exec("SAVEPOINT odbc_load")
                    Do While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        reader.GetValues(row)
                        Run(insert, row)
                    Loop
                    Exec("RELEASE odbc_load")
                End Using
            End Using
        End Sub

        ''' <summary>INSERT INTO [ODBC;…].table SELECT …: the selected rows written to the server through SqlClient, in column order</summary>
        Private Shared Function InsertServerRows(connection As String, table As String, rows As DataTable) As Integer
            Using con As New SqlClient.SqlConnection(connection), cmd As New SqlClient.SqlCommand("INSERT INTO [" & table & "] VALUES (" & String.Join(", ", Enumerable.Range(0, rows.Columns.Count).Select(Function(c) "@p" & c)) & ")", con)
                con.Open()
                For c As Integer = 0 To rows.Columns.Count - 1
                    cmd.Parameters.Add(New SqlClient.SqlParameter("@p" & c, DBNull.Value))
                Next
                For Each row As DataRow In rows.Rows
                    For c As Integer = 0 To rows.Columns.Count - 1
                        cmd.Parameters(c).Value = row(c)
                    Next
                    cmd.ExecuteNonQuery()
                Next
            End Using
            Return rows.Rows.Count
        End Function

        ''' <summary>An OleDbException as Jet raises it; SQLite's busy and locked become Jet's lock error, a duplicate key Jet's key violation.</summary>
        Friend Shared Function Fail(message As String, native As Integer) As OleDbException
            Return New OleDbException(message, native)
        End Function

        Private Sub Check(rc As Integer)
            If rc = raw.SQLITE_OK OrElse rc = raw.SQLITE_ROW OrElse rc = raw.SQLITE_DONE Then Exit Sub
            Dim message As String = raw.sqlite3_errmsg(mDb).utf8_to_string()
            Select Case rc
                Case raw.SQLITE_BUSY, raw.SQLITE_LOCKED
                    Throw Fail("ファイルは既に使用されています。他のユーザーがデータをロックしているため、更新できませんでした。(" & message & ")", NATIVE_LOCKED)
                Case raw.SQLITE_CORRUPT, raw.SQLITE_NOTADB
                    Throw Fail("データベースの形式を認識できません。(" & message & ")", NATIVE_BROKEN)
                Case raw.SQLITE_CONSTRAINT
                    If message.Contains("UNIQUE") OrElse message.Contains("PRIMARY KEY") Then Throw Fail("インデックス、主キー、またはリレーションシップで値が重複しているので、テーブルを変更できませんでした。(" & message & ")", NATIVE_UNIQUE)
            End Select
            ' Any other failure carries the negated SQLite result code as NativeError
            ' (SQLITE_ERROR, which is 1, gives -1), and that matches none of the Jet native
            ' numbers the program tests.
            Throw Fail(message, -rc)
        End Sub

        Friend Sub Dispose() Implements IDisposable.Dispose
            If mDb IsNot Nothing Then raw.sqlite3_close_v2(mDb)
            mDb = Nothing
        End Sub

    End Class

End Namespace
