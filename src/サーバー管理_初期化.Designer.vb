<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class サーバー管理_初期化
    Inherits ValroVio.サーバー管理_Basis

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

    'メモ:  以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(サーバー管理_初期化))
        Me.ChkVoterList = New System.Windows.Forms.CheckBox
        Me.ChkTicket = New System.Windows.Forms.CheckBox
        Me.BtnAction = New ValroVio.ControlBasisButton
        Me.BtnClose = New ValroVio.ControlBasisButton
        Me.ChkElection = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'ChkVoterList
        '
        Me.ChkVoterList.AutoSize = True
        Me.ChkVoterList.Checked = True
        Me.ChkVoterList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkVoterList.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkVoterList.Location = New System.Drawing.Point(86, 60)
        Me.ChkVoterList.Name = "ChkVoterList"
        Me.ChkVoterList.Size = New System.Drawing.Size(194, 20)
        Me.ChkVoterList.TabIndex = 0
        Me.ChkVoterList.Text = "有権者台帳の情報を残す"
        Me.ChkVoterList.UseVisualStyleBackColor = True
        '
        'ChkTicket
        '
        Me.ChkTicket.AutoSize = True
        Me.ChkTicket.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkTicket.Location = New System.Drawing.Point(86, 95)
        Me.ChkTicket.Name = "ChkTicket"
        Me.ChkTicket.Size = New System.Drawing.Size(194, 20)
        Me.ChkTicket.TabIndex = 1
        Me.ChkTicket.Text = "入場券の返戻情報を残す"
        Me.ChkTicket.UseVisualStyleBackColor = True
        '
        'BtnAction
        '
        Me.BtnAction.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnAction.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnAction.BackFocusImage = Nothing
        Me.BtnAction.DisenabledImage = Nothing
        Me.BtnAction.FocusFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAction.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAction.ForeColor = System.Drawing.Color.White
        Me.BtnAction.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.BtnAction.Image = CType(resources.GetObject("BtnAction.Image"), System.Drawing.Image)
        Me.BtnAction.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnAction.Location = New System.Drawing.Point(12, 153)
        Me.BtnAction.Name = "BtnAction"
        Me.BtnAction.Size = New System.Drawing.Size(80, 60)
        Me.BtnAction.TabIndex = 3
        Me.BtnAction.Text = "初期化実行"
        Me.BtnAction.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnAction.UseKeyFocusEnter = False
        Me.BtnAction.UseKeyFocusTab = True
        Me.BtnAction.UseVisualStyleBackColor = False
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnClose.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnClose.BackFocusImage = Nothing
        Me.BtnClose.DisenabledImage = Nothing
        Me.BtnClose.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.Color.White
        Me.BtnClose.ForeFocusColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer))
        Me.BtnClose.Image = CType(resources.GetObject("BtnClose.Image"), System.Drawing.Image)
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnClose.Location = New System.Drawing.Point(250, 153)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(80, 60)
        Me.BtnClose.TabIndex = 4
        Me.BtnClose.Text = "戻る"
        Me.BtnClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnClose.UseKeyFocusEnter = False
        Me.BtnClose.UseKeyFocusTab = True
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'ChkElection
        '
        Me.ChkElection.AutoSize = True
        Me.ChkElection.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkElection.Location = New System.Drawing.Point(86, 25)
        Me.ChkElection.Name = "ChkElection"
        Me.ChkElection.Size = New System.Drawing.Size(206, 20)
        Me.ChkElection.TabIndex = 2
        Me.ChkElection.Text = "選挙情報、執行日IDを残す"
        Me.ChkElection.UseVisualStyleBackColor = True
        '
        'サーバー管理_初期化
        '
        Me.ClientSize = New System.Drawing.Size(344, 227)
        Me.Controls.Add(Me.ChkElection)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnAction)
        Me.Controls.Add(Me.ChkTicket)
        Me.Controls.Add(Me.ChkVoterList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "サーバー管理_初期化"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データベース初期化"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkVoterList As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTicket As System.Windows.Forms.CheckBox
    Friend WithEvents BtnAction As ValroVio.ControlBasisButton
    Friend WithEvents BtnClose As ValroVio.ControlBasisButton
    Friend WithEvents ChkElection As System.Windows.Forms.CheckBox
End Class
