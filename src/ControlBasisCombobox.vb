''' <summary>
''' 基本コンボボックス(フォーカス時の色、Enter/Tabキーによるフォーカス移動、必須入力)
''' </summary>
Public Class ControlBasisCombobox
    Inherits ComboBox
    Implements IControlBasis
    Implements IControlInputBasis

    Private mBackFocusColor As Color = Color.Empty
    Private mForeFocusColor As Color = Color.Empty
    ''' <summary>
    ''' Only stored here; it is exposed through IControlInputBasis together with HasValue.
    ''' </summary>
    Private mNeedValue As Boolean = False
    Private mUseKeyFocusEnter As Boolean = False
    Private mUseKeyFocusTab As Boolean = True

    '表示切替(フォーカス時)
    Private mView As ControlBasisView

    Public Sub New()
        MyBase.New()
        ' Created after MyBase.New, so overrides reached during base construction find mView
        ' Nothing and skip it.
        mView = New ControlBasisView(Me)
    End Sub

#Region "プロパティ"

    ''' <summary>フォーカス時の背景色(Color.Empty は変更しない)</summary>
    Public Property BackFocusColor() As Color
        Get
            Return mBackFocusColor
        End Get
        Set(ByVal value As Color)
            mBackFocusColor = value
            ' Applies at once while focused; otherwise the view is only reset.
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

    ''' <summary>入力が必須か</summary>
    Public Property NeedValue() As Boolean Implements IControlInputBasis.NeedValue
        Get
            Return mNeedValue
        End Get
        Set(ByVal value As Boolean)
            mNeedValue = value
        End Set
    End Property

    ''' <summary>値が選択(入力)されているか</summary>
    Public ReadOnly Property HasValue() As Boolean Implements IControlInputBasis.HasValue
        Get
            ' True when a list item is selected or any non-blank text is typed. SelectedIndex -1
            ' with Text "  " gives False; typed "abc" with no selection gives True.
            Return Me.SelectedIndex >= 0 OrElse Me.Text.Trim.Length > 0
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

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        ' Focused is True after the base call, so the focus colors are shown.
        updateView()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' Focused is False here, so the view is reset to its normal colors.
        updateView()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        ' Base KeyDown handlers see the key before any focus move.
        MyBase.OnKeyDown(e)
        ' 一覧を開いている間のEnterキーは選択の確定に使う
        If Not Me.DroppedDown Then
            ControlBasisView.MoveFocusByEnter(Me, e, mUseKeyFocusEnter)
        End If
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        ' The fourth argument is always True here, where the button passes its UseKeyFocusArrow
        ' setting.
        If ControlBasisView.IsFocusInputKey(keyData, mUseKeyFocusEnter, mUseKeyFocusTab, True) Then Return True
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        ' updateView runs only when the view's notice returns True, before subscribers receive
        ' BackColorChanged.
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
    ''' フォーカスの有無に応じて背景色・文字色を切り替える
    ''' </summary>
    Private Sub updateView()
        If mView Is Nothing Then Return
        If Me.Focused Then
            ' The font argument is Nothing because this control has no focus font; only the colors
            ' change.
            mView.Show(mBackFocusColor, mForeFocusColor, Nothing)
        Else
            mView.Reset()
        End If
    End Sub

End Class
