' A base accept form that edits one person's signature-register rows (署名簿情報) in the DGVSign grid
' and keeps up to SenkyokenKoSuuMax numbered labels ("Lbl" plus a formatted number) whose text and
' colours it resets and whose clicks it routes to an overridable handler. Grid edits are
' restricted to digits, and dates typed as month-day get the nearest year through getNearDate.
' Double-clicking a row header checks the other rows and the book/page/line numbers, then deletes
' the row. CanSqlCreate then rewrites every row for the person in one DELETE plus INSERT batch,
' which canSqlCommand runs in transactions. The shared wMessageArray collects the column indexes
' that failed a check, and GetNotInputColumnsName turns them into one message.
Imports System.Data.Common
Imports System.Globalization

Public Class 商会_Basis
    Inherits FormBasisAccept

#Region " 独自クラス定数定義 "

    ''' <summary>
    ''' 画像ファイル名 - 背景.
    ''' </summary>
    Private Const IMAGE_FILENAME_BG As String = "商会BG"

    ''' <summary>
    ''' 面談切替表の一覧データの選択済状態表示文字列.
    ''' </summary>
    Protected Const SenkyokenKoSuuAcceptString As String = "済"

    ''' <summary>
    ''' 選挙投票所人数の最大数.
    ''' </summary>
    Protected Const SenkyokenKoSuuMax As Integer = 50

#End Region

#Region " 独自フィールド定義 "

    ''' <summary>
    ''' データ(署名簿情報).
    ''' </summary>
    Protected DataSign As DataTable

    ''' <summary>
    ''' 簿冊番号.
    ''' </summary>
    Protected BookNum As Integer

    ''' <summary>
    ''' 入力チェックでエラーとなった列番号の一覧.
    ''' </summary>
    Protected wMessageArray As New ArrayList

    ''' <summary>
    ''' [照合]の入力下限値.
    ''' </summary>
    Private mstCheckRowsCount As Integer

    ''' <summary>
    ''' 選挙人選択状況(投票所人数コントロール)の背景色(未選択).
    ''' </summary>
    Protected ReadOnly Property SenkyokenKoSuuDefaultBackColor() As System.Drawing.Color
        Get
            Return Color.White
        End Get
    End Property

    ''' <summary>
    ''' 選挙人選択状況(投票所人数コントロール)の背景色(選択中).
    ''' </summary>
    Protected ReadOnly Property SenkyokenKoSuuSelectedBackColor() As System.Drawing.Color
        Get
            Return Color.Yellow
        End Get
    End Property

    ''' <summary>
    ''' 選挙人選択状況(投票所人数コントロール)の背景色(受付済).
    ''' </summary>
    Protected ReadOnly Property SenkyokenKoSuuAcceptBackColor() As System.Drawing.Color
        Get
            Return Color.Gray
        End Get
    End Property

    ''' <summary>
    ''' 選挙人選択状況(投票所人数コントロール)の文字色(未選択).
    ''' </summary>
    Protected ReadOnly Property SenkyokenKoSuuDefaultForeColor() As System.Drawing.Color
        Get
            Return Color.Black
        End Get
    End Property

    ''' <summary>
    ''' 選挙人選択状況(投票所人数コントロール)の文字色(取消).
    ''' </summary>
    Protected ReadOnly Property SenkyokenKoSuuCancelForeColor() As System.Drawing.Color
        Get
            Return Color.Red
        End Get
    End Property

#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' Chains to the full constructor with Long.MinValue, an empty list kind and Date.MinValue, so
    ''' the form can be built without a person.
    ''' </summary>
    Public Sub New()
        Me.New(Long.MinValue, String.Empty, Date.MinValue)

    End Sub

    Public Sub New( _
        ByVal lngPersonNumber As Long, _
        ByVal strListKindCode As String, _
        ByVal datExecuteDay As Date)

        ' The base receives the person number, list kind code and execution day before
        ' InitializeComponent creates the controls.
        MyBase.New(lngPersonNumber, strListKindCode, datExecuteDay)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

#Region " プロシージャ 投票所人数, データ有無判定 "

    ''' <summary>
    ''' 署名情報データグリッドビューの表示設定
    ''' </summary>
    Protected Function ShowDataAcceptDGV(ByRef datVoter As DataRow, ByRef datVoteInfo As DataTable) As Boolean
        ' Clears the grid rows, then writes the numbers 1 to Max into the first Max labels. It
        ' always returns True; labels past Max keep whatever text they had.
        Dim blnOK As Boolean = True
        Dim SASIOSA As String
        Dim Max As Integer

        Dim i As Integer

        DGVSign.Rows.Clear()


        ' Max comes from the 続柄コード column through GetSenkyokenKoSuu, which passes it through
        ' unchanged. For example, a code of 4 numbers four labels.
        Max = GetSenkyokenKoSuu(GetInteger(datVoter.Item("続柄コード")))

        For i = 1 To Max
            SASIOSA = "Lbl" + i.ToString(BARCODE_ELECTION_ID_FORMAT)
            ' Controls(name) must return a label for each i up to Max, or setting Text fails.
            Controls(SASIOSA).Text = i.ToString

        Next

        Return (blnOK)

    End Function

    ''' <summary>
    ''' 世帯コードに応じて、投票所人数を取得する
    ''' </summary>
    ''' <param name="kuchiSuu">
    ''' 世帯コード
    ''' </param>
    ''' <returns>
    ''' 選挙投票所人数
    ''' </returns>
    Protected Function GetSenkyokenKoSuu(ByVal kuchiSuu As Integer) As Integer
        ' The argument is returned as is, so the count equals the code passed in.
        Return (kuchiSuu)

    End Function

#End Region

