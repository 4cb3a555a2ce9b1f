Partial Class ホスト連携_ホスト転送
    Inherits ValroVio.ホスト連携_Basis

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ホスト連携_ホスト転送))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle_col必須2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle_col桁2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle_col選挙2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle_col項目名2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle_col型 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle_col開始 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle_colフラグ事項 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle_col必須2 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle_col桁2 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle_col選挙2 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle_col項目名2 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle_col型 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle_col開始 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle_colフラグ事項 = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label23 = New System.Windows.Forms.Label
        Me.pgb取込 = New System.Windows.Forms.ProgressBar
        Me.Label17 = New System.Windows.Forms.Label
        Me.opt選挙人条件_修正日 = New System.Windows.Forms.RadioButton
        Me.txt日付条件_台帳 = New ValroVio.ControlBasisTextboxDate
        Me.opt選挙人条件_異動日 = New System.Windows.Forms.RadioButton
        Me.Label15 = New System.Windows.Forms.Label
        Me.pnl読み込み中 = New System.Windows.Forms.Panel
        Me.chk補正登録分 = New System.Windows.Forms.CheckBox
        Me.opt投票条件_交付受理済 = New System.Windows.Forms.RadioButton
        Me.pnl基本抽出条件_選挙人台帳 = New System.Windows.Forms.Panel
        Me.chk選挙人条件_異動処理日 = New System.Windows.Forms.CheckBox
        Me.chk選挙人条件_修正日 = New System.Windows.Forms.CheckBox
        Me.pnl内部抽出処理条件 = New System.Windows.Forms.Panel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.opt選挙人条件_全件 = New System.Windows.Forms.RadioButton
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.opt投票条件_全件 = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.opt抽出形式_投票台帳条件なし = New System.Windows.Forms.RadioButton
        Me.opt抽出形式_通常 = New System.Windows.Forms.RadioButton
        Me.opt抽出形式_OR連結 = New System.Windows.Forms.RadioButton
        Me.chk区分変換 = New System.Windows.Forms.CheckBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.lbl変換区分 = New System.Windows.Forms.Label
        Me.tab台帳 = New System.Windows.Forms.TabControl
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.lst選挙人台帳 = New ValroVio.ControlBasisListbox
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.cmb選挙 = New ValroVio.ControlBasisCombobox
        Me.lst投票台帳 = New ValroVio.ControlBasisListbox
        Me.lst変換区分 = New ValroVio.ControlBasisListbox
        Me.dgv転送項目 = New System.Windows.Forms.DataGridView
        Me.col項目CD = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col必須 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col桁 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col選挙 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col項目名 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col型 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col開始 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colフラグ事項 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col表示順 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colソート = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lst選挙人台帳後半 = New System.Windows.Forms.ListBox
        Me.lst選挙人台帳前半 = New System.Windows.Forms.ListBox
        Me.cmd行挿入 = New ValroVio.ControlBasisButton
        Me.cmd行削除 = New ValroVio.ControlBasisButton
        Me.cmd行追加 = New ValroVio.ControlBasisButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.txt日付条件_投票 = New ValroVio.ControlBasisTextboxDate
        Me.cmb文字数バイト数 = New ValroVio.ControlBasisCombobox
        Me.cmd抽出中止 = New ValroVio.ControlBasisButton
        Me.cmd転送ﾌｧｲﾙ表示 = New ValroVio.ControlBasisButton
        Me.txt文字数 = New ValroVio.ControlBasisTextboxNumberOnly
        Me.txt処理時間 = New ValroVio.ControlBasisTextbox
        Me.cmb改行有無 = New ValroVio.ControlBasisCombobox
        Me.txt連結ファイル = New ValroVio.ControlBasisTextbox
        Me.cmd連結開始 = New ValroVio.ControlBasisButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmd設定削除 = New ValroVio.ControlBasisButton
        Me.chk別名保存 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.chk全て返す = New System.Windows.Forms.CheckBox
        Me.chkどちらか = New System.Windows.Forms.CheckBox
        Me.cmd設定更新 = New ValroVio.ControlBasisButton
        Me.tabMain = New System.Windows.Forms.TabControl
        Me.Tabpage = New System.Windows.Forms.TabPage
        Me.pnl執行日 = New System.Windows.Forms.Panel
        Me.cmb執行日 = New ValroVio.ControlBasisCombobox
        Me.Label14 = New System.Windows.Forms.Label
        Me.pnlレイアウト設定 = New System.Windows.Forms.Panel
        Me.cmbレイアウト設定 = New ValroVio.ControlBasisCombobox
        Me.lblレイアウト設定 = New System.Windows.Forms.Label
        Me.pnl抽出条件 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnl基本抽出条件_その他 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.chk抽出条件_どれもない = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chk抽出条件_どれか = New System.Windows.Forms.CheckBox
        Me.chk抽出条件_全件 = New System.Windows.Forms.CheckBox
        Me.pnl裏抽出条件 = New System.Windows.Forms.Panel
        Me.chkメモ = New System.Windows.Forms.CheckBox
        Me.chk予備１ = New System.Windows.Forms.CheckBox
        Me.chk転出３ヶ月以前 = New System.Windows.Forms.CheckBox
        Me.chk２重登録 = New System.Windows.Forms.CheckBox
        Me.chk在宅等 = New System.Windows.Forms.CheckBox
        Me.chk１１条 = New System.Windows.Forms.CheckBox
        Me.pnl基本抽出条件_投票台帳 = New System.Windows.Forms.Panel
        Me.chk投票条件_交付受理日 = New System.Windows.Forms.CheckBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.pnl転送ファイル = New System.Windows.Forms.Panel
        Me.cmbBOM = New ValroVio.ControlBasisCombobox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmb出力順 = New ValroVio.ControlBasisCombobox
        Me.cmb文字コード = New ValroVio.ControlBasisCombobox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblファイル形式 = New System.Windows.Forms.Label
        Me.cmbファイル形式 = New ValroVio.ControlBasisCombobox
        Me.cmd参照 = New ValroVio.ControlBasisButton
        Me.txt出力ファイル = New ValroVio.ControlBasisTextbox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.cmd抽出実行 = New ValroVio.ControlBasisButton
        Me.lbl処理件数 = New System.Windows.Forms.Label
        Me.cmd戻る = New ValroVio.ControlBasisButton
        Me.pnlゴミ = New System.Windows.Forms.Panel
        Me.pnl通常抽出条件 = New System.Windows.Forms.Panel
        Me.chk_Uni = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.pnl読み込み中.SuspendLayout()
        Me.pnl基本抽出条件_選挙人台帳.SuspendLayout()
        Me.pnl内部抽出処理条件.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.tab台帳.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        CType(Me.dgv転送項目, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.Tabpage.SuspendLayout()
        Me.pnl執行日.SuspendLayout()
        Me.pnlレイアウト設定.SuspendLayout()
        Me.pnl抽出条件.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl基本抽出条件_その他.SuspendLayout()
        Me.pnl裏抽出条件.SuspendLayout()
        Me.pnl基本抽出条件_投票台帳.SuspendLayout()
        Me.pnl転送ファイル.SuspendLayout()
        Me.pnlゴミ.SuspendLayout()
        Me.pnl通常抽出条件.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(331, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 19)
        Me.Label23.TabIndex = 211
        Me.Label23.Text = "日以降"
        '
        'pgb取込
        '
        Me.pgb取込.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pgb取込.Location = New System.Drawing.Point(4, 56)
        Me.pgb取込.Name = "pgb取込"
        Me.pgb取込.Size = New System.Drawing.Size(863, 31)
        Me.pgb取込.Step = 1
        Me.pgb取込.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pgb取込.TabIndex = 171
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(2, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(104, 19)
        Me.Label17.TabIndex = 210
        Me.Label17.Text = "選挙人台帳"
        '
        'opt選挙人条件_修正日
        '
        Me.opt選挙人条件_修正日.AutoSize = True
        Me.opt選挙人条件_修正日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt選挙人条件_修正日.Location = New System.Drawing.Point(6, 9)
        Me.opt選挙人条件_修正日.Name = "opt選挙人条件_修正日"
        Me.opt選挙人条件_修正日.Size = New System.Drawing.Size(74, 20)
        Me.opt選挙人条件_修正日.TabIndex = 190
        Me.opt選挙人条件_修正日.TabStop = True
        Me.opt選挙人条件_修正日.Text = "修正日"
        Me.opt選挙人条件_修正日.UseVisualStyleBackColor = True
        '
        'txt日付条件_台帳
        '
        Me.txt日付条件_台帳.BackColor = System.Drawing.Color.White
        Me.txt日付条件_台帳.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt日付条件_台帳.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt日付条件_台帳.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt日付条件_台帳.ForeColor = System.Drawing.Color.Black
        Me.txt日付条件_台帳.ForeFocusColor = System.Drawing.Color.Empty
        Me.txt日付条件_台帳.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt日付条件_台帳.Location = New System.Drawing.Point(147, 54)
        Me.txt日付条件_台帳.MaxLength = 20
        Me.txt日付条件_台帳.Name = "txt日付条件_台帳"
        Me.txt日付条件_台帳.Size = New System.Drawing.Size(183, 28)
        Me.txt日付条件_台帳.TabIndex = 9
        Me.txt日付条件_台帳.Text = "昭和22年2月11日"
        Me.txt日付条件_台帳.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt日付条件_台帳.UseKeyFocusEnter = False
        Me.txt日付条件_台帳.UseKeyFocusTab = True
        '
        'opt選挙人条件_異動日
        '
        Me.opt選挙人条件_異動日.AutoSize = True
        Me.opt選挙人条件_異動日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt選挙人条件_異動日.Location = New System.Drawing.Point(3, 9)
        Me.opt選挙人条件_異動日.Name = "opt選挙人条件_異動日"
        Me.opt選挙人条件_異動日.Size = New System.Drawing.Size(106, 20)
        Me.opt選挙人条件_異動日.TabIndex = 191
        Me.opt選挙人条件_異動日.TabStop = True
        Me.opt選挙人条件_異動日.Text = "異動処理日"
        Me.opt選挙人条件_異動日.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(357, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(117, 21)
        Me.Label15.TabIndex = 172
        Me.Label15.Text = "処理中です"
        '
        'pnl読み込み中
        '
        Me.pnl読み込み中.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl読み込み中.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl読み込み中.Controls.Add(Me.Label15)
        Me.pnl読み込み中.Controls.Add(Me.pgb取込)
        Me.pnl読み込み中.Location = New System.Drawing.Point(21, 688)
        Me.pnl読み込み中.Name = "pnl読み込み中"
        Me.pnl読み込み中.Size = New System.Drawing.Size(875, 96)
        Me.pnl読み込み中.TabIndex = 172
        Me.pnl読み込み中.Visible = False
        '
        'chk補正登録分
        '
        Me.chk補正登録分.AutoSize = True
        Me.chk補正登録分.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk補正登録分.Location = New System.Drawing.Point(14, 16)
        Me.chk補正登録分.Name = "chk補正登録分"
        Me.chk補正登録分.Size = New System.Drawing.Size(180, 20)
        Me.chk補正登録分.TabIndex = 12
        Me.chk補正登録分.Text = "補正登録分は返さない"
        Me.chk補正登録分.UseVisualStyleBackColor = True
        '
        'opt投票条件_交付受理済
        '
        Me.opt投票条件_交付受理済.AutoSize = True
        Me.opt投票条件_交付受理済.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt投票条件_交付受理済.Location = New System.Drawing.Point(3, 7)
        Me.opt投票条件_交付受理済.Name = "opt投票条件_交付受理済"
        Me.opt投票条件_交付受理済.Size = New System.Drawing.Size(106, 20)
        Me.opt投票条件_交付受理済.TabIndex = 192
        Me.opt投票条件_交付受理済.TabStop = True
        Me.opt投票条件_交付受理済.Text = "交付受理済"
        Me.opt投票条件_交付受理済.UseVisualStyleBackColor = True
        '
        'pnl基本抽出条件_選挙人台帳
        '
        Me.pnl基本抽出条件_選挙人台帳.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl基本抽出条件_選挙人台帳.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl基本抽出条件_選挙人台帳.Controls.Add(Me.chk選挙人条件_異動処理日)
        Me.pnl基本抽出条件_選挙人台帳.Controls.Add(Me.chk選挙人条件_修正日)
        Me.pnl基本抽出条件_選挙人台帳.Controls.Add(Me.Label23)
        Me.pnl基本抽出条件_選挙人台帳.Controls.Add(Me.Label17)
        Me.pnl基本抽出条件_選挙人台帳.Controls.Add(Me.txt日付条件_台帳)
        Me.pnl基本抽出条件_選挙人台帳.Location = New System.Drawing.Point(5, 34)
        Me.pnl基本抽出条件_選挙人台帳.Name = "pnl基本抽出条件_選挙人台帳"
        Me.pnl基本抽出条件_選挙人台帳.Size = New System.Drawing.Size(878, 110)
        Me.pnl基本抽出条件_選挙人台帳.TabIndex = 4
        '
        'chk選挙人条件_異動処理日
        '
        Me.chk選挙人条件_異動処理日.AutoSize = True
        Me.chk選挙人条件_異動処理日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk選挙人条件_異動処理日.Location = New System.Drawing.Point(14, 77)
        Me.chk選挙人条件_異動処理日.Name = "chk選挙人条件_異動処理日"
        Me.chk選挙人条件_異動処理日.Size = New System.Drawing.Size(107, 20)
        Me.chk選挙人条件_異動処理日.TabIndex = 8
        Me.chk選挙人条件_異動処理日.Text = "異動処理日"
        Me.chk選挙人条件_異動処理日.UseVisualStyleBackColor = True
        '
        'chk選挙人条件_修正日
        '
        Me.chk選挙人条件_修正日.AutoSize = True
        Me.chk選挙人条件_修正日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk選挙人条件_修正日.Location = New System.Drawing.Point(14, 40)
        Me.chk選挙人条件_修正日.Name = "chk選挙人条件_修正日"
        Me.chk選挙人条件_修正日.Size = New System.Drawing.Size(107, 20)
        Me.chk選挙人条件_修正日.TabIndex = 7
        Me.chk選挙人条件_修正日.Text = "台帳修正日"
        Me.chk選挙人条件_修正日.UseVisualStyleBackColor = True
        '
        'pnl内部抽出処理条件
        '
        Me.pnl内部抽出処理条件.Controls.Add(Me.Panel8)
        Me.pnl内部抽出処理条件.Controls.Add(Me.Panel7)
        Me.pnl内部抽出処理条件.Controls.Add(Me.Panel4)
        Me.pnl内部抽出処理条件.Controls.Add(Me.Panel5)
        Me.pnl内部抽出処理条件.Controls.Add(Me.Panel2)
        Me.pnl内部抽出処理条件.Location = New System.Drawing.Point(508, 6)
        Me.pnl内部抽出処理条件.Name = "pnl内部抽出処理条件"
        Me.pnl内部抽出処理条件.Size = New System.Drawing.Size(370, 150)
        Me.pnl内部抽出処理条件.TabIndex = 216
        Me.pnl内部抽出処理条件.Visible = False
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.opt選挙人条件_全件)
        Me.Panel8.Location = New System.Drawing.Point(224, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(75, 34)
        Me.Panel8.TabIndex = 220
        '
        'opt選挙人条件_全件
        '
        Me.opt選挙人条件_全件.AutoSize = True
        Me.opt選挙人条件_全件.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt選挙人条件_全件.Location = New System.Drawing.Point(7, 9)
        Me.opt選挙人条件_全件.Name = "opt選挙人条件_全件"
        Me.opt選挙人条件_全件.Size = New System.Drawing.Size(58, 20)
        Me.opt選挙人条件_全件.TabIndex = 192
        Me.opt選挙人条件_全件.TabStop = True
        Me.opt選挙人条件_全件.Text = "全件"
        Me.opt選挙人条件_全件.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.opt選挙人条件_異動日)
        Me.Panel7.Location = New System.Drawing.Point(109, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(110, 34)
        Me.Panel7.TabIndex = 219
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.opt投票条件_交付受理済)
        Me.Panel4.Controls.Add(Me.opt投票条件_全件)
        Me.Panel4.Location = New System.Drawing.Point(10, 43)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(289, 30)
        Me.Panel4.TabIndex = 217
        '
        'opt投票条件_全件
        '
        Me.opt投票条件_全件.AutoSize = True
        Me.opt投票条件_全件.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt投票条件_全件.Location = New System.Drawing.Point(140, 4)
        Me.opt投票条件_全件.Name = "opt投票条件_全件"
        Me.opt投票条件_全件.Size = New System.Drawing.Size(58, 20)
        Me.opt投票条件_全件.TabIndex = 193
        Me.opt投票条件_全件.TabStop = True
        Me.opt投票条件_全件.Text = "全件"
        Me.opt投票条件_全件.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.opt選挙人条件_修正日)
        Me.Panel5.Location = New System.Drawing.Point(10, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(93, 34)
        Me.Panel5.TabIndex = 218
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.opt抽出形式_投票台帳条件なし)
        Me.Panel2.Controls.Add(Me.opt抽出形式_通常)
        Me.Panel2.Controls.Add(Me.opt抽出形式_OR連結)
        Me.Panel2.Location = New System.Drawing.Point(10, 76)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(343, 55)
        Me.Panel2.TabIndex = 216
        '
        'opt抽出形式_投票台帳条件なし
        '
        Me.opt抽出形式_投票台帳条件なし.AutoSize = True
        Me.opt抽出形式_投票台帳条件なし.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt抽出形式_投票台帳条件なし.Location = New System.Drawing.Point(72, 31)
        Me.opt抽出形式_投票台帳条件なし.Name = "opt抽出形式_投票台帳条件なし"
        Me.opt抽出形式_投票台帳条件なし.Size = New System.Drawing.Size(148, 20)
        Me.opt抽出形式_投票台帳条件なし.TabIndex = 217
        Me.opt抽出形式_投票台帳条件なし.TabStop = True
        Me.opt抽出形式_投票台帳条件なし.Text = "投票台帳条件なし"
        Me.opt抽出形式_投票台帳条件なし.UseVisualStyleBackColor = True
        '
        'opt抽出形式_通常
        '
        Me.opt抽出形式_通常.AutoSize = True
        Me.opt抽出形式_通常.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt抽出形式_通常.Location = New System.Drawing.Point(6, 10)
        Me.opt抽出形式_通常.Name = "opt抽出形式_通常"
        Me.opt抽出形式_通常.Size = New System.Drawing.Size(173, 20)
        Me.opt抽出形式_通常.TabIndex = 214
        Me.opt抽出形式_通常.TabStop = True
        Me.opt抽出形式_通常.Text = "通常抽出（ＡＮＤ連結）"
        Me.opt抽出形式_通常.UseVisualStyleBackColor = True
        '
        'opt抽出形式_OR連結
        '
        Me.opt抽出形式_OR連結.AutoSize = True
        Me.opt抽出形式_OR連結.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.opt抽出形式_OR連結.Location = New System.Drawing.Point(185, 10)
        Me.opt抽出形式_OR連結.Name = "opt抽出形式_OR連結"
        Me.opt抽出形式_OR連結.Size = New System.Drawing.Size(79, 20)
        Me.opt抽出形式_OR連結.TabIndex = 215
        Me.opt抽出形式_OR連結.TabStop = True
        Me.opt抽出形式_OR連結.Text = "OR連結"
        Me.opt抽出形式_OR連結.UseVisualStyleBackColor = True
        '
        'chk区分変換
        '
        Me.chk区分変換.AutoSize = True
        Me.chk区分変換.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk区分変換.Location = New System.Drawing.Point(212, 16)
        Me.chk区分変換.Name = "chk区分変換"
        Me.chk区分変換.Size = New System.Drawing.Size(145, 20)
        Me.chk区分変換.TabIndex = 13
        Me.chk区分変換.Text = "区分変換（６→２）"
        Me.chk区分変換.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(331, 41)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(66, 19)
        Me.Label22.TabIndex = 180
        Me.Label22.Text = "日以降"
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage9.Controls.Add(Me.lbl変換区分)
        Me.TabPage9.Controls.Add(Me.tab台帳)
        Me.TabPage9.Controls.Add(Me.lst変換区分)
        Me.TabPage9.Controls.Add(Me.dgv転送項目)
        Me.TabPage9.Location = New System.Drawing.Point(4, 30)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(908, 645)
        Me.TabPage9.TabIndex = 0
        Me.TabPage9.Text = "転　送　項　目"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'lbl変換区分
        '
        Me.lbl変換区分.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl変換区分.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl変換区分.ForeColor = System.Drawing.Color.White
        Me.lbl変換区分.Location = New System.Drawing.Point(6, 51)
        Me.lbl変換区分.Name = "lbl変換区分"
        Me.lbl変換区分.Size = New System.Drawing.Size(302, 12)
        Me.lbl変換区分.TabIndex = 223
        Me.lbl変換区分.Tag = ""
        Me.lbl変換区分.Text = "ここをクリックすると変換区分の説明が表示されます"
        Me.lbl変換区分.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tab台帳
        '
        Me.tab台帳.Controls.Add(Me.TabPage6)
        Me.tab台帳.Controls.Add(Me.TabPage7)
        Me.tab台帳.ItemSize = New System.Drawing.Size(149, 26)
        Me.tab台帳.Location = New System.Drawing.Point(6, 293)
        Me.tab台帳.Name = "tab台帳"
        Me.tab台帳.SelectedIndex = 0
        Me.tab台帳.Size = New System.Drawing.Size(302, 347)
        Me.tab台帳.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tab台帳.TabIndex = 21
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.lst選挙人台帳)
        Me.TabPage6.Location = New System.Drawing.Point(4, 30)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(294, 313)
        Me.TabPage6.TabIndex = 0
        Me.TabPage6.Text = "選挙人台帳"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'lst選挙人台帳
        '
        Me.lst選挙人台帳.BackColor = System.Drawing.SystemColors.Window
        Me.lst選挙人台帳.BackFocusColor = System.Drawing.Color.Empty
        Me.lst選挙人台帳.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst選挙人台帳.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lst選挙人台帳.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lst選挙人台帳.ForeFocusColor = System.Drawing.Color.Empty
        Me.lst選挙人台帳.FormattingEnabled = True
        Me.lst選挙人台帳.Items.AddRange(New Object() {"個人番号", "名簿区分", "執行日", "投票区コード", "簿冊番号", "頁番号", "行番号", "性別", "登録日", "バーコード", "在外選挙人証番号", "在外選挙人証画像パス", "国籍区分", "住所コード", "世帯コード", "世帯主名", "続柄コード", "カナ氏名", "漢字氏名", "通称名", "通称名カナ", "生年月日", "郵便番号", "現住所１", "現住所２", "転入届出日", "転入日", "前住所自治体コード", "前住所郵便番号", "前住所１", "前住所２", "再転入回復日", "異動日", "転出異動日", "住基異動日", "選管異動日", "国外転出", "県外転出", "県内転出", "転出取消", "死亡", "国籍喪失", "失踪宣告", "職権消除", "職権回復", "１１条", "誤載", "新住所地", "４か月抹消", "補正登録", "異動先自治体コード", "異動先郵便番号", "異動先住所１", "異動先住所２", "選挙人属性", "在宅代理補助者氏名", "メモ", "特定外字フラグ", "予備１", "予備２", "予備３", "予備４", "修正日", "修正理由"})
        Me.lst選挙人台帳.Location = New System.Drawing.Point(4, 7)
        Me.lst選挙人台帳.Margin = New System.Windows.Forms.Padding(4)
        Me.lst選挙人台帳.Name = "lst選挙人台帳"
        Me.lst選挙人台帳.SelectionBackColor = System.Drawing.Color.Yellow
        Me.lst選挙人台帳.SelectionForeColor = System.Drawing.Color.Black
        Me.lst選挙人台帳.Size = New System.Drawing.Size(286, 301)
        Me.lst選挙人台帳.TabIndex = 22
        Me.lst選挙人台帳.UseKeyFocusEnter = False
        Me.lst選挙人台帳.UseKeyFocusTab = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.cmb選挙)
        Me.TabPage7.Controls.Add(Me.lst投票台帳)
        Me.TabPage7.Location = New System.Drawing.Point(4, 30)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(294, 313)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "投票台帳"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'cmb選挙
        '
        Me.cmb選挙.BackColor = System.Drawing.SystemColors.Window
        Me.cmb選挙.BackFocusColor = System.Drawing.Color.Empty
        Me.cmb選挙.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb選挙.Enabled = False
        Me.cmb選挙.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmb選挙.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb選挙.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmb選挙.FormattingEnabled = True
        Me.cmb選挙.Location = New System.Drawing.Point(4, 4)
        Me.cmb選挙.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb選挙.Name = "cmb選挙"
        Me.cmb選挙.Size = New System.Drawing.Size(286, 24)
        Me.cmb選挙.TabIndex = 23
        Me.cmb選挙.UseKeyFocusEnter = False
        Me.cmb選挙.UseKeyFocusTab = True
        '
        'lst投票台帳
        '
        Me.lst投票台帳.BackColor = System.Drawing.SystemColors.Window
        Me.lst投票台帳.BackFocusColor = System.Drawing.Color.Empty
        Me.lst投票台帳.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst投票台帳.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lst投票台帳.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lst投票台帳.ForeFocusColor = System.Drawing.Color.Empty
        Me.lst投票台帳.FormattingEnabled = True
        Me.lst投票台帳.Items.AddRange(New Object() {"個人番号", "名簿区分", "執行日", "選挙ID", "受付区分", "投票状態", "投票事由", "名簿対照処理日時", "名簿対照処理端末", "投票日", "投票方法", "投票結果", "投票場所", "投票処理日時", "投票処理端末", "不在請求日", "不在請求方法", "不在請求者区分", "不在交付日", "不在交付方法", "不在交付場所", "不在交付処理日時", "不在交付処理端末", "不在受理日", "不在受理方法", "不在受理結果", "不在受理場所", "不在受理処理日時", "不在受理処理端末", "不在証明書発行", "投票立会人１", "投票立会人２", "代理事由", "代理補助者氏名１", "代理補助者氏名２", "返票事由", "返票受付日", "返票受付場所", "返票受付処理日時", "返票受付処理端末", "拒否理由", "不在施設番号", "不在交付一括処理ID", "不在受理一括処理ID", "不在返票一括処理ID", "カウンタ", "滞在地転送先郵便番号", "滞在地転送先住所１", "滞在地転送先住所２", mstr転送項目_投票状態別日付, mstr転送項目_投票処理区分NEC, mstr転送項目_抄本区分AGS})
        Me.lst投票台帳.Location = New System.Drawing.Point(4, 33)
        Me.lst投票台帳.Margin = New System.Windows.Forms.Padding(4)
        Me.lst投票台帳.Name = "lst投票台帳"
        Me.lst投票台帳.SelectionBackColor = System.Drawing.Color.Yellow
        Me.lst投票台帳.SelectionForeColor = System.Drawing.Color.Black
        Me.lst投票台帳.Size = New System.Drawing.Size(286, 275)
        Me.lst投票台帳.TabIndex = 24
        Me.lst投票台帳.UseKeyFocusEnter = False
        Me.lst投票台帳.UseKeyFocusTab = True
        '
        'lst変換区分
        '
        Me.lst変換区分.BackColor = System.Drawing.SystemColors.Window
        Me.lst変換区分.BackFocusColor = System.Drawing.Color.Empty
        Me.lst変換区分.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst変換区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lst変換区分.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lst変換区分.ForeFocusColor = System.Drawing.Color.Empty
        Me.lst変換区分.FormattingEnabled = True
        Me.lst変換区分.Items.AddRange(New Object() {"TN:半角数値項目　-> 桁数不足は前0埋め", "TC:半角項目　-> 桁数不足は半角空白埋め", "TK:全角項目　-> 桁数不足は全角空白埋め", "TJ:結合項目　-> 一つ前の項目に結合　　　　 前の項目(変換区分はTCまたはTKのみ有効)につなげて出力、「桁数」欄は項目間の空白数", "TF:ﾌﾗｸﾞ項目　-> 一致時(不一致時)出力値　　 「ﾌﾗｸﾞ」欄のﾃﾞｰﾀと一致⇒「一致時出力値」欄、不一致⇒「不一致時出力値」欄のﾃﾞｰﾀを出力", "TD:西暦    　->８桁変換　　　　　　　　　　日付項目のデータをyyyymmdd形式で出力　　　　　　　　出力例：19620820", "TW:和暦    　->７桁変換(年号M,T,S,H) 　　　日付項目のデータを年号記号＋和暦年＋mmdd形式で出力　出力例：S370820", "Tw:和暦    　->７桁変換(年号1,2,3,4) 　　　日付項目のデータを年号数字＋和暦年＋mmdd形式で出力　出力例：3370820", "DS:抽出時日付->西暦８桁　　　　　　　　　　抽出を実行した日付を出力、出力形式はTDと同一", "DW:抽出時日付->和暦７桁(年号M,T,S,H)　　　 抽出を実行した日付を出力、出力形式はTWと同一", "Dw:抽出時日付->和暦７桁(年号1,2,3,4)　　　 抽出を実行した日付を出力、出力形式はTwと同一", "ZS:リテラル　->指定された桁数の半角空白　　「桁数」欄に設定された桁数分の半角空白を出力", "ZC:リテラル　->指定された任意の文字　　　　「項目名」欄に設定された任意の文字列を出力", "ZZ:リテラル　->指定された桁数の半角""0""　　 「桁数」欄に設定された桁数分の半角""0""を出力", "CD:最優先の異動事由をｺｰﾄﾞで返す　　　　　　最優先の異動事由を異動事由マスタでコード変換し、「ホストコード」を出力", "&H:指定された文字コードの文字　　　　　　　出力する文字コードを「項目名」欄に設定　出力例：""9""を設定 → ﾀﾌﾞｺｰﾄﾞを出力", "改行(&H13 と &H10の２行が改行の設定です）"})
        Me.lst変換区分.Location = New System.Drawing.Point(6, 63)
        Me.lst変換区分.Margin = New System.Windows.Forms.Padding(4)
        Me.lst変換区分.Name = "lst変換区分"
        Me.lst変換区分.SelectionBackColor = System.Drawing.Color.Yellow
        Me.lst変換区分.SelectionForeColor = System.Drawing.Color.Black
        Me.lst変換区分.Size = New System.Drawing.Size(302, 223)
        Me.lst変換区分.TabIndex = 20
        Me.lst変換区分.UseKeyFocusEnter = False
        Me.lst変換区分.UseKeyFocusTab = True
        '
        'dgv転送項目
        '
        Me.dgv転送項目.AllowUserToAddRows = False
        Me.dgv転送項目.AllowUserToDeleteRows = False
        Me.dgv転送項目.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.dgv転送項目.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgv転送項目.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(222, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv転送項目.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv転送項目.ColumnHeadersHeight = 50
        Me.dgv転送項目.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv転送項目.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col項目CD, Me.col必須, Me.col桁, Me.col選挙, Me.col項目名, Me.col型, Me.col開始, Me.colフラグ事項, Me.col表示順, Me.colソート})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv転送項目.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgv転送項目.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv転送項目.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgv転送項目.GridColor = System.Drawing.Color.Gray
        Me.dgv転送項目.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.dgv転送項目.Location = New System.Drawing.Point(315, 63)
        Me.dgv転送項目.MultiSelect = False
        Me.dgv転送項目.Name = "dgv転送項目"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(122, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(222, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv転送項目.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv転送項目.RowHeadersWidth = 30
        Me.dgv転送項目.RowTemplate.Height = 21
        Me.dgv転送項目.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv転送項目.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv転送項目.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv転送項目.Size = New System.Drawing.Size(583, 577)
        Me.dgv転送項目.TabIndex = 25
        '
        'col項目CD
        '
        Me.col項目CD.HeaderText = "項目ID"
        Me.col項目CD.Name = "col項目CD"
        Me.col項目CD.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.col項目CD.Visible = False
        Me.col項目CD.Width = 60
        '
        'col必須
        '
        DataGridViewCellStyle_col必須2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle_col必須2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle_col必須2.NullValue = Nothing
        Me.col必須.DefaultCellStyle = DataGridViewCellStyle_col必須2
        Me.col必須.HeaderText = "変換区分"
        Me.col必須.MaxInputLength = 2
        Me.col必須.Name = "col必須"
        Me.col必須.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col必須.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col必須.Width = 42
        '
        'col桁
        '
        DataGridViewCellStyle_col桁2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle_col桁2.BackColor = System.Drawing.Color.White
        Me.col桁.DefaultCellStyle = DataGridViewCellStyle_col桁2
        Me.col桁.HeaderText = "桁数"
        Me.col桁.MaxInputLength = 3
        Me.col桁.Name = "col桁"
        Me.col桁.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col桁.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col桁.Width = 42
        '
        'col選挙
        '
        DataGridViewCellStyle_col選挙2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle_col選挙2.Format = "N0"
        DataGridViewCellStyle_col選挙2.NullValue = Nothing
        Me.col選挙.DefaultCellStyle = DataGridViewCellStyle_col選挙2
        Me.col選挙.HeaderText = "選挙"
        Me.col選挙.MaxInputLength = 2
        Me.col選挙.Name = "col選挙"
        Me.col選挙.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col選挙.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col選挙.Width = 30
        '
        'col項目名
        '
        DataGridViewCellStyle_col項目名2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle_col項目名2.BackColor = System.Drawing.Color.White
        Me.col項目名.DefaultCellStyle = DataGridViewCellStyle_col項目名2
        Me.col項目名.HeaderText = "項目名"
        Me.col項目名.Name = "col項目名"
        Me.col項目名.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col項目名.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col項目名.Width = 200
        '
        'col型
        '
        DataGridViewCellStyle_col型.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle_col型.BackColor = System.Drawing.Color.White
        Me.col型.DefaultCellStyle = DataGridViewCellStyle_col型
        Me.col型.HeaderText = "フラグ"
        Me.col型.MaxInputLength = 10
        Me.col型.Name = "col型"
        Me.col型.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col型.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col型.Width = 60
        '
        'col開始
        '
        DataGridViewCellStyle_col開始.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.col開始.DefaultCellStyle = DataGridViewCellStyle_col開始
        Me.col開始.HeaderText = " 一致時　出力値"
        Me.col開始.MaxInputLength = 20
        Me.col開始.Name = "col開始"
        Me.col開始.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.col開始.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.col開始.Width = 80
        '
        'colフラグ事項
        '
        DataGridViewCellStyle_colフラグ事項.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colフラグ事項.DefaultCellStyle = DataGridViewCellStyle_colフラグ事項
        Me.colフラグ事項.HeaderText = "不一致時出力値"
        Me.colフラグ事項.MaxInputLength = 20
        Me.colフラグ事項.Name = "colフラグ事項"
        Me.colフラグ事項.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colフラグ事項.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colフラグ事項.Width = 80
        '
        'col表示順
        '
        Me.col表示順.HeaderText = "表示順"
        Me.col表示順.Name = "col表示順"
        Me.col表示順.Visible = False
        '
        'colソート
        '
        Me.colソート.HeaderText = "ソート"
        Me.colソート.Name = "colソート"
        Me.colソート.Visible = False
        '
        'lst選挙人台帳後半
        '
        Me.lst選挙人台帳後半.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lst選挙人台帳後半.FormattingEnabled = True
        Me.lst選挙人台帳後半.ItemHeight = 12
        Me.lst選挙人台帳後半.Items.AddRange(New Object() {"異動先自治体コード", "異動先郵便番号", "異動先住所１", "異動先住所２", "選挙人属性", "在宅代理補助者氏名", "資格区分", "メモ", "特定外字フラグ", "予備１", "予備２", "予備３", "予備４", "修正日", "修正理由", mstr転送項目_資格NEC})
        Me.lst選挙人台帳後半.Location = New System.Drawing.Point(1024, 507)
        Me.lst選挙人台帳後半.Name = "lst選挙人台帳後半"
        Me.lst選挙人台帳後半.Size = New System.Drawing.Size(96, 160)
        Me.lst選挙人台帳後半.TabIndex = 216
        Me.lst選挙人台帳後半.Visible = False
        '
        'lst選挙人台帳前半
        '
        Me.lst選挙人台帳前半.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lst選挙人台帳前半.FormattingEnabled = True
        Me.lst選挙人台帳前半.ItemHeight = 12
        Me.lst選挙人台帳前半.Items.AddRange(New Object() {"個人番号", "名簿区分", "執行日", "執行日ID", "投票区コード", "簿冊番号", "頁番号", "行番号", "性別", "登録日", "バーコード", "在外選挙人証番号", "在外選挙人証画像パス", "国籍区分", "住所コード", "世帯コード", "世帯主名", "続柄コード", "カナ氏名", "漢字氏名", "通称名", "通称名カナ", "生年月日", "郵便番号", "現住所１", "現住所２", "転入届出日", "転入日", "前住所自治体コード", "前住所郵便番号", "前住所１", "前住所２", "再転入回復日", "異動日", "転出異動日", "住基異動日", "選管異動日"})
        Me.lst選挙人台帳前半.Location = New System.Drawing.Point(1024, 288)
        Me.lst選挙人台帳前半.Name = "lst選挙人台帳前半"
        Me.lst選挙人台帳前半.Size = New System.Drawing.Size(96, 184)
        Me.lst選挙人台帳前半.TabIndex = 215
        Me.lst選挙人台帳前半.Visible = False
        '
        'cmd行挿入
        '
        Me.cmd行挿入.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd行挿入.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd行挿入.BackFocusImage = Nothing
        Me.cmd行挿入.DisenabledImage = Nothing
        Me.cmd行挿入.Enabled = False
        Me.cmd行挿入.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd行挿入.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd行挿入.ForeColor = System.Drawing.Color.White
        Me.cmd行挿入.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd行挿入.Location = New System.Drawing.Point(3, 3)
        Me.cmd行挿入.Name = "cmd行挿入"
        Me.cmd行挿入.Size = New System.Drawing.Size(77, 42)
        Me.cmd行挿入.TabIndex = 26
        Me.cmd行挿入.Text = "行挿入"
        Me.cmd行挿入.UseKeyFocusEnter = False
        Me.cmd行挿入.UseKeyFocusTab = True
        Me.cmd行挿入.UseVisualStyleBackColor = False
        '
        'cmd行削除
        '
        Me.cmd行削除.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd行削除.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd行削除.BackFocusImage = Nothing
        Me.cmd行削除.DisenabledImage = Nothing
        Me.cmd行削除.Enabled = False
        Me.cmd行削除.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd行削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd行削除.ForeColor = System.Drawing.Color.White
        Me.cmd行削除.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd行削除.Location = New System.Drawing.Point(3, 63)
        Me.cmd行削除.Name = "cmd行削除"
        Me.cmd行削除.Size = New System.Drawing.Size(77, 42)
        Me.cmd行削除.TabIndex = 27
        Me.cmd行削除.Text = "行削除"
        Me.cmd行削除.UseKeyFocusEnter = False
        Me.cmd行削除.UseKeyFocusTab = True
        Me.cmd行削除.UseVisualStyleBackColor = False
        '
        'cmd行追加
        '
        Me.cmd行追加.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd行追加.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd行追加.BackFocusImage = Nothing
        Me.cmd行追加.DisenabledImage = Nothing
        Me.cmd行追加.Enabled = False
        Me.cmd行追加.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd行追加.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd行追加.ForeColor = System.Drawing.Color.White
        Me.cmd行追加.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd行追加.Location = New System.Drawing.Point(3, 123)
        Me.cmd行追加.Name = "cmd行追加"
        Me.cmd行追加.Size = New System.Drawing.Size(77, 42)
        Me.cmd行追加.TabIndex = 28
        Me.cmd行追加.Text = "行追加"
        Me.cmd行追加.UseKeyFocusEnter = False
        Me.cmd行追加.UseKeyFocusTab = True
        Me.cmd行追加.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(85, 19)
        Me.Label18.TabIndex = 168
        Me.Label18.Text = "抽出条件"
        '
        'txt日付条件_投票
        '
        Me.txt日付条件_投票.BackColor = System.Drawing.Color.White
        Me.txt日付条件_投票.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt日付条件_投票.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt日付条件_投票.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt日付条件_投票.ForeColor = System.Drawing.Color.Black
        Me.txt日付条件_投票.ForeFocusColor = System.Drawing.Color.Empty
        Me.txt日付条件_投票.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt日付条件_投票.Location = New System.Drawing.Point(147, 35)
        Me.txt日付条件_投票.MaxLength = 20
        Me.txt日付条件_投票.Name = "txt日付条件_投票"
        Me.txt日付条件_投票.Size = New System.Drawing.Size(183, 28)
        Me.txt日付条件_投票.TabIndex = 11
        Me.txt日付条件_投票.Text = "昭和22年12月11日"
        Me.txt日付条件_投票.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt日付条件_投票.UseKeyFocusEnter = False
        Me.txt日付条件_投票.UseKeyFocusTab = True
        '
        'cmb文字数バイト数
        '
        Me.cmb文字数バイト数.BackColor = System.Drawing.SystemColors.Window
        Me.cmb文字数バイト数.BackFocusColor = System.Drawing.Color.Empty
        Me.cmb文字数バイト数.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb文字数バイト数.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmb文字数バイト数.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb文字数バイト数.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmb文字数バイト数.FormattingEnabled = True
        Me.cmb文字数バイト数.Items.AddRange(New Object() {"1 文字数で計算", "2 バイト数で計算"})
        Me.cmb文字数バイト数.Location = New System.Drawing.Point(7, 28)
        Me.cmb文字数バイト数.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb文字数バイト数.Name = "cmb文字数バイト数"
        Me.cmb文字数バイト数.Size = New System.Drawing.Size(173, 24)
        Me.cmb文字数バイト数.TabIndex = 174
        Me.cmb文字数バイト数.UseKeyFocusEnter = False
        Me.cmb文字数バイト数.UseKeyFocusTab = True
        '
        'cmd抽出中止
        '
        Me.cmd抽出中止.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd抽出中止.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd抽出中止.BackFocusImage = Nothing
        Me.cmd抽出中止.DisenabledImage = Nothing
        Me.cmd抽出中止.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd抽出中止.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd抽出中止.ForeColor = System.Drawing.Color.White
        Me.cmd抽出中止.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd抽出中止.Image = CType(resources.GetObject("cmd抽出中止.Image"), System.Drawing.Image)
        Me.cmd抽出中止.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd抽出中止.Location = New System.Drawing.Point(38, 112)
        Me.cmd抽出中止.Name = "cmd抽出中止"
        Me.cmd抽出中止.Size = New System.Drawing.Size(77, 64)
        Me.cmd抽出中止.TabIndex = 214
        Me.cmd抽出中止.Text = "抽出中止"
        Me.cmd抽出中止.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd抽出中止.UseKeyFocusEnter = False
        Me.cmd抽出中止.UseKeyFocusTab = True
        Me.cmd抽出中止.UseVisualStyleBackColor = False
        Me.cmd抽出中止.Visible = False
        '
        'cmd転送ﾌｧｲﾙ表示
        '
        Me.cmd転送ﾌｧｲﾙ表示.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd転送ﾌｧｲﾙ表示.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd転送ﾌｧｲﾙ表示.BackFocusImage = Nothing
        Me.cmd転送ﾌｧｲﾙ表示.DisenabledImage = Nothing
        Me.cmd転送ﾌｧｲﾙ表示.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd転送ﾌｧｲﾙ表示.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd転送ﾌｧｲﾙ表示.ForeColor = System.Drawing.Color.White
        Me.cmd転送ﾌｧｲﾙ表示.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd転送ﾌｧｲﾙ表示.Location = New System.Drawing.Point(2, 131)
        Me.cmd転送ﾌｧｲﾙ表示.Name = "cmd転送ﾌｧｲﾙ表示"
        Me.cmd転送ﾌｧｲﾙ表示.Size = New System.Drawing.Size(77, 68)
        Me.cmd転送ﾌｧｲﾙ表示.TabIndex = 33
        Me.cmd転送ﾌｧｲﾙ表示.Text = "転送ﾌｧｲﾙ表示"
        Me.cmd転送ﾌｧｲﾙ表示.UseKeyFocusEnter = False
        Me.cmd転送ﾌｧｲﾙ表示.UseKeyFocusTab = True
        Me.cmd転送ﾌｧｲﾙ表示.UseVisualStyleBackColor = False
        '
        'txt文字数
        '
        Me.txt文字数.BackColor = System.Drawing.Color.White
        Me.txt文字数.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txt文字数.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt文字数.ForeColor = System.Drawing.Color.Black
        Me.txt文字数.ForeFocusColor = System.Drawing.Color.Empty
        Me.txt文字数.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt文字数.Location = New System.Drawing.Point(91, 54)
        Me.txt文字数.Name = "txt文字数"
        Me.txt文字数.Size = New System.Drawing.Size(64, 22)
        Me.txt文字数.TabIndex = 175
        Me.txt文字数.Text = "01234"
        Me.txt文字数.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt文字数.UseKeyFocusEnter = False
        Me.txt文字数.UseKeyFocusTab = True
        '
        'txt処理時間
        '
        Me.txt処理時間.BackColor = System.Drawing.Color.White
        Me.txt処理時間.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txt処理時間.ForeColor = System.Drawing.Color.Black
        Me.txt処理時間.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.txt処理時間.Location = New System.Drawing.Point(812, 760)
        Me.txt処理時間.Multiline = True
        Me.txt処理時間.Name = "txt処理時間"
        Me.txt処理時間.Size = New System.Drawing.Size(320, 137)
        Me.txt処理時間.TabIndex = 217
        Me.txt処理時間.UseKeyFocusEnter = False
        Me.txt処理時間.UseKeyFocusTab = True
        Me.txt処理時間.Visible = False
        '
        'cmb改行有無
        '
        Me.cmb改行有無.BackColor = System.Drawing.SystemColors.Window
        Me.cmb改行有無.BackFocusColor = System.Drawing.Color.Empty
        Me.cmb改行有無.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb改行有無.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmb改行有無.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb改行有無.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmb改行有無.FormattingEnabled = True
        Me.cmb改行有無.Items.AddRange(New Object() {"1 改行あり", "2 改行なし"})
        Me.cmb改行有無.Location = New System.Drawing.Point(7, 0)
        Me.cmb改行有無.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb改行有無.Name = "cmb改行有無"
        Me.cmb改行有無.Size = New System.Drawing.Size(173, 24)
        Me.cmb改行有無.TabIndex = 172
        Me.cmb改行有無.UseKeyFocusEnter = False
        Me.cmb改行有無.UseKeyFocusTab = True
        '
        'txt連結ファイル
        '
        Me.txt連結ファイル.BackColor = System.Drawing.Color.White
        Me.txt連結ファイル.BackFocusColor = System.Drawing.Color.Empty
        Me.txt連結ファイル.ForeColor = System.Drawing.Color.Black
        Me.txt連結ファイル.ForeFocusColor = System.Drawing.Color.Empty
        Me.txt連結ファイル.Location = New System.Drawing.Point(24, 167)
        Me.txt連結ファイル.Name = "txt連結ファイル"
        Me.txt連結ファイル.Size = New System.Drawing.Size(116, 22)
        Me.txt連結ファイル.TabIndex = 181
        Me.txt連結ファイル.UseKeyFocusEnter = False
        Me.txt連結ファイル.UseKeyFocusTab = True
        Me.txt連結ファイル.Visible = False
        '
        'cmd連結開始
        '
        Me.cmd連結開始.BackFocus = System.Drawing.Color.Empty
        Me.cmd連結開始.BackFocusImage = Nothing
        Me.cmd連結開始.DisenabledImage = Nothing
        Me.cmd連結開始.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd連結開始.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd連結開始.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmd連結開始.Location = New System.Drawing.Point(103, 82)
        Me.cmd連結開始.Name = "cmd連結開始"
        Me.cmd連結開始.Size = New System.Drawing.Size(77, 25)
        Me.cmd連結開始.TabIndex = 183
        Me.cmd連結開始.Text = "連結開始"
        Me.cmd連結開始.UseKeyFocusEnter = False
        Me.cmd連結開始.UseKeyFocusTab = True
        Me.cmd連結開始.UseVisualStyleBackColor = True
        Me.cmd連結開始.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 16)
        Me.Label5.TabIndex = 163
        Me.Label5.Text = "レコード長"
        '
        'cmd設定削除
        '
        Me.cmd設定削除.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd設定削除.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd設定削除.BackFocusImage = Nothing
        Me.cmd設定削除.DisenabledImage = Nothing
        Me.cmd設定削除.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd設定削除.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd設定削除.ForeColor = System.Drawing.Color.White
        Me.cmd設定削除.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd設定削除.Image = CType(resources.GetObject("cmd設定削除.Image"), System.Drawing.Image)
        Me.cmd設定削除.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd設定削除.Location = New System.Drawing.Point(3, 119)
        Me.cmd設定削除.Name = "cmd設定削除"
        Me.cmd設定削除.Size = New System.Drawing.Size(77, 68)
        Me.cmd設定削除.TabIndex = 31
        Me.cmd設定削除.Text = "設定削除"
        Me.cmd設定削除.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd設定削除.UseKeyFocusEnter = False
        Me.cmd設定削除.UseKeyFocusTab = True
        Me.cmd設定削除.UseVisualStyleBackColor = False
        '
        'chk別名保存
        '
        Me.chk別名保存.BackColor = System.Drawing.Color.Transparent
        Me.chk別名保存.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk別名保存.Location = New System.Drawing.Point(7, 4)
        Me.chk別名保存.Name = "chk別名保存"
        Me.chk別名保存.Size = New System.Drawing.Size(74, 33)
        Me.chk別名保存.TabIndex = 29
        Me.chk別名保存.Text = "名前を変えて保存"
        Me.chk別名保存.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmb文字数バイト数)
        Me.GroupBox1.Controls.Add(Me.txt文字数)
        Me.GroupBox1.Controls.Add(Me.cmb改行有無)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txt連結ファイル)
        Me.GroupBox1.Controls.Add(Me.cmd連結開始)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(204, 118)
        Me.GroupBox1.TabIndex = 211
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(12, 79)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 19)
        Me.Label16.TabIndex = 208
        Me.Label16.Text = "連結ﾌｧｲﾙ"
        Me.Label16.Visible = False
        '
        'chk全て返す
        '
        Me.chk全て返す.AutoSize = True
        Me.chk全て返す.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk全て返す.Location = New System.Drawing.Point(1000, 750)
        Me.chk全て返す.Name = "chk全て返す"
        Me.chk全て返す.Size = New System.Drawing.Size(88, 20)
        Me.chk全て返す.TabIndex = 175
        Me.chk全て返す.Text = "全て返す"
        Me.chk全て返す.UseVisualStyleBackColor = True
        '
        'chkどちらか
        '
        Me.chkどちらか.AutoSize = True
        Me.chkどちらか.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chkどちらか.Location = New System.Drawing.Point(17, 3)
        Me.chkどちらか.Name = "chkどちらか"
        Me.chkどちらか.Size = New System.Drawing.Size(162, 20)
        Me.chkどちらか.TabIndex = 176
        Me.chkどちらか.Text = "どちらかあれば返す"
        Me.chkどちらか.UseVisualStyleBackColor = True
        '
        'cmd設定更新
        '
        Me.cmd設定更新.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd設定更新.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd設定更新.BackFocusImage = Nothing
        Me.cmd設定更新.DisenabledImage = Nothing
        Me.cmd設定更新.Enabled = False
        Me.cmd設定更新.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd設定更新.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd設定更新.ForeColor = System.Drawing.Color.White
        Me.cmd設定更新.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd設定更新.Image = CType(resources.GetObject("cmd設定更新.Image"), System.Drawing.Image)
        Me.cmd設定更新.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd設定更新.Location = New System.Drawing.Point(3, 34)
        Me.cmd設定更新.Name = "cmd設定更新"
        Me.cmd設定更新.Size = New System.Drawing.Size(77, 68)
        Me.cmd設定更新.TabIndex = 30
        Me.cmd設定更新.Text = "設定更新"
        Me.cmd設定更新.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd設定更新.UseKeyFocusEnter = False
        Me.cmd設定更新.UseKeyFocusTab = True
        Me.cmd設定更新.UseVisualStyleBackColor = False
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.Tabpage)
        Me.tabMain.Controls.Add(Me.TabPage9)
        Me.tabMain.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabMain.ItemSize = New System.Drawing.Size(456, 26)
        Me.tabMain.Location = New System.Drawing.Point(1, 3)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(916, 679)
        Me.tabMain.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabMain.TabIndex = 0
        '
        'Tabpage
        '
        Me.Tabpage.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Tabpage.Controls.Add(Me.pnl執行日)
        Me.Tabpage.Controls.Add(Me.pnlレイアウト設定)
        Me.Tabpage.Controls.Add(Me.pnl抽出条件)
        Me.Tabpage.Controls.Add(Me.pnl転送ファイル)
        Me.Tabpage.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tabpage.Location = New System.Drawing.Point(4, 30)
        Me.Tabpage.Name = "Tabpage"
        Me.Tabpage.Padding = New System.Windows.Forms.Padding(3)
        Me.Tabpage.Size = New System.Drawing.Size(908, 645)
        Me.Tabpage.TabIndex = 1
        Me.Tabpage.Text = "転　送　フ　ァ　イ　ル　・　抽　出　条　件"
        Me.Tabpage.UseVisualStyleBackColor = True
        '
        'pnl執行日
        '
        Me.pnl執行日.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl執行日.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl執行日.Controls.Add(Me.cmb執行日)
        Me.pnl執行日.Controls.Add(Me.Label14)
        Me.pnl執行日.Location = New System.Drawing.Point(7, 14)
        Me.pnl執行日.Name = "pnl執行日"
        Me.pnl執行日.Size = New System.Drawing.Size(363, 35)
        Me.pnl執行日.TabIndex = 0
        '
        'cmb執行日
        '
        Me.cmb執行日.BackColor = System.Drawing.SystemColors.Window
        Me.cmb執行日.BackFocusColor = System.Drawing.Color.Empty
        Me.cmb執行日.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb執行日.Enabled = False
        Me.cmb執行日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmb執行日.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb執行日.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmb執行日.FormattingEnabled = True
        Me.cmb執行日.Location = New System.Drawing.Point(68, 3)
        Me.cmb執行日.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb執行日.Name = "cmb執行日"
        Me.cmb執行日.Size = New System.Drawing.Size(287, 24)
        Me.cmb執行日.TabIndex = 0
        Me.cmb執行日.UseKeyFocusEnter = False
        Me.cmb執行日.UseKeyFocusTab = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 19)
        Me.Label14.TabIndex = 174
        Me.Label14.Text = "執行日"
        '
        'pnlレイアウト設定
        '
        Me.pnlレイアウト設定.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlレイアウト設定.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlレイアウト設定.Controls.Add(Me.cmbレイアウト設定)
        Me.pnlレイアウト設定.Controls.Add(Me.lblレイアウト設定)
        Me.pnlレイアウト設定.Location = New System.Drawing.Point(379, 14)
        Me.pnlレイアウト設定.Name = "pnlレイアウト設定"
        Me.pnlレイアウト設定.Size = New System.Drawing.Size(520, 35)
        Me.pnlレイアウト設定.TabIndex = 1
        '
        'cmbレイアウト設定
        '
        Me.cmbレイアウト設定.BackColor = System.Drawing.SystemColors.Window
        Me.cmbレイアウト設定.BackFocusColor = System.Drawing.Color.Empty
        Me.cmbレイアウト設定.Enabled = False
        Me.cmbレイアウト設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbレイアウト設定.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbレイアウト設定.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmbレイアウト設定.FormattingEnabled = True
        Me.cmbレイアウト設定.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cmbレイアウト設定.Location = New System.Drawing.Point(127, 4)
        Me.cmbレイアウト設定.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbレイアウト設定.Name = "cmbレイアウト設定"
        Me.cmbレイアウト設定.Size = New System.Drawing.Size(384, 24)
        Me.cmbレイアウト設定.TabIndex = 1
        Me.cmbレイアウト設定.UseKeyFocusEnter = False
        Me.cmbレイアウト設定.UseKeyFocusTab = True
        '
        'lblレイアウト設定
        '
        Me.lblレイアウト設定.AutoSize = True
        Me.lblレイアウト設定.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblレイアウト設定.Location = New System.Drawing.Point(3, 6)
        Me.lblレイアウト設定.Name = "lblレイアウト設定"
        Me.lblレイアウト設定.Size = New System.Drawing.Size(125, 19)
        Me.lblレイアウト設定.TabIndex = 169
        Me.lblレイアウト設定.Text = "レイアウト設定"
        '
        'pnl抽出条件
        '
        Me.pnl抽出条件.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl抽出条件.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl抽出条件.Controls.Add(Me.Panel1)
        Me.pnl抽出条件.Controls.Add(Me.pnl基本抽出条件_その他)
        Me.pnl抽出条件.Controls.Add(Me.pnl裏抽出条件)
        Me.pnl抽出条件.Controls.Add(Me.pnl基本抽出条件_投票台帳)
        Me.pnl抽出条件.Controls.Add(Me.Label18)
        Me.pnl抽出条件.Controls.Add(Me.pnl内部抽出処理条件)
        Me.pnl抽出条件.Controls.Add(Me.pnl基本抽出条件_選挙人台帳)
        Me.pnl抽出条件.Location = New System.Drawing.Point(7, 170)
        Me.pnl抽出条件.Name = "pnl抽出条件"
        Me.pnl抽出条件.Size = New System.Drawing.Size(892, 466)
        Me.pnl抽出条件.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.chk補正登録分)
        Me.Panel1.Controls.Add(Me.chk区分変換)
        Me.Panel1.Location = New System.Drawing.Point(5, 329)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(878, 56)
        Me.Panel1.TabIndex = 7
        '
        'pnl基本抽出条件_その他
        '
        Me.pnl基本抽出条件_その他.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl基本抽出条件_その他.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl基本抽出条件_その他.Controls.Add(Me.Label6)
        Me.pnl基本抽出条件_その他.Controls.Add(Me.chk抽出条件_どれもない)
        Me.pnl基本抽出条件_その他.Controls.Add(Me.Label3)
        Me.pnl基本抽出条件_その他.Controls.Add(Me.Label2)
        Me.pnl基本抽出条件_その他.Controls.Add(Me.chk抽出条件_どれか)
        Me.pnl基本抽出条件_その他.Controls.Add(Me.chk抽出条件_全件)
        Me.pnl基本抽出条件_その他.Location = New System.Drawing.Point(5, 228)
        Me.pnl基本抽出条件_その他.Name = "pnl基本抽出条件_その他"
        Me.pnl基本抽出条件_その他.Size = New System.Drawing.Size(878, 90)
        Me.pnl基本抽出条件_その他.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(179, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(337, 12)
        Me.Label6.TabIndex = 219
        Me.Label6.Text = "・・・　修正、異動、投票データの全てが無い選挙人のデータを抽出"
        '
        'chk抽出条件_どれもない
        '
        Me.chk抽出条件_どれもない.AutoSize = True
        Me.chk抽出条件_どれもない.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk抽出条件_どれもない.Location = New System.Drawing.Point(13, 63)
        Me.chk抽出条件_どれもない.Name = "chk抽出条件_どれもない"
        Me.chk抽出条件_どれもない.Size = New System.Drawing.Size(131, 20)
        Me.chk抽出条件_どれもない.TabIndex = 218
        Me.chk抽出条件_どれもない.Text = "どれもない抽出"
        Me.chk抽出条件_どれもない.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(180, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(367, 12)
        Me.Label3.TabIndex = 217
        Me.Label3.Text = "・・・　修正、異動がある、または投票データがある選挙人のデータを抽出"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(179, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(351, 12)
        Me.Label2.TabIndex = 216
        Me.Label2.Text = "・・・　修正、異動の有無、投票データの有無にかかわらず全件を抽出"
        '
        'chk抽出条件_どれか
        '
        Me.chk抽出条件_どれか.AutoSize = True
        Me.chk抽出条件_どれか.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk抽出条件_どれか.Location = New System.Drawing.Point(14, 16)
        Me.chk抽出条件_どれか.Name = "chk抽出条件_どれか"
        Me.chk抽出条件_どれか.Size = New System.Drawing.Size(152, 20)
        Me.chk抽出条件_どれか.TabIndex = 10
        Me.chk抽出条件_どれか.Text = "どれかあれば抽出"
        Me.chk抽出条件_どれか.UseVisualStyleBackColor = True
        '
        'chk抽出条件_全件
        '
        Me.chk抽出条件_全件.AutoSize = True
        Me.chk抽出条件_全件.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk抽出条件_全件.Location = New System.Drawing.Point(13, 40)
        Me.chk抽出条件_全件.Name = "chk抽出条件_全件"
        Me.chk抽出条件_全件.Size = New System.Drawing.Size(91, 20)
        Me.chk抽出条件_全件.TabIndex = 11
        Me.chk抽出条件_全件.Text = "全件抽出"
        Me.chk抽出条件_全件.UseVisualStyleBackColor = True
        '
        'pnl裏抽出条件
        '
        Me.pnl裏抽出条件.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl裏抽出条件.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl裏抽出条件.Controls.Add(Me.chkメモ)
        Me.pnl裏抽出条件.Controls.Add(Me.chk予備１)
        Me.pnl裏抽出条件.Controls.Add(Me.chk転出３ヶ月以前)
        Me.pnl裏抽出条件.Controls.Add(Me.chk２重登録)
        Me.pnl裏抽出条件.Controls.Add(Me.chk在宅等)
        Me.pnl裏抽出条件.Controls.Add(Me.chk１１条)
        Me.pnl裏抽出条件.Location = New System.Drawing.Point(5, 396)
        Me.pnl裏抽出条件.Name = "pnl裏抽出条件"
        Me.pnl裏抽出条件.Size = New System.Drawing.Size(878, 56)
        Me.pnl裏抽出条件.TabIndex = 8
        Me.pnl裏抽出条件.Tag = "表"
        Me.pnl裏抽出条件.Visible = False
        '
        'chkメモ
        '
        Me.chkメモ.AutoSize = True
        Me.chkメモ.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chkメモ.Location = New System.Drawing.Point(772, 16)
        Me.chkメモ.Name = "chkメモ"
        Me.chkメモ.Size = New System.Drawing.Size(83, 20)
        Me.chkメモ.TabIndex = 19
        Me.chkメモ.Text = "メモ ＯＮ"
        Me.chkメモ.UseVisualStyleBackColor = True
        '
        'chk予備１
        '
        Me.chk予備１.AutoSize = True
        Me.chk予備１.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk予備１.Location = New System.Drawing.Point(641, 16)
        Me.chk予備１.Name = "chk予備１"
        Me.chk予備１.Size = New System.Drawing.Size(100, 20)
        Me.chk予備１.TabIndex = 18
        Me.chk予備１.Text = "予備１ ＯＮ"
        Me.chk予備１.UseVisualStyleBackColor = True
        '
        'chk転出３ヶ月以前
        '
        Me.chk転出３ヶ月以前.AutoSize = True
        Me.chk転出３ヶ月以前.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk転出３ヶ月以前.Location = New System.Drawing.Point(449, 16)
        Me.chk転出３ヶ月以前.Name = "chk転出３ヶ月以前"
        Me.chk転出３ヶ月以前.Size = New System.Drawing.Size(161, 20)
        Me.chk転出３ヶ月以前.TabIndex = 17
        Me.chk転出３ヶ月以前.Text = "３ヶ月前以前に転出"
        Me.chk転出３ヶ月以前.UseVisualStyleBackColor = True
        '
        'chk２重登録
        '
        Me.chk２重登録.AutoSize = True
        Me.chk２重登録.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk２重登録.Location = New System.Drawing.Point(307, 16)
        Me.chk２重登録.Name = "chk２重登録"
        Me.chk２重登録.Size = New System.Drawing.Size(111, 20)
        Me.chk２重登録.TabIndex = 16
        Me.chk２重登録.Text = "２重登録ＯＮ"
        Me.chk２重登録.UseVisualStyleBackColor = True
        '
        'chk在宅等
        '
        Me.chk在宅等.AutoSize = True
        Me.chk在宅等.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk在宅等.Location = New System.Drawing.Point(136, 16)
        Me.chk在宅等.Name = "chk在宅等"
        Me.chk在宅等.Size = New System.Drawing.Size(140, 20)
        Me.chk在宅等.TabIndex = 15
        Me.chk在宅等.Text = "在宅・船員等ＯＮ"
        Me.chk在宅等.UseVisualStyleBackColor = True
        '
        'chk１１条
        '
        Me.chk１１条.AutoSize = True
        Me.chk１１条.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk１１条.Location = New System.Drawing.Point(14, 16)
        Me.chk１１条.Name = "chk１１条"
        Me.chk１１条.Size = New System.Drawing.Size(90, 20)
        Me.chk１１条.TabIndex = 14
        Me.chk１１条.Text = "１１条ＯＮ"
        Me.chk１１条.UseVisualStyleBackColor = True
        '
        'pnl基本抽出条件_投票台帳
        '
        Me.pnl基本抽出条件_投票台帳.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl基本抽出条件_投票台帳.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl基本抽出条件_投票台帳.Controls.Add(Me.chk投票条件_交付受理日)
        Me.pnl基本抽出条件_投票台帳.Controls.Add(Me.Label22)
        Me.pnl基本抽出条件_投票台帳.Controls.Add(Me.Label19)
        Me.pnl基本抽出条件_投票台帳.Controls.Add(Me.txt日付条件_投票)
        Me.pnl基本抽出条件_投票台帳.Location = New System.Drawing.Point(5, 145)
        Me.pnl基本抽出条件_投票台帳.Name = "pnl基本抽出条件_投票台帳"
        Me.pnl基本抽出条件_投票台帳.Size = New System.Drawing.Size(878, 82)
        Me.pnl基本抽出条件_投票台帳.TabIndex = 5
        '
        'chk投票条件_交付受理日
        '
        Me.chk投票条件_交付受理日.AutoSize = True
        Me.chk投票条件_交付受理日.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk投票条件_交付受理日.Location = New System.Drawing.Point(14, 40)
        Me.chk投票条件_交付受理日.Name = "chk投票条件_交付受理日"
        Me.chk投票条件_交付受理日.Size = New System.Drawing.Size(107, 20)
        Me.chk投票条件_交付受理日.TabIndex = 10
        Me.chk投票条件_交付受理日.Text = "交付受理日"
        Me.chk投票条件_交付受理日.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(2, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 19)
        Me.Label19.TabIndex = 169
        Me.Label19.Text = "投票台帳"
        '
        'pnl転送ファイル
        '
        Me.pnl転送ファイル.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnl転送ファイル.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl転送ファイル.Controls.Add(Me.cmbBOM)
        Me.pnl転送ファイル.Controls.Add(Me.Label1)
        Me.pnl転送ファイル.Controls.Add(Me.cmb出力順)
        Me.pnl転送ファイル.Controls.Add(Me.cmb文字コード)
        Me.pnl転送ファイル.Controls.Add(Me.Label10)
        Me.pnl転送ファイル.Controls.Add(Me.lblファイル形式)
        Me.pnl転送ファイル.Controls.Add(Me.cmbファイル形式)
        Me.pnl転送ファイル.Controls.Add(Me.cmd参照)
        Me.pnl転送ファイル.Controls.Add(Me.txt出力ファイル)
        Me.pnl転送ファイル.Controls.Add(Me.Label4)
        Me.pnl転送ファイル.Location = New System.Drawing.Point(7, 63)
        Me.pnl転送ファイル.Name = "pnl転送ファイル"
        Me.pnl転送ファイル.Size = New System.Drawing.Size(892, 93)
        Me.pnl転送ファイル.TabIndex = 2
        '
        'cmbBOM
        '
        Me.cmbBOM.BackColor = System.Drawing.SystemColors.Window
        Me.cmbBOM.BackFocusColor = System.Drawing.Color.Empty
        Me.cmbBOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBOM.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbBOM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbBOM.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmbBOM.FormattingEnabled = True
        Me.cmbBOM.Items.AddRange(New Object() {"1 BOMあり", "2 BOMなし"})
        Me.cmbBOM.Location = New System.Drawing.Point(525, 51)
        Me.cmbBOM.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbBOM.Name = "cmbBOM"
        Me.cmbBOM.Size = New System.Drawing.Size(123, 24)
        Me.cmbBOM.TabIndex = 6
        Me.cmbBOM.UseKeyFocusEnter = False
        Me.cmbBOM.UseKeyFocusTab = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(658, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 19)
        Me.Label1.TabIndex = 218
        Me.Label1.Text = "出力順"
        '
        'cmb出力順
        '
        Me.cmb出力順.BackColor = System.Drawing.SystemColors.Window
        Me.cmb出力順.BackFocusColor = System.Drawing.Color.Empty
        Me.cmb出力順.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb出力順.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmb出力順.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb出力順.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmb出力順.FormattingEnabled = True
        Me.cmb出力順.Items.AddRange(New Object() {"1 名簿番号順", "2 個人番号順", "3 なし"})
        Me.cmb出力順.Location = New System.Drawing.Point(727, 51)
        Me.cmb出力順.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb出力順.Name = "cmb出力順"
        Me.cmb出力順.Size = New System.Drawing.Size(156, 24)
        Me.cmb出力順.TabIndex = 7
        Me.cmb出力順.UseKeyFocusEnter = False
        Me.cmb出力順.UseKeyFocusTab = True
        '
        'cmb文字コード
        '
        Me.cmb文字コード.BackColor = System.Drawing.SystemColors.Window
        Me.cmb文字コード.BackFocusColor = System.Drawing.Color.Empty
        Me.cmb文字コード.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb文字コード.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmb文字コード.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb文字コード.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmb文字コード.FormattingEnabled = True
        Me.cmb文字コード.Items.AddRange(New Object() {"1 Unicode", "2 Unicode（Big Endian）", "3 シフトJIS", "4 UTF-8"})
        Me.cmb文字コード.Location = New System.Drawing.Point(295, 51)
        Me.cmb文字コード.Margin = New System.Windows.Forms.Padding(4)
        Me.cmb文字コード.Name = "cmb文字コード"
        Me.cmb文字コード.Size = New System.Drawing.Size(218, 24)
        Me.cmb文字コード.TabIndex = 5
        Me.cmb文字コード.UseKeyFocusEnter = False
        Me.cmb文字コード.UseKeyFocusTab = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(69, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 19)
        Me.Label10.TabIndex = 169
        Me.Label10.Text = "転送ファイル"
        '
        'lblファイル形式
        '
        Me.lblファイル形式.AutoSize = True
        Me.lblファイル形式.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblファイル形式.Location = New System.Drawing.Point(68, 53)
        Me.lblファイル形式.Name = "lblファイル形式"
        Me.lblファイル形式.Size = New System.Drawing.Size(110, 19)
        Me.lblファイル形式.TabIndex = 168
        Me.lblファイル形式.Text = "ファイル形式"
        '
        'cmbファイル形式
        '
        Me.cmbファイル形式.BackColor = System.Drawing.SystemColors.Window
        Me.cmbファイル形式.BackFocusColor = System.Drawing.Color.Empty
        Me.cmbファイル形式.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbファイル形式.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbファイル形式.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbファイル形式.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmbファイル形式.FormattingEnabled = True
        Me.cmbファイル形式.Items.AddRange(New Object() {"1 固定長", "2 ＣＳＶ"})
        Me.cmbファイル形式.Location = New System.Drawing.Point(185, 51)
        Me.cmbファイル形式.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbファイル形式.Name = "cmbファイル形式"
        Me.cmbファイル形式.Size = New System.Drawing.Size(98, 24)
        Me.cmbファイル形式.TabIndex = 4
        Me.cmbファイル形式.UseKeyFocusEnter = False
        Me.cmbファイル形式.UseKeyFocusTab = True
        '
        'cmd参照
        '
        Me.cmd参照.BackFocus = System.Drawing.Color.Empty
        Me.cmd参照.BackFocusImage = Nothing
        Me.cmd参照.DisenabledImage = Nothing
        Me.cmd参照.FocusFont = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd参照.ForeFocusColor = System.Drawing.Color.Empty
        Me.cmd参照.Image = CType(resources.GetObject("cmd参照.Image"), System.Drawing.Image)
        Me.cmd参照.Location = New System.Drawing.Point(21, 11)
        Me.cmd参照.Name = "cmd参照"
        Me.cmd参照.Size = New System.Drawing.Size(36, 36)
        Me.cmd参照.TabIndex = 2
        Me.cmd参照.UseKeyFocusEnter = False
        Me.cmd参照.UseKeyFocusTab = True
        Me.cmd参照.UseVisualStyleBackColor = True
        '
        'txt出力ファイル
        '
        Me.txt出力ファイル.BackColor = System.Drawing.Color.White
        Me.txt出力ファイル.BackFocusColor = System.Drawing.Color.Empty
        Me.txt出力ファイル.ForeColor = System.Drawing.Color.Black
        Me.txt出力ファイル.ForeFocusColor = System.Drawing.Color.Empty
        Me.txt出力ファイル.Location = New System.Drawing.Point(185, 17)
        Me.txt出力ファイル.Name = "txt出力ファイル"
        Me.txt出力ファイル.Size = New System.Drawing.Size(698, 22)
        Me.txt出力ファイル.TabIndex = 3
        Me.txt出力ファイル.UseKeyFocusEnter = False
        Me.txt出力ファイル.UseKeyFocusTab = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(527, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 12)
        Me.Label4.TabIndex = 219
        Me.Label4.Text = "シフトJIS以外で有効"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(-1, 74)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(85, 19)
        Me.Label21.TabIndex = 180
        Me.Label21.Text = "処理件数"
        '
        'cmd抽出実行
        '
        Me.cmd抽出実行.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd抽出実行.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd抽出実行.BackFocusImage = Nothing
        Me.cmd抽出実行.DisenabledImage = Nothing
        Me.cmd抽出実行.Enabled = False
        Me.cmd抽出実行.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd抽出実行.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd抽出実行.ForeColor = System.Drawing.Color.White
        Me.cmd抽出実行.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd抽出実行.Image = CType(resources.GetObject("cmd抽出実行.Image"), System.Drawing.Image)
        Me.cmd抽出実行.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd抽出実行.Location = New System.Drawing.Point(3, 3)
        Me.cmd抽出実行.Name = "cmd抽出実行"
        Me.cmd抽出実行.Size = New System.Drawing.Size(77, 64)
        Me.cmd抽出実行.TabIndex = 32
        Me.cmd抽出実行.Text = "抽出実行"
        Me.cmd抽出実行.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd抽出実行.UseKeyFocusEnter = False
        Me.cmd抽出実行.UseKeyFocusTab = True
        Me.cmd抽出実行.UseVisualStyleBackColor = False
        '
        'lbl処理件数
        '
        Me.lbl処理件数.BackColor = System.Drawing.Color.White
        Me.lbl処理件数.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl処理件数.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl処理件数.Location = New System.Drawing.Point(2, 93)
        Me.lbl処理件数.Name = "lbl処理件数"
        Me.lbl処理件数.Size = New System.Drawing.Size(79, 19)
        Me.lbl処理件数.TabIndex = 179
        Me.lbl処理件数.Text = "1234567"
        Me.lbl処理件数.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd戻る.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmd戻る.BackFocusImage = Nothing
        Me.cmd戻る.DisenabledImage = Nothing
        Me.cmd戻る.FocusFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.ForeColor = System.Drawing.Color.White
        Me.cmd戻る.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.cmd戻る.Image = CType(resources.GetObject("cmd戻る.Image"), System.Drawing.Image)
        Me.cmd戻る.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmd戻る.Location = New System.Drawing.Point(3, 3)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(77, 68)
        Me.cmd戻る.TabIndex = 34
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmd戻る.UseKeyFocusEnter = False
        Me.cmd戻る.UseKeyFocusTab = True
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'pnlゴミ
        '
        Me.pnlゴミ.Controls.Add(Me.pnl通常抽出条件)
        Me.pnlゴミ.Controls.Add(Me.GroupBox1)
        Me.pnlゴミ.Controls.Add(Me.chk_Uni)
        Me.pnlゴミ.Location = New System.Drawing.Point(443, 757)
        Me.pnlゴミ.Name = "pnlゴミ"
        Me.pnlゴミ.Size = New System.Drawing.Size(363, 171)
        Me.pnlゴミ.TabIndex = 169
        Me.pnlゴミ.Visible = False
        '
        'pnl通常抽出条件
        '
        Me.pnl通常抽出条件.Controls.Add(Me.chkどちらか)
        Me.pnl通常抽出条件.Controls.Add(Me.chk全て返す)
        Me.pnl通常抽出条件.Location = New System.Drawing.Point(140, 135)
        Me.pnl通常抽出条件.Name = "pnl通常抽出条件"
        Me.pnl通常抽出条件.Size = New System.Drawing.Size(189, 29)
        Me.pnl通常抽出条件.TabIndex = 187
        Me.pnl通常抽出条件.Visible = False
        '
        'chk_Uni
        '
        Me.chk_Uni.AutoSize = True
        Me.chk_Uni.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!)
        Me.chk_Uni.Location = New System.Drawing.Point(233, 17)
        Me.chk_Uni.Name = "chk_Uni"
        Me.chk_Uni.Size = New System.Drawing.Size(96, 20)
        Me.chk_Uni.TabIndex = 188
        Me.chk_Uni.Text = "ユニコード"
        Me.chk_Uni.UseVisualStyleBackColor = True
        Me.chk_Uni.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.cmd行挿入)
        Me.Panel3.Controls.Add(Me.cmd行追加)
        Me.Panel3.Controls.Add(Me.cmd行削除)
        Me.Panel3.Location = New System.Drawing.Point(916, 31)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(87, 173)
        Me.Panel3.TabIndex = 9
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel6.Controls.Add(Me.cmd抽出実行)
        Me.Panel6.Controls.Add(Me.lbl処理件数)
        Me.Panel6.Controls.Add(Me.Label21)
        Me.Panel6.Controls.Add(Me.cmd転送ﾌｧｲﾙ表示)
        Me.Panel6.Controls.Add(Me.cmd抽出中止)
        Me.Panel6.Location = New System.Drawing.Point(916, 399)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(87, 206)
        Me.Panel6.TabIndex = 11
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel9.Controls.Add(Me.cmd設定更新)
        Me.Panel9.Controls.Add(Me.chk別名保存)
        Me.Panel9.Controls.Add(Me.cmd設定削除)
        Me.Panel9.Location = New System.Drawing.Point(916, 205)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(87, 194)
        Me.Panel9.TabIndex = 10
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel10.Location = New System.Drawing.Point(1080, 253)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(86, 151)
        Me.Panel10.TabIndex = 221
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel11.Controls.Add(Me.cmd戻る)
        Me.Panel11.Location = New System.Drawing.Point(916, 605)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(87, 78)
        Me.Panel11.TabIndex = 12
        '
        'ホスト連携_ホスト転送
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1148, 840)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.pnl読み込み中)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lst選挙人台帳後半)
        Me.Controls.Add(Me.lst選挙人台帳前半)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.txt処理時間)
        Me.Controls.Add(Me.pnlゴミ)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ホスト連携_ホスト転送"
        Me.Text = "ホスト転送"
        Me.pnl読み込み中.ResumeLayout(False)
        Me.pnl読み込み中.PerformLayout()
        Me.pnl基本抽出条件_選挙人台帳.ResumeLayout(False)
        Me.pnl基本抽出条件_選挙人台帳.PerformLayout()
        Me.pnl内部抽出処理条件.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.tab台帳.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        CType(Me.dgv転送項目, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.Tabpage.ResumeLayout(False)
        Me.pnl執行日.ResumeLayout(False)
        Me.pnl執行日.PerformLayout()
        Me.pnlレイアウト設定.ResumeLayout(False)
        Me.pnlレイアウト設定.PerformLayout()
        Me.pnl抽出条件.ResumeLayout(False)
        Me.pnl抽出条件.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl基本抽出条件_その他.ResumeLayout(False)
        Me.pnl基本抽出条件_その他.PerformLayout()
        Me.pnl裏抽出条件.ResumeLayout(False)
        Me.pnl裏抽出条件.PerformLayout()
        Me.pnl基本抽出条件_投票台帳.ResumeLayout(False)
        Me.pnl基本抽出条件_投票台帳.PerformLayout()
        Me.pnl転送ファイル.ResumeLayout(False)
        Me.pnl転送ファイル.PerformLayout()
        Me.pnlゴミ.ResumeLayout(False)
        Me.pnlゴミ.PerformLayout()
        Me.pnl通常抽出条件.ResumeLayout(False)
        Me.pnl通常抽出条件.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
