' Exposes a Jet .mdb database through IDatabaseOperate, with one OleDb connection that callers
' create, open, query and close through this object. CreatConnection must run first. It stores
' both the connection and its builder, and every query, adapter and transaction method throws
' ExceptionDbConnect while Connetion is Nothing. GetDataCommand builds commands on that shared
' connection, and the adapter and table methods then wrap those commands. GetDataTable retries a
' fill when it meets two particular native error codes. Every message this class composes for
' ExceptionDbConnect, ExceptionDbSelect or ExceptionDbUpdate ends with ERROR_FOOTER.
Imports System.Threading
Imports System.Data.OleDb

Friend Class DatabaseOperateJet
    Implements IDatabaseOperate

#Region "Constants"
    '-------------------------------------------------------
    '定数宣言
    '-------------------------------------------------------
    Friend Const ERROR_FOOTER As String = "(Jet *.mdb)"
    ''' <summary>
    ''' GetDataTable compares these codes with the NativeError of the first OleDbError. This code
    ''' and the next one lead to the wait-and-retry path, and any other code fails at once.
    ''' </summary>
    Friend Const NATIVE_ERR_MDBLOCKED As Long = -544083682
    Friend Const NATIVE_ERR_MDBBLOKEN As Long = -67306500
    Friend Const NATIVE_ERR_VIOLATE_UNIQ_CONSTRAINT As Long = -105121349

#End Region

