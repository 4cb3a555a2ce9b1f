' Partial form code for voter acceptance. It clears search results and the on-screen voter
' details, runs accept and cancel once a voter is loaded, re-runs the last search, maps digit keys
' to combo box items, and sets up the form. Initialize captures the personal panel's border
' settings and creates the election lists before it calls ClearControls, which needs both. Accept
' and cancel only proceed while State is DATA. After a successful accept or cancel, refreshShow
' redraws the screen.
Option Explicit On
Option Strict On

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

#Region "定数定義"

#End Region

#Region "変数定義"

    '選挙人情報

    '受付情報


    '除票移動関連

    '選挙人訂正用

    'コントロール

#End Region

#Region "メソッド定義"

    '***************************************************************************
    '*
    '* 関数名  : ClearControls
    '* 機能    : コントロールをクリアする
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          bolDisposeSearchData ：検索データを破棄するか
    '* 機能説明： 検索条件・選挙人名・選挙人情報をクリアする
    '* 備考    ：
    '***************************************************************************
    Protected Overridable Sub ClearControls(ByRef bolDisposeSearchData As Boolean)
        ' Resets the form to its no-voter look. When bolDisposeSearchData is True, the loaded
        ' search data is released first, and the election lists are then re-created further down.
        Dim intLoop As Integer
        Dim intColLoop As Integer

        ' DisposeSearchData sets the five election lists to Nothing, so it must run before the
        ' re-create and Clear steps below, or those Clear calls would hit null references.
        If bolDisposeSearchData Then
            DisposeSearchData()
        End If

        ' Resets the per-voter restore and change markers to their "none" values before the next
        ' voter is loaded.
        mVoterChangeErase = ChangeCodeKind00.NONE
        mVoterRestor = Integer.MinValue

        ' Index 0 holds the lower bound and index 1 the upper bound. MinValue to MaxValue means
        ' the period is unrestricted, and both period kinds start as NONE.
        mVoterPeriod = New Integer() {Integer.MinValue, Integer.MaxValue}
        mVoterPeriodKind = New PeriodKind() {PeriodKind.NONE, PeriodKind.NONE}

        ' ReDim(1) gives a two-element array, indexes 0 and 1, so witness names and deputy names
        ' each always have two slots after a clear.
        ReDim WitnessName(1)
        For intLoop = 0 To WitnessName.Length - 1
            WitnessName(intLoop) = Nothing
        Next intLoop

        ReDim DeputyName(1)
        For intLoop = 0 To DeputyName.Length - 1
            DeputyName(intLoop) = Nothing
        Next intLoop
        DeputyCode = Nothing

        RejectCode = Nothing

        mAcceptButtonKeyCount = 0

        '検索条件クリア
        TxtPollsCode.Text = String.Empty
        TxtBookNum.Text = String.Empty
        TxtPageNum.Text = String.Empty
        TxtLineNum.Text = String.Empty
        TxtSexCode.Text = String.Empty
        TxtExeDayID.Text = String.Empty

        '選挙人情報クリア
        PnlPersonal.BorderWidth = PERSONAL_BORDER_WIDTH
        ' Puts back the border width and colour that Initialize read from the designer, so any
        ' highlight applied for a loaded voter is removed. Refresh repaints the panel straight
        ' away.
        PnlPersonal.BorderColor = PERSONAL_BORDER_COLOR
        PnlPersonal.Refresh()

        LblNameKanji.BackColor = Color.Transparent

        LblPollsName.Text = String.Empty
        LblCountingName.Text = String.Empty
        TxtNameKana.Text = String.Empty
        LblNameKanji.Text = String.Empty
        TxtBirthday.Text = String.Empty
        LblAge.Text = String.Empty
        LblSex.Text = String.Empty
        LblAddress1.Text = String.Empty
        LblAddress2.Text = String.Empty

        wideElectionList(False)

        ' After the rows are removed, the loop scrolls the grid back to the first visible column.
        ' If no column is visible, the scroll position is left as it was.
        DgvElectionList.Rows.Clear()

        For intColLoop = 0 To DgvElectionList.Columns.Count - 1
            If DgvElectionList.Columns(intColLoop).Visible Then
                DgvElectionList.FirstDisplayedScrollingColumnIndex = intColLoop
                Exit For
            End If
        Next
        ' Covers both the first run and the case where DisposeSearchData has just set these lists
        ' to Nothing, so the Clear calls that follow always have an instance to work on.
        If ElectionInfo Is Nothing Then ElectionInfo = New ArrayList()
        If ElectionVoteState Is Nothing Then ElectionVoteState = New ArrayList()
        If ElectionPeriod Is Nothing Then ElectionPeriod = New ArrayList()
        If ElectionKind Is Nothing Then ElectionKind = New ArrayList()
        If ElectionNowEnabled Is Nothing Then ElectionNowEnabled = New ArrayList()

        ElectionInfo.Clear()
        ElectionVoteState.Clear()
        ElectionPeriod.Clear()
        ElectionKind.Clear()
        ElectionNowEnabled.Clear()

        LblAttribute.Text = String.Empty
        LblAttribute.Cursor = Cursors.Default
        PnlHomeDeputy.Visible = False
        LblHomeDeputy.Text = String.Empty
        ' A WinForms list box does not allow Items.Clear while a DataSource is bound, so a bound
        ' list is detached instead and an unbound list is cleared item by item.
        If LstTicketState.DataSource IsNot Nothing Then
            LstTicketState.DataSource = Nothing
        Else
            LstTicketState.Items.Clear()
        End If
        If LstChangeState.DataSource IsNot Nothing Then
            LstChangeState.DataSource = Nothing
        Else
            LstChangeState.Items.Clear()
        End If
        ' Sets the horizontal scroll extent back to zero so a long line from the previous voter
        ' does not leave a scroll bar behind.
        LstChangeState.HorizontalExtent = 0
        LstChangeState.HorizontalScrollbar = False
        TxtPersonNumber.Text = String.Empty

        LblStateBar.Text = String.Empty
        LblVoterEnabled.Enabled = False

        TipStateBar.Active = False
        TipVoterEnabled.Active = False

        '検索履歴の最終検索画面を更新
        If AppGlobal.BackRef IsNot Nothing Then AppGlobal.BackRef.BackReset()
    End Sub

    '***************************************************************************
    '*
    '* 関数名  : DisposeSearchData
    '* 機能    : 検索データを破棄する
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          なし
    '* 機能説明： 選挙情報・選挙人情報を破棄する
    '* 備考    ：
    '***************************************************************************
    Protected Overridable Sub DisposeSearchData()
        ' Drops every reference held for the current search result. Each election list is emptied
        ' slot by slot and then set to Nothing; three data objects are disposed before they are
        ' released; and DataFamilyCode returns to its Long.MinValue "none" value. Anything that
        ' reads the election lists afterwards must re-create them first, as ClearControls does.
        Dim intLoop As Integer

        If ElectionInfo IsNot Nothing Then
            For intLoop = 0 To ElectionInfo.Count - 1
                ElectionInfo(intLoop) = Nothing
            Next intLoop
            ElectionInfo = Nothing
        End If

        If ElectionVoteState IsNot Nothing Then
            For intLoop = 0 To ElectionVoteState.Count - 1
                ElectionVoteState(intLoop) = Nothing
            Next intLoop
            ElectionVoteState = Nothing
        End If

        If ElectionPeriod IsNot Nothing Then
            For intLoop = 0 To ElectionPeriod.Count - 1
                ElectionPeriod(intLoop) = Nothing
            Next intLoop
            ElectionPeriod = Nothing
        End If

        If ElectionKind IsNot Nothing Then
            For intLoop = 0 To ElectionKind.Count - 1
                ElectionKind(intLoop) = Nothing
            Next intLoop
            ElectionKind = Nothing
        End If

        If ElectionNowEnabled IsNot Nothing Then
            For intLoop = 0 To ElectionNowEnabled.Count - 1
                ElectionNowEnabled(intLoop) = Nothing
            Next intLoop
            ElectionNowEnabled = Nothing
        End If

        ' These three objects are disposed and then released below, whereas DataVoter is only set
        ' to Nothing.
        If DataChanges IsNot Nothing Then DataChanges.Dispose()
        If DataTicket IsNot Nothing Then DataTicket.Dispose()
        If DataVoteInfo IsNot Nothing Then DataVoteInfo.Dispose()

        DataVoter = Nothing
        DataChanges = Nothing
        DataTicket = Nothing
        DataVoteInfo = Nothing
        DataFamilyCode = Long.MinValue
    End Sub

