' Registers, or cancels, a processed transfer entry in bulk for voters in 選挙人台帳 who have a
' qualifying move-out or deletion record dated on or before a chosen cutoff. ExecutionButton_Click
' checks the cutoff date and reason checkboxes, then counts the targets with 件数取得 and asks for
' confirmation. 更新メイン then reads the same targets and, per voter, inserts (or deletes) a 選挙人異動情報
' row of 異動事由種別 1 and updates the ledger row, all inside one serializable transaction set. Holding
' Ctrl switches the button into cancel mode through mbln更新処理, and each click ends by switching
' back. The count query and the extraction query build their WHERE clauses from the same helpers,
' so both select the same rows.
Imports System.Data.Common

Public Class 情報修正_一括登録Basis
    Inherits 情報修正_Basis

#Region "******************** 変数定義 (Command)         ********************"

    ''' <summary>
    ''' Concatenated unquoted into the INSERT, the DELETE and both exclusion/selection conditions,
    ''' so its text must read as a numeric SQL literal. It is Protected, so subclasses can set it.
    ''' </summary>
    Protected mstr処理対象異動事由コード As String = Nothing   '異動事由コード
    ''' <summary>
    ''' Shifts the date in both directions: Load shows today minus this many months as the default
    ''' cutoff, and the click handler adds it back to the entered cutoff to get 異動日. With 6, for
    ''' example, a cutoff six months back yields a 異動日 of about today. It must be set before Load to
    ''' affect the default.
    ''' </summary>
    Protected mint抹消基準月数 As Integer = 0                   '抹消基準月数

    ''' <summary>
    ''' True means insert processed entries; False means delete them. Only SetExecutionButton
    ''' changes it.
    ''' </summary>
    Private mbln更新処理 As Boolean = True              '実行ボタンが本処理（更新）か、本処理の解除（登録）か

    ''' <summary>
    ''' Computed in the click handler before counting, and used only as the 異動日 value of inserted
    ''' rows.
    ''' </summary>
    Private mdat一括処理異動日 As Date                  '異動日
    ''' <summary>
    ''' Grown one slot per row read in 更新メイン and never cleared, so only indices 0 to the current
    ''' intCounter hold data from the current run.
    ''' </summary>
    Private mobj処理対象() As st処理対象                '抹消対象（総数分メモリ確保）

    ''' <summary>
    ''' The key triple (個人番号, 名簿区分, 執行日) that identifies one ledger row, used by every per-voter
    ''' statement.
    ''' </summary>
    Private Structure st処理対象
        Public str個人番号 As String            '個人番号
        Public dat執行日 As Date                '執行日
        Public str名簿区分 As String            '名簿区分
    End Structure

#End Region


