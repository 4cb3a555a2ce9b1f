' Decides whether a looked-up voter may vote and shows that voter on the accept form.
' setVoterEnabled reads the voter row and its change-history table, walking the history from the
' last row back to the first. It reduces them to a validity flag plus a two-slot period: slot 0 is
' the start date and slot 1 the stop date, each paired with a PeriodKind. It writes these into the
' form's mVoter*, move-date and new-address fields, which showAcceptTransMessage reads, so that
' message only makes sense after setVoterEnabled has run for the same voter. showData clears the
' controls, runs the display helpers in a fixed order, stops at the first one that returns False,
' and clears again.
Imports ValroVio.AppGlobal

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

    '==========================================================================================
    '
    '   変数
    '
    '==========================================================================================
#Region "変数"

    '----------------------------------------------------------------------------------------------------
    '   選挙基本情報
    '----------------------------------------------------------------------------------------------------
#End Region


    '==========================================================================================
    '
    '   選挙人情報
    '
    '==========================================================================================
#Region "選挙人情報"

    '------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    ' 選挙人情報
    '------------------------------------------------------------------------------------------
#Region "選挙人情報取得"

    '----------------------------------------------------------------------------------------------------
    '   取得
    '----------------------------------------------------------------------------------------------------
#Region "取得"

    '------------------------------------------------------------------------------------------
    '   選挙人取得処理
    '------------------------------------------------------------------------------------------
#Region "選挙人取得処理"
#End Region

    '------------------------------------------------------------------------------------------
    '   有権可否判定
    '------------------------------------------------------------------------------------------
#Region "有権可否判定"
#End Region

#End Region

#End Region

#End Region


    '==========================================================================================
    ' 選挙人表示
    '==========================================================================================
#Region "選挙人表示"

    '------------------------------------------------------------------------------------------
    ' 表示値設定
    '------------------------------------------------------------------------------------------
#Region "表示値設定"

    '------------------------------------------------------------------------------------------
    '   有権可否設定
    '------------------------------------------------------------------------------------------
#Region "有権可否設定"

    ''' <summary>
    ''' Returns True when the evaluation finished without an exception, not whether the voter is
    ''' eligible; eligibility is shown through LblVoterEnabled.Enabled and the mVoterPeriod arrays.
    ''' The mVoter* fields and the label are written only on success. After an exception, only the
    ''' fields reset at the start of the Try have changed.
    ''' </summary>
    Private Function setVoterEnabled(ByRef datVoter As DataRow, ByRef datChanges As DataTable) As Boolean

        Dim datDate As Date
        Dim bolResult As Boolean = True
        Dim bolValid As Boolean = True

        Dim strComment As String = String.Empty
        Dim changeErase As ChangeCodeKind00 = ChangeCodeKind00.NONE
        Dim changeErase_New As ChangeCodeKind00 = ChangeCodeKind00.NONE

        ' Integer.MinValue stands for "no date" here and in the move-date fields. Dates are
        ' handled as yyyyMMdd integers, as the substring parse below relies on, so < and > order
        ' them by date.
        Dim intRestor As Integer = Integer.MinValue

        Dim intExecuteDay As Integer
        Dim bolIsInPref As Boolean
        Dim strPollsCode As String
        Dim intNewRayTo As Integer
        Dim intIndex As Integer
        Dim changeKind As ChangeCodeKind00
        Dim changeKind_Ex As ChangeCodeKind01
        Dim conAttr As String
        Dim bolHaveAttr As Boolean
        Dim ex As Exception
        Dim i As Integer

        ' Slot 0 is the start of the voting period and slot 1 its end; MinValue and MaxValue mean
        ' no limit on either side. A slot 1 of MinValue means voting is stopped with no condition,
        ' and a slot 0 of MaxValue means voting never starts.
        Dim dateVoterPeriod(1) As Integer
        dateVoterPeriod(0) = Integer.MinValue
        dateVoterPeriod(1) = Integer.MaxValue
        ' Each kind records why the date in the same slot of dateVoterPeriod was set; NONE means
        ' the date is still the default.
        Dim kindVoterPeriod(1) As PeriodKind
        kindVoterPeriod(0) = PeriodKind.NONE
        kindVoterPeriod(1) = PeriodKind.NONE

        Try

            '----------------------------------------------------------------------------------------------------
            '   選挙人の転出時投票資格・失権
            '----------------------------------------------------------------------------------------------------
