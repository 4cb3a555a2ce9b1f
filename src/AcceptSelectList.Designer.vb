<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AcceptSelectList
    Inherits FormBasis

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
    'Windows フォーム デザイナを使用して変更できます。  コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AcceptSelectList))
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DgvVoter = New System.Windows.Forms.DataGridView
        Me.BtnCancel = New ValroVio.ControlBasisButton
        Me.BtnSelect = New ValroVio.ControlBasisButton
        Me.BtnPrintList = New ValroVio.ControlBasisButton
        Me.COL名簿区分 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COLカナ氏名 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COL漢字氏名 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COL生年月日 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COL現住所 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COL性別 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COL名簿番号 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COLインデックス = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DgvVoter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DgvVoter
        '
        Me.DgvVoter.AllowUserToAddRows = False
        Me.DgvVoter.AllowUserToDeleteRows = False
        Me.DgvVoter.BackgroundColor = System.Drawing.Color.WhiteSmoke
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        dataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvVoter.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Me.DgvVoter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DgvVoter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.COL名簿区分, Me.COLカナ氏名, Me.COL漢字氏名, Me.COL生年月日, Me.COL現住所, Me.COL性別, Me.COL名簿番号, Me.COLインデックス})
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        dataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvVoter.DefaultCellStyle = dataGridViewCellStyle2
        Me.DgvVoter.GridColor = System.Drawing.Color.Gray
        Me.DgvVoter.Location = New System.Drawing.Point(12, 12)
        Me.DgvVoter.MultiSelect = False
        Me.DgvVoter.Name = "DgvVoter"
        Me.DgvVoter.ReadOnly = True
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle3.BackColor = System.Drawing.Color.Gainsboro
        dataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        dataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        dataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        dataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.DgvVoter.RowHeadersDefaultCellStyle = dataGridViewCellStyle3
        Me.DgvVoter.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.DgvVoter.RowTemplate.Height = 21
        Me.DgvVoter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvVoter.Size = New System.Drawing.Size(878, 573)
        Me.DgvVoter.TabIndex = 0
        '
        'BtnCancel
        '
        Me.BtnCancel.BackFocus = System.Drawing.Color.Empty
        Me.BtnCancel.BackFocusImage = Nothing
        Me.BtnCancel.DisenabledImage = Nothing
        Me.BtnCancel.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnCancel.Image = CType(resources.GetObject("BtnCancel.Image"), System.Drawing.Image)
        Me.BtnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnCancel.Location = New System.Drawing.Point(777, 601)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.PaintFocusFrame = True
        Me.BtnCancel.Size = New System.Drawing.Size(113, 37)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseKeyFocusArrow = False
        Me.BtnCancel.UseKeyFocusEnter = False
        Me.BtnCancel.UseKeyFocusTab = True
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnSelect
        '
        Me.BtnSelect.BackFocus = System.Drawing.Color.Empty
        Me.BtnSelect.BackFocusImage = Nothing
        Me.BtnSelect.DisenabledImage = Nothing
        Me.BtnSelect.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSelect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSelect.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnSelect.Image = CType(resources.GetObject("BtnSelect.Image"), System.Drawing.Image)
        Me.BtnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSelect.Location = New System.Drawing.Point(12, 601)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.PaintFocusFrame = True
        Me.BtnSelect.Size = New System.Drawing.Size(113, 37)
        Me.BtnSelect.TabIndex = 1
        Me.BtnSelect.Text = "選択"
        Me.BtnSelect.UseKeyFocusArrow = False
        Me.BtnSelect.UseKeyFocusEnter = False
        Me.BtnSelect.UseKeyFocusTab = True
        Me.BtnSelect.UseVisualStyleBackColor = True
        '
        'BtnPrintList
        '
        Me.BtnPrintList.BackFocus = System.Drawing.Color.Empty
        Me.BtnPrintList.BackFocusImage = Nothing
        Me.BtnPrintList.DisenabledImage = Nothing
        Me.BtnPrintList.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPrintList.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPrintList.ForeFocusColor = System.Drawing.Color.Empty
        Me.BtnPrintList.Image = CType(resources.GetObject("BtnPrintList.Image"), System.Drawing.Image)
        Me.BtnPrintList.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrintList.Location = New System.Drawing.Point(154, 601)
        Me.BtnPrintList.Name = "BtnPrintList"
        Me.BtnPrintList.PaintFocusFrame = True
        Me.BtnPrintList.Size = New System.Drawing.Size(113, 37)
        Me.BtnPrintList.TabIndex = 2
        Me.BtnPrintList.Text = "属性一覧　　　"
        Me.BtnPrintList.UseKeyFocusArrow = False
        Me.BtnPrintList.UseKeyFocusEnter = False
        Me.BtnPrintList.UseKeyFocusTab = True
        Me.BtnPrintList.UseVisualStyleBackColor = True
        Me.BtnPrintList.Visible = False
        '
        'COL名簿区分
        '
        Me.COL名簿区分.HeaderText = "名簿区分"
        Me.COL名簿区分.Name = "COL名簿区分"
        Me.COL名簿区分.ReadOnly = True
        Me.COL名簿区分.Visible = False
        '
        'COLカナ氏名
        '
        dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.COLカナ氏名.DefaultCellStyle = dataGridViewCellStyle4
        Me.COLカナ氏名.HeaderText = "カナ氏名"
        Me.COLカナ氏名.Name = "COLカナ氏名"
        Me.COLカナ氏名.ReadOnly = True
        Me.COLカナ氏名.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.COLカナ氏名.Width = 200
        '
        'COL漢字氏名
        '
        dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.COL漢字氏名.DefaultCellStyle = dataGridViewCellStyle5
        Me.COL漢字氏名.HeaderText = "漢字氏名"
        Me.COL漢字氏名.Name = "COL漢字氏名"
        Me.COL漢字氏名.ReadOnly = True
        Me.COL漢字氏名.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.COL漢字氏名.Width = 200
        '
        'COL生年月日
        '
        dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle6.NullValue = Nothing
        Me.COL生年月日.DefaultCellStyle = dataGridViewCellStyle6
        Me.COL生年月日.HeaderText = "生年月日"
        Me.COL生年月日.Name = "COL生年月日"
        Me.COL生年月日.ReadOnly = True
        Me.COL生年月日.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.COL生年月日.Width = 150
        '
        'COL現住所
        '
        Me.COL現住所.HeaderText = "現住所"
        Me.COL現住所.Name = "COL現住所"
        Me.COL現住所.ReadOnly = True
        Me.COL現住所.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.COL現住所.Width = 300
        '
        'COL性別
        '
        dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.COL性別.DefaultCellStyle = dataGridViewCellStyle7
        Me.COL性別.HeaderText = "性別"
        Me.COL性別.Name = "COL性別"
        Me.COL性別.ReadOnly = True
        Me.COL性別.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.COL性別.Width = 60
        '
        'COL名簿番号
        '
        dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.COL名簿番号.DefaultCellStyle = dataGridViewCellStyle8
        Me.COL名簿番号.HeaderText = "名簿番号"
        Me.COL名簿番号.Name = "COL名簿番号"
        Me.COL名簿番号.ReadOnly = True
        Me.COL名簿番号.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.COL名簿番号.Width = 150
        '
        'COLインデックス
        '
        Me.COLインデックス.HeaderText = "インデックス"
        Me.COLインデックス.Name = "COLインデックス"
        Me.COLインデックス.ReadOnly = True
        Me.COLインデックス.Visible = False
        '
        'AcceptSelectList
        '
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(CLIANT_WIDTH, CLIANT_HEIGHT)
        Me.Controls.Add(Me.BtnPrintList)
        Me.Controls.Add(Me.BtnSelect)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.DgvVoter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "AcceptSelectList"
        Me.Text = "検索結果"
        CType(Me.DgvVoter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DgvVoter As System.Windows.Forms.DataGridView
    Friend WithEvents BtnCancel As ValroVio.ControlBasisButton
    Friend WithEvents BtnSelect As ValroVio.ControlBasisButton
    Friend WithEvents BtnPrintList As ValroVio.ControlBasisButton
    Friend WithEvents COL名簿区分 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COLカナ氏名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COL漢字氏名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COL生年月日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COL現住所 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COL性別 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COL名簿番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COLインデックス As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
