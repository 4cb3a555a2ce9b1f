' Lets a user view, edit, add, delete and print permission groups stored in the グループ情報 table. Each
' grid row is one group, with a level combo and one checkbox per permission flag. The grid is
' built on Shown and filled by getUserInformationData and showUserInformationData. setDGVCheckBox
' then limits each row's editable checkboxes according to its level label. Hidden columns keep
' each row's loaded group name, numeric level and UpdateUser; the update and delete paths use them
' to confirm the stored row is unchanged and to address it in WHERE clauses. Changes run inside
' transactions from AppGlobal.DB and are committed or rolled back according to a success flag set
' by each step, after which the grid is cleared and reloaded.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.Common

''' <summary>
''' Grid columns are created in code rather than bound to a table, so every cell name used in this
''' class must match a column added in initializeDataGridView.
''' </summary>
Public Class アカウントグループ設定
    ' Constant
    Private Const DESIGN_NO As Integer = 0
    Private Const DESIGN_OK As Integer = 1

    ''' <summary>
    ''' Level labels shown in the col_Level combo. setCombo maps stored levels 0, 50, 90 and 255 to
    ''' these labels, setSqlComboValue maps them back, and setDGVCheckBox compares against them, so
    ''' a label change here affects all three.
    ''' </summary>
    Private Const MEAN_GUESTUSER As String = "投票受付のみ"
    Private Const MEAN_POWERUSER As String = "投票受付・不在"
    Private Const MEAN_MASTER As String = "全ての機能"
    Private Const MEAN_ADMINISTRATOR As String = "SE"

    ' Member
    Private mIsEdit As Boolean
    ''' <summary>
    ''' Filled by removeOverlap with each repeated group name and read by dgvCheck to colour the
    ''' duplicate rows; dgvCheck clears it afterwards so the next validation starts empty.
    ''' </summary>
    Private doubleCountArray As New ArrayList
    ''' <summary>
    ''' Editing control of the level cell being edited, set in DGVGroup_EditingControlShowing;
    ''' CellEndEdit detaches its SelectedIndexChanged handler and resets this field when editing
    ''' ends.
    ''' </summary>
    Private dgvComboBox As DataGridViewComboBoxEditingControl = Nothing

#Region " System "
    ''' <summary>
    ''' Disables the form and shows the wait cursor while it first appears; the Shown handler does
    ''' the loading and re-enables it, so the user cannot act on a half-built grid.
    ''' </summary>
    Private Sub アカウントグループ設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' エラー処理用
        InitializeErrorBox(Me, AppGlobal.System)

        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
    End Sub

    ''' <summary>
    ''' Columns are built before rows are filled because showUserInformationData and setDGVCheckBox
    ''' address cells by column name. clearControls may run an automatic save through checkLevel,
    ''' which leaves the form disabled, so re-enabling has to stay after it.
    ''' </summary>
    Private Sub アカウント設定_ログインユーザー表示_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        initializeDataGridView()

        clearControls()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub
#End Region

#Region " Contorols "
#Region " Clear Controls "
    ''' <summary>
    ''' Initial fill of the grid. With no rows, or no database, delete, print and preview are
    ''' disabled since they have nothing to act on. Otherwise rows are shown and checkLevel may
    ''' start a one-time rewrite of stored flags; checkLevel reads the first row of a Select result,
    ''' so it must only be reached with at least one row, which the early exit ensures.
    ''' </summary>
    Private Sub clearControls()
        Dim dt As DataTable = Nothing

        dt = getUserInformationData()

        If dt Is Nothing OrElse dt.Rows.Count < 1 Then

            ShowInformationBox(Me, "一覧表示できるグループ情報がありません。")

            mIsEdit = False

            BtnDelete.Enabled = False
            BtnPrint.Enabled = False
            BtnPreview.Enabled = False

            Exit Sub
        End If

        showUserInformationData(dt)
        checkLevel(dt)

        mIsEdit = False
    End Sub
#End Region
#End Region

#Region " Select DB Query "

    ''' <summary>
    ''' Two modes. Without wGroup it lists groups ordered by name: an administrator sees all, a
    ''' master sees all but level 255, and any other user also gets no WHERE filter. With wGroup it
    ''' returns only the row whose name and UpdateUser both match, which the delete check uses to
    ''' detect changes saved by someone else. Returns Nothing when the database is missing or not
    ''' created, or after reporting a failed query; callers treat Nothing and an empty table alike.
    ''' </summary>
    Private Function getUserInformationData(Optional ByVal wGroup As String = Nothing, Optional ByVal wUpdateUser As String = Nothing) As DataTable
        If AppGlobal.DB Is Nothing Then Return Nothing
        If Not AppGlobal.DB.IsCreated Then Return Nothing

        Dim sql As String = "SELECT * FROM グループ情報"

        ' In Visual Basic, comparing a String with Nothing using = is also true for an empty
        ' string, so a caller passing "" (for example CStr of an empty cell) gets the full listing
        ' instead of a filtered lookup.
        If wGroup = Nothing Then
            If AppGlobal.User.IsAdministrator Then
            ElseIf AppGlobal.User.IsMaster Then
                ' Level 255 is the number setCombo shows as MEAN_ADMINISTRATOR, so masters never
                ' see or edit administrator groups here or in the printed list.
                sql &= " WHERE [レベル] <> " & 255
            End If
            sql &= " ORDER BY グループ情報.[グループ] ASC;"
        Else
            sql &= " WHERE グループ情報.[グループ] = " & GetSqlStringValue(wGroup)
            sql &= " AND グループ情報.[UpdateUser] = " & GetSqlStringValue(wUpdateUser)
            sql &= " ;"
        End If

        Dim result As DataTable = Nothing

        Try
            result = AppGlobal.DB.GetDataTable(sql)
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "グループ情報の取得中にエラーが発生しました。", ex, sql)

            If Not result Is Nothing Then result.Dispose() : result = Nothing

            Exit Try
        End Try

        Return result
    End Function
#End Region

#Region " Grid View "
#Region " GridView Data "
    ''' <summary>
    ''' Appends one grid row per table row and copies each stored flag through CheckEnable, so only
    ''' a stored 1 appears ticked. Rows are addressed by cntRow, so the grid must hold no data rows
    ''' beforehand; each caller calls it right after the columns are built or after Rows.Clear.
    ''' Returns True when at least one row was added.
    ''' </summary>
    Private Function showUserInformationData(ByVal wTable As DataTable) As Boolean
        ' 戻り値
        Dim result As Boolean = False

        For cntRow As Integer = 0 To wTable.Rows.Count - 1
            ' If the grid shows its new-row placeholder, Rows.Add places the added row before it,
            ' so index cntRow still refers to the row just added.
            DGVGroup.Rows.Add()

            ' "グループ名"
            DGVGroup.Rows(cntRow).Cells("col_Group").Value = GetString(wTable.Rows(cntRow).Item("グループ"))

            ' 権限レベル
            DGVGroup.Item("col_Level", cntRow).Value = setCombo(GetInteger(wTable.Rows(cntRow).Item("レベル")))

            ' "メニュー・受付機能"
            If AppGlobal.System.SystemBefore Then
                '"R期日前受付"
                DGVGroup.Rows(cntRow).Cells("ch_kReceipt").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R期日前受付")))
                ' "R期日前代理登録"
                DGVGroup.Rows(cntRow).Cells("ch_kProxy").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R期日前代理登録")))
                ' "R期日前入場券再発行"
                DGVGroup.Rows(cntRow).Cells("ch_kTicket").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R期日前入場券再発行")))
                ' "R期日前返票"
                DGVGroup.Rows(cntRow).Cells("ch_kReturn").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R期日前返票")))
                ' "R期日前投票状況"
                DGVGroup.Rows(cntRow).Cells("ch_kState").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R期日前投票状況")))
            End If

            '"R当日投票受付"
            DGVGroup.Rows(cntRow).Cells("ch_tReceipt").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R当日投票受付")))
            ' "R当日代理登録"
            DGVGroup.Rows(cntRow).Cells("ch_tProxy").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R当日代理登録")))
            ' "R当日入場券再発行"
            DGVGroup.Rows(cntRow).Cells("ch_tTicket").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R当日入場券再発行")))
            ' "R当日返票"
            DGVGroup.Rows(cntRow).Cells("ch_tReturn").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R当日返票")))

            '["R入場券返戻"]
            DGVGroup.Rows(cntRow).Cells("ch_reTicket").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R入場券返戻")))
            '["R入場券返戻世帯"]
            DGVGroup.Rows(cntRow).Cells("ch_reTicketHome").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R入場券返戻世帯")))

            ' "R不在受付"
            If AppGlobal.System.SystemBefore Then
                ' Like the ch_k* block above, these cells exist only when SystemBefore is true, so
                ' they are filled only then and otherwise the stored values are not loaded into
                ' the grid.
                DGVGroup.Rows(cntRow).Cells("ch_hReceipt").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在受付")))
                ' "R不在交付滞在地"
                DGVGroup.Rows(cntRow).Cells("ch_DeliverPlace").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在交付滞在地")))
                ' "R不在交付施設"
                DGVGroup.Rows(cntRow).Cells("ch_DeliverHome").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在交付施設")))
                '"R不在交付施設一括"
                DGVGroup.Rows(cntRow).Cells("ch_DeliverHomeLump").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在交付施設一括")))
                ' "R不在交付郵便"
                DGVGroup.Rows(cntRow).Cells("ch_DeliverMail").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在交付郵便")))
                ' "R不在交付船員（登録地）"
                DGVGroup.Rows(cntRow).Cells("ch_DeliverSailorEntry").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在交付船員（登録地）")))
                ' "R不在交付船員（指定港）"
                DGVGroup.Rows(cntRow).Cells("ch_DeliverSailorPort").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在交付船員（指定港）")))
                ' "R不在交付国外"
                DGVGroup.Rows(cntRow).Cells("ch_DeliverAbroad").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在交付国外")))
            End If

            ' "R不在一般受理"
            DGVGroup.Rows(cntRow).Cells("ch_AcceptGeneral").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在一般受理")))
            ' "R不在受理施設一括"
            DGVGroup.Rows(cntRow).Cells("ch_AcceptHomeLump").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在受理施設一括")))
            '"R不在受理船員（指定港）"
            DGVGroup.Rows(cntRow).Cells("ch_AcceptSailorPort").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在受理船員（指定港）")))
            '"R不在受理船員（洋上）"
            DGVGroup.Rows(cntRow).Cells("ch_AcceptSailorSea").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在受理船員（洋上）")))
            ' "R不在受理南極"
            DGVGroup.Rows(cntRow).Cells("ch_AcceptAntarctic").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在受理南極")))
            ' "R不在返票"
            DGVGroup.Rows(cntRow).Cells("ch_hReturn").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R不在返票")))

            ' "R情報修正"
            DGVGroup.Rows(cntRow).Cells("ch_Info").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R情報修正")))
            ' "Rマスタ登録"
            DGVGroup.Rows(cntRow).Cells("ch_Master").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("Rマスタ登録")))

            ' "Rホスト連携"
            DGVGroup.Rows(cntRow).Cells("ch_Host").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("Rホスト連携")))
            ' "Rサーバー管理"
            DGVGroup.Rows(cntRow).Cells("ch_Server").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("Rサーバー管理")))

            ' "R帳票"
            DGVGroup.Rows(cntRow).Cells("ch_Print").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R帳票")))
            ' "Rバーコード設計"
            DGVGroup.Rows(cntRow).Cells("ch_Barcode").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("Rバーコード設計")))
            ' "Rラベル設計"
            DGVGroup.Rows(cntRow).Cells("ch_Label").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("Rラベル設計")))

            ' "Rメッセージ設定"
            DGVGroup.Rows(cntRow).Cells("ch_Message").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("Rメッセージ設定")))

            ' "R受付画面制御"
            DGVGroup.Rows(cntRow).Cells("ch_Control").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R受付画面制御")))

            ' "Rアカウント設定"
            DGVGroup.Rows(cntRow).Cells("ch_Account").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("Rアカウント設定")))

            ' "R動作区分"
            DGVGroup.Rows(cntRow).Cells("ch_Move").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R動作区分")))

            '  "R詳細設定"
            DGVGroup.Rows(cntRow).Cells("ch_Details").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R詳細設定")))

            ' "R端末情報登録"
            DGVGroup.Rows(cntRow).Cells("ch_Terminal").Value = CheckEnable(GetInteger(wTable.Rows(cntRow).Item("R端末情報登録")))

            ' "更新日時"
            DGVGroup.Rows(cntRow).Cells("col_UpdateTime").Value = GetString(wTable.Rows(cntRow).Item("UpdateTime"))
            ' "更新者"
            DGVGroup.Rows(cntRow).Cells("col_UpdateUser").Value = GetString(wTable.Rows(cntRow).Item("UpdateUser"))

            ' "変更前のグループ"
            DGVGroup.Rows(cntRow).Cells("col_BeforeGroup").Value = GetString(wTable.Rows(cntRow).Item("グループ"))

            ' "レベル（数値）"
            DGVGroup.Rows(cntRow).Cells("col_LevelNum").Value = GetInteger(wTable.Rows(cntRow).Item("レベル"))

            ' ログインユーザーのグループは編集不可にする
            If AppGlobal.User.GroupID.Equals(GetString(wTable.Rows(cntRow).Item("グループ"))) Then
                ' Only the level cell is locked; the row's checkboxes are still opened or locked
                ' by setDGVCheckBox below. The selection colours are set as well so the locked
                ' cell stays gray while selected.
                DGVGroup.Rows(cntRow).Cells("col_Level").ReadOnly = True

                DGVGroup.Rows(cntRow).Cells("col_Level").Style.BackColor = Color.DarkGray
                DGVGroup.Rows(cntRow).Cells("col_Level").Style.SelectionBackColor = Color.DarkGray
                DGVGroup.Rows(cntRow).Cells("col_Level").Style.SelectionForeColor = Color.SpringGreen
            End If
            ' Applies the lock pattern of the stored level. This also forces locked flags to False
            ' in the grid even when the stored value is 1, so a later save of this row writes 0
            ' for them; checkLevel relies on that.
            setDGVCheckBox(setCombo(GetInteger(wTable.Rows(cntRow).Item("レベル"))), cntRow)

            ' データ有り
            result = True
        Next

        ' 仮想モードで再描画する
        DGVGroup.VirtualMode = True
        DGVGroup.VirtualMode = False
        Return result
    End Function
