''' <summary>
''' 代理補助者登録フォーム
''' </summary>
''' <remarks></remarks>
Public Class AcceptAddDeputy
    Inherits FormBasis

    ''' <summary>文字の最大長 </summary>
    Private Const MAX_LENGTH As Integer = 80
    ''' <summary>
    ''' Owner form that supplies the theme colours, the reason-code master array, the current reason
    ''' and names and the key execution date, and that receives the confirmed values from
    ''' BtnSet_Click.
    ''' </summary>
    Private mOwner As FormBasisAccept     'オーナーフォーム
    ''' <summary>
    ''' True only when an owner form was given; it drives whether the set button can be used.
    ''' </summary>
    Private mEnabled As Boolean         '入力可能か

#Region " Constructor & Destructor "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     コンストラクタ </summary>
    '''
    ''' <param name="datVoteInfo">     投票情報テーブル </param>
    '''
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Sub New(ByRef datVoteInfo As DataTable, ByRef frmOwner As FormBasisAccept)
        ' この呼び出しは、Windows フォーム デザイナで必要です。

        InitializeComponent()

        '親フォームの設定
        mOwner = frmOwner
        ' Without an owner, the designer defaults are kept and, further down, every list stays
        ' empty.
        If frmOwner IsNot Nothing Then
            Me.BackgroundImage = mOwner.BackgroundImage
            '選択できるコントロールの色設定
            CmbDeputy.ForeFocusColor = mOwner.ThemaSubForeColor
            CmbDeputy.BackFocusColor = mOwner.ThemaSubBackColor

            TxtNameDeputy1.ForeFocusColor = mOwner.ThemaSubForeColor
            TxtNameDeputy2.ForeFocusColor = mOwner.ThemaSubForeColor
            TxtNameDeputy1.BackFocusColor = mOwner.ThemaSubBackColor
            TxtNameDeputy2.BackFocusColor = mOwner.ThemaSubBackColor

            'ボタンの色設定()
            BtnSet.BackColor = mOwner.ThemaSubBackColor
            ' The focus background equals the normal background, so a focused button shows only a
            ' change of foreground colour.
            BtnSet.BackFocus = BtnSet.BackColor
            BtnSet.ForeFocusColor = mOwner.ThemaSubFocusColor

            BtnCancel.BackColor = mOwner.ThemaSubBackColor
            BtnCancel.BackFocus = BtnCancel.BackColor
            BtnCancel.ForeFocusColor = mOwner.ThemaSubFocusColor
            'パネル部分の枠線設定
            PnlInput.BorderColor = mOwner.ThemaColor
        End If

        '各コントロールの初期化
        CmbDeputy.DataSource = Nothing
        ' Everything is cleared first, so with no owner, or after a failure, the form opens with
        ' nothing selected and empty name lists.
        CmbDeputy.SelectedIndex = -1
        CmbNameDeputy1.Items.Clear()
        CmbNameDeputy2.Items.Clear()
        CmbNameDeputy1.Text = String.Empty
        CmbNameDeputy2.Text = String.Empty

        If frmOwner IsNot Nothing Then
            ' Binding the owner's master array keeps combo index i matched to array element i,
            ' which the selection loop below relies on.
            CmbDeputy.DataSource = mOwner.Mst代理事由コード

            Try
                'DBから値を取得
                '代理事由を引き継ぐ。投票情報テーブルから、代理事由が空欄あるか見てみましょう。
                Dim deputyCode As String = mOwner.DeputyCode
                ' A Nothing code is turned into an empty string so the Length test cannot fail; an
                ' empty code means the owner has none stored yet.
                If deputyCode Is Nothing Then deputyCode = String.Empty
                If deputyCode.Length < 1 Then
                    ' Falls back to the first non-cancelled vote row that has a reason, in the
                    ' table's own row order.
                    Dim rows() As DataRow = datVoteInfo.Select("[代理事由] IS NOT NULL AND [取消日時] IS NULL")
                    If rows.Length > 0 Then
                        '代理事由が空欄あった。
                        '未入力なら、値を入れておく。
                        deputyCode = GetString(rows(0)("代理事由"))
                    End If
                End If

                '代理事由をセット
                Dim i As Integer
                ' If no master code equals deputyCode (for instance when it is still empty),
                ' SelectedIndex stays -1 and the user must pick one.
                For i = 0 To mOwner.Mst代理事由コード.Length - 1
                    If mOwner.Mst代理事由コード(i).Code.Equals(deputyCode) Then
                        CmbDeputy.SelectedIndex = i
                        Exit For
                    End If
                Next

                '選択中のレコードだけで、コンボボックス内を埋め尽くす。

                '投票情報テーブルと選挙情報テーブルをデータフレームにする。
                Dim strSQL As String = "SELECT DISTINCT e.[執行日],w.[代理補助者氏名１],w.[代理補助者氏名２] FROM [投票情報] w INNER JOIN [選挙情報] e ON w.[選挙ID]=e.[ID] ORDER BY e.[執行日]ASC,w.[代理補助者氏名１]ASC;"
                Dim datVoteJoinElection As DataTable = Nothing
                Dim msgEx As MessageDialogErrorException = Nothing
                ' Database failures are caught here so that the name fields below are still
                ' filled; the error box is shown only after the lists are built.
                Try
                    datVoteJoinElection = AppGlobal.DB.GetDataTable(strSQL)
                    ' Cleared only on success, so when an error box is shown, strSQL still holds
                    ' the failed query.
                    strSQL = String.Empty
                Catch ex As MessageDialogErrorException
                    msgEx = ex
                Catch ex As Exception
                    msgEx = New ExceptionDbSelect(ex.Message, ex)
                Finally
                    ' Guarantees a table, so on failure the loop below runs zero times instead of
                    ' failing on Nothing.
                    If datVoteJoinElection Is Nothing Then datVoteJoinElection = New DataTable()
                End Try


                Dim rowJ As Integer
                For rowJ = 0 To datVoteJoinElection.Rows.Count - 1

                    Dim row As DataRow = datVoteJoinElection.Rows(rowJ)
                    Dim executeDay As DateTime = GetDate(row("執行日"))
                    ' The query returns rows for every execution date; only those matching the
                    ' owner's key date become suggestions.
                    If executeDay = mOwner.KeyExecuteDay Then
                        '執行日は一致した。

                        '重複は追加しない
                        Dim isEntryE1 As Boolean = True
                        Dim n As Integer
                        ' Walks up to the longer list, and each index is checked against its own
                        ' list's count before it is read.
                        For n = 0 To Math.Max(CmbNameDeputy1.Items.Count, CmbNameDeputy2.Items.Count) - 1
                            '代理補助者氏名１より重複は追加しない
                            Dim nameDeputy As String = If(n < CmbNameDeputy1.Items.Count, DirectCast(CmbNameDeputy1.Items(n), String), Nothing)
                            ' A row is skipped as a whole when its first name is already in list 1
                            ' or its second name is already in list 2. For example, a row
                            ' ("A","C") after ("A","B") adds neither A nor C.
                            If nameDeputy IsNot Nothing AndAlso nameDeputy.Equals(GetString(datVoteJoinElection.Rows(rowJ)("代理補助者氏名１"))) Then
                                isEntryE1 = False
                                Exit For
                            End If
                            '代理補助者氏名２より重複は追加しない
                            Dim nameDeputy2 As String = If(n < CmbNameDeputy2.Items.Count, DirectCast(CmbNameDeputy2.Items(n), String), Nothing)
                            If nameDeputy2 IsNot Nothing AndAlso nameDeputy2.Equals(GetString(datVoteJoinElection.Rows(rowJ)("代理補助者氏名２"))) Then
                                isEntryE1 = False
                                Exit For
                            End If
                        Next
                        If isEntryE1 Then
                            '代理補助者氏名１について。空でなければ、追加する。
                            If GetString(datVoteJoinElection.Rows(rowJ)("代理補助者氏名１")) <> "" Then
                                CmbNameDeputy1.Items.Add(GetString(datVoteJoinElection.Rows(rowJ)("代理補助者氏名１")))
                            End If

                            '代理補助者氏名２について。空でなければ、追加する。
                            If GetString(datVoteJoinElection.Rows(rowJ)("代理補助者氏名２")) <> "" Then
                                CmbNameDeputy2.Items.Add(GetString(datVoteJoinElection.Rows(rowJ)("代理補助者氏名２")))
                            End If

                        End If
                    Else
                        '執行日は不一致。捨てる
                    End If




                Next

                '投票情報テーブルとその他テーブルは使わない
                If datVoteJoinElection IsNot Nothing Then
                    ' The joined table is used only to build the suggestion lists, so it is
                    ' released here.
                    datVoteJoinElection.Dispose()
                    datVoteJoinElection = Nothing
                End If

                If msgEx IsNot Nothing Then
                    ShowErrorBox(AppGlobal.User, "代理補助者氏名の取得中にエラーが発生しました。", msgEx, strSQL)
                End If


                '投票情報テーブル以外のデータを書き込む。これは現在のセッションに存在する、つまり有効なデータである。
                If mOwner.DeputyName(0) IsNot Nothing Then
                    CmbNameDeputy1.Text = mOwner.DeputyName(0)
                Else
                    '未入力なら、値を入れておく。
                    Dim rows() As DataRow = datVoteInfo.Select("[代理補助者氏名１] IS NOT NULL AND [取消日時] IS NULL")
                    If rows.Length > 0 Then
                        CmbNameDeputy1.Text = GetString(rows(0)("代理補助者氏名１"))
                    End If
                End If
                If mOwner.DeputyName(1) IsNot Nothing Then
                    CmbNameDeputy2.Text = mOwner.DeputyName(1)
                Else
                    '未入力なら、値を入れておく。
                    Dim rows() As DataRow = datVoteInfo.Select("[代理補助者氏名２] IS NOT NULL AND [取消日時] IS NULL")
                    If rows.Length > 0 Then
                        CmbNameDeputy2.Text = GetString(rows(0)("代理補助者氏名２"))
                    End If
                End If
            Catch ex As Exception
                'エラーの場合、初期のまま
                CmbDeputy.SelectedIndex = -1
                CmbNameDeputy1.Items.Clear()
                CmbNameDeputy2.Items.Clear()
                CmbNameDeputy1.Text = String.Empty
                CmbNameDeputy2.Text = String.Empty
                ShowErrorBox(AppGlobal.User, "代理補助者氏名の取得中にエラーが発生しました。", New ExceptionDbSelect(ex.Message, ex), String.Empty)
            End Try
        End If

        ' Without an owner there is nowhere to write results, so the set button is disabled.
        mEnabled = (mOwner IsNot Nothing)
        '使用可否の設定
        BtnSet.Enabled = mEnabled
    End Sub
