<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 上流連携_当日用合算処理
    Inherits ValroVio.上流連携_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(上流連携_当日用合算処理))
        Me.txtＭＤＢフォルダー = New ValroVio.ControlBasisTextbox
        Me.PrmDBameLabel = New System.Windows.Forms.Label
        Me.lblＭＤＢ件数 = New System.Windows.Forms.Label
        Me.lstＭＤＢファイル = New System.Windows.Forms.ListBox
        Me.pnl執行日 = New System.Windows.Forms.Panel
        Me.cmb執行日 = New ValroVio.ControlBasisCombobox
        Me.Label14 = New System.Windows.Forms.Label
        Me.pgb処理1 = New System.Windows.Forms.ProgressBar
        Me.pgb処理2 = New System.Windows.Forms.ProgressBar
        Me.lbl状態1 = New System.Windows.Forms.Label
        Me.cmd戻る = New ValroVio.ControlBasisButton
        Me.cmd参照 = New ValroVio.ControlBasisButton
        Me.cmd合算 = New ValroVio.ControlBasisButton
        Me.lbl状態2 = New System.Windows.Forms.Label
        Me.pnlＭＤＢ = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtＭＤＢファイル名 = New ValroVio.ControlBasisTextbox
        Me.pnl執行日.SuspendLayout()
        Me.pnlＭＤＢ.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtＭＤＢフォルダー
        '
        Me.txtＭＤＢフォルダー.BackColor = System.Drawing.Color.White
        Me.txtＭＤＢフォルダー.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtＭＤＢフォルダー.ForeColor = System.Drawing.Color.Black
        Me.txtＭＤＢフォルダー.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.txtＭＤＢフォルダー.Location = New System.Drawing.Point(82, 32)
        Me.txtＭＤＢフォルダー.MaxLength = 40
        Me.txtＭＤＢフォルダー.Name = "txtＭＤＢフォルダー"
        Me.txtＭＤＢフォルダー.Size = New System.Drawing.Size(386, 22)
        Me.txtＭＤＢフォルダー.TabIndex = 61
        Me.txtＭＤＢフォルダー.UseKeyFocusEnter = False
        Me.txtＭＤＢフォルダー.UseKeyFocusTab = True
        '
        'PrmDBameLabel
        '
        Me.PrmDBameLabel.AutoSize = True
        Me.PrmDBameLabel.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrmDBameLabel.Location = New System.Drawing.Point(4, 11)
        Me.PrmDBameLabel.Name = "PrmDBameLabel"
        Me.PrmDBameLabel.Size = New System.Drawing.Size(119, 16)
        Me.PrmDBameLabel.TabIndex = 169
        Me.PrmDBameLabel.Text = "ＭＤＢフォルダー"
        '
        'lblＭＤＢ件数
        '
        Me.lblＭＤＢ件数.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblＭＤＢ件数.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblＭＤＢ件数.Location = New System.Drawing.Point(501, 273)
        Me.lblＭＤＢ件数.Name = "lblＭＤＢ件数"
        Me.lblＭＤＢ件数.Size = New System.Drawing.Size(229, 23)
        Me.lblＭＤＢ件数.TabIndex = 170
        Me.lblＭＤＢ件数.Text = "ＭＤＢ件数"
        '
        'lstＭＤＢファイル
        '
        Me.lstＭＤＢファイル.FormattingEnabled = True
        Me.lstＭＤＢファイル.ItemHeight = 15
        Me.lstＭＤＢファイル.Location = New System.Drawing.Point(504, 11)
        Me.lstＭＤＢファイル.Name = "lstＭＤＢファイル"
        Me.lstＭＤＢファイル.Size = New System.Drawing.Size(229, 259)
        Me.lstＭＤＢファイル.TabIndex = 171
        '
        'pnl執行日
        '
        Me.pnl執行日.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl執行日.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl執行日.Controls.Add(Me.cmb執行日)
        Me.pnl執行日.Controls.Add(Me.Label14)
        Me.pnl執行日.Location = New System.Drawing.Point(12, 12)
        Me.pnl執行日.Name = "pnl執行日"
        Me.pnl執行日.Size = New System.Drawing.Size(360, 35)
        Me.pnl執行日.TabIndex = 172
        '
        'cmb執行日
        '
        Me.cmb執行日.BackColor = System.Drawing.Color.White
        Me.cmb執行日.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cmb執行日.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb執行日.Enabled = False
        Me.cmb執行日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmb執行日.ForeColor = System.Drawing.Color.Black
        Me.cmb執行日.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.cmb執行日.FormattingEnabled = True
        Me.cmb執行日.Location = New System.Drawing.Point(65, 3)
        Me.cmb執行日.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb執行日.Name = "cmb執行日"
        Me.cmb執行日.Size = New System.Drawing.Size(287, 24)
        Me.cmb執行日.TabIndex = 100
        Me.cmb執行日.UseKeyFocusEnter = False
        Me.cmb執行日.UseKeyFocusTab = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 19)
        Me.Label14.TabIndex = 174
        Me.Label14.Text = "執行日"
        '
        'pgb処理1
        '
        Me.pgb処理1.Location = New System.Drawing.Point(11, 273)
        Me.pgb処理1.Name = "pgb処理1"
        Me.pgb処理1.Size = New System.Drawing.Size(484, 25)
        Me.pgb処理1.Step = 1
        Me.pgb処理1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgb処理1.TabIndex = 177
        '
        'pgb処理2
        '
        Me.pgb処理2.Location = New System.Drawing.Point(11, 352)
        Me.pgb処理2.Name = "pgb処理2"
        Me.pgb処理2.Size = New System.Drawing.Size(485, 25)
        Me.pgb処理2.Step = 1
        Me.pgb処理2.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgb処理2.TabIndex = 178
        '
        'lbl状態1
        '
        Me.lbl状態1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl状態1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl状態1.Location = New System.Drawing.Point(12, 247)
        Me.lbl状態1.Name = "lbl状態1"
        Me.lbl状態1.Size = New System.Drawing.Size(483, 23)
        Me.lbl状態1.TabIndex = 179
        Me.lbl状態1.Text = "状態１"
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd戻る.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd戻る.BackFocusImage = Nothing
        Me.cmd戻る.CausesValidation = False
        Me.cmd戻る.DisenabledImage = Nothing
        Me.cmd戻る.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.ForeColor = System.Drawing.Color.White
        Me.cmd戻る.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd戻る.Image = CType(resources.GetObject("cmd戻る.Image"), System.Drawing.Image)
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd戻る.Location = New System.Drawing.Point(647, 324)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(86, 58)
        Me.cmd戻る.TabIndex = 180
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd戻る.UseKeyFocusEnter = False
        Me.cmd戻る.UseKeyFocusTab = True
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'cmd参照
        '
        Me.cmd参照.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd参照.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd参照.BackFocusImage = Nothing
        Me.cmd参照.DisenabledImage = Nothing
        Me.cmd参照.FocusFont = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照.ForeColor = System.Drawing.Color.White
        Me.cmd参照.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd参照.Image = CType(resources.GetObject("cmd参照.Image"), System.Drawing.Image)
        Me.cmd参照.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd参照.Location = New System.Drawing.Point(4, 27)
        Me.cmd参照.Name = "cmd参照"
        Me.cmd参照.Size = New System.Drawing.Size(72, 34)
        Me.cmd参照.TabIndex = 181
        Me.cmd参照.Text = "参照"
        Me.cmd参照.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd参照.UseKeyFocusEnter = False
        Me.cmd参照.UseKeyFocusTab = True
        Me.cmd参照.UseVisualStyleBackColor = False
        '
        'cmd合算
        '
        Me.cmd合算.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd合算.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd合算.BackFocusImage = Nothing
        Me.cmd合算.DisenabledImage = Nothing
        Me.cmd合算.Enabled = False
        Me.cmd合算.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd合算.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd合算.ForeColor = System.Drawing.Color.White
        Me.cmd合算.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd合算.Image = CType(resources.GetObject("cmd合算.Image"), System.Drawing.Image)
        Me.cmd合算.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd合算.Location = New System.Drawing.Point(504, 324)
        Me.cmd合算.Name = "cmd合算"
        Me.cmd合算.Size = New System.Drawing.Size(86, 58)
        Me.cmd合算.TabIndex = 182
        Me.cmd合算.Text = "合算"
        Me.cmd合算.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd合算.UseKeyFocusEnter = False
        Me.cmd合算.UseKeyFocusTab = True
        Me.cmd合算.UseVisualStyleBackColor = False
        '
        'lbl状態2
        '
        Me.lbl状態2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl状態2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl状態2.Location = New System.Drawing.Point(11, 324)
        Me.lbl状態2.Name = "lbl状態2"
        Me.lbl状態2.Size = New System.Drawing.Size(484, 23)
        Me.lbl状態2.TabIndex = 183
        Me.lbl状態2.Text = "状態２"
        '
        'pnlＭＤＢ
        '
        Me.pnlＭＤＢ.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlＭＤＢ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlＭＤＢ.Controls.Add(Me.Label1)
        Me.pnlＭＤＢ.Controls.Add(Me.txtＭＤＢファイル名)
        Me.pnlＭＤＢ.Controls.Add(Me.PrmDBameLabel)
        Me.pnlＭＤＢ.Controls.Add(Me.txtＭＤＢフォルダー)
        Me.pnlＭＤＢ.Controls.Add(Me.cmd参照)
        Me.pnlＭＤＢ.Location = New System.Drawing.Point(12, 53)
        Me.pnlＭＤＢ.Name = "pnlＭＤＢ"
        Me.pnlＭＤＢ.Size = New System.Drawing.Size(483, 115)
        Me.pnlＭＤＢ.TabIndex = 184
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(241, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 16)
        Me.Label1.TabIndex = 183
        Me.Label1.Text = "ＭＤＢファイル名"
        '
        'txtＭＤＢファイル名
        '
        Me.txtＭＤＢファイル名.BackColor = System.Drawing.Color.White
        Me.txtＭＤＢファイル名.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtＭＤＢファイル名.ForeColor = System.Drawing.Color.Black
        Me.txtＭＤＢファイル名.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.txtＭＤＢファイル名.Location = New System.Drawing.Point(364, 71)
        Me.txtＭＤＢファイル名.MaxLength = 40
        Me.txtＭＤＢファイル名.Name = "txtＭＤＢファイル名"
        Me.txtＭＤＢファイル名.Size = New System.Drawing.Size(104, 22)
        Me.txtＭＤＢファイル名.TabIndex = 182
        Me.txtＭＤＢファイル名.UseKeyFocusEnter = False
        Me.txtＭＤＢファイル名.UseKeyFocusTab = True
        '
        '上流連携_当日用合算処理
        '
        Me.ClientSize = New System.Drawing.Size(745, 389)
        Me.Controls.Add(Me.pnlＭＤＢ)
        Me.Controls.Add(Me.lbl状態2)
        Me.Controls.Add(Me.cmd合算)
        Me.Controls.Add(Me.cmd戻る)
        Me.Controls.Add(Me.lbl状態1)
        Me.Controls.Add(Me.pgb処理2)
        Me.Controls.Add(Me.pgb処理1)
        Me.Controls.Add(Me.pnl執行日)
        Me.Controls.Add(Me.lstＭＤＢファイル)
        Me.Controls.Add(Me.lblＭＤＢ件数)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "上流連携_当日用合算処理"
        Me.Text = "当日用合算処理"
        Me.pnl執行日.ResumeLayout(False)
        Me.pnl執行日.PerformLayout()
        Me.pnlＭＤＢ.ResumeLayout(False)
        Me.pnlＭＤＢ.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtＭＤＢフォルダー As ControlBasisTextbox
    Friend WithEvents PrmDBameLabel As System.Windows.Forms.Label
    Friend WithEvents lblＭＤＢ件数 As System.Windows.Forms.Label
    Friend WithEvents lstＭＤＢファイル As System.Windows.Forms.ListBox
    Friend WithEvents pnl執行日 As System.Windows.Forms.Panel
    Public WithEvents cmb執行日 As ControlBasisCombobox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pgb処理1 As System.Windows.Forms.ProgressBar
    Friend WithEvents pgb処理2 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl状態1 As System.Windows.Forms.Label
    Friend WithEvents cmd戻る As ControlBasisButton
    Friend WithEvents cmd参照 As ControlBasisButton
    Friend WithEvents cmd合算 As ControlBasisButton
    Friend WithEvents lbl状態2 As System.Windows.Forms.Label
    Friend WithEvents pnlＭＤＢ As System.Windows.Forms.Panel
    Friend WithEvents txtＭＤＢファイル名 As ControlBasisTextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
