' Builds SQL fragments for extracting electors from the table aliased s, and turns one data-reader
' row into fixed-width detail fields. The condition builders return text that starts with a space
' so that callers can append it directly. 裏抽出条件 and 抽出順設定 read the form's check boxes and combo
' box, so they reflect the screen's state when they are called. On the output side, Tstr
' dispatches on 変換区分. The move-reason helpers all walk the shared array mobj異動事由 in order and read
' reader columns named "_" plus the reason name, so the array order decides which reason wins.
Option Strict Off
Option Explicit On

Partial Public Class ホスト連携_ホスト転送
    Inherits ValroVio.ホスト連携_Basis

    '宛名選処理-----------------------------------------------------------------------------------------------------------------------
#Region "変数定義1"

	'--------------------------------------------------------------------------------
	'  システム設定中の各コレクション
	'--------------------------------------------------------------------------------
	'異動事由コレクション（選挙人異動）
	'受付区分コレクション

	'----
	'抽出にあたり追加の基本条件（基本的に投票状態絞込み）

#End Region
	'詳細作成用条件式生成----------------------------------------------------------------------------------
#Region "詳細作成用条件式生成"
	'投票情報
	Private Function 投票データJoin(ByVal bln外部結合 As Boolean, ByVal str選挙ID As String, ByVal bln交付受理済みのみ As Boolean, ByVal dat交付受理日 As Date) As String

		' Builds a JOIN to a filtered 投票情報 subquery aliased "t" plus the election ID (ID 3 gives
		' t3), matched to s on 個人番号, 名簿区分 and 執行日. Because the alias carries the ID, one query can
		' hold several of these joins. Cancelled rows (取消日時 set) are always excluded. The election
		' filter is skipped when the ID equals mstr全選挙抽出.
		Dim str選挙 As String
		Dim str選挙条件 As String

		投票データJoin = ""

		str選挙 = "t" & str選挙ID
		str選挙条件 = ""

		' LEFT keeps s rows that have no matching vote row, with null vote columns; INNER drops
		' them. With bln交付受理済みのみ, statuses come from mstr抽出対象投票状態 as an IN list, or default to <=
		' '7' and not '10'. The separate '10' test matters for a text column, where '10' sorts
		' before '7'. A non-MinValue date then requires either 不在交付日 or 不在受理日 on or after that
		' date.
		If bln外部結合 Then
			投票データJoin = " LEFT"
		Else
			投票データJoin = " INNER"
		End If

		投票データJoin = 投票データJoin & " JOIN (SELECT * FROM 投票情報 WHERE "
		投票データJoin = 投票データJoin & " 取消日時 IS NULL"

		'選挙ID
		If str選挙ID <> mstr全選挙抽出 Then
			投票データJoin = 投票データJoin & " AND 選挙ID = " & str選挙ID
		End If

		'交付受理済み指定があれば交付受理済みを対象とする
		If bln交付受理済みのみ Then
			'投票状態条件
			If mstr抽出対象投票状態 = "" Then
				投票データJoin = 投票データJoin & " AND 投票状態 <= '7'"
				投票データJoin = 投票データJoin & " AND 投票状態 <> '10'"
			Else
				投票データJoin = 投票データJoin & " AND 投票状態 IN (" & mstr抽出対象投票状態 & ")"
			End If
			'交付受理日条件
			If dat交付受理日 <> Date.MinValue Then
				投票データJoin = 投票データJoin & " AND ("
				投票データJoin = 投票データJoin & "不在交付日 >= " & GetSqlDayValue(dat交付受理日)
				投票データJoin = 投票データJoin & " OR "
				投票データJoin = 投票データJoin & "不在受理日 >= " & GetSqlDayValue(dat交付受理日)
				投票データJoin = 投票データJoin & " )"
			End If
		End If

		投票データJoin = 投票データJoin & " ) AS " & str選挙 & " ON"
		投票データJoin = 投票データJoin & " " & str選挙 & ".個人番号 = s.個人番号"
		投票データJoin = 投票データJoin & " AND " & str選挙 & ".名簿区分 = s.名簿区分"
		投票データJoin = 投票データJoin & " AND " & str選挙 & ".執行日 = s.執行日"

	End Function

	''' <summary>
	''' 投票状態管理該当選挙人条件後作成
	''' </summary>
	''' <param name="dat修正日"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function 修正日あり条件(ByVal dat修正日 As Date) As String

		修正日あり条件 = ""
		修正日あり条件 = " s.修正日 "
		' Date.MinValue means no date was given: any non-null 修正日 then qualifies; otherwise only
		' rows changed on or after the date qualify.
		If dat修正日 <> Date.MinValue Then
			修正日あり条件 = 修正日あり条件 & " >= " & GetSqlDayValue(dat修正日)
		Else
			修正日あり条件 = 修正日あり条件 & " IS NOT NULL"
		End If

	End Function

	''' <summary>
	''' 投票状態管理該当選挙人条件後作成
	''' </summary>
	''' <param name="dat修正日"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function 修正日なし条件(ByVal dat修正日 As Date) As String

		修正日なし条件 = ""
		修正日なし条件 = " s.修正日 "
		修正日なし条件 = 修正日なし条件 & " IS NULL"

	End Function

	'選挙人異動情報
	Private Function 異動データあり条件(ByVal dat異動日 As Date) As String

		異動データあり条件 = ""
		異動データあり条件 = " Exists (SELECT 1 FROM 選挙人異動情報 AS iAll WHERE "
		異動データあり条件 = 異動データあり条件 & " iAll.個人番号 = s.個人番号"
		異動データあり条件 = 異動データあり条件 & " AND iAll.名簿区分 = s.名簿区分"
		異動データあり条件 = 異動データあり条件 & " AND iAll.執行日 = s.執行日"
		' With Date.MinValue, any move record for the same person, list and 執行日 satisfies the
		' EXISTS; otherwise 異動処理日 must be on or after the date.
		If dat異動日 <> Date.MinValue Then
			異動データあり条件 = 異動データあり条件 & " AND iAll.異動処理日 >= " & GetSqlDayValue(dat異動日)
		End If
		異動データあり条件 = 異動データあり条件 & " )"

	End Function

	''' <summary>
	''' Ignores dat異動日 and rejects rows with any move record at all. With a date given, it is
	''' therefore not the exact negation of 異動データあり条件.
	''' </summary>
	Private Function 異動データなし条件(ByVal dat異動日 As Date) As String

		異動データなし条件 = ""
		異動データなし条件 = " Not Exists (SELECT 1 FROM 選挙人異動情報 AS iAll WHERE "
		異動データなし条件 = 異動データなし条件 & " iAll.個人番号 = s.個人番号"
		異動データなし条件 = 異動データなし条件 & " AND iAll.名簿区分 = s.名簿区分"
		異動データなし条件 = 異動データなし条件 & " AND iAll.執行日 = s.執行日"
		異動データなし条件 = 異動データなし条件 & " )"

	End Function

	'投票情報
	Private Function 投票データなし条件() As String

		投票データなし条件 = ""
		投票データなし条件 = " Not Exists (SELECT 1 FROM 投票情報 AS tAll WHERE "
		投票データなし条件 = 投票データなし条件 & "     tAll.個人番号 = s.個人番号"
		投票データなし条件 = 投票データなし条件 & " AND tAll.名簿区分 = s.名簿区分"
		投票データなし条件 = 投票データなし条件 & " AND tAll.執行日 = s.執行日"
		投票データなし条件 = 投票データなし条件 & " AND tAll.取消日時 IS NULL"
		投票データなし条件 = 投票データなし条件 & " )"

	End Function

	'選挙人異動以外のデータまたは届出以外の場合（選挙管理除外）
	Private Function 補正登録分除外条件() As String

		補正登録分除外条件 = ""

		補正登録分除外条件 = " Not Exists (SELECT 1 FROM 選挙人異動情報 AS i34 WHERE "
		補正登録分除外条件 = 補正登録分除外条件 & " i34.個人番号 = s.個人番号"
		補正登録分除外条件 = 補正登録分除外条件 & " AND i34.名簿区分 = s.名簿区分"
		補正登録分除外条件 = 補正登録分除外条件 & " AND i34.執行日 = s.執行日"
		補正登録分除外条件 = 補正登録分除外条件 & " AND 異動事由種別 = 1"
		補正登録分除外条件 = 補正登録分除外条件 & " AND 異動事由コード = 34"
		補正登録分除外条件 = 補正登録分除外条件 & " )"

	End Function

	''' <summary>
	''' 予備１分等の抽出条件作成
	''' </summary>
	''' <param name="dat執行日">厳密にはシステム日付</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function 裏抽出条件(ByVal dat執行日 As Date) As String

		裏抽出条件 = ""

		' Each checked box adds one alternative, and the alternatives are joined with OR. The
		' first one requires a move record of type 1, code 21 for the same person, list and 執行日.
		If chk１１条.CheckState = System.Windows.Forms.CheckState.Checked Then
			'１１条登録／１１条抹消
			裏抽出条件 = 裏抽出条件 & " Exists (SELECT 1 FROM 選挙人異動情報 AS i21 WHERE "
			裏抽出条件 = 裏抽出条件 & " i21.個人番号 = s.個人番号"
			裏抽出条件 = 裏抽出条件 & " AND i21.名簿区分 = s.名簿区分"
			裏抽出条件 = 裏抽出条件 & " AND i21.執行日 = s.執行日"
			'２１：１１条該当
			裏抽出条件 = 裏抽出条件 & " AND 異動事由種別 = 1"
			裏抽出条件 = 裏抽出条件 & " AND 異動事由コード = 21"
			裏抽出条件 = 裏抽出条件 & " )"
		End If

		' " OR " is inserted only when an earlier alternative exists, so the text never begins
		' with OR. This alternative requires type 1, code 32, with no date bound.
		If chk２重登録.CheckState = System.Windows.Forms.CheckState.Checked Then
			'２重登録
			If 裏抽出条件 <> "" Then
				裏抽出条件 = 裏抽出条件 & " OR "
			End If

			裏抽出条件 = 裏抽出条件 & " Exists (SELECT 1 FROM 選挙人異動情報 AS i32 WHERE "
			裏抽出条件 = 裏抽出条件 & " i32.個人番号 = s.個人番号"
			裏抽出条件 = 裏抽出条件 & " AND i32.名簿区分 = s.名簿区分"
			裏抽出条件 = 裏抽出条件 & " AND i32.執行日 = s.執行日"
			'３２：２重登録該当
			裏抽出条件 = 裏抽出条件 & " AND 異動事由種別 = 1"
			裏抽出条件 = 裏抽出条件 & " AND 異動事由コード = 32"
			'--------------------
			'異動処理日に関係ない登録のため無
			裏抽出条件 = 裏抽出条件 & " )"
		End If

		' Type 0, codes 11 to 13, with 異動日 at or before three months before dat執行日. The cutoff is
		' written as a bare yyyyMMdd number. AddMonths clamps to the month's last day when the
		' target month is shorter.
		If chk転出３ヶ月以前.CheckState = System.Windows.Forms.CheckState.Checked Then
			'転出３ヶ月以前
			If 裏抽出条件 <> "" Then
				裏抽出条件 = 裏抽出条件 & " OR "
			End If

			裏抽出条件 = 裏抽出条件 & " Exists (SELECT 1 FROM 選挙人異動情報 AS i1x WHERE "
			裏抽出条件 = 裏抽出条件 & " i1x.個人番号 = s.個人番号"
			裏抽出条件 = 裏抽出条件 & " AND i1x.名簿区分 = s.名簿区分"
			裏抽出条件 = 裏抽出条件 & " AND i1x.執行日 = s.執行日"

			裏抽出条件 = 裏抽出条件 & " AND 異動事由種別 = 0"
			裏抽出条件 = 裏抽出条件 & " AND 異動事由コード IN (11,12,13)"
			'３ヶ月以前
			裏抽出条件 = 裏抽出条件 & " AND i1x.異動日 BETWEEN "
			'消しても良いのだが、NOTに限って範囲が入り、０やnull 等すべて条件に当てはまることになってしまう
			裏抽出条件 = 裏抽出条件 & Integer.MinValue.ToString
			裏抽出条件 = 裏抽出条件 & " AND "
			裏抽出条件 = 裏抽出条件 & AppGlobal.Format.ToGG(dat執行日.AddMonths(-3), "yyyyMMdd")
			裏抽出条件 = 裏抽出条件 & " )"
		End If

		' Matches rows whose 予備１ column holds the text '1'.
		If chk予備１.CheckState = System.Windows.Forms.CheckState.Checked Then
			'予備１
			If 裏抽出条件 <> "" Then
				裏抽出条件 = 裏抽出条件 & " OR "
			End If

			裏抽出条件 = 裏抽出条件 & " 予備１ = '1'"
		End If

		' ISNULL turns a null メモ into '' and LTRIM removes leading blanks, so a memo of only
		' spaces does not qualify.
		If chkメモ.CheckState = System.Windows.Forms.CheckState.Checked Then
			'メモ
			If 裏抽出条件 <> "" Then
				裏抽出条件 = 裏抽出条件 & " OR "
			End If

			裏抽出条件 = 裏抽出条件 & " (LTRIM(ISNULL(メモ, '')) <> '')"
		End If

		'在宅,入院,入所等の抽出
		If chk在宅等.CheckState = System.Windows.Forms.CheckState.Checked Then
			' In SQL, a null 選挙人属性 fails <> '1', so rows without an attribute are not picked by
			' this alternative.
			If 裏抽出条件 <> "" Then
				裏抽出条件 = 裏抽出条件 & " OR "
			End If

			裏抽出条件 = 裏抽出条件 & " 選挙人属性 <> '1' "

		End If

		' Wrapping the OR list in parentheses keeps it from binding with the caller's other AND
		' terms. With no box checked, the result stays "" and adds no filter.
		If 裏抽出条件 <> "" Then
			裏抽出条件 = " AND (" & 裏抽出条件 & ")"
		End If

	End Function

	''' <summary>
	''' Index 0 sorts by district, book, page and line; index 1 sorts by 個人番号. Any other index,
	''' including -1 when nothing is selected, returns "" without the ORDER BY keyword.
	''' </summary>
	Private Function 抽出順設定() As String
		抽出順設定 = ""

		抽出順設定 = " ORDER BY "

		Select Case cmb出力順.SelectedIndex
			Case 0
				抽出順設定 = 抽出順設定 & " s.投票区コード, s.簿冊番号, s.頁番号, s.行番号"
			Case 1
				抽出順設定 = 抽出順設定 & " s.個人番号"
			Case Else
				抽出順設定 = ""
		End Select
	End Function

