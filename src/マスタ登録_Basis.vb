''' <summary>
''' マスタ登録画面の基本フォーム
''' </summary>
''' <remarks>
''' マスタ登録_多目的・マスタ登録_管轄区Basis の基底。エラー表示・確認メッセージ・値の取得などは
''' FormBasis / FormBasisContents のものを使用する。
''' </remarks>
Public Class マスタ登録_Basis
    Inherits FormBasisContents

End Class
