''' <summary>
''' ファンクションキー(F1～F12)に対応するタッチパネルボタンの組
''' </summary>
''' <remarks>
''' 通常時とCtrlキー押下時で、ボタンの表示文字列と使用可否の条件を切り替える。
''' </remarks>
Public Class FunctionButtonSet
    Inherits UserControl

    ''' <summary>ボタン数(F1～F12)</summary>
    Private Const BUTTON_COUNT As Integer = 12
    ''' <summary>ボタンをまとめる数(F1～F4、F5～F8、F9～F12)</summary>
    Private Const BUTTON_GROUP As Integer = 4
    ''' <summary>ボタン間の間隔</summary>
    Private Const BUTTON_SPACE As Integer = 2
    ''' <summary>まとまりの間の間隔</summary>
    Private Const GROUP_SPACE As Integer = 12

    ''' <summary>Ctrlキーの押下状態(IsCtrlDown)が変わった</summary>
    Public Event CtrlDownChanged As EventHandler

    ''' <summary>
    ''' The twelve buttons are created once in the constructor, and index 0 is F1. The F property
    ''' hands out this same array, so callers configure the buttons in place.
    ''' </summary>
    Private mButtons() As FunctionButton
    ''' <summary>
    ''' This flag chooses which text and condition pair SetButtons applies. Changing it does not
    ''' refresh the buttons, so callers must call SetButtons afterwards.
    ''' </summary>
    Private mIsCtrlDown As Boolean = False
    ''' <summary>
    ''' These default colours are pushed to every button by setThema in the constructor and again
    ''' whenever either theme property is set.
    ''' </summary>
    Private mThemaColor As Color = Color.DimGray
    Private mThemaForeColor As Color = Color.White

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        ' The array has indexes 0 to 11, and F1 to F12 map to them in order.
        ReDim mButtons(BUTTON_COUNT - 1)
        For i As Integer = 0 To BUTTON_COUNT - 1
            mButtons(i) = New FunctionButton()
            ' Names are padded to two digits: i = 0 gives "F01" and i = 11 gives "F12".
            mButtons(i).Name = "F" + (i + 1).ToString("00")
            mButtons(i).TabIndex = i
            ' キー操作はファンクションキーで行うため、Tabキーによるフォーカス移動の対象外とする
            mButtons(i).TabStop = False
            mButtons(i).UseVisualStyleBackColor = False
            Me.Controls.Add(mButtons(i))
        Next
        ' Both calls come after all buttons are added. Each method also returns early when the
        ' array is still Nothing, so a call that arrives before the array exists does nothing.
        setThema()
        layoutButtons()
    End Sub

#Region "プロパティ"

    ''' <summary>ファンクションボタン(0:F1 ～ 11:F12)</summary>
    Public ReadOnly Property F() As FunctionButton()
        Get
            ' The internal array itself is returned, so changes made through it affect the buttons
            ' shown here.
            Return mButtons
        End Get
    End Property

    ''' <summary>Ctrlキーが押下されているか(変更時に CtrlDownChanged が発生する)</summary>
    Public Property IsCtrlDown() As Boolean
        Get
            Return mIsCtrlDown
        End Get
        Set(ByVal value As Boolean)
            ' The event fires only on a real change, and setting the same value again raises
            ' nothing.
            If mIsCtrlDown <> value Then
                mIsCtrlDown = value
                RaiseEvent CtrlDownChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>ボタンの背景色</summary>
    Public Property ThemaColor() As Color
        Get
            Return mThemaColor
        End Get
        Set(ByVal value As Color)
            ' The new colour is applied to all twelve buttons immediately.
            mThemaColor = value
            setThema()
        End Set
    End Property

    ''' <summary>ボタンの文字色</summary>
    Public Property ThemaForeColor() As Color
        Get
            Return mThemaForeColor
        End Get
        Set(ByVal value As Color)
            mThemaForeColor = value
            setThema()
        End Set
    End Property

