' A stand-in for Microsoft Access as the program uses it: the program writes one row to the [設定] table of a print
' .mdb (Set1 印刷モード, Set2 帳票名, Set3 フォント名, Set4 部数) and opens the file; Access's start-up then prints
' that report from the file's tables and quits. There is neither Access nor a printer here, so this writes what
' would be printed (the report name, mode, copies, font and the rows of each data table of the file) to a text file
' in the folder Output beside the .mdb (the program's folder), and exits. The .mdb is read through the Jet stand-in.
'   Access.exe <ファイル.mdb>
Imports System.Data.OleDb
Imports System.IO
Imports System.Text

Module Program

    ''' <summary>印刷の指示の表</summary>
    Private Const SETTING_TABLE As String = "設定"

    Function Main(args As String()) As Integer
        If args.Length <> 1 Then
            Console.Error.WriteLine("使い方: Access.exe <ファイル.mdb>")
            Return 2
        End If
        Try
            Dim mdb As String = JetStore.MapPath(args(0))
            Dim text As New StringBuilder()
            Dim report As String
            Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
                con.Open()
                Dim setting As DataTable = ReadTable(con, SETTING_TABLE)
                If setting.Rows.Count = 0 Then Throw New InvalidDataException("[設定] に印刷の指示がありません。")
                report = ToText(setting.Rows(0)("Set2"))
                If report = "" Then Throw New InvalidDataException("[設定] に帳票名がありません。")
                Dim mode As String = ToText(setting.Rows(0)("Set1"))
                Dim copies As String = ToText(setting.Rows(0)("Set4")).Trim()
                text.AppendLine("帳票: " & report)
                text.AppendLine("モード: " & mode & If(mode = "0", "（印刷）", If(mode = "1", "（プレビュー）", "")))
                text.AppendLine("部数: " & If(copies = "", "1", copies))
                text.AppendLine("フォント: " & ToText(setting.Rows(0)("Set3")).Trim())
                text.AppendLine("ファイル: " & mdb)
                For Each table As DataRow In con.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, {Nothing, Nothing, Nothing, "TABLE"}).Rows
                    Dim name As String = CStr(table("TABLE_NAME"))
                    If name = SETTING_TABLE Then Continue For
                    Dim rows As DataTable = ReadTable(con, name)
                    text.AppendLine()
                    text.AppendLine("[" & name & "] " & rows.Rows.Count & " 行")
                    text.AppendLine(String.Join(vbTab, rows.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName)))
                    For Each row As DataRow In rows.Rows
                        text.AppendLine(String.Join(vbTab, row.ItemArray.Select(AddressOf ToText)))
                    Next
                Next
            End Using
            Dim folder As String = Path.Combine(Path.GetDirectoryName(mdb), "Output")
            Directory.CreateDirectory(folder)
            For Each c As Char In Path.GetInvalidFileNameChars()
                report = report.Replace(c, "_"c)
            Next
            Dim output As String = Path.Combine(folder, report & "_" & Date.Now.ToString("yyyyMMddHHmmssfff") & ".txt")
            File.WriteAllText(output, text.ToString(), New UTF8Encoding(False))
            Console.WriteLine("Access: " & output)
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("Access: " & args(0) & ": " & ex.Message)
            Return 1
        End Try
    End Function

    ''' <summary>表のすべての行（記録した順）</summary>
    Private Function ReadTable(con As OleDbConnection, name As String) As DataTable
        Dim table As New DataTable(name)
        Using adapter As New OleDbDataAdapter(New OleDbCommand("SELECT * FROM [" & name & "];", con))
            adapter.Fill(table)
        End Using
        Return table
    End Function

    ''' <summary>値の文字列（Null は空、日付は yyyy/MM/dd HH:mm:ss、タブと改行は空白）</summary>
    Private Function ToText(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Dim s As String = If(TypeOf value Is Date, CDate(value).ToString("yyyy/MM/dd HH:mm:ss"), Convert.ToString(value))
        Return s.Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

End Module
