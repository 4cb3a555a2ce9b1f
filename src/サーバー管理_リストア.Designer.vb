<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class サーバー管理_リストア
    Inherits サーバー管理_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(サーバー管理_リストア))
        Me.LblTypeMdb = New System.Windows.Forms.Label
        Me.PnlProgress = New System.Windows.Forms.Panel
        Me.lbl状態 = New System.Windows.Forms.Label
        Me.pgb処理中 = New System.Windows.Forms.ProgressBar
        Me.LblFilePath = New System.Windows.Forms.Label
        Me.LblTypeZip = New System.Windows.Forms.Label
        Me.cmd戻る = New ValroVio.ControlBasisButton
        Me.cmd実行 = New ValroVio.ControlBasisButton
        Me.GrpFileType = New System.Windows.Forms.GroupBox
        Me.optZip = New System.Windows.Forms.RadioButton
        Me.optMdb = New System.Windows.Forms.RadioButton
        Me.cmd参照 = New ValroVio.ControlBasisButton
        Me.txtファイル = New ValroVio.ControlBasisTextbox
        Me.DlgOpen = New System.Windows.Forms.OpenFileDialog
        Me.lst処理結果 = New System.Windows.Forms.ListBox
        Me.txt処理時間 = New ValroVio.ControlBasisTextbox
        Me.PnlProgress.SuspendLayout()
        Me.GrpFileType.SuspendLayout()
        Me.SuspendLayout()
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
        'PnlProgress
        '
        Me.PnlProgress.Controls.Add(Me.lbl状態)
        Me.PnlProgress.Controls.Add(Me.pgb処理中)
        Me.PnlProgress.Location = New System.Drawing.Point(15, 171)
        Me.PnlProgress.Name = "PnlProgress"
        Me.PnlProgress.Size = New System.Drawing.Size(636, 67)
        Me.PnlProgress.TabIndex = 10
        '
        'lbl状態
        '
        Me.lbl状態.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl状態.Location = New System.Drawing.Point(3, 10)
        Me.lbl状態.Name = "lbl状態"
        Me.lbl状態.Size = New System.Drawing.Size(633, 24)
        Me.lbl状態.TabIndex = 0
        Me.lbl状態.Text = "状態"
        Me.lbl状態.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pgb処理中
        '
        Me.pgb処理中.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pgb処理中.Location = New System.Drawing.Point(3, 37)
        Me.pgb処理中.Name = "pgb処理中"
        Me.pgb処理中.Size = New System.Drawing.Size(633, 25)
        Me.pgb処理中.Step = 1
        Me.pgb処理中.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgb処理中.TabIndex = 1
        '
        'LblFilePath
        '
        Me.LblFilePath.AutoSize = True
        Me.LblFilePath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblFilePath.Location = New System.Drawing.Point(12, 15)
        Me.LblFilePath.Name = "LblFilePath"
        Me.LblFilePath.Size = New System.Drawing.Size(113, 16)
        Me.LblFilePath.TabIndex = 6
        Me.LblFilePath.Text = "リストアファイル名"
        '
        'LblTypeZip
        '
        Me.LblTypeZip.AutoSize = True
        Me.LblTypeZip.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTypeZip.Location = New System.Drawing.Point(88, 58)
        Me.LblTypeZip.Name = "LblTypeZip"
        Me.LblTypeZip.Size = New System.Drawing.Size(132, 15)
        Me.LblTypeZip.TabIndex = 3
        Me.LblTypeZip.Text = "： 圧縮ファイル形式。"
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
        Me.cmd戻る.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd戻る.Image = CType(resources.GetObject("cmd戻る.Image"), System.Drawing.Image)
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd戻る.Location = New System.Drawing.Point(521, 483)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(130, 40)
        Me.cmd戻る.TabIndex = 5
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.UseKeyFocusEnter = False
        Me.cmd戻る.UseKeyFocusTab = True
        Me.cmd戻る.UseVisualStyleBackColor = False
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
        Me.cmd実行.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd実行.Image = CType(resources.GetObject("cmd実行.Image"), System.Drawing.Image)
        Me.cmd実行.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd実行.Location = New System.Drawing.Point(521, 306)
        Me.cmd実行.Name = "cmd実行"
        Me.cmd実行.Size = New System.Drawing.Size(130, 40)
        Me.cmd実行.TabIndex = 4
        Me.cmd実行.Text = "リストア実行"
        Me.cmd実行.UseKeyFocusEnter = False
        Me.cmd実行.UseKeyFocusTab = True
        Me.cmd実行.UseVisualStyleBackColor = False
        '
        'GrpFileType
        '
        Me.GrpFileType.Controls.Add(Me.LblTypeZip)
        Me.GrpFileType.Controls.Add(Me.LblTypeMdb)
        Me.GrpFileType.Controls.Add(Me.optZip)
        Me.GrpFileType.Controls.Add(Me.optMdb)
        Me.GrpFileType.Location = New System.Drawing.Point(15, 68)
        Me.GrpFileType.Name = "GrpFileType"
        Me.GrpFileType.Size = New System.Drawing.Size(636, 94)
        Me.GrpFileType.TabIndex = 9
        Me.GrpFileType.TabStop = False
        Me.GrpFileType.Text = "ファイルの種類"
        '
        'optZip
        '
        Me.optZip.AutoSize = True
        Me.optZip.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optZip.Location = New System.Drawing.Point(19, 53)
        Me.optZip.Name = "optZip"
        Me.optZip.Size = New System.Drawing.Size(53, 23)
        Me.optZip.TabIndex = 3
        Me.optZip.TabStop = True
        Me.optZip.Text = ".zip"
        Me.optZip.UseVisualStyleBackColor = True
        '
        'optMdb
        '
        Me.optMdb.AutoSize = True
        Me.optMdb.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optMdb.Location = New System.Drawing.Point(19, 24)
        Me.optMdb.Name = "optMdb"
        Me.optMdb.Size = New System.Drawing.Size(63, 23)
        Me.optMdb.TabIndex = 2
        Me.optMdb.TabStop = True
        Me.optMdb.Text = ".mdb"
        Me.optMdb.UseVisualStyleBackColor = True
        '
        'cmd参照
        '
        Me.cmd参照.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd参照.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd参照.BackFocusImage = Nothing
        Me.cmd参照.DisenabledImage = Nothing
        Me.cmd参照.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照.ForeColor = System.Drawing.Color.White
        Me.cmd参照.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd参照.Image = CType(resources.GetObject("cmd参照.Image"), System.Drawing.Image)
        Me.cmd参照.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd参照.Location = New System.Drawing.Point(516, 1)
        Me.cmd参照.Name = "cmd参照"
        Me.cmd参照.Size = New System.Drawing.Size(135, 35)
        Me.cmd参照.TabIndex = 1
        Me.cmd参照.Text = "参照"
        Me.cmd参照.UseKeyFocusEnter = False
        Me.cmd参照.UseKeyFocusTab = True
        Me.cmd参照.UseVisualStyleBackColor = False
        '
        'txtファイル
        '
        Me.txtファイル.BackColor = System.Drawing.Color.White
        Me.txtファイル.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtファイル.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtファイル.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtファイル.ForeColor = System.Drawing.Color.Black
        Me.txtファイル.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.txtファイル.Location = New System.Drawing.Point(15, 37)
        Me.txtファイル.MaxLength = 255
        Me.txtファイル.Name = "txtファイル"
        Me.txtファイル.Size = New System.Drawing.Size(636, 28)
        Me.txtファイル.TabIndex = 0
        Me.txtファイル.UseKeyFocusEnter = False
        Me.txtファイル.UseKeyFocusTab = True
        '
        'DlgOpen
        '
        Me.DlgOpen.FileName = "OpenFileDialog1"
        '
        'lst処理結果
        '
        Me.lst処理結果.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lst処理結果.FormattingEnabled = True
        Me.lst処理結果.ItemHeight = 16
        Me.lst処理結果.Location = New System.Drawing.Point(15, 244)
        Me.lst処理結果.Name = "lst処理結果"
        Me.lst処理結果.Size = New System.Drawing.Size(237, 276)
        Me.lst処理結果.TabIndex = 70
        '
        'txt処理時間
        '
        Me.txt処理時間.Location = New System.Drawing.Point(258, 244)
        Me.txt処理時間.Multiline = True
        Me.txt処理時間.Name = "txt処理時間"
        Me.txt処理時間.Size = New System.Drawing.Size(257, 276)
        Me.txt処理時間.TabIndex = 71
        Me.txt処理時間.Visible = False
        '
        'サーバー管理_リストア
        '
        Me.ClientSize = New System.Drawing.Size(666, 535)
        Me.Controls.Add(Me.txt処理時間)
        Me.Controls.Add(Me.lst処理結果)
        Me.Controls.Add(Me.PnlProgress)
        Me.Controls.Add(Me.LblFilePath)
        Me.Controls.Add(Me.cmd戻る)
        Me.Controls.Add(Me.cmd実行)
        Me.Controls.Add(Me.GrpFileType)
        Me.Controls.Add(Me.cmd参照)
        Me.Controls.Add(Me.txtファイル)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "サーバー管理_リストア"
        Me.Text = "リストア"
        Me.PnlProgress.ResumeLayout(False)
        Me.GrpFileType.ResumeLayout(False)
        Me.GrpFileType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblTypeMdb As System.Windows.Forms.Label
    Friend WithEvents PnlProgress As System.Windows.Forms.Panel
    Friend WithEvents lbl状態 As System.Windows.Forms.Label
    Friend WithEvents pgb処理中 As System.Windows.Forms.ProgressBar
    Friend WithEvents LblFilePath As System.Windows.Forms.Label
    Friend WithEvents LblTypeZip As System.Windows.Forms.Label
    Friend WithEvents cmd戻る As ControlBasisButton
    Friend WithEvents cmd実行 As ControlBasisButton
    Friend WithEvents GrpFileType As System.Windows.Forms.GroupBox
    Friend WithEvents optZip As System.Windows.Forms.RadioButton
    Friend WithEvents optMdb As System.Windows.Forms.RadioButton
    Friend WithEvents cmd参照 As ControlBasisButton
    Friend WithEvents txtファイル As ControlBasisTextbox
    Friend WithEvents DlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lst処理結果 As System.Windows.Forms.ListBox
    Friend WithEvents txt処理時間 As ControlBasisTextbox
End Class
