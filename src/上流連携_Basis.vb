''' <summary>
''' 上流連携画面（当日用合算処理）の基本フォームです。
''' </summary>
''' <remarks>
''' エラーの処理元はホストデータ操作になる（FormBasis がこの種類のフォームで判定する）。
''' </remarks>
Public Class 上流連携_Basis
    Inherits FormBasisContents

End Class
