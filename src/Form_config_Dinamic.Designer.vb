<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class システム動作区分
    Inherits ValroVio.設定_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(システム動作区分))
        Me.LblHNow = New System.Windows.Forms.Label()
        Me.CmbChange = New ValroVio.ControlBasisCombobox()
        Me.LblNow = New System.Windows.Forms.Label()
        Me.LblHChange = New System.Windows.Forms.Label()
        Me.CmdSave = New ValroVio.ControlBasisButton()
        Me.CmdClose = New ValroVio.ControlBasisButton()
        Me.SuspendLayout()
        '
        'LblHNow
        '
        Me.LblHNow.AutoSize = True
        Me.LblHNow.Location = New System.Drawing.Point(12, 27)
        Me.LblHNow.Name = "LblHNow"
        Me.LblHNow.Size = New System.Drawing.Size(117, 16)
        Me.LblHNow.TabIndex = 0
        Me.LblHNow.Text = "現在の動作区分"
        '
        'CmbChange
        '
        Me.CmbChange.BackColor = System.Drawing.Color.White
        Me.CmbChange.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.CmbChange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChange.ForeColor = System.Drawing.Color.Black
        Me.CmbChange.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.CmbChange.FormattingEnabled = True
        Me.CmbChange.Items.AddRange(New Object() {"一般選挙・国民投票", "農業委員会選挙", "海区選挙", "財産区選挙", "土地改良区選挙"})
        Me.CmbChange.Location = New System.Drawing.Point(22, 110)
        Me.CmbChange.Name = "CmbChange"
        Me.CmbChange.Size = New System.Drawing.Size(450, 24)
        Me.CmbChange.TabIndex = 0
        Me.CmbChange.UseKeyFocusEnter = False
        Me.CmbChange.UseKeyFocusTab = True
        '
        'LblNow
        '
        Me.LblNow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNow.Location = New System.Drawing.Point(22, 48)
        Me.LblNow.Name = "LblNow"
        Me.LblNow.Size = New System.Drawing.Size(450, 24)
        Me.LblNow.TabIndex = 2
        Me.LblNow.Text = "通常選挙・国民投票"
        Me.LblNow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblHChange
        '
        Me.LblHChange.AutoSize = True
        Me.LblHChange.Location = New System.Drawing.Point(12, 91)
        Me.LblHChange.Name = "LblHChange"
        Me.LblHChange.Size = New System.Drawing.Size(133, 16)
        Me.LblHChange.TabIndex = 3
        Me.LblHChange.Text = "変更後の動作区分"
        '
        'CmdSave
        '
        Me.CmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CmdSave.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CmdSave.BackFocusImage = Nothing
        Me.CmdSave.DisenabledImage = Nothing
        Me.CmdSave.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdSave.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.White
        Me.CmdSave.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdSave.Location = New System.Drawing.Point(12, 173)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(82, 40)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "登録    "
        Me.CmdSave.UseKeyFocusEnter = False
        Me.CmdSave.UseKeyFocusTab = True
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CmdClose.BackFocus = System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CmdClose.BackFocusImage = Nothing
        Me.CmdClose.DisenabledImage = Nothing
        Me.CmdClose.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdClose.ForeColor = System.Drawing.Color.White
        Me.CmdClose.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.CmdClose.Image = CType(resources.GetObject("CmdClose.Image"), System.Drawing.Image)
        Me.CmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdClose.Location = New System.Drawing.Point(400, 173)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(82, 40)
        Me.CmdClose.TabIndex = 2
        Me.CmdClose.Text = "閉じる"
        Me.CmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdClose.UseKeyFocusEnter = False
        Me.CmdClose.UseKeyFocusTab = True
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'システム動作区分
        '
        Me.ClientSize = New System.Drawing.Size(494, 225)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.LblHChange)
        Me.Controls.Add(Me.LblNow)
        Me.Controls.Add(Me.CmbChange)
        Me.Controls.Add(Me.LblHNow)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "システム動作区分"
        Me.Text = "システム動作区分"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblHNow As System.Windows.Forms.Label
    Friend WithEvents CmbChange As ValroVio.ControlBasisCombobox
    Friend WithEvents LblNow As System.Windows.Forms.Label
    Friend WithEvents LblHChange As System.Windows.Forms.Label
    Friend WithEvents CmdSave As ValroVio.ControlBasisButton
    Friend WithEvents CmdClose As ValroVio.ControlBasisButton
End Class
