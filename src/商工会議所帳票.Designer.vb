<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 商工会議所帳票
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _SSCommand1_0 As ControlBasisButton
	Public WithEvents _SSCommand1_1 As ControlBasisButton
	Public WithEvents _SSCommand1_2 As ControlBasisButton
	Public WithEvents d_keika As AxThreed.AxSSPanel
	Public WithEvents d_bar As System.Windows.Forms.ProgressBar
	Public WithEvents SSPanel3 As AxThreed.AxSSPanel
	Public WithEvents SSPanel2 As AxThreed.AxSSPanel
	Public WithEvents Image1 As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
	Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents SSCommand1 As AxSSCommandArray
	Public WithEvents d_tok As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents i_tok As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'------------------------------------------------------------------
	'機能．Windows フォーム デザイナで必要な宣言
	'備考．このプロシージャはデザイナで使用されます．
	'------------------------------------------------------------------
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(商工会議所帳票))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.SSPanel2 = New AxThreed.AxSSPanel
		Me.SSPanel3 = New AxThreed.AxSSPanel
		Me._i_tok_1 = New System.Windows.Forms.TextBox
		Me._Label3_1 = New System.Windows.Forms.Label
		Me._i_tok_2 = New System.Windows.Forms.TextBox
		Me._d_tok_1 = New System.Windows.Forms.Label
		Me._d_tok_2 = New System.Windows.Forms.Label
		Me._Label2_0 = New System.Windows.Forms.Label
		Me._Image1_1 = New System.Windows.Forms.PictureBox
		Me._SSCommand1_0 = New ControlBasisButton
		Me._SSCommand1_1 = New ControlBasisButton
		Me._SSCommand1_2 = New ControlBasisButton
		Me.d_keika = New AxThreed.AxSSPanel
		Me.d_bar = New System.Windows.Forms.ProgressBar
		Me.Image1 = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
		Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.SSCommand1 = New AxSSCommandArray(Me.components)
		Me.d_tok = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.i_tok = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Cmb_repo = New System.Windows.Forms.ComboBox
		Me._Image1_0 = New System.Windows.Forms.PictureBox
		Me._Label3_0 = New System.Windows.Forms.Label
		CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SSPanel2.SuspendLayout()
		CType(Me.SSPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SSPanel3.SuspendLayout()
		CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._SSCommand1_0, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._SSCommand1_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._SSCommand1_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.d_keika, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SSCommand1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.d_tok, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.i_tok, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._Image1_0, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'SSPanel2
		'
		Me.SSPanel2.Controls.Add(Me.SSPanel3)
		Me.SSPanel2.Location = New System.Drawing.Point(0, 0)
		Me.SSPanel2.Name = "SSPanel2"
		Me.SSPanel2.OcxState = CType(resources.GetObject("SSPanel2.OcxState"), System.Windows.Forms.AxHost.State)
		Me.SSPanel2.Size = New System.Drawing.Size(513, 299)
		Me.SSPanel2.TabIndex = 6
		'
		'SSPanel3
		'
		Me.SSPanel3.Controls.Add(Me._SSCommand1_2)
		Me.SSPanel3.Controls.Add(Me._i_tok_1)
		Me.SSPanel3.Controls.Add(Me._Label3_1)
		Me.SSPanel3.Controls.Add(Me._i_tok_2)
		Me.SSPanel3.Controls.Add(Me._d_tok_1)
		Me.SSPanel3.Controls.Add(Me._d_tok_2)
		Me.SSPanel3.Controls.Add(Me._Label2_0)
		Me.SSPanel3.Controls.Add(Me._Image1_1)
		Me.SSPanel3.Controls.Add(Me._SSCommand1_0)
		Me.SSPanel3.Controls.Add(Me._SSCommand1_1)
		Me.SSPanel3.Controls.Add(Me.d_keika)
		Me.SSPanel3.Controls.Add(Me.d_bar)
		Me.SSPanel3.Location = New System.Drawing.Point(5, 5)
		Me.SSPanel3.Name = "SSPanel3"
		Me.SSPanel3.OcxState = CType(resources.GetObject("SSPanel3.OcxState"), System.Windows.Forms.AxHost.State)
		Me.SSPanel3.Size = New System.Drawing.Size(503, 289)
		Me.SSPanel3.TabIndex = 7
		'
		'_i_tok_1
		'
		Me._i_tok_1.AcceptsReturn = True
		Me._i_tok_1.BackColor = System.Drawing.SystemColors.Window
		Me._i_tok_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._i_tok_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._i_tok_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._i_tok_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._i_tok_1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._i_tok_1.Location = New System.Drawing.Point(32, 42)
		Me._i_tok_1.MaxLength = 9
		Me._i_tok_1.Name = "_i_tok_1"
		Me._i_tok_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._i_tok_1.Size = New System.Drawing.Size(65, 23)
		Me._i_tok_1.TabIndex = 16
		Me._i_tok_1.Text = "000"
		Me._i_tok_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_Label3_1
		'
		Me._Label3_1.BackColor = System.Drawing.Color.Transparent
		Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_1.Location = New System.Drawing.Point(48, 14)
		Me._Label3_1.Name = "_Label3_1"
		Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_1.Size = New System.Drawing.Size(49, 17)
		Me._Label3_1.TabIndex = 21
		Me._Label3_1.Text = "対象所"
		'
		'_i_tok_2
		'
		Me._i_tok_2.AcceptsReturn = True
		Me._i_tok_2.BackColor = System.Drawing.SystemColors.Window
		Me._i_tok_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._i_tok_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._i_tok_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._i_tok_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._i_tok_2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me._i_tok_2.Location = New System.Drawing.Point(272, 42)
		Me._i_tok_2.MaxLength = 9
		Me._i_tok_2.Name = "_i_tok_2"
		Me._i_tok_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._i_tok_2.Size = New System.Drawing.Size(65, 23)
		Me._i_tok_2.TabIndex = 17
		Me._i_tok_2.Text = "000"
		Me._i_tok_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_d_tok_1
		'
		Me._d_tok_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._d_tok_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._d_tok_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._d_tok_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._d_tok_1.ForeColor = System.Drawing.SystemColors.Highlight
		Me._d_tok_1.Location = New System.Drawing.Point(96, 42)
		Me._d_tok_1.Name = "_d_tok_1"
		Me._d_tok_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._d_tok_1.Size = New System.Drawing.Size(129, 25)
		Me._d_tok_1.TabIndex = 19
		Me._d_tok_1.Text = "第００投票区"
		Me._d_tok_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_d_tok_2
		'
		Me._d_tok_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._d_tok_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._d_tok_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._d_tok_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._d_tok_2.ForeColor = System.Drawing.SystemColors.Highlight
		Me._d_tok_2.Location = New System.Drawing.Point(336, 42)
		Me._d_tok_2.Name = "_d_tok_2"
		Me._d_tok_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._d_tok_2.Size = New System.Drawing.Size(129, 25)
		Me._d_tok_2.TabIndex = 20
		Me._d_tok_2.Text = "第００投票区"
		Me._d_tok_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Label2_0
		'
		Me._Label2_0.BackColor = System.Drawing.Color.Transparent
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_0.Location = New System.Drawing.Point(237, 42)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(24, 25)
		Me._Label2_0.TabIndex = 18
		Me._Label2_0.Text = "～"
		Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Image1_1
		'
		Me._Image1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Image1_1.Image = CType(resources.GetObject("_Image1_1.Image"), System.Drawing.Image)
		Me._Image1_1.Location = New System.Drawing.Point(8, 10)
		Me._Image1_1.Name = "_Image1_1"
		Me._Image1_1.Size = New System.Drawing.Size(32, 32)
		Me._Image1_1.TabIndex = 22
		Me._Image1_1.TabStop = False
		'
		'_SSCommand1_0
		'
		Me._SSCommand1_0.Location = New System.Drawing.Point(288, 216)
		Me._SSCommand1_0.Name = "_SSCommand1_0"
		Me._SSCommand1_0.Size = New System.Drawing.Size(65, 65)
		Me._SSCommand1_0.TabIndex = 3
		Me._SSCommand1_0.Visible = False
		'
		'_SSCommand1_1
		'
		Me._SSCommand1_1.Location = New System.Drawing.Point(360, 216)
		Me._SSCommand1_1.Name = "_SSCommand1_1"
		Me._SSCommand1_1.Size = New System.Drawing.Size(65, 65)
		Me._SSCommand1_1.TabIndex = 4
		'
		'_SSCommand1_2
		'
		Me._SSCommand1_2.Location = New System.Drawing.Point(432, 216)
		Me._SSCommand1_2.Name = "_SSCommand1_2"
		Me._SSCommand1_2.Size = New System.Drawing.Size(65, 65)
		Me._SSCommand1_2.TabIndex = 5
		'
		'd_keika
		'
		Me.d_keika.Location = New System.Drawing.Point(2, 160)
		Me.d_keika.Name = "d_keika"
		Me.d_keika.OcxState = CType(resources.GetObject("d_keika.OcxState"), System.Windows.Forms.AxHost.State)
		Me.d_keika.Size = New System.Drawing.Size(499, 20)
		Me.d_keika.TabIndex = 12
		'
		'd_bar
		'
		Me.d_bar.Location = New System.Drawing.Point(2, 184)
		Me.d_bar.Name = "d_bar"
		Me.d_bar.Size = New System.Drawing.Size(499, 25)
		Me.d_bar.TabIndex = 13
		'
		'Image1
		'
		'
		'Label2
		'
		'
		'Label3
		'
		'
		'SSCommand1
		'
		'
		'd_tok
		'
		'
		'i_tok
		'
		'
		'Cmb_repo
		'
		Me.Cmb_repo.BackColor = System.Drawing.SystemColors.Window
		Me.Cmb_repo.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmb_repo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cmb_repo.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmb_repo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Cmb_repo.Location = New System.Drawing.Point(92, 117)
		Me.Cmb_repo.Name = "Cmb_repo"
		Me.Cmb_repo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmb_repo.Size = New System.Drawing.Size(281, 27)
		Me.Cmb_repo.TabIndex = 15
		'
		'_Image1_0
		'
		Me._Image1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Image1_0.Image = CType(resources.GetObject("_Image1_0.Image"), System.Drawing.Image)
		Me._Image1_0.Location = New System.Drawing.Point(12, 85)
		Me._Image1_0.Name = "_Image1_0"
		Me._Image1_0.Size = New System.Drawing.Size(32, 32)
		Me._Image1_0.TabIndex = 17
		Me._Image1_0.TabStop = False
		'
		'_Label3_0
		'
		Me._Label3_0.BackColor = System.Drawing.Color.Transparent
		Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_0.Location = New System.Drawing.Point(52, 89)
		Me._Label3_0.Name = "_Label3_0"
		Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_0.Size = New System.Drawing.Size(65, 17)
		Me._Label3_0.TabIndex = 16
		Me._Label3_0.Text = "帳票種別"
		'
		'商工会議所帳票
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 19.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(515, 300)
		Me.ControlBox = True
		Me.Controls.Add(Me.Cmb_repo)
		Me.Controls.Add(Me._Image1_0)
		Me.Controls.Add(Me._Label3_0)
		Me.Controls.Add(Me.SSPanel2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = False
		Me.Location = New System.Drawing.Point(265, 173)
		Me.MinimizeBox = False
		Me.Name = "商工会議所帳票"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "サンプル団体　仕様"
		CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SSPanel2.ResumeLayout(False)
		CType(Me.SSPanel3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SSPanel3.ResumeLayout(False)
		Me.SSPanel3.PerformLayout()
		CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._SSCommand1_0, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._SSCommand1_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._SSCommand1_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.d_keika, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SSCommand1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.d_tok, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.i_tok, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._Image1_0, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents _i_tok_1 As System.Windows.Forms.TextBox
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents _i_tok_2 As System.Windows.Forms.TextBox
	Public WithEvents _d_tok_1 As System.Windows.Forms.Label
	Public WithEvents _d_tok_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents _Image1_1 As System.Windows.Forms.PictureBox
	Public WithEvents Cmb_repo As System.Windows.Forms.ComboBox
	Public WithEvents _Image1_0 As System.Windows.Forms.PictureBox
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Friend WithEvents _Command2_1 As ControlBasisButton
	Friend WithEvents _Command2_0 As ControlBasisButton
	Friend WithEvents _Command2_2 As ControlBasisButton
#End Region 
End Class
