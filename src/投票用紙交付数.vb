''' <summary>
''' A Windows Forms screen that counts ballot-issue records per election for a chosen execution day
''' and shows them in a grid. Loading disables the form, Shown fills the execution-day list and
''' preselects the default day, and each selection in that list runs getSummaryData for every
''' election under four filter patterns, filling mSumTodayPlaceTBL. showSummaryData then writes one
''' of those patterns into IssueListDGV, chosen by the today/cumulative radio button and the
''' all-agency check box. mSW_ReDraw shares state between these handlers so that the option controls
''' redraw only after a full table exists. Control colours are applied as controls are added, using
''' theme colours passed to the constructor.
''' </summary>
Public Class 投票用紙交付数

#Region "定数／変数宣言"

    '集計テーブル
    Private mSumTodayPlaceTBL(,,,) As Integer
    ''' <summary>
    ''' True only after a full load for the selected day has finished; the option-control handlers
    ''' check it before redrawing, so they do nothing while controls are cleared or the table is
    ''' being rebuilt.
    ''' </summary>
    Private mSW_ReDraw As Boolean

    '抽出選挙のindex
    Private mElectionCnt As Integer

    '画面共通で固定の色を取得
    Private THEMACOLOR As Color         ' ボタンの背景色
    Private THEMAFORECOLOR As Color     ' ボタンの文字色
    Private THEMAFOCUSCOLOR As Color    ' ボタンのフォーカス色
    Private THEMASUBBACKCOLOR As Color  '行の背景色
    Private THEMASUBFORECOLOR As Color  '行の反転色
    Private THEMASUBFOCUSCOLOR As Color '行のフォーカス色

    Private TEXTFOCUSBACKCOLOR As Color   ' テキストボックスの反転背景色
    Private TEXTFOCUSFORECOLOR As Color   ' テキストボックスの反転文字色

    ''' <summary>
    ''' Compared against each execution-day list item when the form is shown, to pick the initial
    ''' selection.
    ''' </summary>
    Private DEFAULT_EXECUTEDAY As Date     ' 執行日
    ''' <summary>
    ''' Drives the "today" filters in getSummaryData, the date label, and the print call,
    ''' independently of the execution day selected.
    ''' </summary>
    Private TODAY As Date                  ' 本日日付

#End Region

#Region "プロパティ設定"

    ''' <summary>
    ''' These read-only properties expose the theme colours passed to the constructor, for code
    ''' outside the form that needs them.
    ''' </summary>
    Public ReadOnly Property THEMABTNFORECOLOR() As Color
        Get
            Return THEMAFORECOLOR
        End Get
    End Property

    Public ReadOnly Property THEMABTNCOLOR() As Color
        Get
            Return THEMACOLOR
        End Get
    End Property

    Public ReadOnly Property THEMABTNFOCUSCOLOR() As Color
        Get
            Return THEMAFOCUSCOLOR
        End Get
    End Property

    Public ReadOnly Property FOCUSTEXTBACKCOLOR() As Color
        Get
            Return TEXTFOCUSBACKCOLOR
        End Get
    End Property

    Public ReadOnly Property FOCUSTEXTFORECOLOR() As Color
        Get
            Return TEXTFOCUSFORECOLOR
        End Get
    End Property

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' The parameters are only read, so ByRef has no effect on the caller here.
    ''' </summary>
    Public Sub New(ByRef datExecute As Date, _
                   ByRef datToday As Date, _
                   ByRef colThema As Color, ByRef colThemaFore As Color, ByRef colThemaFocus As Color, _
                   ByRef colThemaSubBack As Color, ByRef colThemaSubFore As Color, ByRef colThemaSubFocus As Color, _
                   ByRef colTextFocusBack As Color, ByRef colTextFocusFore As Color)

        ' The colours are stored before InitializeComponent because the controls it adds raise
        ' ControlAdded, whose handler calls setColor and reads these fields.
        Me.THEMACOLOR = colThema                    ' ボタンの背景色
        Me.THEMAFORECOLOR = colThemaFore            ' ボタンの文字色
        Me.THEMAFOCUSCOLOR = colThemaFocus          ' ボタンのフォーカス色
        Me.THEMASUBBACKCOLOR = colThemaSubBack      '行の背景色
        Me.THEMASUBFORECOLOR = colThemaSubFore      '行の文色
        Me.THEMASUBFOCUSCOLOR = colThemaSubFocus    '行のフォーカス色
        Me.TEXTFOCUSBACKCOLOR = colTextFocusBack    ' テキストボックスの反転背景色
        Me.TEXTFOCUSFORECOLOR = colTextFocusFore    ' テキストボックスの反転文字色

        DEFAULT_EXECUTEDAY = datExecute             ' 執行日
        TODAY = datToday                            ' 本日日付

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

