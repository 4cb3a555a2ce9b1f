' Cancels the accepted votes for the elections ticked in the election grid, and supplies the
' acceptability and voting-age checks used by the acceptance screen. Cancel first validates every
' ticked row against the not-yet-cancelled rows of DataVoteInfo and collects parallel lists of
' election indexes and 処理ID values. After the user confirms, it stamps 取消日時 through
' AcceptUpdateData. When state "2" is among the cancel-enabled states, it then issues a second
' AcceptUpdateData per election that writes state "1" with the vote fields cleared. The age checks
' compute the voter's age once and compare it with each election's VotingAge, optionally sorting
' indexes into under-age and of-age lists.
Option Strict On
Option Explicit On

Imports ValroVio.Calender
Imports ValroVio.Calender.UIControls

Partial Public Class FormBasisAccept : Inherits FormBasisAcceptBase

#Region "コントロール"

#End Region

#Region "クラス変数(受付関連-外部設定)"
#End Region

#Region "クラス変数/メソッド(受付関連処理)"
    '受付関連で使用する共通データ

    '特定状態遷移時のエラー判断のためのチェックをさせる宣言
    '取消
    Protected Overridable Function Cancel() As Boolean
        ' Cancellation is possible only while the form holds voter data, the tick column is shown
        ' and at least one vote row exists. These early returns happen before the form is
        ' disabled, so they need no restore.
        If Me.State <> FormAcceptStateKind.DATA Then Return False
        If Not Me.DgvElectionList.Columns(0).Visible Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF取消不可画面)
            Return False
        End If
        If Me.DataVoteInfo.Rows.Count < 1 Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF取消投票未実行)
            Return False
        End If

        ' The form stays disabled with a wait cursor until the end of the method; every path past
        ' this point restores it.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        Dim bolProc As Boolean = True

        ' Commits a pending cell edit so that a tick just clicked is already in Cells(0).Value
        ' when the loop reads it.
        Me.DgvElectionList.CommitEdit(Nothing)

        Dim SelectIndexList As New ArrayList
        Dim SelectProcList As New ArrayList
        ' The same idx addresses both the grid row and ElectionInfo, so the grid rows must stay in
        ' the same order as ElectionInfo.
        For idx As Integer = 0 To Me.DgvElectionList.Rows.Count - 1
            'チェックありの時
            If DirectCast(Me.DgvElectionList.Rows(idx).Cells(0).Value, Boolean) Then
                Dim id As Integer = DirectCast(Me.ElectionInfo(idx), ElectionData).ID
                ' Matches only rows not yet cancelled, so an election that was already cancelled
                ' finds no row and is rejected.
                Dim strSql As String = "[選挙ID]=" & id.ToString _
                                    & " AND [取消日時] IS NULL"
                Try
                    Dim VoteInfo() As DataRow = Me.DataVoteInfo.Select(strSql)
                    If VoteInfo.Length < 1 Then
                        AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF不可選挙選択取消)
                        bolProc = False
                    End If
                    ' An entry that is Nothing or empty imposes no rule. For example, with
                    ' {"1","2"} and a vote state of "3", blnValid is True and blnFlag stays False,
                    ' so the election is refused. With {"",""} every state passes.
                    If bolProc And Not Me.CANCEL_ENABLED_投票状態 Is Nothing Then
                        Dim VoteState As String = Me.GetString(VoteInfo(0)("投票状態"))
                        Dim blnValid As Boolean = False
                        Dim blnFlag As Boolean = False
                        For i As Integer = 0 To Me.CANCEL_ENABLED_投票状態.Length - 1
                            If Not String.IsNullOrEmpty(Me.CANCEL_ENABLED_投票状態(i)) Then
                                blnValid = True
                                If Me.CANCEL_ENABLED_投票状態(i).Equals(VoteState) Then
                                    blnFlag = True
                                    Exit For
                                End If
                            End If
                        Next
                        If blnValid And Not blnFlag Then
                            AppGlobal.Msg.Show(Me, Me.CANCEL_ENABLED_投票状態_MESSAGE)
                            bolProc = False
                        End If
                    End If
                    ' Only the first matching row is used. SelectProcList stays parallel to
                    ' SelectIndexList, so position i of both lists refers to the same election.
                    If bolProc Then
                        SelectIndexList.Add(idx)
                        SelectProcList.Add(Me.GetInteger(VoteInfo(0)("処理ID")))
                    End If
                    VoteInfo = Nothing
                Catch ex As Exception
                    Me.ShowErrorBox(AppGlobal.User, "投票情報の確認中にエラーが発生しました。", ex, strSql)
                End Try
            End If

            ' The first refused election ends the scan, so only one message is shown and nothing
            ' is updated.
            If Not bolProc Then Exit For
        Next

        If bolProc And SelectIndexList.Count < 1 Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF選挙未選択)
            bolProc = False
        End If

        If bolProc Then
            ' From here bolProc carries the Boolean answer to the confirmation question.
            bolProc = AppGlobal.Msg.Show(Me, MessageID.ACCEPTQUS取消実施)
        End If

        If bolProc Then
            Dim lstParams As New ArrayList
            ' The cancel time is the server-side "now" SQL expression rather than client time. One
            ' call stamps every selected election.
            lstParams.Add(New String() {"取消日時", AppGlobal.DB.GetServerNowSql})
            Dim lstParamKETAS As New ArrayList
            bolProc = Me.AcceptUpdateData(SelectIndexList, lstParams, lstParamKETAS)

            ' Second phase, run only after the cancel stamp succeeded and only when "2" appears in
            ' the cancel-enabled states.
            If bolProc And Not Me.CANCEL_ENABLED_投票状態 Is Nothing Then
                'チェックOF状態では、投票状態「２：」によって投票情報の取消をするため
                Dim idx_2 As Integer = Integer.MinValue
                For i As Integer = 0 To Me.CANCEL_ENABLED_投票状態.Length - 1
                    If "2".Equals(Me.CANCEL_ENABLED_投票状態(i)) Then
                        idx_2 = i
                        Exit For
                    End If
                Next

                If idx_2 <> Integer.MinValue Then
                    Dim arrIndex As New ArrayList
                    For i As Integer = 0 To SelectIndexList.Count - 1
                        Dim idx As Integer = DirectCast(SelectIndexList.Item(i), Integer)
                        Dim id As Integer = DirectCast(Me.ElectionInfo(idx), ElectionData).ID
                        ' Finds the row for this election in state "2" with the same 処理ID recorded
                        ' during validation.
                        Dim strSql As String = "[選挙ID]=" & id.ToString _
                                & " AND [投票状態]='" & Me.CANCEL_ENABLED_投票状態(idx_2) & "'" _
                                & " AND [処理ID]=" & DirectCast(SelectProcList(i), Integer).ToString

                        ' The lists are reused for each election and cleared first, so each
                        ' AcceptUpdateData call carries only one election's values.
                        arrIndex.Clear()
                        lstParams.Clear()
                        lstParamKETAS.Clear()

                        Try
                            Dim VoteInfo() As DataRow = Me.DataVoteInfo.Select(strSql)
                            If VoteInfo.Length > 0 Then
                                arrIndex.Add(idx)

                                ' Carries the acceptance, absence request/delivery and
                                ' stay-address fields over from the found row, sets 投票状態 to "1",
                                ' and sets the vote, result, place and processing fields below to
                                ' NULL.
                                lstParams.Add(New String() {"受付区分", GetSqlStringValue(Me.GetString(VoteInfo(0)("受付区分")))})
                                lstParams.Add(New String() {"投票状態", GetSqlStringValue("1")})
                                lstParams.Add(New String() {"投票事由", GetSqlStringValue(Me.GetString(VoteInfo(0)("投票事由")))}) '事後で変わるやつ
                                lstParams.Add(New String() {"投票方法", GetSqlStringValue(Me.GetString(VoteInfo(0)("投票方法")))}) '事後で変わるやつ
                                lstParams.Add(New String() {"代理事由", GetSqlStringValue(Me.GetString(VoteInfo(0)("代理事由")))}) '事後で変わるやつ
                                lstParams.Add(New String() {"代理補助者氏名１", GetSqlStringValue(Me.GetString(VoteInfo(0)("代理補助者氏名１")))}) '事後で変わるやつ
                                lstParams.Add(New String() {"代理補助者氏名２", GetSqlStringValue(Me.GetString(VoteInfo(0)("代理補助者氏名２")))}) '事後で変わるやつ

                                lstParams.Add(New String() {"不在請求日", GetSqlStringValue(Me.GetString(VoteInfo(0)("不在請求日")))})
                                lstParams.Add(New String() {"不在請求方法", GetSqlStringValue(Me.GetString(VoteInfo(0)("不在請求方法")))})
                                lstParams.Add(New String() {"不在請求者区分", GetSqlStringValue(Me.GetString(VoteInfo(0)("不在請求者区分")))})

                                lstParams.Add(New String() {"不在交付日", GetSqlStringValue(Me.GetString(VoteInfo(0)("不在交付日")))})
                                lstParams.Add(New String() {"不在交付方法", GetSqlStringValue(Me.GetString(VoteInfo(0)("不在交付方法")))})
                                lstParams.Add(New String() {"不在交付場所", GetSqlStringValue(Me.GetString(VoteInfo(0)("不在交付場所")))})
                                lstParams.Add(New String() {"不在交付処理日時", GetSqlTimeValue(Me.GetDate(VoteInfo(0)("不在交付処理日時")))})
                                lstParams.Add(New String() {"不在交付処理端末", GetSqlStringValue(Me.GetString(VoteInfo(0)("不在交付処理端末")))})

                                lstParams.Add(New String() {"不在施設番号", GetSqlStringValue(Me.GetString(VoteInfo(0)("不在施設番号")))})
                                lstParams.Add(New String() {"滞在地転送先郵便番号", GetSqlStringValue(Me.GetString(VoteInfo(0)("滞在地転送先郵便番号")))})
                                lstParams.Add(New String() {"滞在地転送先住所１", GetSqlStringValue(Me.GetString(VoteInfo(0)("滞在地転送先住所１")))})
                                lstParams.Add(New String() {"滞在地転送先住所２", GetSqlStringValue(Me.GetString(VoteInfo(0)("滞在地転送先住所２")))})

                                lstParams.Add(New String() {"投票日", "NULL"})
                                lstParams.Add(New String() {"投票結果", "NULL"})
                                lstParams.Add(New String() {"投票場所", "NULL"})

                                lstParams.Add(New String() {"投票処理日時", "NULL"})
                                lstParams.Add(New String() {"投票処理端末", "NULL"})

                                lstParams.Add(New String() {"名簿対照処理日時", "NULL"})
                                lstParams.Add(New String() {"名簿対照処理端末", "NULL"})
                            End If
                        Catch ex As Exception
                            Me.ShowErrorBox(AppGlobal.User, "投票情報の確認中にエラーが発生しました。", ex, strSql)
                        End Try

                        ' Elections with no matching state "2" row get no second update. The first
                        ' failed update stops the loop and leaves bolProc False, so no completion
                        ' message or journal entry follows.
                        If arrIndex.Count > 0 Then
                            bolProc = Me.AcceptUpdateData(arrIndex, lstParams, lstParamKETAS)
                            If Not bolProc Then Exit For
                        End If
                    Next
                    arrIndex.Clear()
                    arrIndex = Nothing
                End If
            End If
            lstParams.Clear()
            lstParamKETAS.Clear()
            lstParams = Nothing
            lstParamKETAS = Nothing
        End If
        SelectIndexList.Clear()
        SelectProcList.Clear()
        SelectIndexList = Nothing
        SelectProcList = Nothing

        If bolProc Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF取消完了)
        End If
        ' A journal entry is written only on success and only when a journal form is attached.
        If bolProc And Not Me.mFormJournal Is Nothing Then
            Me.mFormJournal.AddItem(Me.KeyPersonNumber, Me.KeyListKindCode, Me.KeyExecuteDay _
                                    , NowDateTime, Me.LblNameKanji.Text, "取消")
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True
        Return bolProc
    End Function

    '投票可否のチェックを行う
    Protected Function CheckAccept(ByRef intIndexList As ArrayList) As Boolean
        ' Returns False at the first listed election whose ElectionNowEnabled entry is False,
        ' after showing a message that names the accept button's caption. Indexes outside
        ' ElectionInfo are skipped, and an empty list returns True.
        Dim bolFlag As Boolean = True

        For i As Integer = 0 To intIndexList.Count - 1
            Dim idx As Integer = DirectCast(intIndexList(i), Integer)
            If (idx >= 0 And idx < Me.ElectionInfo.Count) Then
                '投票しようとしているデータのなかになにもしないと決定した選挙がもう無いかする
                If Not DirectCast(ElectionNowEnabled(idx), Boolean) Then
                    AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF不可選挙選択, Me.BtnAccept.Text)
                    bolFlag = False
                    Exit For
                End If
                If Not bolFlag Then
                    Exit For
                End If
            End If
        Next
        Return bolFlag
    End Function

    '投票年齢のチェックを行う
    Protected Overloads Function CheckVoteAcceptAge(ByRef intIndexList As ArrayList, ByRef datAcceptDay As Date, ByRef bolError As Boolean) As Boolean
        ' Passing Integer.MinValue makes the full overload read the birth date from DataVoter.
        ' With no output lists, it stops at the first election the voter is too young for.
        Return Me.CheckVoteAcceptAge(intIndexList, datAcceptDay, Integer.MinValue, Nothing, Nothing, bolError)
    End Function

    Protected Overloads Function CheckVoteAcceptAge(ByRef intIndexList As ArrayList, ByRef datAcceptDay As Date, ByRef datBirthDay As Integer, ByRef intIndexLessList As ArrayList, ByRef intIndexOverList As ArrayList, ByRef bolError As Boolean) As Boolean
        ' Resets the outputs so that results from a previous call never leak into this one.
        bolError = False
        If Not intIndexLessList Is Nothing Then intIndexLessList.Clear()
        If Not intIndexOverList Is Nothing Then intIndexOverList.Clear()

        '選挙人の年齢を出す
        Dim age As Integer = Integer.MinValue
        Try
            If datBirthDay = Integer.MinValue Then
                ' Age is computed against the day after datAcceptDay, not against datAcceptDay
                ' itself.
                age = Me.GetAge(Me.GetInteger(Me.DataVoter("生年月日")), datAcceptDay.AddDays(1))
            Else
                age = Me.GetAge(datBirthDay, datAcceptDay.AddDays(1))
            End If
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "年齢の取得中にエラーが発生しました。", ex)
            age = Integer.MinValue
        End Try
        ' Integer.MinValue is the error marker, whether it comes from the exception above or is
        ' returned by GetAge. The caller can tell this case apart from under-age through bolError.
        If age = Integer.MinValue Then
            bolError = True
            Return False
        End If

        Dim ord As Integer
        ' A Nothing index list means every election in ElectionInfo is checked, in order.
        If intIndexList IsNot Nothing Then
            ord = intIndexList.Count
        Else
            ord = Me.ElectionInfo.Count
        End If

        Dim bolFlag As Boolean = True
        For i As Integer = 0 To ord - 1
            Dim idx As Integer = i
            If intIndexList IsNot Nothing Then
                idx = DirectCast(intIndexList(i), Integer)
            End If
            If (idx >= 0 And idx < Me.ElectionInfo.Count) Then
                ' Despite its name, bolAgeOver means the election's VotingAge exceeds the voter's
                ' age. With VotingAge 18, an age of 17 gives True, so the index goes to
                ' intIndexLessList and the result is False. An age of 18 gives False, so the index
                ' goes to intIndexOverList.
                Dim bolAgeOver As Boolean = (DirectCast(Me.ElectionInfo(idx), ElectionData).VotingAge > age)
                If bolAgeOver Then
                    bolFlag = False
                    ' The loop exits early only when neither output list was supplied. If either
                    ' list is given, every index is classified.
                    If intIndexLessList Is Nothing And intIndexOverList Is Nothing Then
                        Exit For
                    End If
                End If

                If bolAgeOver Then
                    If intIndexLessList IsNot Nothing Then
                        intIndexLessList.Add(idx)
                    End If
                Else
                    If intIndexOverList IsNot Nothing Then
                        intIndexOverList.Add(idx)
                    End If
                End If
            End If
        Next
        Return bolFlag
    End Function

#End Region

#Region "メソッド/フォーム初期化"

    ''' <summary>
    ''' The parameterless form simply forwards to the overload with True.
    ''' </summary>
    Protected Overridable Sub ClearControls()
        Me.ClearControls(True)
    End Sub
#End Region

End Class