#Region "Private fields"
    '-------------------------------------------------------
    'メンバ変数宣言
    '-------------------------------------------------------
    Friend Connetion As OleDb.OleDbConnection = Nothing
    ''' <summary>
    ''' Holds the builder passed to CreatConnection, so ConcatDatabaseName and the ConnectionString
    ''' property can read the data source and password later. It stays Nothing until CreatConnection
    ''' runs.
    ''' </summary>
    Private mConnectionString As OleDbConnectionStringBuilder = Nothing

#End Region

#Region "Constructor"
    '-------------------------------------------------------
    'コンストラクタ／デストラクタ
    '-------------------------------------------------------
    Friend Sub New()
        ' Both fields start empty, so any call to a query method before CreatConnection throws
        ' ExceptionDbConnect.
        Connetion = Nothing
        mConnectionString = Nothing
    End Sub

#End Region

#Region "Properties"
    '-------------------------------------------------------
    'プロパティ定義
    '-------------------------------------------------------
    Friend ReadOnly Property ConnectionString As System.Data.Common.DbConnectionStringBuilder
        Get
            ' Before CreatConnection, each call returns a new empty builder, so edits made to it
            ' are not kept. Afterwards the stored builder itself is returned. Edits to it change
            ' what ConcatDatabaseName produces, but not the connection that was already built from
            ' its string.
            If (mConnectionString Is Nothing) Then
                Return New OleDbConnectionStringBuilder
            End If
            Return mConnectionString
        End Get
    End Property

#End Region

#Region "Public methods"
    '-------------------------------------------------------
    'メソッド定義
    '-------------------------------------------------------
    ''' <summary>
    ''' 接続を閉じます。
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub CloseConnection() Implements IDatabaseOperate.CloseConnection
        ' When there is no connection, or it is already closed, the method returns quietly, so
        ' repeated calls are harmless. Only a failing Close raises ExceptionDbConnect.
        If (Connetion Is Nothing) Then
            Exit Sub
        End If
        If (Connetion.State = ConnectionState.Closed) Then
            Exit Sub
        End If
        Try
            Connetion.Close()
        Catch ex As System.Exception
            Dim stDetail As String = ex.Message & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the stored data source in brackets before the table name. For example, DataSource
    ''' C:\a.mdb with no password turns T1 into [C:\a.mdb].T1, and with password p it gives
    ''' [C:\a.mdb;PWD=p].T1. With no builder, or an empty DataSource, the name comes back unchanged.
    ''' </summary>
    Friend Function ConcatDatabaseName(ByRef strTableName As String) As String Implements IDatabaseOperate.ConcatDatabaseName
        Dim strCat As String = strTableName
        If ((mConnectionString IsNot Nothing) _
                    AndAlso (Not String.IsNullOrEmpty(mConnectionString.DataSource))) Then
            Dim strDatabase As String
            Dim strPassword As String
            strDatabase = mConnectionString.DataSource
            ' When the password key is absent, GetPassword gives an empty string, which selects
            ' the form without PWD.
            strPassword = GetPassword(mConnectionString)
            If (String.IsNullOrEmpty(strPassword)) Then
                strCat = "[" & strDatabase & "]." & strCat
            Else
                strCat = "[" & strDatabase & ";PWD=" & strPassword & "]." & strCat
            End If
        End If
        Return strCat
    End Function

    ''' <summary>
    ''' 指定の接続情報を持つ新しい接続を生成する。
    ''' 既に接続が作成されている場合、一度接続を破棄します。
    ''' </summary>
    ''' <param name="bldBuilder">接続情報</param>
    ''' <remarks></remarks>
    Friend Sub CreatConnection(ByVal bldBuilder As System.Data.Common.DbConnectionStringBuilder) Implements IDatabaseOperate.CreatConnection
        ' Any earlier connection is closed and disposed first, so only one connection is owned at
        ' a time. The builder must be an OleDbConnectionStringBuilder, or the cast below throws.
        Me.DestroyConnection()
        Me.Connetion = New OleDbConnection(bldBuilder.ConnectionString)
        Me.mConnectionString = CType(bldBuilder, OleDbConnectionStringBuilder)
    End Sub

    ''' <summary>
    ''' 現在の接続を廃棄します。
    ''' </summary>
    Friend Sub DestroyConnection() Implements IDatabaseOperate.DestroyConnection
        ' Close and ReleaseObjectPool run only when the state is not Closed. The Finally disposes
        ' the connection and clears the field even if Close throws, and that exception then
        ' propagates unwrapped.
        If Not (Connetion Is Nothing) Then
            Try
                If (Connetion.State <> ConnectionState.Closed) Then
                    Connetion.Close()
                    OleDbConnection.ReleaseObjectPool()
                End If
            Finally
                Connetion.Dispose()
                Connetion = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' オブジェクトを廃棄します
    ''' </summary>
    Friend Sub Dispose() Implements IDatabaseOperate.Dispose
        ' The instance stays usable after this call, because a later CreatConnection builds a new
        ' connection.
        DestroyConnection()
    End Sub

    ''' <summary>
    ''' SQL文から、データアダプタを取得する。
    ''' </summary>
    ''' <param name="strSql">発生元クエリ文字列</param>
    ''' <returns>データアダプタ</returns>
    ''' <remarks></remarks>
    Friend Function GetDataAdapter(ByRef strSql As String) As System.Data.Common.DbDataAdapter
        ' Both GetDataCommand and the adapter overload throw ExceptionDbConnect when no connection
        ' has been created.
        Dim cmdCmd As OleDbCommand = CType(GetDataCommand(strSql), OleDbCommand)
        Dim daAdapter As OleDbDataAdapter = CType(GetDataAdapter(cmdCmd), OleDbDataAdapter)
        cmdCmd = Nothing
        ' The command stays undisposed, because disposing an OleDbCommand clears its connection and
        ' text. The caller owns the returned adapter and its select command and must dispose them.
        Return daAdapter
    End Function

    ''' <summary>
    ''' DBコマンドから、データアダプタを取得する。
    ''' </summary>
    ''' <param name="cmdCommand">SQLコマンドオブジェクト</param>
    ''' <returns>データアダプタ</returns>
    ''' <remarks></remarks>
    Friend Function GetDataAdapter(ByVal cmdCommand As System.Data.Common.DbCommand) As System.Data.Common.DbDataAdapter Implements IDatabaseOperate.GetDataAdapter
        ' This check runs before the cast. The cast inside the Try needs an OleDbCommand, and a
        ' command from another provider is reported as ExceptionDbConnect rather than
        ' InvalidCastException.
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If

        Dim daAdapter As OleDbDataAdapter = Nothing
        Dim exInstance As ExceptionDbConnect = Nothing
        Try
            daAdapter = New OleDbDataAdapter(CType(cmdCommand, OleDbCommand))
        Catch ex As System.Exception
            Dim stDetail As String = ex.Message & ERROR_FOOTER
            exInstance = New ExceptionDbConnect(stDetail, ex)
            If Not (daAdapter Is Nothing) Then
                daAdapter.Dispose()
                daAdapter = Nothing
            End If
        End Try
        If Not (exInstance Is Nothing) Then
            Throw exInstance
        End If
        Return daAdapter
    End Function

    ''' <summary>
    ''' SQL文から、コマンドを取得する。
    ''' </summary>
    ''' <param name="strSql">SQL文</param>
    ''' <returns>SQLコマンドオブジェクト</returns>
    ''' <remarks></remarks>
    Friend Function GetDataCommand(ByRef strSql As String) As System.Data.Common.DbCommand Implements IDatabaseOperate.GetDataCommand
        ' The command is bound to the shared connection but does not open it. To execute it
        ' directly, call OpenConnection first. Fill in GetDataTable opens a closed connection on
        ' its own and closes it again. The caller owns the returned command.
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If
        Dim cmdCommand As OleDbCommand
        cmdCommand = Connetion.CreateCommand()
        cmdCommand.CommandText = strSql
        Return cmdCommand
    End Function

    ''' <summary>
    ''' SQL文から、データテーブルを取得する。
    ''' </summary>
    ''' <param name="strSql">発生元クエリ文字列</param>
    ''' <returns>データテーブル</returns>
    ''' <remarks></remarks>
    Friend Function GetDataTable(ByRef strSql As String) As System.Data.DataTable
        ' The temporary command is disposed once the rows have been copied into the returned
        ' DataTable.
        Dim cmdCmd As OleDbCommand = CType(GetDataCommand(strSql), OleDbCommand)
        Dim dtTable As DataTable = GetDataTable(cmdCmd)
        cmdCmd.Dispose()
        cmdCmd = Nothing
        Return dtTable
    End Function


    ''' <summary>
    ''' DBコマンドから、データテーブルを取得する。
    ''' </summary>
    ''' <param name="cmdCommand">SQLコマンドオブジェクト</param>
    ''' <returns>データテーブル</returns>
    ''' <remarks></remarks>
    Friend Function GetDataTable(ByVal cmdCommand As System.Data.Common.DbCommand) As System.Data.DataTable Implements IDatabaseOperate.GetDataTable
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If
        Dim I As Integer
        Dim adpAdap As OleDbDataAdapter
        Dim ds As DataTable
        Dim exception As ExceptionDbSelect

        ds = Nothing
        adpAdap = Nothing
        exception = Nothing
        I = 0

        Try

            Do While True
                Try
                    ' Each attempt gets a new adapter and an empty DataTable, so rows from a
                    ' failed attempt never reach the result.
                    adpAdap = New OleDbDataAdapter(CType(cmdCommand, OleDbCommand))
                    ds = New DataTable
                    adpAdap.Fill(ds)
                    Exit Do
                Catch ex As OleDbException
                    ' Only the first entry in Errors is examined. The two listed codes are
                    ' retried, and any other OLE DB code ends the loop at once.
                    Select Case ex.Errors(0).NativeError
                        Case NATIVE_ERR_MDBLOCKED, NATIVE_ERR_MDBBLOKEN
                            If (I < 3) Then
                                ' Blocks the calling thread for the pause between attempts.
                                System.Threading.Thread.Sleep(500)
                                I += 1
                            Else
                                Dim stDetail As String = ex.Message & ERROR_FOOTER
                                exception = New ExceptionDbSelect(stDetail, ex)
                                ' Once the retries are used up, the partly filled table is
                                ' disposed and the error is kept, to be thrown after the Finally
                                ' has disposed the adapter.
                                If Not (ds Is Nothing) Then
                                    ds.Dispose()
                                    ds = Nothing
                                End If
                                Exit Do
                            End If
                        Case Else
                            Dim stDetail As String = ex.Message & ERROR_FOOTER
                            exception = New ExceptionDbSelect(stDetail, ex)
                            If Not (ds Is Nothing) Then
                                ds.Dispose()
                                ds = Nothing
                            End If
                            Exit Do
                    End Select
                Catch ex As System.Exception
                    ' Errors that are not OleDbException, such as a failed cast to OleDbCommand,
                    ' are never retried.
                    Dim stDetail As String = ex.Message & ERROR_FOOTER
                    exception = New ExceptionDbSelect(stDetail, ex)
                    If Not (ds Is Nothing) Then
                        ds.Dispose()
                        ds = Nothing
                    End If
                    Exit Do
                End Try
            Loop
        Finally
            If Not (adpAdap Is Nothing) Then
                adpAdap.Dispose()
                adpAdap = Nothing
            End If
        End Try
        ' A query that matches no rows still returns an empty DataTable that carries its columns,
        ' not Nothing.
        If Not (exception Is Nothing) Then
            Throw exception
        End If
        Return ds
    End Function

    ''' <summary>
    ''' 指定の接続に対するトランザクションを取得する。
    ''' </summary>
    ''' <param name="enmLevel">トランザクションの隔離レベル</param>
    ''' <returns>トランザクション</returns>
    ''' <remarks></remarks>
    Friend Function GetDataTransaction(ByVal enmLevel As System.Data.IsolationLevel) As System.Data.Common.DbTransaction Implements IDatabaseOperate.GetDataTransaction
        ' BeginTransaction needs an open connection, so call OpenConnection first. Any failure
        ' here is raised as ExceptionDbUpdate. The caller owns the returned transaction and must
        ' commit or roll it back.
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If
        Dim trnTrans As System.Data.OleDb.OleDbTransaction = Nothing
        Dim excException As ExceptionDbUpdate = Nothing
        Try
            trnTrans = Connetion.BeginTransaction(enmLevel)
        Catch ex As System.Exception
            Dim stDetail As String = ex.Message & ERROR_FOOTER
            excException = New ExceptionDbUpdate(stDetail, ex)
            If Not (trnTrans Is Nothing) Then
                trnTrans.Dispose()
                trnTrans = Nothing
            End If
        End Try
        If Not (excException Is Nothing) Then
            Throw excException
        End If
        Return trnTrans

    End Function

    ''' <summary>
    ''' 接続を開く
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OpenConnection() Implements IDatabaseOperate.OpenConnection
        ' Without a connection this throws, unlike CloseConnection, which returns quietly.
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "有効な接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If
        ' An open connection is left as it is. Any other state that is not Closed is closed first,
        ' so that Open starts from Closed, because Open throws on a connection that is not closed.
        If (Connetion.State = ConnectionState.Open) Then
            Exit Sub
        End If
        Try
            If (Connetion.State <> ConnectionState.Closed) Then
                Connetion.Close()
            End If
            Connetion.Open()
        Catch ex As System.Exception
            Dim stDetail As String = ex.Message & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail, ex)
        End Try
    End Sub

    ''' <summary>
    ''' パスワードを抽出する
    ''' </summary>
    ''' <param name="bldBuilder"></param>
    ''' <returns>パスワード</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetPassword(ByRef bldBuilder As OleDbConnectionStringBuilder) As String
        ' Looks up the Jet password key by name. TryGetValue returns False for an absent key,
        ' which gives String.Empty, and a value that is present is converted with CStr.
        Dim valValue As Object = Nothing
        If (bldBuilder.TryGetValue("Jet OLEDB:Database Password", valValue)) Then
            Return CStr(valValue)
        Else
            Return String.Empty
        End If
    End Function

#End Region

End Class