#Region "フォームコントロールの追加イベント"

    ''' <summary>
    ''' Colours each control added to the form. Containers of the three listed types have only their
    ''' direct children coloured, not the container itself or anything nested deeper.
    ''' </summary>
    Private Sub Form_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

        Dim idx As Integer

        Select Case e.Control.GetType

            Case GetType(System.Windows.Forms.Panel), GetType(System.Windows.Forms.GroupBox), GetType(CustomPanel)

                For idx = 0 To e.Control.Controls.Count - 1
                    setColor(e.Control.Controls.Item(idx))
                Next

            Case Else

                setColor(e.Control)

        End Select

    End Sub

#End Region

#Region "フォームコントロール色制御"

    ''' <summary>
    ''' The Select Case compares exact runtime types, so a subclass of a listed control that is not
    ''' itself listed is left with its own colours.
    ''' </summary>
    Private Sub setColor(ByRef cntControl As Control)

        Dim wControlType As Type ' チェック対象のコントロール型

        ' コントロールの型を取得
        wControlType = cntControl.GetType

        Select Case wControlType

            Case GetType(ControlBasisButton)

                ' ボタン
                With CType(cntControl, ControlBasisButton)
                    .BackColor = THEMACOLOR
                    .ForeColor = THEMAFORECOLOR
                    ' The button's focused background is the same theme colour as its normal
                    ' background, so focus shows only through the foreground colour.
                    .BackFocus = THEMACOLOR
                    .ForeFocusColor = THEMAFOCUSCOLOR
                End With

            Case GetType(ControlBasisCombobox)

                ' コンボボックス
                With CType(cntControl, ControlBasisCombobox)
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                    .BackFocusColor = TEXTFOCUSBACKCOLOR
                    .ForeFocusColor = TEXTFOCUSFORECOLOR
                End With

            Case GetType(ControlBasisListbox)

                ' リストボックス
                With CType(cntControl, ControlBasisListbox)
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                    .BackFocusColor = TEXTFOCUSBACKCOLOR
                    .ForeFocusColor = TEXTFOCUSFORECOLOR
                End With

            ' All four textbox types are handled through a cast to ControlBasisTextbox, so each
            ' must be convertible to that type or the cast throws.
            Case GetType(ControlBasisTextbox), GetType(ControlBasisTextboxDate), GetType(ControlBasisTextboxCodeOnly), GetType(ControlBasisTextboxNumberOnly)

                ' テキストボックス
                With CType(cntControl, ControlBasisTextbox)
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                    .BackFocusColor = TEXTFOCUSBACKCOLOR
                    .ForeFocusColor = TEXTFOCUSFORECOLOR
                End With

            ' Only the selection colours of the grid's cells and headers are themed; the normal
            ' colours keep their designer values.
            Case GetType(DataGridView)

                ' データグリッドビュー 
                With CType(cntControl, DataGridView)
                    .DefaultCellStyle.SelectionBackColor = THEMASUBBACKCOLOR
                    .ColumnHeadersDefaultCellStyle.SelectionBackColor = THEMASUBBACKCOLOR
                    .RowHeadersDefaultCellStyle.SelectionBackColor = THEMASUBBACKCOLOR
                    .DefaultCellStyle.SelectionForeColor = THEMASUBFORECOLOR
                    .ColumnHeadersDefaultCellStyle.SelectionForeColor = THEMASUBFORECOLOR
                    .RowHeadersDefaultCellStyle.SelectionForeColor = THEMASUBFORECOLOR
                End With

        End Select

    End Sub

#End Region