#Region " プロシージャ 初期化処理 "

    ''' <param name="frmOwner">
    ''' 親フォーム.<br/>
    ''' ※初期化後、この内容にしたがってフォームが全画面もしくは on-form モードで表示されます。
    ''' </param>
    Protected Overrides Sub Initialize( _
        ByRef frmOwner As Windows.Forms.Form, _
        ByRef intFormIndex As Integer _
        )

        ' Terminal print settings are copied only when a terminal object exists. Otherwise the
        ' flags keep their earlier values.
        If AppGlobal.Terminal IsNot Nothing Then
            ' PrintLabelForm is True whenever the F09 enabled kind is anything but NONE.
            PrintLabelForm = (Not EnabledCtrlF09 = FunctionEnabledKind.NONE)

            '宣誓書は印刷する？
            PrintLabel = (Not AppGlobal.Terminal.PrintOathLabelBefore = OathLabelKind.NONE)

            '宣誓書は印刷する？(全体)
            PrintLabel = PrintLabel And AppGlobal.Terminal.PrintLabelBefore

            'はがきは印刷する？
            PrintDeliveryLabel = False
            '宣誓書は印刷する？(種別)
            PrintOathLabel = AppGlobal.Terminal.PrintOathLabelBefore

            '連記代表者宣誓書を印刷する？
            PrintOathLabelRepresent = AppGlobal.Terminal.PrintOathLabelRepresentBefore

            'レイアウト番号(代表者ラベルシート)
            LabelLayoutName = AppGlobal.Terminal.LabelLayoutBefore

        End If

        'フォーカス設定
        FOCUS_DEFAULT_BARCODE = True
        Dim sign_col As New Windows.Forms.DataGridViewComboBoxColumn

        ' The base initialisation receives the background image and owner before the labels are
        ' reset and wired.
        MyBase.Initialize(IMAGE_FILENAME_BG, frmOwner, intFormIndex)

        Dim sasiosa As String
        Dim ii As Integer

        'クリア処理
        ClearSenkyokenKoSuu()

        ii = 1
        Do


            sasiosa = "Lbl" + ii.ToString(BARCODE_ELECTION_ID_FORMAT)


            ' Only labels that exist get the click handler.
            If Controls(sasiosa) IsNot Nothing Then
                ' AddHandler is not paired with RemoveHandler. Each call to Initialize therefore
                ' adds one more subscription per label, and a click then runs the handler once per
                ' subscription.
                AddHandler Controls(sasiosa).Click, AddressOf SenkyokenKoSuu_Click

            End If
            ii = ii + 1

        Loop Until ii > SenkyokenKoSuuMax

    End Sub

    ''' <summary>
    ''' 選挙投票所人数のクリック時
    ''' </summary>
    Protected Overridable Sub SenkyokenKoSuu_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' 広域投票者有効ラベルのクリック時
    ''' </summary>
    Protected Overridable Sub LblVoterEnabled_Click(sender As Object, e As EventArgs) Handles LblVoterEnabled.Click

    End Sub

    ''' <summary>
    ''' コントロール削除時に、選挙投票所人数の値もリセットする
    ''' </summary>
    Protected Overloads Overrides Sub ClearControls()
        ' The parameterless overload passes True, so the base also disposes the search data.
        ClearControls(True)

    End Sub

    ''' <summary>
    ''' コントロール消去時に、選挙投票所人数の値もリセットする
    ''' </summary>
    Protected Overloads Overrides Sub ClearControls(ByRef bolDisposeSearchData As Boolean)
        ' The labels are reset first, then the base clears its own controls with the caller's
        ' flag.
        ClearSenkyokenKoSuu()
        MyBase.ClearControls(bolDisposeSearchData)

    End Sub

    ''' <summary>
    ''' 選挙投票所人数のクリア
    ''' </summary>
    Protected Sub ClearSenkyokenKoSuu()

        Dim sasiosa As String
        Dim ii As Integer

        ii = 1
        Do
            sasiosa = "Lbl" + ii.ToString(BARCODE_ELECTION_ID_FORMAT)
            ' No Nothing check is made here, unlike Initialize, so a missing label name stops the
            ' loop with an exception.
            Controls(sasiosa).Text = String.Empty
            Controls(sasiosa).ForeColor = SenkyokenKoSuuDefaultForeColor
            Controls(sasiosa).BackColor = SenkyokenKoSuuDefaultBackColor
            Controls(sasiosa).Tag = String.Empty

            ii = ii + 1

        Loop Until ii > SenkyokenKoSuuMax

    End Sub

    ''' <summary>
    ''' 署名情報から一致しているデータを全て取得する.<br/>
    ''' ※署名簿情報(選挙人[入所日][退所日]を考慮なし)
    ''' </summary>
    ''' <param name="wPersonNumber">個人番号</param>
    ''' <param name="wListKind">名簿区分</param>
    ''' <param name="wExecuteDay">執行日</param>
    ''' <returns>対象者の署名簿情報を返却する</returns>
    Protected Function GetSignInfo( _
            ByRef wPersonNumber As Long, _
            ByRef wListKind As String, _
            ByRef wExecuteDay As Date _
            ) As DataTable

        Dim rtnDtb As DataTable
        Dim blnParse As Boolean
        Dim wSqlStr As String
        Dim wSqlWhereStr As String

        ' The WHERE clause matches the person number, list kind and execution day. Single quotes
        ' in the list kind are doubled so the value stays one SQL string literal.
        wSqlWhereStr = "[個人番号]=" & wPersonNumber.ToString

        wSqlWhereStr &= " AND [名簿区分]='" & Replace(wListKind, "'", "''") & "'"

        wSqlWhereStr &= " AND [執行日]=" & GetSqlDayValue(wExecuteDay)
        ' Rows are ordered by 処理ID. CanSqlCreate writes each row's colNum (1, 2, 3...) into 処理ID,
        ' so the result comes back in grid order.
        wSqlStr = "SELECT * FROM [署名簿情報] WHERE " & wSqlWhereStr & " ORDER BY [処理ID] ASC;"

        rtnDtb = Nothing
        blnParse = True
        ' On any failure an error box shows the SQL and the function returns Nothing, so callers
        ' must test for Nothing before reading rows.
        Try
            rtnDtb = AppGlobal.DB.GetDataTable(wSqlStr)

        Catch exDB As MessageDialogErrorException
            Me.ShowErrorBox(AppGlobal.User, "情報の検索中にエラーが発生しました。", exDB, wSqlStr)
            blnParse = False

        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "検索中にエラーが発生しました。", ex, wSqlStr)
            blnParse = False

        Finally
            If (Not blnParse) AndAlso (rtnDtb IsNot Nothing) Then
                rtnDtb.Dispose()
                rtnDtb = Nothing

            End If

        End Try

        Return (rtnDtb)

    End Function


#End Region

#Region "DGVSignのイベントハンドル"

#Region "DoubleClick"
    ''' <summary>
    ''' [署名簿記入日],[署名簿受付日]をダブルクリックした時(カレンダー)
    ''' </summary>
    Private Sub DGVSign_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVSign.CellDoubleClick

        Dim wAcceptCalendar As AcceptCalendar

        ' Only the 署名簿記入日 (colSignDay) and 署名簿受付日 (colAcceptDay) columns open the calendar.
        ' Double-clicks on other cells are ignored.
        If e.ColumnIndex.Equals(DGVSign.Columns("colSignDay").Index) Or e.ColumnIndex.Equals(DGVSign.Columns("colAcceptDay").Index) Then

            ' The pending edit is committed first so the calendar starts from the text just typed.
            ' RefreshEdit afterwards reloads the editing control from the cell value, so a date
            ' chosen in the calendar appears.
            Me.DGVSign.CommitEdit(DataGridViewDataErrorContexts.Commit)
            wAcceptCalendar = New AcceptCalendar(Me.DGVSign.CurrentCell, Me)
            wAcceptCalendar.ShowDialog(Me)
            Me.DGVSign.RefreshEdit()

        End If
    End Sub
#End Region

