Imports System.ComponentModel

''' <summary>
''' 設定画面の基本フォーム
''' The settings screens (詳細設定, 受付画面制御設定, 端末情報登録 and the others) use only what
''' FormBasis and FormBasisContents provide: the error and message boxes, the value readers,
''' CloseBoxEnabled and the key handling. Their grids (DataGridView with combo cells that list
''' CodeItemString items or table rows through DisplayMember/ValueMember) are made to behave here
''' as the screens expect under Mono too: the combo cell shows its item's text, the drop-down opens
''' on the stored item, and the chosen item's code is kept as the cell's value.
''' </summary>
Public Class 設定_Basis
    Inherits FormBasisContents

    ''' <summary>編集を始めた一覧のコンボボックスのセル</summary>
    Private mEditCombo As DataGridViewComboBoxCell = Nothing

    ''' <summary>
    ''' The handlers are attached before MyBase.OnLoad raises Load. That way they are in place
    ''' before a derived screen's Load handler adds rows or sets combo data sources.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' フォームのバインディングコンテキストを先に作る（Mono では、セルの編集を始めたときに
        ' 作られると一覧が再バインドされ、コンボボックスの編集が始まる前に終わってしまう）
        Dim context As BindingContext = Me.BindingContext
        ' Grids nested inside panels or other containers are found as well. A grid added after
        ' this point gets neither the row height nor the handlers.
        For Each grid As DataGridView In findGrids(Me)
            ' 行の高さを文字の高さに合わせる（収まらない文字は Mono では描かれない）
            Dim intHeight As Integer = gridFontHeight(grid) + 8
            ' The margin is 8 pixels, so a font height of 16 gives 24. The template height is only
            ' ever raised, never lowered.
            If grid.RowTemplate.Height < intHeight Then grid.RowTemplate.Height = intHeight
            AddHandler grid.CellFormatting, AddressOf Grid_CellFormatting
            AddHandler grid.CellBeginEdit, AddressOf Grid_CellBeginEdit
            AddHandler grid.EditingControlShowing, AddressOf Grid_EditingControlShowing
            AddHandler grid.CellEndEdit, AddressOf Grid_CellEndEdit
        Next
        MyBase.OnLoad(e)
    End Sub

    Private Shared Function findGrids(ByVal ctlParent As Control) As List(Of DataGridView)
        Dim grids As New List(Of DataGridView)
        For Each ctl As Control In ctlParent.Controls
            If TypeOf ctl Is DataGridView Then grids.Add(DirectCast(ctl, DataGridView))
            grids.AddRange(findGrids(ctl))
        Next
        Return grids
    End Function

    ''' <summary>
    ''' The tallest font wins among the grid font, its default cell style font and each column's own
    ''' cell style font.
    ''' </summary>
    Private Shared Function gridFontHeight(ByVal grid As DataGridView) As Integer
        Dim intHeight As Integer = grid.Font.Height
        If grid.DefaultCellStyle.Font IsNot Nothing Then intHeight = Math.Max(intHeight, grid.DefaultCellStyle.Font.Height)
        For Each col As DataGridViewColumn In grid.Columns
            If col.HasDefaultCellStyle AndAlso col.DefaultCellStyle.Font IsNot Nothing Then
                intHeight = Math.Max(intHeight, col.DefaultCellStyle.Font.Height)
            End If
        Next
        Return intHeight
    End Function

    ''' <summary>
    ''' コンボボックスのセルの一覧（DataSource）から、strFrom の値が objValue の項目の strTo の値を
    ''' 返す（見つからない場合、Nothing）
    ''' </summary>
    Private Shared Function findComboItem(ByVal cell As DataGridViewComboBoxCell, ByVal objValue As Object, ByVal strFrom As String, ByVal strTo As String) As Object
        ' Nothing means "no match" to every caller, so a cell without a data source or member
        ' names simply keeps its own value.
        If cell Is Nothing OrElse cell.DataSource Is Nothing OrElse String.IsNullOrEmpty(strFrom) OrElse String.IsNullOrEmpty(strTo) Then Return Nothing
        Dim items As IEnumerable = TryCast(cell.DataSource, IEnumerable)
        ' A source such as a DataTable is searched through its list. Its rows expose their columns
        ' as properties, so TypeDescriptor can read DisplayMember and ValueMember by name.
        If TypeOf cell.DataSource Is IListSource Then items = DirectCast(cell.DataSource, IListSource).GetList()
        If items Is Nothing OrElse objValue Is Nothing OrElse IsDBNull(objValue) Then Return Nothing
        For Each item As Object In items
            Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(item)
            ' Both sides are compared as text, so an Integer code 1 matches a stored "1". The
            ' first matching item wins.
            If Convert.ToString(props(strFrom).GetValue(item)) = Convert.ToString(objValue) Then
                Return props(strTo).GetValue(item)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>コンボボックスのセルには、値（コード）の項目の文字を表示する</summary>
    Private Sub Grid_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        Dim cell As DataGridViewComboBoxCell = TryCast(DirectCast(sender, DataGridView)(e.ColumnIndex, e.RowIndex), DataGridViewComboBoxCell)
        If cell Is Nothing Then Return
        ' When no item matches, e.Value is left untouched and the grid's default formatting
        ' applies.
        Dim objText As Object = findComboItem(cell, e.Value, cell.ValueMember, cell.DisplayMember)
        If objText IsNot Nothing Then
            e.Value = Convert.ToString(objText)
            e.FormattingApplied = True
        End If
    End Sub

    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)
        ' The event args of EditingControlShowing give only the control, so the cell being edited
        ' is remembered here. The field is Nothing when the cell is not a combo cell.
        mEditCombo = TryCast(DirectCast(sender, DataGridView)(e.ColumnIndex, e.RowIndex), DataGridViewComboBoxCell)
    End Sub

    ''' <summary>ドロップダウンは項目の文字で示し、セルの値の項目を選んで開く</summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        Dim cbo As ComboBox = TryCast(e.Control, ComboBox)
        If cbo Is Nothing OrElse mEditCombo Is Nothing OrElse mEditCombo.DataSource Is Nothing Then Return
        cbo.DisplayMember = mEditCombo.DisplayMember
        cbo.ValueMember = mEditCombo.ValueMember
        ' The item whose ValueMember equals the cell's value (compared as text) is selected. If
        ' none matches, the selection stays as the control set it.
        For i As Integer = 0 To cbo.Items.Count - 1
            If Convert.ToString(TypeDescriptor.GetProperties(cbo.Items(i))(mEditCombo.ValueMember).GetValue(cbo.Items(i))) = Convert.ToString(mEditCombo.Value) Then
                cbo.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    ''' <summary>選んだ項目の文字がセルの値になった場合、その項目の値（コード）に戻す</summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' The field is cleared after every edit, so a later editing control cannot pick up a stale
        ' cell.
        mEditCombo = Nothing
        Dim cell As DataGridViewComboBoxCell = TryCast(DirectCast(sender, DataGridView)(e.ColumnIndex, e.RowIndex), DataGridViewComboBoxCell)
        ' A value that already equals some item's code is kept. Otherwise it is treated as display
        ' text and mapped back to the code: a value of 東京 with an item whose code is 13 and text
        ' is 東京 becomes 13. A value that matches neither is left as is.
        If cell Is Nothing OrElse findComboItem(cell, cell.Value, cell.ValueMember, cell.ValueMember) IsNot Nothing Then Return
        Dim objCode As Object = findComboItem(cell, cell.Value, cell.DisplayMember, cell.ValueMember)
        If objCode IsNot Nothing Then cell.Value = objCode
    End Sub

End Class
