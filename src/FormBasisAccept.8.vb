' Colors and labels each row of the election grid DgvElectionList from the voter's per-election
' state and a reference date, and records in ElectionNowEnabled which rows lie inside their
' period, so that acceptCheckSelectElection can later refuse ticked rows that are not in term. Row
' i of the grid, ElectionInfo, ElectionPeriod, ElectionKind, ElectionVoteState and
' ElectionNowEnabled all describe the same election, so these collections must stay in the same
' order and length. actionSearch turns bit flags in intSearchKind into a chain of helpers that
' append to one shared WHERE and ORDER BY string pair before handing them to searchVoter. Smaller
' helpers write vote fields into DataVoteInfo rows, pause while pumping window messages for
' printing, and open the ballot delivery count dialog.
Option Explicit On

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

#Region " Controlのコピー "

    '#537
    '#537

#End Region

#Region " 定数 "

#End Region

#Region " 変数 "

    '選挙情報

#End Region

#Region " 選挙選択処理 "

    ''' <summary>
    ''' Walks every election, sets its text in grid column 1 and its row colors, and returns True
    ''' when at least one period contains datDate. Returns False at once when ElectionInfo is
    ''' Nothing, leaving the grid untouched.
    ''' </summary>
    Protected Overridable Function SetElectionEnabled(ByRef datDate As Date, ByRef bolUseDate As Boolean, ByRef intBirthday As Integer) As Boolean
        Dim i As Integer

        If Me.ElectionInfo Is Nothing Then Return False

        Dim Selected As Boolean = False
        ' VoteDate is compared as an integer against the period bounds, so dateToInteger must keep
        ' the ordering of dates.
        Dim VoteDate As Integer = Me.dateToInteger(datDate)
        Dim vc As Drawing.Color
        Dim vcf As Drawing.Color
        Dim bEnabledPresentTerm As Boolean

        Dim PeriodInfo() As Integer

        Dim VoteState As FormBasisAcceptBase.PeriodKind()
        Dim strResultText As String
        Dim byZokusei As Boolean
        Dim byBefore As Boolean
        Dim datBarredElections As ArrayList
        Dim datBarredDeliveryElections As ArrayList
        Dim byAfter As Boolean
        Dim intDispOrder As ArrayList
        Dim ET As Boolean
        Dim bolAccept As Boolean

        For i = 0 To Me.ElectionInfo.Count - 1

            ' PeriodInfo(0) acts as the lower bound and PeriodInfo(1) as the upper bound, with
            ' Integer.MinValue and Integer.MaxValue used as markers. For example, with bounds 10
            ' and 20, a VoteDate of 15 is in term and 21 is not. An upper bound of MinValue or a
            ' lower bound of MaxValue is never in term.
            PeriodInfo = CType(Me.ElectionPeriod.Item(i), Integer())
            ' Only element 1 of VoteState is read in this method. It drives both the color and the
            ' text.
            VoteState = DirectCast(Me.ElectionKind(i), FormBasisAcceptBase.PeriodKind())

            '選挙中かを判定する
            bEnabledPresentTerm = PeriodInfo(1) <> Integer.MinValue AndAlso _
                           PeriodInfo(0) <> Integer.MaxValue AndAlso _
                           (PeriodInfo(0) <= VoteDate And VoteDate <= PeriodInfo(1))

            ' With bolUseDate False, no row is ever in term, so Selected stays False and every
            ' ElectionNowEnabled entry becomes False.
            If bolUseDate = False Then
                '日付を考慮しない場合は常にFalseとする
                bEnabledPresentTerm = False
            End If

            '選挙中の場合のフォアコア
            vc = VOTE_ENABLED_COLOR_BACK
            ' These enabled colors survive only for in-term rows. Later age rules can still switch
            ' an in-term row to the disabled colors.
            vcf = VOTE_ENABLED_COLOR_FORE

            If bEnabledPresentTerm = False Then
                '選挙中でない場合、選挙人状態に応じてカラーを設定
                '状態に関わらず受付可能という意味であれば、
                '選挙中かどうかを考慮すると期間外の「済」がクリアされてしまう
                '「済」は期間外でも受付可能なロジックが元々存在する様子
                '-----
                'イレギュラーケースだが、現状維持
                'FileNet4.77タスク-58　選挙中ではない
                '-----
                '※VoteStateは選挙人の有資格区分(期日前・期間外・不在交付済・不在受理済・国外などなど)
                Select Case VoteState(1)
                    ' Out-of-term rows whose state is already settled keep a voted color instead
                    ' of the disabled one.
                    Case FormBasisAcceptBase.PeriodKind.期日前投票済, FormBasisAcceptBase.PeriodKind.当日投票済, FormBasisAcceptBase.PeriodKind.不在受理済
                        vc = VOTE_VOTED_COLOR_BACK
                        vcf = VOTE_VOTED_COLOR_FORE
                    Case FormBasisAcceptBase.PeriodKind.不在交付済
                        vc = VOTE_DELIVERED_COLOR_BACK
                        vcf = VOTE_DELIVERED_COLOR_FORE
                    Case Else
                        ' 常に無効
                        vc = VOTE_DISENABLED_COLOR_BACK
                        vcf = VOTE_DISENABLED_COLOR_FORE
                End Select
            End If

            '選挙人の状態を表すテキストセット
            strResultText = String.Empty
            ' The text comes from VoteState(1) first. Only when that state is none of the listed
            ' ones does the Else branch consult ElectionVoteState(i) for in-term rows, or derive
            ' 受付不可 or 受付日外 for out-of-term rows.
            Select Case VoteState(1)
                Case FormBasisAcceptBase.PeriodKind.期日前投票済
                    strResultText = ENABLED_TEXT_期日前投票済
                Case FormBasisAcceptBase.PeriodKind.当日投票済
                    strResultText = ENABLED_TEXT_当日投票済
                Case FormBasisAcceptBase.PeriodKind.不在交付済
                    strResultText = ENABLED_TEXT_不在交付済
                Case FormBasisAcceptBase.PeriodKind.不在受理済
                    strResultText = ENABLED_TEXT_不在受理済
                Case FormBasisAcceptBase.PeriodKind.返票済
                    ' The 返票済 text can be replaced by configured text; see
                    ' setElectionEnabled_GetReturnText.
                    strResultText = Me.setElectionEnabled_GetReturnText(bEnabledPresentTerm)
                Case FormBasisAcceptBase.PeriodKind.拒否済
                    strResultText = ENABLED_TEXT_拒否済
                Case FormBasisAcceptBase.PeriodKind.保留中
                    strResultText = ENABLED_TEXT_保留中
                Case Else

                    ' 状態が確定している場合
                    If bEnabledPresentTerm Then
                        '選挙人の状態を表示
                        Select Case DirectCast(Me.ElectionVoteState(i), VoteStateKind)
                            ' For in-term rows, the text follows the per-election state in
                            ' ElectionVoteState(i).
                            Case VoteStateKind.期日前
                                strResultText = ENABLED_TEXT_期日前投票済
                            Case VoteStateKind.当日
                                strResultText = ENABLED_TEXT_当日投票済
                            Case VoteStateKind.交付
                                strResultText = ENABLED_TEXT_不在交付済
                            Case VoteStateKind.受理
                                strResultText = ENABLED_TEXT_不在受理済
                            Case VoteStateKind.返票
                                strResultText = Me.setElectionEnabled_GetReturnText(bEnabledPresentTerm)
                            Case VoteStateKind.拒否
                                strResultText = ENABLED_TEXT_拒否済
                            Case VoteStateKind.保留
                                strResultText = ENABLED_TEXT_保留中
                            ' The literal "可" is tested on the next condition to decide whether
                            ' the age check runs.
                            Case Else
                                '※この場合を評価されると厄介。今のところ評価されるケースはない
                                strResultText = "可"
                        End Select

                        '可の場合で受付可能な場合は受け付ける
                        If (DirectCast(Me.ElectionVoteState(i), VoteStateKind) = VoteStateKind.返票) Or strResultText.Equals("可") Then
                            ' The age check below runs only for a 返票 state or the "可" text. The
                            ' lists and flag are created fresh for each row, so results from one
                            ' election do not leak into the next.
                            Dim isDeliveredVoteOnly As Boolean = False
                            ' Copies are passed so that whatever CheckVoteAcceptAge does with
                            ' these arguments never reaches this method's own datDate and
                            ' intBirthday.
                            Dim datTmpDate As Date = datDate
                            Dim intTmpBirthday As Integer = intBirthday
                            datBarredElections = New ArrayList()
                            datBarredDeliveryElections = New ArrayList()
                            intDispOrder = New ArrayList()

                            intDispOrder.Add(i)
                            ' Called with Nothing as the first argument. It fills
                            ' datBarredElections, datBarredDeliveryElections and
                            ' isDeliveredVoteOnly, which the two rules below read.
                            bolAccept = Me.CheckVoteAcceptAge(Nothing, datTmpDate, intTmpBirthday, _
                                                              datBarredElections, datBarredDeliveryElections, isDeliveredVoteOnly)

                            'BFの場合（返戻日時 < 選挙期間終了日時）
                            ET = (Me.Index = 100) Or (Me.Index = 102 And AppGlobal.System.AcceptReissueAndVote)

                            ' When Index is 100, or 102 with AcceptReissueAndVote on, and
                            ' mCanBefAgeBefore is False, any barred election marks the row 受付不可 in
                            ' disabled colors. The row still counts as in term for
                            ' ElectionNowEnabled and Selected, because those take
                            ' bEnabledPresentTerm.
                            If ET And (Me.mCanBefAgeBefore = False) And (isDeliveredVoteOnly = False) AndAlso (datBarredElections.Count > 0) Then
                                strResultText = ENABLED_TEXT_受付不可
                                vc = VOTE_DISENABLED_COLOR_BACK
                                vcf = VOTE_DISENABLED_COLOR_FORE
                            End If

                            '添付 0006の対応
                            'ASの場合（返戻日時 < 選挙期間終了日時）
                            If (Me.Index = 400) And (Me.mCanAftAgeAbsent = False) And (isDeliveredVoteOnly = False) AndAlso (datBarredDeliveryElections.Count > 0) Then
                                ' The same rule applies when Index is 400, but it is gated by
                                ' mCanAftAgeAbsent and reads the delivery list instead.
                                strResultText = ENABLED_TEXT_受付不可
                                vc = VOTE_DISENABLED_COLOR_BACK
                                vcf = VOTE_DISENABLED_COLOR_FORE
                            End If
                        End If
                    Else

                        ' The three flags are reset for every row. With bolUseDate False they stay
                        ' False, so the text ends as 受付不可.
                        byZokusei = False
                        byBefore = False
                        byAfter = False

                        '現在期間中ではない状態
                        If bolUseDate = True Then
                            '日付有
                            Select Case PeriodInfo(0)
                                ' Decides from the bound markers whether the period is usable. A
                                ' MinValue start is usable unless the end is also MinValue, a
                                ' MaxValue start never is, and a normal start fails with a
                                ' MinValue end and passes with a MaxValue end.
                                Case Integer.MinValue
                                    Select Case PeriodInfo(1)
                                        Case Integer.MinValue
                                            '選挙期間が有効な期間ではない選挙
                                            byZokusei = False
                                        Case Integer.MaxValue
                                            byZokusei = True
                                        Case Else
                                            byZokusei = True
                                    End Select
                                Case Integer.MaxValue
                                    '選挙期間が有効な期間ではない選挙
                                    byZokusei = False
                                Case Else
                                    Select Case PeriodInfo(1)
                                        Case Integer.MinValue
                                            '選挙期間が有効な期間ではない選挙
                                            byZokusei = False
                                        Case Integer.MaxValue
                                            byZokusei = True
                                        Case Else
                                            ' With two real bounds, the period is usable when it
                                            ' is not reversed. For example, 10 to 20 gives 10 >=
                                            ' 0, which is True, while 20 to 10 is False.
                                            byZokusei = (PeriodInfo(1) - PeriodInfo(0)) >= 0
                                            'FileNet4-77 バッチモードの場合は各執行日をもとに判定する
                                            Select Case FORM_ACCEPT_KIND
                                                ' byBefore means VoteDate is past the period end and
                                                ' mEndDate. For the listed accept kinds, it must
                                                ' also be past the election's ExecuteDay. For
                                                ' example, with end 20, mEndDate 22, ExecuteDay 25
                                                ' and VoteDate 23, byBefore is True only in the Else
                                                ' branch.
                                                Case FormBasisAcceptBase.AcceptKind.当日, FormBasisAcceptBase.AcceptKind.当日再発行, FormBasisAcceptBase.AcceptKind.当日返票, FormBasisAcceptBase.AcceptKind.当日入場券返戻, _
                                                     FormBasisAcceptBase.AcceptKind.不在, FormBasisAcceptBase.AcceptKind.不在交付, FormBasisAcceptBase.AcceptKind.不在受理, FormBasisAcceptBase.AcceptKind.不在返票
                                                    Dim executeDayInt As Integer = dateToInteger(CType(Me.ElectionInfo(i), ElectionData).ExecuteDay)
                                                    If byZokusei And (PeriodInfo(1) < VoteDate) And (mEndDate < VoteDate) And (executeDayInt < VoteDate) Then
                                                        byBefore = True
                                                    End If
                                                Case Else
                                                    If byZokusei And (PeriodInfo(1) < VoteDate) And (mEndDate < VoteDate) Then
                                                        byBefore = True
                                                    End If
                                            End Select

                                            '転出日チェック
                                            Select Case CType(Me.ElectionInfo(i), ElectionData).WorkKindCode
                                                Case ElectionWorkKind.国政
                                                    If Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.国外転出 And VoteDate > mMoveDate_Abroad And (VoteDate > Integer.MinValue And mMoveDate_Abroad > Integer.MinValue) Then
                                                        byAfter = True
                                                    End If
                                                Case ElectionWorkKind.県政
                                                    If ((Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.国外転出 And VoteDate > mMoveDate_Abroad And mMoveDate_Abroad > Integer.MinValue) Or _
                                                        (Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.県外転出 And VoteDate > mMoveDate_OutPref And mMoveDate_OutPref > Integer.MinValue)) And _
                                                    VoteDate > Integer.MinValue Then
                                                        byAfter = True
                                                    End If
                                                Case ElectionWorkKind.市政
                                                    If ((Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.国外転出 And VoteDate > mMoveDate_Abroad And mMoveDate_Abroad > Integer.MinValue) Or _
                                                        (Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.県外転出 And VoteDate > mMoveDate_OutPref And mMoveDate_OutPref > Integer.MinValue) Or _
                                                        (Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.県内転出 And VoteDate > mMoveDate_InPref And mMoveDate_InPref > Integer.MinValue)) And _
                                                    VoteDate > Integer.MinValue Then
                                                        byAfter = True
                                                    End If
                                            End Select
                                    End Select
                            End Select
                        End If

                        'メッセージ文字列設定
                        If byZokusei Then

                            ' FileNet4-11 住所異動が国外転出か？
                            If (Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.県外転出 Or Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.県内転出) And _
                                byBefore Then
                                ' byBefore refuses only 県外転出 or 県内転出 voters. 国外転出 voters are
                                ' refused only through byAfter.
                                strResultText = ENABLED_TEXT_受付不可
                            ElseIf (Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.国外転出 Or Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.県外転出 Or Me.mVoterPeriodKind(1) = FormBasisAcceptBase.PeriodKind.県内転出) And _
                                    byAfter Then
                                strResultText = ENABLED_TEXT_受付不可
                            Else
                                ' The period is usable and neither move rule applies, so the row
                                ' is outside its acceptance dates rather than refused outright.
                                strResultText = ENABLED_TEXT_受付日外
                            End If
                        Else
                            ' An unusable period, or a date that was not considered, always gives
                            ' 受付不可.
                            strResultText = ENABLED_TEXT_受付不可
                        End If

                    End If
            End Select

            'セルの文字列セット
            Me.DgvElectionList.Rows(i).Cells(1).Value = strResultText
            ' The selection colors are set equal to the normal colors so that highlighting a row
            ' does not hide its state color.
            Me.DgvElectionList.Rows(i).DefaultCellStyle.BackColor = vc
            Me.DgvElectionList.Rows(i).DefaultCellStyle.ForeColor = vcf
            Me.DgvElectionList.Rows(i).DefaultCellStyle.SelectionBackColor = vc
            Me.DgvElectionList.Rows(i).DefaultCellStyle.SelectionForeColor = vcf

            '選挙中の場合、選択状態としてマーク
            If Selected = False Then
                ' Selected latches on the first in-term row, so the return value reports whether
                ' any row is in term, not which one.
                If bEnabledPresentTerm Then
                    Selected = True
                End If
            End If

            '選挙人属性のステータスによって、選択可能不可を設定する
            Me.ElectionNowEnabled(i) = bEnabledPresentTerm
        Next

        Return Selected

    End Function

    ''' <summary>
    ''' Reads the date from the text box and always evaluates with bolUseDate True. A Nothing text
    ''' box, empty text or unparsable text all pass Date.MinValue.
    ''' </summary>
    Protected Overridable Function SetElectionEnabled(ByRef txtDate As ControlBasisTextboxDate, Optional ByRef intBirthday As Integer = Integer.MinValue) As Boolean
        Dim date1 As DateTime = DateTime.MaxValue

        If txtDate Is Nothing Then date1 = Date.MinValue
        If date1 <> Date.MinValue Then
            ' Runs the control's lost-focus action first so that Text reflects validated input
            ' before it is parsed.
            If txtDate.Focused Then
                'フォーカスがある場合はValidの実行を伴うActionLostFocusが必要
                txtDate.ActionLostFocus()
            End If
        End If

        Dim datString As String
        If date1 <> DateTime.MinValue Then
            ' Resets from the MaxValue start value, so a failed parse or empty text leaves
            ' MinValue rather than MaxValue.
            date1 = DateTime.MinValue
            datString = txtDate.Text.Trim
            If datString.Length > 0 Then
                If Not AppGlobal.Format.TryParseDate(datString, date1) Then
                    date1 = DateTime.MinValue
                End If
            End If
        End If

        Return SetElectionEnabled(date1, True, intBirthday)

    End Function

    ''' <summary>
    ''' Returns ReplaceRetuenText when AppGlobal.System exists and ReplaceRetuen is set. Otherwise
    ''' it returns ENABLED_TEXT_返票済.
    ''' </summary>
    Private Function setElectionEnabled_GetReturnText(ByRef bolEnabled As Boolean) As String

        If AppGlobal.System Is Nothing = False Then
            If AppGlobal.System.ReplaceRetuen Then
                Return AppGlobal.System.ReplaceRetuenText
            End If
        End If

        Return ENABLED_TEXT_返票済
    End Function

#End Region

    ''' <summary>
    ''' Chooses the dialog's date in order: today, then OnlyExecuteDay, then KeyExecuteDay. The last
    ''' non-default value wins.
    ''' </summary>
    Protected Sub ShowBallotDeliveryCount()
        Dim dtmDate As Date = NowDateTime.Date

        ' DateTime.Compare against Nothing compares with the default DateTime, so any later value
        ' returns 1, which the If treats as True. A default value returns 0 and is skipped.
        If DateTime.Compare(AppGlobal.Election.OnlyExecuteDay, Nothing) Then
            dtmDate = AppGlobal.Election.OnlyExecuteDay
        End If

        '#537
        If DateTime.Compare(KeyExecuteDay, Nothing) Then
            dtmDate = KeyExecuteDay
        End If
        '#537

        Dim Dialog As 投票用紙交付数
        ' The dialog receives the chosen date, today's date and the form's theme colors.
        Dialog = New 投票用紙交付数(dtmDate, NowDateTime.Date, ThemaColor, ThemaForeColor, ThemaFocusColor, _
                                ThemaSubBackColor, ThemaSubForeColor, ThemaSubFocusColor, TextFocusBackColor, TextFocusForeColor)
        Dialog.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        If Dialog.IsDisposed = False Then Dialog.Dispose()
        Dialog = Nothing
    End Sub

    '仮想関数として、コントロールを持たない画面でもエラーを起こさないようにしておく。
    Protected Overridable Function ShowDataAccept(ByRef datVoter As DataRow, ByRef datChanges As DataTable, ByRef datVoteInfo As DataTable, ByRef datTicket As DataTable) As Boolean
        ' The default accepts and does nothing, so screens without the data controls can still
        ' call it. Derived forms override it.
        Return True
    End Function

#Region " 印刷アクション部用 "

    '仮想関数から呼ばれ、それぞれのActionで印刷を容易にする
    Protected Sub SleepPrintAction()
        ' Performs a single pause of PRINT_SLEEP.
        SleepPrintAction(1)
    End Sub

    ''' <summary>
    ''' Pauses intLoopCount times PRINT_SLEEP milliseconds while pumping messages before and after
    ''' each sleep. Counts below 1 become 1, so a count of 0 still sleeps once, and a count of 3
    ''' gives three sleeps and four DoEvents calls.
    ''' </summary>
    Protected Sub SleepPrintAction(ByVal intLoopCount As Integer)
        Dim i As Integer

        If intLoopCount < 1 Then intLoopCount = 1
        Application.DoEvents()

        For i = 0 To intLoopCount - 1
            Threading.Thread.Sleep(PRINT_SLEEP)
            Application.DoEvents()
        Next
    End Sub

