' Builds a two-column grid of reception-screen settings from AppGlobal.System, lets the user edit
' them, then checks them, writes them back and saves them to the database. Each setting is a
' TargetInformation entry holding a numeric ID and a label. showSetting picks the entries the user
' may see from their rights and the system mode, builds a check box, combo box or text box cell
' for each, and keeps that cell on the entry. The grid event handlers and getInput find a row's
' setting by comparing grid cells with those stored cells, and getInput reads each value back
' through the entry's typed accessors. Form_Load must create mTargets before Form_Shown calls
' showSetting, and BtnUpdate saves only after getInput accepts every row.
Imports System.Windows.Forms.DataGridViewCell
Partial Public Class 受付画面制御設定
    Inherits 設定_Basis

#Region "項目"
#Region "列#"
    ''' <summary>
    ''' Column 0 holds the read-only label and column 1 the editable cell built for each setting.
    ''' </summary>
    Private Const COLIDX_NAME As Integer = 0
    Private Const COLIDX_EDIT As Integer = 1
#End Region
#Region "対象ID"
    ''' <summary>
    ''' The ID groups use separate ranges: 0–5 here, 100s for common, 1000s, 2000s and 3000.
    ''' showSetting and getInput run every ID through every group's Select Case, so a case matches
    ''' only its own group because the ranges never overlap. A new ID must stay out of the other
    ''' ranges.
    ''' </summary>
    Private Enum TargetSencom
        AcceptTextVote = 0
        AcceptTextBook = 1
        AcceptTextPage = 2
        AcceptTextLine = 3
        AcceptTextSex = 4
        AcceptTextElect = 5
    End Enum
    ''' <summary>
    ''' Common settings, added only for master users. Row order comes from TARGETINFO_COMMON, not
    ''' from these numbers.
    ''' </summary>
    Private Enum TargetCommon
        AcceptClear = 100
        AcceptSearchMax = 101
        AcceptKanaText = 102
        AcceptNeedDeputy = 103
        AcceptNeedWitness = 104
        AcceptHistoryCount = 105
        AcceptSoundKind = 106
        AcceptSoundPath = 107
        AcceptLevelDayChange = 108
        AcceptClearAttention = 109
        AcceptShowMessage = 110
        AcceptShowDayAttention = 111
        AcceptVotePrintEnabled = 112
        AcceptWideButtonEnabled = 113
        AcceptFamlyCodeUse = 114
        AcceptTransMessage = 115
        AcceptTicket = 116
        AcceptUseBackground = 117
        AcceptUseFocusKey = 118
        AcceptShowPollingPlace = 119
        AcceptShowTownName = 120
    End Enum
    ''' <summary>
    ''' Added only when AppGlobal.System.SystemBefore is set.
    ''' </summary>
    Private Enum TargetBefore
        AcceptUnitAction = 1000
        PrintOathButtonBefore = 1001
        PrintOathButtonAbsent = 1002
        ShowPersonNumberBefore = 1003
        AcceptBefAgeBefore = 1004
        AcceptAftAgeAbsent = 1005
        BeforeShiftAbsence = 1006
    End Enum
    ''' <summary>
    ''' Added only when SystemBefore is off. UseVoteSum is also left out on a SERVER-mode terminal.
    ''' </summary>
    Private Enum TargetToday
        AcceptExecuteUseDefault = 2000
        UseVoteSum = 2001
    End Enum
    ''' <summary>
    ''' Added for every master user, in either mode, after the mode-specific group.
    ''' </summary>
    Private Enum TargetTSK
        VoterTypeDefault = 3000
    End Enum
#End Region
#End Region
#Region "メンバ"
    ''' <summary>
    ''' Row definitions for the administrator-only group, and array order is the grid's row order.
    ''' These objects live as long as the form and are reused on each showSetting call, which
    ''' overwrites their EditCell.
    ''' </summary>
    Private TARGETINFO_SENCOM() As TargetInformation = _
    {
        New TargetInformation("受付画面での投票区コード表記", TargetSencom.AcceptTextVote), _
        New TargetInformation("受付画面での簿冊番号表記", TargetSencom.AcceptTextBook), _
        New TargetInformation("受付画面での頁番号表記", TargetSencom.AcceptTextPage), _
        New TargetInformation("受付画面での行番号表記", TargetSencom.AcceptTextLine), _
        New TargetInformation("受付画面での性別コード表記", TargetSencom.AcceptTextSex), _
        New TargetInformation("受付画面での執行日ID表記", TargetSencom.AcceptTextElect) _
    }
    ''' <summary>
    ''' Master-only group. Each label string is shown as is in the name column.
    ''' </summary>
    Private TARGETINFO_COMMON() As TargetInformation = _
    {
        New TargetInformation("受付画面でカナ氏名クリアを使用する", TargetCommon.AcceptClear), _
        New TargetInformation("受付画面の検索結果最大値", TargetCommon.AcceptSearchMax), _
        New TargetInformation("受付画面のカナ氏名表記", TargetCommon.AcceptKanaText), _
        New TargetInformation("受付画面での代理補助者入力要求", TargetCommon.AcceptNeedDeputy), _
        New TargetInformation("受付画面での投票立会人入力要求", TargetCommon.AcceptNeedWitness), _
        New TargetInformation("受付画面での受付処理した人の一覧表示人数　0以下で機能未使用", TargetCommon.AcceptHistoryCount), _
        New TargetInformation("受付時の効果音種別", TargetCommon.AcceptSoundKind), _
        New TargetInformation("受付時の効果音ファイルパス", TargetCommon.AcceptSoundPath), _
        New TargetInformation("受付日の変更を可能にするユーザーグループ　選択肢の下側の方が権限が高い", TargetCommon.AcceptLevelDayChange), _
        New TargetInformation("受付を行わないまま画面クリアする場合に注意メッセージを表示する", TargetCommon.AcceptClearAttention), _
        New TargetInformation("受付時の実行確認メッセージを表示する", TargetCommon.AcceptShowMessage), _
        New TargetInformation("受付時の処理日以外の日付登録実行確認メッセージを表示する", TargetCommon.AcceptShowDayAttention), _
        New TargetInformation("受付画面で投票録ボタンを使用可能にするユーザーグループ　選択肢の下側の方が権限が高い", TargetCommon.AcceptVotePrintEnabled), _
        New TargetInformation("受付画面の選挙情報表示拡張ボタンを使用可能にする", TargetCommon.AcceptWideButtonEnabled), _
        New TargetInformation("受付画面での世帯コードの使用の有無", TargetCommon.AcceptFamlyCodeUse), _
        New TargetInformation("受付時に新住所地（候補）の人が検索されたら、注意メッセージを表示する", TargetCommon.AcceptTransMessage), _
        New TargetInformation("受付画面での入場券再発行ボタンを使用する", TargetCommon.AcceptTicket), _
        New TargetInformation("受付画面での背景画面を使用する", TargetCommon.AcceptUseBackground), _
        New TargetInformation("受付画面でのフォーカス移動に使用するキー", TargetCommon.AcceptUseFocusKey), _
        New TargetInformation("投票受付画面で投票所名を表示する", TargetCommon.AcceptShowPollingPlace), _
        New TargetInformation("受付画面に町丁目名を表示する", TargetCommon.AcceptShowTownName) _
    }
    ''' <summary>
    ''' Row definitions shown instead of TARGETINFO_TODAY when SystemBefore is set.
    ''' </summary>
    Private TARGETINFO_BEFORE() As TargetInformation = _
    {
        New TargetInformation("受付端末ごとの動作設定を使用する", TargetBefore.AcceptUnitAction), _
        New TargetInformation("期日前投票受付画面に宣誓書印刷ボタンを表示する", TargetBefore.PrintOathButtonBefore), _
        New TargetInformation("不在者投票　直接投票受付画面に宣誓書印刷ボタンを表示する", TargetBefore.PrintOathButtonAbsent), _
        New TargetInformation("期日前投票受付画面に個人番号を表示する", TargetBefore.ShowPersonNumberBefore), _
        New TargetInformation("受付時に満年齢未満かつ、執行日翌日までに満年齢を迎える有権者の期日前投票の受付を可能にする", TargetBefore.AcceptBefAgeBefore), _
        New TargetInformation("受付時に満年齢以上の有権者の、不在者投票の投票所受付が可能か否か", TargetBefore.AcceptAftAgeAbsent), _
        New TargetInformation("期日前投票受付画面で不在直接投票該当者を検索した場合にユーザー権限を無視して画面移行を行う", TargetBefore.BeforeShiftAbsence) _
    }
    ''' <summary>
    ''' Row definitions for the non-SystemBefore mode. UseVoteSum may be skipped depending on the
    ''' terminal mode.
    ''' </summary>
    Private TARGETINFO_TODAY() As TargetInformation = _
    {
        New TargetInformation("受付画面の受付日の規定値を執行日にする", TargetToday.AcceptExecuteUseDefault), _
        New TargetInformation("投票状況集計ボタンを使用する", TargetToday.UseVoteSum) _
    }
    ''' <summary>
    ''' Single-row group appended last for master users.
    ''' </summary>
    Private TARGETINFO_TSK() As TargetInformation = _
    {
        New TargetInformation("受付画面の投票方法の規定値", TargetTSK.VoterTypeDefault) _
    }
    ''' <summary>
    ''' The entries now shown, in grid row order, as references into the arrays above. It is Nothing
    ''' before Form_Load and after the form closes.
    ''' </summary>
    Private mTargets As ArrayList
