' Drives a web crawler from a start URL, shows the discovered links in a tree, and indexes each
' fetched page through a data service. On load it disables indexing if the data service is not
' connected. Otherwise it restores the last start URL from saved settings and hands the crawler
' include and exclude lists read from text files. Crawler events then update the tree (blue when
' queued, green for return code 0, red for any other code), the status panel, the page text box
' and the progress bar. Closing saves the URL box and disposes the crawler.
Imports System.ComponentModel
Imports System.IO
Imports Charlotte

Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Declared WithEvents so that the m_wcSpider_* handlers below receive the crawler's events.
    ''' </summary>
    Private WithEvents m_wcSpider As New WebCrawler

    'Resizing variables
    Private m_sngTVWidthDiff, m_sngTVHeightDIff As Single
    ''' <summary>
    ''' Offsets between control edges and the form size, recorded once by SetResizeVars and
    ''' re-applied on every resize.
    ''' </summary>
    Private m_sngTextLeftDiff, m_sngTextWidthDiff, m_sngTextHeightDiff As Single
    Private m_sngBtnTopDiff, m_sngPBTopDiff, m_sngPBLeftDiff As Single

    Private m_dsWebLex As New DataServices

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strIncludesFile, strExcludesFile As String

        ' Exiting here leaves the crawler without include or exclude lists and keeps the button
        ' disabled, so no crawl can start.
        If Not m_dsWebLex.Connected Then

            btnStartIndexing.Enabled = False
            Exit Sub

        End If

        ' The saved value is keyed by form name and control name, and the BBC address is used only
        ' when nothing has been saved yet.
        txtOpeningURL.Text = GetSetting(Application.ProductName, Me.Name, txtOpeningURL.Name, "http://www.bbc.co.uk")

        strIncludesFile = Application.StartupPath & "\Includes.txt"
        strExcludesFile = Application.StartupPath & "\Excludes.txt"

        ' Any Nothing returned for a missing file is passed to the crawler unchanged.
        m_wcSpider.SetIncludes(LoadArrayFromFile(strIncludesFile))
        m_wcSpider.SetExcludes(LoadArrayFromFile(strExcludesFile))

    End Sub

    ''' <summary>
    ''' Reads one entry per line, trims it, and skips blank lines and lines starting with '#'. If
    ''' the file is missing, or holds no kept lines, the array is never dimensioned and Nothing is
    ''' returned.
    ''' </summary>
    Private Function LoadArrayFromFile(ByVal strFileName As String) As String()

        Dim filInput As New FileInfo(strFileName), intFileNum, intCount As Integer, strLine As Object
        Dim strReturn() As String

        If filInput.Exists Then

            intFileNum = FreeFile()
            FileOpen(intFileNum, strFileName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            intCount = 0

            Do Until EOF(intFileNum)

                strLine = Trim(LineInput(intFileNum))
                If strLine <> "" And Microsoft.VisualBasic.Left(CType(strLine, String), 1) <> "#" Then

                    ' Grows the array by one for each kept line. Setting intCount to the new
                    ' length gives the next free index: after the first kept line, Length is 1, so
                    ' the next line goes to index 1.
                    ReDim Preserve strReturn(intCount)
                    strReturn(intCount) = CType(strLine, String)
                    intCount = strReturn.Length

                End If

            Loop

            FileClose(intFileNum)

            LoadArrayFromFile = strReturn

        Else

            LoadArrayFromFile = Nothing

            Exit Function

        End If

    End Function

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' The static flag means the offsets are captured only from the layout as it stands at the
        ' first resize.
        Static blnVarsSet As Boolean

        If Not blnVarsSet Then

            blnVarsSet = True
            SetResizeVars()

        End If

        'Set size of TreeView
        tvProgress.Width = CInt(Me.Width / 2 - m_sngTVWidthDiff)
        tvProgress.Height = CInt(Me.Height - m_sngTVHeightDIff)

        'Set size of TextBox
        txtText.Left = CInt(Me.Width / 2 + m_sngTextLeftDiff)
        txtText.Width = CInt(Me.Width / 2 - m_sngTextWidthDiff)
        txtText.Height = CInt(Me.Height - m_sngTextHeightDiff)

        'Set position of Start Indexing Button
        btnStartIndexing.Top = CInt(Me.Height - m_sngBtnTopDiff)

        'Set position of Progress Bar
        pbLoadProgress.Top = CInt(Me.Height - m_sngPBTopDiff)
        pbLoadProgress.Left = CInt(Me.Width - m_sngPBLeftDiff)

    End Sub

    Private Sub btnStartIndexing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartIndexing.Click

        Cursor.Current = Cursors.AppStarting
        ' Nothing in this form enables the button again, so each run of the form allows one crawl;
        ' "Done" shows once CrawlURL returns.
        btnStartIndexing.Enabled = False
        m_wcSpider.CrawlURL(txtOpeningURL.Text)
        MessageBox.Show("Done")
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        SaveSetting(Application.ProductName, Me.Name, txtOpeningURL.Name, txtOpeningURL.Text)

        m_wcSpider.Dispose()

    End Sub

    Private Sub SetResizeVars()

        'TreeView resizing variables
        m_sngTVWidthDiff = Me.Width / 2 - tvProgress.Width
        m_sngTVHeightDIff = Me.Height - tvProgress.Height

        'Set size of TextBox
        m_sngTextWidthDiff = Me.Width / 2 - txtText.Width
        m_sngTextLeftDiff = txtText.Left - Me.Width / 2
        m_sngTextHeightDiff = Me.Height - txtText.Height

        'Start Indexing resizing variables
        m_sngBtnTopDiff = Me.Height - btnStartIndexing.Top

        m_sngPBTopDiff = Me.Height - pbLoadProgress.Top
        m_sngPBLeftDiff = Me.Width - pbLoadProgress.Left

    End Sub

    ''' <summary>
    ''' Returns the first node anywhere in the tree whose text equals the URL, or adds a new blue
    ''' root node for it.
    ''' </summary>
    Private Function SetParentNode(ByVal tvSet As TreeView, ByVal strURL As String) As TreeNode

        Dim nodSet As TreeNode

        nodSet = FindNodeByValue(tvSet, strURL)

        If nodSet Is Nothing Then

            nodSet = tvSet.Nodes.Add(strURL)
            nodSet.ForeColor = Color.Blue

        End If

        Return nodSet

    End Function

    ''' <summary>
    ''' Searches depth first through the Nodes of either a TreeView or a TreeNode, reached
    ''' late-bound through Object. Returns the first node whose text matches, or Nothing.
    ''' </summary>
    Private Function FindNodeByValue(ByRef nodParent As Object, ByVal strValue As String) As TreeNode

        Dim nodFind As TreeNode

        For Each nodFind In nodParent.Nodes

            If nodFind.Text = strValue Then

                FindNodeByValue = nodFind
                Exit Function

            Else

                ' The recursive result becomes the return value, and the loop carries on only
                ' while it is Nothing.
                FindNodeByValue = FindNodeByValue(nodFind, strValue)

                If Not FindNodeByValue Is Nothing Then Exit Function

            End If

        Next

    End Function

    ''' <summary>
    ''' End stops the whole process once the form has closed.
    ''' </summary>
    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        End

    End Sub


    Private Sub m_wcSpider_LoadStatus(ByVal URL As String, ByVal Description As String) Handles m_wcSpider.LoadStatus

        Try

            stsFooter.Panels(0).Text = Description & " " & URL

        Catch
        End Try

    End Sub

    Private Sub m_wcSpider_Queuing(ByVal URL As String, ByVal Level As Integer, ByVal HRefs() As String) Handles m_wcSpider.Queuing

        Dim intCount As Integer, nodParent As Object, nodTreeNode As TreeNode

        ' Links from levels deeper than MaxLevel go at the tree's root instead of under the page's
        ' node.
        If Level > m_wcSpider.MaxLevel Then

            nodParent = tvProgress

        Else

            nodParent = SetParentNode(tvProgress, URL)

        End If

        ' Every href is added as a new child, so one URL can appear in several places in the tree.
        For intCount = 0 To HRefs.Length - 1

            nodTreeNode = CType(nodParent.Nodes.Add(HRefs(intCount)), TreeNode)
            nodTreeNode.ForeColor = Color.Blue

        Next

    End Sub

    Private Sub m_wcSpider_PageComplete(ByVal URL As String, ByVal ReturnCode As Integer) Handles m_wcSpider.PageComplete

        ' Only the first node found with this text is coloured; any other copies of the URL stay
        ' blue.
        Dim nodURL As TreeNode = FindNodeByValue(tvProgress, URL)

        If Not nodURL Is Nothing Then

            If ReturnCode = 0 Then

                nodURL.ForeColor = Color.Green

            Else

                nodURL.ForeColor = Color.Red

            End If

        End If

        ' Writes the last finished URL into the start box, which is then saved on closing.
        txtOpeningURL.Text = URL

    End Sub

    Private Sub m_wcSpider_NewPage(ByVal URL As String, ByVal Page As Charlotte.HTMLPage, ByVal Level As Integer, ByRef NoFollow As Boolean) Handles m_wcSpider.NewPage

        Try

            txtText.Text = Page.Text
            ' If the data service reports that the page is already indexed for this modification
            ' date, setting the ByRef NoFollow flag tells the crawler not to follow the page's
            ' links.
            If m_dsWebLex.WasIndexed(URL, CType(Page.LastModified, Date)) Then

                NoFollow = True
                Exit Sub

            ElseIf Not Page.NoIndex Then

                ' A page marked NoIndex is not indexed, but its links are still followed.
                stsFooter.Panels(0).Text = "Indexing: " & URL
                m_dsWebLex.IndexContent(Page.Title, Page.URL, Page.Text)

            End If

        Catch
        End Try

    End Sub

    Private Sub m_wcSpider_LoadProgress(ByVal URL As String, ByVal Maximum As Long, ByVal Value As Long) Handles m_wcSpider.LoadProgress

        Dim intMax, intValue As Integer

        Try

            ' Int truncates the value. A size above the Integer range makes CInt throw, and the
            ' Catch then leaves the bar as it was.
            intMax = CInt(Int(Maximum))
            intValue = CInt(Int(Value))

            ' A negative value or a finished load, such as 500 of 500, resets the bar to empty.
            If intMax < 0 Or intValue < 0 Or intMax = intValue Then

                intMax = 0
                intValue = 0

            End If

            pbLoadProgress.Value = 0
            pbLoadProgress.Maximum = intMax
            pbLoadProgress.Minimum = 0
            pbLoadProgress.Value = intValue

        Catch
        End Try

        ' Runs outside the Try so the form can repaint and handle input while the crawl runs, even
        ' after a failed update.
        Application.DoEvents()

    End Sub

End Class
