' Sets up and drives the voter acceptance form. At setup it lays out the number entry fields from
' left to right according to which captions the system settings supply, sizes caption fonts from
' label width and screen DPI, and sets the personal, status and title areas. A voter search runs a
' person query, lets the user choose among several hits in a selection dialog, loads the change,
' ticket and vote tables for the chosen voter's key, shows them, and only then stores copies as
' the form's current key and data. Key events are passed to the form's buttons, and the Tab/Enter
' focus options are pushed down the control tree. Several routines return early when the global
' system settings, terminal, database or format helper are absent.
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices

Partial Public Class FormBasisAccept
    Inherits FormBasisAcceptBase

#Region "封入事項欄の初期化"
    Private Sub initializeNumberPanel()

        ' Cleared so that the checks below, in which the first visible field claims the barcode
        ' role, start from nothing on every call.
        mTxtBarcode = Nothing
        mTxtListNumberEnd = Nothing
        mLblMemo1 = Nothing
        mLblMemo2 = Nothing

        ' Without system settings no layout is done: the barcode input and list end fall back to
        ' the polls-code and execution-day boxes, and no memo click handlers are attached.
        If AppGlobal.System Is Nothing Then
            mTxtBarcode = TxtPollsCode
            mTxtListNumberEnd = TxtExeDayID
            Return
        End If

        Dim g As Graphics = Me.CreateGraphics
        Dim dblConvert As Double

        ' Factor that converts pixels to points, used by the font sizing helper; at 96 DPI it is
        ' 96/72, about 1.333.
        dblConvert = g.DpiX / 72
        g.Dispose()
        g = Nothing


        ' Pixel gap between neighbouring field columns; intLeft advances by each visible box's
        ' width plus this gap.
        Const dblMargin As Integer = 6

        Dim intLeft As Integer
        Dim bolVisible As Boolean

        intLeft = TxtPollsCode.Left
        ' A field is shown only when its caption text is configured (not Nothing). Each of the six
        ' blocks follows the same steps: place the field, set and size its caption, advance
        ' intLeft, take the barcode role if it is still free, and become the current list end.
        bolVisible = Not AppGlobal.System.AcceptTextVote Is Nothing
        initializeNumberPanelPubPartsSet(bolVisible, intLeft, TxtPollsCode, LblIcoPollsCode, LblPollsCode)
        If bolVisible Then
            LblPollsCode.Text = AppGlobal.System.AcceptTextVote
            initializeNumberPanelSetNumberFont(LblPollsCode, dblConvert)
            intLeft += TxtPollsCode.Width + dblMargin
            ' Only the first visible field becomes the barcode input and supplies the memo click
            ' labels, because later blocks find mTxtBarcode already set.
            If mTxtBarcode Is Nothing Then
                mTxtBarcode = TxtPollsCode
                mLblMemo1 = LblPollsCode
                mLblMemo2 = LblIcoPollsCode
            End If
            ' Each later visible field overwrites this, so after all six blocks it holds the
            ' rightmost visible box.
            mTxtListNumberEnd = TxtPollsCode
        End If

        bolVisible = Not AppGlobal.System.AcceptTextBook Is Nothing
        initializeNumberPanelPubPartsSet(bolVisible, intLeft, TxtBookNum, LblIcoBookNum, LblBookNum)
        If bolVisible Then
            LblBookNum.Text = AppGlobal.System.AcceptTextBook
            initializeNumberPanelSetNumberFont(LblBookNum, dblConvert)
            intLeft += TxtBookNum.Width + dblMargin
            If mTxtBarcode Is Nothing Then
                mTxtBarcode = TxtBookNum
                mLblMemo1 = LblBookNum
                mLblMemo2 = LblIcoBookNum
            End If
            mTxtListNumberEnd = TxtBookNum
        End If

        bolVisible = Not AppGlobal.System.AcceptTextPage Is Nothing
        initializeNumberPanelPubPartsSet(bolVisible, intLeft, TxtPageNum, LblIcoPageNum, LblPageNum)
        If bolVisible Then
            LblPageNum.Text = AppGlobal.System.AcceptTextPage
            initializeNumberPanelSetNumberFont(LblPageNum, dblConvert)
            intLeft += TxtPageNum.Width + dblMargin
            If mTxtBarcode Is Nothing Then
                mTxtBarcode = TxtPageNum
                mLblMemo1 = LblPageNum
                mLblMemo2 = LblIcoPageNum
            End If
            mTxtListNumberEnd = TxtPageNum
        End If

        bolVisible = Not AppGlobal.System.AcceptTextLine Is Nothing
        initializeNumberPanelPubPartsSet(bolVisible, intLeft, TxtLineNum, LblIcoLineNum, LblLineNum)
        If bolVisible Then
            LblLineNum.Text = AppGlobal.System.AcceptTextLine
            initializeNumberPanelSetNumberFont(LblLineNum, dblConvert)
            intLeft += TxtLineNum.Width + dblMargin
            If mTxtBarcode Is Nothing Then
                mTxtBarcode = TxtLineNum
                mLblMemo1 = LblLineNum
                mLblMemo2 = LblIcoLineNum
            End If
            mTxtListNumberEnd = TxtLineNum
        End If

        bolVisible = Not AppGlobal.System.AcceptTextSex Is Nothing
        initializeNumberPanelPubPartsSet(bolVisible, intLeft, TxtSexCode, LblIcoSexCode, LblSexCode)
        If bolVisible Then
            LblSexCode.Text = AppGlobal.System.AcceptTextSex
            initializeNumberPanelSetNumberFont(LblSexCode, dblConvert)
            intLeft += TxtSexCode.Width + dblMargin
            If mTxtBarcode Is Nothing Then
                mTxtBarcode = TxtSexCode
                mLblMemo1 = LblSexCode
                mLblMemo2 = LblIcoSexCode
            End If
            mTxtListNumberEnd = TxtSexCode
        End If

        bolVisible = Not AppGlobal.System.AcceptTextElect Is Nothing
        initializeNumberPanelPubPartsSet(bolVisible, intLeft, TxtExeDayID, LblIcoExeDayID, LblExeDayID)
        If bolVisible Then
            LblExeDayID.Text = AppGlobal.System.AcceptTextElect
            initializeNumberPanelSetNumberFont(LblExeDayID, dblConvert)
            intLeft += TxtExeDayID.Width + dblMargin
            If mTxtBarcode Is Nothing Then
                mTxtBarcode = TxtExeDayID
                mLblMemo1 = LblExeDayID
                mLblMemo2 = LblIcoExeDayID
            End If
            mTxtListNumberEnd = TxtExeDayID
        End If

        ' When no field is visible, the heading label becomes the memo click target instead.
        If (mLblMemo1 Is Nothing And mLblMemo2 Is Nothing) Then
            mLblMemo1 = LblHPollsName
        End If
        If (Not mLblMemo1 Is Nothing) Then
            AddHandler mLblMemo1.Click, AddressOf LblMemo_Click
        End If
        If (Not mLblMemo2 Is Nothing) Then
            AddHandler mLblMemo2.Click, AddressOf LblMemo_Click
        End If

    End Sub
    ''' <summary>
    ''' Puts the icon at intLeft with the caption just to its right, then stretches the caption so
    ''' its right edge lines up with the input box's right edge. Example: box Left 100 and Width 80
    ''' with icon Width 20 gives caption Left 120 and Width 60. Visibility is always applied, but
    ''' hidden fields keep their old positions.
    ''' </summary>
    Private Sub initializeNumberPanelPubPartsSet(ByRef bolVisible As Boolean,
                                                 ByRef intLeft As Integer,
                                                 ByRef txtInput As ControlBasisTextbox,
                                                 ByRef lblIcon As Label,
                                                 ByRef lblCaption As Label)

        If bolVisible Then
            txtInput.Left = intLeft
            lblIcon.Left = intLeft
            lblCaption.Left = lblIcon.Left + lblIcon.Width
            lblCaption.Width = txtInput.Left + txtInput.Width - lblCaption.Left
        End If

        txtInput.Visible = bolVisible
        lblIcon.Visible = bolVisible
        lblCaption.Visible = bolVisible

    End Sub
    ''' <summary>
    ''' Gives each character about 80% of its share of the label width, converts that to points and
    ''' caps the result at 14. Example at 96 DPI: a 90-pixel label with 5 characters gives floor(18)
    ''' × 0.8 = 14.4 px, then 14.4 / 1.333 = 10.8, floored to 10 pt.
    ''' </summary>
    Private Sub initializeNumberPanelSetNumberFont(ByRef lblCaption As Label, ByRef dblConvert As Double)

        ' A caption of Nothing keeps its current font.
        If lblCaption.Text Is Nothing Then
            Return
        End If

        Dim fontSize As Double = Math.Floor(lblCaption.ClientRectangle.Width / lblCaption.Text.Length) * 0.8
        Dim resultSize As Single = Math.Floor(fontSize / dblConvert)

        If resultSize > 14 Then
            resultSize = 14
        End If

        lblCaption.Font = New Font(lblCaption.Font.Name, resultSize, lblCaption.Font.Style)

    End Sub
#End Region

#Region "個人情報欄のレイアウトを初期化"
    ''' <summary>
    ''' The counting-district labels appear only when the settings report plural wards. Otherwise
    ''' the polls-name label is widened to the kana-name box's width. Missing settings count as no
    ''' plural wards.
    ''' </summary>
    Private Sub initializePersonalPanel()
        Dim bolPluralWard As Boolean = False
        If Not AppGlobal.System Is Nothing Then
            bolPluralWard = AppGlobal.System.PluralWard
        End If
        LblCountingName.Visible = bolPluralWard
        LblHCountingName.Visible = bolPluralWard
        If Not bolPluralWard Then
            LblPollsName.Width = TxtNameKana.Width
        End If
    End Sub
