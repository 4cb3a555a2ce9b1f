' Shared helpers for the acceptance screens. They attach and detach change and pre-click handlers,
' reset the screen to its empty state, set up the function keys, release images, toggle the checks
' in the election grid and decide whether a voter may be reissued. They also collect the checked
' election IDs that match vote information and build INSERT and UPDATE statements for 投票情報. The
' grid rows are read by the same index as ElectionNowEnabled, ElectionInfo, ElectionKind and
' ElectionPeriod, so these lists must stay aligned with the rows. For the MdbJet kinds, the SQL
' builders also fill parallel lists of field names and typed values, which
' getSqlSaveVoteInfoReconstructValue parses back from the SQL literals.
Imports System.Data.OleDb

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

#Region "変数 & 定数"

#End Region

#Region "コントロール定義"
#End Region

#Region "受付系共通メソッド"

    ''' <summary>
    ''' 受付入力項目の変更イベントを追加または削除する
    ''' </summary>
    ''' <param name="bolAddHandler">追加する場合、TRUE</param>
    ''' <param name="pnlControl">対象の親コントロール 省略時は右入力パネル</param>
    ''' <remarks></remarks>
    Private Sub addAcceptInputControlEvent(ByRef bolAddHandler As Boolean, Optional ByRef pnlControl As Control = Nothing)
        ' With no parent given, the walk starts at PnlAccept. Any control that does not implement
        ' IControlInputBasis is treated as a container, and its children are searched by calling
        ' this method again with it as the parent.
        If pnlControl Is Nothing Then pnlControl = PnlAccept

        Dim cntItem As Control
        Dim cmbItem As ControlBasisCombobox
        For Each cntItem In pnlControl.Controls
            ' BtnAccept and everything inside it are skipped. An input control whose NeedValue is
            ' false is neither wired nor searched for children.
            If cntItem.Equals(BtnAccept) = False Then
                If TypeOf cntItem Is IControlInputBasis Then
                    If CType(cntItem, IControlInputBasis).NeedValue Then
                        If TypeOf cntItem Is ControlBasisCombobox Then
                            cmbItem = CType(cntItem, ControlBasisCombobox)
                            ' Each add call attaches AcceptInputControl_Changed again, so add and
                            ' remove calls must be paired, or the handler fires more than once per
                            ' change.
                            If bolAddHandler Then
                                ' A DropDownList combobox can only change through selection, so
                                ' SelectedIndexChanged is watched. An editable combobox uses
                                ' TextChanged so that typed text also counts.
                                If cmbItem.DropDownStyle = ComboBoxStyle.DropDownList Then
                                    AddHandler cmbItem.SelectedIndexChanged, AddressOf AcceptInputControl_Changed
                                Else
                                    AddHandler cmbItem.TextChanged, AddressOf AcceptInputControl_Changed
                                End If
                            Else
                                ' Removal picks the event by the current DropDownStyle. The style
                                ' must therefore be the same as when the handler was added, or the
                                ' other event is unhooked and the handler stays attached.
                                If cmbItem.DropDownStyle = ComboBoxStyle.DropDownList Then
                                    RemoveHandler cmbItem.SelectedIndexChanged, AddressOf AcceptInputControl_Changed
                                Else
                                    RemoveHandler cmbItem.TextChanged, AddressOf AcceptInputControl_Changed
                                End If
                            End If

                        ElseIf TypeOf cntItem Is ControlBasisTextbox Then
                            If bolAddHandler Then
                                AddHandler CType(cntItem, ControlBasisTextbox).TextChanged, AddressOf AcceptInputControl_Changed
                            Else
                                RemoveHandler CType(cntItem, ControlBasisTextbox).TextChanged, AddressOf AcceptInputControl_Changed
                            End If

                        ElseIf TypeOf cntItem Is ControlBasisRadioButton Then
                            If bolAddHandler Then
                                AddHandler CType(cntItem, ControlBasisRadioButton).CheckedChanged, AddressOf AcceptInputControl_Changed
                            Else
                                RemoveHandler CType(cntItem, ControlBasisRadioButton).CheckedChanged, AddressOf AcceptInputControl_Changed
                            End If
                        End If
                    End If
                Else
                    '子コントロールを検索する
                    addAcceptInputControlEvent(bolAddHandler, cntItem)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 共通ボタンのクリック前イベントを追加または削除する
    ''' </summary>
    ''' <param name="bolAddHandler">追加する場合、TRUE</param>
    ''' <remarks></remarks>
    Private Sub addCommonButtonEvent(ByRef bolAddHandler As Boolean)
        ' These six buttons are wired by name. The panel walk below skips BtnFamily and BtnAccept,
        ' which this list already covers.
        If bolAddHandler Then
            AddHandler BtnSearch.PreClick, AddressOf Button_PreClick
            AddHandler BtnAccept.PreClick, AddressOf Button_PreClick
            AddHandler BtnFamily.PreClick, AddressOf Button_PreClick
            AddHandler BtnHomeDeputyClose.PreClick, AddressOf Button_PreClick
            AddHandler BtnElectionListWide.PreClick, AddressOf Button_PreClick
            AddHandler BtnElectionListNarrow.PreClick, AddressOf Button_PreClick
        Else
            RemoveHandler BtnSearch.PreClick, AddressOf Button_PreClick
            RemoveHandler BtnAccept.PreClick, AddressOf Button_PreClick
            RemoveHandler BtnFamily.PreClick, AddressOf Button_PreClick
            RemoveHandler BtnHomeDeputyClose.PreClick, AddressOf Button_PreClick
            RemoveHandler BtnElectionListWide.PreClick, AddressOf Button_PreClick
            RemoveHandler BtnElectionListNarrow.PreClick, AddressOf Button_PreClick
        End If

        'パネル内のボタン
        addCommonButtonEvent(CType(PnlDetails, Control), bolAddHandler)
        addCommonButtonEvent(CType(PnlAccept, Control), bolAddHandler)
    End Sub

    ''' <summary>
    ''' 指定した親コントロール内のボタンのクリック前イベントを追加または削除する
    ''' </summary>
    ''' <param name="cntParent">親コントロール</param>
    ''' <param name="bolAddHandler">追加する場合、TRUE</param>
    ''' <remarks></remarks>
    Private Sub addCommonButtonEvent(ByRef cntParent As Control, ByRef bolAddHandler As Boolean)
        Dim cntItem As Control
        Dim btnItem As ControlBasisButton
        ' Every control that is not a ControlBasisButton is searched for nested buttons. As a
        ' result, each button at any depth under the parent gets Button_PreClick, except BtnFamily
        ' and BtnAccept.
        For Each cntItem In cntParent.Controls
            If TypeOf cntItem Is ControlBasisButton Then
                If cntItem.Equals(BtnFamily) = False And cntItem.Equals(BtnAccept) = False Then
                    btnItem = CType(cntItem, ControlBasisButton)
                    If bolAddHandler Then
                        AddHandler btnItem.PreClick, AddressOf Button_PreClick
                    Else
                        RemoveHandler btnItem.PreClick, AddressOf Button_PreClick
                    End If
                End If
            Else
                addCommonButtonEvent(cntItem, bolAddHandler)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 受付系フォーム共通のコントロール消去系処理
    ''' 内容としてはメニュー画面へ戻る処理を記述
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub clearControlNumber()
        'コントロールキー制御切り離し
        FunctionButtons.IsCtrlDown = False

        'データ入力中の場合、警告処理
        If AppGlobal.System.AcceptClearAttention _
        AndAlso State = FormAcceptStateKind.DATA _
        And IsAccept = False Then

            ' The label of BtnAccept is captured before the dialog and written back afterwards, so
            ' it ends up unchanged whatever the dialog does with it.
            Dim strButtonF07Text As String = BtnAccept.Text
            ' In VB "\n" is a plain backslash followed by n, not a newline. The marker is removed
            ' here so the F4 label reads as one line inside the message.
            Dim strButtonF04Text As String = TextF04.Replace("\n", String.Empty).Trim
            Dim bytSelect As Boolean = AppGlobal.Msg.Show(Me, MessageID.OTHERQUS画面消去確認F4, strButtonF07Text, strButtonF04Text, False)
            BtnAccept.Text = strButtonF07Text
            ' A negative answer leaves the entered data in place. Only IsCtrlDown has already been
            ' reset at this point.
            If bytSelect = False Then Exit Sub
        End If

        'データ消去
        AcceptElectionID.Clear()
        ' The acceptance flag is cleared before the controls are reset, and State becomes NODATA
        ' only after focus is back on TxtBarcode.
        IsAccept = False
        ClearControls()
        TxtBarcode.Select()
        State = FormAcceptStateKind.NODATA
    End Sub

    ''' <summary>
    ''' 列挙型の受付区分[FORM_ACCEPT_KIND]を元に処理をセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub defaultFunction()
        'F1～F11 の表示を行う
        For I As Integer = 0 To FunctionButtons.F.Length - 2
            ' The loop stops one element short of the end of F, while F(11) is set directly as
            ' F12. The two agree when F holds 12 buttons.
            FunctionButtons.F(I).TextNormal = String.Empty
            FunctionButtons.F(I).TextControl = String.Empty
        Next
        'F12の表記を変更する(終了)
        FunctionButtons.F(11).TextNormal = FUNCTION_TEXT_F12
        FunctionButtons.F(11).TextControl = FUNCTION_TEXT_F12

        '関数(イベント)の設定 初期しているため必要無し

        '動作設定 ※描画に関わるので必ず設定
        For I As Integer = 0 To FunctionButtons.F.Length - 2
            ' Every key but F12 is disabled in both normal and Ctrl mode. F12 alone is ALWAYS
            ' enabled, so it is the only usable key after this setup.
            FunctionButtons.F(I).EnabledNormal = FunctionEnabledKind.NONE
            FunctionButtons.F(I).EnabledControl = FunctionEnabledKind.NONE
        Next
        FunctionButtons.F(11).EnabledNormal = FunctionEnabledKind.ALWAYS
        FunctionButtons.F(11).EnabledControl = FunctionEnabledKind.ALWAYS
    End Sub

    ''' <summary>
    ''' ボタン・ラベルのアイコンを破棄する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub disposeIcon()
        ' Each image is disposed and its reference set to Nothing, so the control never keeps a
        ' disposed image and a second call skips it through the null check.
        If BtnAccept.Image IsNot Nothing Then
            BtnAccept.Image.Dispose()
            BtnAccept.Image = Nothing
        End If
        If BtnSearch.Image IsNot Nothing Then
            BtnSearch.Image.Dispose()
            BtnSearch.Image = Nothing
        End If
        If LblIcoPollsCode.Image IsNot Nothing Then
            LblIcoPollsCode.Image.Dispose()
            LblIcoPollsCode.Image = Nothing
        End If
        If LblIcoBookNum.Image IsNot Nothing Then
            LblIcoBookNum.Image.Dispose()
            LblIcoBookNum.Image = Nothing
        End If
        If LblIcoPageNum.Image IsNot Nothing Then
            LblIcoPageNum.Image.Dispose()
            LblIcoPageNum.Image = Nothing
        End If
        If LblIcoLineNum.Image IsNot Nothing Then
            LblIcoLineNum.Image.Dispose()
            LblIcoLineNum.Image = Nothing
        End If
        If LblIcoSexCode.Image IsNot Nothing Then
            LblIcoSexCode.Image.Dispose()
            LblIcoSexCode.Image = Nothing
        End If
        If LblIcoExeDayID.Image IsNot Nothing Then
            LblIcoExeDayID.Image.Dispose()
            LblIcoExeDayID.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 背景画像を破棄する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub disposeImage()
        If Me.BackgroundImage IsNot Nothing Then
            Me.BackgroundImage.Dispose()
            Me.BackgroundImage = Nothing
        End If
    End Sub

    ''' <summary>
    ''' 選挙一覧リストボックスのチェックボックスを一度消去してからチェックできる物のみチェックする
    ''' </summary>
    ''' <param name="bolChecked">「TRUE:現在選択可能な選挙にチェック/FALSE:選択可能な選挙のチェックを消去」判断の為の真偽値</param>
    ''' <remarks></remarks>
    Private Sub changeElectionListSelect(ByRef bolChecked As Boolean)
        'チェックボックスカラムを消去し、チェックボックスの選択行を保持する
        Dim intID As Integer = Integer.MinValue
        ' This finds the first row whose checkbox cell in column 0 is selected. The check Count -
        ' 1 > 1 needs at least three columns: with three columns, column 1 takes the selection;
        ' with two columns, nothing else is selected. The checkbox cell is deselected while values
        ' are written and reselected at the end.
        For I As Integer = 0 To DgvElectionList.Rows.Count - 1
            If DgvElectionList.Rows(I).Cells(0).Selected = True Then
                intID = I

                'カレントセルの移動処理
                If DgvElectionList.Columns.Count - 1 > 1 Then
                    DgvElectionList.Rows(I).Cells(1).Selected = True
                End If
                DgvElectionList.Rows(I).Cells(0).Selected = False

                Exit For
            End If
        Next

        'すべてのチェックボックスを一度消す
        For I As Integer = 0 To DgvElectionList.Rows.Count - 1
            ' False unchecks every row. True checks only the rows whose ElectionNowEnabled entry
            ' is true and leaves the other rows as they are.
            If bolChecked = False Then
                DgvElectionList.Rows(I).Cells(0).Value = False

            Else
                ' ElectionNowEnabled is read by grid row index, so it needs at least as many
                ' entries as the grid has rows.
                If CType(ElectionNowEnabled(I), Boolean) Then
                    DgvElectionList.Rows(I).Cells(0).Value = True
                End If
            End If
        Next

        'カレントセルの復元
        If intID <> Integer.MinValue Then _
            DgvElectionList.Rows(intID).Cells(0).Selected = True
    End Sub

    ''' <summary>
    ''' 入場券の再発行が可能かを確認する
    ''' </summary>
    ''' <returns>再発行可能な選挙がある場合、TRUE</returns>
    ''' <remarks>受理誤認防止日付と有権者の年齢から各選挙の可否を判定する</remarks>
    Private Function checkCanReissueAccept() As Boolean
        ' Reissue is only considered while a voter is loaded (DATA). Any other state returns False
        ' without a message.
        If State <> FormAcceptStateKind.DATA Then Return False

        '期日前か当日か
        Dim bolPrePeriod As Boolean = True
        ' The acceptance kind picks the date window. 期日前 kinds need VoteStart <= day < ExecuteDay,
        ' and 当日 kinds need day >= ExecuteDay. 期日前返票, 期日前入場券返戻 and any other kind return True
        ' without further checks.
        Select Case FORM_ACCEPT_KIND
            Case AcceptKind.期日前, AcceptKind.期日前再発行
                bolPrePeriod = True
            Case AcceptKind.当日, AcceptKind.当日再発行
                bolPrePeriod = False
            Case AcceptKind.期日前返票, AcceptKind.期日前入場券返戻
                Return True
            Case Else
                Return True
        End Select

        '初回発行か再発行か
        Dim bolFirstIssue As Boolean = False
        ' First-issue kinds use ElectionNowEnabled as it is. Reissue kinds also revive elections
        ' that are already processed, through the PeriodKind list below.
        Select Case FORM_ACCEPT_KIND
            Case AcceptKind.期日前, AcceptKind.当日
                bolFirstIssue = True
            Case AcceptKind.期日前再発行, AcceptKind.当日再発行
                bolFirstIssue = False
            Case Else
                Return True
        End Select

        '受理誤認防止日付の取得
        Dim datCheckDay As Date = Date.MinValue
        Dim strCheckDay As String
        ' The text box's lost-focus action runs before its text is read. Empty or unparsable text
        ' leaves datCheckDay at MinValue. No age is then computed, so every election ends up
        ' disabled.
        If TxtAcceptCheckDay IsNot Nothing Then
            TxtAcceptCheckDay.ActionLostFocus()
            strCheckDay = TxtAcceptCheckDay.Text.Trim
            If strCheckDay.Length > 0 AndAlso AppGlobal.Format.TryParseDate(strCheckDay, datCheckDay) = False Then
                datCheckDay = Date.MinValue
            End If
        End If

        '年齢の取得
        Dim intAge As Integer = Integer.MinValue
        If datCheckDay <> Date.MinValue Then
            Try
                ' Age is measured as of the day after the check date. Any failure reading 生年月日
                ' shows an error box and returns False without the reissue messages.
                intAge = GetAge(GetInteger(DataVoter("生年月日")), datCheckDay.AddDays(1))
            Catch ex As Exception
                ShowErrorBox(AppGlobal.User, "年齢の取得中にエラーが発生しました。", ex)
                Return False
            End Try
        End If

        Dim bolCanReissue As Boolean = False
        Dim bolPeriodOut As Boolean = False
        Dim bolEnabled As Boolean
        Dim bolPeriodError As Boolean
        Dim objKinds() As PeriodKind
        Dim objElection As ElectionData
        Dim bolInPeriod As Boolean
        ' The loop works out one eligibility flag and one period-error flag per election. Any
        ' election left eligible makes the result True.
        For I As Integer = 0 To ElectionNowEnabled.Count - 1
            bolPeriodError = False
            bolEnabled = CType(ElectionNowEnabled(I), Boolean)
            If bolEnabled = False Then
                If bolFirstIssue = False Then
                    '受付済の選挙は再発行対象
                    objKinds = CType(Me.ElectionKind(I), PeriodKind())
                    ' A disabled election becomes a reissue candidate when any of its PeriodKind
                    ' states is in this set, for example 期日前投票済 or 保留中.
                    For J As Integer = 0 To objKinds.Length - 1
                        Select Case objKinds(J)
                            Case PeriodKind.期日前投票済, PeriodKind.当日投票済, PeriodKind.不在交付済, PeriodKind.不在受理済 _
                                , PeriodKind.返票済, PeriodKind.保留中, PeriodKind.拒否済, PeriodKind.交付無効, PeriodKind.受理無効 _
                                , PeriodKind.名簿対照済, PeriodKind.不在未交付, PeriodKind.名簿未対照, PeriodKind.受付区分非該当
                                bolEnabled = True
                        End Select
                    Next
                End If

                ' This runs for every initially disabled election, revived or not. A period array
                ' that getPeriodEnabled accepts marks a period error, which can lead to the date
                ' message later.
                If getPeriodEnabled(CType(ElectionPeriod(I), Integer())) Then
                    bolPeriodError = True
                End If
            End If

            objElection = CType(ElectionInfo(I), ElectionData)

            '処理日が期間内か
            If bolEnabled Then
                bolInPeriod = False
                If datCheckDay <> Date.MinValue Then
                    If bolPrePeriod Then
                        ' Example for a pre-period kind: with VoteStart on the 1st and ExecuteDay
                        ' on the 10th, a check day of the 9th is inside the window and the 10th is
                        ' not.
                        bolInPeriod = objElection.VoteStart <= datCheckDay And datCheckDay < objElection.ExecuteDay
                    Else
                        bolInPeriod = objElection.ExecuteDay <= datCheckDay
                    End If
                End If
                ' A candidate outside the window is disabled and flagged as a period error.
                If bolInPeriod = False Then
                    bolPeriodError = True
                    bolEnabled = False
                End If
            End If

            '選挙権年齢の確認
            If intAge <> Integer.MinValue Then
                ' When the voter is too young, both flags are cleared, so an age failure never
                ' counts toward the date message. Without an age, only eligibility is cleared and
                ' any period error stays.
                If intAge < objElection.VotingAge Then
                    bolEnabled = False
                    bolPeriodError = False
                End If
            Else
                bolEnabled = False
            End If

            ' Example with two elections, where one fails the window and the other fails the age
            ' check. No election is eligible, and the first one sets bolPeriodOut, so 再発行不可処理日 is
            ' shown with "入場券再発行日".
            If bolEnabled Then
                bolCanReissue = True
            ElseIf bolPeriodError Then
                bolPeriodOut = True
            End If
        Next

        ' A message appears only when the result is False. The date-specific one is used when at
        ' least one election failed on its period.
        If bolCanReissue = False Then
            If bolPeriodOut Then
                AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF再発行不可処理日, "入場券再発行日")
            Else
                AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF再発行不可)
            End If
        End If

        Return bolCanReissue
    End Function

    ''' <summary>
    ''' 有権者情報にメモがあるかを確認する
    ''' </summary>
    ''' <param name="datVoter">有権者情報</param>
    ''' <param name="bolMemo">メモがある場合、TRUE</param>
    ''' <returns>確認に成功した場合、TRUE</returns>
    ''' <remarks></remarks>
    Private Function checkHaveMemo(ByRef datVoter As DataRow, ByRef bolMemo As Boolean) As Boolean
        ' The return value reports whether the read succeeded, and bolMemo holds the answer. A
        ' memo of only spaces counts as no memo. On an exception both are False.
        Dim bolRes As Boolean = True
        Try
            bolMemo = GetString(datVoter("メモ")).Trim.Length > 0
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "情報の確認中にエラーが発生しました。", ex)
            bolRes = False
            bolMemo = False
        End Try
        Return bolRes
    End Function

    ''' <summary>
    ''' 期間が有効かを確認する
    ''' </summary>
    ''' <param name="intPeriod">開始・終了を格納した整数配列</param>
    ''' <returns>有効な場合、TRUE</returns>
    ''' <remarks></remarks>
    Private Function getPeriodEnabled(ByRef intPeriod() As Integer) As Boolean
        ' intPeriod holds the start at index 0 and the end at index 1. Integer.MinValue and
        ' Integer.MaxValue are handled as special markers before any comparison.
        If intPeriod Is Nothing Then Return False
        If intPeriod.Length < 2 Then Return False

        ' An end of MinValue is invalid. An end of MaxValue is valid unless the start is also
        ' MaxValue. Example: {3, MaxValue} gives True and {MaxValue, MaxValue} gives False.
        Select Case intPeriod(1)
            Case Integer.MinValue
                Return False
            Case Integer.MaxValue
                Return Not (intPeriod(0) = Integer.MaxValue)
        End Select

        ' Reached only with an ordinary end. A start of MaxValue is invalid and a start of
        ' MinValue is valid, so {MinValue, 10} gives True.
        Select Case intPeriod(0)
            Case Integer.MaxValue
                Return False
            Case Integer.MinValue
                Return Not (intPeriod(1) = Integer.MinValue)
        End Select

        ' For ordinary values, the end may not come before the start. {5, 3} gives False and {3,
        ' 3} gives True.
        If intPeriod(1) - intPeriod(0) < 0 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' 選挙ID格納配列から選択されているデータを取得する
    ''' </summary>
    ''' <param name="datVoteInfo">有権者の投票情報が格納されたデータテーブル</param>
    ''' <param name="strCodeVote">受付区分</param>
    ''' <param name="strKindVote">投票状態</param>
    ''' <param name="strMessageActionName">エラーが有った場合、通知するメッセージでの操作名称</param>
    ''' <param name="bolNotUsefulError">不可選択時にエラーの種類の表示を行う場合、TRUE</param>
    ''' <returns>選択されている選挙IDの配列</returns>
    ''' <remarks>対象の選挙一覧と、選挙情報中、削除されていない行から選択されている選挙を抽出し選挙ID配列を作成する</remarks>
    Private Function getSelectElectionID(ByRef datVoteInfo As DataTable _
                                         , ByRef strCodeVote As String _
                                         , ByRef strKindVote As String _
                                         , ByRef strMessageActionName As String _
                                         , ByRef bolNotUsefulError As Boolean) As ArrayList
        Dim bolRes As Boolean = True

        Dim objList As New ArrayList
        ' The grid is read only when the checkbox column is visible and both codes are non-empty.
        ' Otherwise an empty list is returned, not Nothing.
        Dim bolDirectryList As Boolean = DgvElectionList.Columns(0).Visible

        '選択中の選挙一覧の取得 ※通常時は選択項目があるはず
        If bolDirectryList Then
            bolDirectryList = False

            If strCodeVote Is Nothing OrElse strKindVote Is Nothing Then

            ElseIf strCodeVote.Length <= 0 Then

            ElseIf strKindVote.Length <= 0 Then

            Else
                bolDirectryList = True
            End If
        End If

        If bolDirectryList Then
            '入力中のセルある場合はコミットする
            Dim objErrorContext As DataGridViewDataErrorContexts
            ' Any pending checkbox edit is committed first, so a check the user has just clicked
            ' is already in the cell value when it is read.
            DgvElectionList.CommitEdit(objErrorContext)

            '対象選挙のうち選択されているものの選挙IDを取得する
            Dim intID As Integer
            Dim strFilter As String
            Dim datSelect() As DataRow
            For I As Integer = 0 To DgvElectionList.Rows.Count - 1
                ' A checked row maps to ElectionInfo by its index. Its ID is kept only when
                ' datVoteInfo has a row for that election with the given 受付区分 and 投票状態 that has
                ' not been cancelled.
                If CType(DgvElectionList.Rows(I).Cells(0).Value, Boolean) Then
                    intID = CType(ElectionInfo(I), ElectionData).ID
                    ' For election 3 the filter reads "[選挙ID]=3 AND [受付区分]=… AND [投票状態]=… AND
                    ' [取消日時] IS NULL", with both codes rendered by GetSqlStringValue.
                    strFilter = "[選挙ID]=" & intID.ToString _
                                & " AND [受付区分]=" & GetSqlStringValue(strCodeVote) _
                                & " AND [投票状態]=" & GetSqlStringValue(strKindVote) _
                                & " AND [取消日時] IS NULL"

                    Try
                        datSelect = datVoteInfo.Select(strFilter)

                        If datSelect.Length > 0 Then
                            objList.Add(intID)
                        ElseIf bolNotUsefulError Then
                            If strMessageActionName.Length > 0 Then
                                AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF不可選挙選択, strMessageActionName)
                            End If
                            bolRes = False
                        End If
                    Catch ex As Exception
                        ShowErrorBox(AppGlobal.User, "投票情報の確認中にエラーが発生しました。", ex, strFilter)
                        bolRes = False
                    End Try
                End If

                ' The first failure stops the scan.
                If bolRes = False Then Exit For
            Next
        End If

        ' On failure Nothing is returned. Callers must tell Nothing (an error) apart from an empty
        ' list (nothing selected or nothing qualifying).
        If bolRes = False Then
            objList.Clear()
            objList = Nothing
        End If

        getSelectElectionID = objList
    End Function

#End Region

#Region "数字入力系"
    ''' <summary>
    ''' バーコード～選択の入力項目を取得する
    ''' </summary>
    ''' <returns>バーコード～選択の入力項目を格納した配列</returns>
    ''' <remarks></remarks>
    Private Function getNumberItemListArray() As ArrayList
        Dim objList As New ArrayList
        ' The kinds follow the same fixed order as getNumberTextboxArray(True), so positions match
        ' that list. The parameterless version leaves out TxtExeDayID and is one element shorter
        ' whenever TxtExeDayID is visible.
        If TxtPollsCode.Visible = True Then objList.Add(BarcodeItemKind.投票区コード)
        If TxtBookNum.Visible = True Then objList.Add(BarcodeItemKind.簿冊番号)
        If TxtPageNum.Visible = True Then objList.Add(BarcodeItemKind.頁番号)
        If TxtLineNum.Visible = True Then objList.Add(BarcodeItemKind.行番号)
        If TxtSexCode.Visible = True Then objList.Add(BarcodeItemKind.性別コード)
        If TxtExeDayID.Visible = True Then objList.Add(BarcodeItemKind.執行日ID)
        Return objList
    End Function

    ''' <summary>
    ''' メニューで表示されているテキストボックスのTabIndex順の配列を返す
    ''' </summary>
    ''' <returns>メニューで表示されているテキストボックスのTabIndex順の配列</returns>
    ''' <remarks></remarks>
    Private Function getNumberTextboxArray() As ArrayList
        ' By default TxtExeDayID is left out.
        Return getNumberTextboxArray(False)
    End Function
    ''' <summary>
    ''' メニューで表示されているテキストボックスのTabIndex順の配列を返す
    ''' </summary>
    ''' <returns>メニューで表示されているテキストボックスのTabIndex順の配列</returns>
    ''' <param name="isAddEdaban">枝番テキストボックスを追加する場合、true</param>
    ''' <remarks></remarks>
    Private Function getNumberTextboxArray(ByVal isAddEdaban As Boolean) As ArrayList
        Dim objList As New ArrayList
        If TxtPollsCode.Visible = True Then objList.Add(TxtPollsCode)
        If TxtBookNum.Visible = True Then objList.Add(TxtBookNum)
        If TxtPageNum.Visible = True Then objList.Add(TxtPageNum)
        If TxtLineNum.Visible = True Then objList.Add(TxtLineNum)
        If TxtSexCode.Visible = True Then objList.Add(TxtSexCode)
        ' The order comes from this fixed sequence of statements. It is not read from the TabIndex
        ' values.
        If isAddEdaban = True Then
            If TxtExeDayID.Visible = True Then objList.Add(TxtExeDayID)
        End If
        Return objList
    End Function

#End Region

#Region "各検索処理"

#End Region

#Region "投票情報の更新処理"

    ''' <summary>
    ''' 選挙IDが指定された投票情報を追加するInsert文追記文字列を返す
    ''' </summary>
    ''' <param name="strEditList">データセットの項目が格納された要素数2の文字列配列のリスト</param>
    ''' <param name="intElectionID">選挙ID</param>
    ''' <param name="intOperateID">処理ID</param>
    ''' <returns>選挙IDが指定された投票情報を追加するInsert文追記文字列</returns>
    ''' <remarks>品管情報もいれる場合はこちらのInsert文を使用しなくてはならない</remarks>
    Private Function getSqlInsertVoteInfoText(ByRef strEditList As ArrayList, ByRef intElectionID As Integer, ByRef intOperateID As Integer _
                                              , ByRef strSetFields As ArrayList, ByRef objSetValues As ArrayList) As String
        '空データでは検査のやり直し
        Dim bolSetData As Boolean = False
        ' Both out lists stay Nothing unless the database kind is MdbJet or MdbJetDouble. Callers
        ' must check for Nothing before using them.
        strSetFields = Nothing
        objSetValues = Nothing
        Select Case AppGlobal.DB.Kind
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                strSetFields = New ArrayList
                objSetValues = New ArrayList
                bolSetData = True
        End Select

        '項目部のセット
        '情報部のセット
        Dim strFieldSql As String = "INSERT INTO [投票情報]([個人番号],[名簿区分],[執行日],[選挙ID],[処理ID],[取消日時]"
        ' The four key columns come from the form's Key fields. KeyListKindCode is quoted by hand,
        ' with each single quote doubled.
        Dim strValueSql As String = " VALUES(" & KeyPersonNumber.ToString
        strValueSql &= ",'" & Replace(KeyListKindCode, "'", "''") & "'"
        strValueSql &= "," & GetSqlDayValue(KeyExecuteDay)
        strValueSql &= "," & intElectionID.ToString
        strValueSql &= "," & intOperateID.ToString
        strValueSql &= ",NULL"

        If bolSetData Then
            strSetFields.Add("個人番号")
            objSetValues.Add(KeyPersonNumber)

            strSetFields.Add("名簿区分")
            objSetValues.Add(KeyListKindCode)

            strSetFields.Add("執行日")
            objSetValues.Add(KeyExecuteDay)

            strSetFields.Add("選挙ID")
            ' Converting 選挙ID to Int16 throws an OverflowException for IDs above 32767.
            objSetValues.Add(CType(intElectionID, Int16))

            strSetFields.Add("処理ID")
            objSetValues.Add(intOperateID)

            strSetFields.Add("取消日時")
            objSetValues.Add(DBNull.Value)
        End If

        'アイテム項目の追加部
        Dim strValues() As String
        ' Each entry is a String() of two elements: the column name and a value already written as
        ' a SQL literal, both added as they are. For example {"不在証明書発行","1"} adds ",[不在証明書発行]" and
        ' ",1".
        For I As Integer = 0 To strEditList.Count - 1
            strValues = CType(strEditList(I), String())

            '項目部のセット
            strFieldSql &= ",[" & strValues(0) & "]"

            '値部のセット
            strValueSql &= "," & strValues(1)

            If bolSetData Then
                ' The SQL literal is parsed back into a typed value, so the value list stays in
                ' the same order as the column list.
                getSqlSaveVoteInfoReconstructValue(strValues(0), strValues(1), strSetFields, objSetValues)
            End If
        Next

        ' The same SQL text is placed in the statement and passed through the parser for the value
        ' list, where it becomes a date, a number or a raw string depending on its form.
        Dim strUpdateTime As String = AppGlobal.DB.GetServerNowSql
        '更新日時部のセット
        strFieldSql &= ",[UpdateTime],[UpdateUser])"
        strValueSql &= "," & strUpdateTime
        strValueSql &= "," & GetSqlStringValue(AppGlobal.User.UserID)
        strValueSql &= ");"
        If bolSetData Then
            getSqlSaveVoteInfoReconstructValue("UpdateTime", strUpdateTime, strSetFields, objSetValues)
            strSetFields.Add("UpdateUser")
            objSetValues.Add(AppGlobal.User.UserID)
        End If

        Return strFieldSql & strValueSql
    End Function

    ''' <summary>
    ''' 投票情報の更新部分を作成する
    ''' </summary>
    ''' <param name="strField">項目名</param>
    ''' <param name="strSqlValue">SQL文に適用すべき値</param>
    ''' <param name="strFields">項目名が格納された文字列配列</param>
    ''' <param name="objValues">値が格納されたオブジェクト配列</param>
    ''' <remarks></remarks>
    Private Sub getSqlSaveVoteInfoReconstructValue(ByRef strField As String, ByVal strSqlValue As String _
                                                   , ByRef strFields As ArrayList, ByRef objValues As ArrayList)
        ' With either list Nothing this does nothing, so non-Jet callers can call it freely.
        ' strSqlValue must not be empty, because Chars(0) is read next.
        If strFields Is Nothing Or objValues Is Nothing Then Exit Sub

        strFields.Add(strField)
        Dim bytSqlBefor As Char = strSqlValue.Chars(0)
        Dim bytSqlAfter As Char = strSqlValue.Chars(strSqlValue.Length - 1)
        ' Outer parentheses are peeled off one pair at a time while the text is longer than two
        ' characters. For example "((5))" becomes "(5)" and then "5", while "()" is left alone.
        Do While strSqlValue.Length > 2 And bytSqlBefor = "("c And bytSqlAfter = ")"c
            strSqlValue = strSqlValue.Substring(1, strSqlValue.Length - 2)
            bytSqlBefor = strSqlValue.Chars(0)
            bytSqlAfter = strSqlValue.Chars(strSqlValue.Length - 1)
        Loop
        ' NULL in any letter case becomes DBNull.
        If strSqlValue.ToUpper.Equals("NULL") Then
            objValues.Add(DBNull.Value)
            Exit Sub
        End If

        Dim cntVal As Integer
        Dim lngVal As Long
        Dim intVal As Integer
        Dim bytVal As Integer
        ' Three columns get a fixed type: 個人番号 is Long, 選挙ID is Int16 and 不在証明書発行 is Byte. When
        ' parsing fails, the value falls through to the general rules below, and converting a
        ' number above 255 to Byte throws.
        If strField.Equals("個人番号") Then
            'Long型
            lngVal = Long.MinValue
            If AppGlobal.Format.TryParseLong(strSqlValue, lngVal) Then
                objValues.Add(lngVal)
                Exit Sub
            End If

        ElseIf strField.Equals("選挙ID") Then
            'Short型
            intVal = Integer.MinValue
            If AppGlobal.Format.TryParseInteger(strSqlValue, intVal) Then
                objValues.Add(CType(intVal, Int16))
                Exit Sub
            End If

        ElseIf strField.Equals("不在証明書発行") Then
            'Byte型
            bytVal = Integer.MinValue
            If AppGlobal.Format.TryParseInteger(strSqlValue, bytVal) Then
                objValues.Add(CType(bytVal, Byte))
                Exit Sub
            End If

        End If

        'DateTime型
        If strSqlValue.Length > 1 And bytSqlBefor = "#"c And bytSqlAfter = "#"c Then
            Dim datSet As Date = Date.MinValue
            If AppGlobal.Format.TryParseDate(strSqlValue.Substring(1, strSqlValue.Length - 2), datSet) Then
                objValues.Add(datSet)
                Exit Sub
            End If
        End If

        'String型
        If strSqlValue.Length > 1 And bytSqlBefor = "'"c And bytSqlAfter = "'"c Then
            Dim strBefore As String = strSqlValue.Substring(1, strSqlValue.Length - 2)
            If strBefore.IndexOf("'") >= 0 Then
                strBefore = strBefore.Replace("''", "'")
            End If
            objValues.Add(strBefore)
            Exit Sub
        End If

        'Int型
        cntVal = Integer.MinValue
        If AppGlobal.Format.TryParseInteger(strSqlValue, cntVal) Then
            objValues.Add(cntVal)
            Exit Sub
        End If

        'その他(カンマ区切りなど)
        objValues.Add(strSqlValue)
    End Sub

    ''' <summary>
    ''' 指定された選挙IDと該当者の個人番号・名簿区分・執行日、及び品管更新の条件に一致する投票情報の更新文字列を返す
    ''' </summary>
    ''' <param name="strEditList">データセットの項目が格納された要素数2の文字列配列のリスト</param>
    ''' <param name="strWhereList">更新されるレコードに適用するWHERE句の条件</param>
    ''' <param name="objOldTime">項目の値を更新しようとしているデータセットから取得した古い更新日時</param>
    ''' <param name="objOldUser">項目の値を更新しようとしているデータセットから取得した古い更新者</param>
    ''' <returns>指定された選挙IDと該当者の個人番号・名簿区分・執行日、及び品管更新の条件に一致する投票情報の更新文字列</returns>
    ''' <remarks></remarks>
    Private Function getSqlUpdateVoteInfoText(ByRef strEditList As ArrayList, ByRef strWhereList As ArrayList, ByRef intElectionID As Integer, ByRef objOldTime As Object, ByRef objOldUser As Object _
                                              , ByRef strSetFields As ArrayList, ByRef objSetValues As ArrayList) As String
        '空データでは検査のやり直し
        Dim bolSetData As Boolean = False
        strSetFields = Nothing
        objSetValues = Nothing
        Select Case AppGlobal.DB.Kind
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                strSetFields = New ArrayList
                objSetValues = New ArrayList
                bolSetData = True
        End Select

        ' strEditList needs at least one entry, because only the first entry starts the statement
        ' with "UPDATE [投票情報] SET".
        Dim strSql As String = Nothing
        Dim strValues() As String
        For I As Integer = 0 To strEditList.Count - 1
            strValues = CType(strEditList(I), String())

            If I = 0 Then
                strSql = "UPDATE [投票情報] SET [" & strValues(0) & "]=" & strValues(1)
            Else
                strSql &= ",[" & strValues(0) & "]=" & strValues(1)
            End If

            ' The value list receives the SET values first, then UpdateTime and UpdateUser, then
            ' the four key values. The strWhereList conditions and the old UpdateTime and
            ' UpdateUser are not added.
            If bolSetData Then
                getSqlSaveVoteInfoReconstructValue(strValues(0), strValues(1), strSetFields, objSetValues)
            End If
        Next

        Dim strUpdateTime As String = AppGlobal.DB.GetServerNowSql
        '更新日時部のセット
        strSql &= ",[UpdateTime]=" & strUpdateTime
        strSql &= ",[UpdateUser]=" & GetSqlStringValue(AppGlobal.User.UserID)
        If bolSetData Then
            getSqlSaveVoteInfoReconstructValue("UpdateTime", strUpdateTime, strSetFields, objSetValues)
            strSetFields.Add("UpdateUser")
            objSetValues.Add(AppGlobal.User.UserID)
        End If

        ' The key conditions match the columns written by getSqlInsertVoteInfoText, so an update
        ' targets the row that statement creates.
        strSql &= " WHERE [投票情報].[個人番号]=" & KeyPersonNumber.ToString
        strSql &= " AND [投票情報].[名簿区分]='" & Replace(KeyListKindCode, "'", "''") & "'"
        strSql &= " AND [投票情報].[執行日]=" & GetSqlDayValue(KeyExecuteDay)
        strSql &= " AND [投票情報].[選挙ID]=" & intElectionID.ToString
        If bolSetData Then
            strSetFields.Add("個人番号")
            objSetValues.Add(KeyPersonNumber)

            strSetFields.Add("名簿区分")
            objSetValues.Add(KeyListKindCode)

            strSetFields.Add("執行日")
            objSetValues.Add(KeyExecuteDay)

            strSetFields.Add("選挙ID")
            objSetValues.Add(CType(intElectionID, Int16))
        End If

        Dim strWheres() As String
        ' strWhereList may be Nothing. Each entry is a pair of column and SQL literal. A column
        ' containing "." is written raw (for example "[投票情報].[X]"), and any other column is put in
        ' brackets.
        If strWhereList Is Nothing = False Then
            For I As Integer = 0 To strWhereList.Count - 1
                strWheres = CType(strWhereList(I), String())

                'エイリアス使用の場合は[]を使用しない
                If strWheres(0).IndexOf("."c) >= 0 Then
                    strSql &= " AND " & strWheres(0) & "=" & strWheres(1)

                Else
                    strSql &= " AND [" & strWheres(0) & "]=" & strWheres(1)
                End If
            Next
        End If

        '取消日時の条件追加 すでに取り消しデータは除外
        strSql &= " AND [投票情報].[取消日時] IS NULL"

        ' The row must still carry the UpdateTime and UpdateUser read earlier. If it was saved in
        ' between, no row matches and nothing is updated.
        strSql &= " AND [投票情報].[UpdateTime]=" & GetSqlDateTimeValue(GetDate(objOldTime))
        ' The comparison uses the values passed in, not the new ones set above, so objOldTime and
        ' objOldUser must come from the same read as the data being edited.
        strSql &= " AND [投票情報].[UpdateUser]=" & GetSqlStringValue(GetString(objOldUser)) & ";"
        ' The statement ends with ";".
        getSqlUpdateVoteInfoText = strSql
    End Function

#End Region

End Class