#Region "選挙人の転出時投票資格・失権"

            '--------------------------------------------------
            '   初期化
            '--------------------------------------------------
            '執行日
            intExecuteDay = dateToInteger(GetDate(datVoter.Item("執行日")))
            ' These fields are reset for every voter, so that values from the previously shown
            ' voter cannot reach the move checks below or showAcceptTransMessage.
            mEndDate = Integer.MinValue
            '転出日初期化
            mMoveDate_Abroad = Integer.MinValue
            mMoveDate_OutPref = Integer.MinValue
            mMoveDate_InPref = Integer.MinValue
            '新住所地初期化
            mHaveNewAddress = False
            '執行日
            mVoterExecuteDay = intExecuteDay

#End Region

            '----------------------------------------------------------------------------------------------------
            '   資格可否
            '----------------------------------------------------------------------------------------------------
#Region "資格可否"

            '--------------------------------------------------
            '   資格可否判定
            '--------------------------------------------------
            '複数区か？
            bolIsInPref = (AppGlobal.System.PluralWard And (Terminal.AcceptPlaceCode.Length > 0))
            '旧システムでない場合、画面種別を判定
            If (bolIsInPref And Not AppGlobal.System.SystemBefore) Then bolIsInPref = (Index \ 100 = 4)
            ' bolIsInPref is True only when the system has plural wards and the terminal has an
            ' accept-place code. Unless the old-system flag is set, the screen Index must also be
            ' in the 400s (for example, 410 \ 100 = 4). Only then is the voter's polling-district
            ' code checked against the accept place.
            If (bolIsInPref) Then
                '投票区コード
                strPollsCode = GetString(datVoter.Item("投票区コード"))
                '受付可能開票区か判定
                If (MstConstituency.IsCanVoteInAccept(Terminal.AcceptPlaceCode, strPollsCode) = False) Then
                    '投票資格：無効
                    bolValid = False
                    '投票資格のタイプを設定
                    strComment = "受付不能な開票区"
                    ' A district that cannot be accepted here stops voting unconditionally. It
                    ' also leaves bolValid False, which skips the change-history walk entirely.
                    intRestor = Integer.MinValue
                    '投票資格の停止は「無条件」
                    dateVoterPeriod(1) = Integer.MinValue
                    kindVoterPeriod(1) = PeriodKind.受付可能開票区外
                End If
            End If

#End Region

            'bolValidが有効なら
            If (bolValid) Then

