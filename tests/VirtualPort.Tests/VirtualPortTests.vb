' The virtual port's jobs, driven through Form1 with this test as the program at the other end.
Imports System.IO

Public Class VirtualPortTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "ports-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly form As Form1

    Public Sub New()
        Environment.SetEnvironmentVariable("SERIAL_LINK_FOLDER", folder)
        form = New Form1
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        Directory.Delete(folder, True)
    End Sub

    Private Function LogText() As String
        ' Everything up to and including the first " - " is cut away, so "10:01 - 2 - byte(s)
        ' received" becomes "2 - byte(s) received"; with no " - " the Substring cuts two
        ' characters.
        Return String.Join("|", form.ListBox1.Items.Cast(Of String).Select(Function(l) l.Substring(l.IndexOf(" - ") + 3)))
    End Function

    ''' <summary>
    ''' This is shared setup: it creates COM6, opens it as the other program would, and pumps 300 ms
    ''' so the form has handled the open before the test goes on.
    ''' </summary>
    Private Function CreateCom6() As PosixTerminal
        form.TextBox3.Text = "COM6"
        form.Button5.PerformClick()
        Dim otherEnd As PosixTerminal = PosixTerminal.Open(Path.Combine(folder, "COM6"))
        Pump(300)
        Return otherEnd
    End Function

    <Fact>
    Public Sub NewCreatesThePortAndDeleteRemovesIt()
        ' It checks that both controls sit on this form and not on some other container's form.
        Assert.True(form.CheckBox1.FindForm() Is form And form.Label1.FindForm() Is form)
        form.TextBox3.Text = "COM6"
        form.Button5.PerformClick()
        Assert.True(File.Exists(Path.Combine(folder, "COM6")))
        Assert.Equal("Delete", form.Button5.Text)
        Assert.True(form.TextBox3.ReadOnly)
        form.Button5.PerformClick()
        Assert.False(File.Exists(Path.Combine(folder, "COM6")))
        Assert.Equal("New", form.Button5.Text)
        Assert.False(form.TextBox3.ReadOnly)
        ' A name with a slash cannot become a port file, so the third log line is a failure and
        ' the button stays at New.
        form.TextBox3.Text = "bad/name"
        form.Button5.PerformClick()
        Assert.Equal("Virtual Serial Port COM6 created ok!|Virtual Serial Port COM6 deleted|Failed to create bad/name!", LogText())
    End Sub

    <Fact>
    Public Sub AnotherProgramOpensWritesChangesTheLineAndClosesThePort()
        form.TextBox3.Text = "COM6"
        form.Button5.PerformClick()
        Pump(300)
        Assert.Equal("Virtual Serial Port COM6 created ok!", LogText())
        Assert.True(form.TextBox3.ReadOnly)
        Dim otherEnd As PosixTerminal = PosixTerminal.Open(Path.Combine(folder, "COM6"))
        Pump(300)
        otherEnd.Write(System.Text.Encoding.ASCII.GetBytes("hi"))
        Pump(300)
        ' Changing the line to 19200 baud from the far end must show up as a baud-rate line in the
        ' log.
        otherEnd.SetLine(19200, 0, 8, 0, 0)
        Pump(300)
        otherEnd.Dispose()
        Pump(300)
        Assert.Equal("Virtual Serial Port COM6 created ok!|Virtual Serial Port is opened|2 - byte(s) received|2 - byte(s) read|hi|Baud rate changed to 19200|Virtual Serial Port is closed", LogText())
        ' The port is opened, written to and closed at once; the six bytes must still be received
        ' and read after the quick close.
        Using quick As PosixTerminal = PosixTerminal.Open(Path.Combine(folder, "COM6"))
            quick.Write(System.Text.Encoding.ASCII.GetBytes("quick!"))
        End Using
        Pump(300)
        Assert.Contains("|6 - byte(s) received|6 - byte(s) read|quick!", LogText())
    End Sub

    <Fact>
    Public Sub TypedKeysReachTheOtherProgram()
        Dim otherEnd As PosixTerminal = CreateCom6()
        Dim onKeyPress As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onKeyPress.Invoke(form.TextBox2, {New KeyPressEventArgs("k"c)})
        Pump(200)
        Assert.Equal({CByte(AscW("k"c))}, otherEnd.Read(10))
        Assert.EndsWith("|1 - byte sent", LogText())
        ' The culture is switched to ja-JP only for this key press and restored in Finally, so
        ' neither the rest of the test nor later tests run under it.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ja-JP")
        Try
            onKeyPress.Invoke(form.TextBox2, {New KeyPressEventArgs(ChrW(&H3042))})
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Pump(200)
        ' Under that culture the one character goes out as the two bytes 0x82 0xA0, and the log
        ' gains a "1 - byte sent" line for each of the two, after the one for "k".
        Assert.Equal({CByte(&H82), CByte(&HA0)}, otherEnd.Read(10))
        Assert.EndsWith("|1 - byte sent|1 - byte sent|1 - byte sent", LogText())
        otherEnd.Dispose()
    End Sub

    <Fact>
    Public Sub ResetBusDropsWaitingDataClearLogEmptiesAndExitCloses()
        Dim otherEnd As PosixTerminal = CreateCom6()
        ' One byte, 65, is queued towards the other program. Resetting the bus with Button2 must
        ' drop it before the far end reads.
        form.AxVSPort1.Write(CByte(65), 1)
        Pump(100)
        form.Button2.PerformClick()
        Assert.Equal(0, otherEnd.Read(10).Length)
        form.TextBox2.Text = "typed"
        ' Clear Log empties both the log and the typed text.
        form.Button3.PerformClick()
        Assert.Equal(0, form.ListBox1.Items.Count)
        Assert.Equal("", form.TextBox2.Text)
        otherEnd.Dispose()
        ' Exit must dispose the form; the far end is already closed so nothing holds COM6.
        form.Button4.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

End Class
