' Fills the detail panel of the acceptance form from one voter row, that voter's change rows and
' that voter's ticket rows. The ticket list and the change list are each built as dated text lines
' in an ArrayList and then bound to their list boxes. The change list also gets a text colour and
' a horizontal scroll width. Any exception is reported in an error box and makes the function
' return False.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class FormBasisAccept
	Inherits FormBasisAcceptBase

	'有権者詳細データを表示する
	Private Function showDataDetails(ByRef datVoter As DataRow, ByRef datChanges As DataTable, ByRef datTicket As DataTable) As Boolean
		' The function returns True unless the Catch block runs and sets it to False.
		showDataDetails = True
		Try
			Dim strThisDate As String
			Dim typDate As Date
			Dim strThisItem As String
			' This placeholder is a run of asterisks as long as FORMAT_DAY_LIST, so an undated
			' line lines up with the dated lines in the list boxes.
			Dim strEmpty As String = String.Empty.PadLeft(FORMAT_DAY_LIST.Length, "*")

			'属性等
			Me.LblAttribute.Text = Me.GetString(datVoter("選挙人属性"))

			Me.LblHomeDeputy.Text = Me.GetString(datVoter("在宅代理補助者氏名"))

			'在宅代理補助者表示
			If Me.GetString(datVoter("選挙人属性")).Equals("4") Then
				' The attribute label and helper name are always filled. The panel is shown only
				' when the voter's attribute "4" is also one of the two search attributes;
				' otherwise the label just gets a hand cursor.
				If Me.SEARCH_選挙人属性1.Equals("4") Or Me.SEARCH_選挙人属性2.Equals("4") Then
					Me.PnlHomeDeputy.Visible = True
				Else
					Me.LblAttribute.Cursor = System.Windows.Forms.Cursors.Hand
				End If
			End If

			'投票券状況の表示
			Dim arrTicket As ArrayList
			' Only the first ticket row is read. With no ticket rows, LstTicketState is left as it
			' was.
			If datTicket.Rows.Count > 0 Then
				arrTicket = New ArrayList
				'発行理由・日付の一致するものを探す

				If Me.GetString(datTicket.Rows(0)("入場券再発行理由")).Length > 0 Then
					'再発行あり
					typDate = Me.GetDate(datTicket.Rows(0)("入場券再発行日"))
					' A date not later than Date.MinValue counts as missing, so the reissue line
					' starts with the asterisk placeholder.
					If typDate > Date.MinValue Then
						strThisDate = AppGlobal.Format.ToJP(typDate, FORMAT_DAY_LIST)
					Else
						strThisDate = strEmpty
					End If
					strThisItem = Me.GetString(datTicket.Rows(0)("入場券再発行理由T"))

					arrTicket.Add(strThisDate & " " & "再発行(" & strThisItem & ")")
				End If

				typDate = Me.GetDate(datTicket.Rows(0)("問い合わせ日"))
				' An inquiry line is added only when it has a real date. It is never shown with
				' the placeholder.
				If typDate > Date.MinValue Then
					strThisDate = AppGlobal.Format.ToJP(typDate, FORMAT_DAY_LIST)
					arrTicket.Add(strThisDate & " " & "問い合わせ")
				End If

				'返戻
				If Me.GetString(datTicket.Rows(0)("入場券返送理由")).Length > 0 Then
					'返戻
					typDate = Me.GetDate(datTicket.Rows(0)("入場券返送日"))
					If typDate > Date.MinValue Then
						strThisDate = AppGlobal.Format.ToJP(typDate, FORMAT_DAY_LIST)
					Else
						strThisDate = strEmpty
					End If
					strThisItem = Me.GetString(datTicket.Rows(0)("入場券返送理由T"))

					'返送は必ず日付つきで出る
					If strThisDate <> String.Empty.PadLeft(FORMAT_DAY_LIST.Length, "*") Then
						arrTicket.Add(strThisDate & " " & "返戻(" & strThisItem & ")")
					End If
				End If

				'並び替え
				arrTicket.Sort()

				' The lines are sorted as strings just before this binding, so their leading date
				' text sets the display order.
				Me.LstTicketState.DataSource = arrTicket

			End If

			'生住所：表示するかどうか判断する
			Dim strZip As String
			Dim strAddress1 As String
			Dim strAddress2 As String
			Dim blnShowAddress As Boolean
			Dim strIndent As String
			Dim intThisIndex As Integer
			Dim intThisItem As Integer
			If datChanges.Rows.Count > 0 Then
				'郵便番号・住所が一つも存在していないか？

				strZip = Me.GetString(datVoter("異動先郵便番号")).Trim
				' A zip code with no hyphen and 5 or 7 characters gets a hyphen after the third
				' character, for example "1234567" becomes "123-4567". Other lengths are kept as
				' they are.
				If strZip.IndexOf("-"c) < 0 Then
					Select Case strZip.Length
						Case 5, 7
							strZip = strZip.Substring(0, 3) & "-" & strZip.Substring(3, strZip.Length - 3)
					End Select
				End If
				strAddress1 = Me.GetString(datVoter("異動先住所１")).Trim
				strAddress2 = Me.GetString(datVoter("異動先住所２")).Trim
				blnShowAddress = False
				If strZip.Length > 0 Or strAddress1.Length > 0 Or strAddress2.Length > 0 Then
					blnShowAddress = True
				End If


				'異動を表示
				Dim arrChanges As ArrayList
				arrChanges = New ArrayList
				' The colour starts as PERSONAL_CHANGE_CANVOTE. Once one change matches a listed
				' deletion or addition code, the guard below stops further checks, and that one
				' change colours the whole list.
				Dim colorNow As Color = PERSONAL_CHANGE_CANVOTE
				For intThisIndex = 0 To datChanges.Rows.Count - 1
					'異動年月日あり
					strThisDate = Me.GetDateIntJP(datChanges.Rows(intThisIndex)("異動日"), FORMAT_DAY_LIST)
					If strThisDate.Length < 1 Then
						strThisDate = strEmpty
					End If
					strThisItem = Me.GetString(datChanges.Rows(intThisIndex)("名称"))
					arrChanges.Add(strThisDate & " " & strThisItem)

					'選挙権の有無に関わる異動であれば色を変える
					If colorNow = PERSONAL_CHANGE_CANVOTE Then
						Select Case Me.GetInteger(datChanges.Rows(intThisIndex)("異動事由種別"))
							Case ChangeKind.削除
								Select Case ChangeCode.GetChangeKind00(datChanges.Rows(intThisIndex)("異動事由コード"))
									Case ChangeCodeKind00.死亡, ChangeCodeKind00.国籍喪失, _
										ChangeCodeKind00.失踪宣告, _
										ChangeCodeKind00.職権消除
										colorNow = PERSONAL_CHANGE_CANNTVOTE
								End Select
							Case ChangeKind.追加
								Select Case Me.GetListKind(datChanges.Rows(intThisIndex)("名簿区分"))
									Case ElectionListKind.通常
										Select Case ChangeCode.GetChangeKind01(datChanges.Rows(intThisIndex)("異動事由コード"))
											Case ChangeCodeKind01.十一条, ChangeCodeKind01.誤載
												colorNow = PERSONAL_CHANGE_CANNTVOTE
										End Select
									Case ElectionListKind.国民投票
										Select Case ChangeCode.GetChangeKind91(datChanges.Rows(intThisIndex)("異動事由コード"))
											Case ChangeCodeKind91.四条, ChangeCodeKind91.誤載
												colorNow = PERSONAL_CHANGE_CANNTVOTE
										End Select
								End Select
						End Select

					End If

					'生住所
					If blnShowAddress Then
						'異動事由種別の配列とも合致？
						For intThisItem = 0 To CHANGE_KIND_SHOW_MOVEADDRESS.Length - 1
							' CHANGE_KIND_SHOW_MOVEADDRESS and CHANGE_CODE_SHOW_MOVEADDRESS are
							' read as parallel arrays. The kind and the code at the same index
							' must both match.
							If CHANGE_KIND_SHOW_MOVEADDRESS(intThisItem) = Me.GetInteger(datChanges.Rows(intThisIndex)("異動事由種別")) Then
								'異動事由コードの配列とも合致？
								If CHANGE_CODE_SHOW_MOVEADDRESS(intThisItem) = Me.GetInteger(datChanges.Rows(intThisIndex)("異動事由コード")) Then
									'OKなので、この異動のその後に住所を表示
									strIndent = " "
									' The address block goes right after the first matching
									' change. Its header is indented one space and its lines two
									' spaces, and empty parts are skipped.
									arrChanges.Add(strIndent & "(異動先)")
									strIndent = strIndent & " "
									If strZip.Length > 0 Then arrChanges.Add(strIndent & "〒" & strZip)
									If strAddress1.Length > 0 Then arrChanges.Add(strIndent & strAddress1)
									If strAddress2.Length > 0 Then arrChanges.Add(strIndent & strAddress2)
									'二重表示防止
									blnShowAddress = False
									Exit For
								End If
							End If
						Next
					End If
				Next intThisIndex


				Me.LstChangeState.DataSource = arrChanges
				' The one colour chosen in the loop is applied to all items, including when they
				' are focused or selected.
				Me.LstChangeState.ForeColor = colorNow
				Me.LstChangeState.ForeFocusColor = colorNow
				Me.LstChangeState.SelectionForeColor = colorNow
				'スクロールバーを設定
				Dim grfHere As Graphics
				grfHere = LstChangeState.CreateGraphics
				Dim intFieldWidth As Integer = 0
				Dim intNowWidth As Integer
				For intThisIndex = 0 To (LstChangeState.Items.Count - 1)
					' MeasureString gives a Single, which Option Strict Off lets convert to
					' Integer. The widest item sets HorizontalExtent, so the scrollbar can reach
					' the end of the longest line.
					intNowWidth = grfHere.MeasureString(LstChangeState.Items(intThisIndex).ToString, Me.LstChangeState.Font).Width
					If intNowWidth > intFieldWidth Then
						intFieldWidth = intNowWidth
					End If
				Next
				grfHere.Dispose()

				Me.LstChangeState.HorizontalExtent = intFieldWidth
				Me.LstChangeState.HorizontalScrollbar = True
			Else
				' With no change rows the scrollbar is switched off, but the list's DataSource is
				' not touched.
				Me.LstChangeState.HorizontalExtent = 0
				Me.LstChangeState.HorizontalScrollbar = False
			End If

		Catch ex As Exception
			' The error message says an error occurred while showing the search results.
			Me.ShowErrorBox(AppGlobal.User, "検索結果の表示中にエラーが発生しました。", ex)
			showDataDetails = False
		End Try
	End Function

End Class