#Region "資格喪失可否"

                ' The history is walked from the last row to the first. A 死亡/国籍喪失/失踪宣告 row, or a
                ' list row without suffrage, ends the walk at once through GoTo END_LSIT, so
                ' earlier rows are never looked at. Later steps of the walk can overwrite
                ' bolValid; for example, meeting 職権回復 and then 職権消除 leaves it False.
                For i = datChanges.Rows.Count - 1 To 0 Step -1
                    ' Rows of type 0 carry a ChangeCodeKind00 reason, and rows of type 1 carry a
                    ' per-list change whose meaning depends on 名簿区分. Rows with any other type
                    ' value are ignored.
                    Select Case GetInteger(datChanges.Rows(i)("異動事由種別"))
                        Case 0
                            changeKind = ChangeCode.GetChangeKind00(datChanges.Rows(i)("異動事由コード"))
                            '消除事由毎
                            Select Case changeKind
                                ' These reasons set both changeErase and changeErase_New and mark
                                ' the stop as 失権. The decision block then forces the start to
                                ' MaxValue, so no date falls inside the period.
                                Case ChangeCodeKind00.死亡, ChangeCodeKind00.国籍喪失, ChangeCodeKind00.失踪宣告
                                    '投票資格：無効
                                    bolValid = False
                                    '投票資格のタイプを設定
                                    strComment = GetString(datChanges.Rows(i)("名称"))
                                    '消除の事由種別を設定
                                    changeErase = changeKind
                                    changeErase_New = changeKind
                                    intRestor = Integer.MinValue
                                    '投票資格の停止は「無条件」
                                    dateVoterPeriod(1) = Integer.MinValue
                                    kindVoterPeriod(1) = PeriodKind.失権
                                    GoTo END_LSIT
                                ' Moving abroad stops voting unconditionally. When the row carries
                                ' a usable 異動日, however, bolValid is switched back on, and the
                                ' decision block lifts the start limit for this kind.
                                Case ChangeCodeKind00.国外転出
                                    '投票資格：無効
                                    bolValid = False
                                    '投票資格のタイプを設定
                                    strComment = GetString(datChanges.Rows(i)("名称"))
                                    '消除の事由種別を設定
                                    changeErase = changeKind
                                    '投票資格の停止は「無条件」
                                    dateVoterPeriod(1) = Integer.MinValue
                                    kindVoterPeriod(1) = PeriodKind.国外転出

                                    '国外転出日
                                    mMoveDate_Abroad = GetInteger(datChanges.Rows(i)("異動日"), Integer.MinValue)
                                    '国外転出日が有効なら
                                    '再転入回復日の条件をチェックするように設定
                                    If (mMoveDate_Abroad > Integer.MinValue) Then
                                        bolValid = True
                                    End If
                                ' The stop date for a move comes from the move date:
                                ' calcAfterMonth is given the 異動日 and 4, and one day is taken off
                                ' the result unless mForMnthErsn is set.
                                Case ChangeCodeKind00.県外転出, ChangeCodeKind00.県内転出
                                    '転出日を設定
                                    intNewRayTo = calcAfterMonth(GetInteger(datChanges.Rows(i)("異動日")), 4)
                                    If Not (mForMnthErsn) Then
                                        ' The integer is split into yyyy/MM/dd text so
                                        ' TryParseDate can turn it into a Date. For example, a
                                        ' result of 20240510 becomes 20240509. A value that does
                                        ' not parse is kept as it was.
                                        If (AppGlobal.Format.TryParseDate(CStr(intNewRayTo).Substring(0, 4) & "/" & CStr(intNewRayTo).Substring(4, 2) & "/" & CStr(intNewRayTo).Substring(6, 2), datDate)) Then
                                            datDate = datDate.AddDays(-1)
                                            intNewRayTo = dateToInteger(datDate)
                                        End If
                                    End If

                                    ' mEndDate is assigned on every move row, even when the switch
                                    ' below then ignores that row, so it holds the date from the
                                    ' last move row the walk reached.
                                    mEndDate = intNewRayTo

                                    '既に県外転出・失権が見つかっている場合、古い方を採用
                                    '但し、失権なら転出日に関係なく採用
                                    Select Case kindVoterPeriod(1)
                                        Case PeriodKind.失権
                                            ' When the stop is already 失権, MaxValue marks this
                                            ' move row as ignored, so the existing stop is kept.
                                            intNewRayTo = Integer.MaxValue
                                        Case PeriodKind.県内転出, PeriodKind.県外転出
                                            ' Against an earlier move stop, a date on or after it
                                            ' is ignored only while neither move-date field has
                                            ' been stored; otherwise it replaces the stop. For
                                            ' example, with a stop of 20240509 held and no move
                                            ' dates stored, 20240601 is dropped, while 20240401
                                            ' replaces the stop.
                                            If (intNewRayTo >= dateVoterPeriod(1)) Then
                                                If ((mMoveDate_OutPref = Integer.MinValue) And (mMoveDate_InPref = Integer.MinValue)) Then
                                                    intNewRayTo = Integer.MaxValue
                                                End If
                                            End If
                                    End Select
                                    ' MaxValue here only means "keep the current stop". Any other
                                    ' value becomes the new stop and marks the voter invalid for
                                    ' the moment.
                                    If (intNewRayTo <> Integer.MaxValue) Then
                                        '投票資格：無効
                                        bolValid = False
                                        '投票資格のタイプを設定
                                        strComment = GetString(datChanges.Rows(i)("名称"))
                                        '消除の事由種別を設定
                                        changeErase = changeKind
                                        '転出日を設定
                                        dateVoterPeriod(1) = intNewRayTo

                                        '当日・不在の受付なら、執行日より前に停止する場合は無条件停止
                                        Select Case FORM_ACCEPT_KIND
                                            ' For same-day and absentee accept kinds, a stop that
                                            ' falls before the execute day becomes unconditional.
                                            ' For example, execute day 20240601 and stop 20240509
                                            ' give MinValue, while other accept kinds keep
                                            ' 20240509 as a dated stop.
                                            Case FormBasisAcceptBase.AcceptKind.不在受理, FormBasisAcceptBase.AcceptKind.不在交付, FormBasisAcceptBase.AcceptKind.不在返票, FormBasisAcceptBase.AcceptKind.不在, FormBasisAcceptBase.AcceptKind.当日, FormBasisAcceptBase.AcceptKind.当日入場券返戻, FormBasisAcceptBase.AcceptKind.当日返票, FormBasisAcceptBase.AcceptKind.当日再発行
                                                If (intExecuteDay > dateVoterPeriod(1)) Then dateVoterPeriod(1) = Integer.MinValue
                                        End Select

                                        '停止の種類を設定
                                        If (changeKind = ChangeCodeKind00.県内転出) Then
                                            kindVoterPeriod(1) = PeriodKind.県内転出
                                        Else
                                            kindVoterPeriod(1) = PeriodKind.県外転出
                                        End If
                                    End If

                                    '県内転出の時、県内転出日を取得
                                    If (changeKind = ChangeCodeKind00.県内転出) Then
                                        '県内転出日が有効なら
                                        '再転入回復日の条件をチェックするように設定
                                        mMoveDate_InPref = GetInteger(datChanges.Rows(i)("異動日"), Integer.MinValue)
                                        ' A stored move date switches bolValid back on, so the
                                        ' label stays enabled and the restriction is carried by
                                        ' the dated stop in slot 1. showAcceptTransMessage later
                                        ' reads mMoveDate_InPref.
                                        If (mMoveDate_InPref > Integer.MinValue) Then
                                            bolValid = True
                                        End If
                                    Else
                                        '県外転出日を取得
                                        mMoveDate_OutPref = GetInteger(datChanges.Rows(i)("異動日"), Integer.MinValue)
                                        '県外転出日が有効なら
                                        '再転入回復日の条件をチェックするように設定
                                        If (mMoveDate_OutPref > Integer.MinValue) Then
                                            bolValid = True
                                        End If
                                    End If
                                ' Cancelling a move restores validity only if changeErase already
                                ' holds a reason from earlier in the walk. It lifts any stop of
                                ' kind 県内転出, 県外転出 or 国外転出; stops of other kinds are left as they
                                ' are.
                                Case ChangeCodeKind00.転出取消
                                    If (changeErase <> ChangeCodeKind00.NONE) Then
                                        '投票資格：有効
                                        bolValid = True
                                    End If
                                    '消除の事由種別設定
                                    changeErase = changeKind

                                    '転出による停止を解除
                                    Select Case kindVoterPeriod(1)
                                        Case PeriodKind.県内転出, PeriodKind.県外転出, PeriodKind.国外転出
                                            dateVoterPeriod(1) = Integer.MaxValue
                                            kindVoterPeriod(1) = PeriodKind.NONE
                                    End Select
                                ' Ex officio removal marks the voter invalid without touching the
                                ' period arrays, so it changes the label and tooltip but not the
                                ' dates.
                                Case ChangeCodeKind00.職権消除
                                    '投票資格：無効
                                    bolValid = False
                                    '投票資格のタイプを設定
                                    strComment = GetString(datChanges.Rows(i)("名称"))
                                    '職権消除の事由種別を更新
                                    changeErase_New = changeKind
                                ' Restoration re-enables the voter only if the walk has already
                                ' met a 職権消除 or 職権回復, because those set changeErase_New. The value
                                ' stored here is what ends up in mVoterChangeErase.
                                Case ChangeCodeKind00.職権回復
                                    If (changeErase_New <> ChangeCodeKind00.NONE) Then
                                        '投票資格：有効
                                        bolValid = True
                                    End If
                                    changeErase_New = changeKind
                            End Select
                        ' For list rows, only 通常 and 国民投票 are evaluated; the 農業委員会, 海区, 財産区 and
                        ' 土地改良区 cases are empty and change nothing. An evaluated row overwrites
                        ' bolValid, so a row with suffrage can re-enable a voter disabled earlier
                        ' in the walk.
                        Case 1
                            '名簿毎
                            Select Case GetListKind(datChanges.Rows(i)("名簿区分"))
                                Case ElectionListKind.通常
                                    ' A row without suffrage is handled like a 失権 removal: voting
                                    ' stops unconditionally and the walk ends.
                                    bolValid = ChangeCode.HasSuffrage01(ChangeCode.GetChangeKind01(datChanges.Rows(i)("異動事由コード")))
                                    If (bolValid = False) Then
                                        '投票資格：無効
                                        '投票資格のタイプを設定
                                        strComment = GetString(datChanges.Rows(i)("名称"))
                                        '投票資格の停止は「無条件」
                                        dateVoterPeriod(1) = Integer.MinValue
                                        kindVoterPeriod(1) = PeriodKind.失権
                                        GoTo END_LSIT
                                    End If
                                Case ElectionListKind.農業委員会
                                Case ElectionListKind.海区
                                Case ElectionListKind.財産区
                                Case ElectionListKind.土地改良区
                                Case ElectionListKind.国民投票
                                    ' 国民投票 rows are decoded with the 91 code table but otherwise
                                    ' behave like the 通常 case.
                                    bolValid = ChangeCode.HasSuffrage91(ChangeCode.GetChangeKind91(datChanges.Rows(i)("異動事由コード")))
                                    If (bolValid = False) Then
                                        '投票資格：無効
                                        '投票資格のタイプを設定
                                        strComment = GetString(datChanges.Rows(i)("名称"))
                                        '投票資格の停止は「無条件」
                                        dateVoterPeriod(1) = Integer.MinValue
                                        kindVoterPeriod(1) = PeriodKind.失権
                                        GoTo END_LSIT
                                    End If
                            End Select
                    End Select
                Next

