<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class アカウント設定_一覧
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(アカウント設定_一覧))
        Me.SuspendLayout()
        '
        'アカウント設定_一覧
        '
        Me.ClientSize = New System.Drawing.Size(336, 317)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "アカウント設定_一覧"
        Me.Text = "アカウント一覧"
        Me.ResumeLayout(False)

    End Sub

End Class