#End Region

#Region " GridView checkLevel "
    ''' <summary>
    ''' Detects groups whose stored flags exceed what their level allows and rewrites them. The MIN
    ''' aggregate in the Select filter returns the rows at the lowest level, and only the first of
    ''' them is inspected. Example: lowest level 50 with R端末情報登録 = 1; setDGVCheckBox already shows
    ''' ch_Terminal unticked for level 50, so saving all rows stores 0. Returns False when the
    ''' rewrite was started, True otherwise.
    ''' </summary>
    Private Function checkLevel(ByRef dt As DataTable) As Boolean
        Dim flg As Boolean = True
        Dim dr As DataRow()

        dr = dt.Select("レベル = MIN(レベル) ", "")

        Dim txtLevel As Integer = CInt(dr(0).Item("レベル"))
        Dim txtTerminal As Integer = CInt(dr(0).Item("R端末情報登録"))

        ' Both level 0 and level 50 lock ch_Terminal in setDGVCheckBox, which is why only these
        ' two levels trigger the rewrite.
        If (txtLevel.Equals(0) Or txtLevel.Equals(50)) And txtTerminal.Equals(1) Then
            ShowInformationBox(Me, "グループ設定の再更新が必要です。")

            ' RowCount - 2 leaves out the last grid row, matching the range dgvCheck validates.
            For rowCnt As Integer = 0 To DGVGroup.RowCount - 2
                DGVGroup.Rows(rowCnt).Cells("chSelect").Value = True
            Next

            ' The form is still disabled from Load at this point. It is enabled around
            ' PerformClick because PerformClick raises Click only when the button can be selected,
            ' and disabled again because the Shown handler re-enables it afterwards.
            Me.Enabled = True

            ' BtnUpdate_Click validates, asks for confirmation, writes every ticked row and then
            ' clears and reloads the grid, so the loop below unticks rows of the reloaded grid.
            BtnUpdate.PerformClick()

            Me.Enabled = False

            For rowCnt As Integer = 0 To DGVGroup.RowCount - 2
                DGVGroup.Rows(rowCnt).Cells("chSelect").Value = False
            Next

            flg = False
        End If

        Return flg
    End Function
#End Region

#Region " GridView Convert "
    ''' <summary>
    ''' Maps a stored flag to a checkbox value: 1 gives True, while 0 and any other number give
    ''' False.
    ''' </summary>
    Private Function CheckEnable(ByRef level As Integer) As Boolean
        Dim result As Boolean = False

        Select Case level
            Case 0
                result = False
            Case 1
                result = True
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Maps a stored level to its combo label. Any level other than 0, 50, 90 or 255 yields an
    ''' empty string, which matches no combo item and no branch in setDGVCheckBox, so such a row
    ''' keeps every permission cell editable.
    ''' </summary>
    Private Function setCombo(ByRef level As Integer) As String
        Dim result As String = String.Empty
        Select Case level

            Case 0
                result = MEAN_GUESTUSER
            Case 50
                result = MEAN_POWERUSER
            Case 90
                result = MEAN_MASTER
            Case 255
                result = MEAN_ADMINISTRATOR
            Case Else


        End Select
        Return result
    End Function
#End Region
#End Region

