' Drives a Windows Forms screen that picks movement records and either prints them as a report or
' exports per-key counts to CSV. Check-box handlers keep the filter options consistent with each
' other, and Command2_Click checks the choices, rebuilds a working Access file from a template,
' fills it through Get_PrintData and passes it to AcPrint or Excel_go. The three print buttons
' share one handler, which tells them apart by the sender. State shared with the rest of the class
' includes frm_sw, errorNo, MySql, mDatabase and the adapter fields, and errorNo must be raised
' before each stage so the Catch block reports the right step. Holding Ctrl relabels _Command2_1,
' which changes the report Command2_Click chooses.
Option Strict Off
Option Explicit On
Partial Public Class _06_異動者一覧
	Inherits 帳票_Basis
	
	
	''' <summary>
	''' Returns True as soon as any reason code of pData matches a code tied to a checked
	''' _chkTaisho_0 to _chkTaisho_10 box, and False when nothing matches or every box is clear.
	''' Codes are compared as strings, so "21" matches CStr(21) but "021" would not. Example: with
	''' codes {"12","41"} and only _chkTaisho_1 checked, index 0 matches nothing and index 1 matches
	''' "41", so the result is True.
	''' </summary>
	Private Function CheckMoveData(ByVal pData As 異動者) As Boolean
		
		CheckMoveData = False
		
		Dim Cnt As Integer
		
		' An array with upper bound -1 skips the loop and leaves the False set above.
		For Cnt = 0 To pData.異動事由コード.GetUpperBound(0)
			
			If _chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(21) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Checked Then
				' This one box accepts three codes; every other box maps to a single code.
				If pData.異動事由コード(Cnt) = CStr(41) Or pData.異動事由コード(Cnt) = CStr(42) Or pData.異動事由コード(Cnt) = CStr(43) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(31) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(12) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(13) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(32) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(34) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(51) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(33) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(11) Then
					CheckMoveData = True
					Exit For
				End If
			End If
			If _chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Checked Then
				If pData.異動事由コード(Cnt) = CStr(14) Then
					CheckMoveData = True
					Exit For
				End If
			End If
		Next 
		
	End Function
	
	''' <summary>
	''' Focus moves only after Activated has set frm_sw to 1, so selection changes made before the
	''' form is first activated leave focus alone.
	''' </summary>
	Private Sub Bx_basyo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Bx_basyo.SelectedIndexChanged
		If frm_sw = 1 Then
			_i_day_0.Focus()
		End If
	End Sub
	
	Private Sub Bx_basyo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Bx_basyo.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' Enter (key code 13) moves the user on to the first date field.
		If KeyCode = 13 Then
			_i_day_0.Focus()
		End If
	End Sub
	
	''' <summary>
	''' _chk_opt_2 and _chk_opt_3 lock each other out and clear _chk_opt_0 and _chk_opt_1. Setting
	''' those states raises this handler again, but while the same box stays checked it lands in the
	''' same branch. Clearing both 2 and 3 re-enables all four boxes.
	''' </summary>
	Private Sub chk_opt_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chk_opt_2.CheckStateChanged, _chk_opt_3.CheckStateChanged, _chk_opt_1.CheckStateChanged, _chk_opt_0.CheckStateChanged
		If _chk_opt_2.CheckState = System.Windows.Forms.CheckState.Checked Then
			_chk_opt_0.Enabled = False
			_chk_opt_1.Enabled = False
			_chk_opt_3.Enabled = False
			_chk_opt_0.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chk_opt_1.CheckState = System.Windows.Forms.CheckState.Unchecked
		ElseIf _chk_opt_3.CheckState = System.Windows.Forms.CheckState.Checked Then 
			_chk_opt_0.Enabled = False
			_chk_opt_1.Enabled = False
			_chk_opt_2.Enabled = False
			_chk_opt_0.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chk_opt_1.CheckState = System.Windows.Forms.CheckState.Unchecked
		Else
			_chk_opt_0.Enabled = True
			_chk_opt_1.Enabled = True
			_chk_opt_2.Enabled = True
			_chk_opt_3.Enabled = True
		End If
	End Sub
	
	Private Sub chk19_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chk19.CheckStateChanged
		If chk19.CheckState = System.Windows.Forms.CheckState.Checked Then
			
			' chk20 to chk22 are cleared first because their handlers can call Zok_Checked(False),
			' which re-checks and re-enables _chkTaisho_0 to _chkTaisho_10. The lines that follow
			' then override that.
			chk20.CheckState = System.Windows.Forms.CheckState.Unchecked
			chk20.Enabled = False
			chk21.CheckState = System.Windows.Forms.CheckState.Unchecked
			chk21.Enabled = False
			chk22.CheckState = System.Windows.Forms.CheckState.Unchecked
			chk22.Enabled = False
			
			_chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_0.Enabled = False
			_chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_1.Enabled = False
			_chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_2.Enabled = False
			_chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_3.Enabled = False
			_chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_4.Enabled = False
			_chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_5.Enabled = False
			_chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_6.Enabled = False
			_chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_7.Enabled = False
			_chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_8.Enabled = False
			_chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_9.Enabled = False
			_chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_10.Enabled = False
			_chkTaisho_11.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_11.Enabled = False
			' Both correction types are forced on and locked, so the check in Command2_Click that
			' at least one is chosen always passes in this mode.
			chk_jType_0.CheckState = System.Windows.Forms.CheckState.Checked
			chk_jType_0.Enabled = False
			chk_jType_1.CheckState = System.Windows.Forms.CheckState.Checked
			chk_jType_1.Enabled = False
			
			'20020729
			_chk_opt_0.Enabled = False
			_chk_opt_0.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chk_opt_1.Enabled = False
			_chk_opt_1.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chk_opt_2.Enabled = False
			_chk_opt_2.CheckState = System.Windows.Forms.CheckState.Unchecked
			
			' Mode chk19 fixes the day option to _opt_day_1 and relabels the frame. The Else
			' branch restores the other caption but leaves the chosen option as it is.
			Frame2.Text = "誕生日を迎える日"
			_opt_day_0.Enabled = False
			_opt_day_1.Enabled = False
			_opt_day_2.Enabled = False
			_opt_day_1.Checked = True
			
		Else
			_chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_0.Enabled = True
			_chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_1.Enabled = True
			_chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_2.Enabled = True
			_chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_3.Enabled = True
			_chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_4.Enabled = True
			_chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_5.Enabled = True
			_chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_6.Enabled = True
			_chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_7.Enabled = True
			_chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_8.Enabled = True
			_chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_9.Enabled = True
			_chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_10.Enabled = True
			_chkTaisho_11.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_11.Enabled = True
			chk_jType_0.CheckState = System.Windows.Forms.CheckState.Checked
			chk_jType_0.Enabled = True
			chk_jType_1.CheckState = System.Windows.Forms.CheckState.Checked
			chk_jType_1.Enabled = True
			
			'20020729
			If _chk_opt_3.CheckState <> System.Windows.Forms.CheckState.Checked Then
				_chk_opt_0.Enabled = True
				_chk_opt_1.Enabled = True
				_chk_opt_2.Enabled = True
			End If
			
			Frame2.Text = "異動日(修正日）"
			_opt_day_0.Enabled = True
			_opt_day_1.Enabled = True
			_opt_day_2.Enabled = True
			
			chk20.Enabled = True
			chk21.Enabled = True
			chk22.Enabled = True
			
		End If
	End Sub
	
	''' <summary>
	''' chk20, chk21 and chk22 behave like a radio group that can be empty. Example: checking chk21
	''' while chk20 is set clears chk20, and chk20's handler then sees chk21 checked and skips the
	''' restore. The targets are restored only when the last of the three is cleared.
	''' </summary>
	Private Sub chk20_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chk20.CheckStateChanged
		If chk20.CheckState = System.Windows.Forms.CheckState.Checked Then
			chk21.CheckState = System.Windows.Forms.CheckState.Unchecked
			chk22.CheckState = System.Windows.Forms.CheckState.Unchecked
			Call Zok_Checked(True)
		ElseIf chk21.CheckState = System.Windows.Forms.CheckState.Unchecked And chk22.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			
			'検索対象リストの使用可・不可をもとにもどす
			Call Zok_Checked(False)
		End If
	End Sub
	
	Private Sub chk21_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chk21.CheckStateChanged
		If chk21.CheckState = System.Windows.Forms.CheckState.Checked Then
			chk20.CheckState = System.Windows.Forms.CheckState.Unchecked
			chk22.CheckState = System.Windows.Forms.CheckState.Unchecked
			Call Zok_Checked(True)
		ElseIf chk20.CheckState = System.Windows.Forms.CheckState.Unchecked And chk22.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			'検索対象リストの使用可・不可をもとにもどす
			Call Zok_Checked(False)
		End If
	End Sub
	
	Private Sub chk22_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chk22.CheckStateChanged
		If chk22.CheckState = System.Windows.Forms.CheckState.Checked Then
			chk20.CheckState = System.Windows.Forms.CheckState.Unchecked
			chk21.CheckState = System.Windows.Forms.CheckState.Unchecked
			Call Zok_Checked(True)
		ElseIf chk20.CheckState = System.Windows.Forms.CheckState.Unchecked And chk21.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			
			'検索対象リストの使用可・不可をもとにもどす
			Call Zok_Checked(False)
		End If
	End Sub
	
	''' <summary>
	''' True clears and locks target boxes 0 to 10, clears chk19 and locks both correction types on.
	''' False re-checks and re-enables the same boxes. _chkTaisho_11 is not touched in either case.
	''' </summary>
	Private Sub Zok_Checked(ByVal pCheckState As Boolean)
		If pCheckState Then
			_chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Unchecked
			_chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Unchecked
			
			_chkTaisho_0.Enabled = False
			_chkTaisho_1.Enabled = False
			_chkTaisho_2.Enabled = False
			_chkTaisho_3.Enabled = False
			_chkTaisho_4.Enabled = False
			_chkTaisho_5.Enabled = False
			_chkTaisho_6.Enabled = False
			_chkTaisho_7.Enabled = False
			_chkTaisho_8.Enabled = False
			_chkTaisho_9.Enabled = False
			_chkTaisho_10.Enabled = False
			
			' Clearing chk19 may raise its handler, whose Else branch re-checks all target boxes,
			' so the correction-type lines come after it.
			chk19.CheckState = System.Windows.Forms.CheckState.Unchecked
			chk_jType_0.CheckState = System.Windows.Forms.CheckState.Checked
			chk_jType_0.Enabled = False
			chk_jType_1.CheckState = System.Windows.Forms.CheckState.Checked
			chk_jType_1.Enabled = False
		Else
			_chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Checked
			_chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Checked
			
			_chkTaisho_0.Enabled = True
			_chkTaisho_1.Enabled = True
			_chkTaisho_2.Enabled = True
			_chkTaisho_3.Enabled = True
			_chkTaisho_4.Enabled = True
			_chkTaisho_5.Enabled = True
			_chkTaisho_6.Enabled = True
			_chkTaisho_7.Enabled = True
			_chkTaisho_8.Enabled = True
			_chkTaisho_9.Enabled = True
			_chkTaisho_10.Enabled = True
			
			chk_jType_0.CheckState = System.Windows.Forms.CheckState.Checked
			chk_jType_0.Enabled = True
			chk_jType_1.CheckState = System.Windows.Forms.CheckState.Checked
			chk_jType_1.Enabled = True
			
		End If
	End Sub
	
	''' <summary>
	''' hantei records which button was pressed: 0, 1 or 2. Button 2 takes the CSV export path, and
	''' the other two are passed on to AcPrint.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_1.Click, _Command2_0.Click, _Command2_2.Click
		Dim hantei As Short
		Try 
			
			If eventSender.Equals(_Command2_0) Then
				hantei = 0
			ElseIf eventSender.Equals(_Command2_1) Then 
				hantei = 1
			ElseIf eventSender.Equals(_Command2_2) Then 
				hantei = 2
			End If
			
			'処理対照項目が指定されていない場合の処理
			If _chkTaisho_0.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_1.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_2.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_3.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_4.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_5.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_6.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_7.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_8.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_9.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_10.CheckState = System.Windows.Forms.CheckState.Unchecked And _chkTaisho_11.CheckState = System.Windows.Forms.CheckState.Unchecked And chk19.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				' Reached when every target box and chk19 are clear, so there would be nothing to
				' select.
				ShowInformationBox(Me, "処理対照情報が有りません。")
				Exit Sub
			End If
			
			If chk_jType_0.CheckState = System.Windows.Forms.CheckState.Unchecked And chk_jType_1.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				
				ShowInformationBox(Me, "修正区分が選択されていません。")
				Exit Sub
			End If
			
			' The form is disabled for the whole run. Each exit from the Try block below either
			' re-enables it explicitly or falls through to the line after End Try.
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			Me.Enabled = False
			' errorNo marks the current stage for the Catch block. Stage 1 covers the file copy,
			' opening the connection and Get_PrintData until the value is changed.
			errorNo = 1
			
			Dim intCount As Integer
			
			PrnDbName = My.Application.Info.DirectoryPath & "\" & "tellaclp.mdb" '印刷用MDB
			
			' Any existing working file is deleted and the template copied again, so every run
			' starts from an empty template. A missing template makes FileCopy throw under stage
			' 1.
			If Dir(PrnDbName, FileAttribute.Normal) <> "" Then '作業用テーブルが存在する場合は，削除
				Kill(PrnDbName) '「一覧Temp」テーブルの削除
			End If
			FileCopy(My.Application.Info.DirectoryPath & "\RPT\" & "printdborg1.mdb", PrnDbName) '雛型テーブルをコピー
			
			mDatabase = New clsOperateMDB
			mDatabase.OpenConnection((PrnDbName))
			' The returned row count decides between the "no data" message and printing.
			intCount = Get_PrintData() '印刷データを作成する
			
			If intCount = 0 Then '一件もない場合は，修正区分に該当なし
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
				job_msg.Text = "印刷の対象となるデータは有りませんでした。"
				job_msg.Refresh()
				j_bar.Value = 0
				
				'ワークテーブルを閉じる
				mDatabase.mConnection.Close()
				
				' Exit Sub inside Try skips the re-enable after End Try, so it has to be done
				' here.
				Me.Enabled = True
				Exit Sub
			End If
			
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
			j_bar.Value = 0
			job_msg.Text = "転送中・・・"
			job_msg.Refresh()
			' From here any failure is reported as a printing error, and the connection is closed.
			errorNo = 4
			
			' Button 2 writes counts to a CSV file instead of running a report.
			If hantei = 2 Then '投票所管理人
				Excel_go()
				_Command2_1.Text = "プレビュー"
				
				'ワークテーブルを閉じる
				job_msg.Text = "" '"転送中・・・" を消す
				job_msg.Refresh()
				
				'ワークテーブルを閉じる
				mDatabase.mConnection.Close()
				
			Else
				' The Ctrl label takes priority over every check box. chk20, chk21 and chk22 all
				' use the same report name, and the default report applies when none of the
				' options is set.
				If _Command2_1.Text = "転出先宛名" Then
					'転出先宛名印刷
					If AcPrint("06_異動者ラベルnew", hantei, 1) Then
					End If
				ElseIf chk_ido.CheckState = System.Windows.Forms.CheckState.Checked Then 
					If AcPrint("06_異動者一覧_投票区", hantei, 1) Then
					End If
				ElseIf chk20.CheckState = System.Windows.Forms.CheckState.Checked Then 
					'属性一覧
					If AcPrint("06_属性一覧", hantei, 1) Then
					End If
				ElseIf chk21.CheckState = System.Windows.Forms.CheckState.Checked Then 
					'生年月日一覧
					If AcPrint("06_属性一覧", hantei, 1) Then
					End If
				ElseIf chk22.CheckState = System.Windows.Forms.CheckState.Checked Then 
					'登録日一覧
					If AcPrint("06_属性一覧", hantei, 1) Then
					End If
				Else 
					AcPrint("06_異動者一覧", hantei, 1)
				End If
				' Puts back the label in case Ctrl was released while printing was running.
				_Command2_1.Text = "プレビュー"
				
				'ワークテーブルを閉じる
				job_msg.Text = "" '"転送中・・・" を消す
				job_msg.Refresh()
				
				'ワークテーブルを閉じる
				mDatabase.mConnection.Close()
			End If
			
		Catch excep As Exception
			
			' Stage 1 closes no connection, because the failure may come before OpenConnection has
			' run.
			If errorNo = 1 Then
				ShowErrorBox(AppGlobal.User, "印刷用MDB操作中にエラーが発生しました。", excep)
			End If
			If errorNo = 2 Then
				' The failing SQL text is added to the error box only when MySql holds some.
				If MySql <> "" Then
					ShowErrorBox(AppGlobal.User, "印刷データ取得中にエラーが発生しました。", excep, MySql)
				Else
					ShowErrorBox(AppGlobal.User, "印刷データ取得中にエラーが発生しました。", excep)
				End If
				
				'ワークテーブルを閉じる
				mDatabase.mConnection.Close()
			End If
			If errorNo = 3 Then
				ShowErrorBox(AppGlobal.User, "印刷データ書込み中にエラーが発生しました。", excep)
				
				'ワークテーブルを閉じる
				mDatabase.mConnection.Close()
			End If
			If errorNo = 4 Then
				ShowErrorBox(AppGlobal.User, "印刷処理中にエラーが発生しました。", excep)
				
				'ワークテーブルを閉じる
				mDatabase.mConnection.Close()
			End If
		End Try
		' Runs after normal completion or after the Catch block, but not after the Exit Sub lines
		' inside Try.
		Me.Enabled = True
	End Sub
	
	''' <summary>
	''' Builds a table stBu with one key per column-1 slot, holding the key in row 0, the "男" count
	''' in row 1 and the other count in row 2. It fills the table from the master list and the
	''' grouped working data, then writes it to a CSV file the user names.
	''' </summary>
	Private Sub Excel_go()
		
		Dim sSfilename, sSfilename2 As String
		Dim I, J As Short
		
		Dim str As String
		Dim stBu(2, 400) As String
		sSfilename = "" : sSfilename2 = ""
		
		Dim sqlCmd As System.Data.OleDb.OleDbCommand
		Dim dt As System.Data.DataTable = Nothing
		
		MySql = "SELECT * FROM 投票区マスタ"
		' Tab 0 filters by the text range _i_tok_0 to _i_tok_1, with quotes doubled. Otherwise
		' MakeTok supplies an IN list, and an empty list means no filter at all.
		If SSTab2.SelectedIndex = 0 Then
			MySql = MySql & " where (c_key >= '" & Replace(_i_tok_0.Text, "'", "''") & "'"
			MySql = MySql & " and c_key <= '" & Replace(_i_tok_1.Text, "'", "''") & "')"
		Else
			str = MakeTok(_CmbKu_0, _CmbKu_1)
			If str <> "" Then
				MySql = MySql & " where c_key IN (" & str & ")"
			End If
		End If
		MySql = MySql & " ORDER BY c_key;"
		dt = AppGlobal.DB.GetDataTable(MySql)
		' Keys are stored from index 1 up. The first empty key ends every later scan, so at most
		' 400 keys are used.
		For I = 1 To dt.Rows.Count
			stBu(0, I) = DispString(dt.Rows(I - 1).Item("c_key"), 1, 0)
		Next 
		
		job_msg.Text = " データ格納中・・・" : j_bar.Value = 0
		F_TEMP_TBL = "lp_MOV"
		' Each group is one key and sex pair with its row count from the working table lp_MOV.
		MySql = "SELECT DISTINCT lp_tok, lp_sex, COUNT(*) AS CNT FROM " & F_TEMP_TBL
		MySql = MySql & " GROUP BY lp_tok, lp_sex;"
		' Clearing first keeps rows from an earlier fill from piling up when mDataTable already
		' refers to this table.
		mDataTable.Clear()
		sqlCmd = New System.Data.OleDb.OleDbCommand(MySql, mDatabase.mConnection)
		mAdapter.SelectCommand = sqlCmd
		mAdapter.Fill(mDataSet, F_TEMP_TBL)
		mDataTable = mDataSet.Tables(F_TEMP_TBL)
		' The bar maximum is set only when there are rows. The value then rises by one per group.
		If mDataTable.Rows.Count <> 0 Then j_bar.Maximum = mDataTable.Rows.Count + 1
		For J = 0 To mDataTable.Rows.Count - 1
			For I = 1 To 400
				If stBu(0, I) = "" Then Exit For
				If stBu(0, I) = DispString(mDataTable.Rows(J).Item("lp_tok"), 1, 0) Then
					' Any sex value other than "男" goes to row 2. Example: groups (A, 男, 5) and
					' (A, 女, 3) give the CSV line "A,5,3", and a key with no groups gives "B,,".
					If DispString(mDataTable.Rows(J).Item("lp_sex"), 1, 0) = "男" Then
						stBu(1, I) = DispString(mDataTable.Rows(J).Item("CNT"), 1, 0)
					Else
						stBu(2, I) = DispString(mDataTable.Rows(J).Item("CNT"), 1, 0)
					End If
				End If
			Next 
			j_bar.Value = j_bar.Value + 1
		Next 
		sqlCmd.Dispose()
		job_msg.Text = " "
		
		'ファイル名をユーザーに指定してもらう。
		cdlgSaveSave.InitialDirectory = My.Application.Info.DirectoryPath
		cdlgSaveSave.FileName = "異動数.CSV"
		' Cancelling the dialog returns without writing. The caller then carries on and closes the
		' connection.
		If cdlgSaveSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
		If Err.Number = 0 Then
			sSfilename = cdlgSaveSave.FileName
			sSfilename2 = cdlgSaveSave.FileName
		End If
		
		' Output mode replaces any existing file, and the fixed file number 1 is freed again by
		' FileClose.
		FileOpen(1, Trim(sSfilename), OpenMode.Output)
		For I = 1 To 400
			If stBu(0, I) = "" Then Exit For
			PrintLine(1, stBu(0, I) & "," & stBu(1, I) & "," & stBu(2, I))
		Next 
		FileClose(1)
		
		Call ShowInformationBox(Me, "抽出処理を終了いたしました。" & vbCrLf & sSfilename)
		Exit Sub
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Sets the flag Bx_basyo_SelectedIndexChanged checks before moving focus.
	''' </summary>
	Private Sub snklp_u020_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		frm_sw = 1
	End Sub
	
	Private Sub snklp_u020_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' While Ctrl (key code 17) is held, _Command2_1 carries the forwarding-address label that
		' Command2_Click checks when choosing the report.
		If KeyCode = 17 Then 'Ctrlキー
			_Command2_1.Image = Image6.Image
			_Command2_1.Text = "転出先宛名"
		End If
	End Sub
	
	Private Sub snklp_u020_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
		
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' Releasing Ctrl restores the preview image and label, so the default report choice
		' applies again.
		If KeyCode = 17 Then 'Ctrlキー
			_Command2_1.Image = Image5.Image
			_Command2_1.Text = "プレビュー"
		End If
	End Sub
End Class
