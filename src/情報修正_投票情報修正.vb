Partial Public Class 情報修正_投票情報修正

#Region "複写コンボ設定"
    ''' <summary>
    ''' 検索で選ばれた人の投票情報（numList執行日・numList選挙ID・numList処理ID）を複写コンボに並べ、
    ''' 複写パネルを使用可能にします。コンボの i 番目は各リストの i 番目に対応します。
    ''' </summary>
    ''' <param name="strElectionName">表示中の投票情報の選挙名（この選挙の項目を初期選択にします）</param>
    Private Sub getElectionCopyCmb(ByVal strElectionName As String)

        Dim strName As String
        Dim strText As String
        ' Stays -1 until an item's election name matches strElectionName; only the first match is
        ' kept, so a repeated election name selects its earliest entry.
        Dim intSelect As Integer = -1

        CmbCopy.Items.Clear()

        ' The count of numList執行日 drives the loop, so numList選挙ID and numList処理ID need at least as
        ' many entries for the same index.
        For i As Integer = 0 To numList執行日.Count - 1
            strName = AppGlobal.Election.GetElectionName(CInt(numList選挙ID(i)))

            '執行日　選挙名　(処理ID)
            strText = AppGlobal.Format.ToJP(CDate(numList執行日(i))) & "　" & strName _
                      & "　(" & numList処理ID(i) & ")"
            CmbCopy.Items.Add(strText)

            If intSelect < 0 AndAlso strName = strElectionName Then
                intSelect = i
            End If
        Next

        If CmbCopy.Items.Count > 0 Then
            ' With no match, intSelect is -1 and Math.Max picks item 0. A match at index 2 selects
            ' item 2.
            CmbCopy.SelectedIndex = Math.Max(intSelect, 0)
        End If
        PnlCopy.Enabled = (CmbCopy.Items.Count > 0)

    End Sub
#End Region

#Region "複写"
    ''' <summary>
    ''' 表示中の更新後設定値を、複写コンボで選ばれた投票情報（複写先）に複写する準備をします。
    ''' 複写先のキーを NoVote執行日・NoVote選挙ID・NoVote処理ID にして VoteFlg を False にし、
    ''' 複写先が登録されていれば、その投票情報を現在の設定値に表示して更新の対象にします
    ''' （更新後設定値は複写元の値のまま）。登録されていなければ、更新で複写先のキーの投票情報を追加します。
    ''' </summary>
    Private Sub BtnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCopy.Click

        Dim intIndex As Integer = CmbCopy.SelectedIndex
        ' The index is checked against numList執行日 because it is used in all three lists below.
        ' VoteInfo must be set to read the person's key.
        If VoteInfo Is Nothing OrElse intIndex < 0 OrElse intIndex >= numList執行日.Count Then
            ShowInformationBox(Me, "複写先の投票情報を選択してください。")
            Return
        End If

        ' These keys come from the same index as the combo item, matching the order used in
        ' getElectionCopyCmb.
        NoVote執行日 = CDate(numList執行日(intIndex))
        NoVote選挙ID = CInt(numList選挙ID(intIndex))
        NoVote処理ID = CInt(numList処理ID(intIndex))

        Dim strSql As String = "SELECT * FROM [投票情報] WHERE [個人番号]=" & GetLong(VoteInfo("個人番号")).ToString _
                             & " AND [名簿区分]=" & GetSqlStringValue(GetString(VoteInfo("名簿区分"))) _
                             & " AND [執行日]=" & GetSqlDayValue(NoVote執行日) _
                             & " AND [選挙ID]=" & NoVote選挙ID.ToString _
                             & " AND [処理ID]=" & NoVote処理ID.ToString _
                             & " AND [取消日時] IS NULL;"
        Try
            Dim dtTarget As DataTable = AppGlobal.DB.GetDataTable(strSql)
            ' With no row found, VoteInfo stays the source row, so its 個人番号 and 名簿区分 still give
            ' the target's key.
            If dtTarget.Rows.Count > 0 Then
                VoteInfo = dtTarget.Rows(0)
                showElectionData(VoteInfo, True)
            End If
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "投票情報の取得中にエラーが発生しました。", ex, strSql)
            ' Returning here leaves VoteFlg unchanged.
            Return
        End Try

        VoteFlg = False

    End Sub
#End Region

End Class
