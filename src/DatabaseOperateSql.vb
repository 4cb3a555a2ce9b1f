' Exposes SQL Server through IDatabaseOperate using SqlClient, with the same lifecycle as the Jet
' class: CreatConnection stores a connection and its builder, OpenConnection opens it, and the
' command, adapter, table and transaction methods all run on that one shared connection. Each of
' those methods throws ExceptionDbConnect while Connetion is Nothing, and failures are rethrown as
' the project's exception types with ERROR_FOOTER appended. GetDataTable makes a single fill
' attempt and does not retry. ConcatDatabaseName builds a bracketed ODBC connect string from the
' stored builder and puts it before a table name.
Imports System.Data.SqlClient

Friend Class DatabaseOperateSql
    Implements IDatabaseOperate

#Region "Constants"
    '-------------------------------------------------------
    '定数宣言
    '-------------------------------------------------------
    Friend Const ERROR_FOOTER As String = "(SqlServer)"
#End Region

#Region "Private fields"
    '-------------------------------------------------------
    'メンバ変数宣言
    '-------------------------------------------------------
    Friend Connetion As SqlClient.SqlConnection = Nothing
    ''' <summary>
    ''' Supplies the server, catalog and credentials to ConcatDatabaseName, and is returned by
    ''' ConnectionString. It stays Nothing until CreatConnection runs.
    ''' </summary>
    Private mConnectionString As SqlConnectionStringBuilder = Nothing
#End Region

#Region "Constructor"
    '-------------------------------------------------------
    'コンストラクタ／デストラクタ
    '-------------------------------------------------------
    Friend Sub New()
        ' Only Connetion is reset here. mConnectionString is already Nothing from its initializer.
        Connetion = Nothing
    End Sub
#End Region

