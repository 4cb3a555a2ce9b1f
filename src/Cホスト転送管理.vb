Imports System.Data.Common

''' <summary>
''' ホスト転送管理クラスです。
''' </summary>
''' <remarks>
''' ホスト転送のレイアウト（転送設定・転送項目）の検索、登録、削除と、転送データの抽出を提供する。
''' レイアウトはテーブル「ホスト転送設定情報」（レイアウト番号, 項目コード, 設定値：設定１項目１行）と
''' 「ホスト転送項目情報」（レイアウト番号, 項目コード＝項目ID, 変換区分, 桁数, 選挙番号, フィールド名,
''' フラグ, フラグON値, フラグOFF値）に保存する。
''' </remarks>
Public Class Cホスト転送管理

    ''' <summary>転送設定（レイアウト１件分の設定）</summary>
    Public Structure st転送設定
        Public レイアウト番号 As String
        Public レイアウト名 As String
        Public 転送ファイル As String
        ''' <summary>1:CSV 2:固定長</summary>
        Public ファイル形式 As String
        ''' <summary>1:Shift_JIS 2:UTF-16 3:UTF-16（Big Endian） 4:UTF-8</summary>
        Public 文字コード As String
        ''' <summary>1:BOMあり 2:BOMなし</summary>
        Public BOM有無 As String
        Public 区分変換６_２ As String
        Public 補正登録分 As String
        Public 裏抽出_１１条 As String
        Public 裏抽出_選挙人属性 As String
        Public 裏抽出_２重登録 As String
        Public 裏抽出_転出３ヶ月以前 As String
        Public 裏抽出_予備１ As String
        Public 裏抽出_メモ As String
        Public 名簿出力順で出力 As String
        Public 名簿区分 As String
        Public 執行日 As String
        ''' <summary>
        ''' This field is not in 保存設定項目, so the setting search leaves it at its default and 転送設定登録
        ''' does not save it. The same holds for the Date fields and the Is flags below.
        ''' </summary>
        Public 選挙ID() As String
        ''' <summary>0:AND 1:OR 2:投票条件なし</summary>
        Public 抽出形式 As String
        Public 選挙人台帳抽出条件 As String
        Public 選挙人台帳抽出条件日 As String
        Public 選挙人台帳抽出条件日dat As Date
        Public 投票台帳抽出条件 As String
        Public 投票台帳抽出条件日 As String
        Public 投票台帳抽出条件日dat As Date
        Public 抽出列 As String
        Public 選挙ID抽出フラグ() As Boolean
        Public Is選挙番号０ As Boolean
        Public Is選挙人台帳抽出 As Boolean
        Public Is異動情報抽出 As Boolean
        Public Is付帯情報抽出 As Boolean
        Public Is投票台帳抽出 As Boolean
        Public Is最終項目改行 As Boolean
    End Structure

    ''' <summary>転送項目（レイアウトの１項目）</summary>
    Public Structure st転送項目
        Public 項目ID As String
        Public 変換区分 As String
        Public 桁数 As String
        ''' <summary>
        ''' The item search parses this from 桁数, and it stays 0 when 桁数 is not an integer.
        ''' </summary>
        Public 桁数Int As Integer
        ''' <summary>
        ''' This class never reads these from the item table or writes them to it, so after the item
        ''' search they keep their defaults.
        ''' </summary>
        Public 結合桁数Int As Integer
        Public 結合区切り文字 As Char
        Public 選挙番号 As String
        Public フィールド名 As String
        Public フラグ As String
        Public フラグON値 As String
        Public フラグOFF値 As String
        Public Is抽出実行 As Boolean
    End Structure

    ''' <summary>ホスト転送設定情報に保存する転送設定の項目（項目コードは項目名そのもの）</summary>
    Private Shared ReadOnly 保存設定項目() As String = { _
        "レイアウト名", "転送ファイル", "ファイル形式", "文字コード", "BOM有無", "区分変換６_２", "補正登録分", _
        "裏抽出_１１条", "裏抽出_選挙人属性", "裏抽出_２重登録", "裏抽出_転出３ヶ月以前", "裏抽出_予備１", "裏抽出_メモ", _
        "名簿出力順で出力", "名簿区分", "執行日", "抽出形式", _
        "選挙人台帳抽出条件", "選挙人台帳抽出条件日", "投票台帳抽出条件", "投票台帳抽出条件日"}

    ''' <summary>
    ''' The connection comes from the caller, and this class only runs statements and transactions
    ''' on it.
    ''' </summary>
    Private mobjAdoDB As CDB
    ''' <summary>
    ''' The setting search rebuilds this list with one element per layout number.
    ''' </summary>
    Private mobj転送設定 As New List(Of st転送設定)
    Private mobj転送項目 As New List(Of st転送項目)
    ''' <summary>
    ''' This field and mstrエラー内容 are set only through エラー設定 and never cleared, so they describe the
    ''' last failure even after later calls succeed.
    ''' </summary>
    Private mex発生例外 As Exception = Nothing
    ''' <summary>
    ''' Each method sets this before it runs each statement, so after a failure it holds the
    ''' statement that failed, and after a success it holds the last statement run.
    ''' </summary>
    Private mstr実行SQL As String = ""
    Private mstrエラー内容 As String = ""

    ''' <summary>
    ''' ホスト転送管理クラスの新しいインスタンスを生成します。
    ''' </summary>
    ''' <param name="objAdoDB">接続済みのデータベース</param>
    Public Sub New(ByVal objAdoDB As CDB)
        mobjAdoDB = objAdoDB
    End Sub

