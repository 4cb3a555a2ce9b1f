<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 投票状況
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Command1 As ValroVio.ControlBasisButton
	Friend WithEvents _Command2_1 As ValroVio.ControlBasisButton
	Friend WithEvents _Command2_0 As ValroVio.ControlBasisButton
	Public WithEvents _Label6_1 As System.Windows.Forms.Label
	Public WithEvents _Label6_0 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Public WithEvents d_bar As System.Windows.Forms.ProgressBar
	Public WithEvents d_keika As System.Windows.Forms.Label
	Friend WithEvents Cmb_repo As ValroVio.ControlBasisCombobox
	Public WithEvents _i_tok_1 As ValroVio.ControlBasisTextbox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents _i_tok_0 As ValroVio.ControlBasisTextbox
	Public WithEvents _d_tok_0 As System.Windows.Forms.Label
	Public WithEvents _d_tok_1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	'この値はWindows フォーム デザイナでの変更には必要です。
	'Windows フォーム デザイナを使用して変更してください。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(投票状況))
		Me.Command1 = New ValroVio.ControlBasisButton()
		Me._Command2_1 = New ValroVio.ControlBasisButton()
		Me._Command2_0 = New ValroVio.ControlBasisButton()
		Me._Label6_1 = New System.Windows.Forms.Label()
		Me._Label6_0 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me._Label1_0 = New System.Windows.Forms.Label()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me._d_tok_0 = New System.Windows.Forms.Label()
		Me._d_tok_1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me._i_tok_1 = New ValroVio.ControlBasisTextbox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me._i_tok_0 = New ValroVio.ControlBasisTextbox()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.Cmb_repo = New ValroVio.ControlBasisCombobox()
		Me.d_bar = New System.Windows.Forms.ProgressBar()
		Me.d_keika = New System.Windows.Forms.Label()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
		Me.Command1.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
		Me.Command1.BackFocusImage = Nothing
		Me.Command1.DisenabledImage = Nothing
		Me.Command1.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Command1.ForeColor = System.Drawing.Color.White
		Me.Command1.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
		Me.Command1.Image = CType(resources.GetObject("Command1.Image"), System.Drawing.Image)
		Me.Command1.IsInvertView = False
		Me.Command1.Location = New System.Drawing.Point(487, 254)
		Me.Command1.Margin = New System.Windows.Forms.Padding(4)
		Me.Command1.Name = "Command1"
		Me.Command1.PaintFocusFrame = True
		Me.Command1.Size = New System.Drawing.Size(90, 90)
		Me.Command1.TabIndex = 36
		Me.Command1.Text = "閉じる"
		Me.Command1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.Command1.UseKeyFocusArrow = False
		Me.Command1.UseKeyFocusEnter = False
		Me.Command1.UseKeyFocusTab = True
		Me.Command1.UseVisualStyleBackColor = False
		'
		'_Command2_1
		'
		Me._Command2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
		Me._Command2_1.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
		Me._Command2_1.BackFocusImage = Nothing
		Me._Command2_1.DisenabledImage = Nothing
		Me._Command2_1.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_1.ForeColor = System.Drawing.Color.White
		Me._Command2_1.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
		Me._Command2_1.Image = CType(resources.GetObject("_Command2_1.Image"), System.Drawing.Image)
		Me._Command2_1.IsInvertView = False
		Me._Command2_1.Location = New System.Drawing.Point(389, 254)
		Me._Command2_1.Margin = New System.Windows.Forms.Padding(4)
		Me._Command2_1.Name = "_Command2_1"
		Me._Command2_1.PaintFocusFrame = True
		Me._Command2_1.Size = New System.Drawing.Size(90, 90)
		Me._Command2_1.TabIndex = 35
		Me._Command2_1.Text = "プレビュー"
		Me._Command2_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me._Command2_1.UseKeyFocusArrow = False
		Me._Command2_1.UseKeyFocusEnter = False
		Me._Command2_1.UseKeyFocusTab = True
		Me._Command2_1.UseVisualStyleBackColor = False
		'
		'_Command2_0
		'
		Me._Command2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
		Me._Command2_0.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
		Me._Command2_0.BackFocusImage = Nothing
		Me._Command2_0.DisenabledImage = Nothing
		Me._Command2_0.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Command2_0.ForeColor = System.Drawing.Color.White
		Me._Command2_0.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
		Me._Command2_0.Image = CType(resources.GetObject("_Command2_0.Image"), System.Drawing.Image)
		Me._Command2_0.IsInvertView = False
		Me._Command2_0.Location = New System.Drawing.Point(291, 254)
		Me._Command2_0.Margin = New System.Windows.Forms.Padding(4)
		Me._Command2_0.Name = "_Command2_0"
		Me._Command2_0.PaintFocusFrame = True
		Me._Command2_0.Size = New System.Drawing.Size(90, 90)
		Me._Command2_0.TabIndex = 34
		Me._Command2_0.Text = "印刷開始"
		Me._Command2_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me._Command2_0.UseKeyFocusArrow = False
		Me._Command2_0.UseKeyFocusEnter = False
		Me._Command2_0.UseKeyFocusTab = True
		Me._Command2_0.UseVisualStyleBackColor = False
		Me._Command2_0.Visible = False
		'
		'_Label6_1
		'
		Me._Label6_1.BackColor = System.Drawing.SystemColors.Window
		Me._Label6_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Label6_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label6_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Label6_1.Location = New System.Drawing.Point(459, 26)
		Me._Label6_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label6_1.Name = "_Label6_1"
		Me._Label6_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label6_1.Size = New System.Drawing.Size(155, 26)
		Me._Label6_1.TabIndex = 9
		'
		'_Label6_0
		'
		Me._Label6_0.BackColor = System.Drawing.SystemColors.Window
		Me._Label6_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Label6_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label6_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Label6_0.Location = New System.Drawing.Point(267, 26)
		Me._Label6_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._Label6_0.Name = "_Label6_0"
		Me._Label6_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label6_0.Size = New System.Drawing.Size(155, 26)
		Me._Label6_0.TabIndex = 7
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(0, 0)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(100, 23)
		Me.Label8.TabIndex = 0
		'
		'_Label1_0
		'
		Me._Label1_0.Location = New System.Drawing.Point(0, 0)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.Size = New System.Drawing.Size(100, 23)
		Me._Label1_0.TabIndex = 0
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.GroupBox1.Controls.Add(Me._d_tok_0)
		Me.GroupBox1.Controls.Add(Me._d_tok_1)
		Me.GroupBox1.Controls.Add(Me.Label2)
		Me.GroupBox1.Controls.Add(Me.Label3)
		Me.GroupBox1.Controls.Add(Me.Label4)
		Me.GroupBox1.Controls.Add(Me._i_tok_1)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me._i_tok_0)
		Me.GroupBox1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox1.Location = New System.Drawing.Point(11, 6)
		Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
		Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupBox1.Size = New System.Drawing.Size(566, 79)
		Me.GroupBox1.TabIndex = 49
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "対照所"
		'
		'_d_tok_0
		'
		Me._d_tok_0.BackColor = System.Drawing.Color.White
		Me._d_tok_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._d_tok_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._d_tok_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._d_tok_0.Location = New System.Drawing.Point(206, 35)
		Me._d_tok_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._d_tok_0.Name = "_d_tok_0"
		Me._d_tok_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._d_tok_0.Size = New System.Drawing.Size(150, 21)
		Me._d_tok_0.TabIndex = 11
		'
		'_d_tok_1
		'
		Me._d_tok_1.BackColor = System.Drawing.Color.White
		Me._d_tok_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._d_tok_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._d_tok_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._d_tok_1.Location = New System.Drawing.Point(398, 35)
		Me._d_tok_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me._d_tok_1.Name = "_d_tok_1"
		Me._d_tok_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._d_tok_1.Size = New System.Drawing.Size(150, 21)
		Me._d_tok_1.TabIndex = 15
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Window
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label2.Location = New System.Drawing.Point(394, 31)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(155, 26)
		Me.Label2.TabIndex = 14
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Window
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label3.Location = New System.Drawing.Point(202, 31)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(155, 26)
		Me.Label3.TabIndex = 12
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(367, 36)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(33, 16)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "～"
		'
		'_i_tok_1
		'
		Me._i_tok_1.BackColor = System.Drawing.Color.White
		Me._i_tok_1.BackFocusColor = System.Drawing.Color.Empty
		Me._i_tok_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._i_tok_1.Cursor = System.Windows.Forms.Cursors.Arrow
		Me._i_tok_1.FocusAllSelect = False
		Me._i_tok_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._i_tok_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._i_tok_1.ForeFocusColor = System.Drawing.Color.Empty
		Me._i_tok_1.ImeMode = System.Windows.Forms.ImeMode.Off
		Me._i_tok_1.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
		Me._i_tok_1.Location = New System.Drawing.Point(125, 30)
		Me._i_tok_1.Margin = New System.Windows.Forms.Padding(4)
		Me._i_tok_1.MaxLength = 4
		Me._i_tok_1.Name = "_i_tok_1"
		Me._i_tok_1.NeedValue = False
		Me._i_tok_1.PermitChars = ""
		Me._i_tok_1.Size = New System.Drawing.Size(65, 26)
		Me._i_tok_1.TabIndex = 8
		Me._i_tok_1.Tag = "num"
		Me._i_tok_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._i_tok_1.UseKeyFocusEnter = False
		Me._i_tok_1.UseKeyFocusTab = True
		Me._i_tok_1.UseReadOnlyColor = True
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(93, 35)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(24, 16)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "～"
		'
		'_i_tok_0
		'
		Me._i_tok_0.BackColor = System.Drawing.Color.White
		Me._i_tok_0.BackFocusColor = System.Drawing.Color.Empty
		Me._i_tok_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._i_tok_0.Cursor = System.Windows.Forms.Cursors.Arrow
		Me._i_tok_0.FocusAllSelect = False
		Me._i_tok_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._i_tok_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._i_tok_0.ForeFocusColor = System.Drawing.Color.Empty
		Me._i_tok_0.ImeMode = System.Windows.Forms.ImeMode.Off
		Me._i_tok_0.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
		Me._i_tok_0.Location = New System.Drawing.Point(19, 30)
		Me._i_tok_0.Margin = New System.Windows.Forms.Padding(4)
		Me._i_tok_0.MaxLength = 4
		Me._i_tok_0.Name = "_i_tok_0"
		Me._i_tok_0.NeedValue = False
		Me._i_tok_0.PermitChars = ""
		Me._i_tok_0.Size = New System.Drawing.Size(65, 26)
		Me._i_tok_0.TabIndex = 6
		Me._i_tok_0.Tag = "num"
		Me._i_tok_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._i_tok_0.UseKeyFocusEnter = False
		Me._i_tok_0.UseKeyFocusTab = True
		Me._i_tok_0.UseReadOnlyColor = True
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
		Me.GroupBox2.Controls.Add(Me.Cmb_repo)
		Me.GroupBox2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox2.Location = New System.Drawing.Point(11, 93)
		Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
		Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupBox2.Size = New System.Drawing.Size(566, 76)
		Me.GroupBox2.TabIndex = 50
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "帳票種別"
		'
		'Cmb_repo
		'
		Me.Cmb_repo.BackColor = System.Drawing.Color.White
		Me.Cmb_repo.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(240, Byte), Integer))
		Me.Cmb_repo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cmb_repo.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmb_repo.ForeColor = System.Drawing.Color.Black
		Me.Cmb_repo.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(125, Byte), Integer))
		Me.Cmb_repo.FormattingEnabled = True
		Me.Cmb_repo.Location = New System.Drawing.Point(116, 24)
		Me.Cmb_repo.Name = "Cmb_repo"
		Me.Cmb_repo.NeedValue = False
		Me.Cmb_repo.Size = New System.Drawing.Size(323, 29)
		Me.Cmb_repo.TabIndex = 1
		Me.Cmb_repo.UseKeyFocusEnter = False
		Me.Cmb_repo.UseKeyFocusTab = True
		'
		'd_bar
		'
		Me.d_bar.Location = New System.Drawing.Point(11, 222)
		Me.d_bar.Margin = New System.Windows.Forms.Padding(4)
		Me.d_bar.Name = "d_bar"
		Me.d_bar.Size = New System.Drawing.Size(566, 18)
		Me.d_bar.TabIndex = 52
		'
		'd_keika
		'
		Me.d_keika.BackColor = System.Drawing.Color.Transparent
		Me.d_keika.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.d_keika.Cursor = System.Windows.Forms.Cursors.Default
		Me.d_keika.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.d_keika.ForeColor = System.Drawing.SystemColors.ControlText
		Me.d_keika.Location = New System.Drawing.Point(11, 187)
		Me.d_keika.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.d_keika.Name = "d_keika"
		Me.d_keika.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.d_keika.Size = New System.Drawing.Size(566, 31)
		Me.d_keika.TabIndex = 51
		'
		'投票状況
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 19.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(586, 354)
		Me.Controls.Add(Me.d_bar)
		Me.Controls.Add(Me.d_keika)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me._Command2_1)
		Me.Controls.Add(Me._Command2_0)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "投票状況"
		Me.Text = "投票状況"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
