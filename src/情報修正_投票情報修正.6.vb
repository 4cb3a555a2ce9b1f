' Runs the voting-information correction form. On Shown it builds the grid and, when a person key
' is fixed, loads that person, runs the election search, and then enables or disables the list,
' update, re-search and copy controls according to the result. The search button's caption selects
' the search mode: the Control key toggles it, and bBtnReSearchEnableFlg gates the re-search path.
' Edits in column 2 of DgvElectionList follow per-row rules for the calendar, date normalisation
' and key filtering, with mbinput switching the filter. A successful update sets mUpdated, which
' FormClosed copies into DialogResult.
Imports System.Windows.Forms

Partial Public Class 情報修正_投票情報修正
    Inherits ValroVio.情報修正_Basis

#Region "メンバー宣言"

    'キー情報


    'クエリパラメーター用変数
    'キー情報 "投票人番号"
    'キー情報 "リストコード"
    '' ''キー情報 "執行日"

    '更新完了判定

    '2014/02/19 ADD START データグリッドビュー上で再検索操作が可能かどうかを表すフラグ
    '2014/02/19 ADD END

    '2016/10/30 生年月日判定フラグ
    'キー情報がある場合、生年月日に値が入っている場合に"True"にする
    '2016/10/30合法判定用

#End Region

#Region "コントロール宣言"

#End Region

#Region "フォームのイベント処理"

    '----------------------------------------------------------------------
    '機能：フォームが表示されたときの処理
    '引数：なし
    '
    '戻値：なし
    '----------------------------------------------------------------------
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' The grid's Boolean result gates the person lookup. bSearched stays False unless the
        ' grid, the fixed-person flag, the display and the search all succeed.
        Dim bResult As Boolean = createDataGridViewContorol()
        Dim bSearched As Boolean = False

        DgvElectionList.ClearSelection()
        PnlCopy.Enabled = False

        ' A person is loaded automatically only when mIsPersonFix is True; otherwise the form
        ' waits for the user to search.
        If bResult And mIsPersonFix Then
            Dim drPerson As DataRow = getPersonData(mKeyPersonNumber, mKeyListKindCode, mKeyExecuteDay)
            bResult = showSearchData(drPerson)
            If bResult Then
                ' False selects the plain search, the same mode BtnSearch_Click runs when the
                ' caption reads 検索.
                If searchElection(False) Then
                    bSearched = True
                End If
            End If
        End If

        ' Both branches keep bBtnReSearchEnableFlg in step with BtnReBtnSearch.Enabled, because
        ' BtnSearch_Click checks the flag rather than the button when its caption is 再検索. On
        ' failure BtnUpdate is left as it already was.
        If bSearched Then
            BtnSearch.Enabled = True
            PnlElectionList.Enabled = True
            BtnUpdate.Enabled = True
            BtnReBtnSearch.Enabled = True
            bBtnReSearchEnableFlg = True
            PnlCopy.Enabled = True
        Else
            PnlElectionList.Enabled = False
            BtnSearch.Enabled = True
            BtnReBtnSearch.Enabled = False
            bBtnReSearchEnableFlg = False
        End If

        ' The cursor and the form's Enabled state are restored whatever the search outcome, so the
        ' form is usable either way.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True

    End Sub

    '----------------------------------------------------------------------
    '機能：フォームを閉じるときの処理
    '      このフォームは"DialogResult.Yes"、"DialogResult.No"、"DialogResult.Cancel"を返す
    '      "DialogResult.Yes"=正常に選挙人情報が更新された
    '      "DialogResult.No"=選挙人情報は更新されていない
    '      "DialogResult.Cancel"=戻る場合
    '引数：なし
    '
    '戻値：なし
    '----------------------------------------------------------------------
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '戻り値をひいてくる
        Me.DialogResult = mUpdated


    End Sub

    '----------------------------------------------------------------------
    '機能：フォームを閉じる前の処理
    '引数：なし
    '
    '戻値：なし
    '----------------------------------------------------------------------
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Drops the VoteInfo reference and releases the barcode master data before FormClosed
        ' runs. FormClosed only reads mUpdated, so it does not depend on VoteInfo.
        VoteInfo = Nothing
        DisposeMasterDataBarcode()

    End Sub

#End Region

