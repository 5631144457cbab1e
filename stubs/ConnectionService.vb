' Stand-in for sec.dll, the service that links serial ports to the network (connection manager).
' No Windows DLL loads here, so the calls reach this module. It keeps the connections and their
' tagged parameters in memory and opens no sockets: the "status.*" values come from each
' connection's own state, and no data moves. A failing call leaves a code for sec_GetLastError.
Public Module ConnectionService

    Public Const ErrorNotConnected As Integer = 1
    Public Const ErrorUnknownConnection As Integer = 2
    Public Const ErrorUnknownParameter As Integer = 3
    Public Const ErrorWrongConnectionType As Integer = 4

    Private Class Connection
        Public Parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Public Applied As Boolean
        Public InService As Boolean
    End Class

    Private ReadOnly connections As New SortedDictionary(Of Integer, Connection)
    Private nextId As Integer = 1
    Private connected As Boolean
    Private lastError As Integer

    Private Function Fail(ByVal code As Integer) As Boolean
        lastError = code
        Return False
    End Function

    Private Function Find(ByVal id As Integer) As Connection
        Dim found As Connection = Nothing
        If Not connected Then
            lastError = ErrorNotConnected
        ElseIf Not connections.TryGetValue(id, found) Then
            lastError = ErrorUnknownConnection
        End If
        Return found
    End Function

    Public Function sec_GetLastError() As Integer
        Return lastError
    End Function

    ''' <summary>Only the local service (".", "localhost" or this machine's name) can be reached.</summary>
    Public Function sec_ConnectService(ByRef host As Object) As Boolean
        Dim name As String = CStr(host)
        If name <> "." AndAlso Not name.Equals("localhost", StringComparison.OrdinalIgnoreCase) AndAlso Not name.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then
            Return Fail(ErrorNotConnected)
        End If
        connected = True
        Return True
    End Function

    Public Function sec_DisconnectService() As Boolean
        If Not connected Then Return Fail(ErrorNotConnected)
        connected = False
        Return True
    End Function

    ''' <summary>The ids of the connections added to the service, as an Integer array (not an array when there are none).</summary>
    Public Function sec_GetConnectionsList(ByRef ids As Object) As Boolean
        If Not connected Then Return Fail(ErrorNotConnected)
        Dim listed As Integer() = connections.Where(Function(c) c.Value.InService).Select(Function(c) c.Key).ToArray()
        If listed.Length > 0 Then ids = listed
        Return True
    End Function

    ''' <summary>Creates a connection of type 0 server, 1 client or 2 UDP and hands out its id.</summary>
    Public Function sec_CreateConnection(ByVal connectionType As Integer, ByRef id As Int32) As Boolean
        If Not connected Then Return Fail(ErrorNotConnected)
        If connectionType < 0 OrElse connectionType > 2 Then Return Fail(ErrorWrongConnectionType)
        Dim created As New Connection
        created.Parameters("type") = connectionType
        created.Parameters("protocol.type") = If(connectionType = 2, "UDP", "TCP")
        id = nextId
        nextId += 1
        connections.Add(id, created)
        Return True
    End Function

    Public Function sec_DeleteConnection(ByVal id As Int32) As Boolean
        If Find(id) Is Nothing Then Return False
        connections.Remove(id)
        Return True
    End Function

    Public Function sec_DeleteAllConnections() As Boolean
        If Not connected Then Return Fail(ErrorNotConnected)
        connections.Clear()
        Return True
    End Function

    Public Function sec_ApplyConnection(ByVal id As Int32) As Boolean
        Dim c As Connection = Find(id)
        If c Is Nothing Then Return False
        c.Applied = True
        Return True
    End Function

    Public Function sec_AddConnectionService(ByVal id As Int32) As Boolean
        Dim c As Connection = Find(id)
        If c Is Nothing Then Return False
        c.InService = True
        Return True
    End Function

    Public Function sec_UpdateConnectionStatus(ByVal id As Int32) As Boolean
        Return Find(id) IsNot Nothing
    End Function

    ''' <summary>Stores any tag; the "status.*" tags are read-only.</summary>
    Public Function sec_SetParam(ByVal id As Int32, ByRef tag As Object, ByRef value As Object) As Boolean
        Dim c As Connection = Find(id)
        If c Is Nothing Then Return False
        If CStr(tag).StartsWith("status.", StringComparison.OrdinalIgnoreCase) Then Return Fail(ErrorUnknownParameter)
        c.Parameters(CStr(tag)) = value
        Return True
    End Function

    Public Function sec_GetParam(ByVal id As Int32, ByRef tag As Object, ByRef value As Object) As Boolean
        Dim c As Connection = Find(id)
        If c Is Nothing Then Return False
        Dim stored As Object = Nothing
        Select Case LCase(CStr(tag))
            Case "status.port.state"
                ' 0 error (or a real port this machine lacks), 1 virtual port created, 2 real port present, 3 closed
                If Not c.Applied Then
                    value = 3
                ElseIf Not String.Equals(CStr(GetStored(c, "port.type")), "Real", StringComparison.OrdinalIgnoreCase) Then
                    value = 1
                Else
                    value = If(Array.IndexOf(IO.Ports.SerialPort.GetPortNames(), CStr(GetStored(c, "port.name"))) >= 0, 2, 0)
                End If
            Case "status.port.settings"
                value = GetStored(c, "port.settings")
            Case "status.serverstate.state"
                ' 2 listening once the server is applied and in the service, else 0 disconnected
                value = If(c.Applied AndAlso c.InService, 2, 0)
            Case "status.serverstate.activeconns", "status.stat.sent", "status.stat.recv"
                value = 0
            Case "status.remotehost"
                value = Nothing
            Case Else
                If Not c.Parameters.TryGetValue(CStr(tag), stored) Then Return Fail(ErrorUnknownParameter)
                value = stored
        End Select
        Return True
    End Function

    Private Function GetStored(ByVal c As Connection, ByVal tag As String) As Object
        Dim stored As Object = ""
        c.Parameters.TryGetValue(tag, stored)
        Return stored
    End Function

End Module
