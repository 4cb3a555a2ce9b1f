' Validates the edited vote-information values held in column 2, rows 2 to 10, of DgvElectionList
' and turns each into a column-name and SQL-literal pair for a later update. Fields are checked
' strictly in row order. The first failing row shows a message, paints its cell red, selects it,
' focuses the grid and stops with False. Whether a row is required, optional or forbidden depends
' on the 受付区分 and 投票状態 codes passed in. Pairs added before a failure stay in datEdit, so the list
' is complete only when True is returned.
Partial Public Class 情報修正_投票情報修正
    Inherits 情報修正_Basis

#Region " 入力値チェック "
    ''' <summary>
    ''' str受付区分 and str投票状態 are only read as code strings. str投票方法 is written only once the 投票方法 row
    ''' passes. Each pair appended to datEdit is a two-element String array: the column name, then
    ''' either the bare text NULL or a value formatted by GetSqlStringValue, GetSqlDateTimeValue or
    ''' GetSqlDayValue.
    ''' </summary>
    Private Function updateVoteInfoGetInput_2(ByRef str受付区分 As String, ByRef str投票状態 As String, ByRef str投票方法 As String, ByRef datEdit As ArrayList) As Boolean

        Dim oBl As Boolean
        Dim strWork As String = System.String.Empty
        Dim strData As String = System.String.Empty
        ' dtmWork is shared by the three date rows and reset to Date.MinValue before each one, so
        ' MinValue can stand for no date entered.
        Dim dtmWork As Date = Date.MinValue

        strWork = CStr(Me.DgvElectionList.Item(2, 2).Value)

        ' getStrComboID receives the cell text together with the 投票事由マスタ table and column names,
        ' and an empty result is treated as no valid selection. A selection is required except
        ' when 受付区分 is "02", where an empty result becomes NULL.
        strData = Me.getStrComboID("投票事由マスタ", "c_key", "c_data", "c_key", strWork)
        If strData.Length < 1 AndAlso str受付区分 <> "02" Then
            'No.2
            ShowInformationBox(Me, "投票事由を指定してください。")
            ' Each failure uses the same three steps: paint the cell red, select it, then focus
            ' the grid so the user lands on it. This method never resets the red colour.
            Me.DgvElectionList.Item(2, 2).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 2).Selected = True
            DgvElectionList.Select()
            Return False
        End If
        If strData.Length < 1 Then
            datEdit.Add(New String() {"投票事由", "NULL"})
        Else
            datEdit.Add(New String() {"投票事由", GetSqlStringValue(strData)})
        End If

        ' ToString is called on Value directly, so this cell must hold a non-Nothing value when it
        ' runs.
        strWork = Me.DgvElectionList.Item(2, 3).Value.ToString
        dtmWork = Date.MinValue

        ' Narrow converts full-width characters to half-width, so input typed as "１２:３０" reaches
        ' IsDate as "12:30".
        strWork = StrConv(strWork, VbStrConv.Narrow)

        If strWork.Length > 0 Then
            oBl = IsDate(strWork)
            If Not oBl = True Then
                ShowInformationBox(Me, "日時として使用できない値が入力されています。")
                DgvElectionList.Item(2, 3).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 3).Selected = True
                DgvElectionList.Select()
                Return False
            End If
        End If

        ' For this row only 投票状態 decides whether it is required: "10", "6" or "7" make it
        ' mandatory, and 受付区分 plays no part.
        If strWork.Length < 1 AndAlso (str投票状態.Equals("10") Or str投票状態.Equals("6") Or str投票状態.Equals("7")) Then
            'No.4
            ShowInformationBox(Me, "名簿対照処理日時を入力してください。")
            DgvElectionList.Item(2, 3).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 3).Selected = True
            DgvElectionList.Select()
            Return False
        End If

        If strWork <> String.Empty Then
            ' Parse runs only after IsDate has accepted the same text, so it does not throw here.
            dtmWork = Date.Parse(strWork)
        End If

        If strWork.Length < 1 Then
            datEdit.Add(New String() {"名簿対照処理日時", "NULL"})
        Else
            datEdit.Add(New String() {"名簿対照処理日時", GetSqlDateTimeValue(dtmWork)})
        End If

        strWork = String.Empty
        strWork = CStr(Me.DgvElectionList.Item(2, 4).Value).Trim

        ' The terminal row follows the same 投票状態 rule as the date row above it.
        If strWork.Length < 1 AndAlso (str投票状態.Equals("6") Or str投票状態.Equals("7") Or str投票状態.Equals("10")) Then
            'No.5
            ShowInformationBox(Me, "名簿対照処理端末を入力してください。")
            DgvElectionList.Item(2, 4).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 4).Selected = True
            DgvElectionList.Select()
            Return False
        End If

        If strWork.Length < 1 Then
            datEdit.Add(New String() {"名簿対照処理端末", "NULL"})
        Else
            datEdit.Add(New String() {"名簿対照処理端末", GetSqlStringValue(strWork)})
        End If

        strWork = Me.DgvElectionList.Item(2, 5).Value.ToString
        dtmWork = Date.MinValue

        strWork = StrConv(strWork, VbStrConv.Narrow)

        If strWork.Length > 0 Then
            ' 投票日 uses AppGlobal.Format.TryParseDate instead of IsDate and passes dtmWork so the
            ' parsed day can be kept. The NULL choice below tests dtmWork rather than the text.
            If AppGlobal.Format.TryParseDate(strWork, dtmWork) = False Then
                ShowInformationBox(Me, "日付として使用できない値が入力されています。")
                DgvElectionList.Item(2, 5).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 5).Selected = True
                DgvElectionList.Select()
                Return False
            End If
        End If

        ' From here on, most rows share one rule: they are required when 受付区分 is "01" or "02" and
        ' 投票状態 is not "10".
        If strWork.Length < 1 AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02")) AndAlso str投票状態 <> "10" Then
            'No.6
            ShowInformationBox(Me, "投票日を入力してください。")
            DgvElectionList.Item(2, 5).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 5).Selected = True
            DgvElectionList.Select()
            Return False
        End If

        If strWork.Length > 0 Then
            ' The forbidden 受付区分 codes, 11 to 16 and 51 to 54, are repeated in the same form for
            ' 投票結果, 投票場所, 投票処理日時 and 投票処理端末. A change to the set must be made in every copy.
            If str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") Or _
            str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") Or str受付区分.Equals("54") Then
                'No.8
                ShowInformationBox(Me, "投票日を設定することはできません。")
                DgvElectionList.Item(2, 5).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 5).Selected = True
                DgvElectionList.Select()
                Return False
            End If

            ' A status of "10" forbids a value whatever the 受付区分, so "01" with "10" passes only
            ' when the cell is blank.
            If str投票状態.Equals("10") Then
                '抹消は設定不可
                ShowInformationBox(Me, "投票日を設定することはできません。")
                DgvElectionList.Item(2, 5).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 5).Selected = True
                DgvElectionList.Select()
                Return False
            End If
        End If

        ' A blank cell leaves dtmWork at the MinValue set above, which stores NULL. Otherwise
        ' GetSqlDayValue formats the parsed day.
        If dtmWork = Date.MinValue Then
            datEdit.Add(New String() {"投票日", "NULL"})
        Else
            datEdit.Add(New String() {"投票日", GetSqlDayValue(dtmWork)})
        End If

        strWork = String.Empty
        strData = String.Empty
        strWork = CStr(Me.DgvElectionList.Item(2, 6).Value).Trim

        ' 投票方法 must resolve in the master whatever the codes are, so an empty lookup always stops
        ' validation.
        strData = Me.getStrComboID("投票方法マスタ", "c_key", "c_data", "c_key", strWork)
        If strData.Length < 1 Then
            'No.9
            ShowInformationBox(Me, "投票方法を指定してください。")
            DgvElectionList.Item(2, 6).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 6).Selected = True
            DgvElectionList.Select()
            Return False
        End If

        If strData.Length < 1 Then
            datEdit.Add(New String() {"投票方法", "NULL"})
        Else
            datEdit.Add(New String() {"投票方法", GetSqlStringValue(strData)})
        End If

        ' The resolved master key, not the raw cell text, is handed back to the caller.
        str投票方法 = strData

        'NO.10 投票結果
        strWork = String.Empty
        strData = String.Empty
        strWork = CStr(Me.DgvElectionList.Item(2, 7).Value).Trim

        ' 投票結果 keys are looked up in 不在受理結果マスタ and then follow the shared required and forbidden
        ' rules.
        strData = Me.getStrComboID("不在受理結果マスタ", "c_key", "c_data", "c_key", strWork)
        If strData.Length < 1 AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02")) AndAlso str投票状態 <> "10" Then
            'No.10
            ShowInformationBox(Me, "投票結果を入力してください。")
            DgvElectionList.Item(2, 7).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 7).Selected = True
            DgvElectionList.Select()
            Return False
        End If

        If strData.Length > 0 Then
            If str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") Or _
            str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") Or str受付区分.Equals("54") Then
                'No.19
                ShowInformationBox(Me, "投票結果を設定することはできません。")
                DgvElectionList.Item(2, 7).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 7).Selected = True
                DgvElectionList.Select()
                Return False
            End If

            If str投票状態.Equals("10") Then
                '抹消は設定不可
                ShowInformationBox(Me, "投票結果を設定することはできません。")
                DgvElectionList.Item(2, 7).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 7).Selected = True
                DgvElectionList.Select()
                Return False
            End If
        End If

        If strData.Length < 1 Then
            datEdit.Add(New String() {"投票結果", "NULL"})
        Else
            datEdit.Add(New String() {"投票結果", GetSqlStringValue(strData)})
        End If

        strWork = String.Empty
        strData = String.Empty
        strWork = CStr(Me.DgvElectionList.Item(2, 8).Value).Trim

        ' The lookup runs only for non-blank text. A blank cell leaves strData empty, since it was
        ' cleared just before, and that is then judged by the required rule.
        If strWork.Length > 0 Then
            ' AppGlobal.System.SystemBefore picks the master: True looks up 受付場所情報 by 受付場所コード, and
            ' False looks up 投票区情報 by 投票区コード.
            If AppGlobal.System.SystemBefore Then
                strData = Me.getStrComboID("受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", strWork)

            ElseIf Not AppGlobal.System.SystemBefore Then
                strData = Me.getStrComboID("投票区情報", "投票区コード", "投票区名", "投票区コード", strWork)

            End If
        End If

        If strData.Length < 1 AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02")) AndAlso str投票状態 <> "10" Then
            'No.11
            ShowInformationBox(Me, "投票場所を入力してください。")
            DgvElectionList.Item(2, 8).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 8).Selected = True
            DgvElectionList.Select()
            Return False
        End If

        If strData.Length > 0 Then
            If str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") Or _
            str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") Or str受付区分.Equals("54") Then
                'No.12
                ShowInformationBox(Me, "投票場所を設定することはできません。")
                DgvElectionList.Item(2, 8).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 8).Selected = True
                DgvElectionList.Select()
                Return False
            End If

            If str投票状態.Equals("10") Then
                '抹消は設定不可
                ShowInformationBox(Me, "投票場所を設定することはできません。")
                DgvElectionList.Item(2, 8).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 8).Selected = True
                DgvElectionList.Select()
                Return False
            End If
        End If

        If strData.Length < 1 Then
            datEdit.Add(New String() {"投票場所", "NULL"})
        Else
            datEdit.Add(New String() {"投票場所", GetSqlStringValue(strData)})
        End If

        strWork = String.Empty
        strWork = CStr(Me.DgvElectionList.Item(2, 9).Value).Trim

        ' Unlike the 名簿対照処理日時 row, this date text is trimmed before narrowing, so surrounding
        ' spaces do not fail IsDate.
        strWork = StrConv(strWork, VbStrConv.Narrow)

        If strWork.Length > 0 Then
            oBl = IsDate(strWork)
            If Not oBl = True Then
                ShowInformationBox(Me, "日時として使用できない値が入力されています。")
                DgvElectionList.Item(2, 9).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 9).Selected = True
                DgvElectionList.Select()
                Return False
            End If
        End If

        ' This date follows the 受付区分-based rule, not the 投票状態 "6"/"7" rule used for 名簿対照処理日時.
        If strWork.Length < 1 AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02")) AndAlso str投票状態 <> "10" Then
            'No.13
            ShowInformationBox(Me, "投票処理日時を入力してください。")
            DgvElectionList.Item(2, 9).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 9).Selected = True
            DgvElectionList.Select()
            Return False
        End If

        If strWork.Length > 0 Then
            If str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") Or _
            str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") Or str受付区分.Equals("54") Then
                'No.14
                ShowInformationBox(Me, "投票処理日時を設定することはできません。")
                DgvElectionList.Item(2, 9).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 9).Selected = True
                DgvElectionList.Select()
                Return False
            End If

            If str投票状態.Equals("10") Then
                '抹消は設定不可
                ShowInformationBox(Me, "投票処理日時を設定することはできません。")
                DgvElectionList.Item(2, 9).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 9).Selected = True
                DgvElectionList.Select()
                Return False
            End If
        End If

        If strWork <> String.Empty Then
            ' Parsed into the same dtmWork that held 投票日. It is overwritten only when text exists,
            ' and the blank case below writes NULL without reading it.
            dtmWork = Date.Parse(strWork)
        End If

        If strWork.Length < 1 Then
            datEdit.Add(New String() {"投票処理日時", "NULL"})
        Else
            datEdit.Add(New String() {"投票処理日時", GetSqlDateTimeValue(dtmWork)})
        End If

        strWork = String.Empty
        ' The terminal value is free text with no master lookup. After trimming it is stored
        ' through GetSqlStringValue.
        strWork = CStr(Me.DgvElectionList.Item(2, 10).Value).Trim

        If strWork.Length < 1 AndAlso (str受付区分.Equals("01") Or str受付区分.Equals("02")) AndAlso str投票状態 <> "10" Then
            'No.15
            ShowInformationBox(Me, "投票処理端末を入力してください。")
            DgvElectionList.Item(2, 10).Style.BackColor = Color.Red
            DgvElectionList.Item(2, 10).Selected = True
            DgvElectionList.Select()
            Return False
        End If

        If strWork.Length > 0 Then
            If str受付区分.Equals("11") Or str受付区分.Equals("12") Or str受付区分.Equals("13") Or str受付区分.Equals("14") Or str受付区分.Equals("15") Or str受付区分.Equals("16") Or _
            str受付区分.Equals("51") Or str受付区分.Equals("52") Or str受付区分.Equals("53") Or str受付区分.Equals("54") Then
                'No.16
                ShowInformationBox(Me, "投票処理端末を設定することはできません。")
                DgvElectionList.Item(2, 10).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 10).Selected = True
                DgvElectionList.Select()
                Return False
            End If

            If str投票状態.Equals("10") Then
                '抹消は設定不可
                ShowInformationBox(Me, "投票処理端末を設定することはできません。")
                DgvElectionList.Item(2, 10).Style.BackColor = Color.Red
                DgvElectionList.Item(2, 10).Selected = True
                DgvElectionList.Select()
                Return False
            End If
        End If

        If strWork.Length < 1 Then
            datEdit.Add(New String() {"投票処理端末", "NULL"})
        Else
            datEdit.Add(New String() {"投票処理端末", GetSqlStringValue(strWork)})
        End If

        ' Reaching this point means datEdit received nine pairs in row order, from 投票事由 through
        ' 投票処理端末.
        Return True

    End Function

#End Region

End Class