#End Region

#Region "メソッド"

    ''' <summary>
    ''' 各ボタンの表示文字列と使用可否を、Ctrlキーの押下状態と画面の状態に合わせて設定し直す
    ''' </summary>
    Public Sub SetButtons()
        ' When the control sits on a FormBasisAccept, that form's State is used for every button.
        ' Otherwise each button reuses the State recorded by its last SetEnabled call, which
        ' starts as UNINITIALIZE.
        Dim frmAccept As FormBasisAccept = TryCast(Me.FindForm(), FormBasisAccept)
        For Each btn As FunctionButton In mButtons
            Dim state As FormAcceptStateKind = btn.State
            If frmAccept IsNot Nothing Then state = frmAccept.State
            ' Ctrl down selects the TextControl/EnabledControl pair, and otherwise the normal pair
            ' is used. Me.Enabled is passed through so that disabling the whole set disables every
            ' button whatever its condition.
            If mIsCtrlDown Then
                btn.Text = btn.TextControl
                btn.SetEnabled(Me.Enabled, state, btn.EnabledControl)
            Else
                btn.Text = btn.TextNormal
                btn.SetEnabled(Me.Enabled, state, btn.EnabledNormal)
            End If
        Next
    End Sub

#End Region

#Region "表示"

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        ' The buttons are laid out again on every resize so that they always fill the client width
        ' and height.
        layoutButtons()
    End Sub

    ''' <summary>
    ''' ボタンを4つずつまとめて横一列に並べる
    ''' </summary>
    Private Sub layoutButtons()
        If mButtons Is Nothing Then Return
        ' groupCount = 12 \ 4 = 3, and spaceTotal = 2 × 12 + 9 × 2 = 42. With a client width of
        ' 642, each button is (642 − 42) \ 12 = 50 wide. Math.Max keeps the width at least 1 when
        ' the control is narrower than 42, and any remainder pixels stay unused at the right.
        Dim groupCount As Integer = BUTTON_COUNT \ BUTTON_GROUP
        Dim spaceTotal As Integer = (groupCount - 1) * GROUP_SPACE + (BUTTON_COUNT - groupCount) * BUTTON_SPACE
        Dim buttonWidth As Integer = Math.Max(1, (Me.ClientSize.Width - spaceTotal) \ BUTTON_COUNT)
        Dim x As Integer = 0
        For i As Integer = 0 To BUTTON_COUNT - 1
            If i > 0 Then
                ' A group gap comes before indexes 4 and 8 (F5 and F9), and a button gap comes
                ' before every other index after the first. With 50-wide buttons, F4 starts at 156
                ' and F5 at 156 + 50 + 12 = 218.
                If i Mod BUTTON_GROUP = 0 Then
                    x += GROUP_SPACE
                Else
                    x += BUTTON_SPACE
                End If
            End If
            ' Every button takes the full client height.
            mButtons(i).SetBounds(x, 0, buttonWidth, Me.ClientSize.Height)
            x += buttonWidth
        Next
    End Sub

    Private Sub setThema()
        If mButtons Is Nothing Then Return
        For Each btn As FunctionButton In mButtons
            btn.BackColor = mThemaColor
            ' BackFocus receives the same colour as BackColor.
            btn.BackFocus = mThemaColor
            btn.ForeColor = mThemaForeColor
        Next
    End Sub

#End Region

End Class

