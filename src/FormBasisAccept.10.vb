' Fetches voter change, ticket-return and vote records for the accept form, and prepares the
' form's controls, function-key labels and icons from system settings, the database and image
' files. The three fetch methods share one pattern: they build SQL around a caller-supplied WHERE
' fragment, call DB.GetDataTable, show an error box on any exception, and return Nothing after
' disposing a partly built table. Vote records also pass through getVoterVoteInfoSetNameColumns,
' which adds display-name columns derived from code columns. The function-key setup reads labels
' from a master table, then calls setFunctionButton and subscribes the click handlers, so it
' should run once per form instance.
Imports System.IO

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

#Region "コーディングコード隠ぺい用メソッド"

    ''' <summary>
    ''' 選挙人異動情報を取得します。
    ''' </summary>
    ''' <param name="strSqlWhereKey">SQL実行用WHERE文(KEY)</param>
    ''' <returns>取得した選挙人異動情報</returns>
    Private Function getVoterChangeInfo(ByRef strSqlWhereKey As String) As DataTable
        ' strSqlWhereKey is pasted verbatim after WHERE, so the caller must pass a complete
        ' condition written against the aliases d and m.
        Dim strSQL As String

        '選挙人異動情報をすべて取得するSQL文生成
        strSQL = "SELECT d.*,m.[名称],m.[短縮名],m.[抄本表記]"
        ' The LEFT OUTER JOIN keeps change rows that have no matching reason-code master row; for
        ' those rows 名称, 短縮名 and 抄本表記 come back null. A master row matches only when all three key
        ' columns agree.
        strSQL += " FROM [選挙人異動情報] d LEFT OUTER JOIN [異動事由コードマスタ] m"
        strSQL += " ON d.[名簿区分]=m.[名簿区分] AND d.[異動事由種別]=m.[異動事由種別] AND d.[異動事由コード]=m.[異動事由コード]"
        ' Row 0 is the most recent change: 異動日 descending, ties broken by 届出日 and then 処理日
        ' descending, and finally by the master's 優先順位 ascending.
        strSQL += " WHERE " & strSqlWhereKey & " ORDER BY d.[異動日]DESC,d.[異動届出日]DESC,d.[異動処理日]DESC,m.[優先順位]ASC;"
        ' The function name doubles as the return variable; it starts as Nothing so every failure
        ' path returns Nothing.
        getVoterChangeInfo = Nothing

        'データテーブルを取得する
        Dim blnSuccess As Boolean = True
        Try
            getVoterChangeInfo = DB.GetDataTable(strSQL)

            '第11条置換使用時、置換文字列を置換する
            If AppGlobal.System.ReplacePenalty Then
                Dim i As Integer
                Dim strName As String
                For i = 0 To getVoterChangeInfo.Rows.Count - 1
                    strName = GetString(getVoterChangeInfo.Rows(i)("名称"))
                    If strName.IndexOf("11条") >= 0 Then
                        getVoterChangeInfo.Rows(i)("名称") = strName.Replace("11条", AppGlobal.System.ReplacePenaltyText)
                    ElseIf strName.IndexOf("１１条") >= 0 Then
                        getVoterChangeInfo.Rows(i)("名称") = strName.Replace("１１条", AppGlobal.System.ReplacePenaltyText)
                    ElseIf strName.IndexOf("十一条") >= 0 Then
                        getVoterChangeInfo.Rows(i)("名称") = strName.Replace("十一条", AppGlobal.System.ReplacePenaltyText)
                    End If
                Next
            End If
        Catch Excep As MessageDialogErrorException
            ' Both catch branches differ only in message text; each clears blnSuccess so that
            ' Finally discards the table.
            ShowErrorBox(User, "情報の検索中にエラーが発生しました。", Excep, strSQL)
            blnSuccess = False
        Catch Excep As Exception
            ShowErrorBox(User, "検索中にエラーが発生しました。", Excep, strSQL)
            blnSuccess = False
        Finally
            ' On failure, including a failure inside the replacement loop after the fetch
            ' succeeded, the fetched table is disposed and Nothing is returned. On success the
            ' caller receives the table and owns it.
            If Not blnSuccess AndAlso Not getVoterChangeInfo Is Nothing Then
                getVoterChangeInfo.Dispose()
                getVoterChangeInfo = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' 入場券返送情報を取得します。
    ''' </summary>
    ''' <param name="strSqlWhereKey">SQL実行用WHERE文(KEY)</param>
    ''' <returns>取得した入場券返送情報</returns>
    Private Function getVoterTicketInfo(ByRef strSqlWhereKey As String) As DataTable
        '入場券返送情報をすべて取得するSQL文生成
        Dim strSQL As String = "SELECT d.*,m0.[c_data]AS[入場券返送理由T],m1.[c_data]AS[入場券再発行理由T]"
        ' The first join is parenthesized so that the second LEFT JOIN applies to its result. Each
        ' master contributes its c_data under an alias ending in T, which is null when the code
        ' has no match.
        strSQL += " FROM ([入場券返送情報] d LEFT OUTER JOIN [入場券返送理由マスタ] m0 ON d.[入場券返送理由]=m0.[c_key]"
        strSQL += ")LEFT OUTER JOIN [入場券再発行理由マスタ] m1 ON d.[入場券再発行理由]=m1.[c_key]"
        ' Unlike change info, ticket returns are ordered oldest first: by return date, then by
        ' inquiry date.
        strSQL += " WHERE " & strSqlWhereKey & " ORDER BY d.[入場券返送日]ASC,d.[問い合わせ日]ASC;"

        'データテーブルを取得する
        Dim datTicket As DataTable = Nothing
        Dim blnSuccess As Boolean = True
        Try
            datTicket = DB.GetDataTable(strSQL)
        Catch Excep As MessageDialogErrorException
            ShowErrorBox(User, "情報の検索中にエラーが発生しました。", Excep, strSQL)
            blnSuccess = False
        Catch Excep As Exception
            ShowErrorBox(User, "検索中にエラーが発生しました。", Excep, strSQL)
            blnSuccess = False
        Finally
            If Not blnSuccess AndAlso Not datTicket Is Nothing Then
                datTicket.Dispose()
                datTicket = Nothing
            End If
        End Try

        ' The result is Nothing whenever the fetch raised an exception.
        getVoterTicketInfo = datTicket
    End Function

    ''' <summary>
    ''' 投票情報を取得します。
    ''' </summary>
    ''' <param name="strSqlWhereKey">SQL実行用WHERE文(KEY)</param>
    ''' <returns>取得した投票情報</returns>
    Private Function getVoterVoteInfo(ByRef strSqlWhereKey As String) As DataTable
        '投票情報を取得するSQL文生成
        Dim strSQL As String = "SELECT d.* FROM [投票情報] d WHERE " & strSqlWhereKey & " ORDER BY d.[選挙ID]ASC,d.[処理ID]DESC;"

        'データテーブルを取得する
        Dim datVoteInfo As DataTable = Nothing
        ' Rows are grouped by ascending 選挙ID, with the highest 処理ID first within each election.
        Dim blnSuccess As Boolean = True
        Try
            ' After the fetch, name columns are added with always-add True because a fresh table
            ' cannot already contain them. An exception during that setup is caught here too, and
            ' the table is disposed.
            datVoteInfo = DB.GetDataTable(strSQL)

            '投票情報名称カラム設定処理
            getVoterVoteInfoSetNameColumns(datVoteInfo, True)
        Catch Excep As MessageDialogErrorException
            ShowErrorBox(User, "情報の検索中にエラーが発生しました。", Excep, strSQL)
            blnSuccess = False
        Catch Excep As Exception
            ShowErrorBox(User, "検索中にエラーが発生しました。", Excep, strSQL)
            blnSuccess = False
        Finally
            If Not blnSuccess AndAlso Not datVoteInfo Is Nothing Then
                datVoteInfo.Dispose()
                datVoteInfo = Nothing
            End If
        End Try

        getVoterVoteInfo = datVoteInfo
    End Function

    ''' <summary>
    ''' 投票情報に名称カラムを設定します。
    ''' </summary>
    ''' <param name="datVoteInfo">投票情報</param>
    ''' <param name="bolAllwaysAdd">追加名称カラムを常に追加するかのフラグ</param>
    Private Sub getVoterVoteInfoSetNameColumns(ByRef datVoteInfo As DataTable, ByRef bolAllwaysAdd As Boolean)
        ' Runs 19 fixed cases, each reading one code column and writing a text column named after
        ' the source with "T" appended. The lookup used is GetAcceptName when blnName is set,
        ' GetPollsName when blnGroup is set, and otherwise a search of the case's code array.
        Dim strCodeColumn As String
        Dim strNameColumnSource As String
        Dim strNameColumn As String
        Dim aryNames As CodeItemString()
        Dim blnName As Boolean
        Dim blnGroup As Boolean
        '名称カラムの追加
        For i As Integer = 0 To 18
            ' Every per-case variable is reset at the start of each pass so nothing carries over
            ' from the previous case.
            strCodeColumn = Nothing : strNameColumnSource = Nothing : strNameColumn = Nothing : aryNames = Nothing
            blnGroup = False : blnName = False
            '投票情報項目名と名称マスタの設定
            Select Case i
                Case 0 : strCodeColumn = "受付区分" : aryNames = Mst受付区分コード
                Case 1 : strCodeColumn = "投票状態" : aryNames = Mst投票状態コード
                Case 2 : strCodeColumn = "投票事由" : aryNames = Mst投票事由コード
                Case 3 : strCodeColumn = "投票方法" : aryNames = Mst投票方法コード
                ' Cases 4 and 5 read the same 投票場所 code but write two columns: 投票投票所T through the
                ' polls-name lookup and 投票受付場所T through the accept-name lookup. Cases 17 and 18 do
                ' the same for 返票受付場所.
                Case 4 : strCodeColumn = "投票場所" : strNameColumnSource = "投票投票所" : blnGroup = True
                Case 5 : strCodeColumn = "投票場所" : strNameColumnSource = "投票受付場所" : blnName = True
                Case 6 : strCodeColumn = "不在請求方法" : aryNames = Mst請求区分コード
                Case 7 : strCodeColumn = "不在請求者区分" : aryNames = Mst不在請求者区分コード
                Case 8 : strCodeColumn = "不在交付方法" : aryNames = Mst不在交付方法コード
                ' Cases 9 and 12 have no code array; they rely only on the accept-name lookup.
                Case 9 : strCodeColumn = "不在交付場所" : blnName = True
                Case 10 : strCodeColumn = "不在受理方法" : aryNames = Mst不在受理方法コード
                Case 11 : strCodeColumn = "不在受理結果" : aryNames = Mst不在受理結果コード
                Case 12 : strCodeColumn = "不在受理場所" : blnName = True
                Case 13 : strCodeColumn = "返票事由" : aryNames = Mst返票事由コード
                Case 14 : strCodeColumn = "拒否理由" : aryNames = Mst拒否理由コード
                Case 15 : strCodeColumn = "不在施設番号" : aryNames = Mst施設コード
                ' Case 16 reuses the master array of case 11 for a different code column.
                Case 16 : strCodeColumn = "投票結果" : aryNames = Mst不在受理結果コード
                Case 17 : strCodeColumn = "返票受付場所" : strNameColumnSource = "返票投票所" : blnGroup = True
                Case 18 : strCodeColumn = "返票受付場所" : strNameColumnSource = "返票受付場所" : blnName = True
            End Select
            '名称カラム名を設定
            If strNameColumnSource Is Nothing Then
                ' For example, case 0 writes 受付区分T, while case 4 writes 投票投票所T instead of 投票場所T.
                strNameColumn = strCodeColumn & "T"
            Else
                strNameColumn = strNameColumnSource & "T"
            End If
            '名称カラムを追加
            Dim blnAdd As Boolean = True
            ' With bolAllwaysAdd False, the method can run again on a table that already has the
            ' name columns, and an existing column is reused. With True, DataColumnCollection.Add
            ' throws if the column already exists.
            If Not bolAllwaysAdd Then
                'カラムがあればスキップ!
                For j As Integer = 0 To datVoteInfo.Columns.Count - 1
                    If datVoteInfo.Columns(j).ColumnName.Equals(strNameColumn) Then blnAdd = False
                Next
            End If
            If blnAdd Then datVoteInfo.Columns.Add(strNameColumn, Type.GetType("System.String"))
            '各データの設定
            For j As Integer = 0 To datVoteInfo.Rows.Count - 1
                Dim strCode As String
                ' The name is cleared to DBNull first, so an empty code or a code without a master
                ' match leaves DBNull rather than text from an earlier run.
                datVoteInfo.Rows(j)(strNameColumn) = DBNull.Value
                strCode = GetString(datVoteInfo.Rows(j)(strCodeColumn))
                If 0 < strCode.Length Then
                    If blnName Then
                        datVoteInfo.Rows(j)(strNameColumn) = MstConstituency.GetAcceptName(strCode)
                    Else
                        If blnGroup Then
                            datVoteInfo.Rows(j)(strNameColumn) = MstConstituency.GetPollsName(strCode)
                        Else
                            If Not aryNames Is Nothing Then
                                ' The search is linear and stops at the first entry whose Code
                                ' string equals the row's code exactly, so "01" does not match
                                ' "1".
                                For k As Integer = 0 To aryNames.Length - 1
                                    If aryNames(k).Code.Equals(strCode) Then
                                        datVoteInfo.Rows(j)(strNameColumn) = aryNames(k).Text
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            Next
            aryNames = Nothing
        Next

        '返戻済みカラムの置換
        If AppGlobal.System.ReplaceRetuen Then
            Dim strResultT As String
            For j As Integer = 0 To datVoteInfo.Rows.Count - 1
                strResultT = GetString(datVoteInfo.Rows(j)("投票状態T"))
                If strResultT.IndexOf(ENABLED_TEXT_返票済) >= 0 Then
                    datVoteInfo.Rows(j)("投票状態T") = strResultT.Replace(ENABLED_TEXT_返票済, AppGlobal.System.ReplaceRetuenText)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 受付入力コントロールに値が存在するかを確認します。
    ''' </summary>
    ''' <param name="pnlControl">確認対象のコントロール</param>
    Private Function hasAcceptInputControlValue(Optional ByVal pnlControl As System.Windows.Forms.Control = Nothing) As Boolean
        ' The result starts as True, so a disabled or hidden panel, or one with no required
        ' inputs, counts as filled. With no argument, PnlAccept is checked.
        hasAcceptInputControlValue = True
        If pnlControl Is Nothing Then pnlControl = PnlAccept
        If pnlControl.Enabled And pnlControl.Visible Then
            Dim ctlControl As Control
            '再帰呼び出しで全てのコントロールを取得します。
            For Each ctlControl In pnlControl.Controls
                ' BtnAccept and invisible children are ignored.
                If Not ctlControl.Equals(BtnAccept) AndAlso ctlControl.Visible Then
                    ' Controls that implement IControlInputBasis are leaves and are checked only
                    ' when NeedValue is set. Any other control is treated as a container and
                    ' searched recursively. The search is depth-first and returns False at the
                    ' first required input that lacks a value.
                    If TypeOf ctlControl Is IControlInputBasis Then
                        Dim objCtlBasis As IControlInputBasis = CType(ctlControl, IControlInputBasis)
                        If objCtlBasis.NeedValue Then
                            hasAcceptInputControlValue = objCtlBasis.HasValue
                            If Not hasAcceptInputControlValue Then Exit Function
                        End If
                    Else
                        ' The recursive call applies the same rule, so a disabled or hidden child
                        ' container yields True and is effectively skipped.
                        hasAcceptInputControlValue = hasAcceptInputControlValue(ctlControl)
                        If Not hasAcceptInputControlValue Then Exit Function
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' コントロールの制御をシステム設定に従い設定します。
    ''' </summary>
    Private Sub initializeControlsFromSystemSetting()
        ' When system settings are not loaded, the whole method does nothing and the controls keep
        ' their designer state.
        If Not AppGlobal.System Is Nothing Then
            'フォント設定
            BtnFamily.Visible = AppGlobal.System.AcceptFamlyCodeUse
            SetFontForPersonal(LblNameKanji, LblAddress1, LblAddress2)
            'F7結果名フォント設定
            SetFontForPersonal(LstChangeState)
            'ファンクションボタン設定
            TextF03 = "法人名\nクリア"
            TextCtrlF03 = "法人名\nクリア"
            ' HIRAGANA switches the kana label and the F3 texts to かな and sets the name-kana IME
            ' to Hiragana. Any other setting switches them to カナ with a half-width katakana IME.
            ' Because each branch replaces the opposite spelling, the method gives the same result
            ' however often it runs.
            Select Case AppGlobal.System.AcceptKanaText
                Case AcceptKanaTextKind.HIRAGANA
                    LblHNameKana.Text = LblHNameKana.Text.Replace("カナ", "かな")
                    TextF03 = TextF03.Replace("カナ", "かな")
                    TextCtrlF03 = TextCtrlF03.Replace("カナ", "かな")
                    TxtNameKana.ImeMode = ImeMode.Hiragana
                Case Else
                    LblHNameKana.Text = LblHNameKana.Text.Replace("かな", "カナ")
                    TextF03 = TextF03.Replace("かな", "カナ")
                    TextCtrlF03 = TextCtrlF03.Replace("かな", "カナ")
                    TxtNameKana.ImeMode = ImeMode.KatakanaHalf
            End Select
            'ボタン有効無効設定
            BtnElectionListWide.Enabled = AppGlobal.System.AcceptWideButtonEnabled
        End If
    End Sub

    ''' <summary>
    ''' 画面のファンクションボタンの初期設定を行います。
    ''' </summary>
    ''' <param name="intIndex">キーに使用するDB内のインデックス値</param>
    Private Sub initializeFunction(ByRef intIndex As Integer)
        ' Without a DB connection the method returns at once, and no click handlers are
        ' subscribed.
        If DB Is Nothing Then Exit Sub
        ' If the form is already in INITIALIZE_ERROR, the table read is skipped, but the buttons
        ' are still configured and the handlers subscribed.
        If State <> FormAcceptStateKind.INITIALIZE_ERROR Then
            '必要なファンクションボタンの情報取得SQL文生成
            Dim strTable As String
            Dim strSQL As String
            ' SystemBefore selects the label master for pre-election-day voting; otherwise the
            ' same-day master is used.
            If AppGlobal.System.SystemBefore Then
                strTable = "F表記期日前マスタ"
            Else
                strTable = "F表記当日マスタ"
            End If
            ' Rows for this intIndex are selected along with rows whose CodeS is null or empty,
            ' which act as shared defaults for every index. GetIndex then decides which candidate
            ' row is used, based on CodeS.
            strSQL = "SELECT * FROM [" & strTable & "]" _
                   & " WHERE ([CodeS]='" & intIndex.ToString & "')" _
                   & " OR ([CodeS] IS NULL)" _
                   & " OR ([CodeS]='')" _
                   & " ORDER BY [CodeI]ASC,[CodeS]ASC;"
            Dim datFunction As DataTable = Nothing
            Try
                '必要なファンクションボタンの情報取得
                datFunction = DB.GetDataTable(strSQL)
                '各キーによる検索のためのカラム名
                Const StrColKey = "CodeS"
                Dim intRow As Integer
                Dim rowFound As DataRow()
                Dim strText As String
                'ファンクションボタンの動作に応じたテキスト設定
                For i As Integer = 0 To FunctionButtons.F.Length - 1
                    '通常時のファンクションボタンの設定
                    If (FunctionButtons.F(i).EnabledNormal <> FunctionEnabledKind.NONE) Or (0 < FunctionButtons.F(i).TextNormal.Length) Then
                        ' A button's normal-mode label comes from the row with CodeI = i+1, and
                        ' its Ctrl-mode label from CodeI = i+101. For example, F(2) uses CodeI 3
                        ' and 103. Only modes that are already enabled or already have text are
                        ' looked up.
                        rowFound = datFunction.Select("[CodeI]=" & (i + 1).ToString)
                        If 0 < rowFound.Length Then
                            intRow = GetIndex(rowFound, StrColKey)
                            If intRow >= 0 Then
                                ' When GetString yields Nothing for DataS, the mode is switched
                                ' off by setting it to NONE, so a master row can hide a button.
                                strText = GetString(rowFound(intRow).Item("DataS"), Nothing)
                                FunctionButtons.F(i).TextNormal = strText
                                If strText Is Nothing Then FunctionButtons.F(i).EnabledNormal = FunctionEnabledKind.NONE
                            End If
                        End If
                    End If
                    If (FunctionButtons.F(i).EnabledControl <> FunctionEnabledKind.NONE) Or (0 < FunctionButtons.F(i).TextControl.Length) Then
                        rowFound = datFunction.Select("[CodeI]=" & (i + 101).ToString)
                        If 0 < rowFound.Length Then
                            intRow = GetIndex(rowFound, StrColKey)
                            If intRow >= 0 Then
                                strText = GetString(rowFound(intRow).Item("DataS"), Nothing)
                                FunctionButtons.F(i).TextControl = strText
                                If strText Is Nothing Then FunctionButtons.F(i).EnabledControl = FunctionEnabledKind.NONE
                            End If
                        End If
                    End If
                Next
            Catch Excep As Exception
                ' After any failure, defaultFunction restores the default functions and the form
                ' is marked INITIALIZE_ERROR; the code below still runs.
                ShowErrorBox(User, "画面の情報の取得中にエラーが発生しました。", Excep, strSQL)
                defaultFunction()
                FormState = FormAcceptStateKind.INITIALIZE_ERROR
            Finally
                'データテーブルを破棄
                If Not datFunction Is Nothing Then
                    ' The table is only needed while labels are copied, so it is disposed on both
                    ' success and failure.
                    datFunction.Dispose()
                    datFunction = Nothing
                End If
            End Try
        End If

        'ファンクションボタンの使用可能設定
        Me.setFunctionButton()

        'ファンクションボタンイベント初期設定
        AddHandler FunctionButtons.F(0).Click, AddressOf Me.OnFunction01Click
        AddHandler FunctionButtons.F(1).Click, AddressOf Me.OnFunction02Click
        AddHandler FunctionButtons.F(2).Click, AddressOf Me.OnFunction03Click
        AddHandler FunctionButtons.F(3).Click, AddressOf Me.OnFunction04Click
        AddHandler FunctionButtons.F(4).Click, AddressOf Me.OnFunction05Click
        AddHandler FunctionButtons.F(5).Click, AddressOf Me.OnFunction06Click
        AddHandler FunctionButtons.F(6).Click, AddressOf Me.OnFunction07Click
        AddHandler FunctionButtons.F(7).Click, AddressOf Me.OnFunction08Click
        AddHandler FunctionButtons.F(8).Click, AddressOf Me.OnFunction09Click
        AddHandler FunctionButtons.F(9).Click, AddressOf Me.OnFunction10Click
        AddHandler FunctionButtons.F(10).Click, AddressOf Me.OnFunction11Click
        AddHandler FunctionButtons.F(11).Click, AddressOf Me.OnFunction12Click
        For i As Integer = 0 To FunctionButtons.F.Count - 1
            ' PreClick is subscribed for every button in the array, including any beyond the
            ' twelve that have click handlers.
            AddHandler FunctionButtons.F(i).PreClick, AddressOf Me.Button_PreClick
        Next
    End Sub

    ''' <summary>
    ''' 画面上に表示するアイコン画像を設定し、コントロールを適切な位置へ設定します。
    ''' </summary>
    Private Sub initializeIcon()
        'アイコンフォルダの設定
        Dim strImagePath As String = Path.Combine(Application.StartupPath, Path.Combine(IMAGE_DIRECTORY, IMAGE_DIRECTORY_ICONSUB))

        ' 受付ボタン
        Try
            ' Each image load has its own Try, so a missing or unreadable file, which makes
            ' Image.FromFile throw, leaves only that control without an image.
            BtnAccept.Image = Image.FromFile(Path.Combine(strImagePath, "受付ico" & IMAGE_FILE_EXT))
        Catch Excep As Exception
            BtnAccept.Image = Nothing
        End Try

        ' 検索ボタン
        Try
            BtnSearch.Image = Image.FromFile(Path.Combine(strImagePath, "検索ico" & IMAGE_FILE_EXT))
        Catch Excep As Exception
            BtnSearch.Image = Nothing
        End Try

        ' アイコン
        Try
            LblIcoPollsCode.Image = Image.FromFile(Path.Combine(strImagePath, "投票区ico" & IMAGE_FILE_EXT))
            ' The icon label is sized to the image height plus its vertical padding and then
            ' bottom-aligned with its companion label. For example, a 16-pixel image with padding
            ' 2+2 gives height 20; a companion at Top 100 with Height 24 puts the icon at Top 104.
            LblIcoPollsCode.Height = LblIcoPollsCode.Image.Height + LblIcoPollsCode.Padding.Bottom + LblIcoPollsCode.Padding.Top
            LblIcoPollsCode.Top = LblPollsCode.Top + LblPollsCode.Height - LblIcoPollsCode.Height
        Catch Excep As Exception
            ' If loading fails, the label's height and position keep their designer values.
            LblIcoPollsCode.Image = Nothing
        End Try
        Try
            LblIcoBookNum.Image = Image.FromFile(Path.Combine(strImagePath, "簿冊ico" & IMAGE_FILE_EXT))
            LblIcoBookNum.Height = LblIcoBookNum.Image.Height + LblIcoBookNum.Padding.Bottom + LblIcoBookNum.Padding.Top
            LblIcoBookNum.Top = LblBookNum.Top + LblBookNum.Height - LblIcoBookNum.Height
        Catch Excep As Exception
            LblIcoBookNum.Image = Nothing
        End Try
        Try
            LblIcoPageNum.Image = Image.FromFile(Path.Combine(strImagePath, "頁ico" & IMAGE_FILE_EXT))
            LblIcoPageNum.Height = LblIcoPageNum.Image.Height + LblIcoPageNum.Padding.Bottom + LblIcoPageNum.Padding.Top
            LblIcoPageNum.Top = LblPageNum.Top + LblPageNum.Height - LblIcoPageNum.Height
        Catch Excep As Exception
            LblIcoPageNum.Image = Nothing
        End Try
        Try
            LblIcoLineNum.Image = Image.FromFile(Path.Combine(strImagePath, "行ico" & IMAGE_FILE_EXT))
            LblIcoLineNum.Height = LblIcoLineNum.Image.Height + LblIcoLineNum.Padding.Bottom + LblIcoLineNum.Padding.Top
            LblIcoLineNum.Top = LblLineNum.Top + LblLineNum.Height - LblIcoLineNum.Height
        Catch Excep As Exception
            LblIcoLineNum.Image = Nothing
        End Try
        Try
            LblIcoSexCode.Image = Image.FromFile(Path.Combine(strImagePath, "性別ico" & IMAGE_FILE_EXT))
            LblIcoSexCode.Height = LblIcoSexCode.Image.Height + LblIcoSexCode.Padding.Bottom + LblIcoSexCode.Padding.Top
            LblIcoSexCode.Top = LblSexCode.Top + LblSexCode.Height - LblIcoSexCode.Height
        Catch Excep As Exception
            LblIcoSexCode.Image = Nothing
        End Try
        Try
            LblIcoExeDayID.Image = Image.FromFile(Path.Combine(strImagePath, "執行日ico" & IMAGE_FILE_EXT))
            LblIcoExeDayID.Height = LblIcoExeDayID.Image.Height + LblIcoExeDayID.Padding.Bottom + LblIcoExeDayID.Padding.Top
            LblIcoExeDayID.Top = LblExeDayID.Top + LblExeDayID.Height - LblIcoExeDayID.Height
        Catch Excep As Exception
            LblIcoExeDayID.Image = Nothing
        End Try
    End Sub

#End Region

End Class
