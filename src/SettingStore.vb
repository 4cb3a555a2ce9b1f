Imports System.Data.Common

''' <summary>
''' 設定値の保存場所と読み書き（SystemSetting・TerminalSetting が使用）
''' Each setting is one row of 汎用マスタ ([ID], [設定端末], [CodeI] → [DataI] or [DataS]), or one
''' column of a SENCOM row where other code already reads the value from SENCOM. Values are kept in
''' memory by name; an assignment marks the name as changed, and only changed values are written.
''' </summary>
Friend Class SettingStore

    ''' <summary>保存先テーブル</summary>
    Friend Enum StoreKind
        汎用マスタ
        SENCOM
    End Enum

    ''' <summary>
    ''' 設定項目１件の定義
    ''' </summary>
    Friend Class Item
        ''' <summary>
        ''' Name is the key in mItems and mValues and the string that callers pass to GetValue and
        ''' SetValue, so it has to be unique.
        ''' </summary>
        Public Name As String
        Public Kind As StoreKind
        ''' <summary>汎用マスタの ID または SENCOM の c_id</summary>
        Public ID As String
        ''' <summary>汎用マスタの CodeI</summary>
        Public Code As Integer
        ''' <summary>SENCOM の c_key</summary>
        Public Key As String
        ''' <summary>SENCOM の c_skey（Nothing なら c_key までで特定）</summary>
        Public SubKey As String
        ''' <summary>SENCOM の値の列</summary>
        Public Column As String
        ''' <summary>
        ''' ValueType steers conversion: String uses DataS or the text as is, Boolean becomes 1 or
        ''' 0, an enum goes through its integer, and other types are handled as Integer.
        ''' </summary>
        Public ValueType As Type
        ''' <summary>
        ''' This value is used until a stored one is read, and ResetValues restores it.
        ''' </summary>
        Public DefaultValue As Object

        ''' <summary>汎用マスタの項目</summary>
        Public Sub New(ByVal strName As String, ByVal strID As String, ByVal intCode As Integer, ByVal typValue As Type, ByVal objDefault As Object)
            Name = strName
            Kind = StoreKind.汎用マスタ
            ID = strID
            Code = intCode
            ValueType = typValue
            DefaultValue = objDefault
        End Sub

        ''' <summary>SENCOM の項目</summary>
        Public Sub New(ByVal strName As String, ByVal strCID As String, ByVal strKey As String, ByVal strSubKey As String, ByVal strColumn As String, ByVal typValue As Type, ByVal objDefault As Object)
            Name = strName
            Kind = StoreKind.SENCOM
            ID = strCID
            Key = strKey
            SubKey = strSubKey
            Column = strColumn
            ValueType = typValue
            DefaultValue = objDefault
        End Sub
    End Class

    ''' <summary>
    ''' mItems and mValues share the same keys; mChanged lists the names assigned since the last
    ''' reset or successful save, in order of first assignment.
    ''' </summary>
    Private mItems As New Dictionary(Of String, Item)
    Private mValues As New Dictionary(Of String, Object)
    Private mChanged As New List(Of String)

    Public Sub New(ByVal items As IEnumerable(Of Item))
        For Each itm As Item In items
            ' Dictionary.Add throws ArgumentException on a duplicate Name, so a repeated
            ' definition fails here in the constructor.
            mItems.Add(itm.Name, itm)
            mValues.Add(itm.Name, itm.DefaultValue)
        Next
    End Sub

#Region "値"
    ''' <summary>項目名の一覧</summary>
    Public ReadOnly Property Names() As ICollection(Of String)
        Get
            Return mItems.Keys
        End Get
    End Property

    Public Function GetValue(ByVal strName As String) As Object
        ' An unknown name throws KeyNotFoundException rather than returning Nothing.
        Return mValues(strName)
    End Function

    ''' <summary>値を設定し、保存対象にする</summary>
    Public Sub SetValue(ByVal strName As String, ByVal objValue As Object)
        mValues(strName) = objValue
        ' Assigning the same value again still marks the name; the list holds each name once.
        If Not mChanged.Contains(strName) Then mChanged.Add(strName)
    End Sub

    ''' <summary>保存対象の印をすべて外す</summary>
    Public Sub ResetChanged()
        mChanged.Clear()
    End Sub

    Public Function IsChanged(ByVal strName As String) As Boolean
        Return mChanged.Contains(strName)
    End Function

    ''' <summary>すべての値を既定値に戻す</summary>
    Public Sub ResetValues()
        ' Change marks are left as they are, so a value reset here is still saved if it was marked
        ' earlier.
        For Each itm As Item In mItems.Values
            mValues(itm.Name) = itm.DefaultValue
        Next
    End Sub
