' Stand-in for vspdpro.dll, the service that bundles serial ports. No Windows DLL loads here, so the
' bundle manager's calls reach this module instead. It keeps the service's state in memory: bundles,
' the ports of each side with their type and main mark, real port line parameters, shared port
' permissions and the service options. A failing call leaves a code for SSGetLastError.
Public Module PortBundleService

    Public Const ErrorNotConnected As Integer = 1
    Public Const ErrorUnknownBundle As Integer = 2
    Public Const ErrorBundleExists As Integer = 3
    Public Const ErrorUnknownPort As Integer = 4
    Public Const ErrorPortTaken As Integer = 5
    Public Const ErrorWrongPortType As Integer = 6
    Public Const ErrorNoCustomParameters As Integer = 7

    Private Class BundlePort
        Public Name As String
        Public Type As Integer
        Public CustomParameters As Boolean
        Public Baudrate, Parity, Databits, Stopbits, Flow As Integer
        Public Permissions As New List(Of KeyValuePair(Of String, Integer))
    End Class

    Private Class Bundle
        Public Name As String
        Public Sides() As List(Of BundlePort) = {New List(Of BundlePort), New List(Of BundlePort)}
        Public MainPorts() As String = {"", ""}
    End Class

    Private ReadOnly bundles As New List(Of Bundle)
    Private connected As Boolean
    Private lastError As Integer
    Private ignoreErrors, autoOpenPort, baudrateEmulation, portToPrint As Boolean

    Private Function Fail(ByVal code As Integer) As Boolean
        lastError = code
        Return False
    End Function

    Private Function FindBundle(ByVal name As Object) As Bundle
        If Not connected Then lastError = ErrorNotConnected : Return Nothing
        Dim found As Bundle = bundles.Find(Function(b) String.Equals(b.Name, CStr(name), StringComparison.OrdinalIgnoreCase))
        If found Is Nothing Then lastError = ErrorUnknownBundle
        Return found
    End Function

    Private Function FindPort(ByVal bundleName As Object, ByVal side As Integer, ByVal portName As Object) As BundlePort
        Dim b As Bundle = FindBundle(bundleName)
        If b Is Nothing Then Return Nothing
        Dim found As BundlePort = Nothing
        If side = 0 OrElse side = 1 Then
            found = b.Sides(side).Find(Function(p) String.Equals(p.Name, CStr(portName), StringComparison.OrdinalIgnoreCase))
        End If
        If found Is Nothing Then lastError = ErrorUnknownPort
        Return found
    End Function

    Private Function FindPortOfType(ByVal bundleName As Object, ByVal side As Integer, ByVal portName As Object, ByVal type As Integer) As BundlePort
        Dim port As BundlePort = FindPort(bundleName, side, portName)
        If port IsNot Nothing AndAlso port.Type <> type Then lastError = ErrorWrongPortType : Return Nothing
        Return port
    End Function

    Public Function ConnectToLocalService() As Boolean
        connected = True
        Return True
    End Function

    Public Function DisconnectFromService() As Boolean
        If Not connected Then Return Fail(ErrorNotConnected)
        connected = False
        Return True
    End Function

    Public Function SSGetLastError() As Integer
        Return lastError
    End Function

    ''' <summary>With no bundles, BundleNames is left as it was (not an array).</summary>
    Public Function GetBundlesNames(ByRef BundleNames As Object) As Boolean
        If Not connected Then Return Fail(ErrorNotConnected)
        If bundles.Count > 0 Then BundleNames = bundles.ConvertAll(Function(b) b.Name).ToArray()
        Return True
    End Function

    Public Function AddBundle(ByRef BundleName As Object) As Boolean
        If Not connected Then Return Fail(ErrorNotConnected)
        If FindBundle(BundleName) IsNot Nothing Then Return Fail(ErrorBundleExists)
        bundles.Add(New Bundle With {.Name = CStr(BundleName)})
        Return True
    End Function

    Public Function DeleteBundle(ByRef BundleName As Object) As Boolean
        Dim b As Bundle = FindBundle(BundleName)
        If b Is Nothing Then Return False
        bundles.Remove(b)
        Return True
    End Function

    ''' <summary>With no ports on the side, PortNames is left as it was (not an array).</summary>
    Public Function GetPortsNamesByBundleAndSide(ByRef BundleName As Object, ByVal side As Integer, ByRef PortNames As Object) As Boolean
        Dim b As Bundle = FindBundle(BundleName)
        If b Is Nothing Then Return False
        If side <> 0 AndAlso side <> 1 Then Return Fail(ErrorUnknownPort)
        If b.Sides(side).Count > 0 Then PortNames = b.Sides(side).ConvertAll(Function(p) p.Name).ToArray()
        Return True
    End Function

    ''' <summary>A side with no main port gives an empty name.</summary>
    Public Function BundleGetMainPortForSide(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object) As Boolean
        Dim b As Bundle = FindBundle(BundleName)
        If b Is Nothing Then Return False
        If side <> 0 AndAlso side <> 1 Then Return Fail(ErrorUnknownPort)
        PortName = b.MainPorts(side)
        Return True
    End Function

    Public Function BundleSetMainPortForSide(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object) As Boolean
        Dim port As BundlePort = FindPort(BundleName, side, PortName)
        If port Is Nothing Then Return False
        FindBundle(BundleName).MainPorts(side) = port.Name
        Return True
    End Function

    ''' <summary>A port name may stand only once in all bundles; the type is 1 real, 2 virtual or 4 shared.</summary>
    Public Function BundleAddPort(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object, ByVal portType As Object) As Boolean
        Dim b As Bundle = FindBundle(BundleName)
        If b Is Nothing Then Return False
        If side <> 0 AndAlso side <> 1 Then Return Fail(ErrorUnknownPort)
        If portType <> 1 AndAlso portType <> 2 AndAlso portType <> 4 Then Return Fail(ErrorWrongPortType)
        Dim name As String = CStr(PortName)
        For Each other As Bundle In bundles
            For Each ports As List(Of BundlePort) In other.Sides
                If ports.Exists(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) Then Return Fail(ErrorPortTaken)
            Next
        Next
        b.Sides(side).Add(New BundlePort With {.Name = name, .Type = CInt(portType)})
        Return True
    End Function

    Public Function BundleDeletePort(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object) As Boolean
        Dim port As BundlePort = FindPort(BundleName, side, PortName)
        If port Is Nothing Then Return False
        Dim b As Bundle = FindBundle(BundleName)
        b.Sides(side).Remove(port)
        If String.Equals(b.MainPorts(side), port.Name, StringComparison.OrdinalIgnoreCase) Then b.MainPorts(side) = ""
        Return True
    End Function

    Public Function BundleGetPortType(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object, ByRef typeOfPort As Object) As Boolean
        Dim port As BundlePort = FindPort(BundleName, side, PortName)
        If port Is Nothing Then Return False
        typeOfPort = port.Type
        Return True
    End Function

    ''' <summary>Virtual and shared ports are up; a real port only when this machine has that serial device.</summary>
    Public Function BundleGetPortState(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object) As Boolean
        Dim port As BundlePort = FindPort(BundleName, side, PortName)
        If port Is Nothing Then Return False
        If port.Type <> 1 OrElse Array.IndexOf(IO.Ports.SerialPort.GetPortNames(), port.Name) >= 0 Then Return True
        Return Fail(ErrorUnknownPort)
    End Function

    ''' <summary>Fails for a real port that follows its main port (dynamic parameters).</summary>
    Public Function BundleGetRealPortParameters(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object, ByRef baudrate As Integer, ByRef parity As Integer, ByRef databits As Integer, ByRef stopbits As Integer, ByRef flow As Integer) As Boolean
        Dim port As BundlePort = FindPortOfType(BundleName, side, PortName, 1)
        If port Is Nothing Then Return False
        If Not port.CustomParameters Then Return Fail(ErrorNoCustomParameters)
        baudrate = port.Baudrate : parity = port.Parity : databits = port.Databits : stopbits = port.Stopbits : flow = port.Flow
        Return True
    End Function

    Public Function BundleSetRealPortParameters(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object, ByVal baudrate As Integer, ByVal parity As Integer, ByVal databits As Integer, ByVal stopbits As Integer, ByVal flow As Integer) As Boolean
        Dim port As BundlePort = FindPortOfType(BundleName, side, PortName, 1)
        If port Is Nothing Then Return False
        port.CustomParameters = True
        port.Baudrate = baudrate : port.Parity = parity : port.Databits = databits : port.Stopbits = stopbits : port.Flow = flow
        Return True
    End Function

    Public Function BundleSetDynamicParametersForRealPort(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object) As Boolean
        Dim port As BundlePort = FindPortOfType(BundleName, side, PortName, 1)
        If port Is Nothing Then Return False
        port.CustomParameters = False
        Return True
    End Function

    ''' <summary>Application paths and their permission codes as two arrays matched by index; Nothing when none is set.</summary>
    Public Function SharedPortGetAppPermissions(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object, ByRef AppPath As Object, ByRef Premission As Object) As Boolean
        Dim port As BundlePort = FindPortOfType(BundleName, side, PortName, 4)
        If port Is Nothing Then Return False
        AppPath = Nothing
        Premission = Nothing
        If port.Permissions.Count > 0 Then
            AppPath = port.Permissions.ConvertAll(Function(p) p.Key).ToArray()
            Premission = port.Permissions.ConvertAll(Function(p) p.Value).ToArray()
        End If
        Return True
    End Function

    Public Function SharedPortSetPermissionsForApp(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object, ByRef AppPath As Object, ByVal Premission As Object) As Boolean
        Dim port As BundlePort = FindPortOfType(BundleName, side, PortName, 4)
        If port Is Nothing Then Return False
        Dim path As String = CStr(AppPath)
        port.Permissions.RemoveAll(Function(p) String.Equals(p.Key, path, StringComparison.OrdinalIgnoreCase))
        port.Permissions.Add(New KeyValuePair(Of String, Integer)(path, CInt(Premission)))
        Return True
    End Function

    Public Function SharedDelAllPermissions(ByRef BundleName As Object, ByVal side As Integer, ByRef PortName As Object) As Boolean
        Dim port As BundlePort = FindPortOfType(BundleName, side, PortName, 4)
        If port Is Nothing Then Return False
        port.Permissions.Clear()
        Return True
    End Function

    ''' <summary>The applications connected to a shared port: nothing connects here, so always Nothing.</summary>
    Public Function SharedGetPortApplications(ByRef PortName As Object, ByRef applications As Object) As Boolean
        If Not connected Then Return Fail(ErrorNotConnected)
        Dim name As String = CStr(PortName)
        For Each b As Bundle In bundles
            For Each ports As List(Of BundlePort) In b.Sides
                If ports.Exists(Function(p) p.Type = 4 AndAlso String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)) Then
                    applications = Nothing
                    Return True
                End If
            Next
        Next
        Return Fail(ErrorUnknownPort)
    End Function


    Public Function OptionSetIgnoreErrors(ByVal value As Boolean) As Boolean
        ignoreErrors = value
        Return connected OrElse Fail(ErrorNotConnected)
    End Function

    Public Function OptionSetAutoOpenPort(ByVal value As Boolean) As Boolean
        autoOpenPort = value
        Return connected OrElse Fail(ErrorNotConnected)
    End Function

    Public Function OptionSetBaudrateEmulation(ByVal value As Boolean) As Boolean
        baudrateEmulation = value
        Return connected OrElse Fail(ErrorNotConnected)
    End Function

    Public Function OptionSetPortToPrint(ByVal value As Boolean) As Boolean
        portToPrint = value
        Return connected OrElse Fail(ErrorNotConnected)
    End Function


    Public Function OptionGetIgnoreErrorsOnPortCreation(ByRef value As Boolean) As Boolean
        value = ignoreErrors
        Return connected OrElse Fail(ErrorNotConnected)
    End Function

    Public Function OptionGetPortsAutoOpen(ByRef value As Boolean) As Boolean
        value = autoOpenPort
        Return connected OrElse Fail(ErrorNotConnected)
    End Function

    Public Function OptionGetBaudrateEmulation(ByRef value As Boolean) As Boolean
        value = baudrateEmulation
        Return connected OrElse Fail(ErrorNotConnected)
    End Function

    Public Function OptionGetPortToPrint(ByRef value As Boolean) As Boolean
        value = portToPrint
        Return connected OrElse Fail(ErrorNotConnected)
    End Function

    Public Function BundleUpdateSettings() As Boolean
        Return connected OrElse Fail(ErrorNotConnected)
    End Function

End Module
