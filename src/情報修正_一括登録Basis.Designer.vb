<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class 情報修正_一括登録Basis
    Inherits ValroVio.情報修正_Basis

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(情報修正_一括登録Basis))
        Me.TodayDateLabel = New System.Windows.Forms.Label
        Me.TodayDateTextboxDate = New ValroVio.ControlBasisTextboxDate
        Me.BlottingOutDayLabel = New System.Windows.Forms.Label
        Me.BlottingOutDayTextboxDate_old = New ValroVio.ControlBasisTextboxDate
        Me.Label1 = New System.Windows.Forms.Label
        Me.ExecutionButton = New ValroVio.ControlBasisButton
        Me.CloseButton = New ValroVio.ControlBasisButton
        Me.SystemUpdateCustomPanel = New ValroVio.CustomPanel
        Me.OfficialPowerDeletionCheckBox = New System.Windows.Forms.CheckBox
        Me.ForeignCountriesTransferCheckBox = New System.Windows.Forms.CheckBox
        Me.TransferOutsidePrefectureCheckBox = New System.Windows.Forms.CheckBox
        Me.PrefectureTransferCheckBox = New System.Windows.Forms.CheckBox
        Me.OmitCheckBox = New System.Windows.Forms.CheckBox
        Me.BlottingOutDayTextboxDate = New ValroVio.ControlBasisTextbox
        Me.SystemUpdateCustomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TodayDateLabel
        '
        Me.TodayDateLabel.AutoSize = True
        Me.TodayDateLabel.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TodayDateLabel.Location = New System.Drawing.Point(32, 22)
        Me.TodayDateLabel.Name = "TodayDateLabel"
        Me.TodayDateLabel.Size = New System.Drawing.Size(116, 21)
        Me.TodayDateLabel.TabIndex = 0
        Me.TodayDateLabel.Text = "本日の日付"
        '
        'TodayDateTextboxDate
        '
        Me.TodayDateTextboxDate.BackColor = System.Drawing.Color.White
        Me.TodayDateTextboxDate.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.TodayDateTextboxDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TodayDateTextboxDate.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TodayDateTextboxDate.ForeColor = System.Drawing.Color.Black
        Me.TodayDateTextboxDate.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.TodayDateTextboxDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TodayDateTextboxDate.Location = New System.Drawing.Point(214, 22)
        Me.TodayDateTextboxDate.MaxLength = 20
        Me.TodayDateTextboxDate.Name = "TodayDateTextboxDate"
        Me.TodayDateTextboxDate.ReadOnly = True
        Me.TodayDateTextboxDate.Size = New System.Drawing.Size(216, 31)
        Me.TodayDateTextboxDate.TabIndex = 0
        Me.TodayDateTextboxDate.TabStop = False
        Me.TodayDateTextboxDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TodayDateTextboxDate.UseKeyFocusEnter = False
        Me.TodayDateTextboxDate.UseKeyFocusTab = True
        '
        'BlottingOutDayLabel
        '
        Me.BlottingOutDayLabel.AutoSize = True
        Me.BlottingOutDayLabel.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BlottingOutDayLabel.ForeColor = System.Drawing.Color.Goldenrod
        Me.BlottingOutDayLabel.Location = New System.Drawing.Point(32, 75)
        Me.BlottingOutDayLabel.Name = "BlottingOutDayLabel"
        Me.BlottingOutDayLabel.Size = New System.Drawing.Size(160, 21)
        Me.BlottingOutDayLabel.TabIndex = 2
        Me.BlottingOutDayLabel.Text = "抹消の対象日付"
        '
        'BlottingOutDayTextboxDate_old
        '
        Me.BlottingOutDayTextboxDate_old.BackColor = System.Drawing.Color.White
        Me.BlottingOutDayTextboxDate_old.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.BlottingOutDayTextboxDate_old.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BlottingOutDayTextboxDate_old.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BlottingOutDayTextboxDate_old.ForeColor = System.Drawing.Color.Black
        Me.BlottingOutDayTextboxDate_old.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.BlottingOutDayTextboxDate_old.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BlottingOutDayTextboxDate_old.Location = New System.Drawing.Point(415, 166)
        Me.BlottingOutDayTextboxDate_old.MaxLength = 20
        Me.BlottingOutDayTextboxDate_old.Name = "BlottingOutDayTextboxDate_old"
        Me.BlottingOutDayTextboxDate_old.Size = New System.Drawing.Size(216, 31)
        Me.BlottingOutDayTextboxDate_old.TabIndex = 1
        Me.BlottingOutDayTextboxDate_old.UseKeyFocusEnter = False
        Me.BlottingOutDayTextboxDate_old.UseKeyFocusTab = True
        Me.BlottingOutDayTextboxDate_old.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Brown
        Me.Label1.Location = New System.Drawing.Point(245, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "(対象日は含みます。)"
        '
        'ExecutionButton
        '
        Me.ExecutionButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExecutionButton.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExecutionButton.BackFocusImage = Nothing
        Me.ExecutionButton.DisenabledImage = Nothing
        Me.ExecutionButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExecutionButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExecutionButton.ForeColor = System.Drawing.Color.White
        Me.ExecutionButton.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.ExecutionButton.Image = CType(resources.GetObject("ExecutionButton.Image"), System.Drawing.Image)
        Me.ExecutionButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ExecutionButton.Location = New System.Drawing.Point(229, 197)
        Me.ExecutionButton.Name = "ExecutionButton"
        Me.ExecutionButton.Size = New System.Drawing.Size(75, 57)
        Me.ExecutionButton.TabIndex = 4
        Me.ExecutionButton.Text = "実行"
        Me.ExecutionButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExecutionButton.UseKeyFocusEnter = False
        Me.ExecutionButton.UseKeyFocusTab = True
        Me.ExecutionButton.UseVisualStyleBackColor = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CloseButton.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CloseButton.BackFocusImage = Nothing
        Me.CloseButton.DisenabledImage = Nothing
        Me.CloseButton.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CloseButton.ForeColor = System.Drawing.Color.White
        Me.CloseButton.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.CloseButton.Image = CType(resources.GetObject("CloseButton.Image"), System.Drawing.Image)
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CloseButton.Location = New System.Drawing.Point(334, 197)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(75, 57)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CloseButton.UseKeyFocusEnter = False
        Me.CloseButton.UseKeyFocusTab = True
        Me.CloseButton.UseVisualStyleBackColor = False
        '
        'SystemUpdateCustomPanel
        '
        Me.SystemUpdateCustomPanel.BorderColor = System.Drawing.Color.Black
        Me.SystemUpdateCustomPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SystemUpdateCustomPanel.BorderWidth = 1
        Me.SystemUpdateCustomPanel.Controls.Add(Me.OfficialPowerDeletionCheckBox)
        Me.SystemUpdateCustomPanel.Controls.Add(Me.ForeignCountriesTransferCheckBox)
        Me.SystemUpdateCustomPanel.Controls.Add(Me.TransferOutsidePrefectureCheckBox)
        Me.SystemUpdateCustomPanel.Controls.Add(Me.PrefectureTransferCheckBox)
        Me.SystemUpdateCustomPanel.Location = New System.Drawing.Point(25, 135)
        Me.SystemUpdateCustomPanel.Name = "SystemUpdateCustomPanel"
        Me.SystemUpdateCustomPanel.Size = New System.Drawing.Size(132, 115)
        Me.SystemUpdateCustomPanel.TabIndex = 2
        '
        'OfficialPowerDeletionCheckBox
        '
        Me.OfficialPowerDeletionCheckBox.AutoSize = True
        Me.OfficialPowerDeletionCheckBox.Checked = True
        Me.OfficialPowerDeletionCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OfficialPowerDeletionCheckBox.Location = New System.Drawing.Point(11, 87)
        Me.OfficialPowerDeletionCheckBox.Name = "OfficialPowerDeletionCheckBox"
        Me.OfficialPowerDeletionCheckBox.Size = New System.Drawing.Size(86, 19)
        Me.OfficialPowerDeletionCheckBox.TabIndex = 3
        Me.OfficialPowerDeletionCheckBox.Text = "職権削除"
        Me.OfficialPowerDeletionCheckBox.UseVisualStyleBackColor = True
        '
        'ForeignCountriesTransferCheckBox
        '
        Me.ForeignCountriesTransferCheckBox.AutoSize = True
        Me.ForeignCountriesTransferCheckBox.Checked = True
        Me.ForeignCountriesTransferCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ForeignCountriesTransferCheckBox.Location = New System.Drawing.Point(11, 62)
        Me.ForeignCountriesTransferCheckBox.Name = "ForeignCountriesTransferCheckBox"
        Me.ForeignCountriesTransferCheckBox.Size = New System.Drawing.Size(86, 19)
        Me.ForeignCountriesTransferCheckBox.TabIndex = 2
        Me.ForeignCountriesTransferCheckBox.Text = "国外転出"
        Me.ForeignCountriesTransferCheckBox.UseVisualStyleBackColor = True
        '
        'TransferOutsidePrefectureCheckBox
        '
        Me.TransferOutsidePrefectureCheckBox.AutoSize = True
        Me.TransferOutsidePrefectureCheckBox.Checked = True
        Me.TransferOutsidePrefectureCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TransferOutsidePrefectureCheckBox.Location = New System.Drawing.Point(11, 37)
        Me.TransferOutsidePrefectureCheckBox.Name = "TransferOutsidePrefectureCheckBox"
        Me.TransferOutsidePrefectureCheckBox.Size = New System.Drawing.Size(86, 19)
        Me.TransferOutsidePrefectureCheckBox.TabIndex = 1
        Me.TransferOutsidePrefectureCheckBox.Text = "県外転出"
        Me.TransferOutsidePrefectureCheckBox.UseVisualStyleBackColor = True
        '
        'PrefectureTransferCheckBox
        '
        Me.PrefectureTransferCheckBox.AutoSize = True
        Me.PrefectureTransferCheckBox.Checked = True
        Me.PrefectureTransferCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PrefectureTransferCheckBox.Location = New System.Drawing.Point(11, 13)
        Me.PrefectureTransferCheckBox.Name = "PrefectureTransferCheckBox"
        Me.PrefectureTransferCheckBox.Size = New System.Drawing.Size(86, 19)
        Me.PrefectureTransferCheckBox.TabIndex = 0
        Me.PrefectureTransferCheckBox.Text = "県内転出"
        Me.PrefectureTransferCheckBox.UseVisualStyleBackColor = True
        '
        'OmitCheckBox
        '
        Me.OmitCheckBox.AutoSize = True
        Me.OmitCheckBox.Location = New System.Drawing.Point(224, 148)
        Me.OmitCheckBox.Name = "OmitCheckBox"
        Me.OmitCheckBox.Size = New System.Drawing.Size(206, 19)
        Me.OmitCheckBox.TabIndex = 3
        Me.OmitCheckBox.Text = "二重登録の設定者を含めない"
        Me.OmitCheckBox.UseVisualStyleBackColor = True
        Me.OmitCheckBox.Visible = False
        '
        'BlottingOutDayTextboxDate
        '
        Me.BlottingOutDayTextboxDate.BackColor = System.Drawing.Color.White
        Me.BlottingOutDayTextboxDate.BackFocusColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.BlottingOutDayTextboxDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BlottingOutDayTextboxDate.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold)
        Me.BlottingOutDayTextboxDate.ForeColor = System.Drawing.Color.Black
        Me.BlottingOutDayTextboxDate.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.BlottingOutDayTextboxDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BlottingOutDayTextboxDate.Location = New System.Drawing.Point(214, 75)
        Me.BlottingOutDayTextboxDate.MaxLength = 20
        Me.BlottingOutDayTextboxDate.Name = "BlottingOutDayTextboxDate"
        Me.BlottingOutDayTextboxDate.Size = New System.Drawing.Size(216, 31)
        Me.BlottingOutDayTextboxDate.TabIndex = 1
        Me.BlottingOutDayTextboxDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BlottingOutDayTextboxDate.UseKeyFocusEnter = False
        Me.BlottingOutDayTextboxDate.UseKeyFocusTab = True
        '
        '情報修正_一括登録Basis
        '
        Me.ClientSize = New System.Drawing.Size(442, 272)
        Me.Controls.Add(Me.BlottingOutDayTextboxDate)
        Me.Controls.Add(Me.OmitCheckBox)
        Me.Controls.Add(Me.SystemUpdateCustomPanel)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ExecutionButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BlottingOutDayTextboxDate_old)
        Me.Controls.Add(Me.BlottingOutDayLabel)
        Me.Controls.Add(Me.TodayDateTextboxDate)
        Me.Controls.Add(Me.TodayDateLabel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "情報修正_一括登録Basis"
        Me.SystemUpdateCustomPanel.ResumeLayout(False)
        Me.SystemUpdateCustomPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TodayDateLabel As System.Windows.Forms.Label
    Friend WithEvents TodayDateTextboxDate As ValroVio.ControlBasisTextboxDate
    Friend WithEvents BlottingOutDayLabel As System.Windows.Forms.Label
    Friend WithEvents BlottingOutDayTextboxDate_old As ValroVio.ControlBasisTextboxDate
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ExecutionButton As ValroVio.ControlBasisButton
    Friend WithEvents CloseButton As ValroVio.ControlBasisButton
    Friend WithEvents SystemUpdateCustomPanel As ValroVio.CustomPanel
    Friend WithEvents OfficialPowerDeletionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ForeignCountriesTransferCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TransferOutsidePrefectureCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrefectureTransferCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OmitCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BlottingOutDayTextboxDate As ValroVio.ControlBasisTextbox
End Class