#Region "Properties"
    '-------------------------------------------------------
    'プロパティ定義
    '-------------------------------------------------------
    Friend ReadOnly Property ConnectionString As System.Data.Common.DbConnectionStringBuilder
        Get
            ' Before CreatConnection, each call returns a new empty builder, so edits to it are
            ' lost. Afterwards the stored builder is returned.
            If (mConnectionString Is Nothing) Then
                Return New SqlConnectionStringBuilder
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
        ' When there is no connection, or it is already closed, the method returns quietly. Only a
        ' failing Close raises ExceptionDbConnect.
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
    ''' Builds an ODBC connect string and puts it in brackets before the table name. For example,
    ''' DataSource srv, InitialCatalog db, SQL login u with password p, and table T1 give
    ''' [ODBC;DRIVER=SQL Server;SERVER=srv;DATABASE=db;UID=u;PWD=p;].T1. With no builder, or an
    ''' empty DataSource, the name is returned unchanged.
    ''' </summary>
    Friend Function ConcatDatabaseName(ByRef strTableName As String) As String Implements IDatabaseOperate.ConcatDatabaseName
        Dim strCat As String = strTableName
        If ((mConnectionString IsNot Nothing) _
                    AndAlso (Not String.IsNullOrEmpty(mConnectionString.DataSource))) Then
            Dim strServer, strDatabase, strUser, strPassword As String
            strServer = mConnectionString.DataSource
            strDatabase = mConnectionString.InitialCatalog
            strUser = mConnectionString.UserID
            strPassword = mConnectionString.Password
            Dim strConnect As String
            strConnect = "ODBC;DRIVER=SQL Server;"
            ' Empty parts are left out of the string entirely, rather than written with an empty
            ' value.
            If Not (String.IsNullOrEmpty(strServer)) Then
                strConnect &= "SERVER=" & QuoteOdbcValue(strServer) & ";"
            End If
            If Not (String.IsNullOrEmpty(strDatabase)) Then
                strConnect &= "DATABASE=" & QuoteOdbcValue(strDatabase) & ";"
            End If
            ' With integrated security, Trusted_Connection=Yes is written, and UserID and Password
            ' are ignored even if they are set.
            If (mConnectionString.IntegratedSecurity) Then
                strConnect &= "Trusted_Connection=Yes;"
            Else
                If Not (String.IsNullOrEmpty(strUser)) Then
                    strConnect &= "UID=" & QuoteOdbcValue(strUser) & ";"
                End If
                If Not (String.IsNullOrEmpty(strPassword)) Then
                    strConnect &= "PWD=" & QuoteOdbcValue(strPassword) & ";"
                End If
            End If
            strCat = "[" & strConnect & "]." & strCat
        End If
        Return strCat
    End Function

    ''' <summary>
    ''' Encloses an ODBC connect string value in braces when it holds a separator or brace.
    ''' </summary>
    Private Shared Function QuoteOdbcValue(ByVal strValue As String) As String
        ' A value holding ; { } or ] is wrapped in braces, with each } doubled. For example, a;b}c
        ' becomes {a;b}}c}. Any other value passes through unchanged. Callers skip empty values,
        ' so a Nothing value never reaches IndexOfAny.
        If (strValue.IndexOfAny(New Char() {";"c, "{"c, "}"c, "]"c}) < 0) Then
            Return strValue
        End If
        Return "{" & strValue.Replace("}", "}}") & "}"
    End Function

    ''' <summary>
    ''' 指定の接続情報を持つ新しい接続を生成する。
    ''' 既に接続が作成されている場合、一度接続を破棄します。
    ''' </summary>
    ''' <param name="bldBuilder">接続情報</param>
    ''' <remarks></remarks>
    Friend Sub CreatConnection(ByVal bldBuilder As System.Data.Common.DbConnectionStringBuilder) Implements IDatabaseOperate.CreatConnection
        ' Any earlier connection is destroyed first. The builder must be a
        ' SqlConnectionStringBuilder, or the cast below throws.
        Me.DestroyConnection()
        Me.Connetion = New SqlConnection(bldBuilder.ConnectionString)
        Me.mConnectionString = CType(bldBuilder, SqlConnectionStringBuilder)
    End Sub

    ''' <summary>
    ''' 現在の接続を廃棄します。
    ''' </summary>
    Friend Sub DestroyConnection() Implements IDatabaseOperate.DestroyConnection
        ' ClearPool and Dispose run in the Finally even if Close throws, so pooled physical
        ' connections for this connection string are discarded and later opens start fresh. The
        ' field is set to Nothing only when no exception escapes.
        If (Connetion IsNot Nothing) Then
            Try
                If (Connetion.State <> ConnectionState.Closed) Then
                    Connetion.Close()
                End If
            Finally
                System.Data.SqlClient.SqlConnection.ClearPool(Connetion)
                Connetion.Dispose()
            End Try
            Connetion = Nothing
        End If
    End Sub

    ''' <summary>
    ''' オブジェクトを廃棄します
    ''' </summary>
    Friend Sub Dispose() Implements IDatabaseOperate.Dispose
        ' The instance stays usable afterwards, because a later CreatConnection builds a new
        ' connection.
        DestroyConnection()
    End Sub

    ''' <summary>
    ''' SQL文から、データアダプタを取得する。
    ''' </summary>
    ''' <param name="strSql">SQL文</param>
    ''' <returns>データアダプタ</returns>
    ''' <remarks></remarks>
    Friend Function GetDataAdapter(ByRef strSql As String) As System.Data.Common.DbDataAdapter
        ' Both steps throw ExceptionDbConnect when no connection has been created. The returned
        ' adapter keeps the command as its select command.
        Dim cmdCmd As SqlCommand = CType(GetDataCommand(strSql), SqlCommand)
        Dim daAdapter As SqlDataAdapter = CType(GetDataAdapter(cmdCmd), SqlDataAdapter)
        cmdCmd.Dispose()
        cmdCmd = Nothing
        Return daAdapter
    End Function

    ''' <summary>
    ''' DBコマンドから、データアダプタを取得する。
    ''' </summary>
    ''' <param name="cmdCommand">SQLコマンドオブジェクト</param>
    ''' <returns>データアダプタ</returns>
    ''' <remarks></remarks>
    Friend Function GetDataAdapter(ByVal cmdCommand As System.Data.Common.DbCommand) As System.Data.Common.DbDataAdapter Implements IDatabaseOperate.GetDataAdapter
        ' The cast inside the Try needs a SqlCommand. A command from another provider is reported
        ' as ExceptionDbConnect.
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If

        Dim daAdapter As SqlDataAdapter = Nothing
        Dim exInstance As ExceptionDbConnect = Nothing
        Try
            daAdapter = New SqlDataAdapter(CType(cmdCommand, SqlCommand))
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
        ' directly, call OpenConnection first, while Fill opens and closes a closed connection by
        ' itself. The caller owns the returned command.
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If
        Dim cmdCommand As SqlCommand
        cmdCommand = Connetion.CreateCommand()
        cmdCommand.CommandText = strSql
        Return cmdCommand
    End Function

    ''' <summary>
    ''' SQL文から、データテーブルを取得する。
    ''' </summary>
    ''' <param name="strSql">SQL文</param>
    ''' <returns>データテーブル</returns>
    ''' <remarks></remarks>
    Friend Function GetDataTable(ByRef strSql As String) As System.Data.DataTable
        ' The temporary command is disposed once its rows are in the returned DataTable.
        Dim cmdCmd As SqlCommand = CType(GetDataCommand(strSql), SqlCommand)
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
        ' There is one attempt only. Any failure, including SqlException or a failed cast to
        ' SqlCommand, becomes ExceptionDbSelect, and the partly filled table is disposed. The
        ' Finally disposes the adapter in both outcomes, and a query with no matches gives an
        ' empty table rather than Nothing.
        Dim adpAdap As SqlDataAdapter = Nothing
        Dim ds As DataTable = Nothing
        Dim exception As ExceptionDbSelect = Nothing
        Try
            adpAdap = New SqlDataAdapter(CType(cmdCommand, SqlCommand))
            ds = New DataTable
            adpAdap.Fill(ds)
        Catch ex As System.Exception
            Dim stDetail As String = ex.Message & ERROR_FOOTER
            exception = New ExceptionDbSelect(stDetail, ex)
            If (ds IsNot Nothing) Then
                ds.Dispose()
                ds = Nothing
            End If
        Finally
            If Not (adpAdap Is Nothing) Then
                adpAdap.Dispose()
                adpAdap = Nothing
            End If
        End Try
        If (exception IsNot Nothing) Then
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
        ' BeginTransaction needs an open connection, so call OpenConnection first. Failures are
        ' raised as ExceptionDbUpdate, and the caller owns the returned transaction.
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If
        Dim trnTrans As SqlClient.SqlTransaction = Nothing
        Dim excException As ExceptionDbUpdate = Nothing
        Try
            trnTrans = Connetion.BeginTransaction(enmLevel)
        Catch ex As System.Exception
            Dim stDetail As String = ex.Message & ERROR_FOOTER
            excException = New ExceptionDbUpdate(stDetail, ex)
            If (trnTrans IsNot Nothing) Then
                trnTrans.Dispose()
                trnTrans = Nothing
            End If
        End Try
        If (excException IsNot Nothing) Then
            Throw excException
        End If
        Return trnTrans

    End Function

    ''' <summary>
    ''' 接続を開く
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OpenConnection() Implements IDatabaseOperate.OpenConnection
        ' Without a connection this throws. An open connection is left as it is. Any other state
        ' that is not Closed is closed first, so that Open starts from Closed.
        If (Connetion Is Nothing) Then
            Dim stDetail As String = "有効な接続が作成されていません。" & ERROR_FOOTER
            Throw New ExceptionDbConnect(stDetail)
        End If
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
#End Region
End Class
