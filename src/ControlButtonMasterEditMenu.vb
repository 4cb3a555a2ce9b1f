''' <summary>
''' マスタ登録_多目的のメニューボタン(編集対象のマスタの情報を持つ)
''' </summary>
''' <remarks>
''' 表示文字列は「【項目番号】 項目名」とする(例:ItemCode 101、ItemName "投票方法" →「【1－01】 投票方法」)。
''' 並べ替え(IComparable)は項目番号の順とする。
''' </remarks>
Public Class ControlButtonMasterEditMenu
    Inherits ControlBasisButton
    Implements IComparable

    Private mSqlMasterID As String = String.Empty
    Private mSqlMasterName As String = String.Empty
    Private mSqlOrderField As String = String.Empty
    Private mItemName As String = String.Empty
    ''' <summary>
    ''' With the default 0, the button text shows "【0－00】".
    ''' </summary>
    Private mItemCode As Integer = 0
    Private mDefaultEnabled As Boolean = False

    ''' <summary>マスタのID(目次マスタの c_key、管理マスタの CodeS)</summary>
    Public Property SqlMasterID() As String
        Get
            Return mSqlMasterID
        End Get
        Set(ByVal value As String)
            mSqlMasterID = value
        End Set
    End Property

    ''' <summary>マスタのテーブル(ビュー)名</summary>
    Public Property SqlMasterName() As String
        Get
            Return mSqlMasterName
        End Get
        Set(ByVal value As String)
            mSqlMasterName = value
        End Set
    End Property

    ''' <summary>マスタの並び順の項目名</summary>
    Public Property SqlOrderField() As String
        Get
            Return mSqlOrderField
        End Get
        Set(ByVal value As String)
            mSqlOrderField = value
        End Set
    End Property

    ''' <summary>項目名(表示文字列に反映する)</summary>
    Public Property ItemName() As String
        Get
            Return mItemName
        End Get
        Set(ByVal value As String)
            mItemName = value
            ' The text is rebuilt on every set of ItemName or ItemCode, so the order in which the
            ' two are set does not change the result.
            updateText()
        End Set
    End Property

    ''' <summary>項目番号(上位の桁が区分、下2桁が番号。例:101 →「1－01」)</summary>
    Public Property ItemCode() As Integer
        Get
            Return mItemCode
        End Get
        Set(ByVal value As Integer)
            mItemCode = value
            updateText()
        End Set
    End Property

    ''' <summary>項目番号の表示文字列(例:「1－01」)</summary>
    Public ReadOnly Property ItemCodeText() As String
        Get
            ' Integer division and Mod split the code into two parts, for example 1203 into 12 and
            ' 3, giving "12－03".
            Return (mItemCode \ 100).ToString() & "－" & (mItemCode Mod 100).ToString("00")
        End Get
    End Property

    ''' <summary>管理者以外の利用者が既定で使用可能か</summary>
    Public Property DefaultEnabled() As Boolean
        Get
            Return mDefaultEnabled
        End Get
        Set(ByVal value As Boolean)
            mDefaultEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' 項目番号の順に比較する
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim other As ControlButtonMasterEditMenu = TryCast(obj, ControlButtonMasterEditMenu)
        ' Returning 1 puts Nothing and objects of other types before this button in a sort.
        If other Is Nothing Then Return 1
        ' Buttons with equal item numbers compare as 0, so their relative order depends on the
        ' sort used.
        Return mItemCode.CompareTo(other.ItemCode)
    End Function

    Private Sub updateText()
        Me.Text = "【" & Me.ItemCodeText & "】 " & mItemName
    End Sub

End Class
