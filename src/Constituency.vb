Imports System.Data.Common

''' <summary>
''' 管轄区マスタ（投票区・開票区・選挙区・受付場所・行政区と、その関連）
''' GetData reads the tables named by TableNames into the Info records of clsInfo.vb: each polling
''' district belongs to one counting district (投票区情報.開票区コード); constituencies, wards and
''' acceptance places each hold a list of counting districts (the relation tables).
''' </summary>
Public Class Constituency

    ''' <summary>
    ''' 管轄区のテーブル名。マスタのテーブルを関連のテーブルより前に並べる。
    ''' </summary>
    Public Enum TableNames
        投票区情報
        開票区情報
        選挙区情報
        受付場所情報
        行政区情報
        選挙区内開票区情報
        行政区内開票区情報
        受付可能開票区情報
    End Enum

    ''' <summary>投票区コードの桁数</summary>
    Public DigitCodePolls As Integer = 0
    ''' <summary>開票区コードの桁数</summary>
    Public DigitCodeCounting As Integer = 0
    ''' <summary>選挙区コードの桁数</summary>
    Public DigitCodeConstituency As Integer = 0

    ''' <summary>
    ''' These lists are replaced whole by GetData. All lookups search them in code order, because
    ''' readTable sorts by code.
    ''' </summary>
    Private mPolls As New List(Of PollsInfo)
    Private mCounting As New List(Of CountingInfo)
    Private mConstituency As New List(Of ConstituencyInfo)
    Private mAccept As New List(Of AcceptInfo)
    Private mWard As New List(Of WardInfo)

