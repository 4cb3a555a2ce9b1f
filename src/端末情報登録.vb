' Shows and edits the stored settings of each terminal, and switches which terminal's settings
' this machine uses. Form_Load hides the input panels that do not apply to the current election
' mode, closes the gaps and shrinks the form, then leaves it disabled with a wait cursor.
' Form_Shown fills the combo boxes from master tables and reads every terminal's TerminalSetting
' into mSettings, then selects the machine's own terminal. mSettings is kept index-aligned with
' CmbTerminal's items, and every display goes through showSetting. Editing runs through BtnEdit
' and then either BtnUpdate, which validates with getInputValues, saves and refreshes the cache,
' or BtnCancel, while mEnabled blocks the handlers after any failed load.
Imports System.Collections
Imports System.Data
Imports System.Drawing.Printing
Public Class 端末情報登録
    Inherits 設定_Basis
    '********************************************************************************
    'クラス名          ：端末情報登録
    '
    '機能
    '       ：端末の情報を設定する
    '
    '作成
    '       ：2008/07/06
    '********************************************************************************
    '(変数)
    Private Const DEFAULT_OATH_LABEL_REPRESENT As String = "宣誓書等"
    ''' <summary>
    ''' Set to False by a failed load in Form_Shown, a failed read in BtnSet_Click or a failed
    ''' reload in BtnUpdate_Click; handlers that check it then return at once.
    ''' </summary>
    Private mEnabled As Boolean  '初期処理が成功して使用できる状態かどうか

    ''' <summary>
    ''' Cache of TerminalSetting objects, one per CmbTerminal item and in the same order, so
    ''' mSettings(i) belongs to CmbTerminal.Items(i); every lookup uses CmbTerminal.SelectedIndex
    ''' directly as the index into this list.
    ''' </summary>
    Private mSettings As ArrayList

#Region " フォーム全般のイベント "

    '-----------------------------------------------------------------------------------
    'メソッド名    ：Form_FormClosed
    '
    '機能：フォームが閉じられた後の終了処理を行う(プロジェクトのプロパティで終了
    '      処理をほかで行うようにしているので注意すること)
    '
    '作成
    '       ：10/08/12
    '-----------------------------------------------------------------------------------
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'コンボボックスを解放
        CmbTerminal.Items.Clear()
        CmbPollCode.Items.Clear()
        CmbAcceptPlaceCode.Items.Clear()
        CmbLabelLayoutAbsent.Items.Clear()
        CmbLabelLayoutBefore.Items.Clear()
        CmbAcceptRestrictBefore.Items.Clear()
        CmbPrinterName.Items.Clear()
        CmbmLabelPrinterName.Items.Clear()

        'テーブルキャッシュをクリアする
        mSettings.Clear()
        ' After this mSettings is Nothing; only Form_Load creates it again.
        mSettings = Nothing

    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'フォーム初期化

        Me.InitializeErrorBox(Me, AppGlobal.System)

        '使用可能フラグ
        mEnabled = True

        ' Created empty here; Form_Shown fills it through setMastorDataCombobox.
        mSettings = New ArrayList()

        'このコンピューター名を表示
        LblComputer.Text = SystemInformation.ComputerName
        ' LblComputer shows the real machine name and LblUseTerminal the terminal whose settings
        ' AppGlobal.Terminal holds; the two differ once BtnSet_Click has switched terminals.
        LblUseTerminal.Text = AppGlobal.Terminal.ComputerName

        'コンボボックス初期化
        CmbTerminal.SelectedIndex = -1
        CmbTerminal.Items.Clear()

        'テーブルキャッシュを初期化
        mSettings.Clear()

        'パネル初期化
        Me.clearControl(Me.PnlEditExecute, True)
        Me.clearControl(Me.PnlEditAcceptPlace, True)
        Me.clearControl(Me.PnlEditAbsent, True)
        Me.clearControl(Me.PnlEditBefore, True)
        Me.clearControl(Me.PnlEditPrinter, True)

        '選挙執行方式を取得
        Dim blnSystemBefore As Boolean = False
        ' With no system object the mode stays False, which shows the election-day panel and hides
        ' the absentee and early-vote panels and the label-printer input.
        If Not AppGlobal.System Is Nothing Then
            blnSystemBefore = AppGlobal.System.SystemBefore
        End If

        '未使用コントロールの調整
        Me.BtnSet.Visible = False
        Dim pnlTmp As Panel() = New Panel() {Me.PnlEditExecute, Me.PnlEditAcceptPlace, Me.PnlEditAbsent, _
                                             Me.PnlEditBefore, Me.PnlEditPrinter, Me.PnlButton}
        ' intSubtract totals the pixels removed from all panels, so the form can be shortened by
        ' the same amount after the loop.
        Dim intSubtract As Integer = 0
        Dim intEditHeight As Integer
        Dim intCntTop As Integer
        ' Worked example with SystemBefore False and tops Execute 0, AcceptPlace 60, Absent 120,
        ' Before 220, Printer 320, Button 400: Absent is hidden, so 220-120=100 is removed and the
        ' later tops become 120, 220, 300; Before is hidden, so a further 100 is removed and they
        ' become 120, 200; Printer stays visible but loses its label-printer part, for example
        ' 80-50=30, so Button ends at 170 and the form shrinks by 230.
        For intCnt As Integer = 0 To pnlTmp.Length - 1
            intEditHeight = 0
            If pnlTmp(intCnt).Equals(Me.PnlEditExecute) Then
                '当日投票受付パネル
                '非使用状態の実行方式に対応した入力パネルを不可視にする
                pnlTmp(intCnt).Visible = Not blnSystemBefore
            ElseIf pnlTmp(intCnt).Equals(Me.PnlEditAbsent) Then
                '不在者投票交付受付パネル
                '非使用状態の実行方式に対応した入力パネルを不可視にする
                pnlTmp(intCnt).Visible = blnSystemBefore

            ElseIf pnlTmp(intCnt).Equals(Me.PnlEditBefore) Then
                '期日前投票受付パネル
                '非使用状態の実行方式に対応した入力パネルを不可視にする
                pnlTmp(intCnt).Visible = blnSystemBefore

            ElseIf pnlTmp(intCnt).Equals(Me.PnlEditPrinter) Then
                'プリンター選択パネル
                'ラベルの印刷先プリンタ名ラベルの表示を変更
                Me.LblHLabelPrinterName.Visible = blnSystemBefore
                '入力パネル内コントロールの表示を変更
                Me.CmbmLabelPrinterName.Visible = Me.LblHLabelPrinterName.Visible
                If Not Me.CmbmLabelPrinterName.Visible Then
                    ' The panel is cut off at the label-printer combo's top. The panel itself
                    ' stays visible, so only this trimmed amount, not the full gap, is what the
                    ' later panels move up by.
                    intEditHeight = Me.PnlEditPrinter.Height - Me.CmbmLabelPrinterName.Top
                    '入力パネルを設定する
                    Me.PnlEditPrinter.Height = Me.CmbmLabelPrinterName.Top
                End If
            End If
            '不可視コントロールを確認・入力パネル高さ取得
            If Not pnlTmp(intCnt).Visible Then
                ' A hidden last panel has no following panel to measure against, so its own height
                ' is removed instead.
                If intCnt = pnlTmp.Length - 1 Then
                    '入力パネルの高さを取得
                    intEditHeight = pnlTmp(intCnt).Height
                Else
                    '-不可視コントロールのため、下に続くコントロールの高さを取得
                    intEditHeight = pnlTmp(intCnt + 1).Top - pnlTmp(intCnt).Top
                End If
            End If
            '入力パネルを削る場合
            If intEditHeight > 0 Then
                '下に続く入力パネルの位置を移動する
                For intCntTop = intCnt + 1 To pnlTmp.Length - 1
                    ' Later tops are moved in place. When consecutive panels are hidden, each gap
                    ' is therefore measured from positions that have already moved up.
                    pnlTmp(intCntTop).Top = pnlTmp(intCntTop).Top - intEditHeight
                Next
            End If

            '高さを加算
            intSubtract = intSubtract + intEditHeight
        Next
        If intSubtract > 0 Then
            Me.Height = Me.Height - intSubtract
        End If
        pnlTmp = Nothing

        '入力コントロール使用不可
        Me.Enabled = False

        'カーソルを砂時計に変更
        Me.Cursor = Cursors.WaitCursor
        ' The form stays disabled with a wait cursor until Form_Shown has loaded its data. While
        ' Me.Enabled is False, CmbTerminal_SelectedIndexChanged ignores any selection set in code.
        Me.UseWaitCursor = True

    End Sub
    ''' <summary>
    ''' Loading runs here, after the form is on screen. The order matters: setMastorDataCombobox
    ''' fills CmbTerminal and mSettings together, then the current terminal is selected, then
    ''' showSetting is called directly, because the selection-changed handler is suppressed while
    ''' the form is disabled.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'フォーム初期化

        'コンボボックスデータセット
        mEnabled = Me.setMastorDataCombobox()

        '現在のコンピューター名を取得
        Dim strComputerName As String = AppGlobal.Terminal.ComputerName.Trim.ToUpper

        '初期値をセット
        Dim intCnt As Integer
        ' The match is exact and case-sensitive against the trimmed, upper-cased name of the
        ' terminal in use; for example ' pc01 ' is looked for as 'PC01'.
        CmbTerminal.SelectedIndex = -1
        For intCnt = 0 To CmbTerminal.Items.Count - 1
            If DirectCast(CmbTerminal.Items.Item(intCnt), CodeItemString).Code.Equals(strComputerName) Then
                CmbTerminal.SelectedIndex = intCnt
                Exit For
            End If
        Next
        ' The fallback item gets the trimmed name as its text and the upper-cased name as its
        ' code. It is appended last, so it sits at index Items.Count - 1 for the fetch below.
        If CmbTerminal.SelectedIndex < 0 Then
            'オーソドックスに端末は存在する前提でプログラムされているが、存在しなかった場合追加は行う
            CmbTerminal.Items.Add(New CodeItemString(AppGlobal.Terminal.ComputerName.Trim(), strComputerName))
        End If

        'フォームの利用が可能な場合設定を取得
        If mEnabled AndAlso CmbTerminal.SelectedIndex < 0 Then
            ' Alignment with mSettings holds because the new setting is appended to the cache
            ' before the appended combo item is selected. If setMastorDataCombobox failed,
            ' mEnabled is already False, this block is skipped and the appended item stays
            ' unselected.
            Try
                '取得できなかった場合エラー
                Dim tmlSetting = New TerminalSetting()
                tmlSetting.GetSetting(AppGlobal.DB, strComputerName)
                mSettings.Add(tmlSetting)
                CmbTerminal.SelectedIndex = CmbTerminal.Items.Count - 1
            Catch exp As Exception
                Me.ShowErrorBox(AppGlobal.User, "端末設定の取得中にエラーが発生しました。", exp)
                mEnabled = False
            End Try
        End If

        '表示
        If mEnabled Then
            ' SelectedIndex is non-negative here whenever mEnabled is still True: either a match
            ' was found, or the fetch above succeeded and selected the appended item.
            Me.showSetting(DirectCast(mSettings.Item(CmbTerminal.SelectedIndex), TerminalSetting))
        End If

        'コンボボックス初期化の後なので注意!編集系
        Dim blnEnab As Boolean = (mEnabled And CmbTerminal.SelectedIndex >= 0)
        ' Switching and editing stay off when loading failed or nothing is selected. Update and
        ' Cancel only become active through BtnEdit.
        BtnSet.Enabled = blnEnab
        BtnEdit.Enabled = blnEnab
        BtnUpdate.Enabled = False
        BtnCancel.Enabled = False
        Me.setEditPanelEnabled(False)

        'カーソルをデフォルトに
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

        '入力コントロール使用可能
        Me.Enabled = True

    End Sub
    ''' <summary>
    ''' BtnSet appears only while Ctrl and Shift are both held. Form_KeyUp hides it as soon as
    ''' either key is released, so it can be clicked only with both keys down.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '全般のキーイベント 端末設定ボタン可視化

        'Ctrl + Shift が押された場合端末設定ボタンを表示する
        If e.Control AndAlso e.Shift Then
            Me.BtnSet.Visible = True
        End If

    End Sub
    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        '全般のキーイベント 端末設定ボタン不可視化

        'Ctrl か Shift が離された場合端末設定ボタンを隠す
        If Not e.Control Or Not e.Shift Then
            BtnSet.Visible = False
        End If

    End Sub

#End Region

#Region " ボタンイベント "

    '-----------------------------------------------------------------------------------
    'メソッド名    ：BtnSet_Click
    '
    '機能：選択した端末の情報をシステムにセットする
    '
    '作成
    '       ：2008/07/02
    '-----------------------------------------------------------------------------------
    Private Sub BtnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSet.Click

        'フォーム初期化段階でエラーか否か
        If Not mEnabled Then
            Exit Sub
        End If

        '選択チェック
        If CmbTerminal.SelectedIndex < 0 Then
            Me.showInformationBox(Me, "端末名を選択してください。")
            Me.CmbTerminal.Select()
            Exit Sub
        End If
        ' The code identifies the terminal, not the display text; for the fallback item from
        ' Form_Shown the code is the upper-cased computer name.
        Dim strComputer As String = DirectCast(CmbTerminal.SelectedItem, CodeItemString).Code

        '設定の取得開始
        Me.Enabled = False

        ' This reads the setting fresh from the database into the shared AppGlobal.Terminal
        ' object, not into the mSettings cache. This form also reads that object for
        ' LblUseTerminal and in BtnUpdate_Click.
        Try
            '設定を取得
            AppGlobal.Terminal.GetSetting(AppGlobal.DB, strComputer)
        Catch exp As Exception
            ' After a failed read mEnabled is False, so nothing is displayed and the form closes
            ' below.
            Me.ShowErrorBox(AppGlobal.User, "端末設定の取得中にエラーが発生しました。↓" + My.Resources.Title + "を一旦終了してください。", exp)
            mEnabled = False
        End Try

        '設定の取得終了
        Me.Enabled = True

        '表示
        If mEnabled Then
            ' The global object is displayed instead of the cache entry, so the panels show
            ' exactly what was just read.
            Me.showSetting(AppGlobal.Terminal)
        End If

        'エラー画面終了
        If Not mEnabled Then
            Me.Close()
            Exit Sub
        End If

        '完了
        Me.showInformationBox(Me, "端末設定を切り替えました。")
        Me.LblUseTerminal.Text = AppGlobal.Terminal.ComputerName
        '設定を行う端末としての動作は不要と考え不可視に更新した
        Me.BtnSet.Visible = False

    End Sub
    ''' <summary>
    ''' Enters edit mode. The terminal selector and the switch, edit and connection buttons are
    ''' locked, so the selection, and with it the mSettings index used by BtnUpdate and BtnCancel,
    ''' cannot change until editing ends.
    ''' </summary>
    Private Sub BtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEdit.Click
        '-----------------------------------------------------------------------------------
        'メソッド名    ：BtnEdit_Click
        '
        '機能：選択した端末の情報を編集のためにパネルに表示する
        '
        '作成
        '       ：2008/07/02
        '-----------------------------------------------------------------------------------

        'フォーム初期化段階でエラーか否か
        If Not mEnabled Then
            Exit Sub
        End If

        '選択チェック
        If CmbTerminal.SelectedIndex < 0 Then
            Me.showInformationBox(Me, "端末名を選択してください。")
            Me.CmbTerminal.Select()
            Exit Sub
        End If

        'フォーム使用コントロール使用不可
        CmbTerminal.Enabled = False
        BtnEdit.Enabled = False
        BtnSet.Enabled = False
        BtnSetConnect.Enabled = False

        '表示
        Me.showSetting(DirectCast(mSettings.Item(CmbTerminal.SelectedIndex), TerminalSetting))

        '編集コントロール使用可能
        Me.setEditPanelEnabled(True)
        BtnUpdate.Enabled = True
        BtnCancel.Enabled = True

        ' Focus goes to the poll-code combo when its panel is visible, which Form_Load makes the
        ' case when SystemBefore is False; otherwise it goes to the accept-place combo.
        If CmbPollCode.Parent.Visible() Then
            CmbPollCode.Select()
        Else
            CmbAcceptPlaceCode.Select()
        End If

    End Sub
    Private Sub BtnSetConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSetConnect.Click
        '-----------------------------------------------------------------------------------
        'メソッド名    ：BtnSetConnect_Click
        '
        '機能：端末の接続に関する項目を編集する画面を表示する
        '
        '作成
        '       ：2008/07/02
        '-----------------------------------------------------------------------------------

        '接続設定編集画面を表示する
        Dim frmManiSetConnect = New 端末情報登録_接続設定()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly after it returns.
        frmManiSetConnect.ShowDialog(Me)
        If Not frmManiSetConnect.IsDisposed Then
            frmManiSetConnect.Dispose()
        End If
        frmManiSetConnect = Nothing

    End Sub
    ''' <summary>
    ''' The edited values are saved in steps. A new object is read from the database for the
    ''' selected code, the screen values are copied onto it, it is saved, and it then replaces the
    ''' entry in mSettings at the selected index.
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        '-----------------------------------------------------------------------------------
        'メソッド名    ：BtnUpdate_Click
        '
        '機能：選択した端末を更新する
        '
        '作成
        '       ：2008/07/02
        '-----------------------------------------------------------------------------------
        Dim blnResult As Boolean
        Dim strUpdateID As String
        Dim tmlSetting As TerminalSetting

        'フォーム初期化段階でエラーか否か
        If Not mEnabled Then
            Exit Sub
        End If

        '選択チェック
        If CmbTerminal.SelectedIndex < 0 Then
            Me.showInformationBox(Me, "端末名を選択してください。")
            Me.CmbTerminal.Select()
            Exit Sub
        End If
        ' A separate copy is read from the database and edited, and it replaces the cached entry
        ' only after it has been saved.
        tmlSetting = New TerminalSetting()
        Try
            tmlSetting.GetSetting(AppGlobal.DB, DirectCast(CmbTerminal.SelectedItem, CodeItemString).Code)
        Catch exp As Exception
            Me.ShowErrorBox(AppGlobal.User, "端末設定の取得中にエラーが発生しました。", exp)
            Exit Sub
        End Try

        '画面から入力値を取得
        If Not Me.getInputValues(tmlSetting) Then
            ' getInputValues has already shown the message and focused the control at fault. The
            ' unsaved object is dropped, so the cache is untouched and edit mode stays active for
            ' a correction.
            Exit Sub
        End If

        ' The form stays locked with a wait cursor through the save and any reload. Every path
        ' past this point reaches the re-enable at the end.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        '設定を保存する
        blnResult = True
        Try
            ' The key passed to SaveSetting is the ComputerName held by the setting object itself,
            ' not the combo code.
            tmlSetting.SaveSetting(AppGlobal.DB, tmlSetting.ComputerName, AppGlobal.User)
        Catch exp As Exception
            Me.ShowErrorBox(AppGlobal.User, "設定の更新中にエラーが発生しました。", exp)
            ' On a failed save the buttons below are not reset, so the form stays in edit mode
            ' with the user's input intact for another attempt.
            blnResult = False
        End Try

        If blnResult Then
            mSettings.Item(CmbTerminal.SelectedIndex) = tmlSetting
            '更新ID
            strUpdateID = AppGlobal.Terminal.ComputerName.ToUpper
            ' Both names are upper-cased before comparing, so saving 'pc01' while 'PC01' is in use
            ' also reloads AppGlobal.Terminal. Saving any other terminal only updates the cache.
            If tmlSetting.ComputerName.ToUpper.Equals(strUpdateID) Then
                'このターミナルの設定が更新されたので再取得する
                Try
                    AppGlobal.Terminal.GetSetting(AppGlobal.DB, strUpdateID)
                Catch exp As Exception
                    Me.ShowErrorBox(AppGlobal.User, "端末設定の取得中にエラーが発生しました。↓" + My.Resources.Title + "を一旦終了してください。", exp)
                    ' A failed reload sets mEnabled False. The save itself succeeded, so the
                    ' success message and button reset below still run, but later handlers that
                    ' check mEnabled return early.
                    mEnabled = False
                End Try
            End If
        End If

        If blnResult Then
            Me.showInformationBox(Me, "端末設定を保存しました。")
            Me.setEditPanelEnabled(False)
            BtnUpdate.Enabled = False
            BtnCancel.Enabled = False
            CmbTerminal.Enabled = True
            BtnEdit.Enabled = True
            BtnSet.Enabled = True
            BtnSetConnect.Enabled = True
        End If

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. The cached setting for the selected terminal is
    ''' redisplayed, which overwrites any edits still in the panels.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        '-----------------------------------------------------------------------------------
        'メソッド名    ：BtnCancel_Click
        '
        '機能：登録の編集をキャンセルする
        '
        '作成
        '       ：2008/07/25
        '-----------------------------------------------------------------------------------

        'フォーム初期化段階でエラーか否か
        If Not mEnabled Then
            Exit Sub
        End If

        '編集コントロール使用不可
        Me.setEditPanelEnabled(False)
        BtnUpdate.Enabled = False
        BtnCancel.Enabled = False

        If CmbTerminal.SelectedIndex >= 0 Then
            '表示
            Me.showSetting(DirectCast(mSettings.Item(CmbTerminal.SelectedIndex), TerminalSetting))
        End If

        CmbTerminal.Enabled = True
        BtnEdit.Enabled = True
        BtnSet.Enabled = True
        BtnSetConnect.Enabled = True

    End Sub
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        '-----------------------------------------------------------------------------------
        'メソッド名    ：BtnClose_Click
        '
        '機能：閉じる
        '
        '作成
        '       ：2008/07/02
        '-----------------------------------------------------------------------------------
        Me.Close()

    End Sub

#End Region

#Region " イベント"

    ''' <summary>
    ''' The Tag holds the early-vote oath radio whose Tag is 0, stored there by showSetting. Until
    ''' showSetting has run, the Tag is Nothing and this handler does nothing.
    ''' </summary>
    Private Sub ChkPrintLabelBefore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPrintLabelBefore.CheckedChanged
        '-----------------------------------------------------------------------------------
        'メソッド名    ：ChkPrintLabelBefore_CheckedChanged
        '
        '機能：ラベラ出力の有無に合わせて「発行しない」の選択可否を切り替える
        '
        '作成
        '       ：2010/09/14
        '-----------------------------------------------------------------------------------

        If ChkPrintLabelBefore.Tag IsNot Nothing Then
            If TypeOf ChkPrintLabelBefore.Tag Is RadioButton Then
                Dim rdo As RadioButton = DirectCast(ChkPrintLabelBefore.Tag, RadioButton)
                If ChkPrintLabelBefore.Checked Then
                    'ラベラ出力を行う場合「発行しない」は選択できないので解除して使用不可にする
                    rdo.Checked = False
                    rdo.Enabled = False
                Else
                    ' Unchecking re-enables that radio but does not check it again, so another
                    ' choice may be needed before getInputValues accepts the panel.
                    rdo.Enabled = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both guards matter. mEnabled stops any display after a failed load, and Me.Enabled is False
    ''' while Form_Shown, BtnSet_Click and BtnUpdate_Click run, so selections set in code there do
    ''' not call showSetting.
    ''' </summary>
    Private Sub CmbTerminal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbTerminal.SelectedIndexChanged
        '-----------------------------------------------------------------------------------
        'メソッド名    ：CmbTerminal_SelectedIndexChanged
        '
        '機能：選択された端末の設定を表示する
        '
        '作成
        '       ：2008/07/02
        '-----------------------------------------------------------------------------------

        'フォーム初期化段階でエラーか否か
        If Not mEnabled Then
            Exit Sub
        End If

        'フォームが使用可能な状況か否か
        If Not Me.Enabled Then
            Exit Sub
        End If

        '表示
        If CmbTerminal.SelectedIndex < 0 Then
            ' With no terminal selected every panel is cleared, because showSetting returns
            ' straight after clearing when given Nothing.
            Me.showSetting(Nothing)
        Else
            Me.showSetting(DirectCast(mSettings.Item(CmbTerminal.SelectedIndex), TerminalSetting))
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all nine oath radios. It acts only for a radio whose Tag parses to 2, and
    ''' it runs both when that radio becomes checked and when it is unchecked.
    ''' </summary>
    Private Sub RdoPrintOathLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        RdoPrintOathLabelAbsentS0.CheckedChanged, RdoPrintOathLabelAbsentS1.CheckedChanged, RdoPrintOathLabelAbsentS2.CheckedChanged, _
        RdoPrintOathLabelAbsent0.CheckedChanged, RdoPrintOathLabelAbsent1.CheckedChanged, RdoPrintOathLabelAbsent2.CheckedChanged, _
        RdoPrintOathLabelBefore0.CheckedChanged, RdoPrintOathLabelBefore1.CheckedChanged, RdoPrintOathLabelBefore2.CheckedChanged
        '-----------------------------------------------------------------------------------
        'メソッド名    ：RdoPrintOathLabel_CheckedChanged
        '
        '機能：期日前投票受付・不在者投票の宣誓書等の表示ラベル代表発行が選択されたときに
        '      設定する略式呼称を切り替える
        '
        '作成
        '       ：2014/01/14
        '-----------------------------------------------------------------------------------

        ' イベント発生元オブジェクトからコントロールを取り出す。
        Dim rdoTarget As RadioButton = DirectCast(sender, RadioButton)

        '選択が有効になったとき、略式呼称欄を有効にする。

        '発行方法の数値を求める
        Dim intVal As Integer = AppGlobal.Format.ParseInteger(rdoTarget.Tag.ToString)
        If intVal <> 2 Then Exit Sub

        '発行方法がONの状態なら入力欄有効
        Dim blnRdo As Boolean = rdoTarget.Checked

        '略式呼称の文字を取得する
        Dim txtLabel As ControlBasisTextbox = Nothing
        ' The text box is found by name. The radio's parent panel carries the box's name in its
        ' Tag, and the box sits in that panel's parent. Controls(name) gives Nothing when no
        ' control has that name.
        txtLabel = DirectCast(rdoTarget.Parent.Parent.Controls(rdoTarget.Parent.Tag.ToString), ControlBasisTextbox)
        ' The default text is inserted only when the radio becomes checked and the box is blank
        ' after trimming. Unchecking disables the box but keeps its text.
        If (blnRdo And Not txtLabel Is Nothing) AndAlso (txtLabel.Text.Trim.Length < 1) Then
            'ラベル発行を行うが、略式呼称が設定されていない場合規定値を設定し入力を助ける
            txtLabel.Text = DEFAULT_OATH_LABEL_REPRESENT
        End If

        txtLabel.Enabled = blnRdo
        txtLabel = Nothing

    End Sub

