' Holds the designer-managed part of the host-transfer form: disposal of its component container
' plus private state for that form. The state covers the selected execution date, per-election ID,
' kind and date arrays, a text-file builder, a database object, an SQL string, a saved column
' index, and fixed labels and suffix strings, all private to this class.
Imports System.ComponentModel
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Partial Class ホスト連携_ホスト転送
    Inherits ホスト連携_Basis

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed components are left
        ' alone. The Nothing check covers a form whose designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form always gets to release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "変数宣言"

#Region " 抽出中止フラグ "

#End Region

#Region " 選択中の名簿属性 "

#End Region

#Region " 執行日 "

    Private mdat執行日 As DateTime '選択されている日付
    Private mdat３ヶ月前 As DateTime
    Private mstr選挙ID() As String
    Private mint選挙区分() As ElectionWorkKind
    Private mstr執行日() As String

#End Region

#Region "転送項目制御バッファ"

    Private mobj転送ファイル As Cテキスト作成

#End Region

#Region " データ事前取得用変数"

#End Region

#Region "抽出対象投票状態"

#Region "プログレスバー更新件数"

#End Region

#End Region

#Region "付帯項目自由設定用変数"

#End Region

#Region "転送抽出実行時刻"
    Private mdat抽出実行日 As Date
#End Region

#Region "設定変更フラグ"
#End Region

#Region "SQL文センテンス"

    Private MySql As String

#End Region

#Region " データベースアクセス用オブジェクト "

    Private mobjAdoDB As CDB

#End Region

#Region "選択行の色設定オリジナル値保持バッファ"

#End Region

    Private mobjホスト転送管理 As Cホスト転送管理

    Private mint名簿区分 As ElectionListKind

#Region "レイアウトインデックス"

#End Region

#Region "カラムインデックス"

    Private mintColumnIndexSave As Integer

#End Region

#Region "オートコンプリート用定数"
    Private Const mstr転送項目_資格NEC As String = "【資格（NEC）】"
    Private Const mstr転送項目_投票処理区分NEC As String = "【投票処理区分（NEC）】"
    Private Const mstr転送項目_投票状態別日付 As String = "【投票状態別日付】"
    Private Const mstr転送項目_抄本区分AGS As String = "【抄本区分（AGS）】"

#End Region

#Region "付加文字設定"

    Private Const mstr付加文字_投票処理区分 As String = "_TSK_"
    Private Const mstr付加文字_投票状態別日付 As String = "_TJD_"

#End Region

#Region "固定文字設定"

    Private Const mstr全選挙抽出 As String = "all"

#End Region

#Region "変換区分追加文字設定"

#End Region

#End Region

End Class
