''' <summary>
''' 署名簿の無効事由（商会帳票の集計項目）
''' </summary>
Public Structure 無効事由
    ''' <summary>照合ID（無効事由のコード）</summary>
    Public 照合ID As String
    ''' <summary>略称（シート名に使用）</summary>
    Public 略称 As String
    ''' <summary>名称</summary>
    Public 名称 As String
    ''' <summary>署名数（集計結果）</summary>
    Public 署名数 As Integer
End Structure
