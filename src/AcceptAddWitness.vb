''' <summary>
''' 投票立会人登録フォーム
''' </summary>
''' <remarks>
''' 入力した２名の立会人氏名をオーナーの WitnessName(0..1) に設定する。
''' 氏名の候補はオーナーの立会人マスタ(投票立会人情報)のうち、選挙の執行日と投票日が一致するもの。
''' キャンセルの場合、WitnessName は変更しない。
''' </remarks>
Public Class AcceptAddWitness
    Inherits FormBasis

    ''' <summary>文字の最大長 </summary>
    Private Const MAX_LENGTH As Integer = 80
    ''' <summary>
    ''' Owner that receives the names when the dialog is confirmed. It stays Nothing when none was
    ''' passed, and then nothing is loaded or written back.
    ''' </summary>
    Private mOwner As FormBasisAccept     'オーナーフォーム

#Region " Constructor & Destructor "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     コンストラクタ </summary>
    '''
    ''' <param name="datVoteInfo">     投票情報テーブル </param>
    ''' <param name="frmOwner">        受付画面(立会人マスタを持ち、WitnessName を受け取る) </param>
    ''' --------------------------------------------------------------------------------
    Public Sub New(ByRef datVoteInfo As DataTable, ByRef frmOwner As FormBasisAccept)

        InitializeComponent()

        '親フォームの設定
        mOwner = frmOwner
        ' Everything that reads the owner is inside this block, so without an owner the boxes stay
        ' empty and only the designer colours apply.
        If frmOwner IsNot Nothing Then
            Me.BackgroundImage = mOwner.BackgroundImage
            '選択できるコントロールの色設定
            CmbWitness1.ForeFocusColor = mOwner.ThemaSubForeColor
            CmbWitness2.ForeFocusColor = mOwner.ThemaSubForeColor
            CmbWitness1.BackFocusColor = mOwner.ThemaSubBackColor
            CmbWitness2.BackFocusColor = mOwner.ThemaSubBackColor

            'ボタンの色設定
            BtnSet.BackColor = mOwner.ThemaSubBackColor
            ' The focus background is set equal to the normal background, so a focused button
            ' keeps its colour and only its fore colour changes.
            BtnSet.BackFocus = BtnSet.BackColor
            BtnSet.ForeFocusColor = mOwner.ThemaSubFocusColor

            BtnCancel.BackColor = mOwner.ThemaSubBackColor
            BtnCancel.BackFocus = BtnCancel.BackColor
            BtnCancel.ForeFocusColor = mOwner.ThemaSubFocusColor
            'パネル部分の枠線設定
            PnlInput.BorderColor = mOwner.ThemaColor

            '立会人マスタから、執行日と投票日(受付日)の一致する氏名を候補にする
            ' The reception day is taken as getDefaultDataWitnessName does: the server date when
            ' it has been read, else the local date.
            Dim datVoteDay As Date = Date.Today
            ' A NowDateTime equal to Nothing keeps the local date; only the date part is compared
            ' below.
            If mOwner.NowDateTime <> Nothing Then datVoteDay = mOwner.NowDateTime.Date
            If mOwner.Mst立会人氏名 IsNot Nothing Then
                Dim i As Integer
                For i = 0 To mOwner.Mst立会人氏名.Length - 1
                    ' Mst立会人対象執行日, Mst立会人対象投票日 and Mst立会人氏名 are read with the same index, so the
                    ' two date arrays must be at least as long as the name array. For example, of
                    ' three master entries where only one matches both dates and has a non-empty
                    ' name, each box gets one item. Duplicate names are added as often as they
                    ' occur.
                    If mOwner.Mst立会人対象執行日(i) = mOwner.KeyExecuteDay _
                            AndAlso mOwner.Mst立会人対象投票日(i) = datVoteDay _
                            AndAlso mOwner.Mst立会人氏名(i).Length > 0 Then
                        ' Both boxes receive the same candidates, so either witness may be any
                        ' listed name.
                        CmbWitness1.Items.Add(mOwner.Mst立会人氏名(i))
                        CmbWitness2.Items.Add(mOwner.Mst立会人氏名(i))
                    End If
                Next
            End If

            ' Names already held by the owner come first. Nothing means not yet entered, and
            ' then the first uncancelled vote row with a witness gives the value.
            CmbWitness1.Text = getWitness(datVoteInfo, 0, "投票立会人１")
            CmbWitness2.Text = getWitness(datVoteInfo, 1, "投票立会人２")
        End If

        ' Confirming is possible only when an owner exists to receive the values.
        BtnSet.Enabled = (mOwner IsNot Nothing)
    End Sub

    ''' <summary>
    ''' 立会人氏名の初期値(オーナーの入力済みの値、なければ投票情報の値)
    ''' </summary>
    Private Function getWitness(ByVal datVoteInfo As DataTable, ByVal intIndex As Integer, ByVal strColumn As String) As String
        ' Called only from the constructor after mOwner is known to exist. WitnessName must hold
        ' at least intIndex + 1 entries, as the two-entry array written by BtnSet_Click does.
        If mOwner.WitnessName IsNot Nothing AndAlso mOwner.WitnessName(intIndex) IsNot Nothing Then
            Return mOwner.WitnessName(intIndex)
        End If
        If datVoteInfo IsNot Nothing Then
            ' Rows with a cancellation time are skipped: a cancelled row holding one witness and
            ' an uncancelled row holding another yield the second. No sort is given, so rows(0) is
            ' simply the first row Select returns.
            Dim rows() As DataRow = datVoteInfo.Select("[" & strColumn & "] IS NOT NULL AND [取消日時] IS NULL")
            If rows.Length > 0 Then Return GetString(rows(0)(strColumn))
        End If
        ' With neither source, the box starts blank.
        Return String.Empty
    End Function
