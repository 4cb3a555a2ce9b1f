' Produces three Excel reports from the signature-roll rows of the current 執行日 (p_sDayVal): a list
' of signatures whose 照合 is '0', a sheet of totals by 照合 value, and per-book counts of '0' against
' other signatures. Each function reads a date range from _i_day_0 and _i_day_1 and applies it to
' 署名簿受付日 when _opt_day_0 is checked, to 署名簿記入日 when _opt_day_1 is checked, or not at all. With the
' data in hand, the template named by rep_name is taken from RPT\Custom or else RPT, copied to
' Work as XLSName, filled through XlsCreator placeholder names and closed. SaveMode then picks
' between showing SaveDlg and calling ExcelPrint, after which the work copy is deleted.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Math
Imports ExcelCreator
Imports Microsoft.Office.Interop

Partial Public Class 商会帳票
    Inherits 帳票_Basis

    '2008/11/05 火曜日 ﾃﾞｰﾀ選択範囲修正（条件をカレント執行日のみに修正）

    '追加要素

    '2009/01/22

    Private Function GetPrintData2a(Optional ByRef PrevMode As Boolean = False) As Integer
        '   有効署名一覧

        Dim rs1 As New DataTable
        ' Distinct book numbers with 照合 '0' in the same range; its row count becomes the book
        ' total printed under the list.
        Dim rs_MITO As New DataTable
        Dim buf As String
        Dim xls As New ExcelCreator.XlsCreator
        Dim cnt As Integer
        Dim MeiboNum As Integer
        Dim PageNum As Integer
        Dim pagecnt As Integer
        Dim maxindex As Integer
        Dim i As Integer
        Dim MaxNum As Integer
        Dim pitch As Integer
        Dim MitoCnt As Integer
        Dim Num As Short
        Dim SIGDATA As String
        ' Placeholder coordinates: Width is used as the column and Height as the row. Indexes 4 to
        ' 6 are the right-hand column of each page.
        Dim RepPOS(6) As Drawing.Size   '　該当文字列座標取得
        ' Record count per sheet, 1-based; only index 1 is filled because MeiboNum is set to 1
        ' below.
        Dim RowPage() As Integer
        Dim RepName As String

        Dim Wday1 As Date
        Dim Wday2 As Date

        Wday1 = CDate(Nothing)
        Wday2 = CDate(Nothing)

        ' Records per printed page, 30 in the left column and 30 in the right, so each page takes
        ' 30 sheet rows.
        pitch = 60

        On Error GoTo ErrorHandler

        'データの取得（２件目以降の署名者の全データ抽出）
        Format.TryParseDate(Trim(_i_day_0.Text), Wday1)
        Format.TryParseDate(Trim(_i_day_1.Text), Wday2)

        ' Joins each signature to the register on 個人番号, 名簿区分 and 執行日 to get 漢字氏名; signatures
        ' without a matching register row are dropped by the inner join.
        buf = "SELECT 署名簿情報.*, 選挙人台帳.漢字氏名"

        buf = buf & " FROM 署名簿情報 INNER JOIN 選挙人台帳"
        buf = buf & " ON 署名簿情報.個人番号 = 選挙人台帳.個人番号"
        buf = buf & " AND 署名簿情報.名簿区分 = 選挙人台帳.名簿区分"
        buf = buf & " AND 署名簿情報.執行日 = 選挙人台帳.執行日"
        buf = buf & " WHERE 署名簿情報.執行日 =" & GetSqlDayValue(p_sDayVal)
        buf = buf & " AND 署名簿情報.照合 = '0'"
        buf = buf & " AND 署名簿情報.照合 IS NOT NULL"
        ' Both ends of the range are inclusive, and the same option test is repeated in the book
        ' query below so the two stay consistent.
        If _opt_day_0.Checked = True Then
            buf = buf & " AND 署名簿情報.署名簿受付日 >= " & GetSqlDayValue(Wday1)
            buf = buf & " AND 署名簿情報.署名簿受付日 <= " & GetSqlDayValue(Wday2)
        ElseIf _opt_day_1.Checked = True Then
            buf = buf & " AND 署名簿情報.署名簿記入日 >= " & GetSqlDayValue(Wday1)
            buf = buf & " AND 署名簿情報.署名簿記入日 <= " & GetSqlDayValue(Wday2)
        End If

        ' The order by book, page and row fixes the print order; the paging below depends only on
        ' each record's position in this result.
        buf = buf & " ORDER BY 署名簿情報.照合, 署名簿情報.簿冊番号, 署名簿情報.頁番号, 署名簿情報.行番号;"

        rs1 = DB.GetDataTable(buf)

        ' With no rows the function stops before any template is touched and returns 0.
        If rs1.Rows.Count = 0 Then
            '対象となるデータが存在しません。
            Me.ShowInformationBox(Me, gMsgBox("", "A015", 0))

            GetPrintData2a = 0

            rs1.Dispose()

            Exit Function

        End If

        'レポート情報のロード
        RepName = My.Application.Info.DirectoryPath & "\RPT\Custom\" & rep_name & ".xls"

        ' A custom template takes precedence over the standard one; if neither exists the function
        ' exits without writing anything.
        If My.Computer.FileSystem.FileExists(RepName) = False Then
            'カスタムフォルダに存在しない場合は標準フォルダへ

            RepName = My.Application.Info.DirectoryPath & "\RPT\" & rep_name & ".xls"

            If My.Computer.FileSystem.FileExists(RepName) = False Then

                Call System.Windows.Forms.MessageBox.Show("印刷ﾃﾞｰﾀ用ファイルを取得できません。", "印刷", MessageBoxButtons.OK, MessageBoxIcon.Error)

                rs1.Dispose()
                xls.Dispose()
                Exit Function

            End If

        End If

        '作業用フォルダにレポート用ファイルをコピー
        XLSName = My.Application.Info.DirectoryPath & "\Work\" & rep_name & ".xls"
        ' A leftover work copy is removed first so the copy starts from a fresh template.
        If My.Computer.FileSystem.FileExists(XLSName) = True Then
            My.Computer.FileSystem.DeleteFile(XLSName)
        End If
        FileCopy(RepName, XLSName)

        ' Everything goes on one sheet, so the whole result count is the row total for sheet 1.
        MeiboNum = 1
        pagecnt = 0
        ReDim RowPage(MeiboNum)
        RowPage(MeiboNum) = rs1.Rows.Count

        With xls

            Call .OpenBook(XLSName, "")

            '置き換えるセル座標を取得
            RepPOS(0) = .GetVarNamePos("**簿冊", 0)
            RepPOS(1) = .GetVarNamePos("**署名番号", 0)
            RepPOS(2) = .GetVarNamePos("**署名者", 0)
            RepPOS(3) = .GetVarNamePos("**事由", 0)

            RepPOS(4) = .GetVarNamePos("**簿冊2", 0)
            RepPOS(5) = .GetVarNamePos("**署名番号2", 0)
            RepPOS(6) = .GetVarNamePos("**署名者2", 0)

            'シート増設
            If MeiboNum > 1 Then
                ' Skipped while MeiboNum is 1, so only the first sheet is ever written.
                For i = 2 To MeiboNum
                    Call .CopySheet(0, i - 1, "事由" & CStr(i))
                Next i
            End If

            'ページ変数の増設処理
            For i = 1 To MeiboNum
                .SheetNo = i - 1

                ' The template's own rows hold one full page of 60 records, so rows are added only
                ' above 60.
                If RowPage(i) > pitch Then

                    ' Rows are added for pages beyond the first, 30 per page after the first.
                    ' E.g. 130 records → (130-1)\60*60/2 = 60 rows, giving 90 rows for 3 pages.
                    pagecnt = CInt(((RowPage(i) - 1) \ pitch * pitch) / 2)
                    ' New rows go in below the first detail row, and each then takes that row's
                    ' format through RowCopy.
                    Call .RowInsert(RepPOS(1).Height + 2, pagecnt)
                    '行複写処理
                    For cnt = 1 To pagecnt
                        Call .RowCopy(RepPOS(1).Height + 1, RepPOS(1).Height + 1 + cnt)
                    Next cnt

                End If
            Next i

            'データ出力部分
            cnt = 0
            PageNum = 0
            Num = 1
            maxindex = 0
            MitoCnt = 0
            MaxNum = 0


            ' cnt is 0 here, so output goes to the first sheet, which is renamed 有効署名.
            .SheetNo = cnt
            .SheetName = "有効署名"

            For i = 0 To rs1.Rows.Count - 1

                '次のシート用の項目を取得する
                If maxindex = 0 Then
                    ' Runs only for the first record, while maxindex is 0, so this query is made
                    ' once. Unlike the main query it neither joins the register nor tests for
                    ' NULL; it requires only 照合 = '0'.
                    buf = "SELECT DISTINCT 簿冊番号"
                    buf = buf & " FROM 署名簿情報"
                    buf = buf & " WHERE 執行日 =" & GetSqlDayValue(p_sDayVal)
                    If _opt_day_0.Checked = True Then
                        buf = buf & " AND (署名簿受付日 >= " & GetSqlDayValue(Wday1)
                        buf = buf & " AND 署名簿受付日 <= " & GetSqlDayValue(Wday2) & ")"
                    ElseIf _opt_day_1.Checked = True Then
                        buf = buf & " AND (署名簿記入日 >= " & GetSqlDayValue(Wday1)
                        buf = buf & " AND 署名簿記入日 <= " & GetSqlDayValue(Wday2) & ")"
                    End If
                    buf = buf & " AND 照合 = '0';"

                    rs_MITO = DB.GetDataTable(buf)

                    '簿冊数取得
                    MitoCnt = rs_MITO.Rows.Count

                    '署名数取得
                    MaxNum = RowPage(cnt + 1)

                End If

                ' The same cell is written on every pass, labelling the sheet as the list of valid
                ' signatures.
                .Pos(RepPOS(3).Width, RepPOS(3).Height).Str = "有効"
                ' The signature number is the page and row, four digits each; 頁番号 12 and 行番号 3
                ' give "00120003", and a negative page from DispNumber leaves "0003".
                SIGDATA = IIf(Module1.DispNumber(rs1.Rows(i).Item("頁番号")) < 0, "", VB.Format(rs1.Rows(i).Item("頁番号"), "0000"))
                SIGDATA = SIGDATA & VB.Format(rs1.Rows(i).Item("行番号"), "0000")

                ' The position within a 60-record page picks the column: 0 to 29 go left, 30 to 59
                ' go right.
                If maxindex Mod pitch < pitch / 2 Then

                    ' The row offset is maxindex less 30 per finished page; maxindex 65 with
                    ' PageNum 1 lands 35 rows down, the sixth row of page two.
                    .Pos(RepPOS(0).Width, RepPOS(0).Height + maxindex - PageNum * (pitch / 2)).Str = DispString(rs1.Rows(i).Item("簿冊番号"), 1, 0)
                    .Pos(RepPOS(1).Width, RepPOS(0).Height + maxindex - PageNum * (pitch / 2)).Str = SIGDATA
                    .Pos(RepPOS(2).Width, RepPOS(0).Height + maxindex - PageNum * (pitch / 2)).Str = DispString(rs1.Rows(i).Item("漢字氏名"), 1, 0)

                    ' On the last record the book and signature totals go under the column that
                    ' holds it, and the other column's total cells get only the units.
                    If maxindex + 1 = RowPage(cnt + 1) Then
                        .Cell("**簿冊数").Str = CStr(MitoCnt) & "冊"
                        .Cell("**署名数").Str = CStr(MaxNum) & "名"

                        .Cell("**簿冊数2").Str = "冊"
                        .Cell("**署名数2").Str = "名"
                    End If

                Else

                    ' The right column uses the left column's row base, shifted up a further 30;
                    ' maxindex 95 on page two gives 95 - 30 - 30 = 35, level with record 65.
                    .Pos(RepPOS(4).Width, RepPOS(0).Height + (maxindex - PageNum * (pitch / 2) - (pitch / 2))).Str = DispString(rs1.Rows(i).Item("簿冊番号"), 1, 0)
                    .Pos(RepPOS(5).Width, RepPOS(0).Height + (maxindex - PageNum * (pitch / 2) - (pitch / 2))).Str = SIGDATA
                    .Pos(RepPOS(6).Width, RepPOS(0).Height + (maxindex - PageNum * (pitch / 2) - (pitch / 2))).Str = DispString(rs1.Rows(i).Item("漢字氏名"), 1, 0)

                    If maxindex + 1 = RowPage(cnt + 1) Then

                        .Cell("**簿冊数").Str = "冊"
                        .Cell("**署名数").Str = "名"

                        .Cell("**簿冊数2").Str = CStr(MitoCnt) & "冊"
                        .Cell("**署名数2").Str = CStr(MaxNum) & "名"

                    End If

                End If

                maxindex = maxindex + 1

                Num = Num + 1
                ' Num counts records on the current page in step with maxindex, so PageNum rises
                ' after every 60th record.
                If Num > pitch Then
                    PageNum = PageNum + 1
                    Num = 1
                End If

                '２頁目以降
                If maxindex + 1 > pitch Then
                    ' True when maxindex has just reached 60, 120 and so on, meaning the next
                    ' record opens a page. The break is set on that record's row, from the 簿冊
                    ' column to the 署名者2 column.
                    If (maxindex + 1) Mod pitch = 1 Then
                        .Pos(RepPOS(0).Width, RepPOS(0).Height + maxindex - PageNum * (pitch / 2), RepPOS(6).Width, RepPOS(0).Height + maxindex - PageNum * (pitch / 2)).Break = True
                    End If
                End If

            Next i

            ' The book is closed here, before the work copy is printed or offered for saving and
            ' then deleted.
            Call .CloseBook(True)

        End With

        rs1.Dispose()
        rs_MITO.Dispose()
        xls.Dispose()

        '印刷
        If SaveMode = True Then
            SaveDlg.Title = "ファイル出力先の選択"
            SaveDlg.Filter = "Excelファイル(*.xls)|*.xls|すべてのファイル(*.*)|*.*"
            SaveDlg.FilterIndex = 1
            SaveDlg.FileName = "有効署名一覧.xls"
            SaveDlg.ShowDialog()

        Else
            ' PrevMode is passed through to ExcelPrint unchanged.
            Call ExcelPrint(PrevMode)

        End If

        ' The work copy is deleted in both branches once output is done.
        My.Computer.FileSystem.DeleteFile(XLSName)

        On Error GoTo 0
        Exit Function

        'ｴﾗｰ処理
