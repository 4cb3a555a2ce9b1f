Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The master screens: 管轄区 (the 8 district tables and the names the accept screen reads), 多目的 (its editors
''' and the CSV of every master) and 施設一覧 (the facility master, its CSV and its label), driven as a user would.
''' </summary>
<Collection("database")>
Public Class MasterTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts logged in as admin, and
    ''' Dispose logs out again.
    ''' </summary>
    Public Sub New(ByVal fixture As SqlServerFixture)
        AppGlobal.User.Login("admin", "admin", AppGlobal.DB, True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppGlobal.User.Logout()
    End Sub

    ''' <summary>Answers the program's message boxes while a screen runs: keeps each text and presses OK</summary>
    Private Class Answers
        Implements IDisposable
        ''' <summary>
        ''' Texts holds each message box text in the order the boxes were answered.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        ''' <summary>Called for every other open form (editors opened modally by the screen)</summary>
        Public OtherForm As Action(Of Form)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, including inside a modal loop. Boxes shown
        ''' while a click handler is still running are therefore answered every 50 ms.
        ''' </summary>
        Private WithEvents mTimer As New Timer With {.Interval = 50}

        Public Sub New()
            mTimer.Start()
        End Sub

        Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
            ' The forms are copied to an array first, because pressing OK or calling OtherForm can
            ' close forms while the loop runs.
            For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                Dim box As MessageDialog = TryCast(frm, MessageDialog)
                If box IsNot Nothing AndAlso box.Visible Then
                    Texts.Add(box.MessageText)
                    box.ButtonOK.PerformClick()
                ElseIf box Is Nothing AndAlso OtherForm IsNot Nothing AndAlso frm.Visible AndAlso frm.Enabled Then
                    OtherForm(frm)
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Once the timer is disposed, no box is answered any more, so each test keeps its
            ' Answers alive while the screen can still show messages.
            mTimer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Runs the message loop until the condition holds or 30 s pass. The final assert turns a
    ''' timeout into a failure instead of a hang.
    ''' </summary>
    Private Shared Sub Pump(ByVal condition As Func(Of Boolean))
        Dim limit As Date = Date.Now.AddSeconds(30)
        Do Until condition() OrElse Date.Now > limit
            Application.DoEvents()
        Loop
        Assert.True(condition())
    End Sub

    Private Shared Sub Press(ByVal frm As Control, ByVal strText As String)
        ' Searches every nested control and matches by Name or by caption, so "BtnDecision" and
        ' "登録" both work. First throws if no button matches.
        Dim btn As Button = AllControls(frm).OfType(Of Button)().First(Function(b) b.Name = strText OrElse b.Text = strText)
        btn.PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function AllControls(ByVal ctl As Control) As IEnumerable(Of Control)
        ' Depth-first: each child is followed by all of its descendants before its next sibling.
        Return ctl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Function Grid(ByVal frm As Form) As ControlEditDataGrid
        Return AllControls(frm).OfType(Of ControlEditDataGrid)().First()
    End Function

    Private Shared Function Sql(ByVal strSql As String) As DataTable
        Return AppGlobal.DB.GetDataTable(strSql)
    End Function

    ''' <summary>
    ''' Every statement, including DELETE and INSERT, goes through GetDataTable.
    ''' </summary>
    Private Shared Sub Execute(ByVal ParamArray strSql() As String)
        For Each s As String In strSql
            AppGlobal.DB.GetDataTable(s)
        Next
    End Sub

    Private Shared Sub ClearDistricts()
        ' Empties every table named in Constituency.TableNames so each district test starts from
        ' nothing.
        For Each t As String In [Enum].GetNames(GetType(Constituency.TableNames))
            Execute("DELETE FROM [" & t & "];")
        Next
    End Sub

#Region "管轄区"

    ''' <summary>Opens 管轄区 and waits until it has read the district tables</summary>
    Private Shared Function OpenDistricts() As マスタ登録_管轄区
        Dim frm As New マスタ登録_管轄区()
        frm.Show()
        ' The polling grid turns enabled once the screen has read the district tables.
        Pump(Function() frm.DgvPolls.Enabled)
        Return frm
    End Function

    ''' <summary>Opens a child setting on 管轄区, adds rows to its grid and decides them</summary>
    Private Shared Sub AddInChild(ByVal owner As マスタ登録_管轄区, ByVal child As マスタ登録_管轄区Basis, ByVal ParamArray rows()() As Object)
        ' The child setting is shown without blocking, owned by 管轄区. The helper waits until the
        ' child's grid is enabled before adding rows.
        child.Show(owner)
        Pump(Function() Grid(child).Enabled)
        For Each values As Object() In rows
            Grid(child).Rows.Add(values)
        Next
        ' Rows added by code are followed by NotifyEditing before the decision button, as in every
        ' edit in these tests.
        Grid(child).NotifyEditing()
        Press(child, "BtnDecision")
        ' The child counts as done once it is either disposed or hidden.
        Pump(Function() child.IsDisposed OrElse Not child.Visible)
    End Sub

    <Fact>
    Public Sub 管轄区_SavesAddedRenamedAndRemovedDistrictsThatTheAcceptScreenReads()
        ClearDistricts()
        Using ans As New Answers()
            Dim frm As マスタ登録_管轄区 = OpenDistricts()
            ' Counting districts 1 "中央開票区" and 2 "北開票区"; the polling rows below refer to them by
            ' name.
            AddInChild(frm, New マスタ登録_管轄区開票区設定(), {"1", "中央開票区", "中央", ""}, {"2", "北開票区", "", ""})
            AddInChild(frm, New マスタ登録_管轄区受付場所設定(), {"1", "本庁受付", Nothing, True, False})
            AddInChild(frm, New マスタ登録_管轄区選挙区設定(), {"1", "(共通)", "市議選挙区", "", Nothing, False, True})
            ' The columns are code, name, five text columns, counting district name and the
            ' specified flag; only the first district is specified.
            frm.DgvPolls.Rows.Add("1", "第一投票区", "小学校", "", "", "", "", "中央開票区", True)
            frm.DgvPolls.Rows.Add("2", "第二投票区", "", "", "", "", "", "北開票区", False)
            Press(frm, "BtnDecision")
            Pump(Function() Not frm.Visible)
            ' Last is used because the save message may follow other boxes.
            Assert.Equal("管轄区の情報を保存しました。", ans.Texts.Last())

            ' shown again; the first polling district renamed, the second removed
            frm = OpenDistricts()
            ' Count minus one leaves out the grid's empty row for new entries, so two saved
            ' districts are read back.
            Assert.Equal(2, frm.DgvPolls.Rows.Count - 1)
            Assert.Equal("北開票区", frm.DgvPolls.Rows(1).Cells(frm.ColCountingName.Index).Value)
            frm.DgvPolls.Rows(0).Cells(frm.ColName.Index).Value = "第一投票区(本庁)"
            frm.DgvPolls.Rows.RemoveAt(1)
            frm.DgvPolls.NotifyEditing()
            Press(frm, "BtnDecision")
            Pump(Function() Not frm.Visible)
        End Using

        ' what the accept and correction screens read
        Dim cst As New Constituency()
        cst.GetData(AppGlobal.DB)
        Assert.Equal("第一投票区(本庁)", cst.GetPollsName("1"))
        ' A removed polling district gives an empty name rather than an error.
        Assert.Equal("", cst.GetPollsName("2"))
        Assert.Equal("中央開票区", cst.GetCountingNameFromPolls("1"))
        Assert.Equal("本庁受付", cst.GetAcceptName("1"))
        Assert.True(cst.IsCanVoteInAccept("1", "1"))
        ' The table holds exactly one row, whose first two columns are 1 and 2.
        Assert.Equal({"1/2"}, Sql("SELECT * FROM [選挙区内開票区情報];").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & "/" & r(1).ToString))
        ClearDistricts()
    End Sub

    ''' <summary>Rows as "code,name,counting,specified" separated by "|"; each case is refused with its message</summary>
    <Theory>
    <InlineData(",第一,,", "投票区コードを入力してください。")>
    <InlineData("1,,,", "投票区名を入力してください。")>
    <InlineData("1,第一,中央,|1,第二,中央,", "投票区コードには重複しない値を入力してください。[1]")>
    <InlineData("1,第一,中央,|2,第一,中央,", "投票区名には重複しない値を入力してください。[第一]")>
    <InlineData("1,第一,南,", "開票区名に使用できない値が入力されています。[南]")>
    <InlineData("1,第一,,", "開票区名を入力してください。")>
    <InlineData("1,第一,中央,1|2,第二,中央,1", "指定投票区は1つの開票区に対して1つしか指定できません。")>
    Public Sub 管轄区_ChecksThePollingDistrictsBeforeSaving(ByVal strRows As String, ByVal strMessage As String)
        ClearDistricts()
        Using ans As New Answers()
            Dim frm As マスタ登録_管轄区 = OpenDistricts()
            ' Every case except the "南" one gets counting district 中央 with code 1. With the tables
            ' emptied, "南" then matches no counting district. For example, "1,第一,中央,1|2,第二,中央,1"
            ' gives two specified districts under 中央 and is refused.
            If strMessage <> "開票区名に使用できない値が入力されています。[南]" Then
                frm.DataCounting.Add(New ArrayList From {"1", "中央", "", "", System.Drawing.Color.Empty})
            End If
            For Each strRow As String In strRows.Split("|"c)
                Dim v() As String = strRow.Split(","c)
                ' The fourth field "1" becomes True in the specified column, and any other value
                ' becomes False.
                frm.DgvPolls.Rows.Add(v(0), v(1), "", "", "", "", "", v(2), v(3) = "1")
            Next
            frm.DgvPolls.NotifyEditing()
            Press(frm, "BtnDecision")
            ' Exactly one message is shown, the screen stays open, and nothing reaches 投票区情報.
            Assert.Equal({strMessage}, ans.Texts)
            Assert.True(frm.Visible)
            Assert.Equal(0, Sql("SELECT * FROM [投票区情報];").Rows.Count)
            ' The edit flag is cleared before Dispose so the screen is closed as unedited.
            frm.DgvPolls.IsEdit = False
            frm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub 管轄区_ConstituencyNeedsItsNameInTheNameColumn()
        Using ans As New Answers()
            Dim frm As マスタ登録_管轄区 = OpenDistricts()
            Dim child As New マスタ登録_管轄区選挙区設定()
            child.Show(frm)
            Pump(Function() Grid(child).Enabled)
            ' The third column, the constituency name, is left empty, which the decision refuses.
            Grid(child).Rows.Add("1", "(共通)", "")
            Grid(child).NotifyEditing()
            Press(child, "BtnDecision")
            Assert.Equal({"選挙区名を入力してください。"}, ans.Texts)
            child.Dispose()
            frm.Dispose()
        End Using
    End Sub

#End Region

#Region "多目的"

    <Fact>
    Public Sub 多目的_EachMenuButtonOpensTheEditorOfItsMaster()
        Dim opened As New List(Of String)
        Using ans As New Answers()
            Dim frm As New マスタ登録_多目的()
            frm.Show()
            Pump(Function() frm.Enabled)
            ' Each editor opens modally from its button. The timer records its type name, marks it
            ' if its grid never became enabled, and closes it, which lets PerformClick return.
            ans.OtherForm = Sub(f)
                                If TypeOf f Is マスタ登録_多目的_Basis Then
                                    opened.Add(f.GetType().Name & If(Grid(f).Enabled, "", " (not read)"))
                                    f.Close()
                                End If
                            End Sub
            Dim buttons = AllControls(frm).OfType(Of ControlButtonMasterEditMenu)().ToArray()
            For Each btn As ControlButtonMasterEditMenu In buttons
                btn.PerformClick()
            Next
            frm.Close()
            Assert.Empty(ans.Texts)
            Assert.Equal(49, buttons.Length)
            ' 49 distinct type names show that each button opens an editor of its own.
            Assert.Equal(49, opened.Distinct().Count())
            Assert.DoesNotContain(opened, Function(s) s.EndsWith("(not read)"))
        End Using
    End Sub

    <Fact>
    Public Sub 多目的_ACodeAddedInItsEditorIsSavedShownAgainAndRead()
        Execute("DELETE FROM [SENCOM] WHERE [c_id]='03';")
        Using ans As New Answers()
            ' The properties are set as the menu would set them before showing the editor.
            Dim edit As New マスタ登録_多目的_S_03投票方法() With {.ItemName = "投票方法", .SqlMasterID = "03", .SqlMasterName = "投票方法マスタ", .SqlOrderField = "c_key"}
            edit.Show()
            Pump(Function() edit.Enabled)
            ' The row holds key "1", sub-key "0" and data "窓口投票".
            Grid(edit).Rows.Add("1", "0", "窓口投票")
            Grid(edit).NotifyEditing()
            Press(edit, "登録")
            Assert.Equal({"投票方法を登録しました。"}, ans.Texts)
            edit.Dispose()

            ' The second editor gets only SqlMasterID, so the shown value must come from the saved
            ' row.
            edit = New マスタ登録_多目的_S_03投票方法() With {.SqlMasterID = "03"}
            edit.Show()
            Pump(Function() edit.Enabled)
            Assert.Equal("窓口投票", Grid(edit).Rows(0).Cells("c_data").Value)
            edit.Dispose()
        End Using
        ' as the correction screen reads it (Data.vb getMasterSetCombo)
        Assert.Equal("窓口投票", Sql("SELECT [c_data] FROM [投票方法マスタ] WHERE [c_key]='1';").Rows(0)(0))
        ' The row is removed again so other tests see no 03 codes.
        Execute("DELETE FROM [SENCOM] WHERE [c_id]='03';")
    End Sub

    <Fact>
    Public Sub 多目的_CsvOutputWritesEveryMaster()
        ' the views that Login makes at the program's start
        Dim lgPrev As Login = AppGlobal.LoginRef
        Using lg As New Login()
            ' valueInitialize is called by reflection to create the views. LoginRef is saved and
            ' restored around it, since a new Login may replace it.
            GetType(Login).GetMethod("valueInitialize", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lg, Nothing)
        End Using
        AppGlobal.LoginRef = lgPrev
        ' The N prefix keeps the Japanese text as Unicode in SQL Server.
        Execute("INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data]) VALUES('04','9','0',N'テスト事由');")
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "valrovio-master-" & Guid.NewGuid().ToString("N") & ".csv")
        Using ans As New Answers()
            Dim frm As New マスタ登録_多目的()
            frm.Show()
            Pump(Function() frm.Enabled)
            ' createCsvFile is invoked by reflection with the target path instead of through the
            ' button.
            GetType(マスタ登録_多目的).GetMethod("createCsvFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {strFile})
            Assert.Equal({"正常に終了しました。"}, ans.Texts)
            frm.Close()
        End Using
        Dim lines() As String = File.ReadAllLines(strFile)
        File.Delete(strFile)
        Execute("DELETE FROM [SENCOM] WHERE [c_id]='04';")
        Assert.Contains("1－02：投票事由マスタ", lines)
        ' The row comes out as its four values followed by seven empty fields, eleven fields in
        ' all.
        Assert.Contains("04,9,0,テスト事由,,,,,,,", lines)
        Assert.Contains("2－23：当日帳票投票数関連マスタ", lines)
        Assert.Contains("※ 異動事由マスタ", lines)
        ' AndAlso binds tighter than OrElse. A line counts if it holds "：" and ends with "マスタ", or
        ' if it starts with "※ ". That should give 49 master headings plus 10 "※" lines.
        Assert.Equal(49 + 10, lines.Count(Function(l) l.Contains("：") AndAlso l.EndsWith("マスタ") OrElse l.StartsWith("※ ")))
    End Sub

#End Region

#Region "施設一覧"

    Private Shared Function OpenFacilities() As 施設一覧
        ' The screen is given an owner form named Background holding a textbox, plus a button, as
        ' its constructor needs.
        Dim owner As New Form With {.Name = "Background"}
        Dim txt As New ControlBasisTextbox()
        owner.Controls.Add(txt)
        Dim frm As New 施設一覧(施設一覧.TargetKind.ALL, New ControlBasisButton(), txt)
        frm.Show(owner)
        ' Ready means enabled and with districts loaded into the combo box.
        Pump(Function() frm.Enabled AndAlso frm.DistrictCombobox.Items.Count > 0)
        Return frm
    End Function

    Private Shared Sub FacilityMasters(ByVal ParamArray strFacilities() As String)
        ' Resets the 07, 08 and 16 masters, removes the test vote and seeds the 07 and 16 codes.
        ' Each code given becomes a district 01 facility named "施設" plus the code; for example,
        ' "01005" becomes 施設01005.
        Execute("DELETE FROM [SENCOM] WHERE [c_id] IN ('07','08','16');", "DELETE FROM [投票情報] WHERE [個人番号]=9001;",
                "INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data]) VALUES('07','01','0',N'老人ホーム');",
                "INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data]) VALUES('16','1','0',N'国内施設');")
        For Each s As String In strFacilities
            Execute("INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data],[c_scd]) VALUES('08','01','" & s & "',N'施設" & s & "','1');")
        Next
    End Sub

    <Fact>
    Public Sub 施設一覧_AddsWithAutoNumberFindsUpdatesAndDeletesAFacility()
        FacilityMasters()
        Using ans As New Answers()
            Dim frm As 施設一覧 = OpenFacilities()
            frm.DistrictCombobox.SelectedIndex = 0
            frm.HomeDivideCombobox.SelectedIndex = 0
            frm.AutoNumberButton.PerformClick()
            ' With no facility yet in district 01, auto-numbering gives "001".
            Assert.Equal("001", frm.HomeCodeTextbox.Text)
            frm.HomeNameTextbox.Text = "さくら荘"
            frm.ZIPCodeOneTextboxNumberOnly.Text = "100"
            frm.ZIPCodeTwoTextboxNumberOnly.Text = "0001"
            frm.TelephoneNumberTextboxNumberOnly.Text = "03-1234-5678"
            frm.VoteManagerTextbox.Text = "山田太郎"
            frm.BtnUpdate.PerformClick()
            Assert.Equal("施設情報を追加しました。", ans.Texts.Last())

            frm.FacilitiesNameRetrievalText.Text = "くら"
            frm.SearchButton.PerformClick()
            ' A list item shows the district code and the facility code run together ("01" +
            ' "001"), then the name.
            Assert.Equal("01001 さくら荘", frm.FacilitiesList.Items(0).ToString())
            frm.FacilitiesList.SelectedIndex = 0
            Assert.Equal("山田太郎", frm.VoteManagerTextbox.Text)
            frm.TelephoneNumberTextboxNumberOnly.Text = "03-9999-0000"
            frm.BtnUpdate.PerformClick()
            Assert.Equal("施設情報を更新しました。", ans.Texts.Last())
            ' c_seki stores the phone number and the vote manager joined by a full-width space.
            Assert.Equal("03-9999-0000　山田太郎", Sql("SELECT [c_seki] FROM [施設マスタ] WHERE [c_skey]='01001';").Rows(0)(0))

            ' a vote that uses the facility refuses the delete, with the program's message
            Execute("INSERT INTO [投票情報]([個人番号],[名簿区分],[執行日],[選挙ID],[処理ID],[受付区分],[不在施設番号]) VALUES(9001,'0','2026/01/01',1,1,'12','01001');")
            ' The district and code are set again so the delete targets 01001.
            frm.DistrictCombobox.SelectedIndex = 0
            frm.HomeCodeTextbox.Text = "001"
            frm.BtnDelete.PerformClick()
            Assert.Equal("該当する施設は、投票情報に不在施設として登録されています。", ans.Texts.Last())
            Execute("DELETE FROM [投票情報] WHERE [個人番号]=9001;")
            frm.BtnDelete.PerformClick()
            Assert.Equal("施設情報を削除しました。", ans.Texts.Last())
            Assert.Equal(0, Sql("SELECT * FROM [施設マスタ];").Rows.Count)
            frm.Dispose()
        End Using
    End Sub

    <Theory>
    <InlineData("01001,01005", "006", "")>
    <InlineData("01999", "", "該当の地区は施設番号が999まで登録されています。↓自動発番はできません。")>
    Public Sub 施設一覧_AutoNumberIsTheDistrictsHighestPlusOne(ByVal strExisting As String, ByVal strCode As String, ByVal strMessage As String)
        ' With "01001,01005" the next code is 006, one above the highest, and gap 002 is not
        ' reused. With "01999" nothing is numbered and the message is shown.
        FacilityMasters(strExisting.Split(","c))
        Using ans As New Answers()
            Dim frm As 施設一覧 = OpenFacilities()
            frm.DistrictCombobox.SelectedIndex = 0
            frm.AutoNumberButton.PerformClick()
            Assert.Equal(strCode, frm.HomeCodeTextbox.Text)
            ' A message appears only when numbering is refused.
            Assert.Equal(If(strMessage = "", 0, 1), ans.Texts.Count)
            If strMessage <> "" Then Assert.Equal(strMessage, ans.Texts(0))
            frm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub 施設一覧_PrintsTheAddressLabelOfTheChosenFacility()
        FacilityMasters("01001")
        ' The address fields are set on every 08 row; only 01001 exists here.
        Execute("UPDATE [SENCOM] SET [c_ad]=N'千代田1-1',[c_ad1]='1000001',[c_seki]=N'03-1　山田',[c_swk]=N'様' WHERE [c_id]='08';")
        Dim appDir As String = My.Application.Info.DirectoryPath
        Directory.CreateDirectory(Path.Combine(appDir, "RPT"))
        ' The newest label2000.mdb under src/bin is copied into RPT beside the test program.
        File.Copy(Directory.GetFiles(Path.Combine(appDir, "..", "..", "..", "..", "src", "bin"), "label2000.mdb", SearchOption.AllDirectories).OrderBy(Function(f) File.GetLastWriteTime(f)).Last(), Path.Combine(appDir, "RPT", "label2000.mdb"), True)
        AppGlobal.Terminal.LabelPrinterName = ""
        AppGlobal.Terminal.PrinterName = ""
        ' The window starts one second back, and Single requires exactly one label file written
        ' since then.
        Dim since As Date = Date.Now.AddSeconds(-1)
        Using ans As New Answers()
            Dim frm As 施設一覧 = OpenFacilities()
            frm.DistrictList.SelectedIndex = 0
            frm.FacilitiesList.SelectedIndex = 0
            frm.BtnPrint.PerformClick()
            frm.Dispose()
        End Using
        Dim printed As String = Directory.GetFiles(Path.Combine(appDir, "Output"), "atena_sheet_s_*.txt").Single(Function(f) File.GetLastWriteTime(f) >= since)
        Assert.Contains("100-0001" & vbTab & "千代田1-1" & vbTab & "施設01001" & vbTab & vbTab & vbTab & "山田 様", File.ReadAllText(printed))
    End Sub

    <Fact>
    Public Sub 施設一覧_ExportsTheMasterAsCsvThatTheImportTakesBack()
        FacilityMasters("01001")
        Dim strFile As String = Path.GetTempFileName()
        Using ans As New Answers()
            Dim frm As 施設一覧 = OpenFacilities()
            ' saveCSV is invoked by reflection with the path and reports success as True.
            Assert.True(CBool(GetType(施設一覧).GetMethod("saveCSV", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {strFile})))
            frm.Dispose()
            Dim text As String = File.ReadAllText(strFile)
            ' Every field is double-quoted, starting with the master id, the district, the code
            ' and the name.
            Assert.StartsWith("""08"",""01"",""01001"",""施設01001"",""""", text)

            ' the name changed and a facility added in the file replace and join the master
            File.WriteAllText(strFile, text.Replace("施設01001", "さくら荘") & """08"",""01"",""01002"",""病院"","""","""","""","""",""1"","""",""""" & vbCrLf, System.Text.Encoding.Default)
            Dim imp As New マスタ登録_施設_マスタ更新(Nothing, strFile)
            imp.Show()
            Press(imp, "更新")
            ' A confirmation comes first, then the result with the count of two facilities.
            Assert.Equal({"施設マスタを更新しますか？", "施設マスタを更新しました。（2 件）"}, ans.Texts)
        End Using
        File.Delete(strFile)
        Assert.Equal({"01001 さくら荘", "01002 病院"}, Sql("SELECT [c_skey],[c_data] FROM [施設マスタ] ORDER BY [c_skey];").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString))
    End Sub

    <Theory>
    <InlineData("""08"",""01"",""01001""", "1 行目の項目数（3）が施設マスタの項目数（11）と違うため、取り込めません。")>
    <InlineData("", "取り込む施設がありません。")>
    Public Sub 施設一覧_CsvImportRefusesAFileItCannotTake(ByVal strContent As String, ByVal strMessage As String)
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllText(strFile, strContent, System.Text.Encoding.Default)
        Dim imp As New マスタ登録_施設_マスタ更新(Nothing, strFile)
        imp.Show()
        ' One DoEvents lets the import screen read the file and show its verdict.
        Application.DoEvents()
        Dim labels = AllControls(imp).OfType(Of Label)()
        Assert.Contains(strMessage, labels.Select(Function(l) l.Text))
        ' A refused file leaves the update button disabled.
        Assert.False(AllControls(imp).OfType(Of Button)().First(Function(b) b.Text = "更新").Enabled)
        imp.Dispose()
        File.Delete(strFile)
    End Sub

#End Region

End Class
