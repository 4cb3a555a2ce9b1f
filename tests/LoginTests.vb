Imports System.Data.Common
Imports System.Windows.Forms

''' <summary>
''' Start-up and log-in against the SQL Server stand-in, and the database rules they rest on.
''' </summary>
<Collection("database")>
Public Class LoginTests

    Private ReadOnly mFixture As SqlServerFixture

    ''' <summary>
    ''' xUnit hands in the fixture shared by the "database" collection. Tests in one collection run
    ''' one after another, so they never overlap on AppGlobal.DB.
    ''' </summary>
    Public Sub New(ByVal fixture As SqlServerFixture)
        mFixture = fixture
    End Sub

    <Fact>
    Public Sub Login_StartsMigratesAndOpensTheMenuForTheReadmeUser()
        Dim frm As New Login()
        frm.Show()
        ' Show returns before start-up has finished, so the message loop is pumped for up to 60 s
        ' until the login ID box appears; the assert below fails the test if that never happens.
        Dim limit As Date = Date.Now.AddSeconds(60)
        Do While Not frm.TxtLoginID.Visible AndAlso Date.Now < limit
            Application.DoEvents()
        Loop
        Assert.True(frm.TxtLoginID.Visible)
        ' Login's own migrations made its views
        Assert.Equal(0, AppGlobal.DB.GetDataTable("SELECT * FROM [自治体情報マスタ];").Rows.Count)

        frm.TxtLoginID.Text = "admin"
        frm.TxtPassword.Text = "admin"
        frm.BtnLogin.PerformClick()
        ' DoEvents lets the work queued by the click run before the test checks BackRef and the
        ' user.
        Application.DoEvents()
        Assert.NotNull(AppGlobal.BackRef)
        Assert.True(AppGlobal.User.IsAdministrator())
        ' The menu is closed here so later tests do not find it still open.
        AppGlobal.BackRef.Close()
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub UserAccount_RefusesAWrongPassword()
        Dim usr As New UserAccount()
        ' Passing True makes a wrong password throw with the program's message; the same call with
        ' False is accepted and still sets UserID.
        Dim ex As ExceptionCommon = Assert.Throws(Of ExceptionCommon)(Sub() usr.Login("admin", "wrong", AppGlobal.DB, True))
        Assert.Equal("ログインＩＤまたはパスワードが正しくありません。", ex.Message)
        usr.Login("admin", "wrong", AppGlobal.DB, False)
        Assert.Equal("admin", usr.UserID)
    End Sub

    <Fact>
    Public Sub Database_RollsBackAParameterisedInsert()
        ' The connection is opened first so the transaction and the command below share it.
        AppGlobal.DB.OpenConnection()
        Dim trans() As DbTransaction = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)
        Dim cmd() As DbCommand = AppGlobal.DB.GetDataCommand()
        cmd(0).Transaction = trans(0)
        cmd(0).CommandText = "INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data]) VALUES('ZZ','1','',@p0);"
        Dim prm As DbParameter = cmd(0).CreateParameter()
        prm.ParameterName = "@p0"
        prm.Value = "テスト'名"
        cmd(0).Parameters.Add(prm)
        Assert.Equal(1, cmd(0).ExecuteNonQuery())
        ' The parameter list is cleared before the command is reused for a SELECT. The SELECT runs
        ' in the same transaction, so it sees the uncommitted row, quote included.
        cmd(0).Parameters.Clear()
        cmd(0).CommandText = "SELECT [c_data] FROM [SENCOM] WHERE [c_id]='ZZ';"
        Assert.Equal("テスト'名", CStr(cmd(0).ExecuteScalar()))
        trans(0).Rollback()
        AppGlobal.DB.CloseConnection()
        ' The rollback and close leave no 'ZZ' row behind for a fresh query to find.
        Assert.Equal(0, AppGlobal.DB.GetDataTable("SELECT * FROM [SENCOM] WHERE [c_id]='ZZ';").Rows.Count)
    End Sub

End Class
