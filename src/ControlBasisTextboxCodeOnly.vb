''' <summary>
''' 英数字(コード)のみ入力可能なテキストボックス
''' </summary>
Public Class ControlBasisTextboxCodeOnly
    Inherits ControlBasisTextbox

    ''' <summary>
    ''' Only ASCII letters and digits pass, and control keys such as Backspace are still allowed by
    ''' the base rule.
    ''' </summary>
    Private Const PERMIT_CODE As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"

    Public Sub New()
        MyBase.New()
        Me.PermitChars = PERMIT_CODE
    End Sub

End Class
