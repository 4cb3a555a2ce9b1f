' Declares the designer-side partial of an acceptance form built on FormBasisAcceptBase. It
' exposes public key fields that a caller sets before showing the form: a person number, a list
' kind code and an execute day. It also holds fixed layout size, search-button text, data tables
' and per-voter state fields, plus the grid columns and status-bar controls. Dispose releases the
' designer container first and then always defers to the base class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

#Region "宣言"

    ''' <summary>
    ''' 送付票種類で「代理記載」
    ''' </summary>
    Public Const VOTE_WAY_DEPUTY_CODE As String = "3"

    ''' <summary>
    ''' 登録（二重立候補等で起動されている場合・り患等で連続時にキーを作っている）
    ''' </summary>
    ''' <remarks></remarks>
    Public KeyPersonNumber As Long

    ''' <summary>
    ''' 登録種類コード（二重立候補等で起動されている場合）
    ''' </summary>
    Public KeyListKindCode As String

    ''' <summary>
    ''' 選挙執行日（二重立候補等で起動されている場合・り患等で連続時にキーを作っている）
    ''' </summary>
    Public KeyExecuteDay As Date


    ''' <summary>
    ''' 投票記録結果の記番号を記憶
    ''' </summary>
    Public AcceptElectionID As ArrayList
    ''' <summary>
    ''' Both arrays are declared without a size, so they stay Nothing until something assigns them;
    ''' callers must allocate them before indexing.
    ''' </summary>
    Public WitnessName() As String
    Public DeputyName() As String
    ''' <summary>
    ''' Left unassigned, both codes are Nothing rather than an empty string, so a comparison such as
    ''' one against VOTE_WAY_DEPUTY_CODE fails until a value is set.
    ''' </summary>
    Public DeputyCode As String
    Public RejectCode As String

#Region "定数"

#Region " 機能表示系 "

    ''' <summary>
    ''' 現在の検索条件のSQL WHEREが必要な機能を有効にする場合は true
    ''' </summary>
    Private Const IS_CURRENT_SEARCH_COND As Boolean = True

    ''' <summary>
    ''' 未来異動を可能にする場合は true
    ''' </summary>
    Private Const IS_CAN_FUTURE_MOVE As Boolean = True

    ''' <summary>
    ''' 当日異動を繰り上げ異動にする場合は true
    ''' </summary>
    Private Const IS_CAN_ACC_TODAY_MOVE As Boolean = True

    ''' <summary>
    ''' 不在仮登録を可能にする場合は true
    ''' </summary>
    Private Const IS_CAN_AB_TEMP As Boolean = True

#End Region

#Region " 画面系 定数 "

    '基本画面のサイズを固定
    Private Const CLIANT_WIDTH As Integer = 900
    Private Const CLIANT_HEIGHT As Integer = 650

#End Region

#Region " ファンクション 定数 "

    '検索ボタンのテキスト
    Private Const FUNCTION_TEXT_F12 As String = "終了"
    ''' <summary>
    ''' The search button shows one of these two captions, and each caption has a matching pair of
    ''' fonts just below.
    ''' </summary>
    Private Const SEARCH_TEXT_NORMAL As String = "検索"
    Private Const SEARCH_TEXT_CONTROL As String = "再検索"

#Region " 検索ボタン 切り替えフォント "

    ''' <summary>
    ''' These fonts are ordinary instance fields despite their constant-style names, so each is
    ''' Nothing until assigned and can differ per form instance.
    ''' </summary>
    Private SEARCH_FONT_NORMAL As Font
    Private SEARCH_FONT_CONTROL As Font
    Private SEARCH_FOCUSFONT_NORMAL As Font
    Private SEARCH_FOCUSFONT_CONTROL As Font

#End Region

#End Region

#Region " スレッド処理系 定数 "

    Private Const PRINT_SLEEP As Integer = 1000

#End Region

#End Region

