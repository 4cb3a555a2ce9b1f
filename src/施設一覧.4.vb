' Saves a facility record and looks up postal codes and addresses for the facility edit form. The
' update button first runs checkInputData and checkCanUpdate. checkCanUpdate chooses between
' insert and update by whether getHomeMasterData returns rows, asks the user to confirm, and
' re-checks that the selected district and facility class still exist. insertHomeMaster or
' updateHomeMaster then runs one SQL statement on each command/transaction pair from AppGlobal.DB,
' and the form is reloaded with the previous selection restored. The two search buttons query the
' KEN_add table and then open the 郵便番号検索 dialog, which is handed the ZIP and address controls. The
' form fields mIsEdit and mSav_districtCode are shared by the save path and the district combo
' handlers.
Imports System.Data.Common

Partial Public Class 施設一覧
    Inherits ValroVio.FormBasis

#Region "定数宣言"

#End Region

#Region "変数宣言"

#End Region

#Region "列挙体宣言"

    ''' <summary>対象区分種類を表す列挙体</summary>
    Enum TargetKind As Integer

        ''' <summary>全て</summary>
        ALL = 0

        ''' <summary>国内有効のみ</summary>
        ONLY_DOMESTIC

        ''' <summary>国外有効のみ</summary>
        ONLY_ABLOAD

        ''' <summary>配信有効のみ</summary>
        ONLY_DELIVERY

    End Enum

#End Region

#Region "施設情報を更新する処理"
    ''' <summary>
    ''' 施設情報を更新する処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click

        '更新処理区分
        Dim wKbn As Integer
        '再表示 選択位置
        Dim wDistSelIdx As Integer
        '再選択項目
        Dim wHomeIdx As String
        '処理結果
        Dim wRtn As Boolean

        '入力データチェック
        If Not checkInputData(1) Then Exit Sub

        '更新／新規追加可能かチェック　、更新可能なら更新／新規追加区分、選択項目の設定
        If Not checkCanUpdate(wKbn) Then Exit Sub

        '処理中に設定
        Me.Enabled = False
        ' The form is disabled for the whole database operation so the user cannot click again
        ' until the insert or update has returned.
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        '更新後選択する項目をセット
        wHomeIdx = CType(DistrictCombobox.SelectedItem, CodeItemString).Code _
                   + HomeCodeTextbox.Text + " " + HomeNameTextbox.Text

        ' wKbn comes from checkCanUpdate: 0 means no existing row was found, so a new row is
        ' inserted; 1 means the existing row is overwritten.
        If wKbn = 0 Then
            wRtn = insertHomeMaster()
        Else
            wRtn = updateHomeMaster()
        End If

        '元に戻す
        Me.UseWaitCursor = False
        ' The form is re-enabled before any message box and whether or not the save succeeded; on
        ' failure the insert/update routines have already shown their own error box.
        Me.Cursor = Cursors.Default
        Me.Enabled = True

        ' Only success shows a message here, and the wording depends on whether an insert or an
        ' update was run.
        If wRtn Then
            If wKbn = 0 Then
                ShowInformationBox(Me, "施設情報を追加しました。")
            Else
                ShowInformationBox(Me, "施設情報を更新しました。")
            End If
        End If
        ' Runs whether or not the save succeeded, so the inputs are cleared and the edit flag is
        ' reset in both cases.
        Call clearControls()
        mIsEdit = False

        '現在選択中のアイテムの位置を記録
        wDistSelIdx = DistrictList.SelectedIndex

        '更新前情報の再表示
        Call Form_Shown(sender, e)

        ' The district index is captured before Form_Shown reloads the lists and is written back
        ' by position, so it reselects the same district only if the list order is unchanged.
        DistrictList.SelectedIndex = wDistSelIdx
        ' The text matches the list entry format of district code + facility code + space + name,
        ' e.g. "01" + "005" + " " + "A" gives "01005 A". The handler is then called directly so
        ' the detail fields are reloaded for that entry.
        FacilitiesList.Text = wHomeIdx
        FacilitiesList_SelectedIndexChanged(sender, e)

    End Sub
#End Region

#Region "入力データチェック処理"

    ''' <summary>
    ''' 入力データチェック処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkCanUpdate(ByRef wKbn As Integer) As Boolean

        '警告メッセージ
        Dim msg As String
        ' The same variable is reused for three separate lookups below.
        Dim tmpDT As DataTable = Nothing
        Dim cBuf As Boolean

        ' A Nothing result (read error) is treated the same as zero rows, so it leads to the
        ' new-registration path.
        tmpDT = getHomeMasterData()
        If tmpDT Is Nothing OrElse tmpDT.Rows.Count < 1 Then
            wKbn = 0
            msg = "該当の地区・施設番号で施設を新規登録します。↓登録して宜しいですか？"
        Else
            wKbn = 1
            msg = "該当の地区・施設番号で登録済みの施設を上書き更新します。↓更新して宜しいですか？"
        End If

        ' If the user declines, False is returned. wKbn has already been set, but the caller exits
        ' without using it.
        If Not Me.ShowQuestionBox(Me, msg, True) Then Return False

        ' The extra warning applies only to inserts whose facility code text is exactly "999"; the
        ' text is compared untrimmed.
        If wKbn = 0 And HomeCodeTextbox.Text = "999" Then
            If Not Me.ShowQuestionBox(Me, _
                "該当の地区の施設番号が999に達しています。↓登録後は該当地区での自動発番機能は使用できません。↓登録して宜しいですか？", _
                False) Then Return False
        End If

        ' Nothing means the lookup itself failed and is let through. Only an empty result counts
        ' as "district changed": the district combo is reloaded and focused, and the save is
        ' cancelled.
        tmpDT = checkHomeClassMasterData()
        '取得エラー以外
        If tmpDT IsNot Nothing AndAlso tmpDT.Rows.Count < 1 Then
            ShowInformationBox(Me, "既に地区情報が変更されています。")
            cBuf = getHomeClassMasterData()
            Me.DistrictCombobox.Select()
            Return False
        End If


        ' Same rule as the district check, applied to the facility class combo.
        tmpDT = checkHomeDivideMasterData()
        '取得エラー以外
        If tmpDT IsNot Nothing AndAlso tmpDT.Rows.Count < 1 Then
            ShowInformationBox(Me, "既に施設区分情報が変更されています。")
            cBuf = getHomeDivideMasterData()
            Me.HomeDivideCombobox.Select()
            Return False
        End If

        ' True means wKbn is valid and the user has confirmed the operation.
        Return True

    End Function

    ''' <summary>
    ''' 施設マスタ登録処理
    ''' </summary>
    ''' <returns>
    ''' True:正常処理
    ''' False:異常処理
    ''' </returns>
    ''' <remarks></remarks>
    Private Function insertHomeMaster() As Boolean

        '施設マスタの地区コード
        Dim homeDistrictCd As String
        '施設マスタの区分
        Dim homeDivideCd As String
        'エラーメッセージ
        Dim wMsg As String
        'トランザクション
        Dim dbTr() As DbTransaction
        'DBコマンド
        Dim dbComm() As DbCommand
        '登録SQL
        Dim sqlInsert As String
        'ループカウンタ
        Dim i As Integer
        ' Holds the affected row count from each ExecuteNonQuery call.
        Dim intRtn As Integer
        '処理結果
        Dim wRtn As Boolean

        ' wRtn starts True, so if GetDataTransaction returns an empty array no statement runs and
        ' the function reports success.
        wRtn = True
        '施設マスタの地区コードを設定
        homeDistrictCd = CType(DistrictCombobox.SelectedItem, CodeItemString).Code
        ' Both combo boxes need a selected item here; the casts run before the Try, so an empty
        ' selection is not caught by this function.
        homeDivideCd = CType(HomeDivideCombobox.SelectedItem, CodeItemString).Code
        ' Left as Nothing so the cleanup below can tell whether the transactions and commands were
        ' actually obtained.
        dbTr = Nothing
        dbComm = Nothing

        'SQLの設定(施設マスタデータの追加)
        sqlInsert = "INSERT INTO [施設マスタ]([c_id],[c_key],[c_skey]"
        ' Columns: c_key is the district, c_skey is district + facility code, c_data is the name,
        ' c_wk is empty, c_swk is the honorific, c_ad is the address, c_seki is phone + manager,
        ' c_scd is the facility class, c_ad1 is the ZIP, and c_ad2 is the address again.
        sqlInsert &= ",[c_data],[c_wk],[c_swk],[c_ad]"
        sqlInsert &= ",[c_seki],[c_scd],[c_ad1],[c_ad2]"
        sqlInsert &= ")VALUES("
        ' Eleven values are written in the same order as the eleven columns listed above.
        sqlInsert &= GetSqlStringValue(CID_MST_HOME) & ","      '施設マスタ識別ID
        ' c_skey is the two codes joined, e.g. district "01" and facility "005" give "01005".
        sqlInsert &= GetSqlStringValue(homeDistrictCd) & ","    '地区コード
        sqlInsert &= GetSqlStringValue(homeDistrictCd _
                                        & HomeCodeTextbox.Text) & ","    '地区コード+施設コード
        ' GetSqlStringValue wraps each value before it is concatenated into the statement text.
        sqlInsert &= GetSqlStringValue(HomeNameTextbox.Text) & ","      '施設名
        sqlInsert &= GetSqlStringValue("") & ","
        sqlInsert &= GetSqlStringValue(HonorificCombobox.Text) & ","    '尊称
        sqlInsert &= GetSqlStringValue(AddressOneTextbox.Text) & ","    ''住所
        ' The phone number and the vote manager are stored in one column, joined by a full-width
        ' space.
        sqlInsert &= GetSqlStringValue(TelephoneNumberTextboxNumberOnly.Text _
                                         & "　" _
                                         & VoteManagerTextbox.Text) & ","    ''備考
        sqlInsert &= GetSqlStringValue(homeDivideCd) & ","    ''施設区分コード
        ' The ZIP is stored as the two boxes joined, e.g. "123" + "4567" gives "1234567".
        sqlInsert &= GetSqlStringValue(ZIPCodeOneTextboxNumberOnly.Text _
                                         & ZIPCodeTwoTextboxNumberOnly.Text) & "," ''郵便番号
        ' AddressOneTextbox supplies both c_ad and c_ad2; AddressTwoTextbox is not written.
        sqlInsert &= GetSqlStringValue(AddressOneTextbox.Text)    ''住所

        ' The statement is complete at this point and is reused unchanged for every command.
        sqlInsert &= ");"

        ' Errors from opening the connection, obtaining the transactions or running the statement
        ' all end here and set wRtn to False, so the next block rolls back.
        Try

            'DBオープン
            AppGlobal.DB.OpenConnection()

            'トランザクション情報の取得(コマンドオブジェクト分必要)
            dbTr = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)

            'データ更新用ＳＱＬコマンドオブジェクトの取得
            dbComm = AppGlobal.DB.GetDataCommand()

            'コマンドにトランザクションを設定
            For i = 0 To dbTr.Length - 1
                ' Commands and transactions are paired by index; this assumes dbComm has at least
                ' as many elements as dbTr.
                dbComm(i).Transaction = dbTr(i)
            Next i

            ' The same INSERT runs on each pair, and the loop stops at the first pair that does
            ' not affect exactly one row.
            For i = 0 To dbTr.Length - 1
                '更新処理実行
                dbComm(i).CommandText = sqlInsert
                intRtn = dbComm(i).ExecuteNonQuery()
                ' Success means exactly one affected row. A count of 0 gives the "may already be
                ' registered" message, and any other count gives the generic failure message.
                wRtn = (intRtn = 1)
                If Not wRtn Then
                    If intRtn < 1 Then
                        wMsg = "施設情報が既に登録されている可能性があります。↓" _
                               & My.Resources.Title & "を一旦終了して状態を確認してください。"
                    Else
                        wMsg = "施設情報を登録できませんでした。"
                    End If
                    ' The command object is passed so the error box can include the statement that
                    ' failed.
                    ShowErrorBox(AppGlobal.User, wMsg, Nothing, dbComm(i))
                    Exit For
                End If
            Next i

        Catch excp As MessageDialogErrorException
            ' The more specific MessageDialogErrorException is caught before the general
            ' Exception; only the message text differs.
            ShowErrorBox(AppGlobal.User, "施設情報の登録中にエラーが発生しました。", excp, sqlInsert)
            wRtn = False
        Catch excp As Exception
            ShowErrorBox(AppGlobal.User, "登録中にエラーが発生しました。", excp, sqlInsert)
            wRtn = False
        End Try

        ' Commit and rollback run in their own Try so that the connection is still closed and
        ' objects disposed even if they throw. A single wRtn decides for every transaction.
        Try
            'トランザクションオブジェクトが取得できている場合
            If dbTr IsNot Nothing Then
                For i = 0 To dbTr.Length - 1
                    'コミット出来なかった場合はロールバック
                    If wRtn Then
                        dbTr(i).Commit()
                    Else
                        dbTr(i).Rollback()
                    End If
                Next i
            End If

        Catch excp As Exception
            ' A failed commit or rollback also turns the result to False.
            ShowErrorBox(AppGlobal.User, "登録処理中にエラーが発生しました。", excp)
            wRtn = False
        End Try

        'データベースを閉じる
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()

        'データベース更新用コマンドオブジェクトの廃棄
        If dbComm IsNot Nothing Then
            ' Commands are disposed before the transactions they reference, and the array slots
            ' are set to Nothing.
            For i = 0 To dbComm.Length - 1
                dbComm(i).Dispose()
                dbComm(i) = Nothing
            Next i
            dbComm = Nothing
        End If

        'トランザクションの廃棄
        If dbTr IsNot Nothing Then
            For i = 0 To dbTr.Length - 1
                dbTr(i).Dispose()
                dbTr(i) = Nothing
            Next i
            dbTr = Nothing
        End If

        ' True only if every statement affected one row and every commit succeeded.
        Return wRtn

    End Function


    ''' <summary>
    ''' 施設マスタ更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function updateHomeMaster() As Boolean

        '施設マスタの地区コード
        Dim homeDistrictCd As String
        '施設マスタの区分
        Dim homeDivideCd As String
        'エラーメッセージ
        Dim wMsg As String
        'トランザクション
        Dim dbTr() As DbTransaction
        'DBコマンド
        Dim dbComm() As DbCommand
        '登録SQL
        Dim sqlInsert As String
        'ループカウンタ
        Dim i As Integer
        ' Holds the affected row count from each UPDATE.
        Dim intRtn As Integer
        '処理結果
        Dim wRtn As Boolean

        ' As in insertHomeMaster, an empty transaction array leaves the result True without
        ' running anything.
        wRtn = True
        '施設マスタの地区コードを設定
        homeDistrictCd = CType(DistrictCombobox.SelectedItem, CodeItemString).Code
        ' Same precondition as the insert: both combos need a selected item, and this runs outside
        ' the Try.
        homeDivideCd = CType(HomeDivideCombobox.SelectedItem, CodeItemString).Code
        ' Left as Nothing so cleanup can detect whether they were obtained.
        dbTr = Nothing
        dbComm = Nothing

        'SQLの設定(施設マスタデータの更新)
        sqlInsert = "UPDATE [施設マスタ] SET "
        ' Every stored column except the key columns and c_wk is overwritten; c_ad and c_ad2 both
        ' receive AddressOneTextbox.
        sqlInsert &= " [c_data] = " & GetSqlStringValue(HomeNameTextbox.Text)
        sqlInsert &= ",[c_swk] = " & GetSqlStringValue(HonorificCombobox.Text)    '尊称
        sqlInsert &= ",[c_ad]=" & GetSqlStringValue(AddressOneTextbox.Text)       '連絡先住所
        ' Phone and vote manager share c_seki, joined by a full-width space, in the same format as
        ' the insert.
        sqlInsert &= ",[c_seki]=" & GetSqlStringValue(TelephoneNumberTextboxNumberOnly.Text _
                                      & "　" & VoteManagerTextbox.Text)  '電話番号＋投票管理者
        sqlInsert &= ",[c_scd]=" & GetSqlStringValue(homeDivideCd)                '施設区分コード
        sqlInsert &= ",[c_ad1]=" & GetSqlStringValue(ZIPCodeOneTextboxNumberOnly.Text _
                                      & ZIPCodeTwoTextboxNumberOnly.Text)         '郵便番号　
        sqlInsert &= ",[c_ad2]=" & GetSqlStringValue(AddressOneTextbox.Text)      '連絡先住所

        ' The row is located by the same three key values the insert writes, so district +
        ' facility code identify the facility.
        sqlInsert &= " WHERE [c_id]=" & GetSqlStringValue(CID_MST_HOME)
        sqlInsert &= " AND   [c_key]=" & GetSqlStringValue(homeDistrictCd)
        sqlInsert &= " AND   [c_skey]=" & GetSqlStringValue(homeDistrictCd _
                                        & HomeCodeTextbox.Text)
        sqlInsert &= ";"


        ' Errors from any step set wRtn to False, which makes the next block roll back.
        Try

            'DBオープン
            AppGlobal.DB.OpenConnection()

            'トランザクション情報の取得(コマンドオブジェクト分必要)
            dbTr = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)

            'データ更新用ＳＱＬコマンドオブジェクトの取得
            dbComm = AppGlobal.DB.GetDataCommand()

            'コマンドにトランザクションを設定
            For i = 0 To dbTr.Length - 1
                ' Commands and transactions are paired by index, as in the insert.
                dbComm(i).Transaction = dbTr(i)
            Next i

            For i = 0 To dbTr.Length - 1
                '更新処理実行
                dbComm(i).CommandText = sqlInsert
                intRtn = dbComm(i).ExecuteNonQuery()
                ' Zero rows means the row no longer matches the keys since checkCanUpdate found
                ' it, which gives the "may have been changed" message.
                wRtn = (intRtn = 1)
                If Not wRtn Then
                    If intRtn < 1 Then
                        wMsg = "該当する施設情報が変更されている可能性があります。↓" _
                               & My.Resources.Title & "を一旦終了して状態を確認してください。"
                    Else
                        wMsg = "施設情報を更新できませんでした。"
                    End If
                    ' The failing command is passed for the error details, and the loop stops.
                    ShowErrorBox(AppGlobal.User, wMsg, Nothing, dbComm(i))
                    Exit For
                End If
            Next i

        Catch excp As MessageDialogErrorException
            ' Specific dialog exception first, then any other exception; both mark the update as
            ' failed.
            ShowErrorBox(AppGlobal.User, "施設情報の更新中にエラーが発生しました。", excp, sqlInsert)
            wRtn = False
        Catch excp As Exception
            ShowErrorBox(AppGlobal.User, "更新中にエラーが発生しました。", excp, sqlInsert)
            wRtn = False
        End Try

        ' A single outcome flag commits every transaction or rolls back every transaction.
        Try
            'トランザクションオブジェクトが取得できている場合
            If dbTr IsNot Nothing Then
                For i = 0 To dbTr.Length - 1
                    'コミット出来なかった場合はロールバック
                    If wRtn Then
                        dbTr(i).Commit()
                    Else
                        dbTr(i).Rollback()
                    End If
                Next i
            End If

        Catch excp As Exception
            ' A failure while committing or rolling back also marks the result as failed.
            ShowErrorBox(AppGlobal.User, "更新処理中にエラーが発生しました。", excp)
            wRtn = False
        End Try

        'データベースを閉じる
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()

        'データベース更新用コマンドオブジェクトの廃棄
        If dbComm IsNot Nothing Then
            ' Commands are disposed first, then the transactions.
            For i = 0 To dbComm.Length - 1
                dbComm(i).Dispose()
                dbComm(i) = Nothing
            Next i
            dbComm = Nothing
        End If

        'トランザクションの廃棄
        If dbTr IsNot Nothing Then
            For i = 0 To dbTr.Length - 1
                dbTr(i).Dispose()
                dbTr(i) = Nothing
            Next i
            dbTr = Nothing
        End If

        ' True only when each statement updated one row and the commits succeeded.
        Return wRtn

    End Function


#End Region

#Region "郵便番号検索処理"

    ''' <summary>
    ''' 郵便番号検索処理(検索ボタン)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AddressSelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressSelectButton.Click

        '入力郵便番号
        Dim wInputZIP As String
        '検索結果件数
        Dim wCount As Integer
        'SQL文
        Dim wSQL As String
        'データテーブル
        Dim wDT As DataTable = Nothing
        '郵便番号検索フォーム
        Dim frmSearchZIP As 郵便番号検索 = Nothing
        '判別用郵便番号
        Dim wZIP As String

        '入力チェック
        wInputZIP = getInputZip()
        ' getInputZip has already shown a message and moved focus when it returns empty.
        If wInputZIP.Length < 1 Then Exit Sub


        ' Asks before overwriting a non-empty address; if the box is empty the search proceeds
        ' without asking.
        If AddressOneTextbox.Text.Trim <> String.Empty _
        AndAlso Not ShowQuestionBox(Me, "編集中の住所は失われます。住所検索を行いますか？", False) Then _
            Exit Sub

        '入力郵便番号と一致する郵便番号をKEN_add.f3に存在を判別する
        wZIP = ZIPCodeOneTextboxNumberOnly.Text + ZIPCodeTwoTextboxNumberOnly.Text
        ' The search uses the raw box texts, not getInputZip's result, as a prefix range: "123"
        ' searches "1230000" to "1239999", and a full 7 digits makes both bounds equal.
        wSQL = "SELECT TOP 1 RIGHT('000'+f3,7) AS [郵便番号] FROM"
        wSQL &= " KEN_add WHERE [f3] BETWEEN " & GetSqlStringValue(wZIP.PadRight(7, "0"c))
        wSQL &= " AND " & GetSqlStringValue(wZIP.PadRight(7, "9"c)) & ""

        Try
            'テーブルの取得
            wDT = AppGlobal.DB.GetDataTable(wSQL)
            ' Only the row count is used; the dialog performs the real lookup.
            wCount = wDT.Rows.Count

            '0件の場合
            If wCount.Equals(0) Then

                ' No match: the user is told and focus returns to the first ZIP box.
                ShowInformationBox(Me, "指定された郵便番号に対応する住所を取得できませんでした。")
                ZIPCodeOneTextboxNumberOnly.Select()
                Exit Sub
            End If
        Catch ex As Exception
            ' On a query error the table is released and the dialog is not opened.
            ShowErrorBox(AppGlobal.User, "郵便番号の検索中にエラーが発生しました。", ex, wSQL)

            If wDT IsNot Nothing Then
                wDT.Dispose()
                wDT = Nothing
            End If
            Exit Sub
        End Try

        'フォームインスタンスの生成
        frmSearchZIP = New 郵便番号検索(wZIP, AddressOneTextbox _
                                , Nothing, ZIPCodeOneTextboxNumberOnly, ZIPCodeTwoTextboxNumberOnly _
                                , AddressSelectButton, AddressOneTextbox)

        'フォームの表示
        frmSearchZIP.ShowDialog(Me)

        '郵便番号検索フォームの破棄
        If frmSearchZIP.IsDisposed = False Then
            ' The dialog may dispose itself, so it is disposed only if it has not been already.
            frmSearchZIP.Dispose()
        End If
        frmSearchZIP = Nothing

        ' The caret is placed at the end of the address so the user can keep typing after the
        ' filled-in part.
        AddressOneTextbox.Select()
        AddressOneTextbox.Select(AddressOneTextbox.Text.Length, 0)

    End Sub

    ''' <summary>
    ''' 郵便番号検索処理(逆引きボタン)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PostSelectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PostSelectButton.Click

        '現在入力されている住所
        Dim wAddress As String
        '現在入力されている住所を解析
        Dim wPostAddress As String = Nothing
        '該当件数
        Dim wRecCnt As Integer
        '取得した郵便番号
        Dim wPostCode As String
        'SQL文
        Dim wSQL As String
        'データテーブル
        Dim wDT As DataTable = Nothing
        '重複排除用の郵便番号リスト
        Dim wListPostCode As New ArrayList()
        '前回取得した郵便番号
        Dim wOldPostCode As String
        '自治体名
        Dim wPrefecture As String
        Dim wPrefectureWild As String
        '市町村名
        Dim wCity As String
        Dim wCityWild As String
        Dim wOther As String
        '選択用自治体名
        Dim wTargetAddress As String
        '郵便番号検索フォーム
        Dim frmSearchZIP As 郵便番号検索 = Nothing
        '解析用住所
        Dim wTmpAddress As String

        ' A trimmed non-empty address is required; the untrimmed text is what gets parsed below.
        wAddress = AddressOneTextbox.Text.Trim
        If wAddress.Length < 1 Then
            ShowInformationBox(Me, "住所を入力してください。")
            AddressOneTextbox.Select()
            Exit Sub
        End If

        wSQL = String.Empty
        ' getPrefectureName returns the remainder after the prefecture through its third argument,
        ' so the city search only sees what follows it.
        wTmpAddress = AddressOneTextbox.Text

        wPrefecture = Nothing
        wCity = Nothing
        wOther = Nothing
        ' Conditions are appended with AND: prefecture against f7, city against f8, and the
        ' remaining text against f9.
        wTargetAddress = String.Empty
        '入力された住所から都道府県名を取得する
        If getPrefectureName(wTmpAddress, wPrefecture, wTmpAddress) Then
            ' getCityName always fills wOther; when no city marker is found, it is the whole
            ' remainder.
            If wTargetAddress.Length > 0 Then wTargetAddress &= " AND "
            wPrefectureWild = wPrefecture 'SQLインジェクション
            wTargetAddress &= "[f7] LIKE " & GetSqlOutWild(wPrefectureWild, 0)
        End If

        '自治体名を取得する
        If getCityName(wTmpAddress, wCity, wOther) Then
            ' Example: "東京都新宿区西新宿" gives prefecture "東京都", city "新宿区" and remainder "西新宿".
            If wTargetAddress.Length > 0 Then wTargetAddress &= " AND "
            wCityWild = wCity 'SQLインジェクション
            wTargetAddress &= "[f8] LIKE " & GetSqlOutWild(wCityWild, -1)
        End If

        '市区町村名取得後の文字列(字、町名以降)が存在する場合、
        If wOther.Length > 0 Then
            ' The remainder is matched against the town column only when something is left after
            ' the city.
            If wTargetAddress.Length > 0 Then wTargetAddress &= " AND "
            wTargetAddress &= "[f9] LIKE " & GetSqlOutWild(wOther, -1) 'SQLインジェクション
        End If

        ' Fallback condition used when none of the three parts produced a condition.
        If wTargetAddress.Length < 1 Then
            wTargetAddress = "[ID] IS NULL"
        End If
        ' Rows are distinct and ordered by postal code, so repeated entries arrive next to each
        ' other for the check below.
        wSQL = "SELECT DISTINCT [f3]AS[郵便番号],([f7]+[f8])AS[自治体名],[f9]AS[町域名] FROM [KEN_add]"
        wSQL &= " WHERE " & wTargetAddress
        wSQL &= " ORDER BY [f3] ASC;"

        Try
            'テーブルの取得
            wDT = AppGlobal.DB.GetDataTable(wSQL)

            '前回取得した郵便番号
            wOldPostCode = String.Empty

            ' On zero rows the sub exits, and Finally still disposes the table.
            wRecCnt = wDT.Rows.Count
            If wRecCnt.Equals(0) Then
                '検索結果が0件の場合
                ShowInformationBox(Me, "指定された住所に対応する郵便番号を取得できませんでした。")
                AddressOneTextbox.Select()
                Exit Sub
            Else
                For i As Integer = 0 To wDT.Rows.Count - 1
                    wPostAddress = String.Empty
                    ' Only codes of exactly 7 characters are shown, formatted like "160-0023" plus
                    ' two spaces, the municipality and the town.
                    wPostCode = GetString(wDT.Rows(i).Item("郵便番号")).Trim()
                    If wPostCode.Length = 7 Then
                        '取得した郵便番号編集
                        wPostAddress = wPostCode.Substring(0, 3) + "-" + wPostCode.Substring(3, 4) + "  " _
                        + GetString(wDT.Rows(i).Item("自治体名")).Trim + GetString(wDT.Rows(i).Item("町域名")).Trim
                    End If
                    ' An entry is skipped only when it equals the previous one; the same code with
                    ' a different town is kept as a separate entry.
                    If wPostAddress.Length > 0 _
                    And Not wOldPostCode.Equals(wPostAddress) Then
                        wListPostCode.Add(wPostAddress)
                        wOldPostCode = wPostAddress
                    End If
                Next i
            End If
        Catch ex As Exception
            ' If the query fails before any row is added, the list stays empty and the no-result
            ' message below is also shown.
            ShowErrorBox(AppGlobal.User, "郵便番号の検索中にエラーが発生しました。", ex, wSQL)
        Finally
            If wDT IsNot Nothing Then
                wDT.Dispose()
                wDT = Nothing
            End If
        End Try

        ' The list is used only to decide whether to open the dialog; the dialog receives the
        ' address text, not this list.
        If wListPostCode.Count < 1 Then
            ShowInformationBox(Me, "指定された住所に対応する郵便番号を取得できませんでした。")
            AddressOneTextbox.Select()
            Exit Sub
        End If

        'フォームインスタンスの生成
        frmSearchZIP = New 郵便番号検索(wAddress, AddressOneTextbox _
                                , AddressTwoTextbox, ZIPCodeOneTextboxNumberOnly, ZIPCodeTwoTextboxNumberOnly _
                                , AddressSelectButton, AddressOneTextbox)

        'フォームの表示
        frmSearchZIP.ShowDialog(Me)

        '郵便番号検索フォームの破棄
        If frmSearchZIP.IsDisposed = False Then
            ' Disposed only if the dialog has not already disposed itself.
            frmSearchZIP.Dispose()
        End If
        frmSearchZIP = Nothing

        ' The caret is moved to the end of the address box.
        AddressOneTextbox.Select()
        AddressOneTextbox.Select(AddressOneTextbox.Text.Length, 0)

    End Sub

    ''' <summary>
    ''' 入力郵便番号を取得する
    ''' </summary>
    ''' <returns>
    ''' 郵便番号文字列
    ''' </returns>
    ''' <remarks></remarks>
    Private Function getInputZip() As String

        '郵便番号
        Dim wPostCode As String = Nothing
        '郵便番号上位3ケタ
        Dim wPostCodeOne As String
        '郵便番号下位4ケタ
        Dim wPostCodeTwo As String
        'パース用整数型
        Dim wPostInt As Integer

        ' An empty result tells the caller the input was rejected and a message has been shown.
        getInputZip = String.Empty

        '郵便番号(前3文字)の入力チェック
        '未入力
        wPostCodeOne = ZIPCodeOneTextboxNumberOnly.Text.Trim
        ' The first three digits are required.
        If wPostCodeOne.Length < 1 Then
            ShowInformationBox(Me, "郵便番号を入力してください。")
            ZIPCodeOneTextboxNumberOnly.Select()
            Exit Function
        End If
        '数値及び使用可能な値以外の場合
        wPostInt = Integer.MinValue
        ' Only exactly three characters are parsed; any other length leaves MinValue and is
        ' rejected. Example: "12" is rejected, while "007" parses to 7 and is padded back to
        ' "007".
        If wPostCodeOne.Length = 3 AndAlso Not AppGlobal.Format.TryParseInteger(wPostCodeOne, wPostInt) _
            Then wPostInt = Integer.MinValue
        '数値及び使用可能な値以外の場合
        If wPostInt < 0 _
        Or wPostInt > 999 Then
            ShowInformationBox(Me, "郵便番号に使用できない値が設定されています。")
            ZIPCodeOneTextboxNumberOnly.Select()
            Exit Function
        End If
        ' The parsed value is padded back to three digits.
        wPostCode = wPostInt.ToString.PadLeft(3, "0"c)

        '郵便番号(後4文字)の入力チェック
        wPostCodeTwo = ZIPCodeTwoTextboxNumberOnly.Text.Trim
        ' The last four digits are optional; when blank, only three digits are returned, which the
        ' search treats as a prefix.
        If wPostCodeTwo.Length > 0 Then

            '数値及び使用可能な値以外の場合
            wPostInt = Integer.MinValue
            ' Same rule with exactly four characters.
            If wPostCodeTwo.Length = 4 AndAlso Not AppGlobal.Format.TryParseInteger(wPostCodeTwo, wPostInt) _
                Then wPostInt = Integer.MinValue
            '数値及び使用可能な値以外の場合
            If wPostInt < 0 _
            Or wPostInt > 9999 Then
                ShowInformationBox(Me, "郵便番号に使用できない値が設定されています。")
                ZIPCodeTwoTextboxNumberOnly.Select()
                Exit Function
            End If

            ' Example: "123" and "0045" give "1230045".
            wPostCode &= wPostInt.ToString.PadLeft(4, "0"c)
        End If

        Return wPostCode

    End Function

    ''' <summary>
    ''' 自治体名抽出処理
    ''' </summary>
    ''' <param name="strAddress"></param>
    ''' <param name="strCity"></param>
    ''' <param name="strOther"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getCityName(ByRef strAddress As String, ByRef strCity As String, ByRef strOther As String) As Boolean

        '前後のスペースを削除した住所
        Dim wAddress As String
        '文字列のKEY
        Dim wKey As Char
        Dim wIdx As Integer

        ' Both outputs default to the whole input, so callers get a usable remainder even when
        ' False is returned.
        strCity = strAddress
        strOther = strAddress

        '入力文字列のチェック
        If strAddress Is Nothing Then Return False
        '前後のスペース削除
        wAddress = strAddress.Trim
        '削除後の文字数が2文字未満
        If wAddress.Length < 2 Then Return False
        ' Both are overwritten on each pass of the loop below.
        wKey = Nothing
        wIdx = Integer.MinValue

        '[区][市][町][村]の順に検索
        For i As Integer = 0 To 3
            ' Keys are tried in the order 区, 市, 町, 村 and the first one found wins, so "横浜市中区本町"
            ' yields the city "横浜市中区".
            Select Case i
                Case 0
                    wKey = "区"c
                Case 1
                    wKey = "市"c
                Case 2
                    wKey = "町"c
                Case Else
                    wKey = "村"c
            End Select
            ' The search starts at index 1, so a key in the first character never counts; the
            ' substrings come from the trimmed text.
            wIdx = wAddress.IndexOf(wKey, 1)
            '０以下の場合は次のタイプ
            If wIdx >= 1 Then
                strCity = wAddress.Substring(0, wIdx + 1)
                strOther = wAddress.Substring(wIdx + 1)
                Return True
            End If
        Next i
        ' None of the four markers was found after the first character.
        Return False
    End Function


    ''' <summary>
    ''' 都道府県名抽出処理
    ''' </summary>
    ''' <param name="strAddress"></param>
    ''' <param name="strPrefecture"></param>
    ''' <param name="strOther"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getPrefectureName(ByRef strAddress As String, ByRef strPrefecture As String, ByRef strOther As String) As Boolean

        '前後のスペースを削除した住所
        Dim wAddress As String
        '都道府県
        Dim wPrefecture As String
        '位置
        Dim wIdx As Integer

        ' Both outputs default to the whole input, as in getCityName.
        strPrefecture = strAddress
        strOther = strAddress

        '入力文字列のチェック
        If strAddress Is Nothing Then Return False
        '前後のスペース削除
        wAddress = strAddress.Trim
        '削除後の文字数が3文字未満
        If wAddress.Length < 3 Then Return False
        ' Set on each pass of the loop below.
        wPrefecture = Nothing
        wIdx = Integer.MinValue

        For i As Integer = 0 To 3
            ' Four names are matched literally; every other prefecture is found by the 県 rule
            ' below.
            Select Case i
                Case 0
                    wPrefecture = "北海道"
                Case 1
                    wPrefecture = "東京都"
                Case 2
                    wPrefecture = "京都府"
                Case Else
                    wPrefecture = "大阪府"
            End Select
            ' A name counts only when it starts the trimmed address.
            wIdx = wAddress.IndexOf(wPrefecture)
            '先頭が一致する場合
            If wIdx = 0 Then
                strPrefecture = wPrefecture
                strOther = wAddress.Substring(wPrefecture.Length)
                Return True
            End If
        Next
        '先頭が「県」で終わる名前の場合
        wIdx = wAddress.IndexOf("県"c, 2)
        If wIdx = 2 Or wIdx = 3 Then
            strPrefecture = wAddress.Substring(0, wIdx + 1)
            strOther = wAddress.Substring(wIdx + 1)
            Return True
        End If

        ' No prefecture was recognised; the outputs keep the whole input.
        Return False

    End Function