#End Region

            End If

            '----------------------------------------------------------------------------------------------------
            '   再転入回復日
            '----------------------------------------------------------------------------------------------------
#Region "再転入回復日"

' This label is reached after the walk, by GoTo, and also when bolValid was already False, so the
' new-address scan and the restore date are read for every voter.
END_LSIT:
            '新住所地の有無を取得
            For intIndex = datChanges.Rows.Count - 1 To 0 Step -1
                ' This scan also runs from the last row and stops at the first 通常-list 新住所地 row.
                ' That flag makes showAcceptTransMessage skip its missing-new-address warning.
                If ((GetInteger(datChanges.Rows(intIndex)("異動事由種別")) = 1) And (GetListKind(datChanges.Rows(intIndex)("名簿区分")) = ElectionListKind.通常)) Then
                    changeKind_Ex = ChangeCode.GetChangeKind01(datChanges.Rows(intIndex)("異動事由コード"))
                    If (changeKind_Ex = ChangeCodeKind01.新住所地) Then
                        mHaveNewAddress = True
                        Exit For
                    End If
                End If
            Next

            '再転入回復日を取得
            intRestor = GetInteger(datVoter.Item("再転入回復日"), Integer.MinValue)

#End Region

            '----------------------------------------------------------------------------------------------------
            '   属性による資格可否
            '----------------------------------------------------------------------------------------------------
