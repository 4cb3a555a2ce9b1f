<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class サーバー管理_バックアップ
    Inherits ValroVio.サーバー管理_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(サーバー管理_バックアップ))
        Me.LblFilePath = New System.Windows.Forms.Label
        Me.txtファイル = New ValroVio.ControlBasisTextbox
        Me.cmd参照_フォルダ = New ValroVio.ControlBasisButton
        Me.GrpFileType = New System.Windows.Forms.GroupBox
        Me.LblTypeZip = New System.Windows.Forms.Label
        Me.LblTypeMdb = New System.Windows.Forms.Label
        Me.optZip = New System.Windows.Forms.RadioButton
        Me.optMDB = New System.Windows.Forms.RadioButton
        Me.cmd実行 = New ValroVio.ControlBasisButton
        Me.PnlProgress = New System.Windows.Forms.Panel
        Me.lbl状態 = New System.Windows.Forms.Label
        Me.pgb処理中 = New System.Windows.Forms.ProgressBar
        Me.cmd戻る = New ValroVio.ControlBasisButton
        Me.txt処理時間 = New ValroVio.ControlBasisTextbox
        Me.lst処理結果 = New System.Windows.Forms.ListBox
        Me.txtフォルダ = New ValroVio.ControlBasisTextbox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmd参照_ファイル = New ValroVio.ControlBasisButton
        Me.GrpFileType.SuspendLayout()
        Me.PnlProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblFilePath
        '
        Me.LblFilePath.AutoSize = True
        Me.LblFilePath.Location = New System.Drawing.Point(12, 24)
        Me.LblFilePath.Name = "LblFilePath"
        Me.LblFilePath.Size = New System.Drawing.Size(138, 16)
        Me.LblFilePath.TabIndex = 0
        Me.LblFilePath.Text = "バックアップフォルダ名"
        '
        'txtファイル
        '
        Me.txtファイル.BackColor = System.Drawing.Color.White
        Me.txtファイル.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtファイル.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtファイル.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtファイル.ForeColor = System.Drawing.Color.Black
        Me.txtファイル.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.txtファイル.Location = New System.Drawing.Point(15, 135)
        Me.txtファイル.MaxLength = 255
        Me.txtファイル.Name = "txtファイル"
        Me.txtファイル.Size = New System.Drawing.Size(636, 28)
        Me.txtファイル.TabIndex = 3
        Me.txtファイル.UseKeyFocusEnter = False
        Me.txtファイル.UseKeyFocusTab = True
        '
        'cmd参照_フォルダ
        '
        Me.cmd参照_フォルダ.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd参照_フォルダ.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd参照_フォルダ.BackFocusImage = Nothing
        Me.cmd参照_フォルダ.DisenabledImage = Nothing
        Me.cmd参照_フォルダ.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照_フォルダ.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照_フォルダ.ForeColor = System.Drawing.Color.White
        Me.cmd参照_フォルダ.ForeFocusColor = System.Drawing.Color.Yellow
        Me.cmd参照_フォルダ.Image = CType(resources.GetObject("cmd参照_フォルダ.Image"), System.Drawing.Image)
        Me.cmd参照_フォルダ.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd参照_フォルダ.Location = New System.Drawing.Point(154, 12)
        Me.cmd参照_フォルダ.Name = "cmd参照_フォルダ"
        Me.cmd参照_フォルダ.Size = New System.Drawing.Size(84, 40)
        Me.cmd参照_フォルダ.TabIndex = 0
        Me.cmd参照_フォルダ.Text = " 参照"
        Me.cmd参照_フォルダ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd参照_フォルダ.UseKeyFocusEnter = False
        Me.cmd参照_フォルダ.UseKeyFocusTab = True
        Me.cmd参照_フォルダ.UseVisualStyleBackColor = False
        '
        'GrpFileType
        '
        Me.GrpFileType.Controls.Add(Me.LblTypeZip)
        Me.GrpFileType.Controls.Add(Me.LblTypeMdb)
        Me.GrpFileType.Controls.Add(Me.optZip)
        Me.GrpFileType.Controls.Add(Me.optMDB)
        Me.GrpFileType.Location = New System.Drawing.Point(15, 169)
        Me.GrpFileType.Name = "GrpFileType"
        Me.GrpFileType.Size = New System.Drawing.Size(636, 94)
        Me.GrpFileType.TabIndex = 4
        Me.GrpFileType.TabStop = False
        Me.GrpFileType.Text = "ファイルの種類"
        '
        'LblTypeZip
        '
        Me.LblTypeZip.AutoSize = True
        Me.LblTypeZip.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTypeZip.Location = New System.Drawing.Point(88, 58)
        Me.LblTypeZip.Name = "LblTypeZip"
        Me.LblTypeZip.Size = New System.Drawing.Size(466, 15)
        Me.LblTypeZip.TabIndex = 3
        Me.LblTypeZip.Text = "： 圧縮ファイル形式。ファイル容量は減りますがその分処理に時間がかかります。"
        '
        'LblTypeMdb
        '
        Me.LblTypeMdb.AutoSize = True
        Me.LblTypeMdb.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTypeMdb.Location = New System.Drawing.Point(88, 29)
        Me.LblTypeMdb.Name = "LblTypeMdb"
        Me.LblTypeMdb.Size = New System.Drawing.Size(219, 15)
        Me.LblTypeMdb.TabIndex = 2
        Me.LblTypeMdb.Text = "： Microsoft Access ファイル形式。"
        '
        'optZip
        '
        Me.optZip.AutoSize = True
        Me.optZip.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optZip.Location = New System.Drawing.Point(19, 53)
        Me.optZip.Name = "optZip"
        Me.optZip.Size = New System.Drawing.Size(53, 23)
        Me.optZip.TabIndex = 1
        Me.optZip.TabStop = True
        Me.optZip.Text = ".zip"
        Me.optZip.UseVisualStyleBackColor = True
        '
        'optMDB
        '
        Me.optMDB.AutoSize = True
        Me.optMDB.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optMDB.Location = New System.Drawing.Point(19, 24)
        Me.optMDB.Name = "optMDB"
        Me.optMDB.Size = New System.Drawing.Size(63, 23)
        Me.optMDB.TabIndex = 0
        Me.optMDB.TabStop = True
        Me.optMDB.Text = ".mdb"
        Me.optMDB.UseVisualStyleBackColor = True
        '
        'cmd実行
        '
        Me.cmd実行.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd実行.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd実行.BackFocusImage = Nothing
        Me.cmd実行.DisenabledImage = Nothing
        Me.cmd実行.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd実行.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd実行.ForeColor = System.Drawing.Color.White
        Me.cmd実行.ForeFocusColor = System.Drawing.Color.Yellow
        Me.cmd実行.Image = CType(resources.GetObject("cmd実行.Image"), System.Drawing.Image)
        Me.cmd実行.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd実行.Location = New System.Drawing.Point(521, 351)
        Me.cmd実行.Name = "cmd実行"
        Me.cmd実行.Size = New System.Drawing.Size(130, 40)
        Me.cmd実行.TabIndex = 5
        Me.cmd実行.Text = "バックアップ実行"
        Me.cmd実行.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd実行.UseKeyFocusEnter = False
        Me.cmd実行.UseKeyFocusTab = True
        Me.cmd実行.UseVisualStyleBackColor = False
        '
        'PnlProgress
        '
        Me.PnlProgress.Controls.Add(Me.lbl状態)
        Me.PnlProgress.Controls.Add(Me.pgb処理中)
        Me.PnlProgress.Location = New System.Drawing.Point(15, 269)
        Me.PnlProgress.Name = "PnlProgress"
        Me.PnlProgress.Size = New System.Drawing.Size(636, 67)
        Me.PnlProgress.TabIndex = 3
        '
        'lbl状態
        '
        Me.lbl状態.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl状態.Location = New System.Drawing.Point(3, 10)
        Me.lbl状態.Name = "lbl状態"
        Me.lbl状態.Size = New System.Drawing.Size(565, 24)
        Me.lbl状態.TabIndex = 2
        Me.lbl状態.Text = "状態"
        Me.lbl状態.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pgb処理中
        '
        Me.pgb処理中.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pgb処理中.Location = New System.Drawing.Point(0, 37)
        Me.pgb処理中.Name = "pgb処理中"
        Me.pgb処理中.Size = New System.Drawing.Size(636, 25)
        Me.pgb処理中.Step = 1
        Me.pgb処理中.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgb処理中.TabIndex = 1
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd戻る.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd戻る.BackFocusImage = Nothing
        Me.cmd戻る.DisenabledImage = Nothing
        Me.cmd戻る.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.ForeColor = System.Drawing.Color.White
        Me.cmd戻る.ForeFocusColor = System.Drawing.Color.Yellow
        Me.cmd戻る.Image = CType(resources.GetObject("cmd戻る.Image"), System.Drawing.Image)
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd戻る.Location = New System.Drawing.Point(521, 578)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(130, 40)
        Me.cmd戻る.TabIndex = 6
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.UseKeyFocusEnter = False
        Me.cmd戻る.UseKeyFocusTab = True
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'txt処理時間
        '
        Me.txt処理時間.Location = New System.Drawing.Point(258, 342)
        Me.txt処理時間.Multiline = True
        Me.txt処理時間.Name = "txt処理時間"
        Me.txt処理時間.Size = New System.Drawing.Size(257, 276)
        Me.txt処理時間.TabIndex = 67
        Me.txt処理時間.Visible = False
        '
        'lst処理結果
        '
        Me.lst処理結果.FormattingEnabled = True
        Me.lst処理結果.ItemHeight = 16
        Me.lst処理結果.Location = New System.Drawing.Point(15, 342)
        Me.lst処理結果.Name = "lst処理結果"
        Me.lst処理結果.Size = New System.Drawing.Size(237, 276)
        Me.lst処理結果.TabIndex = 69
        '
        'txtフォルダ
        '
        Me.txtフォルダ.BackColor = System.Drawing.Color.White
        Me.txtフォルダ.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtフォルダ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtフォルダ.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtフォルダ.ForeColor = System.Drawing.Color.Black
        Me.txtフォルダ.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.txtフォルダ.Location = New System.Drawing.Point(15, 55)
        Me.txtフォルダ.MaxLength = 255
        Me.txtフォルダ.Name = "txtフォルダ"
        Me.txtフォルダ.Size = New System.Drawing.Size(636, 28)
        Me.txtフォルダ.TabIndex = 1
        Me.txtフォルダ.UseKeyFocusEnter = False
        Me.txtフォルダ.UseKeyFocusTab = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = "バックアップファイル名"
        '
        'cmd参照_ファイル
        '
        Me.cmd参照_ファイル.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd参照_ファイル.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd参照_ファイル.BackFocusImage = Nothing
        Me.cmd参照_ファイル.DisenabledImage = Nothing
        Me.cmd参照_ファイル.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照_ファイル.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照_ファイル.ForeColor = System.Drawing.Color.White
        Me.cmd参照_ファイル.ForeFocusColor = System.Drawing.Color.Yellow
        Me.cmd参照_ファイル.Image = CType(resources.GetObject("cmd参照_ファイル.Image"), System.Drawing.Image)
        Me.cmd参照_ファイル.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd参照_ファイル.Location = New System.Drawing.Point(154, 92)
        Me.cmd参照_ファイル.Name = "cmd参照_ファイル"
        Me.cmd参照_ファイル.Size = New System.Drawing.Size(84, 40)
        Me.cmd参照_ファイル.TabIndex = 2
        Me.cmd参照_ファイル.Text = " 参照"
        Me.cmd参照_ファイル.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd参照_ファイル.UseKeyFocusEnter = False
        Me.cmd参照_ファイル.UseKeyFocusTab = True
        Me.cmd参照_ファイル.UseVisualStyleBackColor = False
        '
        'サーバー管理_バックアップ
        '
        Me.ClientSize = New System.Drawing.Size(666, 630)
        Me.Controls.Add(Me.cmd参照_ファイル)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtフォルダ)
        Me.Controls.Add(Me.lst処理結果)
        Me.Controls.Add(Me.txt処理時間)
        Me.Controls.Add(Me.cmd戻る)
        Me.Controls.Add(Me.PnlProgress)
        Me.Controls.Add(Me.cmd実行)
        Me.Controls.Add(Me.GrpFileType)
        Me.Controls.Add(Me.cmd参照_フォルダ)
        Me.Controls.Add(Me.txtファイル)
        Me.Controls.Add(Me.LblFilePath)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "サーバー管理_バックアップ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "バックアップ"
        Me.GrpFileType.ResumeLayout(False)
        Me.GrpFileType.PerformLayout()
        Me.PnlProgress.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblFilePath As System.Windows.Forms.Label
    Friend WithEvents txtファイル As ValroVio.ControlBasisTextbox
    Friend WithEvents cmd参照_フォルダ As ValroVio.ControlBasisButton
    Friend WithEvents GrpFileType As System.Windows.Forms.GroupBox
    Friend WithEvents optZip As System.Windows.Forms.RadioButton
    Friend WithEvents optMDB As System.Windows.Forms.RadioButton
    Friend WithEvents LblTypeMdb As System.Windows.Forms.Label
    Friend WithEvents LblTypeZip As System.Windows.Forms.Label
    Friend WithEvents cmd実行 As ValroVio.ControlBasisButton
    Friend WithEvents PnlProgress As System.Windows.Forms.Panel
    Friend WithEvents pgb処理中 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmd戻る As ValroVio.ControlBasisButton
    Friend WithEvents txt処理時間 As ValroVio.ControlBasisTextbox
    Friend WithEvents lst処理結果 As System.Windows.Forms.ListBox
    Friend WithEvents lbl状態 As System.Windows.Forms.Label
    Friend WithEvents txtフォルダ As ValroVio.ControlBasisTextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmd参照_ファイル As ValroVio.ControlBasisButton
End Class
