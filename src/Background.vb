''' <summary>
''' メニュー画面(背景画面)
''' </summary>
''' <remarks>
''' ログイン後に表示され、AppGlobal.BackRef として参照されます。
''' このプログラムにある機能の画面をボタンで開き(利用できるかどうかはユーザーのグループの権限)、
''' 開いた画面の所有フォームになります。受付画面の背後では、メッセージに合わせた点滅(BackFlash)と
''' 投票区ごとの背景色(BackChange)を表示します。
''' </remarks>
Public Class Background
    Inherits FormBasis

    Private Const FORM_NAME As String = "Background"
    Private Const MENU_BUTTON_WIDTH As Integer = 200
    Private Const MENU_BUTTON_HEIGHT As Integer = 40
    ''' <summary>
    ''' Buttons per row come from the row panel's maximum width in createMenu: (200 + 6) × 4 = 824
    ''' pixels. The 6 is a button's default 3-pixel left and right margins, so a fifth button in the
    ''' same group wraps onto a second line.
    ''' </summary>
    Private Const MENU_BUTTON_COLUMNS As Integer = 4
    ''' <summary>
    ''' Fixed width of the bold group label at the start of each row. Every group's buttons
    ''' therefore start at the same horizontal position.
    ''' </summary>
    Private Const MENU_GROUP_WIDTH As Integer = 130

    ''' <summary>
    ''' メニューの項目(機能番号、表示名、画面の作成)
    ''' </summary>
    Private Class MenuEntry
        ''' <summary>
        ''' createMenu starts a new row whenever this differs from the previous entry's group.
        ''' Entries of one group must therefore sit next to each other in mEntries, or the group
        ''' would get a second row with the same label.
        ''' </summary>
        Public ReadOnly Group As String
        ''' <summary>
        ''' Permission key checked through AppGlobal.User.IsEnabled in refreshMenu and
        ''' MenuButton_Click. It is also copied as an Integer into FormBasisContents.Index of the
        ''' opened form.
        ''' </summary>
        Public ReadOnly Index As FormIndex
        Public ReadOnly Text As String
        ''' <summary>
        ''' Factory called on every click, so each opening gets a fresh form. MenuButton_Click
        ''' disposes that form after its dialog closes.
        ''' </summary>
        Public ReadOnly Create As Func(Of Form)
        Public Sub New(ByVal strGroup As String, ByVal enmIndex As FormIndex, ByVal strText As String, ByVal fncCreate As Func(Of Form))
            Group = strGroup
            Index = enmIndex
            Text = strText
            Create = fncCreate
        End Sub
    End Class

    ''' <summary>
    ''' Array order is the on-screen order of groups and buttons.
    ''' </summary>
    Private mEntries As MenuEntry()
    ''' <summary>
    ''' Set once in the constructor. BackReset, and BackChange given Color.Empty, return to it.
    ''' </summary>
    Private mDefaultBackColor As Color
    ''' <summary>
    ''' Color the form returns to when a flash ends. BackChange and BackReset change it even while a
    ''' flash is running.
    ''' </summary>
    Private mCurrentBackColor As Color
    ''' <summary>
    ''' Declared WithEvents so its Tick event is handled by mTimFlash_Tick.
    ''' </summary>
    Private WithEvents mTimFlash As Timer
    ''' <summary>
    ''' Color switches still to come in the current flash. Even values show color 1, odd values show
    ''' color 2, and 0 ends the flash.
    ''' </summary>
    Private mFlashRemain As Integer = 0
    Private mFlashColor1 As Color
    Private mFlashColor2 As Color
    ''' <summary>
    ''' Set only by the end button. OnFormClosed uses it to choose between closing the login form
    ''' and logging out.
    ''' </summary>
    Private mIsExit As Boolean = False
    ''' <summary>
    ''' Created in createMenu and filled with the login ID by refreshMenu.
    ''' </summary>
    Private mLblUser As Label
    ''' <summary>
    ''' 施設一覧に渡す色の参照(施設一覧は参照元の画面とユーザーの権限で削除・CSV取込・出力を表示する)
    ''' </summary>
    Private mBtnColorRef As New ControlBasisButton()
    ''' <summary>
    ''' Added hidden to this form in the constructor. Together with mBtnColorRef, the same two
    ''' instances are passed to every 施設一覧 created from the menu.
    ''' </summary>
    Private mTxtColorRef As New ControlBasisTextbox()

    Public Sub New()
        MyBase.New()
        Me.Name = FORM_NAME
        Me.Text = My.Resources.Resources.Title
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.WindowState = FormWindowState.Maximized
        Me.MinimumSize = New Size(800, 600)
        Me.Size = New Size(1024, 768)
        Me.Font = New Font("MS UI Gothic", 12.0F, FontStyle.Regular, GraphicsUnit.Point)
        Me.BackColor = Color.FromArgb(230, 236, 244)
        ' Captured after BackColor is assigned, so the default is this light blue-gray.
        mDefaultBackColor = Me.BackColor
        mCurrentBackColor = mDefaultBackColor
        mTimFlash = New Timer()

        ' The lambdas run only at click time. The 施設一覧 lambda therefore reads the two
        ' color-reference fields, which are initialized before the constructor body runs. Two 設定
        ' entries share FormIndex.設計_アカウント, so one permission enables or disables both the account
        ' and account-group buttons.
        mEntries = New MenuEntry() { _
            New MenuEntry("受付", FormIndex.商会_検索登録, "投票受付", Function() New 商会_検索登録()), _
            New MenuEntry("帳票", FormIndex.帳票_メニュー, "帳票", Function() New 帳票メニュー()), _
            New MenuEntry("情報修正", FormIndex.修正_投票情報, "投票情報修正", Function() New 情報修正_投票情報修正(Long.MinValue, String.Empty, Date.MinValue)), _
            New MenuEntry("マスタ登録", FormIndex.登録_管轄区, "管轄区設定", Function() New マスタ登録_管轄区()), _
            New MenuEntry("マスタ登録", FormIndex.登録_多目的, "マスタ登録", Function() New マスタ登録_多目的()), _
            New MenuEntry("マスタ登録", FormIndex.登録_施設, "施設登録", Function() New 施設一覧(施設一覧.TargetKind.ALL, mBtnColorRef, mTxtColorRef)), _
            New MenuEntry("ホスト連携", FormIndex.連携_名簿取込, "名簿データ取込", Function() New ホスト連携_名簿データ取込()), _
            New MenuEntry("ホスト連携", FormIndex.連携_ホスト転送, "ホスト転送", Function() New ホスト連携_ホスト転送()), _
            New MenuEntry("ホスト連携", FormIndex.連携_当日取込, "当日用合算処理", Function() New 上流連携_当日用合算処理()), _
            New MenuEntry("サーバー管理", FormIndex.管理_バックアップ, "バックアップ", Function() New サーバー管理_バックアップ()), _
            New MenuEntry("サーバー管理", FormIndex.管理_リストア, "リストア", Function() New サーバー管理_リストア()), _
            New MenuEntry("サーバー管理", FormIndex.管理_初期化, "初期化", Function() New サーバー管理_初期化()), _
            New MenuEntry("設定", FormIndex.設計_バーコード, "バーコード設定", Function() New バーコード設定()), _
            New MenuEntry("設定", FormIndex.設計_受付制御, "受付画面制御設定", Function() New 受付画面制御設定()), _
            New MenuEntry("設定", FormIndex.設計_アカウント, "アカウント設定", Function() New アカウント設定_一覧()), _
            New MenuEntry("設定", FormIndex.設計_アカウント, "アカウントグループ設定", Function() New アカウントグループ設定()), _
            New MenuEntry("設定", FormIndex.設計_動作区分, "システム動作区分", Function() New システム動作区分()), _
            New MenuEntry("設定", FormIndex.設計_詳細, "詳細設定", Function() New 詳細設定()), _
            New MenuEntry("設定", FormIndex.設計_端末, "端末情報登録", Function() New 端末情報登録()) _
        }

        ' Must come after mEntries is assigned, because createMenu iterates it.
        createMenu()
        mTxtColorRef.Visible = False
        Me.Controls.Add(mTxtColorRef)
    End Sub