#End Region

#Region " メソッド "

    '-----------------------------------------------------------------------------------
    'メソッド名    ：clearControl
    '
    '機能  コントロールの内容を初期化
    '        :ctlContainer 初期化するコントロールを格納しているコンテナ
    '        :bolClearAll コンボボックスのアイテムをクリアするか否か
    '        :
    '作成
    '       ：2008/07/25
    '-----------------------------------------------------------------------------------
    Private Sub clearControl(ByRef ctlContainer As Control, ByRef bolClearAll As Boolean)
        Dim intCnt As Integer
        Dim ctlClear As Control
        Dim typClear As Type
        ' Types are compared exactly with Is, so a control of a class derived from a listed type
        ' is left alone. Only plain Panel and GroupBox containers are searched recursively.
        For intCnt = 0 To ctlContainer.Controls.Count - 1
            ctlClear = ctlContainer.Controls.Item(intCnt)
            typClear = ctlClear.GetType()
            If typClear Is GetType(ControlBasisCombobox) Then
                Dim cmbClear As ControlBasisCombobox = DirectCast(ctlClear, ControlBasisCombobox)
                cmbClear.SelectedIndex = -1
                ' With bolClearAll False, as in showSetting, the loaded lists stay and only the
                ' selection is reset. Form_Load passes True before the lists are filled.
                If bolClearAll Then
                    cmbClear.Items.Clear()
                End If
            ElseIf typClear Is GetType(ControlBasisTextbox) Then
                DirectCast(ctlClear, ControlBasisTextbox).Text = String.Empty
            ElseIf typClear Is GetType(ControlBasisTextboxDate) Then
                DirectCast(ctlClear, ControlBasisTextboxDate).Text = String.Empty
            ElseIf typClear Is GetType(ControlBasisTextboxNumberOnly) Then
                DirectCast(ctlClear, ControlBasisTextboxNumberOnly).Text = String.Empty
            ElseIf typClear Is GetType(ControlBasisTextboxCodeOnly) Then
                DirectCast(ctlClear, ControlBasisTextboxCodeOnly).Text = String.Empty
            ElseIf typClear Is GetType(CheckBox) Then
                ' Changing a checked box to False raises its CheckedChanged event. When the box
                ' reached here is ChkPrintLabelBefore, its handler re-enables the radio held in
                ' its Tag.
                DirectCast(ctlClear, CheckBox).Checked = False
            ElseIf typClear Is GetType(RadioButton) Then
                DirectCast(ctlClear, RadioButton).Checked = False
            ElseIf typClear Is GetType(Panel) Then
                clearControl(ctlClear, bolClearAll)
            ElseIf typClear Is GetType(GroupBox) Then
                clearControl(ctlClear, bolClearAll)
            End If
        Next intCnt
    End Sub

    '-----------------------------------------------------------------------------------
    'メソッド名    ：getInputValues 
    '
    '機能  画面からデータを取得する
    '        :Boolean():True:正常/False:エラー
    '        :setTerminal:終了時編集データが反映されている
    '作成
    '       ：2008/07/07
    '-----------------------------------------------------------------------------------
    Private Function getInputValues(ByRef setTerminal As TerminalSetting) As Boolean
        '発行方法が選択されているか否か
        Dim bol As Boolean

        '宣誓書ラベル発行方法の選択
        Dim intLbl As Integer
        ' Values are copied into setTerminal as each check passes. If a later check fails, the
        ' earlier fields are already changed on the object passed in.
        Dim rdoBfrOathLabel As RadioButton
        Dim intLblKind As OathLabelKind
        Dim rdoAbsentOathLabel As RadioButton
        Dim intLblAbsentS As Integer
        Dim rdoAbsentOathLabelS As RadioButton

        '当日投票受付時
        If Me.PnlEditExecute.Visible Then
            '当日投票

            '投票所選択
            If CmbPollCode.SelectedIndex < 0 Then
                ' Each section is checked only when its panel or control is visible, so fields of
                ' hidden sections keep the values read from the database. The first failure shows
                ' a message, focuses the control where there is one, and returns False.
                Me.showInformationBox(Me, "当日投票を受付する投票所を選択してください。")
                Me.CmbPollCode.Select()
                Return False
            Else
                setTerminal.PollsCode = DirectCast(CmbPollCode.SelectedItem, CodeItemString).Code
            End If

        End If
        '投票受付
        If Me.PnlEditAcceptPlace.Visible Then

            '受付場所選択
            If CmbAcceptPlaceCode.SelectedIndex < 0 Then
                ' An empty accept-place code is stored only when SystemBefore is False; when it is
                ' True a place must be chosen.
                If AppGlobal.System.SystemBefore Then
                    '期日前投票時の終了時は受付場所は選択必須
                    Me.showInformationBox(Me, "期日前・不在者投票を受付する投票所を選択してください。")
                    Me.CmbAcceptPlaceCode.Select()
                    Return False
                Else
                    '投票終了時はコード空白で処理を行う
                    setTerminal.AcceptPlaceCode = String.Empty
                End If
            Else
                setTerminal.AcceptPlaceCode = DirectCast(CmbAcceptPlaceCode.SelectedItem, CodeItemString).Code
            End If

        End If

        bol = True
        '不在者投票(投票終了時)
        If Me.ChkPrintLabelAbsent.Parent.Visible Then
            'ラベラ印刷を行うか否か
            setTerminal.PrintLabelAbsent = Me.ChkPrintLabelAbsent.Checked

            '代表発行時ラベル印刷方法
            bol = False
            ' Every control in this panel is cast to RadioButton, and the first checked one
            ' supplies its parsed Tag as the method number. If no radio is checked, validation
            ' fails.
            For intLbl = 0 To Me.PnlPrintOathLabelAbsent.Controls.Count - 1
                rdoAbsentOathLabel = DirectCast(Me.PnlPrintOathLabelAbsent.Controls.Item(intLbl), RadioButton)
                If rdoAbsentOathLabel.Checked Then
                    setTerminal.PrintOathLabelAbsent = AppGlobal.Format.ParseInteger(rdoAbsentOathLabel.Tag.ToString())
                    bol = True
                    Exit For
                End If
            Next
            If bol = False Then
                Me.showInformationBox(Me, "不在者投票交付受付時の宣誓書ラベルの発行方法を選択してください。")
                Return False
            End If

            '代表発行時ラベル印刷方法【選挙名】
            setTerminal.PrintOathLabelRepresentName = Me.TxtPrintOathLabelRepresentName.Text.Trim()

            'ラベラ印刷を行うか否か(施設一括受付)
            setTerminal.PrintLabelAbsentS = Me.ChkPrintLabelAbsentS.Checked

            '代表発行時ラベル印刷方法(施設一括受付)
            bol = False
            ' Same rule for the second absentee panel; both panels need a checked radio.
            For intLblAbsentS = 0 To Me.PnlPrintOathLabelAbsentS.Controls.Count - 1
                rdoAbsentOathLabelS = DirectCast(Me.PnlPrintOathLabelAbsentS.Controls.Item(intLblAbsentS), RadioButton)
                If rdoAbsentOathLabelS.Checked Then
                    setTerminal.PrintOathLabelAbsentS = AppGlobal.Format.ParseInteger(rdoAbsentOathLabelS.Tag.ToString())
                    bol = True
                    Exit For
                End If
            Next
            If bol = False Then
                Me.showInformationBox(Me, "不在者投票交付受付時の宣誓書ラベルの発行方法を選択してください。")
                Return False
            End If

            '代表発行時ラベル印刷方法【選挙名】(施設一括)
            setTerminal.PrintOathLabelRepresentNameS = Me.TxtPrintOathLabelRepresentNameS.Text.Trim()


            '不在者投票交付時に使用するレイアウト
            If Me.CmbLabelLayoutAbsent.SelectedIndex < 0 Then
                ' A layout is required only when ChkPrintLabelAbsent or ChkPrintLabelAbsentS is
                ' checked; otherwise an empty code is stored.
                If Me.ChkPrintLabelAbsent.Checked Or Me.ChkPrintLabelAbsentS.Checked Then
                    Me.showInformationBox(Me, "不在者交付受付時に使用するラベルのレイアウトを選択してください。")
                    Me.CmbLabelLayoutAbsent.Select()
                    Return False
                Else
                    setTerminal.LabelLayoutAbsent = String.Empty
                End If
            Else
                setTerminal.LabelLayoutAbsent = DirectCast(Me.CmbLabelLayoutAbsent.SelectedItem, CodeItemString).Code
            End If

        End If
        '期日前投票
        If Me.ChkCheckListBefore.Parent.Visible Then
            '名簿対照を行うか否か
            If Not Me.ChkCheckListBefore.Checked And Not Me.ChkAcceptVoteBefore.Checked Then
                ' At least one of the two boxes must be checked: both off fails, and either one on
                ' passes.
                Me.showInformationBox(Me, "少なくとも名簿対照か投票受付かのいずれかを選択してください。")
                Me.ChkCheckListBefore.Select()
                Return False
            Else
                setTerminal.CheckListBefore = Me.ChkCheckListBefore.Checked
                setTerminal.AcceptVoteBefore = Me.ChkAcceptVoteBefore.Checked
            End If

            '受付可能な選挙の指定方法
            If Me.CmbAcceptRestrictBefore.SelectedIndex < 0 Then
                Me.showInformationBox(Me, "受付できる選挙の指定状態を選択してください。")
                Me.CmbAcceptRestrictBefore.Select()
                Return False
            Else
                ' The stored value is the combo's integer code: an election ID, or
                ' Integer.MinValue for the first, unrestricted entry.
                setTerminal.AcceptRestrictBefore = DirectCast(Me.CmbAcceptRestrictBefore.SelectedItem, CodeItemInteger).Code
            End If

            'ラベラ印刷を行うか否か
            setTerminal.PrintLabelBefore = Me.ChkPrintLabelBefore.Checked

            '期日前投票時に受付時したときの宣誓書等のラベルの発行方法
            bol = False         '各ラジオがOFFになっている可能性を考慮し初期設定では発行しないを選択
            ' intLblKind starts at NONE and takes the value of the checked radio, so the layout
            ' check below knows which method was chosen.
            intLblKind = OathLabelKind.NONE
            For intLbl = 0 To Me.PnlPrintOathLabelBefore.Controls.Count - 1
                rdoBfrOathLabel = DirectCast(Me.PnlPrintOathLabelBefore.Controls.Item(intLbl), RadioButton)
                If rdoBfrOathLabel.Checked Then
                    '選択状態を取得
                    intLblKind = CType(AppGlobal.Format.ParseInteger(rdoBfrOathLabel.Tag.ToString()), OathLabelKind)
                    setTerminal.PrintOathLabelBefore = intLblKind
                    bol = True
                    Exit For
                End If
            Next
            If bol = False Then
                Me.showInformationBox(Me, "期日前投票受付時の宣誓書ラベルの発行方法を選択してください。")
                Return False
            End If

            '期日前投票時代表発行の場合に印刷する選挙の名称
            setTerminal.PrintOathLabelRepresentBefore = Me.TxtPrintOathLabelRepresentBefore.Text.Trim()

            '期日前投票時に使用するレイアウト
            If Me.CmbLabelLayoutBefore.SelectedIndex < 0 Then
                ' A layout may be left empty only when the chosen method is NONE; any other method
                ' needs one.
                If Not intLblKind = OathLabelKind.NONE Then
                    Me.showInformationBox(Me, "期日前投票受付時に使用するラベルのレイアウトを選択してください。")
                    Me.CmbLabelLayoutBefore.Select()
                    Return False
                Else
                    setTerminal.LabelLayoutBefore = String.Empty
                End If
            Else
                setTerminal.LabelLayoutBefore = DirectCast(Me.CmbLabelLayoutBefore.SelectedItem, CodeItemString).Code
            End If

        End If
        'プリンタ選択
        If Me.CmbPrinterName.Visible Then
            ' The first printer entry has an empty code, so choosing it stores an empty printer
            ' name, and that still counts as a selection here.
            If Me.CmbPrinterName.SelectedIndex < 0 Then
                Me.showInformationBox(Me, "通常の印刷に使用するプリンターを選択してください。")
                Me.CmbPrinterName.Select()
                Return False
            Else
                setTerminal.PrinterName = DirectCast(Me.CmbPrinterName.SelectedItem, CodeItemString).Code
            End If
        End If
        ' Form_Load makes this combo visible only when SystemBefore is True, so a label printer is
        ' required only in that mode.
        If Me.CmbmLabelPrinterName.Visible Then
            If Me.CmbmLabelPrinterName.SelectedIndex < 0 Then
                Me.showInformationBox(Me, "ラベルの印刷に使用するプリンターを選択してください。")
                Me.CmbmLabelPrinterName.Select()
                Return False
            Else
                setTerminal.LabelPrinterName = DirectCast(Me.CmbmLabelPrinterName.SelectedItem, CodeItemString).Code
            End If
        End If


        ' Every visible section has passed and setTerminal now holds the screen values.
        Return True

    End Function

    '-----------------------------------------------------------------------------------
    'メソッド名    ：setEditPanelEnabled 
    '
    '機能  設定編集用パネル使用可能設定
    '        :ByRef bolEnabled 使用状態(True:編集可/False:編集不可)
    '
    '作成
    '       ：2008/07/07
    '-----------------------------------------------------------------------------------
    Private Sub setEditPanelEnabled(ByRef bolEnabled As Boolean)

        '設定用パネル
        Me.PnlEditExecute.Enabled = bolEnabled
        ' Enabling or disabling a panel applies to all its children. This method is the one switch
        ' between view and edit mode, used by Form_Shown, BtnEdit, BtnUpdate and BtnCancel.
        Me.PnlEditAcceptPlace.Enabled = bolEnabled
        Me.PnlEditAbsent.Enabled = bolEnabled
        Me.PnlEditBefore.Enabled = bolEnabled
        Me.PnlEditPrinter.Enabled = bolEnabled

    End Sub

    '-----------------------------------------------------------------------------------
    'メソッド名    ：setMastorDataCombobox()
    '
    '機能  マスタ情報をコンボボックスにセットする
    '        :Boolean():成否 True:成功/False:失敗
    '
    '作成
    '       ：2008/07/30
    '-----------------------------------------------------------------------------------
    Private Overloads Function setMastorDataCombobox() As Boolean

        ' Loads the lists in a fixed order. Each step runs only while bol is still True, and after
        ' a failure the cache and the lists named at the end are cleared.
        Dim bol As Boolean
        Dim strSystem As String
        Dim strTable As String
        Dim intCnt As Integer
        Dim tmlSetting As TerminalSetting
        Dim ele() As ElectionData
        Dim intEle As Integer
        Dim cmbIntTmp As CodeItemInteger
        Dim intCntPr As Integer
        Dim cmbStrTmp As CodeItemString
        Dim intCntLbl As Integer

        '前後半対応
        strSystem = "1"
        ' strSystem is '1' when there is no system object or SystemBefore is True, and '2' only
        ' when SystemBefore is False; '2', for example, gives WHERE ([ID]='WKU21' OR
        ' [ID]='WKZ21').
        If Not AppGlobal.System Is Nothing Then
            If Not AppGlobal.System.SystemBefore Then
                strSystem = "2"
            End If
        End If
        strTable = " WHERE ([ID]='WKU" + strSystem + "1' OR [ID]='WKZ" + strSystem + "1') "

        '汎用マスターから使用する端末を取得する
        bol = Me.setMastorDataComboboxCodeString(Me.CmbTerminal, _
                                                 "DISTINCT " + AppGlobal.DB.GetUpperSql("[設定端末]"), "[設定端末]", _
                                                 "[汎用マスタ]" + strTable, _
                                                 "[設定端末]")

        '端末の設定をデータベースから取得する
        If bol Then
            ' The cache is rebuilt in combo order so that mSettings(i) matches
            ' CmbTerminal.Items(i). One failed read aborts the whole load instead of leaving a gap
            ' that would shift the indexes.
            mSettings.Clear()
            Try
                For intCnt = 0 To Me.CmbTerminal.Items.Count - 1
                    '設定を取得しテーブルキャッシュにセット
                    tmlSetting = New TerminalSetting()
                    tmlSetting.GetSetting(AppGlobal.DB, DirectCast(Me.CmbTerminal.Items.Item(intCnt), CodeItemString).Code)
                    mSettings.Add(tmlSetting)
                Next
            Catch exp As Exception
                Me.ShowErrorBox(AppGlobal.User, "端末設定の取得中にエラーが発生しました。", exp)
                bol = False
            End Try
        End If

        '当日投票関連

        '投票所コード
        If bol Then
            bol = Me.setMastorDataComboboxCodeString(Me.CmbPollCode, "[投票区コード]", "[投票区名]", _
                                                     "[投票区情報]", "[投票区コード]")
        End If

        '受付目盛り関連

        '受付場所コード
        If bol Then
            bol = Me.setMastorDataComboboxCodeString(Me.CmbAcceptPlaceCode, "[受付場所コード]", "[受付場所名]", _
                                                     "[受付場所情報]", "[受付場所コード]")
        End If

        '不在者投票交付受付用の情報

        '交付受付ラベルレイアウト
        If bol Then
            bol = Me.setMastorDataComboboxCodeString(Me.CmbLabelLayoutAbsent, "DISTINCT [CodeS]", "[CodeS]", _
                     "[ラベルレイアウトマスタ]", "[CodeS]")
        End If

        '期日前投票受付用の情報
        If bol Then
            '期日前投票時の交付履歴作成用のレイアウトは不在者の物をコピー
            Me.CmbLabelLayoutBefore.Items.Clear()
            ' The early-vote layout list is built from the absentee layout items, each passed
            ' through Clone, with no second query, so both lists offer the same codes.
            For intCnt = 0 To Me.CmbLabelLayoutAbsent.Items.Count - 1
                Me.CmbLabelLayoutBefore.Items.Add(DirectCast(Me.CmbLabelLayoutAbsent.Items.Item(intCnt), CodeItemString).Clone)
            Next
        End If

        '受付可能な選挙の指定関連
        If bol Then
            Me.CmbAcceptRestrictBefore.Items.Clear()
            ' showSetting selects this entry when the stored restriction equals Integer.MinValue.
            Me.CmbAcceptRestrictBefore.Items.Add(New CodeItemInteger("(制限しない)", Integer.MinValue))

            '選挙情報
            ele = AppGlobal.Election.GetElectionDataArray()

            For intEle = 0 To ele.Length - 1
                cmbIntTmp = New CodeItemInteger()
                cmbIntTmp.Code = ele(intEle).ID
                ' Each election item uses the election ID as its code. Its text is the execute
                ' date, formatted with gyy.MM.dd and the upper era-name kind, followed by the
                ' election name.
                cmbIntTmp.Text = AppGlobal.Format.ToJP(ele(intEle).ExecuteDay, "gyy.MM.dd", EraNameTextKind.UPPER) + " " + ele(intEle).Name
                Me.CmbAcceptRestrictBefore.Items.Add(cmbIntTmp)
            Next

        End If

        'プリンター
        If bol Then
            Me.CmbPrinterName.Items.Clear()
            ' Index 0 has an empty code. The label-printer list is built from this list, so it
            ' holds that entry as well.
            Me.CmbPrinterName.Items.Add(New CodeItemString("(Windowsの通常使うプリンタ)", String.Empty))
            For intCntPr = 0 To PrinterSettings.InstalledPrinters.Count - 1
                cmbStrTmp = New CodeItemString()
                cmbStrTmp.Code = PrinterSettings.InstalledPrinters.Item(intCntPr)
                cmbStrTmp.Text = PrinterSettings.InstalledPrinters.Item(intCntPr)
                Me.CmbPrinterName.Items.Add(cmbStrTmp)
            Next
            Me.CmbmLabelPrinterName.Items.Clear()
            For intCntLbl = 0 To Me.CmbPrinterName.Items.Count - 1
                Me.CmbmLabelPrinterName.Items.Add(DirectCast(Me.CmbPrinterName.Items.Item(intCntLbl), CodeItemString).Clone())
            Next
        End If

        ' Together with the False return, which Form_Shown stores in mEnabled, this leaves the
        ' terminal selector with only the fallback item Form_Shown appends.
        If Not bol Then
            '失敗してる
            mSettings.Clear()
            Me.CmbTerminal.Items.Clear()
            Me.CmbAcceptPlaceCode.Items.Clear()
            Me.CmbLabelLayoutAbsent.Items.Clear()
            Me.CmbLabelLayoutBefore.Items.Clear()
            Me.CmbAcceptRestrictBefore.Items.Clear()
            Me.CmbPrinterName.Items.Clear()
            Me.CmbmLabelPrinterName.Items.Clear()
        End If

        Return bol

    End Function

    '-----------------------------------------------------------------------------------
    'メソッド名    ：setMastorDataComboboxCodeString()
    '
    '機能  指定されたテーブルのフィールドの内容をコードとしてもつコンボボックスを設定する
    '        :Boolean():設定できたか否か
    '        :cmbCombo コードと名称を設定するコンボボックス
    '        :strFieldCode コードを取得するフィールド名
    '        :strFieldText 名称を取得するフィールド名
    '        :strTable 対象テーブル
    '        :strFieldOrder 並び順のフィールド名
    '作成
    '       ：2008/07/30
    '-----------------------------------------------------------------------------------
    Private Overloads Function setMastorDataComboboxCodeString(ByRef cmbCombo As ControlBasisCombobox, _
                                                               ByRef strFieldCode As String, _
                                                               ByVal strFieldText As String, _
                                                               ByRef strTable As String, _
                                                               ByRef strFieldOrder As String) As Boolean

        Dim strSQL As String
        Dim dtTmp As DataTable

        Dim intCntMas As Integer
        Dim strCode As String

        ' The list is emptied before the query, so after an exception it holds only the rows added
        ' before the failure.
        cmbCombo.Items.Clear()

        ' The function name serves as the result variable. It stays True unless the catch sets it
        ' False, so an empty table still counts as success and leaves an empty list.
        setMastorDataComboboxCodeString = True
        ' Field texts are inserted verbatim, so callers can pass expressions such as 'DISTINCT
        ' [CodeS]'. CmbPollCode, for example, gives SELECT [投票区コード]AS[コード],[投票区名]AS[名称] FROM
        ' [投票区情報] ORDER BY [投票区コード] ASC;
        strSQL = "SELECT " + strFieldCode + "AS[コード]," + strFieldText + "AS[名称] FROM " + strTable + " ORDER BY " + strFieldOrder + " ASC;"

        'コンボボックス格納
        dtTmp = Nothing
        Try
            '取り出す
            dtTmp = AppGlobal.DB.GetDataTable(strSQL)

            '格納
            For intCntMas = 0 To dtTmp.Rows.Count - 1
                '選択値プロパティ設定
                strCode = Me.GetString(dtTmp.Rows.Item(intCntMas).Item("コード")).Trim
                ' Rows whose trimmed code is empty are skipped. The trimmed name becomes the
                ' display text and the trimmed code the value.
                If strCode.Length > 0 Then
                    'データが存在する標題のみコンボボックスにセット
                    cmbCombo.Items.Add(New CodeItemString(Me.GetString(dtTmp.Rows.Item(intCntMas).Item("名称")).Trim, strCode))
                End If
            Next

        Catch exp As Exception
            Me.ShowErrorBox(AppGlobal.User, "情報の取得中にエラーが発生しました。", exp, strSQL)
            setMastorDataComboboxCodeString = False
        Finally
            ' dtTmp is still Nothing when GetDataTable threw, which is why it is checked before
            ' Dispose.
            If Not dtTmp Is Nothing Then
                dtTmp.Dispose()
                dtTmp = Nothing
            End If
        End Try

    End Function

    '-----------------------------------------------------------------------------------
    'メソッド名    ：showSetting()
    '
    '機能  Setting内容を表示する
    '        :tmlSetting 表示する内容
    '
    '作成
    '       ：2010/09/15
    '-----------------------------------------------------------------------------------
    Private Overloads Sub showSetting(ByRef tmlSetting As TerminalSetting)

        ' Every panel is cleared first, keeping the list items, and each control is then set from
        ' the setting; given Nothing, the method stops after clearing. Combo selections are
        ' restored by exact, case-sensitive code match and stay at -1 when the stored code is not
        ' in the list.
        Dim strSearch As String
        Dim intAdd2 As Integer
        Dim intAdd3 As Integer
        Dim intAdd4 As Integer
        Dim intAdd5 As Integer
        Dim intAdd6 As Integer
        Dim intAdd7 As Integer
        Dim intAdd8 As Integer
        Dim intAdd9 As Integer

        Dim intPrint2 As Integer
        Dim intPrint3 As Integer
        Dim rdoPrint2 As RadioButton
        Dim intPrintAbsent1s As Integer
        Dim rdoPrintAbsent1s As RadioButton


        'コントロールクリア
        Me.clearControl(Me.PnlEditExecute, False)
        Me.clearControl(Me.PnlEditAcceptPlace, False)
        Me.clearControl(Me.PnlEditAbsent, False)
        Me.clearControl(Me.PnlEditBefore, False)
        Me.clearControl(Me.PnlEditPrinter, False)

        If tmlSetting Is Nothing Then Exit Sub

        '投票所コード
        strSearch = tmlSetting.PollsCode

        '検索用
        CmbPollCode.SelectedIndex = -1
        For intAdd2 = 0 To Me.CmbPollCode.Items.Count - 1
            If DirectCast(Me.CmbPollCode.Items.Item(intAdd2), CodeItemString).Code.Equals(strSearch) Then
                Me.CmbPollCode.SelectedIndex = intAdd2
                Exit For
            End If
        Next

        '受付場所コード
        strSearch = tmlSetting.AcceptPlaceCode

        '検索用
        Me.CmbAcceptPlaceCode.SelectedIndex = -1
        For intAdd3 = 0 To Me.CmbAcceptPlaceCode.Items.Count - 1
            If DirectCast(Me.CmbAcceptPlaceCode.Items.Item(intAdd3), CodeItemString).Code.Equals(strSearch) Then
                Me.CmbAcceptPlaceCode.SelectedIndex = intAdd3
                Exit For
            End If
        Next

        '不在者投票交付時宣誓書等を発行するか否か
        Me.ChkPrintLabelAbsent.Checked = tmlSetting.PrintLabelAbsent
        Me.ChkPrintLabelAbsentS.Checked = tmlSetting.PrintLabelAbsentS
        '不在者投票交付時代表発行の場合の表示する選挙名
        '代表環境時ラベル発行の有無
        For intPrint2 = 0 To Me.PnlPrintOathLabelAbsent.Controls.Count - 1
            rdoPrint2 = DirectCast(Me.PnlPrintOathLabelAbsent.Controls.Item(intPrint2), RadioButton)
            ' A radio is checked only when its parsed Tag equals the stored method number. If no
            ' Tag matches, all radios stay unchecked and getInputValues will ask for a choice.
            rdoPrint2.Checked = AppGlobal.Format.ParseInteger(rdoPrint2.Tag.ToString) = tmlSetting.PrintOathLabelAbsent
        Next
        For intPrintAbsent1s = 0 To Me.PnlPrintOathLabelAbsentS.Controls.Count - 1
            rdoPrintAbsent1s = DirectCast(Me.PnlPrintOathLabelAbsentS.Controls.Item(intPrintAbsent1s), RadioButton)
            rdoPrintAbsent1s.Checked = AppGlobal.Format.ParseInteger(rdoPrintAbsent1s.Tag.ToString) = tmlSetting.PrintOathLabelAbsentS
        Next
        ' These texts are assigned after the radio loops, so they replace any default that
        ' RdoPrintOathLabel_CheckedChanged inserted when a Tag-2 radio became checked.
        Me.TxtPrintOathLabelRepresentName.Text = tmlSetting.PrintOathLabelRepresentName
        Me.TxtPrintOathLabelRepresentNameS.Text = tmlSetting.PrintOathLabelRepresentNameS

        '不在者投票交付時使用するレイアウト
        strSearch = tmlSetting.LabelLayoutAbsent

        '検索用
        Me.CmbLabelLayoutAbsent.SelectedIndex = -1
        For intAdd4 = 0 To Me.CmbLabelLayoutAbsent.Items.Count - 1
            If DirectCast(Me.CmbLabelLayoutAbsent.Items.Item(intAdd4), CodeItemString).Code.Equals(strSearch) Then
                Me.CmbLabelLayoutAbsent.SelectedIndex = intAdd4
                Exit For
            End If
        Next

        '名簿対照を行うか否か
        Me.ChkCheckListBefore.Checked = tmlSetting.CheckListBefore
        Me.ChkAcceptVoteBefore.Checked = tmlSetting.AcceptVoteBefore

        '受付できる選挙の指定
        intAdd5 = tmlSetting.AcceptRestrictBefore


        '検索用
        Me.CmbAcceptRestrictBefore.SelectedIndex = -1
        For intAdd9 = 0 To Me.CmbAcceptRestrictBefore.Items.Count - 1
            ' The comparison is on integers, so a stored Integer.MinValue selects the unrestricted
            ' entry, and an ID that is not in the election list selects nothing.
            If DirectCast(Me.CmbAcceptRestrictBefore.Items.Item(intAdd9), CodeItemInteger).Code = intAdd5 Then
                Me.CmbAcceptRestrictBefore.SelectedIndex = intAdd9
                Exit For
            End If
        Next

        '宣誓書等を発行するか否か
        For intPrint2 = 0 To Me.PnlPrintOathLabelBefore.Controls.Count - 1
            rdoPrint2 = DirectCast(Me.PnlPrintOathLabelBefore.Controls.Item(intPrint2), RadioButton)
            intPrint3 = AppGlobal.Format.ParseInteger(rdoPrint2.Tag.ToString)
            rdoPrint2.Checked = intPrint3 = tmlSetting.PrintOathLabelBefore
            If intPrint3 = 0 Then
                ' The Tag-0 radio is recorded on ChkPrintLabelBefore before that box is set below,
                ' so its CheckedChanged handler can find the radio. If that assignment turns the
                ' box to True, the handler unchecks and disables the radio even when the stored
                ' method had just checked it.
                Me.ChkPrintLabelBefore.Tag = rdoPrint2
            End If
            rdoPrint2 = Nothing
        Next

        '期日前投票時代表発行の場合に印刷する選挙の名称
        Me.TxtPrintOathLabelRepresentBefore.Text = tmlSetting.PrintOathLabelRepresentBefore

        '期日前投票時にラベラ出力を行うか否か
        Me.ChkPrintLabelBefore.Checked = tmlSetting.PrintLabelBefore

        '期日前投票時に使用するレイアウト
        strSearch = tmlSetting.LabelLayoutBefore

        '検索用
        Me.CmbLabelLayoutBefore.SelectedIndex = -1
        For intAdd6 = 0 To Me.CmbLabelLayoutBefore.Items.Count - 1
            If DirectCast(Me.CmbLabelLayoutBefore.Items.Item(intAdd6), CodeItemString).Code.Equals(strSearch) Then
                Me.CmbLabelLayoutBefore.SelectedIndex = intAdd6
                Exit For
            End If
        Next

        '通常印刷に使用するプリンタ名
        strSearch = tmlSetting.PrinterName

        '検索用
        Me.CmbPrinterName.SelectedIndex = -1
        For intAdd7 = 0 To Me.CmbPrinterName.Items.Count - 1
            ' The stored name must exactly match an installed printer's name. An empty stored name
            ' selects the entry at index 0.
            If DirectCast(Me.CmbPrinterName.Items.Item(intAdd7), CodeItemString).Code.Equals(strSearch) Then
                Me.CmbPrinterName.SelectedIndex = intAdd7
                Exit For
            End If
        Next

        'ラベル印刷に使用するプリンタ名
        strSearch = tmlSetting.LabelPrinterName

        '検索用
        Me.CmbmLabelPrinterName.SelectedIndex = -1
        For intAdd8 = 0 To Me.CmbmLabelPrinterName.Items.Count - 1
            ' The same matching applies to the label-printer list, which holds the same entries as
            ' CmbPrinterName.
            If DirectCast(Me.CmbmLabelPrinterName.Items.Item(intAdd8), CodeItemString).Code.Equals(strSearch) Then
                Me.CmbmLabelPrinterName.SelectedIndex = intAdd8
                Exit For
            End If
        Next

    End Sub

#End Region

End Class
