''' <summary>
''' メッセージ表示用ダイアログ
''' </summary>
''' <remarks>
''' Show はモーダルで表示し、閉じた後に ResultMessage で押されたボタンの結果を返します。
''' メッセージ中の "↓"(AppGlobal.TEXT_CRLF) は改行として表示します。
''' サウンドはダイアログが最初にアクティブになった時に再生します。
''' </remarks>
Public Class MessageDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The message label wraps at this width. When the source box is shown, this width also sets
    ''' the dialog's minimum width.
    ''' </summary>
    Private Const MESSAGE_MAX_WIDTH As Integer = 520
    Private Const SOURCE_HEIGHT As Integer = 160
    Private Const BUTTON_WIDTH As Integer = 110
    Private Const BUTTON_HEIGHT As Integer = 34
    Private Const MARGIN_SIZE As Integer = 16

#Region "内部変数"
    ''' <summary>
    ''' WithEvents is needed for the Handles clauses that wire up Click, Enter and Leave at the end
    ''' of the class.
    ''' </summary>
    Private WithEvents mButtonOK As Button
    Private WithEvents mButtonCancel As Button
    Private mPicIcon As PictureBox
    Private mLblMessage As Label
    Private mTxtSource As TextBox

    Private mMessageText As String = String.Empty
    Private mMessageSource As String = String.Empty
    Private mMessageSourceVisible As Boolean = False
    Private mMessageIcon As Icon = Nothing
    Private mSoundKind As SoundKind = SoundKind.NONE
    Private mSoundLocation As String = String.Empty
    Private mMessageClear As Boolean = False
    Private mCancelVisible As Boolean = False
    Private mFocusSetOk As Boolean = True
    Private mDefaultOk As Boolean = True
    ''' <summary>
    ''' These are the results reported for each button, and callers can change them.
    ''' </summary>
    Private mResultButtonOK As DialogResult = DialogResult.OK
    Private mResultButtonCancel As DialogResult = DialogResult.Cancel
    ''' <summary>
    ''' None means no result has been set yet. Show resets it, and OnFormClosing replaces a
    ''' remaining None.
    ''' </summary>
    Private mResultMessage As DialogResult = DialogResult.None
    ''' <summary>
    ''' Color.Empty in any of these four fields means "leave the button's current colour", as
    ''' setButtonColor checks.
    ''' </summary>
    Private mButtonBackColor As Color = Color.Empty
    Private mButtonForeColor As Color = Color.Empty
    Private mButtonFocusBackColor As Color = Color.Empty
    Private mButtonFocusForeColor As Color = Color.Empty
    ''' <summary>
    ''' This flag keeps the sound to one play per Show call, even if the dialog is activated several
    ''' times.
    ''' </summary>
    Private mSoundPlayed As Boolean = False
#End Region

    Public Sub New()
        MyBase.New()

        Me.SuspendLayout()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.ShowIcon = False
        Me.KeyPreview = True
        ' CenterParent applies when there is an Owner. Show switches to CenterScreen otherwise.
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Font = New Font("MS UI Gothic", 11.0F, FontStyle.Regular, GraphicsUnit.Point)
        Me.BackColor = SystemColors.Control
        Me.ForeColor = SystemColors.ControlText

        mPicIcon = New PictureBox()
        mPicIcon.Size = New Size(32, 32)
        mPicIcon.Location = New Point(MARGIN_SIZE, MARGIN_SIZE)
        mPicIcon.SizeMode = PictureBoxSizeMode.CenterImage

        mLblMessage = New Label()
        mLblMessage.AutoSize = True
        ' A height of 0 means no height limit, so the AutoSize label grows downward as the text
        ' wraps at 520.
        mLblMessage.MaximumSize = New Size(MESSAGE_MAX_WIDTH, 0)
        mLblMessage.BackColor = Color.Transparent

        mTxtSource = New TextBox()
        mTxtSource.Multiline = True
        mTxtSource.ReadOnly = True
        mTxtSource.WordWrap = False
        mTxtSource.ScrollBars = ScrollBars.Both
        mTxtSource.Font = New Font("MS UI Gothic", 9.0F, FontStyle.Regular, GraphicsUnit.Point)
        ' The box stays hidden until arrangeControls decides there is source text to show.
        mTxtSource.Visible = False

        mButtonOK = New Button()
        mButtonOK.Text = "OK"
        mButtonOK.Size = New Size(BUTTON_WIDTH, BUTTON_HEIGHT)
        mButtonOK.UseVisualStyleBackColor = False

        mButtonCancel = New Button()
        mButtonCancel.Text = "キャンセル"
        mButtonCancel.Size = New Size(BUTTON_WIDTH, BUTTON_HEIGHT)
        mButtonCancel.UseVisualStyleBackColor = False

        Me.Controls.Add(mPicIcon)
        Me.Controls.Add(mLblMessage)
        Me.Controls.Add(mTxtSource)
        Me.Controls.Add(mButtonOK)
        Me.Controls.Add(mButtonCancel)
        ' Positions and sizes are not set here; arrangeControls sets them on every Show.
        Me.ResumeLayout(False)
    End Sub

#Region "公開プロパティー"
    ''' <summary>OK(はい)ボタン</summary>
    Public ReadOnly Property ButtonOK() As Button
        Get
            Return mButtonOK
        End Get
    End Property
    ''' <summary>
    ''' The text is kept as given. AppGlobal.TEXT_CRLF markers are turned into line breaks only when
    ''' arrangeControls copies the text to the label.
    ''' </summary>
    Public Property MessageText() As String
        Get
            Return mMessageText
        End Get
        Set(ByVal value As String)
            mMessageText = value
        End Set
    End Property
    ''' <summary>詳細(SQL、スタックトレース等)の文字列</summary>
    Public Property MessageSource() As String
        Get
            Return mMessageSource
        End Get
        Set(ByVal value As String)
            mMessageSource = value
        End Set
    End Property
    ''' <summary>
    ''' Even when this is True, the source box appears only if MessageSource is not empty.
    ''' </summary>
    Public Property MessageSourceVisible() As Boolean
        Get
            Return mMessageSourceVisible
        End Get
        Set(ByVal value As Boolean)
            mMessageSourceVisible = value
        End Set
    End Property
    ''' <summary>
    ''' The icon is converted to a bitmap on every Show, and Nothing hides the icon area.
    ''' </summary>
    Public Property MessageIcon() As Icon
        Get
            Return mMessageIcon
        End Get
        Set(ByVal value As Icon)
            mMessageIcon = value
        End Set
    End Property
    Public Property SoundKind() As SoundKind
        Get
            Return mSoundKind
        End Get
        Set(ByVal value As SoundKind)
            mSoundKind = value
        End Set
    End Property
    ''' <summary>
    ''' This value is passed together with SoundKind to MessageEffector.PlaySound when the dialog is
    ''' first activated.
    ''' </summary>
    Public Property SoundLocation() As String
        Get
            Return mSoundLocation
        End Get
        Set(ByVal value As String)
            mSoundLocation = value
        End Set
    End Property
    ''' <summary>閉じた後にメッセージと詳細を消去する場合、True</summary>
    Public Property MessageClear() As Boolean
        Get
            Return mMessageClear
        End Get
        Set(ByVal value As Boolean)
            mMessageClear = value
        End Set
    End Property
    ''' <summary>キャンセル(いいえ)ボタンを表示する場合、True</summary>
    Public Property CancelVisible() As Boolean
        Get
            Return mCancelVisible
        End Get
        Set(ByVal value As Boolean)
            mCancelVisible = value
        End Set
    End Property
    ''' <summary>表示時に OK ボタンにフォーカスを置く場合、True(False はキャンセルボタン)</summary>
    Public Property FocusSetOk() As Boolean
        Get
            Return mFocusSetOk
        End Get
        Set(ByVal value As Boolean)
            mFocusSetOk = value
        End Set
    End Property
    ''' <summary>
    ''' ResultButtonOK is also the result when the dialog is closed without a button and no Cancel
    ''' button is shown.
    ''' </summary>
    Public Property ResultButtonOK() As DialogResult
        Get
            Return mResultButtonOK
        End Get
        Set(ByVal value As DialogResult)
            mResultButtonOK = value
        End Set
    End Property
    Public Property ResultButtonCancel() As DialogResult
        Get
            Return mResultButtonCancel
        End Get
        Set(ByVal value As DialogResult)
            mResultButtonCancel = value
        End Set
    End Property
    ''' <summary>押されたボタンの結果(ResultButtonOK または ResultButtonCancel)</summary>
    Public ReadOnly Property ResultMessage() As DialogResult
        Get
            Return mResultMessage
        End Get
    End Property
    ''' <summary>
    ''' These colours are set directly or by SetFormColor. They are read at layout time and whenever
    ''' a button gains or loses focus.
    ''' </summary>
    Public Property ButtonBackColor() As Color
        Get
            Return mButtonBackColor
        End Get
        Set(ByVal value As Color)
            mButtonBackColor = value
        End Set
    End Property
    Public Property ButtonForeColor() As Color
        Get
            Return mButtonForeColor
        End Get
        Set(ByVal value As Color)
            mButtonForeColor = value
        End Set
    End Property
    Public Property ButtonFocusBackColor() As Color
        Get
            Return mButtonFocusBackColor
        End Get
        Set(ByVal value As Color)
            mButtonFocusBackColor = value
        End Set
    End Property
    Public Property ButtonFocusForeColor() As Color
        Get
            Return mButtonFocusForeColor
        End Get
        Set(ByVal value As Color)
            mButtonFocusForeColor = value
        End Set
    End Property
#End Region

#Region "公開メソッド"
    ''' <summary>
    ''' Enter キーで押される既定のボタンを設定する
    ''' </summary>
    ''' <param name="bolOk">OK ボタンを既定にする場合、True(False はキャンセルボタン)</param>
    Public Sub SetButtonDefault(ByVal bolOk As Boolean)
        ' The flag matters only when Cancel is visible. Without Cancel, arrangeControls always
        ' makes OK the accept button.
        mDefaultOk = bolOk
    End Sub

    ''' <summary>
    ''' 所属フォームの配色をダイアログに設定する(Nothing の場合はシステムの配色)
    ''' </summary>
    Public Sub SetFormColor(ByVal frmOwner As Form)
        ' TypeOf is False for Nothing, so a missing owner falls through to the system colours.
        ' Both button foregrounds come from ThemaForeColor, and the focused background comes from
        ' ThemaFocusColor.
        If TypeOf frmOwner Is FormBasisAcceptBase Then
            Dim frmAccept As FormBasisAcceptBase = DirectCast(frmOwner, FormBasisAcceptBase)
            Me.BackColor = frmAccept.ThemaSubBackColor
            Me.ForeColor = frmAccept.ThemaSubForeColor
            mButtonBackColor = frmAccept.ThemaColor
            mButtonForeColor = frmAccept.ThemaForeColor
            mButtonFocusBackColor = frmAccept.ThemaFocusColor
            mButtonFocusForeColor = frmAccept.ThemaForeColor
        Else
            ' Concrete system colours replace any Empty values, so after this call the buttons are
            ' always recoloured.
            Me.BackColor = SystemColors.Control
            Me.ForeColor = SystemColors.ControlText
            mButtonBackColor = SystemColors.Control
            mButtonForeColor = SystemColors.ControlText
            mButtonFocusBackColor = SystemColors.Highlight
            mButtonFocusForeColor = SystemColors.HighlightText
        End If
    End Sub

    ''' <summary>
    ''' ダイアログをモーダルで表示する
    ''' </summary>
    Public Overloads Sub Show()
        ' Resetting these fields lets a reused dialog report a fresh result and play its sound
        ' again.
        mResultMessage = DialogResult.None
        mSoundPlayed = False
        ' Layout runs before ShowDialog so that the final size is known when the dialog is
        ' centred.
        arrangeControls()
        ' 所属フォームがない場合は画面の中央に表示する
        If Me.Owner Is Nothing Then Me.StartPosition = FormStartPosition.CenterScreen
        ' ShowDialog blocks until the dialog closes. By then ResultMessage has been set by a
        ' button or by OnFormClosing.
        Me.ShowDialog()
        ' Only the message and source are cleared. Other settings such as CancelVisible stay in
        ' place for the next Show.
        If mMessageClear Then
            mMessageText = String.Empty
            mMessageSource = String.Empty
        End If
    End Sub
#End Region

#Region "内部処理"
    ''' <summary>
    ''' 内容に合わせてコントロールを配置する
    ''' </summary>
    Private Sub arrangeControls()
        Dim strText As String = If(mMessageText, String.Empty)
        strText = strText.Replace(AppGlobal.TEXT_CRLF, Environment.NewLine)

        Dim intLeft As Integer = MARGIN_SIZE
        ' With an icon, the label moves right: icon Right = 16 + 32 = 48, so intLeft = 64.
        If mMessageIcon IsNot Nothing Then
            mPicIcon.Image = mMessageIcon.ToBitmap()
            mPicIcon.Visible = True
            intLeft = mPicIcon.Right + MARGIN_SIZE
        Else
            mPicIcon.Image = Nothing
            mPicIcon.Visible = False
        End If

        mLblMessage.Text = strText
        mLblMessage.ForeColor = Me.ForeColor
        ' The label starts 6 pixels below the icon's top.
        mLblMessage.Location = New Point(intLeft, MARGIN_SIZE + 6)
        ' Asking for the preferred size at the maximum width gives the wrapped size of the text.
        Dim szMessage As Size = mLblMessage.GetPreferredSize(New Size(MESSAGE_MAX_WIDTH, 0))
        mLblMessage.Size = szMessage

        Dim intBottom As Integer = Math.Max(mLblMessage.Bottom, mPicIcon.Bottom)
        ' The width is the larger of the message span and the room for two buttons, which is (110
        ' + 16) × 2 + 16 = 268. With no icon and a 300-wide message, the width is 16 + 300 + 16 =
        ' 332.
        Dim intWidth As Integer = Math.Max(intLeft + szMessage.Width + MARGIN_SIZE, (BUTTON_WIDTH + MARGIN_SIZE) * 2 + MARGIN_SIZE)

        Dim strSource As String = If(mMessageSource, String.Empty)
        ' 表示前のフォームでは子コントロールの Visible は常に False を返すため、判定は変数で行う
        Dim bolSourceVisible As Boolean = mMessageSourceVisible AndAlso strSource.Length > 0
        mTxtSource.Visible = bolSourceVisible
        If bolSourceVisible Then
            ' Visible source forces the width to at least 520 + 32 = 552, which makes the box 520
            ' wide.
            intWidth = Math.Max(intWidth, MESSAGE_MAX_WIDTH + MARGIN_SIZE * 2)
            ' CRLF is first reduced to LF, and every LF is then expanded, so mixed line endings
            ' all become NewLine without doubling. A lone CR is left as it is.
            mTxtSource.Text = strSource.Replace(vbCrLf, vbLf).Replace(vbLf, Environment.NewLine)
            mTxtSource.Location = New Point(MARGIN_SIZE, intBottom + MARGIN_SIZE)
            mTxtSource.Size = New Size(intWidth - MARGIN_SIZE * 2, SOURCE_HEIGHT)
            intBottom = mTxtSource.Bottom
        End If

        ' Buttons are right-aligned. At a width of 268, Cancel sits at 268 − 16 − 110 = 142 and OK
        ' at 142 − 16 − 110 = 16.
        Dim intTop As Integer = intBottom + MARGIN_SIZE
        mButtonCancel.Visible = mCancelVisible
        If mCancelVisible Then
            mButtonCancel.Location = New Point(intWidth - MARGIN_SIZE - BUTTON_WIDTH, intTop)
            mButtonOK.Location = New Point(mButtonCancel.Left - MARGIN_SIZE - BUTTON_WIDTH, intTop)
        Else
            mButtonOK.Location = New Point(intWidth - MARGIN_SIZE - BUTTON_WIDTH, intTop)
        End If
        ' The client height ends one margin below the button row.
        Me.ClientSize = New Size(intWidth, intTop + BUTTON_HEIGHT + MARGIN_SIZE)

        ' Both buttons start in their unfocused colours. The Enter handler then applies the focus
        ' colours to whichever button receives focus.
        setButtonColor(mButtonOK, False)
        setButtonColor(mButtonCancel, False)

        ' Esc clicks CancelButton and Enter clicks AcceptButton, so the Click handlers set the
        ' result. Without Cancel, both keys press OK.
        If mCancelVisible Then
            Me.CancelButton = mButtonCancel
            Me.AcceptButton = If(mDefaultOk, mButtonOK, mButtonCancel)
        Else
            Me.CancelButton = mButtonOK
            Me.AcceptButton = mButtonOK
        End If
    End Sub

    ''' <summary>
    ''' ボタンの配色を設定する(色の指定がない場合は変更しない)
    ''' </summary>
    Private Sub setButtonColor(ByVal btn As Button, ByVal bolFocus As Boolean)
        ' An Empty colour leaves the button unchanged, so buttons keep their default look until
        ' colours are set.
        Dim colBack As Color = If(bolFocus, mButtonFocusBackColor, mButtonBackColor)
        Dim colFore As Color = If(bolFocus, mButtonFocusForeColor, mButtonForeColor)
        If Not colBack.IsEmpty Then btn.BackColor = colBack
        If Not colFore.IsEmpty Then btn.ForeColor = colFore
    End Sub

    ''' <summary>
    ''' The position is clamped after the window is placed. With an area right of 1920, a Left of
    ''' 1800 and a Width of 300, Left becomes Min(1800, 1620) = 1620.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' 所属フォームの中央に置いた結果が画面からはみ出す場合は画面内に収める
        Dim area As Rectangle = Screen.FromControl(Me).WorkingArea
        Me.Location = New Point(Math.Max(area.Left, Math.Min(Me.Left, area.Right - Me.Width)), _
                                Math.Max(area.Top, Math.Min(Me.Top, area.Bottom - Me.Height)))
        ' Cancel receives focus only when it is visible and FocusSetOk is False. In every other
        ' case OK receives focus.
        If mCancelVisible AndAlso Not mFocusSetOk Then
            mButtonCancel.Select()
        Else
            mButtonOK.Select()
        End If
    End Sub

    ''' <summary>
    ''' Activated fires again whenever the user returns from another window, which is why
    ''' mSoundPlayed guards the sound.
    ''' </summary>
    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        MyBase.OnActivated(e)
        ' サウンドは表示ごとに1回だけ再生する
        If Not mSoundPlayed Then
            mSoundPlayed = True
            MessageEffector.PlaySound(mSoundKind, mSoundLocation)
        End If
    End Sub

    ''' <summary>
    ''' This runs only when no button set a result. Closing with the close box while Cancel is shown
    ''' gives ResultButtonCancel.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' ボタン以外で閉じられた場合(×ボタン等)は、キャンセルがあればキャンセル扱い
        If mResultMessage = DialogResult.None Then
            mResultMessage = If(mCancelVisible, mResultButtonCancel, mResultButtonOK)
        End If
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub mButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mButtonOK.Click
        ' The result is set before Close so that OnFormClosing sees it and keeps it.
        mResultMessage = mResultButtonOK
        Me.Close()
    End Sub

    Private Sub mButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mButtonCancel.Click
        mResultMessage = mResultButtonCancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gaining and losing focus swap the button between its focused and unfocused colours.
    ''' </summary>
    Private Sub Button_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles mButtonOK.Enter, mButtonCancel.Enter
        setButtonColor(DirectCast(sender, Button), True)
    End Sub

    Private Sub Button_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles mButtonOK.Leave, mButtonCancel.Leave
        setButtonColor(DirectCast(sender, Button), False)
    End Sub
#End Region

End Class