#Region "属性による資格可否"

            ' Attribute filtering applies only when a 選挙人属性1 value is configured and the stop is
            ' not already 失権 or 国外転出. The trimmed voter attribute must equal attribute 1, or
            ' attribute 2 when that one is configured. Otherwise voting is stopped unconditionally
            ' as 属性不一致, while bolValid is left unchanged.
            If (kindVoterPeriod(1) <> PeriodKind.失権) And (kindVoterPeriod(1) <> PeriodKind.国外転出) Then
                If (VOTE_ENABLED_選挙人属性1.Length > 0) Then
                    '--------------------------------------------------
                    '   有効な属性かチェック
                    '--------------------------------------------------
                    '属性
                    conAttr = GetString(datVoter.Item("選挙人属性")).Trim
                    '判定
                    bolHaveAttr = conAttr.Equals(VOTE_ENABLED_選挙人属性1)
                    If (Not (bolHaveAttr) And (VOTE_ENABLED_選挙人属性2.Length > 0)) Then
                        bolHaveAttr = conAttr.Equals(VOTE_ENABLED_選挙人属性2)
                    End If
                    If (Not (bolHaveAttr)) Then
                        '資格停止は無条件
                        dateVoterPeriod(1) = Integer.MinValue
                        kindVoterPeriod(1) = PeriodKind.属性不一致
                    End If
                End If
            End If

