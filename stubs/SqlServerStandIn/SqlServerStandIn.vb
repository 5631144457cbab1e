' Stand-in for the SQL Server that the web indexer's DataServices uses. It speaks enough of SQL
' Server's wire protocol (TDS 7.4, without encryption) for SqlClient: the pre-login and login
' handshake, then RPC calls of the two stored procedures of dbWebLex, WasIndexed(@URL, @ContentDate)
' and Addwords(@Title, @URL, @Words, @ReplaceURL), which it runs on its own in-memory store of the
' same tables (see apps/WebIndexer/dbWebLex.sql). Anything else gets an error reply.
' Usage: SqlServerStandIn <port>   (it listens on 127.0.0.1 only)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>The rows of tblURLs and tblWords: each URL with its title, the time it was indexed and its word counts.</summary>
Public Class WordStore

    Public Class IndexedUrl
        Public Title As String
        Public IndexedDate As Date
        Public ReadOnly Words As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    End Class

    Public ReadOnly Urls As New Dictionary(Of String, IndexedUrl)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>True when the URL was indexed on or after the content's date.</summary>
    Public Function WasIndexed(ByVal url As String, ByVal contentDate As Date) As Boolean
        SyncLock Urls
            Dim found As IndexedUrl = Nothing
            Return Urls.TryGetValue(url, found) AndAlso found.IndexedDate >= contentDate
        End SyncLock
    End Function

    ''' <summary>Records the URL with its title and the time, and counts its words, replacing its earlier words or adding to them.</summary>
    Public Sub AddWords(ByVal title As String, ByVal url As String, ByVal words As String, ByVal replaceUrl As Boolean)
        SyncLock Urls
            Dim entry As IndexedUrl = Nothing
            If Not Urls.TryGetValue(url, entry) Then
                entry = New IndexedUrl
                Urls.Add(url, entry)
            End If
            entry.Title = title
            entry.IndexedDate = Date.Now
            If replaceUrl Then entry.Words.Clear()
            For Each word As String In words.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                Dim count As Integer = 0
                entry.Words.TryGetValue(word, count)
                entry.Words(word) = count + 1
            Next
        End SyncLock
    End Sub

End Class

''' <summary>Listens on 127.0.0.1 and serves each client connection on its own thread.</summary>
Public Class TdsServer

    Private Const PreLogin As Byte = &H12, Login7 As Byte = &H10, Rpc As Byte = &H3, Attention As Byte = &H6, TabularResult As Byte = &H4
    Private Const PacketSize As Integer = 4096
    ' Latin1_General_CI_AS, the collation of the database's character data
    Private Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly store As WordStore
    Private ReadOnly listener As TcpListener

    Public Sub New(ByVal store As WordStore, ByVal port As Integer)
        Me.store = store
        listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        listener.Start()
        Dim acceptor As New Threading.Thread(AddressOf AcceptClients) With {.IsBackground = True}
        acceptor.Start()
    End Sub

    Private Sub AcceptClients()
        Try
            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                Dim worker As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
                worker.Start()
            Loop
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
            ' stopped
        End Try
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim message() As Byte = ReadMessage(stream, type)
                    If message Is Nothing Then Exit Do
                    Select Case type
                        Case PreLogin : Send(stream, PreLoginResponse())
                        ' Login answers with the database's environment changes whatever user name
                        ' and password the client sends, so this stub checks no credentials, while
                        ' SQL Server refuses a login it cannot authenticate.
                        Case Login7 : Send(stream, LoginResponse(message))
                        Case Rpc : Send(stream, RpcResponse(message))
                        Case Attention : Send(stream, Done(&HFD, &H20, 0))
                        ' A SQL batch, a transaction request or any other message type gets error
                        ' 2812 here, where SQL Server would run it.
                        Case Else : Send(stream, ErrorResponse(2812, "Only the stored procedures WasIndexed and Addwords can be run here."))
                    End Select
                Loop
            Catch ex As IOException
                ' the client went away
            End Try
        End Using
    End Sub

    ''' <summary>Reads the packets of one message up to the one marked last; Nothing when the client has closed.</summary>
    Private Shared Function ReadMessage(ByVal stream As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header() As Byte = ReadExactly(stream, 8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            Dim length As Integer = header(2) * 256 + header(3)
            Dim body() As Byte = ReadExactly(stream, length - 8)
            If body Is Nothing Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Shared Function ReadExactly(ByVal stream As Stream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer = 0
        While done < count
            Dim got As Integer = stream.Read(buffer, done, count - done)
            If got = 0 Then Return Nothing
            done += got
        End While
        Return buffer
    End Function

    Private Shared Sub Send(ByVal stream As Stream, ByVal message() As Byte)
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, message.Length - offset)
            Dim last As Boolean = offset + size >= message.Length
            Dim length As Integer = size + 8
            stream.Write({TabularResult, CByte(If(last, 1, 0)), CByte(length >> 8), CByte(length And &HFF), 0, 0, packetId, 0}, 0, 8)
            stream.Write(message, offset, size)
            offset += size
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    Private Shared Function PreLoginResponse() As Byte()
        ' options: version (6 bytes), encryption "not supported", instance "matches", MARS off
        Dim data As New List(Of Byte) From {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF}
        data.AddRange({16, 0, 0, 0, 0, 0, 2, 0, 0})
        Return data.ToArray()
    End Function

    Private Function LoginResponse(ByVal login() As Byte) As Byte()
        Dim database As String = Encoding.Unicode.GetString(login, BitConverter.ToUInt16(login, 68), 2 * BitConverter.ToUInt16(login, 70))
        If database <> "" AndAlso Not database.Equals("dbWebLex", StringComparison.OrdinalIgnoreCase) Then
            Return ErrorResponse(4060, "Cannot open database """ & database & """ requested by the login. Only dbWebLex is served here.")
        End If
        Dim tokens As New List(Of Byte)
        tokens.AddRange(EnvChange(1, UsVarChar("dbWebLex", 1), {0}))
        tokens.AddRange(EnvChange(7, Prefixed(Collation, 1), {0}))
        ' The packet size is always announced as 4096, as both new and old value, whatever size
        ' the client asked for in its login, whereas SQL Server takes the size the client
        ' requests.
        tokens.AddRange(EnvChange(4, UsVarChar(CStr(PacketSize), 1), UsVarChar(CStr(PacketSize), 1)))
        Dim ack As New List(Of Byte) From {1, &H74, 0, 0, 4}
        ack.AddRange(UsVarChar("WebLex stand-in", 1))
        ack.AddRange({1, 0, 0, 0})
        tokens.Add(&HAD)
        tokens.AddRange(BitConverter.GetBytes(CUShort(ack.Count)))
        tokens.AddRange(ack)
        tokens.AddRange(Done(&HFD, 0, 0))
        Return tokens.ToArray()
    End Function

    Private Function RpcResponse(ByVal request() As Byte) As Byte()
        Dim reader As New BinaryReader(New MemoryStream(request), Encoding.Unicode)
        Dim procedure As String
        Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Try
            reader.ReadBytes(reader.ReadInt32() - 4) ' ALL_HEADERS
            Dim nameLength As Integer = reader.ReadUInt16()
            ' An RPC that names its procedure by number, as SqlClient does for sp_executesql, is
            ' refused here, while SQL Server runs those system procedures.
            If nameLength = &HFFFF Then Return ErrorResponse(2812, "Only the stored procedures WasIndexed and Addwords can be run here.")
            procedure = Encoding.Unicode.GetString(reader.ReadBytes(2 * nameLength))
            reader.ReadUInt16() ' option flags
            While reader.BaseStream.Position < reader.BaseStream.Length
                Dim name As String = Encoding.Unicode.GetString(reader.ReadBytes(2 * reader.ReadByte()))
                reader.ReadByte() ' status flags
                values(name) = ReadValue(reader)
            End While
        Catch ex As Exception When TypeOf ex Is EndOfStreamException OrElse TypeOf ex Is NotSupportedException
            Return ErrorResponse(8016, "The RPC request could not be read: " & ex.Message)
        End Try
        ' Any schema or database prefix is dropped, so dbo.WasIndexed, [x].[WasIndexed] and
        ' WasIndexed all reach the same procedure, whereas SQL Server looks the name up in the
        ' schema given.
        procedure = procedure.Substring(procedure.LastIndexOf("."c) + 1).Trim("["c, "]"c)

        Dim tokens As New List(Of Byte)
        Try
            If procedure.Equals("WasIndexed", StringComparison.OrdinalIgnoreCase) Then
                Dim indexed As Boolean = store.WasIndexed(CStr(values("@URL")), CDate(values("@ContentDate")))
                ' one BIT column without a name, one row
                tokens.AddRange({&H81, 1, 0, 0, 0, 0, 0, 1, 0, &H68, 1, 0})
                tokens.AddRange({&HD1, 1, CByte(If(indexed, 1, 0))})
                tokens.AddRange(Done(&HFF, &H10, 1))
            ElseIf procedure.Equals("Addwords", StringComparison.OrdinalIgnoreCase) Then
                store.AddWords(CStr(values("@Title")), CStr(values("@URL")), CStr(values("@Words")), CBool(values("@ReplaceURL")))
            Else
                Return ErrorResponse(2812, "Could not find stored procedure '" & procedure & "'.")
            End If
        Catch ex As Exception When TypeOf ex Is KeyNotFoundException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is NullReferenceException
            Return ErrorResponse(201, "Procedure '" & procedure & "' expects other parameters.")
        End Try
        tokens.AddRange({&H79, 0, 0, 0, 0}) ' return status 0
        tokens.AddRange(Done(&HFE, 0, 0))
        Return tokens.ToArray()
    End Function

    ''' <summary>Reads a parameter's type and value: character data, DATETIME, BIT or INT.</summary>
    Private Shared Function ReadValue(ByVal reader As BinaryReader) As Object
        Dim type As Byte = reader.ReadByte()
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim text As Encoding = If(type = &HE7 OrElse type = &HEF, Encoding.Unicode, Encoding.GetEncoding(1252))
                Dim maxLength As Integer = reader.ReadUInt16()
                reader.ReadBytes(5) ' collation
                If maxLength = &HFFFF Then ' (MAX): length, then chunks up to a zero chunk
                    If reader.ReadUInt64() = ULong.MaxValue Then Return Nothing
                    Dim data As New MemoryStream
                    Do
                        Dim chunk As Integer = reader.ReadInt32()
                        If chunk = 0 Then Exit Do
                        data.Write(reader.ReadBytes(chunk), 0, chunk)
                    Loop
                    Return text.GetString(data.ToArray())
                End If
                Dim length As Integer = reader.ReadUInt16()
                Return If(length = &HFFFF, Nothing, text.GetString(reader.ReadBytes(length)))
            Case &H6F ' DATETIMN
                reader.ReadByte()
                Dim length As Integer = reader.ReadByte()
                If length = 8 Then Return New Date(1900, 1, 1).AddDays(reader.ReadInt32()).AddMilliseconds(reader.ReadUInt32() * 10 / 3)
                If length = 4 Then Return New Date(1900, 1, 1).AddDays(reader.ReadUInt16()).AddMinutes(reader.ReadUInt16())
                Return Nothing
            Case &H68, &H26 ' BITN, INTN
                reader.ReadByte()
                Dim length As Integer = reader.ReadByte()
                Dim value() As Byte = reader.ReadBytes(length)
                If length = 0 Then Return Nothing
                Dim number As Long = 0
                For i As Integer = length - 1 To 0 Step -1
                    number = number * 256 + value(i)
                Next
                Return If(type = &H68, CObj(number <> 0), CObj(number))
            Case Else
                ' Any other parameter type, such as DATETIME2, DECIMAL or VARBINARY, ends the
                ' request with error 8016 here, while SQL Server converts such values to the
                ' procedure's parameter types.
                Throw New NotSupportedException("parameter type " & type)
        End Select
    End Function

    Private Shared Function ErrorResponse(ByVal number As Integer, ByVal message As String) As Byte()
        Dim body As New List(Of Byte)
        body.AddRange(BitConverter.GetBytes(number))
        body.AddRange({1, 16})
        body.AddRange(BitConverter.GetBytes(CUShort(message.Length)))
        body.AddRange(Encoding.Unicode.GetBytes(message))
        body.AddRange(UsVarChar("127.0.0.1", 1))
        body.Add(0)
        body.AddRange(BitConverter.GetBytes(1))
        Dim tokens As New List(Of Byte) From {&HAA}
        tokens.AddRange(BitConverter.GetBytes(CUShort(body.Count)))
        tokens.AddRange(body)
        tokens.AddRange(Done(&HFD, 2, 0))
        Return tokens.ToArray()
    End Function

    Private Shared Function Done(ByVal token As Byte, ByVal status As Integer, ByVal rows As Long) As Byte()
        Dim bytes As New List(Of Byte) From {token}
        bytes.AddRange(BitConverter.GetBytes(CUShort(status)))
        bytes.AddRange({0, 0})
        bytes.AddRange(BitConverter.GetBytes(rows))
        Return bytes.ToArray()
    End Function

    Private Shared Function EnvChange(ByVal type As Byte, ByVal newValue() As Byte, ByVal oldValue() As Byte) As Byte()
        Dim bytes As New List(Of Byte) From {&HE3}
        bytes.AddRange(BitConverter.GetBytes(CUShort(1 + newValue.Length + oldValue.Length)))
        bytes.Add(type)
        bytes.AddRange(newValue)
        bytes.AddRange(oldValue)
        Return bytes.ToArray()
    End Function

    ''' <summary>A string in UTF-16 after its length in characters, in a prefix of the given number of bytes.</summary>
    Private Shared Function UsVarChar(ByVal text As String, ByVal prefixBytes As Integer) As Byte()
        Dim bytes As New List(Of Byte)(BitConverter.GetBytes(text.Length).Take(prefixBytes))
        bytes.AddRange(Encoding.Unicode.GetBytes(text))
        Return bytes.ToArray()
    End Function

    Private Shared Function Prefixed(ByVal data() As Byte, ByVal prefixBytes As Integer) As Byte()
        Return BitConverter.GetBytes(data.Length).Take(prefixBytes).Concat(data).ToArray()
    End Function

End Class

Module SqlServerStandIn

    Function Main(ByVal args() As String) As Integer
        Dim port As Integer
        If args.Length <> 1 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("usage: SqlServerStandIn <port>")
            Return 2
        End If
        Dim server As New TdsServer(New WordStore, port)
        server.Start()
        Console.WriteLine("Listening on 127.0.0.1:" & server.Port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

End Module
