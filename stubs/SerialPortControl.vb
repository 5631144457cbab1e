' Stand-in for the ActiveX serial port control (AxSPortLib) of the serial terminal. It works on this
' machine's serial devices through System.IO.Ports.SerialPort. Besides the devices that SerialPort
' finds, it lists the links in the folder named by the SERIAL_LINK_FOLDER environment variable (by
' default "serial-links" in the temporary folder), so a socat pty pair or a virtual port can stand
' for a cable. Events come on the UI thread from a timer that watches the port: OnRxChar when bytes
' arrive, OnCTS/OnDSR/OnDCD when the device reports pin changes, OnLatencyExpiry, and the port list
' events while EnableAutoDetectPorts is on. A pseudo-terminal reports no break, ring, error, flag or
' transmit-empty state, so those events stay silent.
Imports System.IO
Imports System.IO.Ports
Imports VB.NET

Namespace Global.AxSPortLib

    Public Class _ISPortAxEvents_OnRxCharEvent
        Public lCount As Integer
        Public Sub New(ByVal lCount As Integer)
            Me.lCount = lCount
        End Sub
    End Class

    Public Class _ISPortAxEvents_OnCommErrorEvent
        Public nError As Integer
        Public Sub New(ByVal nError As Integer)
            Me.nError = nError
        End Sub
    End Class

    Public Class _ISPortAxEvents_OnCTSEvent
        Public bCts As Boolean
        Public Sub New(ByVal bCts As Boolean)
            Me.bCts = bCts
        End Sub
    End Class

    Public Class _ISPortAxEvents_OnDSREvent
        Public bDsr As Boolean
        Public Sub New(ByVal bDsr As Boolean)
            Me.bDsr = bDsr
        End Sub
    End Class

    Public Class _ISPortAxEvents_OnDCDEvent
        Public bDcd As Boolean
        Public Sub New(ByVal bDcd As Boolean)
            Me.bDcd = bDcd
        End Sub
    End Class

    Public Class _ISPortAxEvents_OnRingEvent
        Public bRing As Boolean
        Public Sub New(ByVal bRing As Boolean)
            Me.bRing = bRing
        End Sub
    End Class

    Public Class _ISPortAxEvents_OnPortAddedEvent
        Public name As String
        Public Sub New(ByVal name As String)
            Me.name = name
        End Sub
    End Class

    Public Class _ISPortAxEvents_OnPortRemovedEvent
        Public name As String
        Public Sub New(ByVal name As String)
            Me.name = name
        End Sub
    End Class

    Public Class AxSPortAx
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        ' Windows handshake and flow-replace flags, as the form passes them.
        Private Const DtrControl As Integer = &H1, CtsHandshake As Integer = &H8
        Private Const AutoTransmit As Integer = &H1, AutoReceive As Integer = &H2, RtsControl As Integer = &H40, RtsHandshake As Integer = &H80

        Private port As SerialPort
        Private tty As PosixTerminal
        Private ReadOnly watch As New Timer With {.Interval = 50}
        Private latencyDue As Date = Date.MaxValue
        Private knownPorts As List(Of String)
        Private pins() As Boolean
        Private nextPortCheck As Date
        Private lost As Boolean

        Public Event OnRxChar As EventHandler(Of _ISPortAxEvents_OnRxCharEvent)
        Public Event OnCommError As EventHandler(Of _ISPortAxEvents_OnCommErrorEvent)
        Public Event OnCTS As EventHandler(Of _ISPortAxEvents_OnCTSEvent)
        Public Event OnDSR As EventHandler(Of _ISPortAxEvents_OnDSREvent)
        Public Event OnDCD As EventHandler(Of _ISPortAxEvents_OnDCDEvent)
        Public Event OnRing As EventHandler(Of _ISPortAxEvents_OnRingEvent)
        Public Event OnPortAdded As EventHandler(Of _ISPortAxEvents_OnPortAddedEvent)
        Public Event OnPortRemoved As EventHandler(Of _ISPortAxEvents_OnPortRemovedEvent)
        Public Event OnBreak As EventHandler
        Public Event OnRxFlag As EventHandler
        Public Event OnTxEmpty As EventHandler
        Public Event OnChangePortsList As EventHandler
        Public Event OnLatencyExpiry As EventHandler

        ''' <summary>
        ''' OcxState and ContainingControl only hold what the designer assigns, and nothing reads
        ''' them here, whereas AxHost applies an assigned OcxState to the ActiveX control as its
        ''' persisted state.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public Property ContainingControl As ContainerControl
        Public Property BaudRate As Integer = 9600
        Public Property Parity As Byte
        Public Property Databits As Byte = 8
        Public Property StopBits As Byte
        Public Property HandShake As Integer = DtrControl
        Public Property FlowReplace As Integer = RtsControl
        Public Property EnableAutoDetectPorts As Boolean

        Public Sub New()
            AddHandler watch.Tick, AddressOf Watch_Tick
            watch.Start()
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Private Shared Function DeviceNames() As List(Of String)
            Dim names As New List(Of String)(SerialPort.GetPortNames())
            If Directory.Exists(PosixTerminal.LinkFolder) Then
                names.AddRange(Directory.GetFileSystemEntries(PosixTerminal.LinkFolder).Where(AddressOf File.Exists).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            End If
            Return names
        End Function

        Public ReadOnly Property CountPorts As Integer
            Get
                knownPorts = DeviceNames()
                Return knownPorts.Count
            End Get
        End Property

        Public Function GetPortName(ByVal index As Integer) As String
            If knownPorts Is Nothing Then knownPorts = DeviceNames()
            Return knownPorts(index)
        End Function

        Public ReadOnly Property IsOpened As Boolean
            Get
                Return tty IsNot Nothing OrElse (port IsNot Nothing AndAlso port.IsOpen)
            End Get
        End Property

        ''' <summary>Opens a device by its path, or a link of the link folder by its name.</summary>
        Public Function Open(ByVal name As String) As Boolean
            If IsOpened OrElse String.IsNullOrEmpty(name) Then Return False
            Dim device As String = If(Path.IsPathRooted(name), name, Path.Combine(PosixTerminal.LinkFolder, name))
            Try
                ' Mono's SerialPort cannot open a pseudo-terminal, and its failed try leaves the device
                ' open: such a device is opened directly.
                If PosixTerminal.IsPseudoTerminal(device) Then Throw New IOException(device & " is a pseudo-terminal")
                port = New SerialPort(device)
                ApplyLine()
                port.Open()
            Catch ex As IOException
                port = Nothing
                Try
                    tty = PosixTerminal.Open(device)
                    ApplyLine()
                Catch notOpened As IOException
                    Return False
                End Try
            Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException
                port = Nothing
                Return False
            End Try
            pins = Nothing
            lost = False
            Return True
        End Function

        Public Shadows Function Close() As Boolean
            If Not IsOpened Then Return False
            If tty IsNot Nothing Then tty.Dispose() Else port.Close()
            port = Nothing
            tty = Nothing
            Return True
        End Function

        Private Sub ApplyLine()
            ' flow: 0 none, 1 Xon/Xoff, 2 RTS/CTS
            Dim flow As Integer = 0
            If (FlowReplace And (AutoTransmit Or AutoReceive)) <> 0 Then
                flow = 1
            ElseIf (HandShake And CtsHandshake) <> 0 OrElse (FlowReplace And RtsHandshake) <> 0 Then
                flow = 2
            End If
            If tty IsNot Nothing Then tty.SetLine(BaudRate, Parity, Databits, StopBits, flow)
            If port Is Nothing Then Return
            port.BaudRate = BaudRate
            port.Parity = CType(Parity, IO.Ports.Parity)
            port.DataBits = Databits
            port.StopBits = If(StopBits = 1, IO.Ports.StopBits.OnePointFive, If(StopBits = 2, IO.Ports.StopBits.Two, IO.Ports.StopBits.One))
            port.Handshake = {IO.Ports.Handshake.None, IO.Ports.Handshake.XOnXOff, IO.Ports.Handshake.RequestToSend}(flow)
            port.DtrEnable = (HandShake And DtrControl) <> 0
            If flow <> 2 Then port.RtsEnable = (FlowReplace And RtsControl) <> 0
        End Sub

        ''' <summary>"baud,parity,data,stop[,x|p]"; parity is the first letter of none, odd, even, mark or space, stop is 1, 1.5 or 2.</summary>
        Public Function InitString(ByVal settings As String) As Boolean
            Dim fields As New List(Of String)(settings.Split(","c).Select(Function(f) f.Trim().ToLowerInvariant()))
            If fields.Count < 4 Then Return False
            BaudRate = CInt(fields(0))
            Parity = CByte("noems".IndexOf(fields(1).Substring(0, 1)))
            Databits = CByte(fields(2))
            StopBits = If(fields(3) = "2", CByte(2), If(fields(3) = "1.5", CByte(1), CByte(0)))
            Dim flow As String = If(fields.Count > 4, fields(4), "")
            HandShake = If(flow = "p", CtsHandshake, DtrControl)
            FlowReplace = If(flow = "x", RtsControl Or AutoTransmit Or AutoReceive, If(flow = "p", RtsHandshake, RtsControl))
            Try
                ApplyLine()
                Return True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is ArgumentException
                Return False
            End Try
        End Function

        ''' <summary>Reads up to count bytes (the form reads one at a time); gives the number read.</summary>
        Public Function Read(ByRef data As Byte, ByVal count As Integer) As Integer
            If Not IsOpened OrElse count < 1 OrElse PendingBytes() = 0 Then Return 0
            data = If(tty IsNot Nothing, tty.Read(1)(0), CByte(port.ReadByte()))
            Return 1
        End Function

        Public Function Write(ByRef data As Byte, ByVal count As Integer) As Integer
            If Not IsOpened OrElse count < 1 Then Return 0
            If tty IsNot Nothing Then Return tty.Write({data})
            port.Write({data}, 0, 1)
            Return 1
        End Function

        Private Function PendingBytes() As Integer
            Return If(tty IsNot Nothing, tty.BytesToRead, port.BytesToRead)
        End Function

        ''' <summary>OnLatencyExpiry is raised once this many milliseconds have passed.</summary>
        Public Sub SetLatencyExpiry(ByVal milliseconds As Integer)
            latencyDue = Now.AddMilliseconds(milliseconds)
        End Sub

        Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs)
            If Now >= latencyDue Then
                latencyDue = Date.MaxValue
                RaiseEvent OnLatencyExpiry(Me, EventArgs.Empty)
            End If
            If IsOpened Then
                Try
                    Dim pending As Integer = PendingBytes()
                    If pending > 0 Then RaiseEvent OnRxChar(Me, New _ISPortAxEvents_OnRxCharEvent(pending))
                Catch ex As IOException
                    ' The device is gone: that is told once.
                    If Not lost Then RaiseEvent OnCommError(Me, New _ISPortAxEvents_OnCommErrorEvent(0))
                    lost = True
                End Try
                If port IsNot Nothing Then WatchPins()
            End If
            If EnableAutoDetectPorts AndAlso Now >= nextPortCheck Then
                nextPortCheck = Now.AddSeconds(1)
                WatchPortList()
            End If
        End Sub

        Private Sub WatchPins()
            Dim now() As Boolean
            Try
                now = {port.CtsHolding, port.DsrHolding, port.CDHolding}
            Catch ex As Exception
                Return ' a pseudo-terminal has no modem lines
            End Try
            If pins IsNot Nothing Then
                If now(0) <> pins(0) Then RaiseEvent OnCTS(Me, New _ISPortAxEvents_OnCTSEvent(now(0)))
                If now(1) <> pins(1) Then RaiseEvent OnDSR(Me, New _ISPortAxEvents_OnDSREvent(now(1)))
                If now(2) <> pins(2) Then RaiseEvent OnDCD(Me, New _ISPortAxEvents_OnDCDEvent(now(2)))
            End If
            pins = now
        End Sub

        Private Sub WatchPortList()
            Dim current As List(Of String) = DeviceNames()
            If knownPorts Is Nothing Then knownPorts = current
            Dim added As List(Of String) = current.Except(knownPorts).ToList()
            Dim removed As List(Of String) = knownPorts.Except(current).ToList()
            knownPorts = current
            For Each name As String In added
                RaiseEvent OnPortAdded(Me, New _ISPortAxEvents_OnPortAddedEvent(name))
            Next
            For Each name As String In removed
                RaiseEvent OnPortRemoved(Me, New _ISPortAxEvents_OnPortRemovedEvent(name))
            Next
            If added.Count + removed.Count > 0 Then RaiseEvent OnChangePortsList(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                watch.Dispose()
                Close()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
