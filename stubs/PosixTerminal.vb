' Part of the serial stand-ins: a terminal device of this machine used through the C library. Mono's
' SerialPort cannot open a pseudo-terminal (it always sets DTR, which a pty lacks), so the serial
' port control opens such a device with this class, and the virtual port control makes its
' pseudo-terminal with it. The line settings are the device's termios.
Imports System.Runtime.InteropServices

Public Class PosixTerminal
    Implements IDisposable

    Private Const O_RDWR As Integer = &H2, O_NOCTTY As Integer = &H100, O_NONBLOCK As Integer = &H800
    Private Const FIONREAD As ULong = &H541B, TCFLSH As ULong = &H540B
    Private Const POLLIN As Short = &H1, POLLHUP As Short = &H10
    ' termios c_cflag and c_iflag bits, and the offsets of the fields in the structure
    Private Const CSIZE As UInteger = &H30, CSTOPB As UInteger = &H40, CREAD As UInteger = &H80, PARENB As UInteger = &H100
    Private Const PARODD As UInteger = &H200, CLOCAL As UInteger = &H800, CMSPAR As UInteger = &H40000000UI, CRTSCTS As UInteger = &H80000000UI
    Private Const IXON As UInteger = &H400, IXOFF As UInteger = &H1000
    Private Const IflagOffset As Integer = 0, CflagOffset As Integer = 8, CcOffset As Integer = 17, CcCount As Integer = 32
    Private Shared ReadOnly Speeds As New Dictionary(Of Integer, UInteger) From {
        {110, 3}, {300, 7}, {600, 8}, {1200, 9}, {2400, 11}, {4800, 12}, {9600, 13}, {19200, 14}, {38400, 15}, {57600, &H1001}, {115200, &H1002}, {230400, &H1003}}

    <StructLayout(LayoutKind.Sequential)>
    Private Structure PollFd
        Public fd As Integer
        Public events As Short
        Public revents As Short
    End Structure

    <DllImport("libc", EntryPoint:="open", SetLastError:=True)> Private Shared Function c_open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="close")> Private Shared Function c_close(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="read", SetLastError:=True)> Private Shared Function c_read(ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", EntryPoint:="write", SetLastError:=True)> Private Shared Function c_write(ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", EntryPoint:="ioctl", SetLastError:=True)> Private Shared Function c_ioctl(ByVal fd As Integer, ByVal request As ULong, ByRef arg As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="ioctl")> Private Shared Function c_ioctl_value(ByVal fd As Integer, ByVal request As ULong, ByVal arg As IntPtr) As Integer
    End Function
    <DllImport("libc", EntryPoint:="poll")> Private Shared Function c_poll(ByRef fds As PollFd, ByVal count As ULong, ByVal timeout As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="tcgetattr")> Private Shared Function c_tcgetattr(ByVal fd As Integer, ByVal termios() As Byte) As Integer
    End Function
    <DllImport("libc", EntryPoint:="tcsetattr")> Private Shared Function c_tcsetattr(ByVal fd As Integer, ByVal action As Integer, ByVal termios() As Byte) As Integer
    End Function
    <DllImport("libc", EntryPoint:="cfmakeraw")> Private Shared Sub c_cfmakeraw(ByVal termios() As Byte)
    End Sub
    <DllImport("libc", EntryPoint:="cfsetspeed")> Private Shared Function c_cfsetspeed(ByVal termios() As Byte, ByVal speed As UInteger) As Integer
    End Function
    <DllImport("libc", EntryPoint:="cfgetospeed")> Private Shared Function c_cfgetospeed(ByVal termios() As Byte) As UInteger
    End Function
    <DllImport("libc", EntryPoint:="symlink", SetLastError:=True)> Private Shared Function c_symlink(ByVal target As String, ByVal link As String) As Integer
    End Function
    <DllImport("libc", EntryPoint:="realpath")> Private Shared Function c_realpath(ByVal path As String, ByVal resolved As Text.StringBuilder) As IntPtr
    End Function
    <DllImport("libc", EntryPoint:="posix_openpt", SetLastError:=True)> Private Shared Function c_posix_openpt(ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="grantpt")> Private Shared Function c_grantpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="unlockpt")> Private Shared Function c_unlockpt(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="ptsname_r")> Private Shared Function c_ptsname_r(ByVal fd As Integer, ByVal name As Text.StringBuilder, ByVal length As IntPtr) As Integer
    End Function

    Private fd As Integer

    ''' <summary>The folder where serial device links stand: SERIAL_LINK_FOLDER, by default "serial-links" in the temporary folder.</summary>
    Public Shared ReadOnly Property LinkFolder As String
        Get
            Dim folder As String = Environment.GetEnvironmentVariable("SERIAL_LINK_FOLDER")
            Return If(String.IsNullOrEmpty(folder), IO.Path.Combine(IO.Path.GetTempPath(), "serial-links"), folder)
        End Get
    End Property

    Private Sub New(ByVal fd As Integer)
        Me.fd = fd
    End Sub

    ''' <summary>Opens a terminal device for reading and writing; throws IOException when it cannot.</summary>
    Public Shared Function Open(ByVal path As String) As PosixTerminal
        Dim fd As Integer = c_open(path, O_RDWR Or O_NOCTTY Or O_NONBLOCK)
        If fd < 0 Then Throw New IO.IOException("cannot open " & path & " (error " & Marshal.GetLastWin32Error() & ")")
        Return New PosixTerminal(fd)
    End Function

    ''' <summary>Makes a pseudo-terminal in raw mode; its other end opens under SlaveName.</summary>
    Public Shared Function CreatePseudoTerminal(ByRef slaveName As String) As PosixTerminal
        Dim fd As Integer = c_posix_openpt(O_RDWR Or O_NOCTTY Or O_NONBLOCK)
        If fd < 0 Then Throw New IO.IOException("no pseudo-terminal (error " & Marshal.GetLastWin32Error() & ")")
        Dim name As New Text.StringBuilder(256)
        If c_grantpt(fd) <> 0 OrElse c_unlockpt(fd) <> 0 OrElse c_ptsname_r(fd, name, New IntPtr(name.Capacity)) <> 0 Then
            c_close(fd)
            Throw New IO.IOException("the pseudo-terminal could not be set up")
        End If
        slaveName = name.ToString()
        ' The master shows a hang-up only after its other end has been closed once: so that a new
        ' pseudo-terminal shows no program at its other end, that end is opened and closed here.
        c_close(c_open(slaveName, O_RDWR Or O_NOCTTY Or O_NONBLOCK))
        Dim master As New PosixTerminal(fd)
        Dim termios(63) As Byte
        c_tcgetattr(fd, termios)
        c_cfmakeraw(termios)
        c_tcsetattr(fd, 0, termios)
        Return master
    End Function

    ''' <summary>Makes a symbolic link, so a device can be opened under another name.</summary>
    Public Shared Function Link(ByVal target As String, ByVal linkPath As String) As Boolean
        Return c_symlink(target, linkPath) = 0
    End Function

    ''' <summary>Whether the path, or the device that a link names, is a pseudo-terminal's other end.</summary>
    Public Shared Function IsPseudoTerminal(ByVal path As String) As Boolean
        Dim resolved As New Text.StringBuilder(4096)
        Return c_realpath(path, resolved) <> IntPtr.Zero AndAlso resolved.ToString().StartsWith("/dev/pts/")
    End Function

    Public ReadOnly Property BytesToRead As Integer
        Get
            Dim count As Integer
            If c_ioctl(fd, FIONREAD, count) <> 0 Then Throw New IO.IOException("the device is gone")
            Return count
        End Get
    End Property

    ''' <summary>Reads what is there, up to count bytes, without waiting.</summary>
    Public Function Read(ByVal count As Integer) As Byte()
        Dim buffer(Math.Max(count, 1) - 1) As Byte
        Dim got As Integer = c_read(fd, buffer, New IntPtr(count)).ToInt32()
        If got <= 0 Then Return New Byte() {}
        ReDim Preserve buffer(got - 1)
        Return buffer
    End Function

    Public Function Write(ByVal data() As Byte) As Integer
        Return Math.Max(0, c_write(fd, data, New IntPtr(data.Length)).ToInt32())
    End Function

    ''' <summary>Drops what waits in both directions.</summary>
    Public Sub Flush()
        c_ioctl_value(fd, TCFLSH, New IntPtr(2))
    End Sub

    ''' <summary>For a pseudo-terminal's own end: whether a program holds the other end open.</summary>
    Public ReadOnly Property OtherEndOpen As Boolean
        Get
            Dim p As New PollFd With {.fd = fd, .events = POLLIN}
            c_poll(p, 1, 0)
            Return (p.revents And POLLHUP) = 0
        End Get
    End Property

    ''' <summary>Sets the line: parity 0 none, 1 odd, 2 even, 3 mark, 4 space; stop bits 0 one, 2 two; flow 0 none, 1 Xon/Xoff, 2 RTS/CTS.</summary>
    Public Sub SetLine(ByVal baudRate As Integer, ByVal parity As Integer, ByVal dataBits As Integer, ByVal stopBits As Integer, ByVal flow As Integer)
        Dim termios(63) As Byte
        c_tcgetattr(fd, termios)
        c_cfmakeraw(termios)
        Dim cflag As UInteger = BitConverter.ToUInt32(termios, CflagOffset) And Not (CSIZE Or CSTOPB Or PARENB Or PARODD Or CMSPAR Or CRTSCTS)
        cflag = cflag Or CREAD Or CLOCAL Or (CUInt(Math.Min(Math.Max(dataBits, 5), 8) - 5) << 4)
        If stopBits = 2 Then cflag = cflag Or CSTOPB
        cflag = cflag Or {0UI, PARENB Or PARODD, PARENB, PARENB Or PARODD Or CMSPAR, PARENB Or CMSPAR}(parity)
        If flow = 2 Then cflag = cflag Or CRTSCTS
        Dim iflag As UInteger = BitConverter.ToUInt32(termios, IflagOffset) Or If(flow = 1, IXON Or IXOFF, 0UI)
        BitConverter.GetBytes(cflag).CopyTo(termios, CflagOffset)
        BitConverter.GetBytes(iflag).CopyTo(termios, IflagOffset)
        If Speeds.ContainsKey(baudRate) Then c_cfsetspeed(termios, Speeds(baudRate))
        c_tcsetattr(fd, 0, termios)
    End Sub

    ''' <summary>The line as the device now has it: baud rate (0 when unknown), line control bits, flow control bits, special characters and the read timeouts (VTIME, VMIN).</summary>
    Public Function GetLine() As Tuple(Of Integer, UInteger, UInteger, String, String)
        Dim termios(63) As Byte
        c_tcgetattr(fd, termios)
        Dim speed As UInteger = c_cfgetospeed(termios)
        Dim baud As Integer = Speeds.Where(Function(s) s.Value = speed).Select(Function(s) s.Key).FirstOrDefault()
        Dim cflag As UInteger = BitConverter.ToUInt32(termios, CflagOffset)
        Return Tuple.Create(baud, cflag And (CSIZE Or CSTOPB Or PARENB Or PARODD Or CMSPAR), (cflag And CRTSCTS) Or (BitConverter.ToUInt32(termios, IflagOffset) And (IXON Or IXOFF)),
                            BitConverter.ToString(termios, CcOffset, 5) & BitConverter.ToString(termios, CcOffset + 7, CcCount - 7), BitConverter.ToString(termios, CcOffset + 5, 2))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If fd >= 0 Then c_close(fd)
        fd = -1
    End Sub

End Class
