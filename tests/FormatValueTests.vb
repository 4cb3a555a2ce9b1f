''' <summary>
''' 和暦の表示と日付入力の解釈（AppGlobal.Format）。
''' </summary>
Public Class FormatValueTests

    <Fact>
    Public Sub ToJP_WritesTheEraInForceOnTheDay()
        Dim fmt As New FormatValue()
        ' 2019/04/30 is the last Heisei day and 2019/05/01 the first Reiwa day, and the first year
        ' is written as 1.
        Assert.Equal("平成31年4月30日", fmt.ToJP(New Date(2019, 4, 30)))
        Assert.Equal("令和1年5月1日", fmt.ToJP(New Date(2019, 5, 1)))
        ' With the "gyy.MM.dd" format and UPPER, the era becomes the letter R and the year is
        ' padded to two digits (6 → 06).
        Assert.Equal("R06.01.02", fmt.ToJP(New Date(2024, 1, 2), "gyy.MM.dd", EraNameTextKind.UPPER))
        ' Text that is not a date gives an empty string instead of an exception.
        Assert.Equal(String.Empty, fmt.ToJP("not a date"))
    End Sub

    <Fact>
    Public Sub TryParseDate_ReadsEraTextEraNumbersAndWideDigits()
        Dim fmt As New FormatValue()
        Dim d As Date
        ' The same day is written five ways: kanji era, era letter, seven digits led by era number
        ' 5, full-width digits and a Western date.
        For Each text As String In {"令和6年1月2日", "R6.1.2", "5060102", "２０２４０１０２", "2024/01/02"}
            Assert.True(fmt.TryParseDate(text, d), text)
            Assert.Equal(New Date(2024, 1, 2), d)
        Next
        ' An impossible day (2/30) and an unknown era letter both make TryParseDate return False.
        Assert.False(fmt.TryParseDate("令和6年2月30日", d))
        Assert.False(fmt.TryParseDate("X6.1.2", d))
    End Sub

    <Fact>
    Public Sub ActionDateControlLostFocus_NormalisesTypedDatesOnly()
        Dim fmt As New FormatValue()
        ' On leaving the control, a parseable entry is rewritten in kanji era form, while text
        ' that is no date stays as typed.
        Assert.Equal("令和6年1月2日", fmt.ActionDateControlLostFocus("R6.1.2"))
        Assert.Equal("abc", fmt.ActionDateControlLostFocus("abc"))
    End Sub

End Class
