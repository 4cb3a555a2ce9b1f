' SQL Server の代役 (a stand-in for SQL Server): プログラムが送る T-SQL を SQLite の SQL に書き換える。
' 扱うのはプログラムが使う形だけ: [角かっこ], TOP n, GETDATE(), CONVERT/CAST, ISNULL, LEN, LEFT/RIGHT, N'…',
' 文字列の +, CREATE VIEW v AS (…), ALTER TABLE … ADD CONSTRAINT, TRUNCATE TABLE, SYSOBJECTS,
' INFORMATION_SCHEMA.TABLES, COLLATE, CLUSTERED, ON [PRIMARY], SET/USE (何もしない)。
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' T-SQL のバッチを文に分け、トークン単位で SQLite の文に書き換える。
''' 日時は SQLite に 'yyyy-MM-dd HH:mm:ss.fff' の文字列で置くので、日付の形の文字列リテラルもその形に直す。
''' </summary>
Friend Module Translator
    ''' <summary>SQLite に置く日時の形</summary>
    Friend Const DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss.fff"

    Private ReadOnly mDateText As New Regex("^(\d{4})[/-](\d{1,2})[/-](\d{1,2})(?:[ T](\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?$")
    Private ReadOnly mTypeName As New Regex("^(n?(var)?char|n?text|(tiny|small|big)?int|bit|float|real|decimal|numeric|(small)?money|(small)?datetime2?|date|time|(var)?binary|image|uniqueidentifier|sysname)$", RegexOptions.IgnoreCase)
    Private ReadOnly mTextFunctions As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "LEFT", "RIGHT", "T_LEFT", "T_RIGHT", "SUBSTRING", "SUBSTR", "LTRIM", "RTRIM", "TRIM", "UPPER", "LOWER", "REPLACE"}
    Private ReadOnly mClauseWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "WHERE", "ORDER", "GROUP", "HAVING", "INNER", "LEFT", "RIGHT", "FULL", "CROSS", "OUTER", "JOIN", "ON", "UNION", "AS"}
    Private Const OBJECTS As String = "(SELECT name, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS xtype, rowid AS id FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%')"
    Private Const TABLES As String = "(SELECT DB_NAME() AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%')"

    ''' <summary>
    ''' バッチを ; で文に分けて書き換える。何もしない文 (SET, USE, PRINT) は返さない。
    ''' </summary>
    ''' <param name="textColumns">文字列型の列の名前 (+ を文字列の連結とみなすかの判断に使う)</param>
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

    ''' <summary>SQL をトークン (文字列, [名前], 語, 記号, 空白 " ") に分ける。コメントは空白に、N'…' は '…' にする。</summary>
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

    ''' <summary>[名前] や "名前" の囲みを外す。</summary>
    Friend Function Unbracket(name As String) As String
        If name.Length >= 2 AndAlso (name(0) = "["c OrElse name(0) = """"c) Then Return name.Substring(1, name.Length - 2)
        Return name
    End Function

    ''' <summary>'yyyy/MM/dd[ HH:mm[:ss[.fff]]]' などの日付の文字列を日時にする。日付の形でなければ Nothing。</summary>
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

    ''' <summary>CREATE TABLE の文の中の 1 列の定義を置き換える (ALTER COLUMN)。</summary>
    Friend Function ReplaceColumn(createSql As String, column As String, definition As String) As String
        Dim t As List(Of String) = Tokenize(createSql)
        Dim open As Integer = t.IndexOf("(")
        Dim close As Integer = Match(t, open)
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

    ''' <summary>1 文を書き換える。何もしない文なら Nothing。</summary>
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
        Dim isDdl As Boolean = (first = "CREATE" OrElse first = "ALTER")

        Dim i As Integer = 0
        While i < t.Count
            Dim s As String = t(i)
            Dim u As String = Unbracket(s).ToUpperInvariant()
            Dim n As Integer = NextSig(t, i)
            Dim isWord As Boolean = Char.IsLetter(s(0)) OrElse s(0) = "_"c OrElse s(0) = "@"c
            If s(0) = "'"c Then
                ' 日付の文字列リテラルは SQLite に置く形にそろえる
                Dim d As DateTime? = If(s.Contains("/"), ParseDate(s.Substring(1, s.Length - 2)), Nothing)
                If d.HasValue Then t(i) = "'" & d.Value.ToString(DATE_FORMAT) & "'"
            ElseIf s = "+" Then
                If IsTextOperand(t, PrevSig(t, i), True, textColumns) OrElse IsTextOperand(t, n, False, textColumns) Then t(i) = "||"
            ElseIf isWord AndAlso u = "TOP" AndAlso {"SELECT", "DISTINCT", "ALL"}.Contains(Tok(t, PrevSig(t, i)).ToUpperInvariant()) Then
                ' TOP n → 同じ SELECT の終わりに LIMIT n
                Dim last As Integer = If(Tok(t, n) = "(", Match(t, n), n)
                Dim count As String = String.Concat(t.GetRange(n, last - n + 1))
                t.RemoveRange(i, last - i + 1)
                Dim k As Integer = i
                Dim depth As Integer = 0
                While k < t.Count AndAlso Not (t(k) = ")" AndAlso depth = 0)
                    If t(k) = "(" Then depth += 1
                    If t(k) = ")" Then depth -= 1
                    k += 1
                End While
                t.Insert(k, " LIMIT " & count & If(k < t.Count, " ", ""))
                Continue While
            ElseIf isWord AndAlso Tok(t, n) = "(" AndAlso {"GETDATE", "ISNULL", "LEN", "LEFT", "RIGHT", "SCOPE_IDENTITY"}.Contains(u) Then
                t(i) = New Dictionary(Of String, String) From {{"GETDATE", "T_GETDATE"}, {"ISNULL", "IFNULL"}, {"LEN", "T_LEN"},
                    {"LEFT", "T_LEFT"}, {"RIGHT", "T_RIGHT"}, {"SCOPE_IDENTITY", "last_insert_rowid"}}(u)
            ElseIf isWord AndAlso u = "@@IDENTITY" Then
                t(i) = "last_insert_rowid()"
            ElseIf isWord AndAlso Tok(t, n) = "(" AndAlso (u = "CONVERT" OrElse u = "CAST") Then
                ' CONVERT(型, 値[, スタイル]) と CAST(値 AS 型) → T_CONVERT('型', 値[, スタイル])
                Dim close As Integer = Match(t, n)
                Dim typeStart, typeEnd As Integer
                If u = "CONVERT" Then
                    typeStart = n + 1
                    typeEnd = typeStart
                    While typeEnd < close AndAlso t(typeEnd) <> ","
                        typeEnd += 1
                    End While
                Else
                    typeEnd = close
                    typeStart = close
                    Dim depth As Integer = 0
                    For k As Integer = close - 1 To n + 1 Step -1
                        If t(k) = ")" Then depth += 1
                        If t(k) = "(" Then depth -= 1
                        If depth = 0 AndAlso t(k).ToUpperInvariant() = "AS" Then
                            typeStart = k + 1
                            Exit For
                        End If
                    Next
                End If
                Dim typeText As String = "'" & String.Concat(t.GetRange(typeStart, typeEnd - typeStart).Select(AddressOf Unbracket)).Trim() & "'"
                If u = "CONVERT" Then
                    t.RemoveRange(typeStart, typeEnd - typeStart)
                    t.Insert(typeStart, typeText)
                ElseIf typeStart = close Then
                    i += 1
                    Continue While
                Else
                    t.RemoveRange(typeStart - 1, typeEnd - typeStart + 1)
                    t.InsertRange(n + 1, {typeText, ","})
                End If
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
                ' 大文字小文字を区別しない照合順序は NOCASE、ほかは SQLite の既定
                If Tok(t, n).ToUpperInvariant().Contains("_CI") Then
                    t(n) = "NOCASE"
                Else
                    t.RemoveRange(i, n - i + 1)
                    Continue While
                End If
            ElseIf isWord AndAlso (u = "CLUSTERED" OrElse u = "NONCLUSTERED") Then
                t.RemoveAt(i)
                Continue While
            ElseIf isWord AndAlso (u = "ON" OrElse u = "TEXTIMAGE_ON") AndAlso Unbracket(Tok(t, n)).ToUpperInvariant() = "PRIMARY" AndAlso Tok(t, NextSig(t, n)).ToUpperInvariant() <> "KEY" Then
                t.RemoveRange(i, n - i + 1)
                Continue While
            ElseIf isWord AndAlso u = "WITH" AndAlso Tok(t, n) = "(" Then
                ' テーブルヒント WITH (NOLOCK) や索引の WITH (…) は除く
                t.RemoveRange(i, Match(t, n) - i + 1)
                Continue While
            ElseIf isDdl AndAlso s(0) = "["c AndAlso mTypeName.IsMatch(u) AndAlso (PrevSig(t, i) >= 0 AndAlso (t(PrevSig(t, i))(0) = "["c OrElse Char.IsLetter(t(PrevSig(t, i))(0)))) Then
                t(i) = Unbracket(s)
            End If
            i += 1
        End While

        Dim sql As String = String.Concat(t)
        ' TRUNCATE TABLE → DELETE FROM (前のコメントで件数を返さない文にする: SQL Server の TRUNCATE と同じ)
        sql = Regex.Replace(sql, "^TRUNCATE\s+TABLE\s+", "/* TRUNCATE */ DELETE FROM ", RegexOptions.IgnoreCase)
        ' ALTER TABLE t ADD CONSTRAINT n PRIMARY KEY (列) → 一意索引
        sql = Regex.Replace(sql, "^ALTER\s+TABLE\s+(.+?)\s+ADD\s+CONSTRAINT\s+(\S+)\s+(?:PRIMARY\s+KEY|UNIQUE)\s*(\(.*\))\s*$", "CREATE UNIQUE INDEX $2 ON $1 $3", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        ' CREATE VIEW v AS (SELECT …) → CREATE VIEW v AS SELECT …
        Dim view As Match = Regex.Match(sql, "^(CREATE\s+VIEW\s+.+?\s+AS)\s*\((.*)\)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If view.Success AndAlso Match(Tokenize(view.Groups(2).Value), -1) < 0 Then sql = view.Groups(1).Value & " " & view.Groups(2).Value
        Return sql
    End Function

    ''' <summary>+ の隣の項が文字列か (文字列リテラル, 文字列型の列, 文字列を返す関数)。</summary>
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

    ''' <summary>i の "(" に対応する ")" の位置。i が -1 なら、先頭から見て閉じすぎる ")" の位置 (なければ -1)。</summary>
    Private Function Match(t As List(Of String), i As Integer) As Integer
        Dim depth As Integer = If(i < 0, 1, 0)
        For k As Integer = Math.Max(i, 0) To t.Count - 1
            If t(k) = "(" Then depth += 1
            If t(k) = ")" Then depth -= 1
            If depth = 0 Then Return k
        Next
        Return If(i < 0, -1, t.Count - 1)
    End Function

    ''' <summary>i の ")" に対応する "(" の位置。</summary>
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
