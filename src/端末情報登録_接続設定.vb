''' <summary>
''' A Windows Forms dialog that loads the saved database connection settings into its controls,
''' checks the user's edits and writes them back through AppGlobal.DB. Form_Load reads the database
''' kind, the terminal mode, one SQL Server connection string and two MDB connection strings, then
''' fills the controls. The change handlers keep enabled states and background colours consistent
''' and raise the edit flag mFlagEdit. BtnOK_Click checks fields in a fixed order, stopping at the
''' first problem with a message, then saves everything and applies the terminal mode. FormClosing
''' asks for confirmation while the edit flag is set, so a successful save clears it before closing.
''' </summary>
Public Class 端末情報登録_接続設定

#Region "定数"
    ''' <summary>
    ''' Inclusive bounds for the port range check in BtnOK_Click, so 0 and 65535 are both accepted.
    ''' </summary>
    Private Const PORT_NUMBER_MIN As Integer = 0
    Private Const PORT_NUMBER_MAX As Integer = 65535
#End Region

#Region "プライベート変数"
    ''' <summary>
    ''' Raised by every change handler and checked in FormClosing; Form_Load and a successful save
    ''' reset it.
    ''' </summary>
    Private mFlagEdit As Boolean
    ''' <summary>
    ''' Set in Form_Load when the form has an owner that is not a Login form; it adds the restart
    ''' notice to the save message.
    ''' </summary>
    Private mShowAttention As Boolean
    Private mFromLogin As Boolean
#End Region

#Region "コンストラクタ"
    Public Sub New()
        '
        '○　初期化処理
        '　　・InitializeComponent()の後で処理を記述してください。
        '　　・コンストラクタで登録する場合、Load時に値がクリアされないように注意してください。
        '
        'この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化処理を追加してください。

    End Sub
