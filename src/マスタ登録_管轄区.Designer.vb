<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class マスタ登録_管轄区
    Inherits マスタ登録_管轄区Basis

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(マスタ登録_管轄区))
        Me.DgvPolls = New ValroVio.ControlEditDataGrid
        Me.ColCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColPlaceName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColTimeZone = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColPlaceAdd = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColPlaceTel = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColPlaceFax = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColCountingName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColSpecify = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ColColor = New ValroVio.ControlEditDataGridColorButtonColumn
        Me.BtnToAccept = New ValroVio.ControlBasisButton
        Me.BtnToCounting = New ValroVio.ControlBasisButton
        Me.BtnToConstituency = New ValroVio.ControlBasisButton
        Me.BtnToElection = New ValroVio.ControlBasisButton
        Me.BtnToWard = New ValroVio.ControlBasisButton
        CType(Me.DgvPolls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.TabIndex = 7
        '
        'DgvPolls
        '
        Me.DgvPolls.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DgvPolls.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvPolls.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvPolls.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColCode, Me.ColName, Me.ColPlaceName, Me.ColTimeZone, Me.ColPlaceAdd, Me.ColPlaceTel, Me.ColPlaceFax, Me.ColCountingName, Me.ColSpecify, Me.ColColor})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvPolls.DefaultCellStyle = DataGridViewCellStyle2
        Me.DgvPolls.GridColor = System.Drawing.Color.DimGray
        Me.DgvPolls.IsEdit = True
        Me.DgvPolls.Location = New System.Drawing.Point(12, 12)
        Me.DgvPolls.Name = "DgvPolls"
        Me.DgvPolls.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvPolls.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DgvPolls.RowTemplate.Height = 21
        Me.DgvPolls.Size = New System.Drawing.Size(883, 572)
        Me.DgvPolls.TabIndex = 0
        '
        'ColCode
        '
        Me.ColCode.HeaderText = "投票区コード"
        Me.ColCode.MaxInputLength = 10
        Me.ColCode.Name = "ColCode"
        '
        'ColName
        '
        Me.ColName.HeaderText = "投票区名"
        Me.ColName.MaxInputLength = 200
        Me.ColName.Name = "ColName"
        Me.ColName.Width = 180
        '
        'ColPlaceName
        '
        Me.ColPlaceName.HeaderText = "投票所名"
        Me.ColPlaceName.MaxInputLength = 200
        Me.ColPlaceName.Name = "ColPlaceName"
        Me.ColPlaceName.Width = 180
        '
        'ColTimeZone
        '
        Me.ColTimeZone.HeaderText = "開設時間帯"
        Me.ColTimeZone.MaxInputLength = 80
        Me.ColTimeZone.Name = "ColTimeZone"
        Me.ColTimeZone.Width = 120
        '
        'ColPlaceAdd
        '
        Me.ColPlaceAdd.HeaderText = "投票所住所"
        Me.ColPlaceAdd.MaxInputLength = 200
        Me.ColPlaceAdd.Name = "ColPlaceAdd"
        Me.ColPlaceAdd.Width = 180
        '
        'ColPlaceTel
        '
        Me.ColPlaceTel.HeaderText = "電話番号"
        Me.ColPlaceTel.MaxInputLength = 20
        Me.ColPlaceTel.Name = "ColPlaceTel"
        Me.ColPlaceTel.Width = 110
        '
        'ColPlaceFax
        '
        Me.ColPlaceFax.HeaderText = "FAX番号"
        Me.ColPlaceFax.MaxInputLength = 20
        Me.ColPlaceFax.Name = "ColPlaceFax"
        Me.ColPlaceFax.Width = 110
        '
        'ColCountingName
        '
        Me.ColCountingName.HeaderText = "開票区名"
        Me.ColCountingName.MaxInputLength = 200
        Me.ColCountingName.Name = "ColCountingName"
        Me.ColCountingName.ToolTipText = "この投票区が属する開票区名を設定します。"
        Me.ColCountingName.Width = 180
        '
        'ColSpecify
        '
        Me.ColSpecify.HeaderText = "指定投票区"
        Me.ColSpecify.Name = "ColSpecify"
        Me.ColSpecify.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColSpecify.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColSpecify.ToolTipText = "この投票区が指定開票区にあたる場合はチェックします。"
        '
        'ColColor
        '
        Me.ColColor.HeaderText = "検索時の色"
        Me.ColColor.Name = "ColColor"
        Me.ColColor.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColColor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColColor.ToolTipText = "この投票区の有権者が検索された際の受付画面の背景画面の色を設定します。"
        '
        'BtnToAccept
        '
        Me.BtnToAccept.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToAccept.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToAccept.BackFocusImage = Nothing
        Me.BtnToAccept.DisenabledImage = Nothing
        Me.BtnToAccept.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToAccept.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToAccept.ForeColor = System.Drawing.Color.White
        Me.BtnToAccept.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnToAccept.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnToAccept.Location = New System.Drawing.Point(155, 604)
        Me.BtnToAccept.Name = "BtnToAccept"
        Me.BtnToAccept.PaintFocusFrame = True
        Me.BtnToAccept.Size = New System.Drawing.Size(125, 36)
        Me.BtnToAccept.TabIndex = 2
        Me.BtnToAccept.Text = "受付場所の設定"
        Me.BtnToAccept.UseKeyFocusArrow = False
        Me.BtnToAccept.UseKeyFocusEnter = False
        Me.BtnToAccept.UseKeyFocusTab = True
        Me.BtnToAccept.UseVisualStyleBackColor = False
        '
        'BtnToCounting
        '
        Me.BtnToCounting.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToCounting.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToCounting.BackFocusImage = Nothing
        Me.BtnToCounting.DisenabledImage = Nothing
        Me.BtnToCounting.FocusFont = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToCounting.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToCounting.ForeColor = System.Drawing.Color.White
        Me.BtnToCounting.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnToCounting.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnToCounting.Location = New System.Drawing.Point(285, 604)
        Me.BtnToCounting.Name = "BtnToCounting"
        Me.BtnToCounting.PaintFocusFrame = True
        Me.BtnToCounting.Size = New System.Drawing.Size(105, 36)
        Me.BtnToCounting.TabIndex = 3
        Me.BtnToCounting.Text = "開票区の設定"
        Me.BtnToCounting.UseKeyFocusArrow = False
        Me.BtnToCounting.UseKeyFocusEnter = False
        Me.BtnToCounting.UseKeyFocusTab = True
        Me.BtnToCounting.UseVisualStyleBackColor = False
        '
        'BtnToConstituency
        '
        Me.BtnToConstituency.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToConstituency.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToConstituency.BackFocusImage = Nothing
        Me.BtnToConstituency.DisenabledImage = Nothing
        Me.BtnToConstituency.FocusFont = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToConstituency.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToConstituency.ForeColor = System.Drawing.Color.White
        Me.BtnToConstituency.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnToConstituency.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnToConstituency.Location = New System.Drawing.Point(395, 604)
        Me.BtnToConstituency.Name = "BtnToConstituency"
        Me.BtnToConstituency.PaintFocusFrame = True
        Me.BtnToConstituency.Size = New System.Drawing.Size(105, 36)
        Me.BtnToConstituency.TabIndex = 4
        Me.BtnToConstituency.Text = "選挙区の設定"
        Me.BtnToConstituency.UseKeyFocusArrow = False
        Me.BtnToConstituency.UseKeyFocusEnter = False
        Me.BtnToConstituency.UseKeyFocusTab = True
        Me.BtnToConstituency.UseVisualStyleBackColor = False
        '
        'BtnToElection
        '
        Me.BtnToElection.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToElection.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToElection.BackFocusImage = Nothing
        Me.BtnToElection.DisenabledImage = Nothing
        Me.BtnToElection.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToElection.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToElection.ForeColor = System.Drawing.Color.White
        Me.BtnToElection.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnToElection.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnToElection.Location = New System.Drawing.Point(630, 604)
        Me.BtnToElection.Name = "BtnToElection"
        Me.BtnToElection.PaintFocusFrame = True
        Me.BtnToElection.Size = New System.Drawing.Size(120, 36)
        Me.BtnToElection.TabIndex = 6
        Me.BtnToElection.Text = "選挙実施設定"
        Me.BtnToElection.UseKeyFocusArrow = False
        Me.BtnToElection.UseKeyFocusEnter = False
        Me.BtnToElection.UseKeyFocusTab = True
        Me.BtnToElection.UseVisualStyleBackColor = False
        '
        'BtnToWard
        '
        Me.BtnToWard.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToWard.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnToWard.BackFocusImage = Nothing
        Me.BtnToWard.DisenabledImage = Nothing
        Me.BtnToWard.FocusFont = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToWard.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnToWard.ForeColor = System.Drawing.Color.White
        Me.BtnToWard.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnToWard.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnToWard.Location = New System.Drawing.Point(507, 604)
        Me.BtnToWard.Name = "BtnToWard"
        Me.BtnToWard.PaintFocusFrame = True
        Me.BtnToWard.Size = New System.Drawing.Size(105, 36)
        Me.BtnToWard.TabIndex = 5
        Me.BtnToWard.Text = "行政区の設定"
        Me.BtnToWard.UseKeyFocusArrow = False
        Me.BtnToWard.UseKeyFocusEnter = False
        Me.BtnToWard.UseKeyFocusTab = True
        Me.BtnToWard.UseVisualStyleBackColor = False
        '
        'マスタ登録_管轄区
        '
        Me.ClientSize = New System.Drawing.Size(907, 652)
        Me.Controls.Add(Me.BtnToWard)
        Me.Controls.Add(Me.BtnToElection)
        Me.Controls.Add(Me.BtnToConstituency)
        Me.Controls.Add(Me.BtnToCounting)
        Me.Controls.Add(Me.BtnToAccept)
        Me.Controls.Add(Me.DgvPolls)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "マスタ登録_管轄区"
        Me.Text = "投票区情報設定"
        Me.Controls.SetChildIndex(Me.BtnDecision, 0)
        Me.Controls.SetChildIndex(Me.BtnClose, 0)
        Me.Controls.SetChildIndex(Me.DgvPolls, 0)
        Me.Controls.SetChildIndex(Me.BtnToAccept, 0)
        Me.Controls.SetChildIndex(Me.BtnToCounting, 0)
        Me.Controls.SetChildIndex(Me.BtnToConstituency, 0)
        Me.Controls.SetChildIndex(Me.BtnToElection, 0)
        Me.Controls.SetChildIndex(Me.BtnToWard, 0)
        CType(Me.DgvPolls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DgvPolls As ValroVio.ControlEditDataGrid
    Friend WithEvents BtnToAccept As ValroVio.ControlBasisButton
    Friend WithEvents BtnToCounting As ValroVio.ControlBasisButton
    Friend WithEvents BtnToConstituency As ValroVio.ControlBasisButton
    Friend WithEvents ColCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColPlaceName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColTimeZone As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColPlaceAdd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColPlaceTel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColPlaceFax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCountingName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColSpecify As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColColor As ValroVio.ControlEditDataGridColorButtonColumn
    Friend WithEvents BtnToElection As ValroVio.ControlBasisButton
    Friend WithEvents BtnToWard As ValroVio.ControlBasisButton

End Class
