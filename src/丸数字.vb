''' <summary>
''' 丸数字（①②…）の文字列を扱うモジュールです。
''' </summary>
Public Module 丸数字

    ''' <summary>
    ''' 数値を丸数字の文字列にします。
    ''' </summary>
    ''' <param name="intNumber">数値（1～50 が丸数字になる）</param>
    ''' <returns>丸数字の文字。範囲外の数値は "(n)" の形</returns>
    ''' <remarks>
    ''' Unicode の囲み数字は ①～⑳ が U+2460～、㉑～㉟ が U+3251～、㊱～㊿ が U+32B1～ に並びます。
    ''' </remarks>
    Public Function GetNumStrCir(ByVal intNumber As Integer) As String
        Select Case intNumber
            Case 1 To 20
                Return ChrW(&H2460 + intNumber - 1)
            Case 21 To 35
                Return ChrW(&H3251 + intNumber - 21)
            Case 36 To 50
                Return ChrW(&H32B1 + intNumber - 36)
            Case Else
                Return "(" & intNumber.ToString() & ")"
        End Select
    End Function

End Module