#Region "Format"
    ''' <summary>
    ''' [署名簿記入日],[署名簿受付日]のフォーマット設定
    ''' </summary>
    ''' <remarks>セル値が編集されてから発生するイベント</remarks>
    Private Sub DGVSign_CellDayChange_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGVSign.CellEndEdit

        Dim tempStr As String = String.Empty

        If Me.DGVSign.CurrentCell.ColumnIndex.Equals(DGVSign.Columns("colSignDay").Index) Or Me.DGVSign.CurrentCell.ColumnIndex.Equals(DGVSign.Columns("colAcceptDay").Index) Then
            ' A Nothing cell is left untouched. Only cells with a value are normalised.
            If Me.DGVSign(e.ColumnIndex, e.RowIndex).Value Is Nothing Then

            Else
                tempStr = Me.DGVSign(e.ColumnIndex, e.RowIndex).Value.ToString
                '使用する数値を半角に変換。
                tempStr = StrConv(tempStr, VbStrConv.Narrow, 0)

                '日付入力確認
                If 0 < tempStr.Length Then

                    ' getNearDate picks a year for a month-day entry. ActionDateControlLostFocus
                    ' then formats the result (or the unparsed text) into the cell's display form.
                    tempStr = getNearDate(tempStr)

                    Me.DGVSign(e.ColumnIndex, e.RowIndex).Value = AppGlobal.Format.ActionDateControlLostFocus(tempStr)
                End If
            End If
        End If


    End Sub
#End Region

#Region "近い日付の取得"
    ''' <summary>
    ''' 近い日付を取得
    ''' </summary>
    ''' <param name="wStrDate">元となる日付(MMdd)</param>
    ''' <returns>導き出された日付</returns>
    Private Function getNearDate(ByRef wStrDate As String) As String
        ' Reads wStrDate as month and day ("MMdd") and picks the date in the previous, current or
        ' next year that lies closest to today. The winning date is written back to the ByRef
        ' argument as text and also returned. Input that does not parse comes back unchanged
        ' except for zero padding.
        Dim ViewDate As Date
        Dim FormatD As String = "MMdd"
        Dim rtnStr As String
        Dim Max As Long = 365
        Dim Diff_P As Date
        Dim Diff_M As Date
        Dim Diff_P_Day As Long
        Dim Diff_M_Day As Long
        Dim Diff_T_Day As Long
        Dim wArrayList As ArrayList
        Dim itemList As ArrayList
        Dim ii As Long


        ' A three-character entry is padded on the left, so "315" becomes "0315" (15 March) rather
        ' than failing the four-character format.
        If 3 = wStrDate.Length Then
            wStrDate = "0" & wStrDate
        End If

        Try
            ' ParseExact with a null provider uses the current culture. The format has no year, so
            ' the parsed date lies in the current year. "0229" therefore fails outside leap years
            ' and is returned as typed.
            ViewDate = Date.ParseExact(wStrDate, FormatD, Nothing)
        Catch ex As Exception
            rtnStr = wStrDate
            Return (rtnStr)

        End Try

        'マイナス方向の決定
        Diff_M = getTimeDate(ViewDate, -1)

        'プラス方向決定
        Diff_P = getTimeDate(ViewDate, 1)

        ' Three signed day distances from today are taken, for the current-year date and the dates
        ' one year earlier and one year later.
        Diff_T_Day = DateDiff(DateInterval.Day, NowDateTime.Date, ViewDate)

        'マイナス方向の日数を取得        
        Diff_M_Day = DateDiff(DateInterval.Day, NowDateTime.Date, Diff_M)

        'プラス方向の日数を取得
        Diff_P_Day = DateDiff(DateInterval.Day, NowDateTime.Date, Diff_P)

        'マイナスの消去
        If Diff_T_Day.ToString()(0).Equals("-"c) Then
            Diff_T_Day = Diff_T_Day * -1
        End If
        If Diff_M_Day.ToString()(0).Equals("-"c) Then
            Diff_M_Day = Diff_M_Day * -1
        End If
        If Diff_P_Day.ToString()(0).Equals("-"c) Then
            Diff_P_Day = Diff_P_Day * -1
        End If

        itemList = New ArrayList
        wArrayList = New ArrayList

        'リストへの追加
        '同年の日数
        itemList.Add(Diff_T_Day)
        'マイナス方向の日数
        itemList.Add(Diff_M_Day)
        'プラス方向の日数
        itemList.Add(Diff_P_Day)
        '同年の日付
        wArrayList.Add(New CodeItemString(CStr(ViewDate), CStr(Diff_T_Day)))
        'マイナス方向の日付
        wArrayList.Add(New CodeItemString(CStr(Diff_M), CStr(Diff_M_Day)))
        'プラス方向の日付
        wArrayList.Add(New CodeItemString(CStr(Diff_P), CStr(Diff_P_Day)))

        '計算
        For ii = 0 To Max

            If (itemList.IndexOf(ii)) >= 0 Then
                ' The Text of the matching CodeItemString becomes the result. That is the CStr
                ' form of the chosen date, which has no time part because the parsed date is at
                ' midnight.
                wStrDate = (CType(wArrayList(itemList.IndexOf(ii)), CodeItemString)).Text
                Exit For
            End If

        Next

        Return (wStrDate)

    End Function

    ''' <summary>
    ''' 年数を足し引きした日付を取得する。
    ''' </summary>
    ''' <param name="wInputDay">元になる日付</param>
    ''' <param name="wDiffYear">足し引きする年数</param>
    ''' <returns>変更された日付</returns>
    Private Function getTimeDate(ByRef wInputDay As Date, ByRef wDiffYear As Integer) As Date
        Dim outTimeDate As Date
        ' AddYears keeps month and day but moves 29 February to 28 February in a non-leap target
        ' year.
        outTimeDate = wInputDay.AddYears(wDiffYear)
        Return (outTimeDate)
    End Function
#End Region

#Region "EditingControlShowing"

    ''' <summary>
    ''' 編集コントロール表示時に入力制限を設定する
    ''' </summary>
    Private Sub DGVSign_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DGVSign.EditingControlShowing

        'Data_TextBox Key_Press Delegate
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim datagrid As DataGridView = CType(sender, DataGridView)

            Dim datagridTextBox As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)

            ' The grid reuses one editing control across cells, so the handler is always removed
            ' first. Without that, each edit would attach another handler, and columns that should
            ' accept any text would keep the digits-only filter.
            RemoveHandler datagridTextBox.KeyPress, AddressOf DGVSign_TextBox_KeyPress

            ' Only the book, page and line number columns get the digits-only filter.
            If datagrid.CurrentCell.OwningColumn.Name = "colBook" _
                Or datagrid.CurrentCell.OwningColumn.Name = "colPage" _
                Or datagrid.CurrentCell.OwningColumn.Name = "colLine" Then


                AddHandler datagridTextBox.KeyPress, AddressOf DGVSign_TextBox_KeyPress
            End If
        End If

        'ComboBox_Key_Press Delegate
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            Dim datagrid As DataGridView = CType(sender, DataGridView)

            Dim datagridComboBox As DataGridViewComboBoxEditingControl = CType(e.Control, DataGridViewComboBoxEditingControl)

            ' Both combo handlers are removed first for the same reason as the text box: the
            ' editing control is shared between combo cells.
            RemoveHandler datagridComboBox.KeyPress, AddressOf DGVSign_ComboBox_KeyPress
            RemoveHandler datagridComboBox.PreviewKeyDown, AddressOf DGVSign_ComboBox_PreviewKeyDown


            If datagrid.CurrentCell.OwningColumn.Name = "colCompare" Then
                AddHandler datagridComboBox.KeyPress, AddressOf DGVSign_ComboBox_KeyPress
                'コンボボックスのスタイルをドロップダウンに設定
                datagridComboBox.DropDownStyle = ComboBoxStyle.DropDown
                AddHandler datagridComboBox.PreviewKeyDown, AddressOf DGVSign_ComboBox_PreviewKeyDown
            End If
        End If

    End Sub