#End Region
#Region "フォーム"
    ''' <summary>
    ''' Empties and releases the entry list and the error box on close. The definition arrays are
    ''' left as they are.
    ''' </summary>
    Private Sub Form_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If (Me.mTargets IsNot Nothing) Then
            Me.mTargets.Clear()
            Me.mTargets = Nothing
        End If
        Me.DisposeErrorBox()
    End Sub
    ''' <summary>
    ''' Prepares an empty grid and list and locks the form under a wait cursor. Filling is left to
    ''' Form_Shown, which runs after the window is displayed.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.InitializeErrorBox(Me, AppGlobal.System)

        Me.DgvAccept.Rows.Clear()
        ' Scroll bars stay off while rows are added, and showSetting turns both on at the end.
        Me.DgvAccept.ScrollBars = ScrollBars.None

        'リストを初期化する
        mTargets = New ArrayList

        '操作を禁止する
        Me.Enabled = False
        'カーソルを待機中にする
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True
    End Sub
    ''' <summary>
    ''' Fills the grid through showSetting, then unlocks the form whatever it returned. On failure
    ''' showSetting has already emptied the grid and disabled the update button.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.showSetting()
        'カーソルを待機中から元に戻す
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        '操作を許可する
        Me.Enabled = True
    End Sub
#End Region
#Region "イベント"
    Private Sub BtnClose_Click(sender As System.Object, e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' A failed check in getInput returns here before the form is locked, leaving the selection on
    ''' the cell to fix.
    ''' </summary>
    Private Sub BtnUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnUpdate.Click
        Dim bolInput As Boolean
        bolInput = getInput(AppGlobal.System)
        If (bolInput = False) Then
            Return
        End If
        Me.Enabled = False
        'カーソルを待機中にする
        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        Dim bolSaveSetting As Boolean
        bolSaveSetting = True
        ' SaveSettingAccept stores the values getInput has already written to AppGlobal.System. On
        ' an exception the error box is shown, ResetSaveSetting is called and the success message
        ' is skipped. The form is unlocked in both cases.
        Try
            'DBにデータを保存する
            AppGlobal.System.SaveSettingAccept(AppGlobal.DB)
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "設定の更新中にエラーが発生しました。", ex)
            'フラグをリセットする
            AppGlobal.System.ResetSaveSetting()
            '失敗
            bolSaveSetting = False
        End Try

        If bolSaveSetting Then
            Me.ShowInformationBox(Me, "設定を保存しました。")
        End If

        'カーソルを待機中から元に戻す
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        '操作を許可する
        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Attaches the integer key filter only while a cell of AcceptSearchMax or AcceptHistoryCount
    ''' is being edited. The grid reuses one TextBox editing control for its text cells, so the
    ''' handler is removed first on every call. Without that, the filter would stay on for label and
    ''' path cells edited later, and repeated adds would stack it.
    ''' </summary>
    Private Sub DgvAccept_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DgvAccept.EditingControlShowing
        If (TypeOf e.Control Is TextBox) Then
            Dim ctlText As TextBox
            ctlText = DirectCast(e.Control, TextBox)
            '一旦解除する
            RemoveHandler ctlText.KeyPress, AddressOf CellTextBoxInteger_KeyPress
            ' Only column 1 holds edit cells, and the row is found by comparing the current cell
            ' with each entry's stored EditCell.
            If (Me.DgvAccept.CurrentCell.ColumnIndex = COLIDX_EDIT) Then
                Dim i As Integer
                Dim inf As TargetInformation
                For i = 0 To Me.mTargets.Count - 1
                    inf = DirectCast(Me.mTargets.Item(i), TargetInformation)
                    If (inf.EditCell.Equals(Me.DgvAccept.CurrentCell)) Then
                        If (inf.ID = TargetCommon.AcceptSearchMax) Then
                            AddHandler ctlText.KeyPress, AddressOf CellTextBoxInteger_KeyPress
                            Return
                        ElseIf (inf.ID = TargetCommon.AcceptHistoryCount) Then
                            AddHandler ctlText.KeyPress, AddressOf CellTextBoxInteger_KeyPress
                            Return
                        End If
                        ' The row belongs to another setting, so the filter stays removed.
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the sound file dialog only for the AcceptSoundPath row, starting from the path now in
    ''' its cell. The chosen file replaces the cell value, which getInput later stores as
    ''' AcceptSoundPath. Double-clicks on other rows do nothing.
    ''' </summary>
    Private Sub DgvAccept_DoubleClick(sender As Object, e As System.EventArgs) Handles DgvAccept.DoubleClick
        ' CurrentCell can be Nothing on an empty grid, so it is tested before ColumnIndex is read.
        If (Me.DgvAccept.CurrentCell IsNot Nothing AndAlso Me.DgvAccept.CurrentCell.ColumnIndex = COLIDX_EDIT) Then
            Dim i As Integer
            Dim inf As TargetInformation
            For i = 0 To Me.mTargets.Count - 1
                inf = DirectCast(Me.mTargets.Item(i), TargetInformation)
                If (inf.EditCell.Equals(Me.DgvAccept.CurrentCell)) Then
                    If (inf.ID = TargetCommon.AcceptSoundPath) Then
                        Me.OfdFileSound.FileName = inf.EditValueString
                        If (Me.OfdFileSound.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                            inf.EditCell.Value = OfdFileSound.FileName
                        End If
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Lets through only digits, control characters such as Backspace, and a minus typed with the
    ''' caret at position 0. For example, with "12" in the box, "3" passes, "a" is blocked and "-"
    ''' at the end is blocked (SelectionStart 2), while "-" before the first digit passes. Pasted
    ''' text does not pass through KeyPress, so getInput still checks the parsed value.
    ''' </summary>
    Private Sub CellTextBoxInteger_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        '半角数字、バックスペース、マイナスだけ通す
        If Char.IsDigit(e.KeyChar) = False AndAlso _
            Char.IsControl(e.KeyChar) = False AndAlso _
            (e.KeyChar <> "-"c Or _
            DirectCast(sender, TextBox).SelectionStart > 0) Then
            'DateTimePickerでは、おそらくここでハンドルされないため注意
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub
#End Region
#Region "成型"
    ''' <summary>
    ''' Builds an editable Boolean check box cell. EditValueBoolean reads it back and needs
    ''' ValueType to be Boolean, so that line must stay. The ByRef argument is only read.
    ''' </summary>
    Private Function createEditCellCheckBox(ByRef bolValue As Boolean) As DataGridViewCheckBoxCell
        Dim ctl As DataGridViewCheckBoxCell

        ctl = New DataGridViewCheckBoxCell
        ctl.ReadOnly = False
        'チェックする/しないだけなので、書式の設定は行わない
        ctl.ValueType = GetType(Boolean)
        ctl.TrueValue = True
        ctl.FalseValue = False
        ctl.Value = bolValue
        Return ctl
    End Function
    ''' <summary>
    ''' Builds a drop-down cell from a Code/Text table. The rows are copied into a CodeItemString
    ''' array that becomes the DataSource, so the table can be disposed later without affecting the
    ''' cell. strValue must equal one Code string to preselect it, e.g. "13" for the Enter key item.
    ''' The selected Code string is what EditValueString returns later. An empty table gives a
    ''' zero-length array and a list with no choices.
    ''' </summary>
    Private Function createEditCellComboBox(ByRef datItem As DataTable, ByRef strValue As String) As DataGridViewComboBoxCell
        Dim itemOut As CodeItemString()
        ReDim itemOut(0 To datItem.Rows.Count - 1)
        Dim i As Integer
        For i = 0 To datItem.Rows.Count - 1
            itemOut(i) = New CodeItemString(Me.GetString(datItem.Rows(i).Item("Text")), Me.GetString(datItem.Rows(i).Item("Code")))
        Next
        Dim ctl As DataGridViewComboBoxCell
        ctl = New DataGridViewComboBoxCell
        ctl.ReadOnly = False
        ctl.DataSource = itemOut
        ' DropDownButton shows the arrow button even while the cell is not being edited.
        ctl.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        ctl.DisplayMember = "Text"
        ctl.ValueMember = "Code"
        ctl.ValueType = GetType(String)
        ctl.Value = strValue
        Return ctl
    End Function
    ''' <summary>
    ''' Builds a String text cell limited to intMaxLength characters. Numeric settings are kept as
    ''' text here and parsed in getInput.
    ''' </summary>
    Private Function createEditCellTextBox(ByRef intMaxLength As Integer, ByRef strValue As String) As DataGridViewTextBoxCell
        Dim ctl As DataGridViewTextBoxCell
        ctl = New DataGridViewTextBoxCell
        ctl.ReadOnly = False
        ctl.MaxInputLength = intMaxLength
        ctl.ValueType = GetType(String)
        ctl.Value = strValue
        Return ctl
    End Function
