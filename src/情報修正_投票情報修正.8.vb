' Shows one vote record as a three-column comparison grid with 45 rows. Each row gets a label from
' p_strGridKoumoku in column 0, the record's value in column 1 and, except in copy mode, the same
' value in column 2. Coded fields become display names through getStrMasterValue lookups, and
' dates are formatted with AppGlobal.Format.ToJP. After a normal display, the record's four key
' fields are kept in the mKey fields for later copying. Any exception is caught, reported through
' ShowErrorBox and turned into a False result, so a row lacking a named column stops the fill
' partway.
Partial Public Class 情報修正_投票情報修正
    Inherits 情報修正_Basis

    ''' <summary>
    ''' 投票情報の内容をコントロールに設定します。
    ''' </summary>
    ''' <param name="datVote">取得した情報</param>
    ''' <param name="bCopyFlg">情報複製時に参照する場合はTrue、通常はFalse</param>
    ''' <returns>表示に成功した場合に True を返します。</returns>
    ''' <remarks></remarks>
    Private Function showElectionData(ByRef datVote As DataRow, Optional ByVal bCopyFlg As Boolean = False) As Boolean

        ' A Nothing row returns False at once. The grid is then neither cleared nor resized, so
        ' whatever it showed before stays on screen.
        If datVote Is Nothing Then Return False

        Dim strWork As String       'ワーク文字列
        ' bIsSuccess starts True, and only the Catch block sets it to False. It also guards the
        ' two place lookups below, which therefore run whenever no exception has occurred.
        Dim bIsSuccess As Boolean   '処理中断時のFlag
        Dim datWork As Date         'ワーク日時
        Dim intSE_SE As Integer     '不在証明書発行
        Dim strLong As String
        Dim strShort As String
        Dim strBox_1 As String
        Dim strBox_2 As String

        ' This runs for every non-Nothing row, in copy mode too, before the grid is sized and
        ' before any cell is written.
        clearControlInput(False)
        strWork = String.Empty
        bIsSuccess = True
        ' Column 0 holds the label, column 1 the value read from the record, and column 2 a second
        ' copy written only when bCopyFlg is False. The 45 rows match indices 0 to 44 used below,
        ' so p_strGridKoumoku needs at least 45 entries or the Catch block fires.
        DgvElectionList.ColumnCount = 3
        DgvElectionList.RowCount = 45

        Try
            '=========================================================================
            '               投票情報表示
            '=========================================================================
            '受付区分
            '------------------------------------------------------------------------------------
            strWork = MyBase.GetString(datVote("受付区分"))
            ' Coded fields follow two steps. GetString reads the raw code, then getStrMasterValue
            ' searches the named master table by its key column and returns the display column.
            ' Here 受付区分マスタ maps c_key to c_data, and the grid shows the name rather than the code.
            strWork = MyBase.getStrMasterValue("受付区分マスタ", "c_key", "c_data", "c_key", strWork)

            '値をセット 
            DgvElectionList(0, 0).Value = p_strGridKoumoku(0)
            ' Column 1 is always written. Column 2 is written only outside copy mode, so when
            ' copying, the two columns can hold different values.
            DgvElectionList(1, 0).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 0).Value = strWork
            '------------------------------------------------------------------------------------
            '投票状態
            '------------------------------------------------------------------------------------
            strWork = MyBase.GetString(datVote("投票状態"))
            ' Same lookup pattern as 受付区分, against 投票状態マスタ with the c_key and c_data columns.
            strWork = MyBase.getStrMasterValue("投票状態マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 1).Value = p_strGridKoumoku(1)
            DgvElectionList(1, 1).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 1).Value = strWork
            '------------------------------------------------------------------------------------
            '投票事由
            '------------------------------------------------------------------------------------
            strWork = MyBase.GetString(datVote("投票事由"))
            ' 投票事由 codes resolve through 投票事由マスタ. The name returned by the master goes into both
            ' value columns.
            strWork = MyBase.getStrMasterValue("投票事由マスタ", "c_key", "c_data", "c_key", strWork)

            '値をセット 
            DgvElectionList(0, 2).Value = p_strGridKoumoku(2)
            DgvElectionList(1, 2).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 2).Value = strWork

            '名簿対照処理日時
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            ' For date fields, a Date.MinValue result from GetDate is shown as an empty cell, and
            ' any other date is formatted. Processing timestamps such as this one pass
            ' SETTLED_FORMAT to ToJP.
            datWork = MyBase.GetDate(datVote("名簿対照処理日時"))
            '日付文字列のフォーマット
            If datWork <> Date.MinValue Then
                strWork = AppGlobal.Format.ToJP(datWork, SETTLED_FORMAT)
            End If
            '値をセット 
            DgvElectionList(0, 3).Value = p_strGridKoumoku(3)
            DgvElectionList(1, 3).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 3).Value = strWork

            '名簿対照処理端末
            '-----------------------------------------------------------------
            strWork = MyBase.GetString(datVote("名簿対照処理端末"))
            '値をセット 
            DgvElectionList(0, 4).Value = p_strGridKoumoku(4)
            ' Terminal fields are shown exactly as GetString returns them, with no master lookup.
            DgvElectionList(1, 4).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 4).Value = strWork

            '------------------------------------------------------------------------------------
            '投票日
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            ' Day-only dates such as 投票日 call ToJP without a format argument. They therefore
            ' format differently from the processing timestamps that pass SETTLED_FORMAT.
            datWork = MyBase.GetDate(datVote("投票日"))
            '日付文字列に変換する
            If datWork <> Date.MinValue Then strWork = AppGlobal.Format.ToJP(datWork)
            '値をセット 
            DgvElectionList(0, 5).Value = p_strGridKoumoku(5)
            DgvElectionList(1, 5).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 5).Value = strWork

            '------------------------------------------------------------------------------------
            '投票方法
            '------------------------------------------------------------------------------------
            strWork = MyBase.GetString(datVote("投票方法"))
            ' 投票方法マスタ is read each time a record is shown, so the grid shows the name the master
            ' currently holds for the code.
            strWork = MyBase.getStrMasterValue("投票方法マスタ", "c_key", "c_data", "c_key", strWork)

            '値をセット 
            '正式名と略称のセットをやり直し（管理者が大もとの名称を変えていることへの対応）
            DgvElectionList(0, 6).Value = p_strGridKoumoku(6)
            DgvElectionList(1, 6).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 6).Value = strWork

            '------------------------------------------------------------------------------------
            '投票結果
            '------------------------------------------------------------------------------------
            strWork = MyBase.GetString(datVote("投票結果"))
            ' 投票結果 resolves through 不在受理結果マスタ, the same table used for 不在受理結果 in row 21, so both
            ' rows share one code set.
            strWork = MyBase.getStrMasterValue("不在受理結果マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 7).Value = p_strGridKoumoku(7)
            DgvElectionList(1, 7).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 7).Value = strWork

            '------------------------------------------------------------------------------------
            '投票場所
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            '選挙前
            If bIsSuccess Then
                ' The table chosen depends on AppGlobal.System.SystemBefore. When it is True, the
                ' code is looked up in 受付場所情報 (reception place code to name). Otherwise it is
                ' looked up in 投票区情報 (district code to name). The ElseIf covers every False case,
                ' so exactly one lookup runs.
                If AppGlobal.System.SystemBefore Then

                    strWork = MyBase.GetString(datVote("投票場所"))
                    strWork = MyBase.getStrMasterValue("受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", strWork)

                    '選挙時
                ElseIf Not AppGlobal.System.SystemBefore Then
                    strWork = MyBase.GetString(datVote("投票場所"))
                    strWork = MyBase.getStrMasterValue("投票区情報", "投票区コード", "投票区名", "投票区コード", strWork)

                End If
            End If
            '値をセット 
            DgvElectionList(0, 8).Value = p_strGridKoumoku(8)
            DgvElectionList(1, 8).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 8).Value = strWork

            '------------------------------------------------------------------------------------
            '投票処理日時
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            datWork = MyBase.GetDate(datVote("投票処理日時"))
            '日付文字列のフォーマット
            If datWork <> Date.MinValue Then
                ' Same empty-on-MinValue rule as row 3, with the SETTLED_FORMAT timestamp format.
                strWork = AppGlobal.Format.ToJP(datWork, SETTLED_FORMAT)
            End If
            '値をセット 
            DgvElectionList(0, 9).Value = p_strGridKoumoku(9)
            DgvElectionList(1, 9).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 9).Value = strWork

            '投票処理端末
            '-------------------------------------------------------------
            strWork = MyBase.GetString(datVote("投票処理端末"))
            '値をセット 
            DgvElectionList(0, 10).Value = p_strGridKoumoku(10)
            DgvElectionList(1, 10).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 10).Value = strWork

            '------------------------------------------------------------------------------------'
            'ここから、不在者請求
            '不在請求日
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            datWork = MyBase.GetDate(datVote("不在請求日"))
            '日付文字列に変換する
            If datWork <> Date.MinValue Then strWork = AppGlobal.Format.ToJP(datWork)
            '値をセット 
            DgvElectionList(0, 11).Value = p_strGridKoumoku(11)
            DgvElectionList(1, 11).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 11).Value = strWork

            '------------------------------------------------------------------------------------''
            '不在請求方法 
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("不在請求方法"))
            ' The absentee request method code resolves through 請求区分マスタ, whose name differs from
            ' the field name.
            strWork = MyBase.getStrMasterValue("請求区分マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 12).Value = p_strGridKoumoku(12)
            DgvElectionList(1, 12).Value = strWork
            If Not bCopyFlg Then
                DgvElectionList(2, 12).Value = strWork
            End If
            '------------------------------------------------------------------------------------''
            '不在請求者区分
            '------------------------------------------------------------------------------------
            strWork = MyBase.GetString(datVote("不在請求者区分"))
            ' The requester category resolves through 不在請求者区分マスタ. This row and row 12 use a
            ' multi-line If for column 2, which behaves the same as the single-line form.
            strWork = MyBase.getStrMasterValue("不在請求者区分マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 13).Value = p_strGridKoumoku(13)
            DgvElectionList(1, 13).Value = strWork
            If Not bCopyFlg Then
                DgvElectionList(2, 13).Value = strWork
            End If
            '------------------------------------------------------------------------------------''
            '不在交付日
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            ' Delivery day uses the plain date format, so a MinValue date leaves the cell empty.
            datWork = MyBase.GetDate(datVote("不在交付日"))
            '日付文字列に変換する
            If datWork <> Date.MinValue Then strWork = AppGlobal.Format.ToJP(datWork)
            '値をセット 
            DgvElectionList(0, 14).Value = p_strGridKoumoku(14)
            DgvElectionList(1, 14).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 14).Value = strWork
            '------------------------------------------------------------------------------------''
            '不在交付方法
            '------------------------------------------------------------------------------------
            strWork = MyBase.GetString(datVote("不在交付方法"))
            ' The delivery method resolves through 不在交付方法マスタ with the standard c_key and c_data
            ' columns.
            strWork = MyBase.getStrMasterValue("不在交付方法マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 

            DgvElectionList(0, 15).Value = p_strGridKoumoku(15)
            DgvElectionList(1, 15).Value = strWork
            If Not bCopyFlg Then
                DgvElectionList(2, 15).Value = strWork
            End If
            '------------------------------------------------------------------------------------''
            '不在交付場所
            '------------------------------------------------------------------------------------
            strWork = MyBase.GetString(datVote("不在交付場所"))
            ' The delivery place always resolves through 受付場所情報. Unlike 投票場所 in row 8, it ignores
            ' SystemBefore.
            strWork = MyBase.getStrMasterValue("受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", strWork)

            '値をセット 
            DgvElectionList(0, 16).Value = p_strGridKoumoku(16)
            DgvElectionList(1, 16).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 16).Value = strWork

            '不在交付処理日時
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            ' The delivery processing timestamp uses SETTLED_FORMAT like the other processing
            ' date-times.
            datWork = MyBase.GetDate(datVote("不在交付処理日時"))
            '日付文字列のフォーマット
            If datWork <> Date.MinValue Then
                strWork = AppGlobal.Format.ToJP(datWork, SETTLED_FORMAT)
            End If
            '値をセット 
            DgvElectionList(0, 17).Value = p_strGridKoumoku(17)
            DgvElectionList(1, 17).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 17).Value = strWork
            '不在交付処理端末
            '------------------------------------------------------------------------------------''
            '-------------------------------------------------------------
            strWork = MyBase.GetString(datVote("不在交付処理端末"))
            '値をセット 
            DgvElectionList(0, 18).Value = p_strGridKoumoku(18)
            DgvElectionList(1, 18).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 18).Value = strWork
            '------------------------------------------------------------------------------------''

            'Dgvの設定
            'ここから不在受理 

            '不在受理日
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            ' Acceptance day uses the plain date format. Rows 19 to 24 repeat the day, method,
            ' result, place, timestamp and terminal pattern used for delivery.
            datWork = MyBase.GetDate(datVote("不在受理日"))
            '日付文字列に変換する
            If datWork <> Date.MinValue Then strWork = AppGlobal.Format.ToJP(datWork)
            '値をセット 
            DgvElectionList(0, 19).Value = p_strGridKoumoku(19)
            DgvElectionList(1, 19).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 19).Value = strWork

            '不在受理方法 
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("不在受理方法"))
            ' The acceptance method resolves through 不在受理方法マスタ.
            strWork = MyBase.getStrMasterValue("不在受理方法マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 20).Value = p_strGridKoumoku(20)
            DgvElectionList(1, 20).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 20).Value = strWork


            '不在受理結果
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("不在受理結果"))
            strWork = MyBase.getStrMasterValue("不在受理結果マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 21).Value = p_strGridKoumoku(21)
            DgvElectionList(1, 21).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 21).Value = strWork
            '不在受理場所
            '------------------------------------------------------------------------------------''

            strWork = MyBase.GetString(datVote("不在受理場所"))
            ' The acceptance place, like the delivery place, resolves only through 受付場所情報,
            ' regardless of system phase.
            strWork = MyBase.getStrMasterValue("受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", strWork)

            '値をセット 
            DgvElectionList(0, 22).Value = p_strGridKoumoku(22)
            DgvElectionList(1, 22).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 22).Value = strWork

            '不在受理処理日時
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            datWork = MyBase.GetDate(datVote("不在受理処理日時"))
            '日付文字列のフォーマット
            If datWork <> Date.MinValue Then
                strWork = AppGlobal.Format.ToJP(datWork, SETTLED_FORMAT)
            End If
            '値をセット 
            DgvElectionList(0, 23).Value = p_strGridKoumoku(23)
            DgvElectionList(1, 23).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 23).Value = strWork

            '不在受理処理端末
            '----------------------------------------------------------------
            strWork = MyBase.GetString(datVote("不在受理処理端末"))
            '値をセット 
            DgvElectionList(0, 24).Value = p_strGridKoumoku(24)
            DgvElectionList(1, 24).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 24).Value = strWork
            '------------------------------------------------------------------------------------''

            '不在証明書発行 
            '------------------------------------------------------------------------------------''
            strWork = String.Empty
            ' The certificate flag is read as an integer and mapped to fixed text rather than
            ' through a master table.
            intSE_SE = MyBase.GetInteger(datVote("不在証明書発行"))

            '値をセット 
            DgvElectionList(0, 25).Value = p_strGridKoumoku(25)
            ' Only the exact value 1 shows "あり". Zero and every other integer GetInteger returns
            ' show "なし". For example, 2 displays "なし".
            If intSE_SE = 1 Then
                DgvElectionList(1, 25).Value = "あり"
                If Not bCopyFlg Then DgvElectionList(2, 25).Value = "あり"

            Else
                DgvElectionList(1, 25).Value = "なし"    'あり→なしに変更  2005/09/08
                If Not bCopyFlg Then DgvElectionList(2, 25).Value = "なし"    'あり→なしに変更  2005/09/08
            End If
            '------------------------------------------------------------------------------------
            '投票立会人１
            '-----------------------------------------------------------
            strWork = MyBase.GetString(datVote("投票立会人１"))
            '値をセット 
            DgvElectionList(0, 26).Value = p_strGridKoumoku(26)
            ' Witness names and the proxy assistant names in rows 29 and 30 are shown as stored,
            ' with no lookup.
            DgvElectionList(1, 26).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 26).Value = strWork
            '------------------------------------------------------------------------------------''
            '投票立会人２
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("投票立会人２"))
            '値をセット 
            DgvElectionList(0, 27).Value = p_strGridKoumoku(27)
            DgvElectionList(1, 27).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 27).Value = strWork
            '------------------------------------------------------------------------------------
            '代理事由 
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("代理事由"))
            ' The proxy reason code resolves through 代理事由マスタ.
            strWork = MyBase.getStrMasterValue("代理事由マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 28).Value = p_strGridKoumoku(28)
            DgvElectionList(1, 28).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 28).Value = strWork

            '代理補助者氏名１
            '------------------------------
            strWork = MyBase.GetString(datVote("代理補助者氏名１"))
            '値をセット 
            DgvElectionList(0, 29).Value = p_strGridKoumoku(29)
            DgvElectionList(1, 29).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 29).Value = strWork
            '------------------------------------------------------------------------------------''
            '代理補助者氏名２
            '-------------------------------------------------------------
            strWork = MyBase.GetString(datVote("代理補助者氏名２"))
            '値をセット 
            DgvElectionList(0, 30).Value = p_strGridKoumoku(30)
            DgvElectionList(1, 30).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 30).Value = strWork
            '------------------------------------------------------------------------------------''
            '返票事由
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("返票事由"))
            ' The return reason code resolves through 返票事由マスタ.
            strWork = MyBase.getStrMasterValue("返票事由マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 31).Value = p_strGridKoumoku(31)
            DgvElectionList(1, 31).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 31).Value = strWork

            '返票受付日
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            ' The return reception day uses the plain date format, so only the day is shown.
            datWork = MyBase.GetDate(datVote("返票受付日"))
            '日付文字列のフォーマット
            If datWork <> Date.MinValue Then
                strWork = AppGlobal.Format.ToJP(datWork)
            End If
            '値をセット 
            DgvElectionList(0, 32).Value = p_strGridKoumoku(32)
            DgvElectionList(1, 32).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 32).Value = strWork

            '返票受付場所
            '------------------------------------------------------------------------------------''
            strWork = String.Empty
            ' strWork holds the raw place code. The block below either leaves it as is or replaces
            ' it with "code:name".
            strWork = MyBase.GetString(datVote("返票受付場所"))

            'コードから名称を取得する
            DgvElectionList(0, 33).Value = p_strGridKoumoku(33)
            ' The code is looked up first in 投票区情報. Only when the code is non-empty and that
            ' lookup gives an empty name does the code fall back to 受付場所情報. A code present in both
            ' tables therefore shows the district name.
            If bIsSuccess Then
                strBox_1 = String.Empty
                strBox_2 = String.Empty
                strBox_1 = strWork

                strBox_2 = MyBase.getStrMasterValue("投票区情報", "投票区コード", "投票区名", "投票区コード", strWork)
                ' VB's And evaluates both operands; the test just checks for a non-empty code with
                ' an empty district result.
                If (strBox_1.Length > 0 And strBox_2.Length = 0) Then
                    strBox_2 = MyBase.getStrMasterValue("受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", strWork)
                End If
                ' For example, if 投票区情報 maps "05" to "A", the cell shows "05:A". If neither table
                ' knows "05", the cell shows "05" alone. An empty code leaves the cell empty.
                If (strBox_1.Length > 0 And strBox_2.Length > 0) Then strWork = strBox_1 + ":" + strBox_2
            End If
            DgvElectionList(1, 33).Value = strWork
            If Not bCopyFlg Then
                DgvElectionList(2, 33).Value = strWork
            End If

            '返票受付処理日時
            '------------------------------------------------------------------------------------
            strWork = String.Empty
            ' The return reception processing timestamp uses SETTLED_FORMAT. A MinValue date gives
            ' an empty cell.
            datWork = MyBase.GetDate(datVote("返票受付処理日時"))
            '日付文字列のフォーマット
            If datWork <> Date.MinValue Then
                strWork = AppGlobal.Format.ToJP(datWork, SETTLED_FORMAT)
            End If
            '値をセット 
            DgvElectionList(0, 34).Value = p_strGridKoumoku(34)
            DgvElectionList(1, 34).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 34).Value = strWork

            '返票受付処理端末
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("返票受付処理端末"))
            '値をセット 
            DgvElectionList(0, 35).Value = p_strGridKoumoku(35)
            DgvElectionList(1, 35).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 35).Value = strWork
            '------------------------------------------------------------------------------------''

            '拒否理由 
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("拒否理由"))
            ' The refusal reason code resolves through 拒否理由マスタ.
            strWork = MyBase.getStrMasterValue("拒否理由マスタ", "c_key", "c_data", "c_key", strWork)
            '値をセット 
            DgvElectionList(0, 36).Value = p_strGridKoumoku(36)
            DgvElectionList(1, 36).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 36).Value = strWork

            strWork = MyBase.GetString(datVote("不在施設番号"))
            ' The facility number is looked up in 施設マスタ by its c_skey column, not c_key as in the
            ' other c_data masters.
            strWork = MyBase.getStrMasterValue("施設マスタ", "c_skey", "c_data", "c_skey", strWork)
            DgvElectionList(0, 37).Value = p_strGridKoumoku(37)
            DgvElectionList(1, 37).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 37).Value = strWork
            '不在交付一括処理ID
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("不在交付一括処理ID"))
            '値をセット 
            DgvElectionList(0, 38).Value = p_strGridKoumoku(38)
            ' The three batch processing IDs in rows 38 to 40 are displayed as raw strings.
            DgvElectionList(1, 38).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 38).Value = strWork

            '不在受理一括処理ID
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("不在受理一括処理ID"))
            '値をセット 
            DgvElectionList(0, 39).Value = p_strGridKoumoku(39)
            DgvElectionList(1, 39).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 39).Value = strWork

            '不在返票一括処理ID
            '------------------------------------------------------------------------------------''

            strWork = MyBase.GetString(datVote("不在返票一括処理ID"))
            '値をセット 
            DgvElectionList(0, 40).Value = p_strGridKoumoku(40)
            DgvElectionList(1, 40).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 40).Value = strWork
            'カウンタ

            '------------------------------------------------------------------------------------''

            strWork = MyBase.GetString(datVote("カウンタ"))
            '値をセット 
            DgvElectionList(0, 41).Value = p_strGridKoumoku(41)
            ' The counter is shown as GetString returns it, with no numeric formatting.
            DgvElectionList(1, 41).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 41).Value = strWork
            '------------------------------------------------------------------------------------''
            '滞在地転送先郵便番号
            '------------------------------------------------------------------------------------''

            strWork = MyBase.GetString(datVote("滞在地転送先郵便番号"))
            '値をセット 
            DgvElectionList(0, 42).Value = p_strGridKoumoku(42)
            ' The forwarding postal code and the two address lines in rows 42 to 44 are copied to
            ' the grid unchanged. Row 44 is the last index the 45-row grid allows.
            DgvElectionList(1, 42).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 42).Value = strWork
            '------------------------------------------------------------------------------------''
            strWork = MyBase.GetString(datVote("滞在地転送先住所１"))
            '値をセット 
            DgvElectionList(0, 43).Value = p_strGridKoumoku(43)
            DgvElectionList(1, 43).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 43).Value = strWork


            strWork = MyBase.GetString(datVote("滞在地転送先住所２"))
            '値をセット 
            DgvElectionList(0, 44).Value = p_strGridKoumoku(44)
            DgvElectionList(1, 44).Value = strWork
            If Not bCopyFlg Then DgvElectionList(2, 44).Value = strWork

            '複写用にキー情報を取得
            If Not bCopyFlg Then
                ' The four keys are read with typed getters: GetLong, GetString, GetDate and
                ' GetInteger. In copy mode this block is skipped, so the mKey fields keep the
                ' values from the last call made with bCopyFlg False.
                mKeyPersonNumber = MyBase.GetLong(datVote("個人番号"))
                mKeyListKindCode = MyBase.GetString(datVote("名簿区分"))
                mKeyExecuteDay = MyBase.GetDate(datVote("執行日"))
                mKeyElectionID = MyBase.GetInteger(datVote("選挙ID"))
            End If

        Catch ex As Exception

            ' Any exception in the Try block shows an error box and makes the method return False.
            ' One example is a column name missing from the row's table, which the DataRow indexer
            ' reports by throwing. Rows filled before the failure stay in the grid, and the mKey
            ' fields change only if the failure comes after they are assigned.
            Me.ShowErrorBox(AppGlobal.User, "取得した情報の表示中にエラーが発生しました。", ex)
            bIsSuccess = False

        End Try

        ' Returns True when every row was written. Returns False after a caught exception; a
        ' Nothing row already returned False earlier.
        Return bIsSuccess

    End Function

End Class '情報修正_投票情報修正フォーム
