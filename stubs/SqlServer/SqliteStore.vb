' A stand-in for SQL Server: keeps the data in an SQLite file (served package SQLitePCLRaw), runs the
' translated statements and returns columns with the types the schema declares (int, bit, nvarchar, datetime …).
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports SQLitePCL

''' <summary>A result column: name and SQL Server type (name, length (-1: max), precision, scale)</summary>
Friend Class ColumnType
    Friend Name As String
    Friend Type As String
    Friend Length As Integer
    Friend Precision As Integer
    Friend Scale As Integer
End Class

''' <summary>The result of one statement</summary>
Friend Class StatementResult
    Friend Columns As New List(Of ColumnType)
    Friend Rows As New List(Of Object())
    ''' <summary>Rows touched by INSERT/UPDATE/DELETE (-1 for other statements)</summary>
    Friend Affected As Integer = -1
End Class

''' <summary>An error with its SQL Server error number</summary>
Friend Class StoreException
    Inherits Exception
    Friend ReadOnly Number As Integer
    Friend Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

''' <summary>SQLite for one client connection, so each connection has its own transaction.</summary>
Friend Class SqliteStore
    Implements IDisposable

    Private Shared ReadOnly mAlterColumn As New Regex("^ALTER\s+TABLE\s+(\S+)\s+ALTER\s+COLUMN\s+(\S+)\s+(.+)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private Shared ReadOnly mStoredDate As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$")
    ''' <summary>Names of text columns (rebuilt after DDL)</summary>
    Private Shared mTextColumns As HashSet(Of String)
    Private mDb As sqlite3
    Private ReadOnly mDatabase As String

    Shared Sub New()
        raw.SetProvider(New SQLite3Provider_e_sqlite3())
    End Sub

    ''' <param name="path">the SQLite file</param>
    ''' <param name="database">the login's database name (DB_NAME())</param>
    Friend Sub New(path As String, database As String)
        mDatabase = database
        Check(raw.sqlite3_open(path, mDb))
        raw.sqlite3_busy_timeout(mDb, 30000)
        Exec("PRAGMA journal_mode=WAL")
        AddFunction("T_GETDATE", 0, Function(a) DateTime.Now.ToString(DATE_FORMAT))
        AddFunction("DB_NAME", 0, Function(a) mDatabase)
        AddFunction("T_CONVERT", -1, AddressOf ConvertValue)
        AddFunction("T_LEN", 1, Function(a) If(a(0) Is Nothing, Nothing, CObj(CLng(ToText(a(0)).TrimEnd(" "c).Length))))
        AddFunction("T_LEFT", 2, Function(a) If(a(0) Is Nothing, Nothing, Strings.Left(ToText(a(0)), CInt(a(1)))))
        AddFunction("T_RIGHT", 2, Function(a) If(a(0) Is Nothing, Nothing, Strings.Right(ToText(a(0)), CInt(a(1)))))
    End Sub

    Friend ReadOnly Property InTransaction As Boolean
        Get
            Return raw.sqlite3_get_autocommit(mDb) = 0
        End Get
    End Property

    Friend Sub Exec(sql As String)
        Check(raw.sqlite3_exec(mDb, sql))
    End Sub

    ''' <summary>Translates and runs a T-SQL batch (the schema script).</summary>
    Friend Sub ExecuteBatch(batch As String)
        For Each statement In Translator.Translate(batch, TextColumns())
            Execute(statement, Nothing, Nothing)
        Next
    End Sub

    ''' <summary>Columns declared char or text, for translating +.</summary>
    Friend Function TextColumns() As HashSet(Of String)
        If mTextColumns Is Nothing Then
            Dim names As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each row In Execute("SELECT p.name, p.type FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table'", Nothing, Nothing).Rows
                If Regex.IsMatch(CStr(row(1)), "char|text", RegexOptions.IgnoreCase) Then names.Add(CStr(row(0)))
            Next
            mTextColumns = names
        End If
        Return mTextColumns
    End Function

    ''' <summary>
    ''' Runs one translated statement, binding @name parameters from parameters.
    ''' Stops reading rows when cancel returns True (attention).
    ''' </summary>
    Friend Function Execute(sql As String, parameters As IDictionary(Of String, Object), cancel As Func(Of Boolean)) As StatementResult
        Dim result As New StatementResult
        Dim alter As Match = mAlterColumn.Match(sql)
        If alter.Success Then
            ' Only the table's stored definition is rewritten; existing values stay as they are,
            ' where SQL Server converts each one to the new type and fails the ALTER if one cannot
            ' be converted.
            AlterColumn(Unbracket(alter.Groups(1).Value), Unbracket(alter.Groups(2).Value), alter.Groups(2).Value & " " & alter.Groups(3).Value)
            Return result
        End If
        sql = ThroughView(sql)
        Dim stmt As sqlite3_stmt = Nothing
        Check(raw.sqlite3_prepare_v2(mDb, sql, stmt))
        Try
            For i As Integer = 1 To raw.sqlite3_bind_parameter_count(stmt)
                Dim name As String = raw.sqlite3_bind_parameter_name(stmt, i).utf8_to_string()
                Dim value As Object = Nothing
                If parameters Is Nothing OrElse Not parameters.TryGetValue(name, value) Then Throw New StoreException(137, "Must declare the scalar variable """ & name & """.")
                Bind(stmt, i, value)
            Next
            Dim count As Integer = raw.sqlite3_column_count(stmt)
            Dim rc As Integer
            Do
                rc = raw.sqlite3_step(stmt)
                If rc <> raw.SQLITE_ROW Then Exit Do
                Dim row(count - 1) As Object
                For c As Integer = 0 To count - 1
                    row(c) = ColumnValue(stmt, c)
                Next
                result.Rows.Add(row)
            Loop Until cancel IsNot Nothing AndAlso result.Rows.Count Mod 1000 = 0 AndAlso cancel()
            If rc <> raw.SQLITE_DONE AndAlso rc <> raw.SQLITE_ROW Then Check(rc)
            For c As Integer = 0 To count - 1
                result.Columns.Add(ResolveType(stmt, c, result.Rows))
            Next
            If count = 0 AndAlso Regex.IsMatch(sql, "^\s*(INSERT|UPDATE|DELETE)\b", RegexOptions.IgnoreCase) Then result.Affected = raw.sqlite3_changes(mDb)
            If Regex.IsMatch(sql, "^\s*(CREATE|DROP|ALTER)\b", RegexOptions.IgnoreCase) Then mTextColumns = Nothing
        Finally
            raw.sqlite3_finalize(stmt)
        End Try
        Return result
    End Function

    ''' <summary>ALTER TABLE t ALTER COLUMN c type: rewrites the column in the table's definition (SQLite's documented writable_schema steps).</summary>
    Private Sub AlterColumn(table As String, column As String, definition As String)
        Dim p As New Dictionary(Of String, Object) From {{"@t", table}}
        Dim rows As List(Of Object()) = Execute("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @t COLLATE NOCASE", p, Nothing).Rows
        If rows.Count = 0 Then Throw New StoreException(4902, "Cannot find the object """ & table & """ because it does not exist or you do not have permissions.")
        p("@s") = Translator.ReplaceColumn(CStr(rows(0)(0)), column, definition)
        Exec("SAVEPOINT alter_column")
        Dim version As Long = CLng(Execute("PRAGMA schema_version", Nothing, Nothing).Rows(0)(0))
        Exec("PRAGMA writable_schema=ON")
        Execute("UPDATE sqlite_master SET sql = @s WHERE type = 'table' AND name = @t COLLATE NOCASE", p, Nothing)
        Exec("PRAGMA schema_version=" & (version + 1))
        Exec("PRAGMA writable_schema=OFF")
        Exec("RELEASE alter_column")
        mTextColumns = Nothing
    End Sub

    ''' <summary>A table column has its declared type; an expression's type comes from its values (int/bigint, float, datetime text, nvarchar).</summary>
    Private Shared Function ResolveType(stmt As sqlite3_stmt, c As Integer, rows As List(Of Object())) As ColumnType
        Dim column As New ColumnType With {.Name = raw.sqlite3_column_name(stmt, c).utf8_to_string()}
        Dim declared As String = raw.sqlite3_column_decltype(stmt, c).utf8_to_string()
        If declared Is Nothing Then
            ' an expression without an alias has no name, as in SQL Server
            If Not Regex.IsMatch(column.Name, "^\w+$") Then column.Name = ""
            Dim values As List(Of Object) = rows.Select(Function(row) row(c)).Where(Function(v) v IsNot Nothing).ToList()
            If values.Any(Function(v) TypeOf v Is Byte()) Then
                declared = "varbinary(max)"
            ElseIf values.Count > 0 AndAlso values.All(Function(v) TypeOf v Is String AndAlso mStoredDate.IsMatch(CStr(v))) Then
                declared = "datetime"
            ElseIf values.Count = 0 OrElse values.Any(Function(v) TypeOf v Is String) Then
                declared = If(values.Any(Function(v) ToText(v).Length > 4000), "nvarchar(max)", "nvarchar(4000)")
            ElseIf values.Any(Function(v) TypeOf v Is Double) Then
                declared = "float"
            Else
                declared = If(values.Any(Function(v) CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue), "bigint", "int")
            End If
        End If
        Dim m As Match = Regex.Match(declared, "^\[?(\w+)\]?\s*(?:\(\s*(\w+)\s*(?:,\s*(\d+))?)?")
        column.Type = m.Groups(1).Value.ToLowerInvariant()
        Dim size As String = m.Groups(2).Value.ToLowerInvariant()
        column.Length = If(size = "max", -1, If(size = "", 0, CInt(Val(size))))
        ' A type declared without a size reports precision 18, so int and bigint columns read 18
        ' where SQL Server reports 10 and 19.
        column.Precision = If(size = "", 18, column.Length)
        column.Scale = CInt(Val(m.Groups(3).Value))
        Return column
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

    ''' <summary>Binds a parameter: date-times as stored text, booleans as 1/0.</summary>
    Private Shared Sub Bind(stmt As sqlite3_stmt, i As Integer, value As Object)
        If value Is Nothing OrElse TypeOf value Is DBNull Then
            raw.sqlite3_bind_null(stmt, i)
        ElseIf TypeOf value Is Boolean Then
            raw.sqlite3_bind_int64(stmt, i, If(CBool(value), 1, 0))
        ElseIf TypeOf value Is Long OrElse TypeOf value Is Integer OrElse TypeOf value Is Short OrElse TypeOf value Is Byte Then
            raw.sqlite3_bind_int64(stmt, i, CLng(value))
        ElseIf TypeOf value Is Double OrElse TypeOf value Is Single OrElse TypeOf value Is Decimal Then
            ' Decimal values are bound as Double, so digits beyond Double's precision are lost,
            ' unlike SQL Server's exact decimal.
            raw.sqlite3_bind_double(stmt, i, CDbl(value))
        ElseIf TypeOf value Is DateTime Then
            raw.sqlite3_bind_text(stmt, i, InDateRange(CDate(value)).ToString(DATE_FORMAT))
        ElseIf TypeOf value Is Byte() Then
            raw.sqlite3_bind_blob(stmt, i, CType(value, Byte()))
        Else
            raw.sqlite3_bind_text(stmt, i, Convert.ToString(value, CultureInfo.InvariantCulture))
        End If
    End Sub

    ''' <summary>Registers an SQL function; f maps the arguments (Nothing, Long, Double, String, Byte()) to the value.</summary>
    Private Sub AddFunction(name As String, count As Integer, f As Func(Of Object(), Object))
        raw.sqlite3_create_function(mDb, name, count, Nothing,
            Sub(ctx As sqlite3_context, user As Object, args As sqlite3_value())
                Try
                    Dim v As Object = f(args.Select(AddressOf ArgumentValue).ToArray())
                    If v Is Nothing Then
                        raw.sqlite3_result_null(ctx)
                    ElseIf TypeOf v Is Long Then
                        raw.sqlite3_result_int64(ctx, CLng(v))
                    ElseIf TypeOf v Is Double Then
                        raw.sqlite3_result_double(ctx, CDbl(v))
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

    Friend Shared Function ToText(v As Object) As String
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>T_CONVERT('type', x[, style]) for CONVERT and CAST; date-times become text in the style (111, 112, 120 …).</summary>
    Private Shared Function ConvertValue(a As Object()) As Object
        Dim type As String = CStr(a(0)).ToLowerInvariant()
        Dim v As Object = a(1)
        Dim style As Integer = If(a.Length > 2 AndAlso a(2) IsNot Nothing, CInt(a(2)), 0)
        If v Is Nothing Then Return Nothing
        Dim m As Match = Regex.Match(type, "^(\w+)\s*(?:\(\s*(\w+))?")
        Dim name As String = m.Groups(1).Value
        If name.Contains("char") OrElse name.Contains("text") Then
            Dim s As String = ToText(v)
            Dim d As DateTime? = If(TypeOf v Is String AndAlso (style <> 0 OrElse mStoredDate.IsMatch(s)), ParseDate(s), Nothing)
            If d.HasValue Then
                Dim styles As New Dictionary(Of Integer, String) From {{111, "yyyy/MM/dd"}, {112, "yyyyMMdd"}, {120, "yyyy-MM-dd HH:mm:ss"}, {121, DATE_FORMAT}}
                If styles.ContainsKey(style) Then
                    s = d.Value.ToString(styles(style), CultureInfo.InvariantCulture)
                Else
                    ' Any style not in the table above, such as 101 or 103, gets this style-0
                    ' layout (month abbreviation, day, year, hour:minute, AM/PM), where SQL Server
                    ' formats each style its own way.
                    s = String.Format(CultureInfo.InvariantCulture, "{0:MMM} {1,2} {0:yyyy} {2,2}:{0:mmtt}", d.Value, d.Value.Day, (d.Value.Hour + 11) Mod 12 + 1)
                End If
            End If
            Dim size As String = If(m.Groups(2).Success, m.Groups(2).Value, "30")
            Return If(size <> "max" AndAlso s.Length > CInt(size), s.Substring(0, CInt(size)), s)
        ElseIf name.Contains("date") OrElse name.Contains("time") Then
            Dim d As DateTime? = ParseDate(ToText(v))
            If Not d.HasValue Then Throw New FormatException("Conversion failed when converting date and/or time from character string.")
            ' CONVERT to date keeps the day at midnight and formats it with DATE_FORMAT like any
            ' date-time; SQL Server's date type has no time part.
            Return If(name = "date", d.Value.Date, If(name = "datetime", InDateRange(d.Value), d.Value)).ToString(DATE_FORMAT)
        End If
        Dim number As Double
        If Not Double.TryParse(ToText(v).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, number) Then
            Throw New FormatException("Conversion failed when converting the value '" & ToText(v) & "' to data type " & name & ".")
        End If
        ' A string such as '1.5' converts to int as 1 here, where SQL Server fails; the string
        ' 'true' fails for bit here, where SQL Server gives 1.
        If name.Contains("int") Then Return CLng(Math.Truncate(number))
        If name = "bit" Then Return If(number <> 0, 1L, 0L)
        ' Decimal, numeric and money results come back as Double without rounding to the declared
        ' scale: CONVERT(decimal(10,2), '1.234') gives 1.234 here and 1.23 in SQL Server.
        Return number
    End Function

    ''' <summary>Throws an SQLite error code as StoreException with an SQL Server error number.</summary>
    Private Sub Check(rc As Integer)
        If rc = raw.SQLITE_OK OrElse rc = raw.SQLITE_ROW OrElse rc = raw.SQLITE_DONE Then Exit Sub
        Dim message As String = raw.sqlite3_errmsg(mDb).utf8_to_string()
        Dim numbers As New Dictionary(Of String, Integer) From {{"syntax error", 102}, {"no such table", 208}, {"no such column", 207},
            {"UNIQUE constraint", 2627}, {"NOT NULL constraint", 515}, {"already exists", 2714}, {"no such function", 195}, {"Conversion failed", 245}, {"out-of-range value", 242}}
        Dim number As Integer = numbers.Where(Function(p) message.Contains(p.Key)).Select(Function(p) p.Value).FirstOrDefault()
        ' SQLite messages that match no entry are reported as 50000, the number SQL Server uses
        ' for RAISERROR messages without their own number.
        Throw New StoreException(If(number = 0, 50000, number), message)
    End Sub


    Private Shared ReadOnly mWriteTarget As New Regex("^\s*(INSERT\s+INTO|UPDATE|DELETE\s+FROM)\s+(\[[^\]]+\]|[^\s(\[]+)(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private Shared ReadOnly mSimpleView As New Regex("^CREATE\s+VIEW\s+\S+\s+AS\s+SELECT\s+\*\s+FROM\s+(\[[^\]]+\]|\S+)\s+WHERE\s+(.+?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    ' INSERT/UPDATE/DELETE on a view "SELECT * FROM t WHERE c" goes to t (UPDATE/DELETE only rows matching c)
    Private Function ThroughView(sql As String) As String
        Dim m As Match = mWriteTarget.Match(sql)
        If Not m.Success Then Return sql
        Dim stmt As sqlite3_stmt = Nothing
        If raw.sqlite3_prepare_v2(mDb, "SELECT sql FROM sqlite_master WHERE type = 'view' AND name = ?1 COLLATE NOCASE", stmt) <> raw.SQLITE_OK Then Return sql
        Dim viewSql As String = Nothing
        Try
            raw.sqlite3_bind_text(stmt, 1, Unbracket(m.Groups(2).Value))
            If raw.sqlite3_step(stmt) = raw.SQLITE_ROW Then viewSql = raw.sqlite3_column_text(stmt, 0).utf8_to_string()
        Finally
            raw.sqlite3_finalize(stmt)
        End Try
        If viewSql Is Nothing Then Return sql
        Dim v As Match = mSimpleView.Match(viewSql)
        ' Only views of the form SELECT * FROM t WHERE c take writes through to their table; a
        ' write to any other view is passed on as it is, which SQLite refuses, where SQL Server
        ' accepts writes through other updatable views.
        If Not v.Success Then Return sql
        Dim verb As String = m.Groups(1).Value.ToUpperInvariant()
        Dim rest As String = m.Groups(3).Value
        If verb.StartsWith("INSERT") Then Return "INSERT INTO " & v.Groups(1).Value & rest
        Dim w As Match = Regex.Match(rest, "^(.*?)\bWHERE\b(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If w.Success Then
            rest = w.Groups(1).Value & " WHERE (" & v.Groups(2).Value & ") AND (" & w.Groups(2).Value.TrimEnd().TrimEnd(";"c) & ")"
        Else
            rest = rest.TrimEnd().TrimEnd(";"c) & " WHERE (" & v.Groups(2).Value & ")"
        End If
        Return If(verb = "UPDATE", "UPDATE ", "DELETE FROM ") & v.Groups(1).Value & rest
    End Function

    Friend Sub Dispose() Implements IDisposable.Dispose
        raw.sqlite3_close_v2(mDb)
    End Sub
End Class
