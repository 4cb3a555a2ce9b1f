Imports System.Data.Common

''' <summary>
''' ログインユーザー（AppGlobal.User）
''' The account is a row of ユーザー情報 ([ID], [パスワード], [グループ]); its group in グループ情報 gives
''' the level (0 投票受付のみ, 50 投票受付・不在, 90 全ての機能, 255 SE) and one right column (0/1) per
''' menu function.
''' </summary>
Public Class UserAccount

    ''' <summary>
    ''' Levels are compared as numbers. IsAdministrator and IsMaster use &gt;=, so level 255 also
    ''' passes IsMaster. IsPowerUser needs exactly 50, so a level such as 60 passes none of the
    ''' three checks.
    ''' </summary>
    Public Const LEVEL_GUESTUSER As Integer = 0
    Public Const LEVEL_POWERUSER As Integer = 50
    Public Const LEVEL_MASTER As Integer = 90
    Public Const LEVEL_ADMINISTRATOR As Integer = 255

    ''' <summary>
    ''' グループ情報の権限列（作成順）。checkGroupTable はこの列が揃っているかを見る。
    ''' </summary>
    Private Shared ReadOnly RIGHT_COLUMNS() As String = { _
        "R期日前受付", "R期日前代理登録", "R期日前入場券再発行", "R期日前返票", "R期日前投票状況", _
        "R当日投票受付", "R当日代理登録", "R当日入場券再発行", "R当日返票", "R入場券返戻", "R入場券返戻世帯", _
        "R不在受付", "R不在交付滞在地", "R不在交付施設", "R不在交付施設一括", "R不在交付郵便", _
        "R不在交付船員（登録地）", "R不在交付船員（指定港）", "R不在交付国外", _
        "R不在一般受理", "R不在受理施設一括", "R不在受理船員（指定港）", "R不在受理船員（洋上）", "R不在受理南極", "R不在返票", _
        "R情報修正", "Rマスタ登録", "Rホスト連携", "Rサーバー管理", "R帳票", _
        "Rバーコード設計", "Rラベル設計", "Rメッセージ設定", "R受付画面制御", "Rアカウント設定", _
        "R動作区分", "R詳細設定", "R端末情報登録"}

    ''' <summary>
    ''' These four fields change together. They are set only at the end of a successful Login and
    ''' reset only by Logout, so after a failed Login they hold the values that Logout sets.
    ''' </summary>
    Private mUserID As String = String.Empty
    Private mGroupID As String = String.Empty
    Private mLevel As Integer = LEVEL_GUESTUSER
    ''' <summary>ログイン中のグループの権限（列名 → 使用可否）</summary>
    Private mRights As New Dictionary(Of String, Boolean)

#Region "プロパティ"
    Public ReadOnly Property UserID() As String
        Get
            Return mUserID
        End Get
    End Property

    ''' <summary>所属グループ名</summary>
    Public ReadOnly Property GroupID() As String
        Get
            Return mGroupID
        End Get
    End Property

    ''' <summary>グループのレベル</summary>
    Public ReadOnly Property Level() As Integer
        Get
            Return mLevel
        End Get
    End Property

    ''' <summary>SE（システム管理者）か</summary>
    Public Function IsAdministrator() As Boolean
        Return mLevel >= LEVEL_ADMINISTRATOR
    End Function

    ''' <summary>マスター（全ての機能）以上か</summary>
    Public Function IsMaster() As Boolean
        Return mLevel >= LEVEL_MASTER
    End Function

    ''' <summary>パワーユーザー（投票受付・不在）か</summary>
    Public Function IsPowerUser() As Boolean
        Return mLevel = LEVEL_POWERUSER
    End Function

    ''' <summary>
    ''' 機能（FormIndex の番号）を使用できるか
    ''' </summary>
    Public Function IsEnabled(ByVal intFormIndex As Integer) As Boolean
        ' Only a stored nonzero value grants a right. An unmapped function number, or a column
        ' that was missing or NULL in the group row, gives False. For example, 当日_前日補正 maps to
        ' R当日投票受付, so it follows that column.
        Dim strColumn As String = getRightColumn(intFormIndex)
        If strColumn Is Nothing OrElse Not mRights.ContainsKey(strColumn) Then Return False
        Return mRights(strColumn)
    End Function

    ''' <summary>機能番号に対応するグループ情報の権限列</summary>
    Private Shared Function getRightColumn(ByVal intFormIndex As Integer) As String
        ' The first matching Case wins. The To ranges depend on the numeric order of the FormIndex
        ' members, so a member that falls inside one of those ranges takes that range's right
        ' column.
        Select Case intFormIndex
            Case FormIndex.期日前_投票 : Return "R期日前受付"
            Case FormIndex.期日前_代理 : Return "R期日前代理登録"
            Case FormIndex.期日前_入場 : Return "R期日前入場券再発行"
            Case FormIndex.期日前_返票 : Return "R期日前返票"
            Case FormIndex.期日前_投票状況 : Return "R期日前投票状況"
            Case FormIndex.当日_投票, FormIndex.当日_前日補正, FormIndex.商会_検索登録 : Return "R当日投票受付"
            Case FormIndex.当日_代理 : Return "R当日代理登録"
            Case FormIndex.当日_入場 : Return "R当日入場券再発行"
            Case FormIndex.当日_返票 : Return "R当日返票"
            Case FormIndex.返戻_個人 : Return "R入場券返戻"
            Case FormIndex.返戻_世帯 : Return "R入場券返戻世帯"
            Case FormIndex.不在_投票所 : Return "R不在受付"
            Case FormIndex.不在交付_滞在 : Return "R不在交付滞在地"
            Case FormIndex.不在交付_施設 : Return "R不在交付施設"
            Case FormIndex.不在交付_一括 : Return "R不在交付施設一括"
            Case FormIndex.不在交付_郵便 : Return "R不在交付郵便"
            Case FormIndex.不在交付_船員船舶名簿 : Return "R不在交付船員（登録地）"
            Case FormIndex.不在交付_船員船舶指定 : Return "R不在交付船員（指定港）"
            Case FormIndex.不在交付_国外 : Return "R不在交付国外"
            Case FormIndex.不在受理_一般 : Return "R不在一般受理"
            Case FormIndex.不在受理_一括 : Return "R不在受理施設一括"
            Case FormIndex.不在受理_船員指定 : Return "R不在受理船員（指定港）"
            Case FormIndex.不在受理_船員洋上 : Return "R不在受理船員（洋上）"
            Case FormIndex.不在受理_南極 : Return "R不在受理南極"
            Case FormIndex.不在_返票 : Return "R不在返票"
            Case FormIndex.帳票_メニュー : Return "R帳票"
            Case FormIndex.修正_投票情報 To FormIndex.修正_４抹一括 : Return "R情報修正"
            Case FormIndex.登録_選挙 To FormIndex.登録_施設 : Return "Rマスタ登録"
            Case FormIndex.連携_名簿取込 To FormIndex.連携_当日取込 : Return "Rホスト連携"
            Case FormIndex.管理_バックアップ To FormIndex.管理_汎用入替 : Return "Rサーバー管理"
            Case FormIndex.設計_バーコード : Return "Rバーコード設計"
            Case FormIndex.設計_ラベル : Return "Rラベル設計"
            Case FormIndex.設計_メッセージ : Return "Rメッセージ設定"
            Case FormIndex.設計_受付制御 : Return "R受付画面制御"
            Case FormIndex.設計_アカウント : Return "Rアカウント設定"
            Case FormIndex.設計_動作区分 : Return "R動作区分"
            Case FormIndex.設計_詳細 : Return "R詳細設定"
            Case FormIndex.設計_端末 : Return "R端末情報登録"
        End Select
        ' Returning Nothing makes IsEnabled deny any function that has no right column.
        Return Nothing
    End Function
