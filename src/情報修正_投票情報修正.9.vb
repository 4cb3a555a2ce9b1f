' Saves corrections to one row of the [投票情報] table from the form's election grid, where column 2
' holds the edited value of each field and column 1 the value last saved. updateVoteInfo gets
' validated column/value pairs from updateVoteInfoGetInput, which runs a chain of check helpers
' that share the reception category, vote state and vote reason by reference and stops at the
' first failure. It then looks for an existing row and builds either an INSERT or an UPDATE from
' those pairs. The statement runs inside serializable transactions, which are committed only if
' each execution touched exactly one row. The flag b carries any failure forward, so execution is
' skipped and open transactions are rolled back; on success, column 1 of the grid is synced to the
' saved values.
Option Strict On
Imports System.Text

Partial Public Class 情報修正_投票情報修正
    Inherits 情報修正_Basis

#Region "名簿情報更新"
#End Region

#Region "投票情報更新処理(UpdateVoteInfo)"
    ''' <summary>
    '''   [投票情報]の更新処理を行います。
    ''' </summary>
    ''' <param name="datVote">選択された投票情報</param>
    Private Function updateVoteInfo(ByRef datVote As DataRow) As Boolean
        ' A missing row is reported and rejected before any input is read, so the grid is not
        ' validated or highlighted for nothing.
        If datVote Is Nothing Then
            Call Me.ShowInformationBox(Me, "更新を行う投票情報が指定されていません。")
            Return False
        End If

        ' Each element is a two-item String array: index 0 is a column name and index 1 is a value
        ' already formatted as an SQL literal. Nothing means a check failed, and the helper has
        ' already shown the message and highlighted the cell.
        Dim collCode As System.Collections.ArrayList = Me.updateVoteInfoGetInput()
        If collCode Is Nothing Then
            Return False
        End If

        '更新処理として問題なければ実行する
        If Me.ShowQuestionBox(Me, "投票情報を更新します。↓更新して宜しいですか？", True) = True Then
        Else
            Return False
        End If

        ' The form stays disabled with a wait cursor until the tail of the method, which restores
        ' it on every path that gets past the confirmation.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
        ' b starts True, and any failed stage below sets it to False. Later stages test it, so one
        ' failure stops execution and forces a rollback.
        Dim b As Boolean = True 'フラグ変数
        Dim strSql As String = String.Empty 'SQL文
        Dim Dt As DataTable = Nothing 'データテーブル
        Dim Flg As Boolean = False '確認用変数

        ' This lookup takes 執行日, 選挙ID and 処理ID from the form's NoVote fields. The UPDATE's WHERE
        ' clause below takes those same keys from datVote.
        strSql = "SELECT * FROM [投票情報] WHERE "
        strSql &= "[個人番号] = " & Me.GetLong(datVote("個人番号")).ToString
        strSql &= " and [名簿区分] = " & Me.GetSqlStringValue(Me.GetString(datVote("名簿区分")))
        strSql &= " and [執行日] = " & Me.GetSqlDateTimeValue(Me.NoVote執行日)
        strSql &= " and [選挙ID] = " & Me.NoVote選挙ID
        strSql &= " and [処理ID] = " & Me.NoVote処理ID

        Try
            Dt = AppGlobal.DB.GetDataTable(strSql)

            ' Flg only records whether a matching row exists. The table is disposed in Finally, so
            ' nothing else from this query is kept.
            If Dt.Rows.Count > 0 Then
                Flg = True
            End If
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", ex, strSql)
            b = False
        Finally
            If Dt IsNot Nothing Then Dt.Dispose() : Dt = Nothing
        End Try
        ' The row is inserted only when this form has not saved before (VoteFlg is False) and the
        ' lookup above found no matching row. In every other case the existing row is updated.
        ' Because VoteFlg becomes True at the end of every call that saves successfully, each
        ' later call on this form takes the UPDATE path.
        If VoteFlg = False And Flg = False Then
            ' Values are appended by position, ignoring datEdit(0). The 45 columns after [取消日時]
            ' must therefore appear in the same order the helper chain adds its entries, or values
            ' land in the wrong columns.
            Try
                'SQL文の作成
                strSql = "INSERT INTO [投票情報]([個人番号],[名簿区分],[執行日],[選挙ID],[処理ID],[取消日時],"
                strSql &= "[受付区分],[投票状態],[投票事由],[名簿対照処理日時],[名簿対照処理端末],"
                strSql &= "[投票日],[投票方法],[投票結果],[投票場所],[投票処理日時],[投票処理端末],[不在請求日],"
                strSql &= "[不在請求方法],[不在請求者区分],[不在交付日],[不在交付方法],[不在交付場所],[不在交付処理日時],"
                strSql &= "[不在交付処理端末],[不在受理日],[不在受理方法],[不在受理結果],[不在受理場所],"
                strSql &= "[不在受理処理日時],[不在受理処理端末],[不在証明書発行],[投票立会人１],[投票立会人２],[代理事由],"
                strSql = strSql & "[代理補助者氏名１],[代理補助者氏名２],[返票事由],[返票受付日],[返票受付場所],[返票受付処理日時],"
                strSql &= "[返票受付処理端末],[拒否理由],[不在施設番号],[不在交付一括処理ID],[不在受理一括処理ID],[不在返票一括処理ID],"
                strSql &= "[カウンタ],[滞在地転送先郵便番号],[滞在地転送先住所１],[滞在地転送先住所２],"
                strSql &= "[UpdateUser]"
                strSql &= ")VALUES("
                strSql &= Me.GetLong(datVote("個人番号")).ToString & ","
                strSql &= Me.GetSqlStringValue(Me.GetString(datVote("名簿区分"))) & ","
                strSql &= Me.GetSqlDateTimeValue(Me.NoVote執行日) & ","
                strSql &= Me.NoVote選挙ID & ","
                strSql &= Me.NoVote処理ID & ","
                ' [取消日時] is always inserted as NULL. This is the value the UPDATE path's WHERE
                ' clause requires.
                strSql &= "NULL"

                For i As Integer = 0 To collCode.Count - 1
                    Dim datEdit() As String = CType(collCode.Item(i), String())
                    strSql = strSql & "," & datEdit(1)
                Next
                strSql &= "," & GetSqlStringValue(AppGlobal.User.UserID)
                strSql &= ")"

            Catch ex As Exception
                Me.ShowErrorBox(AppGlobal.User, "情報の更新準備中にエラーが発生しました。", ex)
                b = False
            End Try
        Else
            ' The UPDATE uses both parts of each pair, in the form [name]=literal. This branch
            ' also runs when VoteFlg is True, even if the lookup above found no row.
            Try
                'SQL文の作成
                strSql = "UPDATE [投票情報] SET"
                For i As Integer = 0 To collCode.Count - 1
                    Dim datEdit() As String = CType(collCode.Item(i), String())
                    If i = 0 Then
                        strSql = strSql & " [" & datEdit(0) & "]=" & datEdit(1)
                    Else
                        strSql = strSql & ",[" & datEdit(0) & "]=" & datEdit(1)
                    End If
                Next

                ' The UPDATE stamps [UpdateTime] from the server clock, while the INSERT leaves it
                ' out of its column list.
                strSql &= ",[UpdateTime]=" & AppGlobal.DB.GetServerNowSql
                strSql &= ",[UpdateUser]=" & GetSqlStringValue(AppGlobal.User.UserID)
                strSql &= " WHERE [個人番号]=" & Me.GetLong(datVote("個人番号")).ToString
                strSql &= " AND [名簿区分]=" & Me.GetSqlStringValue(Me.GetString(datVote("名簿区分")))
                strSql &= " AND [執行日]=" & Me.GetSqlDayValue(Me.GetDate(datVote("執行日")))
                strSql &= " AND [選挙ID]=" & Me.GetInteger(datVote("選挙ID")).ToString
                strSql &= " AND [処理ID]=" & Me.GetInteger(datVote("処理ID")).ToString
                ' Matching on a NULL cancel time and on the [UpdateUser] read into datVote makes
                ' the statement affect zero rows if the row has since been cancelled or saved by a
                ' different user. That zero count is caught by the row-count check below.
                strSql &= " AND [取消日時] IS NULL"
                strSql &= " AND [UpdateUser]=" & Me.GetSqlStringValue(Me.GetString(datVote("UpdateUser")))
                strSql &= ";"
            Catch ex As Exception
                Me.ShowErrorBox(AppGlobal.User, "情報の更新準備中にエラーが発生しました。", ex)
                b = False
            End Try
        End If
        ' These arrays stay Nothing when b was already False, which makes the commit and dispose
        ' blocks below skip them.
        Dim tran() As System.Data.Common.DbTransaction = Nothing
        Dim comm() As System.Data.Common.DbCommand = Nothing
        '処理の保留
        If b = True Then  'SQL文が問題なければ実行する
            Try

                AppGlobal.DB.OpenConnection()
                ' The data layer returns arrays of transactions and commands. Command t is bound
                ' to transaction t, so both arrays are indexed by tran's length.
                tran = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)
                comm = AppGlobal.DB.GetDataCommand()

                For t As Integer = 0 To tran.Length - 1
                    comm(t).Transaction = CType(tran(t), Common.DbTransaction)
                Next

                ' The same SQL text runs on every command, and each run must report exactly one
                ' affected row.
                For t As Integer = 0 To tran.Length - 1
                    comm(t).CommandText = strSql
                    Dim num As Integer = comm(t).ExecuteNonQuery()
                    ' Any count other than 1 stops the loop after one error box. Later commands
                    ' are not run, and every transaction is rolled back below.
                    If num = 1 Then
                        b = True
                    Else
                        b = False
                    End If
                    If b = False Then
                        Dim str(0) As String
                        str(0) = "該当する投票情報が変更されている可能性があります。↓検索をやりなおして状態を確認してください。"
                        Dim exNone As MessageDialogErrorException = Nothing
                        Call Me.ShowErrorBox(AppGlobal.User, String.Concat(str), exNone, comm(t))
                        Exit For
                    End If
                Next
            Catch ex As MessageDialogErrorException
                ' MessageDialogErrorException is caught before the general Exception so that it
                ' gets its own message; both set b to False.
                Call Me.ShowErrorBox(AppGlobal.User, "投票情報の更新中にエラーが発生しました。", ex, strSql)
                b = False
            Catch ex As Exception
                Call Me.ShowErrorBox(AppGlobal.User, "更新中にエラーが発生しました。", ex, strSql)
                b = False
            End Try
        End If
        '処理結果のコミット
        Try
            ' All transactions get the same outcome: they are all committed when b is True and all
            ' rolled back otherwise. A failure here also turns the result into False.
            If tran IsNot Nothing Then
                For t As Integer = 0 To tran.Length - 1
                    If b = True Then
                        tran(t).Commit()
                    Else
                        tran(t).Rollback()
                    End If
                Next
            End If
        Catch ex As Exception
            Call Me.ShowErrorBox(AppGlobal.User, "更新処理中にエラーが発生しました。", ex)
            b = False
        End Try

        ' Cleanup runs whether or not the save succeeded. The connection is closed first, and then
        ' commands and transactions are disposed and their slots cleared.
        If AppGlobal.DB.IsOpened Then
            AppGlobal.DB.CloseConnection()
        End If
        If comm IsNot Nothing Then
            For t As Integer = 0 To comm.Length - 1
                comm(t).Dispose() : comm(t) = Nothing
            Next
            comm = Nothing
        End If
        If tran IsNot Nothing Then
            For t As Integer = 0 To tran.Length - 1
                tran(t).Dispose() : tran(t) = Nothing
            Next
            tran = Nothing
        End If
        ' collCode's count is used as the grid row count, so grid row i is taken to be the i-th
        ' collected field. Only rows whose edited value differs from the saved one are marked
        ' yellow and copied into column 1. For example, a row holding "A" in column 1 and "B" in
        ' column 2 turns yellow and column 1 becomes "B".
        If b = True Then
            Me.ShowInformationBox(Me, "投票情報を更新しました。")
            For i As Integer = 0 To collCode.Count - 1
                Dim datEdit() As String = CType(collCode.Item(i), String())
                If CType(Me.DgvElectionList.Item(1, i).Value, String) = CType(Me.DgvElectionList.Item(2, i).Value, String) Then
                Else
                    Me.DgvElectionList.Item(2, i).Style.BackColor = Color.Yellow
                    Me.DgvElectionList.Item(1, i).Value = CType(Me.DgvElectionList.Item(2, i).Value, String)
                End If
            Next
        End If

        If collCode IsNot Nothing Then
            collCode.Clear() : collCode = Nothing
        End If
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True
        ' The existing ShowInformationBox/grid sync above has already run when VoteFlg is set, so
        ' the flag only changes after the user has seen the success message.
        If b = True Then VoteFlg = True
        Return b
    End Function
    ''' <summary>
    ''' 画面の入力内容から[投票情報]に更新する項目を取得します。
    ''' </summary>
    ''' <returns>[投票情報]に更新するべき項目の入力情報。入力に誤りがある場合は<c>Nothing</c>を返します。</returns>
    ''' <remarks>[投票情報]のSQL文の「SET」の後に差し込むSQL文の配列リストが帰ります。</remarks>
    Private Function updateVoteInfoGetInput() As System.Collections.ArrayList
        ' The order of Add calls across the helper chain is the order the INSERT column list
        ' expects, 受付区分 first and 滞在地転送先住所２ last.
        Dim datEdit As New System.Collections.ArrayList()
        '-------------------------------
        '▼入力情報の取得
        '>>これから更新する人の情報を入力情報に取り出す
        '1.受付区分
        '2.投票状態
        '3.投票事由
        '4.名簿対照処理日時
        '5.名簿対照処理端末
        '6.投票日
        '7.投票方法
        '8.投票結果
        '9.投票場所
        '10.投票処理日時
        '11.投票処理端末
        '12.不在請求日
        '13.不在請求方法
        '14.不在請求者区分
        '15.不在交付日
        '16.不在交付方法
        '17.不在交付場所
        '18.不在交付処理日時
        '19.不在交付処理端末
        '20.不在受理日
        '21.不在受理方法
        '22.不在受理結果
        '23.不在受理場所
        '24.不在受理処理日時
        '25.不在受理処理端末
        '26.不在証明書発行
        '27.投票立会人１
        '28.投票立会人２
        '29.代理事由
        '30.代理補助者氏名１
        '31.代理補助者氏名２
        '32.返票事由
        '33.返票受付日
        '34.返票受付場所
        '35.返票受付処理日時
        '36.返票受付処理端末
        '37.拒否理由
        '38.不在施設番号
        '39.不在交付一括処理ID
        '40.不在受理一括処理ID
        '41.不在返票一括処理ID
        '42.カウンタ
        '43.滞在地転送先郵便番号
        '44.滞在地転送先住所１
        '45.滞在地転送先住所２
        '-------------------------------

        Dim dblResult As Boolean
        Dim str受付区分 As String = Nothing
        Dim str投票状態 As String = Nothing
        Dim str投票事由 As String = Nothing
        dblResult = False

        '取り急ぎ、空白＝Nothingを空白＝String.Emptyに一括変換
        For intCnt As Integer = 0 To Me.DgvElectionList.Rows.Count - 1
            ' VB string equality treats Nothing and an empty string as equal, so this rewrites
            ' both to String.Empty. The helpers can then read column 2 as a String without meeting
            ' Nothing.
            If CType(Me.DgvElectionList.Item(2, intCnt).Value, String) = CType(Nothing, String) Then
                Me.DgvElectionList.Item(2, intCnt).Value = String.Empty
            End If
        Next
        ' Each helper runs only if every earlier one returned True. The three category strings are
        ' passed ByRef, so values set by an earlier helper, such as the padded 受付区分 from the
        ' first, are what the later ones test.
        dblResult = Me.updateVoteInfoGetInput_1(str受付区分, str投票状態, datEdit)
        If dblResult = True Then dblResult = Me.updateVoteInfoGetInput_2(str受付区分, str投票状態, str投票事由, datEdit)
        If dblResult = True Then dblResult = Me.updateVoteInfoGetInput_3(str受付区分, str投票状態, datEdit)
        If dblResult = True Then dblResult = Me.updateVoteInfoGetInput_4(str受付区分, str投票状態, datEdit)
        If dblResult = True Then dblResult = Me.updateVoteInfoGetInput_5(str受付区分, str投票状態, str投票事由, datEdit)
        If dblResult = True Then dblResult = Me.updateVoteInfoGetInput_6(str受付区分, str投票状態, str投票事由, datEdit)
        If dblResult = True Then dblResult = Me.updateVoteInfoGetInput_7(str受付区分, str投票状態, str投票事由, datEdit)
        If dblResult = True Then dblResult = Me.updateVoteInfoGetInput_8(str受付区分, str投票状態, str投票事由, datEdit)
        ' A failed chain may already have added some entries, so the list is cleared and Nothing
        ' is returned. The caller then stops before any SQL is built.
        If dblResult = False Then
            Call datEdit.Clear()
            datEdit = Nothing
            Return Nothing
        End If
        Return datEdit
    End Function
    ''' <summary>
    ''' [受付区分]と[投票状態]に入力された内容から該当処理を行います。
    ''' </summary>
    ''' <param name="str受付区分">判定を行う受付区分</param>
    ''' <param name="str投票状態">判定を行う投票状態</param>
    ''' <param name="datEdit">更新する項目の入力情報</param>
    Private Function updateVoteInfoGetInput_1( _
        ByRef str受付区分 As String, _
        ByRef str投票状態 As String, _
        ByRef datEdit As System.Collections.ArrayList _
        ) As Boolean
        Dim StrMasterKey As String = String.Empty
        Dim StrMasterText As String = String.Empty
        Dim dblResult As Boolean
        ' Grid row 0 holds 受付区分 and row 1 holds 投票状態. Column 2 holds the displayed text, which
        ' getStrComboID turns into a master key.
        StrMasterKey = CType(Me.DgvElectionList.Item(2, 0).Value, String)
        str受付区分 = String.Empty
        str受付区分 = Me.getStrComboID("受付区分マスタ", "c_key", "c_data", "c_key", StrMasterKey)
        If str受付区分.Length > 0 Then
            ' Padding makes a key such as "1" become "01", so it matches the two-digit codes
            ' tested below. 投票状態 is not padded and is compared as "1" to "10".
            str受付区分 = str受付区分.PadLeft(2, "0"c)
            datEdit.Add(New String() {"受付区分", GetSqlStringValue(str受付区分)})
        Else
            ' An empty lookup result means no valid selection. The cell is painted red and
            ' selected so the user can see which entry to fix.
            Call Me.ShowInformationBox(Me, "受付区分を選択してください。")
            Me.DgvElectionList.Item(2, 0).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 0).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If
        '---------------------------------
        '2.投票状態
        str投票状態 = String.Empty
        StrMasterKey = String.Empty
        StrMasterKey = CType(Me.DgvElectionList.Item(2, 1).Value, String)
        str投票状態 = Me.getStrComboID("投票状態マスタ", "c_key", "c_data", "c_key", StrMasterKey)
        If str投票状態.Length > 0 Then
            datEdit.Add(New String() {"投票状態", GetSqlStringValue(str投票状態)})
        Else
            Call Me.ShowInformationBox(Me, "投票状態を選択してください。")
            Me.DgvElectionList.Item(2, 1).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 1).Selected = True
            Me.DgvElectionList.Select()
            Return False
        End If

        ' The state is accepted unless it is listed for its category. 01 rejects 1, 2, 7, 8 and 9.
        ' 02 rejects 1, 2, 6, 8 and 9. 11 to 16, 51 and 52 reject 6, 7 and 10. 53 and 54 reject 1,
        ' 6, 7, 8 and 10. Any other category accepts every state. For example, 受付区分 "02" with 投票状態
        ' "6" fails here.
        dblResult = True
        '-------------------------------------------------------------------------
        If str受付区分.Equals("01") = True Then
            If str投票状態.Equals("7") = True Then
                dblResult = False
            ElseIf str投票状態.Equals("1") = True Or str投票状態.Equals("2") = True Then
                dblResult = False
            ElseIf str投票状態.Equals("8") = True Or str投票状態.Equals("9") = True Then
                dblResult = False
            End If
        ElseIf str受付区分.Equals("02") = True Then
            If str投票状態.Equals("6") = True Then
                dblResult = False
            ElseIf str投票状態.Equals("1") = True Or str投票状態.Equals("2") = True Then
                dblResult = False
            ElseIf str投票状態.Equals("8") = True Or str投票状態.Equals("9") = True Then
                dblResult = False
            End If
        ElseIf str受付区分.Equals("11") = True Or str受付区分.Equals("12") = True Or _
               str受付区分.Equals("13") = True Or str受付区分.Equals("14") = True Or _
               str受付区分.Equals("15") = True Or str受付区分.Equals("16") = True Or _
               str受付区分.Equals("51") = True Or str受付区分.Equals("52") = True Then
            If str投票状態.Equals("6") = True Or str投票状態.Equals("7") = True Then
                dblResult = False
            ElseIf str投票状態.Equals("10") = True Then
                dblResult = False
            End If
            '-----------------------------------

        ElseIf str受付区分.Equals("53") = True Or str受付区分.Equals("54") = True Then
            If str投票状態.Equals("1") = True Or str投票状態.Equals("6") = True Then
                dblResult = False
            ElseIf str投票状態.Equals("7") = True Or str投票状態.Equals("8") = True Then
                dblResult = False
            ElseIf str投票状態.Equals("10") = True Then
                dblResult = False
            End If
        End If
        ' On a mismatch the 投票状態 cell (row 1) is highlighted rather than 受付区分. Both entries are
        ' already in datEdit, but the caller discards the list.
        If dblResult = False Then
            Call Me.ShowInformationBox(Me, "受付区分に対して指定できない投票状態が選択されています。")
            Me.DgvElectionList.Item(2, 1).Style.BackColor = Color.Red
            Me.DgvElectionList.Item(2, 1).Selected = True
            Me.DgvElectionList.Select()
        End If
        Return dblResult

    End Function
#End Region

#Region "投票区分データグリッドビュー(DgvElectionList)"

#End Region


End Class
