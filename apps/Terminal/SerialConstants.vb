''' <summary>
''' The serial port control's constants that Form1 uses: the combos' indices of no parity and one
''' stop bit, and the Windows serial handshake and flow-replace flags.
''' </summary>
Public Module SerialConstants
    Public Const SP_NOPARITY As Integer = 0
    Public Const SP_ONESTOPBIT As Integer = 0

    Public Const SERIAL_DTR_CONTROL As Integer = &H1
    Public Const SERIAL_DTR_HANDSHAKE As Integer = &H2
    Public Const SERIAL_CTS_HANDSHAKE As Integer = &H8
    Public Const SERIAL_DSR_HANDSHAKE As Integer = &H10

    Public Const SERIAL_AUTO_TRANSMIT As Integer = &H1
    Public Const SERIAL_AUTO_RECEIVE As Integer = &H2
    Public Const SERIAL_RTS_CONTROL As Integer = &H40
    Public Const SERIAL_RTS_HANDSHAKE As Integer = &H80
End Module
