'************************************************************************************************
'　処理内容 ：サーバー管理のパスワード確認画面。
'　　　　　　 ログイン中のユーザーのパスワードを入力させ、ログインと同じ照合で確認します。
'　　　　　　 確認できた場合だけ DialogResult.OK で閉じます。
'************************************************************************************************
Public Class サーバー管理_パスワード確認
    Inherits サーバー管理_Basis

#Region " 変数 "

    ''' <summary>
    ''' Designer-created controls; WithEvents lets BtnOK and BtnCancel connect to the Click handlers
    ''' below.
    ''' </summary>
    Friend WithEvents LblMessage As System.Windows.Forms.Label
    Friend WithEvents LblUser As System.Windows.Forms.Label
    Friend WithEvents TxtPassword As ValroVio.ControlBasisTextbox
    Friend WithEvents BtnOK As ValroVio.ControlBasisButton
    Friend WithEvents BtnCancel As ValroVio.ControlBasisButton

#End Region

#Region " 初期処理 "

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LblMessage = New System.Windows.Forms.Label
        Me.LblUser = New System.Windows.Forms.Label
        Me.TxtPassword = New ValroVio.ControlBasisTextbox
        Me.BtnOK = New ValroVio.ControlBasisButton
        Me.BtnCancel = New ValroVio.ControlBasisButton
        Me.SuspendLayout()
        '
        'LblMessage
        '
        Me.LblMessage.AutoSize = True
        Me.LblMessage.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.LblMessage.Location = New System.Drawing.Point(16, 16)
        Me.LblMessage.Name = "LblMessage"
        Me.LblMessage.Text = "続行するにはパスワードを入力してください。"
        '
        'LblUser
        '
        Me.LblUser.AutoSize = True
        Me.LblUser.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.LblUser.Location = New System.Drawing.Point(16, 48)
        Me.LblUser.Name = "LblUser"
        '
        'TxtPassword
        '
        Me.TxtPassword.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.TxtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPassword.Location = New System.Drawing.Point(16, 76)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = "*"c
        Me.TxtPassword.Size = New System.Drawing.Size(300, 23)
        Me.TxtPassword.TabIndex = 0
        '
        'BtnOK
        '
        Me.BtnOK.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.BtnOK.Location = New System.Drawing.Point(90, 116)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(110, 36)
        Me.BtnOK.TabIndex = 1
        Me.BtnOK.Text = "Ｏ　Ｋ"
        '
        'BtnCancel
        '
        Me.BtnCancel.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.Location = New System.Drawing.Point(206, 116)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(110, 36)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "キャンセル"
        '
        'サーバー管理_パスワード確認
        '
        Me.AcceptButton = Me.BtnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(334, 166)
        Me.Controls.Add(Me.LblMessage)
        Me.Controls.Add(Me.LblUser)
        Me.Controls.Add(Me.TxtPassword)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.BtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "サーバー管理_パスワード確認"
        Me.ShowInTaskbar = False
        Me.Text = "パスワード確認"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

#End Region

#Region " イベント "

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Errorコントロール初期化
        Call InitializeErrorBox(Me, AppGlobal.System)

        ' Shows which account the password is asked for; BtnOK_Click checks against this same
        ' UserID.
        Me.LblUser.Text = "ログインＩＤ：" & AppGlobal.User.UserID
    End Sub

    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call DisposeErrorBox()
    End Sub

    ''' <summary>
    ''' ＯＫボタン。ログイン中のユーザーのパスワードを照合し、一致すれば OK で閉じます。
    ''' </summary>
    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        ' Holds the error the check raised, if any; other exceptions are wrapped in
        ' ExceptionCommon so a single ShowErrorBox call reports both kinds.
        Dim iee As MessageDialogErrorException = Nothing

        ' ログインと同じ照合を別のインスタンスで行い、ログイン中のユーザー（AppGlobal.User）は変えない
        Try
            Dim usrCheck As New UserAccount
            ' The typed password is trimmed before the check, so leading or trailing spaces are
            ' ignored; any exception counts as a failed check.
            usrCheck.Login(AppGlobal.User.UserID, Me.TxtPassword.Text.Trim, AppGlobal.DB, True)
        Catch iee2 As MessageDialogErrorException
            iee = iee2
        Catch dle2 As Exception
            iee = New ExceptionCommon(dle2.Message, dle2)
        End Try

        ' On failure the field is cleared and refocused, so the user can retry while the dialog
        ' stays open.
        If iee IsNot Nothing Then
            ShowErrorBox(AppGlobal.User, iee)
            Me.TxtPassword.Text = String.Empty
            Me.TxtPassword.Focus()
            Return
        End If

        ' Setting DialogResult before Close lets the caller of ShowDialog see OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' キャンセルボタン。確認しないで閉じます。
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' BtnCancel is the form's CancelButton, so pressing Esc also ends up here.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

End Class