#End Region

#Region "ログイン・ログアウト"
    ''' <summary>
    ''' ログインする。ID が無い、パスワードが違う（bolCheckPassword のとき）、グループが無いときは
    ''' 例外（MessageDialogErrorException）。
    ''' </summary>
    Public Sub Login(ByVal strID As String, ByVal strPassword As String, ByVal db As Database, ByVal bolCheckPassword As Boolean)
        ' Clearing the account first means that an exception anywhere below leaves no one logged
        ' in, rather than leaving the previous user's rights in place.
        Logout()

        ' Login reads through the first command only, whereas groupInsert writes through every
        ' command that GetDataCommand returns.
        Dim cmd As DbCommand = db.GetDataCommand()(0)
        ' The LEFT JOIN keeps the user row even when its group has no row in グループ情報. In that case
        ' every g column is NULL, which the レベル check below reports.
        cmd.CommandText = "SELECT u.[ID],u.[パスワード],u.[グループ],g.* FROM [ユーザー情報] u LEFT JOIN [グループ情報] g ON u.[グループ]=g.[グループ]" & _
                          " WHERE u.[ID]=" & SettingStore.addParameter(db, cmd, strID) & ";"
        Dim dtUser As DataTable = Nothing
        Try
            dtUser = db.GetDataTable(cmd)
            ' An unknown ID and a wrong password give the same message.
            If dtUser.Rows.Count < 1 Then
                Throw New ExceptionCommon("ログインＩＤまたはパスワードが正しくありません。")
            End If
            Dim row As DataRow = dtUser.Rows(0)
            If bolCheckPassword Then
                ' A NULL stored password and a Nothing argument both become empty strings, so a
                ' NULL password matches an empty entry. String.Equals compares ordinally, so case
                ' matters.
                Dim strStored As String = If(IsDBNull(row("パスワード")), String.Empty, CStr(row("パスワード")))
                If Not strStored.Equals(If(strPassword, String.Empty)) Then
                    Throw New ExceptionCommon("ログインＩＤまたはパスワードが正しくありません。")
                End If
            End If
            ' レベル comes from g.*, so NULL here means the join found no group row.
            If IsDBNull(row("レベル")) Then
                Throw New ExceptionCommon("ログインＩＤのグループが登録されていません。")
            End If

            Dim rights As New Dictionary(Of String, Boolean)
            For Each strColumn As String In RIGHT_COLUMNS
                ' A right column that is missing or NULL is left out of the dictionary, and
                ' IsEnabled treats that as not allowed. Any nonzero value, such as 1 or -1, grants
                ' the right.
                If dtUser.Columns.Contains(strColumn) AndAlso Not IsDBNull(row(strColumn)) Then
                    rights.Add(strColumn, CInt(row(strColumn)) <> 0)
                End If
            Next

            mUserID = CStr(row("ID")).Trim
            mGroupID = CStr(row("グループ")).Trim
            mLevel = CInt(row("レベル"))
            ' The fields are assigned only after every check has passed, so a partial login never
            ' shows.
            mRights = rights
        Finally
            ' Disposal runs whether or not an exception was thrown, and the exception still
            ' reaches the caller.
            If dtUser IsNot Nothing Then dtUser.Dispose()
            cmd.Dispose()
        End Try
    End Sub

    ''' <summary>ログアウトする（ログイン情報を消す）</summary>
    Public Sub Logout()
        mUserID = String.Empty
        mGroupID = String.Empty
        mLevel = LEVEL_GUESTUSER
        mRights = New Dictionary(Of String, Boolean)
    End Sub
#End Region

#Region "グループ情報"
    ''' <summary>
    ''' グループ情報に現在の権限列がすべて揃っているか
    ''' </summary>
    Public Function checkGroupTable() As Boolean
        ' HasColumn gives one flag per name in RIGHT_COLUMNS. A single False means the table lacks
        ' at least one right column.
        Dim bolHas() As Boolean = AppGlobal.DB.HasColumn("グループ情報", RIGHT_COLUMNS)
        For Each bol As Boolean In bolHas
            If Not bol Then Return False
        Next
        Return True
    End Function

    ''' <summary>グループ情報の全行（作り直す前の退避用）</summary>
    Public Function getGroupTable() As DataTable
        ' Call this before グループ情報 is rebuilt, then pass the result to groupInsert.
        Return AppGlobal.DB.GetDataTable("SELECT * FROM [グループ情報];")
    End Function

    ''' <summary>
    ''' 退避したグループ情報の行を作り直したグループ情報に戻す。旧表に無かった権限列は 0。
    ''' </summary>
    Public Sub groupInsert(ByVal dtGroup As DataTable)
        ' With Nothing or an empty table, nothing is written and no connection is opened.
        If dtGroup Is Nothing OrElse dtGroup.Rows.Count = 0 Then Return

        Dim db As Database = AppGlobal.DB
        Dim trans() As DbTransaction = Nothing
        Dim cmds() As DbCommand = Nothing
        Dim exError As MessageDialogErrorException = Nothing
        Dim strSql As String = String.Empty
        Try
            db.OpenConnection()
            ' Each command is bound to the transaction at the same index, so cmds(i) runs inside
            ' trans(i).
            trans = db.GetDataTransaction(IsolationLevel.Serializable)
            cmds = db.GetDataCommand()
            ' Every saved row is inserted through every command. With two commands and three rows,
            ' six INSERTs run.
            For i As Integer = 0 To cmds.Length - 1
                cmds(i).Transaction = trans(i)
                For Each row As DataRow In dtGroup.Rows
                    ' addParameter adds to the reused command, so the parameters are cleared
                    ' before each row. Otherwise earlier rows' parameters would remain.
                    cmds(i).Parameters.Clear()
                    Dim strColumns As String = "[グループ],[レベル]"
                    Dim strValues As String = SettingStore.addParameter(db, cmds(i), row("グループ")) & "," & _
                                              SettingStore.addParameter(db, cmds(i), row("レベル"))
                    For Each strColumn As String In RIGHT_COLUMNS
                        Dim intRight As Integer = 0
                        ' A right that was missing from the saved table, or NULL there, is written
                        ' as 0, so that right starts denied.
                        If dtGroup.Columns.Contains(strColumn) AndAlso Not IsDBNull(row(strColumn)) Then intRight = CInt(row(strColumn))
                        strColumns &= ",[" & strColumn & "]"
                        strValues &= "," & SettingStore.addParameter(db, cmds(i), intRight)
                    Next
                    strColumns &= ",[UpdateTime],[UpdateUser]"
                    ' UpdateTime uses the server's clock SQL. UpdateUser is the logged-in ID,
                    ' which is empty if no one is logged in.
                    strValues &= "," & db.GetServerNowSql() & "," & SettingStore.addParameter(db, cmds(i), mUserID)
                    strSql = "INSERT INTO [グループ情報](" & strColumns & ") VALUES(" & strValues & ");"
                    cmds(i).CommandText = strSql
                    cmds(i).ExecuteNonQuery()
                Next
            Next
            ' The transactions are committed only after every insert on every command has
            ' succeeded.
            For i As Integer = 0 To trans.Length - 1
                trans(i).Commit()
            Next
        Catch ex As Exception
            ' Rollback errors are swallowed, so each transaction gets its rollback attempt and the
            ' original error is the one reported.
            If trans IsNot Nothing Then
                For i As Integer = 0 To trans.Length - 1
                    Try
                        trans(i).Rollback()
                    Catch exRollback As Exception
                    End Try
                Next
            End If
            ' Other exceptions are wrapped with strSql, which holds the last statement built, so
            ' the failing INSERT is shown.
            If TypeOf ex Is MessageDialogErrorException Then
                exError = DirectCast(ex, MessageDialogErrorException)
            Else
                exError = New ExceptionDbUpdate(ex.Message, ex, strSql)
            End If
        Finally
            If cmds IsNot Nothing Then
                For i As Integer = 0 To cmds.Length - 1
                    cmds(i).Dispose()
                Next
            End If
            If trans IsNot Nothing Then
                For i As Integer = 0 To trans.Length - 1
                    trans(i).Dispose()
                Next
            End If
            ' The connection is closed here, before the stored error is thrown below, so a failure
            ' does not leave it open.
            If db.IsOpened Then db.CloseConnection()
        End Try
        ' The error is thrown only after every command and transaction has been disposed.
        If exError IsNot Nothing Then Throw exError
    End Sub
#End Region

End Class
