' Provides the shared base for the jurisdiction master editing forms. It holds five tables
' (polling places, counting districts, constituencies, reception places and wards), each an
' ArrayList of row ArrayLists whose columns follow the Index enums, and runs a FormState life
' cycle around one editable grid. OnLoad resets all fields and disables every control except the
' close button. OnShown copies the tables from an owning マスタ登録_管轄区 form, or starts them empty when
' this form is itself one, calls the overridable Initialize, and only then enables the grid and
' buttons. Grid edits set Editing; the decision button calls DecisionData and, on success, copies
' the tables back to the owner and marks it EditingChild, while closing prompts about unsaved
' edits and sets DialogResult.
Imports System.Collections
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class マスタ登録_管轄区Basis

#Region " 変数定義 "

    ''' <summary>
    ''' Each table is a list of rows, and each row is itself an ArrayList whose item positions match
    ''' the matching Index enum, e.g. a row's item IndexPolls.投票区名 holds the polling district name.
    ''' </summary>
    Protected Friend DataPolls As ArrayList
    Protected Friend DataCounting As ArrayList
    Protected Friend DataConstituency As ArrayList
    Protected Friend DataAccept As ArrayList
    Protected Friend DataWard As ArrayList

    ''' <summary>
    ''' Reset to 1 in OnLoad and taken from the owner form in OnShown; this class never reads them
    ''' itself.
    ''' </summary>
    Protected Friend CodeLengthPolls As Integer
    Protected Friend CodeLengthCounting As Integer
    Protected Friend CodeLengthConstituency As Integer
    Protected Friend CodeLengthAccept As Integer
    Protected Friend CodeLengthWard As Integer


    ''' <summary>
    ''' Taken from the owner as the same array reference, not a copy, so changes made through one
    ''' form are seen by the other.
    ''' </summary>
    Protected Friend MstElectionKind() As CodeItemInteger '選挙種別

    ''' <summary>
    ''' Set in OnLoad to the number of names in each Index enum: 10 for IndexPolls, 5 for
    ''' IndexCounting, 5 for IndexConstituency, 3 for IndexAccept and 4 for IndexWard.
    ''' </summary>
    Protected IndexPollsLength As Integer
    Protected IndexCountingLength As Integer
    Protected IndexConstituencyLength As Integer
    Protected IndexAcceptLength As Integer
    Protected IndexWardLength As Integer

    ''' <summary>
    ''' The form moves Uninitiated → Shown after a successful Initialize, → Editing on a grid edit,
    ''' and → ShownChanged after a successful decision. EditingChild is set on the owner form after
    ''' a child form stores its data, and a later grid edit never downgrades it to Editing.
    ''' </summary>
    Protected Enum FormState As Byte
        'Basis
        ''' <summary>無効</summary>
        Uninitiated
        ''' <summary>表示中</summary>
        [Shown]
        ''' <summary>入力中</summary>
        Editing
        ''' <summary>入力中(選挙区などが入力中)</summary>
        EditingChild
        ''' <summary>表示中に変更あり</summary>
        ShownChanged
    End Enum

    'Generic
    Private mState As FormState
    ''' <summary>
    ''' The first ControlEditDataGrid found among the form's direct controls in OnLoad; every edit
    ''' and error selection goes through it.
    ''' </summary>
    Private mDgvData As ControlEditDataGrid
    ''' <summary>
    ''' Set only when Owner is a マスタ登録_管轄区; it is the source of the tables on show and their target
    ''' on decision.
    ''' </summary>
    Private mDataOwner As マスタ登録_管轄区

    ''' <summary>
    ''' 投票所データ タブのインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Protected Enum IndexPolls As Integer
        '基本項目
        投票区コード
        投票区名
        投票所名
        開設時間帯
        住所
        電話番号
        FAX番号
        開票区コード
        指定投票区

        'その他
        ''' <summary>検索時背景色</summary>
        検索時背景色

    End Enum

    ''' <summary>
    ''' 開票区データ タブのインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Protected Enum IndexCounting As Integer
        '基本項目
        開票区コード
        開票区名
        開票区略称

        'その他
        PDFPath

        ''' <summary>検索時背景色</summary>
        検索時背景色

    End Enum

    ''' <summary>
    ''' 選挙区データ タブのインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Protected Enum IndexConstituency As Integer
        '基本項目
        選挙区コード
        選挙種別
        選挙区名
        表示用選挙区コード

        ''' <summary>検索時背景色</summary>
        検索時背景色

    End Enum

    ''' <summary>
    ''' 受付場所データ タブのインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Protected Enum IndexAccept As Integer
        '基本項目
        受付場所コード
        受付場所名

        ''' <summary>検索時背景色</summary>
        [背景色]

    End Enum

    ''' <summary>
    ''' 行政区データ タブのインデックス
    ''' </summary>
    ''' <remarks></remarks>
    Protected Enum IndexWard As Integer
        '基本項目
        行政区コード
        行政区名
        選挙管理委員長名

        ''' <summary>検索時背景色</summary>
        検索時背景色

    End Enum


#End Region

#Region " プロパティ "

    ''' <summary>
    ''' Exposed so a child form can set the owner's state in BtnDecision_Click.
    ''' </summary>
    Protected Property State() As FormState
        Get
            Return mState
        End Get
        Set(ByVal Value As FormState)
            mState = Value
        End Set
    End Property