#End Region

    ''' <summary>
    ''' Close runs Form_FormClosing, so unsaved edits still trigger the discard prompt.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Serves both browse buttons with one OpenFileDialog; the sender decides which text box seeds
    ''' the dialog and which one receives the chosen path.
    ''' </summary>
    Private Sub BtnMdbPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMdbPath.Click, BtnMdbPathSub.Click
        If sender.Equals(BtnMdbPath) Then
            Me.OfdMdbPath.FileName = Me.TxtMdbPath.Text
        Else
            Me.OfdMdbPath.FileName = Me.TxtMdbPathSub.Text
        End If

        ' Cancelling the dialog leaves the text box unchanged.
        If Me.OfdMdbPath.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        If sender.Equals(BtnMdbPath) Then
            Me.TxtMdbPath.Text = Me.OfdMdbPath.FileName
        Else
            Me.TxtMdbPathSub.Text = Me.OfdMdbPath.FileName
        End If
    End Sub

    ''' <summary>
    ''' Each check shows an error and exits at the first failure, so no setting is written until
    ''' every check passes.
    ''' </summary>
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        '動作種類保存
        Dim modeKind As TerminalModeKind = TerminalModeKind.SERVER
        ' With SystemBefore the mode stays SERVER whatever the radios say, because Form_Load hides
        ' that group; otherwise SERVER is kept only when RdoModeServer is checked, and "neither
        ' checked" also becomes SPECIFIC.
        If Not (AppGlobal.System.SystemBefore) Then
            If Me.RdoModeSpecific.Checked Then
                modeKind = TerminalModeKind.SPECIFIC
            ElseIf Not Me.RdoModeSpecific.Checked And Not Me.RdoModeServer.Checked Then
                modeKind = TerminalModeKind.SPECIFIC
            End If
        End If

        '指定データベース種類確認
        Dim kind As DatabaseKind = DatabaseKind.None
        ' MDB with ChkMdbDouble checked maps to MdbJetDouble, plain MDB to MdbJet; kind stays None
        ' when neither kind radio is checked.
        If Me.RdoKindSql.Checked Then
            kind = DatabaseKind.SqlServer
        ElseIf Me.RdoKindMdb.Checked Then
            If Me.ChkMdbDouble.Checked Then
                kind = DatabaseKind.MdbJetDouble
            Else
                kind = DatabaseKind.MdbJet
            End If
        End If

        If kind = DatabaseKind.None Then
            Me.ShowErrorBox(AppGlobal.User, Me.GrpKind.Text)
            Me.RdoKindSql.Focus()
            Exit Sub
        End If

        'SQL系の検証
        Dim val As String
        Dim sql As String
        ' The trimmed server name drives the cross-field checks below: with it empty, any catalog,
        ' port, user ID or password entry is rejected even when MDB is selected.
        val = Me.TxtSqlServer.Text.Trim
        If val.Length < 1 AndAlso kind = DatabaseKind.SqlServer Then
            Me.ShowErrorBox(AppGlobal.User, Me.LblSqlServer.Text & "を指定してください。")
            Me.TxtSqlServer.Focus()
            Exit Sub
        End If
        ' Integer.MinValue marks "no port"; the save step appends a port only when port >= 0.
        Dim port As Integer = Integer.MinValue
        If Me.ChkSqlPort.Checked Then
            If val.Length < 1 Then
                Me.ShowErrorBox(AppGlobal.User, Me.LblSqlServer.Text & "を指定してください。")
                Me.TxtSqlServer.Focus()
                Exit Sub
            End If
            '入力チェック
            sql = Me.TxtSqlPort.Text.Trim
            If sql.Length < 1 Then
                Me.ShowErrorBox(AppGlobal.User, "ポート番号を指定してください。")
                Me.TxtSqlPort.Focus()
                Exit Sub
            End If
            ' Non-numeric text such as "14a3" fails here, while "-1" or "70000" parse and are
            ' caught by the range check that follows.
            If Not (Integer.TryParse(sql, port)) Then
                Me.ShowErrorBox(AppGlobal.User, "ポート番号には数字を入力してください。")
                Exit Sub
            End If
            If (port < PORT_NUMBER_MIN) Or (port > PORT_NUMBER_MAX) Then
                Me.ShowErrorBox(AppGlobal.User, "ポート番号には " & PORT_NUMBER_MIN.ToString & " ～ " & PORT_NUMBER_MAX.ToString & " の数値を入力してください。")
                Exit Sub
            End If
        End If
        Dim cat As String = Me.TxtSqlCatalog.Text.Trim
        ' Server and catalog must be both filled or both empty, whatever database kind is
        ' selected.
        If val.Length < 1 And cat.Length > 0 Then
            Me.ShowErrorBox(AppGlobal.User, Me.LblSqlServer.Text & "を指定してください。")
            Me.TxtSqlServer.Focus()
            Exit Sub
        ElseIf val.Length > 0 And cat.Length < 1 Then
            Me.ShowErrorBox(AppGlobal.User, Me.LblSqlCatalog.Text & "を指定してください。")
            Me.TxtSqlCatalog.Focus()
            Exit Sub
        End If
        Dim iflw As Boolean = Me.RdoSqlLoginWindows.Checked
        ' With a server given, one of the login radios must be chosen; with no server, Windows
        ' login is always an error and SQL login only when the kind is SqlServer.
        If val.Length > 0 Then
            'SQLを使う時
            If iflw = False And Me.RdoSqlLoginServer.Checked = False Then
                Me.ShowErrorBox(AppGlobal.User, Me.LblSqlLogin.Text & "を指定してください。")
                Me.RdoSqlLoginWindows.Focus()
                Exit Sub
            End If
        Else
            If iflw Or (Me.RdoSqlLoginServer.Checked And kind = DatabaseKind.SqlServer) Then
                Me.ShowErrorBox(AppGlobal.User, Me.LblSqlServer.Text & "を指定してください。")
                Me.TxtSqlServer.Focus()
                Exit Sub
            End If
        End If
        Dim sqluser As String = Me.TxtSqlUserID.Text.Trim
        If val.Length < 1 And sqluser.Length > 0 Then
            Me.ShowErrorBox(AppGlobal.User, Me.LblSqlServer.Text & "を指定してください。")
            Me.TxtSqlServer.Focus()
            Exit Sub
        End If
        ' SQL Server login under SqlServer kind requires a user ID, but an empty password passes.
        If Me.RdoSqlLoginServer.Checked And kind = DatabaseKind.SqlServer Then
            If sqluser.Length < 1 Then
                Me.ShowErrorBox(AppGlobal.User, Me.LblSqlUserID.Text & "を指定してください。")
                Me.TxtSqlServer.Focus()
                Exit Sub
            End If
        End If
        Dim sqlpass As String = Me.TxtSqlPassword.Text.Trim
        If val.Length < 1 And sqlpass.Length > 0 Then
            Me.ShowErrorBox(AppGlobal.User, Me.LblSqlServer.Text & "を指定してください。")
            Me.TxtSqlServer.Focus()
            Exit Sub
        End If

        'MDBの場合
        Dim path As String = Me.TxtMdbPath.Text.Trim
        ' The main MDB path is required for both MDB kinds.
        If path.Length < 1 AndAlso (kind = DatabaseKind.MdbJet OrElse kind = DatabaseKind.MdbJetDouble) Then
            Me.ShowErrorBox(AppGlobal.User, Me.LblMdbPath.Text & "を指定してください。")
            Me.TxtMdbPath.Focus()
            Exit Sub
        End If
        Dim pass As String = Me.TxtMdbPassword.Text.Trim
        If path.Length < 1 And pass.Length > 0 Then
            Me.ShowErrorBox(AppGlobal.User, Me.LblMdbPath.Text & "を指定してください。")
            Me.TxtMdbPath.Focus()
            Exit Sub
        End If
        Dim portsub As String
        'サブサーバー
        portsub = Me.TxtMdbPathSub.Text.Trim
        ' The sub path is required only for the simultaneous-write kind MdbJetDouble.
        If portsub.Length < 1 Then
            If kind = DatabaseKind.MdbJetDouble Then
                Me.ShowErrorBox(AppGlobal.User, Me.LblMdbPathSub.Text & "を指定してください。")
                Me.TxtMdbPathSub.Focus()
                Exit Sub
            End If
        End If
        ' A sub password without a sub path is rejected regardless of kind.
        Dim passsub As String = Me.TxtMdbPasswordSub.Text.Trim
        If portsub.Length < 1 Then
            If passsub.Length > 0 Then
                Me.ShowErrorBox(AppGlobal.User, Me.LblMdbPathSub.Text & "を指定してください。")
                Me.TxtMdbPathSub.Focus()
                Exit Sub
            End If
        End If

        '全体で保存
        Dim suc As Boolean = True
        ' Saves run in order: kind, SQL string, main MDB, sub MDB. An exception at any step skips
        ' the remaining ones and also skips the mode update and the flag reset below.
        Try
            '接続先の保存
            If port >= 0 Then
                'SQLサーバー名にポート番号を付加
                val = val & "," & port.ToString
            End If

            '接続方法の保存
            AppGlobal.DB.SaveSettingDatabaseKind(kind)

            '接続文字列の保存
            'SQLサーバー
            AppGlobal.DB.SaveConnectionStringSql(val, cat, iflw, sqluser, sqlpass, 0)

            '指定ファイルパス、パスワード保存
            'MDB
            'メインサーバー
            AppGlobal.DB.SaveConnectionStringMdb(0, path, pass)
            'サブサーバー
            AppGlobal.DB.SaveConnectionStringMdb(1, portsub, passsub)
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "指定された設定の保存に失敗しました。", ex)
            suc = False
        End Try

        ' After a failed save the form stays open with the edit flag unchanged.
        If suc = False Then Return
        ' The terminal mode is applied only after every save call has returned without an
        ' exception.
        AppGlobal.Terminal.ModeKind = modeKind

        '情報メッセージの送信
        Dim info As String = "設定を保存しました。"
        If Me.mShowAttention = True Then
            info = info & "↓保存された設定を反映するために " & My.Resources.Resources.Title & " を再起動してください。"
        End If
        Me.ShowInformationBox(Me, info)
        ' Cleared before Close so Form_FormClosing does not ask about discarding changes that were
        ' just saved.
        Me.mFlagEdit = False
        Me.Close()
    End Sub

    Private Sub BtnSubServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSubServer.Click
        ' The sub-settings form is shown modally and disposed here, because a form closed after
        ' ShowDialog is hidden rather than disposed.
        Dim sub_setting As 端末情報登録_サブ接続設定 = New 端末情報登録_サブ接続設定
        sub_setting.ShowDialog(Me)
        If sub_setting.IsDisposed = False Then
            sub_setting.Dispose()
        End If
        sub_setting = Nothing
    End Sub

    ''' <summary>
    ''' Only marks an edit; whether this box is enabled is managed by RdoKind_CheckedChanged.
    ''' </summary>
    Private Sub ChkMdbDouble_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMdbDouble.CheckedChanged
        '編集が行われた

        Me.mFlagEdit = True
    End Sub

    Private Sub ChkSqlPort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSqlPort.CheckedChanged
        'ポート番号を指定するか否か

        If Me.ChkSqlPort.Checked Then
            ' Changing Enabled raises TxtSqlPort_EnabledChanged, which recolours the box.
            Me.TxtSqlPort.Enabled = True
        Else
            Me.TxtSqlPort.Enabled = False
        End If

        '編集が行われた
        Me.mFlagEdit = True
    End Sub

    Private Sub Form_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Releases the error box prepared by InitializeErrorBox in Form_Load.
        Me.DisposeErrorBox()
    End Sub

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.mFlagEdit = True Then
            ' Answering no cancels the close and keeps the form and its edits open.
            If Me.ShowQuestionBox(Me, "変更した内容は保存されていません。" & "↓設定を終了し変更を破棄しますか？", False) = False Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub 端末情報登録_接続設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Holding Ctrl+Shift reveals all three passwords; KeyUp masks them again.
        If e.Control AndAlso e.Shift Then
            Me.TxtSqlPassword.UseSystemPasswordChar = False
            Me.TxtMdbPassword.UseSystemPasswordChar = False
            Me.TxtMdbPasswordSub.UseSystemPasswordChar = False
        End If
    End Sub

    Private Sub 端末情報登録_接続設定_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Masks again as soon as either modifier is no longer held.
        If Not (e.Control) Or Not (e.Shift) Then
            Me.TxtSqlPassword.UseSystemPasswordChar = True
            Me.TxtMdbPassword.UseSystemPasswordChar = True
            Me.TxtMdbPasswordSub.UseSystemPasswordChar = True
        End If
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before any ShowErrorBox call in the other handlers.
        Me.InitializeErrorBox(Me, AppGlobal.System)

        Dim kind As DatabaseKind = AppGlobal.DB.GetSettingDatabaseKind
        Dim sy As TerminalModeKind = AppGlobal.Terminal.ModeKind
        ' With SystemBefore the display always shows SERVER mode, matching what BtnOK_Click saves.
        If AppGlobal.System.SystemBefore Then
            sy = TerminalModeKind.SERVER
        End If
        '保存された情報を取得
        'SQL系の設定より
        Dim sql As System.Data.SqlClient.SqlConnectionStringBuilder = AppGlobal.DB.GetConnectionStringSql(-1)

        'MDB系の設定より
        Dim user, port As Boolean
        Dim mdb As System.Data.OleDb.OleDbConnectionStringBuilder = AppGlobal.DB.GetConnectionStringMdb(0)
        Dim mdbsub As System.Data.OleDb.OleDbConnectionStringBuilder = AppGlobal.DB.GetConnectionStringMdb(1)

        'モードによって表示内容を変える
        user = kind = DatabaseKind.SqlServer
        port = (kind = DatabaseKind.MdbJet) Or (kind = DatabaseKind.MdbJetDouble)

        If (user = False) And (port = False) Then
            If AppGlobal.System.SystemBefore = True Then
                user = True
            Else
                port = True
            End If
        End If
        Me.RdoKindSql.Checked = user
        Me.RdoKindMdb.Checked = port

        Me.RdoModeSpecific.Checked = sy = TerminalModeKind.SPECIFIC
        Me.RdoModeServer.Checked = sy = TerminalModeKind.SERVER

        ' The kind group is stretched to the mode group's right edge: Left 10 with the mode group
        ' at Left 200, Width 150 gives a width of 340.
        If AppGlobal.System.SystemBefore Then
            Me.GrpMode.Visible = False
            Me.GrpKind.Width = Me.GrpMode.Left + Me.GrpMode.Width - Me.GrpKind.Left
        End If

        'サーバー名
        Dim i1 As Integer = sql.DataSource.LastIndexOf(Chr(44))
        ' Setting Checked fires ChkSqlPort_CheckedChanged, which also sets the port box's Enabled
        ' state.
        Me.ChkSqlPort.Checked = i1 >= 0
        If i1 >= 0 Then
            'ポート番号は存在する
            Dim datasou As String = sql.DataSource
            Me.TxtSqlServer.Text = datasou.Substring(0, i1).Trim
            Me.TxtSqlPort.Text = datasou.Substring(i1 + 1, datasou.Length - i1 - 1).Trim
            Me.TxtSqlPort.Enabled = True
            Me.TxtSqlPort.BackColor = TxtSqlServer.BackColor
        Else
            'ポート番号は存在しない
            Me.TxtSqlServer.Text = sql.DataSource.Trim
            Me.TxtSqlPort.Text = String.Empty
            Me.TxtSqlPort.Enabled = False
            Me.TxtSqlPort.BackColor = Me.GrpSql.BackColor
        End If
        'データベース名
        Me.TxtSqlCatalog.Text = sql.InitialCatalog
        'ログインの方法
        Me.RdoSqlLoginWindows.Checked = sql.IntegratedSecurity
        Me.RdoSqlLoginServer.Checked = Not (sql.IntegratedSecurity)
        ' Applies the same enabled and colour rules as RdoSqlLoginServer_CheckedChanged.
        If (sql.IntegratedSecurity = False) Then
            'ユーザーIDとパスワードを指定する
            Me.TxtSqlUserID.Enabled = True
            Me.TxtSqlPassword.Enabled = True
            Me.TxtSqlUserID.BackColor = Me.TxtSqlServer.BackColor
            Me.TxtSqlPassword.BackColor = Me.TxtSqlServer.BackColor
        Else
            'Windowsのログインアカウントを使用する
            Me.TxtSqlUserID.Enabled = False
            Me.TxtSqlPassword.Enabled = False
            Me.TxtSqlUserID.BackColor = Me.TxtSqlUserID.Parent.BackColor
            Me.TxtSqlPassword.BackColor = Me.TxtSqlPassword.Parent.BackColor
        End If
        'ユーザーID
        Me.TxtSqlUserID.Text = sql.UserID
        'パスワード
        Me.TxtSqlPassword.Text = sql.Password
        ' Passwords start masked; the Ctrl+Shift handlers toggle this afterwards.
        Me.TxtSqlPassword.UseSystemPasswordChar = True
        Me.TxtMdbPassword.UseSystemPasswordChar = True
        Me.TxtMdbPasswordSub.UseSystemPasswordChar = True

        'MDBファイルパス
        Me.TxtMdbPath.Text = mdb.DataSource
        'パスワード
        Me.TxtMdbPassword.Text = AppGlobal.DB.GetMdbPassword(mdb)
        '同時書込
        Me.ChkMdbDouble.Enabled = Me.RdoKindMdb.Checked
        Me.ChkMdbDouble.Checked = kind = DatabaseKind.MdbJetDouble
        'MDBファイルパス2
        Me.TxtMdbPathSub.Text = mdbsub.DataSource
        'パスワード
        Me.TxtMdbPasswordSub.Text = AppGlobal.DB.GetMdbPassword(mdbsub)

        ' The sub-server button is shown only when SystemBefore is set.
        If AppGlobal.System.SystemBefore = False Then
            Me.BtnSubServer.Visible = False
        End If

        ' Filling the controls above fired the change handlers, which raised the edit flag, so it
        ' is reset once loading is done.
        Me.mFlagEdit = False
        Me.mShowAttention = False
        If Me.Owner IsNot Nothing Then
            ' An exact type comparison, so a form derived from Login still counts as not Login and
            ' shows the restart notice.
            Me.mShowAttention = Me.Owner.GetType IsNot GetType(Login)
        End If
    End Sub

    ''' <summary>
    ''' Both kind radios share this handler; only the MDB radio's event adjusts ChkMdbDouble.
    ''' </summary>
    Private Sub RdoKind_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdoKindSql.CheckedChanged, RdoKindMdb.CheckedChanged
        '保存する接続先の種類が変更された

        If sender.Equals(RdoKindMdb) Then
            ' Unchecking before disabling keeps ChkMdbDouble from staying checked when MDB is off,
            ' so BtnOK_Click cannot map a SQL selection to MdbJetDouble.
            If Me.RdoKindMdb.Checked = False Then
                Me.ChkMdbDouble.Checked = False
            End If
            Me.ChkMdbDouble.Enabled = Me.RdoKindMdb.Checked
        End If

        Me.mFlagEdit = True
    End Sub

    ''' <summary>
    ''' Under Windows login the user ID and password boxes are greyed with their parent's colour,
    ''' but their text is kept and still passed to SaveConnectionStringSql.
    ''' </summary>
    Private Sub RdoSqlLoginServer_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RdoSqlLoginServer.CheckedChanged
        'ログインの種類が変更された
        If Me.RdoSqlLoginServer.Checked Then
            'ユーザーIDとパスワードを指定する
            Me.TxtSqlUserID.Enabled = True
            Me.TxtSqlPassword.Enabled = True
            Me.TxtSqlUserID.BackColor = Me.TxtSqlServer.BackColor
            Me.TxtSqlPassword.BackColor = Me.TxtSqlServer.BackColor
        Else
            'Windowsのログインアカウントを使用する
            Me.TxtSqlUserID.Enabled = False
            Me.TxtSqlPassword.Enabled = False
            Me.TxtSqlUserID.BackColor = Me.TxtSqlUserID.Parent.BackColor
            Me.TxtSqlPassword.BackColor = Me.TxtSqlPassword.Parent.BackColor
        End If

        Me.mFlagEdit = True
    End Sub

    ''' <summary>
    ''' Enabled and background colour stay paired: the server box's colour when enabled, GrpSql's
    ''' colour when disabled.
    ''' </summary>
    Private Sub TxtSqlPort_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSqlPort.EnabledChanged
        'ポート番号の有効状況が変更された

        If Me.TxtSqlPort.Enabled Then
            Me.TxtSqlPort.BackColor = Me.TxtSqlServer.BackColor
        Else
            Me.TxtSqlPort.BackColor = Me.GrpSql.BackColor
        End If
    End Sub

    ''' <summary>
    ''' One handler for every text box on the form, so any typed change counts as an unsaved edit.
    ''' </summary>
    Private Sub TextInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMdbPassword.TextChanged, TxtMdbPath.TextChanged, TxtSqlCatalog.TextChanged, _
         TxtSqlPassword.TextChanged, TxtSqlPort.TextChanged, TxtSqlServer.TextChanged, TxtSqlUserID.TextChanged, _
         TxtMdbPathSub.TextChanged, TxtMdbPasswordSub.TextChanged
        '編集が行われた

        Me.mFlagEdit = True
    End Sub

End Class
