''' <summary>
''' サブサーバ切り替え確認
''' Asked at start-up when the main SQL Server does not answer. はい closes with DialogResult.Yes
''' (switch to the sub server); when a switching password is set (appSettings SwitchingSubPWD), it
''' must be typed first. いいえ closes with DialogResult.No.
''' </summary>
Public Class サブサーバ切り替え確認
    Inherits FormBasis

    Private WithEvents BtnYes As Button
    Private WithEvents BtnNo As Button
    Private LblMessage As Label
    Private LblPassword As Label
    Private TxtPassword As TextBox

    ''' <summary>
    ''' Switching password, read once at construction; an empty value means no password is asked
    ''' for.
    ''' </summary>
    Private mPassword As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        mPassword = AppGlobal.DB.GetSettingSwitchingSubPWD()
        ' Normalising a missing setting to empty keeps the Length checks here and in BtnYes_Click
        ' from failing on Nothing.
        If mPassword Is Nothing Then mPassword = String.Empty
        '切替パスワードが無ければ入力欄を出さない
        LblPassword.Visible = (mPassword.Length > 0)
        TxtPassword.Visible = (mPassword.Length > 0)
    End Sub

    Private Sub InitializeComponent()
        Me.LblMessage = New Label
        Me.LblPassword = New Label
        Me.TxtPassword = New TextBox
        Me.BtnYes = New Button
        Me.BtnNo = New Button
        Me.SuspendLayout()

        Me.LblMessage.Location = New Point(20, 20)
        Me.LblMessage.Size = New Size(380, 60)
        Me.LblMessage.Text = "データベースサーバーに接続できません。" & vbCrLf & "サブサーバに切り替えて起動しますか？"

        Me.LblPassword.AutoSize = True
        Me.LblPassword.Location = New Point(20, 95)
        Me.LblPassword.Text = "切り替えパスワード"

        Me.TxtPassword.Location = New Point(160, 92)
        Me.TxtPassword.Size = New Size(160, 22)
        Me.TxtPassword.UseSystemPasswordChar = True
        Me.TxtPassword.TabIndex = 0

        Me.BtnYes.Location = New Point(200, 135)
        Me.BtnYes.Size = New Size(95, 32)
        Me.BtnYes.Text = "はい"
        Me.BtnYes.TabIndex = 1

        Me.BtnNo.Location = New Point(305, 135)
        Me.BtnNo.Size = New Size(95, 32)
        Me.BtnNo.Text = "いいえ"
        Me.BtnNo.TabIndex = 2

        Me.AcceptButton = Me.BtnYes
        Me.CancelButton = Me.BtnNo
        Me.ClientSize = New Size(420, 185)
        Me.Controls.Add(Me.LblMessage)
        Me.Controls.Add(Me.LblPassword)
        Me.Controls.Add(Me.TxtPassword)
        Me.Controls.Add(Me.BtnYes)
        Me.Controls.Add(Me.BtnNo)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "サブサーバ切り替え確認"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub BtnYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnYes.Click
        ' Comparison is exact and case-sensitive; on a mismatch the early return leaves
        ' DialogResult unset, so the dialog stays open.
        If mPassword.Length > 0 AndAlso Not TxtPassword.Text.Equals(mPassword) Then
            ShowInformationBox(Me, "切り替えパスワードが正しくありません。")
            TxtPassword.SelectAll()
            TxtPassword.Focus()
            Return
        End If
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub BtnNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnNo.Click
        ' Setting DialogResult closes the dialog.
        Me.DialogResult = DialogResult.No
    End Sub

End Class