#End Region

#Region "情報欄のレイアウトを初期化"
    ''' <summary>
    ''' The printer text is set only on forms that print labels, and reads as use or no-use
    ''' according to PrintLabel. The hand cursor appears only when mChangePrintLabelEnable is set.
    ''' </summary>
    Private Sub initializeStatusBar()
        LblPrinter.Text = String.Empty
        If (PrintLabelForm) Then
            If (PrintLabel) Then
                LblPrinter.Text = PRINT_LABEL_USE
            Else
                LblPrinter.Text = PRINT_LABEL_NOUSE
            End If
        End If
        If (mChangePrintLabelEnable) Then
            LblPrinter.Cursor = Cursors.Hand
        Else
            LblPrinter.Cursor = Cursors.Arrow
        End If
    End Sub
#End Region

#Region "見出しパネルのレイアウト周り処理"
    ''' <summary>
    ''' If the system settings, terminal, database or Format helper is missing, the title panel is
    ''' left exactly as it was.
    ''' </summary>
    Private Sub initializeTitlePanel(ByRef intFormIndex As Integer)

        If AppGlobal.System Is Nothing Then
            Exit Sub
        End If
        If terminal Is Nothing Then
            Exit Sub
        End If
        If DB Is Nothing Then
            Exit Sub
        End If
        If Format Is Nothing Then
            Exit Sub
        End If

        PnlTitle.Left = ClientRectangle.Left
        PnlTitle.Width = ClientRectangle.Width

        Dim strImageDirectory As String
        ' The title image is loaded from the Accept folder under IMAGE_DIRECTORY beside the
        ' executable. Its file name is IMAGE_FILE_TITLE, then the form index formatted with "000",
        ' then IMAGE_FILE_EXT.
        strImageDirectory = IO.Path.Combine(Application.StartupPath, IO.Path.Combine(IMAGE_DIRECTORY, "Accept"))

        ' Any failure to load the image falls back to the plain text title label.
        Try
            PnlTitle.BackgroundImage = Image.FromFile(IO.Path.Combine(strImageDirectory, _
                                                                      IMAGE_FILE_TITLE & Format.ToStringNumber(intFormIndex, "000") & IMAGE_FILE_EXT))
            LblTitle.Visible = False
        Catch ex As Exception
            PnlTitle.BackgroundImage = Nothing
            LblTitle.Visible = True
        End Try

        Dim strMachinePutPlace As String
        strMachinePutPlace = String.Empty
        If Not MstConstituency Is Nothing Then
            ' Form indexes in the 200s show the polling place name unless SystemBefore is set;
            ' every other case shows the accept place name. Example: index 210 gives 210 \ 100 =
            ' 2.
            If Not AppGlobal.System.SystemBefore And (intFormIndex \ 100 = 2) Then
                strMachinePutPlace = MstConstituency.GetPollsName(terminal.PollsCode)
            Else
                strMachinePutPlace = MstConstituency.GetAcceptName(terminal.AcceptPlaceCode)
            End If
        End If
        LblMachinePutPlace.Text = strMachinePutPlace

        ' The format string is reset on every call, and TimNow is enabled only after the clock
        ' label has its first value.
        FORMAT_TILE_NOW = "gy年M月d日" & Chr(32) & "HH:mm"
        LblNow.Text = Format.ToJP(NowDateTime, FORMAT_TILE_NOW)
        TimNow.Enabled = True

    End Sub