#Region "フォームロード処理"

    ''' <summary>
    ''' Runs before Form_Shown. It leaves the form disabled with a wait cursor, and Form_Shown
    ''' undoes both once the initial data is loaded.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' エラーメッセージクラスの初期化処理
        Me.InitializeErrorBox(Me, AppGlobal.System)
        ' Keeps the CheckedChanged handlers from redrawing when clearControls sets
        ' TodayRadioButton below.
        mSW_ReDraw = False

        ' The print button is hidden by default and shown only when the system setting allows it,
        ' so it stays hidden if AppGlobal.System is Nothing.
        Me.PrintButton.Visible = False

        ' 印刷ボタン制御
        If AppGlobal.System IsNot Nothing Then
            If AppGlobal.System.AcceptUseCountPrint Then
                Me.PrintButton.Visible = True
            End If
        End If

        ' 使用不可にする
        Me.Enabled = False

        ' マウスカーソルをビジー状態にする
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        ' クリア処理
        clearControls()

    End Sub

#End Region

#Region "フォーム表示後処理"

    ''' <summary>
    ''' Loads the execution-day list and selects the default day. Setting SelectedIndex raises
    ''' ExecuteDayCombobox_SelectedIndexChanged, which fills the grid before this method re-enables
    ''' the form.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim wWinText As String
        Dim wToday As String
        Dim wCst As Constituency
        Dim wEx As Exception
        Dim datFlag As Boolean
        Dim WNumber As Integer

        ' タイトルバーに選挙区表示
        wWinText = Me.Text
        ' Any failure while reading the constituency name restores the original title, so the
        ' screen still opens without the place suffix.
        Try
            wCst = New Constituency
            wCst.GetData(AppGlobal.DB)
            Me.Text = Me.Text & "（" & wCst.GetAcceptName(AppGlobal.Terminal.AcceptPlaceCode) & "分）"
            wCst = Nothing
        Catch wEx
            Me.Text = wWinText
        End Try

        datFlag = setExecuteDaySelectList()

        'デフォルトコード値指定時の処理
        Dim wExecuteDay As String

        ' The Date is converted to a string. Item codes were built the same way in
        ' setExecuteDaySelectList, so a match means equal date values; with no match nothing is
        ' selected and the grid stays empty.
        wExecuteDay = DEFAULT_EXECUTEDAY
        For WNumber = 0 To Me.ExecuteDayCombobox.Items.Count - 1
            If wExecuteDay.Equals(CType(Me.ExecuteDayCombobox.Items(WNumber), CodeItemString).Code) Then
                Me.ExecuteDayCombobox.SelectedIndex = WNumber
                Exit For
            End If
        Next

        'カーソルを執行日へ移動.
        Me.ExecuteDayCombobox.Select()

        ' 本日日付セット
        wToday = GetString(TODAY.ToString("yyyyMMdd"))
        ' The date is first turned into a yyyyMMdd string, for example 20240707, which
        ' GetDateIntJP then converts into its display form.
        Me.TodayLabel.Text = GetDateIntJP(wToday)

        ' マウスカーソルをビジー状態解除
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        ' 使用可能にする
        Me.Enabled = True

    End Sub

#End Region

#Region "フォーム初期化処理"

    ''' <summary>
    ''' Resets the edit panel's input controls and makes "today" the default view option.
    ''' </summary>
    Private Sub clearControls()

        Dim idx As Integer
        Dim wEx As Exception
        Dim wExc As Exception

        For idx = 0 To Me.EditPanel.Controls.Count - 1
            ' Each control is first treated as a textbox. The first cast that fails jumps to the
            ' combobox attempt, and if that cast fails too the control is left as it is, with all
            ' exceptions discarded.
            Try
                ' テキストボックス
                CType(Me.EditPanel.Controls(idx), ControlBasisTextbox).Text = String.Empty ' テキストボックス
                CType(Me.EditPanel.Controls(idx), RadioButton).Checked = False
                CType(Me.EditPanel.Controls(idx), CheckBox).Checked = False
            Catch wEx
                Try
                    ' コンボボックス
                    CType(Me.EditPanel.Controls(idx), ControlBasisCombobox).SelectedIndex = -1
                Catch wExc
                End Try
            End Try
        Next

        Me.TodayLabel.Text = String.Empty
        ' Makes pattern 0 or 1 the starting view; no redraw happens because mSW_ReDraw is False at
        ' this point.
        Me.TodayRadioButton.Checked = True

    End Sub

#End Region

