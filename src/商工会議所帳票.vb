' Builds vote tally reports in Excel from the senkaz and sendai tables. Load prefills the 投票区 code
' range and the five report names. The KeyUp handler pads a typed 投票区 code and shows its name, and
' the print button runs F1. F1 counts rows for the chosen report into the Line_Cnt grid, then
' calls Xls_Copy, which opens tokyo_s.xls in a new Excel instance and deletes each sheet not named
' for that report. F1 then writes the grid into the remaining sheet and shows Excel. The shared
' xls field carries the instance from Xls_Copy to F1's cell writes, and MySQL holds the last query
' text for error display.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.OleDb

'*========================================================================================
'*	クラス名	:	商工会議所帳票
'*	処理概要	:	商工会議所での集計を行う
'*	戻り値	:	なし
'*	機能説明	:	
'*	備考		：	2007/06/01 初版
'*	
'*========================================================================================
Friend Class 商工会議所帳票
    Inherits 帳票_Basis
    Dim strSHIKOU As String 'DBアクセス用

    ''' <summary>
    ''' Set in Load to the path of tellacp.mdb in the application folder.
    ''' </summary>
    Dim PrnDbName As String     'プリンタ用access名
    Dim F_TEMP_TBL As String    'テーブル作成

    ''' <summary>
    ''' A new instance is created by each Xls_Copy call; F1 writes through xls.Cells, which
    ''' addresses the active sheet, and leaves the instance open and visible.
    ''' </summary>
    Dim xls As Excel.Application    'Excel用
    Dim book As Excel.Workbook
    Dim sheet As Excel.Worksheet

    ''' <summary>
    ''' Xls_Copy declares its own local Xfile, so it never sets this field.
    ''' </summary>
    Private Xfile As String     'Excel用

    ''' <summary>
    ''' Reused by every query in the form, so after a failure it still holds the failing SQL for
    ''' ShowErrorBox.
    ''' </summary>
    Dim MySQL As String = String.Empty

    ''' <summary>
    ''' Enter (13) moves focus to SSCommand1(1), whose click runs F1(0); KeyAscii is never changed,
    ''' so KeyChar is written back as typed and Handled stays false.
    ''' </summary>
    Private Sub Cmb_repo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            SSCommand1(1).Focus()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    '*---------------------------------------------------------------------------------------
    '*	機能　：　投票区範囲の初期表示、帳票コンボボックスのセット
    '*---------------------------------------------------------------------------------------
    Private Sub 商工会議所帳票_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Myrow As DataTable = Nothing

        ' On an empty table MIN and MAX still return one row of nulls, so the row check passes and
        ' DispString receives null values.
        MySQL = "select min(c_key) as n,max(c_key) as x from 投票区マスタ;"
        Myrow = DB.GetDataTable(MySQL)
        If Myrow.Rows.Count <> 0 Then
            _i_tok_1.Text = DispString(Myrow.Rows(0).Item("n"), 1, 0)
            _i_tok_2.Text = DispString(Myrow.Rows(0).Item("x"), 1, 0)
            ' Each range end is looked up for its name; quotes are doubled so a key containing '
            ' stays inside the string literal.
            MySQL = "select c_data from 投票区マスタ where c_key='" & Replace(_i_tok_1.Text, "'", "''") & "';"
            Myrow = DB.GetDataTable(MySQL)
            If Myrow.Rows.Count <> 0 Then
                _d_tok_1.Text = DispString(Myrow.Rows(0).Item("c_data"), 1, 0)
            End If
            MySQL = "select c_data from 投票区マスタ where c_key='" & Replace(_i_tok_2.Text, "'", "''") & "';"
            Myrow = DB.GetDataTable(MySQL)
            If Myrow.Rows.Count <> 0 Then
                _d_tok_2.Text = DispString(Myrow.Rows(0).Item("c_data"), 1, 0)
            End If
        End If
        ' Positions 0 to 4 are the SelectedIndex values F1 switches on, so this order must match
        ' F1's cases.
        Cmb_repo.Items.Insert(0, "１．時間別投票数一覧")
        Cmb_repo.Items.Insert(1, "２．会員種別投票数一覧")
        Cmb_repo.Items.Insert(2, "３．地区別投票数一覧")
        Cmb_repo.Items.Insert(3, "４．部会別投票数一覧")
        Cmb_repo.Items.Insert(4, "５．口数別投票数一覧")

        PrnDbName = My.Application.Info.DirectoryPath & "\tellacp.mdb"    'プリンタ用ＡｃｃｅｓｓＤＢ
    End Sub
    '*---------------------------------------------------------------------------------------
    '*	機能　：　投票区コードを変更した場合、その投票区の名称を表示する
    '*---------------------------------------------------------------------------------------
    Private Sub i_tok_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Myrow As DataTable = Nothing

        ' Only Enter triggers the lookup; other keys leave the box as typed.
        If KeyCode <> System.Windows.Forms.Keys.Return Then
            Exit Sub
        End If

        Try
            '-- 名称の編集
            If eventSender.Equals(_i_tok_1) = True Then
                If Trim(_i_tok_1.Text) <> "" Then                               'データが有れば
                    ' Left-pads with zeros and keeps the last B_cd.tk characters: with a width of
                    ' 4, '12' becomes '0012'. At most four zeros are added, so a width longer than
                    ' the text plus four is not reached.
                    _i_tok_1.Text = VB.Right("0000" & Trim(_i_tok_1.Text), B_cd.tk)
                    MySQL = "select * from 投票区マスタ where c_key='" & Replace(_i_tok_1.Text, "'", "''") & "';"
                    Myrow = DB.GetDataTable(MySQL)
                    ' An unknown code clears the name instead of keeping the previous one.
                    If Myrow.Rows.Count <> 0 Then
                        _d_tok_1.Text = DispString(Myrow.Rows(0).Item("c_data"), 1, 0)
                    Else
                        _d_tok_1.Text = ""
                    End If
                    Myrow.Dispose()
                End If
                ' Focus moves on to the upper bound even when the box was blank.
                _i_tok_2.Focus()
            Else
                If Trim(_i_tok_2.Text) <> "" Then                               'データが有れば
                    _i_tok_2.Text = VB.Right("0000" & Trim(_i_tok_2.Text), B_cd.tk)
                    MySQL = "select * from 投票区マスタ where c_key='" & Replace(_i_tok_2.Text, "'", "''") & "';"
                    Myrow = DB.GetDataTable(MySQL)
                    If Myrow.Rows.Count <> 0 Then
                        _d_tok_2.Text = DispString(Myrow.Rows(0).Item("c_data"), 1, 0)
                    Else
                        _d_tok_2.Text = ""
                    End If
                    Myrow.Dispose()
                End If
            End If
        Catch exp As Exception
            ShowErrorBox(User, "投票区情報の取得中にエラーが発生しました。", exp, MySQL)
        End Try
    End Sub
    '*---------------------------------------------------------------------------------------
    '*	機能　：　各ボタンが押された時のファンクション指定
    '*---------------------------------------------------------------------------------------
    Private Sub SSCommand1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSCommand1.ClickEvent
        ' Button indexes map 0 to F1(1), 1 to F1(0) and 2 to closing the form.
        Dim Index As Integer = SSCommand1.GetIndex(eventSender)
        Select Case Index
            Case 0
                ' F10 終了
                F1(1)
            Case 1
                ' F1 印刷
                F1(0)
            Case 2
                ' F12 閉じる
                Close()
        End Select
    End Sub

    ''' <summary>
    ''' Every case from 0 to 4 calls Xls_Copy before its cell writes, which is what makes xls set
    ''' when the closing lines show Excel; a missing selection exits before any query.
    ''' </summary>
    Private Sub F1(ByRef Index As Short)

        Dim X As Short, Y As Short
        ' Indexed as (series, bucket) with ranges 0 to 4 and 0 to 100; what each index means
        ' depends on the report case.
        Dim Line_Cnt(4, 100) As Integer
        Dim Cd As Short
        Dim Z As Short, CC_Flg As Short
        Dim i As Integer
        Dim Myrow As DataTable = Nothing

        '------------------------------------------------------------
        'エラーチェック
        '------------------------------------------------------------
        If Cmb_repo.SelectedIndex = -1 Then
            ShowInformationBox(Me, "【帳票種別】を選択して下さい。")
            Cmb_repo.Focus()
            ' 【帳票種別】を選択してください。
            Exit Sub
        End If

        '------------------------------------------------------------
        '集計
        '------------------------------------------------------------
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        d_bar.Value = 0 : d_keika.Text = " データ加工中・・・"

        ' Zeroes all 505 elements so the counts start from zero on every run.
        Array.Clear(Line_Cnt, 0, Line_Cnt.Length)

        Select Case Cmb_repo.SelectedIndex
            Case 0
                ' Case 0 groups rows with k_tim other than '00' by hour and k_sex; k_sex is used
                ' directly as the first index, so it must be 0 to 4.
                MySQL = "SELECT k_tim, k_sex, COUNT(*) AS CNT FROM senkaz"
                MySQL &= " WHERE k_tim <> '00'"
                MySQL &= " GROUP BY k_tim, k_sex"
                Myrow = DB.GetDataTable(MySQL)
                ' The maximum is one step per result row plus the 21 steps of the 3 by 7 loop
                ' below, with five to spare. With 30 rows the maximum is 56 and the bar ends at
                ' 51.
                i = Myrow.Rows.Count + 4
                d_bar.Maximum = i + 22
                For X = 0 To Myrow.Rows.Count - 1
                    Cd = Myrow.Rows(X).Item("k_tim").Value
                    ' Hours fold into six buckets: under 10 goes to 1, then 10, 11, 12 and 13 go
                    ' to 2 to 5, and 14 or later goes to 6. For example k_tim '09', k_sex '2', CNT
                    ' 5 adds 5 to Line_Cnt(2, 1).
                    If Cd < 10 Then
                        Line_Cnt(Myrow.Rows(X).Item("k_sex").Value, 1) += Myrow.Rows(X).Item("CNT").Value
                    ElseIf Cd < 11 Then
                        Line_Cnt(Myrow.Rows(X).Item("k_sex").Value, 2) += Myrow.Rows(X).Item("CNT").Value
                    ElseIf Cd < 12 Then
                        Line_Cnt(Myrow.Rows(X).Item("k_sex").Value, 3) += Myrow.Rows(X).Item("CNT").Value
                    ElseIf Cd < 13 Then
                        Line_Cnt(Myrow.Rows(X).Item("k_sex").Value, 4) += Myrow.Rows(X).Item("CNT").Value
                    ElseIf Cd < 14 Then
                        Line_Cnt(Myrow.Rows(X).Item("k_sex").Value, 5) += Myrow.Rows(X).Item("CNT").Value
                    Else
                        Line_Cnt(Myrow.Rows(X).Item("k_sex").Value, 6) += Myrow.Rows(X).Item("CNT").Value
                    End If
                    d_bar.Value = d_bar.Value + 1
                Next
                Myrow.Dispose()
                ' Y is k_sex 1 or 2, and Y = 3 drops the sex filter; X is the same six buckets
                ' plus X = 7 for all hours. The number of groups returned, not their CNT, goes
                ' into columns 7 to 13, so a 12-character key prefix counts once per k_tim value
                ' in the bucket.
                For Y = 1 To 3
                    For X = 1 To 7
                        '-03/03/05- '
                        MySQL = "SELECT left(k_key,12), k_tim, COUNT(*) AS CNT FROM senkaz"
                        MySQL &= " WHERE k_tim <> '00'"
                        If Y <> 3 Then
                            MySQL &= " AND k_sex = '" & Y & "'"
                        End If
                        Select Case X
                            Case 1
                                MySQL &= " AND k_tim < '10'"
                            Case 2
                                MySQL &= " AND k_tim = '10'"
                            Case 3
                                MySQL &= " AND k_tim = '11'"
                            Case 4
                                MySQL &= " AND k_tim = '12'"
                            Case 5
                                MySQL &= " AND k_tim = '13'"
                            Case 6
                                MySQL &= " AND k_tim >= '14'"
                            Case Else
                        End Select
                        MySQL &= " GROUP BY left(k_key,12), k_tim"
                        Myrow = DB.GetDataTable(MySQL)
                        Line_Cnt(Y, X + 6) = Myrow.Rows.Count
                        d_bar.Value = d_bar.Value + 1
                        Myrow.Dispose()
                    Next
                Next

                '------------------------------------------------------------
                'エクセル書き込み（時間別）
                '------------------------------------------------------------
                d_keika.Text = " 書込み　準備中・・・"
                Xls_Copy("時間別")
                d_keika.Text = " 書込み中・・・"
                ' Rows 3 to 8 get the six hour buckets of summed counts for k_sex 1 in column C
                ' and k_sex 2 in column E; Y - 2 maps row 3 to bucket 1.
                For Y = 3 To 8
                    xls.Cells(Y, 3).Value = Line_Cnt(1, Y - 2)
                    xls.Cells(Y, 5).Value = Line_Cnt(2, Y - 2)
                Next
                ' Rows 3 to 9 get the group counts from columns 7 to 13, with row 9 the all-hours
                ' total; columns B, D and F hold k_sex 1, 2 and both.
                For Y = 3 To 9
                    xls.Cells(Y, 2).Value = Line_Cnt(1, Y - 2 + 6)
                    xls.Cells(Y, 4).Value = Line_Cnt(2, Y - 2 + 6)
                    xls.Cells(Y, 6).Value = Line_Cnt(3, Y - 2 + 6)
                Next

                '------------------------------------------------------------
                '会員種別
                '------------------------------------------------------------
            Case 1
                d_keika.Text = " 計算中・・・"
                d_bar.Maximum = 100
                d_bar.Value = 0
                ' Y = 1 counts senkaz rows with k_tim '00' and Y = 2 the rest, joined to sendai on
                ' the 12-character key prefix. They are grouped by the first character of d_juuki,
                ' which becomes the bucket index and so must be a digit for CShort.
                For Y = 1 To 2
                    MySQL = "SELECT LEFT(d_juuki, 1) AS CD, COUNT(*) AS CNT FROM senkaz LEFT JOIN sendai"
                    MySQL &= " ON LEFT(senkaz.k_key,12) = sendai.d_wkey"
                    If Y = 1 Then
                        MySQL &= " WHERE k_tim = '00'"
                    Else
                        MySQL &= " WHERE k_tim <> '00'"
                    End If
                    MySQL &= " GROUP BY LEFT(d_juuki, 1)"
                    Myrow = DB.GetDataTable(MySQL)
                    For X = 0 To Myrow.Rows.Count - 1
                        ' Rows with no matching sendai record have a null d_juuki and are skipped.
                        If Not IsDBNull(Myrow.Rows(X).Item("CD").Value) Then
                            '-03/03/05- '
                            Line_Cnt(Y, CShort(Myrow.Rows(X).Item("CD").Value)) = Myrow.Rows(X).Item("CNT").Value
                        End If
                    Next
                    Myrow.Dispose()
                    d_bar.Value = d_bar.Value + 20
                Next
                '-02/01/15- ''
                MySQL = "SELECT LEFT(d_juuki, 1) AS CD, SUM(CINT(d_zokugara)) AS CNT FROM sendai"
                MySQL &= " GROUP BY LEFT(d_juuki, 1)"
                Myrow = DB.GetDataTable(MySQL)
                For X = 0 To Myrow.Rows.Count - 1
                    '-02/04/16- '
                    Line_Cnt(3, CShort(Myrow.Rows(X).Item("CD").Value)) = Myrow.Rows(X).Item("CNT").Value
                Next
                Myrow.Dispose()

                d_bar.Value = 60
                '----- 書込み準備
                d_keika.Text = " 書込み　準備中・・・"
                Xls_Copy("種別")
                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"
                ' Y is the running output row for codes without a fixed row. It starts at 6 and is
                ' not reset per series, so extra codes for series 2 and 3 are appended below those
                ' of series 1.
                Y = 6
                For Z = 1 To 3
                    CC_Flg = Z
                    ' Series 1, 2 and 3 map to CC_Flg 1, 2 and 4, so values land in columns C, D
                    ' and F (CC_Flg + 2), skipping E.
                    If Z = 3 Then CC_Flg = 4
                    For X = 0 To 9
                        ' Codes 1, 2, 5, 3 and 0 have fixed rows 2 to 6 in that order. Codes 4 and
                        ' 6 to 9 are written only when nonzero, as a new row with the code in
                        ' column CC_Flg + 1 and the count beside it: series 1 with code 4 and
                        ' count 3 writes 4 to B7 and 3 to C7.
                        Select Case X
                            Case 1
                                If Line_Cnt(Z, 1) <> 0 Then
                                    xls.Cells(2, CC_Flg + 2).Value = Line_Cnt(Z, 1)
                                End If
                            Case 2
                                If Line_Cnt(Z, 2) <> 0 Then
                                    xls.Cells(3, CC_Flg + 2).Value = Line_Cnt(Z, 2)
                                End If
                            Case 5
                                If Line_Cnt(Z, 5) <> 0 Then
                                    xls.Cells(4, CC_Flg + 2).Value = Line_Cnt(Z, 5)
                                End If
                            Case 3
                                If Line_Cnt(Z, 3) <> 0 Then
                                    xls.Cells(5, CC_Flg + 2).Value = Line_Cnt(Z, 3)
                                End If
                            Case 0
                                If Line_Cnt(Z, 0) <> 0 Then
                                    xls.Cells(6, CC_Flg + 2).Value = Line_Cnt(Z, 0)
                                End If
                            Case Else
                                If Line_Cnt(Z, X) <> 0 Then
                                    xls.Cells(Y + 1, CC_Flg + 1).Value = X
                                    xls.Cells(Y + 1, CC_Flg + 2).Value = Line_Cnt(Z, X)
                                    Y = Y + 1
                                End If
                        End Select
                    Next
                Next

                d_bar.Value = 100

                '------------------------------------------------------------
                'エクセル書き込み（地区別）
                '------------------------------------------------------------
            Case 2
                d_keika.Text = " 計算中・・・"
                d_bar.Maximum = 100
                d_bar.Value = 0
                ' k_cunt is grouped for k_tim '00' (Y = 1) and the rest (Y = 2), and null or zero
                ' codes are skipped. A code starting '131' goes to the bucket named by its last
                ' two characters, so '13105' goes to Line_Cnt(Y, 5); every other code is added
                ' into bucket 24.
                For Y = 1 To 2
                    MySQL = "SELECT k_cunt AS CD, COUNT(*) AS CNT FROM senkaz"
                    If Y = 1 Then
                        MySQL &= " WHERE k_tim = '00'"
                    Else
                        MySQL &= " WHERE k_tim <> '00'"
                    End If
                    MySQL &= " GROUP BY k_cunt"
                    MySQL &= " ORDER BY k_cunt"
                    Myrow = DB.GetDataTable(MySQL)
                    For X = 0 To Myrow.Rows.Count - 1
                        If Not IsDBNull(Myrow.Rows(X).Item("CD").Value) _
                            AndAlso (Myrow.Rows(X).Item("CD").Value <> 0) Then
                            If VB.Left(Myrow.Rows(X).Item("CD").Value, 3) = "131" Then '-03/03/05-
                                Line_Cnt(Y, CShort(VB.Right(Myrow.Rows(X).Item("CD").Value, 2))) _
                                    = Myrow.Rows(X).Item("CNT").Value
                            Else
                                Line_Cnt(Y, 24) = Line_Cnt(Y, 24) + Myrow.Rows(X).Item("CNT").Value
                            End If
                        End If
                    Next
                    Myrow.Dispose()
                    d_bar.Value = d_bar.Value + 20
                Next
                ' Series 3 applies the same bucket rule to d_zok, summing d_zokugara from sendai.
                MySQL = "SELECT d_zok AS CD, SUM(CINT(d_zokugara)) AS CNT FROM sendai"
                MySQL &= " GROUP BY d_zok"
                MySQL &= " ORDER BY d_zok"
                Myrow = DB.GetDataTable(MySQL)
                For X = 0 To Myrow.Rows.Count - 1
                    If Not IsDBNull(Myrow.Rows(X).Item("CD").Value) _
                        AndAlso (Myrow.Rows(X).Item("CD").Value <> 0) Then
                        If VB.Left(Myrow.Rows(X).Item("CD").Value, 3) = "131" Then '-03/03/05-
                            Line_Cnt(3, CShort(VB.Right(Myrow.Rows(X).Item("CD").Value, 2))) _
                                = Myrow.Rows(X).Item("CNT").Value
                        Else
                            Line_Cnt(3, 24) = Line_Cnt(3, 24) + Myrow.Rows(X).Item("CNT").Value
                        End If
                    End If
                Next
                Myrow.Dispose()

                d_bar.Value = 60
                '----- 書込み準備
                d_keika.Text = " 書込み　準備中・・・"
                Xls_Copy("地区別")
                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"

                ' Bucket X goes to row X + 1 in columns C, D and F for series 1, 2 and 3. Only
                ' buckets 1 to 24 are written, and a zero count leaves the cell as it is in the
                ' workbook.
                For Y = 1 To 3
                    CC_Flg = Y
                    If Y = 3 Then CC_Flg = 4
                    For X = 1 To 24
                        If Line_Cnt(Y, X) <> 0 Then
                            xls.Cells(X + 1, CC_Flg + 2).Value = Line_Cnt(Y, X)
                        End If
                    Next
                Next

                d_bar.Value = 100
                '------------------------------------------------------------
                'エクセル書き込み（部会別）
                '------------------------------------------------------------
            Case 3
                d_keika.Text = " 計算中・・・"
                d_bar.Maximum = 100
                d_bar.Value = 0
                ' This uses the same k_tim split and join as case 1, but groups by sendai's d_sex,
                ' whose value is the bucket index.
                For Y = 1 To 2
                    MySQL = "SELECT d_sex AS CD, COUNT(*) AS CNT FROM senkaz LEFT JOIN sendai"
                    MySQL &= " ON LEFT(senkaz.k_key,12) = sendai.d_wkey"
                    If Y = 1 Then
                        MySQL &= " WHERE k_tim = '00'"
                    Else
                        MySQL &= " WHERE k_tim <> '00'"
                    End If
                    MySQL &= " GROUP BY d_sex"
                    Myrow = DB.GetDataTable(MySQL)
                    For X = 0 To Myrow.Rows.Count - 1
                        If Not IsDBNull(Myrow.Rows(X).Item("CD").Value) Then
                            Line_Cnt(Y, CShort(Myrow.Rows(X).Item("CD").Value)) = Myrow.Rows(X).Item("CNT").Value
                        End If
                    Next
                    Myrow.Dispose()
                    d_bar.Value = d_bar.Value + 20
                Next
                '-02/01/15- ''
                MySQL = "SELECT d_sex AS CD, SUM(CINT(d_zokugara)) AS CNT FROM sendai"
                MySQL &= " GROUP BY d_sex"
                Myrow = DB.GetDataTable(MySQL)
                For X = 0 To Myrow.Rows.Count - 1
                    Line_Cnt(3, CShort(Myrow.Rows(X).Item("CD").Value)) = Myrow.Rows(X).Item("CNT").Value
                Next
                Myrow.Dispose()

                d_bar.Value = 60
                '----- 書込み準備
                d_keika.Text = " 書込み　準備中・・・"
                Xls_Copy("部会別")
                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"
                Y = 6
                For Z = 1 To 3
                    CC_Flg = Z
                    If Z = 3 Then CC_Flg = 4
                    ' Buckets 1 to 9 go to rows 2 to 10 and bucket 0 to row 11, in columns C, D
                    ' and F.
                    For X = 1 To 9
                        If Line_Cnt(Z, X) <> 0 Then
                            xls.Cells(X + 1, CC_Flg + 2).Value = Line_Cnt(Z, X)
                        End If
                    Next
                    '-04/03/16- ''
                    If Line_Cnt(Z, 0) <> 0 Then
                        xls.Cells(11, CC_Flg + 2).Value = Line_Cnt(Z, 0)
                    End If
                Next
                d_bar.Value = 100

                '-04/03/16- ''
                '------------------------------------------------------------
                'エクセル書き込み（口数別）
                '------------------------------------------------------------
            Case 4
                d_keika.Text = " 計算中・・・"
                d_bar.Maximum = 100
                d_bar.Value = 0
                ' Y = 1 takes k_cd '00' and Y = 2 the rest. The d_juuki test also drops senkaz
                ' rows with no sendai match, since a null compared with '0' is not true. Column n
                ' of the series gets the row count for d_zokugara = n.
                For Y = 1 To 2
                    MySQL = "SELECT DISTINCT d_zokugara, COUNT(*) AS CNT FROM sendai"
                    MySQL &= " RIGHT JOIN senkaz ON sendai.d_wkey = LEFT(senkaz.k_key, 12)"
                    MySQL &= " WHERE LEFT(d_juuki, 1) <> '0'"
                    If Y = 1 Then
                        MySQL &= " AND k_cd = '00'"
                    Else
                        MySQL &= " AND k_cd <> '00'"
                    End If
                    MySQL &= " GROUP BY d_zokugara"
                    Myrow = DB.GetDataTable(MySQL)
                    For X = 0 To Myrow.Rows.Count - 1
                        Line_Cnt(Y, CShort(Myrow.Rows(X).Item("d_zokugara").Value)) _
                         = Myrow.Rows(X).Item("CNT").Value
                    Next
                    Myrow.Dispose()
                    d_bar.Value = d_bar.Value + 10
                Next
                '/// 口数別投票数を加算する
                For Y = 1 To 3
                    MySQL = "SELECT DISTINCT LEFT(k_key, 12), d_zokugara FROM sendai"
                    MySQL &= " RIGHT JOIN senkaz ON sendai.d_wkey = LEFT(senkaz.k_key, 12)"
                    MySQL &= " WHERE LEFT(d_juuki, 1) <> '0'"
                    If Y = 1 Then
                        MySQL &= " AND k_cd = '00'"
                    ElseIf Y = 2 Then
                        MySQL &= " AND k_cd <> '00'"
                    End If
                    MySQL &= " GROUP BY LEFT(k_key, 12), d_zokugara"
                    Myrow = DB.GetDataTable(MySQL)
                    For X = 0 To Myrow.Rows.Count - 1
                        Line_Cnt(Y, CShort(Myrow.Rows(X).Item("d_zokugara").Value) + 1) _
                         = Line_Cnt(Y, CShort(Myrow.Rows(X).Item("d_zokugara").Value) + 1) + 1
                    Next
                    Myrow.Dispose()
                    d_bar.Value = d_bar.Value + 10
                Next

                '-02/01/15- ''
                MySQL = "SELECT DISTINCT d_zokugara, COUNT(*) AS CNT FROM sendai"
                MySQL &= " WHERE LEFT(d_juuki, 1) <> '0'"
                MySQL &= " GROUP BY d_zokugara"
                Myrow = DB.GetDataTable(MySQL)
                For X = 0 To Myrow.Rows.Count - 1
                    Line_Cnt(4, CShort(Myrow.Rows(X).Item("d_zokugara").Value) + 1) = _
                    Myrow.Rows(X).Item("CNT").Value
                Next
                Myrow.Dispose()

                d_bar.Value = 60
                '----- 書込み準備
                d_keika.Text = " 書込み　準備中・・・"
                Xls_Copy("口数別")
                d_bar.Value = 80
                d_keika.Text = " 書込み中・・・"
                ' X walks 3, 6 and so on up to 48, then 50: 51 is pulled back to 50, and Exit For
                ' stops after it. Each X maps to a sheet row, and several X values share a row.
                Y = 3
                For X = 3 To 51 Step 3
                    If X = 51 Then X = 50
                    Select Case X
                        Case 3
                            Y = 3
                        Case 6
                            Y = 4
                        Case 9
                            Y = 5
                        Case 12, 15
                            Y = 6
                        Case 18, 21, 24, 27
                            Y = 7
                        Case 30, 33
                            Y = 8
                        Case 36, 39
                            Y = 9
                        Case 42, 45
                            Y = 10
                        Case 48, 50
                            Y = 11
                    End Select
                    ' Cells are read back and added to, with a blank cell counted as 0, because
                    ' several X values sum into one row.
                    If Line_Cnt(1, X + 1) <> 0 Then
                        xls.Cells(Y, 3).Value = IIf(Trim(xls.Cells(Y, 3).Value) = "", 0, _
                        CInt(xls.Cells(Y, 3).Value)) + Line_Cnt(1, X + 1)
                    End If
                    If Line_Cnt(1, X) <> 0 Then
                        xls.Cells(Y, 4).Value = IIf(Trim(xls.Cells(Y, 4).Value) = "", 0, _
                        CInt(xls.Cells(Y, 4).Value)) + Line_Cnt(1, X)
                    End If
                    If Line_Cnt(2, X + 1) <> 0 Then
                        xls.Cells(Y, 5).Value = IIf(Trim(xls.Cells(Y, 5).Value) = "", 0, _
                        CInt(xls.Cells(Y, 5).Value)) + Line_Cnt(2, X + 1)
                    End If
                    If Line_Cnt(2, X) <> 0 Then
                        xls.Cells(Y, 6).Value = IIf(Trim(xls.Cells(Y, 6).Value) = "", 0, _
                        CInt(xls.Cells(Y, 6).Value)) + Line_Cnt(2, X)
                    End If
                    If Line_Cnt(3, X + 1) <> 0 Then
                        xls.Cells(Y, 7).Value = IIf(Trim(xls.Cells(Y, 7).Value) = "", 0, _
                        CInt(xls.Cells(Y, 7).Value)) + Line_Cnt(3, X + 1)
                    End If
                    xls.Cells(Y, 9).Value = IIf(Trim(xls.Cells(Y, 9).Value) = "", 0, _
                    CInt(xls.Cells(Y, 9).Value)) + Line_Cnt(4, X + 1)
                    xls.Cells(Y, 10).Value = IIf(Trim(xls.Cells(Y, 10).Value) = "", 0, _
                    CInt(xls.Cells(Y, 10).Value)) + Line_Cnt(4, X + 1) * X
                    If X = 50 Then Exit For
                Next
                d_bar.Value = 100
        End Select

        d_keika.Text = " Excel 起動中・・・"
        ' Excel is shown maximised and left open; this code neither saves nor closes the workbook.
        xls.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized '-98/11/30- '
        xls.Application.Visible = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        d_bar.Value = 0 : d_keika.Text = "  終　了"

    End Sub
    '*---------------------------------------------------------------------------------------
    '*	機能　：　エクセルを開き、指定したシート以外を削除する
    '*---------------------------------------------------------------------------------------
    Private Sub Xls_Copy(ByRef Na As String)
        ' Opens tokyo_s.xls from the application folder in a new Excel instance stored in xls.
        ' Deleting every other sheet leaves the sheet named Na as the active one that F1's
        ' xls.Cells writes address, so the workbook must hold a sheet with exactly that name.
        Dim Xfile As String

        Xfile = My.Application.Info.DirectoryPath & "\tokyo_s.xls"
        xls = New Excel.Application
        xls.Workbooks.Open(Xfile)
        ' Alerts are turned off so each Delete runs without Excel's confirmation prompt.
        xls.DisplayAlerts = False
        book = xls.ActiveWorkbook

        ' 指定したシート以外を削除する
        For Each sheet In book.Worksheets
            If sheet.Name <> Na Then
                sheet.Delete()
            End If
        Next
    End Sub

End Class
