''' <summary>
''' 選挙情報（AppGlobal.Election）
''' Holds the rows of 選挙情報 for the current system operating kind (SystemSetting.SystemData):
''' a 農業委員会, 海区, 財産区 or 土地改良区 system sees only the elections of that list kind, a
''' 一般 system the 通常 and 国民投票 ones, any other kind all of them.
''' </summary>
Public Class ElectionInformation

    ''' <summary>執行日、選挙ID の順</summary>
    Private mData As New List(Of ElectionData)

#Region "取得"
    ''' <summary>選挙情報を読み込む</summary>
    Public Sub GetData(ByVal db As Database)
        ' The LEFT JOIN keeps elections that have no 名簿区分マスタ row; for those, 名簿区分名 is DBNull and
        ' ListName becomes empty. The ORDER BY gives mData the 執行日-then-ID order that every lookup
        ' below inherits.
        Dim strSql As String = "SELECT e.*,m.[c_data] AS [名簿区分名] FROM [選挙情報] e LEFT JOIN [名簿区分マスタ] m ON e.[名簿区分]=m.[c_key] ORDER BY e.[執行日] ASC,e.[ID] ASC;"
        Dim dtElection As DataTable = db.GetDataTable(strSql)
        ' Rows go into a separate list that replaces mData only after the loop. If a row fails to
        ' convert (a DBNull ID makes CInt throw), the previously loaded elections stay in place.
        Dim list As New List(Of ElectionData)
        Try
            For Each row As DataRow In dtElection.Rows
                Dim ele As New ElectionData
                ele.ID = CInt(row("ID"))
                ele.Name = getText(row("選挙名"))
                ele.ShortName = getText(row("選挙略称"))
                ele.ListName = getText(row("名簿区分名"))
                ele.KindCode = CType(getInteger(row("選挙区分"), CInt(ElectionKind.NONE)), ElectionKind)
                ' KindCodeString stays empty for NONE; otherwise it is the code padded to two
                ' digits, e.g. 5 becomes "05".
                If ele.KindCode <> ElectionKind.NONE Then ele.KindCodeString = CInt(ele.KindCode).ToString("00")
                ele.ListCode = CType(getInteger(row("名簿区分"), CInt(ElectionListKind.NONE)), ElectionListKind)
                ele.WorkKindCode = CType(getInteger(row("執行区分"), CInt(ElectionWorkKind.NONE)), ElectionWorkKind)
                ele.ExecuteDay = getDate(row("執行日"))
                ele.PublicDay = getDate(row("公示日"))
                ele.AcceptStart = getDate(row("受付開始日"))
                ele.VoteStart = getDate(row("投票開始日"))
                ele.DeliverStart = getDate(row("交付開始日"))
                ele.DeliverEnd = getDate(row("交付終了日"))
                ' Passing the field's own value as the default keeps 18 when the column is NULL or
                ' not an integer.
                ele.VotingAge = getInteger(row("選挙権年齢"), ele.VotingAge)
                ' Rows are filtered against the system kind current at load time, so GetData must
                ' run again if SystemData changes.
                If isTarget(ele.ListCode) Then list.Add(ele)
            Next
        Finally
            dtElection.Dispose()
        End Try
        mData = list
    End Sub

    ''' <summary>システム動作区分で扱う名簿区分か</summary>
    Private Shared Function isTarget(ByVal enmList As ElectionListKind) As Boolean
        Select Case AppGlobal.System.SystemData
            Case SystemDataKind.一般
                Return enmList = ElectionListKind.通常 Or enmList = ElectionListKind.国民投票
            Case SystemDataKind.農業委員会
                Return enmList = ElectionListKind.農業委員会
            Case SystemDataKind.海区
                Return enmList = ElectionListKind.海区
            Case SystemDataKind.財産区
                Return enmList = ElectionListKind.財産区
            Case SystemDataKind.土地改良区
                Return enmList = ElectionListKind.土地改良区
        End Select
        ' System kinds not listed in the Select reach this line and accept every list kind.
        Return True
    End Function

    Private Shared Function getText(ByVal objValue As Object) As String
        If IsDBNull(objValue) Then Return String.Empty
        Return CStr(objValue).Trim
    End Function

    Private Shared Function getInteger(ByVal objValue As Object, ByVal intDefault As Integer) As Integer
        Dim intValue As Integer
        ' OrElse skips CStr on DBNull. Text is trimmed before parsing, and decimals, out-of-range
        ' or non-numeric text all yield the caller's default.
        If IsDBNull(objValue) OrElse Not Integer.TryParse(CStr(objValue).Trim, intValue) Then Return intDefault
        Return intValue
    End Function

    Private Shared Function getDate(ByVal objValue As Object) As Date
        If IsDBNull(objValue) Then Return Date.MinValue
        ' The time part is dropped so the lookups, which compare against datExecuteDay.Date, match
        ' whole days.
        Return CDate(objValue).Date
    End Function
#End Region

#Region "参照"
    ''' <summary>全選挙（コピー）</summary>
    Public Function GetElectionDataArray() As ElectionData()
        ' ToArray copies the list, not the elements: callers get the same ElectionData objects
        ' that mData holds, so edits belong on a Clone.
        Return mData.ToArray()
    End Function

    ''' <summary>指定の執行日の選挙</summary>
    Public Function GetElectionDataArray(ByVal datExecuteDay As Date) As ElectionData()
        ' Date strips any clock time from the argument, so a DateTime with a time part still
        ' matches.
        Return mData.FindAll(Function(ele As ElectionData) ele.ExecuteDay = datExecuteDay.Date).ToArray()
    End Function

    ''' <summary>指定の執行日・名簿区分の選挙</summary>
    Public Function GetElectionDataArray(ByVal datExecuteDay As Date, ByVal intListKind As Integer) As ElectionData()
        Return mData.FindAll(Function(ele As ElectionData) ele.ExecuteDay = datExecuteDay.Date AndAlso CInt(ele.ListCode) = intListKind).ToArray()
    End Function

    ''' <summary>選挙ID の選挙（無ければ Nothing）</summary>
    Public Function GetElectionData(ByVal intID As Integer) As ElectionData
        ' Returns the first match in 執行日/ID order, or Nothing when the ID was not loaded,
        ' including when isTarget filtered it out.
        Return mData.Find(Function(ele As ElectionData) ele.ID = intID)
    End Function

    ''' <summary>選挙ID の選挙名（無ければ空文字）</summary>
    Public Function GetElectionName(ByVal intID As Integer) As String
        Dim ele As ElectionData = GetElectionData(intID)
        If ele Is Nothing Then Return String.Empty
        Return ele.Name
    End Function

    ''' <summary>執行日が１つだけならその日、それ以外は Nothing（Date.MinValue）</summary>
    Public ReadOnly Property OnlyExecuteDay() As Date
        Get
            ' Nothing for a Date is Date.MinValue, the marker for unset days, so an empty list
            ' returns Date.MinValue.
            Dim datResult As Date = Nothing
            For Each ele As ElectionData In mData
                If datResult = Nothing Then
                    datResult = ele.ExecuteDay
                ElseIf datResult <> ele.ExecuteDay Then
                    Return Nothing
                End If
            Next
            Return datResult
        End Get
    End Property

    ''' <summary>名簿区分が１つだけならそのコード、それ以外は空文字</summary>
    Public ReadOnly Property OnlyListKindCode() As String
        Get
            Dim strResult As String = String.Empty
            For Each ele As ElectionData In mData
                ' The code is the enum's integer as unpadded text. The first differing code
                ' returns an empty string at once, and no elections also yields an empty string.
                Dim strCode As String = CInt(ele.ListCode).ToString
                If strResult.Length = 0 Then
                    strResult = strCode
                ElseIf strResult <> strCode Then
                    Return String.Empty
                End If
            Next
            Return strResult
        End Get
    End Property
#End Region

End Class