#Region "メニュー"
    ''' <summary>
    ''' メニューのボタンを作成する(グループごとに1行)
    ''' </summary>
    Private Sub createMenu()
        ' Layout is suspended while the panels are built. ResumeLayout(True) at the end then
        ' performs it once.
        Me.SuspendLayout()

        Dim pnlMenu As New FlowLayoutPanel()
        ' Top-down without wrapping stacks the title, user label, group rows and end buttons
        ' vertically.
        pnlMenu.FlowDirection = FlowDirection.TopDown
        pnlMenu.WrapContents = False
        ' GrowAndShrink makes the panel's size follow its content, which centerMenu relies on for
        ' centering.
        pnlMenu.AutoSize = True
        pnlMenu.AutoSizeMode = AutoSizeMode.GrowAndShrink
        pnlMenu.BackColor = Color.Transparent

        Dim lblTitle As New Label()
        lblTitle.AutoSize = True
        lblTitle.Font = New Font(Me.Font.FontFamily, 20.0F, FontStyle.Bold)
        lblTitle.Text = My.Resources.Resources.Title
        lblTitle.Margin = New Padding(3, 3, 3, 12)
        pnlMenu.Controls.Add(lblTitle)

        ' Text stays empty until refreshMenu runs from OnLoad.
        mLblUser = New Label()
        mLblUser.AutoSize = True
        mLblUser.Margin = New Padding(3, 0, 3, 12)
        pnlMenu.Controls.Add(mLblUser)

        ' グループごとに1行(グループ名と、折り返して並ぶボタン)
        Dim pnlRow As FlowLayoutPanel = Nothing
        Dim strGroup As String = Nothing
        ' strGroup starts as Nothing and Equals(Nothing) is False. The first entry therefore
        ' always creates a row, so pnlRow is set before any button is added to it.
        For Each entry As MenuEntry In mEntries
            If Not entry.Group.Equals(strGroup) Then
                strGroup = entry.Group
                Dim pnlGroup As New FlowLayoutPanel()
                pnlGroup.AutoSize = True
                pnlGroup.AutoSizeMode = AutoSizeMode.GrowAndShrink
                pnlGroup.WrapContents = False
                Dim lblGroup As New Label()
                lblGroup.AutoSize = False
                lblGroup.Size = New Size(MENU_GROUP_WIDTH, MENU_BUTTON_HEIGHT)
                lblGroup.TextAlign = ContentAlignment.MiddleLeft
                lblGroup.Font = New Font(Me.Font, FontStyle.Bold)
                lblGroup.Text = strGroup
                pnlGroup.Controls.Add(lblGroup)
                pnlRow = New FlowLayoutPanel()
                pnlRow.AutoSize = True
                pnlRow.AutoSizeMode = AutoSizeMode.GrowAndShrink
                ' Wrapping plus the MaximumSize width below limits a row to four buttons before it
                ' continues on a new line.
                pnlRow.WrapContents = True
                pnlRow.MaximumSize = New Size((MENU_BUTTON_WIDTH + 6) * MENU_BUTTON_COLUMNS, 0)
                pnlRow.Margin = New Padding(0)
                pnlGroup.Controls.Add(pnlRow)
                pnlMenu.Controls.Add(pnlGroup)
            End If
            Dim btn As New Button()
            btn.Text = entry.Text
            btn.Size = New Size(MENU_BUTTON_WIDTH, MENU_BUTTON_HEIGHT)
            ' The entry in Tag is how MenuButton_Click finds what to open. It is also how
            ' getMenuButtons tells menu buttons apart from the logout and end buttons, which have
            ' no Tag.
            btn.Tag = entry
            btn.BackColor = SystemColors.Control
            AddHandler btn.Click, AddressOf MenuButton_Click
            pnlRow.Controls.Add(btn)
        Next

        Dim pnlEnd As New FlowLayoutPanel()
        pnlEnd.AutoSize = True
        pnlEnd.AutoSizeMode = AutoSizeMode.GrowAndShrink
        pnlEnd.Margin = New Padding(3, 24, 3, 3)
        Dim btnLogout As New Button()
        btnLogout.Text = "ログアウト"
        btnLogout.Size = New Size(MENU_BUTTON_WIDTH, MENU_BUTTON_HEIGHT)
        btnLogout.BackColor = SystemColors.Control
        AddHandler btnLogout.Click, AddressOf BtnLogout_Click
        Dim btnEnd As New Button()
        btnEnd.Text = "終了"
        btnEnd.Size = New Size(MENU_BUTTON_WIDTH, MENU_BUTTON_HEIGHT)
        btnEnd.BackColor = SystemColors.Control
        AddHandler btnEnd.Click, AddressOf BtnEnd_Click
        pnlEnd.Controls.Add(btnLogout)
        pnlEnd.Controls.Add(btnEnd)
        pnlMenu.Controls.Add(pnlEnd)

        Me.Controls.Add(pnlMenu)
        ' The menu is re-centered when the window is resized and when the panel's own size
        ' changes, for example after layout or a font change.
        AddHandler Me.Resize, Sub() centerMenu(pnlMenu)
        AddHandler pnlMenu.SizeChanged, Sub() centerMenu(pnlMenu)
        Me.ResumeLayout(True)
    End Sub

    Private Sub centerMenu(ByVal pnlMenu As Control)
        ' For example, a client width of 1024 and a panel width of 900 give x = 62. If the panel
        ' is wider than the client area, Math.Max keeps x at 0 so the left edge stays visible.
        pnlMenu.Location = New Point(Math.Max(0, (Me.ClientSize.Width - pnlMenu.Width) \ 2), _
                                     Math.Max(0, (Me.ClientSize.Height - pnlMenu.Height) \ 2))
    End Sub

    ''' <summary>
    ''' ユーザーの権限に合わせてメニューを使用可否にする
    ''' </summary>
    Private Sub refreshMenu()
        ' Runs from OnLoad, after login, so it reflects the current user.
        mLblUser.Text = "ログインＩＤ：" & AppGlobal.User.UserID
        For Each ctl As Control In getMenuButtons(Me)
            Dim entry As MenuEntry = DirectCast(ctl.Tag, MenuEntry)
            ' Buttons the user may not use stay visible but disabled.
            ctl.Enabled = AppGlobal.User.IsEnabled(entry.Index)
        Next
    End Sub

    ''' <summary>
    ''' Depth-first search of the whole control tree. It collects only controls whose Tag is a
    ''' MenuEntry.
    ''' </summary>
    Private Function getMenuButtons(ByVal ctlParent As Control) As List(Of Control)
        Dim lst As New List(Of Control)
        For Each ctl As Control In ctlParent.Controls
            If TypeOf ctl.Tag Is MenuEntry Then lst.Add(ctl)
            lst.AddRange(getMenuButtons(ctl))
        Next
        Return lst
    End Function

    Private Sub MenuButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim entry As MenuEntry = DirectCast(DirectCast(sender, Control).Tag, MenuEntry)
        ' Permission is checked again at click time, not just through the button's Enabled state.
        If Not AppGlobal.User.IsEnabled(entry.Index) Then Return

        Dim frm As Form = Nothing
        ' The wait cursor covers form construction, which may take time.
        Me.Cursor = Cursors.WaitCursor
        Try
            frm = entry.Create()
            If TypeOf frm Is FormBasisContents Then
                DirectCast(frm, FormBasisContents).Index = CInt(entry.Index)
            End If
            ' The cursor is restored before ShowDialog, so the wait cursor does not stay on this
            ' form while the modal form is open.
            Me.Cursor = Cursors.Default
            ' Blocks until the dialog closes and makes this form its owner.
            frm.ShowDialog(Me)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ShowErrorBox(AppGlobal.User, entry.Text & "の画面の表示中にエラーが発生しました。", ex)
        Finally
            ' Forms shown with ShowDialog are not disposed when closed, so the form is disposed
            ' here. The IsDisposed check skips forms that are already disposed.
            If frm IsNot Nothing AndAlso Not frm.IsDisposed Then frm.Dispose()
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            ' Any color set through BackChange while the screen was open returns to the default.
            ' During a running flash only mCurrentBackColor is reset, and the flash ends on the
            ' default color.
            BackReset()
        End Try
    End Sub

    Private Sub BtnLogout_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Closes without setting mIsExit, so OnFormClosed logs out and shows the login form again.
        Me.Close()
    End Sub

    Private Sub BtnEnd_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Asks for confirmation. Only a yes answer sets mIsExit before closing.
        If ShowQuestionBox(Me, My.Resources.Resources.Title & "を終了しますか？", True) Then
            mIsExit = True
            Me.Close()
        End If
    End Sub
