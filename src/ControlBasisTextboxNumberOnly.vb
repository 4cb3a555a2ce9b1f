''' <summary>
''' 数字のみ入力可能なテキストボックス
''' </summary>
Public Class ControlBasisTextboxNumberOnly
    Inherits ControlBasisTextbox

    Private Const PERMIT_NUMBER As String = "0123456789"

    Public Sub New()
        MyBase.New()
        ' Only the ASCII digits pass, so minus signs, decimal points and full-width digits are
        ' rejected.
        Me.PermitChars = PERMIT_NUMBER
    End Sub

End Class
