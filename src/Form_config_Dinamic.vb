''' <summary>
''' Shows and changes the system's operating category held in AppGlobal.System.SystemData. On load,
''' the current category is turned into a display string on LblNow. On save, the combo box's chosen
''' text is mapped back to the category, written through SaveSystemData over DB, and then election
''' data is reloaded and LblNow is set to that same text. The combo item strings must match the Case
''' strings in CmdSave_Click exactly, because the text drives both the category choice and the
''' label.
''' </summary>
Public Class システム動作区分


    ''' <summary>
    ''' フォーム読み込み
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        InitializeErrorBox(Me, AppGlobal.System)

        '現在の動作区分表示
        Select Case AppGlobal.System.SystemData

            ' A SystemData value not listed here matches no case, so LblNow keeps whatever text it
            ' already had.
            Case SystemDataKind.一般

                LblNow.Text = "一般選挙・国民投票"

            Case SystemDataKind.農業委員会

                LblNow.Text = "農業委員会選挙"

            Case SystemDataKind.海区

                LblNow.Text = "海区選挙"

            Case SystemDataKind.財産区

                LblNow.Text = "財産区選挙"

            Case SystemDataKind.土地改良区

                LblNow.Text = "土地改良区選挙"

        End Select

    End Sub

    ''' <summary>
    ''' 動作区分の登録
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        ' A SelectedIndex of -1 means nothing is chosen, so the method stops before the
        ' confirmation prompt or any database work.
        If CmbChange.SelectedIndex < 0 Then
            ShowInformationBox(Me, "変更後の動作区分を選択してください。")
            Return
        End If

        '確認メッセージ
        If ShowQuestionBox(Me, "変更してよろしいですか", False) = True Then

            ' A MessageDialogErrorException from opening, saving or reloading gets the specific
            ' message below; any other exception gets the generic one.
            Try

                '接続開始
                DB.OpenConnection()

                ' Matched against the exact item strings.
                Select Case CmbChange.Text

                    ' If the text matches no case, SystemData keeps its current value, but it is
                    ' still saved and the label still shows the text.
                    Case "一般選挙・国民投票"
                        '現在のシステム区分オブジェクトに変更後の動作区分をセット
                        AppGlobal.System.SystemData = SystemDataKind.一般

                    Case "農業委員会選挙"
                        '現在のシステム区分オブジェクトに変更後の動作区分をセット
                        AppGlobal.System.SystemData = SystemDataKind.農業委員会

                    Case "海区選挙"
                        '現在のシステム区分オブジェクトに変更後の動作区分をセット
                        AppGlobal.System.SystemData = SystemDataKind.海区

                    Case "財産区選挙"
                        '現在のシステム区分オブジェクトに変更後の動作区分をセット
                        AppGlobal.System.SystemData = SystemDataKind.財産区

                    Case "土地改良区選挙"
                        '現在のシステム区分オブジェクトに変更後の動作区分をセット
                        AppGlobal.System.SystemData = SystemDataKind.土地改良区

                End Select

                'システム区分DB書き込み
                AppGlobal.System.SaveSystemData(DB)

                '選挙情報最新化
                Call loadElectionData(CmbChange.Text)

                ShowErrorBox(User, "システム動作区分の変更完了しました。")

            Catch ex As MessageDialogErrorException

                ShowErrorBox(User, "システム動作区分の変更中にエラーが発生しました。")

            Catch ex As Exception

                ShowErrorBox(User, "変更中にエラーが発生しました。")

            End Try

        End If

    End Sub
    ''' <summary>
    ''' フォーム終了
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click

        Me.Close()


    End Sub
    ''' <summary>
    ''' 選挙の情報更新
    ''' </summary>
    ''' <param name="nSys">現在の動作区分</param>
    ''' <remarks></remarks>
    Private Sub loadElectionData(ByRef nSys As String)

        ' The reload always runs, and the label is updated whether or not it succeeds.
        Dim bContinue As Boolean = True

        If bContinue Then

            Try
                '選挙情報の再取得
                Call Election.GetData(DB)

            Catch ex As Exception

                ' Because the reload failure is caught here, it never reaches CmdSave_Click's
                ' handlers, so the completion message still follows it.
                ShowErrorBox(User, "選挙情報の再取得中にエラーが発生しました。↓" + My.Resources.Title + "を一旦終了してください。")
                bContinue = False

            End Try

        End If

        'ラベルの更新
        LblNow.Text = nSys

    End Sub

End Class