#End Region

#Region " Form Events "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     キャンセルボタンクリックイベント </summary>
    '''
    ''' <remarks>
    '''     オーナーの WitnessName は変更せずに、このフォームを閉じる </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     設定ボタンクリックイベント </summary>
    '''
    ''' <remarks>
    '''     少なくとも１名の氏名が必要。空欄の立会人は Nothing として設定する </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BtnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSet.Click
        If mOwner IsNot Nothing Then
            ' Lengths are measured after trimming, so a name of blanks only counts as empty and
            ' surrounding blanks are never stored.
            Dim witnessName1 As String = CmbWitness1.Text.Trim()
            Dim witnessName2 As String = CmbWitness2.Text.Trim()

            ' Only both empty is rejected: a blank first box with a name in the second passes, and
            ' the first witness is then stored as Nothing.
            If witnessName1.Length < 1 And witnessName2.Length < 1 Then
                Me.ShowInformationBox(Me, "投票立会人の氏名を入力してください。")
                CmbWitness1.Select()
                Exit Sub
            End If

            ' MAX_LENGTH counts String characters, so an 81-character name is refused. Focus goes
            ' to the first box when it is too long, else to the second.
            If witnessName1.Length > MAX_LENGTH Or witnessName2.Length > MAX_LENGTH Then
                Me.ShowInformationBox(Me, "投票立会人の氏名が長すぎます。")
                If witnessName1.Length > MAX_LENGTH Then
                    CmbWitness1.Select()
                Else
                    CmbWitness2.Select()
                End If
                Exit Sub
            End If

            ' The owner is written only after every check passes. An empty name is held as
            ' Nothing, as ClearControls does.
            If witnessName1.Length < 1 Then witnessName1 = Nothing
            If witnessName2.Length < 1 Then witnessName2 = Nothing
            ' A new two-element array replaces the owner's reference instead of changing the old
            ' array's entries.
            mOwner.WitnessName = New String() {witnessName1, witnessName2}
        End If

        ' Also reached when there is no owner, so the form closes unless a check above exits
        ' first.
        Me.Close()
    End Sub
#End Region

