' Fills the acceptance screen from a voter DataRow, keeps a companion Journal window in step with
' it, writes action-log entries describing the screen, records deputy details against votes
' already taken, and switches the election list between a wide and a narrow layout.
' showDataNumbers and showDataPersonal read the same row independently: each starts at True,
' returns False after showing an error box, and keeps whatever it filled before the failure.
' traceActionLog joins three parts: the window title plus operation name, the modifier/key
' combination, and an input dump. The input dump walks the control tree recursively and formats
' every entry as a Tab followed by 【name】value. updateDeputy runs only in the DATA state. It
' checks every ticked election first and only then writes, so one failing election means nothing
' is updated.
Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

    ''' <summary>
    ''' Mstバーコード項目 and Mstバーコード書式 are read as parallel arrays: the item kind at index i picks the
    ''' column and text box, and the format at the same index shapes the number. A kind not listed
    ''' below is ignored.
    ''' </summary>
    Private Function showDataNumbers(ByRef datVoter As DataRow, ByVal wBC As String, ByVal wEda As String) As Boolean

        showDataNumbers = True

        Dim wBook As Integer
        Dim i As Integer

        Try
            '(1)投票区コードの表示
            TxtPollsCode.Text = GetString(datVoter("投票区コード")).PadLeft(MstConstituency.DigitCodePolls, "0"c)

            '(2)入力項目の表示
            'バーコードが設定されていた場合
            For i = 0 To Mstバーコード項目.Length - 1
                Select Case Mstバーコード項目(i)
                    Case BarcodeItemKind.簿冊番号
                        wBook = GetInteger(datVoter("簿冊番号"))
                        ' A negative value leaves the text box as it was rather than clearing it.
                        If wBook >= 0 Then
                            TxtBookNum.Text = AppGlobal.Format.ToStringNumber(wBook, Mstバーコード書式(i))
                        End If

                    Case BarcodeItemKind.頁番号
                        wBook = GetInteger(datVoter("頁番号"))
                        If wBook >= 0 Then
                            TxtPageNum.Text = AppGlobal.Format.ToStringNumber(wBook, Mstバーコード書式(i))
                        End If

                    Case BarcodeItemKind.行番号
                        wBook = GetInteger(datVoter("行番号"))
                        If wBook >= 0 Then
                            TxtLineNum.Text = AppGlobal.Format.ToStringNumber(wBook, Mstバーコード書式(i))
                        End If

                    Case BarcodeItemKind.性別コード
                        wBook = GetInteger(datVoter("性別"))
                        If wBook >= 0 Then
                            TxtSexCode.Text = AppGlobal.Format.ToStringNumber(wBook, Mstバーコード書式(i))
                        End If

                    Case BarcodeItemKind.執行日ID
                        wBook = GetInteger(datVoter("執行日ID"))
                        If wBook >= 0 Then
                            ' Whatever the loop writes here is replaced after the loop, because
                            ' the execution-day ID is always set from wBC or wEda.
                            TxtExeDayID.Text = AppGlobal.Format.ToStringNumber(wBook, Mstバーコード書式(i))
                        End If

                End Select

            Next i

            'バーコードが設定されていた場合、執行日ＩＤは存在しているのでバーコードから求める
            If wBC.Length = 13 Then
                '執行日ID
                TxtExeDayID.Text = wBC.Substring(8, 2)
            Else
                ' With a 13-character barcode, the ID is the two characters at zero-based
                ' positions 8 and 9. Otherwise wEda is padded to two digits, so "5" becomes "05".
                TxtExeDayID.Text = wEda.PadLeft(2, "0"c)
            End If

        Catch ex As Exception
            ' Fields set before the failure keep their new values; only the return value signals
            ' the error.
            ShowErrorBox(AppGlobal.User, "検索結果の表示中にエラーが発生しました。", ex)
            showDataNumbers = False
        End Try

    End Function

    ''' <summary>
    ''' Shows name, age, sex and address from the row, and the date field under the conditions noted
    ''' below. Returns False after an error box if any step throws.
    ''' </summary>
    Private Function showDataPersonal(ByRef datVoter As DataRow) As Boolean

        showDataPersonal = True

        Dim Age As Integer
        Dim PollsCode As String
        Dim i As Integer
        Try
            PollsCode = GetString(datVoter("投票区コード"))
            ' Both names are looked up from the raw code, not from the zero-padded text shown in
            ' TxtPollsCode.
            LblPollsName.Text = MstConstituency.GetPollsName(PollsCode)
            LblCountingName.Text = MstConstituency.GetCountingNameFromPolls(PollsCode)

            'カナ氏名
            ' カナ表示の設定を確認
            Select Case AppGlobal.System.AcceptKanaText
                ' The HIRAGANA setting converts the kana name to full-width hiragana. Every other
                ' setting converts it to half-width katakana.
                Case AcceptKanaTextKind.HIRAGANA
                    'ひらがな
                    TxtNameKana.Text = StrConv(GetString(datVoter("カナ氏名")), VbStrConv.Wide Or VbStrConv.Hiragana)
                Case Else
                    '半角カタカナ
                    TxtNameKana.Text = StrConv(GetString(datVoter("カナ氏名")), VbStrConv.Katakana Or VbStrConv.Narrow)
            End Select
            '漢字氏名
            LblNameKanji.Text = GetString(datVoter("漢字氏名"))

            ' The birthday box is a search input, so it is cleared rather than filled from the
            ' row.
            TxtBirthday.Text = String.Empty
            ' Age is measured at the day after the saved system time when SystemBefore is set.
            ' Otherwise it is measured at the day after the row's 執行日.
            If AppGlobal.System.SystemBefore Then
                Age = GetDateIntAge(datVoter("生年月日"), SaveSystemTime.AddDays(1))
            Else
                Age = GetDateIntAge(datVoter("生年月日"), GetDate(datVoter("執行日")).AddDays(1))
            End If

            ' A negative age leaves the label unchanged instead of showing a negative number.
            If Not Age < 0 Then
                LblAge.Text = Age.ToString
            End If

            '性別
            Dim intSexCode As Integer = GetInteger(datVoter("性別"))
            'コードに対する性別を取得する
            For i = 0 To Mst性別.Length - 1
                ' The first entry whose Code matches wins. With no match LblSex keeps its previous
                ' text.
                If intSexCode = Mst性別(i).Code Then
                    LblSex.Text = Mst性別(i).Text
                    Exit For
                End If
            Next

            '住所1,2
            LblAddress1.Text = GetString(datVoter("現住所１"))
            LblAddress2.Text = GetString(datVoter("現住所２"))
            '個人番号
            TxtPersonNumber.Text = GetLong(datVoter("生年月日")).ToString.PadLeft(AppGlobal.System.PlacePersonNumber - 1, "0"c)

            ' The date field is filled only when SystemBefore is not set and the date check is
            ' skipped (Initialize locks the field then), only for these screen indexes, and only if
            ' the field exists.
            If AppGlobal.System.SystemBefore = False And AppGlobal.System.AcceptDateNoCheck Then
                If Me.Index = 200 Or Me.Index = 202 Or Me.Index = 203 Or Me.Index = 430 Or Me.Index = 420 Or Me.Index = 422 Or Me.Index = 423 Or Me.Index = 424 Or Me.Index = 421 Then
                    If TxtAcceptCheckDay IsNot Nothing Then
                        TxtAcceptCheckDay.Text = AppGlobal.Format.ToJP(GetDate(datVoter("執行日")))
                    End If
                End If
            End If

        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "検索結果の表示中にエラーが発生しました。", ex)
            showDataPersonal = False
        End Try

    End Function

    ''' <summary>
    ''' Any existing journal window is disposed first, so at most one instance is held in
    ''' mFormJournal. A False argument recentres this form over its owner. A True argument opens a
    ''' fresh journal window.
    ''' </summary>
    Private Sub showJournal(ByRef bolVisible As Boolean)

        'すでにジャーナル画面が存在する場合
        If mFormJournal IsNot Nothing Then
            'ジャーナル画面が破棄されていない場合
            If mFormJournal.IsDisposed = False Then
                'ジャーナル画面を閉じる
                mFormJournal.Dispose()
            End If
        End If
        ' The field is cleared even when the window was already disposed elsewhere, so no stale
        ' reference survives.
        mFormJournal = Nothing

        'ジャーナル画面を表示しない場合、
        If bolVisible = False Then
            '且つ親フォームが存在する場合、
            If Owner IsNot Nothing Then
                '自身を親フォームの中央に移動する
                Dim pointLeft As Integer = Owner.Left + ((Owner.Width - Me.Width) \ 2)
                ' Integer division centres the form. For example, owner Left 100 and Width 800
                ' with this form 600 wide gives 100 + (200 \ 2) = 200.
                Dim pointTop As Integer = Owner.Top + ((Owner.Height - Me.Height) \ 2)
                Me.SetDesktopLocation(pointLeft, pointTop)
            End If
        End If

        '表示要求の場合
        If bolVisible = True Then
            'ジャーナル印刷準備中の場合、
            If Journal.IsUsable = False Then
                'ジャーナル印刷画面を表示しない
                Return
            End If

            'ジャーナル印刷画面を表示する
            mFormJournal = New Journal(LblNameKanji.Font.FontFamily, Me)
            ' The journal receives the kanji label's font family and this form, and is owned by
            ' the same owner as this form.
            mFormJournal.Show(Owner)
            ' The journal is activated first and this form afterwards, so focus ends here. When
            ' IsUsable is False the early return skips that final Activate.
            mFormJournal.Activate()
        End If

        '自身をアクティブにする
        Activate()

    End Sub

    ''' <summary>画面のアクションログ出力処理(入力内容なし)
    ''' </summary>
    ''' <param name="strName">操作名称</param>
    ''' <param name="evtAction">操作が発生した際のイベントオブジェクト</param>
    Private Sub traceActionLog(ByRef strName As String, ByVal evtAction As System.EventArgs)

        ' Passes False, so the input fields are not included in the log.
        traceActionLog(strName, evtAction, False)

    End Sub

    ''' <summary>画面のアクションログ出力処理
    ''' </summary>
    ''' <param name="strName">操作名称</param>
    ''' <param name="evtAction">操作が発生した際のイベントオブジェクト</param>
    ''' <param name="isGetInput">入力項目の情報を取得する場合、True.それ以外の場合、False.</param>
    Private Sub traceActionLog(ByRef strName As String, ByVal evtAction As System.EventArgs, ByRef isGetInput As Boolean)

        ' With the flag off nothing is built or written.
        If TRACE_ACTION_LOG = False Then
            Return
        End If

        '操作分類
        ' 画面タイトル
        Dim strDispName As String = Me.Text
        ' An empty title logs the operation name alone; otherwise the name is appended after a
        ' space.
        If String.IsNullOrEmpty(strDispName) Then
            strDispName = strName
        Else
            strDispName = strDispName & " " & strName
        End If

        'キー押下状況
        Dim strInputKeyGroup As String = String.Empty
        ' Only keyboard events contribute a key description. Other EventArgs, or Nothing, give an
        ' empty key part.
        If evtAction IsNot Nothing Then
            If TypeOf evtAction Is System.Windows.Forms.KeyEventArgs Then
                Dim eKeyEvent As System.Windows.Forms.KeyEventArgs = DirectCast(evtAction, System.Windows.Forms.KeyEventArgs)

                ' Modifiers are joined with "+" in the fixed order Control, Alt, Shift, so
                ' Ctrl+Shift+F5 is logged as "Control+Shift+F5".
                If eKeyEvent.Control = True Then
                    strInputKeyGroup = Keys.Control.ToString
                End If
                If eKeyEvent.Alt = True Then
                    If strInputKeyGroup.Length > 0 Then
                        strInputKeyGroup = strInputKeyGroup & "+"
                    End If
                    strInputKeyGroup = strInputKeyGroup & Keys.Alt.ToString
                End If
                If eKeyEvent.Shift = True Then
                    If strInputKeyGroup.Length > 0 Then
                        strInputKeyGroup = strInputKeyGroup & "+"
                    End If
                    strInputKeyGroup = strInputKeyGroup & Keys.Shift.ToString
                End If

                Select Case eKeyEvent.KeyCode
                    ' When the pressed key is itself one of these modifier codes it is not
                    ' appended again; pressing Shift alone gives "Shift", not "Shift+ShiftKey".
                    Case Keys.Control, Keys.ControlKey, Keys.Alt, Keys.Shift, Keys.ShiftKey
                        '何もしない。
                    Case Else
                        If strInputKeyGroup.Length > 0 Then
                            strInputKeyGroup = strInputKeyGroup & "+"
                        End If
                        strInputKeyGroup = strInputKeyGroup & eKeyEvent.KeyCode.ToString
                End Select
            End If
        End If
        If String.IsNullOrEmpty(strInputKeyGroup) = False Then
            'キー押下状況
            strInputKeyGroup = "押下されたキーの種類" & ControlChars.Tab & strInputKeyGroup
        End If

        '入力情報を取得
        Dim strInputData As String = Me.traceActionLog_GetInputDataString(isGetInput)

        '操作結果メッセージを作成
        Dim strResult As String = Nothing
        ' strResult starts as Nothing, so the first non-empty part carries no leading CrLf and the
        ' key part always precedes the input dump.
        If String.IsNullOrEmpty(strInputKeyGroup) = False Then
            If String.IsNullOrEmpty(strResult) Then
                strResult = strInputKeyGroup
            Else
                strResult = strResult & ControlChars.CrLf & strInputKeyGroup
            End If
        End If
        ' The input dump always starts with the 選挙人の表示 header, so this branch always runs and the
        ' logged result is never empty.
        If String.IsNullOrEmpty(strInputData) = False Then
            If String.IsNullOrEmpty(strResult) Then
                strResult = strInputData
            Else
                strResult = strResult & ControlChars.CrLf & strInputData
            End If
        End If

        OutputFormActionLog(AppGlobal.User, strDispName, strResult)

    End Sub

    ''' <summary>画面上の入力項目の情報を取得
    ''' </summary>
    ''' <param name="isGetInput">入力項目の情報を取得する場合、True.それ以外の場合、False.</param>
    ''' <returns>入力項目の情報</returns>
    Private Function traceActionLog_GetInputDataString(ByRef isGetInput As Boolean) As String

        Dim strResult As String
        Dim strDispName As String
        Dim strDispValue As String

        '戻り値の初期化
        strResult = "選挙人の表示"

        ' Voter name, sex and polling area are listed only in the DATA state; in any other state a
        ' fixed "(表示なし)" marker is logged.
        If Me.State = FormAcceptStateKind.DATA Then
            '表示項目の情報
            strResult = traceActionLog_GetInputDataStringCreate(strResult, Me.LblHPollsName, Me.LblPollsName)
            strResult = traceActionLog_GetInputDataStringCreate(strResult, Me.LblHNameKanji, Me.LblNameKanji)
            strResult = traceActionLog_GetInputDataStringCreate(strResult, Me.LblHSex, Me.LblSex)
        Else
            strResult = strResult & ControlChars.Tab & "(表示なし)"
        End If

        ' The overload without isGetInput stops here, so only the displayed-voter part is logged.
        If isGetInput = False Then
            Return strResult
        End If

        '名簿番号の入力
        Dim strNameBook As String = String.Empty
        ' Only visible number fields are listed, and the 名簿番号の入力 heading is added only when at
        ' least one of them is visible.
        If Me.TxtPollsCode.Visible = True Then
            strNameBook = traceActionLog_GetInputDataStringCreate(strNameBook, Me.LblPollsCode, Me.TxtPollsCode)
        End If
        If Me.TxtBookNum.Visible = True Then
            strNameBook = traceActionLog_GetInputDataStringCreate(strNameBook, Me.LblBookNum, Me.TxtBookNum)
        End If
        If Me.TxtPageNum.Visible = True Then
            strNameBook = traceActionLog_GetInputDataStringCreate(strNameBook, Me.LblPageNum, Me.TxtPageNum)
        End If
        If Me.TxtLineNum.Visible = True Then
            strNameBook = traceActionLog_GetInputDataStringCreate(strNameBook, Me.LblLineNum, Me.TxtLineNum)
        End If
        If Me.TxtSexCode.Visible = True Then
            strNameBook = traceActionLog_GetInputDataStringCreate(strNameBook, Me.LblSexCode, Me.TxtSexCode)
        End If
        If Me.TxtExeDayID.Visible = True Then
            strNameBook = traceActionLog_GetInputDataStringCreate(strNameBook, Me.LblExeDayID, Me.TxtExeDayID)
        End If
        If String.IsNullOrEmpty(strNameBook) = False Then
            strResult = strResult & ControlChars.CrLf & "名簿番号の入力" & strNameBook
        End If

        '検索条件の入力
        strResult = strResult & ControlChars.CrLf & "検索条件の入力"
        strResult = traceActionLog_GetInputDataStringCreate(strResult, Me.LblHNameKana, Me.TxtNameKana)
        strResult = traceActionLog_GetInputDataStringCreate(strResult, Me.LblHBirthday, Me.TxtBirthday)

        '選挙の選択
        strResult = strResult & ControlChars.CrLf & "選挙の選択"
        '本人
        If Me.DgvElectionList.RowCount > 0 Then
            ' A hidden selection column is noted once, and each row is then logged as enabled/選択不可
            ' instead of enabled/選択あり or 選択なし.
            If Me.DgvElectionList.Columns.Item("colSelect").Visible = False Then
                strResult = strResult & ControlChars.Tab & "(選択列が表示されていません)"
            End If

            For Each dgvRow As DataGridViewRow In Me.DgvElectionList.Rows
                strDispName = CStr(dgvRow.Cells.Item("colElection").Value)
                strDispValue = CStr(dgvRow.Cells.Item("colEnabled").Value)
                If Me.DgvElectionList.Columns.Item("colSelect").Visible = True Then
                    Dim strSelectElection As String = "選択なし"
                    ' A selection cell whose value is Nothing is logged as 選択なし rather than being
                    ' converted.
                    If dgvRow.Cells.Item("colSelect").Value IsNot Nothing Then
                        If CBool(dgvRow.Cells.Item("colSelect").Value) Then
                            strSelectElection = "選択あり"
                        End If
                    End If
                    strDispValue = strDispValue & "/" & strSelectElection
                Else
                    strDispValue = strDispValue + "/" & "選択不可"
                End If

                strResult = traceActionLog_GetInputDataStringCreate(strResult, strDispName, strDispValue)
            Next
        Else
            strResult = strResult & ControlChars.Tab & "(選挙が表示されていません)"
        End If

        '受付(基本入力部)
        Dim strInputAcceptBase As String = String.Empty
        Dim ctrlControlScan As System.Windows.Forms.Control
        ' Everything inside PnlAccept is walked recursively and grouped under its own heading.
        For Each ctrlControlScan In Me.PnlAccept.Controls
            strInputAcceptBase = traceActionLog_GetInputDataStringOnControl(ctrlControlScan, strInputAcceptBase)
        Next
        If String.IsNullOrEmpty(strInputAcceptBase) = False Then
            strResult = strResult & ControlChars.CrLf & "受付関連の入力" & strInputAcceptBase
        End If

        'その他コントロール上の入力
        Dim strInputData As String = String.Empty
        Dim ctrlControlScan2 As System.Windows.Forms.Control
        For Each ctrlControlScan2 In Me.Controls
            ' Function button sets and the panels and grid handled above or not meant for input
            ' are skipped, so the remaining top-level controls are not logged twice.
            If (TypeOf ctrlControlScan2 Is FunctionButtonSet) = False _
                    AndAlso ctrlControlScan2.Equals(Me.PnlTitle) = False _
                    AndAlso ctrlControlScan2.Equals(Me.PnlNumber) = False _
                    AndAlso ctrlControlScan2.Equals(Me.PnlPersonal) = False _
                    AndAlso ctrlControlScan2.Equals(Me.DgvElectionList) = False _
                    AndAlso ctrlControlScan2.Equals(Me.PnlDetails) = False _
                    AndAlso ctrlControlScan2.Equals(Me.PnlHomeDeputy) = False _
                    AndAlso ctrlControlScan2.Equals(Me.PnlAccept) = False Then
                strInputData = traceActionLog_GetInputDataStringOnControl(ctrlControlScan2, strInputData)

            End If
        Next
        If String.IsNullOrEmpty(strInputData) = False Then
            strResult = strResult & ControlChars.CrLf & "その他の入力" & ControlChars.Tab & strInputData
        End If

        Return strResult

    End Function

    ''' <summary>画面上の入力項目の情報を取得
    ''' </summary>
    ''' <param name="strResult">対象文字列</param>
    ''' <param name="strName">対象項目名称</param>
    ''' <param name="strValue">対象項目の値</param>
    ''' <returns>結果文字列</returns>
    Private Function traceActionLog_GetInputDataStringCreate(ByRef strResult As String, _
            ByRef strName As String, ByRef strValue As String) As String
        'ログ出力(入力項目の場合)
        Return strResult & ControlChars.Tab & "【" & strName & "】" & strValue
    End Function

    ''' <summary>画面上の入力項目の情報を取得
    ''' </summary>
    ''' <param name="cntName">対象項目名のコントロール</param>
    ''' <param name="cntValue">対象項目の値のコントロール</param>
    ''' <returns>結果文字列</returns>
    Private Function traceActionLog_GetInputDataStringCreate(ByRef strResult As String, _
            ByVal cntName As Control, ByVal cntValue As Control) As String

        ' Without a label control, the value control's Name stands in as the item name. Label text
        ' has line breaks removed and is trimmed.
        Dim strName As String
        If cntName Is Nothing Then
            strName = cntValue.Name
        Else
            strName = cntName.Text.Replace(ControlChars.CrLf, String.Empty).Trim()
        End If

        Dim strValue As String
        ' Radio buttons and check boxes log their checked state instead of their text. An empty
        ' combo box logs "(未選択)" and any other empty control logs "(未入力)". cntValue must not be
        ' Nothing.
        If TypeOf cntValue Is RadioButton Then
            If DirectCast(cntValue, RadioButton).Checked Then
                strValue = "選択"
            Else
                strValue = "未選択"
            End If
        ElseIf TypeOf cntValue Is CheckBox Then
            If DirectCast(cntValue, CheckBox).Checked Then
                strValue = "選択"
            Else
                strValue = "未選択"
            End If
        Else
            If String.IsNullOrEmpty(cntValue.Text) Then
                If TypeOf cntValue Is ComboBox Then
                    strValue = "(未選択)"
                Else
                    strValue = "(未入力)"
                End If
            Else
                strValue = cntValue.Text
            End If
        End If

        Return traceActionLog_GetInputDataStringCreate(strResult, strName, strValue)

    End Function

    ''' <summary>コントロール上の入力項目の情報を取得
    ''' </summary>
    ''' <param name="cntTarget">対象のコントロール</param>
    ''' <param name="strResult">結果文字列</param>
    ''' <returns>結果文字列</returns>
    Private Function traceActionLog_GetInputDataStringOnControl(ByRef cntTarget As Control, ByRef strResult As String) As String

        '表示されていない場合は対象外
        If cntTarget.Visible = False Then
            ' A hidden control is skipped together with all of its children.
            Return strResult
        End If

        '対象コントロールの種別に応じて処理
        If TypeOf cntTarget Is TextBox Then
            'テキストボックスの場合、
            Dim lblName As Control = Nothing
            If cntTarget.Parent IsNot Nothing Then
                '対象コントロールが含まれるコントロール中の対象コントロール名に対応する項目名コントロールが存在するか？
                Dim cntControlName As Control = cntTarget.Parent.Controls.Item("LblH" & cntTarget.Name.Substring(3, cntTarget.Name.Length - 3))
                If cntControlName IsNot Nothing Then
                    '存在した場合、
                    If TypeOf cntControlName Is Label Then
                        '表示可能なラベルの場合、ラベルから情報を取得
                        lblName = cntControlName
                    End If
                End If
            End If

            'ログ出力(入力項目の場合)
            Return traceActionLog_GetInputDataStringCreate(strResult, lblName, cntTarget)

        ElseIf TypeOf cntTarget Is ComboBox Then
            'コンボボックスの場合、
            Dim lblName As Control = Nothing
            If cntTarget.Parent IsNot Nothing Then
                '対象コントロールが含まれるコントロール中の対象コントロール名に対応する項目名コントロールが存在するか？
                Dim cntControlName As Control = cntTarget.Parent.Controls.Item("LblH" & cntTarget.Name.Substring(3, cntTarget.Name.Length - 3))
                If cntControlName IsNot Nothing Then
                    '存在した場合、
                    If TypeOf cntControlName Is Label Then
                        '表示可能なラベルの場合、ラベルから情報を取得
                        lblName = cntControlName
                    End If
                End If
            End If

            'ログ出力(入力項目の場合)
            Return traceActionLog_GetInputDataStringCreate(strResult, lblName, cntTarget)

        ElseIf TypeOf cntTarget Is RadioButton Then
            'ラジオボタンの場合、
            Return traceActionLog_GetInputDataStringCreate(strResult, cntTarget, cntTarget)

        ElseIf TypeOf cntTarget Is CheckBox Then
            'チェックボックスの場合、
            Return traceActionLog_GetInputDataStringCreate(strResult, cntTarget, cntTarget)

        End If

        'その他のコントロールの場合
        'コントロールの子コントロール情報を下位に向かって探索
        Dim ctrlControlScan As System.Windows.Forms.Control
        ' Any other control contributes only through its children. Containers such as group boxes
        ' are searched downward, while leaf controls like labels add nothing.
        For Each ctrlControlScan In cntTarget.Controls
            strResult = traceActionLog_GetInputDataStringOnControl(ctrlControlScan, strResult)
        Next

        Return strResult

    End Function

    ''' <summary>
    ''' Writes deputy reason and helper names onto the ticked elections whose current vote record
    ''' has 投票方法 "3". Returns True only after the update and the completion message.
    ''' </summary>
    Private Function updateDeputy() As Boolean

        ' Outside the DATA state it returns False without any message.
        If Me.State <> FormAcceptStateKind.DATA Then
            Return False
        End If

        ' Column 0 is the tick column; when it is hidden, deputy registration is refused on this
        ' screen.
        If DgvElectionList.Columns(0).Visible = False Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF代理登録不可画面)
            Return False

        ElseIf DataVoteInfo.Rows.Count < 1 Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF代理投票未実行)
            Return False
        End If

        ' The form stays disabled with a wait cursor until the end of the method.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        Dim result As Boolean = True

        Dim index As New ArrayList()
        ' Commits a tick still being edited, so the cell values read below include it.
        DgvElectionList.CommitEdit(Nothing)

        Dim i As Integer
        For i = 0 To DgvElectionList.Rows.Count - 1
            If DirectCast(DgvElectionList.Rows(i).Cells.Item(0).Value, Boolean) = False Then
                Continue For
            End If

            ' Grid row i and ElectionInfo(i) are assumed to describe the same election.
            Dim electionId As Integer = DirectCast(ElectionInfo(i), ElectionData).ID

            ' For election ID 12 the filter is "[選挙ID]=12 AND [取消日時] IS NULL", which matches only
            ' records that have not been cancelled.
            Dim filter As String = "[選挙ID]=" & electionId.ToString & " AND [取消日時] IS NULL"
            Try
                Dim rows As DataRow() = DataVoteInfo.Select(filter)
                If rows.Length < 1 Then
                    AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF代理投票済未選択)
                    result = False
                End If

                If result Then

                    ' Only the first matching record is checked for voting method "3".
                    Dim voteKind As String = GetString(rows(0)("投票方法"))
                    If Not voteKind.Equals("3") Then
                        AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF代理投票済未選択)
                        result = False
                    End If

                End If


                If result Then
                    index.Add(i)
                End If

                rows = Nothing

            Catch ex As Exception
                ShowErrorBox(AppGlobal.User, "投票情報の確認中にエラーが発生しました。", ex, filter)
                result = False
            End Try

            ' The first election that fails stops the loop. Because writing happens later, no
            ' election is updated in that case.
            If result = False Then
                Exit For
            End If
        Next

        ' If no row is ticked, the same "not selected" message is shown and nothing is written.
        If result AndAlso index.Count < 1 Then
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF代理投票済未選択)
            result = False
        End If


        If result Then

            ' The deputy fields are cleared before the dialog, so values left over from an earlier
            ' call cannot pass as new input.
            Me.DeputyCode = Nothing
            Me.DeputyName(0) = Nothing
            Me.DeputyName(1) = Nothing

            result = AcceptGetDeputy(Me, "3", False)

            ' If all three are still Nothing after the dialog, the method returns False without a
            ' message.
            If Me.DeputyCode Is Nothing AndAlso Me.DeputyName(0) Is Nothing AndAlso Me.DeputyName(1) Is Nothing Then
                result = False
            End If

        End If

        If result Then
            Dim updateValue As ArrayList = New ArrayList()
            If Me.DeputyCode IsNot Nothing Then
                ' Only values actually entered are written. Each entry pairs a column name with
                ' its SQL literal.
                updateValue.Add(New String() {"代理事由", GetSqlStringValue(Me.DeputyCode)})
            End If
            If Me.DeputyName(0) IsNot Nothing Then
                updateValue.Add(New String() {"代理補助者氏名１", GetSqlStringValue(Me.DeputyName(0))})
            End If
            If Me.DeputyName(1) IsNot Nothing Then
                updateValue.Add(New String() {"代理補助者氏名２", GetSqlStringValue(Me.DeputyName(1))})
            End If

            Dim updateSecret As ArrayList = New ArrayList()
            ' The second list sets 投票方法 to "3" on the same rows, given by the collected grid
            ' indexes.
            updateSecret.Add(New String() {"投票方法", GetSqlStringValue("3")})

            result = AcceptUpdateData(index, updateValue, updateSecret)

            updateValue.Clear()
            updateSecret.Clear()

            updateValue = Nothing
            updateSecret = Nothing
        End If

        index.Clear()
        index = Nothing

        If result Then
            ' The completion message appears only when every step succeeded.
            AppGlobal.Msg.Show(Me, MessageID.ACCEPTINF受付完了代理)
        End If

        ' Cursor and enabled state are restored whether or not the update succeeded.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True

        Return result

    End Function

    Private Sub wideElectionList(ByRef bolWide As Boolean)

        ' Wide mode hides the accept panel and stretches the grid up to the left edge of the
        ' narrow button.
        If bolWide = True Then

            PnlAccept.Visible = False

            DgvElectionList.Width = BtnElectionListNarrow.Left - DgvElectionList.Left
            BtnElectionListNarrow.Visible = True
            BtnElectionListWide.Visible = False

        Else

            PnlAccept.Visible = True

            ' In narrow mode the grid stops at the wide button when that button is enabled.
            ' Otherwise the grid also covers the button's area and the button is hidden. For
            ' example, grid Left 10 and button Left 700 with Width 30 gives width 690, or 720 when
            ' disabled.
            If BtnElectionListWide.Enabled = True Then
                DgvElectionList.Width = BtnElectionListWide.Left - DgvElectionList.Left
                BtnElectionListWide.Visible = True
            Else
                DgvElectionList.Width = BtnElectionListWide.Left + BtnElectionListWide.Width - DgvElectionList.Left
                BtnElectionListWide.Visible = False
            End If

            BtnElectionListNarrow.Visible = False

        End If

    End Sub

End Class
