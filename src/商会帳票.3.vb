' Builds a per-reason list of signature records from the database and writes it into a copy of an
' Excel template through ExcelCreator, with one worksheet for each distinct 照合 value.
' GetPrintData2 first queries the joined 署名簿情報 and 選挙人台帳 rows and counts the records of each 照合
' group into TmpPageNo. It then clones the template sheet once per group and inserts detail rows,
' and only after that fills the cells. Each printed page holds 60 records, set out as a left and a
' right column of 30 rows, and a page break is forced after every 60 records. The finished work
' copy goes to a save dialog or to ExcelPrint and is then deleted.
#Region "Imports statements"

Imports System.Data.OleDb
Imports ExcelCreator
#End Region

Partial Public Class 商会帳票 : Inherits 帳票_Basis


#Region "印刷情報取得"
    ''' <summary>
    ''' 印刷情報取得
    ''' </summary>
    Private Function GetPrintData2(Optional ByRef PrevMode As Boolean = False) As Integer

        Dim MstTable As New DataTable
        Dim MstData As New DataTable
        Dim SQL As String
        Dim s_DayFrom As Date
        Dim s_DayTo As Date

        Dim MstString As String

        Dim XlsBook As New XlsCreator()
        ' Seven template positions are looked up by variable name below. Width is used as the
        ' column and Height as the row for every cell write.
        Dim r() As Size

        Dim i As Integer
        Dim j As Integer

        s_DayFrom = Nothing
        s_DayTo = Nothing

        ReDim r(6)


        Dim ItemCount As Integer
        Dim OldItemCount As Integer
        ' Indexed from 1 by sheet, so TmpPageNo(n) is the record count of the n-th 照合 group and
        ' element 0 is never filled.
        Dim TmpPageNo() As Integer

        Dim i_index As Integer
        Dim i_Page As Integer
        Dim LineCount As Short

        Dim TotalCount As Integer
        Dim TotalCountO As Integer


        Dim RepPath As String
        Dim pagestep As Integer = 60 '2ページ目以降の行数  
        ' Any runtime error from here on jumps to DbError, which disposes the workbook object and
        ' shows the error text.
        On Error GoTo DbError

        '日付取得
        AppGlobal.Format.TryParseDate(Trim(_i_day_0.Text), s_DayFrom)
        ' The parse results are ignored. If a date box does not parse, its variable keeps the
        ' default Date value set above, and that value goes into the range filter.
        AppGlobal.Format.TryParseDate(Trim(_i_day_1.Text), s_DayTo)

        'データ取得
        SQL = "SELECT 署名簿情報.*, 選挙人台帳.漢字氏名"
        SQL = SQL & " FROM 署名簿情報 INNER JOIN 選挙人台帳"
        SQL = SQL & " ON 署名簿情報.個人番号 = 選挙人台帳.個人番号"
        SQL = SQL & " AND 署名簿情報.名簿区分 = 選挙人台帳.名簿区分"
        SQL = SQL & " AND 署名簿情報.執行日 = 選挙人台帳.執行日"
        SQL = SQL & " WHERE 署名簿情報.執行日 =" & GetSqlDayValue(p_sDayVal)
        ' Only rows that carry a non-empty, non-zero 照合 value are listed.
        SQL = SQL & " AND 署名簿情報.照合 <> '0' AND 署名簿情報.照合 IS NOT NULL"
        ' Option 0 filters on 署名簿受付日 and option 1 on 署名簿記入日, both inclusive at each end. If
        ' neither option is checked, no date filter is applied.
        If _opt_day_0.Checked = True Then
            SQL = SQL & " AND (署名簿情報.署名簿受付日 >= " & GetSqlDayValue(s_DayFrom) & ""
            SQL = SQL & " AND 署名簿情報.署名簿受付日 <= " & GetSqlDayValue(s_DayTo) & ")"
        ElseIf _opt_day_1.Checked = True Then
            SQL = SQL & " AND (署名簿情報.署名簿記入日 >= " & GetSqlDayValue(s_DayFrom) & ""
            SQL = SQL & " AND 署名簿情報.署名簿記入日 <= " & GetSqlDayValue(s_DayTo) & ")"
        End If
        ' Each checkbox k that is visible but unchecked excludes the 照合 value MukouData(k).照合ID,
        ' with single quotes doubled for the SQL literal. Hidden checkboxes never exclude
        ' anything.
        If _chkTaisho_0.Visible = True And _chkTaisho_0.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(0).照合ID, "'", "''") & "'"
        If _chkTaisho_1.Visible = True And _chkTaisho_1.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(1).照合ID, "'", "''") & "'"
        If _chkTaisho_2.Visible = True And _chkTaisho_2.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(2).照合ID, "'", "''") & "'"
        If _chkTaisho_3.Visible = True And _chkTaisho_3.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(3).照合ID, "'", "''") & "'"
        If _chkTaisho_4.Visible = True And _chkTaisho_4.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(4).照合ID, "'", "''") & "'"
        If _chkTaisho_5.Visible = True And _chkTaisho_5.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(5).照合ID, "'", "''") & "'"
        If _chkTaisho_6.Visible = True And _chkTaisho_6.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(6).照合ID, "'", "''") & "'"
        If _chkTaisho_7.Visible = True And _chkTaisho_7.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(7).照合ID, "'", "''") & "'"
        If _chkTaisho_8.Visible = True And _chkTaisho_8.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(8).照合ID, "'", "''") & "'"
        If _chkTaisho_9.Visible = True And _chkTaisho_9.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(9).照合ID, "'", "''") & "'"
        If _chkTaisho_10.Visible = True And _chkTaisho_10.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(10).照合ID, "'", "''") & "'"
        If _chkTaisho_11.Visible = True And _chkTaisho_11.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(11).照合ID, "'", "''") & "'"
        If _chkTaisho_12.Visible = True And _chkTaisho_12.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(12).照合ID, "'", "''") & "'"
        If _chkTaisho_13.Visible = True And _chkTaisho_13.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(13).照合ID, "'", "''") & "'"
        If _chkTaisho_14.Visible = True And _chkTaisho_14.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(14).照合ID, "'", "''") & "'"
        If _chkTaisho_15.Visible = True And _chkTaisho_15.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(15).照合ID, "'", "''") & "'"
        If _chkTaisho_16.Visible = True And _chkTaisho_16.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(16).照合ID, "'", "''") & "'"
        If _chkTaisho_17.Visible = True And _chkTaisho_17.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(17).照合ID, "'", "''") & "'"
        If _chkTaisho_18.Visible = True And _chkTaisho_18.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(18).照合ID, "'", "''") & "'"
        If _chkTaisho_19.Visible = True And _chkTaisho_19.CheckState = CheckState.Unchecked Then SQL = SQL & " AND 署名簿情報.照合 <> '" & Replace(MukouData(19).照合ID, "'", "''") & "'"
        ' The grouping loops below rely on this ordering. They detect a new sheet only by
        ' comparing each row's 照合 with the row before it, so all rows of one 照合 must be adjacent.
        SQL = SQL & " ORDER BY 署名簿情報.照合, 署名簿情報.簿冊番号, 署名簿情報.頁番号, 署名簿情報.行番号;"

        MstTable = AppGlobal.DB.GetDataTable(SQL)

        'レコードが取得できない場合
        If MstTable.Rows.Count = 0 Then
            ' With no matching rows, the user is told and the function returns 0 before any file
            ' is touched.
            ShowInformationBox(Me, gMsgBox("", "A015", 0))
            GetPrintData2 = 0
            MstTable.Dispose()
            Exit Function
        End If

        'EXCELﾃﾝﾌﾟﾚｰﾄ存在チェック  
        RepPath = My.Application.Info.DirectoryPath & "\RPT\Custom\" & rep_name & ".xls"

        ' A template under RPT\Custom takes precedence over the standard one under RPT.
        If Not My.Computer.FileSystem.FileExists(RepPath) Then
            RepPath = My.Application.Info.DirectoryPath & "\RPT\" & rep_name & ".xls"
            If Not My.Computer.FileSystem.FileExists(RepPath) Then
                MessageBox.Show("印刷ﾃﾞｰﾀ用ファイルを取得できません。", "印刷", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MstTable.Dispose()
                XlsBook.Dispose()
                Exit Function
            End If
        End If

        '作業用EXCELファイルオープン
        XLSName = My.Application.Info.DirectoryPath & "\Work\" & rep_name & ".xls"

        ' Any work file left from an earlier run is deleted first, so that FileCopy starts from a
        ' fresh copy of the template.
        If My.Computer.FileSystem.FileExists(XLSName) Then
            My.Computer.FileSystem.DeleteFile(XLSName)
        End If

        FileCopy(RepPath, XLSName)

        'シート数算出
        ItemCount = 1
        OldItemCount = 0
        ' For example, rows with 照合 values A, A, B end with ItemCount = 2, TmpPageNo(1) = 2 and
        ' TmpPageNo(2) = 1.
        ReDim TmpPageNo(ItemCount)
        For i = 0 To MstTable.Rows.Count - 1
            If i > 0 Then
                If MstTable.Rows(i).Item("照合") <> MstTable.Rows(i - 1).Item("照合") Then
                    OldItemCount = 0
                    ItemCount = ItemCount + 1
                    ReDim Preserve TmpPageNo(ItemCount)
                End If
            End If
            OldItemCount = OldItemCount + 1
            TmpPageNo(ItemCount) = OldItemCount
        Next i

        'EXCELでの設定取得
        With XlsBook

            .OpenBook(XLSName, "")

            ' These positions are read from the first sheet before any rows are inserted, so every
            ' row offset below is measured from the unshifted template layout.
            r(0) = .GetVarNamePos("**簿冊", 0)
            r(1) = .GetVarNamePos("**署名番号", 0)
            r(2) = .GetVarNamePos("**署名者", 0)
            r(3) = .GetVarNamePos("**事由", 0)
            r(4) = .GetVarNamePos("**簿冊2", 0)
            r(5) = .GetVarNamePos("**署名番号2", 0)
            r(6) = .GetVarNamePos("**署名者2", 0)

            ' Each extra sheet is copied from sheet 0 before any detail rows are inserted. Every
            ' copy therefore starts from the bare template and is then extended by its own group's
            ' count.
            If ItemCount > 1 Then
                For i = 2 To ItemCount
                    .CopySheet(0, i - 1, "事由" & i)
                Next i
            End If

            'EXCELの各シートに明細行挿入
            For i_index = 1 To ItemCount
                .SheetNo = i_index - 1
                ' A group of 60 records or fewer fits on the template's single page and needs no
                ' extra rows.
                If TmpPageNo(i_index) > pagestep Then
                    ' A sheet holds 60 records per printed page in two 30-row halves, so 30 rows
                    ' are added for every page after the first. For 130 records, (130 - 1) \ 60 = 2,
                    ' and 2 * 60 / 2 = 60 rows. The product is always a multiple of 60, so the
                    ' division by 2 is exact.
                    OldItemCount = ((((TmpPageNo(i_index) - 1) \ pagestep) * pagestep) / 2)
                    ' The new rows go directly below template row r(1).Height + 1. The loop copies
                    ' that row into each of them so they match the detail line.
                    .RowInsert(r(1).Height + 2, OldItemCount)
                    For i = 1 To OldItemCount
                        .RowCopy(r(1).Height + 1, r(1).Height + 1 + i)
                    Next
                End If
            Next i_index

            'EXCELの各ページにセル設定
            i_Page = 0  'ｓｈｅｅｔ'
            ' j counts the completed 60-record pages in the current group, LineCount is the
            ' position 1 to 60 within the current page, and OldItemCount is now reused as the
            ' zero-based record index within the group.
            j = 0
            LineCount = 1
            OldItemCount = 0
            TotalCount = 0
            TotalCountO = 0
            .SheetNo = i_Page

            'シート名に略称名設定
            For i_Nums As Short = 0 To MukouData.GetUpperBound(0)
                ' The sheet is renamed to the 略称 of the MukouData entry whose 照合ID matches the
                ' first row's 照合. If no entry matches, the template name is kept.
                If MukouData(i_Nums).照合ID = DispNumber(MstTable.Rows(0).Item("照合")) Then
                    .SheetName = MukouData(i_Nums).略称
                End If
            Next

            For i = 0 To MstTable.Rows.Count - 1

                '照合がかわったら改シート
                If i > 0 Then
                    If MstTable.Rows(i).Item("照合") <> MstTable.Rows(i - 1).Item("照合") Then
                        j = 0
                        LineCount = 1
                        OldItemCount = 0
                        TotalCount = 0
                        TotalCountO = 0
                        i_Page = i_Page + 1
                        .SheetNo = i_Page

                        'シート名に略称名設定
                        For i_Nums As Short = 0 To MukouData.GetUpperBound(0)
                            If MukouData(i_Nums).照合ID = DispNumber(MstTable.Rows(i).Item("照合")) Then
                                .SheetName = MukouData(i_Nums).略称
                            End If
                        Next
                    End If
                End If

                ' The totals are fetched only once per group, on its first record.
                If OldItemCount = 0 Then

                    'レコード数とその総数
                    SQL = "SELECT DISTINCT 簿冊番号"
                    SQL = SQL & " FROM 署名簿情報"
                    SQL = SQL & " WHERE 執行日 =" & GetSqlDayValue(p_sDayVal)
                    If _opt_day_0.Checked = True Then
                        SQL = SQL & " AND (署名簿受付日 >= " & GetSqlDayValue(s_DayFrom) & ""
                        SQL = SQL & " AND 署名簿受付日 <= " & GetSqlDayValue(s_DayTo) & ")"
                    ElseIf _opt_day_1.Checked = True Then
                        SQL = SQL & " AND (署名簿記入日 >= " & GetSqlDayValue(s_DayFrom) & ""
                        SQL = SQL & " AND 署名簿記入日 <= " & GetSqlDayValue(s_DayTo) & ")"
                    End If
                    ' This counts the distinct 簿冊番号 under the same 執行日 and date filter for this
                    ' 照合. It reads 署名簿情報 alone, without the join used for the listing.
                    SQL = SQL & " AND 照合 = '" & Replace(MstTable.Rows(i).Item("照合").ToString(), "'", "''") & "';"

                    MstData = AppGlobal.DB.GetDataTable(SQL)

                    TotalCount = MstData.Rows.Count
                    ' The signature total is the group's record count, taken from TmpPageNo at
                    ' sheet index plus 1.
                    TotalCountO = TmpPageNo(i_Page + 1)

                End If

                '事由
                If OldItemCount = 0 Then
                    For i_Nums As Short = 0 To MukouData.GetUpperBound(0)
                        ' Here the match is made on DispString of 照合, while the sheet name above
                        ' matches on DispNumber. The reason text is the GetNumStrCir prefix
                        ' followed by the MukouData 名称.
                        If MukouData(i_Nums).照合ID = DispString(MstTable.Rows(i).Item("照合"), 1, 0) Then
                            .Pos(r(3).Width, r(3).Height).Str = GetNumStrCir(DispNumber(MstTable.Rows(i).Item("照合"))) & MukouData(i_Nums).名称
                        End If
                    Next
                End If

                'ページ番号０埋めフォーマット
                MstString = IIf(DispNumber(MstTable.Rows(i).Item("頁番号")) < 0, "", Strings.Format(MstTable.Rows(i).Item("頁番号"), "0000"))
                MstString = MstString & Strings.Format(MstTable.Rows(i).Item("行番号"), "0000")

                ''セル設定（前半）
                If OldItemCount Mod pagestep < pagestep / 2 Then

                    .Pos(r(0).Width, r(0).Height + (OldItemCount - (j * (pagestep / 2)))).Str = DispString(MstTable.Rows(i).Item("簿冊番号"), 1, 0)
                    .Pos(r(1).Width, r(0).Height + (OldItemCount - (j * (pagestep / 2)))).Str = MstString
                    .Pos(r(2).Width, r(0).Height + (OldItemCount - (j * (pagestep / 2)))).Str = DispString(MstTable.Rows(i).Item("漢字氏名"), 1, 0)

                    ' On the group's last record, the totals go into whichever half that record
                    ' landed in. The other half's total cells get only the unit text.
                    If OldItemCount + 1 = TmpPageNo(i_Page + 1) Then
                        .Cell("**簿冊数").Str = TotalCount & "冊"
                        .Cell("**署名数").Str = TotalCountO & "名"
                        .Cell("**簿冊数2").Str = "冊"
                        .Cell("**署名数2").Str = "名"
                    End If
                Else
                    .Pos(r(4).Width, r(0).Height + ((OldItemCount - (j * (pagestep / 2))) - pagestep / 2)).Str = DispString(MstTable.Rows(i).Item("簿冊番号"), 1, 0)
                    .Pos(r(5).Width, r(0).Height + ((OldItemCount - (j * (pagestep / 2))) - pagestep / 2)).Str = MstString
                    .Pos(r(6).Width, r(0).Height + ((OldItemCount - (j * (pagestep / 2))) - pagestep / 2)).Str = DispString(MstTable.Rows(i).Item("漢字氏名"), 1, 0)

                    If OldItemCount + 1 = TmpPageNo(i_Page + 1) Then
                        .Cell("**簿冊数").Str = "冊"
                        .Cell("**署名数").Str = "名"
                        .Cell("**簿冊数2").Str = TotalCount & "冊"
                        .Cell("**署名数2").Str = TotalCountO & "名"
                    End If

                End If

                OldItemCount = OldItemCount + 1
                LineCount = LineCount + 1

                ' After the 60th record of a page, j advances and the row offset moves down one
                ' 30-row block.
                If LineCount > pagestep Then
                    j = j + 1
                    LineCount = 1
                End If

                ''後半が改頁にかかっていたらもう改頁設定
                If OldItemCount + 1 > pagestep AndAlso (OldItemCount + 1) Mod pagestep = 1 Then

                    .Pos(r(0).Width, r(0).Height + (OldItemCount - (j * (pagestep / 2))) _
                            , r(6).Width, r(0).Height + (OldItemCount - (j * (pagestep / 2)))).Break = True
                End If
            Next i

            ' Closing with True saves the filled work copy, which the print or save step below
            ' then uses.
            .CloseBook(True)

        End With

        MstTable.Dispose()
        MstData.Dispose()

        'Excel出力
        XlsBook.Dispose()

        ' In save mode only the save dialog is shown here, and its result is not read in this
        ' method. Otherwise the work file is sent to ExcelPrint, with PrevMode passed through.
        If SaveMode Then
            SaveDlg.Title = "ファイル出力先の選択"
            SaveDlg.Filter = "Excelファイル(*.xls)|*.xls|すべてのファイル(*.*)|*.*"
            SaveDlg.FilterIndex = 1
            SaveDlg.FileName = "無効一覧(事由別).xls"
            SaveDlg.ShowDialog()
        Else
            ExcelPrint(PrevMode)
        End If

        'テンポラリーエクセルファイル削除
        My.Computer.FileSystem.DeleteFile(XLSName)

        ' This is reached only after the work file has been deleted. It clears the error handler
        ' before the normal exit.
        On Error GoTo 0
        Exit Function

' On an error the handler reports and exits without going through the save or print step.
DbError:
        On Error GoTo 0
        XlsBook.Dispose()
        MsgBox(Err.Description, MsgBoxStyle.Critical, My.Application.Info.Description)

    End Function
#End Region

End Class