ErrorHandler:
        ' Disposes the creator and shows the error text; the function then returns its default
        ' value.
        On Error GoTo 0
        xls.Dispose()
        MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Description)

    End Function

    Private Function GetPrintData3(Optional ByRef PrevMode As Boolean = False) As Integer
        '   審査結果内訳表

        Dim cnt As Short
        Dim totalSCNT As Integer
        Dim validSCNT As Integer
        Dim MukouSum As Integer
        Dim Wday1 As Date
        Dim Wday2 As Date
        Dim RepName As String


        Wday1 = CDate(Nothing)
        Wday2 = CDate(Nothing)

        On Error GoTo ErrorHandler

        'データの取得（２件目以降の署名者の全データ抽出）
        Format.TryParseDate(Trim(_i_day_0.Text), Wday1)
        Format.TryParseDate(Trim(_i_day_1.Text), Wday2)

        '各種データの取得
        totalSCNT = LNG_CNT("", Wday1, Wday2)
        validSCNT = LNG_CNT("0", Wday1, Wday2)

        '無効票の件数取得
        For cnt = 0 To MukouData.GetUpperBound(0)
            ' The counts are stored back into MukouData, so the array must be filled before this
            ' function runs, and it keeps these counts afterwards.
            MukouData(cnt).署名数 = LNG_CNT(MukouData(cnt).照合ID, Wday1, Wday2)
        Next cnt

        ' Created only after the counts, which is why the error handler checks it for Nothing.
        Dim xls As New ExcelCreator.XlsCreator
        Dim RepPOS(1) As Drawing.Size   '　該当文字列座標取得

        'データ取得後の処理
        'レポート情報のロード
        RepName = My.Application.Info.DirectoryPath & "\RPT\Custom\" & rep_name & ".xls"

        If My.Computer.FileSystem.FileExists(RepName) = False Then
            'カスタムフォルダに存在しない場合は標準フォルダへ

            RepName = My.Application.Info.DirectoryPath & "\RPT\" & rep_name & ".xls"

            If My.Computer.FileSystem.FileExists(RepName) = False Then

                Call System.Windows.Forms.MessageBox.Show("印刷ﾃﾞｰﾀ用ファイルを取得できません。", "印刷", MessageBoxButtons.OK, MessageBoxIcon.Error)

                xls.Dispose()
                Exit Function

            End If

        End If

        '作業用フォルダにレポート用ファイルをコピー
        XLSName = My.Application.Info.DirectoryPath & "\Work\" & rep_name & ".xls"
        If My.Computer.FileSystem.FileExists(XLSName) = True Then
            My.Computer.FileSystem.DeleteFile(XLSName)
        End If
        ' From here on the template and work-file steps match the signature list above.
        FileCopy(RepName, XLSName)

        'データ出力部分
        With xls

            Call .OpenBook(XLSName, "")

            '総数出力
            .Cell("**署名総数").Str = VB.Format(totalSCNT, "#,##0")
            .Cell("**有効署名数").Str = VB.Format(validSCNT, "#,##0")

            For cnt = 0 To MukouData.GetUpperBound(0)
                ' Placeholders count from 1 while MukouData counts from 0, so entry 0 fills **事由1
                ' and **無効票1; the template needs one such pair for every entry.
                .Cell("**事由" & CStr(cnt + 1)).Str = MukouData(cnt).名称
                .Cell("**無効票" & CStr(cnt + 1)).Str = VB.Format(MukouData(cnt).署名数, "#,##0")
                .Cell("**事由" & CStr(cnt + 1)).RowHeight = 30
                MukouSum += MukouData(cnt).署名数
            Next cnt

            '無効票計のセル位置を取得
            RepPOS(0) = .GetVarNamePos("**無効票計", 0)
            ' The sum is written only when the template has a **無効票計 cell, seen as a Height other
            ' than -1.
            If RepPOS(0).Height <> -1 Then
                .Cell("**無効票計").Str = VB.Format(MukouSum, "#,##0")
            End If

            Call .CloseBook(True)

        End With

        xls.Dispose()

        '印刷
        If SaveMode = True Then
            SaveDlg.Title = "ファイル出力先の選択"
            SaveDlg.Filter = "Excelファイル(*.xls)|*.xls|すべてのファイル(*.*)|*.*"
            SaveDlg.FilterIndex = 1
            SaveDlg.FileName = "審査結果内訳表.xls"
            SaveDlg.ShowDialog()

        Else
            Call ExcelPrint(PrevMode)

        End If

        My.Computer.FileSystem.DeleteFile(XLSName)

        On Error GoTo 0
        Exit Function

        'ｴﾗｰ処理
