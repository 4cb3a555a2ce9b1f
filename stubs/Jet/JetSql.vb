' A stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0): translates the Jet SQL that the program
' sends into SQLite SQL. Only what the program's SQL uses: [brackets], TOP n, #date# literals, ? parameters,
' LEFT/RIGHT/CINT/CSTR/FORMAT/StrConv, + on text, external prefixes [path].[table] and [ODBC;…].[table],
' CREATE TABLE with Jet types, CREATE VIEW v AS (…), ALTER TABLE … ALTER COLUMN, DROP INDEX i ON t, writes
' through single-table views, and the query objects 投票情報<選挙ID> and 異動<異動事由コード>.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    ''' <summary>One Jet statement translated for SQLite, with what must be ready before it runs.</summary>
    Friend NotInheritable Class JetSql

        ''' <summary>The SQLite statement (Nothing for ALTER COLUMN)</summary>
        Friend Sql As String
        ''' <summary>Other .mdb files named by [path;PWD=pw].table: alias, path, password</summary>
        Friend Attach As New List(Of String())
        ''' <summary>SQL Server tables named by [ODBC;…].table as a source: temp table name, connection string, table</summary>
        Friend OdbcSources As New List(Of String())
        ''' <summary>INSERT INTO [ODBC;…].table SELECT …: connection string, table (Sql is then the SELECT)</summary>
        Friend OdbcTarget As String()
        ''' <summary>CREATE TEMP VIEW statements for the query objects the statement names</summary>
        Friend TempViews As New List(Of String)
        ''' <summary>ALTER TABLE t ALTER COLUMN c …: table, column, new definition</summary>
        Friend AlterColumn As String()

        Private Shared ReadOnly mToken As New Regex("\s+|'(?:[^']|'')*'|""(?:[^""]|"""")*""|\[[^\]]*\]|#[^#]*#|\d+(?:\.\d+)?|<=|>=|<>|!=|\|\||[(),;.=<>+\-*/&?%]|[^\s'""\[#(),;.=<>+\-*/&?%|]+|.")
        ''' <summary>Jet functions the program uses, carried out by functions the store registers</summary>
        Private Shared ReadOnly mFunctions As String() = {"LEFT", "RIGHT", "CINT", "CSTR", "FORMAT", "STRCONV"}
        ''' <summary>Jet (and ANSI) column types → the type names the store reads back (JetStore.ClrType)</summary>
        Private Shared ReadOnly mTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"TEXT", "NVARCHAR"}, {"VARCHAR", "NVARCHAR"}, {"NVARCHAR", "NVARCHAR"}, {"MEMO", "NTEXT"}, {"BYTE", "TINYINT"},
            {"TINYINT", "TINYINT"}, {"SHORT", "SMALLINT"}, {"SMALLINT", "SMALLINT"}, {"LONG", "INT"}, {"INT", "INT"},
            {"INTEGER", "INT"}, {"BIGINT", "BIGINT"}, {"DATE", "DATETIME"}, {"DATETIME", "DATETIME"}, {"DOUBLE", "FLOAT"},
            {"FLOAT", "FLOAT"}, {"BIT", "BIT"}, {"YESNO", "BIT"}}
        Private Shared ReadOnly mVotes As New Regex("^投票情報(\d+)$")
        Private Shared ReadOnly mMoves As New Regex("^異動(\d+)$")

        Private mTokens As List(Of String)

        ''' <summary>Splits SQL into tokens (no white space).</summary>
        Friend Shared Function Tokenize(sql As String) As List(Of String)
            Return mToken.Matches(sql).Cast(Of Match)().Select(Function(m) m.Value).Where(Function(t) t.Trim().Length > 0).ToList()
        End Function

        ''' <summary>A name without its [ ] or " " quotes</summary>
        Friend Shared Function Unquote(name As String) As String
            If name.Length >= 2 AndAlso name.StartsWith("[") AndAlso name.EndsWith("]") Then Return name.Substring(1, name.Length - 2)
            If name.Length >= 2 AndAlso name.StartsWith("""") AndAlso name.EndsWith("""") Then Return name.Substring(1, name.Length - 2).Replace("""""", """")
            Return name
        End Function

        Friend Shared Function Quote(name As String) As String
            Return """" & name.Replace("""", """""") & """"
        End Function

        ''' <summary>The canonical type for a Jet type name, or Nothing</summary>
        Friend Shared Function MapType(name As String) As String
            Dim canonical As String = Nothing
            mTypes.TryGetValue(Unquote(name), canonical)
            Return canonical
        End Function

        Private Function U(i As Integer) As String
            Return If(i < mTokens.Count, mTokens(i).ToUpperInvariant(), "")
        End Function

        ''' <summary>Translates one Jet statement; store answers the questions about the file's schema.</summary>
        Friend Shared Function Translate(jet As String, store As JetStore) As JetSql
            Dim q As New JetSql With {.mTokens = Tokenize(jet)}
            q.Build(store)
            Return q
        End Function

        Private Sub Build(store As JetStore)
            ' Jet runs one statement; a closing ; is allowed
            Dim semi As Integer = mTokens.IndexOf(";")
            If semi >= 0 Then
                If mTokens.Skip(semi).Any(Function(t) t <> ";") Then Throw JetStore.Fail("SQL ステートメントの後に文字が見つかりました。", -1)
                mTokens.RemoveRange(semi, mTokens.Count - semi)
            End If
            If U(0) = "ALTER" AndAlso U(3) = "ALTER" AndAlso U(4) = "COLUMN" Then
                AlterColumn = {Unquote(mTokens(2)), Unquote(mTokens(5)), ColumnDefinition(6, mTokens.Count)}
                Exit Sub
            End If
            If U(0) = "DROP" AndAlso U(1) = "INDEX" AndAlso U(3) = "ON" Then mTokens.RemoveRange(3, mTokens.Count - 3)
            If U(0) = "CREATE" AndAlso U(1) = "VIEW" AndAlso U(3) = "AS" AndAlso U(4) = "(" AndAlso Closing(4) = mTokens.Count - 1 Then
                mTokens.RemoveAt(mTokens.Count - 1)
                mTokens.RemoveAt(4)
            End If
            If U(0) = "CREATE" AndAlso U(1) = "TABLE" Then MapColumnTypes()
            If U(0) = "INSERT" AndAlso U(1) = "INTO" AndAlso mTokens(2).StartsWith("[") AndAlso IsOdbc(mTokens(2)) AndAlso U(3) = "." Then
                OdbcTarget = {OdbcConnectionString(mTokens(2)), Unquote(mTokens(4))}
                mTokens.RemoveRange(0, 5)
            End If
            Dim target As Integer = If(U(0) = "UPDATE", 1, If((U(0) = "INSERT" AndAlso U(1) = "INTO") OrElse (U(0) = "DELETE" AndAlso U(1) = "FROM"), 2, -1))
            Dim condition As String = Nothing
            If target > 0 AndAlso U(target + 1) <> "." Then
                Dim view As String() = store.ViewBase(Unquote(mTokens(target)))
                If view IsNot Nothing Then
                    mTokens(target) = view(0)
                    condition = view(1)
                End If
            End If

            Dim parameter As Integer = 0
            For i As Integer = 0 To mTokens.Count - 1
                Dim t As String = mTokens(i)
                If t.StartsWith("[") AndAlso U(i + 1) = "." AndAlso IsExternal(t) Then
                    External(i)
                ElseIf t.StartsWith("[") Then
                    mTokens(i) = Quote(Unquote(t))
                ElseIf t.StartsWith("#") AndAlso t.Length > 1 Then
                    mTokens(i) = "'" & ParseDate(t.Trim("#"c)).ToString(JetStore.DATE_FORMAT, CultureInfo.InvariantCulture) & "'"
                ElseIf t = "?" Then
                    parameter += 1
                    mTokens(i) = "?" & parameter
                ElseIf U(i + 1) = "(" AndAlso mFunctions.Contains(t.ToUpperInvariant()) Then
                    mTokens(i) = "J_" & t.ToUpperInvariant()
                End If
                QueryObject(Unquote(mTokens(i)), store)
            Next
            MoveTop()
            TextConcatenation(store)
            If condition IsNot Nothing Then AddCondition(condition)
            Sql = String.Join(" ", mTokens)
        End Sub

        ''' <summary>Index of the ) that closes the ( at open, or -1</summary>
        Private Function Closing(open As Integer) As Integer
            Dim depth As Integer = 0
            For k As Integer = open To mTokens.Count - 1
                If mTokens(k) = "(" Then depth += 1
                If mTokens(k) = ")" Then
                    depth -= 1
                    If depth = 0 Then Return k
                End If
            Next
            Return -1
        End Function

        ''' <summary>#yyyy/MM/dd#, #yyyy/MM/dd HH:mm:ss# (and Jet's US order #MM/dd/yyyy#)</summary>
        Private Shared Function ParseDate(text As String) As Date
            Dim d As Date
            If Date.TryParseExact(text.Trim(), {"yyyy/M/d", "yyyy/M/d H:m:s"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Throw JetStore.Fail("日付の構文エラーです。(#" & text & "#)", -1)
        End Function

        ''' <summary>The column definition tokens from..to-1 with the Jet type mapped (text columns compare without case, as in Jet)</summary>
        Private Function ColumnDefinition(from As Integer, [to] As Integer) As String
            Dim parts As List(Of String) = mTokens.Skip(from).Take([to] - from).Select(Function(t) If(t.StartsWith("["), Quote(Unquote(t)), t)).ToList()
            If parts.Count = 0 Then Return ""
            Dim type As String = MapType(parts(0))
            If type IsNot Nothing Then
                parts(0) = type
                If type.StartsWith("N") Then
                    Dim at As Integer = If(parts.Count > 1 AndAlso parts(1) = "(", parts.IndexOf(")") + 1, 1)
                    parts.Insert(at, "COLLATE NOCASE")
                End If
            End If
            Return String.Join(" ", parts)
        End Function

        ''' <summary>CREATE TABLE t (c type(n) …, CONSTRAINT …): each column's type mapped</summary>
        Private Sub MapColumnTypes()
            Dim open As Integer = mTokens.IndexOf("(")
            Dim close As Integer = Closing(open)
            If open < 0 OrElse close < 0 Then Exit Sub
            Dim items As New List(Of String)
            Dim start As Integer = open + 1
            Dim depth As Integer = 0
            For k As Integer = open + 1 To close
                If mTokens(k) = "(" Then depth += 1
                If mTokens(k) = ")" AndAlso k < close Then depth -= 1
                If (mTokens(k) = "," AndAlso depth = 0) OrElse k = close Then
                    Dim first As String = U(start)
                    If {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(first) Then
                        items.Add(String.Join(" ", mTokens.Skip(start).Take(k - start).Select(Function(t) If(t.StartsWith("["), Quote(Unquote(t)), t))))
                    Else
                        items.Add(Quote(Unquote(mTokens(start))) & " " & ColumnDefinition(start + 1, k))
                    End If
                    start = k + 1
                End If
            Next
            Dim tail As List(Of String) = mTokens.Skip(close + 1).ToList()
            mTokens = mTokens.Take(open).Select(Function(t) If(t.StartsWith("["), Quote(Unquote(t)), t)).ToList()
            mTokens.Add("(" & String.Join(", ", items) & ")")
            mTokens.AddRange(tail)
        End Sub

        Private Shared Function IsOdbc(bracket As String) As Boolean
            Return Unquote(bracket).Trim().StartsWith("odbc;", StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>[…] before a dot names another database when it holds a path or connection string</summary>
        Private Shared Function IsExternal(bracket As String) As Boolean
            Return IsOdbc(bracket) OrElse Regex.IsMatch(Unquote(bracket), "[\\/:;]|\.mdb$", RegexOptions.IgnoreCase)
        End Function

        ''' <summary>ODBC;DRIVER=SQL Server;SERVER=…;DATABASE=…;UID=…;PWD=… → an SqlClient connection string (SqlClient knows these keys)</summary>
        Private Shared Function OdbcConnectionString(bracket As String) As String
            Return String.Join(";", Unquote(bracket).Split(";"c).Skip(1).Where(Function(p) p.Trim().Length > 0 AndAlso Not p.Trim().StartsWith("driver", StringComparison.OrdinalIgnoreCase)))
        End Function

        ''' <summary>[path;PWD=pw].t → an attached alias; [ODBC;…].t → a temp table holding the server's rows</summary>
        Private Sub External(i As Integer)
            If IsOdbc(mTokens(i)) Then
                Dim name As String = "odbc_src" & (OdbcSources.Count + 1)
                OdbcSources.Add({name, OdbcConnectionString(mTokens(i)), Unquote(mTokens(i + 2))})
                mTokens(i) = "temp"
                mTokens(i + 2) = Quote(name)
                Exit Sub
            End If
            Dim parts As String() = Regex.Split(Unquote(mTokens(i)), ";\s*PWD\s*=", RegexOptions.IgnoreCase)
            Dim path As String = parts(0).Trim()
            Dim known As String() = Attach.FirstOrDefault(Function(a) String.Equals(a(1), path, StringComparison.OrdinalIgnoreCase))
            If known Is Nothing Then
                known = {"ext" & (Attach.Count + 1), path, If(parts.Length > 1, parts(1), "")}
                Attach.Add(known)
            End If
            mTokens(i) = known(0)
        End Sub

        ''' <summary>投票情報<選挙ID> (the election's valid votes) and 異動<コード> (the changes of that code, 異動日 as 異動日<コード>), as Jet's saved queries</summary>
        Private Sub QueryObject(name As String, store As JetStore)
            Dim view As String = Nothing
            Dim m As Match = mVotes.Match(name)
            If m.Success Then
                view = "SELECT 個人番号, 名簿区分, 執行日, 投票状態, 取消日時, 選挙ID FROM 投票情報 WHERE 選挙ID = " & m.Groups(1).Value & " AND 取消日時 IS NULL"
            Else
                m = mMoves.Match(name)
                If m.Success Then view = "SELECT 個人番号, 名簿区分, 執行日, 異動日 AS 異動日" & m.Groups(1).Value & " FROM 選挙人異動情報 WHERE 異動事由コード = " & m.Groups(1).Value
            End If
            If view Is Nothing OrElse store.HasObject(name) Then Exit Sub
            view = "CREATE TEMP VIEW IF NOT EXISTS " & Quote(name) & " AS " & view
            If Not TempViews.Contains(view) Then TempViews.Add(view)
        End Sub

        ''' <summary>SELECT [DISTINCT] TOP n … → SELECT [DISTINCT] … LIMIT n, at the end of that SELECT</summary>
        Private Sub MoveTop()
            For i As Integer = mTokens.Count - 1 To 0 Step -1
                If U(i) <> "SELECT" Then Continue For
                Dim j As Integer = If(U(i + 1) = "DISTINCT" OrElse U(i + 1) = "ALL", i + 2, i + 1)
                If U(j) <> "TOP" OrElse Not Regex.IsMatch(U(j + 1), "^\d+$") Then Continue For
                Dim count As String = mTokens(j + 1)
                mTokens.RemoveRange(j, 2)
                Dim depth As Integer = 0
                Dim k As Integer = j
                Do While k < mTokens.Count
                    If mTokens(k) = "(" Then depth += 1
                    If mTokens(k) = ")" Then
                        If depth = 0 Then Exit Do
                        depth -= 1
                    End If
                    If depth = 0 AndAlso U(k) = "UNION" Then Exit Do
                    k += 1
                Loop
                mTokens.Insert(k, "LIMIT " & count)
            Next
        End Sub

        ''' <summary>Jet's + joins text: a + next to a string literal, a text column or a text function becomes ||</summary>
        Private Sub TextConcatenation(store As JetStore)
            For i As Integer = 1 To mTokens.Count - 2
                If mTokens(i) = "+" AndAlso (IsText(i - 1, -1, store) OrElse IsText(i + 1, 1, store)) Then mTokens(i) = "||"
            Next
        End Sub

        Private Function IsText(i As Integer, direction As Integer, store As JetStore) As Boolean
            Dim t As String = mTokens(i)
            If t.StartsWith("'") Then Return True
            If direction < 0 AndAlso t = ")" Then
                Dim depth As Integer = 0
                For k As Integer = i To 0 Step -1
                    If mTokens(k) = ")" Then depth += 1
                    If mTokens(k) = "(" Then depth -= 1
                    If depth = 0 Then Return k > 0 AndAlso {"J_LEFT", "J_RIGHT", "J_CSTR", "J_FORMAT", "J_STRCONV"}.Contains(mTokens(k - 1))
                Next
                Return False
            End If
            If direction > 0 AndAlso {"J_LEFT", "J_RIGHT", "J_CSTR", "J_FORMAT", "J_STRCONV"}.Contains(t) Then Return True
            ' a.b: the column is the last part
            If direction > 0 Then
                Do While i + 2 < mTokens.Count AndAlso mTokens(i + 1) = "."
                    i += 2
                Loop
                t = mTokens(i)
            End If
            Return store.IsTextColumn(Unquote(t))
        End Function

        ''' <summary>UPDATE/DELETE through a view: the view's WHERE joins the statement's</summary>
        Private Sub AddCondition(condition As String)
            Dim depth As Integer = 0
            For k As Integer = 0 To mTokens.Count - 1
                If mTokens(k) = "(" Then depth += 1
                If mTokens(k) = ")" Then depth -= 1
                If depth = 0 AndAlso U(k) = "WHERE" Then
                    mTokens.Insert(k + 1, "(" & condition & ") AND (")
                    mTokens.Add(")")
                    Exit Sub
                End If
            Next
            If U(0) <> "INSERT" Then mTokens.Add("WHERE " & condition)
        End Sub

    End Class

End Namespace
