Partial Public Class ホスト連携_名簿データ取込
   Inherits ValroVio.ホスト連携_データ取込Basis

   Public Sub New()
      MyBase.New()

      'この呼び出しは、Windows フォーム デザイナで必要です。
      InitializeComponent()

      '新規異動区分を新規にする（名簿データ）
      MyBase.mint新規異動区分 = 新規異動区分enum.新規
      ' The registration date can be entered only on this import screen.
      Me.lbl名簿登録日.Enabled = True
      Me.txt名簿登録日.Enabled = True

      ' Disables the fifth tab; the index counts from zero.
      TabControl1.Controls(4).Enabled = False

   End Sub

End Class
