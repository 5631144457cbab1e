' The document to .xap program's jobs, driven through FormMain on the SDK stand-in.
Imports System.IO
Imports System.IO.Compression

Public Class XapConverterTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of this class for each test, so each test starts with a fresh
    ''' FormMain and its own folder.
    ''' </summary>
    Private ReadOnly form As New FormMain
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "xap-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        Directory.Delete(folder, True)
    End Sub

    Private Function Browse(ByVal name As String) As String
        Dim document As String = Path.Combine(folder, name)
        ' The document only needs to exist and to have the right extension; its content is just
        ' "slides".
        File.WriteAllText(document, "slides")
        ClickAndChooseFiles(Part(Of Button)(form, "btnInput"), document)
        Return document
    End Function

    ''' <summary>
    ''' The content panel is disabled while a conversion runs. This waits, pumping 100 ms at a time,
    ''' for it to be enabled again, for at most 20 seconds.
    ''' </summary>
    Private Sub ConvertAndWait()
        Part(Of Button)(form, "btnConvert").PerformClick()
        Dim until As Date = Now.AddSeconds(20)
        Do
            Pump()
        Loop Until Part(Of Panel)(form, "pnlContent").Enabled OrElse Now > until
    End Sub

    <Fact>
    Public Sub StartShowsTheVersionAndTheEvaluationLicence()
        Assert.Matches("\. Version: .+$", form.Text)
        Assert.Equal("Current License Info: Unlicensed evaluation edition", Part(Of Label)(form, "lblLicenseInfo").Text)
    End Sub

    <Fact>
    Public Sub BrowseOpensADocumentAndRefusesAnythingElse()
        Browse("talk.pptx")
        Assert.Equal("Document 'talk.pptx' opened.", Part(Of ToolStripStatusLabel)(form, "lblStatus").Text)
        ' Opening a document proposes an output in the same folder with the same base name and a
        ' .xap extension.
        Assert.Equal(Path.Combine(folder, "talk.xap"), Part(Of TextBox)(form, "tbOutput").Text)
        Assert.True(Part(Of Button)(form, "btnConvert").Enabled)
        ' The box is armed before the refused file is browsed, and its one message must also be
        ' the status text.
        Dim shown As List(Of String) = AnswerMessageBox()
        Browse("notes.txt")
        Assert.StartsWith("Error: ", Assert.Single(shown))
        Assert.Equal(shown(0), Part(Of ToolStripStatusLabel)(form, "lblStatus").Text)
        ' A refused file leaves the earlier output path in place, so converting still writes
        ' talk.xap.
        Assert.Equal(Path.Combine(folder, "talk.xap"), Part(Of TextBox)(form, "tbOutput").Text)
        ConvertAndWait()
        Assert.True(File.Exists(Path.Combine(folder, "talk.xap")))
    End Sub

    <Fact>
    Public Sub OutputChoosesAnotherPath()
        Browse("talk.pptx")
        Dim chosen As String = Path.Combine(folder, "other.xap")
        ClickAndChooseFiles(Part(Of Button)(form, "btnOutput"), chosen)
        Assert.Equal(chosen, Part(Of TextBox)(form, "tbOutput").Text)
    End Sub

    <Fact>
    Public Sub ConvertWritesThePackageWithTheChosenCompanions()
        Browse("talk.pptx")
        Part(Of CheckBox)(form, "chkGenerateHTML").Checked = True
        Part(Of CheckBox)(form, "chkGenerateEXE").Checked = True
        ConvertAndWait()
        Dim xap As String = Path.Combine(folder, "talk.xap")
        Assert.Equal("Silverlight generated succesfully as '" & xap & "'.", Part(Of ToolStripStatusLabel)(form, "lblStatus").Text)
        Using archive As ZipArchive = ZipFile.OpenRead(xap)
            ' The package holds exactly the document and then the manifest, in that order.
            Assert.Equal({"talk.pptx", "AppManifest.xaml"}, archive.Entries.Select(Function(e) e.FullName))
        End Using
        ' Each chosen companion is written beside the package with the same base name.
        Assert.True(File.Exists(Path.ChangeExtension(xap, ".html")) AndAlso File.Exists(Path.ChangeExtension(xap, ".exe")))
        Assert.True(Part(Of Button)(form, "btnRunHtml").Enabled And Part(Of Button)(form, "btnRunExe").Enabled And Part(Of Button)(form, "btnOpenOutputFolder").Enabled)
        ' Converting again without HTML must disable Run HTML, so the buttons follow the latest
        ' conversion.
        Part(Of CheckBox)(form, "chkGenerateHTML").Checked = False
        ConvertAndWait()
        Assert.False(Part(Of Button)(form, "btnRunHtml").Enabled)
    End Sub

    <Fact>
    Public Sub AMissingOutputFolderIsCreatedOnlyWhenAllowed()
        Browse("talk.pptx")
        ' The chosen output sits in a subfolder, "new", that does not exist yet.
        ClickAndChooseFiles(Part(Of Button)(form, "btnOutput"), Path.Combine(folder, "new", "talk.xap"))
        Part(Of CheckBox)(form, "chkCreateOutputDirectory").Checked = False
        ' With folder creation off, the conversion must show exactly one error box; with it on,
        ' the second attempt makes the folder and the package.
        Dim shown As List(Of String) = AnswerMessageBox()
        ConvertAndWait()
        Assert.StartsWith("Error: ", Assert.Single(shown))
        Part(Of CheckBox)(form, "chkCreateOutputDirectory").Checked = True
        ConvertAndWait()
        Assert.True(File.Exists(Path.Combine(folder, "new", "talk.xap")))
    End Sub

    <Fact>
    Public Sub ApplyLicenseKeyNeedsAKeyAndEveryKeyIsRefused()
        Part(Of TabControl)(form, "tabControl").SelectedIndex = 1
        ' A key of spaces only must keep Activate disabled, while any other text enables it.
        Part(Of TextBox)(form, "tbLicenseKey").Text = "   "
        Assert.False(Part(Of Button)(form, "btnLicenseActivate").Enabled)
        Part(Of TextBox)(form, "tbLicenseKey").Text = "ABCD-1234"
        Assert.True(Part(Of Button)(form, "btnLicenseActivate").Enabled)
        Dim shown As List(Of String) = AnswerMessageBox()
        Part(Of Button)(form, "btnLicenseActivate").PerformClick()
        ' Even a well-formed key is refused, and the licence label keeps the evaluation text.
        Assert.Contains("not accepted", Assert.Single(shown))
        Assert.Equal("Current License Info: Unlicensed evaluation edition", Part(Of Label)(form, "lblLicenseInfo").Text)
    End Sub

End Class
