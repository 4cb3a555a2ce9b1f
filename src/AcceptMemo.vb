Imports System.Data.Common

''' <summary>
''' 選挙人メモ閲覧・登録フォーム
''' </summary>
''' <remarks>
''' 選挙人台帳の [メモ] を表示し、保存ボタンで選挙人台帳(個人番号・名簿区分・執行日)に書き込む。
''' メモの改行は「↓」で保存する(メッセージ・帳票の改行記号と同じ)。
''' </remarks>
Public Class AcceptMemo
    Inherits FormBasis

    ''' <summary>メモの改行記号</summary>
    Private Const MEMO_NEWLINE As String = "↓"

    ''' <summary>
    ''' The voter row shown. The saved memo is written back into it, so the accept screen's own
    ''' memo checks see the new text without a search.
    ''' </summary>
    Private mVoter As DataRow

#Region " Constructor & Destructor "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     コンストラクタ </summary>
    '''
    ''' <param name="datVoter">  選挙人台帳の行(表示中の選挙人) </param>
    ''' <param name="frmOwner">  受付画面(色設定) </param>
    ''' --------------------------------------------------------------------------------
    Public Sub New(ByRef datVoter As DataRow, ByRef frmOwner As FormBasisAccept)

        InitializeComponent()

        '親フォームの設定
        If frmOwner IsNot Nothing Then
            ' frmOwner is used only for colours here and is not kept.
            Me.BackgroundImage = frmOwner.BackgroundImage
            '入力できるコントロールの色設定
            TxtMemo.ForeFocusColor = frmOwner.ThemaSubForeColor
            TxtMemo.BackFocusColor = frmOwner.ThemaSubBackColor

            'ボタンの色設定
            BtnSet.BackColor = frmOwner.ThemaSubBackColor
            BtnSet.BackFocus = BtnSet.BackColor
            BtnSet.ForeFocusColor = frmOwner.ThemaSubFocusColor

            BtnCancel.BackColor = frmOwner.ThemaSubBackColor
            BtnCancel.BackFocus = BtnCancel.BackColor
            BtnCancel.ForeFocusColor = frmOwner.ThemaSubFocusColor
            'パネル部分の枠線設定
            PnlInput.BorderColor = frmOwner.ThemaColor
        End If

        mVoter = datVoter
        If mVoter IsNot Nothing Then
            LblName.Text = GetString(mVoter("漢字氏名"))
            ' Stored markers become line breaks for display, the reverse of the conversion in
            ' BtnSet_Click; a stored 'A↓B' shows as two lines.
            TxtMemo.Text = GetString(mVoter("メモ")).Replace(MEMO_NEWLINE, vbCrLf)
            ' Puts the caret at the start with no text selected, so the memo is not highlighted
            ' when shown.
            TxtMemo.Select(0, 0)
        End If

        ' Without a voter there is nothing to save to.
        BtnSet.Enabled = (mVoter IsNot Nothing)
    End Sub
#End Region

#Region " Form Events "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     キャンセルボタンクリックイベント </summary>
    '''
    ''' <remarks>
    '''     保存せずに、このフォームを閉じる </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     保存ボタンクリックイベント </summary>
    '''
    ''' <remarks>
    '''     メモを選挙人台帳に保存して閉じる。保存できなかった場合は開いたままにする </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BtnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSet.Click
        ' BtnSet is disabled without a voter, so this only guards a direct call; the form just
        ' closes.
        If mVoter Is Nothing Then
            Me.Close()
            Exit Sub
        End If

        ' Line breaks are stored as the marker. A memo of blanks only is stored as NULL.
        Dim strMemo As String = TxtMemo.Text.Replace(vbCrLf, MEMO_NEWLINE).Replace(vbCr, MEMO_NEWLINE).Replace(vbLf, MEMO_NEWLINE)
        ' The test ignores markers and blanks, so a memo such as '↓ ↓' becomes Nothing; a memo
        ' with text is stored untrimmed.
        If strMemo.Replace(MEMO_NEWLINE, String.Empty).Trim().Length < 1 Then strMemo = Nothing

        If saveMemo(strMemo) Then
            ' CObj gives both branches of If the type Object so DBNull can be assigned. The row
            ' changes only after the database update succeeded; on failure the form stays open.
            mVoter("メモ") = If(strMemo Is Nothing, CObj(DBNull.Value), strMemo)
            Me.Close()
        End If
    End Sub
