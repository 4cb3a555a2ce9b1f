' Builds the election selection grid for one voter row and decides, for each election, whether the
' voter can be accepted on this form. Each election with the voter's 執行日 and 名簿区分 starts from a
' copy of the form-level mVoterPeriod/mVoterPeriodKind pair. A chain of checks then narrows it:
' erasure, non-held districts, moves, age, recorded vote state, 受付区分, 投票方法, form accept kind and
' terminal restriction. Int32.MinValue in the end slot marks the election as not acceptable, and
' the PeriodKind in the same slot records why. After the loop the method works out whether any
' period is enabled, shows form-specific messages, sets the default selection and may open another
' accept form.
Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

#Region "選挙選択リスト作成"
    ''' <summary>
    ''' datVoter must supply 執行日, 名簿区分, 投票区コード, 生年月日, 選挙人属性, 選挙人属性T and 個人番号, and datVoteInfo holds
    ''' vote rows keyed by 選挙ID. bolShowMessageBox gates the messages and the follow-up form, and
    ''' intDefaultID names the election to pre-check when default selection is off.
    ''' </summary>
    Private Function showDataElection(ByRef datVoter As DataRow, ByRef datChanges As DataTable, ByRef datVoteInfo As DataTable, ByRef bolShowMessageBox As Boolean, ByRef intDefaultID As Integer) As Boolean
        ' The result stays True unless reading the vote data fails. In that case the function
        ' returns False at once, and rows already added for earlier elections remain in the grid
        ' and the parallel lists.
        showDataElection = True

        ' The voter's 執行日 and 名簿区分 decide which configured elections get a row. The counting code
        ' taken from 投票区コード is later matched against Mst非実施選挙開票区.
        Dim dteExecuteDay As Date = GetDate(datVoter("執行日"))
        Dim kndListKind As ElectionListKind = GetListKind(datVoter("名簿区分"))

        ''選挙情報を表示
        Dim strCountingCode As String = MstConstituency.GetCountingCodeFromPolls(GetString(datVoter("投票区コード")))

        ' Set to True on every call. Only the no-acceptable-election message branches further down
        ' set it to False.
        mHaveCanAccept = True '受付可能な選挙があるか

        Dim intCnt, intCnt2, intCnt3 As Integer
        Dim VoterPeriod() As Integer
        Dim VoterPeriodKind() As PeriodKind
        Dim rowElection() As DataRow
        Dim strProxyReason As String
        Dim blnFind As Boolean
        Dim intReturnCnt2 As Integer

        For Each selectionData As ElectionData In AppGlobal.Election.GetElectionDataArray
            If selectionData.ExecuteDay = dteExecuteDay And selectionData.ListCode = kndListKind Then
                ' There is one slot per grid column: slot 0 holds the check box value as a Boolean
                ' and the rest start as empty strings. The fixed indexes up to 13 written below
                ' need the grid to have at least 14 columns.
                Dim DgvElectionListRowData(DgvElectionList.Columns.Count - 1) As Object

                For intCnt2 = 0 To DgvElectionListRowData.Length - 1
                    If intCnt2 = 0 Then
                        DgvElectionListRowData(intCnt2) = False
                    Else
                        DgvElectionListRowData(intCnt2) = String.Empty
                    End If
                Next

                DgvElectionListRowData(0) = False
                '''選挙名称
                DgvElectionListRowData(2) = selectionData.Name

                '''選挙期間
                ReDim VoterPeriod(1)
                ' These are fresh two-element copies of the voter-level period, with index 0 as
                ' the start and index 1 as the end, both compared against dateToInteger values.
                ' Because they are copies, the per-election narrowing never changes mVoterPeriod
                ' or mVoterPeriodKind, which later elections and the messages after the loop still
                ' read.
                ReDim VoterPeriodKind(1)
                For intCnt2 = 0 To 1
                    VoterPeriod(intCnt2) = mVoterPeriod(intCnt2)
                    VoterPeriodKind(intCnt2) = mVoterPeriodKind(intCnt2)
                Next


                ' A voter with 職権消除 is excluded from every election unless
                ' AppGlobal.System.ErasedCanVote is True and the election is 国政. Only the end slot
                ' and its kind are changed.
                If mVoterChangeErase = ChangeCodeKind00.職権消除 Then
                    If (AppGlobal.System.ErasedCanVote = False) Or selectionData.WorkKindCode <> ElectionWorkKind.国政 Then
                        VoterPeriod(1) = Int32.MinValue
                        VoterPeriodKind(1) = PeriodKind.職権消除
                    End If
                End If

                '非実施（選挙区）で制限をかける。
                For intCnt3 = 0 To Mst非実施選挙ID.Length - 1
                    ' Mst非実施選挙ID and Mst非実施選挙開票区 are read as parallel arrays by index. An entry
                    ' excludes this election only when both its ID and its counting code match,
                    ' and the first matching pair ends the search.
                    If (selectionData.ID = Mst非実施選挙ID(intCnt3)) Then
                        If (strCountingCode.Equals(Mst非実施選挙開票区(intCnt3))) Then
                            VoterPeriod(1) = Int32.MinValue
                            VoterPeriodKind(1) = PeriodKind.受付可能選挙外
                            Exit For
                        End If
                    End If
                Next

                ' Move handling runs when the voter is still acceptable or any move date is set.
                ' If the end kind is a move kind that counts for this election's work kind, the
                ' end becomes that move date, or Int32.MinValue when the date is unset. A move
                ' kind that does not count leaves the period untouched. For example, kind 県外転出
                ' keeps its period on a 国政 election but takes mMoveDate_OutPref as the end on a 県政
                ' election.
                If (VoterPeriod(1) <> Int32.MinValue Or mMoveDate_Abroad > Int32.MinValue Or mMoveDate_OutPref > Int32.MinValue Or mMoveDate_InPref > Int32.MinValue) Then
                    Select Case selectionData.WorkKindCode
                        Case ElectionWorkKind.国政
                            ' For 国政 only a move abroad limits the period.
                            If VoterPeriodKind(1) = PeriodKind.国外転出 Then
                                VoterPeriod(1) = Int32.MinValue
                                If mMoveDate_Abroad > Int32.MinValue Then
                                    VoterPeriod(1) = mMoveDate_Abroad
                                End If
                            End If
                        Case ElectionWorkKind.県政, ElectionWorkKind.市政
                            ' 県政 is limited by moves out of the prefecture and abroad, but not by
                            ' 県内転出.
                            If selectionData.WorkKindCode = ElectionWorkKind.県政 Then
                                If VoterPeriodKind(1) = PeriodKind.県外転出 Then
                                    VoterPeriod(1) = Int32.MinValue
                                    If mMoveDate_OutPref > Int32.MinValue Then
                                        VoterPeriod(1) = mMoveDate_OutPref
                                    End If
                                End If

                                If VoterPeriodKind(1) = PeriodKind.国外転出 Then
                                    VoterPeriod(1) = Int32.MinValue
                                    If mMoveDate_Abroad > Int32.MinValue Then
                                        VoterPeriod(1) = mMoveDate_Abroad
                                    End If
                                End If

                            Else
                                ' This branch is reached only for 市政, which is limited by all
                                ' three move kinds, checked in order.
                                If VoterPeriodKind(1) = PeriodKind.県内転出 Then
                                    VoterPeriod(1) = Int32.MinValue
                                    If mMoveDate_InPref > Int32.MinValue Then
                                        VoterPeriod(1) = mMoveDate_InPref
                                    End If
                                End If
                                If VoterPeriodKind(1) = PeriodKind.県外転出 Then
                                    VoterPeriod(1) = Int32.MinValue
                                    If mMoveDate_OutPref > Int32.MinValue Then
                                        VoterPeriod(1) = mMoveDate_OutPref
                                    End If
                                End If
                                If VoterPeriodKind(1) = PeriodKind.国外転出 Then
                                    VoterPeriod(1) = Int32.MinValue
                                    If mMoveDate_Abroad > Int32.MinValue Then
                                        VoterPeriod(1) = mMoveDate_Abroad
                                    End If
                                End If

                            End If
                    End Select
                End If


                ' The age check runs only for elections still acceptable, with the age computed as
                ' of the day after 執行日. If the age is below VotingAge (for example 17 against 18),
                ' start becomes Int32.MaxValue and end Int32.MinValue, and both kinds become
                ' 執行日満年齢.
                If VoterPeriod(1) <> Int32.MinValue Then
                    '選挙人満年齢で制限をかける。
                    If GetDateIntAge(datVoter("生年月日"), dteExecuteDay.AddDays(1)) < selectionData.VotingAge Then
                        VoterPeriod(0) = Int32.MaxValue
                        VoterPeriod(1) = Int32.MinValue
                        VoterPeriodKind(0) = PeriodKind.執行日満年齢
                        VoterPeriodKind(1) = VoterPeriodKind(0)
                    End If
                End If

                ' These defaults stand when no live vote row exists: state NONE and empty 受付区分 and
                ' 投票方法, which the state, 受付区分 and 投票方法 checks below then see.
                Dim bytVoteState As VoteStateKind = VoteStateKind.NONE
                Dim strAcceptKind As String = String.Empty
                Dim strVoteKind As String = String.Empty
                Try
                    '成立している投票
                    rowElection = datVoteInfo.Select("[選挙ID]=" & selectionData.ID.ToString & " AND [取消日時] IS NULL")
                    ' Only rows for this election with no 取消日時 count. If several match, only the
                    ' first is shown and judged.
                    If rowElection.Length > 0 Then
                        DgvElectionListRowData(1) = String.Empty
                        '投票事由 
                        DgvElectionListRowData(7) = GetString(rowElection(0)("投票事由T"))
                        '投票方法 
                        DgvElectionListRowData(8) = GetString(rowElection(0)("投票方法T"))
                        '投票立会人１ 
                        DgvElectionListRowData(9) = GetString(rowElection(0)("投票立会人１"))
                        '投票立会人２ 
                        DgvElectionListRowData(10) = GetString(rowElection(0)("投票立会人２"))

                        ' Column 11 stays empty unless the 代理事由 code equals an entry in
                        ' Mst代理事由コード, in which case the first match's Text is used.
                        DgvElectionListRowData(11) = String.Empty
                        '代理補助者氏名１ 
                        DgvElectionListRowData(12) = GetString(rowElection(0)("代理補助者氏名１"))
                        '代理補助者氏名２ 
                        DgvElectionListRowData(13) = GetString(rowElection(0)("代理補助者氏名２"))
                        '代理事由 
                        strProxyReason = GetString(rowElection(0)("代理事由"))
                        For intCnt3 = 0 To Mst代理事由コード.Length - 1
                            If Mst代理事由コード(intCnt3).Code.Equals(strProxyReason) Then
                                DgvElectionListRowData(11) = Mst代理事由コード(intCnt3).Text
                                Exit For
                            End If
                        Next

                        '受付区分 
                        DgvElectionListRowData(3) = GetString(rowElection(0)("受付区分T"))

                        ' The date and place columns are cleared first and filled only when the
                        ' vote state and its dates give a value.
                        DgvElectionListRowData(4) = String.Empty
                        DgvElectionListRowData(5) = String.Empty
                        DgvElectionListRowData(6) = String.Empty

                        ' If any vote field fails to convert, the error is passed on to the outer
                        ' handler, which shows it and returns False without adding this row.
                        Try
                            bytVoteState = CType(GetInteger(rowElection(0)("投票状態")), VoteStateKind)
                            strAcceptKind = GetString(rowElection(0)("受付区分"))
                            strVoteKind = GetString(rowElection(0)("投票方法"))

                            ' Date.MinValue means no date. Only a date later than that is
                            ' formatted into the grid.
                            Dim dteVoteDay As Date = Date.MinValue

                            ' Column 5 takes 不在交付日 for issued or received states and their
                            ' invalidated forms. For 返票 it takes 不在交付日 only when 受付区分 does not
                            ' start with "0".
                            Select Case bytVoteState
                                Case VoteStateKind.交付, VoteStateKind.受理 _
                                , VoteStateKind.交付無効, VoteStateKind.受理無効
                                    dteVoteDay = GetDate(rowElection(0)("不在交付日"))
                                Case VoteStateKind.返票
                                    ' A first character of "0" in 受付区分 skips the issue date for
                                    ' returned votes. An empty 受付区分 throws here and falls into the
                                    ' Catch below, which passes the error on.
                                    If strAcceptKind(0) <> "0"c Then
                                        dteVoteDay = GetDate(rowElection(0)("不在交付日"))
                                    End If
                            End Select
                            If dteVoteDay > Date.MinValue Then
                                DgvElectionListRowData(5) = AppGlobal.Format.ToJP(dteVoteDay, FORMAT_DAY_TABLE, EraNameTextKind.UPPER)
                            End If

                            dteVoteDay = Date.MinValue
                            ' Column 4 shows 不在受理日 for received states and 投票日 for early and
                            ' same-day votes. For 返票 or 拒否 the first character of 受付区分 decides:
                            ' anything other than "0" selects 不在受理日. For example, 受付区分 "02" starts
                            ' with "0", so 投票日 is used.
                            Select Case bytVoteState
                                Case VoteStateKind.受理, VoteStateKind.受理無効
                                    dteVoteDay = GetDate(rowElection(0)("不在受理日"))
                                Case VoteStateKind.期日前, VoteStateKind.当日
                                    '投票日
                                    dteVoteDay = GetDate(rowElection(0)("投票日"))
                                Case VoteStateKind.返票, VoteStateKind.拒否
                                    If strAcceptKind(0) <> "0"c Then
                                        '受理日
                                        dteVoteDay = GetDate(rowElection(0)("不在受理日"))
                                    Else
                                        '投票日
                                        dteVoteDay = GetDate(rowElection(0)("投票日"))
                                    End If
                            End Select
                            If dteVoteDay > Date.MinValue Then
                                DgvElectionListRowData(4) = AppGlobal.Format.ToJP(dteVoteDay, FORMAT_DAY_TABLE, EraNameTextKind.UPPER)
                            End If

                            ' Column 6 depends on the state. For 返票 and 拒否, a 受付区分 of exactly "02"
                            ' picks the polling-place column and any other value picks the
                            ' reception-place column. 保留 leaves the column empty.
                            Select Case bytVoteState
                                Case VoteStateKind.交付, VoteStateKind.交付無効
                                    DgvElectionListRowData(6) = GetString(rowElection(0)("不在交付場所T"))
                                Case VoteStateKind.受理, VoteStateKind.受理無効
                                    DgvElectionListRowData(6) = GetString(rowElection(0)("不在受理場所T"))
                                Case VoteStateKind.期日前
                                    DgvElectionListRowData(6) = GetString(rowElection(0)("投票受付場所T"))
                                Case VoteStateKind.当日
                                    DgvElectionListRowData(6) = GetString(rowElection(0)("投票投票所T"))
                                Case VoteStateKind.返票
                                    If strAcceptKind.Equals("02") Then
                                        DgvElectionListRowData(6) = GetString(rowElection(0)("返票投票所T"))
                                    Else
                                        DgvElectionListRowData(6) = GetString(rowElection(0)("返票受付場所T"))
                                    End If
                                Case VoteStateKind.拒否
                                    If strAcceptKind.Equals("02") Then
                                        DgvElectionListRowData(6) = GetString(rowElection(0)("投票投票所T"))
                                    Else
                                        DgvElectionListRowData(6) = GetString(rowElection(0)("投票受付場所T"))
                                    End If
                                Case VoteStateKind.保留
                            End Select
                        Catch ex As Exception
                            ' The locals are reset before the rethrow, but the outer Catch ends
                            ' the function, so no row is ever added with them.
                            bytVoteState = VoteStateKind.NONE
                            strAcceptKind = String.Empty
                            strVoteKind = String.Empty
                            Throw
                        End Try
                    End If


                    ' Each recorded vote state is checked against its VOTE_ENABLED_ flag for this
                    ' form. A False flag makes the election unacceptable and stores the PeriodKind
                    ' that names that state.
                    If VoterPeriod(1) <> Int32.MinValue Then
                        '投票状態の判定
                        Select Case bytVoteState
                            Case VoteStateKind.交付
                                If VOTE_ENABLED_交付 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.不在交付済
                                End If
                            Case VoteStateKind.受理
                                If VOTE_ENABLED_受理 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.不在受理済
                                End If
                            Case VoteStateKind.返票
                                If VOTE_ENABLED_返票 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.返票済
                                End If
                            Case VoteStateKind.保留
                                If VOTE_ENABLED_保留 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.保留中
                                End If
                            Case VoteStateKind.拒否
                                If VOTE_ENABLED_拒否 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.拒否済
                                End If
                            Case VoteStateKind.期日前
                                If VOTE_ENABLED_期日前 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.期日前投票済
                                End If
                            Case VoteStateKind.当日
                                If VOTE_ENABLED_当日 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.当日投票済
                                End If
                            Case VoteStateKind.交付無効
                                If VOTE_ENABLED_交付無効 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.交付無効
                                End If
                            Case VoteStateKind.受理無効
                                If VOTE_ENABLED_受理無効 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.受理無効
                                End If
                            Case VoteStateKind.名簿対照
                                If VOTE_ENABLED_名簿対照 = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.名簿対照済
                                End If
                            Case VoteStateKind.NONE
                                ' When having no vote is not acceptable here, the reason depends
                                ' on which prior state the form accepts: 不在未交付 if issued votes are
                                ' accepted, else 名簿未対照 if list checks are, else その他.
                                If VOTE_ENABLED_NONE = False Then
                                    VoterPeriod(1) = Int32.MinValue
                                    If VOTE_ENABLED_交付 Then
                                        VoterPeriodKind(1) = PeriodKind.不在未交付
                                    ElseIf VOTE_ENABLED_名簿対照 Then
                                        VoterPeriodKind(1) = PeriodKind.名簿未対照
                                    Else
                                        VoterPeriodKind(1) = PeriodKind.その他
                                    End If
                                End If
                        End Select
                    End If


                    If VoterPeriod(1) <> Int32.MinValue Then
                        ' Nothing means no restriction. Otherwise strAcceptKind must equal one
                        ' entry exactly, and the first match ends the scan. With no vote row,
                        ' strAcceptKind is String.Empty and is compared as such.
                        If Not VOTE_ENABLED_受付区分 Is Nothing Then
                            blnFind = False
                            For intCnt2 = 0 To VOTE_ENABLED_受付区分.Length - 1
                                blnFind = VOTE_ENABLED_受付区分(intCnt2).Equals(strAcceptKind)
                                If blnFind = True Then Exit For
                            Next

                            If blnFind = False Then
                                VoterPeriod(1) = Int32.MinValue
                                VoterPeriodKind(1) = PeriodKind.受付区分非該当
                            End If
                        End If
                    End If

                    '投票方法
                    If (VoterPeriod(1) <> Int32.MinValue) Then
                        ' The method check applies only when both the form's 投票方法 and the recorded
                        ' one are non-empty, so a voter with no vote row is never rejected here.
                        If VOTE_ENABLED_投票方法.Length > 0 And strVoteKind.Length > 0 Then
                            If (VOTE_ENABLED_投票方法.Equals(strVoteKind) = False) Then
                                VoterPeriod(1) = Int32.MinValue
                                VoterPeriodKind(1) = PeriodKind.投票方法不一致
                            End If
                        End If
                    End If

                    If VoterPeriod(1) <> Int32.MinValue Then
                        '受付可能期間内にある選挙の期間を調整し表示
                        Select Case FORM_ACCEPT_KIND
                            Case FormBasisAcceptBase.AcceptKind.期日前, FormBasisAcceptBase.AcceptKind.期日前再発行, FormBasisAcceptBase.AcceptKind.期日前返票, FormBasisAcceptBase.AcceptKind.期日前入場券返戻
                                ' Early-vote kinds run from VoteStart up to the day before
                                ' ExecuteDay, and each bound is applied only when its date is set.
                                If selectionData.VoteStart <> Date.MinValue Then
                                    intCnt = dateToInteger(selectionData.VoteStart)
                                    If VoterPeriod(0) < intCnt Then VoterPeriod(0) = intCnt
                                End If
                                Select Case FORM_ACCEPT_KIND
                                    Case FormBasisAcceptBase.AcceptKind.期日前, FormBasisAcceptBase.AcceptKind.期日前再発行, FormBasisAcceptBase.AcceptKind.期日前返票, FormBasisAcceptBase.AcceptKind.期日前入場券返戻
                                        If selectionData.ExecuteDay <> Date.MinValue Then
                                            intCnt = dateToInteger(selectionData.ExecuteDay.AddDays(-1))
                                            If VoterPeriod(1) > intCnt Then VoterPeriod(1) = intCnt
                                        End If
                                End Select
                            ' Same-day kinds start no earlier than ExecuteDay. Only 当日返票 also caps
                            ' the end at ExecuteDay.
                            Case FormBasisAcceptBase.AcceptKind.当日, FormBasisAcceptBase.AcceptKind.当日再発行, FormBasisAcceptBase.AcceptKind.当日返票, FormBasisAcceptBase.AcceptKind.当日入場券返戻
                                If selectionData.ExecuteDay <> Date.MinValue Then
                                    intCnt = dateToInteger(selectionData.ExecuteDay)
                                    If VoterPeriod(0) < intCnt Then VoterPeriod(0) = intCnt
                                End If
                                Select Case FORM_ACCEPT_KIND
                                    Case FormBasisAcceptBase.AcceptKind.当日返票
                                        If selectionData.ExecuteDay <> Date.MinValue Then
                                            intCnt = dateToInteger(selectionData.ExecuteDay)
                                            If VoterPeriod(1) > intCnt Then VoterPeriod(1) = intCnt
                                        End If
                                End Select
                            Case FormBasisAcceptBase.AcceptKind.不在
                                ' For 不在, the start is the earlier of VoteStart and AcceptStart,
                                ' used only when both are set, then raised to DeliverStart if that
                                ' is later. With days 10, 8 and 9 the start becomes 9. The end is
                                ' capped at the day before ExecuteDay.
                                Dim dteTemp As Date = Date.MinValue
                                If selectionData.VoteStart <> Date.MinValue And selectionData.AcceptStart <> Date.MinValue Then
                                    If selectionData.VoteStart > selectionData.AcceptStart Then
                                        dteTemp = selectionData.AcceptStart
                                    Else
                                        dteTemp = selectionData.VoteStart
                                    End If
                                End If
                                If selectionData.DeliverStart <> Date.MinValue Then
                                    If dteTemp < selectionData.DeliverStart Then
                                        dteTemp = selectionData.DeliverStart
                                    End If
                                End If
                                If dteTemp <> Date.MinValue Then
                                    intCnt = dateToInteger(dteTemp)
                                    If VoterPeriod(0) < intCnt Then VoterPeriod(0) = intCnt
                                End If

                                '開始日調整
                                If selectionData.ExecuteDay <> Date.MinValue Then
                                    intCnt = dateToInteger(selectionData.ExecuteDay.AddDays(-1))
                                    If VoterPeriod(1) > intCnt Then VoterPeriod(1) = intCnt
                                End If
                            Case FormBasisAcceptBase.AcceptKind.不在交付, FormBasisAcceptBase.AcceptKind.不在返票
                                ' 不在交付 and 不在返票 start at DeliverStart. 不在交付 ends at DeliverEnd and
                                ' 不在返票 at ExecuteDay.
                                If selectionData.DeliverStart <> Date.MinValue Then
                                    intCnt = dateToInteger(selectionData.DeliverStart)
                                    If VoterPeriod(0) < intCnt Then VoterPeriod(0) = intCnt
                                End If
                                Select Case FORM_ACCEPT_KIND
                                    Case FormBasisAcceptBase.AcceptKind.不在交付
                                        If selectionData.DeliverEnd <> Date.MinValue Then
                                            intCnt = dateToInteger(selectionData.DeliverEnd)
                                            If VoterPeriod(1) > intCnt Then VoterPeriod(1) = intCnt
                                        End If
                                    Case FormBasisAcceptBase.AcceptKind.不在返票
                                        If selectionData.ExecuteDay <> Date.MinValue Then
                                            intCnt = dateToInteger(selectionData.ExecuteDay)
                                            If VoterPeriod(1) > intCnt Then VoterPeriod(1) = intCnt
                                        End If
                                End Select
                        End Select
                        ' This is a separate Select because 不在受理 is not handled in the one above.
                        ' It starts at AcceptStart and ends at ExecuteDay itself, not the day
                        ' before.
                        Select Case FORM_ACCEPT_KIND
                            Case FormBasisAcceptBase.AcceptKind.不在受理
                                If selectionData.AcceptStart <> Date.MinValue Then
                                    '一番最初の選挙に合わせる
                                    intCnt = dateToInteger(selectionData.AcceptStart)
                                    If VoterPeriod(0) < intCnt Then VoterPeriod(0) = intCnt
                                End If
                                '開始日調整
                                If selectionData.ExecuteDay <> Date.MinValue Then
                                    intCnt = dateToInteger(selectionData.ExecuteDay)
                                    If VoterPeriod(1) > intCnt Then VoterPeriod(1) = intCnt
                                End If
                        End Select
                    End If

                    ' The terminal restriction applies only to early-vote kinds and only while
                    ' both slots are set. When AcceptRestrictBefore is not Int32.MinValue, every
                    ' election with a different ID becomes 受付可能選挙外.
                    If (VoterPeriod(0) <> Int32.MinValue And VoterPeriod(1) <> Int32.MinValue) Then
                        Select Case FORM_ACCEPT_KIND
                            Case FormBasisAcceptBase.AcceptKind.期日前, FormBasisAcceptBase.AcceptKind.期日前再発行, FormBasisAcceptBase.AcceptKind.期日前返票, FormBasisAcceptBase.AcceptKind.期日前入場券返戻
                                '受付設定
                                intReturnCnt2 = AppGlobal.Terminal.AcceptRestrictBefore
                                If intReturnCnt2 <> selectionData.ID And intReturnCnt2 <> Int32.MinValue Then
                                    VoterPeriod(1) = Int32.MinValue
                                    VoterPeriodKind(1) = PeriodKind.受付可能選挙外
                                End If

                        End Select
                    End If

                    rowElection = Nothing


                Catch ex As Exception
                    ' The error box is shown here. The check below then leaves the function
                    ' without adding this election's row.
                    ShowErrorBox(AppGlobal.User, "検索結果の表示中にエラーが発生しました。", ex)
                    showDataElection = False
                End Try

                ' Exiting here skips the summary, the messages and the default selection for all
                ' elections.
                If showDataElection = False Then
                    Exit Function
                End If

                '受付可能期間内にある選挙をリストに登録
                DgvElectionList.Rows.Add(DgvElectionListRowData)
                '選挙IDを登録
                ElectionInfo.Add(selectionData.Clone)
                ' The grid row and the ElectionInfo, ElectionVoteState, ElectionPeriod,
                ' ElectionKind and ElectionNowEnabled lists are appended together, so they stay in
                ' the same order as the rows added here. ElectionKind stores the two kinds as an
                ' Integer pair. ElectionNowEnabled is True exactly when the end slot is not
                ' Int32.MinValue.
                ElectionVoteState.Add(bytVoteState)
                ElectionPeriod.Add(New Integer() {VoterPeriod(0), VoterPeriod(1)})
                ElectionKind.Add(New Integer() {VoterPeriodKind(0), VoterPeriodKind(1)})
                ElectionNowEnabled.Add((VoterPeriod(1) <> Int32.MinValue))

                ' Each cell's ValueType comes from the runtime type of its slot: Boolean for
                ' column 0 and String for the others, since every slot was filled at the top of
                ' the loop.
                For intCnt = 0 To DgvElectionList.Columns.Count - 1
                    DgvElectionList.Rows(DgvElectionList.Rows.Count - 1).Cells(intCnt).ValueType = DgvElectionListRowData(intCnt).GetType
                Next
            End If
        Next

        Dim bolCan As Boolean

        If showDataElection Then
            ''選挙期間をチェック
            bolCan = False
            ' bolCan becomes True if getPeriodEnabled accepts any stored period. The loop keeps
            ' scanning, but the flag never goes back to False.
            For intCnt = 0 To ElectionPeriod.Count - 1
                If getPeriodEnabled(CType(ElectionPeriod(intCnt), Integer())) AndAlso bolCan = False Then
                    bolCan = True
                End If
            Next

            ' showVotedInfoMessage runs whenever messages are requested, before any of the
            ' no-acceptable-election messages.
            If bolShowMessageBox = True Then
                showVotedInfoMessage(datVoter, datVoteInfo)
            End If

            Dim blnSetting As Boolean = False ' 受付可能選挙外メッセージを出力フラグ

            If bolShowMessageBox = True And bolCan = False Then
                ' The counting-district message is chosen from the voter-level mVoterPeriodKind,
                ' not a per-election kind. When it is shown, blnSetting suppresses the other
                ' no-election messages below.
                If mVoterPeriodKind(1) = PeriodKind.受付可能開票区外 Then
                    AppGlobal.Msg.Show(Me, MessageID.SEARCHINF受付場所受付不可開票区, MstConstituency.GetAcceptName(AppGlobal.Terminal.AcceptPlaceCode), BtnAccept.Text)
                    blnSetting = True
                End If
            End If

            If blnSetting = False And bolShowMessageBox = True And DgvElectionList.Columns(0).Visible Then
                If bolCan = False Then
                    ' Index chooses the form-specific message. For the 41x, 420, 424 and 422/423
                    ' groups, an attribute mismatch on both voter-level kinds shows that group's
                    ' 属性不一致 message; otherwise the group's 受付可能選挙なし message appears. Every branch
                    ' except Index 430 sets mHaveCanAccept to False.
                    If Index = 410 Or Index = 411 Or Index = 413 Or Index = 414 _
                        Or Index = 415 Or Index = 416 Then
                        ' PERSONINFメモ only marks that no mismatch message was chosen. These
                        ' branches show the 受付可能選挙なし message instead whenever it is left in place.
                        Dim intPerson As MessageID = MessageID.PERSONINFメモ
                        If mVoterPeriodKind(0) = PeriodKind.属性不一致 And mVoterPeriodKind(1) = PeriodKind.属性不一致 Then
                            intPerson = MessageID.PERSONINF属性不一致交付
                        End If
                        If intPerson = MessageID.PERSONINFメモ Then
                            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF受付可能選挙なし交付)
                        Else
                            AppGlobal.Msg.Show(Me, intPerson)
                        End If

                        mHaveCanAccept = False
                    ElseIf Index = 420 Then
                        Dim intPerson As MessageID = MessageID.PERSONINFメモ
                        If mVoterPeriodKind(0) = PeriodKind.属性不一致 And mVoterPeriodKind(1) = PeriodKind.属性不一致 Then
                            intPerson = MessageID.PERSONINF属性不一致受理一般
                        End If
                        If intPerson = MessageID.PERSONINFメモ Then
                            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF受付可能選挙なし受理)
                        Else
                            AppGlobal.Msg.Show(Me, intPerson)
                        End If
                        mHaveCanAccept = False
                    ElseIf Index = 424 Then
                        Dim intPerson As MessageID = MessageID.PERSONINFメモ
                        If mVoterPeriodKind(0) = PeriodKind.属性不一致 And mVoterPeriodKind(1) = PeriodKind.属性不一致 Then
                            intPerson = MessageID.PERSONINF属性不一致受理南極
                        End If
                        If intPerson = MessageID.PERSONINFメモ Then
                            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF受付可能選挙なし受理南極)
                        Else
                            AppGlobal.Msg.Show(Me, intPerson)
                        End If

                        mHaveCanAccept = False
                    ElseIf Index = 422 Or Index = 423 Then
                        Dim intPerson As MessageID = MessageID.PERSONINFメモ
                        If mVoterPeriodKind(0) = PeriodKind.属性不一致 And mVoterPeriodKind(1) = PeriodKind.属性不一致 Then
                            intPerson = MessageID.PERSONINF属性不一致受理船員
                        End If

                        If intPerson = MessageID.PERSONINFメモ Then
                            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF受付可能選挙なし受理船員)
                        Else
                            AppGlobal.Msg.Show(Me, intPerson)
                        End If
                        mHaveCanAccept = False
                    ElseIf Index = 430 Then
                        AppGlobal.Msg.Show(Me, MessageID.SEARCHINF受付可能選挙なし返票)
                    Else
                        AppGlobal.Msg.Show(Me, MessageID.SEARCHINF受付可能選挙なし)
                        mHaveCanAccept = False
                    End If
                Else
                    ' When something is acceptable, voters whose 選挙人属性 is "2" or "5" on the listed
                    ' form indexes get the attribute text on LblAttribute and a
                    ' document-presentation message.
                    If (GetString(datVoter("選挙人属性")).Equals("2") Or GetString(datVoter("選挙人属性")).Equals("5")) _
                        And (Index = 100 Or Index = 200 Or Index = 400 _
                            Or Index = 410 Or Index = 411 Or Index = 413 Or Index = 414 _
                            Or Index = 415 Or Index = 416) Then
                        LblAttribute.Text = GetString(datVoter("選挙人属性T"))
                        AppGlobal.Msg.Show(Me, MessageID.PERSONINF書類呈示船員南極)
                    End If
                End If
            End If
            ' Indexes 102 and 202 get the same attribute message regardless of bolCan and of the
            ' check box column. They are not in the list above, so no voter sees the message
            ' twice.
            If bolShowMessageBox = True And (GetString(datVoter("選挙人属性")).Equals("2") Or GetString(datVoter("選挙人属性")).Equals("5")) _
                    And (Index = 102 Or Index = 202) Then

                LblAttribute.Text = GetString(datVoter("選挙人属性T"))
                AppGlobal.Msg.Show(Me, MessageID.PERSONINF書類呈示船員南極)
            End If

            '転出ボタンが存在する場合で、受付可能な選挙がある場合
            If DgvElectionList.Columns(0).Visible Then
                ' This check runs even when bolShowMessageBox is False. It looks only at the first
                ' 県政 election whose end kind is 県内転出 and whose period is enabled, and stops after
                ' it whether or not the message is shown.
                If bolCan = True Then
                    Dim cnt As Integer
                    For cnt = 0 To ElectionInfo.Count - 1
                        If CType(ElectionInfo(cnt), ElectionData).WorkKindCode = ElectionWorkKind.県政 Then
                            If (CType(ElectionKind(cnt), PeriodKind())(1) = PeriodKind.県内転出) Then
                                If getPeriodEnabled(CType(ElectionPeriod(cnt), Integer())) = True Then
                                    Dim dteDay As Date = Date.MinValue
                                    ' The check day is the text of TxtAcceptCheckDay when it is
                                    ' present and parses as a date. Otherwise today's date is
                                    ' used.
                                    If Not TxtAcceptCheckDay Is Nothing Then
                                        Dim strDate As String = TxtAcceptCheckDay.Text.Trim
                                        If strDate.Length > 0 Then
                                            If AppGlobal.Format.TryParseDate(strDate, dteDay) = False Then
                                                dteDay = Date.MinValue
                                            End If
                                        End If
                                    End If
                                    If dteDay = Date.MinValue Then dteDay = NowDateTime.Date
                                    intCnt = dateToInteger(dteDay)
                                    ' The message appears when either the check day or today is
                                    ' after mMoveDate_InPref, compared as integers. For example,
                                    ' with a move date of 100, a check day of 90 and today at 105,
                                    ' it is shown because today is later.
                                    Dim intNow As Integer = dateToInteger(NowDateTime.Date)
                                    '転出日を過ぎている場合、引続居住証明を促す
                                    If (intCnt > mMoveDate_InPref Or intNow > mMoveDate_InPref) Then
                                        AppGlobal.Msg.Show(Me, MessageID.PERSONINF書類呈示引続居住証明)
                                    End If
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If

            End If

        End If


        If showDataElection = True Then
            ' The birth date read as an integer goes to SetElectionEnabled along with the
            ' check-day box, before the selection is reset.
            intCnt = GetInteger(datVoter("生年月日"))

            SetElectionEnabled(TxtAcceptCheckDay, intCnt)

            ' Rows are checked by default only when the check box column is visible and
            ' SEARCH_DEFAULT_SELECT is set.
            changeElectionListSelect(DgvElectionList.Columns(0).Visible And SEARCH_DEFAULT_SELECT)
            ' Without default selection, only the row whose election ID equals intDefaultID is
            ' checked, and only if ElectionNowEnabled is True for it. The search stops at the
            ' first ID match either way.
            If Not SEARCH_DEFAULT_SELECT And DgvElectionList.Columns(0).Visible Then
                For intCnt = 0 To ElectionInfo.Count - 1
                    If CType(ElectionInfo(intCnt), ElectionData).ID = intDefaultID Then
                        If CType(ElectionNowEnabled(intCnt), Boolean) = True Then
                            DgvElectionList.Rows(intCnt).Cells(0).Value = True
                        End If
                        Exit For
                    End If
                Next
            End If

            ' The follow-up step gathers rows that are checked, or that show ENABLED_TEXT_受付日外 in
            ' column 1, and passes them to CheckVoteAcceptAge, which fills capableList,
            ' outOfAgeList and bolIdou.
            If bolShowMessageBox = True Then
                Dim bolIdou As Boolean = False
                Dim today As Date = NowDateTime
                Dim intBirthday As Integer = GetInteger(datVoter("生年月日"))
                Dim capableList As New ArrayList     ' 投票権者リスト
                Dim outOfAgeList As New ArrayList    ' 投票権者以外リスト

                ' 個人番号 and 名簿区分 are passed on to the other accept form if the user chooses to open
                ' it.
                Dim bytPersonAttribute As Long = GetLong(datVoter("個人番号"))
                Dim strNameDivision As String = GetString(datVoter("名簿区分"))

                Dim selectionRowIndexes As ArrayList
                selectionRowIndexes = New ArrayList
                For intCnt = 0 To DgvElectionList.Rows.Count - 1
                    If CType(DgvElectionList.Rows(intCnt).Cells(0).Value, Boolean) = True Or DgvElectionList.Rows(intCnt).Cells(1).Value.ToString() = ENABLED_TEXT_受付日外 Then
                        selectionRowIndexes.Add(intCnt)
                    End If
                Next


                ' On Index 100, when capableList is non-empty and bolIdou stays False,
                ' SEARCHINF不在者対象者 is shown. If mCanAbsence is True, the SEARCHQUS不在者対象者 question
                ' is asked instead, and a yes opens Show_投票所受付 for the same voter, 執行日 and current
                ' time.
                If Index = 100 Then
                    Dim bolMsgOk As Boolean = CheckVoteAcceptAge(selectionRowIndexes, today, intBirthday, capableList, outOfAgeList, bolIdou)
                    If capableList.Count > 0 Then
                        If bolIdou = False Then
                            If mCanAbsence = False Then
                                AppGlobal.Msg.Show(Me, MessageID.SEARCHINF不在者対象者)
                            Else
                                If AppGlobal.Msg.Show(Me, MessageID.SEARCHQUS不在者対象者) Then
                                    FormSelector.Show_投票所受付(bytPersonAttribute, strNameDivision, dteExecuteDay, today, True, False)
                                End If
                            End If
                        End If
                    End If
                End If

                ''期日前対象者
                If Index = 400 Then
                    ' Index 400 follows the same pattern but tests outOfAgeList, mCanBefore and
                    ' Show_期日前投票受付. Index holds one value, so only one of these two blocks runs
                    ' and the lists are filled once.
                    Dim bolMsgOk As Boolean = CheckVoteAcceptAge(selectionRowIndexes, today, intBirthday, capableList, outOfAgeList, bolIdou)
                    If outOfAgeList.Count > 0 Then
                        If bolIdou = False Then
                            If mCanBefore = False Then
                                AppGlobal.Msg.Show(Me, MessageID.SEARCHINF期日前対象者)
                            Else
                                If AppGlobal.Msg.Show(Me, MessageID.SEARCHQUS期日前対象者) Then
                                    FormSelector.Show_期日前投票受付(bytPersonAttribute, strNameDivision, dteExecuteDay, today, False)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End If


    End Function



#End Region


End Class