ErrorHandler:
        On Error GoTo 0
        ' xls is still Nothing when the error came from the counting step.
        If xls IsNot Nothing Then xls.Dispose()
        MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Description)

    End Function

    Private Function GetPrintData4(Optional ByRef PrevMode As Boolean = False) As Integer
        '   簿冊別署名数調

        Dim i As Integer
        Dim mypitch As Integer
        Dim BUF As String
        Dim TotalSignNum As Integer = 0 '
        Dim Wday1 As Date
        Dim Wday2 As Date
        Dim _rs As DataTable = Nothing
        Dim BookNum As Integer
        Dim tsize As Integer
        Dim j As Integer
        Dim MATRIX(,) As Integer
        Dim SignNum As Integer
        Dim RepName As String

        Wday1 = CDate(Nothing)
        Wday2 = CDate(Nothing)
        ' Books per page; the row insertion and page breaks below are measured against this value.
        mypitch = 20

        On Error GoTo ErrorHandler

        'データの取得（２件目以降の署名者の全データ抽出）
        Format.TryParseDate(Trim(_i_day_0.Text), Wday1)
        Format.TryParseDate(Trim(_i_day_1.Text), Wday2)

        ' Counts non-null 個人番号 per book for every 照合 value; DISTINCT applies to the grouped result
        ' rows, not inside COUNT.
        BUF = "SELECT DISTINCT COUNT(個人番号) AS SCNT, 簿冊番号"
        BUF = BUF & " FROM 署名簿情報"
        BUF = BUF & " WHERE 執行日 =" & GetSqlDayValue(p_sDayVal)
        If _opt_day_0.Checked = True Then
            BUF = BUF & " AND (署名簿受付日 >= " & GetSqlDayValue(Wday1)
            BUF = BUF & " AND 署名簿受付日 <= " & GetSqlDayValue(Wday2) & ")"
        ElseIf _opt_day_1.Checked = True Then
            BUF = BUF & " AND (署名簿記入日 >= " & GetSqlDayValue(Wday1)
            BUF = BUF & " AND 署名簿記入日 <= " & GetSqlDayValue(Wday2) & ")"
        End If
        BUF = BUF & " GROUP BY 簿冊番号"
        BUF = BUF & " ORDER BY 簿冊番号;"

        _rs = DB.GetDataTable(BUF)

        If _rs.Rows.Count = 0 Then
            '対象となるデータが存在しません。
            Me.ShowInformationBox(Me, gMsgBox("", "A015", 0))

            GetPrintData4 = 0

            _rs.Dispose()

            Exit Function

        End If

        BookNum = _rs.Rows.Count

        ' One row per book: column 0 is the book number, 1 all signatures, 2 those with 照合 '0',
        ' which starts at 0 until the second query fills it.
        ReDim MATRIX(_rs.Rows.Count - 1, 2)

        For i = 0 To _rs.Rows.Count - 1
            MATRIX(i, 0) = Module1.DispNumber(_rs.Rows(i).Item("簿冊番号"))
            MATRIX(i, 1) = Module1.DispNumber(_rs.Rows(i).Item("SCNT"))
            MATRIX(i, 2) = 0
            ' TotalSignNum is the grand total of all signatures across the books.
            TotalSignNum = TotalSignNum + Module1.DispNumber(_rs.Rows(i).Item("SCNT"))

        Next i

        ' The same grouping with 照合 = '0' added gives the valid count per book.
        BUF = "SELECT DISTINCT COUNT(個人番号) AS SCNT, 簿冊番号"
        BUF = BUF & " FROM 署名簿情報"
        BUF = BUF & " WHERE 執行日 =" & GetSqlDayValue(p_sDayVal)
        If _opt_day_0.Checked = True Then
            BUF = BUF & " AND (署名簿受付日 >= " & GetSqlDayValue(Wday1)
            BUF = BUF & " AND 署名簿受付日 <= " & GetSqlDayValue(Wday2) & ")"
        ElseIf _opt_day_1.Checked = True Then
            BUF = BUF & " AND (署名簿記入日 >= " & GetSqlDayValue(Wday1)
            BUF = BUF & " AND 署名簿記入日 <= " & GetSqlDayValue(Wday2) & ")"
        End If
        BUF = BUF & " AND 照合 ='0'"
        BUF = BUF & " GROUP BY 簿冊番号"
        BUF = BUF & " ORDER BY 簿冊番号;"

        _rs = DB.GetDataTable(BUF)

        If _rs.Rows.Count > 0 Then
            ' Books are matched by number, so a book missing from the second result keeps 0 valid;
            ' SignNum adds only the matched counts.
            For i = 0 To (MATRIX.GetUpperBound(0))
                For j = 0 To _rs.Rows.Count - 1
                    If (MATRIX(i, 0) = Module1.DispNumber(_rs.Rows(j).Item("簿冊番号"))) Then
                        MATRIX(i, 2) = Module1.DispNumber(_rs.Rows(j).Item("SCNT"))
                        SignNum = SignNum + Module1.DispNumber(_rs.Rows(j).Item("SCNT"))
                    End If
                Next j
            Next i
        End If


        _rs.Dispose()

        Dim xls As New ExcelCreator.XlsCreator
        Dim mypos(3) As Drawing.Size

        'データ取得後の処理
        'レポート情報のロード

        RepName = My.Application.Info.DirectoryPath & "\RPT\Custom\" & rep_name & ".xls"

        If My.Computer.FileSystem.FileExists(RepName) = False Then
            'カスタムフォルダに存在しない場合は標準フォルダへ

            RepName = My.Application.Info.DirectoryPath & "\RPT\" & rep_name & ".xls"

            If My.Computer.FileSystem.FileExists(RepName) = False Then

                Call System.Windows.Forms.MessageBox.Show("印刷ﾃﾞｰﾀ用ファイルを取得できません。", "印刷", MessageBoxButtons.OK, MessageBoxIcon.Error)

                xls.Dispose()
                Exit Function

            End If

        End If

        '作業用フォルダにレポート用ファイルをコピー
        XLSName = My.Application.Info.DirectoryPath & "\Work\" & rep_name & ".xls"
        If My.Computer.FileSystem.FileExists(XLSName) = True Then
            My.Computer.FileSystem.DeleteFile(XLSName)
        End If
        FileCopy(RepName, XLSName)

        'データ出力部分
        With xls
            Call .OpenBook(XLSName, "")

            '置き換えるセル座標を取得
            mypos(0) = .GetVarNamePos("**簿冊", 0)
            mypos(1) = .GetVarNamePos("**有効数", 0)
            mypos(2) = .GetVarNamePos("**無効数", 0)
            mypos(3) = .GetVarNamePos("**署名数", 0)

            'ページ変数の増設処理
            If BookNum > mypitch Then
                ' For 27 books, 7 rows are added, each copied from the first detail row.
                Call .RowInsert(mypos(1).Height + 2, BookNum - mypitch)
                '行複写処理
                For tsize = 1 To BookNum - mypitch
                    Call .RowCopy(mypos(1).Height + 1, mypos(1).Height + 1 + tsize)
                Next tsize

            End If

            '１ページに２０人分を出力
            For tsize = 0 To BookNum - 1
                ' Book k goes k rows below the first detail row; the invalid column is total less
                ' valid, so 50 and 42 print 8.
                .Pos(mypos(0).Width, mypos(0).Height + tsize).Str = CStr(MATRIX(tsize, 0))
                .Pos(mypos(1).Width, mypos(0).Height + tsize).Str = CStr(MATRIX(tsize, 2))
                .Pos(mypos(2).Width, mypos(0).Height + tsize).Str = CStr(MATRIX(tsize, 1) - MATRIX(tsize, 2))
                .Pos(mypos(3).Width, mypos(0).Height + tsize).Str = CStr(MATRIX(tsize, 1))

                If tsize + 1 > 20 Then
                    ' True for the 21st, 41st and later books, so each such row starts a new page
                    ' of 20 books.
                    If (tsize + 1) Mod mypitch = 1 Then
                        .Pos(mypos(0).Width, mypos(0).Height + tsize, mypos(3).Width, mypos(0).Height + tsize).Break = True
                    End If
                End If
            Next tsize

            ' Grand totals: valid is SignNum and invalid is its difference from TotalSignNum,
            ' mirroring the per-book columns.
            .Cell("**有効計").Str = CStr(SignNum)
            .Cell("**無効計").Str = CStr(TotalSignNum - SignNum)
            .Cell("**署名計").Str = CStr(TotalSignNum)

            Call .CloseBook(True)

        End With

        xls.Dispose()

        '印刷
        If SaveMode = True Then
            SaveDlg.Title = "ファイル出力先の選択"
            SaveDlg.Filter = "Excelファイル(*.xls)|*.xls|すべてのファイル(*.*)|*.*"
            SaveDlg.FilterIndex = 1
            SaveDlg.FileName = "簿冊別署名数内訳.xls"
            SaveDlg.ShowDialog()

        Else
            Call ExcelPrint(PrevMode)

        End If

        ' The work copy is removed after printing or after the save dialog closes.
        My.Computer.FileSystem.DeleteFile(XLSName)

        On Error GoTo 0
        Exit Function

        'ｴﾗｰ処理
ErrorHandler:
        On Error GoTo 0
        ' xls is still Nothing if the error came from either query, before it was created.
        If xls IsNot Nothing Then xls.Dispose()
        MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Description)

    End Function

End Class