#Region "取得"
    ''' <summary>
    ''' 管轄区のマスタを読み込む。失敗時は MessageDialogErrorException。
    ''' </summary>
    Public Sub GetData(ByVal db As Database)
        ' Everything is read into locals first. If any read fails, the lists from the previous
        ' successful GetData stay in place.
        Dim polls As New List(Of PollsInfo)
        Dim counting As New List(Of CountingInfo)
        Dim constituency As New List(Of ConstituencyInfo)
        Dim accept As New List(Of AcceptInfo)
        Dim ward As New List(Of WardInfo)
        ' Counting district code per polling district instance. It is used below to assign each
        ' polling district to its counting district.
        Dim pollsCounting As New Dictionary(Of PollsInfo, String)
        ' Polling districts whose 指定投票区 is "1".
        Dim specified As New List(Of PollsInfo)

        ' Rows arrive sorted by polling district code, so each counting district's Polls list is
        ' also in that order.
        For Each row As DataRow In readTable(db, TableNames.投票区情報, "[投票区コード]")
            Dim inf As New PollsInfo
            inf.Code = getText(row("投票区コード"))
            inf.Name = getText(row("投票区名"))
            inf.PlaceName = getText(row("投票所名"))
            inf.PlaceOpenTime = getText(row("開設時間帯"))
            inf.PlaceAdd = getText(row("住所"))
            inf.PlaceTel = getText(row("電話番号"))
            inf.PlaceFax = getText(row("FAX番号"))
            inf.Color = getColor(row("検索時背景色"))
            polls.Add(inf)
            pollsCounting.Add(inf, getText(row("開票区コード")))
            If getText(row("指定投票区")) = "1" Then specified.Add(inf)
        Next
        ' Counting districts are read after polling districts, so they can collect their polling
        ' districts by matching codes.
        For Each row As DataRow In readTable(db, TableNames.開票区情報, "[開票区コード]")
            Dim inf As New CountingInfo
            inf.Code = getText(row("開票区コード"))
            inf.Name = getText(row("開票区名"))
            inf.ShortName = getText(row("開票区略称"))
            inf.PdfPath = getText(row("PDFPath"))
            inf.Color = getColor(row("検索時背景色"))
            For Each infPolls As PollsInfo In polls
                If pollsCounting(infPolls) = inf.Code Then
                    ' SpecifyIndex is the position the polling district is about to take in Polls.
                    ' If a counting district has several designated polling districts, the last
                    ' one wins.
                    If specified.Contains(infPolls) Then inf.SpecifyIndex = inf.Polls.Count
                    inf.Polls.Add(infPolls)
                End If
            Next
            counting.Add(inf)
        Next
        For Each row As DataRow In readTable(db, TableNames.選挙区情報, "[選挙区コード]")
            Dim inf As New ConstituencyInfo
            inf.Code = getText(row("選挙区コード"))
            Dim intKind As Integer
            ' A non-numeric kind leaves inf.Kind at its default value.
            If Integer.TryParse(getText(row("選挙種別")), intKind) Then inf.Kind = CType(intKind, ElectionKind)
            inf.Name = getText(row("選挙区名"))
            inf.CodeShow = getText(row("表示用選挙区コード"))
            inf.Color = getColor(row("検索時背景色"))
            constituency.Add(inf)
        Next
        For Each row As DataRow In readTable(db, TableNames.受付場所情報, "[受付場所コード]")
            Dim inf As New AcceptInfo
            inf.Code = getText(row("受付場所コード"))
            inf.Name = getText(row("受付場所名"))
            inf.Color = getColor(row("背景色"))
            accept.Add(inf)
        Next
        For Each row As DataRow In readTable(db, TableNames.行政区情報, "[行政区コード]")
            Dim inf As New WardInfo
            inf.Code = getText(row("行政区コード"))
            inf.Name = getText(row("行政区名"))
            inf.Chairperson = getText(row("選挙管理委員長名"))
            inf.Color = getColor(row("検索時背景色"))
            ward.Add(inf)
        Next
        ' Relation rows whose codes match no loaded master row are skipped. A repeated relation
        ' row adds the same counting district again.
        For Each row As DataRow In readTable(db, TableNames.選挙区内開票区情報, "[選挙区コード],[開票区コード]")
            Dim inf As ConstituencyInfo = constituency.Find(Function(c As ConstituencyInfo) c.Code = getText(row("選挙区コード")))
            Dim infCounting As CountingInfo = counting.Find(Function(c As CountingInfo) c.Code = getText(row("開票区コード")))
            If inf IsNot Nothing And infCounting IsNot Nothing Then inf.Counting.Add(infCounting)
        Next
        For Each row As DataRow In readTable(db, TableNames.行政区内開票区情報, "[行政区コード],[開票区コード]")
            Dim inf As WardInfo = ward.Find(Function(c As WardInfo) c.Code = getText(row("行政区コード")))
            Dim infCounting As CountingInfo = counting.Find(Function(c As CountingInfo) c.Code = getText(row("開票区コード")))
            If inf IsNot Nothing And infCounting IsNot Nothing Then inf.Counting.Add(infCounting)
        Next
        For Each row As DataRow In readTable(db, TableNames.受付可能開票区情報, "[受付場所コード],[開票区コード]")
            Dim inf As AcceptInfo = accept.Find(Function(c As AcceptInfo) c.Code = getText(row("受付場所コード")))
            Dim infCounting As CountingInfo = counting.Find(Function(c As CountingInfo) c.Code = getText(row("開票区コード")))
            If inf IsNot Nothing And infCounting IsNot Nothing Then inf.Counting.Add(infCounting)
        Next

        ' All lists are swapped in together, only after every table has been read.
        mPolls = polls
        mCounting = counting
        mConstituency = constituency
        mAccept = accept
        mWard = ward
        ' Code lengths are taken from the system settings at load time, so AppGlobal.System must
        ' already be loaded.
        DigitCodePolls = AppGlobal.System.PlacePollsCode
        DigitCodeCounting = AppGlobal.System.CodeLenCounting
        DigitCodeConstituency = AppGlobal.System.CodeLenConstituency
    End Sub

    Private Shared Function readTable(ByVal db As Database, ByVal enmTable As TableNames, ByVal strOrder As String) As DataRowCollection
        ' Table names come from the enum's member names, so each member must match a table name
        ' exactly.
        Dim strSql As String = "SELECT * FROM [" & enmTable.ToString & "] ORDER BY " & strOrder & ";"
        Return db.GetDataTable(strSql).Rows
    End Function

    Private Shared Function getText(ByVal objValue As Object) As String
        ' NULL becomes an empty string. Other values are converted to text and trimmed, so padded
        ' codes still match.
        If IsDBNull(objValue) Then Return String.Empty
        Return CStr(objValue).Trim
    End Function

    ''' <summary>RRGGBB の数値を色にする（範囲外・NULL は Color.Empty）</summary>
    Private Shared Function getColor(ByVal objValue As Object) As Color
        Dim intColor As Integer
        ' Text or numeric columns both work, because the value passes through CStr and TryParse.
        ' NULL or non-numeric values give Color.Empty, meaning no color set.
        If IsDBNull(objValue) OrElse Not Integer.TryParse(CStr(objValue), intColor) Then Return Color.Empty
        If intColor < &H0 Or intColor > &HFFFFFF Then Return Color.Empty
        ' Adding &HFF000000 sets alpha to 255. For example, 16711680 (&HFF0000) becomes opaque
        ' red.
        Return Color.FromArgb(&HFF000000 + intColor)
    End Function
