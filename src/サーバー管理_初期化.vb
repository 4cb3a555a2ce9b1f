' Lets an operator, after a password check, empty chosen groups of election database tables on SQL
' Server or on an Access (Jet) file. The form stays hidden until the password dialog returns OK.
' Three check boxes correct each other, and the action button turns their combination into a list
' of table names. checkTable and checkView keep only the names that really exist in the database
' schema, and checkView also records every view name in ViewNameArray. ClearDBData then empties
' each listed table inside Serializable transactions, using TRUNCATE on SQL Server with DELETE as
' the fallback and DELETE alone on Jet, while a failed schema read sets TableListFailed so that no
' clearing is attempted.
Imports System.Data.OleDb

'************************************************************************************************
'　処理内容 ：データベース初期化。
'************************************************************************************************
Public Class サーバー管理_初期化

#Region "クラス変数定義"

    ''' <summary>
    ''' Filled by checkView with every view name the database reports, not only the requested ones,
    ''' and read by ClearDBData to send DELETE instead of TRUNCATE for those names. It is never
    ''' cleared, so names pile up across clicks and repeated calls without changing the result of
    ''' its Contains check.
    ''' </summary>
    Dim ViewNameArray As New ArrayList

    ''' <summary>
    ''' This is set when checkTable or checkView cannot read the table list. ClearDBData then
    ''' clears nothing.
    ''' </summary>
    Dim TableListFailed As Boolean = False

#End Region

