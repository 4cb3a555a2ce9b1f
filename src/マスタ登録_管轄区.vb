' Maintains the jurisdiction master: a grid of polling districts plus the related lists DataPolls,
' DataCounting, DataConstituency, DataAccept and DataWard, which this form and its sub-dialogs
' share. Initialize loads election-kind names with getMasterData, reads every table and link table
' with getFromDatabase, and then fills the grid from DataPolls. The buttons open sub-dialogs that
' edit the other lists. DecisionData validates the grid, replaces DataPolls and calls
' saveToDatabase, which rewrites all tables in one transaction per attempt and retries on lock
' errors. ShowFormElection changes the 不可能選挙 setting method between per counting district and per
' constituency, and clears the old data through clearNoElectionData when the user confirms the
' switch.
Imports System.Data.Common

''' <summary>
''' Overrides Initialize and DecisionData, so loading the grid and saving all lists go through those
''' two entry points.
''' </summary>
Public Class マスタ登録_管轄区

#Region "内部変数"
    ''' <summary>
    ''' Setting method this form is working with. Initialize loads it from
    ''' AppGlobal.System.WayOfNoElection and ShowFormElection overwrites it; the final Select in
    ''' ShowFormElection uses it to pick the editor form, and NONE opens nothing.
    ''' </summary>
    Private mWayOffNoElection As WayOfNoElectionKind = WayOfNoElectionKind.NONE             '不可能選挙の設定方法

    ''' <summary>
    ''' Change flags: mIsChangePolls is set when DecisionData accepts the grid, the other four when
    ''' the matching sub-dialog returns DialogResult.OK. Initialize resets all five to False.
    ''' </summary>
    Private mIsChangePolls As Boolean                                                       '投票区をMODIFYしたかを格納
    Private mIsChangeCounting As Boolean                                                    '開票区をMODIFYしたかを格納
    Private mIsChangeConstituency As Boolean                                                '選挙区をMODIFYしたかを格納
    Private mIsChangeAccept As Boolean                                                      '受付場所をMODIFYしたかを格納
    Private mIsChangeWard As Boolean                                                        '行政区をMODIFYしたかを格納
#End Region

#Region "メソッド"
    ''' <summary>
    ''' Decides the setting method, stores it in the global settings, may wipe 不可能選挙マスタ, closes any
    ''' owned editor of the old method and then shows the editor for the new one modally. A switch
    ''' between COUNTING and CONSTITUENCY happens only after the user confirms a warning, and
    ''' declining returns before anything is saved. BtnToElection_Click passes the current method;
    ''' in that case neither confirmation branch matches and the current editor simply opens.
    ''' </summary>
    Public Sub ShowFormElection(ByVal intKind As WayOfNoElectionKind)

        Dim isChangeNoElection As Boolean = False
        Dim message As String
        Dim isBackup As Boolean

        Select Case intKind
            Case WayOfNoElectionKind.COUNTING
                If mWayOffNoElection = WayOfNoElectionKind.CONSTITUENCY Then
                    message = "不可能選挙の設定方法を、選挙区ごとの指定から開票区ごとの指定に変更します。" & _
                        "↓" & _
                        "現在の設定は初期化されます。" & _
                        "↓" & _
                        "設定方法を変更しますか？"
                    isBackup = False
                    If ShowQuestionBox(Me, message, isBackup) = False Then
                        Return
                    End If
                    ' Records that the data of the outgoing method must be cleared further down,
                    ' after the new method has been stored globally.
                    isChangeNoElection = True
                End If

            Case WayOfNoElectionKind.CONSTITUENCY
                If mWayOffNoElection = WayOfNoElectionKind.COUNTING Then
                    message = "不可能選挙の設定方法を、開票区ごとの指定から選挙区ごとの指定に変更します。" & _
                        "↓" & _
                        "現在の設定は初期化されます。" & _
                        "↓" & _
                        "設定方法を変更しますか？"
                    isBackup = False
                    If ShowQuestionBox(Me, message, isBackup) = False Then
                        Return
                    End If
                    isChangeNoElection = True
                End If

            ' No method has been chosen yet. Existing rows in 不可能選挙マスタ force COUNTING without
            ' asking. Otherwise the user picks in a dialog, and cancelling (SelectKind stays NONE)
            ' leaves intKind at NONE, so no editor opens at the end.
            Case WayOfNoElectionKind.NONE
                If hasNoElectionData() = True Then
                    intKind = WayOfNoElectionKind.COUNTING
                Else
                    Dim objDlg As New マスタ登録_不可能選挙設定方法選択
                    objDlg.ShowDialog(Me)
                    If objDlg.SelectKind <> WayOfNoElectionKind.NONE Then
                        intKind = objDlg.SelectKind
                    End If
                    ' The dialog is disposed only after its SelectKind has been read.
                    If objDlg.IsDisposed = False Then objDlg.Dispose()
                    objDlg = Nothing
                End If

        End Select

        ' The global setting is written only when the method actually changes. A save error is
        ' shown but does not stop the method, so the clearing and form switching below still run.
        If mWayOffNoElection <> intKind Then
            Try
                '//全域の設定を変更
                AppGlobal.System.WayOfNoElection = intKind
                AppGlobal.System.SaveWayOfSetNoElection( _
                    AppGlobal.DB)
            Catch ex As MessageDialogErrorException
                ShowErrorBox( _
                        AppGlobal.User, _
                        "不可能選挙の設定方法の保存中にエラーが発生しました。", _
                        ex, _
                        ex.SqlString)
            Catch ex As Exception
                ShowErrorBox( _
                       AppGlobal.User, _
                       "不可能選挙の設定方法の保存中にエラーが発生しました。", _
                       ex)
            End Try
        End If

        '選挙区単位から開票区単位に戻した時にはデータを初期化
        If isChangeNoElection = True Then
            ' isChangeNoElection is True only after a confirmed switch in either direction above.
            ' If clearing fails the method returns here, before mWayOffNoElection is updated and
            ' before any editor opens.
            If clearNoElectionData() = False Then
                Return
            End If
        End If

        '//設定変更があった場合には終了時にDBを更新する
        If mWayOffNoElection <> intKind And mWayOffNoElection <> WayOfNoElectionKind.NONE Then

            ' Runs only when leaving a real method, not NONE. It looks for the first owned form
            ' whose type is the editor of the old method and closes and disposes it, so that
            ' editor does not stay open after the method has changed.
            Dim objCheckForm As Form = Nothing

            For intIndex As Integer = 0 To OwnedForms.Length - 1
                Select Case mWayOffNoElection
                    Case WayOfNoElectionKind.COUNTING
                        If TypeOf (OwnedForms(intIndex)) Is マスタ登録_不可能選挙 Then
                            objCheckForm = OwnedForms(intIndex)
                            Exit For
                        End If
                    Case WayOfNoElectionKind.CONSTITUENCY
                        If TypeOf (OwnedForms(intIndex)) Is マスタ登録_不可能選挙選挙区 Then
                            objCheckForm = OwnedForms(intIndex)
                            Exit For
                        End If
                End Select

            Next

            If objCheckForm IsNot Nothing Then
                objCheckForm.Close()
                If objCheckForm.IsDisposed = False Then objCheckForm.Dispose()
                objCheckForm = Nothing
            End If

        End If

        '不可能選挙の設定方法を保存
        mWayOffNoElection = intKind

        'フォームを表示
        Select Case mWayOffNoElection
            ' Each editor is shown modally and disposed afterwards; when the method is still NONE
            ' neither case matches and nothing is shown.
            Case WayOfNoElectionKind.COUNTING
                Dim objForm As New マスタ登録_不可能選挙
                objForm.ShowDialog(Me)
                If objForm.IsDisposed = False Then objForm.Dispose()
                objForm = Nothing

            Case WayOfNoElectionKind.CONSTITUENCY
                Dim objForm As New マスタ登録_不可能選挙選挙区
                objForm.ShowDialog(Me)
                If objForm.IsDisposed = False Then objForm.Dispose()
                objForm = Nothing

        End Select

    End Sub

    ''' <summary>
    ''' Validates every real grid row and builds a ten-slot list per row in the same layout
    ''' getFromDatabase uses for DataPolls. Only if every row passes does it replace DataPolls and
    ''' save all lists through saveToDatabase. On the first error InputError marks the offending
    ''' cell, the method returns False, and DataPolls stays as it was.
    ''' </summary>
    Protected Overrides Function DecisionData() As Boolean

        Dim intRet As Boolean = True

        '//データ登録前にデータエラーのチェックを行う
        '投票区のチェック
        Dim intPollsCount As Integer = 0
        ' Counts only real rows; the grid's new-row placeholder is skipped, so a grid holding
        ' nothing but the placeholder fails with the at-least-one message.
        For intRowIndex As Integer = 0 To DgvPolls.RowCount - 1
            If DgvPolls.Rows(intRowIndex).IsNewRow = False Then
                intPollsCount += 1
            End If
        Next
        If intPollsCount < 1 Then
            ShowInformationBox(Me, "投票区を1つ以上設定してください。")
            Return False
        End If

        ' The database checks come before any work because saveToDatabase uses AppGlobal.DB
        ' without checking it first.
        If AppGlobal.DB Is Nothing Then
            ShowErrorBox(AppGlobal.User, "データベース接続用クラスが準備されていません。")
            Return False
        End If
        If AppGlobal.DB.IsCreated = False Then
            ShowErrorBox(AppGlobal.User, "データベース接続が行われていません。")
            Return False
        End If

        intRet = True

        ' dtlPolls collects the rows accepted so far; each later row is checked against it for
        ' duplicate codes and names and for the rule of one designated row per counting district.
        Dim dtlPolls As New ArrayList

        Dim objGridRow As DataGridViewRow
        Dim strCode As String
        Dim strName As String
        Dim objPolls As ArrayList

        Dim strCountingName As String
        Dim strCountingKey As String
        Dim objCounting As ArrayList

        Dim blnIsSpecify As Boolean
        Dim objOtherPolls As ArrayList

        Dim objParam As ArrayList

        '投票区のチェック
        For intRowIndex As Integer = 0 To DgvPolls.RowCount - 1

            objGridRow = DgvPolls.Rows(intRowIndex)
            If objGridRow.IsNewRow = False Then

                '入力値の取得
                strCode = GetString(objGridRow.Cells(ColCode.Name).Value).Trim
                strName = GetString(objGridRow.Cells(ColName.Name).Value).Trim

                ' The code is checked before the name, so a row missing both reports the code
                ' cell.
                If String.IsNullOrEmpty(strCode) = True Then
                    InputError( _
                        objGridRow.Index, _
                        objGridRow.Cells(ColCode.Name).ColumnIndex, _
                        "#を入力してください。")
                    intRet = False
                    Exit For

                ElseIf String.IsNullOrEmpty(strName) = True Then
                    InputError( _
                        objGridRow.Index, _
                        objGridRow.Cells(ColName.Name).ColumnIndex, _
                        "#を入力してください。")
                    intRet = False
                    Exit For

                Else

                    '先行させる0を補完
                    strCode = strCode.PadLeft(CodeLengthPolls, "0")

                    '重複登録チェック
                    For intCheckIndex As Integer = 0 To dtlPolls.Count - 1
                        ' Codes are compared after left zero padding: with CodeLengthPolls = 3,
                        ' the entries 7 and 007 both become 007 and the second row is rejected. A
                        ' code already longer than the length is left as is. Names must also be
                        ' unique. Exit For here only leaves the inner loop; the check after the
                        ' loop then leaves the row loop.
                        objPolls = dtlPolls(intCheckIndex)
                        If strCode.Equals(CType(objPolls(0), String)) = True Then
                            InputError( _
                                objGridRow.Index, _
                                objGridRow.Cells(ColCode.Name).ColumnIndex, _
                                "#には重複しない値を入力してください。")
                            intRet = False
                            Exit For
                        End If

                        If strName.Equals(CType(objPolls(1), String)) = True Then
                            InputError( _
                                objGridRow.Index, _
                                objGridRow.Cells(ColName.Name).ColumnIndex, _
                                "#には重複しない値を入力してください。")
                            intRet = False
                            Exit For
                        End If

                    Next

                    If intRet = False Then Exit For

                    '開票区のチェック
                    strCountingName = GetString(objGridRow.Cells(ColCountingName.Name).Value).Trim
                    strCountingKey = String.Empty
                    If String.IsNullOrEmpty(strCountingName) = True Then
                        '#######################
                        '開票区を1区とする条件
                        If AppGlobal.System.PluralWard = True Or DataCounting.Count > 0 Then
                            InputError( _
                                objGridRow.Index, _
                                objGridRow.Cells(ColCountingName.Name).ColumnIndex, _
                                "#を入力してください。")
                            intRet = False
                            Exit For
                        End If
                        '#######################
                    Else
                        For intCheckIndex As Integer = 0 To DataCounting.Count - 1
                            objCounting = DataCounting.Item(intCheckIndex)
                            If strCountingName.Equals(CType(objCounting(1), String)) Then
                                strCountingKey = objCounting(0)
                                Exit For
                            End If
                        Next
                        If String.IsNullOrEmpty(strCountingKey) Then
                            InputError( _
                                objGridRow.Index, _
                                objGridRow.Cells(ColCountingName.Name).ColumnIndex, _
                                "#に使用できない値が入力されています。")
                            intRet = False
                            Exit For
                        End If

                    End If

                    '指定投票区のチェック
                    blnIsSpecify = objGridRow.Cells(ColSpecify.Name).Value
                    If blnIsSpecify = True Then
                        For intCheckIndex As Integer = 0 To dtlPolls.Count - 1
                            objOtherPolls = dtlPolls(intCheckIndex)
                            If strCountingKey.Equals(CType(objOtherPolls(7), String)) = True AndAlso _
                                    CType(objOtherPolls(8), Boolean) Then
                                InputError( _
                                    objGridRow.Index, _
                                    objGridRow.Cells(ColSpecify.Name).ColumnIndex, _
                                    "#は1つの開票区に対して1つしか指定できません。")
                                intRet = False
                                Exit For
                            End If
                        Next
                        If intRet = False Then Exit For
                    End If

                    ' ArrayList(capacity) followed by Add(Nothing) up to Capacity creates
                    ' ColumnCount empty slots, which Item then overwrites. Indexes 0 to 9 are
                    ' written, so the grid needs at least ten columns. Slot 7 holds the counting
                    ' key, slot 8 the designated flag and slot 9 the colour of the colour-button
                    ' cell.
                    objParam = New ArrayList(DgvPolls.ColumnCount)
                    For index As Integer = 0 To objParam.Capacity - 1
                        objParam.Add(Nothing)
                    Next
                    objParam.Item(0) = strCode
                    objParam.Item(1) = strName
                    objParam.Item(2) = GetString(objGridRow.Cells(ColPlaceName.Name).Value).Trim
                    objParam.Item(3) = GetString(objGridRow.Cells(ColTimeZone.Name).Value).Trim
                    objParam.Item(4) = GetString(objGridRow.Cells(ColPlaceAdd.Name).Value).Trim
                    objParam.Item(5) = GetString(objGridRow.Cells(ColPlaceTel.Name).Value).Trim
                    objParam.Item(6) = GetString(objGridRow.Cells(ColPlaceFax.Name).Value).Trim
                    objParam.Item(7) = strCountingKey
                    objParam.Item(8) = blnIsSpecify
                    objParam.Item(9) = CType(objGridRow.Cells(ColColor.Name), ControlEditDataGridColorButtonCell).Color

                    dtlPolls.Add(objParam)

                End If
            End If
        Next

        ' DataPolls is replaced only when every row passed, so a failed check leaves the
        ' previously loaded list for the next attempt.
        If intRet = True Then
            DataPolls = CopyDataList(dtlPolls)
            mIsChangePolls = True
        End If

        '//データベースを更新
        If intRet = True Then
            ' saveToDatabase writes every list, not only the polls, because it empties and refills
            ' all tables.
            intRet = saveToDatabase()
        End If

        Return intRet

    End Function

    ''' <summary>
    ''' Resets the state, loads the master names and then all jurisdiction data, and fills the polls
    ''' grid from DataPolls. getFromDatabase is skipped when getMasterData fails, and the grid and
    ''' buttons are set only when both succeed.
    ''' </summary>
    Protected Overloads Overrides Function Initialize() As Boolean

        mWayOffNoElection = AppGlobal.System.WayOfNoElection     '不可能選挙の設定方法
        mIsChangePolls = False
        mIsChangeCounting = False
        mIsChangeConstituency = False
        mIsChangeAccept = False
        mIsChangeWard = False

        DgvPolls.Rows.Clear()

        If AppGlobal.DB Is Nothing Then
            ShowErrorBox(AppGlobal.User, "データベース接続用クラスが準備されていません。")
            Return False
        End If
        If AppGlobal.DB.IsCreated = False Then
            ShowErrorBox(AppGlobal.User, "データベース接続が行われていません。")
            Return False
        End If

        Dim blnIsRet As Boolean = getMasterData()
        If blnIsRet = True Then
            blnIsRet = getFromDatabase()
        End If

        If blnIsRet = True Then

            ' Limits typed codes to CodeLengthPolls, which getFromDatabase may just have read from
            ' 目次マスタ, so this has to follow the load.
            CType(DgvPolls.Columns(ColCode.Name), DataGridViewTextBoxColumn).MaxInputLength = CodeLengthPolls

            '//データへの挿入
            Dim objPolls As ArrayList
            Dim objRow As DataGridViewRow

            Dim strCountingKey As String
            Dim strCountingName As String
            Dim objCounting As ArrayList

            ' Rows.Add on the cleared grid inserts before the placeholder, so index intRowIndex is
            ' the row just added. The counting key in slot 7 is turned back into its name by a
            ' linear search of DataCounting; an unknown or empty key shows as a blank cell, which
            ' DecisionData then checks as a blank entry.
            For intRowIndex As Integer = 0 To DataPolls.Count - 1

                objPolls = DataPolls.Item(intRowIndex)

                DgvPolls.Rows.Add()
                objRow = DgvPolls.Rows(intRowIndex)

                objRow.Cells(ColCode.Name).Value = CType(objPolls(0), String)
                objRow.Cells(ColName.Name).Value = CType(objPolls(1), String)
                objRow.Cells(ColPlaceName.Name).Value = CType(objPolls(2), String)
                objRow.Cells(ColTimeZone.Name).Value = CType(objPolls(3), String)
                objRow.Cells(ColPlaceAdd.Name).Value = CType(objPolls(4), String)
                objRow.Cells(ColPlaceTel.Name).Value = CType(objPolls(5), String)
                objRow.Cells(ColPlaceFax.Name).Value = CType(objPolls(6), String)

                objRow.Cells(ColSpecify.Name).Value = CType(objPolls(8), Boolean)

                strCountingKey = CType(objPolls(7), String)
                strCountingName = String.Empty
                For intCheckIndex As Integer = 0 To DataCounting.Count - 1
                    objCounting = DataCounting.Item(intCheckIndex)
                    If strCountingKey.Equals(CType(objCounting(0), String)) = True Then
                        strCountingName = CType(objCounting(1), String)
                        Exit For
                    End If
                Next
                objRow.Cells(ColCountingName.Name).Value = strCountingName

                CType(objRow.Cells(ColColor.Name), ControlEditDataGridColorButtonCell).Color = CType(objPolls(9), Color)

            Next

            ' Constituency and ward buttons need either PluralWard or at least one counting
            ' district; the election button needs both, and it is hidden as well as disabled
            ' otherwise. Example: PluralWard False with 2 counting districts enables constituency
            ' and ward, and hides the election button.
            BtnToAccept.Enabled = True
            BtnToCounting.Enabled = True
            BtnToConstituency.Enabled = (AppGlobal.System.PluralWard = True Or DataCounting.Count > 0)
            BtnToWard.Enabled = (AppGlobal.System.PluralWard = True Or DataCounting.Count > 0)
            Dim PluralConstituency As Boolean = (AppGlobal.System.PluralWard = True And DataCounting.Count > 0)
            BtnToElection.Visible = PluralConstituency
            BtnToElection.Enabled = PluralConstituency

        End If

        Return blnIsRet

    End Function

    ''' <summary>
    ''' Opens the acceptance-place dialog modally and disposes it; only an OK result sets
    ''' mIsChangeAccept. The counting, constituency and ward buttons below follow the same pattern
    ''' with their own flag.
    ''' </summary>
    Private Sub BtnToAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnToAccept.Click

        Dim objForm As New マスタ登録_管轄区受付場所設定
        Dim dlgRetCode As DialogResult
        dlgRetCode = objForm.ShowDialog(Me)
        If objForm.IsDisposed = False Then objForm.Dispose()
        objForm = Nothing

        If dlgRetCode = Windows.Forms.DialogResult.OK Then
            mIsChangeAccept = True
        End If

    End Sub

    Private Sub BtnToConstituency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnToConstituency.Click

        Dim objForm As New マスタ登録_管轄区選挙区設定
        Dim dlgRetCode As DialogResult
        dlgRetCode = objForm.ShowDialog(Me)
        If objForm.IsDisposed = False Then objForm.Dispose()
        objForm = Nothing

        If dlgRetCode = Windows.Forms.DialogResult.OK Then
            mIsChangeConstituency = True
        End If

    End Sub

    Private Sub BtnToCounting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnToCounting.Click

        Dim objForm As New マスタ登録_管轄区開票区設定
        Dim dlgRetCode As DialogResult
        dlgRetCode = objForm.ShowDialog(Me)
        If objForm.IsDisposed = False Then objForm.Dispose()
        objForm = Nothing

        If dlgRetCode = Windows.Forms.DialogResult.OK Then
            mIsChangeCounting = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the editor for the current method; when it is still NONE, ShowFormElection first asks
    ''' for a method.
    ''' </summary>
    Private Sub BtnToElection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnToElection.Click
        ShowFormElection(mWayOffNoElection)
    End Sub

    Private Sub BtnToWard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnToWard.Click

        Dim objForm As New マスタ登録_管轄区行政区設定
        Dim dlgRetCode As DialogResult
        dlgRetCode = objForm.ShowDialog(Me)
        If objForm.IsDisposed = False Then objForm.Dispose()
        objForm = Nothing

        If dlgRetCode = Windows.Forms.DialogResult.OK Then
            mIsChangeWard = True
        End If


    End Sub

    ''' <summary>
    ''' Deletes every row of 不可能選挙マスタ inside a serializable transaction and retries on the two lock
    ''' error codes. Returns True once the delete is committed, False after showing an error. The
    ''' loop runs until a commit or a recorded error; a lock error with intRetry below 3 records
    ''' neither, so that attempt is rolled back, the connection closed, and after 500 ms it runs
    ''' again.
    ''' </summary>
    Private Function clearNoElectionData() As Boolean

        '//不可能選挙のデータクリアを行う
        '/ 戻値：True=処理続行可能、False=処理を中断

        Dim objExcept As MessageDialogErrorException = Nothing

        Dim objCom As DbCommand()
        Dim objTran As DbTransaction() = Nothing

        objCom = Nothing
        Dim strSql As String = String.Empty
        Dim isCommit As Boolean = False

        Dim intRetry As Integer = 0
        Do While isCommit = False And objExcept Is Nothing

            Try
                '//トランザクションを設定
                AppGlobal.DB.OpenConnection()
                ' GetDataTransaction and GetDataCommand return arrays. Command i is bound to
                ' transaction i and each statement below runs on every pair, so the command array
                ' must be at least as long as the transaction array.
                objTran = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)

                objCom = AppGlobal.DB.GetDataCommand()
                For index As Integer = 0 To objTran.Length - 1
                    objCom(index).Transaction = objTran(index)
                Next

                'テーブルをClear
                strSql = "DELETE FROM 不可能選挙マスタ;"
                For intIndex As Integer = 0 To objTran.Length - 1
                    objCom(intIndex).CommandText = strSql
#If TRAPERROR = 0 Then
                    objCom(intIndex).ExecuteNonQuery()
#End If
                Next

                isCommit = True

            Catch exOleDb As Data.OleDb.OleDbException
                ' Retry trace: attempts with intRetry 0, 1 and 2 fail without an error and sleep;
                ' the fourth attempt, at intRetry 3, records the busy message. That gives at most
                ' four attempts and 1.5 seconds of waiting. Any other OleDb error or other
                ' exception ends the loop at once.
                Select Case exOleDb.Errors(0).NativeError
                    Case -544083682, -67306500      '//Ms-Access Microsoft Access データベース エンジンでこのレコードをロックできませんでした。
                        If intRetry >= 3 Then
                            objExcept = New ExceptionDbUpdate( _
                                "他の端末がデータにアクセス中です。" & _
                                "↓" & _
                                "しばらく待ってから再度実行してください。", _
                                exOleDb, _
                                strSql)
                        End If

                    Case Else
                        objExcept = New ExceptionDbUpdate( _
                            exOleDb.Message, _
                            exOleDb, _
                            strSql)
                End Select
            Catch ex As Exception
                objExcept = New ExceptionDbUpdate(ex.Message, ex, strSql)
            End Try

            Try
                ' Commits only when the work finished without error; every other case rolls back.
                ' A failure during commit or rollback replaces the error with ExceptionDbConnect,
                ' which also ends the loop.
                If objTran IsNot Nothing Then
                    For index As Integer = 0 To objTran.Length - 1
                        If objExcept Is Nothing And isCommit Then
                            objTran(index).Commit()
                        Else
                            objTran(index).Rollback()
                        End If
                    Next
                End If
            Catch ex As Exception
                objExcept = New ExceptionDbConnect(ex.Message, ex)
            End Try

            'データベース切断
            If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()

            ' Commands and transactions are disposed and cleared on every pass, so the next
            ' attempt starts with fresh objects from AppGlobal.DB.
            If objCom IsNot Nothing Then
                For index As Integer = 0 To objCom.Length - 1
                    objCom(index).Dispose()
                    objCom(index) = Nothing
                Next
                objCom = Nothing
            End If

            If objTran IsNot Nothing Then
                For index As Integer = 0 To objTran.Length - 1
                    objTran(index).Dispose()
                    objTran(index) = Nothing
                Next
                objTran = Nothing
            End If

            ' Neither committed nor failed means a lock error still within the retry budget.
            If objExcept Is Nothing And isCommit = False Then
                System.Threading.Thread.Sleep(500)
                intRetry += 1
            End If

        Loop

        '/ エラーがあった場合にはメッセージを表示して終了
        If objExcept IsNot Nothing Then
            ShowErrorBox( _
                AppGlobal.User, _
                "情報の保存中にエラーが発生しました。", _
                objExcept, _
                objExcept.SqlString)
        End If

        Return (objExcept Is Nothing)

    End Function

    ''' <summary>
    ''' Reads the eight tables named by Constituency.TableNames in enum order into the shared lists,
    ''' then reads the code lengths. Order matters: positions 0 to 4 fill DataPolls, DataCounting,
    ''' DataConstituency, DataAccept and DataWard, and positions 5 to 7 are link tables that extend
    ''' rows of those lists, so the base lists must already be loaded. Column names come from the
    ''' Index enums, and each enum's first name is the key and sort column. On error it shows the
    ''' failing SQL and returns False.
    ''' </summary>
    Private Function getFromDatabase() As Boolean

        Dim intRet As Boolean = True

        Dim strKeysTables As String()
        Dim strKeysPolls As String()
        Dim strKeysCounting As String()
        Dim strKeysConstituency As String()
        Dim strKeysAccept As String()
        Dim strKeysWard As String()

        strKeysTables = [Enum].GetNames(GetType(Constituency.TableNames))
        strKeysPolls = [Enum].GetNames(GetType(IndexPolls))
        strKeysCounting = [Enum].GetNames(GetType(IndexCounting))
        strKeysConstituency = [Enum].GetNames(GetType(IndexConstituency))
        strKeysAccept = [Enum].GetNames(GetType(IndexAccept))
        strKeysWard = [Enum].GetNames(GetType(IndexWard))

        Dim strSql As String = Nothing
        Dim objData As DataTable = Nothing

        Try

            ' Example: position 5 gives SELECT * FROM [table] ORDER BY [constituency
            ' key]ASC,[counting key]ASC. The order of the link tables does not affect the result,
            ' because they are only searched with DataTable.Select.
            For intLoop As Integer = 0 To strKeysTables.Length - 1

                '//データを取得
                strSql = "SELECT * FROM [" & strKeysTables(intLoop) & "] ORDER BY "
                Select Case intLoop
                    Case 0
                        strSql = strSql _
                                & "[" & strKeysPolls(0) & "]" _
                                & "ASC;"
                    Case 1
                        strSql = strSql _
                                & "[" & strKeysCounting(0) & "]" _
                                & "ASC;"
                    Case 2
                        strSql = strSql _
                                & "[" & strKeysConstituency(0) & "]" _
                                & "ASC;"
                    Case 3
                        strSql = strSql _
                                & "[" & strKeysAccept(0) & "]" _
                                & "ASC;"
                    Case 4
                        strSql = strSql _
                                & "[" & strKeysWard(0) & "]" _
                                & "ASC;"
                    Case 5
                        strSql = strSql _
                                & "[" & strKeysConstituency(0) & "]" _
                                & "ASC," _
                                & "[" & strKeysCounting(0) & "]" _
                                & "ASC;"
                    Case 6
                        strSql = strSql _
                                & "[" & strKeysWard(0) & "]" _
                                & "ASC," _
                                & "[" & strKeysCounting(0) & "]" _
                                & "ASC;"
                    Case 7
                        strSql = strSql _
                                & "[" & strKeysAccept(0) & "]" _
                                & "ASC," _
                                & "[" & strKeysCounting(0) & "]" _
                                & "ASC;"
                End Select

                objData = AppGlobal.DB.GetDataTable(strSql)

                Select Case intLoop
                    Case 0      '投票区
                        ' Each polls row becomes a list of IndexPollsLength slots in the layout
                        ' DecisionData also builds; the designated flag is True only for the
                        ' integer 1.
                        For intPollsIndex As Integer = 0 To objData.Rows.Count - 1
                            Dim objRow As DataRow = objData.Rows(intPollsIndex)
                            Dim objParam As New ArrayList(IndexPollsLength)
                            For intLoopParam As Integer = 0 To objParam.Capacity - 1
                                objParam.Add(Nothing)
                            Next
                            objParam.Item(0) = GetString(objRow(strKeysPolls(0)))
                            objParam.Item(1) = GetString(objRow(strKeysPolls(1)))
                            objParam.Item(2) = GetString(objRow(strKeysPolls(2)))
                            objParam.Item(3) = GetString(objRow(strKeysPolls(3)))
                            objParam.Item(4) = GetString(objRow(strKeysPolls(4)))
                            objParam.Item(5) = GetString(objRow(strKeysPolls(5)))
                            objParam.Item(6) = GetString(objRow(strKeysPolls(6)))
                            objParam.Item(7) = GetString(objRow(strKeysPolls(7)))
                            objParam.Item(8) = (GetInteger(objRow(strKeysPolls(8))) = 1)
                            objParam.Item(9) = GetColor(objRow(strKeysPolls(9)))
                            DataPolls.Add(objParam)
                        Next

                    Case 1      '開票区
                        For intCountingIndex As Integer = 0 To objData.Rows.Count - 1

                            Dim objRow As DataRow = objData.Rows(intCountingIndex)
                            Dim objParam As New ArrayList(IndexCountingLength)
                            For intLoopParam As Integer = 0 To objParam.Capacity - 1
                                objParam.Add(Nothing)
                            Next
                            objParam.Item(0) = GetString(objRow(strKeysCounting(0)))
                            objParam.Item(1) = GetString(objRow(strKeysCounting(1)))
                            objParam.Item(2) = GetString(objRow(strKeysCounting(2)))
                            objParam.Item(3) = GetString(objRow(strKeysCounting(3)))
                            objParam.Item(4) = GetColor(objRow(strKeysCounting(4)))
                            DataCounting.Add(objParam)

                        Next

                    ' The election kind goes through GetElectionKind; saveToDatabase writes NONE
                    ' back as NULL and any other kind as a two-digit code.
                    Case 2      '選挙区
                        For intConstituencyIndex As Integer = 0 To objData.Rows.Count - 1

                            Dim objRow As DataRow = objData.Rows(intConstituencyIndex)
                            Dim objParam As New ArrayList(IndexConstituencyLength)
                            For intLoopParam As Integer = 0 To objParam.Capacity - 1
                                objParam.Add(Nothing)
                            Next
                            objParam.Item(0) = GetString(objRow(strKeysConstituency(0)))
                            objParam.Item(1) = GetElectionKind(objRow(strKeysConstituency(1)))
                            objParam.Item(2) = GetString(objRow(strKeysConstituency(2)))
                            objParam.Item(3) = GetString(objRow(strKeysConstituency(3)))
                            objParam.Item(4) = GetColor(objRow(strKeysConstituency(4)))
                            DataConstituency.Add(objParam)

                        Next

                    Case 3      '受付場所
                        For intAcceptIndex As Integer = 0 To objData.Rows.Count - 1

                            Dim objRow As DataRow = objData.Rows(intAcceptIndex)
                            Dim objParam As New ArrayList(IndexAcceptLength)
                            For intLoopParam As Integer = 0 To objParam.Capacity - 1
                                objParam.Add(Nothing)
                            Next
                            objParam.Item(0) = GetString(objRow(strKeysAccept(0)))
                            objParam.Item(1) = GetString(objRow(strKeysAccept(1)))
                            objParam.Item(2) = GetColor(objRow(strKeysAccept(2)))
                            DataAccept.Add(objParam)

                        Next

                    Case 4      '行政区
                        For intWardIndex As Integer = 0 To objData.Rows.Count - 1

                            Dim objRow As DataRow = objData.Rows(intWardIndex)
                            Dim objParam As New ArrayList(IndexWardLength)
                            For intLoopParam As Integer = 0 To objParam.Capacity - 1
                                objParam.Add(Nothing)
                            Next
                            objParam.Item(0) = GetString(objRow(strKeysWard(0)))
                            objParam.Item(1) = GetString(objRow(strKeysWard(1)))
                            objParam.Item(2) = GetString(objRow(strKeysWard(2)))
                            objParam.Item(3) = GetColor(objRow(strKeysWard(3)))
                            DataWard.Add(objParam)

                        Next

                    Case 5
                        ' For each counting district in DataCounting order, appends its key and
                        ' whether a link row exists, after the base fields. With counting keys A
                        ' and B, a constituency row gains A, flag, B, flag starting at
                        ' IndexConstituencyLength, which is where saveToDatabase reads them.
                        ' Single quotes are doubled so the keys stay literals in the Select
                        ' filter.
                        For intConstituencyIndex As Integer = 0 To DataConstituency.Count - 1
                            Dim objConstituency As ArrayList = DataConstituency.Item(intConstituencyIndex)
                            Dim strConstituencyKey As String = CType(objConstituency(0), String)
                            For intCountingIndex As Integer = 0 To DataCounting.Count - 1
                                Dim strCountingKey As String = CType(CType(DataCounting.Item(intCountingIndex), ArrayList)(0), String)
                                strSql = "[" & strKeysConstituency(0) & "]" _
                                    & "='" & Replace(strConstituencyKey, "'", "''") & "' " _
                                    & "AND [" & strKeysCounting(0) & "]" _
                                    & "='" & Replace(strCountingKey, "'", "''") & "'"
                                objConstituency.Add(strCountingKey)
                                objConstituency.Add(objData.Select(strSql).Length > 0)
                            Next
                        Next
                    ' Wards get the same appended key and flag pairs as constituencies, starting
                    ' at IndexWardLength.
                    Case 6
                        For intWardIndex As Integer = 0 To DataWard.Count - 1
                            Dim objWard As ArrayList = DataWard.Item(intWardIndex)
                            Dim strWardKey As String = CType(objWard(0), String)
                            For intCountingIndex As Integer = 0 To DataCounting.Count - 1
                                Dim strCountingKey As String = CType(CType(DataCounting.Item(intCountingIndex), ArrayList)(0), String)
                                strSql = "[" & strKeysWard(0) & "]" _
                                    & "='" & Replace(strWardKey, "'", "''") & "' " _
                                    & "AND [" & strKeysCounting(0) & "]" _
                                    & "='" & Replace(strCountingKey, "'", "''") & "'"
                                objWard.Add(strCountingKey)
                                objWard.Add(objData.Select(strSql).Length > 0)
                            Next
                        Next
                    ' Unlike the other two link tables, an empty acceptance link table counts as
                    ' linked to every counting district: blnIsRet stays True, so the next save
                    ' inserts every pairing.
                    Case 7
                        For intAcceptIndex As Integer = 0 To DataAccept.Count - 1
                            Dim objAccept As ArrayList = DataAccept.Item(intAcceptIndex)
                            Dim strAcceptKey As String = CType(objAccept(0), String)
                            For intCountingIndex As Integer = 0 To DataCounting.Count - 1
                                Dim strCountingKey As String = CType(CType(DataCounting.Item(intCountingIndex), ArrayList)(0), String)
                                Dim blnIsRet As Boolean = True
                                If objData.Rows.Count > 0 Then
                                    strSql = "[" & strKeysAccept(0) & "]" _
                                        & "='" & Replace(strAcceptKey, "'", "''") & "' " _
                                        & "AND [" & strKeysCounting(0) & "]" _
                                        & "='" & Replace(strCountingKey, "'", "''") & "'"
                                    blnIsRet = objData.Select(strSql).Length > 0
                                End If
                                objAccept.Add(strCountingKey)
                                objAccept.Add(blnIsRet)
                            Next
                        Next
                End Select

                ' Each table is disposed before the next query reuses objData.
                objData.Dispose()
                objData = Nothing

            Next

            '//CODE桁数を取得
            strSql = "SELECT [c_key]AS[ID]," _
                   & "[c_ad]AS[桁数] " _
                   & "FROM [目次マスタ] " _
                   & "WHERE (" _
                   & "[c_key]" _
                   & "IN('02','06','91','92')" _
                   & ") AND (" _
                   & "[c_ad]" _
                   & "IS NOT NULL)" _
                   & "AND(NOT [c_ad]='')" _
                   & " " _
                   & "ORDER BY [c_key]ASC;"

            ' Each of the four keys sets one code length, with the current value passed as
            ' GetInteger's second argument. A key absent from 目次マスタ, or with an empty or NULL
            ' c_ad, is dropped by the WHERE and leaves its length unchanged. The ward length is
            ' set to 5 whatever the table holds.
            objData = AppGlobal.DB.GetDataTable(strSql)

            For intRowIndex As Integer = 0 To objData.Rows.Count - 1
                Dim objRow As DataRow = objData.Rows(intRowIndex)
                Dim strTableKey As String = GetString(objRow("ID"))
                Select Case strTableKey
                    Case "02"
                        CodeLengthPolls = GetInteger(objRow("桁数"), CodeLengthPolls)
                    Case "06"
                        CodeLengthAccept = GetInteger(objRow("桁数"), CodeLengthAccept)
                    Case "91"
                        CodeLengthConstituency = GetInteger(objRow("桁数"), CodeLengthConstituency)
                    Case "92"
                        CodeLengthCounting = GetInteger(objRow("桁数"), CodeLengthCounting)
                End Select
            Next
            CodeLengthWard = 5


        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "管轄区の情報取得中にエラーが発生しました。", ex, strSql)
            intRet = False
        Finally
            ' Disposes the table that was in use when an exception occurred.
            If objData IsNot Nothing Then
                objData.Dispose()
                objData = Nothing
            End If
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Builds MstElectionKind with a leading (共通) entry holding Integer.MinValue, followed by one
    ''' entry per 選挙種別マスタ row in key order. A VB array bound is the upper index, so 3 rows give
    ''' indexes 0 to 3, four entries. Any error leaves MstElectionKind Nothing, and the return value
    ''' reports exactly that.
    ''' </summary>
    Private Function getMasterData() As Boolean

        MstElectionKind = Nothing

        Dim strSql As String = Nothing
        Dim objData As DataTable = Nothing

        Try
            '選挙種別の名称マスタを取得
            strSql = "SELECT [c_key]AS[Code]," _
                   & "[c_seki]AS[Name] " _
                   & "FROM [選挙種別マスタ] " _
                   & "ORDER BY [c_key]ASC;"
            objData = AppGlobal.DB.GetDataTable(strSql)

            Dim kind As ElectionKind
            Dim name As String

            MstElectionKind = New CodeItemInteger(objData.Rows.Count) {}
            MstElectionKind(0) = New CodeItemInteger("(共通)", Integer.MinValue)
            For index As Integer = 0 To objData.Rows.Count - 1
                kind = GetElectionKind(objData.Rows(index)("Code"))
                name = GetString(objData.Rows(index)("Name"))
                MstElectionKind(index + 1) = New CodeItemInteger(name, kind)
            Next

        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "選挙種別の情報取得中にエラーが発生しました。", ex, strSql)
            MstElectionKind = Nothing
        Finally
            If objData IsNot Nothing Then
                objData.Dispose()
                objData = Nothing
            End If
        End Try

        Return (MstElectionKind IsNot Nothing)

    End Function

    ''' <summary>
    ''' Color.Empty becomes SQL NULL; any other colour is written as its ARGB value minus that of
    ''' opaque black. Color.Black.ToArgb is -16777216, so opaque red (ARGB -65536) is stored as
    ''' 16711680 and black itself as 0. The ByRef argument is only read.
    ''' </summary>
    Private Function getSqlColorValue(ByRef objColor As Color) As String

        If objColor.Equals(Color.Empty) Then
            Return "NULL"
        Else
            Return (objColor.ToArgb - Color.Black.ToArgb).ToString
        End If

    End Function

    ''' <summary>
    ''' Returns whether at least one row exists. Errors are only logged through OnlyOutputError and
    ''' reported as no data, so in ShowFormElection a failed check leads to the method selection
    ''' dialog instead of forcing COUNTING.
    ''' </summary>
    Private Function hasNoElectionData() As Boolean

        '//不可能選挙のデータの有無を確認する
        '/ 戻値：True=データあり、False=データなし

        Dim result As Boolean = False

        Dim strSql As String = "SELECT TOP 1 * FROM 不可能選挙マスタ;"
        Dim objData As DataTable = Nothing

        Try
            '//存在チェック
            objData = AppGlobal.DB.GetDataTable(strSql)
            result = (objData.Rows.Count > 0)
        Catch exception As Exception
            OnlyOutputError(AppGlobal.User, , exception, strSql)
            result = False
        Finally
            If objData IsNot Nothing Then
                objData.Dispose()
                objData = Nothing
            End If
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Rewrites all eight tables from the in-memory lists inside one serializable transaction per
    ''' attempt. Each table is emptied and refilled in enum order, then 不可能選挙マスタ rows for counting
    ''' districts that no longer exist are deleted, and everything commits together. Retry, commit
    ''' and cleanup follow the same rules as clearNoElectionData; success also shows a confirmation
    ''' box.
    ''' </summary>
    Private Function saveToDatabase() As Boolean

        '//データベースをalterする
        '/ 戻値：True=処理続行可能、False=処理を中断

        Dim strKeysTables As String() = [Enum].GetNames(GetType(Constituency.TableNames))
        Dim strKeysPolls As String() = [Enum].GetNames(GetType(IndexPolls))
        Dim strKeysCounting As String() = [Enum].GetNames(GetType(IndexCounting))
        Dim strKeysConstituency As String() = [Enum].GetNames(GetType(IndexConstituency))
        Dim strKeysAccept As String() = [Enum].GetNames(GetType(IndexAccept))
        Dim strKeysWard As String() = [Enum].GetNames(GetType(IndexWard))

        Dim objExcept As MessageDialogErrorException = Nothing

        Dim objCom As DbCommand()
        Dim objTran As DbTransaction() = Nothing

        objCom = Nothing
        Dim strSql As String = String.Empty
        Dim isCommit As Boolean = False

        Dim intRetry As Integer = 0
        Do While isCommit = False And objExcept Is Nothing

            Try
                '//トランザクションを設定
                AppGlobal.DB.OpenConnection()
                objTran = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)

                objCom = AppGlobal.DB.GetDataCommand()
                For index As Integer = 0 To objTran.Length - 1
                    objCom(index).Transaction = objTran(index)
                Next

                'テーブルをClear
                For intTables As Integer = 0 To strKeysTables.Length - 1
                    ' Delete and inserts for each table run inside the one transaction, so a
                    ' failure in any table rolls back all of them.
                    strSql = "DELETE FROM [" & strKeysTables(intTables) & "];"
                    For intIndex As Integer = 0 To objTran.Length - 1
                        objCom(intIndex).CommandText = strSql
