'************************************************************************************************
'　処理内容 ：情報修正_投票情報修正の検索結果が複数件の時に、修正する投票情報を一件選択する画面。
'　　　　　　 選択した行をオーナーの VoteInfo に戻します（選択しないで閉じた場合は Nothing のまま）。
'************************************************************************************************
Public Class 情報修正_投票情報_選択
    Inherits 情報修正_Basis

#Region " 変数 "

    ''' <summary>検索結果（選挙人台帳⨝投票情報）</summary>
    Private mDataVote As DataTable
    ''' <summary>呼び出し元の投票情報修正画面</summary>
    Private mOwner As 情報修正_投票情報修正

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach the click, double-click and key
    ''' handlers.
    ''' </summary>
    Friend WithEvents DgvVote As System.Windows.Forms.DataGridView
    Friend WithEvents BtnSelect As ValroVio.ControlBasisButton
    Friend WithEvents BtnCancel As ValroVio.ControlBasisButton
    Friend WithEvents LblTitle As System.Windows.Forms.Label

#End Region

#Region " 初期処理 "

    ''' <summary>
    ''' 検索結果と呼び出し元を受け取り、一覧を表示します。
    ''' </summary>
    ''' <param name="dtVote">検索結果</param>
    ''' <param name="frmOwner">呼び出し元（選択結果を VoteInfo に受け取る）</param>
    Public Sub New(ByVal dtVote As DataTable, ByVal frmOwner As 情報修正_投票情報修正)
        MyBase.New()

        'コンポーネント作成
        Me.InitializeComponent()

        ' Both fields are set before showData runs, because it reads mDataVote to fill the grid.
        Me.mDataVote = dtVote
        Me.mOwner = frmOwner

        'データの表示
        Me.showData()

        ' With no rows the Select button is disabled, and since the double-click and Enter
        ' handlers check Enabled, nothing can be selected.
        Me.BtnSelect.Enabled = (Me.DgvVote.Rows.Count > 0)
    End Sub

    Private Sub InitializeComponent()
        Me.DgvVote = New System.Windows.Forms.DataGridView
        Me.BtnSelect = New ValroVio.ControlBasisButton
        Me.BtnCancel = New ValroVio.ControlBasisButton
        Me.LblTitle = New System.Windows.Forms.Label
        CType(Me.DgvVote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblTitle
        '
        Me.LblTitle.AutoSize = True
        Me.LblTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.LblTitle.Location = New System.Drawing.Point(12, 12)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Text = "修正する投票情報を選択してください。"
        '
        'DgvVote
        '
        Me.DgvVote.AllowUserToAddRows = False
        Me.DgvVote.AllowUserToDeleteRows = False
        Me.DgvVote.AllowUserToResizeRows = False
        Me.DgvVote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DgvVote.BackgroundColor = System.Drawing.Color.White
        Me.DgvVote.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvVote.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.DgvVote.Location = New System.Drawing.Point(12, 40)
        Me.DgvVote.MultiSelect = False
        Me.DgvVote.Name = "DgvVote"
        Me.DgvVote.ReadOnly = True
        Me.DgvVote.RowHeadersVisible = False
        Me.DgvVote.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgvVote.Size = New System.Drawing.Size(876, 420)
        Me.DgvVote.TabIndex = 0
        Me.addColumn("COLインデックス", "", 0, False)
        Me.addColumn("COL名簿区分", "選挙人属性", 90, True)
        Me.addColumn("COL名簿番号", "名簿番号", 110, True)
        Me.addColumn("COLカナ氏名", "カナ氏名", 130, True)
        Me.addColumn("COL漢字氏名", "氏名", 130, True)
        Me.addColumn("COL生年月日", "生年月日", 110, True)
        Me.addColumn("COL性別", "性別", 45, True)
        Me.addColumn("COL執行日", "執行日", 110, True)
        Me.addColumn("COL選挙", "選挙", 150, True)
        Me.addColumn("COL処理ID", "処理ID", 60, True)
        Me.addColumn("COL投票日", "投票日", 110, True)
        '
        'BtnSelect
        '
        Me.BtnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSelect.BackColor = Me.BUTTON_BACK_COLOR
        Me.BtnSelect.BackFocus = Me.BUTTON_FORCUS_BACK_COLOR
        Me.BtnSelect.ForeColor = Me.BUTTON_FORE_COLOR
        Me.BtnSelect.ForeFocusColor = Me.BUTTON_FORCUS_FORE_COLOR
        Me.BtnSelect.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BtnSelect.Location = New System.Drawing.Point(662, 472)
        Me.BtnSelect.Name = "BtnSelect"
        Me.BtnSelect.Size = New System.Drawing.Size(110, 40)
        Me.BtnSelect.TabIndex = 1
        Me.BtnSelect.Text = "選　択"
        Me.BtnSelect.UseVisualStyleBackColor = False
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.BackColor = Me.BUTTON_BACK_COLOR
        Me.BtnCancel.BackFocus = Me.BUTTON_FORCUS_BACK_COLOR
        Me.BtnCancel.ForeColor = Me.BUTTON_FORE_COLOR
        Me.BtnCancel.ForeFocusColor = Me.BUTTON_FORCUS_FORE_COLOR
        Me.BtnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.BtnCancel.Location = New System.Drawing.Point(778, 472)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(110, 40)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "戻　る"
        Me.BtnCancel.UseVisualStyleBackColor = False
        '
        '情報修正_投票情報_選択
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(900, 524)
        Me.Controls.Add(Me.LblTitle)
        Me.Controls.Add(Me.DgvVote)
        Me.Controls.Add(Me.BtnSelect)
        Me.Controls.Add(Me.BtnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "情報修正_投票情報_選択"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "投票情報選択"
        CType(Me.DgvVote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' 一覧に文字列列を追加します。
    ''' </summary>
    Private Sub addColumn(ByVal strName As String, ByVal strHeader As String, ByVal intWidth As Integer, ByVal bolVisible As Boolean)
        Dim col As New DataGridViewTextBoxColumn
        col.Name = strName
        col.HeaderText = strHeader
        col.Visible = bolVisible
        If intWidth > 0 Then col.Width = intWidth
        ' Automatic sort lets a header click reorder the rows, which is why the hidden index
        ' column is needed to find the source row.
        col.SortMode = DataGridViewColumnSortMode.Automatic
        Me.DgvVote.Columns.Add(col)
    End Sub