#Region "執行日選択コンボボックスセット"

    ' 執行日選択コンボボックスの初期値をセットする
    Private Function setExecuteDaySelectList() As Boolean

        Dim wCnt As Integer
        Dim wSQL As String
        Dim wDt As DataTable
        Dim wEx As Exception
        Dim wPtnExecuteDay As Date ' パターンデータの執行日
        Dim wStrExecuteDay As String
        Dim wStrExecuteDayJp As String


        ' The list is cleared first so that every early return leaves it empty rather than holding
        ' stale days.
        Me.ExecuteDayCombobox.Items.Clear()

        If AppGlobal.DB Is Nothing Then Return False
        If AppGlobal.DB.IsCreated = False Then Return False

        ' One item per distinct execution day, oldest first.
        wSQL = "SELECT DISTINCT [執行日] FROM [投票情報]"
        wSQL = wSQL & " ORDER BY [執行日] ASC ;"
        wDt = Nothing
        Try
            wDt = AppGlobal.DB.GetDataTable(wSQL)

            If 0 < wDt.Rows.Count Then

                For wCnt = 0 To wDt.Rows.Count - 1
                    wPtnExecuteDay = GetDate(wDt.Rows(wCnt)("執行日"))
                    ' The item code is the Date converted to a string. Later code converts it back
                    ' to a Date and compares it with DEFAULT_EXECUTEDAY's string form, so both
                    ' sides must use the same conversion.
                    wStrExecuteDay = wPtnExecuteDay
                    wPtnExecuteDay = GetDate(wDt.Rows(wCnt)("執行日"))
                    wStrExecuteDayJp = wPtnExecuteDay.ToString("yyyyMMdd")
                    wStrExecuteDayJp = GetDateIntJP(wStrExecuteDayJp)
                    ' The Japanese-formatted date is the displayed text and the string date is the
                    ' code read back when an item is selected.
                    Me.ExecuteDayCombobox.Items.Add(New CodeItemString(wStrExecuteDayJp, wStrExecuteDay))

                Next wCnt

            Else

                ' With no voting records at all the user is told, and False is returned with an
                ' empty list.
                ShowInformationBox(Me, "投票データが１件もありません。")

                If wDt IsNot Nothing Then
                    wDt.Dispose()
                    wDt = Nothing
                End If

                ' コンボボックス初期化
                Me.ExecuteDayCombobox.Items.Clear()

                Return False

            End If

        Catch wEx
            ' A query failure is reported with the SQL text and also leaves the list empty.
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQL)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If

            ' コンボボックス初期化
            Me.ExecuteDayCombobox.Items.Clear()

            Return False

        End Try

        ' No item is selected after filling, so no data is loaded until the user or Form_Shown
        ' chooses a day.
        Me.ExecuteDayCombobox.SelectedIndex = -1
        Return True

    End Function

#End Region

#Region "執行日選択コンボボックス選択時イベント"

    ''' <summary>
    ''' Rebuilds all counts for the selected execution day, then shows the pattern chosen by the
    ''' current options.
    ''' </summary>
    Private Sub ExecuteDayCombobox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExecuteDayCombobox.SelectedIndexChanged

        Dim wExecuteDay As Date   ' 執行日
        Dim wToday As Date        ' 投票日
        Dim wElectionData() As ElectionData ' 選挙区
        Dim datFlag As Boolean    ' 処理フラグ

        ' Ignores a cleared selection, such as the one caused by Items.Clear or SelectedIndex = -1
        ' in setExecuteDaySelectList.
        If Me.ExecuteDayCombobox.SelectedIndex = -1 Or Me.ExecuteDayCombobox.Text = String.Empty Then
            Exit Sub
        End If

        ' 再描画フラグOFF
        mSW_ReDraw = False

        ' 使用不可にする
        Me.Enabled = False

        Me.Cursor = Cursors.WaitCursor
        ' マウスカーソルをビジー状態にする
        Me.UseWaitCursor = True

        wExecuteDay = CType(Me.ExecuteDayCombobox.SelectedItem, CodeItemString).Code

        ' Drops any time component so getSummaryData can filter on the whole day.
        wToday = CDate(wExecuteDay.ToShortDateString)

        ' グリッドビュー初期化
        Me.IssueListDGV.RowCount = 0

        ' 執行日時点の選挙一覧取得
        wElectionData = AppGlobal.Election.GetElectionDataArray(wExecuteDay)

        mElectionCnt = wElectionData.Length - 1

        ' ReDim without Preserve zeroes the whole table, which the += totals in getSummaryData
        ' rely on, because each (pattern, election) pair is filled only once per selection.
        ReDim mSumTodayPlaceTBL(3, mElectionCnt, 6, 2)

        For cnt As Integer = 0 To mElectionCnt

            ' Adds the row whose index matches cnt, with the election name in column 0; the second
            ' value lands in column 1, which showSummaryData overwrites.
            Me.IssueListDGV.Rows.Add(wElectionData(cnt).Name, GetType(String))

            ' The four calls fill patterns 0 to 3 for this election. Their results are stored in
            ' datFlag but the loop continues regardless, so a failed query leaves the remaining
            ' cells of that pattern at zero.
            datFlag = getSummaryData(0, cnt, wElectionData(cnt).ID, wToday)

            datFlag = getSummaryData(1, cnt, wElectionData(cnt).ID, wToday)

            datFlag = getSummaryData(2, cnt, wElectionData(cnt).ID, wToday)

            datFlag = getSummaryData(3, cnt, wElectionData(cnt).ID, wToday)

        Next

        ' 選挙別期日前投票数セット
        datFlag = showSummaryData()

        ' マウスカーソルをビジー状態解除
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        ' 使用可能にする
        Me.Enabled = True

        ' 再描画フラグON
        mSW_ReDraw = True

    End Sub