#Region "******************** キーイベント               ********************"
    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    ''' <param name="sender">イベント発行元情報が格納されているオブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub 情報修正_一括登録Basis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Pressing Ctrl puts the button into cancel mode.
        If (e.KeyCode = Keys.ControlKey) Then
            Call SetExecutionButton(False)
        End If
    End Sub

    ''' <summary>
    ''' キーアップイベント
    ''' </summary>
    ''' <param name="sender">イベント発行元情報が格納されているオブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub 情報修正_一括登録Basis_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Releasing Ctrl returns the button to update mode.
        If (e.KeyCode = Keys.ControlKey) Then
            Call SetExecutionButton(True)
        End If
    End Sub
#End Region

#Region "******************** 状態遷移                   ********************"
    ''' <summary>
    ''' 実行ボタンのテキスト設定
    ''' </summary>
    ''' <param name="blnExecute">実行ボタンを実行状態にするか？</param>
    ''' <remarks></remarks>
    Private Sub SetExecutionButton(ByVal blnExecute As Boolean)
        ' The flag is what the click handler reads; the caption and red text only show it.
        mbln更新処理 = blnExecute
        With Me.ExecutionButton
            If (blnExecute) Then
                .Text = "実 行"
                .ForeColor = Color.Black
            Else
                .Text = "解 除"
                .ForeColor = Color.Red
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    ''' <param name="sender">イベント発行元情報が格納されているオブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks>県内転出、県外転出のチェックボックスのテキストを編集します。</remarks>
    Private Sub 情報修正_一括登録Basis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'エラーボックスの明示
        Call InitializeErrorBox(Me, AppGlobal.System)

        Me.TodayDateTextboxDate.Text = AppGlobal.Format.ToJP(System.DateTime.Now, "gy年M月d日")
        ' Default cutoff is today minus mint抹消基準月数 months, in the same Japanese-era format as
        ' today's date.
        Me.BlottingOutDayTextboxDate.Text = AppGlobal.Format.ToJP(System.DateTime.Now.AddMonths(mint抹消基準月数 * -1), "gy年M月d日")

        Dim strPrefectureName As String = AppGlobal.System.PrefectureName.Trim
        If (strPrefectureName.Length <> 0) Then
            ' Uses only the last character of the prefecture name, so a name ending in 府 gives
            ' 府内転出 and 府外転出. A blank name leaves the designer captions.
            Dim strPrefectureCity As String = Microsoft.VisualBasic.Right(strPrefectureName, 1)
            Me.PrefectureTransferCheckBox.Text = strPrefectureCity & "内転出"
            Me.TransferOutsidePrefectureCheckBox.Text = strPrefectureCity & "外転出"
        End If

    End Sub

    ''' <summary>
    ''' 実行ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">イベント発行元情報が格納されているオブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub ExecutionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecutionButton.Click
        ' Captured once at the start, because the mode is reset to update at the end of this
        ' handler.
        Dim strMode As String = IIf(mbln更新処理, "【更新】", "【解除】").ToString       '処理モード
        Dim strDisplayMessage As String = ""

        Dim strBlottingOutDay As String = ""                        '抹消対象日付
        Dim dat仮日付 As Date                                       '日付型の仮定義
        Dim str歯抜けメッセージ As String = ""                      '歯抜けメッセージ
        Dim bln更新完了 As Boolean = False                          'データベース更新完了フラグ
        '
        ' 対象日を取得します。
        '
        strBlottingOutDay = Me.BlottingOutDayTextboxDate.Text.Trim
        ' Messages are collected so that the date problem and the missing-reason problem can be
        ' shown together in one box.
        If (strBlottingOutDay.Length = 0) Then
            str歯抜けメッセージ = "抹消の対象日付を入力してください。"
        ElseIf (AppGlobal.Format.TryParseDate(strBlottingOutDay, dat仮日付) = False) Then
            str歯抜けメッセージ = "抹消の対象日付に日付として使用できない値が入力されています。"
            Me.BlottingOutDayTextboxDate.Select()
        End If
        ' At least one reason is required because 処理対象異動条件 builds its IN list from these boxes,
        ' and no box checked would leave that list empty.
        If (Me.PrefectureTransferCheckBox.Checked = False AndAlso _
            Me.TransferOutsidePrefectureCheckBox.Checked = False AndAlso _
            Me.ForeignCountriesTransferCheckBox.Checked = False AndAlso _
            Me.OfficialPowerDeletionCheckBox.Checked = False) Then
            If (str歯抜けメッセージ.Length > 0) Then str歯抜けメッセージ &= vbNewLine
            str歯抜けメッセージ &= "ひとつ以上の事由を指定してください。"
        End If

        '
        ' 有効性を判定します。
        '
        If (str歯抜けメッセージ <> "") Then
            Call ShowInformationBox(Me, str歯抜けメッセージ)
        Else
            '
            ' 処理対象年月日を設定します。
            '
            mdat一括処理異動日 = Ｎヵ月後(dat仮日付, mint抹消基準月数)

            '
            ' 件数の取得
            '
            Dim intヒット件数 As Integer = 件数取得(dat仮日付, mbln更新処理)

            '
            ' 件数取得エラー時は何もしない
            '
            If (intヒット件数 >= 0) Then
                Select Case intヒット件数
                    Case 0                          '対象者なし
                        Call ShowInformationBox(Me, strMode & "対象者はおりません。")

                    Case Else
                        '
                        ' 押下ボタンが更新か解除か知らせる。
                        '
                        strDisplayMessage = StrConv(intヒット件数.ToString, VbStrConv.Wide) & "件 が" & strMode & "対象となります。" & vbCrLf & "宜しいですか？"

                        If (ShowQuestionBox(Me, strDisplayMessage, True) = False) Then
                            Call ShowInformationBox(Me, "処理を中止します。")
                        Else
                            '
                            ' 更新メイン
                            '
                            bln更新完了 = 更新メイン(dat仮日付, mbln更新処理)

                            '
                            ' 更新完了メッセージ表示
                            '
                            If (bln更新完了) Then
                                Call ShowInformationBox(Me, "正常に" & strMode & "されました。")
                            End If
                        End If
                End Select
            End If
        End If

        '
        ' 実行ボタン
        '
        Call SetExecutionButton(True)

    End Sub

    ''' <summary>
    ''' 件数の取得
    ''' </summary>
    ''' <remarks>抹消対象データが存在するか確認する</remarks>
    Private Function 件数取得(ByVal dat対象日付 As Date, _
                           ByVal bln更新 As Boolean) As Integer

        Dim strSQL As String = ""                               'SQL
        ' Kept as text and converted on return: it stays -1 when the query fails or returns no
        ' row.
        Dim strヒット件数 As String = "-1"                      'ヒット件数（エラー時:-1 見つからない場合:0　）

        '
        'ヒットレコード件数 取得　SQL
        '
        strSQL = "SELECT" & _
                 " COUNT(*)" & " AS 件数"
        strSQL &= " FROM 選挙人台帳 AS s"
        strSQL &= " WHERE"
        ' Same condition helpers as 処理対象取得SQL, so the count matches the rows 更新メイン will process
        ' when the data has not changed in between.
        strSQL &= 処理対象異動条件(dat対象日付)
        strSQL &= " AND "
        If (bln更新) Then
            strSQL &= 異動無効条件()
        Else
            strSQL &= 解除有効条件()
        End If

        Dim myException As MessageDialogErrorException = Nothing

        Dim resulutDataTable As DataTable = Nothing
        Try
            resulutDataTable = AppGlobal.DB.GetDataTable(strSQL)

            If (resulutDataTable.Rows.Count > 0) Then
                ' COUNT(*) always returns one row, so this reads the count whenever the query
                ' succeeds.
                strヒット件数 = Me.GetString(resulutDataTable.Rows(0).Item("件数"))
            End If

        Catch ex As MessageDialogErrorException
            ' Errors already of this type pass through unchanged; any other exception is wrapped
            ' as a select error at the next catch.
            myException = ex

        Catch ex As Exception
            myException = New ExceptionDbSelect(ex.Message, ex)

        Finally
            If (resulutDataTable IsNot Nothing) Then
                resulutDataTable.Dispose()
                resulutDataTable = Nothing
            End If

        End Try

        'チェック エラー
        If (myException IsNot Nothing) Then
            ' The SQL is passed along so the error box can show the failing statement.
            Call ShowErrorBox(AppGlobal.User, _
                              "該当件数データの取得中にエラーが発生しました。", _
                              myException, strSQL)

        End If

        '戻り値
        Return CType(strヒット件数, Integer)

    End Function

    ''' <summary>
    ''' 選挙人異動情報更新処理　SQL
    ''' </summary>
    ''' <remarks></remarks>
    Private Function 処理対象取得SQL(ByVal dat対象日付 As Date, _
                                    ByVal bln更新 As Boolean) As String

        Dim strSQL As String = ""                   'SQL

        ' Selects only the key triple that the insert, delete and ledger update need.
        strSQL = "SELECT"
        strSQL &= " 個人番号"                       '個人番号
        strSQL &= ",名簿区分"                       '名簿区分
        strSQL &= ",執行日"                         '執行日

        strSQL &= " FROM 選挙人台帳 AS s"

        strSQL &= " WHERE"
        strSQL &= 処理対象異動条件(dat対象日付)
        strSQL &= " AND "
        If (bln更新) Then
            strSQL &= 異動無効条件()
        Else
            strSQL &= 解除有効条件()
        End If

        'SQL返し
        Return strSQL

    End Function

    ''' <summary>
    ''' 選挙人異動情報登録処理　SQL
    ''' </summary>
    ''' <remarks></remarks>
    Private Function 選挙人異動情登録SQL(ByVal str個人番号 As String, _
                                         ByVal str名簿区分 As String, _
                                         ByVal dat執行日 As Date, _
                                         ByVal dat異動日 As Date) As String

        Dim strSQL As String = ""                   'SQL

        strSQL = "INSERT INTO 選挙人異動情報"
        strSQL &= "("

        strSQL &= " 個人番号"                       '個人番号
        strSQL &= ",名簿区分"                       '名簿区分
        strSQL &= ",執行日"                         '執行日
        strSQL &= ",異動事由種別"                   '異動事由種別
        strSQL &= ",異動事由コード"                 '異動事由コード
        strSQL &= ",異動届出日"                     '異動届出日
        strSQL &= ",異動日"                         '異動日
        strSQL &= ",異動処理日"                     '異動処理日
        strSQL &= ",異動修正区分"                   '異動修正区分
        strSQL &= ",UpdateTime"                     '更新日時
        strSQL &= ",UpdateUser"                     '更新者ユーザID

        strSQL &= ")"
        strSQL &= " VALUES "
        strSQL &= "("

        ' 個人番号 is inserted unquoted, unlike 名簿区分, so it is handled as a number.
        strSQL &= str個人番号                                               '個人番号
        strSQL &= "," & GetSqlStringValue(str名簿区分)                      '名簿区分
        strSQL &= "," & GetSqlDayValue(dat執行日)                           '執行日
        ' 種別 1 marks a processed entry, separate from the 種別 0 transfer records that 処理対象異動条件
        ' looks for.
        strSQL &= ",1"                                                      '異動事由種別
        strSQL &= "," & mstr処理対象異動事由コード                          '異動事由コード
        ' The same Integer.MinValue text that 処理対象異動条件 uses as the lower bound of its 異動日 range.
        strSQL &= "," & Integer.MinValue.ToString                           '異動届出日
        ' 異動日 is written as yyyyMMdd digits, matching the numeric BETWEEN comparison in 処理対象異動条件.
        strSQL &= "," & AppGlobal.Format.ToGG(dat異動日, "yyyyMMdd")        '異動日
        strSQL &= "," & ValueServerDate()                                   '異動処理日
        strSQL &= ",1"                                                      '異動修正区分
        strSQL &= "," & AppGlobal.DB.GetServerNowSql()                      '更新日時
        strSQL &= "," & GetSqlStringValue(AppGlobal.User.UserID)            '更新者ユーザID

        strSQL &= ")"

        'SQL返し
        Return strSQL

    End Function

    ''' <summary>
    ''' 選挙人異動情報削除処理　SQL
    ''' </summary>
    ''' <remarks></remarks>
    Private Function 選挙人異動情削除SQL(ByVal str個人番号 As String, _
                                         ByVal str名簿区分 As String, _
                                         ByVal dat執行日 As Date) As String

        Dim strSQL As String = ""                   'SQL

        ' Deletes only the 種別 1 entries with this form's code, which are the rows the insert adds.
        ' 更新メイン accepts the result only when exactly one row is removed.
        strSQL = "DELETE FROM 選挙人異動情報"
        strSQL &= " WHERE "
        strSQL &= "     個人番号 = " & str個人番号
        strSQL &= " AND 名簿区分 = " & GetSqlStringValue(str名簿区分)
        strSQL &= " AND 執行日 = " & GetSqlDayValue(dat執行日)
        strSQL &= " AND 異動事由種別 = 1"
        strSQL &= " AND 異動事由コード = " & mstr処理対象異動事由コード

        'SQL返し
        Return strSQL

    End Function

    Private Function ValueServerDate() As String
        Dim appString As String = ""

        ' Style 111 formats the server date as yyyy/mm/dd; converting that back to datetime drops
        ' the time of day.
        appString &= "CONVERT(datetime, CONVERT(varchar, GETDATE(), 111))"

        'SQL返し
        Return appString

    End Function

    ''' <summary>
    ''' 選挙人台帳更新処理　SQL
    ''' </summary>
    ''' <remarks></remarks>
    Private Function 選挙人台帳更新SQL(ByVal str個人番号 As String, _
                                       ByVal str名簿区分 As String, _
                                       ByVal dat執行日 As Date) As String

        Dim strSQL As String = ""                   'SQL

        ' Keyed on the full triple. 更新メイン requires exactly one affected row, so a missing or
        ' duplicated ledger row rolls back the whole run.
        strSQL = "UPDATE 選挙人台帳"
        strSQL &= " SET "
        strSQL &= " 修正日 = " & ValueServerDate()              '修正日
        strSQL &= ",修正理由 = '3'"                             '修正理由
        strSQL &= ",UpdateTime = " & AppGlobal.DB.GetServerNowSql() '更新日時
        strSQL &= ",UpdateUser = " & GetSqlStringValue(AppGlobal.User.UserID)     '更新者ユーザID
        strSQL &= " WHERE "
        strSQL &= "     個人番号 = " & str個人番号
        strSQL &= " AND 名簿区分 = " & GetSqlStringValue(str名簿区分)
        strSQL &= " AND 執行日 = " & GetSqlDayValue(dat執行日)

        'SQL返し
        Return strSQL

    End Function

    ''' <summary>
    ''' Returns an EXISTS clause that correlates with alias s of the outer query, so callers must
    ''' alias 選挙人台帳 as s.
    ''' </summary>
    Private Function 処理対象異動条件(ByVal dat異動日 As Date) As String
        Dim appString As String = Nothing
        Dim strTemp As String = Nothing

        ' 異動条件の「転出」コード文字列
        strTemp = ""
        ' Builds a comma list from the checked boxes in a fixed order; for example, the first and
        ' third boxes checked give "13,11".
        If (PrefectureTransferCheckBox.Checked) Then strTemp = "13"
        If (TransferOutsidePrefectureCheckBox.Checked) Then strTemp &= IIf(strTemp = "", "", ",").ToString & "12"
        If (ForeignCountriesTransferCheckBox.Checked) Then strTemp &= IIf(strTemp = "", "", ",").ToString & "11"
        If (OfficialPowerDeletionCheckBox.Checked) Then strTemp &= IIf(strTemp = "", "", ",").ToString & "51"

        appString = ""
        ' 異動日 処理対象
        appString = " Exists (SELECT 1 FROM 選挙人異動情報 AS i WHERE "
        appString &= " i.個人番号 = s.個人番号"
        appString &= " AND i.名簿区分 = s.名簿区分"
        appString &= " AND i.執行日 = s.執行日"
        ' Only 名簿区分 0 records qualify, whatever the ledger row's own 名簿区分.
        appString &= " AND i.名簿区分 = 0"
        appString &= " AND i.異動事由種別 = 0"
        appString &= " AND i.異動事由コード IN (" & strTemp & ")"       ' 県内/県外転出 / 国外転出/ 職権削除
        ' The range runs from Integer.MinValue up to the cutoff as yyyyMMdd digits, so every
        ' record dated on or before the cutoff matches, inclusive.
        appString &= " AND i.異動日 BETWEEN "
        appString &= Integer.MinValue.ToString
        appString &= " AND " & AppGlobal.Format.ToGG(dat異動日, "yyyyMMdd")
        appString &= " )"
        Return appString
    End Function

    ''' <summary>
    ''' 異動無効条件
    ''' </summary>
    ''' <remarks></remarks>
    Private Function 異動無効条件() As String
        ' Used in update mode to exclude voters who already have a 種別 0 code 14 record, or a 種別 1
        ' entry with code 31 or this form's code. The last case stops a second run from inserting
        ' a duplicate.
        Dim appString As String = ""

        appString = " Not Exists (SELECT 1 FROM 選挙人異動情報 AS i WHERE "
        appString &= " i.個人番号 = s.個人番号"
        appString &= " AND i.名簿区分 = s.名簿区分"
        appString &= " AND i.執行日 = s.執行日"
        appString &= " AND i.名簿区分 = 0"

        appString &= " AND ("
        appString &= " (   i.異動事由種別 = 0"
        appString &= " AND i.異動事由コード IN (14))"
        appString &= " OR "

        appString &= " (   i.異動事由種別 = 1"
        appString &= " AND i.異動事由コード IN (31," & mstr処理対象異動事由コード & "))"

        ' Extra exclusion codes come from the Tag of OmitCheckBox and apply only while that box is
        ' both visible and checked. The Tag text is spliced into the IN list as it stands.
        If (Me.OmitCheckBox.Visible AndAlso Me.OmitCheckBox.Checked) Then
            Dim strCode As String = CType(Me.OmitCheckBox.Tag, String)
            If (strCode.Length > 0) Then
                appString &= " OR "
                appString &= " (   i.異動事由種別 = 1"
                appString &= " AND i.異動事由コード IN (" & strCode & "))"
            End If
        End If

        ' The first parenthesis closes the OR group; the second closes the EXISTS subquery.
        appString &= " )"
        appString &= " )"

        'SQL返し
        Return appString
    End Function

    ''' <summary>
    ''' 解除有効条件
    ''' </summary>
    ''' <remarks></remarks>
    Private Function 解除有効条件() As String
        ' Used in cancel mode to select exactly the voters that carry this form's 種別 1 entry,
        ' which are the rows the update mode inserts.
        Dim appString As String = ""

        appString = " Exists (SELECT 1 FROM 選挙人異動情報 AS i WHERE "
        appString &= " i.個人番号 = s.個人番号"
        appString &= " AND i.名簿区分 = s.名簿区分"
        appString &= " AND i.執行日 = s.執行日"
        appString &= " AND i.名簿区分 = 0"
        appString &= " AND ("

        appString &= "     i.異動事由種別 = 1"
        appString &= " AND i.異動事由コード = " & mstr処理対象異動事由コード & ")"

        appString &= " )"

        'SQL返し
        Return appString
    End Function

    ''' <summary>
    ''' 閉じるボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">イベント発行元情報が格納されているオブジェクト</param>
    ''' <param name="e">イベント情報</param>
    ''' <remarks></remarks>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        'フォームを閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' 更新メイン処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function 更新メイン(ByVal dat異動日 As Date, _
                             ByVal bln更新 As Boolean) As Boolean

        ' Arrays paired by index: command i runs inside transaction i, and the whole extraction
        ' and update runs once for each pair.
        Dim trans As DbTransaction() = Nothing                      'トランザクション
        Dim cmd As DbCommand() = Nothing                            'コマンド
        Dim bln更新完了 As Boolean = False                          '更新実行結果
        Dim strSQL As String = ""                                   'SQL
        Dim strErrMsg As String = ""                                '例外発生時アラート文
        Dim strDisplaySQL As String = ""                            'トランザクション中の実行を行っているSQL
        Dim ex As Exception = Nothing
        Dim i As Integer, intIndex As Integer, intLoop As Integer, rtn As Integer

        Dim reader As DbDataReader                                  'Reader
        Dim intCounter As Integer

        Try

            'データベースの処理中は常に接続状態にする
            AppGlobal.DB.OpenConnection()

            'トランザクション開始
            strErrMsg = "トランザクションの開始でエラーが発生しました。"
            ' Serializable isolation keeps the extracted set stable while the inserts, deletes and
            ' ledger updates run in the same transaction.
            trans = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)

            'コマンド取得
            cmd = AppGlobal.DB.GetDataCommand()

            'トランザクションのコマンドへの設定
            For i = 0 To trans.Length - 1
                cmd(i).Transaction = trans(i)
            Next i

            'データベース更新のためのSQL文を必要数分生成します
            '・更新の場合は処理済異動情報を追加し台帳を修正
            '・解除の場合は処理済異動情報を削除し台帳を修正
            For intIndex = 0 To trans.Length - 1
                '
                ' 対象データ取得
                '
                strErrMsg = "処理対象の抽出でエラーが発生しました。"
                strSQL = 処理対象取得SQL(dat異動日, bln更新)
                cmd(intIndex).CommandText = strSQL
                reader = cmd(intIndex).ExecuteReader
                ' Starting at -1 makes an empty result skip the inner loop; bln更新完了 then keeps its
                ' previous value, which is False on the first pass, so the run is rolled back.
                intCounter = -1
                With reader
                    Do While .Read
                        intCounter += 1
                        ReDim Preserve mobj処理対象(intCounter)
                        mobj処理対象(intCounter).str個人番号 = .Item("個人番号").ToString
                        mobj処理対象(intCounter).dat執行日 = Me.GetDate(.Item("執行日"))
                        mobj処理対象(intCounter).str名簿区分 = .Item("名簿区分").ToString
                    Loop
                    ' The reader must be closed before the same command runs ExecuteNonQuery on
                    ' the connection.
                    .Close()
                End With

                '
                ' 更新処理
                '
                strErrMsg = "更新処理中にエラーが発生しました。"
                For intLoop = 0 To intCounter

                    Dim intInx As Integer = intLoop


                    ' Each insert or delete must affect exactly one row to count as success.
                    If (bln更新) Then

                        strSQL = 選挙人異動情登録SQL(mobj処理対象(intInx).str個人番号, mobj処理対象(intInx).str名簿区分, mobj処理対象(intInx).dat執行日, mdat一括処理異動日)
                        cmd(intIndex).CommandText = strSQL
                        '実行
                        rtn = cmd(intIndex).ExecuteNonQuery()
                        bln更新完了 = (rtn = 1)
                    Else

                        strSQL = 選挙人異動情削除SQL(mobj処理対象(intInx).str個人番号, mobj処理対象(intInx).str名簿区分, mobj処理対象(intInx).dat執行日)
                        cmd(intIndex).CommandText = strSQL
                        '実行
                        rtn = cmd(intIndex).ExecuteNonQuery()
                        bln更新完了 = (rtn = 1)
                    End If

                    ' The ledger row is touched only after its 異動情報 change succeeded.
                    If (bln更新完了) Then
                        strSQL = 選挙人台帳更新SQL(mobj処理対象(intInx).str個人番号, mobj処理対象(intInx).str名簿区分, mobj処理対象(intInx).dat執行日)
                        cmd(intIndex).CommandText = strSQL
                        '実行
                        rtn = cmd(intIndex).ExecuteNonQuery()
                        bln更新完了 = (rtn = 1)
                    End If

                    ' On the first failure the statement is kept for the error box, and both loops
                    ' stop.
                    If (bln更新完了 = False) Then
                        strDisplaySQL = strSQL
                        Exit For
                    End If
                Next intLoop

                If (bln更新完了 = False) Then
                    Exit For
                End If

            Next intIndex

        Catch tmpException As Exception
            '更新処理中に例外が発生
            strDisplaySQL = strSQL
            ' Any exception forces failure, which means rollback.
            ex = tmpException
            bln更新完了 = False

        End Try

        Try
            'トランザクション終了
            If (trans IsNot Nothing) Then
                For i = 0 To trans.Length - 1
                    ' All transactions are committed together, or all are rolled back when any
                    ' step failed.
                    If (bln更新完了) Then
                        trans(i).Commit()
                    Else
                        trans(i).Rollback()
                    End If
                Next i
            End If

        Catch tmpException As Exception
            'トランザクション終了中に例外が発生
            If (ex Is Nothing) Then
                ex = tmpException
                strErrMsg = "トランザクションの終了でエラーが発生しました。"
            End If
            bln更新完了 = False

        End Try

        'データベースの処理が終わったらデータベースの接続を解除する
        If (AppGlobal.DB.IsOpened()) Then
            AppGlobal.DB.CloseConnection()
        End If

        'リソースの解放
        If (cmd IsNot Nothing) Then
            For i = 0 To cmd.Length - 1
                cmd(i).Dispose()
                cmd(i) = Nothing
            Next i
            cmd = Nothing
        End If

        If (trans IsNot Nothing) Then
            For i = 0 To trans.Length - 1
                trans(i).Dispose()
                trans(i) = Nothing
            Next i
            trans = Nothing
        End If

        'データベース操作中に例外が発生した場合
        If (bln更新完了 = False) Then
            Me.ShowErrorBox(AppGlobal.User, strErrMsg, ex, strDisplaySQL)
        End If


        '戻り値
        Return bln更新完了

    End Function

    ''' <summary>
    ''' N月後を計算
    ''' </summary>
    ''' <param name="dat基準日">基準日</param>
    ''' <param name="int月数">月数</param>
    ''' <returns>N月後</returns>
    ''' <remarks></remarks>
    Private Function Ｎヵ月後(ByVal dat基準日 As Date, ByVal int月数 As Integer) As Date
        Dim dat何ヵ月後 As Date = Nothing

        ' AddMonths keeps the day but clamps it, so a 31st moved into a 30-day month lands on the
        ' 30th.
        dat何ヵ月後 = dat基準日.AddMonths(int月数)

        Return dat何ヵ月後
    End Function


    ''' <summary>
    ''' 対象日付にフォーカス
    ''' 　フォーカス取得時に日付を整形する
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub BlottingOutDayTextboxDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlottingOutDayTextboxDate.GotFocus
        ' Gaining and losing focus both run the same reformatting.
        Call Me.OnFocus(Me.BlottingOutDayTextboxDate)
    End Sub

    ''' <summary>
    ''' 対象日付からフォーカスオフ
    ''' 　フォーカスアウト時に日付を整形する
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub BlottingOutDayTextboxDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlottingOutDayTextboxDate.LostFocus
        Call Me.OnFocus(Me.BlottingOutDayTextboxDate)
    End Sub

    ''' <summary>
    ''' ダブルクリックでカレンダー起動
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub BlottingOutDayTextboxDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlottingOutDayTextboxDate.DoubleClick
        ' The calendar dialog gets the textbox so it can write the chosen date back into it.
        Dim myForm As AcceptCalendar = New AcceptCalendar(Me.BlottingOutDayTextboxDate, Me)
        myForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' フォーカス取得／フォーカスアウト時の日付整形を行う
    ''' </summary>
    ''' <param name="txtDateInput">該当コントロール</param>
    ''' <remarks></remarks>
    Private Sub OnFocus(ByRef txtDateInput As ControlBasisTextbox)
        ' Leaves the text unchanged when the formatter is missing, the box is read-only or the
        ' text is blank; otherwise it replaces the text with the formatter's normalized date.
        Dim strDateTemp As String = Nothing

        '日付の整形を行う
        If (AppGlobal.Format IsNot Nothing AndAlso txtDateInput.ReadOnly = False) Then
            strDateTemp = txtDateInput.Text.Trim
            If (strDateTemp.Length < 1) Then strDateTemp = Nothing
        End If

        If (strDateTemp Is Nothing) Then
            Exit Sub
        End If

        txtDateInput.Text = AppGlobal.Format.ActionDateControlLostFocus(strDateTemp)

    End Sub

End Class