#End Region

#Region " 関数(Protected) "

    ''' <summary>
    ''' 選んだ項目を保存する
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Function DecisionData() As Boolean
        ' Base version reports failure, so the decision button neither writes back to the owner
        ' nor closes the form unless a derived form overrides this.
        Return False
    End Function

    ''' <summary>
    ''' データを初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Function Initialize() As Boolean
        ' Base version returns False, which leaves the state Uninitiated and keeps the grid and
        ' decision button disabled; derived forms must override it and return True to become
        ' usable.
        Return False
    End Function

#End Region

#Region " イベントハンドラ(Protected) "

    ''' <summary>
    ''' Empties every row list and then each table before dropping the references, so row lists
    ''' shared through the tables are cleared too.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        If Not mDgvData Is Nothing Then
            RemoveHandler mDgvData.Editing, AddressOf DgvData_Editing
        End If

        If Not Me.DataPolls Is Nothing Then
            For index As Integer = 0 To Me.DataPolls.Count - 1 Step 1
                If Not DataPolls(index) Is Nothing Then
                    CType(Me.DataPolls(index), ArrayList).Clear()
                End If
            Next index
            Me.DataPolls.Clear()
        End If
        If Not Me.DataCounting Is Nothing Then
            For index As Integer = 0 To Me.DataCounting.Count - 1 Step 1
                If Not DataCounting(index) Is Nothing Then
                    CType(Me.DataCounting(index), ArrayList).Clear()
                End If
            Next index
            Me.DataCounting.Clear()
        End If
        If Not Me.DataConstituency Is Nothing Then
            For index As Integer = 0 To Me.DataConstituency.Count - 1 Step 1
                If Not DataConstituency(index) Is Nothing Then
                    CType(Me.DataConstituency(index), ArrayList).Clear()
                End If
            Next index
            Me.DataConstituency.Clear()
        End If
        If Not Me.DataAccept Is Nothing Then
            For index As Integer = 0 To Me.DataAccept.Count - 1 Step 1
                If Not DataAccept(index) Is Nothing Then
                    CType(Me.DataAccept(index), ArrayList).Clear()
                End If
            Next index
            Me.DataAccept.Clear()
        End If
        If Not Me.DataWard Is Nothing Then
            For index As Integer = 0 To Me.DataWard.Count - 1 Step 1
                If Not DataWard(index) Is Nothing Then
                    CType(Me.DataWard(index), ArrayList).Clear()
                End If
            Next index
            Me.DataWard.Clear()
        End If
        Me.DataPolls = Nothing
        Me.DataCounting = Nothing
        Me.DataConstituency = Nothing
        Me.DataAccept = Nothing
        Me.DataWard = Nothing
        Me.MstElectionKind = Nothing

        'Generic
        Me.mDgvData = Nothing
        Me.mDataOwner = Nothing

        ' Pairs with InitializeErrorBox in OnLoad.
        Me.DisposeErrorBox()

        MyBase.OnFormClosed(e)

        ' DialogResult becomes OK only when a decision was stored (ShownChanged); a close in any
        ' other state reports Cancel.
        If mState = FormState.ShownChanged Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

        ' Returned to Uninitiated so the form must go through OnLoad and OnShown again before it
        ' accepts edits.
        mState = FormState.Uninitiated
    End Sub

    ''' <summary>
    ''' Only the two editing states ask for confirmation; a No answer sets e.Cancel and returns
    ''' before the base handler runs.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        Select Case mState
            Case FormState.Editing
                If Not Me.ShowQuestionBox(Me, "編集した設定を破棄しますか？", False) Then
                    e.Cancel = True
                    Return
                End If
            Case FormState.EditingChild
                ' EditingChild means a child form stored data here that this form has not yet
                ' decided, so the warning uses the exclamation icon.
                If Not Me.ShowQuestionBox(Me, "設定された管轄区の情報はまだ保存されていません。↓↓編集した設定を破棄しますか？", False, MessageIconKind.ExclamationMark) Then
                    e.Cancel = True
                    Return
                End If
        End Select

        MyBase.OnFormClosing(e)
    End Sub

    ''' <summary>
    ''' The base handler runs first; the rest puts the form into a clean, locked state until OnShown
    ''' finishes.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        mState = FormState.Uninitiated

        Me.InitializeErrorBox(Me, AppGlobal.System)

        'Generic
        Me.mDgvData = Nothing
        Me.mDataOwner = Nothing

        'タブ数
        Me.IndexPollsLength = [Enum].GetNames(GetType(IndexPolls)).Length
        Me.IndexCountingLength = [Enum].GetNames(GetType(IndexCounting)).Length
        Me.IndexConstituencyLength = [Enum].GetNames(GetType(IndexConstituency)).Length
        Me.IndexAcceptLength = [Enum].GetNames(GetType(IndexAccept)).Length
        Me.IndexWardLength = [Enum].GetNames(GetType(IndexWard)).Length

        'Form
        Me.DataPolls = Nothing
        Me.DataCounting = Nothing
        Me.DataConstituency = Nothing
        Me.DataAccept = Nothing
        Me.DataWard = Nothing
        ' Default code length used when there is no owner to copy it from.
        Me.CodeLengthPolls = 1
        Me.CodeLengthCounting = 1
        Me.CodeLengthConstituency = 1
        Me.CodeLengthAccept = 1
        Me.CodeLengthWard = 1

        Dim subControl As Control

        'Generic
        For Each subControl In Me.Controls
            ' Only the first grid is taken; its scroll bars stay off until OnShown succeeds.
            If mDgvData Is Nothing AndAlso TypeOf subControl Is ControlEditDataGrid Then
                Me.mDgvData = CType(subControl, ControlEditDataGrid)
                Me.mDgvData.ScrollBars = ScrollBars.None
            End If

            'ボタン全部
            subControl.Enabled = subControl.Equals(Me.BtnClose)
        Next

        ' The wait cursor stays until the end of OnShown.
        Me.Cursor = Cursors.WaitCursor
    End Sub

    ''' <summary>
    ''' Data is loaded only when a grid exists and either the owner or this form is a マスタ登録_管轄区;
    ''' otherwise the state stays Uninitiated and all controls but close stay disabled.
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)

        If Not Me.mDgvData Is Nothing _
                AndAlso ( _
                    ( _
                        Not Me.Owner Is Nothing _
                        AndAlso TypeOf Owner Is マスタ登録_管轄区 _
                    ) _
                    OrElse _
                    TypeOf Me Is マスタ登録_管轄区 _
                ) Then

            If Not Me.Owner Is Nothing AndAlso TypeOf Me.Owner Is マスタ登録_管轄区 Then
                Me.mDataOwner = CType(Me.Owner, マスタ登録_管轄区)
            End If

            If Not Me.mDataOwner Is Nothing OrElse TypeOf Me Is マスタ登録_管轄区 Then
                If Not Me.mDataOwner Is Nothing Then
                    ' Deep copies let the user edit here and discard the result on close without
                    ' touching the owner's rows.
                    Me.DataPolls = Me.CopyDataList(mDataOwner.DataPolls)
                    Me.DataCounting = Me.CopyDataList(mDataOwner.DataCounting)
                    Me.DataConstituency = Me.CopyDataList(mDataOwner.DataConstituency)
                    Me.DataAccept = Me.CopyDataList(mDataOwner.DataAccept)
                    Me.DataWard = Me.CopyDataList(mDataOwner.DataWard)
                    Me.CodeLengthPolls = mDataOwner.CodeLengthPolls
                    Me.CodeLengthCounting = mDataOwner.CodeLengthCounting
                    Me.CodeLengthConstituency = mDataOwner.CodeLengthConstituency
                    Me.CodeLengthAccept = mDataOwner.CodeLengthAccept
                    Me.CodeLengthWard = mDataOwner.CodeLengthWard

                    Me.MstElectionKind = mDataOwner.MstElectionKind
                Else
                    ' A top-level form with no owner starts with empty tables and no election-kind
                    ' master, leaving Initialize to fill them.
                    Me.DataPolls = New ArrayList
                    Me.DataCounting = New ArrayList
                    Me.DataConstituency = New ArrayList
                    Me.DataAccept = New ArrayList
                    Me.DataWard = New ArrayList
                    Me.MstElectionKind = Nothing
                End If

                If Me.Initialize() Then
                    mState = FormState.Shown
                End If
            End If
        End If

        ' Uninitiated here means Initialize failed or was not called, so the grid is never hooked
        ' or enabled in that case.
        If mState <> FormState.Uninitiated Then
            Me.mDgvData.IsEdit = False
            Me.mDgvData.ScrollBars = ScrollBars.Both
            AddHandler mDgvData.Editing, AddressOf DgvData_Editing
        End If

        If mState <> FormState.Uninitiated Then
            Me.mDgvData.Enabled = True
            Me.BtnDecision.Enabled = True
            Me.BtnClose.Enabled = True
        End If

        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region " イベントハンドラ(Private) "

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Outside the editing states there is nothing to store and the form simply closes.
    ''' </summary>
    Private Sub BtnDecision_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDecision.Click
        ' The form is disabled during DecisionData so no further edits or clicks arrive while it
        ' runs.
        If mState = FormState.Editing Or mState = FormState.EditingChild Then
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Dim result As Boolean = Me.DecisionData
            If result Then
                If Not Me.mDataOwner Is Nothing Then
                    ' Fresh copies go back to the owner, so later edits in this form cannot reach
                    ' the owner's lists.
                    Me.mDataOwner.DataPolls = Me.CopyDataList(DataPolls)
                    Me.mDataOwner.DataCounting = Me.CopyDataList(DataCounting)
                    Me.mDataOwner.DataConstituency = Me.CopyDataList(DataConstituency)
                    Me.mDataOwner.DataAccept = Me.CopyDataList(DataAccept)
                    Me.mDataOwner.DataWard = Me.CopyDataList(DataWard)
                    ' The owner is put into EditingChild so its own close prompt warns that these
                    ' rows are not yet saved.
                    If mDataOwner.State <> FormState.Uninitiated Then
                        mDataOwner.State = マスタ登録_管轄区Basis.FormState.EditingChild
                    End If
                End If
                mState = FormState.ShownChanged
                mDgvData.IsEdit = False
            End If
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            ' On failure the form stays open so the user can correct the input, typically after
            ' InputError has selected the cell.
            If Not result Then
                Return
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Raised by the grid on edit; it keeps EditingChild so the stronger close warning is not lost.
    ''' </summary>
    Private Sub DgvData_Editing(ByVal sender As Object, ByVal e As EventArgs)
        If mState <> FormState.EditingChild Then
            mState = FormState.Editing
        End If
    End Sub

