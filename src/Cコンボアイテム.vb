''' <summary>
''' コンボボックス設定用アイテムクラスです。
''' </summary>
''' <remarks>
''' 表示文字列と値の組を溜めておき、コンボボックスのデータソースとして設定する。
''' 設定後は Text で表示文字列、SelectedValue で値を取得できる。
''' </remarks>
Public Class Cコンボアイテム

    ''' <summary>コンボボックスの１項目</summary>
    Public Class アイテム
        Private mstr表示 As String
        Private mobj値 As Object
        Public Sub New(ByVal str表示 As String, ByVal obj値 As Object)
            mstr表示 = str表示
            mobj値 = obj値
        End Sub
        Public ReadOnly Property 表示() As String
            Get
                Return mstr表示
            End Get
        End Property
        Public ReadOnly Property 値() As Object
            Get
                Return mobj値
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return mstr表示
        End Function
    End Class

    ''' <summary>
    ''' Items are kept in the order they were added, so a position in this list matches the index in
    ''' the combo box.
    ''' </summary>
    Private mobjアイテム As New List(Of アイテム)
    ''' <summary>
    ''' -1 means no item asked to be selected; if several items pass True, the last one added wins.
    ''' </summary>
    Private mint選択Index As Integer = -1

    ''' <summary>
    ''' アイテムを追加します。
    ''' </summary>
    ''' <param name="str表示">表示文字列</param>
    ''' <param name="obj値">値（SelectedValue で取得する値）</param>
    ''' <param name="bln選択">True:コンボ設定時にこのアイテムを選択状態にする</param>
    Public Sub アイテム追加(ByVal str表示 As String, ByVal obj値 As Object, ByVal bln選択 As Boolean)
        mobjアイテム.Add(New アイテム(str表示, obj値))
        If bln選択 Then
            mint選択Index = mobjアイテム.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' 追加したアイテムをコンボボックスに設定します。
    ''' </summary>
    ''' <param name="objCombo">設定先のコンボボックス</param>
    Public Sub コンボ設定(ByVal objCombo As ComboBox)
        With objCombo
            ' These strings must match the property names 表示 and 値 for data binding to find them.
            .DisplayMember = "表示"
            .ValueMember = "値"
            ' ToArray binds a snapshot, so items added later do not appear until コンボ設定 is called
            ' again.
            .DataSource = mobjアイテム.ToArray
            If mint選択Index >= 0 Then
                ' The index is applied after DataSource is set, once the items exist in the combo
                ' box.
                .SelectedIndex = mint選択Index
            End If
        End With
    End Sub

End Class
