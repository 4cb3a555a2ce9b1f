Imports System.Data.OleDb

''' <summary>
''' 印刷用・作業用ＭＤＢ（Access データベースファイル）の操作クラスです。
''' </summary>
''' <remarks>
''' 指定されたＭＤＢファイルへ OLE DB（Jet）で接続し、その接続を mConnection で公開します。
''' 呼び出し側は mConnection にコマンドを結び付けて SQL を実行します。
''' </remarks>
Public Class clsOperateMDB
    Implements IDisposable

    ''' <summary>
    ''' Jet の OLE DB プロバイダ名
    ''' </summary>
    Private Const JET_PROVIDER As String = "Microsoft.Jet.OLEDB.4.0"

    ''' <summary>
    ''' 開いているＭＤＢへの接続（OpenConnection 前、または失敗時は Nothing）
    ''' </summary>
    Public mConnection As OleDbConnection = Nothing

    ''' <summary>
    ''' 最後に起きたエラーのメッセージ
    ''' </summary>
    Private mErrorMessage As String = String.Empty

    ''' <summary>
    ''' OpenConnection が失敗したときのエラーメッセージを取得します。
    ''' </summary>
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return mErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' 指定されたＭＤＢファイルへ接続します。
    ''' </summary>
    ''' <param name="strMdbPath">ＭＤＢファイルのフルパス</param>
    ''' <returns>接続できた場合は True、失敗した場合は False（ErrorMessage に理由）</returns>
    Public Function OpenConnection(ByVal strMdbPath As String) As Boolean
        ' 開いたままの接続があれば先に閉じる
        CloseConnection()
        mErrorMessage = String.Empty

        Dim bldBuilder As New OleDbConnectionStringBuilder()
        bldBuilder.Provider = JET_PROVIDER
        bldBuilder.DataSource = strMdbPath
        bldBuilder.PersistSecurityInfo = False

        Try
            mConnection = New OleDbConnection(bldBuilder.ConnectionString)
            mConnection.Open()
        Catch ex As Exception
            mErrorMessage = ex.Message
            If mConnection IsNot Nothing Then
                mConnection.Dispose()
                mConnection = Nothing
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' ＭＤＢへの接続を閉じます。
    ''' </summary>
    Public Sub CloseConnection()
        If mConnection Is Nothing Then
            Exit Sub
        End If
        If mConnection.State <> ConnectionState.Closed Then
            mConnection.Close()
        End If
        mConnection.Dispose()
        mConnection = Nothing
    End Sub

    ''' <summary>
    ''' 接続を閉じてリソースを解放します。
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseConnection()
    End Sub

End Class
