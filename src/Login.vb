' Runs the application's start-up login screen. On first display it creates the shared database,
' settings and user objects, then connects to the database, falling back to a sub server after a
' ping check and the user's confirmation. It applies a series of check-then-change schema and
' master-data updates, and then either shows the login fields or, with single sign-on, logs in
' automatically. A successful login hides this form and opens Background as an owned window, while
' a login through the setting button opens the connection-setting dialog instead. mInitialized
' records that connecting and reading succeeded, and closing this form disposes the shared DB
' connection.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.IO
Imports System.Net.NetworkInformation

Public Class Login
    Inherits FormBasis

#Region "定数宣言"
    Private Const CLIANT_WIDTH As Integer = 560     ' このフォームのクライアント幅
    Private Const CLIANT_HEIGHT As Integer = 380    ' このフォームのクライアント高さ
    ''' <summary>
    ''' appSettings key whose value showSystemInformation puts in LblConfig; a missing key shows an
    ''' empty label.
    ''' </summary>
    Private Const KEY_CONFIG As String = "ConfigStr"
    ''' <summary>
    ''' Together with IMAGE_DIRECTORY_SUB and IMAGE_FILE_NAME this forms the path
    ''' Image\Menu\LoginBack.png under the startup folder, which the constructor loads as the
    ''' background.
    ''' </summary>
    Private Const IMAGE_DIRECTORY As String = "Image"
    Private Const IMAGE_DIRECTORY_SUB As String = "Menu"
    Private Const IMAGE_FILE_NAME As String = "LoginBack.png"
#End Region


    ''' <summary>
    ''' Becomes True only when startConnect finishes all its reads. After that, startConnect returns
    ''' True without reconnecting, and Form_Shown takes the logout-and-restore path instead of
    ''' connecting.
    ''' </summary>
    Private mInitialized As Boolean = False

