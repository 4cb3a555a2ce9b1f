' A stand-in for SQL Server: translates the T-SQL the program sends into SQLite, only the shapes it uses:
' [brackets], TOP n, GETDATE(), CONVERT/CAST, ISNULL, LEN, LEFT/RIGHT, N'…', + on strings,
' CREATE VIEW v AS (…), ALTER TABLE … ADD CONSTRAINT / ALTER COLUMN, TRUNCATE TABLE, SYSOBJECTS,
' INFORMATION_SCHEMA.TABLES, COLLATE, CLUSTERED, ON [PRIMARY]; SET/USE/PRINT do nothing.
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Splits a T-SQL batch into statements and rewrites them token by token. Date-time values are kept
''' as 'yyyy-MM-dd HH:mm:ss.fff' text, so date literals ('yyyy/MM/dd …') are brought to that form.
''' </summary>
Friend Module Translator
    ''' <summary>How date-times are stored in SQLite</summary>
    Friend Const DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss.fff"

    Private ReadOnly mDateText As New Regex("^(\d{4})[/-](\d{1,2})[/-](\d{1,2})(?:[ T](\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?$")
    Private ReadOnly mTextFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "LEFT", "RIGHT", "T_LEFT", "T_RIGHT", "SUBSTRING", "SUBSTR", "LTRIM", "RTRIM", "TRIM", "UPPER", "LOWER", "REPLACE"}
    Private ReadOnly mClauseWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "WHERE", "ORDER", "GROUP", "HAVING", "INNER", "LEFT", "RIGHT", "FULL", "CROSS", "OUTER", "JOIN", "ON", "UNION", "AS"}
    Private Const OBJECTS As String = "(SELECT name, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS xtype, rowid AS id FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%')"
    Private Const TABLES As String = "(SELECT DB_NAME() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%')"

    ''' <summary>
    ''' Splits the batch at ; and translates each statement; SET, USE and PRINT are dropped.
    ''' </summary>
    ''' <param name="textColumns">names of text columns (to tell string + from numeric +)</param>
    Friend Function Translate(batch As String, textColumns As ICollection(Of String)) As List(Of String)
        Dim result As New List(Of String)
        Dim statement As New List(Of String)
        Dim depth As Integer = 0
        For Each s In Tokenize(batch).Concat({";"})
            If s = "(" Then depth += 1
            If s = ")" Then depth -= 1
            If s = ";" AndAlso depth <= 0 Then
                Dim translated As String = TranslateStatement(statement, textColumns)
                If translated IsNot Nothing Then result.Add(translated)
                statement = New List(Of String)
                depth = 0
            Else
                statement.Add(s)
            End If
        Next
        Return result
    End Function

    ''' <summary>Tokens: strings, [names], words, symbols, " " for blanks and comments; N'…' becomes '…'.</summary>
    Friend Function Tokenize(sql As String) As List(Of String)
        Dim t As New List(Of String)
        Dim i As Integer = 0
        While i < sql.Length
            Dim c As Char = sql(i)
            Dim j As Integer = i + 1
            Dim nextChar As Char = If(j < sql.Length, sql(j), ChrW(0))
            If Char.IsWhiteSpace(c) OrElse (c = "-"c AndAlso nextChar = "-"c) OrElse (c = "/"c AndAlso nextChar = "*"c) Then
                If Char.IsWhiteSpace(c) Then
                    While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j))
                        j += 1
                    End While
                ElseIf c = "-"c Then
                    j = sql.IndexOf(vbLf, i)
                    If j < 0 Then j = sql.Length
                Else
                    j = sql.IndexOf("*/", i + 2)
                    j = If(j < 0, sql.Length, j + 2)
                End If
                If t.Count = 0 OrElse t(t.Count - 1) <> " " Then t.Add(" ")
                i = j
                Continue While
            ElseIf (c = "N"c OrElse c = "n"c) AndAlso nextChar = "'"c Then
                i = j
                Continue While
            ElseIf c = "'"c Then
                Do
                    j = sql.IndexOf("'"c, j)
                    If j < 0 Then
                        j = sql.Length
                        Exit Do
                    End If
                    j += 1
                    If j < sql.Length AndAlso sql(j) = "'"c Then j += 1 Else Exit Do
                Loop
            ElseIf c = "["c OrElse c = """"c Then
                j = sql.IndexOf(If(c = "["c, "]"c, """"c), j)
                j = If(j < 0, sql.Length, j + 1)
            ElseIf Char.IsLetterOrDigit(c) OrElse "_@#$".IndexOf(c) >= 0 Then
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_@#$".IndexOf(sql(j)) >= 0 OrElse (Char.IsDigit(c) AndAlso sql(j) = "."c))
                    j += 1
                End While
            ElseIf "<>=!|".IndexOf(c) >= 0 AndAlso "<>=|".IndexOf(nextChar) >= 0 Then
                j += 1
            End If
            t.Add(sql.Substring(i, j - i))
            i = j
        End While
        Return t
    End Function

    ''' <summary>[name] or "name" → name</summary>
    Friend Function Unbracket(name As String) As String
        If name.Length >= 2 AndAlso (name(0) = "["c OrElse name(0) = """"c) Then Return name.Substring(1, name.Length - 2)
        Return name
    End Function

    ''' <summary>Reads 'yyyy/MM/dd[ HH:mm[:ss[.fff]]]', 'yyyy-MM-dd …' or 'yyyyMMdd'; Nothing for other text.</summary>
    Friend Function ParseDate(text As String) As DateTime?
        Dim m As Match = mDateText.Match(text.Trim())
        Dim d As DateTime
        Try
            If m.Success Then
                d = New DateTime(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value), CInt(m.Groups(3).Value))
                If m.Groups(4).Success Then d = d.Add(New TimeSpan(CInt(m.Groups(4).Value), CInt(m.Groups(5).Value), CInt("0" & m.Groups(6).Value)))
                If m.Groups(7).Success Then d = d.AddMilliseconds(CInt(m.Groups(7).Value.PadRight(3, "0"c).Substring(0, 3)))
                Return d
            End If
        Catch ex As ArgumentOutOfRangeException
            Return Nothing
        End Try
        If DateTime.TryParseExact(text.Trim(), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Return Nothing
    End Function

    ''' <summary>A datetime holds 1753-01-01 … 9999-12-31: a value outside it is refused as SQL Server refuses it (error 242).</summary>
    Friend Function InDateRange(d As DateTime) As DateTime
        If d < New DateTime(1753, 1, 1) Then Throw New StoreException(242, "The conversion of a varchar data type to a datetime data type resulted in an out-of-range value.")
        Return d
    End Function

    ''' <summary>Replaces one column's definition in a CREATE TABLE statement (ALTER COLUMN).</summary>
    Friend Function ReplaceColumn(createSql As String, column As String, definition As String) As String
        Dim t As List(Of String) = Tokenize(createSql)
        Dim open As Integer = t.IndexOf("(")
        Dim close As Integer = Unclosed(t, open + 1)
        Dim start As Integer = open + 1
        Dim depth As Integer = 0
        For k As Integer = open + 1 To close
            If t(k) = "(" Then depth += 1
            If t(k) = ")" AndAlso k < close Then depth -= 1
            If k = close OrElse (t(k) = "," AndAlso depth = 0) Then
                Dim first As Integer = If(t(start) = " ", NextSig(t, start), start)
                If String.Equals(Unbracket(t(first)), column, StringComparison.OrdinalIgnoreCase) Then
                    t.RemoveRange(start, k - start)
                    t.Insert(start, " " & definition & " ")
                    Exit For
                End If
                start = k + 1
            End If
        Next
        Return String.Concat(t)
    End Function

    ''' <summary>Translates one statement; Nothing for one that does nothing.</summary>
    Private Function TranslateStatement(t As List(Of String), textColumns As ICollection(Of String)) As String
        While t.Count > 0 AndAlso t(0) = " "
            t.RemoveAt(0)
        End While
        While t.Count > 0 AndAlso t(t.Count - 1) = " "
            t.RemoveAt(t.Count - 1)
        End While
        If t.Count = 0 Then Return Nothing
        Dim first As String = t(0).ToUpperInvariant()
        If first = "SET" OrElse first = "USE" OrElse first = "PRINT" Then Return Nothing

        Dim i As Integer = 0
        While i < t.Count
            Dim s As String = t(i)
            Dim u As String = Unbracket(s).ToUpperInvariant()
            Dim n As Integer = NextSig(t, i)
            Dim isWord As Boolean = Char.IsLetter(s(0)) OrElse s(0) = "_"c OrElse s(0) = "@"c
            If s(0) = "'"c Then
                ' date literals in the stored form
                Dim d As DateTime? = If(s.Contains("/"), ParseDate(s.Substring(1, s.Length - 2)), Nothing)
                If d.HasValue Then t(i) = "'" & InDateRange(d.Value).ToString(DATE_FORMAT) & "'"
            ElseIf s = "+" Then
                ' a number on either side makes it numeric, as in SQL Server
                If Not (Char.IsDigit(Tok(t, PrevSig(t, i)) & "x", 0) OrElse Char.IsDigit(Tok(t, n) & "x", 0)) AndAlso
                    (IsTextOperand(t, PrevSig(t, i), True, textColumns) OrElse IsTextOperand(t, n, False, textColumns)) Then t(i) = "||"
            ElseIf isWord AndAlso u = "TOP" AndAlso {"SELECT", "DISTINCT", "ALL"}.Contains(Tok(t, PrevSig(t, i)).ToUpperInvariant()) Then
                ' TOP n → LIMIT n at the end of the same SELECT
                Dim last As Integer = If(Tok(t, n) = "(", Unclosed(t, n + 1), n)
                Dim count As String = String.Concat(t.GetRange(n, last - n + 1))
                t.RemoveRange(i, last - i + 1)
                t.Insert(Unclosed(t, i), " LIMIT " & count & " ")
                Continue While
            ElseIf isWord AndAlso Tok(t, n) = "(" AndAlso {"GETDATE", "ISNULL", "LEN", "LEFT", "RIGHT"}.Contains(u) Then
                t(i) = If(u = "ISNULL", "IFNULL", "T_" & u)
            ElseIf isWord AndAlso Tok(t, n) = "(" AndAlso (u = "CONVERT" OrElse u = "CAST") Then
                ' CONVERT(type, x[, style]) and CAST(x AS type) → T_CONVERT('type', x[, style])
                Dim close As Integer = Unclosed(t, n + 1)
                Dim cast As Boolean = (u = "CAST")
                Dim typeStart As Integer = If(cast, t.FindLastIndex(close, close - n, Function(x) x.ToUpperInvariant() = "AS") + 1, n + 1)
                Dim typeEnd As Integer = If(cast, close, t.FindIndex(n, Function(x) x = ","))
                Dim typeText As String = "'" & String.Concat(t.GetRange(typeStart, typeEnd - typeStart).Select(AddressOf Unbracket)).Trim() & "'"
                t.RemoveRange(typeStart - If(cast, 1, 0), typeEnd - typeStart + If(cast, 1, 0))
                t.InsertRange(n + 1, If(cast, {typeText, ","}, {typeText}))
                t(i) = "T_CONVERT"
            ElseIf u = "SYSOBJECTS" OrElse (u = "INFORMATION_SCHEMA" AndAlso Tok(t, n) = "." AndAlso Unbracket(Tok(t, n + 1)).ToUpperInvariant() = "TABLES") Then
                If u <> "SYSOBJECTS" Then t.RemoveRange(i + 1, 2)
                Dim after As String = Tok(t, NextSig(t, i))
                Dim hasAlias As Boolean = after <> "" AndAlso (Char.IsLetter(after(0)) OrElse after(0) = "["c) AndAlso Not mClauseWords.Contains(after)
                t(i) = If(u = "SYSOBJECTS", OBJECTS, TABLES) & If(hasAlias, "", " AS " & If(u = "SYSOBJECTS", "sysobjects", "TABLES"))
            ElseIf u = "DBO" AndAlso Tok(t, i + 1) = "." AndAlso Tok(t, PrevSig(t, i)) <> "." Then
                t.RemoveRange(i, 2)
                Continue While
            ElseIf isWord AndAlso u = "COLLATE" Then
                ' case-insensitive collations → NOCASE, others → SQLite's default
                If Tok(t, n).ToUpperInvariant().Contains("_CI") Then
                    t(n) = "NOCASE"
                Else
                    t.RemoveRange(i, n - i + 1)
                    Continue While
                End If
            ElseIf isWord AndAlso (u = "CLUSTERED" OrElse u = "NONCLUSTERED") Then
                t.RemoveAt(i)
                Continue While
            ElseIf isWord AndAlso u = "ON" AndAlso Unbracket(Tok(t, n)).ToUpperInvariant() = "PRIMARY" AndAlso Tok(t, NextSig(t, n)).ToUpperInvariant() <> "KEY" Then
                t.RemoveRange(i, n - i + 1)
                Continue While
            End If
            i += 1
        End While

        Dim sql As String = String.Concat(t)
        ' TRUNCATE TABLE → DELETE FROM; the comment keeps it from reporting a row count, as TRUNCATE does
        sql = Regex.Replace(sql, "^TRUNCATE\s+TABLE\s+", "/* TRUNCATE */ DELETE FROM ", RegexOptions.IgnoreCase)
        ' ALTER TABLE t ADD CONSTRAINT n PRIMARY KEY (cols) → a unique index
        sql = Regex.Replace(sql, "^ALTER\s+TABLE\s+(.+?)\s+ADD\s+CONSTRAINT\s+(\S+)\s+(?:PRIMARY\s+KEY|UNIQUE)\s*(\(.*\))\s*$", "CREATE UNIQUE INDEX $2 ON $1 $3", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        ' CREATE VIEW v AS (SELECT …) → CREATE VIEW v AS SELECT …
        Dim view As Match = Regex.Match(sql, "^(CREATE\s+VIEW\s+.+?\s+AS)\s*\((.*)\)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim inner As List(Of String) = Tokenize(view.Groups(2).Value)
        If view.Success AndAlso Unclosed(inner, 0) = inner.Count Then sql = view.Groups(1).Value & " " & view.Groups(2).Value
        Return sql
    End Function

    ''' <summary>Is the operand next to + text (a string literal, a text column, a function returning text)?</summary>
    Private Function IsTextOperand(t As List(Of String), i As Integer, left As Boolean, textColumns As ICollection(Of String)) As Boolean
        Dim s As String = Tok(t, i)
        If s = "" Then Return False
        If s(0) = "'"c Then Return True
        Dim paren As Integer = -1
        If left AndAlso s = ")" Then
            paren = MatchBack(t, i)
            i = PrevSig(t, paren)
        ElseIf Not left AndAlso Tok(t, NextSig(t, i)) = "(" Then
            paren = NextSig(t, i)
        ElseIf Not left AndAlso Tok(t, NextSig(t, i)) = "." Then
            i = NextSig(t, NextSig(t, i))
        End If
        If paren >= 0 Then
            Dim name As String = Tok(t, i).ToUpperInvariant()
            If name = "CONVERT" OrElse name = "T_CONVERT" Then
                Dim type As String = Tok(t, NextSig(t, paren)).ToUpperInvariant()
                Return type.Contains("CHAR") OrElse type.Contains("TEXT")
            End If
            Return mTextFunctions.Contains(name)
        End If
        Return textColumns.Contains(Unbracket(Tok(t, i)))
    End Function

    Private Function Tok(t As List(Of String), i As Integer) As String
        Return If(i >= 0 AndAlso i < t.Count, t(i), "")
    End Function

    Private Function NextSig(t As List(Of String), i As Integer) As Integer
        i += 1
        While i < t.Count AndAlso t(i) = " "
            i += 1
        End While
        Return i
    End Function

    Private Function PrevSig(t As List(Of String), i As Integer) As Integer
        i -= 1
        While i >= 0 AndAlso t(i) = " "
            i -= 1
        End While
        Return i
    End Function

    ''' <summary>First ")" closing more than opened from start (else t.Count); from after a "(", its match.</summary>
    Private Function Unclosed(t As List(Of String), start As Integer) As Integer
        Dim depth As Integer = 0
        For k As Integer = start To t.Count - 1
            If t(k) = "(" Then depth += 1
            If t(k) = ")" Then depth -= 1
            If depth < 0 Then Return k
        Next
        Return t.Count
    End Function

    ''' <summary>The "(" matching the ")" at i</summary>
    Private Function MatchBack(t As List(Of String), i As Integer) As Integer
        Dim depth As Integer = 0
        For k As Integer = i To 0 Step -1
            If t(k) = ")" Then depth += 1
            If t(k) = "(" Then depth -= 1
            If depth = 0 Then Return k
        Next
        Return 0
    End Function
End Module