#Region " Button Events "
#Region " Update "
    ''' <summary>
    ''' Saves ticked rows. A row that carries an original group name becomes an UPDATE of グループ情報
    ''' plus a rename of that group in ユーザー情報; a row without one becomes an INSERT. All SQL is built
    ''' and every check runs before the confirmation box, and nothing is written until executeSQL
    ''' runs it, so any failed check leaves the database untouched.
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        ' 変更された行を取得
        Dim chkSelect As New ArrayList

        For rCnt As Integer = 0 To DGVGroup.RowCount - 1
            ' An unticked or never-touched checkbox cell holds False or Nothing, and both count as
            ' not selected here.
            If DGVGroup.Rows(rCnt).Cells("chSelect").Value Then
                chkSelect.Add(DGVGroup.Rows(rCnt).Cells("chSelect").Value)
            End If
        Next

        ' chkSelect only receives True values, so IndexOf(True) = -1 means no row is ticked.
        If chkSelect.IndexOf(True).Equals(-1) Then
            ShowInformationBox(Me, "登録対象を指定してください。")
            Exit Sub
        End If

        ' 行数分検証
        If Not dgvCheck() Then
            Exit Sub
        End If

        Dim checkFlag As Boolean = True

        '   cmd発行用配列
        Dim groupUpdate As New ArrayList
        '   更新用sql
        Dim updateGroup As String = String.Empty

        '   更新用Table
        Dim userUpdate As New ArrayList
        '   更新用sql
        Dim updateTable As String = String.Empty

        ' 登録用配列
        Dim insertGroup As New ArrayList
        '   登録用sql
        Dim insertInfo As String = String.Empty

        ' Rows are processed in grid order; the first row that fails the duplicate or change check
        ' aborts the whole save, including rows already turned into SQL.
        For rCnt As Integer = 0 To DGVGroup.RowCount - 1
            If DGVGroup.Rows(rCnt).Cells("chSelect").Value Then
                ' Looks up the trimmed new name among stored groups to detect a clash with any
                ' existing group.
                Dim checkTable As DataTable = getGroupData(DGVGroup.Rows(rCnt).Cells("col_Group").Value.ToString.Trim)
                Dim setArray As New ArrayList

                ' A clash matters only when the name differs from the row's original name. A
                ' renamed row, or a new row whose original name is Nothing so Equals is False, is
                ' rejected when another stored group already has that name. Example: renaming A to
                ' B while B exists stops here.
                If Not DGVGroup.Rows(rCnt).Cells("col_Group").Value.Equals(DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value) _
                   AndAlso (Not checkTable Is Nothing AndAlso checkTable.Rows.Count > 0) Then
                    ShowInformationBox(Me, "既に同じグループが登録されています。")
                    Exit Sub
                End If

                ' Rows loaded from the database carry their original name, so they become updates.
                ' checkNowSaveData first confirms the stored row still has the loaded name, level
                ' and UpdateUser; if another user saved it since loading, the save stops.
                If DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value IsNot Nothing Then
                    checkFlag = checkNowSaveData(CStr(DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value), CStr(DGVGroup.Rows(rCnt).Cells("col_LevelNum").Value), CStr(DGVGroup.Rows(rCnt).Cells("col_UpdateUser").Value))

                    If Not checkFlag Then Exit Sub

                    updateGroup = "UPDATE グループ情報 SET"
                    updateGroup &= " [グループ] = " & GetSqlStringValue(DGVGroup.Rows(rCnt).Cells("col_Group").Value.ToString.Trim)
                    ' The level is written as the number setSqlComboValue derives from the combo
                    ' label, e.g. MEAN_POWERUSER gives 50.
                    updateGroup &= ",[レベル] =" & setSqlComboValue(DGVGroup.Rows(rCnt).Cells("col_Level").Value.ToString.Trim)

                    ' When SystemBefore is false these columns are absent from the grid and left
                    ' out of the SET list, so their stored values stay unchanged.
                    If AppGlobal.System.SystemBefore Then
                        updateGroup &= ",[R期日前受付] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kReceipt").Value)
                        updateGroup &= ",[R期日前代理登録] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kProxy").Value)
                        updateGroup &= ",[R期日前入場券再発行] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kTicket").Value)
                        updateGroup &= ",[R期日前返票] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kReturn").Value)
                        updateGroup &= ",[R期日前投票状況] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kState").Value)
                    End If
                    updateGroup &= ",[R当日投票受付] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_tReceipt").Value)
                    updateGroup &= ",[R当日代理登録] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_tProxy").Value)
                    updateGroup &= ",[R当日入場券再発行] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_tTicket").Value)
                    updateGroup &= ",[R当日返票] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_tReturn").Value)
                    updateGroup &= ",[R入場券返戻] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_reTicket").Value)
                    updateGroup &= ",[R入場券返戻世帯] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_reTicketHome").Value)
                    If AppGlobal.System.SystemBefore Then
                        updateGroup &= ",[R不在受付] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_hReceipt").Value)
                        updateGroup &= ",[R不在交付滞在地] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverPlace").Value)
                        updateGroup &= ",[R不在交付施設] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverHome").Value)
                        updateGroup &= ",[R不在交付施設一括] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverHomeLump").Value)
                        updateGroup &= ",[R不在交付郵便] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverMail").Value)
                        updateGroup &= ",[R不在交付船員（登録地）] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverSailorEntry").Value)
                        updateGroup &= ",[R不在交付船員（指定港）] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverSailorPort").Value)
                        updateGroup &= ",[R不在交付国外] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverAbroad").Value)
                    End If
                    updateGroup &= ",[R不在一般受理] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptGeneral").Value)
                    updateGroup &= ",[R不在受理施設一括] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptHomeLump").Value)
                    updateGroup &= ",[R不在受理船員（指定港）] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptSailorPort").Value)
                    updateGroup &= ",[R不在受理船員（洋上）] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptSailorSea").Value)
                    updateGroup &= ",[R不在受理南極] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptAntarctic").Value)
                    updateGroup &= ",[R不在返票] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_hReturn").Value)
                    updateGroup &= ",[R情報修正] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Info").Value)
                    updateGroup &= ",[Rマスタ登録] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Master").Value)
                    updateGroup &= ",[Rホスト連携] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Host").Value)
                    updateGroup &= ",[Rサーバー管理] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Server").Value)
                    updateGroup &= ",[R帳票] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Print").Value)
                    updateGroup &= ",[Rバーコード設計] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Barcode").Value)
                    updateGroup &= ",[Rラベル設計] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Label").Value)
                    updateGroup &= ",[Rメッセージ設定] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Message").Value)
                    updateGroup &= ",[R受付画面制御] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Control").Value)
                    updateGroup &= ",[Rアカウント設定] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Account").Value)
                    updateGroup &= ",[R動作区分] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Move").Value)
                    updateGroup &= ",[R詳細設定] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Details").Value)
                    updateGroup &= ",[R端末情報登録] = " & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Terminal").Value)
                    ' UpdateTime and UpdateUser are restamped with the server time and the current
                    ' user, so the next concurrency check must compare against the reloaded grid
                    ' rather than the values loaded before this save.
                    updateGroup &= ",[UpdateTime] =" & AppGlobal.DB.GetServerNowSql()
                    updateGroup &= ",[UpdateUser] =" & GetSqlStringValue(AppGlobal.User.UserID)
                    ' The WHERE uses the original name, so a rename updates the row it was loaded
                    ' from.
                    updateGroup &= " WHERE [グループ] =" & GetSqlStringValue(DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value.ToString.Trim)

                    ' 情報更新
                    groupUpdate.Add(updateGroup)
                    ' ユーザー情報更新
                    updateTable = "UPDATE [ユーザー情報] SET [グループ]=" & GetSqlStringValue(DGVGroup.Rows(rCnt).Cells("col_Group").Value.ToString.Trim)
                    ' Moves users of the old group name to the new one and restamps them, so no
                    ' user is left on a name that no longer exists; when the name is unchanged it
                    ' only restamps them.
                    updateTable &= ",[UpdateTime]=" & AppGlobal.DB.GetServerNowSql()
                    updateTable &= ",[UpdateUser]=" & GetSqlStringValue(AppGlobal.User.UserID)
                    updateTable &= " WHERE [グループ]=" & GetSqlStringValue(DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value.ToString.Trim)

                    '  テーブル更新
                    userUpdate.Add(updateTable)
                ElseIf DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value Is Nothing Then
                    ' New rows always list every permission column. The values appended below must
                    ' follow exactly this column order; when SystemBefore is false the grid lacks
                    ' 5 + 8 of these columns, so fixed zeros fill those positions.
                    insertInfo = "INSERT INTO グループ情報([グループ],[レベル]"
                    insertInfo &= ",[R期日前受付],[R期日前代理登録]"
                    insertInfo &= ",[R期日前入場券再発行],[R期日前返票]"
                    insertInfo &= ",[R期日前投票状況]"
                    insertInfo &= ",[R当日投票受付],[R当日代理登録],[R当日入場券再発行]"
                    insertInfo &= ",[R当日返票],[R入場券返戻],[R入場券返戻世帯]"
                    insertInfo &= ",[R不在受付],[R不在交付滞在地]"
                    insertInfo &= ",[R不在交付施設],[R不在交付施設一括]"
                    insertInfo &= ",[R不在交付郵便],[R不在交付船員（登録地）]"
                    insertInfo &= ",[R不在交付船員（指定港）],[R不在交付国外]"
                    insertInfo &= ",[R不在一般受理],[R不在受理施設一括]"
                    insertInfo &= ",[R不在受理船員（指定港）],[R不在受理船員（洋上）]"
                    insertInfo &= ",[R不在受理南極],[R不在返票]"
                    insertInfo &= ",[R情報修正],[Rマスタ登録]"
                    insertInfo &= ",[Rホスト連携],[Rサーバー管理]"
                    insertInfo &= ",[R帳票]"
                    insertInfo &= ",[Rバーコード設計],[Rラベル設計]"
                    insertInfo &= ",[Rメッセージ設定],[R受付画面制御],[Rアカウント設定]"
                    insertInfo &= ",[R動作区分],[R詳細設定],[R端末情報登録]"
                    insertInfo &= ",[UpdateTime],[UpdateUser]"
                    insertInfo &= ")VALUES("


                    insertInfo &= GetSqlStringValue(DGVGroup.Rows(rCnt).Cells("col_Group").Value.ToString.Trim)
                    insertInfo &= "," & setSqlComboValue(DGVGroup.Rows(rCnt).Cells("col_Level").Value.ToString.Trim)

                    If AppGlobal.System.SystemBefore Then
                        insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kReceipt").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kProxy").Value)
                        insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kTicket").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kReturn").Value)
                        insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_kState").Value)
                    ElseIf Not AppGlobal.System.SystemBefore Then
                        ' Five zeros, one for each ch_k* column the grid lacks, stored as not
                        ' allowed.
                        insertInfo &= ",0,0,0,0,0"
                    End If

                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_tReceipt").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_tProxy").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_tTicket").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_tReturn").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_reTicket").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_reTicketHome").Value)

                    If AppGlobal.System.SystemBefore Then
                        insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_hReceipt").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverPlace").Value)
                        insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverHome").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverHomeLump").Value)
                        insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverMail").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverSailorEntry").Value)
                        insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverSailorPort").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_DeliverAbroad").Value)
                    ElseIf Not AppGlobal.System.SystemBefore Then
                        ' Eight zeros, one for ch_hReceipt and each ch_Deliver* column the grid
                        ' lacks.
                        insertInfo &= ",0,0,0,0,0,0,0,0"
                    End If


                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptGeneral").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptHomeLump").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptSailorPort").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptSailorSea").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_AcceptAntarctic").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_hReturn").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Info").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Master").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Host").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Server").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Print").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Barcode").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Label").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Message").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Control").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Account").Value)
                    insertInfo &= "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Move").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Details").Value) & "," & Convert.ToInt32(DGVGroup.Rows(rCnt).Cells("ch_Terminal").Value)
                    ' The new row gets the server's current time and the current user as its first
                    ' UpdateTime and UpdateUser.
                    insertInfo &= "," & AppGlobal.DB.GetServerNowSql() & "," & GetSqlStringValue(AppGlobal.User.UserID)

                    insertInfo &= ")"

                    insertGroup.Add(insertInfo)
                End If
            End If
        Next

        ' Asked only after all SQL has been built and checked; answering no discards it without
        ' touching the database.
        checkFlag = ShowQuestionBox(Me, "指定したグループ情報を登録・更新します。↓宜しいですか？", False)
        If Not checkFlag Then Exit Sub

        '処理を開始
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        checkFlag = executeSQL(groupUpdate, userUpdate, insertGroup)

        ' 処理終了
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True

        If checkFlag Then
            ShowInformationBox(Me, "グループ情報を更新しました。")
        End If

        ' データグリッドをクリアする
        DGVGroup.Rows.Clear()

        ' コントロールをクリアする
        Dim dt As DataTable = Nothing

        ' The grid is reloaded even when the save failed, so it reflects the stored state and its
        ' hidden columns hold fresh UpdateUser values for the next save.
        dt = getUserInformationData()

        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
            showUserInformationData(dt)

            ' Re-enabled because clearControls disables these buttons when the list started empty,
            ' and this save may have added the first group.
            BtnDelete.Enabled = True
            BtnPrint.Enabled = True
            BtnPreview.Enabled = True
        End If

        mIsEdit = False
    End Sub

#Region " Update SQL "
    ''' <summary>
    ''' Exact-name lookup used for the duplicate check. On a failed query it reports the error and
    ''' returns Nothing, which the caller treats as no clash.
    ''' </summary>
    Private Function getGroupData(ByRef Group As String) As DataTable
        Dim result As DataTable = Nothing

        Dim sql As String = "SELECT * FROM [グループ情報]"

        sql &= " WHERE [グループ] = " & GetSqlStringValue(Group) & ""

        Try
            result = AppGlobal.DB.GetDataTable(sql)
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "グループ情報の取得中にエラーが発生しました。", ex, sql)

            If Not result Is Nothing Then
                result.Dispose()
                result = Nothing
            End If

            Exit Try
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Concurrency check for one row before its UPDATE: the row must still exist with the same
    ''' name, level and UpdateUser as when loaded. Example: another user changed the level from 50
    ''' to 90, the query finds no row and the save is refused. The form is disabled during the check
    ''' and its prior Enabled state restored on every exit path. Level is concatenated unquoted, so
    ''' it must be the numeric text from col_LevelNum.
    ''' </summary>
    Private Function checkNowSaveData(ByRef Group As String, ByRef Level As String, ByRef UpdateUser As String) As Boolean
        Dim prevControlEnable As Boolean = Me.Enabled

        ' 親フォームの使用禁止
        Me.Enabled = False

        ' データベースに接続していない場合は処理を終了
        If AppGlobal.DB Is Nothing Then
            Me.Enabled = prevControlEnable
            Return False
        End If
        If Not AppGlobal.DB.IsCreated Then
            Me.Enabled = prevControlEnable
            Return False
        End If

        ' 現在保存されているデータを取得する
        Dim sql As String = "SELECT [グループ],[レベル],[UpdateUser] FROM グループ情報"

        sql &= " WHERE [グループ] = " & GetSqlStringValue(Group)
        sql &= " AND [レベル] = " & Level
        sql &= " AND [UpdateUser] = " & GetSqlStringValue(UpdateUser)

        Dim dt As DataTable = Nothing

        Try
            dt = AppGlobal.DB.GetDataTable(sql)
            If dt.Rows.Count < 1 Then
                Dim errorMsg As String = "対応する情報が変更されている可能性があります。↓この画面を閉じた後、↓検索をやりなおして状態を確認してください。"

                ShowErrorBox(AppGlobal.User, errorMsg, Nothing, sql)
                Me.Enabled = prevControlEnable

                Return False
            End If
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "グループ情報の取得中にエラーが発生しました。", ex, sql)

            If Not dt Is Nothing Then
                dt.Dispose()
            End If

            Me.Enabled = prevControlEnable

            Return False
        End Try

        Me.Enabled = prevControlEnable
        Return True
    End Function

