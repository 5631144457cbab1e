' The batch converter's jobs, driven through FrmMain with the converter stand-in beside the program.
Imports System.IO
Imports Office2Flash_VB.NET_Demo

Public Class BatchConverterTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test and calls Dispose after it, so every
    ''' test gets its own form and its own folder.
    ''' </summary>
    Private ReadOnly form As New FrmMain
    ''' <summary>
    ''' The folder name gets a GUID in "N" format, which is 32 hex digits without hyphens, so
    ''' repeated or parallel runs never share input or output files.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "batch-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The form is shown before any test runs because Button.PerformClick raises Click only when
    ''' the button can be selected, and that needs a visible form.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(folder)
        form.Show()
    End Sub

    ''' <summary>
    ''' Deleting with recursive set to True also removes the "out" subfolder that the conversion
    ''' tests write into.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Each name is written to the temp folder as a small text file, whatever its extension, so
    ''' ".txt" inputs exist as well. The full paths then go to btnAdd through ClickAndChooseFiles
    ''' and are returned, so a test can check those same files later.
    ''' </summary>
    Private Function AddDocuments(ParamArray names() As String) As String()
        Dim files() As String = names.Select(Function(n) Path.Combine(folder, n)).ToArray()
        For Each f As String In files
            File.WriteAllText(f, "text of " & f)
        Next
        ClickAndChooseFiles(form.btnAdd, files)
        Return files
    End Function

    ''' <summary>
    ''' The loop polls the log for "Done" for up to 20 seconds and pumps messages between checks. On
    ''' timeout it returns without failing, so a slow conversion shows up as a failed assert in the
    ''' test itself.
    ''' </summary>
    Private Sub ConvertAndWait()
        form.btnConvert2Flash.PerformClick()
        Dim until As Date = Now.AddSeconds(20)
        Do While Not form.tbLog.Text.Contains("Done") AndAlso Now < until
            Pump()
        Loop
    End Sub

    ''' <summary>
    ''' Gives the sorted, comma-joined file names in folder\out, for example
    ''' "a.html,a.swf,b.html,b.swf". It throws if the conversion never created that folder.
    ''' </summary>
    Private Function Outputs() As String
        Return String.Join(",", Directory.GetFiles(Path.Combine(folder, "out")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
    End Function

    <Fact>
    Public Sub StartProposesTheOutputFolderBesideTheProgram()
        Assert.Equal(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "output"), Part(Of TextBox)(form, "tbOutputFolder").Text)
    End Sub

    <Fact>
    Public Sub BrowseChoosesTheOutputFolderAndCancelKeepsIt()
        ' OK stores the chosen path. The second call picks another folder but cancels, so the text
        ' box must still hold the first one.
        ChooseFolder(folder, "okButton")
        Assert.Equal(folder, Part(Of TextBox)(form, "tbOutputFolder").Text)
        ChooseFolder(Path.GetTempPath(), "cancelButton")
        Assert.Equal(folder, Part(Of TextBox)(form, "tbOutputFolder").Text)
    End Sub

    Private Sub ChooseFolder(ByVal chosen As String, ByVal button As String)
        ' The handler runs against the window whose type name is "DialogForm". From that window,
        ' the part named "owner" is taken as the FolderBrowserDialog. Its SelectedPath is set, and
        ' then the part named by button is clicked.
        ClickAndAnswer(Of Form)(Part(Of Button)(form, "btnBrowseFolder"),
            Sub(f)
                Dim dialog As FolderBrowserDialog = Part(Of FolderBrowserDialog)(f, "owner")
                dialog.SelectedPath = chosen
                Part(Of Button)(dialog, button).PerformClick()
            End Sub, Function(f) f.GetType().Name = "DialogForm")
    End Sub

    <Fact>
    Public Sub AddListsTheDocumentsAndTheClearButtonsEmptyListAndLog()
        ' The list takes both files, including "b.txt". Convert is enabled while the list has
        ' items, and clearing the list disables it again.
        AddDocuments("a.doc", "b.txt")
        Assert.Equal(2, form.lbPPT.Items.Count)
        Assert.True(form.btnConvert2Flash.Enabled)
        form.tbLog.Text = "old"
        form.btnClearLog.PerformClick()
        form.btnClearList.PerformClick()
        Assert.Equal(0, form.lbPPT.Items.Count)
        Assert.False(form.btnConvert2Flash.Enabled)
        Assert.Equal("", form.tbLog.Text)
    End Sub

    <Fact>
    Public Sub ConvertWritesAMovieAndAPagePerDocumentIntoTheOutputFolder()
        AddDocuments("a.doc", "b.txt")
        ' "gone.doc" goes straight into the list and is never written to disk. Its read error is
        ' logged, and the batch still converts the other two files, each into a .swf and an .html.
        form.lbPPT.Items.Add(Path.Combine(folder, "gone.doc"))
        Part(Of CheckBox)(form, "chkOutputFolder").Checked = True
        Part(Of TextBox)(form, "tbOutputFolder").Text = Path.Combine(folder, "out")
        ConvertAndWait()
        Assert.Contains("Written '" & Path.Combine(folder, "out", "a.swf") & "'", form.tbLog.Text)
        Assert.Contains("Error: cannot read '" & Path.Combine(folder, "gone.doc") & "'", form.tbLog.Text)
        Assert.Equal("a.html,a.swf,b.html,b.swf", Outputs())
    End Sub

    <Fact>
    Public Sub SingleFlashOnlyWithDeleteWritesOneMovieAndRemovesTheInputs()
        Dim inputs() As String = AddDocuments("a.doc", "b.txt")
        Part(Of CheckBox)(form, "chkOutputFolder").Checked = True
        Part(Of TextBox)(form, "tbOutputFolder").Text = Path.Combine(folder, "out")
        ' With single output, Flash only and delete-originals all on, the expected result is one
        ' movie named after the first input, "a.swf", with no page, and both inputs gone.
        Part(Of CheckBox)(form, "chkSingle").Checked = True
        Part(Of CheckBox)(form, "chkFlashOnly").Checked = True
        Part(Of CheckBox)(form, "chkDelOrigin").Checked = True
        ConvertAndWait()
        Assert.Equal("a.swf", Outputs())
        Assert.False(inputs.Any(AddressOf File.Exists))
    End Sub

    <Fact>
    Public Sub AMissingConverterIsLoggedAsAnError()
        Dim converter As String = Path.Combine(Application.StartupPath, "Office2Flash.exe")
        ' The converter is moved aside only while adding and clicking. Finally puts it back even
        ' if either step throws, so later tests still find it.
        File.Move(converter, converter & ".away")
        Try
            AddDocuments("a.doc")
            form.btnConvert2Flash.PerformClick()
        Finally
            File.Move(converter & ".away", converter)
        End Try
        ' Nothing is pumped after the click, so the test expects the error line to be in the log
        ' by the time PerformClick returns.
        Assert.StartsWith("ERROR: ", form.tbLog.Text)
    End Sub

End Class