#End Region

#Region " コントロール・イベント "

    ''' <summary>
    ''' 選択ボタン。選択行をオーナーの VoteInfo に戻して閉じます。
    ''' </summary>
    Private Sub BtnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSelect.Click
        If Me.mOwner IsNot Nothing AndAlso Me.mDataVote IsNot Nothing AndAlso Me.DgvVote.CurrentRow IsNot Nothing Then
            ' 一覧は並べ替えられるので、隠し列のインデックスで元の行を探す
            Dim index As Integer = Me.GetInteger(Me.DgvVote.CurrentRow.Cells("COLインデックス").Value)
            If index >= 0 And index < Me.mDataVote.Rows.Count Then
                Me.mOwner.VoteInfo = Me.mDataVote.Rows(index)
            End If
        End If
        ' DialogResult is set before Close so the caller of ShowDialog sees OK; it is OK even when
        ' the checks above skip assigning VoteInfo.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' 戻るボタン。選択しないで閉じます（オーナーの VoteInfo は Nothing のまま）。
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' セルのダブルクリックで選択ボタンを押します。
    ''' </summary>
    Private Sub DgvVote_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvVote.CellDoubleClick
        ' RowIndex is -1 for the header row, so double-clicking a header does not select.
        If e.RowIndex >= 0 AndAlso Me.BtnSelect.Enabled Then
            Me.BtnSelect.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Enterキーで選択ボタンを押します。
    ''' </summary>
    Private Sub DgvVote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgvVote.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Me.BtnSelect.Enabled Then
            ' The key is marked handled so the grid does not also process this Enter.
            e.Handled = True
            Me.BtnSelect.PerformClick()
        End If
    End Sub

#End Region

#Region " 内部メソッド "

    ''' <summary>
    ''' 検索結果を一覧に表示します。
    ''' </summary>
    Private Sub showData()
        Me.DgvVote.Rows.Clear()
        ' With no table the grid stays empty after the clear.
        If Me.mDataVote Is Nothing Then Return

        '氏名は個人表示用フォント
        Dim family As FontFamily = Me.GetFontFamilyForPersonal()
        ' Without a personal-display family, the name column keeps the grid font.
        If family IsNot Nothing Then
            Me.DgvVote.Columns("COL漢字氏名").DefaultCellStyle.Font = New Font(family, 11.0F, FontStyle.Regular)
        End If

        For index As Integer = 0 To Me.mDataVote.Rows.Count - 1
            Dim row As DataRow = Me.mDataVote.Rows(index)
            ' Cells are filled by column name rather than position; entries left unset stay
            ' Nothing and show as blank cells.
            Dim itemArray() As String = New String(Me.DgvVote.Columns.Count - 1) {}

            itemArray(Me.DgvVote.Columns("COLインデックス").Index) = index.ToString
            itemArray(Me.DgvVote.Columns("COL名簿区分").Index) = Me.GetString(row("名簿区分T"))

            '名簿番号（投票区-簿冊-頁-行）
            Dim parts As New List(Of String)
            ' DBNull parts are skipped: 投票区コード 01, 簿冊番号 2, a null 頁番号 and 行番号 5 give 01-2-5.
            For Each strColumn As String In New String() {"投票区コード", "簿冊番号", "頁番号", "行番号"}
                If Not IsDBNull(row(strColumn)) Then parts.Add(Me.GetString(row(strColumn)))
            Next
            itemArray(Me.DgvVote.Columns("COL名簿番号").Index) = String.Join("-", parts.ToArray())

            itemArray(Me.DgvVote.Columns("COLカナ氏名").Index) = Me.GetString(row("カナ氏名"))
            itemArray(Me.DgvVote.Columns("COL漢字氏名").Index) = Me.GetString(row("漢字氏名"))
            itemArray(Me.DgvVote.Columns("COL生年月日").Index) = Me.GetDateIntJP(row("生年月日"))

            ' Values other than 1 and 2 leave the gender cell blank.
            Select Case Me.GetInteger(row("性別"))
                Case 1
                    itemArray(Me.DgvVote.Columns("COL性別").Index) = "男"
                Case 2
                    itemArray(Me.DgvVote.Columns("COL性別").Index) = "女"
            End Select

            Dim datWork As Date = Me.GetDate(row("執行日"))
            ' Date.MinValue is treated as no date and leaves the cell blank.
            If datWork <> Date.MinValue Then
                itemArray(Me.DgvVote.Columns("COL執行日").Index) = AppGlobal.Format.ToJP(datWork)
            End If
            itemArray(Me.DgvVote.Columns("COL選挙").Index) = AppGlobal.Election.GetElectionName(Me.GetInteger(row("選挙ID")))
            itemArray(Me.DgvVote.Columns("COL処理ID").Index) = Me.GetString(row("処理ID"))
            datWork = Me.GetDate(row("投票日"))
            If datWork <> Date.MinValue Then
                itemArray(Me.DgvVote.Columns("COL投票日").Index) = AppGlobal.Format.ToJP(datWork)
            End If

            Me.DgvVote.Rows.Add(itemArray)
        Next

        '最初の行を選択
        If Me.DgvVote.Rows.Count > 0 Then
            ' The current cell goes on the first visible column, because WinForms refuses an
            ' invisible cell such as the hidden index column.
            Me.DgvVote.CurrentCell = Me.DgvVote(Me.DgvVote.Columns("COL名簿区分").Index, 0)
        End If
    End Sub

#End Region

End Class
