''' <summary>
''' 色選択ボタンの列(ControlEditDataGrid用)
''' </summary>
Public Class ControlEditDataGridColorButtonColumn
    Inherits DataGridViewButtonColumn

    Public Sub New()
        MyBase.New()
        ' The template makes every cell in this column a color button cell.
        Me.CellTemplate = New ControlEditDataGridColorButtonCell()
    End Sub

End Class

''' <summary>
''' 色選択ボタンのセル(クリックで色を選択し、選択した色をボタン上に表示する)
''' </summary>
''' <remarks>Color.Empty は色の指定無しを表す。Deleteキーで色の指定を解除する。</remarks>
Public Class ControlEditDataGridColorButtonCell
    Inherits DataGridViewButtonCell

    ''' <summary>ボタン上の色表示の余白</summary>
    Private Const COLOR_MARGIN As Integer = 4

    ''' <summary>
    ''' The color is held in the cell object, separate from its Value, so it survives only through
    ''' Clone and direct assignment.
    ''' </summary>
    Private mColor As Color = System.Drawing.Color.Empty

    ''' <summary>選択されている色(Color.Empty は指定無し)</summary>
    Public Property Color() As Color
        Get
            Return mColor
        End Get
        Set(ByVal value As Color)
            mColor = value
            ' A cell not yet placed in a grid, or in a shared or template row with RowIndex -1,
            ' has nothing to invalidate.
            If Me.DataGridView IsNot Nothing AndAlso Me.RowIndex >= 0 Then
                Me.DataGridView.InvalidateCell(Me)
            End If
        End Set
    End Property

    Public Overrides Function Clone() As Object
        ' The base Clone copies only base state, so mColor is copied here; without it, cells
        ' cloned from the template would lose their color.
        Dim cell As ControlEditDataGridColorButtonCell = DirectCast(MyBase.Clone(), ControlEditDataGridColorButtonCell)
        cell.mColor = mColor
        Return cell
    End Function

    Protected Overrides Sub OnContentClick(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnContentClick(e)
        ' Read-only cells and cells not placed in a grid never open the dialog.
        If Me.DataGridView Is Nothing OrElse Me.ReadOnly Then Return
        Using dlg As New ColorDialog()
            dlg.FullOpen = True
            ' With no color set, the dialog keeps its own starting color.
            If Not mColor.IsEmpty Then dlg.Color = mColor
            If dlg.ShowDialog(Me.DataGridView.FindForm()) = DialogResult.OK Then
                ' FromArgb with 255 forces full opacity, so the stored color never has a
                ' transparent alpha value.
                changeColor(System.Drawing.Color.FromArgb(&HFF, dlg.Color))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' 色の指定を解除する
    ''' </summary>
    Friend Sub ClearColor()
        ' This does nothing when the cell is read-only or already has no color, so NotifyEditing
        ' fires only on a real change.
        If Me.ReadOnly OrElse mColor.IsEmpty Then Return
        changeColor(System.Drawing.Color.Empty)
    End Sub

    Private Sub changeColor(ByVal value As Color)
        Me.Color = value
        ' Editing is reported only when the cell sits in a ControlEditDataGrid; in other grids the
        ' color simply changes.
        Dim grid As ControlEditDataGrid = TryCast(Me.DataGridView, ControlEditDataGrid)
        If grid IsNot Nothing Then grid.NotifyEditing()
    End Sub

    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, _
                                  ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, _
                                  ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, _
                                  ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
                                  ByVal paintParts As DataGridViewPaintParts)
        ' The base draws the button first, and the color swatch is painted on top of it.
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, _
                     cellStyle, advancedBorderStyle, paintParts)
        If mColor.IsEmpty Then Return
        ' The swatch is inset 4 pixels on each side and made 1 pixel smaller because DrawRectangle
        ' draws one pixel past the width; for example, an 80x22 cell at (0,0) gives (4,4,71,13).
        Dim rect As New Rectangle(cellBounds.X + COLOR_MARGIN, cellBounds.Y + COLOR_MARGIN, _
                                  cellBounds.Width - COLOR_MARGIN * 2 - 1, cellBounds.Height - COLOR_MARGIN * 2 - 1)
        ' Cells too small to hold the margins draw no swatch.
        If rect.Width <= 0 OrElse rect.Height <= 0 Then Return
        Using brush As New SolidBrush(mColor)
            graphics.FillRectangle(brush, rect)
        End Using
        graphics.DrawRectangle(Pens.Black, rect)
    End Sub

End Class