#Region "KeyPress"
    ''' <summary>
    ''' 編集セル(テキストボックス)に入力制限を設ける
    ''' </summary>
    Private Sub DGVSign_TextBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        ' Any key other than 0 to 9 and Backspace is swallowed by setting Handled, so letters,
        ' signs and spaces never reach the cell. The same test is used for the colCompare combo
        ' below.
        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> ControlChars.Back Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' 編集セル(コンボボックス)に入力制限を設ける
    ''' </summary>
    Private Sub DGVSign_ComboBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

        If (e.KeyChar < "0"c Or "9"c < e.KeyChar) And e.KeyChar <> ControlChars.Back Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' This handler is attached to the grid itself as well as to the colCompare combo. Return or
    ''' Tab moves to colAcceptDay in the current row and puts focus on BtnAccept. Nothing happens
    ''' when there is no current row.
    ''' </summary>
    Private Sub DGVSign_ComboBox_PreviewKeyDown(sender As System.Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles DGVSign.PreviewKeyDown

        If DGVSign.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' KeyCode ignores modifier keys, so Shift+Tab and Shift+Enter also match here, while
        ' KeyData matches only the plain keys.
        If e.KeyCode = Keys.Return Or e.KeyData = Keys.Return _
        Or e.KeyCode = Keys.Tab Or e.KeyData = Keys.Tab Then

            ' Sets the selection colours of colAcceptDay to white on black so the jumped-to cell
            ' does not look highlighted. DGVSign_MouseDown puts back Empty and White when a row
            ' header is clicked.
            DGVSign.Columns("colAcceptDay").DefaultCellStyle.SelectionBackColor = Color.White
            DGVSign.Columns("colAcceptDay").DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
            DGVSign.CurrentCell = DGVSign.Item(DGVSign.Columns("colAcceptDay").Index, DGVSign.CurrentRow.Index)
            DGVSign.Rows(DGVSign.CurrentRow.Index).Selected = True
            DGVSign.Select()
            Me.Refresh()
            BtnAccept.Focus()
        End If

    End Sub
#End Region

#End Region

#Region "CellValidating"
    ''' <summary>
    ''' [照合]で受渡ができるもの、出来ないものを制限
    ''' </summary>
    Private Sub DGVSign_CellValidating(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DGVSign.CellValidating
        ' Applies only when the validated column is colCompare and that column is a combo column.
        Dim dgv As DataGridView = CType(sender, DataGridView)

        If dgv.Columns(e.ColumnIndex).Name = "colCompare" _
            And TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then
            ' If the typed text parses as an integer below mstCheckRowsCount, the cell value is
            ' replaced by that integer's plain string. For example, text that parses to 3 is
            ' stored as "3". Text that does not parse, or values at or above the bound, are left
            ' alone.
            If AppGlobal.Format.TryParseInteger(CStr(e.FormattedValue)) Then
                If mstCheckRowsCount > AppGlobal.Format.ParseInteger(CStr(e.FormattedValue)) Then
                    Dim col As DataGridViewComboBoxColumn = CType(dgv.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)

                    '入力値がmstCheckRowsCountより小さい場合は整数値に整形してセルに設定する
                    dgv(e.ColumnIndex, e.RowIndex).Value = CStr(AppGlobal.Format.ParseInteger(CStr(e.FormattedValue)))
                End If
            End If
        End If

    End Sub
#End Region

#Region "DataError"
    ''' <summary>
    ''' [照合]をコンボボックスにしていることによるエラーを回避
    ''' </summary>
    Private Sub DGVSign_DataError(sender As Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DGVSign.DataError

        ' Handling this event keeps the grid from showing its default error dialog, for example
        ' when a typed colCompare value is not in the combo's item list. Cancel stays False.
        e.Cancel = False

    End Sub
#End Region

#Region "RowHeaderMouseDoubleClick"
    ''' <summary>
    ''' Deletes the row whose header was double-clicked. First it requires the other rows to have
    ''' valid dates and positive book/page/line numbers, and no book/page/line conflicts in the
    ''' database. Then it saves the remaining rows, and it puts the row back if the save fails.
    ''' Every exit after a check resets SelectionMode to CellSelect.
    ''' </summary>
    Private Sub DGVSign_RowHeaderMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGVSign.RowHeaderMouseDoubleClick

        Dim cell As DataGridViewCell
        Dim RowCount As Integer = 0
        Dim blnOK As Boolean
        Dim blnCheck As Boolean
        Dim errText As String
        Dim errName As String
        Dim incorrectName As String
        Dim CanSqlCreate As Boolean
        Dim removedRow As DataGridViewRow

        Dim ii As Integer
        Dim Max As Integer

        '削除したい行を取得(1行のみ)
        For Each cell In DGVSign.SelectedCells
            ' RowCount ends as the row of the last cell enumerated. DGVSign_MouseDown switched to
            ' FullRowSelect on the header click, so the selected cells belong to the clicked row.
            RowCount = cell.RowIndex
        Next

        '確認
        If Not Me.ShowQuestionBox(Me, "選択した署名簿情報を表から削除しますか？", False) Then
            Exit Sub
        End If


        '不正チェック
        blnCheck = True
        blnOK = True

        incorrectName = "不正"


        Max = 0
        wMessageArray = New ArrayList

        ' Both passes stop before the last grid row. They also skip the current row, which is the
        ' row being deleted because MouseDown made it current.
        For ii = 0 To (DGVSign.Rows.Count - 2)
            'データグリッドのコントロールがあるところは、すでにチェック済み
            If Not ii.Equals(DGVSign.CurrentRow.Index) Then


                ' IsInputData only fails on a non-empty date that does not parse. It also adds the
                ' failing column index to wMessageArray and moves CurrentCell to that cell.
                blnCheck = IsInputData(ii)


                If Not blnCheck Then

                    blnOK = False
                    Max = ii
                End If

            End If

        Next
        ' Builds one message naming each failing column once, with the word 不正 (invalid).
        errText = GetNotInputColumnsName(Me.wMessageArray, incorrectName)

        If Not blnOK Then
            ShowInformationBox(Me, ("削除処理を行うことができません。" & errText & ""))
            DGVSign.SelectionMode = DataGridViewSelectionMode.CellSelect
            Exit Sub
        End If


        '未入力チェック

        For ii = 0 To (DGVSign.Rows.Count - 2)
            'データグリッドのコントロールがあるところは、すでにチェック済み
            If Not ii.Equals(DGVSign.CurrentRow.Index) Then


                ' CanAccept requires positive integers in the line, visible page and book columns,
                ' and records failures in wMessageArray. This second pass runs only if the first
                ' found nothing, so the list then holds only these failures.
                blnCheck = CanAccept(ii)


                If Not blnCheck Then

                    blnOK = False
                    Max = ii
                End If

            End If

        Next


        errName = "未入力"

        errText = GetNotInputColumnsName(Me.wMessageArray, errName)

        If Not blnOK Then
            ShowInformationBox(Me, ("削除処理を行うことができません。" & errText & ""))

            DGVSign.SelectionMode = DataGridViewSelectionMode.CellSelect


            Exit Sub
        End If

        '簿冊番号・頁番号・行番号が既に使われていないかチェックする
        blnOK = Me.IsExistSign(RowCount)

        If Not blnOK Then
            ShowInformationBox(Me, "削除処理を行うことができません。↓↓入力されている簿冊番号・頁番号・行番号はすでに使用されています。")

            DGVSign.Select()
            Me.Refresh()

            ' Puts the cursor on the book number of RowCount, the row being deleted. IsExistSign
            ' has already selected the conflicting row.
            Me.DGVSign.CurrentCell = Me.DGVSign(DGVSign.Columns("colBook").Index, RowCount)
            DGVSign.Rows(RowCount).Selected = True

            DGVSign.SelectionMode = DataGridViewSelectionMode.CellSelect

            Exit Sub

        End If


        '行を削除する
        removedRow = DGVSign.Rows(RowCount)
        ' The remaining rows are numbered 1 to n in colNum, which CanSqlCreate stores as 処理ID. For
        ' example, deleting the second of three rows renumbers the last row from 3 to 2.
        DGVSign.Rows.RemoveAt(RowCount)

        For ii = 0 To (DGVSign.Rows.Count - 1)
            DGVSign.Rows(ii).Cells("colNum").Value = Nothing
            DGVSign.Rows(ii).Cells("colNum").Value = CStr(ii + 1)
        Next


        ' The grid row is put back if the save fails.
        CanSqlCreate = Me.CanSqlCreate()

        If Not CanSqlCreate Then
            DGVSign.Rows.Insert(RowCount, removedRow)
            For ii = 0 To (DGVSign.Rows.Count - 1)
                DGVSign.Rows(ii).Cells("colNum").Value = CStr(ii + 1)
            Next
        End If

        DGVSign.VirtualMode = True
        DGVSign.VirtualMode = False

        DGVSign.SelectionMode = DataGridViewSelectionMode.CellSelect

        ' With no rows left, the accept button is disabled.
        If DGVSign.Rows.Count.Equals(0) Then
            BtnAccept.Enabled = False
        End If

    End Sub

#End Region

#Region "MouseDown"
    ''' <summary>
    ''' Switches the grid between whole-row selection (a row-header click, used for deleting) and
    ''' cell selection (a cell click). Clicks on column headers or empty space have a row index
    ''' below 0 and are ignored.
    ''' </summary>
    Private Sub DGVSign_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DGVSign.MouseDown

        Dim ht As DataGridView.HitTestInfo = CType(sender, DataGridView).HitTest(e.X, e.Y)
        ' データがない行ならば何もしない
        If ht.RowIndex < 0 Then
            Exit Sub
        End If

        Dim SelMode As DataGridViewSelectionMode = DGVSign.SelectionMode


        'ヘッダをクリックした場合
        Select Case ht.Type
            Case DataGridViewHitTestType.RowHeader
                ' When the grid is already in FullRowSelect, nothing changes, so repeated header
                ' clicks keep the same selection.
                If SelMode.Equals(DataGridViewSelectionMode.FullRowSelect) Then

                    Exit Sub
                Else
                    DGVSign.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    ' The current cell moves to the first column of the clicked row. That makes it
                    ' CurrentRow, which RowHeaderMouseDoubleClick relies on.
                    DGVSign.CurrentCell = DGVSign(0, ht.RowIndex)
                    DGVSign.Rows(ht.RowIndex).Selected = True

                    ' Restores the colAcceptDay selection colours that
                    ' DGVSign_ComboBox_PreviewKeyDown set to white on black.
                    DGVSign.Columns("colAcceptDay").DefaultCellStyle.SelectionBackColor = Color.Empty
                    DGVSign.Columns("colAcceptDay").DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White

                End If

            Case DataGridViewHitTestType.Cell
                If SelMode.Equals(DataGridViewSelectionMode.CellSelect) Then
                    Exit Sub
                Else
                    DGVSign.SelectionMode = DataGridViewSelectionMode.CellSelect
                    DGVSign.CurrentCell = DGVSign(0, ht.RowIndex)
                    DGVSign.Rows(ht.RowIndex).Selected = True

                End If
            Case Else

                Exit Sub
        End Select

    End Sub
#End Region

#Region "canAcceptNum"
    ''' <summary>
    ''' Checks line, then page (only while that column is visible), then book. Each must be an
    ''' integer greater than 0. Each failure appends the column index to wMessageArray and moves
    ''' CurrentCell there, so the cursor ends on the last failing column in that order. A hidden
    ''' page column is never checked.
    ''' </summary>
    Protected Function CanAccept(ByRef RowCount As Integer) As Boolean
        Dim BlnNum As Boolean = True

        If Not canAcceptNum("colLine", RowCount) Then

            wMessageArray.Add(DGVSign.Columns("colLine").Index)
            Me.DGVSign.CurrentCell = Me.DGVSign(DGVSign.Columns("colLine").Index, RowCount)
            BlnNum = False

        End If

        If DGVSign.Columns("colPage").Visible Then


            If Not canAcceptNum("colPage", RowCount) Then

                wMessageArray.Add(DGVSign.Columns("colPage").Index)
                Me.DGVSign.CurrentCell = Me.DGVSign(DGVSign.Columns("colPage").Index, RowCount)
                BlnNum = False

            End If
        End If
        If Not canAcceptNum("colBook", RowCount) Then

            wMessageArray.Add(DGVSign.Columns("colBook").Index)
            Me.DGVSign.CurrentCell = Me.DGVSign(DGVSign.Columns("colBook").Index, RowCount)
            BlnNum = False

        End If

        Return (BlnNum)
    End Function


    ''' <summary>
    ''' A date cell that is Nothing or "" passes. Only non-empty text that TryParseDate rejects
    ''' fails, and that failure is recorded in wMessageArray with CurrentCell moved to the cell. The
    ''' accept day is checked before the sign day.
    ''' </summary>
    Protected Function IsInputData(ByRef RowCount As Integer) As Boolean
        Dim BlnNum As Boolean = True
        Dim ColumnName As String

        '日付の確認（受付日）

        If Me.DGVSign.Rows(RowCount).Cells("colAcceptDay").Value IsNot Nothing Then

            ColumnName = "colAcceptDay"
            If Not DGVSign.Rows(RowCount).Cells("colAcceptDay").Value.Equals("") And Not canAcceptDay(ColumnName, RowCount) Then
                wMessageArray.Add(DGVSign.Columns("colAcceptDay").Index)

                Me.DGVSign.CurrentCell = Me.DGVSign(DGVSign.Columns("colAcceptDay").Index, RowCount)
                BlnNum = False


            End If
        End If

        '日付の確認（証書受渡日）
        If Me.DGVSign.Rows(RowCount).Cells("colSignDay").Value IsNot Nothing Then

            ColumnName = "colSignDay"
            If Not DGVSign.Rows(RowCount).Cells("colSignDay").Value.Equals("") And Not canAcceptDay(ColumnName, RowCount) Then
                wMessageArray.Add(DGVSign.Columns("colSignDay").Index)

                Me.DGVSign.CurrentCell = Me.DGVSign(DGVSign.Columns("colSignDay").Index, RowCount)
                BlnNum = False


            End If
        End If


        Return (BlnNum)
    End Function

    ''' <summary>
    ''' 数量を取得
    ''' </summary>
    ''' <param name="ColumnName">列名</param>
    ''' <param name="RowCount">行数</param>
    ''' <returns>true:入力規制に合致</returns>
    Private Function canAcceptNum(ByRef ColumnName As String, ByRef RowCount As Integer) As Boolean
        ' Passes only when the text parses as an integer and is greater than 0. For example, "12"
        ' passes, while "0" and "-3" fail.
        Dim BlnNum As Boolean
        BlnNum = AppGlobal.Format.TryParseInteger(CStr(DGVSign.Rows(RowCount).Cells(ColumnName).Value))
        If BlnNum AndAlso Not (0 < CInt(DGVSign.Rows(RowCount).Cells(ColumnName).Value)) Then
            BlnNum = False
        End If

        Return (BlnNum)
    End Function

    Private Function canAcceptDay(ByRef ColumnName As String, ByRef RowCount As Integer) As Boolean
        Dim BlnNum As Boolean
        ' The result depends only on TryParseDate. An empty cell is filtered out earlier by
        ' IsInputData.
        BlnNum = AppGlobal.Format.TryParseDate(CStr(DGVSign.Rows(RowCount).Cells(ColumnName).Value))

        Return (BlnNum)
    End Function

    ''' <summary>
    ''' Sorts the index list in place and appends a column's header only where the next index
    ''' differs, or at the end, so each column is named once. For example, [5, 3, 5] becomes [3, 5,
    ''' 5], which gives "H3・H5" followed by "が" + wMessage + "です。". An empty list returns an empty
    ''' string.
    ''' </summary>
    Protected Function GetNotInputColumnsName(ByRef wMessageArray As ArrayList, ByRef wMessage As String) As String
        Dim outMsg As String = String.Empty
        Dim wRowCount As Integer
        Dim Max As Integer
        wMessageArray.Sort()

        For wRowCount = 0 To (wMessageArray.Count - 1)
            Max = wMessageArray.Count - 1
            If wRowCount < Max Then
                If Not (wMessageArray(wRowCount).Equals(wMessageArray(wRowCount + 1))) Then
                    outMsg = outMsg & "" & Me.DGVSign.Columns(CType(wMessageArray(wRowCount), Integer)).HeaderText & "・"

                End If

            Else
                outMsg = outMsg & "" & Me.DGVSign.Columns(CType(wMessageArray(wRowCount), Integer)).HeaderText & "・"
            End If

        Next


        '文字の切り取り
        If outMsg.Length > 0 Then
            ' Removes the trailing "・" before adding the closing phrase.
            outMsg = "" & outMsg.Substring(0, outMsg.Length - 1) & "が" & wMessage & "です。"

        End If

        Return (outMsg)

    End Function
#End Region

#Region "Update"

    ''' <summary>
    ''' 署名簿情報テーブルを更新する
    ''' </summary>
    Protected Function CanSqlCreate() As Boolean
        ' Builds one DELETE for the person, list kind and execution day, followed by one INSERT
        ' per grid row. canSqlCommand runs them all, so the table ends up matching the grid.
        ' Returns False if that batch fails.
        Dim CanAcceptSqlCreate As Boolean = True
        Dim SqlArray As ArrayList
        Dim cmdText As String
        Dim ii As Integer

        SqlArray = New ArrayList


        cmdText = "DELETE FROM [署名簿情報]"

        cmdText &= " WHERE [個人番号] = " & GetInteger(Me.DataVoter.Item("個人番号")) & ""

        cmdText &= " AND [名簿区分] = '" & Replace(GetString(Me.DataVoter.Item("名簿区分")), "'", "''") & "'"

        cmdText &= " AND [執行日] = " & GetSqlDayValue(GetDate(Me.DataVoter.Item("執行日"))) & ""

        SqlArray.Add(cmdText)

        For ii = 0 To (DGVSign.Rows.Count - 1)
            ' The last grid row is left out when CanAccept rejects it. This call also adds to
            ' wMessageArray and moves CurrentCell as a side effect. Earlier rows are inserted
            ' without this check.
            If Not Me.CanAccept((DGVSign.Rows.Count - 1)) And ii.Equals(DGVSign.Rows.Count - 1) Then

                Exit For

            End If

            cmdText = "INSERT INTO [署名簿情報]([個人番号],[名簿区分],[執行日]"

            cmdText &= ",[処理ID],[署名簿記入日]"
            cmdText &= ",[簿冊番号],[頁番号],[行番号]"
            cmdText &= ",[照合],[署名簿受付日]"
            cmdText &= ",[署名簿処理端末],[UpdateTime],[UpdateUser])"


            cmdText &= "VALUES(" _
                                            & GetInteger(Me.DataVoter.Item("個人番号")) _
                                            & ",'" _
                                            & Replace(GetString(Me.DataVoter.Item("名簿区分")), "'", "''") _
                                            & "'," & GetSqlDayValue(GetDate(Me.DataVoter.Item("執行日"))) & ","
            ' colNum becomes 処理ID, giving 1, 2, 3... in grid order. Non-integer text becomes NULL.
            cmdText &= "" & GetSqlIntegerText(DGVSign.Rows(ii).Cells("colNum").Value) & ","


            ' A Nothing or empty sign date is stored as GetSqlDayValue(Date.MinValue), so no date
            ' is written as the minimum date. The same applies to the accept date below.
            If DGVSign.Rows(ii).Cells("colSignDay").Value Is Nothing Then
                cmdText &= "" & GetSqlDayValue(Date.MinValue) & " ,"
            ElseIf DGVSign.Rows(ii).Cells("colSignDay").Value.Equals("") Then
                cmdText &= "" & GetSqlDayValue(Date.MinValue) & " ,"

            Else

                cmdText &= "" & GetSqlDayValue(CDate(DGVSign.Rows(ii).Cells("colSignDay").Value)) & ","

            End If

            ' A missing book, page or line number is stored as Integer.MinValue. IsExistSign
            ' substitutes the same value, so its comparisons match what is saved.
            If DGVSign.Rows(ii).Cells("colBook").Value Is Nothing Then
                cmdText &= "" & Integer.MinValue & ","
            Else
                cmdText &= "" & CInt(DGVSign.Rows(ii).Cells("colBook").Value) & ","
            End If

            If DGVSign.Rows(ii).Cells("colPage").Value Is Nothing Then
                cmdText &= "" & Integer.MinValue & ","
            Else
                cmdText &= "" & CInt(DGVSign.Rows(ii).Cells("colPage").Value) & ","
            End If

            If DGVSign.Rows(ii).Cells("colLine").Value Is Nothing Then
                cmdText &= "" & Integer.MinValue & ","
            Else
                cmdText &= "" & CInt(DGVSign.Rows(ii).Cells("colLine").Value) & ","
            End If

            cmdText &= "" & GetSqlIntegerText(DGVSign.Rows(ii).Cells("colCompare").Value) & ","

            '日付の確認（受付日）

            If DGVSign.Rows(ii).Cells("colAcceptDay").Value Is Nothing Then
                cmdText &= "" & GetSqlDayValue(Date.MinValue) & " ,"
            ElseIf DGVSign.Rows(ii).Cells("colAcceptDay").Value.Equals("") Then
                cmdText &= "" & GetSqlDayValue(Date.MinValue) & " ,"
            Else

                cmdText &= "" & GetSqlDayValue(CDate(DGVSign.Rows(ii).Cells("colAcceptDay").Value)) & ","

            End If


            ' The row stamp uses the server's current time through GetServerNowSql and the user ID
            ' with quotes doubled.
            cmdText &= "" & GetSqlStringValue(CStr(DGVSign.Rows(ii).Cells("colDealingTerminal").Value)) & "," _
                                          & AppGlobal.DB.GetServerNowSql _
                                          & ",'" & Replace(AppGlobal.User.UserID, "'", "''") _
                                          & "')"
            SqlArray.Add(cmdText)

        Next


        If Not canSqlCommand(SqlArray) Then

            CanAcceptSqlCreate = False

        End If

        Return CanAcceptSqlCreate
    End Function

    ''' <summary>
    ''' セル値をSQLの整数値表現に変換する(整数でない場合はNULL)
    ''' </summary>
    Private Shared Function GetSqlIntegerText(ByVal value As Object) As String
        Dim num As Long
        ' Parsing uses the invariant culture and integer style only. For example, "12" gives "12",
        ' while Nothing, "abc" or "1.5" give NULL.
        If value IsNot Nothing AndAlso Long.TryParse(CStr(value), NumberStyles.Integer, CultureInfo.InvariantCulture, num) Then
            Return num.ToString(CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' 更新
    ''' </summary>
    Private Function canSqlCommand(ByRef wSqlArray As ArrayList) As Boolean

        ' Runs every statement in order on each command, each inside its own serializable
        ' transaction. All transactions are committed only if no exception occurred; otherwise all
        ' are rolled back. Because the DELETE and INSERTs share a transaction, a failed INSERT
        ' also undoes the DELETE.
        Dim CanAcceptSqlCommand As Boolean = True
        Dim wTrn() As DbTransaction = Nothing
        Dim wCmd() As DbCommand = Nothing

        Dim ii As Integer
        Dim Max As Integer
        Dim jj As Integer


        Try
            'DBへ更新
            AppGlobal.DB.OpenConnection()
            wTrn = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)
            wCmd = AppGlobal.DB.GetDataCommand()

            ' GetDataTransaction and GetDataCommand return arrays that are paired by index, and
            ' each command is bound to the transaction at the same position.
            For ii = 0 To wTrn.Length - 1
                wCmd(ii).Transaction = wTrn(ii)
            Next

            For ii = 0 To (wTrn.Length - 1)
                For jj = 0 To (wSqlArray.Count - 1)
                    wCmd(ii).CommandText = CType(wSqlArray(jj), String)
                    Max = wCmd(ii).ExecuteNonQuery()

                    If Not CanAcceptSqlCommand Then

                        Me.ShowErrorBox(AppGlobal.User, "署名簿情報を更新できませんでした。", Nothing, wCmd(ii))

                        Exit For
                    End If

                Next

            Next


        Catch exDB As MessageDialogErrorException
            Me.ShowErrorBox(AppGlobal.User, "署名簿情報の更新中にエラーが発生しました。", exDB)
            CanAcceptSqlCommand = False

        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "署名簿情報の更新中にエラーが発生しました。", ex)
            CanAcceptSqlCommand = False

        End Try


        Try
            If wTrn IsNot Nothing Then
                For ii = 0 To (wTrn.Length - 1)
                    ' Commit or rollback depends on whether the first Try finished without an
                    ' exception. A failing commit also turns the result to False.
                    If CanAcceptSqlCommand Then
                        wTrn(ii).Commit()
                    Else
                        wTrn(ii).Rollback()
                    End If
                Next
            End If

        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "更新処理中にエラーが発生しました。", ex)
            CanAcceptSqlCommand = False

        End Try

        ' The connection is closed and the commands and transactions are disposed whether the
        ' update succeeded or not.
        If AppGlobal.DB.IsOpened Then
            AppGlobal.DB.CloseConnection()
        End If

        If wCmd IsNot Nothing Then
            For ii = 0 To (wCmd.Length - 1)
                wCmd(ii).Dispose()
                wCmd(ii) = Nothing
            Next

            wCmd = Nothing

        End If

        If wTrn IsNot Nothing Then
            For ii = 0 To (wTrn.Length - 1)
                wTrn(ii).Dispose()
                wTrn(ii) = Nothing
            Next
            wTrn = Nothing
        End If

        Return CanAcceptSqlCommand
    End Function

