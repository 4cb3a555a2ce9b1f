' Handles the facility list form's input rules, its unsaved-edit prompts, automatic facility
' numbering and facility deletion. Text-box handlers filter keys, reformat postal code halves when
' focus leaves, and set the shared flag mIsEdit; the close and clear handlers read that flag to
' decide whether to ask before discarding edits. Auto-numbering and deletion first pass through
' checkInputData, whose mode number selects which checks run. They then build SQL against
' AppGlobal.DB, using a facility key made of the selected district code followed by the
' three-digit facility number. Deletion runs checkInputData, then checkCanDelete, then
' deleteHomeMaster, which commits or rolls back its transactions based on the delete count.
Imports System.Data.Common
Imports System.Text.RegularExpressions

Partial Public Class 施設一覧
    Inherits ValroVio.FormBasis

    '== 施設一覧 変数宣言 =====================================================================

    '-- 編集中フラグ

    '== 郵便番号上３桁 ========================================================================
    Private Sub ZIPCodeOneTextboxNumberOnly_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZIPCodeOneTextboxNumberOnly.LostFocus
        ' Trimming first lets IsNumeric see only the digits. The format sets a minimum width: "12"
        ' becomes "012", but "1234" stays "1234", and checkInputData later rejects it by length.
        ' Text that is not numeric, including an empty box, is cleared. When the reformatted value
        ' differs from the typed one, the assignment also raises TextChanged.
        ZIPCodeOneTextboxNumberOnly.Text = ZIPCodeOneTextboxNumberOnly.Text.Trim
        If (IsNumeric(ZIPCodeOneTextboxNumberOnly.Text)) Then
            ZIPCodeOneTextboxNumberOnly.Text = String.Format("{0,3:000}", CInt(ZIPCodeOneTextboxNumberOnly.Text))
        Else
            ZIPCodeOneTextboxNumberOnly.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Changes made by code also set the flag, such as the LostFocus reformat or showHomeMasterData
    ''' filling the box, so closing or clearing will then ask for confirmation.
    ''' </summary>
    Private Sub ZIPCodeOneTextboxNumberOnly_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZIPCodeOneTextboxNumberOnly.TextChanged
        mIsEdit = True
    End Sub

    '== 郵便番号下４桁 ========================================================================
    Private Sub ZIPCodeTwoTextboxNumberOnly_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZIPCodeTwoTextboxNumberOnly.KeyPress
        ' Marking the key handled drops it, so only 0 to 9 and backspace are typed in. Control
        ' characters sort below "0", so those from Ctrl shortcuts are dropped as well.
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not (e.KeyChar = vbBack)) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Works like the upper three-digit box but pads to four digits: "45" becomes "0045", and text
    ''' that is not numeric is cleared.
    ''' </summary>
    Private Sub ZIPCodeTwoTextboxNumberOnly_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZIPCodeTwoTextboxNumberOnly.LostFocus
        ZIPCodeTwoTextboxNumberOnly.Text = ZIPCodeTwoTextboxNumberOnly.Text.Trim
        If (IsNumeric(ZIPCodeTwoTextboxNumberOnly.Text)) Then
            ZIPCodeTwoTextboxNumberOnly.Text = String.Format("{0,4:0000}", CInt(ZIPCodeTwoTextboxNumberOnly.Text))
        Else
            ZIPCodeTwoTextboxNumberOnly.Text = String.Empty
        End If
    End Sub

    Private Sub ZIPCodeTwoTextboxNumberOnly_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZIPCodeTwoTextboxNumberOnly.TextChanged
        mIsEdit = True
    End Sub

    '== 住所 ==================================================================================
    Private Sub AddressOneTextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddressOneTextbox.TextChanged
        ' The address is not validated; checkInputData only trims it, which can itself raise this
        ' handler again.
        mIsEdit = True
    End Sub

    '== 電話番号 ==============================================================================
    Private Sub TelephoneNumberTextboxNumberOnly_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TelephoneNumberTextboxNumberOnly.KeyPress
        ' Accepts digits, the hyphen and backspace, so "03-1234" can be typed but spaces and
        ' letters cannot.
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not (e.KeyChar = "-"c) And Not (e.KeyChar = vbBack)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TelephoneNumberTextboxNumberOnly_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TelephoneNumberTextboxNumberOnly.TextChanged
        mIsEdit = True
    End Sub

    '== 投票区長 ==============================================================================
    Private Sub VoteManagerTextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VoteManagerTextbox.TextChanged
        mIsEdit = True
    End Sub

    '== チェックイベント ======================================================================
    Private Sub Form_FormClosing(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only while mIsEdit is set. A False answer cancels the close and keeps
        ' the form open; with no pending edits the form closes without asking.
        If (mIsEdit) Then
            '編集中の場合
            If (Not ShowQuestionBox(Me, "編集中の情報を保存せずに画面を閉じますか？", False)) Then
                e.Cancel = True '終了指示キャンセル
                Exit Sub '終了
            End If
        End If
    End Sub

    '== クリア ボタン =========================================================================
    Private Sub BtnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClear.Click
        ' Uses the same edit-flag rule as closing: a False answer leaves every control as it is.
        If (mIsEdit) Then
            '編集中の場合
            If (Not ShowQuestionBox(Me, "編集中の情報を保存せずに画面をクリアしますか？", False)) Then
                Exit Sub
            End If
        End If

        ' Reached either after the user agrees to discard edits or when nothing was edited.
        Call clearControls()
    End Sub

    '== 自動発番 =========================================================================
    Private Sub AutoNumberButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoNumberButton.Click
        ' Fills HomeCodeTextbox with the next free three-digit facility number for the selected
        ' district. Mode 3 of checkInputData requires a district and confirms it still exists in
        ' the master table before the query runs.
        Dim wCode, wStr, wSQL As String
        Dim wTable As DataTable
        Dim wIntCount As Integer

        '入力チェック
        If (checkInputData(3) = False) Then Exit Sub

        '入力値取得
        wCode = CType(DistrictCombobox.SelectedItem, CodeItemString).Code

        '施設マスタより該当する地区の最大番号を取得
        If (AppGlobal.DB Is Nothing) Then Exit Sub
        ' Without a created database the button does nothing and gives no message.
        If (Not AppGlobal.DB.IsCreated) Then Exit Sub
        ' c_skey holds the district code followed by the facility number, so MAX over one
        ' district's rows gives its highest existing key.
        wSQL = "SELECT MAX([c_skey]) AS [SKEY_MAX] FROM [施設マスタ]"
        wSQL += " WHERE [c_key]=" + GetSqlStringValue(wCode)
        wSQL += " ;"
        wTable = Nothing
        Try
            wTable = AppGlobal.DB.GetDataTable(wSQL)
            If (wTable.Rows.Count < 1) Then
                ' An empty result starts the count at 0, so the first number issued is 001.
                wIntCount = 0 'データなしは0で設定
            Else
                wStr = GetString(wTable.Rows(0).Item("SKEY_MAX"))
                If (IsNumeric(wStr)) Then
                    ' Characters 2 to 4 of the key are the facility number. For example, a maximum
                    ' key "01042" gives "042", which is 42; the count then becomes 43 and the box
                    ' shows "043".
                    wIntCount = CType(GetString(wTable.Rows(0).Item("SKEY_MAX")).Substring(2, 3), Integer)
                Else
                    ' A maximum that is not numeric also starts the count at 0, giving 001.
                    wIntCount = 0 'データなしは0で設定
                End If
            End If
            ' Three digits cap the count at 999, so no further number can be issued. The box is
            ' cleared and focused so the user can type a number by hand.
            If (wIntCount = 999) Then
                ShowInformationBox(Me, "該当の地区は施設番号が999まで登録されています。↓自動発番はできません。")
                HomeCodeTextbox.Text = Nothing
                HomeCodeTextbox.Select()
                wTable.Dispose()
                wTable = Nothing
                Exit Sub
            Else
                wIntCount += 1
                HomeCodeTextbox.Text = String.Format("{0,3:000}", wIntCount)
            End If
        Catch ex As Exception
            ' On a query error the box is cleared only if a table had already been returned; the
            ' error box receives the SQL for display.
            Call ShowErrorBox(AppGlobal.User, "施設マスタの情報取得中にエラーが発生しました。", ex, wSQL)
            If (wTable IsNot Nothing) Then
                wTable.Dispose()
                wTable = Nothing
                HomeCodeTextbox.Text = Nothing
            End If
            Exit Sub
        End Try

        wTable.Dispose()
        wTable = Nothing
    End Sub

    '== 削除 ボタン =========================================================================
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        ' Deletion first validates the inputs in mode 2, then asks for confirmation and re-reads
        ' the data in checkCanDelete. Only when both pass does deleteHomeMaster run.
        Dim wResult As Boolean
        Dim wIntSelectedIndex As Integer

        '施設マスタより指定施設を削除する

        '値入力チェック
        wResult = checkInputData(2)
        If (wResult) Then
            '削除可能かの確認
            wResult = checkCanDelete()
        End If
        If (Not wResult) Then
            Exit Sub
        End If

        '== 削除処理実行 ===========================
        Me.Enabled = False
        ' The form is disabled and shows a wait cursor during the delete, so no other button can
        ' fire until it returns.
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        ' Failures are reported inside deleteHomeMaster itself, so only success gets a message
        ' here.
        wResult = deleteHomeMaster()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True
        '== 削除処理実行 ===========================

        If (wResult) Then
            '施設情報の削除成功
            Call ShowInformationBox(Me, "施設情報を削除しました。")
        End If
        ' Controls are cleared and mIsEdit is reset whether or not the delete succeeded. The reset
        ' comes after clearControls because clearing text raises the TextChanged handlers that set
        ' the flag.
        Call clearControls()
        '編集中フラグOFF
        mIsEdit = False
        ' The district list index is saved before Form_Shown runs again, then restored, so the
        ' user returns to the same district after the reload.
        wIntSelectedIndex = DistrictList.SelectedIndex
        Call Form_Shown(sender, e)
        DistrictList.SelectedIndex = wIntSelectedIndex
        FacilitiesList.Select()
    End Sub

    '== チェックメソッド ======================================================================
    '== データ入力チェック ================================================================
    ' cKbn = 1 登録
    ' cKbn = 2 削除
    ' cKbn = 3 自動発番
    ' cKbn = 4 備考欄
    Private Function checkInputData(ByVal cKbn As Integer) As Boolean
        ' The cKbn mode chooses which checks apply. Mode 1 checks all required fields and formats
        ' and both master tables. Mode 2 needs a district and facility number, then reloads the
        ' stored record and refuses facilities referenced in voting data. Mode 3 needs only a
        ' district that still exists. Mode 4 checks only the postal code formats. The first
        ' failing check shows a message, focuses its control and returns False. Every mode writes
        ' trimmed text back into the boxes, which can raise TextChanged and set mIsEdit.
        Dim wStr, wStr2 As String
        Dim wTable As DataTable
        Dim wResult, wMasterResult As Boolean

        If (cKbn <> 4) Then
            '地区
            wStr = DistrictCombobox.Text.Trim
            If (wStr.Length < 1) Then
                Call ShowInformationBox(Me, "地区を選択してください。")
                DistrictCombobox.Select()
                Return False
            End If
        End If

        If (cKbn = 1) Then
            '施設区分
            wStr = HomeDivideCombobox.Text.Trim
            If (wStr.Length < 1) Then
                Call ShowInformationBox(Me, "施設区分を選択してください。")
                HomeDivideCombobox.Select()
                Return False
            End If
        End If

        ' Trimming is saved to the box before the check, so the stored value and the value used in
        ' later queries match.
        HomeCodeTextbox.Text = HomeCodeTextbox.Text.Trim
        If (cKbn = 1 Or cKbn = 2) Then
            '施設番号
            wStr = HomeCodeTextbox.Text
            If (wStr.Length < 1) Then
                Call ShowInformationBox(Me, "施設番号を入力してください。")
                HomeCodeTextbox.Select()
                Return False
            ElseIf (wStr.Length <> 3 Or Regex.IsMatch(wStr, "[^0-9]+")) Then
                Call ShowInformationBox(Me, "施設番号を正しく入力してください。")
                HomeCodeTextbox.Select()
                Return False
            End If
        End If

        HomeNameTextbox.Text = HomeNameTextbox.Text.Trim
        '施設名称
        wStr = HomeNameTextbox.Text
        If (cKbn = 1 And wStr.Length < 1) Then
            Call ShowInformationBox(Me, "施設名を入力してください。")
            HomeNameTextbox.Select()
            Return False
        End If

        ZIPCodeOneTextboxNumberOnly.Text = ZIPCodeOneTextboxNumberOnly.Text.Trim
        '郵便番号上３桁
        wStr = ZIPCodeOneTextboxNumberOnly.Text
        ' An empty upper postal code passes here; any entered value must be exactly three digits
        ' in modes 1 and 4.
        If ((cKbn = 1 Or cKbn = 4) And wStr.Length > 0 And (wStr.Length <> 3 Or Regex.IsMatch(wStr, "[^0-9]+"))) Then
            Call ShowInformationBox(Me, "郵便番号上３桁を正しく入力してください。")
            ZIPCodeOneTextboxNumberOnly.Select()
            Return False
        End If

        ZIPCodeTwoTextboxNumberOnly.Text = ZIPCodeTwoTextboxNumberOnly.Text.Trim
        '郵便番号下４桁
        wStr = ZIPCodeTwoTextboxNumberOnly.Text
        ' Same rule for the lower half, with four digits, for example "0045".
        If ((cKbn = 1 Or cKbn = 4) And wStr.Length > 0 And (wStr.Length <> 4 Or Regex.IsMatch(wStr, "[^0-9]+"))) Then
            Call ShowInformationBox(Me, "郵便番号下４桁を正しく入力してください。")
            ZIPCodeTwoTextboxNumberOnly.Select()
            Return False
        End If

        '郵便番号上３桁１方入力チェック 2011/02/18
        If (cKbn = 1) Then
            wStr = ZIPCodeOneTextboxNumberOnly.Text
            wStr2 = ZIPCodeTwoTextboxNumberOnly.Text
            ' In registration the two halves must be both filled or both empty; entering "123"
            ' with an empty lower half is refused.
            If ((wStr.Length < 1 And wStr2.Length > 0) Or (wStr.Length > 0 And wStr2.Length < 1)) Then
                Call ShowInformationBox(Me, "郵便番号の一方のみの入力はできません。")
                ZIPCodeOneTextboxNumberOnly.Select()
                Return False
            End If
        End If

        AddressOneTextbox.Text = AddressOneTextbox.Text.Trim
        '電話番号
        TelephoneNumberTextboxNumberOnly.Text = TelephoneNumberTextboxNumberOnly.Text.Trim
        wStr = TelephoneNumberTextboxNumberOnly.Text
        ' Only values of two or more characters are tested. Any character other than a digit or
        ' hyphen fails, so "03-1234" passes and "03 1234" does not.
        If ((cKbn = 1) And wStr.Length > 1 And Regex.IsMatch(wStr, "[^0-9-]+")) Then
            Call ShowInformationBox(Me, "電話番号を正しく入力してください。")
            TelephoneNumberTextboxNumberOnly.Select()
            Return False
        End If

        '投票区長
        VoteManagerTextbox.Text = VoteManagerTextbox.Text.Trim

        wTable = Nothing
        '施設マスタ情報取得チェック
        If (cKbn = 2) Then
            '選択地区施設の情報を取得
            wTable = getHomeMasterData()
            ' Both a missing row and a failed query (Nothing) count as not found. When a row is
            ' found, showHomeMasterData overwrites the form fields with the stored values.
            If (wTable Is Nothing OrElse wTable.Rows.Count < 1) Then
                'データ無し
                Call ShowInformationBox(Me, "該当する施設は、未登録または既に削除されています。")
                HomeCodeTextbox.Select()
                Return False
            Else
                '地区施設選択内容設定
                Call showHomeMasterData(wTable)
            End If
        End If

        '投票情報の存在チェック
        If (cKbn = 2) Then
            '選択地区施設の投票情報の存在を取得
            wTable = checkVoteInformationData()
            ' A failed query (Nothing) passes this check; only rows found in the voting data block
            ' the delete.
            If (wTable IsNot Nothing AndAlso wTable.Rows.Count > 0) Then
                Call ShowInformationBox(Me, "該当する施設は、投票情報に不在施設として登録されています。")
                HomeCodeTextbox.Select()
                Return False
            End If
        End If

        '地区マスターの存在チェック
        If (cKbn = 1 Or cKbn = 3) Then
            wTable = checkHomeClassMasterData()
            ' If the query fails and returns Nothing, the check passes. Only an empty result
            ' reports that the district data changed, and then getHomeClassMasterData is called
            ' before focus moves to the district box.
            If (wTable IsNot Nothing AndAlso wTable.Rows.Count < 1) Then
                Call ShowInformationBox(Me, "既に地区情報が変更されています。")
                wMasterResult = getHomeClassMasterData()
                DistrictCombobox.Select()
                Return False
            End If
        End If

        '施設分類マスターの存在チェック
        If (cKbn = 1) Then
            ' Applies the same Nothing-passes rule to the facility category selection, then calls
            ' getHomeDivideMasterData when the category is no longer found.
            wTable = checkHomeDivideMasterData()
            If (wTable IsNot Nothing AndAlso wTable.Rows.Count < 1) Then
                Call ShowInformationBox(Me, "既に施設区分情報が変更されています。")
                wResult = getHomeDivideMasterData()
                HomeDivideCombobox.Select()
                Return False
            End If
        End If

        Return True
    End Function

    '== 施設マスタ情報取得 ================================================================
    Private Function getHomeMasterData() As DataTable
        ' Looks up the facility whose key is the district code plus the typed number, for example
        ' "01" and "042" give "01042". Returns Nothing when the database is missing, not created,
        ' or the query fails after showing an error.
        Dim wCode, wSQL As String
        Dim wTable As DataTable

        wCode = CType(DistrictCombobox.SelectedItem, CodeItemString).Code

        If (AppGlobal.DB Is Nothing) Then Return Nothing
        If (Not AppGlobal.DB.IsCreated) Then Return Nothing
        wSQL = "SELECT [c_key], [c_skey], [c_data] , [c_swk],"
        wSQL += " [c_ad], [c_seki], [c_scd], [c_ad1] "
        wSQL += " FROM [施設マスタ]"
        ' The selected columns are the ones showHomeMasterData reads: key, name, honorific,
        ' address, combined telephone and manager text, category and postal code.
        wSQL += " WHERE [c_skey]=" + GetSqlStringValue(wCode + HomeCodeTextbox.Text) + " ;"
        wTable = Nothing
        Try
            wTable = AppGlobal.DB.GetDataTable(wSQL)
        Catch ex As Exception
            Call ShowErrorBox(AppGlobal.User, "施設マスタの情報取得中にエラーが発生しました。", ex, wSQL)
            If (wTable IsNot Nothing) Then
                wTable.Dispose()
                wTable = Nothing
            End If
        End Try

        Return wTable
    End Function

    '== データ出し分け ===========================================================
    Private Function showHomeMasterData(ByVal wTable As DataTable) As Boolean
        ' Fills the form from the first row of a facility table; callers pass a table already
        ' checked to have at least one row.
        Dim wStr, wWorkStr As String
        Dim wStr1(), wStr2() As String
        Dim wIntIndex As Integer

        wWorkStr = Me.GetString(wTable.Rows(0).Item("c_key"))
        ' Combo items are matched by code; if none matches, the current selection is left as it
        ' was.
        For wIntIndex = 0 To DistrictCombobox.Items.Count - 1
            If (wWorkStr.Equals(CType(DistrictCombobox.Items(wIntIndex), CodeItemString).Code)) Then
                '地区設定
                DistrictCombobox.SelectedIndex = wIntIndex
                Exit For
            End If
        Next

        wWorkStr = Me.GetString(wTable.Rows(0).Item("c_scd"))
        For wIntIndex = 0 To HomeDivideCombobox.Items.Count - 1
            If (wWorkStr.Equals(CType(HomeDivideCombobox.Items(wIntIndex), CodeItemString).Code)) Then
                '施設区分設定
                HomeDivideCombobox.SelectedIndex = wIntIndex
                Exit For
            End If
        Next

        wWorkStr = Me.GetString(wTable.Rows(0).Item("c_skey"))
        ' Drops the two-character district prefix, so the stored key "01042" shows as "042".
        HomeCodeTextbox.Text = wWorkStr.Substring(2, 3)

        '施設名称設定
        HomeNameTextbox.Text = Me.GetString(wTable.Rows(0).Item("c_data"))

        '住所情報からの郵便番号切り出し
        wWorkStr = Me.GetString(wTable.Rows(0).Item("c_ad1")) 'nullの場合あり
        ' The first seven characters of c_ad1 are split three and four; "1234567" gives "123" and
        ' "4567". Any value of six characters or fewer leaves both boxes empty.
        If (wWorkStr.Length > 6) Then
            '住所情報に郵便番号が設定されている
            ZIPCodeOneTextboxNumberOnly.Text = wWorkStr.Substring(0, 3)
            ZIPCodeTwoTextboxNumberOnly.Text = wWorkStr.Substring(3, 4)
        Else
            '住所情報に郵便番号が設定されていない
            ZIPCodeOneTextboxNumberOnly.Text = String.Empty
            ZIPCodeTwoTextboxNumberOnly.Text = String.Empty
        End If
        '住所設定
        AddressOneTextbox.Text = Me.GetString(wTable.Rows(0).Item("c_ad"))
        '電話番号と投票区長の連結分割処理
        wStr = Me.GetString(wTable.Rows(0).Item("c_seki"))
        ' c_seki can hold the telephone number and the manager name in one field. Splitting at
        ' most into two parts on a full-width space keeps any later spaces inside the name part.
        wStr1 = Split(wStr, "　", 2, CompareMethod.Text) '全角スペース区切りはwStr1配置配列へ代入済
        ' Split returns a single element when no separator occurs; extending to two slots makes
        ' index 1 always exist. The added slot is Nothing, which the next lines turn into an empty
        ' string.
        ReDim Preserve wStr1(1) '配置配列拡張
        wStr1(0) = If(wStr1(0) Is Nothing, String.Empty, Trim(wStr1(0))) 'nullの場合は""継続
        wStr1(1) = If(wStr1(1) Is Nothing, String.Empty, Trim(wStr1(1))) 'nullの場合は""継続
        wStr2 = Split(wStr, " ", 2, CompareMethod.Text) '半角スペース区切りはwStr2配置配列へ代入済
        ReDim Preserve wStr2(1) '配置配列拡張
        wStr2(0) = If(wStr2(0) Is Nothing, String.Empty, Trim(wStr2(0))) 'nullの場合は""継続
        wStr2(1) = If(wStr2(1) Is Nothing, String.Empty, Trim(wStr2(1))) 'nullの場合は""継続

        'スペース区切り済の情報より、「電話番号」と「投票管理者」に設定
        '電話番号設定
        Select Case True
            ' The pattern is anchored only at the start, so a part counts as a telephone number
            ' when its first character is a digit or hyphen. The full-width split wins when both
            ' splits qualify.
            Case (wStr1(0).Length > 0 And Regex.IsMatch(wStr1(0), "^[0-9-]+"))
                TelephoneNumberTextboxNumberOnly.Text = wStr1(0)
            Case (wStr2(0).Length > 0 And Regex.IsMatch(wStr2(0), "^[0-9-]+"))
                TelephoneNumberTextboxNumberOnly.Text = wStr2(0)
            Case Else
                TelephoneNumberTextboxNumberOnly.Text = String.Empty
        End Select
        '投票管理者　＝　区長
        Select Case True
            Case (wStr1(1).Length > 0)
                VoteManagerTextbox.Text = wStr1(1)
            Case (wStr2(1).Length > 0)
                VoteManagerTextbox.Text = wStr2(1)
            ' With no telephone number and no second part, the whole first part is taken as the
            ' manager. For example, "区長" alone fails the telephone pattern and ends up in the
            ' manager box.
            Case (TelephoneNumberTextboxNumberOnly.Text = String.Empty And wStr1(0).Length > 0)
                VoteManagerTextbox.Text = wStr1(0)
            Case (TelephoneNumberTextboxNumberOnly.Text = String.Empty And wStr2(0).Length > 0)
                VoteManagerTextbox.Text = wStr2(0)
            Case Else
                VoteManagerTextbox.Text = String.Empty
        End Select

        wWorkStr = Me.GetString(wTable.Rows(0).Item("c_swk"))
        For wIntIndex = 0 To HonorificCombobox.Items.Count - 1
            ' Compares the stored honorific with each item's display text and selects the first
            ' match.
            If (wWorkStr = HonorificCombobox.GetItemText(HonorificCombobox.Items(wIntIndex))) Then
                '検査対象項目が予め登録している敬称リストにあった場合
                HonorificCombobox.SelectedIndex = wIntIndex '敬称
                Exit For
            ElseIf (wIntIndex = HonorificCombobox.Items.Count - 1) Then
                '検査対象項目が予め登録している敬称リストに無かった場合
                HonorificCombobox.SelectedIndex = -1
                HonorificCombobox.Text = wWorkStr
            End If
        Next

        Return True
    End Function

    '== 投票情報の存在取得 ================================================================
    Private Function checkVoteInformationData() As DataTable
        ' Returns the voting rows that reference the current facility key as their absent facility
        ' number. Returns Nothing when the database is missing or the query fails.
        Dim wCode, wSQL As String
        Dim wTable As DataTable

        wCode = CType(DistrictCombobox.SelectedItem, CodeItemString).Code

        If (AppGlobal.DB Is Nothing) Then Return Nothing
        If (Not AppGlobal.DB.IsCreated) Then Return Nothing
        wSQL = "SELECT [不在施設番号] FROM [投票情報]"
        ' The key is built the same way as in getHomeMasterData, district code plus three-digit
        ' number.
        wSQL += " WHERE [不在施設番号]=" + GetSqlStringValue(wCode + HomeCodeTextbox.Text) + " ;"
        wTable = Nothing
        Try
            wTable = AppGlobal.DB.GetDataTable(wSQL)
        Catch ex As Exception
            Call ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", ex, wSQL)
            If (wTable IsNot Nothing) Then
                wTable.Dispose()
                wTable = Nothing
            End If
        End Try

        Return wTable
    End Function

    '== 施設分類マスタの存在取得 ==========================================================
    Private Function checkHomeClassMasterData() As DataTable
        ' Looks up the selected district code in 施設分類マスタ. An empty table means the district no
        ' longer exists; Nothing means the lookup could not run.
        Dim wCode, wSQL As String
        Dim wTable As DataTable

        wCode = CType(DistrictCombobox.SelectedItem, CodeItemString).Code

        If (AppGlobal.DB Is Nothing) Then Return Nothing
        If (Not AppGlobal.DB.IsCreated) Then Return Nothing
        wSQL = "SELECT [c_key] FROM [施設分類マスタ]"
        wSQL += " WHERE [c_key]=" + GetSqlStringValue(wCode) + " ;"
        wTable = Nothing
        Try
            wTable = AppGlobal.DB.GetDataTable(wSQL)
        Catch ex As Exception
            Call ShowErrorBox(AppGlobal.User, "施設分類マスタ情報の取得中にエラーが発生しました。", ex, wSQL)
            If (wTable IsNot Nothing) Then
                wTable.Dispose()
                wTable = Nothing
            End If
        End Try

        Return wTable
    End Function

    '== 施設区分マスタの存在取得 ==========================================================
    Private Function checkHomeDivideMasterData() As DataTable
        Dim wCode, wSQL As String
        Dim wTable As DataTable

        ' Unlike the other lookups, this one keys on the facility category selection rather than
        ' the district.
        wCode = CType(HomeDivideCombobox.SelectedItem, CodeItemString).Code

        If (AppGlobal.DB Is Nothing) Then Return Nothing
        If (Not AppGlobal.DB.IsCreated) Then Return Nothing
        wSQL = "SELECT [c_key] FROM [施設区分マスタ]"
        wSQL += " WHERE [c_key]=" + GetSqlStringValue(wCode) + " ;"
        wTable = Nothing
        Try
            wTable = AppGlobal.DB.GetDataTable(wSQL)
        Catch ex As Exception
            Call ShowErrorBox(AppGlobal.User, "施設区分マスタ情報の取得中にエラーが発生しました。", ex, wSQL)
            If (wTable IsNot Nothing) Then
                wTable.Dispose()
                wTable = Nothing
            End If
        End Try

        Return wTable
    End Function

    '== 削除可能チェック ==================================================================
    Private Function checkCanDelete() As Boolean
        Dim wResult As Boolean
        Dim wTable As DataTable

        'ユーザーに確認
        wResult = ShowQuestionBox(Me, "該当する施設を削除します。↓削除して宜しいですか？", False)
        ' Confirmation comes first. The facility and voting checks then run again after the
        ' answer, so the data is re-read just before deleting.
        If (Not wResult) Then
            Return False
        End If

        wTable = Nothing
        '施設マスタ情報取得チェック
        '選択地区施設の情報を取得
        wTable = getHomeMasterData()
        ' Uses the same not-found rule as mode 2 of checkInputData: Nothing or zero rows blocks
        ' the delete.
        If (wTable Is Nothing OrElse wTable.Rows.Count < 1) Then
            'データ無し
            Call ShowInformationBox(Me, "該当する施設は、未登録または既に削除されています。")
            HomeCodeTextbox.Select()
            Return False
        End If

        '投票情報の存在チェック
        '選択地区施設の投票情報の存在を取得
        wTable = checkVoteInformationData()
        If (wTable IsNot Nothing AndAlso wTable.Rows.Count > 0) Then
            Call ShowInformationBox(Me, "該当する施設は、投票情報に不在施設として登録されています。")
            HomeCodeTextbox.Select()
            Return False
        End If

        Return True
    End Function

    '== 施設マスタ削除 ====================================================================
    Private Function deleteHomeMaster() As Boolean
        ' Returns True only when every command deleted exactly one row and all transactions
        ' committed. The connection is closed, and the commands and transactions are disposed,
        ' whatever the outcome.
        Dim wResult As Boolean = True

        Dim wCode As String
        Dim wSQL As String
        Dim i, j, wCount As Integer
        Dim wStr As String
        Dim wExcept As MessageDialogErrorException
        Dim wEx As Exception
        Dim wClidx As Integer
        Dim wTRexc As Integer
        Dim wTrx() As DbTransaction = Nothing
        Dim wCmd() As DbCommand = Nothing

        wCode = CType(DistrictCombobox.SelectedItem, CodeItemString).Code

        '施設マスタ削除
        '該当施設の削除
        wSQL = "DELETE FROM [施設マスタ] "
        wSQL += " WHERE [c_skey]=" + GetSqlStringValue(wCode + HomeCodeTextbox.Text)
        wSQL += " ;"

        Try
            '施設マスタ削除実行
            AppGlobal.DB.OpenConnection()
            ' GetDataTransaction returns an array under serializable isolation. Each transaction
            ' is paired by index with the command at the same position in the array from
            ' GetDataCommand.
            wTrx = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)
            wCmd = AppGlobal.DB.GetDataCommand()
            For i = 0 To wTrx.Length - 1
                wCmd(i).Transaction = wTrx(i)
            Next

            For j = 0 To wTrx.Length - 1
                ' Every command runs the same DELETE. A count of exactly one is success: 0 means
                ' the row is already gone, and more than one is reported as a failure to delete.
                ' The first failure stops the loop.
                wCmd(j).CommandText = wSQL
                wCount = wCmd(j).ExecuteNonQuery()
                wResult = (wCount = 1)
                If (Not wResult) Then
                    If (wCount < 1) Then
                        wStr = "施設情報が既に削除されている可能性があります。↓" & My.Resources.Title & "を一旦終了して状態を確認してください。"
                    Else
                        wStr = "施設情報を削除できませんでした。"
                    End If
                    Call ShowErrorBox(AppGlobal.User, wStr, Nothing, wCmd(j))
                    Exit For
                End If
            Next

        Catch wExcept
            ' The MessageDialogErrorException clause precedes the general Exception clause so that
            ' it gets its own message; both set the result to False so the transactions roll back.
            Call ShowErrorBox(AppGlobal.User, "施設情報の削除中にエラーが発生しました。", wExcept, wSQL)
            wResult = False
        Catch wEx
            Call ShowErrorBox(AppGlobal.User, "削除中にエラーが発生しました。", wEx, wSQL)
            wResult = False
        End Try

        'トランザクションの終了処理
        Try
            ' All transactions share one outcome: with two transactions, where the first deletes
            ' one row and the second none, both are rolled back. An error during commit or
            ' rollback also turns the result False.
            If (wTrx IsNot Nothing) Then
                For wTRexc = 0 To wTrx.Length - 1
                    If (wResult) Then
                        wTrx(wTRexc).Commit()
                    Else
                        wTrx(wTRexc).Rollback()
                    End If
                Next
            End If
        Catch wEx
            Call ShowErrorBox(AppGlobal.User, "削除処理中にエラーが発生しました。", wEx)
            wResult = False
        End Try

        ' The connection is closed only if it is still open, which also covers a failure inside
        ' OpenConnection.
        If (AppGlobal.DB.IsOpened) Then
            AppGlobal.DB.CloseConnection()
        End If

        'コマンドの破棄
        If (wCmd IsNot Nothing) Then
            ' Commands are disposed before transactions, and every array slot is set to Nothing
            ' after disposal.
            For wClidx = 0 To wCmd.Length - 1
                wCmd(wClidx).Dispose()
                wCmd(wClidx) = Nothing
            Next
            wCmd = Nothing
        End If
        If (wTrx IsNot Nothing) Then
            For wTRexc = 0 To wTrx.Length - 1
                wTrx(wTRexc).Dispose()
                wTrx(wTRexc) = Nothing
            Next
            wTrx = Nothing
        End If

        Return wResult
    End Function

End Class
