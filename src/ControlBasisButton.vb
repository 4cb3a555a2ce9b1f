Imports System.ComponentModel

''' <summary>
''' 基本ボタン(フォーカス時の色・フォント・画像、Enter/Tab/矢印キーによるフォーカス移動、
''' クリック前イベント)
''' </summary>
Public Class ControlBasisButton
    Inherits Button
    Implements IControlBasis

    ''' <summary>
    ''' クリック処理(Click)の前に発生する。操作ログにクリックの契機を残すために使用する。
    ''' </summary>
    Public Event PreClick(ByVal sender As Object, ByVal e As PreButtonClickEventArgs)

    ''' <summary>
    ''' Background color applied by updateView while focused and IsInvertView is False; when
    ''' inverting, this value is not used.
    ''' </summary>
    Private mBackFocus As Color = Color.Empty
    Private mForeFocusColor As Color = Color.Empty
    Private mFocusFont As Font = Nothing
    Private mBackFocusImage As Image = Nothing
    Private mDisenabledImage As Image = Nothing
    Private mPaintFocusFrame As Boolean = True
    Private mUseKeyFocusArrow As Boolean = False
    Private mIsInvertView As Boolean = False
    Private mUseKeyFocusEnter As Boolean = False
    Private mUseKeyFocusTab As Boolean = True

    'フォームが処理中のキーイベント(SetFormKeyEvent)
    Private mFormKeyEvent As KeyEventArgs = Nothing
    'ボタン自身が処理中のキーイベント(スペース・Enterキーによるクリック)
    Private mOwnKeyEvent As KeyEventArgs = Nothing
    'PerformClickによるクリック中
    Private mIsPerformClick As Boolean = False

    '表示切替(フォーカス時)
    Private mView As ControlBasisView
    '通常時の画像(フォーカス時・使用不可時の画像を表示している間)
    Private mNormalBackgroundImage As Image = Nothing
    ''' <summary>
    ''' Holds the Image that was showing when DisenabledImage was swapped in, so updateImage can put
    ''' it back once the button is enabled again; it is set to Nothing after restoring.
    ''' </summary>
    Private mNormalImage As Image = Nothing
    ''' <summary>
    ''' Tracks whether BackgroundImage currently holds BackFocusImage. updateImage compares the
    ''' wanted state against this flag so the normal image is saved only on the change from off to
    ''' on; without it, a second call while focused would save the focus image over the real one.
    ''' </summary>
    Private mShowFocusImage As Boolean = False
    Private mShowDisenabledImage As Boolean = False

    ''' <summary>
    ''' mView is assigned only after MyBase.New returns, so any override the base constructor
    ''' reaches sees Nothing; the Nothing checks in updateView and the On...Changed overrides rely
    ''' on this.
    ''' </summary>
    Public Sub New()
        MyBase.New()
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
            ' Takes effect at once if the button already has focus; when unfocused, updateView
            ' only resets the view.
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

    ''' <summary>フォーカス時の背景画像(Nothing は変更しない)</summary>
    Public Property BackFocusImage() As Image
        Get
            Return mBackFocusImage
        End Get
        Set(ByVal value As Image)
            mBackFocusImage = value
            ' Reapplies images so a change made while focused shows immediately. Setting Nothing
            ' while the focus image is showing makes showFocus False against a True flag, which
            ' restores the saved background image.
            updateImage()
        End Set
    End Property

    ''' <summary>使用不可時の画像(Nothing は変更しない)</summary>
    Public Property DisenabledImage() As Image
        Get
            Return mDisenabledImage
        End Get
        Set(ByVal value As Image)
            mDisenabledImage = value
            updateImage()
        End Set
    End Property

    ''' <summary>フォーカス時に枠線(フォーカス枠)を描画するか</summary>
    Public Property PaintFocusFrame() As Boolean
        Get
            Return mPaintFocusFrame
        End Get
        Set(ByVal value As Boolean)
            mPaintFocusFrame = value
            ' A repaint is needed because ShowFocusCues reads this flag only when the control
            ' paints.
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>矢印キーでフォーカスを移動するか</summary>
    Public Property UseKeyFocusArrow() As Boolean
        Get
            Return mUseKeyFocusArrow
        End Get
        Set(ByVal value As Boolean)
            ' No refresh is needed; IsInputKey reads the flag on each key press.
            mUseKeyFocusArrow = value
        End Set
    End Property

    ''' <summary>フォーカス時に背景色と文字色を反転して表示するか</summary>
    Public Property IsInvertView() As Boolean
        Get
            Return mIsInvertView
        End Get
        Set(ByVal value As Boolean)
            mIsInvertView = value
            updateView()
        End Set
    End Property

    ''' <summary>Enterキーでフォーカスを移動するか(False の場合、Enterキーでクリック)</summary>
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

#Region "メソッド"

    ''' <summary>
    ''' フォームが処理中のキーイベントを設定する(処理後は Nothing で解除する)。
    ''' 設定中に発生したクリックは、そのキー入力によるクリックとして PreClick に通知する。
    ''' </summary>
    Public Sub SetFormKeyEvent(ByVal e As KeyEventArgs)
        ' Only the reference is kept. OnClick prefers it over the button's own key event, so the
        ' caller must pass Nothing when done, or later mouse clicks would be reported with the
        ' stale key.
        mFormKeyEvent = e
    End Sub

    ''' <summary>
    ''' クリックを発生させる(PreClick には PerformClick によるクリックとして通知する)
    ''' </summary>
    Public Shadows Sub PerformClick()
        ' The flag is read by OnClick during MyBase.PerformClick. Because this method Shadows
        ' rather than overrides, a call through a variable typed as Button reaches the base method
        ' and leaves the flag False.
        mIsPerformClick = True
        Try
            MyBase.PerformClick()
        Finally
            mIsPerformClick = False
        End Try
    End Sub

#End Region

#Region "イベント"

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        ' Picks the key source for PreClick: the form's key event first, else the button's own
        ' Space/Enter event, else Nothing, meaning a mouse click or PerformClick.
        Dim keyEvent As KeyEventArgs = mFormKeyEvent
        If keyEvent Is Nothing Then keyEvent = mOwnKeyEvent
        ' CrLf is removed before Lf. "OK\r\nNo" becomes "OKNo", whereas the reverse order would
        ' leave "OK\rNo". A lone CR is kept.
        Dim text As String = Me.Text.Replace(ControlChars.CrLf, String.Empty).Replace(ControlChars.Lf, String.Empty)
        ' PreClick is raised before MyBase.OnClick, so its handlers run before any Click handler.
        RaiseEvent PreClick(Me, New PreButtonClickEventArgs(text, keyEvent, mIsPerformClick))
        MyBase.OnClick(e)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        ' スペースキーによるクリックはキーアップで発生する
        mOwnKeyEvent = e
        Try
            ' The key event is visible to OnClick only while the base call runs; Finally clears it
            ' even on an exception.
            MyBase.OnKeyUp(e)
        Finally
            mOwnKeyEvent = Nothing
        End Try
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Enterキーによるクリック(フォームの既定のボタン)はここから発生する
        mOwnKeyEvent = New KeyEventArgs(keyData)
        Try
            Return MyBase.ProcessDialogKey(keyData)
        Finally
            mOwnKeyEvent = Nothing
        End Try
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Base KeyDown handlers run first; the helper is then given the key and the Enter setting.
        ControlBasisView.MoveFocusByEnter(Me, e, mUseKeyFocusEnter)
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        ' Returning True marks the key as an input key, so it reaches OnKeyDown instead of being
        ' handled as a dialog key. The button passes its own arrow setting, where the other
        ' controls pass True.
        If ControlBasisView.IsFocusInputKey(keyData, mUseKeyFocusEnter, mUseKeyFocusTab, mUseKeyFocusArrow) Then Return True
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides ReadOnly Property ShowFocusCues() As Boolean
        Get
            ' The frame is drawn only when this property allows it and Windows would show focus
            ' cues anyway.
            Return mPaintFocusFrame AndAlso MyBase.ShowFocusCues
        End Get
    End Property

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        ' Runs after the base handlers; Focused is True here, so the focus colors and image are
        ' applied.
        updateView()
        updateImage()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' Focused is False here, so updateView resets the view and updateImage restores the saved
        ' background image.
        updateView()
        updateImage()
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
        ' Only the disabled image depends on Enabled; colors are unaffected.
        updateImage()
    End Sub

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        ' updateView runs only when the view's notice returns True, and this happens before the
        ' base raises BackColorChanged to subscribers.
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

#Region "表示"

    ''' <summary>
    ''' フォーカスの有無に応じて背景色・文字色・フォントを切り替える
    ''' </summary>
    Private Sub updateView()
        If mView Is Nothing Then Return
        If Not Me.Focused Then
            mView.Reset()
        ElseIf mIsInvertView Then
            ' Inversion swaps the view's normal colors. A normal white background with black text
            ' is shown focused as a black background with white text; mBackFocus and
            ' mForeFocusColor are ignored, but FocusFont still applies.
            mView.Show(mView.NormalForeColor, mView.NormalBackColor, mFocusFont)
        Else
            mView.Show(mBackFocus, mForeFocusColor, mFocusFont)
        End If
    End Sub

    ''' <summary>
    ''' フォーカス時の背景画像・使用不可時の画像を切り替える
    ''' </summary>
    Private Sub updateImage()
        ' The focus image is wanted only when the button is focused and one is set. For example,
        ' on gaining focus with the flag False, the current BackgroundImage is saved and replaced;
        ' on losing focus it is restored and the saved reference is cleared.
        Dim showFocus As Boolean = Me.Focused AndAlso mBackFocusImage IsNot Nothing
        If showFocus <> mShowFocusImage Then
            If showFocus Then
                mNormalBackgroundImage = Me.BackgroundImage
                Me.BackgroundImage = mBackFocusImage
            Else
                Me.BackgroundImage = mNormalBackgroundImage
                mNormalBackgroundImage = Nothing
            End If
            mShowFocusImage = showFocus
        ElseIf showFocus Then
            ' Already showing: the image is assigned again so a BackFocusImage replaced while
            ' focused appears.
            Me.BackgroundImage = mBackFocusImage
        End If

        ' Same pattern as above for Image: it is saved when the button becomes disabled with a
        ' DisenabledImage set, and restored when enabled again or when DisenabledImage is cleared.
        Dim showDisenabled As Boolean = (Not Me.Enabled) AndAlso mDisenabledImage IsNot Nothing
        If showDisenabled <> mShowDisenabledImage Then
            If showDisenabled Then
                mNormalImage = Me.Image
                Me.Image = mDisenabledImage
            Else
                Me.Image = mNormalImage
                mNormalImage = Nothing
            End If
            mShowDisenabledImage = showDisenabled
        ElseIf showDisenabled Then
            ' Already disabled: reassigning shows a DisenabledImage changed while disabled.
            Me.Image = mDisenabledImage
        End If
    End Sub

#End Region

End Class
