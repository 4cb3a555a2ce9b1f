''' <summary>
''' 拒否理由選択フォーム
''' </summary>
''' <remarks>
''' オーナーの拒否理由マスタ(Mst拒否理由コード)から選んだコードをオーナーの RejectCode に設定する。
''' キャンセルの場合、RejectCode は変更しない。
''' </remarks>
Public Class AcceptRejection
    Inherits FormBasis

    ''' <summary>
    ''' Owner that receives the chosen code. It stays Nothing when none was passed, and then
    ''' nothing is listed or written back.
    ''' </summary>
    Private mOwner As FormBasisAccept     'オーナーフォーム

#Region " Constructor & Destructor "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     コンストラクタ </summary>
    '''
    ''' <param name="frmOwner"> 受付画面(拒否理由マスタを持ち、RejectCode を受け取る) </param>
    ''' --------------------------------------------------------------------------------
    Public Sub New(ByRef frmOwner As FormBasisAccept)

        InitializeComponent()

        '親フォームの設定
        mOwner = frmOwner
        ' All owner reads are inside this block, so without an owner the list stays empty.
        If frmOwner IsNot Nothing Then
            Me.BackgroundImage = mOwner.BackgroundImage
            '選択できるコントロールの色設定
            LstRejection.ForeFocusColor = mOwner.ThemaSubForeColor
            LstRejection.BackFocusColor = mOwner.ThemaSubBackColor

            'ボタンの色設定
            BtnSet.BackColor = mOwner.ThemaSubBackColor
            ' The focus background equals the normal one, so a focused button changes only its
            ' fore colour.
            BtnSet.BackFocus = BtnSet.BackColor
            BtnSet.ForeFocusColor = mOwner.ThemaSubFocusColor

            BtnCancel.BackColor = mOwner.ThemaSubBackColor
            BtnCancel.BackFocus = BtnCancel.BackColor
            BtnCancel.ForeFocusColor = mOwner.ThemaSubFocusColor
            'パネル部分の枠線設定
            PnlInput.BorderColor = mOwner.ThemaColor

            '拒否理由マスタの一覧(項目の並びはマスタの並びと同じ)
            If mOwner.Mst拒否理由コード IsNot Nothing Then
                ' The master objects themselves are the list items, which is why BtnSet_Click can
                ' cast SelectedItem back to a CodeItemString.
                LstRejection.Items.AddRange(mOwner.Mst拒否理由コード)
                ' A code already held by the owner is selected again.
                Dim i As Integer
                ' List index i matches master index i because AddRange keeps the order. The first
                ' equal code wins: for codes A, B, C and a held code B, item 1 is selected. With
                ' no match, nothing is selected.
                For i = 0 To mOwner.Mst拒否理由コード.Length - 1
                    If mOwner.Mst拒否理由コード(i).Code.Equals(mOwner.RejectCode) Then
                        LstRejection.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
        End If

        ' Confirming is possible only when an owner exists to receive the code.
        BtnSet.Enabled = (mOwner IsNot Nothing)
    End Sub
#End Region

#Region " Form Events "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     キャンセルボタンクリックイベント </summary>
    '''
    ''' <remarks>
    '''     オーナーの RejectCode は変更せずに、このフォームを閉じる </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     設定ボタンクリックイベント </summary>
    '''
    ''' <remarks>
    '''     選択された拒否理由のコードをオーナーの RejectCode に設定して閉じる </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BtnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSet.Click
        If mOwner IsNot Nothing Then
            ' SelectedIndex is -1 when nothing is chosen. The message is shown, focus returns to
            ' the list and the form stays open.
            If LstRejection.SelectedIndex < 0 Then
                Me.ShowInformationBox(Me, "拒否理由を選択してください。")
                LstRejection.Select()
                Exit Sub
            End If
            ' Only the code is passed back, not the item.
            mOwner.RejectCode = CType(LstRejection.SelectedItem, CodeItemString).Code
        End If

        ' Also reached without an owner, and then nothing is written.
        Me.Close()
    End Sub
#End Region

#Region " Controls "
    Private Sub InitializeComponent()
        Me.BtnSet = New ValroVio.ControlBasisButton()
        Me.BtnCancel = New ValroVio.ControlBasisButton()
        Me.PnlInput = New ValroVio.CustomPanel()
        Me.LblHRejection = New System.Windows.Forms.Label()
        Me.LstRejection = New ValroVio.ControlBasisListbox()
        Me.PnlInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSet
        '
        Me.BtnSet.FocusFont = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSet.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSet.Location = New System.Drawing.Point(12, 226)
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
        Me.BtnCancel.Location = New System.Drawing.Point(389, 226)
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
        Me.PnlInput.Controls.Add(Me.LstRejection)
        Me.PnlInput.Controls.Add(Me.LblHRejection)
        Me.PnlInput.Location = New System.Drawing.Point(12, 12)
        Me.PnlInput.Name = "PnlInput"
        Me.PnlInput.Size = New System.Drawing.Size(490, 197)
        Me.PnlInput.TabIndex = 0
        '
        'LblHRejection
        '
        Me.LblHRejection.AutoSize = True
        Me.LblHRejection.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblHRejection.Location = New System.Drawing.Point(15, 23)
        Me.LblHRejection.Name = "LblHRejection"
        Me.LblHRejection.Size = New System.Drawing.Size(72, 16)
        Me.LblHRejection.TabIndex = 1
        Me.LblHRejection.Text = "拒否理由"
        '
        'LstRejection
        '
        Me.LstRejection.BackColor = System.Drawing.Color.White
        Me.LstRejection.BackFocusColor = System.Drawing.Color.White
        Me.LstRejection.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LstRejection.ForeColor = System.Drawing.Color.Black
        Me.LstRejection.IntegralHeight = False
        Me.LstRejection.Location = New System.Drawing.Point(152, 18)
        Me.LstRejection.Name = "LstRejection"
        Me.LstRejection.Size = New System.Drawing.Size(320, 160)
        Me.LstRejection.TabIndex = 0
        '
        'AcceptRejection
        '
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(514, 275)
        Me.Controls.Add(Me.PnlInput)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnSet)
        Me.MinimizeBox = False
        Me.Name = "AcceptRejection"
        Me.Text = "拒否理由"
        Me.PnlInput.ResumeLayout(False)
        Me.PnlInput.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' WithEvents lets the Handles clauses of the two click handlers bind to these buttons.
    ''' </summary>
    Friend WithEvents BtnSet As ControlBasisButton
    Friend WithEvents BtnCancel As ControlBasisButton
    Friend WithEvents PnlInput As CustomPanel
    Friend WithEvents LblHRejection As System.Windows.Forms.Label
    Friend WithEvents LstRejection As ControlBasisListbox
#End Region

End Class