#End Region

#Region " Form Events "
    '========================================================================================
    '= フォームイベント定義
    '========================================================================================
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     キャンセルボタンクリックイベント </summary>
    '''
    ''' <param name="sender"> イベント発生オブジェクト </param>
    ''' <param name="e"> イベントオブジェクト </param>
    '''
    ''' <remarks>
    '''     閉じるボタンが押下された時に、処理を中断してこのフォームを閉じる </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' Closes without touching the owner, so its reason and names stay as they were.
        Me.Close()
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     設定ボタンクリックイベント </summary>
    '''
    ''' <param name="sender"> イベント発生オブジェクト </param>
    ''' <param name="e"> イベントオブジェクト </param>
    '''
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BtnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSet.Click
        ' With no owner the checks are skipped and the form just closes.
        If mOwner IsNot Nothing Then
            Dim deputyCode As String = Nothing  '代理事由
            Dim deputyName1 As String = Nothing '代理補助者氏名1
            Dim deputyName2 As String = Nothing '代理補助者氏名2

            '代理事由を取得
            If CmbDeputy.SelectedItem IsNot Nothing Then deputyCode = CType(CmbDeputy.SelectedItem, CodeItemString).Code
            ' Nothing means no item is selected; the form stays open and focus moves to the reason
            ' combo.
            If deputyCode Is Nothing Then
                Me.ShowInformationBox(Me, "代理事由を選択してください。")
                CmbDeputy.Select()
                Exit Sub
            End If

            ' Names are trimmed before checking, so input of only spaces counts as empty.
            deputyName1 = CmbNameDeputy1.Text.Trim()

            deputyName2 = CmbNameDeputy2.Text.Trim()
            ' Both names are required. Focus goes to the first empty field: with name 1 empty and
            ' name 2 "Sato", name 1 gets focus.
            If deputyName1.Length < 1 Or deputyName2.Length < 1 Then
                Me.ShowInformationBox(Me, "代理補助者の氏名を入力してください。")
                If deputyName1.Length < 1 Then
                    CmbNameDeputy1.Select()
                Else
                    CmbNameDeputy2.Select()
                End If
                Exit Sub
            End If

            ' Length is checked after trimming: an 81-character name is rejected, while 80
            ' characters pass.
            If deputyName1.Length > MAX_LENGTH Or deputyName2.Length > MAX_LENGTH Then
                Me.ShowInformationBox(Me, "代理補助者の氏名が長すぎます。")
                If deputyName1.Length > MAX_LENGTH Then
                    CmbNameDeputy1.Select()
                Else
                    CmbNameDeputy2.Select()
                End If
                Exit Sub
            End If

            ' The owner is updated only after every check has passed, so a rejected entry never
            ' reaches it.
            mOwner.DeputyCode = deputyCode
            mOwner.DeputyName(0) = deputyName1
            mOwner.DeputyName(1) = deputyName2

        End If

        ' Reached on success or when there is no owner; each failed check exits earlier and keeps
        ' the form open.
        Me.Close()

    End Sub
#End Region

End Class
