' Builds two Excel list reports from election-ledger data for the election day in p_sDayVal, and
' prints, previews or saves them through Excel. GetPrintData5 expands each ledger row's memo into
' one line per entry. GetPrintData6 lists signature records with 照合 '0' whose person has a
' qualifying movement reason dated before the election day. Both copy a template workbook to the
' Work folder as XLSName and fill it through XlsCreator at cells found by named markers. They then
' either open SaveDlg, whose FileOk handler copies XLSName out, or call ExcelPrint, and delete
' XLSName afterwards; ExcelPrint releases its interop objects through MRComObject.
Option Strict Off
Option Explicit On

Imports ExcelCreator
Imports VB = Microsoft.VisualBasic

Partial Public Class 商会帳票
	Inherits 帳票_Basis

    '== 20090202 無効票関連の機能拡張
    Function GetPrintData5(Optional ByRef PrevMode As Boolean = False) As Integer
        ' Returns the number of ledger rows read, not the number of report lines, or 0 after a
        ' message when no ledger row for the day carries a memo; rows arrive ordered by 個人番号, so
        ' repeats of one person sit together and only the first is expanded.
        Dim SAISHIN As String
        Dim i, j, k, jCnt As Integer
        ' iCnt is the number of line rows the template already holds; more lines need inserted
        ' rows, and page breaks fall every 20 lines.
        Dim iCnt As Integer = 20
        Dim JSU_CNT As Integer
        ' m_Mukou collects one entry per report line and grows with ReDim Preserve as lines are
        ' added.
        Dim m_Mukou(0) As 無効票署名簿情報
        Dim Posval(4) As System.Drawing.Size
        Dim memo() As String
        Dim memoit() As String
        Dim wWork As String
        Dim wSaveFilePath As String
        Dim RS As DataTable
        Dim XlsCreator1 As New ExcelCreator.XlsCreator

        MySql = "SELECT 個人番号, 簿冊番号, 頁番号, 行番号, 漢字氏名, メモ"
        MySql = MySql & " FROM 選挙人台帳"
        MySql = MySql & " WHERE 選挙人台帳.執行日=" & GetSqlDayValue(p_sDayVal) & ""
        MySql = MySql & " AND メモ IS NOT NULL"
        MySql = MySql & " ORDER BY 個人番号;"
        RS = AppGlobal.DB.GetDataTable(MySql)

        If RS.Rows.Count() < 1 Then
            ShowInformationBox(Me, gMsgBox("", "A015", 0))
            GetPrintData5 = 0
            RS.Dispose()
            Exit Function
        End If

        j = 0
        ' Resets m_Mukou to one empty slot; j is the index of the next line to fill, so after the
        ' loop it equals the line count.
        ReDim m_Mukou(j)

        wWork = ""
        For i = 0 To RS.Rows.Count() - 1
            SAISHIN = DispString(RS.Rows(i).Item("個人番号"))
            If SAISHIN <> wWork Then
                wWork = SAISHIN
                ReDim Preserve m_Mukou(j)
                m_Mukou(j).個人番号 = SAISHIN
                m_Mukou(j).名簿簿冊 = DispNumber(RS.Rows(i).Item("簿冊番号"))
                m_Mukou(j).名簿頁 = DispNumber(RS.Rows(i).Item("頁番号"))
                m_Mukou(j).名簿行 = DispNumber(RS.Rows(i).Item("行番号"))
                m_Mukou(j).氏名漢字 = DispString(RS.Rows(i).Item("漢字氏名"))

                ' The memo holds entries separated by '↓', each a comma list; for example
                ' "3,15,X↓4,2,Y" yields two lines, the first with 簿冊番号 3, 行番号 15 and 照合状態 X.
                memo = Split(DispString(RS.Rows(i).Item("メモ")), "↓")
                memoit = Split(memo(0), ",")
                ' An entry with fewer than three fields still produces a line, but only its ledger
                ' columns are filled.
                If memoit.GetUpperBound(0) > 1 Then
                    m_Mukou(j).簿冊番号 = CInt(memoit(0))
                    m_Mukou(j).行番号 = CInt(memoit(1))
                    m_Mukou(j).照合状態 = memoit(2)
                End If
                j = j + 1

                ' Entries after the first repeat the person's ledger columns and name on lines of
                ' their own.
                If memo.GetUpperBound(0) > 0 Then
                    For k = 1 To memo.GetUpperBound(0)
                        ReDim Preserve m_Mukou(j)
                        m_Mukou(j).個人番号 = SAISHIN
                        m_Mukou(j).名簿簿冊 = DispNumber(RS.Rows(i).Item("簿冊番号"))
                        m_Mukou(j).名簿頁 = DispNumber(RS.Rows(i).Item("頁番号"))
                        m_Mukou(j).名簿行 = DispNumber(RS.Rows(i).Item("行番号"))
                        m_Mukou(j).氏名漢字 = DispString(RS.Rows(i).Item("漢字氏名"))
                        memoit = Split(memo(k), ",")
                        If memoit.GetUpperBound(0) > 1 Then
                            m_Mukou(j).簿冊番号 = CInt(memoit(0))
                            m_Mukou(j).行番号 = CInt(memoit(1))
                            m_Mukou(j).照合状態 = memoit(2)
                        End If
                        j = j + 1
                    Next k
                End If
            End If
        Next
        ' The result is set here, so the early exit below for a missing template still returns
        ' this row count.
        GetPrintData5 = RS.Rows.Count()
        jCnt = j

        ' A template under RPT\Custom takes precedence over the one in RPT; if neither exists the
        ' user is told and nothing is written.
        wSaveFilePath = My.Application.Info.DirectoryPath & "\RPT\Custom\" & rep_name & ".xls"
        If My.Computer.FileSystem.FileExists(wSaveFilePath) = False Then
            wSaveFilePath = My.Application.Info.DirectoryPath & "\RPT\" & rep_name & ".xls"
            If My.Computer.FileSystem.FileExists(wSaveFilePath) = False Then
                MessageBox.Show("印刷ﾃﾞｰﾀ用ファイルを取得できません。", "印刷", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                RS.Dispose()
                XlsCreator1.Dispose()
                Exit Function
            End If
        End If

        ' Any earlier work copy is removed so the template is copied fresh; XLSName is the shared
        ' path that ExcelPrint and SaveDlg_FileOk read.
        XLSName = My.Application.Info.DirectoryPath & "\Work\" & rep_name & ".xls"
        If My.Computer.FileSystem.FileExists(XLSName) = True Then
            My.Computer.FileSystem.DeleteFile(XLSName)
        End If
        FileCopy(wSaveFilePath, XLSName)

        With XlsCreator1
            .OpenBook(XLSName, "")
            ' GetVarNamePos gives each marker's cell with Width as column and Height as row; every
            ' line is written in its marker's column, at the 個人番号 marker's row plus the line
            ' offset.
            Posval(0) = .GetVarNamePos("**個人番号", 0)
            Posval(1) = .GetVarNamePos("**簿冊", 0)
            Posval(2) = .GetVarNamePos("**行", 0)
            Posval(3) = .GetVarNamePos("**氏名", 0)
            Posval(4) = .GetVarNamePos("**コメント", 0)

            ' Example: with 25 lines, 5 rows are inserted below the template row and the template
            ' row is copied into each, so the extra lines keep its layout.
            If jCnt > iCnt Then
                .RowInsert(Posval(1).Height + 2, jCnt - iCnt)
                For k = 1 To jCnt - iCnt
                    .RowCopy(Posval(1).Height + 1, Posval(1).Height + 1 + k)
                Next
            End If
            JSU_CNT = 0
            For j = 0 To m_Mukou.GetUpperBound(0)
                ' Integer fields are converted to text when assigned to Str under Option Strict
                ' Off.
                .Pos(Posval(0).Width, Posval(0).Height + JSU_CNT).Str = m_Mukou(j).個人番号
                .Pos(Posval(1).Width, Posval(0).Height + JSU_CNT).Str = m_Mukou(j).簿冊番号
                .Pos(Posval(2).Width, Posval(0).Height + JSU_CNT).Str = m_Mukou(j).行番号
                .Pos(Posval(3).Width, Posval(0).Height + JSU_CNT).Str = m_Mukou(j).氏名漢字
                .Pos(Posval(4).Width, Posval(0).Height + JSU_CNT).Str = m_Mukou(j).照合状態

                ' Break is set on a line's range when JSU_CNT is 20, 40, 60 and so on: for 20, 21
                ' > 20 holds and 21 Mod 20 is 1, so a new page starts at the 21st line; the first
                ' page gets none.
                If JSU_CNT + 1 > 20 Then
                    If ((JSU_CNT + 1) Mod iCnt) = 1 Then
                        .Pos(Posval(0).Width, Posval(0).Height + JSU_CNT, Posval(3).Width, Posval(0).Height + JSU_CNT).Break = True
                    End If
                End If
                JSU_CNT = JSU_CNT + 1

            Next
            ' CloseBook(True) saves the filled work copy so Excel and the save dialog see the
            ' data.
            .CloseBook(True)
        End With

        RS.Dispose()
        XlsCreator1.Dispose()
        ' In save mode the FileOk handler copies the work file before ShowDialog returns, which is
        ' why the delete below can follow directly.
        If SaveMode = True Then
            SaveDlg.Title = "ファイル出力先の選択"
            SaveDlg.Filter = "Excelファイル(*.xls)|*.xls|すべてのファイル(*.*)|*.*"
            SaveDlg.FilterIndex = 1
            SaveDlg.FileName = "保留一覧.xls"
            SaveDlg.ShowDialog()
        Else
            ExcelPrint(PrevMode)
        End If
        My.Computer.FileSystem.DeleteFile(XLSName)

        ' On Error GoTo 0
        Exit Function
    End Function

    '== 20090202 無効票関連の機能拡張
    Function GetPrintData6(Optional ByRef PrevMode As Boolean = False) As Integer
        ' Returns the row count of the second, movement query, or 0 after a message when either
        ' query finds nothing; one line is printed per signature entry left with a nonzero
        ' movement reason code.
        Dim SAISHIN As String
        Dim TCnt As Integer
        Dim Posval(3) As System.Drawing.Size
        Dim iCnt As Integer = 20
        Dim RS As DataTable
        Dim XlsCreator1 As New ExcelCreator.XlsCreator

        Dim mid_sql As String
        Dim end_sql As String
        Dim hizuke As String
        Dim hizukeF As Date = Nothing
        Dim hizukeT As Date = Nothing
        Dim wSaveFilePath As String

        Dim m_Mukou(0) As 無効票署名簿情報
        ' The range bounds come from the two day text boxes and are used only when a date option
        ' is checked: _opt_day_0 filters on 署名簿受付日, _opt_day_1 on 署名簿記入日.
        AppGlobal.Format.TryParseDate(Trim(_i_day_0.Text), hizukeF)
        AppGlobal.Format.TryParseDate(Trim(_i_day_1.Text), hizukeT)
        '== 20090202 無効票関連の機能拡張
        MySql = "SELECT 署名簿情報.*, 選挙人台帳.漢字氏名"
        MySql = MySql & " FROM 選挙人台帳 INNER JOIN 署名簿情報 ON 選挙人台帳.個人番号 = 署名簿情報.個人番号"
        MySql = MySql & " AND 選挙人台帳.名簿区分 = 署名簿情報.名簿区分"
        MySql = MySql & " AND 選挙人台帳.執行日 = 署名簿情報.執行日"
        mid_sql = " WHERE 選挙人台帳.執行日=" & GetSqlDayValue(p_sDayVal) & ""

        ' Only signature records whose 照合 is '0' are listed.
        mid_sql = mid_sql & " AND 署名簿情報.照合 = '0'"

        If _opt_day_0.Checked = True Then
            mid_sql = mid_sql & " AND (署名簿情報.署名簿受付日 >= " & GetSqlDayValue(hizukeF) & ""
            mid_sql = mid_sql & " AND 署名簿情報.署名簿受付日 <= " & GetSqlDayValue(hizukeT) & ")"
        ElseIf _opt_day_1.Checked = True Then
            mid_sql = mid_sql & " AND (署名簿情報.署名簿記入日 >= " & GetSqlDayValue(hizukeF) & ""
            mid_sql = mid_sql & " AND 署名簿情報.署名簿記入日 <= " & GetSqlDayValue(hizukeT) & ")"
        End If

        end_sql = " ORDER BY 署名簿情報.簿冊番号, 署名簿情報.頁番号, 署名簿情報.行番号;"
        RS = AppGlobal.DB.GetDataTable(MySql & mid_sql & end_sql)

        If RS.Rows.Count() < 1 Then
            ShowInformationBox(Me, gMsgBox("", "A015", 0))
            GetPrintData6 = 0
            RS.Dispose()
            Exit Function
        End If

        Dim i As Integer = 0
        Dim j As Integer
        Dim k As Integer
        Dim JSU_CNT As Integer

        j = 0
        ReDim m_Mukou(j)

        Dim wWork As String = ""
        ' Rows are ordered by book, page and line, so only consecutive rows for the same 個人番号 are
        ' collapsed into one entry.
        For i = 0 To RS.Rows.Count() - 1
            SAISHIN = DispString(RS.Rows(i).Item("個人番号"))
            If SAISHIN <> wWork Then
                wWork = SAISHIN
                ReDim Preserve m_Mukou(j)
                m_Mukou(j).個人番号 = SAISHIN
                m_Mukou(j).簿冊番号 = DispNumber(RS.Rows(i).Item("簿冊番号"))
                m_Mukou(j).頁番号 = DispNumber(RS.Rows(i).Item("頁番号"))
                m_Mukou(j).行番号 = DispNumber(RS.Rows(i).Item("行番号"))
                m_Mukou(j).氏名漢字 = DispString(RS.Rows(i).Item("漢字氏名"))
                ' 受領日 holds whichever date the checked option filters on and stays empty when
                ' neither is checked.
                If _opt_day_0.Checked = True Then
                    m_Mukou(j).受領日 = DispString(RS.Rows(i).Item("署名簿受付日"))
                ElseIf _opt_day_1.Checked = True Then
                    m_Mukou(j).受領日 = DispString(RS.Rows(i).Item("署名簿記入日"))
                End If
                m_Mukou(j).照合状態 = DispString(RS.Rows(i).Item("照合"))
                j = j + 1
            End If
        Next


        ' The second query reads the movement records of the same people with the same signature
        ' filters applied through the left join, keeping movements dated before the election day
        ' as formatted by ToGG with yyyyMMdd.
        MySql = "SELECT DISTINCT 選挙人台帳.*, 選挙人異動情報.異動事由種別"
        MySql = MySql & ", 選挙人異動情報.異動事由コード, 選挙人異動情報.異動日"
        MySql = MySql & " FROM (選挙人台帳 INNER JOIN 選挙人異動情報 "
        MySql = MySql & " ON 選挙人台帳.個人番号 = 選挙人異動情報.個人番号 "
        MySql = MySql & " AND 選挙人台帳.名簿区分 = 選挙人異動情報.名簿区分"
        MySql = MySql & " AND 選挙人台帳.執行日 = 選挙人異動情報.執行日)"
        MySql = MySql & " LEFT JOIN 署名簿情報 ON 選挙人台帳.個人番号 = 署名簿情報.個人番号"
        MySql = MySql & " AND 選挙人台帳.名簿区分 = 署名簿情報.名簿区分"
        MySql = MySql & " AND 選挙人台帳.執行日 = 署名簿情報.執行日"
        mid_sql = " WHERE 選挙人台帳.執行日=" & GetSqlDayValue(p_sDayVal) & ""

        mid_sql = mid_sql & " AND 署名簿情報.照合 = '0'"

        If _opt_day_0.Checked = True Then
            mid_sql = mid_sql & " AND (署名簿情報.署名簿受付日 >= " & GetSqlDayValue(hizukeF) & ""
            mid_sql = mid_sql & " AND 署名簿情報.署名簿受付日 <= " & GetSqlDayValue(hizukeT) & ")"
        ElseIf _opt_day_1.Checked = True Then
            mid_sql = mid_sql & " AND (署名簿情報.署名簿記入日 >= " & GetSqlDayValue(hizukeF) & ""
            mid_sql = mid_sql & " AND 署名簿情報.署名簿記入日 <= " & GetSqlDayValue(hizukeT) & ")"
        End If

        mid_sql = mid_sql & " AND 選挙人異動情報.異動日 < " & AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd") & " "
        end_sql = " ORDER BY 署名簿情報.簿冊番号, 署名簿情報.頁番号, 署名簿情報.行番号;"
        RS = AppGlobal.DB.GetDataTable(MySql & mid_sql & end_sql)

        If RS.Rows.Count() < 1 Then
            ShowInformationBox(Me, gMsgBox("", "A015", 0))
            GetPrintData6 = 0
            RS.Dispose()
            Exit Function
        End If
        TCnt = RS.Rows.Count()
        GetPrintData6 = TCnt


        ' JSU_CNT here counts every matching movement row with one of the four listed reasons, so
        ' it can exceed the lines printed later; it only sizes the inserted rows.
        JSU_CNT = 0
        For j = 0 To m_Mukou.GetUpperBound(0)
            For k = 0 To RS.Rows.Count() - 1
                If m_Mukou(j).個人番号 = RS.Rows(k).Item("個人番号").ToString() Then
                    Select Case RS.Rows(k).Item("異動事由コード")
                        Case ChangeCodeKind00.死亡, _
                             ChangeCodeKind00.国籍喪失, _
                             ChangeCodeKind00.失踪宣告, _
                             ChangeCodeKind01.誤載
                            ' Only the first qualifying reason and its date are kept per entry;
                            ' later qualifying rows still add to JSU_CNT.
                            If m_Mukou(j).異動事由コード = 0 Then
                                m_Mukou(j).異動事由コード = DispNumber(RS.Rows(k).Item("異動事由コード"))
                                m_Mukou(j).異動日 = DispNumber(RS.Rows(k).Item("異動日"))
                            End If
                            JSU_CNT = JSU_CNT + 1
                    End Select

                    ' A kept code of 11, 12 or 13 is reset to 0 when a code 14 row dated on or
                    ' after the kept date is scanned later; a code 14 row scanned before the code
                    ' is kept has no effect.
                    If (m_Mukou(j).異動事由コード = 11 Or m_Mukou(j).異動事由コード = 12 Or m_Mukou(j).異動事由コード = 13) And DispNumber(RS.Rows(k).Item("異動事由コード")) = 14 Then
                        If m_Mukou(j).異動日 <= DispNumber(RS.Rows(k).Item("異動日")) Then
                            m_Mukou(j).異動事由コード = 0
                            m_Mukou(j).異動日 = 0
                        End If
                    End If
                End If
            Next
        Next

        wSaveFilePath = My.Application.Info.DirectoryPath & "\RPT\Custom\" & rep_name & ".xls"
        If My.Computer.FileSystem.FileExists(wSaveFilePath) = False Then
            wSaveFilePath = My.Application.Info.DirectoryPath & "\RPT\" & rep_name & ".xls"
            If My.Computer.FileSystem.FileExists(wSaveFilePath) = False Then
                MessageBox.Show("印刷ﾃﾞｰﾀ用ファイルを取得できません。", "印刷", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                RS.Dispose()
                XlsCreator1.Dispose()
                Exit Function
            End If
        End If

        XLSName = My.Application.Info.DirectoryPath & "\Work\" & rep_name & ".xls"
        If My.Computer.FileSystem.FileExists(XLSName) = True Then
            My.Computer.FileSystem.DeleteFile(XLSName)
        End If
        FileCopy(wSaveFilePath, XLSName)

        With XlsCreator1
            .OpenBook(XLSName, "")

            ' The markers give the columns; every line starts from the 簿冊 marker's row.
            Posval(0) = .GetVarNamePos("**簿冊", 0)
            Posval(1) = .GetVarNamePos("**署名番号", 0)
            Posval(2) = .GetVarNamePos("**署名者", 0)
            Posval(3) = .GetVarNamePos("**無効事由", 0)

            ' Rows are added below the 署名番号 marker's row, the same way as in GetPrintData5, once
            ' JSU_CNT exceeds the 20 template rows.
            If JSU_CNT > iCnt Then
                .RowInsert(Posval(1).Height + 2, JSU_CNT - iCnt)
                For k = 1 To JSU_CNT - iCnt
                    .RowCopy(Posval(1).Height + 1, Posval(1).Height + 1 + k)
                Next
            End If
            JSU_CNT = 0
            For j = 0 To m_Mukou.GetUpperBound(0)
                ' Entries whose code is still 0, never matched or reset above, are skipped and
                ' take no line.
                If m_Mukou(j).異動事由コード > 0 Then
                    hizuke = IIf(m_Mukou(j).頁番号 < 0, "", VB.Format(m_Mukou(j).頁番号, "0000"))
                    hizuke = hizuke & VB.Format(m_Mukou(j).行番号, "0000")

                    .Pos(Posval(0).Width, Posval(0).Height + JSU_CNT).Str = m_Mukou(j).簿冊番号
                    .Pos(Posval(1).Width, Posval(0).Height + JSU_CNT).Str = hizuke
                    .Pos(Posval(2).Width, Posval(0).Height + JSU_CNT).Str = m_Mukou(j).氏名漢字

                    ' Codes other than 41, 42, 43 and 31 leave the reason cell blank.
                    Select Case m_Mukou(j).異動事由コード
                        Case 41
                            .Pos(Posval(3).Width, Posval(0).Height + JSU_CNT).Str = "死亡"
                        Case 42
                            .Pos(Posval(3).Width, Posval(0).Height + JSU_CNT).Str = "国籍喪失"
                        Case 43
                            .Pos(Posval(3).Width, Posval(0).Height + JSU_CNT).Str = "失踪宣告"
                        Case 31
                            .Pos(Posval(3).Width, Posval(0).Height + JSU_CNT).Str = "誤載"
                    End Select

                    ' The page-break rule of GetPrintData5, counted over printed lines only.
                    If JSU_CNT + 1 > 20 Then
                        If ((JSU_CNT + 1) Mod iCnt) = 1 Then
                            .Pos(Posval(0).Width, Posval(0).Height + JSU_CNT, Posval(3).Width, Posval(0).Height + JSU_CNT).Break = True
                        End If
                    End If
                    JSU_CNT = JSU_CNT + 1
                End If
            Next
            .CloseBook(True)
        End With

        RS.Dispose()
        XlsCreator1.Dispose()
        If SaveMode = True Then
            SaveDlg.Title = "ファイル出力先の選択"
            SaveDlg.Filter = "Excelファイル(*.xls)|*.xls|すべてのファイル(*.*)|*.*"
            SaveDlg.FilterIndex = 1
            SaveDlg.FileName = "無効一覧.xls"
            SaveDlg.ShowDialog()
        Else
            ExcelPrint(PrevMode)
        End If

        My.Computer.FileSystem.DeleteFile(XLSName)

        ' On Error GoTo 0

        Exit Function

    End Function

    '人数のカウント取得（条件付き）
    Private Function LNG_CNT(ByVal M_Kbn As String, ByVal pSday As Date, ByVal pEday As Date) As Integer
        ' Counts 署名簿情報 rows for the election day, narrowed by the checked date option and, when
        ' M_Kbn is not blank, by 照合 equal to M_Kbn with single quotes doubled for the SQL literal;
        ' returns 0 if no row comes back.
        Dim r As Integer
        Dim sql As String
        Dim RS As DataTable = Nothing

        r = 0
        sql = "SELECT DISTINCT COUNT(個人番号) AS SCNT"


        sql = sql & " FROM 署名簿情報"
        sql = sql & " WHERE 執行日 =" & GetSqlDayValue(p_sDayVal)

        If _opt_day_0.Checked = True Then
            sql = sql & " AND (署名簿受付日 >= " & GetSqlDayValue(pSday) & ""
            sql = sql & " AND 署名簿受付日 <= " & GetSqlDayValue(pEday) & ")"
        ElseIf _opt_day_1.Checked = True Then
            sql = sql & " AND (署名簿記入日 >= " & GetSqlDayValue(pSday) & ""
            sql = sql & " AND 署名簿記入日 <= " & GetSqlDayValue(pEday) & ")"
        End If

        If M_Kbn.Trim() <> "" Then
            sql = sql & " AND 照合 ='" & Replace(M_Kbn, "'", "''") & "'"
        End If

        sql = sql & ";"
        RS = AppGlobal.DB.GetDataTable(sql)
        If RS.Rows.Count() > 0 Then
            r = DispNumber(RS.Rows(0).Item("SCNT"))
        End If

        ''UPGRADE_NOTE: オブジェクト RS をディスポーズ しました。 'ca05b39b-9202-4bb6-8939-d813d000a578' を参照してください。
        RS.Dispose()

        LNG_CNT = r

    End Function
    ''' <param name="PrevMode">プレビューフラグ</param>
    Private Sub ExcelPrint(ByVal PrevMode As Boolean)

        ' Any interop error jumps to L0, which closes the workbook without saving, releases the
        ' objects and reports the failure by mode.
        On Error GoTo L0


        ' A new Excel instance opens the work copy at XLSName.
        Dim xls As New Excel.Application
        Dim xlsk As Excel.Workbooks = xls.Workbooks
        Dim xlsW As Excel.Workbook
        xlsW = xlsk.Open(XLSName)   '### 02/12/10
        Dim xlsS As Excel.Sheets = xlsW.Worksheets
        Dim xlsT As Excel.Worksheet

        ' xlsT takes the first worksheet and is held only so it can be released.
        xlsT = xlsS(1)

        ' 保存機能に追加  2004/09/21
        If SaveMode = True Then
        Else
            ' In save mode nothing is printed and the workbook is only closed; preview calls
            ' PrintOut with one copy, Preview True and Collate True, after minimizing and then
            ' maximizing the window when the OS major version is 6 or above.
            If PrevMode = True Then
                If System.Environment.OSVersion.Version.Major >= 6 Then
                    xls.WindowState = Excel.XlWindowState.xlMinimized
                    xls.WindowState = Excel.XlWindowState.xlMaximized
                End If
                xls.Visible = True
                '' 印刷実行  '### 02/12/10
                xlsW.PrintOut(, , 1, True, , , True)
            Else
                '' 印刷実行  '### 02/12/10
                xlsW.PrintOut()
            End If
        End If

        ' Close(True) saves the workbook; release runs from the worksheet up to Workbooks, then
        ' Quit, then the application object.
        xlsW.Close(True)

        MRComObject(xlsT)
        MRComObject(xlsS)
        MRComObject(xlsW)
        MRComObject(xlsk)

        xls.Quit()
        MRComObject(xls)

        ' On Error GoTo 0
        Exit Sub
L0:
        ' Only an opened workbook is closed, without saving; MRComObject skips Nothing arguments.
        If Not xlsW Is Nothing Then xlsW.Close(False)
        MRComObject(xlsT)
        MRComObject(xlsS)
        MRComObject(xlsW)
        MRComObject(xlsk)
        xls.Quit()
        MRComObject(xls)

        'UPGRADE_WARNING: Err オブジェクトのプロパティを調べるには、Microsoft.VisualBasic.Information.Err を使用してください。 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
        MsgBox(Err.Description, MsgBoxStyle.Critical, Me.Text)

        ' 保存機能に追加  2004/09/21
        If PrevMode = True Then

            'UPGRADE_WARNING: MsgBox にはオプションの引数 Buttons があります。'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="issue-not-upgraded-evaluate-missing-arg"'をクリックしてください。
            'UPGRADE_WARNING: オプションの引数 Buttons の既定値が 0 から 1 に変更になりました。'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="einf:OptionalParamDefaultValueChanged"'をクリックしてください。
            MsgBox("プレビュー時にエラーが発生しました", , "印刷")

        Else
            ' Outside preview the second message depends on SaveMode: file output or printing.
            If SaveMode = True Then
                'UPGRADE_WARNING: MsgBox にはオプションの引数 Buttons があります。'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="issue-not-upgraded-evaluate-missing-arg"'をクリックしてください。
                'UPGRADE_WARNING: オプションの引数 Buttons の既定値が 0 から 1 に変更になりました。'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="einf:OptionalParamDefaultValueChanged"'をクリックしてください。
                MsgBox("ファイル出力時にエラーが発生しました", , "出力")
            Else
                'UPGRADE_WARNING: MsgBox にはオプションの引数 Buttons があります。'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="issue-not-upgraded-evaluate-missing-arg"'をクリックしてください。
                'UPGRADE_WARNING: オプションの引数 Buttons の既定値が 0 から 1 に変更になりました。'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="einf:OptionalParamDefaultValueChanged"'をクリックしてください。
                MsgBox("印刷時にエラーが発生しました", , "印刷")
            End If
        End If
        ' On Error GoTo 0
    End Sub
    '------------------------------------------------------------------------------
    '機能：終了処理
    '作成：1994/08/22
    '------------------------------------------------------------------------------
    Private Sub MRComObject(ByVal objCom As Object)
        ' Calls ReleaseComObject until the reference count reaches 0, dropping every runtime
        ' reference to the object; exceptions are swallowed, and clearing objCom affects only this
        ' ByVal copy, not the caller's variable.
        Try
            If objCom IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(objCom) Then
                Dim RefCount As Integer
                Do
                    RefCount = System.Runtime.InteropServices.Marshal.ReleaseComObject(objCom)
                Loop While RefCount > 0
            End If
        Catch
        Finally
            objCom = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the user confirms SaveDlg, before ShowDialog returns, so the work file still
    ''' exists to be copied to the chosen name.
    ''' </summary>
    Private Sub SaveDlg_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveDlg.FileOk
        FileCopy(XLSName, SaveDlg.FileName)
        MsgBox("ﾌｧｲﾙを保存しました", , "ﾌｧｲﾙ保存")
    End Sub
End Class
