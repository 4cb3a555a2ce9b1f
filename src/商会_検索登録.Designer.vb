<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 商会_検索登録
    Inherits 商会_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(商会_検索登録))
        Me.PnlWay = New System.Windows.Forms.Panel()
        Me.LblHWay = New System.Windows.Forms.Label()
        Me.RdoWay1 = New ValroVio.ControlBasisRadioButton()
        Me.RdoWay2 = New ValroVio.ControlBasisRadioButton()
        Me.LblHAcceptDay = New System.Windows.Forms.Label()
        Me.TxtAcceptDay = New ValroVio.ControlBasisTextboxDate()
        Me.LblCount = New System.Windows.Forms.Label()
        Me.LbTotalCount = New System.Windows.Forms.Label()
        Me.BtnReset = New ValroVio.ControlBasisButton()
        Me.LblTotal = New System.Windows.Forms.Label()
        Me.LblMax = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblSelectCount = New System.Windows.Forms.Label()
        Me.PnlPersonal.SuspendLayout()
        Me.PnlNumber.SuspendLayout()
        Me.PnlDetails.SuspendLayout()
        Me.PnlAccept.SuspendLayout()
        Me.PnlTitle.SuspendLayout()
        Me.PnlWay.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSearch
        '
        Me.BtnSearch.Image = CType(resources.GetObject("BtnSearch.Image"), System.Drawing.Image)
        '
        'TxtExeDayID
        '
        Me.TxtExeDayID.FocusAllSelect = True
        '
        'TxtLineNum
        '
        Me.TxtLineNum.FocusAllSelect = True
        '
        'TxtPageNum
        '
        Me.TxtPageNum.FocusAllSelect = True
        '
        'TxtPollsCode
        '
        Me.TxtPollsCode.FocusAllSelect = True
        '
        'LblExeDayID
        '
        Me.LblExeDayID.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.LblExeDayID.Text = "執行ID"
        '
        'LblIcoPollsCode
        '
        Me.LblIcoPollsCode.Image = CType(resources.GetObject("LblIcoPollsCode.Image"), System.Drawing.Image)
        '
        'LblAttribute
        '
        Me.LblAttribute.Visible = True
        '
        'LblHAttribute
        '
        Me.LblHAttribute.Visible = True
        '
        'LblVoterEnabled
        '
        Me.LblVoterEnabled.Visible = False
        '
        'LblIcoBookNum
        '
        Me.LblIcoBookNum.Image = CType(resources.GetObject("LblIcoBookNum.Image"), System.Drawing.Image)
        '
        'LblIcoPageNum
        '
        Me.LblIcoPageNum.Image = CType(resources.GetObject("LblIcoPageNum.Image"), System.Drawing.Image)
        '
        'LblIcoLineNum
        '
        Me.LblIcoLineNum.Image = CType(resources.GetObject("LblIcoLineNum.Image"), System.Drawing.Image)
        '
        'LblIcoSexCode
        '
        Me.LblIcoSexCode.Image = CType(resources.GetObject("LblIcoSexCode.Image"), System.Drawing.Image)
        '
        'LblIcoExeDayID
        '
        Me.LblIcoExeDayID.Image = CType(resources.GetObject("LblIcoExeDayID.Image"), System.Drawing.Image)
        '
        'BtnAccept
        '
        Me.BtnAccept.Image = CType(resources.GetObject("BtnAccept.Image"), System.Drawing.Image)
        Me.BtnAccept.Location = New System.Drawing.Point(199, 139)
        '
        'PnlAccept
        '
        Me.PnlAccept.Controls.Add(Me.LblSelectCount)
        Me.PnlAccept.Controls.Add(Me.Label1)
        Me.PnlAccept.Controls.Add(Me.LblMax)
        Me.PnlAccept.Controls.Add(Me.LblTotal)
        Me.PnlAccept.Controls.Add(Me.BtnReset)
        Me.PnlAccept.Controls.Add(Me.LbTotalCount)
        Me.PnlAccept.Controls.Add(Me.LblCount)
        Me.PnlAccept.Controls.Add(Me.TxtAcceptDay)
        Me.PnlAccept.Controls.Add(Me.LblHAcceptDay)
        Me.PnlAccept.Controls.Add(Me.PnlWay)
        Me.PnlAccept.Controls.SetChildIndex(Me.BtnAccept, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.PnlWay, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.LblHAcceptDay, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.TxtAcceptDay, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.LblCount, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.LbTotalCount, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.BtnReset, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.LblTotal, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.LblMax, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.Label1, 0)
        Me.PnlAccept.Controls.SetChildIndex(Me.LblSelectCount, 0)
        '
        'PnlTitle
        '
        Me.PnlTitle.Size = New System.Drawing.Size(910, 50)
        '
        'LblNow
        '
        Me.LblNow.Text = "平成28年8月9日 13:11"
        '
        'LblTitle
        '
        Me.LblTitle.Text = "投票受付"
        '
        'PnlWay
        '
        Me.PnlWay.Controls.Add(Me.LblHWay)
        Me.PnlWay.Controls.Add(Me.RdoWay1)
        Me.PnlWay.Controls.Add(Me.RdoWay2)
        Me.PnlWay.Location = New System.Drawing.Point(3, 3)
        Me.PnlWay.Name = "PnlWay"
        Me.PnlWay.Size = New System.Drawing.Size(290, 48)
        Me.PnlWay.TabIndex = 0
        Me.PnlWay.Text = "投票方法"
        '
        'LblHWay
        '
        Me.LblHWay.AutoSize = True
        Me.LblHWay.Location = New System.Drawing.Point(0, 0)
        Me.LblHWay.Name = "LblHWay"
        Me.LblHWay.Size = New System.Drawing.Size(67, 15)
        Me.LblHWay.TabIndex = 3
        Me.LblHWay.Text = "投票方法"
        '
        'RdoWay1
        '
        Me.RdoWay1.Appearance = System.Windows.Forms.Appearance.Button
        Me.RdoWay1.BackColor = System.Drawing.Color.Gainsboro
        Me.RdoWay1.BackFocus = System.Drawing.Color.LightGray
        Me.RdoWay1.CheckedBackColor = System.Drawing.Color.LightGray
        Me.RdoWay1.CheckedBackFocus = System.Drawing.Color.LightGray
        Me.RdoWay1.CheckedFocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.RdoWay1.CheckedFont = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.RdoWay1.CheckedForeColor = System.Drawing.Color.Black
        Me.RdoWay1.CheckedForeFocusColor = System.Drawing.Color.Yellow
        Me.RdoWay1.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.RdoWay1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.RdoWay1.ForeColor = System.Drawing.Color.Black
        Me.RdoWay1.ForeFocusColor = System.Drawing.Color.Yellow
        Me.RdoWay1.Location = New System.Drawing.Point(4, 18)
        Me.RdoWay1.Name = "RdoWay1"
        Me.RdoWay1.NeedValue = True
        Me.RdoWay1.Size = New System.Drawing.Size(142, 27)
        Me.RdoWay1.TabIndex = 0
        Me.RdoWay1.Tag = "1"
        Me.RdoWay1.Text = "代理投票"
        Me.RdoWay1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdoWay1.UseKeyFocusEnter = False
        Me.RdoWay1.UseKeyFocusTab = True
        Me.RdoWay1.UseVisualStyleBackColor = False
        '
        'RdoWay2
        '
        Me.RdoWay2.Appearance = System.Windows.Forms.Appearance.Button
        Me.RdoWay2.BackColor = System.Drawing.Color.Gainsboro
        Me.RdoWay2.BackFocus = System.Drawing.Color.LightGray
        Me.RdoWay2.CheckedBackColor = System.Drawing.Color.LightGray
        Me.RdoWay2.CheckedBackFocus = System.Drawing.Color.LightGray
        Me.RdoWay2.CheckedFocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.RdoWay2.CheckedFont = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.RdoWay2.CheckedForeColor = System.Drawing.Color.Black
        Me.RdoWay2.CheckedForeFocusColor = System.Drawing.Color.Yellow
        Me.RdoWay2.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.RdoWay2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.RdoWay2.ForeColor = System.Drawing.Color.Black
        Me.RdoWay2.ForeFocusColor = System.Drawing.Color.Yellow
        Me.RdoWay2.Location = New System.Drawing.Point(145, 18)
        Me.RdoWay2.Name = "RdoWay2"
        Me.RdoWay2.NeedValue = True
        Me.RdoWay2.Size = New System.Drawing.Size(142, 27)
        Me.RdoWay2.TabIndex = 2
        Me.RdoWay2.Tag = "2"
        Me.RdoWay2.Text = "本人投票"
        Me.RdoWay2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RdoWay2.UseKeyFocusEnter = False
        Me.RdoWay2.UseKeyFocusTab = True
        Me.RdoWay2.UseVisualStyleBackColor = False
        '
        'LblHAcceptDay
        '
        Me.LblHAcceptDay.AutoSize = True
        Me.LblHAcceptDay.Location = New System.Drawing.Point(4, 54)
        Me.LblHAcceptDay.Name = "LblHAcceptDay"
        Me.LblHAcceptDay.Size = New System.Drawing.Size(52, 15)
        Me.LblHAcceptDay.TabIndex = 43
        Me.LblHAcceptDay.Text = "受付日"
        '
        'TxtAcceptDay
        '
        Me.TxtAcceptDay.BackColor = System.Drawing.Color.White
        Me.TxtAcceptDay.BackFocusColor = System.Drawing.Color.White
        Me.TxtAcceptDay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAcceptDay.FocusAllSelect = False
        Me.TxtAcceptDay.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtAcceptDay.ForeColor = System.Drawing.Color.Black
        Me.TxtAcceptDay.ForeFocusColor = System.Drawing.Color.Empty
        Me.TxtAcceptDay.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtAcceptDay.ImeModeFixed = System.Windows.Forms.ImeMode.NoControl
        Me.TxtAcceptDay.Location = New System.Drawing.Point(7, 72)
        Me.TxtAcceptDay.MaxLength = 20
        Me.TxtAcceptDay.Name = "TxtAcceptDay"
        Me.TxtAcceptDay.NeedValue = False
        Me.TxtAcceptDay.PermitChars = ""
        Me.TxtAcceptDay.Size = New System.Drawing.Size(179, 26)
        Me.TxtAcceptDay.TabIndex = 44
        Me.TxtAcceptDay.Text = "平成25年11月21日"
        Me.TxtAcceptDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtAcceptDay.UseKeyFocusEnter = False
        Me.TxtAcceptDay.UseKeyFocusTab = True
        Me.TxtAcceptDay.UseReadOnlyColor = True
        '
        'LblCount
        '
        Me.LblCount.Location = New System.Drawing.Point(192, 54)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(101, 15)
        Me.LblCount.TabIndex = 45
        Me.LblCount.Text = "累積枚数"
        Me.LblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbTotalCount
        '
        Me.LbTotalCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LbTotalCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbTotalCount.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LbTotalCount.Location = New System.Drawing.Point(192, 72)
        Me.LbTotalCount.Name = "LbTotalCount"
        Me.LbTotalCount.Size = New System.Drawing.Size(101, 38)
        Me.LbTotalCount.TabIndex = 46
        Me.LbTotalCount.Text = "0"
        Me.LbTotalCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnReset
        '
        Me.BtnReset.BackColor = System.Drawing.Color.Gainsboro
        Me.BtnReset.BackFocus = System.Drawing.Color.LightGray
        Me.BtnReset.BackFocusImage = Nothing
        Me.BtnReset.DisenabledImage = Nothing
        Me.BtnReset.FocusFont = Nothing
        Me.BtnReset.ForeColor = System.Drawing.Color.Black
        Me.BtnReset.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnReset.IsInvertView = False
        Me.BtnReset.Location = New System.Drawing.Point(192, 113)
        Me.BtnReset.Name = "BtnReset"
        Me.BtnReset.PaintFocusFrame = True
        Me.BtnReset.Size = New System.Drawing.Size(101, 24)
        Me.BtnReset.TabIndex = 47
        Me.BtnReset.Text = "リセット"
        Me.BtnReset.UseKeyFocusArrow = False
        Me.BtnReset.UseKeyFocusEnter = False
        Me.BtnReset.UseKeyFocusTab = True
        Me.BtnReset.UseVisualStyleBackColor = False
        '
        'LblTotal
        '
        Me.LblTotal.AutoSize = True
        Me.LblTotal.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTotal.Location = New System.Drawing.Point(4, 108)
        Me.LblTotal.Name = "LblTotal"
        Me.LblTotal.Size = New System.Drawing.Size(151, 19)
        Me.LblTotal.TabIndex = 48
        Me.LblTotal.Text = "配布枚数　　　枚"
        '
        'LblMax
        '
        Me.LblMax.BackColor = System.Drawing.Color.Transparent
        Me.LblMax.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMax.ForeColor = System.Drawing.Color.Red
        Me.LblMax.Location = New System.Drawing.Point(88, 105)
        Me.LblMax.Name = "LblMax"
        Me.LblMax.Size = New System.Drawing.Size(43, 27)
        Me.LblMax.TabIndex = 49
        Me.LblMax.Text = "0"
        Me.LblMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(115, 191)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 19)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "枚選択"
        '
        'LblSelectCount
        '
        Me.LblSelectCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblSelectCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSelectCount.Font = New System.Drawing.Font("MS UI Gothic", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblSelectCount.ForeColor = System.Drawing.Color.White
        Me.LblSelectCount.Location = New System.Drawing.Point(34, 150)
        Me.LblSelectCount.Name = "LblSelectCount"
        Me.LblSelectCount.Size = New System.Drawing.Size(75, 60)
        Me.LblSelectCount.TabIndex = 51
        Me.LblSelectCount.Text = "0"
        Me.LblSelectCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '商会_検索登録
        '
        Me.ClientSize = New System.Drawing.Size(900, 650)
        Me.EnabledCtrlF01 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledCtrlF03 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledCtrlF04 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledF01 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledF03 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledF04 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledF07 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledF08 = ValroVio.FunctionEnabledKind.ALWAYS
        Me.EnabledF09 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledJournal = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "商会_検索登録"
        Me.Text = "投票受付"
        Me.TextF07 = "全選択"
        Me.TextF08 = "投票状況"
        Me.TextF09 = "取消"
        Me.PnlPersonal.ResumeLayout(False)
        Me.PnlPersonal.PerformLayout()
        Me.PnlNumber.ResumeLayout(False)
        Me.PnlDetails.ResumeLayout(False)
        Me.PnlDetails.PerformLayout()
        Me.PnlAccept.ResumeLayout(False)
        Me.PnlAccept.PerformLayout()
        Me.PnlTitle.ResumeLayout(False)
        Me.PnlWay.ResumeLayout(False)
        Me.PnlWay.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents PnlWay As System.Windows.Forms.Panel
    Protected WithEvents RdoWay2 As ValroVio.ControlBasisRadioButton
    Protected WithEvents RdoWay1 As ValroVio.ControlBasisRadioButton
    Protected WithEvents TxtAcceptDay As ValroVio.ControlBasisTextboxDate
    Protected WithEvents LblHAcceptDay As System.Windows.Forms.Label
    Protected WithEvents LbTotalCount As System.Windows.Forms.Label
    Protected WithEvents LblCount As System.Windows.Forms.Label
    Protected WithEvents LblTotal As System.Windows.Forms.Label
    Protected WithEvents BtnReset As ValroVio.ControlBasisButton
    Friend WithEvents LblMax As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblSelectCount As System.Windows.Forms.Label
    Friend WithEvents LblHWay As System.Windows.Forms.Label
End Class
