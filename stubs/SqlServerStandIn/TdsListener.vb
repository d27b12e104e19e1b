' Stand-in for SQL Server and the school's web API, for tests and the example; it hands the SQL work
' to SQLite (SqlEngine). This file is the SQL Server side: the part of TDS 7.4 ([MS-TDS]) that
' System.Data.SqlClient on Mono uses: PRELOGIN without encryption, LOGIN7, SQL batch, RPC by
' procedure name, result sets, row counts and errors.
'
' The connection string that works with System.Data.SqlClient on Mono (any user and password):
'   Data Source=127.0.0.1,PORT;Initial Catalog=TELVILIO;User ID=sa;Password=x;Encrypt=False

''' <summary>Accepts SqlClient connections on 127.0.0.1 and serves each on a thread of its own.</summary>
Friend Class TdsListener
    Private ReadOnly engine As SqlEngine
    Private ReadOnly listener As TcpListener
    Private ReadOnly clients As New List(Of TcpClient)
    Public ReadOnly Port As Integer

    Public Sub New(engine As SqlEngine, port As Integer)
        Me.engine = engine
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Me.Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim acceptThread As New Thread(AddressOf AcceptClients) With {.IsBackground = True}
        acceptThread.Start()
    End Sub

    Public Sub [Stop]()
        listener.Stop()
        SyncLock clients
            clients.ForEach(Sub(client) client.Close())
        End SyncLock
    End Sub

    Private Sub AcceptClients()
        Try
            Do
                Dim client = listener.AcceptTcpClient()
                SyncLock clients
                    clients.Add(client)
                End SyncLock
                Dim session As New TdsSession(engine, client.GetStream())
                Dim sessionThread As New Thread(Sub()
                                                    session.Serve()
                                                    client.Close()
                                                    SyncLock clients
                                                        clients.Remove(client)
                                                    End SyncLock
                                                End Sub) With {.IsBackground = True}
                sessionThread.Start()
            Loop
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
            ' The listener was stopped.
        End Try
    End Sub
End Class

''' <summary>One client connection: reads its messages and answers each with a token stream.</summary>
Friend Class TdsSession
    Private Const SqlBatchMessage As Byte = 1, RpcMessage As Byte = 3, ReplyMessage As Byte = 4, AttentionMessage As Byte = 6
    Private Const Login7Message As Byte = 16, PreloginMessage As Byte = 18
    Private Const DoneToken As Byte = &HFD, DoneProcToken As Byte = &HFE, DoneInProcToken As Byte = &HFF
    Private Const DoneError As Integer = 2, DoneAttention As Integer = &H20

    Private ReadOnly engine As SqlEngine
    Private ReadOnly stream As Stream
    Private packetSize As Integer = 4096

    Public Sub New(engine As SqlEngine, stream As Stream)
        Me.engine = engine
        Me.stream = stream
    End Sub

    Public Sub Serve()
        Try
            Do
                Dim type, status As Byte
                Dim message = ReadMessage(type, status)
                If message Is Nothing Then Return
                Dim reply As New TokenWriter()
                ' The pool's reset flags (RESETCONNECTION, RESETCONNECTIONSKIPTRAN): nothing is kept
                ' per session, so the reset is only acknowledged.
                If (status And &H18) <> 0 Then reply.EnvChange(18, {0}, {0})
                Select Case type
                    Case PreloginMessage
                        WriteMessage(PreloginReply())
                    Case Login7Message
                        Dim newPacketSize = Login(message, reply)
                        WriteMessage(reply.ToArray())
                        packetSize = newPacketSize
                    Case SqlBatchMessage
                        RunBatch(message, reply)
                        WriteMessage(reply.ToArray())
                    Case RpcMessage
                        RunRpc(message, reply)
                        WriteMessage(reply.ToArray())
                    Case AttentionMessage
                        ' An attention is read only after the previous reply has been sent, so
                        ' nothing is left running to cancel and it gets only its DONE
                        ' acknowledgement, whereas SQL Server stops the request that is running.
                        reply.Done(DoneToken, DoneAttention, 0, 0)
                        WriteMessage(reply.ToArray())
                    Case Else
                        Return
                End Select
            Loop
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is ObjectDisposedException
            ' The client went away.
        End Try
    End Sub

    ''' <summary>Reads the packets of one message; Nothing when the client has closed the connection.</summary>
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim message As New MemoryStream()
        Dim first = True
        Do
            Dim header = ReadExactly(8)
            If header Is Nothing Then Return Nothing
            If first Then type = header(0) : status = header(1) : first = False
            Dim body = ReadExactly((CInt(header(2)) << 8 Or header(3)) - 8)
            If body Is Nothing Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) <> 0 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(count As Integer) As Byte()
        Dim data(count - 1) As Byte
        Dim done = 0
        While done < count
            Dim read = stream.Read(data, done, count - done)
            If read = 0 Then Return Nothing
            done += read
        End While
        Return data
    End Function

    ''' <summary>Sends a reply message in packets of the agreed size.</summary>
    Private Sub WriteMessage(payload As Byte())
        Dim offset = 0, packetId = 1
        Do
            Dim length = Math.Min(packetSize - 8, payload.Length - offset)
            Dim last = offset + length >= payload.Length
            Dim header As Byte() = {ReplyMessage, CByte(If(last, 1, 0)), CByte((length + 8) >> 8), CByte((length + 8) And &HFF), 0, 0, CByte(packetId And &HFF), 0}
            stream.Write(header, 0, 8)
            stream.Write(payload, offset, length)
            offset += length
            packetId += 1
            If last Then Exit Do
        Loop
        stream.Flush()
    End Sub

    ''' <summary>The PRELOGIN answer: VERSION, ENCRYPTION = NOT_SUP (no TLS), INSTOPT, THREADID and MARS off.</summary>
    Private Shared Function PreloginReply() As Byte()
        Dim options As Byte()() = {New Byte() {12, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim reply As New MemoryStream()
        Dim offset = options.Length * 5 + 1
        For token = 0 To options.Length - 1
            reply.Write({CByte(token), CByte(offset >> 8), CByte(offset And &HFF), 0, CByte(options(token).Length)}, 0, 5)
            offset += options(token).Length
        Next
        reply.WriteByte(&HFF)
        For Each value In options
            reply.Write(value, 0, value.Length)
        Next
        Return reply.ToArray()
    End Function

    ''' <summary>Accepts any login: database, collation, LOGINACK, packet size, DONE. Returns the packet size to use from now on.</summary>
    Private Shared Function Login(message As Byte(), reply As TokenWriter) As Integer
        Dim requested = BitConverter.ToInt32(message, 8)
        Dim size = If(requested < 512 OrElse requested > 32767, 4096, requested)
        Dim database = Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, 68), BitConverter.ToUInt16(message, 70) * 2)
        ' Any database name is accepted and reported back, with TELVILIO used when none is sent,
        ' whereas SQL Server refuses a login to a database it does not have.
        reply.EnvChange(1, TokenWriter.BVarChar(If(database = "", "TELVILIO", database)), TokenWriter.BVarChar("master"))
        reply.EnvChange(7, {5, &H9, &H4, &HD0, &H0, &H34}, {0})
        Dim name = TokenWriter.BVarChar("SqlServerStandIn")
        reply.Write(CByte(&HAD))
        reply.Write(CUShort(1 + 4 + name.Length + 4))
        reply.Write(CByte(1))
        reply.Write(New Byte() {&H74, 0, 0, 4})
        reply.Write(name)
        reply.Write(New Byte() {12, 0, 7, &HD0})
        reply.EnvChange(4, TokenWriter.BVarChar(size.ToString(CultureInfo.InvariantCulture)), TokenWriter.BVarChar("4096"))
        reply.Done(DoneToken, 0, 0, 0)
        Return size
    End Function

    ''' <summary>SQL batch: ALL_HEADERS, then the text.</summary>
    Private Sub RunBatch(message As Byte(), reply As TokenWriter)
        Dim headersLength = BitConverter.ToInt32(message, 0)
        Try
            Dim results = engine.RunBatch(Encoding.Unicode.GetString(message, headersLength, message.Length - headersLength))
            For i = 0 To results.Count - 1
                reply.Result(results(i), DoneToken, i < results.Count - 1)
            Next
            If results.Count = 0 Then reply.Done(DoneToken, 0, 0, 0)
        Catch ex As Exception
            reply.ErrorMessage(ex)
            reply.Done(DoneToken, DoneError, 0, 0)
        End Try
    End Sub

    ''' <summary>RPC: ALL_HEADERS, procedure name, option flags, then each parameter's name, status flags, TYPE_INFO and value.</summary>
    Private Sub RunRpc(message As Byte(), reply As TokenWriter)
        Dim reader As New BinaryReader(New MemoryStream(message))
        reader.BaseStream.Position = reader.ReadInt32()
        Try
            Dim nameLength = reader.ReadUInt16()
            If nameLength = &HFFFF Then Throw New StandInSqlException(50000, "The stand-in runs stored procedures by name only, not by ProcID.")
            Dim name = Encoding.Unicode.GetString(reader.ReadBytes(nameLength * 2))
            reader.ReadUInt16()
            Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            While reader.BaseStream.Position < message.Length AndAlso message(CInt(reader.BaseStream.Position)) <> &H80 AndAlso message(CInt(reader.BaseStream.Position)) <> &HFF
                Dim parameterName = Encoding.Unicode.GetString(reader.ReadBytes(reader.ReadByte() * 2))
                Dim flags = reader.ReadByte()
                Dim value = ReadValue(reader)
                values(parameterName) = If((flags And 2) <> 0, SqlEngine.UseDefault, value)
            End While
            For Each result In engine.RunProcedure(name, values)
                reply.Result(result, DoneInProcToken, True)
            Next
            ' The return status is always 0 and no RETURNVALUE tokens are sent, so the client gets
            ' no OUTPUT parameter values, whereas SQL Server sends the procedure's RETURN value
            ' and each OUTPUT parameter.
            reply.Write(CByte(&H79))
            reply.Write(0)
            reply.Done(DoneProcToken, 0, 0, 0)
        Catch ex As Exception
            reply.ErrorMessage(ex)
            reply.Done(DoneProcToken, DoneError, 0, 0)
        End Try
    End Sub

    ''' <summary>Reads a TYPE_INFO and the value that follows it, for the types that SqlParameter sends.</summary>
    Private Shared Function ReadValue(reader As BinaryReader) As Object
        Dim type = reader.ReadByte()
        Select Case type
            Case &H26, &H68, &H6D, &H6E, &H6F ' INTN, BITN, FLTN, MONEYN, DATETIMN
                reader.ReadByte()
                Dim length = reader.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim data = reader.ReadBytes(length)
                Select Case type
                    Case &H26
                        Select Case length
                            Case 1 : Return CLng(data(0))
                            Case 2 : Return CLng(BitConverter.ToInt16(data, 0))
                            Case 4 : Return CLng(BitConverter.ToInt32(data, 0))
                            Case Else : Return BitConverter.ToInt64(data, 0)
                        End Select
                    Case &H68 : Return data(0) <> 0
                    Case &H6D : Return If(length = 4, CDbl(BitConverter.ToSingle(data, 0)), BitConverter.ToDouble(data, 0))
                    Case &H6E
                        Dim units = If(length = 4, BitConverter.ToInt32(data, 0), (CLng(BitConverter.ToInt32(data, 0)) << 32) Or BitConverter.ToUInt32(data, 4))
                        Return units / 10000D
                    Case Else
                        If length = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(data, 0)).AddMinutes(BitConverter.ToUInt16(data, 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(data, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(data, 4) * 10 / 3.0))
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN: length, precision, scale; value: sign, then the magnitude
                reader.ReadBytes(2)
                Dim scale = reader.ReadByte()
                Dim length = reader.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim positive = reader.ReadByte() = 1
                Dim magnitude = reader.ReadBytes(length - 1)
                Dim parts(3) As Integer
                Buffer.BlockCopy(magnitude, 0, parts, 0, Math.Min(12, magnitude.Length))
                Return New Decimal(parts(0), parts(1), parts(2), Not positive, scale)
            Case &H28 ' DATEN
                If reader.ReadByte() = 0 Then Return DBNull.Value
                Return New DateTime(1, 1, 1).AddDays(ReadUInt24(reader))
            Case &H2A ' DATETIME2N: scale; value: time in 10^-scale seconds, then the date
                Dim scale = reader.ReadByte()
                Dim length = reader.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim time = 0L
                For Each b In reader.ReadBytes(length - 3).Reverse()
                    time = (time << 8) Or b
                Next
                Return New DateTime(1, 1, 1).AddDays(ReadUInt24(reader)).AddTicks(time * CLng(Math.Pow(10, 7 - scale)))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' NVARCHAR, NCHAR, VARCHAR, CHAR (with collation), VARBINARY, BINARY
                Dim maxLength = reader.ReadUInt16()
                If type <> &HA5 AndAlso type <> &HAD Then reader.ReadBytes(5)
                Dim data As Byte()
                If maxLength = &HFFFF Then
                    data = ReadPartlyLengthPrefixed(reader)
                Else
                    Dim length = reader.ReadUInt16()
                    data = If(length = &HFFFF, Nothing, reader.ReadBytes(length))
                End If
                If data Is Nothing Then Return DBNull.Value
                If type = &HE7 OrElse type = &HEF Then Return Encoding.Unicode.GetString(data)
                ' The collation sent with varchar and char values is skipped and their bytes are
                ' read as Latin-1, whereas SQL Server decodes them by that collation's code page.
                If type = &HA7 OrElse type = &HAF Then Return Encoding.GetEncoding(28591).GetString(data)
                Return data
        End Select
        ' Any other type, such as uniqueidentifier, time or a table-valued parameter, fails here
        ' with 50000, where SQL Server accepts it.
        Throw New StandInSqlException(50000, "The stand-in does not read TDS type 0x" & type.ToString("X2") & ".")
    End Function

    Private Shared Function ReadUInt24(reader As BinaryReader) As Integer
        Dim data = reader.ReadBytes(3)
        Return data(0) Or (CInt(data(1)) << 8) Or (CInt(data(2)) << 16)
    End Function

    ''' <summary>A PLP value (varchar(max) and the like): total length, then chunks up to a zero-length one; Nothing for NULL.</summary>
    Private Shared Function ReadPartlyLengthPrefixed(reader As BinaryReader) As Byte()
        If reader.ReadUInt64() = ULong.MaxValue Then Return Nothing
        Dim data As New MemoryStream()
        Do
            Dim chunk = reader.ReadUInt32()
            If chunk = 0 Then Return data.ToArray()
            Dim bytes = reader.ReadBytes(CInt(chunk))
            data.Write(bytes, 0, bytes.Length)
        Loop
    End Function