#If TRAPERROR = 0 Then
                        objCom(intIndex).ExecuteNonQuery()
#End If
                    Next

                    '登録処理
                    Dim strKeys() As String = Nothing
                    Dim intLoopMaximum As Integer = 0
                    ' Link tables at positions 5 to 7 have two key columns and one candidate row
                    ' per parent and counting-district pair, so the loop count is a product: 4
                    ' wards and 3 counting districts give 12 candidates, and only flagged pairs
                    ' are inserted. With no counting districts the count is 0 and the divisions
                    ' below never run.
                    Select Case intTables
                        Case 0
                            strKeys = strKeysPolls
                            intLoopMaximum = DataPolls.Count
                        Case 1
                            strKeys = strKeysCounting
                            intLoopMaximum = DataCounting.Count
                        Case 2
                            strKeys = strKeysConstituency
                            intLoopMaximum = DataConstituency.Count
                        Case 3
                            strKeys = strKeysAccept
                            intLoopMaximum = DataAccept.Count
                        Case 4
                            strKeys = strKeysWard
                            intLoopMaximum = DataWard.Count
                        Case 5
                            strKeys = New String() {strKeysConstituency(0), strKeysCounting(0)}
                            intLoopMaximum = DataConstituency.Count * DataCounting.Count
                        Case 6
                            strKeys = New String() {strKeysWard(0), strKeysCounting(0)}
                            intLoopMaximum = DataWard.Count * DataCounting.Count
                        Case 7
                            strKeys = New String() {strKeysAccept(0), strKeysCounting(0)}
                            intLoopMaximum = DataAccept.Count * DataCounting.Count
                    End Select

                    ' strValues matches the column list in length and is reused across rows. A
                    ' skipped link pair leaves old values in it, but they are only used when
                    ' blnIsRet is True, after being overwritten.
                    Dim strValues(strKeys.Length - 1) As String

                    For intIndex As Integer = 0 To intLoopMaximum - 1
                        Dim blnIsRet As Boolean = True
                        Dim objData As ArrayList
                        Select Case intTables
                            Case 0  '投票区
                                ' Values are placed by position, so the names in IndexPolls must
                                ' follow the DataPolls slot order; the designated flag is written
                                ' as 1 or 0.
                                objData = DataPolls.Item(intIndex)
                                '投票区コード
                                strValues(0) = GetSqlStringValue(CType(objData.Item(0), String))
                                strValues(1) = GetSqlStringValue(CType(objData.Item(1), String))
                                strValues(2) = GetSqlStringValue(CType(objData.Item(2), String))
                                strValues(3) = GetSqlStringValue(CType(objData.Item(3), String))
                                strValues(4) = GetSqlStringValue(CType(objData.Item(4), String))
                                strValues(5) = GetSqlStringValue(CType(objData.Item(5), String))
                                strValues(6) = GetSqlStringValue(CType(objData.Item(6), String))
                                strValues(7) = GetSqlStringValue(CType(objData.Item(7), String))
                                strValues(9) = getSqlColorValue(CType(objData.Item(9), Color))
                                If CType(objData.Item(8), Boolean) = True Then
                                    strValues(8) = "1"
                                Else
                                    strValues(8) = "0"
                                End If
                            Case 1  '開票区
                                objData = DataCounting.Item(intIndex)
                                '開票区コード
                                strValues(0) = GetSqlStringValue(CType(objData.Item(0), String))
                                strValues(1) = GetSqlStringValue(CType(objData.Item(1), String))
                                strValues(2) = GetSqlStringValue(CType(objData.Item(2), String))
                                strValues(3) = GetSqlStringValue(CType(objData.Item(3), String))
                                strValues(4) = getSqlColorValue(CType(objData.Item(4), Color))
                            Case 2  '選挙区
                                objData = DataConstituency.Item(intIndex)
                                '選挙区コード
                                strValues(0) = GetSqlStringValue(CType(objData.Item(0), String))
                                strValues(2) = GetSqlStringValue(CType(objData.Item(2), String))
                                strValues(3) = GetSqlStringValue(CType(objData.Item(3), String))
                                strValues(4) = getSqlColorValue(CType(objData.Item(4), Color))
                                '指定区
                                Dim kind As ElectionKind = CType(objData.Item(1), ElectionKind)
                                ' ElectionKind NONE is stored as NULL and any other kind as its
                                ' integer value padded to two digits, so 3 becomes 03.
                                If kind = ElectionKind.NONE Then
                                    strValues(1) = "NULL"
                                Else
                                    strValues(1) = CInt(kind).ToString.PadLeft(2, "0"c)
                                End If
                            Case 3  '受付場所
                                objData = DataAccept.Item(intIndex)
                                '受付所コード
                                strValues(0) = GetSqlStringValue(CType(objData.Item(0), String))
                                strValues(1) = GetSqlStringValue(CType(objData.Item(1), String))
                                strValues(2) = getSqlColorValue(CType(objData.Item(2), Color))
                            Case 4  '行政区
                                objData = DataWard.Item(intIndex)
                                '行政区コード
                                strValues(0) = GetSqlStringValue(CType(objData.Item(0), String))
                                strValues(1) = GetSqlStringValue(CType(objData.Item(1), String))
                                strValues(2) = GetSqlStringValue(CType(objData.Item(2), String))
                                strValues(3) = getSqlColorValue(CType(objData.Item(3), Color))
                            Case 5  '選挙区・開票区関連
                                ' Splits the flat index into parent row intIndex \
                                ' DataCounting.Count and counting position intIndex Mod
                                ' DataCounting.Count. That position's key sits at the base length
                                ' plus position × 2 and its flag one slot later. With 3 counting
                                ' districts, intIndex 4 gives row 1, position 1, key at base + 2
                                ' and flag at base + 3.
                                objData = DataConstituency.Item(intIndex \ DataCounting.Count)
                                Dim intDataIndex As Integer = _
                                    IndexConstituencyLength _
                                    + (intIndex Mod DataCounting.Count) * 2
                                blnIsRet = CType(objData.Item(intDataIndex + 1), Boolean)
                                If blnIsRet = True Then
                                    '選挙区コード
                                    strValues(0) = GetSqlStringValue(CType(objData(0), String))
                                    '開票区コード
                                    strValues(1) = GetSqlStringValue(CType(objData(intDataIndex), String))
                                End If
                            Case 6  '行政区・開票区関連
                                ' Same split as for constituencies, with the appended pairs
                                ' starting at IndexWardLength.
                                objData = DataWard.Item(intIndex \ DataCounting.Count)
                                Dim intDataIndex As Integer = _
                                    IndexWardLength _
                                    + (intIndex Mod DataCounting.Count) * 2
                                blnIsRet = CType(objData.Item(intDataIndex + 1), Boolean)
                                If blnIsRet = True Then
                                    '行政区コード
                                    strValues(0) = GetSqlStringValue(CType(objData(0), String))
                                    '開票区コード
                                    strValues(1) = GetSqlStringValue(CType(objData(intDataIndex), String))
                                End If
                            Case 7  '受付所・開票区関連
                                ' Same split again, starting at IndexAcceptLength; pairs defaulted
                                ' to True when the link table was empty are all inserted here.
                                objData = DataAccept.Item(intIndex \ DataCounting.Count)
                                Dim intDataIndex As Integer = _
                                    IndexAcceptLength _
                                    + (intIndex Mod DataCounting.Count) * 2
                                blnIsRet = CType(objData.Item(intDataIndex + 1), Boolean)
                                If blnIsRet = True Then
                                    '受付所コード
                                    strValues(0) = GetSqlStringValue(CType(objData(0), String))
                                    '開票区コード
                                    strValues(1) = GetSqlStringValue(CType(objData(intDataIndex), String))
                                End If
                        End Select

                        ' Builds INSERT INTO
                        ' [table]([col],...,[UpdateTime],[UpdateUser])VALUES(values,...,server
                        ' time,user ID). The values are already SQL literals from
                        ' GetSqlStringValue, getSqlColorValue or the code above, so strKeys and
                        ' strValues must have the same length and order.
                        If blnIsRet = True Then
                            '//データ挿入
                            strSql = "INSERT INTO [" & strKeysTables(intTables) & "]("
                            For intKeyIndex As Integer = 0 To strKeys.Length - 1
                                strSql = strSql & "[" & strKeys(intKeyIndex) & "],"
                            Next
                            strSql = strSql & "[UpdateTime],[UpdateUser])VALUES("
                            For intKeyIndex As Integer = 0 To strValues.Length - 1
                                strSql = strSql & strValues(intKeyIndex) & ","
                            Next
                            strSql = strSql & AppGlobal.DB.GetServerNowSql & ","
                            strSql = strSql & GetSqlStringValue(AppGlobal.User.UserID) & ");"

                            For intCommandIndex As Integer = 0 To objTran.Length - 1
                                objCom(intCommandIndex).CommandText = strSql