#Region " Insert・Update データ整形 "
    ''' <summary>
    ''' Inverse of setCombo. An unknown or empty label yields 0, the same number as MEAN_GUESTUSER.
    ''' </summary>
    Private Function setSqlComboValue(ByRef strCmb As String) As Integer
        Dim result As Integer = 0

        Select Case strCmb

            Case MEAN_GUESTUSER
                result = 0
            Case MEAN_POWERUSER
                result = 50
            Case MEAN_MASTER
                result = 90
            Case MEAN_ADMINISTRATOR
                result = 255
        End Select
        Return result
    End Function
#End Region

    ''' <summary>
    ''' Runs all statements under Serializable transactions. GetDataTransaction and GetDataCommand
    ''' return parallel arrays; command i is bound to transaction i and every statement list runs on
    ''' each pair. Group updates and inserts must affect exactly one row; user-table updates are not
    ''' counted. Any failure sets result to False, which rolls back every transaction, otherwise all
    ''' are committed. The connection is then closed and commands and transactions disposed in
    ''' either case.
    ''' </summary>
    Private Function executeSQL(ByRef updateDataArray As ArrayList, ByRef updateTableArray As ArrayList, ByRef insertDataArray As ArrayList) As Boolean
        Dim result As Boolean = True
        Dim updateTable As DataTable = Nothing
        Dim myCmd() As DbCommand = Nothing
        Dim myTrn() As DbTransaction = Nothing

        Try
            ' トランザクションを開始
            AppGlobal.DB.OpenConnection()
            myTrn = AppGlobal.DB.GetDataTransaction(System.Data.IsolationLevel.Serializable)
            myCmd = AppGlobal.DB.GetDataCommand

            ' Binding by index relies on both arrays having the same length and order.
            For i As Integer = 0 To myTrn.Length - 1
                myCmd(i).Transaction = myTrn(i)
            Next

            ' 更新
            Dim updateCnt As Integer
            If updateDataArray.Count > 0 Then
                For i As Integer = 0 To myTrn.Length - 1
                    For viewRow As Integer = 0 To updateDataArray.Count - 1
                        Dim errorMsg As String
                        ' A CommandTimeout of 0 lets the statement wait without limit, for example
                        ' while a Serializable lock is held elsewhere.
                        myCmd(i).CommandTimeout = 0
                        myCmd(i).CommandText = updateDataArray.Item(viewRow)

                        updateCnt = myCmd(i).ExecuteNonQuery

                        ' Exactly one row is expected because the WHERE names one group. 0 rows
                        ' means the original name no longer exists, which gets the "changed by
                        ' someone" message; more than 1 gets a separate message.
                        result = (updateCnt = 1)

                        If Not result Then
                            If updateCnt < 1 Then
                                errorMsg = "該当するグループ情報が変更されている可能性があります。↓" & My.Resources.Title & "を一旦終了して状態を確認してください。"
                            Else
                                errorMsg = String.Concat("グループ情報を更新できませんでした。")
                            End If
                            ShowErrorBox(AppGlobal.User, errorMsg, Nothing, myCmd(i))
                            ' Exit For leaves only the statement loop; the check after it leaves
                            ' the transaction loop as well.
                            Exit For
                        End If
                    Next
                    If Not result Then Exit For
                Next
            End If

            ' ユーザー情報テーブル更新
            If result And updateTableArray.Count > 0 Then
                ' Runs only if every group update succeeded. Its own Try reports errors of this
                ' step with a specific message and turns them into a rollback instead of leaving
                ' them to the outer handler.
                Try
                    For i As Integer = 0 To myTrn.Length - 1
                        For viewCnt As Integer = 0 To updateTableArray.Count - 1

                            myCmd(i).CommandTimeout = 0
                            myCmd(i).CommandText = updateTableArray.Item(viewCnt)

                            ' The affected count is not checked, since renaming a group that no
                            ' user belongs to changes zero rows and is still valid.
                            Dim tableUpdateCount As Integer = myCmd(i).ExecuteNonQuery
                        Next
                    Next
                Catch ex As MessageDialogErrorException
                    ShowErrorBox(AppGlobal.User, "ユーザー情報の更新中にエラーが発生しました。", ex)
                    result = False
                Catch ex As Exception
                    ShowErrorBox(AppGlobal.User, "更新中にエラーが発生しました。", ex)
                    result = False
                End Try
            End If

            '追加
            Dim insertCount As Integer
            ' Inserts run last and only if both update steps succeeded. Each must report exactly
            ' one row, and a failure here also rolls back the updates above because they share the
            ' same transactions.
            If result And insertDataArray.Count > 0 Then
                For i As Integer = 0 To myTrn.Length - 1
                    For viewCnt As Integer = 0 To insertDataArray.Count - 1
                        Dim errorMsg As String
                        myCmd(i).CommandTimeout = 0
                        myCmd(i).CommandText = insertDataArray.Item(viewCnt)

                        insertCount = myCmd(i).ExecuteNonQuery

                        result = (insertCount = 1)
                        If Not result Then
                            If insertCount < 1 Then
                                errorMsg = "グループ情報が既に登録されている可能性があります。↓" & My.Resources.Title & "を一旦終了して状態を確認してください。"
                            Else
                                errorMsg = String.Concat("グループ情報を登録できませんでした。")
                            End If
                            ShowErrorBox(AppGlobal.User, errorMsg, Nothing, myCmd(i))
                            Exit For
                        End If
                    Next
                    If Not result Then Exit For
                Next
            End If
        Catch ex As MessageDialogErrorException
            ShowErrorBox(AppGlobal.User, "処理中にエラーが発生しました。", ex)
            result = False
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "処理中にエラーが発生しました。", ex)
            result = False
        End Try

        ' コミットもしくはロールバック
        Try
            ' myTrn is Nothing when opening the connection or starting the transactions failed, so
            ' there is nothing to commit or roll back then.
            If Not myTrn Is Nothing Then
                For i As Integer = 0 To myTrn.Length - 1
                    If result Then
                        myTrn(i).Commit() ' コミット
                    Else
                        myTrn(i).Rollback() ' ロールバック
                    End If
                Next
            End If
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "処理中にエラーが発生しました。", ex)
            result = False
        End Try

        ' 接続を閉じる
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()

        ' オブジェクトの CommandVectorを解放する
        If Not myCmd Is Nothing Then
            ' Commands are disposed before the transactions they were bound to, after the
            ' connection has been closed.
            For i As Integer = 0 To myCmd.Length - 1
                myCmd(i).Dispose()
                myCmd(i) = Nothing
            Next
            myCmd = Nothing
        End If

        ' オブジェクトの TransactionVectorを解放する
        If Not myTrn Is Nothing Then
            For i As Integer = 0 To myTrn.Length - 1
                myTrn(i).Dispose()
                myTrn(i) = Nothing
            Next
            myTrn = Nothing
        End If

        If result Then
            Return result
        End If

        Return result
    End Function
#End Region
#End Region

#Region " Delete "
    ''' <summary>
    ''' Deletes the ticked rows that were loaded from the database, together with every user in
    ''' those groups. Rows typed into the grid but never saved have no original name and are
    ''' skipped. Each ticked row's existence with its loaded UpdateUser is re-checked before the
    ''' deletes are built and run by ClearGroupData.
    ''' </summary>
    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        Dim chkSelect As New ArrayList
        Dim selectGroup As New ArrayList

        Dim dt As DataTable

        ' ２重カウント抑止フラグ
        Dim TimeAr As New ArrayList
        Dim UserAr As New ArrayList

        ' For ticked rows only, collects the original names and the hidden update time and user;
        ' these lists feed the emptiness check below, and selectGroup also feeds the logged-in
        ' group check.
        For rCnt As Integer = 0 To DGVGroup.RowCount - 1
            If DGVGroup.Rows(rCnt).Cells("chSelect").Value Then
                chkSelect.Add(DGVGroup.Rows(rCnt).Cells("chSelect").Value)
                If DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value IsNot Nothing Then
                    selectGroup.Add(DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value)
                End If
                If DGVGroup.Rows(rCnt).Cells("col_UpdateTime").Value IsNot Nothing Then
                    TimeAr.Add(DGVGroup.Rows(rCnt).Cells("col_UpdateTime").Value)
                End If
                If DGVGroup.Rows(rCnt).Cells("col_UpdateUser").Value IsNot Nothing Then
                    UserAr.Add(DGVGroup.Rows(rCnt).Cells("col_UpdateUser").Value)
                End If
            End If
        Next

        ' And binds tighter than Or in Visual Basic, so this reads: no ticked saved group, or both
        ' the time and user lists empty. Example: ticking only a newly typed row leaves
        ' selectGroup empty and stops here.
        If selectGroup.Count.Equals(0) Or TimeAr.Count.Equals(0) And UserAr.Count.Equals(0) Then
            ShowInformationBox(Me, "削除できるデータがありません。")
            Exit Sub
        End If

        If chkSelect.IndexOf(True).Equals(-1) Then
            ShowInformationBox(Me, "削除対象を指定してください。")
            Exit Sub
        End If

        ' Compares original names, so the logged-in user's group cannot be deleted even if it was
        ' renamed in the grid before pressing delete.
        If selectGroup.Contains(AppGlobal.User.GroupID) Then
            ShowInformationBox(Me, "ログイン中のユーザーのグループを削除することはできません。")
            Exit Sub
        End If

        Dim checkFlag As Boolean = False

        checkFlag = ShowQuestionBox(Me, "指定したグループ情報を全て削除します。↓削除して宜しいですか？", False)

        If checkFlag Then
            ' Runs only after the user confirmed; a failed check also ends the handler without
            ' deleting.
            checkFlag = checkNowSaveData()
        End If

        If Not checkFlag Then Exit Sub

        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True


        Dim groupDeleteSQL As New ArrayList
        Dim userDeleteSQL As New ArrayList
        For rCnt As Integer = 0 To DGVGroup.RowCount - 1
            ' CBool turns an unset checkbox value (Nothing) into False; rows without an original
            ' name get no DELETE.
            If CBool(DGVGroup.Rows(rCnt).Cells("chSelect").Value) And DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value IsNot Nothing Then
                Dim sql As String = "DELETE FROM グループ情報"

                sql &= " WHERE [グループ] = "

                sql &= "" & GetSqlStringValue(DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value.ToString.Trim) & ""
                groupDeleteSQL.Add(sql)

                sql = "DELETE FROM ユーザー情報"
                sql &= " WHERE [グループ] = "

                sql &= "" & GetSqlStringValue(DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value.ToString.Trim) & ""

                userDeleteSQL.Add(sql)
            End If
        Next


        ' 実行
        checkFlag = ClearGroupData(groupDeleteSQL, userDeleteSQL)

        ' 処理終了
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True

        If checkFlag Then
            ShowInformationBox(Me, "指定したユーザー情報を削除しました。")
        End If

        ' Reloaded whether or not deletion succeeded, so the grid reflects what is stored.
        DGVGroup.Rows.Clear()

        dt = Nothing

        dt = getUserInformationData()

        If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
            showUserInformationData(dt)
        End If

        mIsEdit = False
    End Sub

    ''' <summary>
    ''' Delete-time check: for each ticked row the group must still exist under its original name
    ''' with the UpdateUser loaded into the grid; level is not compared here. For a ticked row with
    ''' no original name, CStr gives an empty string, which getUserInformationData treats as no
    ''' filter, so such a row passes whenever any group is listed; the delete loop skips that row
    ''' anyway. The form's Enabled state is restored on every exit.
    ''' </summary>
    Private Function checkNowSaveData() As Boolean
        Dim prevControlEnable As Boolean = Me.Enabled

        ' 親フォームの使用禁止
        Me.Enabled = False

        ' データベースに接続していない場合は処理を終了
        If AppGlobal.DB Is Nothing Then
            Me.Enabled = prevControlEnable
            Return False
        End If
        If Not AppGlobal.DB.IsCreated Then
            Me.Enabled = prevControlEnable
            Return False
        End If

        Dim dt As DataTable = Nothing

        For rCnt As Integer = 0 To DGVGroup.RowCount - 1
            If DGVGroup.Rows(rCnt).Cells("chSelect").Value Then
                dt = getUserInformationData(CStr(DGVGroup.Rows(rCnt).Cells("col_BeforeGroup").Value), CStr(DGVGroup.Rows(rCnt).Cells("col_UpdateUser").Value))

                If dt Is Nothing OrElse dt.Rows.Count < 1 Then
                    ShowInformationBox(Me, "該当する情報が変更されている可能性があります。↓この画面を閉じた後、↓状態を確認してください。")
                    Me.Enabled = prevControlEnable
                    Return False
                End If
            End If
        Next

        Me.Enabled = prevControlEnable
        Return True
    End Function