#End Region

#Region "資格決定"

            ' The start slot depends on the stop kind. 失権, 国外転出 and 属性不一致 get a start of MaxValue,
            ' except a move abroad with a known date, whose start is unlimited. Every other kind,
            ' including NONE and 受付可能開票区外, uses the voter's 再転入回復日 as the start when one is
            ' present.
            Select Case kindVoterPeriod(1)
                Case PeriodKind.失権, PeriodKind.国外転出, PeriodKind.属性不一致
                    '失権なら、再転入回復日設定はパス
                    dateVoterPeriod(0) = Integer.MaxValue
                    kindVoterPeriod(0) = kindVoterPeriod(1)
                    '国外転出日がある国外転出ならば、開始の制限なし
                    If ((kindVoterPeriod(1) = PeriodKind.国外転出) And (mMoveDate_Abroad > Integer.MinValue)) Then
                        dateVoterPeriod(0) = Integer.MinValue
                        kindVoterPeriod(0) = PeriodKind.NONE
                    End If
                Case Else
                    '失権以外なら、再転入回復日設定
                    If (intRestor <> Integer.MinValue) Then
                        ' intRestor is re-read from the voter row after the walk, so the MinValue
                        ' assigned in the branches above never reaches here. For example, a
                        ' restore date of 20240701 with a move stop of 20240509 gives slot 0 =
                        ' 20240701 and slot 1 = 20240509.
                        dateVoterPeriod(0) = intRestor
                        kindVoterPeriod(0) = PeriodKind.再転入回復日指定
                    End If
            End Select

