<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ホスト連携_データ取込Basis
    Inherits FormBasisContents

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tab基本設定 = New System.Windows.Forms.TabPage
        Me.tab取込項目 = New System.Windows.Forms.TabPage
        Me.tabオプション = New System.Windows.Forms.TabPage
        Me.tab取込結果 = New System.Windows.Forms.TabPage
        Me.tab異動設定 = New System.Windows.Forms.TabPage
        Me.lblレイアウト = New System.Windows.Forms.Label
        Me.cmbレイアウト = New ValroVio.ControlBasisCombobox
        Me.lblレイアウト名 = New System.Windows.Forms.Label
        Me.txtレイアウト名 = New ValroVio.ControlBasisTextbox
        Me.chk別名保存 = New System.Windows.Forms.CheckBox
        Me.lblファイル形式 = New System.Windows.Forms.Label
        Me.cmbファイル形式 = New ValroVio.ControlBasisCombobox
        Me.lbl文字コード = New System.Windows.Forms.Label
        Me.cmb文字コード = New ValroVio.ControlBasisCombobox
        Me.lbl取込ファイル = New System.Windows.Forms.Label
        Me.txt取込ファイル = New ValroVio.ControlBasisTextbox
        Me.cmd参照 = New ValroVio.ControlBasisButton
        Me.lbl執行日 = New System.Windows.Forms.Label
        Me.cmb執行日 = New ValroVio.ControlBasisCombobox
        Me.lbl名簿登録日 = New System.Windows.Forms.Label
        Me.txt名簿登録日 = New ValroVio.ControlBasisTextboxDate
        Me.chk強制登録 = New System.Windows.Forms.CheckBox
        Me.chk論理エラーログ = New System.Windows.Forms.CheckBox
        Me.dgv取込項目 = New System.Windows.Forms.DataGridView
        Me.col先頭 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col項目コード = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col項目名 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col幅 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col属性 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col個別属性 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col型 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col該当値 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col必須 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.col代替 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col結合 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.col結合区切り = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chk日付エラー修正 = New System.Windows.Forms.CheckBox
        Me.chk住所１分割 = New System.Windows.Forms.CheckBox
        Me.chk全角変換 = New System.Windows.Forms.CheckBox
        Me.chk自治体住所削除 = New System.Windows.Forms.CheckBox
        Me.chk異動先住所 = New System.Windows.Forms.CheckBox
        Me.chkカナ氏名変換 = New System.Windows.Forms.CheckBox
        Me.txt取込結果 = New System.Windows.Forms.TextBox
        Me.cmdログ表示 = New ValroVio.ControlBasisButton
        Me.lbl処理件数 = New System.Windows.Forms.Label
        Me.pgb処理 = New System.Windows.Forms.ProgressBar
        Me.cmd設定更新 = New ValroVio.ControlBasisButton
        Me.cmd設定削除 = New ValroVio.ControlBasisButton
        Me.cmd取込実行 = New ValroVio.ControlBasisButton
        Me.cmd中止 = New ValroVio.ControlBasisButton
        Me.cmd戻る = New ValroVio.ControlBasisButton
        Me.TabControl1.SuspendLayout()
        Me.tab基本設定.SuspendLayout()
        Me.tab取込項目.SuspendLayout()
        Me.tabオプション.SuspendLayout()
        Me.tab取込結果.SuspendLayout()
        Me.tab異動設定.SuspendLayout()
        CType(Me.dgv取込項目, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tab基本設定)
        Me.TabControl1.Controls.Add(Me.tab取込項目)
        Me.TabControl1.Controls.Add(Me.tabオプション)
        Me.TabControl1.Controls.Add(Me.tab取込結果)
        Me.TabControl1.Controls.Add(Me.tab異動設定)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1002, 620)
        Me.TabControl1.TabIndex = 0
        '
        'tab基本設定
        '
        Me.tab基本設定.Controls.Add(Me.lblレイアウト)
        Me.tab基本設定.Controls.Add(Me.cmbレイアウト)
        Me.tab基本設定.Controls.Add(Me.lblレイアウト名)
        Me.tab基本設定.Controls.Add(Me.txtレイアウト名)
        Me.tab基本設定.Controls.Add(Me.chk別名保存)
        Me.tab基本設定.Controls.Add(Me.lblファイル形式)
        Me.tab基本設定.Controls.Add(Me.cmbファイル形式)
        Me.tab基本設定.Controls.Add(Me.lbl文字コード)
        Me.tab基本設定.Controls.Add(Me.cmb文字コード)
        Me.tab基本設定.Controls.Add(Me.lbl取込ファイル)
        Me.tab基本設定.Controls.Add(Me.txt取込ファイル)
        Me.tab基本設定.Controls.Add(Me.cmd参照)
        Me.tab基本設定.Controls.Add(Me.lbl執行日)
        Me.tab基本設定.Controls.Add(Me.cmb執行日)
        Me.tab基本設定.Controls.Add(Me.lbl名簿登録日)
        Me.tab基本設定.Controls.Add(Me.txt名簿登録日)
        Me.tab基本設定.Controls.Add(Me.chk強制登録)
        Me.tab基本設定.Controls.Add(Me.chk論理エラーログ)
        Me.tab基本設定.Location = New System.Drawing.Point(4, 22)
        Me.tab基本設定.Name = "tab基本設定"
        Me.tab基本設定.Size = New System.Drawing.Size(994, 594)
        Me.tab基本設定.TabIndex = 0
        Me.tab基本設定.Text = "基本設定"
        Me.tab基本設定.UseVisualStyleBackColor = True
        '
        'lblレイアウト
        '
        Me.lblレイアウト.AutoSize = True
        Me.lblレイアウト.Location = New System.Drawing.Point(20, 24)
        Me.lblレイアウト.Name = "lblレイアウト"
        Me.lblレイアウト.Text = "レイアウト"
        '
        'cmbレイアウト
        '
        Me.cmbレイアウト.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbレイアウト.Location = New System.Drawing.Point(140, 20)
        Me.cmbレイアウト.Name = "cmbレイアウト"
        Me.cmbレイアウト.Size = New System.Drawing.Size(400, 20)
        Me.cmbレイアウト.TabIndex = 1
        '
        'lblレイアウト名
        '
        Me.lblレイアウト名.AutoSize = True
        Me.lblレイアウト名.Location = New System.Drawing.Point(20, 60)
        Me.lblレイアウト名.Name = "lblレイアウト名"
        Me.lblレイアウト名.Text = "レイアウト名"
        '
        'txtレイアウト名
        '
        Me.txtレイアウト名.Location = New System.Drawing.Point(140, 56)
        Me.txtレイアウト名.MaxLength = 40
        Me.txtレイアウト名.Name = "txtレイアウト名"
        Me.txtレイアウト名.Size = New System.Drawing.Size(400, 19)
        Me.txtレイアウト名.TabIndex = 2
        '
        'chk別名保存
        '
        Me.chk別名保存.AutoSize = True
        Me.chk別名保存.Location = New System.Drawing.Point(560, 58)
        Me.chk別名保存.Name = "chk別名保存"
        Me.chk別名保存.TabIndex = 3
        Me.chk別名保存.Text = "新しいレイアウトとして保存する"
        '
        'lblファイル形式
        '
        Me.lblファイル形式.AutoSize = True
        Me.lblファイル形式.Location = New System.Drawing.Point(20, 96)
        Me.lblファイル形式.Name = "lblファイル形式"
        Me.lblファイル形式.Text = "ファイル形式"
        '
        'cmbファイル形式
        '
        Me.cmbファイル形式.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbファイル形式.Items.AddRange(New Object() {"ＣＳＶ", "固定長"})
        Me.cmbファイル形式.Location = New System.Drawing.Point(140, 92)
        Me.cmbファイル形式.Name = "cmbファイル形式"
        Me.cmbファイル形式.Size = New System.Drawing.Size(160, 20)
        Me.cmbファイル形式.TabIndex = 4
        '
        'lbl文字コード
        '
        Me.lbl文字コード.AutoSize = True
        Me.lbl文字コード.Location = New System.Drawing.Point(20, 132)
        Me.lbl文字コード.Name = "lbl文字コード"
        Me.lbl文字コード.Text = "文字コード"
        '
        'cmb文字コード
        '
        Me.cmb文字コード.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb文字コード.Items.AddRange(New Object() {"Shift_JIS", "UTF-16", "UTF-16（BOMなし）", "UTF-16 ビッグエンディアン", "UTF-16 ビッグエンディアン（BOMなし）", "UTF-8", "UTF-8（BOMなし）"})
        Me.cmb文字コード.Location = New System.Drawing.Point(140, 128)
        Me.cmb文字コード.Name = "cmb文字コード"
        Me.cmb文字コード.Size = New System.Drawing.Size(260, 20)
        Me.cmb文字コード.TabIndex = 5
        '
        'lbl取込ファイル
        '
        Me.lbl取込ファイル.AutoSize = True
        Me.lbl取込ファイル.Location = New System.Drawing.Point(20, 168)
        Me.lbl取込ファイル.Name = "lbl取込ファイル"
        Me.lbl取込ファイル.Text = "取込ファイル"
        '
        'txt取込ファイル
        '
        Me.txt取込ファイル.Location = New System.Drawing.Point(140, 164)
        Me.txt取込ファイル.Name = "txt取込ファイル"
        Me.txt取込ファイル.Size = New System.Drawing.Size(640, 19)
        Me.txt取込ファイル.TabIndex = 6
        '
        'cmd参照
        '
        Me.cmd参照.Location = New System.Drawing.Point(790, 160)
        Me.cmd参照.Name = "cmd参照"
        Me.cmd参照.Size = New System.Drawing.Size(80, 28)
        Me.cmd参照.TabIndex = 7
        Me.cmd参照.Text = "参照"
        '
        'lbl執行日
        '
        Me.lbl執行日.AutoSize = True
        Me.lbl執行日.Location = New System.Drawing.Point(20, 204)
        Me.lbl執行日.Name = "lbl執行日"
        Me.lbl執行日.Text = "取込先名簿"
        '
        'cmb執行日
        '
        Me.cmb執行日.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb執行日.Location = New System.Drawing.Point(140, 200)
        Me.cmb執行日.Name = "cmb執行日"
        Me.cmb執行日.Size = New System.Drawing.Size(400, 20)
        Me.cmb執行日.TabIndex = 8
        '
        'lbl名簿登録日
        '
        Me.lbl名簿登録日.AutoSize = True
        Me.lbl名簿登録日.Enabled = False
        Me.lbl名簿登録日.Location = New System.Drawing.Point(20, 240)
        Me.lbl名簿登録日.Name = "lbl名簿登録日"
        Me.lbl名簿登録日.Text = "名簿登録日"
        '
        'txt名簿登録日
        '
        Me.txt名簿登録日.Enabled = False
        Me.txt名簿登録日.Location = New System.Drawing.Point(140, 236)
        Me.txt名簿登録日.Name = "txt名簿登録日"
        Me.txt名簿登録日.Size = New System.Drawing.Size(160, 19)
        Me.txt名簿登録日.TabIndex = 9
        '
        'chk強制登録
        '
        Me.chk強制登録.AutoSize = True
        Me.chk強制登録.Location = New System.Drawing.Point(140, 276)
        Me.chk強制登録.Name = "chk強制登録"
        Me.chk強制登録.TabIndex = 10
        Me.chk強制登録.Text = "エラーのある項目を空欄にして登録する（強制登録）"
        '
        'chk論理エラーログ
        '
        Me.chk論理エラーログ.AutoSize = True
        Me.chk論理エラーログ.Checked = True
        Me.chk論理エラーログ.Location = New System.Drawing.Point(140, 304)
        Me.chk論理エラーログ.Name = "chk論理エラーログ"
        Me.chk論理エラーログ.TabIndex = 11
        Me.chk論理エラーログ.Text = "論理エラーを取込ログに出力する"
        '
        'tab取込項目
        '
        Me.tab取込項目.Controls.Add(Me.dgv取込項目)
        Me.tab取込項目.Location = New System.Drawing.Point(4, 22)
        Me.tab取込項目.Name = "tab取込項目"
        Me.tab取込項目.Size = New System.Drawing.Size(994, 594)
        Me.tab取込項目.TabIndex = 1
        Me.tab取込項目.Text = "取込項目"
        Me.tab取込項目.UseVisualStyleBackColor = True
        '
        'dgv取込項目
        '
        Me.dgv取込項目.AllowUserToAddRows = True
        Me.dgv取込項目.AllowUserToDeleteRows = True
        Me.dgv取込項目.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col先頭, Me.col項目コード, Me.col項目名, Me.col幅, Me.col属性, Me.col個別属性, Me.col型, Me.col該当値, Me.col必須, Me.col代替, Me.col結合, Me.col結合区切り})
        Me.dgv取込項目.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv取込項目.Name = "dgv取込項目"
        Me.dgv取込項目.RowTemplate.Height = 21
        Me.dgv取込項目.TabIndex = 0
        '
        'col先頭 .. col結合区切り
        '
        Me.col先頭.HeaderText = "先頭(列)"
        Me.col先頭.Name = "col先頭"
        Me.col先頭.Width = 70
        Me.col項目コード.HeaderText = "項目コード"
        Me.col項目コード.Name = "col項目コード"
        Me.col項目コード.Width = 80
        Me.col項目名.HeaderText = "項目名"
        Me.col項目名.Name = "col項目名"
        Me.col項目名.Width = 160
        Me.col幅.HeaderText = "幅"
        Me.col幅.Name = "col幅"
        Me.col幅.Width = 50
        Me.col属性.HeaderText = "属性"
        Me.col属性.Name = "col属性"
        Me.col属性.Width = 70
        Me.col個別属性.HeaderText = "個別属性"
        Me.col個別属性.Name = "col個別属性"
        Me.col個別属性.Width = 70
        Me.col型.HeaderText = "型"
        Me.col型.Name = "col型"
        Me.col型.Width = 90
        Me.col該当値.HeaderText = "該当値"
        Me.col該当値.Name = "col該当値"
        Me.col該当値.Width = 120
        Me.col必須.HeaderText = "必須"
        Me.col必須.Name = "col必須"
        Me.col必須.Width = 40
        Me.col代替.HeaderText = "代替"
        Me.col代替.Name = "col代替"
        Me.col代替.Width = 50
        Me.col結合.HeaderText = "結合"
        Me.col結合.Name = "col結合"
        Me.col結合.Width = 50
        Me.col結合区切り.HeaderText = "結合区切り"
        Me.col結合区切り.Name = "col結合区切り"
        Me.col結合区切り.Width = 80
        '
        'tabオプション
        '
        Me.tabオプション.Controls.Add(Me.chk日付エラー修正)
        Me.tabオプション.Controls.Add(Me.chk住所１分割)
        Me.tabオプション.Controls.Add(Me.chk全角変換)
        Me.tabオプション.Controls.Add(Me.chk自治体住所削除)
        Me.tabオプション.Controls.Add(Me.chk異動先住所)
        Me.tabオプション.Controls.Add(Me.chkカナ氏名変換)
        Me.tabオプション.Location = New System.Drawing.Point(4, 22)
        Me.tabオプション.Name = "tabオプション"
        Me.tabオプション.Size = New System.Drawing.Size(994, 594)
        Me.tabオプション.TabIndex = 2
        Me.tabオプション.Text = "オプション"
        Me.tabオプション.UseVisualStyleBackColor = True
        '
        'chk日付エラー修正 .. chkカナ氏名変換
        '
        Me.chk日付エラー修正.AutoSize = True
        Me.chk日付エラー修正.Location = New System.Drawing.Point(20, 20)
        Me.chk日付エラー修正.Name = "chk日付エラー修正"
        Me.chk日付エラー修正.TabIndex = 0
        Me.chk日付エラー修正.Text = "誤った月日を補正する（日付エラー修正）"
        Me.chk住所１分割.AutoSize = True
        Me.chk住所１分割.Location = New System.Drawing.Point(20, 52)
        Me.chk住所１分割.Name = "chk住所１分割"
        Me.chk住所１分割.TabIndex = 1
        Me.chk住所１分割.Text = "現住所を空白で現住所１と現住所２に分ける"
        Me.chk全角変換.AutoSize = True
        Me.chk全角変換.Location = New System.Drawing.Point(20, 84)
        Me.chk全角変換.Name = "chk全角変換"
        Me.chk全角変換.TabIndex = 2
        Me.chk全角変換.Text = "全角項目の半角文字を全角に変換する"
        Me.chk自治体住所削除.AutoSize = True
        Me.chk自治体住所削除.Location = New System.Drawing.Point(20, 116)
        Me.chk自治体住所削除.Name = "chk自治体住所削除"
        Me.chk自治体住所削除.TabIndex = 3
        Me.chk自治体住所削除.Text = "現住所の先頭の都道府県名・市区町村名を削除する"
        Me.chk異動先住所.AutoSize = True
        Me.chk異動先住所.Location = New System.Drawing.Point(20, 148)
        Me.chk異動先住所.Name = "chk異動先住所"
        Me.chk異動先住所.TabIndex = 4
        Me.chk異動先住所.Text = "異動先住所がない場合は異動先自治体コードから設定する"
        Me.chkカナ氏名変換.AutoSize = True
        Me.chkカナ氏名変換.Location = New System.Drawing.Point(20, 180)
        Me.chkカナ氏名変換.Name = "chkカナ氏名変換"
        Me.chkカナ氏名変換.TabIndex = 5
        Me.chkカナ氏名変換.Text = "カナ氏名を半角カタカナに変換する"
        '
        'tab取込結果
        '
        Me.tab取込結果.Controls.Add(Me.txt取込結果)
        Me.tab取込結果.Controls.Add(Me.cmdログ表示)
        Me.tab取込結果.Location = New System.Drawing.Point(4, 22)
        Me.tab取込結果.Name = "tab取込結果"
        Me.tab取込結果.Size = New System.Drawing.Size(994, 594)
        Me.tab取込結果.TabIndex = 3
        Me.tab取込結果.Text = "取込結果"
        Me.tab取込結果.UseVisualStyleBackColor = True
        '
        'txt取込結果
        '
        Me.txt取込結果.Location = New System.Drawing.Point(8, 8)
        Me.txt取込結果.Multiline = True
        Me.txt取込結果.Name = "txt取込結果"
        Me.txt取込結果.ReadOnly = True
        Me.txt取込結果.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt取込結果.Size = New System.Drawing.Size(976, 540)
        Me.txt取込結果.TabIndex = 0
        '
        'cmdログ表示
        '
        Me.cmdログ表示.Enabled = False
        Me.cmdログ表示.Location = New System.Drawing.Point(8, 556)
        Me.cmdログ表示.Name = "cmdログ表示"
        Me.cmdログ表示.Size = New System.Drawing.Size(160, 30)
        Me.cmdログ表示.TabIndex = 1
        Me.cmdログ表示.Text = "取込ログ表示"
        '
        'tab異動設定
        '
        Me.tab異動設定.Location = New System.Drawing.Point(4, 22)
        Me.tab異動設定.Name = "tab異動設定"
        Me.tab異動設定.Size = New System.Drawing.Size(994, 594)
        Me.tab異動設定.TabIndex = 4
        Me.tab異動設定.Text = "異動設定"
        Me.tab異動設定.UseVisualStyleBackColor = True
        '
        'lbl処理件数
        '
        Me.lbl処理件数.Location = New System.Drawing.Point(8, 636)
        Me.lbl処理件数.Name = "lbl処理件数"
        Me.lbl処理件数.Size = New System.Drawing.Size(500, 20)
        '
        'pgb処理
        '
        Me.pgb処理.Location = New System.Drawing.Point(8, 660)
        Me.pgb処理.Name = "pgb処理"
        Me.pgb処理.Size = New System.Drawing.Size(500, 24)
        '
        'cmd設定更新 .. cmd戻る
        '
        Me.cmd設定更新.Location = New System.Drawing.Point(520, 690)
        Me.cmd設定更新.Name = "cmd設定更新"
        Me.cmd設定更新.Size = New System.Drawing.Size(92, 38)
        Me.cmd設定更新.TabIndex = 1
        Me.cmd設定更新.Text = "設定更新"
        Me.cmd設定削除.Location = New System.Drawing.Point(618, 690)
        Me.cmd設定削除.Name = "cmd設定削除"
        Me.cmd設定削除.Size = New System.Drawing.Size(92, 38)
        Me.cmd設定削除.TabIndex = 2
        Me.cmd設定削除.Text = "設定削除"
        Me.cmd取込実行.Location = New System.Drawing.Point(716, 690)
        Me.cmd取込実行.Name = "cmd取込実行"
        Me.cmd取込実行.Size = New System.Drawing.Size(92, 38)
        Me.cmd取込実行.TabIndex = 3
        Me.cmd取込実行.Text = "取込実行"
        Me.cmd中止.Enabled = False
        Me.cmd中止.Location = New System.Drawing.Point(814, 690)
        Me.cmd中止.Name = "cmd中止"
        Me.cmd中止.Size = New System.Drawing.Size(92, 38)
        Me.cmd中止.TabIndex = 4
        Me.cmd中止.Text = "中止"
        Me.cmd戻る.Location = New System.Drawing.Point(912, 690)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(92, 38)
        Me.cmd戻る.TabIndex = 5
        Me.cmd戻る.Text = "戻る"
        '
        'ホスト連携_データ取込Basis
        '
        Me.ClientSize = New System.Drawing.Size(1018, 736)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lbl処理件数)
        Me.Controls.Add(Me.pgb処理)
        Me.Controls.Add(Me.cmd設定更新)
        Me.Controls.Add(Me.cmd設定削除)
        Me.Controls.Add(Me.cmd取込実行)
        Me.Controls.Add(Me.cmd中止)
        Me.Controls.Add(Me.cmd戻る)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ホスト連携_データ取込Basis"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データ取込"
        Me.TabControl1.ResumeLayout(False)
        Me.tab基本設定.ResumeLayout(False)
        Me.tab基本設定.PerformLayout()
        Me.tab取込項目.ResumeLayout(False)
        Me.tabオプション.ResumeLayout(False)
        Me.tabオプション.PerformLayout()
        Me.tab取込結果.ResumeLayout(False)
        Me.tab取込結果.PerformLayout()
        Me.tab異動設定.ResumeLayout(False)
        Me.tab異動設定.PerformLayout()
        CType(Me.dgv取込項目, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tab基本設定 As System.Windows.Forms.TabPage
    Friend WithEvents tab取込項目 As System.Windows.Forms.TabPage
    Friend WithEvents tabオプション As System.Windows.Forms.TabPage
    Friend WithEvents tab取込結果 As System.Windows.Forms.TabPage
    Friend WithEvents tab異動設定 As System.Windows.Forms.TabPage
    Friend WithEvents lblレイアウト As System.Windows.Forms.Label
    Friend WithEvents cmbレイアウト As ValroVio.ControlBasisCombobox
    Friend WithEvents lblレイアウト名 As System.Windows.Forms.Label
    Friend WithEvents txtレイアウト名 As ValroVio.ControlBasisTextbox
    Friend WithEvents chk別名保存 As System.Windows.Forms.CheckBox
    Friend WithEvents lblファイル形式 As System.Windows.Forms.Label
    Friend WithEvents cmbファイル形式 As ValroVio.ControlBasisCombobox
    Friend WithEvents lbl文字コード As System.Windows.Forms.Label
    Friend WithEvents cmb文字コード As ValroVio.ControlBasisCombobox
    Friend WithEvents lbl取込ファイル As System.Windows.Forms.Label
    Friend WithEvents txt取込ファイル As ValroVio.ControlBasisTextbox
    Friend WithEvents cmd参照 As ValroVio.ControlBasisButton
    Friend WithEvents lbl執行日 As System.Windows.Forms.Label
    Friend WithEvents cmb執行日 As ValroVio.ControlBasisCombobox
    Friend WithEvents lbl名簿登録日 As System.Windows.Forms.Label
    Friend WithEvents txt名簿登録日 As ValroVio.ControlBasisTextboxDate
    Friend WithEvents chk強制登録 As System.Windows.Forms.CheckBox
    Friend WithEvents chk論理エラーログ As System.Windows.Forms.CheckBox
    Friend WithEvents dgv取込項目 As System.Windows.Forms.DataGridView
    Friend WithEvents col先頭 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col項目コード As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col項目名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col幅 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col属性 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col個別属性 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col型 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col該当値 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col必須 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents col代替 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col結合 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col結合区切り As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chk日付エラー修正 As System.Windows.Forms.CheckBox
    Friend WithEvents chk住所１分割 As System.Windows.Forms.CheckBox
    Friend WithEvents chk全角変換 As System.Windows.Forms.CheckBox
    Friend WithEvents chk自治体住所削除 As System.Windows.Forms.CheckBox
    Friend WithEvents chk異動先住所 As System.Windows.Forms.CheckBox
    Friend WithEvents chkカナ氏名変換 As System.Windows.Forms.CheckBox
    Friend WithEvents txt取込結果 As System.Windows.Forms.TextBox
    Friend WithEvents cmdログ表示 As ValroVio.ControlBasisButton
    Friend WithEvents lbl処理件数 As System.Windows.Forms.Label
    Friend WithEvents pgb処理 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmd設定更新 As ValroVio.ControlBasisButton
    Friend WithEvents cmd設定削除 As ValroVio.ControlBasisButton
    Friend WithEvents cmd取込実行 As ValroVio.ControlBasisButton
    Friend WithEvents cmd中止 As ValroVio.ControlBasisButton
    Friend WithEvents cmd戻る As ValroVio.ControlBasisButton
End Class
