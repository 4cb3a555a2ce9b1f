<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 帳票メニュー
    Inherits ValroVio.帳票メニュー_Basis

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
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(帳票メニュー))
        Me.cmdPrtEnd = New ValroVio.ControlBasisButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdPrt01 = New ValroVio.ControlBasisButton
        Me.cb_sday = New ValroVio.ControlBasisCombobox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdPrt02 = New ValroVio.ControlBasisButton
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdPrtEnd
        '
        Me.cmdPrtEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrtEnd.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrtEnd.BackFocusImage = Nothing
        Me.cmdPrtEnd.DisenabledImage = Nothing
        Me.cmdPrtEnd.FocusFont = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPrtEnd.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPrtEnd.ForeColor = System.Drawing.Color.White
        Me.cmdPrtEnd.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrtEnd.Image = CType(resources.GetObject("cmdPrtEnd.Image"), System.Drawing.Image)
        Me.cmdPrtEnd.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdPrtEnd.IsInvertView = False
        Me.cmdPrtEnd.Location = New System.Drawing.Point(770, 540)
        Me.cmdPrtEnd.Name = "cmdPrtEnd"
        Me.cmdPrtEnd.PaintFocusFrame = True
        Me.cmdPrtEnd.Size = New System.Drawing.Size(120, 50)
        Me.cmdPrtEnd.TabIndex = 81
        Me.cmdPrtEnd.Text = "閉じる"
        Me.cmdPrtEnd.UseKeyFocusArrow = False
        Me.cmdPrtEnd.UseKeyFocusEnter = False
        Me.cmdPrtEnd.UseKeyFocusTab = True
        Me.cmdPrtEnd.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(248, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 21)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "執行日"
        '
        'cmdPrt01
        '
        Me.cmdPrt01.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrt01.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrt01.BackFocusImage = Nothing
        Me.cmdPrt01.DisenabledImage = Nothing
        Me.cmdPrt01.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPrt01.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPrt01.ForeColor = System.Drawing.Color.White
        Me.cmdPrt01.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrt01.IsInvertView = False
        Me.cmdPrt01.Location = New System.Drawing.Point(10, 35)
        Me.cmdPrt01.Name = "cmdPrt01"
        Me.cmdPrt01.PaintFocusFrame = True
        Me.cmdPrt01.Size = New System.Drawing.Size(190, 40)
        Me.cmdPrt01.TabIndex = 1
        Me.cmdPrt01.Text = "投票状況"
        Me.cmdPrt01.UseKeyFocusArrow = False
        Me.cmdPrt01.UseKeyFocusEnter = False
        Me.cmdPrt01.UseKeyFocusTab = True
        Me.cmdPrt01.UseVisualStyleBackColor = False
        '
        'cb_sday
        '
        Me.cb_sday.BackColor = System.Drawing.Color.White
        Me.cb_sday.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cb_sday.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_sday.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cb_sday.ForeColor = System.Drawing.Color.Black
        Me.cb_sday.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(125, Byte), Integer))
        Me.cb_sday.FormattingEnabled = True
        Me.cb_sday.Location = New System.Drawing.Point(330, 90)
        Me.cb_sday.Name = "cb_sday"
        Me.cb_sday.NeedValue = False
        Me.cb_sday.Size = New System.Drawing.Size(240, 29)
        Me.cb_sday.TabIndex = 0
        Me.cb_sday.UseKeyFocusEnter = False
        Me.cb_sday.UseKeyFocusTab = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cmdPrt02)
        Me.GroupBox1.Controls.Add(Me.cmdPrt01)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(341, 140)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(210, 450)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "帳票"
        '
        'cmdPrt02
        '
        Me.cmdPrt02.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrt02.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrt02.BackFocusImage = Nothing
        Me.cmdPrt02.DisenabledImage = Nothing
        Me.cmdPrt02.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPrt02.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPrt02.ForeColor = System.Drawing.Color.White
        Me.cmdPrt02.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.cmdPrt02.IsInvertView = False
        Me.cmdPrt02.Location = New System.Drawing.Point(10, 81)
        Me.cmdPrt02.Name = "cmdPrt02"
        Me.cmdPrt02.PaintFocusFrame = True
        Me.cmdPrt02.Size = New System.Drawing.Size(190, 40)
        Me.cmdPrt02.TabIndex = 2
        Me.cmdPrt02.Text = "返送データ"
        Me.cmdPrt02.UseKeyFocusArrow = False
        Me.cmdPrt02.UseKeyFocusEnter = False
        Me.cmdPrt02.UseKeyFocusTab = True
        Me.cmdPrt02.UseVisualStyleBackColor = False
        '
        '帳票メニュー
        '
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(902, 602)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cb_sday)
        Me.Controls.Add(Me.cmdPrtEnd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "帳票メニュー"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cb_sday As ValroVio.ControlBasisCombobox
    Friend WithEvents cmdPrtEnd As ValroVio.ControlBasisButton
    Friend WithEvents cmdPrt01 As ValroVio.ControlBasisButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdPrt02 As ValroVio.ControlBasisButton
End Class
