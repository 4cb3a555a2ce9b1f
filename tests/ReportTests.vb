' These tests run the report-printing module against copied print databases and check the text
' files it writes to an Output folder beside the program. The shared constructor copies the newest
' built .mdb templates into RPT before any test runs. Printed then picks the newest matching
' output written since a timestamp taken just before the call, so files from earlier runs are
' ignored. NoPrinters clears both printer names so there is no printer to switch. The one test
' that sets a label printer clears them again in Finally, because every test in the "database"
' collection shares the AppGlobal settings.
Imports System.Data.Common
Imports System.IO
Imports NPOI.SS.UserModel

''' <summary>
''' Printing through Report.vb (module アクセスレポート印刷): the print .mdb that Access opens (the Access stand-in writes
''' what it would print to Output beside the program), the printer switch, Excel printing and the time texts.
''' </summary>
<Collection("database")>
Public Class ReportTests

    Private Shared ReadOnly AppDir As String = My.Application.Info.DirectoryPath

    ''' <summary>The print .mdb templates that the program's build made (src/RPT/*.sql), beside the program here as there</summary>
    Shared Sub New()
        ' Climbs from the program folder until it reaches a folder that holds "stubs". The tests
        ' must therefore run inside the repository tree.
        Dim root As String = AppDir
        Do Until Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root)
        Loop
        Directory.CreateDirectory(Path.Combine(AppDir, "RPT"))
        For Each name In {"label2000.mdb", "printdborg6.mdb"}
            ' A template can exist in several build output folders, so ordering by write time and
            ' taking Last picks the most recent build. Last throws when no build has made the
            ' file.
            Dim made As String = Directory.GetFiles(Path.Combine(root, "src", "bin"), name, SearchOption.AllDirectories).OrderBy(Function(f) File.GetLastWriteTime(f)).Last()
            ' Overwrite is on so a later run replaces the copy left by an earlier one.
            File.Copy(made, Path.Combine(AppDir, "RPT", name), True)
        Next
    End Sub

    ''' <summary>The newest output file of the report written since the test began (Nothing if none)</summary>
    Private Shared Function Printed(report As String, since As Date) As String
        Dim folder As String = Path.Combine(AppDir, "Output")
        If Not Directory.Exists(folder) Then Return Nothing
        ' Only files written at or after since count, and the newest of those wins. With no match
        ' the result is Nothing, and the caller's ReadAllText then throws before any assert runs.
        Return Directory.GetFiles(folder, report & "_*.txt").Where(Function(f) File.GetLastWriteTime(f) >= since).OrderBy(Function(f) File.GetLastWriteTime(f)).LastOrDefault()
    End Function

    ''' <summary>No label printer and no default printer: nothing to switch, as on a terminal without a label printer</summary>
    Private Shared Sub NoPrinters()
        AppGlobal.Terminal.LabelPrinterName = ""
        AppGlobal.Terminal.PrinterName = ""
    End Sub

    <Theory>
    <InlineData("", "rpt_label70")>
    <InlineData("rpt_label44", "rpt_label44")>
    Public Sub RS232c_send_PrintsEveryLabelLineWithTheLabelReport(barLabelRptName As String, report As String)
        ' An empty BarLabelRptName makes the module fall back to rpt_label70, as the first
        ' InlineData case shows.
        NoPrinters()
        AppGlobal.System.BarLabelRptName = barLabelRptName
        ' Going back one second lets a file written in the same second still count when the file
        ' system keeps coarser times than Date.Now.
        Dim since As Date = Date.Now.AddSeconds(-1)
        Dim labels As New ArrayList From {
            New String() {"0012345", "山田　太郎", "第1投票区", "1-2-3", "期日前", "令和6年3月1日", "*0012345*"},
            New String() {"0067890", "鈴木　花子", "第2投票区", "4-5-6", "期日前", "令和6年3月1日", "*0067890*"}}
        アクセスレポート印刷.RS232c_send(labels)

        Dim text As String = File.ReadAllText(Printed(report, since))
        ' Line endings are normalised first so the three header lines match whichever ending the
        ' file uses. Mode 0 means print and the copy count is 1.
        Assert.Contains("帳票: " & report & vbLf & "モード: 0（印刷）" & vbLf & "部数: 1", text.Replace(vbCrLf, vbLf))
        Assert.Contains("[label_sheet] 2 行", text)
        ' Each label row starts with its index (0, then 1 for the next label) and a 0, followed by
        ' the label's fields in order.
        Assert.Contains("0" & vbTab & "0" & vbTab & "0012345" & vbTab & "山田　太郎" & vbTab & "第1投票区", text)
        Assert.Contains("1" & vbTab & "0" & vbTab & "0067890" & vbTab & "鈴木　花子" & vbTab & "第2投票区", text)
        AppGlobal.System.BarLabelRptName = ""
    End Sub

    <Fact>
    Public Sub RS232c_Atena_PrintsTheAddressRow()
        NoPrinters()
        Dim since As Date = Date.Now.AddSeconds(-1)
        アクセスレポート印刷.RS232c_Atena({"100-0001", "東京都千代田区", "千代田1-1", "〇〇ビル", "2階", "山田　太郎　様"})

        Dim text As String = File.ReadAllText(Printed("atena_sheet_s", since))
        Assert.Contains("[atena_sheet] 1 行", text)
        Assert.Contains("100-0001" & vbTab & "東京都千代田区" & vbTab & "千代田1-1" & vbTab & "〇〇ビル" & vbTab & "2階" & vbTab & "山田　太郎　様", text)
    End Sub

    <Fact>
    Public Sub RS232c_send_StopsWithTheErrorWhenTheLabelPrinterCannotBeSet()
        ' Mono has no WMI (System.Management) and no COM: the switch to the label printer fails, so the caller's
        ' error box shows the failure and nothing is printed
        AppGlobal.Terminal.LabelPrinterName = "LABEL-01"
        AppGlobal.Terminal.PrinterName = ""
        Dim since As Date = Date.Now.AddSeconds(-1)
        Try
            ' Setting the label printer must throw before anything is written, and the null check
            ' shows that no rpt_label70 output appeared.
            Assert.Throws(Of NotImplementedException)(Sub() アクセスレポート印刷.RS232c_send(New ArrayList From {New String() {"1", "2", "3", "4", "5", "6", "7"}}))
            Assert.Null(Printed("rpt_label70", since))
        Finally
            NoPrinters()
        End Try
    End Sub

    <Fact>
    Public Sub AcPrint_WritesTheSettingRowAndPrintsTheNamedReport()
        NoPrinters()
        AppGlobal.System.FontName = "ＭＳ 明朝"
        ' The print template becomes tellaclp.mdb, the working database whose settings table
        ' AcPrint fills.
        FileCopy(Path.Combine(AppDir, "RPT", "printdborg6.mdb"), Path.Combine(AppDir, "tellaclp.mdb"))
        Dim since As Date = Date.Now.AddSeconds(-1)
        ' Arguments are the report name, mode 1 (shown as preview in the output) and 3 copies.
        Assert.True(アクセスレポート印刷.AcPrint("グループ一覧（当日）", 1, 3))
        AppGlobal.System.FontName = ""

        Dim mdb As New clsOperateMDB()
        Assert.True(mdb.OpenConnection(Path.Combine(AppDir, "tellaclp.mdb")))
        Dim cmd As DbCommand = mdb.mConnection.CreateCommand()
        cmd.CommandText = "SELECT Set1, Set2, Set3, Set4 FROM [設定];"
        Dim setting As New DataTable()
        setting.Load(cmd.ExecuteReader())
        mdb.CloseConnection()
        Assert.Equal(1, setting.Rows.Count)
        ' The single settings row holds mode, report name, font and copies as text, so this call
        ' stores "1", the name, the font and "3".
        Assert.Equal({"1", "グループ一覧（当日）", "ＭＳ 明朝", "3"}, setting.Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())

        Dim text As String = File.ReadAllText(Printed("グループ一覧（当日）", since)).Replace(vbCrLf, vbLf)
        Assert.Contains("帳票: グループ一覧（当日）" & vbLf & "モード: 1（プレビュー）" & vbLf & "部数: 3" & vbLf & "フォント: ＭＳ 明朝", text)
        ' The template holds no group data, so the report's table is listed with 0 rows.
        Assert.Contains("[TBL_GROUP] 0 行", text)
    End Sub

    <Fact>
    Public Sub ExcelPrint_SavesThePrintedWorkbook()
        ' A GUID in the name keeps each run's workbook apart, so the saved copy found below can be
        ' required to be unique.
        Dim book As String = Path.Combine(Path.GetTempPath(), "valrovio-report-" & Guid.NewGuid().ToString("N") & ".xls")
        File.Copy(Path.Combine(AppDir, "RPT", "tokyo_s.xls"), book)
        Dim since As Date = Date.Now.AddSeconds(-1)
        アクセスレポート印刷.ExcelPrint(False, book)

        ' This looks in the application base directory's Output folder, which is where the saved
        ' workbook is expected.
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output")
        ' Single fails if no saved copy or more than one carries this workbook's name.
        Dim saved As String = Directory.GetFiles(folder, Path.GetFileNameWithoutExtension(book) & "_print_*.xls").Single()
        Assert.True(File.GetLastWriteTime(saved) >= since)
        Using stream As New FileStream(saved, FileMode.Open, FileAccess.Read)
            Dim workbook As IWorkbook = WorkbookFactory.Create(stream)
            Assert.Equal({"時間別", "種別", "地区別", "部会別", "口数別"}, Enumerable.Range(0, workbook.NumberOfSheets).Select(Function(i) workbook.GetSheetName(i)).ToArray())
        End Using
        ' Only the temporary copy is removed; the saved print copy stays in Output.
        File.Delete(book)
    End Sub

    ''' <summary>
    ''' W2 gives the hour only and W4 adds the minutes, with noon read as afternoon hour 0 ("1200"
    ''' gives 午後０時). A colon is accepted, so "15:30" gives the same as "1530". W4h uses half-width
    ''' digits with two-digit minutes, and W4c drops zero minutes. An unknown kind returns the input
    ''' trimmed, and empty or non-numeric input gives "".
    ''' </summary>
    <Theory>
    <InlineData("0930", "W2", "午前９時")>
    <InlineData("1200", "W2", "午後０時")>
    <InlineData("1530", "W4", "午後３時３０分")>
    <InlineData("15:30", "W4", "午後３時３０分")>
    <InlineData("0905", "W4h", "午前9時05分")>
    <InlineData("1500", "W4c", "午後３時")>
    <InlineData(" 0930 ", "X", "0930")>
    <InlineData("", "W2", "")>
    <InlineData("ab", "W2", "")>
    Public Sub Time_conv_WritesTheHourAndMinutesInJapanese(time As String, kind As String, expected As String)
        Assert.Equal(expected, アクセスレポート印刷.Time_conv(time, kind))
    End Sub

End Class
