<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 端末情報登録_サブ接続設定
    Inherits 設定_Basis

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(端末情報登録_サブ接続設定))
        Me.GrpSubServer = New System.Windows.Forms.GroupBox()
        Me.TxtSubConnecting = New ValroVio.ControlBasisTextbox()
        Me.LblSubConnecting = New System.Windows.Forms.Label()
        Me.TxtToSubPassword = New ValroVio.ControlBasisTextbox()
        Me.LblToSubPassword = New System.Windows.Forms.Label()
        Me.TxtSqlPassword = New ValroVio.ControlBasisTextbox()
        Me.LblSqlPassword = New System.Windows.Forms.Label()
        Me.TxtSqlUserID = New ValroVio.ControlBasisTextbox()
        Me.LblSqlUserID = New System.Windows.Forms.Label()
        Me.RdoSqlLoginServer = New System.Windows.Forms.RadioButton()
        Me.RdoSqlLoginWindows = New System.Windows.Forms.RadioButton()
        Me.LblSqlLogin = New System.Windows.Forms.Label()
        Me.TxtSqlCatalog = New ValroVio.ControlBasisTextbox()
        Me.TxtSqlPort = New ValroVio.ControlBasisTextbox()
        Me.ChkSqlPort = New System.Windows.Forms.CheckBox()
        Me.LblSqlCatalog = New System.Windows.Forms.Label()
        Me.TxtSqlServer = New ValroVio.ControlBasisTextbox()
        Me.LblSqlServer = New System.Windows.Forms.Label()
        Me.OfdMdbPath = New System.Windows.Forms.OpenFileDialog()
        Me.BtnClose = New ValroVio.ControlBasisButton()
        Me.BtnUpdate = New ValroVio.ControlBasisButton()
        Me.ChkUseSubServer = New System.Windows.Forms.CheckBox()
        Me.GrpSubServer.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpSubServer
        '
        Me.GrpSubServer.Controls.Add(Me.TxtSubConnecting)
        Me.GrpSubServer.Controls.Add(Me.LblSubConnecting)
        Me.GrpSubServer.Controls.Add(Me.TxtToSubPassword)
        Me.GrpSubServer.Controls.Add(Me.LblToSubPassword)
        Me.GrpSubServer.Controls.Add(Me.TxtSqlPassword)
        Me.GrpSubServer.Controls.Add(Me.LblSqlPassword)
        Me.GrpSubServer.Controls.Add(Me.TxtSqlUserID)
        Me.GrpSubServer.Controls.Add(Me.LblSqlUserID)
        Me.GrpSubServer.Controls.Add(Me.RdoSqlLoginServer)
        Me.GrpSubServer.Controls.Add(Me.RdoSqlLoginWindows)
        Me.GrpSubServer.Controls.Add(Me.LblSqlLogin)
        Me.GrpSubServer.Controls.Add(Me.TxtSqlCatalog)
        Me.GrpSubServer.Controls.Add(Me.TxtSqlPort)
        Me.GrpSubServer.Controls.Add(Me.ChkSqlPort)
        Me.GrpSubServer.Controls.Add(Me.LblSqlCatalog)
        Me.GrpSubServer.Controls.Add(Me.TxtSqlServer)
        Me.GrpSubServer.Controls.Add(Me.LblSqlServer)
        Me.GrpSubServer.Location = New System.Drawing.Point(12, 42)
        Me.GrpSubServer.Name = "GrpSubServer"
        Me.GrpSubServer.Size = New System.Drawing.Size(380, 406)
        Me.GrpSubServer.TabIndex = 0
        Me.GrpSubServer.TabStop = False
        Me.GrpSubServer.Text = "サブサーバ接続 を使用する場合の設定"
        '
        'TxtSubConnecting
        '
        Me.TxtSubConnecting.BackColor = System.Drawing.Color.White
        Me.TxtSubConnecting.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TxtSubConnecting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSubConnecting.FocusAllSelect = False
        Me.TxtSubConnecting.ForeColor = System.Drawing.Color.Black
        Me.TxtSubConnecting.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.TxtSubConnecting.Location = New System.Drawing.Point(237, 366)
        Me.TxtSubConnecting.Name = "TxtSubConnecting"
        Me.TxtSubConnecting.Size = New System.Drawing.Size(117, 22)
        Me.TxtSubConnecting.TabIndex = 9
        Me.TxtSubConnecting.UseKeyFocusEnter = False
        Me.TxtSubConnecting.UseKeyFocusTab = True
        Me.TxtSubConnecting.UseReadOnlyColor = True
        '
        'LblSubConnecting
        '
        Me.LblSubConnecting.AutoSize = True
        Me.LblSubConnecting.Location = New System.Drawing.Point(21, 368)
        Me.LblSubConnecting.Name = "LblSubConnecting"
        Me.LblSubConnecting.Size = New System.Drawing.Size(186, 15)
        Me.LblSubConnecting.TabIndex = 18
        Me.LblSubConnecting.Text = "サブ接続中に表示する文字列"
        '
        'TxtToSubPassword
        '
        Me.TxtToSubPassword.BackColor = System.Drawing.Color.White
        Me.TxtToSubPassword.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TxtToSubPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtToSubPassword.FocusAllSelect = False
        Me.TxtToSubPassword.ForeColor = System.Drawing.Color.Black
        Me.TxtToSubPassword.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.TxtToSubPassword.Location = New System.Drawing.Point(237, 327)
        Me.TxtToSubPassword.Name = "TxtToSubPassword"
        Me.TxtToSubPassword.Size = New System.Drawing.Size(117, 22)
        Me.TxtToSubPassword.TabIndex = 8
        Me.TxtToSubPassword.UseKeyFocusEnter = False
        Me.TxtToSubPassword.UseKeyFocusTab = True
        Me.TxtToSubPassword.UseReadOnlyColor = True
        '
        'LblToSubPassword
        '
        Me.LblToSubPassword.AutoSize = True
        Me.LblToSubPassword.Location = New System.Drawing.Point(21, 329)
        Me.LblToSubPassword.Name = "LblToSubPassword"
        Me.LblToSubPassword.Size = New System.Drawing.Size(210, 15)
        Me.LblToSubPassword.TabIndex = 16
        Me.LblToSubPassword.Text = "サブ接続に移行する際のパスワード"
        '
        'TxtSqlPassword
        '
        Me.TxtSqlPassword.BackColor = System.Drawing.Color.White
        Me.TxtSqlPassword.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TxtSqlPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSqlPassword.Enabled = False
        Me.TxtSqlPassword.FocusAllSelect = False
        Me.TxtSqlPassword.ForeColor = System.Drawing.Color.Black
        Me.TxtSqlPassword.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.TxtSqlPassword.Location = New System.Drawing.Point(154, 288)
        Me.TxtSqlPassword.Name = "TxtSqlPassword"
        Me.TxtSqlPassword.Size = New System.Drawing.Size(200, 22)
        Me.TxtSqlPassword.TabIndex = 7
        Me.TxtSqlPassword.UseKeyFocusEnter = False
        Me.TxtSqlPassword.UseKeyFocusTab = True
        Me.TxtSqlPassword.UseReadOnlyColor = True
        '
        'LblSqlPassword
        '
        Me.LblSqlPassword.AutoSize = True
        Me.LblSqlPassword.Location = New System.Drawing.Point(84, 291)
        Me.LblSqlPassword.Name = "LblSqlPassword"
        Me.LblSqlPassword.Size = New System.Drawing.Size(64, 15)
        Me.LblSqlPassword.TabIndex = 14
        Me.LblSqlPassword.Text = "パスワード"
        '
        'TxtSqlUserID
        '
        Me.TxtSqlUserID.BackColor = System.Drawing.Color.White
        Me.TxtSqlUserID.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TxtSqlUserID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSqlUserID.Enabled = False
        Me.TxtSqlUserID.FocusAllSelect = False
        Me.TxtSqlUserID.ForeColor = System.Drawing.Color.Black
        Me.TxtSqlUserID.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.TxtSqlUserID.Location = New System.Drawing.Point(154, 260)
        Me.TxtSqlUserID.Name = "TxtSqlUserID"
        Me.TxtSqlUserID.Size = New System.Drawing.Size(200, 22)
        Me.TxtSqlUserID.TabIndex = 6
        Me.TxtSqlUserID.UseKeyFocusEnter = False
        Me.TxtSqlUserID.UseKeyFocusTab = True
        Me.TxtSqlUserID.UseReadOnlyColor = True
        '
        'LblSqlUserID
        '
        Me.LblSqlUserID.AutoSize = True
        Me.LblSqlUserID.Location = New System.Drawing.Point(79, 263)
        Me.LblSqlUserID.Name = "LblSqlUserID"
        Me.LblSqlUserID.Size = New System.Drawing.Size(69, 15)
        Me.LblSqlUserID.TabIndex = 12
        Me.LblSqlUserID.Text = "ユーザーID"
        '
        'RdoSqlLoginServer
        '
        Me.RdoSqlLoginServer.AutoSize = True
        Me.RdoSqlLoginServer.Location = New System.Drawing.Point(37, 235)
        Me.RdoSqlLoginServer.Name = "RdoSqlLoginServer"
        Me.RdoSqlLoginServer.Size = New System.Drawing.Size(218, 19)
        Me.RdoSqlLoginServer.TabIndex = 5
        Me.RdoSqlLoginServer.TabStop = True
        Me.RdoSqlLoginServer.Text = "ユーザーIDとパスワードを指定する"
        Me.RdoSqlLoginServer.UseVisualStyleBackColor = True
        '
        'RdoSqlLoginWindows
        '
        Me.RdoSqlLoginWindows.AutoSize = True
        Me.RdoSqlLoginWindows.Location = New System.Drawing.Point(37, 206)
        Me.RdoSqlLoginWindows.Name = "RdoSqlLoginWindows"
        Me.RdoSqlLoginWindows.Size = New System.Drawing.Size(256, 19)
        Me.RdoSqlLoginWindows.TabIndex = 4
        Me.RdoSqlLoginWindows.TabStop = True
        Me.RdoSqlLoginWindows.Text = "Windowsのログインアカウントを使用する"
        Me.RdoSqlLoginWindows.UseVisualStyleBackColor = True
        '
        'LblSqlLogin
        '
        Me.LblSqlLogin.AutoSize = True
        Me.LblSqlLogin.Location = New System.Drawing.Point(21, 183)
        Me.LblSqlLogin.Name = "LblSqlLogin"
        Me.LblSqlLogin.Size = New System.Drawing.Size(94, 15)
        Me.LblSqlLogin.TabIndex = 9
        Me.LblSqlLogin.Text = "ログインの方法"
        '
        'TxtSqlCatalog
        '
        Me.TxtSqlCatalog.BackColor = System.Drawing.Color.White
        Me.TxtSqlCatalog.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TxtSqlCatalog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSqlCatalog.FocusAllSelect = False
        Me.TxtSqlCatalog.ForeColor = System.Drawing.Color.Black
        Me.TxtSqlCatalog.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.TxtSqlCatalog.Location = New System.Drawing.Point(24, 139)
        Me.TxtSqlCatalog.Name = "TxtSqlCatalog"
        Me.TxtSqlCatalog.Size = New System.Drawing.Size(330, 22)
        Me.TxtSqlCatalog.TabIndex = 3
        Me.TxtSqlCatalog.UseKeyFocusEnter = False
        Me.TxtSqlCatalog.UseKeyFocusTab = True
        Me.TxtSqlCatalog.UseReadOnlyColor = True
        '
        'TxtSqlPort
        '
        Me.TxtSqlPort.BackColor = System.Drawing.Color.White
        Me.TxtSqlPort.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TxtSqlPort.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSqlPort.Enabled = False
        Me.TxtSqlPort.FocusAllSelect = False
        Me.TxtSqlPort.ForeColor = System.Drawing.Color.Black
        Me.TxtSqlPort.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.TxtSqlPort.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtSqlPort.Location = New System.Drawing.Point(274, 75)
        Me.TxtSqlPort.Name = "TxtSqlPort"
        Me.TxtSqlPort.Size = New System.Drawing.Size(80, 22)
        Me.TxtSqlPort.TabIndex = 2
        Me.TxtSqlPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSqlPort.UseKeyFocusEnter = False
        Me.TxtSqlPort.UseKeyFocusTab = True
        Me.TxtSqlPort.UseReadOnlyColor = True
        '
        'ChkSqlPort
        '
        Me.ChkSqlPort.AutoSize = True
        Me.ChkSqlPort.Location = New System.Drawing.Point(112, 77)
        Me.ChkSqlPort.Name = "ChkSqlPort"
        Me.ChkSqlPort.Size = New System.Drawing.Size(156, 19)
        Me.ChkSqlPort.TabIndex = 1
        Me.ChkSqlPort.Text = "ポート番号も指定する"
        Me.ChkSqlPort.UseVisualStyleBackColor = True
        '
        'LblSqlCatalog
        '
        Me.LblSqlCatalog.AutoSize = True
        Me.LblSqlCatalog.Location = New System.Drawing.Point(21, 121)
        Me.LblSqlCatalog.Name = "LblSqlCatalog"
        Me.LblSqlCatalog.Size = New System.Drawing.Size(172, 15)
        Me.LblSqlCatalog.TabIndex = 5
        Me.LblSqlCatalog.Text = "使用するデータベースの名前"
        '
        'TxtSqlServer
        '
        Me.TxtSqlServer.BackColor = System.Drawing.Color.White
        Me.TxtSqlServer.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.TxtSqlServer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSqlServer.FocusAllSelect = False
        Me.TxtSqlServer.ForeColor = System.Drawing.Color.Black
        Me.TxtSqlServer.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.TxtSqlServer.Location = New System.Drawing.Point(24, 47)
        Me.TxtSqlServer.Name = "TxtSqlServer"
        Me.TxtSqlServer.Size = New System.Drawing.Size(330, 22)
        Me.TxtSqlServer.TabIndex = 0
        Me.TxtSqlServer.UseKeyFocusEnter = False
        Me.TxtSqlServer.UseKeyFocusTab = True
        Me.TxtSqlServer.UseReadOnlyColor = True
        '
        'LblSqlServer
        '
        Me.LblSqlServer.AutoSize = True
        Me.LblSqlServer.Location = New System.Drawing.Point(21, 29)
        Me.LblSqlServer.Name = "LblSqlServer"
        Me.LblSqlServer.Size = New System.Drawing.Size(125, 15)
        Me.LblSqlServer.TabIndex = 3
        Me.LblSqlServer.Text = "データベースサーバー"
        '
        'OfdMdbPath
        '
        Me.OfdMdbPath.DefaultExt = "mdb"
        Me.OfdMdbPath.Filter = "Microsoft Access ファイル|*.mdb|すべてのファイル|*.*"
        Me.OfdMdbPath.RestoreDirectory = True
        Me.OfdMdbPath.Title = "Microsoft Access ファイルの指定"
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnClose.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnClose.BackFocusImage = Nothing
        Me.BtnClose.DisenabledImage = Nothing
        Me.BtnClose.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.Color.White
        Me.BtnClose.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnClose.Image = CType(resources.GetObject("BtnClose.Image"), System.Drawing.Image)
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClose.Location = New System.Drawing.Point(303, 463)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.PaintFocusFrame = True
        Me.BtnClose.Size = New System.Drawing.Size(89, 40)
        Me.BtnClose.TabIndex = 31
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClose.UseKeyFocusArrow = False
        Me.BtnClose.UseKeyFocusEnter = False
        Me.BtnClose.UseKeyFocusTab = True
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'BtnUpdate
        '
        Me.BtnUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnUpdate.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnUpdate.BackFocusImage = Nothing
        Me.BtnUpdate.DisenabledImage = Nothing
        Me.BtnUpdate.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.ForeColor = System.Drawing.Color.White
        Me.BtnUpdate.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnUpdate.Image = CType(resources.GetObject("BtnUpdate.Image"), System.Drawing.Image)
        Me.BtnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUpdate.Location = New System.Drawing.Point(11, 463)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.PaintFocusFrame = True
        Me.BtnUpdate.Size = New System.Drawing.Size(89, 40)
        Me.BtnUpdate.TabIndex = 30
        Me.BtnUpdate.Text = "設定"
        Me.BtnUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnUpdate.UseKeyFocusArrow = False
        Me.BtnUpdate.UseKeyFocusEnter = False
        Me.BtnUpdate.UseKeyFocusTab = True
        Me.BtnUpdate.UseVisualStyleBackColor = False
        '
        'ChkUseSubServer
        '
        Me.ChkUseSubServer.AutoSize = True
        Me.ChkUseSubServer.Location = New System.Drawing.Point(12, 12)
        Me.ChkUseSubServer.Name = "ChkUseSubServer"
        Me.ChkUseSubServer.Size = New System.Drawing.Size(181, 19)
        Me.ChkUseSubServer.TabIndex = 0
        Me.ChkUseSubServer.Text = "サブサーバ接続を使用する"
        Me.ChkUseSubServer.UseVisualStyleBackColor = True
        '
        '端末情報登録_サブ接続設定
        '
        Me.ClientSize = New System.Drawing.Size(406, 514)
        Me.Controls.Add(Me.ChkUseSubServer)
        Me.Controls.Add(Me.GrpSubServer)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.BtnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "端末情報登録_サブ接続設定"
        Me.Text = "サブサーバ接続"
        Me.GrpSubServer.ResumeLayout(False)
        Me.GrpSubServer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GrpSubServer As System.Windows.Forms.GroupBox
    Friend WithEvents TxtSqlServer As ValroVio.ControlBasisTextbox
    Friend WithEvents LblSqlServer As System.Windows.Forms.Label
    Friend WithEvents LblSqlCatalog As System.Windows.Forms.Label
    Friend WithEvents ChkSqlPort As System.Windows.Forms.CheckBox
    Friend WithEvents TxtSqlPort As ValroVio.ControlBasisTextbox
    Friend WithEvents TxtSqlCatalog As ValroVio.ControlBasisTextbox
    Friend WithEvents LblSqlLogin As System.Windows.Forms.Label
    Friend WithEvents RdoSqlLoginWindows As System.Windows.Forms.RadioButton
    Friend WithEvents RdoSqlLoginServer As System.Windows.Forms.RadioButton
    Friend WithEvents TxtSqlPassword As ValroVio.ControlBasisTextbox
    Friend WithEvents LblSqlPassword As System.Windows.Forms.Label
    Friend WithEvents TxtSqlUserID As ValroVio.ControlBasisTextbox
    Friend WithEvents LblSqlUserID As System.Windows.Forms.Label
    Friend WithEvents OfdMdbPath As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TxtToSubPassword As ValroVio.ControlBasisTextbox
    Friend WithEvents LblToSubPassword As System.Windows.Forms.Label
    Friend WithEvents TxtSubConnecting As ValroVio.ControlBasisTextbox
    Friend WithEvents LblSubConnecting As System.Windows.Forms.Label
    Friend WithEvents BtnClose As ValroVio.ControlBasisButton
    Friend WithEvents BtnUpdate As ValroVio.ControlBasisButton
    Friend WithEvents ChkUseSubServer As System.Windows.Forms.CheckBox
End Class
