' A stand-in for SQL Server: TDS types (TYPE_INFO) and values. Columns go back with their declared types:
' tinyint/smallint/int/bigint, bit, float/real, decimal/numeric, money, datetime, binary, nchar/nvarchar/ntext
' (UTF-16) and char/varchar/text (code page 932 of the collation Japanese_CI_AS).
Imports System.Globalization
Imports System.IO
Imports System.Text

Friend Module TdsTypes
    ''' <summary>The collation Japanese_CI_AS (LCID 0x411, ignore case)</summary>
    Friend ReadOnly Collation As Byte() = {&H11, &H4, &H10, 0, 0}
    Private ReadOnly mAnsi As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly mBaseDate As New DateTime(1900, 1, 1)

    ''' <summary>Type kind: int, bit, float, decimal, money, datetime, binary, ansi (char/varchar/text), unicode (others)</summary>
    Private Function Kind(type As String) As String
        Select Case type
            Case "tinyint", "smallint", "int", "integer", "bigint" : Return "int"
            Case "bit", "float", "decimal", "money", "datetime" : Return type
            Case "real" : Return "float"
            Case "numeric" : Return "decimal"
            Case "smallmoney" : Return "money"
            ' smalldatetime, date and datetime2 all go out as 8-byte datetime. SQL Server sends
            ' them as their own types, so their ranges and precision differ from the real server.
            Case "smalldatetime", "date", "datetime2" : Return "datetime"
            Case "binary", "varbinary", "image", "timestamp" : Return "binary"
            Case "char", "varchar", "text" : Return "ansi"
        End Select
        ' Unlisted types, such as uniqueidentifier or time, are sent as nvarchar text rather than
        ' as their own TDS types.
        Return "unicode"
    End Function

    ''' <summary>A max type (sent as PLP)?</summary>
    Private Function IsMax(c As ColumnType) As Boolean
        Return c.Length = -1 OrElse c.Type = "text" OrElse c.Type = "ntext" OrElse c.Type = "image"
    End Function

    ''' <summary>Writes the TYPE_INFO of COLMETADATA.</summary>
    Friend Sub WriteTypeInfo(w As BinaryWriter, c As ColumnType)
        Dim size As Integer = If(c.Type = "tinyint", 1, If(c.Type = "smallint", 2, If(c.Type = "bigint", 8, 4)))
        Select Case Kind(c.Type)
            Case "int" : w.Write(New Byte() {&H26, CByte(size)})
            Case "bit" : w.Write(New Byte() {&H68, 1})
            Case "float" : w.Write(New Byte() {&H6D, CByte(If(c.Type = "real", 4, 8))})
            ' The decimal length is always 17 whatever the precision; SQL Server sends 5, 9, 13 or
            ' 17.
            Case "decimal" : w.Write(New Byte() {&H6A, 17, CByte(Math.Min(38, Math.Max(1, c.Precision))), CByte(c.Scale)})
            ' smallmoney also goes out with length 8, where SQL Server sends 4.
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

    ''' <summary>Writes one ROW value, converting the SQLite value (Nothing, Long, Double, String, Byte()) to the column's type, else NULL.</summary>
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
                ' PLP: total length, one chunk, terminator
                w.Write(CULng(data.Length))
                If data.Length > 0 Then w.Write(data.Length)
                w.Write(data)
                w.Write(0)
                Exit Sub
            End If
        End If
        If data IsNot Nothing Then w.Write(data)
    End Sub

    ''' <summary>A value readable as a number (integer, real, numeric text) as Decimal</summary>
    Private Function ToNumber(v As Object) As Decimal?
        Dim d As Decimal
        If TypeOf v Is Long Then Return CLng(v)
        If TypeOf v Is Double Then Return If(Math.Abs(CDbl(v)) < 7.9E+28, CDec(v), New Decimal?())
        If TypeOf v Is String AndAlso Decimal.TryParse(CStr(v).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
        Return Nothing
    End Function

    ''' <summary>Reads an RPC parameter's TYPE_INFO and value; NULL is Nothing.</summary>
    Friend Function ReadParameter(r As BinaryReader) As Object
        Dim type As Integer = r.ReadByte()
        ' fixed-length types (int1, bit, int2, int4, int8, real, float, money4, money, datetime4, datetime) as their nullable types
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
                ' decimal, numeric: sign and an integer of up to 16 bytes
                Dim scale As Byte = r.ReadBytes(3)(2)
                length = r.ReadByte()
                If length = 0 Then Return Nothing
                Dim positive As Boolean = r.ReadByte() = 1
                Dim magnitude As Byte() = r.ReadBytes(length - 1).Concat(New Byte(15) {}).ToArray()
                Return New Decimal(BitConverter.ToInt32(magnitude, 0), BitConverter.ToInt32(magnitude, 4), BitConverter.ToInt32(magnitude, 8), Not positive, scale)
            Case &H28, &H2A
                ' date, datetime2: time in 10^-scale seconds, then 3 bytes of days since 0001-01-01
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
        ' time, datetimeoffset, sql_variant and table-valued parameters end here with error 8016,
        ' though SQL Server accepts them.
        Throw New StoreException(8016, "Parameter type 0x" & type.ToString("X2") & " is not supported.")
    End Function

    ''' <summary>Text parameters: UTF-16 for nchar/nvarchar/ntext, the collation's code page for char/varchar/text</summary>
    Private Function Decode(type As Integer, collation As Byte(), data As Byte()) As Object
        If data Is Nothing OrElse collation Is Nothing Then Return data
        If type = &HE7 OrElse type = &HEF OrElse type = &H63 Then Return Encoding.Unicode.GetString(data)
        Return Encoding.GetEncoding(New CultureInfo(BitConverter.ToInt32(collation, 0) And &HFFFFF).TextInfo.ANSICodePage).GetString(data)
    End Function
End Module
