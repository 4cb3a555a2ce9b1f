Partial Public Class 情報修正_投票情報修正
    Inherits ValroVio.情報修正_Basis

#Region "データ更新処理用関数定義２"
    ''' <summary>
    ''' Reads fixed rows of column 2 of DgvElectionList (rows 31 to 44), checks each cell and
    ''' appends a pair of column name and SQL literal text to datEdit for the update. Each method
    ''' stops at the first failing cell: it shows a message, colours that cell red, selects it,
    ''' focuses the grid and returns False, while pairs already added stay in datEdit. An empty cell
    ''' becomes the unquoted literal NULL. Some cells are required only in certain states: the 返票
    ''' fields when 投票状態 is "3", 拒否理由 when it is "5", and 施設番号 when 受付区分 is "12".
    ''' </summary>
    Private Function updateVoteInfoGetInput_6(ByRef str受付区分 As String, ByRef str投票状態 As String, ByRef str投票方法 As String, ByRef datEdit As ArrayList) As Boolean

        Dim strID As String = String.Empty
        Dim intPos As Integer
        Dim strHenpyoRiyuID As String = String.Empty             '返票事由ID
        ' The cell text is passed to getStrComboID with 返票事由マスタ and its c_key and c_data columns.
        ' An empty result is treated as no valid choice.
        strHenpyoRiyuID = CType(DgvElectionList.Item(2, 31).Value, String).Trim
        strID = Me.getStrComboID("返票事由マスタ", "c_key", "c_data", "c_key", strHenpyoRiyuID)
        ' 返票事由 is required only when 投票状態 is "3". In any other state it may be empty, and NULL is
        ' written.
        If str投票状態.Equals("3") And strID.Length < 1 Then
            Me.ShowInformationBox(Me, "返票事由を指定してください。")

            ' On failure the cell turns red and is selected, and focus moves to the grid so the
            ' user lands on the bad field. Every check below repeats this pattern.
            Me.DgvElectionList.Item(2, 31).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 31).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If

        ' An empty ID writes the literal NULL, not a quoted empty string. GetSqlStringValue is
        ' used only for non-empty values.
        If strID.Length < 1 Then
            datEdit.Add(New String() {"返票事由", "NULL"})
        Else
            datEdit.Add(New String() {"返票事由", GetSqlStringValue(strID)})
        End If

        Dim dtHenpyoUketukeHiduke As DateTime = DateTime.MinValue                '返票受付日
        Dim strHenpyoUketukeHiduke As String = String.Empty   '返票受付日
        strHenpyoUketukeHiduke = CType(DgvElectionList.Item(2, 32).Value, String).Trim
        ' StrConv with VbStrConv.Narrow turns full-width characters into half-width ones before
        ' IsDate, so full-width digits typed through an IME are accepted.
        strHenpyoUketukeHiduke = StrConv(strHenpyoUketukeHiduke, VbStrConv.Narrow)
        If strHenpyoUketukeHiduke.Length > 0 Then
            Dim bchk As Boolean = False
            bchk = IsDate(strHenpyoUketukeHiduke)
            If bchk = False Then
                Me.ShowInformationBox(Me, "日時として使用できない値が入力されています。")

                Me.DgvElectionList.Item(2, 32).Style.BackColor = Color.Red
                Me.DgvElectionList.Item(2, 32).Selected = True
                Me.DgvElectionList.Select()
                Return False
            End If

        End If
        ' The required check comes after the format check, so a malformed value reports the format
        ' message first.
        If str投票状態.Equals("3") And strHenpyoUketukeHiduke.Length < 1 Then
            Me.ShowInformationBox(Me, "返票受付日を指定してください。")

            Me.DgvElectionList.Item(2, 32).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 32).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strHenpyoUketukeHiduke <> String.Empty Then
            ' This parse runs only after IsDate has accepted the same non-empty string.
            dtHenpyoUketukeHiduke = DateTime.Parse(strHenpyoUketukeHiduke)
        End If

        If strHenpyoUketukeHiduke.Length < 1 Then
            datEdit.Add(New String() {"返票受付日", "NULL"})
        Else
            datEdit.Add(New String() {"返票受付日", GetSqlDateTimeValue(dtHenpyoUketukeHiduke)})
        End If

        Dim strHenpyoUketukeBasyo As String = String.Empty        '返票受付場所
        strHenpyoUketukeBasyo = CType(DgvElectionList.Item(2, 33).Value, String).Trim
        ' InStr is 1-based, so Substring(0, intPos - 1) keeps only the text before the first
        ' colon. For example, "12:本庁" becomes "12". Text without a colon is kept whole.
        intPos = InStr(strHenpyoUketukeBasyo, ":")
        If intPos > 0 Then
            strHenpyoUketukeBasyo = strHenpyoUketukeBasyo.Substring(0, intPos - 1)
        End If
        If str投票状態.Equals("3") And strHenpyoUketukeBasyo.Length < 1 Then
            Me.ShowInformationBox(Me, "返票受付場所を指定してください。")

            Me.DgvElectionList.Item(2, 33).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 33).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If

        If strHenpyoUketukeBasyo.Length < 1 Then
            datEdit.Add(New String() {"返票受付場所", "NULL"})
        Else
            datEdit.Add(New String() {"返票受付場所", GetSqlStringValue(strHenpyoUketukeBasyo)})
        End If
        Dim strHenpyoUketukeShoriHiduke As String = String.Empty  '返票受付処理日時
        strHenpyoUketukeShoriHiduke = CType(DgvElectionList.Item(2, 34).Value, String).Trim
        strHenpyoUketukeShoriHiduke = StrConv(strHenpyoUketukeShoriHiduke, VbStrConv.Narrow)
        If strHenpyoUketukeShoriHiduke.Length > 0 Then
            Dim bchk As Boolean = False
            bchk = IsDate(strHenpyoUketukeShoriHiduke)
            If bchk = False Then
                Me.ShowInformationBox(Me, "日時として使用できない値が入力されています。")

                Me.DgvElectionList.Item(2, 34).Style.BackColor = Color.Red
                Me.DgvElectionList.Item(2, 34).Selected = True
                Me.DgvElectionList.Select()
                Return False
            End If
        End If
        If str投票状態.Equals("3") And strHenpyoUketukeShoriHiduke.Length < 1 Then
            Me.ShowInformationBox(Me, "返票受付処理日時を指定してください。")

            Me.DgvElectionList.Item(2, 34).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 34).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strHenpyoUketukeShoriHiduke <> String.Empty Then
            ' dtHenpyoUketukeHiduke is reused for the processing date and time. Its earlier value
            ' was already turned into a string at the 返票受付日 step, so that entry does not change.
            dtHenpyoUketukeHiduke = DateTime.Parse(strHenpyoUketukeShoriHiduke)
        End If

        If strHenpyoUketukeShoriHiduke.Length < 1 Then
            datEdit.Add(New String() {"返票受付処理日時", "NULL"})
        Else
            datEdit.Add(New String() {"返票受付処理日時", GetSqlDateTimeValue(dtHenpyoUketukeHiduke)})
        End If

        Dim strHenpyoUketukeShoriPC As String = String.Empty      '返票受付処理端末
        ' The terminal is stored as typed after trimming, with no master lookup.
        strHenpyoUketukeShoriPC = CType(DgvElectionList.Item(2, 35).Value, String).Trim
        If str投票状態.Equals("3") And strHenpyoUketukeShoriPC.Length < 1 Then
            Me.ShowInformationBox(Me, "返票受付処理端末を指定してください。")

            Me.DgvElectionList.Item(2, 35).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 35).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If

        If strHenpyoUketukeShoriPC.Length < 1 Then
            datEdit.Add(New String() {"返票受付処理端末", "NULL"})
        Else
            datEdit.Add(New String() {"返票受付処理端末", GetSqlStringValue(strHenpyoUketukeShoriPC)})
        End If

        Return True

    End Function
    Private Function updateVoteInfoGetInput_7(ByRef str受付区分 As String, ByRef str投票状態 As String, ByRef str投票方法 As String, ByRef datEdit As ArrayList) As Boolean

        Dim strID As String = String.Empty
        Dim intKyohiRiyuID As String = String.Empty           '拒否理由コード
        intKyohiRiyuID = CType(DgvElectionList.Item(2, 36).Value, String).Trim
        ' The same lookup pattern is used with 拒否理由マスタ. The value is required only when 投票状態 is
        ' "5".
        strID = Me.getStrComboID("拒否理由マスタ", "c_key", "c_data", "c_key", intKyohiRiyuID)
        If str投票状態.Equals("5") And strID.Length < 1 Then
            Me.ShowInformationBox(Me, "拒否理由を指定してください。")

            Me.DgvElectionList.Item(2, 36).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 36).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strID.Length < 1 Then
            datEdit.Add(New String() {"拒否理由", "NULL"})
        Else
            datEdit.Add(New String() {"拒否理由", GetSqlStringValue(strID)})
        End If
        Dim intFuzaiKoufuBasyoNO As String = String.Empty         '不在交付施設番号
        Dim lngFuzaiKoufuIchigeShoriID As Long = 0                '不在交付一括処理ID値
        intFuzaiKoufuBasyoNO = CType(DgvElectionList.Item(2, 37).Value, String).Trim
        ' The facility is resolved through 施設マスタ on c_skey rather than c_key. It is required when
        ' 受付区分 is "12" and is written under the column 不在施設番号.
        strID = Me.getStrComboID("施設マスタ", "c_skey", "c_data", "c_skey", intFuzaiKoufuBasyoNO)
        If str受付区分.Equals("12") And strID.Length < 1 Then
            Me.ShowInformationBox(Me, "施設番号を指定してください。")

            Me.DgvElectionList.Item(2, 37).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 37).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strID.Length < 1 Then
            datEdit.Add(New String() {"不在施設番号", "NULL"})
        Else
            datEdit.Add(New String() {"不在施設番号", GetSqlStringValue(strID)})
        End If


        Dim strFuzaiKoufuIchigeShoriID As String = String.Empty   '不在交付一括処理ID
        ' The limit 2147483647 is Int32.MaxValue. Parsing as Long lets larger numbers be detected
        ' and rejected here instead of overflowing. The same constant also bounds the 受理 and 返票
        ' IDs below.
        Dim lngFuzaiKoufuIchigeShoriIDMax As Long = 2147483647
        strFuzaiKoufuIchigeShoriID = CType(DgvElectionList.Item(2, 38).Value, String)
        ' OrElse runs TryParse only when IsNumeric accepts the text. TryParse works on the
        ' narrowed text and allows thousands separators and a decimal point, so "12.0" parses but
        ' "12.5" fails because its fraction is not zero.
        If strFuzaiKoufuIchigeShoriID.Length > 0 AndAlso (Not IsNumeric(strFuzaiKoufuIchigeShoriID) OrElse Not Long.TryParse(StrConv(strFuzaiKoufuIchigeShoriID, VbStrConv.Narrow), System.Globalization.NumberStyles.Integer Or System.Globalization.NumberStyles.AllowThousands Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CurrentCulture, lngFuzaiKoufuIchigeShoriID)) Then
            Me.ShowInformationBox(Me, "不在交付一括処理IDの値を設定することはできません。")
            Me.DgvElectionList.Item(2, 38).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 38).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If

        ' The value written is the CType conversion of the cell text, and it overwrites the result
        ' TryParse produced.
        If strFuzaiKoufuIchigeShoriID.Length > 0 Then lngFuzaiKoufuIchigeShoriID = CType(strFuzaiKoufuIchigeShoriID, Long)
        ' Only the upper bound is checked. For example, 2147483648 passes the parse but is
        ' rejected here.
        If lngFuzaiKoufuIchigeShoriID > lngFuzaiKoufuIchigeShoriIDMax Then
            Me.ShowInformationBox(Me, "不在交付一括処理IDの値が最大値を超えております。")

            Me.DgvElectionList.Item(2, 38).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 38).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strFuzaiKoufuIchigeShoriID.Length < 1 Then
            datEdit.Add(New String() {"不在交付一括処理ID", "NULL"})
        Else
            ' The ID goes into the SQL unquoted, as the decimal text of the Long.
            datEdit.Add(New String() {"不在交付一括処理ID", lngFuzaiKoufuIchigeShoriID.ToString})
        End If

        Dim strFuzaiJuriIchigeShoriID As String = String.Empty   '不在受理一括処理ID値
        Dim lngFuzaiJuriIchigeShoriID As Long = 0                '不在受理一括処理ID
        strFuzaiJuriIchigeShoriID = CType(DgvElectionList.Item(2, 39).Value, String)
        ' The same two-step numeric check as the 交付 ID applies to the 受理 ID.
        If strFuzaiJuriIchigeShoriID.Length > 0 AndAlso (Not IsNumeric(strFuzaiJuriIchigeShoriID) OrElse Not Long.TryParse(StrConv(strFuzaiJuriIchigeShoriID, VbStrConv.Narrow), System.Globalization.NumberStyles.Integer Or System.Globalization.NumberStyles.AllowThousands Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CurrentCulture, lngFuzaiJuriIchigeShoriID)) Then
            Me.ShowInformationBox(Me, "不在受理一括処理IDの値を設定することはできません。")

            Me.DgvElectionList.Item(2, 39).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 39).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strFuzaiJuriIchigeShoriID.Length > 0 Then lngFuzaiJuriIchigeShoriID = CType(strFuzaiJuriIchigeShoriID, Long)
        ' The 受理 ID is bounded by the same 交付 maximum constant.
        If lngFuzaiJuriIchigeShoriID > lngFuzaiKoufuIchigeShoriIDMax Then
            Me.ShowInformationBox(Me, "不在受理一括処理IDの値が最大値を超えております")

            Me.DgvElectionList.Item(2, 39).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 39).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strFuzaiJuriIchigeShoriID.Length < 1 Then
            datEdit.Add(New String() {"不在受理一括処理ID", "NULL"})
        Else
            datEdit.Add(New String() {"不在受理一括処理ID", lngFuzaiJuriIchigeShoriID.ToString})
        End If

        Dim strFuzaiHenpyoIchigeShoriID As String = String.Empty  '不在返票一括処理ID値
        Dim lngFuzaiHenpyoIchigeShoriID As Long = 0               '不在返票一括処理ID
        strFuzaiHenpyoIchigeShoriID = CType(DgvElectionList.Item(2, 40).Value, String)
        ' The 返票 ID repeats the same parse, convert and upper-bound steps as the other two IDs.
        If strFuzaiHenpyoIchigeShoriID.Length > 0 AndAlso (Not IsNumeric(strFuzaiHenpyoIchigeShoriID) OrElse Not Long.TryParse(StrConv(strFuzaiHenpyoIchigeShoriID, VbStrConv.Narrow), System.Globalization.NumberStyles.Integer Or System.Globalization.NumberStyles.AllowThousands Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CurrentCulture, lngFuzaiHenpyoIchigeShoriID)) Then
            Me.ShowInformationBox(Me, "不在返票一括処理IDの値を設定することはできません。")

            Me.DgvElectionList.Item(2, 40).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 40).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strFuzaiHenpyoIchigeShoriID.Length > 0 Then lngFuzaiHenpyoIchigeShoriID = CType(strFuzaiHenpyoIchigeShoriID, Long)
        If lngFuzaiHenpyoIchigeShoriID > lngFuzaiKoufuIchigeShoriIDMax Then
            Me.ShowInformationBox(Me, "不在返票一括処理IDの値が最大値を超えております。")

            Me.DgvElectionList.Item(2, 40).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 40).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strFuzaiHenpyoIchigeShoriID.Length < 1 Then
            datEdit.Add(New String() {"不在返票一括処理ID", "NULL"})
        Else
            datEdit.Add(New String() {"不在返票一括処理ID", lngFuzaiHenpyoIchigeShoriID.ToString})
        End If

        Return True

    End Function
    Private Function updateVoteInfoGetInput_8(ByRef str受付区分 As String, ByRef str投票状態 As String, ByRef str投票方法 As String, ByRef datEdit As ArrayList) As Boolean

        Dim strCoounta As String = String.Empty                 'カウンタ
        ' lngCounta starts at Long.MinValue but is only assigned when the text is non-empty. The
        ' empty case writes NULL, so that start value never reaches datEdit.
        Dim lngCounta As Long = Long.MinValue                 'カウンタ
        Dim lngCountaMAX As Long = 2147483647                 'カウンタ最大値
        strCoounta = CType(DgvElectionList.Item(2, 41).Value, String).Trim
        ' The counter uses the same IsNumeric plus Long.TryParse check as the batch IDs.
        If strCoounta.Length > 0 AndAlso (Not IsNumeric(strCoounta) OrElse Not Long.TryParse(StrConv(strCoounta, VbStrConv.Narrow), System.Globalization.NumberStyles.Integer Or System.Globalization.NumberStyles.AllowThousands Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.CurrentCulture, lngCounta)) Then
            Me.ShowInformationBox(Me, "カウンタの値を設定することはできません。")

            Me.DgvElectionList.Item(2, 41).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 41).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strCoounta.Length > 0 Then lngCounta = CType(strCoounta, Long)
        ' The counter shares the Int32.MaxValue upper bound, with no lower bound checked.
        If lngCounta > lngCountaMAX Then
            Me.ShowInformationBox(Me, "カウンタの値が最大値を超えております。")

            Me.DgvElectionList.Item(2, 41).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 41).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        If strCoounta.Length < 1 Then
            datEdit.Add(New String() {"カウンタ", "NULL"})
        Else
            datEdit.Add(New String() {"カウンタ", lngCounta.ToString})
        End If
        Dim strYubinBango As String = String.Empty             '郵便番号
        Dim intYubinBango As Integer = Int32.MinValue
        strYubinBango = CType(DgvElectionList.Item(2, 42).Value, String).Trim
        ' The postal code is narrowed before parsing, so full-width digits are accepted.
        strYubinBango = StrConv(strYubinBango, VbStrConv.Narrow)
        If strYubinBango.Length > 0 Then
            ' A failed TryParseInteger leaves Int32.MinValue, which is below 0, so the range check
            ' rejects the value.
            If Not AppGlobal.Format.TryParseInteger(strYubinBango, intYubinBango) Then
                intYubinBango = Int32.MinValue
            End If
            ' The range 0 to 9999999 allows at most seven digits. For example, "1234567" passes
            ' and "12345678" fails.
            If intYubinBango < 0 Or intYubinBango > 9999999 Or Not IsNumeric(intYubinBango) Then
                Me.ShowInformationBox(Me, "郵便番号に使用できない値が入力されています。")

                Me.DgvElectionList.Item(2, 42).Style.BackColor = Color.Red
                Me.DgvElectionList.Item(2, 42).Selected = True
                Me.DgvElectionList.Select()
                Return False
            End If
        End If
        If strYubinBango.Length < 1 Then
            datEdit.Add(New String() {"滞在地転送先郵便番号", "NULL"})
        Else
            ' The narrowed text is stored quoted, not the parsed integer, so a leading zero such
            ' as in "0010001" is kept.
            datEdit.Add(New String() {"滞在地転送先郵便番号", GetSqlStringValue(strYubinBango)})
        End If

        Dim strJyusyo1 As String = String.Empty                '滞在地転送先住所１
        Dim strJyusyo2 As String = String.Empty                '滞在地転送先住所２
        ' The two address lines are only trimmed and not otherwise checked. Each one becomes NULL
        ' on its own when empty.
        strJyusyo1 = CType(DgvElectionList.Item(2, 43).Value, String).Trim
        strJyusyo2 = CType(DgvElectionList.Item(2, 44).Value, String).Trim

        ' A filled 住所１ does not require 住所２, and the reverse holds too.
        If strJyusyo1.Length < 1 Then
            datEdit.Add(New String() {"滞在地転送先住所１", "NULL"})
        Else
            datEdit.Add(New String() {"滞在地転送先住所１", GetSqlStringValue(strJyusyo1)})
        End If
        If strJyusyo2.Length < 1 Then
            datEdit.Add(New String() {"滞在地転送先住所２", "NULL"})
        Else
            datEdit.Add(New String() {"滞在地転送先住所２", GetSqlStringValue(strJyusyo2)})
        End If

        ' True means every cell in rows 41 to 44 passed and added its pair to datEdit.
        Return True

    End Function
#End Region
End Class
