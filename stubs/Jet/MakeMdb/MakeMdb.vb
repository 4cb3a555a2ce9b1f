' A maker of the .mdb files that the program ships (for the Jet stand-in, an .mdb is an SQLite file): runs an
' SQL script through the stand-in's own OleDb classes, so the files hold what the stand-in would make from the
' same Jet SQL. The script may be the T-SQL schema (src/Schema/ValroVio.sql) or a Jet SQL script; the T-SQL
' parts that Jet lacks are turned into Jet's here: -- comments and GO lines, N'…' literals, GETDATE(), COLLATE.
'   MakeMdb <script> <output.mdb> [--empty]
'   --empty: the tables and views only (no INSERT), as the backup template Master\ValroVio.mdb.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Module MakeMdb

    ''' <summary>N'…' and '…' literals, [names] (kept as they are), GETDATE() and COLLATE name (T-SQL only)</summary>
    Private ReadOnly mTSql As New Regex("\bN(?='(?:[^']|'')*')|'(?:[^']|'')*'|\[[^\]]*\]|\bGETDATE\s*\(\s*\)|\bCOLLATE\s+\w+", RegexOptions.IgnoreCase)

    ''' <summary>A literal or a [name] from where it starts ('' and "" inside)</summary>
    Private ReadOnly mQuoted As New Regex("\G(?:'(?:[^']|'')*'|""(?:[^""]|"""")*""|\[[^\]]*\])")

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("使い方: MakeMdb <スクリプト> <出力.mdb> [--empty]")
            Return 2
        End If
        Dim script As String = args(0)
        Dim output As String = Path.GetFullPath(args(1))
        Dim empty As Boolean = args.Skip(2).Contains("--empty")
        Dim work As String = output & ".making"
        Dim statement As String = ""
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(output))
            If File.Exists(work) Then File.Delete(work)
            JetStore.CreateDatabase(work, "")
            Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & work)
                con.Open()
                Using trn As OleDbTransaction = con.BeginTransaction()
                    For Each statement In Statements(File.ReadAllText(script, Encoding.UTF8))
                        If empty AndAlso statement.StartsWith("INSERT", StringComparison.OrdinalIgnoreCase) Then Continue For
                        Using cmd As New OleDbCommand(statement, con)
                            cmd.Transaction = trn
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    trn.Commit()
                End Using
            End Using
            ' the finished file only: a failed run leaves the old one (or none)
            If File.Exists(output) Then File.Delete(output)
            File.Move(work, output)
            Console.WriteLine("MakeMdb: " & output)
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("MakeMdb: " & script & ": " & ex.Message & If(statement = "", "", vbLf & statement))
            If File.Exists(work) Then File.Delete(work)
            Return 1
        End Try
    End Function

    ''' <summary>The script's statements as Jet takes them, one at a time: comments dropped, split at ; and GO lines.</summary>
    Private Function Statements(text As String) As List(Of String)
        Dim list As New List(Of String)
        Dim current As New StringBuilder
        Dim i As Integer = 0
        text = Regex.Replace(text, "^\s*GO\s*$", ";", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        Do While i < text.Length
            Dim c As Char = text(i)
            If c = "'"c OrElse c = "["c OrElse c = """"c Then
                Dim quoted As Match = mQuoted.Match(text, i)
                Dim length As Integer = If(quoted.Success, quoted.Length, text.Length - i)
                current.Append(text, i, length)
                i += length
            ElseIf c = "-"c AndAlso i + 1 < text.Length AndAlso text(i + 1) = "-"c Then
                Do While i < text.Length AndAlso text(i) <> vbLf
                    i += 1
                Loop
            ElseIf c = ";"c Then
                list.Add(current.ToString())
                current.Clear()
                i += 1
            Else
                current.Append(c)
                i += 1
            End If
        Loop
        list.Add(current.ToString())
        Dim now As String = "#" & Date.Now.ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
        Return list.Select(Function(s) mTSql.Replace(s, Function(m) ToJet(m.Value, now)).Trim()).Where(Function(s) s.Length > 0).ToList()
    End Function

    ''' <summary>N → (nothing), GETDATE() → the making time as a #date#, COLLATE … → (nothing); literals and names stay.</summary>
    Private Function ToJet(part As String, now As String) As String
        If part.StartsWith("'") OrElse part.StartsWith("[") Then Return part
        If part.StartsWith("GETDATE", StringComparison.OrdinalIgnoreCase) Then Return now
        Return ""
    End Function

End Module