#Region " ClearTable Update SQL "
    ''' <summary>
    ''' Same transaction pattern as executeSQL, applied to deletes. A グループ情報 DELETE that removes no
    ''' rows means the group was already removed or renamed; it sets result to False and stops the
    ''' statements for that transaction, and result decides commit or rollback. User deletes run
    ''' only while result is True, and their counts are not checked since a group may have no users.
    ''' </summary>
    Private Function ClearGroupData(ByRef groupArray As ArrayList, ByRef userArray As ArrayList) As Boolean
        ' データ退避・初期化結果
        Dim result As Boolean = True
        Dim setDatTable As DataTable = Nothing
        Dim myCmd() As DbCommand = Nothing
        Dim myTrn() As DbTransaction = Nothing

        Try
            ' トランザクションを開始
            AppGlobal.DB.OpenConnection()
            myTrn = AppGlobal.DB.GetDataTransaction(System.Data.IsolationLevel.Serializable)
            myCmd = AppGlobal.DB.GetDataCommand

            For i As Integer = 0 To myTrn.Length - 1
                myCmd(i).Transaction = myTrn(i)
            Next

            ' 削除
            Dim deleteCnt As Integer
            'グループ情報

            If groupArray.Count > 0 Then
                For i As Integer = 0 To myTrn.Length - 1
                    For viewRow As Integer = 0 To groupArray.Count - 1
                        Dim errorMsg As String
                        myCmd(i).CommandTimeout = 0
                        myCmd(i).CommandText = groupArray.Item(viewRow)

                        deleteCnt = myCmd(i).ExecuteNonQuery

                        ' More than one removed row is accepted here, unlike the exactly-one rule
                        ' for updates in executeSQL.
                        result = deleteCnt > 0


                        If Not result Then
                            errorMsg = "該当するグループ情報が変更されている可能性があります。↓" & My.Resources.Title & "を一旦終了して状態を確認してください。"
                            ShowErrorBox(AppGlobal.User, errorMsg, Nothing, myCmd(i))
                            Exit For
                        End If
                    Next
                Next
            End If

            ' ユーザー情報
            If result And userArray.Count > 0 Then
                Try
                    For i As Integer = 0 To myTrn.Length - 1
                        For viewCnt As Integer = 0 To userArray.Count - 1
                            myCmd(i).CommandTimeout = 0
                            myCmd(i).CommandText = userArray.Item(viewCnt)

                            Dim tableUpdateCount As Integer = myCmd(i).ExecuteNonQuery
                        Next
                    Next
                Catch ex As MessageDialogErrorException
                    ShowErrorBox(AppGlobal.User, "ユーザー情報の削除中にエラーが発生しました。", ex)
                    result = False
                Catch ex As Exception
                    ShowErrorBox(AppGlobal.User, "削除中にエラーが発生しました。", ex)
                    result = False
                End Try
            End If
        Catch ex As MessageDialogErrorException
            ShowErrorBox(AppGlobal.User, "グループ情報の削除中にエラーが発生しました。", ex)
            result = False
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "削除中にエラーが発生しました。", ex)
            result = False
        End Try

        ' コミットもしくはロールバック
        Try
            If Not myTrn Is Nothing Then
                For i As Integer = 0 To myTrn.Length - 1
                    If result Then
                        myTrn(i).Commit()
                    Else
                        myTrn(i).Rollback()
                    End If
                Next
            End If
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "削除処理中にエラーが発生しました。", ex)
            result = False
        End Try

        ' 接続を閉じる
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()

        ' オブジェクトの CommandVectorを解放する
        If Not myCmd Is Nothing Then
            For i As Integer = 0 To myCmd.Length - 1
                myCmd(i).Dispose()
                myCmd(i) = Nothing
            Next
            myCmd = Nothing
        End If

        ' オブジェクトの TransactionVectorを解放する
        If Not myTrn Is Nothing Then
            For i As Integer = 0 To myTrn.Length - 1
                myTrn(i).Dispose()
                myTrn(i) = Nothing
            Next
            myTrn = Nothing
        End If

        If result Then Return result

        Return result
    End Function
#End Region
#End Region

#Region " Print "
    ''' <summary>
    ''' Passes printType 0; BtnPreview_Click passes 1. The value reaches AcPrint unchanged.
    ''' </summary>
    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        groupPrint(0)
    End Sub

    Private Sub BtnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPreview.Click
        groupPrint(1)
    End Sub

    ''' <summary>
    ''' Builds a fresh report database and prints from it. The file at PrnDbName is deleted, a
    ''' template copied in its place and opened; the empty TBL_GROUP is read to obtain its columns;
    ''' one row per listed group is added with the level label and raw flags; OleDbCommandBuilder
    ''' supplies the INSERT used by Update; then AcPrint runs the report matching SystemBefore. Any
    ''' failure reports an error and returns False; success returns True.
    ''' </summary>
    Private Function groupPrint(ByRef printType As Short) As Boolean
        Dim result As Boolean = True

        Dim prnTableNm As String = "TBL_GROUP"
        Dim prnAdapter As New OleDbDataAdapter
        Dim prnData As New DataSet
        Dim prnTable As New DataTable
        Dim prnRow As DataRow
        Dim objPrnMdb As clsOperateMDB = Nothing
        Dim userTable As DataTable = Nothing

        ' 印刷用Ｍｄｂファイルを作成する
        Try
            ' 印刷用Ｍｄｂが存在する場合は消しておく
            PrnDbName = My.Application.Info.DirectoryPath & "\tellaclp.mdb"
            ' Dir returns an empty string when the file does not exist, so the old report database
            ' is deleted only when present.
            If Not Dir(PrnDbName).Equals(String.Empty) Then
                Kill(PrnDbName)
            End If

            ' 印刷用Ｍｄｂファイルを作成
            ' （テンプレートをコピーするだけ）
            FileCopy(My.Application.Info.DirectoryPath & "\RPT\printdborg6.mdb", PrnDbName)

            ' 印刷用Ｍｄｂファイルへ接続
            objPrnMdb = New clsOperateMDB
            ' mConnection of this object is closed on each return path after this point.
            objPrnMdb.OpenConnection(PrnDbName)

        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "印刷用MDB操作中にエラーが発生しました。", ex)
            ' result is still True here, so Not result returns False.
            Return Not result
        End Try

        prnTable.Clear()

        ' テーブルトレース
        Dim prnSelect As String = String.Concat( _
                                                "SELECT * FROM ", prnTableNm, _
                                                " ORDER BY lp_group ASC")
        Dim dbCommand As OleDbCommand = Nothing
        Try
            dbCommand = New OleDbCommand(prnSelect, objPrnMdb.mConnection)

            prnAdapter.SelectCommand = dbCommand

            ' Fill creates the TBL_GROUP DataTable with the template's columns; the command
            ' builder below derives its INSERT from this same SELECT.
            prnAdapter.Fill(prnData, prnTableNm)
            prnTable = prnData.Tables(prnTableNm)
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "印刷データ取得中にエラーが発生しました。", ex, prnSelect)
            objPrnMdb.mConnection.Close()
            Return Not result
        End Try

        ' データ作成
        userTable = getUserInformationData()

        ' The same level filter as the grid applies, so a master's printout omits level-255
        ' groups.
        If userTable Is Nothing OrElse userTable.Rows.Count < 1 Then
            ShowInformationBox(Me, "印刷できるグループ情報がありません。")
            objPrnMdb.mConnection.Close()
            Return Not result
        End If

        ' Flags are copied as raw integers rather than through CheckEnable, and every permission
        ' column is filled regardless of SystemBefore.
        For cnt As Integer = 0 To userTable.Rows.Count - 1
            prnRow = prnTable.NewRow

            ' グループコード
            prnRow.Item("lp_group") = GetString(userTable.Rows(cnt).Item("グループ"))
            ' レベル
            prnRow.Item("lp_level") = setCombo(GetInteger(userTable.Rows(cnt).Item("レベル")))

            ' "受付機能"
            '   "R期日前受付"
            prnRow.Item("lp_kReceipt") = GetInteger(userTable.Rows(cnt).Item("R期日前受付"))
            ' "R期日前代理登録"
            prnRow.Item("lp_kProxy") = GetInteger(userTable.Rows(cnt).Item("R期日前代理登録"))
            ' "R期日前入場券再発行"
            prnRow.Item("lp_kTicket") = GetInteger(userTable.Rows(cnt).Item("R期日前入場券再発行"))
            ' "R期日前返票"
            prnRow.Item("lp_kReturn") = GetInteger(userTable.Rows(cnt).Item("R期日前返票"))
            ' "R期日前投票状況"
            prnRow.Item("lp_kState") = GetInteger(userTable.Rows(cnt).Item("R期日前投票状況"))

            '   "R当日投票受付"
            prnRow.Item("lp_tReceipt") = GetInteger(userTable.Rows(cnt).Item("R当日投票受付"))
            ' "R当日代理登録"
            prnRow.Item("lp_tProxy") = GetInteger(userTable.Rows(cnt).Item("R当日代理登録"))
            ' "R当日入場券再発行"
            prnRow.Item("lp_tTicket") = GetInteger(userTable.Rows(cnt).Item("R当日入場券再発行"))
            ' "R当日返票"
            prnRow.Item("lp_tReturn") = GetInteger(userTable.Rows(cnt).Item("R当日返票"))

            '["R入場券返戻"]
            prnRow.Item("lp_reTicket") = GetInteger(userTable.Rows(cnt).Item("R入場券返戻"))
            '["R入場券返戻世帯"]
            prnRow.Item("lp_reTicketHome") = GetInteger(userTable.Rows(cnt).Item("R入場券返戻世帯"))

            ' "R不在受付"
            prnRow.Item("lp_hReceipt") = GetInteger(userTable.Rows(cnt).Item("R不在受付"))
            ' "R不在交付滞在地"
            prnRow.Item("lp_DeliverPlace") = GetInteger(userTable.Rows(cnt).Item("R不在交付滞在地"))
            ' "R不在交付施設"
            prnRow.Item("lp_DeliverHome") = GetInteger(userTable.Rows(cnt).Item("R不在交付施設"))
            '"R不在交付施設一括"
            prnRow.Item("lp_DeliverHomeLump") = GetInteger(userTable.Rows(cnt).Item("R不在交付施設一括"))
            ' "R不在交付郵便"
            prnRow.Item("lp_DeliverMail") = GetInteger(userTable.Rows(cnt).Item("R不在交付郵便"))
            ' "R不在交付船員（登録地）"
            prnRow.Item("lp_DeliverSailorEntry") = GetInteger(userTable.Rows(cnt).Item("R不在交付船員（登録地）"))
            ' "R不在交付船員（指定港）"
            prnRow.Item("lp_DeliverSailorPort") = GetInteger(userTable.Rows(cnt).Item("R不在交付船員（指定港）"))
            ' "R不在交付国外"
            prnRow.Item("lp_DeliverAbroad") = GetInteger(userTable.Rows(cnt).Item("R不在交付国外"))

            ' "R不在一般受理"
            prnRow.Item("lp_AcceptGeneral") = GetInteger(userTable.Rows(cnt).Item("R不在一般受理"))
            ' "R不在受理施設一括"
            prnRow.Item("lp_AcceptHomeLump") = GetInteger(userTable.Rows(cnt).Item("R不在受理施設一括"))
            '"R不在受理船員（指定港）"
            prnRow.Item("lp_AcceptSailorPort") = GetInteger(userTable.Rows(cnt).Item("R不在受理船員（指定港）"))
            '"R不在受理船員（洋上）"
            prnRow.Item("lp_AcceptSailorSea") = GetInteger(userTable.Rows(cnt).Item("R不在受理船員（洋上）"))
            ' "R不在受理南極"
            prnRow.Item("lp_AcceptAntarctic") = GetInteger(userTable.Rows(cnt).Item("R不在受理南極"))
            ' "R不在返票"
            prnRow.Item("lp_hReturn") = GetInteger(userTable.Rows(cnt).Item("R不在返票"))

            ' "R情報修正"
            prnRow.Item("lp_Info") = GetInteger(userTable.Rows(cnt).Item("R情報修正"))
            ' "Rマスタ登録"
            prnRow.Item("lp_Master") = GetInteger(userTable.Rows(cnt).Item("Rマスタ登録"))

            ' "Rホスト連携"
            prnRow.Item("lp_Host") = GetInteger(userTable.Rows(cnt).Item("Rホスト連携"))
            ' "Rサーバー管理"
            prnRow.Item("lp_Server") = GetInteger(userTable.Rows(cnt).Item("Rサーバー管理"))

            ' "R帳票"
            prnRow.Item("lp_Print") = GetInteger(userTable.Rows(cnt).Item("R帳票"))

            ' "Rバーコード設計"
            prnRow.Item("lp_Barcode") = GetInteger(userTable.Rows(cnt).Item("Rバーコード設計"))
            ' "Rラベル設計"
            prnRow.Item("lp_Label") = GetInteger(userTable.Rows(cnt).Item("Rラベル設計"))

            ' "Rメッセージ設定"
            prnRow.Item("lp_Message") = GetInteger(userTable.Rows(cnt).Item("Rメッセージ設定"))

            ' "R受付画面制御"
            prnRow.Item("lp_Control") = GetInteger(userTable.Rows(cnt).Item("R受付画面制御"))

            ' "Rアカウント設定"
            prnRow.Item("lp_Account") = GetInteger(userTable.Rows(cnt).Item("Rアカウント設定"))

            ' "R動作区分"
            prnRow.Item("lp_Move") = GetInteger(userTable.Rows(cnt).Item("R動作区分"))

            ' "詳細設定"
            prnRow.Item("lp_Details") = GetInteger(userTable.Rows(cnt).Item("R詳細設定"))

            ' "端末情報登録"
            prnRow.Item("lp_Terminal") = GetInteger(userTable.Rows(cnt).Item("R端末情報登録"))

            prnTable.Rows.Add(prnRow)
        Next

        ' データを印刷DBに書込み
        Try
            ' コマンド発行のための準備をします。
            Dim mPrnAdapter As OleDbCommandBuilder = New OleDbCommandBuilder(prnAdapter)

            ' Update sends one INSERT per added row through the builder's generated command; the
            ' refill afterwards reloads what was stored.
            Dim Cnt1 As Integer = prnAdapter.Update(prnData, prnTableNm)

            ' データセットの再利用をします。
            prnTable.Clear()
            prnAdapter.Fill(prnData, prnTableNm)
            prnTable = prnData.Tables(prnTableNm)

            mPrnAdapter.Dispose()
            dbCommand.Dispose()
            userTable.Dispose()

        Catch ex As Exception
            ' エラー
            ShowErrorBox(AppGlobal.User, "印刷データ書込み中にエラーが発生しました。", ex)
            objPrnMdb.mConnection.Close()
            Return Not result
        End Try

        Try
            ' レポート印刷
            If AppGlobal.System.SystemBefore Then
                ' The report name depends on SystemBefore; printType is passed through as received
                ' from the button handlers.
                AcPrint("グループ一覧（期日前）", printType, 1)
            ElseIf Not AppGlobal.System.SystemBefore Then
                AcPrint("グループ一覧（当日）", printType, 1)
            End If

        Catch ex As Exception
            ' エラー処理
            ShowErrorBox(AppGlobal.User, "印刷処理中にエラーが発生しました。", ex)
            objPrnMdb.mConnection.Close()
            Return Not result
        End Try

        objPrnMdb.mConnection.Close()

        Return result
    End Function
