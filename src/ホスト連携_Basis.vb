''' <summary>
''' ホスト連携画面（ホスト転送）の基本フォームです。
''' </summary>
''' <remarks>
''' エラーの処理元はホストデータ操作になる（FormBasis がこの種類のフォームで判定する）。
''' </remarks>
Public Class ホスト連携_Basis
    Inherits FormBasisContents

    ''' <summary>タブの先頭ページ（転送ファイル・抽出条件）</summary>
    Protected Const PAGE_0 As Integer = 0

End Class