#End Region
#Region "応答"
    ''' <summary>
    ''' Copies every shown cell into sysTarget and returns True only if each row passes its check.
    ''' result starts True when at least one row exists, and each iteration either keeps it or
    ''' replaces it, so it is True on entry to every iteration. The first False selects that row's
    ''' cell, calls ResetSaveSetting and stops, so later rows are not read. Properties assigned for
    ''' earlier rows stay set on sysTarget. With an empty list the loop never runs and False is
    ''' returned.
    ''' </summary>
    Private Function getInput(ByRef sysTarget As SystemSetting) As Boolean
        Dim result As Boolean
        result = (Me.mTargets.Count > 0)
        Dim i As Integer
        Dim inf As TargetInformation
        Dim infKind As TargetInformation

        'フラグをリセットする
        sysTarget.ResetSaveSetting()

        Dim tgi As Integer
        Dim tgs As String
        Dim tgi32 As Int32
        For i = 0 To mTargets.Count - 1
            inf = DirectCast(Me.mTargets.Item(i), TargetInformation)

            '投票データ抽出ソフト用
            Select Case inf.ID
                ' EditValueStringZeroToNothing stores "" and "0" as Nothing. For example, "V" is
                ' stored as "V" and "0" as Nothing.
                Case TargetSencom.AcceptTextVote
                    '文字列設定に追加する
                    sysTarget.AcceptTextVote = inf.EditValueStringZeroToNothing
                Case TargetSencom.AcceptTextBook
                    '文字列設定に追加する
                    sysTarget.AcceptTextBook = inf.EditValueStringZeroToNothing
                Case TargetSencom.AcceptTextPage
                    '文字列設定に追加する
                    sysTarget.AcceptTextPage = inf.EditValueStringZeroToNothing
                Case TargetSencom.AcceptTextLine
                    '文字列設定に追加する
                    sysTarget.AcceptTextLine = inf.EditValueStringZeroToNothing
                Case TargetSencom.AcceptTextSex
                    '文字列設定に追加する
                    sysTarget.AcceptTextSex = inf.EditValueStringZeroToNothing
                Case TargetSencom.AcceptTextElect
                    '文字列設定に追加する
                    sysTarget.AcceptTextElect = inf.EditValueStringZeroToNothing
            End Select

            Select Case inf.ID
                    '受付画面制御設定
                Case TargetCommon.AcceptClear
                    ' Int32.MinValue from EditValueInteger means the combo has no parsable Code,
                    ' that is, nothing selected. A parsed code is cast to AcceptClearKind.
                    tgi = inf.EditValueInteger
                    result = (tgi <> Int32.MinValue)
                    If (result) Then
                        sysTarget.AcceptClear = CType(tgi, AcceptClearKind)
                    Else
                        Me.ShowInformationBox(Me, "受付画面のクリアの動作を選択してください。")
                    End If
                Case TargetCommon.AcceptSearchMax
                    tgi = inf.EditValueInteger
                    ' Only values of 1 or more pass. "50" is stored, while "0", "-3" or an
                    ' unparsable cell (Int32.MinValue) show the message.
                    result = (1 <= tgi)
                    If (result) Then
                        sysTarget.AcceptSearchMax = tgi
                    Else
                        Me.ShowInformationBox(Me, "受付画面の検索結果最大値を1以上の数値で入力してください。")
                    End If
                Case TargetCommon.AcceptKanaText
                    tgi = inf.EditValueInteger
                    result = (tgi <> Int32.MinValue)
                    If (result) Then
                        sysTarget.AcceptKanaText = CType(tgi, AcceptKanaTextKind)
                    Else
                        Me.ShowInformationBox(Me, "受付画面のカナ氏名表記を選択してください。")
                    End If
                Case TargetCommon.AcceptNeedDeputy
                    'キャストが成立するものだけなのでパース無し
                    sysTarget.AcceptNeedDeputy = inf.EditValueBoolean
                Case TargetCommon.AcceptNeedWitness
                    'キャストが成立するものだけなのでパース無し
                    sysTarget.AcceptNeedWitness = inf.EditValueBoolean
                Case TargetCommon.AcceptHistoryCount
                    tgi = inf.EditValueInteger
                    ' Any parsed integer passes, 0 and negatives included. Only a cell that does
                    ' not parse fails.
                    result = (tgi <> Int32.MinValue)
                    If (result) Then
                        sysTarget.AcceptHistoryCount = tgi
                    Else
                        Me.ShowInformationBox(Me, "受付画面でのレシート機能表示人数を入力してください。")
                    End If
                Case TargetCommon.AcceptSoundKind
                    tgi = inf.EditValueInteger
                    result = (tgi <> Int32.MinValue)
                    If (result) Then
                        sysTarget.AcceptSoundKind = CType(tgi, SoundKind)
                    Else
                        Me.ShowInformationBox(Me, "受付時の効果音種別を選択してください。")
                    End If
                ' An empty path is an error only when the sound kind row now holds ユーザー指定 (255).
                ' That row is found by ID in mTargets and its cell is read again. result is
                ' reassigned only in that error case, so otherwise it keeps the True it entered
                ' with. A non-empty path is stored as typed.
                Case TargetCommon.AcceptSoundPath
                    tgs = inf.EditValueString
                    If (String.IsNullOrEmpty(tgs)) Then
                        For tgi32 = 0 To Me.mTargets.Count - 1
                            infKind = DirectCast(Me.mTargets.Item(tgi32), TargetInformation)
                            If (infKind.ID = TargetCommon.AcceptSoundKind) Then
                                If (infKind.EditValueInteger = ItemSoundKind.ユーザー指定) Then
                                    Me.ShowInformationBox(Me, "受付時の効果音ファイルパスを入力してください。")
                                    result = False
                                End If
                                Exit For
                            End If
                        Next
                    End If
                    If (result) Then
                        sysTarget.AcceptSoundPath = tgs
                    End If
                ' The level code comes from the グループ情報 query. If nothing parsable is selected, the
                ' property is left as it was and no message is shown, unlike the other combo rows.
                Case TargetCommon.AcceptLevelDayChange
                    tgi = inf.EditValueInteger
                    If tgi <> Int32.MinValue Then
                        sysTarget.AcceptLevelDayChange = tgi
                    End If
                Case TargetCommon.AcceptClearAttention
                    sysTarget.AcceptClearAttention = inf.EditValueBoolean
                Case TargetCommon.AcceptShowMessage
                    sysTarget.AcceptShowMessage = inf.EditValueBoolean
                Case TargetCommon.AcceptShowDayAttention
                    sysTarget.AcceptShowDayAttention = inf.EditValueBoolean
                Case TargetCommon.AcceptVotePrintEnabled
                    ' Same rule as AcceptLevelDayChange: an unparsable choice leaves the stored
                    ' value unchanged.
                    tgi = inf.EditValueInteger
                    If (tgi <> Int32.MinValue) Then
                        sysTarget.AcceptVotePrintEnabled = tgi
                    End If
                Case TargetCommon.AcceptWideButtonEnabled
                    sysTarget.AcceptWideButtonEnabled = inf.EditValueBoolean
                Case TargetCommon.AcceptFamlyCodeUse
                    sysTarget.AcceptFamlyCodeUse = inf.EditValueBoolean
                Case TargetCommon.AcceptTransMessage
                    sysTarget.AcceptTransMessage = inf.EditValueBoolean
                Case TargetCommon.AcceptTicket
                    sysTarget.AcceptTicket = inf.EditValueBoolean
                Case TargetCommon.AcceptUseBackground
                    'キャストが成立するものだけなのでパース無し
                    sysTarget.AcceptUseBackground = inf.EditValueBoolean

                ' Turns the combo choice into two exclusive flags: code 9 sets Tab only and 13
                ' sets Enter only. No selection (Int32.MinValue) or any other code fails, so this
                ' row never sets both flags.
                Case TargetCommon.AcceptUseFocusKey
                    Select Case inf.EditValueInteger
                        Case ItemKeyKind.Tabキー
                            sysTarget.AcceptUseTabFocus = True
                            sysTarget.AcceptUseEnterFocus = False
                        Case ItemKeyKind.Enterキー
                            sysTarget.AcceptUseTabFocus = False
                            sysTarget.AcceptUseEnterFocus = True
                        Case Else
                            Me.ShowInformationBox(Me, "受付画面でのフォーカス移動に使用するキーを選択してください。")
                            'マルチセレクトは行わない
                            result = False
                    End Select

                Case TargetCommon.AcceptShowPollingPlace
                    sysTarget.AcceptShowPollingPlace = inf.EditValueBoolean
                Case TargetCommon.AcceptShowTownName
                    sysTarget.AcceptShowTownName = inf.EditValueBoolean
            End Select

            '期日前&不在者統合設定
            Select Case inf.ID
                Case TargetBefore.AcceptUnitAction
                    sysTarget.AcceptUnitAction = inf.EditValueBoolean
                Case TargetBefore.PrintOathButtonBefore
                    sysTarget.PrintOathButtonBefore = inf.EditValueBoolean
                Case TargetBefore.PrintOathButtonAbsent
                    sysTarget.PrintOathButtonAbsent = inf.EditValueBoolean
                Case TargetBefore.ShowPersonNumberBefore
                    sysTarget.ShowPersonNumberBefore = inf.EditValueBoolean
                Case TargetBefore.AcceptBefAgeBefore
                    sysTarget.AcceptBefAgeBefore = inf.EditValueBoolean
                Case TargetBefore.AcceptAftAgeAbsent
                    sysTarget.AcceptAftAgeAbsent = inf.EditValueBoolean
                Case TargetBefore.BeforeShiftAbsence
                    sysTarget.BeforeShiftAbsence = inf.EditValueBoolean
            End Select

            '当日用設定
            Select Case inf.ID
                Case TargetToday.AcceptExecuteUseDefault
                    sysTarget.AcceptExecuteUseDefault = inf.EditValueBoolean
                Case TargetToday.UseVoteSum
                    sysTarget.UseVoteSum = inf.EditValueBoolean
            End Select

            'TSK用設定
            Select Case inf.ID
                ' Same nothing-selected check as the other combo rows. The code is cast to
                ' AcceptVoterTypeKind.
                Case TargetTSK.VoterTypeDefault
                    tgi = inf.EditValueInteger
                    result = (tgi <> Int32.MinValue)
                    If (result) Then
                        sysTarget.AcceptVoterType = CType(tgi, AcceptVoterTypeKind)
                    Else
                        Me.ShowInformationBox(Me, "受付画面の投票方法を選択してください。")
                    End If
            End Select

            '保存に失敗したらフォーカスを移す
            If (result = False) Then
                ' inf.EditCell is the cell object placed in the grid, so it can become CurrentCell
                ' directly. This puts the user on the setting to fix.
                Me.DgvAccept.CurrentCell = inf.EditCell
                Me.DgvAccept.CurrentCell.Selected = True
                'フラグをリセットする
                sysTarget.ResetSaveSetting()
                Exit For
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Turns an enum type into a Code/Text table with one row per value: Code is the number and
    ''' Text the member name. Enum.GetValues orders by value, so ItemKeyKind gives (9, Tabキー) before
    ''' (13, Enterキー) and ItemSoundKind ends with (255, ユーザー指定). Passing Nothing returns the empty
    ''' two-column table that showSetting uses as a fallback.
    ''' </summary>
    Private Function getMasterTable(ByRef typItemEnum As Type) As DataTable
        Dim table As DataTable
        table = New DataTable
        ' Columns added by name alone are String columns, so codes are held as text such as "9",
        ' matching the string values the combo cells compare against.
        table.Columns.Add("Code")
        table.Columns.Add("Text")

        Dim item As Integer
        If (typItemEnum IsNot Nothing) Then
            For Each item In System.Enum.GetValues(typItemEnum)
                table.Rows.Add(item, System.Enum.GetName(typItemEnum, item))
            Next
        End If

        Return table
    End Function
    ''' <summary>
    ''' Rebuilds the grid from AppGlobal.System in four steps. It chooses the entries the user may
    ''' see, builds the lookup tables, creates one row per entry with an edit cell preloaded from
    ''' the current setting, then disposes the tables. It returns False only when the group query
    ''' fails. With no visible entries it returns True but disables the update button.
    ''' </summary>
    Private Function showSetting() As Boolean
        Dim result As Boolean = True

        ' Clearing both rows and mTargets keeps grid row order equal to list order, which the row
        ' loop below relies on.
        Me.DgvAccept.Rows.Clear()
        Me.DgvAccept.ScrollBars = ScrollBars.None
        Me.mTargets.Clear()

        Dim datItemAcceptClear As DataTable
        Dim datItemAcceptKana As DataTable
        Dim datItemSoundKind As DataTable
        Dim datItemKeyKind As DataTable
        Dim datItemLevel As DataTable
        Dim datItemVoterType As DataTable

        Dim intLoop As Integer
        Dim bolIsMaster As Boolean

        Dim strSQL As String
        Dim ex As Exception

        Dim intIndex As Integer
        Dim inf As TargetInformation
        Dim strValue As String
        '-----------------------------------------------------TexBox用定義
        Dim intEditMaxLength As Integer
        Dim strText As String
        '-----------------------------------------------------DgV用Item
        If AppGlobal.User.IsAdministrator Then
            For intLoop = 0 To Me.TARGETINFO_SENCOM.Length - 1
                mTargets.Add(Me.TARGETINFO_SENCOM(intLoop))
            Next
        End If

        If AppGlobal.User.IsMaster Then
            'ユーザーがマスター権限を所持しているとき
            For intLoop = 0 To Me.TARGETINFO_COMMON.Length - 1
                mTargets.Add(Me.TARGETINFO_COMMON(intLoop))
            Next

            'ユーザーがマスター権限を所持しているとき　不在者、期日前で分岐
            If AppGlobal.System.SystemBefore Then

                For intLoop = 0 To Me.TARGETINFO_BEFORE.Length - 1
                    mTargets.Add(Me.TARGETINFO_BEFORE(intLoop))
                Next

            Else

                For intLoop = 0 To Me.TARGETINFO_TODAY.Length - 1
                    'リモートサーバーの時は設定しない
                    bolIsMaster = True
                    Select Case TARGETINFO_TODAY(intLoop).ID
                        Case TargetToday.UseVoteSum
                            bolIsMaster = AppGlobal.Terminal.ModeKind <> TerminalModeKind.SERVER
                    End Select
                    If bolIsMaster Then
                        mTargets.Add(Me.TARGETINFO_TODAY(intLoop))
                    End If
                Next
            End If

            For intLoop = 0 To Me.TARGETINFO_TSK.Length - 1
                mTargets.Add(Me.TARGETINFO_TSK(intLoop))
            Next
        End If

        ' With nothing to show, the update button is disabled and True is returned before any
        ' table or query is made.
        If (mTargets.Count < 1) Then
            Me.BtnUpdate.Enabled = False
            Return result
        End If

        ' Enum-based tables for the combo cells. Each is built even when its row is hidden, and
        ' all are disposed after the loop.
        datItemAcceptClear = getMasterTable(GetType(ItemAcceptClear))
        datItemAcceptKana = getMasterTable(GetType(ItemAcceptKana))
        datItemSoundKind = getMasterTable(GetType(ItemSoundKind))
        datItemKeyKind = getMasterTable(GetType(ItemKeyKind))
        datItemVoterType = getMasterTable(GetType(ItemVoterType))
        datItemLevel = Nothing

        'データの設定
        '-----------------------------------------------------DgV用Item設定
        strSQL = "SELECT [レベル]AS[Code]," & _
                           "[グループ]AS[Text] " & _
                      "FROM グループ情報 ORDER BY [レベル]ASC;"
        ' User groups are read ordered by level ascending, so higher levels appear lower in the
        ' drop-down. On failure an empty table is used instead, result becomes False, and the rows
        ' built below are discarded at the end.
        Try
            datItemLevel = AppGlobal.DB.GetDataTable(strSQL)
        Catch ex
            Me.ShowErrorBox(AppGlobal.User, "情報の取得中にエラーが発生しました。", ex, strSQL)
            datItemLevel = getMasterTable(Nothing)
            '失敗
            result = False
        End Try
        '-----------------------------------------------------
        For intLoop = 0 To Me.mTargets.Count - 1
            ' Each entry gets a new row with a read-only label. Its edit cell is chosen by ID in
            ' the blocks below and placed in column 1.
            inf = Me.mTargets.Item(intLoop)
            intIndex = Me.DgvAccept.Rows.Add()
            Me.DgvAccept.Item(COLIDX_NAME, intIndex).ValueType = GetType(String)
            Me.DgvAccept.Item(COLIDX_NAME, intIndex).Value = inf.Text
            Me.DgvAccept.Item(COLIDX_NAME, intIndex).ReadOnly = True

            '------投票データ抽出用DVG---------------------
            Select Case inf.ID
                Case TargetSencom.AcceptTextVote
                    ' Each text label setting in this group takes at most 10 characters.
                    intEditMaxLength = 10
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, AppGlobal.System.AcceptTextVote)
                Case TargetSencom.AcceptTextBook
                    intEditMaxLength = 10
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, AppGlobal.System.AcceptTextBook)
                Case TargetSencom.AcceptTextPage
                    intEditMaxLength = 10
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, AppGlobal.System.AcceptTextPage)
                Case TargetSencom.AcceptTextLine
                    intEditMaxLength = 10
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, AppGlobal.System.AcceptTextLine)
                Case TargetSencom.AcceptTextSex
                    intEditMaxLength = 10
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, AppGlobal.System.AcceptTextSex)
                Case TargetSencom.AcceptTextElect
                    intEditMaxLength = 10
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, AppGlobal.System.AcceptTextElect)
            End Select

            Select Case inf.ID
                    '-----------------------------------------------------ComboBox用DVG
                Case TargetCommon.AcceptClear
                    ' The current value is passed as text so the combo can preselect the item
                    ' whose Code string equals it.
                    strText = AppGlobal.System.AcceptClear
                    inf.EditCell = Me.createEditCellComboBox(datItemAcceptClear, strText)
                    AppGlobal.System.AcceptClear = strText
                Case TargetCommon.AcceptSearchMax
                    ' Search maximum and history count take at most 5 characters. The key filter
                    ' in CellTextBoxInteger_KeyPress limits them to digits and a leading minus.
                    intEditMaxLength = 5
                    strText = AppGlobal.System.AcceptSearchMax
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, strText)
                    AppGlobal.System.AcceptSearchMax = strText
                Case TargetCommon.AcceptKanaText
                    strText = AppGlobal.System.AcceptKanaText
                    inf.EditCell = Me.createEditCellComboBox(datItemAcceptKana, strText)
                    AppGlobal.System.AcceptKanaText = strText
                    '-----------------------------------------------------CheckBox用DVG
                Case TargetCommon.AcceptNeedDeputy
                    Dim bolNeedDeputy As Boolean
                    bolNeedDeputy = AppGlobal.System.AcceptNeedDeputy
                    inf.EditCell = Me.createEditCellCheckBox(bolNeedDeputy)
                    AppGlobal.System.AcceptNeedDeputy = bolNeedDeputy
                Case TargetCommon.AcceptNeedWitness
                    Dim bolNeedWitness As Boolean
                    bolNeedWitness = AppGlobal.System.AcceptNeedWitness
                    inf.EditCell = Me.createEditCellCheckBox(bolNeedWitness)
                    AppGlobal.System.AcceptNeedWitness = bolNeedWitness
                    '-----------------------------------------------------TextBox用DVG
                Case TargetCommon.AcceptHistoryCount
                    intEditMaxLength = 5
                    strText = AppGlobal.System.AcceptHistoryCount
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, strText)
                    AppGlobal.System.AcceptHistoryCount = strText
                Case TargetCommon.AcceptSoundKind
                    strText = AppGlobal.System.AcceptSoundKind
                    inf.EditCell = Me.createEditCellComboBox(datItemSoundKind, strText)
                    AppGlobal.System.AcceptSoundKind = strText
                Case TargetCommon.AcceptSoundPath
                    ' The sound path cell takes 80 characters and can also be filled by
                    ' double-clicking it.
                    intEditMaxLength = 80
                    strText = AppGlobal.System.AcceptSoundPath
                    inf.EditCell = Me.createEditCellTextBox(intEditMaxLength, strText)
                    AppGlobal.System.AcceptSoundPath = strText
                Case TargetCommon.AcceptLevelDayChange
                    strText = AppGlobal.System.AcceptLevelDayChange
                    ' Both level settings use the database group table, and each cell gets its own
                    ' copied item array.
                    inf.EditCell = Me.createEditCellComboBox(datItemLevel, strText)
                    AppGlobal.System.AcceptLevelDayChange = strText
                Case TargetCommon.AcceptClearAttention
                    Dim bolAcceClear_Attention As Boolean
                    bolAcceClear_Attention = AppGlobal.System.AcceptClearAttention
                    inf.EditCell = Me.createEditCellCheckBox(bolAcceClear_Attention)
                    AppGlobal.System.AcceptClearAttention = bolAcceClear_Attention
                Case TargetCommon.AcceptShowMessage
                    Dim bolShowMessage As Boolean
                    bolShowMessage = AppGlobal.System.AcceptShowMessage
                    inf.EditCell = Me.createEditCellCheckBox(bolShowMessage)
                    AppGlobal.System.AcceptShowMessage = bolShowMessage
                Case TargetCommon.AcceptShowDayAttention
                    Dim bolShowDayAttention As Boolean
                    bolShowDayAttention = AppGlobal.System.AcceptShowDayAttention
                    inf.EditCell = Me.createEditCellCheckBox(bolShowDayAttention)
                    AppGlobal.System.AcceptShowDayAttention = bolShowDayAttention
                Case TargetCommon.AcceptVotePrintEnabled
                    strText = AppGlobal.System.AcceptVotePrintEnabled
                    inf.EditCell = Me.createEditCellComboBox(datItemLevel, strText)
                    AppGlobal.System.AcceptVotePrintEnabled = strText
                Case TargetCommon.AcceptWideButtonEnabled
                    Dim bolAcceptWideButtonEnabled As Boolean
                    bolAcceptWideButtonEnabled = AppGlobal.System.AcceptWideButtonEnabled
                    inf.EditCell = Me.createEditCellCheckBox(bolAcceptWideButtonEnabled)
                    AppGlobal.System.AcceptWideButtonEnabled = bolAcceptWideButtonEnabled
                Case TargetCommon.AcceptFamlyCodeUse
                    Dim bolAcceptFamlyCodeUse As Boolean
                    bolAcceptFamlyCodeUse = AppGlobal.System.AcceptFamlyCodeUse
                    inf.EditCell = Me.createEditCellCheckBox(bolAcceptFamlyCodeUse)
                    AppGlobal.System.AcceptFamlyCodeUse = bolAcceptFamlyCodeUse
                Case TargetCommon.AcceptTransMessage
                    Dim bolAcceptTransMessage As Boolean
                    bolAcceptTransMessage = AppGlobal.System.AcceptTransMessage
                    inf.EditCell = Me.createEditCellCheckBox(bolAcceptTransMessage)
                    AppGlobal.System.AcceptTransMessage = bolAcceptTransMessage
                Case TargetCommon.AcceptTicket
                    Dim bolAccepTicket As Boolean
                    bolAccepTicket = AppGlobal.System.AcceptTicket
                    inf.EditCell = Me.createEditCellCheckBox(bolAccepTicket)
                    AppGlobal.System.AcceptTicket = bolAccepTicket

                Case TargetCommon.AcceptUseBackground
                    Dim bolUsebackground As Boolean
                    bolUsebackground = AppGlobal.System.AcceptUseBackground
                    inf.EditCell = Me.createEditCellCheckBox(bolUsebackground)
                    AppGlobal.System.AcceptUseBackground = bolUsebackground

                Case TargetCommon.AcceptUseFocusKey
                    ' The two stored flags become one combo value. Enter only gives "13" and Tab
                    ' only gives "9". Both set or both clear leave the string empty, so no item is
                    ' preselected and getInput will ask for a choice.
                    strValue = String.Empty
                    If (AppGlobal.System.AcceptUseEnterFocus And Not AppGlobal.System.AcceptUseTabFocus) Then
                        intEditMaxLength = ItemKeyKind.Enterキー
                        strValue = intEditMaxLength.ToString
                    ElseIf (AppGlobal.System.AcceptUseTabFocus And Not AppGlobal.System.AcceptUseEnterFocus) Then
                        intEditMaxLength = ItemKeyKind.Tabキー
                        strValue = intEditMaxLength.ToString
                    End If
                    inf.EditCell = Me.createEditCellComboBox(datItemKeyKind, strValue)

                Case TargetCommon.AcceptShowPollingPlace
                    Dim bolShowPollPlace As Boolean
                    bolShowPollPlace = AppGlobal.System.AcceptShowPollingPlace
                    inf.EditCell = Me.createEditCellCheckBox(bolShowPollPlace)
                    AppGlobal.System.AcceptShowPollingPlace = bolShowPollPlace

                Case TargetCommon.AcceptShowTownName
                    Dim bolShowTownName As Boolean
                    bolShowTownName = AppGlobal.System.AcceptShowTownName
                    inf.EditCell = Me.createEditCellCheckBox(bolShowTownName)
                    AppGlobal.System.AcceptShowTownName = bolShowTownName

            End Select

            Select Case inf.ID
                Case TargetBefore.AcceptUnitAction
                    Dim bolUnitAction As Boolean
                    bolUnitAction = AppGlobal.System.AcceptUnitAction
                    inf.EditCell = Me.createEditCellCheckBox(bolUnitAction)
                    AppGlobal.System.AcceptUnitAction = bolUnitAction
                Case TargetBefore.PrintOathButtonBefore
                    Dim bolOathButtonBefore As Boolean
                    bolOathButtonBefore = AppGlobal.System.PrintOathButtonBefore
                    inf.EditCell = Me.createEditCellCheckBox(bolOathButtonBefore)
                    AppGlobal.System.PrintOathButtonBefore = bolOathButtonBefore
                Case TargetBefore.PrintOathButtonAbsent
                    Dim bolOathButtonAbsent As Boolean
                    bolOathButtonAbsent = AppGlobal.System.PrintOathButtonAbsent
                    inf.EditCell = Me.createEditCellCheckBox(bolOathButtonAbsent)
                    AppGlobal.System.PrintOathButtonAbsent = bolOathButtonAbsent
                Case TargetBefore.ShowPersonNumberBefore
                    Dim bolAcceptShowPersonNumberBefore As Boolean
                    bolAcceptShowPersonNumberBefore = AppGlobal.System.ShowPersonNumberBefore
                    inf.EditCell = Me.createEditCellCheckBox(bolAcceptShowPersonNumberBefore)
                    AppGlobal.System.ShowPersonNumberBefore = bolAcceptShowPersonNumberBefore
                Case TargetBefore.AcceptBefAgeBefore
                    Dim bolAccepBefAgeBefore As Boolean
                    bolAccepBefAgeBefore = AppGlobal.System.AcceptBefAgeBefore
                    inf.EditCell = Me.createEditCellCheckBox(bolAccepBefAgeBefore)
                    AppGlobal.System.AcceptBefAgeBefore = bolAccepBefAgeBefore
                Case TargetBefore.AcceptAftAgeAbsent
                    Dim bolAcceptAftAgeAbsent As Boolean
                    bolAcceptAftAgeAbsent = AppGlobal.System.AcceptAftAgeAbsent
                    inf.EditCell = Me.createEditCellCheckBox(bolAcceptAftAgeAbsent)
                    AppGlobal.System.AcceptAftAgeAbsent = bolAcceptAftAgeAbsent
                Case TargetBefore.BeforeShiftAbsence
                    Dim bolBeforeShiftAbsence As Boolean
                    bolBeforeShiftAbsence = AppGlobal.System.BeforeShiftAbsence
                    inf.EditCell = Me.createEditCellCheckBox(bolBeforeShiftAbsence)
                    AppGlobal.System.BeforeShiftAbsence = bolBeforeShiftAbsence
            End Select
            '-----------------------------------------------------CheckBox用DVG
            Select Case inf.ID
                Case TargetToday.AcceptExecuteUseDefault
                    Dim bolExecuteUseDefault As Boolean
                    bolExecuteUseDefault = AppGlobal.System.AcceptExecuteUseDefault
                    inf.EditCell = Me.createEditCellCheckBox(bolExecuteUseDefault)
                    AppGlobal.System.AcceptExecuteUseDefault = bolExecuteUseDefault
                Case TargetToday.UseVoteSum
                    Dim bolUseVoteSum As Boolean
                    bolUseVoteSum = AppGlobal.System.UseVoteSum
                    inf.EditCell = Me.createEditCellCheckBox(bolUseVoteSum)
                    AppGlobal.System.UseVoteSum = bolUseVoteSum
            End Select

            Select Case inf.ID
                    '--------------------------------TSK用設定用ComboBox
                Case TargetTSK.VoterTypeDefault
                    strText = AppGlobal.System.AcceptVoterType
                    inf.EditCell = Me.createEditCellComboBox(datItemVoterType, strText)
                    AppGlobal.System.AcceptVoterType = strText
            End Select
            ' The same cell object kept in inf.EditCell goes into column 1, which lets the event
            ' handlers and getInput match rows by comparing cells.
            Me.DgvAccept.Item(COLIDX_EDIT, intIndex) = inf.EditCell
        Next
        ' The combo cells hold their own item arrays, so the tables can be disposed once every row
        ' is built.
        If datItemAcceptClear IsNot Nothing Then
            datItemAcceptClear.Dispose()
            datItemAcceptClear = Nothing
        End If

        If datItemAcceptKana IsNot Nothing Then
            datItemAcceptKana.Dispose()
            datItemAcceptKana = Nothing
        End If

        If datItemSoundKind IsNot Nothing Then
            datItemSoundKind.Dispose()
            datItemSoundKind = Nothing
        End If

        If datItemKeyKind IsNot Nothing Then
            datItemKeyKind.Dispose()
            datItemKeyKind = Nothing
        End If

        If datItemLevel IsNot Nothing Then
            datItemLevel.Dispose()
            datItemLevel = Nothing
        End If

        If datItemVoterType IsNot Nothing Then
            datItemVoterType.Dispose()
            datItemVoterType = Nothing
        End If

        ' After a failed group query the grid and list are emptied, and the update button is
        ' disabled just below.
        If (result = False) Then
            Me.DgvAccept.Rows.Clear()
            Me.mTargets.Clear()
        End If
        Me.DgvAccept.ScrollBars = ScrollBars.Both
        Me.BtnUpdate.Enabled = result
        Return result
    End Function
