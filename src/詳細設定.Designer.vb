<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 詳細設定
#Region "Windows フォーム デザイナーで生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(詳細設定))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.PnlButton = New System.Windows.Forms.Panel
        Me.BtnUser = New ValroVio.ControlBasisButton
        Me.BtnUpdate = New ValroVio.ControlBasisButton
        Me.BtnClose = New ValroVio.ControlBasisButton
        Me.FBdlg = New System.Windows.Forms.FolderBrowserDialog
        Me.DgvSENCOM = New System.Windows.Forms.DataGridView
        Me.clmContents = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmSetpoint = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DgvSystem = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DgvBefore = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DgvAfter = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LblSENCOM = New System.Windows.Forms.Label
        Me.PnlSENCOM = New System.Windows.Forms.Panel
        Me.PnlSystem = New System.Windows.Forms.Panel
        Me.LblSystem = New System.Windows.Forms.Label
        Me.PnlBefore = New System.Windows.Forms.Panel
        Me.LblBefore = New System.Windows.Forms.Label
        Me.PnlAfter = New System.Windows.Forms.Panel
        Me.LblAfter = New System.Windows.Forms.Label
        Me.PnlButton.SuspendLayout()
        CType(Me.DgvSENCOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgvAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlSENCOM.SuspendLayout()
        Me.PnlSystem.SuspendLayout()
        Me.PnlBefore.SuspendLayout()
        Me.PnlAfter.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnlButton
        '
        Me.PnlButton.Controls.Add(Me.BtnUser)
        Me.PnlButton.Controls.Add(Me.BtnUpdate)
        Me.PnlButton.Controls.Add(Me.BtnClose)
        Me.PnlButton.Location = New System.Drawing.Point(14, 902)
        Me.PnlButton.Name = "PnlButton"
        Me.PnlButton.Size = New System.Drawing.Size(888, 36)
        Me.PnlButton.TabIndex = 12
        '
        'BtnUser
        '
        Me.BtnUser.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnUser.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnUser.BackFocusImage = Nothing
        Me.BtnUser.DisenabledImage = Nothing
        Me.BtnUser.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUser.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUser.ForeColor = System.Drawing.Color.White
        Me.BtnUser.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnUser.Image = CType(resources.GetObject("BtnUser.Image"), System.Drawing.Image)
        Me.BtnUser.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUser.Location = New System.Drawing.Point(394, 0)
        Me.BtnUser.Name = "BtnUser"
        Me.BtnUser.PaintFocusFrame = True
        Me.BtnUser.Size = New System.Drawing.Size(113, 36)
        Me.BtnUser.TabIndex = 14
        Me.BtnUser.Text = "自治体情報"
        Me.BtnUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnUser.UseKeyFocusArrow = False
        Me.BtnUser.UseKeyFocusEnter = False
        Me.BtnUser.UseKeyFocusTab = True
        Me.BtnUser.UseVisualStyleBackColor = False
        '
        'BtnUpdate
        '
        Me.BtnUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnUpdate.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnUpdate.BackFocusImage = Nothing
        Me.BtnUpdate.DisenabledImage = Nothing
        Me.BtnUpdate.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnUpdate.ForeColor = System.Drawing.Color.White
        Me.BtnUpdate.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnUpdate.Image = CType(resources.GetObject("BtnUpdate.Image"), System.Drawing.Image)
        Me.BtnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnUpdate.Location = New System.Drawing.Point(0, 0)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.PaintFocusFrame = True
        Me.BtnUpdate.Size = New System.Drawing.Size(100, 36)
        Me.BtnUpdate.TabIndex = 13
        Me.BtnUpdate.Text = "登録"
        Me.BtnUpdate.UseKeyFocusArrow = False
        Me.BtnUpdate.UseKeyFocusEnter = False
        Me.BtnUpdate.UseKeyFocusTab = True
        Me.BtnUpdate.UseVisualStyleBackColor = False
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnClose.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnClose.BackFocusImage = Nothing
        Me.BtnClose.DisenabledImage = Nothing
        Me.BtnClose.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.Color.White
        Me.BtnClose.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnClose.Image = CType(resources.GetObject("BtnClose.Image"), System.Drawing.Image)
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClose.Location = New System.Drawing.Point(788, 0)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.PaintFocusFrame = True
        Me.BtnClose.Size = New System.Drawing.Size(100, 36)
        Me.BtnClose.TabIndex = 15
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseKeyFocusArrow = False
        Me.BtnClose.UseKeyFocusEnter = False
        Me.BtnClose.UseKeyFocusTab = True
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'DgvSENCOM
        '
        Me.DgvSENCOM.AllowUserToAddRows = False
        Me.DgvSENCOM.AllowUserToDeleteRows = False
        Me.DgvSENCOM.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvSENCOM.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmContents, Me.clmSetpoint})
        Me.DgvSENCOM.Location = New System.Drawing.Point(6, 18)
        Me.DgvSENCOM.Name = "DgvSENCOM"
        Me.DgvSENCOM.RowHeadersWidth = 60
        Me.DgvSENCOM.RowTemplate.Height = 21
        Me.DgvSENCOM.Size = New System.Drawing.Size(887, 190)
        Me.DgvSENCOM.TabIndex = 2
        '
        'clmContents
        '
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clmContents.DefaultCellStyle = DataGridViewCellStyle1
        Me.clmContents.Frozen = True
        Me.clmContents.HeaderText = "設定内容"
        Me.clmContents.Name = "clmContents"
        Me.clmContents.ReadOnly = True
        Me.clmContents.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmContents.Width = 500
        '
        'clmSetpoint
        '
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clmSetpoint.DefaultCellStyle = DataGridViewCellStyle2
        Me.clmSetpoint.Frozen = True
        Me.clmSetpoint.HeaderText = "設定値"
        Me.clmSetpoint.Name = "clmSetpoint"
        Me.clmSetpoint.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmSetpoint.Width = 300
        '
        'DgvSystem
        '
        Me.DgvSystem.AllowUserToAddRows = False
        Me.DgvSystem.AllowUserToDeleteRows = False
        Me.DgvSystem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvSystem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.DgvSystem.Location = New System.Drawing.Point(6, 18)
        Me.DgvSystem.Name = "DgvSystem"
        Me.DgvSystem.RowHeadersWidth = 60
        Me.DgvSystem.RowTemplate.Height = 21
        Me.DgvSystem.Size = New System.Drawing.Size(887, 190)
        Me.DgvSystem.TabIndex = 5
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "設定内容"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 500
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "設定値"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 300
        '
        'DgvBefore
        '
        Me.DgvBefore.AllowUserToAddRows = False
        Me.DgvBefore.AllowUserToDeleteRows = False
        Me.DgvBefore.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvBefore.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.DgvBefore.Location = New System.Drawing.Point(6, 18)
        Me.DgvBefore.Name = "DgvBefore"
        Me.DgvBefore.RowHeadersWidth = 60
        Me.DgvBefore.RowTemplate.Height = 21
        Me.DgvBefore.Size = New System.Drawing.Size(887, 190)
        Me.DgvBefore.TabIndex = 8
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn3.Frozen = True
        Me.DataGridViewTextBoxColumn3.HeaderText = "設定内容"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 500
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn4.Frozen = True
        Me.DataGridViewTextBoxColumn4.HeaderText = "設定値"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 300
        '
        'DgvAfter
        '
        Me.DgvAfter.AllowUserToAddRows = False
        Me.DgvAfter.AllowUserToDeleteRows = False
        Me.DgvAfter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvAfter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.DgvAfter.Location = New System.Drawing.Point(6, 18)
        Me.DgvAfter.Name = "DgvAfter"
        Me.DgvAfter.RowHeadersWidth = 60
        Me.DgvAfter.RowTemplate.Height = 21
        Me.DgvAfter.Size = New System.Drawing.Size(887, 190)
        Me.DgvAfter.TabIndex = 11
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn5.Frozen = True
        Me.DataGridViewTextBoxColumn5.HeaderText = "設定内容"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn5.Width = 500
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn6.Frozen = True
        Me.DataGridViewTextBoxColumn6.HeaderText = "設定値"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 300
        '
        'LblSENCOM
        '
        Me.LblSENCOM.AutoSize = True
        Me.LblSENCOM.Location = New System.Drawing.Point(3, 0)
        Me.LblSENCOM.Name = "LblSENCOM"
        Me.LblSENCOM.Size = New System.Drawing.Size(67, 15)
        Me.LblSENCOM.TabIndex = 1
        Me.LblSENCOM.Text = "基本設定"
        '
        'PnlSENCOM
        '
        Me.PnlSENCOM.Controls.Add(Me.LblSENCOM)
        Me.PnlSENCOM.Controls.Add(Me.DgvSENCOM)
        Me.PnlSENCOM.Location = New System.Drawing.Point(9, 2)
        Me.PnlSENCOM.Name = "PnlSENCOM"
        Me.PnlSENCOM.Size = New System.Drawing.Size(900, 219)
        Me.PnlSENCOM.TabIndex = 0
        '
        'PnlSystem
        '
        Me.PnlSystem.Controls.Add(Me.DgvSystem)
        Me.PnlSystem.Controls.Add(Me.LblSystem)
        Me.PnlSystem.Location = New System.Drawing.Point(9, 223)
        Me.PnlSystem.Name = "PnlSystem"
        Me.PnlSystem.Size = New System.Drawing.Size(903, 219)
        Me.PnlSystem.TabIndex = 3
        '
        'LblSystem
        '
        Me.LblSystem.AutoSize = True
        Me.LblSystem.Location = New System.Drawing.Point(3, 0)
        Me.LblSystem.Name = "LblSystem"
        Me.LblSystem.Size = New System.Drawing.Size(159, 15)
        Me.LblSystem.TabIndex = 4
        Me.LblSystem.Text = "システム動作設定（共有）"
        '
        'PnlBefore
        '
        Me.PnlBefore.Controls.Add(Me.LblBefore)
        Me.PnlBefore.Controls.Add(Me.DgvBefore)
        Me.PnlBefore.Location = New System.Drawing.Point(9, 445)
        Me.PnlBefore.Name = "PnlBefore"
        Me.PnlBefore.Size = New System.Drawing.Size(903, 219)
        Me.PnlBefore.TabIndex = 6
        '
        'LblBefore
        '
        Me.LblBefore.AutoSize = True
        Me.LblBefore.Location = New System.Drawing.Point(3, 0)
        Me.LblBefore.Name = "LblBefore"
        Me.LblBefore.Size = New System.Drawing.Size(204, 15)
        Me.LblBefore.TabIndex = 7
        Me.LblBefore.Text = "システム動作設定（期日前投票）"
        '
        'PnlAfter
        '
        Me.PnlAfter.Controls.Add(Me.LblAfter)
        Me.PnlAfter.Controls.Add(Me.DgvAfter)
        Me.PnlAfter.Location = New System.Drawing.Point(9, 667)
        Me.PnlAfter.Name = "PnlAfter"
        Me.PnlAfter.Size = New System.Drawing.Size(903, 219)
        Me.PnlAfter.TabIndex = 9
        '
        'LblAfter
        '
        Me.LblAfter.AutoSize = True
        Me.LblAfter.Location = New System.Drawing.Point(1, 0)
        Me.LblAfter.Name = "LblAfter"
        Me.LblAfter.Size = New System.Drawing.Size(189, 15)
        Me.LblAfter.TabIndex = 10
        Me.LblAfter.Text = "システム動作設定（当日投票）"
        '
        '詳細設定
        '
        Me.ClientSize = New System.Drawing.Size(916, 949)
        Me.CloseBoxEnabled = False
        Me.Controls.Add(Me.PnlAfter)
        Me.Controls.Add(Me.PnlBefore)
        Me.Controls.Add(Me.PnlSystem)
        Me.Controls.Add(Me.PnlSENCOM)
        Me.Controls.Add(Me.PnlButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "詳細設定"
        Me.Text = "基本設定"
        Me.PnlButton.ResumeLayout(False)
        CType(Me.DgvSENCOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgvAfter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlSENCOM.ResumeLayout(False)
        Me.PnlSENCOM.PerformLayout()
        Me.PnlSystem.ResumeLayout(False)
        Me.PnlSystem.PerformLayout()
        Me.PnlBefore.ResumeLayout(False)
        Me.PnlBefore.PerformLayout()
        Me.PnlAfter.ResumeLayout(False)
        Me.PnlAfter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents PnlButton As System.Windows.Forms.Panel
    Friend WithEvents BtnUpdate As ValroVio.ControlBasisButton
    Friend WithEvents BtnClose As ValroVio.ControlBasisButton
    Friend WithEvents FBdlg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents DgvSENCOM As System.Windows.Forms.DataGridView
    Friend WithEvents DgvSystem As System.Windows.Forms.DataGridView
    Friend WithEvents DgvBefore As System.Windows.Forms.DataGridView
    Friend WithEvents DgvAfter As System.Windows.Forms.DataGridView
    Friend WithEvents LblSENCOM As System.Windows.Forms.Label
    Friend WithEvents PnlSENCOM As System.Windows.Forms.Panel
    Friend WithEvents PnlSystem As System.Windows.Forms.Panel
    Friend WithEvents LblSystem As System.Windows.Forms.Label
    Friend WithEvents PnlBefore As System.Windows.Forms.Panel
    Friend WithEvents LblBefore As System.Windows.Forms.Label
    Friend WithEvents PnlAfter As System.Windows.Forms.Panel
    Friend WithEvents LblAfter As System.Windows.Forms.Label
    Friend WithEvents clmContents As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmSetpoint As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BtnUser As ValroVio.ControlBasisButton
End Class