#End Region

#Region "変更確定時の印刷機能が起動可能かのチェック"
    ''' <summary>
    ''' Checks in this order: a form that does not print labels gives False; PrintLabel already on
    ''' gives True; a missing terminal or an empty layout name gives False. After that, indexes
    ''' 100–199 need an oath label kind other than NONE, and index 400 or 410–419 is allowed.
    ''' Example: 415 \ 10 = 41 gives True, while 420 falls through to False.
    ''' </summary>
    Private Function isChangePrintLabelEnable() As Boolean
        If Not PrintLabelForm Then
            Return False
        ElseIf PrintLabel Then
            Return True
        ElseIf terminal Is Nothing Then
            Return False
        ElseIf String.IsNullOrEmpty(LabelLayoutName) Then
            Return False
        Else
            If Index \ 100 = 1 Then

                If PrintOathLabel = OathLabelKind.NONE Then
                    Return False
                Else
                    Return True
                End If

            ElseIf (Index = 400) Or (Index \ 10 = 41) Then

                Return True

            End If

        End If

        Return False
    End Function
#End Region

#Region "各コントロールへのキーイベントの伝達"
    ''' <summary>
    ''' Sends the key event to the fixed buttons and every function button, then through the details
    ''' and accept panels.
    ''' </summary>
    Private Sub noticeKeyEvent(ByRef evtKey As KeyEventArgs)

        BtnSearch.SetFormKeyEvent(evtKey)
        BtnAccept.SetFormKeyEvent(evtKey)
        BtnFamily.SetFormKeyEvent(evtKey)
        BtnHomeDeputyClose.SetFormKeyEvent(evtKey)
        BtnElectionListWide.SetFormKeyEvent(evtKey)
        BtnElectionListNarrow.SetFormKeyEvent(evtKey)

        Dim intSearch As Integer

        For intSearch = 0 To FunctionButtons.F.Count - 1
            FunctionButtons.F(intSearch).SetFormKeyEvent(evtKey)
        Next

        noticeKeyEvent(PnlDetails, evtKey)
        noticeKeyEvent(PnlAccept, evtKey)

    End Sub
    ''' <summary>
    ''' Walks the control tree. Buttons are notified and are not descended into, while every other
    ''' control is searched recursively. BtnFamily and BtnAccept are skipped here because the first
    ''' overload already notified them.
    ''' </summary>
    Private Sub noticeKeyEvent(ByRef cntParent As Control, ByRef evtKey As KeyEventArgs)

        Dim cntCurrent As Control

        For Each cntCurrent In cntParent.Controls
            If TypeOf cntCurrent Is ControlBasisButton Then
                If Not cntCurrent.Equals(BtnFamily) And Not cntCurrent.Equals(BtnAccept) Then
                    DirectCast(cntCurrent, ControlBasisButton).SetFormKeyEvent(evtKey)
                End If
            Else
                noticeKeyEvent(cntCurrent, evtKey)
            End If
        Next

    End Sub
#End Region

#Region "検索からやり直し"
    ''' <summary>
    ''' When voter info was saved locally, the form redraws from the data it already holds instead
    ''' of querying again. Otherwise the search is rerun. The flag is cleared either way, so the
    ''' next refresh queries again.
    ''' </summary>
    Private Sub refreshShow()

        If Not mSavedLocalVoterInfo Then
            SearchAgain(False, False, False)
        Else
            showData(False, DataVoter, DataChanges, DataVoteInfo, DataTicket, False, Integer.MinValue, False)
            Me.Refresh()
        End If

        mSavedLocalVoterInfo = False

    End Sub