#Region "コントロールのイベント処理"

    '----------------------------------------------------------------------
    '機能：検索ボタン押下時の処理
    '----------------------------------------------------------------------
    Private Sub BtnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSearch.Click

        ' The caption acts as the mode switch: KeyDown sets it to 再検索 while Control is held, and
        ' KeyUp sets it back to 検索, so a Ctrl+click takes the re-search path. Any other caption
        ' matches neither test and does nothing.
        If CType(sender, ControlBasisButton).Text = "再検索" Then
            ' Form_Shown sets this flag True after its search succeeds and False otherwise.
            If Not bBtnReSearchEnableFlg Then
                ShowInformationBox(Me, "再検索をすることはできません。")
            Else
                ' When the search fails, the list, update and copy controls are disabled and the
                ' grid selection is cleared, so no row from the earlier result can be updated.
                If Not searchElection(True) Then
                    PnlElectionList.Enabled = False
                    BtnUpdate.Enabled = False
                    DgvElectionList.ClearSelection()
                    PnlCopy.Enabled = False
                End If
            End If
            ' The caption is reset after either outcome, so the next click without Control held
            ' runs the normal search.
            BtnSearch.Text = "検索"
        ElseIf CType(sender, ControlBasisButton).Text = "検索" Then
            ' On success nothing here changes the enabled states. On failure it uses the same
            ' handling as the re-search branch.
            If Not searchElection(False) Then
                PnlElectionList.Enabled = False
                BtnUpdate.Enabled = False
                DgvElectionList.ClearSelection()
                PnlCopy.Enabled = False
            End If
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：再検索ボタン押下時の処理
    '----------------------------------------------------------------------
    Private Sub BtnReBtnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnReBtnSearch.Click

        ' This button does not check bBtnReSearchEnableFlg and relies only on its own Enabled
        ' state. Form_Shown sets that state together with the flag.
        If Not searchElection(True) Then
            PnlElectionList.Enabled = False
            BtnUpdate.Enabled = False
            DgvElectionList.ClearSelection()
            PnlCopy.Enabled = False
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：条件クリアボタン押下時の処理
    '----------------------------------------------------------------------
    Private Sub BtnConditionClearness_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnConditionClearness.Click

        ' Returns the form to its pre-search state. Inputs are emptied, and combo items are kept
        ' in the list panel because False is passed. The grid is rebuilt and copy is disabled
        ' before focus goes to the box chosen by p_iActiveFocus.
        PnlElectionList.Enabled = False
        BtnUpdate.Enabled = False
        clearControlSearch()
        clearControlInput(False)
        createDataGridViewContorol()
        DgvElectionList.ClearSelection()
        PnlCopy.Enabled = False
        setActiveFocus()

        ' Puts the personal panel's border and the kana-name label's background back to their
        ' default values.
        PnlPersonal.BorderWidth = PERSONAL_BORDER_WIDTH
        PnlPersonal.BorderColor = PERSONAL_BORDER_COLOR
        PnlPersonal.Refresh()
        LblNameKanji.BackColor = Color.Transparent

    End Sub

    '----------------------------------------------------------------------
    '機能：更新ボタン押下時の処理
    '----------------------------------------------------------------------
    Private Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click

        Dim i As Integer = 0
        Dim bResult As Boolean

        ' Every row's column 2 is reset to white before updateVoteInfo runs. This way, cells
        ' coloured red earlier do not keep their colour into the new update.
        For i = 0 To DgvElectionList.Rows.Count - 1
            DgvElectionList(2, i).Style.BackColor = Color.White
        Next

        ' mUpdated becomes Yes on success and nothing in this file sets it back. One successful
        ' update therefore makes the form return Yes even if a later update fails.
        bResult = updateVoteInfo(VoteInfo)
        If bResult Then
            mUpdated = System.Windows.Forms.DialogResult.Yes
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：戻るボタン押下時の処理
    '----------------------------------------------------------------------
    Private Sub BtnReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnReturn.Click

        ' Close raises FormClosing and then FormClosed, which sets DialogResult from mUpdated.
        Close()

    End Sub

    '----------------------------------------------------------------------
    '機能：日付セルのダブルクリック時にカレンダーを表示する
    '----------------------------------------------------------------------
    Private Sub DgvElectionList_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvElectionList.CellDoubleClick

        ' Column 2 is the editable value column, and only the listed rows open the calendar.
        ' CellEndEdit also normalises rows 3 and 9, but those rows do not open it.
        If e.ColumnIndex = 2 AndAlso (e.RowIndex = 5 Or e.RowIndex = 11 Or e.RowIndex = 14 Or e.RowIndex = 17 Or e.RowIndex = 23 Or e.RowIndex = 32 Or e.RowIndex = 34 Or e.RowIndex = 19) Then
            ' Commits the typed text first, so the calendar receives the cell's current value
            ' rather than the value from before editing began.
            DgvElectionList.CommitEdit(DataGridViewDataErrorContexts.Commit)

            Dim frmCalendar As AcceptCalendar
            Dim iRow As Integer

            ' The calendar receives the current cell itself and is shown modally. RefreshEdit
            ' afterwards reloads the editing control from the cell, so a date written by the
            ' calendar becomes visible.
            frmCalendar = New AcceptCalendar(DgvElectionList.CurrentCell, Me)
            frmCalendar.ShowDialog(Me)
            DgvElectionList.RefreshEdit()

            ' Choosing a date counts as a correction, so a red mark on the cell is cleared, just
            ' as CellBeginEdit clears it for typing.
            If DgvElectionList.CurrentCell.ColumnIndex = 2 Then
                iRow = DgvElectionList.CurrentCell.RowIndex
                If DgvElectionList(2, iRow).Style.BackColor = Color.Red Then
                    DgvElectionList(2, iRow).Style.BackColor = Color.White
                End If
            End If
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：セル編集開始時にエラー色を解除する
    '----------------------------------------------------------------------
    Private Sub DgvElectionList_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DgvElectionList.CellBeginEdit

        ' Starting to edit a red-marked cell in column 2 turns it white, so the error colour lasts
        ' only until the user touches the value.
        If DgvElectionList.CurrentCell.ColumnIndex = 2 Then
            Dim iRow As Integer = DgvElectionList.CurrentCell.RowIndex
            If DgvElectionList(2, iRow).Style.BackColor = Color.Red Then
                DgvElectionList(2, iRow).Style.BackColor = Color.White
            End If
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：編集コントロール表示時に入力制限を設定する
    '----------------------------------------------------------------------
    Private Sub DgvElectionList_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DgvElectionList.EditingControlShowing

        ' The grid reuses its editing control, so the previous handler is removed first.
        Dim txtShown As TextBox = TryCast(e.Control, TextBox)
        If txtShown IsNot Nothing Then
            RemoveHandler txtShown.KeyPress, AddressOf TextBox_KeyPress
        End If
        ' mbinput is reset before the row test, so the shared KeyPress handler never keeps the
        ' strict mode from a row edited earlier.
        mbinput = False

        ' Cells outside column 2 get no handler at all.
        If DgvElectionList.CurrentCell.ColumnIndex = 2 Then
            ' Rows 38 to 42 of column 2 get the digit and decimal rule. The rows listed in the
            ' next test get no handler.
            If DgvElectionList.CurrentCell.RowIndex = 38 Or DgvElectionList.CurrentCell.RowIndex = 39 Or DgvElectionList.CurrentCell.RowIndex = 40 Or DgvElectionList.CurrentCell.RowIndex = 41 Or DgvElectionList.CurrentCell.RowIndex = 42 Then
                ' CType raises InvalidCastException for a control that is not a TextBox, so rows
                ' 38 to 42 must use text box cells.
                If e.Control IsNot Nothing Then
                    Dim txtEdit As TextBox = CType(e.Control, TextBox)
                    AddHandler txtEdit.KeyPress, AddressOf TextBox_KeyPress
                    ' Strict mode: TextBox_KeyPress then accepts only digits, control keys, and a
                    ' single decimal point that is not the first character.
                    mbinput = True
                End If
            ElseIf Not (DgvElectionList.CurrentCell.RowIndex = 0 Or DgvElectionList.CurrentCell.RowIndex = 1 Or DgvElectionList.CurrentCell.RowIndex = 2 Or DgvElectionList.CurrentCell.RowIndex = 6 Or DgvElectionList.CurrentCell.RowIndex = 7 Or DgvElectionList.CurrentCell.RowIndex = 8 Or DgvElectionList.CurrentCell.RowIndex = 12 Or DgvElectionList.CurrentCell.RowIndex = 13 Or DgvElectionList.CurrentCell.RowIndex = 15 Or DgvElectionList.CurrentCell.RowIndex = 16 Or DgvElectionList.CurrentCell.RowIndex = 20 Or DgvElectionList.CurrentCell.RowIndex = 21 Or DgvElectionList.CurrentCell.RowIndex = 22 Or DgvElectionList.CurrentCell.RowIndex = 25 Or DgvElectionList.CurrentCell.RowIndex = 28 Or DgvElectionList.CurrentCell.RowIndex = 31 Or DgvElectionList.CurrentCell.RowIndex = 33 Or DgvElectionList.CurrentCell.RowIndex = 36 Or DgvElectionList.CurrentCell.RowIndex = 37) Then
                ' The remaining column 2 rows get the handler with mbinput False. In that state
                ' every key reaches the text box.
                If e.Control IsNot Nothing Then
                    Dim txtEdit As TextBox = CType(e.Control, TextBox)
                    AddHandler txtEdit.KeyPress, AddressOf TextBox_KeyPress
                    mbinput = False
                End If
            End If
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：数値入力セルのキー入力制限
    '----------------------------------------------------------------------
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Strict-mode trace: empty text plus '.' is rejected; "12" plus '.' is accepted; "12.5"
        ' plus '.' is rejected; 'a' is rejected; Backspace passes as a control character.
        If mbinput Then
            If CType(sender, TextBox).Text = String.Empty And e.KeyChar = "."c Then
                e.Handled = True
                Exit Sub
            End If
            If CType(sender, TextBox).Text.Contains(".") And e.KeyChar = "."c Then
                e.Handled = True
                Exit Sub
            End If
            If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c) Then
                e.Handled = True
            End If
        Else
            ' In this branch every path leaves Handled False, so each key reaches the text box
            ' unchanged.
            If CType(sender, TextBox).Text = String.Empty And e.KeyChar = "."c Then
                e.Handled = False
                Exit Sub
            End If
            If CType(sender, TextBox).Text.Contains(".") And e.KeyChar = "."c Then
                e.Handled = False
                Exit Sub
            End If
            If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c) Then
                e.Handled = False
            End If
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：キーを離したときの処理
    '----------------------------------------------------------------------
    Private Sub 情報修正_投票情報修正_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' Releasing Control puts the search button back into normal mode and enables it.
        If e.KeyCode = Keys.ControlKey Then
            BtnSearch.Text = "検索"
            BtnSearch.Enabled = True
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：キーを押したときの処理
    '----------------------------------------------------------------------
    Private Sub 情報修正_投票情報修正_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Holding Control switches BtnSearch into re-search mode, which BtnSearch_Click reads from
        ' the caption.
        If e.KeyCode = Keys.ControlKey Then
            BtnSearch.Text = "再検索"
        End If

        ' Only a plain Enter (key value 13) continues. Shift+Enter and every other key leave here.
        If e.KeyValue = 13 And e.Shift Then
            Exit Sub
        End If
        If e.KeyValue <> 13 Then
            Exit Sub
        End If

        Dim alTextbox As ArrayList
        Dim txtLast As ControlBasisTextbox
        Dim bSearch As Boolean
        Dim strCode As String = String.Empty

        ' txtLast starts as the kana box so it is set even when no code box is enabled. Each
        ' enabled code box then overwrites it, so it ends as the last enabled one in screen order.
        txtLast = TxtNameKana
        alTextbox = New ArrayList

        ' Enabled code boxes are collected in screen order and their texts joined, and strCode is
        ' only tested for being non-empty. Example: with only the book and page boxes enabled,
        ' holding "12" and "", strCode is "12", alTextbox holds 2 boxes, and txtLast is
        ' TxtPageNum.
        If TxtPollsCode.Enabled Then
            strCode = TxtPollsCode.Text
            txtLast = TxtPollsCode
            alTextbox.Add(TxtPollsCode)
        End If
        If TxtBookNum.Enabled Then
            strCode &= TxtBookNum.Text
            alTextbox.Add(TxtBookNum)
            txtLast = TxtBookNum
        End If
        If TxtPageNum.Enabled Then
            strCode &= TxtPageNum.Text
            alTextbox.Add(TxtPageNum)
            txtLast = TxtPageNum
        End If
        If TxtLineNum.Enabled Then
            strCode &= TxtLineNum.Text
            alTextbox.Add(TxtLineNum)
            txtLast = TxtLineNum
        End If
        If TxtSexCode.Enabled Then
            strCode &= TxtSexCode.Text
            alTextbox.Add(TxtSexCode)
            txtLast = TxtSexCode
        End If
        If TxtExeDayID.Enabled Then
            strCode &= TxtExeDayID.Text
            alTextbox.Add(TxtExeDayID)
            txtLast = TxtExeDayID
        End If

        bSearch = False
        ' Enter in the last enabled code box starts a search when the codes, the birthday or the
        ' kana has any text.
        If txtLast.Focused AndAlso (strCode.Length > 0 Or TxtBirthday.Text.Length > 0 Or TxtNameKana.Text.Length > 0) Then
            BtnSearch.PerformClick()
            bSearch = True
        End If

        Dim i As Integer
        ' Enter in the birthday box first normalises the date text and then searches under the
        ' same condition.
        If TxtBirthday.Focused AndAlso (TxtBirthday.Text.Length > 0 Or strCode.Length > 0 Or TxtNameKana.Text.Length > 0) Then
            TxtBirthday.Text = AppGlobal.Format.ActionDateControlLostFocus(TxtBirthday.Text)
            BtnSearch.PerformClick()
            bSearch = True
        End If

        ' After a search, the focus-moving logic below is skipped.
        If bSearch Then
            alTextbox.Clear()
            Exit Sub
        End If

        ' txtLast is never Nothing at this point, so the loop runs whenever alTextbox has items.
        If Not txtLast.Equals(Nothing) Then
            For i = 0 To alTextbox.Count - 1
                Dim txtItem As ControlBasisTextbox = Nothing
                txtItem = CType(alTextbox(i), ControlBasisTextbox)
                ' This is reached only when the search condition above failed. Enter in the last
                ' code box then moves focus to the kana box.
                If txtLast.Focused Then
                    TxtNameKana.Focus()
                    Exit Sub
                End If
                ' A TxtPollsCode value of at least DigitNumBarcode characters triggers a search.
                ' Otherwise focus moves to the next enabled box. i + 1 stays in range because the
                ' last box was handled above.
                If txtItem.Focused Then
                    If TxtPollsCode.Text.Trim().Length >= DigitNumBarcode Then
                        BtnSearch.PerformClick()
                    Else
                        txtItem = CType(alTextbox(i + 1), ControlBasisTextbox)
                        txtItem.Focus()
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' Enter in the kana box moves to the birthday box. Enter in the birthday box with every
        ' field empty moves to the search button.
        If TxtNameKana.Focused Then
            TxtBirthday.Focus()
        ElseIf TxtBirthday.Focused Then
            BtnSearch.Focus()
        End If

        alTextbox.Clear()

    End Sub

    '----------------------------------------------------------------------
    '機能：セル編集終了時に日付の書式を整える
    '----------------------------------------------------------------------
    Private Sub DgvElectionList_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvElectionList.CellEndEdit

        Dim dtDate As Date
        Dim strValue As String = String.Empty
        Dim strDate As String = String.Empty
        Dim strTime As String = String.Empty

        dtDate = Date.MinValue

        ' Date-only rows (5, 11, 14, 19) are reformatted. Comparing the string with Nothing is
        ' also True for an empty string, so empty cells are skipped. The value is written to
        ' e.RowIndex, while the test reads CurrentCell.
        If DgvElectionList.CurrentCell.ColumnIndex = 2 AndAlso (DgvElectionList.CurrentCell.RowIndex = 5 Or DgvElectionList.CurrentCell.RowIndex = 11 Or DgvElectionList.CurrentCell.RowIndex = 14 Or DgvElectionList.CurrentCell.RowIndex = 19) AndAlso CStr(DgvElectionList(2, DgvElectionList.CurrentCell.RowIndex).Value) <> Nothing Then
            strValue = DgvElectionList(2, DgvElectionList.CurrentCell.RowIndex).Value.ToString()
            ' StrConv Narrow converts full-width digits and symbols into half-width ones, so the
            ' formatter receives narrow characters.
            strValue = StrConv(strValue, VbStrConv.Narrow)
            If strValue.Length > 0 Then
                DgvElectionList(2, e.RowIndex).Value = AppGlobal.Format.ActionDateControlLostFocus(strValue)
            End If
        End If

        ' On date-time rows (3, 9, 17, 23, 32, 34), the date part is split off, formatted the same
        ' way as a date row, and joined back to the time. Text shaped like Y年M月D日HH:MM splits
        ' after 日 into Y年M月D日 and " HH:MM".
        If DgvElectionList.CurrentCell.ColumnIndex = 2 AndAlso (DgvElectionList.CurrentCell.RowIndex = 3 Or DgvElectionList.CurrentCell.RowIndex = 9 Or DgvElectionList.CurrentCell.RowIndex = 17 Or DgvElectionList.CurrentCell.RowIndex = 23 Or DgvElectionList.CurrentCell.RowIndex = 32 Or DgvElectionList.CurrentCell.RowIndex = 34) AndAlso CStr(DgvElectionList(2, DgvElectionList.CurrentCell.RowIndex).Value) <> Nothing Then
            strValue = CStr(DgvElectionList(2, DgvElectionList.CurrentCell.RowIndex).Value).Trim()
            strValue = StrConv(strValue, VbStrConv.Narrow)
            If strValue.Length > 0 Then
                ' InStr is 1-based, so iPos - 1 is the zero-based index of the first space, and
                ' the time keeps that space. With no space, the split falls just after 日 and a
                ' space is inserted before the time.
                Dim iPos As Integer = InStr(strValue, " ")
                If iPos > 0 Then
                    strTime = strValue.Substring(iPos - 1)
                    strValue = strValue.Substring(0, iPos - 1)
                Else
                    iPos = InStr(strValue, "日")
                    If iPos > 0 Then
                        strTime = " " & strValue.Substring(iPos)
                        strValue = strValue.Substring(0, iPos)
                    End If
                End If
                strDate = AppGlobal.Format.ActionDateControlLostFocus(strValue)
                strDate = StrConv(strDate, VbStrConv.Narrow)
                ' Trim removes the extra space when no time part exists. The result is written
                ' back only if IsDate accepts it; otherwise the cell keeps the typed text.
                strValue = (strDate & strTime).Trim()
                If IsDate(strValue) Then
                    DgvElectionList(2, e.RowIndex).Value = strValue
                End If
            End If
        End If

    End Sub

