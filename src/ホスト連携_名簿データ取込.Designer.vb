<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ホスト連携_名簿データ取込
   Inherits ValroVio.ホスト連携_データ取込Basis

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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ホスト連携_名簿データ取込))
      Me.SuspendLayout()
      '
      'ホスト連携_名簿データ取込
      '
      Me.ClientSize = New System.Drawing.Size(1018, 736)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Name = "ホスト連携_名簿データ取込"
      Me.Text = "名簿データ取込"
      Me.ResumeLayout(False)

   End Sub

End Class
