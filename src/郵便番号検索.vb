''' <summary>
''' 郵便番号検索画面
''' </summary>
''' <remarks>
''' 郵便番号（数字）または住所から郵便番号マスタ（KEN_add）の候補を一覧にし、
''' 選ばれた候補の郵便番号（と郵便番号から探したときは住所）を呼び出し元の入力欄へ書き込みます。
''' </remarks>
Public Class 郵便番号検索
    Inherits FormBasis

    ''' <summary>一覧の「郵便番号  住所」の間の空白</summary>
    Private Const LIST_SEPARATOR As String = "  "

    '検索する文字列（郵便番号の先頭の数字、または住所）
    Private ReadOnly mSearchText As String
    '住所１の入力欄（郵便番号から探したときに住所を書き込む）
    Private ReadOnly mAddressOne As ControlBasisTextbox
    '住所２の入力欄（住所から探すときに渡される。この画面では書き換えない）
    Private ReadOnly mAddressTwo As ControlBasisTextbox
    '郵便番号の上３桁・下４桁の入力欄
    Private ReadOnly mZipOne As ControlBasisTextboxNumberOnly
    Private ReadOnly mZipTwo As ControlBasisTextboxNumberOnly
    '選ばずに閉じたときにフォーカスを移すボタン
    Private ReadOnly mCancelFocus As ControlBasisButton
    '選んだときにフォーカスを移す入力欄
    Private ReadOnly mSelectFocus As ControlBasisTextbox
    '郵便番号から探すかどうか（False なら住所から探す）
    Private ReadOnly mIsZipSearch As Boolean
    '候補の郵便番号と住所
    Private ReadOnly mZipCodes As New List(Of String)
    ''' <summary>
    ''' mZipCodes, mAddresses and the list box items are filled together, so index i in the list box
    ''' is index i in both lists. selectCandidate relies on this.
    ''' </summary>
    Private ReadOnly mAddresses As New List(Of String)

    Private WithEvents LstCandidate As ControlBasisListbox
    Private WithEvents BtnSelect As ControlBasisButton
    Private WithEvents BtnClose As ControlBasisButton
    Private LblTitle As Label

    ''' <summary>
    ''' 郵便番号検索画面を作ります。
    ''' </summary>
    ''' <param name="strSearch">郵便番号の先頭の数字（1～7桁）、または住所</param>
    ''' <param name="txtAddressOne">住所１の入力欄</param>
    ''' <param name="txtAddressTwo">住所２の入力欄（無ければ Nothing）</param>
    ''' <param name="txtZipOne">郵便番号上３桁の入力欄</param>
    ''' <param name="txtZipTwo">郵便番号下４桁の入力欄</param>
    ''' <param name="btnCancelFocus">選ばずに閉じたときにフォーカスを移すボタン</param>
    ''' <param name="txtSelectFocus">選んだときにフォーカスを移す入力欄</param>
    Public Sub New(ByVal strSearch As String, ByVal txtAddressOne As ControlBasisTextbox, ByVal txtAddressTwo As ControlBasisTextbox, _
                   ByVal txtZipOne As ControlBasisTextboxNumberOnly, ByVal txtZipTwo As ControlBasisTextboxNumberOnly, _
                   ByVal btnCancelFocus As ControlBasisButton, ByVal txtSelectFocus As ControlBasisTextbox)
        MyBase.New()
        ' Nothing is treated as an empty string.
        mSearchText = If(strSearch, String.Empty).Trim()
        mAddressOne = txtAddressOne
        mAddressTwo = txtAddressTwo
        mZipOne = txtZipOne
        mZipTwo = txtZipTwo
        mCancelFocus = btnCancelFocus
        mSelectFocus = txtSelectFocus
        ' Only a non-empty string of ASCII digits 0 to 9 means a postcode search. An empty string
        ' or full-width digits go to address search. For an empty string the address loop does not
        ' run, so no candidates are found.
        mIsZipSearch = mSearchText.Length > 0 AndAlso mSearchText.All(Function(c) c >= "0"c AndAlso c <= "9"c)
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.LblTitle = New Label()
        Me.LstCandidate = New ControlBasisListbox()
        Me.BtnSelect = New ControlBasisButton()
        Me.BtnClose = New ControlBasisButton()
        Me.SuspendLayout()
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.Location = New Point(12, 12)
        Me.LblTitle.Text = "住所を選択してください。"
        '
        'LstCandidate
        '
        Me.LstCandidate.Font = New Font("MS UI Gothic", 12.0!)
        Me.LstCandidate.Location = New Point(12, 40)
        Me.LstCandidate.Size = New Size(560, 304)
        Me.LstCandidate.TabIndex = 0
        Me.LstCandidate.UseKeyFocusEnter = False
        Me.LstCandidate.UseKeyFocusTab = True
        '
        'BtnSelect
        '
        Me.BtnSelect.Location = New Point(332, 356)
        Me.BtnSelect.Size = New Size(116, 40)
        Me.BtnSelect.TabIndex = 1
        Me.BtnSelect.Text = "選択"
        Me.BtnSelect.UseKeyFocusTab = True
        '
        'BtnClose
        '
        Me.BtnClose.Location = New Point(456, 356)
        Me.BtnClose.Size = New Size(116, 40)
        Me.BtnClose.TabIndex = 2
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseKeyFocusTab = True
        '
        '郵便番号検索
        '
        Me.AcceptButton = Me.BtnSelect
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New Size(584, 408)
        Me.Controls.Add(Me.LblTitle)
        Me.Controls.Add(Me.LstCandidate)
        Me.Controls.Add(Me.BtnSelect)
        Me.Controls.Add(Me.BtnClose)
        Me.Font = New Font("MS UI Gothic", 12.0!)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "郵便番号検索"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "郵便番号検索"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub 郵便番号検索_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeErrorBox(Me, AppGlobal.System)
        Dim sql As String = String.Empty
        Try
            If mIsZipSearch Then
                ' 入力した桁数までが一致する郵便番号（"100" なら 1000000～1009999）
                sql = getSearchSql("[f3] BETWEEN " & GetSqlStringValue(mSearchText.PadRight(7, "0"c)) _
                                   & " AND " & GetSqlStringValue(mSearchText.PadRight(7, "9"c)))
                ' Seven digits give the same bound on both sides, which matches a single postcode.
                addCandidates(AppGlobal.DB.GetDataTable(sql))
            Else
                ' 住所の先頭から最も長く一致する町域までの候補（番地などの後ろの部分を１文字ずつ外して探す）
                For length As Integer = mSearchText.Length To 1 Step -1
                    ' Each pass is a separate query on the combined f7, f8 and f9 text. The first
                    ' pass runs on the whole string, and the loop stops at the longest prefix that
                    ' yields any candidate.
                    sql = getSearchSql("([f7]+[f8]+[f9]) LIKE " & GetSqlOutWild(mSearchText.Substring(0, length), 1))
                    addCandidates(AppGlobal.DB.GetDataTable(sql))
                    If mZipCodes.Count > 0 Then Exit For
                Next
            End If
        Catch ex As Exception
            ' Candidates added before the failure stay in the list. The message carries the query
            ' that failed.
            ShowErrorBox(AppGlobal.User, "郵便番号の検索中にエラーが発生しました。", ex, sql)
        End Try
        If mZipCodes.Count < 1 Then
            LblTitle.Text = "該当する住所はありません。"
            ' selectCandidate also returns when nothing is selected, so a double-click on the
            ' empty list does nothing.
            BtnSelect.Enabled = False
        Else
            ' Selecting the first item lets Enter (the AcceptButton) choose it right away.
            LstCandidate.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' 郵便番号マスタの検索SQLを作ります。
    ''' </summary>
    Private Function getSearchSql(ByVal strWhere As String) As String
        ' 郵便番号は 7 桁に左を 0 で埋める（f3 が数値のときの先頭の 0 落ちに合わせる）
        Return "SELECT DISTINCT RIGHT('000'+[f3],7) AS [郵便番号],([f7]+[f8]+[f9]) AS [住所] FROM [KEN_add]" _
             & " WHERE " & strWhere & " ORDER BY RIGHT('000'+[f3],7),([f7]+[f8]+[f9]);"
    End Function

    ''' <summary>
    ''' 検索結果を候補の一覧に加えます。
    ''' </summary>
    Private Sub addCandidates(ByVal dtbResult As DataTable)
        For Each row As DataRow In dtbResult.Rows
            Dim zip As String = GetString(row.Item("郵便番号")).Trim()
            ' Codes that are not 7 characters long are skipped, so the 3-and-4 split here and in
            ' selectCandidate always has both parts. For example, 1000001 is shown as 100-0001
            ' followed by two spaces and the address.
            If zip.Length = 7 Then
                mZipCodes.Add(zip)
                mAddresses.Add(GetString(row.Item("住所")).Trim())
                LstCandidate.Items.Add(zip.Substring(0, 3) & "-" & zip.Substring(3) & LIST_SEPARATOR & mAddresses(mAddresses.Count - 1))
            End If
        Next
        ' The table passed in is disposed here, so the caller must not use it after this call.
        dtbResult.Dispose()
    End Sub

    Private Sub BtnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        selectCandidate()
    End Sub

    Private Sub LstCandidate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstCandidate.DoubleClick
        selectCandidate()
    End Sub

    ''' <summary>
    ''' 選んだ候補を呼び出し元の入力欄へ書き込んで閉じます。
    ''' </summary>
    Private Sub selectCandidate()
        Dim index As Integer = LstCandidate.SelectedIndex
        If index < 0 Then Exit Sub
        mZipOne.Text = mZipCodes(index).Substring(0, 3)
        mZipTwo.Text = mZipCodes(index).Substring(3)
        ' In an address search, the caller's address fields are left exactly as the user typed
        ' them. Only the postcode is filled in.
        If mIsZipSearch Then
            mAddressOne.Text = mAddresses(index)
        End If
        ' FormClosed reads this result to decide where focus goes on the calling screen.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub 郵便番号検索_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        DisposeErrorBox()
        ' 呼び出し元の画面で次に入力する場所へフォーカスを移す
        If Me.DialogResult = DialogResult.OK Then
            ' Focus is moved during FormClosed, once this dialog no longer holds it.
            mSelectFocus.Select()
        Else
            mCancelFocus.Select()
        End If
    End Sub

End Class