#End Region

#Region " 投票データ登録部用 "

    '選挙人入力処理用に用意した関数
    Private Function acceptCheckSelectElection() As Boolean
        ' Checks the ticked rows without collecting their indexes.
        Return Me.acceptCheckSelectElection(Nothing)
    End Function

    ''' <summary>
    ''' Returns True when every ticked row is in term and fills intSelectRows with their indexes. On
    ''' the first ticked row that is not in term, it shows a message, clears the list and returns
    ''' False, so the list is either complete or empty.
    ''' </summary>
    Private Function acceptCheckSelectElection(ByRef intSelectRows As ArrayList) As Boolean
        Dim i As Integer

        If intSelectRows Is Nothing = False Then
            intSelectRows.Clear()
        End If

        ' When the tick column is hidden no selection is needed, so the method returns True with
        ' an empty list.
        If Me.acceptNeedSelectElection = False Then Return True

        ' Pushes a pending checkbox edit into the cell value first; otherwise a box just clicked
        ' may not be seen as ticked.
        Me.DgvElectionList.CommitEdit(Nothing)

        For i = 0 To Me.DgvElectionList.Rows.Count - 1
            If DirectCast(Me.DgvElectionList.Rows(i).Cells(0).Value, Boolean) = True Then
                If DirectCast(Me.ElectionNowEnabled(i), Boolean) = False Then
                    AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF不可選挙選択, Me.BtnAccept.Text)
                    If intSelectRows Is Nothing = False Then intSelectRows.Clear()
                    Return False
                End If
                If intSelectRows Is Nothing = False Then intSelectRows.Add(i)
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Selection is required exactly when grid column 0 is visible.
    ''' </summary>
    Private Function acceptNeedSelectElection() As Boolean
        Return Me.DgvElectionList.Columns(0).Visible
    End Function

    ''' <summary>
    ''' The three lists run in parallel per election: intIDList(i) is an election ID, and
    ''' strFieldsList(i) and objValuesList(i) are matching ArrayLists of column names and values. An
    ''' empty ID list returns False. Any exception returns False, but rows already written in
    ''' earlier iterations stay written.
    ''' </summary>
    Private Function acceptUpdateDataLocalSave(ByRef intIDList As ArrayList, ByRef strFieldsList As ArrayList, ByRef objValuesList As ArrayList) As Boolean
        Dim i, j As Integer
        Dim colNames As ArrayList, objValues As ArrayList
        Dim k As Integer, l As Integer
        Dim f As Boolean = True

        '該当選挙レコードが無ければ即終了
        If intIDList.Count < 1 Then Return False

        Try
            For i = 0 To intIDList.Count - 1 '各選挙毎の繰り返し
                'ベースID取得
                j = DirectCast(intIDList.Item(i), Integer)
                ' l = MinValue marks "not found". The loop takes the first row whose 取消日時 is null
                ' and whose 選挙ID matches j.
                l = Integer.MinValue

                For k = 0 To Me.DataVoteInfo.Rows.Count - 1
                    If IsDBNull(Me.DataVoteInfo.Rows(k).Item("取消日時")) AndAlso _
                            CType(Me.DataVoteInfo.Rows(k).Item("選挙ID"), Integer) = j Then
                        l = k
                        Exit For
                    End If
                Next

                '無ければ登録行を追加する
                If l < 0 Then
                    ' A new row gets only the columns named in strFieldsList(i), so 選挙ID must be
                    ' among them for a later call to find it again.
                    Me.DataVoteInfo.Rows.Add(Me.DataVoteInfo.NewRow)
                    l = Me.DataVoteInfo.Rows.Count - 1
                End If

                'データ格納
                colNames = CType(strFieldsList.Item(i), ArrayList)
                objValues = CType(objValuesList.Item(i), ArrayList)
                Me.DataVoteInfo.Rows(l).BeginEdit()
                For k = 0 To colNames.Count - 1
                    Me.DataVoteInfo.Rows(l).Item(DirectCast(colNames(k), String)) = objValues.Item(k)
                Next
                Me.DataVoteInfo.Rows(l).EndEdit()
                ' AcceptChanges leaves the row Unchanged, so these values are not reported as
                ' pending changes of the table.
                Me.DataVoteInfo.Rows(l).AcceptChanges()
                getVoterVoteInfoSetNameColumns(Me.DataVoteInfo, False)
            Next i
        Catch ex As Exception
            f = False
        End Try

        Return f
    End Function


    ''' <summary>
    ''' 住所異動対象者の場合、事前工程画面に送付先住所が設定済みかチェック
    ''' </summary>
    Private Function actionPrintSendAddress_IsAddressUse(ByRef strZip As String, ByRef strAddress1 As String, ByRef strAddress2 As String) As Boolean
        ' Returns True when any of the zip code or the two address parts is longer than 3
        ' characters. For example, a zip of "123" is not enough but "1234" is. Nothing arguments
        ' are normalized to empty strings and written back through ByRef.
        Dim u As Boolean = False

        If strZip Is Nothing Then strZip = String.Empty
        If strAddress1 Is Nothing Then strAddress1 = String.Empty
        If strAddress2 Is Nothing Then strAddress2 = String.Empty

        u = strZip.Length > 3
        If u = False Then
            u = strAddress1.Length > 3
        End If
        If u = False Then
            u = strAddress2.Length > 3
        End If

        Return u
    End Function

#End Region

#Region " 検索部用 "

    ''' <summary>
    ''' Flag bits of intSearchKind are 2 for barcode, 4 for number, 8 for kana, 16 for family, 64
    ''' for the number field and 32 for attribute. For example, 12 runs the number then the kana
    ''' helper. Each helper appends to the same strSqlWhere and strSqlOrder and stops the chain on
    ''' failure.
    ''' </summary>
    Private Function actionSearch(ByVal intSearchKind As Integer) As Boolean
        Dim bolAccept As Boolean = False
        Dim strSqlWhere As String = String.Empty
        Dim strSqlOrder As String = String.Empty
        Dim intSearchElectionID As Integer = Integer.MinValue
        ' When AcceptAbsentDifferentAttr is off and SEARCH_選挙人属性1 is set, the attribute condition
        ' is added even without bit 32.
        Dim bolCheckAttr As Boolean = Not AppGlobal.System.AcceptAbsentDifferentAttr
        Dim isBarcodeSearch As Boolean

        If bolCheckAttr Then bolCheckAttr = Not String.IsNullOrEmpty(SEARCH_選挙人属性1)
        isBarcodeSearch = False

        ' A successful barcode search skips all other helpers. A failed one sets isBarcodeSearch
        ' False, so the other checks run and overwrite bolAccept.
        If (intSearchKind And 2) = 2 Then
            'バーコード検索とそれ以外は併用せず
            bolAccept = Me.actionSearch_CheckBarcodeSearch(strSqlWhere, strSqlOrder, intSearchElectionID)
            'バーコード検索の検索区分を考慮
            isBarcodeSearch = bolAccept
            If bolAccept And bolCheckAttr Then
                bolAccept = Me.actionSearch_CheckAttributeSearch(strSqlWhere, strSqlOrder)
            End If
        End If

        If Not (isBarcodeSearch) Then

            '条件チェック
            bolAccept = Me.actionSearch_CheckOtherInput(intSearchKind)

            '名簿番号検索
            If bolAccept And (intSearchKind And 4) = 4 Then
                bolAccept = Me.actionSearch_CheckNumberSearch(strSqlWhere, strSqlOrder)
            End If

            'カナ検索
            If bolAccept And (intSearchKind And 8) = 8 Then
                bolAccept = Me.actionSearch_CheckKanaSearch(strSqlWhere, strSqlOrder)
            End If

            '世帯検索
            If bolAccept And (intSearchKind And 16) = 16 Then
                bolAccept = Me.actionSearch_CheckFamilySearch(strSqlWhere, strSqlOrder)
            End If

            '会員No検索
            If bolAccept And (intSearchKind And 64) = 64 Then
                bolAccept = Me.actionSearch_CheckKaiinNoSearch(strSqlWhere, strSqlOrder)
            End If

            '属性検索
            If bolAccept And ((intSearchKind And 32) = 32 Or bolCheckAttr) Then
                bolAccept = Me.actionSearch_CheckAttributeSearch(strSqlWhere, strSqlOrder)
            End If

            ' While a voter is shown, a search for a different person asks before discarding, and
            ' a refusal returns False. A search for the same person only redisplays and refocuses,
            ' then returns False without a new query.
            If State = FormAcceptStateKind.DATA AndAlso GetSelectedSenkyokenKoSuu() > 0 Then
                If Not IsSameSenkyonin() Then
                    '単一選挙人が表示中の場合、別人という扱いで新たな検索指定が行われたとみなして警告メッセージ
                    If AppGlobal.Msg.Show(Me, MessageID.OTHERQUSバーコード検索による破棄確認, Me.BtnAccept.Text, True) = False Then
                        Return False
                    End If
                Else
                    '同一人指定でのバーコード検索の場合、表示を継続する
                    Me.FormatVoter()
                    SelectEdaban()
                    Me.TxtPollsCode.Select()
                    Return False
                End If
            End If

        End If

        ' All checks passed but no helper added a condition, so the search is refused.
        If bolAccept And strSqlWhere.Length < 1 Then
            '条件未指定
            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF条件未設定)
            bolAccept = False
        End If

        ' searchVoter receives flags that test intSearchKind for exact equality, so a combined
        ' value such as 2 plus 32 passes False for the barcode argument.
        If bolAccept = False Then Return bolAccept

        'FileNet4-77　20110407 Add Start
        'バーコード検索の検索区分を保持
        If searchVoter(strSqlWhere, strSqlOrder, True, True, intSearchKind <> 32, intSearchElectionID, intSearchKind = 16, intSearchKind = 2) Then
            'FileNet4-77　20110407 Add End
            'FileNet4-33, 38
            '画面が初期状態のときに選挙人データが見つかった場合選択行が見えるようにする
            Me.Refresh()
        Else
            '検索に該当する選挙人がいない場合はフォーカスを設定
            SetDefaultSearchFocus()
        End If

        ' True whenever the query ran, even if searchVoter found no voter.
        Return bolAccept
    End Function

    'FileNet4-33, 38
    '検索情報(TxtPollsCode)が設定された場合、選択行は最初にして欲しい
    Protected Overridable Sub SelectEdaban()
    End Sub
    ''' <summary>
    ''' Shows the number fields and then the personal data of DataVoter. The personal step runs only
    ''' if the number step succeeded.
    ''' </summary>
    Protected Sub FormatVoter()
        Dim u As Boolean = True
        Dim strPollsCode As String = Me.TxtPollsCode.Text
        Dim strExeDayID As String = Me.TxtExeDayID.Text

        u = Me.showDataNumbers(Me.DataVoter, strPollsCode, strExeDayID)
        If u Then u = Me.showDataPersonal(Me.DataVoter)
    End Sub

    ''' <summary>
    ''' Fails with a message when no attribute is configured. Two configured attributes produce an
    ''' IN list; one produces an equality.
    ''' </summary>
    Private Function actionSearch_CheckAttributeSearch(ByRef strSqlWhere As String, ByRef strSqlOrder As String) As Boolean

        If Me.SEARCH_選挙人属性1.Length < 1 Then
            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF検索不可画面属性)
            Return False
        End If

        ' Joins with conditions that earlier helpers in the chain already appended.
        If strSqlWhere.Length > 0 Then strSqlWhere &= " AND "
        If Me.SEARCH_選挙人属性1.Length > 0 And _
                Me.SEARCH_選挙人属性2.Length > 0 Then
            strSqlWhere &= "d.[選挙人属性]IN(" & _
                    Me.GetSqlStringValue(SEARCH_選挙人属性1) & "," & _
                    Me.GetSqlStringValue(SEARCH_選挙人属性2) & ")"
        Else
            strSqlWhere &= "d.[選挙人属性]=" & Me.GetSqlStringValue(SEARCH_選挙人属性1)
        End If

        ' Attribute "3" or "4" orders by kana name; any other value orders by register position.
        If SEARCH_選挙人属性1.Equals("3") Or SEARCH_選挙人属性1.Equals("4") Then
            strSqlOrder = Me.AddSqlOrderString(strSqlOrder, "d.[カナ氏名]ASC")
        Else
            strSqlOrder = Me.AddSqlOrderString(strSqlOrder, "d.[投票区コード]ASC,d.[簿冊番号]ASC,d.[頁番号]ASC,d.[行番号]ASC,d.[選挙人属性]ASC")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Fails with a message when the form has no barcode box. It tells CheckBarcodeSearch whether
    ''' this form's kind is 不在受理.
    ''' </summary>
    Private Function actionSearch_CheckBarcodeSearch(ByRef strSqlWhere As String, ByRef strSqlOrder As String, ByRef intElectionID As Integer) As Boolean


        If (Me.mTxtBarcode Is Nothing) Then

            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF検索不可画面バーコード)
            Return False

        End If

        Return CheckBarcodeSearch(Me.mTxtBarcode, _
                                    (FORM_ACCEPT_KIND = FormBasisAcceptBase.AcceptKind.不在受理), _
                                    strSqlWhere, strSqlOrder, intElectionID)

    End Function

    ''' <summary>
    ''' DataFamilyCode = Long.MinValue means no household is available, and the message depends on
    ''' whether a voter is displayed. Otherwise it filters on that household code and orders by
    ''' household and relation.
    ''' </summary>
    Private Function actionSearch_CheckFamilySearch(ByRef strSqlWhere As String, ByRef strSqlOrder As String) As Boolean
        If Me.DataFamilyCode = Long.MinValue Then
            If Me.State = FormAcceptStateKind.DATA Then
                AppGlobal.Msg.Show(Me, MessageID.SEARCHINF世帯検索不能)
            Else
                AppGlobal.Msg.Show(Me, MessageID.SEARCHINF世帯検索対象未表示)
            End If
            Return False
        End If

        If strSqlWhere.Length > 0 Then
            strSqlWhere &= " AND "
        End If
        strSqlWhere &= "d.[世帯コード]=" & Me.DataFamilyCode.ToString
        strSqlOrder = Me.AddSqlOrderString(strSqlOrder, "d.[世帯コード]ASC,d.[続柄コード]ASC,d.[生年月日]ASC,d.[カナ氏名]ASC")

        Return True
    End Function

    ''' <summary>
    ''' Delegates to the kana and birthday check using this form's text boxes.
    ''' </summary>
    Private Function actionSearch_CheckKanaSearch(ByRef strSqlWhere As String, ByRef strSqlOrder As String) As Boolean
        Return Me.CheckKanaSearch(Me, Me.TxtNameKana, Me.TxtBirthday, strSqlWhere, strSqlOrder)
    End Function

    ''' <summary>
    ''' Builds into the copy strBuff and assigns back to strSqlWhere only on success, so a failure
    ''' leaves the caller's WHERE unchanged. Tb and Ba are parallel lists of boxes and their item
    ''' kinds.
    ''' </summary>
    Private Function actionSearch_CheckNumberSearch(ByRef strSqlWhere As String, ByRef strSqlOrder As String) As Boolean
        Dim strBuff As String = strSqlWhere
        Dim intErrorIndex As Integer = -1
        Dim i As Integer
        Dim msg As MessageID = MessageID.PERSONINFメモ
        Dim Tb As ArrayList = Me.getNumberTextboxArray
        Dim Ba As ArrayList = Me.getNumberItemListArray
        Dim str As String

        For i = 0 To Tb.Count - 1
            str = CType(Tb.Item(i), TextBox).Text.Trim()
            If str.Length > 0 Then
                ' A value rejected by GetNumberSearchSql stops the loop and focuses that box.
                If Me.GetNumberSearchSql(DirectCast(Ba.Item(i), BarcodeItemKind), str, strBuff) = False Then
                    intErrorIndex = i
                    msg = MessageID.SEARCHINF名簿番号入力不正
                    Exit For
                End If
            ElseIf i < Tb.Count - 1 AndAlso _
                    CType(Tb.Item(i + 1), TextBox).Text.Trim().Length > 0 Then
                'この項目が未入力で次の項目で入力がある場合、入力抜けとみなす
                intErrorIndex = i
                ' An empty box followed by a filled one is a gap. For boxes "12", "" and "5", the
                ' second box is reported and focused. Only the immediate next box is looked at.
                msg = MessageID.SEARCHINF名簿番号入力抜け
                Exit For
            End If
        Next

        If intErrorIndex >= 0 Then
            'エラーあり
            AppGlobal.Msg.Show(Me, msg)
            CType(Tb.Item(intErrorIndex), TextBox).Select()
            Return False
        End If

        ' strBuff starts as the incoming WHERE text, which is empty when called from actionSearch.
        ' Here, empty therefore means no number was entered, so the method succeeds without adding
        ' an order.
        If strBuff.Length < 1 Then
            '何も無ければ名簿番号以外の入力という関係と判定
            Return True
        End If

        Tb.Clear()
        Ba.Clear()
        Tb = Nothing
        Ba = Nothing

        strSqlOrder = Me.AddSqlOrderString(strSqlOrder, "d.[投票区コード]ASC,d.[簿冊番号]ASC,d.[頁番号]ASC,d.[行番号]ASC")
        strSqlWhere = strBuff

        Return True
    End Function

    ''' <summary>
    ''' Rejects input in fields that the chosen search kind does not use, reporting only the first
    ''' offending field by its label text, or by a fixed name when the label is empty. Kind 16 skips
    ''' the check. For example, kind 8 with TxtPageNum filled shows the page label, focuses that box
    ''' and returns False.
    ''' </summary>
    Private Function actionSearch_CheckOtherInput(ByVal intSearchKind As Integer) As Boolean
        If intSearchKind = 16 Then Return True
        Dim strMsg As String = Nothing
        Dim txt As ControlBasisTextbox = Nothing
        If (intSearchKind And 4) <> 4 Then
            If Me.TxtPollsCode.Text.Length > 0 Then
                txt = Me.TxtPollsCode
                strMsg = Me.LblPollsCode.Text
                If strMsg.Length < 1 Then strMsg = "投票区コード"
            ElseIf Me.TxtBookNum.Text.Length > 0 Then
                txt = Me.TxtBookNum
                strMsg = Me.LblBookNum.Text
                If strMsg.Length < 1 Then strMsg = "簿冊番号"
            ElseIf Me.TxtPageNum.Text.Length > 0 Then
                txt = Me.TxtPageNum
                strMsg = Me.LblPageNum.Text
                If strMsg.Length < 1 Then strMsg = "頁番号"
            ElseIf Me.TxtLineNum.Text.Length > 0 Then
                txt = Me.TxtLineNum
                strMsg = Me.LblLineNum.Text
                If strMsg.Length < 1 Then strMsg = "行番号"
            ElseIf Me.TxtSexCode.Text.Length > 0 Then
                txt = Me.TxtSexCode
                strMsg = Me.LblSexCode.Text
                If strMsg.Length < 1 Then strMsg = "性別"
            ElseIf Me.TxtExeDayID.Text.Length > 0 Then
                txt = Me.TxtExeDayID
                strMsg = Me.LblExeDayID.Text
                If strMsg.Length < 1 Then strMsg = "執行日ID"
            End If
        End If
        ' Kana and birthday are checked only when bit 8 is off and no number field has already
        ' been reported.
        If (intSearchKind And 8) <> 8 AndAlso strMsg Is Nothing Then
            If Me.TxtNameKana.Text.Length > 0 Then
                txt = Me.TxtNameKana
                strMsg = Me.LblHNameKana.Text
                If strMsg.Length < 1 Then strMsg = "カナ"
            ElseIf Me.TxtBirthday.Text.Length > 0 Then
                txt = Me.TxtBirthday
                strMsg = Me.LblHBirthday.Text
                If strMsg.Length < 1 Then strMsg = "生年月日"
            End If
        End If

        If strMsg Is Nothing = False Then
            AppGlobal.Msg.Show(Me, MessageID.SEARCHINF入力不可項目入力済み, strMsg)
            txt.Select()
        End If

        Return strMsg Is Nothing
    End Function

    ''' <summary>
    ''' Empty text adds nothing and succeeds. Text that does not parse as a signed Long fails
    ''' without a message; for example, "   " has length 3 but trims to "", so parsing fails.
    ''' </summary>
    Private Function actionSearch_CheckKaiinNoSearch(ByRef strSqlWhere As String, ByRef strSqlOrder As String) As Boolean
        'チェックはないに等しい
        If Me.TxtPersonNumber.Text.Length < 1 Then Return True

        Dim strNumber As String = Me.TxtPersonNumber.Text.Trim()
        Dim lngNumber As Long
        If Not Long.TryParse(strNumber, Globalization.NumberStyles.AllowLeadingSign, Globalization.CultureInfo.InvariantCulture, lngNumber) Then
            Return False
        End If

        ' 生年月日 is added to the ORDER BY only when it is not already there.
        Dim w As Boolean = strSqlOrder.Contains("[生年月日]") = False

        If strSqlWhere.Length > 0 Then
            strSqlWhere &= " AND "
            If w Then strSqlOrder &= ","
        End If
        ' The trimmed text that passed the Long parse is inserted directly as the compared value.
        strSqlWhere &= "d.[生年月日]=" & strNumber
        If w Then strSqlOrder &= "d.[生年月日]ASC"

        Return True
    End Function

#End Region


End Class
