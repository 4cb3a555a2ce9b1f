' A stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0) behind System.Data.OleDb: the data adapter
' (Fill and Update through System.Data.Common's DbDataAdapter) and the command builder that gives Update its
' INSERT/UPDATE/DELETE commands with positional ? parameters.
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        ''' <summary>The builder that supplies the commands Update lacks (set by OleDbCommandBuilder)</summary>
        Friend Builder As OleDbCommandBuilder

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            If Builder IsNot Nothing Then Builder.RowUpdating(value)
            MyBase.OnRowUpdating(value)
        End Sub

    End Class

    ''' <summary>Builds the adapter's INSERT, UPDATE and DELETE from its SELECT (one base table; UPDATE and DELETE need its primary key).</summary>
    Public NotInheritable Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
            QuotePrefix = "["
            QuoteSuffix = "]"
        End Sub

        Public Sub New(adapter As OleDbDataAdapter)
            Me.New()
            DataAdapter = adapter
        End Sub

        Friend Sub RowUpdating(e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub

        ''' <summary>Values are bound by their own type, so the schema's type needs no copying onto the parameter.</summary>
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, row As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "?"
        End Function

        ''' <summary>Called with the old adapter (to let go of it) and with the new one (to serve it).</summary>
        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
            CType(adapter, OleDbDataAdapter).Builder = If(adapter Is DataAdapter, Nothing, Me)
        End Sub

    End Class

End Namespace
