''' <summary>
''' マスタ編集用データグリッド(利用者による編集を Editing イベントで知らせる)
''' </summary>
Public Class ControlEditDataGrid
    Inherits DataGridView

    ''' <summary>利用者がデータを編集した(セルの編集開始・行の追加・行の削除・色の選択)</summary>
    Public Event Editing As EventHandler

    ''' <summary>
    ''' The initial value is True, so a new grid counts as edited until the caller sets False after
    ''' a load or save.
    ''' </summary>
    Private mIsEdit As Boolean = True

    ''' <summary>編集されているか(編集時に True となる。保存・読込後に False を設定する)</summary>
    Public Property IsEdit() As Boolean
        Get
            Return mIsEdit
        End Get
        Set(ByVal value As Boolean)
            mIsEdit = value
        End Set
    End Property

    ''' <summary>
    ''' 利用者による編集を知らせる
    ''' </summary>
    Friend Sub NotifyEditing()
        ' The flag is set before the event is raised, so handlers already see IsEdit as True.
        mIsEdit = True
        RaiseEvent Editing(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        ' 文字の高さに満たない行・見出しには文字が描かれない(Mono)ため、高さを文字の高さに合わせる
        Dim intRow As Integer = TextRenderer.MeasureText("Ag漢", If(Me.DefaultCellStyle.Font, Me.Font)).Height + 4
        If Me.RowTemplate.Height < intRow Then
            Me.RowTemplate.Height = intRow
            ' The template affects only rows created later, so rows that already exist are resized
            ' here as well.
            For Each row As DataGridViewRow In Me.Rows
                row.Height = intRow
            Next
        End If
        Dim intHeader As Integer = TextRenderer.MeasureText("Ag漢", If(Me.ColumnHeadersDefaultCellStyle.Font, Me.Font)).Height + 6
        If Me.ColumnHeadersHeight < intHeader Then Me.ColumnHeadersHeight = intHeader
    End Sub

    Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
        MyBase.OnCellBeginEdit(e)
        ' Editing is reported only when the edit actually starts, not when the base or a handler
        ' cancelled it.
        If Not e.Cancel Then NotifyEditing()
    End Sub

    Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
        MyBase.OnUserAddedRow(e)
        NotifyEditing()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        ' 色選択ボタンのセルでは、Deleteキーで色の指定を解除する
        Dim colorCell As ControlEditDataGridColorButtonCell = TryCast(Me.CurrentCell, ControlEditDataGridColorButtonCell)
        ' Delete clears the color only on a color cell that has one; in every other case it falls
        ' through to the normal DataGridView handling.
        If e.KeyData = Keys.Delete AndAlso colorCell IsNot Nothing AndAlso Not colorCell.Color.IsEmpty Then
            colorCell.ClearColor()
            e.Handled = True
            Return
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnUserDeletedRow(ByVal e As DataGridViewRowEventArgs)
        MyBase.OnUserDeletedRow(e)
        NotifyEditing()
    End Sub

End Class
