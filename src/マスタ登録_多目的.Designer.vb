<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class マスタ登録_多目的
    Inherits マスタ登録_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(マスタ登録_多目的))
        Me.BtnMenuS00 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG00 = New ValroVio.ControlButtonMasterEditMenu()
        Me.PnlSencom = New ValroVio.CustomPanel()
        Me.BtnMenuS01 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS02 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS24 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS23 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS22 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS21 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS20 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS19 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS18 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS17 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS16 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS15 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS14 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS13 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS12 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS11 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS10 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS09 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS08 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS07 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS06 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS05 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS04 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuS03 = New ValroVio.ControlButtonMasterEditMenu()
        Me.PnlGeneral = New ValroVio.CustomPanel()
        Me.BtnMenuG23 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG22 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG21 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG20 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG19 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG18 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG17 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG16 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG15 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG14 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG13 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG12 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG11 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG10 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG09 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG08 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG07 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG06 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG05 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG04 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG03 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG02 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnMenuG01 = New ValroVio.ControlButtonMasterEditMenu()
        Me.BtnClose = New ValroVio.ControlBasisButton()
        Me.PnlCsv = New System.Windows.Forms.Panel()
        Me.LblStateCsv = New System.Windows.Forms.Label()
        Me.PrgCsv = New System.Windows.Forms.ProgressBar()
        Me.BtnOutputCsv = New ValroVio.ControlBasisButton()
        Me.PnlSencom.SuspendLayout
        Me.PnlGeneral.SuspendLayout
        Me.PnlCsv.SuspendLayout
        Me.SuspendLayout
        '
        'BtnMenuS00
        '
        Me.BtnMenuS00.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS00.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS00.BackFocusImage = Nothing
        Me.BtnMenuS00.DefaultEnabled = false
        Me.BtnMenuS00.DisenabledImage = Nothing
        Me.BtnMenuS00.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS00.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS00.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS00.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS00.ItemCode = 100
        Me.BtnMenuS00.ItemName = "項目管理用"
        Me.BtnMenuS00.Location = New System.Drawing.Point(3, 10)
        Me.BtnMenuS00.Name = "BtnMenuS00"
        Me.BtnMenuS00.Size = New System.Drawing.Size(490, 27)
        Me.BtnMenuS00.SqlMasterID = "00"
        Me.BtnMenuS00.SqlMasterName = "目次マスタ"
        Me.BtnMenuS00.SqlOrderField = "c_key"
        Me.BtnMenuS00.TabIndex = 0
        Me.BtnMenuS00.Text = "【1－00】 項目管理用"
        Me.BtnMenuS00.UseKeyFocusEnter = false
        Me.BtnMenuS00.UseKeyFocusTab = true
        Me.BtnMenuS00.UseVisualStyleBackColor = false
        '
        'BtnMenuG00
        '
        Me.BtnMenuG00.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG00.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG00.BackFocusImage = Nothing
        Me.BtnMenuG00.DefaultEnabled = false
        Me.BtnMenuG00.DisenabledImage = Nothing
        Me.BtnMenuG00.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG00.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG00.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG00.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG00.ItemCode = 200
        Me.BtnMenuG00.ItemName = "操作管理用"
        Me.BtnMenuG00.Location = New System.Drawing.Point(3, 10)
        Me.BtnMenuG00.Name = "BtnMenuG00"
        Me.BtnMenuG00.Size = New System.Drawing.Size(490, 27)
        Me.BtnMenuG00.SqlMasterID = "SET00"
        Me.BtnMenuG00.SqlMasterName = "管理マスタ"
        Me.BtnMenuG00.SqlOrderField = "CodeS"
        Me.BtnMenuG00.TabIndex = 0
        Me.BtnMenuG00.Text = "【2－00】 操作管理用"
        Me.BtnMenuG00.UseKeyFocusEnter = false
        Me.BtnMenuG00.UseKeyFocusTab = true
        Me.BtnMenuG00.UseVisualStyleBackColor = false
        '
        'PnlSencom
        '
        Me.PnlSencom.BorderColor = System.Drawing.Color.Black
        Me.PnlSencom.BorderWidth = 1
        Me.PnlSencom.Controls.Add(Me.BtnMenuS01)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS02)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS24)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS23)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS22)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS21)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS20)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS19)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS18)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS17)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS16)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS15)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS14)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS13)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS12)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS11)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS10)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS09)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS08)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS07)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS06)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS05)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS04)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS03)
        Me.PnlSencom.Controls.Add(Me.BtnMenuS00)
        Me.PnlSencom.Location = New System.Drawing.Point(1, 2)
        Me.PnlSencom.Name = "PnlSencom"
        Me.PnlSencom.Size = New System.Drawing.Size(494, 401)
        Me.PnlSencom.TabIndex = 0
        '
        'BtnMenuS01
        '
        Me.BtnMenuS01.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS01.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS01.BackFocusImage = Nothing
        Me.BtnMenuS01.DefaultEnabled = false
        Me.BtnMenuS01.DisenabledImage = Nothing
        Me.BtnMenuS01.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS01.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS01.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS01.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS01.ItemCode = 101
        Me.BtnMenuS01.ItemName = "投票方法"
        Me.BtnMenuS01.Location = New System.Drawing.Point(3, 37)
        Me.BtnMenuS01.Name = "BtnMenuS01"
        Me.BtnMenuS01.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS01.SqlMasterID = "03"
        Me.BtnMenuS01.SqlMasterName = "投票方法マスタ"
        Me.BtnMenuS01.SqlOrderField = "c_key"
        Me.BtnMenuS01.TabIndex = 1
        Me.BtnMenuS01.Text = "【1－01】 投票方法"
        Me.BtnMenuS01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS01.UseKeyFocusEnter = false
        Me.BtnMenuS01.UseKeyFocusTab = true
        Me.BtnMenuS01.UseVisualStyleBackColor = false
        '
        'BtnMenuS02
        '
        Me.BtnMenuS02.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS02.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS02.BackFocusImage = Nothing
        Me.BtnMenuS02.DefaultEnabled = false
        Me.BtnMenuS02.DisenabledImage = Nothing
        Me.BtnMenuS02.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS02.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS02.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS02.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS02.ItemCode = 102
        Me.BtnMenuS02.ItemName = "投票事由"
        Me.BtnMenuS02.Location = New System.Drawing.Point(248, 37)
        Me.BtnMenuS02.Name = "BtnMenuS02"
        Me.BtnMenuS02.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS02.SqlMasterID = "04"
        Me.BtnMenuS02.SqlMasterName = "投票事由マスタ"
        Me.BtnMenuS02.SqlOrderField = "c_key"
        Me.BtnMenuS02.TabIndex = 2
        Me.BtnMenuS02.Text = "【1－02】 投票事由"
        Me.BtnMenuS02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS02.UseKeyFocusEnter = false
        Me.BtnMenuS02.UseKeyFocusTab = true
        Me.BtnMenuS02.UseVisualStyleBackColor = false
        '
        'BtnMenuS24
        '
        Me.BtnMenuS24.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS24.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS24.BackFocusImage = Nothing
        Me.BtnMenuS24.DefaultEnabled = true
        Me.BtnMenuS24.DisenabledImage = Nothing
        Me.BtnMenuS24.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS24.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS24.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS24.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS24.ItemCode = 124
        Me.BtnMenuS24.ItemName = "入場券再発行理由"
        Me.BtnMenuS24.Location = New System.Drawing.Point(248, 334)
        Me.BtnMenuS24.Name = "BtnMenuS24"
        Me.BtnMenuS24.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS24.SqlMasterID = "R9"
        Me.BtnMenuS24.SqlMasterName = "入場券再発行理由マスタ"
        Me.BtnMenuS24.SqlOrderField = "c_key"
        Me.BtnMenuS24.TabIndex = 24
        Me.BtnMenuS24.Text = "【1－24】 入場券再発行理由"
        Me.BtnMenuS24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS24.UseKeyFocusEnter = false
        Me.BtnMenuS24.UseKeyFocusTab = true
        Me.BtnMenuS24.UseVisualStyleBackColor = false
        '
        'BtnMenuS23
        '
        Me.BtnMenuS23.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS23.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS23.BackFocusImage = Nothing
        Me.BtnMenuS23.DefaultEnabled = false
        Me.BtnMenuS23.DisenabledImage = Nothing
        Me.BtnMenuS23.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS23.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS23.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS23.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS23.ItemCode = 123
        Me.BtnMenuS23.ItemName = "返票事由"
        Me.BtnMenuS23.Location = New System.Drawing.Point(3, 334)
        Me.BtnMenuS23.Name = "BtnMenuS23"
        Me.BtnMenuS23.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS23.SqlMasterID = "R8"
        Me.BtnMenuS23.SqlMasterName = "返票事由マスタ"
        Me.BtnMenuS23.SqlOrderField = "c_key"
        Me.BtnMenuS23.TabIndex = 23
        Me.BtnMenuS23.Text = "【1－23】 返票事由"
        Me.BtnMenuS23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS23.UseKeyFocusEnter = false
        Me.BtnMenuS23.UseKeyFocusTab = true
        Me.BtnMenuS23.UseVisualStyleBackColor = false
        '
        'BtnMenuS22
        '
        Me.BtnMenuS22.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS22.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS22.BackFocusImage = Nothing
        Me.BtnMenuS22.DefaultEnabled = false
        Me.BtnMenuS22.DisenabledImage = Nothing
        Me.BtnMenuS22.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS22.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS22.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS22.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS22.ItemCode = 122
        Me.BtnMenuS22.ItemName = "受付区分"
        Me.BtnMenuS22.Location = New System.Drawing.Point(248, 307)
        Me.BtnMenuS22.Name = "BtnMenuS22"
        Me.BtnMenuS22.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS22.SqlMasterID = "R7"
        Me.BtnMenuS22.SqlMasterName = "受付区分マスタ"
        Me.BtnMenuS22.SqlOrderField = "c_key"
        Me.BtnMenuS22.TabIndex = 22
        Me.BtnMenuS22.Text = "【1－22】 受付区分"
        Me.BtnMenuS22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS22.UseKeyFocusEnter = false
        Me.BtnMenuS22.UseKeyFocusTab = true
        Me.BtnMenuS22.UseVisualStyleBackColor = false
        '
        'BtnMenuS21
        '
        Me.BtnMenuS21.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS21.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS21.BackFocusImage = Nothing
        Me.BtnMenuS21.DefaultEnabled = false
        Me.BtnMenuS21.DisenabledImage = Nothing
        Me.BtnMenuS21.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS21.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS21.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS21.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS21.ItemCode = 121
        Me.BtnMenuS21.ItemName = "不在受理方法"
        Me.BtnMenuS21.Location = New System.Drawing.Point(3, 307)
        Me.BtnMenuS21.Name = "BtnMenuS21"
        Me.BtnMenuS21.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS21.SqlMasterID = "R6"
        Me.BtnMenuS21.SqlMasterName = "不在受理方法マスタ"
        Me.BtnMenuS21.SqlOrderField = "c_key"
        Me.BtnMenuS21.TabIndex = 21
        Me.BtnMenuS21.Text = "【1－21】 不在受理方法"
        Me.BtnMenuS21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS21.UseKeyFocusEnter = false
        Me.BtnMenuS21.UseKeyFocusTab = true
        Me.BtnMenuS21.UseVisualStyleBackColor = false
        '
        'BtnMenuS20
        '
        Me.BtnMenuS20.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS20.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS20.BackFocusImage = Nothing
        Me.BtnMenuS20.DefaultEnabled = false
        Me.BtnMenuS20.DisenabledImage = Nothing
        Me.BtnMenuS20.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS20.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS20.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS20.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS20.ItemCode = 120
        Me.BtnMenuS20.ItemName = "不在交付方法"
        Me.BtnMenuS20.Location = New System.Drawing.Point(248, 280)
        Me.BtnMenuS20.Name = "BtnMenuS20"
        Me.BtnMenuS20.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS20.SqlMasterID = "R5"
        Me.BtnMenuS20.SqlMasterName = "不在交付方法マスタ"
        Me.BtnMenuS20.SqlOrderField = "c_key"
        Me.BtnMenuS20.TabIndex = 20
        Me.BtnMenuS20.Text = "【1－20】 不在交付方法"
        Me.BtnMenuS20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS20.UseKeyFocusEnter = false
        Me.BtnMenuS20.UseKeyFocusTab = true
        Me.BtnMenuS20.UseVisualStyleBackColor = false
        '
        'BtnMenuS19
        '
        Me.BtnMenuS19.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS19.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS19.BackFocusImage = Nothing
        Me.BtnMenuS19.DefaultEnabled = false
        Me.BtnMenuS19.DisenabledImage = Nothing
        Me.BtnMenuS19.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS19.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS19.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS19.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS19.ItemCode = 119
        Me.BtnMenuS19.ItemName = "不在請求区分"
        Me.BtnMenuS19.Location = New System.Drawing.Point(3, 280)
        Me.BtnMenuS19.Name = "BtnMenuS19"
        Me.BtnMenuS19.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS19.SqlMasterID = "R4"
        Me.BtnMenuS19.SqlMasterName = "不在請求者区分マスタ"
        Me.BtnMenuS19.SqlOrderField = "c_key"
        Me.BtnMenuS19.TabIndex = 19
        Me.BtnMenuS19.Text = "【1－19】 不在請求区分"
        Me.BtnMenuS19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS19.UseKeyFocusEnter = false
        Me.BtnMenuS19.UseKeyFocusTab = true
        Me.BtnMenuS19.UseVisualStyleBackColor = false
        '
        'BtnMenuS18
        '
        Me.BtnMenuS18.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS18.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS18.BackFocusImage = Nothing
        Me.BtnMenuS18.DefaultEnabled = true
        Me.BtnMenuS18.DisenabledImage = Nothing
        Me.BtnMenuS18.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS18.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS18.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS18.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS18.ItemCode = 118
        Me.BtnMenuS18.ItemName = "拒否理由"
        Me.BtnMenuS18.Location = New System.Drawing.Point(248, 253)
        Me.BtnMenuS18.Name = "BtnMenuS18"
        Me.BtnMenuS18.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS18.SqlMasterID = "R3"
        Me.BtnMenuS18.SqlMasterName = "拒否理由マスタ"
        Me.BtnMenuS18.SqlOrderField = "c_key"
        Me.BtnMenuS18.TabIndex = 18
        Me.BtnMenuS18.Text = "【1－18】 拒否理由"
        Me.BtnMenuS18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS18.UseKeyFocusEnter = false
        Me.BtnMenuS18.UseKeyFocusTab = true
        Me.BtnMenuS18.UseVisualStyleBackColor = false
        '
        'BtnMenuS17
        '
        Me.BtnMenuS17.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS17.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS17.BackFocusImage = Nothing
        Me.BtnMenuS17.DefaultEnabled = false
        Me.BtnMenuS17.DisenabledImage = Nothing
        Me.BtnMenuS17.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS17.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS17.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS17.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS17.ItemCode = 117
        Me.BtnMenuS17.ItemName = "国籍区分"
        Me.BtnMenuS17.Location = New System.Drawing.Point(3, 253)
        Me.BtnMenuS17.Name = "BtnMenuS17"
        Me.BtnMenuS17.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS17.SqlMasterID = "R1"
        Me.BtnMenuS17.SqlMasterName = "国籍区分マスタ"
        Me.BtnMenuS17.SqlOrderField = "c_key"
        Me.BtnMenuS17.TabIndex = 17
        Me.BtnMenuS17.Text = "【1－17】 国籍区分"
        Me.BtnMenuS17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS17.UseKeyFocusEnter = false
        Me.BtnMenuS17.UseKeyFocusTab = true
        Me.BtnMenuS17.UseVisualStyleBackColor = false
        '
        'BtnMenuS16
        '
        Me.BtnMenuS16.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS16.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS16.BackFocusImage = Nothing
        Me.BtnMenuS16.DefaultEnabled = true
        Me.BtnMenuS16.DisenabledImage = Nothing
        Me.BtnMenuS16.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS16.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS16.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS16.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS16.ItemCode = 116
        Me.BtnMenuS16.ItemName = "町丁目"
        Me.BtnMenuS16.Location = New System.Drawing.Point(248, 226)
        Me.BtnMenuS16.Name = "BtnMenuS16"
        Me.BtnMenuS16.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS16.SqlMasterID = "A5"
        Me.BtnMenuS16.SqlMasterName = "町丁目マスタ"
        Me.BtnMenuS16.SqlOrderField = "c_key"
        Me.BtnMenuS16.TabIndex = 16
        Me.BtnMenuS16.Text = "【1－16】 町丁目"
        Me.BtnMenuS16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS16.UseKeyFocusEnter = false
        Me.BtnMenuS16.UseKeyFocusTab = true
        Me.BtnMenuS16.UseVisualStyleBackColor = false
        '
        'BtnMenuS15
        '
        Me.BtnMenuS15.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS15.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS15.BackFocusImage = Nothing
        Me.BtnMenuS15.DefaultEnabled = true
        Me.BtnMenuS15.DisenabledImage = Nothing
        Me.BtnMenuS15.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS15.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS15.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS15.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS15.ItemCode = 115
        Me.BtnMenuS15.ItemName = "続柄コード"
        Me.BtnMenuS15.Location = New System.Drawing.Point(3, 226)
        Me.BtnMenuS15.Name = "BtnMenuS15"
        Me.BtnMenuS15.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS15.SqlMasterID = "A1"
        Me.BtnMenuS15.SqlMasterName = "続柄コードマスタ"
        Me.BtnMenuS15.SqlOrderField = "c_key"
        Me.BtnMenuS15.TabIndex = 15
        Me.BtnMenuS15.Text = "【1－15】 続柄コード"
        Me.BtnMenuS15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS15.UseKeyFocusEnter = false
        Me.BtnMenuS15.UseKeyFocusTab = true
        Me.BtnMenuS15.UseVisualStyleBackColor = false
        '
        'BtnMenuS14
        '
        Me.BtnMenuS14.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS14.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS14.BackFocusImage = Nothing
        Me.BtnMenuS14.DefaultEnabled = false
        Me.BtnMenuS14.DisenabledImage = Nothing
        Me.BtnMenuS14.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS14.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS14.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS14.ItemCode = 114
        Me.BtnMenuS14.ItemName = "和暦"
        Me.BtnMenuS14.Location = New System.Drawing.Point(248, 199)
        Me.BtnMenuS14.Name = "BtnMenuS14"
        Me.BtnMenuS14.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS14.SqlMasterID = "38"
        Me.BtnMenuS14.SqlMasterName = "和暦マスタ"
        Me.BtnMenuS14.SqlOrderField = "c_key"
        Me.BtnMenuS14.TabIndex = 14
        Me.BtnMenuS14.Text = "【1－14】 和暦"
        Me.BtnMenuS14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS14.UseKeyFocusEnter = false
        Me.BtnMenuS14.UseKeyFocusTab = true
        Me.BtnMenuS14.UseVisualStyleBackColor = false
        '
        'BtnMenuS13
        '
        Me.BtnMenuS13.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS13.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS13.BackFocusImage = Nothing
        Me.BtnMenuS13.DefaultEnabled = false
        Me.BtnMenuS13.DisenabledImage = Nothing
        Me.BtnMenuS13.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS13.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS13.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS13.ItemCode = 113
        Me.BtnMenuS13.ItemName = "代理投票事由"
        Me.BtnMenuS13.Location = New System.Drawing.Point(3, 199)
        Me.BtnMenuS13.Name = "BtnMenuS13"
        Me.BtnMenuS13.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS13.SqlMasterID = "37"
        Me.BtnMenuS13.SqlMasterName = "代理事由マスタ"
        Me.BtnMenuS13.SqlOrderField = "c_key"
        Me.BtnMenuS13.TabIndex = 13
        Me.BtnMenuS13.Text = "【1－13】 代理投票事由"
        Me.BtnMenuS13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS13.UseKeyFocusEnter = false
        Me.BtnMenuS13.UseKeyFocusTab = true
        Me.BtnMenuS13.UseVisualStyleBackColor = false
        '
        'BtnMenuS12
        '
        Me.BtnMenuS12.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS12.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS12.BackFocusImage = Nothing
        Me.BtnMenuS12.DefaultEnabled = false
        Me.BtnMenuS12.DisenabledImage = Nothing
        Me.BtnMenuS12.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS12.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS12.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS12.ItemCode = 112
        Me.BtnMenuS12.ItemName = "不在受理結果"
        Me.BtnMenuS12.Location = New System.Drawing.Point(248, 172)
        Me.BtnMenuS12.Name = "BtnMenuS12"
        Me.BtnMenuS12.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS12.SqlMasterID = "31"
        Me.BtnMenuS12.SqlMasterName = "不在受理結果マスタ"
        Me.BtnMenuS12.SqlOrderField = "c_key"
        Me.BtnMenuS12.TabIndex = 12
        Me.BtnMenuS12.Text = "【1－12】 不在受理結果"
        Me.BtnMenuS12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS12.UseKeyFocusEnter = false
        Me.BtnMenuS12.UseKeyFocusTab = true
        Me.BtnMenuS12.UseVisualStyleBackColor = false
        '
        'BtnMenuS11
        '
        Me.BtnMenuS11.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS11.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS11.BackFocusImage = Nothing
        Me.BtnMenuS11.DefaultEnabled = false
        Me.BtnMenuS11.DisenabledImage = Nothing
        Me.BtnMenuS11.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS11.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS11.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS11.ItemCode = 111
        Me.BtnMenuS11.ItemName = "名簿区分"
        Me.BtnMenuS11.Location = New System.Drawing.Point(3, 172)
        Me.BtnMenuS11.Name = "BtnMenuS11"
        Me.BtnMenuS11.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS11.SqlMasterID = "25"
        Me.BtnMenuS11.SqlMasterName = "名簿区分マスタ"
        Me.BtnMenuS11.SqlOrderField = "c_key"
        Me.BtnMenuS11.TabIndex = 11
        Me.BtnMenuS11.Text = "【1－11】 名簿区分"
        Me.BtnMenuS11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS11.UseKeyFocusEnter = false
        Me.BtnMenuS11.UseKeyFocusTab = true
        Me.BtnMenuS11.UseVisualStyleBackColor = false
        '
        'BtnMenuS10
        '
        Me.BtnMenuS10.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS10.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS10.BackFocusImage = Nothing
        Me.BtnMenuS10.DefaultEnabled = false
        Me.BtnMenuS10.DisenabledImage = Nothing
        Me.BtnMenuS10.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS10.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS10.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS10.ItemCode = 110
        Me.BtnMenuS10.ItemName = "選挙区分"
        Me.BtnMenuS10.Location = New System.Drawing.Point(248, 145)
        Me.BtnMenuS10.Name = "BtnMenuS10"
        Me.BtnMenuS10.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS10.SqlMasterID = "21"
        Me.BtnMenuS10.SqlMasterName = "選挙区分マスタ"
        Me.BtnMenuS10.SqlOrderField = "c_key"
        Me.BtnMenuS10.TabIndex = 10
        Me.BtnMenuS10.Text = "【1－10】 選挙区分"
        Me.BtnMenuS10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS10.UseKeyFocusEnter = false
        Me.BtnMenuS10.UseKeyFocusTab = true
        Me.BtnMenuS10.UseVisualStyleBackColor = false
        '
        'BtnMenuS09
        '
        Me.BtnMenuS09.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS09.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS09.BackFocusImage = Nothing
        Me.BtnMenuS09.DefaultEnabled = false
        Me.BtnMenuS09.DisenabledImage = Nothing
        Me.BtnMenuS09.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS09.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS09.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS09.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS09.ItemCode = 109
        Me.BtnMenuS09.ItemName = "施設区分"
        Me.BtnMenuS09.Location = New System.Drawing.Point(3, 145)
        Me.BtnMenuS09.Name = "BtnMenuS09"
        Me.BtnMenuS09.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS09.SqlMasterID = "16"
        Me.BtnMenuS09.SqlMasterName = "施設区分マスタ"
        Me.BtnMenuS09.SqlOrderField = "c_key"
        Me.BtnMenuS09.TabIndex = 9
        Me.BtnMenuS09.Text = "【1－09】 施設区分"
        Me.BtnMenuS09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS09.UseKeyFocusEnter = false
        Me.BtnMenuS09.UseKeyFocusTab = true
        Me.BtnMenuS09.UseVisualStyleBackColor = false
        '
        'BtnMenuS08
        '
        Me.BtnMenuS08.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS08.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS08.BackFocusImage = Nothing
        Me.BtnMenuS08.DefaultEnabled = false
        Me.BtnMenuS08.DisenabledImage = Nothing
        Me.BtnMenuS08.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS08.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS08.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS08.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS08.ItemCode = 108
        Me.BtnMenuS08.ItemName = "選挙人属性"
        Me.BtnMenuS08.Location = New System.Drawing.Point(248, 118)
        Me.BtnMenuS08.Name = "BtnMenuS08"
        Me.BtnMenuS08.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS08.SqlMasterID = "15"
        Me.BtnMenuS08.SqlMasterName = "選挙人属性マスタ"
        Me.BtnMenuS08.SqlOrderField = "c_key"
        Me.BtnMenuS08.TabIndex = 8
        Me.BtnMenuS08.Text = "【1－08】 選挙人属性"
        Me.BtnMenuS08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS08.UseKeyFocusEnter = false
        Me.BtnMenuS08.UseKeyFocusTab = true
        Me.BtnMenuS08.UseVisualStyleBackColor = false
        '
        'BtnMenuS07
        '
        Me.BtnMenuS07.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS07.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS07.BackFocusImage = Nothing
        Me.BtnMenuS07.DefaultEnabled = false
        Me.BtnMenuS07.DisenabledImage = Nothing
        Me.BtnMenuS07.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS07.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS07.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS07.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS07.ItemCode = 107
        Me.BtnMenuS07.ItemName = "修正理由"
        Me.BtnMenuS07.Location = New System.Drawing.Point(3, 118)
        Me.BtnMenuS07.Name = "BtnMenuS07"
        Me.BtnMenuS07.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS07.SqlMasterID = "14"
        Me.BtnMenuS07.SqlMasterName = "修正理由マスタ"
        Me.BtnMenuS07.SqlOrderField = "c_key"
        Me.BtnMenuS07.TabIndex = 7
        Me.BtnMenuS07.Text = "【1－07】 修正理由"
        Me.BtnMenuS07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS07.UseKeyFocusEnter = false
        Me.BtnMenuS07.UseKeyFocusTab = true
        Me.BtnMenuS07.UseVisualStyleBackColor = false
        '
        'BtnMenuS06
        '
        Me.BtnMenuS06.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS06.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS06.BackFocusImage = Nothing
        Me.BtnMenuS06.DefaultEnabled = true
        Me.BtnMenuS06.DisenabledImage = Nothing
        Me.BtnMenuS06.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS06.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS06.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS06.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS06.ItemCode = 106
        Me.BtnMenuS06.ItemName = "入場券返送理由"
        Me.BtnMenuS06.Location = New System.Drawing.Point(248, 91)
        Me.BtnMenuS06.Name = "BtnMenuS06"
        Me.BtnMenuS06.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS06.SqlMasterID = "13"
        Me.BtnMenuS06.SqlMasterName = "入場券返送理由マスタ"
        Me.BtnMenuS06.SqlOrderField = "c_key"
        Me.BtnMenuS06.TabIndex = 6
        Me.BtnMenuS06.Text = "【1－06】 入場券返送理由"
        Me.BtnMenuS06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS06.UseKeyFocusEnter = false
        Me.BtnMenuS06.UseKeyFocusTab = true
        Me.BtnMenuS06.UseVisualStyleBackColor = false
        '
        'BtnMenuS05
        '
        Me.BtnMenuS05.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS05.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS05.BackFocusImage = Nothing
        Me.BtnMenuS05.DefaultEnabled = false
        Me.BtnMenuS05.DisenabledImage = Nothing
        Me.BtnMenuS05.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS05.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS05.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS05.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS05.ItemCode = 105
        Me.BtnMenuS05.ItemName = "投票状態"
        Me.BtnMenuS05.Location = New System.Drawing.Point(3, 91)
        Me.BtnMenuS05.Name = "BtnMenuS05"
        Me.BtnMenuS05.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS05.SqlMasterID = "12"
        Me.BtnMenuS05.SqlMasterName = "投票状態マスタ"
        Me.BtnMenuS05.SqlOrderField = "c_key"
        Me.BtnMenuS05.TabIndex = 5
        Me.BtnMenuS05.Text = "【1－05】 投票状態"
        Me.BtnMenuS05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS05.UseKeyFocusEnter = false
        Me.BtnMenuS05.UseKeyFocusTab = true
        Me.BtnMenuS05.UseVisualStyleBackColor = false
        '
        'BtnMenuS04
        '
        Me.BtnMenuS04.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS04.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS04.BackFocusImage = Nothing
        Me.BtnMenuS04.DefaultEnabled = false
        Me.BtnMenuS04.DisenabledImage = Nothing
        Me.BtnMenuS04.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS04.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS04.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS04.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS04.ItemCode = 104
        Me.BtnMenuS04.ItemName = "請求区分"
        Me.BtnMenuS04.Location = New System.Drawing.Point(248, 64)
        Me.BtnMenuS04.Name = "BtnMenuS04"
        Me.BtnMenuS04.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS04.SqlMasterID = "09"
        Me.BtnMenuS04.SqlMasterName = "請求区分マスタ"
        Me.BtnMenuS04.SqlOrderField = "c_key"
        Me.BtnMenuS04.TabIndex = 4
        Me.BtnMenuS04.Text = "【1－04】 請求区分"
        Me.BtnMenuS04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS04.UseKeyFocusEnter = false
        Me.BtnMenuS04.UseKeyFocusTab = true
        Me.BtnMenuS04.UseVisualStyleBackColor = false
        '
        'BtnMenuS03
        '
        Me.BtnMenuS03.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS03.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuS03.BackFocusImage = Nothing
        Me.BtnMenuS03.DefaultEnabled = true
        Me.BtnMenuS03.DisenabledImage = Nothing
        Me.BtnMenuS03.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS03.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuS03.ForeColor = System.Drawing.Color.White
        Me.BtnMenuS03.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuS03.ItemCode = 103
        Me.BtnMenuS03.ItemName = "施設分類"
        Me.BtnMenuS03.Location = New System.Drawing.Point(3, 64)
        Me.BtnMenuS03.Name = "BtnMenuS03"
        Me.BtnMenuS03.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuS03.SqlMasterID = "07"
        Me.BtnMenuS03.SqlMasterName = "施設分類マスタ"
        Me.BtnMenuS03.SqlOrderField = "c_key"
        Me.BtnMenuS03.TabIndex = 3
        Me.BtnMenuS03.Text = "【1－03】 施設分類"
        Me.BtnMenuS03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuS03.UseKeyFocusEnter = false
        Me.BtnMenuS03.UseKeyFocusTab = true
        Me.BtnMenuS03.UseVisualStyleBackColor = false
        '
        'PnlGeneral
        '
        Me.PnlGeneral.BorderColor = System.Drawing.Color.Black
        Me.PnlGeneral.BorderWidth = 1
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG23)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG22)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG21)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG20)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG19)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG18)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG17)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG16)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG15)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG14)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG13)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG12)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG11)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG10)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG09)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG08)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG07)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG06)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG05)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG04)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG03)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG02)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG01)
        Me.PnlGeneral.Controls.Add(Me.BtnMenuG00)
        Me.PnlGeneral.Location = New System.Drawing.Point(500, 2)
        Me.PnlGeneral.Name = "PnlGeneral"
        Me.PnlGeneral.Size = New System.Drawing.Size(494, 361)
        Me.PnlGeneral.TabIndex = 1
        '
        'BtnMenuG23
        '
        Me.BtnMenuG23.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG23.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG23.BackFocusImage = Nothing
        Me.BtnMenuG23.DefaultEnabled = false
        Me.BtnMenuG23.DisenabledImage = Nothing
        Me.BtnMenuG23.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG23.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG23.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG23.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG23.ItemCode = 223
        Me.BtnMenuG23.ItemName = "当日帳票投票数関連"
        Me.BtnMenuG23.Location = New System.Drawing.Point(3, 334)
        Me.BtnMenuG23.Name = "BtnMenuG23"
        Me.BtnMenuG23.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG23.SqlMasterID = "PBT12"
        Me.BtnMenuG23.SqlMasterName = "当日帳票投票数関連マスタ"
        Me.BtnMenuG23.SqlOrderField = "CodeI"
        Me.BtnMenuG23.TabIndex = 23
        Me.BtnMenuG23.Text = "【2－23】 当日帳票投票数関連"
        Me.BtnMenuG23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG23.UseKeyFocusEnter = false
        Me.BtnMenuG23.UseKeyFocusTab = true
        Me.BtnMenuG23.UseVisualStyleBackColor = false
        '
        'BtnMenuG22
        '
        Me.BtnMenuG22.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG22.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG22.BackFocusImage = Nothing
        Me.BtnMenuG22.DefaultEnabled = false
        Me.BtnMenuG22.DisenabledImage = Nothing
        Me.BtnMenuG22.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG22.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG22.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG22.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG22.ItemCode = 222
        Me.BtnMenuG22.ItemName = "当日帳票状況関連"
        Me.BtnMenuG22.Location = New System.Drawing.Point(248, 307)
        Me.BtnMenuG22.Name = "BtnMenuG22"
        Me.BtnMenuG22.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG22.SqlMasterID = "PBT11"
        Me.BtnMenuG22.SqlMasterName = "当日帳票状況関連マスタ"
        Me.BtnMenuG22.SqlOrderField = "CodeI"
        Me.BtnMenuG22.TabIndex = 22
        Me.BtnMenuG22.Text = "【2－22】 当日帳票状況関連"
        Me.BtnMenuG22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG22.UseKeyFocusEnter = false
        Me.BtnMenuG22.UseKeyFocusTab = true
        Me.BtnMenuG22.UseVisualStyleBackColor = false
        '
        'BtnMenuG21
        '
        Me.BtnMenuG21.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG21.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG21.BackFocusImage = Nothing
        Me.BtnMenuG21.DefaultEnabled = false
        Me.BtnMenuG21.DisenabledImage = Nothing
        Me.BtnMenuG21.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG21.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG21.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG21.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG21.ItemCode = 221
        Me.BtnMenuG21.ItemName = "期日前帳票他関連"
        Me.BtnMenuG21.Location = New System.Drawing.Point(3, 307)
        Me.BtnMenuG21.Name = "BtnMenuG21"
        Me.BtnMenuG21.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG21.SqlMasterID = "PBT04"
        Me.BtnMenuG21.SqlMasterName = "期日前帳票その他関連マスタ"
        Me.BtnMenuG21.SqlOrderField = "CodeI"
        Me.BtnMenuG21.TabIndex = 21
        Me.BtnMenuG21.Text = "【2－21】 期日前帳票他関連"
        Me.BtnMenuG21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG21.UseKeyFocusEnter = false
        Me.BtnMenuG21.UseKeyFocusTab = true
        Me.BtnMenuG21.UseVisualStyleBackColor = false
        '
        'BtnMenuG20
        '
        Me.BtnMenuG20.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG20.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG20.BackFocusImage = Nothing
        Me.BtnMenuG20.DefaultEnabled = false
        Me.BtnMenuG20.DisenabledImage = Nothing
        Me.BtnMenuG20.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG20.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG20.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG20.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG20.ItemCode = 220
        Me.BtnMenuG20.ItemName = "期日前帳票提出関連"
        Me.BtnMenuG20.Location = New System.Drawing.Point(248, 280)
        Me.BtnMenuG20.Name = "BtnMenuG20"
        Me.BtnMenuG20.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG20.SqlMasterID = "PBT03"
        Me.BtnMenuG20.SqlMasterName = "期日前帳票提出書類関連マスタ"
        Me.BtnMenuG20.SqlOrderField = "CodeI"
        Me.BtnMenuG20.TabIndex = 20
        Me.BtnMenuG20.Text = "【2－20】 期日前帳票提出関連"
        Me.BtnMenuG20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG20.UseKeyFocusEnter = false
        Me.BtnMenuG20.UseKeyFocusTab = true
        Me.BtnMenuG20.UseVisualStyleBackColor = false
        '
        'BtnMenuG19
        '
        Me.BtnMenuG19.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG19.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG19.BackFocusImage = Nothing
        Me.BtnMenuG19.DefaultEnabled = false
        Me.BtnMenuG19.DisenabledImage = Nothing
        Me.BtnMenuG19.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG19.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG19.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG19.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG19.ItemCode = 219
        Me.BtnMenuG19.ItemName = "期日前帳票統計関連"
        Me.BtnMenuG19.Location = New System.Drawing.Point(3, 280)
        Me.BtnMenuG19.Name = "BtnMenuG19"
        Me.BtnMenuG19.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG19.SqlMasterID = "PBT02"
        Me.BtnMenuG19.SqlMasterName = "期日前帳票統計関連マスタ"
        Me.BtnMenuG19.SqlOrderField = "CodeI"
        Me.BtnMenuG19.TabIndex = 19
        Me.BtnMenuG19.Text = "【2－19】 期日前帳票統計関連"
        Me.BtnMenuG19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG19.UseKeyFocusEnter = false
        Me.BtnMenuG19.UseKeyFocusTab = true
        Me.BtnMenuG19.UseVisualStyleBackColor = false
        '
        'BtnMenuG18
        '
        Me.BtnMenuG18.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG18.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG18.BackFocusImage = Nothing
        Me.BtnMenuG18.DefaultEnabled = false
        Me.BtnMenuG18.DisenabledImage = Nothing
        Me.BtnMenuG18.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG18.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG18.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG18.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG18.ItemCode = 218
        Me.BtnMenuG18.ItemName = "期日前帳票リスト関連"
        Me.BtnMenuG18.Location = New System.Drawing.Point(248, 253)
        Me.BtnMenuG18.Name = "BtnMenuG18"
        Me.BtnMenuG18.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG18.SqlMasterID = "PBT01"
        Me.BtnMenuG18.SqlMasterName = "期日前帳票リスト関連マスタ"
        Me.BtnMenuG18.SqlOrderField = "CodeI"
        Me.BtnMenuG18.TabIndex = 18
        Me.BtnMenuG18.Text = "【2－18】 期日前帳票リスト関連"
        Me.BtnMenuG18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG18.UseKeyFocusEnter = false
        Me.BtnMenuG18.UseKeyFocusTab = true
        Me.BtnMenuG18.UseVisualStyleBackColor = false
        '
        'BtnMenuG17
        '
        Me.BtnMenuG17.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG17.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG17.BackFocusImage = Nothing
        Me.BtnMenuG17.DefaultEnabled = false
        Me.BtnMenuG17.DisenabledImage = Nothing
        Me.BtnMenuG17.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG17.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG17.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG17.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG17.ItemCode = 217
        Me.BtnMenuG17.ItemName = "投票状態抄本表記"
        Me.BtnMenuG17.Location = New System.Drawing.Point(3, 253)
        Me.BtnMenuG17.Name = "BtnMenuG17"
        Me.BtnMenuG17.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG17.SqlMasterID = "TJO00"
        Me.BtnMenuG17.SqlMasterName = "投票状態抄本表記マスタ"
        Me.BtnMenuG17.SqlOrderField = "CodeS"
        Me.BtnMenuG17.TabIndex = 17
        Me.BtnMenuG17.Text = "【2－17】 投票状態抄本表記"
        Me.BtnMenuG17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG17.UseKeyFocusEnter = false
        Me.BtnMenuG17.UseKeyFocusTab = true
        Me.BtnMenuG17.UseVisualStyleBackColor = false
        '
        'BtnMenuG16
        '
        Me.BtnMenuG16.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG16.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG16.BackFocusImage = Nothing
        Me.BtnMenuG16.DefaultEnabled = true
        Me.BtnMenuG16.DisenabledImage = Nothing
        Me.BtnMenuG16.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG16.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG16.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG16.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG16.ItemCode = 216
        Me.BtnMenuG16.ItemName = "速報集計時刻"
        Me.BtnMenuG16.Location = New System.Drawing.Point(248, 226)
        Me.BtnMenuG16.Name = "BtnMenuG16"
        Me.BtnMenuG16.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG16.SqlMasterID = "TIM10"
        Me.BtnMenuG16.SqlMasterName = "速報集計時刻マスタ"
        Me.BtnMenuG16.SqlOrderField = "CodeI"
        Me.BtnMenuG16.TabIndex = 16
        Me.BtnMenuG16.Text = "【2－16】 速報集計時刻"
        Me.BtnMenuG16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG16.UseKeyFocusEnter = false
        Me.BtnMenuG16.UseKeyFocusTab = true
        Me.BtnMenuG16.UseVisualStyleBackColor = false
        '
        'BtnMenuG15
        '
        Me.BtnMenuG15.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG15.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG15.BackFocusImage = Nothing
        Me.BtnMenuG15.DefaultEnabled = false
        Me.BtnMenuG15.DisenabledImage = Nothing
        Me.BtnMenuG15.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG15.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG15.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG15.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG15.ItemCode = 215
        Me.BtnMenuG15.ItemName = "ホスト変換受付区分"
        Me.BtnMenuG15.Location = New System.Drawing.Point(3, 226)
        Me.BtnMenuG15.Name = "BtnMenuG15"
        Me.BtnMenuG15.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG15.SqlMasterID = "SCHR7"
        Me.BtnMenuG15.SqlMasterName = "ホスト変換受付区分マスタ"
        Me.BtnMenuG15.SqlOrderField = "CodeS"
        Me.BtnMenuG15.TabIndex = 15
        Me.BtnMenuG15.Text = "【2－15】 ホスト変換受付区分"
        Me.BtnMenuG15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG15.UseKeyFocusEnter = false
        Me.BtnMenuG15.UseKeyFocusTab = true
        Me.BtnMenuG15.UseVisualStyleBackColor = false
        '
        'BtnMenuG14
        '
        Me.BtnMenuG14.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG14.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG14.BackFocusImage = Nothing
        Me.BtnMenuG14.DefaultEnabled = false
        Me.BtnMenuG14.DisenabledImage = Nothing
        Me.BtnMenuG14.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG14.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG14.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG14.ItemCode = 214
        Me.BtnMenuG14.ItemName = "ホスト変換名簿区分"
        Me.BtnMenuG14.Location = New System.Drawing.Point(248, 199)
        Me.BtnMenuG14.Name = "BtnMenuG14"
        Me.BtnMenuG14.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG14.SqlMasterID = "SCH25"
        Me.BtnMenuG14.SqlMasterName = "ホスト変換名簿区分マスタ"
        Me.BtnMenuG14.SqlOrderField = "CodeS"
        Me.BtnMenuG14.TabIndex = 14
        Me.BtnMenuG14.Text = "【2－14】 ホスト変換名簿区分"
        Me.BtnMenuG14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG14.UseKeyFocusEnter = false
        Me.BtnMenuG14.UseKeyFocusTab = true
        Me.BtnMenuG14.UseVisualStyleBackColor = false
        '
        'BtnMenuG13
        '
        Me.BtnMenuG13.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG13.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG13.BackFocusImage = Nothing
        Me.BtnMenuG13.DefaultEnabled = false
        Me.BtnMenuG13.DisenabledImage = Nothing
        Me.BtnMenuG13.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG13.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG13.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG13.ItemCode = 213
        Me.BtnMenuG13.ItemName = "ホスト変換投票状態"
        Me.BtnMenuG13.Location = New System.Drawing.Point(3, 199)
        Me.BtnMenuG13.Name = "BtnMenuG13"
        Me.BtnMenuG13.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG13.SqlMasterID = "SCH12"
        Me.BtnMenuG13.SqlMasterName = "ホスト変換投票状態マスタ"
        Me.BtnMenuG13.SqlOrderField = "CodeS"
        Me.BtnMenuG13.TabIndex = 13
        Me.BtnMenuG13.Text = "【2－13】 ホスト変換投票状態"
        Me.BtnMenuG13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG13.UseKeyFocusEnter = false
        Me.BtnMenuG13.UseKeyFocusTab = true
        Me.BtnMenuG13.UseVisualStyleBackColor = false
        '
        'BtnMenuG12
        '
        Me.BtnMenuG12.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG12.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG12.BackFocusImage = Nothing
        Me.BtnMenuG12.DefaultEnabled = false
        Me.BtnMenuG12.DisenabledImage = Nothing
        Me.BtnMenuG12.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG12.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG12.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG12.ItemCode = 212
        Me.BtnMenuG12.ItemName = "帳票レイアウト"
        Me.BtnMenuG12.Location = New System.Drawing.Point(248, 172)
        Me.BtnMenuG12.Name = "BtnMenuG12"
        Me.BtnMenuG12.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG12.SqlMasterID = "PLY00"
        Me.BtnMenuG12.SqlMasterName = "帳票レイアウトマスタ"
        Me.BtnMenuG12.SqlOrderField = "CodeI"
        Me.BtnMenuG12.TabIndex = 12
        Me.BtnMenuG12.Text = "【2－12】 帳票レイアウト"
        Me.BtnMenuG12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG12.UseKeyFocusEnter = false
        Me.BtnMenuG12.UseKeyFocusTab = true
        Me.BtnMenuG12.UseVisualStyleBackColor = false
        '
        'BtnMenuG11
        '
        Me.BtnMenuG11.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG11.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG11.BackFocusImage = Nothing
        Me.BtnMenuG11.DefaultEnabled = false
        Me.BtnMenuG11.DisenabledImage = Nothing
        Me.BtnMenuG11.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG11.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG11.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG11.ItemCode = 211
        Me.BtnMenuG11.ItemName = "ラベル項目"
        Me.BtnMenuG11.Location = New System.Drawing.Point(3, 172)
        Me.BtnMenuG11.Name = "BtnMenuG11"
        Me.BtnMenuG11.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG11.SqlMasterID = "LBM00"
        Me.BtnMenuG11.SqlMasterName = "ラベル項目マスタ"
        Me.BtnMenuG11.SqlOrderField = "CodeI"
        Me.BtnMenuG11.TabIndex = 11
        Me.BtnMenuG11.Text = "【2－11】 ラベル項目"
        Me.BtnMenuG11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG11.UseKeyFocusEnter = false
        Me.BtnMenuG11.UseKeyFocusTab = true
        Me.BtnMenuG11.UseVisualStyleBackColor = false
        '
        'BtnMenuG10
        '
        Me.BtnMenuG10.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG10.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG10.BackFocusImage = Nothing
        Me.BtnMenuG10.DefaultEnabled = false
        Me.BtnMenuG10.DisenabledImage = Nothing
        Me.BtnMenuG10.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG10.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG10.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG10.ItemCode = 210
        Me.BtnMenuG10.ItemName = "異動事由抄本表記"
        Me.BtnMenuG10.Location = New System.Drawing.Point(248, 145)
        Me.BtnMenuG10.Name = "BtnMenuG10"
        Me.BtnMenuG10.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG10.SqlMasterID = "CHT00"
        Me.BtnMenuG10.SqlMasterName = "異動事由抄本表記マスタ"
        Me.BtnMenuG10.SqlOrderField = "CodeS,CodeI"
        Me.BtnMenuG10.TabIndex = 10
        Me.BtnMenuG10.Text = "【2－10】 異動事由抄本表記"
        Me.BtnMenuG10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG10.UseKeyFocusEnter = false
        Me.BtnMenuG10.UseKeyFocusTab = true
        Me.BtnMenuG10.UseVisualStyleBackColor = false
        '
        'BtnMenuG09
        '
        Me.BtnMenuG09.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG09.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG09.BackFocusImage = Nothing
        Me.BtnMenuG09.DefaultEnabled = false
        Me.BtnMenuG09.DisenabledImage = Nothing
        Me.BtnMenuG09.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG09.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG09.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG09.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG09.ItemCode = 209
        Me.BtnMenuG09.ItemName = "異動事由短縮"
        Me.BtnMenuG09.Location = New System.Drawing.Point(3, 145)
        Me.BtnMenuG09.Name = "BtnMenuG09"
        Me.BtnMenuG09.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG09.SqlMasterID = "CHS00"
        Me.BtnMenuG09.SqlMasterName = "異動事由短縮マスタ"
        Me.BtnMenuG09.SqlOrderField = "CodeS,CodeI"
        Me.BtnMenuG09.TabIndex = 9
        Me.BtnMenuG09.Text = "【2－09】 異動事由短縮"
        Me.BtnMenuG09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG09.UseKeyFocusEnter = false
        Me.BtnMenuG09.UseKeyFocusTab = true
        Me.BtnMenuG09.UseVisualStyleBackColor = false
        '
        'BtnMenuG08
        '
        Me.BtnMenuG08.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG08.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG08.BackFocusImage = Nothing
        Me.BtnMenuG08.DefaultEnabled = false
        Me.BtnMenuG08.DisenabledImage = Nothing
        Me.BtnMenuG08.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG08.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG08.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG08.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG08.ItemCode = 208
        Me.BtnMenuG08.ItemName = "異動事由国民"
        Me.BtnMenuG08.Location = New System.Drawing.Point(248, 118)
        Me.BtnMenuG08.Name = "BtnMenuG08"
        Me.BtnMenuG08.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG08.SqlMasterID = "CHR91"
        Me.BtnMenuG08.SqlMasterName = "異動事由国民マスタ"
        Me.BtnMenuG08.SqlOrderField = "CodeI"
        Me.BtnMenuG08.TabIndex = 8
        Me.BtnMenuG08.Text = "【2－08】 異動事由国民"
        Me.BtnMenuG08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG08.UseKeyFocusEnter = false
        Me.BtnMenuG08.UseKeyFocusTab = true
        Me.BtnMenuG08.UseVisualStyleBackColor = false
        '
        'BtnMenuG07
        '
        Me.BtnMenuG07.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG07.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG07.BackFocusImage = Nothing
        Me.BtnMenuG07.DefaultEnabled = false
        Me.BtnMenuG07.DisenabledImage = Nothing
        Me.BtnMenuG07.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG07.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG07.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG07.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG07.ItemCode = 207
        Me.BtnMenuG07.ItemName = "異動事由土地"
        Me.BtnMenuG07.Location = New System.Drawing.Point(3, 118)
        Me.BtnMenuG07.Name = "BtnMenuG07"
        Me.BtnMenuG07.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG07.SqlMasterID = "CHR41"
        Me.BtnMenuG07.SqlMasterName = "異動事由土地マスタ"
        Me.BtnMenuG07.SqlOrderField = "CodeI"
        Me.BtnMenuG07.TabIndex = 7
        Me.BtnMenuG07.Text = "【2－07】 異動事由土地"
        Me.BtnMenuG07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG07.UseKeyFocusEnter = false
        Me.BtnMenuG07.UseKeyFocusTab = true
        Me.BtnMenuG07.UseVisualStyleBackColor = false
        '
        'BtnMenuG06
        '
        Me.BtnMenuG06.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG06.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG06.BackFocusImage = Nothing
        Me.BtnMenuG06.DefaultEnabled = false
        Me.BtnMenuG06.DisenabledImage = Nothing
        Me.BtnMenuG06.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG06.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG06.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG06.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG06.ItemCode = 206
        Me.BtnMenuG06.ItemName = "異動事由財産"
        Me.BtnMenuG06.Location = New System.Drawing.Point(248, 91)
        Me.BtnMenuG06.Name = "BtnMenuG06"
        Me.BtnMenuG06.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG06.SqlMasterID = "CHR31"
        Me.BtnMenuG06.SqlMasterName = "異動事由財産マスタ"
        Me.BtnMenuG06.SqlOrderField = "CodeI"
        Me.BtnMenuG06.TabIndex = 6
        Me.BtnMenuG06.Text = "【2－06】 異動事由財産"
        Me.BtnMenuG06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG06.UseKeyFocusEnter = false
        Me.BtnMenuG06.UseKeyFocusTab = true
        Me.BtnMenuG06.UseVisualStyleBackColor = false
        '
        'BtnMenuG05
        '
        Me.BtnMenuG05.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG05.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG05.BackFocusImage = Nothing
        Me.BtnMenuG05.DefaultEnabled = false
        Me.BtnMenuG05.DisenabledImage = Nothing
        Me.BtnMenuG05.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG05.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG05.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG05.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG05.ItemCode = 205
        Me.BtnMenuG05.ItemName = "異動事由海区"
        Me.BtnMenuG05.Location = New System.Drawing.Point(3, 91)
        Me.BtnMenuG05.Name = "BtnMenuG05"
        Me.BtnMenuG05.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG05.SqlMasterID = "CHR21"
        Me.BtnMenuG05.SqlMasterName = "異動事由海区マスタ"
        Me.BtnMenuG05.SqlOrderField = "CodeI"
        Me.BtnMenuG05.TabIndex = 5
        Me.BtnMenuG05.Text = "【2－05】 異動事由海区"
        Me.BtnMenuG05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG05.UseKeyFocusEnter = false
        Me.BtnMenuG05.UseKeyFocusTab = true
        Me.BtnMenuG05.UseVisualStyleBackColor = false
        '
        'BtnMenuG04
        '
        Me.BtnMenuG04.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG04.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG04.BackFocusImage = Nothing
        Me.BtnMenuG04.DefaultEnabled = false
        Me.BtnMenuG04.DisenabledImage = Nothing
        Me.BtnMenuG04.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG04.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG04.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG04.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG04.ItemCode = 204
        Me.BtnMenuG04.ItemName = "異動事由農業"
        Me.BtnMenuG04.Location = New System.Drawing.Point(248, 64)
        Me.BtnMenuG04.Name = "BtnMenuG04"
        Me.BtnMenuG04.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG04.SqlMasterID = "CHR11"
        Me.BtnMenuG04.SqlMasterName = "異動事由農業マスタ"
        Me.BtnMenuG04.SqlOrderField = "CodeI"
        Me.BtnMenuG04.TabIndex = 4
        Me.BtnMenuG04.Text = "【2－04】 異動事由農業"
        Me.BtnMenuG04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG04.UseKeyFocusEnter = false
        Me.BtnMenuG04.UseKeyFocusTab = true
        Me.BtnMenuG04.UseVisualStyleBackColor = false
        '
        'BtnMenuG03
        '
        Me.BtnMenuG03.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG03.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG03.BackFocusImage = Nothing
        Me.BtnMenuG03.DefaultEnabled = false
        Me.BtnMenuG03.DisenabledImage = Nothing
        Me.BtnMenuG03.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG03.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG03.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG03.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG03.ItemCode = 203
        Me.BtnMenuG03.ItemName = "異動事由一般"
        Me.BtnMenuG03.Location = New System.Drawing.Point(3, 64)
        Me.BtnMenuG03.Name = "BtnMenuG03"
        Me.BtnMenuG03.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG03.SqlMasterID = "CHR01"
        Me.BtnMenuG03.SqlMasterName = "異動事由一般マスタ"
        Me.BtnMenuG03.SqlOrderField = "CodeI"
        Me.BtnMenuG03.TabIndex = 3
        Me.BtnMenuG03.Text = "【2－03】 異動事由一般"
        Me.BtnMenuG03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG03.UseKeyFocusEnter = false
        Me.BtnMenuG03.UseKeyFocusTab = true
        Me.BtnMenuG03.UseVisualStyleBackColor = false
        '
        'BtnMenuG02
        '
        Me.BtnMenuG02.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG02.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG02.BackFocusImage = Nothing
        Me.BtnMenuG02.DefaultEnabled = false
        Me.BtnMenuG02.DisenabledImage = Nothing
        Me.BtnMenuG02.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG02.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG02.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG02.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG02.ItemCode = 202
        Me.BtnMenuG02.ItemName = "異動事由住基"
        Me.BtnMenuG02.Location = New System.Drawing.Point(248, 37)
        Me.BtnMenuG02.Name = "BtnMenuG02"
        Me.BtnMenuG02.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG02.SqlMasterID = "CHR00"
        Me.BtnMenuG02.SqlMasterName = "異動事由住基マスタ"
        Me.BtnMenuG02.SqlOrderField = "CodeI"
        Me.BtnMenuG02.TabIndex = 2
        Me.BtnMenuG02.Text = "【2－02】 異動事由住基"
        Me.BtnMenuG02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG02.UseKeyFocusEnter = false
        Me.BtnMenuG02.UseKeyFocusTab = true
        Me.BtnMenuG02.UseVisualStyleBackColor = false
        '
        'BtnMenuG01
        '
        Me.BtnMenuG01.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG01.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnMenuG01.BackFocusImage = Nothing
        Me.BtnMenuG01.DefaultEnabled = true
        Me.BtnMenuG01.DisenabledImage = Nothing
        Me.BtnMenuG01.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG01.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnMenuG01.ForeColor = System.Drawing.Color.White
        Me.BtnMenuG01.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnMenuG01.ItemCode = 201
        Me.BtnMenuG01.ItemName = "年代"
        Me.BtnMenuG01.Location = New System.Drawing.Point(3, 37)
        Me.BtnMenuG01.Name = "BtnMenuG01"
        Me.BtnMenuG01.Size = New System.Drawing.Size(245, 27)
        Me.BtnMenuG01.SqlMasterID = "AGE10"
        Me.BtnMenuG01.SqlMasterName = "年代マスタ"
        Me.BtnMenuG01.SqlOrderField = "CodeI"
        Me.BtnMenuG01.TabIndex = 1
        Me.BtnMenuG01.Text = "【2－01】 年代"
        Me.BtnMenuG01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnMenuG01.UseKeyFocusEnter = false
        Me.BtnMenuG01.UseKeyFocusTab = true
        Me.BtnMenuG01.UseVisualStyleBackColor = false
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnClose.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnClose.BackFocusImage = Nothing
        Me.BtnClose.DisenabledImage = Nothing
        Me.BtnClose.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnClose.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnClose.ForeColor = System.Drawing.Color.White
        Me.BtnClose.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnClose.Location = New System.Drawing.Point(748, 447)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(245, 27)
        Me.BtnClose.TabIndex = 3
        Me.BtnClose.Text = "戻る"
        Me.BtnClose.UseKeyFocusEnter = false
        Me.BtnClose.UseKeyFocusTab = true
        Me.BtnClose.UseVisualStyleBackColor = false
        '
        'PnlCsv
        '
        Me.PnlCsv.Controls.Add(Me.LblStateCsv)
        Me.PnlCsv.Controls.Add(Me.PrgCsv)
        Me.PnlCsv.Controls.Add(Me.BtnOutputCsv)
        Me.PnlCsv.Location = New System.Drawing.Point(500, 375)
        Me.PnlCsv.Name = "PnlCsv"
        Me.PnlCsv.Size = New System.Drawing.Size(493, 66)
        Me.PnlCsv.TabIndex = 2
        '
        'LblStateCsv
        '
        Me.LblStateCsv.Location = New System.Drawing.Point(4, 6)
        Me.LblStateCsv.Name = "LblStateCsv"
        Me.LblStateCsv.Size = New System.Drawing.Size(238, 28)
        Me.LblStateCsv.TabIndex = 2
        Me.LblStateCsv.UseCompatibleTextRendering = true
        '
        'PrgCsv
        '
        Me.PrgCsv.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.PrgCsv.Location = New System.Drawing.Point(4, 34)
        Me.PrgCsv.Name = "PrgCsv"
        Me.PrgCsv.Size = New System.Drawing.Size(432, 23)
        Me.PrgCsv.Step = 1
        Me.PrgCsv.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.PrgCsv.TabIndex = 1
        '
        'BtnOutputCsv
        '
        Me.BtnOutputCsv.BackColor = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnOutputCsv.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.BtnOutputCsv.BackFocusImage = Nothing
        Me.BtnOutputCsv.DisenabledImage = Nothing
        Me.BtnOutputCsv.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnOutputCsv.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.BtnOutputCsv.ForeColor = System.Drawing.Color.White
        Me.BtnOutputCsv.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnOutputCsv.Image = CType(resources.GetObject("BtnOutputCsv.Image"),System.Drawing.Image)
        Me.BtnOutputCsv.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnOutputCsv.Location = New System.Drawing.Point(248, 6)
        Me.BtnOutputCsv.Name = "BtnOutputCsv"
        Me.BtnOutputCsv.Size = New System.Drawing.Size(245, 27)
        Me.BtnOutputCsv.TabIndex = 0
        Me.BtnOutputCsv.Text = "全てビューのCSV出力"
        Me.BtnOutputCsv.UseKeyFocusEnter = false
        Me.BtnOutputCsv.UseKeyFocusTab = true
        Me.BtnOutputCsv.UseVisualStyleBackColor = false
        '
        'マスタ登録_多目的
        '
        Me.ClientSize = New System.Drawing.Size(996, 485)
        Me.Controls.Add(Me.PnlCsv)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.PnlGeneral)
        Me.Controls.Add(Me.PnlSencom)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "マスタ登録_多目的"
        Me.Text = "多目的登録"
        Me.PnlSencom.ResumeLayout(false)
        Me.PnlGeneral.ResumeLayout(false)
        Me.PnlCsv.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents BtnMenuS00 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG00 As ControlButtonMasterEditMenu
    Friend WithEvents PnlSencom As CustomPanel
    Friend WithEvents PnlGeneral As CustomPanel
    Friend WithEvents BtnMenuS01 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS04 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS03 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS02 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS08 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS07 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS06 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS05 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS11 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS10 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS09 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS13 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS14 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS12 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS15 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS16 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS17 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS23 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS22 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS21 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS20 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS19 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS18 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuS24 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG06 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG05 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG04 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG03 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG02 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG01 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG08 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG07 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG13 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG12 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG11 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG10 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG09 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG15 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG14 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG17 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG16 As ControlButtonMasterEditMenu
    Friend WithEvents BtnClose As ControlBasisButton
    Friend WithEvents PnlCsv As System.Windows.Forms.Panel
    Friend WithEvents BtnOutputCsv As ControlBasisButton
    Friend WithEvents LblStateCsv As System.Windows.Forms.Label
    Friend WithEvents PrgCsv As System.Windows.Forms.ProgressBar
    Friend WithEvents BtnMenuG21 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG20 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG19 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG18 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG23 As ControlButtonMasterEditMenu
    Friend WithEvents BtnMenuG22 As ControlButtonMasterEditMenu
End Class