#End Region
#Region "内部クラス"
    ''' <summary>
    ''' Pairs a setting ID and label with the edit cell built for it, and reads that cell's value as
    ''' Boolean, Integer or String for getInput.
    ''' </summary>
    Private Class TargetInformation
        Private mID As Integer
        Private mText As String
        Private mEditCell As DataGridViewCell

        ''' <summary>
        ''' EditCell starts as Nothing until showSetting builds it. Until then EditValueBoolean
        ''' gives False and EditValueString an empty string.
        ''' </summary>
        Public Sub New(ByRef strText As String, ByVal intID As Integer)
            Me.mID = intID
            Me.mText = strText
            Me.mEditCell = Nothing
            Return
        End Sub
        Public ReadOnly Property ID() As Integer
            Get
                Return Me.mID
            End Get
        End Property
        Public ReadOnly Property Text() As String
            Get
                Return Me.mText
            End Get
        End Property
        ''' <summary>
        ''' Replaced on every showSetting run, so it always refers to the cell now in the grid.
        ''' </summary>
        Public Property EditCell() As DataGridViewCell
            Get
                Return Me.mEditCell
            End Get
            Set(ByVal value As DataGridViewCell)
                Me.mEditCell = value
            End Set
        End Property
        ''' <summary>
        ''' True only when a cell exists, was built with a Boolean ValueType and holds True. Text
        ''' and combo cells always read False.
        ''' </summary>
        Public ReadOnly Property EditValueBoolean() As Boolean
            Get
                Return (Me.mEditCell IsNot Nothing) AndAlso (Me.mEditCell.ValueType Is GetType(Boolean)) AndAlso CBool(Me.mEditCell.Value)
            End Get
        End Property
        ''' <summary>
        ''' Parses EditValueString with TryParseInteger. Whenever the parse reports failure, the
        ''' result is Int32.MinValue, the sentinel getInput treats as no value. For example, "13"
        ''' gives 13.
        ''' </summary>
        Public ReadOnly Property EditValueInteger() As Integer
            Get
                Dim intValue As Integer = Int32.MinValue
                If (AppGlobal.Format.TryParseInteger(Me.EditValueString, intValue) = False) Then
                    intValue = Int32.MinValue
                End If
                Return intValue
            End Get
        End Property
        ''' <summary>
        ''' A combo cell gives its selected Code string and a text cell its text. Without a cell the
        ''' result is an empty string.
        ''' </summary>
        Public ReadOnly Property EditValueString() As String
            Get
                If (Me.mEditCell IsNot Nothing) Then
                    Return CStr(Me.mEditCell.Value)
                End If
                Return String.Empty
            End Get
        End Property
        ''' <summary>
        ''' Returns Nothing for a null or empty value and for exactly "0", and returns anything else
        ''' unchanged. For example, "00" is returned as "00".
        ''' </summary>
        Public ReadOnly Property EditValueStringZeroToNothing() As String
            Get
                Dim strValue As String
                strValue = Me.EditValueString
                If String.IsNullOrEmpty(strValue) Then
                    Return Nothing
                ElseIf strValue.Equals("0") Then
                    Return Nothing
                End If
                Return strValue
            End Get
        End Property
    End Class
