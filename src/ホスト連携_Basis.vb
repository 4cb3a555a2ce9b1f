''' <summary>
''' ホスト連携画面（ホスト転送）の基本フォームです。
''' </summary>
''' <remarks>
''' 画面の設定一覧（項目を編集するグリッド）のセルへのアクセスを提供する。
''' </remarks>
Public Class ホスト連携_Basis
    Inherits FormBasisContents

    ''' <summary>タブの先頭ページ（基本設定）</summary>
    Protected Const PAGE_0 As Integer = 0
    ''' <summary>設定一覧の先頭列</summary>
    Protected Const COL_0 As Integer = 0
    ''' <summary>設定一覧の５列目</summary>
    Protected Const COL_4 As Integer = 4
    ''' <summary>設定一覧のチェック状態の値</summary>
    Protected Const CHECKED As Boolean = True

    ''' <summary>
    ''' 設定一覧のセルです。
    ''' </summary>
    ''' <param name="intCol">列インデックス</param>
    ''' <param name="intRow">行インデックス</param>
    ''' <value>セルに設定する値</value>
    ''' <returns>セル（DataGridViewCell）</returns>
    ''' <remarks>設定一覧は画面の最初の DataGridView とする。</remarks>
    Protected Property Item(ByVal intCol As Integer, ByVal intRow As Integer) As Object
        Get
            Return 設定一覧(Me).Item(intCol, intRow)
        End Get
        Set(ByVal value As Object)
            設定一覧(Me).Item(intCol, intRow).Value = value
        End Set
    End Property

    ''' <summary>
    ''' 画面の設定一覧（最初に見つかった DataGridView）を取得します。
    ''' </summary>
    Private Function 設定一覧(ByVal ctlParent As Control) As DataGridView
        For Each ctl As Control In ctlParent.Controls
            If TypeOf ctl Is DataGridView Then
                Return DirectCast(ctl, DataGridView)
            End If
            Dim dgv As DataGridView = 設定一覧(ctl)
            If dgv IsNot Nothing Then
                Return dgv
            End If
        Next
        Return Nothing
    End Function

End Class
