' Handles the acceptance steps of the voter acceptance form: it keeps a running clock, records an
' acceptance or rejection for the elections chosen on screen, gathers deputy, rejection and
' witness input through dialogs, and prints address labels and the oath form. Accept turns
' selected grid rows into indexes into ElectionInfo, then hands them to an overridable overload.
' That overload is expected to call AcceptUpdateData, which writes one voting-information row per
' election inside snapshot transactions and, only after commit, updates local voter data.
' ElectionInfo indexes are assumed to line up with DgvElectionList rows and ElectionNowEnabled.
' Results are left in shared fields such as AcceptElectionID, mSavedLocalVoterInfo and Def立会人氏名.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Threading

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

    '受付に必要な変数

    '有権者群のキー

    '受付可能な選挙のID一覧

    '立会人氏名。

    '受付申請書キャンセル情報

    '現在選択されている有権者が属している世帯の、有権者データのデータテーブル

    '現在選択されている有権者が属している世帯の、選挙情報のリスト。

    '現在選択されている有権者が属している世帯の、選択可能かどうかを示すリスト。
    'ElectionInfoと添え字は一致する

    '.NETコントロール

    'この画面の履歴情報を履歴破棄まで保持する


    'ローカルの有権者情報への更新を行ったかどうかを保持する

    Private Sub TimNow_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimNow.Tick
        ' The displayed clock is not read from the system directly. Each tick adds the real time
        ' elapsed since the previous tick to NowDateTime, so any offset set elsewhere is kept. For
        ' example, if NowDateTime was set one day ahead and 1.2 seconds pass between ticks, it
        ' stays one day ahead and moves on by 1.2 seconds.
        Dim datTempTime As Date = Now
        NowDateTime = NowDateTime.Add(datTempTime.Subtract(SaveSystemTime))
        SaveSystemTime = datTempTime
        If Not Format Is Nothing Then
            LblNow.Text = Format.ToJP(NowDateTime, FORMAT_TILE_NOW)
        End If
    End Sub

    '受付申請書をプリントする。
    '宣誓書と選挙情報は既に更新済みである前提で動作する。
    Protected Overridable Function Accept(ByRef bolAccept As Boolean, ByRef bolPrintLabel As Boolean) As Boolean

        'フラグ
        Dim bolSuccess As Boolean = True

        ' Holds row indexes (not election IDs) of the elections picked on screen; it is filled
        ' only when a selection check is needed.
        Dim listIndex As ArrayList
        listIndex = New ArrayList

        '選挙が選択されているか確認する
        Dim bolNeedCheckElection As Boolean = acceptNeedSelectElection()

        '選挙が選択されている場合、選択されている選挙のインデックスを取得する
        If bolNeedCheckElection Then
            bolSuccess = acceptCheckSelectElection(listIndex)
        End If

        ' VB And evaluates every operand, so Count is read even when the earlier flags are False;
        ' the list is never Nothing here, so this is harmless. An empty selection when one was
        ' required stops the flow before any database work.
        If bolNeedCheckElection And bolSuccess And listIndex.Count < 1 Then
            Msg.Show(Me, MessageID.ACCEPTINF選挙未選択)
            bolSuccess = False
        End If

        'データベース更新処理を実行する
        If bolSuccess Then
            ' Dispatches to the overridable three-argument overload, which performs the database
            ' update; its ByRef flags can be changed by the override.
            bolSuccess = Accept(bolAccept, listIndex, bolPrintLabel)
        End If

        '処理が終了したら、インデックスとIDの対応リストを作成する
        If bolSuccess Then
            ' AcceptElectionID is rebuilt only on success, so after a failure it keeps the IDs of
            ' the previous accept. Indexes outside ElectionInfo are silently skipped; for example,
            ' index 5 with three elections adds nothing.
            AcceptElectionID.Clear()
            Dim intLoop As Integer
            Dim intIndex As Integer
            For intLoop = 0 To listIndex.Count - 1
                intIndex = CInt(listIndex(intLoop))
                If intIndex >= 0 And intIndex < ElectionInfo.Count Then
                    AcceptElectionID.Add(CType(ElectionInfo(intIndex), ElectionData).ID)
                End If
            Next
        End If

        listIndex.Clear()
        listIndex = Nothing

        '登録と拒否の分岐を行う
        If bolSuccess And Not mFormJournal Is Nothing Then
            Dim strText As String
            If bolAccept Then
                strText = TextF05
            Else
                strText = TextCtrlF05
            End If
            ' In VB "\n" is the literal two characters backslash and n, not a newline, so this
            ' strips that marker from the function-key caption. If nothing is left, the accept
            ' button text or the rejected-state text is used instead.
            strText = strText.Replace("\n", String.Empty)
            If strText.Length < 1 Then
                If bolAccept Then
                    strText = BtnAccept.Text
                Else
                    strText = ENABLED_TEXT_拒否済
                End If
            End If
            ' A journal line is added only when a journal form exists and the whole accept
            ' succeeded; it is keyed by the three voter keys and the form's running clock.
            mFormJournal.AddItem(KeyPersonNumber, KeyListKindCode, KeyExecuteDay, NowDateTime, LblNameKanji.Text, strText)
        End If
        Return bolSuccess

    End Function

    ''' <summary>
    ''' With no Return statement this base version always yields False. Accept therefore fails
    ''' unless a derived form overrides it.
    ''' </summary>
    Protected Overridable Function Accept(ByRef bolAccept As Boolean, _
                               ByRef intIndexList As ArrayList, ByRef bolPrintLabel As Boolean) As Boolean
        '実行しない。
    End Function


    '代理補助者登録
    Protected Function AcceptGetDeputy(ByRef frmOwner As FormBasisAccept, _
                                       ByRef strCodeWay As String, _
                                       ByRef bolShowConfirm As Boolean) As Boolean
        ' Deputy registration applies only to voting-way code "3"; any other code returns False
        ' without touching the stored deputy data.
        If Not strCodeWay.Equals("3") Then
            Return False
        End If
        Dim frmDeputy As AcceptAddDeputy
        Dim intLoop As Integer
        If bolShowConfirm Then
            If Not Msg.Show(Me, MessageID.ACCEPTQUS代理補助者登録) Then
                Return False
            End If
        End If
        ' The deputy code and names are cleared before the dialog opens, so whatever the dialog
        ' leaves in them is fresh. The method returns True once the dialog closes, even if nothing
        ' was entered.
        DeputyCode = Nothing
        '保持している氏名をクリアしておく
        For intLoop = 0 To DeputyName.Length - 1
            DeputyName(intLoop) = Nothing
        Next intLoop
        frmDeputy = New AcceptAddDeputy(DataVoteInfo, frmOwner)
        frmDeputy.ShowDialog(Me)
        frmDeputy.Dispose()
        Return True
    End Function

    '拒否理由。
    Protected Function AcceptGetRejection(ByRef frmOwner As FormBasisAccept) As String
        Dim strTemp As String
        Dim frmRejection As AcceptRejection
        ' The rejection reason is not returned by the dialog itself; after it closes, whatever
        ' RejectCode holds is returned, so the dialog is expected to set that field.
        frmRejection = New AcceptRejection(frmOwner)
        frmRejection.ShowDialog(frmOwner)
        If Not frmRejection.IsDisposed Then
            frmRejection.Dispose()
        End If
        frmRejection = Nothing
        strTemp = RejectCode
        Return strTemp

    End Function

    '立会人
    Protected Function AcceptGetWitness(ByRef frmOwner As FormBasisAccept) As String()
        ' Result contract: two names if a witness is known, a two-element array of Nothing when no
        ' witness is needed or none is entered, and Nothing only when the entry dialog was opened
        ' and still produced no names. Names already held for this voter take priority over the
        ' defaults from the main screen.
        Dim strResult(-1) As String
        Dim frmWitness As AcceptAddWitness

        If Not WitnessName Is Nothing Then
            If Not WitnessName(0) Is Nothing Or Not WitnessName(1) Is Nothing Then
                ReDim strResult(1)
                strResult(0) = WitnessName(0)
                strResult(1) = WitnessName(1)
                Return strResult
            End If
        End If

        'メイン画面から既定の立会人を取得している場合、それをまず利用する
        If Not Def立会人氏名 Is Nothing Then
            If Not Def立会人氏名(0) Is Nothing Or Not Def立会人氏名(1) Is Nothing Then
                ReDim strResult(1)
                strResult(0) = Def立会人氏名(0)
                strResult(1) = Def立会人氏名(1)
                Return strResult
            End If
        End If


        '立会人を取得する場合、無条件で入力画面は出さない。
        If AppGlobal.System.AcceptNeedWitness Then
            '立会人が設定されていない場合、入力するかどうかを問い合わせる
            If Not Msg.Show(Me, MessageID.ACCEPTQUS立会人未設定受付) Then
                ' Reached only when witnesses are required and the confirmation returns False. The
                ' dialog stores its input in WitnessName, which is re-read here rather than taken
                ' from the form.
                frmWitness = New AcceptAddWitness(DataVoteInfo, frmOwner)
                frmWitness.ShowDialog(Me)
                frmWitness.Dispose()
                If Not WitnessName Is Nothing Then
                    If Not WitnessName(0) Is Nothing Or Not WitnessName(1) Is Nothing Then
                        ReDim strResult(1)
                        strResult(0) = WitnessName(0)
                        strResult(1) = WitnessName(1)
                        Return strResult
                    End If
                End If
                Return Nothing
            End If
        End If

        ReDim strResult(1)
        strResult(0) = Nothing
        strResult(1) = Nothing
        Return strResult
    End Function

    ''' <summary>
    ''' Nothing in the names array means there is nothing to save. Otherwise And binds tighter than
    ''' Or, so the defaults are overwritten when bolSaveAlways is True or both default names are
    ''' still Nothing. For example, with defaults ("A", Nothing) and bolSaveAlways False, nothing
    ''' changes.
    ''' </summary>
    Protected Sub AcceptSaveDefaultWitness(ByRef strSavedNames() As String, ByRef datSavedAcceptDay As Date, ByRef bolSaveAlways As Boolean)
        If strSavedNames Is Nothing Then Exit Sub
        If Not (bolSaveAlways Or Def立会人氏名(0) Is Nothing And Def立会人氏名(1) Is Nothing) Then
            Exit Sub
        End If
        Def立会人氏名(0) = strSavedNames(0)
        Def立会人氏名(1) = strSavedNames(1)
        Def立会人氏名取得受付日 = datSavedAcceptDay
    End Sub

    '受付時にデータ更新が必要な項目をデータベースに反映する。
    Protected Function AcceptUpdateData(ByRef intIndexList As ArrayList, ByRef strEditList As ArrayList, _
                                        ByRef strWhereList As ArrayList) As Boolean

        'すでに入力を受け付けない状態なら本処理を実行せず、終了する
        Dim bolNowEnabled As Boolean = Me.Enabled

        ' The form is disabled only if it was enabled on entry, and it is re-enabled at the end
        ' under the same condition. A caller that had already disabled the form keeps it disabled.
        If bolNowEnabled Then
            '主に強制モードでのF11ショートカット対策
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        End If

        'データベースの更新を行ったかどうかを示すフラグ
        Dim bolUpdate As Boolean = True

        'データベース関連変数
        Dim dtrTransaction() As DbTransaction = Nothing
        Dim dcmTransaction() As DbCommand = Nothing
        Dim strSql As String = String.Empty

        Dim intNow As Integer


        '更新成功が確定した場合、
        Dim intUpdatedIDList As ArrayList

        '挙手方法と宣誓書のチェック時刻
        Dim listCheckDay As ArrayList
        '実行者
        Dim listUser As ArrayList


        'データベース更新対象のIDを保持する
        intUpdatedIDList = New ArrayList
        ' Parallel lists: entry i of listCheckDay and listUser belongs to election ID i of
        ' intUpdatedIDList. They are handed to the local save only after a successful commit.
        listCheckDay = New ArrayList
        listUser = New ArrayList
        '更新が成功した場合でもローカルの有権者情報への更新を行ってない状態に設定
        mSavedLocalVoterInfo = False

        'データベース処理
        Dim coutRetry As Integer = 0

        Dim bolUpdateElection As Boolean = False
        Dim intLoop, intElectionID As Integer
        Dim rowsDataAcceptance() As DataRow

        Dim listAcceptCheckDay As ArrayList
        Dim listAcceptUserCode As ArrayList

        Dim intMaxReceptId As Integer
        Dim rowsMaxReceptId() As DataRow
        Dim dirWhereList() As String


        ' The loop body normally runs once (Exit Do at the end). Only the two retryable OleDb
        ' errors jump back with Continue Do after a full rollback and cleanup, so the per-attempt
        ' lists are cleared at the top of each pass.
        Do
            strSql = String.Empty
            intUpdatedIDList.Clear()
            listCheckDay.Clear()
            listUser.Clear()
            Try

                DB.OpenConnection()

                'トランザクションを取得する
                '有権者情報と世帯情報、投票状態の３つの整合性を保つためには全てのテーブルが変更されていないことを保証しなければ
                'ならない。
                '（そうでなければ、有権者や世帯を複数の端末で異なる内容に更新した場合、辻褄が合わないデータができてしまう）
                dtrTransaction = DB.GetDataTransaction(IsolationLevel.Snapshot)

                'コマンドを生成。
                dcmTransaction = DB.GetDataCommand()

                'すべてのDBコマンドにトランザクションの設定
                For intNow = 0 To dtrTransaction.Length - 1
                    ' DB may hand out several transaction/command pairs; each command is bound to
                    ' the transaction with the same index, and every statement below is run on
                    ' every pair.
                    dcmTransaction(intNow).Transaction = dtrTransaction(intNow)
                Next intNow

                'データベースを更新する
                For intNow = 0 To intIndexList.Count - 1
                    ' intIndexList holds ElectionInfo indexes; the variable is reused to hold the
                    ' election ID once the index is found to be in range.
                    intElectionID = CInt(intIndexList(intNow))
                    If intElectionID >= 0 And intElectionID < ElectionInfo.Count Then

                        intElectionID = CType(ElectionInfo(intElectionID), ElectionData).ID
                        rowsDataAcceptance = Nothing
                        bolUpdateElection = False

                        If DataVoteInfo.Rows.Count > 0 Then
                            ' A non-cancelled row for this election means the existing record is
                            ' updated; with no such row a new record is inserted.
                            rowsDataAcceptance = DataVoteInfo.Select("[選挙ID]=" & intElectionID.ToString & " AND [取消日時] IS NULL")
                            bolUpdateElection = rowsDataAcceptance.Length > 0
                        End If

                        listAcceptCheckDay = Nothing
                        listAcceptUserCode = Nothing

                        strSql = String.Empty

                        If bolUpdateElection Then
                            ' The 処理ID condition is added to the caller's where list only for
                            ' building this statement, then removed, so the list is unchanged for
                            ' the next election and for the caller. The row's UpdateTime and
                            ' UpdateUser are also passed to the SQL builder.
                            dirWhereList = New String() {"[投票情報].[処理ID]", CStr(GetInteger(rowsDataAcceptance(0)("処理ID")))}
                            strWhereList.Add(dirWhereList)
                            strSql = Me.getSqlUpdateVoteInfoText(strEditList, strWhereList, intElectionID, rowsDataAcceptance(0)("UpdateTime"), rowsDataAcceptance(0)("UpdateUser"), listAcceptCheckDay, listAcceptUserCode)
                            strWhereList.Remove(dirWhereList)

                        Else
                            ' The new 処理ID is one past the highest for this election, cancelled
                            ' rows included, or 0 when none exist. For example, existing IDs 0 and
                            ' 2 give 3; no rows give 0.
                            intMaxReceptId = Integer.MinValue
                            rowsMaxReceptId = DataVoteInfo.Select("[選挙ID]=" & intElectionID.ToString, "[処理ID] DESC")
                            If rowsMaxReceptId.Length > 0 Then
                                intMaxReceptId = GetInteger(rowsMaxReceptId(0)("処理ID"))
                            End If

                            If intMaxReceptId = Integer.MinValue Then
                                intMaxReceptId = 0
                            Else
                                intMaxReceptId = intMaxReceptId + 1
                            End If

                            strSql = getSqlInsertVoteInfoText(strEditList, intElectionID, _
                                                              intMaxReceptId, _
                                                              listAcceptCheckDay, _
                                                              listAcceptUserCode)

                            rowsMaxReceptId = Nothing

                        End If

                        '宣誓書受領の更新をDBCommandに設定する
                        'データベースへの書式は委譲して任せる
                        'データベースを更新する
                        For intLoop = 0 To dtrTransaction.Length - 1
                            ' Every statement must affect exactly one row. Zero rows on an update
                            ' is reported as a possible change by another terminal; any other
                            ' count shows an error box. The first failure stops both this loop and
                            ' the election loop.
                            dcmTransaction(intLoop).CommandText = strSql
                            Dim intCount As Integer
                            intCount = dcmTransaction(intLoop).ExecuteNonQuery()
                            '更新失敗を表示
                            bolUpdate = (intCount = 1)

                            If Not bolUpdate Then
                                If bolUpdateElection And intCount < 1 Then
                                    Me.OnlyOutputError(User, "指定された選挙の投票状態が変更されている可能性があります。↓再検索を行って状態を確認してください。", Nothing, dcmTransaction(intLoop).CommandText)
                                Else
                                    Me.ShowErrorBox(User, "投票状態を更新できませんでした。", Nothing, dcmTransaction(intLoop))
                                End If
                                '失敗したらループを抜ける
                                Exit For
                            End If
                        Next intLoop

                        '失敗したらループを抜ける
                        If Not bolUpdate Then Exit For

                        ' Only elections for which the SQL builder returned both lists are queued
                        ' for the local save.
                        If Not listAcceptCheckDay Is Nothing And Not listAcceptUserCode Is Nothing Then
                            intUpdatedIDList.Add(intElectionID)
                            listCheckDay.Add(listAcceptCheckDay)
                            listUser.Add(listAcceptUserCode)
                        End If

                    End If
                Next intNow

            Catch obj As OleDbException
                '管理委員会と同じ条件判定を行う。
                '前者はアクセス拒否、後者はデータベースロック。
                Select Case obj.Errors(0).NativeError
                    ' Up to three retries (four attempts in all), each after a rollback, closing
                    ' the connection, disposing commands and transactions, and a 0.5 s pause.
                    ' Resources must be released here because Continue Do skips the cleanup after
                    ' the loop.
                    Case -544083682, -67306500
                        If coutRetry < 3 Then
                            If Not dtrTransaction Is Nothing Then
                                For intNow = 0 To dtrTransaction.Length - 1
                                    dtrTransaction(intNow).Rollback()
                                Next intNow
                            End If
                            If DB.IsOpened Then
                                DB.CloseConnection()
                            End If
                            If Not dcmTransaction Is Nothing Then
                                For intNow = 0 To dcmTransaction.Length - 1
                                    dcmTransaction(intNow).Dispose()
                                    dcmTransaction(intNow) = Nothing
                                Next intNow
                                dcmTransaction = Nothing
                            End If
                            If Not dtrTransaction Is Nothing Then
                                For intNow = 0 To dtrTransaction.Length - 1
                                    dtrTransaction(intNow).Dispose()
                                    dtrTransaction(intNow) = Nothing
                                Next intNow
                                dtrTransaction = Nothing
                            End If
                            '1000Ms*0.5 = (0.5) Second
                            Thread.Sleep(500)
                            coutRetry = coutRetry + 1
                            Continue Do
                        End If
                        'すでにリトライ数の限界を超えたので、エラーメッセージを返し、
                        '終了
                        Me.OnlyOutputError(User, "他の端末がデータにアクセス中です。↓しばらく待ってから再度実行してください。", obj, strSql)
                        bolUpdate = False
                    ' This native error gets the same "state may have changed, search again"
                    ' message as an update that affected no rows.
                    Case -105121349
                        Me.OnlyOutputError(User, "指定された選挙の投票状態が変更されている可能性があります。↓再検索を行って状態を確認してください。", obj, strSql)
                        bolUpdate = False
                        '他のエラーの場合
                    Case Else
                        Me.ShowErrorBox(User, "情報の更新中にエラーが発生しました。", obj, strSql)
                        bolUpdate = False
                End Select
            Catch errDialog As MessageDialogErrorException
                ' bolUpdateElection keeps the value from the last election processed, so it tells
                ' whether the failing statement was an insert or an update.
                If bolUpdateElection = False Then
                    Me.OnlyOutputError(User, "指定された選挙の投票状態が変更されている可能性があります。↓再検索を行って状態を確認してください。", errDialog, strSql)
                Else
                    Me.ShowErrorBox(User, "情報の更新中にエラーが発生しました。", errDialog, strSql)
                End If

                bolUpdate = False
                '例外処理。
            Catch err As Exception
                If bolUpdateElection = False Then
                    Me.OnlyOutputError(User, "指定された選挙の投票状態が変更されている可能性があります。↓再検索を行って状態を確認してください。", err, strSql)
                Else
                    Me.ShowErrorBox(User, "更新中にエラーが発生しました。", err, strSql)
                End If
                bolUpdate = False
            End Try
            Exit Do
        Loop

        Try
            'データベースを更新できていたら
            '同一トランザクションのコマンドに対し、都度コミットする
            If Not dtrTransaction Is Nothing Then
                ' Each transaction is committed or rolled back as a whole, depending on whether
                ' every statement succeeded. A failure during commit turns the result into False,
                ' and then no local save happens.
                For intNow = 0 To dtrTransaction.Length - 1
                    If bolUpdate Then
                        dtrTransaction(intNow).Commit()
                    Else
                        dtrTransaction(intNow).Rollback()
                    End If
                Next intNow
            End If
        Catch obj As Exception
            Me.ShowErrorBox(User, "更新処理中にエラーが発生しました。", obj)
            bolUpdate = False
        End Try

        'ローカルの有権者情報への更新は全体のコミットが終わってから行う
        If DB.IsOpened Then
            ' The connection, commands and transactions are released before the local data is
            ' touched, whatever the outcome.
            DB.CloseConnection()
        End If

        If Not dcmTransaction Is Nothing Then
            For intNow = 0 To dcmTransaction.Length - 1
                dcmTransaction(intNow).Dispose()
                dcmTransaction(intNow) = Nothing
            Next intNow
            dcmTransaction = Nothing
        End If

        If Not dtrTransaction Is Nothing Then
            For intNow = 0 To dtrTransaction.Length - 1
                dtrTransaction(intNow).Dispose()
                dtrTransaction(intNow) = Nothing
            Next intNow
            dtrTransaction = Nothing
        End If
        '-------------------------------------
        '最後にデータベースを更新できていることを前提に、ローカルの有権者情報を更新する
        If bolUpdate Then
            ' mSavedLocalVoterInfo was reset to False at the start, so it becomes True only when
            ' the database commit and the local save both succeed.
            mSavedLocalVoterInfo = acceptUpdateDataLocalSave(intUpdatedIDList, listCheckDay, listUser)
        End If

        ' The nested lists are cleared as well, since each entry of listCheckDay and listUser is
        ' itself an ArrayList.
        For intLoop = 0 To listCheckDay.Count - 1
            CType(listCheckDay(intLoop), ArrayList).Clear()
            CType(listUser(intLoop), ArrayList).Clear()
            listCheckDay(intLoop) = Nothing
            listUser(intLoop) = Nothing
        Next
        intUpdatedIDList.Clear()
        listCheckDay.Clear()
        listUser.Clear()

        intUpdatedIDList = Nothing
        listCheckDay = Nothing
        listUser = Nothing

        If bolNowEnabled Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Me.Enabled = True
        End If

        Return bolUpdate
    End Function

    '世帯情報の宛名ラベルを印刷する。
    '印刷には、世帯テーブルのレコードを渡さなければならない。
    Protected Function ActionPrintHomeAddressLabel(ByRef strHomeCode As String, _
                                                   ByRef bolNotAction As Boolean, _
                                                   ByRef bolAskPrint As Boolean) As Boolean
        ' Printing requires both PrintLabelForm and PrintLabel to be True. bolNotAction only
        ' controls whether the refusal is shown to the user.
        If Not PrintLabelForm Or Not PrintLabel Then
            If bolNotAction Then
                Msg.Show(Me, MessageID.PRINTINFラベル実行不可画面)
            End If
            Return False
        End If

        Return MyBase.ActionPrintHomeAddressLabel(strHomeCode, bolNotAction, bolAskPrint, Nothing)
    End Function


    '選挙に対応する宛名ラベル印刷を行う。
    '引き数で指定される受付IDの投票情報が存在しない場合、入れ子になっている宛名ラベル印刷は行わない。
    '「指定された」受付IDについて印刷を行うことに注意せよ。
    '挙手選挙についてI01が呼ばれた場合、受付番号が代理受任補助者とその本人とで異なるため、
    'ラベルは「受任を受け付けた」補助者毎に印刷しなければならない。
    Protected Function ActionPrintLabel(ByRef datVoter As DataRow, _
                                        ByRef datVoteInfo As DataTable, _
                                        ByRef strCodeVote As String, _
                                        ByRef strKindVote As String, _
                                        ByRef bolNotAction As Boolean, _
                                        ByRef bolAskPrint As Boolean) As Boolean
        Dim ID As ArrayList
        Dim strError As String
        Dim bolSuccess As Boolean = True
        strError = String.Empty
        If bolNotAction Then
            strError = "ラベルの発行"
        End If
        ' The error caption is set only when bolNotAction is True, so getSelectElectionID shows a
        ' message only in that case. A Nothing result means no election qualifies and nothing is
        ' printed.
        ID = Me.getSelectElectionID(datVoteInfo, strCodeVote, strKindVote, strError, True)
        bolSuccess = Not ID Is Nothing
        If bolSuccess Then
            bolSuccess = ActionPrintLabel(datVoter, datVoteInfo, ID, bolNotAction, bolAskPrint)
        End If
        If Not ID Is Nothing Then
            ID.Clear()
            ID = Nothing
        End If
        Return bolSuccess
    End Function

    Protected Function ActionPrintLabel(ByRef datVoter As DataRow, _
                                        ByRef datVoteInfo As DataTable, _
                                        ByRef intIDList As ArrayList, _
                                        ByRef bolNotAction As Boolean, _
                                        ByRef bolAskPrint As Boolean) As Boolean
        Dim listVoter As ArrayList
        Dim listInfo As ArrayList
        Dim listID As ArrayList
        listVoter = New ArrayList
        listInfo = New ArrayList
        listID = New ArrayList

        ' The single voter, table and ID list are wrapped as one-element parallel lists, the shape
        ' ActionPrintLabelBasis takes for several voters at once.
        listVoter.Add(CObj(datVoter))
        listInfo.Add(CObj(datVoteInfo))
        listID.Add(CObj(intIDList))
        ActionPrintLabel = Me.ActionPrintLabelBasis(listVoter, listInfo, listID, bolNotAction, bolAskPrint)
    End Function


    '現住所用宛名ラベルを印刷する。
    '入力として氏名(漢字)、現住所１、現住所２、郵便番号が必須となる。
    '印刷しない場合、印刷が行われなかったことを返す。
    '   bolNotAction: ラベルの発行が行われない場合にエラーメッセージを表示する場合、true
    '   bolAskPrint:  ラベルを実行する前にユーザーに確認を行う場合、True
    Protected Function ActionPrintNowAddressLabel(ByRef datVoter As DataRow, _
                                                  ByRef bolNotAction As Boolean, _
                                                  ByRef bolAskPrint As Boolean) As Boolean
        Dim bolSuccess As Boolean
        Dim strOutput(-1) As String '印刷する内容を保持する配列：行インデックス
        Dim intLoop As Integer
        ' Same guard as the household label: both flags must be True before asking or printing.
        If Not PrintLabelForm Or Not PrintLabel Then
            If bolNotAction Then
                Msg.Show(Me, MessageID.PRINTINFラベル実行不可画面)
            End If
            Return False
        End If

        If bolAskPrint Then
            If Not Msg.Show(Me, MessageID.PRINTQUSラベル実行宛名個人) Then
                Return False
            End If
        End If
        ' The form is disabled during printing and re-enabled at the end regardless of its state
        ' on entry.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        '   印刷する内容を取得する
        bolSuccess = True
        ReDim strOutput(3)
        Try
            '------------------------------------------
            strOutput(0) = Me.GetString(datVoter("郵便番号")).Trim
            ' The postal code gets a hyphen after its third character; for example "1234567"
            ' becomes "123-4567". Codes of three characters or fewer are left as they are.
            If strOutput(0).Length > 3 Then
                strOutput(0) = strOutput(0).Substring(0, 3) & "-" & strOutput(0).Substring(3, strOutput(0).Length - 3)
            End If
            strOutput(1) = Me.GetString(datVoter("現住所１")).Trim
            strOutput(2) = Me.GetString(datVoter("現住所２")).Trim
            strOutput(3) = Me.GetString(datVoter("漢字氏名")).Trim & " 様"
            '-----------------------------------------------------
            '宛名ラベル発行の都合上、ヌル文字を１バイトの空白に置き換える
            For intLoop = 0 To strOutput.Length - 1
                ' Any empty line becomes one space, so the label always has four non-empty lines:
                ' postal code, two address lines and the name with " 様".
                If strOutput(intLoop).Length() < 1 Then
                    strOutput(intLoop) = " "
                End If
            Next intLoop
        Catch errSystem As Exception
            Me.ShowErrorBox(User, "個人情報の取得中にエラーが発生しました。", errSystem)
            bolSuccess = False
        End Try

        '印刷する
        If bolSuccess Then
            ' Printing is skipped if reading the voter fields failed; both steps report through an
            ' error box and return False.
            Try
                アクセスレポート印刷.RS232c_Atena(strOutput)
            Catch errSystem As Exception
                Me.ShowErrorBox(User, "宛名ラベルの印刷中にエラーが発生しました。", errSystem)
                bolSuccess = False
            End Try
        End If
        strOutput = Nothing
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True

        Return bolSuccess

    End Function


    Protected Overridable Sub ActionPrintOath()
        ' Passing Nothing leaves no voting way to match, so this overload always stops at the
        ' "投票方法" missing message.
        ActionPrintOath(Nothing, Nothing)
    End Sub

    Protected Overridable Sub ActionPrintOath(ByRef strCode As String, ByRef strJiyu As String)

        '非データ状態では無視する
        If State <> FormAcceptStateKind.DATA Then Exit Sub

        Dim listInfo As ArrayList

        ' Besides the DATA state check, at least one election must be listed; otherwise the user
        ' is told no target is specified.
        If ElectionInfo.Count < 1 Then
            Msg.Show(Me, MessageID.PRINTINF宣誓書対象未指定)
            Exit Sub
        End If

        '投票方法は柔軟に対応してほしいとのお願い。
        Dim strWay As String = Nothing
        Dim strKey As String
        Dim intKey As Integer

        If Not strCode Is Nothing Then
            If strCode.Length > 0 Then
                ' strCode is matched against the voting-way master, and its display text is what
                ' goes on the form. An empty or unknown code stops with a message.
                For intKey = 0 To Mst投票方法コード.Length - 1
                    If Mst投票方法コード(intKey).Code.Equals(strCode) Then
                        strWay = Mst投票方法コード(intKey).Text
                        Exit For
                    End If
                Next intKey
            End If
        End If

        If strWay Is Nothing Then
            Msg.Show(Me, MessageID.PRINTINF項目未指定, "投票方法")
            Exit Sub
        End If

        '宣誓書受領しているか確認する
        Dim bolResult As Boolean

        'リストに印刷対象を設定する
        listInfo = New ArrayList()
        ' One row per election: ID, voting-way text and a status. The status is "済" when grid
        ' column 1 shows one of the four done texts, "未" when the election is currently enabled or
        ' outside acceptance days, and "不" otherwise. Grid row i is assumed to match
        ' ElectionInfo(i).
        For intKey = 0 To ElectionInfo.Count - 1
            Dim strData(2) As String
            strData(0) = CType(ElectionInfo(intKey), ElectionData).ID.ToString


            strData(1) = strWay
            strKey = DgvElectionList.Rows(intKey).Cells(1).Value.ToString
            strData(2) = Nothing
            bolResult = strKey.Equals(ENABLED_TEXT_期日前投票済)
            If Not bolResult Then bolResult = strKey.Equals(ENABLED_TEXT_当日投票済)
            If Not bolResult Then bolResult = strKey.Equals(ENABLED_TEXT_不在交付済)
            If Not bolResult Then bolResult = strKey.Equals(ENABLED_TEXT_不在受理済)
            If bolResult Then
                strData(2) = "済"
            End If
            If Not bolResult Then
                bolResult = CBool(ElectionNowEnabled(intKey))
                If Not bolResult Then bolResult = strKey.Equals(ENABLED_TEXT_受付日外)
                If bolResult Then
                    strData(2) = "未"
                End If
            End If

            If Not bolResult Then
                strData(2) = "不"
            End If
            listInfo.Add(strData)
        Next intKey

        Dim datCheck As Date = Nothing
        If Not TxtAcceptCheckDay Is Nothing Then
            ' The date box's lost-focus handling is run first so its text is normalised before it
            ' is parsed.
            TxtAcceptCheckDay.ActionLostFocus()
            Dim strTemp As String
            strTemp = TxtAcceptCheckDay.Text.Trim
            If strTemp.Length > 0 Then
                If Not Format.TryParseDate(strTemp, datCheck) Then
                    datCheck = Nothing
                End If
            End If
        End If


        ' Nothing for a Date is its minimum value, so an empty or unparsable check date falls back
        ' to today's date from the form's running clock.
        If datCheck = Nothing Then
            datCheck = NowDateTime.Date
        End If

        If Not Me.IsDisposed Then
            FormSelector.Show_36_宣誓書(KeyPersonNumber.ToString, KeyListKindCode, KeyExecuteDay, listInfo, datCheck, Me, strJiyu)
        End If
    End Sub

    Protected Function ActionPrintSendAddressLabel(ByRef datVoter As DataRow, _
                                                     ByRef datVoteInfo As DataTable, _
                                                     ByRef strCodeVote As String, _
                                                     ByRef strKindVote As String, _
                                                     ByRef strSendZip As String, _
                                                     ByRef strSendAddress1 As String, _
                                                     ByRef strSendAddress2 As String, _
                                                     ByRef bolNotAction As Boolean, _
                                                     ByRef bolAskPrint As Boolean) As Boolean
        Dim ID As ArrayList
        Dim strError As String
        Dim bolSuccess As Boolean = True
        strError = String.Empty
        ' Unlike ActionPrintLabel, the error caption is always empty and False is passed as the
        ' last argument to getSelectElectionID. The resolved ID list is then printed with the
        ' given send-to postal code and address.
        ID = Me.getSelectElectionID(datVoteInfo, strCodeVote, strKindVote, strError, False)
        bolSuccess = Not ID Is Nothing
        If bolSuccess Then
            bolSuccess = ActionPrintSendAddressLabel( _
                            datVoter, datVoteInfo, ID, strSendZip, strSendAddress1, strSendAddress2, bolNotAction, bolAskPrint)
        End If
        If Not ID Is Nothing Then
            ID.Clear()
            ID = Nothing
        End If
        ActionPrintSendAddressLabel = bolSuccess
    End Function


End Class