#End Region

#Region "関数定義"
    '***************************************************************************
    '*
    '* 関数名  : DoAccept
    '* 機能    : 受付処理をする
    '*
    '* 戻り値  : 受付結果
    '* 変数  （引数名：意味[入力時の状態]）
    '*          bolAccept       ：受付するか
    '* 機能説明： 受付情報を作成する
    '* 備考    ：
    '***************************************************************************
    Protected Function DoAccept(ByRef bolAccept As Boolean) As Boolean
        ' If State is not DATA, the function leaves with its default value, False. Index 102 and
        ' 202 must also pass checkCanReissueAccept. After that, an optional confirmation gate
        ' runs, then Accept. Only on success are the refresh, label printing, hook and focus steps
        ' carried out, in that order.
        Dim bolPrintLabel As Boolean
        Dim bolResult As Boolean
        If State <> FormAcceptStateKind.DATA Then Exit Function
        Select Case Index
            Case 102, 202   ' 再発行（交付票）・期日前（交付票）
                If checkCanReissueAccept() = False Then Exit Function
        End Select
        ' Passes the accept-check date box to SetElectionEnabled so the enabled state of the
        ' elections matches the date currently entered, before anything is checked or accepted.
        If AppGlobal.System.AcceptTransMessage Then showAcceptTransMessage()

        If TxtAcceptCheckDay IsNot Nothing Then
            SetElectionEnabled(TxtAcceptCheckDay, Integer.MinValue)
        End If

        ' The election-selected check, the item check and the confirmation dialog run only when
        ' AcceptShowMessage is on and this is an accept. Any one of them returning False stops the
        ' process before Accept is called.
        If AppGlobal.System.AcceptShowMessage Then
            If bolAccept Then
                If acceptCheckSelectElection() = False Then Return False
                If acceptCheckItem() = False Then Return False
                If Not AppGlobal.Msg.Show(Me, MessageID.ACCEPTQUS受付実施, BtnAccept.Text) Then
                    Return False
                End If
            End If
        End If

        ' A label is printed only when all three flags are True. For example, a cancel-style call
        ' with bolAccept False never prints, whatever the print settings say.
        bolPrintLabel = bolAccept And PrintLabelForm And PrintLabel

        bolResult = Accept(bolAccept, bolPrintLabel)

        If bolResult Then
            refreshShow()
            ' The label is printed from the current voter row, the vote info table and the
            ' accepted election IDs, after refreshShow and before the DoAcceptAfter hook runs.
            If bolPrintLabel Then ActionPrintLabel(DataVoter, DataVoteInfo, AcceptElectionID, True, False)
            DoAcceptAfter(bolAccept, bolPrintLabel)
            SetDefaultSearchFocus()
        End If
        Return bolResult
    End Function

    ''' <summary>
    ''' The base version returns False. So when AcceptShowMessage is on and bolAccept is True,
    ''' DoAccept returns False before Accept unless a derived form overrides this check.
    ''' </summary>
    Protected Overridable Function acceptCheckItem() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' An empty extension point. Derived forms can add work after a successful accept, and they
    ''' receive the same accept and print-label flags that DoAccept used.
    ''' </summary>
    Protected Overridable Sub DoAcceptAfter(ByRef bolAccept As Boolean, ByRef bolPrintLabel As Boolean)

    End Sub

    '***************************************************************************
    '*
    '* 関数名  : DoCanecl
    '* 機能    : 取消処理をする
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          なし
    '* 機能説明： 受付情報へ取消情報を作成する
    '* 備考    ：
    '***************************************************************************
    Protected Sub DoCanecl()
        ' Runs only while a voter is loaded (State DATA). The screen is refreshed only when Cancel
        ' reports success; on failure the current display stays as it is.
        Dim bolResult As Boolean
        If State <> FormAcceptStateKind.DATA Then Exit Sub
        bolResult = Cancel()
        If bolResult Then
            refreshShow()
        End If
    End Sub

    '***************************************************************************
    '*
    '* 関数名  : GetKeyDownNumber (2008.11.28)
    '*
    '* 戻り値  : 押されたキー(テンキー、通常両用)の数
    '* 変数  （引数名：意味[入力時の状態]）
    '*          evtKeyDown       ：押されたキーの情報
    '*
    '* 機能説明  押されたキー(テンキー、通常両用)の数を返す
    '*-------------------------------------------------------------------------- 
    Protected Function GetKeyDownNumber(ByRef evtKeyDown As KeyEventArgs) As Integer
        ' Both the top-row digit keys and the numeric keypad map to the same value 0 to 9. Any
        ' other key returns Integer.MinValue, which callers test for as "not a digit".
        Select Case evtKeyDown.KeyValue
            Case Keys.D0, Keys.NumPad0 : Return 0
            Case Keys.D1, Keys.NumPad1 : Return 1
            Case Keys.D2, Keys.NumPad2 : Return 2
            Case Keys.D3, Keys.NumPad3 : Return 3
            Case Keys.D4, Keys.NumPad4 : Return 4
            Case Keys.D5, Keys.NumPad5 : Return 5
            Case Keys.D6, Keys.NumPad6 : Return 6
            Case Keys.D7, Keys.NumPad7 : Return 7
            Case Keys.D8, Keys.NumPad8 : Return 8
            Case Keys.D9, Keys.NumPad9 : Return 9
        End Select
        Return Integer.MinValue
    End Function

    ''' <summary>
    ''' Same as the four-argument overload with an empty vote state, so the result is not filtered
    ''' by 投票状態.
    ''' </summary>
    Protected Function GetVoteInfoForAcceptDefault(ByRef strAcceptKind As String, _
                                                   ByRef datVoter As DataRow, ByRef datVoteInfo As DataTable) As DataRow()
        Return GetVoteInfoForAcceptDefault(strAcceptKind, String.Empty, datVoter, datVoteInfo)
    End Function

    Protected Function GetVoteInfoForAcceptDefault(ByRef strAcceptKind As String, ByRef strVoteCode As String, _
                                                   ByRef datVoter As DataRow, ByRef datVoteInfo As DataTable) As DataRow()

        ' Returns the un-cancelled vote info rows for the voter's execution day and list kind,
        ' filtered by accept kind and, optionally, by vote state. If the filter fails, an error
        ' box is shown and the result is Nothing. GetDate and GetString run before the Try, so a
        ' failure there is not caught here.
        Dim aryDelRow As DataRow() = Nothing

        Dim datExec As Date
        Dim strListKind As String
        Dim strWhere As String

        datExec = GetDate(datVoter("執行日"))
        strListKind = GetString(datVoter("名簿区分"))

        Try
            strWhere = "[執行日]=" & GetSqlDayValue(datExec) & " AND [取消日時] IS NULL"
            strWhere &= " AND [名簿区分]='" & strListKind & "'"

            ' An accept kind starting with "1" or "5" matches every row whose 受付区分 is "10" or
            ' above in string order. For example, "12" adds [受付区分]>='10', while "20" adds
            ' [受付区分]='20'. An empty strAcceptKind makes Chars(0) throw, which the Catch turns into
            ' an error box and a Nothing result.
            If strAcceptKind.Chars(0) = "1" Or strAcceptKind.Chars(0) = "5" Then
                strWhere &= " AND [受付区分]>='10'"
            Else
                strWhere &= " AND [受付区分]='" & strAcceptKind & "'"
            End If
            If strVoteCode.Length > 0 Then
                strWhere &= " AND [投票状態]='" & strVoteCode & "'"
            End If
            aryDelRow = datVoteInfo.Select(strWhere)

        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "投票情報の確認中にエラーが発生しました。", ex)
            aryDelRow = Nothing
        End Try
        Return aryDelRow
    End Function

    '***************************************************************************
    '*
    '* 関数名  : Initialize
    '* 機能    : 画面を初期化する（機能選択より呼ばれた場合用）
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          なし
    '* 機能説明：
    '* 備考    ：
    '***************************************************************************
    Protected Overridable Sub Initialize()
        ' Sets the form up with no background image, this form as the owner, and the current Index
        ' as the function number.
        Initialize(String.Empty, Me, Index)
    End Sub

    '***************************************************************************
    '*
    '* 関数名  : Initialize
    '* 機能    : 画面を初期化する（機能選択より呼ばれた場合用）
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          frmOwner        ：所属フォーム
    '*          intFormIndex    ：機能選択時の機能番号
    '*                            機能選択を経由しない場合は０
    '* 機能説明：
    '* 備考    ：
    '***************************************************************************
    Protected Overridable Sub Initialize(ByRef frmOwner As Form, ByRef intFormIndex As Integer)
        ' Passes an empty background file name on to the full overload.
        Initialize(String.Empty, frmOwner, intFormIndex)
    End Sub

    '***************************************************************************
    '*
    '* 関数名  : Initialize
    '* 機能    : 画面を初期化する（機能選択より呼ばれた場合用）
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          strFileNameBG   ：背景画像のファイル名
    '*          frmOwner        ：所属フォーム
    '*          intFormIndex    ：機能選択時の機能番号
    '*                            機能選択を経由しない場合は０
    '* 機能説明：
    '* 備考    ：
    '***************************************************************************
    Protected Overridable Sub Initialize(ByRef strFileNameBG As String, ByRef frmOwner As Form, ByRef intFormIndex As Integer)

        ' State stays UNINITIALIZE during setup and becomes NODATA at the end only if nothing in
        ' between has already changed it.
        State = FormAcceptStateKind.UNINITIALIZE

        If TxtAcceptCheckDay IsNot Nothing Then
            ' Every call attaches one more LostFocus handler, so running Initialize twice on the
            ' same form would run the handler twice each time focus leaves the box.
            AddHandler TxtAcceptCheckDay.LostFocus, AddressOf TxtAcceptCheckDay_LostFocus
        End If
        ' 日付変更に対するレベルチェックを行う
        If TxtAcceptCheckDay IsNot Nothing Then
            ' 受付日が変更に対するレベルを満たさない場合，変更を制限する
            TxtAcceptCheckDay.ReadOnly = AppGlobal.System.AcceptLevelDayChange > AppGlobal.User.Level
        End If
        ' Because Not binds tighter than And, this reads as (not SystemBefore) and
        ' AcceptDateNoCheck. In that case the listed function indexes lock the date box as
        ' read-only whatever the user's level allowed above.
        If Not AppGlobal.System.SystemBefore And AppGlobal.System.AcceptDateNoCheck Then
            If Index = 200 Or Index = 202 Or Index = 203 Or Index = 430 Or Index = 420 Or Index = 422 Or Index = 423 Or Index = 424 Or Index = 421 Then
                If Not TxtAcceptCheckDay Is Nothing Then
                    TxtAcceptCheckDay.ReadOnly = True
                End If
            End If
        End If

        ' A user whose level is below AcceptLevelDoReject has the Ctrl+F05 function disabled and
        ' its caption cleared.
        If AppGlobal.System.AcceptLevelDoReject > AppGlobal.User.Level Then
            EnabledCtrlF05 = FunctionEnabledKind.NONE
            TextCtrlF05 = String.Empty
        End If

        mChangePrintLabelEnable = isChangePrintLabelEnable()

        ' MinValue and empty values mark "no last key". With these, SearchAgain reports that no
        ' re-search is set up until a search fills them in.
        KeyPersonNumber = Long.MinValue
        KeyListKindCode = String.Empty
        KeyExecuteDay = Date.MinValue

        DataVoter = Nothing
        DataChanges = Nothing
        DataTicket = Nothing
        DataVoteInfo = Nothing
        DataFamilyCode = Long.MinValue

        mSavedLocalVoterInfo = False

        AcceptElectionID = New ArrayList()

        IsAccept = False

        ' Reads the designer's border settings before ClearControls runs, because ClearControls
        ' writes these values back onto the panel.
        PERSONAL_BORDER_COLOR = PnlPersonal.BorderColor
        PERSONAL_BORDER_WIDTH = PnlPersonal.BorderWidth

        ' Fresh election lists must exist before ClearControls is called further down.
        ElectionInfo = New ArrayList()
        ElectionVoteState = New ArrayList()
        ElectionPeriod = New ArrayList()
        ElectionKind = New ArrayList()
        ElectionNowEnabled = New ArrayList()

        '自身のサイズを規定ウィンドウサイズに設定
        SetWindowSize(CLIANT_WIDTH, CLIANT_HEIGHT)

        'ログ処理用に所属フォームを記憶
        InitializeErrorBox(frmOwner, AppGlobal.System)
        '関連コード一覧をデータベースより取得
        getMasterData()

        '前画面に戻るタイマー停止
        TimNow.Enabled = False

        'アイコンイメージを読み込み
        initializeIcon()

        '背景画像セット
        initializeImage(strFileNameBG)
        'パネル設定
        initializeNumberPanel()
        initializePersonalPanel()

        initializeFunction(intFormIndex)

        'using global.system setting
        initializeControlsFromSystemSetting()

        'ステータスバー
        initializeStatusBar()
        'タイトルセット
        initializeTitlePanel(intFormIndex)


        'ボタンEvent
        setStateControlKeyFocus()


        addAcceptInputControlEvent(True, Nothing)

        addCommonButtonEvent(True)

        ' Runs after the controls and events are set up, so the form opens with empty search
        ' fields and voter details.
        ClearControls()

        '状態をクリア
        If State = FormAcceptStateKind.UNINITIALIZE Then
            State = FormAcceptStateKind.NODATA
        End If
        '初期化完了

        mCanBefore = AppGlobal.User.IsEnabled(100)
        ' Reads the user's permission for function numbers 100 and 400 once, at setup. These flags
        ' are not re-read later.
        mCanAbsence = AppGlobal.User.IsEnabled(400)

        mCanBefAgeBefore = AppGlobal.System.AcceptBefAgeBefore
        mCanAftAgeAbsent = AppGlobal.System.AcceptAftAgeAbsent

        mForMnthErsn = AppGlobal.System.ForMnthErsn

    End Sub

    ''' <summary>
    ''' Looks for at least one vote info row whose 投票方法 is "3" and whose state is 交付, 受理, 期日前 or 当日.
    ''' The first match ends the scan, and an error box is shown if none is found. A state that
    ''' cannot be converted counts as NONE.
    ''' </summary>
    Protected Sub PrintDeputyWorkList()    ' 代理投票者名簿作成

        If State <> FormAcceptStateKind.DATA Then Exit Sub

        Dim plsFind As Boolean = False
        Dim wksCh As VoteStateKind
        Dim intRow As Integer
        Dim strAcceptKind As String

        ' If DataVoteInfo is Nothing or a column is missing, the exception is caught below, shown
        ' in an error box, and plsFind is reset to False.
        Try
            For intRow = 0 To DataVoteInfo.Rows.Count - 1
                strAcceptKind = GetString(DataVoteInfo.Rows(intRow)!投票方法)
                If strAcceptKind.Equals("3") Then
                    wksCh = VoteStateKind.NONE
                    Try
                        wksCh = CType(GetInteger(DataVoteInfo.Rows(intRow)!投票状態), VoteStateKind)
                    Catch ex As Exception
                        wksCh = VoteStateKind.NONE
                    End Try
                    Select Case wksCh
                        Case VoteStateKind.交付, VoteStateKind.受理, VoteStateKind.期日前, VoteStateKind.当日
                            plsFind = True
                            Exit For
                    End Select
                End If
            Next
            If plsFind = False Then
                ShowErrorBox(AppGlobal.User, "代理投票済みの選挙がありません。")
            End If
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "投票状態の確認中にエラーが発生しました。", ex)
            plsFind = False
        End Try
        If plsFind = False Then Exit Sub
    End Sub

    '***************************************************************************
    '*
    '* 関数名  : SearchAgain
    '* 機能    : 再検索を行う
    '*
    '* 戻り値  : 検索結果
    '* 変数  （引数名：意味[入力時の状態]）
    '*          bolShowMemo       ：メモを表示するか
    '*          bolAddLog         ：ログを記録するか
    '*          bolUseSearchWhere ：前回の検索条件を使用するか
    '* 機能説明： 前回と同じ条件で検索を行う
    '* 備考    ：
    '***************************************************************************
    Protected Function SearchAgain(ByRef bolShowMemo As Boolean, ByRef bolAddLog As Boolean, ByRef bolUseSearchWhere As Boolean) As Boolean

        ' 条件チェック

        Dim bolSearchKeyOnly As Boolean = True                   ' ＯＣＲまたはキーバーコード読込のみのデータの有無

        ' The saved SQL condition is used only when the caller asks for it and one has been
        ' stored. Otherwise the re-search falls back to the person number, list kind and execution
        ' day keys.
        If bolUseSearchWhere AndAlso Not (String.IsNullOrEmpty(mCurrentSearchCondSqlWhere)) Then
            bolSearchKeyOnly = False
        End If

        Dim bolResult As Boolean = True
        Dim strSqlWhere As String
        Dim strSqlOrder As String

        If bolSearchKeyOnly Then
            ' In key-only mode all three keys must be set. For example, a person number set but an
            ' empty list kind gives False, and the "not set" message is shown.
            bolResult = (KeyPersonNumber <> Long.MinValue) _
                      And (Not (String.IsNullOrEmpty(KeyListKindCode))) _
                      And (KeyExecuteDay <> Date.MinValue)
        Else
            bolResult = Not (String.IsNullOrEmpty(mCurrentSearchCondSqlWhere))
        End If

        If (Not bolResult) Then
            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF再検索未設定)
            Return bolResult
        End If

        ' 前回の検索条件があらかじめ作成されていない場合
        If bolSearchKeyOnly Then
            ' Single quotes in the list kind are doubled before the value goes into the SQL. For
            ' example, A'B becomes 'A''B'. Rows are matched on person number, list kind and
            ' execution day, with no sort order.
            strSqlWhere = "d.[個人番号]=" & KeyPersonNumber.ToString() & " AND d.[名簿区分]='" & KeyListKindCode.Replace("'", "''") & "' AND d.[執行日]=" & GetSqlDayValue(KeyExecuteDay)
            strSqlOrder = String.Empty
        Else
            strSqlWhere = mCurrentSearchCondSqlWhere
            strSqlOrder = mCurrentSearchCondSqlOrder
        End If

        bolResult = searchVoter(strSqlWhere, strSqlOrder, bolShowMemo, bolAddLog)

        ' The form is repainted whether or not searchVoter found anything, and its result is what
        ' the function returns.
        Refresh()

        SearchAgain = bolResult

    End Function

    '***************************************************************************
    '*
    '* 関数名  : SearchAttribute
    '* 機能    : 親元を検索する
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          なし
    '* 機能説明： 親元となる選挙人を検索する
    '* 備考    ：
    '***************************************************************************
    Protected Sub SearchAttribute()
        ' IsAccept is cleared only when actionSearch reports success; on failure it keeps its
        ' previous value.
        If actionSearch(32) Then
            IsAccept = False
        End If
    End Sub

    '***************************************************************************
    '*
    '* 関数名  : SelectComboItemByKeyDown (2009.08.17)
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          cmbControl       ：対象のコンボボックス
    '* 　　　　 evtKeyDown       ：押されたキーの情報
    '* 　　　　 bolSelectOrder   ：順序指定で選択するか
    '*
    '* 機能説明  押された数字キーに対応する項目を選択する
    '*
    '*-------------------------------------------------------------------------- 
    Protected Sub SelectComboItemByKeyDown(ByRef cmbControl As ControlBasisCombobox, _
                                           ByRef evtKeyDown As KeyEventArgs, _
                                           ByRef bolSelectOrder As Boolean)
        ' When bolSelectOrder is True, digit N selects item N-1. Otherwise the digit is matched
        ' against item codes. Nothing happens for a null or empty combo box, a non-digit key, or
        ' items of an unrecognised type.
        Dim intKeyDown As Integer
        Dim intLoop As Integer
        Dim bolInteger As Boolean
        Dim bolExistsValueType As Boolean
        Dim strKeyDown As String
        Dim strCode As String

        '全くアイテムがなければ
        If cmbControl Is Nothing Then Exit Sub
        If cmbControl.Items.Count < 1 Then Exit Sub

        ' 数字キーでないならば，処理をしない

        intKeyDown = GetKeyDownNumber(evtKeyDown)

        If intKeyDown = Integer.MinValue Then Exit Sub

        ' 順序指定で選択の場合
        If bolSelectOrder Then
            ' 選択順序のインデックスへの変換 ... 受付画面における，性別変更のときに使う
            If intKeyDown - 1 >= 0 And intKeyDown - 1 < CType(cmbControl.Items.Count, System.Int32) _
                                                            Then
                ' For example, key 1 selects index 0. Key 0 gives -1, and key 5 with three items
                ' gives 4; both are outside the range, so the selection is left unchanged.
                cmbControl.SelectedIndex = intKeyDown - 1
            End If
        Else
            ' コンボボックスの項目が整数かかどうかの判定

            bolExistsValueType = False
            bolInteger = False

            ' The item type is taken from the DataSource array type if there is one, and otherwise
            ' from the type of the last item. A True bolInteger here means the codes are compared
            ' as strings (CodeItemString), and False means they are compared as integers
            ' (CodeItemInteger).
            If cmbControl.DataSource IsNot Nothing Then
                Select Case cmbControl.DataSource.GetType()
                    Case GetType(CodeItemString())
                        bolExistsValueType = True
                        bolInteger = True
                    Case GetType(CodeItemInteger())
                        bolExistsValueType = True
                        bolInteger = False
                End Select
            End If

            If Not bolExistsValueType Then
                If cmbControl.Items.Count > 0 Then
                    Select Case cmbControl.Items(cmbControl.Items.Count - 1).GetType()
                        Case GetType(CodeItemString)
                            bolExistsValueType = True
                            bolInteger = True
                        Case GetType(CodeItemInteger)
                            bolExistsValueType = True
                            bolInteger = False
                    End Select
                End If
            End If

            If Not (bolExistsValueType) Then Exit Sub

            strKeyDown = intKeyDown.ToString()

            For intLoop = 0 To cmbControl.Items.Count - 1
                If (bolInteger) Then
                    strCode = CType(cmbControl.Items(intLoop), CodeItemString).Code
                    ' A code longer than the digit is compared with the digit left-padded with
                    ' zeros. For example, key 3 matches code "03" but not "13". Codes shorter than
                    ' the digit never match, and the first matching item wins.
                    If strCode.Length > strKeyDown.Length Then
                        If strCode.Equals(strKeyDown.PadLeft(strCode.Length, "0"c)) Then
                            cmbControl.SelectedIndex = intLoop
                            Exit For
                        End If
                    ElseIf strCode.Length = strKeyDown.Length Then
                        If strCode.Equals(strKeyDown) Then
                            cmbControl.SelectedIndex = intLoop
                            Exit For
                        End If
                    End If
                Else
                    If CType(cmbControl.Items(intLoop), CodeItemInteger).Code = intKeyDown Then
                        cmbControl.SelectedIndex = intLoop
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    '*************************************************************************** 
    '*
    '* 関数名  : SetDefaultSearchFocus (2012.05.01)
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          なし
    '*
    '* 機能説明  検索情報へのフォーカス設定（受付クリアキー設定による）とテキストのセット
    '*
    '*--------------------------------------------------------------------------
    Protected Sub SetDefaultSearchFocus()

        Dim conTarget As ControlBasisTextbox = Nothing

        ' The barcode box takes priority when FOCUS_DEFAULT_BARCODE is set. Otherwise the
        ' AcceptClear setting chooses between the kana box and the birthday box. Any other setting
        ' leaves the focus where it is.
        If FOCUS_DEFAULT_BARCODE Then
            conTarget = TxtBarcode
        Else
            Select Case AppGlobal.System.AcceptClear
                Case AcceptClearKind.KANA
                    conTarget = TxtNameKana
                Case AcceptClearKind.BIRTHDAY
                    conTarget = TxtBirthday
            End Select
        End If

        If conTarget IsNot Nothing Then
            conTarget.Select()
            ' Any existing text is fully selected so that the next typed or scanned input replaces
            ' it instead of being appended.
            If conTarget.Text.Length > 0 Then
                conTarget.SelectionStart = 0
                conTarget.SelectionLength = conTarget.Text.Length
            End If
        End If

        conTarget = Nothing

    End Sub

    '***************************************************************************
    '*
    '* 関数名  : SetElectionEnabled
    '* 機能    : 選挙ボタンの活性・非活性設定
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          datDate         ：設定する日付
    '* 機能説明：
    '* 備考    ：
    '***************************************************************************
    Protected Overridable Function SetElectionEnabled(ByRef datDate As Date) As Boolean
        ' Uses the date when setting the election enabled state.
        Return SetElectionEnabled(datDate, True)
    End Function

    '***************************************************************************
    '*
    '* 関数名  : SetElectionEnabled
    '* 機能    : 選挙ボタンの活性・非活性設定
    '*
    '* 戻り値  : なし
    '* 変数  （引数名：意味[入力時の状態]）
    '*          datDate         ：設定する日付
    '*          bolUseDate      ：日付を参照する設定か
    '* 機能説明：
    '* 備考    ：
    '***************************************************************************
    Protected Overridable Function SetElectionEnabled(ByRef datDate As Date, ByRef bolUseDate As Boolean) As Boolean

        ' Passes Integer.MinValue as the third argument to the three-argument overload, where the
        ' actual enabling is done.
        Return SetElectionEnabled(datDate, bolUseDate, Integer.MinValue)

    End Function

#End Region

End Class
