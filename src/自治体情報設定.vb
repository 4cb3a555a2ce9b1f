Imports System.Data.Common

''' <summary>
''' 自治体情報設定（詳細設定の「自治体情報」）
''' Edits the rows of 自治体情報マスタ, the view of 汎用マスタ rows with ID 'USR00': item number
''' ([CodeI]), item name ([CodeS]) and content ([DataS]). 登録 replaces all USR00 rows in one
''' transaction.
''' </summary>
Public Class 自治体情報設定
    Inherits 設定_Basis

    ''' <summary>
    ''' Only the 汎用マスタ rows with this ID belong to this screen. The delete and every insert in
    ''' BtnUpdate_Click filter on it, so other masters kept in the same table are left alone.
    ''' </summary>
    Private Const MASTER_ID As String = "USR00"

    Private WithEvents BtnUpdate As Button
    Private WithEvents BtnClose As Button
    Private DgvInfo As DataGridView
    Private ColCode As DataGridViewTextBoxColumn
    Private ColName As DataGridViewTextBoxColumn
    Private ColData As DataGridViewTextBoxColumn

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.DgvInfo = New DataGridView
        Me.ColCode = New DataGridViewTextBoxColumn
        Me.ColName = New DataGridViewTextBoxColumn
        Me.ColData = New DataGridViewTextBoxColumn
        Me.BtnUpdate = New Button
        Me.BtnClose = New Button
        Me.SuspendLayout()

        Me.ColCode.HeaderText = "番号"
        Me.ColCode.Width = 60
        Me.ColName.HeaderText = "項目"
        Me.ColName.Width = 200
        Me.ColName.MaxInputLength = 20
        Me.ColData.HeaderText = "内容"
        Me.ColData.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.ColData.MaxInputLength = 255

        Me.DgvInfo.AllowUserToAddRows = True
        Me.DgvInfo.AllowUserToDeleteRows = True
        Me.DgvInfo.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvInfo.Columns.AddRange(New DataGridViewColumn() {Me.ColCode, Me.ColName, Me.ColData})
        Me.DgvInfo.Location = New Point(12, 12)
        Me.DgvInfo.Size = New Size(600, 300)
        Me.DgvInfo.TabIndex = 0

        Me.BtnUpdate.Location = New Point(396, 324)
        Me.BtnUpdate.Size = New Size(105, 36)
        Me.BtnUpdate.Text = "登録"
        Me.BtnUpdate.TabIndex = 1

        Me.BtnClose.Location = New Point(507, 324)
        Me.BtnClose.Size = New Size(105, 36)
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.TabIndex = 2

        Me.ClientSize = New Size(624, 372)
        Me.Controls.Add(Me.DgvInfo)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.BtnClose)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "自治体情報"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The grid is filled in CodeI order from 自治体情報マスタ. If reading fails, the error is shown and 登録
    ''' is disabled, so an empty or half-filled grid cannot be saved over the stored rows.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.InitializeErrorBox(Me, AppGlobal.System)

        Dim strSql As String = "SELECT [CodeI],[CodeS],[DataS] FROM [自治体情報マスタ] ORDER BY [CodeI] ASC;"
        Dim dtInfo As DataTable = Nothing
        Try
            dtInfo = AppGlobal.DB.GetDataTable(strSql)
            For Each row As DataRow In dtInfo.Rows
                Me.DgvInfo.Rows.Add(GetString(row("CodeI")), GetString(row("CodeS")), GetString(row("DataS")))
            Next
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "自治体情報の取得中にエラーが発生しました。", ex, strSql)
            Me.BtnUpdate.Enabled = False
        Finally
            If dtInfo IsNot Nothing Then dtInfo.Dispose()
        End Try
    End Sub

    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.DisposeErrorBox()
    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The check runs before the database is touched. For rows numbered 3, 1 and 3, it stops on the
    ''' third row, focuses its number cell and returns without saving.
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnUpdate.Click
        '入力値の確認（番号は必須で重複不可）
        Dim codes As New List(Of Integer)
        For Each row As DataGridViewRow In Me.DgvInfo.Rows
            ' The blank row that AllowUserToAddRows keeps at the bottom is not data. It is skipped
            ' here and in the insert loop alike, so both loops see the same rows.
            If row.IsNewRow Then Continue For
            Dim intCode As Integer
            If Not AppGlobal.Format.TryParseInteger(row.Cells(0).Value, intCode) OrElse codes.Contains(intCode) Then
                Me.ShowInformationBox(Me, "番号を重複しない数値で入力してください。")
                Me.DgvInfo.CurrentCell = row.Cells(0)
                Return
            End If
            ' codes keeps the parsed numbers in grid order, so the insert loop can take
            ' codes(intRow) instead of parsing the cell again.
            codes.Add(intCode)
        Next

        Dim db As Database = AppGlobal.DB
        Dim trans() As DbTransaction = Nothing
        Dim cmds() As DbCommand = Nothing
        Dim strSql As String = String.Empty
        Dim exError As Exception = Nothing
        Try
            db.OpenConnection()
            ' The transactions and commands come back as arrays matched by index. Each command
            ' below runs under the transaction with the same index.
            trans = db.GetDataTransaction(IsolationLevel.Serializable)
            cmds = db.GetDataCommand()
            For i As Integer = 0 To cmds.Length - 1
                cmds(i).Transaction = trans(i)
                cmds(i).Parameters.Clear()
                ' All USR00 rows are deleted first and then one row is inserted per grid row, so a
                ' row removed in the grid disappears from the table. Both steps run inside the
                ' same Serializable transaction.
                strSql = "DELETE FROM [汎用マスタ] WHERE [ID]=" & SettingStore.addParameter(db, cmds(i), MASTER_ID) & ";"
                cmds(i).CommandText = strSql
                cmds(i).ExecuteNonQuery()
                ' intRow counts only non-new rows, in the same order codes was filled, so
                ' codes(intRow) is this row's number.
                Dim intRow As Integer = 0
                For Each row As DataGridViewRow In Me.DgvInfo.Rows
                    If row.IsNewRow Then Continue For
                    cmds(i).Parameters.Clear()
                    strSql = "INSERT INTO [汎用マスタ]([ID],[設定端末],[CodeI],[CodeS],[DataS],[UpdateTime],[UpdateUser]) VALUES(" & _
                             SettingStore.addParameter(db, cmds(i), MASTER_ID) & ",''," & _
                             SettingStore.addParameter(db, cmds(i), codes(intRow)) & "," & _
                             SettingStore.addParameter(db, cmds(i), GetString(row.Cells(1).Value).Trim) & "," & _
                             SettingStore.addParameter(db, cmds(i), GetString(row.Cells(2).Value).Trim) & "," & _
                             db.GetServerNowSql() & "," & _
                             SettingStore.addParameter(db, cmds(i), AppGlobal.User.UserID) & ");"
                    cmds(i).CommandText = strSql
                    cmds(i).ExecuteNonQuery()
                    intRow += 1
                Next
            Next
            ' Commits happen only after every delete and insert in every transaction has run
            ' without an exception.
            For i As Integer = 0 To trans.Length - 1
                trans(i).Commit()
            Next
        Catch ex As Exception
            ' The error is kept and shown after Finally, so the connection is already closed when
            ' the box appears. strSql still holds the statement that was being run.
            exError = ex
            If trans IsNot Nothing Then
                For i As Integer = 0 To trans.Length - 1
                    Try
                        ' A failed rollback is ignored so that the remaining transactions are
                        ' still rolled back and the first error is the one reported.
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

        If exError Is Nothing Then
            Me.ShowInformationBox(Me, "自治体情報を保存しました。")
        Else
            Me.ShowErrorBox(AppGlobal.User, "自治体情報の更新中にエラーが発生しました。", exError, strSql)
        End If
    End Sub

End Class
