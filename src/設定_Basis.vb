''' <summary>
''' 設定画面の基本フォーム
''' The settings screens (詳細設定, 受付画面制御設定, 端末情報登録 and the others) use only what
''' FormBasis and FormBasisContents provide: the error and message boxes, the value readers,
''' CloseBoxEnabled and the key handling.
''' </summary>
Public Class 設定_Basis
    Inherits FormBasisContents

End Class
