' Supplies designer-style disposal and the constants and fields of a form derived from
' ValroVio.FormBasis. Dispose releases the components container before handing off to the base
' class. The fields hold dialog state, an execution date, master tables, and the public ResultCode
' and ResultName, which outside code can read.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 施設一覧
    Inherits ValroVio.FormBasis

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no designer components exist, and disposing is False on
        ' the finalizer path, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on both paths, and only after the container is released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数"
    Private Const CODE_受付区分_不在施設 As String = "12"         ' 受付区分：不在施設
    Private Const CODE_施設区分_国外団体 As String = "9"          ' 施設区分：国外団体

#End Region

#Region "インスタンス変数宣言"
    Private mEnabled As Boolean                          ' 有効フラグ
    Private mResult As DialogResult                      ' ダイアログの返り値
    Private mTarget As 施設一覧.TargetKind               ' TargetKind
    Private mExeDay As Date                              ' 実行日付
    Private mf_All As Boolean                            ' 全員を表示か？
    Public ResultCode As String                          ' 選択された施設番号
    Public ResultName As String                          ' 選択された施設名
    Private mMstHome As DataTable                        ' MstHome
    ''' <summary>
    ''' Table IDs are two-digit strings, so as text "07" and "7" would not match.
    ''' </summary>
    Private Const CID_MST_HOME_CLS As String = "07"   ' MST_HOME_CLS 施設区分マスタ
    Private Const CID_MST_HOME As String = "08"       ' MST_HOME 施設マスタ
    Private Const CID_MST_HOME_DEV As String = "16"   ' MST_HOME_DEV ホーム区分マスタ

    Private Const HONORIFIC_SAMA As String = "様"                  '敬称リテラル：様
    Private Const HONORIFIC_DONO As String = "殿"                  '敬称リテラル：殿
    Private Const HONORIFIC_ONCHU As String = "御中"               '敬称リテラル：御中
    ''' <summary>
    ''' Each code pairs with the literal above it, so code 1 means 殿 and 2 means 御中.
    ''' </summary>
    Private Const HONORIFIC_SAMA_CD As Integer = 0                 '敬称区分コード：様
    Private Const HONORIFIC_DONO_CD As Integer = 1                 '敬称区分コード：殿
    Private Const HONORIFIC_ONCHU_CD As Integer = 2                '敬称区分コード：御中

    Private mIsEdit As Boolean                  '編集中か？
    Private mSav_districtCode As String         '選択地区（データベース更新処理のためのデータベースアクセス用）
    Private mHonorificMaster As DataTable       '敬称マスタ
#End Region

End Class
