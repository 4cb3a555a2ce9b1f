Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

    '----------------------------------------------------------------
    ' 対象の選挙人について、投票情報を参照して、現時点において
    ' 処理に伴って通知すべき内容があれば、メッセージとして出力する
    '----------------------------------------------------------------
    Private Sub showVotedInfoMessage(ByVal datVoter As DataRow, ByVal datVoteInfo As DataTable)

        ' Only these screen indexes show the notice. Any other index returns before the rows are
        ' read.
        If (Me.Index <> 100 And Me.Index <> 200 And Me.Index <> 102 And Me.Index <> 202 And _
            Me.Index <> 400 And Me.Index <> 410 And Me.Index <> 411 And Me.Index <> 412 And Me.Index <> 413 And _
            Me.Index <> 414 And Me.Index <> 415 And Me.Index <> 416 And Me.Index <> 420 And Me.Index <> 422 And _
            Me.Index <> 423 And Me.Index <> 424) Then
            ' Reached only when Index differs from all sixteen listed values. Because every test
            ' is joined with And, a single equal value makes the whole condition False and
            ' processing goes on to the period checks. A new screen that should show the notice
            ' needs one more "Me.Index <> n And" term here.
            Return
        End If

        '失権・国外転出・転入予定未定の転出・属性不一致のときは、消失扱いになるため何も出力しない
        If ((mVoterPeriodKind(0) = PeriodKind.失権 And mVoterPeriodKind(1) = PeriodKind.失権) Or _
              (mVoterPeriodKind(0) = PeriodKind.国外転出 And mVoterPeriodKind(1) = PeriodKind.国外転出) Or _
              (mVoterPeriod(1) = Integer.MinValue And mVoterPeriodKind(1) = PeriodKind.県内転出) Or _
              (mVoterPeriod(1) = Integer.MinValue And mVoterPeriodKind(1) = PeriodKind.県外転出) Or _
              (mVoterPeriodKind(0) = PeriodKind.属性不一致 And mVoterPeriodKind(1) = PeriodKind.属性不一致)) Then
            ' The move-out cases return only when period(1) is Integer.MinValue. Lapse, abroad and
            ' attribute mismatch return only when both period kinds match. For this voter, nothing
            ' is shown for any election.
            Return
        End If


        ' Each entry begins with "↓・" and ends with "↓", and the text itself starts with one "↓".
        ' Consecutive entries are therefore separated by two markers.
        Dim strF As String = "↓"
        ' Starts False and is switched on by each block that appends an entry. If no block matches
        ' in any row, strF stays as the lone opening "↓" and Msg.Show is never called.
        Dim isNote As Boolean = False

        ' TorokuDate and the processing-time variables are reassigned in every block before use,
        ' so a value from one block never carries into another.
        Dim TorokuDate As Date '投票日・期日_開始期日

        ' Assigned only in the early-vote block, from 投票処理日時. Only its hour, minute and second
        ' reach the message; the date part shown comes from 投票日 instead.
        Dim KigetsuShoriDate As Date '期日前投票処理日時
        ' Assigned only in the election-day block, from the same 投票処理日時 column the early-vote
        ' block reads. Both blocks cannot run for one row, because status "6" and status "7"
        ' exclude each other.
        Dim TohyoShoriDate As Date '投票処理日時
        ' Shared by every absentee block. Issue blocks load it from 不在交付処理日時 and receipt blocks
        ' from 不在受理処理日時, so its meaning depends on which block assigned it.
        Dim FuzaiukeShoriDate As Date '不在受理処理日時

        ' Overwritten for every row from GetElectionName before it is read, so the initial Nothing
        ' never reaches the message.
        Dim ElectionName As String = Nothing '選挙名

        ' One value per row, used twice: to fetch the display name and to find the matching
        ' ElectionData by its ID.
        Dim ElectionID As Integer '選挙ID
        ' Holds a position in ElectionInstance, or Integer.MinValue when the row's ID matched
        ' nothing. Every eligibility check below sits inside a test of this value against
        ' Integer.MinValue, so the array is never indexed with the marker.
        Dim iElectionInctance As Integer '選挙インスタンス配列位置
        ' Place text for election-day entries only. It is resolved through GetPollsName, unlike
        ' every other place in this method.
        Dim TohyoBasho As String
        ' Place text for early-vote entries only. It is read from the same 投票場所 column as
        ' TohyoBasho but resolved through GetAcceptName.
        Dim KigetsuTohyobasho As String
        ' Place text for all absentee entries. Issue blocks read 不在交付場所 and receipt blocks read
        ' 不在受理場所, and both pass it through GetAcceptName before use.
        Dim FuzaiukeBasho As String

        ' Computed only when the election is found, because the threshold it is compared with
        ' comes from that election's VotingAge.
        Dim VoterAge As Integer '選挙人年齢

        ' Indexed below only through iElectionInctance, and only after the search has stored a
        ' real position there.
        Dim ElectionInstance() As ElectionData '全選挙ID
        ' The election list is fetched once for all rows. It is then searched linearly for each
        ' row.
        ElectionInstance = AppGlobal.Election.GetElectionDataArray()

        ' Cleared only by the age test. Like the other two flags it starts each row True and can
        ' only be turned False, never back to True, within the row.
        Dim VotingAgeFlag As Boolean
        ' Cleared by the move-date checks in the Select Case or by the period(1) check that
        ' follows it.
        Dim ElectionLimitFlag As Boolean
        ' Cleared only by the ex officio erasure rule. No other check in this method touches it.
        Dim CanVoteFlag As Boolean

        ' With zero rows the body never runs, isNote stays False and nothing is shown. Rows are
        ' handled independently; apart from strF and isNote, nothing from one row is carried to
        ' the next.
        For i As Integer = 0 To datVoteInfo.Rows.Count - 1

            ' Entries appear in the message in the row order of datVoteInfo.
            ElectionID = Me.GetInteger(datVoteInfo.Rows(i)("選挙ID"))

            ' The name lookup uses ElectionID directly rather than the array search, so a row
            ' whose election is absent from ElectionInstance still gets whatever name
            ' GetElectionName returns.
            ElectionName = AppGlobal.Election.GetElectionName(ElectionID)
            ' A blank or whitespace-only election name is replaced with a generic label, so an
            ' entry never starts without a name.
            If (Trim(ElectionName) = String.Empty) Then ElectionName = "該当選挙"

            ' Used only for the age check, shifted one day later there. It never appears in the
            ' message text.
            Dim ExecDate As Date = Me.GetDate(datVoteInfo.Rows(i)("執行日")) '候補者等の 執行日

            ' Integer.MinValue marks an election ID not present in the list.
            iElectionInctance = Integer.MinValue
            ' Scans from index 0 up to the first match. With n elections an unmatched ID costs n
            ' comparisons, and this repeats for every row.
            For j As Integer = 0 To ElectionInstance.Count - 1
                ' Compares the integer ID taken from the row with the ID stored in the
                ' ElectionData entry.
                If (ElectionInstance(j).ID = ElectionID) Then
                    iElectionInctance = j
                    ' The first election with a matching ID is used. Later duplicates are ignored.
                    Exit For
                End If
            Next

            ' All three flags are reset at the start of every row, so a failed check for one
            ' election cannot suppress the entries of the next.
            VotingAgeFlag = True
            ElectionLimitFlag = True
            CanVoteFlag = True

            ' When the election is not found, all three flags stay True, so the row's records are
            ' still reported.
            If (iElectionInctance <> Integer.MinValue) Then

                ' An ex officio erased voter stays eligible only when both hold: the system
                ' setting ErasedCanVote is on, and the election is national. Either failing clears
                ' CanVoteFlag.
                If (Me.mVoterChangeErase = ChangeCodeKind00.職権消除) Then  '職権消除抹消区分
                    ' VB's Or evaluates both operands, and either one being True clears the flag.
                    ' Example: ErasedCanVote True with a prefectural election gives False Or True,
                    ' so CanVoteFlag becomes False. ErasedCanVote True with a national election
                    ' gives False Or False, so the flag stays True.
                    If (AppGlobal.System.ErasedCanVote = False Or _
                        ElectionInstance(iElectionInctance).WorkKindCode <> ElectionWorkKind.国政) Then
                        ' Reached only when mVoterChangeErase is 職権消除. Any other change code
                        ' leaves CanVoteFlag True whatever the system setting or election level
                        ' is.
                        CanVoteFlag = False
                    End If
                End If

                ' The move dates and the public day are compared as integers, so they must share
                ' the dateToInteger encoding. The comparison is strict: a move dated on the public
                ' day itself does not clear the flag.
                Dim publicDay As Integer = dateToInteger(ElectionInstance(iElectionInctance).PublicDay) '選挙公示(告示)日
                ' Which moves exclude a voter depends on the election level. National elections
                ' exclude only a move abroad. Prefectural elections also exclude an
                ' out-of-prefecture move. Municipal elections also exclude a move within the
                ' prefecture. Integer.MinValue in a move date means none recorded.
                Select Case ElectionInstance(iElectionInctance).WorkKindCode
                    ' National level: only a move abroad dated before the public day clears the
                    ' flag here. Out-of-prefecture and in-prefecture moves are not tested in this
                    ' branch, though the period(1) check after the Select can still clear the
                    ' flag.
                    Case ElectionWorkKind.国政
                        ' Three parts must all hold: the current period kind is abroad, an abroad
                        ' move date is recorded (above Integer.MinValue), and that date is
                        ' strictly below publicDay.
                        If (mVoterPeriodKind(1) = PeriodKind.国外転出 And mMoveDate_Abroad > Integer.MinValue And _
                            mMoveDate_Abroad < publicDay) Then
                            ElectionLimitFlag = False
                        End If
                    ' Prefectural level: ElseIf runs at most one branch. mVoterPeriodKind(1) holds
                    ' a single kind, so the two tests cannot both be true anyway. An in-prefecture
                    ' move is not tested at this level.
                    Case ElectionWorkKind.県政
                        If (mVoterPeriodKind(1) = PeriodKind.国外転出 And mMoveDate_Abroad > Integer.MinValue And _
                            mMoveDate_Abroad < publicDay) Then
                            ' Same abroad rule as the national branch, repeated so the prefectural
                            ' level also excludes a voter who moved abroad before the public day.
                            ElectionLimitFlag = False
                        ElseIf (mVoterPeriodKind(1) = PeriodKind.県外転出 And mMoveDate_OutPref > Integer.MinValue And _
                            mMoveDate_OutPref < publicDay) Then
                            ' An out-of-prefecture move recorded before the public day excludes
                            ' the voter from a prefectural election.
                            ElectionLimitFlag = False
                        End If
                    ' Municipal level: all three move kinds are checked, and each is compared with
                    ' its own stored date field, not with a shared one.
                    Case ElectionWorkKind.市政
                        If (mVoterPeriodKind(1) = PeriodKind.国外転出 And mMoveDate_Abroad > Integer.MinValue And _
                            mMoveDate_Abroad < publicDay) Then
                            ElectionLimitFlag = False
                        ElseIf (mVoterPeriodKind(1) = PeriodKind.県外転出 And mMoveDate_OutPref > Integer.MinValue And _
                            mMoveDate_OutPref < publicDay) Then
                            ElectionLimitFlag = False
                        ElseIf (mVoterPeriodKind(1) = PeriodKind.県内転出 And mMoveDate_InPref > Integer.MinValue And _
                            mMoveDate_InPref < publicDay) Then
                            ' Example: a voter with kind 県内転出 and a recorded mMoveDate_InPref
                            ' below publicDay loses the flag here. In a prefectural election the
                            ' same voter keeps it through the Select, because that branch has no
                            ' in-prefecture test.
                            ElectionLimitFlag = False
                        End If
                End Select
                ' This check applies to every election kind: an end of period(1) before the public
                ' day clears the flag unless the kind is abroad. An Integer.MinValue period(1) is
                ' below any public day, so it also clears the flag for non-abroad kinds.
                If (mVoterPeriodKind(1) <> PeriodKind.国外転出 And mVoterPeriod(1) < publicDay) Then
                    ' Runs after the Select for every election level and can only clear the flag.
                    ' Example: kind 県内転出 with period(1) below publicDay in a national election
                    ' passes the Select untouched but is cleared here.
                    ElectionLimitFlag = False
                End If

                ' Age is taken against the day after the execution date, not the execution date
                ' itself. VotingAge from the election data is the threshold, and an age below it
                ' skips the whole row.
                VoterAge = Me.GetDateIntAge(datVoter("生年月日"), ExecDate.AddDays(1))
                ' Example: with VotingAge 18, a computed age of 17 clears VotingAgeFlag and drops
                ' the row. A computed age of 18 leaves it True.
                If (VoterAge < ElectionInstance(iElectionInctance).VotingAge) Then
                    VotingAgeFlag = False
                End If

            Else
                ' These assignments repeat the values set before the If. An election ID missing
                ' from ElectionInstance is therefore treated as passing all three checks, and its
                ' row's records are still tested for entries.
                VotingAgeFlag = True
                ElectionLimitFlag = True
                CanVoteFlag = True
            End If

            ' Failing any one of the three checks drops the row entirely, whatever its vote data
            ' holds.
            Dim mibansetsu As Boolean = (CanVoteFlag = False Or ElectionLimitFlag = False Or VotingAgeFlag = False)

            ' The cancel timestamp is read with String.Empty as the second argument. Only an empty
            ' or whitespace-only value lets the row through the test that follows.
            Dim Data1 As String = Me.GetString(datVoteInfo.Rows(i)("取消日時"), String.Empty)
            ' A row with any non-blank cancel timestamp is skipped before any block is tested, so
            ' cancelled records never reach the message.
            If (mibansetsu = False And Data1.Trim = String.Empty) Then

                ' Read once per row. Every block compares this string with a one-character status
                ' code, and the absentee blocks add tests on 受付区分 and the issue and receipt dates.
                Dim voteStatus As String = Me.GetString(datVoteInfo.Rows(i)("投票状態"))
                ' Status "6" with result "1" produces the early-vote entry. Status "7" with result
                ' "1" produces the election-day entry below. Absentee entries require an empty
                ' result instead.
                Dim voteStatusKigen As Boolean = (voteStatus = "6")
                ' The vote result is compared with "1" for the early-vote and election-day
                ' entries. The absentee blocks read the same column again and require it to be
                ' empty.
                Dim voteKekkaKigen As String = Me.GetString(datVoteInfo.Rows(i)("投票結果"))

                '投票済（期日前）＋（通常・残）
                If (voteStatusKigen = True And voteKekkaKigen = "1") Then
                    ' isNote is set only where an entry is appended. If nothing matched across all
                    ' rows, no message is shown at all.
                    isNote = True

                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("投票日"), Date.MinValue)
                    ' Stays empty when 投票日 is missing, and the entry then shows a blank where the
                    ' date would be.
                    Dim YearJpKigen As String = String.Empty
                    ' A Date compared with Nothing is compared with Date.MinValue, the same value
                    ' GetDate returns as its fallback. A missing date therefore leaves the text
                    ' empty, and the entry is still added with a blank in its place.
                    If (TorokuDate <> Nothing) Then
                        ' The date text comes from AppGlobal.Format.ToJP. Only the date is used;
                        ' the time shown comes separately from 投票処理日時.
                        YearJpKigen = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '期日前投票処理日時
                    KigetsuShoriDate = Me.GetDate(datVoteInfo.Rows(i)("投票処理日時"), Date.MinValue)
                    ' Stays empty when 投票処理日時 falls back to Date.MinValue, so a missing time
                    ' leaves only the surrounding spaces.
                    Dim FormatedKigenShoriTime As String = String.Empty
                    If (KigetsuShoriDate <> Nothing) Then
                        ' Hour, minute and second are not zero padded. For example, 9:05:03
                        ' becomes "9時5分3秒" and 14:30:00 becomes "14時30分0秒".
                        FormatedKigenShoriTime = KigetsuShoriDate.Hour.ToString() + "時" + KigetsuShoriDate.Minute.ToString() + "分" + KigetsuShoriDate.Second.ToString() + "秒"
                    End If
                    '期日前場所
                    KigetsuTohyobasho = Me.GetString(datVoteInfo.Rows(i)("投票場所"))
                    ' Early-vote places go through GetAcceptName, the same lookup the absentee
                    ' blocks use.
                    KigetsuTohyobasho = MstConstituency.GetAcceptName(KigetsuTohyobasho)
                    ' A blank name after the GetAcceptName lookup is replaced by the fixed label
                    ' 期日前投票, so the sentence still names a place.
                    If (Trim(KigetsuTohyobasho) = String.Empty) Then KigetsuTohyobasho = "期日前投票"
                    'この件について:
                    strF += "↓・" + ElectionName + "の期日前投票を"
                    ' Worked example with a missing vote date: "↓  " + "" + " " + "9時5分3秒" + " " +
                    ' place gives three spaces before the time. Each text part is joined with a
                    ' single space whether or not it is empty.
                    strF += "↓  " + YearJpKigen + " " + FormatedKigenShoriTime + " " + KigetsuTohyobasho + "の窓口において受付しました。↓"
                End If

                '投票済（当日）＋（通常・残）
                voteKekkaKigen = Me.GetString(datVoteInfo.Rows(i)("投票結果"))
                ' voteStatusKigen is reused. Each block reassigns it just before its own test, so
                ' a value from an earlier test never leaks into a later condition.
                voteStatusKigen = (voteStatus = "7")
                If (voteStatusKigen = True And voteKekkaKigen = "1") Then

                    ' Set together with the entry text, as in every other block, so isNote is True
                    ' exactly when strF has grown beyond its opening marker.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("投票日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    ' The same Nothing comparison as in the early-vote block: a 投票日 that falls
                    ' back to Date.MinValue leaves YearJpTohyo empty.
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '投票処理日時
                    TohyoShoriDate = Me.GetDate(datVoteInfo.Rows(i)("投票処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (TohyoShoriDate <> Nothing) Then
                        ' Uses the same unpadded hour, minute and second format as the early-vote
                        ' entry, taken from the same 投票処理日時 column.
                        FormatedTohyoShoriTime = TohyoShoriDate.Hour.ToString() + "時" + TohyoShoriDate.Minute.ToString() + "分" + TohyoShoriDate.Second.ToString() + "秒"
                    End If
                    '投票場所
                    TohyoBasho = Me.GetString(datVoteInfo.Rows(i)("投票場所"))
                    ' Election-day entries resolve the place through GetPollsName. Every other
                    ' entry uses GetAcceptName. A blank result falls back to a fixed label naming
                    ' the kind of vote.
                    TohyoBasho = MstConstituency.GetPollsName(TohyoBasho)
                    ' A blank poll name falls back to 当日投票, which then reads as the place in the
                    ' sentence.
                    If (Trim(TohyoBasho) = String.Empty) Then TohyoBasho = "当日投票"
                    'この件について:
                    strF += "↓・" + ElectionName + "の当日投票を"
                    ' Ends with "↓" like the early-vote entry. Only the place lookup and the
                    ' vote-kind label differ between the two.
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + TohyoBasho + "の窓口において受付しました。↓"
                End If

                '不在者投票不在中-名簿者 -受付
                voteStatusKigen = (voteStatus = "2")
                ' The direct receipt at the register's own office needs status "2", an empty vote
                ' result, and both the issue and receipt dates. It is reported with the receipt
                ' date and time.
                If (voteStatusKigen = True And Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_名簿登録地 And Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then
                    ' This direct receipt at the registration office is the only receipt entry
                    ' reported under the 名簿登録地 category, and its wording differs from the other
                    ' receipt entries.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    ' Although both dates must be present, only the receipt date is shown. The
                    ' issue date serves only as a condition.
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        ' The receipt processing time is used here, matching the receipt date
                        ' above, so date and time describe the same step.
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    ' The receipt place, not the issue place, is resolved, because this entry
                    ' reports the receipt.
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' A blank resolved name falls back to the generic label 不在者投票, which is
                    ' shorter than the labels used for the other absentee kinds.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者投票"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者投票を"
                    ' This piece has no closing marker. The next piece opens with "↓  ", so
                    ' 直接受理しました appears on a third line of the same entry.
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "の窓口において"
                    ' Closes the entry with the trailing "↓", so the next entry's "↓・" produces
                    ' the usual double-marker separation.
                    strF += "↓  " + "直接受理しました。↓"

                End If

                '不在者投票不在中-滞在者 -交付
                voteStatusKigen = (voteStatus = "1")
                ' Screen 420 suppresses issue-only notices, those for status "1" with no receipt
                ' date. Receipt notices (status "2") are still shown on that screen.
                If (voteStatusKigen = True And Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_滞在地 And Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) = Nothing And Index <> 420) Then

                    ' The stay-place issue entry needs an issue date and no receipt date. Once a
                    ' receipt date is recorded, the status "2" stay-place receipt block is the one
                    ' that can match instead.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue)
                    ' Issue entries take the date shown from 不在交付日, not from any receipt field.
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        ' The time is taken from 不在交付処理日時, the issue-side processing time, paired
                        ' with the issue date above.
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在交付場所"))
                    ' The issue place goes through GetAcceptName, as the receipt places do; only
                    ' election-day places use GetPollsName.
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The fallback label names the stay-place receipt desk, so a missing place
                    ' still yields a readable sentence.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[滞在地投票]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[滞在地投票]の用紙を"
                    ' Issue entries end with において交付しました, without the 窓口 wording used for early and
                    ' election-day votes.
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において交付しました。↓"

                End If

                '不在者投票不在中-施設 -交付
                voteStatusKigen = (voteStatus = "1")
                ' Individual facility issue: the issue batch ID must be absent, read with
                ' Integer.MinValue as the marker. The batch block below requires it present, so at
                ' most one of the two can match a row. VB's And does not short-circuit, so every
                ' Get call in this condition runs even when the status test fails.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_施設 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) = Nothing And _
                        Me.GetInteger(datVoteInfo.Rows(i)("不在交付一括処理ID"), Integer.MinValue) = Integer.MinValue And _
                        Index <> 420) Then
                    ' Reached only for single issues, not batch ones, so the wording below omits
                    ' the batch phrase.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在交付場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The fallback label names the designated-facility desk, shared by both
                    ' facility issue blocks and both facility receipt blocks.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[指定施設投票]の受付"
                    '不在施設
                    Dim FuzaiSshisetuBasho As String = Me.GetString(datVoteInfo.Rows(i)("不在施設番号T"), String.Empty) '不在施設
                    ' The facility text is wrapped in corner brackets only when it is non-blank.
                    ' For example, a value "A01" becomes "「A01」", while an empty or
                    ' whitespace-only value is replaced entirely.
                    If (Trim(FuzaiSshisetuBasho) <> String.Empty) Then
                        FuzaiSshisetuBasho = "「" + FuzaiSshisetuBasho + "」"
                    Else
                        ' The generic 該当施設 is shown without brackets, so it reads differently from
                        ' a real facility value.
                        FuzaiSshisetuBasho = "該当施設"
                    End If
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[指定施設投票]の用紙を"
                    ' This piece ends with a comma and no marker. The facility line that follows
                    ' starts with its own "↓  ", giving a three-line entry.
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において、"
                    ' Example entry: "↓・Name の…用紙を", then "↓  date time placeにおいて、", then "↓
                    ' 「A01」宛に交付しました。↓".
                    strF += "↓  " + FuzaiSshisetuBasho + "宛に交付しました。↓"

                End If

                '不在者投票不在中-施設 -一括 -交付
                voteStatusKigen = (voteStatus = "1")
                ' Batch facility issue: the issue batch ID is present, the exact opposite of the
                ' individual block above. Both blocks share every other condition, including the
                ' Index 420 exclusion.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_施設 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) = Nothing And _
                        Me.GetInteger(datVoteInfo.Rows(i)("不在交付一括処理ID"), Integer.MinValue) <> Integer.MinValue And _
                        Index <> 420) Then
                    ' Reached only for batch issues. The entry text differs from the individual
                    ' one only in its last line.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在交付場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[指定施設投票]の受付"
                    '不在施設
                    Dim FuzaiSshisetuBasho As String = Me.GetString(datVoteInfo.Rows(i)("不在施設番号T"), String.Empty) '不在施設
                    If (Trim(FuzaiSshisetuBasho) <> String.Empty) Then
                        ' The same bracket wrapping as in the individual issue block, so both
                        ' facility wordings show the facility in the same form.
                        FuzaiSshisetuBasho = "「" + FuzaiSshisetuBasho + "」"
                    Else
                        FuzaiSshisetuBasho = "該当施設"
                    End If
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[指定施設投票]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において、"
                    ' Adds 一括分に含めて to say the paper was issued as part of the batch for that
                    ' facility.
                    strF += "↓  " + FuzaiSshisetuBasho + "宛の一括分に含めて、交付しました。↓"
                End If

                '不在者投票不在中-在宅者 -郵送者 -交付
                voteStatusKigen = (voteStatus = "1")
                ' Home postal issue has no batch split and no facility line. It otherwise follows
                ' the same date rules as the other issue blocks.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_在宅郵便 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) = Nothing And _
                        Index <> 420) Then
                    ' The entry is a two-line sentence: the heading line, then the date, time and
                    ' place line ending with the closing marker.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在交付場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The fallback label names the postal-vote desk, matching the label used by
                    ' the postal receipt block later on.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[郵便投票]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[郵便投票]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において交付しました。↓"

                End If

                '不在者投票不在中-船&-船内
                voteStatusKigen = (voteStatus = "1")
                ' Ship issue for the registered-place category: issue date present, receipt date
                ' absent, and suppressed on screen 420 like every status "1" block.
                If (voteStatusKigen = True And Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_船員_船舶内_名簿登録地 And _
                    Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                    Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) = Nothing And Index <> 420) Then

                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在交付場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The fallback label carries the full ship category text so that two ship
                    ' categories stay distinguishable when no place name resolves.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[船員投票（船舶内 名簿登録地）]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[船員投票（船舶内 名簿登録地）]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において交付しました。↓"

                End If

                '不在者投票不在中-船&-指定港
                voteStatusKigen = (voteStatus = "1")
                ' Ship issue for the designated-port category uses the same date rules as the
                ' registered-place ship block and differs only in the 受付区分 constant and the
                ' wording.
                If (voteStatusKigen = True And Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_船員_船舶内_指定港 And _
                    Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                    Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) = Nothing And Index <> 420) Then

                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在交付場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The label names the designated-port variant, the counterpart of the
                    ' registered-place label above.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[船員投票（船舶内 指定港）]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[船員投票（船舶内 指定港）]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において交付しました。↓"

                End If

                '不在者投票不在中 -国外 -交付
                voteStatusKigen = (voteStatus = "1")
                ' Abroad issue is the only non-facility issue block that reads 不在施設番号T and adds a
                ' line addressed to it.
                If (voteStatusKigen = True And Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_国外 And Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) = Nothing And Index <> 420) Then

                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在交付処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在交付場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The fallback label names the abroad-vote desk, shared with the abroad
                    ' receipt block below.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[国外投票]の受付"
                    '不在施設
                    Dim FuzaiSshisetuBasho As String = Me.GetString(datVoteInfo.Rows(i)("不在施設番号T"), String.Empty) '不在施設
                    ' Same bracket rule as the facility blocks; a blank value becomes 該当施設, so the
                    ' third line always names a recipient.
                    If (Trim(FuzaiSshisetuBasho) <> String.Empty) Then
                        FuzaiSshisetuBasho = "「" + FuzaiSshisetuBasho + "」"
                    Else
                        FuzaiSshisetuBasho = "該当施設"
                    End If
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[国外投票]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において、"
                    ' Ends the three-line abroad entry with 宛に交付しました and the closing marker.
                    strF += "↓  " + FuzaiSshisetuBasho + "宛に交付しました。↓"

                End If

                '不在者投票不在済-滞在者 -受理
                voteStatusKigen = (voteStatus = "2")
                ' Receipt entries (status "2") use the receipt date, receipt processing time and
                ' receipt place, not the issue fields.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_滞在地 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then
                    ' The stay-place receipt needs both dates present and, unlike the issue block,
                    ' has no Index 420 test, so it appears on every listed screen.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        ' The receipt date drives the shown date, as in all status "2" blocks.
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    ' The receipt place is read from 不在受理場所, the receipt-side column, rather than
                    ' the issue place used by the matching issue block.
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[滞在地投票]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[滞在地投票]の用紙を"
                    ' において受理しました marks this as a receipt, distinguishing it from the issue wording
                    ' of the same vote kind.
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において受理しました。↓"

                End If

                '不在者投票不在済-施設 -受理
                voteStatusKigen = (voteStatus = "2")
                ' For facility receipts the split uses the receipt batch ID, not the issue batch
                ' ID. Integer.MinValue means an individual receipt.
                If (voteStatusKigen = True And Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_施設 And Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing And Me.GetInteger(datVoteInfo.Rows(i)("不在受理一括処理ID"), Integer.MinValue) = Integer.MinValue And Me.GetString(datVoteInfo.Rows(i)("取消日時"), String.Empty).Trim = String.Empty) Then
                    ' Individual facility receipt: both dates present and no receipt batch ID. The
                    ' issue batch ID is not consulted here.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The same designated-facility fallback label as the issue blocks, so only the
                    ' wording on the facility line shows receipt rather than issue.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[指定施設投票]の受付"
                    '不在施設
                    Dim FuzaiSshisetuBasho As String = Me.GetString(datVoteInfo.Rows(i)("不在施設番号T"), String.Empty) '不在施設
                    If (Trim(FuzaiSshisetuBasho) <> String.Empty) Then
                        FuzaiSshisetuBasho = "「" + FuzaiSshisetuBasho + "」"
                    Else
                        FuzaiSshisetuBasho = "該当施設"
                    End If
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[指定施設投票]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において、"
                    ' The facility line reads より受理しました, naming the facility as the sender rather
                    ' than the addressee.
                    strF += "↓  " + FuzaiSshisetuBasho + "より受理しました。↓"

                End If

                '不在者投票不在済-施設 -一括 -受理
                voteStatusKigen = (voteStatus = "2")
                ' Batch facility receipt: the receipt batch ID is present. The entry names the
                ' facility and says the paper came in the batch.
                If (voteStatusKigen = True And Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_施設 And Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing And Me.GetInteger(datVoteInfo.Rows(i)("不在受理一括処理ID"), Integer.MinValue) <> Integer.MinValue) Then

                    ' Batch facility receipt: the receipt batch ID is present, the counterpart of
                    ' the individual receipt block, so a row matches at most one of the two.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' Fallback label shared with every other facility block.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[指定施設投票]の受付"
                    '不在施設
                    Dim FuzaiSshisetuBasho As String = Me.GetString(datVoteInfo.Rows(i)("不在施設番号T"), String.Empty) '不在施設
                    If (Trim(FuzaiSshisetuBasho) <> String.Empty) Then
                        FuzaiSshisetuBasho = "「" + FuzaiSshisetuBasho + "」"
                    Else
                        FuzaiSshisetuBasho = "該当施設"
                    End If
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[指定施設投票]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において、"
                    ' Adds よりの一括分に含めて to say the paper arrived as part of that facility's batch.
                    strF += "↓  " + FuzaiSshisetuBasho + "よりの一括分に含めて、受理しました。↓"

                End If

                '不在者投票不在済-在宅者 -郵送者 -受理
                voteStatusKigen = (voteStatus = "2")
                ' Home postal receipt: both dates present, with no batch split and no facility
                ' line.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_在宅郵便 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then
                    ' isNote is set here too, so a postal receipt alone is enough for the message
                    ' to be shown.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' Same fallback label as the postal issue block.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[郵便投票]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[郵便投票]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において受理しました。↓"

                End If

                '不在者投票不在済-船&-船内 -受理
                voteStatusKigen = (voteStatus = "2")
                ' Ship receipt for the registered-place category needs both dates, unlike the
                ' seaman designated-port, at-sea and Antarctic receipts further down.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_船員_船舶内_名簿登録地 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The label keeps the registered-place wording so the issue and receipt
                    ' entries for this category match.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[船員投票（船舶内 名簿登録地）]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[船員投票（船舶内 名簿登録地）]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において受理しました。↓"

                End If

                '不在者投票不在済-船&-指定港 -受理
                voteStatusKigen = (voteStatus = "2")
                ' Ship receipt for the designated-port category follows the same two-date rule as
                ' the registered-place ship receipt above.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_船員_船舶内_指定港 And _
                    Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then

                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The label keeps the designated-port wording, matching the corresponding
                    ' issue block.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[船員投票（船舶内 指定港）]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[船員投票（船舶内 指定港）]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において受理しました。↓"

                End If

                '不在者投票不在済-国外 -受理
                voteStatusKigen = (voteStatus = "2")
                ' Abroad receipt needs both dates and, unlike the abroad issue block, shows no
                ' facility line.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_国外 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) <> Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The fallback label is shared with the abroad issue block.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[国外投票]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[国外投票]の用紙を"
                    ' A two-line entry: heading, then the date, time and place line ending in
                    ' 受理しました and the closing marker.
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において受理しました。↓"

                End If

                '不在者投票不在済-船員 -指定港 -受理
                voteStatusKigen = (voteStatus = "2")
                ' Designated-port, at-sea and Antarctic receipts require the issue date to be
                ' empty and the receipt date to be present. A row that also has an issue date
                ' never reaches these three blocks.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_船員_指定港 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) = Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then
                    ' The seaman designated-port receipt is matched by its own 受付区分 constant,
                    ' separate from the ship designated-port category handled earlier.
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The label names the seaman designated-port variant.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[船員投票（指定港）]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[船員投票（指定港）]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において受理しました。↓"

                End If

                '不在者投票不在済-船員 -洋上 -受理
                voteStatusKigen = (voteStatus = "2")
                ' At-sea receipt: issue date absent, receipt date present, the same date pattern
                ' as the designated-port and Antarctic receipts.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_船員_洋上 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) = Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    ' The label names the at-sea variant so it stays distinct from the
                    ' designated-port one.
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[船員投票（洋上）]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[船員投票（洋上）]の用紙を"
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において受理しました。↓"

                End If

                '不在者投票不在済-南極 -受理
                voteStatusKigen = (voteStatus = "2")
                ' Antarctic receipt: the last block tested for the row, with the same
                ' missing-issue-date rule.
                If (voteStatusKigen = True And _
                    Me.GetString(datVoteInfo.Rows(i)("受付区分")) = DVN_受付区分_南極 And _
                        Me.GetString(datVoteInfo.Rows(i)("投票結果"), String.Empty) = String.Empty And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在交付日"), Date.MinValue) = Nothing And _
                        Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue) <> Nothing) Then
                    isNote = True
                    '投票日・期日_開始期日
                    TorokuDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理日"), Date.MinValue)
                    Dim YearJpTohyo As String = String.Empty
                    If (TorokuDate <> Nothing) Then
                        YearJpTohyo = AppGlobal.Format.ToJP(TorokuDate)
                    End If
                    '不在処理日時
                    FuzaiukeShoriDate = Me.GetDate(datVoteInfo.Rows(i)("不在受理処理日時"), Date.MinValue)
                    Dim FormatedTohyoShoriTime As String = String.Empty
                    If (FuzaiukeShoriDate <> Nothing) Then
                        FormatedTohyoShoriTime = FuzaiukeShoriDate.Hour.ToString() + "時" + FuzaiukeShoriDate.Minute.ToString() + "分" + FuzaiukeShoriDate.Second.ToString() + "秒"
                    End If
                    '不在場所
                    FuzaiukeBasho = Me.GetString(datVoteInfo.Rows(i)("不在受理場所"))
                    FuzaiukeBasho = MstConstituency.GetAcceptName(FuzaiukeBasho)
                    If (Trim(FuzaiukeBasho) = String.Empty) Then FuzaiukeBasho = "不在者[南極投票]の受付"
                    'この件について:
                    strF += "↓・" + ElectionName + "の不在者[南極投票]の用紙を"
                    ' Appends the final possible entry for the row; the loop then moves on to the
                    ' next row of datVoteInfo.
                    strF += "↓  " + YearJpTohyo + " " + FormatedTohyoShoriTime + " " + FuzaiukeBasho + "において受理しました。↓"

                End If

            End If

        Next i

        ' One message covers every election in datVoteInfo. It is shown only if at least one entry
        ' was added.
        If (isNote = True) Then AppGlobal.Msg.Show(Me, strF, MessageID.PERSONINF受付済)

    End Sub

End Class
