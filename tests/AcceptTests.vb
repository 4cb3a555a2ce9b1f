Imports System.Data.Common
Imports System.Globalization
Imports System.Windows.Forms

''' <summary>
''' The acceptance screen 商会_検索登録 and the vote correction 情報修正_投票情報修正, opened over the menu as the program
''' opens them, on one election day with three members (青空商事 3 shares, 青空電機 2, みどり商店 1). A window that a job
''' opens is answered as a user would: a message with OK (its text kept), a picker with the row asked for.
''' </summary>
<Collection("database")>
Public Class AcceptTests
    Implements IDisposable

    ''' <summary>
    ''' The election day that every seeded row uses. DaySql is the same day as a SQL literal, so the
    ''' constructor, AddVote and Dispose all add and delete rows by one value.
    ''' </summary>
    Private Shared ReadOnly Day As New Date(2032, 5, 16)
    Private Const DaySql As String = "'2032/05/16'"
    ''' <summary>
    ''' Holds the text of each message box that Run answers, in the order it was answered. Tests
    ''' assert on it, often with Assert.Single, so a message nobody expected makes the test fail.
    ''' </summary>
    Private ReadOnly mMessages As New List(Of String)
    Private ReadOnly mLogin As Login
    ''' <summary>
    ''' The Background form that the log-in leaves in AppGlobal.BackRef. Screens are shown with it
    ''' as their owner, as the menu shows them.
    ''' </summary>
    Private ReadOnly mMenu As Background

    ''' <summary>商会_検索登録 as the menu opens it (FormIndex 800), its protected boxes and keys within reach</summary>
    Private Class Screen
        Inherits 商会_検索登録
        Public Sub New()
            ' Index is set before the form is shown, so the base form starts with the same Index
            ' the menu gives it.
            Index = FormIndex.商会_検索登録
        End Sub
        ''' <summary>投票区, 簿冊, 頁, 行</summary>
        Public Sub Number(ParamArray values() As String)
            ' The boxes are filled from the first one on. Number("999") sets only 投票区 and leaves
            ' the other boxes as they are. More than four values would run past the array.
            Dim boxes() As TextBox = {TxtPollsCode, TxtBookNum, TxtPageNum, TxtLineNum}
            For i As Integer = 0 To values.Length - 1
                boxes(i).Text = values(i)
            Next
        End Sub
        Public Sub Press(key As Keys)
            ' Calls the protected OnKeyDown directly. A function key then runs the form's KeyDown
            ' handling without a real keystroke and without focus on any box.
            OnKeyDown(New KeyEventArgs(key))
        End Sub
        ''' <summary>A scan: the code typed into the first number box, then Enter</summary>
        Public Sub Scan(code As String)
            TxtPollsCode.Text = code
            ' Focus and then DoEvents let the focus events finish before Enter is pressed, so
            ' Enter is handled with the first number box active, as after a real scan.
            TxtPollsCode.Focus()
            Application.DoEvents()
            Press(Keys.Enter)
        End Sub
        ''' <summary>A click on share n</summary>
        Public Sub Click(share As Integer)
            ' The share labels are named Lbl01, Lbl02 and so on. Click(2) passes Lbl02 as sender
            ' to the click handler, as a real click would.
            SenkyokenKoSuu_Click(Controls("Lbl" & share.ToString("00")), EventArgs.Empty)
        End Sub
        Public Sub AcceptDay(text As String)
            TxtAcceptDay.Text = text
        End Sub
        Public Function Share(n As Integer) As String
            ' This reads the same label. The tests expect "済" for an accepted share and the
            ' share's own number otherwise.
            Return Controls("Lbl" & n.ToString("00")).Text
        End Function
        ''' <summary>累積枚数</summary>
        Public ReadOnly Property Total As String
            Get
                Return LbTotalCount.Text
            End Get
        End Property
        Public ReadOnly Property Selected As Integer
            Get
                ' Returns whatever the base form reports. The scan test expects 1 after a code
                ' whose branch is 01.
                Return GetSelectedSenkyokenKoSuu()
            End Get
        End Property
        ''' <summary>Whether the age check passes for the member born on the day (yyyyMMdd) accepted on the day, for election 1</summary>
        Public Function OldEnough(birthday As Integer, acceptDay As Date) As Boolean
            ' ElectionInfo is cleared and given only election 1's data, so the age check works on
            ' that election alone.
            ElectionInfo.Clear()
            ElectionInfo.Add(AppGlobal.Election.GetElectionData(1))
            Return CheckVoteAcceptAge(Nothing, acceptDay, birthday, Nothing, Nothing, False)
        End Function
    End Class

    ''' <summary>情報修正_投票情報修正 on one member, as F7 of an acceptance screen opens it</summary>
    Private Class Correction
        Inherits 情報修正_投票情報修正
        Public Sub New(person As Long)
            ' "0" is the 名簿区分 that every seeded member and vote carries. Day is their 執行日.
            MyBase.New(person, "0", Day)
        End Sub
        ''' <summary>Row's current value (column 1) or value to save (column 2)</summary>
        Public Property Cell(row As Integer, Optional column As Integer = 2) As String
            Get
                ' The grid is indexed as (column, row). In the tests, row 10 holds 投票処理端末 and row
                ' 6 holds 投票方法 by name.
                Return CStr(DgvElectionList(column, row).Value)
            End Get
            Set(value As String)
                DgvElectionList(column, row).Value = value
            End Set
        End Property
        Public Sub Save()
            ' PerformClick raises the button's Click as a user click would. Its confirmation boxes
            ' are answered only when Save runs inside Run.
            BtnUpdate.PerformClick()
        End Sub
        Public Sub CopyTo(index As Integer)
            ' The copy target is chosen by its position in the list before the copy button is
            ' clicked.
            CmbCopy.SelectedIndex = index
            BtnCopy.PerformClick()
        End Sub
    End Class

    Public Sub New(ByVal fixture As SqlServerFixture)
        ' Seeds two elections on one day, 執行日ID 1, reception place 01 (本所) and three members. The
        ' Member birth values 7201, 7202 and 19800515 are the numbers that the search tests type
        ' into TxtPersonNumber.
        Exec("INSERT INTO [選挙情報]([ID],[選挙名],[名簿区分],[執行日]) VALUES(1,N'議員選挙','0'," & DaySql & ")",
             "INSERT INTO [選挙情報]([ID],[選挙名],[名簿区分],[執行日]) VALUES(2,N'会頭選挙','0'," & DaySql & ")",
             "INSERT INTO [執行日IDマスタ]([CodeI],[DataD]) VALUES(1," & DaySql & ")",
             "INSERT INTO [汎用マスタ]([ID],[CodeI],[DataI],[DataS]) VALUES('BCD00',6,1,'00000000')",
             "INSERT INTO [受付場所情報]([受付場所コード],[受付場所名]) VALUES('01',N'本所')",
             Member(72000001, 1, "3", 7201, "ｱｵｿﾞﾗｼｮｳｼﾞ", "青空商事"), Member(72000002, 2, "2", 7202, "ｱｵｿﾞﾗﾃﾞﾝｷ", "青空電機"),
             Member(72000003, 3, "1", 19800515, "ﾐﾄﾞﾘｼｮｳﾃﾝ", "みどり商店"))
        ' Each entry is "c_id,key,text", and the key goes into both c_key and c_skey. For example
        ' "03,2,本人投票" gives the row that lets the correction save 本人投票 as 投票方法 "2".
        For Each code In {"03,1,代理投票", "03,2,本人投票", "R7,01,期日前", "12,6,期日前", "04,1,仕事", "31,1,受理"}
            Dim part() As String = code.Split(","c)
            Exec(String.Format("INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data]) VALUES('{0}','{1}','{1}',N'{2}')", part(0), part(1), part(2)))
        Next
        ' the program's start: log-in (its migrations make the master views), then the menu
        mLogin = New Login()
        mLogin.Show()
        ' Pumps messages for up to 60 seconds until the ID box is visible, then goes on whether or
        ' not it is.
        Dim limit As Date = Date.Now.AddSeconds(60)
        Do While Not mLogin.TxtLoginID.Visible AndAlso Date.Now < limit
            Application.DoEvents()
        Loop
        mLogin.TxtLoginID.Text = "admin"
        mLogin.TxtPassword.Text = "admin"
        ' The click logs in, and DoEvents lets the menu open before BackRef is read.
        mLogin.BtnLogin.PerformClick()
        Application.DoEvents()
        mMenu = DirectCast(AppGlobal.BackRef, Background)
        ' These captions are set for each test object and set back to Nothing in Dispose.
        AppGlobal.System.AcceptTextVote = "投票区"
        AppGlobal.System.AcceptTextBook = "簿冊"
        AppGlobal.System.AcceptTextPage = "頁"
        AppGlobal.System.AcceptTextLine = "行"
        AppGlobal.System.AcceptTextElect = "枝番"
    End Sub

    ''' <summary>
    ''' Closes the menu and the log-in and logs out first. Then it deletes exactly what the
    ''' constructor, AddVote and the accept tests added, by the same keys and by DaySql.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mMenu.Close()
        mLogin.Dispose()
        AppGlobal.User.Logout()
        AppGlobal.System.AcceptTextVote = Nothing
        AppGlobal.System.AcceptTextBook = Nothing
        AppGlobal.System.AcceptTextPage = Nothing
        AppGlobal.System.AcceptTextLine = Nothing
        AppGlobal.System.AcceptTextElect = Nothing
        Exec("DELETE FROM [選挙情報] WHERE [ID] IN (1,2)", "DELETE FROM [執行日IDマスタ] WHERE [DataD]=" & DaySql,
             "DELETE FROM [汎用マスタ] WHERE [ID]='BCD00'", "DELETE FROM [受付場所情報] WHERE [受付場所コード]='01'",
             "DELETE FROM [選挙人台帳] WHERE [執行日]=" & DaySql, "DELETE FROM [投票情報] WHERE [執行日]=" & DaySql,
             "DELETE FROM [SENCOM] WHERE [c_id] IN ('03','R7','12','04','31')")
        ' Reads the election data into AppGlobal.Election again once elections 1 and 2 are gone.
        AppGlobal.Election.GetData(AppGlobal.DB)
    End Sub

    Private Shared Function Member(number As Long, line As Integer, shares As String, birth As Integer, kana As String, name As String) As String
        Return String.Format("INSERT INTO [選挙人台帳]([個人番号],[名簿区分],[執行日],[執行日ID],[投票区コード],[簿冊番号],[頁番号],[行番号],[性別],[続柄コード],[生年月日],[カナ氏名],[漢字氏名],[選挙人属性]) " &
                             "VALUES({0},'0',{1},1,'001',1,1,{2},1,'{3}',{4},N'{5}',N'{6}','01')", number, DaySql, line, shares, birth, kana, name)
    End Function

    Private Shared Sub Exec(ParamArray sqls() As String)
        ' Each call opens the program's connection, reuses its first data command for every
        ' statement in turn, and closes the connection.
        AppGlobal.DB.OpenConnection()
        Dim cmd As DbCommand = AppGlobal.DB.GetDataCommand()(0)
        For Each statement In sqls
            cmd.CommandText = statement
            cmd.ExecuteNonQuery()
        Next
        AppGlobal.DB.CloseConnection()
    End Sub

    Private Shared Function Votes(person As Long) As DataRowCollection
        ' Ordered by 選挙ID and then 処理ID, so rows(0) is election 1's earliest record, which the
        ' tests index by position.
        Return AppGlobal.DB.GetDataTable("SELECT * FROM [投票情報] WHERE [個人番号]=" & person & " ORDER BY [選挙ID],[処理ID];").Rows
    End Function

    ''' <summary>A vote of 2032/05/10 that the correction's rules accept (期日前, 投票事由 1, by proxy, at 本所)</summary>
    Private Shared Sub AddVote(person As Long, election As Integer, terminal As String)
        ' Adds 処理ID 1 and places the terminal in both terminal columns, with every date on
        ' 2032/05/10, before Day. UpdateUser 'admin' is the value that the stale-record test
        ' overwrites.
        Exec(String.Format("INSERT INTO [投票情報]([個人番号],[名簿区分],[執行日],[選挙ID],[処理ID],[受付区分],[投票状態],[投票事由],[名簿対照処理日時],[名簿対照処理端末]," &
                           "[投票日],[投票方法],[投票結果],[投票場所],[投票処理日時],[投票処理端末],[UpdateUser]) VALUES({0},'0',{1},{2},1,'01','6','1'," &
                           "'2032/05/10 09:00:00','{3}','2032/05/10','1','1','01','2032/05/10 09:00:00','{3}','admin')", person, DaySql, election, terminal))
    End Sub

    ''' <summary>Runs a job; each window it opens is answered after the job's handler returns to the message loop</summary>
    ''' <param name="onForm">answers a window that is no message box (and closes it)</param>
    Private Sub Run(job As Action, Optional onForm As Action(Of Form) = Nothing)
        ' Forms that are already open (the log-in, the menu, the screen) are marked handled at the
        ' start. HashSet.Add returns False for a form already in the set, so each new dialog is
        ' answered once.
        Dim handled As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        ' A Windows Forms timer ticks on the UI thread and only while messages are pumped. While
        ' the job is in a modal loop such as ShowDialog, the ticks still arrive every 100 ms.
        Using timer As New Timer() With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                        ' Hidden and modeless forms are skipped, so only modal dialogs are
                        ' answered.
                        If Not frm.Visible OrElse Not frm.Modal OrElse Not handled.Add(frm) Then Continue For
                        ' BeginInvoke posts the answer to the message loop. The click or close
                        ' then runs after the tick handler returns, inside the dialog's own modal
                        ' loop.
                        frm.BeginInvoke(New MethodInvoker(
                            Sub()
                                If TypeOf frm Is MessageDialog Then
                                    ' The text is read through MessageDialogError when the dialog
                                    ' is one and through MessageDialog otherwise. Every message
                                    ' box, including a confirmation, is then answered with OK.
                                    Dim err As MessageDialogError = TryCast(frm, MessageDialogError)
                                    mMessages.Add(If(err Is Nothing, DirectCast(frm, MessageDialog).MessageText, err.MessageText))
                                    DirectCast(frm, MessageDialog).ButtonOK.PerformClick()
                                ElseIf onForm IsNot Nothing Then
                                    onForm(frm)
                                Else
                                    frm.Close()
                                End If
                            End Sub))
                    Next
                End Sub
            ' The timer starts before the job, so a dialog the job opens at once is still found.
            ' Using disposes the timer when the job returns, so nothing is answered after Run.
            timer.Start()
            job()
        End Using
    End Sub

    ''' <summary>A picker (AcceptSelectList, 情報修正_投票情報_選択) answered with its row</summary>
    Private Shared Function Pick(row As Integer) As Action(Of Form)
        Return Sub(frm)
                   Dim list As AcceptSelectList = TryCast(frm, AcceptSelectList)
                   Dim grid As DataGridView = If(list IsNot Nothing, list.DgvVoter, DirectCast(frm, 情報修正_投票情報_選択).DgvVote)
                   ' Rows count from 0. The first visible cell is used because a DataGridView
                   ' refuses an invisible cell as its CurrentCell.
                   grid.CurrentCell = grid.Rows(row).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                   If list IsNot Nothing Then list.BtnSelect.PerformClick() Else DirectCast(frm, 情報修正_投票情報_選択).BtnSelect.PerformClick()
               End Sub
    End Function

    ''' <summary>Opens the screen over the menu, runs the job on it and closes it</summary>
    Private Sub OnScreen(job As Action(Of Screen))
        Dim frm As New Screen()
        ' Shown as owned by the menu, and DoEvents lets the load and show events finish. Finally
        ' closes the screen even when an assertion fails.
        frm.Show(mMenu)
        Application.DoEvents()
        Try
            job(frm)
        Finally
            frm.Close()
        End Try
    End Sub

    ''' <summary>Opens the correction on the member (its vote of the picker's row), runs the job on it and closes it</summary>
    Private Sub OnCorrection(person As Long, row As Integer, job As Action(Of Correction))
        Dim frm As New Correction(person)
        ' Showing the correction opens the vote picker, so the Show call runs inside Run and the
        ' picker is answered with Pick(row). Row 0 is the member's first vote.
        Run(Sub()
                frm.Show(mMenu)
                Application.DoEvents()
            End Sub, Pick(row))
        Try
            job(frm)
        Finally
            frm.Close()
        End Try
    End Sub

    <Theory>
    <InlineData("number", 72000002L)>
    <InlineData("kana and member number", 72000001L)>
    <InlineData("member number", 72000003L)>
    Public Sub Search_ShowsTheMember(kind As String, person As Long)
        OnScreen(Sub(frm)
            Select Case kind
                Case "number" : frm.Number("001", "1", "1", "2")
                Case "kana and member number" : frm.TxtNameKana.Text = "ｱｵｿﾞﾗ" : frm.TxtPersonNumber.Text = "7201"
                Case Else : frm.TxtPersonNumber.Text = "19800515"
            End Select
            Run(Sub() frm.Press(Keys.F1))
            Assert.Empty(mMessages)
            Assert.Equal(FormAcceptStateKind.DATA, frm.State)
            Assert.Equal(person, frm.KeyPersonNumber)
        End Sub)
    End Sub

    <Fact>
    Public Sub Scan_ShowsTheMemberAndSelectsTheShareOfTheBranchNumber()
        ' 個人番号 72000003, branch 01, 執行日ID 01 (compared as two digits), check digit
        OnScreen(Sub(frm)
            ' Run is used so that a message from the scan is recorded rather than left waiting.
            Run(Sub() frm.Scan("7200000301010"))
            Assert.Empty(mMessages)
            Assert.Equal(72000003L, frm.KeyPersonNumber)
            Assert.Equal(1, frm.Selected)
        End Sub)
    End Sub

    <Fact>
    Public Sub Search_WithSeveralHitsShowsTheOneChosenInTheList()
        OnScreen(Sub(frm)
            frm.TxtNameKana.Text = "ｱｵｿﾞﾗ"
            ' The kana matches 72000001 and 72000002, so a picker opens. The test expects the
            ' second row, Pick(1), to be 72000002.
            Run(Sub() frm.Press(Keys.F1), Pick(1))
            Assert.Equal(72000002L, frm.KeyPersonNumber)
        End Sub)
    End Sub

    <Theory>
    <InlineData("", "条件")>
    <InlineData("999", "登録されていません")>
    Public Sub Search_WithAnEmptyOrUnknownNumberShowsTheProgramsMessage(polls As String, text As String)
        OnScreen(Sub(frm)
            ' "" leaves every box empty. "999" is a 投票区 no member has. Each must give exactly one
            ' message, and the screen must stay in NODATA.
            frm.Number(polls)
            Run(Sub() frm.Press(Keys.F1))
            Assert.Contains(text, Assert.Single(mMessages))
            Assert.Equal(FormAcceptStateKind.NODATA, frm.State)
        End Sub)
    End Sub

    <Fact>
    Public Sub Accept_WritesOneVotePerShareAndTheNextSearchShowsThemVoted()
        OnScreen(Sub(frm)
            ' Member 72000001 has three shares. After F7 and a click on share 2, F5 is expected to
            ' write rows with 選挙ID 1 and 3 only, so the total is "2".
            frm.Number("001", "1", "1", "1")
            Run(Sub() frm.Press(Keys.F1))
            frm.Press(Keys.F7)
            frm.Click(2)
            Run(Sub() frm.Press(Keys.F5))
            Dim rows As DataRowCollection = Votes(72000001)
            Assert.Equal({1, 3}, rows.Cast(Of DataRow)().Select(Function(r) CInt(r("選挙ID"))))
            Assert.All(rows.Cast(Of DataRow)(), Sub(r)
                                                      Assert.Equal(0, CInt(r("処理ID")))
                                                      Assert.Equal("2", CStr(r("投票方法")))
                                                      Assert.Equal(Date.Today, CDate(r("投票日")))
                                                      Assert.Equal("01", CStr(r("カウンタ")))
                                                      Assert.True(IsDBNull(r("取消日時")))
                                                  End Sub)
            Assert.Equal("2", frm.Total)
            ' F11 sets the running total back to "0".
            frm.Press(Keys.F11)
            Assert.Equal("0", frm.Total)
        End Sub)
        ' A fresh screen searches the same member and shows the accepted shares 1 and 3 as "済",
        ' with share 2 still open.
        OnScreen(Sub(frm)
            frm.Number("001", "1", "1", "1")
            Run(Sub() frm.Press(Keys.F1))
            Assert.Equal({"済", "2", "済"}, {frm.Share(1), frm.Share(2), frm.Share(3)})
        End Sub)
    End Sub

    <Fact>
    Public Sub Accept_WithNoAcceptDayShowsTheProgramsErrorAndWritesNoVote()
        OnScreen(Sub(frm)
            frm.Number("001", "1", "1", "3")
            Run(Sub() frm.Press(Keys.F1))
            ' An empty accept day makes F5 fail with the program's update error and write no row.
            ' Share 1 still shows "1" when searched again.
            frm.AcceptDay("")
            frm.Click(1)
            Run(Sub() frm.Press(Keys.F5))
            Assert.Contains("投票情報の更新中にエラーが発生しました。", Assert.Single(mMessages))
            Assert.Empty(Votes(72000003))
            Run(Sub() frm.Press(Keys.F1))
            Assert.Equal("1", frm.Share(1))
        End Sub)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Cancel_SetsTheCancelTimeOfTheMarkedSharesOrOfAllWhenNoneIsMarked(mark As Boolean)
        OnScreen(Sub(frm)
            ' Member 72000002 has both shares accepted (rows 選挙ID 1 and 2, 処理ID 0). With mark set,
            ' share 2 is clicked before F9, so only it is cancelled. Without it, F9 cancels both,
            ' and the message text differs.
            frm.Number("001", "1", "1", "2")
            Run(Sub() frm.Press(Keys.F1))
            frm.Click(1)
            frm.Click(2)
            Run(Sub() frm.Press(Keys.F5))
            If mark Then frm.Click(2)
            Run(Sub() frm.Press(Keys.F9))
            Assert.Contains(If(mark, "指定された口数内訳", "【全て】"), Assert.Single(mMessages))
            Dim rows As DataRowCollection = Votes(72000002)
            Assert.Equal(Not mark, Not IsDBNull(rows(0)("取消日時")))
            Assert.False(IsDBNull(rows(1)("取消日時")))
            Assert.Equal({If(mark, "済", "1"), "2"}, {frm.Share(1), frm.Share(2)})
            ' a cancelled share is accepted again with the next 処理ID
            frm.Click(2)
            Run(Sub() frm.Press(Keys.F5))
            Assert.Equal(1, CInt(Votes(72000002).Cast(Of DataRow)().Last(Function(r) CInt(r("選挙ID")) = 2)("処理ID")))
        End Sub)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub F8_OpensTheVoteStatusOfTheDayAndTheScreenIsUsableAfterIt(shown As Boolean)
        ' the member's day, or with none shown the day of the only election day
        OnScreen(Sub(frm)
            If shown Then
                frm.Number("001", "1", "1", "3")
                Run(Sub() frm.Press(Keys.F1))
            End If
            Dim report As 投票状況 = Nothing
            ' The report window is kept and closed from onForm. With no member shown, the only
            ' seeded election day is still expected.
            Run(Sub() frm.Press(Keys.F8), Sub(f)
                                              report = DirectCast(f, 投票状況)
                                              f.Close()
                                          End Sub)
            Assert.Equal(Day, report.p_sDayVal)
            ' The screen must be enabled again once the report has closed.
            Assert.True(frm.Enabled)
        End Sub)
    End Sub

    <Fact>
    Public Sub F12_ClosesTheScreenBackToTheMenu()
        ' OnScreen is not used here because F12 closes the form itself. Closing a modeless form
        ' disposes it, which IsDisposed shows.
        Dim frm As New Screen()
        frm.Show(mMenu)
        Application.DoEvents()
        frm.Press(Keys.F12)
        Application.DoEvents()
        Assert.True(frm.IsDisposed)
        Assert.True(mMenu.Enabled)
    End Sub

    <Fact>
    Public Sub F4_ClearsTheScreenForTheNextMember()
        OnScreen(Sub(frm)
            frm.Number("001", "1", "1", "3")
            Run(Sub() frm.Press(Keys.F1))
            ' F4 is expected to return to NODATA and empty both the kana box and the share labels.
            frm.Press(Keys.F4)
            Assert.Equal(FormAcceptStateKind.NODATA, frm.State)
            Assert.Equal({"", ""}, {frm.TxtNameKana.Text, frm.Share(1)})
        End Sub)
    End Sub

    <Theory>
    <InlineData(20140517, True)>
    <InlineData(20140518, False)>
    Public Sub CheckVoteAcceptAge_CountsTheAgeOnTheDayAfterTheAcceptDay(birthday As Integer, oldEnough As Boolean)
        ' 選挙権年齢 18 (the schema's default) on 2032/05/16: 18 at the end of the day before the 18th birthday
        OnScreen(Sub(frm)
            ' The age is 18 on 2032/05/16. Birthday 20140517 reaches 18 on 2032/05/17, the day
            ' after, so it passes. Birthday 20140518 reaches 18 on 2032/05/18, so it does not.
            Assert.Equal(oldEnough, frm.OldEnough(birthday, Day))
        End Sub)
    End Sub

    ''' <summary>The correction reads its date cells as a Japanese Windows does (ja-JP culture)</summary>
    Private Shared Sub InJapanese(job As Action)
        ' The thread culture is restored in Finally so that a failed test does not leave later
        ' tests in ja-JP.
        Dim saved As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("ja-JP")
        Try
            job()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub Correction_SavesAnEditThatTheNextSearchShows()
        ' The picker's row 0 is election 1's vote (PC-A). Save runs in Run, which answers the
        ' confirmation with OK, so both texts are recorded in order.
        AddVote(72000003, 1, "PC-A")
        AddVote(72000003, 2, "PC-B")
        InJapanese(Sub()
                       OnCorrection(72000003, 0, Sub(frm)
                           frm.Cell(10) = "PC-X"
                           Run(AddressOf frm.Save)
                       End Sub)
                       Assert.Equal({"投票情報を更新します。↓更新して宜しいですか？", "投票情報を更新しました。"}, mMessages)
                       Assert.Equal("PC-X", CStr(Votes(72000003)(0)("投票処理端末")))
                       ' Opening the correction again must show the saved terminal in the
                       ' current-value column.
                       OnCorrection(72000003, 0, Sub(frm)
                           Assert.Equal("PC-X", frm.Cell(10, 1))
                       End Sub)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Correction_RefusesARecordThatChangedSinceItWasShown()
        AddVote(72000003, 1, "PC-A")
        InJapanese(Sub()
                       OnCorrection(72000003, 0, Sub(frm)
                           ' UpdateUser is changed after the form has read the record. Save must
                           ' then refuse and leave PC-A in place.
                           Exec("UPDATE [投票情報] SET [UpdateUser]='other' WHERE [個人番号]=72000003")
                           frm.Cell(10) = "PC-X"
                           Run(AddressOf frm.Save)
                       End Sub)
                       Assert.Contains("変更されている可能性", mMessages.Last())
                       Assert.Equal("PC-A", CStr(Votes(72000003)(0)("投票処理端末")))
                   End Sub)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Copy_WritesTheShownValuesToTheOtherElectionsRecordOrAddsItWhenGone(gone As Boolean)
        AddVote(72000003, 1, "PC-A")
        AddVote(72000003, 2, "PC-B")
        InJapanese(Sub()
                       OnCorrection(72000003, 0, Sub(frm)
                           ' Row 6 is set by name, and 本人投票 is saved as 投票方法 "2" through the
                           ' SENCOM row seeded for it. CopyTo(1) switches to the other election.
                           ' Its current value shows PC-B, or PC-A when that record was deleted
                           ' and is added again by Save.
                           frm.Cell(10) = "PC-X"
                           frm.Cell(6) = "本人投票"
                           If gone Then Exec("DELETE FROM [投票情報] WHERE [選挙ID]=2 AND [執行日]=" & DaySql)
                           frm.CopyTo(1)
                           Assert.Equal(If(gone, "PC-A", "PC-B"), frm.Cell(10, 1))
                           Run(AddressOf frm.Save)
                       End Sub)
                       Dim rows As DataRowCollection = Votes(72000003)
                       ' Election 1's record keeps PC-A. Election 2's record gets the edited
                       ' terminal and 投票方法, and keeps 投票事由 "1".
                       Assert.Equal({"PC-A", "PC-X"}, {CStr(rows(0)("投票処理端末")), CStr(rows(1)("投票処理端末"))})
                       Assert.Equal("1", CStr(rows(1)("投票事由")))
                       Assert.Equal("2", CStr(rows(1)("投票方法")))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Correction_FindsTheVoteOnASystemOfAnotherKind()
        ' a 市役所 system searches every 名簿区分
        AddVote(72000003, 1, "PC-A")
        Dim saved As SystemDataKind = AppGlobal.System.SystemData
        ' The system kind is switched and put back in Finally. The vote with 名簿区分 '0' must still
        ' be found, with no message shown.
        AppGlobal.System.SystemData = SystemDataKind.市役所
        Try
            OnCorrection(72000003, 0, Sub(frm) Assert.Equal("PC-A", frm.Cell(10, 1)))
        Finally
            AppGlobal.System.SystemData = saved
        End Try
        Assert.Empty(mMessages)
    End Sub

End Class
