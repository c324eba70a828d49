' Stand-in for the restaurant's SQL Server, which is not to be had here. A small server on a
' loopback port that speaks the part of TDS that Mono's System.Data.SqlClient uses (pre-login,
' login, SQL batch, RPC sp_executesql with its parameters, result rows) and hands each statement
' on to SQLite (Mono.Data.Sqlite) on the data file it is given. A new data file gets the tables of
' server-schema.sql. The SQL runs as sent; "SELECT TOP n ..." becomes "SELECT ... LIMIT n".
' The login's user and password are taken as given.
'
'   mono PRIRETIX.Stubs.exe DATAFILE [PORT]      (PORT 1433 by default)

Public Class SqlServerStandIn
    Implements IDisposable

    Private ReadOnly dataFile As String
    Private ReadOnly listener As TcpListener
    Private ReadOnly clients As New List(Of TcpClient)

    Public Shared Sub Main(ByVal args() As String)
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: mono PRIRETIX.Stubs.exe DATAFILE [PORT]")
            Environment.Exit(2)
        End If
        Dim server As New SqlServerStandIn(args(0), If(args.Length > 1, CInt(args(1)), 1433))
        Console.WriteLine("SQL Server stand-in on 127.0.0.1," & server.Port & " over " & args(0))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Starts listening at once; port 0 takes a free one, which Port then gives.</summary>
    Public Sub New(ByVal dataFile As String, ByVal port As Integer)
        Me.dataFile = dataFile
        If Not File.Exists(dataFile) Then
            Dim schema As String = Path.Combine(Path.GetDirectoryName(GetType(SqlServerStandIn).Assembly.Location), "server-schema.sql")
            Using connection As SqliteConnection = OpenData(), command As New SqliteCommand(File.ReadAllText(schema), connection)
                command.ExecuteNonQuery()
            End Using
        End If
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim acceptor As New Thread(AddressOf AcceptClients)
        acceptor.IsBackground = True
        acceptor.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>Stops as a server that goes down: no new connections, and the open ones dropped.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
        SyncLock clients
            For Each client As TcpClient In clients
                client.Close()
            Next
        End SyncLock
    End Sub

    Private Function OpenData() As SqliteConnection
        Dim connection As New SqliteConnection("Data Source=" & dataFile)
        connection.Open()
        Return connection
    End Function

    Private Sub AcceptClients()
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As Exception
                Exit Sub
            End Try
            SyncLock clients
                clients.Add(client)
            End SyncLock
            Dim worker As New Thread(AddressOf Serve)
            worker.IsBackground = True
            worker.Start(client)
        Loop
    End Sub

    Private Sub Serve(ByVal state As Object)
        Try
            Using client As TcpClient = CType(state, TcpClient), data As SqliteConnection = OpenData()
                Dim stream As NetworkStream = client.GetStream()
                Do
                    Dim type As Byte
                    Dim message As Byte() = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    ' Only pre-login, login, SQL batch and RPC messages are answered. Any other
                    ' type, such as the attention message that SqlClient sends to cancel a
                    ' command, gets no reply in this stub, whereas SQL Server acknowledges a
                    ' cancel with a DONE token.
                    Select Case type
                        Case &H12
                            Send(stream, PreloginReply())
                        Case &H10
                            Send(stream, LoginReply(message))
                        Case &H1
                            Dim headers As Integer = BitConverter.ToInt32(message, 0)
                            Send(stream, Execute(data, Encoding.Unicode.GetString(message, headers, message.Length - headers), New List(Of SqliteParameter), False))
                        Case &H3
                            Send(stream, ExecuteRpc(data, message))
                    End Select
                Loop
            End Using
        Catch ex As IOException
        Catch ex As SocketException
        End Try
    End Sub

    ''' <summary>One whole message: its packets' payloads joined, up to the one marked last.</summary>
    Private Shared Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header As Byte() = ReadExactly(stream, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim body As Byte() = ReadExactly(stream, header(2) * 256 + header(3) - 8)
            If body Is Nothing Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Shared Function ReadExactly(ByVal stream As Stream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = stream.Read(buffer, done, count - done)
            If n = 0 Then Return Nothing
            done += n
        End While
        Return buffer
    End Function

    ''' <summary>Reply packets (type 4) of at most 4096 bytes, the last one marked.</summary>
    Private Shared Sub Send(ByVal stream As Stream, ByVal reply As Byte())
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(4088, reply.Length - offset)
            Dim last As Boolean = offset + size = reply.Length
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = packetId
            Array.Copy(reply, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            packetId = CByte((packetId + 1) Mod 256)
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>VERSION, ENCRYPTION not supported, INSTOPT, THREADID and MARS off.</summary>
    Private Shared Function PreloginReply() As Byte()
        Dim options As Byte()() = {New Byte() {15, 0, 7, 208, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim reply As New MemoryStream
        Dim offset As Integer = options.Length * 5 + 1
        For token As Integer = 0 To options.Length - 1
            reply.Write(New Byte() {CByte(token), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(token).Length)}, 0, 5)
            offset += options(token).Length
        Next
        reply.WriteByte(&HFF)
        For Each value As Byte() In options
            reply.Write(value, 0, value.Length)
        Next
        Return reply.ToArray()
    End Function

    ''' <summary>The database that LOGIN7 names, a collation, LOGINACK and DONE.</summary>
    Private Shared Function LoginReply(ByVal login As Byte()) As Byte()
        ' Any database name is accepted and reported back as the current one, and every name uses
        ' the one data file, whereas SQL Server refuses a login to a database that does not exist.
        Dim database As String = Encoding.Unicode.GetString(login, BitConverter.ToUInt16(login, 68), 2 * BitConverter.ToUInt16(login, 70))
        Dim reply As New Tokens
        Dim change As New Tokens
        change.Byte1(1)
        change.BVarChar(database)
        change.BVarChar("master")
        reply.WithLength(&HE3, change)
        change = New Tokens
        change.Write(New Byte() {7, 5, 9, 4, 208, 0, 52, 0})
        reply.WithLength(&HE3, change)
        Dim ack As New Tokens
        ack.Write(New Byte() {1, &H74, 0, 0, 4})
        ack.BVarChar("Microsoft SQL Server")
        ack.Write(New Byte() {15, 0, 7, 208})
        reply.WithLength(&HAD, ack)
        reply.Done(&HFD, 0, 0, 0)
        Return reply.ToArray()
    End Function

    ''' <summary>sp_executesql (procedure id 10): the statement, its declarations, then the values.</summary>
    Private Shared Function ExecuteRpc(ByVal data As SqliteConnection, ByVal message As Byte()) As Byte()
        Dim reader As New BinaryReader(New MemoryStream(message), Encoding.Unicode)
        reader.ReadBytes(reader.ReadInt32() - 4)
        ' 0xFFFF and procedure id 10 (sp_executesql), then the option flags.
        reader.ReadBytes(6)
        ' The request is read as sp_executesql whatever procedure it names, and the declarations
        ' string (the second value) is skipped below, so parameter types come only from the values
        ' sent. SQL Server runs the procedure that is named and uses the declared types.
        Dim values As New List(Of Object)
        Dim names As New List(Of String)
        While reader.BaseStream.Position < reader.BaseStream.Length
            names.Add(New String(reader.ReadChars(reader.ReadByte())))
            reader.ReadByte()
            values.Add(ReadValue(reader))
        End While
        Dim parameters As New List(Of SqliteParameter)
        For i As Integer = 2 To values.Count - 1
            parameters.Add(New SqliteParameter(names(i), values(i)))
        Next
        Return Execute(data, CStr(values(0)), parameters, True)
    End Function

    ''' <summary>
    ''' A parameter's TYPE_INFO and value. SqlClient sends the program's integers as INTN and its text
    ''' and NULLs as NVARCHAR.
    ''' </summary>
    Private Shared Function ReadValue(ByVal reader As BinaryReader) As Object
        Dim type As Byte = reader.ReadByte()
        Select Case type
            Case &HE7
                reader.ReadBytes(7)
                Dim length As Integer = reader.ReadUInt16()
                If length = &HFFFF Then Return DBNull.Value
                Return Encoding.Unicode.GetString(reader.ReadBytes(length))
            Case &H26
                reader.ReadByte()
                Select Case reader.ReadByte()
                    Case 0 : Return DBNull.Value
                    Case 1 : Return CInt(reader.ReadByte())
                    Case 2 : Return CInt(reader.ReadInt16())
                    Case 4 : Return reader.ReadInt32()
                    Case Else : Return reader.ReadInt64()
                End Select
            Case Else
                ' Any other parameter type, such as decimal or datetime, raises an IOException
                ' that Serve catches, so the connection is dropped; SQL Server accepts these
                ' types.
                Throw New IOException("Parameter type 0x" & type.ToString("X2") & " is not served here.")
        End Select
    End Function

    ''' <summary>
    ''' Runs one statement on SQLite: a result set goes back as COLMETADATA and ROWs, every answer
    ''' ends with DONE (or, for an RPC, DONEINPROC, RETURNSTATUS and DONEPROC), and an error goes
    ''' back as an ERROR token that SqlClient raises as a SqlException.
    ''' </summary>
    Private Shared Function Execute(ByVal data As SqliteConnection, ByVal sql As String, ByVal parameters As List(Of SqliteParameter), ByVal rpc As Boolean) As Byte()
        sql = Regex.Replace(sql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*?)[\s;]*$", "SELECT $2 LIMIT $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim reply As New Tokens
        Dim status As Integer = &H10
        Dim count As Long
        Try
            Using command As New SqliteCommand(sql, data)
                command.Parameters.AddRange(parameters.ToArray())
                Using reader As SqliteDataReader = command.ExecuteReader()
                    If reader.FieldCount > 0 Then
                        Dim rows As New List(Of Object())
                        While reader.Read()
                            Dim row(reader.FieldCount - 1) As Object
                            reader.GetValues(row)
                            rows.Add(row)
                        End While
                        reply.Results(reader, rows)
                        count = rows.Count
                    Else
                        count = Math.Max(reader.RecordsAffected, 0)
                    End If
                End Using
            End Using
        Catch ex As SqliteException
            reply.Failure(ex.Message)
            status = 2
        End Try
        If rpc Then
            reply.Done(&HFF, status, &HE0, count)
            reply.Byte1(&H79)
            reply.Write(BitConverter.GetBytes(0))
            reply.Done(&HFE, status And 2, &HE0, 0)
        Else
            reply.Done(&HFD, status, &HC1, count)
        End If
        Return reply.ToArray()
    End Function

    ''' <summary>A reply's token stream, little-endian as TDS wants it.</summary>
    Private Class Tokens
        Inherits BinaryWriter

        Public Sub New()
            MyBase.New(New MemoryStream, Encoding.Unicode)
        End Sub

        Public Function ToArray() As Byte()
            Flush()
            Return CType(BaseStream, MemoryStream).ToArray()
        End Function

        Public Sub Byte1(ByVal value As Integer)
            Write(CByte(value))
        End Sub

        Public Sub BVarChar(ByVal text As String)
            Write(CByte(text.Length))
            Write(Encoding.Unicode.GetBytes(text))
        End Sub

        Public Sub WithLength(ByVal token As Byte, ByVal body As Tokens)
            Dim bytes As Byte() = body.ToArray()
            Write(token)
            Write(CUShort(bytes.Length))
            Write(bytes)
        End Sub

        Public Sub Done(ByVal token As Byte, ByVal status As Integer, ByVal command As Integer, ByVal count As Long)
            Write(token)
            Write(CUShort(status))
            Write(CUShort(command))
            Write(count)
        End Sub

        Public Sub Failure(ByVal message As String)
            Dim body As New Tokens
            ' Every SQLite error goes back as number 50000 with state 1 and severity 16, whereas
            ' SQL Server gives each error its own number, so code that tests SqlException.Number
            ' sees only 50000 here.
            body.Write(50000)
            body.Write(New Byte() {1, 16})
            body.Write(CUShort(message.Length))
            body.Write(Encoding.Unicode.GetBytes(message))
            body.BVarChar("")
            body.BVarChar("")
            body.Write(1)
            WithLength(&HAA, body)
        End Sub

        ''' <summary>
        ''' Each column is sent nullable, as an integer (INTN 4 or 8) when its values are all
        ''' whole numbers, as FLTN 8 when any is a real or money, else (NULLs only too) as NVARCHAR.
        ''' </summary>
        Public Sub Results(ByVal reader As SqliteDataReader, ByVal rows As List(Of Object()))
            Dim kinds(reader.FieldCount - 1) As Byte
            For column As Integer = 0 To reader.FieldCount - 1
                Dim kind As Byte = 0
                For Each row As Object() In rows
                    Dim value As Object = row(column)
                    If TypeOf value Is DBNull Then Continue For
                    Dim valueKind As Byte = &HE7
                    If TypeOf value Is Double OrElse TypeOf value Is Single OrElse TypeOf value Is Decimal Then
                        valueKind = &H6D
                    ElseIf TypeOf value Is Long OrElse TypeOf value Is Integer OrElse TypeOf value Is Short OrElse TypeOf value Is Byte OrElse TypeOf value Is Boolean Then
                        valueKind = If(CLng(value) >= Integer.MinValue AndAlso CLng(value) <= Integer.MaxValue, CByte(4), CByte(8))
                    End If
                    If kind = 0 OrElse valueKind = &HE7 OrElse (valueKind = &H6D AndAlso kind <> &HE7) OrElse (valueKind = 8 AndAlso kind = 4) Then kind = valueKind
                Next
                kinds(column) = If(kind = 0, CByte(&HE7), kind)
            Next
            Write(CByte(&H81))
            Write(CUShort(kinds.Length))
            For column As Integer = 0 To kinds.Length - 1
                Write(0)
                Write(CUShort(1))
                Select Case kinds(column)
                    Case 4, 8
                        Write(New Byte() {&H26, kinds(column)})
                    Case &H6D
                        Write(New Byte() {&H6D, 8})
                    Case Else
                        Write(New Byte() {&HE7, &H40, &H1F, 9, 4, 208, 0, 52})
                End Select
                BVarChar(reader.GetName(column))
            Next
            For Each row As Object() In rows
                Write(CByte(&HD1))
                For column As Integer = 0 To kinds.Length - 1
                    Dim value As Object = row(column)
                    Dim isNull As Boolean = TypeOf value Is DBNull
                    Select Case kinds(column)
                        Case 4
                            Write(CByte(If(isNull, 0, 4)))
                            If Not isNull Then Write(CInt(value))
                        Case 8
                            Write(CByte(If(isNull, 0, 8)))
                            If Not isNull Then Write(CLng(value))
                        Case &H6D
                            Write(CByte(If(isNull, 0, 8)))
                            If Not isNull Then Write(CDbl(value))
                        Case Else
                            If isNull Then
                                Write(UShort.MaxValue)
                            Else
                                Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                                Write(CUShort(text.Length))
                                Write(text)
                            End If
                    End Select
                Next
            Next
        End Sub
    End Class

End Class