#End Region

#Region "メインデータ検索処理"
    Private Function searchVoter(ByRef strSqlWhere As String, _
                                 ByRef strSqlOrder As String, _
                                 ByRef bolShowMessageBox As Boolean, _
                                 ByRef bolAddLog As Boolean) As Boolean
        ' Convenience form: limit applied, no default ID, and neither family-only nor barcode-only
        ' mode.
        Return searchVoter(strSqlWhere, strSqlOrder, bolShowMessageBox, bolAddLog, True, Integer.MinValue, False, False)
    End Function
    ''' <summary>
    ''' Returns True only when one voter is settled, either directly or through the selection
    ''' dialog, its three detail tables load and showData succeeds. Each stage runs only while
    ''' bolContinue is still True, so the first failure skips the later stages, but the cleanup and
    ''' cursor reset at the end always run.
    ''' </summary>
    Private Function searchVoter(ByRef strSqlWhere As String, _
                                 ByRef strSqlOrder As String, _
                                 ByRef bolShowMessageBox As Boolean, _
                                 ByRef bolAddLog As Boolean, _
                                 ByRef bolUseLimit As Boolean, _
                                 ByRef intDefaultID As Integer, _
                                 ByRef isOnlyFamilyCode As Boolean, _
                                 ByRef isOnlyBarcode As Boolean) As Boolean

        If DB Is Nothing Then
            ShowErrorBox(User, "データベース接続用クラスが準備されていません。")
            Return False
        ElseIf Not DB.IsCreated Then
            ShowErrorBox(User, "データベース接続が行われていません。")
            Return False
        End If

        Dim bolContinue As Boolean = True

        'データベースからの情報を取り出す
        'データベースにある個人情報の取り出し
        'データが一件見つかったら閲覧者の情報としてセットする
        '見つからない場合は警告を表示する
        'データベースにある変更情報の取り出し
        'データベースにある投票情報の取り出し

        Dim intPollsPersonID As Long = Long.MinValue
        Dim strListKindCode As String = String.Empty
        Dim datExeDay As Date = Date.MinValue
        Dim lngFamilyCode As Long = Long.MinValue

        ' The form stays disabled with a wait cursor during the queries and is re-enabled at the
        ' end whatever the outcome.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        Dim intSearchPersonMax As Integer

        intSearchPersonMax = GetSearchPersonMax(bolUseLimit)

        '対象となる基本情報を取り出す
        Dim strSqlQuery As String

        strSqlQuery = GetSearchPersonSql(intSearchPersonMax, strSqlWhere, strSqlOrder)

        Dim dtbPerson As DataTable

        dtbPerson = Nothing

        Try
            dtbPerson = DB.GetDataTable(strSqlQuery)
            ' A row count above intSearchPersonMax is reported as too many matches and stops the
            ' search.
            If dtbPerson.Rows.Count > intSearchPersonMax Then
                Msg.Show(Me, MessageID.SEARCHINF抽出件数過多, intSearchPersonMax.ToString)
                bolContinue = False
            ElseIf dtbPerson.Rows.Count < 1 Then
                If isOnlyBarcode Then
                    Msg.Show(Me, MessageID.SEARCHINF抽出なしバーコード)
                Else
                    Msg.Show(Me, MessageID.SEARCHINF抽出なし)
                End If
                bolContinue = False

            ElseIf dtbPerson.Rows.Count = 1 And isOnlyFamilyCode And (KeyPersonNumber <> Long.MinValue) Then
                If GetLong(dtbPerson.Rows(0)("個人番号")) = KeyPersonNumber Then
                    Msg.Show(Me, MessageID.SEARCHINF抽出なし単身世帯)
                    bolContinue = False
                End If
            End If
        Catch ex As MessageDialogErrorException
            ShowErrorBox(User, "有権者の検索中にエラーが発生しました。", ex, strSqlQuery)
            bolContinue = False
        Catch ex As Exception
            ShowErrorBox(User, "検索中にエラーが発生しました。", ex, strSqlQuery)
            bolContinue = False
        End Try

        Dim dtrVoter As DataRow

        dtrVoter = Nothing

        If bolContinue Then

            ' The search condition is remembered as soon as acceptable rows are found, even if a
            ' later stage fails.
            mCurrentSearchCondSqlWhere = strSqlWhere
            mCurrentSearchCondSqlOrder = strSqlOrder

            If dtbPerson.Rows.Count > 1 Then
                Me.Enabled = False
                ' Cleared before the dialog opens so that a dialog closed without a choice leaves
                ' it Nothing. The choice is read back from VoterDataRow after ShowDialog returns.
                VoterDataRow = Nothing
                Dim formSelectVoter As AcceptSelectList = _
                    New AcceptSelectList(dtbPerson.Rows, MstConstituency, Mst性別, Me, isOnlyFamilyCode)

                formSelectVoter.StartPosition = FormStartPosition.Manual
                formSelectVoter.Location = Me.Location

                formSelectVoter.ShowDialog(Me)

                If Not formSelectVoter.IsDisposed Then
                    formSelectVoter.Dispose()
                End If
                formSelectVoter = Nothing
                Me.Enabled = True

                If VoterDataRow Is Nothing Then
                    bolContinue = False
                Else
                    dtrVoter = VoterDataRow
                End If
            Else
                dtrVoter = dtbPerson.Rows(0)
            End If

        End If

        If isOnlyBarcode Then

            If (bolContinue) Then

                ' In barcode mode the chosen row is checked against the barcode box's text, and a
                ' mismatch ends the search with a message.
                If Not IsAvailableBarcode(dtrVoter, DirectCast(mTxtBarcode, TextBox).Text) Then
                    ShowInformationBox(Me, "執行日IDが異なるため投票不可です。↓確認してください。")
                    dtrVoter = Nothing
                    bolContinue = False
                End If

            End If

        End If

        Dim strWhereEx As String = Nothing

        If bolContinue Then

            intPollsPersonID = GetLong(dtrVoter("個人番号"))
            strListKindCode = GetString(dtrVoter("名簿区分"))
            datExeDay = GetDate(dtrVoter("執行日"))
            lngFamilyCode = GetLong(dtrVoter("世帯コード"))


            ' The chosen voter's key (person number, list kind with single quotes doubled, and
            ' execution day) filters all three detail queries through alias d.
            strWhereEx = "d.[個人番号]=" & intPollsPersonID.ToString
            strWhereEx = strWhereEx & " AND d.[名簿区分]='" & strListKindCode.Replace("'", "''") & "'"
            strWhereEx = strWhereEx & " AND d.[執行日]=" & GetSqlDayValue(datExeDay)

        End If

        Dim dtbChanges As DataTable

        dtbChanges = Nothing

        If bolContinue Then
            dtbChanges = getVoterChangeInfo(strWhereEx)
            ' Each detail loader's result is checked for Nothing, which stops the chain.
            bolContinue = Not dtbChanges Is Nothing
        End If


        Dim dtbTicket As DataTable

        dtbTicket = Nothing

        If bolContinue Then
            dtbTicket = getVoterTicketInfo(strWhereEx)
            bolContinue = Not dtbTicket Is Nothing
        End If

        Dim dtbVoteInfo As DataTable

        dtbVoteInfo = Nothing

        If bolContinue Then
            dtbVoteInfo = getVoterVoteInfo(strWhereEx)
            bolContinue = Not dtbVoteInfo Is Nothing
        End If

        Dim bolShowMemo As Boolean = False

        If bolContinue Then
            Me.Enabled = True
            ' showData may set bolShowMemo through its last argument. A False result discards the
            ' whole search.
            bolContinue = showData(True, dtrVoter, dtbChanges, dtbVoteInfo, dtbTicket, bolShowMessageBox, intDefaultID, bolShowMemo)
        End If

        If bolContinue Then

            ' The form's current key and data change only after every stage succeeded, so a failed
            ' search leaves the previously shown voter in place.
            KeyPersonNumber = intPollsPersonID
            KeyListKindCode = strListKindCode
            KeyExecuteDay = datExeDay

            DataVoter = dtrVoter
            DataFamilyCode = lngFamilyCode

            ' Clone copies only the schema, and rows are imported one by one so the stored tables
            ' survive the Dispose of the query tables below.
            DataChanges = dtbChanges.Clone
            Dim intSearch As Integer
            For intSearch = 0 To dtbChanges.Rows.Count - 1
                DataChanges.ImportRow(dtbChanges.Rows(intSearch))
            Next
            DataTicket = dtbTicket.Clone
            For intSearch = 0 To dtbTicket.Rows.Count - 1
                DataTicket.ImportRow(dtbTicket.Rows(intSearch))
            Next
            DataVoteInfo = dtbVoteInfo.Clone
            For intSearch = 0 To dtbVoteInfo.Rows.Count - 1
                DataVoteInfo.ImportRow(dtbVoteInfo.Rows(intSearch))
            Next
        End If

        If Not dtbPerson Is Nothing Then
            dtbPerson.Dispose()
            dtbPerson = Nothing
        End If

        If Not dtbChanges Is Nothing Then
            dtbChanges.Dispose()
            dtbChanges = Nothing
        End If

        If Not dtbTicket Is Nothing Then
            dtbTicket.Dispose()
            dtbTicket = Nothing
        End If

        If Not dtbVoteInfo Is Nothing Then
            dtbVoteInfo.Dispose()
            dtbVoteInfo = Nothing
        End If

        ' Cleared so that a row picked in the dialog is not kept beyond this search.
        VoterDataRow = Nothing

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True

        If bolContinue Then
            State = FormAcceptStateKind.DATA
        End If

        If bolContinue And Not mFormJournal Is Nothing And bolAddLog Then
            ' The journal entry uses the kanji name that showData has just displayed.
            mFormJournal.AddItem(KeyPersonNumber, KeyListKindCode, KeyExecuteDay, NowDateTime, LblNameKanji.Text)
        End If

        If bolContinue And bolShowMemo Then

            Dim strMemo As String

            Try
                strMemo = GetString(DataVoter("メモ"))
                Msg.Show(Me, MessageID.PERSONINFメモ, strMemo)
            Catch ex As Exception
                ShowErrorBox(User, "情報の表示中にエラーが発生しました。", ex)
            End Try

        End If

        If bolContinue Then
            ' Focus goes to the saved pre-accept control when there is one, otherwise it ends on
            ' the polls-code box.
            If Not CtlPreAcceptFocus Is Nothing Then
                SetDefaultSearchFocus()
            Else
                TxtBirthday.Select()
                TxtPollsCode.Select()
            End If
        End If


        Return bolContinue

    End Function

#End Region

#Region "タッチパネルボタンの設定"
    ''' <summary>
    ''' While Ctrl is held, each function button shows its Ctrl caption and Ctrl enabled setting;
    ''' otherwise it shows its normal ones. Enablement also passes the overall Enabled flag and the
    ''' current form State to each button.
    ''' </summary>
    Private Sub setFunctionButton()
        Dim intSearch As Integer

        If Not FunctionButtons.IsCtrlDown Then
            For intSearch = 0 To FunctionButtons.F.Length - 1
                FunctionButtons.F(intSearch).Text = FunctionButtons.F(intSearch).TextNormal
                FunctionButtons.F(intSearch).SetEnabled(FunctionButtons.Enabled, _
                                                        State, _
                                                        FunctionButtons.F(intSearch).EnabledNormal)
            Next
        Else
            For intSearch = 0 To FunctionButtons.F.Length - 1
                FunctionButtons.F(intSearch).Text = FunctionButtons.F(intSearch).TextControl
                FunctionButtons.F(intSearch).SetEnabled(FunctionButtons.Enabled, _
                                                        State, _
                                                        FunctionButtons.F(intSearch).EnabledControl)
            Next
        End If
    End Sub
#End Region

#Region "Tab・Enter移動設定の設定"
    Private Sub setStateControlKeyFocus()

        Dim boolTabFocus As Boolean
        Dim boolEnterFocus As Boolean

        ' AppGlobal.System is read without a Nothing check, so it must be set before this runs.
        boolTabFocus = AppGlobal.System.AcceptUseTabFocus
        boolEnterFocus = AppGlobal.System.AcceptUseEnterFocus

        Dim cntFirst As Control
        Dim ctrFirst As IControlBasis
        Dim cntSecond As Control
        Dim ctrSecond As IControlBasis
        Dim cntThird As Control
        Dim ctrThird As IControlBasis
        Dim cntFourth As Control
        Dim ctrFourth As IControlBasis

        ' Applies the Tab and Enter focus options to every IControlBasis control within four
        ' levels of nesting below the form. Controls nested deeper keep their own settings.
        For Each cntFirst In Me.Controls
            If TypeOf cntFirst Is IControlBasis Then
                ctrFirst = cntFirst
                ctrFirst.UseKeyFocusTab = boolTabFocus
                ctrFirst.UseKeyFocusEnter = boolEnterFocus
            End If
            For Each cntSecond In cntFirst.Controls
                If TypeOf cntSecond Is IControlBasis Then
                    ctrSecond = cntSecond
                    ctrSecond.UseKeyFocusTab = boolTabFocus
                    ctrSecond.UseKeyFocusEnter = boolEnterFocus
                End If
                For Each cntThird In cntSecond.Controls
                    If TypeOf cntThird Is IControlBasis Then
                        ctrThird = cntThird
                        ctrThird.UseKeyFocusTab = boolTabFocus
                        ctrThird.UseKeyFocusEnter = boolEnterFocus
                    End If
                    For Each cntFourth In cntThird.Controls
                        If TypeOf cntFourth Is IControlBasis Then
                            ctrFourth = cntFourth
                            ctrFourth.UseKeyFocusTab = boolTabFocus
                            ctrFourth.UseKeyFocusEnter = boolEnterFocus
                        End If
                    Next
                Next
            Next
        Next

    End Sub
#End Region

End Class
