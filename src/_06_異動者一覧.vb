' Builds the data for the movers list report (or the new-adults list when chk19 is checked) for
' the election chosen in Bx_senkyo. It first collects reason-column headings from the reason
' master. It then queries register rows joined with movement records and signature-list data,
' filtered by the form's district, date and reason controls. The ordered result is collapsed into
' one PrintData entry per person, with 16 reason slots. The kept entries become rows of the lp_MOV
' temp table through mAdapter, and the number of saved rows is returned. Later steps depend on
' earlier ones: headings must exist before rows are written, and per-column totals can only be
' counted after every row is added.
Imports System.Data.OleDb
Imports ValroVio.Module1
Imports ValroVio.AppGlobal
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class _06_異動者一覧
    Inherits 帳票_Basis


    ''' <summary>
    ''' Returns 0 with message A015 when nothing matches, otherwise the count returned by
    ''' mAdapter.Update. Along the way it moves j_bar from 0 to 90, sets errorNo to 2 and then 3,
    ''' rebuilds PrintData and leaves mDataTable reloaded from lp_MOV.
    ''' </summary>
    Public Function Get_PrintData() As Integer
        'ID        : P_jK3_06() 異動者一覧
        '
        '機能      : 帳票出力処理 (異動者一覧)

        Dim ComboBuilder As OleDbCommandBuilder

        Dim iCnt As Integer
        Dim iRec As Integer
        Dim iCnt2 As Integer
        Dim iWork() As Integer
        Dim iTemp As Integer
        Dim sTempKey As String
        Dim ListKind As ElectionListKind

        Dim bRet As Boolean

        Dim WK_SENKYO As String

        Dim sTok_In As String
        Dim sGenba As String
        Dim sGenba_1 As String
        Dim sGenba_2 As String
        Dim sGenbaName As String
        Dim pSenkyoName As String
        Dim sbarcode As String

        Dim iBangou() As String
        Dim sKojin_Now As String
        Dim sKojin_Old As String

        Dim AfterNinPuDate As Date

        Dim SQLWhere As String
        Dim SqlOrder As String

        Dim sprintJI As String
        Dim sPrintNY As String
        Dim sSysNY As String

        Dim cnt As Integer

        Dim wStart, wStop As Date

        wStart = CDate(Nothing)
        wStop = CDate(Nothing)

        ' Each of the 16 rows is one report column: column 0 holds the reason code as a string and
        ' column 1 its printed heading. Row n feeds the output fields lp_mov(n+1), lp_mov(n+1)w,
        ' lp_mov(n+1)n and lp_movday(n+1), so the row order here is the column order on the
        ' report.
        Dim wckamoku(15, 1) As String
        pSenkyoName = ""
        SqlOrder = ""

        ' Only indexes 0 to 4 are filled below, as the parts handed to MakeBarCode.
        ReDim iBangou(9)

        Dim mc2 As OleDbCommand
        Dim rows2() As DataRow

        Dim dtTable1 As DataTable

        ' Kept as a string because it is appended to the per-election signature table name and to
        ' lp_senna. It is converted with CInt wherever it is compared.
        WK_SENKYO = CStr(VB6.GetItemData(Bx_senkyo, Bx_senkyo.SelectedIndex))

        ' The scan has no Exit For, so if several entries share the ID the last one wins. If none
        ' matches, AfterNinPuDate, ListKind and the name keep their initial values.
        For iCnt2 = 0 To SenkyoInf.GetUpperBound(0)
            If SenkyoInf(iCnt2).ID = CInt(WK_SENKYO) Then
                AfterNinPuDate = SenkyoInf(iCnt2).AcceptStart
                ListKind = SenkyoInf(iCnt2).ListCode
                pSenkyoName = SenkyoInf(iCnt2).Name
            End If
        Next

        ' Moves the acceptance start back 20 years; the next line adds one day and formats the
        ' result as yyyyMMdd. A start on day D of year Y therefore gives the day after D in year
        ' Y-20. Birth dates on or after that value get the ⑲ mark later.
        AfterNinPuDate = DateAdd(DateInterval.Year, -20, AfterNinPuDate)
        sSysNY = AppGlobal.Format.ToGG(DateAdd(DateInterval.Day, 1, AfterNinPuDate), "yyyyMMdd")

        ' Rows 0 to 11 carry the codes that are matched against the reason master below; their
        ' headings start empty and stay empty if the master has no row for the code.
        wckamoku(0, 0) = CStr(41)   '異動事由ヘッダーマスターに合わせる
        wckamoku(1, 0) = CStr(21)   '異動事由ヘッダーマスターに合わせる
        wckamoku(2, 0) = CStr(31)   '異動事由ヘッダーマスターに合わせる
        wckamoku(3, 0) = CStr(32)   '異動事由ヘッダーマスターに合わせる
        wckamoku(4, 0) = CStr(33)   '異動事由ヘッダーマスターに合わせる
        wckamoku(5, 0) = CStr(51)   '異動事由ヘッダーマスターに合わせる
        wckamoku(6, 0) = CStr(11)   '異動事由ヘッダーマスターに合わせる
        wckamoku(7, 0) = CStr(12)   '異動事由ヘッダーマスターに合わせる
        wckamoku(8, 0) = CStr(13)   '異動事由ヘッダーマスターに合わせる
        wckamoku(9, 0) = CStr(14)   '異動事由ヘッダーマスターに合わせる
        wckamoku(10, 0) = CStr(52)  '異動事由ヘッダーマスターに合わせる
        wckamoku(11, 0) = CStr(34)  '異動事由ヘッダーマスターに合わせる

        For iCnt = 0 To 11
            wckamoku(iCnt, 1) = ""
        Next

        '国民投票用追加
        wckamoku(12, 0) = "91"
        wckamoku(12, 1) = "属変"   '「属変」＝「15」が設定されているもの
        wckamoku(13, 0) = "92"
        wckamoku(13, 1) = "交無"   '「交無」＝「16」が設定されているもの
        wckamoku(14, 0) = "93"
        wckamoku(14, 1) = "受無"   '「受無」＝「16」が設定されているもの

        '期日前異動追加
        wckamoku(15, 0) = "94"
        wckamoku(15, 1) = "期日前異動"   '「期日前異動」＝期日前投票時に更新が実行されたもの

        sinm = "新住"

        Get_PrintData = 0

        ' Reads the common heading set CHR00 plus the set for this list kind. A list kind not
        ' named in the Select Case reads CHR00 only.
        MySql = "SELECT CodeI, DataS FROM 異動事由短縮マスタ "
        MySql = MySql & " WHERE CodeS ='CHR00'"

        Select Case ListKind
            Case ElectionListKind.通常
                MySql = MySql & " OR CodeS ='CHR01';"
            Case ElectionListKind.農業委員会
                MySql = MySql & " OR CodeS ='CHR11';"
            Case ElectionListKind.海区
                MySql = MySql & " OR CodeS ='CHR21';"
            Case ElectionListKind.財産区
                MySql = MySql & " OR CodeS ='CHR31';"
            Case ElectionListKind.土地改良区
                MySql = MySql & " OR CodeS ='CHR41';"
            Case ElectionListKind.国民投票
                MySql = MySql & " OR CodeS ='CHR91';"
                ' Row 4 (code 33) is set to "-" before the merge, so a master row with CodeI 33
                ' would still replace it.
                wckamoku(4, 1) = "-"
        End Select

        dtTable1 = DB.GetDataTable(MySql)

        ' Only rows 0 to 11 take master headings. When two master rows share a CodeI, the later
        ' row's DataS is kept.
        If dtTable1.Rows.Count > 0 Then
            For iCnt2 = 0 To dtTable1.Rows.Count - 1
                For iCnt = 0 To 11
                    If wckamoku(iCnt, 0) = DispString(dtTable1.Rows(iCnt2).Item("CodeI")) Then
                        wckamoku(iCnt, 1) = DispString(dtTable1.Rows(iCnt2).Item("DataS"))
                    End If
                Next
            Next
        End If

        '投票区マスタから指定選挙での投票区を 取得
        MySql = "select c_key from 投票区マスタ"
        ' With the first tab selected, the range comes from the two text boxes with quotes
        ' doubled. With the other tab, MakeTok builds an IN list from the two combos, and an empty
        ' list means all districts. The row count is used only to size j_bar.
        If SSTab2.SelectedIndex = 0 Then
            MySql = MySql & " where (c_key >= '" & Replace(_i_tok_0.Text, "'", "''") & "'"
            MySql = MySql & " and c_key <= '" & Replace(_i_tok_1.Text, "'", "''") & "')"
        Else

            sTok_In = MakeTok(_CmbKu_0, _CmbKu_1)
            If sTok_In <> "" Then
                MySql = MySql & " where c_key IN (" & sTok_In & ")"
            End If
        End If
        MySql = MySql & " order by c_key;"

        dtTable1 = DB.GetDataTable(MySql)
        j_bar.Maximum = dtTable1.Rows.Count + 90

        ' 開始日、終了日、は暦年で入力されている
        AppGlobal.Format.TryParseDate(Trim(_i_day_0.Text), wStart)
        AppGlobal.Format.TryParseDate(Trim(_i_day_1.Text), wStop)


        j_bar.Value = 0
        errorNo = 2

        ' DISTINCT over every register column plus the movement and signature columns yields one
        ' row per distinct movement record of a person. SQL Server uses a single 署名簿情報 table,
        ' while other databases use a table whose name ends with the election ID.
        MySql = "SELECT DISTINCT 選挙人台帳.*, 選挙人異動情報.異動事由種別"
        MySql = MySql & " , 選挙人異動情報.異動事由コード, 選挙人異動情報.異動日 "

        If DB.Kind = DatabaseKind.SqlServer Then
            MySql = MySql & " , 署名簿情報.照合, 署名簿情報.署名簿記入日 , 署名簿情報.簿冊番号 AS 署名簿冊番号, 署名簿情報.行番号 AS 署名行番号  "
        Else
            MySql = MySql & " , 署名簿情報" & WK_SENKYO & ".照合, 署名簿情報" & WK_SENKYO & ".署名簿記入日, 署名簿情報" & WK_SENKYO & ".簿冊番号 AS 署名簿冊番号, 署名簿情報" & WK_SENKYO & ".行番号 AS 署名行番号 "
        End If

        MySql = MySql & " FROM (選挙人台帳 INNER JOIN 選挙人異動情報 "
        MySql = MySql & " ON 選挙人台帳.個人番号 = 選挙人異動情報.個人番号 "
        MySql = MySql & " AND 選挙人台帳.名簿区分 = 選挙人異動情報.名簿区分"
        MySql = MySql & " AND 選挙人台帳.執行日 = 選挙人異動情報.執行日)"

        ' Because 照合 = '0' sits inside the LEFT JOIN condition, people without a matching
        ' signature row still come back, with null signature columns.
        If DB.Kind = DatabaseKind.SqlServer Then
            MySql = MySql & " LEFT JOIN 署名簿情報 ON 選挙人台帳.個人番号 = 署名簿情報.個人番号"
            MySql = MySql & " AND 選挙人台帳.名簿区分 = 署名簿情報.名簿区分"
            MySql = MySql & " AND 選挙人台帳.執行日 = 署名簿情報.執行日"

            MySql = MySql & " AND 署名簿情報.照合 = '0'"
        Else
            MySql = MySql & " LEFT JOIN 署名簿情報" & WK_SENKYO & " ON 選挙人台帳.個人番号 = 署名簿情報" & WK_SENKYO & ".個人番号"
            MySql = MySql & " AND 選挙人台帳.名簿区分 = 署名簿情報" & WK_SENKYO & ".名簿区分"
            MySql = MySql & " AND 選挙人台帳.執行日 = 署名簿情報" & WK_SENKYO & ".執行日"
            MySql = MySql & " AND 署名簿情報" & WK_SENKYO & ".照合 = '0'"
        End If

        ' Every row must belong to the execution day p_sDayVal; the conditions below are appended
        ' with AND.
        SQLWhere = " WHERE 選挙人台帳.執行日=" & GetSqlDayValue(p_sDayVal) & ""

        ' 投票区の指定を抽出条件に反映する（空欄の端は指定なし）
        Dim cmdList As System.Data.Common.DbCommand = DB.GetDataCommand()(0)
        If SSTab2.SelectedIndex = 0 Then
            If Trim(_i_tok_0.Text) <> "" Then
                SQLWhere = SQLWhere & " AND 選挙人台帳.投票区コード >= " & SettingStore.addParameter(DB, cmdList, _i_tok_0.Text)
            End If
            If Trim(_i_tok_1.Text) <> "" Then
                SQLWhere = SQLWhere & " AND 選挙人台帳.投票区コード <= " & SettingStore.addParameter(DB, cmdList, _i_tok_1.Text)
            End If
        ElseIf sTok_In <> "" Then
            SQLWhere = SQLWhere & " AND 選挙人台帳.投票区コード IN (" & sTok_In & ")"
        End If

        ' _opt_day_0 filters on 異動日, compared with yyyyMMdd values. _opt_day_1 filters on 異動処理日
        ' through GetSqlDayValue. With neither checked, no date condition is added.
        If _opt_day_0.Checked = True Then
            SQLWhere = SQLWhere & " AND (選挙人異動情報.異動日 >= " & AppGlobal.Format.ToGG(wStart, "yyyyMMdd")
            SQLWhere = SQLWhere & " AND 選挙人異動情報.異動日 <= " & AppGlobal.Format.ToGG(wStop, "yyyyMMdd") & ")"
        ElseIf _opt_day_1.Checked = True Then
            SQLWhere = SQLWhere & " AND (選挙人異動情報.異動処理日 >= " & GetSqlDayValue(wStart) & ""
            SQLWhere = SQLWhere & " AND 選挙人異動情報.異動処理日 <= " & GetSqlDayValue(wStop) & ")"
        End If


        ' Reason filtering happens in SQL only while _chk_opt_4 is unchecked; otherwise
        ' CheckMoveData filters later. Each unchecked _chkTaisho box excludes its code, and box 1
        ' drops 41, 42 and 43 together. 異動修正区分 is restricted only when exactly one chk_jType box
        ' is checked; both or neither leave it open.
        If _chk_opt_4.CheckState = System.Windows.Forms.CheckState.Unchecked Then

            If _chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 21"
            End If
            If _chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 41"
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 42"
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 43"
            End If

            If _chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 31"
            End If
            If _chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 12"
            End If
            If _chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 13"
            End If
            If _chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 32"
            End If
            If _chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 34"
            End If
            If _chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 51"
            End If
            If _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 33"
            End If
            If _chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 11"
            End If
            If _chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動事由コード <> 14"
            End If
            If chk_jType_0.CheckState = System.Windows.Forms.CheckState.Checked And _
               chk_jType_1.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動修正区分 = 0"
            End If
            If chk_jType_0.CheckState = System.Windows.Forms.CheckState.Unchecked And _
               chk_jType_1.CheckState = System.Windows.Forms.CheckState.Checked Then
                SQLWhere = SQLWhere & " AND 選挙人異動情報.異動修正区分 = 1"
            End If
        End If

        ' Sorting by district, book, page and line puts all rows of one person next to each other.
        ' The grouping loop relies on this: it starts a new entry whenever 個人番号 differs from the
        ' previous kept row.
        SqlOrder = " ORDER BY 選挙人台帳.投票区コード,選挙人台帳.簿冊番号,選挙人台帳.頁番号,選挙人台帳.行番号;"

        cmdList.CommandText = MySql & SQLWhere & SqlOrder
        dtTable1 = DB.GetDataTable(cmdList)
        cmdList.Dispose()
        ' No matching rows means message A015 and a result of 0, before any progress past 0.
        If dtTable1.Rows.Count < 1 Then
            ShowInformationBox(Me, gMsgBox("", "A015"))
            Get_PrintData = 0
            dtTable1.Dispose()
            Exit Function

        End If
        j_bar.Value = 10

        ' iRec is the number of PrintData entries so far; the array starts at one slot and grows
        ' with ReDim Preserve.
        iRec = 0
        ReDim PrintData(iRec)
        sKojin_Old = ""
        iTemp = 0

        For iCnt = 0 To dtTable1.Rows.Count - 1

            sKojin_Now = DispString(dtTable1.Rows(iCnt).Item("個人番号"))

            ' Rows whose 照合 fails CheckVoteStatus are skipped entirely: no entry, no reason flag,
            ' and sKojin_Old is not updated.
            If CheckVoteStatus(DispNumber(dtTable1.Rows(iCnt).Item("照合"))) = True Then

                If sKojin_Now <> sKojin_Old Then

                    sKojin_Old = sKojin_Now
                    ReDim Preserve PrintData(iRec)
                    ' Each entry has 16 code and date slots matching the wckamoku rows. Codes are
                    ' cleared to "" because a blank code is what prints as no mark.
                    ReDim Preserve PrintData(iRec).異動事由コード(15)
                    ReDim Preserve PrintData(iRec).異動日(15)

                    For iCnt2 = 0 To 15
                        PrintData(iRec).異動事由コード(iCnt2) = ""
                    Next

                    sbarcode = ""

                    iBangou(0) = DispString(dtTable1.Rows(iCnt).Item("投票区コード"))
                    iBangou(1) = DispString(dtTable1.Rows(iCnt).Item("簿冊番号"))
                    iBangou(2) = DispString(dtTable1.Rows(iCnt).Item("頁番号"))
                    iBangou(3) = DispString(dtTable1.Rows(iCnt).Item("行番号"))
                    iBangou(4) = DispString(dtTable1.Rows(iCnt).Item("性別"))

                    ' A stored バーコード is used only when B_cd.sonota is set and the value is
                    ' non-empty; otherwise one is built from the register numbers. 名簿番号 always
                    ' comes from MakeBarCode with False.
                    If B_cd.sonota = True And DispString(dtTable1.Rows(iCnt).Item("バーコード")) <> "" Then
                        sbarcode = DispString(dtTable1.Rows(iCnt).Item("バーコード"))
                    Else
                        sbarcode = MakeBarCode(iBangou, True)
                    End If

                    PrintData(iRec).名簿番号 = MakeBarCode(iBangou, False)
                    PrintData(iRec).個人番号 = DispString(dtTable1.Rows(iCnt).Item("個人番号"))      '個人番号
                    PrintData(iRec).バーコード = sbarcode
                    PrintData(iRec).氏名カナ = DispString(dtTable1.Rows(iCnt).Item("カナ氏名"))
                    PrintData(iRec).氏名漢字 = DispString(dtTable1.Rows(iCnt).Item("漢字氏名"))
                    PrintData(iRec).生年月日 = DispNumber(dtTable1.Rows(iCnt).Item("生年月日"))
                    PrintData(iRec).性別 = DispString(dtTable1.Rows(iCnt).Item("性別"))
                    PrintData(iRec).現住所１ = DispString(dtTable1.Rows(iCnt).Item("現住所１"))
                    PrintData(iRec).現住所２ = DispString(dtTable1.Rows(iCnt).Item("現住所２"))
                    PrintData(iRec).異動先住所１ = DispString(dtTable1.Rows(iCnt).Item("異動先住所１"))
                    PrintData(iRec).異動先住所２ = DispString(dtTable1.Rows(iCnt).Item("異動先住所２"))

                    ' データ判別して　選択バーコード出力
                    If chk20.CheckState = CheckState.Checked Or _
                        chk21.CheckState = CheckState.Checked Or _
                        chk22.CheckState = CheckState.Checked Then
                        PrintData(iRec).異動先郵便番号 = DispString(dtTable1.Rows(iCnt).Item("郵便番号"))
                    Else
                        PrintData(iRec).異動先郵便番号 = DispString(dtTable1.Rows(iCnt).Item("異動先郵便番号"))
                    End If


                    '帳票タイプの時は内部で処理
                    If chk19.CheckState = CheckState.Checked Or _
                        chk20.CheckState = CheckState.Checked Or _
                        chk21.CheckState = CheckState.Checked Or _
                        chk22.CheckState = CheckState.Checked Then
                        PrintData(iRec).最新異動日 = -1

                    Else
                        PrintData(iRec).最新異動日 = IIf(DispNumber(dtTable1.Rows(iCnt).Item("異動日")) < 1, 0, DispNumber(dtTable1.Rows(iCnt).Item("異動日")))
                    End If
                    PrintData(iRec).修正日 = DispDate(dtTable1.Rows(iCnt).Item("修正日"), False)        '修正日

                    PrintData(iRec).投票日 = DispDate(dtTable1.Rows(iCnt).Item("署名簿記入日") _
                                                              , False)    '投票日

                    PrintData(iRec).投票区コード = DispString(dtTable1.Rows(iCnt).Item("投票区コード"))

                    ' Only 照合 "0" fills 投票区分 and 署名番号, the latter as book-line, for example 3 and
                    ' 12 give "3-12". Other entries leave both unset.
                    If DispString(dtTable1.Rows(iCnt).Item("照合")) = "0" Then
                        PrintData(iRec).投票区分 = "有効"
                        PrintData(iRec).署名番号 = DispString(dtTable1.Rows(iCnt).Item("署名簿冊番号")) & "-" & DispString(dtTable1.Rows(iCnt).Item("署名行番号"))

                    End If

                    ' Incrementing here means PrintData(iRec - 1) below is the current person's
                    ' entry, both on their first row and on their later rows.
                    iRec = iRec + 1

                End If

                ''選択に異動事由が選択されていない時は予定　等も出力しないようにする（18.08.06)
                If chk19.CheckState = CheckState.Unchecked And _
                          chk20.CheckState = CheckState.Unchecked And _
                          chk21.CheckState = CheckState.Unchecked And _
                          chk22.CheckState = CheckState.Unchecked Then


                    sGenbaName = DispString(dtTable1.Rows(iCnt).Item("異動事由コード"))

                    ' "異動事由コードに寝たきり宣言の証明時の修正を行う"
                    If sGenbaName = "42" Or _
                        sGenbaName = "43" Then
                        sGenbaName = "41"
                    End If

                    For iCnt2 = 0 To 11
                        If wckamoku(iCnt2, 0) = sGenbaName Then
                            PrintData(iRec - 1).異動事由コード(iCnt2) = sGenbaName
                            PrintData(iRec - 1).異動日(iCnt2) = DispNumber(dtTable1.Rows(iCnt).Item("異動日"))
                            If PrintData(iRec - 1).最新異動日 >= DispNumber(dtTable1.Rows(iCnt).Item("異動日")) Then
                                Exit For
                            End If
                            PrintData(iRec - 1).最新異動日 = DispNumber(dtTable1.Rows(iCnt).Item("異動日"))
                            Exit For

                        End If
                    Next iCnt2

                End If

                '【国民投票】
                '国民投票用追加
                '修正理由がセットされている場合は91を設定
                If DispString(dtTable1.Rows(iCnt).Item("修正理由")) = "4" Then
                    PrintData(iRec - 1).異動事由コード(12) = "91"
                    PrintData(iRec - 1).異動日(12) = AppGlobal.Format.ToGG(PrintData(iRec - 1).修正日, "yyyyMMdd")

                End If

            End If
        Next iCnt


        ' データが１件もない場合
        If iRec < 1 Then
            ShowInformationBox(Me, gMsgBox("", "A015"))
            Get_PrintData = 0
            dtTable1.Dispose()
            Exit Function
        End If

        j_bar.Value = 30

        sTempKey = "(投票場所：" & Bx_basyo.Text & ") "

        If SSTab2.SelectedIndex = 0 Then
            sGenba = "(投票区：" & StrConv(_i_tok_0.Text, VbStrConv.Uppercase) & "～" & StrConv(_i_tok_1.Text, VbStrConv.Uppercase) & ") "
        Else
            If _CmbKu_0.SelectedIndex > 0 Then
                sGenba_1 = Trim(Mid(VB6.GetItemString(_CmbKu_0, _CmbKu_0.SelectedIndex), 5))
            Else
                sGenba_1 = "指定なし"
            End If
            sGenba_1 = "選挙区：" & sGenba_1

            If _CmbKu_1.SelectedIndex > 0 Then
                sGenba_2 = Trim(Mid(VB6.GetItemString(_CmbKu_1, _CmbKu_1.SelectedIndex), 5))
            Else
                sGenba_2 = "指定なし"
            End If
            sGenba_2 = "開票区：" & sGenba_2

            sGenba = "(" & sGenba_1 & "　" & sGenba_2 & ")"
        End If


        ' The header text follows the same rules as the SQL filters. Any state other than
        ' _opt_day_0 is labelled as the 修正日 range, and the correction label appears only when
        ' exactly one chk_jType box is checked.
        If _opt_day_0.Checked = True Then
            sprintJI = "日付範囲(異動日：" & AppGlobal.Format.ToJP(_i_day_0.Text, AppGlobal.System.PrtDateFormat, EraNameTextKind.UPPER) & "～" & AppGlobal.Format.ToJP(_i_day_1.Text, AppGlobal.System.PrtDateFormat, EraNameTextKind.UPPER) & ") "
        Else
            sprintJI = "日付範囲(修正日：" & AppGlobal.Format.ToJP(_i_day_0.Text, AppGlobal.System.PrtDateFormat, EraNameTextKind.UPPER) & "～" & AppGlobal.Format.ToJP(_i_day_1.Text, AppGlobal.System.PrtDateFormat, EraNameTextKind.UPPER) & ") "
        End If

        If _optSort_0.Checked = True Then
            sprintJI = sprintJI & " ソート順：日付順"
        Else
            sprintJI = sprintJI & " ソート順：名簿番号"
        End If

        If chk_jType_0.CheckState = System.Windows.Forms.CheckState.Checked And _
            chk_jType_1.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            sprintJI = sprintJI & " 修正：住基"
        End If

        If chk_jType_0.CheckState = System.Windows.Forms.CheckState.Unchecked And _
            chk_jType_1.CheckState = System.Windows.Forms.CheckState.Checked Then
            sprintJI = sprintJI & " 修正：選管"
        End If

        sPrintNY = "印刷時刻：" & PrintTime(0)

        ' The temp table is loaded through mAdapter so new rows get its schema. mc2 stays the
        ' adapter's select command, from which the command builder later derives the insert.
        F_TEMP_TBL = "lp_MOV"

        mDataTable.Clear()
        MySql = "SELECT * FROM " & F_TEMP_TBL & ";"

        mc2 = New OleDbCommand(MySql, mDatabase.mConnection)
        mAdapter.SelectCommand = mc2
        mAdapter.Fill(mDataSet, F_TEMP_TBL)
        mDataTable = mDataSet.Tables(F_TEMP_TBL)

        j_bar.Value = 50
        errorNo = 3

        ' bRet starts True for every entry. With a Jet database and none of chk19 to chk22, an
        ' entry is kept if any of slots 0 to 12 has a code, or if slot 13, 14 or 15 has a date
        ' equal to the election ID. Such a date is reset to 0, except slot 15, which takes 最新異動日.
        For iCnt = 0 To PrintData.GetUpperBound(0)

            bRet = True

            If DB.Kind = DatabaseKind.MdbJet Or _
               DB.Kind = DatabaseKind.MdbJetDouble Then

                ' Jetの場合は簡易データベース
                ' データの絞込み処理

                If _
                   chk19.CheckState = CheckState.Unchecked And _
                   chk20.CheckState = CheckState.Unchecked And _
                   chk21.CheckState = CheckState.Unchecked And _
                   chk22.CheckState = CheckState.Unchecked Then
                    bRet = False
                    For iCnt2 = 0 To 15
                        If iCnt2 < 13 Then
                            If PrintData(iCnt).異動事由コード(iCnt2).Trim <> "" Then
                                ' 異動事由コードが１件でもセットされていれば対象になる
                                bRet = True
                            End If
                        Else
                            If PrintData(iCnt).異動日(iCnt2) = CInt(WK_SENKYO) Then
                                bRet = True
                                PrintData(iCnt).異動日(iCnt2) = 0
                                If iCnt2 = 15 Then
                                    PrintData(iCnt).異動日(iCnt2) = PrintData(iCnt).最新異動日
                                End If
                            End If
                        End If

                    Next
                End If

            End If


            '場合わけで対象タイプの受け取りデータ　判別　return　False なら以降処理せず
            If _chk_opt_4.CheckState = CheckState.Checked Then
                bRet = CheckMoveData(PrintData(iCnt))
            End If

            If bRet = False Then
            Else

                ' 編集したデータを書き溜める
                mDataRow = mDataTable.NewRow

                ' Sorting by date applies only outside the new-adults report; otherwise the sort
                ' key is 名簿番号.
                If chk19.CheckState = CheckState.Unchecked Then

                    If _optSort_0.Checked = True Then
                        mDataRow("lp_sot") = PrintData(iCnt).最新異動日
                    Else
                        mDataRow("lp_sot") = PrintData(iCnt).名簿番号
                    End If
                Else
                    mDataRow("lp_sot") = PrintData(iCnt).名簿番号
                End If

                mDataRow("lp_wkey") = PrintData(iCnt).個人番号
                mDataRow("lp_wk") = PrintData(iCnt).バーコード
                mDataRow("lp_sday") = AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")   '抽出日
                mDataRow("lp_mday") = PrintData(iCnt).最新異動日   '異動日
                mDataRow("lp_hday") = AppGlobal.Format.ToGG(PrintData(iCnt).修正日, "yyyyMMdd") ' 修正日
                mDataRow("lp_kanji") = PrintData(iCnt).氏名漢字
                mDataRow("lp_kana") = PrintData(iCnt).氏名カナ
                ' The numeric birth date is shaped as 0000/00/00 before conversion to the Japanese
                ' era. lp_sex prints 男 only for "1", so any other value, including blank, prints
                ' 女.
                mDataRow("lp_bday") = AppGlobal.Format.ToJP(AppGlobal.Format.ToStringNumber(PrintData(iCnt).生年月日, "0000/00/00"), AppGlobal.System.PrtDateFormat, EraNameTextKind.UPPER)
                mDataRow("lp_sex") = IIf(PrintData(iCnt).性別 = "1", "男", "女")
                mDataRow("lp_ad1") = PrintData(iCnt).現住所１
                mDataRow("lp_ad2") = PrintData(iCnt).現住所２
                mDataRow("lp_zok") = PrintData(iCnt).選挙人属性名称
                mDataRow("lp_senna") = WK_SENKYO & ":" & pSenkyoName
                mDataRow("lp_mad1") = PrintData(iCnt).異動先住所１
                mDataRow("lp_mad2") = PrintData(iCnt).異動先住所２
                mDataRow("lp_muban") = PrintData(iCnt).異動先郵便番号
                mDataRow("lp_tkbn2") = PrintData(iCnt).投票区分
                mDataRow("lp_tkbn7") = PrintData(iCnt).投票区分
                mDataRow("lp_tkbn6") = PrintData(iCnt).署名番号



                '投票区の表示
                mDataRow("lp_tok") = PrintData(iCnt).投票区コード

                ' Both sides are yyyyMMdd numbers, so an entry born on or after the cut-off day
                ' computed from the acceptance start gets ⑲.
                If PrintData(iCnt).生年月日 >= CInt(sSysNY) Then
                    mDataRow("lp_nineteen") = "⑲"
                End If

                ' A column with a code prints ● when its date is on or after the execution day and
                ' ○ otherwise. If the execution day formats to N, a slot date of N or later gives
                ' ●. Dates are printed only for columns 0 to 11 with a positive date.
                For iCnt2 = 0 To 15
                    mDataRow("lp_mov" & CStr(iCnt2 + 1) & "w") = wckamoku(iCnt2, 1)

                    '【国民投票】追加　後日前投票時にエラーになる
                    If PrintData(iCnt).異動日(iCnt2) >= CInt(AppGlobal.Format.ToGG(p_sDayVal, "yyyyMMdd")) Then
                        mDataRow("lp_mov" & CStr(iCnt2 + 1)) = IIf(PrintData(iCnt).異動事由コード(iCnt2).Trim = "", "", "●")
                    Else
                        mDataRow("lp_mov" & CStr(iCnt2 + 1)) = IIf(PrintData(iCnt).異動事由コード(iCnt2).Trim = "", "", "○")

                    End If


                    ' 異動日の表示処理
                    If iCnt2 < 12 Then
                        If PrintData(iCnt).異動日(iCnt2) > 0 Then
                            mDataRow("lp_movday" & CStr(iCnt2 + 1)) = AppGlobal.Format.ToJP(AppGlobal.Format.ToStringNumber(PrintData(iCnt).異動日(iCnt2), "0000/00/00"), AppGlobal.System.PrtDateFormatS)
                        End If
                    End If
                Next iCnt2

                mDataTable.Rows.Add(mDataRow)

            End If
        Next iCnt


        j_bar.Value = 70
        ReDim iWork(15)


        ' Each column's total counts only ○ rows, so ● entries are excluded. The total is copied
        ' into lp_movNn of every row so any row can print it.
        For iCnt2 = 0 To 15
            ' 件数のカウント処理
            rows2 = Nothing
            rows2 = mDataTable.Select("lp_mov" & CStr(iCnt2 + 1) & "= '○'")
            If Not rows2 Is Nothing Then
                iWork(iCnt2) = rows2.Length
            Else
                iWork(iCnt2) = 0
            End If
            For iCnt = 0 To mDataTable.Rows.Count - 1
                mDataTable.Rows(iCnt).Item("lp_mov" & CStr(iCnt2 + 1) & "n") = iWork(iCnt2)
            Next
        Next iCnt2


        ' These header values do not depend on the entry and go into every row. The title switches
        ' to the new-adults list when chk19 is checked.
        For iCnt = 0 To mDataTable.Rows.Count - 1
            mDataTable.Rows(iCnt).Item("lp_tkbn3") = sprintJI
            mDataTable.Rows(iCnt).Item("lp_tkbn4") = sPrintNY

            If chk19.CheckState = CheckState.Checked Then
                mDataTable.Rows(iCnt).Item("lp_tkbn5") = "  新 成 人 者 一 覧 表  "
            Else
                mDataTable.Rows(iCnt).Item("lp_tkbn5") = "  異 動 者 一 覧 表  "
            End If

        Next

        j_bar.Value = 80

        ' The command builder lets mAdapter derive an insert from its SELECT. Update writes the
        ' added rows, and its count becomes the return value. The table is then reloaded from the
        ' database.
        ComboBuilder = New OleDbCommandBuilder(mAdapter)
        cnt = mAdapter.Update(mDataSet, F_TEMP_TBL)

        mDataTable.Clear()
        mAdapter.Fill(mDataSet, F_TEMP_TBL)
        mDataTable = mDataSet.Tables(F_TEMP_TBL)

        Get_PrintData = cnt

        ' The adapter keeps mc2 as its select command until here, so it is disposed only after the
        ' final Fill.
        mc2.Dispose()
        ComboBuilder.Dispose()
        dtTable1.Dispose()
        j_bar.Value = 90

    End Function
End Class
