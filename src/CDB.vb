Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' ホスト連携用のデータベース接続クラスです。
''' </summary>
''' <remarks>
''' ホスト転送・ホストデータ取込で使用する専用の接続を保持し、SQLの実行を提供する。
''' 接続文字列の設定、Open、Close は呼出し元が MyConnection に対して行う。
''' SQL 中のパラメータは「?」で記述し、値は記述順に渡す。
''' </remarks>
Public MustInherit Class CDB

    ''' <summary>
    ''' Transaction that CreateCommand attaches to every new command. It is Nothing outside
    ''' BeginTransaction…Commit/Rollback.
    ''' </summary>
    Private mTransaction As DbTransaction = Nothing

    ''' <summary>接続オブジェクト</summary>
    Public MustOverride ReadOnly Property MyConnection() As DbConnection

    ''' <summary>SQL 中のパラメータ「?」をこの接続の表記にして返す</summary>
    Protected MustOverride Function パラメータ表記(ByVal strName As String) As String

    ''' <summary>
    ''' Null（DBNull、Nothing）を空文字に変換します。
    ''' </summary>
    ''' <param name="objValue">データベースから取得した値</param>
    ''' <returns>Null の場合は空文字、それ以外は値そのもの</returns>
    Public Shared Function NullToSpace(ByVal objValue As Object) As Object
        If objValue Is Nothing OrElse IsDBNull(objValue) Then
            Return ""
        End If
        Return objValue
    End Function

    ''' <summary>
    ''' SQL を実行するコマンドを作成します（トランザクション中はそのトランザクションで実行）。
    ''' </summary>
    ''' <param name="strSql">SQL文（パラメータは「?」）</param>
    ''' <param name="objValues">パラメータ値（「?」の記述順）</param>
    Public Function CreateCommand(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DbCommand
        ' Commands always come from MyConnection. The caller must have opened it before executing
        ' them.
        Dim cmd As DbCommand = MyConnection.CreateCommand()
        ' Every "?" in the SQL text becomes a placeholder, including one inside a quoted literal.
        ' The number of placeholders is the part count minus 1. For example, "a=? AND b=?" splits
        ' into 3 parts and yields @p0 and @p1.
        Dim strParts() As String = strSql.Split("?"c)
        Dim sbSql As New System.Text.StringBuilder(strParts(0))

        For i As Integer = 1 To strParts.Length - 1
            Dim prm As DbParameter = cmd.CreateParameter()
            ' Names are numbered from 0 in order of appearance. objValues needs at least one value
            ' per "?", or the index is out of range.
            prm.ParameterName = "@p" & (i - 1).ToString
            ' Nothing is sent to the database as NULL.
            If objValues(i - 1) Is Nothing Then
                prm.Value = DBNull.Value
            Else
                prm.Value = objValues(i - 1)
            End If
            cmd.Parameters.Add(prm)
            ' SQL Server gets "a=@p0 AND b=@p1". Jet keeps the "?" and binds parameters by
            ' position, which is why they are added in text order.
            sbSql.Append(パラメータ表記(prm.ParameterName)).Append(strParts(i))
        Next
        cmd.CommandText = sbSql.ToString
        ' Set on every command because SqlClient commands run on a connection with a pending
        ' transaction must carry that transaction.
        cmd.Transaction = mTransaction
        Return cmd
    End Function

    ''' <summary>SELECT 文を実行し、結果をテーブルで返します。</summary>
    Public Function GetDataTable(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DataTable
        Dim tbl As New DataTable
        ' Both the command and the reader are disposed once the rows are copied into the table.
        Using cmd As DbCommand = CreateCommand(strSql, objValues)
            Using reader As DbDataReader = cmd.ExecuteReader()
                tbl.Load(reader)
            End Using
        End Using
        Return tbl
    End Function

    ''' <summary>SELECT 文を実行し、データリーダーを返します（呼出し元で Close すること）。</summary>
    Public Function ExecuteReader(ByVal strSql As String, ByVal ParamArray objValues() As Object) As DbDataReader
        ' The command is not disposed here. The reader stays usable until the caller closes it.
        Return CreateCommand(strSql, objValues).ExecuteReader()
    End Function

    ''' <summary>更新系の SQL を実行し、対象件数を返します。</summary>
    Public Function ExecuteNonQuery(ByVal strSql As String, ByVal ParamArray objValues() As Object) As Integer
        Using cmd As DbCommand = CreateCommand(strSql, objValues)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>SQL を実行し、先頭行の先頭列を返します。</summary>
    Public Function ExecuteScalar(ByVal strSql As String, ByVal ParamArray objValues() As Object) As Object
        Using cmd As DbCommand = CreateCommand(strSql, objValues)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>トランザクションを開始します。</summary>
    Public Sub BeginTransaction()
        ' Starts a transaction on the open connection and replaces any transaction reference held
        ' before.
        mTransaction = MyConnection.BeginTransaction()
    End Sub

    ''' <summary>トランザクションを確定します。</summary>
    Public Sub Commit()
        ' With no transaction this does nothing. After committing, the reference is cleared so
        ' later commands run without a transaction.
        If mTransaction IsNot Nothing Then
            mTransaction.Commit()
            mTransaction = Nothing
        End If
    End Sub

    ''' <summary>トランザクションを取り消します。</summary>
    Public Sub Rollback()
        ' Same rule as Commit. With no transaction, nothing is rolled back.
        If mTransaction IsNot Nothing Then
            mTransaction.Rollback()
            mTransaction = Nothing
        End If
    End Sub

End Class

''' <summary>
''' ホスト連携用のデータベース接続クラス（SQL Server）です。
''' </summary>
Public Class CDB_SqlServer
    Inherits CDB

    ''' <summary>
    ''' Created unopened. The caller sets its connection string and opens it through MyConnection.
    ''' </summary>
    Private mConnection As New SqlConnection

    Public Overrides ReadOnly Property MyConnection() As DbConnection
        Get
            Return mConnection
        End Get
    End Property

    Protected Overrides Function パラメータ表記(ByVal strName As String) As String
        ' SqlClient uses the named markers @p0, @p1 and so on directly in the SQL.
        Return strName
    End Function

End Class

''' <summary>
''' ホスト連携用のデータベース接続クラス（Access *.mdb）です。
''' </summary>
Public Class CDB_Jet
    Inherits CDB

    Private mConnection As New OleDbConnection

    Public Overrides ReadOnly Property MyConnection() As DbConnection
        Get
            Return mConnection
        End Get
    End Property

    ''' <summary>Jet のパラメータは位置で渡すので「?」のまま</summary>
    Protected Overrides Function パラメータ表記(ByVal strName As String) As String
        ' Every placeholder stays "?", so values match only by the order in which CreateCommand
        ' adds them.
        Return "?"
    End Function

End Class
