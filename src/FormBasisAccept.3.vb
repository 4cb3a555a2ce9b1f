' Runs the acceptance form's lifecycle, keyboard routing and function-button actions. OnLoad shows
' a wait cursor and calls Initialize; OnShown sets focus, restores the cursor, may force a search
' from preset keys, and logs the call. Key events send F1–F11 to the function buttons and walk
' Enter through a priority chain of search, focus and click actions. FunctionButtons.IsCtrlDown is
' set on key-down and cleared on key-up or by the handlers, and it switches F1, F5, F8, F10 and
' the search button to their alternate behaviour. State (DATA/NODATA) gates most handlers, and
' OnFormClosing and OnFormClosed log the close and release handlers and data.
Option Strict Off
Option Explicit On

Imports ValroVio.CommonConst
Imports ValroVio.CommonTool
Imports ValroVio.PopUpForm
Imports ValroVio.FormFKey

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

    ''' <summary>
    ''' フォーカスを受けた場合の背景色を更新する
    ''' </summary>
    ''' <param name="colFocus">フォーカスのある場合の背景色</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnChangeTextFocusBackColor(ByRef colFocus As System.Drawing.Color)
        ' Each of these nine input boxes gets the same focus background; an input box added to the
        ' form must also be added here and in OnChangeTextFocusForeColor, or it keeps its old
        ' focus colours.
        TxtNameKana.BackFocusColor = colFocus
        TxtBirthday.BackFocusColor = colFocus
        TxtPollsCode.BackFocusColor = colFocus
        TxtBookNum.BackFocusColor = colFocus
        TxtPageNum.BackFocusColor = colFocus
        TxtLineNum.BackFocusColor = colFocus
        TxtSexCode.BackFocusColor = colFocus
        TxtExeDayID.BackFocusColor = colFocus
        TxtPersonNumber.BackFocusColor = colFocus

    End Sub

    ''' <summary>
    ''' フォーカスを受けた場合の文字色を更新する
    ''' </summary>
    ''' <param name="colFocus">フォーカスのある場合の文字色</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnChangeTextFocusForeColor(ByRef colFocus As System.Drawing.Color)
        TxtNameKana.ForeFocusColor = colFocus
        TxtBirthday.ForeFocusColor = colFocus
        TxtPollsCode.ForeFocusColor = colFocus
        TxtBookNum.ForeFocusColor = colFocus
        TxtPageNum.ForeFocusColor = colFocus
        TxtLineNum.ForeFocusColor = colFocus
        TxtSexCode.ForeFocusColor = colFocus
        TxtExeDayID.ForeFocusColor = colFocus
        TxtPersonNumber.ForeFocusColor = colFocus

    End Sub

    '   フォームクローズ
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' A disabled form refuses to close, and the cancel also skips the close logging below.
        If Not Enabled Then
            e.Cancel = True
        End If

        If Not e.Cancel Then
            ' F(11) is the F12 button, whose handler calls Close, so its caption names the action
            ' in the log; line breaks in the caption are removed so the log entry stays on one
            ' line.
            Dim str As String = FunctionButtons.F(11).Text.Replace(vbCrLf, String.Empty).Trim
            ' A non-None CloseTriggerKey marks a close started from the keyboard. Otherwise the
            ' close is logged as a title-bar × click, unless mIsCloseMethod is True, in which case
            ' nothing is logged here.
            If CloseTriggerKey <> Keys.None Then
                traceActionLog(str + "(キー入力による処理実施)", New KeyEventArgs(CloseTriggerKey))
            Else
                If Not mIsCloseMethod Then
                    traceActionLog(str + "(×ボタンクリックによる処理実施)", New KeyEventArgs(CloseTriggerKey))
                End If
            End If
        End If

        ' A cancelled close resets mIsCloseMethod, so the next close attempt is classified from
        ' scratch.
        If e.Cancel Then
            mIsCloseMethod = False
        End If

        MyBase.OnFormClosing(e)

    End Sub

    '   フォームクローズ後処理
    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)

        '   ジャーナル画面クローズ
        If mFormJournal IsNot Nothing Then
            ' The journal may already have been disposed on its own, and Dispose is skipped then.
            If Not mFormJournal.IsDisposed Then
                mFormJournal.Dispose()
            End If
        End If
        ' The field is cleared whether or not Dispose ran, so no later code reaches a disposed
        ' journal form.
        mFormJournal = Nothing

        '   タイマー停止
        TimNow.Enabled = False
        ' These handlers were attached with AddHandler, not Handles, so they are detached by hand;
        ' the Nothing checks cover controls that were never created for this form.
        If TxtAcceptCheckDay IsNot Nothing Then
            RemoveHandler TxtAcceptCheckDay.LostFocus, AddressOf TxtAcceptCheckDay_LostFocus
        End If
        If mLblMemo1 IsNot Nothing Then
            RemoveHandler mLblMemo1.Click, AddressOf LblMemo_Click
        End If
        If mLblMemo2 IsNot Nothing Then
            RemoveHandler mLblMemo2.Click, AddressOf LblMemo_Click
        End If

        addCommonButtonEvent(False)

        '   検索データ開放
        DisposeSearchData()
        '   マスタデータ開放
        disposeMasterData()

        WitnessName = Nothing
        DeputyName = Nothing

        ' The ID list is emptied before the reference is dropped; any other holder of the same
        ' list sees it empty.
        If AcceptElectionID IsNot Nothing Then
            AcceptElectionID.Clear()
            AcceptElectionID = Nothing
        End If

        mVoterPeriod = Nothing
        mVoterPeriodKind = Nothing

        ' The base call raises FormClosed, so outside subscribers run only after all the teardown
        ' above.
        MyBase.OnFormClosed(e)
    End Sub

    '   キーダウンイベント(Override)
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' The base handler runs first; the key event is then published for the length of
        ' onKeyDownAction and reset to Nothing, so it does not outlast this keystroke.
        MyBase.OnKeyDown(e)

        noticeKeyEvent(e)

        onKeyDownAction(e)

        noticeKeyEvent(Nothing)

    End Sub

    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub onKeyDownAction(ByRef e As System.Windows.Forms.KeyEventArgs)

        ' The Ctrl state is copied into FunctionButtons only when it changes, so setFunctionButton
        ' refreshes the buttons once per press, not on every auto-repeated key-down.
        Dim IsCtrlDown As Boolean = ((e.KeyData And Keys.Control) = Keys.Control)
        If IsCtrlDown <> FunctionButtons.IsCtrlDown Then
            FunctionButtons.IsCtrlDown = IsCtrlDown
            setFunctionButton()
        End If

        ' Control is subtracted so Ctrl+F5 (Keys.F5 Or Keys.Control) reaches Case Keys.F5. Other
        ' modifiers stay in the value, so Shift+F5 or Alt+F5 matches no case.
        Dim keyCode As Keys = e.KeyData
        If FunctionButtons.IsCtrlDown Then
            keyCode -= Keys.Control
        End If

        Select Case keyCode

            '   ファンクションキー
            Case Keys.F1
                ' F1–F11 map to button indexes 0–10; F12 is not routed here. Select comes before
                ' PerformClick so focus leaves the current input box before the button's handler
                ' runs.
                FunctionButtons.F(0).Select()
                FunctionButtons.F(0).PerformClick()
            Case Keys.F2
                FunctionButtons.F(1).Select()
                FunctionButtons.F(1).PerformClick()
            Case Keys.F3
                FunctionButtons.F(2).Select()
                FunctionButtons.F(2).PerformClick()
            Case Keys.F4
                ' Only F4 is marked handled, so the focused control does not also act on the F4
                ' keystroke.
                e.Handled = True
                FunctionButtons.F(3).Select()
                FunctionButtons.F(3).PerformClick()
            Case Keys.F5
                FunctionButtons.F(4).Select()
                FunctionButtons.F(4).PerformClick()
            Case Keys.F6
                FunctionButtons.F(5).Select()
                FunctionButtons.F(5).PerformClick()
            Case Keys.F7
                FunctionButtons.F(6).Select()
                FunctionButtons.F(6).PerformClick()
            Case Keys.F8
                FunctionButtons.F(7).Select()
                FunctionButtons.F(7).PerformClick()
            Case Keys.F9
                FunctionButtons.F(8).Select()
                FunctionButtons.F(8).PerformClick()
            Case Keys.F10
                FunctionButtons.F(9).Select()
                FunctionButtons.F(9).PerformClick()
            Case Keys.F11
                FunctionButtons.F(10).Select()
                FunctionButtons.F(10).PerformClick()

        End Select

        ' Escape is checked apart from the Select Case and clears the numeric inputs, like the F4
        ' handler.
        If e.KeyValue = System.Windows.Forms.Keys.Escape Then
            '   入力中の内容をクリアする
            clearControlNumber()

        End If

        ' Enter runs a chain of checks in priority order. isKeydown records that one of them
        ' acted, so every later check is skipped. Shift+Enter bypasses the whole chain and can
        ' only reach the focus move at the end.
        If e.KeyValue = System.Windows.Forms.Keys.Enter Then
            Dim isKeydown As Boolean = False

            If Not e.Shift Then

                '   シフトが押されていない場合

                '   【バーコード】
                If Not mTxtBarcode Is Nothing Then
                    Dim barcode As String = String.Empty
                    ' A scan counts only while the barcode box has focus and holds at least
                    ' DigitNumBarcode characters; shorter text falls through to the focus moves
                    ' below.
                    If Not isKeydown And mTxtBarcode.Focused = True Then
                        If mTxtBarcode.Text.Trim.Length >= DigitNumBarcode Then
                            If AppGlobal.System.AcceptClearAttention Then
                                ' With a voter on screen and at least one election selected, a new
                                ' scan would replace it. A different execution-day ID blocks the
                                ' scan, a different person asks for confirmation first, and the
                                ' same person skips the search and moves focus to the election
                                ' entry.
                                If State = FormAcceptStateKind.DATA AndAlso GetSelectedSenkyokenKoSuu() > 0 Then
                                    ' バーコードから取得した執行日IDが画面上位に表示されている選挙人Voter⇒選挙データの執行日IDは同じか
                                    If Not IsAvailableBarcode() Then
                                        ShowInformationBox(Me, "執行日IDが異なるため投票不可です。↓確認してください。")
                                        Return
                                    ElseIf Not IsSameSenkyonin4Barcode() Then
                                        If AppGlobal.Msg.Show(Me, MessageID.OTHERQUSバーコード検索による破棄確認, BtnAccept.Text, True) = False Then
                                            Return
                                        End If
                                    Else
                                        '   対象が同じ人なら選択中の選挙は破棄せずに
                                        '   フォーカスを選挙に移動
                                        FormatVoter()
                                        SelectEdaban()
                                        TxtPollsCode.SelectAll()
                                        Return
                                    End If
                                End If

                            End If
                            traceActionLog("バーコード検索", e)
                            ' The number passed to actionSearch selects the search kind: 2 here,
                            ' 12 for list numbers, 16 for the family button.
                            actionSearch(2)
                            isKeydown = True
                        End If
                    End If
                End If

                '   名簿番号(end)（=Enter）
                If Not mTxtListNumberEnd Is Nothing Then
                    If Not isKeydown And mTxtListNumberEnd.Focused = True Then
                        ' The list-number search runs if any number box holds text. If all are
                        ' blank, isKeydown stays False and Enter falls through to the focus moves.
                        Dim boxArray As ArrayList = getNumberTextboxArray()
                        Dim boxIndex As Integer
                        For boxIndex = 0 To boxArray.Count - 1
                            If CType(boxArray(boxIndex), ControlBasisTextbox).Text.Trim.Length > 0 Then
                                isKeydown = True
                                Exit For
                            End If
                        Next
                        boxArray.Clear()
                        boxArray = Nothing
                        If isKeydown Then
                            traceActionLog("名簿番号入力による検索", e)
                            actionSearch(12)
                        End If
                    End If
                End If

                '   日付を入力すると検索が実行される
                If Not isKeydown And TxtBirthday.Focused = True Then
                    ' Enter in the birthday box starts a search at once through the search
                    ' button's click handler.
                    isKeydown = True
                    BtnSearch.PerformClick()
                End If

                If Not isKeydown Then
                    ' Enter steps through the number boxes in array order, and the last one hands
                    ' off to the kana box. For example, with three boxes and focus on index 2,
                    ' focus moves to TxtNameKana.
                    Dim boxArray As ArrayList = getNumberTextboxArray(True)
                    Dim boxIndex As Integer
                    For boxIndex = 0 To boxArray.Count - 1
                        If CType(boxArray(boxIndex), ControlBasisTextbox).Focused = True Then
                            If boxIndex >= boxArray.Count - 1 Then
                                TxtNameKana.Select()
                            Else
                                CType(boxArray(boxIndex + 1), ControlBasisTextbox).Select()
                            End If
                            isKeydown = True
                            Exit For
                        End If
                    Next
                    boxArray.Clear()
                    boxArray = Nothing
                End If

                If Not isKeydown Then
                    ' The entry order continues kana name → person number → search button.
                    If TxtNameKana.Focused Then
                        TxtPersonNumber.Select()
                        isKeydown = True
                    ElseIf TxtPersonNumber.Focused Then
                        BtnSearch.Select()
                        isKeydown = True
                    End If
                End If

                If Not isKeydown Then
                    If Not CtlPreAcceptFocus Is Nothing Then
                        ' Enter in the control stored as CtlPreAcceptFocus jumps to the accept
                        ' button, unless that control is the accept button itself.
                        If CtlPreAcceptFocus.Focused And Not CtlPreAcceptFocus.Equals(BtnAccept) Then
                            BtnAccept.Select()
                            isKeydown = True
                        End If
                    End If
                End If

                ' Only on a form with Index 100, Enter in the acceptance-time box goes to the
                ' barcode box when no voter is shown, or back to CtlPreAcceptFocus when one is.
                If Not isKeydown And Index = 100 Then
                    If Not TxtAcceptCheckDay Is Nothing Then
                        If TxtAcceptCheckDay.Focused Then

                            If State = FormAcceptStateKind.NODATA Then
                                If Not TxtBarcode Is Nothing Then
                                    TxtBarcode.Select()
                                    isKeydown = True
                                End If
                            ElseIf State = FormAcceptStateKind.DATA Then
                                If Not CtlPreAcceptFocus Is Nothing Then
                                    CtlPreAcceptFocus.Select()
                                    isKeydown = True
                                End If
                            End If
                        End If
                    End If
                End If

                If Not isKeydown Then
                    ' Enter on either button clicks it explicitly, so the click does not depend on
                    ' the form's AcceptButton setting.
                    If BtnSearch.Focused Then
                        BtnSearch.PerformClick()
                        isKeydown = True
                    ElseIf BtnAccept.Focused Then
                        BtnAccept.PerformClick()
                        isKeydown = True
                    End If
                End If

            End If

            ' This fallback is reached by any unhandled Enter, including Shift+Enter. With
            ' AcceptUseEnterFocus on, Not e.Shift makes Enter move forward in tab order and
            ' Shift+Enter move backward; Ctrl and Alt combinations are left alone.
            If Not isKeydown Then
                If AppGlobal.System.AcceptUseEnterFocus Then
                    '   Enterキー以外は押されていない
                    '   フォーカス移動処理実行
                    If (e.Control = False) And (e.Alt = False) Then
                        Me.SelectNextControl(Me.ActiveControl, Not e.Shift, True, True, True)
                        isKeydown = True
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' バーコードが選択中選挙管理IDと同一かチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function IsAvailableBarcode() As Boolean
        ' Checks the barcode box's current text against the voter now on screen.
        Return IsAvailableBarcode(DataVoter, mTxtBarcode.Text)
    End Function

    ''' <summary>
    ''' Returns True only when the voter row exists, the trimmed barcode has at least
    ''' DigitNumBarcode + 5 characters, and the two characters at positions 10–11 equal the row's
    ''' 執行日ID formatted with BARCODE_ELECTION_ID_FORMAT. A missing voter or a short barcode gives
    ''' False.
    ''' </summary>
    Protected Function IsAvailableBarcode(ByVal aVoter As DataRow, ByVal aBarcode As String) As Boolean
        IsAvailableBarcode = False
        If Not aVoter Is Nothing Then
            '   ●●●2014(H26) 執行日ID導入に伴う画面属性対応●●● ↓↓↓
            If aBarcode.Trim.Length >= (DigitNumBarcode + 2 + 2 + 1) Then
                If aBarcode.Substring(10, 2).Equals(GetInteger(aVoter("執行日ID")).ToString(BARCODE_ELECTION_ID_FORMAT)) Then
                    IsAvailableBarcode = True
                End If
                '   ●●●2014(H26) 執行日ID導入に伴う画面属性対応●●● ↑↑↑
            End If
        End If
    End Function

    ''' <summary>
    ''' The body is empty, so the function returns 0 and the barcode checks in onKeyDownAction are
    ''' skipped unless a derived form overrides it.
    ''' </summary>
    Protected Overridable Function GetSelectedSenkyokenKoSuu() As Integer

    End Function

    ''' <summary>
    ''' バーコード読込で取得された個人番号が選択中データと同一かチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function IsSameSenkyonin4Barcode() As Boolean
        Dim isSame As Boolean = False
        ' The voter's 個人番号 is compared as text against the first DigitNumBarcode characters of the
        ' barcode box.
        If GetLong(DataVoter("個人番号")).ToString.Equals(mTxtBarcode.Text.Substring(0, DigitNumBarcode)) Then
            isSame = True
        End If
        Return isSame
    End Function

    ''' <summary>
    ''' Compares the on-screen keys with DataVoter after putting both sides into the same form.
    ''' Numbers go through Integer and back to text, so blank or non-numeric input becomes "0" and
    ''' "007" compares as "7".
    ''' </summary>
    Protected Function IsSameSenkyonin() As Boolean
        Dim pollsCode As Integer = 0
        Dim pageNum As Integer = 0
        Dim lineNum As Integer = 0
        Dim personNumber As Integer = 0
        Dim isSame As Boolean = False

        Dim strTableVPollsCode As String = GetInteger(DataVoter("投票区コード")).ToString
        Dim strTableVPageNum As String = GetInteger(DataVoter("頁番号")).ToString
        Dim strTableVLineNum As String = GetInteger(DataVoter("行番号")).ToString
        Dim strTableVBirthday As String = GetLong(DataVoter("生年月日")).ToString
        ' Wide Or Hiragana turns katakana of either width into full-width hiragana, so "ｱｲ" in one
        ' place and "あい" in the other compare equal.
        Dim strTableVNameKana As String = StrConv(GetString(DataVoter("カナ氏名")), VbStrConv.Wide Or VbStrConv.Hiragana, 0)

        Integer.TryParse(TxtPollsCode.Text, pollsCode)
        Integer.TryParse(TxtPageNum.Text, pageNum)
        Integer.TryParse(TxtLineNum.Text, lineNum)
        Integer.TryParse(TxtPersonNumber.Text, personNumber)

        Dim strPollsCode As String = pollsCode.ToString
        Dim strPageNum As String = pageNum.ToString
        Dim strLineNum As String = lineNum.ToString
        Dim strBirthday As String = personNumber.ToString
        Dim strNameKana As String = StrConv(TxtNameKana.Text, VbStrConv.Wide Or VbStrConv.Hiragana, 0)

        If strTableVPollsCode.Equals(strPollsCode) _
                AndAlso strTableVPageNum.Equals(strPageNum) _
                AndAlso strTableVLineNum.Equals(strLineNum) _
                AndAlso strTableVBirthday.Equals(strBirthday) _
                AndAlso strTableVNameKana.Equals(strNameKana) Then
            isSame = True
        End If
        Return isSame
    End Function

    '   キーアップイベント
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)

        MyBase.OnKeyUp(e)

        ' Publishes the key event only while onKeyUpAction runs, as on key-down.
        noticeKeyEvent(e)

        onKeyUpAction(e)

        noticeKeyEvent(Nothing)

    End Sub

    ''' <summary>
    ''' キーアップイベント処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub onKeyUpAction(ByRef e As System.Windows.Forms.KeyEventArgs)

        ' Releasing Ctrl is the only place the flag set on key-down is cleared by the keyboard;
        ' the function buttons are refreshed to show their plain captions again.
        If FunctionButtons.IsCtrlDown Then
            If (e.KeyData And Keys.Control) <> Keys.Control Then
                FunctionButtons.IsCtrlDown = False
                setFunctionButton()
            End If
        End If

    End Sub

    '   ロードイベント
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        ' A wait cursor shows on the BackRef form and on this one through the Initialize call
        ' below; OnShown puts both back.
        If Not AppGlobal.BackRef Is Nothing Then
            AppGlobal.BackRef.Cursor = Cursors.WaitCursor
            AppGlobal.BackRef.UseWaitCursor = True
        End If
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        ' The print flags return to their defaults before Initialize runs.
        PrintLabelForm = False
        PrintLabel = False
        PrintDeliveryLabel = False
        PrintOathLabel = OathLabelKind.NONE
        PrintOathLabelRepresent = String.Empty
        LabelLayoutName = String.Empty

        Initialize()

    End Sub

    '   ロード完了イベント
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)

        MyBase.OnShown(e)

        '   フォーカスを設定
        SetDefaultSearchFocus()

        ' The cursor is restored only after the default focus is set, at the end of loading.
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

        If Not AppGlobal.BackRef Is Nothing Then
            AppGlobal.BackRef.Cursor = Cursors.Default
            AppGlobal.BackRef.UseWaitCursor = False
        End If

        ' A search is forced only when the form opens empty and all three preset keys are given:
        ' Long.MinValue, an empty code and DateTime.MinValue each mean "not set".
        If FormState = FormAcceptStateKind.NODATA AndAlso Not (mDefaultKeyPersonNumber = Long.MinValue) And mDefaultKeyListKindCode.Length > 0 And mDefaultKeyExecuteDay <> System.DateTime.MinValue Then
            '   強制的に検索

            KeyPersonNumber = mDefaultKeyPersonNumber
            KeyListKindCode = mDefaultKeyListKindCode
            KeyExecuteDay = mDefaultKeyExecuteDay

            ' The preset keys are copied into the Key properties above so that SearchAgain works
            ' from them.
            SearchAgain(False, False, False)

        End If

        If mEnabledJournal Then
            showJournal(True)
        End If

        ' The open is logged last, after any forced search and the journal window.
        traceActionLog("画面呼出", Nothing)

    End Sub

    '   F1ボタンイベント:検索
    Protected Overridable Sub OnFunction01Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both branches click the search button, so F1 always searches; BtnSearch_Click itself
        ' tells Ctrl apart from a plain press.
        If Not FunctionButtons.IsCtrlDown Then
            BtnSearch.PerformClick()
        End If

        If FunctionButtons.IsCtrlDown Then
            BtnSearch.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' F2 does nothing in this class; a derived form may give it an action.
    ''' </summary>
    Protected Overridable Sub OnFunction02Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    '   F3ボタンイベント:破棄
    Protected Overridable Sub OnFunction03Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Ctrl mode is cleared first, so a Ctrl+F3 acts like F3.
        FunctionButtons.IsCtrlDown = False
        If AppGlobal.System.AcceptClearAttention Then
            ' Confirmation is asked only when a voter is shown and not yet accepted. The "\n"
            ' removed from TextF03 is the literal two characters, not a line break.
            If State = FormAcceptStateKind.DATA And IsAccept = False Then
                If AppGlobal.Msg.Show(Me, MessageID.OTHERQUS画面消去確認F3, BtnAccept.Text, TextF03.Replace("\n", String.Empty).Trim, True) = False Then
                    Return
                End If
            End If
        End If
        ' The election IDs and the accepted flag are cleared before the mode check, so they are
        ' reset even when AcceptClear matches neither case below.
        AcceptElectionID.Clear()
        IsAccept = False
        ' Only the KANA and BIRTHDAY settings clear the screen, each putting focus on its own box
        ' and returning State to NODATA; any other setting leaves the controls and State as they
        ' were.
        Select Case AppGlobal.System.AcceptClear
            Case AcceptClearKind.KANA
                ClearControls()
                TxtNameKana.Select()
                State = FormAcceptStateKind.NODATA
            Case AcceptClearKind.BIRTHDAY
                ClearControls()
                TxtBirthday.Select()
                State = FormAcceptStateKind.NODATA
        End Select

    End Sub

    '   F4ボタンイベント:クリア
    Protected Overridable Sub OnFunction04Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '   空打ち入力中の内容をクリア
        clearControlNumber()
    End Sub

    '   F5ボタンイベント:受付
    Protected Overridable Sub OnFunction05Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Ctrl+F5 passes False to DoAccept, and a plain F5 passes True. The Ctrl flag is cleared
        ' only after DoAccept returns, so DoAccept still sees it.
        Dim accepted As Boolean = DoAccept(Not FunctionButtons.IsCtrlDown)
        If (accepted) Then
            IsAccept = True
        End If
        FunctionButtons.IsCtrlDown = False

        If Not accepted Then
            '   受付できない場合自動でフォーカスを設定
            SetDefaultSearchFocus()
        End If

    End Sub

    '   F6ボタンイベント:解除
    Protected Overridable Sub OnFunction06Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    '   F7ボタンイベント:修正
    Protected Overridable Sub OnFunction07Click(ByVal sender As Object, ByVal e As System.EventArgs)

        FunctionButtons.IsCtrlDown = False

        ' F7 works only with a voter shown. A Yes from the correction dialog reloads the voter
        ' through SearchAgain; any other result only resets focus.
        If Not State = FormAcceptStateKind.DATA Then
            SetDefaultSearchFocus()
            Return
        End If

        With New 情報修正_投票情報修正(KeyPersonNumber, KeyListKindCode, KeyExecuteDay)
            If .ShowDialog(Me) = System.Windows.Forms.DialogResult.Yes Then
                SearchAgain(False, False, False)
            Else
                SetDefaultSearchFocus()
            End If
        End With

    End Sub

    '   F8ボタンイベント:代理人
    Protected Overridable Sub OnFunction08Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A plain F8 updates the deputy and, on success, marks the voter accepted and refreshes
        ' the screen without moving focus. Ctrl+F8 prints the deputy work list instead.
        If Not FunctionButtons.IsCtrlDown Then
            If updateDeputy() Then
                IsAccept = True
                refreshShow()
                Return
            End If
        End If
        If FunctionButtons.IsCtrlDown Then
            FunctionButtons.IsCtrlDown = False
            PrintDeputyWorkList()
        End If
        SetDefaultSearchFocus()

    End Sub

    '   F9ボタンイベント:印刷
    Protected Overridable Sub OnFunction09Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    '   F10ボタンイベント:取消
    Protected Overridable Sub OnFunction10Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' F10 cancels only together with Ctrl; a plain F10 just clears the Ctrl flag.
        If FunctionButtons.IsCtrlDown Then
            Me.DoCanecl()
        End If
        FunctionButtons.IsCtrlDown = False

    End Sub

    '   F11ボタンイベント:閉じる
    Protected Overridable Sub OnFunction11Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    '   F12ボタンイベント:終了
    Protected Overridable Sub OnFunction12Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Close leads to OnFormClosing, which logs the close using this button's caption.
        Close()
    End Sub

    '   入力項目の状態が変わり
    Private Sub AcceptInputControl_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The accept button is re-enabled only while a voter is shown and the changed control is
        ' both visible and enabled.
        If Not State = FormAcceptStateKind.DATA Then
            Return
        End If

        Dim inputControl As Control = CType(sender, Control)
        If Not inputControl.Visible Then
            Return
        ElseIf Not inputControl.Enabled Then
            Return
        End If

        '   受付ボタンを有効にする
        BtnAccept.Enabled = True

    End Sub

    '   ボタンクリック前イベント:操作ログ出力
    Private Sub Button_PreClick(ByVal sender As Object, ByVal e As PreButtonClickEventArgs)
        ' The log text tells a key press, a PerformClick and a real mouse click apart; the key
        ' event, if any, is passed on to the log.
        Dim logText As String
        If e.IsKeyEvent Then
            logText = e.ButtonText + "(キー入力によるボタンクリックと同等の処理実施)"
        ElseIf e.IsPerformClick Then
            logText = e.ButtonText + "(ボタンクリックと同等の処理実施)"
        Else
            logText = e.ButtonText + "(ボタンクリックによる処理実施)"
        End If
        traceActionLog(logText, e.KeyEvent)
    End Sub

    '   受付ボタンイベント:受付
    Private Sub BtnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.Click

        ' A scanner that types into the focused accept button and ends with Enter would click it.
        ' If at least DigitNumBarcode keys came in and the last one was under 2 seconds ago, the
        ' click is refused with a message. The counter is reset either way.
        If mAcceptButtonKeyCount > 0 Then
            Dim isFromBarcode As Boolean
            isFromBarcode = mAcceptButtonKeyCount >= DigitNumBarcode And Date.Now.Subtract(mAcceptButtonKeyTime).TotalSeconds < 2

            mAcceptButtonKeyCount = 0

            If isFromBarcode Then
                '   ●バーコード読取での受付をできないようにする
                AppGlobal.Msg.Show(Me, MessageID.OTHERINFバーコード読取受付, BtnAccept.Text, True)
                Return
            End If
        End If

        ' DoAccept(True) matches a plain F5; the button never takes the Ctrl variant.
        If DoAccept(True) Then
            IsAccept = True
        End If

    End Sub

    Private Sub BtnAccept_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.GotFocus
        ' Keys typed in other controls must not count toward the scanner check, so gaining or
        ' losing focus resets the counter.
        mAcceptButtonKeyCount = 0
    End Sub

    Private Sub BtnAccept_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles BtnAccept.KeyDown

        ' Enter is not counted, so the count built up so far is still there when the
        ' Enter-triggered click reads it.
        If e.KeyCode = Keys.Enter Then
            Return
        End If

        Select Case e.KeyCode
            ' Letters and digits, from the main keys or the number pad, are counted; any other key
            ' breaks the run and resets it.
            Case Keys.A To Keys.Z, Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9

            Case Else
                mAcceptButtonKeyCount = 0

                Return

        End Select

        ' A gap of 2 seconds or more since the last counted key resets the run, and the current
        ' key is not counted either. mAcceptButtonKeyTime always holds the time of the last
        ' counted key.
        If mAcceptButtonKeyCount > 0 Then
            If Date.Now.Subtract(mAcceptButtonKeyTime).TotalSeconds >= 2 Then
                mAcceptButtonKeyCount = 0
                Return
            End If
        End If

        mAcceptButtonKeyCount += 1
        mAcceptButtonKeyTime = Date.Now

    End Sub

    Private Sub BtnAccept_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAccept.LostFocus
        mAcceptButtonKeyCount = 0
    End Sub

    Private Sub BtnElectionList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnElectionListNarrow.Click, BtnElectionListWide.Click
        ' The wide button widens the election list and the narrow one narrows it; focus then goes
        ' to the opposite button.
        wideElectionList(sender.Equals(BtnElectionListWide))
        If sender.Equals(BtnElectionListWide) Then
            BtnElectionListNarrow.Focus()
        Else
            BtnElectionListWide.Focus()
        End If
    End Sub

    Private Sub BtnFamily_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFamily.Click
        ' The family search needs a voter on screen; otherwise the click does nothing.
        If State = FormAcceptStateKind.DATA Then
            actionSearch(16)
        End If
    End Sub

    Private Sub BtnHomeDeputyClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnHomeDeputyClose.Click
        ' Putting back the hand cursor re-arms LblAttribute_Click, which treats the hand cursor as
        ' "panel can be opened".
        PnlHomeDeputy.Visible = False
        LblAttribute.Cursor = Cursors.Hand
    End Sub

    '   ボタンイベント:検索
    Private Sub BtnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSearch.Click

        ' Ctrl+search reloads the current voter through SearchAgain instead of starting a new
        ' search, and clears the Ctrl flag first.
        If FunctionButtons.IsCtrlDown Then
            FunctionButtons.IsCtrlDown = False
            If SearchAgain(True, True, True) Then
                IsAccept = False
            End If
            Return
        End If

        ' When a search starts while the birthday box still has focus (as Enter there does), its
        ' leave-time processing is run by hand so the typed date is used.
        If TxtBirthday.Focused Then
            TxtBirthday.ActionLostFocus()
        End If

        Dim kind As SearchKind
        kind = SearchKind.全件
        ' The search stays 全件 unless SEARCH_選挙人属性 is set and all eight listed boxes are blank.
        ' TxtPersonNumber is not among them, so text in it alone does not prevent the 選挙人属性
        ' search.
        If SEARCH_選挙人属性1.Length > 0 Then
            '   ●●●2014(H26) 執行日ID導入に伴う画面属性対応●●● ↓↓↓
            Dim isAndSearch As Boolean = TxtPollsCode.Text.Trim.Length = 0 _
                AndAlso TxtBookNum.Text.Trim.Length = 0 _
                AndAlso TxtPageNum.Text.Trim.Length = 0 _
                AndAlso TxtLineNum.Text.Trim.Length = 0 _
                AndAlso TxtSexCode.Text.Trim.Length = 0 _
                AndAlso TxtExeDayID.Text.Trim.Length = 0 _
                AndAlso TxtNameKana.Text.Trim.Length = 0 _
                AndAlso TxtBirthday.Text.Trim.Length = 0
            '   ●●●2014(H26) 執行日ID導入に伴う画面属性対応●●● ↑↑↑

            If isAndSearch Then
                kind = SearchKind.選挙人属性
            End If
        End If

        If actionSearch(kind) Then
            IsAccept = False
        End If

    End Sub

    Private Sub DgvElectionList_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DgvElectionList.CellMouseDown
        If Not State = FormAcceptStateKind.DATA Then
            Return
        End If

        ' A click on the header of column 0 (RowIndex −1) toggles every row: the pending checkbox
        ' edit is committed first so it counts, then True is passed when no row is checked and
        ' False when any row is.
        If e.RowIndex = -1 And e.ColumnIndex = 0 Then
            DgvElectionList.CommitEdit(Nothing)
            Dim hasChecked As Boolean = False
            Dim rowIndex As Integer
            For rowIndex = 0 To DgvElectionList.Rows.Count - 1
                If CBool(DgvElectionList.Rows(rowIndex).Cells(0).Value) Then
                    hasChecked = True
                    Exit For
                End If
            Next
            changeElectionListSelect(Not hasChecked)
        End If
    End Sub

    Private Sub FunctionButtons_CtrlDownChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FunctionButtons.CtrlDownChanged
        ' The search button's caption and fonts follow the Ctrl state, to show that it will reload
        ' instead of search.
        If FunctionButtons.IsCtrlDown Then
            BtnSearch.Text = SEARCH_TEXT_CONTROL
            BtnSearch.Font = SEARCH_FONT_CONTROL
            BtnSearch.FocusFont = SEARCH_FOCUSFONT_CONTROL
        Else
            BtnSearch.Text = SEARCH_TEXT_NORMAL
            BtnSearch.Font = SEARCH_FONT_NORMAL
            BtnSearch.FocusFont = SEARCH_FOCUSFONT_NORMAL
        End If
    End Sub

    Private Sub FunctionButtons_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles FunctionButtons.Disposed
        ' Indexes 0–11 are F1–F12, matching the OnFunctionNNClick handlers. The loop below also
        ' removes PreClick from every button F holds.
        RemoveHandler FunctionButtons.F(0).Click, AddressOf OnFunction01Click
        RemoveHandler FunctionButtons.F(1).Click, AddressOf OnFunction02Click
        RemoveHandler FunctionButtons.F(2).Click, AddressOf OnFunction03Click
        RemoveHandler FunctionButtons.F(3).Click, AddressOf OnFunction04Click
        RemoveHandler FunctionButtons.F(4).Click, AddressOf OnFunction05Click
        RemoveHandler FunctionButtons.F(5).Click, AddressOf OnFunction06Click
        RemoveHandler FunctionButtons.F(6).Click, AddressOf OnFunction07Click
        RemoveHandler FunctionButtons.F(7).Click, AddressOf OnFunction08Click
        RemoveHandler FunctionButtons.F(8).Click, AddressOf OnFunction09Click
        RemoveHandler FunctionButtons.F(9).Click, AddressOf OnFunction10Click
        RemoveHandler FunctionButtons.F(10).Click, AddressOf OnFunction11Click
        RemoveHandler FunctionButtons.F(11).Click, AddressOf OnFunction12Click

        Dim buttonIndex As Integer
        For buttonIndex = 0 To FunctionButtons.F.Count - 1
            RemoveHandler FunctionButtons.F(buttonIndex).PreClick, AddressOf Button_PreClick
        Next
    End Sub

    '   住所（代理人）クリックイベント
    Private Sub LblAttribute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblAttribute.Click
        If State <> FormAcceptStateKind.DATA Then
            Return
        End If

        ' The hand cursor acts as the open/closed flag: the panel opens once, and further clicks
        ' do nothing until BtnHomeDeputyClose restores the cursor.
        If LblAttribute.Cursor <> System.Windows.Forms.Cursors.Hand Then
            Return
        End If

        PnlHomeDeputy.Visible = True
        PnlHomeDeputy.BringToFront()

        LblAttribute.Cursor = Cursors.Default

    End Sub

    '       申請書閲覧
    Private Sub LblMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowMemo()
    End Sub

    '   プリンタダブルクリック:ラベル印刷の切り替え
    Private Sub LblPrinter_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblPrinter.DoubleClick
        ' Label printing can be toggled only when mChangePrintLabelEnable allows it; the label
        ' text shows the new setting.
        If Not mChangePrintLabelEnable Then
            Return
        End If

        PrintLabel = Not PrintLabel
        If PrintLabel Then
            LblPrinter.Text = PRINT_LABEL_USE
        Else
            LblPrinter.Text = PRINT_LABEL_NOUSE
        End If
    End Sub

    Private Sub LblVoterEnabled_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblVoterEnabled.EnabledChanged
        ' While enabled the label turns yellow, and its Paint handler draws the error icon
        ' stretched over the whole client area; disabled, it shows neither.
        If LblVoterEnabled.Enabled Then
            LblVoterEnabled.BackColor = Color.Yellow
        Else
            LblVoterEnabled.BackColor = Color.Transparent
        End If
    End Sub

    Private Sub LblVoterEnabled_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles LblVoterEnabled.Paint
        If LblVoterEnabled.Enabled Then
            '       警告アイコン表示
            e.Graphics.DrawIcon(System.Drawing.SystemIcons.Error, LblVoterEnabled.ClientRectangle)
        End If
    End Sub

    '       （受付時間確認項目）フォーカス移動イベント
    Private Sub TxtAcceptCheckDay_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '   テキストボタンのフォーカス移動イベント:日付チェック

        If Not State = FormAcceptStateKind.DATA Then
            Return
        End If

        ' The acceptance-time box is checked only while a voter is shown, each time it loses
        ' focus.
        SetElectionEnabled(TxtAcceptCheckDay, Integer.MinValue)

    End Sub

    '   個人番号マウスクリック
    Private Sub TxtPersonNumber_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Clicking an empty box leaves the caret alone; otherwise the whole number is selected so
        ' new typing replaces it.
        If TxtPersonNumber.Text.Trim = "" Then
            Exit Sub
        End If
        TxtPersonNumber.SelectAll()
    End Sub

End Class
