' A stand-in for SQL Server: one client connection speaking TDS 7.4 (the part Mono's SqlClient uses):
' PRELOGIN (no encryption), LOGIN7 (LOGINACK, ENVCHANGE), SQL batches, RPC sp_executesql, transaction
' manager requests and attention. Errors go back as ERROR tokens (SqlClient raises SqlException).
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>One client connection</summary>
Friend Class TdsSession
    ''' <summary>Write each received batch to stderr (--trace on)</summary>
    Friend Shared Trace As Boolean
    Private Shared mLastSpid As Integer = 50
    Private ReadOnly mClient As TcpClient
    Private ReadOnly mStream As NetworkStream
    Private ReadOnly mDatabaseFile As String
    Private ReadOnly mSpid As Integer
    Private ReadOnly mOut As New MemoryStream
    Private ReadOnly W As New BinaryWriter(mOut)
    Private mStore As SqliteStore
    Private mPacketSize As Integer = 4096
    Private mTransaction As Long = 0
    Private mAttention As Boolean

    Friend Sub New(client As TcpClient, databaseFile As String)
        mClient = client
        mStream = client.GetStream()
        mDatabaseFile = databaseFile
        mSpid = Threading.Interlocked.Increment(mLastSpid)
    End Sub

    ''' <summary>Reads requests and answers them until the connection closes.</summary>
    Friend Sub Run()
        Try
            Do
                Dim type, status As Integer
                Dim message As Byte() = ReadMessage(type, status)
                If message Is Nothing Then Exit Do
                Dim r As New BinaryReader(New MemoryStream(message))
                mAttention = False
                ' When a request asks for a connection reset, only an open transaction is rolled
                ' back here; SQL Server's reset also clears other session state, such as temporary
                ' tables and SET options.
                If (status And 8) <> 0 AndAlso mStore IsNot Nothing Then
                    ' A pooled connection being reused: roll back what is left open
                    If mStore.InTransaction Then mStore.Exec("ROLLBACK")
                    EnvChange(18, New Byte() {0}, New Byte() {0})
                End If
                Select Case type
                    Case 18 : PreLogin()
                    Case 16 : Login(message)
                    Case 1
                        SkipHeaders(r)
                        Batch(Encoding.Unicode.GetString(message, CInt(r.BaseStream.Position), message.Length - CInt(r.BaseStream.Position)), Nothing, False)
                    Case 3 : Rpc(r)
                    Case 14 : TransactionRequest(r)
                    Case 6 : Done(&HFD, &H20, 0, 0)
                    Case Else : Exit Do
                End Select
                Send()
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Finally
            If mStore IsNot Nothing Then mStore.Dispose()
            mClient.Close()
        End Try
    End Sub

    ''' <summary>Reads packets up to EOM and returns their joined data; Nothing when the connection closed.</summary>
    Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim body As New MemoryStream
        Do
            Dim header As Byte() = ReadExact(8)
            If header Is Nothing Then Return Nothing
            If body.Length = 0 Then
                type = header(0)
                status = header(1)
            End If
            Dim data As Byte() = ReadExact(header(2) * 256 + header(3) - 8)
            If data Is Nothing Then Return Nothing
            body.Write(data, 0, data.Length)
            If (header(1) And 1) <> 0 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadExact(count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim offset As Integer = 0
        While offset < count
            Dim n As Integer = mStream.Read(buffer, offset, count - offset)
            If n <= 0 Then Return Nothing
            offset += n
        End While
        Return buffer
    End Function

    ''' <summary>Sends the buffered response in packets of the negotiated size (type 4, tabular result).</summary>
    Private Sub Send()
        Dim data As Byte() = mOut.ToArray()
        mOut.SetLength(0)
        Dim position As Integer = 0
        Dim id As Integer = 1
        Do
            Dim n As Integer = Math.Min(mPacketSize - 8, data.Length - position)
            Dim last As Boolean = position + n >= data.Length
            Dim header As Byte() = {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), CByte(mSpid >> 8), CByte(mSpid And &HFF), CByte(id And &HFF), 0}
            mStream.Write(header, 0, 8)
            mStream.Write(data, position, n)
            position += n
            id += 1
        Loop Until position >= data.Length
    End Sub

    ''' <summary>
    ''' A client waiting for a response only sends attention (cancel): if something arrived, read and note it.
    ''' </summary>
    Private Function Attention() As Boolean
        If Not mAttention AndAlso mStream.DataAvailable Then
            Dim type, status As Integer
            ReadMessage(type, status)
            mAttention = (type = 6)
        End If
        Return mAttention
    End Function

    ''' <summary>PRELOGIN response: VERSION, ENCRYPTION (2: not supported), INSTOPT, THREADID, MARS (big-endian offsets)</summary>
    Private Sub PreLogin()
        Dim options As Byte()() = {New Byte() {11, 0, 8, &H34, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            W.Write(New Byte() {CByte(i), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(i).Length)})
            offset += options(i).Length
        Next
        W.Write(CByte(&HFF))
        For Each data As Byte() In options
            W.Write(data)
        Next
    End Sub

    ''' <summary>LOGIN7: reads packet size and database, opens SQLite, answers LOGINACK. Any user and password are accepted.</summary>
    Private Sub Login(message As Byte())
        mPacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(message, 8)))
        Dim database As String = Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, 68), BitConverter.ToUInt16(message, 70) * 2)
        If database = "" Then database = "master"
        mStore = New SqliteStore(mDatabaseFile, database)
        EnvChange(1, Text(database), Text("master"))
        EnvChange(7, New Byte() {5}.Concat(Collation).ToArray(), New Byte() {0})
        EnvChange(4, Text(mPacketSize.ToString()), Text("4096"))
        Dim name As Byte() = Text("Microsoft SQL Server")
        W.Write(CByte(&HAD))
        W.Write(CUShort(1 + 4 + name.Length + 4))
        W.Write(New Byte() {1, &H74, 0, 0, 4})
        W.Write(name)
        W.Write(New Byte() {11, 0, 8, &H34})
        Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>Runs a SQL batch, or the statement of sp_executesql (rpc True), and writes the results.</summary>
    Private Sub Batch(text As String, parameters As Dictionary(Of String, Object), rpc As Boolean)
        Dim status As Integer = 0
        If Trace Then Console.Error.WriteLine("[" & mSpid & "] " & text & If(parameters Is Nothing, "", " -- " & String.Join(", ", parameters.Select(Function(p) p.Key & "=" & Convert.ToString(p.Value)))))
        Try
            For Each statement In Translator.Translate(text, mStore.TextColumns())
                If Attention() Then Exit For
                Dim result As StatementResult = mStore.Execute(statement, parameters, AddressOf Attention)
                If mAttention Then Exit For
                If result.Columns.Count > 0 Then
                    WriteResult(result)
                    Done(If(rpc, &HFF, &HFD), &H11, &HC1, result.Rows.Count)
                Else
                    Done(If(rpc, &HFF, &HFD), If(result.Affected >= 0, &H11, &H1), 0, Math.Max(0, result.Affected))
                End If
            Next
        Catch ex As Exception
            ErrorToken(If(TypeOf ex Is StoreException, CType(ex, StoreException).Number, 50000), ex.Message)
            status = 2
        End Try
        If mAttention Then
            Done(&HFD, &H20, 0, 0)
        ElseIf rpc Then
            W.Write(CByte(&H79))
            W.Write(0)
            Done(&HFE, status, 0, 0)
        Else
            Done(&HFD, status, 0, 0)
        End If
    End Sub

    ''' <summary>Writes COLMETADATA and the ROWs.</summary>
    Private Sub WriteResult(result As StatementResult)
        W.Write(CByte(&H81))
        W.Write(CUShort(result.Columns.Count))
        For Each column In result.Columns
            W.Write(0)
            W.Write(CUShort(&H9))
            WriteTypeInfo(W, column)
            W.Write(Text(column.Name))
        Next
        For Each row In result.Rows
            W.Write(CByte(&HD1))
            For i As Integer = 0 To row.Length - 1
                WriteValue(W, result.Columns(i), row(i))
            Next
        Next
    End Sub

    ''' <summary>RPC: reads sp_executesql (procedure id 10 or the name) with its parameters and runs it.</summary>
    Private Sub Rpc(r As BinaryReader)
        SkipHeaders(r)
        Dim nameLength As Integer = r.ReadUInt16()
        Dim procedure As String = If(nameLength = &HFFFF, "#" & r.ReadUInt16(), Encoding.Unicode.GetString(r.ReadBytes(nameLength * 2)))
        r.ReadUInt16()
        Dim values As New List(Of Object)
        Dim parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Try
            While r.BaseStream.Position < r.BaseStream.Length
                Dim name As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                ' The parameter's status byte is skipped, so output parameters never get
                ' RETURNVALUE tokens back, unlike SQL Server.
                r.ReadByte()
                Dim value As Object = ReadParameter(r)
                values.Add(value)
                If values.Count > 2 Then parameters(name) = value
            End While
            ' Only sp_executesql runs, by name or by id 10. SQL Server also runs any other stored
            ' procedure and the other special ids, such as sp_prepare; here these give error 2812.
            If procedure <> "#10" AndAlso Not String.Equals(procedure, "sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Throw New StoreException(2812, "Could not find stored procedure '" & procedure & "'.")
            End If
        Catch ex As Exception
            ErrorToken(If(TypeOf ex Is StoreException, CType(ex, StoreException).Number, 50000), ex.Message)
            Done(&HFE, 2, 0, 0)
            Exit Sub
        End Try
        Batch(CStr(values(0)), parameters, True)
    End Sub

    ''' <summary>Transaction manager request (type 14): begin 5, commit 7, rollback 8; descriptors in ENVCHANGE 8/9/10.</summary>
    Private Sub TransactionRequest(r As BinaryReader)
        SkipHeaders(r)
        ' Only begin, commit and rollback are handled. The isolation level and transaction name
        ' after the request type are never read, so a requested isolation level has no effect
        ' here, unlike SQL Server.
        Dim request As Integer = r.ReadUInt16()
        Dim status As Integer = 0
        Dim descriptor As Byte() = New Byte() {8}.Concat(BitConverter.GetBytes(mTransaction + If(request = 5, 1, 0))).ToArray()
        Try
            If request = 5 Then
                mStore.Exec("BEGIN")
                mTransaction += 1
                EnvChange(8, descriptor, New Byte() {0})
            ElseIf request = 7 OrElse request = 8 Then
                If mStore.InTransaction Then mStore.Exec(If(request = 7, "COMMIT", "ROLLBACK"))
                EnvChange(If(request = 7, 9, 10), New Byte() {0}, descriptor)
            Else
                Throw New StoreException(8003, "The transaction manager request " & request & " is not supported.")
            End If
        Catch ex As StoreException
            ErrorToken(ex.Number, ex.Message)
            status = 2
        End Try
        Done(&HFD, status, 0, 0)
    End Sub

    ''' <summary>Skips ALL_HEADERS (starts with its total length).</summary>
    Private Shared Sub SkipHeaders(r As BinaryReader)
        r.BaseStream.Position = r.ReadInt32()
    End Sub

    ''' <summary>B_VARCHAR: one byte of length in characters, then UTF-16</summary>
    Private Shared Function Text(s As String) As Byte()
        Return {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    ''' <summary>ENVCHANGE with new and old value (each with its length)</summary>
    Private Sub EnvChange(type As Integer, newValue As Byte(), oldValue As Byte())
        W.Write(CByte(&HE3))
        W.Write(CUShort(1 + newValue.Length + oldValue.Length))
        W.Write(CByte(type))
        W.Write(newValue)
        W.Write(oldValue)
    End Sub

    ''' <summary>DONE (&amp;HFD), DONEPROC (&amp;HFE), DONEINPROC (&amp;HFF). Status: 1 more, 2 error, &amp;H10 count, &amp;H20 attention</summary>
    Private Sub Done(token As Integer, status As Integer, command As Integer, count As Long)
        W.Write(CByte(token))
        W.Write(CUShort(status))
        W.Write(CUShort(command))
        W.Write(count)
    End Sub

    ''' <summary>ERROR token (severity 16)</summary>
    Private Sub ErrorToken(number As Integer, message As String)
        If Trace Then Console.Error.WriteLine("!!! ERROR " & number & ": " & message)
        Dim server As Byte() = Text("SqlServer")
        Dim body As Byte() = Encoding.Unicode.GetBytes(message)
        W.Write(CByte(&HAA))
        ' The server name is fixed and the line number is always 1, where SQL Server sends its own
        ' name and the line within the batch.
        W.Write(CUShort(4 + 1 + 1 + 2 + body.Length + server.Length + 1 + 4))
        W.Write(number)
        W.Write(New Byte() {1, 16})
        W.Write(CUShort(message.Length))
        W.Write(body)
        W.Write(server)
        W.Write(CByte(0))
        W.Write(1)
    End Sub
End Class