#Region " Controls "
    Private Sub InitializeComponent()
        Me.BtnSet = New ValroVio.ControlBasisButton()
        Me.BtnCancel = New ValroVio.ControlBasisButton()
        Me.PnlInput = New ValroVio.CustomPanel()
        Me.LblHWitness1 = New System.Windows.Forms.Label()
        Me.LblHWitness2 = New System.Windows.Forms.Label()
        Me.CmbWitness1 = New ValroVio.ControlBasisCombobox()
        Me.CmbWitness2 = New ValroVio.ControlBasisCombobox()
        Me.PnlInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSet
        '
        Me.BtnSet.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSet.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSet.Location = New System.Drawing.Point(12, 123)
        Me.BtnSet.Name = "BtnSet"
        Me.BtnSet.Size = New System.Drawing.Size(113, 37)
        Me.BtnSet.TabIndex = 1
        Me.BtnSet.Text = "決定"
        Me.BtnSet.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(389, 123)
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
        Me.PnlInput.Controls.Add(Me.CmbWitness1)
        Me.PnlInput.Controls.Add(Me.CmbWitness2)
        Me.PnlInput.Controls.Add(Me.LblHWitness1)
        Me.PnlInput.Controls.Add(Me.LblHWitness2)
        Me.PnlInput.Location = New System.Drawing.Point(12, 12)
        Me.PnlInput.Name = "PnlInput"
        Me.PnlInput.Size = New System.Drawing.Size(490, 94)
        Me.PnlInput.TabIndex = 0
        '
        'LblHWitness1
        '
        Me.LblHWitness1.AutoSize = True
        Me.LblHWitness1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblHWitness1.Location = New System.Drawing.Point(15, 23)
        Me.LblHWitness1.Name = "LblHWitness1"
        Me.LblHWitness1.Size = New System.Drawing.Size(99, 16)
        Me.LblHWitness1.TabIndex = 2
        Me.LblHWitness1.Text = "投票立会人１"
        '
        'LblHWitness2
        '
        Me.LblHWitness2.AutoSize = True
        Me.LblHWitness2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblHWitness2.Location = New System.Drawing.Point(15, 56)
        Me.LblHWitness2.Name = "LblHWitness2"
        Me.LblHWitness2.Size = New System.Drawing.Size(99, 16)
        Me.LblHWitness2.TabIndex = 3
        Me.LblHWitness2.Text = "投票立会人２"
        '
        'CmbWitness1
        '
        Me.CmbWitness1.BackColor = System.Drawing.Color.White
        Me.CmbWitness1.BackFocusColor = System.Drawing.Color.White
        Me.CmbWitness1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbWitness1.ForeColor = System.Drawing.Color.Black
        Me.CmbWitness1.FormattingEnabled = True
        Me.CmbWitness1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.CmbWitness1.Location = New System.Drawing.Point(152, 18)
        Me.CmbWitness1.Name = "CmbWitness1"
        Me.CmbWitness1.Size = New System.Drawing.Size(320, 27)
        Me.CmbWitness1.TabIndex = 0
        '
        'CmbWitness2
        '
        Me.CmbWitness2.BackColor = System.Drawing.Color.White
        Me.CmbWitness2.BackFocusColor = System.Drawing.Color.White
        Me.CmbWitness2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbWitness2.ForeColor = System.Drawing.Color.Black
        Me.CmbWitness2.FormattingEnabled = True
        Me.CmbWitness2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.CmbWitness2.Location = New System.Drawing.Point(152, 51)
        Me.CmbWitness2.Name = "CmbWitness2"
        Me.CmbWitness2.Size = New System.Drawing.Size(320, 27)
        Me.CmbWitness2.TabIndex = 1
        '
        'AcceptAddWitness
        '
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(514, 172)
        Me.Controls.Add(Me.PnlInput)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSet)
        Me.MinimizeBox = False
        Me.Name = "AcceptAddWitness"
        Me.Text = "投票立会人登録"
        Me.PnlInput.ResumeLayout(False)
        Me.PnlInput.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' WithEvents is needed for the Handles clauses on BtnSet_Click and BtnCancel_Click to bind to
    ''' these buttons.
    ''' </summary>
    Friend WithEvents BtnSet As ControlBasisButton
    Friend WithEvents BtnCancel As ControlBasisButton
    Friend WithEvents PnlInput As CustomPanel
    Friend WithEvents LblHWitness1 As System.Windows.Forms.Label
    Friend WithEvents LblHWitness2 As System.Windows.Forms.Label
    Friend WithEvents CmbWitness1 As ControlBasisCombobox
    Friend WithEvents CmbWitness2 As ControlBasisCombobox
#End Region

End Class
