''' <summary>
''' Shared helpers for the election screens. They look up rows in the sencom, 投票区マスタ, 汎用マスタ and
''' 銀行マスタ tables and hand back column values through ByRef arguments. Other helpers turn
''' DBNull-capable column values into strings, numbers and dates, load and build barcodes, compute
''' check digits, fill combo boxes and map message codes to text. GetBarInf must run before
''' MakeBarCode, because both work through the module-level B_cd layout. GET_MOVEDATA_GLOBAL builds
''' a wide DataTable of voters with one 異動日&lt;code&gt; column per movement reason code, and
''' K_TOUJITU_YUKEN_GLOBAL and K_TOUJITU_TEN_GLOBAL count rows of that table with in-memory filter
''' expressions. SQL text is built by concatenation, and most quoted text values go through SqlEsc.
''' </summary>
Module Module1
    '************************************************************
    '      速報開票
    '************************************************************
    Public Structure sen_ber
        ''' <summary>
        ''' Barcode layout: tk through br hold each field's digit width, and the matching *_no
        ''' members hold its 1-based slot in the barcode, where 0 means the field is left out;
        ''' GetBarInf writes them and MakeBarCode reads them.
        ''' </summary>
        Dim tk As Byte
        Dim bo As Byte
        Dim pj As Byte
        Dim gy As Byte
        Dim sx As Byte
        Dim ex As Byte
        Dim mb As Byte
        Dim kj As Byte
        Dim ch As Byte
        Dim br As Byte
        '
        Dim tk_no As Byte
        ''' <summary>
        ''' The slot members (tk_no above included) take values 1 to 8 for MakeBarCode, which
        ''' indexes an eight-entry array with the slot minus 1.
        ''' </summary>
        Dim bo_no As Byte
        Dim pj_no As Byte
        Dim gy_no As Byte
        Dim sx_no As Byte
        Dim ex_no As Byte
        Dim mb_no As Byte
        Dim kj_no As Byte
        Dim ch_no As Byte
        '
        Dim sonota As Boolean
    End Structure

    ''' <summary>
    ''' Module-wide layout written by GetBarInf and read by MakeBarCode; until GetBarInf has run
    ''' every member is 0, so MakeBarCode then returns an empty string.
    ''' </summary>
    Public B_cd As sen_ber
    Public PrnDbName As String
    ' 英字あいまい検索用文字列
    Public Function keylike(ByVal fid As String, ByVal Key As String) As String
        Dim Ret As String
        ' Prefix match written as a range. Key "AB" gives fid>='AB' AND fid<='AB' followed by
        ' character 255, which takes in "AB", "ABC" and other values starting with AB whose next
        ' character sorts at or below that end character. fid is inserted as is, so it must be a
        ' column name or expression.
        Ret = fid & ">='" & SqlEsc(Key) & "' AND " & fid & "<='" & SqlEsc(Key) & Chr(255) & "'" 'ASCII 255
        keylike = Ret
    End Function




    ''' <summary>
    ''' Looks up sencom by c_id and, when they are given, by c_key and c_skey, then reads only the
    ''' first returned row; there is no ORDER BY, so the database decides which row comes first. On
    ''' a hit MS1, MS2 and MS3 receive c_data, c_scd and c_ad, and a blank CD2 or CD3 is filled from
    ''' that row's c_key or c_skey, so a caller passing "" learns the key that matched. On a miss
    ''' only MS1 is cleared; MS2, MS3, CD2 and CD3 keep the caller's values.
    ''' </summary>
    Public Function GET_SEN_COM_K(ByVal CD1 As String, _
                                ByRef CD2 As String, _
                                ByRef CD3 As String, _
                                ByRef MS1 As String, _
                                ByRef MS2 As String, _
                                ByRef MS3 As String) As Boolean
        '各選挙の付属情報
        Dim InfT As DataTable = Nothing
        Dim Sql As String

        Sql = "SELECT * FROM sencom"
        Sql &= " WHERE c_id = '" & SqlEsc(CD1) & "'"
        ' The filter tests CD2 for exactly "", but the write-back below tests Trim(CD2); a CD2
        ' made of spaces is therefore used as a filter value and afterwards replaced by the row's
        ' key.
        If CD2 <> "" Then
            Sql &= " AND c_key = '" & SqlEsc(CD2) & "'"
        End If
        If CD3 <> "" Then
            Sql &= " AND c_skey = '" & SqlEsc(CD3) & "'"
        End If
        Sql &= ";"

        InfT = AppGlobal.DB.GetDataTable(Sql)

        If InfT.Rows.Count < 1 Then
            MS1 = ""
            GET_SEN_COM_K = False
        Else
            ' DispString kind 1 trims the value and maps DBNull to "", so on a hit none of the
            ' outputs is Nothing.
            MS1 = DispString(InfT.Rows(0)("c_data"), 1, 0)
            MS2 = DispString(InfT.Rows(0)("c_scd"), 1, 0)
            MS3 = DispString(InfT.Rows(0)("c_ad"), 1, 0)
            If Trim(CD2) = "" Then
                CD2 = DispString(InfT.Rows(0)("c_key"), 1, 0)
            End If
            If Trim(CD3) = "" Then
                CD3 = DispString(InfT.Rows(0)("c_skey"), 1, 0)
            End If
            GET_SEN_COM_K = True
        End If

        InfT.Dispose()

    End Function


    ''' <summary>
    ''' Same look-up as GET_SEN_COM_K with two differences: CD1 "02" switches to 投票区マスタ keyed by
    ''' c_key, and the sencom branch returns c_ad and c_ad1 in MS2 and MS3 instead of c_scd and
    ''' c_ad.
    ''' </summary>
    Public Function GET_SEN_COM(ByVal CD1 As String, _
                                ByRef CD2 As String, _
                                ByRef CD3 As String, _
                                ByRef MS1 As String, _
                                ByRef MS2 As String, _
                                ByRef MS3 As String) As Boolean
        '各選挙の付属情報
        Dim InfT As DataTable = Nothing
        Dim Sql As String

        ' For "02" CD3 is not used and the c_key test is always present, so an empty CD2 matches
        ' only rows whose c_key is the empty string; the conditional c_key test repeats the same
        ' condition.
        If CD1 = "02" Then      '土地区
            Sql = "SELECT * FROM 投票区マスタ"
            Sql &= " WHERE c_key = '" & SqlEsc(CD2) & "'"
            If CD2 <> "" Then
                Sql &= " AND c_key = '" & SqlEsc(CD2) & "'"
            End If
        Else
            Sql = "SELECT * FROM sencom"
            Sql &= " WHERE c_id = '" & SqlEsc(CD1) & "'"
            If CD2 <> "" Then
                Sql &= " AND c_key = '" & SqlEsc(CD2) & "'"
            End If
            If CD3 <> "" Then
                Sql &= " AND c_skey = '" & SqlEsc(CD3) & "'"
            End If
        End If
        Sql &= ";"

        InfT = AppGlobal.DB.GetDataTable(Sql)

        If InfT.Rows.Count < 1 Then
            MS1 = ""
            GET_SEN_COM = False
        Else
            ' The "02" branch fills MS1 and MS2 only, so MS3 and CD3 keep the caller's values.
            If CD1 = "02" Then
                MS1 = DispString(InfT.Rows(0)("c_data"), 1, 0)
                MS2 = DispString(InfT.Rows(0)("c_ad"), 1, 0)
                If Trim(CD2) = "" Then
                    CD2 = DispString(InfT.Rows(0)("c_key"), 1, 0)
                End If
            Else
                MS1 = DispString(InfT.Rows(0)("c_data"), 1, 0)
                MS2 = DispString(InfT.Rows(0)("c_ad"), 1, 0)
                MS3 = DispString(InfT.Rows(0)("c_ad1"), 1, 0)
                If Trim(CD2) = "" Then
                    CD2 = DispString(InfT.Rows(0)("c_key"), 1, 0)
                End If
                If Trim(CD3) = "" Then
                    CD3 = DispString(InfT.Rows(0)("c_skey"), 1, 0)
                End If
            End If
            GET_SEN_COM = True
        End If

        InfT.Dispose()

    End Function


    ''' <summary>
    ''' Reverse look-up in sencom: CD3 is matched against c_data instead of c_skey, and the row's
    ''' c_skey comes back in MS1. A blank CD2 or CD3 is filled from c_key or c_data of the first
    ''' row, and on a miss only MS1 is cleared.
    ''' </summary>
    Public Function GET_SEN_COM8(ByVal CD1 As String, _
                                ByRef CD2 As String, _
                                ByRef CD3 As String, _
                                ByRef MS1 As String) As Boolean
        '各選挙の付属情報
        Dim InfT As DataTable = Nothing
        Dim Sql As String

        Sql = "SELECT * FROM sencom"
        Sql &= " WHERE C_ID = '" & SqlEsc(CD1) & "'"
        If CD2 <> "" Then
            Sql &= " AND C_KEY = '" & SqlEsc(CD2) & "'"
        End If
        If CD3 <> "" Then
            Sql &= " AND C_DATA = '" & SqlEsc(CD3) & "'"
        End If
        Sql &= ";"

        InfT = AppGlobal.DB.GetDataTable(Sql)

        If InfT.Rows.Count < 1 Then
            MS1 = ""
            GET_SEN_COM8 = False
        Else
            MS1 = DispString(InfT.Rows(0)("c_skey"), 1, 0)
            If Trim(CD2) = "" Then
                CD2 = DispString(InfT.Rows(0)("c_key"), 1, 0)
            End If
            If Trim(CD3) = "" Then
                CD3 = DispString(InfT.Rows(0)("c_data"), 1, 0)
            End If
            GET_SEN_COM8 = True
        End If

        InfT.Dispose()

    End Function

    ''' <summary>
    ''' Same filter as GET_SEN_COM_K, but it returns c_seki in MS1 and c_wk in Lv; Lv keeps the
    ''' caller's value when nothing matches.
    ''' </summary>
    Public Function GET_SEN_COM3(ByVal CD1 As String, _
                                ByRef CD2 As String, _
                                ByRef CD3 As String, _
                                ByRef MS1 As String, _
                                ByRef Lv As String) As Boolean
        '各選挙の付属情報
        Dim InfT As DataTable = Nothing
        Dim Sql As String

        Sql = "SELECT * FROM sencom"
        Sql &= " WHERE C_ID = '" & SqlEsc(CD1) & "'"
        If CD2 <> "" Then
            Sql &= " AND C_KEY = '" & SqlEsc(CD2) & "'"
        End If
        If CD3 <> "" Then
            Sql &= " AND C_SKEY = '" & SqlEsc(CD3) & "'"
        End If
        Sql &= ";"

        InfT = AppGlobal.DB.GetDataTable(Sql)


        If InfT.Rows.Count < 1 Then
            MS1 = ""
            GET_SEN_COM3 = False
        Else
            MS1 = DispString(InfT.Rows(0)("c_seki"), 1, 0)
            Lv = DispString(InfT.Rows(0)("c_wk"), 1, 0)
            If Trim(CD2) = "" Then
                CD2 = DispString(InfT.Rows(0)("c_key"), 1, 0)
            End If
            If Trim(CD3) = "" Then
                CD3 = DispString(InfT.Rows(0)("c_skey"), 1, 0)
            End If
            GET_SEN_COM3 = True
        End If

        InfT.Dispose()

    End Function

    ''' <summary>
    ''' Returns only c_data of the first matching row in MS1. CD2 and CD3 are ByRef but are not
    ''' written back here. For CD1 "02", CD3 is ignored and CD2 is always part of the filter, even
    ''' when it is empty.
    ''' </summary>
    Public Function GET_SEN_COM4(ByVal CD1 As String, _
                                ByRef CD2 As String, _
                                ByRef CD3 As String, _
                                ByRef MS1 As String) As Boolean
        '各選挙の付属情報
        Dim InfT As DataTable = Nothing
        Dim Sql As String

        If CD1 = "02" Then      '土地区
            Sql = "SELECT * FROM 投票区マスタ"
            Sql &= " WHERE c_key = '" & SqlEsc(CD2) & "'"
            Sql &= ";"
        Else
            Sql = "SELECT * FROM sencom"
            Sql &= " WHERE c_id = '" & SqlEsc(CD1) & "'"
            If CD2 <> "" Then
                Sql &= " AND c_key = '" & SqlEsc(CD2) & "'"
            End If
            If CD3 <> "" Then
                Sql &= " AND c_skey = '" & SqlEsc(CD3) & "'"
            End If
            Sql &= ";"
        End If

        InfT = AppGlobal.DB.GetDataTable(Sql)


        If InfT.Rows.Count < 1 Then
            MS1 = ""
            GET_SEN_COM4 = False
        Else
            MS1 = DispString(InfT.Rows(0)("c_data"), 1, 0)
            GET_SEN_COM4 = True
        End If

        InfT.Dispose()

    End Function

    ''' <summary>
    ''' Reads 汎用マスタ by ID, by an optional numeric CodeI and by an optional CodeS, and returns DataI,
    ''' DataS and DataD of the first row in CodeI order, which is the lowest CodeI when CD2 is
    ''' blank. Unlike the sencom look-ups, all three outputs are cleared on a miss.
    ''' </summary>
    Public Function GET_MST(ByVal CD1 As String, _
                            ByVal CD2 As String, _
                                ByVal CD3 As String, _
                                ByRef MS1 As String, _
                                ByRef MS2 As String, _
                                ByRef MS3 As String) As Boolean
        '汎用マスターより

        Dim TOSYOT As DataTable = Nothing
        Dim Sql As String

        Sql = "SELECT * FROM 汎用マスタ"
        Sql &= " WHERE [ID] = '" & SqlEsc(CD1) & "'"
        If CD2 <> "" Then
            ' CodeI is compared as a number. Val reads the leading digits, so "12a" becomes 12 and
            ' "abc" becomes 0, and CInt raises an OverflowException for values outside the Integer
            ' range.
            Sql &= " AND [CodeI] = " & CInt(Val(CD2)) & ""
        End If
        If CD3 <> "" Then
            Sql &= " AND [CodeS] = '" & SqlEsc(CD3) & "'"
        End If
        Sql &= " ORDER BY [CodeI]"

        Sql &= ";"

        'IDの選択
        TOSYOT = AppGlobal.DB.GetDataTable(Sql)


        If TOSYOT.Rows.Count < 1 Then
            MS1 = ""
            MS2 = ""
            MS3 = ""
            GET_MST = False
        Else
            MS1 = DispString(TOSYOT.Rows(0)("DataI"), 1, 0)
            MS2 = DispString(TOSYOT.Rows(0)("DataS"), 1, 0)
            MS3 = DispString(TOSYOT.Rows(0)("DataD"), 1, 0)
            GET_MST = True
        End If

        TOSYOT.Dispose()

    End Function

    ''' <summary>
    ''' Copies every 汎用マスタ row of ID CD1, in CodeI order, into the caller's arrays starting at index
    ''' 0: CodeI goes to CD2, CodeS to MS1, DataI to MS2 and DataS to MS3. It returns the number of
    ''' rows copied. The arrays are late-bound Objects and must already hold at least that many
    ''' elements; entries past the count keep their old contents, and no array is touched when the
    ''' ID has no rows.
    ''' </summary>
    Public Function GET_MST_LIST(ByVal CD1 As Object, _
                            ByRef CD2 As Object, _
                                ByRef MS1 As Object, _
                                ByRef MS2 As Object, _
                                ByRef MS3 As Object) As Short
        '汎用マスターより

        Dim TOSYOT As DataTable = Nothing
        Dim Sql As String
        Dim RetNo As Short

        Sql = "SELECT * FROM 汎用マスタ"
        Sql &= " WHERE [ID] = '" & SqlEsc(CD1) & "'"
        Sql &= " ORDER BY [CodeI] "

        Sql &= ";"

        'IDの選択
        TOSYOT = AppGlobal.DB.GetDataTable(Sql)

        ' RetNo is a Short, so more than 32767 rows would overflow it.
        RetNo = 0

        If TOSYOT.Rows.Count > 0 Then
            For i As Integer = 0 To TOSYOT.Rows.Count - 1
                CD2(RetNo) = DispString(TOSYOT.Rows(i)("CodeI"), 1, 0)
                MS1(RetNo) = DispString(TOSYOT.Rows(i)("CodeS"), 1, 0)
                MS2(RetNo) = DispString(TOSYOT.Rows(i)("DataI"), 1, 0)
                MS3(RetNo) = DispString(TOSYOT.Rows(i)("DataS"), 1, 0)
                RetNo += 1
            Next
        End If

        GET_MST_LIST = RetNo

        TOSYOT.Dispose()

    End Function


    ''' <summary>
    ''' Like GET_MST_LIST but limited to one CodeI value; CodeS, DataI and DataS go into MS1 to MS3,
    ''' and array outputs are used because several rows may share an ID and CodeI.
    ''' </summary>
    Public Function GET_MST_LIST2(ByVal CD1 As Object, _
                            ByVal CD2 As Object, _
                                ByRef MS1 As Object, _
                                ByRef MS2 As Object, _
                                ByRef MS3 As Object) As Short
        '汎用マスターより

        Dim TOSYOT As DataTable = Nothing
        Dim Sql As String
        Dim RetNo As Short

        Sql = "SELECT * FROM 汎用マスタ"
        Sql &= " WHERE [ID] = '" & SqlEsc(CD1) & "'"
        ' CD2 goes into the SQL as a bare number without quotes, so it must hold a numeric value
        ' for the statement to parse.
        Sql &= " AND [CodeI] = " & CD2
        Sql &= " ORDER BY [CodeI] "

        Sql &= ";"

        'IDの選択
        TOSYOT = AppGlobal.DB.GetDataTable(Sql)

        RetNo = 0

        If TOSYOT.Rows.Count > 0 Then
            For i As Integer = 0 To TOSYOT.Rows.Count - 1
                MS1(RetNo) = DispString(TOSYOT.Rows(i)("CodeS"), 1, 0)
                MS2(RetNo) = DispString(TOSYOT.Rows(i)("DataI"), 1, 0)
                MS3(RetNo) = DispString(TOSYOT.Rows(i)("DataS"), 1, 0)
                RetNo += 1
            Next
        End If

        GET_MST_LIST2 = RetNo

        TOSYOT.Dispose()

    End Function
    ''' <summary>
    ''' Returns c_data of the 投票区マスタ row whose c_key equals CD1, or "" when there is none, so a
    ''' missing row and an empty name look the same to the caller.
    ''' </summary>
    Public Function GET_PollsName(ByVal CD1 As String) As String
        '各選挙の付属情報
        Dim InfT As DataTable = Nothing
        Dim Sql As String

        Sql = "SELECT * FROM 投票区マスタ WHERE c_key = '" & SqlEsc(CD1) & "'"
        Sql &= ";"

        InfT = AppGlobal.DB.GetDataTable(Sql)

        If InfT.Rows.Count < 1 Then
            GET_PollsName = ""
        Else
            GET_PollsName = DispString(InfT.Rows(0)("c_data"), 1, 0)
        End If

        InfT.Dispose()

    End Function

    Public Sub TXT_SELECT(ByRef TXTCNT As TextBox)
        ' Selecting the whole text lets the next keystroke replace the old value.
        TXTCNT.SelectionStart = 0
        TXTCNT.SelectionLength = Len(TXTCNT.Text)
    End Sub
    '
    Public Sub TXT_GO_SELECT(ByRef TXTCNT As TextBox)
        ' Yellow marks the active box; TXT_BACK_SELECT removes the mark.
        TXTCNT.BackColor = Color.Yellow
    End Sub
    '
    Public Sub TXT_BACK_SELECT(ByRef TXTCNT As TextBox)
        ' &H80000005 is an OLE colour with the high bit set, which FromOle maps to system colour
        ' index 5, the window background, so the box gets the theme's normal background back
        ' rather than a fixed white.
        TXTCNT.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub
    ''' <summary>
    ''' RichTextBox versions of the three TextBox routines above, with the same behaviour.
    ''' </summary>
    Public Sub TXT_SELECT2(ByRef TXTCNT As RichTextBox)
        TXTCNT.SelectionStart = 0
        TXTCNT.SelectionLength = Len(TXTCNT.Text)
    End Sub
    '
    Public Sub TXT_GO_SELECT2(ByRef TXTCNT As RichTextBox)
        TXTCNT.BackColor = Color.Yellow
    End Sub
    '
    Public Sub TXT_BACK_SELECT2(ByRef TXTCNT As RichTextBox)
        TXTCNT.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub

    ''' <summary>
    ''' Loads the barcode layout into B_cd from every row of バーコード設計マスタ, matched on CodeI. Returns
    ''' True when the table has rows and the default False when it is empty. A failure is held in
    ''' StackErr, the DataTable is disposed, and the exception is thrown again, so the caller still
    ''' sees it.
    ''' </summary>
    Public Function GetBarInf() As Boolean
        Dim Sql As String
        Dim i As Integer
        Dim ReadT As DataTable = Nothing
        Dim StackErr As Exception = Nothing

        Try
            Sql = "SELECT * FROM バーコード設計マスタ;"

            ReadT = AppGlobal.DB.GetDataTable(Sql)

            If ReadT.Rows.Count > 0 Then
                For i = 0 To ReadT.Rows.Count - 1

                    ' Each CodeI value selects one field. A later row with the same CodeI
                    ' overwrites an earlier one, and unlisted CodeI values are ignored. Codes 0 to
                    ' 7 map in turn to tk, bo, pj, gy, sx, ex, kj and mb, so 6 is kj and 7 is mb
                    ' even though mb is declared first.
                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "0"
                            ' The width is the length of the DataS text, not its value: DataS
                            ' "0000" gives width 4. DataI supplies the slot number. Both are
                            ' stored in Bytes, so a width or slot above 255 raises an
                            ' OverflowException, which the Catch passes on.
                            B_cd.tk = Len(DispString(ReadT.Rows(i)("DataS"), 1, 0))
                            B_cd.tk_no = Val(DispString(ReadT.Rows(i)("DataI"), 1, 0))
                    End Select

                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "1"
                            B_cd.bo = Len(DispString(ReadT.Rows(i)("DataS"), 1, 0))
                            B_cd.bo_no = Val(DispString(ReadT.Rows(i)("DataI"), 1, 0))
                    End Select

                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "2"
                            B_cd.pj = Len(DispString(ReadT.Rows(i)("DataS"), 1, 0))
                            B_cd.pj_no = Val(DispString(ReadT.Rows(i)("DataI"), 1, 0))
                    End Select

                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "3"
                            B_cd.gy = Len(DispString(ReadT.Rows(i)("DataS"), 1, 0))
                            B_cd.gy_no = Val(DispString(ReadT.Rows(i)("DataI"), 1, 0))
                    End Select

                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "4"
                            B_cd.sx = Len(DispString(ReadT.Rows(i)("DataS"), 1, 0))
                            B_cd.sx_no = Val(DispString(ReadT.Rows(i)("DataI"), 1, 0))
                    End Select

                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "5"
                            B_cd.ex = Len(DispString(ReadT.Rows(i)("DataS"), 1, 0))
                            B_cd.ex_no = Val(DispString(ReadT.Rows(i)("DataI"), 1, 0))
                    End Select

                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "6"
                            B_cd.kj = Len(DispString(ReadT.Rows(i)("DataS"), 1, 0))
                            B_cd.kj_no = Val(DispString(ReadT.Rows(i)("DataI"), 1, 0))
                    End Select

                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "7"
                            B_cd.mb = Len(DispString(ReadT.Rows(i)("DataS"), 1, 0))
                            B_cd.mb_no = Val(DispString(ReadT.Rows(i)("DataI"), 1, 0))
                    End Select

                    Select Case DispString(ReadT.Rows(i)("CodeI"), 1, 0)
                        Case "255"
                            ' Code 255 only signals presence: sonota is True when that row's DataI
                            ' is not NULL, whatever the value is.
                            B_cd.sonota = Not IsDBNull(ReadT.Rows(i)("DataI"))
                    End Select

                Next
                GetBarInf = True
            Else
            End If

        Catch ex As Exception
            StackErr = ex
        End Try

        ' Disposal runs before the rethrow, so the DataTable is released on both the normal and
        ' the failing path.
        If Not ReadT Is Nothing Then
            ReadT.Dispose()
            ReadT = Nothing
        End If

        If Not StackErr Is Nothing Then
            Throw StackErr
        End If

    End Function

    ''' <summary>
    ''' Computes a modulus-10 check digit with weights 1 and 3, as in EAN-13/JAN, over the first 12
    ''' characters of BER. Example: for "123456789012" the odd positions give 1+3+5+7+9+1=26 and the
    ''' even positions give (2+4+6+8+0+2)×3=66, so the total is 92, its last digit is 2, and the
    ''' result is "8". Those 12 characters must be digits, because a non-digit fails the conversion
    ''' to Short.
    ''' </summary>
    Public Function c_degit(ByRef BER As String) As String
        'チェックデジット計算

        Dim weighting, lenBer, v, wk As Short
        Dim i As Byte

        lenBer = Len(BER)
        ' Shorter input is padded with zeros on the right, and because BER is ByRef the caller
        ' gets the padded value back: "12" becomes "120000000000". Longer input is left as it is,
        ' and only its first 12 characters count.
        If lenBer < 12 Then
            BER = Left(BER & "000000000000", 12)
        End If

        wk = 0

        For i = 1 To 12

            v = Mid(BER, i, 1)

            ' i starts at 1, so the first, third and later odd characters weigh 1 and the even
            ' ones weigh 3.
            If i Mod 2 <> 0 Then
                wk = wk + v
            Else
                wk = wk + (v * 3)
            End If

        Next i

        ' Str puts a leading space before a positive number, which Trim removes; Right then takes
        ' the last decimal digit of the sum.
        weighting = Right(Trim(Str(wk)), 1)

        wk = 10 - weighting
        ' A sum ending in 0 would give 10, so it is folded to 0 to keep the result one digit long.
        If wk = 10 Then
            wk = 0
        End If
        c_degit = Trim(Str(wk))

    End Function
    ''' <summary>
    ''' Turns a column value into display text. KATA 1 trims both ends and maps DBNull to "". KATA 2
    ''' trims only the right end and pads on the left with zeros to Leg characters: "12" with Leg 5
    ''' gives "00012", and DBNull gives "00000". KATA 3 does the same with spaces. Text already Leg
    ''' characters or longer is not cut. KATA 2 or 3 with Leg 0 or less, or any other KATA, returns
    ''' "".
    ''' </summary>
    Public Function DispString(ByVal CD As Object, _
                     Optional ByRef KATA As Byte = 1, _
                     Optional ByRef Leg As Short = 0) As String
        Dim i As Short
        Dim Buff As String

        DispString = ""

        Select Case KATA
            Case 1      '文字列 1.00
                If IsDBNull(CD) Then
                    DispString = ""
                Else
                    DispString = Trim(CType(CD, String))
                End If
            Case 2      '数字  00001
                If Leg > 0 Then
                    If IsDBNull(CD) Then
                        Buff = ""
                        For i = 1 To Leg
                            Buff = "0" & Buff
                        Next i
                        DispString = Buff
                    Else
                        ' Only trailing spaces are removed, so leading spaces count toward Leg: "
                        ' 12" with Leg 5 gives "00 12".
                        Buff = RTrim(CType(CD, String))
                        For i = 1 To Leg - Len(Buff)
                            Buff = "0" & Buff
                        Next i
                        DispString = Buff
                    End If
                End If
            Case 3      '文字列  0001
                If Leg > 0 Then
                    If IsDBNull(CD) Then
                        Buff = ""
                        For i = 1 To Leg
                            Buff = " " & Buff
                        Next i
                        DispString = Buff
                    Else
                        Buff = RTrim(CType(CD, String))
                        For i = 1 To Leg - Len(Buff)
                            Buff = " " & Buff
                        Next i
                        DispString = Buff
                    End If
                End If
        End Select

    End Function

    ''' <summary>
    ''' Returns -1 for DBNull or non-numeric input, so a stored -1 looks the same as a missing
    ''' value. CType rounds fractional numeric text to even, so "2.5" gives 2 and "3.5" gives 4, and
    ''' values outside the Integer range raise an OverflowException.
    ''' </summary>
    Public Function DispNumber(ByVal CD As Object) As Integer
        '必ず数字のものをセットする事
        If IsDBNull(CD) Then
            DispNumber = -1
        ElseIf IsNumeric(CD) Then
            DispNumber = CType(CD, Integer)
        Else
            DispNumber = -1
        End If
    End Function

    ''' <summary>
    ''' DBNull and unparsable input both give Nothing, which for Date is Date.MinValue. With Max
    ''' set, unparsable input gives Date.MaxValue instead, but DBNull still gives MinValue.
    ''' </summary>
    Public Function DispDate(ByVal CD As Object, Optional ByVal Max As Boolean = False) As Date
        '必ず数字のものをセットする事
        Dim pDate As Date
        If IsDBNull(CD) Then
            DispDate = Nothing
        Else
            If AppGlobal.Format.TryParseDate(CD, pDate) Then
                DispDate = pDate
            Else
                If Max Then
                    DispDate = Date.MaxValue
                Else
                    DispDate = Nothing
                End If

            End If
        End If
    End Function
    ''' <summary>
    ''' Same rules as DispNumber with a Long result, so the -1 sentinel and the rounding apply here
    ''' too.
    ''' </summary>
    Public Function DispLong(ByVal CD As Object) As Long
        '必ず数字のものをセットする事
        If IsDBNull(CD) Then
            DispLong = -1
        ElseIf IsNumeric(CD) Then
            DispLong = CType(CD, Long)
        Else
            DispLong = -1
        End If
    End Function


    ''' <summary>
    ''' Keeps only the ASCII digits 0 to 9, in their order, and drops every other character,
    ''' including signs, decimal points and full-width digits: "12-3a.4" gives "1234". Empty or
    ''' Nothing input gives "".
    ''' </summary>
    Public Function StringNum(ByVal CD As String) As String

        Dim i As Short
        Dim Buff As String

        If IsDBNull(CD) Then
            StringNum = ""
            Exit Function
        End If
        Buff = ""

        If CD <> "" Then
            For i = 1 To Len(CD)
                Select Case Mid(CD, i, 1)
                    Case "1"
                        Buff = Buff & "1"
                    Case "2"
                        Buff = Buff & "2"
                    Case "3"
                        Buff = Buff & "3"
                    Case "4"
                        Buff = Buff & "4"
                    Case "5"
                        Buff = Buff & "5"
                    Case "6"
                        Buff = Buff & "6"
                    Case "7"
                        Buff = Buff & "7"
                    Case "8"
                        Buff = Buff & "8"
                    Case "9"
                        Buff = Buff & "9"
                    Case "0"
                        Buff = Buff & "0"
                End Select
            Next i
        End If

        StringNum = Buff


    End Function

    ''' <summary>
    ''' Selects the first item whose VB6-compatibility ItemData equals CD. The selection is cleared
    ''' first, so when no item matches the combo is left with SelectedIndex -1; an empty combo skips
    ''' the loop.
    ''' </summary>
    Public Sub cmb_Set(ByRef Cmb As System.Windows.Forms.ComboBox, ByRef CD As Short)

        Dim i As Short

        If Cmb.Items.Count = -1 Then Exit Sub
        Cmb.SelectedIndex = -1

        For i = 0 To CShort(Cmb.Items.Count - 1)
            If CD = Microsoft.VisualBasic.Compatibility.VB6.Support.GetItemData(Cmb, i) Then
                Cmb.SelectedIndex = i
                Exit For
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Turns a message code into display text; the text is returned and no dialog is shown here.
    ''' intErrAns is reset to 0, and an empty code returns "". Codes must match exactly. Many codes
    ''' use strMsg, either as the whole text (A000, A100, B000, S000) or placed around fixed
    ''' wording.
    ''' </summary>
    Public Function gMsgBox(ByVal strMsg As String, ByVal strErrNo As String, Optional ByRef intErrAns As Short = 0) As String

        Dim intType As Short
        Dim strMsgTmp As String
        Dim strMsg1 As String

        intErrAns = 0
        gMsgBox = ""

        If Len(strErrNo) = 0 Then
            Exit Function
        End If

        Select Case Mid(strErrNo, 1, 1)
            Case "A"        '参照系   終了なし
                intType = MsgBoxStyle.Information
            Case "B"        '処理系   取り消しの YesNo問い合わせ
                intType = MsgBoxStyle.YesNo + MsgBoxStyle.Question
            Case "S"        'エラーデータ　必ず終了する
                intType = MsgBoxStyle.Critical
            Case Else       '全体   必ず終了する
                intType = MsgBoxStyle.Question
        End Select

        Select Case strErrNo

            '*******************************************************************************************
            '*******************************************************************************************
            '*******************************************************************************************
            '参照系   終了なし
            Case "A000" 'タイトルなし指定
                strMsg1 = strMsg
            Case "A001"
                strMsg1 = "バーコード読込みに失敗しました。" & vbCrLf & "数回駄目なら、手入力して下さい。"
            Case "A002"
                strMsg1 = "該当件数が多すぎます。" & vbCrLf & "検索条件を追加してください。"
            Case "A003"
                strMsg1 = "令３４の２の証明書（引続証明書）の提示が必要です。"
            Case "A004"
                strMsg1 = "投票受理できない選挙に受付処理をしました。"
            Case "A005"
                strMsg1 = "検索条件を１つ以上入力してください。"
            Case "A006"
                strMsg1 = "取消を行えない選挙に取消を行いました。"
            Case "A007"
                strMsg1 = "次行は、ありませんでした。"
            Case "A008"
                strMsg1 = "前行は、ありませんでした。"
            Case "A009"
                strMsg1 = "受付可能な選挙がありませんでした。"
            Case "A010"
                strMsg1 = "対象選挙がありませんでした。"
            Case "A011"
                strMsg1 = "同一内容は、設定できません。"
            Case "A012"
                strMsg1 = "入力時間が不正です。"
            Case "A013"
                strMsg1 = "同一地区コードは、設定できません。"
            Case "A015"
                strMsg1 = "該当データがありませんでした。"
            Case "A115"
                strMsg1 = strMsg & "の該当データがありませんでした。"
            Case "A016"
                strMsg1 = "正常に終了しました。" & strMsg
            Case "A017"
                strMsg1 = "選挙人が特定されていません。"
            Case "A018"
                strMsg1 = "執行日を選択してください。"
            Case "A118"
                strMsg1 = strMsg & "を選択してください。"
            Case "A019"
                '日付がおかしい,回数がおかしい、抑止数が妙　などに使用／具体的なエラのメッセージはstrMSGにセットする事
                strMsg1 = "入力値が正しくありません。" & vbCrLf & strMsg
            Case "A119"
                '日付がおかしい,回数がおかしい、抑止数が妙　などに使用／具体的なエラのメッセージはstrMSGにセットする事
                strMsg1 = strMsg & "の入力が正しくありません。"

            Case "A020"
                strMsg1 = "速報時間設定数は、最大１６個までです。"
            Case "A021"
                strMsg1 = "対象のファイルが見つかりません。"
            Case "A022"
                strMsg1 = "年代区切設定数は、最大２０個までです。"
            Case "A023"
                strMsg1 = "同一年代は、設定できません。"
            Case "A024"
                strMsg1 = "数字以外の文字が入力されています。"
            Case "A025"
                strMsg1 = "SERVERﾓｰﾄﾞで「ﾘｰﾀﾞｰ使用しない」は、設定できません。"
            Case "A026"
                strMsg1 = "選挙が選択されていません。"
            Case "A027"
                strMsg1 = "この方は船員です。" & vbCrLf & "外票処理が出来ます。"
            Case "A028"
                strMsg1 = "この方は船員です。" & vbCrLf & "船員区分を入力して下さい。"
            Case "A029"
                strMsg1 = "ここには作成出来ません。"
            Case "A030"
                strMsg1 = "必須項目が未入力です。"
            Case "A130"
                strMsg1 = strMsg & "が未入力です。"
            Case "A031"
                strMsg1 = "性別は１か２です。"
            Case "A032"
                strMsg1 = "【tellact***.mdb】を指定して下さい。"


                'strMsgでタイトルを呈する
            Case "A033"
                strMsg1 = strMsg & "が設定されていません。"
            Case "A034"
                strMsg1 = strMsg & "が違います。"
            Case "A035"
                strMsg1 = strMsg & "入力をお願いします。"
            Case "A036"
                strMsg1 = strMsg & "入力が終了しています。"
            Case "A037"
                strMsg1 = "正常に終了しました。" & vbCrLf & "続いて次の" & strMsg & "に入ります。"
            Case "A038"
                strMsg1 = "再度実行を試みるか、ソフトを再起動してから実行して下さい。"
            Case "A099"
                strMsg1 = strMsg & "処理を中止しました。"

            Case "A100"
                'デバック用　可変   Exit Function
                strMsg1 = strMsg

                '*******************************************************************************************
                '*******************************************************************************************
                '*******************************************************************************************
                '処理系   取り消しの YesNo問い合わせ
            Case "B000"
                'デバック用　可変
                strMsg1 = strMsg
            Case "B001"
                strMsg1 = "内容のクリアを行いますが、" & vbCrLf & "宜しいですか？"    ''クリアボタン押下時問い合わせ
            Case "B002"
                strMsg1 = "更新しますか？"
            Case "B003"
                strMsg1 = strMsg & "を初期化しますか？"      '速報設定ボタン押下時問い合わせ　「tktmst1マスター」
            Case "B004"
                strMsg1 = strMsg & "の受付処理を行います。" & vbCrLf & "よろしいですか？"
            Case "B005"
                strMsg1 = "全ての選挙に適用しますか"
            Case "B006"
                strMsg1 = "取消処理を行ってよろしいですか"
            Case "B007"
                strMsg1 = strMsg & "処理を続けて宜しいですか？"
            Case "B008"
                strMsg1 = strMsg & " 執行選挙の更新処理を行いますが、" & vbCrLf & "よろしいですか"     '執行選挙設定で件数オーバー
            Case "B009"
                strMsg1 = "切断処理を行いますが、よろしいですか？"
            Case "B010"
                strMsg1 = strMsg & "登録した内容を削除して宜しいですか？"
            Case "B011"
                strMsg1 = strMsg & "登録して宜しいですか？"
            Case "B012"
                strMsg1 = strMsg & "の準備は宜しいですか？"
            Case "B013"
                strMsg1 = strMsg & "処理を行います。" & vbCrLf & "宜しいですか？"
            Case "B014"
                strMsg1 = "選挙人属性がこの処理と一致しません。" & vbCrLf & "処理を続けますか？"
            Case "B015"
                strMsg1 = strMsg & "は処理済みですが、再度行いますか？"

                '*******************************************************************************************
                '*******************************************************************************************
                '*******************************************************************************************
                'エラーデータ　必ず終了する
            Case "S000"
                strMsg1 = strMsg
            Case "S001"
                strMsg1 = "補助者は３名以上選択できません"
            Case "S002"
                strMsg1 = "サーバーのデータベースに、接続が出来ません。"
            Case "S102"
                strMsg1 = strMsg & "に、接続が出来ません。"
            Case "S103"
                strMsg1 = strMsg & "が正常に行われませんでした！" & vbCrLf & "もう一度 お願います。"
            Case "S104"
                strMsg1 = strMsg & "が正常に行われませんでした！" & vbCrLf & "以後の処理を続行します。"

            Case "S004"
                strMsg1 = "既に投票済みです。" & vbCrLf & "強制的に反映する場合は、当日投票を取消して下さい。"
            Case "S005"
                strMsg1 = "投票できない選挙に受付処理をしました。"
            Case "S006"
                strMsg1 = "対象選挙がありませんでした。"
            Case "S007"
                strMsg1 = "取消を行えない選挙に取消を行いました。"

            Case "S008"
                strMsg1 = "検討すべき情報が有ります。" & vbCrLf & "【TellaErr.log】"
            Case "S009"
                strMsg1 = "【" & strMsg & "】が選択されておりません。"

            Case "S010"
                strMsg1 = "正しい【" & strMsg & "】が選択されておりません。" & vbCrLf & "処理を中止しました。"
            Case "S099"
                strMsg1 = strMsg & "処理を中止しました。"

                '*******************************************************************************************
                '*******************************************************************************************
                '*******************************************************************************************
                '
            Case "X001"
                strMsg1 = "システムエラーです。" & strMsg

            ' An S code not listed above is treated as a Visual Basic runtime error number, read
            ' from the second through the next-to-last character: "S0535" reads "053", which is
            ' 53, and returns ErrorToString(53). Any other unknown code returns a fixed prefix
            ' followed by the code.
            Case Else
                If Mid(strErrNo, 1, 1) = "S" Then
                    strMsg1 = ErrorToString(Val(Mid(strErrNo, 2, Len(strErrNo) - 2)))
                Else
                    strMsg1 = "未定義エラーメッセージ" & strErrNo
                End If

        End Select

        gMsgBox = strMsg1

    End Function


    ''' <summary>
    ''' Computes the check digit of the first 12 characters with the same 1/3 weighting as c_degit
    ''' and appends it to Code. Code is ByRef, so the caller's string grows by one character.
    ''' Returns False unless Code had 12 or 13 characters. With FLG set it returns True after
    ''' appending; otherwise it compares the 13th character with the computed digit.
    ''' </summary>
    Public Function BCode(ByRef FLG As Boolean, ByRef Code As String) As Boolean

        Dim wk, i, DigStr, b As Short
        Dim ChkDig As String

        BCode = False
        DigStr = Len(Code)

        ' Other lengths return False before Code is changed.
        If DigStr <> 12 And DigStr <> 13 Then Exit Function

        wk = 0

        For i = 1 To 12
            If i Mod 2 = 1 Then b = 1 Else b = 3
            wk = wk + CShort(Mid(Code, i, 1)) * b
        Next i

        ' Mod 10 and then (10 - wk) Mod 10 give the digit: a sum of 92 gives 2 and then 8, and a
        ' sum of 90 gives 0 and then 0, not 10.
        wk = wk Mod 10

        ChkDig = CStr((10 - wk) Mod 10)
        Code = Code & ChkDig

        If FLG Then
            Return True
        ElseIf Mid(Code, 13, 1) = ChkDig Then
            Return True
        End If

    End Function


    ''' <summary>
    ''' Builds a comma-separated list of quoted poll codes for an SQL IN (...) clause from the
    ''' selections in FMS, read with DigitCodeConstituency, and FMK, read with DigitCodeCounting.
    ''' Codes 01 and 02 give "'01','02'". An item whose text starts with "ALL", the first item that
    ''' Ku_Sen and Ku_Kai add, places no limit at that level. For other items the leading code
    ''' characters are used. Returns "" when both combos are empty or no poll code is found.
    ''' </summary>
    Public Function MakeTok(ByVal FMS As ControlBasisCombobox, ByVal FMK As ControlBasisCombobox) As String
        Dim TB As Constituency = New Constituency
        Dim Cds() As CodeItemString
        Dim Cds2() As CodeItemString
        Dim xCds() As String
        Dim tCd As Object
        Dim i As Short
        Dim k As Integer
        Dim lStr As String

        TB.GetData(AppGlobal.DB)
        MakeTok = ""

        ' It stops here only when both combos are empty; if only one is empty, its Text is still
        ' read below.
        If FMS.Items.Count <= 0 And FMK.Items.Count <= 0 Then
           Return ""
        End If

        If Left(FMK.Text, 3) = "ALL" Then

            If Left(FMS.Text, 3) = "ALL" Then
                Cds = TB.GetPollsArray
            Else
                ' With FMK on ALL and a specific FMS entry, the counting codes under that entry
                ' are collected first, and then the polls of all those codes are requested.
                Cds2 = TB.GetCountingArray(Left(FMS.Text, TB.DigitCodeConstituency))
                ReDim xCds(Cds2.GetUpperBound(0))
                For i = 0 To Cds2.GetUpperBound(0)
                    xCds(i) = Cds2(i).Code
                Next
                Cds = TB.GetPollsArray(xCds)
            End If
        Else
            If Left(FMS.Text, 3) = "ALL" Then
                Cds = TB.GetPollsArray(Left(FMK.Text, TB.DigitCodeCounting))
            Else
                Cds = TB.GetPollsArray(Left(FMS.Text, TB.DigitCodeConstituency), Left(FMK.Text, TB.DigitCodeCounting))
            End If
        End If


        tCd = ""

        If Cds.Length > 0 Then
            For k = 0 To Cds.GetUpperBound(0)
                ' Each code gets quotes and a trailing comma, and the last comma is cut below.
                tCd = tCd & "'" & Cds(k).Code & "',"
            Next
        End If

        If Len(tCd) > 0 Then
            tCd = Left(tCd, Len(tCd) - 1)
        End If
        MakeTok = CStr(tCd)
    End Function

    ''' <summary>
    ''' Single-combo form of MakeTok: it lists all polls when FMK shows an ALL item, otherwise the
    ''' polls of the counting code in FMK's leading characters, in the same quoted comma format. An
    ''' empty FMK returns "".
    ''' </summary>
    Public Function MakeTok(ByVal FMK As ControlBasisCombobox) As String
        Dim TB As Constituency = New Constituency
        Dim Cds() As CodeItemString
        Dim tCd As Object
        Dim i As Integer
        Dim lStr As String

        TB.GetData(AppGlobal.DB)
        MakeTok = ""

        If FMK.Items.Count > 0 Then
            If Left(FMK.Text, 3) = "ALL" Then

                Cds = TB.GetPollsArray

            Else


                Cds = TB.GetPollsArray(Left(FMK.Text, TB.DigitCodeCounting))
            End If


            tCd = ""

            If Cds.Length > 0 Then
                For i = 0 To Cds.GetUpperBound(0)
                    tCd = tCd & "'" & Cds(i).Code & "',"
                Next
            End If

            If Len(tCd) > 0 Then
                tCd = Left(tCd, Len(tCd) - 1)
            End If
            MakeTok = CStr(tCd)
        End If
    End Function

    ''' <summary>
    ''' Refills FM with an "ALL  全部" item followed by one "code   text" item for each entry from
    ''' GetConstituencyArray(pType). When wk names a specific code, only that entry follows ALL; wk
    ''' "" or "ALL" lists every entry. MakeTok later reads the code back from the front of the
    ''' selected text.
    ''' </summary>
    Public Sub Ku_Sen(ByRef FM As ControlBasisCombobox, ByRef wk As String, Optional ByVal pType As String = "")

        Dim TB As Constituency = New Constituency
        Dim Cds() As CodeItemString
        Dim strFrom, strTo As Decimal
        Dim i As Short

        TB.GetData(AppGlobal.DB)

        Cds = TB.GetConstituencyArray(pType)

        FM.Items.Clear()
        'クリアー
        FM.Items.Add("ALL  全部")

        For i = 0 To Cds.GetUpperBound(0)

            If wk <> "ALL" And wk <> "" Then
                ' wk is compared with the whole Code, so it must match exactly, padding included.
                If wk = Cds(i).Code Then
                    FM.Items.Add(Cds(i).Code & "   " & Cds(i).Text)
                End If
            Else
                FM.Items.Add(Cds(i).Code & "   " & Cds(i).Text)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same list layout for counting entries. A specific wk is passed to GetCountingArray to narrow
    ''' the list, while "" or "ALL" requests all entries.
    ''' </summary>
    Public Sub Ku_Kai(ByRef FM As ControlBasisCombobox, ByRef wk As String)

        Dim TB As Constituency = New Constituency
        Dim Cds() As CodeItemString
        Dim strFrom, strTo As Decimal
        Dim i As Short

        TB.GetData(AppGlobal.DB)

        FM.Items.Clear()
        'クリアー
        If wk <> "ALL" And wk <> "" Then
            Cds = TB.GetCountingArray(wk)
        Else
            Cds = TB.GetCountingArray()
        End If
        FM.Items.Add("ALL  全部")

        For i = 0 To Cds.GetUpperBound(0)
            FM.Items.Add(Cds(i).Code & "   " & Cds(i).Text)
        Next

    End Sub

    ''' <summary>
    ''' Timestamp text for printouts. With opt 0 it gives the current date in the configured
    ''' PrtDateFormat, then a space and the current time as hh:mm:ss. Any other opt gives the date
    ''' alone in ToJP's default format.
    ''' </summary>
    Public Function PrintTime(Optional ByVal opt As Short = 0) As String

        Dim wk As Short

        wk = Val(Left(AppGlobal.Format.ToGG(DateString, "yyyy.mm.dd"), 4)) - 1988

        If opt = 0 Then
            PrintTime = AppGlobal.Format.ToJP(Today, AppGlobal.System.PrtDateFormat)

            PrintTime = PrintTime & Microsoft.VisualBasic.Compatibility.VB6.Support.Format(Now, " hh:mm:ss")
        Else
            PrintTime = AppGlobal.Format.ToJP(Today)
        End If

    End Function

    ''' <summary>
    ''' Builds the barcode text from B_cd, so GetBarInf must have run first. strData needs at least
    ''' eight entries, read in order as tk, bo, pj, gy, sx, ex, kj and mb. A field is placed only
    ''' when its slot number is non-zero and its input is not blank, and it is zero-padded to its
    ''' width. The slots are then joined in order, with hyphens if requested.
    ''' </summary>
    Public Function MakeBarCode(ByVal strData() As String, Optional ByVal pHyFlg As Boolean = False) As String

        Dim BarCD(7) As String
        Dim ii As Integer
        Dim RetStr As String
        Dim RetCnt As Short

        For ii = 0 To BarCD.GetUpperBound(0)
            BarCD(ii) = ""
        Next ii

        RetCnt = 0
        RetStr = ""

        If B_cd.tk_no <> 0 And Trim(strData(0)) <> "" Then
            ' Val reads the leading number and Format pads it to the width, so width 3 turns "12"
            ' into "012". A longer number is not cut ("1234" stays 1234). A slot of 9 or more
            ' falls outside BarCD and raises IndexOutOfRangeException. When two fields share a
            ' slot, the later one wins.
            BarCD(B_cd.tk_no - 1) = Strings.Format(Val(strData(0)), StrDup(B_cd.tk, "0"))
            RetCnt = RetCnt + 1
        End If
        If B_cd.bo_no <> 0 And Trim(strData(1)) <> "" Then
            BarCD(B_cd.bo_no - 1) = Strings.Format(Val(strData(1)), StrDup(B_cd.bo, "0"))
            RetCnt = RetCnt + 1
        End If
        If B_cd.pj_no <> 0 And Trim(strData(2)) <> "" Then
            BarCD(B_cd.pj_no - 1) = Strings.Format(Val(strData(2)), StrDup(B_cd.pj, "0"))
            RetCnt = RetCnt + 1
        End If
        If B_cd.gy_no <> 0 And Trim(strData(3)) <> "" Then
            BarCD(B_cd.gy_no - 1) = Strings.Format(Val(strData(3)), StrDup(B_cd.gy, "0"))
            RetCnt = RetCnt + 1
        End If
        If B_cd.sx_no <> 0 And Trim(strData(4)) <> "" Then
            BarCD(B_cd.sx_no - 1) = Strings.Format(Val(strData(4)), StrDup(B_cd.sx, "0"))
            RetCnt = RetCnt + 1
        End If
        If B_cd.ex_no <> 0 And Trim(strData(5)) <> "" Then
            BarCD(B_cd.ex_no - 1) = Strings.Format(Val(strData(5)), StrDup(B_cd.ex, "0"))
            RetCnt = RetCnt + 1
        End If
        If B_cd.kj_no <> 0 And Trim(strData(6)) <> "" Then
            BarCD(B_cd.kj_no - 1) = Strings.Format(Val(strData(6)), StrDup(B_cd.kj, "0"))
            RetCnt = RetCnt + 1
        End If
        If B_cd.mb_no <> 0 And Trim(strData(7)) <> "" Then
            BarCD(B_cd.mb_no - 1) = Strings.Format(Val(strData(7)), StrDup(B_cd.mb, "0"))
            RetCnt = RetCnt + 1
        End If

        For ii = 0 To BarCD.GetUpperBound(0)
            ' With pHyFlg, slot 1 is added as it is and each later non-empty slot is prefixed with
            ' "-", so empty slots leave no double hyphens; without the flag all slots are simply
            ' joined. Example: tk with width 2 in slot 1 and bo with width 3 in slot 2, given "5"
            ' and "12", give "05012", or "05-012" with hyphens.
            If pHyFlg And ii > 0 Then
                If Trim(BarCD(ii)) <> "" Then
                    RetStr = RetStr & "-" & BarCD(ii)
                End If
            Else
                RetStr = RetStr & BarCD(ii)
            End If
        Next ii

        Return RetStr

    End Function

    ''' <summary>
    ''' Counts 選挙人台帳 rows for one 執行日 and list kind, and optionally one 投票区コード, by loading the
    ''' matching 個人番号 values and taking the row count; returns 0 when none match.
    ''' </summary>
    Public Function GET_LIST_COUNT(ByVal M_KBN As ElectionListKind, _
                                   ByVal p_sDayVal As Date, _
                                   ByVal p_Tok As String) As Integer

        Dim S_Cnt As DataTable = Nothing
        Dim Sql As String
        Dim RetVal As Integer

        RetVal = 0

        Sql = "SELECT 個人番号"
        Sql &= " FROM 選挙人台帳 "
        Sql &= " WHERE 選挙人台帳.執行日 =" & AppGlobal.DB.GetSqlDayValue(p_sDayVal) & ""
        ' Concatenating the enum writes its numeric value, so 名簿区分 is compared with that number as
        ' quoted text.
        Sql &= " AND 名簿区分 = '" & M_KBN & "'"

        If p_Tok.Trim <> "" Then
            Sql &= "AND 投票区コード = '" & SqlEsc(p_Tok.Trim) & "'"
        End If

        Sql &= ";"

        S_Cnt = AppGlobal.DB.GetDataTable(Sql)

        If S_Cnt.Rows.Count > 0 Then
            RetVal = S_Cnt.Rows.Count
        End If

        S_Cnt.Dispose()

        Return RetVal
    End Function

    ''' <summary>
    ''' Loads into pTable the voters of the given 執行日 and list kind, with poll code, sex, birth
    ''' date, address code, vote state for election SEN_ID and one 異動日&lt;code&gt; column per
    ''' movement reason code. K_TOUJITU_YUKEN_GLOBAL and K_TOUJITU_TEN_GLOBAL filter this table
    ''' afterwards, so the column names built here must match the names those filters use. Returns
    ''' True when at least one row was found.
    ''' </summary>
    Public Function GET_MOVEDATA_GLOBAL(ByVal SEN_ID As String, ByVal M_KBN As ElectionListKind, ByVal p_sDayVal As Date, ByVal p_Tok As String, ByVal p_Tok2 As String, ByRef pTable As DataTable) As Boolean
        Dim Sql As String
        Dim Ido() As String
        Dim Tsql As DataTable = Nothing
        Dim i, ii As Integer
        GET_MOVEDATA_GLOBAL = False

        ' The reason codes are the CodeI values under ID CHR00 plus the list kind's own ID, and
        ' DISTINCT drops a code found under both. A list kind not handled below uses CHR00 alone.
        Sql = "SELECT DISTINCT CodeI FROM 汎用マスタ WHERE ID ='CHR00'"
        Select Case M_KBN
            Case ElectionListKind.通常
                Sql &= " OR ID ='CHR01';"
            Case ElectionListKind.農業委員会
                Sql &= " OR ID ='CHR11';"
            Case ElectionListKind.海区
                Sql &= " OR ID ='CHR21';"
            Case ElectionListKind.財産区
                Sql &= " OR ID ='CHR31';"
            Case ElectionListKind.土地改良区
                Sql &= " OR ID ='CHR41';"
            Case ElectionListKind.国民投票
                Sql &= " OR ID ='CHR91';"
        End Select
        Tsql = AppGlobal.DB.GetDataTable(Sql)

        ' An empty result gives ReDim Ido(-1), an empty array, so the loops below add no movement
        ' columns.
        ReDim Ido(Tsql.Rows.Count - 1)
        For i = 0 To Ido.GetUpperBound(0)
            Ido(i) = DispString(Tsql.Rows(i)("CodeI"), 1, 0)
        Next
        Tsql.Dispose()

        If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
            Sql = "SELECT DISTINCT 選挙人台帳.投票区コード, 選挙人台帳.個人番号, 選挙人台帳.性別, 選挙人台帳.生年月日"
            Sql &= ", 投票情報.投票状態, 投票情報.取消日時, 住所コード"

            For i = 0 To Ido.GetUpperBound(0)
                ' Each code gets its own alias, so reason 34 yields the column 異動日34 that the
                ' counting filters test.
                Sql &= ", Ido" & Ido(i) & ".異動日 AS 異動日" & Ido(i)
            Next

            Sql &= " FROM 選挙人台帳 "

            For ii = 0 To Ido.GetUpperBound(0)
                Sql &= " LEFT JOIN 選挙人異動情報" & " Ido" & Ido(ii) & " "
                Sql &= " ON 選挙人台帳.個人番号 = Ido" & Ido(ii) & ".個人番号 "
                Sql &= " AND 選挙人台帳.名簿区分 = Ido" & Ido(ii) & ".名簿区分 "
                Sql &= " AND 選挙人台帳.執行日 = Ido" & Ido(ii) & ".執行日 "
                ' In the SQL Server form only movements dated before the election day are joined,
                ' so a non-NULL 異動日 later means the movement is already in effect. The day is
                ' written by ToGG in yyyyMMdd form.
                Sql &= " AND Ido" & Ido(ii) & ".異動日 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")
                Sql &= " AND Ido" & Ido(ii) & ".異動事由コード = " & Ido(ii)
            Next

            Sql &= " LEFT JOIN 投票情報 "
            Sql &= " ON 選挙人台帳.個人番号 = 投票情報.個人番号 "
            Sql &= " AND 選挙人台帳.名簿区分 = 投票情報.名簿区分 "
            Sql &= " AND 選挙人台帳.執行日 = 投票情報.執行日 "
            Sql &= " AND 投票情報.選挙ID = " & SEN_ID
            ' Only non-cancelled vote records of SEN_ID are joined, so 投票状態 is NULL for voters
            ' without such a record.
            Sql &= " AND 投票情報.取消日時 IS NULL"
            Sql &= " WHERE 選挙人台帳.執行日 =" & AppGlobal.DB.GetSqlDayValue(p_sDayVal) & ""
        Else
            ' The other form joins per-code tables named 異動<code> and a vote table named
            ' 投票情報<SEN_ID>, with no date limit. For this form the counting filters add "IS NULL OR
            ' date >= day" conditions, and 選挙ID is selected so that they can keep this election's
            ' rows and rows with no vote.
            Sql = "SELECT DISTINCT 選挙人台帳.投票区コード, 選挙人台帳.個人番号, 選挙人台帳.性別, 選挙人台帳.生年月日"
            Sql &= ", 住所コード"

            Sql &= ", 投票情報" & SEN_ID & ".投票状態, 投票情報" & SEN_ID & ".取消日時, 投票情報" & SEN_ID & ".選挙ID"

            For i = 0 To Ido.GetUpperBound(0)
                Sql &= ", 異動" & Ido(i) & ".異動日" & Ido(i)
            Next

            ' Joins are nested in parentheses. "選挙人台帳 " is six characters long and is padded to
            ' the code count plus 5, which together with the "(" before it gives one opening
            ' parenthesis per reason code, each closed by its join. Three codes give "FROM
            ' (((選挙人台帳 " followed by three joins ending in ")".
            Sql &= " FROM (" & "選挙人台帳 ".PadLeft((Ido.GetUpperBound(0) + 6), "(")

            For ii = 0 To Ido.GetUpperBound(0)
                Sql &= " LEFT JOIN 異動" & Ido(ii) & " "
                Sql &= " ON 選挙人台帳.個人番号 = 異動" & Ido(ii) & ".個人番号 "
                Sql &= " AND 選挙人台帳.名簿区分 = 異動" & Ido(ii) & ".名簿区分 "
                Sql &= " AND 選挙人台帳.執行日 = 異動" & Ido(ii) & ".執行日)"
            Next

            Sql &= " LEFT JOIN 投票情報" & SEN_ID

            Sql &= " ON 選挙人台帳.個人番号 = 投票情報" & SEN_ID & ".個人番号 "
            Sql &= " AND 選挙人台帳.名簿区分 = 投票情報" & SEN_ID & ".名簿区分 "
            Sql &= " AND 選挙人台帳.執行日 = 投票情報" & SEN_ID & ".執行日 "
            Sql &= " WHERE 選挙人台帳.執行日 =" & AppGlobal.DB.GetSqlDayValue(p_sDayVal)
        End If

        Sql &= " AND 選挙人台帳.名簿区分 = '" & M_KBN & "'"

        ' With p_Tok2 set, the poll code must lie between p_Tok and p_Tok2 inclusive, in text
        ' order; otherwise p_Tok, when given, must match exactly.
        If p_Tok2.Trim <> "" Then
            Sql &= "AND (投票区コード >= '" & SqlEsc(p_Tok.Trim) & "' "
            Sql &= "AND 投票区コード <= '" & SqlEsc(p_Tok2.Trim) & "' )"
        Else
            If p_Tok.Trim <> "" Then
                Sql &= "AND (投票区コード = '" & SqlEsc(p_Tok.Trim) & "')"
            End If
        End If
        Sql &= ";"
        pTable = AppGlobal.DB.GetDataTable(Sql)
        If pTable.Rows.Count <> 0 Then
            GET_MOVEDATA_GLOBAL = True
        End If
    End Function

    ''' <summary>
    ''' Counts rows of a pTable built by GET_MOVEDATA_GLOBAL using DataTable.Select filter
    ''' expressions, so no database is queried. FL picks the rule set over the 異動日&lt;code&gt;
    ''' columns, and SEN_KBN and M_KBN vary it. MODE 1 or 2 adds a sex filter. TOHYO_KU limits the
    ''' rows by poll code or, with pAdd, by the leading PlaceAddCodeTown characters of 住所コード. With
    ''' FL "2" a second pass adds voters with 投票状態 '6' that carry a movement the first pass
    ''' excludes.
    ''' </summary>
    Public Function K_TOUJITU_YUKEN_GLOBAL(ByRef SEN_KBN As ElectionWorkKind, ByRef TOHYO_KU As String, ByRef MODE As Short, ByRef FL As String, ByRef SEN_NO As String, ByVal M_KBN As ElectionListKind, ByVal p_sDayVal As Date, ByVal pTable As DataTable, Optional ByVal pAdd As Boolean = False) As Integer
        Dim Sql As String
        Dim D_Rec2() As DataRow
        Dim pCnt As Integer
        Sql = ""
        pCnt = 0

        ' Each rule set has two forms. The SQL Server table holds only movements dated before the
        ' election day, so a non-NULL date is enough to exclude a row. The other table holds every
        ' movement, so "IS NULL OR date >= day" treats one on or after the day as not yet in
        ' effect.
        Select Case FL
            ' FL "A" adds no condition. An FL or SEN_KBN not handled below also leaves Sql empty,
            ' so every row counts before the sex, election and area filters are applied.
            Case "A"
                Sql = ""
            Case "H"
                If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                    Sql = "(異動日34 IS NULL)"
                Else
                    ' FL "H" keeps rows without a 34 movement; the non-SQL-Server form also keeps
                    ' rows whose 34 movement is dated on or after the day.
                    Sql = "(異動日34 IS NULL OR 異動日34 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                End If
            ' FL "0" excludes rows with a 41, 42, 43 or 31 movement, and with a 33 movement except
            ' for 国民投票 lists. FL "1" applies the same set plus the 34 test.
            Case "0"
                If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                    Sql = "(異動日41 IS NULL"
                    Sql &= " AND 異動日42 IS NULL"
                    Sql &= " AND 異動日43 IS NULL"
                    Sql &= " AND 異動日31 IS NULL"
                    If M_KBN <> ElectionListKind.国民投票 Then
                        Sql &= " AND 異動日33 IS NULL"
                    End If
                    Sql &= ")"
                Else
                    Sql = "(異動日41 IS NULL"
                    Sql &= " AND (異動日42 IS NULL OR 異動日42 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                    Sql &= " AND (異動日43 IS NULL OR 異動日43 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                    Sql &= " AND (異動日31 IS NULL OR 異動日31 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                    If M_KBN <> ElectionListKind.国民投票 Then
                        Sql &= " AND (異動日33 IS NULL OR 異動日33 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                    End If
                    Sql &= ")"
                End If
            Case "1"
                If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                    Sql = "(異動日34 IS NULL"
                    Sql &= " AND 異動日41 IS NULL"
                    Sql &= " AND 異動日42 IS NULL"
                    Sql &= " AND 異動日43 IS NULL"
                    Sql &= " AND 異動日31 IS NULL"
                    If M_KBN <> ElectionListKind.国民投票 Then
                        Sql &= " AND 異動日33 IS NULL"
                    End If
                    Sql &= ")"
                Else
                    Sql = "((異動日34 IS NULL OR 異動日34 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"

                    Sql &= " AND 異動日41 IS NULL"
                    Sql &= " AND (異動日42 IS NULL OR 異動日42 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                    Sql &= " AND (異動日43 IS NULL OR 異動日43 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                    Sql &= " AND (異動日31 IS NULL OR 異動日31 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                    If M_KBN <> ElectionListKind.国民投票 Then
                        Sql &= " AND (異動日33 IS NULL OR 異動日33 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                    End If
                    Sql &= ")"
                End If
            Case "2"
                Select Case SEN_KBN
                    Case ElectionWorkKind.国政
                        If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                            Sql = "((異動日21 IS NULL"
                            ' With ErasedCanVote off, a 51 movement excludes the row unless a 52
                            ' movement dated the same day or later follows it. When the option is
                            ' on, only the 国政 branches skip this test; the 県政/市政 branches always
                            ' apply it.
                            If AppGlobal.System.ErasedCanVote = False Then
                                '注：消除者 除かないように
                                Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND 異動日52 IS NOT NULL AND 異動日52 >= 異動日51)) "
                            End If

                            ' With TransAddVoter off, a 32 movement also excludes the row.
                            If AppGlobal.System.TransAddVoter = False Then
                                Sql &= " AND 異動日32 IS NULL"
                            End If

                            Sql &= " AND 異動日41 IS NULL"
                            Sql &= " AND 異動日42 IS NULL"
                            Sql &= " AND 異動日43 IS NULL"
                            Sql &= " AND 異動日31 IS NULL"
                            If M_KBN <> ElectionListKind.国民投票 Then
                                Sql &= " AND 異動日33 IS NULL"
                            End If
                            Sql &= ")"

                            ' An 11 movement excludes the row unless a 14 movement dated the same
                            ' day or later exists.
                            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL AND 異動日11 <= 異動日14))"
                        Else
                            Sql = "(((異動日21 IS NULL OR 異動日21 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"

                            If AppGlobal.System.ErasedCanVote = False Then
                                '注：消除者 除かないように
                                Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND (異動日51 >= " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")
                                '注：26/11/26　対応
                                Sql &= "  OR (異動日52 IS NOT NULL AND 異動日52 >= 異動日51))))"
                            End If

                            If AppGlobal.System.TransAddVoter = False Then
                                Sql &= " AND (異動日32 IS NULL OR 異動日32 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If

                            Sql &= " AND 異動日41 IS NULL"
                            Sql &= " AND (異動日42 IS NULL OR 異動日42 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日43 IS NULL OR 異動日43 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日31 IS NULL OR 異動日31 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            If M_KBN <> ElectionListKind.国民投票 Then
                                Sql &= " AND (異動日33 IS NULL OR 異動日33 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If
                            Sql &= ")"
                            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL AND 異動日11 <= 異動日14)" _
                                & " OR 異動日11 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                        End If
                        Sql &= ")"
                    Case ElectionWorkKind.県政, ElectionWorkKind.市政
                        If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                            Sql = "(((異動日21 IS NULL"
                            Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND 異動日52 IS NOT NULL AND 異動日52 >= 異動日51)) "

                            If AppGlobal.System.TransAddVoter = False Then
                                Sql &= " AND 異動日32 IS NULL"
                            End If

                            Sql &= " AND 異動日41 IS NULL"
                            Sql &= " AND 異動日42 IS NULL"
                            Sql &= " AND 異動日43 IS NULL"
                            Sql &= " AND 異動日31 IS NULL"
                            If M_KBN <> ElectionListKind.国民投票 Then
                                Sql &= " AND 異動日33 IS NULL"
                            End If
                            Sql &= ")"
                            Sql &= " AND (異動日12 IS NULL OR (異動日12 IS NOT NULL AND 異動日14 IS NOT NULL AND 異動日12 <= 異動日14))"
                            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL AND 異動日11 <= 異動日14))"
                            ' The 13 test applies to 市政 always, and to 県政 unless TransPrefAddVoter
                            ' is ALWAYS_ADD.
                            If SEN_KBN = ElectionWorkKind.市政 Or (SEN_KBN = ElectionWorkKind.県政 And AppGlobal.System.TransPrefAddVoter <> TransPrefAddVoterKind.ALWAYS_ADD) Then
                                Sql &= " AND (異動日13 IS NULL OR (異動日13 IS NOT NULL AND 異動日14 IS NOT NULL AND 異動日13 <= 異動日14))"
                            End If
                            Sql &= ")"
                        Else
                            Sql = "((((異動日21 IS NULL OR 異動日21 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND (異動日51 >= " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")
                            '注：26/11/26　対応
                            Sql &= "  OR (異動日52 IS NOT NULL AND 異動日52 >= 異動日51))))"
                            If AppGlobal.System.TransAddVoter = False Then
                                Sql &= " AND (異動日32 IS NULL OR 異動日32 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If

                            Sql &= " AND 異動日41 IS NULL"
                            Sql &= " AND (異動日42 IS NULL OR 異動日42 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日43 IS NULL OR 異動日43 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日31 IS NULL OR 異動日31 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            If M_KBN <> ElectionListKind.国民投票 Then
                                Sql &= " AND (異動日33 IS NULL OR 異動日33 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If
                            Sql &= ")"
                            Sql &= " AND (異動日12 IS NULL OR (異動日12 IS NOT NULL AND 異動日14 IS NOT NULL AND 異動日12 <= 異動日14)" _
                                & " OR 異動日12 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"

                            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL AND 異動日11 <= 異動日14)" _
                                & " OR 異動日11 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            If SEN_KBN = ElectionWorkKind.市政 Or (SEN_KBN = ElectionWorkKind.県政 And AppGlobal.System.TransPrefAddVoter <> TransPrefAddVoterKind.ALWAYS_ADD) Then
                                Sql &= " AND (異動日13 IS NULL OR (異動日13 IS NOT NULL AND 異動日14 IS NOT NULL AND 異動日13 <= 異動日14)" _
                                    & " OR 異動日13 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"

                            End If
                            Sql &= ")"
                        End If
                        Sql &= ")"
                End Select
            ' FL "3" keeps rows that pass the eligibility tests and whose 34 movement falls
            ' exactly on the election day. Here an 11, 12 or 13 movement only needs some 14
            ' movement to exist, whatever its date.
            Case "3"
                Select Case SEN_KBN
                    Case ElectionWorkKind.国政
                        If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                            Sql = "((異動日21 IS NULL"

                            If AppGlobal.System.ErasedCanVote = False Then
                                '注：26/11/26　対応
                                Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND (異動日51 >= " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")
                                Sql &= " OR (異動日52 IS NOT NULL AND 異動日52 >= 異動日51))))"
                            End If

                            If AppGlobal.System.TransAddVoter = False Then
                                Sql &= " AND 異動日32 IS NULL"
                            End If

                            Sql &= " AND 異動日41 IS NULL"
                            Sql &= " AND 異動日42 IS NULL"
                            Sql &= " AND 異動日43 IS NULL"
                            Sql &= " AND 異動日31 IS NULL"
                            If M_KBN <> ElectionListKind.国民投票 Then
                                Sql &= " AND 異動日33 IS NULL"
                            End If
                            Sql &= ")"
                            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL))"
                            Sql &= " AND (異動日34 IS NOT NULL AND 異動日34 =" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                        Else
                            Sql = "(((異動日21 IS NULL OR 異動日21 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            If AppGlobal.System.ErasedCanVote = False Then
                                '注：26/11/26　対応
                                Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND (異動日51 >= " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")
                                Sql &= " OR (異動日52 IS NOT NULL AND 異動日52 >= 異動日51))))"
                            End If
                            If AppGlobal.System.TransAddVoter = False Then
                                Sql &= " AND (異動日32 IS NULL OR 異動日32 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If

                            Sql &= " AND 異動日41 IS NULL"
                            Sql &= " AND (異動日42 IS NULL OR 異動日42 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日43 IS NULL OR 異動日43 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日31 IS NULL OR 異動日31 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            If M_KBN <> ElectionListKind.国民投票 Then
                                Sql &= " AND (異動日33 IS NULL OR 異動日33 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If
                            Sql &= ")"
                            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL) OR 異動日11 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日34 IS NOT NULL AND 異動日34 =" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                        End If
                        ' AND binds tighter than OR, so the filter reads (eligible AND 34 on the
                        ' day) OR (投票状態 '6' and not cancelled), inside the outer parenthesis
                        ' opened at the start of this case.
                        Sql &= " OR (投票状態 = '6' AND 取消日時 IS NULL))"
                    Case ElectionWorkKind.県政, ElectionWorkKind.市政
                        If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                            Sql = "(((異動日21 IS NULL"
                            Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND 異動日52 IS NOT NULL AND 異動日52 >= 異動日51)) "

                            If AppGlobal.System.TransAddVoter = False Then
                                Sql &= " AND 異動日32 IS NULL"
                            End If

                            Sql &= " AND 異動日41 IS NULL"
                            Sql &= " AND 異動日42 IS NULL"
                            Sql &= " AND 異動日43 IS NULL"
                            Sql &= " AND 異動日31 IS NULL"
                            If M_KBN <> ElectionListKind.国民投票 Then
                                Sql &= " AND 異動日33 IS NULL"
                            End If
                            Sql &= ")"
                            Sql &= " AND (異動日12 IS NULL OR (異動日12 IS NOT NULL AND 異動日14 IS NOT NULL))"
                            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL))"
                            If SEN_KBN = ElectionWorkKind.市政 Or (SEN_KBN = ElectionWorkKind.県政 And AppGlobal.System.TransPrefAddVoter <> TransPrefAddVoterKind.ALWAYS_ADD) Then
                                Sql &= " AND (異動日13 IS NULL OR (異動日13 IS NOT NULL AND 異動日14 IS NOT NULL))"
                            End If

                            Sql &= " AND (異動日34 IS NOT NULL AND 異動日34 =" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= ")"
                        Else
                            Sql = "((((異動日21 IS NULL OR 異動日21 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND (異動日51 >= " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")
                            '注：26/11/26　対応
                            Sql &= " OR (異動日52 IS NOT NULL AND 異動日52 >= 異動日51))))"
                            If AppGlobal.System.TransAddVoter = False Then
                                Sql &= " AND (異動日32 IS NULL OR 異動日32 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If

                            Sql &= " AND 異動日41 IS NULL"
                            Sql &= " AND (異動日42 IS NULL OR 異動日42 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日43 IS NULL OR 異動日43 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日31 IS NULL OR 異動日31 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            If M_KBN <> ElectionListKind.国民投票 Then
                                Sql &= " AND (異動日33 IS NULL OR 異動日33 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If
                            Sql &= ")"
                            Sql &= " AND (異動日12 IS NULL OR (異動日12 IS NOT NULL AND 異動日14 IS NOT NULL) OR 異動日12 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL) OR 異動日11 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            If SEN_KBN = ElectionWorkKind.市政 Or (SEN_KBN = ElectionWorkKind.県政 And AppGlobal.System.TransPrefAddVoter <> TransPrefAddVoterKind.ALWAYS_ADD) Then
                                Sql &= " AND (異動日13 IS NULL OR (異動日13 IS NOT NULL AND 異動日14 IS NOT NULL) OR 異動日13 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            End If

                            Sql &= " AND (異動日34 IS NOT NULL AND 異動日34 =" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                            Sql &= ")"
                        End If
                        Sql &= " OR (投票状態 = '6' AND 取消日時 IS NULL))"
                End Select

        End Select

        ' The " AND" is needed only when a condition comes before the sex filter; with FL "A" the
        ' filter stands alone as " 性別 = 1".
        If (MODE = 1 Or MODE = 2) AndAlso Sql <> "" Then
            Sql &= " AND"
        End If

        Select Case MODE
            Case 1
                Sql &= " 性別 = 1"
            Case 2
                Sql &= " 性別 = 2"
            Case 3
        End Select

        ' An empty filter becomes the always-true "1 = 1", so the AND clauses that follow have a
        ' left side.
        If Sql = "" Then Sql = "1 = 1"
        If AppGlobal.DB.Kind <> DatabaseKind.SqlServer Then
            ' Rows are limited to vote rows of SEN_NO or to voters without a vote row, whose
            ' joined 選挙ID is NULL.
            Sql &= " AND (選挙ID = " & SEN_NO & " OR 選挙ID IS NULL)"
        End If

        If pAdd Then
            If Trim(TOHYO_KU) <> "" Then
                ' SUBSTRING in a DataTable filter counts from 1, so with PlaceAddCodeTown 5 the
                ' first five characters of 住所コード must equal TOHYO_KU.
                Sql &= " AND SUBSTRING(住所コード, 1, " & AppGlobal.System.PlaceAddCodeTown & ") = '" & SqlEsc(TOHYO_KU) & "'"
            End If
        Else
            If Trim(TOHYO_KU) <> "" Then
                Sql &= " AND 投票区コード = '" & SqlEsc(TOHYO_KU) & "'"
            End If
        End If

        D_Rec2 = pTable.Select(Sql)
        If D_Rec2 IsNot Nothing Then
            ' Select returns an empty array, not Nothing, when no row matches, so upper bound + 1
            ' gives 0 in that case.
            pCnt = D_Rec2.GetUpperBound(0) + 1
        End If

        '注：5/27 データ制御

        If FL = "2" Then
            ' This second pass counts rows in 投票状態 '6' that carry at least one movement the first
            ' pass treats as excluding, so such voters are still counted.
            Sql = "投票状態 = '6'"
            If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
                Sql &= " AND (異動日41 IS NOT NULL"
                Sql &= " OR 異動日42 IS NOT NULL"
                Sql &= " OR 異動日43 IS NOT NULL"
                Sql &= " OR 異動日31 IS NOT NULL"
                If M_KBN <> ElectionListKind.国民投票 Then
                    Sql &= " OR 異動日33 IS NOT NULL"
                End If
                If AppGlobal.System.ErasedCanVote = False Then
                    Sql &= " OR (異動日51 IS NOT NULL AND (異動日52 IS NULL OR (異動日52 IS NOT NULL AND 異動日52 < 異動日51)))"
                End If
                Sql &= " OR 異動日21 IS NOT NULL"

                If AppGlobal.System.TransAddVoter = False Then
                    Sql &= " OR 異動日32 IS NOT NULL"
                End If

                If SEN_KBN <> ElectionWorkKind.国政 Then
                    Sql &= " OR (異動日12 IS NOT NULL AND (異動日14 IS NULL OR 異動日14 < 異動日12))"
                    Sql &= " OR (異動日11 IS NOT NULL AND (異動日14 IS NULL OR 異動日14 < 異動日11))"

                    ' Unlike the first pass, the 13 test here applies to 県政 only when
                    ' TransPrefAddVoter is also not NONE.
                    If SEN_KBN = ElectionWorkKind.市政 Or (SEN_KBN = ElectionWorkKind.県政 And AppGlobal.System.TransPrefAddVoter <> TransPrefAddVoterKind.ALWAYS_ADD And
                                                                                    AppGlobal.System.TransPrefAddVoter <> TransPrefAddVoterKind.NONE) Then

                        Sql &= " OR (異動日13 IS NOT NULL AND (異動日14 IS NULL OR 異動日14 < 異動日13))"
                    End If
                Else
                    Sql &= " OR (異動日11 IS NOT NULL AND (異動日14 IS NULL OR 異動日14 < 異動日11))"
                End If
            Else
                Sql &= " AND (異動日41 IS NOT NULL"
                Sql &= " OR (異動日42 IS NOT NULL AND 異動日42 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                Sql &= " OR (異動日43 IS NOT NULL AND 異動日43 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                Sql &= " OR (異動日31 IS NOT NULL AND 異動日31 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                If M_KBN <> ElectionListKind.国民投票 Then
                    Sql &= " OR (異動日33 IS NOT NULL AND 異動日33 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                End If
                If AppGlobal.System.ErasedCanVote = False Then
                    Sql = Sql & " OR ((異動日52 IS NULL OR (異動日52 IS NOT NULL AND 異動日52 < 異動日51))"
                    Sql = Sql & " AND (異動日51 IS NOT NULL AND 異動日51 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & "))"
                End If
                Sql = Sql & " OR (異動日21 IS NOT NULL AND 異動日21 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"

                If AppGlobal.System.TransAddVoter = False Then
                    Sql = Sql & " OR (異動日32 IS NOT NULL AND 異動日32 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
                End If

                If SEN_KBN <> ElectionWorkKind.国政 Then
                    Sql = Sql & " OR ((異動日12 IS NOT NULL AND 異動日12 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")" _
                        & " AND (異動日14 IS NULL OR 異動日14 < 異動日12))"

                    Sql = Sql & " OR ((異動日11 IS NOT NULL AND 異動日11 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")" _
                        & " AND (異動日14 IS NULL OR 異動日14 < 異動日11))"

                    If SEN_KBN = ElectionWorkKind.市政 Or (SEN_KBN = ElectionWorkKind.県政 And AppGlobal.System.TransPrefAddVoter <> TransPrefAddVoterKind.ALWAYS_ADD And
                                                           AppGlobal.System.TransPrefAddVoter <> TransPrefAddVoterKind.NONE) Then
                        Sql = Sql & " OR ((異動日13 IS NOT NULL AND 異動日13 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")" _
                            & " AND (異動日14 IS NULL OR 異動日14 < 異動日13))"
                    End If
                Else
                    Sql = Sql & " OR ((異動日11 IS NOT NULL AND 異動日11 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")" _
                        & " AND (異動日14 IS NULL OR 異動日14 < 異動日11))"
                End If
            End If

            Sql &= ")"

            If (MODE = 1 Or MODE = 2) AndAlso Sql <> "" Then
                Sql &= " AND"
            End If

            Select Case MODE
                Case 1
                    Sql &= " 性別 = 1"
                Case 2
                    Sql &= " 性別 = 2"
                Case 3
            End Select

            If AppGlobal.DB.Kind <> DatabaseKind.SqlServer Then
                Sql = Sql & " AND (選挙ID = " & SEN_NO & " OR 選挙ID IS NULL)"
            End If

            If pAdd Then
                If Trim(TOHYO_KU) <> "" Then
                    Sql &= " AND SUBSTRING(住所コード, 1, " & AppGlobal.System.PlaceAddCodeTown & ") = '" & SqlEsc(TOHYO_KU) & "'"
                End If
            Else
                If Trim(TOHYO_KU) <> "" Then
                    Sql &= " AND 投票区コード = '" & SqlEsc(TOHYO_KU) & "'"
                End If
            End If

            D_Rec2 = pTable.Select(Sql)
            If D_Rec2 IsNot Nothing Then
                ' Example: 120 rows in the first pass and 3 here return 123.
                pCnt = pCnt + D_Rec2.GetUpperBound(0) + 1
            End If
        End If

        K_TOUJITU_YUKEN_GLOBAL = pCnt

    End Function

    ''' <summary>
    ''' Counts pTable rows that pass the 21, 51/52, 32, 41, 42, 43, 31, 33, 11 and 12 tests used by
    ''' FL "3" for 県政/市政, have a 13 movement without a following 14 movement, and have 投票状態 '2', or
    ''' '2' or '7' when pToujitu is True. MODE, SEN_NO, TOHYO_KU and pAdd filter the rows as in
    ''' K_TOUJITU_YUKEN_GLOBAL.
    ''' </summary>
    Public Function K_TOUJITU_TEN_GLOBAL(ByRef SEN_KBN As String, ByRef TOHYO_KU As String, ByRef MODE As String, ByVal SEN_NO As String, ByVal M_KBN As ElectionListKind, ByVal p_sDayVal As Date, ByVal pTable As DataTable, Optional ByVal pAdd As Boolean = False, Optional ByVal pToujitu As Boolean = True) As Integer
        Dim Sql As String
        Dim D_Rec2() As DataRow
        Dim pCnt As Integer
        Sql = ""
        pCnt = 0

        If AppGlobal.DB.Kind = DatabaseKind.SqlServer Then
            Sql = "((異動日21 IS NULL"

            Sql &= " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND 異動日52 IS NOT NULL AND 異動日52 >= 異動日51)) "

            If AppGlobal.System.TransAddVoter = False Then
                Sql &= " AND 異動日32 IS NULL"
            End If

            Sql &= " AND 異動日41 IS NULL"
            Sql &= " AND 異動日42 IS NULL"
            Sql &= " AND 異動日43 IS NULL"
            Sql &= " AND 異動日31 IS NULL"
            If M_KBN <> ElectionListKind.国民投票 Then
                Sql &= " AND 異動日33 IS NULL"
            End If
            Sql &= ")"
            Sql &= " AND (異動日12 IS NULL OR (異動日12 IS NOT NULL AND 異動日14 IS NOT NULL))"
            Sql &= " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL))"
            ' The SQL Server form requires a 13 movement with no 14 movement; the other form also
            ' accepts a 13 movement dated on or after the election day.
            Sql &= " AND (異動日13 IS NOT NULL AND 異動日14 IS NULL)"
            If pToujitu = False Then
                '注：7/23 速報 取消は抑止対象外にしない
                Sql &= " AND 投票状態 IN ('2'))"
            Else
                Sql &= " AND 投票状態 IN ('2','7'))"
            End If
        Else
            Sql = "(((異動日21 IS NULL OR 異動日21 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"

            Sql = Sql & " AND (異動日51 IS NULL OR (異動日51 IS NOT NULL AND (異動日51 >= " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")
            '注：26/11/26　対応
            Sql = Sql & " OR (異動日52 IS NOT NULL AND 異動日52 >= 異動日51))))"

            If AppGlobal.System.TransAddVoter = False Then
                Sql = Sql & " AND (異動日32 IS NULL OR 異動日32 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
            End If

            Sql = Sql & " AND 異動日41 IS NULL"
            Sql = Sql & " AND (異動日42 IS NULL OR 異動日42 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
            Sql = Sql & " AND (異動日43 IS NULL OR 異動日43 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
            Sql = Sql & " AND (異動日31 IS NULL OR 異動日31 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
            If M_KBN <> ElectionListKind.国民投票 Then
                Sql = Sql & " AND (異動日33 IS NULL OR 異動日33 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
            End If
            Sql = Sql & ")"
            Sql = Sql & " AND (異動日12 IS NULL OR (異動日12 IS NOT NULL AND 異動日14 IS NOT NULL) OR 異動日12 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
            Sql = Sql & " AND (異動日11 IS NULL OR (異動日11 IS NOT NULL AND 異動日14 IS NOT NULL) OR 異動日11 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"
            Sql = Sql & " AND ((異動日13 IS NOT NULL AND 異動日14 IS NULL) OR 異動日13 >=" & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & ")"

            ' The non-SQL-Server form also requires 取消日時 to be NULL, because its vote table was
            ' joined without dropping cancelled records.
            If pToujitu = False Then
                '注：7/23 速報 取消は抑止対象外にしない
                Sql = Sql & " AND (投票状態 IN ('2') AND 取消日時 IS NULL))"
            Else
                Sql = Sql & " AND (投票状態 IN ('2','7') AND 取消日時 IS NULL))"
            End If
        End If

        ' MODE is a String here and is compared with the numbers 1 and 2 after conversion. Sql is
        ' never empty at this point, so " AND" is always written before the sex test.
        Select Case MODE
            Case 1
                Sql &= " AND 性別 = 1"
            Case 2
                Sql &= " AND 性別 = 2"
            Case 3
        End Select

        If AppGlobal.DB.Kind <> DatabaseKind.SqlServer Then
            Sql = Sql & " AND (選挙ID = " & SEN_NO & " OR 選挙ID IS NULL)"
        End If

        If pAdd Then
            If Trim(TOHYO_KU) <> "" Then
                Sql &= " AND SUBSTRING(住所コード, 1, " & AppGlobal.System.PlaceAddCodeTown & ") = '" & SqlEsc(TOHYO_KU) & "'"
            End If
        Else
            If Trim(TOHYO_KU) <> "" Then
                Sql &= " AND 投票区コード = '" & SqlEsc(Trim(TOHYO_KU)) & "'"
            End If
        End If

        D_Rec2 = pTable.Select(Sql)

        If D_Rec2 IsNot Nothing Then
            pCnt = D_Rec2.GetUpperBound(0) + 1
        End If

        K_TOUJITU_TEN_GLOBAL = pCnt

    End Function
    ''' <summary>
    ''' Fills the four name outputs from the first 銀行マスタ row for the bank and branch codes; a NULL
    ''' column gives "" through ToString. When no row matches, the outputs keep the caller's values.
    ''' pBankCD goes into the SQL without quotes, so it must be numeric.
    ''' </summary>
    Public Sub GetBankName(ByVal pBankCD As String,
                           ByVal pSubCD As String,
                           ByRef BNameKana As String,
                           ByRef SubNameKana As String,
                           ByRef BName As String,
                           ByRef SubName As String)

        Dim Sql As String
        Dim pD As DataTable = Nothing

        Sql = "SELECT 銀行名カナ, 支店名カナ, 銀行名, 支店名"
        Sql &= " FROM 銀行マスタ "
        Sql &= " WHERE 銀行コード =" & pBankCD & ""
        Sql &= " AND 支店コード = '" & SqlEsc(pSubCD) & "'"
        Sql &= ";"

        pD = AppGlobal.DB.GetDataTable(Sql)

        If pD.Rows.Count > 0 Then
            BNameKana = pD.Rows(0)("銀行名カナ").ToString
            SubNameKana = pD.Rows(0)("支店名カナ").ToString
            BName = pD.Rows(0)("銀行名").ToString
            SubName = pD.Rows(0)("支店名").ToString
        End If
        pD.Dispose()


    End Sub
    ''' <summary>
    ''' Returns a seasonal word for 1 to 12 followed by "の候、"; any other number returns "の候、" alone.
    ''' </summary>
    Public Function GetSeasonWord(ByVal pSNo As Integer) As String
        Dim pWord As String = ""

        Select Case pSNo
            Case 1
                pWord = "酷寒"
            Case 2
                pWord = "余寒"
            Case 3
                pWord = "早春"
            Case 4
                pWord = "春暖"
            Case 5
                pWord = "新緑"
            Case 6
                pWord = "梅雨"
            Case 7
                pWord = "盛夏"
            Case 8
                pWord = "残暑"
            Case 9
                pWord = "初秋"
            Case 10
                pWord = "秋涼"
            Case 11
                pWord = "晩秋"
            Case 12
                pWord = "初冬"
        End Select
        Return pWord & "の候、"
    End Function

    ' SQL文字列リテラル用に単一引用符をエスケープ
    Private Function SqlEsc(ByVal value As Object) As String
        ' Doubles each single quote so the value can sit inside a '...' literal: a'b becomes a''b.
        ' Nothing and DBNull give "", so a NULL key is searched as an empty string.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

End Module
