''' <summary>
''' ボタンのクリック処理前イベント(PreClick)の引数
''' </summary>
''' <remarks>操作ログに、クリックの契機(マウス・キー入力・PerformClick)を残すために使用する</remarks>
Public Class PreButtonClickEventArgs
    Inherits EventArgs

    Private mButtonText As String
    ''' <summary>
    ''' This is Nothing unless the click came from form key handling; IsKeyEvent is derived from it.
    ''' </summary>
    Private mKeyEvent As KeyEventArgs
    Private mIsPerformClick As Boolean

    ''' <summary>
    ''' The values are fixed here; the properties only read them back.
    ''' </summary>
    Public Sub New(ByVal buttonText As String, ByVal keyEvent As KeyEventArgs, ByVal isPerformClick As Boolean)
        mButtonText = buttonText
        mKeyEvent = keyEvent
        mIsPerformClick = isPerformClick
    End Sub

    ''' <summary>クリックされたボタンの表示文字列</summary>
    Public ReadOnly Property ButtonText() As String
        Get
            Return mButtonText
        End Get
    End Property

    ''' <summary>フォームのキー処理中に発生したクリックの場合、そのキーイベント(それ以外はNothing)</summary>
    Public ReadOnly Property KeyEvent() As KeyEventArgs
        Get
            Return mKeyEvent
        End Get
    End Property

    ''' <summary>キー入力によるクリックか</summary>
    Public ReadOnly Property IsKeyEvent() As Boolean
        Get
            ' When the constructor got Nothing for keyEvent this is False, whatever isPerformClick
            ' was, so the two flags are independent.
            Return mKeyEvent IsNot Nothing
        End Get
    End Property

    ''' <summary>PerformClickによるクリックか</summary>
    Public ReadOnly Property IsPerformClick() As Boolean
        Get
            Return mIsPerformClick
        End Get
    End Property

End Class
