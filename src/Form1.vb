''' <summary>
''' A serial terminal form built around the SPort1 control. On load it fills the setting combos and
''' the port list, and choosing a combo item pushes that setting straight into an SPort1 property.
''' The Open button opens the named port and also sends an init string built from the same combos.
''' Received bytes are appended to TextBox2, and keys typed there are written out, so typing only
''' works after opening because TextBox2 is enabled only then. CheckLog suppresses every ListLog
''' entry, and CheckTerminal suppresses only the received-text display.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Toggles the port. The UI is switched only when Close or Open returns a non-False value, so a
    ''' failed call leaves the buttons and combos as they were.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If (SPort1.IsOpened = True) Then
            If (SPort1.Close() <> False) Then
                ComboPort.Enabled = True
                TextBox2.Enabled = False
                btnOpen.Text = "Open"
                If (CheckLog.Checked = False) Then
                    ListLog.Items.Add(TimeString & " - close port " & ComboPort.Text)
                End If
            End If
        Else
            If (SPort1.Open(ComboPort.Text) <> False) Then
                ComboPort.Enabled = False
                TextBox2.Enabled = True
                'initialisation string;
                'format: speed, parity, data bits, stop bits [, flow control] ;
                'the last field of the string can be [,p] - hardware flow control,[,x] - software flow control
                'data bits - 5, 6, 7, 8;
                'stop bits - 1, 1.5, 2;
                'parity - p,o,e,m,s
                Dim strParams As String, strTmp As String
                ' strParams starts as Nothing, which &= treats as an empty string. For example,
                ' baud text 9600, parity text starting with N, data bits 8, stop index 0 and flow
                ' index 1 give "9600,N,8,1,p".
                strParams &= ComboBaudrate.Text
                strParams &= ","
                Dim strParity As String = ComboParity.Text
                ' Chars(0) throws if the parity combo text is empty.
                strParams &= strParity.Chars(0)
                strParams &= ","
                strParams &= ComboDatabits.Text
                strParams &= ","
                ' If the index is outside 0 to 2, strTmp stays Nothing and no stop-bit value is
                ' appended.
                Select Case (ComboStopbits.SelectedIndex)
                    Case 0
                        strTmp = "1"
                    Case 1
                        strTmp = "1.5"
                    Case 2
                        strTmp = "2"
                End Select
                strParams &= strTmp
                ' Index 2 appends no flow field, which means no flow control.
                Select Case ComboFC.SelectedIndex
                    Case 0
                        strParams &= ",x"
                    Case 1
                        strParams &= ",p"
                End Select
                SPort1.InitString(strParams)
                btnOpen.Text = "Close"
                If (CheckLog.Checked = False) Then
                    ListLog.Items.Add(TimeString & " - open port " & ComboPort.Text)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A checked CheckLog means logging is off, not on.
    ''' </summary>
    Private Sub Log(ByVal message As String)
        If (CheckLog.Checked = False) Then
            ListLog.Items.Add(TimeString & " - " & message)
        End If
    End Sub

    Private Sub SPort1_OnRxChar(ByVal sender As Object, ByVal e As AxSPortLib._ISPortAxEvents_OnRxCharEvent) Handles SPort1.OnRxChar
        Log("OnRxChar " & e.lCount)
        'read all bytes from the buffer
        Dim i As Integer
        Dim BuffByte As Byte
        Dim BytesRead As Long
        ' Reads one byte at a time, up to the count the event reports, and stops early when Read
        ' returns 0. The bytes are drained even when CheckTerminal hides them.
        For i = 1 To e.lCount
            BytesRead = SPort1.Read(BuffByte, 1)
            If (BytesRead = 0) Then
                Exit For
            End If
            If (CheckTerminal.Checked = False) Then
                ' Chr maps each byte through the ANSI code page, the same one KeyPress uses to
                ' encode outgoing characters.
                TextBox2.Text = TextBox2.Text + Chr(BuffByte)
            End If
        Next
    End Sub

    Private Sub SPort1_OnBreak(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPort1.OnBreak
        Log("OnBreak ")
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting each SelectedIndex from its initial -1 raises that combo's SelectedIndexChanged
        ' handler, so these defaults also reach SPort1. Databits index 3 becomes 8 through the +5
        ' mapping.
        ComboBaudrate.SelectedIndex = 0
        ComboDatabits.SelectedIndex = 3
        ComboParity.SelectedIndex = SP_NOPARITY
        ComboStopbits.SelectedIndex = SP_ONESTOPBIT
        ComboFC.SelectedIndex = 2
        Dim i As Integer
        ' When CountPorts is 0 the loop does not run and no port is selected.
        For i = 0 To SPort1.CountPorts - 1
            ComboPort.Items.Add(SPort1.GetPortName(i))
        Next
        If ComboPort.Items.Count > 0 Then
            ComboPort.SelectedIndex = 0
        End If
    End Sub

    Private Sub SPort1_OnCommError(ByVal sender As Object, ByVal e As AxSPortLib._ISPortAxEvents_OnCommErrorEvent) Handles SPort1.OnCommError
        If (CheckLog.Checked = False) Then
            ListLog.Items.Add(TimeString & " - OnCommError ")
        End If
    End Sub

    Private Sub SPort1_OnCTS(ByVal sender As Object, ByVal e As AxSPortLib._ISPortAxEvents_OnCTSEvent) Handles SPort1.OnCTS
        ' IIf evaluates both branches. That is harmless here because both branches are literals.
        Log("OnCTS set " + IIf(e.bCts, "true", "false"))
    End Sub

    Private Sub SPort1_OnDCD(ByVal sender As Object, ByVal e As AxSPortLib._ISPortAxEvents_OnDCDEvent) Handles SPort1.OnDCD
        Log("OnDCD set " + IIf(e.bDcd, "true", "false"))
    End Sub

    Private Sub SPort1_OnRxFlag(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPort1.OnRxFlag
        Log("OnRxFlag")
    End Sub

    Private Sub SPort1_OnTxEmpty(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPort1.OnTxEmpty
        Log("OnTxEmpty")
    End Sub

    Private Sub SPort1_OnDSR(ByVal sender As Object, ByVal e As AxSPortLib._ISPortAxEvents_OnDSREvent) Handles SPort1.OnDSR
        Log("OnDSR set " + IIf(e.bDsr, "true", "false"))
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim ch As Char
        Dim byBuffer As Byte
        ch = e.KeyChar
        ' The character is sent as its ANSI code page bytes, one at a time; Chr reads incoming
        ' bytes through the same code page.
        For Each byBuffer In System.Text.Encoding.GetEncoding(System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(ch)
            SPort1.Write(byBuffer, 1)
            Log("1 - byte sent")
        Next
    End Sub

    Private Sub ComboBaudrate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBaudrate.SelectedIndexChanged
        ' CInt throws if the baud combo text is not numeric.
        SPort1.BaudRate = CInt(ComboBaudrate.Text)
    End Sub

    Private Sub ComboParity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboParity.SelectedIndexChanged
        SPort1.Parity = CByte(ComboParity.SelectedIndex)
    End Sub

    Private Sub ComboDatabits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboDatabits.SelectedIndexChanged
        ' Indices 0 to 3 map to 5 to 8 data bits.
        SPort1.Databits = CByte(ComboDatabits.SelectedIndex + 5)
    End Sub

    Private Sub ComboStopbits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboStopbits.SelectedIndexChanged
        ' The index is passed unchanged. Its order 0, 1, 2 matches the "1", "1.5", "2" choices in
        ' the init string.
        SPort1.StopBits = CByte(ComboStopbits.SelectedIndex)
    End Sub

    Private Sub ComboFC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFC.SelectedIndexChanged
        ' Uses the same index order as the init string: 0 pairs with ",x", 1 with ",p", and 2 adds
        ' no flow field.
        Select Case ComboFC.SelectedIndex
            Case 0
                SPort1.HandShake = SERIAL_DTR_CONTROL
                SPort1.FlowReplace = SERIAL_RTS_CONTROL Or SERIAL_AUTO_TRANSMIT Or SERIAL_AUTO_RECEIVE
            Case 1
                SPort1.HandShake = SERIAL_DTR_HANDSHAKE Or SERIAL_CTS_HANDSHAKE Or SERIAL_DSR_HANDSHAKE
                SPort1.FlowReplace = SERIAL_RTS_HANDSHAKE
            Case 2
                SPort1.HandShake = SERIAL_DTR_CONTROL
                SPort1.FlowReplace = SERIAL_RTS_CONTROL
        End Select
    End Sub

    Private Sub SPort1_OnRing(ByVal sender As Object, ByVal e As AxSPortLib._ISPortAxEvents_OnRingEvent) Handles SPort1.OnRing
        Log(" OnRing set " + IIf(e.bRing, "true", "false"))
    End Sub

    Private Sub SPort1_OnChangePortsList(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPort1.OnChangePortsList
        Log(" OnChangePortsList")
    End Sub

    Private Sub SPort1_OnPortAdded(ByVal sender As Object, ByVal e As AxSPortLib._ISPortAxEvents_OnPortAddedEvent) Handles SPort1.OnPortAdded
        Log("OnPortAdded " & e.name)
        ' The new name is appended at the end of the list, after the names gathered at load.
        ComboPort.Items.Add(e.name)
    End Sub

    Private Sub SPort1_OnPortRemoved(ByVal sender As System.Object, ByVal e As AxSPortLib._ISPortAxEvents_OnPortRemovedEvent) Handles SPort1.OnPortRemoved
        Log("OnPortRemoved " & e.name)
        ' Remove matches by string and does nothing if the name is not in the list.
        ComboPort.Items.Remove(e.name)
    End Sub

    Private Sub ButtonWait_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonWait.Click
        Log("Start latency timer set to 3 sec.")
        ' 3000 ms is three seconds. When it expires, the control raises OnLatencyExpiry, which is
        ' logged below.
        SPort1.SetLatencyExpiry(3000)
    End Sub

    Private Sub SPort1_OnLatencyExpiry(ByVal sender As Object, ByVal e As System.EventArgs) Handles SPort1.OnLatencyExpiry
        Log("OnLatencyExpiry")
    End Sub

    Private Sub checkDetect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkDetect.CheckedChanged
        ' The OnPortAdded and OnPortRemoved handlers above are what update ComboPort as ports come
        ' and go.
        SPort1.EnableAutoDetectPorts = checkDetect.Checked
    End Sub
End Class
