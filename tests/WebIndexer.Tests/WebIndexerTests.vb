' The web indexer's jobs, through frmMain and DataServices, against the SQL Server stand-in run in this
' process and a small site that the test serves itself. frmMain is never closed: its Closed handler
' ends the process.
Imports System.IO
Imports System.Net

Public Class WebIndexerTests
    Implements IDisposable

    ''' <summary>
    ''' The store and the server are shared by every test in the class, so the constructor clears
    ''' the stored URLs instead of making a new store.
    ''' </summary>
    Private Shared ReadOnly store As New WordStore
    ''' <summary>
    ''' Port 0 lets the server take any free port. The connection string below reads the port back
    ''' from server.Port.
    ''' </summary>
    Private Shared ReadOnly server As TdsServer = StartServer()
    Private ReadOnly validConnection As String = "Data Source=127.0.0.1," & server.Port & ";Initial Catalog=dbWebLex;User ID=indexer;Password=indexer"

    ''' <summary>The product name under which the program keeps its settings (Application.ProductName seen from its own code).</summary>
    Private Shared ReadOnly Product As String = CType(Attribute.GetCustomAttribute(GetType(frmMain).Assembly, GetType(Reflection.AssemblyProductAttribute)), Reflection.AssemblyProductAttribute).Product

    Private Shared Function StartServer() As TdsServer
        Dim started As New TdsServer(store, 0)
        started.Start()
        Return started
    End Function

    Public Sub New()
        ' The saved connection string is overwritten at the start of each test, so a string saved
        ' by an earlier test is never picked up.
        SaveSetting(Product, "Connection", "String", "ÿÿÿÿÿÿÿÿ")
        ' No exclusion list exists unless a test writes one.
        File.Delete(Path.Combine(Application.StartupPath, "Excludes.txt"))
        ' The URLs are cleared while holding a lock on the dictionary itself.
        SyncLock store.Urls
            store.Urls.Clear()
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Forms are hidden, never closed, because frmMain's Closed handler ends the process. The
        ' open forms are copied to a list first so the loop does not walk the live collection.
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            open.Hide()
        Next
    End Sub

    ''' <summary>Makes the form, answering the connection string prompt when one comes; gives the prompts' count.</summary>
    Private Function StartForm(ByVal connection As String, ByRef prompts As Integer) As frmMain
        Dim form As frmMain = Nothing
        Dim asked As Integer = 0
        ' This types the connection into the first text box anywhere on the prompt and presses its
        ' OK button, counting each prompt answered.
        Dim typeConnection As Action(Of Form) =
            Sub(box)
                asked += 1
                Dim boxes As IEnumerable(Of Control) = Descendants(box)
                boxes.OfType(Of TextBox).First().Text = connection
                boxes.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
            End Sub
        Try
            ' The constructor is the trigger, so the prompt is answered from inside its own dialog
            ' loop. The filter skips frmMain and message boxes, which leaves warnings for
            ' AnswerMessageBox.
            FormDriver.Answer(Of Form)(Sub() form = New frmMain, typeConnection, Function(f) Not TypeOf f Is frmMain AndAlso f.GetType().Name <> "MessageBoxForm")
        Catch ex As Exception When form IsNot Nothing AndAlso asked = 0
            ' no prompt came
        End Try
        prompts = asked
        form.Show()
        Return form
    End Function

    Private Shared Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        ' The search goes depth first with each parent before its children, so First finds the
        ' outermost text box and button in control order.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    <Fact>
    Public Sub AValidConnectionStringIsAskedForOnceAndEnablesIndexing()
        Dim prompts As Integer
        Dim form As frmMain = StartForm(validConnection, prompts)
        Assert.Equal(1, prompts)
        Assert.True(form.btnStartIndexing.Enabled)
        ' A string that connected is saved, so the second start asks for nothing.
        form = StartForm(validConnection, prompts)
        Assert.Equal(0, prompts)
        Assert.True(form.btnStartIndexing.Enabled)
    End Sub

    <Fact>
    Public Sub AStringThatCannotConnectWarnsDisablesIndexingAndIsAskedForAgain()
        ' The warning box is armed before the form is made because the failed connection is
        ' reported while the constructor runs. Port 1 with a 2 s timeout cannot connect.
        Dim warning As List(Of String) = AnswerMessageBox()
        Dim prompts As Integer
        Dim form As frmMain = StartForm("Data Source=127.0.0.1,1;Initial Catalog=dbWebLex;User ID=a;Password=b;Connect Timeout=2", prompts)
        Assert.Equal({"Connection string appears to be invalid"}, warning)
        Assert.False(form.btnStartIndexing.Enabled)
        AnswerMessageBox()
        ' A string that could not connect was not saved, so the next start prompts again.
        StartForm("Data Source=127.0.0.1,1;Connect Timeout=2", prompts)
        Assert.Equal(1, prompts)
        Dim saved As String = "Data Source=127.0.0.1,1;Initial Catalog=dbWebLex;User ID=a;Password=b;Connect Timeout=2"
        ' A string already in the settings is used without a prompt even though it cannot connect,
        ' and it stays saved.
        SaveSetting(Product, "Connection", "String", saved)
        AnswerMessageBox()
        StartForm(saved, prompts)
        Assert.Equal(0, prompts)
        Assert.Equal(saved, GetSetting(Product, "Connection", "String"))
    End Sub

    <Fact>
    Public Sub IndexContentStoresLongTextInPiecesAndWasIndexedAnswersFromTheStore()
        SaveSetting(Product, "Connection", "String", validConnection)
        Dim data As New DataServices
        ' "alpha-beta" 1000 times with single spaces makes 10,999 characters; the hyphen splits
        ' each copy into two words, so each word is counted 1000 times.
        data.IndexContent("Long", "http://site/long", String.Join(" ", Enumerable.Repeat("alpha-beta", 1000)))
        Assert.Equal(1000, store.Urls("http://site/long").Words("alpha"))
        Assert.Equal(1000, store.Urls("http://site/long").Words("beta"))
        ' WasIndexed is true only for a known URL indexed after the given date: true for
        ' yesterday, false for tomorrow and for an unknown URL.
        Assert.True(data.WasIndexed("http://site/long", Date.Now.AddDays(-1)))
        Assert.False(data.WasIndexed("http://site/long", Date.Now.AddDays(1)))
        Assert.False(data.WasIndexed("http://site/unknown", Date.Now.AddDays(-1)))
    End Sub

    <Fact>
    Public Sub ClosingKeepsTheOpeningUrlForTheNextStart()
        SaveSetting(Product, "Connection", "String", validConnection)
        Dim prompts As Integer
        Dim form As frmMain = StartForm(validConnection, prompts)
        form.txtOpeningURL.Text = "http://127.0.0.1/kept"
        ' OnClosing is called directly to run the form's closing work without Close, which would
        ' fire Closed and end the process.
        GetType(Form).GetMethod("OnClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {New ComponentModel.CancelEventArgs})
        Assert.Equal("http://127.0.0.1/kept", StartForm(validConnection, prompts).txtOpeningURL.Text)
    End Sub

    ''' <summary>Serves index.html (linking a.html, b.html, a missing page and a picture), a.html, b.html and pic.png, all dated 2020.</summary>
    Private Shared Function ServeSite(ByRef root As String) As HttpListener
        ' The probe listener borrows a free loopback port and is stopped at once so that
        ' HttpListener can take the port.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        root = "http://127.0.0.1:" & port & "/"
        Dim pages As New Dictionary(Of String, String) From {
            {"/index.html", "<html><head><title>Home</title></head><body>welcome home <a href=""a.html"">A</a> <a href=""/b.html"">B</a> <a href=""missing.html"">M</a> <a href=""pic.png"">P</a></body></html>"},
            {"/a.html", "<html><head><title>Apples</title></head><body>apples grow <a href=""index.html"">home</a></body></html>"},
            {"/b.html", "<html><head><title>Bees</title></head><body>bees buzz</body></html>"},
            {"/pic.png", "pixels of a picture"}}
        Dim site As New HttpListener
        site.Prefixes.Add(root)
        site.Start()
        Dim serving As New Threading.Thread(
            Sub()
                Try
                    Do
                        Dim context As HttpListenerContext = site.GetContext()
                        Dim page As String = Nothing
                        ' Unknown paths get 404 with the body "not found"; missing.html is meant
                        ' to hit this.
                        context.Response.StatusCode = If(pages.TryGetValue(context.Request.Url.AbsolutePath, page), 200, 404)
                        ' Every response is dated the same 2020 time, whatever the page.
                        context.Response.Headers.Add("Last-Modified", "Wed, 01 Jan 2020 00:00:00 GMT")
                        Dim body() As Byte = Text.Encoding.UTF8.GetBytes(If(page, "not found"))
                        context.Response.ContentType = If(context.Request.Url.AbsolutePath.EndsWith(".png"), "image/png", "text/html; charset=utf-8")
                        context.Response.OutputStream.Write(body, 0, body.Length)
                        ' The loop ends when site.Stop makes GetContext throw. The exception is
                        ' swallowed, and the thread is a background thread, so it never keeps the
                        ' process alive.
                        context.Response.Close()
                    Loop
                Catch ex As Exception
                End Try
            End Sub) With {.IsBackground = True}
        serving.Start()
        Return site
    End Function

    Private Function Index(ByVal openingUrl As String) As frmMain
        SaveSetting(Product, "Connection", "String", validConnection)
        Dim prompts As Integer
        Dim form As frmMain = StartForm(validConnection, prompts)
        form.txtOpeningURL.Text = openingUrl
        ' Start Indexing ends with a message box. ClickAndAnswer returns only after the click
        ' handler does, so the crawl has finished when Index returns.
        ClickAndAnswer(Of Form)(form.btnStartIndexing, Sub(box) box.Close(), Function(f) f.GetType().Name = "MessageBoxForm")
        Return form
    End Function

    <Fact>
    Public Sub StartIndexingCrawlsTheSiteIntoTheTreeAndTheDatabase()
        ' A file: URL fails, the footer reports it, and nothing is stored.
        Assert.Equal("Failed file:///etc/hostname", Index("file:///etc/hostname").stsFooter.Panels(0).Text)
        Assert.Equal(0, store.Urls.Count)
        Dim root As String = Nothing
        Using site As HttpListener = ServeSite(root)
            Dim form As frmMain = Index(root & "index.html")
            Dim home As TreeNode = form.tvProgress.Nodes(0)
            Assert.Equal(root & "index.html", home.Text)
            Assert.Equal(Color.Green, home.ForeColor)
            ' Child nodes follow the order of the links in index.html; only the 404 page is red.
            Assert.Equal({"a.html Green", "b.html Green", "missing.html Red", "pic.png Green"}, home.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text.Substring(root.Length) & " " & n.ForeColor.Name))
            ' The text box shows the text of the last page crawled, b.html.
            Assert.Equal("bees buzz", form.txtText.Text)
            Assert.Equal(3, store.Urls.Count)
            Assert.Equal(1, store.Urls(root & "a.html").Words("apples"))
            Dim indexedAt As Date = store.Urls(root & "b.html").IndexedDate

            ' The second crawl of the same site must leave b.html's indexed date alone, since
            ' nothing is indexed again.
            Index(root & "index.html")
            Assert.Equal(indexedAt, store.Urls(root & "b.html").IndexedDate)

            store.Urls.Clear()
            ' The exclusion file has a "#" line and the prefix root & "b", which keeps b.html out
            ' while a.html is still indexed.
            File.WriteAllLines(Path.Combine(Application.StartupPath, "Excludes.txt"), {"# kept out", root & "b"})
            Index(root & "index.html")
            Assert.False(store.Urls.ContainsKey(root & "b.html"))
            Assert.True(store.Urls.ContainsKey(root & "a.html"))
            ' Stopping the listener ends the serving thread's loop before the Using disposes it.
            site.Stop()
        End Using
    End Sub

End Class
