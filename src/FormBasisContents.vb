Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>
''' 業務画面の基本フォーム
''' </summary>
''' <remarks>
''' メニューから開かれる画面に共通の処理を持ちます。
''' 機能番号(Index)、F12キーによる終了、バーコード設計マスタ、選挙人の検索SQL、操作ログ。
''' 選挙人の検索SQLでは、選挙人台帳を d、執行日IDマスタを m0 の別名で参照します。
''' </remarks>
Public Class FormBasisContents
    Inherits FormBasis

    ''' <summary>バーコードの選挙ID部分(2桁)の書式</summary>
    Public Const BARCODE_ELECTION_ID_FORMAT As String = "00"

    ''' <summary>異動事由種別</summary>
    Protected Enum ChangeKind As Integer
        削除 = 0
        追加 = 1
    End Enum

    ''' <summary>操作ログファイル名の先頭</summary>
    Private Const LOG_HEADER_ACTION As String = "oper"
    Private Const LOG_USERID_EMPTY As String = "(未設定)"
    Private Const LOG_KIND_ACTION As String = "操作"

#Region "公開変数"
    ''' <summary>選択された選挙人のデータ(選択一覧画面で選択、キャンセル時は Nothing)</summary>
    Public VoterDataRow As DataRow = Nothing
    ''' <summary>画面を開いた機能番号(FormIndex の値、メニュー以外から開いた場合は 0)</summary>
    Public Index As Integer = 0
#End Region

#Region "バーコード設計マスタ"
    ''' <summary>バーコードの項目(バーコード上の並び順)</summary>
    Protected Mstバーコード項目() As BarcodeItemKind = Nothing
    ''' <summary>バーコードの項目の書式(長さが桁数)</summary>
    Protected Mstバーコード書式() As String = Nothing
    ''' <summary>バーコードの項目を使用する場合、True</summary>
    Protected Mstバーコード項目使用可否() As Boolean = Nothing
    ''' <summary>名簿区分(Code)とバーコード上の文字(Text)</summary>
    Protected Mstバーコード名簿区分() As CodeItemInteger = Nothing
    ''' <summary>選挙人台帳に登録されたバーコードを使用する場合、True</summary>
    Protected IrregularBarcode As Boolean = False
    ''' <summary>バーコードの桁数(選挙ID、前後の付加文字を除く)</summary>
    Protected DigitNumBarcode As Integer = 0
#End Region

    Private mCloseTriggerKey As Keys = Keys.None

