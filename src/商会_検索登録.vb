' Runs a vote-acceptance screen that shows a voter's ballot units as numbered labels named "Lbl"
' plus the formatted unit number. Each label's text and colours hold its state: blank is not
' available, a number is free, the selected back colour means picked for acceptance, and "済" with
' the accept back colour means already recorded, optionally with the cancel fore colour marking it
' for cancellation. ShowDataAccept paints the labels from the loaded vote rows and keeps each
' unit's 処理ID in its Tag. Clicks, F07 and the branch-number box change label states, and
' acceptance and cancellation turn the marked labels into INSERT or UPDATE statements on [投票情報]
' that VoteInfoExecuteSQL commits or rolls back together, after which the labels and the running
' total are repainted. The mNotClear flag is raised around these writes so that clearing the
' screen keeps the way, date and count fields.
Imports System.Data.Common

Public Class 商会_検索登録
    Inherits 商会_Basis

#Region " コンストラクタ "
    ''' <summary>
    ''' The parameterless form passes Long.MinValue, Date.MinValue and empty strings as keys; every
    ''' overload ends in the full constructor below.
    ''' </summary>
    Public Sub New()
        Me.New(Long.MinValue, String.Empty, Date.MinValue, Date.MinValue)
    End Sub
    Public Sub New(ByVal lngPersonNumber As Long, ByVal strListKindCode As String, ByVal datExecuteDay As Date, ByVal datAcceptDay As Date)
        Me.New(lngPersonNumber, strListKindCode, datExecuteDay, datAcceptDay, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, False)
    End Sub
    Public Sub New(ByVal lngPersonNumber As Long, ByVal strListKindCode As String, ByVal datExecuteDay As Date, ByVal datAcceptDay As Date, ByVal blnFromAftSerch As Boolean)
        Me.New(lngPersonNumber, strListKindCode, datExecuteDay, datAcceptDay, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, blnFromAftSerch)
    End Sub

    ''' <summary>
    ''' Passes person, list kind and execution day to the base, then keeps the search values in
    ''' fields that Initialize later copies into the search text boxes.
    ''' </summary>
    Public Sub New(ByVal lngPersonNumber As Long, ByVal strListKindCode As String, ByVal datExecuteDay As Date, ByVal datAcceptDay As Date, _
                   ByVal strPollsCode As String, ByVal strBookNum As String, ByVal strPageNum As String, ByVal strLineNum As String, _
                   ByVal strSexCode As String, ByVal strExeDayID As String, ByVal strNameKana As String, ByVal strBirthday As String, _
                   ByVal blnFromAftSerch As Boolean)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        MyBase.New(lngPersonNumber, strListKindCode, datExecuteDay)
        mDefaultAcceptDay = datAcceptDay
        mDefaultPollsCode = strPollsCode
        mDefaultBookNum = strBookNum
        mDefaultPageNum = strPageNum
        mDefaultLineNum = strLineNum
        mDefaultSexCode = strSexCode
        mDefaultExeDayID = strExeDayID
        mDefaultNameKana = strNameKana
        mDefaultBirthday = strBirthday
        mFromAftSerch = blnFromAftSerch
        If mFromAftSerch Then
            BtnSearch.Select()
        End If
        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' Search defaults captured by the full constructor and written into TxtPollsCode through
    ''' TxtBirthday by Initialize.
    ''' </summary>
    Private mDefaultPollsCode As String
    Private mDefaultBookNum As String
    Private mDefaultPageNum As String
    Private mDefaultLineNum As String
    Private mDefaultSexCode As String
    Private mDefaultExeDayID As String
    Private mDefaultNameKana As String
    Private mDefaultBirthday As String
    Private mDefaultAcceptDay As Date
    Private mFromAftSerch As Boolean
    ''' <summary>
    ''' While True, ClearControls leaves the way radios, accept date, LblMax and LblSelectCount
    ''' alone. Accept and ExecCanecl raise it, and DoAcceptAfter or ExecCanecl lower it, so the
    ''' screen still shows the units just written.
    ''' </summary>
    Private mNotClear As Boolean = False
#End Region

#Region " イベント "

    Protected Overrides Sub OnChangeState(ByRef value As FormAcceptStateKind)
        MyBase.OnChangeState(value)

        ' Overrides can run while the base constructor is still working, before this class's
        ' InitializeComponent, so BtnReset is tested for Nothing first; when it exists the way
        ' panel is enabled whatever the new state is.
        If Not Me.BtnReset Is Nothing Then
            Me.PnlWay.Enabled = CType(True, Boolean)
        End If
    End Sub

    Protected Overrides Sub OnChangeTextFocusBackColor(ByRef colFocus As Color)
        MyBase.OnChangeTextFocusBackColor(colFocus)

        If Not Me.TxtAcceptDay Is Nothing Then
            Me.TxtAcceptDay.BackFocusColor = colFocus
        End If
    End Sub

    Protected Overrides Sub OnChangeTextFocusForeColor(ByRef colFocus As Color)
        MyBase.OnChangeTextFocusForeColor(colFocus)

        If Not Me.TxtAcceptDay Is Nothing Then
            Me.TxtAcceptDay.ForeFocusColor = colFocus
        End If
    End Sub

    ''' <summary>
    ''' Pushes the theme colour to the checked look of the way radios. Is compares exact runtime
    ''' types, so only controls whose type is exactly ControlBasisRadioButton are recoloured. The
    ''' fore and focus colour overrides below use the same loop.
    ''' </summary>
    Protected Overrides Sub OnChangeThemaSubBackColor(ByRef colThema As Color)
        Dim mType As System.Type
        Dim mCount As Integer

        MyBase.OnChangeThemaSubBackColor(colThema)

        If Not Me.BtnReset Is Nothing Then
            For mCount = 0 To Me.PnlWay.Controls.Count - 1
                mType = Me.PnlWay.Controls.Item(mCount).GetType
                If mType Is GetType(ValroVio.ControlBasisRadioButton) Then
                    DirectCast(Me.PnlWay.Controls.Item(mCount), ControlBasisRadioButton).CheckedBackColor = colThema
                    DirectCast(Me.PnlWay.Controls.Item(mCount), ControlBasisRadioButton).CheckedBackFocus = colThema
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same exact-type loop as the back colour override, applied to the checked fore colour.
    ''' </summary>
    Protected Overrides Sub OnChangeThemaSubForeColor(ByRef colThema As Color)

        Dim mType As System.Type
        Dim mCount As Integer

        MyBase.OnChangeThemaSubForeColor(colThema)

        If Not Me.BtnReset Is Nothing Then
            For mCount = 0 To Me.PnlWay.Controls.Count - 1
                mType = Me.PnlWay.Controls.Item(mCount).GetType
                If mType Is GetType(ValroVio.ControlBasisRadioButton) Then
                    DirectCast(Me.PnlWay.Controls.Item(mCount), ControlBasisRadioButton).CheckedForeColor = colThema
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same exact-type loop again, applied to the checked fore colour shown while focused.
    ''' </summary>
    Protected Overrides Sub OnChangeThemaSubFocusColor(ByRef colThema As Color)
        Dim mType As System.Type
        Dim mCount As Integer

        MyBase.OnChangeThemaSubFocusColor(colThema)

        If Not Me.BtnReset Is Nothing Then
            For mCount = 0 To Me.PnlWay.Controls.Count - 1
                mType = Me.PnlWay.Controls.Item(mCount).GetType
                If mType Is GetType(ValroVio.ControlBasisRadioButton) Then
                    DirectCast(Me.PnlWay.Controls.Item(mCount), ControlBasisRadioButton).CheckedForeFocusColor = colThema
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' F03 clears for the next voter. Confirmation is asked only when AcceptClearAttention is on, a
    ''' voter is loaded (DATA) and at least one unit is selected, and declining leaves everything
    ''' untouched. AcceptClear then chooses the focus: KANA goes to the kana box, BIRTHDAY to the
    ''' birthday box. Any other value only empties AcceptElectionID and IsAccept, without clearing
    ''' controls or changing State.
    ''' </summary>
    Protected Overrides Sub OnFunction03Click(ByVal sender As Object, ByVal e As System.EventArgs)
        FunctionButtons.IsCtrlDown = False
        If AppGlobal.System.AcceptClearAttention AndAlso
           (Me.State = FormAcceptStateKind.DATA) AndAlso
           (Me.GetSelectedSenkyokenKoSuu > 0) Then
            'それ以外は、確認のメッセージを表示
            If AppGlobal.Msg.Show(Me, MessageID.OTHERQUS画面消去確認F3, _
                                  Me.BtnAccept.Text, Me.TextF03.Replace("\n", String.Empty).Trim, True) = False Then

                '処理を中断
                Exit Sub
            End If
        End If
        Me.AcceptElectionID.Clear()
        Me.IsAccept = False
        Select Case AppGlobal.System.AcceptClear
            Case AcceptClearKind.KANA
                ClearControls()
                Me.TxtNameKana.Select()
                State = FormAcceptStateKind.NODATA
            Case AcceptClearKind.BIRTHDAY
                ClearControls()
                Me.TxtBirthday.Select()
                State = FormAcceptStateKind.NODATA
        End Select
    End Sub
    ''' <summary>
    ''' Same confirmation rule as F03, but it always clears the controls and sends focus to the
    ''' barcode box, ready for the next scan.
    ''' </summary>
    Protected Overrides Sub OnFunction04Click(ByVal sender As Object, ByVal e As System.EventArgs)
        FunctionButtons.IsCtrlDown = False

        If AppGlobal.System.AcceptClearAttention AndAlso
           (State = FormAcceptStateKind.DATA) AndAlso
           (Me.GetSelectedSenkyokenKoSuu > 0) Then
            'それ以外は、確認のメッセージを表示
            If AppGlobal.Msg.Show(Me, MessageID.OTHERQUS画面消去確認F4, _
                                  Me.BtnAccept.Text, Me.TextF04.Replace("\n", String.Empty).Trim, False) = False Then

                '処理を中断
                Exit Sub
            End If
        End If

        Me.AcceptElectionID.Clear()
        Me.IsAccept = False
        ClearControls()
        Me.TxtBarcode.Select()
        State = FormAcceptStateKind.NODATA
    End Sub
    ''' <summary>
    ''' Empty override, so F06 does nothing on this form.
    ''' </summary>
    Protected Overrides Sub OnFunction06Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Selects every unit that is still free: default back colour, non-blank and not "済". Accepted
    ''' and blank units are skipped. Example: with LblMax 3 and unit 2 "済", units 1 and 3 turn
    ''' selected. LblSelectCount is then recounted from all labels. An unparsable LblMax leaves max
    ''' at 0 and nothing changes.
    ''' </summary>
    Protected Overrides Sub OnFunction07Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lblName As String
        Dim Lbl As System.Windows.Forms.Label
        Dim max As Integer
        Int32.TryParse(Me.LblMax.Text, max)
        For lbl_no As Integer = 1 To max
            lblName = String.Empty
            Lbl = Nothing

            lblName = "Lbl" + lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)
            Lbl = DirectCast(Me.Controls.Item(lblName), Label)

            If Lbl.BackColor.Equals(SenkyokenKoSuuDefaultBackColor) AndAlso
            Not Lbl.Text.Equals(String.Empty) AndAlso
            Not Lbl.Text.Equals("済") Then
                Lbl.BackColor = SenkyokenKoSuuSelectedBackColor
            End If
        Next lbl_no
        Lbl = Nothing

        Me.LblSelectCount.Text = Me.GetSelectedSenkyokenKoSuu().ToString

    End Sub
    ''' <summary>
    ''' Shows the voting-status form for the loaded voter's election when data is on screen,
    ''' otherwise for the single election configured globally. A Date.MinValue day or an empty list
    ''' kind stops silently. Focus then returns to the default search field.
    ''' </summary>
    Protected Overrides Sub OnFunction08Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim dayExec As Date
        Dim listKindCode As String

        If Me.State = FormAcceptStateKind.DATA Then
            dayExec = Me.KeyExecuteDay
            listKindCode = Me.KeyListKindCode
        Else
            dayExec = AppGlobal.Election.OnlyExecuteDay
            listKindCode = AppGlobal.Election.OnlyListKindCode
        End If

        If dayExec = Date.MinValue Then
            Exit Sub
        End If
        If listKindCode.Length < 1 Then
            Exit Sub
        End If

        FormSelector.Show_投票状況(dayExec, Me)

        Me.SetDefaultSearchFocus()
    End Sub

    ''' <summary>
    ''' F09 cancels through ExecCanecl so that the mNotClear guard surrounds the base cancel flow.
    ''' </summary>
    Protected Overrides Sub OnFunction09Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ExecCanecl()
    End Sub
    ''' <summary>
    ''' F11 resets only the running total, the same as BtnReset.
    ''' </summary>
    Protected Overrides Sub OnFunction11Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DoReset()
    End Sub

    ''' <summary>
    ''' Writes one INSERT per selected unit and repaints through AcceptResult only after every
    ''' statement succeeds and is committed. Returns False when no unit is selected (empty list) or
    ''' any statement fails. mNotClear is raised before the SQL is built and stays True even when
    ''' nothing is written, until DoAcceptAfter lowers it.
    ''' </summary>
    Protected Overrides Function Accept(ByRef bolAccept As Boolean, ByRef bolPrintLabel As Boolean) As Boolean

        Dim result As Boolean = False
        Dim sqlAry As ArrayList
        Me.mNotClear = True

        sqlAry = Me.VoteInfoMakeSQL4Accept()
        If sqlAry.Count > 0 Then
            If Me.VoteInfoExecuteSQL(sqlAry) = True Then

                Me.AcceptResult()

                result = True
            End If
        End If
        Return result
    End Function

    Protected Overrides Function acceptCheckItem() As Boolean

        ' Checks, in this order, that units exist (LblMax at least 1), the accept date parses, one
        ' voting way is chosen and at least one non-blank unit is selected. Each failure shows its
        ' own message and returns False, and the scan stops at the first selected unit.
        Dim inputStore As Boolean = False

        Dim lblName As String
        Dim Lbl As System.Windows.Forms.Label
        Dim max As Integer
        Dim lbl_no As Integer

        Dim nullDate As Date
        lblName = String.Empty
        Lbl = Nothing

        ' A non-numeric LblMax counts as zero and so fails the next check.
        If Not Int32.TryParse(Me.LblMax.Text, max) Then
            max = 0
        End If

        If max < 1 Then
            Me.ShowInformationBox(Me, "配布枚数がありません。")
            Return False
        End If

        ' Only whether the date parses matters here; the parsed value in nullDate is not used.
        If Not AppGlobal.Format.TryParseDate(Me.TxtAcceptDay.Text, nullDate) Then
            Me.ShowInformationBox(Me, "受付日が入力されていません。")
            Return False
        End If

        If Not Me.RdoWay1.Checked AndAlso Not Me.RdoWay2.Checked Then
            Me.ShowInformationBox(Me, "投票方法が指定されていません。")
            Return False
        End If

        inputStore = False
        For lbl_no = 1 To max
            Lbl = Nothing
            lblName = "Lbl" + lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)
            Lbl = DirectCast(Me.Controls.Item(lblName), Label)

            If Not Lbl.Text.Equals(String.Empty) Then
                If Lbl.BackColor.Equals(SenkyokenKoSuuSelectedBackColor) Then
                    inputStore = True
                    Exit For
                End If
            End If
        Next
        If Not inputStore Then
            Me.ShowInformationBox(Me, "口数内訳が選択されていません。")
        End If

        Return inputStore

    End Function

    ''' <summary>
    ''' Repaints after a committed insert. Each selected unit becomes "済" with the accept back
    ''' colour, and its Tag advances exactly as VoteInfoMakeSQL4Accept computed 处理ID, so a later
    ''' cancel targets the row just inserted. Example: Tag "2" was inserted as 処理ID 3 and becomes
    ''' "3"; a non-numeric Tag was inserted as 0 and becomes "0".
    ''' </summary>
    Protected Sub AcceptResult()
        Dim cnt As Integer
        Dim strLbl As String = String.Empty
        Dim Lbl As Label = Nothing

        Dim max As Integer
        Dim maxTotalCount As Integer
        Dim nowTotalCount As Integer

        Int32.TryParse(Me.LblMax.Text, max)
        If Not Int32.TryParse(Me.LbTotalCount.Text, maxTotalCount) Then
            maxTotalCount = 0
        End If

        cnt = 0

        For lbl_no As Integer = 1 To max
            Lbl = Nothing

            strLbl = "Lbl" + lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)
            Lbl = DirectCast(Me.Controls.Item(strLbl), Label)

            If Not Lbl.Text.Equals(String.Empty) Then

                If Lbl.BackColor.Equals(SenkyokenKoSuuSelectedBackColor) Then
                    Lbl.Text = "済"
                    Lbl.BackColor = SenkyokenKoSuuAcceptBackColor

                    If Not Int32.TryParse(Lbl.Tag.ToString, nowTotalCount) Then
                        nowTotalCount = 0
                    Else
                        nowTotalCount = (nowTotalCount + 1)
                    End If
                    Lbl.Tag = nowTotalCount.ToString
                    cnt = (cnt + 1)
                End If
            End If
        Next lbl_no
        Lbl = Nothing
        Me.TxtExeDayID.Text = BARCODE_ELECTION_ID_FORMAT
        Me.LblSelectCount.Text = GetSelectedSenkyokenKoSuu().ToString
        ' The total grows by the units accepted, e.g. "4" plus 2 units gives "6". ClearControls
        ' never resets LbTotalCount, so it accumulates across voters until DoReset.
        Me.LbTotalCount.Text = (maxTotalCount + cnt).ToString
    End Sub

    Protected Overrides Sub DoAcceptAfter(ByRef bolAccept As Boolean, ByRef bolPrintLabel As Boolean)
        ' Lowers the mNotClear guard raised in Accept so that later clears reset the whole screen.
        mNotClear = False
    End Sub

    Protected Sub ExecCanecl()
        ' Keeps the way, date and count fields during the clear inside DoCanecl. The guard is
        ' lowered again only if DoCanecl returns normally.
        mNotClear = True
        Me.DoCanecl()
        mNotClear = False
    End Sub

    Protected Overrides Function Cancel() As Boolean
        ' Cancels marked units. CancelCheckItem confirms first, then one UPDATE per marked "済"
        ' unit is run, and CancelResult repaints only after every statement succeeds and is
        ' committed.
        Dim result As Boolean = False
        Dim sqlAry As ArrayList

        If Me.CancelCheckItem() Then
            sqlAry = Me.VoteInfoMakeSQL4Cancel()
            If sqlAry.Count > 0 Then
                If Me.VoteInfoExecuteSQL(sqlAry) = True Then

                    Me.CancelResult()
                    result = True
                End If
            End If
        End If
        Return result
    End Function

    Protected Function CancelCheckItem() As Boolean

        ' Selected becomes 1 as soon as a "済" unit carries the cancel fore colour, 2 if "済" units
        ' exist but none is marked, and stays 0 if no unit is "済".
        Dim inputStore As Boolean = False

        Dim lblName As String
        Dim Lbl As System.Windows.Forms.Label
        Dim max As Integer
        Dim lbl_no As Integer
        Dim Selected As Integer = 0

        lblName = String.Empty
        Lbl = Nothing

        If Not Int32.TryParse(Me.LblMax.Text, max) Then
            max = 0
        End If

        If max < 1 Then
            Me.ShowInformationBox(Me, "配布枚数がありません。")
            Return False
        End If

        Selected = 0
        For lbl_no = 1 To max
            Lbl = Nothing
            lblName = "Lbl" + lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)
            Lbl = DirectCast(Me.Controls.Item(lblName), Label)

            If Not Lbl.Text.Equals(String.Empty) AndAlso
                Lbl.Text.Equals("済") Then

                If Lbl.ForeColor.Equals(SenkyokenKoSuuCancelForeColor) Then
                    Selected = 1
                    Exit For
                Else
                    Selected = 2
                End If
            End If
        Next

        ' Case 1 asks to cancel the marked units. Case 2 asks to delete all and, on Yes, marks
        ' every "済" unit so that VoteInfoMakeSQL4Cancel picks them all up. Example: units 1 and 3
        ' accepted and unmarked give case 2, and after Yes both are marked. On No, nothing is
        ' marked and False is returned.
        If Selected = 1 Then
            inputStore = Me.ShowQuestionBox(Me, "指定された口数内訳の投票を取消します。↓よろしいですか？", False)
        ElseIf Selected = 2 Then
            inputStore = Me.ShowQuestionBox(Me, "投票台帳類から【全て】削除します。↓よろしいですか？", False)
            If inputStore = True Then
                For lbl_no = 1 To max
                    Lbl = Nothing
                    lblName = "Lbl" + lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)
                    Lbl = DirectCast(Me.Controls.Item(lblName), Label)

                    If Not Lbl.Text.Equals(String.Empty) AndAlso
                        Lbl.Text.Equals("済") Then


                        If Lbl.ForeColor.Equals(SenkyokenKoSuuDefaultForeColor) Then
                            Lbl.ForeColor = SenkyokenKoSuuCancelForeColor
                        End If


                    End If
                Next
            End If
        Else
            Me.ShowInformationBox(Me, "口数内訳に取消対象がありません。")
            Return False
        End If

        Return inputStore
    End Function

    Protected Sub CancelResult()

        ' For each marked "済" unit, restores the number text and default colours. The restored
        ' text is lbl_no.ToString, not formatted with BARCODE_ELECTION_ID_FORMAT. Tag is left as
        ' is, so accepting the same unit again inserts Tag plus 1 as the new 処理ID.
        Dim cnt As Integer
        Dim strLbl As String = String.Empty
        Dim Lbl As Label = Nothing

        Dim max As Integer
        Dim maxTotalCount As Integer

        Int32.TryParse(Me.LblMax.Text, max)

        cnt = 0
        For lbl_no As Integer = 1 To max
            Lbl = Nothing

            strLbl = "Lbl" + lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)
            Lbl = DirectCast(Me.Controls.Item(strLbl), Label)

            If Not Lbl.Text.Equals(String.Empty) AndAlso
                Lbl.Text.Equals("済") Then

                If Lbl.ForeColor.Equals(SenkyokenKoSuuCancelForeColor) Then
                    Lbl.Text = lbl_no.ToString
                    Lbl.ForeColor = SenkyokenKoSuuDefaultForeColor
                    Lbl.BackColor = SenkyokenKoSuuDefaultBackColor
                    cnt += 1
                End If
            End If
        Next lbl_no

        ' The total shrinks by the units cancelled, e.g. "5" with 2 cancelled becomes "3"; an
        ' unparsable total is taken as 0.
        If cnt <> 0 Then
            If Not Int32.TryParse(Me.LbTotalCount.Text, maxTotalCount) Then
                maxTotalCount = 0
            End If

            Me.LbTotalCount.Text = (maxTotalCount - cnt).ToString

        End If
        Me.TxtExeDayID.Text = BARCODE_ELECTION_ID_FORMAT

        Lbl = Nothing
    End Sub

#End Region

#Region " メソッド "
    ''' <summary>
    ''' 画面項目クリア
    ''' </summary>
    Protected Overloads Overrides Sub ClearControls()

        ' The default clear also discards the search data.
        Me.ClearControls(True)

    End Sub

    ''' <summary>
    ''' 画面項目クリア
    ''' </summary>
    ''' <param name="bolDisposeSearchData">検索結果破棄true,検索結果無視false</param>
    Protected Overloads Overrides Sub ClearControls(ByRef bolDisposeSearchData As Boolean)

        ' Skipped while an accept or cancel is in progress; the base clear runs either way. Date
        ' text boxes inside PnlWay are emptied together with the radios, and the accept date
        ' defaults to today in yyyyMMdd form, as in Initialize.
        If mNotClear = False Then
            For Each ctrl As Control In Me.PnlWay.Controls
                If TypeOf ctrl Is ValroVio.ControlBasisRadioButton Then
                    DirectCast(ctrl, ValroVio.ControlBasisRadioButton).Checked = False
                End If
                If TypeOf ctrl Is ValroVio.ControlBasisTextboxDate Then
                    DirectCast(ctrl, ValroVio.ControlBasisTextboxDate).Text = String.Empty
                End If
            Next
            Me.TxtAcceptDay.Text = Today.ToString("yyyyMMdd")
            Me.TxtAcceptDay.ActionLostFocus()
            ' With LblMax at "0", every unit loop in this class runs zero times until
            ' ShowDataAccept sets the count again.
            Me.LblMax.Text = "0"
            Me.LblSelectCount.Text = "0"
        End If

        MyBase.ClearControls(bolDisposeSearchData)
    End Sub

    ''' <summary>
    ''' 私の初期化処理
    ''' </summary>
    Protected Overrides Sub Initialize()
        ' Sets the accept kind, action logging, person-number display and the Ctrl function keys
        ' before the base Initialize, which receives the form and its Index.
        Me.FORM_ACCEPT_KIND = FormBasisAcceptBase.AcceptKind.期日前
        Me.TRACE_ACTION_LOG = True
        Me.SHOW_PERSON_NUMBER = AppGlobal.System.ShowPersonNumberBefore

        Me.EnabledCtrlF01 = FunctionEnabledKind.NONE
        Me.EnabledCtrlF03 = FunctionEnabledKind.NONE
        Me.EnabledCtrlF04 = FunctionEnabledKind.NONE

        Me.TextCtrlF01 = String.Empty
        Me.TextCtrlF03 = String.Empty
        Me.TextCtrlF04 = String.Empty

        MyBase.Initialize(Me, Me.Index)
        ' Emptied again after the base call so that the Ctrl+F03 caption is empty whatever the
        ' base assigned.
        Me.TextCtrlF03 = String.Empty

        ' Re-runs the change hooks now that InitializeComponent has created the controls, because
        ' earlier calls may have been skipped by their Nothing checks.
        Me.OnChangeState(Me.State)

        Me.OnChangeTextFocusBackColor(Me.TextFocusBackColor)
        Me.OnChangeTextFocusForeColor(Me.TextFocusForeColor)

        Me.OnChangeThemaSubBackColor(Me.ThemaSubBackColor)
        Me.OnChangeThemaSubForeColor(Me.ThemaSubForeColor)
        Me.OnChangeThemaSubFocusColor(Me.ThemaSubFocusColor)

        ' Captions and lays out the way radios from the Mst投票方法コード master data.
        Me.setRadioControl(Me.PnlWay, Me.Mst投票方法コード)

        Me.TxtPollsCode.Text = Me.mDefaultPollsCode
        Me.TxtBookNum.Text = Me.mDefaultBookNum
        Me.TxtPageNum.Text = Me.mDefaultPageNum
        Me.TxtLineNum.Text = Me.mDefaultLineNum
        Me.TxtSexCode.Text = Me.mDefaultSexCode
        Me.TxtExeDayID.Text = Me.mDefaultExeDayID
        Me.TxtNameKana.Text = Me.mDefaultNameKana
        Me.TxtBirthday.Text = Me.mDefaultBirthday
        ' Starts unguarded. The total counter is set to zero only here and in DoReset.
        mNotClear = False
        Me.TxtAcceptDay.Text = Today.ToString(("yyyyMMdd"))
        Me.TxtAcceptDay.ActionLostFocus()
        Me.LblMax.Text = "0"
        Me.LbTotalCount.Text = "0"
        Me.LblSelectCount.Text = "0"
    End Sub

    ''' <summary>
    ''' 選挙口数内訳クリック
    ''' </summary>
    Protected Overrides Sub SenkyokenKoSuu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Lbl As System.Windows.Forms.Label

        ' A click on a "済" unit toggles its cancel mark (fore colour), and a click on a numbered
        ' unit toggles its selection (back colour). Any non-default back colour on a numbered unit
        ' returns to default, and blank units ignore clicks. LblSelectCount is recounted
        ' afterwards.
        Lbl = DirectCast(sender, Label)
        If Not Lbl.Text.Equals(String.Empty) Then
            If Lbl.Text.Equals("済") Then
                If Lbl.ForeColor.Equals(SenkyokenKoSuuDefaultForeColor) Then
                    Lbl.ForeColor = SenkyokenKoSuuCancelForeColor
                Else
                    Lbl.ForeColor = SenkyokenKoSuuDefaultForeColor
                End If
            Else
                If Lbl.BackColor.Equals(SenkyokenKoSuuDefaultBackColor) Then
                    Lbl.BackColor = SenkyokenKoSuuSelectedBackColor
                Else
                    Lbl.BackColor = SenkyokenKoSuuDefaultBackColor
                End If
            End If
        End If
        Lbl = Nothing

        Me.LblSelectCount.Text = Me.GetSelectedSenkyokenKoSuu().ToString
    End Sub

    Protected Overrides Sub LblVoterEnabled_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '卒配布のクリックは無効
    End Sub

    Protected Overloads Overrides Function GetSelectedSenkyokenKoSuu() As Integer
        Dim max As Integer
        ' An unparsable LblMax counts as zero, so the result is 0.
        Int32.TryParse(Me.LblMax.Text, max)

        Return GetSelectedSenkyokenKoSuu(max)
    End Function

    Protected Overloads Function GetSelectedSenkyokenKoSuu(maxCount As Integer) As Integer

        ' Counts by back colour alone among labels 1 to maxCount.
        Dim Selected As Integer = 0
        Dim strLbl As String
        For lbl_no As Integer = 1 To maxCount
            strLbl = "Lbl" & lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)

            If Me.Controls.Item(strLbl).BackColor.Equals(SenkyokenKoSuuSelectedBackColor) Then
                Selected += 1
            End If
        Next lbl_no
        Return Selected
    End Function

    Protected Function GetAcceptSenkyokenKoSuu() As Integer
        Dim max As Integer
        ' An unparsable LblMax counts as zero.
        Int32.TryParse(Me.LblMax.Text, max)

        Return GetAcceptSenkyokenKoSuu(max)
    End Function

    Protected Function GetAcceptSenkyokenKoSuu(maxCount As Integer) As Integer

        ' Counts units whose text is "済", whether or not they carry the cancel mark.
        Dim Selected As Integer = 0
        Dim strLbl As String
        For lbl_no As Integer = 1 To maxCount
            strLbl = "Lbl" & lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)

            If Me.Controls.Item(strLbl).Text.Equals("済") Then
                Selected += 1
            End If
        Next lbl_no
        Return Selected
    End Function

    Protected Overrides Function ShowDataAccept(ByRef datVoter As DataRow, ByRef datChanges As DataTable, ByRef datVoteInfo As DataTable, ByRef datTicket As DataTable) As Boolean
        ' Both the base load and ShowDataAcceptDGV must succeed before labels are painted. Rows
        ' are walked in order, and only the first row of each consecutive run with one 選挙ID is
        ' used, so the row order of datVoteInfo decides which record sets a unit. A 選挙ID of 0
        ' equals the starting value and is skipped.
        Dim result As Boolean = MyBase.ShowDataAccept(datVoter, datChanges, datVoteInfo, datTicket)

        Dim wRow As DataRow
        Dim voterNumber As Integer
        Dim maxSenkyokenKoSuu As Integer
        Dim strLbl As String
        Dim Lbl As System.Windows.Forms.Label
        Dim lngPrevSenkyoID As Integer = 0
        Dim lngTempSenkyoID As Integer = 0

        If result = True Then
            result = Me.ShowDataAcceptDGV(datVoter, datVoteInfo)
            If result = True Then
                For dgvCount As Integer = 0 To datVoteInfo.Rows.Count - 1
                    wRow = datVoteInfo.Rows(dgvCount)
                    lngTempSenkyoID = Me.GetInteger(wRow("選挙ID"))

                    If lngPrevSenkyoID <> lngTempSenkyoID Then
                        lngPrevSenkyoID = lngTempSenkyoID
                        strLbl = "Lbl" & lngPrevSenkyoID.ToString(BARCODE_ELECTION_ID_FORMAT)
                        Lbl = DirectCast(Me.Controls.Item(strLbl), Label)

                        ' That first row marks the unit "済" only when its 取消日時 is null, but its
                        ' 処理ID goes into Tag either way, for later INSERT and UPDATE statements.
                        If IsDBNull(datVoteInfo.Rows(dgvCount).Item("取消日時")) Then
                            Lbl.Text = "済"
                            Lbl.ForeColor = SenkyokenKoSuuDefaultForeColor
                            Lbl.BackColor = SenkyokenKoSuuAcceptBackColor
                        End If
                        wRow = datVoteInfo.Rows(dgvCount)
                        Lbl.Tag = Me.GetInteger(wRow("処理ID")).ToString
                    End If
                Next dgvCount

                ' PROXY checks RdoWay1 and any other voter type checks RdoWay2.
                If AppGlobal.System.AcceptVoterType.Equals(AcceptVoterTypeKind.PROXY) Then
                    Me.RdoWay1.Checked = CType(True, Boolean)
                    Me.RdoWay2.Checked = CType(False, Boolean)
                Else
                    Me.RdoWay1.Checked = CType(False, Boolean)
                    Me.RdoWay2.Checked = CType(True, Boolean)
                End If

                voterNumber = Me.GetInteger(datVoter("続柄コード"))
                ' LblMax comes from GetSenkyokenKoSuu on the voter's 続柄コード and bounds every label
                ' loop in this class.
                maxSenkyokenKoSuu = GetSenkyokenKoSuu(voterNumber)
                Me.LblMax.Text = maxSenkyokenKoSuu.ToString

            End If

            ' SelectEdaban and enabling BtnAccept run whenever the base load succeeded, even if
            ' ShowDataAcceptDGV returned False.
            Me.SelectEdaban()

            Me.BtnAccept.Enabled = True

        End If
        Return result
    End Function

    Protected Overrides Sub SelectEdaban()

        Dim lblName As String
        Dim Lbl As System.Windows.Forms.Label
        Dim pbNumber As Integer

        ' Preselects the unit whose number is typed in TxtExeDayID if it is still free, e.g. "7"
        ' selects unit 7. A parsable number outside 1 to 50 shows the same message as an
        ' unavailable unit, and blank or non-numeric input, parsed as 0, is ignored.
        If Me.CheckInpEdaban(pbNumber) = True Then
            lblName = "Lbl" & pbNumber.ToString(BARCODE_ELECTION_ID_FORMAT)
            Lbl = DirectCast(Me.Controls.Item(lblName), Label)

            If Lbl.BackColor.Equals(SenkyokenKoSuuDefaultBackColor) AndAlso
            Not Lbl.Text.Equals(String.Empty) AndAlso
            Not Lbl.Text.Equals("済") Then
                Lbl.BackColor = SenkyokenKoSuuSelectedBackColor
            Else
                Me.ShowInformationBox(Me, "既に選択済みまたは受付済みか、投票不可です。↓確認してください。")
            End If
            Me.LblSelectCount.Text = Me.GetSelectedSenkyokenKoSuu().ToString
            Lbl = Nothing
        ElseIf pbNumber <> 0 Then
            Me.ShowInformationBox(Me, "既に選択済みまたは受付済みか、投票不可です。↓確認してください。")
        End If
    End Sub

