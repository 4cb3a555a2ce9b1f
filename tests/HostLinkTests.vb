Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Host linkage: the host transfer (ホスト連携_ホスト転送 over Cホスト転送管理 and Cテキスト作成), the register import
''' (ホスト連携_名簿データ取込 over the engine Cホスト項目設定管理) and the day's merge of the polling places' .mdb files
''' (上流連携_当日用合算処理), driven through their screens on the election of 2031/07/20 and voters 9001, 9002.
''' </summary>
<Collection("host database")>
Public Class HostLinkTests
    Implements IDisposable

    ''' <summary>
    ''' Every seeded and deleted row is keyed by this election day, both on the server and in the
    ''' places' .mdb files.
    ''' </summary>
    Private Shared ReadOnly Day As New Date(2031, 7, 20)
    ''' <summary>
    ''' A per-instance temp folder holds the output files and .mdb files, and Dispose removes it
    ''' with everything in it.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "valrovio-host-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mDb As New CDB_SqlServer

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from this seed, and the
    ''' "host database" collection keeps these tests from running at the same time.
    ''' </summary>
    Public Sub New(ByVal fixture As SqlServerFixture)
        Directory.CreateDirectory(mDir)
        ' The connection string comes from the same AppGlobal.DB the screens use, so the screens
        ' read what this seed writes.
        mDb.MyConnection.ConnectionString = AppGlobal.DB.GetConnectionStringSql(-1).ConnectionString
        mDb.MyConnection.Open()
        For Each t In {"選挙人台帳", "選挙人台帳付帯情報", "選挙人異動情報", "投票情報", "投票立会人情報"}
            ' 投票立会人情報 is keyed by 投票日, while the other tables are keyed by 執行日, which is why the
            ' WHERE column is chosen per table.
            Sql("DELETE FROM " & t & If(t.StartsWith("投票立会人"), " WHERE 投票日 = ?", " WHERE 執行日 = ?"), Day)
        Next
        Sql("DELETE FROM SENCOM WHERE c_id IN ('00','02','18','25')")
        Sql("DELETE FROM 汎用マスタ WHERE ID IN ('SFT00','CHR00','SCH25','SCH12','SCHR7')")
        Sql("DELETE FROM 選挙情報 WHERE ID IN (91, 92)")
        ' The host transfer and import setting tables are emptied completely, so a screen that
        ' loads the newest saved layout only sees layouts saved by the running test.
        Sql("DELETE FROM ホスト転送設定情報") : Sql("DELETE FROM ホスト転送項目情報")
        Sql("DELETE FROM ホスト取込設定情報") : Sql("DELETE FROM ホスト取込項目情報")
        ' Each string splits into c_id, c_key, c_wk and c_ad, and an empty part is inserted as an
        ' empty string.
        For Each r In {"00,07,,3", "00,02,,3", "18,1,132010,", "25,0,,", "02,001,,", "02,002,,"}
            Dim v() As String = r.Split(","c)
            Sql("INSERT INTO SENCOM (c_id, c_key, c_skey, c_wk, c_ad, c_data) VALUES (?, ?, '', ?, ?, 'x')", v(0), v(1), v(2), v(3))
        Next
        For Each r In {"SFT00,1,,0,自治会", "CHR00,11,11,1,国外転出", "CHR00,12,12,2,県外転出", "CHR00,13,13,3,県内転出", "CHR00,14,14,4,転出取消",
                       "SCH25,0,0,0,A", "SCH12,0,6,0,16", "SCHR7,0,11,0,K1"}
            Dim v() As String = r.Split(","c)
            ' CodeI and DataI go through CInt, so the second and fourth parts of every row must be
            ' numeric.
            Sql("INSERT INTO 汎用マスタ (ID, CodeI, CodeS, DataI, DataS) VALUES (?, ?, ?, ?, ?)", v(0), CInt(v(1)), v(2), CInt(v(3)), v(4))
        Next
        Sql("INSERT INTO 選挙情報 (ID, 選挙名, 選挙略称, 名簿区分, 執行区分, 執行日) VALUES (91, '参議院議員通常選挙', '参院', '0', 1, ?)", Day)
        Sql("INSERT INTO 選挙情報 (ID, 選挙名, 選挙略称, 名簿区分, 執行区分, 執行日) VALUES (92, '知事選挙', '知事', '0', 2, ?)", Day)
        ' There are two voters on the day: 9001 (male, born 1962/08/20) and 9002 (female, born
        ' 2000/01/01).
        Voter(mDb, 9001, "001", 1, "ﾔﾏﾀﾞ ﾀﾛｳ", "山田　太郎", 19620820)
        Voter(mDb, 9002, "002", 2, "ｽｽﾞｷ ﾊﾅｺ", "鈴木　花子", 20000101)
        ' Only 9001 gets 東町会, so the 自治会 column written later is blank for 9002.
        Sql("INSERT INTO 選挙人台帳付帯情報 (個人番号, 名簿区分, 執行日, 項目１) VALUES (9001, '0', ?, '東町会')", Day)
        ' Only 9002 has a movement row (code 12), so the transfer's CD column writes 12 for her
        ' and 00 for 9001.
        Sql("INSERT INTO 選挙人異動情報 (個人番号, 名簿区分, 執行日, 異動事由種別, 異動事由コード, 異動日) VALUES (9002, '0', ?, 0, 12, 20310601)", Day)
        ' 9001 voted in election 91 five days before the day, at place "01", with state "6", and
        ' 9002 has no vote on the server.
        Vote(mDb, 9001, 91, "6", Day.AddDays(-5), "01")
        ' This reloads the election data the screens read, and it must follow the inserts of
        ' elections 91 and 92.
        AppGlobal.Election.GetData(AppGlobal.DB)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mDb.MyConnection.Close()
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>
    ''' The values fill the ? placeholders in the order given.
    ''' </summary>
    Private Sub Sql(ByVal strSql As String, ByVal ParamArray values() As Object)
        mDb.ExecuteNonQuery(strSql, values)
    End Sub

    Private Shared Sub Voter(db As Object, no As Integer, ku As String, sex As Integer, kana As String, kanji As String, birth As Integer, Optional modified As Object = Nothing)
        db.ExecuteNonQuery("INSERT INTO 選挙人台帳 (個人番号, 名簿区分, 執行日, 執行日ID, 投票区コード, 簿冊番号, 頁番号, 行番号, 性別, カナ氏名, 漢字氏名, 生年月日, 選挙人属性, 修正日)" &
                           " VALUES (?, '0', ?, 5, ?, 1, 1, 1, ?, ?, ?, ?, '1', ?)", no, Day, ku, sex, kana, kanji, birth, modified)
    End Sub

    ''' <summary>
    ''' 処理ID 1 and 受付区分 '11' are fixed for every inserted vote.
    ''' </summary>
    Private Shared Sub Vote(db As Object, no As Integer, id As Integer, state As String, voted As Date, place As String)
        db.ExecuteNonQuery("INSERT INTO 投票情報 (個人番号, 名簿区分, 執行日, 選挙ID, 処理ID, 受付区分, 投票状態, 投票日, 投票場所) VALUES (?, '0', ?, ?, 1, '11', ?, ?, ?)",
                           no, Day, id, state, voted, place)
    End Sub

    Private Function Rows(ByVal strSql As String) As String()
        ' Day is the only parameter passed, so each query must have exactly one ?. Each row
        ' becomes its columns joined by "|", with every value passed through CDB.NullToSpace
        ' first.
        Return mDb.GetDataTable(strSql, Day).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(o) CDB.NullToSpace(o).ToString()))).ToArray()
    End Function

    ''' <summary>Answers the screen's message boxes as a user would (OK, or Cancel where the text holds cancelOn) and keeps their texts</summary>
    Private Class Answerer
        Implements IDisposable
        ''' <summary>
        ''' Texts are kept in the order the boxes appeared, and the merge test compares that order.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        ''' <summary>
        ''' A WinForms Timer ticks on the UI thread, so it still fires while the screen code sits in
        ''' a modal box's message loop, which is how those boxes get answered.
        ''' </summary>
        Private ReadOnly mTimer As New Timer With {.Interval = 50}
        Private ReadOnly mCancelOn As String

        Public Sub New(Optional cancelOn As String = Nothing)
            mCancelOn = cancelOn
            AddHandler mTimer.Tick, AddressOf Answer
            mTimer.Start()
        End Sub

        Private Sub Answer(sender As Object, e As EventArgs)
            ' ToArray takes a snapshot before any box is closed, so closing one does not change
            ' the collection being looped over.
            For Each dlg In Application.OpenForms.OfType(Of MessageDialog)().Where(Function(f) f.Visible).ToArray()
                ' For a MessageDialogError the text is read through a cast to that type, and for
                ' other boxes from MessageDialog itself.
                Dim text As String = If(TypeOf dlg Is MessageDialogError, DirectCast(dlg, MessageDialogError).MessageText, dlg.MessageText)
                Texts.Add(text)
                ' Closing a box without pressing OK is the Cancel answer, and it is given only
                ' when cancelOn was set and occurs in the text.
                If mCancelOn IsNot Nothing AndAlso text.Contains(mCancelOn) Then dlg.Close() Else dlg.ButtonOK.PerformClick()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Disposing the timer stops the answering, so boxes that appear after the Using block
            ' are left alone.
            mTimer.Dispose()
        End Sub
    End Class

    ''' <summary>Shows the screen and waits until its start-up (Load and Shown) is done</summary>
    Private Shared Sub Open(frm As Form, ready As Func(Of Boolean))
        frm.Show()
        ' Messages are pumped for at most 30 seconds, and if ready() still fails by then the
        ' assert below fails the test.
        Dim limit As Date = Date.Now.AddSeconds(30)
        Do Until ready() OrElse Date.Now > limit
            Application.DoEvents()
        Loop
        Assert.True(ready())
    End Sub

    ''' <summary>Fills the transfer grid: each row is 変換区分, 桁数, 選挙, 項目名, フラグ, 一致時, 不一致時</summary>
    Private Shared Sub Layout(frm As ホスト連携_ホスト転送, ParamArray items() As String)
        ' The grid is found by name among nested controls, and values start at column 1, so column
        ' 0 is never written by this helper.
        Dim dgv As DataGridView = DirectCast(frm.Controls.Find("dgv転送項目", True)(0), DataGridView)
        dgv.CurrentCell = Nothing
        For r As Integer = 0 To items.Length - 1
            Dim v() As String = items(r).Split("|"c)
            For c As Integer = 0 To v.Length - 1
                dgv(c + 1, r).Value = v(c)
            Next
        Next
    End Sub

    Private Shared Function Lines(file As String, enc As Encoding) As String()
        ' Splitting on CRLF with empty entries removed means the record end written after the last
        ' line adds no extra element.
        Return enc.GetString(IO.File.ReadAllBytes(file)).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub HostTransfer_SavesTheLayout_AndWritesItFixedInShiftJis_AndAsUtf8Csv()
        ' Code page 932 is Shift_JIS.
        Dim sjis As Encoding = Encoding.GetEncoding(932)
        Dim fixedFile As String = Path.Combine(mDir, "host.txt")
        Using ans As New Answerer()
            Using frm As New ホスト連携_ホスト転送()
                ' An enabled extract button is the sign that the screen has finished loading.
                Open(frm, Function() frm.cmd抽出実行.Enabled)
                frm.cmbレイアウト設定.Text = "固定長"
                ' Traced for 9001: TN|10 gives 0000009001 and TD|8 gives 19620820. TW|7 gives
                ' S370820 (Showa 37). TF|1 with flag 1 writes M for sex 1 and F otherwise. The two
                ' &H rows with 13 and 10 end each record with CR LF.
                Layout(frm, "TN|10||個人番号", "TK|6||漢字氏名", "TC|10||カナ氏名", "TD|8||生年月日", "TW|7||生年月日", "TF|1||性別|1|M|F",
                       "TC|1||名簿区分", "TC|2|01|投票状態", "CD|2", "TC|6||自治会", "&H|||13", "&H|||10")
                ' With no output file entered, extracting only asks for one, and the layout is
                ' then saved with the file name.
                frm.cmd抽出実行.PerformClick()
                Assert.Contains(ans.Texts, Function(t) t.StartsWith("転送するファイルを入力してください。"))
                frm.txt出力ファイル.Text = fixedFile
                frm.cmd設定更新.PerformClick()
                Assert.Contains("転送設定データを登録しました。", ans.Texts)
            End Using
            ' a new screen loads the saved layout (the newest first) and writes from it
            Using frm As New ホスト連携_ホスト転送()
                Open(frm, Function() frm.cmd抽出実行.Enabled)
                Assert.Equal("固定長", frm.cmbレイアウト設定.Text)
                frm.cmd抽出実行.PerformClick()
                ' 9002 has no vote and no 町会, so her vote field is two spaces and her 自治会 field
                ' six spaces.
                Assert.Equal({"0000009001山田　太郎　ﾔﾏﾀﾞ ﾀﾛｳ  19620820S370820MA1600東町会   ",
                              "0000009002鈴木　花子　ｽｽﾞｷ ﾊﾅｺ  20000101H120101FA  12      "}, Lines(fixedFile, sjis))
                Assert.Contains("抽出処理を終了いたしました。", ans.Texts)

                frm.cmbファイル形式.SelectedIndex = 1
                frm.cmb文字コード.SelectedIndex = 3
                frm.cmbBOM.SelectedIndex = 1
                frm.txt出力ファイル.Text = Path.Combine(mDir, "host.csv")
                frm.cmd抽出実行.PerformClick()
                ' The first byte is the '0' of 0000009001, so with this BOM choice the UTF-8 file
                ' starts without a BOM.
                Assert.Equal(AscW("0"c), File.ReadAllBytes(frm.txt出力ファイル.Text)(0))
                ' In CSV form each field keeps the padding of its width, fields are joined by
                ' commas, and the &H items leave no field of their own.
                Assert.Equal({"0000009001,山田　太郎　,ﾔﾏﾀﾞ ﾀﾛｳ  ,19620820,S370820,M,A,16,00,東町会   ",
                              "0000009002,鈴木　花子　,ｽｽﾞｷ ﾊﾅｺ  ,20000101,H120101,F,A,  ,12,      "}, Lines(frm.txt出力ファイル.Text, Encoding.UTF8))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HostTransfer_ConvertsByEveryRemainingCode()
        ' The layout is saved through the manager instead of the grid, and the screen then loads
        ' it as the only saved layout.
        Dim mgr As New Cホスト転送管理(mDb)
        Dim items() As String = {"TC|16||カナ氏名", "TJ|1||投票区コード", "Tw|7||生年月日", "DS|8", "DW|7", "Dw|7", "ZS|3", "ZC|2||AB", "ZZ|3",
                                 "&H|||9", "TC|2|01|受付区分", "&H|||13", "&H|||10"}
        Dim st項目() As Cホスト転送管理.st転送項目 = items.Select(Function(s, i)
                                                                   ' Appending "|||" guarantees at least four parts, so
                                                                   ' short rows such as "DS|8" still have v(2) and
                                                                   ' v(3). 項目ID numbers the rows from 1.
                                                                   Dim v() As String = (s & "|||").Split("|"c)
                                                                   Return New Cホスト転送管理.st転送項目 With {.項目ID = (i + 1).ToString, .変換区分 = v(0), .桁数 = v(1), .選挙番号 = v(2), .フィールド名 = v(3)}
                                                               End Function).ToArray()
        Dim st設定 As New Cホスト転送管理.st転送設定 With {.レイアウト名 = "コード", .転送ファイル = Path.Combine(mDir, "codes.txt"), .ファイル形式 = "2", .文字コード = "1",
                                                              .BOM有無 = "1", .名簿区分 = "0", .選挙人台帳抽出条件 = "3", .投票台帳抽出条件 = "3", .抽出形式 = "1", .名簿出力順で出力 = "0"}
        ' The layout must be stored before the screen opens, because the screen loads it while
        ' starting.
        Assert.True(mgr.転送設定登録(st設定, st項目, False))
        Using ans As New Answerer()
            Using frm As New ホスト連携_ホスト転送()
                Open(frm, Function() frm.cmd抽出実行.Enabled)
                frm.cmd抽出実行.PerformClick()
            End Using
        End Using
        Dim today As Date = Date.Today
        ' The expected text depends on the run date. For 2031/07/20, the year is 2031-2018 = 13,
        ' giving "130720". DW then writes R130720, Dw writes 5130720 and DS writes 20310720. Tw
        ' turns 9001's birthday into 3370820.
        Dim reiwa As String = (today.Year - 2018).ToString("00") & today.ToString("MMdd")
        Assert.Equal("ﾔﾏﾀﾞ ﾀﾛｳ 001    " & "3370820" & today.ToString("yyyyMMdd") & "R" & reiwa & "5" & reiwa & "   AB000" & vbTab & "K1",
                     Lines(Path.Combine(mDir, "codes.txt"), Encoding.GetEncoding(932))(0))
    End Sub

    <Theory>
    <InlineData(Cテキストベース.EncodingEnum.ShiftJis, "83 41")>
    <InlineData(Cテキストベース.EncodingEnum.Unicode, "FF FE A2 30")>
    <InlineData(Cテキストベース.EncodingEnum.Unicode_WithoutBOM, "A2 30")>
    <InlineData(Cテキストベース.EncodingEnum.UnicodeBigEndian, "FE FF 30 A2")>
    <InlineData(Cテキストベース.EncodingEnum.UnicodeBigEndian_WithoutBOM, "30 A2")>
    <InlineData(Cテキストベース.EncodingEnum.UTF8, "EF BB BF E3 82 A2")>
    <InlineData(Cテキストベース.EncodingEnum.UTF8_WithoutBOM, "E3 82 A2")>
    Public Sub テキスト作成_WritesTheChosenEncodingWithOrWithoutItsBom(enc As Cテキストベース.EncodingEnum, bytes As String)
        ' Each case writes the single full-width katakana ア and compares the file's bytes, BOM
        ' included, written as hex pairs.
        Dim file As String = Path.Combine(mDir, "t.txt")
        Dim txt As New Cテキスト作成
        Assert.True(txt.Open(file, enc))
        Assert.True(txt.テキスト１行出力("ア", False))
        txt.Close()
        Assert.Equal(bytes, BitConverter.ToString(IO.File.ReadAllBytes(file)).Replace("-", " "))
        ' Open returns False, rather than throwing, when the folder does not exist.
        Assert.False(txt.Open(Path.Combine(mDir, "no", "t.txt"), enc))
    End Sub

    ''' <summary>Imports the lines through ホスト連携_名簿データ取込 with the register layout (number, district, kana, kanji, birthday, 町会, movement) and gives its result text</summary>
    Private Function RegisterImport(ByVal lines As String) As String
        ' The file is written in Shift_JIS, and each call overwrites it and saves the layout "名簿"
        ' again.
        Dim file As String = Path.Combine(mDir, "host.csv")
        IO.File.WriteAllText(file, lines, Encoding.GetEncoding(932))
        Using frm As New ホスト連携_名簿データ取込()
            Open(frm, Function() frm.cmbレイアウト.Items.Count > 0)
            frm.txtレイアウト名.Text = "名簿"
            frm.txt取込ファイル.Text = file
            frm.chk論理エラーログ.Checked = True
            ' Each row is position|code|attribute|type|width|value. Positions 7 (codes 312 and
            ' 313) share one column and are told apart by the values 12 and 13. Only position 1 is
            ' marked required, through the last cell.
            For Each r In {"1|001|n10", "2|021|3", "3|042|30", "4|043|z30", "5|044|d||yyyymmdd", "6|920|20", "7|312|jiyu|0||12", "7|313|jiyu|0||13", "8|141|d||yyyymmdd"}
                Dim v() As String = (r & "|||").Split("|"c)
                frm.dgv取込項目.Rows.Add(v(0), v(1), "", "", v(2), v(3), v(4), v(5), v(0) = "1")
            Next
            frm.cmd設定更新.PerformClick()
            ' The layout is saved before the import runs, and the result text is read while the
            ' screen is still open.
            frm.cmd取込実行.PerformClick()
            Return frm.txt取込結果.Text
        End Using
    End Function

    <Fact>
    Public Sub RegisterImport_RegistersTheGoodRecords_AndLogsTheBadOneInstead()
        Using ans As New Answerer()
            ' The second record has a non-numeric number (X102) and month 13, so only the first
            ' record is registered.
            Dim result As String = RegisterImport("9101,001,ﾀﾅｶ ｲﾁﾛｳ,田中　一郎,19700401,西町会,12,20310610" & vbCrLf &
                                                  "X102,002,ﾔﾉ ﾕｷ,矢野　雪,19801301,,," & vbCrLf)
            Assert.Contains("データ取込を終了しました。", ans.Texts)
            Assert.Contains("新規登録件数　1", result)
        End Using
        ' The imported voter gets 選挙人属性 '1' although the file has no such column.
        Assert.Equal({"9101|001|ﾀﾅｶ ｲﾁﾛｳ|田中　一郎|19700401|1"}, Rows("SELECT 個人番号, 投票区コード, カナ氏名, 漢字氏名, 生年月日, 選挙人属性 FROM 選挙人台帳 WHERE 個人番号 > 9100 AND 執行日 = ?"))
        Assert.Equal({"9101|西町会"}, Rows("SELECT 個人番号, 項目１ FROM 選挙人台帳付帯情報 WHERE 個人番号 > 9100 AND 執行日 = ?"))
        Assert.Equal({"9101|0|12|20310610"}, Rows("SELECT 個人番号, 異動事由種別, 異動事由コード, 異動日 FROM 選挙人異動情報 WHERE 個人番号 > 9100 AND 執行日 = ?"))
        ' All nine grid rows are saved as layout items.
        Assert.Equal(9, CInt(mDb.ExecuteScalar("SELECT COUNT(*) FROM ホスト取込項目情報")))
        ' The newest 取込*.log in the error log folder belongs to this import.
        Dim log As String = IO.File.ReadAllText(Directory.GetFiles(AppGlobal.System.ErrorLogDirFullPath, "取込*.log").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last(), Encoding.GetEncoding(932))
        Assert.Contains("行2 強制登録不可" & vbTab & "データ「X102,002,ﾔﾉ ﾕｷ,矢野　雪,19801301,,,」", log)
        Assert.Contains("列:1" & vbTab & vbTab & "データ「X102」" & vbTab & "エラー内容「数値以外のデータ」", log)
        Assert.Contains("列:5" & vbTab & vbTab & "データ「19801301」" & vbTab & "エラー内容「日付形式不一致」", log)
    End Sub

    <Fact>
    Public Sub RegisterImport_AShortRecordTakesNoFieldOfTheRecordBefore()
        Using New Answerer()
            Dim result As String = RegisterImport("9101,001,ﾀﾅｶ ｲﾁﾛｳ,田中　一郎,19700401,西町会,12,20310610" & vbCrLf &
                                                  "9102,001,ﾔﾉ ﾕｷ,矢野　雪,19800101" & vbCrLf)
            Assert.Contains("新規登録件数　2", result)
        End Using
        Assert.Equal({"9101|西町会"}, Rows("SELECT 個人番号, 項目１ FROM 選挙人台帳付帯情報 WHERE 個人番号 > 9100 AND 執行日 = ?"))
        Assert.Equal({"9101|0|12|20310610"}, Rows("SELECT 個人番号, 異動事由種別, 異動事由コード, 異動日 FROM 選挙人異動情報 WHERE 個人番号 > 9100 AND 執行日 = ?"))
    End Sub

    ''' <summary>A register import engine with one layout row at position 1, checked as the import screen does</summary>
    Private Function Engine(code As String, attr As String, type As String, required As Boolean) As Cホスト項目設定管理
        ' The order is 初期設定, then 設定クリア, then 設定追加, and the layout must pass 設定チェック before records
        ' can be checked. errs holds one entry for the single row.
        Dim eng As New Cホスト項目設定管理(mDb)
        Assert.True(eng.初期設定())
        eng.設定クリア()
        eng.設定追加("1", New Cホスト項目設定管理.st項目設定 With {.str項目CD = code, .bln必須 = required, .str属性 = attr, .str型 = type, .str幅 = "", .str該当値 = ""})
        Dim errs(0) As Cホスト項目設定管理.st項目設定エラー
        Assert.True(eng.設定チェック(Cホスト項目設定管理.ファイル形式enum.ＣＳＶ, errs))
        Return eng
    End Function

    ''' <summary>
    ''' Each case gives the code, attribute, type, required flag, input value, the expected error
    ''' flag name, and the field and value stored on success. For example, "00012" under n10 is
    ''' stored as "12", and 20310229 fails because 2031 is no leap year.
    ''' </summary>
    <Theory>
    <InlineData("001", "n10", "", False, "00012", "", "個人番号", "12")>
    <InlineData("001", "n10", "", False, "12A4", "bln非数値データ", "", "")>
    <InlineData("001", "n10", "", True, "", "bln必須項目未設定", "", "")>
    <InlineData("044", "d", "yyyymmdd", False, "20310228", "", "生年月日", "20310228")>
    <InlineData("044", "d", "yyyymmdd", False, "20310229", "bln日付形式不一致", "", "")>
    <InlineData("043", "z10", "", False, "Mori", "bln全角項目半角あり", "", "")>
    <InlineData("041", "n1", "", False, "3", "bln項目コード未登録", "", "")>
    <InlineData("042", "5", "", False, "ABCDEF", "blnデータ長オーバー", "", "")>
    <InlineData("021", "c02", "", False, "002", "", "投票区", "002")>
    <InlineData("021", "c02", "", False, "009", "bln項目コード未登録", "", "")>
    Public Sub ImportEngine_ChecksEachFieldByItsAttribute(code As String, attr As String, type As String, required As Boolean, value As String,
                                                         errorFlag As String, field As String, stored As String)
        Dim eng As Cホスト項目設定管理 = Engine(code, attr, type, required)
        Dim errs() As Cホスト項目設定管理.st取込エラー = Nothing
        Dim force As Boolean = False
        ' The record is passed as an array of one field, and errs and force are filled by
        ' reference.
        Dim ok As Boolean = eng.取込データ識別({value}, errs, force)
        Assert.Equal(errorFlag = "", ok)
        If errorFlag <> "" Then
            ' The error flag is read by reflection using the field name from the case, so a
            ' renamed field fails here at run time.
            Assert.True(CBool(GetType(Cホスト項目設定管理.st取込エラー).GetField(errorFlag).GetValue(errs(0))))
        Else
            ' On success the stored value is read, also by reflection, from the named field of
            ' ＤＢ登録データ.
            Assert.Equal(stored, GetType(C選挙人台帳管理.st選挙人台帳).GetField(field).GetValue(eng.ＤＢ登録データ))
        End If
    End Sub

    <Fact>
    Public Sub ImportEngine_RefusesALayoutWhoseFieldsCannotBeToldApart()
        ' In fixed-length form, position 1 has width 10. Position 5 holds two items with different
        ' widths (20 and 10) and no value to tell them apart. errs gets one entry per row.
        Dim eng As New Cホスト項目設定管理(mDb)
        eng.設定追加("1", New Cホスト項目設定管理.st項目設定 With {.str項目CD = "001", .str属性 = "n10", .str幅 = "10", .int行番号 = 0, .str該当値 = ""})
        eng.設定追加("5", New Cホスト項目設定管理.st項目設定 With {.str項目CD = "042", .str属性 = "20", .str幅 = "20", .int行番号 = 1, .str該当値 = ""})
        eng.設定追加("5", New Cホスト項目設定管理.st項目設定 With {.str項目CD = "043", .str属性 = "z20", .str幅 = "10", .int行番号 = 2, .str該当値 = ""})
        Dim errs(2) As Cホスト項目設定管理.st項目設定エラー
        Assert.False(eng.設定チェック(Cホスト項目設定管理.ファイル形式enum.固定長, errs))
        Assert.True(errs(0).bln項目重なり AndAlso errs(1).bln項目重なり)
        Assert.True(errs(1).bln該当値未設定_複数項目 AndAlso errs(2).bln幅不統一)
    End Sub

    <Fact>
    Public Sub DayMerge_MergesThePlacesMdbsIntoTheServersRowsOfTheDay()
        ' The loop climbs from the running binary's folder to the first parent that holds a
        ' "stubs" folder, then takes the ValroVio.mdb under src/bin whose path contains "Data".
        Dim root As String = My.Application.Info.DirectoryPath
        Do Until Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim template As String = Directory.GetFiles(Path.Combine(root, "src", "bin"), "ValroVio.mdb", SearchOption.AllDirectories).Where(Function(f) f.Contains("Data")).First()
        ' both places start from the day's register; 001 changed 9001's record and took 9001's vote for 92, 002 took 9002's vote
        For Each place In {"001", "002"}
            Dim mdbFile As String = Path.Combine(mDir, place & ".mdb")
            IO.File.Copy(template, mdbFile)
            Dim mdb As New clsOperateMDB
            mdb.OpenConnection(mdbFile)
            Dim jet As New CDB_Jet
            ' Only the connection string is taken from clsOperateMDB, and its own connection is
            ' closed before the Jet connection opens the same file.
            jet.MyConnection.ConnectionString = mdb.mConnection.ConnectionString
            mdb.CloseConnection()
            jet.MyConnection.Open()
            ' CObj is needed because If(…, Day, Nothing) would type the result as Date and turn
            ' Nothing into 0001/01/01, not a null. Place 001 sets 修正日 and a changed birthday,
            ' 19620821.
            Voter(jet, 9001, "001", 1, "ﾔﾏﾀﾞ ﾀﾛｳ", "山田　太郎", If(place = "001", 19620821, 19620820), If(place = "001", CObj(Day), Nothing))
            Voter(jet, 9002, "002", 2, "ｽｽﾞｷ ﾊﾅｺ", "鈴木　花子", 20000101)
            Vote(jet, 9001, 91, "6", Day.AddDays(-5), "01")
            ' Place 001 holds 9001's vote for 92, and place 002 holds 9002's vote for 91. Both
            ' also hold the earlier vote for 91.
            If place = "001" Then Vote(jet, 9001, 92, "7", Day, "001") Else Vote(jet, 9002, 91, "7", Day, "002")
            jet.ExecuteNonQuery("INSERT INTO 投票立会人情報 (選挙ID, 投票日, 投票場所, 選任種別, 立会人ID, 立会人名) VALUES (91, ?, ?, '1', 1, '立会人')", Day, place)
            jet.MyConnection.Close()
        Next
        ' the server has a vote that no place has: the cross-check logs it, and the merge replaces it
        Vote(mDb, 9002, 92, "1", Day.AddDays(-10), "01")

        ' Only the box asking whether to view the log is cancelled, and every other box gets OK.
        Using ans As New Answerer("ログを参照しますか")
            Using frm As New 上流連携_当日用合算処理()
                Open(frm, Function() frm.cmd合算.Enabled)
                frm.txtＭＤＢフォルダー.Text = mDir
                frm.cmd合算.PerformClick()
                Assert.Equal({"合算処理を開始します。" & vbCrLf & "宜しいですか？", "データ照合が完了しました。" & vbCrLf & "ログを参照しますか？", "処理を続行しますか？"}, ans.Texts)
                Assert.StartsWith("終了しました。", frm.lbl状態2.Text)
            End Using
        End Using
        ' 9002's server-only vote for 92 is gone, and the places' votes are kept alongside the
        ' earlier vote for 91.
        Assert.Equal({"9001|91|6", "9001|92|7", "9002|91|7"}, Rows("SELECT 個人番号, 選挙ID, 投票状態 FROM 投票情報 WHERE 執行日 = ? ORDER BY 個人番号, 選挙ID"))
        ' 9001's corrected birthday from place 001 replaces the server's 19620820.
        Assert.Equal({"9001|19620821", "9002|20000101"}, Rows("SELECT 個人番号, 生年月日 FROM 選挙人台帳 WHERE 執行日 = ? ORDER BY 個人番号"))
        Assert.Equal({"001", "002"}, Rows("SELECT 投票場所 FROM 投票立会人情報 WHERE 投票日 = ? ORDER BY 投票場所"))
        ' Single requires exactly one 照合*.log, written into the .mdb folder.
        Dim log As String = IO.File.ReadAllText(Directory.GetFiles(mDir, "照合*.log").Single(), Encoding.GetEncoding(932))
        Assert.Contains("不在交付 ⇒ ﾃﾞｰﾀなし", log)
        Assert.Contains("9001 ﾔﾏﾀﾞ ﾀﾛｳ            19620821    名簿修正されています。", log)
    End Sub

    <Fact>
    Public Sub DayMerge_AFileThatIsNoMdbShowsAnErrorAndLeavesTheScreenUsable()
        ' The file has an .mdb name but holds plain text, so opening it as a database fails.
        IO.File.WriteAllText(Path.Combine(mDir, "001.mdb"), "no database")
        Using ans As New Answerer()
            Using frm As New 上流連携_当日用合算処理()
                Open(frm, Function() frm.cmd合算.Enabled)
                frm.txtＭＤＢフォルダー.Text = mDir
                frm.cmd合算.PerformClick()
                Assert.Contains(ans.Texts, Function(t) t.Contains("エラーが発生しました"))
                ' After the error box, both the merge button and the back button are enabled
                ' again.
                Assert.True(frm.cmd合算.Enabled AndAlso frm.cmd戻る.Enabled)
            End Using
        End Using
    End Sub

End Class
