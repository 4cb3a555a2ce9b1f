' Builds and serves a three-column grid for editing one voting record. Column 0 holds item labels,
' and column 2 of each of the 45 rows gets its own editor cell: a text box or a combo box. Most
' combo rows are filled by getMasterSetCombo, which reads one master table or view through DB and
' lists its display texts. Row 33 instead uses getDoubleMasterSetCombo, which merges two views
' into "code:name" entries. The global SystemBefore flag picks the table that feeds row 8 and the
' view listed first in row 33. getStrMasterValue and getStrComboID map between a stored code and
' its display text by rescanning the same kind of query, and every database read reports failure
' through ShowErrorBox and a False or "Err" result.
Option Strict On
Option Explicit On

Imports ValroVio.AppGlobal
Partial Public Class 情報修正_投票情報修正
    Inherits 情報修正_Basis

#Region "選挙区リスト"

    ''' <summary>選挙区リスト</summary>
    Protected WithEvents DgvElectionList As DataGridView
#End Region

#Region "選挙区リストの初期化"
    ''' <summary>
    ''' 選挙区リストの初期化を行います
    ''' </summary>
    ''' <returns>初期化成否</returns>
    Private Function createDataGridViewContorol() As Boolean

        ' Lower bound of the label loop, so labels are written starting from row 0.
        Const C_DEF_FALSE As Integer = 0

        'グリッドセット
        DgvElectionList.ColumnCount = 3
        ' Fixed at 45 rows because the column 2 editors below sit at row indexes 3 through 44. The
        ' label array must have at most 45 entries, since writing to a row past index 44 would
        ' throw.
        DgvElectionList.RowCount = 45

        '項目名を設定
        For i As Integer = C_DEF_FALSE To p_strGridKoumoku.Length - 1
            Dim koumoku As String = p_strGridKoumoku(i)
            ' Each label goes to column 0 of the row with the same index, and columns 1 and 2 are
            ' set to empty strings, so every labelled row starts with blank value cells.
            DgvElectionList(0, i).Value = koumoku
            DgvElectionList(1, i).Value = ""
            DgvElectionList(2, i).Value = ""
        Next

        ' blnRet chains the master loads: once one returns False, every later combo load in this
        ' method is skipped. The text cells and the fixed row 25 combo are still placed, and the
        ' final value tells the caller whether all loads succeeded.
        Dim blnRet As Boolean = True
        '受付区分
        If DB Is Nothing Then
            ' Without a database handle no master can be read, so the grid keeps only its labels
            ' and blank cells and no editor cell is placed.
            Return False
        End If

        'コンボボックスの設定
        Dim ukeKubunM As New DataGridViewComboBoxCell
        ' Rows 0 and 1 are the only rows here loaded with bolEmptyItem False, so their lists offer
        ' only stored values with no trailing blank entry.
        If blnRet = True Then
            '単コンボ設定（受付区分）
            blnRet = getMasterSetCombo(False, "受付区分マスタ", "c_key", "c_data", "c_key", 0, ukeKubunM)
        End If
        '投票書類交付方法
        Dim kofuHouhouM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（交付方法）
            blnRet = getMasterSetCombo(False, "投票状態マスタ", "c_key", "c_data", "c_key", 1, kofuHouhouM)
        End If
        '受付事由
        Dim ukeJiyuM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（投票事由）
            blnRet = getMasterSetCombo(True, "投票事由マスタ", "c_key", "c_data", "c_key", 2, ukeJiyuM)
        End If

        'テキストボックス設定（交付理由）
        Dim kofuRiyuT As New DataGridViewTextBoxCell
        ' Text rows that get no MaxInputLength setting, such as rows 3, 5 and 9, keep the text box
        ' cell's default input limit.
        DgvElectionList(2, 3) = kofuRiyuT
        'テキストボックス設定（登録番号）
        Dim touroKubunT As New DataGridViewTextBoxCell
        ' Limits typed input to 20 characters, the same limit used for rows 10, 18, 24 and 35.
        touroKubunT.MaxInputLength = 20
        DgvElectionList(2, 4) = touroKubunT
        'テキストボックス設定（投票済番号）
        Dim senkyoskKubunT As New DataGridViewTextBoxCell
        DgvElectionList(2, 5) = senkyoskKubunT

        '不在投票方法マスタ
        Dim futaiHouhouM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（投票方法）
            blnRet = getMasterSetCombo(True, "投票方法マスタ", "c_key", "c_data", "c_key", 6, futaiHouhouM)
        End If
        'コンボボックス設定（不在受理結果）
        Dim funjJ4M As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（不在受理結果）
            blnRet = getMasterSetCombo(True, "不在受理結果マスタ", "c_key", "c_data", "c_key", 7, funjJ4M)
        End If
        '受付場所
        Dim ukeBasyoM As New DataGridViewComboBoxCell
        If blnRet = True Then
            ' With SystemBefore set, row 8 lists names from 受付場所情報; otherwise it lists names from
            ' 投票区情報. Both branches fill the same row with a trailing blank entry.
            If AppGlobal.System.SystemBefore Then
                '単コンボ設定（受付場所）
                blnRet = getMasterSetCombo(True, "受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", 8, ukeBasyoM)
            Else
                ' Always true inside this Else, so the 投票区情報 load runs whenever the flag is off.
                If Not AppGlobal.System.SystemBefore Then
                    '単コンボ設定（投票区）
                    blnRet = getMasterSetCombo(True, "投票区情報", "投票区コード", "投票区名", "投票区コード", 8, ukeBasyoM)
                End If
            End If
        End If
        'テキストボックス設定（投票済日）
        Dim senkyoskDateT As New DataGridViewTextBoxCell
        DgvElectionList(2, 9) = senkyoskDateT
        'テキストボックス設定（投票所記号）
        Dim senkyoskKigoT As New DataGridViewTextBoxCell
        senkyoskKigoT.MaxInputLength = 20
        DgvElectionList(2, 10) = senkyoskKigoT
        'テキストボックス設定（投票年）
        Dim senkyoskNengetsuT As New DataGridViewTextBoxCell
        DgvElectionList(2, 11) = senkyoskNengetsuT

        'コンボボックス設定（請求区分）
        Dim seikyuKubunnM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（請求区分）
            blnRet = getMasterSetCombo(True, "請求区分マスタ", "c_key", "c_data", "c_key", 12, seikyuKubunnM)
        End If
        '不在請求者区分
        Dim futaiSeikyuKubunM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（不在請求者区分）
            blnRet = getMasterSetCombo(True, "不在請求者区分マスタ", "c_key", "c_data", "c_key", 13, futaiSeikyuKubunM)
        End If

        'テキストボックス設定（請求時点住所）
        Dim seikyuJitenJushoT As New DataGridViewTextBoxCell
        DgvElectionList(2, 14) = seikyuJitenJushoT
        'コンボボックス設定（不在交付方法）
        Dim futaiKofuHouhouM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（不在交付方法）
            blnRet = getMasterSetCombo(True, "不在交付方法マスタ", "c_key", "c_data", "c_key", 15, futaiKofuHouhouM)
        End If
        'コンボボックス設定（不在交付場所）
        Dim futaiKofuBasyoM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（不在交付場所）
            blnRet = getMasterSetCombo(True, "受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", 16, futaiKofuBasyoM)
        End If
        'テキストボックス設定（不在交付日時）
        Dim futaiKofuDateT As New DataGridViewTextBoxCell
        DgvElectionList(2, 17) = futaiKofuDateT
        'テキストボックス設定（不在交付者)
        Dim futaiKofuKeishoT As New DataGridViewTextBoxCell
        futaiKofuKeishoT.MaxInputLength = 20
        DgvElectionList(2, 18) = futaiKofuKeishoT
        'テキストボックス設定（不在交付者住所）
        Dim futaiKofuEtcT As New DataGridViewTextBoxCell
        DgvElectionList(2, 19) = futaiKofuEtcT

        'コンボボックス設定（不在受理方法マスタ）
        Dim futaipjM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（不在受理方法マスタ）
            blnRet = getMasterSetCombo(True, "不在受理方法マスタ", "c_key", "c_data", "c_key", 20, futaipjM)
        End If
        'コンボボックス設定（不在投票受理結果）
        Dim jukuriKekkaM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（不在投票受理結果）
            blnRet = getMasterSetCombo(True, "不在受理結果マスタ", "c_key", "c_data", "c_key", 21, jukuriKekkaM)
        End If
        'コンボボックス設定（不在投票受付場所）
        Dim jukuriBasyoM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（不在投票受付場所）
            blnRet = getMasterSetCombo(True, "受付場所情報", "受付場所コード", "受付場所名", "受付場所コード", 22, jukuriBasyoM)
        End If
        'テキストボックス設定（不在投票受理日時）
        Dim bikoT As New DataGridViewTextBoxCell
        DgvElectionList(2, 23) = bikoT
        'テキストボックス設定（不在投票受付者）
        Dim funjKeiT As New DataGridViewTextBoxCell
        funjKeiT.MaxInputLength = 20
        DgvElectionList(2, 24) = funjKeiT
        '送信者意思確認
        Dim sosinsII2 As New DataGridViewComboBoxCell
        ' Row 25 uses a fixed two-item list instead of a master table, so it is placed even after
        ' a master load has failed.
        Dim aryTemp As String() = {"なし", "あり"}
        sosinsII2.Items.AddRange(aryTemp)
        DgvElectionList(2, 25) = sosinsII2
        'テキストボックス設定（優先順位１）
        Dim yusen1T As New DataGridViewTextBoxCell
        ' 80-character limit, shared with rows 27, 29, 30, 43 and 44.
        yusen1T.MaxInputLength = 80
        DgvElectionList(2, 26) = yusen1T
        'テキストボックス設定（優先順位２）
        Dim yusen2T As New DataGridViewTextBoxCell
        yusen2T.MaxInputLength = 80
        DgvElectionList(2, 27) = yusen2T
        'コンボボックス設定（関連情報理由）
        Dim dairiJiyuuM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（関連情報理由）
            blnRet = getMasterSetCombo(True, "代理事由マスタ", "c_key", "c_data", "c_key", 28, dairiJiyuuM)
        End If
        'テキストボックス設定（関連情報番号）
        Dim kazoku1T As New DataGridViewTextBoxCell
        kazoku1T.MaxInputLength = 80
        DgvElectionList(2, 29) = kazoku1T
        Dim kazoku2T As New DataGridViewTextBoxCell
        kazoku2T.MaxInputLength = 80
        DgvElectionList(2, 30) = kazoku2T
        'コンボボックス項目設定（返票事由マスタ）
        Dim henpyouJiyuuM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（返票事由マスタ）
            blnRet = getMasterSetCombo(True, "返票事由マスタ", "c_key", "c_data", "c_key", 31, henpyouJiyuuM)
        End If
        'テキストボックス設定（返票事由詳細）
        Dim henpyouMemoT As New DataGridViewTextBoxCell
        DgvElectionList(2, 32) = henpyouMemoT
        Dim hosekiM As New DataGridViewComboBoxCell
        If blnRet = True Then
            ' Both branches merge 受付場所情報 and 投票区情報 into row 33; SystemBefore only decides which
            ' view's entries come first in the list.
            If AppGlobal.System.SystemBefore Then
                '単コンボ設定（受付場所・投票区）
                blnRet = getDoubleMasterSetCombo(True,
                    "受付場所情報", "投票区情報",
                    "受付場所コード", "投票区コード",
                    "受付場所名", "投票区名",
                    "受付場所コード", "投票区コード",
                    33, hosekiM)
            Else
                If Not AppGlobal.System.SystemBefore Then
                    '単コンボ設定（投票区・受付場所）
                    blnRet = getDoubleMasterSetCombo(True,
                        "投票区情報", "受付場所情報",
                        "投票区コード", "受付場所コード",
                        "投票区名", "受付場所名",
                        "投票区コード", "受付場所コード",
                        33, hosekiM)
                End If
            End If
        End If
        'テキストボックス設定（補充作業完了時刻）
        Dim hosekiKanryoT As New DataGridViewTextBoxCell
        DgvElectionList(2, 34) = hosekiKanryoT
        'テキストボックス設定（補充作業職員）
        Dim hoshutyoKeiT As New DataGridViewTextBoxCell
        hoshutyoKeiT.MaxInputLength = 20
        DgvElectionList(2, 35) = hoshutyoKeiT
        'コンボボックス設定（拒否理由）
        Dim kyozetuM As New DataGridViewComboBoxCell
        If blnRet = True Then
            '単コンボ設定（拒否理由）
            blnRet = getMasterSetCombo(True, "拒否理由マスタ", "c_key", "c_data", "c_key", 36, kyozetuM)
        End If
        'コンボボックス設定（補充施設）
        Dim hosekisisetuM As New DataGridViewComboBoxCell
        ' 施設マスタ is keyed and ordered by c_skey rather than c_key.
        If blnRet = True Then
            '単コンボ設定（補充施設）
            blnRet = getMasterSetCombo(True, "施設マスタ", "c_skey", "c_data", "c_skey", 37, hosekisisetuM)
        End If
        'テキストボックス設定（補充作業経過時間（分))
        Dim hosekiTimeT As New DataGridViewTextBoxCell
        ' 10-character limit for rows 38 to 41. These are plain text cells, so nothing in the cell
        ' restricts input to digits.
        hosekiTimeT.MaxInputLength = 10
        DgvElectionList(2, 38) = hosekiTimeT
        'テキストボックス設定（補充者数)
        Dim hosekisCountT As New DataGridViewTextBoxCell
        hosekisCountT.MaxInputLength = 10
        DgvElectionList(2, 39) = hosekisCountT
        'テキストボックス設定（生存不明者数）
        Dim hosekiNashiT As New DataGridViewTextBoxCell
        hosekiNashiT.MaxInputLength = 10
        DgvElectionList(2, 40) = hosekiNashiT
        'テキストボックス設定（拒否者数）
        Dim kyozetuCountT As New DataGridViewTextBoxCell
        kyozetuCountT.MaxInputLength = 10
        DgvElectionList(2, 41) = kyozetuCountT
        'テキストボックス設定（店員）
        Dim tentyouSuT As New DataGridViewTextBoxCell
        tentyouSuT.MaxInputLength = 7
        DgvElectionList(2, 42) = tentyouSuT
        'テキストボックス設定（変更箇所)
        Dim henkouKashoT As New DataGridViewTextBoxCell
        henkouKashoT.MaxInputLength = 80
        DgvElectionList(2, 43) = henkouKashoT
        'テキストボックス設定（備考）
        Dim henkouBikoT As New DataGridViewTextBoxCell
        henkouBikoT.MaxInputLength = 80
        DgvElectionList(2, 44) = henkouBikoT

        ' True only when DB was present and every master load succeeded. On False, the combo rows
        ' after the failed load keep their earlier cells.
        Return blnRet

    End Function
#End Region

#Region "単コンボ設定_マスタ読込み"
    ''' <summary>
    ''' 単コンボにマスタコンテンツをセットします
    ''' </summary>
    ''' <param name="bolEmptyItem">空白項目はセットするかどうか？</param>
    ''' <param name="strViewName">データビュー名</param>
    ''' <param name="strCodeField">コードフィールド名</param>
    ''' <param name="strNameField">テキストフィールド名</param>
    ''' <param name="strOrderField">オーダーバイフィールド名</param>
    ''' <param name="iColNo">項目行</param>
    ''' <param name="comboBoxCell">コンボボックス</param>
    ''' <returns>取得処理成否</returns>
    Private Function getMasterSetCombo(ByRef bolEmptyItem As Boolean,
        ByRef strViewName As String, ByRef strCodeField As String, ByRef strNameField As String, ByRef strOrderField As String,
        ByRef iColNo As Integer,
        ByRef comboBoxCell As DataGridViewComboBoxCell) As Boolean

        'データテーブルの取得
        Dim dttTemp As DataTable = Nothing

        ' Stays True unless the query or the item setup throws.
        Dim blnRtn As Boolean = True

        ' Names are spliced into the SQL inside square brackets, so each argument must be a bare
        ' table, view or column name. For example, 受付区分マスタ with c_key and c_data gives SELECT
        ' [c_key]AS[Code],[c_data]AS[Text] FROM [受付区分マスタ] ORDER BY [c_key] ASC;
        Dim strSQL As String = "SELECT [" & strCodeField & "]AS[Code],[" & strNameField _
                                & "]AS[Text]" _
                                & " FROM [" & strViewName _
                                & "] ORDER BY [" & strOrderField & "] ASC;"
        Dim intCnt As Integer = 1

        Dim strList As New List(Of String)
        Try
            ' The inner Try reports and flags errors, while the outer Finally disposes the table
            ' whether or not the inner block threw.
            Try
                dttTemp = DB.GetDataTable(strSQL)
                For i As Integer = 0 To dttTemp.Rows.Count - 1
                    ' Only the Text column is read, so combo items are display names and the
                    ' fetched Code column goes unused here. A chosen text can be mapped back to
                    ' its code with getStrComboID.
                    Dim code As String = GetString(dttTemp.Rows(i)("Text"))
                    ' For 投票事由マスタ alone, names that are empty after Trim are dropped; every other
                    ' view keeps such rows as items.
                    If strViewName = "投票事由マスタ" Then
                        If Trim(code) = "" Then
                            Continue For
                        Else
                            strList.Add(code)
                        End If
                    Else
                        strList.Add(code)
                    End If
                Next
                If bolEmptyItem Then
                    ' The optional blank entry is appended last, after the ordered master texts.
                    strList.Add(String.Empty)
                    intCnt = intCnt + 1
                End If
                Dim aryTemp As String() = strList.ToArray
                comboBoxCell.Items.AddRange(aryTemp)
                ' The cell is placed only after its items are loaded. If the query throws, row
                ' iColNo keeps whatever cell it had.
                DgvElectionList(2, iColNo) = comboBoxCell
            Catch ex As Exception
                ' The failing SQL text is passed to the error box along with the exception.
                ShowErrorBox(User, "情報の取得中にエラーが発生しました。", ex, strSQL)
                blnRtn = False
            End Try
        Finally
            If dttTemp IsNot Nothing Then
                dttTemp.Dispose()
                dttTemp = Nothing
            End If
        End Try

        Return blnRtn

    End Function