#Region "イベントプロシージャ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Dim intIndex As Integer
        Dim strBackImagePath As String
        Dim iee As Exception

        ' Log出力指定
        RunDebug = False
        ' RunDebug becomes True only when one argument equals "DEBUG" exactly (case-sensitive); it
        ' gates the error boxes in the polls-code lookups and in the terminal-save step.
        For intIndex = 0 To My.Application.CommandLineArgs.Count - 1
            If My.Application.CommandLineArgs(intIndex).Equals("DEBUG") Then
                RunDebug = True
                Exit For
            End If
        Next

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' フォーム初期設定
        SetWindowSize(CLIANT_WIDTH, CLIANT_HEIGHT)

        ' 背景画像取得ディレクトリパスの取得
        strBackImagePath = Path.Combine(Application.StartupPath, Path.Combine(IMAGE_DIRECTORY, IMAGE_DIRECTORY_SUB))

        ' Any failure to load the image leaves the background empty, and the next lines then make
        ' LblTitle visible, so the screen still shows a title.
        Try
            ' 背景画像の取得
            Me.BackgroundImage = Image.FromFile(Path.Combine(strBackImagePath, IMAGE_FILE_NAME))
            Me.BackgroundImageLayout = ImageLayout.Stretch
        Catch iee
            Me.BackgroundImage = Nothing
        End Try

        Me.LblTitle.Text = My.Resources.Resources.Title
        LblTitle.Visible = BackgroundImage Is Nothing

        ' ボタンの配置
        BtnSetting.Left = BtnLogin.Left
        BtnSetting.Top = BtnLogin.Top
        BtnSetting.Visible = False

        ' 本フォームへの参照の設定
        LoginRef = Me

        mInitialized = False
    End Sub

    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEnd.Click
        ' Close raises Form_FormClosing, which asks for confirmation while this form is visible.
        Me.Close()
    End Sub

    ''' <summary>
    ''' ログインボタン
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLogin.Click, BtnSetting.Click
        ' Shared handler for both stacked buttons. It always logs in first, and only then does
        ' sender decide between the connection-setting dialog (BtnSetting) and the menu
        ' (BtnLogin).
        Dim vntLoginID As String
        Dim vntPassword As String
        Dim iee As MessageDialogErrorException
        Dim mnfrm As Background
        Dim fstp As 端末情報登録_接続設定

        ' ログインＩＤが無入力の場合エラー
        vntLoginID = TxtLoginID.Text.Trim
        If vntLoginID.Length < 1 Then
            ShowErrorBox(Nothing, "ログインＩＤを入力してください。")
            TxtLoginID.Focus()
            Return
        End If

        ' ログイン処理開始
        vntPassword = TxtPassword.Text.Trim
        ' Any exception other than MessageDialogErrorException is wrapped in ExceptionCommon, so
        ' both kinds of failure reach the same ShowErrorBox call. The last argument is True unless
        ' the system setting omits passwords.
        iee = Nothing
        Try
            User.Login(vntLoginID, vntPassword, DB, Not AppGlobal.System.LoginPasswordOmit)
        Catch iee2 As MessageDialogErrorException
            iee = iee2
        Catch dle2 As Exception
            iee = New ExceptionCommon(dle2.Message, dle2)
        End Try

        ' ログイン失敗
        If Not iee Is Nothing Then
            ShowErrorBox(Nothing, iee)
            ' Re-enabling the fields matters when single sign-on locked them in startConnect, so
            ' the user can correct the ID by hand after a failed automatic login.
            TxtLoginID.Enabled = True
            TxtPassword.Enabled = True
            TxtLoginID.Focus()
            Return
        End If

        ' ログイン成功
        ' 設定
        If sender.Equals(BtnSetting) Then
            ' The form is disabled while the modal dialog runs. Afterwards, if a connection
            ' setting exists, startConnect builds the connection and on success swaps BtnSetting
            ' for BtnLogin; a failed connection closes the application. The handler returns either
            ' way, so this path never opens the menu.
            Enabled = False
            fstp = New 端末情報登録_接続設定
            fstp.ShowDialog(Me)
            Enabled = True
            If DB.IsSetting Then
                If Not startConnect() Then
                    Me.Close()
                End If
            End If
            Return
        End If

        ' egov運用
        If AppGlobal.System.SystemBefore = False AndAlso Terminal.Initialzed = False Then
            Select Case DB.Kind
                Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                    '　簡易設定(ローカル用)
                    If autoSaveTerminalSetting() = False Then
                        Me.Close()
                        Return
                    End If
            End Select
        End If

        ' The log directory is resolved on every login of a non-SystemBefore system, before the
        ' menu opens, once the database kind is known.
        If Not AppGlobal.System.SystemBefore Then
            If Not setOutPutPath(DB.Kind) Then
                Me.Close()
                Return
            End If
        End If

        ' The form is hidden rather than closed, so DB stays alive. Form_VisibleChanged stops the
        ' clock timer, and FormClosing skips its question while the menu is open. The menu gets
        ' this form as its owner.
        Me.Hide()
        ' メニュー画面
        mnfrm = New Background
        mnfrm.Show(Me)
        Return
    End Sub

    ''' <summary>
    ''' アプリ終了
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs only after a close that was not cancelled: it stops the clock refresh and disposes
        ' the shared DB connection that the other screens use.
        TimNow.Enabled = False

        ' データベース接続破棄
        DB.Dispose()
    End Sub

    ''' <summary>
    ''' アプリケーション閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' キャンセル
        If Me.Visible Then
            ' Only a visible login screen asks for confirmation; when the form is hidden behind
            ' the menu, the close goes ahead without a question.
            If Not ShowQuestionBox(Me, My.Resources.Resources.Title & "を終了しますか？", True) Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 画面ロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' 入力項目の初期化
        TxtLoginID.Text = String.Empty
        TxtPassword.Text = String.Empty

        ' 入力項目のロック
        TxtLoginID.Enabled = False
        TxtPassword.Enabled = False
        BtnLogin.Enabled = False
        BtnSetting.Enabled = False
        BtnEnd.Enabled = True

        ' クラスの初期化
        If DB Is Nothing Then
            ' Each shared object is created only when it does not exist yet, so objects built
            ' earlier are reused rather than replaced.
            DB = New Database
        End If
        If Format Is Nothing Then
            Format = New FormatValue
        End If
        If AppGlobal.System Is Nothing Then
            AppGlobal.System = New SystemSetting
        End If
        If Terminal Is Nothing Then
            Terminal = New TerminalSetting
        End If
        If User Is Nothing Then
            User = New UserAccount
        End If
        If Election Is Nothing Then
            Election = New ElectionInformation
        End If

        ' パソコンに設定ファイルがない場合は、設定を促す
        TxtLoginID.Visible = False
        ' Everything except the loading label stays hidden until Form_Shown has tried to connect;
        ' Form_Shown or startConnect then reveals the controls that fit the outcome.
        TxtPassword.Visible = False
        LblLoginID.Visible = False
        LblPassword.Visible = False
        BtnLogin.Visible = False
        BtnSetting.Visible = False
        BtnEnd.Visible = False
        LblLoading.Visible = True
    End Sub

    ''' <summary>
    ''' フォーム表示時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Connecting starts only after the form is on screen, so the loading label is visible
        ' during the blocking work. settingOK ends True when the main connection, the sub server
        ' or the forced setting dialog path succeeded, and only then is the polls name shown.
        Dim settingOK As Boolean = False


        ' Already-initialized path: the connection stays as it is, the user is logged out, and the
        ' end button is restored without rereading any settings.
        If mInitialized Then
            'ログアウトする(内部でログイン情報も破棄する)
            Call User.Logout()

            If AppGlobal.System.SingleSignOn Then
                TxtLoginID.Enabled = True
                TxtPassword.Enabled = True
            End If

            LblLoading.Visible = False
            BtnEnd.Visible = True

            Return
        End If

        ' 設定ファイルの内容を元にデータベース接続の作成
        If DB.IsSetting Then
            ' The main server is tried first. If that fails, changeToSubServer may try the sub
            ' server after a ping check and the user's confirmation. Without a setting file
            ' neither is tried, and settingOK stays False.
            If startConnect(0) Then
                settingOK = True
            Else
                settingOK = changeToSubServer()
            End If
        End If

        LblLoading.Visible = False
        BtnEnd.Visible = True

        If Not settingOK Then
            ' Terminal.CheckSetting decides how a missing or failed connection is handled.
            Select Case Terminal.CheckSetting
                Case CheckSettingKind.NEVER
                    ' 毎回設定を行わない
                    If DB.IsSetting Then
                        ' The message appears only when a setting existed but connecting failed;
                        ' with no setting at all the application closes without a message.
                        ShowErrorBox(Nothing, "データベース接続の設定が行われていません。")
                    End If
                    Me.Close()
                Case CheckSettingKind.FORCE
                    ' 毎回設定を行う
                    Enabled = False
                    ' Forced setting: the form is disabled while the modal dialog runs. If there
                    ' is still no setting afterwards, or connecting with it fails, the application
                    ' closes.
                    Dim fstp As New 端末情報登録_接続設定
                    fstp.ShowDialog(Me)
                    Enabled = True
                    If Not DB.IsSetting Then
                        Me.Close()
                    Else
                        If Not startConnect() Then
                            Me.Close()
                        End If
                    End If
                    settingOK = True
                Case Else
                    ' 設定する、毎回設定を要求しない
                    TxtLoginID.Visible = True
                    TxtPassword.Visible = True
                    LblLoginID.Visible = True
                    LblPassword.Visible = True
                    TxtLoginID.Enabled = True
                    TxtPassword.Enabled = True
                    ' BtnLogin stays hidden and BtnSetting is shown, so Enter and the visible
                    ' button both take the login-then-settings path of BtnLogin_Click. The user
                    ' must log in before changing the connection setting.
                    BtnLogin.Visible = False
                    BtnLogin.Enabled = True
                    BtnSetting.Visible = True
                    BtnSetting.Enabled = True
                    TxtLoginID.Focus()
            End Select
        End If

        ' 投票区名表示
        If settingOK Then PollsNameView()

    End Sub

    ''' <summary>
    ''' フォームの表示時
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Hiding (when the menu opens) stops the clock and disposes the error box. Showing again
        ' clears the password and focuses the right control. It also re-creates the error box from
        ' the current system settings, refreshes the information once and restarts the clock.
        If Not Me.Visible Then
            TimNow.Enabled = False
            DisposeErrorBox()
        Else
            If AppGlobal.System.SingleSignOn Then
                TxtLoginID.Enabled = True
                TxtPassword.Enabled = True
            End If
            If Not AppGlobal.System.LoginPasswordOmit Then
                ' パスワード入力あり設定
                TxtPassword.Text = String.Empty
                TxtPassword.Focus()
            Else
                ' パスワード入力無し設定
                BtnLogin.Focus()
            End If

            InitializeErrorBox(Me, AppGlobal.System)

            showSystemInformation()

            TimNow.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' テキストボックスKeyDown
    ''' </summary>
    ''' <param name="sender">操作されたコントロール</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub TxtInput_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtPassword.KeyDown, TxtLoginID.KeyDown
        ' KeyData equals Keys.Enter only for a plain Enter with no modifier keys; the click goes
        ' to whichever of the two stacked buttons is visible.
        If e.KeyData = Keys.Enter Then
            ' Enterキー
            If BtnLogin.Visible Then
                BtnLogin.PerformClick()
            Else
                BtnSetting.PerformClick()
            End If

        End If
    End Sub

    ''' <summary>
    ''' タイマーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimNow_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimNow.Tick
        ' Refreshes the date/time label and the other system information on each tick; the timer
        ' runs only while the form is visible.
        showSystemInformation()
    End Sub
#End Region

