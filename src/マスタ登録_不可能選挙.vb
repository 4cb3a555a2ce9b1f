Imports System.Data.Common

''' <summary>
''' 不可能選挙(開票区又は選挙区で実施しない選挙)の設定の基本フォーム
''' </summary>
''' <remarks>
''' 行に開票区又は選挙区(持ち主 マスタ登録_管轄区 の一覧)、列に選挙を並べ、実施しない組にチェックを付ける。
''' 更新で 不可能選挙マスタ を置き換える([CodeI]=選挙ID、[CodeS]=開票区コード。選挙区ごとの指定では
''' [DataS]=選挙区コードとし、選挙区に関連する開票区ごとに１行とする)。
''' </remarks>
Public MustInherit Class マスタ登録_不可能選挙Basis
    Inherits マスタ登録_管轄区Basis

    Protected WithEvents DgvData As ControlEditDataGrid

    ''' <summary>
    ''' The grid is built in code. Column 0 holds each row's name, and columns 1 onward are check
    ''' boxes, one per election, with the ElectionData in the column Tag. Each grid row's Tag holds
    ''' its element of TargetData, and DecisionData reads both Tags back.
    ''' </summary>
    Protected Sub New()
        MyBase.New()
        Me.DgvData = New ControlEditDataGrid
        Me.SuspendLayout()
        Me.DgvData.Location = New Point(12, 12)
        Me.DgvData.Size = New Size(883, 576)
        ' Rows come only from TargetData in Initialize. A row added by the user would have no Tag
        ' for DecisionData to pass to AddNoElectionRows.
        Me.DgvData.AllowUserToAddRows = False
        Me.DgvData.AllowUserToDeleteRows = False
        Me.DgvData.RowHeadersVisible = False
        Me.DgvData.Font = New Font("MS UI Gothic", 11.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.DgvData.TabIndex = 0
        Me.Controls.Add(Me.DgvData)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>行の一覧(DataCounting 又は DataConstituency)</summary>
    Protected MustOverride ReadOnly Property TargetData() As ArrayList
    ''' <summary>行の名称の位置</summary>
    Protected MustOverride ReadOnly Property NameIndex() As Integer
    ''' <summary>行の見出し</summary>
    Protected MustOverride ReadOnly Property TargetTitle() As String

    ''' <summary>
    ''' 行と選挙の組が設定されているか
    ''' </summary>
    Protected MustOverride Function IsNoElection(ByVal dt As DataTable, ByVal data As ArrayList, ByVal ele As ElectionData) As Boolean

    ''' <summary>
    ''' 行と選挙の組を 不可能選挙マスタ の行([CodeI],[CodeS],[DataS])にする
    ''' </summary>
    Protected MustOverride Sub AddNoElectionRows(ByVal rows As List(Of Object()), ByVal data As ArrayList, ByVal ele As ElectionData)

    ''' <summary>
    ''' 行で実施され得る選挙か(そうでない組は変更できない)
    ''' </summary>
    Protected Overridable Function IsTarget(ByVal data As ArrayList, ByVal ele As ElectionData) As Boolean
        ' The base allows every row and election pair. The constituency form narrows this by
        ' election kind.
        Return True
    End Function

    ''' <summary>
    ''' The whole table is read once, and the same DataTable is handed to IsNoElection for every
    ''' cell, so each check scans all stored rows. On failure the error is shown and False is
    ''' returned.
    ''' </summary>
    Protected Overrides Function Initialize() As Boolean
        Dim strSql As String = "SELECT [CodeI],[CodeS],[DataS] FROM [不可能選挙マスタ] ORDER BY [CodeI] ASC,[CodeS] ASC;"
        Dim dt As DataTable = Nothing
        Try
            dt = AppGlobal.DB.GetDataTable(strSql)

            ' Both rows and columns are rebuilt, so calling Initialize again does not duplicate
            ' the election columns.
            Me.DgvData.Rows.Clear()
            Me.DgvData.Columns.Clear()
            Dim colName As New DataGridViewTextBoxColumn
            colName.HeaderText = Me.TargetTitle
            colName.ReadOnly = True
            ' Frozen keeps the name visible while the user scrolls right through many election
            ' columns.
            colName.Frozen = True
            colName.SortMode = DataGridViewColumnSortMode.NotSortable
            Me.DgvData.Columns.Add(colName)
            For Each ele As ElectionData In AppGlobal.Election.GetElectionDataArray()
                Dim chk As New DataGridViewCheckBoxColumn
                chk.HeaderText = ele.Name
                chk.Tag = ele
                chk.SortMode = DataGridViewColumnSortMode.NotSortable
                Me.DgvData.Columns.Add(chk)
            Next

            For Each data As ArrayList In Me.TargetData
                Dim row As DataGridViewRow = Me.DgvData.Rows(Me.DgvData.Rows.Add())
                row.Tag = data
                row.Cells(0).Value = CStr(data(Me.NameIndex))
                For j As Integer = 1 To Me.DgvData.Columns.Count - 1
                    Dim ele As ElectionData = CType(Me.DgvData.Columns(j).Tag, ElectionData)
                    row.Cells(j).Value = Me.IsNoElection(dt, data, ele)
                    ' A pair outside IsTarget still shows its stored value, but it is locked and
                    ' greyed so the user cannot change it.
                    If Not Me.IsTarget(data, ele) Then
                        row.Cells(j).ReadOnly = True
                        row.Cells(j).Style.BackColor = SystemColors.Control
                    End If
                Next
            Next
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "不可能選挙の情報取得中にエラーが発生しました。", ex, strSql)
            Return False
        Finally
            If dt IsNot Nothing Then dt.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 不可能選挙マスタ を表の内容で置き換える
    ''' </summary>
    Protected Overrides Function DecisionData() As Boolean
        ' EndEdit commits a check box that is still being edited; otherwise the last click might
        ' not be read by the loop below.
        Me.DgvData.EndEdit()
        Dim rows As New List(Of Object())
        For Each row As DataGridViewRow In Me.DgvData.Rows
            For j As Integer = 1 To Me.DgvData.Columns.Count - 1
                ' A cell whose value is Nothing counts as unchecked.
                If CBool(If(row.Cells(j).Value, False)) Then
                    Me.AddNoElectionRows(rows, CType(row.Tag, ArrayList), CType(Me.DgvData.Columns(j).Tag, ElectionData))
                End If
            Next
        Next

        ' GetDataTransaction and GetDataCommand return arrays, and cmds(i) is bound to trans(i).
        ' The same replacement runs on every database in the arrays and is committed only when all
        ' of them succeed.
        Dim db As Database = AppGlobal.DB
        Dim trans() As DbTransaction = Nothing
        Dim cmds() As DbCommand = Nothing
        Dim strSql As String = String.Empty
        Dim exError As Exception = Nothing
        Try
            db.OpenConnection()
            trans = db.GetDataTransaction(IsolationLevel.Serializable)
            cmds = db.GetDataCommand()
            For i As Integer = 0 To cmds.Length - 1
                cmds(i).Transaction = trans(i)
                ' Every row is deleted and only the checked pairs are reinserted. Unchecking
                ' removes a pair, an all-empty grid leaves the table empty, and rows written by
                ' the other entry form are dropped as well.
                strSql = "DELETE FROM [不可能選挙マスタ];"
                cmds(i).CommandText = strSql
                cmds(i).ExecuteNonQuery()
                For Each objValues As Object() In rows
                    ' Parameters are cleared for each statement, because addParameter registers
                    ' new ones on the same command each time.
                    cmds(i).Parameters.Clear()
                    strSql = "INSERT INTO [不可能選挙マスタ]([CodeI],[CodeS],[DataS],[UpdateTime],[UpdateUser]) VALUES(" & _
                             SettingStore.addParameter(db, cmds(i), objValues(0)) & "," & _
                             SettingStore.addParameter(db, cmds(i), objValues(1)) & "," & _
                             SettingStore.addParameter(db, cmds(i), objValues(2)) & "," & _
                             db.GetServerNowSql() & "," & _
                             SettingStore.addParameter(db, cmds(i), AppGlobal.User.UserID) & ");"
                    cmds(i).CommandText = strSql
                    cmds(i).ExecuteNonQuery()
                Next
            Next
            ' Commit waits until every database has taken all statements. An exception before this
            ' point rolls all of them back.
            For i As Integer = 0 To trans.Length - 1
                trans(i).Commit()
            Next
        Catch ex As Exception
            exError = ex
            ' trans is Nothing when the failure happened before transactions were obtained.
            ' Rollback errors are swallowed so the other transactions still roll back, and the
            ' first error is the one shown.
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
            If db.IsOpened Then db.CloseConnection()
        End Try

        ' The message is shown after cleanup, with strSql holding the statement that was last
        ' prepared.
        If exError IsNot Nothing Then
            ShowErrorBox(AppGlobal.User, "不可能選挙の情報の保存中にエラーが発生しました。", exError, strSql)
            Return False
        End If
        ShowInformationBox(Me, "不可能選挙の情報を保存しました。")
        Return True
    End Function

End Class

''' <summary>
''' 不可能選挙の設定(開票区ごとの指定)
''' </summary>
Public Class マスタ登録_不可能選挙
    Inherits マスタ登録_不可能選挙Basis

    Public Sub New()
        MyBase.New()
        Me.Text = "選挙実施設定(開票区ごと)"
    End Sub

    Protected Overrides ReadOnly Property TargetData() As ArrayList
        Get
            Return Me.DataCounting
        End Get
    End Property

    Protected Overrides ReadOnly Property NameIndex() As Integer
        Get
            Return IndexCounting.開票区名
        End Get
    End Property

    Protected Overrides ReadOnly Property TargetTitle() As String
        Get
            Return "開票区"
        End Get
    End Property

    ''' <summary>
    ''' A cell is checked when a stored row has CodeI equal to the election ID and a trimmed CodeS
    ''' equal to the counting code. For example, (CodeI 3, CodeS "01 ") matches election 3 and code
    ''' "01". Rows written by the constituency form also carry the counting code in CodeS, so they
    ''' show here as well.
    ''' </summary>
    Protected Overrides Function IsNoElection(ByVal dt As DataTable, ByVal data As ArrayList, ByVal ele As ElectionData) As Boolean
        Dim strCode As String = CStr(data(IndexCounting.開票区コード))
        For Each row As DataRow In dt.Rows
            If GetInteger(row("CodeI")) = ele.ID AndAlso GetString(row("CodeS")).Trim = strCode Then Return True
        Next
        Return False
    End Function

    Protected Overrides Sub AddNoElectionRows(ByVal rows As List(Of Object()), ByVal data As ArrayList, ByVal ele As ElectionData)
        ' DataS is left empty, which sets counting-level rows apart from those the constituency
        ' form writes with its code in DataS.
        rows.Add(New Object() {ele.ID, CStr(data(IndexCounting.開票区コード)), String.Empty})
    End Sub

End Class

''' <summary>
''' 不可能選挙の設定(選挙区ごとの指定)。選挙種別が(共通)の選挙区は全ての選挙、それ以外は同じ種別の選挙を指定できる。
''' </summary>
Public Class マスタ登録_不可能選挙選挙区
    Inherits マスタ登録_不可能選挙Basis

    Public Sub New()
        MyBase.New()
        Me.Text = "選挙実施設定(選挙区ごと)"
    End Sub

    Protected Overrides ReadOnly Property TargetData() As ArrayList
        Get
            Return Me.DataConstituency
        End Get
    End Property

    Protected Overrides ReadOnly Property NameIndex() As Integer
        Get
            Return IndexConstituency.選挙区名
        End Get
    End Property

    Protected Overrides ReadOnly Property TargetTitle() As String
        Get
            Return "選挙区"
        End Get
    End Property

    ''' <summary>
    ''' Example: a constituency whose 選挙種別 is NONE accepts every election, while one of kind K
    ''' accepts only elections whose KindCode is K.
    ''' </summary>
    Protected Overrides Function IsTarget(ByVal data As ArrayList, ByVal ele As ElectionData) As Boolean
        Dim kind As ElectionKind = CType(data(IndexConstituency.選挙種別), ElectionKind)
        Return kind = ElectionKind.NONE OrElse kind = ele.KindCode
    End Function

    Protected Overrides Function IsNoElection(ByVal dt As DataTable, ByVal data As ArrayList, ByVal ele As ElectionData) As Boolean
        Dim strCode As String = CStr(data(IndexConstituency.選挙区コード))
        ' A constituency cell is checked only by stored rows whose trimmed DataS equals the
        ' constituency code and whose CodeI equals the election ID.
        For Each row As DataRow In dt.Rows
            If GetInteger(row("CodeI")) = ele.ID AndAlso GetString(row("DataS")).Trim = strCode Then Return True
        Next
        Return False
    End Function

    Protected Overrides Sub AddNoElectionRows(ByVal rows As List(Of Object()), ByVal data As ArrayList, ByVal ele As ElectionData)
        ' 選挙区に関連する開票区ごとに１行(同じ選挙・開票区の行は１つだけ)
        For i As Integer = IndexConstituencyLength To data.Count - 2 Step 2
            ' Pairs whose flag is False are not related to this constituency.
            If Not CBool(data(i + 1)) Then Continue For
            Dim strCounting As String = CStr(data(i))
            ' Example: if two checked constituencies both contain counting "01" for election 3,
            ' only the first one visited adds (3, "01") with its code in DataS.
            If rows.Exists(Function(r As Object()) CInt(r(0)) = ele.ID AndAlso CStr(r(1)) = strCounting) Then Continue For
            rows.Add(New Object() {ele.ID, strCounting, CStr(data(IndexConstituency.選挙区コード))})
        Next
    End Sub

End Class
