Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' 表示用書式作成（AppGlobal.Format）
''' Dates are shown either in the Gregorian calendar (ToGG) or with the Japanese era (ToJP). The
''' eras come from 和暦マスタ (SENCOM c_id '38': c_key era number, c_skey first day yyyyMMdd,
''' c_data name, c_wk initial letter) once GetFormatData has run; until then the eras below are
''' used, so the login screen can show the date before the database is connected.
''' </summary>
Public Class FormatValue

    ''' <summary>ToJP で書式を省略したときの書式</summary>
    Public Const FORMAT_JP_DEFAULT As String = "gy年M月d日"

    ''' <summary>
    ''' 和暦１件分
    ''' </summary>
    Private Class EraInfo
        ''' <summary>
        ''' The number matches numeric era input and is the output of EraNameTextKind.NUMBER.
        ''' </summary>
        Public Number As Integer
        Public Start As Date
        Public Name As String
        ''' <summary>
        ''' The initial is matched case-insensitively when parsing and written for the UPPER and
        ''' LOWER kinds.
        ''' </summary>
        Public Initial As String
    End Class

    ''' <summary>西暦の書式情報（日付の区切り文字は "/"）</summary>
    Public FormatGG As DateTimeFormatInfo

    ''' <summary>開始日の昇順の和暦</summary>
    Private mEras As New List(Of EraInfo)

    Public Sub New()
        ' Passing False ignores the user's regional overrides, and the explicit GregorianCalendar
        ' makes "yyyy" always the Western year.
        FormatGG = DirectCast(New CultureInfo("ja-JP", False).DateTimeFormat.Clone(), DateTimeFormatInfo)
        FormatGG.Calendar = New GregorianCalendar()
        FormatGG.DateSeparator = "/"
        FormatGG.TimeSeparator = ":"

        ' The built-in eras are added in ascending start order, which getEra relies on.
        addEra(1, New Date(1868, 9, 8), "明治", "M")
        addEra(2, New Date(1912, 7, 30), "大正", "T")
        addEra(3, New Date(1926, 12, 25), "昭和", "S")
        addEra(4, New Date(1989, 1, 8), "平成", "H")
        addEra(5, New Date(2019, 5, 1), "令和", "R")
    End Sub

    Private Sub addEra(ByVal intNumber As Integer, ByVal datStart As Date, ByVal strName As String, ByVal strInitial As String)
        Dim era As New EraInfo
        era.Number = intNumber
        era.Start = datStart
        era.Name = strName
        era.Initial = strInitial
        mEras.Add(era)
    End Sub

#Region "書式情報の取得"
    ''' <summary>
    ''' 和暦マスタから元号を読み込む。行が無いときは既定の元号のまま。
    ''' </summary>
    Public Sub GetFormatData(ByVal db As Database)
        Dim strSql As String = "SELECT [c_key],[c_skey],[c_data],[c_wk] FROM [和暦マスタ] ORDER BY [c_skey] ASC;"
        Dim dtEra As DataTable = db.GetDataTable(strSql)
        Dim eras As New List(Of EraInfo)
        Try
            For Each row As DataRow In dtEra.Rows
                Dim era As New EraInfo
                Dim strStart As String = If(IsDBNull(row("c_skey")), String.Empty, CStr(row("c_skey")).Trim)
                ' Rows whose start day or era number cannot be parsed are dropped without an
                ' error.
                If Not Date.TryParseExact(strStart, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, era.Start) Then Continue For
                If Not Integer.TryParse(If(IsDBNull(row("c_key")), String.Empty, CStr(row("c_key")).Trim), era.Number) Then Continue For
                era.Name = If(IsDBNull(row("c_data")), String.Empty, CStr(row("c_data")).Trim)
                era.Initial = If(IsDBNull(row("c_wk")), String.Empty, CStr(row("c_wk")).Trim)
                eras.Add(era)
            Next
        Finally
            dtEra.Dispose()
        End Try
        ' The list is replaced only when at least one row is valid, and it is re-sorted by the
        ' parsed start date so getEra can take the last era that has started.
        If eras.Count > 0 Then
            eras.Sort(Function(a As EraInfo, b As EraInfo) a.Start.CompareTo(b.Start))
            mEras = eras
        End If
    End Sub
#End Region

#Region "西暦"
    ''' <summary>
    ''' 西暦で書式化する。文字列は日付として解釈してから書式化する（解釈できなければ空文字）。
    ''' </summary>
    Public Function ToGG(ByVal objValue As Object, ByVal strFormat As String) As String
        Dim datValue As Date
        If Not toDate(objValue, datValue) Then Return String.Empty
        ' The format follows FormatGG, so "yyyy/MM/dd" gives a Western year with "/" separators.
        Return datValue.ToString(strFormat, FormatGG)
    End Function
#End Region

#Region "和暦"
    ''' <summary>
    ''' 和暦で書式化する。"g" の並びは元号（enmKind の表記）、"y" の並びは元号の年（"yy" は２桁）、
    ''' それ以外は西暦の書式指定と同じ。日付にできない値は空文字。
    ''' </summary>
    Public Function ToJP(ByVal objValue As Object, Optional ByVal strFormat As String = Nothing, Optional ByVal enmKind As EraNameTextKind = EraNameTextKind.NORMAL) As String
        Dim datValue As Date
        If Not toDate(objValue, datValue) Then Return String.Empty
        If String.IsNullOrEmpty(strFormat) Then strFormat = FORMAT_JP_DEFAULT

        ' For a date before the first era, era is Nothing, so "g" writes nothing and "y" writes
        ' the Western year.
        Dim era As EraInfo = getEra(datValue)
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer = 0
        Do While i < strFormat.Length
            Dim c As Char = strFormat(i)
            Dim n As Integer = 1
            ' Only runs of g or y are gathered; every other character is handled one at a time.
            Do While i + n < strFormat.Length AndAlso strFormat(i + n) = c AndAlso (c = "g"c Or c = "y"c)
                n += 1
            Loop
            Select Case c
                Case "g"c
                    ' The era text is quoted so that DateTime.ToString treats it as literal text
                    ' rather than as format characters.
                    sb.Append(quote(getEraText(era, enmKind)))
                Case "y"c
                    ' For a date in 2024 with an era starting in 2019, the year is 2024-2019+1 =
                    ' 6; "y" writes "6", while "yy" and longer runs write "06".
                    Dim intYear As Integer = If(era Is Nothing, datValue.Year, datValue.Year - era.Start.Year + 1)
                    sb.Append(quote(intYear.ToString(New String("0"c, Math.Min(n, 2)))))
                Case "'"c, """"c
                    ' 引用符で囲まれた部分はそのまま
                    Dim intEnd As Integer = strFormat.IndexOf(c, i + 1)
                    If intEnd < 0 Then intEnd = strFormat.Length - 1
                    sb.Append(strFormat.Substring(i, intEnd - i + 1))
                    n = intEnd - i + 1
                Case "\"c
                    ' A backslash and the character after it are copied together, so the escape
                    ' still applies in the final format.
                    n = Math.Min(2, strFormat.Length - i)
                    sb.Append(strFormat.Substring(i, n))
                Case Else
                    sb.Append(c)
            End Select
            i += n
        Loop
        ' A one-character result such as "d" would be read as a standard format; the "%" prefix
        ' makes .NET treat it as a custom one.
        If sb.Length = 1 Then sb.Insert(0, "%")
        Return datValue.ToString(sb.ToString, FormatGG)
    End Function

    Private Shared Function quote(ByVal strText As String) As String
        ' Apostrophes inside the era text are removed, because they would end the literal early.
        Return "'" & strText.Replace("'", "") & "'"
    End Function

    Private Function getEra(ByVal datValue As Date) As EraInfo
        Dim result As EraInfo = Nothing
        For Each era As EraInfo In mEras
            ' The last era whose start is on or before the date wins, with the time of day
            ' ignored.
            If era.Start <= datValue.Date Then result = era
        Next
        Return result
    End Function

    Private Shared Function getEraText(ByVal era As EraInfo, ByVal enmKind As EraNameTextKind) As String
        If era Is Nothing Then Return String.Empty
        Select Case enmKind
            Case EraNameTextKind.ONE_CHAR
                ' The Math.Min guard lets an empty era name give an empty string.
                Return era.Name.Substring(0, Math.Min(1, era.Name.Length))
            Case EraNameTextKind.UPPER
                Return era.Initial.ToUpper
            Case EraNameTextKind.LOWER
                Return era.Initial.ToLower
            Case EraNameTextKind.NUMBER
                Return era.Number.ToString
            Case Else
                Return era.Name
        End Select
    End Function
#End Region

#Region "解析"
    ''' <summary>
    ''' 日付に変換できるか。和暦（"令和6年1月2日"、"R6.1.2"、"5060102" など）、"yyyyMMdd"、
    ''' 西暦の日付・日時の文字列を受け付ける。
    ''' </summary>
    Public Function TryParseDate(ByVal objValue As Object) As Boolean
        Dim datValue As Date
        Return TryParseDate(objValue, datValue)
    End Function

    Public Function TryParseDate(ByVal objValue As Object, ByRef datResult As Date) As Boolean
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return False
        If TypeOf objValue Is Date Then
            datResult = DirectCast(objValue, Date)
            Return True
        End If

        ' Full-width characters are narrowed first, so "Ｒ６．１．２" parses the same as "R6.1.2".
        Dim strValue As String = toNarrow(objValue.ToString).Trim
        If strValue.Length = 0 Then Return False

        '和暦（元号 + 年月日）
        Dim m As Match = Regex.Match(strValue, "^(\D+?)\s*(\d{1,2})\s*[年./\-]\s*(\d{1,2})\s*[月./\-]\s*(\d{1,2})\s*日?$")
        If m.Success Then
            Dim era As EraInfo = findEra(m.Groups(1).Value.Trim)
            If era Is Nothing Then Return False
            ' An unknown era or an invalid day returns False here instead of falling through to
            ' the later patterns.
            Return tryMakeDate(era.Start.Year + CInt(m.Groups(2).Value) - 1, CInt(m.Groups(3).Value), CInt(m.Groups(4).Value), datResult)
        End If
        '和暦（元号 + yyMMdd の数字）
        m = Regex.Match(strValue, "^(\D+?|\d)(\d{2})(\d{2})(\d{2})$")
        If m.Success Then
            Dim era As EraInfo = findEra(m.Groups(1).Value.Trim)
            If era Is Nothing Then Return False
            Return tryMakeDate(era.Start.Year + CInt(m.Groups(2).Value) - 1, CInt(m.Groups(3).Value), CInt(m.Groups(4).Value), datResult)
        End If
        'yyyyMMdd
        If Regex.IsMatch(strValue, "^\d{8}$") Then
            Return tryMakeDate(CInt(strValue.Substring(0, 4)), CInt(strValue.Substring(4, 2)), CInt(strValue.Substring(6, 2)), datResult)
        End If
        '西暦の日付・日時
        If Date.TryParse(strValue, FormatGG, DateTimeStyles.AllowWhiteSpaces, datResult) Then Return True
        Return Date.TryParse(strValue, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, datResult)
    End Function

    Private Function findEra(ByVal strText As String) As EraInfo
        For Each era As EraInfo In mEras
            ' An era matches on its full name, its number, its initial ignoring case, or the first
            ' character of its name; the earliest era in the list that matches wins.
            If strText = era.Name OrElse strText = era.Number.ToString OrElse _
               (era.Initial.Length > 0 AndAlso String.Compare(strText, era.Initial, True) = 0) OrElse _
               (era.Name.Length > 0 AndAlso strText = era.Name.Substring(0, 1)) Then
                Return era
            End If
        Next
        Return Nothing
    End Function

    Private Shared Function tryMakeDate(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal intDay As Integer, ByRef datResult As Date) As Boolean
        ' The year and month are checked first because Date.DaysInMonth throws on values out of
        ' range.
        If intYear < 1 Or intYear > 9999 Or intMonth < 1 Or intMonth > 12 Then Return False
        If intDay < 1 Or intDay > Date.DaysInMonth(intYear, intMonth) Then Return False
        datResult = New Date(intYear, intMonth, intDay)
        Return True
    End Function

    ''' <summary>全角の数字・記号を半角にする</summary>
    Private Shared Function toNarrow(ByVal strValue As String) As String
        Dim sb As New System.Text.StringBuilder(strValue.Length)
        For Each c As Char In strValue
            ' The full-width range maps onto ASCII by a fixed offset; for example, "１" (U+FF11)
            ' becomes "1" (U+0031).
            If c >= "！"c And c <= "～"c Then
                sb.Append(ChrW(AscW(c) - &HFEE0))
            ElseIf c = "　"c Then
                sb.Append(" "c)
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    Private Function toDate(ByVal objValue As Object, ByRef datValue As Date) As Boolean
        Return TryParseDate(objValue, datValue)
    End Function

    Public Function TryParseInteger(ByVal objValue As Object) As Boolean
        Dim intValue As Integer
        Return TryParseInteger(objValue, intValue)
    End Function

    Public Function TryParseInteger(ByVal objValue As Object, ByRef intResult As Integer) As Boolean
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return False
        ' NumberStyles.Integer allows surrounding whitespace and a leading sign, and full-width
        ' "１２" gives 12.
        Return Integer.TryParse(toNarrow(objValue.ToString).Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, intResult)
    End Function

    Public Function TryParseLong(ByVal objValue As Object, ByRef lngResult As Long) As Boolean
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return False
        Return Long.TryParse(toNarrow(objValue.ToString).Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, lngResult)
    End Function

    ''' <summary>整数に変換する（変換できなければ FormatException）</summary>
    Public Function ParseInteger(ByVal objValue As Object) As Integer
        Dim intValue As Integer
        If Not TryParseInteger(objValue, intValue) Then
            ' The rejected value is added to the message text to help trace the bad input.
            Throw New FormatException("数値に変換できません。" & If(objValue Is Nothing, String.Empty, objValue.ToString))
        End If
        Return intValue
    End Function

    ''' <summary>日付に変換する（変換できなければ FormatException）</summary>
    Public Function ParseDate(ByVal objValue As Object) As Date
        Dim datValue As Date
        If Not TryParseDate(objValue, datValue) Then
            Throw New FormatException("日付に変換できません。" & If(objValue Is Nothing, String.Empty, objValue.ToString))
        End If
        Return datValue
    End Function
#End Region

#Region "数値"
    ''' <summary>
    ''' 数値を数値書式で文字列にする（例: 20240102 と "0000/00/00" → "2024/01/02"）。
    ''' 数値でなければ値の文字列のまま。
    ''' </summary>
    Public Function ToStringNumber(ByVal objValue As Object, ByVal strFormat As String) As String
        Dim lngValue As Long
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return String.Empty
        ' Text that is not a whole number, such as "12.5", is returned unchanged instead of being
        ' formatted.
        If Not TryParseLong(objValue, lngValue) Then Return objValue.ToString
        Return lngValue.ToString(strFormat, CultureInfo.InvariantCulture)
    End Function
#End Region

#Region "入力"
    ''' <summary>
    ''' 日付入力欄の文字列を整える。日付と解釈できれば既定の和暦表記、できなければそのまま。
    ''' </summary>
    Public Function ActionDateControlLostFocus(ByVal strValue As String) As String
        Dim datValue As Date
        ' Input that does not parse is returned unchanged, so the field keeps what the user typed;
        ' "R6.1.2" becomes "令和6年1月2日" under the built-in eras.
        If Not TryParseDate(strValue, datValue) Then Return strValue
        Return ToJP(datValue)
    End Function
#End Region

End Class