#End Region

#Region " メソッド "

    ''' <summary>
    ''' Shows every way radio and counts them. When master data exists, each radio takes its caption
    ''' from the first entry whose trimmed Code equals its trimmed Tag, and radios with no match or
    ''' an empty caption are hidden and counted.
    ''' </summary>
    Private Sub setRadioControl(ByRef pnlContainer As Panel, ByRef mstData() As CodeItemString)
        Dim mCount As Integer
        Dim rCount As Integer
        Dim sCount As Integer

        Dim readControls() As Control
        Dim targetControl As Control
        Dim result As Boolean
        Dim compareCode As String
        Dim targetValue As String
        Dim setControl As Control

        Dim degenerationCount As Integer = 0
        rCount = 0

        For Each targetControl In pnlContainer.Controls
            If TypeOf targetControl Is ControlBasisRadioButton Then
                targetControl.Visible = True
                rCount += 1
            End If
        Next

        If Not mstData Is Nothing AndAlso
            mstData.Length > 0 Then

            For Each targetControl In pnlContainer.Controls
                If TypeOf targetControl Is ControlBasisRadioButton Then

                    result = False
                    compareCode = targetControl.Tag.ToString.Trim

                    For mCount = 0 To mstData.Length - 1
                        If mstData(mCount).Code.Trim.Equals(compareCode) Then
                            targetValue = mstData(mCount).Text.Trim
                            If targetValue.Length > 0 Then
                                result = True
                                targetControl.Text = targetValue
                            End If
                            Exit For
                        End If
                    Next

                    If Not result Then
                        targetControl.Visible = False
                        degenerationCount += 1
                    End If
                End If
            Next
        End If

        ' There is nothing to lay out again when no radio was hidden, which includes the case of
        ' empty or missing master data.
        If degenerationCount < 1 Then
            Exit Sub
        End If

        If rCount < 1 Then
            Exit Sub
        End If

        ' Selection sort into reading order: each slot takes the topmost, then leftmost, radio not
        ' already in an earlier slot. Example: radios at (Top 0, Left 100), (0, 0) and (30, 0)
        ' come out as (0, 0), (0, 100), (30, 0).
        ReDim readControls(rCount - 1)

        For mCount = 0 To rCount - 1
            readControls(mCount) = Nothing
            For Each targetControl In pnlContainer.Controls
                If TypeOf targetControl Is ControlBasisRadioButton Then
                    setControl = Nothing

                    If readControls(mCount) Is Nothing Then
                        setControl = targetControl
                    ElseIf readControls(mCount).Top > targetControl.Top Then
                        setControl = targetControl
                    ElseIf readControls(mCount).Top >= targetControl.Top And
                            readControls(mCount).Left > targetControl.Left Then
                        setControl = targetControl
                    End If

                    For sCount = 0 To mCount - 1
                        If readControls(sCount) Is setControl Then
                            setControl = Nothing
                            Exit For
                        End If
                    Next

                    If Not setControl Is Nothing Then
                        readControls(mCount) = setControl
                    End If
                    setControl = Nothing
                End If
            Next
        Next

        ' If every radio was hidden, the first in reading order is shown again so the panel keeps
        ' one choice.
        If degenerationCount = rCount Then
            readControls(0).Visible = True
            degenerationCount -= 1
        End If
        ' Whenever the previous slot is hidden, every later radio moves into the position of the
        ' one before it, so visible radios close up over hidden ones. Example: with A, B, C in
        ' order and A hidden, B takes A's place, C takes B's, and A keeps its own position.
        For mCount = 1 To rCount - 1
            If readControls(mCount - 1).Visible = False Then
                For sCount = rCount - 1 To mCount Step -1
                    readControls(sCount).Left = readControls(sCount - 1).Left
                    readControls(sCount).Top = readControls(sCount - 1).Top
                Next
            End If
        Next

        For mCount = 0 To rCount - 1
            readControls(mCount) = Nothing
        Next

        readControls = Nothing
    End Sub

    Private Sub BtnReset_Click(sender As System.Object, e As System.EventArgs) Handles BtnReset.Click
        Me.DoReset()
    End Sub

    ''' <summary>
    ''' Resets only the running total; labels and search fields are untouched.
    ''' </summary>
    Private Sub DoReset()
        Me.LbTotalCount.Text = "0"
    End Sub
    Private Function CheckInpEdaban(ByRef argEda As Integer) As Boolean
        ' Valid branch numbers are 1 to 50 inclusive. argEda always receives the parsed value or
        ' 0, so the caller can tell blank input from an out-of-range number.
        Dim ret As Boolean = False

        If Int32.TryParse(Me.TxtExeDayID.Text, argEda) = False Then
            argEda = 0
        End If

        If argEda > 0 AndAlso argEda < 51 Then
            ret = True
        End If

        Return ret
    End Function
    Protected Function VoteInfoMakeSQL4Accept() As ArrayList

        Dim acceptDate As Date
        Dim acceptDateSql As String
        Dim acceptTime As String
        Dim acceptAttribute As String
        Dim voterWay As String
        Dim voterNumber As String
        Dim lockKey As Boolean = True
        Dim mItems As String
        Dim mValues As String
        Dim result As New ArrayList
        Dim strLbl As String = String.Empty
        Dim Lbl As Label = Nothing
        Dim max As Integer
        Dim proc As Integer
        Dim lbl_no As Integer

        Int32.TryParse(Me.LblMax.Text, max)
        ' The parse result is not checked here; if parsing fails, acceptDate stays Date.MinValue.
        ' acceptCheckItem is what rejects an unparsable date.
        AppGlobal.Format.TryParseDate(Me.TxtAcceptDay.Text, acceptDate)
        acceptDateSql = Me.GetSqlStringValue((acceptDate.ToString("yyyy/MM/dd")))

        acceptTime = Me.GetSqlStringValue((Now.Hour.ToString(BARCODE_ELECTION_ID_FORMAT)))
        ' RdoWay1 is stored as "1"; any other state, including neither checked, is stored as "2".
        If Me.RdoWay1.Checked Then
            voterWay = Me.GetSqlStringValue(1.ToString)
        Else
            voterWay = Me.GetSqlStringValue(2.ToString)
        End If

        acceptAttribute = Me.GetSqlStringValue(Me.LblAttribute.Text.Trim)

        ' 投票場所 stays an empty string without a constituency master. Otherwise it is the polls code
        ' when SystemBefore is False and Index \ 100 is 2 (integer division, e.g. Index 215), and
        ' the terminal's accept-place code in every other case.
        voterNumber = Me.GetSqlStringValue(String.Empty)
        If Me.MstConstituency IsNot Nothing Then
            If AppGlobal.System.SystemBefore = False And Index \ 100 = 2 Then
                voterNumber = Me.GetSqlStringValue(AppGlobal.Terminal.PollsCode)
            Else
                voterNumber = Me.GetSqlStringValue(AppGlobal.Terminal.AcceptPlaceCode)
            End If
        End If

        For lbl_no = 1 To max
            Lbl = Nothing
            strLbl = "Lbl" + lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)
            Lbl = DirectCast(Me.Controls.Item(strLbl), Label)

            If Not Lbl.Text.Equals(String.Empty) Then
                If Lbl.BackColor.Equals(SenkyokenKoSuuSelectedBackColor) Then
                    If Not Int32.TryParse(Lbl.Tag.ToString, proc) Then
                        proc = 0
                    Else
                        proc = (proc + 1)
                    End If

                    mItems = "INSERT INTO [投票情報] ("
                    mItems &= "[個人番号],[名簿区分],[執行日],[選挙ID],[処理ID],[取消日時]"
                    mItems &= ",[受付区分],[投票状態],[投票日],[投票方法],[投票場所]"
                    mItems &= ",[投票処理日時],[投票処理端末],[カウンタ]"
                    mItems &= ",[UpdateTime],[UpdateUser]"
                    mItems &= ")"

                    mValues = " VALUES("
                    mValues &= Me.KeyPersonNumber.ToString
                    mValues &= ", " & Me.GetSqlStringValue(Me.KeyListKindCode)
                    mValues &= ", " & Me.GetSqlDayValue(Me.KeyExecuteDay)

                    mValues &= ", " & lbl_no.ToString
                    mValues &= ", " & proc.ToString
                    mValues &= ", NULL"
                    mValues &= ", " & Me.GetSqlStringValue("0")
                    mValues &= ", " & acceptTime
                    mValues &= ", " & acceptDateSql
                    mValues &= ", " & voterWay
                    mValues &= ", " & voterNumber
                    mValues &= ", " & AppGlobal.DB.GetServerNowSql
                    mValues &= ", " & Me.GetSqlStringValue(SystemInformation.ComputerName.ToUpper)
                    mValues &= ", " & acceptAttribute
                    mValues &= ", " & AppGlobal.DB.GetServerNowSql
                    mValues &= ", " & Me.GetSqlStringValue(AppGlobal.User.UserID)
                    mValues &= ")"
                    result.Add(mItems & mValues)
                End If
            End If
        Next lbl_no
        Lbl = Nothing

        Return result
    End Function
    Protected Function VoteInfoMakeSQL4Cancel() As ArrayList

        Dim lockKey As Boolean = True
        Dim result As New ArrayList
        Dim strLbl As String = String.Empty
        Dim Lbl As Label = Nothing
        Dim max As Integer
        Dim proc As Integer
        Dim lbl_no As Integer

        Int32.TryParse(Me.LblMax.Text, max)
        Dim nowDate As String = Me.GetSqlStringValue(Today.ToString("yyyy/MM/dd"))
        Dim sqlCommand As String
        Dim sqlWhere As String

        For lbl_no = 1 To max
            Lbl = Nothing
            strLbl = "Lbl" + lbl_no.ToString(BARCODE_ELECTION_ID_FORMAT)
            Lbl = DirectCast(Me.Controls.Item(strLbl), Label)

            If Not Lbl.Text.Equals(String.Empty) AndAlso
                Lbl.Text.Equals("済") Then

                If Lbl.ForeColor.Equals(SenkyokenKoSuuCancelForeColor) Then
                    If Not Int32.TryParse(Lbl.Tag.ToString, proc) Then
                        proc = 0
                    End If

                    sqlCommand = "UPDATE [投票情報] SET"
                    sqlCommand = sqlCommand & " [取消日時]=" & nowDate
                    sqlCommand = sqlCommand & ",[UpdateTime]=" & AppGlobal.DB.GetServerNowSql()
                    sqlCommand = sqlCommand & ",[UpdateUser]=" & Me.GetSqlStringValue(AppGlobal.User.UserID)

                    sqlWhere = " WHERE [個人番号]=" & Me.KeyPersonNumber.ToString
                    sqlWhere = sqlWhere & " AND [名簿区分]=" & Me.GetSqlStringValue(Me.KeyListKindCode)
                    sqlWhere = sqlWhere & " AND [執行日]=" & Me.GetSqlDayValue(Me.KeyExecuteDay)
                    sqlWhere = sqlWhere & " AND [選挙ID]=" & lbl_no.ToString
                    sqlWhere = sqlWhere & " AND [処理ID]=" & proc.ToString
                    sqlWhere = sqlWhere & " AND [取消日時] IS NULL"
                    result.Add(sqlCommand & sqlWhere)
                End If
            End If
        Next lbl_no
        Lbl = Nothing

        Return result
    End Function
    Private Function VoteInfoExecuteSQL(ByRef wSQLAry As ArrayList) As Boolean
        ' Runs every statement on each command and transaction pair from AppGlobal.DB, paired by
        ' index, so both arrays must be the same length. Each statement must affect exactly one
        ' row. Otherwise an error is shown and the rest of that command's statements are skipped,
        ' although later commands still run.
        Dim mCount As Integer
        Dim retInteger As Integer
        Dim retBoolean As Boolean = True
        Dim Tr() As DbTransaction = Nothing
        Dim Com() As DbCommand = Nothing

        Try
            AppGlobal.DB.OpenConnection()
            Tr = AppGlobal.DB.GetDataTransaction(IsolationLevel.Serializable)
            Com = AppGlobal.DB.GetDataCommand
            Dim mCountC As Integer
            For mCountC = 0 To Tr.Length - 1
                Com(mCountC).Transaction = Tr(mCountC)
            Next

            For mCountC = 0 To Tr.Length - 1
                For mCount = 0 To wSQLAry.Count - 1

                    Com(mCountC).CommandText = CStr(wSQLAry(mCount))

                    retInteger = Com(mCountC).ExecuteNonQuery
                    If retInteger <> 1 Then
                        Me.ShowErrorBox(AppGlobal.User, "投票情報を更新できませんでした。", Nothing, Com(mCountC))
                        retBoolean = False
                        Exit For
                    End If
                Next

            Next

        Catch ex As MessageDialogErrorException
            Me.ShowErrorBox(AppGlobal.User, "投票情報の更新中にエラーが発生しました。", ex)
            retBoolean = False
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "投票情報の更新中にエラーが発生しました。", ex)
            retBoolean = False
        End Try

        ' All transactions are committed together on success or rolled back together on any
        ' failure. An error during commit or rollback also returns False, so callers skip
        ' repainting.
        Try
            If Not Tr Is Nothing Then
                For mCount = 0 To Tr.Length - 1
                    If retBoolean Then
                        Tr(mCount).Commit()
                    Else
                        Tr(mCount).Rollback()
                    End If
                Next
            End If
        Catch ex As Exception
            Me.ShowErrorBox(AppGlobal.User, "投票情報の更新処理中にエラーが発生しました。", ex)
            retBoolean = False
        End Try

        ' This cleanup runs after both Try blocks whatever the outcome: it closes an open
        ' connection and disposes and releases every command and transaction.
        If AppGlobal.DB.IsOpened Then AppGlobal.DB.CloseConnection()

        If Not Com Is Nothing Then
            For mCount = 0 To Com.Length - 1
                Com(mCount).Dispose()
                Com(mCount) = Nothing
            Next
            Com = Nothing
        End If
        If Not Tr Is Nothing Then
            For mCount = 0 To Tr.Length - 1
                Tr(mCount).Dispose()
                Tr(mCount) = Nothing
            Next
            Tr = Nothing
        End If
        Return retBoolean
    End Function
#End Region
End Class