#End Region

#Region "選挙区集約"
    ''' <summary>
    ''' 旧形式の投票区マスタ（c_key 投票区コード、c_data 投票区名、c_ad2 投票所名）にだけ投票区が
    ''' 登録されている場合、投票区情報へ移す。投票区情報に行があれば何もしない。
    ''' </summary>
    Public Shared Sub ChangeoverData(ByVal db As Database, ByVal usr As UserAccount)
        ' Migration runs only while 投票区情報 is empty, so once it succeeds, later calls return at
        ' this check.
        Dim dtCount As DataTable = db.GetDataTable("SELECT COUNT(*) AS [件数] FROM [投票区情報];")
        Dim intCount As Integer = CInt(dtCount.Rows(0)(0))
        dtCount.Dispose()
        If intCount > 0 Then Return

        ' Old rows are read before any connection is opened explicitly. With no old rows, nothing
        ' is written.
        Dim dtOld As DataTable = db.GetDataTable("SELECT [c_key],[c_data],[c_ad2] FROM [投票区マスタ] ORDER BY [c_key];")
        If dtOld.Rows.Count = 0 Then
            dtOld.Dispose()
            Return
        End If

        ' With no user, UpdateUser is written as an empty string.
        Dim strUser As String = If(usr Is Nothing, String.Empty, usr.UserID)
        Dim trans() As DbTransaction = Nothing
        Dim cmds() As DbCommand = Nothing
        Dim strSql As String = String.Empty
        Dim exError As MessageDialogErrorException = Nothing
        Try
            db.OpenConnection()
            ' GetDataTransaction and GetDataCommand each return arrays, with one transaction
            ' paired to each command by index. Every row is inserted through every pair.
            trans = db.GetDataTransaction(IsolationLevel.Serializable)
            cmds = db.GetDataCommand()
            For i As Integer = 0 To cmds.Length - 1
                cmds(i).Transaction = trans(i)
                For Each row As DataRow In dtOld.Rows
                    ' The command is reused for each row, so the previous row's parameters are
                    ' cleared first.
                    cmds(i).Parameters.Clear()
                    ' 指定投票区 is written as 0 and UpdateTime comes from the server's own clock
                    ' expression. strSql is kept outside the loop so the failing statement can be
                    ' reported.
                    strSql = "INSERT INTO [投票区情報]([投票区コード],[投票区名],[投票所名],[指定投票区],[UpdateTime],[UpdateUser]) VALUES(" & _
                             SettingStore.addParameter(db, cmds(i), getText(row("c_key"))) & "," & _
                             SettingStore.addParameter(db, cmds(i), getText(row("c_data"))) & "," & _
                             SettingStore.addParameter(db, cmds(i), getText(row("c_ad2"))) & ",0," & _
                             db.GetServerNowSql() & "," & _
                             SettingStore.addParameter(db, cmds(i), strUser) & ");"
                    cmds(i).CommandText = strSql
                    cmds(i).ExecuteNonQuery()
                Next
            Next
            ' Commits happen only after all inserts on all commands succeeded.
            For i As Integer = 0 To trans.Length - 1
                trans(i).Commit()
            Next
        Catch ex As Exception
            If trans IsNot Nothing Then
                For i As Integer = 0 To trans.Length - 1
                    ' Each rollback is attempted even if an earlier one fails. Rollback errors are
                    ' swallowed so the original exception is the one reported.
                    Try
                        trans(i).Rollback()
                    Catch exRollback As Exception
                    End Try
                Next
            End If
            If TypeOf ex Is MessageDialogErrorException Then
                exError = DirectCast(ex, MessageDialogErrorException)
            Else
                ' Other exceptions are wrapped together with the last SQL that was built.
                exError = New ExceptionDbUpdate(ex.Message, ex, strSql)
            End If
        Finally
            dtOld.Dispose()
            If cmds IsNot Nothing Then
                For i As Integer = 0 To cmds.Length - 1
                    cmds(i).Dispose()
                Next
            End If
            If trans IsNot Nothing Then
                For i As Integer = 0 To trans.Length - 1
                    trans(i).Dispose()
                Next
            End If
            ' The connection is closed only if it is still open. The exception is then thrown
            ' after all cleanup.
            If db.IsOpened Then db.CloseConnection()
        End Try
        If exError IsNot Nothing Then Throw exError
    End Sub
