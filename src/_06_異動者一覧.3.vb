' Sets up a search form for a list of people with change records: it fills default dates, a
' polling-district range, a voting-place list and the elections held on p_sDayVal, then adjusts
' checkbox labels for the chosen election. Load fills SenkyoInf and adds its entries to Bx_senkyo
' in the same order. The election handler therefore uses Bx_senkyo's index and item data to find
' the matching SenkyoInf entry, so it can only work after load has filled that array. Key handlers
' tidy date and district entries when Enter is pressed, and the sort options, image click and tab
' handler keep related controls consistent. MySql is one SQL buffer that every handler overwrites
' before each query.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class _06_異動者一覧
	Inherits 帳票_Basis
	
	'画面モード（0:新規登録　1:検索モード）
	Dim frm_sw As Byte
	
	''**** データセット用変数 ****
	Private Structure 異動者
        ''' <summary>
        ''' Record layout for one person in the list; each field holds one column of data for
        ''' display or printing.
        ''' </summary>
        Dim 名簿番号 As String
        Dim 個人番号 As String
        Dim 氏名カナ As String
        Dim 氏名漢字 As String
        ''' <summary>
        ''' Held as a number rather than a Date, unlike 修正日 and 投票日 below.
        ''' </summary>
        Dim 生年月日 As Integer
        Dim 性別 As String
        Dim 現住所１ As String
        Dim 現住所２ As String
        Dim 選挙人属性名称 As String
        Dim 投票区分 As String
        Dim 最新異動日 As Integer
        Dim 修正日 As Date
		Dim 投票日 As Date
        Dim バーコード As String
        ''' <summary>
        ''' Declared without bounds, so this array must be sized with ReDim before any element of a
        ''' record is written.
        ''' </summary>
        Dim 異動事由コード() As String
        ''' <summary>
        ''' Also unbounded; it needs its own ReDim, separate from 異動事由コード.
        ''' </summary>
        Dim 異動日() As Integer
        Dim 異動先住所１ As String
        Dim 異動先住所２ As String
        Dim 異動先郵便番号 As String
        Dim 投票区コード As String
		Dim 署名番号 As String
	End Structure
	
	''' <summary>
	''' Shared by every query in this class; each handler builds a new statement here just before
	''' calling GetDataTable, so no value carries over between handlers.
	''' </summary>
	Dim MySql As String
	
	'前画面の申請日時を記録
	Public p_sDayVal As Date
	
	'前画面の資格所属（在宅・船員）を記録　2009/03/03
	
	Dim SenkyoInf() As ElectionData
	''' <summary>
	''' Holds the last valid index of SenkyoInf after load, or -1 when no election matched
	''' p_sDayVal.
	''' </summary>
	Dim mSenCNT As Short

	''' <summary>
	''' Fills the search conditions in a fixed order. The district range comes first, then the place
	''' list, then the elections, and the ward and attribute settings come last. The election
	''' selection at the end of the list must come after SenkyoInf is filled, because it fires
	''' Bx_senkyo_SelectedIndexChanged right away.
	''' </summary>
	Private Sub snklp_u020_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Short
		Dim SenCNT As Short
		Dim hTBL As DataTable = Nothing
		
		'**** ボタン色、フォーカス色設定 ****
		If Me.Owner Is Nothing = False Then
			' Focus colours are set only when the form has an owner; a form opened without one
			' keeps the default control colours.
			SetFocusBtnColor(Command1, 0)
			SetFocusBtnColor(_Command2_0, 0)
			SetFocusBtnColor(_Command2_1, 0)
			SetFocusBtnColor(_Command2_2, 0)
			SetFocusCmbColor(Bx_basyo, 0)
			SetFocusCmbColor(_CmbKu_1, 0)
			SetFocusCmbColor(_CmbKu_0, 0)
			SetFocusCmbColor(Bx_senkyo, 0)
			SetFocusTxtColor(_i_tok_1, 0)
			SetFocusTxtColor(_i_tok_0, 0)
			SetFocusTxtColor(_i_day_1, 0)
			SetFocusTxtColor(_i_day_0, 0)
		End If
		
		'**** エラーメッセージ処理初期化 ****
		InitializeErrorBox(Me, AppGlobal.System)
		
		'**** 読み込みカウンタ初期化（0:新規　1:再表示） ****
		frm_sw = 0
		
		'****検索内容を初期化 ****
		_i_day_0.Text = AppGlobal.Format.ToJP(Today, "gggy年M月d日")
		' The start and end dates both default to today, shown in the Japanese era format, so the
		' default search covers a single day.
		_i_day_1.Text = AppGlobal.Format.ToJP(Today, "gggy年M月d日")
		Bx_basyo.Text = "全投票場所"
		
		
		'**** コンボボックスに投票区情報をセット ****
		MySql = "select min(c_key) as n,max(c_key) as x from 投票区マスタ;"
        ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        hTBL = AppGlobal.DB.GetDataTable(MySql)
		' The min/max query gives the lowest and highest district keys, which become the default
		' From and To district codes.
		If hTBL.Rows.Count <> 0 Then
            ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item(n) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            _i_tok_0.Text = DispString(hTBL.Rows(0).Item("n"), 1, 0)
            ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item(n) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            _i_tok_1.Text = DispString(hTBL.Rows(0).Item("x"), 1, 0)
			
			' Any single quote in the key is doubled so the value stays inside the SQL string
			' literal.
			MySql = "select c_data from 投票区マスタ where c_key='" & Replace(_i_tok_0.Text, "'", "''") & "';"
            ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            hTBL = AppGlobal.DB.GetDataTable(MySql)
			If hTBL.Rows.Count <> 0 Then
                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item(n) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                _d_tok_0.Text = DispString(hTBL.Rows(0).Item("c_data"), 1, 0)
			End If
			
			' Looks up the name of the upper district key in the same way. If the key is missing
			' from the master, the name box stays empty.
			MySql = "select c_data from 投票区マスタ where c_key='" & Replace(_i_tok_1.Text, "'", "''") & "';"
            ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
            hTBL = AppGlobal.DB.GetDataTable(MySql)
			If hTBL.Rows.Count <> 0 Then
                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item(n) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                _d_tok_1.Text = DispString(hTBL.Rows(0).Item("c_data"), 1, 0)
			End If
		End If
		
		'**** 投票区リストセット ****
		Dim n As Short = 0
        ' The only entry added here is the all-places entry, at index 0, which matches n in the
        ' SetItemData call below.
        Bx_basyo.Items.Add(" 全投票場所")
        'コンボボックスのシークレットデータに投票区分コードをセット↓
        ''UPGRADE_WARNING: オブジェクト BARCODE_ELECTION_ID_FORMAT の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        ''UPGRADE_WARNING: オブジェクト SetItemData() の新しい動作を解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"' をクリックしてください。
        VB6.SetItemData(Bx_basyo, n, BARCODE_ELECTION_ID_FORMAT)
		' Moving the selection from -1 to 0 shows the entry's text in the box.
		Bx_basyo.SelectedIndex = 0
		
		
		'選挙リストの表示
		Dim es() As ElectionData = AppGlobal.Election.GetElectionDataArray
        ' i counts the matching elections and is also the next free index in SenkyoInf. Each match
        ' grows the array by one with ReDim Preserve.
        i = 0
        For SenCNT = 0 To es.GetUpperBound(0)
            ' Only elections whose ExecuteDay equals p_sDayVal exactly are kept. Example: if three
            ' elections are defined and two share that day, SenkyoInf ends with 2 entries and
            ' mSenCNT is 1.
            If es(SenCNT).ExecuteDay = p_sDayVal Then
                ReDim Preserve SenkyoInf(i)
                SenkyoInf(i) = es(SenCNT)
                i = i + 1
            End If
        Next SenCNT

        ' With no matches, i is 0 and mSenCNT becomes -1.
        mSenCNT = CShort(i - 1)

		' When no election matches, the rest of load is skipped. Bx_senkyo stays empty, and the
		' ward combos, tab reset and attribute checkboxes keep their designer state.
		If i = 0 Then
			Exit Sub
		End If
		
		
		
		' Clearing the list first means the list index lines up with the SenkyoInf index for the
		' loop below.
		Bx_senkyo.Items.Clear()
		Bx_senkyo.Text = ""
        For SenCNT = 0 To SenkyoInf.GetUpperBound(0)
            ' Each item shows the ID, a space and the name, and the numeric ID is also stored as
            ' item data. Bx_senkyo_SelectedIndexChanged reads that ID back.
            Bx_senkyo.Items.Add(CStr(SenkyoInf(SenCNT).ID) & " " & SenkyoInf(SenCNT).Name)
            ''UPGRADE_WARNING: オブジェクト SetItemData() の新しい動作を解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"' をクリックしてください。
            VB6.SetItemData(Bx_senkyo, SenCNT, SenkyoInf(SenCNT).ID)
        Next SenCNT
		' Selecting the first election fires Bx_senkyo_SelectedIndexChanged now, which sets the
		' checkbox labels and, in multi-ward mode, calls Ku_Sen on _CmbKu_0 before the ward block
		' below runs.
		Bx_senkyo.SelectedIndex = 0
		
		'マルチウォード対応
		If AppGlobal.System.PluralWard Then
			' In multi-ward mode, _CmbKu_1 is filled for "ALL" first. Selecting index 0 in
			' _CmbKu_0 then fires CmbKu_SelectedIndexChanged, which refills _CmbKu_1 for that
			' ward.
			Ku_Kai(_CmbKu_1, "ALL")
			_CmbKu_0.SelectedIndex = 0
		End If


        ' Opens on the first tab; SSTab2_SelectedIndexChanged may run as a result.
        SSTab2.SelectedIndex = 0
        ' The attribute from the previous screen pre-ticks one checkbox. "在宅" and "在宅代理" tick
        ' chk20, "船員" ticks chk21, and any other non-blank value ticks neither.
        If p_Zok.Trim <> "" Then
            Select Case p_Zok
                Case "在宅", "在宅代理"
                    chk20.CheckState = CheckState.Checked
                Case "船員"
                    chk21.CheckState = CheckState.Checked
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Only a change in _CmbKu_0 does any work; a change in _CmbKu_1 goes through the same handler
    ''' but changes nothing.
    ''' </summary>
    Private Sub CmbKu_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _CmbKu_1.SelectedIndexChanged, _CmbKu_0.SelectedIndexChanged
        Dim Str As String

        If eventSender.Equals(_CmbKu_0) Then
            ' The first three characters of the selected item text, trimmed, become the code
            ' passed to Ku_Kai. Example: an item "01 something" gives "01".
            Str = Trim(Microsoft.VisualBasic.Left(VB6.GetItemString(_CmbKu_0, _CmbKu_0.SelectedIndex), 3))
            Ku_Kai(_CmbKu_1, Str)
            ' After the refill, _CmbKu_1 goes back to its first entry, so a ward selected earlier
            ' in it is not kept.
            _CmbKu_1.SelectedIndex = 0
        End If
    End Sub

	''' <summary>
	''' Keeps the user on the first tab unless the system is multi-ward.
	''' </summary>
	Private Sub SSTab2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab2.SelectedIndexChanged
        Static lvOld As Short = SSTab2.SelectedIndex
		
		' Without multi-ward, any tab change is undone by setting index 0. That assignment runs
		' this handler once more, and the second pass sets 0 again with no change, so it does not
		' loop.
		If AppGlobal.System.PluralWard = False Then
			SSTab2.SelectedIndex = 0
		Else
			lvOld = SSTab2.SelectedIndex
		End If
	End Sub
	
	
	Private Sub snklp_u020_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		'**** エラーメッセージ処理後処理 ****
		DisposeErrorBox()
		
	End Sub
	
	''' <summary>
	''' Pressing Enter in a date box rewrites a date that parses in the standard era format. Only
	''' the start box then moves focus on.
	''' </summary>
	Private Sub i_day_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _i_day_1.KeyUp, _i_day_0.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Keys keeps its modifier flags above bit 16, so integer division by &H10000 leaves just
        ' the Shift/Control/Alt bits.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim tmp As String = ""
        Dim tmpDate As Date

        ' 13 is the Enter key code; every other key is ignored.
        If KeyCode <> 13 Then
            Exit Sub
        End If

        If eventSender.Equals(_i_day_0) Then
            ' If the text does not parse, it is left as typed and tmp stays empty, so focus does
            ' not move to the end-date box.
            If AppGlobal.Format.TryParseDate(_i_day_0.Text, tmpDate) Then
                tmp = AppGlobal.Format.ToJP(tmpDate, "gggy年M月d日")
                _i_day_0.Text = tmp
            End If
            ' Focus moves to the end date only after a successful rewrite of the start date.
            If tmp <> "" Then _i_day_1.Focus()

        Else
            ' The end-date box reformats itself the same way, but focus stays where it is.
            If AppGlobal.Format.TryParseDate(_i_day_1.Text, tmpDate) Then
                tmp = AppGlobal.Format.ToJP(tmpDate, "gggy年M月d日")
                _i_day_1.Text = tmp
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in a district box left-pads the code with zeros, then shows the district name
    ''' from 投票区マスタ beside it.
    ''' </summary>
    Private Sub i_tok_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _i_tok_1.KeyUp, _i_tok_0.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim hTBL As DataTable = Nothing

        If KeyCode <> 13 Then
            Exit Sub
        End If

        If eventSender.Equals(_i_tok_0) Then

            '投票区手入力の場合の処理
            If Trim(_i_tok_0.Text) <> "" Then
                ' Pads the code to B_cd.tk characters. Example: if B_cd.tk is 3, "7" becomes
                ' "0007" and then "007", and "12345" keeps only "345", because Right cuts off the
                ' leading characters.
                _i_tok_0.Text = Microsoft.VisualBasic.Right("0000" & Trim(_i_tok_0.Text), B_cd.tk)

                ' Uses the padded text as the key, with quotes doubled, and only the c_data column
                ' is read from the row.
                MySql = "select * from 投票区マスタ where c_key='" & Replace(_i_tok_0.Text, "'", "''") & "';"
                ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                hTBL = AppGlobal.DB.GetDataTable(MySql)

                If hTBL.Rows.Count <> 0 Then
                    ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item(n) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                    _d_tok_0.Text = DispString(hTBL.Rows(0).Item("c_data"), 1, 0)
                Else
                    ' An unknown key clears the old name, so a stale name is never left beside a
                    ' new code.
                    _d_tok_0.Text = ""
                End If
                hTBL.Dispose()
            End If

            ' Focus moves to the upper district box even when the lower box was blank and no
            ' lookup ran.
            _i_tok_1.Focus()

        Else

            '投票区手入力の場合の処理
            If Trim(_i_tok_1.Text) <> "" Then
                ' Same padding rule as the lower box, again using width B_cd.tk.
                _i_tok_1.Text = Microsoft.VisualBasic.Right("0000" & Trim(_i_tok_1.Text), B_cd.tk)

                MySql = "select * from 投票区マスタ where c_key='" & Replace(_i_tok_1.Text, "'", "''") & "';"
                ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                hTBL = AppGlobal.DB.GetDataTable(MySql)

                If hTBL.Rows.Count <> 0 Then
                    ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item(n) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                    _d_tok_1.Text = DispString(hTBL.Rows(0).Item("c_data"), 1, 0)
                Else
                    _d_tok_1.Text = ""
                End If
                hTBL.Dispose()
            End If

        End If

    End Sub

	''' <summary>
	''' Keeps chk_ido in step with the sort choice. Sort option 0 disables and clears it. Option 1
	''' enables it unless the system data kind is 信教Access, in which case chk_ido keeps its current
	''' state.
	''' </summary>
	Private Sub optSort_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optSort_1.CheckedChanged, _optSort_0.CheckedChanged

        ' eventSender is typed as Object, so Checked is resolved at run time; both senders are the
        ' two sort option buttons.
        If eventSender.Checked Then
            If eventSender.Equals(_optSort_0) Then
                chk_ido.Enabled = False
                chk_ido.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                'システムが旧仕様の場合
                '2009/06/02
                If AppGlobal.System.SystemData = SystemDataKind.信教Access Then
                    '放置
                Else
                    chk_ido.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' State of the select-all toggle: 0 means the next click clears the boxes and 1 means it ticks
    ''' them. It starts at 0, so the first click clears.
    ''' </summary>
    Private chk_sw As Byte
	
	''' <summary>
	''' Runs on MouseDown, so any mouse button toggles. Only enabled _chkTaisho boxes change. A
	''' disabled box, such as _chkTaisho_8 after a 国民投票 election is chosen, keeps its state through
	''' both halves of the toggle.
	''' </summary>
	Private Sub _Image2_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _Image2_0.MouseDown
		
		If chk_sw = 0 Then
			If _chkTaisho_0.Enabled = True Then _chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_1.Enabled = True Then _chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_2.Enabled = True Then _chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_3.Enabled = True Then _chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_4.Enabled = True Then _chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_5.Enabled = True Then _chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_6.Enabled = True Then _chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_7.Enabled = True Then _chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_8.Enabled = True Then _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_9.Enabled = True Then _chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Unchecked
            If _chkTaisho_10.Enabled = True Then _chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Unchecked

			' The next click will tick the enabled boxes again.
			chk_sw = 1
			
		Else
			
            If _chkTaisho_0.Enabled = True Then _chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_1.Enabled = True Then _chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_2.Enabled = True Then _chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_3.Enabled = True Then _chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_4.Enabled = True Then _chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_5.Enabled = True Then _chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_6.Enabled = True Then _chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_7.Enabled = True Then _chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_8.Enabled = True Then _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_9.Enabled = True Then _chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Checked
            If _chkTaisho_10.Enabled = True Then _chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Checked

			chk_sw = 0
			
		End If


	End Sub
	
    Private Sub chk_jType_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_jType_0.CheckedChanged
	End Sub
	
	Private Sub chk_jType_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_jType_1.CheckedChanged
	End Sub

	''' <summary>
	''' Relabels the _chkTaisho checkboxes from the change-reason masters to suit the chosen
	''' election. It uses the numeric ID stored as the item's data to find that election's ListCode
	''' in SenkyoInf.
	''' </summary>
	Private Sub Bx_senkyo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bx_senkyo.SelectedIndexChanged

		Dim SenID As String
		Dim CodeI As Integer
		Dim i As Integer
		
		Dim p_type1 As ElectionListKind
		Dim hTBL As DataTable = Nothing

		'コンボボックスのシークレットデータを抽出する選挙番号へ渡す↓
		'UPGRADE_WARNING: オブジェクト Bx_senkyo() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		'UPGRADE_WARNING: オブジェクト Bx_senkyo.ItemData() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
		SenID = VB6.GetItemData(Bx_senkyo, Bx_senkyo.SelectedIndex)
		'コンボボックスのシークレットデータを抽出する選挙番号へ渡す↑
		
		'**** 選挙マスタ読み込み ****
        For i = 0 To SenkyoInf.GetUpperBound(0)
            ' If no SenkyoInf entry has this ID, p_type1 keeps its default zero value.
            If SenkyoInf(i).ID = CInt(SenID) Then
                p_type1 = SenkyoInf(i).ListCode
                Exit For
            End If
        Next i

        '2009/02/03（表示制限のため追加）
        'マスタに入っている文字列を抽出する
        MySql = "SELECT CodeI, DataS FROM 異動事由住基マスタ "
        ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
        hTBL = AppGlobal.DB.GetDataTable(MySql)

        ' The 住基 master is read for every election kind. Codes 11, 12, 13, 14, 41 and 51 label
        ' boxes 9, 3, 4, 10, 1 and 7, and rows with any other code are skipped.
        If hTBL.Rows.Count > 0 Then
            For i = 0 To hTBL.Rows.Count - 1
                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                CodeI = DispNumber(hTBL.Rows(i).Item("CodeI"))

                ' Several rows with the same code each overwrite the label, so the last such row
                ' read sets it.
                Select Case CodeI
                    Case 11
                        ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                        _chkTaisho_9.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                    Case 12
                        ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                        _chkTaisho_3.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                    Case 13
                        ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                        _chkTaisho_4.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                    Case 14
                        ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                        _chkTaisho_10.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                    Case 41
                        ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                        _chkTaisho_1.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                    Case 51
                        ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                        _chkTaisho_7.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                End Select
            Next i
        End If


		'取り込んだ情報を選挙種類に合わせて分け、分割したものをフレームに表示。（2009/02/27）
		Select Case p_type1
			
			'地方選の名称抽出
			'UPGRADE_WARNING: オブジェクト switch の ElectionListKind.通常 の場合は False に設定されます。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2E33-455E-A2DE-6E67CB6ADA17"' をクリックしてください。
            Case ElectionListKind.通常
                ' 通常 elections label boxes 0, 2, 5, 8 and 6 from codes 21, 31, 32, 33 and 34 of
                ' the general master.
                MySql = "SELECT CodeI, DataS FROM 異動事由一般マスタ "
                ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                hTBL = AppGlobal.DB.GetDataTable(MySql)

                If hTBL.Rows.Count > 0 Then
                    For i = 0 To hTBL.Rows.Count - 1
                        '**** 入力コントロール設定 ****
                        ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                        Select Case DispNumber(hTBL.Rows(i).Item("CodeI"))
                            Case 21
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_0.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                            Case 31
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_2.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                            Case 32
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_5.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                            Case 33
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_8.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                            Case 34
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_6.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                        End Select
                    Next i
                End If

                '**** 入力コントロール設定 ****
                _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Checked
                ' Re-enables and ticks box 8, undoing the disabled state a 国民投票 selection leaves.
                _chkTaisho_8.Enabled = True

            ' For this kind, and for 海区, 財産区 and 土地改良区 below, the master is read but no label or
            ' state changes. Boxes keep the labels and box 8 the state that the previous selection
            ' gave them.
            Case ElectionListKind.農業委員会
                'コード命名ルールの仕様を要求 2009/03/02
                MySql = "SELECT CodeI, DataS FROM 異動事由農業マスタ "
                ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                hTBL = AppGlobal.DB.GetDataTable(MySql)
                If hTBL.Rows.Count > 0 Then
                End If

            Case ElectionListKind.海区
                'コード命名ルールの仕様を要求 2009/03/02
                MySql = "SELECT CodeI, DataS FROM 異動事由海区マスタ "
                ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                hTBL = AppGlobal.DB.GetDataTable(MySql)
                If hTBL.Rows.Count > 0 Then
                End If

            Case ElectionListKind.財産区
                'コード命名ルールの仕様を要求 2009/03/02
                MySql = "SELECT CodeI, DataS FROM 異動事由財産マスタ "
                ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                hTBL = AppGlobal.DB.GetDataTable(MySql)
                If hTBL.Rows.Count > 0 Then
                End If

            Case ElectionListKind.土地改良区
                'コード命名ルールの仕様を要求 2009/03/02
                MySql = "SELECT CodeI, DataS FROM 異動事由土地マスタ "
                ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                hTBL = AppGlobal.DB.GetDataTable(MySql)
                If hTBL.Rows.Count > 0 Then
                End If

            ' 国民投票 uses the same code-to-box mapping as 通常, except code 33, since box 8 is handled
            ' separately below.
            Case ElectionListKind.国民投票
                MySql = "SELECT CodeI, DataS FROM 異動事由国民マスタ "
                ''UPGRADE_WARNING: オブジェクト AppGlobal.Db.GetDataTable(MySql) の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                hTBL = AppGlobal.DB.GetDataTable(MySql)

                If hTBL.Rows.Count > 0 Then
                    For i = 0 To hTBL.Rows.Count - 1
                        '**** 入力コントロール設定 ****
                        ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                        Select Case DispNumber(hTBL.Rows(i).Item("CodeI"))
                            Case 21
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_0.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                            Case 31
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_2.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                            Case 32
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_5.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                            Case 34
                                ''UPGRADE_WARNING: オブジェクト hTBL.Rows().Item() の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
                                _chkTaisho_6.Text = DispString(hTBL.Rows(i).Item("DataS"), 1, 0)
                        End Select
                    Next i
                End If

                '**** 入力コントロール設定 ****
                _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Unchecked
                ' Box 8 is unchecked, shows a dash and is disabled, so the select-all toggle
                ' leaves it alone.
                _chkTaisho_8.Text = "－"
                _chkTaisho_8.Enabled = False

        End Select

        ' The list index can be used as the SenkyoInf index because load added the items in array
        ' order after clearing the list.
        If Bx_senkyo.SelectedIndex <> -1 Then
            'マルチウォード対応
            If AppGlobal.System.PluralWard Then
                ' In multi-ward mode, _CmbKu_0 is refilled for the kind code of the chosen
                ' election.
                Ku_Sen(_CmbKu_0, "ALL", SenkyoInf(Bx_senkyo.SelectedIndex).KindCodeString)
            End If
        End If

        hTBL.Dispose()

    End Sub

End Class