#Region "変数"

    ''' <summary>
    ''' アクティブレコード
    ''' </summary>
    ''' <remarks></remarks>
    Protected DataVoter As DataRow

    Protected DataChanges As DataTable

    Protected DataTicket As DataTable

    ''' <summary>
    ''' 選挙人異動情報
    ''' </summary>
    ''' <remarks></remarks>
    Protected DataVoteInfo As DataTable

    ''' <summary>
    ''' Starts at 0, the Long default, when no family code has been loaded.
    ''' </summary>
    Protected DataFamilyCode As Long
    ''' <summary>
    ''' These untyped ArrayLists are not created here; each is Nothing until assigned, and items
    ''' read from them need a cast back to their stored type.
    ''' </summary>
    Protected ElectionInfo As ArrayList
    Protected ElectionVoteState As ArrayList
    Protected ElectionPeriod As ArrayList
    Protected ElectionKind As ArrayList

    Protected ElectionNowEnabled As ArrayList

#Region " 検索 KEY "

#End Region

#Region " システム設定系 "

#End Region

#Region " 異動届 "

    ''' <summary>
    ''' 異動届検索で，検索後選択不能状態からの復帰先
    ''' </summary>
    Protected CtlPreAcceptFocus As Control

    ''' <summary>
    ''' 受理日
    ''' </summary>
    Protected TxtAcceptCheckDay As ControlBasisTextboxDate

    ''' <summary>
    ''' 実行後フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Protected IsAccept As Boolean

    ''' <summary>
    ''' 連続した一件検索
    ''' </summary>
    Protected IsSearchAgain As Boolean

#End Region

#Region " 制御文字色 "

#End Region

#Region " 内部変数 "

    ''' <summary>
    ''' When never assigned, these defaults hold 0, Nothing and Date.MinValue, the same initial
    ''' values as the public Key fields they sit beside.
    ''' </summary>
    Private mDefaultKeyPersonNumber As Long
    Private mDefaultKeyListKindCode As String
    Private mDefaultKeyExecuteDay As Date
    Private mFormJournal As Journal
    Private mTxtBarcode As ControlBasisTextbox
    Private mTxtListNumberEnd As ControlBasisTextbox
    Private mLblMemo1 As Label
    Private mLblMemo2 As Label
    Private mAcceptButtonKeyCount As Integer
    Private mAcceptButtonKeyTime As Date
    Private mCurrentSearchCondSqlWhere As String
    Private mCurrentSearchCondSqlOrder As String
    Private mCanBefore As Boolean
    Private mCanAbsence As Boolean
    Private mCanBefAgeBefore As Boolean
    Private mCanAftAgeAbsent As Boolean
    Private mForMnthErsn As Boolean
    Private mEndDate As Integer
    Private mMoveDate_Abroad As Integer
    Private mMoveDate_OutPref As Integer
    Private mMoveDate_InPref As Integer
    Private mVoterChangeErase As ChangeCodeKind00
    Private mVoterRestor As Integer
    Private mVoterPeriod() As Integer
    Private mVoterPeriodKind() As FormBasisAcceptBase.PeriodKind
    Private mSavedLocalVoterInfo As Boolean
    Private mChangePrintLabelEnable As Boolean
    Private mVoterExecuteDay As Integer
    Private mHaveNewAddress As Boolean
    Private mHaveCanAccept As Boolean

#End Region

#End Region


#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is Nothing when the designer created no container-owned
        ' components, so the guard avoids a null call. When disposing is False the call comes from
        ' finalization, and managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both branches, so the base class can release its own resources
        ' whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the rest of the class attach to these grid columns.
    ''' </summary>
    Friend WithEvents colDeliveryDay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPlace As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colElectionGrounds As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colElectionWay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWitness1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWitness2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDeputy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDeputyName1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDeputyName2 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The state-bar label and its tooltip are paired, so the tooltip can show text on that label.
    ''' </summary>
    Friend WithEvents LblStateBar As System.Windows.Forms.Label
    Friend WithEvents TipStateBar As System.Windows.Forms.ToolTip

End Class
