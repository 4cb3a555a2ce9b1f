''' <summary>
''' 基本リストボックス(フォーカス時の色、選択項目の色、Enter/Tabキーによるフォーカス移動、必須入力)
''' </summary>
''' <remarks>選択項目の色(SelectionBackColor/SelectionForeColor)はオーナー描画で表示する。</remarks>
Public Class ControlBasisListbox
    Inherits ListBox
    Implements IControlBasis
    Implements IControlInputBasis

    Private mBackFocusColor As Color = Color.Empty
    Private mForeFocusColor As Color = Color.Empty
    ''' <summary>
    ''' The defaults are the system highlight colors, so an unchanged list looks like a standard
    ''' selection.
    ''' </summary>
    Private mSelectionBackColor As Color = SystemColors.Highlight
    Private mSelectionForeColor As Color = SystemColors.HighlightText
    Private mNeedValue As Boolean = False
    Private mUseKeyFocusEnter As Boolean = False
    Private mUseKeyFocusTab As Boolean = True

    '表示切替(フォーカス時)
    Private mView As ControlBasisView

    Public Sub New()
        MyBase.New()
        mView = New ControlBasisView(Me)
        ' Owner drawing with a fixed height makes OnDrawItem paint every item at ItemHeight.
        ' Without it, the selection colors would never be used.
        Me.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

#Region "プロパティ"

    ''' <summary>フォーカス時の背景色(Color.Empty は変更しない)</summary>
    Public Property BackFocusColor() As Color
        Get
            Return mBackFocusColor
        End Get
        Set(ByVal value As Color)
            mBackFocusColor = value
            ' Shown at once while focused; otherwise the view is reset.
            updateView()
        End Set
    End Property

    ''' <summary>フォーカス時の文字色(Color.Empty は変更しない)</summary>
    Public Property ForeFocusColor() As Color
        Get
            Return mForeFocusColor
        End Get
        Set(ByVal value As Color)
            mForeFocusColor = value
            updateView()
        End Set
    End Property

    ''' <summary>選択項目の背景色</summary>
    Public Property SelectionBackColor() As Color
        Get
            Return mSelectionBackColor
        End Get
        Set(ByVal value As Color)
            mSelectionBackColor = value
            ' Invalidate repaints all items, so the selected item redraws with the new color.
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>選択項目の文字色</summary>
    Public Property SelectionForeColor() As Color
        Get
            Return mSelectionForeColor
        End Get
        Set(ByVal value As Color)
            mSelectionForeColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>選択が必須か</summary>
    Public Property NeedValue() As Boolean Implements IControlInputBasis.NeedValue
        Get
            Return mNeedValue
        End Get
        Set(ByVal value As Boolean)
            mNeedValue = value
        End Set
    End Property

    ''' <summary>項目が選択されているか</summary>
    Public ReadOnly Property HasValue() As Boolean Implements IControlInputBasis.HasValue
        Get
            ' In multi-select mode SelectedIndex is the first selected index, so any selection
            ' gives True; an empty list or no selection gives -1 and False.
            Return Me.SelectedIndex >= 0
        End Get
    End Property

    ''' <summary>Enterキーでフォーカスを移動するか</summary>
    Public Property UseKeyFocusEnter() As Boolean Implements IControlBasis.UseKeyFocusEnter
        Get
            Return mUseKeyFocusEnter
        End Get
        Set(ByVal value As Boolean)
            mUseKeyFocusEnter = value
        End Set
    End Property

    ''' <summary>Tabキーでフォーカスを移動するか</summary>
    Public Property UseKeyFocusTab() As Boolean Implements IControlBasis.UseKeyFocusTab
        Get
            Return mUseKeyFocusTab
        End Get
        Set(ByVal value As Boolean)
            mUseKeyFocusTab = value
        End Set
    End Property

#End Region

#Region "イベント"

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        ' An empty list can request drawing with Index -1, and an index past Items.Count can occur
        ' while items change; both skip custom painting and only call the base.
        If e.Index >= 0 AndAlso e.Index < Me.Items.Count Then
            Dim isSelected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
            ' Unselected items use the control's BackColor and ForeColor as they are when drawing
            ' happens, so colors set by the view while focused also appear here.
            Dim backColor As Color = Me.BackColor
            Dim foreColor As Color = Me.ForeColor
            If isSelected Then
                backColor = mSelectionBackColor
                foreColor = mSelectionForeColor
            End If
            Using brush As New SolidBrush(backColor)
                ' The whole item rectangle is filled first so earlier selection colors do not
                ' remain after the selection moves.
                e.Graphics.FillRectangle(brush, e.Bounds)
            End Using
            ' GetItemText honors DisplayMember or format settings; NoPrefix draws '&' literally
            ' instead of as an underline marker.
            TextRenderer.DrawText(e.Graphics, Me.GetItemText(Me.Items(e.Index)), e.Font, e.Bounds, foreColor, _
                                  TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
            If (e.State And DrawItemState.Focus) = DrawItemState.Focus Then
                ' The dotted focus frame is drawn in the item's own colors so it stays visible on
                ' either the selection or the normal background.
                ControlPaint.DrawFocusRectangle(e.Graphics, e.Bounds, foreColor, backColor)
            End If
        End If
        ' Called last, so DrawItem subscribers paint on top of the custom drawing.
        MyBase.OnDrawItem(e)
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        ' Runs after base handlers, when Focused is True.
        updateView()
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        MyBase.OnLostFocus(e)
        updateView()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Base handlers run before the focus-move helper sees the key.
        ControlBasisView.MoveFocusByEnter(Me, e, mUseKeyFocusEnter)
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        ' True is always passed as the fourth argument, matching the combo box.
        If ControlBasisView.IsFocusInputKey(keyData, mUseKeyFocusEnter, mUseKeyFocusTab, True) Then Return True
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnBackColorChanged(ByVal e As EventArgs)
        ' Only when the view reports True is updateView called, before BackColorChanged
        ' subscribers run.
        If mView IsNot Nothing AndAlso mView.NoticeBackColorChanged() Then updateView()
        MyBase.OnBackColorChanged(e)
    End Sub

    Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
        If mView IsNot Nothing AndAlso mView.NoticeForeColorChanged() Then updateView()
        MyBase.OnForeColorChanged(e)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        If mView IsNot Nothing AndAlso mView.NoticeFontChanged() Then updateView()
        MyBase.OnFontChanged(e)
    End Sub

#End Region

    ''' <summary>
    ''' フォーカスの有無に応じて背景色・文字色を切り替える
    ''' </summary>
    Private Sub updateView()
        If mView Is Nothing Then Return
        If Me.Focused Then
            ' Nothing is passed as the font because this list has no focus font.
            mView.Show(mBackFocusColor, mForeFocusColor, Nothing)
        Else
            mView.Reset()
        End If
    End Sub

End Class