#Region "F12キーによる終了"
    ''' <summary>
    ''' 画面をキー入力で閉じた場合、そのキー(それ以外は Keys.None)
    ''' </summary>
    Public ReadOnly Property CloseTriggerKey() As Keys
        Get
            Return mCloseTriggerKey
        End Get
    End Property

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If Not e.Handled AndAlso e.KeyData = Keys.F12 Then
            e.Handled = True
            mCloseTriggerKey = e.KeyData
            Me.Close()
        End If
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        ' 閉じるのを取り消した場合、次の終了は改めて契機を記録する
        If e.Cancel Then
            mCloseTriggerKey = Keys.None
        End If
    End Sub
#End Region

#Region "バーコード設計マスタ"
    ''' <summary>
    ''' バーコード設計マスタを読み込む
    ''' </summary>
    ''' <returns>読み込めた場合、True</returns>
    Protected Function GetMasterDataBarcode() As Boolean
        ' Clearing first matters because IrregularBarcode is only ever set to True inside the loop
        ' below, so a reload must start from False and zero digits.
        DisposeMasterDataBarcode()

        ' Sorting by DataI puts the used items in their barcode position order, and CodeI breaks
        ' ties between equal positions.
        Dim strSql As String = "SELECT [CodeI],[DataI],[DataS] FROM [バーコード設計マスタ]" _
                             & " ORDER BY [DataI]ASC,[CodeI]ASC;"
        Dim datBarcode As DataTable = Nothing
        Try
            datBarcode = AppGlobal.DB.GetDataTable(strSql)

            Dim lstItem As New List(Of BarcodeItemKind)
            Dim lstFormat As New List(Of String)
            Dim lstUse As New List(Of Boolean)
            Dim intDigit As Integer = 0
            Dim intIrregularDigit As Integer = 0
            Dim strListKindFormat As String = Nothing

            ' 使用する項目(並び順あり)を先に、使用しない項目を後ろに並べる
            For Each bolUse As Boolean In New Boolean() {True, False}
                For Each row As DataRow In datBarcode.Rows
                    Dim intCode As Integer = GetInteger(row("CodeI"))
                    ' An item counts as used when its DataI holds any value, and the length of its
                    ' DataS format string is the number of digits it takes on the barcode.
                    Dim bolUsed As Boolean = Not IsDBNull(row("DataI"))
                    Dim strFormat As String = GetString(row("DataS"))
                    If bolUsed <> bolUse Then Continue For
                    ' The IRREGULAR row never enters the item arrays; when it is used, the whole
                    ' barcode is matched against the barcode stored in the voter ledger, and its
                    ' digit count is the length of its own format.
                    If intCode = BarcodeItemKind.IRREGULAR Then
                        If bolUsed Then
                            IrregularBarcode = True
                            intIrregularDigit = strFormat.Length
                        End If
                    ElseIf intCode >= BarcodeItemKind.投票区コード AndAlso intCode <= BarcodeItemKind.名簿区分 Then
                        lstItem.Add(CType(intCode, BarcodeItemKind))
                        lstFormat.Add(strFormat)
                        lstUse.Add(bolUsed)
                        If bolUsed Then
                            ' For example, used formats "000", "00", "00" and "00" give 3+2+2+2 =
                            ' 9 digits.
                            intDigit += strFormat.Length
                            ' The 名簿区分 format is kept so that list-kind keys can later be padded
                            ' to the same width.
                            If intCode = BarcodeItemKind.名簿区分 Then strListKindFormat = strFormat
                        End If
                    End If
                Next
            Next

            Mstバーコード項目 = lstItem.ToArray()
            Mstバーコード書式 = lstFormat.ToArray()
            Mstバーコード項目使用可否 = lstUse.ToArray()
            ' When the IRREGULAR item is used, its length replaces the sum of the individual item
            ' lengths.
            DigitNumBarcode = If(IrregularBarcode, intIrregularDigit, intDigit)

            ' 名簿区分はバーコード上ではその桁数に揃えたコードとする
            Dim lstListKind As New List(Of CodeItemInteger)
            ' The list-kind master is read only when 名簿区分 is a used barcode item; otherwise the
            ' mapping stays empty.
            If strListKindFormat IsNot Nothing Then
                strSql = "SELECT [c_key] FROM [名簿区分マスタ] ORDER BY [c_key]ASC;"
                Dim datListKind As DataTable = AppGlobal.DB.GetDataTable(strSql)
                For Each row As DataRow In datListKind.Rows
                    Dim strKey As String = GetString(row("c_key")).Trim()
                    Dim intKey As Integer
                    If Integer.TryParse(strKey, intKey) Then
                        ' With format "00", key "1" becomes Text "01" with Code 1; keys that are
                        ' not integers are skipped, so a barcode part cannot map back to them.
                        lstListKind.Add(New CodeItemInteger(strKey.PadLeft(strListKindFormat.Length, "0"c), intKey))
                    End If
                Next
                datListKind.Dispose()
            End If
            Mstバーコード名簿区分 = lstListKind.ToArray()

            Return True
        Catch ex As Exception
            ' strSql holds whichever query was running, so when the list-kind read fails the
            ' message shows the second query.
            ShowErrorBox(AppGlobal.User, "バーコード設計情報の取得中にエラーが発生しました。", ex, strSql)
            ' Partly filled arrays are discarded, which leaves DigitNumBarcode at 0, so
            ' CheckBarcodeSearch rejects every barcode until a successful reload.
            DisposeMasterDataBarcode()
            Return False
        Finally
            If datBarcode IsNot Nothing Then datBarcode.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' バーコード設計マスタの内容を破棄する
    ''' </summary>
    Protected Sub DisposeMasterDataBarcode()
        ' Empty arrays are used rather than Nothing, so the loops over these arrays simply run
        ' zero times.
        Mstバーコード項目 = New BarcodeItemKind() {}
        Mstバーコード書式 = New String() {}
        Mstバーコード項目使用可否 = New Boolean() {}
        Mstバーコード名簿区分 = New CodeItemInteger() {}
        IrregularBarcode = False
        DigitNumBarcode = 0
    End Sub
