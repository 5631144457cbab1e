' The serial terminal's jobs, driven through Form1 with a socat pty pair standing for a cable.
Imports System.IO

Public Class SerialTerminalTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "links-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly cable As Process
    Private ReadOnly form As Form1
    Private ReadOnly otherEnd As PosixTerminal

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' This is set before Form1 is made, so the port list the form builds, checked in the first
        ' test, names the links in this folder.
        Environment.SetEnvironmentVariable("SERIAL_LINK_FOLDER", folder)
        ' socat joins two pseudo-terminals in raw mode with echo off and puts links to them at
        ' ttyA and ttyB in the folder. Its output is redirected so it does not mix with the test
        ' output.
        cable = Process.Start(New ProcessStartInfo("socat", String.Format("pty,raw,echo=0,link={0}/ttyA pty,raw,echo=0,link={0}/ttyB", folder)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        ' socat makes the links after it starts, so the constructor polls every 50 ms, for at most
        ' 10 seconds, until ttyB exists.
        Dim until As Date = Now.AddSeconds(10)
        Do Until File.Exists(Path.Combine(folder, "ttyB")) OrElse Now > until
            Threading.Thread.Sleep(50)
        Loop
        ' The test holds ttyB; the form opens ttyA, so every byte either side writes reaches the
        ' other.
        otherEnd = PosixTerminal.Open(Path.Combine(folder, "ttyB"))
        form = New Form1
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form closes first so it lets go of ttyA before the far end and the pair go away. One
        ' test has already killed socat, hence the HasExited check. WaitForExit comes before the
        ' folder is deleted.
        form.Close()
        otherEnd.Dispose()
        If Not cable.HasExited Then cable.Kill()
        cable.WaitForExit()
        Directory.Delete(folder, True)
    End Sub

    Private Function LogText() As String
        ' The log lines are joined with "|", so EndsWith checks below look at the last line.
        Return String.Join("|", form.ListLog.Items.Cast(Of String))
    End Function

    Private Sub OpenAtEvenParity()
        form.ComboPort.SelectedItem = "ttyA"
        form.ComboBaudrate.SelectedItem = "9600"
        form.ComboParity.SelectedItem = "Even"
        form.btnOpen.PerformClick()
    End Sub

    <Fact>
    Public Sub StartListsTheDevicesWithEightDataBitsNoParityOneStopAndNoFlowControl()
        Assert.Contains("ttyA", form.ComboPort.Items.Cast(Of String))
        Assert.Contains("ttyB", form.ComboPort.Items.Cast(Of String))
        Assert.Equal({"8", "No parity", "1 stop", "None"}, {form.ComboDatabits.Text, form.ComboParity.Text, form.ComboStopbits.Text, form.ComboFC.Text})
    End Sub

    <Fact>
    Public Sub OpenLocksThePortChoiceAndCloseReleasesIt()
        OpenAtEvenParity()
        Assert.True(form.SPort1.IsOpened)
        Assert.False(form.ComboPort.Enabled)
        Assert.Equal("Close", form.btnOpen.Text)
        Assert.EndsWith(" - open port ttyA", LogText())
        form.btnOpen.PerformClick()
        Assert.True(form.ComboPort.Enabled)
        Assert.Equal("Open", form.btnOpen.Text)
        Assert.EndsWith(" - close port ttyA", LogText())
        ' readlink -f resolves the ttyA link to its pseudo-terminal, and the listing of
        ' /proc/<pid>/fd shows every file this process holds, so the check proves that closing
        ' really released the device.
        Assert.DoesNotContain("-> " & Run("readlink", "-f " & Path.Combine(folder, "ttyA")), Run("ls", "-l /proc/" & Process.GetCurrentProcess().Id & "/fd"))
        OpenAtEvenParity()
        Assert.True(form.SPort1.IsOpened)
        ' Killing socat removes the pty pair under the open port; the one-second pump lets the
        ' form log the error, and exactly one OnCommError line must appear.
        cable.Kill()
        Pump(1000)
        Assert.Single(form.ListLog.Items.Cast(Of String).Where(Function(l) l.EndsWith(" - OnCommError ")))
        form.btnOpen.PerformClick()
        Assert.EndsWith(" - close port ttyA", LogText())
    End Sub

    Private Shared Function Run(ByVal command As String, ByVal arguments As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' ReadToEnd returns only once the command closes its output, so the result is
            ' complete.
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    Private Sub Receive(ByVal text As String)
        otherEnd.Write(System.Text.Encoding.ASCII.GetBytes(text))
        ' The 500 ms pump gives the form's receive events time to run on this thread.
        Pump(500)
    End Sub

    <Fact>
    Public Sub IncomingDataIsShownAndLoggedUnlessEchoOrLogIsDisabled()
        OpenAtEvenParity()
        Receive("hello")
        Assert.Equal("hello", form.TextBox2.Text)
        ' Item 0 is the open-port line; the count may be anywhere from 1 to 5 because "hello" can
        ' arrive in several pieces.
        Assert.Matches(" - OnRxChar [1-5]$", form.ListLog.Items(1))
        ' With both boxes checked, new data is neither shown nor logged, yet BytesToRead of 0
        ' shows the port still drained it.
        form.CheckTerminal.Checked = True
        form.CheckLog.Checked = True
        form.ListLog.Items.Clear()
        Receive("more")
        Assert.Equal("hello", form.TextBox2.Text)
        Assert.Equal(0, form.ListLog.Items.Count)
        Assert.Equal(0, Part(Of PosixTerminal)(form.SPort1, "tty").BytesToRead)
    End Sub

    <Fact>
    Public Sub TypedKeysGoOutToTheOtherEnd()
        OpenAtEvenParity()
        ' OnKeyPress is protected, so it is called through reflection to act as a typed key.
        Dim onKeyPress As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onKeyPress.Invoke(form.TextBox2, {New KeyPressEventArgs("Z"c)})
        Pump(200)
        Assert.Equal({CByte(AscW("Z"c))}, otherEnd.Read(10))
        Assert.EndsWith(" - 1 - byte sent", LogText())
        ' A character outside ASCII must still go out as a single byte, here 0x80.
        onKeyPress.Invoke(form.TextBox2, {New KeyPressEventArgs(ChrW(&H20AC))})
        Pump(200)
        Assert.Equal({CByte(&H80)}, otherEnd.Read(10))
    End Sub

    <Fact>
    Public Sub TheLatencyTimerExpiresAfterThreeSeconds()
        form.buttonWait.PerformClick()
        ' After 2.5 s there is no expiry and by 3.5 s there is, so the timer fires in that window
        ' around three seconds.
        Pump(2500)
        Assert.DoesNotContain("OnLatencyExpiry", LogText())
        Pump(1000)
        Assert.EndsWith(" - OnLatencyExpiry", LogText())
    End Sub

    <Fact>
    Public Sub TrackingAddsAndRemovesDeviceLinks()
        form.checkDetect.Checked = True
        ' Each 1.2 s pump gives the tracking time to notice the change. An empty plain file named
        ' ttyC is enough to count as a new device link.
        Pump(1200)
        Dim link As String = Path.Combine(folder, "ttyC")
        File.WriteAllText(link, "")
        Pump(1200)
        Assert.Contains("ttyC", form.ComboPort.Items.Cast(Of String))
        File.Delete(link)
        Pump(1200)
        Assert.DoesNotContain("ttyC", form.ComboPort.Items.Cast(Of String))
        Assert.Contains(" - OnPortAdded ttyC", LogText())
        Assert.Contains(" - OnPortRemoved ttyC", LogText())
    End Sub

End Class
