Imports System.Configuration
Imports System.Data.Common
Imports System.IO
Imports System.Threading
Imports SQLitePCL

''' <summary>
''' The Access (.mdb) path, DbKind MDB / MDB_DOUBLE: DatabaseOperateJet's lock retry, positional parameters,
''' DataAdapter.Update through OleDbCommandBuilder, and Database writing one change to both files.
''' Each test works on new .mdb files in a folder of its own.
''' </summary>
Public Class JetTests
    Implements IDisposable

    Private Const PROVIDER As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    ''' <summary>The SENCOM table as the Jet DDL of the program (Login.vb's CREATE TABLE style)</summary>
    Private Const CREATE_SENCOM As String = "CREATE TABLE SENCOM([c_id] text(4) NOT NULL,[c_key] text(20) NOT NULL,[c_skey] text(20) NOT NULL," &
                                            "[c_data] text(100) NULL,[c_wk] text(100) NULL,CONSTRAINT PK_SENCOM PRIMARY KEY ([c_id],[c_key],[c_skey]))"

    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "valrovio-jet-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mOpen As New List(Of DatabaseOperateJet)

    Public Sub New()
        Directory.CreateDirectory(mDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each jet In mOpen
            jet.Dispose()
        Next
        Directory.Delete(mDir, True)
    End Sub

    ''' <summary>
    ''' The program's System.Data.OleDb classes (the Jet stand-in compiled into it). The tests also see System.Data's
    ''' classes of the same names, so they are named through the program's assembly.
    ''' </summary>
    Private Shared Function NewOleDb(name As String, ParamArray args As Object()) As Object
        Return Activator.CreateInstance(GetType(Database).Assembly.GetType("System.Data.OleDb." & name), args)
    End Function

    ''' <summary>A new .mdb holding SENCOM, and DatabaseOperateJet connected to it as Database does for DbKind MDB</summary>
    Private Function NewMdb(name As String) As DatabaseOperateJet
        Dim file As String = Path.Combine(mDir, name)
        Global.System.Data.OleDb.JetStore.CreateDatabase(file, "")
        Dim jet As New DatabaseOperateJet()
        mOpen.Add(jet)
        jet.CreatConnection(CType(NewOleDb("OleDbConnectionStringBuilder", PROVIDER & file), DbConnectionStringBuilder))
        jet.OpenConnection()
        jet.GetDataCommand(CREATE_SENCOM).ExecuteNonQuery()
        Return jet
    End Function

    Private Shared Function Rows(jet As DatabaseOperateJet, where As String) As String()
        Return jet.GetDataTable("SELECT * FROM SENCOM WHERE " & where & " ORDER BY c_key;").Rows.Cast(Of DataRow)().
            Select(Function(r) r("c_key").ToString() & "=" & r("c_data").ToString()).ToArray()
    End Function

    <Fact>
    Public Sub GetDataTable_RetriesWhileTheFileIsLocked_AndFailsAtOnceOnOtherErrors()
        Dim jet As DatabaseOperateJet = NewMdb("locked.mdb")
        jet.GetDataCommand("INSERT INTO SENCOM(c_id,c_key,c_skey,c_data) VALUES('00','1','','a');").ExecuteNonQuery()

        ' another user writing: the file (SQLite under the stand-in) is locked for 4 s, longer than one
        ' attempt waits (3 s), so the rows come back only through DatabaseOperateJet's retry
        Dim other As sqlite3 = Nothing
        raw.sqlite3_open(Path.Combine(mDir, "locked.mdb"), other)
        Assert.Equal(raw.SQLITE_OK, raw.sqlite3_exec(other, "BEGIN EXCLUSIVE"))
        Dim release As New Thread(Sub()
                                      Thread.Sleep(4000)
                                      raw.sqlite3_exec(other, "COMMIT")
                                      raw.sqlite3_close_v2(other)
                                  End Sub)
        release.Start()
        Assert.Equal({"1=a"}, Rows(jet, "c_id='00'"))
        release.Join()

        Dim watch As Stopwatch = Stopwatch.StartNew()
        Dim ex As ExceptionDbSelect = Assert.Throws(Of ExceptionDbSelect)(Function() jet.GetDataTable("SELECT * FROM 無い表;"))
        Assert.True(watch.ElapsedMilliseconds < 500)
        Assert.EndsWith(DatabaseOperateJet.ERROR_FOOTER, ex.Message)
    End Sub

    <Fact>
    Public Sub Command_BindsPositionalParametersInOrder_AndRollsBack()
        Dim jet As DatabaseOperateJet = NewMdb("params.mdb")
        Dim cmd As DbCommand = jet.GetDataCommand("INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data],[c_wk]) VALUES('ZZ',?,'',?,?);")
        For Each value As Object In {"1", "テスト'名", DBNull.Value}
            Dim prm As DbParameter = cmd.CreateParameter()
            prm.ParameterName = "@p" & cmd.Parameters.Count
            prm.Value = value
            cmd.Parameters.Add(prm)
        Next
        Assert.Equal(1, cmd.ExecuteNonQuery())
        Dim row As DataRow = jet.GetDataTable("SELECT * FROM SENCOM WHERE c_id='ZZ';").Rows(0)
        Assert.Equal("テスト'名", row("c_data"))
        Assert.Equal(DBNull.Value, row("c_wk"))

        Dim trans As DbTransaction = jet.GetDataTransaction(Database.JET_ISOLATIONLEVEL)
        cmd.Transaction = trans
        cmd.Parameters(0).Value = "2"
        Assert.Equal(1, cmd.ExecuteNonQuery())
        trans.Rollback()
        Assert.Equal({"1=テスト'名"}, Rows(jet, "c_id='ZZ'"))
    End Sub

    <Fact>
    Public Sub DataAdapterUpdate_ThroughOleDbCommandBuilder_InsertsUpdatesAndDeletes()
        Dim jet As DatabaseOperateJet = NewMdb("adapter.mdb")
        jet.GetDataCommand("INSERT INTO SENCOM(c_id,c_key,c_skey,c_data) VALUES('08','1','','施設1');").ExecuteNonQuery()
        jet.GetDataCommand("INSERT INTO SENCOM(c_id,c_key,c_skey,c_data) VALUES('08','2','','施設2');").ExecuteNonQuery()

        ' as Report.vb does: Fill, change the rows, then a command builder gives Update its commands
        Dim da As DbDataAdapter = jet.GetDataAdapter("SELECT * FROM SENCOM WHERE c_id='08';")
        Dim ds As New DataSet()
        da.Fill(ds, "SENCOM")
        Dim table As DataTable = ds.Tables("SENCOM")
        table.Rows(0)("c_data") = "施設1改"
        table.Rows(1).Delete()
        table.Rows.Add("08", "3", "", "施設3")
        Using builder As DbCommandBuilder = CType(NewOleDb("OleDbCommandBuilder", da), DbCommandBuilder)
            Assert.Equal(3, da.Update(ds, "SENCOM"))
        End Using
        Assert.Equal({"1=施設1改", "3=施設3"}, Rows(jet, "c_id='08'"))
    End Sub

    ''' <summary>
    ''' DbKind MDB_DOUBLE as a configuration file sets it (ConnectMdb and ConnectMdbSub), in a domain of its own,
    ''' since the tests' own configuration says SQL.
    ''' </summary>
    <Fact>
    Public Sub MdbDouble_WritesAChangeToBothFiles()
        Dim main As DatabaseOperateJet = NewMdb("main.mdb")
        Dim [sub] As DatabaseOperateJet = NewMdb("sub.mdb")
        Dim config As String = Path.Combine(mDir, "double.config")
        File.WriteAllText(config,
            "<configuration><appSettings><add key=""DbKind"" value=""MDB_DOUBLE"" /></appSettings><connectionStrings>" &
            "<add name=""ConnectMdb"" connectionString=""" & PROVIDER & Path.Combine(mDir, "main.mdb") & """ />" &
            "<add name=""ConnectMdbSub"" connectionString=""" & PROVIDER & Path.Combine(mDir, "sub.mdb") & """ />" &
            "</connectionStrings></configuration>")
        Dim domain As AppDomain = AppDomain.CreateDomain("MDB_DOUBLE", Nothing,
            New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = config})
        Try
            domain.DoCallBack(AddressOf WriteThroughDatabase)
            Assert.Equal(DatabaseKind.MdbJetDouble, domain.GetData("kind"))
            Assert.Equal(2, domain.GetData("commands"))
        Finally
            AppDomain.Unload(domain)
        End Try
        Assert.Equal({"9=両方"}, Rows(main, "c_id='R7'"))
        Assert.Equal({"9=両方"}, Rows([sub], "c_id='R7'"))
    End Sub

    ''' <summary>In the MDB_DOUBLE domain: one parameterised INSERT on each command that Database gives, each in its transaction.</summary>
    Private Shared Sub WriteThroughDatabase()
        Assert.Equal("MDB_DOUBLE", ConfigurationManager.AppSettings("DbKind"))
        Dim db As New Database()
        db.CreatConnection()
        db.OpenConnection()
        Dim trans() As DbTransaction = db.GetDataTransaction(IsolationLevel.Serializable)
        Dim cmd() As DbCommand = db.GetDataCommand()
        For i As Integer = 0 To cmd.Length - 1
            cmd(i).Transaction = trans(i)
            cmd(i).CommandText = "INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[c_data]) VALUES('R7','9','',?);"
            Dim prm As DbParameter = cmd(i).CreateParameter()
            prm.Value = "両方"
            cmd(i).Parameters.Add(prm)
            Assert.Equal(1, cmd(i).ExecuteNonQuery())
        Next
        For Each tran As DbTransaction In trans
            tran.Commit()
        Next
        AppDomain.CurrentDomain.SetData("kind", db.Kind)
        AppDomain.CurrentDomain.SetData("commands", cmd.Length)
        db.Dispose()
    End Sub

End Class
