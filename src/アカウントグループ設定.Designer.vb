<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class アカウントグループ設定
    Inherits ValroVio.設定_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(アカウントグループ設定))
        Me.BtnUpdate = New ValroVio.ControlBasisButton()
        Me.BtnClose = New ValroVio.ControlBasisButton()
        Me.BtnDelete = New ValroVio.ControlBasisButton()
        Me.DGVGroup = New System.Windows.Forms.DataGridView()
        Me.BtnPrint = New ValroVio.ControlBasisButton()
        Me.BtnPreview = New ValroVio.ControlBasisButton()
        CType(Me.DGVGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.BtnUpdate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnUpdate.Location = New System.Drawing.Point(11, 433)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(85, 57)
        Me.BtnUpdate.TabIndex = 1
        Me.BtnUpdate.Text = "登録"
        Me.BtnUpdate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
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
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnClose.Location = New System.Drawing.Point(901, 433)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(81, 57)
        Me.BtnClose.TabIndex = 5
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnClose.UseKeyFocusEnter = False
        Me.BtnClose.UseKeyFocusTab = True
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'BtnDelete
        '
        Me.BtnDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDelete.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnDelete.BackFocusImage = Nothing
        Me.BtnDelete.DisenabledImage = Nothing
        Me.BtnDelete.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDelete.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDelete.ForeColor = System.Drawing.Color.White
        Me.BtnDelete.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnDelete.Image = CType(resources.GetObject("BtnDelete.Image"), System.Drawing.Image)
        Me.BtnDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnDelete.Location = New System.Drawing.Point(310, 433)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(85, 57)
        Me.BtnDelete.TabIndex = 2
        Me.BtnDelete.Text = "削除"
        Me.BtnDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnDelete.UseKeyFocusEnter = False
        Me.BtnDelete.UseKeyFocusTab = True
        Me.BtnDelete.UseVisualStyleBackColor = False
        '
        'DGVGroup
        '
        Me.DGVGroup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVGroup.Location = New System.Drawing.Point(13, 13)
        Me.DGVGroup.MultiSelect = False
        Me.DGVGroup.Name = "DGVGroup"
        Me.DGVGroup.RowTemplate.Height = 21
        Me.DGVGroup.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVGroup.Size = New System.Drawing.Size(969, 414)
        Me.DGVGroup.TabIndex = 0
        '
        'BtnPrint
        '
        Me.BtnPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnPrint.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnPrint.BackFocusImage = Nothing
        Me.BtnPrint.DisenabledImage = Nothing
        Me.BtnPrint.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPrint.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPrint.ForeColor = System.Drawing.Color.White
        Me.BtnPrint.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnPrint.Image = CType(resources.GetObject("BtnPrint.Image"), System.Drawing.Image)
        Me.BtnPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnPrint.Location = New System.Drawing.Point(587, 433)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(80, 57)
        Me.BtnPrint.TabIndex = 3
        Me.BtnPrint.Text = "印刷開始"
        Me.BtnPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnPrint.UseKeyFocusEnter = False
        Me.BtnPrint.UseKeyFocusTab = True
        Me.BtnPrint.UseVisualStyleBackColor = False
        '
        'BtnPreview
        '
        Me.BtnPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnPreview.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnPreview.BackFocusImage = Nothing
        Me.BtnPreview.DisenabledImage = Nothing
        Me.BtnPreview.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPreview.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnPreview.ForeColor = System.Drawing.Color.White
        Me.BtnPreview.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnPreview.Image = CType(resources.GetObject("BtnPreview.Image"), System.Drawing.Image)
        Me.BtnPreview.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnPreview.Location = New System.Drawing.Point(673, 433)
        Me.BtnPreview.Name = "BtnPreview"
        Me.BtnPreview.Size = New System.Drawing.Size(80, 57)
        Me.BtnPreview.TabIndex = 4
        Me.BtnPreview.Text = "プレビュー"
        Me.BtnPreview.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnPreview.UseKeyFocusEnter = False
        Me.BtnPreview.UseKeyFocusTab = True
        Me.BtnPreview.UseVisualStyleBackColor = False
        '
        'アカウントグループ設定
        '
        Me.ClientSize = New System.Drawing.Size(994, 502)
        Me.Controls.Add(Me.BtnPreview)
        Me.Controls.Add(Me.BtnPrint)
        Me.Controls.Add(Me.DGVGroup)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnDelete)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "アカウントグループ設定"
        Me.Text = "グループ設定"
        CType(Me.DGVGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnUpdate As ValroVio.ControlBasisButton
    Friend WithEvents BtnClose As ValroVio.ControlBasisButton
    Friend WithEvents BtnDelete As ValroVio.ControlBasisButton
    Friend WithEvents DGVGroup As System.Windows.Forms.DataGridView
    Friend WithEvents BtnPrint As ValroVio.ControlBasisButton
    Friend WithEvents BtnPreview As ValroVio.ControlBasisButton
End Class
