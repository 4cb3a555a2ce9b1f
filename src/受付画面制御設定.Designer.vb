<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 受付画面制御設定
    Inherits 設定_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(受付画面制御設定))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.PnlButton = New System.Windows.Forms.Panel
        Me.BtnUpdate = New ValroVio.ControlBasisButton
        Me.BtnClose = New ValroVio.ControlBasisButton
        Me.PnlAccept = New System.Windows.Forms.Panel
        Me.LblAccept = New System.Windows.Forms.Label
        Me.DgvAccept = New System.Windows.Forms.DataGridView
        Me.clmContents = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmSetpoint = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OfdFileSound = New System.Windows.Forms.OpenFileDialog
        Me.PnlButton.SuspendLayout()
        Me.PnlAccept.SuspendLayout()
        CType(Me.DgvAccept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnlButton
        '
        Me.PnlButton.Controls.Add(Me.BtnUpdate)
        Me.PnlButton.Controls.Add(Me.BtnClose)
        Me.PnlButton.Location = New System.Drawing.Point(12, 527)
        Me.PnlButton.Name = "PnlButton"
        Me.PnlButton.Size = New System.Drawing.Size(888, 36)
        Me.PnlButton.TabIndex = 2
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
        Me.BtnUpdate.Size = New System.Drawing.Size(100, 36)
        Me.BtnUpdate.TabIndex = 3
        Me.BtnUpdate.Text = "登録"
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
        Me.BtnClose.Size = New System.Drawing.Size(100, 36)
        Me.BtnClose.TabIndex = 4
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseKeyFocusEnter = False
        Me.BtnClose.UseKeyFocusTab = True
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'PnlAccept
        '
        Me.PnlAccept.Controls.Add(Me.LblAccept)
        Me.PnlAccept.Controls.Add(Me.DgvAccept)
        Me.PnlAccept.Location = New System.Drawing.Point(6, 6)
        Me.PnlAccept.Name = "PnlAccept"
        Me.PnlAccept.Size = New System.Drawing.Size(900, 515)
        Me.PnlAccept.TabIndex = 0
        '
        'LblAccept
        '
        Me.LblAccept.AutoSize = True
        Me.LblAccept.Location = New System.Drawing.Point(3, 0)
        Me.LblAccept.Name = "LblAccept"
        Me.LblAccept.Size = New System.Drawing.Size(127, 15)
        Me.LblAccept.TabIndex = 5
        Me.LblAccept.Text = "受付画面制御設定"
        '
        'DgvAccept
        '
        Me.DgvAccept.AllowUserToAddRows = False
        Me.DgvAccept.AllowUserToDeleteRows = False
        Me.DgvAccept.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvAccept.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmContents, Me.clmSetpoint})
        Me.DgvAccept.Location = New System.Drawing.Point(6, 18)
        Me.DgvAccept.Name = "DgvAccept"
        Me.DgvAccept.RowHeadersWidth = 60
        Me.DgvAccept.RowTemplate.Height = 21
        Me.DgvAccept.Size = New System.Drawing.Size(887, 484)
        Me.DgvAccept.TabIndex = 1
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
        Me.clmContents.Width = 600
        '
        'clmSetpoint
        '
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.clmSetpoint.DefaultCellStyle = DataGridViewCellStyle2
        Me.clmSetpoint.Frozen = True
        Me.clmSetpoint.HeaderText = "設定値"
        Me.clmSetpoint.Name = "clmSetpoint"
        Me.clmSetpoint.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmSetpoint.Width = 200
        '
        'OfdFileSound
        '
        Me.OfdFileSound.Filter = "Wave サウンド ファイル|*.wav|すべてのファイル|*.*"
        '
        '受付画面制御設定
        '
        Me.ClientSize = New System.Drawing.Size(916, 575)
        Me.CloseBoxEnabled = False
        Me.Controls.Add(Me.PnlAccept)
        Me.Controls.Add(Me.PnlButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "受付画面制御設定"
        Me.Text = "受付画面制御設定"
        Me.PnlButton.ResumeLayout(False)
        Me.PnlAccept.ResumeLayout(False)
        Me.PnlAccept.PerformLayout()
        CType(Me.DgvAccept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PnlButton As System.Windows.Forms.Panel
    Friend WithEvents BtnUpdate As ValroVio.ControlBasisButton
    Friend WithEvents BtnClose As ValroVio.ControlBasisButton
    Friend WithEvents PnlAccept As System.Windows.Forms.Panel
    Friend WithEvents LblAccept As System.Windows.Forms.Label
    Friend WithEvents DgvAccept As System.Windows.Forms.DataGridView
    Friend WithEvents clmContents As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmSetpoint As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OfdFileSound As System.Windows.Forms.OpenFileDialog
End Class
