' Finds a voter's vote record for correction and loads it into the form. searchElection either
' checks the search boxes on the form or, when asked to reuse the previous key, writes the stored
' key values back into the same boxes and runs the SQL saved from the last successful search. It
' builds a WHERE clause from numeric, kana and birthday conditions, and GetSearchCreateSQL joins
' that with the ledger, vote and master tables. A single hit is used directly, and several hits go
' to a picker dialog that sets VoteInfo. The selected row then fills the panels, the sex-coloured
' border and the mKey/mstrKey fields that the reuse path depends on.
Partial Public Class 情報修正_投票情報修正
    Inherits 情報修正_Basis

#Region "メンバー"

    ''メニューFROM利用　選択されている選挙者のDataRow

    ''性別の枠線の太さ

    ''バーコードでの取得キー

    ''前回の検索結果の記録

    ''履歴ボタン制御用フラグ（有効なら、１回は有効にする）

#End Region

#Region "投票情報の読み込み"
    ''' <summary>
    ''' 検索条件から、投票データを読み込み
    ''' 戻り　True:読込成功
    ''' </summary>
    ''' <param name="bolSaveKeyUse"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function searchElection(ByRef bolSaveKeyUse As Boolean) As Boolean

        ' Only a target for TryParseInteger; the parsed number is never used.
        Dim tmpVal As Integer
        Dim rtnFlag As Boolean = True           '関数戻り値

        '条件値
        Dim ptnPersonNum As Long = Long.MinValue    '個人番号
        ' Empty string, MinValue and Nothing act as "no condition". The three values here are
        ' filled only on the reuse path, from the key saved by the last success.
        Dim ptnListKind As String = String.Empty   '名簿区分
        Dim ptnExeDay As DateTime = DateTime.MinValue   '執行日

        Dim ptnPollsCode As ControlBasisTextbox = Nothing   '投票区番号
        Dim ptnBookNum As ControlBasisTextbox = Nothing     '簿冊
        Dim ptnPageNum As ControlBasisTextbox = Nothing     '頁
        Dim ptnLineNum As ControlBasisTextbox = Nothing     '行
        Dim ptnSexCode As ControlBasisTextbox = Nothing     '性別
        Dim ptnExeDayID As ControlBasisTextbox = Nothing     '執行日ID
        Dim ptnNameKana As ControlBasisTextbox = Nothing    'カナ氏名
        Dim ptnBirthday As DateTime = DateTime.MinValue     '生年月日
        Dim ptnBirthdayJpYear As ControlBasisTextboxDate = Nothing

        Dim checkSexCode As String = String.Empty

        ' When reusing, the mKey controls are the form's own text boxes, stored at the end of a
        ' previous successful search. Writing the mstrKey strings into them refills the form with
        ' the values of the record that was selected then.
        If bolSaveKeyUse Then

            ''ログ用に記録している前回の検索条件を上書き
            ptnPersonNum = Me.mKeyPersonNumber
            ptnListKind = Me.mKeyListKindCode
            ptnExeDay = Me.mKeyExecuteDay
            ptnPollsCode = Me.mKeyPollsCode
            ptnBookNum = Me.mKeyBookNum
            ptnPageNum = Me.mKeyPageNum
            ptnLineNum = Me.mKeyLineNum
            ptnSexCode = Me.mKeySexCode
            ptnExeDayID = Me.mKeyExeDayID
            ptnNameKana = Me.mKeyNameKana
            ptnBirthdayJpYear = Me.mKeyBirthday

            ptnPollsCode.Text = Me.mstrKeyPollsCode
            ptnBookNum.Text = Me.mstrKeyBookNum
            ptnPageNum.Text = Me.mstrKeyPageNum
            ptnLineNum.Text = Me.mstrKeyLineNum
            ptnSexCode.Text = Me.mstrKeySexCode
            ptnExeDayID.Text = Me.mstrKeyExeDayID
            ptnNameKana.Text = Me.mstrKeyNameKana
            ptnBirthdayJpYear.Text = Me.mstrKeyBirthday

        Else

            Dim bolInputFlg As Boolean


            ''◆全く入力なしにはせない
            bolInputFlg = False
            ' Rejects a search with every box blank. Any single non-blank box is enough to pass
            ' this check.
            If TxtPollsCode.Text.Trim.Length = 0 _
               And TxtBookNum.Text.Trim.Length = 0 _
               And TxtPageNum.Text.Trim.Length = 0 _
               And TxtPageNum.Text.Trim.Length = 0 _
               And TxtLineNum.Text.Trim.Length = 0 _
               And TxtSexCode.Text.Trim.Length = 0 _
               And TxtExeDayID.Text.Trim.Length = 0 _
               And TxtNameKana.Text.Trim.Length = 0 _
               And TxtBirthday.Text.Trim.Length = 0 Then
                ShowInformationBox(Me, "検索条件を指定してください。")
                setActiveFocus()
                rtnFlag = False
            End If

            TxtPollsCode.Text = TxtPollsCode.Text.Trim()

            ''性別は数値に。
            If rtnFlag Then
                checkSexCode = TxtSexCode.Text.Trim()
                ' A blank sex code is allowed, but a non-blank one must parse as an integer; for
                ' example, "x" shows the message and focuses the box.
                If checkSexCode.Length > 0 AndAlso Not AppGlobal.Format.TryParseInteger(checkSexCode, tmpVal) Then
                    ShowInformationBox(Me, LblSexCode.Text & "に使用できない値が入力されています。")
                    TxtSexCode.Select()
                    rtnFlag = False
                End If
            End If

            ''執行日ID
            If rtnFlag Then
                checkSexCode = TxtExeDayID.Text.Trim()
                If checkSexCode.Length > 0 AndAlso Not AppGlobal.Format.TryParseInteger(checkSexCode, tmpVal) Then
                    ShowInformationBox(Me, LblExeDayID.Text & "に使用できない値が入力されています。")
                    TxtExeDayID.Select()
                    rtnFlag = False
                End If
            End If

            ''氏名（カナ）
            If rtnFlag Then
                checkSexCode = TxtNameKana.Text.Trim()
                If Not bolInputFlg Then
                    bolInputFlg = checkSexCode.Length > 0
                End If
            End If

            ''生年月日
            Dim checkDate As String = TxtBirthday.Text.Trim()
            ' The parsed date lands in ptnBirthday. An unparsable birthday stops the search the
            ' same way as the numeric checks.
            If rtnFlag AndAlso checkDate.Length > 0 AndAlso Not AppGlobal.Format.TryParseDate(checkDate, ptnBirthday) Then
                ShowInformationBox(Me, "生年月日に日付として使用できない値が入力されています。")
                TxtBirthday.Select()
                rtnFlag = False
            End If

            If rtnFlag Then
                ' The form's text boxes become the condition sources only if every check passed;
                ' otherwise they stay Nothing and the function returns below.
                ptnPollsCode = TxtPollsCode
                ptnBookNum = TxtBookNum
                ptnPageNum = TxtPageNum
                ptnLineNum = TxtLineNum
                ptnSexCode = TxtSexCode
                ptnExeDayID = TxtExeDayID
                ptnNameKana = TxtNameKana
                ptnBirthdayJpYear = TxtBirthday
            End If


            ''◆

        End If


        ' Validation failures return here, before the form is disabled, so no UI state needs
        ' restoring.
        If Not rtnFlag Then
            Return rtnFlag
        End If


        Dim sarchCond_Str As String
        Dim intMax As Integer

        'フォーカス制御・ボタン無効化
        Me.Enabled = False
        'カーソル制御・ボタン無効化
        Me.Cursor = Cursors.WaitCursor
        ' The form stays disabled with a wait cursor until the end of the method. Every early
        ' return after this point must undo these three settings.
        Me.UseWaitCursor = True


        ''まず個人情報をクリア
        Me.VoteInfo = Nothing


        '' ''◆
        If AppGlobal.DB Is Nothing Then
            ' Both database checks give up before any SQL is built and restore the UI first.
            ShowErrorBox(AppGlobal.User, "データベース接続用クラスが準備されていません。")
            UseWaitCursor = False
            Cursor = Cursors.Default
            Enabled = True
            Return False
        End If
        If Not AppGlobal.DB.IsCreated() Then
            ShowErrorBox(AppGlobal.User, "データベース接続が行われていません。")
            UseWaitCursor = False
            Cursor = Cursors.Default
            Enabled = True
            Return False
        End If

        '' ''◆

        sarchCond_Str = String.Empty
        '=========================================================================================================================================
        ''('ランダム処理の為Sw_JuzSeq'条件は、追加せず
        Dim intErrColS As Integer = -1
        Dim strErrMsgS As String = Nothing

        Dim strSQL As String = Nothing

        ' Parallel lists: index i in vctPartsList pairs with the item kind at index i in
        ' vctDataTypeList, which tells GetNumberSearchSql how to read that box.
        Dim vctPartsList As New ArrayList
        Dim vctDataTypeList As New ArrayList

        If Not ptnPollsCode.Equals(Nothing) Then
            If ptnPollsCode.Text.Length > 0 Then
                ' Zero-pads in place, so the box itself shows the padded code. For example, a
                ' width of 3 turns "5" into "005".
                ptnPollsCode.Text = ptnPollsCode.Text.PadLeft(AppGlobal.System.PlacePollsCode, "0"c)
                vctPartsList.Add(ptnPollsCode)
                vctDataTypeList.Add(BarcodeItemKind.投票区コード)
            End If
        End If

        If Not ptnBookNum.Equals(Nothing) Then
            vctPartsList.Add(ptnBookNum)
            vctDataTypeList.Add(BarcodeItemKind.簿冊番号)
        End If
        If Not ptnPageNum.Equals(Nothing) Then
            vctPartsList.Add(ptnPageNum)
            vctDataTypeList.Add(BarcodeItemKind.頁番号)
        End If
        If Not ptnLineNum.Equals(Nothing) Then
            vctPartsList.Add(ptnLineNum)
            vctDataTypeList.Add(BarcodeItemKind.行番号)
        End If
        If Not ptnSexCode.Equals(Nothing) Then
            vctPartsList.Add(ptnSexCode)
            vctDataTypeList.Add(BarcodeItemKind.性別コード)
        End If
        If Not ptnExeDayID.Equals(Nothing) Then
            vctPartsList.Add(ptnExeDayID)
            vctDataTypeList.Add(BarcodeItemKind.執行日ID)
        End If

        Dim i As Integer
        Dim strWork As String
        For i = 0 To vctPartsList.Count - 1
            ' Blank boxes add no condition. The first value GetNumberSearchSql rejects stops the
            ' loop and fails the search.
            strWork = CType(vctPartsList(i), TextBox).Text.Trim
            If strWork.Length > 0 Then
                If Not GetNumberSearchSql(CType(vctDataTypeList(i), BarcodeItemKind), strWork, sarchCond_Str) Then
                    intErrColS = i
                    strErrMsgS = "使用できない値が入力されています。"
                    rtnFlag = False
                    Exit For
                End If
            End If
        Next i

        'フリガナ入力チェック
        Dim orderCondStr As String = String.Empty
        If rtnFlag Then
            ' Runs only if the numeric conditions were accepted, and may add both a WHERE part and
            ' an ORDER BY part for kana and birthday.
            rtnFlag = CheckKanaSearch(Me, ptnNameKana, ptnBirthdayJpYear, sarchCond_Str, orderCondStr)
        End If

        If Not rtnFlag Then
            rtnFlag = False
        End If

        ' These conditions come only from the reuse path's saved person number, list kind and
        ' execution date.
        If ptnPersonNum <> Long.MinValue Then
            sarchCond_Str &= " AND v.[個人番号]=" & ptnPersonNum.ToString
        End If
        If ptnListKind.Length > 0 Then
            sarchCond_Str &= " AND v.[名簿区分]=" & GetSqlStringValue(ptnListKind)
        End If
        If Not ptnExeDay = DateTime.MinValue Then
            sarchCond_Str &= " AND v.[執行日]=" & GetSqlDayValue(ptnExeDay)
        End If

        ' A failed numeric or kana check restores the UI and returns False without querying.
        If Not rtnFlag Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            Enabled = True
            Return False
        End If

        Dim sqlCurrent As String

        '検索条件による制限の括弧の閉じと最大件数の取得
        sqlCurrent = String.Empty
        ' The SQL fetches one row more than intMax so that overflow can be detected after the
        ' query.
        intMax = GetSearchPersonMax()
        Dim sqlOrderStr As String = ""

        ''◆GetSearchCreateSQLの内容を参考に
        ''　条件追加して作成
        ''　2011_11_22
        sqlCurrent = GetSearchCreateSQL(intMax, sarchCond_Str, sqlOrderStr)


        '' バーコードからの検索は、Timeoutになる可能性が大きいので、
        '' ★Updateも、一応同様の条件にした(同条件設定専用関数)。
        If Not TxtPollsCode.Text Is Nothing _
           AndAlso TxtPollsCode.Text.Trim.Length >= Me.DigitNumBarcode Then
            ' A polls code box holding at least DigitNumBarcode characters is treated as a scanned
            ' barcode. CheckBarcodeSearch is given the condition, order and maximum, then the
            ' maximum is read again and the SQL rebuilt.
            Me.mKeyPollsCode = TxtPollsCode
            Me.CheckBarcodeSearch(mKeyPollsCode, _
                                  False, _
                                  sarchCond_Str, sqlOrderStr, intMax)
            intMax = GetSearchPersonMax()
            sqlCurrent = GetSearchCreateSQL( _
                             intMax, sarchCond_Str, sqlOrderStr)

        End If

        ' On the reuse path, the SQL stored by the last successful search replaces everything
        ' built above.
        If bolSaveKeyUse Then
            sqlCurrent = Me.mCurrentSearchCondSql
        End If

        Dim vtDT As DataTable = Nothing
        Dim blnSucceed As Boolean = True

        ''ヘッダ作成用　出力対象としない　氏名等をDataTableに読み込み
        Dim SearchSqlTempList As New List(Of String)

        Try
            ' With intMax = 50 the query asks for TOP 51, so 51 rows means too many hits, 0 rows
            ' means none, and 1 to 50 rows go on.
            vtDT = AppGlobal.DB.GetDataTable(sqlCurrent)

            'データレコードがない
            If vtDT.Rows.Count > intMax Then

                ShowInformationBox(Me, _
                                   "検索結果が " & intMax.ToString & " 件を超えています。↓条件を変更して検索をやりなおしてください。")
                rtnFlag = False
            ElseIf vtDT.Rows.Count < 1 Then
                ShowInformationBox(Me, "指定された条件で投票された人はいません")
                rtnFlag = False
            Else
            End If

            ' Only a fresh search that found usable rows replaces the stored SQL, so a failed
            ' search keeps the previous one for reuse.
            If rtnFlag And Not bolSaveKeyUse Then
                '' ''現在のSQLの保持
                Me.mCurrentSearchCondSql = sqlCurrent
            End If

            If rtnFlag Then
                'フォーム表示　（ＤＢからの検索件数によるフォーム選択）

                If vtDT.Rows.Count > 1 Then
                    ' The picker receives the table and this form. If VoteInfo is still Nothing
                    ' after it closes, no row was chosen and the search counts as failed.
                    Dim frmPickUp As New 情報修正_投票情報_選択(vtDT, Me)
                    frmPickUp.ShowDialog(Me)

                    If Me.VoteInfo Is Nothing Then
                        rtnFlag = False
                        blnSucceed = False
                    End If
                Else
                    ' Exactly one row is taken directly as the selected vote record.
                    Me.VoteInfo = vtDT.Rows(0)


                End If

            End If

        Catch ex As Exception
            ' The error box also receives the SQL text. VoteInfo is cleared so the rest of the
            ' method takes the failure branch.
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", ex, sqlCurrent)
            Me.VoteInfo = Nothing
            rtnFlag = False
        Finally
            '終了処理
            If vtDT Is Nothing Then

            Else

            End If
        End Try


        ''出力対象となる投票者表示用データ作成
        createDataGridViewContorol()

        Dim strOutput As String
        Dim strBirthday As String
        Dim intResult As Integer

        If rtnFlag Then
            VoteFlg = True

            ' The result of showSearchData is overwritten by this assignment, then combined with
            ' showElectionData's result on the next line.
            rtnFlag = showSearchData(Me.VoteInfo)

            rtnFlag = rtnFlag And showElectionData(Me.VoteInfo, False)

            numList執行日.Clear()
            numList選挙ID.Clear()
            numList処理ID.Clear()

            ''選挙名の取得・複数選挙の場合再検査
            Dim intElectionID As Integer
            Dim strElectionName As String
            intElectionID = CInt(VoteInfo("選挙ID"))
            strElectionName = AppGlobal.Election.GetElectionName(intElectionID)
            Dim checkRow As Integer
            Dim NewElectionID As Integer
            Dim StrNewElectionName As String
            ' Collects execution date, election ID and process ID from every returned row with the
            ' same 個人番号 as the selected record, so one person's several vote rows are gathered
            ' together.
            For checkRow = 0 To vtDT.Rows.Count - 1
                If vtDT.Rows(checkRow).Item("個人番号").Equals(VoteInfo.Item("個人番号")) Then
                    NewElectionID = CInt(GetString(vtDT.Rows(checkRow).Item("選挙ID")))
                    StrNewElectionName = AppGlobal.Election.GetElectionName(NewElectionID)

                    strOutput = CStr(vtDT.Rows(checkRow).Item("執行日"))
                    numList執行日.Add(strOutput)
                    strOutput = CStr(vtDT.Rows(checkRow).Item("選挙ID"))
                    numList選挙ID.Add(strOutput)
                    strOutput = CStr(vtDT.Rows(checkRow).Item("処理ID"))
                    numList処理ID.Add(strOutput)
                End If

            Next

            ''同一選挙に複数投票した場合
            If numList処理ID.Count > 1 Then
                ' The copy combo is built from the election name of the selected record's 選挙ID.
                ' With one matching row or none, the copy panel is disabled.
                getElectionCopyCmb(strElectionName)
            Else
                PnlCopy.Enabled = False
            End If

            BtnSearch.Enabled = True            ''検索ボタン有効化
            PnlElectionList.Enabled = True      ''選挙一覧（DataGrid）有効化
            BtnUpdate.Enabled = True            ''更新ボタン有効化
            BtnReBtnSearch.Enabled = True       ''重複履歴を表示するボタン有効化
            Me.bBtnReSearchEnableFlg = True        ''重複履歴を表示するボタンのenable制御用フラグ

            '' ''◆項目ヘッダ用　KEYを記録
            Me.mKeyPollsCode = TxtPollsCode
            ' These key fields let a later call with bolSaveKeyUse True refill the same boxes and
            ' rerun the stored SQL.
            Me.mKeyBookNum = TxtBookNum
            Me.mKeyPageNum = TxtPageNum
            Me.mKeyLineNum = TxtLineNum
            Me.mKeySexCode = TxtSexCode
            Me.mKeyExeDayID = TxtExeDayID
            Me.mKeyNameKana = TxtNameKana
            Me.mKeyBirthday = TxtBirthday

            ' The key strings come from the selected record, not from what was typed, so a reuse
            ' shows that record's exact values.
            Me.mstrKeyPollsCode = GetString(VoteInfo("投票区コード"))
            Me.mstrKeyBookNum = GetString(VoteInfo("簿冊番号"))
            Me.mstrKeyPageNum = GetString(VoteInfo("頁番号"))
            Me.mstrKeyLineNum = GetString(VoteInfo("行番号"))
            Me.mstrKeySexCode = GetString(VoteInfo("性別"))
            Me.mstrKeyExeDayID = GetString(VoteInfo("執行日ID"))
            Me.mstrKeyNameKana = GetString(VoteInfo("カナ氏名"))
            strBirthday = GetString(VoteInfo("生年月日"))


            ' Passes the raw birthday through the same formatting a date box applies when it loses
            ' focus, so the stored text matches what the box would display.
            strBirthday = AppGlobal.Format.ActionDateControlLostFocus(strBirthday)
            Me.mstrKeyBirthday = strBirthday

            Me.mKeyPersonNumber = GetLong(VoteInfo("個人番号"))
            Me.mKeyListKindCode = GetString(VoteInfo("名簿区分"))
            Me.mKeyExecuteDay = GetDate(VoteInfo("執行日"))
            Me.mKeyElectionID = CInt(GetInteger(VoteInfo("選挙ID")).ToString)

            ''投票所名の取得
            Dim strWork2 As String
            strWork2 = Me.Text
            ' If the polls-name lookup throws, the error is ignored and mstrLblPollsName keeps its
            ' earlier value.
            Try
                Dim newConsti As New Constituency
                newConsti.GetData(AppGlobal.DB)

                Me.mstrLblPollsName = newConsti.GetPollsName(GetString(Me.VoteInfo.Item("投票区コード")))

                newConsti = Nothing

            Catch objE As Exception

            End Try

            Me.mstrLblNameKanji = GetString(VoteInfo("漢字氏名"))

            ' Age is computed as of the day after the execution date. A negative result leaves
            ' mstrLblAge unchanged.
            intResult = GetDateIntAge(VoteInfo("生年月日"), GetDate(VoteInfo("執行日")).AddDays(1))
            If intResult >= 0 Then
                mstrLblAge = intResult.ToString
            End If

            ' Only codes 1 and 2 set the sex label; any other code leaves the earlier label text
            ' in place.
            intResult = GetInteger(VoteInfo("性別"))
            If intResult = 1 Then
                Me.mstrLblLblSex = "男"
            ElseIf intResult = 2 Then
                Me.mstrLblLblSex = "女"
            End If

            Me.mstrLblAddress1 = GetString(VoteInfo("現住所１"))
            Me.mstrLblAddress2 = GetString(VoteInfo("現住所２"))

            ' The panel border and the kanji name background are coloured by sex code 1 or 2;
            ' other codes keep the current styling.
            Select Case GetInteger(VoteInfo("性別"))
                Case 1
                    PnlPersonal.BorderWidth = PERSONAL_BORDER_WIDTH_S
                    PnlPersonal.BorderColor = PERSONAL_BORDER_COLOR_M

                    LblNameKanji.BackColor = PERSONAL_BORDER_COLOR_M

                Case 2
                    PnlPersonal.BorderWidth = PERSONAL_BORDER_WIDTH_S
                    PnlPersonal.BorderColor = PERSONAL_BORDER_COLOR_F

                    LblNameKanji.BackColor = PERSONAL_BORDER_COLOR_F

                Case Else
            End Select

            Me.DgvElectionList.Select()
            ' Selecting cell (0, 0) assumes the grid built by createDataGridViewContorol has at
            ' least one row and one column.
            DgvElectionList(0, 0).Selected = True


            'DataGridViewの更新
            DgvElectionList.VirtualMode = True
            DgvElectionList.VirtualMode = False
        Else
            VoteFlg = False
            setActiveFocus()

        End If


        ' blnSucceed is False only when the picker closed without a choice. On the reuse path, the
        ' labels are then restored from the values saved by the previous success.
        If (Not blnSucceed) And bolSaveKeyUse Then
            ''前回の検索キーで再検された場合（ないはず・・・）
            Me.LblPollsName.Text = mstrLblPollsName
            Me.LblNameKanji.Text = mstrLblNameKanji
            Me.LblAge.Text = mstrLblAge
            Me.LblAddress1.Text = mstrLblAddress1
            Me.LblAddress2.Text = mstrLblAddress2
        End If

        'フォーカス制御・ボタン有効化
        Me.UseWaitCursor = False
        'カーソル制御・ボタン有効化
        Me.Cursor = Cursors.Default
        Me.Enabled = True
        ' The table is disposed here rather than in Finally because the row loop above still reads
        ' it.
        If Not vtDT Is Nothing Then
            vtDT.Dispose()
            vtDT = Nothing
        End If
        ' True only if a record was chosen and both display routines succeeded.
        Return rtnFlag

    End Function

    ''' <summary>
    ''' Builds the vote-record search SQL from the maximum, the WHERE fragment and an optional ORDER
    ''' BY prefix; none of the ByRef arguments is changed.
    ''' </summary>
    Private Function GetSearchCreateSQL(ByRef intMax As Integer _
                                         , ByRef strSqlWhere As String _
                                         , ByRef strSqlOrder As String _
                                         ) As String
        Dim rtnStr As String
        ' Asks for intMax + 1 rows so the caller can tell "exactly intMax" apart from "more than
        ' intMax".
        rtnStr = "SELECT TOP " & (intMax + 1).ToString & " d.[投票区コード],"
        rtnStr &= "d.[簿冊番号], d.[頁番号], d.[行番号], d.[性別], d.[バーコード], "
        rtnStr &= "d.[カナ氏名], d.[漢字氏名], d.[生年月日], d.[現住所１], d.[現住所２], "
        rtnStr &= "v.*,"
        rtnStr &= "m0.[CodeI]AS[執行日ID],m1.[c_data]AS[名簿区分T]"
        ' Ledger and vote rows are matched on person number, list kind and execution date. The
        ' master joins are outer joins, so a missing master entry only leaves 執行日ID or 名簿区分T null.
        rtnStr &= " FROM (([選挙人台帳] d INNER JOIN [投票情報] v ON d.[個人番号]=v.[個人番号] AND d.[名簿区分]=v.[名簿区分] AND d.[執行日]=v.[執行日]"
        rtnStr &= ")LEFT OUTER JOIN [執行日IDマスタ] m0 ON d.[執行日]=m0.[DataD]"
        rtnStr &= ")LEFT OUTER JOIN [名簿区分マスタ] m1 ON d.[名簿区分]=m1.[c_key]"
        ' The list-kind restriction comes first, and records with a cancel timestamp are excluded
        ' before the caller's conditions.
        rtnStr &= " WHERE " & GetSearchPersonSqlListRestrict()

        ''取消でない投票情報のみを対象に
        rtnStr &= " AND v.[取消日時] IS NULL"

        ''・検索結果出力を、執行日、選挙ID、処理IDごとに分けた
        ''　（CSVでの出力順が件数によって崩れたため条件を追加）
        ''・'ランダム処理の為Sw_JuzSeq'条件は、追加せず

        rtnStr &= " AND " & strSqlWhere & " ORDER BY "
        ' A caller-supplied order, such as the one from the kana check, takes priority. The fixed
        ' keys after it break ties so row order stays stable.
        If strSqlOrder.Length > 0 Then
            rtnStr &= strSqlOrder & ","
        End If
        rtnStr &= "d.[カナ氏名]ASC,d.[生年月日]ASC,v.[個人番号]ASC,v.[名簿区分]ASC,v.[執行日]ASC,v.[選挙ID]ASC;"

        Return rtnStr
    End Function

    ''' <summary>
    ''' 名簿区分条件取得　メニュー画面の制限によって変わる
    ''' </summary>
    ''' <returns>選択メニューに含まれる名簿区分の条件</returns>
    ''' <remarks>選挙人台帳のデータを対象</remarks>
    Private Function GetSearchPersonSqlListRestrict() As String
        ' Builds a parenthesised list-kind condition on the ledger alias d, chosen by the system's
        ' data kind, so it can be joined to the other clauses with AND.
        Dim rtnStr As String
        rtnStr = "(d.[名簿区分]"
        ' For example, under 農業委員会 this returns (d.[名簿区分]='1'), and under 一般 it returns (d.[名簿区分]
        ' IN('0','9')).
        Select Case AppGlobal.System.SystemData
            Case SystemDataKind.一般
                rtnStr &= " IN('0','9')"
            Case SystemDataKind.農業委員会
                rtnStr &= "='1'"
            Case SystemDataKind.海区
                rtnStr &= "='2'"
            Case SystemDataKind.財産区
                rtnStr &= "='3'"
            Case SystemDataKind.土地改良区
                rtnStr &= "='4'"
            Case Else
                ' Other kinds do not restrict the 名簿区分.
                rtnStr &= " IS NOT NULL"
        End Select
        rtnStr &= ")"
        Return rtnStr
    End Function

#End Region


#Region "Designer"

#End Region

End Class