#End Region

#Region " 関数 "
    ''' <summary>
    ''' Builds a new outer list and a new list for each row. Color, Boolean, ElectionKind and
    ''' Integer items keep their type, and any other item is stored as its ToString text. Each row
    ''' in lstSrc must be an ArrayList.
    ''' </summary>
    Protected Function CopyDataList(ByRef lstSrc As ArrayList) As ArrayList
        Dim result As ArrayList = New ArrayList
        For intRow As Integer = 0 To lstSrc.Count - 1 Step 1
            Dim mySubList As ArrayList = CType(lstSrc(intRow), ArrayList)
            Dim subList As ArrayList = New ArrayList(mySubList.Count)
            For intCol As Integer = 0 To mySubList.Count - 1
                ' The tests run in this order, so an item matching an earlier test is stored with
                ' that type.
                If TypeOf mySubList.Item(intCol) Is Color Then
                    subList.Add(CType(mySubList.Item(intCol), Color))
                ElseIf TypeOf mySubList.Item(intCol) Is Boolean Then
                    subList.Add(CType(mySubList.Item(intCol), Boolean))
                ElseIf TypeOf mySubList.Item(intCol) Is ElectionKind Then
                    subList.Add(CType(CType(mySubList.Item(intCol), Integer), ElectionKind))
                ElseIf TypeOf mySubList.Item(intCol) Is Integer Then
                    subList.Add(CType(mySubList.Item(intCol), Integer))
                Else
                    subList.Add(mySubList.Item(intCol).ToString)
                End If
            Next
            result.Add(subList)
        Next
        CopyDataList = result
    End Function

    ''' <summary>
    ''' Accepts an RGB value from 0 to &amp;HFFFFFF and makes it opaque. For example, &amp;H00FF00
    ''' gives &amp;HFF000000 + &amp;H00FF00 = &amp;HFF00FF00, opaque green, while -1 (passed as the
    ''' fallback argument) or any larger value gives Color.Empty.
    ''' </summary>
    Protected Function GetColor(ByRef objValue As Object) As Color
        Dim intColor As Integer = GetInteger(objValue, -1)
        If intColor >= &H0 And intColor <= &HFFFFFF Then
            GetColor = Color.FromArgb(&HFF000000 + intColor)
        Else
            GetColor = Color.Empty
        End If
    End Function

    ''' <summary>
    ''' Any exception raised by the conversion yields ElectionKind.NONE instead of stopping the
    ''' caller.
    ''' </summary>
    Protected Function GetElectionKind(ByRef objValue As Object) As ElectionKind
        Dim intElectionKind As Integer = GetInteger(objValue)
        Try
            GetElectionKind = CType(intElectionKind, ElectionKind)
        Catch ex As Exception
            GetElectionKind = ElectionKind.NONE
        End Try
    End Function

    ''' <summary>
    ''' Uses the trimmed abbreviation; when that is empty it falls back to the trimmed full name cut
    ''' to three characters, e.g. "中央開票区" becomes "中央開". Both items must be strings.
    ''' </summary>
    Protected Function GetShortNameCounting(ByRef dataCounting As ArrayList) As String
        GetShortNameCounting = CType(dataCounting.Item(IndexCounting.開票区略称), String).Trim()
        If String.IsNullOrEmpty(GetShortNameCounting) Then
            GetShortNameCounting = CType(dataCounting.Item(IndexCounting.開票区名), String).Trim()
            If GetShortNameCounting.Length > 3 Then
                GetShortNameCounting = GetShortNameCounting.Substring(0, 3)
            End If
        End If
    End Function

    ''' <summary>
    ''' Selects the same column that the error is reported for.
    ''' </summary>
    Protected Sub InputError(ByRef intRow As Integer, ByRef intCol As Integer, ByRef strMessage As String)
        InputError(intRow, intCol, strMessage, intCol)
    End Sub

    ''' <summary>
    ''' The "#" in strMessage is replaced with the header of column intCol, and the text of cell
    ''' intSelectCol is appended in brackets when it is a non-empty string. For example,
    ''' "#を入力してください" with header "投票区名" and cell text "abc" shows "投票区名を入力してください[abc]".
    ''' </summary>
    Protected Sub InputError(ByRef intRow As Integer, ByRef intCol As Integer, ByRef strMessage As String, ByRef intSelectCol As Integer)
        Dim cell As DataGridViewCell = mDgvData.Rows(intRow).Cells(intSelectCol)

        Dim strCell As String = Nothing
        If Not (cell.Value Is Nothing) AndAlso TypeOf (cell.Value) Is String Then
            strCell = DirectCast(cell.Value, String)
        End If

        Dim strMessageTemp As String = strMessage.Replace("#", mDgvData.Columns(intCol).HeaderText)
        If Not String.IsNullOrEmpty(strCell) Then
            strMessageTemp &= "[" & strCell & "]"
        End If

        ShowInformationBox(Me, strMessageTemp)
        ' The offending cell becomes current after the message box closes, so the user lands on it
        ' to correct the value.
        mDgvData.CurrentCell = cell
    End Sub
#End Region

End Class
