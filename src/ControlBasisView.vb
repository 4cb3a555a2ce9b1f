''' <summary>
''' 基本コントロール共通の表示切替(フォーカス時・選択時などの背景色・文字色・フォント)と
''' Enter/Tab/矢印キーによるフォーカス移動
''' </summary>
''' <remarks>
''' 表示の切替中は、通常時の値を記憶しておき、通常表示に戻す際に元へ戻す。
''' 切替中に外部から値が変更された場合は、その値を通常時の値として記憶し直す。
''' </remarks>
Friend Class ControlBasisView

    Private mOwner As Control
    ''' <summary>
    ''' This is True from the first Show until Reset, and while it is True the mNormal fields hold
    ''' the values to restore.
    ''' </summary>
    Private mActive As Boolean = False
    ''' <summary>
    ''' This is True only while apply writes to the owner, so the Notice functions can tell the
    ''' owner's own changes apart from outside changes.
    ''' </summary>
    Private mSetting As Boolean = False
    Private mNormalBackColor As Color
    Private mNormalForeColor As Color
    Private mNormalFont As Font

    Public Sub New(ByVal owner As Control)
        mOwner = owner
    End Sub

    ''' <summary>通常時の背景色</summary>
    Public ReadOnly Property NormalBackColor() As Color
        Get
            ' While a switch is active, the owner shows the switched color, so the recorded normal
            ' value is returned instead.
            If mActive Then Return mNormalBackColor
            Return mOwner.BackColor
        End Get
    End Property

    ''' <summary>通常時の文字色</summary>
    Public ReadOnly Property NormalForeColor() As Color
        Get
            If mActive Then Return mNormalForeColor
            Return mOwner.ForeColor
        End Get
    End Property

    ''' <summary>
    ''' 指定の表示に切り替える(Color.Empty・Nothing の項目は通常時の値で表示する)
    ''' </summary>
    Public Sub Show(ByVal backColor As Color, ByVal foreColor As Color, ByVal font As Font)
        ' The normal values are captured only on the first Show, so a second Show, such as one
        ' from focus to read-only, cannot record switched colors as normal.
        If Not mActive Then
            mNormalBackColor = mOwner.BackColor
            mNormalForeColor = mOwner.ForeColor
            mNormalFont = mOwner.Font
            mActive = True
        End If
        ' For example, with BackFocusColor left as Color.Empty, a focused textbox keeps
        ' mNormalBackColor as its background.
        If backColor.IsEmpty Then backColor = mNormalBackColor
        If foreColor.IsEmpty Then foreColor = mNormalForeColor
        If font Is Nothing Then font = mNormalFont
        apply(backColor, foreColor, font)
    End Sub

    ''' <summary>
    ''' 通常時の表示に戻す
    ''' </summary>
    Public Sub Reset()
        If Not mActive Then Return
        mActive = False
        apply(mNormalBackColor, mNormalForeColor, mNormalFont)
    End Sub

    ''' <summary>
    ''' 背景色の変更を通知する。表示の切替中に外部から変更された場合、通常時の値として記憶し
    ''' True を返す(呼び出し側で表示を再度切り替えること)。
    ''' </summary>
    Public Function NoticeBackColorChanged() As Boolean
        ' This returns False when no switch is active, because the new color is already the normal
        ' one, and also during apply, because the change came from this class.
        If Not mActive OrElse mSetting Then Return False
        mNormalBackColor = mOwner.BackColor
        Return True
    End Function

    ''' <summary>文字色の変更を通知する(NoticeBackColorChanged と同様)</summary>
    Public Function NoticeForeColorChanged() As Boolean
        If Not mActive OrElse mSetting Then Return False
        mNormalForeColor = mOwner.ForeColor
        Return True
    End Function

    ''' <summary>フォントの変更を通知する(NoticeBackColorChanged と同様)</summary>
    Public Function NoticeFontChanged() As Boolean
        If Not mActive OrElse mSetting Then Return False
        mNormalFont = mOwner.Font
        Return True
    End Function

    Private Sub apply(ByVal backColor As Color, ByVal foreColor As Color, ByVal font As Font)
        mSetting = True
        Try
            ' Each property is assigned only when it differs, which avoids needless change events
            ' and repaints.
            If Not mOwner.BackColor.Equals(backColor) Then mOwner.BackColor = backColor
            If Not mOwner.ForeColor.Equals(foreColor) Then mOwner.ForeColor = foreColor
            If Not mOwner.Font.Equals(font) Then mOwner.Font = font
        Finally
            ' Finally clears the flag even if a setter throws, so later outside changes are still
            ' recorded.
            mSetting = False
        End Try
    End Sub

#Region "キーによるフォーカス移動"

    ''' <summary>
    ''' キーをコントロール自身への入力として扱うか
    ''' (フォーカス移動に使わないTab・矢印キー、フォーカス移動に使うEnterキー)
    ''' </summary>
    Public Shared Function IsFocusInputKey(ByVal keyData As Keys, ByVal useEnter As Boolean, ByVal useTab As Boolean, ByVal useArrow As Boolean) As Boolean
        ' Key combinations with Ctrl or Alt are never claimed, so shortcuts keep their normal
        ' handling.
        If (keyData And (Keys.Control Or Keys.Alt)) <> Keys.None Then Return False
        Select Case keyData And Keys.KeyCode
            Case Keys.Enter
                Return useEnter
            Case Keys.Tab
                Return Not useTab
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                Return Not useArrow
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Enterキーによるフォーカス移動(Shift+Enterは前のコントロールへ)。
    ''' 既に処理済みのキー、または既にフォーカスが移動している場合は何もしない。
    ''' </summary>
    ''' <remarks>
    ''' フォームがキーを先に受け取る(KeyPreview)場合、Enterキーによるフォーカス移動はフォームが行う
    ''' (受付画面は設定 AcceptUseEnterFocus に従い移動し、バーコード入力後などは意図してフォーカスを留める)
    ''' ため、コントロールでは移動しない。
    ''' </remarks>
    Public Shared Sub MoveFocusByEnter(ByVal ctrl As Control, ByVal e As KeyEventArgs, ByVal useEnter As Boolean)
        If Not useEnter OrElse e.Handled Then Return
        If e.KeyCode <> Keys.Enter OrElse e.Control OrElse e.Alt Then Return
        ' If focus has already left the control, another handler has moved it, so it is not moved
        ' a second time.
        If Not ctrl.Focused Then Return
        Dim frm As Form = ctrl.FindForm()
        If frm Is Nothing OrElse frm.KeyPreview Then Return
        ' The arguments mean forward unless Shift is held, tab stops only, nested containers
        ' included, and wrap at the ends, so Shift+Enter goes back and Enter on the last control
        ' goes to the first.
        frm.SelectNextControl(ctrl, Not e.Shift, True, True, True)
        e.Handled = True
        ' SuppressKeyPress stops the KeyPress for this Enter, so no character reaches the control.
        e.SuppressKeyPress = True
    End Sub

#End Region

End Class
