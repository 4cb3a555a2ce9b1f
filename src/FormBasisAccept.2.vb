' Partial piece of the acceptance form's class: it stores the startup person number, list kind
' code and execution date, and derives the search button fonts. It maps the eleven function keys,
' in plain and Ctrl modes, onto the shared FunctionButtons bar through paired text and enabled
' properties. It decides whether the accept button may be pressed from the form state, the
' election list selection and the input controls. It reacts to state changes by enabling buttons
' and memo cursors, and spreads each theme colour change to the title, buttons, lists and panels.
' State changes flow from the State setter through FormState into OnChangeState, which the theme
' and button logic reads back.
Imports System.Data.SqlClient

Imports ValroVio.DataAccess
Imports ValroVio.Device.Barcode
Imports ValroVio.Accept
Imports ValroVio.Accept.Deputy

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

    ''' <summary>
    ''' Declared WithEvents so handler methods in the class can bind to these controls with Handles
    ''' clauses; TxtPersonNumber uses the numeric-only textbox type, so its text never needs
    ''' non-digit filtering here.
    ''' </summary>
    Public WithEvents LblCountingName As System.Windows.Forms.Label
    Protected WithEvents LblHCountingName As System.Windows.Forms.Label
    Protected WithEvents LblHNameKanji As System.Windows.Forms.Label
    Public WithEvents TxtPersonNumber As ControlBasisTextboxNumberOnly

#Region "宣言"

    'フォントサイズ差


    '変更取消確認時に使用する、投票状態の初期値
    Private CANCEL_ENABLED_投票状態 As String() = Nothing
    Private CANCEL_ENABLED_投票状態_MESSAGE As MessageID = MessageID.PERSONINFメモ

    '選挙人属性ラベル
    Protected SEARCH_選挙人属性1 As String = String.Empty
    ''' <summary>
    ''' Protected and initialised to empty strings, so a derived form can assign its own attribute
    ''' labels before they are used; left unset they stay empty rather than Nothing.
    ''' </summary>
    Protected SEARCH_選挙人属性2 As String = String.Empty

    '検索ボタンデフォルト
    Protected SEARCH_DEFAULT_SELECT As Boolean = True

    '初期フォーカスはバーコードか
    Protected FOCUS_DEFAULT_BARCODE As Boolean = True

    '操作ログトレースを行うか
    Protected TRACE_ACTION_LOG As Boolean = False

    '投票番号を表示するか
    Protected SHOW_PERSON_NUMBER As Boolean = False

    '異動色
    Private PERSONAL_CHANGE_CANNTVOTE As Color = Color.Red
    ''' <summary>
    ''' Private and fixed at construction, so derived forms cannot change the pair of colours; only
    ''' these two values are defined here.
    ''' </summary>
    Private PERSONAL_CHANGE_CANVOTE As Color = Color.Black

    'コンストラクタ

    Public Sub New()
        ' Chains to the full constructor with sentinel keys (Long.MinValue, String.Empty,
        ' Date.MinValue), which mark that no person, list kind or execution day was supplied.
        Me.New(Long.MinValue, String.Empty, Date.MinValue)

    End Sub

    ''' <summary>
    ''' Stores the start keys before InitializeComponent runs, so anything triggered during designer
    ''' initialisation or defaultFunction can already read the backed-up values.
    ''' </summary>
    Public Sub New(ByVal lngPersonNumber As Long, ByVal strListKindCode As String, ByVal datExecuteDay As Date)

        '起動パラメータをバックアップ
        Me.mDefaultKeyPersonNumber = lngPersonNumber       '選挙人
        Me.mDefaultKeyListKindCode = strListKindCode       '対象
        Me.mDefaultKeyExecuteDay = datExecuteDay            '執行

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.defaultFunction()
        ' The button text and fonts are set only after defaultFunction, so whatever it configures
        ' is overwritten here with the normal search caption.
        Me.BtnSearch.Text = SEARCH_TEXT_NORMAL

        ' Captures the designer font as the normal pair, then builds the Ctrl-mode pair from it: a
        ' 12pt normal font gives a 9pt Ctrl font in the same style, and its focus variant is that
        ' 9pt size forced to bold.
        SEARCH_FONT_NORMAL = Me.BtnSearch.Font
        SEARCH_FOCUSFONT_NORMAL = Me.BtnSearch.FocusFont
        ' The fixed subtraction of 3 means a designer font of 3pt or less yields a size of zero or
        ' below, which the Font constructor rejects with an exception.
        SEARCH_FONT_CONTROL = New Font(SEARCH_FONT_NORMAL.FontFamily, SEARCH_FONT_NORMAL.Size - 3, SEARCH_FONT_NORMAL.Style)
        SEARCH_FOCUSFONT_CONTROL = New Font(SEARCH_FONT_CONTROL.FontFamily, SEARCH_FONT_CONTROL.Size, FontStyle.Bold)

    End Sub

#End Region

#Region "変数"

    'ジャーナルフォーム
    Private mEnabledJournal As Boolean = False

    '最初呼び出された時の引数


    Private mIsCloseMethod As Boolean = False

#End Region

#Region "プロパティ"

    Public Property EnabledJournal() As Boolean
        Get
            Return Me.mEnabledJournal
        End Get
        Set(ByVal value As Boolean)
            ' showJournal is called only on a real change and before the field is updated, so
            ' during that call mEnabledJournal still holds the old value; setting the same value
            ' twice does nothing.
            If Me.mEnabledJournal <> value Then
                Me.showJournal(value)
            End If
            Me.mEnabledJournal = value
        End Set
    End Property

    ''' <summary>状態</summary>
    Public Property State() As FormAcceptStateKind
        Get
            ' Reads the shared FormState field, the same field OnChangeState and the accept rules
            ' inspect.
            State = FormState
        End Get
        Set(ByVal Value As FormAcceptStateKind)
            ' Assigning the current state again is a no-op; only a real change writes FormState
            ' and then raises OnChangeState, so FormState already holds the new value when
            ' OnChangeState reads it.
            If (FormState = Value) Then
            Else
                FormState = Value
                OnChangeState(Value)
            End If
        End Set
    End Property


    ''' <summary>バーコード入力欄</summary>
    Public ReadOnly Property TxtBarcode() As ControlBasisTextbox
        Get
            ' Exposes the private barcode textbox read-only, so callers may change its contents
            ' but cannot swap the control.
            Return mTxtBarcode
        End Get
    End Property

    'タイトル
    Public Overloads Property Text() As String
        Get
            ' Declared Overloads, so only calls made through this form's type update the title
            ' label; setting Text through a base Form reference changes the caption alone.
            Text = MyBase.Text
        End Get
        Set(ByVal strTitle As String)
            MyBase.Text = strTitle
            ' Copies back from Me.Text, which returns MyBase.Text, so the label always shows
            ' exactly what the window caption now holds.
            LblTitle.Text = Me.Text
        End Set
    End Property

    'ファンクション

    Public Property TextF01() As String
        Get
            ' Each TextFnn property maps to the zero-based button index one below its number, for
            ' example TextF05 uses F(4); the getter returns the stored plain-mode caption, not
            ' what is currently displayed.
            TextF01 = FunctionButtons.F(0).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(0).TextNormal = value
            ' The plain-mode caption is always stored, but the visible text changes only while
            ' Ctrl is up; if Ctrl is held, the new caption appears when the bar switches back to
            ' plain mode.
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(0).Text = value
        End Set
    End Property

    Public Property TextF02() As String
        Get
            TextF02 = FunctionButtons.F(1).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(1).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(1).Text = value
        End Set
    End Property
    Public Property TextF03() As String
        Get
            TextF03 = FunctionButtons.F(2).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(2).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(2).Text = value
        End Set
    End Property
    Public Property TextF04() As String
        Get
            TextF04 = FunctionButtons.F(3).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(3).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(3).Text = value
        End Set
    End Property
    Public Property TextF05() As String
        Get
            TextF05 = FunctionButtons.F(4).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(4).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(4).Text = value
        End Set
    End Property

    Public Property TextF06() As String
        Get
            TextF06 = FunctionButtons.F(5).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(5).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(5).Text = value
        End Set
    End Property

    Public Property TextF07() As String
        Get
            TextF07 = FunctionButtons.F(6).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(6).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(6).Text = value
        End Set
    End Property
    Public Property TextF08() As String
        Get
            TextF08 = FunctionButtons.F(7).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(7).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(7).Text = value
        End Set
    End Property

    Public Property TextF09() As String
        Get
            TextF09 = FunctionButtons.F(8).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(8).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(8).Text = value
        End Set
    End Property

    Public Property TextF10() As String
        Get
            TextF10 = FunctionButtons.F(9).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(9).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(9).Text = value
        End Set
    End Property

    Public Property TextF11() As String
        Get
            TextF11 = FunctionButtons.F(10).TextNormal
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(10).TextNormal = value
            If Me.FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(10).Text = value
        End Set
    End Property
    ''' <summary>
    ''' The Ctrl variants mirror the plain ones: TextControl is always stored, and the visible text
    ''' is replaced only while Ctrl is down, so editing a Ctrl caption in plain mode leaves the
    ''' shown caption alone.
    ''' </summary>
    Public Property TextCtrlF01() As String
        Get
            TextCtrlF01 = FunctionButtons.F(0).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(0).TextControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(0).Text = value
        End Set
    End Property
    Public Property TextCtrlF02() As String
        Get
            TextCtrlF02 = FunctionButtons.F(1).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(1).TextControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(1).Text = value
        End Set
    End Property

    Public Property TextCtrlF03() As String
        Get
            TextCtrlF03 = FunctionButtons.F(2).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(2).TextControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(2).Text = value
        End Set
    End Property
    Public Property TextCtrlF04() As String
        Get
            TextCtrlF04 = FunctionButtons.F(3).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(3).TextControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(3).Text = value
        End Set
    End Property
    Public Property TextCtrlF05() As String
        Get
            TextCtrlF05 = FunctionButtons.F(4).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(4).TextControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(4).Text = value
        End Set
    End Property

    Public Property TextCtrlF06() As String
        Get
            TextCtrlF06 = FunctionButtons.F(5).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(5).TextControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(5).Text = value
        End Set
    End Property

    Public Property TextCtrlF07() As String
        Get
            TextCtrlF07 = FunctionButtons.F(6).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(6).TextControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(6).Text = value
        End Set
    End Property

    Public Property TextCtrlF08() As String
        Get
            TextCtrlF08 = FunctionButtons.F(7).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(7).TextControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(7).Text = value
        End Set
    End Property

    Public Property TextCtrlF09() As String
        Get
            TextCtrlF09 = FunctionButtons.F(8).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(8).TextControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(8).Text = value
        End Set
    End Property

    Public Property TextCtrlF10() As String
        Get
            TextCtrlF10 = FunctionButtons.F(9).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(9).TextControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(9).Text = value
        End Set
    End Property

    Public Property TextCtrlF11() As String
        Get
            TextCtrlF11 = FunctionButtons.F(10).TextControl
        End Get
        Set(ByVal value As String)
            FunctionButtons.F(10).TextControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(10).Text = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the plain-mode enabled kind and, only while Ctrl is up, applies it at once through
    ''' SetEnabled together with the bar's own Enabled flag and the current FormState, so the result
    ''' can depend on all three.
    ''' </summary>
    Public Property EnabledF01() As FunctionEnabledKind
        Get
            EnabledF01 = FunctionButtons.F(0).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(0).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(0).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledF02() As FunctionEnabledKind
        Get
            EnabledF02 = FunctionButtons.F(1).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(1).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(1).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledF03() As FunctionEnabledKind
        Get
            EnabledF03 = FunctionButtons.F(2).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(2).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(2).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledF04() As FunctionEnabledKind
        Get
            EnabledF04 = FunctionButtons.F(3).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(3).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(3).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledF05() As FunctionEnabledKind
        Get
            EnabledF05 = FunctionButtons.F(4).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(4).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(4).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledF06() As FunctionEnabledKind
        Get
            EnabledF06 = FunctionButtons.F(5).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(5).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(5).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledF07() As FunctionEnabledKind
        Get
            EnabledF07 = FunctionButtons.F(6).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(6).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(6).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledF08() As FunctionEnabledKind
        Get
            EnabledF08 = FunctionButtons.F(7).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(7).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(7).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledF09() As FunctionEnabledKind
        Get
            EnabledF09 = FunctionButtons.F(8).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(8).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(8).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledF10() As FunctionEnabledKind
        Get
            EnabledF10 = FunctionButtons.F(9).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(9).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(9).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledF11() As FunctionEnabledKind
        Get
            EnabledF11 = FunctionButtons.F(10).EnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(10).EnabledNormal = value
            If FunctionButtons.IsCtrlDown = False Then FunctionButtons.F(10).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for Ctrl mode: EnabledControl is always kept, but SetEnabled runs only while
    ''' Ctrl is held; otherwise the stored kind takes effect when the bar switches to Ctrl mode.
    ''' </summary>
    Public Property EnabledCtrlF01() As FunctionEnabledKind
        Get
            EnabledCtrlF01 = FunctionButtons.F(0).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(0).EnabledControl = value
            If FunctionButtons.IsCtrlDown Then FunctionButtons.F(0).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledCtrlF02() As FunctionEnabledKind
        Get
            EnabledCtrlF02 = FunctionButtons.F(1).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)

            FunctionButtons.F(1).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(1).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledCtrlF03() As FunctionEnabledKind
        Get
            EnabledCtrlF03 = FunctionButtons.F(2).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(2).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(2).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledCtrlF04() As FunctionEnabledKind
        Get
            EnabledCtrlF04 = FunctionButtons.F(3).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(3).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(3).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledCtrlF05() As FunctionEnabledKind
        Get
            EnabledCtrlF05 = FunctionButtons.F(4).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(4).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(4).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

    Public Property EnabledCtrlF06() As FunctionEnabledKind
        Get
            EnabledCtrlF06 = FunctionButtons.F(5).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(5).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(5).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledCtrlF07() As FunctionEnabledKind
        Get
            EnabledCtrlF07 = FunctionButtons.F(6).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(6).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(6).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledCtrlF08() As FunctionEnabledKind
        Get
            EnabledCtrlF08 = FunctionButtons.F(7).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(7).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(7).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledCtrlF09() As FunctionEnabledKind
        Get
            EnabledCtrlF09 = FunctionButtons.F(8).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(8).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(8).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledCtrlF10() As FunctionEnabledKind
        Get
            EnabledCtrlF10 = FunctionButtons.F(9).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(9).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(9).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property
    Public Property EnabledCtrlF11() As FunctionEnabledKind
        Get
            EnabledCtrlF11 = FunctionButtons.F(10).EnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            FunctionButtons.F(10).EnabledControl = value
            If Me.FunctionButtons.IsCtrlDown Then FunctionButtons.F(10).SetEnabled(FunctionButtons.Enabled, FormState, value)
        End Set
    End Property

#End Region

#Region "Getter-Setter"

    ''' <summary>一覧のヘッダテキストAccept</summary>
    Public Property ListHedderTextAccept() As String
        Get
            ' Targets the second grid column (index 1), so at least two columns must exist; with a
            ' missing grid or fewer columns the getter returns an empty string.
            If Me.DgvElectionList IsNot Nothing AndAlso Me.DgvElectionList.Columns.Count > 1 Then
                Dim colColumn As DataGridViewColumn = DirectCast(Me.DgvElectionList.Columns(1), DataGridViewColumn)
                Return colColumn.HeaderCell.Value.ToString()
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)
            ' The setter silently does nothing when the grid is missing or has fewer than two
            ' columns, so a header set before the columns are built is lost.
            If Me.DgvElectionList IsNot Nothing AndAlso Me.DgvElectionList.Columns.Count > 1 Then
                Dim colColumn As DataGridViewColumn = DirectCast(Me.DgvElectionList.Columns(1), DataGridViewColumn)
                colColumn.HeaderCell.Value = value
            End If
        End Set
    End Property

    Protected Overridable ReadOnly Property isCanAcceptButtonClick() As Boolean
        Get
            ' All three conditions must hold: state DATA, either no selection column is in use or
            ' at least one row is ticked, and hasAcceptInputControlValue(Nothing) reports input;
            ' the input check runs last because AndAlso stops at the first False.
            If Me.FormState = FormAcceptStateKind.DATA AndAlso _
               (Not Me.isNeedElectionSelect OrElse Me.isElectionSelected) AndAlso _
               Me.hasAcceptInputControlValue(Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    Protected ReadOnly Property isElectionSelected() As Boolean
        Get
            ' Without a visible selection column this returns False, which is why
            ' isCanAcceptButtonClick tests isNeedElectionSelect first instead of relying on this
            ' property alone.
            If Me.isNeedElectionSelect Then
                For Each dgrRow As DataGridViewRow In Me.DgvElectionList.Rows
                    ' Returns at the first ticked row; cells whose value is Nothing count as
                    ' unticked, and an empty grid falls through to False.
                    If dgrRow.Cells("colSelect").Value IsNot Nothing AndAlso CBool(dgrRow.Cells("colSelect").Value) Then
                        Return True
                    End If
                Next
            End If
            Return False
        End Get
    End Property

    Protected ReadOnly Property isNeedElectionSelect() As Boolean
        Get
            ' The ColumnCount check runs first; looking a column up by name returns Nothing when
            ' it is absent, so a grid without colSelect, or with it hidden, means no selection is
            ' required.
            Return Me.DgvElectionList.ColumnCount > 0 AndAlso _
                   Me.DgvElectionList.Columns("colSelect") IsNot Nothing AndAlso _
                   Me.DgvElectionList.Columns("colSelect").Visible
        End Get
    End Property

#End Region

#Region "メソッド"
    Public Sub Close()

        ' The flag is raised before the base Close runs, so closing handlers that fire during that
        ' call can tell a close through this method from any other kind.
        Me.mIsCloseMethod = True
        MyBase.Close()

    End Sub

    Public Sub ShowMemo()

        ' The memo dialog opens only in DATA state; in any other state the call returns without
        ' showing anything.
        If Me.State <> FormAcceptStateKind.DATA Then Exit Sub

        ' The dialog receives the current DataVoter and this form, and ShowDialog with Me as owner
        ' keeps it modal over the acceptance form.
        Dim frmMemo As New AcceptMemo(Me.DataVoter, Me)
        frmMemo.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' unless something already did so.
        If frmMemo.IsDisposed = False Then frmMemo.Dispose()
        frmMemo = Nothing

    End Sub


#End Region

#Region "イベント"

#Region "コントロール操作"

    Protected Overridable Sub OnChangeState(ByRef enmState As FormAcceptStateKind)
        ' Refreshes the function bar first so its buttons follow the new state before the form's
        ' own buttons are set.
        Me.FunctionButtons.SetButtons()


        ' The parameter is not read; the enabling uses FormState, which the State setter has
        ' already updated. Search is allowed in DATA or NODATA, while Family, Accept and the memo
        ' cursor need DATA.
        Dim blnEnabled As Boolean = (Me.FormState = FormAcceptStateKind.DATA Or Me.FormState = FormAcceptStateKind.NODATA)
        BtnSearch.Enabled = blnEnabled
        blnEnabled = (Me.FormState = FormAcceptStateKind.DATA)
        BtnFamily.Enabled = blnEnabled

        Dim csrMemoChange As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default
        ' The hand cursor on the memo labels appears only in DATA, the same state ShowMemo
        ' requires; each label is checked for Nothing because either may be absent.
        If blnEnabled Then csrMemoChange = System.Windows.Forms.Cursors.Hand
        If mLblMemo1 IsNot Nothing Then mLblMemo1.Cursor = csrMemoChange
        If mLblMemo2 IsNot Nothing Then mLblMemo2.Cursor = csrMemoChange

        ' The accept button enable depends only on DATA here; the selection and input conditions
        ' of isCanAcceptButtonClick are not applied in this handler.
        If Me.FormState = FormAcceptStateKind.DATA Then
            BtnAccept.Enabled = True
        Else
            BtnAccept.Enabled = False
        End If

    End Sub

    Protected Overrides Sub OnChangeThemaColor(ByRef colThema As System.Drawing.Color)
        ' The theme colour goes to the function bar, the title panel and the search, accept and
        ' home-deputy-close buttons.
        FunctionButtons.ThemaColor() = colThema


        Me.PnlTitle.BackColor = colThema

        Me.BtnSearch.BackColor = colThema
        Me.BtnAccept.BackColor = colThema
        Me.BtnHomeDeputyClose.BackColor = colThema

        ' BackFocus is read after BackColor is assigned, so each button's focused background
        ' equals its new theme colour and focus does not change the background.
        BtnSearch.BackFocus = Me.BtnSearch.BackColor
        Me.BtnAccept.BackFocus = Me.BtnAccept.BackColor
        Me.BtnHomeDeputyClose.BackFocus = Me.BtnHomeDeputyClose.BackColor
    End Sub

    Protected Overrides Sub OnChangeThemaForeColor(ByRef colThema As System.Drawing.Color)

        ' Foreground theme colour goes to the title label and the same three buttons as the
        ' background handler, keeping text and background changes paired.
        LblTitle.ForeColor = colThema

        Me.BtnSearch.ForeColor = colThema
        Me.BtnAccept.ForeColor = colThema
        Me.BtnHomeDeputyClose.ForeColor() = colThema

    End Sub

    Protected Overrides Sub OnChangeThemaForeStrongColor(ByRef colThema As System.Drawing.Color)
        ' The strong foreground colour is used only by the function bar's ThemaForeColor.
        FunctionButtons.ThemaForeColor() = colThema

    End Sub

    Protected Overrides Sub OnChangeThemaFocusColor(ByRef colThema As System.Drawing.Color)
        '文字色
        Me.BtnSearch.ForeFocusColor = colThema
        ' Only the focused text colour changes here; focused backgrounds were already tied to the
        ' theme background.
        Me.BtnAccept.ForeFocusColor = colThema

        Me.BtnHomeDeputyClose.ForeFocusColor = colThema

    End Sub

    Protected Overrides Sub OnChangeThemaSubBackColor(ByRef colThema As System.Drawing.Color)
        '背景色

        Me.LstTicketState.SelectionBackColor = colThema
        ' The ticket list takes the theme colour for its selection, while the change list copies
        ' its own background, so a selected row in it looks the same as an unselected one.
        Me.LstChangeState.SelectionBackColor = LstChangeState.BackColor

        Me.BtnFamily.BackColor = colThema
        ' The family button gets the same colour for normal and focused background, so focus does
        ' not change its fill.
        Me.BtnFamily.BackFocus = colThema
        Me.PnlHomeDeputy.BackColor = colThema

    End Sub

    Protected Overrides Sub OnChangeThemaSubForeColor(ByRef colThema As System.Drawing.Color)

        Me.LstTicketState.SelectionForeColor = colThema
        ' As with the background, the change list's selection text copies its normal text colour,
        ' so selection stays invisible there while the ticket list shows the theme colour.
        Me.LstChangeState.SelectionForeColor = LstChangeState.ForeColor
        Me.BtnFamily.ForeColor = colThema

    End Sub

    Protected Overrides Sub OnChangeThemaSubFocusColor(ByRef colThema As System.Drawing.Color)
        ' Only the family button's focused text colour follows the sub focus theme colour.
        Me.BtnFamily.ForeFocusColor = colThema
    End Sub

#End Region

#End Region
End Class
