Imports System.Data.Common
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' 施設マスタ更新画面（CSV ファイルの取り込み）
''' </summary>
''' <remarks>
''' 施設一覧の「CSV出力」と同じ形（１行が施設マスタの１件、項目は施設マスタの列の順）の CSV ファイルを読み、
''' 同じ施設コード（c_skey）の施設を CSV の内容に置き換えます（無い施設は追加します）。
''' </remarks>
Public Class マスタ登録_施設_マスタ更新
    Inherits FormBasis

    '取り込む CSV ファイル
    Private ReadOnly mFileName As String
    '施設マスタの列名（CSV の項目の順）
    Private ReadOnly mColumns As New List(Of String)
    'CSV の各行の項目
    Private ReadOnly mRecords As New List(Of String())

    Private WithEvents BtnUpdate As ControlBasisButton
    Private WithEvents BtnClose As ControlBasisButton
    Private LblFile As Label
    Private LblMessage As Label

    ''' <summary>
    ''' 施設マスタ更新画面を作ります。
    ''' </summary>
    ''' <param name="frmOwner">この画面の所有フォーム（無ければ Nothing）</param>
    ''' <param name="strFileName">取り込む CSV ファイル</param>
    Public Sub New(ByVal frmOwner As FormBasis, ByVal strFileName As String)
        MyBase.New()
        mFileName = strFileName
        InitializeComponent()
        Me.Owner = frmOwner
    End Sub

    Private Sub InitializeComponent()
        Me.LblFile = New Label()
        Me.LblMessage = New Label()
        Me.BtnUpdate = New ControlBasisButton()
        Me.BtnClose = New ControlBasisButton()
        Me.SuspendLayout()
        '
        'LblFile
        '
        Me.LblFile.AutoEllipsis = True
        Me.LblFile.Location = New Point(12, 16)
        Me.LblFile.Size = New Size(496, 24)
        '
        'LblMessage
        '
        Me.LblMessage.Location = New Point(12, 52)
        Me.LblMessage.Size = New Size(496, 72)
        '
        'BtnUpdate
        '
        Me.BtnUpdate.Location = New Point(268, 136)
        Me.BtnUpdate.Size = New Size(116, 40)
        Me.BtnUpdate.TabIndex = 0
        Me.BtnUpdate.Text = "更新"
        Me.BtnUpdate.UseKeyFocusTab = True
        '
        'BtnClose
        '
        Me.BtnClose.Location = New Point(392, 136)
        Me.BtnClose.Size = New Size(116, 40)
        Me.BtnClose.TabIndex = 1
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseKeyFocusTab = True
        '
        'マスタ登録_施設_マスタ更新
        '
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New Size(520, 188)
        Me.Controls.Add(Me.LblFile)
        Me.Controls.Add(Me.LblMessage)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.BtnClose)
        Me.Font = New Font("MS UI Gothic", 12.0!)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "マスタ登録_施設_マスタ更新"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "施設マスタ更新"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' 施設マスタの列と CSV ファイルを読み、取り込めるかどうかを表示します。
    ''' </summary>
    Private Sub マスタ登録_施設_マスタ更新_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeErrorBox(Me, AppGlobal.System)
        LblFile.Text = mFileName
        ' The update button stays disabled unless every check below passes, since each failure
        ' path leaves with Exit Sub before it is enabled again at the end.
        BtnUpdate.Enabled = False

        ' WHERE 1 = 0 returns no rows but still returns the table's columns; their order becomes
        ' the expected CSV field order and the column list of the INSERT.
        Dim sql As String = "SELECT * FROM [施設マスタ] WHERE 1 = 0;"
        Try
            Dim dtb As DataTable = AppGlobal.DB.GetDataTable(sql)
            For Each col As DataColumn In dtb.Columns
                mColumns.Add(col.ColumnName)
            Next
            dtb.Dispose()
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "施設マスタ取得中にエラーが発生しました。", ex, sql)
            LblMessage.Text = "施設マスタを取得できませんでした。"
            ' Leaving here keeps the update button disabled, so nothing can be written without the
            ' column list.
            Exit Sub
        End Try

        ' 出力と同じくシステムの ANSI コードページで読む
        Try
            Using parser As New TextFieldParser(mFileName, System.Text.Encoding.Default)
                parser.TextFieldType = FieldType.Delimited
                parser.SetDelimiters(",")
                ' Quoted fields may hold commas or line breaks, so one record can span several
                ' physical lines.
                parser.HasFieldsEnclosedInQuotes = True
                Do While Not parser.EndOfData
                    ' The line number is read before ReadFields, so an error message points at the
                    ' first line of the offending record.
                    Dim lineNumber As Long = parser.LineNumber
                    Dim fields() As String = parser.ReadFields()
                    ' Example: with 40 table columns, a record of 39 fields stops the whole
                    ' import; records already read stay in mRecords, but the button stays
                    ' disabled, so none are written.
                    If fields.Length <> mColumns.Count Then
                        LblMessage.Text = lineNumber & " 行目の項目数（" & fields.Length & "）が施設マスタの項目数（" & mColumns.Count & "）と違うため、取り込めません。"
                        Exit Sub
                    End If
                    mRecords.Add(fields)
                Loop
            End Using
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "ファイルの読み込み中にエラーが発生しました。", ex)
            LblMessage.Text = "ファイルを読み込めませんでした。"
            Exit Sub
        End Try

        ' A file with no records reaches here with an empty list and cannot be imported.
        If mRecords.Count < 1 Then
            LblMessage.Text = "取り込む施設がありません。"
            Exit Sub
        End If
        LblMessage.Text = mRecords.Count & " 件の施設を取り込みます。" & vbCrLf & "同じ施設コードの施設は置き換えます。"
        BtnUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' CSV の施設を施設マスタへ書き込みます（１つのトランザクション）。
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        ' Nothing is written unless the user confirms.
        If Not ShowQuestionBox(Me, "施設マスタを更新しますか？", False) Then Exit Sub

        ' The key column is matched ignoring case; if the table has no c_skey column this gives
        ' -1, the first fields(keyIndex) throws inside the Try, and everything is rolled back.
        Dim keyIndex As Integer = mColumns.FindIndex(Function(c) c.Equals("c_skey", StringComparison.OrdinalIgnoreCase))
        ' Example: columns c_skey and name give INSERT INTO [施設マスタ]([c_skey],[name])VALUES( with
        ' the quoted values and ); appended per record.
        Dim insertHead As String = "INSERT INTO [施設マスタ]([" & String.Join("],[", mColumns.ToArray()) & "])VALUES("
        Dim dbTr() As DbTransaction = Nothing
        Dim dbComm() As DbCommand = Nothing
        Dim sql As String = String.Empty
        Dim result As Boolean = True

        Try
            AppGlobal.DB.OpenConnection()
            ' Transactions and commands come back as arrays paired by index, so each command is
            ' bound to the transaction of the same position and every statement runs once per
            ' pair.
            dbTr = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)
            dbComm = AppGlobal.DB.GetDataCommand()
            For i As Integer = 0 To dbTr.Length - 1
                dbComm(i).Transaction = dbTr(i)
            Next i

            ' Each record is a delete by key followed by an insert, so an existing facility is
            ' replaced and a new one is added; if the CSV repeats a key, the later record deletes
            ' the earlier one, and the last one wins.
            For Each fields() As String In mRecords
                Dim values As New List(Of String)
                For Each field As String In fields
                    values.Add(GetSqlStringValue(field))
                Next
                For i As Integer = 0 To dbComm.Length - 1
                    ' sql keeps the statement being run so the error box can show the one that
                    ' failed.
                    sql = "DELETE FROM [施設マスタ] WHERE [c_skey]=" & GetSqlStringValue(fields(keyIndex)) & ";"
                    dbComm(i).CommandText = sql
                    dbComm(i).ExecuteNonQuery()
                    sql = insertHead & String.Join(",", values.ToArray()) & ");"
                    dbComm(i).CommandText = sql
                    dbComm(i).ExecuteNonQuery()
                Next i
            Next
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "施設マスタの更新中にエラーが発生しました。", ex, sql)
            result = False
        End Try

        ' The outcome of the first Try decides whether every transaction is committed or rolled
        ' back.
        Try
            If dbTr IsNot Nothing Then
                For i As Integer = 0 To dbTr.Length - 1
                    If result Then
                        dbTr(i).Commit()
                    Else
                        dbTr(i).Rollback()
                    End If
                Next i
            End If
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "施設マスタの更新中にエラーが発生しました。", ex)
            result = False
        End Try

        ' Cleanup runs whatever the result, after commit or rollback has finished.
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()
        If dbComm IsNot Nothing Then
            For i As Integer = 0 To dbComm.Length - 1
                dbComm(i).Dispose()
            Next i
        End If
        If dbTr IsNot Nothing Then
            For i As Integer = 0 To dbTr.Length - 1
                dbTr(i).Dispose()
            Next i
        End If

        ' On failure the form stays open with mRecords unchanged, so the user can press update
        ' again or close.
        If result Then
            ShowInformationBox(Me, "施設マスタを更新しました。（" & mRecords.Count & " 件）")
            Me.Close()
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub マスタ登録_施設_マスタ更新_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases what InitializeErrorBox set up in Load.
        DisposeErrorBox()
    End Sub

End Class
