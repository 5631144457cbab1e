' Stand-in for the crawler library (Charlotte) that the web indexer imports, with the members frmMain
' uses. It crawls over HTTP for real: from the start URL, level by level up to MaxLevel, each URL
' fetched once. A page's links are followed unless the NewPage handler sets NoFollow or the page's
' robots meta tag says nofollow; a link is taken only when it starts with one of the includes (where
' there are any) and with none of the excludes. A response that is not text/html is not a page: it
' is neither handed to NewPage nor searched for links. Events are raised on the caller's thread, and
' CrawlURL returns once the crawl has ended.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Namespace Global.Charlotte

    ''' <summary>A fetched page: its text without markup, title, date and robots flags.</summary>
    Public Class HTMLPage
        Public Property URL As String
        Public Property Title As String = ""
        Public Property Text As String = ""
        ''' <summary>The Last-Modified header, else the time of fetching.</summary>
        Public Property LastModified As Date
        Public Property NoIndex As Boolean
        Friend Property NoFollow As Boolean
        Friend ReadOnly Property Links As New List(Of String)

        Private Shared ReadOnly TitlePattern As New Regex("<title[^>]*>(.*?)</title>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly RobotsPattern As New Regex("<meta\s[^>]*name\s*=\s*[""']?robots[""']?[^>]*>", RegexOptions.IgnoreCase)
        Private Shared ReadOnly LinkPattern As New Regex("<a\s[^>]*href\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+))", RegexOptions.IgnoreCase)
        Private Shared ReadOnly HiddenPattern As New Regex("<(script|style|head)[^>]*>.*?</\1\s*>|<!--.*?-->", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Public Sub New(ByVal url As String, ByVal html As String, ByVal lastModified As Date)
            Me.URL = url
            Me.LastModified = lastModified
            Dim title As Match = TitlePattern.Match(html)
            If title.Success Then Me.Title = WebUtility.HtmlDecode(title.Groups(1).Value).Trim()
            For Each robots As Match In RobotsPattern.Matches(html)
                Dim content As String = robots.Value.ToLowerInvariant()
                If content.Contains("noindex") OrElse content.Contains("""none""") Then NoIndex = True
                If content.Contains("nofollow") OrElse content.Contains("""none""") Then NoFollow = True
            Next
            Dim body As String = Regex.Replace(HiddenPattern.Replace(html, " "), "<[^>]*>", " ")
            Text = Regex.Replace(WebUtility.HtmlDecode(body), "\s+", " ").Trim()
            Dim base As New Uri(url)
            For Each link As Match In LinkPattern.Matches(html)
                Dim href As String = WebUtility.HtmlDecode(link.Groups(1).Value & link.Groups(2).Value & link.Groups(3).Value)
                Dim target As Uri = Nothing
                If Uri.TryCreate(base, href, target) AndAlso (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) Then
                    Dim absolute As String = target.GetLeftPart(UriPartial.Query)
                    If Not Links.Contains(absolute) Then Links.Add(absolute)
                End If
            Next
        End Sub
    End Class

    Public Class WebCrawler
        Implements IDisposable

        Private includes() As String
        Private excludes() As String
        Private disposed As Boolean

        ''' <summary>How many levels of links below the start page are crawled.</summary>
        Public Property MaxLevel As Integer = 2

        Public Event LoadStatus(ByVal URL As String, ByVal Description As String)
        Public Event Queuing(ByVal URL As String, ByVal Level As Integer, ByVal HRefs() As String)
        Public Event NewPage(ByVal URL As String, ByVal Page As HTMLPage, ByVal Level As Integer, ByRef NoFollow As Boolean)
        Public Event LoadProgress(ByVal URL As String, ByVal Maximum As Long, ByVal Value As Long)
        Public Event PageComplete(ByVal URL As String, ByVal ReturnCode As Integer)

        ''' <summary>URL beginnings a link must start with one of; Nothing for any.</summary>
        Public Sub SetIncludes(ByVal lines() As String)
            includes = lines
        End Sub

        ''' <summary>URL beginnings that keep a link out; Nothing for none.</summary>
        Public Sub SetExcludes(ByVal lines() As String)
            excludes = lines
        End Sub

        Private Function Taken(ByVal url As String) As Boolean
            If includes IsNot Nothing AndAlso includes.Length > 0 AndAlso Not includes.Any(Function(i) url.StartsWith(i, StringComparison.OrdinalIgnoreCase)) Then Return False
            Return excludes Is Nothing OrElse Not excludes.Any(Function(x) url.StartsWith(x, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Crawls from the URL to the end, level by level.</summary>
        Public Sub CrawlURL(ByVal url As String)
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {url}
            Dim level As New List(Of String) From {url}
            Dim depth As Integer = 0
            While level.Count > 0 AndAlso Not disposed
                Dim nextLevel As New List(Of String)
                For Each pageUrl As String In level
                    If disposed Then Exit For
                    Dim returnCode As Integer
                    Dim page As HTMLPage = Fetch(pageUrl, returnCode)
                    If page IsNot Nothing Then
                        Dim noFollow As Boolean = False
                        RaiseEvent NewPage(pageUrl, page, depth, noFollow)
                        If Not noFollow AndAlso Not page.NoFollow AndAlso depth < MaxLevel Then
                            Dim hrefs() As String = page.Links.Where(Function(l) Taken(l) AndAlso seen.Add(l)).ToArray()
                            If hrefs.Length > 0 Then
                                RaiseEvent Queuing(pageUrl, depth + 1, hrefs)
                                nextLevel.AddRange(hrefs)
                            End If
                        End If
                    End If
                    RaiseEvent PageComplete(pageUrl, returnCode)
                Next
                level = nextLevel
                depth += 1
            End While
        End Sub

        ''' <summary>Fetches a page (Nothing when it failed or is not HTML); returnCode is 0 when fetched, else the HTTP status or -1 (also for a URL that is not HTTP).</summary>
        Private Function Fetch(ByVal url As String, ByRef returnCode As Integer) As HTMLPage
            RaiseEvent LoadStatus(url, "Loading")
            Try
                Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                request.Timeout = 30000
                Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse), body As Stream = response.GetResponseStream()
                    Dim content As New MemoryStream
                    Dim buffer(8191) As Byte
                    Do
                        Dim got As Integer = body.Read(buffer, 0, buffer.Length)
                        If got = 0 Then Exit Do
                        content.Write(buffer, 0, got)
                        RaiseEvent LoadProgress(url, response.ContentLength, content.Length)
                    Loop
                    RaiseEvent LoadProgress(url, content.Length, content.Length)
                    Dim modified As Date = If(response.Headers("Last-Modified") Is Nothing, Date.Now, response.LastModified)
                    Dim charset As String = response.CharacterSet
                    Dim encoding As Text.Encoding = Text.Encoding.UTF8
                    Try
                        If Not String.IsNullOrEmpty(charset) Then encoding = Text.Encoding.GetEncoding(charset)
                    Catch ex As ArgumentException
                    End Try
                    returnCode = 0
                    RaiseEvent LoadStatus(url, "Loaded")
                    ' A response that is not HTML (a picture, a binary file) is no page.
                    If Not response.ContentType.StartsWith("text/html", StringComparison.OrdinalIgnoreCase) Then Return Nothing
                    Return New HTMLPage(url, encoding.GetString(content.ToArray()), modified)
                End Using
            Catch ex As WebException
                Dim failed As HttpWebResponse = TryCast(ex.Response, HttpWebResponse)
                returnCode = If(failed Is Nothing, -1, CInt(failed.StatusCode))
            Catch ex As Exception When TypeOf ex Is UriFormatException OrElse TypeOf ex Is NotSupportedException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is InvalidCastException
                returnCode = -1
            End Try
            RaiseEvent LoadStatus(url, "Failed")
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            disposed = True
        End Sub

    End Class

End Namespace