#End Region

#Region "一覧"
    Private Shared Function toItem(ByVal strText As String, ByVal strCode As String) As CodeItemString
        Return New CodeItemString(strText, strCode)
    End Function

    Private Shared Function toItems(ByVal polls As IEnumerable(Of PollsInfo)) As CodeItemString()
        Dim items As New List(Of CodeItemString)
        For Each inf As PollsInfo In polls
            items.Add(toItem(inf.Name, inf.Code))
        Next
        Return items.ToArray
    End Function

    ''' <summary>全投票区</summary>
    Public Function GetPollsArray() As CodeItemString()
        Return toItems(mPolls)
    End Function

    ''' <summary>開票区の投票区</summary>
    Public Function GetPollsArray(ByVal strCountingCode As String) As CodeItemString()
        Return GetPollsArray(New String() {strCountingCode})
    End Function

    ''' <summary>いずれかの開票区の投票区（開票区の順）</summary>
    Public Function GetPollsArray(ByVal strCountingCodes() As String) As CodeItemString()
        Dim polls As New List(Of PollsInfo)
        For Each inf As CountingInfo In mCounting
            ' The result follows the order of mCounting, not the order of the codes passed in.
            ' Unknown codes add nothing.
            If Array.IndexOf(strCountingCodes, inf.Code) >= 0 Then
                For Each infPolls As PollsInfo In inf.Polls
                    polls.Add(infPolls)
                Next
            End If
        Next
        Return toItems(polls)
    End Function

    ''' <summary>選挙区に含まれる開票区の投票区（開票区が選挙区に無ければ空）</summary>
    Public Function GetPollsArray(ByVal strConstituencyCode As String, ByVal strCountingCode As String) As CodeItemString()
        Dim inf As ConstituencyInfo = findConstituency(strConstituencyCode)
        ' An unknown constituency, or a counting district not in it, gives an empty array rather
        ' than Nothing.
        If inf Is Nothing Then Return New CodeItemString() {}
        For Each infCounting As CountingInfo In inf.Counting
            If infCounting.Code = strCountingCode Then Return GetPollsArray(strCountingCode)
        Next
        Return New CodeItemString() {}
    End Function

    ''' <summary>全開票区</summary>
    Public Function GetCountingArray() As CodeItemString()
        Dim items As New List(Of CodeItemString)
        For Each inf As CountingInfo In mCounting
            items.Add(toItem(inf.Name, inf.Code))
        Next
        Return items.ToArray
    End Function

    ''' <summary>選挙区に含まれる開票区</summary>
    Public Function GetCountingArray(ByVal strConstituencyCode As String) As CodeItemString()
        Dim items As New List(Of CodeItemString)
        Dim inf As ConstituencyInfo = findConstituency(strConstituencyCode)
        If inf IsNot Nothing Then
            For Each infCounting As CountingInfo In inf.Counting
                items.Add(toItem(infCounting.Name, infCounting.Code))
            Next
        End If
        Return items.ToArray
    End Function

    ''' <summary>選挙種別（選挙区分の数値の文字列、空は全て）の選挙区</summary>
    Public Function GetConstituencyArray(ByVal strKind As String) As CodeItemString()
        Dim items As New List(Of CodeItemString)
        Dim intKind As Integer
        ' Nothing, an empty string or non-numeric text means all constituencies. For example, "2"
        ' keeps only those whose Kind is 2.
        Dim bolAll As Boolean = Not Integer.TryParse(If(strKind, String.Empty).Trim, intKind)
        For Each inf As ConstituencyInfo In mConstituency
            If bolAll OrElse CInt(inf.Kind) = intKind Then items.Add(toItem(inf.Name, inf.Code))
        Next
        Return items.ToArray
    End Function
#End Region

#Region "名称"
    Private Function findPolls(ByVal strPollsCode As String) As PollsInfo
        Return mPolls.Find(Function(inf As PollsInfo) inf.Code = strPollsCode)
    End Function

    Private Function findCountingFromPolls(ByVal strPollsCode As String) As CountingInfo
        Dim infPolls As PollsInfo = findPolls(strPollsCode)
        If infPolls Is Nothing Then Return Nothing
        ' The first counting district whose Polls contains this exact instance.
        Return mCounting.Find(Function(inf As CountingInfo) inf.Polls.Contains(infPolls))
    End Function

    Private Function findConstituency(ByVal strConstituencyCode As String) As ConstituencyInfo
        Return mConstituency.Find(Function(inf As ConstituencyInfo) inf.Code = strConstituencyCode)
    End Function

    ''' <summary>投票区の開票区を含む、選挙種別の選挙区</summary>
    Private Function findConstituencyFromPolls(ByVal enmKind As ElectionKind, ByVal strPollsCode As String) As ConstituencyInfo
        Dim infCounting As CountingInfo = findCountingFromPolls(strPollsCode)
        If infCounting Is Nothing Then Return Nothing
        ' The first constituency of the given kind that contains the polling district's counting
        ' district.
        Return mConstituency.Find(Function(inf As ConstituencyInfo) inf.Kind = enmKind AndAlso inf.Counting.Contains(infCounting))
    End Function

    ''' <summary>受付場所名（無ければ空文字）</summary>
    Public Function GetAcceptName(ByVal strAcceptCode As String) As String
        Dim inf As AcceptInfo = mAccept.Find(Function(c As AcceptInfo) c.Code = strAcceptCode)
        Return If(inf Is Nothing, String.Empty, inf.Name)
    End Function

    ''' <summary>投票区名（無ければ空文字）</summary>
    Public Function GetPollsName(ByVal strPollsCode As String) As String
        Dim inf As PollsInfo = findPolls(strPollsCode)
        Return If(inf Is Nothing, String.Empty, inf.Name)
    End Function

    ''' <summary>投票所名（無ければ空文字）</summary>
    Public Function GetPollsPlaceName(ByVal strPollsCode As String) As String
        Dim inf As PollsInfo = findPolls(strPollsCode)
        Return If(inf Is Nothing, String.Empty, inf.PlaceName)
    End Function

    ''' <summary>投票区の開票区コード（無ければ空文字）</summary>
    Public Function GetCountingCodeFromPolls(ByVal strPollsCode As String) As String
        Dim inf As CountingInfo = findCountingFromPolls(strPollsCode)
        Return If(inf Is Nothing, String.Empty, inf.Code)
    End Function

    ''' <summary>投票区の開票区名（無ければ空文字）</summary>
    Public Function GetCountingNameFromPolls(ByVal strPollsCode As String) As String
        Dim inf As CountingInfo = findCountingFromPolls(strPollsCode)
        Return If(inf Is Nothing, String.Empty, inf.Name)
    End Function

    ''' <summary>
    ''' 投票区の開票区を含む行政区の選挙管理委員長名。行政区に無ければシステム設定の委員長名。
    ''' </summary>
    Public Function GetChairpersonNameFromPolls(ByVal strPollsCode As String) As String
        Dim infCounting As CountingInfo = findCountingFromPolls(strPollsCode)
        If infCounting IsNot Nothing Then
            ' The first ward containing the counting district that has a non-empty chairperson
            ' name. Wards with an empty name are passed over.
            Dim inf As WardInfo = mWard.Find(Function(c As WardInfo) c.Counting.Contains(infCounting) AndAlso c.Chairperson.Length > 0)
            If inf IsNot Nothing Then Return inf.Chairperson
        End If
        ' Also used when the polling district or its counting district is unknown.
        Return AppGlobal.System.ChairpersonName
    End Function

    ''' <summary>投票区の選挙種別の選挙区名（無ければ空文字）</summary>
    Public Function GetConstituencyNameFromPolls(ByVal enmKind As ElectionKind, ByVal strPollsCode As String) As String
        Dim inf As ConstituencyInfo = findConstituencyFromPolls(enmKind, strPollsCode)
        Return If(inf Is Nothing, String.Empty, inf.Name)
    End Function

    ''' <summary>
    ''' 投票区の有権者が検索されたときの背景色。投票区、選挙種別の選挙区、開票区の順に設定された色
    ''' （どれにも無ければ Color.Empty）。
    ''' </summary>
    Public Function GetPollsColor(ByVal enmKind As ElectionKind, ByVal strPollsCode As String) As Color
        Dim infPolls As PollsInfo = findPolls(strPollsCode)
        If infPolls Is Nothing Then Return Color.Empty
        ' The polling district's own color wins. For example, if it is Empty, a constituency color
        ' is used next.
        If Not infPolls.Color.IsEmpty Then Return infPolls.Color
        Dim infConstituency As ConstituencyInfo = findConstituencyFromPolls(enmKind, strPollsCode)
        If infConstituency IsNot Nothing AndAlso Not infConstituency.Color.IsEmpty Then Return infConstituency.Color
        Dim infCounting As CountingInfo = findCountingFromPolls(strPollsCode)
        ' The counting district's color is returned even if it is Color.Empty.
        If infCounting IsNot Nothing Then Return infCounting.Color
        Return Color.Empty
    End Function

    ''' <summary>受付場所で投票区の選挙人を受け付けられるか（投票区の開票区が受付可能開票区か）</summary>
    Public Function IsCanVoteInAccept(ByVal strAcceptCode As String, ByVal strPollsCode As String) As Boolean
        Dim infAccept As AcceptInfo = mAccept.Find(Function(c As AcceptInfo) c.Code = strAcceptCode)
        Dim infCounting As CountingInfo = findCountingFromPolls(strPollsCode)
        ' An unknown acceptance place or polling district means acceptance is not allowed.
        If infAccept Is Nothing OrElse infCounting Is Nothing Then Return False
        Return infAccept.Counting.Contains(infCounting)
    End Function
#End Region

End Class
