' Loads one voter record by its key and shows it on the correction form. getPersonData queries by
' person number, list kind and execution date, then takes the first row. It records both the key
' text boxes and the row's original key values in form fields. showSearchData then fills the text
' boxes and labels from that row. Both methods report failures through message boxes and signal
' them by returning Nothing or False instead of throwing.
Partial Public Class 情報修正_投票情報修正
    Inherits 情報修正_Basis

#Region " 検索 関連処理 "

    ''' <summary>簿冊番号に対応する選挙人情報を取得し情報を表示する</summary>
    ''' <param name="datVoter">有権者情報</param>
    ''' <returns>True 成功, False 失敗</returns>
    Private Function showSearchData(ByRef datVoter As DataRow) As Boolean

        ' A missing row returns False without touching the form.
        If datVoter Is Nothing Then Return False

        Dim blnResult As Boolean = True

        Dim intCnt As Integer
        Dim intValue As Integer
        Dim objConst As Constituency

        intCnt = 0
        objConst = New Constituency

        ' Runs before any field is filled, so fields left unset below keep whatever state this
        ' call leaves.
        clearControlSearch()

        Dim intElectionID As Integer

        Try
            ' Constituency data must be loaded before the code padding and the polls-name lookup
            ' below use it.
            objConst.GetData(DB)

            intElectionID = GetInteger(datVoter("選挙ID"))
            Me.lblElectionName.Text = Election.GetElectionName(intElectionID)
            ' Pads with zeros to the configured width, e.g. code "5" with DigitCodePolls 3 becomes
            ' "005".
            Me.TxtPollsCode.Text = GetString(datVoter("投票区コード")).PadLeft(objConst.DigitCodePolls, "0"c)

            ' Mstバーコード項目 and Mstバーコード書式 are read at the same index: the item kind picks the text
            ' box, and the format shapes its text. A negative value leaves that box unset.
            For intCnt = 0 To Mstバーコード項目.Length - 1
                Select Case Mstバーコード項目(intCnt)
                    Case BarcodeItemKind.簿冊番号
                        intValue = GetInteger(datVoter("簿冊番号"))
                        If intValue >= 0 Then
                            TxtBookNum.Text = Format.ToStringNumber(intValue, Mstバーコード書式(intCnt))
                        End If
                    Case BarcodeItemKind.頁番号
                        intValue = GetInteger(datVoter("頁番号"))
                        If intValue >= 0 Then
                            TxtPageNum.Text = Format.ToStringNumber(intValue, Mstバーコード書式(intCnt))
                        End If
                    Case BarcodeItemKind.行番号
                        intValue = GetInteger(datVoter("行番号"))
                        If intValue >= 0 Then
                            TxtLineNum.Text = Format.ToStringNumber(intValue, Mstバーコード書式(intCnt))
                        End If
                    Case BarcodeItemKind.性別コード
                        intValue = GetInteger(datVoter("性別"))
                        If intValue >= 0 Then
                            TxtSexCode.Text = Format.ToStringNumber(intValue, Mstバーコード書式(intCnt))
                        End If
                    Case BarcodeItemKind.執行日ID
                        intValue = GetInteger(datVoter("執行日ID"))
                        If intValue >= 0 Then
                            Me.TxtExeDayID.Text = Format.ToStringNumber(intValue, Mstバーコード書式(intCnt))
                        End If
                End Select
            Next

            Dim strTitle As String = Me.Text

            ' A failed polls-name lookup only restores the window title and lets the rest of the
            ' record display. objConst is released only when the lookup succeeds.
            Try
                Me.LblPollsName.Text = objConst.GetPollsName(GetString(datVoter("投票区コード")))
                objConst = Nothing
            Catch ex As Exception
                Me.Text = strTitle
            End Try

            Me.TxtNameKana.Text = GetString(datVoter("カナ氏名"))
            Me.LblNameKanji.Text = GetString(datVoter("漢字氏名"))
            Me.TxtBirthday.Text = GetDateIntJP(datVoter("生年月日"))

            ' Age is computed against the day after 執行日. A negative result is not shown.
            intValue = GetDateIntAge(datVoter("生年月日"), GetDate(datVoter("執行日")).AddDays(1))
            If intValue >= 0 Then Me.LblAge.Text = intValue.ToString

            intValue = GetInteger(datVoter("性別"))
            ' Only codes 1 and 2 set the sex label; any other value leaves it unchanged.
            Select Case intValue
                Case 1
                    Me.LblSex.Text = "男"
                Case 2
                    Me.LblSex.Text = "女"
            End Select

            Me.LblAddress1.Text = GetString(datVoter("現住所１"))
            Me.LblAddress2.Text = GetString(datVoter("現住所２"))

            clearSearchLabel()

        Catch ex As Exception

            ' Any other failure shows the error box and makes the result False.
            ShowErrorBox(User, "取得した情報の表示中にエラーが発生しました。", ex)
            blnResult = False

        End Try

        Return blnResult

    End Function

    ''' <summary>キー情報を使用して対象データを取得する</summary>
    ''' <param name="lngKeyPerson">個人番号</param>
    ''' <param name="strKeyList">名簿区分</param>
    ''' <param name="datKeyExecute">執行日</param>
    ''' <returns>選挙人情報</returns>
    Private Function getPersonData(ByRef lngKeyPerson As Long, ByRef strKeyList As String, ByRef datKeyExecute As Date) As DataRow

        Dim datVoter As DataRow = Nothing
        Dim strSQL As String = String.Empty
        Dim strValue As String
        ' The string and date keys are quoted through GetSqlStringValue and GetSqlDayValue; the
        ' person number is inserted as plain digits.
        Dim strCriteria As String = "d.[個人番号]=" & lngKeyPerson.ToString & " AND d.[名簿区分]=" & GetSqlStringValue(strKeyList) & " AND d.[執行日]=" & GetSqlDayValue(datKeyExecute)

        strSQL = GetSearchCreateSQL(1, strCriteria, String.Empty)
        Dim dtbResult As DataTable = Nothing

        Try
            dtbResult = DB.GetDataTable(strSQL)
            ' Returning here still runs the Finally block, so the table is disposed.
            If dtbResult.Rows.Count < 1 Then
                ShowInformationBox(Me, "指定された情報が見つかりません。↓この画面を終了して再検索を行い、状態を確認してください。")
                Return Nothing
            End If

            ' Only the first matching row is used.
            datVoter = dtbResult.Rows(0)

            ' Pairs each key text box with the original value stored from the row below.
            mKeyPollsCode = Me.TxtPollsCode
            mKeyBookNum = Me.TxtBookNum
            mKeyPageNum = Me.TxtPageNum
            mKeyLineNum = Me.TxtLineNum
            mKeySexCode = Me.TxtSexCode
            mKeyExeDayID = Me.TxtExeDayID
            mKeyNameKana = Me.TxtNameKana
            mKeyBirthday = Me.TxtBirthday

            mstrKeyPollsCode = GetString(datVoter("投票区コード"))
            mstrKeyBookNum = GetString(datVoter("簿冊番号"))
            mstrKeyPageNum = GetString(datVoter("頁番号"))
            mstrKeyLineNum = GetString(datVoter("行番号"))
            mstrKeySexCode = GetString(datVoter("性別"))
            mstrKeyExeDayID = GetString(datVoter("執行日ID"))
            mstrKeyNameKana = GetString(datVoter("カナ氏名"))
            strValue = GetString(datVoter("生年月日"))
            ' Unlike the other keys, the stored birthday is the column text after
            ' Format.ActionDateControlLostFocus, not the raw value.
            strValue = Format.ActionDateControlLostFocus(strValue)
            mstrKeyBirthday = strValue

            ' These keys come from the row rather than from the arguments.
            mKeyPersonNumber = GetLong(datVoter("個人番号"))
            mKeyListKindCode = GetString(datVoter("名簿区分"))
            mKeyExecuteDay = GetDate(datVoter("執行日"))

        Catch ex As Exception

            ShowErrorBox(User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            ' On any failure the caller gets Nothing, the same as when no row matches.
            datVoter = Nothing

        Finally

            If dtbResult IsNot Nothing Then
                dtbResult.Dispose()
                dtbResult = Nothing
            End If

        End Try

        Return datVoter

    End Function

#End Region

End Class