#If TRAPERROR = 0 Then
                                objCom(intCommandIndex).ExecuteNonQuery()
#End If
                            Next
                        End If
                    Next
                Next

                '0件の開票区設定の削除
                If DataCounting.Count < 1 Then
                    ' Keeps 不可能選挙マスタ in line with the saved counting districts: with none left
                    ' every row is deleted; otherwise rows whose CodeS is not one of the current
                    ' keys are removed, each key formatted by GetSqlStringValue and separated by
                    ' commas.
                    strSql = "DELETE FROM 不可能選挙マスタ;"
                Else
                    strSql = "DELETE FROM 不可能選挙マスタ WHERE [CodeS] NOT IN("
                    For index As Integer = 0 To DataCounting.Count - 1
                        Dim obj As ArrayList = DataCounting(index)
                        If index > 0 Then strSql &= ","
                        strSql &= GetSqlStringValue(CType(obj(0), String))
                    Next
                    strSql &= ");"
                End If
                For intCommandIndex As Integer = 0 To objTran.Length - 1
                    objCom(intCommandIndex).CommandText = strSql
#If TRAPERROR = 0 Then
                    objCom(intCommandIndex).ExecuteNonQuery()
#End If
                Next

                isCommit = True

            Catch exOleDb As Data.OleDb.OleDbException
                ' Same lock retry as in clearNoElectionData: at most four attempts, 500 ms apart.
                Select Case exOleDb.Errors(0).NativeError
                    Case -544083682, -67306500      '//Ms-Access Microsoft Access データベース エンジンでこのレコードをロックできませんでした。
                        If intRetry >= 3 Then
                            objExcept = New ExceptionDbUpdate( _
                                "他の端末がデータにアクセス中です。" & _
                                "↓" & _
                                "しばらく待ってから再度実行してください。", _
                                exOleDb, _
                                strSql)
                        End If

                    Case Else
                        objExcept = New ExceptionDbUpdate( _
                            exOleDb.Message, _
                            exOleDb, _
                            strSql)
                End Select
            Catch ex As Exception
                objExcept = New ExceptionDbUpdate(ex.Message, ex, strSql)
            End Try

            Try
                If objTran IsNot Nothing Then
                    For index As Integer = 0 To objTran.Length - 1
                        If objExcept Is Nothing And isCommit Then
                            objTran(index).Commit()
                        Else
                            objTran(index).Rollback()
                        End If
                    Next
                End If
            Catch ex As Exception
                objExcept = New ExceptionDbConnect(ex.Message, ex)
            End Try

            'データベース切断
            If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()

            If objCom IsNot Nothing Then
                For index As Integer = 0 To objCom.Length - 1
                    objCom(index).Dispose()
                    objCom(index) = Nothing
                Next
                objCom = Nothing
            End If

            If objTran IsNot Nothing Then
                For index As Integer = 0 To objTran.Length - 1
                    objTran(index).Dispose()
                    objTran(index) = Nothing
                Next
                objTran = Nothing
            End If

            If objExcept Is Nothing And isCommit = False Then
                System.Threading.Thread.Sleep(500)
                intRetry += 1
            End If

        Loop

        '/ エラーがあった場合にはメッセージを表示して終了
        If objExcept IsNot Nothing Then
            ShowErrorBox( _
                AppGlobal.User, _
                "情報の保存中にエラーが発生しました。", _
                objExcept, _
                objExcept.SqlString)
        Else
            ' The confirmation appears only when the commit succeeded, which is also the only case
            ' that returns True.
            ShowInformationBox(Me, "管轄区の情報を保存しました。")
        End If

        Return (objExcept Is Nothing)

    End Function

#End Region

End Class
