Partial Class _06_異動者一覧
    Inherits ValroVio.帳票_Basis

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_06_異動者一覧))
        Me._Image2_0 = New System.Windows.Forms.PictureBox()
        Me._Command2_2 = New ValroVio.ControlBasisButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._i_day_1 = New ValroVio.ControlBasisTextboxDate()
        Me._i_day_0 = New ValroVio.ControlBasisTextboxDate()
        Me._opt_day_2 = New System.Windows.Forms.RadioButton()
        Me._opt_day_1 = New System.Windows.Forms.RadioButton()
        Me._opt_day_0 = New System.Windows.Forms.RadioButton()
        Me._Image1_1 = New System.Windows.Forms.PictureBox()
        Me._Label1_1 = New System.Windows.Forms.Label()
        Me.SSTab2 = New System.Windows.Forms.TabControl()
        Me._SSTab2_TabPage0 = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me._d_tok_0 = New System.Windows.Forms.Label()
        Me._d_tok_1 = New System.Windows.Forms.Label()
        Me._Label6_1 = New System.Windows.Forms.Label()
        Me._Label6_0 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._i_tok_1 = New ValroVio.ControlBasisTextbox()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me._i_tok_0 = New ValroVio.ControlBasisTextbox()
        Me._SSTab2_TabPage1 = New System.Windows.Forms.TabPage()
        Me._CmbKu_1 = New ValroVio.ControlBasisCombobox()
        Me._CmbKu_0 = New ValroVio.ControlBasisCombobox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Image6 = New System.Windows.Forms.PictureBox()
        Me.Image5 = New System.Windows.Forms.PictureBox()
        Me._chkTaisho_10 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_9 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_1 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_11 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_6 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_0 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_2 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_3 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_4 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_5 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_7 = New System.Windows.Forms.CheckBox()
        Me._chkTaisho_8 = New System.Windows.Forms.CheckBox()
        Me._Label3_1 = New System.Windows.Forms.Label()
        Me._chk_opt_2 = New System.Windows.Forms.CheckBox()
        Me._chk_opt_3 = New System.Windows.Forms.CheckBox()
        Me._chk_opt_1 = New System.Windows.Forms.CheckBox()
        Me._chk_opt_0 = New System.Windows.Forms.CheckBox()
        Me._Label3_0 = New System.Windows.Forms.Label()
        Me._optSort_1 = New System.Windows.Forms.RadioButton()
        Me._optSort_0 = New System.Windows.Forms.RadioButton()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.job_msg = New System.Windows.Forms.Label()
        Me._Image2_1 = New System.Windows.Forms.PictureBox()
        Me.Bx_basyo = New ValroVio.ControlBasisCombobox()
        Me._Frame3_1 = New System.Windows.Forms.GroupBox()
        Me.chk_Yuko = New System.Windows.Forms.CheckBox()
        Me.chk22 = New System.Windows.Forms.CheckBox()
        Me.chk21 = New System.Windows.Forms.CheckBox()
        Me.chk20 = New System.Windows.Forms.CheckBox()
        Me.chk19 = New System.Windows.Forms.CheckBox()
        Me.Image4 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me._Frame3_0 = New System.Windows.Forms.GroupBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Bx_senkyo = New ValroVio.ControlBasisCombobox()
        Me.cdlgSaveSave = New System.Windows.Forms.SaveFileDialog()
        Me.chk_ido = New System.Windows.Forms.CheckBox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.j_bar = New System.Windows.Forms.ProgressBar()
        Me.Command1 = New ValroVio.ControlBasisButton()
        Me._Command2_1 = New ValroVio.ControlBasisButton()
        Me._Command2_0 = New ValroVio.ControlBasisButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chk_jType_1 = New System.Windows.Forms.CheckBox()
        Me.chk_jType_0 = New System.Windows.Forms.CheckBox()
        Me._chk_opt_4 = New System.Windows.Forms.CheckBox()
        CType(Me._Image2_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab2.SuspendLayout()
        Me._SSTab2_TabPage0.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab2_TabPage1.SuspendLayout()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._Image2_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame3_1.SuspendLayout()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._Frame3_0.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        '_Image2_0
        '
        Me._Image2_0.Image = CType(resources.GetObject("_Image2_0.Image"), System.Drawing.Image)
        Me._Image2_0.Location = New System.Drawing.Point(0, 0)
        Me._Image2_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Image2_0.Name = "_Image2_0"
        Me._Image2_0.Size = New System.Drawing.Size(43, 40)
        Me._Image2_0.TabIndex = 45
        Me._Image2_0.TabStop = False
        '
        '_Command2_2
        '
        Me._Command2_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me._Command2_2.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me._Command2_2.BackFocusImage = Nothing
        Me._Command2_2.DisenabledImage = Nothing
        Me._Command2_2.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command2_2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Command2_2.ForeColor = System.Drawing.Color.White
        Me._Command2_2.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me._Command2_2.Image = CType(resources.GetObject("_Command2_2.Image"), System.Drawing.Image)
        Me._Command2_2.IsInvertView = False
        Me._Command2_2.Location = New System.Drawing.Point(292, 378)
        Me._Command2_2.Margin = New System.Windows.Forms.Padding(4)
        Me._Command2_2.Name = "_Command2_2"
        Me._Command2_2.PaintFocusFrame = True
        Me._Command2_2.Size = New System.Drawing.Size(92, 90)
        Me._Command2_2.TabIndex = 52
        Me._Command2_2.Text = "CSV集計"
        Me._Command2_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Command2_2.UseKeyFocusArrow = False
        Me._Command2_2.UseKeyFocusEnter = False
        Me._Command2_2.UseKeyFocusTab = True
        Me._Command2_2.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Frame2.Controls.Add(Me._i_day_1)
        Me.Frame2.Controls.Add(Me._i_day_0)
        Me.Frame2.Controls.Add(Me._opt_day_2)
        Me.Frame2.Controls.Add(Me._opt_day_1)
        Me.Frame2.Controls.Add(Me._opt_day_0)
        Me.Frame2.Controls.Add(Me._Image1_1)
        Me.Frame2.Controls.Add(Me._Label1_1)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(10, 5)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(642, 81)
        Me.Frame2.TabIndex = 15
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "異動日(修正日）"
        '
        '_i_day_1
        '
        Me._i_day_1.BackColor = System.Drawing.Color.White
        Me._i_day_1.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(240, Byte), Integer))
        Me._i_day_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._i_day_1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me._i_day_1.FocusAllSelect = False
        Me._i_day_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._i_day_1.ForeColor = System.Drawing.Color.Black
        Me._i_day_1.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._i_day_1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._i_day_1.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
        Me._i_day_1.Location = New System.Drawing.Point(310, 35)
        Me._i_day_1.Margin = New System.Windows.Forms.Padding(4)
        Me._i_day_1.MaxLength = 9
        Me._i_day_1.Name = "_i_day_1"
        Me._i_day_1.NeedValue = False
        Me._i_day_1.PermitChars = ""
        Me._i_day_1.Size = New System.Drawing.Size(200, 28)
        Me._i_day_1.TabIndex = 18
        Me._i_day_1.UseKeyFocusEnter = False
        Me._i_day_1.UseKeyFocusTab = True
        Me._i_day_1.UseReadOnlyColor = True
        '
        '_i_day_0
        '
        Me._i_day_0.BackColor = System.Drawing.Color.White
        Me._i_day_0.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(240, Byte), Integer))
        Me._i_day_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._i_day_0.Cursor = System.Windows.Forms.Cursors.Arrow
        Me._i_day_0.FocusAllSelect = False
        Me._i_day_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._i_day_0.ForeColor = System.Drawing.Color.Black
        Me._i_day_0.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(125, Byte), Integer))
        Me._i_day_0.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._i_day_0.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
        Me._i_day_0.Location = New System.Drawing.Point(71, 35)
        Me._i_day_0.Margin = New System.Windows.Forms.Padding(4)
        Me._i_day_0.MaxLength = 9
        Me._i_day_0.Name = "_i_day_0"
        Me._i_day_0.NeedValue = False
        Me._i_day_0.PermitChars = ""
        Me._i_day_0.Size = New System.Drawing.Size(200, 28)
        Me._i_day_0.TabIndex = 16
        Me._i_day_0.UseKeyFocusEnter = False
        Me._i_day_0.UseKeyFocusTab = True
        Me._i_day_0.UseReadOnlyColor = True
        '
        '_opt_day_2
        '
        Me._opt_day_2.BackColor = System.Drawing.Color.WhiteSmoke
        Me._opt_day_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._opt_day_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._opt_day_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opt_day_2.Location = New System.Drawing.Point(525, 55)
        Me._opt_day_2.Margin = New System.Windows.Forms.Padding(4)
        Me._opt_day_2.Name = "_opt_day_2"
        Me._opt_day_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opt_day_2.Size = New System.Drawing.Size(107, 20)
        Me._opt_day_2.TabIndex = 21
        Me._opt_day_2.TabStop = True
        Me._opt_day_2.Text = "日付指定無し"
        Me._opt_day_2.UseVisualStyleBackColor = False
        '
        '_opt_day_1
        '
        Me._opt_day_1.BackColor = System.Drawing.Color.WhiteSmoke
        Me._opt_day_1.Checked = True
        Me._opt_day_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._opt_day_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._opt_day_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opt_day_1.Location = New System.Drawing.Point(525, 35)
        Me._opt_day_1.Margin = New System.Windows.Forms.Padding(4)
        Me._opt_day_1.Name = "_opt_day_1"
        Me._opt_day_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opt_day_1.Size = New System.Drawing.Size(107, 20)
        Me._opt_day_1.TabIndex = 20
        Me._opt_day_1.TabStop = True
        Me._opt_day_1.Text = "修正日"
        Me._opt_day_1.UseVisualStyleBackColor = False
        '
        '_opt_day_0
        '
        Me._opt_day_0.BackColor = System.Drawing.Color.WhiteSmoke
        Me._opt_day_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._opt_day_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._opt_day_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._opt_day_0.Location = New System.Drawing.Point(525, 15)
        Me._opt_day_0.Margin = New System.Windows.Forms.Padding(4)
        Me._opt_day_0.Name = "_opt_day_0"
        Me._opt_day_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._opt_day_0.Size = New System.Drawing.Size(107, 20)
        Me._opt_day_0.TabIndex = 19
        Me._opt_day_0.TabStop = True
        Me._opt_day_0.Text = "異動日"
        Me._opt_day_0.UseVisualStyleBackColor = False
        '
        '_Image1_1
        '
        Me._Image1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_1.Image = CType(resources.GetObject("_Image1_1.Image"), System.Drawing.Image)
        Me._Image1_1.Location = New System.Drawing.Point(11, 25)
        Me._Image1_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Image1_1.Name = "_Image1_1"
        Me._Image1_1.Size = New System.Drawing.Size(43, 40)
        Me._Image1_1.TabIndex = 30
        Me._Image1_1.TabStop = False
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.WhiteSmoke
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_1.Location = New System.Drawing.Point(279, 45)
        Me._Label1_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(27, 21)
        Me._Label1_1.TabIndex = 17
        Me._Label1_1.Text = "～"
        '
        'SSTab2
        '
        Me.SSTab2.Controls.Add(Me._SSTab2_TabPage0)
        Me.SSTab2.Controls.Add(Me._SSTab2_TabPage1)
        Me.SSTab2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SSTab2.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab2.Location = New System.Drawing.Point(620, 88)
        Me.SSTab2.Margin = New System.Windows.Forms.Padding(4)
        Me.SSTab2.Name = "SSTab2"
        Me.SSTab2.SelectedIndex = 0
        Me.SSTab2.Size = New System.Drawing.Size(641, 101)
        Me.SSTab2.TabIndex = 2
        Me.SSTab2.Visible = False
        '
        '_SSTab2_TabPage0
        '
        Me._SSTab2_TabPage0.Controls.Add(Me.PictureBox1)
        Me._SSTab2_TabPage0.Controls.Add(Me._d_tok_0)
        Me._SSTab2_TabPage0.Controls.Add(Me._d_tok_1)
        Me._SSTab2_TabPage0.Controls.Add(Me._Label6_1)
        Me._SSTab2_TabPage0.Controls.Add(Me._Label6_0)
        Me._SSTab2_TabPage0.Controls.Add(Me.Label8)
        Me._SSTab2_TabPage0.Controls.Add(Me._i_tok_1)
        Me._SSTab2_TabPage0.Controls.Add(Me._Label1_0)
        Me._SSTab2_TabPage0.Controls.Add(Me._i_tok_0)
        Me._SSTab2_TabPage0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._SSTab2_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab2_TabPage0.Margin = New System.Windows.Forms.Padding(4)
        Me._SSTab2_TabPage0.Name = "_SSTab2_TabPage0"
        Me._SSTab2_TabPage0.Size = New System.Drawing.Size(633, 75)
        Me._SSTab2_TabPage0.TabIndex = 0
        Me._SSTab2_TabPage0.Text = "投票区"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(21, 19)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(43, 39)
        Me.PictureBox1.TabIndex = 40
        Me.PictureBox1.TabStop = False
        '
        '_d_tok_0
        '
        Me._d_tok_0.BackColor = System.Drawing.Color.White
        Me._d_tok_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._d_tok_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._d_tok_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._d_tok_0.Location = New System.Drawing.Point(271, 30)
        Me._d_tok_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._d_tok_0.Name = "_d_tok_0"
        Me._d_tok_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._d_tok_0.Size = New System.Drawing.Size(150, 21)
        Me._d_tok_0.TabIndex = 6
        '
        '_d_tok_1
        '
        Me._d_tok_1.BackColor = System.Drawing.Color.White
        Me._d_tok_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._d_tok_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._d_tok_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._d_tok_1.Location = New System.Drawing.Point(463, 30)
        Me._d_tok_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._d_tok_1.Name = "_d_tok_1"
        Me._d_tok_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._d_tok_1.Size = New System.Drawing.Size(150, 21)
        Me._d_tok_1.TabIndex = 10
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
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(432, 31)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(33, 16)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "～"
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
        Me._i_tok_1.Location = New System.Drawing.Point(181, 26)
        Me._i_tok_1.Margin = New System.Windows.Forms.Padding(4)
        Me._i_tok_1.MaxLength = 4
        Me._i_tok_1.Name = "_i_tok_1"
        Me._i_tok_1.NeedValue = False
        Me._i_tok_1.PermitChars = ""
        Me._i_tok_1.Size = New System.Drawing.Size(65, 26)
        Me._i_tok_1.TabIndex = 5
        Me._i_tok_1.Tag = "num"
        Me._i_tok_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._i_tok_1.UseKeyFocusEnter = False
        Me._i_tok_1.UseKeyFocusTab = True
        Me._i_tok_1.UseReadOnlyColor = True
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label1_0.Location = New System.Drawing.Point(149, 31)
        Me._Label1_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(33, 16)
        Me._Label1_0.TabIndex = 4
        Me._Label1_0.Text = "～"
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
        Me._i_tok_0.Location = New System.Drawing.Point(75, 26)
        Me._i_tok_0.Margin = New System.Windows.Forms.Padding(4)
        Me._i_tok_0.MaxLength = 4
        Me._i_tok_0.Name = "_i_tok_0"
        Me._i_tok_0.NeedValue = False
        Me._i_tok_0.PermitChars = ""
        Me._i_tok_0.Size = New System.Drawing.Size(65, 26)
        Me._i_tok_0.TabIndex = 3
        Me._i_tok_0.Tag = "num"
        Me._i_tok_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._i_tok_0.UseKeyFocusEnter = False
        Me._i_tok_0.UseKeyFocusTab = True
        Me._i_tok_0.UseReadOnlyColor = True
        '
        '_SSTab2_TabPage1
        '
        Me._SSTab2_TabPage1.Controls.Add(Me._CmbKu_1)
        Me._SSTab2_TabPage1.Controls.Add(Me._CmbKu_0)
        Me._SSTab2_TabPage1.Controls.Add(Me.Label7)
        Me._SSTab2_TabPage1.Controls.Add(Me.Label5)
        Me._SSTab2_TabPage1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._SSTab2_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab2_TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me._SSTab2_TabPage1.Name = "_SSTab2_TabPage1"
        Me._SSTab2_TabPage1.Size = New System.Drawing.Size(633, 75)
        Me._SSTab2_TabPage1.TabIndex = 1
        Me._SSTab2_TabPage1.Text = "選挙区・開票区"
        '
        '_CmbKu_1
        '
        Me._CmbKu_1.BackColor = System.Drawing.SystemColors.Window
        Me._CmbKu_1.BackFocusColor = System.Drawing.Color.Empty
        Me._CmbKu_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._CmbKu_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CmbKu_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._CmbKu_1.ForeFocusColor = System.Drawing.Color.Empty
        Me._CmbKu_1.FormattingEnabled = True
        Me._CmbKu_1.Location = New System.Drawing.Point(371, 31)
        Me._CmbKu_1.Margin = New System.Windows.Forms.Padding(4)
        Me._CmbKu_1.Name = "_CmbKu_1"
        Me._CmbKu_1.NeedValue = False
        Me._CmbKu_1.Size = New System.Drawing.Size(245, 24)
        Me._CmbKu_1.TabIndex = 14
        Me._CmbKu_1.UseKeyFocusEnter = False
        Me._CmbKu_1.UseKeyFocusTab = True
        '
        '_CmbKu_0
        '
        Me._CmbKu_0.BackColor = System.Drawing.SystemColors.Window
        Me._CmbKu_0.BackFocusColor = System.Drawing.Color.Empty
        Me._CmbKu_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._CmbKu_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CmbKu_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._CmbKu_0.ForeFocusColor = System.Drawing.Color.Empty
        Me._CmbKu_0.FormattingEnabled = True
        Me._CmbKu_0.Location = New System.Drawing.Point(67, 31)
        Me._CmbKu_0.Margin = New System.Windows.Forms.Padding(4)
        Me._CmbKu_0.Name = "_CmbKu_0"
        Me._CmbKu_0.NeedValue = False
        Me._CmbKu_0.Size = New System.Drawing.Size(245, 24)
        Me._CmbKu_0.TabIndex = 12
        Me._CmbKu_0.UseKeyFocusEnter = False
        Me._CmbKu_0.UseKeyFocusTab = True
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(321, 6)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(119, 21)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "【 開票区 】"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(21, 6)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(119, 21)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "【 選挙区 】"
        '
        'Image6
        '
        Me.Image6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image6.Image = CType(resources.GetObject("Image6.Image"), System.Drawing.Image)
        Me.Image6.Location = New System.Drawing.Point(395, 716)
        Me.Image6.Margin = New System.Windows.Forms.Padding(4)
        Me.Image6.Name = "Image6"
        Me.Image6.Size = New System.Drawing.Size(43, 40)
        Me.Image6.TabIndex = 68
        Me.Image6.TabStop = False
        '
        'Image5
        '
        Me.Image5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image5.Image = CType(resources.GetObject("Image5.Image"), System.Drawing.Image)
        Me.Image5.Location = New System.Drawing.Point(341, 716)
        Me.Image5.Margin = New System.Windows.Forms.Padding(4)
        Me.Image5.Name = "Image5"
        Me.Image5.Size = New System.Drawing.Size(43, 40)
        Me.Image5.TabIndex = 69
        Me.Image5.TabStop = False
        '
        '_chkTaisho_10
        '
        Me._chkTaisho_10.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_10.Checked = True
        Me._chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_10.Location = New System.Drawing.Point(16, 170)
        Me._chkTaisho_10.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_10.Name = "_chkTaisho_10"
        Me._chkTaisho_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_10.Size = New System.Drawing.Size(129, 25)
        Me._chkTaisho_10.TabIndex = 29
        Me._chkTaisho_10.Text = "転出取消"
        Me._chkTaisho_10.UseVisualStyleBackColor = False
        '
        '_chkTaisho_9
        '
        Me._chkTaisho_9.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_9.Checked = True
        Me._chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_9.Location = New System.Drawing.Point(165, 145)
        Me._chkTaisho_9.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_9.Name = "_chkTaisho_9"
        Me._chkTaisho_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_9.Size = New System.Drawing.Size(108, 21)
        Me._chkTaisho_9.TabIndex = 34
        Me._chkTaisho_9.Text = "国外転出"
        Me._chkTaisho_9.UseVisualStyleBackColor = False
        '
        '_chkTaisho_1
        '
        Me._chkTaisho_1.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_1.Checked = True
        Me._chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_1.Location = New System.Drawing.Point(165, 45)
        Me._chkTaisho_1.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_1.Name = "_chkTaisho_1"
        Me._chkTaisho_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_1.Size = New System.Drawing.Size(119, 21)
        Me._chkTaisho_1.TabIndex = 30
        Me._chkTaisho_1.Text = "死  亡"
        Me._chkTaisho_1.UseVisualStyleBackColor = False
        '
        '_chkTaisho_11
        '
        Me._chkTaisho_11.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_11.Checked = True
        Me._chkTaisho_11.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._chkTaisho_11.Location = New System.Drawing.Point(165, 170)
        Me._chkTaisho_11.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_11.Name = "_chkTaisho_11"
        Me._chkTaisho_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_11.Size = New System.Drawing.Size(108, 21)
        Me._chkTaisho_11.TabIndex = 35
        Me._chkTaisho_11.Text = "属性変更"
        Me._chkTaisho_11.UseVisualStyleBackColor = False
        Me._chkTaisho_11.Visible = False
        '
        '_chkTaisho_6
        '
        Me._chkTaisho_6.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_6.Checked = True
        Me._chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_6.Location = New System.Drawing.Point(16, 120)
        Me._chkTaisho_6.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_6.Name = "_chkTaisho_6"
        Me._chkTaisho_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_6.Size = New System.Drawing.Size(129, 21)
        Me._chkTaisho_6.TabIndex = 27
        Me._chkTaisho_6.Text = "補正登録"
        Me._chkTaisho_6.UseVisualStyleBackColor = False
        '
        '_chkTaisho_0
        '
        Me._chkTaisho_0.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_0.Checked = True
        Me._chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_0.Location = New System.Drawing.Point(16, 45)
        Me._chkTaisho_0.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_0.Name = "_chkTaisho_0"
        Me._chkTaisho_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_0.Size = New System.Drawing.Size(129, 21)
        Me._chkTaisho_0.TabIndex = 24
        Me._chkTaisho_0.Text = "11  条"
        Me._chkTaisho_0.UseVisualStyleBackColor = False
        '
        '_chkTaisho_2
        '
        Me._chkTaisho_2.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_2.Checked = True
        Me._chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_2.Location = New System.Drawing.Point(16, 70)
        Me._chkTaisho_2.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_2.Name = "_chkTaisho_2"
        Me._chkTaisho_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_2.Size = New System.Drawing.Size(124, 21)
        Me._chkTaisho_2.TabIndex = 25
        Me._chkTaisho_2.Text = "誤  載"
        Me._chkTaisho_2.UseVisualStyleBackColor = False
        '
        '_chkTaisho_3
        '
        Me._chkTaisho_3.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_3.Checked = True
        Me._chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_3.Location = New System.Drawing.Point(165, 70)
        Me._chkTaisho_3.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_3.Name = "_chkTaisho_3"
        Me._chkTaisho_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_3.Size = New System.Drawing.Size(119, 21)
        Me._chkTaisho_3.TabIndex = 31
        Me._chkTaisho_3.Text = "県外転出"
        Me._chkTaisho_3.UseVisualStyleBackColor = False
        '
        '_chkTaisho_4
        '
        Me._chkTaisho_4.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_4.Checked = True
        Me._chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_4.Location = New System.Drawing.Point(16, 95)
        Me._chkTaisho_4.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_4.Name = "_chkTaisho_4"
        Me._chkTaisho_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_4.Size = New System.Drawing.Size(129, 21)
        Me._chkTaisho_4.TabIndex = 26
        Me._chkTaisho_4.Text = "県内転出"
        Me._chkTaisho_4.UseVisualStyleBackColor = False
        '
        '_chkTaisho_5
        '
        Me._chkTaisho_5.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_5.Checked = True
        Me._chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_5.Location = New System.Drawing.Point(165, 95)
        Me._chkTaisho_5.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_5.Name = "_chkTaisho_5"
        Me._chkTaisho_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_5.Size = New System.Drawing.Size(119, 21)
        Me._chkTaisho_5.TabIndex = 32
        Me._chkTaisho_5.Text = "新住所地"
        Me._chkTaisho_5.UseVisualStyleBackColor = False
        '
        '_chkTaisho_7
        '
        Me._chkTaisho_7.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_7.Checked = True
        Me._chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_7.Location = New System.Drawing.Point(165, 120)
        Me._chkTaisho_7.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_7.Name = "_chkTaisho_7"
        Me._chkTaisho_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_7.Size = New System.Drawing.Size(119, 21)
        Me._chkTaisho_7.TabIndex = 33
        Me._chkTaisho_7.Text = "職権消除"
        Me._chkTaisho_7.UseVisualStyleBackColor = False
        '
        '_chkTaisho_8
        '
        Me._chkTaisho_8.BackColor = System.Drawing.Color.WhiteSmoke
        Me._chkTaisho_8.Checked = True
        Me._chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Checked
        Me._chkTaisho_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._chkTaisho_8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me._chkTaisho_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chkTaisho_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._chkTaisho_8.Location = New System.Drawing.Point(16, 145)
        Me._chkTaisho_8.Margin = New System.Windows.Forms.Padding(4)
        Me._chkTaisho_8.Name = "_chkTaisho_8"
        Me._chkTaisho_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chkTaisho_8.Size = New System.Drawing.Size(129, 21)
        Me._chkTaisho_8.TabIndex = 28
        Me._chkTaisho_8.Text = "４か月抹消"
        Me._chkTaisho_8.UseVisualStyleBackColor = False
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.Color.Transparent
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(58, 373)
        Me._Label3_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(225, 21)
        Me._Label3_1.TabIndex = 46
        Me._Label3_1.Text = "下のチェックボックスは"
        Me._Label3_1.Visible = False
        '
        '_chk_opt_2
        '
        Me._chk_opt_2.BackColor = System.Drawing.Color.Transparent
        Me._chk_opt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._chk_opt_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chk_opt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chk_opt_2.Location = New System.Drawing.Point(90, 463)
        Me._chk_opt_2.Margin = New System.Windows.Forms.Padding(4)
        Me._chk_opt_2.Name = "_chk_opt_2"
        Me._chk_opt_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chk_opt_2.Size = New System.Drawing.Size(209, 21)
        Me._chk_opt_2.TabIndex = 50
        Me._chk_opt_2.Text = "期日前投票者を対象"
        Me._chk_opt_2.UseVisualStyleBackColor = False
        Me._chk_opt_2.Visible = False
        '
        '_chk_opt_3
        '
        Me._chk_opt_3.BackColor = System.Drawing.Color.Transparent
        Me._chk_opt_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._chk_opt_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chk_opt_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chk_opt_3.Location = New System.Drawing.Point(90, 483)
        Me._chk_opt_3.Margin = New System.Windows.Forms.Padding(4)
        Me._chk_opt_3.Name = "_chk_opt_3"
        Me._chk_opt_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chk_opt_3.Size = New System.Drawing.Size(231, 21)
        Me._chk_opt_3.TabIndex = 51
        Me._chk_opt_3.Text = "とにかく投票者を対象"
        Me._chk_opt_3.UseVisualStyleBackColor = False
        Me._chk_opt_3.Visible = False
        '
        '_chk_opt_1
        '
        Me._chk_opt_1.BackColor = System.Drawing.Color.Transparent
        Me._chk_opt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._chk_opt_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chk_opt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chk_opt_1.Location = New System.Drawing.Point(68, 433)
        Me._chk_opt_1.Margin = New System.Windows.Forms.Padding(4)
        Me._chk_opt_1.Name = "_chk_opt_1"
        Me._chk_opt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chk_opt_1.Size = New System.Drawing.Size(209, 21)
        Me._chk_opt_1.TabIndex = 49
        Me._chk_opt_1.Text = "交付後無効者を対象"
        Me._chk_opt_1.UseVisualStyleBackColor = False
        Me._chk_opt_1.Visible = False
        '
        '_chk_opt_0
        '
        Me._chk_opt_0.BackColor = System.Drawing.Color.Transparent
        Me._chk_opt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._chk_opt_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chk_opt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chk_opt_0.Location = New System.Drawing.Point(68, 413)
        Me._chk_opt_0.Margin = New System.Windows.Forms.Padding(4)
        Me._chk_opt_0.Name = "_chk_opt_0"
        Me._chk_opt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chk_opt_0.Size = New System.Drawing.Size(209, 21)
        Me._chk_opt_0.TabIndex = 48
        Me._chk_opt_0.Text = "受理後無効者を対象"
        Me._chk_opt_0.UseVisualStyleBackColor = False
        Me._chk_opt_0.Visible = False
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.Color.Transparent
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(63, 393)
        Me._Label3_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(225, 21)
        Me._Label3_0.TabIndex = 47
        Me._Label3_0.Text = "即時無効処理の場合有効"
        Me._Label3_0.Visible = False
        '
        '_optSort_1
        '
        Me._optSort_1.BackColor = System.Drawing.Color.WhiteSmoke
        Me._optSort_1.Checked = True
        Me._optSort_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optSort_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_1.Location = New System.Drawing.Point(21, 69)
        Me._optSort_1.Margin = New System.Windows.Forms.Padding(4)
        Me._optSort_1.Name = "_optSort_1"
        Me._optSort_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_1.Size = New System.Drawing.Size(108, 21)
        Me._optSort_1.TabIndex = 42
        Me._optSort_1.TabStop = True
        Me._optSort_1.Text = "名簿番号"
        Me._optSort_1.UseVisualStyleBackColor = False
        '
        '_optSort_0
        '
        Me._optSort_0.BackColor = System.Drawing.Color.WhiteSmoke
        Me._optSort_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSort_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optSort_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSort_0.Location = New System.Drawing.Point(21, 42)
        Me._optSort_0.Margin = New System.Windows.Forms.Padding(4)
        Me._optSort_0.Name = "_optSort_0"
        Me._optSort_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSort_0.Size = New System.Drawing.Size(92, 21)
        Me._optSort_0.TabIndex = 41
        Me._optSort_0.Text = "日付順"
        Me._optSort_0.UseVisualStyleBackColor = False
        '
        '_Label2_0
        '
        Me._Label2_0.BackColor = System.Drawing.Color.WhiteSmoke
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_0.ForeColor = System.Drawing.Color.Black
        Me._Label2_0.Location = New System.Drawing.Point(53, 0)
        Me._Label2_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(81, 26)
        Me._Label2_0.TabIndex = 23
        Me._Label2_0.Text = "異動情報"
        '
        '_Label2_1
        '
        Me._Label2_1.BackColor = System.Drawing.Color.WhiteSmoke
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label2_1.ForeColor = System.Drawing.Color.Black
        Me._Label2_1.Location = New System.Drawing.Point(48, 0)
        Me._Label2_1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(65, 26)
        Me._Label2_1.TabIndex = 40
        Me._Label2_1.Text = "印刷順"
        '
        'Image3
        '
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Image = CType(resources.GetObject("Image3.Image"), System.Drawing.Image)
        Me.Image3.Location = New System.Drawing.Point(15, 368)
        Me.Image3.Margin = New System.Windows.Forms.Padding(4)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(43, 40)
        Me.Image3.TabIndex = 70
        Me.Image3.TabStop = False
        Me.Image3.Visible = False
        '
        'job_msg
        '
        Me.job_msg.BackColor = System.Drawing.Color.Transparent
        Me.job_msg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.job_msg.Cursor = System.Windows.Forms.Cursors.Default
        Me.job_msg.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.job_msg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.job_msg.Location = New System.Drawing.Point(10, 308)
        Me.job_msg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.job_msg.Name = "job_msg"
        Me.job_msg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.job_msg.Size = New System.Drawing.Size(644, 31)
        Me.job_msg.TabIndex = 44
        '
        '_Image2_1
        '
        Me._Image2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image2_1.Image = CType(resources.GetObject("_Image2_1.Image"), System.Drawing.Image)
        Me._Image2_1.Location = New System.Drawing.Point(0, 0)
        Me._Image2_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Image2_1.Name = "_Image2_1"
        Me._Image2_1.Size = New System.Drawing.Size(43, 40)
        Me._Image2_1.TabIndex = 47
        Me._Image2_1.TabStop = False
        '
        'Bx_basyo
        '
        Me.Bx_basyo.BackColor = System.Drawing.SystemColors.Window
        Me.Bx_basyo.BackFocusColor = System.Drawing.Color.White
        Me.Bx_basyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bx_basyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Bx_basyo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bx_basyo.ForeFocusColor = System.Drawing.Color.Empty
        Me.Bx_basyo.Location = New System.Drawing.Point(16, 30)
        Me.Bx_basyo.Margin = New System.Windows.Forms.Padding(4)
        Me.Bx_basyo.Name = "Bx_basyo"
        Me.Bx_basyo.NeedValue = False
        Me.Bx_basyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bx_basyo.Size = New System.Drawing.Size(432, 24)
        Me.Bx_basyo.TabIndex = 57
        Me.Bx_basyo.Text = "Bx_basyo"
        Me.Bx_basyo.UseKeyFocusEnter = False
        Me.Bx_basyo.UseKeyFocusTab = True
        '
        '_Frame3_1
        '
        Me._Frame3_1.BackColor = System.Drawing.Color.WhiteSmoke
        Me._Frame3_1.Controls.Add(Me.chk_Yuko)
        Me._Frame3_1.Controls.Add(Me.chk22)
        Me._Frame3_1.Controls.Add(Me.chk21)
        Me._Frame3_1.Controls.Add(Me.chk20)
        Me._Frame3_1.Controls.Add(Me.chk19)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_11)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_10)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_9)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_6)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_0)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_1)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_2)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_3)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_4)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_5)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_7)
        Me._Frame3_1.Controls.Add(Me._chkTaisho_8)
        Me._Frame3_1.Controls.Add(Me.Image4)
        Me._Frame3_1.Controls.Add(Me.Label4)
        Me._Frame3_1.Controls.Add(Me._Label2_0)
        Me._Frame3_1.Controls.Add(Me._Image2_0)
        Me._Frame3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Frame3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame3_1.Location = New System.Drawing.Point(10, 103)
        Me._Frame3_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Frame3_1.Name = "_Frame3_1"
        Me._Frame3_1.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame3_1.Size = New System.Drawing.Size(439, 201)
        Me._Frame3_1.TabIndex = 22
        Me._Frame3_1.TabStop = False
        '
        'chk_Yuko
        '
        Me.chk_Yuko.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chk_Yuko.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_Yuko.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Yuko.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk_Yuko.ForeColor = System.Drawing.Color.Blue
        Me.chk_Yuko.Location = New System.Drawing.Point(315, 45)
        Me.chk_Yuko.Margin = New System.Windows.Forms.Padding(4)
        Me.chk_Yuko.Name = "chk_Yuko"
        Me.chk_Yuko.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_Yuko.Size = New System.Drawing.Size(109, 21)
        Me.chk_Yuko.TabIndex = 48
        Me.chk_Yuko.Text = "有効署名分"
        Me.chk_Yuko.UseVisualStyleBackColor = False
        '
        'chk22
        '
        Me.chk22.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chk22.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk22.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chk22.Location = New System.Drawing.Point(315, 170)
        Me.chk22.Margin = New System.Windows.Forms.Padding(4)
        Me.chk22.Name = "chk22"
        Me.chk22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk22.Size = New System.Drawing.Size(122, 21)
        Me.chk22.TabIndex = 47
        Me.chk22.Text = "南極"
        Me.chk22.UseVisualStyleBackColor = False
        Me.chk22.Visible = False
        '
        'chk21
        '
        Me.chk21.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chk21.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk21.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chk21.Location = New System.Drawing.Point(315, 145)
        Me.chk21.Margin = New System.Windows.Forms.Padding(4)
        Me.chk21.Name = "chk21"
        Me.chk21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk21.Size = New System.Drawing.Size(122, 21)
        Me.chk21.TabIndex = 46
        Me.chk21.Text = "船員"
        Me.chk21.UseVisualStyleBackColor = False
        Me.chk21.Visible = False
        '
        'chk20
        '
        Me.chk20.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chk20.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk20.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chk20.Location = New System.Drawing.Point(315, 117)
        Me.chk20.Margin = New System.Windows.Forms.Padding(4)
        Me.chk20.Name = "chk20"
        Me.chk20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk20.Size = New System.Drawing.Size(122, 26)
        Me.chk20.TabIndex = 38
        Me.chk20.Text = "在宅(代理)"
        Me.chk20.UseVisualStyleBackColor = False
        Me.chk20.Visible = False
        '
        'chk19
        '
        Me.chk19.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chk19.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chk19.Location = New System.Drawing.Point(315, 24)
        Me.chk19.Margin = New System.Windows.Forms.Padding(4)
        Me.chk19.Name = "chk19"
        Me.chk19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk19.Size = New System.Drawing.Size(108, 21)
        Me.chk19.TabIndex = 36
        Me.chk19.Text = "新成人者"
        Me.chk19.UseVisualStyleBackColor = False
        Me.chk19.Visible = False
        '
        'Image4
        '
        Me.Image4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image4.Image = CType(resources.GetObject("Image4.Image"), System.Drawing.Image)
        Me.Image4.Location = New System.Drawing.Point(272, 170)
        Me.Image4.Margin = New System.Windows.Forms.Padding(4)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(37, 21)
        Me.Image4.TabIndex = 44
        Me.Image4.TabStop = False
        Me.Image4.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(304, 49)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(129, 50)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "上記日付範囲での新成人者を抽出します。"
        Me.Label4.Visible = False
        '
        '_Frame3_0
        '
        Me._Frame3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame3_0.Controls.Add(Me.Bx_basyo)
        Me._Frame3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Frame3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame3_0.Location = New System.Drawing.Point(0, 701)
        Me._Frame3_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Frame3_0.Name = "_Frame3_0"
        Me._Frame3_0.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame3_0.Size = New System.Drawing.Size(129, 56)
        Me._Frame3_0.TabIndex = 56
        Me._Frame3_0.TabStop = False
        Me._Frame3_0.Text = "投票場所"
        Me._Frame3_0.Visible = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Frame4.Controls.Add(Me.Bx_senkyo)
        Me.Frame4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(636, -2)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(641, 76)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "選挙名"
        Me.Frame4.Visible = False
        '
        'Bx_senkyo
        '
        Me.Bx_senkyo.BackColor = System.Drawing.Color.White
        Me.Bx_senkyo.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Bx_senkyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Bx_senkyo.ForeColor = System.Drawing.Color.Black
        Me.Bx_senkyo.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.Bx_senkyo.FormattingEnabled = True
        Me.Bx_senkyo.Location = New System.Drawing.Point(23, 34)
        Me.Bx_senkyo.Name = "Bx_senkyo"
        Me.Bx_senkyo.NeedValue = False
        Me.Bx_senkyo.Size = New System.Drawing.Size(569, 23)
        Me.Bx_senkyo.TabIndex = 1
        Me.Bx_senkyo.UseKeyFocusEnter = False
        Me.Bx_senkyo.UseKeyFocusTab = True
        '
        'chk_ido
        '
        Me.chk_ido.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chk_ido.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_ido.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk_ido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_ido.Location = New System.Drawing.Point(22, 97)
        Me.chk_ido.Margin = New System.Windows.Forms.Padding(4)
        Me.chk_ido.Name = "chk_ido"
        Me.chk_ido.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_ido.Size = New System.Drawing.Size(125, 21)
        Me.chk_ido.TabIndex = 43
        Me.chk_ido.Text = "投区で改頁"
        Me.chk_ido.UseVisualStyleBackColor = False
        Me.chk_ido.Visible = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Frame6.Controls.Add(Me.chk_ido)
        Me.Frame6.Controls.Add(Me._optSort_1)
        Me.Frame6.Controls.Add(Me._optSort_0)
        Me.Frame6.Controls.Add(Me._Image2_1)
        Me.Frame6.Controls.Add(Me._Label2_1)
        Me.Frame6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(490, 183)
        Me.Frame6.Margin = New System.Windows.Forms.Padding(4)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(161, 121)
        Me.Frame6.TabIndex = 39
        Me.Frame6.TabStop = False
        '
        'j_bar
        '
        Me.j_bar.Location = New System.Drawing.Point(8, 343)
        Me.j_bar.Margin = New System.Windows.Forms.Padding(4)
        Me.j_bar.Name = "j_bar"
        Me.j_bar.Size = New System.Drawing.Size(644, 18)
        Me.j_bar.TabIndex = 45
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
        Me.Command1.Location = New System.Drawing.Point(576, 378)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4)
        Me.Command1.Name = "Command1"
        Me.Command1.PaintFocusFrame = True
        Me.Command1.Size = New System.Drawing.Size(80, 90)
        Me.Command1.TabIndex = 55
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
        Me._Command2_1.Location = New System.Drawing.Point(482, 378)
        Me._Command2_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Command2_1.Name = "_Command2_1"
        Me._Command2_1.PaintFocusFrame = True
        Me._Command2_1.Size = New System.Drawing.Size(92, 90)
        Me._Command2_1.TabIndex = 54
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
        Me._Command2_0.Location = New System.Drawing.Point(387, 378)
        Me._Command2_0.Margin = New System.Windows.Forms.Padding(4)
        Me._Command2_0.Name = "_Command2_0"
        Me._Command2_0.PaintFocusFrame = True
        Me._Command2_0.Size = New System.Drawing.Size(92, 90)
        Me._Command2_0.TabIndex = 53
        Me._Command2_0.Text = "印刷開始"
        Me._Command2_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._Command2_0.UseKeyFocusArrow = False
        Me._Command2_0.UseKeyFocusEnter = False
        Me._Command2_0.UseKeyFocusTab = True
        Me._Command2_0.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.Add(Me.chk_jType_1)
        Me.GroupBox1.Controls.Add(Me.chk_jType_0)
        Me.GroupBox1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(490, 103)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(161, 76)
        Me.GroupBox1.TabIndex = 48
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "修正区分"
        Me.GroupBox1.Visible = False
        '
        'chk_jType_1
        '
        Me.chk_jType_1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chk_jType_1.Checked = True
        Me.chk_jType_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_jType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_jType_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk_jType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_jType_1.Location = New System.Drawing.Point(21, 46)
        Me.chk_jType_1.Margin = New System.Windows.Forms.Padding(4)
        Me.chk_jType_1.Name = "chk_jType_1"
        Me.chk_jType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_jType_1.Size = New System.Drawing.Size(125, 21)
        Me.chk_jType_1.TabIndex = 44
        Me.chk_jType_1.Text = "選管"
        Me.chk_jType_1.UseVisualStyleBackColor = False
        '
        'chk_jType_0
        '
        Me.chk_jType_0.BackColor = System.Drawing.Color.WhiteSmoke
        Me.chk_jType_0.Checked = True
        Me.chk_jType_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_jType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk_jType_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk_jType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk_jType_0.Location = New System.Drawing.Point(21, 21)
        Me.chk_jType_0.Margin = New System.Windows.Forms.Padding(4)
        Me.chk_jType_0.Name = "chk_jType_0"
        Me.chk_jType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk_jType_0.Size = New System.Drawing.Size(125, 21)
        Me.chk_jType_0.TabIndex = 43
        Me.chk_jType_0.Text = "住基"
        Me.chk_jType_0.UseVisualStyleBackColor = False
        '
        '_chk_opt_4
        '
        Me._chk_opt_4.BackColor = System.Drawing.Color.Transparent
        Me._chk_opt_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._chk_opt_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._chk_opt_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._chk_opt_4.Location = New System.Drawing.Point(289, 483)
        Me._chk_opt_4.Margin = New System.Windows.Forms.Padding(4)
        Me._chk_opt_4.Name = "_chk_opt_4"
        Me._chk_opt_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._chk_opt_4.Size = New System.Drawing.Size(231, 21)
        Me._chk_opt_4.TabIndex = 71
        Me._chk_opt_4.Text = "選択した以外の異動情報も出力"
        Me._chk_opt_4.UseVisualStyleBackColor = False
        '
        '_06_異動者一覧
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(665, 512)
        Me.Controls.Add(Me._chk_opt_4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me._Command2_2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me._Command2_1)
        Me.Controls.Add(Me._Command2_0)
        Me.Controls.Add(Me.j_bar)
        Me.Controls.Add(Me.SSTab2)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Image6)
        Me.Controls.Add(Me.Image5)
        Me.Controls.Add(Me._Label3_1)
        Me.Controls.Add(Me._Label3_0)
        Me.Controls.Add(Me.Image3)
        Me.Controls.Add(Me.job_msg)
        Me.Controls.Add(Me._chk_opt_2)
        Me.Controls.Add(Me._chk_opt_3)
        Me.Controls.Add(Me._chk_opt_1)
        Me.Controls.Add(Me._chk_opt_0)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me._Frame3_1)
        Me.Controls.Add(Me._Frame3_0)
        Me.Controls.Add(Me.Frame6)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "_06_異動者一覧"
        Me.Text = "異動一覧表"
        CType(Me._Image2_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab2.ResumeLayout(False)
        Me._SSTab2_TabPage0.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab2_TabPage1.ResumeLayout(False)
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._Image2_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame3_1.ResumeLayout(False)
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame3_0.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