#End Region

#Region "プライベート関数"

    '----------------------------------------------------------------------
    '機能：検索条件のコントロールをクリアする
    '----------------------------------------------------------------------
    Private Sub clearControlSearch()

        ' Empties the inputs in the polls, personal and copy panels. Type matching uses Is with
        ' GetType, so only these exact classes match and subclasses are not cleared.
        lblElectionName.Text = String.Empty

        Dim iPolls As Integer
        Dim tPolls As System.Type
        Dim lblPolls As Label
        Dim iPersonal As Integer
        Dim tPersonal As System.Type
        Dim lblPersonal As Label
        Dim iCopy As Integer
        Dim tCopy As System.Type
        Dim lblCopy As Label

        For iPolls = 0 To PnlPolls.Controls.Count - 1
            tPolls = PnlPolls.Controls(iPolls).GetType()
            If tPolls Is GetType(ControlBasisTextbox) Then
                CType(PnlPolls.Controls(iPolls), ControlBasisTextbox).Text = String.Empty
            ElseIf tPolls Is GetType(ControlBasisTextboxDate) Then
                CType(PnlPolls.Controls(iPolls), ControlBasisTextboxDate).Text = String.Empty
            ElseIf tPolls Is GetType(ControlBasisTextboxNumberOnly) Then
                CType(PnlPolls.Controls(iPolls), ControlBasisTextboxNumberOnly).Text = String.Empty
            ElseIf tPolls Is GetType(ControlBasisTextboxCodeOnly) Then
                CType(PnlPolls.Controls(iPolls), ControlBasisTextboxCodeOnly).Text = String.Empty
            ElseIf tPolls Is GetType(Label) Then
                lblPolls = CType(PnlPolls.Controls(iPolls), Label)
                ' Only labels that are bordered and fixed-size count as value displays and are
                ' emptied. Auto-sized or borderless caption labels keep their text.
                If lblPolls.BorderStyle = BorderStyle.FixedSingle AndAlso Not lblPolls.AutoSize Then
                    lblPolls.Text = String.Empty
                End If
            End If
        Next

        For iPersonal = 0 To PnlPersonal.Controls.Count - 1
            tPersonal = PnlPersonal.Controls(iPersonal).GetType()
            If tPersonal Is GetType(ControlBasisTextbox) Then
                CType(PnlPersonal.Controls(iPersonal), ControlBasisTextbox).Text = String.Empty
            ElseIf tPersonal Is GetType(ControlBasisTextboxDate) Then
                CType(PnlPersonal.Controls(iPersonal), ControlBasisTextboxDate).Text = String.Empty
            ElseIf tPersonal Is GetType(ControlBasisTextboxNumberOnly) Then
                CType(PnlPersonal.Controls(iPersonal), ControlBasisTextboxNumberOnly).Text = String.Empty
            ElseIf tPersonal Is GetType(ControlBasisTextboxCodeOnly) Then
                CType(PnlPersonal.Controls(iPersonal), ControlBasisTextboxCodeOnly).Text = String.Empty
            ElseIf tPersonal Is GetType(Label) Then
                lblPersonal = CType(PnlPersonal.Controls(iPersonal), Label)
                If lblPersonal.BorderStyle = BorderStyle.FixedSingle AndAlso Not lblPersonal.AutoSize Then
                    lblPersonal.Text = String.Empty
                End If
            End If
        Next

        For iCopy = 0 To PnlCopy.Controls.Count - 1
            tCopy = PnlCopy.Controls(iCopy).GetType()
            If tCopy Is GetType(ControlBasisTextbox) Then
                CType(PnlCopy.Controls(iCopy), ControlBasisTextbox).Text = String.Empty
            ElseIf tCopy Is GetType(ControlBasisTextboxDate) Then
                CType(PnlCopy.Controls(iCopy), ControlBasisTextboxDate).Text = String.Empty
            ElseIf tCopy Is GetType(ControlBasisTextboxNumberOnly) Then
                CType(PnlCopy.Controls(iCopy), ControlBasisTextboxNumberOnly).Text = String.Empty
            ElseIf tCopy Is GetType(ControlBasisTextboxCodeOnly) Then
                CType(PnlCopy.Controls(iCopy), ControlBasisTextboxCodeOnly).Text = String.Empty
            ElseIf tCopy Is GetType(Label) Then
                lblCopy = CType(PnlCopy.Controls(iCopy), Label)
                If lblCopy.BorderStyle = BorderStyle.FixedSingle AndAlso Not lblCopy.AutoSize Then
                    lblCopy.Text = String.Empty
                End If
            End If
        Next

    End Sub

    '----------------------------------------------------------------------
    '機能：検索項目のラベルを設定し、最初のフォーカス位置を決める
    '----------------------------------------------------------------------
    Private Sub clearSearchLabel()

        ' p_iActiveFocus ends as the number of the first configured code box (Polls 1 through
        ' ExeDayID 6), or 0 when none is configured. setActiveFocus maps these numbers to boxes.
        p_iActiveFocus = 0

        ' For a String, = Nothing is also True when the string is empty, so an empty caption
        ' disables its box. A disabled box also drops out of KeyDown's Enter chain. Example: vote
        ' empty and book set gives p_iActiveFocus 2.
        If AppGlobal.System.AcceptTextVote = Nothing Then
            LblPollsCode.Text = String.Empty
            LblPollsCode.Enabled = False
            TxtPollsCode.Enabled = False
            LblPollsCodePicture.Enabled = False
        Else
            p_iActiveFocus = 1
        End If

        ' The ElseIf keeps the first configured box: a later configured box sets the value only
        ' while it is still 0.
        If AppGlobal.System.AcceptTextBook = Nothing Then
            LblBookNum.Text = String.Empty
            LblBookNum.Enabled = False
            TxtBookNum.Enabled = False
            LblBookNumPicture.Enabled = False
        ElseIf p_iActiveFocus = 0 Then
            p_iActiveFocus = 2
        End If

        If AppGlobal.System.AcceptTextPage = Nothing Then
            LblPageNum.Text = String.Empty
            LblPageNum.Enabled = False
            TxtPageNum.Enabled = False
            LblPageNumPicture.Enabled = False
        ElseIf p_iActiveFocus = 0 Then
            p_iActiveFocus = 3
        End If

        If AppGlobal.System.AcceptTextLine = Nothing Then
            LblLineNum.Text = String.Empty
            LblLineNum.Enabled = False
            TxtLineNum.Enabled = False
            LblLineNumPicture.Enabled = False
        ElseIf p_iActiveFocus = 0 Then
            p_iActiveFocus = 4
        End If

        If AppGlobal.System.AcceptTextSex = Nothing Then
            LblSexCode.Text = String.Empty
            LblSexCode.Enabled = False
            TxtSexCode.Enabled = False
            LblSexCodePicture.Enabled = False
        ElseIf p_iActiveFocus = 0 Then
            p_iActiveFocus = 5
        End If

        If AppGlobal.System.AcceptTextElect = Nothing Then
            LblExeDayID.Text = String.Empty
            LblExeDayID.Enabled = False
            TxtExeDayID.Enabled = False
            LblExeDayIDPicture.Enabled = False
        ElseIf p_iActiveFocus = 0 Then
            p_iActiveFocus = 6
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：入力項目のコントロールをクリアする
    '引数：bolItemsClear = コンボボックスの項目もクリアする場合"True"
    '----------------------------------------------------------------------
    Private Sub clearControlInput(ByRef bolItemsClear As Boolean)

        ' bolItemsClear affects only the combo items in the election list panel; combo items in
        ' the copy panel are cleared unconditionally. The parameter is ByRef but is only read.
        Dim iList As Integer
        Dim tList As System.Type
        Dim cmbList As ControlBasisCombobox
        Dim iCopy As Integer
        Dim tCopy As System.Type
        Dim cmbCopy As ControlBasisCombobox

        For iList = 0 To PnlElectionList.Controls.Count - 1
            tList = PnlElectionList.Controls(iList).GetType()
            If tList Is GetType(ControlBasisTextbox) Then
                CType(PnlElectionList.Controls(iList), ControlBasisTextbox).Text = String.Empty
            ElseIf tList Is GetType(ControlBasisTextboxDate) Then
                CType(PnlElectionList.Controls(iList), ControlBasisTextboxDate).Text = String.Empty
            ElseIf tList Is GetType(ControlBasisTextboxNumberOnly) Then
                CType(PnlElectionList.Controls(iList), ControlBasisTextboxNumberOnly).Text = String.Empty
            ElseIf tList Is GetType(ControlBasisTextboxCodeOnly) Then
                CType(PnlElectionList.Controls(iList), ControlBasisTextboxCodeOnly).Text = String.Empty
            ElseIf tList Is GetType(ControlBasisCombobox) Then
                cmbList = CType(PnlElectionList.Controls(iList), ControlBasisCombobox)
                If bolItemsClear Then
                    cmbList.Items.Clear()
                End If
                ' Every combo in the list panel loses its selection whether or not its items were
                ' kept.
                cmbList.SelectedIndex = -1
            End If
        Next

        For iCopy = 0 To PnlCopy.Controls.Count - 1
            tCopy = PnlCopy.Controls(iCopy).GetType()
            If tCopy Is GetType(ControlBasisTextbox) Then
                CType(PnlCopy.Controls(iCopy), ControlBasisTextbox).Text = String.Empty
            ElseIf tCopy Is GetType(ControlBasisTextboxDate) Then
                CType(PnlCopy.Controls(iCopy), ControlBasisTextboxDate).Text = String.Empty
            ElseIf tCopy Is GetType(ControlBasisTextboxNumberOnly) Then
                CType(PnlCopy.Controls(iCopy), ControlBasisTextboxNumberOnly).Text = String.Empty
            ElseIf tCopy Is GetType(ControlBasisTextboxCodeOnly) Then
                CType(PnlCopy.Controls(iCopy), ControlBasisTextboxCodeOnly).Text = String.Empty
            ElseIf tCopy Is GetType(ControlBasisCombobox) Then
                cmbCopy = CType(PnlCopy.Controls(iCopy), ControlBasisCombobox)
                cmbCopy.Items.Clear()
                cmbCopy.SelectedIndex = -1
            End If
        Next

    End Sub

    '----------------------------------------------------------------------
    '機能：最初の入力項目にフォーカスを設定する
    '戻値：設定できた場合"True"
    '----------------------------------------------------------------------
    Private Function setActiveFocus() As Boolean

        ' Values 0 through 6 match the numbering set in clearSearchLabel. Any other value returns
        ' False and leaves focus where it was.
        Select Case p_iActiveFocus
            Case 0
                TxtNameKana.Select()
                Return True
            Case 1
                TxtPollsCode.Select()
                Return True
            Case 2
                TxtBookNum.Select()
                Return True
            Case 3
                TxtPageNum.Select()
                Return True
            Case 4
                TxtLineNum.Select()
                Return True
            Case 5
                TxtSexCode.Select()
                Return True
            Case 6
                TxtExeDayID.Select()
                Return True
            Case Else
                Return False
        End Select

    End Function

    '----------------------------------------------------------------------
    '機能：番号入力パネルの見出しを設定する
    '----------------------------------------------------------------------
    Private Sub initializeNumberPanel()

        ' Leaves every label untouched when the system settings object is not present.
        If AppGlobal.System Is Nothing Then
            Exit Sub
        End If

        Dim strCaption As String = String.Empty

        ' IsNot Nothing lets an empty caption through, unlike the = Nothing test in
        ' clearSearchLabel. An empty caption gets empty text, and initializefontsize leaves its
        ' font alone.
        strCaption = AppGlobal.System.AcceptTextVote
        If strCaption IsNot Nothing Then
            LblPollsCode.Text = AppGlobal.System.AcceptTextVote
            initializefontsize(LblPollsCode)
        Else
            LblPollsCode.Text = String.Empty
        End If

        strCaption = AppGlobal.System.AcceptTextBook
        If strCaption IsNot Nothing Then
            LblBookNum.Text = AppGlobal.System.AcceptTextBook
            initializefontsize(LblBookNum)
        Else
            LblBookNum.Text = String.Empty
        End If

        strCaption = AppGlobal.System.AcceptTextPage
        If strCaption IsNot Nothing Then
            LblPageNum.Text = AppGlobal.System.AcceptTextPage
            initializefontsize(LblPageNum)
        Else
            LblPageNum.Text = String.Empty
        End If

        strCaption = AppGlobal.System.AcceptTextLine
        If strCaption IsNot Nothing Then
            LblLineNum.Text = AppGlobal.System.AcceptTextLine
            initializefontsize(LblLineNum)
        Else
            LblLineNum.Text = String.Empty
        End If

        strCaption = AppGlobal.System.AcceptTextSex
        If strCaption IsNot Nothing Then
            LblSexCode.Text = AppGlobal.System.AcceptTextSex
            initializefontsize(LblSexCode)
        Else
            LblSexCode.Text = String.Empty
        End If

        strCaption = AppGlobal.System.AcceptTextElect
        If strCaption IsNot Nothing Then
            LblExeDayID.Text = AppGlobal.System.AcceptTextElect
            initializefontsize(LblExeDayID)
        Else
            LblExeDayID.Text = String.Empty
        End If

    End Sub

    '----------------------------------------------------------------------
    '機能：見出しの文字数に合わせてフォントサイズを設定する
    '----------------------------------------------------------------------
    Private Sub initializefontsize(ByRef lblCaption As Label)

        ' Only captions of 1 character (13 pt) and 4 characters (9 pt) are resized; other lengths
        ' keep their current font. A new Font is built because a Font's size cannot be changed
        ' after creation.
        If lblCaption.Text Is Nothing Then
            Exit Sub
        End If

        If lblCaption.Text.Length = 1 Then
            lblCaption.Font = New Font(lblCaption.Font.Name, 13.0F, lblCaption.Font.Style)
        End If
        If lblCaption.Text.Length = 4 Then
            lblCaption.Font = New Font(lblCaption.Font.Name, 9.0F, lblCaption.Font.Style)
        End If

    End Sub

#End Region

End Class
