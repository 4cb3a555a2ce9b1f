' These tests drive the server management screens on a SQL Server database the way a user would,
' through backup, restore and initialise. Each test seeds rows with keys from 9000 up, runs a
' screen through Run and clears the tables in Finally. The screens' message boxes and password
' dialog are modal, so an Answerer's timer, which keeps ticking inside their message loops, reads
' and clicks them. xUnit builds a new instance for each test, so each test gets a fresh login as
' admin, EnforceInstiTrans turned off and its own temporary folder for backup files.
Imports System.Data.Common
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' サーバー管理 on DbKind SQL, through its screens as the menu opens them: backup (.mdb through the Jet stand-in, .zip),
''' restore, initialise (the tables per check-box choice, the password check), and the zip entry that restore needs.
''' </summary>
<Collection("database")>
Public Class ServerTests

    Private Shared ReadOnly AppDir As String = My.Application.Info.DirectoryPath
    ''' <summary>
    ''' These are the tables initialise may empty, in the order the assertions join them. The last
    ''' entry is a view over 汎用マスタ.
    ''' </summary>
    Private Shared ReadOnly Cleared As String() = {"選挙人台帳", "選挙人台帳付帯情報", "選挙人異動情報", "選挙情報", "執行日IDマスタ", "入場券返送情報", "投票者数情報", "投票情報", "執行日別施設別不在交付件数"}
    ''' <summary>
    ''' An instance field, so each test instance gets its own folder for backup and zip files.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "valrovio-server-" & Guid.NewGuid().ToString("N"))

    ''' <summary>The backup template that the program's build made (Master\ValroVio.mdb), beside the program here as there</summary>
    Shared Sub New()
        Dim root As String = AppDir
        Do Until Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root)
        Loop
        Directory.CreateDirectory(Path.Combine(AppDir, "Master"))
        ' The path filter keeps only copies under a Master folder. Ordering by write time then
        ' takes the newest build.
        Dim made As String = Directory.GetFiles(Path.Combine(root, "src", "bin"), "ValroVio.mdb", SearchOption.AllDirectories).Where(Function(f) f.Contains("Master")).OrderBy(Function(f) File.GetLastWriteTime(f)).Last()
        File.Copy(made, Path.Combine(AppDir, "Master", "ValroVio.mdb"), True)
    End Sub

    ''' <summary>
    ''' Taking the fixture makes xUnit set up the shared SQL Server database before this constructor
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal fixture As SqlServerFixture)
        Directory.CreateDirectory(mDir)
        ' The backup log is written into this folder, so the folder must exist before a backup
        ' runs.
        Directory.CreateDirectory(AppGlobal.System.ErrorLogDirFullPath)
        AppGlobal.User.Login("admin", "admin", AppGlobal.DB, True)
        AppGlobal.System.EnforceInstiTrans = False
    End Sub

    ''' <summary>Answers the program's message boxes with OK (keeping their texts) and the password check with Password, then cancel</summary>
    Private Class Answerer
        Implements IDisposable
        Public ReadOnly Texts As New List(Of String)
        Public Password As String = "admin"
        Public PasswordAsked As Boolean = False
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, including while a modal dialog runs its
        ''' own loop. That is how the answers reach boxes opened with ShowDialog.
        ''' </summary>
        Private WithEvents mTimer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Forms already answered are kept here, so a box that stays visible over several ticks
        ''' before its posted click runs is answered only once.
        ''' </summary>
        Private ReadOnly mAnswered As New HashSet(Of Form)

        Public Sub New()
            mTimer.Start()
        End Sub

        Private Sub mTimer_Tick(sender As Object, e As EventArgs) Handles mTimer.Tick
            ' Forms that have been hidden are forgotten, which keeps the set small.
            mAnswered.RemoveWhere(Function(x) Not x.Visible)
            ' The snapshot is needed because clicks open and close forms, and that would change
            ' OpenForms during the loop.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible).ToArray()
                ' clicked after the tick: a box that the click opens must not hold up the next ticks
                If TypeOf f Is MessageDialog AndAlso Not mAnswered.Contains(f) Then
                    mAnswered.Add(f)
                    ' When a message box appears, any password dialog is forgotten, so a password
                    ' dialog shown again later is answered anew. Once PasswordAsked is set, that
                    ' answer is cancel.
                    mAnswered.RemoveWhere(Function(x) TypeOf x Is サーバー管理_パスワード確認)
                    ' The box's label texts are joined; these are the strings the tests compare.
                    Texts.Add(String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text)).Trim())
                    f.BeginInvoke(New Action(AddressOf CType(f, MessageDialog).ButtonOK.PerformClick))
                ElseIf TypeOf f Is サーバー管理_パスワード確認 AndAlso Not mAnswered.Contains(f) Then
                    Dim dlg As サーバー管理_パスワード確認 = CType(f, サーバー管理_パスワード確認)
                    mAnswered.Add(f)
                    ' Only the first password dialog gets Password and OK. Any later one is
                    ' cancelled, so a wrong password cannot loop forever.
                    If PasswordAsked Then
                        f.BeginInvoke(New Action(AddressOf dlg.BtnCancel.PerformClick))
                    Else
                        PasswordAsked = True
                        dlg.TxtPassword.Text = Password
                        f.BeginInvoke(New Action(AddressOf dlg.BtnOK.PerformClick))
                    End If
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mTimer.Dispose()
        End Sub
    End Class

    Private Shared Sub Exec(ByVal sql As String)
        AppGlobal.DB.OpenConnection()
        Try
            ' Statements are split on semicolons, so no statement may contain a semicolon in a
            ' literal. Each statement runs as its own command. If one fails, the statements before
            ' it stay applied and the connection is still closed.
            For Each s In sql.Split(";"c).Where(Function(x) x.Trim() <> "")
                Dim cmd As DbCommand = AppGlobal.DB.GetDataCommand()(0)
                cmd.CommandText = s
                cmd.ExecuteNonQuery()
            Next
        Finally
            AppGlobal.DB.CloseConnection()
        End Try
    End Sub

    Private Shared Function Count(ByVal table As String, Optional ByVal where As String = "") As Integer
        ' The table name is bracketed so Japanese names work. The optional where text is appended
        ' as given.
        Return AppGlobal.DB.GetDataTable("SELECT * FROM [" & table & "] " & where & ";").Rows.Count
    End Function

    Private Shared Function Names() As String
        Return String.Join(",", AppGlobal.DB.GetDataTable("SELECT 漢字氏名 FROM 選挙人台帳 WHERE 個人番号 >= 9000 ORDER BY 個人番号;").Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()))
    End Function

    ''' <summary>One row in each table that initialise may clear (keys 9001…, election 91, SCT00 through the view's table)</summary>
    Private Shared Sub SeedVoters()
        ' The view is created only when it is missing, since CREATE VIEW fails on an existing
        ' name. It shows 汎用マスタ rows with ID SCT00, so the last insert below gives it one row.
        If AppGlobal.DB.GetDataTable("SELECT NAME FROM SYSOBJECTS WHERE XTYPE = 'V' AND NAME = '執行日別施設別不在交付件数';").Rows.Count = 0 Then
            Exec("CREATE VIEW 執行日別施設別不在交付件数 AS (SELECT * FROM 汎用マスタ WHERE [ID]='SCT00')")
        End If
        ' Earlier test voters are removed first so the inserts do not collide with rows left by an
        ' interrupted run. The other tables rely on ClearVoters.
        Exec("DELETE FROM 選挙人台帳 WHERE 個人番号 >= 9000;" &
             "INSERT INTO 選挙人台帳 (個人番号,名簿区分,執行日,漢字氏名) VALUES (9001,'0','2026-12-20','山田　太郎');" &
             "INSERT INTO 選挙人台帳 (個人番号,名簿区分,執行日,漢字氏名) VALUES (9002,'0','2026-12-20','鈴木　花子');" &
             "INSERT INTO 選挙人台帳付帯情報 (個人番号,名簿区分,執行日,項目１) VALUES (9001,'0','2026-12-20','A');" &
             "INSERT INTO 選挙人異動情報 (個人番号,名簿区分,執行日,異動事由種別,異動事由コード) VALUES (9001,'0','2026-12-20',1,10);" &
             "INSERT INTO 選挙情報 (ID,選挙名,執行日) VALUES (91,'テスト選挙','2026-12-20');" &
             "INSERT INTO 執行日IDマスタ (ID,CodeI,DataD) VALUES ('EXE00',91,'2026-12-20');" &
             "INSERT INTO 入場券返送情報 (個人番号,名簿区分,執行日) VALUES (9002,'0','2026-12-20');" &
             "INSERT INTO 投票者数情報 (種別,選挙ID,選挙区コード,投票場所,投票日,性別) VALUES ('1',91,'01','01','2026-12-14',1);" &
             "INSERT INTO 投票情報 (個人番号,名簿区分,執行日,選挙ID,処理ID) VALUES (9001,'0','2026-12-20',91,1);" &
             "INSERT INTO 汎用マスタ (ID,CodeI,DataS) VALUES ('SCT00',1,'施設A')")
    End Sub

    Private Shared Sub ClearVoters()
        ' Every row of each listed table is deleted. Deleting through the view removes the 汎用マスタ
        ' rows with ID SCT00.
        Exec(String.Join(";", Cleared.Select(Function(t) "DELETE FROM " & t)))
    End Sub

    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        ' After 30 seconds the loop gives up without an error and leaves the failure to the test's
        ' assertions.
        Dim limit As Date = Date.Now.AddSeconds(30)
        Do Until done() OrElse Date.Now > limit
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>Runs a server management screen's job: shows it, lets setUp fill it in, clicks the button, answers the boxes</summary>
    Private Shared Function Run(ByVal frm As Form, ByVal setUp As Action, ByVal button As Button, Optional ByVal answers As Answerer = Nothing) As List(Of String)
        If answers Is Nothing Then answers = New Answerer()
        Using answers
            ' setUp runs only after Show and one round of DoEvents, so it sees the screen after
            ' its opening work.
            frm.Show()
            Application.DoEvents()
            setUp()
            ' The button is clicked only if the form is still visible, since a screen can close
            ' itself on opening, as it does after a wrong password. The click runs to the end,
            ' including the modal boxes the timer answers.
            If frm.Visible Then button.PerformClick()
            Application.DoEvents()
            If Not frm.IsDisposed Then frm.Close()
            ' Disposing the answerer only stops its timer, so the returned text list stays usable
            ' after the Using block.
            Return answers.Texts
        End Using
    End Function

    Private Function Backup(ByVal name As String) As List(Of String)
        Dim frm As New サーバー管理_バックアップ()
        Return Run(frm, Sub()
                            frm.txtフォルダ.Text = mDir
                            frm.txtファイル.Text = name
                        End Sub, frm.cmd実行)
    End Function

    Private Function Restore(ByVal name As String) As List(Of String)
        Dim frm As New サーバー管理_リストア()
        Return Run(frm, Sub() frm.txtファイル.Text = Path.Combine(mDir, name), frm.cmd実行)
    End Function

    <Theory>
    <InlineData("backup.mdb")>
    <InlineData("backup.zip")>
    Public Sub Backup_WritesTheServerRowsToTheChosenFile(ByVal name As String)
        SeedVoters()
        Try
            ' Backup shows more than one box; the last one is the success message.
            Assert.Equal("全テーブルをバックアップしました。", Backup(name).Last())
            Dim mdb As String = Path.Combine(mDir, name)
            If name.EndsWith(".zip") Then
                Dim exists As Boolean
                ' For a zip, the entry backup.MDB is extracted to unzipped.mdb in the test folder
                ' and then read like a plain .mdb.
                Assert.False(New バックアップリストア共通().Zip解凍(mdb, "backup.MDB", exists, mDir, "unzipped.mdb").Isエラー)
                mdb = Path.Combine(mDir, "unzipped.mdb")
            End If
            Dim jet As New clsOperateMDB()
            Assert.True(jet.OpenConnection(mdb))
            Dim cmd As DbCommand = jet.mConnection.CreateCommand()
            cmd.CommandText = "SELECT 漢字氏名 FROM 選挙人台帳 WHERE 個人番号 >= 9000 ORDER BY 個人番号;"
            Dim table As New DataTable()
            table.Load(cmd.ExecuteReader())
            jet.CloseConnection()
            Assert.Equal({"山田　太郎", "鈴木　花子"}, table.Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()).ToArray())
            ' the log where the code puts it, and no work files left
            Dim logged As String = "選挙人台帳" & vbTab & "件数：" & vbTab & Count("選挙人台帳")
            ' The log is read as code page 932, the encoding it is expected to be written in.
            Assert.Contains(Directory.GetFiles(AppGlobal.System.ErrorLogDirFullPath, "バックアップ*.log"), Function(f) File.ReadAllText(f, Global.System.Text.Encoding.GetEncoding(932)).Contains(logged))
            ' The backup's work files beside the program must be gone afterwards.
            Assert.False(File.Exists(Path.Combine(AppDir, "BackupWk.mdb")) OrElse File.Exists(Path.Combine(AppDir, "BackupWk.Zip")))
        Finally
            ClearVoters()
        End Try
    End Sub

    <Fact>
    Public Sub Restore_BringsBackChangedAndDeletedRows()
        SeedVoters()
        Try
            Backup("restore.zip")
            ' After the backup one row is changed, one deleted and one added. Restore must bring
            ' back exactly the two seeded names, which also drops key 9003.
            Exec("UPDATE 選挙人台帳 SET 漢字氏名='変更' WHERE 個人番号=9001;DELETE FROM 選挙人台帳 WHERE 個人番号=9002;" &
                 "INSERT INTO 選挙人台帳 (個人番号,名簿区分,執行日,漢字氏名) VALUES (9003,'0','2026-12-20','後から')")
            Assert.Equal("全テーブルをリストアしました。", Restore("restore.zip").Last())
            Assert.Equal("山田　太郎,鈴木　花子", Names())
            ' The admin user row must still be there after the restore.
            Assert.Equal(1, Count("ユーザー情報", "WHERE ID='admin'"))
        Finally
            ClearVoters()
        End Try
    End Sub

    ''' <summary>The zip must hold "&lt;zip name&gt;.MDB" (any case, any folder); any other entry is refused before anything is changed</summary>
    <Theory>
    <InlineData("other.MDB", False)>
    <InlineData("backup.mdb", True)>
    <InlineData("dir/BACKUP.MDB", True)>
    Public Sub Zip解凍_FindsOnlyTheEntryNamedAfterTheZip(ByVal entry As String, ByVal found As Boolean)
        Dim zip As String = Path.Combine(mDir, "backup.zip")
        Dim common As New バックアップリストア共通()
        File.WriteAllText(Path.Combine(mDir, "entry"), "")
        ' Builds a zip holding one empty file under the entry name being tested.
        Assert.False(common.Zip圧縮(zip, {Path.Combine(mDir, "entry")}, {entry}).Isエラー)
        Dim exists As Boolean
        Assert.False(common.Zip解凍(zip, "backup.MDB", exists).Isエラー)
        ' The entry must match "backup.MDB" with case ignored and any folder prefix allowed, so
        ' only "other.MDB" is not found.
        Assert.Equal(found, exists)
        If Not found Then
            SeedVoters()
            Try
                Exec("UPDATE 選挙人台帳 SET 漢字氏名='変更' WHERE 個人番号=9001")
                ' With no matching entry, restore shows only the refusal message and leaves the
                ' changed name in place.
                Assert.Equal({"指定のＺｉＰファイル内にはバックアップしたＭＤＢファイルがありません。"}, Restore("backup.zip"))
                Assert.Equal("変更,鈴木　花子", Names())
            Finally
                ClearVoters()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each reachable choice of the check boxes (the box the user clicks from the opening state) empties exactly the
    ''' tables its branch names; with EnforceInstiTrans the first branch also deletes through the view, the others
    ''' list it but keep it (they take base tables only).
    ''' </summary>
    <Theory>
    <InlineData("", False, "入場券返送情報,投票者数情報,投票情報")>
    <InlineData("ChkTicket", False, "投票者数情報,投票情報")>
    <InlineData("ChkVoterList", False, "選挙人台帳,選挙人台帳付帯情報,選挙人異動情報,入場券返送情報,投票者数情報,投票情報")>
    <InlineData("ChkElection", False, "選挙人台帳,選挙人台帳付帯情報,選挙人異動情報,選挙情報,執行日IDマスタ,入場券返送情報,投票者数情報,投票情報")>
    <InlineData("ChkElection", True, "選挙人台帳,選挙人台帳付帯情報,選挙人異動情報,選挙情報,執行日IDマスタ,入場券返送情報,投票者数情報,投票情報,執行日別施設別不在交付件数")>
    <InlineData("ChkTicket", True, "投票者数情報,投票情報")>
    Public Sub Initialise_EmptiesTheTablesOfTheCheckedChoice(ByVal click As String, ByVal enforceInstiTrans As Boolean, ByVal emptied As String)
        SeedVoters()
        ' This is set before the screen is created so the screen sees the chosen value.
        AppGlobal.System.EnforceInstiTrans = enforceInstiTrans
        Try
            Dim frm As New サーバー管理_初期化()
            Dim answers As New Answerer()
            Dim texts As List(Of String) = Run(frm, Sub()
                                                        ' The screen asks for the password as it opens, so
                                                        ' setUp waits until that is answered and the screen
                                                        ' is showing before touching a check box.
                                                        PumpUntil(Function() answers.PasswordAsked AndAlso frm.Visible)
                                                        ' An empty click keeps the opening choices.
                                                        ' Otherwise the named check box is toggled, as a
                                                        ' user's click would do.
                                                        If click <> "" Then
                                                            Dim box As CheckBox = CType(frm.Controls(click), CheckBox)
                                                            box.Checked = Not box.Checked
                                                        End If
                                                    End Sub, frm.BtnAction, answers)
            ' Exactly two boxes must appear, the confirmation and then the completion message.
            Assert.Equal({"初期化してよろしいですか", "初期化を完了しました。"}, texts.ToArray())
            ' Lists the emptied tables in Cleared order. For example, with ChkTicket checked, the
            ' return table keeps its seeded row and only the two vote tables are emptied.
            Assert.Equal(emptied, String.Join(",", Cleared.Where(Function(t) Count(t) = 0)))
        Finally
            AppGlobal.System.EnforceInstiTrans = False
            ClearVoters()
        End Try
    End Sub

    <Fact>
    Public Sub Initialise_StopsAtAWrongPassword()
        SeedVoters()
        Try
            Dim frm As New サーバー管理_初期化()
            Dim answers As New Answerer With {.Password = "wrong"}
            ' With the wrong password the screen closes itself. setUp waits for that, so Run finds
            ' it hidden and never clicks the button.
            Run(frm, Sub() PumpUntil(Function() frm.IsDisposed), frm.BtnAction, answers)
            Assert.True(frm.IsDisposed)
            Assert.Equal({"ログインＩＤまたはパスワードが正しくありません。"}, answers.Texts.ToArray())
            ' No table may be empty, so the seeded row in each table is untouched.
            Assert.Equal("", String.Join(",", Cleared.Where(Function(t) Count(t) = 0)))
        Finally
            ClearVoters()
        End Try
    End Sub

End Class
