Partial Class FormBasisAccept
    Inherits FormBasisAcceptBase

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBasisAccept))
        Me.FunctionButtons = New ValroVio.FunctionButtonSet()
        Me.PnlTitle = New System.Windows.Forms.Panel()
        Me.LblMachinePutPlace = New System.Windows.Forms.Label()
        Me.LblNow = New System.Windows.Forms.Label()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.DgvElectionList = New System.Windows.Forms.DataGridView()
        Me.colSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colEnabled = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colElection = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccerptKind = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAcceptDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDeliveryDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPlace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colElectionGrounds = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colElectionWay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWitness1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWitness2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDeputy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDeputyName1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDeputyName2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtnElectionListWide = New ValroVio.ControlBasisButton()
        Me.PnlPersonal = New ValroVio.CustomPanel()
        Me.TxtPersonNumber = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.LblHNameKana = New System.Windows.Forms.Label()
        Me.LblHCountingName = New System.Windows.Forms.Label()
        Me.LblCountingName = New System.Windows.Forms.Label()
        Me.BtnSearch = New ValroVio.ControlBasisButton()
        Me.LblAddress2 = New System.Windows.Forms.Label()
        Me.LblAddress1 = New System.Windows.Forms.Label()
        Me.LblHAddress = New System.Windows.Forms.Label()
        Me.LblSex = New System.Windows.Forms.Label()
        Me.LblHSex = New System.Windows.Forms.Label()
        Me.LblAge = New System.Windows.Forms.Label()
        Me.LblHAge = New System.Windows.Forms.Label()
        Me.TxtBirthday = New ValroVio.ControlBasisTextboxDate()
        Me.LblHBirthday = New System.Windows.Forms.Label()
        Me.LblNameKanji = New System.Windows.Forms.Label()
        Me.LblHNameKanji = New System.Windows.Forms.Label()
        Me.TxtNameKana = New ValroVio.ControlBasisTextbox()
        Me.LblPollsName = New System.Windows.Forms.Label()
        Me.LblHPollsName = New System.Windows.Forms.Label()
        Me.LblStateBar = New System.Windows.Forms.Label()
        Me.PnlNumber = New ValroVio.CustomPanel()
        Me.LblIcoExeDayID = New System.Windows.Forms.Label()
        Me.LblIcoSexCode = New System.Windows.Forms.Label()
        Me.LblIcoLineNum = New System.Windows.Forms.Label()
        Me.LblIcoPageNum = New System.Windows.Forms.Label()
        Me.LblIcoBookNum = New System.Windows.Forms.Label()
        Me.LblPollsCode = New System.Windows.Forms.Label()
        Me.TxtSexCode = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.LblSexCode = New System.Windows.Forms.Label()
        Me.TxtExeDayID = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.LblExeDayID = New System.Windows.Forms.Label()
        Me.TxtLineNum = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.TxtPageNum = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.TxtBookNum = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.LblLineNum = New System.Windows.Forms.Label()
        Me.LblPageNum = New System.Windows.Forms.Label()
        Me.LblBookNum = New System.Windows.Forms.Label()
        Me.TxtPollsCode = New ValroVio.ControlBasisTextboxCodeOnly()
        Me.LblIcoPollsCode = New System.Windows.Forms.Label()
        Me.PnlDetails = New ValroVio.CustomPanel()
        Me.BtnFamily = New ValroVio.ControlBasisButton()
        Me.LstChangeState = New ValroVio.ControlBasisListbox()
        Me.LstTicketState = New ValroVio.ControlBasisListbox()
        Me.LblHPersonState = New System.Windows.Forms.Label()
        Me.LblHTicketState = New System.Windows.Forms.Label()
        Me.LblAttribute = New System.Windows.Forms.Label()
        Me.LblHAttribute = New System.Windows.Forms.Label()
        Me.PnlAccept = New ValroVio.CustomPanel()
        Me.BtnAccept = New ValroVio.ControlBasisButton()
        Me.LblPrinter = New System.Windows.Forms.Label()
        Me.LblVoterEnabled = New System.Windows.Forms.Label()
        Me.TipVoterEnabled = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnElectionListNarrow = New ValroVio.ControlBasisButton()
        Me.TimNow = New System.Windows.Forms.Timer(Me.components)
        Me.PnlHomeDeputy = New System.Windows.Forms.Panel()
        Me.BtnHomeDeputyClose = New ValroVio.ControlBasisButton()
        Me.LblHomeDeputy = New System.Windows.Forms.Label()
        Me.LblHHomeDeputy = New System.Windows.Forms.Label()
        Me.TipStateBar = New System.Windows.Forms.ToolTip(Me.components)
        Me.PnlTitle.SuspendLayout()
        CType(Me.DgvElectionList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlPersonal.SuspendLayout()
        Me.PnlNumber.SuspendLayout()
        Me.PnlDetails.SuspendLayout()
        Me.PnlAccept.SuspendLayout()
        Me.PnlHomeDeputy.SuspendLayout()
        Me.SuspendLayout()
        '
        'FunctionButtons
        '
        Me.FunctionButtons.BackColor = System.Drawing.Color.Transparent
        Me.FunctionButtons.IsCtrlDown = False
        Me.FunctionButtons.Location = New System.Drawing.Point(10, 568)
        Me.FunctionButtons.Name = "FunctionButtons"
        Me.FunctionButtons.Size = New System.Drawing.Size(880, 57)
        Me.FunctionButtons.TabIndex = 7
        Me.FunctionButtons.ThemaColor = System.Drawing.Color.DimGray
        Me.FunctionButtons.ThemaForeColor = System.Drawing.Color.White
        '
        'PnlTitle
        '
        Me.PnlTitle.BackColor = System.Drawing.Color.DimGray
        Me.PnlTitle.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PnlTitle.Controls.Add(Me.LblMachinePutPlace)
        Me.PnlTitle.Controls.Add(Me.LblNow)
        Me.PnlTitle.Controls.Add(Me.LblTitle)
        Me.PnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.PnlTitle.Name = "PnlTitle"
        Me.PnlTitle.Size = New System.Drawing.Size(CLIANT_WIDTH, 50)
        Me.PnlTitle.TabIndex = 1
        '
        'LblMachinePutPlace
        '
        Me.LblMachinePutPlace.BackColor = System.Drawing.Color.Transparent
        Me.LblMachinePutPlace.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMachinePutPlace.ForeColor = System.Drawing.Color.White
        Me.LblMachinePutPlace.Location = New System.Drawing.Point(497, 25)
        Me.LblMachinePutPlace.Name = "LblMachinePutPlace"
        Me.LblMachinePutPlace.Size = New System.Drawing.Size(400, 24)
        Me.LblMachinePutPlace.TabIndex = 3
        Me.LblMachinePutPlace.Text = "○○市総合庁舎 1号機"
        Me.LblMachinePutPlace.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblNow
        '
        Me.LblNow.BackColor = System.Drawing.Color.Transparent
        Me.LblNow.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblNow.ForeColor = System.Drawing.Color.White
        Me.LblNow.Location = New System.Drawing.Point(497, 1)
        Me.LblNow.Name = "LblNow"
        Me.LblNow.Size = New System.Drawing.Size(400, 24)
        Me.LblNow.TabIndex = 2
        Me.LblNow.Text = "平成21年12月10日 10:00"
        Me.LblNow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblTitle
        '
        Me.LblTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblTitle.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTitle.ForeColor = System.Drawing.Color.White
        Me.LblTitle.Location = New System.Drawing.Point(5, 10)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(686, 29)
        Me.LblTitle.TabIndex = 0
        Me.LblTitle.Text = IMAGE_FILE_TITLE
        '
        'DgvElectionList
        '
        Me.DgvElectionList.AllowUserToAddRows = False
        Me.DgvElectionList.AllowUserToDeleteRows = False
        Me.DgvElectionList.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DgvElectionList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvElectionList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvElectionList.ColumnHeadersHeight = 28
        Me.DgvElectionList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DgvElectionList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colEnabled, Me.colElection, Me.colAccerptKind, Me.colAcceptDay, Me.colDeliveryDay, Me.colPlace, Me.colElectionGrounds, Me.colElectionWay, Me.colWitness1, Me.colWitness2, Me.colDeputy, Me.colDeputyName1, Me.colDeputyName2})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvElectionList.DefaultCellStyle = DataGridViewCellStyle4
        Me.DgvElectionList.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DgvElectionList.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DgvElectionList.GridColor = System.Drawing.Color.Gray
        Me.DgvElectionList.Location = New System.Drawing.Point(10, 338)
        Me.DgvElectionList.MultiSelect = False
        Me.DgvElectionList.Name = "DgvElectionList"
        Me.DgvElectionList.RowHeadersVisible = False
        Me.DgvElectionList.RowTemplate.Height = 21
        Me.DgvElectionList.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvElectionList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DgvElectionList.Size = New System.Drawing.Size(550, 224)
        Me.DgvElectionList.TabIndex = 2
        Me.DgvElectionList.Visible = False
        '
        'colSelect
        '
        Me.colSelect.HeaderText = "選択"
        Me.colSelect.Name = "colSelect"
        Me.colSelect.Width = 40
        '
        'colEnabled
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colEnabled.DefaultCellStyle = DataGridViewCellStyle2
        Me.colEnabled.HeaderText = "受付可否"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.ReadOnly = True
        Me.colEnabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colEnabled.Width = 70
        '
        'colElection
        '
        Me.colElection.HeaderText = "選挙名"
        Me.colElection.Name = "colElection"
        Me.colElection.ReadOnly = True
        Me.colElection.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElection.Width = 200
        '
        'colAccerptKind
        '
        Me.colAccerptKind.HeaderText = "受付区分"
        Me.colAccerptKind.Name = "colAccerptKind"
        Me.colAccerptKind.ReadOnly = True
        Me.colAccerptKind.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAccerptKind.Visible = False
        '
        'colAcceptDay
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colAcceptDay.DefaultCellStyle = DataGridViewCellStyle3
        Me.colAcceptDay.HeaderText = "受理日"
        Me.colAcceptDay.Name = "colAcceptDay"
        Me.colAcceptDay.ReadOnly = True
        Me.colAcceptDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAcceptDay.Width = 80
        '
        'colDeliveryDay
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDeliveryDay.DefaultCellStyle = DataGridViewCellStyle8
        Me.colDeliveryDay.HeaderText = "交付日"
        Me.colDeliveryDay.Name = "colDeliveryDay"
        Me.colDeliveryDay.ReadOnly = True
        Me.colDeliveryDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDeliveryDay.Width = 80
        '
        'colPlace
        '
        Me.colPlace.HeaderText = "受付場所"
        Me.colPlace.Name = "colPlace"
        Me.colPlace.ReadOnly = True
        Me.colPlace.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPlace.Width = 200
        '
        'colElectionGrounds
        '
        Me.colElectionGrounds.HeaderText = "投票事由"
        Me.colElectionGrounds.Name = "colElectionGrounds"
        Me.colElectionGrounds.ReadOnly = True
        Me.colElectionGrounds.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElectionGrounds.Width = 120
        '
        'colElectionWay
        '
        Me.colElectionWay.HeaderText = "投票方法"
        Me.colElectionWay.Name = "colElectionWay"
        Me.colElectionWay.ReadOnly = True
        Me.colElectionWay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElectionWay.Width = 120
        '
        'colWitness1
        '
        Me.colWitness1.HeaderText = "投票立会人"
        Me.colWitness1.Name = "colWitness1"
        Me.colWitness1.ReadOnly = True
        Me.colWitness1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colWitness1.Width = 150
        '
        'colWitness2
        '
        Me.colWitness2.HeaderText = "投票立会人"
        Me.colWitness2.Name = "colWitness2"
        Me.colWitness2.ReadOnly = True
        Me.colWitness2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colWitness2.Width = 150
        '
        'colDeputy
        '
        Me.colDeputy.HeaderText = "代理事由"
        Me.colDeputy.Name = "colDeputy"
        Me.colDeputy.ReadOnly = True
        Me.colDeputy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDeputyName1
        '
        Me.colDeputyName1.HeaderText = "代理補助者氏名"
        Me.colDeputyName1.Name = "colDeputyName1"
        Me.colDeputyName1.ReadOnly = True
        Me.colDeputyName1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDeputyName1.Width = 150
        '
        'colDeputyName2
        '
        Me.colDeputyName2.HeaderText = "代理補助者氏名"
        Me.colDeputyName2.Name = "colDeputyName2"
        Me.colDeputyName2.ReadOnly = True
        Me.colDeputyName2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDeputyName2.Width = 150
        '
        'BtnElectionListWide
        '
        Me.BtnElectionListWide.BackFocus = System.Drawing.Color.Gray
        Me.BtnElectionListWide.BackFocusImage = Nothing
        Me.BtnElectionListWide.DisenabledImage = Nothing
        Me.BtnElectionListWide.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnElectionListWide.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnElectionListWide.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnElectionListWide.IsInvertView = False
        Me.BtnElectionListWide.Location = New System.Drawing.Point(560, 338)
        Me.BtnElectionListWide.Name = "BtnElectionListWide"
        Me.BtnElectionListWide.PaintFocusFrame = True
        Me.BtnElectionListWide.Size = New System.Drawing.Size(22, 224)
        Me.BtnElectionListWide.TabIndex = 3
        Me.BtnElectionListWide.Text = ">"
        Me.BtnElectionListWide.UseKeyFocusArrow = False
        Me.BtnElectionListWide.UseKeyFocusEnter = False
        Me.BtnElectionListWide.UseKeyFocusTab = True
        Me.BtnElectionListWide.UseVisualStyleBackColor = True
        Me.BtnElectionListWide.Visible = False
        '
        'PnlPersonal
        '
        Me.PnlPersonal.BorderColor = System.Drawing.Color.Black
        Me.PnlPersonal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlPersonal.BorderWidth = 1
        Me.PnlPersonal.Controls.Add(Me.TxtPersonNumber)
        Me.PnlPersonal.Controls.Add(Me.LblHNameKana)
        Me.PnlPersonal.Controls.Add(Me.LblHCountingName)
        Me.PnlPersonal.Controls.Add(Me.LblCountingName)
        Me.PnlPersonal.Controls.Add(Me.BtnSearch)
        Me.PnlPersonal.Controls.Add(Me.LblAddress2)
        Me.PnlPersonal.Controls.Add(Me.LblAddress1)
        Me.PnlPersonal.Controls.Add(Me.LblHAddress)
        Me.PnlPersonal.Controls.Add(Me.LblSex)
        Me.PnlPersonal.Controls.Add(Me.LblHSex)
        Me.PnlPersonal.Controls.Add(Me.LblAge)
        Me.PnlPersonal.Controls.Add(Me.LblHAge)
        Me.PnlPersonal.Controls.Add(Me.TxtBirthday)
        Me.PnlPersonal.Controls.Add(Me.LblHBirthday)
        Me.PnlPersonal.Controls.Add(Me.LblNameKanji)
        Me.PnlPersonal.Controls.Add(Me.LblHNameKanji)
        Me.PnlPersonal.Controls.Add(Me.TxtNameKana)
        Me.PnlPersonal.Controls.Add(Me.LblPollsName)
        Me.PnlPersonal.Controls.Add(Me.LblHPollsName)
        Me.PnlPersonal.Location = New System.Drawing.Point(10, 132)
        Me.PnlPersonal.Name = "PnlPersonal"
        Me.PnlPersonal.Size = New System.Drawing.Size(572, 200)
        Me.PnlPersonal.TabIndex = 1
        '
        'TxtPersonNumber
        '
        Me.TxtPersonNumber.BackColor = System.Drawing.Color.White
        Me.TxtPersonNumber.BackFocusColor = System.Drawing.Color.White
        Me.TxtPersonNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPersonNumber.FocusAllSelect = False
        Me.TxtPersonNumber.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPersonNumber.ForeColor = System.Drawing.Color.Black
        Me.TxtPersonNumber.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtPersonNumber.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPersonNumber.ImeModeFixed = System.Windows.Forms.ImeMode.Disable
        Me.TxtPersonNumber.Location = New System.Drawing.Point(88, 111)
        Me.TxtPersonNumber.MaxLength = 8
        Me.TxtPersonNumber.Name = "TxtPersonNumber"
        Me.TxtPersonNumber.NeedValue = False
        Me.TxtPersonNumber.PermitChars = "0123456789"
        Me.TxtPersonNumber.Size = New System.Drawing.Size(183, 28)
        Me.TxtPersonNumber.TabIndex = 50
        Me.TxtPersonNumber.Text = "01234"
        Me.TxtPersonNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtPersonNumber.UseKeyFocusEnter = False
        Me.TxtPersonNumber.UseKeyFocusTab = True
        Me.TxtPersonNumber.UseReadOnlyColor = True
        '
        'LblHNameKana
        '
        Me.LblHNameKana.BackColor = System.Drawing.Color.Transparent
        Me.LblHNameKana.Location = New System.Drawing.Point(4, 37)
        Me.LblHNameKana.Name = "LblHNameKana"
        Me.LblHNameKana.Size = New System.Drawing.Size(78, 71)
        Me.LblHNameKana.TabIndex = 34
        Me.LblHNameKana.Text = "法人名"
        Me.LblHNameKana.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblHCountingName
        '
        Me.LblHCountingName.AutoSize = True
        Me.LblHCountingName.BackColor = System.Drawing.Color.Transparent
        Me.LblHCountingName.Location = New System.Drawing.Point(330, 13)
        Me.LblHCountingName.Name = "LblHCountingName"
        Me.LblHCountingName.Size = New System.Drawing.Size(67, 15)
        Me.LblHCountingName.TabIndex = 49
        Me.LblHCountingName.Text = "開票区名"
        Me.LblHCountingName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblCountingName
        '
        Me.LblCountingName.BackColor = System.Drawing.Color.Transparent
        Me.LblCountingName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCountingName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblCountingName.Location = New System.Drawing.Point(403, 7)
        Me.LblCountingName.Name = "LblCountingName"
        Me.LblCountingName.Size = New System.Drawing.Size(163, 27)
        Me.LblCountingName.TabIndex = 47
        Me.LblCountingName.Text = "第１開票区"
        Me.LblCountingName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnSearch
        '
        Me.BtnSearch.BackColor = System.Drawing.Color.DimGray
        Me.BtnSearch.BackFocus = System.Drawing.Color.DimGray
        Me.BtnSearch.BackFocusImage = Nothing
        Me.BtnSearch.DisenabledImage = Nothing
        Me.BtnSearch.FocusFont = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSearch.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSearch.ForeColor = System.Drawing.Color.White
        Me.BtnSearch.ForeFocusColor = System.Drawing.Color.White
        Me.BtnSearch.IsInvertView = False
        Me.BtnSearch.Location = New System.Drawing.Point(490, 74)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.PaintFocusFrame = True
        Me.BtnSearch.Size = New System.Drawing.Size(75, 64)
        Me.BtnSearch.TabIndex = 2
        Me.BtnSearch.Text = SEARCH_TEXT_NORMAL
        Me.BtnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnSearch.UseKeyFocusArrow = False
        Me.BtnSearch.UseKeyFocusEnter = False
        Me.BtnSearch.UseKeyFocusTab = True
        Me.BtnSearch.UseVisualStyleBackColor = False
        '
        'LblAddress2
        '
        Me.LblAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAddress2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAddress2.Location = New System.Drawing.Point(88, 168)
        Me.LblAddress2.Name = "LblAddress2"
        Me.LblAddress2.Size = New System.Drawing.Size(478, 27)
        Me.LblAddress2.TabIndex = 46
        Me.LblAddress2.Text = "東京都千代田区永田町1-6-1"
        Me.LblAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblAddress1
        '
        Me.LblAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAddress1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAddress1.Location = New System.Drawing.Point(88, 142)
        Me.LblAddress1.Name = "LblAddress1"
        Me.LblAddress1.Size = New System.Drawing.Size(478, 27)
        Me.LblAddress1.TabIndex = 45
        Me.LblAddress1.Text = "東京都千代田区永田町1-6-1"
        Me.LblAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHAddress
        '
        Me.LblHAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblHAddress.Location = New System.Drawing.Point(4, 141)
        Me.LblHAddress.Name = "LblHAddress"
        Me.LblHAddress.Size = New System.Drawing.Size(78, 55)
        Me.LblHAddress.TabIndex = 44
        Me.LblHAddress.Text = "住　所"
        Me.LblHAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblSex
        '
        Me.LblSex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSex.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblSex.Location = New System.Drawing.Point(428, 111)
        Me.LblSex.Name = "LblSex"
        Me.LblSex.Size = New System.Drawing.Size(59, 28)
        Me.LblSex.TabIndex = 43
        Me.LblSex.Text = "男"
        Me.LblSex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblSex.Visible = False
        '
        'LblHSex
        '
        Me.LblHSex.AutoSize = True
        Me.LblHSex.Location = New System.Drawing.Point(385, 118)
        Me.LblHSex.Name = "LblHSex"
        Me.LblHSex.Size = New System.Drawing.Size(37, 15)
        Me.LblHSex.TabIndex = 42
        Me.LblHSex.Text = "性別"
        Me.LblHSex.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LblHSex.Visible = False
        '
        'LblAge
        '
        Me.LblAge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAge.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAge.Location = New System.Drawing.Point(321, 111)
        Me.LblAge.Name = "LblAge"
        Me.LblAge.Size = New System.Drawing.Size(50, 28)
        Me.LblAge.TabIndex = 41
        Me.LblAge.Text = "62"
        Me.LblAge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblAge.Visible = False
        '
        'LblHAge
        '
        Me.LblHAge.AutoSize = True
        Me.LblHAge.Location = New System.Drawing.Point(278, 117)
        Me.LblHAge.Name = "LblHAge"
        Me.LblHAge.Size = New System.Drawing.Size(37, 15)
        Me.LblHAge.TabIndex = 40
        Me.LblHAge.Text = "年齢"
        Me.LblHAge.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.LblHAge.Visible = False
        '
        'TxtBirthday
        '
        Me.TxtBirthday.BackColor = System.Drawing.Color.White
        Me.TxtBirthday.BackFocusColor = System.Drawing.Color.White
        Me.TxtBirthday.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBirthday.FocusAllSelect = False
        Me.TxtBirthday.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBirthday.ForeColor = System.Drawing.Color.Black
        Me.TxtBirthday.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtBirthday.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtBirthday.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
        Me.TxtBirthday.Location = New System.Drawing.Point(88, 111)
        Me.TxtBirthday.MaxLength = 20
        Me.TxtBirthday.Name = "TxtBirthday"
        Me.TxtBirthday.NeedValue = False
        Me.TxtBirthday.PermitChars = ""
        Me.TxtBirthday.Size = New System.Drawing.Size(183, 28)
        Me.TxtBirthday.TabIndex = 1
        Me.TxtBirthday.Text = "昭和22年2月11日"
        Me.TxtBirthday.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtBirthday.UseKeyFocusEnter = False
        Me.TxtBirthday.UseKeyFocusTab = True
        Me.TxtBirthday.UseReadOnlyColor = True
        Me.TxtBirthday.Visible = False
        '
        'LblHBirthday
        '
        Me.LblHBirthday.BackColor = System.Drawing.Color.Transparent
        Me.LblHBirthday.Location = New System.Drawing.Point(4, 111)
        Me.LblHBirthday.Name = "LblHBirthday"
        Me.LblHBirthday.Size = New System.Drawing.Size(78, 28)
        Me.LblHBirthday.TabIndex = 38
        Me.LblHBirthday.Text = "会員番号"
        Me.LblHBirthday.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblNameKanji
        '
        Me.LblNameKanji.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNameKanji.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblNameKanji.Location = New System.Drawing.Point(88, 70)
        Me.LblNameKanji.Name = "LblNameKanji"
        Me.LblNameKanji.Size = New System.Drawing.Size(399, 38)
        Me.LblNameKanji.TabIndex = 37
        Me.LblNameKanji.Text = "鳩山　由紀夫"
        Me.LblNameKanji.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHNameKanji
        '
        Me.LblHNameKanji.BackColor = System.Drawing.Color.Transparent
        Me.LblHNameKanji.Location = New System.Drawing.Point(4, 71)
        Me.LblHNameKanji.Name = "LblHNameKanji"
        Me.LblHNameKanji.Size = New System.Drawing.Size(78, 38)
        Me.LblHNameKanji.TabIndex = 36
        Me.LblHNameKanji.Text = "法人名"
        Me.LblHNameKanji.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblHNameKanji.Visible = False
        '
        'TxtNameKana
        '
        Me.TxtNameKana.BackColor = System.Drawing.Color.White
        Me.TxtNameKana.BackFocusColor = System.Drawing.Color.White
        Me.TxtNameKana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNameKana.FocusAllSelect = False
        Me.TxtNameKana.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtNameKana.ForeColor = System.Drawing.Color.Black
        Me.TxtNameKana.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtNameKana.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
        Me.TxtNameKana.Location = New System.Drawing.Point(88, 37)
        Me.TxtNameKana.Name = "TxtNameKana"
        Me.TxtNameKana.NeedValue = False
        Me.TxtNameKana.PermitChars = ""
        Me.TxtNameKana.Size = New System.Drawing.Size(478, 34)
        Me.TxtNameKana.TabIndex = 0
        Me.TxtNameKana.Text = "ﾊﾄﾔﾏ ﾕｷｵ"
        Me.TxtNameKana.UseKeyFocusEnter = False
        Me.TxtNameKana.UseKeyFocusTab = True
        Me.TxtNameKana.UseReadOnlyColor = True
        '
        'LblPollsName
        '
        Me.LblPollsName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPollsName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblPollsName.Location = New System.Drawing.Point(88, 7)
        Me.LblPollsName.Name = "LblPollsName"
        Me.LblPollsName.Size = New System.Drawing.Size(236, 27)
        Me.LblPollsName.TabIndex = 33
        Me.LblPollsName.Text = "第１８投票区"
        Me.LblPollsName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHPollsName
        '
        Me.LblHPollsName.BackColor = System.Drawing.Color.Transparent
        Me.LblHPollsName.Location = New System.Drawing.Point(4, 7)
        Me.LblHPollsName.Name = "LblHPollsName"
        Me.LblHPollsName.Size = New System.Drawing.Size(78, 27)
        Me.LblHPollsName.TabIndex = 32
        Me.LblHPollsName.Text = "対照所"
        Me.LblHPollsName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblStateBar
        '
        Me.LblStateBar.BackColor = System.Drawing.Color.Transparent
        Me.LblStateBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblStateBar.Location = New System.Drawing.Point(0, 628)
        Me.LblStateBar.Name = "LblStateBar"
        Me.LblStateBar.Size = New System.Drawing.Size(774, 22)
        Me.LblStateBar.TabIndex = 33
        Me.LblStateBar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PnlNumber
        '
        Me.PnlNumber.BorderColor = System.Drawing.Color.Black
        Me.PnlNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlNumber.BorderWidth = 1
        Me.PnlNumber.Controls.Add(Me.LblIcoExeDayID)
        Me.PnlNumber.Controls.Add(Me.LblIcoSexCode)
        Me.PnlNumber.Controls.Add(Me.LblIcoLineNum)
        Me.PnlNumber.Controls.Add(Me.LblIcoPageNum)
        Me.PnlNumber.Controls.Add(Me.LblIcoBookNum)
        Me.PnlNumber.Controls.Add(Me.LblPollsCode)
        Me.PnlNumber.Controls.Add(Me.TxtSexCode)
        Me.PnlNumber.Controls.Add(Me.LblSexCode)
        Me.PnlNumber.Controls.Add(Me.TxtExeDayID)
        Me.PnlNumber.Controls.Add(Me.LblExeDayID)
        Me.PnlNumber.Controls.Add(Me.TxtLineNum)
        Me.PnlNumber.Controls.Add(Me.TxtPageNum)
        Me.PnlNumber.Controls.Add(Me.TxtBookNum)
        Me.PnlNumber.Controls.Add(Me.LblLineNum)
        Me.PnlNumber.Controls.Add(Me.LblPageNum)
        Me.PnlNumber.Controls.Add(Me.LblBookNum)
        Me.PnlNumber.Controls.Add(Me.TxtPollsCode)
        Me.PnlNumber.Controls.Add(Me.LblIcoPollsCode)
        Me.PnlNumber.Location = New System.Drawing.Point(10, 56)
        Me.PnlNumber.Name = "PnlNumber"
        Me.PnlNumber.Size = New System.Drawing.Size(572, 71)
        Me.PnlNumber.TabIndex = 0
        '
        'LblIcoExeDayID
        '
        Me.LblIcoExeDayID.BackColor = System.Drawing.Color.Transparent
        Me.LblIcoExeDayID.Location = New System.Drawing.Point(473, 4)
        Me.LblIcoExeDayID.Name = "LblIcoExeDayID"
        Me.LblIcoExeDayID.Size = New System.Drawing.Size(27, 30)
        Me.LblIcoExeDayID.TabIndex = 38
        '
        'LblIcoSexCode
        '
        Me.LblIcoSexCode.BackColor = System.Drawing.Color.Transparent
        Me.LblIcoSexCode.Location = New System.Drawing.Point(387, 4)
        Me.LblIcoSexCode.Name = "LblIcoSexCode"
        Me.LblIcoSexCode.Size = New System.Drawing.Size(27, 30)
        Me.LblIcoSexCode.TabIndex = 37
        '
        'LblIcoLineNum
        '
        Me.LblIcoLineNum.BackColor = System.Drawing.Color.Transparent
        Me.LblIcoLineNum.Location = New System.Drawing.Point(291, 4)
        Me.LblIcoLineNum.Name = "LblIcoLineNum"
        Me.LblIcoLineNum.Size = New System.Drawing.Size(27, 30)
        Me.LblIcoLineNum.TabIndex = 36
        '
        'LblIcoPageNum
        '
        Me.LblIcoPageNum.BackColor = System.Drawing.Color.Transparent
        Me.LblIcoPageNum.Location = New System.Drawing.Point(195, 4)
        Me.LblIcoPageNum.Name = "LblIcoPageNum"
        Me.LblIcoPageNum.Size = New System.Drawing.Size(27, 30)
        Me.LblIcoPageNum.TabIndex = 35
        '
        'LblIcoBookNum
        '
        Me.LblIcoBookNum.BackColor = System.Drawing.Color.Transparent
        Me.LblIcoBookNum.Location = New System.Drawing.Point(100, 4)
        Me.LblIcoBookNum.Name = "LblIcoBookNum"
        Me.LblIcoBookNum.Size = New System.Drawing.Size(27, 30)
        Me.LblIcoBookNum.TabIndex = 34
        '
        'LblPollsCode
        '
        Me.LblPollsCode.BackColor = System.Drawing.Color.Transparent
        Me.LblPollsCode.Location = New System.Drawing.Point(33, 4)
        Me.LblPollsCode.Name = "LblPollsCode"
        Me.LblPollsCode.Size = New System.Drawing.Size(61, 30)
        Me.LblPollsCode.TabIndex = 33
        Me.LblPollsCode.Text = "投票区"
        Me.LblPollsCode.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtSexCode
        '
        Me.TxtSexCode.BackColor = System.Drawing.Color.White
        Me.TxtSexCode.BackFocusColor = System.Drawing.Color.White
        Me.TxtSexCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSexCode.FocusAllSelect = False
        Me.TxtSexCode.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtSexCode.ForeColor = System.Drawing.Color.Black
        Me.TxtSexCode.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtSexCode.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtSexCode.ImeModeFixed = System.Windows.Forms.ImeMode.Disable
        Me.TxtSexCode.Location = New System.Drawing.Point(387, 37)
        Me.TxtSexCode.Name = "TxtSexCode"
        Me.TxtSexCode.NeedValue = False
        Me.TxtSexCode.PermitChars = "0123456789"
        Me.TxtSexCode.Size = New System.Drawing.Size(80, 28)
        Me.TxtSexCode.TabIndex = 4
        Me.TxtSexCode.Text = BARCODE_ELECTION_ID_FORMAT
        Me.TxtSexCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtSexCode.UseKeyFocusEnter = False
        Me.TxtSexCode.UseKeyFocusTab = True
        Me.TxtSexCode.UseReadOnlyColor = True
        '
        'LblSexCode
        '
        Me.LblSexCode.BackColor = System.Drawing.Color.Transparent
        Me.LblSexCode.Location = New System.Drawing.Point(416, 4)
        Me.LblSexCode.Name = "LblSexCode"
        Me.LblSexCode.Size = New System.Drawing.Size(51, 30)
        Me.LblSexCode.TabIndex = 32
        Me.LblSexCode.Text = "性別"
        Me.LblSexCode.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtExeDayID
        '
        Me.TxtExeDayID.BackColor = System.Drawing.Color.White
        Me.TxtExeDayID.BackFocusColor = System.Drawing.Color.White
        Me.TxtExeDayID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtExeDayID.FocusAllSelect = False
        Me.TxtExeDayID.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtExeDayID.ForeColor = System.Drawing.Color.Black
        Me.TxtExeDayID.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtExeDayID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtExeDayID.ImeModeFixed = System.Windows.Forms.ImeMode.Disable
        Me.TxtExeDayID.Location = New System.Drawing.Point(473, 37)
        Me.TxtExeDayID.Name = "TxtExeDayID"
        Me.TxtExeDayID.NeedValue = False
        Me.TxtExeDayID.PermitChars = "0123456789"
        Me.TxtExeDayID.Size = New System.Drawing.Size(90, 28)
        Me.TxtExeDayID.TabIndex = 5
        Me.TxtExeDayID.Text = BARCODE_ELECTION_ID_FORMAT
        Me.TxtExeDayID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtExeDayID.UseKeyFocusEnter = False
        Me.TxtExeDayID.UseKeyFocusTab = True
        Me.TxtExeDayID.UseReadOnlyColor = True
        '
        'LblExeDayID
        '
        Me.LblExeDayID.BackColor = System.Drawing.Color.Transparent
        Me.LblExeDayID.Location = New System.Drawing.Point(503, 4)
        Me.LblExeDayID.Name = "LblExeDayID"
        Me.LblExeDayID.Size = New System.Drawing.Size(60, 30)
        Me.LblExeDayID.TabIndex = 30
        Me.LblExeDayID.Text = "執行日"
        Me.LblExeDayID.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtLineNum
        '
        Me.TxtLineNum.BackColor = System.Drawing.Color.White
        Me.TxtLineNum.BackFocusColor = System.Drawing.Color.White
        Me.TxtLineNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLineNum.FocusAllSelect = False
        Me.TxtLineNum.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtLineNum.ForeColor = System.Drawing.Color.Black
        Me.TxtLineNum.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtLineNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtLineNum.ImeModeFixed = System.Windows.Forms.ImeMode.Disable
        Me.TxtLineNum.Location = New System.Drawing.Point(291, 37)
        Me.TxtLineNum.Name = "TxtLineNum"
        Me.TxtLineNum.NeedValue = False
        Me.TxtLineNum.PermitChars = "0123456789"
        Me.TxtLineNum.Size = New System.Drawing.Size(90, 28)
        Me.TxtLineNum.TabIndex = 3
        Me.TxtLineNum.Text = "01234"
        Me.TxtLineNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtLineNum.UseKeyFocusEnter = False
        Me.TxtLineNum.UseKeyFocusTab = True
        Me.TxtLineNum.UseReadOnlyColor = True
        '
        'TxtPageNum
        '
        Me.TxtPageNum.BackColor = System.Drawing.Color.White
        Me.TxtPageNum.BackFocusColor = System.Drawing.Color.White
        Me.TxtPageNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPageNum.FocusAllSelect = False
        Me.TxtPageNum.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPageNum.ForeColor = System.Drawing.Color.Black
        Me.TxtPageNum.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtPageNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPageNum.ImeModeFixed = System.Windows.Forms.ImeMode.Disable
        Me.TxtPageNum.Location = New System.Drawing.Point(195, 37)
        Me.TxtPageNum.Name = "TxtPageNum"
        Me.TxtPageNum.NeedValue = False
        Me.TxtPageNum.PermitChars = "0123456789"
        Me.TxtPageNum.Size = New System.Drawing.Size(90, 28)
        Me.TxtPageNum.TabIndex = 2
        Me.TxtPageNum.Text = "01234"
        Me.TxtPageNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtPageNum.UseKeyFocusEnter = False
        Me.TxtPageNum.UseKeyFocusTab = True
        Me.TxtPageNum.UseReadOnlyColor = True
        '
        'TxtBookNum
        '
        Me.TxtBookNum.BackColor = System.Drawing.Color.White
        Me.TxtBookNum.BackFocusColor = System.Drawing.Color.White
        Me.TxtBookNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBookNum.FocusAllSelect = False
        Me.TxtBookNum.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtBookNum.ForeColor = System.Drawing.Color.Black
        Me.TxtBookNum.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtBookNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtBookNum.ImeModeFixed = System.Windows.Forms.ImeMode.Disable
        Me.TxtBookNum.Location = New System.Drawing.Point(100, 37)
        Me.TxtBookNum.Name = "TxtBookNum"
        Me.TxtBookNum.NeedValue = False
        Me.TxtBookNum.PermitChars = "0123456789"
        Me.TxtBookNum.Size = New System.Drawing.Size(90, 28)
        Me.TxtBookNum.TabIndex = 1
        Me.TxtBookNum.Text = "01234"
        Me.TxtBookNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtBookNum.UseKeyFocusEnter = False
        Me.TxtBookNum.UseKeyFocusTab = True
        Me.TxtBookNum.UseReadOnlyColor = True
        '
        'LblLineNum
        '
        Me.LblLineNum.BackColor = System.Drawing.Color.Transparent
        Me.LblLineNum.Location = New System.Drawing.Point(320, 4)
        Me.LblLineNum.Name = "LblLineNum"
        Me.LblLineNum.Size = New System.Drawing.Size(61, 30)
        Me.LblLineNum.TabIndex = 26
        Me.LblLineNum.Text = "行番号"
        Me.LblLineNum.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblPageNum
        '
        Me.LblPageNum.BackColor = System.Drawing.Color.Transparent
        Me.LblPageNum.Location = New System.Drawing.Point(224, 4)
        Me.LblPageNum.Name = "LblPageNum"
        Me.LblPageNum.Size = New System.Drawing.Size(61, 30)
        Me.LblPageNum.TabIndex = 25
        Me.LblPageNum.Text = "ページ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "番号"
        Me.LblPageNum.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblBookNum
        '
        Me.LblBookNum.BackColor = System.Drawing.Color.Transparent
        Me.LblBookNum.Location = New System.Drawing.Point(129, 4)
        Me.LblBookNum.Name = "LblBookNum"
        Me.LblBookNum.Size = New System.Drawing.Size(61, 30)
        Me.LblBookNum.TabIndex = 24
        Me.LblBookNum.Text = "簿冊"
        Me.LblBookNum.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TxtPollsCode
        '
        Me.TxtPollsCode.BackColor = System.Drawing.Color.White
        Me.TxtPollsCode.BackFocusColor = System.Drawing.Color.White
        Me.TxtPollsCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPollsCode.FocusAllSelect = False
        Me.TxtPollsCode.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPollsCode.ForeColor = System.Drawing.Color.Black
        Me.TxtPollsCode.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtPollsCode.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TxtPollsCode.ImeModeFixed = System.Windows.Forms.ImeMode.Disable
        Me.TxtPollsCode.Location = New System.Drawing.Point(4, 37)
        Me.TxtPollsCode.Name = "TxtPollsCode"
        Me.TxtPollsCode.NeedValue = False
        Me.TxtPollsCode.PermitChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        Me.TxtPollsCode.Size = New System.Drawing.Size(90, 28)
        Me.TxtPollsCode.TabIndex = 0
        Me.TxtPollsCode.Tag = ""
        Me.TxtPollsCode.Text = "01234"
        Me.TxtPollsCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtPollsCode.UseKeyFocusEnter = False
        Me.TxtPollsCode.UseKeyFocusTab = True
        Me.TxtPollsCode.UseReadOnlyColor = True
        '
        'LblIcoPollsCode
        '
        Me.LblIcoPollsCode.BackColor = System.Drawing.Color.Transparent
        Me.LblIcoPollsCode.Location = New System.Drawing.Point(4, 4)
        Me.LblIcoPollsCode.Name = "LblIcoPollsCode"
        Me.LblIcoPollsCode.Size = New System.Drawing.Size(27, 30)
        Me.LblIcoPollsCode.TabIndex = 22
        '
        'PnlDetails
        '
        Me.PnlDetails.BorderColor = System.Drawing.Color.Black
        Me.PnlDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlDetails.BorderWidth = 1
        Me.PnlDetails.Controls.Add(Me.BtnFamily)
        Me.PnlDetails.Controls.Add(Me.LstChangeState)
        Me.PnlDetails.Controls.Add(Me.LstTicketState)
        Me.PnlDetails.Controls.Add(Me.LblHPersonState)
        Me.PnlDetails.Controls.Add(Me.LblHTicketState)
        Me.PnlDetails.Controls.Add(Me.LblAttribute)
        Me.PnlDetails.Controls.Add(Me.LblHAttribute)
        Me.PnlDetails.Location = New System.Drawing.Point(590, 56)
        Me.PnlDetails.Name = "PnlDetails"
        Me.PnlDetails.Size = New System.Drawing.Size(300, 276)
        Me.PnlDetails.TabIndex = 5
        '
        'BtnFamily
        '
        Me.BtnFamily.BackFocus = System.Drawing.Color.Empty
        Me.BtnFamily.BackFocusImage = Nothing
        Me.BtnFamily.DisenabledImage = Nothing
        Me.BtnFamily.FocusFont = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnFamily.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnFamily.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnFamily.IsInvertView = False
        Me.BtnFamily.Location = New System.Drawing.Point(205, 3)
        Me.BtnFamily.Name = "BtnFamily"
        Me.BtnFamily.PaintFocusFrame = True
        Me.BtnFamily.Size = New System.Drawing.Size(88, 50)
        Me.BtnFamily.TabIndex = 0
        Me.BtnFamily.Text = "世帯情報"
        Me.BtnFamily.UseKeyFocusArrow = False
        Me.BtnFamily.UseKeyFocusEnter = False
        Me.BtnFamily.UseKeyFocusTab = True
        Me.BtnFamily.UseVisualStyleBackColor = True
        Me.BtnFamily.Visible = False
        '
        'LstChangeState
        '
        Me.LstChangeState.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstChangeState.BackFocusColor = System.Drawing.Color.WhiteSmoke
        Me.LstChangeState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstChangeState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.LstChangeState.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstChangeState.ForeColor = System.Drawing.Color.Black
        Me.LstChangeState.ForeFocusColor = System.Drawing.Color.Black
        Me.LstChangeState.FormattingEnabled = True
        Me.LstChangeState.ItemHeight = 15
        Me.LstChangeState.Location = New System.Drawing.Point(3, 129)
        Me.LstChangeState.Name = "LstChangeState"
        Me.LstChangeState.NeedValue = False
        Me.LstChangeState.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Me.LstChangeState.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.LstChangeState.Size = New System.Drawing.Size(290, 137)
        Me.LstChangeState.TabIndex = 2
        Me.LstChangeState.UseKeyFocusEnter = False
        Me.LstChangeState.UseKeyFocusTab = True
        '
        'LstTicketState
        '
        Me.LstTicketState.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstTicketState.BackFocusColor = System.Drawing.Color.WhiteSmoke
        Me.LstTicketState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstTicketState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LstTicketState.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstTicketState.ForeColor = System.Drawing.Color.Black
        Me.LstTicketState.ForeFocusColor = System.Drawing.Color.Black
        Me.LstTicketState.FormattingEnabled = True
        Me.LstTicketState.ItemHeight = 15
        Me.LstTicketState.Location = New System.Drawing.Point(3, 59)
        Me.LstTicketState.Name = "LstTicketState"
        Me.LstTicketState.NeedValue = False
        Me.LstTicketState.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Me.LstTicketState.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.LstTicketState.Size = New System.Drawing.Size(290, 47)
        Me.LstTicketState.TabIndex = 1
        Me.LstTicketState.UseKeyFocusEnter = False
        Me.LstTicketState.UseKeyFocusTab = True
        '
        'LblHPersonState
        '
        Me.LblHPersonState.AutoSize = True
        Me.LblHPersonState.Location = New System.Drawing.Point(3, 111)
        Me.LblHPersonState.Name = "LblHPersonState"
        Me.LblHPersonState.Size = New System.Drawing.Size(97, 15)
        Me.LblHPersonState.TabIndex = 37
        Me.LblHPersonState.Text = "本人異動情報"
        '
        'LblHTicketState
        '
        Me.LblHTicketState.AutoSize = True
        Me.LblHTicketState.Location = New System.Drawing.Point(3, 41)
        Me.LblHTicketState.Name = "LblHTicketState"
        Me.LblHTicketState.Size = New System.Drawing.Size(112, 15)
        Me.LblHTicketState.TabIndex = 36
        Me.LblHTicketState.Text = "入場券配布状況"
        '
        'LblAttribute
        '
        Me.LblAttribute.BackColor = System.Drawing.Color.Transparent
        Me.LblAttribute.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblAttribute.Location = New System.Drawing.Point(91, 4)
        Me.LblAttribute.Name = "LblAttribute"
        Me.LblAttribute.Size = New System.Drawing.Size(108, 24)
        Me.LblAttribute.TabIndex = 34
        Me.LblAttribute.Text = "一般"
        Me.LblAttribute.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHAttribute
        '
        Me.LblHAttribute.AutoSize = True
        Me.LblHAttribute.Location = New System.Drawing.Point(3, 9)
        Me.LblHAttribute.Name = "LblHAttribute"
        Me.LblHAttribute.Size = New System.Drawing.Size(70, 15)
        Me.LblHAttribute.TabIndex = 0
        Me.LblHAttribute.Text = "地区コード"
        '
        'PnlAccept
        '
        Me.PnlAccept.BorderColor = System.Drawing.Color.Black
        Me.PnlAccept.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlAccept.BorderWidth = 1
        Me.PnlAccept.Controls.Add(Me.BtnAccept)
        Me.PnlAccept.Location = New System.Drawing.Point(590, 338)
        Me.PnlAccept.Name = "PnlAccept"
        Me.PnlAccept.Size = New System.Drawing.Size(300, 224)
        Me.PnlAccept.TabIndex = 6
        '
        'BtnAccept
        '
        Me.BtnAccept.BackColor = System.Drawing.Color.DimGray
        Me.BtnAccept.BackFocus = System.Drawing.Color.DimGray
        Me.BtnAccept.BackFocusImage = Nothing
        Me.BtnAccept.DisenabledImage = Nothing
        Me.BtnAccept.FocusFont = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAccept.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAccept.ForeColor = System.Drawing.Color.White
        Me.BtnAccept.ForeFocusColor = System.Drawing.Color.White
        Me.BtnAccept.IsInvertView = False
        Me.BtnAccept.Location = New System.Drawing.Point(205, 135)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.PaintFocusFrame = True
        Me.BtnAccept.Size = New System.Drawing.Size(88, 82)
        Me.BtnAccept.TabIndex = 5
        Me.BtnAccept.Text = "受付"
        Me.BtnAccept.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnAccept.UseKeyFocusArrow = False
        Me.BtnAccept.UseKeyFocusEnter = False
        Me.BtnAccept.UseKeyFocusTab = True
        Me.BtnAccept.UseVisualStyleBackColor = False
        '
        'LblPrinter
        '
        Me.LblPrinter.BackColor = System.Drawing.Color.Transparent
        Me.LblPrinter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblPrinter.ForeColor = System.Drawing.Color.Black
        Me.LblPrinter.Location = New System.Drawing.Point(775, 628)
        Me.LblPrinter.Name = "LblPrinter"
        Me.LblPrinter.Size = New System.Drawing.Size(103, 22)
        Me.LblPrinter.TabIndex = 37
        Me.LblPrinter.Text = PRINT_LABEL_USE
        Me.LblPrinter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblVoterEnabled
        '
        Me.LblVoterEnabled.BackColor = System.Drawing.Color.Yellow
        Me.LblVoterEnabled.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblVoterEnabled.Location = New System.Drawing.Point(878, 628)
        Me.LblVoterEnabled.Name = "LblVoterEnabled"
        Me.LblVoterEnabled.Size = New System.Drawing.Size(22, 22)
        Me.LblVoterEnabled.TabIndex = 38
        '
        'TipVoterEnabled
        '
        Me.TipVoterEnabled.AutoPopDelay = 50000
        Me.TipVoterEnabled.InitialDelay = 500
        Me.TipVoterEnabled.ReshowDelay = 100
        '
        'BtnElectionListNarrow
        '
        Me.BtnElectionListNarrow.BackFocus = System.Drawing.Color.Gray
        Me.BtnElectionListNarrow.BackFocusImage = Nothing
        Me.BtnElectionListNarrow.DisenabledImage = Nothing
        Me.BtnElectionListNarrow.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnElectionListNarrow.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnElectionListNarrow.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnElectionListNarrow.IsInvertView = False
        Me.BtnElectionListNarrow.Location = New System.Drawing.Point(868, 338)
        Me.BtnElectionListNarrow.Name = "BtnElectionListNarrow"
        Me.BtnElectionListNarrow.PaintFocusFrame = True
        Me.BtnElectionListNarrow.Size = New System.Drawing.Size(22, 224)
        Me.BtnElectionListNarrow.TabIndex = 4
        Me.BtnElectionListNarrow.Text = "<"
        Me.BtnElectionListNarrow.UseKeyFocusArrow = False
        Me.BtnElectionListNarrow.UseKeyFocusEnter = False
        Me.BtnElectionListNarrow.UseKeyFocusTab = True
        Me.BtnElectionListNarrow.UseVisualStyleBackColor = True
        Me.BtnElectionListNarrow.Visible = False
        '
        'TimNow
        '
        Me.TimNow.Interval = 45000
        '
        'PnlHomeDeputy
        '
        Me.PnlHomeDeputy.BackColor = System.Drawing.Color.Gainsboro
        Me.PnlHomeDeputy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlHomeDeputy.Controls.Add(Me.BtnHomeDeputyClose)
        Me.PnlHomeDeputy.Controls.Add(Me.LblHomeDeputy)
        Me.PnlHomeDeputy.Controls.Add(Me.LblHHomeDeputy)
        Me.PnlHomeDeputy.Location = New System.Drawing.Point(578, 88)
        Me.PnlHomeDeputy.Name = "PnlHomeDeputy"
        Me.PnlHomeDeputy.Size = New System.Drawing.Size(308, 58)
        Me.PnlHomeDeputy.TabIndex = 8
        Me.PnlHomeDeputy.Visible = False
        '
        'BtnHomeDeputyClose
        '
        Me.BtnHomeDeputyClose.BackColor = System.Drawing.Color.DimGray
        Me.BtnHomeDeputyClose.BackFocus = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BtnHomeDeputyClose.BackFocusImage = Nothing
        Me.BtnHomeDeputyClose.DisenabledImage = Nothing
        Me.BtnHomeDeputyClose.FocusFont = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnHomeDeputyClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnHomeDeputyClose.ForeColor = System.Drawing.Color.White
        Me.BtnHomeDeputyClose.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnHomeDeputyClose.IsInvertView = False
        Me.BtnHomeDeputyClose.Location = New System.Drawing.Point(283, 3)
        Me.BtnHomeDeputyClose.Name = "BtnHomeDeputyClose"
        Me.BtnHomeDeputyClose.PaintFocusFrame = True
        Me.BtnHomeDeputyClose.Size = New System.Drawing.Size(20, 20)
        Me.BtnHomeDeputyClose.TabIndex = 0
        Me.BtnHomeDeputyClose.Text = "×"
        Me.BtnHomeDeputyClose.UseKeyFocusArrow = False
        Me.BtnHomeDeputyClose.UseKeyFocusEnter = False
        Me.BtnHomeDeputyClose.UseKeyFocusTab = True
        Me.BtnHomeDeputyClose.UseVisualStyleBackColor = False
        Me.BtnHomeDeputyClose.Visible = False
        '
        'LblHomeDeputy
        '
        Me.LblHomeDeputy.BackColor = System.Drawing.Color.Transparent
        Me.LblHomeDeputy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblHomeDeputy.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblHomeDeputy.Location = New System.Drawing.Point(3, 26)
        Me.LblHomeDeputy.Name = "LblHomeDeputy"
        Me.LblHomeDeputy.Size = New System.Drawing.Size(300, 27)
        Me.LblHomeDeputy.TabIndex = 0
        Me.LblHomeDeputy.Text = "鳩山　幸"
        Me.LblHomeDeputy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHHomeDeputy
        '
        Me.LblHHomeDeputy.AutoSize = True
        Me.LblHHomeDeputy.BackColor = System.Drawing.Color.Transparent
        Me.LblHHomeDeputy.Location = New System.Drawing.Point(3, 3)
        Me.LblHHomeDeputy.Name = "LblHHomeDeputy"
        Me.LblHHomeDeputy.Size = New System.Drawing.Size(142, 15)
        Me.LblHHomeDeputy.TabIndex = 1
        Me.LblHHomeDeputy.Text = "在宅代理補助者氏名"
        '
        'TipStateBar
        '
        Me.TipStateBar.AutoPopDelay = 50000
        Me.TipStateBar.InitialDelay = 500
        Me.TipStateBar.ReshowDelay = 100
        '
        'FormBasisAccept
        '
        Me.ClientSize = New System.Drawing.Size(907, 652)
        Me.Controls.Add(Me.PnlHomeDeputy)
        Me.Controls.Add(Me.BtnElectionListNarrow)
        Me.Controls.Add(Me.LblVoterEnabled)
        Me.Controls.Add(Me.LblPrinter)
        Me.Controls.Add(Me.PnlAccept)
        Me.Controls.Add(Me.PnlDetails)
        Me.Controls.Add(Me.PnlNumber)
        Me.Controls.Add(Me.LblStateBar)
        Me.Controls.Add(Me.PnlPersonal)
        Me.Controls.Add(Me.BtnElectionListWide)
        Me.Controls.Add(Me.DgvElectionList)
        Me.Controls.Add(Me.PnlTitle)
        Me.Controls.Add(Me.FunctionButtons)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormBasisAccept"
        Me.Text = BARCODE_ELECTION_ID_FORMAT
        Me.PnlTitle.ResumeLayout(False)
        CType(Me.DgvElectionList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlPersonal.ResumeLayout(False)
        Me.PnlPersonal.PerformLayout()
        Me.PnlNumber.ResumeLayout(False)
        Me.PnlDetails.ResumeLayout(False)
        Me.PnlDetails.PerformLayout()
        Me.PnlAccept.ResumeLayout(False)
        Me.PnlHomeDeputy.ResumeLayout(False)
        Me.PnlHomeDeputy.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
