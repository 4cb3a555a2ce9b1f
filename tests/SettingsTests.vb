Imports System.Data.Common
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms

''' <summary>
''' The settings screens against the SQL Server stand-in, driven as a user would (their message boxes answered
''' with OK), and the connection settings and the sub-server switch at start, each run in an application domain
''' of its own whose configuration file is a temp copy.
''' </summary>
<Collection("database")>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts logged in as admin on the
    ''' shared AppGlobal.DB; the fixture parameter ties the class to the "database" collection's
    ''' shared fixture.
    ''' </summary>
    Public Sub New(ByVal fixture As SqlServerFixture)
        AppGlobal.User.Login("admin", "admin", AppGlobal.DB, True)
    End Sub

    ''' <summary>
    ''' Runs after each test, even a failed one, so the next test's constructor can log in again
    ''' from a clean state.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AppGlobal.User.Logout()
        ' a screen left open by a failed test
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Dispose()
        Next
    End Sub

#Region "helpers"
    ''' <summary>
    ''' Runs each statement in order on the one command, then disposes it and closes the connection.
    ''' Cleanup calls rely on that order, for example deleting groups before their users.
    ''' </summary>
    Private Shared Sub Exec(ParamArray sqls() As String)
        AppGlobal.DB.OpenConnection()
        ' Only the first command returned by GetDataCommand is used; its CommandText is replaced
        ' for each statement.
        Dim cmd As DbCommand = AppGlobal.DB.GetDataCommand()(0)
        For Each sql As String In sqls
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Next
        cmd.Dispose()
        AppGlobal.DB.CloseConnection()
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text. A query that returns no rows throws
    ''' instead of returning an empty value, so callers only ask for rows the test has created.
    ''' </summary>
    Private Shared Function Value(ByVal sql As String) As String
        Return CStr(AppGlobal.DB.GetDataTable(sql).Rows(0)(0))
    End Function

    ''' <summary>Processes the form's messages until the condition holds (at most 30 seconds)</summary>
    Friend Shared Sub Pump(ByVal condition As Func(Of Boolean))
        ' The loop body runs at least once, so even a condition that is already true pumps
        ' messages once and waits 20 ms. On timeout Pump returns quietly, and the caller's asserts
        ' report the state it found.
        Dim limit As Date = Date.Now.AddSeconds(30)
        Do
            ' DoEvents also delivers the Windows Forms timer ticks of any DialogAnswerer, so boxes
            ' get answered while a test waits here.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until condition() OrElse Date.Now > limit
    End Sub

    ''' <summary>
    ''' Searches every nested control and takes the first match; a name that is not present throws
    ''' an index error rather than returning Nothing.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Return DirectCast(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Opens the screen and waits until its Shown work is done</summary>
    Private Shared Function Open(Of T As Form)(ByVal frm As T) As T
        frm.Show()
        ' Show returns before the form has finished its start-up work, so this waits until the
        ' form is both visible and enabled.
        Pump(Function() frm.Enabled AndAlso frm.Visible)
        Return frm
    End Function

    ''' <summary>Sets the value cell of the grid row whose caption is the given text</summary>
    Private Shared Sub SetRow(ByVal grid As DataGridView, ByVal caption As String, ByVal newValue As Object)
        ' caption.Equals(cell value) is used instead of the reverse so rows whose caption cell is
        ' Nothing do not throw. If no row matches, First throws, which surfaces a renamed caption
        ' as a failed test.
        grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) caption.Equals(r.Cells(0).Value)).Cells(1).Value = newValue
    End Sub

    ''' <summary>A new group copied from 管理者 with another name and level</summary>
    Private Shared Sub AddGroup(ByVal name As String, ByVal level As Integer)
        ' The column list is read from the 管理者 row itself, so the copy picks up every column of
        ' グループ情報 without naming them here.
        Dim cols As String() = AppGlobal.DB.GetDataTable("SELECT * FROM [グループ情報] WHERE [グループ]='管理者';").Columns.Cast(Of DataColumn)().Select(Function(c) "[" & c.ColumnName & "]").ToArray()
        ' INSERT…SELECT copies the 管理者 row, with only [グループ] and [レベル] replaced by literals. For
        ' example, columns [グループ],[レベル],[R帳票] with name TGUEST and level 0 become SELECT
        ' 'TGUEST',0,[R帳票]. The new group therefore starts with all of 管理者's rights.
        Exec("INSERT INTO [グループ情報](" & String.Join(",", cols) & ") SELECT " &
             String.Join(",", cols.Select(Function(c) If(c = "[グループ]", "'" & name & "'", If(c = "[レベル]", level.ToString(), c)))) &
             " FROM [グループ情報] WHERE [グループ]='管理者';")
    End Sub

    Private Shared Function GroupRow(ByVal grid As DataGridView, ByVal group As String) As DataGridViewRow
        ' Rows are indexed up to RowCount and compared by the col_Group column's index, and
        ' group.Equals keeps empty cells from throwing. A group that is not shown makes First
        ' throw.
        Return Enumerable.Range(0, grid.RowCount).Select(Function(i) grid.Rows(i)).First(Function(r) group.Equals(r.Cells(grid.Columns("col_Group").Index).Value))
    End Function

    Private Shared Function Rights(ByVal group As String) As String
        ' The four rights are returned in column order, joined by commas; a group with only the
        ' first right gives "1,0,0,0".
        Return String.Join(",", AppGlobal.DB.GetDataTable("SELECT [R当日投票受付],[R帳票],[R情報修正],[R端末情報登録] FROM [グループ情報] WHERE [グループ]='" & group & "';").Rows(0).ItemArray.Select(Function(v) CStr(v)))
    End Function

    ''' <summary>Reads the acceptance screens' barcode layout as FormBasisContents does</summary>
    Private Class BarcodeReader
        Inherits FormBasisContents
        ''' <summary>
        ''' Parses a barcode the same way the acceptance screens do, so the test checks the layout
        ''' that was saved rather than the form's own display.
        ''' </summary>
        Public Function Parse(ByVal code As String) As String
            ' The barcode layout must be loaded from the master before CheckBarcodeSearch can
            ' split a code.
            GetMasterDataBarcode()
            Dim where As String = String.Empty
            Dim order As String = String.Empty
            Dim id As Integer
            ' A throwaway textbox carries the code; only the WHERE text is returned, and the order
            ' and id values are ignored.
            CheckBarcodeSearch(New ControlBasisTextbox With {.Text = code}, False, where, order, id)
            Return where
        End Function
    End Class

    ''' <summary>Places a list item into a slot of バーコード設定 with its width, as the user's clicks do</summary>
    Private Shared Sub PlaceItem(ByVal frm As バーコード設定, ByVal slot As Integer, ByVal name As String, ByVal width As Integer)
        ' The slot's radio button is checked before the list selection changes, which mirrors the
        ' order of a user's clicks.
        Find(Of RadioButton)(frm, "RdoItem" & slot).Checked = True
        Dim list As ListBox = Find(Of ListBox)(frm, "LstItem")
        ' List items end with "：" followed by the item name. An unknown name gives FindIndex -1,
        ' which clears the selection.
        list.SelectedIndex = list.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString().EndsWith("：" & name))
        ' The width is typed into the slot's own textbox, which is named by the same slot number
        ' as the radio button.
        Find(Of TextBox)(frm, "TxtItem" & slot).Text = width.ToString()
    End Sub

    ''' <summary>The settings of a run: the main server on the given port, the sub server on the test stand-in</summary>
    Private Shared Function Config(ByVal mainPort As Integer, ByVal useSub As Boolean) As String
        Dim conn As String = "<add name=""{0}"" providerName=""System.Data.SqlClient"" connectionString=""Data Source=127.0.0.1,{1};Initial Catalog=ValroVio;User ID=sa;Password=ValroVio;Pooling=False"" />"
        ' UseSubServer is "USE" or empty. ConnectSqlSub always gets port 14339, so with a dead
        ' main port the sub entry is the only server that can answer.
        Return "<?xml version=""1.0"" encoding=""utf-8""?><configuration><appSettings><add key=""DbKind"" value=""SQL"" />" &
               "<add key=""UseSubServer"" value=""" & If(useSub, "USE", "") & """ /><add key=""SubConnectingShowing"" value=""サブサーバに接続中です。"" />" &
               "</appSettings><connectionStrings>" & String.Format(conn, "ConnectSql", mainPort) & String.Format(conn, "ConnectSqlSub", 14339) &
               "</connectionStrings></configuration>"
    End Function

    ''' <summary>A port nothing listens on (a main server that is down)</summary>
    Private Shared Function DeadPort() As Integer
        ' Binding to port 0 makes the system pick a free port; stopping the listener leaves that
        ' port with nothing listening.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = DirectCast(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    ''' <summary>Starts the log-in form in a new application domain with the settings; returns its results and the file</summary>
    Private Shared Function StartInDomain(ByVal settings As String) As String()
        ' The GUID in "N" form makes the file name unique, so runs cannot overwrite each other's
        ' configuration.
        Dim file As String = Path.Combine(Path.GetTempPath(), "valrovio-settings-" & Guid.NewGuid().ToString("N") & ".config")
        IO.File.WriteAllText(file, settings)
        ' The new domain shares the test's base directory so the program's assemblies load there,
        ' while its ConfigurationFile makes the configuration system in that domain read these
        ' settings.
        Dim domain As AppDomain = AppDomain.CreateDomain("settings", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = file})
        Try
            ' LoginInDomain derives from MarshalByRefObject, so this returns a proxy and Start
            ' runs inside the new domain; only its string array comes back.
            Dim starter As LoginInDomain = DirectCast(domain.CreateInstanceAndUnwrap(GetType(LoginInDomain).Assembly.FullName, GetType(LoginInDomain).FullName), LoginInDomain)
            ' The file is read after Start, so the third element shows what the log-in run wrote
            ' back to its configuration.
            Return starter.Start().Concat({IO.File.ReadAllText(file)}).ToArray()
        Finally
            ' Unload runs before Delete and happens even when Start throws, so the domain is gone
            ' before its configuration file is removed.
            AppDomain.Unload(domain)
            IO.File.Delete(file)
        End Try
    End Function
#End Region

    <Fact>
    Public Sub Login_AsksForTheConnectionWhenItCannotConnectAndUsesTheOneSavedAtOnce()
        ' the terminal has no stored setting (CheckSetting FORCE): 端末情報登録_接続設定 opens; the port typed there is saved and used
        Dim result As String() = StartInDomain(Config(DeadPort(), False))
        ' The first field is ログイン可 only if the log-in box appeared, the second shows whether the
        ' sub label was visible, and the third is the data source in use, now the port typed into
        ' the dialog.
        Assert.Equal("ログイン可,False,127.0.0.1,14339", result(0))
        Assert.Contains("設定を保存しました。", result(1))
        ' The ConnectSql entry in the saved file must carry the new port, while the other settings
        ' such as DbKind stay in place.
        Assert.Matches("name=""ConnectSql"" [^>]*Data Source=127\.0\.0\.1,14339;", result(2))
        Assert.Contains("<add key=""DbKind"" value=""SQL"" />", result(2))
    End Sub

    <Fact>
    Public Sub Login_SwitchesToTheSubServerWhenTheMainServerDoesNotAnswer()
        Dim result As String() = StartInDomain(Config(DeadPort(), True))
        ' True with port 14339 means the sub connection is in use after the switch question was
        ' answered はい.
        Assert.Equal("ログイン可,True,127.0.0.1,14339", result(0))
        ' When the sub label is visible, result(1) holds its text, which comes from the
        ' SubConnectingShowing setting in Config.
        Assert.Equal("サブサーバに接続中です。", result(1))
    End Sub

    <Fact>
    Public Sub GroupSetting_OnOpeningLocksTheRightsAGroupsLevelMayNotHave()
        ' Both groups start as copies of 管理者 with all its rights, so any right that is missing
        ' after opening the screen was removed by the screen itself.
        AddGroup("TGUEST", 0)
        AddGroup("TPOWER", 50)
        Try
            Using answers As New DialogAnswerer()
                Dim frm As アカウントグループ設定 = Open(New アカウントグループ設定())
                frm.Close()
                ' Opening the screen alone produces the re-update notice, the confirmation and the
                ' done message; DialogAnswerer answers each with OK.
                Assert.Equal({"グループ設定の再更新が必要です。", "指定したグループ情報を登録・更新します。↓宜しいですか？", "グループ情報を更新しました。"}, answers.Texts)
            End Using
            ' 当日投票受付, 帳票, 情報修正, 端末情報登録
            Assert.Equal("1,0,0,0", Rights("TGUEST"))
            ' A level of 0 keeps only the first right, a level of 50 keeps the first two, and 管理者
            ' keeps all four.
            Assert.Equal("1,1,0,0", Rights("TPOWER"))
            Assert.Equal("1,1,1,1", Rights("管理者"))
        Finally
            ' Runs even after a failed assert, so the added groups do not leak into other tests.
            Exec("DELETE FROM [グループ情報] WHERE [グループ] IN ('TGUEST','TPOWER');")
        End Try
    End Sub

    <Fact>
    Public Sub GroupSetting_RenamesWithItsUsersDeletesWithThemAndWantsAName()
        AddGroup("TGRP", 90)
        Exec("INSERT INTO [ユーザー情報]([ID],[パスワード],[グループ],[UpdateUser]) VALUES('tuser','x','TGRP','admin');")
        Try
            Using answers As New DialogAnswerer()
                Dim frm As アカウントグループ設定 = Open(New アカウントグループ設定())
                Dim grid As DataGridView = Find(Of DataGridView)(frm, "DGVGroup")
                Dim row As DataGridViewRow = GroupRow(grid, "TGRP")
                ' With an empty name, the first update is refused; the first recorded box text is
                ' the refusal, and nothing is stored.
                row.Cells(grid.Columns("col_Group").Index).Value = ""
                row.Cells(grid.Columns("chSelect").Index).Value = True
                frm.BtnUpdate.PerformClick()
                ' The same row, now named TGRP2 and still selected, is sent again; this time the
                ' confirm and done boxes follow.
                row.Cells(grid.Columns("col_Group").Index).Value = "TGRP2"
                frm.BtnUpdate.PerformClick()
                ' The user who belonged to TGRP moves with the rename.
                Assert.Equal("TGRP2", Value("SELECT [グループ] FROM [ユーザー情報] WHERE [ID]='tuser';"))

                ' The row is looked up again by its new name instead of reusing the earlier
                ' reference.
                row = GroupRow(grid, "TGRP2")
                row.Cells(grid.Columns("chSelect").Index).Value = True
                frm.BtnDelete.PerformClick()
                frm.Close()
                Assert.Equal({"登録できない情報が含まれています", "指定したグループ情報を登録・更新します。↓宜しいですか？", "グループ情報を更新しました。",
                              "指定したグループ情報を全て削除します。↓削除して宜しいですか？", "指定したユーザー情報を削除しました。"}, answers.Texts)
            End Using
            ' Deleting the group also deleted its user, as the delete confirmation text says.
            Assert.Equal(0, AppGlobal.DB.GetDataTable("SELECT * FROM [ユーザー情報] WHERE [ID]='tuser';").Rows.Count)
            Assert.Equal(0, AppGlobal.DB.GetDataTable("SELECT * FROM [グループ情報] WHERE [グループ] LIKE 'TGRP%';").Rows.Count)
        Finally
            Exec("DELETE FROM [グループ情報] WHERE [グループ] LIKE 'TGRP%';", "DELETE FROM [ユーザー情報] WHERE [ID]='tuser';")
        End Try
    End Sub

    <Fact>
    Public Sub GroupSetting_DeletesTheStoredGroupOfARenamedRow()
        AddGroup("TGRPA", 90)
        AddGroup("TGRPB", 90)
        Exec("INSERT INTO [ユーザー情報]([ID],[パスワード],[グループ],[UpdateUser]) VALUES('tuser','x','TGRPB','admin');")
        Try
            Using answers As New DialogAnswerer()
                Dim frm As アカウントグループ設定 = Open(New アカウントグループ設定())
                Dim grid As DataGridView = Find(Of DataGridView)(frm, "DGVGroup")
                Dim row As DataGridViewRow = GroupRow(grid, "TGRPA")
                ' The rename is only in the grid and is not saved, so the row now shows TGRPB
                ' while the stored group is still TGRPA.
                row.Cells(grid.Columns("col_Group").Index).Value = "TGRPB"
                row.Cells(grid.Columns("chSelect").Index).Value = True
                frm.BtnDelete.PerformClick()
                frm.Close()
            End Using
            ' Only TGRPB remains, so the delete removed the group the row was loaded with, not the
            ' name it displayed.
            Assert.Equal({"TGRPB"}, AppGlobal.DB.GetDataTable("SELECT [グループ] FROM [グループ情報] WHERE [グループ] LIKE 'TGRP%';").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
            Assert.Equal("TGRPB", Value("SELECT [グループ] FROM [ユーザー情報] WHERE [ID]='tuser';"))
        Finally
            Exec("DELETE FROM [グループ情報] WHERE [グループ] LIKE 'TGRP%';", "DELETE FROM [ユーザー情報] WHERE [ID]='tuser';")
        End Try
    End Sub

    <Fact>
    Public Sub BarcodeSetting_SavedLayoutIsWhatTheAcceptanceSearchParses()
        ' The layout master is emptied so the screen starts without saved slots.
        Exec("DELETE FROM [バーコード設計マスタ];")
        Using answers As New DialogAnswerer()
            Dim frm As バーコード設定 = Open(New バーコード設定())
            PlaceItem(frm, 1, "投票区", 3)
            PlaceItem(frm, 2, "行", 2)
            PlaceItem(frm, 3, "頁", 3)
            frm.BtnSet.PerformClick()
            frm.Close()
            Assert.Equal({"バーコード設定を更新しました。"}, answers.Texts)
        End Using
        ' The asserted text is the form in which the screen stores the layout in SENCOM.
        Assert.Equal("3+0+3+2+0+0", Value("SELECT [c_data] FROM [SENCOM] WHERE [c_id]='80' AND [c_key]='3' AND [c_skey]='0';"))
        ' With widths 3, 2 and 3, "00112003" splits into "001", "12" and "003". The code keeps its
        ' leading zeros as '001', while 行 and 頁 become the numbers 12 and 3.
        Assert.Equal("d.[投票区コード]='001' AND d.[行番号]=12 AND d.[頁番号]=3", New BarcodeReader().Parse("00112003"))
    End Sub

    <Theory>
    <InlineData(3, 4, False, "バーコードは8桁から18桁の間になる必要があります。")>
    <InlineData(10, 9, False, "バーコードは8桁から18桁の間になる必要があります。")>
    <InlineData(10, 7, True, "バーコードは8桁から16桁の間になる必要があります。")>
    <InlineData(10, 6, True, "バーコード設定を更新しました。")>
    Public Sub BarcodeSetting_TotalMustBeWithinItsRange(ByVal polls As Integer, ByVal line As Integer, ByVal electionID As Boolean, ByVal message As String)
        ' AppGlobal.System is shared by all tests, so the setting is saved here and restored in
        ' Finally.
        Dim saved As UseIDKind = AppGlobal.System.BarcodeUseElectionID
        ' As the messages show, the allowed total is 8 to 18 digits, or 8 to 16 with the election
        ' ID. The cases 3+4=7 and 10+9=19 fail, 10+7=17 fails with the ID, and 10+6=16 is saved.
        AppGlobal.System.BarcodeUseElectionID = If(electionID, UseIDKind.ALWAYS, UseIDKind.NONE)
        Exec("DELETE FROM [バーコード設計マスタ];")
        Try
            Using answers As New DialogAnswerer()
                Dim frm As バーコード設定 = Open(New バーコード設定())
                PlaceItem(frm, 1, "投票区", polls)
                PlaceItem(frm, 2, "行", line)
                frm.BtnSet.PerformClick()
                frm.Close()
                Assert.Equal({message}, answers.Texts)
            End Using
        Finally
            AppGlobal.System.BarcodeUseElectionID = saved
        End Try
    End Sub

    <Fact>
    Public Sub AcceptControlSetting_SavesWhatTheAcceptanceScreenReads()
        Try
            Using answers As New DialogAnswerer()
                Dim frm As 受付画面制御設定 = Open(New 受付画面制御設定())
                ' Rows are found by their caption text, so the test does not depend on row order.
                SetRow(frm.DgvAccept, "受付画面の検索結果最大値", "150")
                SetRow(frm.DgvAccept, "受付画面での投票区コード表記", "投票区")
                frm.BtnUpdate.PerformClick()
                frm.Close()
                Assert.Equal({"設定を保存しました。"}, answers.Texts)
            End Using
            ' A fresh SystemSetting reads from the database, which proves the values were stored
            ' and not only kept in memory.
            Dim sys As New SystemSetting()
            sys.GetSetting(AppGlobal.DB)
            Assert.Equal(150, sys.AcceptSearchMax)
            Assert.Equal("投票区", sys.AcceptTextVote)
        Finally
            ' Removes what the screen wrote, then reloads the shared AppGlobal.System so later
            ' tests see the stored state.
            Exec("DELETE FROM [汎用マスタ] WHERE [ID] LIKE 'WKZ%';", "DELETE FROM [SENCOM] WHERE [c_id]='80' AND [c_key]='2';")
            AppGlobal.System.GetSetting(AppGlobal.DB)
        End Try
    End Sub

    <Fact>
    Public Sub SystemKindSetting_SavesTheKindShownAgainOnReopening()
        Try
            Using answers As New DialogAnswerer()
                Dim frm As システム動作区分 = Open(New システム動作区分())
                ' Saving with nothing chosen only asks for a choice, and the current kind label
                ' stays unchanged.
                frm.CmdSave.PerformClick()
                Assert.Equal("一般選挙・国民投票", frm.LblNow.Text)
                ' Index 1 is the kind that is then read back as 農業委員会.
                frm.CmbChange.SelectedIndex = 1
                frm.CmdSave.PerformClick()
                frm.Close()
                Assert.Equal({"変更後の動作区分を選択してください。", "変更してよろしいですか", "システム動作区分の変更完了しました。"}, answers.Texts)
                Dim sys As New SystemSetting()
                sys.GetSetting(AppGlobal.DB)
                Assert.Equal(SystemDataKind.農業委員会, sys.SystemData)
                ' A new screen must show the kind read from the database.
                frm = Open(New システム動作区分())
                Assert.Equal("農業委員会選挙", frm.LblNow.Text)
                frm.Close()
            End Using
        Finally
            ' The kind is saved back as 一般 even if an assert failed, because every later test
            ' reads it from the database.
            AppGlobal.System.SystemData = SystemDataKind.一般
            AppGlobal.System.SaveSystemData(AppGlobal.DB)
        End Try
    End Sub

    <Fact>
    Public Sub DetailSetting_FacilityCodeWidthsMakeTheCodeLengthTheFacilityListReads()
        Using answers As New DialogAnswerer()
            Dim frm As 詳細設定 = Open(New 詳細設定())
            ' The two widths add up: 2 + 3 gives the code length of 5 that PlaceHomeCode reports.
            SetRow(frm.DgvSENCOM, "施設番号の分類の桁数", "2")
            SetRow(frm.DgvSENCOM, "施設番号の施設の桁数", "3")
            frm.BtnUpdate.PerformClick()
            frm.Close()
            Assert.Equal({"設定を保存しました。"}, answers.Texts)
        End Using
        ' AppGlobal.System already holds the new value after saving, without a reload here.
        Assert.Equal(5, AppGlobal.System.PlaceHomeCode)
        Assert.Equal("2", Value("SELECT [c_ad] FROM [SENCOM] WHERE [c_id]='00' AND [c_key]='07';"))
    End Sub

    <Fact>
    Public Sub DetailSetting_AnEmptyDigitCountAsksForIt()
        Using answers As New DialogAnswerer()
            Dim frm As 詳細設定 = Open(New 詳細設定())
            ' A blank count stops the save at the first check, so this prompt is the only box
            ' shown.
            SetRow(frm.DgvSENCOM, "個人番号の桁数", "")
            frm.BtnUpdate.PerformClick()
            frm.Close()
            Assert.Equal({"個人番号の桁数を入力してください。"}, answers.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub TerminalSetting_SavesThisTerminalListedAndReadBackFromTheGeneralMaster()
        ' A place row is added so the terminal screen has a known code to choose.
        Exec("INSERT INTO [受付場所情報]([受付場所コード],[受付場所名]) VALUES('T1','テスト受付');")
        Try
            Using answers As New DialogAnswerer()
                Dim frm As 端末情報登録 = Open(New 端末情報登録())
                ' The screen's fields can only be changed after edit is clicked.
                frm.BtnEdit.PerformClick()
                ' The combo items are CodeItemString values, and the one whose Code is T1 is
                ' selected by its index.
                frm.CmbAcceptPlaceCode.SelectedIndex = frm.CmbAcceptPlaceCode.Items.Cast(Of CodeItemString)().ToList().FindIndex(Function(i) i.Code = "T1")
                frm.ChkCheckListBefore.Checked = True
                frm.BtnUpdate.PerformClick()
                frm.Close()
                Assert.Equal({"端末設定を保存しました。"}, answers.Texts)
                Assert.Equal("T1", AppGlobal.Terminal.AcceptPlaceCode)
                Assert.True(AppGlobal.Terminal.CheckListBefore)
                frm = Open(New 端末情報登録())
                ' The first terminal listed on reopening is this computer's name in upper case,
                ' read back from the stored setting.
                Assert.Equal(SystemInformation.ComputerName.ToUpper(), DirectCast(frm.CmbTerminal.Items(0), CodeItemString).Code)
                frm.Close()
            End Using
        Finally
            ' Removes the place row and the stored terminal row, then reloads AppGlobal.Terminal
            ' so later tests do not see T1.
            Exec("DELETE FROM [受付場所情報] WHERE [受付場所コード]='T1';", "DELETE FROM [汎用マスタ] WHERE [ID]='WKU11';")
            AppGlobal.Terminal.GetSetting(AppGlobal.DB)
        End Try
    End Sub

End Class

''' <summary>Answers the program's modal boxes (OK, 閉じる) and records their texts while a test waits on them</summary>
Friend Class DialogAnswerer
    Implements IDisposable

    ''' <summary>
    ''' Box texts are recorded in the order they were answered, which is what the tests compare
    ''' against.
    ''' </summary>
    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly mOther As Func(Of Form, Boolean)
    ''' <summary>
    ''' Forms already handled, so a box that stays visible across several ticks is answered only
    ''' once.
    ''' </summary>
    Private ReadOnly mDone As New HashSet(Of Form)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, and only while messages are pumped, either by
    ''' Pump or by a modal box's own loop.
    ''' </summary>
    Private WithEvents mTimer As New Timer With {.Interval = 100}

    ''' <param name="other">acts once on another modal form (returns True when it did)</param>
    Public Sub New(Optional ByVal other As Func(Of Form, Boolean) = Nothing)
        ' The timer starts at construction, so boxes are answered from the start of the Using
        ' block until Dispose.
        mOther = other
        mTimer.Start()
    End Sub

    ''' <summary>Acts after the tick (a box opened by the action is then answered by later ticks)</summary>
    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        ' The list is copied because answering a box closes it and changes OpenForms.
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not frm.Visible Then
                ' Hidden boxes leave the done set, so a box instance shown again later is answered
                ' again.
                If TypeOf frm Is MessageDialog Then mDone.Remove(frm)
                Continue For
            End If
            If mDone.Contains(frm) Then Continue For
            Dim target As Form = frm
            If TypeOf frm Is MessageDialog Then
                mDone.Add(frm)
                Texts.Add(DirectCast(frm, MessageDialog).MessageText)
                ' Both OK and 閉じる are tried, since a box shows one or the other.
                frm.BeginInvoke(New MethodInvoker(Sub() Click(target, "OK", "閉じる")))
            ElseIf mOther IsNot Nothing Then
                mDone.Add(frm)
                ' The form is marked done before the handler runs. If the handler returns False,
                ' the mark is removed, so the form is offered again on the next tick.
                frm.BeginInvoke(New MethodInvoker(Sub() If Not mOther(target) Then mDone.Remove(target)))
            End If
        Next
    End Sub

    ''' <summary>Clicks the form's visible button that has one of the texts</summary>
    Public Shared Function Click(ByVal parent As Control, ParamArray texts() As String) As Boolean
        ' The search goes depth first through nested containers and stops at the first visible
        ' button whose text matches.
        For Each ctl As Control In parent.Controls
            If TypeOf ctl Is Button AndAlso ctl.Visible AndAlso texts.Contains(ctl.Text) Then
                DirectCast(ctl, Button).PerformClick()
                Return True
            End If
            ' A match found inside a child container ends the search in every outer call as well.
            If Click(ctl, texts) Then Return True
        Next
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the timer stops further answers; forms that are still open are left as they
        ' are.
        mTimer.Dispose()
    End Sub
End Class

''' <summary>
''' Runs the program's start (Login) in its own application domain, whose configuration file is a temp copy:
''' the connection settings dialog is given the test stand-in's port, the sub-server question is answered はい.
''' </summary>
Public Class LoginInDomain
    Inherits MarshalByRefObject

    ''' <returns>{"ログイン可,sub label shown,server in use", texts of the boxes and the sub label}</returns>
    Public Function Start() As String()
        ' answer handles the connection dialog and the sub-server question; every other form is
        ' offered to it again on each tick.
        Using answers As New DialogAnswerer(AddressOf answer)
            Dim frm As New Login()
            frm.Show()
            ' Waits until the log-in ID box is visible, or gives up after 30 seconds, which then
            ' reports ログイン不可.
            SettingsTests.Pump(Function() frm.TxtLoginID.Visible)
            ' GetConnectionStringSql(-1) is read after start-up, so its DataSource shows which
            ' server the run ended up using.
            Dim result As String = If(frm.TxtLoginID.Visible, "ログイン可", "ログイン不可") & "," & frm.LblSubConnected.Visible & "," & AppGlobal.DB.GetConnectionStringSql(-1).DataSource
            ' When the sub label is visible its text is returned; otherwise the texts of the
            ' answered boxes are returned, joined with "|".
            Dim texts As String = If(frm.LblSubConnected.Visible, frm.LblSubConnected.Text, String.Join("|", answers.Texts))
            frm.Hide()
            frm.Close()
            Return {result, texts}
        End Using
    End Function

    ''' <summary>
    ''' Returns True only when it acted, so DialogAnswerer treats that form as handled.
    ''' </summary>
    Private Shared Function answer(ByVal frm As Form) As Boolean
        ' The port typed here is the one ConnectSqlSub uses in Config, and OK saves it to the
        ' domain's configuration file.
        If TypeOf frm Is 端末情報登録_接続設定 Then
            DirectCast(frm, 端末情報登録_接続設定).TxtSqlPort.Text = "14339"
            DirectCast(frm, 端末情報登録_接続設定).BtnOK.PerformClick()
            Return True
        End If
        ' The question counts as handled only if a visible はい button was found and clicked.
        Return TypeOf frm Is サブサーバ切り替え確認 AndAlso DialogAnswerer.Click(frm, "はい")
    End Function

End Class
