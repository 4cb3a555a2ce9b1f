<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 商会_Basis
    Inherits FormBasisAccept

#Region " Windows フォーム デザイナで生成されたコード "

    ' Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(商会_Basis))
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGVSign = New ValroVio.ControlDataGridView()
        Me.Lbl01 = New System.Windows.Forms.Label()
        Me.Lbl02 = New System.Windows.Forms.Label()
        Me.Lbl03 = New System.Windows.Forms.Label()
        Me.Lbl04 = New System.Windows.Forms.Label()
        Me.Lbl05 = New System.Windows.Forms.Label()
        Me.Lbl07 = New System.Windows.Forms.Label()
        Me.Lbl06 = New System.Windows.Forms.Label()
        Me.Lbl10 = New System.Windows.Forms.Label()
        Me.Lbl09 = New System.Windows.Forms.Label()
        Me.Lbl08 = New System.Windows.Forms.Label()
        Me.Lbl20 = New System.Windows.Forms.Label()
        Me.Lbl19 = New System.Windows.Forms.Label()
        Me.Lbl18 = New System.Windows.Forms.Label()
        Me.Lbl17 = New System.Windows.Forms.Label()
        Me.Lbl16 = New System.Windows.Forms.Label()
        Me.Lbl15 = New System.Windows.Forms.Label()
        Me.Lbl14 = New System.Windows.Forms.Label()
        Me.Lbl11 = New System.Windows.Forms.Label()
        Me.Lbl13 = New System.Windows.Forms.Label()
        Me.Lbl12 = New System.Windows.Forms.Label()
        Me.Lbl30 = New System.Windows.Forms.Label()
        Me.Lbl29 = New System.Windows.Forms.Label()
        Me.Lbl28 = New System.Windows.Forms.Label()
        Me.Lbl27 = New System.Windows.Forms.Label()
        Me.Lbl26 = New System.Windows.Forms.Label()
        Me.Lbl25 = New System.Windows.Forms.Label()
        Me.Lbl24 = New System.Windows.Forms.Label()
        Me.Lbl21 = New System.Windows.Forms.Label()
        Me.Lbl23 = New System.Windows.Forms.Label()
        Me.Lbl22 = New System.Windows.Forms.Label()
        Me.Lbl40 = New System.Windows.Forms.Label()
        Me.Lbl39 = New System.Windows.Forms.Label()
        Me.Lbl38 = New System.Windows.Forms.Label()
        Me.Lbl37 = New System.Windows.Forms.Label()
        Me.Lbl36 = New System.Windows.Forms.Label()
        Me.Lbl35 = New System.Windows.Forms.Label()
        Me.Lbl34 = New System.Windows.Forms.Label()
        Me.Lbl31 = New System.Windows.Forms.Label()
        Me.Lbl33 = New System.Windows.Forms.Label()
        Me.Lbl32 = New System.Windows.Forms.Label()
        Me.Lbl50 = New System.Windows.Forms.Label()
        Me.Lbl49 = New System.Windows.Forms.Label()
        Me.Lbl48 = New System.Windows.Forms.Label()
        Me.Lbl47 = New System.Windows.Forms.Label()
        Me.Lbl46 = New System.Windows.Forms.Label()
        Me.Lbl45 = New System.Windows.Forms.Label()
        Me.Lbl44 = New System.Windows.Forms.Label()
        Me.Lbl41 = New System.Windows.Forms.Label()
        Me.Lbl43 = New System.Windows.Forms.Label()
        Me.Lbl42 = New System.Windows.Forms.Label()
        Me.PnlPersonal.SuspendLayout()
        Me.PnlNumber.SuspendLayout()
        Me.PnlDetails.SuspendLayout()
        Me.PnlAccept.SuspendLayout()
        Me.PnlTitle.SuspendLayout()
        CType(Me.DGVSign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnSearch
        '
        Me.BtnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSearch.BackFocus = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSearch.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSearch.Image = CType(resources.GetObject("BtnSearch.Image"), System.Drawing.Image)
        Me.BtnSearch.UseKeyFocusEnter = True
        Me.BtnSearch.UseKeyFocusTab = False
        '
        'TxtSexCode
        '
        Me.TxtSexCode.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtSexCode.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtSexCode.Location = New System.Drawing.Point(388, 37)
        Me.TxtSexCode.Text = ""
        Me.TxtSexCode.UseKeyFocusEnter = True
        Me.TxtSexCode.UseKeyFocusTab = False
        '
        'TxtExeDayID
        '
        Me.TxtExeDayID.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtExeDayID.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtExeDayID.Location = New System.Drawing.Point(474, 37)
        Me.TxtExeDayID.Text = ""
        Me.TxtExeDayID.UseKeyFocusEnter = True
        Me.TxtExeDayID.UseKeyFocusTab = False
        '
        'TxtLineNum
        '
        Me.TxtLineNum.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtLineNum.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtLineNum.Location = New System.Drawing.Point(292, 37)
        Me.TxtLineNum.Text = ""
        Me.TxtLineNum.UseKeyFocusEnter = True
        Me.TxtLineNum.UseKeyFocusTab = False
        '
        'TxtPageNum
        '
        Me.TxtPageNum.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtPageNum.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtPageNum.Location = New System.Drawing.Point(196, 37)
        Me.TxtPageNum.Text = ""
        Me.TxtPageNum.UseKeyFocusEnter = True
        Me.TxtPageNum.UseKeyFocusTab = False
        '
        'TxtBookNum
        '
        Me.TxtBookNum.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtBookNum.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtBookNum.Text = ""
        Me.TxtBookNum.UseKeyFocusEnter = True
        Me.TxtBookNum.UseKeyFocusTab = False
        '
        'TxtPollsCode
        '
        Me.TxtPollsCode.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtPollsCode.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtPollsCode.Text = ""
        Me.TxtPollsCode.UseKeyFocusEnter = True
        Me.TxtPollsCode.UseKeyFocusTab = False
        '
        'LstTicketState
        '
        Me.LstTicketState.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.LstTicketState.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.LstTicketState.UseKeyFocusEnter = True
        Me.LstTicketState.UseKeyFocusTab = False
        Me.LstTicketState.Visible = False
        '
        'LstChangeState
        '
        Me.LstChangeState.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 11.25!)
        Me.LstChangeState.SelectionBackColor = System.Drawing.Color.WhiteSmoke
        Me.LstChangeState.SelectionForeColor = System.Drawing.Color.Black
        Me.LstChangeState.UseKeyFocusEnter = True
        Me.LstChangeState.UseKeyFocusTab = False
        '
        'LblSexCode
        '
        Me.LblSexCode.Font = New System.Drawing.Font("MS UI Gothic", 14.0!)
        Me.LblSexCode.Location = New System.Drawing.Point(415, 4)
        Me.LblSexCode.Size = New System.Drawing.Size(53, 30)
        '
        'LblExeDayID
        '
        Me.LblExeDayID.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.LblExeDayID.Location = New System.Drawing.Point(501, 4)
        Me.LblExeDayID.Size = New System.Drawing.Size(63, 30)
        Me.LblExeDayID.Text = "その他"
        '
        'LblLineNum
        '
        Me.LblLineNum.Font = New System.Drawing.Font("MS UI Gothic", 14.0!)
        Me.LblLineNum.Location = New System.Drawing.Point(319, 4)
        Me.LblLineNum.Size = New System.Drawing.Size(63, 30)
        Me.LblLineNum.Text = "行"
        '
        'LblPageNum
        '
        Me.LblPageNum.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.LblPageNum.Location = New System.Drawing.Point(223, 4)
        Me.LblPageNum.Size = New System.Drawing.Size(63, 30)
        Me.LblPageNum.Text = "ページ"
        '
        'LblBookNum
        '
        Me.LblBookNum.Font = New System.Drawing.Font("MS UI Gothic", 14.0!)
        Me.LblBookNum.Location = New System.Drawing.Point(127, 4)
        Me.LblBookNum.Size = New System.Drawing.Size(63, 30)
        '
        'LblIcoPollsCode
        '
        Me.LblIcoPollsCode.Image = CType(resources.GetObject("LblIcoPollsCode.Image"), System.Drawing.Image)
        Me.LblIcoPollsCode.Location = New System.Drawing.Point(4, 5)
        Me.LblIcoPollsCode.Size = New System.Drawing.Size(27, 29)
        '
        'LblAttribute
        '
        Me.LblAttribute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAttribute.Text = ""
        Me.LblAttribute.Visible = False
        '
        'LblHAttribute
        '
        Me.LblHAttribute.Visible = False
        '
        'LblHTicketState
        '
        Me.LblHTicketState.Visible = False
        '
        'BtnFamily
        '
        Me.BtnFamily.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.BtnFamily.BackFocus = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.BtnFamily.ForeColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.BtnFamily.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnFamily.Image = CType(resources.GetObject("BtnFamily.Image"), System.Drawing.Image)
        Me.BtnFamily.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnFamily.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnFamily.UseKeyFocusEnter = True
        Me.BtnFamily.UseKeyFocusTab = False
        Me.BtnFamily.UseVisualStyleBackColor = False
        '
        'LblPrinter
        '
        Me.LblPrinter.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.LblPrinter.Text = ""
        '
        'FunctionButtons
        '
        Me.FunctionButtons.ThemaColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FunctionButtons.ThemaForeColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(1, Byte), Integer))
        '
        'LblPollsCode
        '
        Me.LblPollsCode.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.LblPollsCode.Location = New System.Drawing.Point(31, 4)
        Me.LblPollsCode.Size = New System.Drawing.Size(63, 30)
        '
        'LblIcoBookNum
        '
        Me.LblIcoBookNum.Image = CType(resources.GetObject("LblIcoBookNum.Image"), System.Drawing.Image)
        Me.LblIcoBookNum.Location = New System.Drawing.Point(100, 7)
        Me.LblIcoBookNum.Size = New System.Drawing.Size(27, 27)
        '
        'LblIcoPageNum
        '
        Me.LblIcoPageNum.Image = CType(resources.GetObject("LblIcoPageNum.Image"), System.Drawing.Image)
        Me.LblIcoPageNum.Location = New System.Drawing.Point(196, 14)
        Me.LblIcoPageNum.Size = New System.Drawing.Size(27, 20)
        '
        'LblIcoLineNum
        '
        Me.LblIcoLineNum.Image = CType(resources.GetObject("LblIcoLineNum.Image"), System.Drawing.Image)
        Me.LblIcoLineNum.Location = New System.Drawing.Point(292, 5)
        Me.LblIcoLineNum.Size = New System.Drawing.Size(27, 29)
        '
        'LblIcoSexCode
        '
        Me.LblIcoSexCode.Image = CType(resources.GetObject("LblIcoSexCode.Image"), System.Drawing.Image)
        Me.LblIcoSexCode.Location = New System.Drawing.Point(388, 6)
        Me.LblIcoSexCode.Size = New System.Drawing.Size(27, 28)
        '
        'LblIcoExeDayID
        '
        Me.LblIcoExeDayID.Image = CType(resources.GetObject("LblIcoExeDayID.Image"), System.Drawing.Image)
        Me.LblIcoExeDayID.Location = New System.Drawing.Point(474, 21)
        Me.LblIcoExeDayID.Size = New System.Drawing.Size(27, 13)
        '
        'BtnElectionListNarrow
        '
        Me.BtnElectionListNarrow.UseKeyFocusEnter = True
        Me.BtnElectionListNarrow.UseKeyFocusTab = False
        '
        'BtnAccept
        '
        Me.BtnAccept.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAccept.BackFocus = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAccept.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnAccept.Image = CType(resources.GetObject("BtnAccept.Image"), System.Drawing.Image)
        Me.BtnAccept.Location = New System.Drawing.Point(200, 128)
        Me.BtnAccept.UseKeyFocusEnter = True
        Me.BtnAccept.UseKeyFocusTab = False
        '
        'BtnElectionListWide
        '
        Me.BtnElectionListWide.UseKeyFocusEnter = True
        Me.BtnElectionListWide.UseKeyFocusTab = False
        Me.BtnElectionListWide.Visible = False
        '
        'TxtBirthday
        '
        Me.TxtBirthday.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtBirthday.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtBirthday.Text = ""
        Me.TxtBirthday.UseKeyFocusEnter = True
        Me.TxtBirthday.UseKeyFocusTab = False
        '
        'TxtNameKana
        '
        Me.TxtNameKana.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtNameKana.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtNameKana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.TxtNameKana.Text = ""
        Me.TxtNameKana.UseKeyFocusEnter = True
        Me.TxtNameKana.UseKeyFocusTab = False
        '
        'LblAddress2
        '
        Me.LblAddress2.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 14.25!)
        Me.LblAddress2.Text = ""
        '
        'LblAddress1
        '
        Me.LblAddress1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 14.25!)
        Me.LblAddress1.Text = ""
        '
        'LblSex
        '
        Me.LblSex.Text = ""
        '
        'LblAge
        '
        Me.LblAge.Text = ""
        '
        'LblNameKanji
        '
        Me.LblNameKanji.BackColor = System.Drawing.Color.Transparent
        Me.LblNameKanji.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 21.75!)
        Me.LblNameKanji.Text = ""
        '
        'LblPollsName
        '
        Me.LblPollsName.Size = New System.Drawing.Size(478, 27)
        Me.LblPollsName.Text = ""
        '
        'LblHomeDeputy
        '
        Me.LblHomeDeputy.Text = ""
        '
        'PnlTitle
        '
        Me.PnlTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PnlTitle.Size = New System.Drawing.Size(902, 50)
        '
        'LblMachinePutPlace
        '
        Me.LblMachinePutPlace.Text = ""
        '
        'LblNow
        '
        Me.LblNow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(99, Byte), Integer))
        Me.LblNow.Text = "平成28年7月21日 09:38"
        '
        'LblCountingName
        '
        Me.LblCountingName.Text = ""
        '
        'TxtPersonNumber
        '
        Me.TxtPersonNumber.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TxtPersonNumber.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.TxtPersonNumber.Text = ""
        Me.TxtPersonNumber.UseKeyFocusEnter = True
        Me.TxtPersonNumber.UseKeyFocusTab = False
        '
        'DGVSign
        '
        Me.DGVSign.AllowUserToAddRows = False
        Me.DGVSign.AllowUserToDeleteRows = False
        Me.DGVSign.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.DGVSign.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle33.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVSign.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle33
        Me.DGVSign.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle34.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle34.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle34.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVSign.DefaultCellStyle = DataGridViewCellStyle34
        Me.DGVSign.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DGVSign.GridColor = System.Drawing.Color.Gray
        Me.DGVSign.Location = New System.Drawing.Point(10, 338)
        Me.DGVSign.MultiSelect = False
        Me.DGVSign.Name = "DGVSign"
        Me.DGVSign.RowTemplate.Height = 21
        Me.DGVSign.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DGVSign.Size = New System.Drawing.Size(57, 45)
        Me.DGVSign.TabIndex = 2
        Me.DGVSign.Visible = False
        '
        'Lbl01
        '
        Me.Lbl01.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl01.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl01.Location = New System.Drawing.Point(10, 338)
        Me.Lbl01.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl01.Name = "Lbl01"
        Me.Lbl01.Size = New System.Drawing.Size(57, 45)
        Me.Lbl01.TabIndex = 6
        Me.Lbl01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl02
        '
        Me.Lbl02.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl02.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl02.Location = New System.Drawing.Point(66, 338)
        Me.Lbl02.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl02.Name = "Lbl02"
        Me.Lbl02.Size = New System.Drawing.Size(57, 45)
        Me.Lbl02.TabIndex = 7
        Me.Lbl02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl03
        '
        Me.Lbl03.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl03.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl03.Location = New System.Drawing.Point(122, 338)
        Me.Lbl03.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl03.Name = "Lbl03"
        Me.Lbl03.Size = New System.Drawing.Size(57, 45)
        Me.Lbl03.TabIndex = 8
        Me.Lbl03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl04
        '
        Me.Lbl04.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl04.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl04.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl04.Location = New System.Drawing.Point(178, 338)
        Me.Lbl04.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl04.Name = "Lbl04"
        Me.Lbl04.Size = New System.Drawing.Size(57, 45)
        Me.Lbl04.TabIndex = 9
        Me.Lbl04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl05
        '
        Me.Lbl05.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl05.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl05.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl05.Location = New System.Drawing.Point(234, 338)
        Me.Lbl05.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl05.Name = "Lbl05"
        Me.Lbl05.Size = New System.Drawing.Size(57, 45)
        Me.Lbl05.TabIndex = 39
        Me.Lbl05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl07
        '
        Me.Lbl07.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl07.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl07.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl07.Location = New System.Drawing.Point(346, 338)
        Me.Lbl07.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl07.Name = "Lbl07"
        Me.Lbl07.Size = New System.Drawing.Size(57, 45)
        Me.Lbl07.TabIndex = 41
        Me.Lbl07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl06
        '
        Me.Lbl06.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl06.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl06.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl06.Location = New System.Drawing.Point(290, 338)
        Me.Lbl06.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl06.Name = "Lbl06"
        Me.Lbl06.Size = New System.Drawing.Size(57, 45)
        Me.Lbl06.TabIndex = 40
        Me.Lbl06.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl10
        '
        Me.Lbl10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl10.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl10.Location = New System.Drawing.Point(514, 338)
        Me.Lbl10.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl10.Name = "Lbl10"
        Me.Lbl10.Size = New System.Drawing.Size(57, 45)
        Me.Lbl10.TabIndex = 44
        Me.Lbl10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl09
        '
        Me.Lbl09.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl09.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl09.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl09.Location = New System.Drawing.Point(458, 338)
        Me.Lbl09.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl09.Name = "Lbl09"
        Me.Lbl09.Size = New System.Drawing.Size(57, 45)
        Me.Lbl09.TabIndex = 43
        Me.Lbl09.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl08
        '
        Me.Lbl08.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl08.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl08.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl08.ForeColor = System.Drawing.Color.Black
        Me.Lbl08.Location = New System.Drawing.Point(402, 338)
        Me.Lbl08.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl08.Name = "Lbl08"
        Me.Lbl08.Size = New System.Drawing.Size(57, 45)
        Me.Lbl08.TabIndex = 42
        Me.Lbl08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl20
        '
        Me.Lbl20.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl20.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl20.Location = New System.Drawing.Point(514, 382)
        Me.Lbl20.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl20.Name = "Lbl20"
        Me.Lbl20.Size = New System.Drawing.Size(57, 45)
        Me.Lbl20.TabIndex = 54
        Me.Lbl20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl19
        '
        Me.Lbl19.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl19.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl19.Location = New System.Drawing.Point(458, 382)
        Me.Lbl19.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl19.Name = "Lbl19"
        Me.Lbl19.Size = New System.Drawing.Size(57, 45)
        Me.Lbl19.TabIndex = 53
        Me.Lbl19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl18
        '
        Me.Lbl18.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl18.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl18.Location = New System.Drawing.Point(402, 382)
        Me.Lbl18.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl18.Name = "Lbl18"
        Me.Lbl18.Size = New System.Drawing.Size(57, 45)
        Me.Lbl18.TabIndex = 52
        Me.Lbl18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl17
        '
        Me.Lbl17.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl17.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl17.Location = New System.Drawing.Point(346, 382)
        Me.Lbl17.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl17.Name = "Lbl17"
        Me.Lbl17.Size = New System.Drawing.Size(57, 45)
        Me.Lbl17.TabIndex = 51
        Me.Lbl17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl16
        '
        Me.Lbl16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl16.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl16.Location = New System.Drawing.Point(290, 382)
        Me.Lbl16.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl16.Name = "Lbl16"
        Me.Lbl16.Size = New System.Drawing.Size(57, 45)
        Me.Lbl16.TabIndex = 50
        Me.Lbl16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl15
        '
        Me.Lbl15.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl15.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl15.Location = New System.Drawing.Point(234, 382)
        Me.Lbl15.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl15.Name = "Lbl15"
        Me.Lbl15.Size = New System.Drawing.Size(57, 45)
        Me.Lbl15.TabIndex = 49
        Me.Lbl15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl14
        '
        Me.Lbl14.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl14.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl14.Location = New System.Drawing.Point(178, 382)
        Me.Lbl14.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl14.Name = "Lbl14"
        Me.Lbl14.Size = New System.Drawing.Size(57, 45)
        Me.Lbl14.TabIndex = 48
        Me.Lbl14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl11
        '
        Me.Lbl11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl11.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl11.Location = New System.Drawing.Point(10, 382)
        Me.Lbl11.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl11.Name = "Lbl11"
        Me.Lbl11.Size = New System.Drawing.Size(57, 45)
        Me.Lbl11.TabIndex = 45
        Me.Lbl11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl13
        '
        Me.Lbl13.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl13.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl13.Location = New System.Drawing.Point(122, 382)
        Me.Lbl13.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl13.Name = "Lbl13"
        Me.Lbl13.Size = New System.Drawing.Size(57, 45)
        Me.Lbl13.TabIndex = 47
        Me.Lbl13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl12
        '
        Me.Lbl12.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl12.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl12.Location = New System.Drawing.Point(66, 382)
        Me.Lbl12.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl12.Name = "Lbl12"
        Me.Lbl12.Size = New System.Drawing.Size(57, 45)
        Me.Lbl12.TabIndex = 46
        Me.Lbl12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl30
        '
        Me.Lbl30.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl30.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl30.Location = New System.Drawing.Point(514, 426)
        Me.Lbl30.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl30.Name = "Lbl30"
        Me.Lbl30.Size = New System.Drawing.Size(57, 45)
        Me.Lbl30.TabIndex = 64
        Me.Lbl30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl29
        '
        Me.Lbl29.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl29.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl29.Location = New System.Drawing.Point(458, 426)
        Me.Lbl29.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl29.Name = "Lbl29"
        Me.Lbl29.Size = New System.Drawing.Size(57, 45)
        Me.Lbl29.TabIndex = 63
        Me.Lbl29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl28
        '
        Me.Lbl28.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl28.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl28.Location = New System.Drawing.Point(402, 426)
        Me.Lbl28.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl28.Name = "Lbl28"
        Me.Lbl28.Size = New System.Drawing.Size(57, 45)
        Me.Lbl28.TabIndex = 62
        Me.Lbl28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl27
        '
        Me.Lbl27.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl27.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl27.Location = New System.Drawing.Point(346, 426)
        Me.Lbl27.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl27.Name = "Lbl27"
        Me.Lbl27.Size = New System.Drawing.Size(57, 45)
        Me.Lbl27.TabIndex = 61
        Me.Lbl27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl26
        '
        Me.Lbl26.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl26.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl26.Location = New System.Drawing.Point(290, 426)
        Me.Lbl26.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl26.Name = "Lbl26"
        Me.Lbl26.Size = New System.Drawing.Size(57, 45)
        Me.Lbl26.TabIndex = 60
        Me.Lbl26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl25
        '
        Me.Lbl25.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl25.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl25.Location = New System.Drawing.Point(234, 426)
        Me.Lbl25.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl25.Name = "Lbl25"
        Me.Lbl25.Size = New System.Drawing.Size(57, 45)
        Me.Lbl25.TabIndex = 59
        Me.Lbl25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl24
        '
        Me.Lbl24.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl24.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl24.Location = New System.Drawing.Point(178, 426)
        Me.Lbl24.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl24.Name = "Lbl24"
        Me.Lbl24.Size = New System.Drawing.Size(57, 45)
        Me.Lbl24.TabIndex = 58
        Me.Lbl24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl21
        '
        Me.Lbl21.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl21.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl21.Location = New System.Drawing.Point(10, 426)
        Me.Lbl21.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl21.Name = "Lbl21"
        Me.Lbl21.Size = New System.Drawing.Size(57, 45)
        Me.Lbl21.TabIndex = 55
        Me.Lbl21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl23
        '
        Me.Lbl23.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl23.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl23.Location = New System.Drawing.Point(122, 426)
        Me.Lbl23.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl23.Name = "Lbl23"
        Me.Lbl23.Size = New System.Drawing.Size(57, 45)
        Me.Lbl23.TabIndex = 57
        Me.Lbl23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl22
        '
        Me.Lbl22.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl22.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl22.Location = New System.Drawing.Point(66, 426)
        Me.Lbl22.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl22.Name = "Lbl22"
        Me.Lbl22.Size = New System.Drawing.Size(57, 45)
        Me.Lbl22.TabIndex = 56
        Me.Lbl22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl40
        '
        Me.Lbl40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl40.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl40.Location = New System.Drawing.Point(514, 470)
        Me.Lbl40.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl40.Name = "Lbl40"
        Me.Lbl40.Size = New System.Drawing.Size(57, 45)
        Me.Lbl40.TabIndex = 74
        Me.Lbl40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl39
        '
        Me.Lbl39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl39.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl39.Location = New System.Drawing.Point(458, 470)
        Me.Lbl39.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl39.Name = "Lbl39"
        Me.Lbl39.Size = New System.Drawing.Size(57, 45)
        Me.Lbl39.TabIndex = 73
        Me.Lbl39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl38
        '
        Me.Lbl38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl38.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl38.Location = New System.Drawing.Point(402, 470)
        Me.Lbl38.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl38.Name = "Lbl38"
        Me.Lbl38.Size = New System.Drawing.Size(57, 45)
        Me.Lbl38.TabIndex = 72
        Me.Lbl38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl37
        '
        Me.Lbl37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl37.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl37.Location = New System.Drawing.Point(346, 470)
        Me.Lbl37.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl37.Name = "Lbl37"
        Me.Lbl37.Size = New System.Drawing.Size(57, 45)
        Me.Lbl37.TabIndex = 71
        Me.Lbl37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl36
        '
        Me.Lbl36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl36.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl36.Location = New System.Drawing.Point(290, 470)
        Me.Lbl36.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl36.Name = "Lbl36"
        Me.Lbl36.Size = New System.Drawing.Size(57, 45)
        Me.Lbl36.TabIndex = 70
        Me.Lbl36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl35
        '
        Me.Lbl35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl35.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl35.Location = New System.Drawing.Point(234, 470)
        Me.Lbl35.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl35.Name = "Lbl35"
        Me.Lbl35.Size = New System.Drawing.Size(57, 45)
        Me.Lbl35.TabIndex = 69
        Me.Lbl35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl34
        '
        Me.Lbl34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl34.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl34.Location = New System.Drawing.Point(178, 470)
        Me.Lbl34.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl34.Name = "Lbl34"
        Me.Lbl34.Size = New System.Drawing.Size(57, 45)
        Me.Lbl34.TabIndex = 68
        Me.Lbl34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl31
        '
        Me.Lbl31.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl31.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl31.Location = New System.Drawing.Point(10, 470)
        Me.Lbl31.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl31.Name = "Lbl31"
        Me.Lbl31.Size = New System.Drawing.Size(57, 45)
        Me.Lbl31.TabIndex = 65
        Me.Lbl31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl33
        '
        Me.Lbl33.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl33.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl33.Location = New System.Drawing.Point(122, 470)
        Me.Lbl33.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl33.Name = "Lbl33"
        Me.Lbl33.Size = New System.Drawing.Size(57, 45)
        Me.Lbl33.TabIndex = 67
        Me.Lbl33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl32
        '
        Me.Lbl32.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Lbl32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl32.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl32.Location = New System.Drawing.Point(66, 470)
        Me.Lbl32.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl32.Name = "Lbl32"
        Me.Lbl32.Size = New System.Drawing.Size(57, 45)
        Me.Lbl32.TabIndex = 66
        Me.Lbl32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl50
        '
        Me.Lbl50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl50.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl50.Location = New System.Drawing.Point(514, 514)
        Me.Lbl50.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl50.Name = "Lbl50"
        Me.Lbl50.Size = New System.Drawing.Size(57, 45)
        Me.Lbl50.TabIndex = 84
        Me.Lbl50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl49
        '
        Me.Lbl49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl49.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl49.Location = New System.Drawing.Point(458, 514)
        Me.Lbl49.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl49.Name = "Lbl49"
        Me.Lbl49.Size = New System.Drawing.Size(57, 45)
        Me.Lbl49.TabIndex = 83
        Me.Lbl49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl48
        '
        Me.Lbl48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl48.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl48.Location = New System.Drawing.Point(402, 514)
        Me.Lbl48.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl48.Name = "Lbl48"
        Me.Lbl48.Size = New System.Drawing.Size(57, 45)
        Me.Lbl48.TabIndex = 82
        Me.Lbl48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl47
        '
        Me.Lbl47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl47.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl47.Location = New System.Drawing.Point(346, 514)
        Me.Lbl47.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl47.Name = "Lbl47"
        Me.Lbl47.Size = New System.Drawing.Size(57, 45)
        Me.Lbl47.TabIndex = 81
        Me.Lbl47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl46
        '
        Me.Lbl46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl46.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl46.Location = New System.Drawing.Point(290, 514)
        Me.Lbl46.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl46.Name = "Lbl46"
        Me.Lbl46.Size = New System.Drawing.Size(57, 45)
        Me.Lbl46.TabIndex = 80
        Me.Lbl46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl45
        '
        Me.Lbl45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl45.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl45.Location = New System.Drawing.Point(234, 514)
        Me.Lbl45.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl45.Name = "Lbl45"
        Me.Lbl45.Size = New System.Drawing.Size(57, 45)
        Me.Lbl45.TabIndex = 79
        Me.Lbl45.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl44
        '
        Me.Lbl44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl44.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl44.Location = New System.Drawing.Point(178, 514)
        Me.Lbl44.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl44.Name = "Lbl44"
        Me.Lbl44.Size = New System.Drawing.Size(57, 45)
        Me.Lbl44.TabIndex = 78
        Me.Lbl44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl41
        '
        Me.Lbl41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl41.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl41.Location = New System.Drawing.Point(10, 514)
        Me.Lbl41.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl41.Name = "Lbl41"
        Me.Lbl41.Size = New System.Drawing.Size(57, 45)
        Me.Lbl41.TabIndex = 75
        Me.Lbl41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl43
        '
        Me.Lbl43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl43.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl43.Location = New System.Drawing.Point(122, 514)
        Me.Lbl43.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl43.Name = "Lbl43"
        Me.Lbl43.Size = New System.Drawing.Size(57, 45)
        Me.Lbl43.TabIndex = 77
        Me.Lbl43.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl42
        '
        Me.Lbl42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl42.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl42.Location = New System.Drawing.Point(66, 514)
        Me.Lbl42.Margin = New System.Windows.Forms.Padding(0)
        Me.Lbl42.Name = "Lbl42"
        Me.Lbl42.Size = New System.Drawing.Size(57, 45)
        Me.Lbl42.TabIndex = 76
        Me.Lbl42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '商会_Basis
        '
        Me.ClientSize = New System.Drawing.Size(900, 650)
        Me.Controls.Add(Me.Lbl50)
        Me.Controls.Add(Me.Lbl49)
        Me.Controls.Add(Me.Lbl48)
        Me.Controls.Add(Me.Lbl47)
        Me.Controls.Add(Me.Lbl46)
        Me.Controls.Add(Me.Lbl45)
        Me.Controls.Add(Me.Lbl44)
        Me.Controls.Add(Me.Lbl41)
        Me.Controls.Add(Me.Lbl43)
        Me.Controls.Add(Me.Lbl42)
        Me.Controls.Add(Me.Lbl40)
        Me.Controls.Add(Me.Lbl39)
        Me.Controls.Add(Me.Lbl38)
        Me.Controls.Add(Me.Lbl37)
        Me.Controls.Add(Me.Lbl36)
        Me.Controls.Add(Me.Lbl35)
        Me.Controls.Add(Me.Lbl34)
        Me.Controls.Add(Me.Lbl31)
        Me.Controls.Add(Me.Lbl33)
        Me.Controls.Add(Me.Lbl32)
        Me.Controls.Add(Me.Lbl30)
        Me.Controls.Add(Me.Lbl29)
        Me.Controls.Add(Me.Lbl28)
        Me.Controls.Add(Me.Lbl27)
        Me.Controls.Add(Me.Lbl26)
        Me.Controls.Add(Me.Lbl25)
        Me.Controls.Add(Me.Lbl24)
        Me.Controls.Add(Me.Lbl21)
        Me.Controls.Add(Me.Lbl23)
        Me.Controls.Add(Me.Lbl22)
        Me.Controls.Add(Me.Lbl20)
        Me.Controls.Add(Me.Lbl19)
        Me.Controls.Add(Me.Lbl18)
        Me.Controls.Add(Me.Lbl17)
        Me.Controls.Add(Me.Lbl16)
        Me.Controls.Add(Me.Lbl15)
        Me.Controls.Add(Me.Lbl14)
        Me.Controls.Add(Me.Lbl11)
        Me.Controls.Add(Me.Lbl13)
        Me.Controls.Add(Me.Lbl12)
        Me.Controls.Add(Me.Lbl10)
        Me.Controls.Add(Me.Lbl09)
        Me.Controls.Add(Me.Lbl08)
        Me.Controls.Add(Me.Lbl07)
        Me.Controls.Add(Me.Lbl06)
        Me.Controls.Add(Me.Lbl05)
        Me.Controls.Add(Me.Lbl04)
        Me.Controls.Add(Me.Lbl01)
        Me.Controls.Add(Me.Lbl03)
        Me.Controls.Add(Me.Lbl02)
        Me.Controls.Add(Me.DGVSign)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.EnabledF05 = ValroVio.FunctionEnabledKind.DATA
        Me.EnabledF10 = ValroVio.FunctionEnabledKind.NOERROR
        Me.EnabledF11 = ValroVio.FunctionEnabledKind.ALWAYS
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "商会_Basis"
        Me.State = ValroVio.FormAcceptStateKind.INITIALIZE_ERROR
        Me.TextCtrlF01 = "再検索"
        Me.TextCtrlF03 = "法人名\nクリア"
        Me.TextCtrlF04 = "対照所\nクリア"
        Me.TextF01 = "検索"
        Me.TextF03 = "法人名\nクリア"
        Me.TextF04 = "対照所\nクリア"
        Me.TextF05 = "受付"
        Me.TextF10 = "取消"
        Me.TextF11 = "リセット"
        Me.TextFocusBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.TextFocusForeColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(46, Byte), Integer), CType(CType(3, Byte), Integer))
        Me.ThemaColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ThemaFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ThemaForeStrongColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.ThemaSubBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.ThemaSubFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ThemaSubForeColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.Controls.SetChildIndex(Me.DGVSign, 0)
        Me.Controls.SetChildIndex(Me.FunctionButtons, 0)
        Me.Controls.SetChildIndex(Me.PnlTitle, 0)
        Me.Controls.SetChildIndex(Me.BtnElectionListWide, 0)
        Me.Controls.SetChildIndex(Me.PnlPersonal, 0)
        Me.Controls.SetChildIndex(Me.PnlNumber, 0)
        Me.Controls.SetChildIndex(Me.PnlDetails, 0)
        Me.Controls.SetChildIndex(Me.PnlAccept, 0)
        Me.Controls.SetChildIndex(Me.LblPrinter, 0)
        Me.Controls.SetChildIndex(Me.LblVoterEnabled, 0)
        Me.Controls.SetChildIndex(Me.BtnElectionListNarrow, 0)
        Me.Controls.SetChildIndex(Me.Lbl02, 0)
        Me.Controls.SetChildIndex(Me.Lbl03, 0)
        Me.Controls.SetChildIndex(Me.Lbl01, 0)
        Me.Controls.SetChildIndex(Me.Lbl04, 0)
        Me.Controls.SetChildIndex(Me.Lbl05, 0)
        Me.Controls.SetChildIndex(Me.Lbl06, 0)
        Me.Controls.SetChildIndex(Me.Lbl07, 0)
        Me.Controls.SetChildIndex(Me.Lbl08, 0)
        Me.Controls.SetChildIndex(Me.Lbl09, 0)
        Me.Controls.SetChildIndex(Me.Lbl10, 0)
        Me.Controls.SetChildIndex(Me.Lbl12, 0)
        Me.Controls.SetChildIndex(Me.Lbl13, 0)
        Me.Controls.SetChildIndex(Me.Lbl11, 0)
        Me.Controls.SetChildIndex(Me.Lbl14, 0)
        Me.Controls.SetChildIndex(Me.Lbl15, 0)
        Me.Controls.SetChildIndex(Me.Lbl16, 0)
        Me.Controls.SetChildIndex(Me.Lbl17, 0)
        Me.Controls.SetChildIndex(Me.Lbl18, 0)
        Me.Controls.SetChildIndex(Me.Lbl19, 0)
        Me.Controls.SetChildIndex(Me.Lbl20, 0)
        Me.Controls.SetChildIndex(Me.Lbl22, 0)
        Me.Controls.SetChildIndex(Me.Lbl23, 0)
        Me.Controls.SetChildIndex(Me.Lbl21, 0)
        Me.Controls.SetChildIndex(Me.Lbl24, 0)
        Me.Controls.SetChildIndex(Me.Lbl25, 0)
        Me.Controls.SetChildIndex(Me.Lbl26, 0)
        Me.Controls.SetChildIndex(Me.Lbl27, 0)
        Me.Controls.SetChildIndex(Me.Lbl28, 0)
        Me.Controls.SetChildIndex(Me.Lbl29, 0)
        Me.Controls.SetChildIndex(Me.Lbl30, 0)
        Me.Controls.SetChildIndex(Me.Lbl32, 0)
        Me.Controls.SetChildIndex(Me.Lbl33, 0)
        Me.Controls.SetChildIndex(Me.Lbl31, 0)
        Me.Controls.SetChildIndex(Me.Lbl34, 0)
        Me.Controls.SetChildIndex(Me.Lbl35, 0)
        Me.Controls.SetChildIndex(Me.Lbl36, 0)
        Me.Controls.SetChildIndex(Me.Lbl37, 0)
        Me.Controls.SetChildIndex(Me.Lbl38, 0)
        Me.Controls.SetChildIndex(Me.Lbl39, 0)
        Me.Controls.SetChildIndex(Me.Lbl40, 0)
        Me.Controls.SetChildIndex(Me.Lbl42, 0)
        Me.Controls.SetChildIndex(Me.Lbl43, 0)
        Me.Controls.SetChildIndex(Me.Lbl41, 0)
        Me.Controls.SetChildIndex(Me.Lbl44, 0)
        Me.Controls.SetChildIndex(Me.Lbl45, 0)
        Me.Controls.SetChildIndex(Me.Lbl46, 0)
        Me.Controls.SetChildIndex(Me.Lbl47, 0)
        Me.Controls.SetChildIndex(Me.Lbl48, 0)
        Me.Controls.SetChildIndex(Me.Lbl49, 0)
        Me.Controls.SetChildIndex(Me.Lbl50, 0)
        Me.PnlPersonal.ResumeLayout(False)
        Me.PnlPersonal.PerformLayout()
        Me.PnlNumber.ResumeLayout(False)
        Me.PnlDetails.ResumeLayout(False)
        Me.PnlDetails.PerformLayout()
        Me.PnlAccept.ResumeLayout(False)
        Me.PnlTitle.ResumeLayout(False)
        CType(Me.DGVSign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DGVSign As ControlDataGridView
    Friend WithEvents Lbl02 As System.Windows.Forms.Label
    Friend WithEvents Lbl01 As System.Windows.Forms.Label
    Friend WithEvents Lbl03 As System.Windows.Forms.Label
    Friend WithEvents Lbl04 As System.Windows.Forms.Label
    Friend WithEvents Lbl05 As System.Windows.Forms.Label
    Friend WithEvents Lbl07 As System.Windows.Forms.Label
    Friend WithEvents Lbl06 As System.Windows.Forms.Label
    Friend WithEvents Lbl10 As System.Windows.Forms.Label
    Friend WithEvents Lbl09 As System.Windows.Forms.Label
    Friend WithEvents Lbl08 As System.Windows.Forms.Label
    Friend WithEvents Lbl20 As System.Windows.Forms.Label
    Friend WithEvents Lbl19 As System.Windows.Forms.Label
    Friend WithEvents Lbl18 As System.Windows.Forms.Label
    Friend WithEvents Lbl17 As System.Windows.Forms.Label
    Friend WithEvents Lbl16 As System.Windows.Forms.Label
    Friend WithEvents Lbl15 As System.Windows.Forms.Label
    Friend WithEvents Lbl14 As System.Windows.Forms.Label
    Friend WithEvents Lbl11 As System.Windows.Forms.Label
    Friend WithEvents Lbl13 As System.Windows.Forms.Label
    Friend WithEvents Lbl12 As System.Windows.Forms.Label
    Friend WithEvents Lbl30 As System.Windows.Forms.Label
    Friend WithEvents Lbl29 As System.Windows.Forms.Label
    Friend WithEvents Lbl28 As System.Windows.Forms.Label
    Friend WithEvents Lbl27 As System.Windows.Forms.Label
    Friend WithEvents Lbl26 As System.Windows.Forms.Label
    Friend WithEvents Lbl25 As System.Windows.Forms.Label
    Friend WithEvents Lbl24 As System.Windows.Forms.Label
    Friend WithEvents Lbl21 As System.Windows.Forms.Label
    Friend WithEvents Lbl23 As System.Windows.Forms.Label
    Friend WithEvents Lbl22 As System.Windows.Forms.Label
    Friend WithEvents Lbl40 As System.Windows.Forms.Label
    Friend WithEvents Lbl39 As System.Windows.Forms.Label
    Friend WithEvents Lbl38 As System.Windows.Forms.Label
    Friend WithEvents Lbl37 As System.Windows.Forms.Label
    Friend WithEvents Lbl36 As System.Windows.Forms.Label
    Friend WithEvents Lbl35 As System.Windows.Forms.Label
    Friend WithEvents Lbl34 As System.Windows.Forms.Label
    Friend WithEvents Lbl31 As System.Windows.Forms.Label
    Friend WithEvents Lbl33 As System.Windows.Forms.Label
    Friend WithEvents Lbl32 As System.Windows.Forms.Label
    Friend WithEvents Lbl50 As System.Windows.Forms.Label
    Friend WithEvents Lbl49 As System.Windows.Forms.Label
    Friend WithEvents Lbl48 As System.Windows.Forms.Label
    Friend WithEvents Lbl47 As System.Windows.Forms.Label
    Friend WithEvents Lbl46 As System.Windows.Forms.Label
    Friend WithEvents Lbl45 As System.Windows.Forms.Label
    Friend WithEvents Lbl44 As System.Windows.Forms.Label
    Friend WithEvents Lbl41 As System.Windows.Forms.Label
    Friend WithEvents Lbl43 As System.Windows.Forms.Label
    Friend WithEvents Lbl42 As System.Windows.Forms.Label
#End Region

End Class
