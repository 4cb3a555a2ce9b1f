''' <summary>
''' 無効票となった署名簿の情報（商会帳票の無効票一覧の１行分）
''' </summary>
''' <remarks>
''' 配列を ReDim Preserve で広げて New なしで使うため、構造体です。
''' </remarks>
Public Structure 無効票署名簿情報
    ''' <summary>個人番号</summary>
    Public 個人番号 As String
    ''' <summary>名簿の簿冊番号</summary>
    Public 名簿簿冊 As Integer
    ''' <summary>名簿の頁番号</summary>
    Public 名簿頁 As Integer
    ''' <summary>名簿の行番号</summary>
    Public 名簿行 As Integer
    ''' <summary>署名簿の簿冊番号</summary>
    Public 簿冊番号 As Integer
    ''' <summary>署名簿の頁番号</summary>
    Public 頁番号 As Integer
    ''' <summary>署名簿の行番号</summary>
    Public 行番号 As Integer
    ''' <summary>漢字氏名</summary>
    Public 氏名漢字 As String
    ''' <summary>照合状態</summary>
    Public 照合状態 As String
    ''' <summary>受領日（署名簿受付日または署名簿記入日）</summary>
    Public 受領日 As String
    ''' <summary>異動事由コード</summary>
    Public 異動事由コード As Integer
    ''' <summary>異動日（yyyymmdd）</summary>
    Public 異動日 As Integer
End Structure
