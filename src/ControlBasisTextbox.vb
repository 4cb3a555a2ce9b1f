''' <summary>
''' 基本テキストボックス(フォーカス時の色、入力可能文字、IMEの固定、Enter/Tabキーによるフォーカス移動、
''' 必須入力)
''' </summary>
Public Class ControlBasisTextbox
    Inherits TextBox
    Implements IControlBasis
    Implements IControlInputBasis

    ''' <summary>
    ''' Color.Empty here means the focused control keeps its normal background, because
    ''' ControlBasisView.Show replaces an empty color with the recorded normal value.
    ''' </summary>
    Private mBackFocusColor As Color = Color.Empty
    Private mForeFocusColor As Color = Color.Empty
    Private mFocusAllSelect As Boolean = False
    Private mUseReadOnlyColor As Boolean = False
    ''' <summary>
    ''' While this is NoControl, fixImeMode does nothing, so the control's own ImeMode is left as it
    ''' is.
    ''' </summary>
    Private mImeModeFixed As ImeMode = ImeMode.NoControl
    ''' <summary>
    ''' The setter turns Nothing into an empty string, so OnKeyPress can check Length without a null
    ''' test, and an empty string lets any character through.
    ''' </summary>
    Private mPermitChars As String = String.Empty
    Private mNeedValue As Boolean = False
    Private mUseKeyFocusEnter As Boolean = False
    ''' <summary>
    ''' By default Tab moves focus and Enter does not, so the control behaves like a standard
    ''' TextBox until UseKeyFocusEnter is set.
    ''' </summary>
    Private mUseKeyFocusTab As Boolean = True

    '表示切替(フォーカス時・読み取り専用時)
    Private mView As ControlBasisView
    'フォーカス取得直後のマウスクリックで全選択を解除させない
    Private mSelectAllOnMouseUp As Boolean = False

    Public Sub New()
        MyBase.New()
        ' mView stays Nothing until this line runs, so updateView and the color and font change
        ' overrides check it before they use it.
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
            ' The setter reapplies the display at once, so changing the focus color while the
            ' control has focus takes effect right away.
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

    ''' <summary>フォーカス取得時に文字列を全選択するか</summary>
    Public Property FocusAllSelect() As Boolean
        Get
            Return mFocusAllSelect
        End Get
        Set(ByVal value As Boolean)
            mFocusAllSelect = value
        End Set
    End Property

    ''' <summary>読み取り専用時に読み取り専用の背景色(SystemColors.Control)で表示するか</summary>
    Public Property UseReadOnlyColor() As Boolean
        Get
            Return mUseReadOnlyColor
        End Get
        Set(ByVal value As Boolean)
            mUseReadOnlyColor = value
            updateView()
        End Set
    End Property

    ''' <summary>固定するIMEの状態(NoControl は固定しない)</summary>
    Public Property ImeModeFixed() As ImeMode
        Get
            Return mImeModeFixed
        End Get
        Set(ByVal value As ImeMode)
            mImeModeFixed = value
            fixImeMode()
        End Set
    End Property

    ''' <summary>入力可能な文字(空文字は制限しない)</summary>
    Public Property PermitChars() As String
        Get
            Return mPermitChars
        End Get
        Set(ByVal value As String)
            ' For example, assigning Nothing stores an empty string, which means input is not
            ' restricted.
            If value Is Nothing Then value = String.Empty
            mPermitChars = value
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

    ''' <summary>値が入力されているか(空白のみは未入力)</summary>
    Public ReadOnly Property HasValue() As Boolean Implements IControlInputBasis.HasValue
        Get
            ' Trimming first means text such as "   " counts as having no value, so a required
            ' field cannot be filled with blanks alone.
            Return Me.Text.Trim.Length > 0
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
        ' The IME mode and colors are applied again on every focus arrival, so changes made while
        ' the control was unfocused take effect here.
        fixImeMode()
        updateView()
        If mFocusAllSelect Then
            Me.SelectAll()
            ' When focus arrives through a mouse click, a button is still held down, and the
            ' mouse-up that follows would put the caret in place and undo the selection; the flag
            ' lets OnMouseUp select everything again.
            mSelectAllOnMouseUp = (Control.MouseButtons <> MouseButtons.None)
        End If
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        ' The flag is cleared so that a mouse-up arriving after focus has left cannot select the
        ' text.
        mSelectAllOnMouseUp = False
        updateView()
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If mSelectAllOnMouseUp Then
            mSelectAllOnMouseUp = False
            ' All text is selected again only if the click left no selection, so a range the user
            ' dragged out is kept.
            If Me.SelectionLength = 0 Then Me.SelectAll()
        End If
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(ByVal e As EventArgs)
        MyBase.OnReadOnlyChanged(e)
        updateView()
    End Sub

    Protected Overrides Sub OnImeModeChanged(ByVal e As EventArgs)
        MyBase.OnImeModeChanged(e)
        fixImeMode()
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        ' フォーカス移動に使わないTabキー、フォーカス移動に使うEnterキーは入力しない
        If e.KeyChar = ControlChars.Tab AndAlso Not mUseKeyFocusTab AndAlso Not Me.AcceptsTab Then
            e.Handled = True
        End If
        ' Enter is swallowed when it moves focus, unless the box is multiline and accepts returns,
        ' in which case it inserts a line break.
        If e.KeyChar = ControlChars.Cr AndAlso mUseKeyFocusEnter AndAlso Not (Me.Multiline AndAlso Me.AcceptsReturn) Then
            e.Handled = True
        End If
        ' 入力可能な文字以外は入力しない(制御文字は除く)
        If mPermitChars.Length > 0 AndAlso Not Char.IsControl(e.KeyChar) _
                AndAlso mPermitChars.IndexOf(e.KeyChar) < 0 Then
            ' For example, with PermitChars "0123456789", typing 'a' gives IndexOf -1 and is
            ' rejected, while Backspace passes because it is a control character.
            e.Handled = True
        End If
        ' The base handler runs after Handled is decided, so KeyPress subscribers see whether the
        ' character was rejected.
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' This follows the same rule as OnKeyPress: only a multiline box that accepts returns
        ' keeps Enter for line breaks.
        If Not Me.Multiline OrElse Not Me.AcceptsReturn Then
            ControlBasisView.MoveFocusByEnter(Me, e, mUseKeyFocusEnter)
        End If
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        ' Passing True for arrows means arrow keys are never claimed here, while Enter, when used
        ' for focus, and Tab, when not used for focus, are routed to the control itself instead of
        ' being taken as dialog keys.
        If ControlBasisView.IsFocusInputKey(keyData, mUseKeyFocusEnter, mUseKeyFocusTab, True) Then Return True
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        ' The normal value is recorded and the focus display is reapplied before the base raises
        ' BackColorChanged, and colors set by ControlBasisView itself are ignored because Notice
        ' returns False while it is applying them.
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
    ''' 読み取り専用・フォーカスの有無に応じて背景色・文字色を切り替える
    ''' </summary>
    Private Sub updateView()
        If mView Is Nothing Then Return
        ' The read-only display needs both ReadOnly and UseReadOnlyColor to be set; a read-only
        ' box without the flag falls through to the focus rules.
        Dim isReadOnlyView As Boolean = Me.ReadOnly AndAlso mUseReadOnlyColor
        If isReadOnlyView Then
            ' In the read-only display the background is always SystemColors.Control, and the
            ' focus text color is used only while the control is focused; otherwise the normal
            ' text color is kept.
            mView.Show(SystemColors.Control, If(Me.Focused, mForeFocusColor, Color.Empty), Nothing)
        ElseIf Me.Focused Then
            mView.Show(mBackFocusColor, mForeFocusColor, Nothing)
        Else
            ' Reset does nothing when no display switch is active, so colors set while unfocused
            ' are not overwritten.
            mView.Reset()
        End If
    End Sub

    Private Sub fixImeMode()
        ' The equality test ends the cycle in which assigning ImeMode re-enters this method
        ' through OnImeModeChanged.
        If mImeModeFixed <> ImeMode.NoControl AndAlso Me.ImeMode <> mImeModeFixed Then
            Me.ImeMode = mImeModeFixed
        End If
    End Sub

#End Region

End Class