#Region "プロパティ"
    ''' <summary>検索した転送設定の件数</summary>
    Public ReadOnly Property 転送設定件数() As Integer
        Get
            Return mobj転送設定.Count
        End Get
    End Property

    ''' <summary>検索した転送設定（レイアウト番号の降順）</summary>
    Public ReadOnly Property 転送設定(ByVal intIndex As Integer) As st転送設定
        Get
            Return mobj転送設定(intIndex)
        End Get
    End Property

    ''' <summary>検索した転送項目の件数</summary>
    Public ReadOnly Property 転送項目件数() As Integer
        Get
            Return mobj転送項目.Count
        End Get
    End Property

    ''' <summary>検索した転送項目（項目ID順）</summary>
    Public ReadOnly Property 転送項目(ByVal intIndex As Integer) As st転送項目
        Get
            Return mobj転送項目(intIndex)
        End Get
    End Property

    ''' <summary>最後に発生した例外</summary>
    Public ReadOnly Property 発生例外() As Exception
        Get
            Return mex発生例外
        End Get
    End Property

    ''' <summary>最後に実行した（エラーになった）SQL</summary>
    Public ReadOnly Property 実行SQL() As String
        Get
            Return mstr実行SQL
        End Get
    End Property

    ''' <summary>最後に発生したエラーの内容</summary>
    Public ReadOnly Property エラー内容() As String
        Get
            Return mstrエラー内容
        End Get
    End Property
#End Region

    ''' <summary>
    ''' 転送設定を検索します。
    ''' </summary>
    ''' <param name="strレイアウト番号">レイアウト番号（空文字は全レイアウト）</param>
    ''' <returns>True:成功 False:失敗</returns>
    Public Function ホスト転送設定検索(ByVal strレイアウト番号 As String) As Boolean
        Dim tbl As DataTable
        Dim st設定 As New st転送設定
        Dim obj設定 As ValueType = Nothing
        Dim str番号 As String = Nothing

        ' The list is cleared before the query, so a failed search leaves it empty rather than
        ' holding stale results.
        mobj転送設定.Clear()
        Try
            mstr実行SQL = "SELECT レイアウト番号, 項目コード, 設定値 FROM ホスト転送設定情報"
            ' An empty string selects all layouts. Any other value must convert with CInt, and a
            ' failed conversion is reported as a select error.
            If strレイアウト番号 = "" Then
                mstr実行SQL &= " ORDER BY レイアウト番号 DESC"
                tbl = mobjAdoDB.GetDataTable(mstr実行SQL)
            Else
                mstr実行SQL &= " WHERE レイアウト番号 = ? ORDER BY レイアウト番号 DESC"
                tbl = mobjAdoDB.GetDataTable(mstr実行SQL, CInt(strレイアウト番号))
            End If

            ' レイアウト番号ごとに１件の転送設定にまとめる（項目は構造体のフィールドに名前で設定）
            For Each row As DataRow In tbl.Rows
                ' Rows arrive sorted by layout number, so a change of number marks the start of
                ' the next layout.
                If str番号 <> CDB.NullToSpace(row("レイアウト番号")).ToString Then
                    ' A layout is appended only when the next number begins, and the last layout
                    ' is appended after the loop.
                    If obj設定 IsNot Nothing Then mobj転送設定.Add(CType(obj設定, st転送設定))
                    str番号 = CDB.NullToSpace(row("レイアウト番号")).ToString
                    st設定 = New st転送設定
                    st設定.レイアウト番号 = str番号
                    ' The structure is boxed into obj設定 so that FieldInfo.SetValue changes this
                    ' one boxed copy. SetValue on the structure variable itself would box a
                    ' temporary copy, and the value would be lost.
                    obj設定 = st設定
                End If
                ' The 項目コード value is used as the field name. For example, a row with 項目コード 文字コード
                ' and 設定値 1 sets the 文字コード field to 1.
                Dim objField As Reflection.FieldInfo = GetType(st転送設定).GetField(CDB.NullToSpace(row("項目コード")).ToString)
                ' Codes that match no field, or fields outside the saved list such as レイアウト番号 or
                ' 選挙ID, are skipped, so such rows cannot overwrite them.
                If objField IsNot Nothing AndAlso Array.IndexOf(保存設定項目, objField.Name) >= 0 Then
                    objField.SetValue(obj設定, CDB.NullToSpace(row("設定値")).ToString)
                End If
            Next
            ' This appends the final layout. When there are no rows, obj設定 stays Nothing and the
            ' list stays empty.
            If obj設定 IsNot Nothing Then mobj転送設定.Add(CType(obj設定, st転送設定))
            Return True
        Catch ex As Exception
            Return エラー設定(New ExceptionDbSelect(ex.Message, ex, mstr実行SQL))
        End Try
    End Function

    ''' <summary>
    ''' 転送項目を検索します。
    ''' </summary>
    ''' <param name="strレイアウト番号">レイアウト番号</param>
    ''' <returns>True:成功 False:失敗</returns>
    Public Function ホスト転送項目検索(ByVal strレイアウト番号 As String) As Boolean
        Dim tbl As DataTable
        Dim st項目 As st転送項目

        mobj転送項目.Clear()
        Try
            mstr実行SQL = "SELECT 項目コード, 変換区分, 桁数, 選挙番号, フィールド名, フラグ, フラグON値, フラグOFF値" & _
                          " FROM ホスト転送項目情報 WHERE レイアウト番号 = ? ORDER BY 項目コード"
            ' CInt needs a numeric layout number, so an empty string throws and is reported as a
            ' select error.
            tbl = mobjAdoDB.GetDataTable(mstr実行SQL, CInt(strレイアウト番号))
            For Each row As DataRow In tbl.Rows
                st項目 = New st転送項目
                With st項目
                    .項目ID = CDB.NullToSpace(row("項目コード")).ToString
                    .変換区分 = CDB.NullToSpace(row("変換区分")).ToString
                    .桁数 = CDB.NullToSpace(row("桁数")).ToString
                    ' TryParse sets 桁数Int to 0 when 桁数 is empty or not numeric, so 8 gives 8 and
                    ' an empty value gives 0.
                    Integer.TryParse(.桁数, .桁数Int)
                    .選挙番号 = CDB.NullToSpace(row("選挙番号")).ToString
                    .フィールド名 = CDB.NullToSpace(row("フィールド名")).ToString
                    .フラグ = CDB.NullToSpace(row("フラグ")).ToString
                    .フラグON値 = CDB.NullToSpace(row("フラグON値")).ToString
                    .フラグOFF値 = CDB.NullToSpace(row("フラグOFF値")).ToString
                End With
                mobj転送項目.Add(st項目)
            Next
            Return True
        Catch ex As Exception
            Return エラー設定(New ExceptionDbSelect(ex.Message, ex, mstr実行SQL))
        End Try
    End Function

    ''' <summary>
    ''' 転送設定と転送項目を登録します（レイアウト単位で置き換え）。
    ''' </summary>
    ''' <param name="st設定">転送設定（レイアウト番号が空文字の場合は新しいレイアウトとして追加）</param>
    ''' <param name="st項目">転送項目</param>
    ''' <param name="bln項目のみ">True:転送項目のみ置き換える（転送設定は更新しない）</param>
    ''' <returns>True:成功 False:失敗</returns>
    Public Function 転送設定登録(ByVal st設定 As st転送設定, ByVal st項目() As st転送項目, ByVal bln項目のみ As Boolean) As Boolean
        Dim intレイアウト番号 As Integer

        Try
            ' All deletes and inserts for the layout run in one transaction, so a failure at any
            ' step rolls back to the previous layout rather than leaving it half replaced.
            mobjAdoDB.BeginTransaction()

            If st設定.レイアウト番号 = "" Then
                mstr実行SQL = "SELECT MAX(レイアウト番号) FROM ホスト転送設定情報"
                ' The next number is the current maximum plus one, and Val returns 0 for blank
                ' text, so the first layout gets 1. A maximum of 7 gives 8.
                intレイアウト番号 = CInt(Val(CDB.NullToSpace(mobjAdoDB.ExecuteScalar(mstr実行SQL)).ToString)) + 1
            Else
                intレイアウト番号 = CInt(st設定.レイアウト番号)
            End If

            ' When only the items are replaced, the stored setting rows stay as they are, and
            ' every field of st設定 except the layout number is ignored.
            If Not bln項目のみ Then
                ' Delete-then-insert replaces every setting row of the layout, writing one row for
                ' each name in 保存設定項目.
                mstr実行SQL = "DELETE FROM ホスト転送設定情報 WHERE レイアウト番号 = ?"
                mobjAdoDB.ExecuteNonQuery(mstr実行SQL, intレイアウト番号)
                mstr実行SQL = "INSERT INTO ホスト転送設定情報 (レイアウト番号, 項目コード, 設定値) VALUES (?, ?, ?)"
                For Each str項目 As String In 保存設定項目
                    ' Each name in 保存設定項目 must be a field of st転送設定. Otherwise GetField returns
                    ' Nothing, this call throws, and the transaction is rolled back.
                    Dim obj値 As Object = GetType(st転送設定).GetField(str項目).GetValue(st設定)
                    ' Unset String fields are Nothing, and they are saved as empty strings so that
                    ' every saved name gets a row.
                    If obj値 Is Nothing Then obj値 = ""
                    mobjAdoDB.ExecuteNonQuery(mstr実行SQL, intレイアウト番号, str項目, obj値)
                Next
            End If

            mstr実行SQL = "DELETE FROM ホスト転送項目情報 WHERE レイアウト番号 = ?"
            ' The items are replaced on every call, whatever bln項目のみ is.
            mobjAdoDB.ExecuteNonQuery(mstr実行SQL, intレイアウト番号)
            mstr実行SQL = "INSERT INTO ホスト転送項目情報 (レイアウト番号, 項目コード, 変換区分, 桁数, 選挙番号, フィールド名, フラグ, フラグON値, フラグOFF値)" & _
                          " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)"
            ' When the array is Nothing, the layout is left with no items after the delete.
            If st項目 IsNot Nothing Then
                For Each st As st転送項目 In st項目
                    ' 項目ID is stored as a number through CInt, so a non-numeric ID throws and the
                    ' whole registration is rolled back.
                    mobjAdoDB.ExecuteNonQuery(mstr実行SQL, intレイアウト番号, CInt(st.項目ID), st.変換区分, st.桁数, _
                                              st.選挙番号, st.フィールド名, st.フラグ, st.フラグON値, st.フラグOFF値)
                Next
            End If

            mobjAdoDB.Commit()
            Return True
        Catch ex As Exception
            ロールバック()
            ' mstr実行SQL is set before each statement, so the exception carries the SQL of the step
            ' that failed.
            Return エラー設定(New ExceptionDbUpdate(ex.Message, ex, mstr実行SQL))
        End Try
    End Function

    ''' <summary>
    ''' 転送設定と転送項目を削除します。
    ''' </summary>
    ''' <param name="strレイアウト番号">レイアウト番号</param>
    ''' <returns>True:成功 False:失敗</returns>
    Public Function 転送設定削除(ByVal strレイアウト番号 As String) As Boolean
        Try
            ' The items are deleted before the settings inside one transaction, so both tables
            ' change together or not at all.
            mobjAdoDB.BeginTransaction()
            mstr実行SQL = "DELETE FROM ホスト転送項目情報 WHERE レイアウト番号 = ?"
            mobjAdoDB.ExecuteNonQuery(mstr実行SQL, CInt(strレイアウト番号))
            mstr実行SQL = "DELETE FROM ホスト転送設定情報 WHERE レイアウト番号 = ?"
            mobjAdoDB.ExecuteNonQuery(mstr実行SQL, CInt(strレイアウト番号))
            mobjAdoDB.Commit()
            Return True
        Catch ex As Exception
            ロールバック()
            Return エラー設定(New ExceptionDbUpdate(ex.Message, ex, mstr実行SQL))
        End Try
    End Function

    ''' <summary>
    ''' 転送データを抽出します。
    ''' </summary>
    ''' <param name="strSql">抽出SQL</param>
    ''' <param name="objReader">抽出結果のデータリーダー（呼出し元で Close すること）</param>
    ''' <returns>True:成功 False:失敗</returns>
    Public Function 転送データ抽出(ByVal strSql As String, ByRef objReader As DbDataReader) As Boolean
        Try
            mstr実行SQL = strSql
            ' On success the reader stays open and belongs to the caller, who must close it.
            objReader = mobjAdoDB.ExecuteReader(strSql)
            Return True
        Catch ex As Exception
            ' The reader is set to Nothing so the caller can check it as well as the return value.
            objReader = Nothing
            Return エラー設定(New ExceptionDbSelect(ex.Message, ex, strSql))
        End Try
    End Function

    ''' <summary>例外を記録して False を返します。</summary>
    Private Function エラー設定(ByVal ex As Exception) As Boolean
        ' Successful calls never clear these fields, so they keep describing the last failure.
        mex発生例外 = ex
        mstrエラー内容 = ex.Message
        Return False
    End Function

    ''' <summary>トランザクションを取り消します（取消し時のエラーは元のエラーを優先して無視）。</summary>
    Private Sub ロールバック()
        Try
            ' Any exception from the rollback is swallowed, so the caller sees the exception that
            ' started the rollback.
            mobjAdoDB.Rollback()
        Catch
        End Try
    End Sub

End Class
