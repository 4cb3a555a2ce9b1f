''' <summary>
''' 帳票メニュー画面の基本フォーム
''' </summary>
Public Class 帳票メニュー_Basis
    Inherits FormBasisContents

End Class
