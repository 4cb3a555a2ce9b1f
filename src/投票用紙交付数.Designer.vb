<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 投票用紙交付数
    Inherits FormBasis

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(投票用紙交付数))
        Me.LblExecuteDay = New System.Windows.Forms.Label
        Me.ExecuteDayCombobox = New ValroVio.ControlBasisCombobox
        Me.IssueListDGV = New System.Windows.Forms.DataGridView
        Me.colSelect = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEnabled = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colElection = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colState = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colElectionDay = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colElectionTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colElectionGrounds = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colElectionWay = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TodayRadioButton = New System.Windows.Forms.RadioButton
        Me.TotalRadioButton = New System.Windows.Forms.RadioButton
        Me.EditPanel = New ValroVio.CustomPanel
        Me.PrintButton = New ValroVio.ControlBasisButton
        Me.TodayLabel = New System.Windows.Forms.Label
        Me.LblToday = New System.Windows.Forms.Label
        Me.CloseButton = New ValroVio.ControlBasisButton
        Me.AllAgencyCheckBox = New System.Windows.Forms.CheckBox
        CType(Me.IssueListDGV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EditPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblExecuteDay
        '
        Me.LblExecuteDay.AutoSize = True
        Me.LblExecuteDay.Location = New System.Drawing.Point(22, 39)
        Me.LblExecuteDay.Name = "LblExecuteDay"
        Me.LblExecuteDay.Size = New System.Drawing.Size(56, 16)
        Me.LblExecuteDay.TabIndex = 0
        Me.LblExecuteDay.Text = "執行日"
        '
        'ExecuteDayCombobox
        '
        Me.ExecuteDayCombobox.BackColor = System.Drawing.Color.White
        Me.ExecuteDayCombobox.BackFocusColor = System.Drawing.Color.White
        Me.ExecuteDayCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ExecuteDayCombobox.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExecuteDayCombobox.ForeColor = System.Drawing.Color.Black
        Me.ExecuteDayCombobox.ForeFocusColor = System.Drawing.Color.Empty
        Me.ExecuteDayCombobox.FormattingEnabled = True
        Me.ExecuteDayCombobox.Location = New System.Drawing.Point(84, 34)
        Me.ExecuteDayCombobox.Name = "ExecuteDayCombobox"
        Me.ExecuteDayCombobox.Size = New System.Drawing.Size(250, 27)
        Me.ExecuteDayCombobox.TabIndex = 0
        Me.ExecuteDayCombobox.UseKeyFocusEnter = False
        Me.ExecuteDayCombobox.UseKeyFocusTab = True
        '
        'IssueListDGV
        '
        Me.IssueListDGV.AllowUserToAddRows = False
        Me.IssueListDGV.AllowUserToDeleteRows = False
        Me.IssueListDGV.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.IssueListDGV.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IssueListDGV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.IssueListDGV.ColumnHeadersHeight = 28
        Me.IssueListDGV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.IssueListDGV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colEnabled, Me.colElection, Me.colState, Me.colElectionDay, Me.colElectionTime, Me.colElectionGrounds, Me.colElectionWay})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.IssueListDGV.DefaultCellStyle = DataGridViewCellStyle2
        Me.IssueListDGV.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.IssueListDGV.GridColor = System.Drawing.Color.Gray
        Me.IssueListDGV.Location = New System.Drawing.Point(8, 79)
        Me.IssueListDGV.MultiSelect = False
        Me.IssueListDGV.Name = "IssueListDGV"
        Me.IssueListDGV.RowHeadersVisible = False
        Me.IssueListDGV.RowTemplate.Height = 21
        Me.IssueListDGV.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.IssueListDGV.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.IssueListDGV.Size = New System.Drawing.Size(874, 281)
        Me.IssueListDGV.TabIndex = 1
        '
        'colSelect
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.colSelect.DefaultCellStyle = DataGridViewCellStyle3
        Me.colSelect.Frozen = True
        Me.colSelect.HeaderText = "選挙名"
        Me.colSelect.Name = "colSelect"
        Me.colSelect.ReadOnly = True
        Me.colSelect.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSelect.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSelect.Width = 180
        '
        'colEnabled
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.colEnabled.DefaultCellStyle = DataGridViewCellStyle4
        Me.colEnabled.HeaderText = "期日前（男，女）"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.ReadOnly = True
        Me.colEnabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colEnabled.Width = 180
        '
        'colElection
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.colElection.DefaultCellStyle = DataGridViewCellStyle5
        Me.colElection.HeaderText = "不在直（男，女）"
        Me.colElection.Name = "colElection"
        Me.colElection.ReadOnly = True
        Me.colElection.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElection.Width = 180
        '
        'colState
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.colState.DefaultCellStyle = DataGridViewCellStyle6
        Me.colState.HeaderText = "施設（男，女）"
        Me.colState.Name = "colState"
        Me.colState.ReadOnly = True
        Me.colState.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colState.Width = 180
        '
        'colElectionDay
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colElectionDay.DefaultCellStyle = DataGridViewCellStyle7
        Me.colElectionDay.HeaderText = "郵便（男，女）"
        Me.colElectionDay.Name = "colElectionDay"
        Me.colElectionDay.ReadOnly = True
        Me.colElectionDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElectionDay.Width = 180
        '
        'colElectionTime
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.colElectionTime.DefaultCellStyle = DataGridViewCellStyle8
        Me.colElectionTime.HeaderText = "船員（男，女）"
        Me.colElectionTime.Name = "colElectionTime"
        Me.colElectionTime.ReadOnly = True
        Me.colElectionTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElectionTime.Width = 180
        '
        'colElectionGrounds
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.colElectionGrounds.DefaultCellStyle = DataGridViewCellStyle9
        Me.colElectionGrounds.HeaderText = "滞在（男，女）"
        Me.colElectionGrounds.Name = "colElectionGrounds"
        Me.colElectionGrounds.ReadOnly = True
        Me.colElectionGrounds.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElectionGrounds.Width = 180
        '
        'colElectionWay
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.colElectionWay.DefaultCellStyle = DataGridViewCellStyle10
        Me.colElectionWay.HeaderText = "横計（男，女）"
        Me.colElectionWay.Name = "colElectionWay"
        Me.colElectionWay.ReadOnly = True
        Me.colElectionWay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colElectionWay.Width = 180
        '
        'TodayRadioButton
        '
        Me.TodayRadioButton.AutoSize = True
        Me.TodayRadioButton.Location = New System.Drawing.Point(377, 8)
        Me.TodayRadioButton.Name = "TodayRadioButton"
        Me.TodayRadioButton.Size = New System.Drawing.Size(58, 20)
        Me.TodayRadioButton.TabIndex = 1
        Me.TodayRadioButton.TabStop = True
        Me.TodayRadioButton.Text = "本日"
        Me.TodayRadioButton.UseVisualStyleBackColor = True
        '
        'TotalRadioButton
        '
        Me.TotalRadioButton.AutoSize = True
        Me.TotalRadioButton.Location = New System.Drawing.Point(377, 41)
        Me.TotalRadioButton.Name = "TotalRadioButton"
        Me.TotalRadioButton.Size = New System.Drawing.Size(58, 20)
        Me.TotalRadioButton.TabIndex = 2
        Me.TotalRadioButton.TabStop = True
        Me.TotalRadioButton.Text = "累計"
        Me.TotalRadioButton.UseVisualStyleBackColor = True
        '
        'EditPanel
        '
        Me.EditPanel.BorderColor = System.Drawing.Color.Black
        Me.EditPanel.BorderWidth = 1
        Me.EditPanel.Controls.Add(Me.PrintButton)
        Me.EditPanel.Controls.Add(Me.TodayLabel)
        Me.EditPanel.Controls.Add(Me.LblToday)
        Me.EditPanel.Controls.Add(Me.CloseButton)
        Me.EditPanel.Controls.Add(Me.AllAgencyCheckBox)
        Me.EditPanel.Controls.Add(Me.TodayRadioButton)
        Me.EditPanel.Controls.Add(Me.TotalRadioButton)
        Me.EditPanel.Controls.Add(Me.LblExecuteDay)
        Me.EditPanel.Controls.Add(Me.ExecuteDayCombobox)
        Me.EditPanel.Location = New System.Drawing.Point(12, 5)
        Me.EditPanel.Name = "EditPanel"
        Me.EditPanel.Size = New System.Drawing.Size(870, 68)
        Me.EditPanel.TabIndex = 0
        '
        'PrintButton
        '
        Me.PrintButton.BackFocus = System.Drawing.Color.Empty
        Me.PrintButton.BackFocusImage = Nothing
        Me.PrintButton.DisenabledImage = Nothing
        Me.PrintButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrintButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrintButton.ForeFocusColor = System.Drawing.Color.Empty
        Me.PrintButton.Image = CType(resources.GetObject("PrintButton.Image"), System.Drawing.Image)
        Me.PrintButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrintButton.Location = New System.Drawing.Point(630, 15)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(108, 46)
        Me.PrintButton.TabIndex = 4
        Me.PrintButton.Text = "印刷"
        Me.PrintButton.UseKeyFocusEnter = False
        Me.PrintButton.UseKeyFocusTab = True
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'TodayLabel
        '
        Me.TodayLabel.AutoSize = True
        Me.TodayLabel.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TodayLabel.Location = New System.Drawing.Point(86, 8)
        Me.TodayLabel.Name = "TodayLabel"
        Me.TodayLabel.Size = New System.Drawing.Size(182, 19)
        Me.TodayLabel.TabIndex = 7
        Me.TodayLabel.Text = "平成００年００月００日"
        '
        'LblToday
        '
        Me.LblToday.AutoSize = True
        Me.LblToday.Location = New System.Drawing.Point(22, 8)
        Me.LblToday.Name = "LblToday"
        Me.LblToday.Size = New System.Drawing.Size(51, 16)
        Me.LblToday.TabIndex = 6
        Me.LblToday.Text = "本　日"
        '
        'CloseButton
        '
        Me.CloseButton.BackFocus = System.Drawing.Color.Empty
        Me.CloseButton.BackFocusImage = Nothing
        Me.CloseButton.DisenabledImage = Nothing
        Me.CloseButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.ForeFocusColor = System.Drawing.Color.Empty
        Me.CloseButton.Image = CType(resources.GetObject("CloseButton.Image"), System.Drawing.Image)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(759, 15)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(108, 46)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.UseKeyFocusEnter = False
        Me.CloseButton.UseKeyFocusTab = True
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'AllAgencyCheckBox
        '
        Me.AllAgencyCheckBox.AutoSize = True
        Me.AllAgencyCheckBox.Location = New System.Drawing.Point(479, 24)
        Me.AllAgencyCheckBox.Name = "AllAgencyCheckBox"
        Me.AllAgencyCheckBox.Size = New System.Drawing.Size(75, 20)
        Me.AllAgencyCheckBox.TabIndex = 3
        Me.AllAgencyCheckBox.Text = "全庁分"
        Me.AllAgencyCheckBox.UseVisualStyleBackColor = True
        '
        '投票用紙交付数
        '
        Me.ClientSize = New System.Drawing.Size(894, 372)
        Me.Controls.Add(Me.EditPanel)
        Me.Controls.Add(Me.IssueListDGV)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "投票用紙交付数"
        Me.Text = "投票用紙交付数"
        CType(Me.IssueListDGV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EditPanel.ResumeLayout(False)
        Me.EditPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblExecuteDay As System.Windows.Forms.Label
    Friend WithEvents ExecuteDayCombobox As ValroVio.ControlBasisCombobox
    Protected WithEvents IssueListDGV As System.Windows.Forms.DataGridView
    Friend WithEvents TodayRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TotalRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents EditPanel As ValroVio.CustomPanel
    Friend WithEvents AllAgencyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CloseButton As ValroVio.ControlBasisButton
    Friend WithEvents LblToday As System.Windows.Forms.Label
    Friend WithEvents TodayLabel As System.Windows.Forms.Label
    Friend WithEvents colSelect As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEnabled As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colElection As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colState As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colElectionDay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colElectionTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colElectionGrounds As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colElectionWay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintButton As ValroVio.ControlBasisButton
End Class
