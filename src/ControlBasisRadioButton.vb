''' <summary>
''' 基本ラジオボタン(選択状態・フォーカス状態ごとの色とフォント、Enter/Tabキーによるフォーカス移動、必須入力)
''' </summary>
Public Class ControlBasisRadioButton
    Inherits RadioButton
    Implements IControlBasis
    Implements IControlInputBasis

    ''' <summary>
    ''' Used when the button is focused but not checked; the four Checked... fields cover the
    ''' checked cases.
    ''' </summary>
    Private mBackFocus As Color = Color.Empty
    Private mForeFocusColor As Color = Color.Empty
    Private mFocusFont As Font = Nothing
    ''' <summary>
    ''' Used while checked and not focused; each of the four checked/focused combinations has its
    ''' own color and font fields.
    ''' </summary>
    Private mCheckedBackColor As Color = Color.Empty
    Private mCheckedBackFocus As Color = Color.Empty
    Private mCheckedForeColor As Color = Color.Empty
    Private mCheckedForeFocusColor As Color = Color.Empty
    Private mCheckedFont As Font = Nothing
    Private mCheckedFocusFont As Font = Nothing
    ''' <summary>
    ''' Only stored here; callers read it with HasValue through IControlInputBasis.
    ''' </summary>
    Private mNeedValue As Boolean = False
    Private mUseKeyFocusEnter As Boolean = False
    Private mUseKeyFocusTab As Boolean = True

    '表示切替(選択時・フォーカス時)
    Private mView As ControlBasisView

    Public Sub New()
        MyBase.New()
        ' mView is assigned after MyBase.New, so overrides the base constructor reaches see
        ' Nothing and skip it.
        mView = New ControlBasisView(Me)
    End Sub

