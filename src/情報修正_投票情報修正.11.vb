' Reads rows 11 through 30 of column 2 of DgvElectionList, checks each value and turns it into a
' pair of column name and SQL literal, which it appends to the caller's datEdit list. Each of the
' three methods handles one block of rows in a fixed order. For each row it reads the text, trims
' it, sometimes narrows it, resolves it through a master table, and checks it against str受付区分 and
' str投票状態. At the first bad value it shows a message, turns the cell red, selects it, focuses the
' grid and returns False. It returns True only after every row of its block has been appended.
Imports Microsoft.Win32

Imports System
Imports System.IO.Ports
Imports System.Data
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports ValroVio.AppGlobal
Imports ValroVio.CommonUtil
Imports ValroVio.dlgError
Imports ValroVio.ImageData
Imports ValroVio.ConstantDefine
Imports ValroVio.El_OP003_生年月日
Imports ValroVio.El_不在者投票書
Imports ValroVio.Util_Controls
Imports Microsoft.VisualBasic

Imports System.Drawing

Partial Public Class 情報修正_投票情報修正
    Inherits 情報修正_Basis

    ''' <summary>
    ''' Covers rows 11 to 18 (請求 and 交付 fields). Each field is required only when str受付区分 is one of
    ''' 11, 12, 13, 14, 15, 16, 51 or 52 and str投票状態 is "1". Otherwise a blank field becomes the
    ''' literal "NULL". On a False return, pairs already appended for earlier rows stay in datEdit,
    ''' so the caller must not use a partly filled list.
    ''' </summary>
    Private Function updateVoteInfoGetInput_3(ByRef str受付区分 As String, _
        ByRef str投票状態 As String, ByRef datEdit As ArrayList) As Boolean

        Dim str不在請求日 As String = String.Empty
        Dim str不在請求方法 As String = String.Empty
        Dim str不在請求者区分 As String = String.Empty
        Dim str不在交付日 As String = String.Empty
        Dim str不在交付方法 As String = String.Empty
        Dim str不在交付場所 As String = String.Empty
        Dim str不在交付処理日時 As String = String.Empty
        Dim str不在交付処理端末 As String = String.Empty

        Dim isValidDate As Boolean

        'マスタのID格納用
        Dim strSelectID As String = String.Empty

        '----------------------------------------------------------------------
        '不在請求日時
        str不在請求日 = String.Empty
        ' Every field is taken from column 2 of a fixed row, so the row indexes here must match
        ' the grid layout. If rows are reordered, the values end up under the wrong column names.
        str不在請求日 = CStr(DgvElectionList.Item(2, 11).Value).Trim()
        ' Converts full-width characters to half-width before parsing, so a date typed with
        ' full-width digits is still accepted by Format.TryParseDate.
        str不在請求日 = StrConv(str不在請求日, VbStrConv.Narrow, 0)
        '日付チェック
        Dim dateValue11 As DateTime = DateTime.MinValue
        ' The format check runs only on non-blank text. A blank cell leaves dateValue11 at
        ' DateTime.MinValue, and the branch below uses that as the "not entered" marker.
        If str不在請求日.Length() > 0 Then
            If Not Format.TryParseDate(str不在請求日, dateValue11) Then
                Call ShowInformationBox(Me, "日付として使用できない値が入力されています。")

                ' The red background shows the user which row failed. Selecting the cell and
                ' calling DgvElectionList.Select() puts focus back on it. Returning here skips
                ' every later row.
                DgvElectionList.Item(2, 11).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 11).Selected = True
                DgvElectionList.Select()

                Return False
            End If
        End If

        ' Example: with str受付区分 "12", str投票状態 "1" and a blank cell, the user is asked for the
        ' date. With str受付区分 "12" and str投票状態 "0", the same blank cell is accepted and stored as
        ' NULL.
        If (str不在請求日.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52")) _
            AndAlso str投票状態.Equals("1")) Then
            Call ShowInformationBox(Me, "請求日を入力してください。")

            DgvElectionList.Item(2, 11).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 11).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf dateValue11 = DateTime.MinValue Then
            datEdit.Add(New String() {"不在請求日", "NULL"})
        Else
            datEdit.Add(New String() {"不在請求日", GetSqlDayValue(dateValue11)})
        End If


        '---------------------------------------------------------------------------
        '不在請求方法
        strSelectID = String.Empty
        str不在請求方法 = String.Empty
        str不在請求方法 = CStr(DgvElectionList.Item(2, 12).Value).Trim()

        ' Looks up the text shown in the cell in 請求区分マスタ by its c_data column and returns the
        ' matching c_key. An empty result is treated exactly like a blank cell in the checks
        ' below.
        strSelectID = getStrComboID("請求区分マスタ", "c_key", "c_data", "c_key", str不在請求方法)

        ' Unlike the date rows, the required check here tests the looked-up ID rather than the
        ' cell text. So text that yields no ID is handled the same way as an empty cell.
        If (strSelectID.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52")) _
            AndAlso str投票状態.Equals("1")) Then
            Call ShowInformationBox(Me, "請求方法を入力してください。")

            DgvElectionList.Item(2, 12).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 12).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf strSelectID.Length() < 1 Then
            datEdit.Add(New String() {"不在請求方法", "NULL"})
        Else
            ' Only the master key is stored. The display text read from the grid is never written
            ' to datEdit.
            datEdit.Add(New String() {"不在請求方法", GetSqlStringValue(strSelectID)})
        End If


        '----------------------------------------------------------------------------
        '不在請求者区分
        str不在請求者区分 = String.Empty
        strSelectID = String.Empty

        str不在請求者区分 = CStr(DgvElectionList.Item(2, 13).Value).Trim()

        strSelectID = getStrComboID("不在請求者区分マスタ", "c_key", "c_data", "c_key", str不在請求者区分)

        If (strSelectID.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52")) _
            AndAlso str投票状態.Equals("1")) Then
            Call ShowInformationBox(Me, "請求者区分を入力してください。")

            DgvElectionList.Item(2, 13).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 13).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf strSelectID.Length() < 1 Then
            datEdit.Add(New String() {"不在請求者区分", "NULL"})
        Else
            datEdit.Add(New String() {"不在請求者区分", GetSqlStringValue(strSelectID)})
        End If

        '-------------------------------------------------------
        '不在交付日
        str不在交付日 = String.Empty
        ' Same pattern as 不在請求日: narrow, then parse only if non-blank, then require it under the
        ' same 受付区分/投票状態 condition, with DateTime.MinValue meaning not entered.
        str不在交付日 = CStr(DgvElectionList.Item(2, 14).Value).Trim()
        '全角半角変換
        str不在交付日 = StrConv(str不在交付日, VbStrConv.Narrow, 0)
        '日付チェック
        Dim dateValue16 As DateTime = DateTime.MinValue
        If str不在交付日.Length() > 0 Then
            If Not Format.TryParseDate(str不在交付日, dateValue16) Then
                Call ShowInformationBox(Me, "日付として使用できない値が入力されています。")

                DgvElectionList.Item(2, 14).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 14).Selected = True
                DgvElectionList.Select()

                Return False
            End If
        End If
        If (str不在交付日.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52")) _
            AndAlso str投票状態.Equals("1")) Then
            Call ShowInformationBox(Me, "交付日を入力してください。")

            DgvElectionList.Item(2, 14).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 14).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf dateValue16 = DateTime.MinValue Then
            datEdit.Add(New String() {"不在交付日", "NULL"})
        Else
            datEdit.Add(New String() {"不在交付日", GetSqlDayValue(dateValue16)})
        End If


        '----------------------------------------------------------
        '不在交付方法
        strSelectID = String.Empty
        str不在交付方法 = String.Empty

        str不在交付方法 = CStr(DgvElectionList.Item(2, 15).Value).Trim()

        strSelectID = getStrComboID("不在交付方法マスタ", "c_key", "c_data", "c_key", str不在交付方法)

        If (strSelectID.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52")) _
            AndAlso str投票状態.Equals("1")) Then
            Call ShowInformationBox(Me, "交付方法を入力してください。")

            DgvElectionList.Item(2, 15).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 15).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf strSelectID.Length() < 1 Then
            datEdit.Add(New String() {"不在交付方法", "NULL"})
        Else
            datEdit.Add(New String() {"不在交付方法", GetSqlStringValue(strSelectID)})
        End If


        '----------------------------------------------------------
        '不在交付場所
        str不在交付場所 = String.Empty
        strSelectID = String.Empty

        str不在交付場所 = CStr(DgvElectionList.Item(2, 16).Value).Trim()

        ' This lookup uses 受付場所情報 with its own code and name columns instead of a c_key/c_data
        ' master. The cell must hold a 受付場所名 for an ID to be found.
        strSelectID = getStrComboID("受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", str不在交付場所)

        If (strSelectID.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52")) _
            AndAlso str投票状態.Equals("1")) Then
            Call ShowInformationBox(Me, "交付場所を選択してください。")

            DgvElectionList.Item(2, 16).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 16).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf strSelectID.Length() < 1 Then
            datEdit.Add(New String() {"不在交付場所", "NULL"})
        Else
            datEdit.Add(New String() {"不在交付場所", GetSqlStringValue(strSelectID)})
        End If

        '--------------------------------------------------------------
        '不在交付処理日時
        Dim dateValue21 As DateTime = DateTime.MinValue
        str不在交付処理日時 = String.Empty
        str不在交付処理日時 = CStr(DgvElectionList.Item(2, 17).Value).Trim()
        str不在交付処理日時 = StrConv(str不在交付処理日時, VbStrConv.Narrow, 0)

        ' Date-time rows are checked with IsDate rather than Format.TryParseDate, so they accept
        ' whatever date-and-time text the VB runtime can convert.
        If str不在交付処理日時.Length > 0 Then
            isValidDate = IsDate(str不在交付処理日時)

            If isValidDate = False Then
                Call ShowInformationBox(Me, "日時として使用できない値が入力されています。")

                DgvElectionList.Item(2, 17).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 17).Selected = True
                DgvElectionList.Select()

                Return False
            End If
        End If
        If str不在交付処理日時.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52")) _
            AndAlso str投票状態.Equals("1") Then
            Call ShowInformationBox(Me, "交付処理日時を選択してください。")

            DgvElectionList.Item(2, 17).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 17).Selected = True
            DgvElectionList.Select()

            Return False
        Else
            If Not str不在交付処理日時 = String.Empty Then
                dateValue21 = DateTime.Parse(str不在交付処理日時)
            End If
        End If
        ' The NULL decision depends on the text length, not on dateValue21. Any non-blank text
        ' reaching here has been parsed, so GetSqlDateTimeValue always receives a real value.
        If str不在交付処理日時.Length < 1 Then
            datEdit.Add(New String() {"不在交付処理日時", "NULL"})
        Else
            datEdit.Add(New String() {"不在交付処理日時", GetSqlDateTimeValue(dateValue21)})
        End If

        '-----------------------------------------------------
        '不在交付処理端末
        str不在交付処理端末 = String.Empty

        ' The terminal value is neither narrowed nor looked up in a master. The trimmed text is
        ' written as a string literal through GetSqlStringValue.
        str不在交付処理端末 = CStr(DgvElectionList.Item(2, 18).Value).Trim()
        If (str不在交付処理端末.Length < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52")) _
            AndAlso str投票状態.Equals("1")) Then
            Call ShowInformationBox(Me, "交付処理端末を選択してください。")

            DgvElectionList.Item(2, 18).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 18).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf str不在交付処理端末.Length < 1 Then
            datEdit.Add(New String() {"不在交付処理端末", "NULL"})
        Else
            datEdit.Add(New String() {"不在交付処理端末", GetSqlStringValue(str不在交付処理端末)})
        End If


        ' Eight pairs have been appended by this point, one for each of rows 11 to 18.
        Return True
    End Function
    ''' <summary>
    ''' Covers rows 19 to 25 (受理 fields and 不在証明書発行). Fields are required when str受付区分 is one of 11
    ''' to 16 or 51 to 54 and str投票状態 is "2" or "9". Most fields must stay empty when str受付区分 is
    ''' "01" or "02".
    ''' </summary>
    Private Function updateVoteInfoGetInput_4(ByRef str受付区分 As String, _
        ByRef str投票状態 As String, ByRef datEdit As ArrayList) As Boolean

        Dim str不在受理日 As String = String.Empty
        Dim str不在受理方法 As String = String.Empty
        Dim str不在受理結果 As String = String.Empty
        Dim str不在受理場所 As String = String.Empty
        Dim str不在受理処理日時 As String = String.Empty
        Dim str不在受理処理端末 As String = String.Empty
        Dim str不在証明書発行 As String = String.Empty

        Dim isValidDate As Boolean

        'マスタのID格納用
        Dim strSelectID As String = String.Empty

        '-------------------------------------------------------
        '不在受理日
        str不在受理日 = String.Empty
        str不在受理日 = CStr(DgvElectionList.Item(2, 19).Value).Trim()

        Dim dateValue26 As DateTime = DateTime.MinValue
        str不在受理日 = StrConv(str不在受理日, VbStrConv.Narrow, 0)
        ' The checks run in a different order than in updateVoteInfoGetInput_3. The required test
        ' and the "cannot set" test come before the date format test, so the message the user sees
        ' depends on this order.
        If (str不在受理日.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") _
            Or str受付区分.Equals("54")) AndAlso (str投票状態.Equals("2") Or str投票状態.Equals("9"))) Then
            Call ShowInformationBox(Me, "受理日を入力してください。")

            DgvElectionList.Item(2, 19).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 19).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf (str不在受理日.Length() > 0 _
            AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02"))) Then
            Call ShowInformationBox(Me, "受理日を設定することはできません。")

            DgvElectionList.Item(2, 19).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 19).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf str不在受理日.Length() > 0 Then
            '日付チェック
            If Not Format.TryParseDate(str不在受理日, dateValue26) Then
                Call ShowInformationBox(Me, "日付として使用できない値が入力されています。")

                DgvElectionList.Item(2, 19).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 19).Selected = True
                DgvElectionList.Select()

                Return False
            End If
        End If
        ' A blank date keeps DateTime.MinValue and is stored as NULL. This also happens when the
        ' date is not required.
        If dateValue26 = DateTime.MinValue Then
            datEdit.Add(New String() {"不在受理日", "NULL"})
        Else
            datEdit.Add(New String() {"不在受理日", GetSqlDayValue(dateValue26)})
        End If


        '-------------------------------------------------
        '不在受理方法
        strSelectID = String.Empty
        str不在受理方法 = String.Empty

        str不在受理方法 = CStr(DgvElectionList.Item(2, 20).Value).Trim()

        ' The empty-ID rules below apply to each master-backed 受理 field: required for the listed
        ' codes, rejected when 受付区分 is "01" or "02", and NULL otherwise.
        strSelectID = getStrComboID("不在受理方法マスタ", "c_key", "c_data", "c_key", str不在受理方法)

        If (strSelectID.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") _
            Or str受付区分.Equals("54")) AndAlso (str投票状態.Equals("2") Or str投票状態.Equals("9"))) Then
            Call ShowInformationBox(Me, "受理方法を入力してください。")

            DgvElectionList.Item(2, 20).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 20).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf (strSelectID.Length() > 0 _
            AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02"))) Then
            Call ShowInformationBox(Me, "受理方法を設定することはできません。")

            DgvElectionList.Item(2, 20).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 20).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf strSelectID.Length() < 1 Then
            datEdit.Add(New String() {"不在受理方法", "NULL"})
        Else
            datEdit.Add(New String() {"不在受理方法", GetSqlStringValue(strSelectID)})
        End If



        '---------------
        '不在受理結果
        strSelectID = String.Empty
        str不在受理結果 = String.Empty


        str不在受理結果 = CStr(DgvElectionList.Item(2, 21).Value).Trim()

        strSelectID = getStrComboID("不在受理結果マスタ", "c_key", "c_data", "c_key", str不在受理結果)

        If (strSelectID.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") _
            Or str受付区分.Equals("54")) AndAlso (str投票状態.Equals("2") Or str投票状態.Equals("9"))) Then
            Call ShowInformationBox(Me, "受理結果を入力してください。")

            DgvElectionList.Item(2, 21).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 21).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf (strSelectID.Length() > 0 _
            AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02"))) Then
            Call ShowInformationBox(Me, "受理結果を設定することはできません。")

            DgvElectionList.Item(2, 21).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 21).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf strSelectID.Length() < 1 Then
            datEdit.Add(New String() {"不在受理結果", "NULL"})
        Else
            datEdit.Add(New String() {"不在受理結果", GetSqlStringValue(strSelectID)})
        End If

        '-----------------------------------------------------------------
        '不在受理場所
        str不在受理場所 = String.Empty
        strSelectID = String.Empty


        str不在受理場所 = CStr(DgvElectionList.Item(2, 22).Value).Trim()

        strSelectID = getStrComboID("受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", str不在受理場所)


        ' 受理場所 uses the same 受付場所情報 lookup as 交付場所, so both rows must show names from the same
        ' table.
        If (strSelectID.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") _
            Or str受付区分.Equals("54")) AndAlso (str投票状態.Equals("2") Or str投票状態.Equals("9"))) Then
            Call ShowInformationBox(Me, "受理場所を入力してください。")

            DgvElectionList.Item(2, 22).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 22).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf (strSelectID.Length() > 0 _
            AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02"))) Then
            Call ShowInformationBox(Me, "受理場所を設定することはできません。")

            DgvElectionList.Item(2, 22).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 22).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf strSelectID.Length() < 1 Then
            datEdit.Add(New String() {"不在受理場所", "NULL"})
        Else
            datEdit.Add(New String() {"不在受理場所", GetSqlStringValue(strSelectID)})
        End If

        '-------------------------------------------------
        '不在受理処理日時
        Dim dateValue28 As DateTime = DateTime.MinValue
        str不在受理処理日時 = String.Empty
        str不在受理処理日時 = CStr(DgvElectionList.Item(2, 23).Value).Trim()
        dateValue28 = DateTime.MinValue
        str不在受理処理日時 = StrConv(str不在受理処理日時, VbStrConv.Narrow, 0)

        If str不在受理処理日時.Length() > 0 Then
            isValidDate = IsDate(str不在受理処理日時)

            If isValidDate = False Then
                Call ShowInformationBox(Me, "日時として使用できない値が入力されています。")

                DgvElectionList.Item(2, 23).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 23).Selected = True
                DgvElectionList.Select()

                Return False
            End If
        End If
        If str不在受理処理日時.Length() < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") _
            Or str受付区分.Equals("54")) AndAlso (str投票状態.Equals("2") Or str投票状態.Equals("9")) Then
            Call ShowInformationBox(Me, "受理処理日時を入力してください。")

            DgvElectionList.Item(2, 23).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 23).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf str不在受理処理日時.Length() > 0 _
            AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02")) Then
            Call ShowInformationBox(Me, "受理処理日時を設定することはできません。")

            DgvElectionList.Item(2, 23).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 23).Selected = True
            DgvElectionList.Select()

            Return False
        Else
            ' This parse is reached only for text that passed IsDate above. Blank text skips it.
            If Not str不在受理処理日時 = String.Empty Then
                dateValue28 = DateTime.Parse(str不在受理処理日時)
            End If
        End If
        If str不在受理処理日時.Length < 1 Then
            datEdit.Add(New String() {"不在受理処理日時", "NULL"})
        Else
            datEdit.Add(New String() {"不在受理処理日時", GetSqlDateTimeValue(dateValue28)})
        End If

        '-----------------------------------
        '不在受理処理端末
        str不在受理処理端末 = String.Empty
        str不在受理処理端末 = CStr(DgvElectionList.Item(2, 24).Value).Trim()
        ' Free-text terminal field with the same required and rejected rules as the other 受理 rows.
        ' It is not narrowed.
        If (str不在受理処理端末.Length < 1 _
            AndAlso (str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") _
            Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") _
            Or str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") _
            Or str受付区分.Equals("54")) AndAlso (str投票状態.Equals("2") Or str投票状態.Equals("9"))) Then
            Call ShowInformationBox(Me, "受理処理端末を入力してください。")

            DgvElectionList.Item(2, 24).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 24).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf str不在受理処理端末.Length > 0 _
            AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02")) Then
            Call ShowInformationBox(Me, "受理処理端末を設定することはできません。")

            DgvElectionList.Item(2, 24).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 24).Selected = True
            DgvElectionList.Select()

            Return False
        ElseIf str不在受理処理端末.Length < 1 Then
            datEdit.Add(New String() {"不在受理処理端末", "NULL"})
        Else
            datEdit.Add(New String() {"不在受理処理端末", GetSqlStringValue(str不在受理処理端末)})
        End If
        '-------------------------------
        '不在証明書発行
        str不在証明書発行 = CStr(DgvElectionList.Item(2, 25).Value).Trim()
        strSelectID = String.Empty

        ' Only the exact trimmed text "あり" maps to "1". Anything else, including a blank cell,
        ' maps to "0", so this field is never NULL and is never rejected.
        If str不在証明書発行 = "あり" Then
            str不在証明書発行 = "1"
        Else
            str不在証明書発行 = "0"
        End If
        ' The flag goes in as a bare "1" or "0" without GetSqlStringValue, unlike the other string
        ' fields.
        datEdit.Add(New String() {"不在証明書発行", str不在証明書発行.ToString()})


        Return True
    End Function
    ''' <summary>
    ''' Covers rows 26 to 30. The two 投票立会人 rows are optional and are stored as given, or as NULL
    ''' when blank. The 代理 rows must be filled together or left empty together. str受付区分, str投票状態 and
    ''' str投票方法 play no part in these checks.
    ''' </summary>
    Private Function updateVoteInfoGetInput_5(ByRef str受付区分 As String, _
        ByRef str投票状態 As String, ByRef str投票方法 As String, ByRef datEdit As ArrayList) As Boolean


        Dim str投票立会人１ As String
        Dim str投票立会人２ As String
        Dim str代理補助者氏名１ As String
        Dim str代理補助者氏名２ As String



        ' Neither 立会人 value is checked. Each is written as a string literal, or NULL when blank.
        str投票立会人１ = CStr(DgvElectionList.Item(2, 26).Value).Trim()
        str投票立会人２ = CStr(DgvElectionList.Item(2, 27).Value).Trim()
        If str投票立会人１.Length() < 1 Then
            datEdit.Add(New String() {"投票立会人１", "NULL"})
        Else
            datEdit.Add(New String() {"投票立会人１", GetSqlStringValue(str投票立会人１)})
        End If

        If str投票立会人２.Length() < 1 Then
            datEdit.Add(New String() {"投票立会人２", "NULL"})
        Else
            datEdit.Add(New String() {"投票立会人２", GetSqlStringValue(str投票立会人２)})
        End If


        '-----------------------------------------------------
        '代理人事由
        Dim strSelectID As String = String.Empty
        Dim str代理事由 As String = String.Empty

        str代理事由 = CStr(DgvElectionList.Item(2, 28).Value).Trim()
        ' The display text is turned into a 代理事由マスタ key. An empty key counts as "not filled" in
        ' the all-or-none check below.
        strSelectID = getStrComboID("代理事由マスタ", "c_key", "c_data", "c_key", str代理事由)
        str代理補助者氏名１ = CStr(DgvElectionList.Item(2, 29).Value).Trim()
        str代理補助者氏名２ = CStr(DgvElectionList.Item(2, 30).Value).Trim()

        ' If any one of 代理事由, 代理補助者氏名１ or 代理補助者氏名２ is filled, all three are required. Only the
        ' first missing one, checked in that order, is reported. Example: if only 氏名２ is filled,
        ' the message asks for 代理事由 and row 28 is marked.
        If strSelectID.Length() > 0 Or str代理補助者氏名１.Length() > 0 Or str代理補助者氏名２.Length() > 0 Then
            If strSelectID.Length() < 1 Then
                Call ShowInformationBox(Me, "代理事由を入力してください。")

                DgvElectionList.Item(2, 28).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 28).Selected = True
                DgvElectionList.Select()

                Return False
            ElseIf str代理補助者氏名１.Length() < 1 Then
                Call ShowInformationBox(Me, "代理補助者氏名1を入力してください。")

                DgvElectionList.Item(2, 29).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 29).Selected = True
                DgvElectionList.Select()

                Return False
            ElseIf str代理補助者氏名２.Length() < 1 Then
                Call ShowInformationBox(Me, "代理補助者氏名2を入力してください。")

                DgvElectionList.Item(2, 30).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 30).Selected = True
                DgvElectionList.Select()

                Return False
            End If
        End If

        ' Once the check has passed, all three values are either all filled or all blank. So these
        ' three appends produce either three literals or three NULLs.
        If strSelectID.Length() < 1 Then
            datEdit.Add(New String() {"代理事由", "NULL"})
        Else
            datEdit.Add(New String() {"代理事由", GetSqlStringValue(strSelectID)})
        End If

        If str代理補助者氏名１.Length() < 1 Then
            datEdit.Add(New String() {"代理補助者氏名１", "NULL"})
        Else
            datEdit.Add(New String() {"代理補助者氏名１", GetSqlStringValue(str代理補助者氏名１)})
        End If

        If str代理補助者氏名２.Length() < 1 Then
            datEdit.Add(New String() {"代理補助者氏名２", "NULL"})
        Else
            datEdit.Add(New String() {"代理補助者氏名２", GetSqlStringValue(str代理補助者氏名２)})
        End If

        ' Five pairs have been appended by this point, one for each of rows 26 to 30.
        Return True
    End Function
End Class
