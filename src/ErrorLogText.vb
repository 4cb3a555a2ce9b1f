''' <summary>
''' エラーログファイルの1件分の内容
''' </summary>
''' <remarks>
''' ToLogText で1行のテキストにします。項目はタブ区切りで、項目内の改行は "↓"(AppGlobal.TEXT_CRLF)、
''' タブは空白に置き換えます。
''' </remarks>
Public Class ErrorLogText
    Public OccurTime As String = String.Empty       '発生日時
    Public OperateID As String = String.Empty       '操作ユーザーID
    Public ErrorKind As String = String.Empty       'エラー種別(発信元と処理)
    Public MessageTitle As String = String.Empty    'メッセージのタイトル
    Public MessageText As String = String.Empty     'メッセージ
    Public ExMessage As String = String.Empty       '例外のメッセージ
    Public ExStackTrace As String = String.Empty    '例外のスタックトレース
    Public SqlCmdText As String = String.Empty      'SQL文
    ''' <summary>
    ''' Names and values pair by index. A name with no matching value (values array Nothing or
    ''' shorter) is logged as "name=" with nothing after it.
    ''' </summary>
    Public SqlCmdParameterName() As String = Nothing    'SQLパラメータ名
    Public SqlCmdParameterValue() As String = Nothing   'SQLパラメータ値
    Public MessageSource As String = String.Empty   'その他の情報

    ''' <summary>
    ''' ログファイルに出力する1行のテキストを作成する
    ''' </summary>
    Public Function ToLogText() As String
        ' Parameters form one item of "name=value" entries joined by AppGlobal.TEXT_CRLF, e.g.
        ' names {"@a","@b"} with values {"1"} give "@a=1↓@b=".
        Dim strParams As New System.Text.StringBuilder()
        If SqlCmdParameterName IsNot Nothing Then
            For i As Integer = 0 To SqlCmdParameterName.Length - 1
                If strParams.Length > 0 Then strParams.Append(AppGlobal.TEXT_CRLF)
                strParams.Append(SqlCmdParameterName(i)).Append("=")
                If SqlCmdParameterValue IsNot Nothing AndAlso i < SqlCmdParameterValue.Length Then
                    strParams.Append(SqlCmdParameterValue(i))
                End If
            Next
        End If

        ' The array order fixes the column order of the tab-separated line; moving an item shifts
        ' every column after it.
        Dim items() As String = {OccurTime, OperateID, ErrorKind, MessageTitle, MessageText, _
                                 ExMessage, ExStackTrace, SqlCmdText, strParams.ToString(), MessageSource}
        For i As Integer = 0 To items.Length - 1
            items(i) = toItemText(items(i))
        Next
        Return String.Join(ControlChars.Tab, items)
    End Function

    ''' <summary>
    ''' 1項目を改行とタブのないテキストにする
    ''' </summary>
    Private Shared Function toItemText(ByVal strValue As String) As String
        If strValue Is Nothing Then Return String.Empty
        ' CrLf is replaced before lone Cr and Lf so a Windows line break becomes one marker, not
        ' two. Tabs become spaces so a value can never add a column.
        Return strValue.Replace(ControlChars.CrLf, AppGlobal.TEXT_CRLF) _
                       .Replace(ControlChars.Cr, AppGlobal.TEXT_CRLF) _
                       .Replace(ControlChars.Lf, AppGlobal.TEXT_CRLF) _
                       .Replace(ControlChars.Tab, " "c)
    End Function
End Class