#End Region
#Region "法人名クリア"
    ''' <summary>
    ''' 法人名クリアボタンを押したときの処理
    ''' </summary>
    Protected Overrides Sub OnFunction03Click(sender As Object, e As EventArgs)
        ' IsCtrlDown is reset first so the Ctrl state does not carry over after F3.
        FunctionButtons.IsCtrlDown = False

        ' When clear confirmation is enabled and shown data has not been accepted, the user must
        ' confirm. Cancelling leaves every control as it was.
        If AppGlobal.System.AcceptClearAttention Then
            If (State = FormAcceptStateKind.DATA) And Not (IsAccept) Then
                If Not (AppGlobal.Msg.Show( _
                                        Me, MessageID.OTHERQUS画面消去確認F3, _
                                        BtnAccept.Text, _
                                        TextF03.Replace("\n", String.Empty).Trim, True _
                                        )) Then


                    Exit Sub
                End If
            End If
        End If

        ' Clears the accepted flag, every control including the labels and search data, and
        ' focuses the kana name box for a new search.
        IsAccept = False

        '全コントロールをクリア
        Call ClearControls()

        TxtNameKana.Select()

        State = FormAcceptStateKind.NODATA
    End Sub
#End Region

#Region "対照所クリア"
    ''' <summary>
    ''' 対照所クリアボタンを押したときの処理
    ''' </summary>
    Protected Overrides Sub OnFunction04Click(sender As Object, e As EventArgs)


        ' Works like F3, with the same confirmation, but leaves IsCtrlDown and IsAccept as they
        ' are and puts focus on the polls code box.
        If AppGlobal.System.AcceptClearAttention Then
            If (State = FormAcceptStateKind.DATA) And Not (IsAccept) Then
                If Not (AppGlobal.Msg.Show( _
                                        Me, MessageID.OTHERQUS画面消去確認F4, _
                                        BtnAccept.Text, _
                                        TextF04.Replace("\n", String.Empty).Trim, True _
                                        )) Then
                    Exit Sub
                End If
            End If
        End If
        Call ClearControls()
        TxtPollsCode.Select()
        State = FormAcceptStateKind.NODATA

    End Sub
