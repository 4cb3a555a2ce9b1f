' A stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0) behind System.Data.OleDb, which Mono does not
' implement: the connection, its connection string builder, transaction, exception and schema rowsets, with the
' members the program calls. The .mdb files are SQLite files (JetStore); the database password is checked on Open.
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    ''' <summary>Provider=…;Data Source=…;Jet OLEDB:Database Password=…;Persist Security Info=…</summary>
    Public NotInheritable Class OleDbConnectionStringBuilder
        Inherits DbConnectionStringBuilder

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property Provider As String
            Get
                Return GetText("Provider")
            End Get
            Set(value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return GetText("Data Source")
            End Get
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property

        Public Property PersistSecurityInfo As Boolean
            Get
                ' Only the text True, in any case, reads as true here; the real builder also
                ' accepts yes, and no for false.
                Return GetText("Persist Security Info").Equals("True", StringComparison.OrdinalIgnoreCase)
            End Get
            Set(value As Boolean)
                Me("Persist Security Info") = value
            End Set
        End Property

        ''' <summary>Keys keep the provider's spelling (the base class hands parsed keys in lower case).</summary>
        Default Public Overrides Property Item(keyword As String) As Object
            Get
                Return MyBase.Item(keyword)
            End Get
            Set(value As Object)
                Dim known As String = {"Provider", "Data Source", "Persist Security Info", "Jet OLEDB:Database Password"}.FirstOrDefault(Function(k) String.Equals(k, keyword, StringComparison.OrdinalIgnoreCase))
                MyBase.Item(If(known, keyword)) = value
            End Set
        End Property

        Private Function GetText(key As String) As String
            Dim value As Object = Nothing
            Return If(TryGetValue(key, value), Convert.ToString(value), "")
        End Function

    End Class

    ''' <summary>A connection to one .mdb file</summary>
    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private mConnectionString As String = ""
        Private mStore As JetStore
        Friend Transaction As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            mConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return mConnectionString
            End Get
            Set(value As String)
                If mStore IsNot Nothing Then Throw New InvalidOperationException("接続が開いている間は ConnectionString を変更できません。")
                mConnectionString = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return New OleDbConnectionStringBuilder(mConnectionString).DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' The version is fixed and is returned even while the connection is closed; the
                ' real OleDbConnection asks the provider and throws InvalidOperationException when
                ' closed.
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(mStore Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Friend ReadOnly Property Store As JetStore
            Get
                If mStore Is Nothing Then Throw New InvalidOperationException("接続が開かれていません。")
                Return mStore
            End Get
        End Property

        ''' <summary>Opens the file named by Data Source; the password of the connection string must match the file's.</summary>
        Public Overrides Sub Open()
            If mStore IsNot Nothing Then Throw New InvalidOperationException("接続は既に開いています。")
            Dim builder As New OleDbConnectionStringBuilder(mConnectionString)
            ' Any non-empty Provider is accepted and the file is always opened as a JetStore; the
            ' real class loads the named provider and fails when it is not registered.
            If builder.Provider = "" Then Throw New InvalidOperationException("OLE DB プロバイダが接続文字列に指定されていません。")
            Dim password As Object = ""
            builder.TryGetValue("Jet OLEDB:Database Password", password)
            Dim opened As New JetStore(builder.DataSource)
            If opened.Password() <> Convert.ToString(password) Then
                opened.Dispose()
                Throw JetStore.Fail("パスワードが正しくありません。", -1)
            End If
            mStore = opened
        End Sub

        ''' <summary>Closes the file; a pending transaction is rolled back. Closing a closed connection does nothing.</summary>
        Public Overrides Sub Close()
            If mStore Is Nothing Then Exit Sub
            If Transaction IsNot Nothing Then Transaction.Rollback()
            mStore.Dispose()
            mStore = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Jet has one isolation level (read committed) and no nested transactions.</summary>
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            If Transaction IsNot Nothing Then Throw New InvalidOperationException("OleDbConnection は並列トランザクションをサポートしていません。")
            Store.Exec("BEGIN")
            Transaction = New OleDbTransaction(Me, isolationLevel)
            Return Transaction
        End Function

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return CType(BeginDbTransaction(IsolationLevel.ReadCommitted), OleDbTransaction)
        End Function

        Public Shadows Function BeginTransaction(isolationLevel As IsolationLevel) As OleDbTransaction
            Return CType(BeginDbTransaction(isolationLevel), OleDbTransaction)
        End Function

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException("Jet のプロバイダはデータベースの変更をサポートしていません。")
        End Sub

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        ''' <summary>The provider keeps no pool of its own here; each connection holds its file only while open, so there is nothing left to release.</summary>
        Public Shared Sub ReleaseObjectPool()
        End Sub

        Public Overrides Function GetSchema(collectionName As String) As DataTable
            Return GetSchema(collectionName, Nothing)
        End Function

        ''' <summary>GetSchema("Tables"[, {catalog, schema, name, type}]): the file's tables and views as Jet lists them</summary>
        Public Overrides Function GetSchema(collectionName As String, restrictionValues As String()) As DataTable
            ' Only the Tables collection is served; the real class also answers
            ' MetaDataCollections, Columns, Indexes, Views and the provider's other collections.
            If Not String.Equals(collectionName, "Tables", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("コレクション '" & collectionName & "' はサポートされていません。")
            Return GetOleDbSchemaTable(OleDbSchemaGuid.Tables, If(restrictionValues, New String() {}).Cast(Of Object)().ToArray())
        End Function

        ''' <summary>The Tables, Views and Indexes rowsets, filtered by the restrictions the program passes (TABLE_NAME, TABLE_TYPE)</summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            ' Any GUID other than Indexes or Views is answered as Tables here, where the real
            ' provider rejects rowsets it does not support; this Tables rowset also lacks the real
            ' one's TABLE_GUID, TABLE_PROPID, DATE_CREATED and DATE_MODIFIED columns.
            Dim result As New DataTable(If(schema = OleDbSchemaGuid.Indexes, "Indexes", If(schema = OleDbSchemaGuid.Views, "Views", "Tables")))
            Dim names As String() = If(schema = OleDbSchemaGuid.Indexes,
                {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "INDEX_CATALOG", "INDEX_SCHEMA", "INDEX_NAME", "COLUMN_NAME"},
                If(schema = OleDbSchemaGuid.Views, {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "VIEW_DEFINITION"},
                {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE", "DESCRIPTION"}))
            For Each name In names
                result.Columns.Add(name, GetType(String))
            Next
            ' Restrictions are ignored for Indexes, and the rowset has none of the real one's
            ' PRIMARY_KEY, UNIQUE or ORDINAL_POSITION columns.
            If schema = OleDbSchemaGuid.Indexes Then
                For Each row As DataRow In Store.Indexes().Rows
                    result.Rows.Add(DBNull.Value, DBNull.Value, row(0), DBNull.Value, DBNull.Value, row(1), row(2))
                Next
                Return result
            End If
            ' For Tables and Views only TABLE_NAME (compared case-insensitively) and TABLE_TYPE
            ' are applied; catalog and schema restrictions are ignored.
            Dim value As Func(Of Integer, String) = Function(i) If(restrictions IsNot Nothing AndAlso i < restrictions.Length AndAlso restrictions(i) IsNot Nothing, Convert.ToString(restrictions(i)), Nothing)
            For Each row As DataRow In Store.Objects().Rows
                Dim type As String = CStr(row(1))
                If value(2) IsNot Nothing AndAlso Not String.Equals(value(2), CStr(row(0)), StringComparison.OrdinalIgnoreCase) Then Continue For
                If schema = OleDbSchemaGuid.Views Then
                    If type = "VIEW" Then result.Rows.Add(DBNull.Value, DBNull.Value, row(0), row(2))
                ElseIf value(3) Is Nothing OrElse value(3) = type Then
                    result.Rows.Add(DBNull.Value, DBNull.Value, row(0), type, DBNull.Value)
                End If
            Next
            Return result
        End Function

    End Class

    ''' <summary>The schema rowsets the program asks for</summary>
    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Views As New Guid("c8b5222c-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Indexes As New Guid("c8b5221e-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ''' <summary>A transaction on one connection (SQLite BEGIN … COMMIT/ROLLBACK)</summary>
    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction

        Private mConnection As OleDbConnection
        Private ReadOnly mLevel As IsolationLevel

        Friend Sub New(connection As OleDbConnection, level As IsolationLevel)
            mConnection = connection
            mLevel = level
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return mConnection
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return mConnection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return mLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            Finish("COMMIT")
        End Sub

        Public Overrides Sub Rollback()
            Finish("ROLLBACK")
        End Sub

        Private Sub Finish(sql As String)
            If mConnection Is Nothing Then Throw New InvalidOperationException("この OleDbTransaction は完了しています。使用できません。")
            Dim connection As OleDbConnection = mConnection
            mConnection = Nothing
            connection.Transaction = Nothing
            connection.Store.Exec(sql)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso mConnection IsNot Nothing AndAlso mConnection.State = ConnectionState.Open Then Rollback()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>An error the provider raises; Errors(0).NativeError tells the kind (lock, duplicate key …)</summary>
    Public NotInheritable Class OleDbException
        Inherits DbException

        Private ReadOnly mErrors As OleDbErrorCollection

        Friend Sub New(message As String, nativeError As Integer)
            MyBase.New(message, -2147467259)
            mErrors = New OleDbErrorCollection(New OleDbError(message, nativeError))
            Source = "Microsoft JET Database Engine"
        End Sub

        Public ReadOnly Property Errors As OleDbErrorCollection
            Get
                Return mErrors
            End Get
        End Property

    End Class

    Public NotInheritable Class OleDbErrorCollection
        Inherits ObjectModel.ReadOnlyCollection(Of OleDbError)

        Friend Sub New(ParamArray errors As OleDbError())
            MyBase.New(errors)
        End Sub

    End Class

    Public NotInheritable Class OleDbError

        Friend Sub New(message As String, nativeError As Integer)
            Me.Message = message
            Me.NativeError = nativeError
        End Sub

        Public ReadOnly Property Message As String
        Public ReadOnly Property NativeError As Integer

        Public ReadOnly Property Source As String
            Get
                Return "Microsoft JET Database Engine"
            End Get
        End Property

    End Class

End Namespace