#End Region

#Region "データの取得処理"

    ' サマリテーブルの取得　wPtnには、下に配置するデータの区分を指定する
    Private Function getSummaryData(ByVal wPtn As Integer, _
                                    ByVal wnameidx As Integer, _
                                    ByVal wSID As Integer, _
                                    ByVal wExeDate As Date) As Boolean

        ' Runs 18 COUNT queries, 6 categories × (total, male, female), for one election and one
        ' pattern. It writes cells wPtn and wnameidx of the table, adding each category's counts
        ' into category 6.
        Dim wSQL As String, wSQLToday As String
        Dim wSqlTodayTotal As String
        Dim wSQLGendersMale As String, wSQLGendersFemale As String
        Dim wSQLClassResults As String, wSQLResults As String, wResultsElectoral As String, wResultsFacility As String, wResultsPostal As String, wResultsCrew As String, wResultsStay As String
        Dim wDt As DataTable
        Dim wEx As Exception

        Dim wTodayDate As Date          ' 本日
        Dim wSqlElectionToday As String ' 日付の条件指定文字列（投票日）
        Dim wSqlAbsentToday As String   ' 日付の条件指定文字列（不在交付日）
        Dim wSqlPlace As String ' 投票場所の条件指定文字列
        Dim wSqlPlacePostal As String ' 不在交付場所の条件指定文字列
        If AppGlobal.DB Is Nothing Then Return False
        If AppGlobal.DB.IsCreated = False Then Return False

        ' 執行日時点の投票数を集計します
        ' 選挙区の指定条件
        wSQL = String.Empty
        ' Base query: records for this election on the execution day that are not cancelled and
        ' have voting state '1' or '6'. The LEFT JOIN brings in the register's gender column for
        ' the gender filters.
        wSQL = wSQL & " SELECT  COUNT (*) AS [件数] "
        wSQL = wSQL & " FROM   [投票情報] LEFT JOIN [選挙人台帳] "
        wSQL = wSQL & " ON     [投票情報].[個人番号] = [選挙人台帳].[個人番号] "
        wSQL = wSQL & " AND    [投票情報].[名簿区分] = [選挙人台帳].[名簿区分] "
        wSQL = wSQL & " AND    [投票情報].[執行日]   = [選挙人台帳].[執行日] "
        ' Every date filter uses a half-open range, from midnight of the day up to but excluding
        ' midnight of the next day, so times within the day are all counted.
        wSQL = wSQL & " WHERE  [投票情報].[執行日] >= " & GetSqlDayValue(wExeDate)
        wSQL = wSQL & " AND    [投票情報].[執行日] <  " & GetSqlDayValue(wExeDate.AddDays(1))
        wSQL = wSQL & " AND    [投票情報].[選挙ID] =  " & wSID
        wSQL = wSQL & " AND    [投票情報].[取消日時] IS NULL  "
        wSQL = wSQL & " AND  ( [投票情報].[投票状態] = '1' OR [投票情報].[投票状態] = '6' ) "

        ' 期日前　日付指定
        ' 投票日が本日に一致する
        wTodayDate = CDate(TODAY.ToShortDateString)
        wSqlElectionToday = String.Empty
        wSqlElectionToday = wSqlElectionToday & " AND    [投票情報].[投票日] >=  " & GetSqlDayValue(wTodayDate)
        wSqlElectionToday = wSqlElectionToday & " AND    [投票情報].[投票日] <  " & GetSqlDayValue(wTodayDate.AddDays(1))

        ' 不在　日付指定
        ' 不在交付日が本日に一致する
        wSqlAbsentToday = String.Empty
        wSqlAbsentToday = wSqlAbsentToday & " AND    [投票情報].[不在交付日] >=  " & GetSqlDayValue(wTodayDate)
        wSqlAbsentToday = wSqlAbsentToday & " AND    [投票情報].[不在交付日] <  " & GetSqlDayValue(wTodayDate.AddDays(1))

        ' 使用場所の指定条件　投票場所
        wSqlPlace = String.Empty
        ' The place filters compare against this terminal's acceptance place code; patterns 1 and
        ' 3 omit them to count every place.
        wSqlPlace = wSqlPlace & " AND    [投票情報].[投票場所] =  " & GetSqlStringValue(AppGlobal.Terminal.AcceptPlaceCode)

        ' 使用場所の指定条件　不在交付場所
        wSqlPlacePostal = String.Empty
        wSqlPlacePostal = wSqlPlacePostal & " AND    [投票情報].[不在交付場所] =  " & GetSqlStringValue(AppGlobal.Terminal.AcceptPlaceCode)

        ' 性別の条件指定文字列（男）
        wSQLGendersMale = String.Empty
        wSQLGendersMale = wSQLGendersMale & " AND    [選挙人台帳].[性別] = 1  "

        ' 性別の条件指定文字列（女）
        wSQLGendersFemale = String.Empty
        wSQLGendersFemale = wSQLGendersFemale & " AND    [選挙人台帳].[性別] = 2  "

        ' 期日前時追加パラメータ
        wSQLClassResults = String.Empty
        ' Each category is one reception class value, except the category built in wResultsStay
        ' below, which accepts any of five values.
        wSQLClassResults = wSQLClassResults & " AND    [投票情報].[受付区分] = '01'  "

        ' 選挙時追加パラメータ
        wResultsElectoral = String.Empty
        wResultsElectoral = wResultsElectoral & " AND    [投票情報].[受付区分] = '11'  "

        ' 不在投票対応　不在投票（施設投票）選挙時追加パラメータ
        wResultsFacility = String.Empty
        wResultsFacility = wResultsFacility & " AND   [投票情報].[受付区分] = '12'  "

        ' 不在投票対応　不在投票（郵便投票）選挙時追加パラメータ
        wResultsPostal = String.Empty
        wResultsPostal = wResultsPostal & " AND   [投票情報].[受付区分] = '14'  "

        ' 不在投票対応　不在投票（在勤投票）選挙時追加パラメータ
        wResultsStay = String.Empty
        wResultsStay = wResultsStay & " AND (  [投票情報].[受付区分] = '16' OR "
        wResultsStay = wResultsStay & "        [投票情報].[受付区分] = '51' OR "
        wResultsStay = wResultsStay & "        [投票情報].[受付区分] = '52' OR "
        wResultsStay = wResultsStay & "        [投票情報].[受付区分] = '53' OR "
        wResultsStay = wResultsStay & "        [投票情報].[受付区分] = '54'  ) "

        ' 不在投票対応　不在投票（船員投票）選挙時追加パラメータ
        wResultsCrew = String.Empty
        wResultsCrew = wResultsCrew & " AND    [投票情報].[受付区分] = '13'  "

        ' 投票数等調査
        wSQLToday = wSQL
        ' Category 0 is filtered by voting date and voting place. For example, pattern 0 adds
        ' today's voting date and this terminal's voting place, while pattern 3 adds nothing and
        ' counts the whole execution day.
        Select Case wPtn
            Case 0 ' 本日（本端末）
                wSQLToday = wSQLToday & wSqlElectionToday & wSqlPlace
            Case 1 ' 本日（全庁）
                wSQLToday = wSQLToday & wSqlElectionToday
            Case 2 ' 累計（本端末）
                wSQLToday = wSQLToday & wSqlPlace
            Case 3 ' 累計（全庁）
            Case Else
        End Select

        ' 不在交付数等調査
        wSqlTodayTotal = wSQL
        ' Categories 1-5 use the same pattern rules, but on the absentee issue date and absentee
        ' issue place columns instead.
        Select Case wPtn
            Case 0 ' 本日（本端末）
                wSqlTodayTotal = wSqlTodayTotal & wSqlAbsentToday & wSqlPlacePostal
            Case 1 ' 本日（全庁）
                wSqlTodayTotal = wSqlTodayTotal & wSqlAbsentToday
            Case 2 ' 累計（本端末）
                wSqlTodayTotal = wSqlTodayTotal & wSqlPlacePostal
            Case 3 ' 累計（全庁）
            Case Else
        End Select

        wDt = Nothing

        '-------------------------------------------------------
        ' 期日前数（計）
        '-------------------------------------------------------
        wSQLResults = wSQLToday & wSQLClassResults
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 0, 0) = GetInteger(wDt.Rows(0)("件数"))
            ' Category 6 starts at zero after the ReDim and is only increased by these lines, so
            ' after six successful categories it is their sum; for example 10+3+0+2+0+1 gives 16.
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 0) += mSumTodayPlaceTBL(wPtn, wnameidx, 0, 0)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            ' On any query failure the method stops at once, so later categories and their share
            ' of category 6 keep whatever they held, zero after a fresh ReDim.
            Return False
        End Try

        '-------------------------------------------------------
        ' 期日前数（男）
        '-------------------------------------------------------
        wSQLResults = wSQLToday & wSQLClassResults & wSQLGendersMale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 0, 1) = GetInteger(wDt.Rows(0)("件数"))
            ' The male and female counts come from separate queries, so records whose gender is
            ' neither 1 nor 2 count only in gender 0.
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 1) += mSumTodayPlaceTBL(wPtn, wnameidx, 0, 1)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 期日前数（女）
        '-------------------------------------------------------
        wSQLResults = wSQLToday & wSQLClassResults & wSQLGendersFemale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 0, 2) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 2) += mSumTodayPlaceTBL(wPtn, wnameidx, 0, 2)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 不在直数（計）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsElectoral
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 1, 0) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 0) += mSumTodayPlaceTBL(wPtn, wnameidx, 1, 0)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 不在直数（男）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsElectoral & wSQLGendersMale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 1, 1) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 1) += mSumTodayPlaceTBL(wPtn, wnameidx, 1, 1)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 不在直数（女）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsElectoral & wSQLGendersFemale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 1, 2) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 2) += mSumTodayPlaceTBL(wPtn, wnameidx, 1, 2)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 施設数（計）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsFacility
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 2, 0) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 0) += mSumTodayPlaceTBL(wPtn, wnameidx, 2, 0)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 施設数（男）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsFacility & wSQLGendersMale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 2, 1) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 1) += mSumTodayPlaceTBL(wPtn, wnameidx, 2, 1)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 施設数（女）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsFacility & wSQLGendersFemale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 2, 2) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 2) += mSumTodayPlaceTBL(wPtn, wnameidx, 2, 2)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 郵便数（計）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsPostal
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 3, 0) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 0) += mSumTodayPlaceTBL(wPtn, wnameidx, 3, 0)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 郵便数（男）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsPostal & wSQLGendersMale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 3, 1) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 1) += mSumTodayPlaceTBL(wPtn, wnameidx, 3, 1)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 郵便数（女）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsPostal & wSQLGendersFemale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 3, 2) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 2) += mSumTodayPlaceTBL(wPtn, wnameidx, 3, 2)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 滞在数（計）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsStay
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 4, 0) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 0) += mSumTodayPlaceTBL(wPtn, wnameidx, 4, 0)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 滞在数（男）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsStay & wSQLGendersMale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 4, 1) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 1) += mSumTodayPlaceTBL(wPtn, wnameidx, 4, 1)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 滞在数（女）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsStay & wSQLGendersFemale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 4, 2) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 2) += mSumTodayPlaceTBL(wPtn, wnameidx, 4, 2)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 船員数（計）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsCrew
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 5, 0) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 0) += mSumTodayPlaceTBL(wPtn, wnameidx, 5, 0)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 船員数（男）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsCrew & wSQLGendersMale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 5, 1) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 1) += mSumTodayPlaceTBL(wPtn, wnameidx, 5, 1)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        '-------------------------------------------------------
        ' 船員数（女）
        '-------------------------------------------------------
        wSQLResults = wSqlTodayTotal & wResultsCrew & wSQLGendersFemale
        wDt = Nothing

        Try
            wDt = AppGlobal.DB.GetDataTable(wSQLResults)
            mSumTodayPlaceTBL(wPtn, wnameidx, 5, 2) = GetInteger(wDt.Rows(0)("件数"))
            mSumTodayPlaceTBL(wPtn, wnameidx, 6, 2) += mSumTodayPlaceTBL(wPtn, wnameidx, 5, 2)
        Catch wEx
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", wEx, wSQLResults)
            If wDt IsNot Nothing Then
                wDt.Dispose()
                wDt = Nothing
            End If
            Return False
        End Try

        ' True only when all 18 queries succeeded.
        Return True

    End Function