#End Region

#Region " Database "
    ''' <summary>
    ''' 選挙人台帳のメモを更新する(全データベースを１トランザクションずつ、各１件の更新が必要)
    ''' </summary>
    ''' <returns>更新できた場合、True</returns>
    Private Function saveMemo(ByVal strMemo As String) As Boolean
        Dim db As Database = AppGlobal.DB
        Dim trans() As DbTransaction = Nothing
        Dim cmds() As DbCommand = Nothing
        Dim strSql As String = String.Empty
        ' Starts True, so with no commands the loop is skipped and the function reports success.
        Dim bolUpdate As Boolean = True
        Dim exError As Exception = Nothing
        Dim i As Integer

        Try
            db.OpenConnection()
            ' There is one transaction and one command per database. cmds(i) is paired with
            ' trans(i), so both arrays must have the same length and order.
            trans = db.GetDataTransaction(IsolationLevel.Serializable)
            cmds = db.GetDataCommand()
            For i = 0 To cmds.Length - 1
                cmds(i).Transaction = trans(i)
                ' Every value goes in through SettingStore.addParameter, whose returned text is
                ' placed in the SQL. The row is found by 個人番号, 名簿区分 and 執行日 of mVoter, and
                ' UpdateTime comes from the server's clock expression.
                strSql = "UPDATE [選挙人台帳] SET [メモ]=" & SettingStore.addParameter(db, cmds(i), strMemo) & _
                         ",[UpdateTime]=" & db.GetServerNowSql() & _
                         ",[UpdateUser]=" & SettingStore.addParameter(db, cmds(i), AppGlobal.User.UserID) & _
                         " WHERE [個人番号]=" & SettingStore.addParameter(db, cmds(i), GetLong(mVoter("個人番号"))) & _
                         " AND [名簿区分]=" & SettingStore.addParameter(db, cmds(i), GetString(mVoter("名簿区分"))) & _
                         " AND [執行日]=" & SettingStore.addParameter(db, cmds(i), GetDate(mVoter("執行日"))) & ";"
                cmds(i).CommandText = strSql
                ' Anything other than exactly one updated row stops the loop, so later databases
                ' are not updated.
                bolUpdate = (cmds(i).ExecuteNonQuery() = 1)
                If Not bolUpdate Then Exit For
            Next
            ' All transactions are committed together or all rolled back. For example, with two
            ' databases where the second update matches no row, the first database's change is
            ' rolled back too.
            For i = 0 To trans.Length - 1
                If bolUpdate Then
                    trans(i).Commit()
                Else
                    trans(i).Rollback()
                End If
            Next
        Catch ex As Exception
            bolUpdate = False
            exError = ex
            If trans IsNot Nothing Then
                For i = 0 To trans.Length - 1
                    ' A failing rollback is ignored, so each remaining transaction still gets its
                    ' rollback and the first exception stays the one reported.
                    Try
                        trans(i).Rollback()
                    Catch exRollback As Exception
                    End Try
                Next
            End If
        Finally
            ' Commands and transactions are disposed in every outcome, before the connection is
            ' closed.
            If cmds IsNot Nothing Then
                For i = 0 To cmds.Length - 1
                    cmds(i).Dispose()
                Next
            End If
            If trans IsNot Nothing Then
                For i = 0 To trans.Length - 1
                    trans(i).Dispose()
                Next
            End If
            If db.IsOpened Then db.CloseConnection()
        End Try

        ' The messages are shown only after the connection is closed; strSql holds the last
        ' statement built and is passed along for display.
        If exError IsNot Nothing Then
            ShowErrorBox(AppGlobal.User, "メモの保存中にエラーが発生しました。", exError, strSql)
        ElseIf Not bolUpdate Then
            ' No row (or more than one) matched the voter's key.
            ShowErrorBox(AppGlobal.User, "メモを保存できませんでした。↓再検索を行って状態を確認してください。", Nothing, strSql)
        End If
        Return bolUpdate
    End Function
#End Region