End Class

''' <summary>Writes TDS tokens (little-endian) into a reply message.</summary>
Friend Class TokenWriter
    Inherits BinaryWriter

    Private Const ServerName As String = "SqlServerStandIn"
    Private Const DoneMore As Integer = 1, DoneCount As Integer = &H10
    ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, ignore case, kana and width, sort id 52.
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub New()
        MyBase.New(New MemoryStream())
    End Sub

    Public Function ToArray() As Byte()
        Return CType(BaseStream, MemoryStream).ToArray()
    End Function

    ''' <summary>B_VARCHAR: a length in characters (one byte), then UTF-16.</summary>
    Public Shared Function BVarChar(text As String) As Byte()
        Return New Byte() {CByte(text.Length)}.Concat(Encoding.Unicode.GetBytes(text)).ToArray()
    End Function

    ''' <summary>ENVCHANGE: type, then new and old value, each already length-prefixed.</summary>
    Public Sub EnvChange(type As Byte, newValue As Byte(), oldValue As Byte())
        Write(CByte(&HE3))
        Write(CUShort(1 + newValue.Length + oldValue.Length))
        Write(type)
        Write(newValue)
        Write(oldValue)
    End Sub

    Public Sub Done(token As Byte, status As Integer, command As Integer, rowCount As Long)
        Write(token)
        Write(CUShort(status))
        Write(CUShort(command))
        Write(rowCount)
    End Sub

    ''' <summary>ERROR (class 16) with SQL Server's number where the stand-in has one, else 50000.</summary>
    Public Sub ErrorMessage(ex As Exception)
        Dim number = If(TypeOf ex Is StandInSqlException, CType(ex, StandInSqlException).Number, 50000)
        Dim text = ex.Message
        Dim server = BVarChar(ServerName)
        Write(CByte(&HAA))
        Write(CUShort(4 + 1 + 1 + 2 + text.Length * 2 + server.Length + 1 + 4))
        Write(number)
        ' State is always 1, class always 16 and the line number, written last, always 1, whereas
        ' SQL Server reports each error's own state, severity and line.
        Write(CByte(1))
        Write(CByte(16))
        Write(CUShort(text.Length))
        Write(Encoding.Unicode.GetBytes(text))
        Write(server)
        Write(CByte(0))
        Write(1)
    End Sub

    ''' <summary>One statement's result: COLMETADATA and ROWs for a result set, then its DONE token with the row count.</summary>
    Public Sub Result(result As StatementResult, token As Byte, more As Boolean)
        Dim status = DoneCount Or If(more, DoneMore, 0)
        If result.Columns Is Nothing Then
            Done(token, status, 0, result.RowCount)
            Return
        End If
        Write(CByte(&H81))
        Write(CUShort(result.Columns.Count))
        For Each column In result.Columns
            ' UserType 0 and flags 1 describe every column as nullable, whatever its declaration,
            ' whereas SQL Server reports each column's real nullability.
            Write(0)
            Write(CUShort(1))
            Select Case column.SqlType
                Case "int" : Write(New Byte() {&H26, 4})
                Case "bigint" : Write(New Byte() {&H26, 8})
                Case "bit" : Write(New Byte() {&H68, 1})
                Case "float" : Write(New Byte() {&H6D, 8})
                Case "datetime" : Write(New Byte() {&H6F, 8})
                ' Binary and text columns are always described as (max) types sent in PLP chunks,
                ' whereas SQL Server describes each column with its declared length.
                Case "varbinary" : Write(CByte(&HA5)) : Write(UShort.MaxValue)
                Case Else : Write(CByte(&HE7)) : Write(UShort.MaxValue) : Write(Collation)
            End Select
            Write(BVarChar(column.Name))
        Next
        For Each row In result.Rows
            Write(CByte(&HD1))
            For i = 0 To row.Length - 1
                Value(result.Columns(i).SqlType, row(i))
            Next
        Next
        Done(token, status, &HC1, result.RowCount)
    End Sub

    Private Sub Value(sqlType As String, value As Object)
        Dim isNull = IsDBNull(value)
        Select Case sqlType
            Case "varbinary", "nvarchar"
                If isNull Then
                    Write(ULong.MaxValue)
                    Return
                End If
                Dim data = If(sqlType = "varbinary", CType(value, Byte()), Encoding.Unicode.GetBytes(CStr(value)))
                Write(CULng(data.Length))
                If data.Length > 0 Then
                    Write(CUInt(data.Length))
                    Write(data)
                End If
                Write(0UI)
            Case Else
                If isNull Then
                    Write(CByte(0))
                    Return
                End If
                Select Case sqlType
                    Case "int" : Write(CByte(4)) : Write(CInt(value))
                    Case "bigint" : Write(CByte(8)) : Write(CLng(value))
                    Case "bit" : Write(CByte(1)) : Write(CByte(If(CBool(value), 1, 0)))
                    Case "float" : Write(CByte(8)) : Write(CDbl(value))
                    Case "datetime"
                        Dim time = CDate(value)
                        Write(CByte(8))
                        Write(CInt((time.Date - New DateTime(1900, 1, 1)).TotalDays))
                        Write(CUInt(Math.Round(time.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond)))
                End Select
        End Select
    End Sub
End Class
