' 別版の返戻登録(世帯一覧)画面。この版には無く、MessageSetting のステータスバー表示の型判定だけが参照する。
Public Class 返戻登録_世帯一覧
    Inherits FormBasisContents

    ''' <summary>ステータスバーのメッセージ表示ラベル</summary>
    Friend LblMessage As New System.Windows.Forms.Label

End Class
