''' <summary>
''' 枠線の色・太さを指定できるパネル
''' </summary>
Public Class CustomPanel
    Inherits Panel

    ''' <summary>
    ''' The defaults are a black border 1 pixel wide.
    ''' </summary>
    Private mBorderColor As Color = Color.Black
    Private mBorderWidth As Integer = 1

    Public Sub New()
        MyBase.New()
        ' サイズ変更時に枠線全体を描き直す
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>枠線の色</summary>
    Public Property BorderColor() As Color
        Get
            Return mBorderColor
        End Get
        Set(ByVal value As Color)
            mBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>枠線の太さ(0 以下は描画しない)</summary>
    Public Property BorderWidth() As Integer
        Get
            Return mBorderWidth
        End Get
        Set(ByVal value As Integer)
            mBorderWidth = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' A width of zero or less draws no border at all.
        If mBorderWidth <= 0 Then Return
        ' 枠線は内側に描画する
        Dim rect As Rectangle = Me.ClientRectangle
        Using pen As New Pen(mBorderColor, mBorderWidth)
            ' Inset alignment keeps a thick pen inside the rectangle, so the border is not clipped
            ' at the panel edges.
            pen.Alignment = Drawing2D.PenAlignment.Inset
            e.Graphics.DrawRectangle(pen, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
        End Using
    End Sub

End Class
