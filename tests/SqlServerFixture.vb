Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer) on a temporary database made from the program's
''' schema, on the port that the tests' ConnectSql names, and connects AppGlobal.DB to it.
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable

    Private mServer As Process
    Private mDataFile As String

    Public Sub New()
        Dim binDir As String = Path.GetDirectoryName(GetType(SqlServerFixture).Assembly.Location)
        Dim root As String = binDir
        Do Until Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim exe As String = Directory.GetFiles(Path.Combine(root, "stubs", "SqlServer", "bin"), "SqlServer.exe", SearchOption.AllDirectories)(0)
        mDataFile = Path.Combine(Path.GetTempPath(), "valrovio-test-" & Guid.NewGuid().ToString("N") & ".sqlite")
        Dim info As New ProcessStartInfo("mono", String.Format("""{0}"" --db ""{1}"" --schema ""{2}"" --port 14339", exe, mDataFile, Path.Combine(binDir, "ValroVio.sql")))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        mServer = Process.Start(info)
        Dim line As String = mServer.StandardOutput.ReadLine()
        If line Is Nothing OrElse Not line.Contains("listening") Then Throw New InvalidOperationException("SQL Server stand-in did not start")
        AppGlobal.DB.CreatConnection()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppGlobal.DB.DestroyConnection()
        If Not mServer.HasExited Then mServer.Kill()
        mServer.WaitForExit()
        For Each f As String In Directory.GetFiles(Path.GetTempPath(), Path.GetFileName(mDataFile) & "*")
            File.Delete(f)
        Next
    End Sub

End Class

<CollectionDefinition("database")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

' Host linkage tests replace masters and day data, so they get a database of their own; the
' collections' stand-ins share one port, so collections run one after another.
<CollectionDefinition("host database")>
Public Class HostDatabaseCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class
