''' <summary>
''' 基本データグリッドビュー
''' </summary>
Public Class ControlDataGridView
    Inherits DataGridView

End Class