#Region "プロシージャ"
    ''' <summary>
    ''' 自動保存端末設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function autoSaveTerminalSetting() As Boolean
        ' Derives a polls code from 選挙人台帳, saves it as this terminal's setting and then re-reads
        ' the terminal settings. It returns False only when that re-read fails. When no code can
        ' be derived, nothing is saved and it still returns True. A failed save is reported only
        ' in debug mode.
        Dim vntPollsCode As String
        Dim boolRet As Boolean
        Dim strSql As String
        Dim dtt As DataTable = Nothing
        Dim dra As DataRow()
        Dim errEx2 As Exception
        Dim errEx3 As Exception
        Dim drf As DataRow
        Dim intMax As Integer
        Dim intStart As Integer
        Dim strDBPath As String

        vntPollsCode = Nothing
        strSql = "SELECT DISTINCT [投票区コード] FROM [選挙人台帳];"
        Try
            ' 選挙人台帳に投票区が１つだけ登録されていたらそれに設定する。
            dtt = DB.GetDataTable(strSql)
            ' Exactly one distinct code is used directly. With several codes, and only when the
            ' system setting is initialized, the code is cut from the MDB file name. Example with
            ' PlacePollsCode 3 and DataSource "C:\data\x012.mdb" (16 chars): ".mdb" is at 12, the
            ' test 12 >= 16-4 confirms it ends the path, and Substring(9, 3) gives "012". That
            ' code must match exactly one row; otherwise the code stays Nothing.
            intMax = dtt.Rows.Count
            If intMax = 1 Then
                drf = dtt.Rows(0)
                vntPollsCode = GetString(drf.Item("投票区コード"))
            ElseIf intMax > 1 AndAlso AppGlobal.System.Initialzed Then
                ' 複数登録されているなら、現在のファイルパスをデータ源から取得し投票区コードをみてそれで更新する
                strDBPath = DB.GetConnectionStringMdb(0).DataSource
                ' Together with the next test, this length check guarantees that intStart minus
                ' PlacePollsCode is not negative, so the Substring start is valid.
                If strDBPath.Length > AppGlobal.System.PlacePollsCode + 3 Then
                    intStart = strDBPath.LastIndexOf(".mdb")
                    ' This confirms that ".mdb" (case-sensitive) ends the path; LastIndexOf
                    ' returns -1 when it is absent, which fails the test.
                    If intStart >= (strDBPath.Length() - 4) Then
                        strDBPath = strDBPath.Substring(intStart - AppGlobal.System.PlacePollsCode, AppGlobal.System.PlacePollsCode)
                        strSql = "[投票区コード]=" & GetSqlStringValue(strDBPath)
                        dra = dtt.Select(strSql)
                        If dra.Length = 1 Then
                            vntPollsCode = GetString(dra(0).Item("投票区コード"))
                        End If
                        dra = Nothing
                    End If
                End If
            End If
        Catch sqe As Exception
            If RunDebug Then ShowErrorBox(User, "選挙人台帳の情報取得中にエラーが発生しました。", sqe, strSql)
            vntPollsCode = Nothing
        Finally
            If Not dtt Is Nothing Then
                dtt.Dispose()
                dtt = Nothing
            End If
        End Try

        ' A lookup error is treated like no match: the code is Nothing and nothing is saved.
        boolRet = Not vntPollsCode Is Nothing

        If boolRet Then
            Try
                ' Save errors are swallowed here (shown only with DEBUG), so the re-read below
                ' still runs and alone decides the result.
                Terminal.ResetSaveSetting()
                Terminal.PollsCode = vntPollsCode
                Terminal.SaveSetting(DB, User)
            Catch errEx2
                If RunDebug Then ShowErrorBox(User, "端末情報の保存中にエラーが発生しました。", errEx2)
            End Try
        End If

        If boolRet Then
            Try
                Terminal.GetSetting(DB)
            Catch errEx3
                ' The message asks for a restart because the caller closes the application when
                ' this function returns False.
                ShowErrorBox(User, "端末設定の取得に失敗しました。↓" & My.Resources.Resources.Title & "を再起動してください。", errEx3)
                boolRet = False
            End Try
            If Not boolRet Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' システム情報の表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub showSystemInformation()
        Dim dtmNow As DateTime
        Dim strWorkString As String

        ' システムの日付を表示
        dtmNow = DateTime.Now
        ' Called on each timer tick and whenever the form becomes visible, so the clock label
        ' stays current to the minute. The version label joins Major.Minor.Build.Revision, e.g.
        ' 1.2.3.4.
        LblSystemNow.Text = Format.ToJP(dtmNow, "gy年M月d日 HH:mm")

        ' 端末名の表示
        LblMachineName.Text = SystemInformation.ComputerName.ToUpper

        ' バージョン情報
        LblNum.Text = "" & My.Application.Info.Version.Major & "." _
                      & My.Application.Info.Version.Minor & "." _
                      & My.Application.Info.Version.Build & "." _
                      & My.Application.Info.Version.Revision & ""

        ' ログイン画面の[Config]キーの値を表示する
        strWorkString = Configuration.ConfigurationManager.AppSettings.Item(KEY_CONFIG)
        ' AppSettings gives Nothing for a missing key, which is shown as an empty label.
        If strWorkString IsNot Nothing Then
            LblConfig.Text = strWorkString
        Else
            LblConfig.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' データベース設定ファイルからデータベース接続を作成しデータを取得する
    ''' </summary>
    ''' <remarks></remarks>
    Private Function startConnect(Optional ByVal intMainSub As Integer = -1) As Boolean
        ' Connects, loads all shared settings and then arranges the login controls. intMainSub is
        ' passed to CreatConnection: Form_Shown passes 0, changeToSubServer 1, and the
        ' setting-dialog paths the default -1. It returns True at once when already initialized,
        ' and False when there is no setting.
        Dim bolRet As Boolean

        If mInitialized Then
            Return True
        End If

        If Not DB.IsSetting Then
            Return False
        End If

        bolRet = True

        ' フォームクリック無効
        Enabled = False

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        ' DoEvents lets the disabled state and the wait cursor paint before the blocking
        ' connection work begins.
        Application.DoEvents()
        '
        Try
            ' 初めてのデータベース接続
            If Not DB.IsCreated Then
                DB.CreatConnection(intMainSub)
            End If
            ' When the probe reports an unreachable server, the connection is destroyed and False
            ' is returned, so Form_Shown can fall back to the sub server. Exceptions from the
            ' reads below are shown by the Catch.
            If DummyRead() Then
                DB.DestroyConnection()
                bolRet = False
                Exit Try
            End If

            ' 値の初期化
            valueInitializeSetting()

            ' システム設定の取得
            AppGlobal.System.GetSetting(DB)

            ' 端末設定
            Terminal.GetSetting(DB)

            ' フォーマット情報の取得
            Format.GetFormatData(DB)

            ' 選挙情報の取得
            Election.GetData(DB)

        Catch excp As Exception
            ShowErrorBox(Nothing, excp)
            bolRet = False
        End Try

        ' データの追加・更新
        If bolRet Then
            ' Schema and master-data updates run only after every read succeeded; they log their
            ' own errors and never turn the result to False.
            valueInitialize()
        End If

        ' The UI is restored on failure too, so the form is never left disabled with a wait
        ' cursor.
        LblLoading.Visible = False

        UseWaitCursor = False
        Cursor = Cursors.Default

        ' フォームクリック有効
        Enabled = True

        If Not bolRet Then Return False

        ' The flag is set only after success, so a failed attempt can be retried, as
        ' changeToSubServer does with startConnect(1).
        mInitialized = True

        InitializeErrorBox(Me, AppGlobal.System)

        ' 入力項目の初期化
        TxtLoginID.Text = String.Empty
        TxtPassword.Text = String.Empty

        ' 入力項目の表示
        LblLoginID.Visible = True
        TxtLoginID.Visible = True
        ' The ID controls are always shown; the password controls follow LoginPasswordOmit.
        If AppGlobal.System.LoginPasswordOmit Then
            ' パスワード不要
            LblPassword.Visible = False
            TxtPassword.Visible = False
        Else
            ' パスワード必要
            LblPassword.Visible = True
            TxtPassword.Visible = True
        End If

        ' With single sign-on, the ID comes from the system setting, both fields are locked and
        ' the login is triggered at once. A failed automatic login re-enables the fields in
        ' BtnLogin_Click.
        If AppGlobal.System.SingleSignOn Then
            'SSO有効の場合
            TxtLoginID.Enabled = False
            TxtPassword.Enabled = False
            TxtLoginID.Text = AppGlobal.System.SingleSignOnID
            BtnLogin.Visible = True
            BtnLogin.Enabled = True
            BtnSetting.Visible = False
            BtnSetting.Enabled = False
            BtnLogin.PerformClick()
        Else
            'SSO無効の場合
            TxtLoginID.Enabled = True
            TxtPassword.Enabled = True
            BtnLogin.Visible = True
            BtnLogin.Enabled = True
            BtnSetting.Visible = False
            BtnSetting.Enabled = False
            TxtLoginID.Focus()
        End If

        Return True
    End Function

    ''' <summary>
    ''' サーバーをサブに切り替える
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function changeToSubServer() As Boolean

        'サブ切り替えできない設定になっている場合は処理を終了
        If DB.CanChangeToSubServer = False Then
            ' Returns False without any check when the DB setting does not allow switching to the
            ' sub server.
            Return False
        End If

        'サブ切り替えできる設定になっている場合

        Dim server As String = GetServerName()
        ' Ping returns True when the main server host answers. In that case the failure lies in
        ' the connection setting or in the database itself, so no switch is offered. Only an
        ' unreachable host leads to the confirmation dialog, and only Yes continues.
        Dim isNG As Boolean = Ping(server)
        If isNG Then
            'ping が疎通する場合

            ShowErrorBox(Nothing, "データベースに接続できませんでした。" _
                 & "↓接続設定内容およびデータベースの起動状態を確認してください。")
            Return False
        End If

        'ping が疎通しない場合
        'サブ切り替え処理確認ダイアログを表示
        Dim dlgSubmove As New サブサーバ切り替え確認
        dlgSubmove.ShowDialog()
        ' The result is read from the dialog before Dispose releases it.
        Dim dlgResult As DialogResult = dlgSubmove.DialogResult
        dlgSubmove.Dispose()

        'サブ切り替えしない場合は以降の処理をすべて終了
        If dlgResult <> Windows.Forms.DialogResult.Yes Then
            Return False
        End If

        'サブ切り替え続行の場合

        'サブサーバへの切り替えを通知
        With Me.LblLoading
            ' The loading label is reused to announce the switch; startConnect hides it again when
            ' it finishes.
            .Text = "サブサーバに切り替え中です。"
            .Visible = True
        End With

        If startConnect(1) = False Then
            Return False
        End If

        'サブサーバ接続中の表示
        With Me.LblSubConnected
            ' After a successful switch, this label shows the sub-server text, and nothing in this
            ' form hides it again.
            .Text = DB.GetSettingSubConnectingShowing
            .Visible = True
        End With

        Return True

    End Function

    Private Function GetServerName() As String

        Dim index As Integer
        Dim ret As String = ""

        ' Takes the host part of the first SQL Server DataSource. Leading backslashes are trimmed
        ' and everything from the next backslash on is dropped, e.g. "\\SRV01\SQLEXPRESS" becomes
        ' "SRV01\SQLEXPRESS", the index is 5, and the result is "SRV01". A DataSource without a
        ' backslash is returned whole.
        Dim str As String = DB.GetConnectionStringSql(0).DataSource


        str = str.TrimStart("\"c)
        index = str.IndexOf("\")
        If index < 0 Then
            ret = str
        Else
            ret = str.Substring(0, index)
        End If
        Return ret

    End Function


    ''' <summary>
    ''' データベース初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub valueInitialize()
        Dim strUpdateSql1 As String
        Dim strUpdateSql2 As String
        Dim strWkString As String

        ' Brings the connected database up to the layout and master data this program reads. Each
        ' step first checks whether its change is already present, so running on every start
        ' applies each change once. sqlExecuteUpdate, sqlHasData and sqlHasTable log failures
        ' instead of throwing, so one failed step does not stop the later ones.
        If DB Is Nothing Then
            Exit Sub
        End If

        If Not DB.IsCreated Then
            Exit Sub
        End If

        ' Both date columns are set to Int32.MinValue where they are NULL or not positive. The
        ' check matches a row if either column needs it, and each UPDATE touches only its own
        ' column.
        If sqlHasData("SELECT TOP 1 * FROM 選挙人異動情報 WHERE [異動日] IS NULL OR [異動日]<=0 OR [異動届出日] IS NULL OR [異動届出日]<=0;") Then
            ' 異動日の設定がないレコードがある場合
            ' 異動日にInt.MinValueを設定
            ' 異動届出日にInt.MinValueを設定
            strUpdateSql1 = "UPDATE [選挙人異動情報] SET [異動日]=" & Int32.MinValue & " WHERE [異動日] IS NULL OR [異動日]<= 0;"
            strUpdateSql2 = "UPDATE [選挙人異動情報] SET [異動届出日]=" & Int32.MinValue & " WHERE [異動届出日] IS NULL OR [異動届出日]<= 0;"
            sqlExecuteUpdate(strUpdateSql1, strUpdateSql2)
        End If

        ' 選挙区集約の実行
        Try
            ' Errors are logged, with the SQL text carried by a MessageDialogErrorException when
            ' there is one, and initialization continues.
            Constituency.ChangeoverData(DB, User)
        Catch ex As Exception
            If TypeOf ex Is MessageDialogErrorException Then
                OnlyOutputError(User, Nothing, ex, CType(ex, MessageDialogErrorException).SqlString)
            Else
                OnlyOutputError(User, Nothing, ex, String.Empty)
            End If
        End Try

        ' グループマスタの作成・更新
        If Not User.checkGroupTable() Then
            ' The current group rows are read before the DROP. The table is then recreated with
            ' the column layout for this database kind, and the saved rows are reinserted through
            ' groupInsert.
            Dim grdt As System.Data.DataTable = User.getGroupTable
            Dim dropSql As String = "DROP TABLE グループ情報;"
            Dim creatSql As String = String.Empty

            Select Case DB.Kind
                Case DatabaseKind.SqlServer
                    ' SQL Server layout: tinyint rights columns, Japanese_CI_AS collation, and a
                    ' clustered primary key added by a second statement in the same command text.
                    ' The Jet layout below uses short columns and an inline primary key.
                    creatSql = "CREATE TABLE [グループ情報]([グループ] [nvarchar](20) COLLATE Japanese_CI_AS NOT NULL,[レベル] [tinyint] NOT NULL,"
                    creatSql &= "[R期日前受付] [tinyint] NOT NULL,[R期日前代理登録] [tinyint] NOT NULL,[R期日前入場券再発行] [tinyint] NOT NULL,"
                    creatSql &= "[R期日前返票] [tinyint] NOT NULL,[R期日前投票状況] [tinyint] NOT NULL,[R当日投票受付] [tinyint] NOT NULL,[R当日代理登録] [tinyint] NOT NULL,"
                    creatSql &= "[R当日入場券再発行] [tinyint] NOT NULL,[R当日返票] [tinyint] NOT NULL,[R入場券返戻] [tinyint] NOT NULL,[R入場券返戻世帯] [tinyint] NOT NULL,"
                    creatSql &= "[R不在受付] [tinyint] NOT NULL,[R不在交付滞在地] [tinyint] NOT NULL,[R不在交付施設] [tinyint] NOT NULL,[R不在交付施設一括] [tinyint] NOT NULL,"
                    creatSql &= "[R不在交付郵便] [tinyint] NOT NULL,[R不在交付船員（登録地）] [tinyint] NOT NULL,[R不在交付船員（指定港）] [tinyint] NOT NULL,[R不在交付国外] [tinyint] NOT NULL,"
                    creatSql &= "[R不在一般受理] [tinyint] NOT NULL,[R不在受理施設一括] [tinyint] NOT NULL,[R不在受理船員（指定港）] [tinyint] NOT NULL,[R不在受理船員（洋上）] [tinyint] NOT NULL,"
                    creatSql &= "[R不在受理南極] [tinyint] NOT NULL,[R不在返票] [tinyint] NOT NULL,[R情報修正] [tinyint] NOT NULL,[Rマスタ登録] [tinyint] NOT NULL,"
                    creatSql &= "[Rホスト連携] [tinyint] NOT NULL,[Rサーバー管理] [tinyint] NOT NULL,[R帳票] [tinyint] NOT NULL,[Rバーコード設計] [tinyint] NOT NULL,"
                    creatSql &= "[Rラベル設計] [tinyint] NOT NULL,[Rメッセージ設定] [tinyint] NOT NULL,[R受付画面制御] [tinyint] NOT NULL,[Rアカウント設定] [tinyint] NOT NULL,"
                    creatSql &= "[R動作区分] [tinyint] NOT NULL,[R詳細設定] [tinyint] NOT NULL,[R端末情報登録] [tinyint] NOT NULL,[UpdateTime] [datetime] NULL,"
                    creatSql &= "[UpdateUser] [nvarchar](20) COLLATE Japanese_CI_AS NULL);"
                    creatSql &= "ALTER TABLE [グループ情報] ADD CONSTRAINT [PK_グループ情報] PRIMARY KEY CLUSTERED ([グループ] ASC) ON [PRIMARY]"
                Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                    creatSql = "CREATE TABLE グループ情報([グループ] text(20) NOT NULL PRIMARY KEY,[レベル] byte NOT NULL,[R期日前受付] short NOT NULL,[R期日前代理登録] short NOT NULL,[R期日前入場券再発行] short NOT NULL,"
                    creatSql &= "[R期日前返票] short NOT NULL,[R期日前投票状況] short NOT NULL,[R当日投票受付] short NOT NULL,[R当日代理登録] short NOT NULL,[R当日入場券再発行] short NOT NULL,"
                    creatSql &= "[R当日返票] short NOT NULL,[R入場券返戻] short NOT NULL,[R入場券返戻世帯] short NOT NULL,[R不在受付] short NOT NULL,[R不在交付滞在地] short NOT NULL,"
                    creatSql &= "[R不在交付施設] short NOT NULL,[R不在交付施設一括] short NOT NULL,[R不在交付郵便] short NOT NULL,[R不在交付船員（登録地）] short NOT NULL,[R不在交付船員（指定港）] short NOT NULL,"
                    creatSql &= "[R不在交付国外] short NOT NULL,[R不在一般受理] short NOT NULL,[R不在受理施設一括] short NOT NULL,[R不在受理船員（指定港）] short NOT NULL,[R不在受理船員（洋上）] short NOT NULL,"
                    creatSql &= "[R不在受理南極] short NOT NULL,[R不在返票] short NOT NULL,[Rホスト連携] short NOT NULL,[Rサーバー管理] short NOT NULL,[R情報修正] short NOT NULL,[Rマスタ登録] short NOT NULL,"
                    creatSql &= "[R帳票] short NOT NULL,[Rバーコード設計] short NOT NULL,[Rラベル設計] short NOT NULL,[Rメッセージ設定] short NOT NULL,[R受付画面制御] short NOT NULL,[Rアカウント設定] short NOT NULL,"
                    creatSql &= "[R動作区分] short NOT NULL,[R詳細設定] short NOT NULL,[R端末情報登録] short NOT NULL,[UpdateTime] date NULL,[UpdateUser] text(20)  NULL)"
            End Select
            ' DROP and CREATE run in the same transaction per connection, and sqlExecuteUpdate
            ' rolls it back if either statement fails.
            sqlExecuteUpdate(dropSql, creatSql)
            User.groupInsert(grdt)
        End If

        ' 請求方法ラベル追加
        If Not sqlHasData("SELECT TOP 1 * FROM ラベル項目マスタ WHERE ID = 'LBM00' AND CodeI = 25;") Then
            ' SQL文生成
            strUpdateSql1 = "INSERT INTO ラベル項目マスタ([ID],[CodeI],[DataI],[DataS],[UpdateTime],[UpdateUser]) VALUES"
            ' Label rows LBM00/25 and LBM00/26 are inserted only when missing, with the server
            ' time from DB.GetServerNowSql and the update user '634' as written.
            strUpdateSql1 &= " ('LBM00', 25, 0,'請求方法', " & DB.GetServerNowSql & ", '634');"
            '実行
            sqlExecuteUpdate(strUpdateSql1)
        End If

        ' 投票所名称追加
        If Not sqlHasData("SELECT TOP 1 * FROM ラベル項目マスタ WHERE ID = 'LBM00' AND CodeI = 26;") Then
            ' SQL文生成
            strUpdateSql1 = "INSERT INTO ラベル項目マスタ([ID],[CodeI],[DataI],[DataS],[UpdateTime],[UpdateUser]) VALUES"
            strUpdateSql1 &= " ('LBM00', 26 , 0,'投票所名称', " & DB.GetServerNowSql & ", '634');"
            '実行
            sqlExecuteUpdate(strUpdateSql1)
        End If

        ' 期日前帳票ビュー追加
        If Not sqlHasTable("期日前帳票リスト関連マスタ") Then
            ' SQL文生成
            sqlExecuteUpdate("CREATE VIEW 期日前帳票リスト関連マスタ AS (SELECT * FROM 汎用マスタ WHERE [ID]='PBT01');",
                             "CREATE VIEW 期日前帳票統計関連マスタ AS (SELECT * FROM 汎用マスタ WHERE [ID]='PBT02');")
            ' Only the first view name of each group is tested, so the other views of that group
            ' are created together with it.
            sqlExecuteUpdate("CREATE VIEW 期日前帳票提出書類関連マスタ AS (SELECT * FROM 汎用マスタ WHERE [ID]='PBT03');",
                             "CREATE VIEW 期日前帳票その他関連マスタ AS (SELECT * FROM 汎用マスタ WHERE [ID]='PBT04');")
        End If
        ' 当日帳票ビュー追加
        If Not sqlHasTable("当日帳票状況関連マスタ") Then
            ' SQL文生成
            sqlExecuteUpdate("CREATE VIEW 当日帳票状況関連マスタ AS (SELECT * FROM 汎用マスタ WHERE [ID]='PBT11');",
                             "CREATE VIEW 当日帳票投票数関連マスタ AS (SELECT * FROM 汎用マスタ WHERE [ID]='PBT12');")
        End If

        ' 期日前帳票ボタンマスタビュー削除
        If sqlHasTable("期日前帳票ボタンマスタ") Then
            ' Old views are dropped only when present, so the DROP is not attempted on a database
            ' that lacks them.
            sqlExecuteUpdate("DROP VIEW 期日前帳票ボタンマスタ;")
        End If
        ' 当日帳票ボタンマスタビュー削除
        If sqlHasTable("当日帳票ボタンマスタ") Then
            sqlExecuteUpdate("DROP VIEW 当日帳票ボタンマスタ;")
        End If

        '入場券再発行理由マスタの作成・更新
        If Not sqlHasTable("入場券再発行理由マスタ") Then
            ' Rows are copied from 入場券返送理由マスタ into SENCOM under c_id 'R9' only when no R9 rows
            ' exist yet, and the column change runs only in that case too. The view itself is
            ' created whenever it is missing.
            If Not sqlHasData("SELECT TOP 1 * FROM SENCOM WHERE [c_id]='R9';") Then
                strWkString = String.Empty
                Dim dtb As DataTable = Nothing
                Try
                    ' 入場券返送理由マスタのデータを取得
                    strWkString = "SELECT * FROM 入場券返送理由マスタ;"
                    dtb = DB.GetDataTable(strWkString)
                    ' Each row goes through its own sqlExecuteUpdate call, so a failed insert
                    ' rolls back only that row. Every value is quoted through GetSqlStringValue.
                    For Each drf As DataRow In dtb.Rows
                        strWkString = "INSERT INTO SENCOM([c_id],[c_key],[c_skey],[c_data])" _
                                    & " VALUES ('R9'," _
                                    & GetSqlStringValue(GetString(drf.Item("c_key"))) & "," _
                                    & GetSqlStringValue(GetString(drf.Item("c_skey"))) & "," _
                                    & GetSqlStringValue(GetString(drf.Item("c_data"))) & ");"
                        sqlExecuteUpdate(strWkString)
                    Next
                    dtb.Dispose()
                    dtb = Nothing
                Catch ex As Exception
                    ' strWkString holds the SELECT or the last INSERT built before the error, so
                    ' the log names that statement.
                    OnlyOutputError(User, Nothing, ex, strWkString)
                End Try
                ' 入場券返送情報の入場券返送理由列を変更
                sqlExecuteUpdate("ALTER TABLE 入場券返送情報 ALTER COLUMN 入場券返送理由 nvarchar(14) NULL;")
            End If
            sqlExecuteUpdate("CREATE VIEW 入場券再発行理由マスタ AS (SELECT * FROM SENCOM WHERE [c_id]='R9');")
        End If

        ' 自治体情報マスタの作成・更新
        If Not sqlHasTable("自治体情報マスタ") Then
            sqlExecuteUpdate("CREATE VIEW 自治体情報マスタ AS (SELECT * FROM 汎用マスタ WHERE [ID]='USR00');")
        End If

        '施設マスタの敬称の空文字と"NULL"文字列を"様"に訂正する。
        If sqlHasData("SELECT TOP 1 * FROM [施設マスタ] WHERE [c_swk]= '' OR [c_swk] = 'NULL';") Then
            ' Both an empty string and the literal text 'NULL' in c_swk are replaced by '様'.
            strUpdateSql1 = "UPDATE [施設マスタ] SET [c_swk]='様' WHERE [c_swk]= '' OR [c_swk] = 'NULL';"
            sqlExecuteUpdate(strUpdateSql1)
        End If

        '異動事由抄本表記設定の追加
        If Not sqlHasData("SELECT TOP 1 * FROM [汎用マスタ] WHERE [ID]= 'SET00' AND [CodeS] = 'CHT00';") Then
            strUpdateSql1 = String.Empty
            ' The setting row SET00/CHT00 is added with DataI -1 and an empty 設定端末, only when it
            ' is missing.
            strUpdateSql1 = "INSERT INTO 汎用マスタ([ID],[設定端末],[CodeS],[DataI],[DataS],[UpdateTime],[UpdateUser])" _
                          & " VALUES ('SET00','','CHT00',-1,'異動事由抄本表記'," & DB.GetServerNowSql & ",'634');"
            sqlExecuteUpdate(strUpdateSql1)
        End If

        '投票状態短縮名の訂正
        If sqlHasData("SELECT TOP 1 * FROM [汎用マスタ] WHERE [ID]= 'SET00' AND [CodeS] = 'TJO00' AND [DataS] = '投票状態短縮名';") Then
            strWkString = String.Empty
            ' DataS is renamed only while the old name is still present, so the rename runs once.
            strWkString = "UPDATE [汎用マスタ] SET [DataS]='投票状態抄本表記' WHERE [ID]= 'SET00' AND [CodeS] = 'TJO00';"
            sqlExecuteUpdate(strWkString)
        End If

        '返票事由棄権の名称変更
        If sqlHasData("SELECT TOP 1 * FROM [返票事由マスタ] WHERE [c_key]= '0' AND [c_data] = '棄権返送';") Then
            strWkString = String.Empty
            ' The check requires the old name, while the UPDATE itself matches on c_key '0' only.
            strWkString = "UPDATE [返票事由マスタ] SET [c_data]='棄権' WHERE [c_key] = '0';"
            sqlExecuteUpdate(strWkString)
        End If

        ' The view is created only when no table or view with this name exists.
        If Not sqlHasTable("執行日別施設別不在交付件数") Then
            ' SQL文生成
            sqlExecuteUpdate("CREATE VIEW 執行日別施設別不在交付件数 AS (SELECT * FROM 汎用マスタ WHERE [ID]='SCT00');")
        End If

    End Sub

    ''' <summary>
    ''' システム起動時データベース初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub valueInitializeSetting()
        Dim strUpdateSql1 As String

        ' Runs inside startConnect before any settings are read, and returns quietly when DB or
        ' its connection is missing.
        If DB Is Nothing Then
            Exit Sub
        End If

        If Not DB.IsCreated Then
            Exit Sub
        End If

        '請求区分追加
        If (Not sqlHasData("SELECT TOP 1 * FROM [汎用マスタ] WHERE [ID]= 'WKU10' AND [CodeI] = 120;")) _
            And sqlHasData("SELECT TOP 1 * FROM [請求区分マスタ] WHERE [c_key]= '1' AND [c_data] = '直接本人';") Then
            '"電話"コードの追加
            strUpdateSql1 = "INSERT INTO 汎用マスタ([ID],[CodeI],[DataS],[UpdateTime],[UpdateUser]) VALUES"
            ' The row WKU10/120 is added only when it is missing and 請求区分マスタ still has c_key '1' =
            ' '直接本人'. Both checks always run, because And does not short-circuit.
            strUpdateSql1 &= " ('WKU10', 120 , 'V8', " & DB.GetServerNowSql & ", '634');"
            sqlExecuteUpdate(strUpdateSql1)
        End If

        '元号設定の自動更新
        valueInitializeNengo()

    End Sub

    ''' <summary>
    ''' 投票区名取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PollsNameView() As Boolean
        ' Shows the polls district name in LblPollPlace after a successful connection. The code is
        ' chosen as in autoSaveTerminalSetting: one distinct code, or the code cut from the MDB
        ' file name. The matching 投票区マスタ row then supplies c_ad2, or c_data when c_ad2 is empty.
        ' With SystemBefore True the label is cleared instead; lookup errors leave it unchanged.
        ' The function returns True in every case.
        Dim dtt As DataTable = Nothing
        Dim strSql As String
        Dim vntPollsCode As String = Nothing
        Dim dra As DataRow()
        Dim drf As DataRow
        Dim intMax As Integer
        Dim intStart As Integer
        Dim strDBPath As String

        If Not AppGlobal.System.SystemBefore Then

            strSql = "SELECT DISTINCT [投票区コード] FROM [選挙人台帳];"
            Try
                ' 選挙人台帳に投票区が１つだけ登録されていたらそれに設定する。
                dtt = DB.GetDataTable(strSql)
                intMax = dtt.Rows.Count
                If intMax = 1 Then
                    drf = dtt.Rows(0)
                    vntPollsCode = GetString(drf.Item("投票区コード"))
                ElseIf intMax > 1 AndAlso AppGlobal.System.Initialzed Then
                    ' 複数登録されているなら、現在のファイルパスをデータ源から取得し投票区コードをみてそれで更新する
                    strDBPath = DB.GetConnectionStringMdb(0).DataSource
                    If strDBPath.Length > AppGlobal.System.PlacePollsCode + 3 Then
                        intStart = strDBPath.LastIndexOf(".mdb")
                        If intStart >= (strDBPath.Length() - 4) Then
                            strDBPath = strDBPath.Substring(intStart - AppGlobal.System.PlacePollsCode, AppGlobal.System.PlacePollsCode)
                            strSql = "[投票区コード]=" & GetSqlStringValue(strDBPath)
                            dra = dtt.Select(strSql)
                            If dra.Length = 1 Then
                                vntPollsCode = GetString(dra(0).Item("投票区コード"))
                            End If
                            dra = Nothing
                        End If
                    End If
                End If
            Catch sqe As Exception
                If RunDebug Then ShowErrorBox(User, "選挙人台帳の情報取得中にエラーが発生しました。", sqe, strSql)
                vntPollsCode = Nothing
            Finally
                If Not dtt Is Nothing Then
                    dtt.Dispose()
                    dtt = Nothing
                End If
            End Try
            If vntPollsCode IsNot Nothing Then
                strSql = "SELECT * FROM 投票区マスタ WHERE c_key = " & GetSqlStringValue(vntPollsCode) & ";"
                Try
                    dtt = DB.GetDataTable(strSql)
                    ' Only an exact single match updates the label.
                    If dtt.Rows.Count = 1 Then
                        drf = dtt.Rows(0)
                        Dim ad_2 As String
                        ad_2 = GetString(drf.Item("c_ad2"))
                        If ad_2 = "" Then
                            LblPollPlace.Text = GetString(dtt.Rows(0).Item("c_data"))
                        Else
                            LblPollPlace.Text = GetString(dtt.Rows(0).Item("c_ad2"))
                        End If

                    End If
                Catch srx As Exception
                    If RunDebug Then ShowErrorBox(User, "投票区情報取得中にエラーが発生しました。", srx, strSql)
                Finally
                    If Not dtt Is Nothing Then
                        dtt.Dispose()
                        dtt = Nothing
                    End If
                End Try
            End If
        Else
            LblPollPlace.Text = ""
        End If

        Return True
    End Function

    ''' <summary>
    ''' UPDATE系SQL実行
    ''' </summary>
    ''' <param name="strSql">SQL文</param>
    ''' <remarks></remarks>
    Private Sub sqlExecuteUpdate(ByRef strSql As String)
        ' Passes Nothing as the second statement, which the two-statement form skips.
        sqlExecuteUpdate(strSql, Nothing)
    End Sub

    ''' <summary>
    ''' UPDATE系SQL実行
    ''' </summary>
    ''' <param name="strSql1">SQL文１(必須)</param>
    ''' <param name="strSql2">SQL文２</param>
    ''' <remarks></remarks>
    Private Sub sqlExecuteUpdate(ByRef strSql1 As String, ByRef strSql2 As String)

        ' Runs one or two statements on every transaction DB.GetDataTransaction returns, pairing
        ' each command with the transaction of the same index. Statement one runs on all of them
        ' before statement two: with two transactions the order is cmd(0) s1, cmd(1) s1, cmd(0)
        ' s2, cmd(1) s2. Any error rolls back every transaction; otherwise all are committed.
        ' Errors are logged, not thrown, and the connection, commands and transactions are
        ' released afterwards.
        Dim trs As DbTransaction() = Nothing
        Dim cmd As DbCommand() = Nothing
        Dim intCount As Integer
        Dim intCount2 As Integer
        Dim intCount3 As Integer
        Dim errEx As Exception
        Dim errEx2 As Exception
        Dim boolRet As Boolean
        Dim strSql3 As String

        boolRet = True
        strSql3 = String.Empty
        Try
            ' トランザクションを作成後に処理を行う
            DB.OpenConnection()
            trs = DB.GetDataTransaction(IsolationLevel.Snapshot)
            cmd = DB.GetDataCommand()

            For intCount = 0 To trs.Length - 1
                cmd(intCount).Transaction = trs(intCount)
            Next

            ' strSql3 tracks the statement currently running, so the error log names the one that
            ' failed.
            strSql3 = strSql1
            For intCount3 = 0 To trs.Length - 1
                cmd(intCount3).CommandText = strSql3
                cmd(intCount3).ExecuteNonQuery()
            Next

            ' 2つ目があれば実行
            If Not strSql2 Is Nothing AndAlso strSql2.Length > 0 Then
                strSql3 = strSql2
                For intCount3 = 0 To trs.Length - 1
                    cmd(intCount3).CommandText = strSql3
                    cmd(intCount3).ExecuteNonQuery()
                Next
            End If

        Catch errEx
            OnlyOutputError(User, Nothing, errEx, strSql3)
            boolRet = False
        End Try
        Try
            ' trs stays Nothing if opening the connection or creating the transactions failed, and
            ' then there is nothing to commit or roll back.
            If Not trs Is Nothing Then
                For intCount2 = 0 To trs.Length - 1
                    If boolRet Then
                        trs(intCount2).Commit()
                    Else
                        trs(intCount2).Rollback()
                    End If
                Next
            End If
        Catch errEx2
            OnlyOutputError(User, Nothing, errEx2, String.Empty)
            boolRet = False
        End Try
        If DB.IsOpened Then
            DB.CloseConnection()
        End If
        If Not cmd Is Nothing Then
            For intCount2 = 0 To cmd.Length - 1
                cmd(intCount2).Dispose()
                cmd(intCount2) = Nothing
            Next
            cmd = Nothing
        End If
        If Not trs Is Nothing Then
            For intCount2 = 0 To trs.Length - 1
                trs(intCount2).Dispose()
                trs(intCount2) = Nothing
            Next
            trs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' データが存在するか
    ''' </summary>
    ''' <param name="strSql">SQL文</param>
    ''' <returns>存在する場合 True</returns>
    ''' <remarks></remarks>
    Private Function sqlHasData(ByRef strSql As String) As Boolean
        Dim dtt As DataTable = Nothing
        Dim errEx As Exception
        Dim boolRet As Boolean

        ' The result is True when the query returns at least one row. A query error is logged and
        ' gives False, the same as no rows, so a step guarded by Not sqlHasData still attempts its
        ' change.
        boolRet = False
        Try
            dtt = DB.GetDataTable(strSql)

            boolRet = 0 < dtt.Rows.Count
        Catch errEx
            OnlyOutputError(User, Nothing, errEx, strSql)
            boolRet = False
        Finally
            If Not dtt Is Nothing Then
                dtt.Dispose()
                dtt = Nothing
            End If
        End Try
        Return boolRet
    End Function

    ''' <summary>
    ''' テーブルが存在するか
    ''' </summary>
    ''' <param name="strTableName">テーブル名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function sqlHasTable(ByRef strTableName As String) As Boolean
        Dim srx As MessageDialogErrorException
        Dim ex As Exception

        ' Any exception from DB.HasTable is logged, with its SQL text for a
        ' MessageDialogErrorException, and is reported as no table.
        sqlHasTable = False
        Try
            sqlHasTable = DB.HasTable(strTableName)
        Catch srx
            OnlyOutputError(User, Nothing, srx, srx.SqlString)
            sqlHasTable = False
        Catch ex
            OnlyOutputError(User, Nothing, ex, String.Empty)
            sqlHasTable = False
        End Try
    End Function

    ''' <summary>
    ''' ログ出力パス設定
    ''' </summary>
    ''' <param name="dbKind">データベース種類</param>
    ''' <returns>成否</returns>
    ''' <remarks></remarks>
    Private Function setOutPutPath(ByRef dbKind As DatabaseKind) As Boolean
        Dim bolRet As Boolean

        ' For SQL Server, the error log always goes to a log folder under the application
        ' directory. For MDB, "1" with a non-empty DataSource uses a log folder beside the MDB
        ' file, "0" uses the application's log folder, and any other value is kept as it is.
        ' RefreshSetting writes the result back, and the function returns True in every case.
        bolRet = True

        ' エラーログ出力パス
        Select Case dbKind
            Case DatabaseKind.SqlServer
                ' SQL Server
                AppGlobal.System.ErrorLogDirPath = My.Application.Info.DirectoryPath & "\log"
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                ' mdb
                Dim ccb As OleDbConnectionStringBuilder
                Dim strPath As String
                ccb = DB.GetConnectionStringMdb(0)
                strPath = ccb.DataSource
                If AppGlobal.System.ErrorLogDirPath.Equals("1") And strPath.Length > 0 Then
                    ' 選挙人台帳に書き込み
                    AppGlobal.System.ErrorLogDirPath = Path.GetDirectoryName(ccb.DataSource) & "\log"
                ElseIf AppGlobal.System.ErrorLogDirPath.Equals("0") Then
                    ' アプリケーションフォルダ
                    AppGlobal.System.ErrorLogDirPath = My.Application.Info.DirectoryPath & "\log"
                Else
                    ' 手入力
                    AppGlobal.System.ErrorLogDirPath = AppGlobal.System.ErrorLogDirPath
                End If
        End Select

        ' ログ出力パス書き込み
        AppGlobal.System.RefreshSetting()

        Return bolRet
    End Function

    ''' <summary>
    ''' サーバーのダミーリード
    ''' </summary>
    ''' <returns>サーバーが見つからない場合true</returns>
    ''' <remarks></remarks>
    Private Function DummyRead() As Boolean
        Dim strSql As String
        Dim dtt As DataTable = Nothing
        Dim srv_excp As Exception

        ' Probes the connection with a one-row read of SENCOM. It returns True only when that read
        ' fails with a server-not-found error, and False on success or on any other failure.
        DummyRead = False

        strSql = "SELECT TOP 1 * FROM SENCOM;"

        Try
            dtt = DB.GetDataTable(strSql)
        Catch srv_excp
            ' Only the server-not-found message (SqlClient's Japanese text, or Mono's "Snix_Connect"
            ' text for a connection that can't be opened) counts as an unreachable server. Any
            ' other error returns False, and startConnect goes on to the setting reads, which
            ' report it.
            If srv_excp.Message.IndexOf("サーバーが見つからないかアクセスできません。") >= 0 OrElse srv_excp.Message.IndexOf("Snix_Connect") >= 0 Then
                ' サーバーが見つからない場合
                DummyRead = True
            End If
        Finally
            If dtt IsNot Nothing Then
                dtt.Dispose()
                dtt = Nothing
            End If
        End Try
    End Function

    ' ping疎通チェック
    Private Function Ping(pHost As String) As Boolean
        ' Returns True only for a Success reply within the 3000 ms timeout. A Send exception
        ' leaves reply Nothing and counts as no answer. Every non-success is logged together with
        ' the exception, if any.
        Dim bolRet As Boolean = False

        Dim pinger As New System.Net.NetworkInformation.Ping()
        Dim reply As PingReply = Nothing
        Dim exexp As Exception = Nothing
        Dim errexp As String = ""

        Try
            reply = pinger.Send(pHost, 3000)
        Catch ex As Exception
            exexp = ex
        End Try

        If IsNothing(reply) = False Then
            If reply.Status = IPStatus.Success Then
                bolRet = True
            End If
        End If

        pinger.Dispose()

        If bolRet = False Then
            OnlyOutputError(User, errexp, exexp, "")
        End If

        Return bolRet
    End Function

    '和暦マスタの設定
    Private Function valueInitializeNengo() As Boolean
        Dim sql As String
        Dim dtt As DataTable
        Dim drf As DataRow

        '令和のデータが登録されているかのチェック
        sql = "SELECT * FROM [和暦マスタ] WHERE [c_key]='5'"
        ' Looks for c_key '5' in 和暦マスタ and, when it is absent, inserts the 令和 row into SENCOM
        ' under c_id '38'. It returns True only when it attempted that insert. An error in this
        ' first query is not caught here, so it reaches startConnect's Catch through
        ' valueInitializeSetting.
        dtt = DB.GetDataTable(sql)
        drf = dtt.AsEnumerable.FirstOrDefault

        If drf Is Nothing Then
            'データの登録処理
            sql = "INSERT INTO [SENCOM] ([c_id], [c_key], [c_skey], [c_data], [c_wk]) VALUES ('38', '5', '20190501', '令和', 'R')"
            sqlExecuteUpdate(sql)

            Return True
        End If

        Return False
    End Function


#End Region

End Class
