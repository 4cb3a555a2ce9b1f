''' <summary>
''' 商会帳票(署名簿の審査結果の帳票)の画面の準備と、閉じる・印刷開始・プレビュー・ファイル保存のボタン
''' </summary>
''' <remarks>
''' 照合事由(無効事由)は汎用マスタの ID 'MKJ00' の行(CodeI 照合のコード、CodeS 略称、DataS 名称)で、
''' CodeI の順に照合事由のチェックボックス(最大２０)へ並べます。
''' </remarks>
Partial Public Class 商会帳票
    Inherits 帳票_Basis

    ''' <summary>照合事由の一覧を持つ汎用マスタの ID</summary>
    Private Const MUKOU_MASTER_ID As String = "MKJ00"

    ''' <summary>
    ''' 画面の準備(ボタン・入力欄の色、受付日の範囲、照合事由の一覧)
    ''' </summary>
    Private Sub 署名簿帳票_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Slot i of this array shows MukouData(i), so its twenty entries cap how many reasons can
        ' be offered as check boxes.
        Dim chkTaisho() As CheckBox = {_chkTaisho_0, _chkTaisho_1, _chkTaisho_2, _chkTaisho_3, _chkTaisho_4, _
                                       _chkTaisho_5, _chkTaisho_6, _chkTaisho_7, _chkTaisho_8, _chkTaisho_9, _
                                       _chkTaisho_10, _chkTaisho_11, _chkTaisho_12, _chkTaisho_13, _chkTaisho_14, _
                                       _chkTaisho_15, _chkTaisho_16, _chkTaisho_17, _chkTaisho_18, _chkTaisho_19}
        Dim DT As DataTable
        Dim i As Integer

        '**** ボタン色、フォーカス色設定 ****
        If Me.Owner IsNot Nothing Then
            ' Focus colors are set only when the form was opened with an owner; without one the
            ' controls keep their existing colors.
            SetFocusBtnColor(Command1, 0)
            SetFocusBtnColor(_Command2_0, 0)
            SetFocusBtnColor(_Command2_1, 0)
            SetFocusBtnColor(_Command2_2, 0)
            SetFocusTxtColor(_i_day_0, 0)
            SetFocusTxtColor(_i_day_1, 0)
        End If

        '**** エラーメッセージ処理初期化 ****
        InitializeErrorBox(Me, AppGlobal.System)

        '**** 受付日(署名日)の範囲は今日 ****
        _i_day_0.Text = AppGlobal.Format.ToJP(Today, "gggy年M月d日")
        ' Both ends of the date range start at today, so the default extraction covers a single
        ' day.
        _i_day_1.Text = AppGlobal.Format.ToJP(Today, "gggy年M月d日")

        '**** 照合事由(チェックボックスの数まで) ****
        MySql = "SELECT CodeI, CodeS, DataS FROM 汎用マスタ WHERE ID = " & GetSqlStringValue(MUKOU_MASTER_ID) & " ORDER BY CodeI;"
        DT = AppGlobal.DB.GetDataTable(MySql)
        ' The array is sized to the smaller of the row count and the box count: 25 master rows
        ' give indexes 0 to 19, while no rows give ReDim MukouData(-1), an empty array whose upper
        ' bound is -1, so the copy loop is skipped.
        ReDim MukouData(Math.Min(DT.Rows.Count, chkTaisho.Length) - 1)
        For i = 0 To MukouData.GetUpperBound(0)
            MukouData(i).照合ID = DispString(DT.Rows(i).Item("CodeI"), 1, 0)
            MukouData(i).略称 = DispString(DT.Rows(i).Item("CodeS"), 1, 0)
            MukouData(i).名称 = DispString(DT.Rows(i).Item("DataS"), 1, 0)
        Next i
        DT.Dispose()

        ' 事由の無いチェックボックスは隠す(隠したものは抽出の条件にならない)
        For i = 0 To chkTaisho.GetUpperBound(0)
            ' With three reasons the upper bound is 2, so boxes 0 to 2 are shown with their names
            ' and boxes 3 to 19 are hidden.
            chkTaisho(i).Visible = (i <= MukouData.GetUpperBound(0))
            If chkTaisho(i).Visible Then
                chkTaisho(i).Text = MukouData(i).名称
            End If
        Next i
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 印刷開始(0)、プレビュー(1)、ファイル保存(2)。帳票種別のラジオボタンの帳票を作成する。
    ''' 事由別一覧は「有効署名のみ」のとき有効署名一覧になる。
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _Command2_0.Click, _Command2_1.Click, _Command2_2.Click
        ' The clicked button picks the mode: _Command2_1 gives preview, _Command2_2 sets the
        ' shared SaveMode field, and _Command2_0 leaves both false for printing.
        Dim PrevMode As Boolean = eventSender.Equals(_Command2_1)
        SaveMode = eventSender.Equals(_Command2_2)

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Disabling the form blocks further clicks while a report is built; the Finally block
        ' re-enables it on both success and failure.
        Me.Enabled = False
        Try
            ' 帳票の雛型を写して書き込む作業用フォルダ
            My.Computer.FileSystem.CreateDirectory(My.Application.Info.DirectoryPath & "\Work")

            ' The first checked branch wins, and the RadioButton2 test with chk_Yuko must come
            ' before the plain RadioButton2 test or the valid-signature list would never be
            ' reached; if no option is checked nothing is built.
            If RadioButton3.Checked Then
                rep_name = "審査結果内訳表"
                GetPrintData3(PrevMode)
            ElseIf RadioButton2.Checked And chk_Yuko.Checked Then
                rep_name = "有効署名一覧"
                GetPrintData2a(PrevMode)
            ElseIf RadioButton2.Checked Then
                rep_name = "無効一覧(事由別)"
                GetPrintData2(PrevMode)
            ElseIf RadioButton1.Checked Then
                rep_name = "無効一覧"
                GetPrintData6(PrevMode)
            ElseIf RadioButton4.Checked Then
                rep_name = "簿冊別署名数内訳"
                GetPrintData4(PrevMode)
            ElseIf RadioButton5.Checked Then
                rep_name = "保留一覧"
                GetPrintData5(PrevMode)
            End If
        Catch ex As Exception
            ShowErrorBox(AppGlobal.User, "帳票の作成中にエラーが発生しました。", ex, MySql)
        Finally
            Me.Enabled = True
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
