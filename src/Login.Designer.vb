<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits ValroVio.FormBasis

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.TxtLoginID = New ValroVio.ControlBasisTextbox()
        Me.LblLoginID = New System.Windows.Forms.Label()
        Me.LblPassword = New System.Windows.Forms.Label()
        Me.TxtPassword = New ValroVio.ControlBasisTextbox()
        Me.BtnEnd = New ValroVio.ControlBasisButton()
        Me.BtnLogin = New ValroVio.ControlBasisButton()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.BtnSetting = New ValroVio.ControlBasisButton()
        Me.LblSystemNow = New System.Windows.Forms.Label()
        Me.LblMachineName = New System.Windows.Forms.Label()
        Me.TimNow = New System.Windows.Forms.Timer(Me.components)
        Me.LblLoading = New System.Windows.Forms.Label()
        Me.LblNum = New System.Windows.Forms.Label()
        Me.LblVer = New System.Windows.Forms.Label()
        Me.LblConfig = New System.Windows.Forms.Label()
        Me.LblPollPlace = New System.Windows.Forms.Label()
        Me.LblSubConnected = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TxtLoginID
        '
        Me.TxtLoginID.BackColor = System.Drawing.Color.White
        Me.TxtLoginID.BackFocusColor = System.Drawing.Color.Empty
        Me.TxtLoginID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLoginID.FocusAllSelect = False
        Me.TxtLoginID.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtLoginID.ForeColor = System.Drawing.Color.Black
        Me.TxtLoginID.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtLoginID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtLoginID.Location = New System.Drawing.Point(173, 184)
        Me.TxtLoginID.MaxLength = 20
        Me.TxtLoginID.Name = "TxtLoginID"
        Me.TxtLoginID.Size = New System.Drawing.Size(301, 26)
        Me.TxtLoginID.TabIndex = 0
        Me.TxtLoginID.UseKeyFocusEnter = False
        Me.TxtLoginID.UseKeyFocusTab = True
        Me.TxtLoginID.UseReadOnlyColor = True
        '
        'LblLoginID
        '
        Me.LblLoginID.BackColor = System.Drawing.Color.Transparent
        Me.LblLoginID.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblLoginID.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblLoginID.Image = CType(resources.GetObject("LblLoginID.Image"), System.Drawing.Image)
        Me.LblLoginID.Location = New System.Drawing.Point(67, 186)
        Me.LblLoginID.Name = "LblLoginID"
        Me.LblLoginID.Size = New System.Drawing.Size(100, 25)
        Me.LblLoginID.TabIndex = 3
        '
        'LblPassword
        '
        Me.LblPassword.BackColor = System.Drawing.Color.Transparent
        Me.LblPassword.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblPassword.Image = CType(resources.GetObject("LblPassword.Image"), System.Drawing.Image)
        Me.LblPassword.Location = New System.Drawing.Point(67, 226)
        Me.LblPassword.Name = "LblPassword"
        Me.LblPassword.Size = New System.Drawing.Size(100, 25)
        Me.LblPassword.TabIndex = 4
        '
        'TxtPassword
        '
        Me.TxtPassword.BackColor = System.Drawing.Color.White
        Me.TxtPassword.BackFocusColor = System.Drawing.Color.Empty
        Me.TxtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPassword.FocusAllSelect = False
        Me.TxtPassword.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPassword.ForeColor = System.Drawing.Color.Black
        Me.TxtPassword.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtPassword.Location = New System.Drawing.Point(173, 224)
        Me.TxtPassword.MaxLength = 20
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.Size = New System.Drawing.Size(301, 26)
        Me.TxtPassword.TabIndex = 1
        Me.TxtPassword.UseKeyFocusEnter = False
        Me.TxtPassword.UseKeyFocusTab = True
        Me.TxtPassword.UseReadOnlyColor = True
        '
        'BtnEnd
        '
        Me.BtnEnd.BackColor = System.Drawing.Color.White
        Me.BtnEnd.BackFocus = System.Drawing.Color.White
        Me.BtnEnd.BackFocusImage = CType(resources.GetObject("BtnEnd.BackFocusImage"), System.Drawing.Image)
        Me.BtnEnd.BackgroundImage = CType(resources.GetObject("BtnEnd.BackgroundImage"), System.Drawing.Image)
        Me.BtnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtnEnd.DisenabledImage = CType(resources.GetObject("BtnEnd.DisenabledImage"), System.Drawing.Image)
        Me.BtnEnd.FocusFont = Nothing
        Me.BtnEnd.ForeFocusColor = System.Drawing.Color.Black
        Me.BtnEnd.Location = New System.Drawing.Point(408, 318)
        Me.BtnEnd.Name = "BtnEnd"
        Me.BtnEnd.PaintFocusFrame = False
        Me.BtnEnd.Size = New System.Drawing.Size(125, 45)
        Me.BtnEnd.TabIndex = 4
        Me.BtnEnd.UseKeyFocusArrow = False
        Me.BtnEnd.UseKeyFocusEnter = False
        Me.BtnEnd.UseKeyFocusTab = True
        Me.BtnEnd.UseVisualStyleBackColor = False
        '
        'BtnLogin
        '
        Me.BtnLogin.BackColor = System.Drawing.Color.White
        Me.BtnLogin.BackFocus = System.Drawing.Color.White
        Me.BtnLogin.BackFocusImage = CType(resources.GetObject("BtnLogin.BackFocusImage"), System.Drawing.Image)
        Me.BtnLogin.BackgroundImage = CType(resources.GetObject("BtnLogin.BackgroundImage"), System.Drawing.Image)
        Me.BtnLogin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtnLogin.DisenabledImage = CType(resources.GetObject("BtnLogin.DisenabledImage"), System.Drawing.Image)
        Me.BtnLogin.FocusFont = Nothing
        Me.BtnLogin.ForeFocusColor = System.Drawing.Color.Black
        Me.BtnLogin.Location = New System.Drawing.Point(22, 318)
        Me.BtnLogin.Name = "BtnLogin"
        Me.BtnLogin.PaintFocusFrame = False
        Me.BtnLogin.Size = New System.Drawing.Size(125, 45)
        Me.BtnLogin.TabIndex = 2
        Me.BtnLogin.UseKeyFocusArrow = False
        Me.BtnLogin.UseKeyFocusEnter = False
        Me.BtnLogin.UseKeyFocusTab = True
        Me.BtnLogin.UseVisualStyleBackColor = False
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("MS UI Gothic", 32.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTitle.Location = New System.Drawing.Point(12, 9)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(99, 43)
        Me.LblTitle.TabIndex = 5
        Me.LblTitle.Text = "Title"
        Me.LblTitle.Visible = False
        '
        'BtnSetting
        '
        Me.BtnSetting.BackColor = System.Drawing.Color.White
        Me.BtnSetting.BackFocus = System.Drawing.Color.White
        Me.BtnSetting.BackFocusImage = CType(resources.GetObject("BtnSetting.BackFocusImage"), System.Drawing.Image)
        Me.BtnSetting.BackgroundImage = CType(resources.GetObject("BtnSetting.BackgroundImage"), System.Drawing.Image)
        Me.BtnSetting.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BtnSetting.DisenabledImage = CType(resources.GetObject("BtnSetting.DisenabledImage"), System.Drawing.Image)
        Me.BtnSetting.FocusFont = Nothing
        Me.BtnSetting.ForeFocusColor = System.Drawing.Color.Black
        Me.BtnSetting.Location = New System.Drawing.Point(154, 318)
        Me.BtnSetting.Name = "BtnSetting"
        Me.BtnSetting.PaintFocusFrame = False
        Me.BtnSetting.Size = New System.Drawing.Size(125, 45)
        Me.BtnSetting.TabIndex = 3
        Me.BtnSetting.UseKeyFocusArrow = False
        Me.BtnSetting.UseKeyFocusEnter = False
        Me.BtnSetting.UseKeyFocusTab = True
        Me.BtnSetting.UseVisualStyleBackColor = False
        Me.BtnSetting.Visible = False
        '
        'LblSystemNow
        '
        Me.LblSystemNow.BackColor = System.Drawing.Color.Transparent
        Me.LblSystemNow.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSystemNow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblSystemNow.Location = New System.Drawing.Point(22, 81)
        Me.LblSystemNow.Name = "LblSystemNow"
        Me.LblSystemNow.Size = New System.Drawing.Size(511, 19)
        Me.LblSystemNow.TabIndex = 6
        Me.LblSystemNow.Text = "yyyy/MM/dd hh:mm"
        Me.LblSystemNow.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblMachineName
        '
        Me.LblMachineName.BackColor = System.Drawing.Color.Transparent
        Me.LblMachineName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMachineName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblMachineName.Location = New System.Drawing.Point(26, 116)
        Me.LblMachineName.Name = "LblMachineName"
        Me.LblMachineName.Size = New System.Drawing.Size(507, 19)
        Me.LblMachineName.TabIndex = 7
        Me.LblMachineName.Text = "MachineName"
        Me.LblMachineName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TimNow
        '
        Me.TimNow.Interval = 10000
        '
        'LblLoading
        '
        Me.LblLoading.AutoSize = True
        Me.LblLoading.BackColor = System.Drawing.Color.Transparent
        Me.LblLoading.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblLoading.Location = New System.Drawing.Point(153, 207)
        Me.LblLoading.Name = "LblLoading"
        Me.LblLoading.Size = New System.Drawing.Size(257, 21)
        Me.LblLoading.TabIndex = 8
        Me.LblLoading.Text = "プログラムを起動しています..."
        '
        'LblNum
        '
        Me.LblNum.AutoSize = True
        Me.LblNum.BackColor = System.Drawing.Color.Transparent
        Me.LblNum.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblNum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblNum.Location = New System.Drawing.Point(465, 52)
        Me.LblNum.Name = "LblNum"
        Me.LblNum.Size = New System.Drawing.Size(68, 19)
        Me.LblNum.TabIndex = 10
        Me.LblNum.Text = "0.0.0.0"
        '
        'LblVer
        '
        Me.LblVer.AutoSize = True
        Me.LblVer.BackColor = System.Drawing.Color.Transparent
        Me.LblVer.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblVer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblVer.Location = New System.Drawing.Point(418, 52)
        Me.LblVer.Name = "LblVer"
        Me.LblVer.Size = New System.Drawing.Size(41, 19)
        Me.LblVer.TabIndex = 9
        Me.LblVer.Text = "Ver"
        '
        'LblConfig
        '
        Me.LblConfig.BackColor = System.Drawing.Color.Transparent
        Me.LblConfig.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblConfig.ForeColor = System.Drawing.Color.Red
        Me.LblConfig.Location = New System.Drawing.Point(316, 6)
        Me.LblConfig.Name = "LblConfig"
        Me.LblConfig.Size = New System.Drawing.Size(244, 46)
        Me.LblConfig.TabIndex = 11
        Me.LblConfig.Text = "Configテキスト"
        Me.LblConfig.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblPollPlace
        '
        Me.LblPollPlace.BackColor = System.Drawing.Color.Transparent
        Me.LblPollPlace.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblPollPlace.ForeColor = System.Drawing.Color.Red
        Me.LblPollPlace.Location = New System.Drawing.Point(26, 146)
        Me.LblPollPlace.Name = "LblPollPlace"
        Me.LblPollPlace.Size = New System.Drawing.Size(507, 19)
        Me.LblPollPlace.TabIndex = 13
        Me.LblPollPlace.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblSubConnected
        '
        Me.LblSubConnected.BackColor = System.Drawing.Color.Transparent
        Me.LblSubConnected.Font = New System.Drawing.Font("MS UI Gothic", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblSubConnected.ForeColor = System.Drawing.Color.Red
        Me.LblSubConnected.Location = New System.Drawing.Point(2, 62)
        Me.LblSubConnected.Name = "LblSubConnected"
        Me.LblSubConnected.Size = New System.Drawing.Size(309, 73)
        Me.LblSubConnected.TabIndex = 14
        Me.LblSubConnected.Text = "サブ接続"
        Me.LblSubConnected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblSubConnected.Visible = False
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 386)
        Me.Controls.Add(Me.LblSubConnected)
        Me.Controls.Add(Me.LblPollPlace)
        Me.Controls.Add(Me.LblConfig)
        Me.Controls.Add(Me.LblVer)
        Me.Controls.Add(Me.LblNum)
        Me.Controls.Add(Me.LblLoading)
        Me.Controls.Add(Me.LblMachineName)
        Me.Controls.Add(Me.LblSystemNow)
        Me.Controls.Add(Me.BtnSetting)
        Me.Controls.Add(Me.LblTitle)
        Me.Controls.Add(Me.BtnLogin)
        Me.Controls.Add(Me.BtnEnd)
        Me.Controls.Add(Me.TxtPassword)
        Me.Controls.Add(Me.LblPassword)
        Me.Controls.Add(Me.LblLoginID)
        Me.Controls.Add(Me.TxtLoginID)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Login"
        Me.Text = "ログイン"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtLoginID As ControlBasisTextbox
    Friend WithEvents LblLoginID As System.Windows.Forms.Label
    Friend WithEvents LblPassword As System.Windows.Forms.Label
    Friend WithEvents TxtPassword As ControlBasisTextbox
    Friend WithEvents BtnEnd As ControlBasisButton
    Friend WithEvents BtnLogin As ControlBasisButton
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents BtnSetting As ControlBasisButton
    Friend WithEvents LblSystemNow As System.Windows.Forms.Label
    Friend WithEvents LblMachineName As System.Windows.Forms.Label
    Friend WithEvents TimNow As System.Windows.Forms.Timer
    Friend WithEvents LblLoading As System.Windows.Forms.Label
    Friend WithEvents LblNum As System.Windows.Forms.Label
    Friend WithEvents LblVer As System.Windows.Forms.Label
    Friend WithEvents LblConfig As System.Windows.Forms.Label
    Friend WithEvents LblPollPlace As System.Windows.Forms.Label
    Friend WithEvents LblSubConnected As System.Windows.Forms.Label

End Class
