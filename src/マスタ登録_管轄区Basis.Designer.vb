<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class マスタ登録_管轄区Basis
    Inherits マスタ登録_Basis

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(マスタ登録_管轄区Basis))
        Me.BtnClose = New ValroVio.ControlBasisButton
        Me.BtnDecision = New ValroVio.ControlBasisButton
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnClose.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnClose.BackFocusImage = Nothing
        Me.BtnClose.DisenabledImage = Nothing
        Me.BtnClose.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.Color.White
        Me.BtnClose.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnClose.Image = CType(resources.GetObject("BtnClose.Image"), System.Drawing.Image)
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClose.Location = New System.Drawing.Point(775, 600)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(120, 40)
        Me.BtnClose.TabIndex = 2
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseKeyFocusEnter = False
        Me.BtnClose.UseKeyFocusTab = True
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'BtnDecision
        '
        Me.BtnDecision.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnDecision.BackFocus = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnDecision.BackFocusImage = Nothing
        Me.BtnDecision.DisenabledImage = Nothing
        Me.BtnDecision.FocusFont = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDecision.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDecision.ForeColor = System.Drawing.Color.White
        Me.BtnDecision.ForeFocusColor = System.Drawing.Color.Yellow
        Me.BtnDecision.Image = CType(resources.GetObject("BtnDecision.Image"), System.Drawing.Image)
        Me.BtnDecision.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnDecision.Location = New System.Drawing.Point(12, 600)
        Me.BtnDecision.Name = "BtnDecision"
        Me.BtnDecision.Size = New System.Drawing.Size(120, 40)
        Me.BtnDecision.TabIndex = 1
        Me.BtnDecision.Text = "更新"
        Me.BtnDecision.UseKeyFocusEnter = False
        Me.BtnDecision.UseKeyFocusTab = True
        Me.BtnDecision.UseVisualStyleBackColor = False
        '
        'マスタ登録_管轄区Basis
        '
        Me.ClientSize = New System.Drawing.Size(907, 652)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnDecision)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "マスタ登録_管轄区Basis"
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents BtnClose As ControlBasisButton
    Protected WithEvents BtnDecision As ControlBasisButton
End Class