#Region "Event処理"

    Private Sub Form_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles MyBase.Load

        'Errorコントロール初期化
        Call InitializeErrorBox(Me, AppGlobal.System)

    End Sub

    ''' <summary>
    ''' Hiding the form before ShowDialog keeps the initialization controls out of sight until the
    ''' password dialog closes. The form is shown again whatever the result, then closed unless the
    ''' dialog returned OK.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles Me.Shown
        ' Mono raises Shown again when Visible is set back to True below; the password is asked once
        RemoveHandler Me.Shown, AddressOf Form_Shown

        '表示しない
        Me.Visible = False

        'パスワード画面
        Dim RESULT As DialogResult

        With New サーバー管理_パスワード確認
            .StartPosition = FormStartPosition.CenterScreen
            RESULT = .ShowDialog(Me)
            If .IsDisposed = False Then .Dispose()
        End With

        '表示する
        Me.Visible = True

        'OKじゃなかったら
        If RESULT <> DialogResult.OK Then
            ' Any result other than OK, including cancelling the dialog, ends the form here before
            ' the operator can reach the action button.
            Me.Close()
            BtnClose.PerformClick()
            Exit Sub
        End If

    End Sub

    '初期化チェック
    Private Sub ChkVoterList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkVoterList.CheckedChanged
        ' Any change of the voter-list box, in either direction, unchecks the ticket box and
        ' checks the election box. These assignments fire the other two handlers in turn, whose
        ' conditions then decide which states remain.
        ChkTicket.CheckState = CheckState.Unchecked
        ChkElection.CheckState = CheckState.Checked
    End Sub
    '初期化チェック　入場券は選挙人台帳がクリアされない場合初期化できない。
    Private Sub ChkTicket_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTicket.CheckedChanged
        If ChkVoterList.CheckState = CheckState.Unchecked And ChkTicket.CheckState = CheckState.Checked Then
            ChkVoterList.CheckState = CheckState.Checked
            ' Re-checking is needed because the voter-list handler has just cleared the ticket
            ' box; afterwards all three boxes end checked.
            ChkTicket.CheckState = CheckState.Checked
        End If
    End Sub
    '初期化チェック　選挙人台帳が初期化される場合、選挙人も初期化しないと紐付きがおかしくなる為
    Private Sub ChkElection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkElection.CheckedChanged
        If ChkVoterList.CheckState = CheckState.Checked And ChkElection.CheckState = CheckState.Unchecked Then
            ChkVoterList.CheckState = CheckState.Unchecked
            ChkElection.CheckState = CheckState.Unchecked
        End If
    End Sub

    'クローズボタン押したとき　はクローズ
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Call Me.Close()
    End Sub

    'アクションボタンを押したとき
    Private Sub BtnAction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAction.Click
        Dim isSuccess As Boolean = True
        ' Holds ClearDBData's return value and alone decides whether the completion message is
        ' shown.
        Dim isProcessed As Boolean = False
        Dim transactionArray() As System.Data.Common.DbTransaction = Nothing
        Dim commandArray() As System.Data.Common.DbCommand = Nothing
        Dim tableDataArray As New ArrayList

        Dim BResurt As Boolean
        ' Only a True answer starts the clearing. Otherwise the method skips straight to the
        ' cleanup with nothing done and no message.
        BResurt = ShowQuestionBox(Me, "　初期化してよろしいですか", False)
        If BResurt = True Then

            'コントロール無効化
            Me.Enabled = False

            Dim errMsg As String = String.Empty

            '選挙人台帳異動分
            If isSuccess Then

                Dim I As Integer
                Dim tableNameArray As String()

                tableDataArray = New ArrayList
                ' Reset before the schema reads so that a failure on an earlier click does not
                ' block this one; checkTable and checkView set it again if they fail.
                TableListFailed = False

                ' Both boxes unchecked is the widest case: voter data, election data, the ID
                ' master and voting data are all cleared, and only this branch also looks the
                ' names up as views.
                If ChkVoterList.CheckState = CheckState.Unchecked And ChkElection.CheckState = CheckState.Unchecked Then

                    ' EnforceInstiTrans adds 執行日別施設別不在交付件数 to the list in each of the four
                    ' branches; apart from that the paired lists are identical.
                    If AppGlobal.System.EnforceInstiTrans Then
                        tableNameArray = New String() {"選挙人台帳", "選挙人台帳付帯情報", "選挙人異動情報", _
                                                      "選挙情報", "執行日IDマスタ", "入場券返送情報", "投票者数情報", "投票情報", "執行日別施設別不在交付件数"}
                    Else
                        tableNameArray = New String() {"選挙人台帳", "選挙人台帳付帯情報", "選挙人異動情報", _
                                                      "選挙情報", "執行日IDマスタ", "入場券返送情報", "投票者数情報", "投票情報"}
                    End If

                    'ビュー
                    For I = 0 To checkView(tableNameArray).Count - 1
                        ' The loop bound and each element call checkView afresh, so the view list
                        ' is read once for the count and once per element, and ViewNameArray gains
                        ' a copy of every view each time. Views go into the list first, so
                        ' ClearDBData empties them before the base tables.
                        tableDataArray.Add(checkView(tableNameArray)(I))
                    Next
                    'テーブル
                    For I = 0 To checkTable(tableNameArray).Count - 1
                        ' Same pattern for base tables, each element coming from a fresh
                        ' checkTable call.
                        tableDataArray.Add(checkTable(tableNameArray)(I))
                    Next

                    ' If either schema read failed, TableListFailed makes this return False, so no
                    ' completion message appears.
                    isProcessed = ClearDBData(tableDataArray)
                ElseIf ChkVoterList.CheckState = CheckState.Unchecked And ChkElection.CheckState = CheckState.Checked Then

                    ' Election checked and voter list unchecked: voter records and voting data are
                    ' cleared but 選挙情報 and 執行日IDマスタ are kept. No view lookup happens here, so
                    ' ViewNameArray holds only names found on an earlier click.
                    If AppGlobal.System.EnforceInstiTrans Then
                        tableNameArray = New String() {"選挙人台帳", "選挙人台帳付帯情報", "選挙人異動情報", _
                                                   "入場券返送情報", "投票者数情報", "投票情報", "執行日別施設別不在交付件数"}
                    Else
                        tableNameArray = New String() {"選挙人台帳", "選挙人台帳付帯情報", "選挙人異動情報", _
                                                        "入場券返送情報", "投票者数情報", "投票情報"}
                    End If
                    ' checkTable drops names that are missing from the database, so an absent
                    ' table is skipped instead of raising a SQL error.
                    tableDataArray = (checkTable(tableNameArray))
                    isProcessed = ClearDBData(tableDataArray)

                ElseIf ChkTicket.CheckState = CheckState.Checked Then

                    ' Reached only when the voter-list box is checked, because the first two
                    ' branches take every case with it unchecked. With the ticket box checked,
                    ' 入場券返送情報 is kept and only the vote counts and votes are cleared.
                    If AppGlobal.System.EnforceInstiTrans Then
                        tableNameArray = New String() {"投票者数情報", "投票情報", "執行日別施設別不在交付件数"}
                    Else
                        tableNameArray = New String() {"投票者数情報", "投票情報"}
                    End If
                    tableDataArray = (checkTable(tableNameArray))
                    isProcessed = ClearDBData(tableDataArray)

                Else

                    ' Voter list checked and ticket box unchecked: 入場券返送情報 is cleared along with
                    ' the vote data.
                    If AppGlobal.System.EnforceInstiTrans Then
                        tableNameArray = New String() {"入場券返送情報", _
                                                       "投票者数情報", "投票情報", "執行日別施設別不在交付件数"}
                    Else
                        tableNameArray = New String() {"入場券返送情報", _
                                                      "投票者数情報", "投票情報"}
                    End If
                    tableDataArray = (checkTable(tableNameArray))
                    isProcessed = ClearDBData(tableDataArray)

                End If

                'コントロール有効化
                Me.Enabled = True

            End If

        End If

        '接続解除
        Try
            If transactionArray IsNot Nothing Then
                For i As Integer = 0 To transactionArray.Length - 1
                    If isSuccess = True Then
                        transactionArray(i).Commit()
                    Else
                        transactionArray(i).Rollback()
                    End If
                Next
            End If
        Catch ex As Exception
            isSuccess = False
            Call ShowErrorBox(AppGlobal.User, "初期化中にエラーが発生しました。", ex)
        End Try

        '念のためDBに接続中なら切断
        If AppGlobal.DB.IsOpened Then
            AppGlobal.DB.CloseConnection()
        End If

        'リソースを解放
        If commandArray IsNot Nothing Then
            For i As Integer = 0 To commandArray.Length - 1
                commandArray(i).Dispose()
                commandArray(i) = Nothing
            Next
            commandArray = Nothing
        End If
        If transactionArray IsNot Nothing Then
            For i As Integer = 0 To transactionArray.Length - 1
                transactionArray(i).Dispose()
                transactionArray(i) = Nothing
            Next
            transactionArray = Nothing
        End If


        'OKであれば。
        If isProcessed Then
            ' Shown when ClearDBData returned True. That also happens for a database kind that is
            ' neither SQL Server nor Jet, where no SQL was run at all.
            Call ShowInformationBox(Me, "初期化を完了しました。")
        End If

    End Sub

    'チェックした対象のテーブルを全て初期化する。
    Private Function ClearDBData(ByRef tableNameArray As ArrayList) As Boolean
        ' Starts True and is lowered only by failures in the DELETE pass or in its commit. As a
        ' result, a TRUNCATE failure that the DELETE pass recovers from still returns True and is
        ' not reported.
        Dim result As Boolean = True
        Dim nowTable As DataTable = Nothing
        Dim transactionArray() As System.Data.Common.DbTransaction = Nothing
        Dim commandArray() As System.Data.Common.DbCommand = Nothing
        Dim ret As Integer
        Dim nowExecSql As String = String.Empty
        Dim nowExecTable As String = String.Empty
        Dim nowExecErrorMessage As String = String.Empty
        Dim nowExecErrorTable As String = String.Empty
        Dim nowExecErrorSql As String = String.Empty
        Dim bError As Boolean = False
        Dim dbKind As DatabaseKind

        ' Stops before any SQL, since after a failed read checkTable or checkView may have
        ' returned only part of the list.
        If TableListFailed Then
            Return False
        End If

        '選択されたテーブル名チェック初期化処理。
        dbKind = AppGlobal.DB.GetSettingDatabaseKind()
        If dbKind.Equals(DatabaseKind.SqlServer) Then
            Try
                AppGlobal.DB.OpenConnection()
                ' GetDataTransaction and GetDataCommand return arrays used index by index, with
                ' command i bound to transaction i. Each statement runs once on every pair, so
                ' with two pairs each table is emptied through both.
                transactionArray = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)
                commandArray = AppGlobal.DB.GetDataCommand()
                For i As Integer = 0 To transactionArray.Length - 1
                    commandArray(i).Transaction = transactionArray(i)
                Next
                For i As Integer = 0 To tableNameArray.Count - 1
                    For j As Integer = 0 To transactionArray.Length - 1
                        commandArray(j).CommandTimeout = 0
                        commandArray(j).CommandText = "TRUNCATE TABLE " & tableNameArray(i) & ""
                        ' TRUNCATE TABLE does not accept a view in SQL Server, so a name that
                        ' ViewNameArray knows as a view gets DELETE FROM instead.
                        If ViewNameArray.Contains(tableNameArray(i)) = True Then
                            commandArray(j).CommandText = "DELETE FROM " & tableNameArray(i) & ""
                        End If
                        ' The table and SQL are recorded before executing so that, after an
                        ' exception, the DELETE pass's error message can name the statement that
                        ' failed here.
                        nowExecErrorTable = tableNameArray(i)
                        nowExecErrorSql = commandArray(j).CommandText
                        ret = commandArray(j).ExecuteNonQuery()
                    Next
                Next
            Catch ex2 As Exception
                ' The first exception ends both loops, so later tables are not tried in this pass.
                ' Its message is kept for the combined error text built in the DELETE pass.
                bError = True
                nowExecErrorMessage = ex2.Message
            End Try

            Try
                If transactionArray IsNot Nothing Then
                    For i As Integer = 0 To transactionArray.Length - 1
                        ' In the SQL Server pass each transaction commits only when no TRUNCATE
                        ' failed. A failure is recorded in bError, the transactions roll back, and
                        ' the work goes to the DELETE block below.
                        If bError = False Then
                            transactionArray(i).Commit()
                        Else
                            transactionArray(i).Rollback()
                        End If
                    Next
                End If
            Catch ex As Exception
                ' A commit or rollback failure also sets bError, so every table goes through the
                ' DELETE pass even if some transactions had already committed.
                bError = True
            End Try

            '念のためDBに接続中なら切断
            If AppGlobal.DB.IsOpened Then
                AppGlobal.DB.CloseConnection()
            End If

            If commandArray IsNot Nothing Then
                For i As Integer = 0 To commandArray.Length - 1
                    commandArray(i).Dispose()
                    commandArray(i) = Nothing
                Next
                commandArray = Nothing
            End If
            If transactionArray IsNot Nothing Then
                For i As Integer = 0 To transactionArray.Length - 1
                    transactionArray(i).Dispose()
                    transactionArray(i) = Nothing
                Next
                transactionArray = Nothing
            End If

        End If
        'エラーが有った場合。
        If dbKind.Equals(DatabaseKind.MdbJet) Or bError = True Then
            Try
                AppGlobal.DB.OpenConnection()
                transactionArray = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)
                commandArray = AppGlobal.DB.GetDataCommand()
                For i As Integer = 0 To transactionArray.Length - 1
                    commandArray(i).Transaction = transactionArray(i)
                Next
                For i As Integer = 0 To tableNameArray.Count - 1
                    For j As Integer = 0 To transactionArray.Length - 1
                        commandArray(j).CommandTimeout = 0
                        commandArray(j).CommandText = "DELETE FROM " & tableNameArray(i) & ""
                        nowExecTable = tableNameArray(i)
                        nowExecSql = commandArray(j).CommandText
                        ret = commandArray(j).ExecuteNonQuery()
                    Next
                Next
            Catch ex As MessageDialogErrorException
                'SQLにエラーがあった場合.
                Dim errorMessage As String = String.Empty
                ' When the TRUNCATE pass also failed, its table, SQL and message are put ahead of
                ' the DELETE pass details, so both failures appear in one box.
                If bError Then
                    errorMessage = vbNewLine & nowExecErrorTable & "テーブル処理中にエラーが発生しました。↓(" & nowExecErrorSql & ")↓" & nowExecErrorMessage & "↓"
                End If
                errorMessage = errorMessage & vbNewLine & nowExecTable & "テーブル処理中にエラーが発生しました。↓(" & nowExecSql & ")"
                Call ShowErrorBox(AppGlobal.User, errorMessage, ex)
                ' Setting result to False makes the loop below roll back every transaction instead
                ' of committing.
                result = False

            Catch ex As Exception
                'SQL以外でエラーがあった場合.
                Dim errorMessage As String = String.Empty
                ' Builds the same message as the handler above; only the type of exception caught
                ' differs.
                If bError Then
                    errorMessage = vbNewLine & nowExecErrorTable & "テーブル処理中にエラーが発生しました。↓(" & nowExecErrorSql & ")↓" & nowExecErrorMessage & "↓"
                End If
                errorMessage = errorMessage & vbNewLine & nowExecTable & "テーブル処理中にエラーが発生しました。↓(" & nowExecSql & ")"
                Call ShowErrorBox(AppGlobal.User, errorMessage, ex)
                result = False
            End Try

            Try
                If transactionArray IsNot Nothing Then
                    For i As Integer = 0 To transactionArray.Length - 1
                        ' Commit or rollback follows the outcome of the DELETE pass; a failure
                        ' here is reported and also makes the function return False.
                        If result = True Then
                            transactionArray(i).Commit()
                        Else
                            transactionArray(i).Rollback()
                        End If
                    Next
                End If
            Catch ex As Exception
                Call ShowErrorBox(AppGlobal.User, "処理中にエラーが発生しました。", ex)
                result = False
            End Try

            'リソースを解放
            If AppGlobal.DB.IsOpened Then
                AppGlobal.DB.CloseConnection()
            End If
            If commandArray IsNot Nothing Then
                For i As Integer = 0 To commandArray.Length - 1
                    commandArray(i).Dispose()
                    commandArray(i) = Nothing
                Next
                commandArray = Nothing
            End If
            If transactionArray IsNot Nothing Then
                For i As Integer = 0 To transactionArray.Length - 1
                    transactionArray(i).Dispose()
                    transactionArray(i) = Nothing
                Next
                transactionArray = Nothing
            End If

        End If

        If result = True Then
            Return result
        End If

        Return result

    End Function
    '複数のテーブル名でテーブル一覧を取得する。
    Private Function checkTable(ByVal tableData As String()) As ArrayList
        ' Returns the requested names that exist as base tables, upper-cased and in the order the
        ' schema lists them; requested names that are not found are dropped without error. Only
        ' the schema name is upper-cased before comparing, so a requested name must already be
        ' upper case to match. The Japanese names passed in are unchanged by ToUpper.
        Dim tableArray As New ArrayList
        Dim dbKind As DatabaseKind
        dbKind = AppGlobal.DB.GetSettingDatabaseKind()

        Select Case dbKind
            'SQLサーバーの場合.
            Case DatabaseKind.SqlServer
                Dim nowTableDataConection As System.Data.Common.DbConnection = Nothing
                Dim nowTableData As DataTable = Nothing

                Try
                    'コネクション作成
                    AppGlobal.DB.OpenConnection()
                    ' In the Tables schema query below, the fourth restriction slot is TABLE_TYPE,
                    ' so "BASE TABLE" leaves views out of the SQL Server list.
                    nowTableDataConection = AppGlobal.DB.GetConnection()


                    '//////////////////////////////////////////////////////////////////
                    '/////テーブル一覧取得/////////////////////////////////////////////////
                    '//////////////////////////////////////////////////////////////////
                    nowTableData = nowTableDataConection.GetSchema("Tables", New String() {Nothing, Nothing, Nothing, "BASE TABLE"})

                    For i As Integer = 0 To nowTableData.Rows.Count - 1
                        If tableData.Contains(nowTableData.Rows(i)("TABLE_NAME").ToString.ToUpper) Then
                            tableArray.Add(nowTableData.Rows(i).Item("TABLE_NAME").ToString.ToUpper)
                        End If
                    Next
                Catch ex As Exception
                    Call ShowErrorBox(AppGlobal.User, "テーブル情報取得中にエラーが発生しました。", ex)
                    ' Whatever was added to tableArray before the exception stays there and is
                    ' still returned; the flag is what stops ClearDBData from using it.
                    TableListFailed = True
                    If nowTableData IsNot Nothing Then
                        nowTableData.Dispose()
                        nowTableData = Nothing
                    End If
                End Try

                '念のためDBに接続中なら切断
                If AppGlobal.DB.IsOpened Then
                    AppGlobal.DB.CloseConnection()
                End If
                'リソースを解放
                If nowTableDataConection IsNot Nothing Then
                    nowTableDataConection = Nothing
                End If

                If nowTableData IsNot Nothing Then
                    nowTableData.Dispose()
                    nowTableData = Nothing
                End If
                '*****************************************************************************
                'ACCESSの場合
                '*****************************************************************************
            Case DatabaseKind.MdbJet

                Dim nowTableData As DataTable = Nothing
                Dim connection As New OleDbConnection
                Dim access_connectionStringBuilder As OleDbConnectionStringBuilder

                Try
                    ' The Jet table list is read on its own OleDbConnection built from
                    ' GetConnectionStringMdb(0), not through AppGlobal.DB. The "TABLE" restriction
                    ' leaves out views and system tables.
                    access_connectionStringBuilder = AppGlobal.DB.GetConnectionStringMdb(0)
                    connection.ConnectionString = access_connectionStringBuilder.ConnectionString

                    'コネクション作成
                    connection.Open()


                    '//////////////////////////////////////////////////////////////////
                    '/////テーブル一覧取得/////////////////////////////////////////////////
                    '//////////////////////////////////////////////////////////////////
                    nowTableData = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

                    For i As Integer = 0 To nowTableData.Rows.Count - 1
                        If tableData.Contains(nowTableData.Rows(i)("TABLE_NAME").ToString.ToUpper) Then
                            tableArray.Add(nowTableData.Rows(i).Item("TABLE_NAME").ToString.ToUpper)
                        End If
                    Next
                Catch ex As Exception
                    Call ShowErrorBox(AppGlobal.User, "テーブル情報取得中にエラーが発生しました。", ex)
                    TableListFailed = True
                    connection.Close()
                End Try

                ' Also runs after the catch; OleDbConnection.Close on a connection that is already
                ' closed does nothing.
                connection.Close()


            ' This case is empty, so for this kind an empty list comes back and ClearDBData has
            ' nothing to clear.
            Case DatabaseKind.MdbJetDouble

        End Select

        Return tableArray

    End Function
    '複数のビュー名でビュー一覧を取得する。
    Private Function checkView(ByVal tableData As String()) As ArrayList
        ' Returns the requested names that exist as views. As a side effect it appends every view
        ' found to ViewNameArray, which is what lets ClearDBData switch those names to DELETE.
        Dim tableArray As New ArrayList
        Dim dbKind As DatabaseKind
        dbKind = AppGlobal.DB.GetSettingDatabaseKind()

        Dim viewSearchSql As String

        Select Case dbKind
            'SQLサーバーの場合.
            Case DatabaseKind.SqlServer
                Dim nowTableData As DataTable = Nothing


                ' In sysobjects, an xtype of 'V' marks a view. This query goes through
                ' AppGlobal.DB.GetDataTable instead of a schema call.
                viewSearchSql = "SELECT NAME FROM SYSOBJECTS WHERE XTYPE = 'V'"

                Try
                    nowTableData = AppGlobal.DB.GetDataTable(viewSearchSql)
                    For i As Integer = 0 To nowTableData.Rows.Count - 1
                        ' Unlike the Jet branch and checkTable, SQL Server view names are compared
                        ' exactly as returned, without upper-casing.
                        If tableData.Contains(nowTableData.Rows(i)("NAME")) Then
                            tableArray.Add(nowTableData.Rows(i)("NAME"))
                        End If
                        ViewNameArray.Add(nowTableData.Rows(i)("NAME"))
                    Next
                Catch ex As Exception
                    ' The query text is passed to the error box along with the exception.
                    Call ShowErrorBox(AppGlobal.User, "ビュー情報取得中にエラーが発生しました。", ex, viewSearchSql)
                    TableListFailed = True
                    If nowTableData IsNot Nothing Then
                        nowTableData.Dispose()
                        nowTableData = Nothing
                    End If
                End Try
                '*****************************************************************************
                'ACCESSの場合
                '*****************************************************************************
            Case DatabaseKind.MdbJet

                Dim nowTableData As DataTable = Nothing
                Dim connection As New OleDbConnection
                Dim access_connectionStringBuilder As OleDbConnectionStringBuilder

                Try
                    access_connectionStringBuilder = AppGlobal.DB.GetConnectionStringMdb(0)
                    ' This connection string names the Jet 4.0 provider and takes only the data
                    ' source from the builder, whereas checkTable uses the builder's whole
                    ' connection string.
                    connection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                      "Data Source=" & access_connectionStringBuilder.DataSource & ";"
                    connection.Open()

                    ' An empty restriction array returns every view in the file.
                    nowTableData = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Views, New Object() {})

                    '//////////////////////////////////////////////////////////////////
                    '/////ビュー一覧取得/////////////////////////////////////////////////
                    '//////////////////////////////////////////////////////////////////
                    For i As Integer = 0 To nowTableData.Rows.Count - 1
                        If tableData.Contains(nowTableData.Rows(i)("TABLE_NAME").ToString.ToUpper) Then
                            tableArray.Add(nowTableData.Rows(i)("TABLE_NAME").ToString.ToUpper)
                        End If
                        ' The name is stored without ToUpper, while the returned list is
                        ' upper-cased.
                        ViewNameArray.Add(nowTableData.Rows(i)("TABLE_NAME"))
                    Next
                Catch ex As Exception
                    Call ShowErrorBox(AppGlobal.User, "ビュー情報取得中にエラーが発生しました。", ex)
                    TableListFailed = True
                    connection.Close()
                End Try

                connection.Close()


            ' Empty case: this kind returns an empty list and adds nothing to ViewNameArray.
            Case DatabaseKind.MdbJetDouble

        End Select

        Return tableArray

    End Function

#End Region


End Class
