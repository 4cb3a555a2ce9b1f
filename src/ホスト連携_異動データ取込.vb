''' <summary>
''' 異動データ取込画面です。
''' </summary>
''' <remarks>
''' ホストからの異動データを取り込み、既存の選挙人を更新（修正日を設定）して異動情報を登録する。
''' 取込処理は基本フォーム（ホスト連携_データ取込Basis）が行う。
''' </remarks>
Public Class ホスト連携_異動データ取込
    Inherits ValroVio.ホスト連携_データ取込Basis

    Public Sub New()
        MyBase.New()

        '新規異動区分を異動にする（異動データ）
        MyBase.mint新規異動区分 = 新規異動区分enum.異動
        ' 帳票画面はこの名前で開いた画面を判定する
        Me.Name = "ホスト連携_異動データ取込"
        Me.Text = "異動データ取込"
    End Sub

End Class
