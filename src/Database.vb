' Wraps database access behind one front end that can run on SQL Server, a single Jet .mdb file,
' or two Jet .mdb files used side by side. The database kind, the connection strings and the
' sub-server options all live in the application configuration file. CreatConnection must run
' before the command, adapter, table and transaction helpers, which pass each request to the SQL
' or Jet operation objects according to mKind. The Save methods write back to the configuration
' file and keep the saved Configuration in mSavedConfig, so later reads in the same process see
' the new values. For SQL Server, mMainSub records whether the connection points at the main or
' the sub server.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Net.NetworkInformation


''' <summary>
''' データベース
''' 　接続先の設定は、app.config(ValroVio.exe.config)に定義されています。
''' 　・接続文字列有無にAddSub付き、無しは別に存在します。
''' 　　SQLを使用する場合はSQL、ACCESSは旧バージョンということでMDB、ACCESSで2台使用はMDB_DOUBLE
''' 　・MDBへの接続はConnectMDBという文字列
''' 　・SQLへの接続はConnectSQLという文字列
''' </summary>
''' <remarks></remarks>
Public Class Database
    ''' <summary>データベース</summary>
    Public Const DB_MAIN As Integer = 0
    ''' <summary>データベース2(SQL以外を2台構成で使用する場合)</summary>
    Public Const DB_SUB As Integer = 1

    ''' <summary>SQL接続時のトランザクション分離設定</summary>
    Public Const SQL_ISOLATIONLEVEL As IsolationLevel = IsolationLevel.Serializable
    ''' <summary>JET接続時のトランザクション分離設定</summary>
    Public Const JET_ISOLATIONLEVEL As IsolationLevel = IsolationLevel.ReadCommitted

    ''' <summary>エラー発生時のデフォルトの挙動(発生時のリトライ回数)</summary>
    Public Const UPDATE_RETRY_COUNT As Integer = 3

    ''' <summary>エラー発生時のデフォルトの挙動(リトライ間隔)</summary>
    Public Const UPDATE_RETRY_SLEEP As Integer = 500

    ''' <summary>使用するDBの種類のキー</summary>
    Private Const KEY_DB_KIND As String = "DbKind"
    ''' <summary>サブサーバー使用設定のキー</summary>
    Private Const KEY_USE_SUBSERVER As String = "UseSubServer"
    ''' <summary>サブサーバー切替パスワードのキー</summary>
    Private Const KEY_SWITCHING_SUB_PWD As String = "SwitchingSubPWD"
    ''' <summary>サブサーバー接続中表示のキー</summary>
    Private Const KEY_SUB_CONNECTING_SHOWING As String = "SubConnectingShowing"
    ''' <summary>使用するDBの種類を示す文字列(SQL)</summary>
    Private Const VALUE_KIND_SQL As String = "SQL"
    ''' <summary>使用するDBの種類を示す文字列(JET)</summary>
    Private Const VALUE_KIND_JET As String = "MDB"
    ''' <summary>使用するDBの種類を示す文字列(JET Double)</summary>
    Private Const VALUE_KIND_JET_DOUBLE As String = "MDB_DOUBLE"
    ''' <summary>サブサーバーを使用する設定値</summary>
    Private Const VALUE_USE_SUBSERVER As String = "USE"
    ''' <summary>データベースへの接続文字列を取得するキー(SQL)</summary>
    Private Const KEY_CONNECT_SQL As String = "ConnectSql"
    ''' <summary>データベースへの接続文字列を取得するキー(JET_MDB)</summary>
    Private Const KEY_CONNECT_JET As String = "ConnectMdb"
    ''' <summary>データベースへの接続2台目文字列を取得するキー用追加文字列</summary>
    Private Const KEY_CONNECT_ADD_SUB As String = "Sub"

    ''' <summary>サーバー日時の取得SQL文</summary>
    Private Const SQL_SERVER_NOW As String = "GETDATE()"
    ''' <summary>
    ''' Converting GETDATE() to nvarchar with style 111 and back to datetime keeps only the date, so
    ''' the time of day becomes midnight.
    ''' </summary>
    Private Const SQL_SERVER_DATE As String = "CONVERT(datetime,CONVERT(nvarchar,GETDATE(),111),111)"
    ''' <summary>接続するDBの種別</summary>
    Private mKind As DatabaseKind = DatabaseKind.None
    ''' <summary>SQL操作オブジェクト</summary>
    Private mSql As DatabaseOperateSql
    ''' <summary>MDB操作オブジェクト(1はDB_DOUBLE時に使用される)</summary>
    Private mMdb() As DatabaseOperateJet
    ''' <summary>利用しているSQLのサーバーが、メインかサブか判定用</summary>
    Private mMainSub As Integer = DB_MAIN
    ''' <summary>
    ''' 最後に保存した設定ファイルの構成(保存した値をこの実行中にも読むため。Mono の
    ''' ConfigurationManager.RefreshSection は読み直さない)
    ''' </summary>
    Private mSavedConfig As Configuration = Nothing

    ''' <summary>
    ''' Chooses which configuration file the process reads before any operation object exists, then
    ''' creates one SQL operation object and two Jet operation objects that live until Dispose.
    ''' </summary>
    Public Sub New()
        Dim UseAppConfig As Boolean = False
        ' The resource is a text flag. A missing resource or text that does not parse as a Boolean
        ' leaves UseAppConfig False, which selects the file-search branch below.
        If My.Resources.DefaultConfigUse IsNot Nothing Then
            If Boolean.TryParse(My.Resources.DefaultConfigUse, UseAppConfig) = False Then
                UseAppConfig = False
            End If
        End If

        'app.config と reference.config の設定上、フォルダ直下に置いたapp.configのファイル名が上書きされているため exe.configに配置しなおす
        Dim ConfigFileName As String = String.Empty
        ' When UseAppConfig is True, the file search is skipped and the process keeps its default
        ' configuration file.
        If UseAppConfig = False Then
            ' ValroVio.exe.config is tried first, then MireniaT.exe.config. If neither exists,
            ' the default configuration is kept.
            ConfigFileName = My.Application.Info.DirectoryPath & "\" & "ValroVio.exe.config"

            If System.IO.File.Exists(ConfigFileName) = False Then
                ConfigFileName = My.Application.Info.DirectoryPath & "\" & "MireniaT.exe.config"
                If System.IO.File.Exists(ConfigFileName) = False Then
                    ConfigFileName = String.Empty
                End If
            End If
        End If

        '設定ファイル名がある場合
        If UseAppConfig = False And ConfigFileName.Length > 0 Then
            ' APP_CONFIG_FILE is the AppDomain key that .NET reads for the path of its
            ' configuration file. Setting it points ConfigurationManager at the file found above.
            AppDomain.CurrentDomain.SetData("APP_CONFIG_FILE", ConfigFileName)
        End If

        mKind = DatabaseKind.None
        mSql = New DatabaseOperateSql
        ' ReDim with DB_SUB (1) as the upper bound gives two elements, indexed 0 and 1.
        ReDim Me.mMdb(DB_SUB)
        Me.mMdb(DB_MAIN) = New DatabaseOperateJet
        Me.mMdb(DB_SUB) = New DatabaseOperateJet
    End Sub

    Public ReadOnly Property Kind() As DatabaseKind
        Get
            Return mKind
        End Get
    End Property

    Public ReadOnly Property MainSub() As Integer
        Get
            Return mMainSub
        End Get
    End Property

    ''' <summary>
    ''' メインサーバのデータベースか判定
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property CanChangeToSubServer() As Boolean
        Get
            Dim ret As Boolean = False
            ' The result is True only when the current SQL target is the main server and
            ' UseSubServer is set to "USE". After a switch to the sub server (MainSub = 1), it is
            ' False.
            If (MainSub = 0 AndAlso GetSettingUseSubServer()) Then ret = True
            Return ret
        End Get
    End Property




    ''' <summary>
    ''' 接続を閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseConnection()
        CloseConnection(mKind)
    End Sub

    ''' <summary>
    ''' 接続を閉じる
    ''' </summary>
    Public Sub CloseConnection(ByRef enmKind As DatabaseKind)
        ' Errors are collected instead of rethrown inside Try, so the caller gets one exception
        ' type. Application exceptions pass through as they are; anything else is wrapped in
        ' ExceptionDbConnect with the original as inner exception.
        Dim exError As MessageDialogErrorException = Nothing
        Try
            Select Case enmKind
                Case DatabaseKind.SqlServer
                    mSql.CloseConnection()
                Case DatabaseKind.MdbJet
                    mMdb(0).CloseConnection()
                Case DatabaseKind.MdbJetDouble
                    mMdb(0).CloseConnection()
                    mMdb(1).CloseConnection()
            End Select
        Catch eX1 As MessageDialogErrorException
            exError = eX1
        Catch ex As Exception
            ' DatabaseKind.None matches no Case, so closing with no kind is a silent no-op.
            exError = New ExceptionDbConnect(ex.Message, ex)
        End Try

        If exError IsNot Nothing Then
            Throw exError
        End If
    End Sub

    ''' <summary>
    ''' 与えられたテーブル名にデータベース名を付加する
    ''' </summary>
    Public Function ConcatDatabaseName(ByRef strTableName As String) As String
        ' For MdbJetDouble, the table name is qualified through the main file only. With kind
        ' None, the name comes back unchanged.
        Select Case mKind
            Case DatabaseKind.SqlServer
                Return mSql.ConcatDatabaseName(strTableName)
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                Return mMdb(DB_MAIN).ConcatDatabaseName(strTableName)
        End Select
        Return strTableName
    End Function

    ''' <summary>
    ''' 接続を作成する
    ''' </summary>
    ''' <param name="intMainSub">作成する接続先(作成しない方が引数用のConfig未記載なら直接設定読込)</param>
    ''' <remarks></remarks>
    Public Sub CreatConnection(Optional ByVal intMainSub As Integer = -1)
        ' The kind is read from configuration on every call, not taken from mKind, so a kind saved
        ' with SaveSettingDatabaseKind takes effect at the next CreatConnection.
        Dim enmKind As DatabaseKind = Me.GetSettingDatabaseKind
        If enmKind = DatabaseKind.None Then
            Throw New ExceptionDbConnect("使用するデータベースの種類が指定されていません。")
        End If

        mKind = enmKind
        CreatConnection(mKind, intMainSub)
    End Sub

    ''' <summary>
    ''' 接続を作成する
    ''' </summary>
    ''' <param name="enmKind">作成するDBの種類</param>
    ''' <remarks></remarks>
    Public Sub CreatConnection(ByRef enmKind As DatabaseKind, Optional ByVal intMainSub As Integer = -1)
        ' The existing connection of this kind is always destroyed first. For SQL Server, this
        ' also resets mMainSub to DB_MAIN before the connection string is chosen.
        DestroyConnection(enmKind)

        Select Case enmKind
            Case DatabaseKind.SqlServer
                ' With the default -1, GetConnectionStringSql falls back to mMainSub, which
                ' DestroyConnection has just set to DB_MAIN. A call without an argument therefore
                ' always reconnects to the main server. Passing 1 reads the "ConnectSqlSub" entry.
                mSql.CreatConnection(GetConnectionStringSql(intMainSub))
                ' mMainSub is updated only for an explicit target, so CanChangeToSubServer and
                ' IsDisconnected see 1 after a switch to the sub server. intMainSub is ignored for
                ' the Jet kinds.
                If intMainSub <> -1 Then
                    mMainSub = intMainSub
                End If
            Case DatabaseKind.MdbJet
                mMdb(DB_MAIN).CreatConnection(GetConnectionStringMdb(DB_MAIN))
            Case DatabaseKind.MdbJetDouble
                mMdb(DB_MAIN).CreatConnection(GetConnectionStringMdb(DB_MAIN))
                mMdb(DB_SUB).CreatConnection(GetConnectionStringMdb(DB_SUB))
        End Select

    End Sub

    ''' <summary>
    ''' 接続を破棄する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DestroyConnection()
        DestroyConnection(mKind)
    End Sub

    ''' <summary>
    ''' 接続を破棄する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DestroyConnection(ByRef enmKind As DatabaseKind)
        Select Case enmKind
            Case DatabaseKind.SqlServer
                ' Destroying the SQL connection returns the target to the main server, so the next
                ' default CreatConnection never stays on the sub server.
                mMainSub = DB_MAIN
                mSql.DestroyConnection()
            Case DatabaseKind.MdbJet
                mMdb(DB_MAIN).DestroyConnection()
            Case DatabaseKind.MdbJetDouble
                mMdb(DB_MAIN).DestroyConnection()
                mMdb(DB_SUB).DestroyConnection()
        End Select
    End Sub
    ''' <summary>
    ''' 破棄(各DBはnewで作るオブジェクトであるため、使用の終わる本オブジェクト破棄時には呼び出し必須)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose()
        ' All three operation objects are disposed whatever the kind, because the constructor
        ' always created all three. mKind returns to None, so later calls that go through mKind
        ' fall into their no-kind branches.
        mSql.Dispose()
        mMdb(DB_MAIN).Dispose()
        mMdb(DB_SUB).Dispose()

        mKind = DatabaseKind.None
    End Sub

    ''' <summary>
    ''' 現在作成されているコネクションを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConnection() As DbConnection
        Return GetConnection(mKind, DB_MAIN)
    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを返す
    ''' </summary>
    ''' <param name="intIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConnection(ByRef intIndex As Integer) As DbConnection
        Return GetConnection(mKind, intIndex)
    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを返す
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <param name="intIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConnection(ByRef enmKind As DatabaseKind, ByRef intIndex As Integer) As DbConnection
        ' For SqlServer and MdbJet, intIndex is ignored. For MdbJetDouble, only 0 or 1 returns a
        ' connection; any other index, or kind None, returns Nothing.
        Select Case enmKind
            Case DatabaseKind.SqlServer
                Return mSql.Connetion
            Case DatabaseKind.MdbJet
                Return mMdb(DB_MAIN).Connetion
            Case DatabaseKind.MdbJetDouble
                Select Case intIndex
                    Case DB_MAIN, DB_SUB
                        Return mMdb(intIndex).Connetion
                End Select
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' 指定されたインデックスに対応する接続文字列を取得
    ''' </summary>
    ''' <param name="intIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConnectionStringMdb(ByRef intIndex As Integer) As System.Data.OleDb.OleDbConnectionStringBuilder
        ' Index DB_SUB reads the key "ConnectMdbSub". Every other index, including 0, reads
        ' "ConnectMdb".
        Dim strKey As String = KEY_CONNECT_JET
        If (intIndex = DB_SUB) Then
            strKey = strKey & KEY_CONNECT_ADD_SUB
        End If
        ' Goes through connectionString so that a value saved earlier in this process is seen.
        Dim sCon As ConnectionStringSettings = connectionString(strKey)
        If (sCon IsNot Nothing) Then
            Return New OleDbConnectionStringBuilder(sCon.ConnectionString)
        End If
        ' A missing entry gives an empty builder, not Nothing, so callers can read properties
        ' without a null check but get blank values.
        Return New OleDbConnectionStringBuilder
    End Function


    ''' <summary>
    ''' 指定された接続先(メイン/サブ)のSQL用接続文字列を取得
    ''' </summary>
    ''' <param name="intMainSub"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConnectionStringSql(Optional ByVal intMainSub As Integer = -1) As SqlConnectionStringBuilder
        ' -1 means "the current target", taken from mMainSub.
        If (intMainSub = -1) Then
            intMainSub = mMainSub
        End If
        Dim strKey As String = KEY_CONNECT_SQL
        ' Only 1 selects the sub key "ConnectSqlSub". 0, and any other value, reads the main key
        ' "ConnectSql".
        If (intMainSub = 1) Then
            strKey = strKey & KEY_CONNECT_ADD_SUB
        End If
        Dim sCon As ConnectionStringSettings = connectionString(strKey)
        If (sCon IsNot Nothing) Then
            Return New SqlConnectionStringBuilder(sCon.ConnectionString)
        End If
        Return New SqlConnectionStringBuilder
    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを元にデータアダプターを作成する
    ''' </summary>
    ''' <param name="strSql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataAdapter(ByRef strSql As String) As DbDataAdapter()
        Return GetDataAdapter(Me.mKind, strSql)
    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを元にデータアダプターを作成する
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <param name="strSql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataAdapter(ByRef enmKind As DatabaseKind, ByRef strSql As String) As DbDataAdapter()
        ' The array layout follows the kind: one adapter for SqlServer or MdbJet, and two for
        ' MdbJetDouble, indexed DB_MAIN and DB_SUB. For kind None, the result is Nothing.
        Dim adaAdapter As DbDataAdapter() = Nothing

        Select Case enmKind
            Case DatabaseKind.SqlServer
                ReDim adaAdapter(0)
                adaAdapter(0) = mSql.GetDataAdapter(strSql)
            Case DatabaseKind.MdbJet
                ReDim adaAdapter(0)
                adaAdapter(0) = mMdb(DB_MAIN).GetDataAdapter(strSql)
            Case DatabaseKind.MdbJetDouble
                ' Both files get an adapter for the same SQL text, so callers can fill or update
                ' the main and sub databases in parallel.
                ReDim adaAdapter(1)
                adaAdapter(DB_MAIN) = mMdb(DB_MAIN).GetDataAdapter(strSql)
                adaAdapter(DB_SUB) = mMdb(DB_SUB).GetDataAdapter(strSql)
        End Select

        Return adaAdapter

    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを元にデータアダプターを作成する
    ''' </summary>
    ''' <param name="cmdCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataAdapter(ByRef cmdCommand As DbCommand) As DbDataAdapter()
        Return GetDataAdapter(mKind, cmdCommand)
    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを元にデータアダプターを作成する
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <param name="cmdCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataAdapter(ByRef enmKind As DatabaseKind, ByRef cmdCommand As DbCommand) As DbDataAdapter()
        '戻り地が複数のため、プロパティでは呼び出せない仕様とした
        '一応 cmdType の型チェックによって、呼び出し元との型不一致は判定される
        Select Case enmKind
            Case DatabaseKind.SqlServer
                ' The check compares exact runtime types before any cast, so a command of the
                ' wrong provider raises ExceptionDbSelect instead of an InvalidCastException. For
                ' kind None, no check is made and Nothing is returned below.
                If cmdCommand.GetType IsNot GetType(SqlCommand) Then
                    Throw New ExceptionDbSelect("指定された種別とコマンドの型が一致しません。" & "(SqlServer)")
                End If
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                If cmdCommand.GetType IsNot GetType(OleDbCommand) Then
                    Throw New ExceptionDbSelect("指定された種別とコマンドの型が一致しません。" & "(Jet *.mdb)")
                End If
        End Select

        Dim adaAdapter As DbDataAdapter() = Nothing

        Select Case enmKind
            Case DatabaseKind.SqlServer
                ReDim adaAdapter(0)
                adaAdapter(0) = mSql.GetDataAdapter(CType(cmdCommand, SqlCommand))
            Case DatabaseKind.MdbJet
                ReDim adaAdapter(0)
                adaAdapter(0) = mMdb(DB_MAIN).GetDataAdapter(CType(cmdCommand, OleDbCommand))
            Case DatabaseKind.MdbJetDouble
                ReDim adaAdapter(1)
                ' The same OleDbCommand object is handed to both adapters, so the main and sub
                ' adapters share one command instance.
                adaAdapter(DB_MAIN) = mMdb(DB_MAIN).GetDataAdapter(CType(cmdCommand, OleDbCommand))
                adaAdapter(DB_SUB) = mMdb(DB_SUB).GetDataAdapter(CType(cmdCommand, OleDbCommand))
        End Select

        Return adaAdapter

    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを元にコマンドを作成する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataCommand() As DbCommand()
        Return GetDataCommand(mKind)
    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを元にコマンドを作成する
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataCommand(ByRef enmKind As DatabaseKind) As DbCommand()
        Dim comCommand As DbCommand() = Nothing

        Select Case enmKind
            Case DatabaseKind.SqlServer
                ReDim comCommand(0)
                ' Commands are created from the connections held by the operation objects, so
                ' CreatConnection for this kind must have run first. The array layout matches
                ' GetDataAdapter.
                comCommand(0) = mSql.Connetion.CreateCommand
            Case DatabaseKind.MdbJet
                ReDim comCommand(0)
                comCommand(0) = mMdb(DB_MAIN).Connetion.CreateCommand
            Case DatabaseKind.MdbJetDouble
                ReDim comCommand(1)
                comCommand(DB_MAIN) = mMdb(DB_MAIN).Connetion.CreateCommand
                comCommand(DB_SUB) = mMdb(DB_SUB).Connetion.CreateCommand
        End Select

        Return comCommand

    End Function

    ''' <summary>
    ''' データテーブル取得
    ''' </summary>
    ''' <param name="strSql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataTable(ByRef strSql As String) As DataTable
        Return Me.GetDataTable(Me.mKind, strSql)
    End Function

    ''' <summary>
    ''' データテーブル取得
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <param name="strSql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataTable(ByRef enmKind As DatabaseKind, ByRef strSql As String) As DataTable
        Select Case enmKind
            Case DatabaseKind.SqlServer
                Return mSql.GetDataTable(strSql)
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                ' For MdbJetDouble, reads come from the main file only. The sub file is not
                ' queried.
                Return mMdb(DB_MAIN).GetDataTable(strSql)
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' データテーブル取得
    ''' </summary>
    ''' <param name="cmdCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataTable(ByRef cmdCommand As DbCommand) As DataTable
        Return GetDataTable(mKind, cmdCommand)
    End Function

    ''' <summary>
    ''' データテーブル取得
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <param name="cmdCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataTable(ByRef enmKind As DatabaseKind, ByRef cmdCommand As DbCommand) As DataTable
        '一応 cmdType の型チェックによって、呼び出し元との型不一致は判定される
        Select Case enmKind
            Case DatabaseKind.SqlServer
                ' The same exact-type guard as in GetDataAdapter applies here, so a mismatched
                ' command fails with ExceptionDbSelect before the cast below.
                If cmdCommand.GetType IsNot GetType(SqlCommand) Then
                    Throw New ExceptionDbSelect("指定された種別とコマンドの型が一致しません。" & "(SqlServer)")
                End If
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                If cmdCommand.GetType IsNot GetType(OleDbCommand) Then
                    Throw New ExceptionDbSelect("指定された種別とコマンドの型が一致しません。" & "(Jet *.mdb)")
                End If
        End Select

        Select Case enmKind
            Case DatabaseKind.SqlServer
                Return mSql.GetDataTable(CType(cmdCommand, SqlCommand))
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                Return mMdb(DB_MAIN).GetDataTable(CType(cmdCommand, OleDbCommand))
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを元にトランザクションを開始する
    ''' </summary>
    ''' <param name="enmLevel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataTransaction(ByRef enmLevel As IsolationLevel) As DbTransaction()
        Return GetDataTransaction(mKind, enmLevel)
    End Function

    ''' <summary>
    ''' 現在作成されているコネクションを元にトランザクションを開始する
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <param name="enmLevel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDataTransaction(ByRef enmKind As DatabaseKind, ByRef enmLevel As IsolationLevel) As DbTransaction()
        Dim traTransaction As DbTransaction() = Nothing

        Select Case enmKind
            Case DatabaseKind.SqlServer
                ReDim traTransaction(0)
                ' The isolation level comes from the class constant for each kind: Serializable
                ' for SQL Server and ReadCommitted for Jet. enmLevel is not what is passed on. For
                ' MdbJetDouble, each file gets its own transaction, indexed like the adapters.
                traTransaction(0) = mSql.GetDataTransaction(SQL_ISOLATIONLEVEL)
            Case DatabaseKind.MdbJet
                ReDim traTransaction(0)
                traTransaction(0) = mMdb(DB_MAIN).GetDataTransaction(JET_ISOLATIONLEVEL)
            Case DatabaseKind.MdbJetDouble
                ReDim traTransaction(1)
                traTransaction(DB_MAIN) = mMdb(DB_MAIN).GetDataTransaction(JET_ISOLATIONLEVEL)
                traTransaction(DB_SUB) = mMdb(DB_SUB).GetDataTransaction(JET_ISOLATIONLEVEL)
        End Select

        Return traTransaction

    End Function


    ''' <summary>
    ''' 生DBパスワードを取得
    ''' </summary>
    ''' <param name="bldBuilder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetMdbPassword(ByRef bldBuilder As System.Data.OleDb.OleDbConnectionStringBuilder) As String
        ' Delegates to a shared method of DatabaseOperateJet, which reads the password held in the
        ' given builder.
        Return DatabaseOperateJet.GetPassword(bldBuilder)
    End Function


    ''' <summary>
    ''' 指定テーブル名のスキーマ(オーナー)文字列を取得
    ''' </summary>
    ''' <param name="strTableName"></param>
    ''' <returns></returns>
    ''' <remarks>いないときはnullか""、取得元によっては大文字小文字の違いを吸収できない</remarks>
    Public Function GetSchemaName(ByRef strTableName As String) As String
        ' Like HasColumn, HasTable and IsCreated without a kind, this takes the kind from
        ' configuration and not from mKind. The two can differ after SaveSettingDatabaseKind is
        ' called on a live connection.
        Dim enmKind As DatabaseKind = GetSettingDatabaseKind()

        Dim strSchemaName As String() = GetSchemaName(enmKind, New String() {strTableName})

        ' An error is thrown by the overload below, so reaching Nothing here is the only
        ' non-throwing empty case. It is reported as String.Empty.
        If (strSchemaName Is Nothing) Then
            Return String.Empty
        End If
        Return strSchemaName(0)
    End Function

    ''' <summary>
    ''' 指定テーブル名のスキーマ(オーナー)文字列を取得
    ''' </summary>
    ''' <param name="strTableNames"></param>
    ''' <returns></returns>
    ''' <remarks>いないときはnullか""、取得元によっては大文字小文字の違いを吸収できない</remarks>
    Public Function GetSchemaName(ByRef strTableNames As String()) As String()
        Dim enmKind As DatabaseKind = GetSettingDatabaseKind()

        Return GetSchemaName(enmKind, strTableNames)
    End Function


    ''' <summary>
    ''' 指定テーブル名のスキーマ(オーナー)文字列を取得
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <param name="strTableNames"></param>
    ''' <returns></returns>
    ''' <remarks>エラー発生時には例外をスロー</remarks>
    Public Function GetSchemaName(ByRef enmKind As DatabaseKind, ByRef strTableNames As String()) As String()

        Dim strSchemaNames As String() = Nothing
        ' getDatabaseTableSchema reports failure by return value. The second output is passed as
        ' Nothing because only schema names are wanted here.
        Dim exError As MessageDialogErrorException = getDatabaseTableSchema(enmKind, strTableNames, strSchemaNames, Nothing)

        If exError IsNot Nothing Then
            '取得でエラーが発生した場合
            Throw exError
        End If


        Return strSchemaNames
    End Function

    ''' <summary>
    ''' Db種別に応じたSQL文用のサーバー日付取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetServerDateSql() As String
        Return Me.GetServerDateSql(mKind)
    End Function
    ''' <summary>
    ''' Db種別に応じたSQL文用のサーバー日付取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetServerDateSql(ByRef enmKind As DatabaseKind) As String
        Select Case enmKind
            Case DatabaseKind.SqlServer
                ' Evaluated by SQL Server, so the date comes from the server clock, for example
                ' "(CONVERT(datetime,...))" inside a WHERE clause.
                Return "(" & SQL_SERVER_DATE & ")"
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                ' Jet has no server clock here, so the local machine's Date.Now is embedded as a
                ' #...# date literal built with the pattern "yyyy/MM/dd".
                Return "(#" & AppGlobal.Format.ToGG(Date.Now, "yyyy/MM/dd") & "#)"
        End Select
        Return String.Empty
    End Function
    ''' <summary>
    ''' Db種別に応じたSQL文用の現在のサーバー日時取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetServerNowSql() As String
        Return Me.GetServerNowSql(mKind)
    End Function
    ''' <summary>
    ''' Db種別に応じたSQL文用の現在のサーバー日時取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetServerNowSql(ByRef enmKind As DatabaseKind) As String
        Select Case enmKind
            Case DatabaseKind.SqlServer
                Return "(" & SQL_SERVER_NOW & ")"
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                ' As with the date, this is the client's current time, formatted to whole seconds
                ' and wrapped in # for Jet.
                Return "(#" & AppGlobal.Format.ToGG(Date.Now, "yyyy/MM/dd HH:mm:ss") & "#)"
        End Select
        Return String.Empty
    End Function


    ''' <summary>
    ''' 使用するDBの種類の設定を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSettingDatabaseKind() As DatabaseKind
        Dim strDbKind As String = appSetting(Database.KEY_DB_KIND)

        '設定されている場合
        If Not (strDbKind Is Nothing) Then
            ' Matching is case-insensitive through ToUpper: "sql", "Mdb" and "mdb_double" all
            ' match. An unknown or missing value gives None.
            Select Case strDbKind.ToUpper
                Case Database.VALUE_KIND_SQL
                    Return DatabaseKind.SqlServer

                Case Database.VALUE_KIND_JET
                    Return DatabaseKind.MdbJet

                Case Database.VALUE_KIND_JET_DOUBLE
                    Return DatabaseKind.MdbJetDouble
            End Select
        End If

        ' CreatConnection turns None into ExceptionDbConnect, so a missing DbKind setting stops
        ' connection creation.
        Return DatabaseKind.None
    End Function

    ''' <summary>
    ''' SQL用の日時の値を作成する
    ''' </summary>
    ''' <param name="datDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSqlDateTimeValue(ByRef datDate As DateTime) As String
        ' Comparing a DateTime with Nothing in VB tests for the default value (DateTime.MinValue),
        ' so MinValue is written as the SQL literal NULL.
        If (datDate = Nothing) Then
            Return "NULL"
        Else
            Select Case Me.Kind
                Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                    Return "#" & AppGlobal.Format.ToGG(datDate, "yyyy/MM/dd HH:mm:ss") & "#"
                Case Else
                    ' Every kind other than Jet, including None, gets a quoted string with
                    ' milliseconds, for example '2000/01/02 03:04:05.678'. Jet gets #...# without
                    ' milliseconds.
                    Return "'" & AppGlobal.Format.ToGG(datDate, "yyyy/MM/dd HH:mm:ss.fff") & "'"
            End Select
        End If
    End Function

    ''' <summary>
    ''' SQL用の時間の値を作成する
    ''' </summary>
    ''' <param name="datDate">対象の時刻</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSqlTimeValue(ByRef datDate As DateTime) As String
        Return Me.GetSqlTimeValue(datDate, False)
    End Function

    ''' <summary>
    ''' SQL用の時間の値を作成する
    ''' </summary>
    ''' <param name="datDate">対象の時刻</param>
    ''' <param name="isOnlyTime"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSqlTimeValue(ByRef datDate As DateTime, ByRef isOnlyTime As Boolean) As String
        If (datDate = Nothing) Then
            Return "NULL"
        Else
            Dim dateDBString As String
            ' With isOnlyTime set, only "HH:mm:ss" is emitted, so 13:05:09 becomes '13:05:09' for
            ' SQL or #13:05:09# for Jet.
            If (isOnlyTime) Then
                dateDBString = AppGlobal.Format.ToGG(datDate, "HH:mm:ss")
            Else
                dateDBString = AppGlobal.Format.ToGG(datDate, "yyyy/MM/dd HH:mm:ss")
            End If

            If Me.Kind = DatabaseKind.MdbJet OrElse Me.Kind = DatabaseKind.MdbJetDouble Then
                Return "#" & dateDBString & "#"
            Else
                Return "'" & dateDBString & "'"
            End If
        End If
    End Function

    ''' <summary>
    ''' SQL用の日付の値を作成する
    ''' </summary>
    ''' <param name="datDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSqlDayValue(ByRef datDate As DateTime) As String
        Return GetSqlDayValue(datDate, True)
    End Function

    ''' <summary>
    ''' SQL用の日付の値を作成する
    ''' </summary>
    ''' <param name="datDate"></param>
    ''' <param name="bolMinValueNull">対象がDateTime.MinValueの場合Null文字列を返す場合、true</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSqlDayValue(ByRef datDate As DateTime, ByRef bolMinValueNull As Boolean) As String
        ' NULL is returned only when the date is MinValue and bolMinValueNull is True. With False,
        ' MinValue is formatted like any other date. The one-argument overload passes True.
        If datDate = Nothing And bolMinValueNull = True Then
            Return ("NULL")
        Else
            Select Case Me.Kind
                Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                    Return "#" & AppGlobal.Format.ToGG(datDate, "yyyy/MM/dd") & "#"
                Case Else
                    Return "'" & AppGlobal.Format.ToGG(datDate, "yyyy/MM/dd") & "'"
            End Select
        End If
    End Function

    ''' <summary>
    ''' OLEDBでは小文字大文字を区別することになっており、同じ文字列であるにも関わらず(大文字と小文字)異なる文字として比較する場合があり、
    ''' その際、比較されるカラムを大文字変換するSQL文を関数として取得する
    ''' </summary>
    ''' <param name="strItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUpperSql(ByRef strItem As String) As String
        Return GetUpperSql(strItem, mKind)
    End Function
    ''' <summary>
    ''' OLEDBでは小文字大文字を区別することになっており、同じ文字列であるにも関わらず(大文字と小文字)異なる文字として比較する場合があり、
    ''' その際、比較されるカラムを大文字変換するSQL文を関数として取得する
    ''' </summary>
    ''' <param name="strItem"></param>
    ''' <param name="enmKind">接続時Db種別</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUpperSql(ByRef strItem As String, ByRef enmKind As DatabaseKind) As String
        Select Case enmKind
            Case DatabaseKind.SqlServer
                ' For example, strItem "NAME" becomes "(Upper(NAME))" for SQL Server.
                Return "(Upper(" & strItem & "))"
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                ' StrConv with 1 is VB's upper-case conversion in Jet SQL, so "NAME" becomes
                ' "(StrConv(NAME,1))". Kind None returns an empty string.
                Return "(StrConv(" & strItem & ",1))"
        End Select
        Return String.Empty
    End Function


    ''' <summary>
    ''' 指定テーブル内に指定カラムが存在するかを取得
    ''' </summary>
    ''' <param name="strTableName"></param>
    ''' <param name="strColName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HasColumn(ByRef strTableName As String, ByRef strColName As String) As Boolean
        Dim enmKind As DatabaseKind = GetSettingDatabaseKind()

        Dim isColExists As Boolean() = HasColumn(enmKind, strTableName, New String() {strColName})

        If (isColExists Is Nothing) Then
            Return False
        End If
        Return isColExists(0)
    End Function

    ''' <summary>
    ''' 指定テーブル内に指定カラムが存在するかを取得
    ''' </summary>
    ''' <param name="strTableName"></param>
    ''' <param name="strColNames"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HasColumn(ByRef strTableName As String, ByRef strColNames As String()) As Boolean()
        Dim enmKind As DatabaseKind = GetSettingDatabaseKind()

        Return HasColumn(enmKind, strTableName, strColNames)

    End Function

    ''' <summary>
    ''' 指定テーブル内に指定カラムが存在するかを取得
    ''' </summary>
    ''' <param name="strTableName"></param>
    ''' <param name="strColNames"></param>
    ''' <remarks></remarks>
    Public Function HasColumn(ByRef enmKind As DatabaseKind, ByRef strTableName As String, ByRef strColNames As String()) As Boolean()

        ' Null input, an empty column list and an empty table name are all rejected with
        ' ExceptionCommon before any query runs.
        If (strColNames Is Nothing) Then
            Throw New ExceptionCommon("列名の指定が無効です。")
        End If

        If (strColNames.Length < 1) Then
            Throw New ExceptionCommon("列名が指定されていません。")
        End If
        If (String.IsNullOrEmpty(strTableName)) Then
            Throw New ExceptionCommon("テーブル名が指定されていません。")
        End If

        Dim isColumnExists As Boolean() = New Boolean(strColNames.Length - 1) {}

        Dim exError As MessageDialogErrorException = Nothing
        Dim strSql As String = Nothing
        Dim dstAll As DataTable = Nothing
        Try

            ' TOP 1 keeps the query cheap. The columns of the returned DataTable carry the table's
            ' schema even when no row comes back, so the check also works on an empty table. The
            ' query runs through AppGlobal.DB and its current connection kind.
            strSql = "SELECT TOP 1 * FROM " & strTableName & ";"
            dstAll = AppGlobal.DB.GetDataTable(strSql)

            For idx As Integer = 0 To strColNames.Length - 1
                ' Columns.Item returns Nothing for an unknown name, so each entry is True exactly
                ' when a column with that name came back. The result array follows the order of
                ' strColNames.
                isColumnExists(idx) = (dstAll.Columns.Item(strColNames(idx)) Is Nothing) = False
            Next
        Catch eX1 As MessageDialogErrorException
            exError = eX1
        Catch ex As Exception
            ' Non-application exceptions are wrapped with the SQL text attached. The DataTable is
            ' still disposed in Finally before the error is rethrown.
            exError = New ExceptionDbSelect("列の確認中にエラーが発生しました。", ex, strSql)
        Finally
            If dstAll IsNot Nothing Then
                dstAll.Dispose()
                dstAll = Nothing
            End If
        End Try

        If exError IsNot Nothing Then
            isColumnExists = Nothing
            Throw exError
        End If

        Return isColumnExists
    End Function

    ''' <summary>
    ''' テーブルが存在するかチェックする
    ''' </summary>
    ''' <param name="strTableName">対象のテーブル名</param>
    ''' <returns>存在する場合true</returns>
    ''' <remarks>エラー発生時には例外をスロー</remarks>
    Public Function HasTable(ByRef strTableName As String) As Boolean
        Dim enmKind As DatabaseKind = GetSettingDatabaseKind()
        ' A single name is wrapped in a one-element array. The first flag of the result is the
        ' answer.
        Dim isTableExists As Boolean() = HasTable(enmKind, New String() {strTableName})

        If (isTableExists Is Nothing) Then
            Return False
        End If
        Return isTableExists(0)
    End Function

    ''' <summary>
    ''' テーブルが存在するかチェックする
    ''' </summary>
    ''' <param name="strTableNames">対象のテーブル名</param>
    ''' <returns>存在する場合true</returns>
    ''' <remarks>エラー発生時には例外をスロー</remarks>
    Public Function HasTable(ByRef strTableNames As String()) As Boolean()
        Dim enmKind As DatabaseKind = GetSettingDatabaseKind()

        Return HasTable(enmKind, strTableNames)
    End Function

    ''' <summary>
    ''' テーブルが存在するかチェックする
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <param name="strTableNames">対象のテーブル名</param>
    ''' <returns>存在する場合true</returns>
    ''' <remarks>エラー発生時には例外をスロー</remarks>
    Public Function HasTable(ByRef enmKind As DatabaseKind, ByRef strTableNames As String()) As Boolean()

        Dim isTableExists As Boolean() = Nothing
        ' Only the table-existence flags are wanted, so the schema-name output is passed as
        ' Nothing.
        Dim exError As MessageDialogErrorException = getDatabaseTableSchema(enmKind, strTableNames, Nothing, isTableExists)

        If exError IsNot Nothing Then
            '取得でエラーが発生した場合
            Throw exError
        End If


        Return isTableExists
    End Function

    ''' <summary>
    ''' 接続オブジェクトが生成されているか
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsCreated() As Boolean
        Dim enmKind As DatabaseKind = GetSettingDatabaseKind()


        Return IsCreated(enmKind)
    End Function

    ''' <summary>
    ''' 接続オブジェクトが生成されているか
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsCreated(ByRef enmKind As DatabaseKind) As Boolean
        '接続を調べる
        Select Case enmKind
            Case DatabaseKind.SqlServer
                ' "Created" means the connection object exists. It does not mean the connection is
                ' open; IsOpened checks that.
                Return mSql.Connetion IsNot Nothing
            Case DatabaseKind.MdbJet
                Return mMdb(0).Connetion IsNot Nothing
            Case DatabaseKind.MdbJetDouble
                Return mMdb(0).Connetion IsNot Nothing _
                    And mMdb(1).Connetion IsNot Nothing
        End Select

        Return False
    End Function


    ''' <summary>
    ''' データベースへの接続が、すでに開始されているか
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsOpened() As Boolean
        Return Me.IsOpened(mKind)
    End Function


    ''' <summary>
    ''' データベースへの接続が、すでに開始されているか
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsOpened(ByRef enmKind As DatabaseKind) As Boolean
        '接続を調べる
        Select Case enmKind
            Case DatabaseKind.SqlServer
                If (mSql.Connetion IsNot Nothing) Then
                    ' ConnectionState values above Closed (0) include Open, Connecting, Executing,
                    ' Fetching and Broken, so all of these count as opened.
                    Return (mSql.Connetion.State > ConnectionState.Closed)
                End If
            Case DatabaseKind.MdbJet
                If (mMdb(DB_MAIN).Connetion IsNot Nothing) Then
                    Return (mMdb(DB_MAIN).Connetion.State > ConnectionState.Closed)
                End If
            Case DatabaseKind.MdbJetDouble
                If (mMdb(DB_MAIN).Connetion IsNot Nothing) And (mMdb(DB_SUB).Connetion IsNot Nothing) Then
                    Return (mMdb(DB_MAIN).Connetion.State > ConnectionState.Closed) And (mMdb(DB_SUB).Connetion.State > ConnectionState.Closed)
                End If
        End Select

        Return False
    End Function


    ''' <summary>
    ''' データベースへの接続が設定ファイルに格納されているか
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsSetting() As Boolean
        ' True means only that DbKind is present and not empty. A value such as "XYZ" passes here
        ' while GetSettingDatabaseKind still returns None.
        Dim strDbKind As String = appSetting(Database.KEY_DB_KIND)

        Return strDbKind IsNot Nothing AndAlso strDbKind.Length > 0
    End Function


    ''' <summary>
    ''' 接続を開く
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OpenConnection()
        OpenConnection(mKind)
    End Sub

    ''' <summary>
    ''' 接続を開く
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OpenConnection(ByRef enmKind As DatabaseKind)
        Dim exError As MessageDialogErrorException = Nothing
        Try
            Select Case enmKind
                Case DatabaseKind.SqlServer
                    mSql.OpenConnection()
                Case DatabaseKind.MdbJet
                    mMdb(DB_MAIN).OpenConnection()
                Case DatabaseKind.MdbJetDouble
                    mMdb(DB_MAIN).OpenConnection()
                    mMdb(DB_SUB).OpenConnection()
                ' Unlike CloseConnection, opening with kind None is an error, reported as
                ' ExceptionDbConnect.
                Case Else
                    exError = New ExceptionDbConnect("使用できないデータベース種別が指定されています。")
            End Select
        Catch eX1 As MessageDialogErrorException
            exError = eX1
        Catch ex As Exception
            exError = New ExceptionDbConnect(ex.Message, ex)
        End Try

        If exError IsNot Nothing Then
            Throw exError
        End If
    End Sub

    ''' <summary>
    ''' MDB用の接続文字列を保存
    ''' </summary>
    ''' <param name="intIndex"></param>
    ''' <param name="strDataSourcePath"></param>
    ''' <param name="strDbPassword"></param>
    ''' <remarks></remarks>
    Public Sub SaveConnectionStringMdb(ByRef intIndex As Integer, ByRef strDataSourcePath As String, ByRef strDbPassword As String)

        Dim config As Configuration

        ' The password is added to the builder only when it is not empty, so an empty password
        ' leaves no password key in the saved string.
        Dim bldBuilder As OleDbConnectionStringBuilder = createMdbConnectionStringBuilder(strDataSourcePath, strDbPassword)

        config = Nothing
        Try
            config = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
        Catch ex As Exception
            Throw New ExceptionCommon(ex.Message, ex)
        End Try

        Dim strKey As String = KEY_CONNECT_JET
        If (intIndex = DB_SUB) Then
            strKey = strKey & KEY_CONNECT_ADD_SUB
        End If
        ' Removing first and adding afterwards replaces an existing entry with the same name.
        ' Removing a name that is not there changes nothing.
        config.ConnectionStrings.ConnectionStrings.Remove(strKey)

        Dim sCon As New ConnectionStringSettings
        sCon.Name = strKey
        ' This provider name is stored only as an attribute of the entry. The connection itself is
        ' built from the connection string read back through GetConnectionStringMdb.
        sCon.ProviderName = "System.Data.OleDbClient"
        sCon.ConnectionString = bldBuilder.ConnectionString

        config.ConnectionStrings.ConnectionStrings.Add(sCon)

        config.Save(ConfigurationSaveMode.Modified)
        ' RefreshSection drops the cached section on .NET; Mono's does nothing, so the reads below
        ' take the values from the configuration saved here (mSavedConfig) for the rest of the process.
        System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
        mSavedConfig = config
    End Sub


    ''' <summary>
    ''' 接続文字列を保存
    ''' </summary>
    ''' <param name="intMainSub">保存先(0:メイン、1:サブ)</param>
    ''' <remarks></remarks>
    Public Sub SaveConnectionStringSql(ByRef strServer As String, ByRef strDataBase As String, ByRef bolLoginWindows As Boolean, ByRef strUser As String, ByRef strPassword As String, Optional ByVal intMainSub As Integer = 0)
        ' The default intMainSub of 0 writes "ConnectSql". 1 writes "ConnectSqlSub", matching the
        ' keys read by GetConnectionStringSql.
        Dim strKey As String = KEY_CONNECT_SQL
        If (intMainSub = 1) Then
            strKey = strKey & KEY_CONNECT_ADD_SUB
        End If
        Dim bldBuilder As SqlConnectionStringBuilder = createSqlConnectionStringBuilder(strServer, strDataBase, bolLoginWindows, strUser, strPassword)

        Dim config As Configuration = Nothing
        Try
            config = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
        Catch ex As Exception
            Throw New ExceptionCommon(ex.Message, ex)
        End Try

        ' The same remove-then-add replacement is used as in SaveConnectionStringMdb.
        config.ConnectionStrings.ConnectionStrings.Remove(strKey)

        Dim sCon As New ConnectionStringSettings
        sCon.Name = strKey
        sCon.ProviderName = "System.Data.SqlClient"
        sCon.ConnectionString = bldBuilder.ConnectionString

        config.ConnectionStrings.ConnectionStrings.Add(sCon)

        config.Save(ConfigurationSaveMode.Modified)
        System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
        mSavedConfig = config
    End Sub

    ''' <summary>
    ''' 使用するDBの種類の設定を保存する
    ''' </summary>
    ''' <param name="enmKind"></param>
    ''' <remarks></remarks>
    Public Sub SaveSettingDatabaseKind(ByRef enmKind As DatabaseKind)

        Dim strDbKind As String = Nothing
        Select Case enmKind
            Case DatabaseKind.SqlServer
                strDbKind = Database.VALUE_KIND_SQL

            Case DatabaseKind.MdbJet
                strDbKind = Database.VALUE_KIND_JET

            Case DatabaseKind.MdbJetDouble
                strDbKind = Database.VALUE_KIND_JET_DOUBLE
        End Select

        ' Kind None is rejected before the configuration file is opened, so nothing is written.
        If strDbKind Is Nothing Then
            Throw New ExceptionCommon("使用できないデータベース種別が指定されています。")
        End If

        Dim config As Configuration = Nothing
        Try
            config = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
        Catch ex As Exception
            Throw New ExceptionCommon(ex.Message, ex)
        End Try

        ' Remove then Add ensures that DbKind ends up with exactly one value.
        config.AppSettings.Settings.Remove(Database.KEY_DB_KIND)
        config.AppSettings.Settings.Add(Database.KEY_DB_KIND, strDbKind)

        '保存
        config.Save(ConfigurationSaveMode.Modified)
        System.Configuration.ConfigurationManager.RefreshSection("appSettings")
        mSavedConfig = config


    End Sub

    Public Sub SaveSettingUseSubServer(ByVal pUse As Boolean)
        ' True stores "USE" and False stores an empty string. GetSettingUseSubServer treats any
        ' value other than "USE" as off.
        Me.SaveAppSettings(Database.KEY_USE_SUBSERVER, IIf(pUse, Database.VALUE_USE_SUBSERVER, "").ToString)
    End Sub

    Public Sub SaveSettingSubConnectingShowing(ByVal pShowing As String)
        Me.SaveAppSettings(Database.KEY_SUB_CONNECTING_SHOWING, pShowing)
    End Sub


    Public Sub SaveSettingSwitchingSubPWD(ByVal pPWD As String)
        Me.SaveAppSettings(Database.KEY_SWITCHING_SUB_PWD, pPWD)
    End Sub


    Public Function GetSettingUseSubServer() As Boolean
        Dim ret As Boolean
        Dim sRet As String = appSetting(Database.KEY_USE_SUBSERVER)
        ' A missing key becomes "" and then False. The comparison is case-insensitive, so "use"
        ' also counts as True.
        ret = (IIf(IsNothing(sRet), "", sRet).ToString.ToUpper = Database.VALUE_USE_SUBSERVER)
        Return ret
    End Function

    Public Function GetSettingSubConnectingShowing() As String
        Dim ret As String
        Dim sRet As String = appSetting(Database.KEY_SUB_CONNECTING_SHOWING)
        ' A missing key is returned as an empty string, never Nothing. GetSettingSwitchingSubPWD
        ' below does the same.
        ret = IIf(IsNothing(sRet), "", sRet).ToString
        Return ret
    End Function

    Public Function GetSettingSwitchingSubPWD() As String
        Dim ret As String
        Dim sRet As String = appSetting(Database.KEY_SWITCHING_SUB_PWD)
        ret = IIf(IsNothing(sRet), "", sRet).ToString
        Return ret
    End Function


    Public Function GetSettingServerName() As String
        Dim ret As String
        Dim idx As Integer

        Dim sRet As String = appSetting(Database.KEY_SWITCHING_SUB_PWD)
        ret = ""

        ' The server name comes from the Data Source of the main SQL connection string, whatever
        ' the current target is.
        sRet = Me.GetConnectionStringSql(DB_MAIN).DataSource
        ' For example, "\\HOST\INST" becomes "HOST\INST" here, and the cut at the first backslash
        ' below gives "HOST". A Data Source with no backslash is returned whole.
        sRet = sRet.TrimStart("\"c) ' 先頭のバックスラッシュを削除
        idx = sRet.IndexOf("\")

        If idx < 0 Then
            ret = sRet
        Else
            ret = sRet.Substring(0, idx)
        End If

        Return ret
    End Function


    Public Function Ping(ByVal pHost As String, ByRef pEx As Exception) As Boolean
        Dim ret As Boolean = False
        Dim pinger As New System.Net.NetworkInformation.Ping
        Dim reply As System.Net.NetworkInformation.PingReply = Nothing
        Dim easy As String = ""

        Try
            ' The timeout is 3000 milliseconds. Any exception, such as an unresolvable host name,
            ' goes into pEx, and the method returns False.
            reply = pinger.Send(pHost, 3000)
            If (reply.Status = IPStatus.Success) Then
                ret = True
            End If
        Catch ex As Exception
            pEx = ex
        End Try

        ' Success is checked again outside Try, so a reply that succeeded is still reported as
        ' True even if an exception was raised after it.
        If (Not (IsNothing(reply)) AndAlso reply.Status = IPStatus.Success) Then
            ret = True
        End If

        pinger.Dispose()
        Return ret
    End Function

    Public Function IsDisconnected(ByRef pException As Exception) As Boolean
        Dim ret As Boolean = False
        ' Loss of the connection is detected only in the situation where switching is possible:
        ' SQL Server, on the main server, with the sub server enabled. In every other case the
        ' result is False.
        If (Me.Kind = DatabaseKind.SqlServer AndAlso _
            Me.MainSub = Database.DB_MAIN AndAlso Me.GetSettingUseSubServer()) Then
            If Not (IsNothing(pException)) Then
                Dim baseEx As Exception = pException.GetBaseException()
                ' The innermost exception is matched by type name, so wrapped SQL errors are still
                ' recognised.
                If (baseEx.GetType.Name = "SqlException") Then
                    Dim msg As String = baseEx.Message
                    ' The checks match the localized message text, so they recognise only Japanese
                    ' SqlException messages. A transport-level error counts as a disconnect
                    ' straight away.
                    If (msg.Contains("トランスポート レベルのエラー")) Then
                        ret = True
                    ElseIf (msg.Contains("タイムアウトに達しました")) Then
                        Dim fatal As Exception = Nothing
                        ' A timeout counts as a disconnect only when the main server's host also
                        ' fails to answer a ping, so a slow but reachable server is not treated as
                        ' down.
                        If Not (Ping(Me.GetSettingServerName(), fatal)) Then
                            ret = True
                        End If
                    End If
                    msg = Nothing
                End If
                baseEx = Nothing
            End If
        End If

        Return ret
    End Function

    ''' <summary>
    ''' SQL用の接続文字列を構築
    ''' </summary>
    ''' <param name="strServer"></param>
    ''' <param name="strDataBase"></param>
    ''' <param name="bolLoginWindows"></param>
    ''' <param name="strUser"></param>
    ''' <param name="strPassword"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function createSqlConnectionStringBuilder(ByRef strServer As String, ByRef strDataBase As String, ByRef bolLoginWindows As Boolean, ByRef strUser As String, ByRef strPassword As String) As System.Data.SqlClient.SqlConnectionStringBuilder
        Dim bldBuilder As New SqlConnectionStringBuilder
        bldBuilder.DataSource = strServer
        bldBuilder.InitialCatalog = strDataBase
        ' When IntegratedSecurity is True, SQL Server uses the Windows login and ignores the user
        ' and password set below.
        bldBuilder.IntegratedSecurity = bolLoginWindows
        bldBuilder.UserID = strUser
        bldBuilder.Password = strPassword
        ' With PersistSecurityInfo off, the password is dropped from the connection's
        ' ConnectionString once the connection is open. The text saved to the configuration file
        ' still contains it.
        bldBuilder.PersistSecurityInfo = False
        bldBuilder.Pooling = True
        Return bldBuilder
    End Function


    ''' <summary>
    ''' JET用の接続文字列を構築
    ''' </summary>
    ''' <param name="strDataSourcePath"></param>
    ''' <param name="strDbPassword"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function createMdbConnectionStringBuilder(ByRef strDataSourcePath As String, ByRef strDbPassword As String) As System.Data.OleDb.OleDbConnectionStringBuilder
        Dim bldBuilder As New System.Data.OleDb.OleDbConnectionStringBuilder()
        bldBuilder.DataSource = strDataSourcePath

        ' The Jet database password goes under its provider-specific key, and only when one is
        ' given.
        If (Not String.IsNullOrEmpty(strDbPassword)) Then
            bldBuilder.Add("Jet OLEDB:Database Password", strDbPassword)
        End If
        bldBuilder.Provider = "Microsoft.Jet.OLEDB.4.0"
        bldBuilder.PersistSecurityInfo = False
        Return bldBuilder
    End Function


    ''' <summary>
    ''' テーブルのスキーマ情報を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getDatabaseTableSchema(ByRef enmKind As DatabaseKind, ByRef strTableNames As String(), ByRef strSchemaNames As String(), ByRef bolHasTables As Boolean()) As MessageDialogErrorException
        ' Errors are returned and not thrown, so GetSchemaName and HasTable decide how to raise
        ' them. Both arrays are ByRef outputs filled in this method.
        Select Case enmKind
            Case DatabaseKind.SqlServer, DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                '対象

            Case Else
                Return New ExceptionDbConnect("使用できないデータベース種別が指定されています。")
        End Select

        If (strTableNames Is Nothing) Then
            Return New ExceptionDbConnect("確認対象のテーブル名に無効な値が設定されています。")
        End If
        If (strTableNames.Length < 1) Then
            Return New ExceptionDbConnect("確認対象のテーブル名が指定されていません。")
        End If
        ' Needs the connection object from CreatConnection. The connection itself may still be
        ' closed; that case is handled below.
        If (IsCreated(enmKind) = False) Then
            Return New ExceptionDbConnect("接続が作成されていません。")
        End If

        Dim conCon As DbConnection = Nothing
        Select Case enmKind
            Case DatabaseKind.SqlServer
                conCon = mSql.Connetion

            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                ' For MdbJetDouble, only the main file's schema is consulted.
                conCon = mMdb(0).Connetion

        End Select

        ' Both outputs are sized to the input and defaulted to "" and False, so names that are not
        ' found keep these values.
        ReDim strSchemaNames(strTableNames.Length - 1)
        ReDim bolHasTables(strTableNames.Length - 1)

        For idx As Integer = 0 To strTableNames.Length - 1
            strSchemaNames(idx) = String.Empty
            bolHasTables(idx) = False
        Next

        Dim exError As MessageDialogErrorException = Nothing
        Dim isConnectionOpened As Boolean = False

        ' A connection that is not open is opened here and marked, so it can be closed again
        ' afterwards. A connection that was already open is left open.
        If (conCon.State <> ConnectionState.Open) Then

            Try
                Me.OpenConnection(enmKind)

                isConnectionOpened = True

            Catch eX1 As MessageDialogErrorException
                exError = eX1
            End Try

        End If


        If (exError Is Nothing) Then
            Dim colSchema As DataTable = Nothing
            Try

                colSchema = conCon.GetSchema("Tables")

                For idx As Integer = 0 To strTableNames.Length - 1
                    ' Single quotes are doubled for the DataTable filter syntax, so a table name
                    ' O'X becomes [TABLE_NAME]='O''X'.
                    Dim strFilter As String = "[TABLE_NAME]='" & strTableNames(idx).Replace("'", "''") & "'"
                    Dim rowTable As DataRow() = colSchema.Select(strFilter)

                    bolHasTables(idx) = rowTable.Length > 0
                    If bolHasTables(idx) Then
                        ' The first matching row supplies the owner. A DBNull schema, which can
                        ' occur for Jet, leaves the entry as "".
                        Dim objOwner As Object = rowTable(0)("TABLE_SCHEMA")
                        If Not IsDBNull(objOwner) Then
                            strSchemaNames(idx) = CType(objOwner, String)
                        End If
                    End If

                Next

            Catch ex As Exception
                Dim strMsg As String = "データベースの情報を取得中にエラーが発生しました。"
                Select Case enmKind
                    Case DatabaseKind.SqlServer
                        strMsg &= "(SqlServer)"

                    Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                        strMsg &= "(Jet *.mdb)"

                End Select
                exError = New ExceptionDbSelect(strMsg & vbNewLine & ex.Message, ex)
            Finally
                If colSchema IsNot Nothing Then
                    colSchema.Dispose()
                End If
                colSchema = Nothing
            End Try
        End If

        ' The connection is closed only when it was opened here. A close error is kept only if no
        ' earlier error happened, so the first failure is the one reported.
        If (isConnectionOpened) Then
            '開いている場合のみ

            Try
                Me.CloseConnection(enmKind)
            Catch eX2 As MessageDialogErrorException
                If (exError Is Nothing) Then
                    exError = eX2
                End If
            End Try

        End If

        Return exError
    End Function

    ''' <summary>
    ''' appSettings の値(無い場合 Nothing)。保存後は保存した構成から読む
    ''' </summary>
    Private Function appSetting(ByVal strKey As String) As String
        ' Before any save in this process, values come from ConfigurationManager. Afterwards they
        ' come from the last saved Configuration. A missing key gives Nothing either way.
        If mSavedConfig Is Nothing Then Return System.Configuration.ConfigurationManager.AppSettings(strKey)
        Dim element As KeyValueConfigurationElement = mSavedConfig.AppSettings.Settings(strKey)
        Return If(element Is Nothing, Nothing, element.Value)
    End Function

    ''' <summary>
    ''' 接続文字列の設定(無い場合 Nothing)。保存後は保存した構成から読む
    ''' </summary>
    Private Function connectionString(ByVal strKey As String) As ConnectionStringSettings
        ' The same rule as in appSetting applies, so a connection string saved in this process is
        ' used by the next CreatConnection.
        If mSavedConfig Is Nothing Then Return System.Configuration.ConfigurationManager.ConnectionStrings(strKey)
        Return mSavedConfig.ConnectionStrings.ConnectionStrings(strKey)
    End Function

    ''' <summary>
    ''' AppSettingsセクション用の値を保存する
    ''' </summary>
    ''' <param name="pKey"></param>
    ''' <param name="pValue"></param>
    ''' <remarks></remarks>
    Private Sub SaveAppSettings(ByVal pKey As String, pValue As String)
        Dim config As Configuration = Nothing

        Try
            config = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)

        Catch ex As Exception
            Throw New ExceptionCommon(ex.Message, ex)

        End Try

        ' Generic appSettings writer used by the sub-server settings. It replaces the key, saves
        ' only the modified parts and then makes the saved Configuration the read source.
        config.AppSettings.Settings.Remove(pKey)
        config.AppSettings.Settings.Add(pKey, pValue)

        config.Save(ConfigurationSaveMode.Modified)
        System.Configuration.ConfigurationManager.RefreshSection("appSettings")
        mSavedConfig = config
    End Sub

End Class
