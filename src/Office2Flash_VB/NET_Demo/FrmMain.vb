' A Windows Forms front end that collects document and image paths in a list, then runs
' Office2Flash.exe from the startup folder with those paths and the chosen options as command-line
' arguments. The converter runs hidden with both output streams redirected, and every line from
' either stream passes through OnOutputDataReceived and OnProcessMessage to SetText, which moves
' onto the UI thread before appending to the log. Adding files enables the Convert button and
' clearing the list disables it.
Imports VB.NET
Imports System
Imports System.Diagnostics
Imports System.IO
Namespace Global.Office2Flash_VB.NET_Demo
Public Partial Class FrmMain
    
    'UI updating with multi threading
    Private Delegate Sub ProcessMessageEventHandler(ByVal msg As String)
    Private Delegate Sub SetTextCallback(ByVal text As String)

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Dim dlg As OpenFileDialog = New OpenFileDialog
        dlg.Filter = "Office files (*.doc,*.xls,*.ppt etc...)|*.doc;*.docx;*.txt;*.sdw;*.odt;*.rtf;*.wps;*.xls;*.xlsx;*.sdc;*.ods;*.et;*.ppt;*.pptx;*.potx;*.pot;*.pps;*.odp;*.sda;*.sdd;*.dps;*.bmp;*.gif;*.png;*.jpg;*.jpeg;*.tiff;*.psd;*.pdf;"
        dlg.Multiselect = True
        If (dlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim sFiles As String() = dlg.FileNames
            Dim sfile As String
            For Each sfile In sFiles
                lbPPT.Items.Add(sfile)
            Next
            btnClearLog.Enabled = True
            btnConvert2Flash.Enabled = True
        End If
    End Sub

    Private Sub btnBrowseFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowseFolder.Click
        Dim dlg As FolderBrowserDialog = New FolderBrowserDialog
        If (dlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            tbOutputFolder.Text = dlg.SelectedPath
        End If
    End Sub

    Private Sub btnClearLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearLog.Click
        tbLog.Clear()
    End Sub

    Private Sub btnClearList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearList.Click
        lbPPT.Items.Clear()
        btnConvert2Flash.Enabled = False
    End Sub

    Private Sub btnConvert2Flash_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConvert2Flash.Click
        Try
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo
            startInfo.FileName = Path.Combine(Application.StartupPath, "Office2Flash.exe")
            'build options
            For Each fileStr As String In lbPPT.Items
                ' Each path is wrapped in double quotes so that a path with spaces stays one
                ' argument; two files give ` "C:\a b.doc"  "C:\c.xls" `.
                startInfo.Arguments &= " """ & fileStr & """ "
            Next

            If chkOutputFolder.Checked = True Then
                ' The folder text is passed as typed, and only when the checkbox is set.
                startInfo.Arguments &= " -o """ & tbOutputFolder.Text & """"
            End If
            If chkSingle.Checked = True Then startInfo.Arguments &= " -single"
            If chkFlashOnly.Checked = True Then startInfo.Arguments &= " -flashonly"
            If chkDelOrigin.Checked = True Then startInfo.Arguments &= " -d"

            'no window, hidden redirection mode
            startInfo.RedirectStandardOutput = True
            startInfo.RedirectStandardError = True
            ' Redirecting the streams requires UseShellExecute to be False.
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True

            Dim oProcess As Process = New Process()
            oProcess.StartInfo = startInfo
            oProcess.EnableRaisingEvents = True
            oProcess.Start()

            ' The handlers are attached before BeginOutputReadLine, and no line events are raised
            ' until reading begins, so no output is missed.
            AddHandler oProcess.OutputDataReceived, AddressOf Me.OnOutputDataReceived
            AddHandler oProcess.ErrorDataReceived, AddressOf Me.OnOutputDataReceived
            ' Reading is asynchronous, so the click returns without waiting for the converter to
            ' finish. Both streams are read, so a full error pipe cannot stall the converter.
            oProcess.BeginOutputReadLine()
            oProcess.BeginErrorReadLine()

        Catch ex As Exception
            ' A failure to start, such as a missing Office2Flash.exe, is reported in the log.
            SetText("ERROR: " & ex.Message)
        End Try
    End Sub

    Private Sub OnOutputDataReceived(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        ' e.Data is Nothing when a stream closes.
        OnProcessMessage(e.Data)
    End Sub

    Private Sub OnProcessMessage(ByVal msg As String)
        If msg IsNot Nothing Then
            SetText(msg)
        End If
    End Sub

    Public Sub SetText(ByVal text As String)
        ' Output events arrive on background threads, so Invoke re-runs SetText on the UI thread
        ' and waits until the line is appended.
        If tbLog.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText)
            Me.Invoke(d, New Object() {text})
        Else
            Me.tbLog.AppendText(text & Environment.NewLine)
        End If
    End Sub

    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' This default is used only when the output folder checkbox is checked.
        tbOutputFolder.Text = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "output")
    End Sub
End Class
End Namespace