#End Region

#Region "読込"
    ''' <summary>
    ''' 汎用マスタの指定 ID の行を読み込む。strTerminal が Nothing でなければその端末の行だけ。
    ''' 読み込めた項目の数を返す。
    ''' </summary>
    Public Function Load(ByVal db As Database, ByVal strIDs() As String, ByVal strTerminal As String) As Integer
        Dim intCount As Integer = 0
        ' Uses the first command that GetDataCommand returns; Save instead writes through each of
        ' them with its paired transaction.
        Dim cmd As DbCommand = db.GetDataCommand()(0)
        Dim strSql As String = "SELECT [ID],[CodeI],[DataI],[DataS] FROM [汎用マスタ] WHERE [ID] IN ("
        For i As Integer = 0 To strIDs.Length - 1
            ' addParameter returns the placeholder for the database kind, so for two IDs the list
            ' reads "@p0,@p1" on SqlServer and "?,?" otherwise.
            strSql &= If(i > 0, ",", String.Empty) & addParameter(db, cmd, strIDs(i))
        Next
        strSql &= ")"
        If strTerminal IsNot Nothing Then
            ' Terminal names are compared upper-cased on both sides; with strTerminal Nothing no
            ' terminal condition is added, and rows are read whatever their 設定端末.
            strSql &= " AND " & db.GetUpperSql("[設定端末]") & "=" & addParameter(db, cmd, strTerminal.ToUpper)
        End If
        cmd.CommandText = strSql & ";"

        Dim dtData As DataTable = Nothing
        Try
            dtData = db.GetDataTable(cmd)
            For Each row As DataRow In dtData.Rows
                ' Trim lets an ID stored with trailing spaces still match the item's ID.
                Dim strID As String = CStr(row("ID")).Trim
                ' A NULL CodeI becomes Integer.MinValue, which matches no item unless one is
                ' defined with that code.
                Dim intCode As Integer = If(IsDBNull(row("CodeI")), Integer.MinValue, CInt(row("CodeI")))
                ' Every item is tested against every row, so items sharing ID and Code all take
                ' the same row, and when several rows match one item the last row read wins.
                For Each itm As Item In mItems.Values
                    If itm.Kind = StoreKind.汎用マスタ AndAlso itm.ID = strID AndAlso itm.Code = intCode Then
                        If itm.ValueType Is GetType(String) Then
                            mValues(itm.Name) = If(IsDBNull(row("DataS")), Nothing, CStr(row("DataS")))
                        ElseIf Not IsDBNull(row("DataI")) Then
                            mValues(itm.Name) = fromInteger(itm, CInt(row("DataI")))
                        End If
                        ' This is counted even when DataI was NULL and nothing changed, so the
                        ' result counts matches, not assignments.
                        intCount += 1
                    End If
                Next
            Next
        Finally
            If dtData IsNot Nothing Then dtData.Dispose()
            cmd.Dispose()
        End Try
        Return intCount
    End Function

    ''' <summary>SENCOM に置かれた項目を読み込む</summary>
    Public Sub LoadSencom(ByVal db As Database)
        Dim strIDs As New List(Of String)
        For Each itm As Item In mItems.Values
            If itm.Kind = StoreKind.SENCOM AndAlso Not strIDs.Contains(itm.ID) Then strIDs.Add(itm.ID)
        Next
        ' Without SENCOM items no query is run at all.
        If strIDs.Count = 0 Then Return

        Dim cmd As DbCommand = db.GetDataCommand()(0)
        Dim strSql As String = "SELECT * FROM [SENCOM] WHERE [c_id] IN ("
        For i As Integer = 0 To strIDs.Count - 1
            strSql &= If(i > 0, ",", String.Empty) & addParameter(db, cmd, strIDs(i))
        Next
        ' The ORDER BY matters: with SubKey Nothing, the row used is the first row of that c_id
        ' and c_key in c_skey order.
        cmd.CommandText = strSql & ") ORDER BY [c_id],[c_key],[c_skey];"

        Dim dtData As DataTable = Nothing
        Try
            dtData = db.GetDataTable(cmd)
            For Each itm As Item In mItems.Values
                If itm.Kind <> StoreKind.SENCOM Then Continue For
                For Each row As DataRow In dtData.Rows
                    ' getText trims and maps NULL to an empty string, so a NULL c_skey matches a
                    ' SubKey of "" and padded keys still compare equal.
                    If getText(row("c_id")) = itm.ID AndAlso getText(row("c_key")) = itm.Key AndAlso _
                       (itm.SubKey Is Nothing OrElse getText(row("c_skey")) = itm.SubKey) Then
                        ' The value column comes from the item, which is why the query selects
                        ' every column.
                        Dim objText As Object = row(itm.Column)
                        If itm.ValueType Is GetType(String) Then
                            mValues(itm.Name) = If(IsDBNull(objText), Nothing, CStr(objText))
                        Else
                            Dim intValue As Integer
                            ' Non-string values are parsed from the trimmed text: " 3 " gives 3,
                            ' while text that is not an integer leaves the current value.
                            If Integer.TryParse(getText(objText), intValue) Then mValues(itm.Name) = fromInteger(itm, intValue)
                        End If
                        Exit For
                    End If
                Next
            Next
        Finally
            If dtData IsNot Nothing Then dtData.Dispose()
            cmd.Dispose()
        End Try
    End Sub

    Private Shared Function getText(ByVal objValue As Object) As String
        ' Nothing and DBNull both give an empty string; other values go through CStr and Trim.
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return String.Empty
        Return CStr(objValue).Trim
    End Function

    Private Shared Function fromInteger(ByVal itm As Item, ByVal intValue As Integer) As Object
        ' Example: 2 for a Boolean item returns True and 0 returns False; an enum item gets the
        ' member for that number, even when the number is not defined in the enum.
        If itm.ValueType Is GetType(Boolean) Then Return (intValue <> 0)
        If itm.ValueType.IsEnum Then Return [Enum].ToObject(itm.ValueType, intValue)
        Return intValue
    End Function
#End Region

#Region "保存"
    ''' <summary>
    ''' 保存対象の項目を書き込む（行が無ければ追加）。汎用マスタの項目は strIDMap で ID を
    ''' 置き換えられる（端末ごとの保存先など）。１つのトランザクションで行い、失敗時は元に戻して
    ''' 例外を投げる。成功したら保存対象の印を外す。
    ''' </summary>
    Public Sub Save(ByVal db As Database, ByVal usr As UserAccount, ByVal strTerminal As String, Optional ByVal names As ICollection(Of String) = Nothing, Optional ByVal strIDMap As Dictionary(Of String, String) = Nothing)
        ' Only marked names are written, narrowed further to names when that is given; with names
        ' Nothing every marked name is saved.
        Dim targets As New List(Of Item)
        For Each strName As String In mChanged
            If names Is Nothing OrElse names.Contains(strName) Then targets.Add(mItems(strName))
        Next
        ' Returns before opening a connection when nothing needs saving.
        If targets.Count = 0 Then Return

        ' A missing user is recorded as an empty UpdateUser.
        Dim strUser As String = If(usr Is Nothing, String.Empty, usr.UserID)
        Dim trans() As DbTransaction = Nothing
        Dim cmds() As DbCommand = Nothing
        Dim strSql As String = String.Empty
        Dim exError As MessageDialogErrorException = Nothing
        Try
            db.OpenConnection()
            ' Transactions and commands come back as arrays and are paired by index, so both must
            ' have the same length; every target is written through each pair.
            trans = db.GetDataTransaction(IsolationLevel.Serializable)
            cmds = db.GetDataCommand()
            For i As Integer = 0 To cmds.Length - 1
                cmds(i).Transaction = trans(i)
                For Each itm As Item In targets
                    Dim strID As String = itm.ID
                    ' The map applies to the ID passed to saveGeneral; saveSencom uses itm.ID, so
                    ' SENCOM items ignore the map.
                    If strIDMap IsNot Nothing AndAlso strIDMap.ContainsKey(strID) Then strID = strIDMap(strID)
                    If itm.Kind = StoreKind.汎用マスタ Then
                        ' strSql keeps the last statement built, so a failure can be reported with
                        ' it.
                        strSql = saveGeneral(db, cmds(i), itm, strID, strTerminal, strUser)
                    Else
                        strSql = saveSencom(db, cmds(i), itm)
                    End If
                Next
            Next
            ' Commits run only after every write on every command has succeeded.
            For i As Integer = 0 To trans.Length - 1
                trans(i).Commit()
            Next
            ' Marks are cleared only after the commits, so a failed save leaves them set and a
            ' repeat call writes the same items again.
            For Each itm As Item In targets
                mChanged.Remove(itm.Name)
            Next
        Catch ex As Exception
            If trans IsNot Nothing Then
                For i As Integer = 0 To trans.Length - 1
                    Try
                        ' A failing rollback is ignored so that the remaining rollbacks still run
                        ' and the original exception is the one reported.
                        trans(i).Rollback()
                    Catch exRollback As Exception
                    End Try
                Next
            End If
            ' Dialog exceptions pass through unchanged; any other exception becomes
            ' ExceptionDbUpdate carrying the message, the cause and the last SQL.
            If TypeOf ex Is MessageDialogErrorException Then
                exError = DirectCast(ex, MessageDialogErrorException)
            Else
                exError = New ExceptionDbUpdate(ex.Message, ex, strSql)
            End If
        Finally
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
            ' Closes the connection whether the save succeeded or not.
            If db.IsOpened Then db.CloseConnection()
        End Try
        ' This is thrown after the Finally block, so commands, transactions and the connection are
        ' already released when the caller sees it.
        If exError IsNot Nothing Then Throw exError
    End Sub

    Private Function saveGeneral(ByVal db As Database, ByVal cmd As DbCommand, ByVal itm As Item, ByVal strID As String, ByVal strTerminal As String, ByVal strUser As String) As String
        Dim objValue As Object = mValues(itm.Name)
        Dim objDataI As Object = Nothing
        Dim objDataS As Object = Nothing
        ' Example: a String item writes its text to DataS and NULL to DataI; Boolean True writes
        ' DataI 1 and DataS NULL; an enum member with value 2 writes DataI 2.
        If itm.ValueType Is GetType(String) Then
            objDataS = objValue
        ElseIf itm.ValueType Is GetType(Boolean) Then
            objDataI = If(CBool(objValue), 1, 0)
        Else
            objDataI = CInt(objValue)
        End If
        ' A Nothing terminal is inserted as an empty string, which the Nothing-terminal UPDATE
        ' below finds again.
        Dim strTerminalValue As String = If(strTerminal Is Nothing, String.Empty, strTerminal.ToUpper)

        ' The command is reused for every item, and clearing the parameters restarts their names
        ' at @p0.
        cmd.Parameters.Clear()
        Dim strSql As String = "UPDATE [汎用マスタ] SET [DataI]=" & addParameter(db, cmd, objDataI) & _
                               ",[DataS]=" & addParameter(db, cmd, objDataS) & _
                               ",[UpdateTime]=" & db.GetServerNowSql() & _
                               ",[UpdateUser]=" & addParameter(db, cmd, strUser) & _
                               " WHERE [ID]=" & addParameter(db, cmd, strID) & _
                               " AND [CodeI]=" & addParameter(db, cmd, itm.Code)
        If strTerminal Is Nothing Then
            ' Shared rows are the ones with a NULL or empty 設定端末, so per-terminal rows with the
            ' same ID and code are left untouched.
            strSql &= " AND ([設定端末] IS NULL OR [設定端末]='');"
        Else
            strSql &= " AND " & db.GetUpperSql("[設定端末]") & "=" & addParameter(db, cmd, strTerminalValue) & ";"
        End If
        cmd.CommandText = strSql
        ' The UPDATE runs first, and a new row is inserted only when no row was affected; Save
        ' keeps the returned SQL for error reporting.
        If cmd.ExecuteNonQuery() > 0 Then Return strSql

        cmd.Parameters.Clear()
        strSql = "INSERT INTO [汎用マスタ]([ID],[設定端末],[CodeI],[DataI],[DataS],[UpdateTime],[UpdateUser]) VALUES(" & _
                 addParameter(db, cmd, strID) & "," & _
                 addParameter(db, cmd, strTerminalValue) & "," & _
                 addParameter(db, cmd, itm.Code) & "," & _
                 addParameter(db, cmd, objDataI) & "," & _
                 addParameter(db, cmd, objDataS) & "," & _
                 db.GetServerNowSql() & "," & _
                 addParameter(db, cmd, strUser) & ");"
        cmd.CommandText = strSql
        cmd.ExecuteNonQuery()
        Return strSql
    End Function

    Private Function saveSencom(ByVal db As Database, ByVal cmd As DbCommand, ByVal itm As Item) As String
        Dim objValue As Object = mValues(itm.Name)
        ' Values are saved as text: an enum goes through its integer, so member 3 becomes "3", and
        ' Nothing becomes NULL.
        Dim objText As Object = If(objValue Is Nothing, Nothing, CStr(If(itm.ValueType.IsEnum, CInt(objValue), objValue)))

        cmd.Parameters.Clear()
        ' The column name is taken from the item and written into the SQL text, not passed as a
        ' parameter.
        Dim strSql As String = "UPDATE [SENCOM] SET [" & itm.Column & "]=" & addParameter(db, cmd, objText) & _
                               " WHERE [c_id]=" & addParameter(db, cmd, itm.ID) & _
                               " AND [c_key]=" & addParameter(db, cmd, itm.Key)
        ' With SubKey Nothing no c_skey condition is added, so the UPDATE reaches every row of
        ' that c_id and c_key.
        If itm.SubKey IsNot Nothing Then strSql &= " AND [c_skey]=" & addParameter(db, cmd, itm.SubKey)
        cmd.CommandText = strSql & ";"
        If cmd.ExecuteNonQuery() > 0 Then Return cmd.CommandText

        cmd.Parameters.Clear()
        strSql = "INSERT INTO [SENCOM]([c_id],[c_key],[c_skey],[" & itm.Column & "]) VALUES(" & _
                 addParameter(db, cmd, itm.ID) & "," & _
                 addParameter(db, cmd, itm.Key) & "," & _
                 addParameter(db, cmd, If(itm.SubKey, "0")) & "," & _
                 addParameter(db, cmd, objText) & ");"
        cmd.CommandText = strSql
        cmd.ExecuteNonQuery()
        Return strSql
    End Function

    ''' <summary>
    ''' パラメータを追加し、SQL に書く表記を返す（SQL Server は名前付き、Jet は位置指定の "?"）。
    ''' </summary>
    Friend Shared Function addParameter(ByVal db As Database, ByVal cmd As DbCommand, ByVal objValue As Object) As String
        Dim prm As DbParameter = cmd.CreateParameter()
        ' Names follow the parameter count, so the third parameter is @p2; this is why callers
        ' clear Parameters before building a new statement.
        prm.ParameterName = "@p" & cmd.Parameters.Count.ToString
        prm.Value = If(objValue Is Nothing, DBNull.Value, objValue)
        cmd.Parameters.Add(prm)
        ' Other kinds get positional "?" markers, so the order of addParameter calls must match
        ' the order of the placeholders in the SQL text.
        If db.Kind = DatabaseKind.SqlServer Then Return prm.ParameterName
        Return "?"
    End Function
#End Region

End Class
