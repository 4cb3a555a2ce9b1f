''' <summary>
''' 項目名管理クラスです。
''' </summary>
''' <remarks>
''' コードと名称の一覧（SENCOM の項目ID別の一覧、または汎用マスタのホスト変換マスタ）を検索して保持する。
''' 既定のインデクサで検索した項目を参照する。
''' </remarks>
Public Class C項目名管理

    ''' <summary>項目名（SENCOM の１行）</summary>
    Public Structure st項目名
        ''' <summary>コード</summary>
        Public c_key As String
        ''' <summary>サブコード（ホスト変換マスタではホスト側コード）</summary>
        Public c_skey As String
        ''' <summary>名称</summary>
        Public c_data As String
        ''' <summary>作業値</summary>
        Public c_wk As String
    End Structure

    Private mobjAdoDB As CDB
    ''' <summary>
    ''' Each search replaces this list completely, and the indexer and 項目名抽出データ検索 work on whatever
    ''' the last search loaded.
    ''' </summary>
    Private mobj項目名 As New List(Of st項目名)
    ''' <summary>
    ''' This is set only on failure and never cleared, so it can describe an earlier failed search.
    ''' </summary>
    Private mstrエラー内容 As String = ""

    ''' <summary>
    ''' 項目名管理クラスの新しいインスタンスを生成します。
    ''' </summary>
    ''' <param name="objAdoDB">接続済みのデータベース</param>
    Public Sub New(ByVal objAdoDB As CDB)
        mobjAdoDB = objAdoDB
    End Sub

    ''' <summary>検索した項目名の件数</summary>
    Public ReadOnly Property 項目名件数() As Integer
        Get
            Return mobj項目名.Count
        End Get
    End Property

    ''' <summary>検索した項目名</summary>
    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As st項目名
        Get
            ' Valid indexes run from 0 to 項目名件数 - 1, and any other index makes the list throw
            ' ArgumentOutOfRangeException.
            Return mobj項目名(intIndex)
        End Get
    End Property

    ''' <summary>最後に発生したエラーの内容</summary>
    Public ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property

    ''' <summary>
    ''' SENCOM から項目IDの項目名一覧を検索します。
    ''' </summary>
    ''' <param name="str項目ID">項目ID（c_id）</param>
    ''' <param name="strコード">コード（c_key、空文字は全件）</param>
    ''' <returns>True:成功 False:失敗（エラー内容に理由）</returns>
    Public Function 項目名検索(ByVal str項目ID As String, ByVal strコード As String) As Boolean
        Dim strSql As String = "SELECT c_key, c_skey, c_data, c_wk FROM SENCOM WHERE c_id = ?"
        ' An empty code loads every row of the ID. Otherwise only rows with that c_key are loaded,
        ' which can still be several rows with different c_skey.
        If strコード = "" Then
            Return 検索(strSql & " ORDER BY c_key, c_skey", "c_key", "c_skey", "c_data", "c_wk", str項目ID)
        End If
        ' The ID and the code bind to the two ? markers in that order.
        Return 検索(strSql & " AND c_key = ? ORDER BY c_key, c_skey", "c_key", "c_skey", "c_data", "c_wk", str項目ID, strコード)
    End Function

    ''' <summary>
    ''' 汎用マスタからホスト変換マスタ（内部コード＝CodeS、ホスト側コード＝DataS）を検索します。
    ''' </summary>
    ''' <param name="strID">汎用マスタのID（例：SCH12 ホスト変換投票状態）</param>
    ''' <returns>True:成功 False:失敗（エラー内容に理由）</returns>
    ''' <remarks>c_key に内部コード、c_skey と c_data にホスト側コードを設定する。</remarks>
    Public Function 汎用マスタ検索(ByVal strID As String) As Boolean
        ' DataS fills both c_skey and c_data, and passing Nothing for the work column leaves c_wk
        ' empty.
        Return 検索("SELECT CodeS, DataS FROM 汎用マスタ WHERE ID = ? ORDER BY CodeS", "CodeS", "DataS", "DataS", Nothing, strID)
    End Function

    ''' <summary>
    ''' 検索した項目名からコードの位置を取得します。
    ''' </summary>
    ''' <param name="strコード">コード（c_key）</param>
    ''' <returns>位置（見つからない場合は -1）</returns>
    Public Function 項目名抽出データ検索(ByVal strコード As String) As Integer
        ' This returns the first match in load order. After 項目名検索 the rows are sorted by c_key and
        ' c_skey, so the lowest c_skey for the code wins.
        Return mobj項目名.FindIndex(Function(st As st項目名) st.c_key = strコード)
    End Function

    ''' <summary>検索を実行して項目名一覧を作り直します。</summary>
    Private Function 検索(ByVal strSql As String, ByVal strKey列 As String, ByVal strSkey列 As String, _
                          ByVal strData列 As String, ByVal strWk列 As String, ByVal ParamArray objValues() As Object) As Boolean
        Dim st As st項目名

        ' The list is cleared before the query, so a failed search leaves it empty rather than
        ' holding the previous results.
        mobj項目名.Clear()
        Try
            ' The column names are passed in so that one loop serves both tables, and objValues
            ' bind to the ? markers in order.
            For Each row As DataRow In mobjAdoDB.GetDataTable(strSql, objValues).Rows
                st = New st項目名
                st.c_key = CDB.NullToSpace(row(strKey列)).ToString
                st.c_skey = CDB.NullToSpace(row(strSkey列)).ToString
                st.c_data = CDB.NullToSpace(row(strData列)).ToString
                ' c_wk defaults to an empty string so it is never Nothing when the source has no
                ' work column.
                st.c_wk = ""
                If strWk列 IsNot Nothing Then st.c_wk = CDB.NullToSpace(row(strWk列)).ToString
                mobj項目名.Add(st)
            Next
            Return True
        Catch ex As Exception
            mstrエラー内容 = ex.Message
            Return False
        End Try
    End Function

End Class