#End Region
#Region "表示項目"
    ''' <summary>
    ''' These enums feed getMasterTable. Member names become the drop-down text and the numbers
    ''' become the stored codes. Renaming a member changes what users see, and renumbering changes
    ''' the saved values.
    ''' </summary>
    Private Enum ItemAcceptClear
        カナ氏名クリア = 1
        生年月日クリア = 2
    End Enum
    Private Enum ItemAcceptKana
        半角カナ = 0
        ひらがな = 1
    End Enum
    ''' <summary>
    ''' ユーザー指定 (255) is the only kind for which getInput requires a non-empty sound path.
    ''' </summary>
    Private Enum ItemSoundKind
        再生なし = 0
        PCブザー音 = 1
        ビープ音 = 10
        警告メッセージの音 = 11
        情報メッセージの音 = 12
        システムエラーの音 = 13
        問い合わせメッセージの音 = 14
        ユーザー指定 = 255
    End Enum
    ''' <summary>
    ''' Values 13 and 9 are the Enter and Tab character codes. showSetting and getInput convert
    ''' between them and the two focus flags.
    ''' </summary>
    Private Enum ItemKeyKind
        Enterキー = 13
        Tabキー = 9
    End Enum
    Private Enum ItemVoterType
        代理 = 1
        本人 = 2
    End Enum
#End Region
End Class