#End Region

#Region "選挙人の検索"
    ''' <summary>
    ''' バーコードから検索条件を作成する
    ''' </summary>
    ''' <param name="txtBarcode">バーコードの入力欄</param>
    ''' <param name="isAbsentAccept">不在者投票の受理画面の場合、True(選挙IDの読み取り)</param>
    ''' <param name="strWhere">検索条件(追加する)</param>
    ''' <param name="strOrder">並び順(追加する)</param>
    ''' <param name="intElectionID">バーコードに選挙IDがある場合、その値</param>
    ''' <returns>条件を作成できた場合、True</returns>
    Protected Function CheckBarcodeSearch(ByVal txtBarcode As ControlBasisTextbox, ByVal isAbsentAccept As Boolean, ByRef strWhere As String, ByRef strOrder As String, ByRef intElectionID As Integer) As Boolean
        ' The configured prefix and suffix are removed only when they are present; for prefix "A"
        ' and suffix "B", the input "A012030405B" becomes "012030405".
        Dim strCode As String = txtBarcode.Text.Trim()
        Dim strBefore As String = If(AppGlobal.System.BarcodeCharBefore, String.Empty)
        Dim strAfter As String = If(AppGlobal.System.BarcodeCharAfter, String.Empty)
        If strBefore.Length > 0 AndAlso strCode.StartsWith(strBefore) Then
            strCode = strCode.Substring(strBefore.Length)
        End If
        If strAfter.Length > 0 AndAlso strCode.EndsWith(strAfter) Then
            strCode = strCode.Substring(0, strCode.Length - strAfter.Length)
        End If

        ' A DigitNumBarcode of 0 (not loaded or failed to load) rejects every input. A longer
        ' input is accepted, because the characters past DigitNumBarcode may hold the election ID.
        If DigitNumBarcode < 1 OrElse strCode.Length < DigitNumBarcode Then
            AppGlobal.Msg.Show(Me, MessageID.SEARCHINFコード桁数不正)
            txtBarcode.Select()
            Return False
        End If

        Dim strCondition As String = String.Empty
        If IrregularBarcode Then
            ' Only the first DigitNumBarcode characters are compared, as a string, with the
            ' registered barcode column.
            strCondition = "d.[バーコード]=" & GetSqlStringValue(strCode.Substring(0, DigitNumBarcode))
        Else
            ' intPos walks through the code; unused items take no digits because the loader sorted
            ' them after the used ones. For example, formats "000", "00", "00" and "00" split
            ' "012030405" into "012", "03", "04" and "05".
            Dim intPos As Integer = 0
            For i As Integer = 0 To Mstバーコード項目.Length - 1
                If Mstバーコード項目使用可否(i) Then
                    Dim strPart As String = strCode.Substring(intPos, Mstバーコード書式(i).Length)
                    intPos += Mstバーコード書式(i).Length
                    If Mstバーコード項目(i) = BarcodeItemKind.名簿区分 Then
                        ' バーコード上の文字を名簿区分に戻す
                        Dim strListKind As String = Nothing
                        ' The barcode text is mapped back to its list-kind code; when no entry
                        ' matches, strPart becomes Nothing and the barcode is rejected below.
                        For Each item As CodeItemInteger In Mstバーコード名簿区分
                            If item.Text.Equals(strPart) Then
                                ' The condition uses the integer code's text, so the padded "01"
                                ' turns into "1".
                                strListKind = item.Code.ToString()
                                Exit For
                            End If
                        Next
                        strPart = strListKind
                    End If
                    ' GetNumberSearchSql appends each part to strCondition with AND, so all parts
                    ' must match together.
                    If strPart Is Nothing OrElse Not GetNumberSearchSql(Mstバーコード項目(i), strPart, strCondition) Then
                        AppGlobal.Msg.Show(Me, MessageID.SEARCHINF名簿番号入力不正)
                        txtBarcode.Select()
                        Return False
                    End If
                End If
            Next
        End If

        ' バーコードの後ろの選挙ID
        Dim bolUseElectionID As Boolean = False
        ' Any other setting leaves the election ID unread.
        Select Case AppGlobal.System.BarcodeUseElectionID
            Case UseIDKind.ALWAYS
                bolUseElectionID = True
            Case UseIDKind.ABSENCEUSE
                bolUseElectionID = isAbsentAccept
        End Select
        ' The election ID takes the two characters right after the voter digits; a rest of "03X"
        ' sets intElectionID to 3. A rest that is shorter or not numeric leaves the caller's value
        ' unchanged.
        Dim strRest As String = strCode.Substring(DigitNumBarcode)
        Dim intID As Integer
        If bolUseElectionID AndAlso strRest.Length >= BARCODE_ELECTION_ID_FORMAT.Length Then
            If Integer.TryParse(strRest.Substring(0, BARCODE_ELECTION_ID_FORMAT.Length), intID) Then
                intElectionID = intID
            End If
        End If

        ' The barcode condition is ANDed onto whatever the caller has already put in strWhere.
        If strWhere.Length > 0 Then strWhere &= " AND "
        strWhere &= strCondition
        ' AddSqlOrderString keeps any column the caller already placed in strOrder at its existing
        ' position and direction.
        strOrder = AddSqlOrderString(strOrder, "d.[投票区コード]ASC,d.[簿冊番号]ASC,d.[頁番号]ASC,d.[行番号]ASC")
        Return True
    End Function

    ''' <summary>
    ''' カナ氏名と生年月日から検索条件を作成する
    ''' </summary>
    ''' <param name="frmOwner">メッセージを表示するフォーム</param>
    ''' <param name="txtKana">カナ氏名(前方一致、全角・半角どちらのカナでも一致)</param>
    ''' <param name="txtBirthday">生年月日</param>
    ''' <returns>入力に誤りがない場合、True(入力がない場合も True で条件は追加しない)</returns>
    Protected Function CheckKanaSearch(ByVal frmOwner As Form, ByVal txtKana As ControlBasisTextbox, ByVal txtBirthday As ControlBasisTextboxDate, ByRef strWhere As String, ByRef strOrder As String) As Boolean
        ' Messages go to frmOwner when it is a FormBasis and to this form otherwise, while focus
        ' still moves to the given text boxes.
        Dim frmMessage As FormBasis = Me
        If TypeOf frmOwner Is FormBasis Then frmMessage = DirectCast(frmOwner, FormBasis)

        Dim strKana As String = String.Empty
        If txtKana IsNot Nothing Then strKana = txtKana.Text.Trim()
        Dim strBirthday As String = String.Empty
        If txtBirthday IsNot Nothing Then strBirthday = txtBirthday.Text.Trim()

        Dim strCondition As String = String.Empty
        ' The birthday accepts every form that AppGlobal.Format.TryParseDate reads; for example,
        ' "R6.1.2" becomes 20240102 under the built-in eras.
        If strBirthday.Length > 0 Then
            Dim datBirthday As Date
            If Not AppGlobal.Format.TryParseDate(strBirthday, datBirthday) Then
                AppGlobal.Msg.Show(frmMessage, MessageID.SEARCHINF日付不正, "生年月日")
                txtBirthday.Select()
                Return False
            End If
            ' 生年月日は整数の年月日(yyyyMMdd)で登録されている
            strCondition = "d.[生年月日]=" & datBirthday.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
        End If

        If strKana.Length > 0 Then
            ' StrConv turns hiragana into katakana, and both the narrow and the wide forms are
            ' searched, so the input matches names stored in either width.
            Dim strNarrow As String = StrConv(strKana, VbStrConv.Katakana Or VbStrConv.Narrow)
            Dim strWide As String = StrConv(strKana, VbStrConv.Katakana Or VbStrConv.Wide)
            If strCondition.Length > 0 Then strCondition &= " AND "
            strCondition &= "(d.[カナ氏名] LIKE " & GetSqlOutWild(strNarrow, 1) _
                          & " OR d.[カナ氏名] LIKE " & GetSqlOutWild(strWide, 1) & ")"
        End If

        ' When neither field holds input, the method returns True without touching strWhere or
        ' strOrder, so callers must check whether any condition was added.
        If strCondition.Length > 0 Then
            If strWhere.Length > 0 Then strWhere &= " AND "
            strWhere &= strCondition
            strOrder = AddSqlOrderString(strOrder, "d.[カナ氏名]ASC,d.[生年月日]ASC")
        End If
        Return True
    End Function

    ''' <summary>
    ''' 名簿番号の項目の検索条件を追加する
    ''' </summary>
    ''' <param name="enmKind">項目</param>
    ''' <param name="strValue">入力値</param>
    ''' <param name="strWhere">検索条件(追加する)</param>
    ''' <returns>値が項目に使用できない場合、False</returns>
    Protected Function GetNumberSearchSql(ByVal enmKind As BarcodeItemKind, ByVal strValue As String, ByRef strWhere As String) As Boolean
        Dim strCondition As String
        Dim intValue As Integer
        Dim lngValue As Long
        ' The value is trimmed, so padded barcode or text-box parts compare without their
        ' surrounding spaces.
        strValue = strValue.Trim()
        Select Case enmKind
            Case BarcodeItemKind.投票区コード
                If strValue.Length < 1 Then Return False
                ' The polling-district code is compared as text and padded to the configured
                ' width; "12" with a width of 3 becomes "012", and a width of 0 leaves the value
                ' as typed.
                Dim intDigit As Integer = AppGlobal.System.PlacePollsCode
                If intDigit > 0 Then strValue = strValue.PadLeft(intDigit, "0"c)
                strCondition = "d.[投票区コード]=" & GetSqlStringValue(strValue)
            Case BarcodeItemKind.簿冊番号, BarcodeItemKind.頁番号, BarcodeItemKind.行番号, BarcodeItemKind.性別コード, BarcodeItemKind.執行日ID
                ' NumberStyles.None rejects signs, spaces and separators, so "-1" fails, while
                ' leading zeros are allowed: "007" gives 7.
                If Not Integer.TryParse(strValue, NumberStyles.None, CultureInfo.InvariantCulture, intValue) Then Return False
                Select Case enmKind
                    Case BarcodeItemKind.簿冊番号
                        strCondition = "d.[簿冊番号]=" & intValue.ToString()
                    Case BarcodeItemKind.頁番号
                        strCondition = "d.[頁番号]=" & intValue.ToString()
                    Case BarcodeItemKind.行番号
                        strCondition = "d.[行番号]=" & intValue.ToString()
                    Case BarcodeItemKind.性別コード
                        strCondition = "d.[性別]=" & intValue.ToString()
                    ' 執行日ID is compared against the joined m0 alias, so the condition works only
                    ' inside a query that joins 執行日IDマスタ as m0, as GetSearchPersonSql does.
                    Case Else
                        strCondition = "m0.[CodeI]=" & intValue.ToString()
                End Select
            Case BarcodeItemKind.個人番号
                ' The personal number is parsed as a Long, so values beyond the Integer range
                ' still work.
                If Not Long.TryParse(strValue, NumberStyles.None, CultureInfo.InvariantCulture, lngValue) Then Return False
                strCondition = "d.[個人番号]=" & lngValue.ToString()
            Case BarcodeItemKind.名簿区分
                If strValue.Length < 1 Then Return False
                strCondition = "d.[名簿区分]=" & GetSqlStringValue(strValue)
            ' Any other kind, IRREGULAR included, makes the caller report invalid input.
            Case Else
                Return False
        End Select

        If strWhere.Length > 0 Then strWhere &= " AND "
        strWhere &= strCondition
        Return True
    End Function

    ''' <summary>
    ''' 選挙人の検索結果の最大件数を取得する
    ''' </summary>
    Protected Function GetSearchPersonMax() As Integer
        Return GetSearchPersonMax(True)
    End Function
    ''' <param name="bolUseLimit">受付画面の検索結果最大値で制限する場合、True(False は制限なし)</param>
    Protected Function GetSearchPersonMax(ByVal bolUseLimit As Boolean) As Integer
        If Not bolUseLimit Then
            ' Integer.MaxValue - 1 is the value GetSearchPersonSql reads as "no TOP clause".
            Return Integer.MaxValue - 1
        End If
        ' A setting of zero or below still yields a limit of 1.
        Return Math.Max(1, AppGlobal.System.AcceptSearchMax)
    End Function

    ''' <summary>
    ''' 選挙人の検索SQLを作成する
    ''' </summary>
    ''' <param name="intMax">最大件数(超えたことが分かるように1件多く取得する)</param>
    ''' <param name="strWhere">検索条件</param>
    ''' <param name="strOrder">並び順</param>
    Protected Function GetSearchPersonSql(ByVal intMax As Integer, ByVal strWhere As String, ByVal strOrder As String) As String
        Dim sb As New StringBuilder()
        sb.Append("SELECT ")
        ' With intMax at 100 the query asks for TOP 101, so 101 returned rows tell the caller the
        ' limit was exceeded; values of Integer.MaxValue - 1 and above add no TOP, which also
        ' keeps intMax + 1 from overflowing.
        If intMax < Integer.MaxValue - 1 Then
            sb.Append("TOP ").Append((intMax + 1).ToString()).Append(" ")
        End If
        sb.Append("d.*,m0.[CodeI]AS[執行日ID],m1.[c_data]AS[名簿区分T],m2.[c_data]AS[選挙人属性T]")
        sb.Append(" FROM ((([選挙人台帳] d")
        ' The outer joins keep voters that have no matching master row; the joined columns are
        ' then null.
        sb.Append(" LEFT OUTER JOIN [執行日IDマスタ] m0 ON d.[執行日]=m0.[DataD])")
        sb.Append(" LEFT OUTER JOIN [名簿区分マスタ] m1 ON d.[名簿区分]=m1.[c_key])")
        sb.Append(" LEFT OUTER JOIN [選挙人属性マスタ] m2 ON d.[選挙人属性]=m2.[c_key])")

        ' The system-kind restriction is always applied, and the caller's condition is wrapped in
        ' parentheses so an OR inside it cannot widen the restriction.
        Dim strRestrict As String = getSearchPersonSqlListRestrict()
        Dim strCondition As String = If(strWhere, String.Empty).Trim()
        If strRestrict.Length > 0 AndAlso strCondition.Length > 0 Then
            sb.Append(" WHERE ").Append(strRestrict).Append(" AND (").Append(strCondition).Append(")")
        ElseIf strRestrict.Length > 0 Then
            sb.Append(" WHERE ").Append(strRestrict)
        ElseIf strCondition.Length > 0 Then
            sb.Append(" WHERE ").Append(strCondition)
        End If

        ' 同順位の行の並びを一定にするため、氏名と個人の鍵を常に最後に加える
        sb.Append(" ORDER BY ")
        ' The caller's order columns come first; a caller column that repeats one of these keeps
        ' the caller's direction.
        sb.Append(AddSqlOrderString(strOrder, "d.[カナ氏名]ASC,d.[生年月日]ASC,d.[個人番号]ASC,d.[名簿区分]ASC,d.[執行日]ASC"))
        sb.Append(";")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' システムの種類で検索する名簿区分を制限する条件(制限しない場合は空文字)
    ''' </summary>
    Private Function getSearchPersonSqlListRestrict() As String
        ' Any system kind not listed here gets no list-kind restriction.
        Select Case AppGlobal.System.SystemData
            Case SystemDataKind.一般
                Return "d.[名簿区分] IN('0','9')"
            Case SystemDataKind.農業委員会
                Return "d.[名簿区分]='1'"
            Case SystemDataKind.海区
                Return "d.[名簿区分]='2'"
            Case SystemDataKind.財産区
                Return "d.[名簿区分]='3'"
            Case SystemDataKind.土地改良区
                Return "d.[名簿区分]='4'"
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' 並び順に項目を追加する(既にある列は追加しない)
    ''' </summary>
    ''' <param name="strOrder">現在の並び順(空でもよい)</param>
    ''' <param name="strAdd">追加する並び順("d.[列]ASC,…")</param>
    Protected Function AddSqlOrderString(ByVal strOrder As String, ByVal strAdd As String) As String
        ' The first occurrence of a column wins: "d.[カナ氏名]ASC" plus "d.[カナ氏名]DESC,d.[生年月日]ASC"
        ' gives "d.[カナ氏名]ASC,d.[生年月日]ASC".
        Dim lstItems As New List(Of String)
        Dim lstColumns As New List(Of String)
        For Each strList As String In New String() {strOrder, strAdd}
            ' Nothing lists and empty items are skipped, so either argument may be empty.
            If strList Is Nothing Then Continue For
            For Each strItem As String In strList.Split(","c)
                strItem = strItem.Trim()
                If strItem.Length < 1 Then Continue For
                ' Columns are compared with their direction removed and in upper case, so "d.[頁番号]
                ' desc" counts as a duplicate of "d.[頁番号]ASC".
                Dim strColumn As String = getOrderColumn(strItem)
                If Not lstColumns.Contains(strColumn) Then
                    lstColumns.Add(strColumn)
                    lstItems.Add(strItem)
                End If
            Next
        Next
        Return String.Join(",", lstItems.ToArray())
    End Function

    ''' <summary>
    ''' 並び順の項目から列名の部分(ASC/DESC を除く)を取得する
    ''' </summary>
    Private Shared Function getOrderColumn(ByVal strItem As String) As String
        ' Only one trailing ASC or DESC is removed; an item without a direction is kept whole.
        Dim strColumn As String = strItem.ToUpperInvariant()
        For Each strSuffix As String In New String() {"ASC", "DESC"}
            If strColumn.EndsWith(strSuffix) Then
                strColumn = strColumn.Substring(0, strColumn.Length - strSuffix.Length)
                Exit For
            End If
        Next
        Return strColumn.Trim()
    End Function