#End Region

#Region "地区変更時のイベント"

    ''' <summary>
    ''' 地区変更時のイベント(地区コンボボックスDropDown時イベント処理)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DistrictCombobox_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistrictCombobox.DropDown
        '選択中の項目が無い場合は退避しない
        If DistrictCombobox.Text <> String.Empty Then
            ' The current code is saved before the list opens so SelectionChangeCommitted can
            ' detect a real change; the empty-text check avoids casting a missing selection.
            mSav_districtCode = CType(DistrictCombobox.SelectedItem, CodeItemString).Code
        End If
    End Sub

    ''' <summary>
    ''' 地区変更時のイベント(地区コンボボックスSelectionChangeCommitted時イベント処理)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DistrictCombobox_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistrictCombobox.SelectionChangeCommitted
        Dim wStr As String

        ' The form is marked as edited even if the change is reverted below.
        mIsEdit = True

        wStr = CType(DistrictCombobox.SelectedItem, CodeItemString).Code

        ' The user is asked only when the district actually differs, a previous code was saved,
        ' and a facility code has been typed.
        If (wStr <> mSav_districtCode) And (mSav_districtCode <> String.Empty) _
            And (HomeCodeTextbox.Text.Trim <> String.Empty) Then

            If ShowQuestionBox(Me, "地区を変更すると、編集中の施設番号はクリアされます。地区を変更しますか？", False) Then
                '施設番号をクリア
                Me.HomeCodeTextbox.Text = String.Empty
            Else
                ' On refusal the saved district is reselected by code; setting SelectedIndex in
                ' code does not raise SelectionChangeCommitted again.
                For i As Integer = 0 To Me.DistrictCombobox.Items.Count - 1
                    If mSav_districtCode.Equals(CType(DistrictCombobox.Items(i), CodeItemString).Code) Then
                        Me.DistrictCombobox.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' 施設区分コンボボックス変更確定時イベントでの処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントハンドラで使用するイベント情報</param>
    ''' <remarks></remarks>
    Private Sub HomeDivideCombobox_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeDivideCombobox.SelectionChangeCommitted

        ' Any committed change of facility class marks the form as edited.
        mIsEdit = True

    End Sub

#End Region

#Region "住所用入力パネルでのキー操作を処理する"

    ''' <summary>
    ''' 住所用入力パネルでのキー操作を処理する
    ''' </summary>
    ''' <param name="sender">イベントを発生させたオブジェクト</param>
    ''' <param name="e">イベントハンドラで使用するイベント情報</param>
    Private Sub PnlAddress_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
        Handles Me.KeyDown

        ' Only keys pressed while one of these contact-field controls has focus are handled.
        If Me.ZIPCodeOneTextboxNumberOnly.Focused _
        Or Me.ZIPCodeTwoTextboxNumberOnly.Focused _
        Or Me.AddressOneTextbox.Focused _
        Or Me.AddressTwoTextbox.Focused _
        Or Me.TelephoneNumberTextboxNumberOnly.Focused _
        Or Me.VoteManagerTextbox.Focused _
        Or Me.HonorificCombobox.Focused Then

            ' While the honorific combo has focus, any key moves focus to the first ZIP box; in
            ' the other fields Enter moves to the next control, Shift+Enter moves back, and the
            ' key is marked handled.
            If Me.HonorificCombobox.Focused Then
                Me.ZIPCodeOneTextboxNumberOnly.Select()
            Else

                '[Enter]キーが押された場合
                If e.KeyCode = Keys.Enter Then

                    '[Shift]キーが押されていれば前のコントロールへ移動
                    Dim isForward As Boolean _
                        = (e.Modifiers <> Keys.Shift)

                    '次のコントロールへ移動する
                    Me.SelectNextControl(Me.ActiveControl, isForward, True, True, True)

                    'KeyDownイベントを処理済みにする
                    e.Handled = True
                End If
            End If
        End If
    End Sub

#End Region

End Class
