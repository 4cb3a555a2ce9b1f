Partial Class 情報修正_投票情報修正
    Inherits ValroVio.情報修正_Basis

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(情報修正_投票情報修正))
        Me.LblSex = New System.Windows.Forms.Label
        Me.DgvElectionList = New System.Windows.Forms.DataGridView
        Me.colSelect = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEnabled = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colElection = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LblHSex = New System.Windows.Forms.Label
        Me.LblAge = New System.Windows.Forms.Label
        Me.LblHAge = New System.Windows.Forms.Label
        Me.LblHAddress = New System.Windows.Forms.Label
        Me.TxtBirthday = New ValroVio.ControlBasisTextboxDate
        Me.LblHBirthday = New System.Windows.Forms.Label
        Me.BtnReBtnSearch = New ValroVio.ControlBasisButton
        Me.BtnConditionClearness = New ValroVio.ControlBasisButton
        Me.PnlElectionList = New ValroVio.CustomPanel
        Me.LblElectionList = New System.Windows.Forms.Label
        Me.LblExeDayIDPicture = New System.Windows.Forms.Label
        Me.LblSexCodePicture = New System.Windows.Forms.Label
        Me.LblLineNumPicture = New System.Windows.Forms.Label
        Me.LblPageNumPicture = New System.Windows.Forms.Label
        Me.LblPollsCodePicture = New System.Windows.Forms.Label
        Me.LblBookNumPicture = New System.Windows.Forms.Label
        Me.LblIcoBookNum = New System.Windows.Forms.Label
        Me.LblPollsCode = New System.Windows.Forms.Label
        Me.TxtSexCode = New ValroVio.ControlBasisTextboxNumberOnly
        Me.LblSexCode = New System.Windows.Forms.Label
        Me.LblHPollsName = New System.Windows.Forms.Label
        Me.TxtExeDayID = New ValroVio.ControlBasisTextboxNumberOnly
        Me.LblExeDayID = New System.Windows.Forms.Label
        Me.PnlPolls = New ValroVio.CustomPanel
        Me.TxtPollsCode = New ValroVio.ControlBasisTextboxCodeOnly
        Me.TxtBookNum = New ValroVio.ControlBasisTextboxNumberOnly
        Me.TxtPageNum = New ValroVio.ControlBasisTextboxNumberOnly
        Me.TxtLineNum = New ValroVio.ControlBasisTextboxNumberOnly
        Me.LblLineNum = New System.Windows.Forms.Label
        Me.LblPageNum = New System.Windows.Forms.Label
        Me.LblBookNum = New System.Windows.Forms.Label
        Me.LblIcoPollsCode = New System.Windows.Forms.Label
        Me.PnlPersonal = New ValroVio.CustomPanel
        Me.LblAddress2 = New System.Windows.Forms.Label
        Me.LblAddress1 = New System.Windows.Forms.Label
        Me.LblNameKanji = New System.Windows.Forms.Label
        Me.LblPollsName = New System.Windows.Forms.Label
        Me.LblHNameKanji = New System.Windows.Forms.Label
        Me.TxtNameKana = New ValroVio.ControlBasisTextbox
        Me.LblHNameKana = New System.Windows.Forms.Label
        Me.BtnUpdate = New ValroVio.ControlBasisButton
        Me.BtnReturn = New ValroVio.ControlBasisButton
        Me.BtnSearch = New ValroVio.ControlBasisButton
        Me.lblElectionName = New System.Windows.Forms.Label
        Me.BtnCopy = New ValroVio.ControlBasisButton
        Me.CmbCopy = New ValroVio.ControlBasisCombobox
        Me.PnlCopy = New ValroVio.CustomPanel
        Me.LblCopy = New System.Windows.Forms.Label
        CType(Me.DgvElectionList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlElectionList.SuspendLayout()
        Me.PnlPolls.SuspendLayout()
        Me.PnlPersonal.SuspendLayout()
        Me.PnlCopy.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblSex
        '
        Me.LblSex.BackColor = System.Drawing.Color.Transparent
        Me.LblSex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSex.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblSex.Location = New System.Drawing.Point(426, 97)
        Me.LblSex.Name = "LblSex"
        Me.LblSex.Size = New System.Drawing.Size(29, 28)
        Me.LblSex.TabIndex = 34
        Me.LblSex.Text = "男"
        Me.LblSex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DgvElectionList
        '
        Me.DgvElectionList.AllowUserToAddRows = False
        Me.DgvElectionList.AllowUserToDeleteRows = False
        Me.DgvElectionList.AllowUserToResizeColumns = False
        Me.DgvElectionList.AllowUserToResizeRows = False
        Me.DgvElectionList.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DgvElectionList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvElectionList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvElectionList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colEnabled, Me.colElection})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvElectionList.DefaultCellStyle = DataGridViewCellStyle2
        Me.DgvElectionList.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DgvElectionList.GridColor = System.Drawing.Color.Gray
        Me.DgvElectionList.Location = New System.Drawing.Point(12, 23)
        Me.DgvElectionList.MultiSelect = False
        Me.DgvElectionList.Name = "DgvElectionList"
        Me.DgvElectionList.RowHeadersVisible = False
        Me.DgvElectionList.RowTemplate.Height = 21
        Me.DgvElectionList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvElectionList.Size = New System.Drawing.Size(972, 415)
        Me.DgvElectionList.TabIndex = 43
        '
        'colSelect
        '
        Me.colSelect.HeaderText = "項目名"
        Me.colSelect.Name = "colSelect"
        Me.colSelect.ReadOnly = True
        Me.colSelect.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSelect.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSelect.Width = 240
        '
        'colEnabled
        '
        Me.colEnabled.HeaderText = "現在の設定値"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.ReadOnly = True
        Me.colEnabled.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colEnabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colEnabled.Width = 350
        '
        'colElection
        '
        Me.colElection.HeaderText = "更新後設定値"
        Me.colElection.Name = "colElection"
        Me.colElection.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colElection.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElection.Width = 350
        '
        'LblHSex
        '
        Me.LblHSex.AutoSize = True
        Me.LblHSex.BackColor = System.Drawing.Color.Transparent
        Me.LblHSex.Location = New System.Drawing.Point(383, 104)
        Me.LblHSex.Name = "LblHSex"
        Me.LblHSex.Size = New System.Drawing.Size(37, 15)
        Me.LblHSex.TabIndex = 33
        Me.LblHSex.Text = "性別"
        Me.LblHSex.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblAge
        '
        Me.LblAge.BackColor = System.Drawing.Color.Transparent
        Me.LblAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAge.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAge.Location = New System.Drawing.Point(326, 97)
        Me.LblAge.Name = "LblAge"
        Me.LblAge.Size = New System.Drawing.Size(30, 28)
        Me.LblAge.TabIndex = 32
        Me.LblAge.Text = "62"
        Me.LblAge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblHAge
        '
        Me.LblHAge.AutoEllipsis = True
        Me.LblHAge.AutoSize = True
        Me.LblHAge.BackColor = System.Drawing.Color.Transparent
        Me.LblHAge.Location = New System.Drawing.Point(283, 104)
        Me.LblHAge.Name = "LblHAge"
        Me.LblHAge.Size = New System.Drawing.Size(37, 15)
        Me.LblHAge.TabIndex = 31
        Me.LblHAge.Text = "年齢"
        Me.LblHAge.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LblHAddress
        '
        Me.LblHAddress.AutoSize = True
        Me.LblHAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblHAddress.Location = New System.Drawing.Point(3, 148)
        Me.LblHAddress.Name = "LblHAddress"
        Me.LblHAddress.Size = New System.Drawing.Size(47, 15)
        Me.LblHAddress.TabIndex = 35
        Me.LblHAddress.Text = "住　所"
        Me.LblHAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtBirthday
        '
        Me.TxtBirthday.BackColor = System.Drawing.Color.White
        Me.TxtBirthday.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TxtBirthday.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBirthday.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBirthday.ForeColor = System.Drawing.Color.Black
        Me.TxtBirthday.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TxtBirthday.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtBirthday.Location = New System.Drawing.Point(75, 97)
        Me.TxtBirthday.MaxLength = 20
        Me.TxtBirthday.Name = "TxtBirthday"
        Me.TxtBirthday.Size = New System.Drawing.Size(174, 28)
        Me.TxtBirthday.TabIndex = 30
        Me.TxtBirthday.Text = "昭和22年2月11日"
        Me.TxtBirthday.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtBirthday.UseKeyFocusEnter = False
        Me.TxtBirthday.UseKeyFocusTab = True
        '
        'LblHBirthday
        '
        Me.LblHBirthday.AutoSize = True
        Me.LblHBirthday.BackColor = System.Drawing.Color.Transparent
        Me.LblHBirthday.Location = New System.Drawing.Point(3, 103)
        Me.LblHBirthday.Name = "LblHBirthday"
        Me.LblHBirthday.Size = New System.Drawing.Size(67, 15)
        Me.LblHBirthday.TabIndex = 29
        Me.LblHBirthday.Text = "生年月日"
        Me.LblHBirthday.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnReBtnSearch
        '
        Me.BtnReBtnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnReBtnSearch.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnReBtnSearch.BackFocusImage = Nothing
        Me.BtnReBtnSearch.DisenabledImage = Nothing
        Me.BtnReBtnSearch.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnReBtnSearch.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnReBtnSearch.ForeColor = System.Drawing.Color.White
        Me.BtnReBtnSearch.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnReBtnSearch.Location = New System.Drawing.Point(153, 183)
        Me.BtnReBtnSearch.Name = "BtnReBtnSearch"
        Me.BtnReBtnSearch.Size = New System.Drawing.Size(29, 20)
        Me.BtnReBtnSearch.TabIndex = 40
        Me.BtnReBtnSearch.Text = "再検索"
        Me.BtnReBtnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnReBtnSearch.UseKeyFocusEnter = False
        Me.BtnReBtnSearch.UseKeyFocusTab = True
        Me.BtnReBtnSearch.UseVisualStyleBackColor = False
        Me.BtnReBtnSearch.Visible = False
        '
        'BtnConditionClearness
        '
        Me.BtnConditionClearness.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnConditionClearness.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnConditionClearness.BackFocusImage = Nothing
        Me.BtnConditionClearness.DisenabledImage = Nothing
        Me.BtnConditionClearness.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnConditionClearness.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnConditionClearness.ForeColor = System.Drawing.Color.White
        Me.BtnConditionClearness.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnConditionClearness.Image = CType(resources.GetObject("BtnConditionClearness.Image"), System.Drawing.Image)
        Me.BtnConditionClearness.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnConditionClearness.Location = New System.Drawing.Point(382, 153)
        Me.BtnConditionClearness.Name = "BtnConditionClearness"
        Me.BtnConditionClearness.Size = New System.Drawing.Size(120, 50)
        Me.BtnConditionClearness.TabIndex = 39
        Me.BtnConditionClearness.Text = "条件クリア"
        Me.BtnConditionClearness.UseKeyFocusEnter = False
        Me.BtnConditionClearness.UseKeyFocusTab = True
        Me.BtnConditionClearness.UseVisualStyleBackColor = False
        '
        'PnlElectionList
        '
        Me.PnlElectionList.BorderColor = System.Drawing.Color.Black
        Me.PnlElectionList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlElectionList.BorderWidth = 1
        Me.PnlElectionList.Controls.Add(Me.DgvElectionList)
        Me.PnlElectionList.Controls.Add(Me.LblElectionList)
        Me.PnlElectionList.Location = New System.Drawing.Point(10, 226)
        Me.PnlElectionList.Name = "PnlElectionList"
        Me.PnlElectionList.Size = New System.Drawing.Size(1003, 456)
        Me.PnlElectionList.TabIndex = 41
        '
        'LblElectionList
        '
        Me.LblElectionList.BackColor = System.Drawing.Color.Transparent
        Me.LblElectionList.Location = New System.Drawing.Point(3, 0)
        Me.LblElectionList.Name = "LblElectionList"
        Me.LblElectionList.Size = New System.Drawing.Size(80, 20)
        Me.LblElectionList.TabIndex = 42
        Me.LblElectionList.Text = "投票情報"
        Me.LblElectionList.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblExeDayIDPicture
        '
        Me.LblExeDayIDPicture.BackColor = System.Drawing.SystemColors.Window
        Me.LblExeDayIDPicture.Image = CType(resources.GetObject("LblExeDayIDPicture.Image"), System.Drawing.Image)
        Me.LblExeDayIDPicture.Location = New System.Drawing.Point(410, 10)
        Me.LblExeDayIDPicture.Name = "LblExeDayIDPicture"
        Me.LblExeDayIDPicture.Size = New System.Drawing.Size(31, 30)
        Me.LblExeDayIDPicture.TabIndex = 16
        '
        'LblSexCodePicture
        '
        Me.LblSexCodePicture.Image = CType(resources.GetObject("LblSexCodePicture.Image"), System.Drawing.Image)
        Me.LblSexCodePicture.Location = New System.Drawing.Point(335, 4)
        Me.LblSexCodePicture.Name = "LblSexCodePicture"
        Me.LblSexCodePicture.Size = New System.Drawing.Size(31, 30)
        Me.LblSexCodePicture.TabIndex = 13
        '
        'LblLineNumPicture
        '
        Me.LblLineNumPicture.Image = CType(resources.GetObject("LblLineNumPicture.Image"), System.Drawing.Image)
        Me.LblLineNumPicture.Location = New System.Drawing.Point(250, 4)
        Me.LblLineNumPicture.Name = "LblLineNumPicture"
        Me.LblLineNumPicture.Size = New System.Drawing.Size(26, 33)
        Me.LblLineNumPicture.TabIndex = 10
        '
        'LblPageNumPicture
        '
        Me.LblPageNumPicture.Image = CType(resources.GetObject("LblPageNumPicture.Image"), System.Drawing.Image)
        Me.LblPageNumPicture.Location = New System.Drawing.Point(168, 7)
        Me.LblPageNumPicture.Name = "LblPageNumPicture"
        Me.LblPageNumPicture.Size = New System.Drawing.Size(31, 30)
        Me.LblPageNumPicture.TabIndex = 7
        '
        'LblPollsCodePicture
        '
        Me.LblPollsCodePicture.Image = CType(resources.GetObject("LblPollsCodePicture.Image"), System.Drawing.Image)
        Me.LblPollsCodePicture.Location = New System.Drawing.Point(4, 4)
        Me.LblPollsCodePicture.Name = "LblPollsCodePicture"
        Me.LblPollsCodePicture.Size = New System.Drawing.Size(31, 30)
        Me.LblPollsCodePicture.TabIndex = 1
        '
        'LblBookNumPicture
        '
        Me.LblBookNumPicture.Image = CType(resources.GetObject("LblBookNumPicture.Image"), System.Drawing.Image)
        Me.LblBookNumPicture.Location = New System.Drawing.Point(85, 4)
        Me.LblBookNumPicture.Name = "LblBookNumPicture"
        Me.LblBookNumPicture.Size = New System.Drawing.Size(31, 30)
        Me.LblBookNumPicture.TabIndex = 4
        '
        'LblIcoBookNum
        '
        Me.LblIcoBookNum.BackColor = System.Drawing.Color.Transparent
        Me.LblIcoBookNum.Location = New System.Drawing.Point(87, 4)
        Me.LblIcoBookNum.Name = "LblIcoBookNum"
        Me.LblIcoBookNum.Size = New System.Drawing.Size(27, 30)
        Me.LblIcoBookNum.TabIndex = 34
        '
        'LblPollsCode
        '
        Me.LblPollsCode.BackColor = System.Drawing.Color.Transparent
        Me.LblPollsCode.Location = New System.Drawing.Point(33, 0)
        Me.LblPollsCode.Name = "LblPollsCode"
        Me.LblPollsCode.Size = New System.Drawing.Size(52, 34)
        Me.LblPollsCode.TabIndex = 2
        Me.LblPollsCode.Text = "投票区"
        Me.LblPollsCode.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtSexCode
        '
        Me.TxtSexCode.BackColor = System.Drawing.Color.White
        Me.TxtSexCode.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TxtSexCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSexCode.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSexCode.ForeColor = System.Drawing.Color.Black
        Me.TxtSexCode.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TxtSexCode.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtSexCode.Location = New System.Drawing.Point(328, 37)
        Me.TxtSexCode.MaxLength = 18
        Me.TxtSexCode.Name = "TxtSexCode"
        Me.TxtSexCode.Size = New System.Drawing.Size(76, 28)
        Me.TxtSexCode.TabIndex = 15
        Me.TxtSexCode.Text = BARCODE_ELECTION_ID_FORMAT
        Me.TxtSexCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtSexCode.UseKeyFocusEnter = False
        Me.TxtSexCode.UseKeyFocusTab = True
        '
        'LblSexCode
        '
        Me.LblSexCode.BackColor = System.Drawing.Color.Transparent
        Me.LblSexCode.Location = New System.Drawing.Point(368, 4)
        Me.LblSexCode.Name = "LblSexCode"
        Me.LblSexCode.Size = New System.Drawing.Size(48, 30)
        Me.LblSexCode.TabIndex = 14
        Me.LblSexCode.Text = "性別"
        Me.LblSexCode.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblHPollsName
        '
        Me.LblHPollsName.AutoSize = True
        Me.LblHPollsName.BackColor = System.Drawing.Color.Transparent
        Me.LblHPollsName.Location = New System.Drawing.Point(3, 13)
        Me.LblHPollsName.Name = "LblHPollsName"
        Me.LblHPollsName.Size = New System.Drawing.Size(67, 15)
        Me.LblHPollsName.TabIndex = 23
        Me.LblHPollsName.Text = "投票区名"
        Me.LblHPollsName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtExeDayID
        '
        Me.TxtExeDayID.BackColor = System.Drawing.Color.White
        Me.TxtExeDayID.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TxtExeDayID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtExeDayID.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtExeDayID.ForeColor = System.Drawing.Color.Black
        Me.TxtExeDayID.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TxtExeDayID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtExeDayID.Location = New System.Drawing.Point(410, 37)
        Me.TxtExeDayID.MaxLength = 18
        Me.TxtExeDayID.Name = "TxtExeDayID"
        Me.TxtExeDayID.Size = New System.Drawing.Size(94, 28)
        Me.TxtExeDayID.TabIndex = 18
        Me.TxtExeDayID.Text = BARCODE_ELECTION_ID_FORMAT
        Me.TxtExeDayID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtExeDayID.UseKeyFocusEnter = False
        Me.TxtExeDayID.UseKeyFocusTab = True
        '
        'LblExeDayID
        '
        Me.LblExeDayID.BackColor = System.Drawing.Color.Transparent
        Me.LblExeDayID.Location = New System.Drawing.Point(444, 4)
        Me.LblExeDayID.Name = "LblExeDayID"
        Me.LblExeDayID.Size = New System.Drawing.Size(66, 30)
        Me.LblExeDayID.TabIndex = 17
        Me.LblExeDayID.Text = "執行日ID"
        Me.LblExeDayID.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'PnlPolls
        '
        Me.PnlPolls.BorderColor = System.Drawing.Color.Black
        Me.PnlPolls.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlPolls.BorderWidth = 1
        Me.PnlPolls.Controls.Add(Me.TxtPollsCode)
        Me.PnlPolls.Controls.Add(Me.TxtBookNum)
        Me.PnlPolls.Controls.Add(Me.TxtPageNum)
        Me.PnlPolls.Controls.Add(Me.TxtLineNum)
        Me.PnlPolls.Controls.Add(Me.TxtSexCode)
        Me.PnlPolls.Controls.Add(Me.TxtExeDayID)
        Me.PnlPolls.Controls.Add(Me.LblExeDayIDPicture)
        Me.PnlPolls.Controls.Add(Me.LblSexCodePicture)
        Me.PnlPolls.Controls.Add(Me.LblLineNumPicture)
        Me.PnlPolls.Controls.Add(Me.LblPageNumPicture)
        Me.PnlPolls.Controls.Add(Me.LblPollsCodePicture)
        Me.PnlPolls.Controls.Add(Me.LblBookNumPicture)
        Me.PnlPolls.Controls.Add(Me.LblIcoBookNum)
        Me.PnlPolls.Controls.Add(Me.LblPollsCode)
        Me.PnlPolls.Controls.Add(Me.LblSexCode)
        Me.PnlPolls.Controls.Add(Me.LblExeDayID)
        Me.PnlPolls.Controls.Add(Me.LblLineNum)
        Me.PnlPolls.Controls.Add(Me.LblPageNum)
        Me.PnlPolls.Controls.Add(Me.LblBookNum)
        Me.PnlPolls.Controls.Add(Me.LblIcoPollsCode)
        Me.PnlPolls.Location = New System.Drawing.Point(10, 59)
        Me.PnlPolls.Name = "PnlPolls"
        Me.PnlPolls.Size = New System.Drawing.Size(512, 71)
        Me.PnlPolls.TabIndex = 0
        '
        'TxtPollsCode
        '
        Me.TxtPollsCode.BackColor = System.Drawing.Color.White
        Me.TxtPollsCode.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TxtPollsCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPollsCode.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPollsCode.ForeColor = System.Drawing.Color.Black
        Me.TxtPollsCode.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TxtPollsCode.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPollsCode.Location = New System.Drawing.Point(4, 37)
        Me.TxtPollsCode.MaxLength = 18
        Me.TxtPollsCode.Name = "TxtPollsCode"
        Me.TxtPollsCode.Size = New System.Drawing.Size(79, 28)
        Me.TxtPollsCode.TabIndex = 3
        Me.TxtPollsCode.Text = "01234"
        Me.TxtPollsCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtPollsCode.UseKeyFocusEnter = False
        Me.TxtPollsCode.UseKeyFocusTab = True
        '
        'TxtBookNum
        '
        Me.TxtBookNum.BackColor = System.Drawing.Color.White
        Me.TxtBookNum.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TxtBookNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBookNum.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBookNum.ForeColor = System.Drawing.Color.Black
        Me.TxtBookNum.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TxtBookNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtBookNum.Location = New System.Drawing.Point(89, 37)
        Me.TxtBookNum.MaxLength = 18
        Me.TxtBookNum.Name = "TxtBookNum"
        Me.TxtBookNum.Size = New System.Drawing.Size(73, 28)
        Me.TxtBookNum.TabIndex = 6
        Me.TxtBookNum.Text = "01234"
        Me.TxtBookNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtBookNum.UseKeyFocusEnter = False
        Me.TxtBookNum.UseKeyFocusTab = True
        '
        'TxtPageNum
        '
        Me.TxtPageNum.BackColor = System.Drawing.Color.White
        Me.TxtPageNum.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TxtPageNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPageNum.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPageNum.ForeColor = System.Drawing.Color.Black
        Me.TxtPageNum.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TxtPageNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPageNum.Location = New System.Drawing.Point(168, 37)
        Me.TxtPageNum.MaxLength = 18
        Me.TxtPageNum.Name = "TxtPageNum"
        Me.TxtPageNum.Size = New System.Drawing.Size(76, 28)
        Me.TxtPageNum.TabIndex = 9
        Me.TxtPageNum.Text = "01234"
        Me.TxtPageNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtPageNum.UseKeyFocusEnter = False
        Me.TxtPageNum.UseKeyFocusTab = True
        '
        'TxtLineNum
        '
        Me.TxtLineNum.BackColor = System.Drawing.Color.White
        Me.TxtLineNum.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TxtLineNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLineNum.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtLineNum.ForeColor = System.Drawing.Color.Black
        Me.TxtLineNum.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TxtLineNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtLineNum.Location = New System.Drawing.Point(250, 37)
        Me.TxtLineNum.MaxLength = 18
        Me.TxtLineNum.Name = "TxtLineNum"
        Me.TxtLineNum.Size = New System.Drawing.Size(72, 28)
        Me.TxtLineNum.TabIndex = 12
        Me.TxtLineNum.Text = "01234"
        Me.TxtLineNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtLineNum.UseKeyFocusEnter = False
        Me.TxtLineNum.UseKeyFocusTab = True
        '
        'LblLineNum
        '
        Me.LblLineNum.BackColor = System.Drawing.Color.Transparent
        Me.LblLineNum.Location = New System.Drawing.Point(275, 4)
        Me.LblLineNum.Name = "LblLineNum"
        Me.LblLineNum.Size = New System.Drawing.Size(54, 30)
        Me.LblLineNum.TabIndex = 11
        Me.LblLineNum.Text = "行番号"
        Me.LblLineNum.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblPageNum
        '
        Me.LblPageNum.BackColor = System.Drawing.Color.Transparent
        Me.LblPageNum.Location = New System.Drawing.Point(201, 4)
        Me.LblPageNum.Name = "LblPageNum"
        Me.LblPageNum.Size = New System.Drawing.Size(51, 30)
        Me.LblPageNum.TabIndex = 8
        Me.LblPageNum.Text = "ページ"
        Me.LblPageNum.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblBookNum
        '
        Me.LblBookNum.BackColor = System.Drawing.Color.Transparent
        Me.LblBookNum.Location = New System.Drawing.Point(116, 0)
        Me.LblBookNum.Name = "LblBookNum"
        Me.LblBookNum.Size = New System.Drawing.Size(56, 34)
        Me.LblBookNum.TabIndex = 5
        Me.LblBookNum.Text = "簿冊"
        Me.LblBookNum.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblIcoPollsCode
        '
        Me.LblIcoPollsCode.BackColor = System.Drawing.Color.Transparent
        Me.LblIcoPollsCode.Location = New System.Drawing.Point(4, 4)
        Me.LblIcoPollsCode.Name = "LblIcoPollsCode"
        Me.LblIcoPollsCode.Size = New System.Drawing.Size(27, 30)
        Me.LblIcoPollsCode.TabIndex = 22
        '
        'PnlPersonal
        '
        Me.PnlPersonal.BorderColor = System.Drawing.Color.Black
        Me.PnlPersonal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlPersonal.BorderWidth = 1
        Me.PnlPersonal.Controls.Add(Me.LblAddress2)
        Me.PnlPersonal.Controls.Add(Me.LblAddress1)
        Me.PnlPersonal.Controls.Add(Me.LblNameKanji)
        Me.PnlPersonal.Controls.Add(Me.LblPollsName)
        Me.PnlPersonal.Controls.Add(Me.LblSex)
        Me.PnlPersonal.Controls.Add(Me.LblHSex)
        Me.PnlPersonal.Controls.Add(Me.LblAge)
        Me.PnlPersonal.Controls.Add(Me.LblHAge)
        Me.PnlPersonal.Controls.Add(Me.LblHAddress)
        Me.PnlPersonal.Controls.Add(Me.TxtBirthday)
        Me.PnlPersonal.Controls.Add(Me.LblHBirthday)
        Me.PnlPersonal.Controls.Add(Me.LblHNameKanji)
        Me.PnlPersonal.Controls.Add(Me.TxtNameKana)
        Me.PnlPersonal.Controls.Add(Me.LblHNameKana)
        Me.PnlPersonal.Controls.Add(Me.LblHPollsName)
        Me.PnlPersonal.Location = New System.Drawing.Point(528, 10)
        Me.PnlPersonal.Name = "PnlPersonal"
        Me.PnlPersonal.Size = New System.Drawing.Size(480, 193)
        Me.PnlPersonal.TabIndex = 22
        '
        'LblAddress2
        '
        Me.LblAddress2.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAddress2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAddress2.Location = New System.Drawing.Point(75, 159)
        Me.LblAddress2.Name = "LblAddress2"
        Me.LblAddress2.Size = New System.Drawing.Size(398, 27)
        Me.LblAddress2.TabIndex = 37
        Me.LblAddress2.Text = "東京都千代田区永田町1-6-1"
        Me.LblAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAddress1
        '
        Me.LblAddress1.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAddress1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAddress1.Location = New System.Drawing.Point(75, 130)
        Me.LblAddress1.Name = "LblAddress1"
        Me.LblAddress1.Size = New System.Drawing.Size(398, 27)
        Me.LblAddress1.TabIndex = 36
        Me.LblAddress1.Text = "東京都千代田区永田町1-6-1"
        Me.LblAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblNameKanji
        '
        Me.LblNameKanji.BackColor = System.Drawing.Color.Transparent
        Me.LblNameKanji.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNameKanji.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblNameKanji.Location = New System.Drawing.Point(75, 62)
        Me.LblNameKanji.Name = "LblNameKanji"
        Me.LblNameKanji.Size = New System.Drawing.Size(398, 32)
        Me.LblNameKanji.TabIndex = 28
        Me.LblNameKanji.Text = "鳩山　由紀夫"
        Me.LblNameKanji.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblPollsName
        '
        Me.LblPollsName.BackColor = System.Drawing.Color.Transparent
        Me.LblPollsName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPollsName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblPollsName.Location = New System.Drawing.Point(75, 5)
        Me.LblPollsName.Name = "LblPollsName"
        Me.LblPollsName.Size = New System.Drawing.Size(398, 27)
        Me.LblPollsName.TabIndex = 24
        Me.LblPollsName.Text = "第１８投票区"
        Me.LblPollsName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHNameKanji
        '
        Me.LblHNameKanji.AutoSize = True
        Me.LblHNameKanji.BackColor = System.Drawing.Color.Transparent
        Me.LblHNameKanji.Location = New System.Drawing.Point(3, 71)
        Me.LblHNameKanji.Name = "LblHNameKanji"
        Me.LblHNameKanji.Size = New System.Drawing.Size(67, 15)
        Me.LblHNameKanji.TabIndex = 27
        Me.LblHNameKanji.Text = "漢字氏名"
        Me.LblHNameKanji.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtNameKana
        '
        Me.TxtNameKana.BackColor = System.Drawing.Color.White
        Me.TxtNameKana.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TxtNameKana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNameKana.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtNameKana.ForeColor = System.Drawing.Color.Black
        Me.TxtNameKana.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TxtNameKana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.TxtNameKana.Location = New System.Drawing.Point(75, 36)
        Me.TxtNameKana.MaxLength = 80
        Me.TxtNameKana.Name = "TxtNameKana"
        Me.TxtNameKana.Size = New System.Drawing.Size(398, 23)
        Me.TxtNameKana.TabIndex = 26
        Me.TxtNameKana.Text = "ﾊﾄﾔﾏ ﾕｷｵ"
        Me.TxtNameKana.UseKeyFocusEnter = False
        Me.TxtNameKana.UseKeyFocusTab = True
        '
        'LblHNameKana
        '
        Me.LblHNameKana.AutoSize = True
        Me.LblHNameKana.BackColor = System.Drawing.Color.Transparent
        Me.LblHNameKana.Location = New System.Drawing.Point(3, 40)
        Me.LblHNameKana.Name = "LblHNameKana"
        Me.LblHNameKana.Size = New System.Drawing.Size(60, 15)
        Me.LblHNameKana.TabIndex = 25
        Me.LblHNameKana.Text = "カナ氏名"
        Me.LblHNameKana.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnUpdate
        '
        Me.BtnUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnUpdate.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnUpdate.BackFocusImage = Nothing
        Me.BtnUpdate.DisenabledImage = Nothing
        Me.BtnUpdate.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.ForeColor = System.Drawing.Color.White
        Me.BtnUpdate.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnUpdate.Image = CType(resources.GetObject("BtnUpdate.Image"), System.Drawing.Image)
        Me.BtnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUpdate.Location = New System.Drawing.Point(10, 688)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(115, 50)
        Me.BtnUpdate.TabIndex = 44
        Me.BtnUpdate.Text = "更新"
        Me.BtnUpdate.UseKeyFocusEnter = False
        Me.BtnUpdate.UseKeyFocusTab = True
        Me.BtnUpdate.UseVisualStyleBackColor = False
        '
        'BtnReturn
        '
        Me.BtnReturn.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnReturn.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnReturn.BackFocusImage = Nothing
        Me.BtnReturn.DisenabledImage = Nothing
        Me.BtnReturn.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnReturn.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnReturn.ForeColor = System.Drawing.Color.White
        Me.BtnReturn.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnReturn.Image = CType(resources.GetObject("BtnReturn.Image"), System.Drawing.Image)
        Me.BtnReturn.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnReturn.Location = New System.Drawing.Point(901, 688)
        Me.BtnReturn.Name = "BtnReturn"
        Me.BtnReturn.Size = New System.Drawing.Size(115, 50)
        Me.BtnReturn.TabIndex = 49
        Me.BtnReturn.Text = RETURN_BUTTON_TEXT_FIX
        Me.BtnReturn.UseKeyFocusEnter = False
        Me.BtnReturn.UseKeyFocusTab = True
        Me.BtnReturn.UseVisualStyleBackColor = False
        '
        'BtnSearch
        '
        Me.BtnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnSearch.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnSearch.BackFocusImage = Nothing
        Me.BtnSearch.DisenabledImage = Nothing
        Me.BtnSearch.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSearch.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSearch.ForeColor = System.Drawing.Color.White
        Me.BtnSearch.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnSearch.Image = CType(resources.GetObject("BtnSearch.Image"), System.Drawing.Image)
        Me.BtnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSearch.Location = New System.Drawing.Point(199, 153)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(120, 50)
        Me.BtnSearch.TabIndex = 38
        Me.BtnSearch.Text = "検索"
        Me.BtnSearch.UseKeyFocusEnter = False
        Me.BtnSearch.UseKeyFocusTab = True
        Me.BtnSearch.UseVisualStyleBackColor = False
        '
        'lblElectionName
        '
        Me.lblElectionName.BackColor = System.Drawing.Color.Transparent
        Me.lblElectionName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblElectionName.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblElectionName.Location = New System.Drawing.Point(10, 10)
        Me.lblElectionName.Name = "lblElectionName"
        Me.lblElectionName.Size = New System.Drawing.Size(512, 46)
        Me.lblElectionName.TabIndex = 46
        Me.lblElectionName.Text = "選挙名"
        Me.lblElectionName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnCopy
        '
        Me.BtnCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnCopy.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnCopy.BackFocusImage = Nothing
        Me.BtnCopy.DisenabledImage = Nothing
        Me.BtnCopy.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCopy.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCopy.ForeColor = System.Drawing.Color.White
        Me.BtnCopy.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnCopy.Location = New System.Drawing.Point(419, 6)
        Me.BtnCopy.Name = "BtnCopy"
        Me.BtnCopy.Size = New System.Drawing.Size(100, 28)
        Me.BtnCopy.TabIndex = 48
        Me.BtnCopy.Text = "コピー"
        Me.BtnCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnCopy.UseKeyFocusEnter = False
        Me.BtnCopy.UseKeyFocusTab = True
        Me.BtnCopy.UseVisualStyleBackColor = False
        '
        'CmbCopy
        '
        Me.CmbCopy.BackColor = System.Drawing.Color.White
        Me.CmbCopy.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.CmbCopy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCopy.ForeColor = System.Drawing.Color.Black
        Me.CmbCopy.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.CmbCopy.FormattingEnabled = True
        Me.CmbCopy.Location = New System.Drawing.Point(58, 10)
        Me.CmbCopy.Name = "CmbCopy"
        Me.CmbCopy.Size = New System.Drawing.Size(342, 23)
        Me.CmbCopy.TabIndex = 47
        Me.CmbCopy.UseKeyFocusEnter = False
        Me.CmbCopy.UseKeyFocusTab = True
        '
        'PnlCopy
        '
        Me.PnlCopy.BorderColor = System.Drawing.Color.Black
        Me.PnlCopy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlCopy.BorderWidth = 1
        Me.PnlCopy.Controls.Add(Me.LblCopy)
        Me.PnlCopy.Controls.Add(Me.BtnCopy)
        Me.PnlCopy.Controls.Add(Me.CmbCopy)
        Me.PnlCopy.Location = New System.Drawing.Point(184, 693)
        Me.PnlCopy.Name = "PnlCopy"
        Me.PnlCopy.Size = New System.Drawing.Size(537, 44)
        Me.PnlCopy.TabIndex = 45
        '
        'LblCopy
        '
        Me.LblCopy.AutoSize = True
        Me.LblCopy.Location = New System.Drawing.Point(12, 13)
        Me.LblCopy.Name = "LblCopy"
        Me.LblCopy.Size = New System.Drawing.Size(37, 15)
        Me.LblCopy.TabIndex = 46
        Me.LblCopy.Text = "複写"
        '
        '情報修正_投票情報修正
        '
        Me.ClientSize = New System.Drawing.Size(1021, 752)
        Me.Controls.Add(Me.PnlCopy)
        Me.Controls.Add(Me.lblElectionName)
        Me.Controls.Add(Me.BtnSearch)
        Me.Controls.Add(Me.BtnReBtnSearch)
        Me.Controls.Add(Me.BtnReturn)
        Me.Controls.Add(Me.BtnConditionClearness)
        Me.Controls.Add(Me.PnlElectionList)
        Me.Controls.Add(Me.PnlPolls)
        Me.Controls.Add(Me.PnlPersonal)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "情報修正_投票情報修正"
        Me.Text = "投票情報修正"
        CType(Me.DgvElectionList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlElectionList.ResumeLayout(False)
        Me.PnlPolls.ResumeLayout(False)
        Me.PnlPersonal.ResumeLayout(False)
        Me.PnlPersonal.PerformLayout()
        Me.PnlCopy.ResumeLayout(False)
        Me.PnlCopy.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