#End Region

#Region " ボタンイベント処理 "
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
#End Region
#End Region

#Region " Create Controls "
#Region " Initialize DataGridView "
    ''' <summary>
    ''' Creates every column in code. Permission checkboxes are added as one contiguous block from
    ''' ch_kReceipt (ch_tReceipt when SystemBefore is false) to ch_Terminal, because setDGVCheckBox,
    ''' UserAddedRow and the level-change handler loop over column indices between those two; a
    ''' non-permission column placed inside that block would be ticked and locked with them. Hidden
    ''' columns at the end keep loaded values for concurrency checks and WHERE clauses.
    ''' </summary>
    Private Sub initializeDataGridView()
        ' 行の削除禁止
        DGVGroup.AllowUserToDeleteRows = False

        'カラムをユーザーがサイズ変更できないようにする
        DGVGroup.AllowUserToResizeColumns = False

        'チェックボックス
        Dim ChkSelect As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(ChkSelect)
        ChkSelect.Name = "chSelect"
        DGVGroup.Columns("chSelect").HeaderText = "選択"
        DGVGroup.Columns("chSelect").Width = 45

        '"グループ名"
        DGVGroup.Columns.Add("col_Group", "グループ")
        DGVGroup.Columns("col_Group").SortMode = DataGridViewColumnSortMode.NotSortable
        DGVGroup.Columns("col_Group").Resizable = DataGridViewTriState.True

        Dim GroupLevel As New DataGridViewComboBoxColumn

        ' The combo offers only levels up to the logged-in user's own level; example: a user at
        ' level 50 can choose only the labels for 0 and 50. Any other user level leaves the combo
        ' with no items.
        Select Case AppGlobal.User.Level()
            Case 0
                GroupLevel.Items.Add(setCombo(0))
            Case 50
                GroupLevel.Items.Add(setCombo(0))
                GroupLevel.Items.Add(setCombo(50))
            Case 90
                GroupLevel.Items.Add(setCombo(0))
                GroupLevel.Items.Add(setCombo(50))
                GroupLevel.Items.Add(setCombo(90))
            Case 255
                GroupLevel.Items.Add(setCombo(0))
                GroupLevel.Items.Add(setCombo(50))
                GroupLevel.Items.Add(setCombo(90))
                GroupLevel.Items.Add(setCombo(255))
        End Select

        ' Inserted directly after col_Group so the level is the second data column; its Name is
        ' set after insertion, so lookups by "col_Level" work only from the next statement on.
        DGVGroup.Columns.Insert(DGVGroup.Columns("col_Group").Index + 1, GroupLevel)
        GroupLevel.Name = "col_Level"
        DGVGroup.Columns("col_Level").HeaderText = "レベル"
        DGVGroup.Columns("col_Level").Width = 120

        ' "受付機能"
        If AppGlobal.System.SystemBefore Then
            ' "R期日前受付"
            Dim chkKeyReceipt As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chkKeyReceipt)
            chkKeyReceipt.Name = "ch_kReceipt"
            DGVGroup.Columns("ch_kReceipt").HeaderText = "期日前受付"
            DGVGroup.Columns("ch_kReceipt").Width = 25

            ' "R期日前代理登録"
            Dim chKeyProxy As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chKeyProxy)
            chKeyProxy.Name = "ch_kProxy"
            DGVGroup.Columns("ch_kProxy").HeaderText = "期日前代理登録"
            DGVGroup.Columns("ch_kProxy").Width = 25

            ' "R期日前入場券再発行"
            Dim chkKeyTicket As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chkKeyTicket)
            chkKeyTicket.Name = "ch_kTicket"
            DGVGroup.Columns("ch_kTicket").HeaderText = "期日前入場券再発行"
            DGVGroup.Columns("ch_kTicket").Width = 25

            ' "R期日前返票"
            Dim chkKeyReturn As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chkKeyReturn)
            chkKeyReturn.Name = "ch_kReturn"
            DGVGroup.Columns("ch_kReturn").HeaderText = "期日前返票"
            DGVGroup.Columns("ch_kReturn").Width = 25

            ' "R期日前投票状況"
            Dim chkKeyState As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chkKeyState)
            chkKeyState.Name = "ch_kState"
            DGVGroup.Columns("ch_kState").HeaderText = "期日前投票状況"
            DGVGroup.Columns("ch_kState").Width = 25
        End If
        ' "R当日投票受付"
        Dim chkReceipt As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkReceipt)
        chkReceipt.Name = "ch_tReceipt"
        DGVGroup.Columns("ch_tReceipt").HeaderText = "当日投票受付"
        DGVGroup.Columns("ch_tReceipt").Width = 25

        ' "R当日代理登録"
        Dim chkProxy As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkProxy)
        chkProxy.Name = "ch_tProxy"
        DGVGroup.Columns("ch_tProxy").HeaderText = "当日代理登録"
        DGVGroup.Columns("ch_tProxy").Width = 25

        ' "R当日入場券再発行"
        Dim chkTicket As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkTicket)
        chkTicket.Name = "ch_tTicket"
        DGVGroup.Columns("ch_tTicket").HeaderText = "当日入場券再発行"
        DGVGroup.Columns("ch_tTicket").Width = 25

        ' "R当日返票"
        Dim chkReturn As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkReturn)
        chkReturn.Name = "ch_tReturn"
        DGVGroup.Columns("ch_tReturn").HeaderText = "当日返票"
        DGVGroup.Columns("ch_tReturn").Width = 25

        ' "R入場券返戻"
        Dim chReTicket As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chReTicket)
        chReTicket.Name = "ch_reTicket"
        DGVGroup.Columns("ch_reTicket").HeaderText = "入場券返戻"
        DGVGroup.Columns("ch_reTicket").Width = 25

        ' "R入場券返戻世帯"
        Dim chReTicketHome As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chReTicketHome)
        chReTicketHome.Name = "ch_reTicketHome"
        DGVGroup.Columns("ch_reTicketHome").HeaderText = "入場券返戻世帯"
        DGVGroup.Columns("ch_reTicketHome").Width = 25
        '"R不在受付"
        If AppGlobal.System.SystemBefore Then
            Dim chHReceipt As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chHReceipt)
            chHReceipt.Name = "ch_hReceipt"
            DGVGroup.Columns("ch_hReceipt").HeaderText = "不在受付"
            DGVGroup.Columns("ch_hReceipt").Width = 25

            ' "R不在交付滞在地"
            Dim chDeliverPlace As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chDeliverPlace)
            chDeliverPlace.Name = "ch_DeliverPlace"
            DGVGroup.Columns("ch_DeliverPlace").HeaderText = "不在交付滞在地"
            DGVGroup.Columns("ch_DeliverPlace").Width = 25

            ' "R不在交付施設"
            Dim chDeliverHome As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chDeliverHome)
            chDeliverHome.Name = "ch_DeliverHome"
            DGVGroup.Columns("ch_DeliverHome").HeaderText = "不在交付施設"
            DGVGroup.Columns("ch_DeliverHome").Width = 25

            '"R不在交付施設一括"
            Dim chDeliverHomeLump As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chDeliverHomeLump)
            chDeliverHomeLump.Name = "ch_DeliverHomeLump"
            DGVGroup.Columns("ch_DeliverHomeLump").HeaderText = "不在交付施設一括"
            DGVGroup.Columns("ch_DeliverHomeLump").Width = 25

            ' "R不在交付郵便"
            Dim chDeliverMail As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chDeliverMail)
            chDeliverMail.Name = "ch_DeliverMail"
            DGVGroup.Columns("ch_DeliverMail").HeaderText = "不在交付郵便"
            DGVGroup.Columns("ch_DeliverMail").Width = 25

            ' "R不在交付船員（登録地）"
            Dim chDeliverSailorEntry As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chDeliverSailorEntry)
            chDeliverSailorEntry.Name = "ch_DeliverSailorEntry"
            DGVGroup.Columns("ch_DeliverSailorEntry").HeaderText = "不在交付船員∧登録地∨"
            DGVGroup.Columns("ch_DeliverSailorEntry").Width = 25

            ' "R不在交付船員（指定港）"
            Dim chDeliverSailorPort As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chDeliverSailorPort)
            chDeliverSailorPort.Name = "ch_DeliverSailorPort"
            DGVGroup.Columns("ch_DeliverSailorPort").HeaderText = "不在交付船員∧指定港∨"
            DGVGroup.Columns("ch_DeliverSailorPort").Width = 25

            ' "R不在交付国外"
            Dim chDeliverAbroad As New DataGridViewCheckBoxColumn
            DGVGroup.Columns.Add(chDeliverAbroad)
            chDeliverAbroad.Name = "ch_DeliverAbroad"
            DGVGroup.Columns("ch_DeliverAbroad").HeaderText = "不在交付国外"
            DGVGroup.Columns("ch_DeliverAbroad").Width = 25
        End If

        ' "R不在一般受理"
        Dim chAcceptGeneral As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chAcceptGeneral)
        chAcceptGeneral.Name = "ch_AcceptGeneral"
        DGVGroup.Columns("ch_AcceptGeneral").HeaderText = "不在一般受理"
        DGVGroup.Columns("ch_AcceptGeneral").Width = 25

        ' "R不在受理施設一括"
        Dim chAcceptHomeLump As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chAcceptHomeLump)
        chAcceptHomeLump.Name = "ch_AcceptHomeLump"
        DGVGroup.Columns("ch_AcceptHomeLump").HeaderText = "不在受理施設一括"
        DGVGroup.Columns("ch_AcceptHomeLump").Width = 25

        '"R不在受理船員（指定港）"
        Dim chAcceptSailorPort As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chAcceptSailorPort)
        chAcceptSailorPort.Name = "ch_AcceptSailorPort"
        DGVGroup.Columns("ch_AcceptSailorPort").HeaderText = "不在受理船員∧指定港∨"
        DGVGroup.Columns("ch_AcceptSailorPort").Width = 25

        '"R不在受理船員（洋上）"
        Dim chAcceptSailorSea As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chAcceptSailorSea)
        chAcceptSailorSea.Name = "ch_AcceptSailorSea"
        DGVGroup.Columns("ch_AcceptSailorSea").HeaderText = "不在受理船員∧洋上∨"
        DGVGroup.Columns("ch_AcceptSailorSea").Width = 25

        ' "R不在受理南極"
        Dim chAcceptAntarctic As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chAcceptAntarctic)
        chAcceptAntarctic.Name = "ch_AcceptAntarctic"
        DGVGroup.Columns("ch_AcceptAntarctic").HeaderText = "不在受理南極"
        DGVGroup.Columns("ch_AcceptAntarctic").Width = 25

        ' "R不在返票"
        Dim chHReturn As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chHReturn)
        chHReturn.Name = "ch_hReturn"
        DGVGroup.Columns("ch_hReturn").HeaderText = "不在返票"
        DGVGroup.Columns("ch_hReturn").Width = 25

        ' "R情報修正"
        Dim chInfo As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chInfo)
        chInfo.Name = "ch_Info"
        DGVGroup.Columns("ch_Info").HeaderText = "情報修正"
        DGVGroup.Columns("ch_Info").Width = 25

        ' "Rマスタ登録"
        Dim chMaster As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chMaster)
        chMaster.Name = "ch_Master"
        DGVGroup.Columns("ch_Master").HeaderText = "マスタ登録"
        DGVGroup.Columns("ch_Master").Width = 25

        ' "Rホスト連携"
        Dim chHost As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chHost)
        chHost.Name = "ch_Host"
        DGVGroup.Columns("ch_Host").HeaderText = "ホスト連携"
        DGVGroup.Columns("ch_Host").Width = 25
        DGVGroup.Columns("ch_Host").ReadOnly = True

        ' "Rサーバー管理"
        Dim chkServer As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkServer)
        chkServer.Name = "ch_Server"
        DGVGroup.Columns("ch_Server").HeaderText = "サ ｜ バ ｜ 管理"
        DGVGroup.Columns("ch_Server").Width = 25
        DGVGroup.Columns("ch_Server").ReadOnly = True

        ' "R帳票"
        Dim chkPrint As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkPrint)
        chkPrint.Name = "ch_Print"
        DGVGroup.Columns("ch_Print").HeaderText = "帳票"
        DGVGroup.Columns("ch_Print").Width = 25

        ' "Rバーコード設計"
        Dim chkBarcode As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkBarcode)
        chkBarcode.Name = "ch_Barcode"
        DGVGroup.Columns("ch_Barcode").HeaderText = "バ ｜ コ ｜ ド設計"
        DGVGroup.Columns("ch_Barcode").Width = 25

        ' "Rラベル設計"
        Dim chkLabel As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkLabel)
        chkLabel.Name = "ch_Label"
        DGVGroup.Columns("ch_Label").HeaderText = "ラベル設計"
        DGVGroup.Columns("ch_Label").Width = 25

        ' "Rメッセージ設定"
        Dim chkMessage As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkMessage)
        chkMessage.Name = "ch_Message"
        DGVGroup.Columns("ch_Message").HeaderText = "メッセ ｜ ジ設定"
        DGVGroup.Columns("ch_Message").Width = 25

        ' "R受付画面制御"
        Dim chkControl As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkControl)
        chkControl.Name = "ch_Control"
        DGVGroup.Columns("ch_Control").HeaderText = "受付画面制御"
        DGVGroup.Columns("ch_Control").Width = 25

        ' "Rアカウント設定"
        Dim chkAccount As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkAccount)
        chkAccount.Name = "ch_Account"
        DGVGroup.Columns("ch_Account").HeaderText = "アカウント設定"
        DGVGroup.Columns("ch_Account").Width = 25

        ' "R動作区分"
        Dim chkMove As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkMove)
        chkMove.Name = "ch_Move"
        DGVGroup.Columns("ch_Move").HeaderText = "動作区分"
        DGVGroup.Columns("ch_Move").Width = 25

        ' "R詳細設定"
        Dim chkDetails As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkDetails)
        chkDetails.Name = "ch_Details"
        DGVGroup.Columns("ch_Details").HeaderText = "詳細設定"
        DGVGroup.Columns("ch_Details").Width = 25

        ' "R端末情報登録"
        Dim chkTerminal As New DataGridViewCheckBoxColumn
        DGVGroup.Columns.Add(chkTerminal)
        chkTerminal.Name = "ch_Terminal"
        DGVGroup.Columns("ch_Terminal").HeaderText = "端末情報登録"
        DGVGroup.Columns("ch_Terminal").Width = 25

        '"更新日時"
        DGVGroup.Columns.Add("col_UpdateTime", "更新日")
        DGVGroup.Columns("col_UpdateTime").SortMode = DataGridViewColumnSortMode.NotSortable
        ' These hidden columns are filled from the loaded row and stay Nothing on rows the user
        ' adds; the update and delete handlers use an empty col_BeforeGroup to tell a new row from
        ' a stored one.
        DGVGroup.Columns("col_UpdateTime").Visible = False

        '更新者"
        DGVGroup.Columns.Add("col_UpdateUser", "更新者")
        DGVGroup.Columns("col_UpdateUser").SortMode = DataGridViewColumnSortMode.NotSortable
        DGVGroup.Columns("col_UpdateUser").Visible = False

        '変更前のgroup"
        DGVGroup.Columns.Add("col_BeforeGroup", "変更前のグループ")
        DGVGroup.Columns("col_BeforeGroup").SortMode = DataGridViewColumnSortMode.NotSortable
        DGVGroup.Columns("col_BeforeGroup").Visible = False

        ' "レベル（数値）"
        DGVGroup.Columns.Add("col_LevelNum", "レベル（数値）")
        DGVGroup.Columns("col_LevelNum").SortMode = DataGridViewColumnSortMode.NotSortable
        DGVGroup.Columns("col_LevelNum").Visible = False

        ' フォントサイズの指定
        DGVGroup.Font = New Font(DGVGroup.Font.Name, 10)
    End Sub

#Region " DataGridView Option "
    ''' <summary>
    ''' The grid reuses its editing controls between cells, so the KeyPress handler is removed first
    ''' and added back only for col_Group; without the removal it would stack on repeated edits and
    ''' keep upper-casing text in other text columns. For the level combo the editor is kept in
    ''' dgvComboBox so CellEndEdit can detach SelectedIndexChanged later.
    ''' </summary>
    Private Sub DGVGroup_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DGVGroup.EditingControlShowing
        ' テキストボックスを選択時の設定
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

            Dim targetDGV As DataGridView = DirectCast(sender, DataGridView)

            ' 入力モードを変更する場合には、DataGridView.ImeMode のプロパティを変更してください。
            Dim txtEditingBox As DataGridViewTextBoxEditingControl = DirectCast(e.Control, DataGridViewTextBoxEditingControl)

            ' 使用されるイベントを一旦削除する。
            RemoveHandler txtEditingBox.KeyPress, AddressOf DGVGroupTextBox_KeyPress

            If targetDGV.CurrentCell.OwningColumn.Name = "col_Group" Then
                ' 入力文字を大文字にする
                AddHandler txtEditingBox.KeyPress, AddressOf DGVGroupTextBox_KeyPress
            End If

        End If

        ' コンボボックスのイベントを設定
        ' 該当するコンボボックスであればイベントを接続する
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            Dim dgvComboBoxi As DataGridView = DirectCast(sender, DataGridView)

            If dgvComboBoxi.CurrentCell.OwningColumn.Name = "col_Level" Then

                dgvComboBox = DirectCast(e.Control, DataGridViewComboBoxEditingControl)

                AddHandler dgvComboBox.SelectedIndexChanged, AddressOf dgvComboBox_SelectedIndexChanged

            End If
        End If

    End Sub

    Private Sub DGVGroupTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Converts each typed character to upper case, so group names entered by keyboard are
        ' saved in upper case.
        e.KeyChar = Char.ToUpper(e.KeyChar)

    End Sub

    Private Sub DGVGroup_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVGroup.CellEnter
        Dim intColumnIndex As Integer = e.ColumnIndex

        Select Case intColumnIndex
            Case DGVGroup.Columns("col_Group").Index
                DGVGroup.ImeMode = Windows.Forms.ImeMode.Disable

        End Select
    End Sub

    ''' <summary>
    ''' Draws 1-based row numbers in the row header: column index -1 is the header, its default
    ''' background and borders are painted first, then the number is drawn right-aligned inside the
    ''' cell shrunk by 2 pixels per side. Example: row index 0 shows "1". Setting Handled stops the
    ''' grid painting over it.
    ''' </summary>
    Private Sub DGVGroup_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DGVGroup.CellPainting
        '左端に行番号
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim indexRectangle As Rectangle = e.CellBounds
            indexRectangle.Inflate(-2, -2)

            TextRenderer.DrawText(e.Graphics, _
                (e.RowIndex + 1).ToString(), _
                e.CellStyle.Font, _
                indexRectangle, _
                e.CellStyle.ForeColor, _
                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' When the user starts a new row, every permission checkbox in it from the first permission
    ''' column to ch_Terminal is ticked. Skipped when the row was started from the level cell,
    ''' because choosing a level runs dgvComboBox_SelectedIndexChanged, which ticks the same range
    ''' and then applies the level's locks.
    ''' </summary>
    Private Sub DGVGroup_UserAddedRow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGVGroup.UserAddedRow
        If DGVGroup.CurrentCell.ColumnIndex.Equals(DGVGroup.Columns("col_Level").Index) Then Exit Sub

        Me.Refresh()

        Dim startColumn As String = String.Empty

        If AppGlobal.System.SystemBefore Then
            startColumn = "ch_kReceipt"
        ElseIf Not AppGlobal.System.SystemBefore Then
            startColumn = "ch_tReceipt"
        End If


        For rCnt As Integer = DGVGroup.Columns(startColumn).Index To DGVGroup.Columns("ch_Terminal").Index
            DGVGroup.CurrentRow.Cells(rCnt).Value = True
        Next

    End Sub

    Private Sub DGVGroup_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVGroup.CellEndEdit
        ' Detaches the level handler whenever an edit ends, so later changes to a reused combo
        ' editor do not rerun the tick-and-lock logic.
        If dgvComboBox Is Nothing = False Then

            RemoveHandler dgvComboBox.SelectedIndexChanged, AddressOf dgvComboBox_SelectedIndexChanged
            dgvComboBox = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Selecting a level first ticks every permission cell of the current row, then setDGVCheckBox
    ''' unticks and locks what that level does not allow. Example: choosing MEAN_POWERUSER leaves
    ''' everything ticked except ch_Info, ch_Master, ch_Host, ch_Server and ch_Barcode through
    ''' ch_Terminal, which become unticked and gray.
    ''' </summary>
    Private Sub dgvComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmbRole As DataGridViewComboBoxEditingControl = DirectCast(sender, DataGridViewComboBoxEditingControl)
        Dim startColumn As String = String.Empty

        If AppGlobal.System.SystemBefore Then
            startColumn = "ch_kReceipt"
        ElseIf Not AppGlobal.System.SystemBefore Then
            startColumn = "ch_tReceipt"
        End If

        For rCnt As Integer = DGVGroup.Columns(startColumn).Index To DGVGroup.Columns("ch_Terminal").Index
            DGVGroup.Rows(DGVGroup.CurrentRow.Index).Cells(rCnt).Value = True
        Next

        setDGVCheckBox(CStr(cmbRole.SelectedItem), DGVGroup.CurrentRow.Index)

    End Sub
#End Region
#End Region

#Region " DataGridView Controls "
    ''' <summary>
    ''' Applies a level's limits to row r. Every permission cell is first made editable and light
    ''' gray, which also removes locks from a previously chosen level; cells to lock then go through
    ''' setCellState, which unticks them. MEAN_MASTER and MEAN_ADMINISTRATOR stop after the
    ''' terminal-mode step. MEAN_POWERUSER locks ch_Info, ch_Master, ch_Host, ch_Server and
    ''' ch_Barcode through ch_Terminal. MEAN_GUESTUSER also locks ch_reTicket, ch_reTicketHome, the
    ''' ch_hReceipt and ch_Deliver* cells, ch_Accept*, ch_hReturn and ch_Print, leaving only ch_k*
    ''' and ch_t* open.
    ''' </summary>
    Private Function setDGVCheckBox(ByRef cmbItem As String, ByRef r As Integer) As Boolean
        Dim startColumn As String = String.Empty

        If AppGlobal.System.SystemBefore Then
            startColumn = "ch_kReceipt"
        ElseIf Not AppGlobal.System.SystemBefore Then
            startColumn = "ch_tReceipt"
        End If

        ' Looping by index relies on all permission columns lying between the start column and
        ' ch_Terminal.
        For rCnt As Integer = DGVGroup.Columns(startColumn).Index To DGVGroup.Columns("ch_Terminal").Index
            DGVGroup.Rows(r).Cells(rCnt).ReadOnly = False

            DGVGroup.Rows(r).Cells(rCnt).Style.BackColor = Color.WhiteSmoke
            DGVGroup.Rows(r).Cells(rCnt).Style.SelectionBackColor = Color.WhiteSmoke
        Next

        ' This runs before the level check below, so in SPECIFIC mode host and server are locked
        ' even for masters and administrators.
        If AppGlobal.Terminal.ModeKind = TerminalModeKind.SPECIFIC Then
            ' 常に編集不可
            setCellState(r, "ch_Host")
            setCellState(r, "ch_Server")
        End If

        ' レベルがマスター以上の場合は制限なし
        If cmbItem.Equals(MEAN_MASTER) Or cmbItem.Equals(MEAN_ADMINISTRATOR) Then
            Return True
        End If

        ' レベルが一般の場合は操作不可
        If cmbItem.Equals(MEAN_GUESTUSER) Then
            setCellState(r, "ch_reTicket")
            setCellState(r, "ch_reTicketHome")
        End If

        ' ch_hReceipt and the ch_Deliver* columns exist only when SystemBefore is true, so they
        ' are locked only then; setCellState looks cells up by name and needs the column to exist.
        If AppGlobal.System.SystemBefore And cmbItem.Equals(MEAN_GUESTUSER) Then
            setCellState(r, "ch_hReceipt")

            setCellState(r, "ch_DeliverPlace")
            setCellState(r, "ch_DeliverHome")
            setCellState(r, "ch_DeliverHomeLump")
            setCellState(r, "ch_DeliverMail")
            setCellState(r, "ch_DeliverSailorEntry")
            setCellState(r, "ch_DeliverSailorPort")
            setCellState(r, "ch_DeliverAbroad")
        End If

        ' レベルが一般の場合は操作不可
        If cmbItem.Equals(MEAN_GUESTUSER) Then
            setCellState(r, "ch_AcceptGeneral")
            setCellState(r, "ch_AcceptHomeLump")
            setCellState(r, "ch_AcceptSailorPort")
            setCellState(r, "ch_AcceptSailorSea")
            setCellState(r, "ch_AcceptAntarctic")
            setCellState(r, "ch_hReturn")
        End If

        If cmbItem.Equals(MEAN_GUESTUSER) Or cmbItem.Equals(MEAN_POWERUSER) Then
            setCellState(r, "ch_Info")
            setCellState(r, "ch_Master")
        End If

        If cmbItem.Equals(MEAN_GUESTUSER) Or cmbItem.Equals(MEAN_POWERUSER) Then
            setCellState(r, "ch_Host")
            setCellState(r, "ch_Server")
        End If

        If cmbItem.Equals(MEAN_GUESTUSER) Then
            setCellState(r, "ch_Print")
        End If

        If cmbItem.Equals(MEAN_GUESTUSER) Or cmbItem.Equals(MEAN_POWERUSER) Then
            setCellState(r, "ch_Barcode")
            setCellState(r, "ch_Label")
            setCellState(r, "ch_Message")
            setCellState(r, "ch_Control")
            setCellState(r, "ch_Account")
            setCellState(r, "ch_Move")
            setCellState(r, "ch_Details")
            setCellState(r, "ch_Terminal")
        End If

        Return True
    End Function
    ''' <summary>
    ''' Unticks the cell as well as locking it, so a lock changes the value a later save writes (0),
    ''' not just the cell's look.
    ''' </summary>
    Private Function setCellState(ByRef r As Integer, ByRef col_Name As String) As Boolean
        DGVGroup.Rows(r).Cells(col_Name).Value = False
        DGVGroup.Rows(r).Cells(col_Name).ReadOnly = True

        DGVGroup.Rows(r).Cells(col_Name).Style.BackColor = Color.DarkGray
        DGVGroup.Rows(r).Cells(col_Name).Style.SelectionBackColor = Color.DarkGray
        Return True
    End Function
    ''' <summary>
    ''' Validates ticked rows before saving, leaving out the last grid row. A name must be non-blank
    ''' after trimming and at most 20 characters as entered, and a level must be chosen; failing
    ''' cells turn red. Valid names of ticked rows are then checked against each other for
    ''' duplicates, while clashes with stored groups are caught later in BtnUpdate_Click. Each
    ''' failure shows its own message, and the result is False if either occurs.
    ''' </summary>
    Private Function dgvCheck() As Boolean
        Dim insertCheckFlg As Boolean = True
        Dim checkFlg As Boolean = True

        Dim checkArray As New ArrayList

        '行数分検証
        For rCnt As Integer = 0 To DGVGroup.Rows.Count - 2
            ' 選択されているもの
            If DGVGroup.Rows(rCnt).Cells("chSelect").Value Then
                ' Red marks from an earlier failed check are cleared before this row is
                ' re-examined.
                DGVGroup.Rows(rCnt).Cells("col_Group").Style.BackColor = Color.White
                DGVGroup.Rows(rCnt).Cells("col_Level").Style.BackColor = Color.White

                ' 必須パラメータが記入されているか
                ' グループ名
                If GetString(DGVGroup.Rows(rCnt).Cells("col_Group").Value).Trim.Length < 1 Then
                    DGVGroup.Rows(rCnt).Cells("col_Group").Style.BackColor = Color.Red
                    checkFlg = False
                ElseIf 20 < DGVGroup.Rows(rCnt).Cells("col_Group").Value.ToString.Length Then
                    DGVGroup.Rows(rCnt).Cells("col_Group").Style.BackColor = Color.Red
                    checkFlg = False
                Else
                    checkArray.Add(CStr(DGVGroup.Rows(rCnt).Cells("col_Group").Value))
                End If

                ' レベル
                If DGVGroup.Item("col_Level", rCnt).Value Is Nothing Then
                    DGVGroup.Rows(rCnt).Cells("col_Level").Style.BackColor = Color.Red
                    checkFlg = False
                End If
            End If
        Next

        If Not checkFlg Then
            ShowInformationBox(Me, "登録できない情報が含まれています")
            insertCheckFlg = False
        End If

        ' 重複チェック
        checkArray.Sort()

        ' Sorting first puts equal names next to each other, which removeOverlap needs; if it
        ' drops any entry, a duplicate exists. Equals compares names case-sensitively.
        If Not removeOverlap(checkArray).Count.Equals(checkArray.Count) Then
            For rCnt As Integer = 0 To DGVGroup.Rows.Count - 2
                ' Every row carrying a repeated name is coloured, including unticked rows that
                ' share it.
                If doubleCountArray.Contains(DGVGroup.Rows(rCnt).Cells("col_Group").Value) Then
                    DGVGroup.Rows(rCnt).Cells("col_Group").Style.BackColor = Color.Red
                End If
            Next
            ShowInformationBox(Me, "重複した値が含まれています")
            insertCheckFlg = False
        End If

        ' Cleared here because removeOverlap only appends to it.
        doubleCountArray.Clear()

        Return insertCheckFlg
    End Function

    ''' <summary>
    ''' Expects a sorted list and compares neighbours: a value that differs from its predecessor is
    ''' kept, a repeat is recorded in doubleCountArray. Example: [A, A, A, B] returns [A, B] and
    ''' records A twice. An empty list returns an empty list.
    ''' </summary>
    Private Function removeOverlap(ByRef numArray As ArrayList) As ArrayList
        Dim resultArray As New ArrayList

        If numArray.Count > 0 Then
            resultArray.Add(numArray(0))

            If numArray.Count > 1 Then
                For rCnt As Integer = 0 To numArray.Count - 2

                    If Not numArray(rCnt).Equals(numArray(rCnt + 1)) Then
                        resultArray.Add(numArray(rCnt + 1))
                    Else
                        doubleCountArray.Add(numArray(rCnt))
                    End If

                Next

            End If

        End If

        Return resultArray
    End Function
#End Region
#End Region
End Class
