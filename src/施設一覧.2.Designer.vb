Partial Class 施設一覧
    Inherits FormBasis

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(施設一覧))
        Me.SetButton = New ValroVio.ControlBasisButton()
        Me.FacilitiesNameRetrievalLabel = New System.Windows.Forms.Label()
        Me.FacilitiesNameRetrievalText = New ValroVio.ControlBasisTextbox()
        Me.SearchButton = New ValroVio.ControlBasisButton()
        Me.CloseButton = New ValroVio.ControlBasisButton()
        Me.DistrictListLabel = New System.Windows.Forms.Label()
        Me.FacilitiesListLabel = New System.Windows.Forms.Label()
        Me.DistrictList = New ValroVio.ControlBasisListbox()
        Me.FacilitiesList = New ValroVio.ControlBasisListbox()
        Me.BtnPrint = New ValroVio.ControlBasisButton()
        Me.HomeDivideCombobox = New ValroVio.ControlBasisCombobox()
        Me.HomeDivideLabal = New System.Windows.Forms.Label()
        Me.DistrictLabel = New System.Windows.Forms.Label()
        Me.DistrictCombobox = New ValroVio.ControlBasisCombobox()
        Me.HomeCodeTextbox = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.AutoNumberButton = New ValroVio.ControlBasisButton()
        Me.HomeNameTextbox = New ValroVio.ControlBasisTextbox()
        Me.PnlHome = New ValroVio.CustomPanel()
        Me.HomeNameLabel = New System.Windows.Forms.Label()
        Me.HomeCodeLabal = New System.Windows.Forms.Label()
        Me.AddressTwoTextbox = New ValroVio.ControlBasisTextbox()
        Me.PostSelectButton = New ValroVio.ControlBasisButton()
        Me.HonorificCombobox = New ValroVio.ControlBasisCombobox()
        Me.HonorificLabel = New System.Windows.Forms.Label()
        Me.ZIPCodeTwoTextboxNumberOnly = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.ZIPCodeOneTextboxNumberOnly = New ValroVio.ControlBasisTextboxNumberOnly()
        Me.TelephoneNumberTextboxNumberOnly = New ValroVio.ControlBasisTextbox()
        Me.AddressColumnLabel = New System.Windows.Forms.Label()
        Me.VoteManagerTextbox = New ValroVio.ControlBasisTextbox()
        Me.VoteManagerLabel = New System.Windows.Forms.Label()
        Me.TelephoneNumberLabel = New System.Windows.Forms.Label()
        Me.AddressOneTextbox = New ValroVio.ControlBasisTextbox()
        Me.AddressSelectButton = New ValroVio.ControlBasisButton()
        Me.HaihunLabel = New System.Windows.Forms.Label()
        Me.PostLabel = New System.Windows.Forms.Label()
        Me.PnlAddress = New ValroVio.CustomPanel()
        Me.FacilitiesEntryLabel = New System.Windows.Forms.Label()
        Me.BtnUpdate = New ValroVio.ControlBasisButton()
        Me.BtnClear = New ValroVio.ControlBasisButton()
        Me.BtnImportCSV = New ValroVio.ControlBasisButton()
        Me.BtnDelete = New ValroVio.ControlBasisButton()
        Me.EditPanel = New ValroVio.CustomPanel()
        Me.BtnExportCSV = New ValroVio.ControlBasisButton()
        Me.PnlHome.SuspendLayout()
        Me.EditPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'SetButton
        '
        Me.SetButton.BackFocus = System.Drawing.Color.Empty
        Me.SetButton.BackFocusImage = Nothing
        Me.SetButton.DisenabledImage = Nothing
        Me.SetButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SetButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SetButton.ForeFocusColor = System.Drawing.Color.Empty
        Me.SetButton.Image = CType(resources.GetObject("SetButton.Image"), System.Drawing.Image)
        Me.SetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SetButton.Location = New System.Drawing.Point(12, 541)
        Me.SetButton.Name = "SetButton"
        Me.SetButton.Size = New System.Drawing.Size(100, 42)
        Me.SetButton.TabIndex = 9
        Me.SetButton.Text = "決定"
        Me.SetButton.UseKeyFocusEnter = False
        Me.SetButton.UseKeyFocusTab = True
        Me.SetButton.UseVisualStyleBackColor = True
        '
        'FacilitiesNameRetrievalLabel
        '
        Me.FacilitiesNameRetrievalLabel.AutoSize = True
        Me.FacilitiesNameRetrievalLabel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FacilitiesNameRetrievalLabel.Location = New System.Drawing.Point(15, 14)
        Me.FacilitiesNameRetrievalLabel.Name = "FacilitiesNameRetrievalLabel"
        Me.FacilitiesNameRetrievalLabel.Size = New System.Drawing.Size(82, 30)
        Me.FacilitiesNameRetrievalLabel.TabIndex = 0
        Me.FacilitiesNameRetrievalLabel.Text = "施設名検索" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " (部分一致)"
        '
        'FacilitiesNameRetrievalText
        '
        Me.FacilitiesNameRetrievalText.BackColor = System.Drawing.Color.White
        Me.FacilitiesNameRetrievalText.BackFocusColor = System.Drawing.Color.White
        Me.FacilitiesNameRetrievalText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FacilitiesNameRetrievalText.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FacilitiesNameRetrievalText.ForeColor = System.Drawing.Color.Black
        Me.FacilitiesNameRetrievalText.ForeFocusColor = System.Drawing.Color.Empty
        Me.FacilitiesNameRetrievalText.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.FacilitiesNameRetrievalText.Location = New System.Drawing.Point(107, 14)
        Me.FacilitiesNameRetrievalText.Name = "FacilitiesNameRetrievalText"
        Me.FacilitiesNameRetrievalText.Size = New System.Drawing.Size(591, 30)
        Me.FacilitiesNameRetrievalText.TabIndex = 1
        Me.FacilitiesNameRetrievalText.UseKeyFocusEnter = False
        Me.FacilitiesNameRetrievalText.UseKeyFocusTab = True
        '
        'SearchButton
        '
        Me.SearchButton.BackFocus = System.Drawing.Color.Empty
        Me.SearchButton.BackFocusImage = Nothing
        Me.SearchButton.DisenabledImage = Nothing
        Me.SearchButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SearchButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SearchButton.ForeFocusColor = System.Drawing.Color.Empty
        Me.SearchButton.Image = CType(resources.GetObject("SearchButton.Image"), System.Drawing.Image)
        Me.SearchButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SearchButton.Location = New System.Drawing.Point(704, 14)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Size = New System.Drawing.Size(100, 30)
        Me.SearchButton.TabIndex = 2
        Me.SearchButton.Text = "検索"
        Me.SearchButton.UseKeyFocusEnter = False
        Me.SearchButton.UseKeyFocusTab = True
        Me.SearchButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.BackFocus = System.Drawing.Color.Empty
        Me.CloseButton.BackFocusImage = Nothing
        Me.CloseButton.DisenabledImage = Nothing
        Me.CloseButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.ForeFocusColor = System.Drawing.Color.Empty
        Me.CloseButton.Image = CType(resources.GetObject("CloseButton.Image"), System.Drawing.Image)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(930, 541)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(84, 42)
        Me.CloseButton.TabIndex = 16
        Me.CloseButton.Text = "閉じる  "
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.UseKeyFocusEnter = False
        Me.CloseButton.UseKeyFocusTab = True
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'DistrictListLabel
        '
        Me.DistrictListLabel.AutoSize = True
        Me.DistrictListLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DistrictListLabel.Location = New System.Drawing.Point(12, 66)
        Me.DistrictListLabel.Name = "DistrictListLabel"
        Me.DistrictListLabel.Size = New System.Drawing.Size(85, 19)
        Me.DistrictListLabel.TabIndex = 3
        Me.DistrictListLabel.Text = "分類一覧"
        '
        'FacilitiesListLabel
        '
        Me.FacilitiesListLabel.AutoSize = True
        Me.FacilitiesListLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FacilitiesListLabel.Location = New System.Drawing.Point(171, 66)
        Me.FacilitiesListLabel.Name = "FacilitiesListLabel"
        Me.FacilitiesListLabel.Size = New System.Drawing.Size(85, 19)
        Me.FacilitiesListLabel.TabIndex = 5
        Me.FacilitiesListLabel.Text = "施設一覧"
        '
        'DistrictList
        '
        Me.DistrictList.BackColor = System.Drawing.Color.White
        Me.DistrictList.BackFocusColor = System.Drawing.Color.White
        Me.DistrictList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DistrictList.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DistrictList.ForeColor = System.Drawing.Color.Black
        Me.DistrictList.ForeFocusColor = System.Drawing.Color.Empty
        Me.DistrictList.FormattingEnabled = True
        Me.DistrictList.ItemHeight = 19
        Me.DistrictList.Location = New System.Drawing.Point(13, 88)
        Me.DistrictList.Name = "DistrictList"
        Me.DistrictList.SelectionBackColor = System.Drawing.Color.Yellow
        Me.DistrictList.SelectionForeColor = System.Drawing.Color.Black
        Me.DistrictList.Size = New System.Drawing.Size(150, 439)
        Me.DistrictList.TabIndex = 4
        Me.DistrictList.UseKeyFocusEnter = False
        Me.DistrictList.UseKeyFocusTab = True
        '
        'FacilitiesList
        '
        Me.FacilitiesList.BackColor = System.Drawing.Color.White
        Me.FacilitiesList.BackFocusColor = System.Drawing.Color.White
        Me.FacilitiesList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FacilitiesList.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FacilitiesList.ForeColor = System.Drawing.Color.Black
        Me.FacilitiesList.ForeFocusColor = System.Drawing.Color.Empty
        Me.FacilitiesList.FormattingEnabled = True
        Me.FacilitiesList.ItemHeight = 19
        Me.FacilitiesList.Location = New System.Drawing.Point(174, 88)
        Me.FacilitiesList.Name = "FacilitiesList"
        Me.FacilitiesList.SelectionBackColor = System.Drawing.Color.Yellow
        Me.FacilitiesList.SelectionForeColor = System.Drawing.Color.Black
        Me.FacilitiesList.Size = New System.Drawing.Size(373, 439)
        Me.FacilitiesList.TabIndex = 6
        Me.FacilitiesList.UseKeyFocusEnter = False
        Me.FacilitiesList.UseKeyFocusTab = True
        '
        'BtnPrint
        '
        Me.BtnPrint.BackFocus = System.Drawing.Color.Empty
        Me.BtnPrint.BackFocusImage = Nothing
        Me.BtnPrint.DisenabledImage = Nothing
        Me.BtnPrint.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPrint.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPrint.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnPrint.Image = CType(resources.GetObject("BtnPrint.Image"), System.Drawing.Image)
        Me.BtnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrint.Location = New System.Drawing.Point(639, 541)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(113, 42)
        Me.BtnPrint.TabIndex = 13
        Me.BtnPrint.Text = "宛名印刷     "
        Me.BtnPrint.UseKeyFocusEnter = False
        Me.BtnPrint.UseKeyFocusTab = True
        Me.BtnPrint.UseVisualStyleBackColor = True
        '
        'HomeDivideCombobox
        '
        Me.HomeDivideCombobox.BackColor = System.Drawing.Color.White
        Me.HomeDivideCombobox.BackFocusColor = System.Drawing.Color.White
        Me.HomeDivideCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HomeDivideCombobox.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HomeDivideCombobox.ForeColor = System.Drawing.Color.Black
        Me.HomeDivideCombobox.ForeFocusColor = System.Drawing.Color.Empty
        Me.HomeDivideCombobox.FormattingEnabled = True
        Me.HomeDivideCombobox.Location = New System.Drawing.Point(105, 60)
        Me.HomeDivideCombobox.Name = "HomeDivideCombobox"
        Me.HomeDivideCombobox.Size = New System.Drawing.Size(221, 27)
        Me.HomeDivideCombobox.TabIndex = 4
        Me.HomeDivideCombobox.UseKeyFocusEnter = False
        Me.HomeDivideCombobox.UseKeyFocusTab = True
        '
        'HomeDivideLabal
        '
        Me.HomeDivideLabal.AutoSize = True
        Me.HomeDivideLabal.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HomeDivideLabal.Location = New System.Drawing.Point(14, 63)
        Me.HomeDivideLabal.Name = "HomeDivideLabal"
        Me.HomeDivideLabal.Size = New System.Drawing.Size(85, 19)
        Me.HomeDivideLabal.TabIndex = 3
        Me.HomeDivideLabal.Text = "施設区分"
        '
        'DistrictLabel
        '
        Me.DistrictLabel.AutoSize = True
        Me.DistrictLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DistrictLabel.Location = New System.Drawing.Point(52, 16)
        Me.DistrictLabel.Name = "DistrictLabel"
        Me.DistrictLabel.Size = New System.Drawing.Size(47, 19)
        Me.DistrictLabel.TabIndex = 1
        Me.DistrictLabel.Text = "分類"
        '
        'DistrictCombobox
        '
        Me.DistrictCombobox.BackColor = System.Drawing.Color.White
        Me.DistrictCombobox.BackFocusColor = System.Drawing.Color.White
        Me.DistrictCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DistrictCombobox.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DistrictCombobox.ForeColor = System.Drawing.Color.Black
        Me.DistrictCombobox.ForeFocusColor = System.Drawing.Color.Empty
        Me.DistrictCombobox.FormattingEnabled = True
        Me.DistrictCombobox.Location = New System.Drawing.Point(105, 13)
        Me.DistrictCombobox.Name = "DistrictCombobox"
        Me.DistrictCombobox.Size = New System.Drawing.Size(221, 27)
        Me.DistrictCombobox.TabIndex = 2
        Me.DistrictCombobox.UseKeyFocusEnter = False
        Me.DistrictCombobox.UseKeyFocusTab = True
        '
        'HomeCodeTextbox
        '
        Me.HomeCodeTextbox.BackColor = System.Drawing.Color.White
        Me.HomeCodeTextbox.BackFocusColor = System.Drawing.Color.White
        Me.HomeCodeTextbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HomeCodeTextbox.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HomeCodeTextbox.ForeColor = System.Drawing.Color.Black
        Me.HomeCodeTextbox.ForeFocusColor = System.Drawing.Color.Empty
        Me.HomeCodeTextbox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.HomeCodeTextbox.Location = New System.Drawing.Point(105, 103)
        Me.HomeCodeTextbox.MaxLength = 3
        Me.HomeCodeTextbox.Name = "HomeCodeTextbox"
        Me.HomeCodeTextbox.Size = New System.Drawing.Size(66, 27)
        Me.HomeCodeTextbox.TabIndex = 6
        Me.HomeCodeTextbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.HomeCodeTextbox.UseKeyFocusEnter = False
        Me.HomeCodeTextbox.UseKeyFocusTab = True
        '
        'AutoNumberButton
        '
        Me.AutoNumberButton.BackFocus = System.Drawing.Color.Empty
        Me.AutoNumberButton.BackFocusImage = Nothing
        Me.AutoNumberButton.DisenabledImage = Nothing
        Me.AutoNumberButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoNumberButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AutoNumberButton.ForeFocusColor = System.Drawing.Color.Empty
        Me.AutoNumberButton.Image = CType(resources.GetObject("AutoNumberButton.Image"), System.Drawing.Image)
        Me.AutoNumberButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AutoNumberButton.Location = New System.Drawing.Point(231, 99)
        Me.AutoNumberButton.Name = "AutoNumberButton"
        Me.AutoNumberButton.Size = New System.Drawing.Size(95, 33)
        Me.AutoNumberButton.TabIndex = 0
        Me.AutoNumberButton.Text = "自動発番"
        Me.AutoNumberButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AutoNumberButton.UseKeyFocusEnter = False
        Me.AutoNumberButton.UseKeyFocusTab = True
        Me.AutoNumberButton.UseVisualStyleBackColor = True
        '
        'HomeNameTextbox
        '
        Me.HomeNameTextbox.BackColor = System.Drawing.Color.White
        Me.HomeNameTextbox.BackFocusColor = System.Drawing.Color.White
        Me.HomeNameTextbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HomeNameTextbox.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HomeNameTextbox.ForeColor = System.Drawing.Color.Black
        Me.HomeNameTextbox.ForeFocusColor = System.Drawing.Color.Empty
        Me.HomeNameTextbox.Location = New System.Drawing.Point(105, 146)
        Me.HomeNameTextbox.MaxLength = 80
        Me.HomeNameTextbox.Name = "HomeNameTextbox"
        Me.HomeNameTextbox.Size = New System.Drawing.Size(349, 27)
        Me.HomeNameTextbox.TabIndex = 9
        Me.HomeNameTextbox.UseKeyFocusEnter = False
        Me.HomeNameTextbox.UseKeyFocusTab = True
        '
        'PnlHome
        '
        Me.PnlHome.BorderColor = System.Drawing.Color.Black
        Me.PnlHome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlHome.BorderWidth = 1
        Me.PnlHome.Controls.Add(Me.AutoNumberButton)
        Me.PnlHome.Location = New System.Drawing.Point(0, 1)
        Me.PnlHome.Name = "PnlHome"
        Me.PnlHome.Size = New System.Drawing.Size(460, 178)
        Me.PnlHome.TabIndex = 7
        '
        'HomeNameLabel
        '
        Me.HomeNameLabel.AutoSize = True
        Me.HomeNameLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HomeNameLabel.Location = New System.Drawing.Point(33, 148)
        Me.HomeNameLabel.Name = "HomeNameLabel"
        Me.HomeNameLabel.Size = New System.Drawing.Size(66, 19)
        Me.HomeNameLabel.TabIndex = 8
        Me.HomeNameLabel.Text = "施設名"
        '
        'HomeCodeLabal
        '
        Me.HomeCodeLabal.AutoSize = True
        Me.HomeCodeLabal.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HomeCodeLabal.Location = New System.Drawing.Point(15, 105)
        Me.HomeCodeLabal.Name = "HomeCodeLabal"
        Me.HomeCodeLabal.Size = New System.Drawing.Size(90, 19)
        Me.HomeCodeLabal.TabIndex = 5
        Me.HomeCodeLabal.Text = "施設コード"
        '
        'AddressTwoTextbox
        '
        Me.AddressTwoTextbox.BackColor = System.Drawing.Color.White
        Me.AddressTwoTextbox.BackFocusColor = System.Drawing.Color.White
        Me.AddressTwoTextbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AddressTwoTextbox.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressTwoTextbox.ForeColor = System.Drawing.Color.Black
        Me.AddressTwoTextbox.ForeFocusColor = System.Drawing.Color.Empty
        Me.AddressTwoTextbox.Location = New System.Drawing.Point(900, 589)
        Me.AddressTwoTextbox.MaxLength = 80
        Me.AddressTwoTextbox.Name = "AddressTwoTextbox"
        Me.AddressTwoTextbox.Size = New System.Drawing.Size(449, 26)
        Me.AddressTwoTextbox.TabIndex = 17
        Me.AddressTwoTextbox.UseKeyFocusEnter = False
        Me.AddressTwoTextbox.UseKeyFocusTab = True
        Me.AddressTwoTextbox.Visible = False
        '
        'PostSelectButton
        '
        Me.PostSelectButton.BackFocus = System.Drawing.Color.Empty
        Me.PostSelectButton.BackFocusImage = Nothing
        Me.PostSelectButton.DisenabledImage = Nothing
        Me.PostSelectButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PostSelectButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PostSelectButton.ForeFocusColor = System.Drawing.Color.Empty
        Me.PostSelectButton.Location = New System.Drawing.Point(290, 232)
        Me.PostSelectButton.Name = "PostSelectButton"
        Me.PostSelectButton.Size = New System.Drawing.Size(160, 30)
        Me.PostSelectButton.TabIndex = 25
        Me.PostSelectButton.Text = "住所から郵便番号を検索"
        Me.PostSelectButton.UseKeyFocusEnter = False
        Me.PostSelectButton.UseKeyFocusTab = True
        Me.PostSelectButton.UseVisualStyleBackColor = True
        '
        'HonorificCombobox
        '
        Me.HonorificCombobox.BackColor = System.Drawing.Color.White
        Me.HonorificCombobox.BackFocusColor = System.Drawing.Color.White
        Me.HonorificCombobox.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HonorificCombobox.ForeColor = System.Drawing.Color.Black
        Me.HonorificCombobox.ForeFocusColor = System.Drawing.Color.Empty
        Me.HonorificCombobox.FormattingEnabled = True
        Me.HonorificCombobox.Location = New System.Drawing.Point(59, 405)
        Me.HonorificCombobox.Name = "HonorificCombobox"
        Me.HonorificCombobox.Size = New System.Drawing.Size(82, 27)
        Me.HonorificCombobox.TabIndex = 23
        Me.HonorificCombobox.UseKeyFocusEnter = False
        Me.HonorificCombobox.UseKeyFocusTab = True
        '
        'HonorificLabel
        '
        Me.HonorificLabel.AutoSize = True
        Me.HonorificLabel.BackColor = System.Drawing.Color.Transparent
        Me.HonorificLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HonorificLabel.Location = New System.Drawing.Point(12, 408)
        Me.HonorificLabel.Name = "HonorificLabel"
        Me.HonorificLabel.Size = New System.Drawing.Size(47, 19)
        Me.HonorificLabel.TabIndex = 22
        Me.HonorificLabel.Text = "敬称"
        '
        'ZIPCodeTwoTextboxNumberOnly
        '
        Me.ZIPCodeTwoTextboxNumberOnly.BackColor = System.Drawing.Color.White
        Me.ZIPCodeTwoTextboxNumberOnly.BackFocusColor = System.Drawing.Color.White
        Me.ZIPCodeTwoTextboxNumberOnly.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZIPCodeTwoTextboxNumberOnly.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ZIPCodeTwoTextboxNumberOnly.ForeColor = System.Drawing.Color.Black
        Me.ZIPCodeTwoTextboxNumberOnly.ForeFocusColor = System.Drawing.Color.Empty
        Me.ZIPCodeTwoTextboxNumberOnly.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ZIPCodeTwoTextboxNumberOnly.Location = New System.Drawing.Point(130, 203)
        Me.ZIPCodeTwoTextboxNumberOnly.MaxLength = 4
        Me.ZIPCodeTwoTextboxNumberOnly.Name = "ZIPCodeTwoTextboxNumberOnly"
        Me.ZIPCodeTwoTextboxNumberOnly.Size = New System.Drawing.Size(63, 26)
        Me.ZIPCodeTwoTextboxNumberOnly.TabIndex = 14
        Me.ZIPCodeTwoTextboxNumberOnly.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ZIPCodeTwoTextboxNumberOnly.UseKeyFocusEnter = False
        Me.ZIPCodeTwoTextboxNumberOnly.UseKeyFocusTab = True
        '
        'ZIPCodeOneTextboxNumberOnly
        '
        Me.ZIPCodeOneTextboxNumberOnly.BackColor = System.Drawing.Color.White
        Me.ZIPCodeOneTextboxNumberOnly.BackFocusColor = System.Drawing.Color.White
        Me.ZIPCodeOneTextboxNumberOnly.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ZIPCodeOneTextboxNumberOnly.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ZIPCodeOneTextboxNumberOnly.ForeColor = System.Drawing.Color.Black
        Me.ZIPCodeOneTextboxNumberOnly.ForeFocusColor = System.Drawing.Color.Empty
        Me.ZIPCodeOneTextboxNumberOnly.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ZIPCodeOneTextboxNumberOnly.Location = New System.Drawing.Point(46, 203)
        Me.ZIPCodeOneTextboxNumberOnly.MaxLength = 3
        Me.ZIPCodeOneTextboxNumberOnly.Name = "ZIPCodeOneTextboxNumberOnly"
        Me.ZIPCodeOneTextboxNumberOnly.Size = New System.Drawing.Size(53, 26)
        Me.ZIPCodeOneTextboxNumberOnly.TabIndex = 12
        Me.ZIPCodeOneTextboxNumberOnly.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ZIPCodeOneTextboxNumberOnly.UseKeyFocusEnter = False
        Me.ZIPCodeOneTextboxNumberOnly.UseKeyFocusTab = True
        '
        'TelephoneNumberTextboxNumberOnly
        '
        Me.TelephoneNumberTextboxNumberOnly.BackColor = System.Drawing.Color.White
        Me.TelephoneNumberTextboxNumberOnly.BackFocusColor = System.Drawing.Color.White
        Me.TelephoneNumberTextboxNumberOnly.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TelephoneNumberTextboxNumberOnly.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TelephoneNumberTextboxNumberOnly.ForeColor = System.Drawing.Color.Black
        Me.TelephoneNumberTextboxNumberOnly.ForeFocusColor = System.Drawing.Color.Empty
        Me.TelephoneNumberTextboxNumberOnly.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TelephoneNumberTextboxNumberOnly.Location = New System.Drawing.Point(59, 307)
        Me.TelephoneNumberTextboxNumberOnly.MaxLength = 20
        Me.TelephoneNumberTextboxNumberOnly.Name = "TelephoneNumberTextboxNumberOnly"
        Me.TelephoneNumberTextboxNumberOnly.Size = New System.Drawing.Size(295, 26)
        Me.TelephoneNumberTextboxNumberOnly.TabIndex = 19
        Me.TelephoneNumberTextboxNumberOnly.UseKeyFocusEnter = False
        Me.TelephoneNumberTextboxNumberOnly.UseKeyFocusTab = True
        '
        'AddressColumnLabel
        '
        Me.AddressColumnLabel.AutoSize = True
        Me.AddressColumnLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressColumnLabel.Location = New System.Drawing.Point(10, 242)
        Me.AddressColumnLabel.Name = "AddressColumnLabel"
        Me.AddressColumnLabel.Size = New System.Drawing.Size(47, 19)
        Me.AddressColumnLabel.TabIndex = 15
        Me.AddressColumnLabel.Text = "住所"
        '
        'VoteManagerTextbox
        '
        Me.VoteManagerTextbox.BackColor = System.Drawing.Color.White
        Me.VoteManagerTextbox.BackFocusColor = System.Drawing.Color.White
        Me.VoteManagerTextbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.VoteManagerTextbox.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VoteManagerTextbox.ForeColor = System.Drawing.Color.Black
        Me.VoteManagerTextbox.ForeFocusColor = System.Drawing.Color.Empty
        Me.VoteManagerTextbox.Location = New System.Drawing.Point(4, 368)
        Me.VoteManagerTextbox.MaxLength = 80
        Me.VoteManagerTextbox.Name = "VoteManagerTextbox"
        Me.VoteManagerTextbox.Size = New System.Drawing.Size(377, 26)
        Me.VoteManagerTextbox.TabIndex = 21
        Me.VoteManagerTextbox.UseKeyFocusEnter = False
        Me.VoteManagerTextbox.UseKeyFocusTab = True
        '
        'VoteManagerLabel
        '
        Me.VoteManagerLabel.AutoSize = True
        Me.VoteManagerLabel.BackColor = System.Drawing.Color.Transparent
        Me.VoteManagerLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.VoteManagerLabel.Location = New System.Drawing.Point(12, 346)
        Me.VoteManagerLabel.Name = "VoteManagerLabel"
        Me.VoteManagerLabel.Size = New System.Drawing.Size(161, 19)
        Me.VoteManagerLabel.TabIndex = 20
        Me.VoteManagerLabel.Text = "不在者投票管理者"
        '
        'TelephoneNumberLabel
        '
        Me.TelephoneNumberLabel.AutoSize = True
        Me.TelephoneNumberLabel.BackColor = System.Drawing.Color.Transparent
        Me.TelephoneNumberLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TelephoneNumberLabel.Location = New System.Drawing.Point(12, 309)
        Me.TelephoneNumberLabel.Name = "TelephoneNumberLabel"
        Me.TelephoneNumberLabel.Size = New System.Drawing.Size(41, 19)
        Me.TelephoneNumberLabel.TabIndex = 18
        Me.TelephoneNumberLabel.Text = "TEL"
        '
        'AddressOneTextbox
        '
        Me.AddressOneTextbox.BackColor = System.Drawing.Color.White
        Me.AddressOneTextbox.BackFocusColor = System.Drawing.Color.White
        Me.AddressOneTextbox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AddressOneTextbox.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressOneTextbox.ForeColor = System.Drawing.Color.Black
        Me.AddressOneTextbox.ForeFocusColor = System.Drawing.Color.Empty
        Me.AddressOneTextbox.Location = New System.Drawing.Point(4, 272)
        Me.AddressOneTextbox.MaxLength = 80
        Me.AddressOneTextbox.Name = "AddressOneTextbox"
        Me.AddressOneTextbox.Size = New System.Drawing.Size(449, 26)
        Me.AddressOneTextbox.TabIndex = 16
        Me.AddressOneTextbox.UseKeyFocusEnter = False
        Me.AddressOneTextbox.UseKeyFocusTab = True
        '
        'AddressSelectButton
        '
        Me.AddressSelectButton.BackFocus = System.Drawing.Color.Empty
        Me.AddressSelectButton.BackFocusImage = Nothing
        Me.AddressSelectButton.DisenabledImage = Nothing
        Me.AddressSelectButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressSelectButton.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddressSelectButton.ForeFocusColor = System.Drawing.Color.Empty
        Me.AddressSelectButton.Location = New System.Drawing.Point(290, 196)
        Me.AddressSelectButton.Name = "AddressSelectButton"
        Me.AddressSelectButton.Size = New System.Drawing.Size(160, 30)
        Me.AddressSelectButton.TabIndex = 24
        Me.AddressSelectButton.Text = "郵便番号から住所を検索"
        Me.AddressSelectButton.UseKeyFocusEnter = False
        Me.AddressSelectButton.UseKeyFocusTab = True
        Me.AddressSelectButton.UseVisualStyleBackColor = True
        '
        'HaihunLabel
        '
        Me.HaihunLabel.AutoSize = True
        Me.HaihunLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HaihunLabel.Location = New System.Drawing.Point(105, 207)
        Me.HaihunLabel.Name = "HaihunLabel"
        Me.HaihunLabel.Size = New System.Drawing.Size(19, 19)
        Me.HaihunLabel.TabIndex = 13
        Me.HaihunLabel.Text = "-"
        '
        'PostLabel
        '
        Me.PostLabel.AutoSize = True
        Me.PostLabel.BackColor = System.Drawing.Color.Transparent
        Me.PostLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PostLabel.Location = New System.Drawing.Point(12, 207)
        Me.PostLabel.Name = "PostLabel"
        Me.PostLabel.Size = New System.Drawing.Size(28, 19)
        Me.PostLabel.TabIndex = 11
        Me.PostLabel.Text = "〒"
        '
        'PnlAddress
        '
        Me.PnlAddress.BorderColor = System.Drawing.Color.Black
        Me.PnlAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlAddress.BorderWidth = 1
        Me.PnlAddress.Location = New System.Drawing.Point(0, 183)
        Me.PnlAddress.Name = "PnlAddress"
        Me.PnlAddress.Size = New System.Drawing.Size(461, 255)
        Me.PnlAddress.TabIndex = 10
        '
        'FacilitiesEntryLabel
        '
        Me.FacilitiesEntryLabel.AutoSize = True
        Me.FacilitiesEntryLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FacilitiesEntryLabel.Location = New System.Drawing.Point(553, 66)
        Me.FacilitiesEntryLabel.Name = "FacilitiesEntryLabel"
        Me.FacilitiesEntryLabel.Size = New System.Drawing.Size(85, 19)
        Me.FacilitiesEntryLabel.TabIndex = 7
        Me.FacilitiesEntryLabel.Text = "施設登録"
        '
        'BtnUpdate
        '
        Me.BtnUpdate.BackFocus = System.Drawing.Color.Empty
        Me.BtnUpdate.BackFocusImage = Nothing
        Me.BtnUpdate.DisenabledImage = Nothing
        Me.BtnUpdate.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnUpdate.Image = CType(resources.GetObject("BtnUpdate.Image"), System.Drawing.Image)
        Me.BtnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUpdate.Location = New System.Drawing.Point(553, 541)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(75, 42)
        Me.BtnUpdate.TabIndex = 12
        Me.BtnUpdate.Text = "更新 "
        Me.BtnUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnUpdate.UseKeyFocusEnter = False
        Me.BtnUpdate.UseKeyFocusTab = True
        Me.BtnUpdate.UseVisualStyleBackColor = True
        '
        'BtnClear
        '
        Me.BtnClear.BackFocus = System.Drawing.Color.Empty
        Me.BtnClear.BackFocusImage = Nothing
        Me.BtnClear.DisenabledImage = Nothing
        Me.BtnClear.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClear.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClear.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnClear.Image = CType(resources.GetObject("BtnClear.Image"), System.Drawing.Image)
        Me.BtnClear.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClear.Location = New System.Drawing.Point(846, 541)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(75, 42)
        Me.BtnClear.TabIndex = 15
        Me.BtnClear.Text = "クリア"
        Me.BtnClear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClear.UseKeyFocusEnter = False
        Me.BtnClear.UseKeyFocusTab = True
        Me.BtnClear.UseVisualStyleBackColor = True
        '
        'BtnImportCSV
        '
        Me.BtnImportCSV.BackFocus = System.Drawing.Color.Empty
        Me.BtnImportCSV.BackFocusImage = Nothing
        Me.BtnImportCSV.DisenabledImage = Nothing
        Me.BtnImportCSV.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnImportCSV.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnImportCSV.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnImportCSV.Image = CType(resources.GetObject("BtnImportCSV.Image"), System.Drawing.Image)
        Me.BtnImportCSV.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnImportCSV.Location = New System.Drawing.Point(275, 541)
        Me.BtnImportCSV.Name = "BtnImportCSV"
        Me.BtnImportCSV.Size = New System.Drawing.Size(127, 42)
        Me.BtnImportCSV.TabIndex = 10
        Me.BtnImportCSV.Text = "CSV取込み "
        Me.BtnImportCSV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnImportCSV.UseKeyFocusEnter = False
        Me.BtnImportCSV.UseKeyFocusTab = True
        Me.BtnImportCSV.UseVisualStyleBackColor = True
        '
        'BtnDelete
        '
        Me.BtnDelete.BackFocus = System.Drawing.Color.Empty
        Me.BtnDelete.BackFocusImage = Nothing
        Me.BtnDelete.DisenabledImage = Nothing
        Me.BtnDelete.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDelete.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDelete.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnDelete.Image = CType(resources.GetObject("BtnDelete.Image"), System.Drawing.Image)
        Me.BtnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnDelete.Location = New System.Drawing.Point(762, 541)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(73, 42)
        Me.BtnDelete.TabIndex = 14
        Me.BtnDelete.Text = "削除"
        Me.BtnDelete.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDelete.UseKeyFocusEnter = False
        Me.BtnDelete.UseKeyFocusTab = True
        Me.BtnDelete.UseVisualStyleBackColor = True
        '
        'EditPanel
        '
        Me.EditPanel.BorderColor = System.Drawing.Color.Black
        Me.EditPanel.BorderWidth = 1
        Me.EditPanel.Controls.Add(Me.HomeNameLabel)
        Me.EditPanel.Controls.Add(Me.DistrictLabel)
        Me.EditPanel.Controls.Add(Me.HomeCodeLabal)
        Me.EditPanel.Controls.Add(Me.HomeNameTextbox)
        Me.EditPanel.Controls.Add(Me.DistrictCombobox)
        Me.EditPanel.Controls.Add(Me.HomeDivideLabal)
        Me.EditPanel.Controls.Add(Me.HomeCodeTextbox)
        Me.EditPanel.Controls.Add(Me.HomeDivideCombobox)
        Me.EditPanel.Controls.Add(Me.AddressSelectButton)
        Me.EditPanel.Controls.Add(Me.AddressColumnLabel)
        Me.EditPanel.Controls.Add(Me.PostLabel)
        Me.EditPanel.Controls.Add(Me.PostSelectButton)
        Me.EditPanel.Controls.Add(Me.HaihunLabel)
        Me.EditPanel.Controls.Add(Me.HonorificCombobox)
        Me.EditPanel.Controls.Add(Me.ZIPCodeOneTextboxNumberOnly)
        Me.EditPanel.Controls.Add(Me.PnlHome)
        Me.EditPanel.Controls.Add(Me.HonorificLabel)
        Me.EditPanel.Controls.Add(Me.ZIPCodeTwoTextboxNumberOnly)
        Me.EditPanel.Controls.Add(Me.VoteManagerTextbox)
        Me.EditPanel.Controls.Add(Me.TelephoneNumberLabel)
        Me.EditPanel.Controls.Add(Me.VoteManagerLabel)
        Me.EditPanel.Controls.Add(Me.AddressOneTextbox)
        Me.EditPanel.Controls.Add(Me.TelephoneNumberTextboxNumberOnly)
        Me.EditPanel.Controls.Add(Me.PnlAddress)
        Me.EditPanel.Location = New System.Drawing.Point(553, 88)
        Me.EditPanel.Name = "EditPanel"
        Me.EditPanel.Size = New System.Drawing.Size(461, 439)
        Me.EditPanel.TabIndex = 8
        '
        'BtnExportCSV
        '
        Me.BtnExportCSV.BackFocus = System.Drawing.Color.Empty
        Me.BtnExportCSV.BackFocusImage = Nothing
        Me.BtnExportCSV.DisenabledImage = Nothing
        Me.BtnExportCSV.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnExportCSV.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnExportCSV.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnExportCSV.Image = CType(resources.GetObject("BtnExportCSV.Image"), System.Drawing.Image)
        Me.BtnExportCSV.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnExportCSV.Location = New System.Drawing.Point(420, 541)
        Me.BtnExportCSV.Name = "BtnExportCSV"
        Me.BtnExportCSV.Size = New System.Drawing.Size(110, 42)
        Me.BtnExportCSV.TabIndex = 11
        Me.BtnExportCSV.Text = "CSV出力 "
        Me.BtnExportCSV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnExportCSV.UseKeyFocusEnter = False
        Me.BtnExportCSV.UseKeyFocusTab = True
        Me.BtnExportCSV.UseVisualStyleBackColor = True
        '
        '施設一覧
        '
        Me.ClientSize = New System.Drawing.Size(1018, 595)
        Me.Controls.Add(Me.BtnExportCSV)
        Me.Controls.Add(Me.BtnDelete)
        Me.Controls.Add(Me.BtnImportCSV)
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.FacilitiesEntryLabel)
        Me.Controls.Add(Me.BtnPrint)
        Me.Controls.Add(Me.FacilitiesList)
        Me.Controls.Add(Me.DistrictList)
        Me.Controls.Add(Me.FacilitiesListLabel)
        Me.Controls.Add(Me.DistrictListLabel)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.AddressTwoTextbox)
        Me.Controls.Add(Me.SearchButton)
        Me.Controls.Add(Me.FacilitiesNameRetrievalText)
        Me.Controls.Add(Me.FacilitiesNameRetrievalLabel)
        Me.Controls.Add(Me.SetButton)
        Me.Controls.Add(Me.EditPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "施設一覧"
        Me.Text = "施設選択"
        Me.PnlHome.ResumeLayout(False)
        Me.EditPanel.ResumeLayout(False)
        Me.EditPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
