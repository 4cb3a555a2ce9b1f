' SQL Server の代役 (a stand-in for SQL Server): TDS の型 (TYPE_INFO) と値の読み書き。
' 列は宣言された型で返す: tinyint/smallint/int/bigint, bit, float/real, decimal/numeric, money, datetime,
' nchar/nvarchar/ntext (UTF-16), char/varchar/text (照合順序 Japanese_CI_AS のコードページ 932), binary。
Imports System.Globalization
Imports System.IO
Imports System.Text

Friend Module TdsTypes
    ''' <summary>既定の照合順序 Japanese_CI_AS (LCID 0x411, 大文字小文字を区別しない)</summary>
    Friend ReadOnly Collation As Byte() = {&H11, &H4, &H10, 0, 0}
    Private ReadOnly mAnsi As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly mBaseDate As New DateTime(1900, 1, 1)

    ''' <summary>型の種類: int, bit, float, decimal, money, datetime, binary, ansi (char/varchar/text), unicode (ほか)</summary>
    Private Function Kind(type As String) As String
        Select Case type
            Case "tinyint", "smallint", "int", "integer", "bigint" : Return "int"
            Case "bit", "float", "decimal", "money", "datetime" : Return type
            Case "real" : Return "float"
            Case "numeric" : Return "decimal"
            Case "smallmoney" : Return "money"
            Case "smalldatetime", "date", "datetime2" : Return "datetime"
            Case "binary", "varbinary", "image", "timestamp" : Return "binary"
            Case "char", "varchar", "text" : Return "ansi"
        End Select
        Return "unicode"
    End Function

    ''' <summary>max 型 (PLP で送る) か</summary>
    Private Function IsMax(c As ColumnType) As Boolean
        Return c.Length = -1 OrElse c.Type = "text" OrElse c.Type = "ntext" OrElse c.Type = "image"
    End Function

    ''' <summary>COLMETADATA の TYPE_INFO を書く。</summary>
    Friend Sub WriteTypeInfo(w As BinaryWriter, c As ColumnType)
        Dim size As Integer = If(c.Type = "tinyint", 1, If(c.Type = "smallint", 2, If(c.Type = "bigint", 8, 4)))
        Select Case Kind(c.Type)
            Case "int" : w.Write(New Byte() {&H26, CByte(size)})
            Case "bit" : w.Write(New Byte() {&H68, 1})
            Case "float" : w.Write(New Byte() {&H6D, CByte(If(c.Type = "real", 4, 8))})
            Case "decimal" : w.Write(New Byte() {&H6A, 17, CByte(Math.Min(38, Math.Max(1, c.Precision))), CByte(c.Scale)})
            Case "money" : w.Write(New Byte() {&H6E, 8})
            Case "datetime" : w.Write(New Byte() {&H6F, 8})
            Case Else
                Dim kind As String = TdsTypes.Kind(c.Type)
                Dim unicode As Boolean = (kind = "unicode")
                w.Write(CByte(If(kind = "binary", &HA5, If(unicode, If(c.Type = "nchar", &HEF, &HE7), If(c.Type = "char", &HAF, &HA7)))))
                w.Write(CUShort(If(IsMax(c), &HFFFF, If(c.Length > 0, Math.Min(c.Length, If(unicode, 4000, 8000)) * If(unicode, 2, 1), 8000))))
                If kind <> "binary" Then w.Write(Collation)
        End Select
    End Sub

    ''' <summary>ROW の 1 つの値を書く。SQLite の値 (Nothing, Long, Double, String, Byte()) を列の型に直す。直せない値は NULL。</summary>
    Friend Sub WriteValue(w As BinaryWriter, c As ColumnType, v As Object)
        Dim kind As String = TdsTypes.Kind(c.Type)
        Dim number As Decimal? = ToNumber(v)
        Dim data As Byte() = Nothing
        If number.HasValue OrElse kind = "datetime" Then
            Select Case kind
                Case "int" : data = BitConverter.GetBytes(CLng(Decimal.Truncate(number.Value))).Take(If(c.Type = "tinyint", 1, If(c.Type = "smallint", 2, If(c.Type = "bigint", 8, 4)))).ToArray()
                Case "bit" : data = {CByte(If(number.Value <> 0, 1, 0))}
                Case "float" : data = If(c.Type = "real", BitConverter.GetBytes(CSng(If(TypeOf v Is Double, v, number.Value))), BitConverter.GetBytes(CDbl(If(TypeOf v Is Double, v, number.Value))))
                Case "decimal"
                    Dim bits As Integer() = Decimal.GetBits(Decimal.Truncate(Decimal.Round(number.Value, c.Scale) * CDec(10 ^ c.Scale)))
                    data = {CByte(If(number.Value < 0, 0, 1))}.Concat({bits(0), bits(1), bits(2), 0}.SelectMany(AddressOf BitConverter.GetBytes)).ToArray()
                Case "money"
                    Dim money As Long = CLng(Decimal.Round(number.Value * 10000))
                    data = BitConverter.GetBytes(CInt(money >> 32)).Concat(BitConverter.GetBytes(CUInt(money And &HFFFFFFFFL))).ToArray()
                Case "datetime"
                    Dim d As DateTime? = If(v Is Nothing OrElse TypeOf v Is Double, Nothing, ParseDate(SqliteStore.ToText(v)))
                    If d.HasValue Then data = BitConverter.GetBytes((d.Value.Date - mBaseDate).Days).Concat(BitConverter.GetBytes(CUInt(Math.Min(25919999, Math.Round(d.Value.TimeOfDay.TotalMilliseconds * 0.3))))).ToArray()
            End Select
        End If
        If {"int", "bit", "float", "decimal", "money", "datetime"}.Contains(kind) Then
            w.Write(CByte(If(data Is Nothing, 0, data.Length)))
        Else
            If TypeOf v Is Byte() Then
                data = CType(v, Byte())
            ElseIf v IsNot Nothing Then
                Dim s As String = SqliteStore.ToText(v)
                If (c.Type = "char" OrElse c.Type = "nchar") AndAlso c.Length > 0 Then s = s.PadRight(c.Length)
                data = If(kind = "ansi", mAnsi, If(kind = "binary", Encoding.UTF8, Encoding.Unicode)).GetBytes(s)
            End If
            If Not IsMax(c) Then
                w.Write(CUShort(If(data Is Nothing, &HFFFF, data.Length)))
            ElseIf data Is Nothing Then
                w.Write(ULong.MaxValue)
            Else
                ' PLP: 全体の長さ, 1 つのかたまり (長さつき), 終わり (長さ 0)
                w.Write(CULng(data.Length))
                If data.Length > 0 Then w.Write(data.Length)
                w.Write(data)
                w.Write(0)
                Exit Sub
            End If
        End If
        If data IsNot Nothing Then w.Write(data)
    End Sub

    ''' <summary>数として読める値 (整数, 実数, 数の文字列, true/false) を Decimal にする。</summary>
    Private Function ToNumber(v As Object) As Decimal?
        Dim d As Decimal
        If TypeOf v Is Long Then Return CLng(v)
        If TypeOf v Is Double Then Return If(Math.Abs(CDbl(v)) < 7.9E+28, CDec(v), New Decimal?())
        If TypeOf v Is String AndAlso Decimal.TryParse(CStr(v).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
        If TypeOf v Is String AndAlso {"TRUE", "FALSE"}.Contains(CStr(v).Trim().ToUpperInvariant()) Then Return If(CStr(v).Trim().ToUpperInvariant() = "TRUE", 1, 0)
        Return Nothing
    End Function

    ''' <summary>RPC のパラメータの TYPE_INFO と値を読む。NULL は Nothing。</summary>
    Friend Function ReadParameter(r As BinaryReader) As Object
        Dim type As Integer = r.ReadByte()
        ' 長さを持たない型 (int1, bit, int2, int4, int8, real, float, money4, money, datetime4, datetime) は長さつきの型に読みかえる
        Dim index As Integer = Array.IndexOf(New Integer() {&H30, &H32, &H34, &H38, &H7F, &H3B, &H3E, &H7A, &H3C, &H3A, &H3D}, type)
        Dim length As Integer = If(index < 0, 0, {1, 1, 2, 4, 8, 4, 8, 4, 8, 4, 8}(Math.Max(index, 0)))
        If index >= 0 Then type = {&H26, &H68, &H26, &H26, &H26, &H6D, &H6D, &H6E, &H6E, &H6F, &H6F}(index)
        Select Case type
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                If index < 0 Then
                    r.ReadByte()
                    length = r.ReadByte()
                End If
                If length = 0 Then Return Nothing
                Select Case type
                    Case &H26 : Return If(length = 1, r.ReadByte(), If(length = 2, r.ReadInt16(), If(length = 4, r.ReadInt32(), r.ReadInt64())))
                    Case &H68 : Return r.ReadByte() <> 0
                    Case &H6D : Return If(length = 4, r.ReadSingle(), r.ReadDouble())
                    Case &H6E : Return If(length = 4, r.ReadInt32(), (CLng(r.ReadInt32()) << 32) Or r.ReadUInt32()) / 10000D
                    Case &H6F
                        If length = 4 Then Return mBaseDate.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
                        Return mBaseDate.AddDays(r.ReadInt32()).AddMilliseconds(Math.Round(r.ReadUInt32() / 0.3))
                    Case Else : Return New Guid(r.ReadBytes(16))
                End Select
            Case &H6A, &H6C
                ' decimal, numeric: 符号と 16 バイトまでの整数
                Dim scale As Byte = r.ReadBytes(3)(2)
                length = r.ReadByte()
                If length = 0 Then Return Nothing
                Dim positive As Boolean = r.ReadByte() = 1
                Dim magnitude As Byte() = r.ReadBytes(length - 1).Concat(New Byte(15) {}).ToArray()
                Return New Decimal(BitConverter.ToInt32(magnitude, 0), BitConverter.ToInt32(magnitude, 4), BitConverter.ToInt32(magnitude, 8), Not positive, scale)
            Case &H28, &H2A
                ' date, datetime2: 時刻 (10^-scale 秒) と 0001-01-01 からの日数 3 バイト
                Dim scale As Integer = If(type = &H28, 0, r.ReadByte())
                length = r.ReadByte()
                If length = 0 Then Return Nothing
                Dim bytes As Byte() = r.ReadBytes(length).Concat(New Byte(7) {}).ToArray()
                Dim timeLength As Integer = length - 3
                Dim time As Long = BitConverter.ToInt64(bytes.Take(timeLength).Concat(New Byte(7) {}).ToArray(), 0) * CLng(10 ^ (7 - scale))
                Return New DateTime(1, 1, 1).AddDays(BitConverter.ToInt32(bytes.Skip(timeLength).Take(3).Concat(New Byte(3) {}).ToArray(), 0)).AddTicks(time)
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD
                Dim isMax As Boolean = r.ReadUInt16() = &HFFFF
                Dim collation As Byte() = If(type = &HA5 OrElse type = &HAD, Nothing, r.ReadBytes(5))
                Dim data As Byte() = Nothing
                If Not isMax Then
                    length = r.ReadUInt16()
                    If length <> &HFFFF Then data = r.ReadBytes(length)
                ElseIf r.ReadUInt64() <> ULong.MaxValue Then
                    Dim buffer As New MemoryStream
                    Do
                        length = r.ReadInt32()
                        buffer.Write(r.ReadBytes(length), 0, length)
                    Loop While length > 0
                    data = buffer.ToArray()
                End If
                Return Decode(type, collation, data)
            Case &H63, &H23, &H22
                ' ntext, text, image
                r.ReadInt32()
                Dim collation As Byte() = If(type = &H22, Nothing, r.ReadBytes(5))
                length = r.ReadInt32()
                Return Decode(type, collation, If(length < 0, Nothing, r.ReadBytes(length)))
        End Select
        Throw New StoreException(8016, "Parameter type 0x" & type.ToString("X2") & " is not supported.")
    End Function

    ''' <summary>文字列のパラメータ: nchar/nvarchar/ntext は UTF-16、char/varchar/text は照合順序のコードページ。</summary>
    Private Function Decode(type As Integer, collation As Byte(), data As Byte()) As Object
        If data Is Nothing OrElse collation Is Nothing Then Return data
        If type = &HE7 OrElse type = &HEF OrElse type = &H63 Then Return Encoding.Unicode.GetString(data)
        Return Encoding.GetEncoding(New CultureInfo(BitConverter.ToInt32(collation, 0) And &HFFFFF).TextInfo.ANSICodePage).GetString(data)
    End Function
End Module
