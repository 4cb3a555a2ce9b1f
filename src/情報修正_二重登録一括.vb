''' <summary>
''' 二重登録（新住所地）の一括登録画面です。
''' </summary>
''' <remarks>
''' 処理は基本フォーム（情報修正_一括登録Basis）が行う。異動事由は新住所地（ChangeCodeKind01）、抹消基準月数は 0。
''' </remarks>
Public Class 情報修正_二重登録一括
    Inherits 情報修正_一括登録Basis

    Public Sub New()
        MyBase.New()

        ' Stores the 新住所地 change-reason code as its integer value in text form.
        MyBase.mstr処理対象異動事由コード = CInt(ChangeCodeKind01.新住所地).ToString()
        ' 帳票画面はこの名前で開いた画面を判定する
        Me.Name = "情報修正_二重登録一括"
    End Sub

End Class