#End Region

#Region "マスタ値"
    ''' <summary>
    ''' この画面(Index)に当てはまる行を選ぶ。画面の番号の行を優先し、なければ共通(空欄)の行。
    ''' </summary>
    ''' <param name="rows">候補の行</param>
    ''' <param name="strKeyColumn">画面の番号を持つ列</param>
    ''' <returns>選んだ行の位置(該当なしは -1)</returns>
    Protected Function GetIndex(ByVal rows() As DataRow, ByVal strKeyColumn As String) As Integer
        ' The screen number is compared as text with each trimmed key. With Index 3, the keys "",
        ' "5" and "3" give 2, and the keys "", "5" give 0 (the first blank row).
        Dim strIndex As String = Index.ToString()
        Dim intCommon As Integer = -1
        For i As Integer = 0 To rows.Length - 1
            Dim strKey As String = GetString(rows(i)(strKeyColumn)).Trim()
            If strKey.Equals(strIndex) Then
                Return i
            End If
            ' Only the first blank key is remembered, and an exact match found later still takes
            ' precedence.
            If strKey.Length < 1 AndAlso intCommon < 0 Then
                intCommon = i
            End If
        Next
        Return intCommon
    End Function

    ''' <summary>
    ''' 名簿区分の値を ElectionListKind にする(該当なしは NONE)
    ''' </summary>
    Protected Function GetListKind(ByVal objValue As Object) As ElectionListKind
        Dim intCode As Integer = GetInteger(objValue)
        ' Any integer that is not a defined ElectionListKind member, including whatever GetInteger
        ' returns for unusable input, maps to NONE.
        If [Enum].IsDefined(GetType(ElectionListKind), intCode) Then
            Return CType(intCode, ElectionListKind)
        End If
        Return ElectionListKind.NONE
    End Function
#End Region

#Region "操作ログ"
    ''' <summary>
    ''' 画面の操作ログを出力する
    ''' </summary>
    ''' <param name="usrAccount">操作ユーザー</param>
    ''' <param name="strDispName">画面と操作の名称</param>
    ''' <param name="strResult">押されたキーと入力内容</param>
    ''' <remarks>
    ''' エラーログと同じフォルダに、oper + 年月日 + 端末名 + .log の名前で1行ずつ追記します。
    ''' 出力できなくても画面の処理は続けます。
    ''' </remarks>
    Protected Sub OutputFormActionLog(ByVal usrAccount As UserAccount, ByVal strDispName As String, ByVal strResult As String)
        Dim logText As New ErrorLogText()
        ' The invariant culture keeps the separators of the timestamp fixed whatever the machine's
        ' regional settings are.
        logText.OccurTime = Date.Now.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
        logText.OperateID = LOG_USERID_EMPTY
        If usrAccount IsNot Nothing AndAlso Not String.IsNullOrEmpty(usrAccount.UserID) Then
            logText.OperateID = usrAccount.UserID
        End If
        logText.ErrorKind = LOG_KIND_ACTION
        logText.MessageTitle = strDispName
        logText.MessageText = strResult

        ' Only IO and access errors are swallowed, so the screen carries on; any other exception
        ' still reaches the caller.
        Try
            Dim strDirPath As String = Nothing
            If AppGlobal.System IsNot Nothing Then strDirPath = AppGlobal.System.ErrorLogDirFullPath
            strDirPath = MessageDialogError.ReadyLogDirectory(strDirPath)
            ' When ReadyLogDirectory returns Nothing, no log line is written at all.
            If strDirPath Is Nothing Then Return
            ' The name is oper, then yyyyMMdd, then the upper-cased terminal name, so each
            ' terminal gets one file per day; a terminal name of Nothing adds nothing.
            Dim strFileName As String = LOG_HEADER_ACTION _
                                      & Date.Now.ToString("yyyyMMdd", CultureInfo.InvariantCulture) _
                                      & If(AppGlobal.Terminal.ComputerName, String.Empty).Trim().ToUpper() & ".log"
            ' AppendAllText creates the file on the first write of the day and adds one record per
            ' call.
            File.AppendAllText(Path.Combine(strDirPath, strFileName), logText.ToLogText() & Environment.NewLine, Encoding.UTF8)
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try
    End Sub
#End Region

End Class
