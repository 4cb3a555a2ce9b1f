''' <summary>
''' 異動データ取込（帳票_Basis が所有画面の名前と色で判定する、データ取込の兄弟画面）です。
''' </summary>
''' <remarks>
''' 最初のコミットに無い画面で、ここでも画面は作らない（メニューから開かない）。帳票_Basis の判定が
''' コンパイルできるよう、型だけをデータ取込の基本フォームの上に置く。
''' </remarks>
Public Class ホスト連携_異動データ取込
    Inherits ValroVio.ホスト連携_データ取込Basis

End Class
