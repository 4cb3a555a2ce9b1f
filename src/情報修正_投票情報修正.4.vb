' Holds the designer-generated controls, display constants and search-key state of a correction
' form built on ValroVio.情報修正_Basis, and releases the form's component container when it is
' disposed. Search keys are kept in two ways: plain values for the person, list kind, execution
' day and election, and references to the text boxes that carry the remaining keys.
Option Strict Off
Option Explicit On

Imports ValroVio.Common
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports ValroVio.CollectionUtil
Imports System.Drawing


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 情報修正_投票情報修正
    Inherits ValroVio.情報修正_Basis

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit dispose and only when a container was
        ' actually created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, after the container cleanup, so the base form always gets its own
        ' disposal.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PnlElectionList As ValroVio.CustomPanel
    Friend WithEvents LblExeDayIDPicture As System.Windows.Forms.Label
    Friend WithEvents LblSexCodePicture As System.Windows.Forms.Label
    Friend WithEvents LblLineNumPicture As System.Windows.Forms.Label
    Friend WithEvents LblPageNumPicture As System.Windows.Forms.Label
    Friend WithEvents LblPollsCodePicture As System.Windows.Forms.Label
    Friend WithEvents LblBookNumPicture As System.Windows.Forms.Label
    Friend WithEvents TxtBirthday As ValroVio.ControlBasisTextboxDate
    Friend WithEvents TxtNameKana As ValroVio.ControlBasisTextbox
    Friend WithEvents colSelect As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEnabled As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colElection As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmbCopy As ValroVio.ControlBasisCombobox
    Friend WithEvents PnlCopy As ValroVio.CustomPanel
    Friend WithEvents LblCopy As System.Windows.Forms.Label

#Region "定数宣言"
    Private Const RETURN_BUTTON_TEXT_FIX As String = "戻る"
    Private Const RETURN_BUTTON_TEXT_SEARCH As String = "閉じる"

    ''' <summary>
    ''' The numeric codes pair with the display names by their M and F suffixes.
    ''' </summary>
    Private Const SEX_CODE_M As Integer = 1
    Private Const SEX_CODE_F As Integer = 2
    Private Const SEX_NAME_M As String = "男"
    Private Const SEX_NAME_F As String = "女"

    ''' <summary>
    ''' These two are ordinary fields rather than constants, so until they are assigned the color is
    ''' Color.Empty and the width is 0.
    ''' </summary>
    Private PERSONAL_BORDER_COLOR As Color '罫線の色
    Private PERSONAL_BORDER_WIDTH As Integer '罫線の太さ

    ''' <summary>表示用の執行日フォーマット．入力ができないときのラベル表示用．</summary>
    Private Const SELECT_FORMAT As String = "gyy/MM/dd執行"

    ''' <summary>表示用の執行日フォーマット（元号）．入力ができないときのラベル表示用．</summary>
    Private Const SELECT_FORMAT_ERA As EraNameTextKind = EraNameTextKind.ONE_CHAR

    ''' <summary>表示用の確定日時フォーマット．入力ができないときのラベル表示用．</summary>
    Private Const SETTLED_FORMAT As String = "gy年M月d日 HH:mm:ss.fff"

    ''' <summary>表示用の確定日時フォーマット（元号）．入力ができないときのラベル表示用．</summary>
    Private Const SETTLED_FORMAT_ERA As EraNameTextKind = EraNameTextKind.NORMAL

#End Region

#Region "変数宣言"


#Region "検索検索条件格納用変数"
    ''' <summary>
    ''' Value-type keys start at their defaults: 0 for the number and ID, Nothing for the code, and
    ''' Date.MinValue for the day.
    ''' </summary>
    Private mKeyPersonNumber As Long '個人管理番号
    Private mKeyListKindCode As String '名簿種別コード
    Private mKeyExecuteDay As Date '執行日
    Private mKeyElectionID As Integer '選挙ID

    ''' <summary>
    ''' These fields hold control references rather than copied values, so reading them gives
    ''' whatever the referenced box currently contains.
    ''' </summary>
    Private mKeyPollsCode As ControlBasisTextbox '投票区コード
    Private mKeyBookNum As ControlBasisTextbox '帳簿番号
    Private mKeyPageNum As ControlBasisTextbox '頁番号
    Private mKeyLineNum As ControlBasisTextbox '行番号
    Private mKeySexCode As ControlBasisTextbox '性別コード
    Private mKeyExeDayID As ControlBasisTextbox '執行日ID
    Private mKeyBarCode As ControlBasisTextbox 'チェックコード
    Private mKeyNameKana As ControlBasisTextbox '氏名（フリガナ）
    Private mKeyBirthday As ControlBasisTextboxDate '生年月日

#End Region

#Region "抽出ラベル"

#End Region

    Private mExeDateIDMaster As DataTable '執行日IDマスタ

    ''' <summary>
    ''' Starts as DialogResult.None until something assigns a result.
    ''' </summary>
    Private mUpdated As DialogResult
    Private mIsPersonFix As Boolean

#End Region

#Region "プロパティ"
    ''' <summary>
    ''' 入力情報として使用する有権者情報
    ''' </summary>
    Public VoteInfo As DataRow
    ''' <summary>
    ''' 選挙区マスタ
    ''' </summary>
    Public MstConstituency As Constituency

#End Region

#Region "投票人名簿入力項目変更"
#End Region
End Class
