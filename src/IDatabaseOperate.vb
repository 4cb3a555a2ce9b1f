' Declares one interface of connection, command, adapter, table and transaction operations whose
' parameters and results are System.Data.Common base types such as DbCommand and DbTransaction,
' leaving the concrete provider to each implementer.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>データベース操作関連の機能群インターフェイス</summary>
''' <remarks>DB操作関数の統一と安定を図る</remarks>
Public Interface IDatabaseOperate

    Sub CloseConnection()
    Function ConcatDatabaseName(ByRef strTableName As String) As String
    Sub CreatConnection(ByVal bldBuilder As DbConnectionStringBuilder)
    Sub DestroyConnection()
    Sub Dispose()
    Function GetDataAdapter(ByVal cmdCommand As DbCommand) As DbDataAdapter
    Function GetDataCommand(ByRef strSql As String) As DbCommand
    Function GetDataTable(ByVal cmdCommand As DbCommand) As DataTable
    Function GetDataTransaction(ByVal enmLevel As IsolationLevel) As DbTransaction
    Sub OpenConnection()

End Interface