#End Region
#Region "削除時の再チェック"
    ''' <summary>
    ''' Returns False if any checked grid row's book/page/line numbers are already used in the
    ''' database. It also returns False when a query fails. On a conflict the book cell of that row
    ''' is selected. wRowCount names a row to leave out, or Integer.MinValue to check every row.
    ''' </summary>
    Protected Function IsExistSign(ByRef wRowCount As Integer) As Boolean
        Dim IsExist As Boolean = True
        Dim sqlList As ArrayList
        sqlList = New ArrayList
        Dim selSQL As String = String.Empty
        Dim BookNum As Integer
        Dim PageNum As Integer
        Dim LineNum As Integer
        Dim iCnt As Integer
        Dim data As DataTable
        Dim ii As Integer
        For ii = 0 To DGVSign.Rows.Count - 1

            If (DGVSign.Rows(ii).Cells("colBook").Value Is Nothing) Then
                BookNum = Integer.MinValue
            Else
                BookNum = CInt(DGVSign.Rows(ii).Cells("colBook").Value)
            End If
            If (DGVSign.Rows(ii).Cells("colPage").Value Is Nothing) Then
                PageNum = Integer.MinValue
            Else
                PageNum = CInt(DGVSign.Rows(ii).Cells("colPage").Value)
            End If
            If (DGVSign.Rows(ii).Cells("colLine").Value Is Nothing) Then
                LineNum = Integer.MinValue
            Else
                LineNum = CInt(DGVSign.Rows(ii).Cells("colLine").Value)
            End If


            'SQL文の生成:テーブルを決定
            selSQL = "SELECT * FROM 署名簿情報"
            'SQL文の生成:抽出条件フィールドの追加
            selSQL &= " WHERE (NOT 処理ID = " & GetSqlIntegerText(DGVSign.Rows(ii).Cells("colNum").Value) & ""
            selSQL &= " AND 簿冊番号 = " & BookNum & ""
            selSQL &= " AND 頁番号 = " & PageNum & ""
            selSQL &= " AND 行番号 = " & LineNum & ""
            selSQL &= " AND 個人番号 = " & GetInteger(Me.DataVoter.Item("個人番号")) & ")"


            selSQL &= " OR"

            selSQL &= " (簿冊番号 = " & BookNum & ""
            selSQL &= " AND 頁番号 = " & PageNum & ""
            selSQL &= " AND 行番号 = " & LineNum & ""
            selSQL &= " AND NOT 個人番号 = " & GetInteger(Me.DataVoter.Item("個人番号")) & ")"

            sqlList.Add(selSQL)
        Next ii

        ' The query for the row being deleted is dropped, which shifts the later queries down by
        ' one index.
        If Not wRowCount.Equals(Integer.MinValue) Then
            'データの削除
            sqlList.RemoveAt(wRowCount)


        End If


        For iCnt = 0 To sqlList.Count - 1

            data = getTableData(CStr(sqlList(iCnt)), "署名簿情報検索中にエラーが発生しました。")

            If data Is Nothing Then
                IsExist = False
                Exit For
            End If

            If 0 < data.Rows.Count Then
                Dim rowIdx As Integer = iCnt
                ' Maps a query index back to a grid row after the removal. For example, with four
                ' rows and wRowCount 1, the queries cover rows 0, 2 and 3, so a hit at index 1
                ' selects grid row 2.
                If Not wRowCount.Equals(Integer.MinValue) AndAlso wRowCount <= iCnt Then
                    rowIdx = iCnt + 1
                End If

                DGVSign.Select()
                Me.Refresh()
                Me.DGVSign.CurrentCell = Me.DGVSign.Item(DGVSign.Columns("colBook").Index, rowIdx)

                DGVSign.Rows(rowIdx).Selected = True


                IsExist = False

                Exit For
            End If
        Next


        Return IsExist
    End Function
#Region "データテーブル"
    ''' <summary>
    ''' データテーブルを取得する
    ''' </summary>
    ''' <param name="wSqlStr">SQL文</param>
    ''' <param name="ErrorMessage">エラーメッセージ</param>
    ''' <returns>パラメータ無し(名称あり)</returns>
    Private Function getTableData(ByRef wSqlStr As String, ByRef ErrorMessage As String) As DataTable
        ' Returns Nothing when no database object exists, when it is not created, or after showing
        ' an error box for a failed query. IsExistSign treats Nothing as a failed check.
        Dim wDs As DataTable = Nothing
        Dim exDB As Exception
        If AppGlobal.DB Is Nothing Then
            Return wDs
        End If
        If Not AppGlobal.DB.IsCreated Then
            Return wDs
        End If
        Try
            wDs = AppGlobal.DB.GetDataTable(wSqlStr)
        Catch ex As Exception
            exDB = ex

            ShowErrorBox(AppGlobal.User, ErrorMessage, exDB, wSqlStr)

            If wDs IsNot Nothing Then
                wDs.Dispose()
                wDs = Nothing
            End If
        End Try
        Return (wDs)
    End Function

#End Region
#End Region
#End Region
End Class
