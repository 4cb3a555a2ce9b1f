<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 返送データ作成
    Inherits 帳票_Basis

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(返送データ作成))
        Me.btnClose = New ValroVio.ControlBasisButton()
        Me.btnOutCSV = New ValroVio.ControlBasisButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDateTo = New ValroVio.ControlBasisTextboxDate()
        Me.txtDateFrom = New ValroVio.ControlBasisTextboxDate()
        Me._Image1_1 = New System.Windows.Forms.PictureBox()
        Me.d_bar = New System.Windows.Forms.ProgressBar()
        Me.txtCount = New ValroVio.ControlBasisTextbox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmbGoki = New ValroVio.ControlBasisCombobox()
        Me.GroupBox1.SuspendLayout()
        CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClose.BackFocusImage = Nothing
        Me.btnClose.DisenabledImage = Nothing
        Me.btnClose.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.IsInvertView = False
        Me.btnClose.Location = New System.Drawing.Point(349, 217)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.PaintFocusFrame = True
        Me.btnClose.Size = New System.Drawing.Size(90, 90)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "閉じる"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClose.UseKeyFocusArrow = False
        Me.btnClose.UseKeyFocusEnter = False
        Me.btnClose.UseKeyFocusTab = True
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnOutCSV
        '
        Me.btnOutCSV.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOutCSV.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOutCSV.BackFocusImage = Nothing
        Me.btnOutCSV.DisenabledImage = Nothing
        Me.btnOutCSV.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutCSV.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutCSV.ForeColor = System.Drawing.Color.White
        Me.btnOutCSV.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.btnOutCSV.Image = CType(resources.GetObject("btnOutCSV.Image"), System.Drawing.Image)
        Me.btnOutCSV.IsInvertView = False
        Me.btnOutCSV.Location = New System.Drawing.Point(251, 217)
        Me.btnOutCSV.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOutCSV.Name = "btnOutCSV"
        Me.btnOutCSV.PaintFocusFrame = True
        Me.btnOutCSV.Size = New System.Drawing.Size(90, 90)
        Me.btnOutCSV.TabIndex = 3
        Me.btnOutCSV.Text = "データ出力"
        Me.btnOutCSV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOutCSV.UseKeyFocusArrow = False
        Me.btnOutCSV.UseKeyFocusEnter = False
        Me.btnOutCSV.UseKeyFocusTab = True
        Me.btnOutCSV.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtDateTo)
        Me.GroupBox1.Controls.Add(Me.txtDateFrom)
        Me.GroupBox1.Controls.Add(Me._Image1_1)
        Me.GroupBox1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(13, 25)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(426, 62)
        Me.GroupBox1.TabIndex = 51
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "処理日"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(230, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 20)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtDateTo
        '
        Me.txtDateTo.BackColor = System.Drawing.Color.White
        Me.txtDateTo.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtDateTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDateTo.FocusAllSelect = False
        Me.txtDateTo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDateTo.ForeColor = System.Drawing.Color.Black
        Me.txtDateTo.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.txtDateTo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDateTo.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
        Me.txtDateTo.Location = New System.Drawing.Point(265, 25)
        Me.txtDateTo.MaxLength = 20
        Me.txtDateTo.Name = "txtDateTo"
        Me.txtDateTo.NeedValue = False
        Me.txtDateTo.PermitChars = ""
        Me.txtDateTo.Size = New System.Drawing.Size(134, 21)
        Me.txtDateTo.TabIndex = 2
        Me.txtDateTo.Text = "平成28年10月28日"
        Me.txtDateTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDateTo.UseKeyFocusEnter = False
        Me.txtDateTo.UseKeyFocusTab = True
        Me.txtDateTo.UseReadOnlyColor = True
        '
        'txtDateFrom
        '
        Me.txtDateFrom.BackColor = System.Drawing.Color.White
        Me.txtDateFrom.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtDateFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDateFrom.FocusAllSelect = False
        Me.txtDateFrom.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDateFrom.ForeColor = System.Drawing.Color.Black
        Me.txtDateFrom.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.txtDateFrom.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDateFrom.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
        Me.txtDateFrom.Location = New System.Drawing.Point(83, 25)
        Me.txtDateFrom.MaxLength = 20
        Me.txtDateFrom.Name = "txtDateFrom"
        Me.txtDateFrom.NeedValue = False
        Me.txtDateFrom.PermitChars = ""
        Me.txtDateFrom.Size = New System.Drawing.Size(134, 21)
        Me.txtDateFrom.TabIndex = 1
        Me.txtDateFrom.Text = "平成28年10月28日"
        Me.txtDateFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDateFrom.UseKeyFocusEnter = False
        Me.txtDateFrom.UseKeyFocusTab = True
        Me.txtDateFrom.UseReadOnlyColor = True
        '
        '_Image1_1
        '
        Me._Image1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Image1_1.Image = CType(resources.GetObject("_Image1_1.Image"), System.Drawing.Image)
        Me._Image1_1.Location = New System.Drawing.Point(16, 19)
        Me._Image1_1.Margin = New System.Windows.Forms.Padding(4)
        Me._Image1_1.Name = "_Image1_1"
        Me._Image1_1.Size = New System.Drawing.Size(36, 37)
        Me._Image1_1.TabIndex = 31
        Me._Image1_1.TabStop = False
        '
        'd_bar
        '
        Me.d_bar.Location = New System.Drawing.Point(13, 166)
        Me.d_bar.Margin = New System.Windows.Forms.Padding(4)
        Me.d_bar.Name = "d_bar"
        Me.d_bar.Size = New System.Drawing.Size(426, 18)
        Me.d_bar.TabIndex = 53
        '
        'txtCount
        '
        Me.txtCount.BackColor = System.Drawing.Color.White
        Me.txtCount.BackFocusColor = System.Drawing.Color.Empty
        Me.txtCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCount.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtCount.Enabled = False
        Me.txtCount.FocusAllSelect = False
        Me.txtCount.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCount.ForeFocusColor = System.Drawing.Color.Empty
        Me.txtCount.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCount.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
        Me.txtCount.Location = New System.Drawing.Point(29, 227)
        Me.txtCount.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCount.MaxLength = 4
        Me.txtCount.Name = "txtCount"
        Me.txtCount.NeedValue = False
        Me.txtCount.PermitChars = ""
        Me.txtCount.Size = New System.Drawing.Size(133, 38)
        Me.txtCount.TabIndex = 54
        Me.txtCount.Tag = "num"
        Me.txtCount.Text = "件数"
        Me.txtCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtCount.UseKeyFocusEnter = False
        Me.txtCount.UseKeyFocusTab = True
        Me.txtCount.UseReadOnlyColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox2.Controls.Add(Me.cmbGoki)
        Me.GroupBox2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(13, 95)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(426, 62)
        Me.GroupBox2.TabIndex = 55
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "号機"
        '
        'cmbGoki
        '
        Me.cmbGoki.BackColor = System.Drawing.Color.White
        Me.cmbGoki.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cmbGoki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGoki.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbGoki.ForeColor = System.Drawing.Color.Black
        Me.cmbGoki.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.cmbGoki.FormattingEnabled = True
        Me.cmbGoki.Location = New System.Drawing.Point(80, 22)
        Me.cmbGoki.Name = "cmbGoki"
        Me.cmbGoki.NeedValue = False
        Me.cmbGoki.Size = New System.Drawing.Size(174, 24)
        Me.cmbGoki.TabIndex = 1
        Me.cmbGoki.UseKeyFocusEnter = False
        Me.cmbGoki.UseKeyFocusTab = True
        '
        '返送データ作成
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 19.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 318)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txtCount)
        Me.Controls.Add(Me.d_bar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOutCSV)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "返送データ作成"
        Me.Text = "返送データ作成"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me._Image1_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As ValroVio.ControlBasisButton
    Friend WithEvents btnOutCSV As ValroVio.ControlBasisButton
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents _Image1_1 As System.Windows.Forms.PictureBox
    Protected WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtDateTo As ValroVio.ControlBasisTextboxDate
    Public WithEvents txtDateFrom As ValroVio.ControlBasisTextboxDate
    Public WithEvents d_bar As System.Windows.Forms.ProgressBar
    Public WithEvents txtCount As ValroVio.ControlBasisTextbox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbGoki As ValroVio.ControlBasisCombobox
End Class