#End Region

    '詳細出力-----------------------------------------------------------------------------------------------------------------
#Region "詳細出力"
    '詳細中項目（複数項目から構成される項目）
    Private Function Tstr(ByRef obj転送項目 As Cホスト転送管理.st転送項目, ByRef objDR As System.Data.Common.DbDataReader, ByRef bln有効異動データ有無チェック As Boolean, ByRef bln異動出力データあり As Boolean, ByRef bln投票出力データあり As Boolean, ByVal bln次結合 As Boolean, ByVal str結合 As String) As String

        Dim str出力 As String
        Dim int結合桁数 As Integer
        Dim str埋め文字 As Char

        Tstr = ""
        str出力 = ""

        ' A space is the default pad character. Setting it to Nothing (Chr(0)) later tells the
        ' padding step to skip.
        str埋め文字 = " "c

        ' Types starting with "T" are delegated to TstrT, which receives the ByRef flags. Its
        ' result is not padded here but is still cut to width below.
        If Strings.Left(obj転送項目.変換区分, 1) = "T" Then
            str出力 = TstrT(obj転送項目, objDR, bln有効異動データ有無チェック, bln異動出力データあり, bln投票出力データあり, bln次結合, str結合)
        Else
            Select Case obj転送項目.変換区分

                Case Is = "DS"
                    ' Gregorian extraction date as eight digits, e.g. yyyyMMdd.
                    str出力 = AppGlobal.Format.ToGG(mdat抽出実行日, "yyyyMMdd")
                Case Is = "DW"
                    Dim str年号 As String
                    str年号 = ""
                    str出力 = AppGlobal.Format.ToJP(mdat抽出実行日, "gyyMMdd")
                    ' Meiji to Reiwa become a letter, and other eras keep their first character;
                    ' the result replaces the first two characters of the ToJP value.
                    Select Case Strings.Left(str出力, 1)
                        Case Is = "明"
                            str年号 = "M"
                        Case Is = "大"
                            str年号 = "T"
                        Case Is = "昭"
                            str年号 = "S"
                        Case Is = "平"
                            str年号 = "H"
                        Case Is = "令"
                            str年号 = "R"
                        Case Else
                            str年号 = Strings.Left(str出力, 1)
                    End Select
                    str出力 = str年号 & Mid(str出力, 3)
                Case Is = "Dw"
                    Dim str年号 As String
                    str年号 = ""
                    str出力 = AppGlobal.Format.ToJP(mdat抽出実行日, "gyyMMdd")
                    ' Same as "DW", but the era becomes a digit from 1 to 5.
                    Select Case Strings.Left(str出力, 1)
                        Case Is = "明"
                            str年号 = "1"
                        Case Is = "大"
                            str年号 = "2"
                        Case Is = "昭"
                            str年号 = "3"
                        Case Is = "平"
                            str年号 = "4"
                        Case Is = "令"
                            str年号 = "5"
                        Case Else
                            str年号 = Strings.Left(str出力, 1)
                    End Select
                    str出力 = str年号 & Mid(str出力, 3)
                Case Is = "ZS"
                    ' ZS yields blanks of the field width, and ZZ yields zeros of the field width.
                    ' The Trim and PadRight that follow give back the same length.
                    str出力 = Space(obj転送項目.桁数Int)
                Case Is = "ZZ"
                    str出力 = "0".PadLeft(obj転送項目.桁数Int, "0"c)
                Case Is = "&H"
                    ' フィールド名 holds a character code, trimmed and converted with Chr. Padding is
                    ' skipped so the output stays a single character.
                    str出力 = Chr(CShort(Trim(obj転送項目.フィールド名)))
                    str埋め文字 = Nothing
                Case Is = "ZC"
                    ' ZC outputs the literal text stored in フィールド名.
                    str出力 = obj転送項目.フィールド名
                Case Is = "CD"
                    ' Move-reason code, with フラグOFF値 as the fallback. It is padded on the right
                    ' with "0", so a one-character code at width 2 becomes that code followed by
                    ' 0. An unknown 変換区分 leaves "", which is padded to blanks.
                    str出力 = 最優先異動事由出力(objDR, bln異動出力データあり, obj転送項目.フラグOFF値)
                    str埋め文字 = "0"
            End Select

            If str埋め文字 <> Nothing Then
                ' PadRight only lengthens; values longer than 桁数Int are shortened only by the cut
                ' below.
                str出力 = Trim(str出力).PadRight(obj転送項目.桁数Int, str埋め文字)
            End If
        End If

        int結合桁数 = obj転送項目.桁数Int
        ' A positive 結合桁数Int overrides 桁数Int as the cut length. For example, with 桁数Int 8 and
        ' 結合桁数Int 4, "ABCDEFGH" becomes "ABCD". A length of zero or less leaves the value uncut.
        If obj転送項目.結合桁数Int >= 1 Then
            int結合桁数 = obj転送項目.結合桁数Int
        End If

        If int結合桁数 >= 1 Then
            If str出力.Length > int結合桁数 Then
                str出力 = Strings.Left(str出力, int結合桁数)
            End If
        End If

        Tstr = str出力

    End Function

    ''' <summary>
    ''' Reads t&lt;番号&gt;_TSK_受付区分 from the row. Code "12" is split by facility number: it gives
    ''' "02" when the number starts with mstr施設分類コード_市内 and "03" otherwise. Every other code is
    ''' mapped through コード変換 with mobj受付区分.
    ''' </summary>
    Private Function 投票処理区分出力(ByVal str選挙番号 As String, ByRef objDR As System.Data.Common.DbDataReader) As String

        Dim str受付区分 As String
        Dim str施設分類 As String
        Dim str出力 As String

        投票処理区分出力 = ""

        str出力 = ""

        str受付区分 = GetString(objDR("t" & str選挙番号 & "_TSK_受付区分"))
        str施設分類 = ""

        Select Case str受付区分
            Case Is = "12"
                str施設分類 = GetString(objDR("t" & str選挙番号 & "_TSK_不在施設番号"))

                If str施設分類.StartsWith(mstr施設分類コード_市内) Then
                    str出力 = "02"
                Else
                    str出力 = "03"
                End If
            Case Else
                str出力 = コード変換(str受付区分, mobj受付区分)
        End Select

        投票処理区分出力 = str出力

    End Function

    ''' <summary>
    ''' The vote status picks a date column: 1 gives 不在交付日, 2 不在受理日, 3 返票受付日, and 6 or 7 投票日. VB
    ''' cases do not fall through, so 4, 5, 8, 9, 10 and any other status yield "". For number "1"
    ''' and status "2", the column read is "t1" &amp; mstr付加文字_投票状態別日付 &amp; "不在受理日".
    ''' </summary>
    Private Function 投票状態別日付出力(ByVal str選挙番号 As String, ByRef objDR As System.Data.Common.DbDataReader) As String

        Dim str投票状態 As String
        Dim str選択日付 As String
        Dim str出力 As String
        Dim dat日付 As Object

        投票状態別日付出力 = ""

        str出力 = ""
        str選択日付 = ""

        str投票状態 = CDB.NullToSpace(objDR("t" & str選挙番号 & "_TJD_投票状態")).ToString

        Select Case str投票状態
            Case Is = "1"
                str選択日付 = "不在交付日"
            Case Is = "2"
                str選択日付 = "不在受理日"
            Case Is = "3"
                str選択日付 = "返票受付日"
            Case Is = "4"
            Case Is = "5"
            Case Is = "6"
                str選択日付 = "投票日"
            Case Is = "7"
                str選択日付 = "投票日"
            Case Is = "8"
            Case Is = "9"
            Case Is = "10"

        End Select

        If str選択日付 <> "" Then
            dat日付 = objDR("t" & str選挙番号 & mstr付加文字_投票状態別日付 & str選択日付)
            str出力 = AppGlobal.Format.ToGG(dat日付, "yyyyMMdd")
        End If

        投票状態別日付出力 = str出力

    End Function

    '種別別最優先異動情報取得
    Private Function 種別別最優先異動日出力(ByVal int種別 As Integer, ByRef objDR As System.Data.Common.DbDataReader) As String

        Dim int引数 As Integer
        Dim int最優先 As Integer
        Dim int最優先以外 As Integer
        Dim str異動日 As String
        Dim str対象事由 As String

        種別別最優先異動日出力 = ""

        int最優先 = 0
        int最優先以外 = 0
        str異動日 = ""

        str対象事由 = ""
        Dim obj異動事由値 As String

        ' mobj異動事由 order is the priority. 種別 0 takes every reason, 1 only codes 11 to 13, 2 types
        ' ending in "0" other than 11 to 13, and 3 types ending in "1". The first candidate whose
        ' "_" column is non-empty ends the search.
        For int引数 = 0 To mobj異動事由.Length - 1
            str対象事由 = ""
            Select Case int種別
                '１＝出力する異動事由
                Case 0
                    str対象事由 = mobj異動事由(int引数).str異動事由名
                    '２＝出力する異動事由
                Case 1
                    Select Case mobj異動事由(int引数).str異動事由コード
                        Case Is = "11", "12", "13"
                            str対象事由 = mobj異動事由(int引数).str異動事由名
                    End Select
                '３＝転入
                Case 2
                    If Strings.Right(mobj異動事由(int引数).str異動事由種別, 1) = "0" Then
                        Select Case mobj異動事由(int引数).str異動事由コード
                            Case Is = "11", "12", "13"
                            Case Else
                                str対象事由 = mobj異動事由(int引数).str異動事由名
                        End Select
                    End If
                '４＝転出
                Case 3
                    If Strings.Right(mobj異動事由(int引数).str異動事由種別, 1) = "1" Then
                        str対象事由 = mobj異動事由(int引数).str異動事由名
                    End If

            End Select

            If str対象事由 <> "" Then

                obj異動事由値 = CDB.NullToSpace(objDR("_" & str対象事由)).ToString

                If obj異動事由値 <> "" Then

                    ' An empty host code stops the search with "", so lower-priority reasons are
                    ' never tried.
                    If mobj異動事由(int引数).strホスト側異動事由コード = "" Then
                        Exit For
                    Else
                        str異動日 = CDB.NullToSpace(objDR("_" & str対象事由 & "異動日")).ToString
                        If str異動日 <> "" Then
                            ' The text of Integer.MinValue in the date column is treated as no
                            ' date and returns "".
                            If str異動日 = Integer.MinValue.ToString Then
                                str異動日 = ""
                            End If
                        End If
                        Exit For
                    End If
                End If
            End If
        Next

        種別別最優先異動日出力 = str異動日

    End Function

    ''' <summary>
    ''' Returns the host code of the first reason whose "_" column holds a value. For values 11 to
    ''' 13, the entry is skipped when "_転出取消" is non-empty. With int選挙区分 0, or an empty host code,
    ''' the host code is returned as is. Otherwise it becomes "3" when Is投票可 passes and "4" when it
    ''' does not. For example, 県政 with value "12" and a host code gives "4".
    ''' </summary>
    Private Function 最優先異動事由出力(ByRef objDR As System.Data.Common.DbDataReader, ByRef bln異動データあり As Boolean, ByVal strホスト側デフォルト値 As String, Optional ByVal int選挙区分 As ElectionWorkKind = 0) As String

        Dim int引数 As Integer
        Dim int最優先 As Integer
        Dim int最優先以外 As Integer
        Dim str異動日 As String
        Dim str事由種別 As String
        Dim str出力 As String
        Dim str事由 As String
        Dim str不在 As String


        最優先異動事由出力 = ""

        int最優先 = 0
        int最優先以外 = 0
        str異動日 = ""
        str事由種別 = ""
        str出力 = ""

        str不在 = ""

        For int引数 = 0 To mobj異動事由.Length - 1

            str事由 = CDB.NullToSpace(objDR("_" & mobj異動事由(int引数).str異動事由名)).ToString

            If str事由 <> "" Then
                Select Case str事由
                    Case "11", "12", "13"
                        str不在 = CDB.NullToSpace(objDR("_転出取消")).ToString
                        If str不在 <> "" Then Continue For
                        str出力 = mobj異動事由(int引数).strホスト側異動事由コード
                        If int選挙区分 = 0 Then
                            Exit For
                        End If
                        If str出力 = "" Then Exit For
                        If Is投票可(str事由, int選挙区分) Then
                            str出力 = "3"
                        Else
                            str出力 = "4"
                        End If

                        Exit For

                    Case Else
                        str出力 = mobj異動事由(int引数).strホスト側異動事由コード
                        Exit For
                End Select
            End If
        Next

        ' An empty result falls back to strホスト側デフォルト値, or "0" when that is empty. bln異動データあり is
        ' only ever set to True here, never reset, so the caller must clear it between rows.
        If str出力 = "" Then
            str出力 = IIf(strホスト側デフォルト値 = "", "0", strホスト側デフォルト値).ToString
        Else
            bln異動データあり = True
        End If

        最優先異動事由出力 = str出力

    End Function

    ''' <summary>
    ''' 市政 and any unlisted kind return False. 県政 is True only for "13"; 国政 is True for "12" or
    ''' "13".
    ''' </summary>
    Private Function Is投票可(ByVal str転出異動事由コード As String, ByVal int選挙区分 As ElectionWorkKind) As Boolean
        Dim bln対象選挙 As Boolean
        bln対象選挙 = False

        Select Case int選挙区分
            Case ElectionWorkKind.市政
                '市政選挙は条件なし

            Case ElectionWorkKind.県政
                If str転出異動事由コード = "13" Then bln対象選挙 = True
            Case ElectionWorkKind.国政
                If str転出異動事由コード = "13" OrElse str転出異動事由コード = "12" Then bln対象選挙 = True
            Case Else
        End Select

        Return bln対象選挙

    End Function

    '異動データあり指定の場合
    '転入出．合せて３ヶ月以内の最新データを出力する
    '転入出．合せて３ヶ月以内のデータが複数ある場合、
    Private Function 最優先異動事由資格出力(ByRef objDR As System.Data.Common.DbDataReader) As String

        ' Picks the first reason value in mobj異動事由 order, with the same 転出取消 skip for 11 to 13. An
        ' empty host code ends the search with no result. A "33" is then resolved, and the final
        ' code is mapped to a category digit.
        Dim int引数 As Integer
        Dim int最優先 As Integer
        Dim int最優先以外 As Integer
        Dim str異動日 As String
        Dim str事由種別 As String
        Dim str事由 As String
        Dim str出力 As String
        Dim str転出取消 As String

        str出力 = ""

        int最優先 = 0
        int最優先以外 = 0
        str異動日 = ""
        str事由種別 = ""

        Dim str県内転出 As String

        str転出取消 = ""

        str県内転出 = ""
        ' The first out-move value comes from "_県内転出", falling back to "_県外転出". It is discarded
        ' when "_転出取消" is set, so a cancelled move-out cannot replace "33".
        str県内転出 = CDB.NullToSpace(objDR("_県内転出")).ToString
        If str県内転出 = "" Then
            str県内転出 = CDB.NullToSpace(objDR("_県外転出")).ToString
        End If

        If str県内転出 <> "" Then
            If CDB.NullToSpace(objDR("_転出取消")).ToString <> "" Then
                str県内転出 = ""
            End If
        End If

        '出力項目より
        For int引数 = 0 To mobj異動事由.Length - 1

            str事由 = CDB.NullToSpace(objDR("_" & mobj異動事由(int引数).str異動事由名)).ToString

            If str事由 <> "" Then
                Select Case str事由
                    Case "11", "12", "13"
                        str転出取消 = CDB.NullToSpace(objDR("_転出取消")).ToString
                        If str転出取消 <> "" Then Continue For
                        If mobj異動事由(int引数).strホスト側異動事由コード = "" Then
                            Exit For
                        End If
                        str出力 = str事由
                        Exit For

                    Case Else
                        If mobj異動事由(int引数).strホスト側異動事由コード = "" Then
                            Exit For
                        End If
                        str出力 = str事由
                        Exit For

                End Select
            End If
        Next

        '転出系の資格までは参照しない．．．転出を優先としているため
        '-出力された資格が３３の場合
        If str出力 = "33" Then
            '-３３以降の資格を参照
            If str県内転出 <> "" Then
                '--３３の後があれば選択
                str出力 = str県内転出
            Else
                Dim str異動先自治体コード As String
                ' Without an out-move value, the destination code's first two characters decide:
                ' "AB123" against a running code "AB999" gives "13", and against "CD999" gives
                ' "12". An empty destination code, or an empty mstr稼動自治体コード, gives "13".
                str異動先自治体コード = CDB.NullToSpace(objDR("異動先自治体コード")).ToString
                '--無いときは事由１３を選択
                If str異動先自治体コード <> "" Then
                    If mstr稼動自治体コード = "" OrElse Strings.Left(str異動先自治体コード, 2) = Strings.Left(mstr稼動自治体コード, 2) Then
                        str出力 = "13"
                    Else
                        str出力 = "12"
                    End If
                Else
                    str出力 = "13"
                End If
            End If
        End If

        ' 14, 52 and 34 map to "0"; 11, 41, 42, 43, 51, 21 and 31 map to "2"; 13 maps to "4"; 12
        ' maps to "5". Any other code, including "", returns "".
        Select Case str出力
            Case Is = "14", "52", "34"
                str事由種別 = "0"
            Case Is = "32", "33"
                ' When mstr名簿区分 is not "0", 32 and 33 return "".
                If mstr名簿区分 = "0" Then
                    str事由種別 = "3"
                End If
            Case Is = "11", "41", "42", "43", "51", "21", "31"
                str事由種別 = "2"
            Case Is = "13"
                str事由種別 = "4"
            Case Is = "12"
                str事由種別 = "5"
        End Select

        Return str事由種別

    End Function

    Private Function 異動日３ヶ月経過(ByVal obj異動日 As Object) As Boolean
        Dim int異動日 As Integer
        Dim int３ヶ月前 As Integer

        ' Both dates become yyyyMMdd integers, so the check is a plain numeric comparison. A date
        ' equal to the cutoff counts as passed, and a null or blank date returns False.
        int３ヶ月前 = AppGlobal.Format.ToGG(mdat３ヶ月前, "yyyyMMdd")

        異動日３ヶ月経過 = False

        If CDB.NullToSpace(obj異動日).ToString <> "" Then

            int異動日 = AppGlobal.Format.ToGG(obj異動日, "yyyyMMdd")
            If int異動日 <= int３ヶ月前 Then
                異動日３ヶ月経過 = True
            End If
        End If

        Return 異動日３ヶ月経過

    End Function

#End Region

End Class