#End Region

        Catch ex
            '例外が発生した時
            'エラーメッセージ
            ShowErrorBox(AppGlobal.User, "検索結果の表示中にエラーが発生しました。", ex)
            ' Only the error box is shown here; returning False makes showData skip its remaining
            ' steps and clear the controls.
            bolResult = False
        End Try

        If bolResult Then
            ' mVoterChangeErase receives the ex officio reason from changeErase_New; changeErase
            ' only steers the 転出取消 case above.
            mVoterChangeErase = changeErase_New
            mVoterRestor = intRestor

            For i = 0 To 1
                mVoterPeriod(i) = dateVoterPeriod(i)
                mVoterPeriodKind(i) = kindVoterPeriod(i)
            Next

            ' The label follows bolValid, which can be True while slot 1 still holds a dated or
            ' unconditional stop, for example after 属性不一致. The complete result is therefore only
            ' in mVoterPeriod and mVoterPeriodKind.
            LblVoterEnabled.Enabled = bolValid

            '有効でない場合、ヒントを設定
            If (Not (bolValid)) Then
                ' The tooltip text is the name of the change reason that last made the voter
                ' invalid, or the fixed district text set earlier.
                TipVoterEnabled.SetToolTip(LblVoterEnabled, strComment)
                TipVoterEnabled.ToolTipTitle = "確認"
                TipVoterEnabled.ToolTipIcon = ToolTipIcon.Warning
                TipVoterEnabled.Active = True
            End If

            '再転入回復日が有効な場合、メッセージ
            If Not (bolValid) And (intRestor >= 0) Then
                ' This message appears only for an invalid voter who has a restore date; the test
                ' intRestor >= 0 excludes the MinValue "no date" marker.
                Msg.Show(Me, MessageID.PERSONINF再転入回復日あり, GetDateIntJP((intRestor)))
            End If
        End If

        Return bolResult

    End Function

#End Region

#End Region

#End Region


    '==========================================================================================
    ' 表示値設定（まとめ）
    '==========================================================================================
#Region "表示値設定　まとめ"

    '------------------------------------------------------------------------------------------
    Private Sub showAcceptTransMessage()

        '対象画面でないならリターン
        If Not (Index = 100) And Not (Index = 200) And Not (Index = 102) And Not (Index = 202) And Not (Index = 400) And Not (Index = 410) And Not (Index = 411) And Not (Index = 412) And Not (Index = 413) And Not (Index = 414) And Not (Index = 415) And Not (Index = 416) Then Exit Sub

        '受理可能でないならリターン
        If Not (mHaveCanAccept) Then Exit Sub

        '新住所地がある、県内転出でない、県内転出日がないならリターン
        If (mHaveNewAddress) Or Not (mVoterPeriodKind(1) = PeriodKind.県内転出) Or (mMoveDate_InPref = Integer.MinValue) Then Exit Sub
        '県内転出から3か月後が執行日より前?
        If (calcAfterMonth(mMoveDate_InPref, 3) < mVoterExecuteDay) Then
            '新住所地未登録メッセージ表示
            Msg.Show(Me, MessageID.PERSONINF新住所地未登録)
        End If

    End Sub

    '------------------------------------------------------------------------------------------
    ' 表示値設定
    '------------------------------------------------------------------------------------------
