' Runs a facility picker dialog that loads facility classes into DistrictList and a facility
' master table into mMstHome when shown, then fills FacilitiesList either from a code or name
' search or from the chosen class, filtering the in-memory table. Choosing a facility fills the
' edit panel, enables printing an address label, and lets SetButton return the code and name to
' the caller through ResultCode, ResultName and mResult. mEnabled is shared state: Form_Shown
' clears it on any load failure, and every handler then does nothing. The form can also import a
' file through another dialog and reload itself, or export the facility master as a quoted CSV
' file.
Option Strict On
Option Explicit On

Partial Public Class 施設一覧
    Inherits FormBasis

    Private Sub Form_Shown( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles Me.Shown
        ' BtnImportCSV_Click calls this handler again to reload, so the guard also stops a reload
        ' once an earlier load has failed.
        If (Not mEnabled) Then
            Exit Sub
        End If

        Dim owner_insert As FormBasisAccept
        Dim strSelect As String
        Dim dtbAddress As DataTable
        Dim intRow As Integer
        Dim objData As CodeItemString
        Dim ex, ex1, ex2 As Exception

        ' ■■■ 施設分類の生成

        '住所取得のSQL
        strSelect = "SELECT [c_key]AS[コード]" _
                & ",[c_data]AS[名称]" _
                & " FROM [施設分類マスタ] ORDER BY [c_key] ASC;"

        'SQL実行
        dtbAddress = Nothing
        Try
            dtbAddress = AppGlobal.DB.GetDataTable(strSelect)

            'データの生成
            Me.DistrictList.Items.Clear()
            ' Each class row becomes one list item holding its code and name, in the key order the
            ' query returns.
            For intRow = 0 To dtbAddress.Rows.Count - 1
                objData = New CodeItemString()
                objData.Code = Me.GetString(dtbAddress.Rows(intRow)("コード"))
                objData.Text = Me.GetString(dtbAddress.Rows(intRow)("名称"))
                Me.DistrictList.Items.Add(objData)
            Next intRow

        Catch ex1
            Me.ShowErrorBox( _
                AppGlobal.User, _
                "情報の取得中にエラーが発生しました。", _
                ex1, _
                strSelect)
            ' Clearing the flag skips the facility query below and later disables the list, search
            ' and name controls.
            mEnabled = False

        Finally
            ' The rows have already been copied into list items, so the table is disposed whether
            ' or not the query worked.
            If (dtbAddress IsNot Nothing) Then
                dtbAddress.Dispose()
                dtbAddress = Nothing
            End If
        End Try

        ' ■■■ 施設マスタの生成

        If (mEnabled) Then

            ' 住所取得のSQL
            strSelect = "SELECT DISTINCT" _
                    & " h.[c_key]AS[施設分類]" _
                    & ",h.[c_skey]AS[コード]" _
                    & ",h.[c_data]AS[名称]" _
                    & " FROM [施設マスタ] h"
            ' Only three targets add a condition; for any other value of mTarget the query returns
            ' every facility row.
            Select Case mTarget
                Case TargetKind.ONLY_DOMESTIC
                    '国内のみ
                    strSelect &= " WHERE NOT(h.[c_scd]='9')"
                Case TargetKind.ONLY_ABLOAD
                    '海外のみ
                    strSelect &= " WHERE h.[c_scd]='9'"
                Case TargetKind.ONLY_DELIVERY
                    '出張のみ
                    strSelect &= " INNER JOIN [投票情報] t ON t.[不在施設番号]=h.[c_skey]"
                    strSelect &= " WHERE t.[受付区分]='" & CODE_受付区分_不在施設 & "'"
                    strSelect &= " AND t.[取消日時] IS NULL"
            End Select
            ' When mf_All is set, the query built above is discarded and rebuilt; in the delivery
            ' case it may accept a second 受付区分 value, and in every case it adds a condition on
            ' mExeDay.
            If mf_All Then
                strSelect = "SELECT DISTINCT" _
                & " h.[c_key]AS[施設分類]" _
                & ",h.[c_skey]AS[コード]" _
                & ",h.[c_data]AS[名称]" _
                & " FROM [施設マスタ] h"
                Select Case mTarget
                    Case TargetKind.ONLY_DOMESTIC
                        '国内のみ
                        strSelect &= " WHERE NOT(h.[c_scd]='9')"
                    Case TargetKind.ONLY_ABLOAD
                        '海外のみ
                        strSelect &= " WHERE h.[c_scd]='9'"
                    Case TargetKind.ONLY_DELIVERY
                        '出張のみ
                        strSelect &= " INNER JOIN [投票情報] t ON t.[不在施設番号]=h.[c_skey]"
                        strSelect &= " WHERE t.[受付区分] IN ('" & CODE_受付区分_不在施設 & "'"
                        If Owner.Name.Equals("受理_指定施設投票_一括") Then
                            strSelect &= " ,'15'"
                        End If
                        strSelect &= " ) AND t.[取消日時] IS NULL"
                End Select
                strSelect &= " AND 執行日 = " & Me.GetSqlDayValue(mExeDay)

            End If
            ' Rows are sorted by class, then by code, and this order is kept when
            ' DistrictList_SelectedIndexChanged filters the table without its own sort.
            strSelect &= " ORDER BY h.[c_key]ASC,h.[c_skey]ASC;"

            'SQL実行
            mMstHome = Nothing
            Try
                ' mMstHome is not disposed here because the search and class handlers filter it in
                ' memory for as long as the form stays open.
                mMstHome = AppGlobal.DB.GetDataTable(strSelect)

            Catch ex2
                Me.ShowErrorBox( _
                    AppGlobal.User, _
                    "情報の取得中にエラーが発生しました。", _
                    ex2, _
                    strSelect)
                mEnabled = False
            End Try

        End If

        owner_insert = Nothing
        If Owner.Name IsNot Nothing Then
            Try
                ' If the owner is not a FormBasisAccept, the cast throws, the catch sets
                ' owner_insert to Nothing, and the print button keeps its current visibility.
                owner_insert = CType(Owner, FormBasisAccept)
                If Not AppGlobal.Terminal.PrintLabelAbsent = True Then '在署ラベルを使用する設定の場合はラベルを使用しない
                    Me.BtnPrint.Visible = False
                End If
            Catch ex
                owner_insert = Nothing
            End Try
        End If

        ' When the owner is the facility master registration form, the picker is only browsed, so
        ' the set button is hidden.
        If Owner.Name = "マスタ登録_施設" Then
            Me.SetButton.Visible = False
        End If

        Me.DistrictList.SelectedIndex = -1
        Me.FacilitiesList.SelectedIndex = -1

        ' On failure the facility table is released and the class list emptied, so a failed reload
        ' shows no stale data.
        If (Not mEnabled) Then
            '無効

            If (mMstHome IsNot Nothing) Then
                mMstHome.Dispose()
                mMstHome = Nothing
            End If
            Me.DistrictList.Items.Clear()
        End If
        Me.FacilitiesNameRetrievalText.Enabled = mEnabled
        Me.SearchButton.Enabled = mEnabled
        Me.DistrictList.Enabled = mEnabled
        Me.FacilitiesList.Enabled = mEnabled

        ' clearControls also reloads the class, division and honorific combo boxes of the edit
        ' panel.
        Me.clearControls()
        Me.DistrictList.Select()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        ' The handlers below check Me.Enabled first, so they respond only after this line has run.
        Me.Enabled = True

    End Sub

    Private Sub CloseButton_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub SearchButton_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles SearchButton.Click
        If (Not Me.Enabled) Then
            Exit Sub
        End If
        If (Not mEnabled) Then
            Exit Sub
        End If

        Dim searchText As String
        Dim strFilter As String
        Dim strSort As String
        Dim searchData() As DataRow
        Dim intRow As Integer
        Dim objData As CodeItemString
        Dim ex2, ex3 As Exception

        searchText = Me.FacilitiesNameRetrievalText.Text.Trim()

        ' Only whitespace was typed, so no query runs and focus goes back to the search box.
        If (searchText.Length < 1) Then
            Me.ShowInformationBox(Me, "施設名を入力してください。")
            Me.FacilitiesNameRetrievalText.Select()
            Exit Sub
        End If

        Me.DistrictList.SelectedIndex = -1
        Me.FacilitiesList.SelectedIndex = -1
        Me.FacilitiesList.Items.Clear()


        Dim HomeCode As String = String.Empty
        Dim HomeName As String


        ' When the typed text is at least PlaceHomeCode characters long, its first PlaceHomeCode
        ' characters are tried as a facility code; for example, with a value of 5, "01123 abc"
        ' gives "01123". Shorter text leaves HomeCode empty.
        If AppGlobal.System.PlaceHomeCode <= Me.FacilitiesNameRetrievalText.Text.Length Then
            HomeCode = Me.FacilitiesNameRetrievalText.Text.Substring(0, AppGlobal.System.PlaceHomeCode)
        End If


        ' Single quotes are doubled so the typed code stays inside the SQL string literal.
        Dim strSelect2 As String = "SELECT [c_data] AS [施設名],[c_skey] AS [コード] FROM 施設マスタ TOP1 WHERE c_skey ='" + HomeCode.Replace("'", "''") + "'"


        '受理用紙 出張投票、海外投票の場合　施設名検索文字列に直接code入力された場合
        HomeName = String.Empty
        Dim dtbAddress2 As DataTable = Nothing

        Try
            dtbAddress2 = AppGlobal.DB.GetDataTable(strSelect2)
            For rowid2 As Integer = 0 To dtbAddress2.Rows.Count - 1
                HomeName = Me.GetString(dtbAddress2.Rows(rowid2)("施設名"))

                '受理フォームに渡す施設名にコード番号を加える（出張施設取消事後対応）
                Me.FacilitiesNameRetrievalText.Text = HomeCode & " " & HomeName

                objData = New CodeItemString()
                objData.Code = Me.GetString(dtbAddress2.Rows(rowid2)("コード"))
                objData.Text = HomeName
                objData.TextWithCode = True
                Me.FacilitiesList.Items.Add(objData)
            Next rowid2

            'フォーカスを施設名からファシリティリストに移す
            Me.FacilitiesList.Select()

            If dtbAddress2.Rows.Count > 0 Then
                ' A direct code match ends the search here, so the name filter below runs only
                ' when no code matched or the lookup failed.
                Return
            End If


        Catch ex2
            Me.ShowErrorBox( _
            AppGlobal.User, _
            "施設情報取得中にエラーが発生しました。", _
            ex2, _
            strSelect2)

            ' After a lookup error the table is released and control falls through to the name
            ' search.
            If Not dtbAddress2 Is Nothing Then
                dtbAddress2.Dispose()
                dtbAddress2 = Nothing
            End If

        End Try


        'filter
        strFilter = "[名称] LIKE " _
                & Me.GetSqlOutWild(searchText, -1)

        'sort
        strSort = "[名称]" _
                & ",[施設分類]" _
                & ",[コード]"

        Try
            ' mEnabled is checked at the top, and Form_Shown clears it whenever the load fails, so
            ' mMstHome is already loaded here; the LIKE filter runs in memory, and results are
            ' sorted by name, class and code.
            searchData = mMstHome.Select(strFilter, strSort)

            For intRow = 0 To searchData.Length - 1
                objData = New CodeItemString()
                objData.Code = Me.GetString(searchData(intRow)("コード"))
                objData.Text = Me.GetString(searchData(intRow)("名称"))
                objData.TextWithCode = True
                Me.FacilitiesList.Items.Add(objData)
            Next intRow

            Me.FacilitiesList.Select()

        Catch ex3
            Me.ShowErrorBox( _
                AppGlobal.User, _
                "情報の抽出中にエラーが発生しました。", _
                ex3, _
                "filter:" & strFilter & "/Sort:" & strSort)
            ' A failed filter leaves the list empty rather than half filled.
            Me.FacilitiesList.Items.Clear()
        End Try
    End Sub

    Private Sub SetButton_Click( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles SetButton.Click
        If (Not Me.Enabled) Then
            Exit Sub
        End If
        If (Not Me.FacilitiesList.Enabled) Then
            Exit Sub
        End If
        If (Not mEnabled) Then
            Exit Sub
        End If

        Dim codeItem As CodeItemString

        codeItem = Nothing
        If (0 <= Me.FacilitiesList.SelectedIndex) Then
            codeItem = DirectCast(Me.FacilitiesList.SelectedItem, CodeItemString)
        End If
        If (codeItem Is Nothing) Then
            Me.ShowInformationBox(Me, "施設を選択してください。")
            Exit Sub
        End If
        ' The caller reads the chosen code and display text from these properties once the dialog
        ' has closed with a Yes result.
        Me.ResultCode = codeItem.Code
        Me.ResultName = codeItem.Text
        ' mResult is set before Close so the closing logic sees Yes rather than its default.
        mResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub DistrictList_SelectedIndexChanged( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles DistrictList.SelectedIndexChanged
        If (Not Me.Enabled) Then
            Exit Sub
        End If
        ' Form_Shown disables the list while a load is failing, and this check keeps a selection
        ' change from filtering a table that is not there.
        If (Not Me.DistrictList.Enabled) Then
            Exit Sub
        End If
        If (Not mEnabled) Then
            Exit Sub
        End If
        If (Me.DistrictList.SelectedIndex < 0) Then
            Exit Sub
        End If

        Dim strFilter As String
        Dim searchData() As DataRow
        Dim intRow As Integer
        Dim objData As CodeItemString
        Dim ex2 As Exception

        'filter
        strFilter = "[施設分類]=" _
                & Me.GetSqlStringValue( _
                DirectCast(Me.DistrictList.SelectedItem, CodeItemString).Code)

        Try
            searchData = mMstHome.Select(strFilter)

            Me.FacilitiesList.SelectedIndex = -1
            Me.FacilitiesList.Items.Clear()
            For intRow = 0 To searchData.Length - 1
                objData = New CodeItemString()
                objData.Code = Me.GetString(searchData(intRow)("コード"))
                objData.Text = Me.GetString(searchData(intRow)("名称"))
                objData.TextWithCode = True
                Me.FacilitiesList.Items.Add(objData)
            Next intRow

        Catch ex2
            Me.ShowErrorBox( _
                AppGlobal.User, _
                "情報の抽出中にエラーが発生しました。", _
                ex2, _
                strFilter)
            Me.FacilitiesList.SelectedIndex = -1
            Me.FacilitiesList.Items.Clear()
        End Try
    End Sub

    Private Sub FacilitiesList_DoubleClick( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles FacilitiesList.DoubleClick
        If (Not Me.Enabled) Then
            Exit Sub
        End If
        If (Not Me.FacilitiesList.Enabled) Then
            Exit Sub
        End If
        If (Not mEnabled) Then
            Exit Sub
        End If

        If (Me.FacilitiesList.SelectedIndex < 0) Then
            Exit Sub
        End If

        ' A double-click goes through the same checks and result path as pressing the set button.
        Me.SetButton.PerformClick()
    End Sub

    Private Sub FacilitiesList_SelectedIndexChanged( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles FacilitiesList.SelectedIndexChanged
        If (Not Me.Enabled) Then
            Exit Sub
        End If
        If (Not Me.FacilitiesList.Enabled) Then
            Exit Sub
        End If
        If (Not mEnabled) Then
            Exit Sub
        End If

        ' The set button is enabled only while a facility is selected.
        SetButton.Enabled = (0 <= Me.FacilitiesList.SelectedIndex)

        If FacilitiesList.SelectedIndex >= 0 Then

            Dim blnSuccess As Boolean
            Dim dtbData_home_Master As DataTable
            Dim koriInsert As String = String.Empty

            ' The edit panel is cleared first so that fields from a previous facility are not left
            ' showing when the master lookup finds no row.
            clearControls()

            BtnPrint.Enabled = (0 <= Me.FacilitiesList.SelectedIndex)
            ' The display text is taken to hold the class in its first 2 characters, the code in
            ' the next 3 and the name after that; for example, "01123Sakura" gives class "01",
            ' code "123" and name "Sakura".
            Me.HomeCodeTextbox.Text = Me.FacilitiesList.Text.Substring(2, 3) '施設コード
            koriInsert = Me.FacilitiesList.Text.Substring(0, 2) '施設分類
            Me.HomeNameTextbox.Text = Me.FacilitiesList.Text.Substring(5, Me.FacilitiesList.Text.Length - 5) '施設名

            'ドロップダウンリストの検索
            blnSuccess = Me.getHomeClassMasterData() '施設分類

            '施設分類と名称を分ける
            For i As Integer = 0 To Me.DistrictCombobox.Items.Count - 1
                If koriInsert.Equals(CType(Me.DistrictCombobox.Items(i), CodeItemString).Code) = True Then
                    Me.DistrictCombobox.SelectedIndex = i
                    Exit For
                End If
            Next i

            dtbData_home_Master = Me.getHomeMasterData() '施設マスタ
            ' The panel is filled only when getHomeMasterData returns at least one row; otherwise
            ' it keeps the values split from the list text.
            If dtbData_home_Master IsNot Nothing AndAlso dtbData_home_Master.Rows.Count > 0 Then
                Me.showHomeMasterData(dtbData_home_Master)
            End If

            Me.FacilitiesList.Select()

            ' Filling the text boxes raises their TextChanged handlers, which set mIsEdit, so it
            ' is reset after loading to mark the panel as unedited.
            Me.mIsEdit = False


            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Me.Enabled = True
        ElseIf FacilitiesList.SelectedIndex <= 0 Then
            Me.clearControls()
        End If
    End Sub

    Private Sub FacilitiesNameRetrievalText_KeyDown( _
            ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles FacilitiesNameRetrievalText.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Me.SearchButton.PerformClick()
        End If
    End Sub

    Private Sub BtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPrint.Click
        If (Not Me.Enabled) Then
            Exit Sub
        End If
        If (Not Me.FacilitiesList.Enabled) Then
            Exit Sub
        End If
        If (Not mEnabled) Then
            Exit Sub
        End If

        Dim codeItem As CodeItemString
        Dim strHomeCode As String

        codeItem = Nothing
        If (0 <= Me.FacilitiesList.SelectedIndex) Then
            codeItem = DirectCast(Me.FacilitiesList.SelectedItem, CodeItemString)
        End If
        If (codeItem Is Nothing) Then
            Me.ShowInformationBox(Me, "施設を選択してください。")
            Exit Sub
        End If

        strHomeCode = codeItem.Code
        ' The code is passed by reference, with printing allowed and a confirmation requested, and
        ' any value written back is stored on the list item.
        Me.ActionPrintHomeAddressLabel(strHomeCode, False, True)
        codeItem.Code = strHomeCode

    End Sub
    Protected Overloads Function ActionPrintHomeAddressLabel(ByRef strHomeCode As String, ByRef bolNotAction As Boolean, ByRef bolAskPrint As Boolean) As Boolean
        ' When bolNotAction is True, a message is shown and nothing is printed.
        If bolNotAction = True Then
            AppGlobal.Msg.Show(Me, MessageID.PRINTINFラベル実行不可画面)
            Return False
        End If

        ActionPrintHomeAddressLabel = True

        ' The array has five entries, indices 0 to 4, holding the label lines in a fixed order:
        ' postal code, address, facility name, manager and honorific.
        Dim m_tergetString(4) As String

        ' The two postal code parts are joined with a hyphen; for example, "123" and "4567" give
        ' "123-4567".
        m_tergetString(0) = Me.ZIPCodeOneTextboxNumberOnly.Text.Trim() + "-" + Me.ZIPCodeTwoTextboxNumberOnly.Text.Trim()
        m_tergetString(1) = Me.AddressOneTextbox.Text.Trim()
        m_tergetString(2) = Me.HomeNameTextbox.Text.Trim()
        m_tergetString(3) = Me.VoteManagerTextbox.Text.Trim()
        m_tergetString(4) = Me.HonorificCombobox.Text.Trim()

        ' The base overload does the printing, and its return value becomes the result of this
        ' function.
        ActionPrintHomeAddressLabel = MyBase.ActionPrintHomeAddressLabel(strHomeCode, bolNotAction, bolAskPrint, m_tergetString)

    End Function

    Private Sub BtnImportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnImportCSV.Click

        'ファイルを開くダイアログを表示
        Dim ofd As New OpenFileDialog()
        ofd.Title = "ファイルを選択してください"
        ofd.InitialDirectory = "C:\"
        ofd.FileName = ""
        ofd.Filter = "テキスト ファイル|*.txt;|CSV ファイル|*.csv"
        ' FilterIndex is 1-based, so 2 selects the CSV entry.
        ofd.FilterIndex = 2
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() <> DialogResult.OK Then
            ofd.Dispose()
            Return
        End If

        'CSV読み込み処理
        Dim con As マスタ登録_施設_マスタ更新 = New マスタ登録_施設_マスタ更新(CType(Me.Owner, FormBasis), ofd.FileName)
        con.ShowDialog()

        Dim i As Integer
        ' The class selection is saved, the lists are reloaded through Form_Shown, and the
        ' selection is restored; restoring it raises SelectedIndexChanged, which refills the
        ' facility list from the new data.
        i = Me.DistrictList.SelectedIndex
        Me.Form_Shown(sender, e)
        Me.DistrictList.SelectedIndex = i
        Me.FacilitiesList.Select()
        ofd.Dispose()
    End Sub

    Private Sub BtnExportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExportCSV.Click
        '名前を付けて保存ダイアログボックスを表示する
        Dim sfd As New SaveFileDialog()
        sfd.Title = "ファイル名を指定してください"
        '初期表示するディレクトリ
        sfd.InitialDirectory = "C:\"
        sfd.FileName = "施設一覧"
        sfd.Filter = "テキスト ファイル|*.txt|CSVファイル|*.csv"
        sfd.FilterIndex = 2
        sfd.RestoreDirectory = True
        If sfd.ShowDialog() = DialogResult.OK Then
            If saveCSV(sfd.FileName) = True Then
                Me.ShowInformationBox(Me, "CSV出力が完了しました")
            End If
        End If
        sfd.Dispose()

    End Sub
    Private Function saveCSV(ByVal filePath As String) As Boolean
        Dim bln As Boolean = True
        Dim writeStream As System.IO.FileStream = Nothing
        Try
            ' The file is opened for writing and closed at once, only to check that it can be
            ' written before the query runs.
            writeStream = System.IO.File.OpenWrite(filePath)
        Catch ex As Exception
            Me.ShowInformationBox(Me, "ファイルを使用することができません")
            Return False
        End Try
        writeStream.Close()
        writeStream.Dispose()

        ' Every column of the facility master is exported, in the order the table returns them.
        Dim strSelect As String = "SELECT * FROM [施設マスタ]"
        Dim dtb As DataTable = Nothing
        Try
            dtb = AppGlobal.DB.GetDataTable(strSelect)
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "施設マスタ取得中にエラーが発生しました。", ex, strSelect)
            If dtb IsNot Nothing Then
                bln = False
                dtb.Dispose()
                dtb = Nothing
            End If
        End Try

        Dim writer As System.IO.StreamWriter = Nothing
        Try

            ' The file is overwritten (append is False) and encoded with the system default code
            ' page.
            writer = New System.IO.StreamWriter(filePath, False, System.Text.Encoding.Default)
            Dim data As String = String.Empty
            For Each r As DataRow In dtb.Rows
                data = String.Empty
                For c As Integer = 0 To dtb.Columns.Count - 1
                    If c > 0 Then
                        data &= ","
                    End If
                    ' Each field is wrapped in double quotes and any quote inside it is doubled;
                    ' for example, ab"c is written as "ab""c".
                    data &= """" & r(c).ToString().Replace("""", """""") & """"
                Next
                writer.WriteLine(data)
            Next

        Catch ex As Exception
            bln = False
            writer.Close()
            writer.Dispose()
        End Try
        writer.Close()
        writer.Dispose()

        ' True means every row was written; False is returned when writing threw an exception.
        Return bln
    End Function

    Private Sub clearControls()
        Dim blnSuccess As Boolean
        ' Each control is first treated as a text box and cleared; if that cast fails, it is
        ' treated as a combo box and deselected, and any other control type is left unchanged.
        For intCnt As Integer = 0 To Me.EditPanel.Controls.Count - 1
            Try
                DirectCast(Me.EditPanel.Controls(intCnt), ControlBasisTextbox).Text = String.Empty
            Catch ex As Exception
                Try
                    DirectCast(Me.EditPanel.Controls(intCnt), ControlBasisCombobox).SelectedIndex = -1
                Catch ex2 As Exception

                End Try
            End Try
        Next intCnt

        blnSuccess = Me.getHomeClassMasterData() '施設分類
        blnSuccess = Me.getHomeDivideMasterData() '施設区分

        ' The honorific table is rebuilt on each call with three fixed rows, codes 0 to 2, and
        ' then bound to the combo box.
        mHonorificMaster = New DataTable

        mHonorificMaster.Columns.Add("Code")
        mHonorificMaster.Columns.Add("Text")

        mHonorificMaster.Rows.Add(0, "様")
        mHonorificMaster.Rows.Add(1, "殿")
        mHonorificMaster.Rows.Add(2, HONORIFIC_ONCHU)

        HonorificCombobox.DataSource = mHonorificMaster
        HonorificCombobox.ValueMember = "Code"
        HonorificCombobox.DisplayMember = "Text"
        ' Selection is set to -1 after binding because binding a data source selects the first
        ' row.
        HonorificCombobox.SelectedIndex = -1
        Me.DistrictCombobox.Select()

        ' Clearing the text boxes fires their TextChanged handlers, so the edit flag is reset
        ' afterwards.
        Me.mIsEdit = False
        Me.mSav_districtCode = String.Empty

    End Sub


    'ドロップダウンリストの検索
    Private Function getHomeClassMasterData() As Boolean
        ' The combo box is cleared before the database checks, so it is left empty when False is
        ' returned.
        Me.DistrictCombobox.Items.Clear()

        ' False is returned only when the database object is missing or not yet created; a query
        ' error is reported and still returns True with an empty combo box.
        If AppGlobal.DB Is Nothing Then
            Return False
        End If
        If Not AppGlobal.DB.IsCreated Then
            Return False
        End If

        Dim strSelect As String = "SELECT [c_key],[c_data] FROM [施設分類マスタ]"
        strSelect &= " ORDER BY [c_key]ASC;"

        'SQL実行
        Dim dtb As DataTable = Nothing
        Try
            Dim strCode, strText As String
            dtb = AppGlobal.DB.GetDataTable(strSelect)
            For i As Integer = 0 To dtb.Rows.Count - 1
                strCode = Me.GetString(dtb.Rows(i)("c_key"))
                strText = Me.GetString(dtb.Rows(i)("c_data"))
                ' Each item is built from the display text and the key, in that argument order.
                Me.DistrictCombobox.Items.Add(New CodeItemString(strText, strCode))
            Next i

        Catch ex As Exception
            Me.ShowErrorBox( _
                    AppGlobal.User, _
                    "施設分類マスタの情報取得中にエラーが発生しました。", _
                    ex, _
                    strSelect)
            If dtb IsNot Nothing Then
                dtb.Dispose()
                dtb = Nothing
            End If
            Me.DistrictCombobox.Items.Clear()
        End Try

        Me.DistrictCombobox.SelectedIndex = -1

        Return True

    End Function

    'ドロップダウンリストの検索
    Private Function getHomeDivideMasterData() As Boolean
        ' Same pattern as getHomeClassMasterData, applied to the facility division master and
        ' HomeDivideCombobox.
        Me.HomeDivideCombobox.Items.Clear()


        If AppGlobal.DB Is Nothing Then
            Return False
        End If
        If Not AppGlobal.DB.IsCreated Then
            Return False
        End If

        Dim strSelect As String = "SELECT [c_key],[c_data] FROM [施設区分マスタ]"
        strSelect &= " ORDER BY [c_key]ASC;"

        'SQL実行
        Dim dtb As DataTable = Nothing
        Try
            Dim strCode, strText As String
            dtb = AppGlobal.DB.GetDataTable(strSelect)
            For i As Integer = 0 To dtb.Rows.Count - 1
                strCode = Me.GetString(dtb.Rows(i)("c_key"))
                strText = Me.GetString(dtb.Rows(i)("c_data"))
                Me.HomeDivideCombobox.Items.Add(New CodeItemString(strText, strCode))
            Next i

        Catch ex As Exception
            Me.ShowErrorBox( _
                    AppGlobal.User, _
                    "施設区分マスタの情報取得中にエラーが発生しました。", _
                    ex, _
                    strSelect)
            If dtb IsNot Nothing Then
                dtb.Dispose()
                dtb = Nothing
            End If
            Me.HomeDivideCombobox.Items.Clear()

        End Try
        Me.HomeDivideCombobox.SelectedIndex = -1

        Return True

    End Function



    Private Sub HomeCodeText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles HomeCodeTextbox.KeyPress

        ' Any character outside "0" to "9" is marked as handled, so the text box does not insert
        ' it.
        If e.KeyChar < "0"c Or "9"c < e.KeyChar Then
            e.Handled = True
        End If

    End Sub

    Private Sub HomeCodeText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles HomeCodeTextbox.LostFocus

        HomeCodeTextbox.Text = HomeCodeTextbox.Text.Trim()
        If IsNumeric(HomeCodeTextbox.Text) = True Then
            ' A numeric entry is padded to at least three digits; for example, "7" becomes "007",
            ' while "1234" stays "1234". Anything that is not numeric is erased.
            HomeCodeTextbox.Text = String.Format("{0,3:000}", CInt(HomeCodeTextbox.Text))
        Else
            HomeCodeTextbox.Text = String.Empty
        End If

    End Sub

    Private Sub HomeCodeText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HomeCodeTextbox.TextChanged
        ' mIsEdit marks that the panel was changed by the user; loaders reset it after filling the
        ' fields.
        Me.mIsEdit = True
    End Sub

    Private Sub HomeNameText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HomeNameTextbox.TextChanged
        Me.mIsEdit = True
    End Sub


    Private Sub ZIPCodeOneTextboxNumberOnly_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZIPCodeOneTextboxNumberOnly.KeyPress

        ' Same digit-only filter as the facility code box.
        If e.KeyChar < "0"c Or "9"c < e.KeyChar Then
            e.Handled = True
        End If

    End Sub

End Class
