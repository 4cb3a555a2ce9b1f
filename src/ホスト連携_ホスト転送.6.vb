' Runs the extraction step of the host transfer screen. 抽出実行 validates the settings, builds one
' SELECT over 選挙人台帳 with nested LEFT JOINs to attached info, to one 異動 table per reason and to one
' 投票 table per selected election, and then counts the rows. If the count is positive, it streams
' the rows through Tstr into a text file that can be stopped row by row. Ctrl+U switches between
' normal and 裏 mode: 抽出状態設定 keeps the mode in pnl裏抽出条件.Tag, and in 裏 mode 裏抽出条件 is appended to the
' WHERE clause. ボタン設定 locks the screen while a run is in progress and is always undone at the end.
Imports UserMod.UserAccount

Partial Public Class ホスト連携_ホスト転送
    Inherits ホスト連携_Basis

    ''--------------------------------------------------------------------------------------------------------
    ''** 戻る
    ''--------------------------------------------------------------------------------------------------------
    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click

        ' The form closes unless unsaved setting changes exist and the user declines the question;
        ' in that case it stays open.
        Dim bln成功 As Boolean = True

        If bln設定変更 = True Then
            If Me.ShowQuestionBox(Me, "設定登録をしないで終了しますか？", True) = False Then
                bln成功 = False
            End If
        End If

        If bln成功 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Ctrl+U is the only key combination handled here; each press flips between normal and 裏 mode.
    ''' </summary>
    Private Sub ホスト連携_ホスト転送_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso e.KeyCode = Windows.Forms.Keys.U Then
            抽出状態切り替え()
        End If
    End Sub
    Private Function Is裏抽出() As Boolean
        ' The mode is read back from the panel Tag set by 抽出状態設定, so only the exact string "裏"
        ' means 裏 mode and any other Tag value counts as normal.
        Is裏抽出 = (pnl裏抽出条件.Tag.ToString = "裏")
    End Function
    Private Sub 抽出状態切り替え()
        If Is裏抽出() Then
            抽出状態設定(False)
        Else
            抽出状態設定(True)
        End If
    End Sub
    ''' <summary>
    ''' The Tag, the panel visibility and the button caption are changed together so they never
    ''' disagree; Is裏抽出 trusts only the Tag.
    ''' </summary>
    Private Sub 抽出状態設定(ByVal Is裏抽出 As Boolean)
        If Is裏抽出 Then
            cmd抽出実行.Text = "　裏　抽出実行"
            pnl裏抽出条件.Visible = True
            pnl裏抽出条件.Tag = "裏"
        Else
            cmd抽出実行.Text = "抽出実行"
            pnl裏抽出条件.Visible = False
            pnl裏抽出条件.Tag = "表"
        End If
    End Sub
    Private Sub ホスト連携_ホスト転送_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

    End Sub
    ''**********************************************************************************************************
    ''** 【コントロールイベント】 連結ファイル名 前項目GotFocus
    ''**********************************************************************************************************
    Private Sub txt連結ファイル_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt連結ファイル.Enter
        Set_On(txt連結ファイル)
    End Sub

    ''--------------------------------------------------------------------------------------------------------
    ''** 【コントロールイベント】 連結ファイル名 前項目LostFocus
    ''--------------------------------------------------------------------------------------------------------
    Private Sub txt連結ファイル_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt連結ファイル.Leave
        Set_Off(txt連結ファイル)

        ' Leaving the box with text enables 連結開始, but clearing the box later does not disable the
        ' button again.
        If txt連結ファイル.Text <> "" Then
            cmd連結開始.Enabled = True
        End If
    End Sub
    Private Sub txt連結ファイル_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt連結ファイル.TextChanged


    End Sub
    ''**********************************************************************************************************
    ''** 【コントロールイベント】 出力ファイル名(連結) 前項目GotFocus
    ''**********************************************************************************************************
    Private Sub txt出力ファイル_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt出力ファイル.Enter
        Set_On(txt出力ファイル)
    End Sub

    ''--------------------------------------------------------------------------------------------------------
    ''** 【コントロールイベント】 出力ファイル名(連結) 前項目LostFocus
    ''--------------------------------------------------------------------------------------------------------
    Private Sub txt出力ファイル_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt出力ファイル.Leave
        Set_Off(txt出力ファイル)
    End Sub
    Private Sub txt出力ファイル_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt出力ファイル.TextChanged


    End Sub
    ''**********************************************************************************************************
    ''** 【コントロールイベント】 日付条件(台帳)  前項目GotFocus
    ''**********************************************************************************************************
    Private Sub txt日付条件_台帳_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt日付条件_台帳.Enter
        Set_On(txt日付条件_台帳)
    End Sub

    ''--------------------------------------------------------------------------------------------------------
    ''** 【コントロールイベント】 日付条件(台帳)  前項目LostFocus
    ''--------------------------------------------------------------------------------------------------------
    Private Sub txt日付条件_台帳_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt日付条件_台帳.Leave
        Set_Off(txt日付条件_台帳)
    End Sub
    Private Sub txt日付条件_台帳_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt日付条件_台帳.KeyUp


    End Sub
    ''**********************************************************************************************************
    ''** 【コントロールイベント】 日付条件(投票)  前項目GotFocus
    ''**********************************************************************************************************
    Private Sub txt日付条件_投票_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt日付条件_投票.Enter
        Set_On(txt日付条件_投票)
    End Sub

    ''--------------------------------------------------------------------------------------------------------
    ''** 【コントロールイベント】 日付条件(投票)  前項目LostFocus
    ''--------------------------------------------------------------------------------------------------------
    Private Sub txt日付条件_投票_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt日付条件_投票.Leave
        Set_Off(txt日付条件_投票)
    End Sub
    Private Sub txt日付条件_投票_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt日付条件_投票.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then

        End If
    End Sub
    Private Sub cmd抽出中止_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd抽出中止.Click
        ' Only raises the flag; the read loop in 抽出実行 checks it after each row, so the stop takes
        ' effect once the current row has been handled.
        mbln抽出中止 = True
    End Sub
    ''** 抽出実行処理
    Private Sub cmd抽出実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd抽出実行.Click

        Dim strMsg As String = ""
        Dim bln成功 As Boolean

        ' A settings error switches to the first tab so the faulty field is visible. A list error
        ' leaves the current tab selected.
        bln成功 = 転送設定入力チェック(strMsg, False)

        If bln成功 = False Then
            tabMain.SelectedIndex = PAGE_0
            ShowErrorBox(AppGlobal.User, strMsg)
            Exit Sub
        End If
        bln成功 = 一覧入力チェック(strMsg)

        If bln成功 = False Then
            ShowErrorBox(AppGlobal.User, strMsg)
            Exit Sub
        End If

        lbl処理件数.Text = ""

        ' The count label is cleared before asking, so an earlier run's count does not stay on
        ' screen after the user cancels.
        If Me.ShowQuestionBox(Me, "抽出処理を実行します。", True) = False Then
            Exit Sub
        End If

        mdat抽出実行日 = Now

        Dim objSetting As Cホスト転送管理.st転送設定 = Nothing
        Dim 抽出項目() As Cホスト転送管理.st転送項目

        Dim Sql異動Join As String = ""
        Dim SqlJoin台帳 As String = ""

        Dim i As Integer = 0
        Dim strJoin異動JoinSql As String = ""
        Dim datカット As Date

        転送設定内容取得(objSetting, 抽出項目)

        '''''**** 抽出対象設定

        If objSetting.Is異動情報抽出 Then
            ' Leaving the date at its default makes the 異動 joins skip the 異動処理日 floor; only
            ' condition "2" adds a cut-off date.
            datカット = Nothing
            If objSetting.選挙人台帳抽出条件 = "2" Then
                datカット = objSetting.選挙人台帳抽出条件日dat
            End If
            ' The 異動 joins add one select column pair per reason to strJoin異動JoinSql and raise i
            ' by the number of reasons, which counts the parentheses needed in FROM.
            Sql異動Join = 全異動データJoin(strJoin異動JoinSql, datカット, i)
        End If

        ' 投票Join1つのみ is true only for voting condition "1" and is passed into each 投票 join.
        Dim 投票Join1つのみ As Boolean
        Dim Is取消日時を見る As Boolean = True
        Dim strSqlwhere As String = ""
        Dim Is台帳両方ある台帳抽出なし As Boolean = False
        Dim Is台帳両方あり抽出SQLを変える As Boolean = False
        Dim str選挙ID As String = ""

        投票Join1つのみ = (objSetting.投票台帳抽出条件 = "1")

        If objSetting.Is投票台帳抽出 = True Then


            ' The combined mode applies when voting extraction is joined with register or 異動
            ' extraction under 抽出形式 "1". The register condition then moves from its own AND clause
            ' into the OR group of the voting check.
            If objSetting.Is選挙人台帳抽出 OrElse objSetting.Is異動情報抽出 Then
                If objSetting.抽出形式 = "1" Then
                    Is台帳両方あり抽出SQLを変える = True
                End If
            End If

            For intrec As Integer = 0 To objSetting.選挙ID.Length - 1
                If objSetting.選挙ID抽出フラグ(intrec) Then
                    str選挙ID = objSetting.選挙ID(intrec)
                    ' With 選挙番号０ every selected election uses the shared all-elections id, so the
                    ' table alias becomes "t" followed by that id.
                    If objSetting.Is選挙番号０ Then
                        str選挙ID = mstr全選挙抽出
                    End If
                    ' Each election join is closed with its own ")" and counted in i, matching one
                    ' "(" opened before 選挙人台帳 in the FROM clause.
                    SqlJoin台帳 += 投票データJoin(Is取消日時を見る, str選挙ID, 投票Join1つのみ, objSetting.投票台帳抽出条件日dat)
                    SqlJoin台帳 += ")"
                    i += 1
                End If
            Next
        End If


        ''''''**** 抽出項目設定

        MySql = "SELECT s.*"
        ' The attached-info columns come first in the select list, and its join adds one more
        ' parenthesis level.
        If objSetting.Is付帯情報抽出 Then
            MySql += "," & 付帯情報Sql(True)
            i += 1
        End If
        If strJoin異動JoinSql <> "" Then
            MySql += "," & strJoin異動JoinSql
        End If
        If objSetting.抽出列 <> "" Then
            MySql &= "," & objSetting.抽出列
        End If

        ' The FROM clause opens one "(" for each join that follows, and each join closes its own.
        ' Example: attached info, 2 異動 reasons and 1 election give i = 4, which yields "FROM
        ' ((((選挙人台帳 AS s" followed by four joins that each end in ")".
        MySql &= " FROM " & New String("("c, i) & "選挙人台帳 AS s"

        ' The attached-info join directly follows 選挙人台帳, so its ")" closes the innermost
        ' parenthesis.
        If objSetting.Is付帯情報抽出 Then
            MySql += 付帯情報Sql(False)
            MySql += ")"
        End If
        If objSetting.Is異動情報抽出 Then
            MySql &= Sql異動Join
        End If

        MySql &= SqlJoin台帳   'リンク+)

        MySql &= " WHERE"
        ' Every extracted row is limited to the screen's 名簿区分 and 執行日, whatever else is selected.
        MySql &= " s.名簿区分 = " & GetSqlStringValue(mstr名簿区分)
        MySql &= " AND s.執行日 = " & GetSqlDayValue(mdat執行日)

        If objSetting.Is選挙人台帳抽出 Then
            ' With 補正登録分 "1", the clause from 補正登録分除外条件 is added, as the existing comment
            ' describes.
            If objSetting.補正登録分 = "1" Then      '補正登録分の場合は項目削除事由のないもの
                MySql &= " AND " & 補正登録分除外条件()
            End If
            '修正日ORの異動日、
            Select Case objSetting.選挙人台帳抽出条件
                ' "1" keeps rows with a modification date, "2" keeps rows with 異動 data, "4" keeps
                ' rows with either, and "9" keeps rows with neither. All four use the same
                ' condition date. Any other value adds no register condition.
                Case "1"
                    strSqlwhere &= 修正日あり条件(objSetting.選挙人台帳抽出条件日dat)
                Case "2"
                    strSqlwhere &= 異動データあり条件(objSetting.選挙人台帳抽出条件日dat)
                Case "4"
                    strSqlwhere &= "( " & 修正日あり条件(objSetting.選挙人台帳抽出条件日dat)
                    strSqlwhere &= " OR "
                    strSqlwhere &= 異動データあり条件(objSetting.選挙人台帳抽出条件日dat) & ")"
                Case "9"
                    strSqlwhere &= "( " & 修正日なし条件(objSetting.選挙人台帳抽出条件日dat)
                    strSqlwhere &= " AND "
                    strSqlwhere &= 異動データなし条件(objSetting.選挙人台帳抽出条件日dat) & ")"
            End Select
            If strSqlwhere <> "" Then
                ' In combined mode the register condition is not added here; it goes into the OR
                ' group of the voting check below.
                If objSetting.Is投票台帳抽出 = False OrElse Is台帳両方あり抽出SQLを変える = False Then
                    MySql &= " AND " & strSqlwhere
                End If

            End If
        End If
        ''**** 投票台帳抽出条件
        If objSetting.投票台帳抽出条件 = "9" Then
            ' Voting condition "9" replaces the per-election presence test with 投票データなし条件, even
            ' when voting extraction is off.
            MySql &= " AND " & 投票データなし条件()
        Else
            If objSetting.Is投票台帳抽出 Then
                If objSetting.抽出形式 <> "2" Then

                    ' A row passes when any selected election's join found a match. Example:
                    ' elections 3 and 5 give " AND (t3.個人番号 IS NOT NULL OR t5.個人番号 IS NOT NULL )".
                    ' 抽出形式 "2" skips this group entirely.
                    MySql &= " AND ("
                    Dim bln複数 As Boolean = False
                    For j As Integer = 0 To objSetting.選挙ID.Length - 1
                        If objSetting.選挙ID抽出フラグ(j) Then
                            If bln複数 Then
                                MySql &= " OR "
                            End If
                            str選挙ID = objSetting.選挙ID(j)
                            If objSetting.Is選挙番号０ Then
                                str選挙ID = mstr全選挙抽出
                            End If
                            MySql &= "t" & str選挙ID & ".個人番号 IS NOT NULL"
                            bln複数 = True
                        End If
                    Next
                    ' In combined mode the register condition is ORed into the group. Example: "
                    ' AND (t3.個人番号 IS NOT NULL OR <register condition> )". With no register
                    ' condition, s.個人番号 IS NOT NULL is ORed in.
                    If Is台帳両方あり抽出SQLを変える Then
                        '選挙人と異動があるときは台帳判定は条件なしと結合
                        If strSqlwhere <> "" Then
                            MySql = MySql & " OR " & strSqlwhere
                        Else
                            MySql &= " OR s.個人番号 IS NOT NULL"
                        End If
                    End If
                    MySql &= " )"
                End If
            End If
        End If

        ' The 裏 condition goes last, so it is also inside the SQL that is counted before the rows
        ' are read.
        If Is裏抽出() Then
            MySql &= 裏抽出条件(mdat執行日)
        End If

        Dim inttemp As Integer = 0
        Dim ltemp As Integer = 0
        Dim objrdex As MessageDialogErrorException = Nothing
        Dim strAcsmsg As String = ""
        Dim readerExtractData As System.Data.Common.DbDataReader = Nothing
        Dim strTempDbg As String = ""
        Try
            ' Dir$ returns an empty string when the file is missing. An existing transfer file is
            ' deleted first; if deletion fails, the run stops before the cursor or the buttons are
            ' changed.
            If Dir$(objSetting.転送ファイル) <> "" Then
                Kill(objSetting.転送ファイル)
            End If
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "転送ファイルの削除でエラーが発生しました。", ex)
            Exit Sub
        End Try

        ' The buttons stay disabled until the closing ボタン設定(True), which every path after this
        ' point reaches.
        Call マウスポインタ設定(True)
        mbln抽出中止 = False
        Call ボタン設定(False)
        Me.Refresh()
        strTempDbg = Now.ToLongTimeString
        ' The count is taken before ordering is added. It is -1 when counting failed and 0 when
        ' nothing matched; each case has already shown its own message.
        inttemp = 抽出件数取得(MySql)               '抽出件数の取得
        strTempDbg &= vbCrLf & Now.ToLongTimeString & " 件数抽出終了"
        If inttemp > 0 Then
            ' The ORDER BY from 抽出順設定 is appended only for the real read, so the COUNT subquery
            ' never carries it.
            MySql &= 抽出順設定()

            If mobjホスト転送管理.転送データ抽出(MySql, readerExtractData) = False Then
                マウスポインタ設定(False)
                Me.ShowErrorBox(AppGlobal.User, "抽出でエラーが発生しました。", mobjホスト転送管理.発生例外, mobjホスト転送管理.実行SQL)
            Else

                strTempDbg &= vbCrLf & Now.ToLongTimeString & " データ抽出終了"

                mobj転送ファイル = New Cテキスト作成

                ' The file is opened with the encoding chosen by 文字コード指定取得.
                If mobj転送ファイル.Open(objSetting.転送ファイル, 文字コード指定取得()) = False Then
                    strAcsmsg = "転送ファイルのＯＰＥＮでエラーが発生しました。"
                    strAcsmsg &= vbCrLf & vbCrLf & mobj転送ファイル.エラー内容
                    ' On an open failure the message is kept for the end of the method, and the
                    ' reader is closed here because the read block that normally closes it is
                    ' skipped.
                    readerExtractData.Close()
                Else
                    ' The stop button takes the place of the run button for the duration of the
                    ' read.
                    With cmd抽出中止
                        .Location = cmd抽出実行.Location
                        .Visible = True
                    End With
                    cmd抽出実行.Visible = False
                    ' 処理件数表示 is called first with the total from the count query, then once per
                    ' written row with the running count and 0.
                    Call 処理件数表示(ltemp, inttemp)
                    Me.Refresh()
                    ltemp = 0

                    Dim str先頭 As String
                    Dim str出力行 As String
                    With readerExtractData
                        Try
                            While .Read()
                                str先頭 = ""
                                str出力行 = ""
                                Dim bln変換あり As Boolean = False
                                Dim bln選挙人台帳 As Boolean = True
                                Dim bln投票台帳 As Boolean = True

                                ' Register condition "2" marks the row for conversion and starts
                                ' bln選挙人台帳 as false. Otherwise bln選挙人台帳 starts true.
                                If objSetting.Is異動情報抽出 OrElse objSetting.Is選挙人台帳抽出 Then
                                    If objSetting.選挙人台帳抽出条件 = "2" Then
                                        bln変換あり = True      '変換区分設定がある場合
                                        bln選挙人台帳 = False
                                    End If
                                End If
                                ' bln投票台帳 starts true when no voting extraction is requested, so
                                ' that check cannot block output, and false otherwise.
                                If objSetting.Is投票台帳抽出 = False Then
                                    bln投票台帳 = True
                                Else
                                    bln投票台帳 = False
                                End If
                                Dim str変換結果 As String = ""

                                '' 抽出項目を出力順に調べていく
                                For i = 0 To 抽出項目.Length - 1
                                    '行データを作る
                                    '連結区分
                                    If objSetting.ファイル形式 = "1" Then
                                        ' For file format "1", items from index 1 on get a leading
                                        ' comma, while item 0 has none.
                                        If i = 1 Then
                                            str先頭 = ","
                                        End If
                                        ' With 最終項目改行, the separator is cleared at the
                                        ' second-to-last item and stays empty. Example with 5
                                        ' items: item 0 has no separator, items 1 and 2 get ",",
                                        ' and items 3 and 4 get none.
                                        If i = 抽出項目.Length - 2 AndAlso objSetting.Is最終項目改行 Then
                                            str先頭 = ""
                                        End If
                                    End If
                                    Dim bln次項目連結 As Boolean = False
                                    ' The last item never looks ahead; any other item is joined
                                    ' when the next item has a 結合桁数Int of 1 or more.
                                    If i < 抽出項目.Length - 1 Then
                                        If 抽出項目(i + 1).結合桁数Int >= 1 Then
                                            bln次項目連結 = True
                                        End If
                                    End If
                                    ' The previous item's result is passed back in as the last
                                    ' argument, and the two table flags are passed too. The output
                                    ' rule below reads those flags after all items are handled.
                                    str変換結果 = Tstr(抽出項目(i), _
                                                                 readerExtractData, _
                                                                 bln変換あり, _
                                                                 bln選挙人台帳, _
                                                                 bln投票台帳, _
                                                                 bln次項目連結, _
                                                                 str変換結果)
                                    ' While the next item is joined, nothing is written and the
                                    ' result is carried into the next Tstr call. It is appended
                                    ' with one separator only at the first item whose successor is
                                    ' not joined, and is then reset.
                                    If Not bln次項目連結 Then
                                        '文字列を編集する
                                        str出力行 &= str先頭 & str変換結果
                                        '変換区分設定項目は次項目と連結しない
                                        str変換結果 = ""
                                    End If
                                Next
                                '出力制限
                                Dim bln出力 As Boolean = False
                                ' Outside combined mode with 抽出形式 "0", register condition "9"
                                ' always writes the row; any other condition needs both flags
                                ' true. Other formats need only bln選挙人台帳. Combined mode writes the
                                ' row when either flag is true.
                                If Not Is台帳両方あり抽出SQLを変える Then
                                    If objSetting.抽出形式 = "0" Then
                                        If objSetting.選挙人台帳抽出条件 = "9" Then  '選挙人台帳抽出条件が条件なしの場合
                                            bln出力 = True
                                        ElseIf bln選挙人台帳 Then
                                            If bln投票台帳 Then
                                                bln出力 = True
                                            End If
                                        End If
                                    Else
                                        If bln選挙人台帳 Then
                                            bln出力 = True
                                        End If
                                    End If
                                Else
                                    If bln選挙人台帳 OrElse bln投票台帳 Then
                                        bln出力 = True
                                    End If
                                End If
                                If bln出力 Then
                                    ' The count only rises for rows actually written, so it can
                                    ' end below the total from the count query.
                                    mobj転送ファイル.テキスト１行出力(str出力行, False)        'バッファに詰め込み
                                    ltemp += 1

                                    Call 処理件数表示(ltemp, 0)

                                    ' A timestamp line is added to strTempDbg every 10000 written
                                    ' rows.
                                    If ltemp Mod 10000 = 0 Then
                                        strTempDbg &= vbCrLf & Now.ToLongTimeString & " データ出力終了 " & ltemp.ToString
                                    End If
                                End If
                                ' The stop flag is checked after each row, whether or not the row
                                ' was written.
                                If mbln抽出中止 Then
                                    cmd抽出中止.Visible = False
                                    Exit While
                                End If
                            End While
                        Catch objAcsEx As MessageDialogErrorException
                            ' Dialog exceptions are kept as they are, and any other exception is
                            ' wrapped in ExceptionDbSelect. Either way the loop ends and the
                            ' message waits for the end of the method.
                            objrdex = objAcsEx
                        Catch ex As Exception
                            objrdex = New ExceptionDbSelect(ex.Message, ex)
                        Finally
                            strTempDbg &= vbCrLf & Now.ToLongTimeString & " データ出力終了 " & ltemp.ToString
                            ' The reader is closed in Finally, so it is closed after a normal end,
                            ' a stop or an error.
                            .Close()
                            strTempDbg &= vbCrLf & Now.ToLongTimeString & " データCLOSE終了 "
                        End Try
                    End With
                    ' The transfer file is closed even after a read error or a stop, so the rows
                    ' written so far remain in it.
                    mobj転送ファイル.Close()
                    strTempDbg &= vbCrLf & Now.ToLongTimeString & " 転送ファイルCLOSE終了 "
                End If

                ''*** エラー処理と終了処理

                マウスポインタ設定(False)

                pnl読み込み中.Visible = False

                ' A read error takes priority over an open failure; the completion message appears
                ' only when neither happened.
                If objrdex IsNot Nothing Then
                    Me.ShowErrorBox(AppGlobal.User, "転送データの抽出でエラーが発生しました。", objrdex)
                ElseIf strAcsmsg <> "" Then
                    Me.ShowErrorBox(AppGlobal.User, strAcsmsg)
                Else
                    Call ShowInformationBox(Me, "抽出処理を終了いたしました。")
                End If
            End If
        End If

        ' The screen is restored on every path after the file deletion, including a zero count and
        ' an extraction failure.
        Call ボタン設定(True)
        cmd抽出実行.Visible = True
        cmd抽出中止.Visible = False

    End Sub

    ''' <summary>ボタンの有効化を設定
    '''     true ボタン有効、false ボタン無効</summary>
    Private Sub ボタン設定(ByVal bln有効 As Boolean)
        ' 抽出中止 is not in this list; its visibility is switched separately in 抽出実行.
        cmd参照.Enabled = bln有効
        cmd転送ﾌｧｲﾙ表示.Enabled = bln有効
        cmd設定更新.Enabled = bln有効
        chk別名保存.Enabled = bln有効
        cmd設定削除.Enabled = bln有効
        cmd行削除.Enabled = bln有効
        cmd行追加.Enabled = bln有効
        cmd行挿入.Enabled = bln有効
        cmd抽出実行.Enabled = bln有効
        cmd戻る.Enabled = bln有効

        pnl基本抽出条件_選挙人台帳.Enabled = bln有効
        pnlレイアウト設定.Enabled = bln有効
        pnl執行日.Enabled = bln有効
        pnl抽出条件.Enabled = bln有効
        pnl転送ファイル.Enabled = bln有効
        lst変換区分.Enabled = bln有効
        tab台帳.Enabled = bln有効
    End Sub

    ''' <summary>
    ''' 転送データの抽出件数を取得
    ''' </summary>
    ''' <param name="str抽出Sql">転送データの抽出Sql文</param>
    Private Function 抽出件数取得(ByVal str抽出Sql As String) As Integer

        Dim objrdex As MessageDialogErrorException = Nothing
        Dim reader As System.Data.Common.DbDataReader = Nothing
        Dim 列件数 As String
        Dim 抽出件数SQL As String

        列件数 = "-1"
        抽出件数SQL = "SELECT COUNT(*) AS 件数 FROM (" & str抽出Sql & ") AS cnt"
        ' The extraction SQL is wrapped as a derived table, so any SELECT that 抽出実行 builds can be
        ' counted without change.
        If mobjホスト転送管理.転送データ抽出(抽出件数SQL, reader) = False Then
            マウスポインタ設定(False)
            Me.ShowErrorBox(AppGlobal.User, "転送件数抽出でエラーが発生しました。", mobjホスト転送管理.発生例外, mobjホスト転送管理.実行SQL)   '条件作成中であれば条件作成中のままとする
        Else
            Try
                ' The count is read from the first row only. If the query fails or returns no row,
                ' the result stays "-1".
                If reader.Read() Then
                    列件数 = CDB.NullToSpace(reader.Item("件数")).ToString        '転送件数
                End If
            Catch objAcsEx As MessageDialogErrorException
                objrdex = objAcsEx
            Catch ex As Exception
                objrdex = New ExceptionDbSelect(ex.Message, ex)
            Finally
                reader.Close()
            End Try
            If objrdex IsNot Nothing Then
                マウスポインタ設定(False)
                Me.ShowErrorBox(AppGlobal.User, "転送件数データの取得でエラーが発生しました。", objrdex)  '条件作成中であれば条件作成中のままとする
            End If
        End If
        ' Only a true zero shows the no-data message; -1 returns silently because an error box has
        ' already been shown.
        If 列件数 = "0" Then
            マウスポインタ設定(False)
            Me.ShowInformationBox(Me, "指定条件に該当するデータはありません")
        End If
        ' The caller treats any value below 1 as "do not extract".
        Return CInt(列件数)
    End Function

    ''' <summary>異動事由の対象項目にチェックを付ける</summary>
    ''' <param name="str転送項目"></param>
    ''' <param name="intRow"></param>
    Private Sub 異動事由項目設定(ByVal str転送項目 As String, ByVal intRow As Integer)
        ' The loop stops at the first reason whose name equals the chosen item, so later reasons
        ' with the same name never mark the row.
        For i As Integer = 0 To mobj異動事由.Length - 1     '異動事由項目の設定
            With mobj異動事由(i)
                ' Only the first reason with a matching name marks the row (in the hidden 項目ID column);
                ' the item name just chosen stays. With no match the row is left unchanged.
                If .str異動事由名 = str転送項目 Then
                    dgv転送項目(col.項目ID, intRow).Value = True
                    Exit For
                End If
            End With
        Next
    End Sub

    Private Function 異動情報項目チェック(ByRef str抽出列 As String) As Boolean
        異動情報項目チェック = False
        ' True for the three fixed transfer date names, for "異動日", and for any name that matches a
        ' 異動 reason. The ByRef argument is not changed.
        Select Case str抽出列
            Case "転出異動日", "住基異動日", "選管異動日"
                異動情報項目チェック = True
            Case "異動日"
                異動情報項目チェック = True
            Case Else
                異動情報項目チェック = Is異動事由項目(str抽出列)

        End Select
    End Function

    Private Function Is異動事由項目(ByVal str抽出列 As String) As Boolean
        Is異動事由項目 = False
        For index As Integer = 0 To mobj異動事由.Length - 1     '異動事由項目の設定
            With mobj異動事由(index)
                If .str異動事由名 = str抽出列 Then
                    Is異動事由項目 = True
                    Exit For
                End If
            End With
        Next
    End Function

    Private Function Is付帯項目(ByVal str抽出列 As String) As Boolean
        Is付帯項目 = False
        ' The name is compared only against 付帯項目名, and the first match ends the search.
        For Each 付帯情報 As st付帯項目情報 In mobj付帯項目情報
            With 付帯情報
                If .付帯項目名 = str抽出列 Then
                    Is付帯項目 = True
                    Exit For
                End If
            End With
        Next

    End Function

    ''' <summary>
    ''' With True, one "f.項目&lt;number&gt; AS &lt;name&gt;" entry is returned for each attached
    ''' item, separated by commas; with False, the LEFT JOIN on the three keys is returned. The
    ''' caller closes the join with ")".
    ''' </summary>
    Private Function 付帯情報Sql(ByVal blnSelect As Boolean) As String
        付帯情報Sql = ""
        If blnSelect Then
            For Each 付帯情報 As st付帯項目情報 In mobj付帯項目情報
                If 付帯情報Sql <> "" Then
                    付帯情報Sql &= ","
                End If
                付帯情報Sql &= "f.項目" & 付帯情報.付帯項目番号 & " AS " & 付帯情報.付帯項目名
            Next
        Else
            付帯情報Sql &= " LEFT JOIN 選挙人台帳付帯情報 AS f ON"
            付帯情報Sql &= " f.個人番号 = s.個人番号"
            付帯情報Sql &= " AND f.名簿区分 = s.名簿区分"
            付帯情報Sql &= " AND f.執行日 = s.執行日"
        End If
    End Function

    ''' <summary>
    ''' 異動情報のJoin文を作成する。抽出列には次に抽出すべき異動情報項目が設定される。
    ''' </summary>
    ''' <param name="str抽出列"></param>
    ''' <param name="dat異動日"></param>
    ''' <param name="intJoinテーブル数"></param>
    ''' <returns></returns>
    Private Function 全異動データJoin(ByRef str抽出列 As String, ByVal dat異動日 As Date, ByRef intJoinテーブル数 As Integer) As String
        全異動データJoin = ""

        ' One join is made for each 異動 reason and intJoinテーブル数 is raised by one for each, so the
        ' caller can open the matching parentheses.
        For i As Integer = 0 To mobj異動事由.Length - 1
            ' Only the last character of 異動事由種別 is compared, and the column alias is the reason
            ' name with a leading "_".
            Dim str異動事由種別 As String = Strings.Right(mobj異動事由(i).str異動事由種別, 1)
            Dim str異動事由列名 As String = "_" & mobj異動事由(i).str異動事由名     'また別名
            全異動データJoin &= 異動データJoin(str異動事由種別, mobj異動事由(i).str異動事由コード, str異動事由列名, str抽出列, dat異動日)
            全異動データJoin &= ")"
            intJoinテーブル数 += 1
        Next
    End Function

    ''' <summary>
    ''' The type and code filters go into the ON clause. The type and code are inserted without
    ''' quotes, so they must already be valid SQL literals. The alias is "i" plus the code, and two
    ''' columns, code and 異動日, are added to str抽出列.
    ''' </summary>
    Private Function 異動データJoin1(ByVal str異動事由種別 As String, ByVal str異動事由CD As String, ByVal str列名 As String, ByRef str抽出列 As String, ByVal dat異動日 As Date) As String
        Dim strTableName As String
        異動データJoin1 = ""
        strTableName = "i" & str異動事由CD
        If str抽出列 <> "" Then
            str抽出列 &= ","
        End If
        str抽出列 &= strTableName & ".異動事由コード AS " & str列名 & "," & strTableName & ".異動日 AS " & str列名 & "異動日"
        異動データJoin1 &= " LEFT JOIN 選挙人異動情報 AS " & strTableName & " ON"
        異動データJoin1 &= " " & strTableName & ".個人番号 = s.個人番号"
        異動データJoin1 &= " AND " & strTableName & ".名簿区分 = s.名簿区分"
        異動データJoin1 &= " AND " & strTableName & ".執行日 = s.執行日"
        異動データJoin1 &= " AND " & strTableName & ".異動事由種別 = " & str異動事由種別
        異動データJoin1 &= " AND " & strTableName & ".異動事由コード = " & str異動事由CD

        ' A default Date means no floor on 異動処理日.
        If dat異動日 <> Nothing Then
            異動データJoin1 &= " AND " & strTableName & ".異動処理日 >= " & GetSqlDayValue(dat異動日)
        End If

    End Function
    ''' <summary>
    ''' Adds the same two columns as 異動データJoin1, but filters 選挙人異動情報 in a subquery first and joins
    ''' only on the three keys. The closing ")" is left to the caller.
    ''' </summary>
    Private Function 異動データJoin(ByVal str異動事由種別 As String, ByVal str異動事由CD As String, ByVal str列名 As String, ByRef str抽出列 As String, ByVal dat異動日 As Date) As String
        Dim strTableName As String
        異動データJoin = ""
        strTableName = "i" & str異動事由CD
        If str抽出列 <> "" Then
            str抽出列 &= ","
        End If
        str抽出列 &= strTableName & ".異動事由コード AS " & str列名 & "," & strTableName & ".異動日 AS " & str列名 & "異動日"
        異動データJoin &= " LEFT JOIN "
        異動データJoin &= " (SELECT * FROM 選挙人異動情報 WHERE "
        異動データJoin &= "     異動事由種別 = " & str異動事由種別
        異動データJoin &= " AND 異動事由コード = " & str異動事由CD
        ' The date floor applies inside the subquery, so out-of-range rows give NULL columns
        ' rather than removing the register row.
        If dat異動日 <> Nothing Then
            異動データJoin &= " AND 異動処理日 >= " & GetSqlDayValue(dat異動日)
        End If
        異動データJoin &= ")"
        異動データJoin &= " AS " & strTableName & " ON"
        異動データJoin &= " " & strTableName & ".個人番号 = s.個人番号"
        異動データJoin &= " AND " & strTableName & ".名簿区分 = s.名簿区分"
        異動データJoin &= " AND " & strTableName & ".執行日 = s.執行日"

    End Function


    ''' <summary>投票データのjoin文を作成</summary>
    ''' <param name="bln外部結合">外部結合の場合はTrue</param>
    ''' <param name="str選挙ID">対象選挙ID</param>
    ''' <param name="bln交付受理済みのみ">交付・受理済み抽出の場合はTrue</param>
    ''' <param name="dat交付受理日">交付・受理の条件日付</param>
    Private Function 投票データJoin1(ByVal bln外部結合 As Boolean, ByVal str選挙ID As String, ByVal bln交付受理済みのみ As Boolean, ByVal dat交付受理日 As Date) As String
        ' Builds the join for one election's 投票情報, with the alias "t" plus the election id. The
        ' alias is what 抽出実行's IS NOT NULL test refers to.
        Dim strTEMP As String = ""
        Dim strTableName As String
        Dim strVotingCondition As String

        strTableName = "t" & str選挙ID      '選挙番号でチェックするかどうは意味がない。NoneでもカラになっているしAlでも抽出されているし
        投票データJoin1 = ""
        strVotingCondition = ""

        ' An INNER join keeps only register rows that have a matching voting row; a LEFT join
        ' keeps every register row.
        If bln外部結合 Then
            投票データJoin1 &= " LEFT"
        Else
            投票データJoin1 &= " INNER"
        End If
        投票データJoin1 &= " JOIN 投票情報 AS " & strTableName & " ON"
        投票データJoin1 &= " " & strTableName & ".個人番号 = s.個人番号"
        投票データJoin1 &= " AND " & strTableName & ".名簿区分 = s.名簿区分"
        投票データJoin1 &= " AND " & strTableName & ".執行日 = s.執行日"
        ' With the all-elections id, no 選挙ID filter is added, so voting rows of every election
        ' match.
        If str選挙ID <> mstr全選挙抽出 Then
            投票データJoin1 &= " AND " & strTableName & ".選挙ID = " & str選挙ID
        End If
        投票データJoin1 &= " AND " & strTableName & ".取消日時 IS NULL"
        If bln交付受理済みのみ Then
            ' The comparison is on text. Because '10' sorts before '7', it passes "<= '7'" and has
            ' to be excluded separately; a selected list is used as given.
            If mstr抽出対象投票状態 = "" Then   '全て
                投票データJoin1 &= " AND " & strTableName & ".投票状態 <= '7'"
                投票データJoin1 &= " AND " & strTableName & ".投票状態 <> '10'"
            Else                                '個別選択
                投票データJoin1 &= " AND " & strTableName & ".投票状態 IN (" & mstr抽出対象投票状態 & ")"
            End If
            ' A row matches when either the issue date or the receipt date is on or after the
            ' condition date.
            If dat交付受理日 <> Nothing Then
                投票データJoin1 &= " AND ("
                投票データJoin1 &= strTableName & ".不在交付日 >= " & GetSqlDayValue(dat交付受理日)
                投票データJoin1 &= " OR "
                投票データJoin1 &= strTableName & ".不在受理日 >= " & GetSqlDayValue(dat交付受理日)
                投票データJoin1 &= " )"
            End If
        End If

    End Function

End Class
