' Declares nested enums: ElectionCol numbers positions from zero, and SearchKind holds bit flags
' whose 全件 value ORs 名簿番号, カナ氏名 and 会員番号 into &H4C.
Imports System.Data.OleDb

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

#Region "enum宣言"
    Protected Enum ElectionCol As Integer
        選択
        受付可否
        選挙名
        受付区分
        受理日
        交付日
        受付場所
        投票事由
        投票方法
        投票立会人1
        投票立会人2
        代理事由
        代理補助者1
        代理補助者2
        ''' <summary>
        ''' Length is 14, the count of the members above, since numbering starts at zero.
        ''' </summary>
        Length
    End Enum
    ''' <summary>
    ''' 検索区分
    ''' </summary>
    Protected Enum SearchKind As Integer
        バーコード = &H2
        名簿番号 = &H4
        カナ氏名 = &H8
        世帯コード = &H10
        選挙人属性 = &H20
        会員番号 = &H40
        全件 = 名簿番号 Or カナ氏名 Or 会員番号
    End Enum
#End Region
End Class