#Region "プロパティ"

    ''' <summary>フォーカス時の背景色(Color.Empty は変更しない)</summary>
    Public Property BackFocus() As Color
        Get
            Return mBackFocus
        End Get
        Set(ByVal value As Color)
            mBackFocus = value
            ' Shown at once only in the unchecked, focused state; updateView picks the field for
            ' the current state.
            updateView()
        End Set
    End Property

    ''' <summary>フォーカス時の文字色(Color.Empty は変更しない)</summary>
    Public Property ForeFocusColor() As Color
        Get
            Return mForeFocusColor
        End Get
        Set(ByVal value As Color)
            mForeFocusColor = value
            updateView()
        End Set
    End Property

    ''' <summary>フォーカス時のフォント(Nothing は変更しない)</summary>
    Public Property FocusFont() As Font
        Get
            Return mFocusFont
        End Get
        Set(ByVal value As Font)
            mFocusFont = value
            updateView()
        End Set
    End Property

    ''' <summary>選択時の背景色(Color.Empty は変更しない)</summary>
    Public Property CheckedBackColor() As Color
        Get
            Return mCheckedBackColor
        End Get
        Set(ByVal value As Color)
            mCheckedBackColor = value
            ' Affects only the checked, unfocused state; other states use other fields.
            updateView()
        End Set
    End Property

    ''' <summary>選択時のフォーカス時の背景色(Color.Empty は変更しない)</summary>
    Public Property CheckedBackFocus() As Color
        Get
            Return mCheckedBackFocus
        End Get
        Set(ByVal value As Color)
            mCheckedBackFocus = value
            ' Used only when both checked and focused.
            updateView()
        End Set
    End Property

    ''' <summary>選択時の文字色(Color.Empty は変更しない)</summary>
    Public Property CheckedForeColor() As Color
        Get
            Return mCheckedForeColor
        End Get
        Set(ByVal value As Color)
            mCheckedForeColor = value
            updateView()
        End Set
    End Property

    ''' <summary>選択時のフォーカス時の文字色(Color.Empty は変更しない)</summary>
    Public Property CheckedForeFocusColor() As Color
        Get
            Return mCheckedForeFocusColor
        End Get
        Set(ByVal value As Color)
            mCheckedForeFocusColor = value
            updateView()
        End Set
    End Property

    ''' <summary>選択時のフォント(Nothing は変更しない)</summary>
    Public Property CheckedFont() As Font
        Get
            Return mCheckedFont
        End Get
        Set(ByVal value As Font)
            mCheckedFont = value
            ' The font applies only while checked and unfocused.
            updateView()
        End Set
    End Property

    ''' <summary>選択時のフォーカス時のフォント(Nothing は変更しない)</summary>
    Public Property CheckedFocusFont() As Font
        Get
            Return mCheckedFocusFont
        End Get
        Set(ByVal value As Font)
            mCheckedFocusFont = value
            ' Used only in the checked and focused state.
            updateView()
        End Set
    End Property

    ''' <summary>選択が必須か</summary>
    Public Property NeedValue() As Boolean Implements IControlInputBasis.NeedValue
        Get
            Return mNeedValue
        End Get
        Set(ByVal value As Boolean)
            mNeedValue = value
        End Set
    End Property

    ''' <summary>同じグループ(同じ親コントロール内)のラジオボタンのいずれかが選択されているか</summary>
    Public ReadOnly Property HasValue() As Boolean Implements IControlInputBasis.HasValue
        Get
            ' A checked button returns True at once. With no parent there are no siblings to scan,
            ' so Checked, which is False, is returned.
            If Me.Checked OrElse Me.Parent Is Nothing Then Return Me.Checked
            ' Only direct children of the parent are scanned, and any RadioButton counts,
            ' including plain ones and this one. With three buttons on a panel and the second
            ' checked, the first returns True.
            For Each ctrl As Control In Me.Parent.Controls
                If TypeOf ctrl Is RadioButton AndAlso DirectCast(ctrl, RadioButton).Checked Then Return True
            Next
            Return False
        End Get
    End Property

    ''' <summary>Enterキーでフォーカスを移動するか</summary>
    Public Property UseKeyFocusEnter() As Boolean Implements IControlBasis.UseKeyFocusEnter
        Get
            Return mUseKeyFocusEnter
        End Get
        Set(ByVal value As Boolean)
            mUseKeyFocusEnter = value
        End Set
    End Property

    ''' <summary>Tabキーでフォーカスを移動するか</summary>
    Public Property UseKeyFocusTab() As Boolean Implements IControlBasis.UseKeyFocusTab
        Get
            Return mUseKeyFocusTab
        End Get
        Set(ByVal value As Boolean)
            mUseKeyFocusTab = value
        End Set
    End Property

#End Region

#Region "イベント"

    Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
        ' The view is updated before the base raises CheckedChanged, so handlers already see the
        ' new look; siblings unchecked automatically get their own call and update too.
        updateView()
        MyBase.OnCheckedChanged(e)
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        ' Runs after base handlers, when Focused is True, selecting a focused variant.
        updateView()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' After losing focus, updateView picks the unfocused variant for the current Checked
        ' state.
        updateView()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Base KeyDown handlers run first; the helper then gets the Enter setting.
        ControlBasisView.MoveFocusByEnter(Me, e, mUseKeyFocusEnter)
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        ' The fourth argument is always True, as in the list and combo box.
        If ControlBasisView.IsFocusInputKey(keyData, mUseKeyFocusEnter, mUseKeyFocusTab, True) Then Return True
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        ' updateView is called only when the view's notice returns True, before subscribers
        ' receive BackColorChanged.
        If mView IsNot Nothing AndAlso mView.NoticeBackColorChanged() Then updateView()
        MyBase.OnBackColorChanged(e)
    End Sub

    Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
        If mView IsNot Nothing AndAlso mView.NoticeForeColorChanged() Then updateView()
        MyBase.OnForeColorChanged(e)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        If mView IsNot Nothing AndAlso mView.NoticeFontChanged() Then updateView()
        MyBase.OnFontChanged(e)
    End Sub

#End Region

    ''' <summary>
    ''' 選択状態・フォーカスの有無に応じて背景色・文字色・フォントを切り替える
    ''' </summary>
    Private Sub updateView()
        If mView Is Nothing Then Return
        ' Read once so both branches test the same focus state.
        Dim isFocused As Boolean = Me.Focused
        ' Chooses one of four states: checked and focused, checked only, focused only, or neither.
        ' A checked button always goes through Show, even with all Checked fields left Empty or
        ' Nothing; only the unchecked, unfocused state calls Reset.
        If Me.Checked Then
            If isFocused Then
                mView.Show(mCheckedBackFocus, mCheckedForeFocusColor, mCheckedFocusFont)
            Else
                mView.Show(mCheckedBackColor, mCheckedForeColor, mCheckedFont)
            End If
        ElseIf isFocused Then
            ' Unchecked and focused uses the plain focus settings, as the button does.
            mView.Show(mBackFocus, mForeFocusColor, mFocusFont)
        Else
            ' Neither checked nor focused: the view is reset instead of given values.
            mView.Reset()
        End If
    End Sub

End Class
