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
        Dim intSelect As Integer = -1

        CmbCopy.Items.Clear()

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
            CmbCopy.SelectedIndex = Math.Max(intSelect, 0)
        End If
        PnlCopy.Enabled = (CmbCopy.Items.Count > 0)

    End Sub
#End Region

End Class