''' <summary>
''' ファンクションボタン(通常時・Ctrlキー押下時の表示文字列と使用可否の条件を持つ)
''' </summary>
''' <remarks>表示文字列中の "\n" は改行として表示する</remarks>
Public Class FunctionButton
    Inherits ControlBasisButton

    ''' <summary>
    ''' VB string literals have no escapes, so this is the two-character sequence backslash followed
    ''' by n, written inside button texts to mark a line break.
    ''' </summary>
    Private Const TEXT_NEWLINE As String = "\n"

    Private mTextNormal As String = String.Empty
    Private mTextControl As String = String.Empty
    Private mEnabledNormal As FunctionEnabledKind = FunctionEnabledKind.NONE
    Private mEnabledControl As FunctionEnabledKind = FunctionEnabledKind.NONE
    ''' <summary>
    ''' The value stays UNINITIALIZE until SetEnabled is first called, and SetButtons falls back to
    ''' it when no FormBasisAccept is found.
    ''' </summary>
    Private mState As FormAcceptStateKind = FormAcceptStateKind.UNINITIALIZE

    ''' <summary>通常時の表示文字列</summary>
    Public Property TextNormal() As String
        Get
            Return mTextNormal
        End Get
        Set(ByVal value As String)
            mTextNormal = value
        End Set
    End Property

    ''' <summary>Ctrlキー押下時の表示文字列</summary>
    Public Property TextControl() As String
        Get
            Return mTextControl
        End Get
        Set(ByVal value As String)
            mTextControl = value
        End Set
    End Property

    ''' <summary>通常時の使用可否の条件</summary>
    Public Property EnabledNormal() As FunctionEnabledKind
        Get
            Return mEnabledNormal
        End Get
        Set(ByVal value As FunctionEnabledKind)
            mEnabledNormal = value
        End Set
    End Property

    ''' <summary>Ctrlキー押下時の使用可否の条件</summary>
    Public Property EnabledControl() As FunctionEnabledKind
        Get
            Return mEnabledControl
        End Get
        Set(ByVal value As FunctionEnabledKind)
            mEnabledControl = value
        End Set
    End Property

    ''' <summary>最後に使用可否を設定した時の画面の状態</summary>
    Friend ReadOnly Property State() As FormAcceptStateKind
        Get
            Return mState
        End Get
    End Property

    ''' <summary>表示文字列("\n" は改行として表示する)</summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' Nothing becomes an empty string so that Replace cannot fail. "A\nB" is shown on two
            ' lines.
            If value Is Nothing Then value = String.Empty
            ' The getter returns the converted text containing CrLf, not the "\n" form that was
            ' set.
            MyBase.Text = value.Replace(TEXT_NEWLINE, ControlChars.CrLf)
        End Set
    End Property

    ''' <summary>
    ''' 使用可否を設定する
    ''' </summary>
    ''' <param name="panelEnabled">ボタンの組が使用可能か</param>
    ''' <param name="state">画面の状態</param>
    ''' <param name="kind">使用可否の条件</param>
    ''' <remarks>
    ''' ALWAYS:常時、NOERROR:初期化中のエラーが無い場合、NODATA:初期化済みの場合(対象データの有無は問わない)、
    ''' DATA:対象データが有る場合、NONE:使用不可
    ''' </remarks>
    Public Sub SetEnabled(ByVal panelEnabled As Boolean, ByVal state As FormAcceptStateKind, ByVal kind As FunctionEnabledKind)
        ' The state is recorded before the condition is checked, so it is stored even for NONE.
        mState = state
        Dim enabled As Boolean
        Select Case kind
            Case FunctionEnabledKind.ALWAYS
                enabled = True
            Case FunctionEnabledKind.NOERROR
                ' Every state except INITIALIZE_ERROR passes, including UNINITIALIZE.
                enabled = (state <> FormAcceptStateKind.INITIALIZE_ERROR)
            Case FunctionEnabledKind.NODATA
                ' Or does not short-circuit here, but both operands are plain comparisons, so the
                ' result is the same.
                enabled = (state = FormAcceptStateKind.NODATA Or state = FormAcceptStateKind.DATA)
            Case FunctionEnabledKind.DATA
                enabled = (state = FormAcceptStateKind.DATA)
            ' NONE and any value not listed above both leave the button disabled.
            Case Else
                enabled = False
        End Select
        ' Both conditions must hold. With the set disabled, even an ALWAYS button is turned off.
        Me.Enabled = panelEnabled And enabled
    End Sub

End Class