#End Region

#Region "単コンボ設定_マスタ読込み"
    ''' <summary>
    ''' 単コンボにマスタコンテンツをセットします
    ''' </summary>
    ''' <param name="bolEmptyItem">空白項目はセットするかどうか？</param>
    ''' <param name="strViewName1">データビュー名1</param>
    ''' <param name="strViewName2">データビュー名2</param>
    ''' <param name="strCodeField1">コードフィールド名1</param>
    ''' <param name="strCodeField2">コードフィールド名2</param>
    ''' <param name="strNameField1">テキストフィールド名1</param>
    ''' <param name="strNameField2">テキストフィールド名2</param>
    ''' <param name="strOrderField1">オーダーバイフィールド名1</param>
    ''' <param name="strOrderField2">オーダーバイフィールド名2</param>
    ''' <param name="iColNo">項目行</param>
    ''' <param name="comboBoxCell">コンボボックス</param>
    ''' <returns>取得処理成否</returns>
    Private Function getDoubleMasterSetCombo(ByRef bolEmptyItem As Boolean,
        ByRef strViewName1 As String, ByRef strViewName2 As String,
        ByRef strCodeField1 As String, ByRef strCodeField2 As String,
        ByRef strNameField1 As String, ByRef strNameField2 As String,
        ByRef strOrderField1 As String, ByRef strOrderField2 As String,
        ByRef iColNo As Integer,
        ByRef comboBoxCell As DataGridViewComboBoxCell) As Boolean

        'データテーブルの取得
        Dim dttTemp As DataTable = Nothing

        ' Becomes False if either query or the final placement throws, but items gathered before
        ' the failure may still be placed.
        Dim blnRtn As Boolean = True

        Dim strSQL As String = "SELECT [" & strCodeField1 & "]AS[Code],[" & strNameField1 _
                                & "]AS[Text]" _
                                & " FROM [" & strViewName1 _
                                & "] ORDER BY [" & strOrderField1 & "] ASC;"
        Dim intCnt As Integer = 1

        Dim strList As New List(Of String)
        Try
            ' The first view's rows lead the list, in ascending order of strOrderField1.
            dttTemp = DB.GetDataTable(strSQL)
            For i As Integer = 0 To dttTemp.Rows.Count - 1
                Dim code As String = GetString(dttTemp.Rows(i)("Code"))
                Dim name As String = GetString(dttTemp.Rows(i)("Text"))
                ' Unlike the single loader, each item joins code and text with a colon. For
                ' example, code 12 with text A gives "12:A", so entries from the two views stay
                ' apart even when names repeat.
                strList.Add(code + ":" + name)
            Next
        Catch ex As Exception
            ShowErrorBox(User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            blnRtn = False
        Finally
            If dttTemp IsNot Nothing Then
                dttTemp.Dispose()
                dttTemp = Nothing
            End If
        End Try

        ' The second query runs even if the first failed, so the list may then hold only the
        ' second view's entries.
        strSQL = "SELECT [" & strCodeField2 & "]AS[Code],[" & strNameField2 _
                                & "]AS[Text]" _
                                & " FROM [" & strViewName2 _
                                & "] ORDER BY [" & strOrderField2 & "] ASC;"
        Try
            dttTemp = DB.GetDataTable(strSQL)
            For i As Integer = 0 To dttTemp.Rows.Count - 1
                Dim code As String = GetString(dttTemp.Rows(i)("Code"))
                Dim name As String = GetString(dttTemp.Rows(i)("Text"))
                strList.Add(code + ":" + name)
            Next
            ' The blank entry is added only when the second query succeeds, and it comes after
            ' both views' entries.
            If bolEmptyItem Then
                strList.Add(String.Empty)
                intCnt = intCnt + 1
            End If

        Catch ex As Exception
            ShowErrorBox(User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            blnRtn = False
        Finally
            If dttTemp IsNot Nothing Then
                dttTemp.Dispose()
                dttTemp = Nothing
            End If
        End Try

        Try
            ' The list is empty when both queries failed, or when both views returned no rows and
            ' no blank was requested; the row then keeps its previous cell.
            If strList.ToArray.Length > 0 Then
                Dim aryTemp As String() = strList.ToArray
                comboBoxCell.Items.AddRange(aryTemp)
                DgvElectionList(2, iColNo) = comboBoxCell
            End If
        Catch ex As Exception
            ' Reports the second query's SQL, since strSQL was reassigned above.
            ShowErrorBox(User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            blnRtn = False
        End Try

        Return blnRtn

    End Function
#End Region

#Region "選挙区リスト名取得"
    ''' <summary>
    ''' ビューより6カラム型のデータを取得し、指定された行のコードにあったテキストを返します。
    ''' </summary>
    ''' <param name="strViewName">データビュー名</param>
    ''' <param name="strCodeField">コードフィールド名</param>
    ''' <param name="strNameField">テキストフィールド名</param>
    ''' <param name="strOrderField">オーダーバイフィールド名</param>
    ''' <param name="strCode">コード文字列</param>
    ''' <returns>テキスト文字列</returns>
    Private Function getStrMasterValue(ByRef strViewName As String, ByRef strCodeField As String, ByRef strNameField As String, ByRef strOrderField As String, ByRef strCode As String) As String

        ' Stays empty when no row matches, which a caller cannot tell apart from a code whose text
        ' is empty.
        Dim rtn As String = String.Empty

        Dim strCode2 As String

        ' The whole view is read in order and scanned in memory rather than filtered by code in
        ' SQL.
        Dim strSQL As String = "SELECT [" & strCodeField & "]AS[Code],[" & strNameField _
                                & "]AS[Text]" _
                                & " FROM [" & strViewName _
                                & "] ORDER BY [" & strOrderField & "] ASC;"

        'データテーブルの取得
        Dim dttTemp As DataTable = Nothing
        Try
            dttTemp = DB.GetDataTable(strSQL)

            '一覧分のループ
            For i As Integer = 0 To dttTemp.Rows.Count - 1
                strCode2 = GetString(dttTemp.Rows(i)("Code"))
                ' Compares strCode with each Code value by string equality. The first match wins,
                ' so duplicate codes resolve to the earliest row in strOrderField order.
                If strCode = strCode2 Then
                    rtn = GetString(dttTemp.Rows(i)("Text"))
                    ' Returning here still runs the Finally block, so the table is disposed on
                    ' this early exit too.
                    Return rtn
                End If
            Next
        Catch ex As Exception
            ShowErrorBox(User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            ' On failure the caller receives the literal "Err" instead of a text.
            rtn = "Err"
        Finally
            If dttTemp IsNot Nothing Then
                dttTemp.Dispose()
                dttTemp = Nothing
            End If
        End Try

        Return rtn

    End Function
#End Region

#Region "選挙区リストコードからID取得"
    ''' <summary>
    ''' ビューより6カラム型のデータを取得し、指定された行のテキストにあったコードを返します。
    ''' </summary>
    ''' <param name="strViewName">データビュー名</param>
    ''' <param name="strCodeField">コードフィールド名</param>
    ''' <param name="strNameField">テキストフィールド名</param>
    ''' <param name="strOrderField">オーダーバイフィールド名</param>
    ''' <param name="strText">テキスト文字列</param>
    ''' <returns>コード文字列</returns>
    Private Function getStrComboID(ByRef strViewName As String, ByRef strCodeField As String, ByRef strNameField As String, ByRef strOrderField As String, ByRef strText As String) As String

        ' Empty when no row's text equals strText.
        Dim rtn As String = String.Empty

        Dim strCode As String

        Dim strText2 As String

        Dim strSQL As String = "SELECT [" & strCodeField & "]AS[Code],[" & strNameField _
                                & "]AS[Text]" _
                                & " FROM [" & strViewName _
                                & "] ORDER BY [" & strOrderField & "] ASC;"

        'データテーブルの取得
        Dim dttTemp As DataTable = Nothing
        Try
            dttTemp = DB.GetDataTable(strSQL)

            '一覧分のループ
            For i As Integer = 0 To dttTemp.Rows.Count - 1

                strCode = GetString(dttTemp.Rows(i)("Code"))
                strText2 = GetString(dttTemp.Rows(i)("Text"))

                ' Reverse of getStrMasterValue: matches on the display text. When two rows share a
                ' name, the code of the first one in strOrderField order is returned.
                If strText = strText2 Then
                    rtn = strCode
                    ' The early return still passes through Finally, which disposes the table.
                    Return rtn
                End If

            Next
        Catch ex As Exception
            ShowErrorBox(User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            ' Failure yields the string "Err", which a caller must check for before using the
            ' result as a code.
            rtn = "Err"
        Finally
            If dttTemp IsNot Nothing Then
                dttTemp.Dispose()
                dttTemp = Nothing
            End If
        End Try

        Return rtn

    End Function
#End Region

End Class
