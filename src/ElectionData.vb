''' <summary>
''' 選挙１件分の情報（選挙情報の１行）
''' Dates that are not set hold Date.MinValue.
''' </summary>
Public Class ElectionData
    ''' <summary>選挙ID</summary>
    Public ID As Integer = Integer.MinValue
    ''' <summary>選挙名</summary>
    Public Name As String = String.Empty
    ''' <summary>選挙略称</summary>
    Public ShortName As String = String.Empty
    ''' <summary>名簿区分の名称（名簿区分マスタ）</summary>
    Public ListName As String = String.Empty
    ''' <summary>選挙区分（２桁の文字列、選挙区情報の選挙種別と同じ表記）</summary>
    Public KindCodeString As String = String.Empty
    ''' <summary>選挙区分</summary>
    Public KindCode As ElectionKind = ElectionKind.NONE
    ''' <summary>名簿区分</summary>
    Public ListCode As ElectionListKind = ElectionListKind.NONE
    ''' <summary>執行区分</summary>
    Public WorkKindCode As ElectionWorkKind = ElectionWorkKind.NONE
    ''' <summary>執行日</summary>
    Public ExecuteDay As Date = Date.MinValue
    ''' <summary>公示（告示）日</summary>
    Public PublicDay As Date = Date.MinValue
    ''' <summary>期日前投票の受付開始日</summary>
    Public AcceptStart As Date = Date.MinValue
    ''' <summary>投票開始日</summary>
    Public VoteStart As Date = Date.MinValue
    ''' <summary>不在者投票用紙の交付開始日</summary>
    Public DeliverStart As Date = Date.MinValue
    ''' <summary>不在者投票用紙の交付終了日</summary>
    Public DeliverEnd As Date = Date.MinValue
    ''' <summary>選挙権年齢</summary>
    Public VotingAge As Integer = 18

    ''' <summary>
    ''' Makes a shallow copy with MemberwiseClone. Every field is a value type, an enum or an
    ''' immutable String, so the copy can be edited without touching the original. This matters
    ''' because ElectionInformation hands out its stored instances rather than copies.
    ''' </summary>
    Public Function Clone() As ElectionData
        ' Unset markers (Integer.MinValue for ID, Date.MinValue for days) are copied as they are,
        ' so they survive cloning.
        Return DirectCast(Me.MemberwiseClone(), ElectionData)
    End Function
End Class
