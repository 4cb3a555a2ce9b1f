' Lets the user pick a date range and a reception place, then writes matching uncancelled vote
' records to a fixed-width text file. On load, both date boxes are set to today and the place
' combo is bound to the reception-place table, with an extra ALL row at the top. The output button
' runs CheckInputValue and then ExecOutCSV, which chains GetData4CSV, ShowSaveFileDialog and
' OutCSV, and the form stays disabled for that whole run. The progress bar d_bar and the count box
' txtCount are shared by ExecOutCSV and OutCSV, which reset them around each export.
Option Explicit On

Public Class 返送データ作成

    ''' <summary>
    ''' Value of the ALL row added to the place combo. GetData4CSV treats it as no place filter.
    ''' </summary>
    Const GOKI_ALL_CODE As String = "---"

    '****************************************************************************************************
    '*  フォームイベント
    '****************************************************************************************************

    '**
    '*  フォームロード
    '**
    Private Sub 返送データ作成_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '************************************************************
        '* エラーメッセージボックス
        '************************************************************
        Me.InitializeErrorBox(Me, AppGlobal.System)
        ' The date is written as yyyyMMdd text. CheckInputValue later parses this same text, so
        ' both boxes start out valid and equal.
        txtDateFrom.Text = Today.ToString("yyyyMMdd")
        txtDateFrom.ActionLostFocus()
        txtDateTo.Text = Today.ToString("yyyyMMdd")
        txtDateTo.ActionLostFocus()
        txtCount.Text = "0"
        SetGoki()
    End Sub

    '**
    '*  フォームクロース
    '**
    Private Sub 返送データ作成_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '************************************************************
        '* エラーメッセージボックス
        '************************************************************
        Me.DisposeErrorBox()
    End Sub


    '**
    '*  キー入力フォーカス移動（処理日用）
    '*    開始日でEnterキーを検出したら終了日へフォーカスを移動する
    '**
    Private Sub txtDateFrom_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDateFrom.KeyUp, txtDateTo.KeyUp
        '************************************************************
        '* 変数宣言
        '************************************************************
        Dim wKeyCode As Short       'キー押下時のコード
        Dim wShift As Short         'シフトキー押下状態

        '************************************************************
        '* キー取得
        '************************************************************
        wKeyCode = e.KeyCode
        ' The upper 16 bits of KeyData hold the modifier flags, and dividing by &H10000 shifts
        ' them down.
        wShift = CShort(e.KeyData \ &H10000)

        '****************************************************
        '* キー処理分岐
        '****************************************************
        Select Case wKeyCode

            ' This handler serves both date boxes, but only Enter in the start box moves focus.
            ' Enter in the end box does nothing here.
            Case System.Windows.Forms.Keys.Enter
                If sender.Equals(txtDateFrom) Then
                    txtDateTo.Focus()
                End If
        End Select
    End Sub

    '****************************************************************************************************
    '*  ボタン押下イベント
    '****************************************************************************************************

    '**
    '*  閉じる
    '**
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    '**
    '*  データ出力
    '**
    Private Sub btnOutCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutCSV.Click

        If Not CheckInputValue() Then Exit Sub
        ' Disabling the form blocks further clicks and input while the export runs synchronously
        ' on the UI thread.
        Me.Enabled = False
        ExecOutCSV()
        Me.Enabled = True

    End Sub

    Private Sub SetGoki()

        Dim wSql As String
        Dim wTable As DataTable = Nothing
        Dim wRow As DataRow = Nothing

        wSql = String.Empty

        Try

            wSql = String.Empty
            wSql &= "select 受付場所コード, 受付場所名 from 受付場所情報"
            wSql &= " order by 受付場所コード"
            wTable = AppGlobal.DB.GetDataTable(wSql)

            ' A missing or empty table leaves the combo with no data source and no ALL row.
            If wTable IsNot Nothing AndAlso wTable.Rows.Count > 0 Then

                ' NewRow takes the query's columns, and InsertAt index 0 puts the sentinel first
                ' regardless of the ORDER BY.
                wRow = wTable.NewRow
                wRow("受付場所コード") = GOKI_ALL_CODE
                wRow("受付場所名") = "ALL"
                wTable.Rows.InsertAt(wRow, 0)

                ' ValueMember and DisplayMember are set before DataSource so the binding uses
                ' these columns.
                cmbGoki.ValueMember = "受付場所コード"
                cmbGoki.DisplayMember = "受付場所名"
                cmbGoki.DataSource = wTable
                cmbGoki.SelectedValue = GOKI_ALL_CODE

            End If

        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "受付場所情報の取得中にエラーが発生しました。", ex, wSql)
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in this order: both boxes non-empty, both parse as dates, start not after end.
    ''' The first failure shows a message, focuses the offending box and returns False.
    ''' </summary>
    Private Function CheckInputValue() As Boolean

        Dim wDateFrom As DateTime = DateTime.MinValue
        Dim wDateTo As DateTime = DateTime.MinValue

        'チェック
        If txtDateFrom.Text.Equals(String.Empty) Then
            Me.ShowInformationBox(Me, "処理日を入力して下さい。")
            txtDateFrom.Focus()
            Return False
        End If
        If txtDateTo.Text.Equals(String.Empty) Then
            Me.ShowInformationBox(Me, "処理日を入力して下さい。")
            txtDateTo.Focus()
            Return False
        End If

        ' When the shared formatter exists it decides what counts as a date. Otherwise
        ' DateTime.TryParse with the current culture is used.
        If Not AppGlobal.Format Is Nothing Then
            If Not AppGlobal.Format.TryParseDate(txtDateFrom.Text, wDateFrom) Then
                Me.ShowInformationBox(Me, "入力された値は日付として使用できません。")
                txtDateFrom.Focus()
                Return False
            End If

            If Not AppGlobal.Format.TryParseDate(txtDateTo.Text, wDateTo) Then
                Me.ShowInformationBox(Me, "入力された値は日付として使用できません。")
                txtDateTo.Focus()
                Return False
            End If
        Else
            If Not DateTime.TryParse(txtDateFrom.Text, wDateFrom) Then
                Me.ShowInformationBox(Me, "入力された値は日付として使用できません。")
                txtDateFrom.Focus()
                Return False
            End If

            If Not DateTime.TryParse(txtDateTo.Text, wDateTo) Then
                Me.ShowInformationBox(Me, "入力された値は日付として使用できません。")
                txtDateTo.Focus()
                Return False
            End If
        End If

        ' Equal dates pass, so a single-day range is allowed.
        If wDateFrom > wDateTo Then
            Me.ShowInformationBox(Me, "終了日は開始日と同じか新しい日付を入力して下さい。")
            txtDateTo.Focus()
            Return False
        End If

        Return True

    End Function

    Private Function ExecOutCSV() As Boolean

        Dim wFilePath As String = String.Empty
        Dim wTable As DataTable = Nothing

        ' The count is cleared before querying so that a failed, empty or cancelled export does
        ' not show the previous total.
        txtCount.Text = "0"
        wTable = GetData4CSV()
        If Not wTable Is Nothing Then
            If wTable.Rows.Count > 0 Then
                wFilePath = ShowSaveFileDialog()

                ' An empty path means the dialog was cancelled, and nothing is written.
                If Not wFilePath.Equals(String.Empty) Then

                    If OutCSV(wFilePath, wTable) Then
                        Me.ShowInformationBox(Me, "CSV出力が完了しました。")
                    End If
                    ' The bar is reset only after OutCSV returns, so it shows full while the
                    ' completion message is open.
                    d_bar.Value = 0
                    d_bar.Maximum = 0
                End If
            End If
        End If

        ' The table is disposed whether or not a file was written.
        If Not wTable Is Nothing Then
            wTable.Dispose()
            wTable = Nothing
        End If

    End Function

    Private Function GetData4CSV() As DataTable

        Dim wSql As String
        Dim wTable As DataTable = Nothing

        Dim wDateFrom As DateTime = DateTime.MinValue
        Dim wDateTo As DateTime = DateTime.MinValue

        wSql = String.Empty

        wSql &= "SELECT tj.個人番号, tj.選挙ID FROM 投票情報 AS tj"
        wSql &= " WHERE tj.取消日時 IS NULL"

        ' Return values are ignored because btnOutCSV_Click only reaches this after
        ' CheckInputValue has accepted both texts.
        AppGlobal.Format.TryParseDate(txtDateFrom.Text, wDateFrom)
        AppGlobal.Format.TryParseDate(txtDateTo.Text, wDateTo)
        Select Case AppGlobal.DB.Kind
            Case DatabaseKind.SqlServer
                ' Both sides are yyyyMMdd strings, which sort like dates, so the range is
                ' inclusive by whole day and a record late on the end date still matches.
                wSql &= " AND CONVERT(VARCHAR, tj.投票日, 112) >= " & GetSqlStringValue(wDateFrom.ToString("yyyyMMdd"))
                wSql &= " AND CONVERT(VARCHAR, tj.投票日, 112) <= " & GetSqlStringValue(wDateTo.ToString("yyyyMMdd"))
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                wSql &= " AND FORMAT(tj.投票日, 'YYYYMMDD') >= " & GetSqlStringValue(wDateFrom.ToString("yyyyMMdd"))
                wSql &= " AND FORMAT(tj.投票日, 'YYYYMMDD') <= " & GetSqlStringValue(wDateTo.ToString("yyyyMMdd"))
        End Select
        ' 受付場所情報が無ければ号機の一覧は空のまま(ALL と同じ)
        If cmbGoki.SelectedValue IsNot Nothing AndAlso Not cmbGoki.SelectedValue.Equals(GOKI_ALL_CODE) Then
            wSql &= " AND tj.投票場所 = " & GetSqlStringValue(CStr(cmbGoki.SelectedValue))
        End If
        Select Case AppGlobal.DB.Kind
            Case DatabaseKind.SqlServer
                ' The sort key left-pads the personal number with eight zeros and keeps the last 7
                ' characters, matching the 7 digits OutCSV writes. For example, 1234 becomes
                ' 000000001234 and then 0001234.
                wSql &= " ORDER BY RIGHT('00000000' + CONVERT(VARCHAR, tj.個人番号), 7), tj.選挙ID"
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                wSql &= " ORDER BY RIGHT('00000000' + CSTR(tj.個人番号), 7), tj.選挙ID"

        End Select

        Try
            wTable = AppGlobal.DB.GetDataTable(wSql)
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "投票情報取得中にエラーが発生しました。", ex, wSql)
            ' On query failure the table is still Nothing, and ExecOutCSV then skips the export.
            Return wTable
        End Try

        If wTable.Rows.Count <= 0 Then
            Me.ShowInformationBox(Me, "対象となるデータはありません。")
        End If

        Return wTable

    End Function


    Private Function ShowSaveFileDialog() As String

        Dim wRet As String = String.Empty

        Dim wDialog As New SaveFileDialog
        wDialog.Title = "ファイルの出力先を選択してください"
        wDialog.InitialDirectory = My.Application.Info.DirectoryPath
        ' FilterIndex 2 selects the CSV filter, matching the default .csv name.
        wDialog.FileName = "SETAIPNC.csv"
        wDialog.Filter = "テキスト ファイル|*.txt|CSVファイル|*.csv"
        wDialog.FilterIndex = 2
        ' RestoreDirectory puts the process's current directory back after the dialog closes.
        wDialog.RestoreDirectory = True
        Dim wDialogResult As DialogResult = wDialog.ShowDialog()

        If wDialogResult = DialogResult.OK Then
            wRet = wDialog.FileName
        End If
        wDialog.Dispose()

        Return wRet

    End Function

    Private Function OutCSV(ByVal filePath As String, ByVal wTable As DataTable) As Boolean

        Dim bWriteOK As Boolean = True
        Dim wCount As Integer = 0
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim sw As System.IO.StreamWriter = Nothing
        Try
            ' False overwrites any existing file, and code page 932 writes Shift_JIS text. If the
            ' file cannot be opened, the method returns before the progress bar is touched.
            sw = New System.IO.StreamWriter(filePath, False, System.Text.Encoding.GetEncoding(932))
        Catch ex As System.Exception
            Me.ShowInformationBox(Me, "ファイルを使用することができません。")
            Return False
        End Try

        Try
            d_bar.Maximum = wTable.Rows.Count
            d_bar.Value = 0
            For Each wRow As DataRow In wTable.Rows
                Dim wWork As String = String.Empty
                Dim wSetaiuke As String
                ' Each line is a fixed-width concatenation with no separators: literal 0000, then
                ' BARCODE_ELECTION_ID_FORMAT, then 7 digits of the personal number, then the
                ' election ID as at least 2 digits. For example, 個人番号 1234 with 選挙ID 3 ends in
                ' 000123403.
                wWork &= "0000"
                wWork &= BARCODE_ELECTION_ID_FORMAT
                ' D8 gives at least 8 digits, so Length - 7 is never negative. Longer numbers lose
                ' their leading digits, so 12345678 is written as 2345678.
                wSetaiuke = String.Format("{0:D8}", CInt(wRow("個人番号")))
                wWork &= wSetaiuke.Substring(wSetaiuke.Length - 7)
                wWork &= String.Format("{0:D2}", CInt(wRow("選挙ID")))
                sw.WriteLine(wWork)
                d_bar.Value += 1
                wCount += 1
                ' Update repaints the box on every row because the loop never yields to the
                ' message loop.
                txtCount.Text = wCount.ToString
                txtCount.Update()
            Next
            d_bar.Value = d_bar.Maximum
        Catch ex As System.Exception
            ' Lines already written stay in the file. Only the count display is cleared.
            bWriteOK = False
            Me.ShowInformationBox(Me, "CSVファイル作成中にエラーが発生しました。")
            txtCount.Text = "0"
        Finally
            ' sw is always set here, because a failed open returned before this Try.
            sw.Close()
            sw.Dispose()
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default
        Return bWriteOK
    End Function

End Class