#End Region

#Region "フォームの処理"
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Registered on load so other screens can reach BackFlash, BackChange and BackReset.
        AppGlobal.BackRef = Me
        InitializeErrorBox(Me, AppGlobal.System)
        ' メッセージ設定はログイン後のデータベースとシステム設定で作成する
        AppGlobal.Msg.CreateData()
        ' Runs after the message data is built and BackRef is set, so the menu reflects the
        ' logged-in user's permissions.
        refreshMenu()
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        ' The timer is stopped first so no Tick changes the colors of the closing form.
        mTimFlash.Enabled = False
        ' BackRef is cleared only if it still refers to this instance.
        If AppGlobal.BackRef Is Me Then AppGlobal.BackRef = Nothing
        DisposeErrorBox()
        MyBase.OnFormClosed(e)

        ' 終了はログイン画面ごと閉じ、それ以外はログアウトしてログイン画面に戻る
        If AppGlobal.LoginRef IsNot Nothing AndAlso Not AppGlobal.LoginRef.IsDisposed Then
            If mIsExit Then
                ' この画面を閉じ終えてからログイン画面(メインフォーム)を閉じる
                AppGlobal.LoginRef.BeginInvoke(New MethodInvoker(AddressOf AppGlobal.LoginRef.Close))
            Else
                ' The user is logged out before the login form is shown again.
                AppGlobal.User.Logout()
                AppGlobal.LoginRef.Show()
            End If
        End If
    End Sub
