' Keeps an in-memory table of elector counts, split into two sexes, for each election and poll
' code on one day. RefreshData builds the table: it clears old data, fetches the day's elections,
' and lists the poll codes to count. It then calls the shared count routines for every poll code
' and election pair, showing a wait panel on the owner form while it runs. GetCount and IsCount
' then search that table, but only after a refresh has succeeded and set the initialized flag.
' Dispose resets everything to the uninitialized state.
Option Explicit On 

''' <summary>
''' 票数取得管理クラスクラス
''' </summary>
Public Class ElectorCount

	''' <summary>
	''' Holds ElectorData entries, one per poll code and election pair, in the order RefreshData
	''' adds them; Nothing while uninitialized.
	''' </summary>
	Private mCountList As ArrayList = Nothing

	Private mInitialize As Boolean
	Private mExecuteDay As Date

	''' <summary>
	''' 初期化オブジェクト
	''' </summary>
	Public Sub New()
		' Reuses Dispose so a new object starts with no list, no day and Initialize False.
		Call Dispose()
	End Sub

	''' <summary>
	''' 初期化済みチェック
	''' </summary>
	Public ReadOnly Property Initialize() As Boolean
		Get
			Return mInitialize
		End Get
	End Property

	''' <summary>
	''' 選挙日取得
	''' </summary>
	Public ReadOnly Property ExecuteDay() As Date
		Get
			' Before a successful refresh this returns the default Date value, not the last
			' requested day.
			If (mInitialize) Then
				Return mExecuteDay
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' リソース解放
	''' </summary>
	Public Sub Dispose()
		mInitialize = False
		mExecuteDay = Nothing
		If (Not mCountList Is Nothing) Then
			' Each slot is cleared before Clear and the list is dropped, so GetCount must check
			' mInitialize before touching mCountList.
			For intLoopCounter As Integer = 0 To mCountList.Count - 1
				mCountList(intLoopCounter) = Nothing
			Next intLoopCounter
			mCountList.Clear()
			mCountList = Nothing
		End If
	End Sub

	''' <summary>
	''' 有権者人数取得
	''' </summary>
	''' <param name="strPollCode">投票区コード</param>
	''' <param name="intSex">性別(1:男 2:女 その他:合計)</param>
	Public Function GetCount(ByRef intElectionID As Integer, ByRef strPollCode As String, ByRef intSex As Integer) As Long
		' Returns 0 both when uninitialized and when no entry matches, so callers cannot tell a
		' missing pair from an empty one. The first entry matching both the election ID and the
		' poll code wins; intSex is passed to CountNumber, so 1 or 2 gives one count and any other
		' value gives their sum.
		If (Not mInitialize) Then Return 0
		Dim elData As ElectorData
		For intLoopCounter As Integer = 0 To mCountList.Count - 1
			elData = mCountList(intLoopCounter)
			If (elData.ElectionID = intElectionID AndAlso elData.PollCode.Equals(strPollCode)) Then
				Return elData.CountNumber(intSex)
			End If
		Next intLoopCounter
		Return 0
	End Function

	Public Function IsCount(ByRef intElectionID As Integer, ByRef strPollCode As String) As Boolean
		' Returning Nothing from a Boolean function gives False, the same result as an unmatched
		' pair.
		If (Not mInitialize) Then Return Nothing
		Dim elData As ElectorData
		For intLoopCounter As Integer = 0 To mCountList.Count - 1
			elData = mCountList(intLoopCounter)
			If (elData.ElectionID = intElectionID AndAlso elData.PollCode.Equals(strPollCode)) Then
				Return True
			End If
		Next intLoopCounter
		Return False
	End Function

	''' <summary>
	''' 現在の人数情報を更新する
	''' </summary>
	''' <param name="frmOwner">オーナーフォーム</param>
	''' <param name="dbOperate">データベース処理用クラス</param>
	''' <param name="elElection">選挙情報保持クラス</param>
	Public Sub RefreshData(ByRef frmOwner As FormBasis, ByRef dbOperate As Database, ByRef elElection As ElectionInformation, ByRef datExecuteDay As Date)
		If (dbOperate Is Nothing) Then Throw New ExceptionCommon("データベース接続用クラスが準備されていません。")
		If (Not dbOperate.IsCreated) Then Throw New ExceptionCommon("データベース接続が行われていません。")
		If (elElection Is Nothing) Then Throw New ExceptionCommon("選挙情報保持クラスが準備されていません。")

		' Clearing first means an early exit or an exception leaves the object uninitialized, so
		' lookups return 0 or False.
		Call Dispose()

		Dim elArray() As ElectionData
		elArray = elElection.GetElectionDataArray(datExecuteDay.Date)
		' With no elections on that day the method ends here, before touching the form, and
		' Initialize stays False.
		If (elArray.Length < 1) Then
			elArray = Nothing
			Exit Sub
		End If

		'フォームの状態変更
		Dim blnMainEnabled As Boolean = False
		' The form is disabled only if it was enabled, so the restore step re-enables only what
		' this method disabled.
		If (Not frmOwner Is Nothing) Then blnMainEnabled = frmOwner.Enabled
		If (blnMainEnabled) Then
			frmOwner.Enabled = False
			frmOwner.UseWaitCursor = True
			frmOwner.Cursor = Cursors.WaitCursor
		End If

		Dim pnlCaption As Panel = Nothing
		Dim lblCaption As Label = Nothing
		If (Not frmOwner Is Nothing) Then
			Dim frmBasiz As FormBasisAccept = Nothing
			If (TypeOf frmOwner Is FormBasisAccept) Then
				frmBasiz = frmOwner
			ElseIf (TypeOf frmOwner Is FormBasis And frmOwner.Name = "投票状況一覧") Then
				frmBasiz = FormBasisAccept
			End If

			If (Not frmBasiz Is Nothing) Then
				lblCaption = New Label
				lblCaption.Text = "情報の読み込み中です。しばらくお待ちください..."
				lblCaption.AutoSize = False
				lblCaption.Left = 0
				lblCaption.Top = 0
				lblCaption.Width = 500
				lblCaption.Height = 200
				lblCaption.TextAlign = ContentAlignment.MiddleCenter
				lblCaption.BackColor = frmBasiz.ThemaSubBackColor
				lblCaption.ForeColor = frmBasiz.ThemaSubForeColor

				pnlCaption = New Panel
				pnlCaption.BorderStyle = BorderStyle.FixedSingle
				pnlCaption.BackColor = lblCaption.BackColor
				pnlCaption.ForeColor = lblCaption.ForeColor
				pnlCaption.Width = lblCaption.Width
				pnlCaption.Height = lblCaption.Height
				' Centers the panel in the client area; for example, a client width of 800 gives
				' Left = 0 + (800 - 500) \ 2 = 150.
				pnlCaption.Left = frmOwner.ClientRectangle.Left + (frmOwner.ClientRectangle.Width - pnlCaption.Width) \ 2
				pnlCaption.Top = frmOwner.ClientRectangle.Top + (frmOwner.ClientRectangle.Height - pnlCaption.Height) \ 2

				pnlCaption.Controls.Add(lblCaption)
				frmOwner.Controls.Add(pnlCaption)
				pnlCaption.BringToFront()

				' Lets the new panel paint before the long database work blocks the message loop.
				Application.DoEvents()
				frmOwner.Cursor = Cursors.WaitCursor
			End If
		End If

		Dim execMessage As MessageDialogErrorException = Nothing
		Dim drMoveData As DataTable = Nothing
		Dim drCamera As DataTable = Nothing
		Dim arlKouho As ArrayList = Nothing
		Dim strSQL As String = String.Empty
		' Created before the Try so results can build up; on failure the Dispose call before the
		' rethrow discards partial results.
		mCountList = New ArrayList

		Dim strForPollsCode As String = String.Empty
		' A terminal in SPECIFIC mode counts only its own poll code instead of every code found in
		' the elector register.
		If (Not AppGlobal.Terminal Is Nothing) Then
			If (AppGlobal.Terminal.ModeKind = TerminalModeKind.SPECIFIC) Then
				strForPollsCode = AppGlobal.Terminal.PollsCode
			End If
		End If

		Dim datExecuteDayBase As Date
		Try
			'投票区の一覧を取得する
			arlKouho = New ArrayList
			If (0 < strForPollsCode.Length) Then
				arlKouho.Add(strForPollsCode)
			Else
				strSQL = "SELECT DISTINCT [投票区コード] FROM [選挙人台帳] " & _
								"  ORDER BY [投票区コード] ASC;"
				drCamera = dbOperate.GetDataTable(strSQL)
				For intPollSCounter As Integer = 0 To drCamera.Rows.Count - 1
					arlKouho.Add(getString(drCamera.Rows(intPollSCounter).Item("投票区コード")))
				Next
				drCamera.Dispose()
				drCamera = Nothing
				strSQL = String.Empty
			End If

			'選挙毎に集計
			For intLoopCounter As Integer = 0 To arlKouho.Count - 1
				strForPollsCode = arlKouho(intLoopCounter)

				'対象となる投票区の人数を画面表示
				Dim strPollsCodeTemp As String = String.Empty
				Dim strNextPollsCodeTemp As String = String.Empty
				' Only the first iteration fills these two codes, with the first code and the last
				' one in the list; every later poll code passes empty strings to
				' GET_MOVEDATA_GLOBAL.
				If (intLoopCounter = 0) Then
					strPollsCodeTemp = strForPollsCode
					If (1 < arlKouho.Count) Then
						strNextPollsCodeTemp = arlKouho(arlKouho.Count - 1)
					End If
				End If

				For intELCounter As Integer = 0 To elArray.Count - 1
					Dim strExecuteID As String = elArray(intELCounter).ID.ToString()
					Call GET_MOVEDATA_GLOBAL(strExecuteID, elArray(intELCounter).ListCode, elArray(intELCounter).ExecuteDay, strPollsCodeTemp, strNextPollsCodeTemp, drMoveData)

					' Keeps the first election's day as a fallback when the caller passes the
					' default Date.
					datExecuteDayBase = elArray(0).ExecuteDay

					' Brings the form forward and pumps messages between the long calls so the
					' window keeps repainting.
					If (Not frmOwner Is Nothing) Then
						frmOwner.BringToFront()
						Application.DoEvents()
						frmOwner.Cursor = Cursors.WaitCursor
					End If

					' Results taken with 1 and 2 are stored as the first and second counts, which
					' CountNumber returns for kinds 1 and 2.
					Dim lngManCount As Long = K_TOUJITU_YUKEN_GLOBAL(elArray(intELCounter).WorkKindCode, strForPollsCode, 1, "2", strExecuteID, elArray(intELCounter).ListCode, elArray(intELCounter).ExecuteDay, drMoveData, False)
					Dim lngLadyCount As Long = K_TOUJITU_YUKEN_GLOBAL(elArray(intELCounter).WorkKindCode, strForPollsCode, 2, "2", strExecuteID, elArray(intELCounter).ListCode, elArray(intELCounter).ExecuteDay, drMoveData, False)

					If (Not frmOwner Is Nothing) Then
						frmOwner.BringToFront()
						Application.DoEvents()
						frmOwner.Cursor = Cursors.WaitCursor
					End If

					' For the 県政 work kind, extra counts are added to both figures when the
					' TransPrefAddVoter setting is VOTED_ADD or ALWAYS_ADD.
					If (elArray(intELCounter).WorkKindCode = ElectionWorkKind.県政 And (AppGlobal.System.TransPrefAddVoter = TransPrefAddVoterKind.VOTED_ADD Or AppGlobal.System.TransPrefAddVoter = TransPrefAddVoterKind.ALWAYS_ADD)) Then
						lngManCount += K_TOUJITU_TEN_GLOBAL(intELCounter, strForPollsCode, 1, strExecuteID, elArray(intELCounter).ListCode, elArray(intELCounter).ExecuteDay, drMoveData, False, True)
						lngLadyCount += K_TOUJITU_TEN_GLOBAL(intELCounter, strForPollsCode, 2, strExecuteID, elArray(intELCounter).ListCode, elArray(intELCounter).ExecuteDay, drMoveData, False, True)
						If (Not frmOwner Is Nothing) Then
							frmOwner.BringToFront()
							Application.DoEvents()
							frmOwner.Cursor = Cursors.WaitCursor
						End If
					End If

					' Adds one entry per poll code and election, so the table holds (number of
					' poll codes) × (number of elections) entries.
					mCountList.Add(New ElectorData(elArray(intELCounter).ID, elArray(intELCounter).ExecuteDay, strForPollsCode, lngManCount, lngLadyCount))
				Next intELCounter
			Next intLoopCounter

		Catch exComon As MessageDialogErrorException
			' Keeps the exception, rather than throwing at once, so cleanup and the form restore
			' run first.
			execMessage = exComon
		Catch exCommon As Exception
			execMessage = New ExceptionCommon(exCommon.Message, exCommon)

		Finally
			' Runs on both success and failure, so tables and working lists are always released.
			If (Not drMoveData Is Nothing) Then
				drMoveData.Dispose()
				drMoveData = Nothing
			End If
			If (Not drCamera Is Nothing) Then
				drCamera.Dispose()
				drCamera = Nothing
			End If
			If (Not arlKouho Is Nothing) Then
				arlKouho.Clear()
				arlKouho = Nothing
			End If
			If (Not elArray Is Nothing) Then
				For intLoopCounter As Integer = 0 To elArray.Length - 1
					elArray(intLoopCounter) = Nothing
				Next intLoopCounter
				elArray = Nothing
			End If
		End Try

		' The panel exists only when a FormBasisAccept was resolved, so this check matches the
		' creation path.
		If (Not frmOwner Is Nothing) Then
			If (Not pnlCaption Is Nothing) Then
				pnlCaption.Controls.Remove(lblCaption)
				lblCaption.Dispose()
				lblCaption = Nothing

				frmOwner.Controls.Remove(pnlCaption)
				pnlCaption.Dispose()
				pnlCaption = Nothing
			End If
		End If

		'フォームの状態を復元する
		If (blnMainEnabled) Then
			frmOwner.Cursor = Cursors.Default
			frmOwner.UseWaitCursor = False
			frmOwner.Enabled = True
		End If

		' Rethrows only after the form is re-enabled, so a failure never leaves the owner locked
		' with a wait cursor.
		If (Not execMessage Is Nothing) Then
			Call Dispose()

			Throw execMessage
		End If

		' Compares against the default Date; a caller passing that value gets the first election's
		' date instead.
		If (datExecuteDay <> Nothing) Then
			mExecuteDay = datExecuteDay.Date
		Else
			mExecuteDay = datExecuteDayBase.Date
		End If
		mInitialize = True
	End Sub

	Private Function getString(ByRef objValue As Object) As String
		' Database nulls become an empty string. Values CStr cannot convert fall back to ToString
		' with trimming, while values CStr converts are not trimmed.
		If (IsDBNull(objValue)) Then Return String.Empty
		Try
			Return CStr(objValue)
		Catch exCommon As Exception
			Return objValue.ToString.Trim
		End Try
	End Function

	''' <summary>
	''' 選挙人個人票数保持クラスクラス
	''' </summary>
	Private Class ElectorData
		Private mElectionID As Integer
		Private mExecuteDay As Date
		Private mPollCode As String
		Private mCountNumber() As Long

		Public Sub New(ByRef intElectionID As Integer, ByRef datExecuteDay As Date, ByRef strPollCode As String, ByRef lngCountM As Long, ByRef lngCountF As Long)
			mElectionID = intElectionID
			mExecuteDay = datExecuteDay
			mPollCode = strPollCode
			' Index 0 holds the count passed first and index 1 the count passed second.
			mCountNumber = New Long() {lngCountM, lngCountF}
		End Sub

		Public ReadOnly Property ElectionID() As Integer
			Get
				Return mElectionID
			End Get
		End Property

		Public ReadOnly Property ExecuteDay() As Date
			Get
				Return mExecuteDay
			End Get
		End Property

		Public ReadOnly Property PollCode() As String
			Get
				Return mPollCode
			End Get
		End Property

		Public Function CountNumber(ByRef intKind As Integer) As Long
			Select Case intKind
				Case 1
					Return mCountNumber(0)
				Case 2
					Return mCountNumber(1)
				Case Else
					' Any kind other than 1 or 2 returns the sum; for example, counts 120 and 130
					' with kind 0 give 250.
					Return mCountNumber(0) + mCountNumber(1)
			End Select
		End Function
	End Class

End Class