#Region " Controls "
    Private Sub InitializeComponent()
        Me.BtnSet = New ValroVio.ControlBasisButton()
        Me.BtnCancel = New ValroVio.ControlBasisButton()
        Me.PnlInput = New ValroVio.CustomPanel()
        Me.LblHName = New System.Windows.Forms.Label()
        Me.LblName = New System.Windows.Forms.Label()
        Me.LblHMemo = New System.Windows.Forms.Label()
        Me.TxtMemo = New ValroVio.ControlBasisTextbox()
        Me.PnlInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSet
        '
        Me.BtnSet.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSet.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSet.Location = New System.Drawing.Point(12, 246)
        Me.BtnSet.Name = "BtnSet"
        Me.BtnSet.Size = New System.Drawing.Size(113, 37)
        Me.BtnSet.TabIndex = 1
        Me.BtnSet.Text = "保存"
        Me.BtnSet.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(389, 246)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(113, 37)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'PnlInput
        '
        Me.PnlInput.BorderColor = System.Drawing.Color.Black
        Me.PnlInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlInput.BorderWidth = 1
        Me.PnlInput.Controls.Add(Me.TxtMemo)
        Me.PnlInput.Controls.Add(Me.LblHName)
        Me.PnlInput.Controls.Add(Me.LblName)
        Me.PnlInput.Controls.Add(Me.LblHMemo)
        Me.PnlInput.Location = New System.Drawing.Point(12, 12)
        Me.PnlInput.Name = "PnlInput"
        Me.PnlInput.Size = New System.Drawing.Size(490, 217)
        Me.PnlInput.TabIndex = 0
        '
        'LblHName
        '
        Me.LblHName.AutoSize = True
        Me.LblHName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblHName.Location = New System.Drawing.Point(15, 18)
        Me.LblHName.Name = "LblHName"
        Me.LblHName.Size = New System.Drawing.Size(40, 16)
        Me.LblHName.TabIndex = 1
        Me.LblHName.Text = "氏名"
        '
        'LblName
        '
        Me.LblName.AutoEllipsis = True
        Me.LblName.BackColor = System.Drawing.Color.Transparent
        Me.LblName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblName.Location = New System.Drawing.Point(80, 14)
        Me.LblName.Name = "LblName"
        Me.LblName.Size = New System.Drawing.Size(392, 24)
        Me.LblName.TabIndex = 2
        '
        'LblHMemo
        '
        Me.LblHMemo.AutoSize = True
        Me.LblHMemo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblHMemo.Location = New System.Drawing.Point(15, 50)
        Me.LblHMemo.Name = "LblHMemo"
        Me.LblHMemo.Size = New System.Drawing.Size(40, 16)
        Me.LblHMemo.TabIndex = 3
        Me.LblHMemo.Text = "メモ"
        '
        'TxtMemo
        '
        Me.TxtMemo.AcceptsReturn = True
        Me.TxtMemo.BackColor = System.Drawing.Color.White
        Me.TxtMemo.BackFocusColor = System.Drawing.Color.White
        Me.TxtMemo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMemo.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMemo.ForeColor = System.Drawing.Color.Black
        Me.TxtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TxtMemo.Location = New System.Drawing.Point(80, 46)
        Me.TxtMemo.Multiline = True
        Me.TxtMemo.Name = "TxtMemo"
        Me.TxtMemo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtMemo.Size = New System.Drawing.Size(392, 155)
        Me.TxtMemo.TabIndex = 0
        '
        'AcceptMemo
        '
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(514, 295)
        Me.Controls.Add(Me.PnlInput)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSet)
        Me.MinimizeBox = False
        Me.Name = "AcceptMemo"
        Me.Text = "メモ"
        Me.PnlInput.ResumeLayout(False)
        Me.PnlInput.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' WithEvents lets the Handles clauses on BtnSet_Click and BtnCancel_Click bind to these
    ''' controls.
    ''' </summary>
    Friend WithEvents BtnSet As ControlBasisButton
    Friend WithEvents BtnCancel As ControlBasisButton
    Friend WithEvents PnlInput As CustomPanel
    Friend WithEvents LblHName As System.Windows.Forms.Label
    Friend WithEvents LblName As System.Windows.Forms.Label
    Friend WithEvents LblHMemo As System.Windows.Forms.Label
    Friend WithEvents TxtMemo As ControlBasisTextbox
#End Region

End Class