#End Region

#Region "背景画面"
    ''' <summary>
    ''' 背景を2色で点滅させる
    ''' </summary>
    ''' <param name="bytCount">点滅の回数</param>
    ''' <param name="intTime">色を切り替える間隔(ミリ秒)</param>
    ''' <param name="intColor1">1色目(RRGGBB、範囲外は現在の背景色)</param>
    ''' <param name="intColor2">2色目(RRGGBB、範囲外は現在の背景色)</param>
    ''' <param name="bolForce">非表示でも点滅させる場合、True(呼び出し元で判定)</param>
    Public Sub BackFlash(ByRef bytCount As Byte, ByRef intTime As Short, ByRef intColor1 As Integer, ByRef intColor2 As Integer, ByRef bolForce As Boolean)
        ' Any running flash is cancelled and the current color restored, so a new call always
        ' starts cleanly.
        mTimFlash.Enabled = False
        Me.BackColor = mCurrentBackColor
        ' A count of 0 only stops a running flash.
        If bytCount < 1 Then Return

        mFlashColor1 = toColor(intColor1)
        mFlashColor2 = toColor(intColor2)
        ' Each flash is two color switches. For example, a count of 3 gives 6: color 1 is shown
        ' now, then ticks 5, 3 and 1 show color 2, ticks 4 and 2 show color 1, and tick 0 restores
        ' mCurrentBackColor. Byte × Integer is computed as Integer, so 255 gives 510.
        mFlashRemain = bytCount * 2
        ' Timer.Interval must be at least 1. A zero or negative interval is therefore raised to 1
        ' millisecond.
        mTimFlash.Interval = Math.Max(1, CInt(intTime))
        Me.BackColor = mFlashColor1
        mTimFlash.Enabled = True
    End Sub

    Private Function toColor(ByVal intRRGGBB As Integer) As Color
        ' Values outside 0 to &HFFFFFF fall back to the current background color. For example, -1
        ' leaves that half of the flash at the current color.
        If intRRGGBB < 0 OrElse intRRGGBB > &HFFFFFF Then
            Return mCurrentBackColor
        End If
        ' The OR sets alpha to 255. For example, &H00FF00 becomes opaque green.
        Return Color.FromArgb(&HFF000000 Or intRRGGBB)
    End Function

    Private Sub mTimFlash_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimFlash.Tick
        ' Decremented before choosing the color, so the first tick after BackFlash moves from
        ' color 1 to color 2.
        mFlashRemain -= 1
        If mFlashRemain <= 0 Then
            mTimFlash.Enabled = False
            Me.BackColor = mCurrentBackColor
        ElseIf mFlashRemain Mod 2 = 0 Then
            Me.BackColor = mFlashColor1
        Else
            Me.BackColor = mFlashColor2
        End If
    End Sub

    ''' <summary>
    ''' 背景色を変える(受付画面で背景画面を使用する設定の場合)
    ''' </summary>
    Public Sub BackChange(ByVal colBack As Color)
        ' Ignored unless the system setting says the acceptance screen uses this background. It is
        ' also ignored before the system settings exist.
        If AppGlobal.System Is Nothing OrElse Not AppGlobal.System.AcceptUseBackground Then Return
        ' Color.Empty means no district color, so the default color is used instead.
        If colBack.IsEmpty Then colBack = mDefaultBackColor
        mCurrentBackColor = colBack
        ' While a flash is running only mCurrentBackColor is stored. The flash's last tick then
        ' applies it.
        If Not mTimFlash.Enabled Then Me.BackColor = colBack
    End Sub

    ''' <summary>
    ''' 背景色を元に戻す
    ''' </summary>
    Public Sub BackReset()
        ' Same rule as BackChange: during a flash only the target color is reset.
        mCurrentBackColor = mDefaultBackColor
        If Not mTimFlash.Enabled Then Me.BackColor = mDefaultBackColor
    End Sub
#End Region

End Class