#Region "表示値設定"

    ''' <summary>
    ''' Returns True only if every display step succeeded. bolDisposeSearchData is passed to
    ''' ClearControls, bolShowMessageBox decides whether the memo check runs, and bolHaveMemo is
    ''' passed on to checkHaveMemo by reference.
    ''' </summary>
    Private Function showData(ByRef bolDisposeSearchData As Boolean, _
                              ByRef datVoter As DataRow, ByRef datChanges As DataTable, ByRef datVoterInfo As DataTable, ByRef datTicket As DataTable, _
                              ByRef bolShowMessageBox As Boolean, ByRef intDefaultID As Integer, ByRef bolHaveMemo As Boolean) As Boolean

        '変数
        Dim conPollsCodeOrg As String
        ' The polling-district code and execute-day text are captured before ClearControls, so the
        ' values shown before clearing can still be handed to showDataNumbers.
        Dim conExeDay As String
        Dim bolValid As Boolean = True

        '----------------------------------------------------------------------------------------------------
        '   表示リセット
        '----------------------------------------------------------------------------------------------------
#Region "表示リセット"

        '投票区コード
        conPollsCodeOrg = TxtPollsCode.Text
        '執行日
        conExeDay = TxtExeDayID.Text
        'クリア
        ClearControls(bolDisposeSearchData)

#End Region

        '----------------------------------------------------------------------------------------------------
        '   番号
        '----------------------------------------------------------------------------------------------------
#Region "番号"

        ' The numbers step runs first. Each later step runs only while bolValid is still True, so
        ' the first failure skips everything after it.
        bolValid = showDataNumbers(datVoter, conPollsCodeOrg, conExeDay)

#End Region

        '----------------------------------------------------------------------------------------------------
        '   有権可否設定
        '----------------------------------------------------------------------------------------------------
#Region "有権可否設定"

        If (bolValid) Then
            ' setVoterEnabled returns False only after an exception, so an ineligible voter still
            ' continues through the display. It resets and fills the fields that
            ' showAcceptTransMessage reads.
            bolValid = setVoterEnabled(datVoter, datChanges)
        End If

#End Region

        '----------------------------------------------------------------------------------------------------
        '   選挙人情報
        '----------------------------------------------------------------------------------------------------
#Region "選挙人情報"

        If (bolValid) Then
            bolValid = showDataPersonal(datVoter)
        End If

#End Region

        '備考有り/無し　メッセージ判定
        If (bolValid) Then
            If (bolShowMessageBox) Then
                ' The memo check runs only when the caller asks for message boxes; otherwise
                ' bolValid passes through unchanged.
                bolValid = checkHaveMemo(datVoter, bolHaveMemo)
            End If
        End If

        '----------------------------------------------------------------------------------------------------
        '   詳細
        '----------------------------------------------------------------------------------------------------
#Region "詳細"

        If (bolValid) Then
            bolValid = showDataDetails(datVoter, datChanges, datTicket)
        End If

#End Region

        '----------------------------------------------------------------------------------------------------
        '   当日受理用固有サブルーチン
        '----------------------------------------------------------------------------------------------------
#Region "当日受理用選挙人情報"

        If (bolValid) Then
            ' ShowDataAccept is the only step that receives datVoterInfo.
            bolValid = ShowDataAccept(datVoter, datChanges, datVoterInfo, datTicket)
        End If

#End Region

        '----------------------------------------------------------------------------------------------------
        '   背景色
        '----------------------------------------------------------------------------------------------------
#Region "背景色"

        If (bolValid) Then
            ' The background colour is set last, and its return value does not change bolValid. A
            ' failure here shows its error box but leaves the filled controls in place.
            showDataBackColor(datVoter)
        End If

#End Region

        '----------------------------------------------------------------------------------------------------
        '   終了処理
        '----------------------------------------------------------------------------------------------------
#Region "終了処理"

        '終了時にエラーが発生している場合
        If Not (bolValid) Then
            'クリア
            ClearControls(bolDisposeSearchData)
        End If

#End Region

        ' When bolValid is False, the controls have just been cleared a second time, so no partly
        ' filled voter stays on screen.
        Return bolValid

    End Function


    ''' <summary>
    ''' Colours the form for the voter's polling district, using the kind of the first loaded
    ''' election. With no elections loaded, ElectionKind.NONE is passed to GetPollsColor. Returns
    ''' False after showing an error box if anything throws.
    ''' </summary>
    Private Function showDataBackColor(ByRef datVoter As DataRow) As Boolean

        Dim bolValid As Boolean = True
        Dim pollsCode As String
        Dim elecKind As ValroVio.ElectionKind
        Dim ex As Exception

        Try

            '投票区コード
            pollsCode = GetString(datVoter.Item("投票区コード"))
            '選挙種類
            elecKind = ValroVio.ElectionKind.NONE
            ' ElectionInfo(0) is cast to ElectionData, and only its KindCode is used.
            If (ElectionInfo.Count > 0) Then
                elecKind = CType(ElectionInfo(0), ElectionData).KindCode
            End If
            '背景色
            BackRef.BackChange(MstConstituency.GetPollsColor(elecKind, pollsCode))

        Catch ex
            '例外が発生した時
            '共通処理
            ShowErrorBox(AppGlobal.User, "検索結果の表示中にエラーが発生しました。", ex)
            bolValid = False
        End Try

        Return bolValid

    End Function

#End Region

#End Region

End Class
