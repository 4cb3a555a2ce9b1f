''' <summary>
''' 日付入力用テキストボックス(フォーカス喪失時に入力された日付を整形する)
''' </summary>
Public Class ControlBasisTextboxDate
    Inherits ControlBasisTextbox

    ''' <summary>
    ''' 入力された日付の文字列を整形する(フォーカス喪失時の処理)
    ''' </summary>
    Public Sub ActionLostFocus()
        Me.Text = AppGlobal.Format.ActionDateControlLostFocus(Me.Text)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        ' The text is reformatted before the base handler runs, so LostFocus subscribers already
        ' see the formatted date.
        ActionLostFocus()
        MyBase.OnLostFocus(e)
    End Sub

End Class