#End Region

#Region "全庁分、本日、累計チェック時イベント"

    ''' <summary>
    ''' Redraws from the stored table without querying the database again; before the first full
    ''' load mSW_ReDraw is False and nothing happens.
    ''' </summary>
    Private Sub AllAgencyCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllAgencyCheckBox.CheckedChanged
        Dim wFlag As Boolean
        If mSW_ReDraw = True Then
            wFlag = showSummaryData()
        End If
    End Sub

    ''' <summary>
    ''' Only the "today" radio button is handled. When both radio buttons share a container,
    ''' choosing TotalRadioButton unchecks this one and raises this event as well.
    ''' </summary>
    Private Sub TodayRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TodayRadioButton.CheckedChanged
        Dim wFlag As Boolean
        If mSW_ReDraw = True Then
            wFlag = showSummaryData()
        End If
    End Sub

#End Region

#Region "閉じるボタン処理"

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        ' 自フォームを閉じる
        Me.Close()

    End Sub

#End Region

#Region "印刷ボタン処理"

    ''' <summary>
    ''' Prints from the earliest acceptance start date up to the selected execution day, for this
    ''' terminal's place.
    ''' </summary>
    Private Sub PrintButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Dim wExecuteDay As Date
        Dim wDTo_Date As Date
        Dim wDFrom_Date As Date ' パターンデータの投票日付
        Dim wElectionData() As ElectionData ' 選挙区
        Dim LsubI_Idx As Integer

        If Me.ExecuteDayCombobox.SelectedIndex = -1 Or Me.ExecuteDayCombobox.Text = String.Empty Then
            ShowInformationBox(Me, "執行日を選択してください。")
            Me.ExecuteDayCombobox.Select()
            Exit Sub
        End If

        wExecuteDay = CType(Me.ExecuteDayCombobox.SelectedItem, CodeItemString).Code

        ' Drops the time component so the comparison with ExecuteDay below can match by whole day.
        wDTo_Date = CDate(wExecuteDay.ToShortDateString)

        ' Starts at the largest date so the first valid AcceptStart replaces it. If no election on
        ' that day has an AcceptStart set, Date.MaxValue is passed on unchanged.
        wDFrom_Date = Date.MaxValue
        ' 選挙一覧取得
        wElectionData = AppGlobal.Election.GetElectionDataArray()

        For LsubI_Idx = 0 To wElectionData.GetUpperBound(0) Step 1
            If wElectionData(LsubI_Idx).ExecuteDay = wDTo_Date Then
                ' Date.MinValue is treated as "no acceptance start" and skipped, so it cannot
                ' become the minimum.
                If Not (wElectionData(LsubI_Idx).AcceptStart = Date.MinValue) Then
                    If wElectionData(LsubI_Idx).AcceptStart < wDFrom_Date Then
                        wDFrom_Date = wElectionData(LsubI_Idx).AcceptStart
                    End If

                End If
            End If
        Next LsubI_Idx

        FormSelector.Show_14_窓口別(wDFrom_Date, wDTo_Date, 1, TODAY, AppGlobal.Terminal.AcceptPlaceCode, Me)

    End Sub

