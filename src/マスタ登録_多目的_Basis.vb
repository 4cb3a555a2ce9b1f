Imports System.Data.Common

''' <summary>
''' マスタ登録_多目的 から開くコードマスタの編集画面の基本フォーム
''' </summary>
''' <remarks>
''' メニューボタンの SqlMasterID の行を、SENCOM(c_id) 又は 汎用マスタ(ID) から読み込んで一覧に表示し、
''' 登録で同じ ID の行を一覧の内容で置き換える(SqlMasterName のビューは これらの行を見せる)。
''' 一覧の列は、ID の列と UpdateTime・UpdateUser を除いたテーブルの列とする。
''' 登録した場合は DialogResult.OK を返す。
''' </remarks>
Public Class マスタ登録_多目的_Basis
    Inherits マスタ登録_Basis

    ''' <summary>マスタの格納先</summary>
    Protected Enum MasterKind
        ''' <summary>SENCOM の c_id = SqlMasterID の行</summary>
        SENCOM
        ''' <summary>汎用マスタ の ID = SqlMasterID の行</summary>
        汎用マスタ
    End Enum

#Region " 変数 "

    ''' <summary>項目番号の表示文字列(例:「1－01」)</summary>
    Public Property ItemCodeText As String = String.Empty
    ''' <summary>項目名</summary>
    Public Property ItemName As String = String.Empty
    ''' <summary>マスタのID(SENCOM の c_id、汎用マスタの ID)</summary>
    Public Property SqlMasterID As String = String.Empty
    ''' <summary>マスタのビュー名</summary>
    Public Property SqlMasterName As String = String.Empty
    ''' <summary>並び順の項目名(「CodeS,CodeI」のようにカンマ区切り)</summary>
    Public Property SqlOrderField As String = String.Empty

    ''' <summary>
    ''' Set once in the constructor. It decides IdColumn, TableName and KeyColumns, and with them
    ''' which table loadData reads and saveData replaces.
    ''' </summary>
    Private mKind As MasterKind
    ''' <summary>メニュー画面(目次マスタ・管理マスタの編集時のみ)</summary>
    Private mMenu As マスタ登録_多目的
    ''' <summary>読み込んだテーブルの列(型の判定と登録に使用する)</summary>
    Private mColumns As DataColumnCollection

    ''' <summary>
    ''' loadData names the grid columns after the table columns, and saveData and addMenuRows look
    ''' cells up by those names.
    ''' </summary>
    Protected WithEvents DgvData As ControlEditDataGrid
    Protected WithEvents BtnDecision As ControlBasisButton
    Protected WithEvents BtnClose As ControlBasisButton

#End Region

#Region " 初期処理 "

    ''' <summary>
    ''' Without a menu form, no default rows are added after loading.
    ''' </summary>
    Protected Sub New(ByVal enmKind As MasterKind)
        Me.New(enmKind, Nothing)
    End Sub

    ''' <summary>
    ''' frmMenu を渡した場合は、メニューの項目のうちマスタに行の無いものを初期値で一覧に加える
    ''' (目次マスタ:c_key・c_data・c_swk、管理マスタ:CodeS・DataS・DataI)。
    ''' </summary>
    Protected Sub New(ByVal enmKind As MasterKind, ByVal frmMenu As マスタ登録_多目的)
        MyBase.New()
        mKind = enmKind
        mMenu = frmMenu
        Me.InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.DgvData = New ControlEditDataGrid
        Me.BtnDecision = New ControlBasisButton
        Me.BtnClose = New ControlBasisButton
        Me.SuspendLayout()

        Me.DgvData.Location = New Point(12, 12)
        Me.DgvData.Size = New Size(883, 576)
        Me.DgvData.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.DgvData.AllowUserToAddRows = True
        Me.DgvData.AllowUserToDeleteRows = True
        Me.DgvData.RowHeadersWidth = 30
        Me.DgvData.Font = New Font("MS UI Gothic", 11.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.DgvData.TabIndex = 0

        setButton(Me.BtnDecision, "登録", New Point(12, 600), 1)
        Me.BtnDecision.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        setButton(Me.BtnClose, "閉じる", New Point(775, 600), 2)
        Me.BtnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

        Me.ClientSize = New Size(907, 652)
        Me.Controls.Add(Me.DgvData)
        Me.Controls.Add(Me.BtnDecision)
        Me.Controls.Add(Me.BtnClose)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Every button has the fixed 120 by 40 size and the same colours and fonts.
    ''' </summary>
    Private Sub setButton(ByVal btn As ControlBasisButton, ByVal strText As String, ByVal pos As Point, ByVal intTab As Integer)
        btn.BackColor = Color.FromArgb(51, 153, 255)
        btn.BackFocus = Color.FromArgb(51, 153, 255)
        btn.Font = New Font("MS UI Gothic", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        btn.FocusFont = New Font("MS UI Gothic", 12.0!, FontStyle.Bold, GraphicsUnit.Point, CType(128, Byte))
        btn.ForeColor = Color.White
        btn.ForeFocusColor = Color.Yellow
        btn.Location = pos
        btn.Size = New Size(120, 40)
        btn.TabIndex = intTab
        btn.Text = strText
        btn.UseVisualStyleBackColor = False
    End Sub

    ''' <summary>
    ''' The form stays disabled with a wait cursor until Form_Shown has loaded the data, so the
    ''' window appears before the query runs. InitializeErrorBox here is paired with DisposeErrorBox
    ''' in Form_FormClosed.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.InitializeErrorBox(Me, AppGlobal.System)
        Me.Text = "【" & Me.ItemCodeText & "】 " & Me.ItemName
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' 読み込めなかった場合は 閉じる だけを使用可能とする
        Dim result As Boolean = Me.loadData()
        Me.DgvData.Enabled = result
        Me.BtnDecision.Enabled = result
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub

#End Region

#Region " イベントハンドラ "

    Private Sub BtnDecision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDecision.Click
        ' EndEdit commits the cell being typed so that saveData reads its final text.
        Me.DgvData.EndEdit()
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Dim result As Boolean = Me.saveData()
        Me.Cursor = Cursors.Default
        Me.Enabled = True
        If result Then
            ' IsEdit is cleared before DialogResult is set. Setting DialogResult on a modal form
            ' starts closing it, and Form_FormClosing would otherwise ask about discarding the
            ' edits just saved. On failure the form stays open.
            Me.DgvData.IsEdit = False
            Me.ShowInformationBox(Me, Me.ItemName & "を登録しました。")
            ' 登録した場合は OK を返して閉じる
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Nothing is asked when nothing was edited, or when the grid is disabled after a failed
        ' load.
        If Me.DgvData.IsEdit AndAlso Me.DgvData.Enabled Then
            If Not Me.ShowQuestionBox(Me, "編集した設定を破棄しますか？", False) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.DisposeErrorBox()
        ' Dropping mMenu releases the reference to the menu form once this form has closed.
        mMenu = Nothing
    End Sub

#End Region

#Region " 関数 "

    ''' <summary>ID の列名</summary>
    Private ReadOnly Property IdColumn() As String
        Get
            If mKind = MasterKind.SENCOM Then Return "c_id"
            Return "ID"
        End Get
    End Property

    ''' <summary>テーブル名</summary>
    Private ReadOnly Property TableName() As String
        Get
            If mKind = MasterKind.SENCOM Then Return "SENCOM"
            Return "汎用マスタ"
        End Get
    End Property

    ''' <summary>行を特定する列(重複を許さない組み合わせ)</summary>
    Private ReadOnly Property KeyColumns() As String()
        Get
            ' KeyColumns serve both loadData's default ordering and saveData's duplicate check.
            If mKind = MasterKind.SENCOM Then Return New String() {"c_key", "c_skey"}
            Return New String() {"設定端末", "CodeI", "CodeS"}
        End Get
    End Property

    ''' <summary>一覧に表示しない列か</summary>
    Private Function isHiddenColumn(ByVal strName As String) As Boolean
        ' Names are compared case-insensitively. The ID, UpdateTime and UpdateUser values are
        ' supplied by saveData rather than by the grid.
        Return strName.Equals(Me.IdColumn, StringComparison.OrdinalIgnoreCase) _
            OrElse strName.Equals("UpdateTime", StringComparison.OrdinalIgnoreCase) _
            OrElse strName.Equals("UpdateUser", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Decides right alignment in loadData and Decimal parsing in saveData. Every other type except
    ''' Date is handled as text.
    ''' </summary>
    Private Shared Function isNumberType(ByVal t As Type) As Boolean
        Return t Is GetType(Integer) OrElse t Is GetType(Short) OrElse t Is GetType(Long) OrElse t Is GetType(Byte) _
            OrElse t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Single)
    End Function

    ''' <summary>
    ''' マスタの行を読み込んで一覧に表示する
    ''' </summary>
    Private Function loadData() As Boolean
        ' The ID is embedded as a literal through GetSqlStringValue. Ordering takes the trimmed
        ' SqlOrderField names first, then any key column not found in SqlOrderField. For example,
        ' 汎用マスタ with "CodeS,CodeI" orders by [CodeS],[CodeI],[設定端末], and SENCOM with an empty
        ' SqlOrderField orders by [c_key],[c_skey].
        Dim strSql As String = "SELECT * FROM [" & Me.TableName & "] WHERE [" & Me.IdColumn & "]=" & Me.GetSqlStringValue(Me.SqlMasterID)
        Dim strOrder As String = String.Empty
        For Each strField As String In Me.SqlOrderField.Split(","c)
            If strField.Trim.Length > 0 Then strOrder &= If(strOrder.Length > 0, ",", "") & "[" & strField.Trim & "]"
        Next
        For Each strField As String In Me.KeyColumns
            ' Contains is a substring test on the whole SqlOrderField text.
            If Not Me.SqlOrderField.Contains(strField) Then strOrder &= If(strOrder.Length > 0, ",", "") & "[" & strField & "]"
        Next
        strSql &= " ORDER BY " & strOrder & ";"

        Dim dt As DataTable = Nothing
        Try
            dt = AppGlobal.DB.GetDataTable(strSql)
            ' saveData later uses these columns for the value types and to decide whether
            ' UpdateTime and UpdateUser exist.
            mColumns = dt.Columns

            Me.DgvData.Rows.Clear()
            Me.DgvData.Columns.Clear()
            For Each col As DataColumn In dt.Columns
                If Not isHiddenColumn(col.ColumnName) Then
                    Dim gridCol As New DataGridViewTextBoxColumn
                    ' Name is the table column name, so cells can be addressed by name here, in
                    ' addMenuRows and in saveData.
                    gridCol.Name = col.ColumnName
                    gridCol.HeaderText = col.ColumnName
                    gridCol.SortMode = DataGridViewColumnSortMode.NotSortable
                    If isNumberType(col.DataType) Then
                        gridCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                    Me.DgvData.Columns.Add(gridCol)
                End If
            Next
            For Each row As DataRow In dt.Rows
                Dim gridRow As DataGridViewRow = Me.DgvData.Rows(Me.DgvData.Rows.Add())
                For Each gridCol As DataGridViewColumn In Me.DgvData.Columns
                    ' Every value is shown as a string; saveData converts it back using the column
                    ' type.
                    gridRow.Cells(gridCol.Index).Value = Me.GetString(row(gridCol.Name))
                Next
            Next
            ' Menu rows are added after the stored rows, so only missing items are appended.
            If mMenu IsNot Nothing Then Me.addMenuRows()
        Catch ex As Exception
            Call Me.ShowErrorBox(AppGlobal.User, Me.ItemName & "の取得中にエラーが発生しました。", ex, strSql)
            Return False
        Finally
            If dt IsNot Nothing Then dt.Dispose()
        End Try

        ' IsEdit is cleared after the menu rows are added, so these default rows alone do not
        ' trigger the discard question.
        Me.DgvData.IsEdit = False
        Return True
    End Function

    ''' <summary>
    ''' メニューの項目のうち一覧に無いものを、メニューの項目名と既定の使用可否で加える
    ''' </summary>
    Private Sub addMenuRows()
        ' 0 for SENCOM and 1 for 汎用マスタ, passed to each of the menu's getters.
        Dim intIndex As Integer = If(mKind = MasterKind.SENCOM, 0, 1)
        Dim strIDs() As String = mMenu.GetMenuIDs(intIndex)
        Dim strNames() As String = mMenu.GetMenuNames(intIndex)
        Dim bolEnabled() As Boolean = mMenu.GetMenuDefaultEnabled(intIndex)
        ' Only strIDs is checked; strNames and bolEnabled are read with the same index i.
        If strIDs Is Nothing Then Return

        Dim strKeyCol As String = If(mKind = MasterKind.SENCOM, "c_key", "CodeS")
        For i As Integer = 0 To strIDs.Length - 1
            Dim isFound As Boolean = False
            For Each gridRow As DataGridViewRow In Me.DgvData.Rows
                ' Existing rows match on the trimmed c_key or CodeS text, and the new-row
                ' placeholder is skipped.
                If Not gridRow.IsNewRow AndAlso Me.GetString(gridRow.Cells(strKeyCol).Value).Trim = strIDs(i) Then
                    isFound = True
                    Exit For
                End If
            Next
            If Not isFound Then
                Dim gridRow As DataGridViewRow = Me.DgvData.Rows(Me.DgvData.Rows.Add())
                If mKind = MasterKind.SENCOM Then
                    ' 目次マスタ:c_swk が "*" なら管理者以外も使用可能
                    gridRow.Cells("c_key").Value = strIDs(i)
                    ' Example: an enabled item gets c_skey "0", its name in c_data and "*" in
                    ' c_swk; a disabled one gets an empty c_swk.
                    gridRow.Cells("c_skey").Value = "0"
                    gridRow.Cells("c_data").Value = strNames(i)
                    gridRow.Cells("c_swk").Value = If(bolEnabled(i), "*", String.Empty)
                Else
                    ' 管理マスタ:DataI が 0 以上なら管理者以外も使用可能
                    gridRow.Cells("CodeS").Value = strIDs(i)
                    gridRow.Cells("DataS").Value = strNames(i)
                    ' Example: an enabled item gives DataI "0" and a disabled one "-1"; 設定端末 and
                    ' CodeI stay empty.
                    gridRow.Cells("DataI").Value = If(bolEnabled(i), "0", "-1")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 一覧の内容を検査して、マスタの行を置き換える(全てのデータベースを１つのトランザクションで)
    ''' </summary>
    Private Function saveData() As Boolean
        ' 入力値の変換と検査
        Dim values As New List(Of Object())
        ' keys holds the tab-joined key of each accepted row, for the duplicate check.
        Dim keys As New List(Of String)
        For Each gridRow As DataGridViewRow In Me.DgvData.Rows
            If gridRow.IsNewRow Then Continue For
            ' objValues is indexed by grid column index, matching the column loop in the insert
            ' below.
            Dim objValues(Me.DgvData.Columns.Count - 1) As Object
            For Each gridCol As DataGridViewColumn In Me.DgvData.Columns
                Dim strValue As String = Me.GetString(gridRow.Cells(gridCol.Index).Value).Trim
                Dim t As Type = mColumns(gridCol.Name).DataType
                If isNumberType(t) Then
                    Dim decValue As Decimal
                    If strValue.Length = 0 Then
                        objValues(gridCol.Index) = Nothing
                    ElseIf Decimal.TryParse(strValue, decValue) Then
                        ' Numbers are parsed as Decimal and then converted to the column type. For
                        ' example, "7" into an Integer column gives 7, and "12.5" gives 12 under
                        ' Convert's round-half-to-even.
                        objValues(gridCol.Index) = Convert.ChangeType(decValue, t)
                    Else
                        Me.inputError(gridRow, gridCol, "#には数値を入力してください。")
                        Return False
                    End If
                ElseIf t Is GetType(Date) Then
                    Dim datValue As Date
                    If strValue.Length = 0 Then
                        objValues(gridCol.Index) = Nothing
                    ElseIf Date.TryParse(strValue, datValue) Then
                        objValues(gridCol.Index) = datValue
                    Else
                        Me.inputError(gridRow, gridCol, "#には日付を入力してください。")
                        Return False
                    End If
                Else
                    ' Any other type, strings included, is stored as its trimmed text.
                    objValues(gridCol.Index) = strValue
                End If
            Next

            ' Example for 汎用マスタ: 設定端末 "T1", CodeI "01" and CodeS "A" give the key vbTab & "T1" &
            ' vbTab & "1" & vbTab & "A" when CodeI is numeric. Because converted values are used,
            ' "01" and "1" then collide.
            Dim strKey As String = String.Empty
            For Each strCol As String In Me.KeyColumns
                If Me.DgvData.Columns.Contains(strCol) Then strKey &= vbTab & Me.GetString(objValues(Me.DgvData.Columns(strCol).Index))
            Next
            ' Only SENCOM requires a key value, and only c_key; an empty key on 汎用マスタ is accepted.
            If mKind = MasterKind.SENCOM AndAlso Me.GetString(objValues(Me.DgvData.Columns("c_key").Index)).Length = 0 Then
                Me.inputError(gridRow, Me.DgvData.Columns("c_key"), "#を入力してください。")
                Return False
            End If
            If keys.Contains(strKey) Then
                ' The second row with an equal key is reported, and the selection moves to its
                ' first key column.
                Me.inputError(gridRow, Me.DgvData.Columns(Me.KeyColumns(0)), "同じコードの行が既にあります。")
                Return False
            End If
            keys.Add(strKey)
            values.Add(objValues)
        Next

        ' 置き換え
        Dim db As Database = AppGlobal.DB
        Dim trans() As DbTransaction = Nothing
        Dim cmds() As DbCommand = Nothing
        Dim strSql As String = String.Empty
        Dim exError As Exception = Nothing
        Try
            db.OpenConnection()
            trans = db.GetDataTransaction(IsolationLevel.Serializable)
            cmds = db.GetDataCommand()
            ' The same delete and inserts run through each command with its paired transaction,
            ' one for each database returned.
            For i As Integer = 0 To cmds.Length - 1
                cmds(i).Transaction = trans(i)

                cmds(i).Parameters.Clear()
                ' Only rows of this SqlMasterID are deleted, so other masters in the same table
                ' stay. Here the ID goes in as a parameter, unlike in loadData.
                strSql = "DELETE FROM [" & Me.TableName & "] WHERE [" & Me.IdColumn & "]=" & SettingStore.addParameter(db, cmds(i), Me.SqlMasterID) & ";"
                cmds(i).CommandText = strSql
                cmds(i).ExecuteNonQuery()

                For Each objValues As Object() In values
                    cmds(i).Parameters.Clear()
                    ' Column order is the ID, then the grid columns in grid order, then UpdateTime
                    ' and UpdateUser only when the table has them. Values follow the same order,
                    ' and UpdateTime takes the server time expression.
                    Dim strCols As String = "[" & Me.IdColumn & "]"
                    Dim strValues As String = SettingStore.addParameter(db, cmds(i), Me.SqlMasterID)
                    For Each gridCol As DataGridViewColumn In Me.DgvData.Columns
                        strCols &= ",[" & gridCol.Name & "]"
                        strValues &= "," & SettingStore.addParameter(db, cmds(i), objValues(gridCol.Index))
                    Next
                    If mColumns.Contains("UpdateTime") Then
                        strCols &= ",[UpdateTime]"
                        strValues &= "," & db.GetServerNowSql()
                    End If
                    If mColumns.Contains("UpdateUser") Then
                        strCols &= ",[UpdateUser]"
                        strValues &= "," & SettingStore.addParameter(db, cmds(i), AppGlobal.User.UserID)
                    End If
                    strSql = "INSERT INTO [" & Me.TableName & "](" & strCols & ") VALUES(" & strValues & ");"
                    cmds(i).CommandText = strSql
                    cmds(i).ExecuteNonQuery()
                Next
            Next
            ' Commit happens only after every database has accepted every statement.
            For i As Integer = 0 To trans.Length - 1
                trans(i).Commit()
            Next
        Catch ex As Exception
            exError = ex
            ' Rollback failures are ignored, so each transaction is still tried and the original
            ' error is the one reported.
            If trans IsNot Nothing Then
                For i As Integer = 0 To trans.Length - 1
                    Try
                        trans(i).Rollback()
                    Catch exRollback As Exception
                    End Try
                Next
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
            ' Closing in Finally runs on success and on failure alike.
            If db.IsOpened Then db.CloseConnection()
        End Try

        If exError IsNot Nothing Then
            ' strSql holds the last statement built, and it is shown with the error.
            Call Me.ShowErrorBox(AppGlobal.User, Me.ItemName & "の登録中にエラーが発生しました。", exError, strSql)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 入力の誤りを知らせて、そのセルを選択する("#" は列名に置き換える)
    ''' </summary>
    Private Sub inputError(ByVal gridRow As DataGridViewRow, ByVal gridCol As DataGridViewColumn, ByVal strMessage As String)
        ' Example: "#には数値を入力してください。" in a column headed DataI becomes "DataIには数値を入力してください。".
        ' Setting CurrentCell moves the selection to the faulty cell.
        Me.ShowInformationBox(Me, strMessage.Replace("#", gridCol.HeaderText))
        Me.DgvData.CurrentCell = gridRow.Cells(gridCol.Index)
    End Sub

#End Region

End Class
