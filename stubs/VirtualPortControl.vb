' Stand-in for the ActiveX virtual serial port control (AxVSPortLib). The real control drives a
' virtual serial port device, which is not rebuilt: here the virtual port is a pseudo-terminal whose
' other end stands as a link with the port's name in the folder named by SERIAL_LINK_FOLDER (by
' default "serial-links" in the temporary folder), where another program opens it. Events come on the
' UI thread from a timer that watches the pseudo-terminal: OnOpenClose when the other program opens or
' closes the port, OnRxChar when it writes, and the line events when it changes its termios (baud
' rate, line control, flow control, special characters, timeouts). A pseudo-terminal shows no DTR,
' RTS or ring, so those events stay silent.
Imports System.IO
Imports VB.NET

Namespace Global.AxVSPortLib

    Public Class _IVSPortAxEvents_OnRxCharEvent
        Public count As Integer
        Public Sub New(ByVal count As Integer)
            Me.count = count
        End Sub
    End Class

    Public Class _IVSPortAxEvents_OnOpenCloseEvent
        Public opened As Boolean
        Public Sub New(ByVal opened As Boolean)
            Me.opened = opened
        End Sub
    End Class

    Public Class _IVSPortAxEvents_OnBaudRateEvent
        Public baudRate As Integer
        Public Sub New(ByVal baudRate As Integer)
            Me.baudRate = baudRate
        End Sub
    End Class

    Public Class _IVSPortAxEvents_OnDTREvent
        Public dtr As Boolean
        Public Sub New(ByVal dtr As Boolean)
            Me.dtr = dtr
        End Sub
    End Class

    Public Class _IVSPortAxEvents_OnRTSEvent
        Public rts As Boolean
        Public Sub New(ByVal rts As Boolean)
            Me.rts = rts
        End Sub
    End Class

    Public Class _IVSPortAxEvents_OnHandflowEvent
    End Class

    Public Class _IVSPortAxEvents_OnLineControlEvent
    End Class

    Public Class _IVSPortAxEvents_OnSpecialCharsEvent
    End Class

    Public Class _IVSPortAxEvents_OnTimeoutsEvent
    End Class

    Public Class _IVSPortAxEvents_OnDCBEvent
    End Class

    Public Class AxVSPortAx
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private master As PosixTerminal
        Private linkPath As String
        Private slavePath As String
        Private otherEndOpen As Boolean
        Private line As Tuple(Of Integer, UInteger, UInteger, String, String)
        Private strictBaudrate As Boolean
        Private ReadOnly watch As New Timer With {.Interval = 50}

        Public Event OnRxChar As EventHandler(Of _IVSPortAxEvents_OnRxCharEvent)
        Public Event OnOpenClose As EventHandler(Of _IVSPortAxEvents_OnOpenCloseEvent)
        Public Event OnBaudRate As EventHandler(Of _IVSPortAxEvents_OnBaudRateEvent)
        Public Event OnDTR As EventHandler(Of _IVSPortAxEvents_OnDTREvent)
        Public Event OnRTS As EventHandler(Of _IVSPortAxEvents_OnRTSEvent)
        Public Event OnHandflow As EventHandler(Of _IVSPortAxEvents_OnHandflowEvent)
        Public Event OnLineControl As EventHandler(Of _IVSPortAxEvents_OnLineControlEvent)
        Public Event OnSpecialChars As EventHandler(Of _IVSPortAxEvents_OnSpecialCharsEvent)
        Public Event OnTimeouts As EventHandler(Of _IVSPortAxEvents_OnTimeoutsEvent)
        Public Event OnDCB As EventHandler(Of _IVSPortAxEvents_OnDCBEvent)
        Public Event OnRING As EventHandler

        Public Property OcxState As AxHost.State

        Public Sub New()
            AddHandler watch.Tick, AddressOf Watch_Tick
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Creates the port; fails for a second port, a name that is not a plain file name, or a name already taken.</summary>
        Public Function CreatePort(ByVal name As String) As Boolean
            If master IsNot Nothing OrElse String.IsNullOrEmpty(name) OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name.StartsWith(".") Then Return False
            Dim target As String = Path.Combine(PosixTerminal.LinkFolder, name)
            Try
                Directory.CreateDirectory(PosixTerminal.LinkFolder)
                If File.Exists(target) OrElse Directory.Exists(target) Then Return False
                master = PosixTerminal.CreatePseudoTerminal(slavePath)
                If Not PosixTerminal.Link(slavePath, target) Then
                    master.Dispose()
                    master = Nothing
                    Return False
                End If
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                master = Nothing
                Return False
            End Try
            linkPath = target
            otherEndOpen = False
            line = master.GetLine()
            watch.Start()
            Return True
        End Function

        Public Function Delete() As Boolean
            If master Is Nothing Then Return False
            watch.Stop()
            File.Delete(linkPath)
            master.Dispose()
            master = Nothing
            Return True
        End Function

        ''' <summary>Drops what waits in both directions, on this end and on the other program's end.</summary>
        Public Sub ResetBus()
            If master Is Nothing Then Return
            master.Flush()
            Using otherEnd As PosixTerminal = PosixTerminal.Open(slavePath)
                otherEnd.Flush()
            End Using
        End Sub

        ''' <summary>Kept only: a pseudo-terminal moves data at once, whatever its baud rate.</summary>
        Public Sub SetStrictBaudrate(ByVal strict As Boolean)
            strictBaudrate = strict
        End Sub

        ''' <summary>Reads up to count bytes of what the other program wrote into data; gives the number read.</summary>
        Public Function Read(ByVal data() As Byte, ByVal count As Integer) As Integer
            If master Is Nothing Then Return 0
            Dim got() As Byte = master.Read(Math.Min(count, data.Length))
            got.CopyTo(data, 0)
            Return got.Length
        End Function

        Public Function Write(ByRef data As Byte, ByVal count As Integer) As Integer
            If master Is Nothing OrElse count < 1 Then Return 0
            Return master.Write({data})
        End Function

        Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs)
            If master Is Nothing Then Return
            Dim open As Boolean = master.OtherEndOpen
            If open <> otherEndOpen Then
                otherEndOpen = open
                RaiseEvent OnOpenClose(Me, New _IVSPortAxEvents_OnOpenCloseEvent(open))
            End If
            Dim now As Tuple(Of Integer, UInteger, UInteger, String, String) = master.GetLine()
            If Not now.Equals(line) Then
                If now.Item1 <> line.Item1 Then RaiseEvent OnBaudRate(Me, New _IVSPortAxEvents_OnBaudRateEvent(now.Item1))
                If now.Item2 <> line.Item2 Then RaiseEvent OnLineControl(Me, New _IVSPortAxEvents_OnLineControlEvent)
                If now.Item3 <> line.Item3 Then RaiseEvent OnHandflow(Me, New _IVSPortAxEvents_OnHandflowEvent)
                If now.Item4 <> line.Item4 Then RaiseEvent OnSpecialChars(Me, New _IVSPortAxEvents_OnSpecialCharsEvent)
                If now.Item5 <> line.Item5 Then RaiseEvent OnTimeouts(Me, New _IVSPortAxEvents_OnTimeoutsEvent)
                RaiseEvent OnDCB(Me, New _IVSPortAxEvents_OnDCBEvent)
                line = now
            End If
            Dim pending As Integer = master.BytesToRead
            If pending > 0 Then RaiseEvent OnRxChar(Me, New _IVSPortAxEvents_OnRxCharEvent(pending))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                Delete()
                watch.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
