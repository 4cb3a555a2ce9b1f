'************************************************************************************************
'　処理内容 ：情報修正系画面の基底フォーム。
'　　　　　　 情報修正_投票情報修正、情報修正_一括登録Basis が継承します。
'************************************************************************************************
Public Class 情報修正_Basis
    Inherits FormBasisContents

    '***********************************************************************************************
    '　初期色設定（AcceptSelectList・帳票_Basis が所有者の情報修正画面に合わせて読み取ります）
    '***********************************************************************************************
    Public TEXT_FORCUS_BACK_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-3015184)
    Public TEXT_FORCUS_FORE_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-12802947)

    Public BUTTON_BACK_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-13382503)
    Public BUTTON_FORE_COLOR As System.Drawing.Color = Color.White
    ''' <summary>
    ''' Field initializers run in order, so this copies the button background value at construction;
    ''' assigning BUTTON_BACK_COLOR later does not change it.
    ''' </summary>
    Public BUTTON_FORCUS_BACK_COLOR As System.Drawing.Color = BUTTON_BACK_COLOR
    Public BUTTON_FORCUS_FORE_COLOR As System.Drawing.Color = System.Drawing.Color.FromArgb(-16764109)
    Public BUTTON_FORCUS_FORE_COLOR_BOLD As System.Drawing.Color = System.Drawing.Color.FromArgb(-65383)

#Region "選挙区リスト名取得"
    ''' <summary>
    ''' ビューより6カラム型のデータを取得し、指定された行のコードにあったテキストを返します。
    ''' </summary>
    ''' <param name="strViewName">データビュー名</param>
    ''' <param name="strCodeField">コードフィールド名</param>
    ''' <param name="strNameField">テキストフィールド名</param>
    ''' <param name="strOrderField">オーダーバイフィールド名</param>
    ''' <param name="strCode">コード文字列</param>
    ''' <returns>テキスト文字列（見つからない場合は空文字、取得エラー時は"Err"）</returns>
    Protected Function getStrMasterValue(ByRef strViewName As String, ByRef strCodeField As String, ByRef strNameField As String, ByRef strOrderField As String, ByRef strCode As String) As String

        Dim rtn As String = String.Empty

        ' Each name is wrapped in square brackets and the columns are aliased Code and Text, so
        ' the loop reads any view through the same two names.
        Dim strSQL As String = "SELECT [" & strCodeField & "]AS[Code],[" & strNameField _
                                & "]AS[Text]" _
                                & " FROM [" & strViewName _
                                & "] ORDER BY [" & strOrderField & "] ASC;"

        'データテーブルの取得
        Dim dttTemp As DataTable = Nothing
        Try
            dttTemp = AppGlobal.DB.GetDataTable(strSQL)

            '一覧分のループ（コードが重複する場合は並び順で最初の行）
            For i As Integer = 0 To dttTemp.Rows.Count - 1
                ' Each row's code is converted with GetString and compared as text with strCode;
                ' with no match rtn keeps its initial value.
                If strCode = GetString(dttTemp.Rows(i)("Code")) Then
                    rtn = GetString(dttTemp.Rows(i)("Text"))
                    Exit For
                End If
            Next
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            ' This is set after the error box, so a failure even partway through the scan returns
            ' "Err" rather than any partial result.
            rtn = "Err"
        Finally
            ' dttTemp stays Nothing when GetDataTable throws, so the check avoids calling Dispose
            ' on nothing.
            If dttTemp IsNot Nothing Then
                dttTemp.Dispose()
            End If
        End Try

        Return rtn

    End Function
#End Region

End Class
