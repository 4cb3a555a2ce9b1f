''' <summary>
''' マスタ登録_管轄区 の子画面(受付場所・選挙区・開票区・行政区の設定)の基本フォーム
''' </summary>
''' <remarks>
''' 持ち主から写した一覧(DataAccept など)の１つを表に表示し、更新で検査して一覧へ戻す。
''' マスタ登録_管轄区Basis がそれを持ち主へ写し、持ち主の更新でデータベースへ保存する。
''' 開票区との関連を持つ一覧は、開票区ごとのチェックボックスの列で関連を編集する
''' (各行の項目の後ろに、DataCounting の順で「開票区コード, 関連の有無」の組を持つ)。
''' </remarks>
Public MustInherit Class マスタ登録_管轄区設定Basis
    Inherits マスタ登録_管轄区Basis

    ''' <summary>
    ''' A field with this name is edited through a combo box, and its value is converted between
    ''' display text and ElectionKind.
    ''' </summary>
    Private Const COL_ELECTION_KIND As String = "選挙種別"

    Protected WithEvents DgvData As ControlEditDataGrid

    ''' <summary>選挙種別の表示名からの変換</summary>
    Private mElectionKinds As Dictionary(Of String, ElectionKind)

    Protected Sub New()
        MyBase.New()
        Me.DgvData = New ControlEditDataGrid
        Me.SuspendLayout()
        Me.DgvData.Location = New Point(12, 12)
        Me.DgvData.Size = New Size(883, 576)
        ' Rows the user adds have no Tag, which the 開票区 form reads as a newly added counting area.
        Me.DgvData.AllowUserToAddRows = True
        Me.DgvData.AllowUserToDeleteRows = True
        Me.DgvData.RowHeadersWidth = 30
        Me.DgvData.Font = New Font("MS UI Gothic", 11.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        Me.DgvData.TabIndex = 0
        Me.Controls.Add(Me.DgvData)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

#Region " 子画面ごとの設定 "

    ''' <summary>項目名(Index の列挙名。先頭がコード)</summary>
    Protected MustOverride ReadOnly Property FieldNames() As String()
    ''' <summary>編集する一覧</summary>
    Protected MustOverride Property TargetData() As ArrayList
    ''' <summary>コードの桁数</summary>
    Protected MustOverride ReadOnly Property CodeLength() As Integer

    ''' <summary>名称の項目の位置</summary>
    Protected Overridable ReadOnly Property NameIndex() As Integer
        Get
            ' By default the name is the second field, right after the code.
            Return 1
        End Get
    End Property

    ''' <summary>開票区との関連を持つか</summary>
    Protected Overridable ReadOnly Property HasCountingLinks() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>名称の重複を許さないか</summary>
    Protected Overridable ReadOnly Property IsUniqueName() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region

    ''' <summary>
    ''' 一覧を表に表示する
    ''' </summary>
    Protected Overrides Function Initialize() As Boolean
        ' Grid column i matches item i of each row in TargetData; the counting checkbox columns
        ' follow after all the field columns.
        Dim names() As String = Me.FieldNames

        mElectionKinds = New Dictionary(Of String, ElectionKind)
        Me.DgvData.Rows.Clear()
        Me.DgvData.Columns.Clear()
        For i As Integer = 0 To names.Length - 1
            Dim col As DataGridViewColumn
            ' Any field whose name ends in 背景色 holds a Color and is shown as a color button.
            If names(i).EndsWith("背景色") Then
                col = New ControlEditDataGridColorButtonColumn
            ElseIf names(i) = COL_ELECTION_KIND Then
                Dim cmb As New DataGridViewComboBoxColumn
                For Each itm As CodeItemInteger In Me.MstElectionKind
                    cmb.Items.Add(itm.Text)
                    ' If two items share a display text, the later code overwrites the earlier
                    ' one.
                    mElectionKinds(itm.Text) = CType(itm.Code, ElectionKind)
                Next
                col = cmb
            Else
                Dim txt As New DataGridViewTextBoxColumn
                ' Only the code column is length-limited; DecisionData pads shorter codes with
                ' zeros.
                If i = 0 Then txt.MaxInputLength = Me.CodeLength
                col = txt
            End If
            col.Name = names(i)
            col.HeaderText = names(i)
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            Me.DgvData.Columns.Add(col)
        Next
        If Me.HasCountingLinks Then
            For Each counting As ArrayList In Me.DataCounting
                Dim dataCounting As ArrayList = counting
                Dim chk As New DataGridViewCheckBoxColumn
                chk.HeaderText = Me.GetShortNameCounting(dataCounting)
                ' The column Tag holds the counting code, which IsLinked and DecisionData use to
                ' find or write the pair for this column.
                chk.Tag = CStr(dataCounting(IndexCounting.開票区コード))
                chk.SortMode = DataGridViewColumnSortMode.NotSortable
                Me.DgvData.Columns.Add(chk)
            Next
        End If

        For Each data As ArrayList In Me.TargetData
            Dim row As DataGridViewRow = Me.DgvData.Rows(Me.DgvData.Rows.Add())
            ' 元のコード(開票区の変更を関連へ反映するため)
            row.Tag = CStr(data(0))
            For i As Integer = 0 To names.Length - 1
                If TypeOf row.Cells(i) Is ControlEditDataGridColorButtonCell Then
                    CType(row.Cells(i), ControlEditDataGridColorButtonCell).Color = CType(data(i), Color)
                ElseIf names(i) = COL_ELECTION_KIND Then
                    row.Cells(i).Value = getElectionKindName(CType(data(i), ElectionKind))
                Else
                    row.Cells(i).Value = CStr(data(i))
                End If
            Next
            For j As Integer = names.Length To Me.DgvData.Columns.Count - 1
                ' Example: with 3 fields and data {code, name, x, "01", True, "02", False}, the
                ' column tagged "02" searches from index 3 and shows False; a code with no pair
                ' also shows False.
                row.Cells(j).Value = IsLinked(data, names.Length, CStr(Me.DgvData.Columns(j).Tag))
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' 表の内容を検査して一覧へ戻す(コード・名称は必須、コードは先頭を0で補い重複不可)
    ''' </summary>
    Protected Overrides Function DecisionData() As Boolean
        ' Commits the cell still being edited, so its text is included in the checks.
        Me.DgvData.EndEdit()
        Dim names() As String = Me.FieldNames
        Dim list As New ArrayList
        Dim codes As New List(Of String)
        Dim nameList As New List(Of String)
        ' Checks stop at the first bad row and return False, and TargetData is replaced only when
        ' every row passes.
        For Each row As DataGridViewRow In Me.DgvData.Rows
            If row.IsNewRow Then Continue For
            Dim strCode As String = GetString(row.Cells(0).Value).Trim
            Dim strName As String = GetString(row.Cells(Me.NameIndex).Value).Trim
            If String.IsNullOrEmpty(strCode) Then
                InputError(row.Index, 0, "#を入力してください。")
                Return False
            End If
            If String.IsNullOrEmpty(strName) Then
                InputError(row.Index, Me.NameIndex, "#を入力してください。")
                Return False
            End If
            ' Example: with CodeLength 3, "7" becomes "007"; duplicates are checked after padding,
            ' so "7" and "007" in two rows conflict.
            strCode = strCode.PadLeft(Me.CodeLength, "0"c)
            If codes.Contains(strCode) Then
                InputError(row.Index, 0, "#には重複しない値を入力してください。")
                Return False
            End If
            ' Names are compared after trimming; subclasses that return False for IsUniqueName
            ' allow repeats.
            If Me.IsUniqueName AndAlso nameList.Contains(strName) Then
                InputError(row.Index, Me.NameIndex, "#には重複しない値を入力してください。")
                Return False
            End If
            codes.Add(strCode)
            nameList.Add(strName)

            Dim data As New ArrayList
            data.Add(strCode)
            For i As Integer = 1 To names.Length - 1
                If TypeOf row.Cells(i) Is ControlEditDataGridColorButtonCell Then
                    data.Add(CType(row.Cells(i), ControlEditDataGridColorButtonCell).Color)
                ElseIf names(i) = COL_ELECTION_KIND Then
                    Dim strKind As String = GetString(row.Cells(i).Value)
                    ' Text not found in the map is stored as ElectionKind.NONE.
                    data.Add(If(mElectionKinds.ContainsKey(strKind), mElectionKinds(strKind), ElectionKind.NONE))
                Else
                    data.Add(GetString(row.Cells(i).Value).Trim)
                End If
            Next
            ' The pairs are rebuilt in the current column order, so each row ends with one code
            ' and flag pair per checkbox column.
            For j As Integer = names.Length To Me.DgvData.Columns.Count - 1
                data.Add(CStr(Me.DgvData.Columns(j).Tag))
                ' A checkbox never touched in an added row holds Nothing, which is stored as
                ' False.
                data.Add(CBool(If(row.Cells(j).Value, False)))
            Next
            list.Add(data)
        Next
        ' The whole list is replaced through the subclass's TargetData setter, which writes to the
        ' matching owner list.
        Me.TargetData = list
        Return True
    End Function

    ''' <summary>
    ''' 行の開票区との関連の有無(intStart 以降の「開票区コード, 関連の有無」の組から探す)
    ''' </summary>
    Protected Shared Function IsLinked(ByVal data As ArrayList, ByVal intStart As Integer, ByVal strCountingCode As String) As Boolean
        ' Scans only the pairs after intStart, stepping by 2 and stopping at Count - 2 so that i +
        ' 1 is always in range; returns the flag of the first matching code, or False if none
        ' matches.
        For i As Integer = intStart To data.Count - 2 Step 2
            If CStr(data(i)) = strCountingCode Then Return CBool(data(i + 1))
        Next
        Return False
    End Function

    Private Function getElectionKindName(ByVal kind As ElectionKind) As String
        For Each pair As KeyValuePair(Of String, ElectionKind) In mElectionKinds
            If pair.Value = kind Then Return pair.Key
        Next
        ' 選挙種別マスタに無い種別はコードで表示する
        Dim strName As String = CInt(kind).ToString("00")
        CType(Me.DgvData.Columns(COL_ELECTION_KIND), DataGridViewComboBoxColumn).Items.Add(strName)
        mElectionKinds(strName) = kind
        Return strName
    End Function

End Class

''' <summary>
''' 受付場所の設定(受付場所情報と受付可能開票区情報)
''' </summary>
Public Class マスタ登録_管轄区受付場所設定
    Inherits マスタ登録_管轄区設定Basis

    Public Sub New()
        MyBase.New()
        Me.Text = "受付場所情報設定"
    End Sub

    Protected Overrides ReadOnly Property FieldNames() As String()
        Get
            ' Enum.GetNames returns the names in order of their values, so each name's position
            ' matches the index used in the row data.
            Return [Enum].GetNames(GetType(IndexAccept))
        End Get
    End Property

    Protected Overrides Property TargetData() As ArrayList
        Get
            Return Me.DataAccept
        End Get
        Set(ByVal value As ArrayList)
            Me.DataAccept = value
        End Set
    End Property

    Protected Overrides ReadOnly Property CodeLength() As Integer
        Get
            Return Me.CodeLengthAccept
        End Get
    End Property

End Class

''' <summary>
''' 選挙区の設定(選挙区情報と選挙区内開票区情報)。選挙区名は選挙種別ごとに同じものがあり得る。
''' </summary>
Public Class マスタ登録_管轄区選挙区設定
    Inherits マスタ登録_管轄区設定Basis

    Public Sub New()
        MyBase.New()
        Me.Text = "選挙区情報設定"
    End Sub

    Protected Overrides ReadOnly Property FieldNames() As String()
        Get
            Return [Enum].GetNames(GetType(IndexConstituency))
        End Get
    End Property

    Protected Overrides Property TargetData() As ArrayList
        Get
            Return Me.DataConstituency
        End Get
        Set(ByVal value As ArrayList)
            Me.DataConstituency = value
        End Set
    End Property

    Protected Overrides ReadOnly Property CodeLength() As Integer
        Get
            Return Me.CodeLengthConstituency
        End Get
    End Property

    Protected Overrides ReadOnly Property NameIndex() As Integer
        Get
            Return IndexConstituency.選挙区名
        End Get
    End Property

    Protected Overrides ReadOnly Property IsUniqueName() As Boolean
        Get
            ' The same constituency name may appear on several rows.
            Return False
        End Get
    End Property

End Class

''' <summary>
''' 行政区の設定(行政区情報と行政区内開票区情報)
''' </summary>
Public Class マスタ登録_管轄区行政区設定
    Inherits マスタ登録_管轄区設定Basis

    Public Sub New()
        MyBase.New()
        Me.Text = "行政区情報設定"
    End Sub

    Protected Overrides ReadOnly Property FieldNames() As String()
        Get
            Return [Enum].GetNames(GetType(IndexWard))
        End Get
    End Property

    Protected Overrides Property TargetData() As ArrayList
        Get
            Return Me.DataWard
        End Get
        Set(ByVal value As ArrayList)
            Me.DataWard = value
        End Set
    End Property

    Protected Overrides ReadOnly Property CodeLength() As Integer
        Get
            Return Me.CodeLengthWard
        End Get
    End Property

End Class

''' <summary>
''' 開票区の設定(開票区情報)
''' </summary>
''' <remarks>
''' 開票区を変えた場合は、選挙区・行政区・受付場所の関連の組を新しい開票区の順に作り直す
''' (コードを変えた開票区は元の関連を引き継ぎ、加えた開票区は受付場所とだけ関連付ける)。
''' 名称を変えた開票区は、持ち主の投票区の表の開票区名も変える。
''' </remarks>
Public Class マスタ登録_管轄区開票区設定
    Inherits マスタ登録_管轄区設定Basis

    Public Sub New()
        MyBase.New()
        Me.Text = "開票区情報設定"
    End Sub

    Protected Overrides ReadOnly Property FieldNames() As String()
        Get
            Return [Enum].GetNames(GetType(IndexCounting))
        End Get
    End Property

    Protected Overrides Property TargetData() As ArrayList
        Get
            Return Me.DataCounting
        End Get
        Set(ByVal value As ArrayList)
            Me.DataCounting = value
        End Set
    End Property

    Protected Overrides ReadOnly Property CodeLength() As Integer
        Get
            Return Me.CodeLengthCounting
        End Get
    End Property

    Protected Overrides ReadOnly Property HasCountingLinks() As Boolean
        Get
            ' The counting-area list itself has no checkbox columns.
            Return False
        End Get
    End Property

    Protected Overrides Function DecisionData() As Boolean
        ' 元の開票区名(コード → 名称)
        Dim oldNames As New Dictionary(Of String, String)
        For Each counting As ArrayList In Me.DataCounting
            oldNames(CStr(counting(IndexCounting.開票区コード))) = CStr(counting(IndexCounting.開票区名))
        Next

        ' If the checks fail, no linked list or owner grid is changed.
        If Not MyBase.DecisionData() Then Return False

        ' 新しい開票区ごとの元のコード(加えた開票区は Nothing)。DataCounting は表の行の順。
        Dim oldCodes As New List(Of String)
        ' The rows are skipped in the same way and in the same order as in the base DecisionData,
        ' so oldCodes(k) belongs to DataCounting(k); Tag is the code at load time, or Nothing for
        ' an added row.
        For Each row As DataGridViewRow In Me.DgvData.Rows
            If Not row.IsNewRow Then oldCodes.Add(CStr(row.Tag))
        Next

        Me.relink(Me.DataConstituency, Me.IndexConstituencyLength, oldCodes, False)
        Me.relink(Me.DataWard, Me.IndexWardLength, oldCodes, False)
        ' Only reception places are linked to newly added counting areas.
        Me.relink(Me.DataAccept, Me.IndexAcceptLength, oldCodes, True)

        ' 名称を変えた開票区を、持ち主の投票区の表にも反映する
        Dim renames As New Dictionary(Of String, String)
        For k As Integer = 0 To Me.DataCounting.Count - 1
            Dim strOldCode As String = oldCodes(k)
            Dim strNewName As String = CStr(CType(Me.DataCounting(k), ArrayList)(IndexCounting.開票区名))
            ' Example: a counting area loaded as 01 named 東 and now named 東部 gives renames(東) =
            ' 東部; added areas are skipped.
            If strOldCode IsNot Nothing AndAlso oldNames(strOldCode) <> strNewName Then
                renames(oldNames(strOldCode)) = strNewName
            End If
        Next
        Dim frmOwner As マスタ登録_管轄区 = TryCast(Me.Owner, マスタ登録_管轄区)
        If frmOwner IsNot Nothing AndAlso renames.Count > 0 Then
            ' Poll rows are matched by the old counting-area name text in the owner's grid.
            For Each row As DataGridViewRow In frmOwner.DgvPolls.Rows
                If row.IsNewRow Then Continue For
                Dim strName As String = GetString(row.Cells(frmOwner.ColCountingName.Index).Value).Trim
                If renames.ContainsKey(strName) Then row.Cells(frmOwner.ColCountingName.Index).Value = renames(strName)
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' 一覧の各行の関連の組を DataCounting の順に作り直す
    ''' </summary>
    ''' <param name="list">選挙区・行政区・受付場所の一覧</param>
    ''' <param name="intLength">行の項目数(組はその後ろ)</param>
    ''' <param name="oldCodes">新しい開票区ごとの元のコード</param>
    ''' <param name="bolNewLinked">加えた開票区との関連の有無</param>
    Private Sub relink(ByVal list As ArrayList, ByVal intLength As Integer, ByVal oldCodes As List(Of String), ByVal bolNewLinked As Boolean)
        For Each data As ArrayList In list
            Dim linked As New List(Of Boolean)
            For k As Integer = 0 To Me.DataCounting.Count - 1
                ' Example: old areas 01 and 02; the user deletes 01, changes 02 to 03 and adds 04,
                ' so oldCodes = {"02", Nothing}; a ward row holding ("01", True, "02", True) gets
                ' linked = {True, False} and ends with ("03", True, "04", False).
                linked.Add(If(oldCodes(k) Is Nothing, bolNewLinked, IsLinked(data, intLength, oldCodes(k))))
            Next
            ' Items from intLength on are all old pairs, so removing them leaves only the fields
            ' before the rebuilt pairs are appended.
            data.RemoveRange(intLength, data.Count - intLength)
            For k As Integer = 0 To Me.DataCounting.Count - 1
                data.Add(CStr(CType(Me.DataCounting(k), ArrayList)(IndexCounting.開票区コード)))
                data.Add(linked(k))
            Next
        Next
    End Sub

End Class
