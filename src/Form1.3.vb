''' <summary>
''' Turns the form into a control panel and log for the virtual serial port control AxVSPort1.
''' Button5 alternates between creating the port named in TextBox3 and deleting it, and a static
''' flag remembers which action comes next. Each port event appends a line to ListBox1, stamped with
''' the time of day. Incoming bytes are read and shown as text. Keys typed into TextBox2 are sent
''' out one byte per write.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Empties both the event log and the terminal box, and does not touch the port itself.
        ListBox1.Items.Clear()
        TextBox2.Text = ""
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        AxVSPort1.ResetBus()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' A Static local keeps its value between clicks but is seen only by this handler, so True
        ' means the next click creates the port and False means it deletes it.
        Static bCreate As Boolean = True
        If bCreate Then
            If AxVSPort1.CreatePort(TextBox3.Text) Then
                AxVSPort1.SetStrictBaudrate(CheckBox1.Checked)
                ListBox1.Items.Add(TimeOfDay & " - Virtual Serial Port " & TextBox3.Text & " created ok!")
                Button5.Text = "Delete"
                ' bCreate is still True here, so the port name is locked while the port exists.
                ' The matching line in the delete branch writes False and unlocks it, because the
                ' flip comes after each assignment.
                TextBox3.ReadOnly = bCreate
                bCreate = Not bCreate
            Else
                ' On failure the flag and button text stay as they were, so the next click tries
                ' the same action again.
                ListBox1.Items.Add(TimeOfDay & " - Failed to create " & TextBox3.Text & "!")
            End If
        Else
            If AxVSPort1.Delete Then
                ListBox1.Items.Add(TimeOfDay & " - Virtual Serial Port " & TextBox3.Text & " deleted")
                Button5.Text = "New"
                TextBox3.ReadOnly = bCreate
                bCreate = Not bCreate
            Else
                ListBox1.Items.Add(TimeOfDay & " - Failed to delete " & TextBox3.Text & "!")
            End If
        End If
    End Sub

    Private Sub AxVSPort1_OnRxChar(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnRxCharEvent) Handles AxVSPort1.OnRxChar
        ListBox1.Items.Add(TimeOfDay & " - " & e.count & " - byte(s) received")
        ' VB array bounds are inclusive, so this makes e.count + 1 elements: a count of 5 gives
        ' indices 0 to 5.
        Dim data(e.count) As Byte
        Dim readResult As Long
        ' The buffer is passed whole, with e.count as the number of bytes to read.
        readResult = AxVSPort1.Read(data, e.count)
        ListBox1.Items.Add(TimeOfDay & " - " & readResult & " - byte(s) read")
        ' Only the first readResult bytes are decoded, using the system's default ANSI code page.
        ' For example, a result of 3 turns bytes 0 to 2 into text and ignores the rest of the
        ' buffer.
        ListBox1.Items.Add(TimeOfDay & " - " & System.Text.Encoding.Default.GetString(data, 0, CInt(readResult)))
    End Sub

    Private Sub AxVSPort1_OnBaudRate(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnBaudRateEvent) Handles AxVSPort1.OnBaudRate
        ListBox1.Items.Add(TimeOfDay & " - Baud rate changed to " & e.baudRate)
    End Sub

    Private Sub AxVSPort1_OnDCB(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnDCBEvent)

    End Sub

    Private Sub AxVSPort1_OnDTR(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnDTREvent) Handles AxVSPort1.OnDTR
        ListBox1.Items.Add(TimeOfDay & " - DTR changed to " & IIf(e.dtr, "ON", "OFF"))
    End Sub

    Private Sub AxVSPort1_OnHandflow(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnHandflowEvent) Handles AxVSPort1.OnHandflow
        ListBox1.Items.Add(TimeOfDay & " - Flow control changed")
    End Sub

    Private Sub AxVSPort1_OnLineControl(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnLineControlEvent) Handles AxVSPort1.OnLineControl
        ListBox1.Items.Add(TimeOfDay & " - Line control changed")
    End Sub

    Private Sub AxVSPort1_OnOpenClose(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnOpenCloseEvent) Handles AxVSPort1.OnOpenClose
        ListBox1.Items.Add(TimeOfDay & " - Virtual Serial Port is " & IIf(e.opened, "opened", "closed"))
        ' The terminal box is writable only while the connected program holds the port open.
        TextBox2.ReadOnly = Not e.opened
    End Sub

    Private Sub AxVSPort1_OnRING(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxVSPort1.OnRING

    End Sub

    Private Sub AxVSPort1_OnRTS(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnRTSEvent) Handles AxVSPort1.OnRTS
        ListBox1.Items.Add(TimeOfDay & " - RTS changed to " & IIf(e.rts, "ON", "OFF"))
    End Sub

    Private Sub AxVSPort1_OnSpecialChars(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnSpecialCharsEvent) Handles AxVSPort1.OnSpecialChars
        ListBox1.Items.Add(TimeOfDay & " - Special chars changed")
    End Sub

    Private Sub AxVSPort1_OnTimeouts(ByVal sender As Object, ByVal e As AxVSPortLib._IVSPortAxEvents_OnTimeoutsEvent) Handles AxVSPort1.OnTimeouts
        ListBox1.Items.Add(TimeOfDay & " - Timeouts changed")
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim data As Byte
        ' The character goes out as its code page bytes, one at a time: a double-byte character
        ' gives two.
        For Each data In System.Text.Encoding.GetEncoding(System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage).GetBytes(e.KeyChar)
            ' Each call writes a single byte and logs it, so a two-byte character produces two
            ' writes and two log lines.
            AxVSPort1.Write(data, 1)
            ListBox1.Items.Add(TimeOfDay & " - 1 - byte sent")
        Next
        ' Marking the key as handled stops TextBox2 from inserting the character, so typed keys
        ' only go to the port and are not echoed in the box.
        e.Handled = True
    End Sub
End Class
