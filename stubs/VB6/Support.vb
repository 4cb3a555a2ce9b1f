' Stand-in for the Visual Basic 6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6),
' which is not available here. Only the members the program calls are given; they hand on to the
' framework's Strings.Format (with its JapaneseCalendar for VB6's era formats) and the Windows Forms list controls.
Imports System.Globalization
Imports System.Runtime.CompilerServices

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' VB6 の関数（Format、ItemData の読み書き、リストの項目文字列）を提供します。
    ''' </summary>
    Public Module Support

        ''' <summary>
        ''' コントロールごとの ItemData（項目番号 → 値）。コントロールが破棄されると一緒に消えます。
        ''' </summary>
        Private ReadOnly mItemData As New ConditionalWeakTable(Of Control, Dictionary(Of Integer, Integer))

        ''' <summary>
        ''' 和暦（元号と元号の年）
        ''' </summary>
        Private ReadOnly mJapaneseCalendar As New JapaneseCalendar()

        ''' <summary>
        ''' 元号の頭文字（明治・大正・昭和・平成・令和の順）
        ''' </summary>
        Private ReadOnly ERA_INITIALS As String() = {"M", "T", "S", "H", "R"}

        ''' <summary>
        ''' VB6 の Format 関数と同じ書式で値を文字列にします。
        ''' </summary>
        ''' <param name="Expression">書式化する値（数値や日付として読める文字列は、その値として扱う）</param>
        ''' <param name="Style">VB6 の書式文字列</param>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Dim value As Object = Expression
            If TypeOf value Is String Then
                ' VB6 は数値や日付として読める文字列を、その値として書式化する
                If IsNumeric(value) Then
                    value = CDbl(value)
                ElseIf IsDate(value) Then
                    value = CDate(value)
                End If
            End If
            If TypeOf value Is Date Then
                Return Strings.Format(value, ToDateFormat(Style, CDate(value)))
            End If
            Return Strings.Format(value, Style)
        End Function

        ''' <summary>
        ''' VB6 の日付書式を .NET の日付書式に直します。
        ''' </summary>
        ''' <remarks>
        ''' VB6 では h は 24 時間制の時、n は分、m は h の直後または s の直前なら分、それ以外は月です。
        ''' 和暦の g は元号の頭文字（M・T・S・H・R）、gg は元号の１文字目、ggg は元号、e は元号の年（ee は２桁）です。
        ''' </remarks>
        Private Function ToDateFormat(ByVal style As String, ByVal value As Date) As String
            Dim result As New System.Text.StringBuilder()
            Dim afterHour As Boolean = False
            Dim i As Integer = 0
            Do While i < style.Length
                Dim c As Char = style(i)
                Dim n As Integer = 1
                Do While i + n < style.Length AndAlso Char.ToLowerInvariant(style(i + n)) = Char.ToLowerInvariant(c)
                    n += 1
                Loop
                Dim token As String = style.Substring(i, n)
                Select Case Char.ToLowerInvariant(c)
                    Case "h"c
                        result.Append(New String("H"c, Math.Min(n, 2)))
                        afterHour = True
                    Case "n"c
                        result.Append(New String("m"c, Math.Min(n, 2)))
                        afterHour = False
                    Case "m"c
                        If n <= 2 AndAlso (afterHour OrElse style.Substring(i + n).TrimStart(":"c, " "c).ToLowerInvariant().StartsWith("s")) Then
                            result.Append(New String("m"c, n))
                        Else
                            result.Append(New String("M"c, n))
                        End If
                        afterHour = False
                    Case "y"c, "d"c, "s"c
                        result.Append(token.ToLowerInvariant())
                        afterHour = False
                    Case "g"c
                        result.Append("'" & EraName(value, n) & "'")
                        afterHour = False
                    Case "e"c
                        result.Append("'" & mJapaneseCalendar.GetYear(value).ToString(New String("0"c, Math.Min(n, 2))) & "'")
                        afterHour = False
                    Case Else
                        result.Append(token)
                End Select
                i += n
            Loop
            Return result.ToString()
        End Function

        ''' <summary>
        ''' 和暦の元号（n = 1: 頭文字、2: １文字目、3 以上: 元号）
        ''' </summary>
        Private Function EraName(ByVal value As Date, ByVal n As Integer) As String
            Dim era As Integer = mJapaneseCalendar.GetEra(value)
            If n = 1 AndAlso era <= ERA_INITIALS.Length Then
                Return ERA_INITIALS(era - 1)
            End If
            Dim format As DateTimeFormatInfo = New CultureInfo("ja-JP").DateTimeFormat
            format.Calendar = mJapaneseCalendar
            Return If(n = 2, format.GetAbbreviatedEraName(era), format.GetEraName(era))
        End Function

        ''' <summary>
        ''' リスト（ComboBox・ListBox）の項目に結び付けた値を取得します。設定されていない項目は 0 です。
        ''' </summary>
        Public Function GetItemData(ByVal lst As Control, ByVal Index As Integer) As Integer
            Dim data As Dictionary(Of Integer, Integer) = Nothing
            Dim value As Integer = 0
            If mItemData.TryGetValue(lst, data) Then
                data.TryGetValue(Index, value)
            End If
            Return value
        End Function

        ''' <summary>
        ''' リスト（ComboBox・ListBox）の項目に値を結び付けます。
        ''' </summary>
        Public Sub SetItemData(ByVal lst As Control, ByVal Index As Integer, ByVal ItemData As Integer)
            mItemData.GetOrCreateValue(lst)(Index) = ItemData
        End Sub

        ''' <summary>
        ''' リスト（ComboBox・ListBox）の項目の表示文字列を取得します。
        ''' </summary>
        Public Function GetItemString(ByVal lst As Control, ByVal Index As Integer) As String
            If TypeOf lst Is ComboBox Then
                Dim cmb As ComboBox = DirectCast(lst, ComboBox)
                Return cmb.GetItemText(cmb.Items(Index))
            End If
            Dim lbx As ListBox = DirectCast(lst, ListBox)
            Return lbx.GetItemText(lbx.Items(Index))
        End Function

    End Module

End Namespace
