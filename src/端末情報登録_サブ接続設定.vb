''' <summary>
''' A settings form for the secondary SQL Server connection, which DB stores under argument 1, plus
''' the switching password and the text shown while sub-connected. Form_Load reads those values into
''' the controls, splitting the stored data source on its last comma into server and port.
''' BtnUpdate_Click validates the inputs, rebuilds "server,port" and saves through DB. mFlagEdit is
''' set by the change handlers and cleared after loading and after a successful save, and
''' Form_FormClosing asks before discarding while it is set. Holding Ctrl+Shift shows both password
''' boxes as plain text.
''' </summary>
Public Class 端末情報登録_サブ接続設定
    Inherits 設定_Basis

#Region "fields const"

    ''' <summary>
    ''' ポート番号として設定できる最小値
    ''' </summary>
    ''' <remarks></remarks>
    Private Const PORT_NUMBER_MIN As Integer = 0

    ''' <summary>
    ''' ポート番号として設定できる最大値
    ''' </summary>
    ''' <remarks></remarks>
    Private Const PORT_NUMBER_MAX As Integer = 65535

#End Region

#Region "fields"

    ''' <summary>
    ''' True once an input changes after loading; Form_FormClosing reads it to decide whether to ask
    ''' before discarding edits.
    ''' </summary>
    Private mFlagEdit As Boolean

#End Region

#Region "methods"

    ''' <summary>
    ''' 閉じるボタンをおした際の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click

        ' Close raises FormClosing, so unsaved edits still bring up the discard prompt.
        Me.Close()

    End Sub

    ''' <summary>
    ''' 設定ボタンをおした際の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click

        ' msg stays empty until a check fails, and each later block runs only while it is empty,
        ' so only the first error is reported; ctrl holds the control to focus for that error.
        Dim msg As String = ""
        Dim ctrl As Control = Nothing

        Dim flagSubServer As Boolean = False

        Dim server As String = ""
        ' A negative value means no port; it becomes non-negative only when the port box is
        ' checked and the text parses in range, which the save step uses to decide whether to
        ' append ",port".
        Dim port As Integer = Integer.MinValue
        Dim database As String = ""
        Dim flagIntegrated As Boolean = False
        Dim uid As String = ""
        Dim password As String = ""

        Dim switchingSubPassword As String = ""

        Dim subConnectingText As String = ""

        flagSubServer = Me.ChkUseSubServer.Checked

        server = Me.TxtSqlServer.Text.Trim

        ' Server and database are required only when the sub-server is used; when it is off, empty
        ' values are accepted and still saved.
        If flagSubServer Then
            If server.Length < 1 Then
                ctrl = Me.TxtSqlServer
                msg = Me.LblSqlServer.Text & "を指定してください。"
            End If
        End If

        If msg = "" Then
            Dim strPort As String

            strPort = Me.TxtSqlPort.Text.Trim

            ' The port is checked whenever its box is ticked, even with the sub-server off.
            ' Example: "1433" passes, "abc" fails parsing, and "70000" parses but exceeds
            ' PORT_NUMBER_MAX.
            If Me.ChkSqlPort.Checked Then
                If strPort.Length < 1 Then
                    ctrl = Me.TxtSqlPort
                    msg = "ポート番号を指定してください。"

                ElseIf Not Integer.TryParse(strPort, port) Then
                    ctrl = Me.TxtSqlPort
                    msg = "ポート番号には数字を入力してください。"

                ElseIf port < 0 Or port > Me.PORT_NUMBER_MAX Then
                    ctrl = Me.TxtSqlPort
                    msg = "ポート番号には " & Me.PORT_NUMBER_MIN.ToString & " ～ " & Me.PORT_NUMBER_MAX.ToString & " の数値を入力してください。"
                End If
            End If
        End If

        If msg = "" Then

            database = Me.TxtSqlCatalog.Text.Trim

            If flagSubServer Then
                If database.Length < 1 Then
                    ctrl = Me.TxtSqlCatalog
                    msg = Me.LblSqlCatalog.Text & "を指定してください。"
                End If
            End If


        End If

        If msg = "" Then

            uid = Me.TxtSqlUserID.Text.Trim

            ' A user ID is required for SQL Server authentication whatever the sub-server setting;
            ' with neither radio selected, an error is raised only when the sub-server is used.
            If Me.RdoSqlLoginServer.Checked Then
                'SQL Server/MSDE認証

                '2010/02/04 Add Start.

                'ユーザーIDが未入力なら入力を求める.
                If uid.Length < 1 Then

                    msg = Me.LblSqlUserID.Text & "を指定してください。"
                    ctrl = Me.TxtSqlUserID
                End If

                '2010/02/04 Add End.

            ElseIf Me.RdoSqlLoginWindows.Checked Then
                'Windows NT統合認証

                flagIntegrated = True

            Else

                If flagSubServer Then
                    msg = Me.LblSqlLogin.Text & "を指定してください。"
                    ctrl = Me.RdoSqlLoginWindows
                End If
            End If

            ' The password is read for every login type and may be empty; it is passed to the save
            ' even with Windows authentication.
            password = Me.TxtSqlPassword.Text.Trim

        End If

        If msg = "" Then

            switchingSubPassword = Me.TxtToSubPassword.Text.Trim
            subConnectingText = Me.TxtSubConnecting.Text.Trim

        End If

        ' On a validation error the form stays open with mFlagEdit unchanged, and focus moves to
        ' the control that failed.
        If msg <> "" Then


            Me.ShowErrorBox(User, msg)
            If Not IsNothing(ctrl) Then ctrl.Focus()

        Else

            Dim pass As Boolean = True


            Try
                ' Example: server "db01" with port 1433 is saved as "db01,1433", the form
                ' Form_Load splits on its last comma.
                If port >= 0 Then
                    server &= "," & port.ToString
                End If

                'サブサーバを使用するか否か
                '  (設定を保存します。)
                DB.SaveSettingUseSubServer(flagSubServer)

                'サブ接続に切り替えた際のパスワード
                ' (設定を保存します。)
                DB.SaveSettingSwitchingSubPWD(switchingSubPassword)

                'サブ接続中に表示する文字列
                ' (設定を保存します。)
                DB.SaveSettingSubConnectingShowing(subConnectingText)

                ' The final argument 1 matches GetConnectionStringSql(1) in Form_Load, so the form
                ' reads and writes the same stored connection.
                DB.SaveConnectionStringSql(server, _
                                           database, _
                                           flagIntegrated, _
                                           uid, password, _
                                           1)


            Catch ex As Exception

                ' Any exception from the save calls lands here; settings saved by earlier calls in
                ' the Try block have already been written.
                Me.ShowErrorBox(User, _
                                "指定された設定の保存に失敗しました。", _
                                ex)

                pass = False

            End Try

            ' After a failed save the form stays open and mFlagEdit stays set.
            If Not pass Then
                Return
            End If

            msg = "設定を保存しました。"
            Me.ShowInformationBox(Me, msg)

            ' Cleared before Close so Form_FormClosing does not ask about discarding just-saved
            ' settings.
            mFlagEdit = False

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' ポート番号を指定するかどうかのチェックボックスをクリックした際の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChkSqlPort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSqlPort.CheckedChanged

        ' Changing Enabled raises TxtSqlPort_EnabledChanged, which updates the box's color.
        If Me.ChkSqlPort.Checked Then
            Me.TxtSqlPort.Enabled = True
        Else
            Me.TxtSqlPort.Enabled = False
        End If

        mFlagEdit = True

    End Sub

    ''' <summary>
    ''' Formが破棄される際の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed

        Me.DisposeErrorBox()

    End Sub

    ''' <summary>
    ''' Formが閉じようとする際の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_FormClosing(ByVal sender As System.Object, _
                                 ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If mFlagEdit Then
            Dim msg As String

            msg = "変更した内容は保存されていません。↓" & "設定を終了し変更を破棄しますか？"

            ' A False answer cancels the close and keeps the edits on screen.
            If Not Me.ShowQuestionBox(Me, msg, False) Then

                e.Cancel = True
                Return
            End If

        End If

    End Sub

    Private Sub 端末情報登録_サブ接続設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' While Ctrl and Shift are both held, the two password boxes show their text.
        If e.Control AndAlso e.Shift Then

            Me.SetUsePasswordChar(False)

        End If


    End Sub

    Private Sub 端末情報登録_サブ接続設定_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' Releasing either modifier leaves it unset in the event, so the passwords are masked
        ' again.
        If (Not e.Control) Or (Not e.Shift) Then

            Me.SetUsePasswordChar(True)

        End If


    End Sub

    ''' <summary>
    ''' pUse True masks both password boxes and False shows their text.
    ''' </summary>
    Private Sub SetUsePasswordChar(ByVal pUse As Boolean)

        Me.TxtSqlPassword.UseSystemPasswordChar = pUse

        Me.TxtToSubPassword.UseSystemPasswordChar = pUse

    End Sub

    ''' <summary>
    ''' Formがロードされた際の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '【エラーメッセージの設定】
        Me.InitializeErrorBox(Me, AppGlobal.System)


        'SQL設定 : 入力欄を初期化
        Me.ChkUseSubServer.Checked = DB.GetSettingUseSubServer

        Dim commaIndex As Integer
        Dim builder As System.Data.SqlClient.SqlConnectionStringBuilder = DB.GetConnectionStringSql(1)

        ' The last comma separates the port. Example: "db01,1433" gives commaIndex 4, server
        ' "db01" and port of length 9 - 4 - 1 = 4, "1433".
        commaIndex = builder.DataSource.LastIndexOf(","c)

        ' This assignment and the text assignments below can raise the change handlers, which set
        ' mFlagEdit.
        Me.ChkSqlPort.Checked = commaIndex >= 0

        If commaIndex >= 0 Then
            Dim dataSource As String = builder.DataSource
            Me.TxtSqlServer.Text = dataSource.Substring(0, commaIndex).Trim
            Me.TxtSqlPort.Text = dataSource.Substring(commaIndex + 1, dataSource.Length - commaIndex - 1).Trim
            Me.TxtSqlPort.Enabled = True
            Me.TxtSqlPort.BackColor = Me.TxtSqlServer.BackColor
        Else
            Me.TxtSqlServer.Text = builder.DataSource.Trim
            Me.TxtSqlPort.Text = String.Empty
            Me.TxtSqlPort.Enabled = False
            Me.TxtSqlPort.BackColor = Me.GrpSubServer.BackColor
        End If

        Me.TxtSqlCatalog.Text = builder.InitialCatalog

        ' The radio assignments may raise RdoSqlLoginServer_CheckedChanged; the block below sets
        ' the same enabled state and colors for when no event fires.
        Me.RdoSqlLoginWindows.Checked = builder.IntegratedSecurity
        Me.RdoSqlLoginServer.Checked = Not builder.IntegratedSecurity

        If Not builder.IntegratedSecurity Then
            Me.TxtSqlUserID.Enabled = True
            Me.TxtSqlPassword.Enabled = True
            Me.TxtSqlUserID.BackColor = Me.TxtSqlServer.BackColor
            Me.TxtSqlPassword.BackColor = Me.TxtSqlServer.BackColor
        Else
            Me.TxtSqlUserID.Enabled = False
            Me.TxtSqlPassword.Enabled = False
            Me.TxtSqlUserID.BackColor = Me.TxtSqlUserID.Parent.BackColor
            Me.TxtSqlPassword.BackColor = Me.TxtSqlPassword.Parent.BackColor
        End If

        Me.TxtSqlUserID.Text = builder.UserID
        Me.TxtSqlPassword.Text = builder.Password

        Me.TxtSubConnecting.Text = DB.GetSettingSubConnectingShowing
        Me.TxtToSubPassword.Text = DB.GetSettingSwitchingSubPWD


        ' The loaded password is placed in TxtSqlPassword, so both boxes start masked.
        Me.SetUsePasswordChar(True)

        ' Reset last because the assignments above set mFlagEdit through the change handlers;
        ' without this, closing an untouched form would ask about discarding.
        mFlagEdit = False

    End Sub

    ''' <summary>
    ''' Only this radio is handled; when Windows authentication is chosen this one unchecks, which
    ''' disables the user ID and password boxes.
    ''' </summary>
    Private Sub RdoSqlLoginServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoSqlLoginServer.CheckedChanged

        If Me.RdoSqlLoginServer.Checked Then
            Me.TxtSqlUserID.Enabled = True
            Me.TxtSqlPassword.Enabled = True
            Me.TxtSqlUserID.BackColor = Me.TxtSqlServer.BackColor
            Me.TxtSqlPassword.BackColor = Me.TxtSqlServer.BackColor
        Else
            Me.TxtSqlUserID.Enabled = False
            Me.TxtSqlPassword.Enabled = False
            Me.TxtSqlUserID.BackColor = Me.TxtSqlUserID.Parent.BackColor
            Me.TxtSqlPassword.BackColor = Me.TxtSqlPassword.Parent.BackColor
        End If

        mFlagEdit = True

    End Sub

    ''' <summary>
    ''' Keeps the port box color in step with its enabled state, using the group background when
    ''' disabled.
    ''' </summary>
    Private Sub TxtSqlPort_EnabledChanged(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) Handles TxtSqlPort.EnabledChanged

        If Me.TxtSqlPort.Enabled Then
            Me.TxtSqlPort.BackColor = Me.TxtSqlServer.BackColor
        Else
            Me.TxtSqlPort.BackColor = Me.GrpSubServer.BackColor
        End If

    End Sub

    ''' <summary>
    ''' Any edit in these text boxes marks the form as changed.
    ''' </summary>
    Private Sub TextInput_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles TxtSqlUserID.TextChanged, TxtSqlServer.TextChanged, _
                    TxtSqlPort.TextChanged, TxtSqlCatalog.TextChanged, _
                    TxtSqlPassword.TextChanged, TxtSubConnecting.TextChanged, _
                    TxtToSubPassword.TextChanged

        mFlagEdit = True

    End Sub

#End Region

End Class
