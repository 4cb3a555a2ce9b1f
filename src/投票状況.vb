''' <summary>
''' A Windows form built on ValroVio.帳票_Basis that tallies vote records into one of five Excel
''' reports, picked in Cmb_repo. On load it fills the 投票区 range boxes with the lowest and highest
''' c_key in 投票区マスタ. The key and leave handlers pad a typed code and show its name. The preview and
''' print buttons go through Command2_Click to F1, which fills the local KENSU array from aggregate
''' queries and calls Xls_Copy. Xls_Copy opens the template workbook and keeps only the matching
''' sheet, then F1 writes the counts through xls.Cells and shows Excel. mySQL and xls are shared
''' across methods: mySQL holds the last statement sent, and xls must be set by Xls_Copy before any
''' cell is written.
''' </summary>
Public Class 投票状況

    Inherits ValroVio.帳票_Basis


    '-- ＳＱＬ分
    Private mySQL As String
    Private F_TEMP_TBL As String

    '-- エラー情報
    Private errorNo As Short

    '-- ＥＸＣＥＬ関連
    Private xls As Excel.Application
    ''' <summary>
    ''' The workbook Xls_Copy opens from the template. F1 writes through xls.Cells, which addresses
    ''' the active sheet of the running Excel instance, the only sheet left after Xls_Copy.
    ''' </summary>
    Private book As Excel.Workbook
    Private sheet As Excel.Worksheet
    Private Xfile As String

    '-- その他
    Public p_sDay As String = "" '投票日時
    ''' <summary>
    ''' Assigning Nothing to a Date gives its default value, Date.MinValue, not a null, so any test
    ''' for "no date" must compare against that value.
    ''' </summary>
    Public p_sDayVal As Date = Nothing '投票日時
    Public p_S_kaisi As Date = Nothing
    Public p_Mkbn As String

    ''' <summary>
    ''' Only the Return key is handled; every other key falls through the Select Case without
    ''' effect. A blank box skips the lookup, so its name label keeps whatever text it already had.
    ''' </summary>
    Private Sub i_tok_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _i_tok_1.KeyUp, _i_tok_0.KeyUp
        ' I_Tok0のエンターキー押下時に実施
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim myTable As DataTable = Nothing

        Select Case KeyCode

            Case System.Windows.Forms.Keys.Return

                Try

                    If eventSender.Equals(_i_tok_0) Then

                        ' Non-blank input gets '0000' put in front and keeps the rightmost B_cd.tk
                        ' characters. With a width of 4, '12' becomes '000012' and then '0012'.
                        ' Input longer than the width loses its leading characters, so '12345'
                        ' becomes '2345'. Single quotes are doubled before the code is spliced
                        ' into the SQL text.
                        If Not Trim(_i_tok_0.Text) = "" Then

                            ' コードの場合0を先行させる
                            _i_tok_0.Text = Strings.Right("0000" & Trim(_i_tok_0.Text), B_cd.tk)

                            ' 存在チェック
                            mySQL = "select * from 投票区マスタ where c_key='" & Replace(_i_tok_0.Text, "'", "''") & "';"
                            ' mySQL is the shared field, so if this query fails, ShowErrorBox in
                            ' the catch reports this exact statement.
                            myTable = AppGlobal.DB.GetDataTable(mySQL)

                            ' A code not found in 投票区マスタ clears the name label, so an old name is
                            ' never left beside a new code.
                            If myTable.Rows.Count() <> 0 Then
                                _d_tok_0.Text = DispString(myTable.Rows(0).Item("c_data"), 1, 0)
                            Else
                                _d_tok_0.Text = ""
                            End If

                        End If

                        ' Focus moves to the second box whether or not the first box was blank.
                        _i_tok_1.Focus()
                    Else

                        ' Same padding and lookup for the second box. Enter here leaves focus
                        ' where it is.
                        If Not Trim(_i_tok_1.Text) = "" Then

                            ' コードの場合0を先行させる
                            _i_tok_1.Text = Strings.Right("0000" & Trim(_i_tok_1.Text), B_cd.tk)

                            ' 存在チェック
                            mySQL = "select * from 投票区マスタ where c_key='" & Replace(_i_tok_1.Text, "'", "''") & "';"
                            myTable = AppGlobal.DB.GetDataTable(mySQL)

                            If myTable.Rows.Count() <> 0 Then
                                _d_tok_1.Text = DispString(myTable.Rows(0).Item("c_data"), 1, 0)
                            Else
                                _d_tok_1.Text = ""
                            End If

                        End If

                    End If

                Catch ex As Exception
                    ' エラーログ出力
                    ShowErrorBox(AppGlobal.User, "投票区情報の取得中にエラーが発生しました。", ex, mySQL)
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Does the same lookup when focus leaves by Tab or mouse. After Enter, KeyUp sends focus from
    ''' _i_tok_0 to _i_tok_1, so the lookup runs once from KeyUp and again here.
    ''' </summary>
    Private Sub _i_tok_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _i_tok_1.Leave, _i_tok_0.Leave

        Dim myTable As DataTable = Nothing

        Try

            ' Any sender other than _i_tok_0 is treated as _i_tok_1. This holds because only those
            ' two boxes are wired to this handler.
            If sender.Equals(_i_tok_0) Then
                ' 投票区⇒Focus離脱時に実施

                If Not Trim(_i_tok_0.Text) = "" Then

                    ' コードの場合0を先行させる
                    _i_tok_0.Text = Strings.Right("0000" & Trim(_i_tok_0.Text), B_cd.tk)

                    ' 存在チェック
                    mySQL = "select * from 投票区マスタ where c_key='" & Replace(_i_tok_0.Text, "'", "''") & "';"
                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    If myTable.Rows.Count() <> 0 Then
                        _d_tok_0.Text = DispString(myTable.Rows(0).Item("c_data"), 1, 0)
                    Else
                        _d_tok_0.Text = ""
                    End If

                End If

            Else

                ' A blank box is skipped, so clearing a code leaves its previous name showing in
                ' the label.
                If Not Trim(_i_tok_1.Text) = "" Then

                    ' コードの場合0を先行させる
                    _i_tok_1.Text = Strings.Right("0000" & Trim(_i_tok_1.Text), B_cd.tk)

                    ' 存在チェック
                    mySQL = "select * from 投票区マスタ where c_key='" & Replace(_i_tok_1.Text, "'", "''") & "';"
                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    If myTable.Rows.Count() <> 0 Then
                        _d_tok_1.Text = DispString(myTable.Rows(0).Item("c_data"), 1, 0)
                    Else
                        _d_tok_1.Text = ""
                    End If

                End If

            End If

        Catch ex As Exception
            ' エラーログ出力
            ShowErrorBox(AppGlobal.User, "投票区情報の取得中にエラーが発生しました。", ex, mySQL)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every close path, including closes not started by Command1.
    ''' </summary>
    Private Sub 投票状況_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DisposeErrorBox()
    End Sub

    ''' <summary>
    ''' Sets the control colors and the error box, fills the code range from the master table, then
    ''' loads the report list into Cmb_repo.
    ''' </summary>
    Private Sub 投票状況_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim myTable As DataTable = Nothing

        ' Focus colors are applied only when the form was shown with an owner.
        If Not (Me.Owner Is Nothing) Then
            SetFocusBtnColor(Command1, 0)
            SetFocusBtnColor(_Command2_0, 0)
            SetFocusBtnColor(_Command2_1, 0)

            SetFocusCmbColor(Cmb_repo, 0)

            SetFocusTxtColor(_i_tok_1, 0)
            SetFocusTxtColor(_i_tok_0, 0)
        End If

        ' Set up before the try block because the catch below reports through ShowErrorBox.
        InitializeErrorBox(Me, AppGlobal.System)

        ' 処理
        Try

            ' 投票所全件
            mySQL = "select min(c_key) as n,max(c_key) as x from 投票区マスタ;"
            ' MIN and MAX over c_key prefill the range with the full span of codes. An aggregate
            ' query returns one row even when the table is empty, so the Count check passes and
            ' both boxes receive whatever DispString gives for DBNull.
            myTable = AppGlobal.DB.GetDataTable(mySQL)

            If myTable.Rows.Count() > 0 Then

                _i_tok_0.Text = DispString(myTable.Rows(0).Item("n"), 1, 0)
                _i_tok_1.Text = DispString(myTable.Rows(0).Item("x"), 1, 0)

                ' Each end's name is fetched separately. If its code is absent, that label keeps
                ' its designer text.
                mySQL = "select c_data from 投票区マスタ where c_key='" & _i_tok_0.Text & "';"
                myTable = AppGlobal.DB.GetDataTable(mySQL)
                If myTable.Rows.Count <> 0 Then _d_tok_0.Text = DispString(myTable.Rows(0).Item("c_data"), 1, 0)

                mySQL = "select c_data from 投票区マスタ where c_key='" & _i_tok_1.Text & "';"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                If myTable.Rows.Count <> 0 Then _d_tok_1.Text = DispString(myTable.Rows(0).Item("c_data"), 1, 0)

            End If

            ' Called inside the same try, so a failure here is reported with whatever mySQL last
            ' held.
            GetBarInf()

        Catch ex As Exception
            ' エラーログ出力
            ShowErrorBox(AppGlobal.User, "投票区情報の取得中にエラーが発生しました。", ex, mySQL)
        End Try

        'コンボボックスへのデータ挿入

        Cmb_repo.Items.Insert(0, "１．時間別投票数一覧")
        ' The entry order is fixed: F1 and F1bak dispatch on SelectedIndex 0 to 4 in this same
        ' order, so inserting or reordering entries here changes which report runs. The items are
        ' added outside the try, so the list fills even when the database queries above failed.
        Cmb_repo.Items.Insert(1, "２．会員種別投票数一覧")
        Cmb_repo.Items.Insert(2, "３．地区別投票数一覧")
        Cmb_repo.Items.Insert(3, "４．部会別投票数一覧")
        Cmb_repo.Items.Insert(4, "５．口数別投票数一覧")

    End Sub

    ''' <summary>
    ''' Closes the form. DisposeErrorBox runs here and runs again in the FormClosed handler.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        DisposeErrorBox()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared click handler for the two report buttons. It validates the selection, disables the
    ''' form, runs F1, and restores the form whether or not F1 threw.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_0.Click
        'プレビュー、印刷ボタンがクリック時

        Dim Index As Short

        ' _Command2_0 sets Index 0, which calls F1(1). _Command2_1 sets Index 1, which calls
        ' F1(0).
        If eventSender.Equals(_Command2_0) Then
            Index = 0
        ElseIf eventSender.Equals(_Command2_1) Then
            Index = 1
        End If

        ' Checked before the form is disabled, so the message box can still be answered and the
        ' form stays usable.
        If Cmb_repo.SelectedIndex = -1 Then
            ShowInformationBox(Me, "帳票種別が選択されていません。")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The catch below swallows any error from F1, so execution always reaches the lines that
        ' clear d_keika and re-enable the form.
        Me.Enabled = False

        errorNo = 1

        Try
            Select Case Index

                Case 0
                    F1(1)

                Case 1
                    F1(0)

            End Select
        Catch ex As Exception
            ' エラーログ出力
            ShowErrorBox(AppGlobal.User, "帳票の作成中にエラーが発生しました。", ex, mySQL)
        End Try

        ' Overwrites the status text F1 leaves behind, so the label is empty once control returns.
        d_keika.Text = ""
        d_keika.Refresh()
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Builds the same five reports as F1 from the tables senkaz and sendai, using columns such as
    ''' k_tim, k_sex, k_cunt, d_juuki and d_zokugara. The sheet layout matches F1 except in the 口数別
    ''' case, where the row mapping starts one row earlier.
    ''' </summary>
    Private Sub F1bak(ByRef Index As Short)
        'プレビュー、印刷時に実施

        'データセットのテーブル
        Dim myTable As DataTable = Nothing
        Dim I As Short
        Dim J As Short

        ' Bounds are 0 to 4 by 0 to 100. What a row or column means depends on the report chosen
        ' below.
        Dim KENSU(4, 100) As Integer

        '------------------------------------------------------------------
        '   チェック
        '------------------------------------------------------------------

        If Cmb_repo.SelectedIndex = -1 Then
            ShowInformationBox(Me, "【帳票種別】を選択して下さい。")
            Cmb_repo.Focus()
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        d_bar.Value = 0
        d_keika.Text = " データ加工中・・・"

        Array.Clear(KENSU, 0, KENSU.Length)

        Select Case Cmb_repo.SelectedIndex

            Case 0  '-- 時間別投票数一覧

                mySQL = "SELECT k_tim, k_sex, COUNT(*) AS CNT FROM senkaz"
                mySQL &= " WHERE k_tim <> '00'"
                mySQL &= " GROUP BY k_tim, k_sex"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                d_bar.Maximum = myTable.Rows.Count() + 22

                For I = 0 To myTable.Rows.Count() - 1
                    ' k_tim is banded the same way F1 bands 投票状態: under 10 goes to column 1, 10 to
                    ' 13 go to columns 2 to 5, and anything higher goes to column 6. k_sex picks
                    ' the row.
                    Select Case CShort(myTable.Rows(I).Item("k_tim").Value)
                        Case Is < 10
                            KENSU(myTable.Rows(I).Item("k_sex").Value, 1) = KENSU(myTable.Rows(I).Item("k_sex").Value, 1) + myTable.Rows(I).Item("CNT").Value
                        Case Is < 11
                            KENSU(myTable.Rows(I).Item("k_sex").Value, 2) = KENSU(myTable.Rows(I).Item("k_sex").Value, 2) + myTable.Rows(I).Item("CNT").Value
                        Case Is < 12
                            KENSU(myTable.Rows(I).Item("k_sex").Value, 3) = KENSU(myTable.Rows(I).Item("k_sex").Value, 3) + myTable.Rows(I).Item("CNT").Value
                        Case Is < 13
                            KENSU(myTable.Rows(I).Item("k_sex").Value, 4) = KENSU(myTable.Rows(I).Item("k_sex").Value, 4) + myTable.Rows(I).Item("CNT").Value
                        Case Is < 14
                            KENSU(myTable.Rows(I).Item("k_sex").Value, 5) = KENSU(myTable.Rows(I).Item("k_sex").Value, 5) + myTable.Rows(I).Item("CNT").Value
                        Case Else
                            KENSU(myTable.Rows(I).Item("k_sex").Value, 6) = KENSU(myTable.Rows(I).Item("k_sex").Value, 6) + myTable.Rows(I).Item("CNT").Value
                    End Select
                    d_bar.Value = d_bar.Value + 1
                Next I

                myTable.Dispose()

                For I = 1 To 3

                    For J = 1 To 7

                        ' Grouping by the first 12 characters of k_key and by k_tim makes the row
                        ' count the number of distinct key-and-time pairs. That count is stored in
                        ' columns 7 to 13.
                        mySQL = "SELECT left(k_key,12), k_tim, COUNT(*) AS CNT FROM senkaz"
                        mySQL &= " WHERE k_tim <> '00'"

                        If I <> 3 Then mySQL &= " AND k_sex = '" & I & "'"

                        Select Case J
                            Case 1
                                mySQL &= " AND k_tim < '10'"
                            Case 2
                                mySQL &= " AND k_tim = '10'"
                            Case 3
                                mySQL &= " AND k_tim = '11'"
                            Case 4
                                mySQL &= " AND k_tim = '12'"
                            Case 5
                                mySQL &= " AND k_tim = '13'"
                            Case 6
                                mySQL &= " AND k_tim >= '14'"
                            Case 7

                        End Select

                        mySQL &= " GROUP BY left(k_key,12), k_tim"

                        myTable = AppGlobal.DB.GetDataTable(mySQL)

                        KENSU(I, J + 6) = myTable.Rows.Count()

                        d_bar.Value = d_bar.Value + 1

                        myTable.Dispose()

                    Next J

                Next I

                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("時間別")

                d_keika.Text = " 書込み中・・・"

                For I = 3 To 8
                    xls.Cells(I, 3).Value = KENSU(1, I - 2)
                    xls.Cells(I, 5).Value = KENSU(2, I - 2)
                Next I

                For I = 3 To 9
                    xls.Cells(I, 2).Value = KENSU(1, I - 2 + 6)
                    xls.Cells(I, 4).Value = KENSU(2, I - 2 + 6)
                    xls.Cells(I, 6).Value = KENSU(3, I - 2 + 6)
                Next I

            ' The first character of d_juuki picks the column. Row 1 uses k_tim '00' and row 2
            ' everything else; row 3 sums d_zokugara from sendai alone.
            Case 1  '-- 会員種別投票数一覧

                d_keika.Text = " 計算中・・・"

                d_bar.Maximum = 100
                d_bar.Value = 0

                For I = 1 To 2

                    mySQL = "SELECT LEFT(d_juuki, 1) AS CD, COUNT(*) AS CNT FROM senkaz LEFT JOIN sendai"
                    mySQL &= " ON LEFT(senkaz.k_key,12) = sendai.d_wkey"

                    If I = 1 Then
                        mySQL &= " WHERE k_tim = '00'"
                    Else
                        mySQL &= " WHERE k_tim <> '00'"
                    End If

                    mySQL &= " GROUP BY LEFT(d_juuki, 1)"

                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        If Not IsDBNull(myTable.Rows(J).Item("CD").Value) Then
                            KENSU(I, CShort(myTable.Rows(J).Item("CD").Value)) = myTable.Rows(J).Item("CNT").Value
                        End If
                    Next J

                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 20

                Next I

                mySQL = "SELECT LEFT(d_juuki, 1) AS CD, SUM(CINT(d_zokugara)) AS CNT FROM sendai"
                mySQL &= " GROUP BY LEFT(d_juuki, 1)"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                For I = 0 To myTable.Rows.Count() - 1
                    KENSU(3, CShort(myTable.Rows(I).Item("CD").Value)) = myTable.Rows(I).Item("CNT").Value
                Next I

                myTable.Dispose()

                d_bar.Value = 60
                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("種別")

                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"

                Dim N As Short
                Dim WrCol As Short

                N = 6

                For I = 1 To 3

                    WrCol = I

                    If I = 3 Then
                        WrCol = 4
                    End If

                    For J = 0 To 9

                        Select Case J

                            Case 1
                                If KENSU(I, 1) <> 0 Then
                                    xls.Cells(2, WrCol + 2).Value = KENSU(I, 1)
                                End If

                            Case 2
                                If KENSU(I, 2) <> 0 Then
                                    xls.Cells(3, WrCol + 2).Value = KENSU(I, 2)
                                End If

                            Case 5
                                If KENSU(I, 5) <> 0 Then
                                    xls.Cells(4, WrCol + 2).Value = KENSU(I, 5)
                                End If

                            Case 3
                                If KENSU(I, 3) <> 0 Then
                                    xls.Cells(5, WrCol + 2).Value = KENSU(I, 3)
                                End If

                            Case 0
                                If KENSU(I, 0) <> 0 Then
                                    xls.Cells(6, WrCol + 2).Value = KENSU(I, 0)
                                End If

                            Case Else
                                If KENSU(I, J) <> 0 Then

                                    xls.Cells(N + 1, WrCol + 1).Value = J
                                    xls.Cells(N + 1, WrCol + 2).Value = KENSU(I, J)
                                    N = N + 1

                                End If

                        End Select

                    Next J

                Next I

                d_bar.Value = 100

            ' A k_cunt starting with '131' goes to the column named by its last two characters;
            ' every other non-zero value is added into column 24.
            Case 2  '-- 地区別投票数一覧

                d_keika.Text = " 計算中・・・"

                d_bar.Maximum = 100
                d_bar.Value = 0

                For I = 1 To 2

                    mySQL = "SELECT k_cunt AS CD, COUNT(*) AS CNT FROM senkaz"

                    If I = 1 Then
                        mySQL &= " WHERE k_tim = '00'"
                    Else
                        mySQL &= " WHERE k_tim <> '00'"
                    End If

                    mySQL &= " GROUP BY k_cunt"

                    mySQL &= " ORDER BY k_cunt"

                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        If Not IsDBNull(myTable.Rows(J).Item("CD").Value) And _
                        myTable.Rows(J).Item("CD").Value <> 0 Then
                            If Strings.Left(myTable.Rows(J).Item("CD").Value, 3) = "131" Then
                                KENSU(I, CShort(Strings.Right(myTable.Rows(J).Item("CD").Value, 2))) = myTable.Rows(J).Item("CNT").Value
                            Else
                                KENSU(I, 24) = KENSU(I, 24) + myTable.Rows(J).Item("CNT").Value
                            End If
                        End If
                    Next J

                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 20

                Next I

                mySQL = "SELECT d_zok AS CD, SUM(CINT(d_zokugara)) AS CNT FROM sendai"
                mySQL &= " GROUP BY d_zok"
                mySQL &= " ORDER BY d_zok"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                For I = 0 To myTable.Rows.Count() - 1
                    If Not IsDBNull(myTable.Rows(I).Item("CD").Value) And _
                    myTable.Rows(I).Item("CD").Value <> 0 Then
                        If Strings.Left(myTable.Rows(I).Item("CD").Value, 3) = "131" Then
                            KENSU(3, CShort(Strings.Right(myTable.Rows(I).Item("CD").Value, 2))) = myTable.Rows(I).Item("CNT").Value
                        Else
                            KENSU(3, 24) = KENSU(3, 24) + myTable.Rows(I).Item("CNT").Value
                        End If
                    End If
                Next I

                myTable.Dispose()

                d_bar.Value = 60
                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("地区別")

                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"

                For I = 1 To 3

                    Dim WrCol As Short
                    WrCol = I

                    If I = 3 Then
                        WrCol = 4
                    End If

                    For J = 1 To 24
                        If KENSU(I, J) <> 0 Then
                            xls.Cells(J + 1, WrCol + 2).Value = KENSU(I, J)
                        End If
                    Next J

                Next I

                d_bar.Value = 100

            ' d_sex picks the column. Column 0 is written to sheet row 11, below codes 1 to 9 in
            ' rows 2 to 10.
            Case 3  '-- 部会別投票数一覧

                d_keika.Text = " 計算中・・・"

                d_bar.Maximum = 100
                d_bar.Value = 0

                For I = 1 To 2

                    mySQL = "SELECT d_sex AS CD, COUNT(*) AS CNT FROM senkaz LEFT JOIN sendai"
                    mySQL &= " ON LEFT(senkaz.k_key,12) = sendai.d_wkey"
                    If I = 1 Then
                        mySQL &= " WHERE k_tim = '00'"
                    Else
                        mySQL &= " WHERE k_tim <> '00'"
                    End If

                    mySQL &= " GROUP BY d_sex"

                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        If Not IsDBNull(myTable.Rows(J).Item("CD").Value) Then
                            KENSU(I, CShort(myTable.Rows(J).Item("CD").Value)) = myTable.Rows(J).Item("CNT").Value
                        End If
                    Next J

                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 20

                Next I

                mySQL = "SELECT d_sex AS CD, SUM(CINT(d_zokugara)) AS CNT FROM sendai"
                mySQL &= " GROUP BY d_sex"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                For I = 0 To myTable.Rows.Count() - 1
                    KENSU(3, CShort(myTable.Rows(I).Item("CD").Value)) = myTable.Rows(I).Item("CNT").Value
                Next I

                myTable.Dispose()

                d_bar.Value = 60
                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("部会別")

                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"

                Dim N As Short
                Dim WrCol As Short

                N = 6

                For I = 1 To 3

                    WrCol = I

                    If I = 3 Then
                        WrCol = 4
                    End If

                    For J = 1 To 9
                        If KENSU(I, J) <> 0 Then
                            xls.Cells(J + 1, WrCol + 2).Value = KENSU(I, J)
                        End If
                    Next J

                    If KENSU(I, 0) <> 0 Then
                        xls.Cells(11, WrCol + 2).Value = KENSU(I, 0)
                    End If

                Next I

                d_bar.Value = 100

            ' Filters on k_cd instead of k_tim and leaves out rows whose d_juuki starts with '0'.
            ' Each key-and-d_zokugara pair adds 1 at column d_zokugara + 1.
            Case 4  '-- 口数別投票数一覧

                d_keika.Text = " 計算中・・・"

                d_bar.Maximum = 100
                d_bar.Value = 0

                For I = 1 To 2
                    mySQL = "SELECT DISTINCT d_zokugara, COUNT(*) AS CNT FROM sendai"
                    mySQL &= " RIGHT JOIN senkaz ON sendai.d_wkey = LEFT(senkaz.k_key, 12)"
                    mySQL &= " WHERE LEFT(d_juuki, 1) <> '0'"

                    If I = 1 Then
                        mySQL &= " AND k_cd = '00'"
                    Else
                        mySQL &= " AND k_cd <> '00'"
                    End If

                    mySQL &= " GROUP BY d_zokugara"
                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        KENSU(I, CShort(myTable.Rows(J).Item("d_zokugara").Value)) = myTable.Rows(J).Item("CNT").Value
                    Next J

                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 10
                Next I

                For I = 1 To 3

                    mySQL = "SELECT DISTINCT LEFT(k_key, 12), d_zokugara FROM sendai"
                    mySQL &= " RIGHT JOIN senkaz ON sendai.d_wkey = LEFT(senkaz.k_key, 12)"
                    mySQL &= " WHERE LEFT(d_juuki, 1) <> '0'"

                    If I = 1 Then
                        mySQL &= " AND k_cd = '00'"
                    ElseIf I = 2 Then
                        mySQL &= " AND k_cd <> '00'"
                    End If

                    mySQL &= " GROUP BY LEFT(k_key, 12), d_zokugara"

                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        KENSU(I, CShort(myTable.Rows(J).Item("d_zokugara").Value) + 1) = KENSU(I, CShort(myTable.Rows(J).Item("d_zokugara").Value) + 1) + 1
                    Next J

                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 10

                Next I

                mySQL = "SELECT DISTINCT d_zokugara, COUNT(*) AS CNT FROM sendai"
                mySQL &= " WHERE LEFT(d_juuki, 1) <> '0'"
                mySQL &= " GROUP BY d_zokugara"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                For I = 0 To myTable.Rows.Count() - 1
                    KENSU(4, CShort(myTable.Rows(I).Item("d_zokugara").Value) + 1) = myTable.Rows(I).Item("CNT").Value
                Next I

                myTable.Dispose()

                d_bar.Value = 60
                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("口数別")

                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"

                Dim LNO As Short
                LNO = 3

                ' Starts at 3, so I = 3 lands on row 3 and I = 48 or 50 on row 11. F1 adds an I =
                ' 1 pass on row 3 and shifts every later row down by one.
                For I = 3 To 51 Step 3

                    If I = 51 Then
                        I = 50
                    End If

                    Select Case I

                        Case 3
                            LNO = 3
                        Case 6
                            LNO = 4
                        Case 9
                            LNO = 5
                        Case 12, 15
                            LNO = 6
                        Case 18, 21, 24, 27
                            LNO = 7
                        Case 30, 33
                            LNO = 8
                        Case 36, 39
                            LNO = 9
                        Case 42, 45
                            LNO = 10
                        Case 48, 50
                            LNO = 11

                    End Select

                    If KENSU(1, I + 1) <> 0 Then
                        xls.Cells(LNO, 3).Value = IIf(Trim(xls.Cells(LNO, 3).Value) = "", 0, CInt(xls.Cells(LNO, 3).Value)) + KENSU(1, I + 1)
                    End If

                    If KENSU(1, I) <> 0 Then
                        xls.Cells(LNO, 4).Value = IIf(Trim(xls.Cells(LNO, 4).Value) = "", 0, CInt(xls.Cells(LNO, 4).Value)) + KENSU(1, I)
                    End If

                    If KENSU(2, I + 1) <> 0 Then
                        xls.Cells(LNO, 5).Value = IIf(Trim(xls.Cells(LNO, 5).Value) = "", 0, CInt(xls.Cells(LNO, 5).Value)) + KENSU(2, I + 1)
                    End If

                    If KENSU(2, I) <> 0 Then
                        xls.Cells(LNO, 6).Value = IIf(Trim(xls.Cells(LNO, 6).Value) = "", 0, CInt(xls.Cells(LNO, 6).Value)) + KENSU(2, I)
                    End If

                    If KENSU(3, I + 1) <> 0 Then
                        xls.Cells(LNO, 7).Value = IIf(Trim(xls.Cells(LNO, 7).Value) = "", 0, CInt(xls.Cells(LNO, 7).Value)) + KENSU(3, I + 1)
                    End If

                    xls.Cells(LNO, 9).Value = IIf(Trim(xls.Cells(LNO, 9).Value) = "", 0, CInt(xls.Cells(LNO, 9).Value)) + KENSU(4, I + 1)
                    xls.Cells(LNO, 10).Value = IIf(Trim(xls.Cells(LNO, 10).Value) = "", 0, CInt(xls.Cells(LNO, 10).Value)) + KENSU(4, I + 1) * I

                    If I = 50 Then
                        Exit For
                    End If

                Next I

                d_bar.Value = 100

        End Select

        d_keika.Text = " Excel 起動中・・・"

        xls.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized
        xls.Application.Visible = True

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        d_bar.Value = 0
        d_keika.Text = "  終　了"

    End Sub

    ''' <summary>
    ''' Fills KENSU for the report chosen in Cmb_repo, using vote rows from 投票情報 and register rows
    ''' from 選挙人台帳. It then calls Xls_Copy to get the matching template sheet, writes the counts
    ''' into fixed cells, and leaves Excel maximized and visible. d_bar and d_keika report progress
    ''' along the way.
    ''' </summary>
    Private Sub F1(ByRef Index As Short)
        'プレビュー、印刷時に実施
        '新規ＳＱＬにて
        'データセットのテーブル
        Dim myTable As DataTable = Nothing
        Dim I As Integer
        Dim J As Integer

        Dim KENSU(4, 100) As Integer

        '------------------------------------------------------------------
        '   チェック
        '------------------------------------------------------------------

        If Cmb_repo.SelectedIndex = -1 Then
            ShowInformationBox(Me, "【帳票種別】を選択して下さい。")
            Cmb_repo.Focus()
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        d_bar.Value = 0
        d_keika.Text = " データ加工中・・・"

        ' Zeroes all 5 × 101 = 505 counters before any tally is added.
        Array.Clear(KENSU, 0, KENSU.Length)

        Select Case Cmb_repo.SelectedIndex

            ' 時間別: rows are 投票方法 1 and 2, plus row 3 for all methods. Columns 1 to 6 hold vote
            ' counts by 投票状態 band, and columns 7 to 13 hold distinct person counts.
            Case 0  '-- 時間別投票数一覧

                '--A41-803 2011/09/05　修正-----------------------------------------
                mySQL = "SELECT 投票状態, 投票方法, COUNT(*) AS CNT FROM 投票情報"
                ' Only votes whose 執行日 equals 投票日 and that have no 取消日時 are counted. The same two
                ' filters recur in every query of this case.
                mySQL &= " WHERE 投票情報.執行日 = 投票情報.投票日"
                mySQL &= " AND 投票情報.取消日時 IS NULL"
                mySQL &= " GROUP BY 投票状態, 投票方法"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                ' The loop below steps once per row, and the nested loop steps 3 × 7 = 21 more
                ' times. With Maximum set to rows + 21, the bar ends exactly full.
                d_bar.Maximum = myTable.Rows.Count() + 21

                For I = 0 To myTable.Rows.Count() - 1
                    ' Bands by 投票状態: under 10 goes to column 1, 10, 11, 12 and 13 go to columns 2
                    ' to 5, and 14 or more goes to column 6. A row with 投票状態 11, 投票方法 2 and CNT 5
                    ' adds 5 to KENSU(2, 3). 投票方法 must be 0 to 4 to stay inside the array's first
                    ' dimension.
                    Select Case GetInteger(myTable.Rows(I)("投票状態"), 0)
                        Case Is < 10
                            KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 1) = KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 1) + GetInteger(myTable.Rows(I)("CNT"), 0)
                        Case Is < 11
                            KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 2) = KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 2) + GetInteger(myTable.Rows(I)("CNT"), 0)
                        Case Is < 12
                            KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 3) = KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 3) + GetInteger(myTable.Rows(I)("CNT"), 0)
                        Case Is < 13
                            KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 4) = KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 4) + GetInteger(myTable.Rows(I)("CNT"), 0)
                        Case Is < 14
                            KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 5) = KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 5) + GetInteger(myTable.Rows(I)("CNT"), 0)
                        Case Else
                            KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 6) = KENSU(GetInteger(myTable.Rows(I)("投票方法"), 0), 6) + GetInteger(myTable.Rows(I)("CNT"), 0)
                    End Select
                    d_bar.Value = d_bar.Value + 1
                Next I

                myTable.Dispose()


                For I = 1 To 3

                    For J = 1 To 7

                        mySQL = "SELECT 個人番号, 投票状態, COUNT(*) AS CNT FROM 投票情報"
                        mySQL &= " WHERE 投票情報.執行日 = 投票情報.投票日"
                        mySQL &= " AND 投票情報.取消日時 IS NULL"

                        ' Row 3 drops the 投票方法 filter, so it counts every method.
                        If I <> 3 Then mySQL &= " AND 投票方法 = '" & I & "'"

                        Select Case J
                            Case 1
                                ' 投票状態 is compared here as quoted text, whereas the first query
                                ' banded it as an integer.
                                mySQL &= " AND 投票状態 < '10'"
                            Case 2
                                mySQL &= " AND 投票状態 = '10'"
                            Case 3
                                mySQL &= " AND 投票状態 = '11'"
                            Case 4
                                mySQL &= " AND 投票状態 = '12'"
                            Case 5
                                mySQL &= " AND 投票状態 = '13'"
                            Case 6
                                mySQL &= " AND 投票状態 >= '14'"
                            ' J = 7 adds no 投票状態 filter, which gives the count over every status
                            ' that ends up on sheet row 9.
                            Case 7

                        End Select

                        ' Grouping by 個人番号 and 投票状態 makes Rows.Count the number of distinct
                        ' person-and-status pairs, not the number of votes. For example, one
                        ' person with two '10' rows counts once for J = 2.
                        mySQL &= " GROUP BY 個人番号, 投票状態"

                        myTable = AppGlobal.DB.GetDataTable(mySQL)

                        ' J + 6 puts these counts in columns 7 to 13, clear of the vote counts
                        ' held in columns 1 to 6.
                        KENSU(I, J + 6) = myTable.Rows.Count()

                        d_bar.Value = d_bar.Value + 1

                        myTable.Dispose()

                    Next J

                Next I
                '--------------------------------------------------------------------------
                d_keika.Text = " 書込み　準備中・・・"

                ' Must run before any cell write, because it replaces xls with the Excel instance
                ' that holds the template sheet.
                Call Xls_Copy("時間別")

                d_keika.Text = " 書込み中・・・"

                ' Sheet rows 3 to 8 take bands 1 to 6. Column 3 takes method 1 and column 5 takes
                ' method 2, so cell (3, 3) = KENSU(1, 1).
                For I = 3 To 8
                    xls.Cells(I, 3).Value = KENSU(1, I - 2)
                    xls.Cells(I, 5).Value = KENSU(2, I - 2)
                Next I

                ' Sheet rows 3 to 9 take counters 7 to 13 into columns 2, 4 and 6 for rows 1, 2
                ' and 3. For example, cell (9, 6) = KENSU(3, 13), the all-method, all-status
                ' count.
                For I = 3 To 9
                    xls.Cells(I, 2).Value = KENSU(1, I - 2 + 6)
                    xls.Cells(I, 4).Value = KENSU(2, I - 2 + 6)
                    xls.Cells(I, 6).Value = KENSU(3, I - 2 + 6)
                Next I

            ' 種別: the column is the leading digit of the 8-digit, zero-padded 個人番号. Rows 1 and 2
            ' split votes by date, and row 3 sums 続柄コード over the register.
            Case 1  '-- 会員種別投票数一覧

                d_keika.Text = " 計算中・・・"

                d_bar.Maximum = 100
                d_bar.Value = 0

                ' Wraps 個人番号 in the database's string conversion so that '00000000' + value
                ' concatenates as text on both SQL Server and Jet.
                Dim KojinNoExpr As String = GetSQLConvert4String("選挙人台帳.個人番号")

                For I = 1 To 2

                    ' Left-padding to 8 characters and taking the first character gives the
                    ' leading digit. 1234567 becomes '000000001234567', then '01234567', then '0';
                    ' 21234567 gives '2'.
                    mySQL = String.Format("SELECT LEFT(RIGHT('00000000' + {0}, 8), 1) AS CD,", KojinNoExpr)
                    mySQL &= " COUNT(*) AS CNT FROM 投票情報 LEFT JOIN 選挙人台帳"
                    mySQL &= " ON 投票情報.個人番号 = 選挙人台帳.個人番号"
                    mySQL &= " AND 投票情報.名簿区分 = 選挙人台帳.名簿区分"
                    mySQL &= " AND 投票情報.執行日 = 選挙人台帳.執行日"

                    ' Row 1 counts votes whose 投票日 differs from 執行日, and row 2 counts votes cast
                    ' on 執行日. Both leave out cancelled votes.
                    If I = 1 Then
                        mySQL &= " WHERE 投票情報.執行日 <> 投票情報.投票日"
                    Else
                        mySQL &= " WHERE 投票情報.執行日 = 投票情報.投票日"
                    End If
                    mySQL &= " AND 投票情報.取消日時 IS NULL"
                    mySQL &= String.Format(" GROUP BY LEFT(RIGHT('00000000' + {0}, 8), 1)", KojinNoExpr)

                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        ' A vote with no matching 選挙人台帳 row gets a null CD through the LEFT JOIN
                        ' and is left out. Digits 0 to 9 stay inside the second dimension.
                        If Not IsDBNull(myTable.Rows(J).Item("CD")) Then
                            KENSU(I, GetInteger(myTable.Rows(J).Item("CD"), 0)) = GetInteger(myTable.Rows(J).Item("CNT"), 0)
                        End If
                    Next J


                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 20

                Next I


                ' Row 3 comes from 選挙人台帳 alone, with no join to votes. It sums 続柄コード converted to
                ' an integer for each leading digit.
                mySQL = String.Format("SELECT LEFT(RIGHT('00000000' + {0}, 8), 1) AS CD,", KojinNoExpr)
                mySQL &= String.Format(" SUM({0}) AS CNT FROM 選挙人台帳", GetSQLConvert4Integer("続柄コード"))
                mySQL &= String.Format(" GROUP BY LEFT(RIGHT('00000000' + {0}, 8), 1)", KojinNoExpr)
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                For I = 0 To myTable.Rows.Count() - 1
                    KENSU(3, GetInteger(myTable.Rows(I).Item("CD"), 0)) = GetInteger(myTable.Rows(I).Item("CNT"), 0)
                Next I

                myTable.Dispose()

                d_bar.Value = 60
                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("種別")

                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"

                Dim N As Integer
                Dim WrCol As Integer

                ' N is the last sheet row used for digits that have no fixed row. It starts at 6,
                ' so the first such digit lands on row 7.
                N = 6

                For I = 1 To 3

                    WrCol = I

                    ' Groups 1, 2 and 3 write their counts to columns 3, 4 and 6, leaving column 5
                    ' untouched.
                    If I = 3 Then
                        WrCol = 4
                    End If

                    For J = 0 To 9

                        ' Digits 1, 2, 5, 3 and 0 have fixed sheet rows 2 to 6 in that order. A
                        ' zero count leaves the template cell as it is.
                        Select Case J

                            Case 1
                                If KENSU(I, 1) <> 0 Then
                                    xls.Cells(2, WrCol + 2).Value = KENSU(I, 1)
                                End If

                            Case 2
                                If KENSU(I, 2) <> 0 Then
                                    xls.Cells(3, WrCol + 2).Value = KENSU(I, 2)
                                End If

                            Case 5
                                If KENSU(I, 5) <> 0 Then
                                    xls.Cells(4, WrCol + 2).Value = KENSU(I, 5)
                                End If

                            Case 3
                                If KENSU(I, 3) <> 0 Then
                                    xls.Cells(5, WrCol + 2).Value = KENSU(I, 3)
                                End If

                            Case 0
                                If KENSU(I, 0) <> 0 Then
                                    xls.Cells(6, WrCol + 2).Value = KENSU(I, 0)
                                End If

                            ' Digits 4, 6, 7, 8 and 9 get a new row each, with the digit in column
                            ' WrCol + 1 and the count beside it. N is not reset between groups, so
                            ' if group 1 has digit 7 on row 7, group 2's digit 7 goes on row 8 in
                            ' columns 3 and 4.
                            Case Else
                                If KENSU(I, J) <> 0 Then

                                    xls.Cells(N + 1, WrCol + 1).Value = J
                                    xls.Cells(N + 1, WrCol + 2).Value = KENSU(I, J)
                                    N = N + 1

                                End If

                        End Select

                    Next J

                Next I

                d_bar.Value = 100

            ' 地区別: the column comes from カウンタ for votes and from 選挙人属性 for the register. Row 3
            ' holds the register sums.
            Case 2  '-- 地区別投票数一覧

                d_keika.Text = " 計算中・・・"

                d_bar.Maximum = 100
                d_bar.Value = 0

                For I = 1 To 2

                    mySQL = "SELECT カウンタ AS CD, COUNT(*) AS CNT FROM 投票情報"

                    If I = 1 Then
                        mySQL &= " WHERE 投票情報.執行日 <> 投票情報.投票日"
                    Else
                        mySQL &= " WHERE 投票情報.執行日 = 投票情報.投票日"
                    End If
                    mySQL &= " AND 投票情報.取消日時 IS NULL"
                    mySQL &= " GROUP BY カウンタ"

                    mySQL &= " ORDER BY カウンタ"

                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        ' Null and zero counter values are skipped before the prefix test.
                        If Not IsDBNull(myTable.Rows(J).Item("CD")) And _
                        Not GetInteger(myTable.Rows(J).Item("CD"), 0) = 0 Then
                            ' Text starting with '131' uses its last two characters as the column,
                            ' so 13105 goes to column 5. Any other value is added into column 24,
                            ' so 14201 adds its count there.
                            If Strings.Left(myTable.Rows(J).Item("CD").ToString, 3) = "131" Then
                                KENSU(I, GetInteger(Strings.Right(myTable.Rows(J).Item("CD").ToString, 2), 0)) = GetInteger(myTable.Rows(J).Item("CNT"), 0)
                            Else
                                KENSU(I, 24) = KENSU(I, 24) + GetInteger(myTable.Rows(J).Item("CNT"), 0)
                            End If
                        End If
                    Next J

                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 20

                Next I

                ' The register side applies the same '131' rule to 選挙人属性, summing 続柄コード as an
                ' integer into row 3.
                mySQL = String.Format("SELECT 選挙人属性 AS CD, SUM({0}) AS CNT FROM 選挙人台帳", GetSQLConvert4Integer("続柄コード"))
                mySQL &= " GROUP BY 選挙人属性"
                mySQL &= " ORDER BY 選挙人属性"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                For I = 0 To myTable.Rows.Count() - 1
                    If Not IsDBNull(myTable.Rows(I).Item("CD")) And _
                    Not GetInteger(myTable.Rows(I).Item("CD"), 0) = 0 Then
                        If Strings.Left(myTable.Rows(I).Item("CD").ToString, 3) = "131" Then
                            KENSU(3, GetInteger(Strings.Right(myTable.Rows(I).Item("CD").ToString, 2), 0)) = GetInteger(myTable.Rows(I).Item("CNT"), 0)
                        Else
                            KENSU(3, 24) = KENSU(3, 24) + GetInteger(myTable.Rows(I).Item("CNT"), 0)
                        End If
                    End If
                Next I

                myTable.Dispose()

                d_bar.Value = 60
                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("地区別")

                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"

                For I = 1 To 3

                    Dim WrCol As Integer
                    WrCol = I

                    If I = 3 Then
                        WrCol = 4
                    End If

                    ' Column J goes to sheet row J + 1, so columns 1 to 24 fill rows 2 to 25. Zero
                    ' counts leave the template cell untouched.
                    For J = 1 To 24
                        If KENSU(I, J) <> 0 Then
                            xls.Cells(J + 1, WrCol + 2).Value = KENSU(I, J)
                        End If
                    Next J

                Next I

                d_bar.Value = 100

            ' 部会別: the column is 選挙人台帳.性別. Rows 1 and 2 count votes by date, and row 3 sums 続柄コード
            ' over the register.
            Case 3  '-- 部会別投票数一覧

                d_keika.Text = " 計算中・・・"

                d_bar.Maximum = 100
                d_bar.Value = 0


                For I = 1 To 2

                    mySQL = "SELECT 選挙人台帳.性別 AS CD, COUNT(*) AS CNT FROM 投票情報 LEFT JOIN 選挙人台帳"
                    mySQL &= " ON 投票情報.個人番号 = 選挙人台帳.個人番号"
                    mySQL &= " AND 投票情報.名簿区分 = 選挙人台帳.名簿区分"
                    mySQL &= " AND 投票情報.執行日 = 選挙人台帳.執行日"


                    If I = 1 Then
                        mySQL &= " WHERE 投票情報.執行日 <> 投票情報.投票日"
                    Else
                        mySQL &= " WHERE 投票情報.執行日 = 投票情報.投票日"
                    End If
                    mySQL &= " AND 投票情報.取消日時 IS NULL"
                    mySQL &= " GROUP BY 選挙人台帳.性別"

                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        ' A vote with no register match gives a null 性別 through the LEFT JOIN and
                        ' is left out.
                        If Not IsDBNull(myTable.Rows(J).Item("CD")) Then
                            KENSU(I, GetInteger(myTable.Rows(J).Item("CD"), 0)) = GetInteger(myTable.Rows(J).Item("CNT"), 0)
                        End If
                    Next J

                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 20

                Next I

                ' Register totals per 性別 go into row 3, summing 続柄コード converted to an integer.
                mySQL = String.Format("SELECT 性別 AS CD, SUM({0}) AS CNT FROM 選挙人台帳", GetSQLConvert4Integer("続柄コード"))

                mySQL &= " GROUP BY 性別"
                myTable = AppGlobal.DB.GetDataTable(mySQL)

                For I = 0 To myTable.Rows.Count() - 1
                    KENSU(3, GetInteger(myTable.Rows(I).Item("CD"), 0)) = GetInteger(myTable.Rows(I).Item("CNT"), 0)
                Next I

                myTable.Dispose()

                d_bar.Value = 60
                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("部会別")

                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"

                Dim N As Integer
                Dim WrCol As Integer

                N = 6

                For I = 1 To 3

                    WrCol = I

                    If I = 3 Then
                        WrCol = 4
                    End If

                    ' Codes 1 to 9 go to sheet rows 2 to 10 in columns 3, 4 and 6.
                    For J = 1 To 9
                        If KENSU(I, J) <> 0 Then
                            xls.Cells(J + 1, WrCol + 2).Value = KENSU(I, J)
                        End If
                    Next J

                    ' Column 0 is written to row 11, below codes 1 to 9.
                    If KENSU(I, 0) <> 0 Then
                        xls.Cells(11, WrCol + 2).Value = KENSU(I, 0)
                    End If

                Next I

                d_bar.Value = 100

            ' 口数別: rows 1 and 2 split by date, row 3 covers both, and row 4 holds register counts.
            ' Columns are keyed by 続柄コード.
            Case 4  '-- 口数別投票数一覧

                d_keika.Text = " 計算中・・・"

                d_bar.Maximum = 100
                d_bar.Value = 0

                For I = 1 To 2
                    '--A41-803 2011/09/05　修正-----------------------------------------
                    mySQL = "SELECT DISTINCT 選挙人台帳.続柄コード, COUNT(*) AS CNT FROM 選挙人台帳"
                    ' The RIGHT JOIN keeps votes that have no 選挙人台帳 match. Their 続柄コード is null and
                    ' is converted through GetInteger with the argument 0.
                    mySQL &= " RIGHT JOIN 投票情報"
                    mySQL &= " ON 投票情報.個人番号 = 選挙人台帳.個人番号"
                    mySQL &= " AND 投票情報.名簿区分 = 選挙人台帳.名簿区分"
                    mySQL &= " AND 投票情報.執行日 = 選挙人台帳.執行日"

                    If I = 1 Then
                        mySQL &= " WHERE 投票情報.執行日 <> 投票情報.投票日"
                    Else
                        mySQL &= " WHERE 投票情報.執行日 = 投票情報.投票日"
                    End If
                    mySQL &= " AND 投票情報.取消日時 IS NULL"
                    mySQL &= " GROUP BY 選挙人台帳.続柄コード"
                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        ' KENSU(I, code) receives the number of votes for that code.
                        KENSU(I, GetInteger(myTable.Rows(J).Item("続柄コード"), 0)) = GetInteger(myTable.Rows(J).Item("CNT"), 0)
                    Next J

                    myTable.Dispose()

                    d_bar.Value = d_bar.Value + 10
                Next I

                ' SELECT DISTINCT with GROUP BY gives one row per 個人番号 and 続柄コード pair. Row 3
                ' applies no date filter, so it covers both groups.
                For I = 1 To 3

                    mySQL = "SELECT DISTINCT 投票情報.個人番号, 選挙人台帳.続柄コード FROM 選挙人台帳"
                    mySQL &= " RIGHT JOIN 投票情報"
                    mySQL &= " ON 投票情報.個人番号 = 選挙人台帳.個人番号"
                    mySQL &= " AND 投票情報.名簿区分 = 選挙人台帳.名簿区分"
                    mySQL &= " AND 投票情報.執行日 = 選挙人台帳.執行日"
                    mySQL &= " WHERE 投票情報.取消日時 IS NULL"

                    If I = 1 Then
                        mySQL &= " AND 投票情報.執行日 <> 投票情報.投票日"
                    ElseIf I = 2 Then
                        mySQL &= " AND 投票情報.執行日 = 投票情報.投票日"
                    End If


                    mySQL &= " GROUP BY 投票情報.個人番号, 選挙人台帳.続柄コード"

                    myTable = AppGlobal.DB.GetDataTable(mySQL)

                    For J = 0 To myTable.Rows.Count() - 1
                        ' Each pair adds 1 at column code + 1, one past the column the previous
                        ' loop used for the same code, in the same KENSU rows 1 and 2.
                        KENSU(I, GetInteger(myTable.Rows(J).Item("続柄コード"), 0) + 1) = KENSU(I, GetInteger(myTable.Rows(J).Item("続柄コード"), 0) + 1) + 1
                    Next J

                    myTable.Dispose()
                    myTable = Nothing
                    d_bar.Value = d_bar.Value + 10

                Next I

                ' Register head counts per 続柄コード go to row 4 at column code + 1.
                mySQL = "SELECT DISTINCT 続柄コード, COUNT(*) AS CNT FROM 選挙人台帳"
                mySQL &= " GROUP BY 続柄コード"
                myTable = AppGlobal.DB.GetDataTable(mySQL)
                For I = 0 To myTable.Rows.Count() - 1
                    KENSU(4, GetInteger(myTable.Rows(I).Item("続柄コード"), 0) + 1) = GetInteger(myTable.Rows(I).Item("CNT"), 0)
                Next I

                myTable.Dispose()

                d_bar.Value = 60
                d_keika.Text = " 書込み　準備中・・・"

                Call Xls_Copy("口数別")

                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"
                Dim LNO As Integer
                LNO = 3
                For I = 1 To 51 Step 3

                    If I = 4 Then
                        I = 3
                    ElseIf I = 51 Then
                        I = 50
                    End If

                    Select Case I

                        Case 1
                            LNO = 3
                        Case 3
                            LNO = 4
                        Case 6
                            LNO = 5
                        Case 9
                            LNO = 6
                        Case 12, 15
                            LNO = 7
                        Case 18, 21, 24, 27
                            LNO = 8
                        Case 30, 33
                            LNO = 9
                        Case 36, 39
                            LNO = 10
                        Case 42, 45
                            LNO = 11
                        Case 48, 50
                            LNO = 12

                    End Select

                    ' Each cell adds to what it already holds, with a blank cell read as 0, so I =
                    ' 12 and I = 15 both add into row 7. Columns 3 and 4 take row 1 at I + 1 and
                    ' at I; columns 5 and 6 do the same for row 2; column 7 takes row 3 at I + 1.
                    If KENSU(1, I + 1) <> 0 Then
                        xls.Cells(LNO, 3).Value = IIf(Trim(xls.Cells(LNO, 3).Value) = "", 0, CInt(xls.Cells(LNO, 3).Value)) + KENSU(1, I + 1)
                    End If

                    If KENSU(1, I) <> 0 Then
                        xls.Cells(LNO, 4).Value = IIf(Trim(xls.Cells(LNO, 4).Value) = "", 0, CInt(xls.Cells(LNO, 4).Value)) + KENSU(1, I)
                    End If

                    If KENSU(2, I + 1) <> 0 Then
                        xls.Cells(LNO, 5).Value = IIf(Trim(xls.Cells(LNO, 5).Value) = "", 0, CInt(xls.Cells(LNO, 5).Value)) + KENSU(2, I + 1)
                    End If

                    If KENSU(2, I) <> 0 Then
                        xls.Cells(LNO, 6).Value = IIf(Trim(xls.Cells(LNO, 6).Value) = "", 0, CInt(xls.Cells(LNO, 6).Value)) + KENSU(2, I)
                    End If

                    If KENSU(3, I + 1) <> 0 Then
                        xls.Cells(LNO, 7).Value = IIf(Trim(xls.Cells(LNO, 7).Value) = "", 0, CInt(xls.Cells(LNO, 7).Value)) + KENSU(3, I + 1)
                    End If

                    ' Columns 9 and 10 are written on every pass, even when zero. Column 10
                    ' weights the register count by I, so for row 7 it holds KENSU(4, 13) × 12 +
                    ' KENSU(4, 16) × 15.
                    xls.Cells(LNO, 9).Value = IIf(Trim(xls.Cells(LNO, 9).Value) = "", 0, CInt(xls.Cells(LNO, 9).Value)) + KENSU(4, I + 1)
                    xls.Cells(LNO, 10).Value = IIf(Trim(xls.Cells(LNO, 10).Value) = "", 0, CInt(xls.Cells(LNO, 10).Value)) + KENSU(4, I + 1) * I

                    ' The pass with I = 50 is the last one written.
                    If I = 50 Then
                        Exit For
                    End If

                Next I

                d_bar.Value = 100

        End Select

        d_keika.Text = " Excel 起動中・・・"

        ' xls was set by the Xls_Copy call inside the chosen case, so every case must call it
        ' before reaching this point.
        xls.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized
        xls.Application.Visible = True

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        d_bar.Value = 0
        d_keika.Text = "  終　了"

    End Sub

    ''' <summary>
    ''' Opens the template in a new Excel instance and deletes every worksheet whose name differs
    ''' from Na. The xls and book fields are left pointing at that instance for F1's cell writes.
    ''' </summary>
    Private Sub Xls_Copy(ByRef Na As String)

        Dim MSTF_name As String

        ' The template is read from the RPT folder under the application's directory.
        MSTF_name = My.Application.Info.DirectoryPath() & "\RPT\tokyo_s.xls"

        xls = New Excel.Application   ' New EXCEL.APPLICATION
        xls.Workbooks.Open(MSTF_name)

        ' Turned off before the deletes so that Excel does not ask for confirmation on each sheet.
        xls.DisplayAlerts = False
        book = xls.ActiveWorkbook

        ' Sheet names are matched exactly against Na ('時間別', '種別', '地区別', '部会別' or '口数別'), so only
        ' the one matching sheet remains.
        For Each wSheet As Excel.Worksheet In book.Worksheets

            If wSheet.Name <> Na Then wSheet.Delete()

        Next

    End Sub

#Region " DB & SQL 简易化 "

    ''' <summary>
    ''' For the two Jet kinds it returns a CONVERT(VARCHAR, field, 112) expression. For any other
    ''' kind it returns String.Empty.
    ''' </summary>
    Private Function GetSQLConvert4Date(ByVal fName As String) As String
        Dim r As String = String.Empty
        Select Case AppGlobal.DB.Kind
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                r = String.Format(" CONVERT(VARCHAR, {0}, 112)", fName)
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Returns a text-conversion expression for the current database: CONVERT(VARCHAR, field) on
    ''' SQL Server and CSTR(field) on Jet. Any other kind gets String.Empty, which leaves an empty
    ''' slot in the caller's SQL. The leading space lets the result follow a keyword or a '+'
    ''' directly.
    ''' </summary>
    Private Function GetSQLConvert4String(ByVal fName As String) As String
        Dim r As String = String.Empty
        Select Case AppGlobal.DB.Kind
            Case DatabaseKind.SqlServer
                r = String.Format(" CONVERT(VARCHAR, {0})", fName)
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                r = String.Format(" CSTR({0})", fName)
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Returns an integer-conversion expression in the same way: CONVERT(INT, field) on SQL Server
    ''' and CINT(field) on Jet. F1 wraps 続柄コード in it before SUM so the totals are numeric on both
    ''' databases.
    ''' </summary>
    Private Function GetSQLConvert4Integer(ByVal fName As String) As String
        Dim r As String = String.Empty
        Select Case AppGlobal.DB.Kind
            Case DatabaseKind.SqlServer
                r = String.Format(" CONVERT(INT, {0})", fName)
            Case DatabaseKind.MdbJet, DatabaseKind.MdbJetDouble
                r = String.Format(" CINT({0})", fName)
        End Select
        Return r
    End Function

#End Region

End Class