#End Region

#Region "グリッドビューへの集計数表示"

    ''' <summary>
    ''' Writes the stored counts for one pattern into grid columns 1-7. It does not query the
    ''' database and always returns True.
    ''' </summary>
    Private Function showSummaryData() As Boolean

        Dim summaryPtn As Integer
        Dim idx_election As Integer
        Dim idx_place As Integer
        Dim strNumberM As String
        Dim strNumberW As String
        Dim strNumber As String

        '表示するデータの設定
        If (TodayRadioButton.Checked = True And AllAgencyCheckBox.Checked = False) = True Then
            summaryPtn = 0
        ElseIf (TodayRadioButton.Checked = True And AllAgencyCheckBox.Checked = True) = True Then
            summaryPtn = 1
        ElseIf (TotalRadioButton.Checked = True And AllAgencyCheckBox.Checked = False) = True Then
            summaryPtn = 2
        ElseIf (TotalRadioButton.Checked = True And AllAgencyCheckBox.Checked = True) = True Then
            summaryPtn = 3
        Else
            summaryPtn = 3
        End If

        ' 選挙の数だけループ
        For idx_election = 0 To mElectionCnt
            ' 投票区分の数だけループ
            For idx_place = 0 To 6
                ' Each number is right-aligned in five characters, for example 16 becomes "   16",
                ' so a cell reads like "   16(    9,    7)" for total, male, female.
                strNumber = String.Format("{0,5:####0}", mSumTodayPlaceTBL(summaryPtn, idx_election, idx_place, 0))
                strNumberM = String.Format("{0,5:####0}", mSumTodayPlaceTBL(summaryPtn, idx_election, idx_place, 1))
                strNumberW = String.Format("{0,5:####0}", mSumTodayPlaceTBL(summaryPtn, idx_election, idx_place, 2))
                ' Column idx_place + 1 skips the name column, and the row index equals the
                ' election index because rows were added in election order.
                Me.IssueListDGV.Item(idx_place + 1, idx_election).Value = strNumber & "(" & strNumberM & "," & strNumberW & ")"
            Next
        Next

        Return True

    End Function

#End Region


End Class
