' The bundle manager's jobs, driven through MainForm's default instance and the dialogs it opens.
Public Class BundleManagerTests

    Private Shared ReadOnly Property Main As MainForm
        Get
            ' The My.Forms default instance is shared by every test in the class. Once it has been
            ' closed and disposed, reading it gives a fresh MainForm, which is then shown.
            Dim form As MainForm = Global.VB.NET.My.MyProject.Forms.MainForm
            If Not form.Visible Then form.Show()
            Return form
        End Get
    End Property

    Public Sub New()
        ' Every bundle is removed before each test. The tests then expect the first added bundle
        ' to be "Complex Bundle 1".
        Main.DelAll.PerformClick()
    End Sub

    Private Shared Sub AddPort(ByVal d As FormAddBundle, ByVal side As String, ByVal port As String, ByVal type As String, Optional ByVal main As Boolean = False)
        ' Any side other than "In" uses the Out controls. A type outside Real, Virtual and Shared
        ' gives index -1, and the array access throws.
        Dim isIn As Boolean = (side = "In")
        CType(If(isIn, d.InPortsCombo, d.OutPortsCombo), ComboBox).SelectedItem = port
        Dim options() As RadioButton = If(isIn, {d.InOptionReal, d.InOptionVirtual, d.InOptionShared}, {d.OutOptionReal, d.OutOptionVirtual, d.OutOptionShared})
        options(Array.IndexOf({"Real", "Virtual", "Shared"}, type)).Checked = True
        CType(If(isIn, d.InAddButton, d.OutAddButton), Button).PerformClick()
        If main Then
            ' Set-main acts on the focused list item, so the added port is focused first.
            ' FindItemWithText returns Nothing for a port that is not listed, and that would throw
            ' here.
            CType(If(isIn, d.InPortsListView, d.OutPortsListView), ListView).FindItemWithText(port).Focused = True
            CType(If(isIn, d.InSetMainButton, d.OutSetMainButton), Button).PerformClick()
        End If
    End Sub

    ''' <summary>COM5 virtual and main on IN, COM6 shared and (unless realPort is "") COM7 real on OUT.</summary>
    Private Shared Sub AddSampleBundle(Optional ByVal realPort As String = "COM7")
        ' After OK, the tree is expected to show COM5 as "VirtualMain", COM6 as "Shared" and COM7
        ' as "RealFailed".
        ClickAndAnswer(Of FormAddBundle)(Main.Add,
            Sub(d)
                AddPort(d, "In", "COM5", "Virtual", True)
                AddPort(d, "Out", "COM6", "Shared")
                If realPort <> "" Then AddPort(d, "Out", realPort, "Real")
                d.Ok.PerformClick()
            End Sub)
    End Sub

    Private Shared Function Node(ByVal name As String) As TreeNode
        ' Nodes.Find matches the node Name key, not Text, and searches all levels. The tests
        ' therefore expect keys shaped like "Complex Bundle 1\OUT\COM6". Nothing is returned when
        ' no node matches.
        Dim found() As TreeNode = Main.MainTreeView.Nodes.Find(name, True)
        Return If(found.Length = 0, Nothing, found(0))
    End Function

    Private Shared Function Select_(ByVal name As String) As TreeNode
        ' The trailing underscore is needed because Select is a VB keyword. Passing an unknown
        ' name sets the selection to Nothing.
        Main.MainTreeView.SelectedNode = Node(name)
        Return Main.MainTreeView.SelectedNode
    End Function

    ''' <summary>
    ''' Joined with "|". The asserts below expect the log to hold only the entries written by the
    ''' most recent action.
    ''' </summary>
    Private Shared Function Log() As String
        Return String.Join("|", Main.log.Items.Cast(Of Object)())
    End Function

    <Fact>
    Public Sub StartShowsBundlesAndEnablesPortButtonsForRealAndSharedPortsOnly()
        AddSampleBundle()
        Main.RefreshBtn.PerformClick()
        Dim bundle As TreeNode = Node("Complex Bundle 1")
        Assert.Equal({"IN", "OUT"}, bundle.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal("VirtualMain", Node("Complex Bundle 1\IN\COM5").ImageKey)
        Assert.Equal("Shared", Node("Complex Bundle 1\OUT\COM6").ImageKey)
        Assert.Equal("RealFailed", Node("Complex Bundle 1\OUT\COM7").ImageKey)
        ' With no port selected, both port buttons are off. A virtual port keeps both off, a real
        ' port enables only Settings, and a shared port enables both.
        Assert.False(Main.PortSettings.Enabled Or Main.Share.Enabled)
        Select_("Complex Bundle 1\IN\COM5")
        Assert.False(Main.PortSettings.Enabled Or Main.Share.Enabled)
        Select_("Complex Bundle 1\OUT\COM7")
        Assert.True(Main.PortSettings.Enabled And Not Main.Share.Enabled)
        Select_("Complex Bundle 1\OUT\COM6")
        Assert.True(Main.PortSettings.Enabled And Main.Share.Enabled)
        ' Adding another bundle is expected to leave no port selected, so both buttons are off
        ' again.
        AddSampleBundleOnOtherPorts()
        Assert.False(Main.PortSettings.Enabled Or Main.Share.Enabled)
    End Sub

    <Fact>
    Public Sub AddBundleAddsTheChosenPortsUnderTheNextFreeNameAndOffersNoHeldPort()
        AddSampleBundle()
        Dim offered As New List(Of String)
        ClickAndAnswer(Of FormAddBundle)(Main.Add,
            Sub(d)
                ' The combo is read before any port is added. COM6, which bundle 1 holds, must be
                ' missing from it, while the free COM8 must be offered.
                offered.AddRange(d.InPortsCombo.Items.Cast(Of String))
                ' Trace: COM1 is added and then deleted, COM3 is removed by delete-all, and COM4
                ' is added afterwards. Only COM2 (shared, main) and COM4 remain, two ports in
                ' total, and the log lists just those two after the bundle entry.
                AddPort(d, "In", "COM1", "Real")
                AddPort(d, "In", "COM2", "Shared", True)
                AddPort(d, "Out", "COM3", "Virtual")
                d.InPortsListView.FindItemWithText("COM1").Focused = True
                d.InDeleteButton.PerformClick()
                d.OutDeleteAllButton.PerformClick()
                AddPort(d, "Out", "COM4", "Virtual")
                d.Ok.PerformClick()
            End Sub)
        Assert.DoesNotContain("COM6", offered)
        Assert.Contains("COM8", offered)
        Assert.Equal("SharedMain", Node("Complex Bundle 2\IN\COM2").ImageKey)
        Assert.Equal("Virtual", Node("Complex Bundle 2\OUT\COM4").ImageKey)
        Assert.Equal(2, Node("Complex Bundle 2").Nodes(0).Nodes.Count + Node("Complex Bundle 2").Nodes(1).Nodes.Count)
        Assert.Equal("New bundle 'Complex Bundle 2' was added|port 'COM2' was added to 'Complex Bundle 2'|port 'COM4' was added to 'Complex Bundle 2'", Log())
    End Sub

    <Fact>
    Public Sub AddBundleWithAPortThatAnotherBundleHoldsRemovesTheNewBundle()
        AddSampleBundle()
        ClickAndAnswer(Of FormAddBundle)(Main.Add,
            Sub(d)
                ' COM6 is typed into the combo because it is not offered. The service refuses it
                ' with code 5, and the log then shows the bundle being added and removed again,
                ' leaving only bundle 1.
                d.InPortsCombo.Text = "COM6"
                d.InAddButton.PerformClick()
                d.Ok.PerformClick()
            End Sub)
        Assert.Equal("New bundle 'Complex Bundle 2' was added|BundleAddPort failed with error - 5|Bundle 'Complex Bundle 2' was removed", Log())
        Assert.Equal({"Complex Bundle 1"}, Main.MainTreeView.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
    End Sub

    <Fact>
    Public Sub DelBundleRemovesTheSelectedBundleAndDeleteAllRemovesEveryBundle()
        AddSampleBundle()
        AddSampleBundleOnOtherPorts()
        ' Del with a port node selected removes that port's whole bundle.
        Select_("Complex Bundle 1\OUT\COM6")
        Main.Del.PerformClick()
        Assert.Equal("Bundle 'Complex Bundle 1' was removed", Log())
        Assert.Equal({"Complex Bundle 2"}, Main.MainTreeView.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' The re-added bundle takes the freed name "Complex Bundle 1". Delete-all then logs
        ' "Complex Bundle 2" before "Complex Bundle 1".
        AddSampleBundle()
        Main.DelAll.PerformClick()
        Assert.Equal("Bundle 'Complex Bundle 2' was removed|Bundle 'Complex Bundle 1' was removed", Log())
        Assert.Equal(0, Main.MainTreeView.Nodes.Count)
    End Sub

    Private Shared Sub AddSampleBundleOnOtherPorts()
        ' This bundle has just COM9, with no main port, so it shares no port with the sample
        ' bundle and the two can exist together.
        ClickAndAnswer(Of FormAddBundle)(Main.Add, Sub(d)
                                               AddPort(d, "In", "COM9", "Virtual")
                                               d.Ok.PerformClick()
                                           End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreStoredAndShownAgainWithThePrinterNoticeWhenNewlyOn()
        Dim notice As List(Of String) = Nothing
        ClickAndAnswer(Of FormSettings)(Main.Settings,
            Sub(d)
                d.chkIgnore.Checked = True
                d.chkEmulation.Checked = True
                d.chkPrint.Checked = True
                ' The message-box answer is armed before OK because OK raises the notice. Exactly
                ' one message is expected.
                notice = AnswerMessageBox()
                d.Ok.PerformClick()
            End Sub)
        Dim shown As New List(Of Boolean)
        ClickAndAnswer(Of FormSettings)(Main.Settings,
            Sub(d)
                ' The reopened dialog must show the stored choices. AutoOpen was never set, so it
                ' stays False, and Cancel leaves everything stored.
                shown.AddRange({d.chkIgnore.Checked, d.chkAutoOpen.Checked, d.chkEmulation.Checked, d.chkPrint.Checked})
                d.Cancel.PerformClick()
            End Sub)
        Assert.Equal({True, False, True, True}, shown)
        Assert.StartsWith("Since now on all virtual and shared ports", Assert.Single(notice))
    End Sub

    <Fact>
    Public Sub RealPortSettingsKeepCustomParametersOrReturnToDynamicOnes()
        AddSampleBundle()
        Select_("Complex Bundle 1\OUT\COM7")
        ClickAndAnswer(Of FormRealPortSettings)(Main.PortSettings,
            Sub(d)
                ' RadioButton2 selects custom parameters and RadioButton1 selects dynamic ones.
                ' The second dialog must show the custom values and then switches back to dynamic.
                d.RadioButton2.Checked = True
                d.ComboBaudrate.Text = "19200"
                d.ComboParity.Text = "Even"
                d.ComboDatabits.Text = "8"
                d.ComboStopbits.Text = "2 stop bit"
                d.ComboFlow.Text = "Hardware"
                d.Ok.PerformClick()
            End Sub)
        Dim shown As String = ""
        ClickAndAnswer(Of FormRealPortSettings)(Main.PortSettings,
            Sub(d)
                shown = String.Join(",", d.RadioButton2.Checked, d.ComboBaudrate.Text, d.ComboParity.Text, d.ComboDatabits.Text, d.ComboStopbits.Text, d.ComboFlow.Text)
                d.RadioButton1.Checked = True
                d.Ok.PerformClick()
            End Sub)
        Assert.Equal("True,19200,Even,8,2 stop bit,Hardware", shown)
        ClickAndAnswer(Of FormRealPortSettings)(Main.PortSettings,
            Sub(d)
                shown = String.Join(",", d.RadioButton2.Checked, d.ComboBaudrate.Text)
                d.Cancel.PerformClick()
            End Sub)
        ' After the switch to dynamic, the custom rate is not kept, so the dialog shows 9600
        ' instead of 19200.
        Assert.Equal("False,9600", shown)
        Dim warning As List(Of String) = Nothing
        ClickAndAnswer(Of FormRealPortSettings)(Main.PortSettings,
            Sub(d)
                d.RadioButton2.Checked = True
                ' A baud rate that is not a number draws one warning. The dialog must stay visible
                ' after pumping, and the valid 9600 is then accepted with a second OK.
                d.ComboBaudrate.Text = "fast"
                warning = AnswerMessageBox()
                d.Ok.PerformClick()
                Pump()
                shown = d.Visible.ToString()
                d.ComboBaudrate.Text = "9600"
                d.Ok.PerformClick()
            End Sub)
        Assert.Single(warning)
        Assert.Equal("True", shown)
        Dim baudrate, parity, databits, stopbits, flow As Integer
        ' The service is queried directly, and it fills the five Integers. Only baud rate and stop
        ' bits are compared.
        Assert.True(BundleGetRealPortParameters("Complex Bundle 1", MainForm.portSide.portOutput, "COM7", baudrate, parity, databits, stopbits, flow))
        Assert.Equal({9600, 0}, {baudrate, stopbits})
    End Sub

    <Fact>
    Public Sub SharedPortSettingsSaveTheApplicationRights()
        AddSampleBundle()
        Select_("Complex Bundle 1\OUT\COM6")
        Dim rows As String = ""
        ClickAndAnswer(Of FormSharedPortSetting)(Main.PortSettings,
            Sub(d)
                d.path.Text = "/usr/bin/app"
                ' Trace: app is set up without Control, then set up again without Write, and stays
                ' one row. "other" is added and removed. "ap" is a separate row, because a prefix
                ' does not match "app". The last row, "ap", is removed before OK, so only app is
                ' saved.
                d.CheckControl.Checked = False
                d.Setup.PerformClick()
                d.CheckWrite.Checked = False
                d.Setup.PerformClick()
                d.path.Text = "/usr/bin/other"
                d.Setup.PerformClick()
                d.ListView1.FindItemWithText("/usr/bin/other").Focused = True
                d.Unsetup.PerformClick()
                d.path.Text = "/usr/bin/ap"
                d.Setup.PerformClick()
                rows = String.Join(";", d.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                d.ListView1.Items(d.ListView1.Items.Count - 1).Focused = True
                d.Unsetup.PerformClick()
                d.Ok.PerformClick()
            End Sub)
        Assert.Equal("/usr/bin/app;/usr/bin/ap", rows)
        ClickAndAnswer(Of FormSharedPortSetting)(Main.PortSettings,
            Sub(d)
                rows = String.Join(";", d.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & i.SubItems(1).Text))
                d.Cancel.PerformClick()
            End Sub)
        ' The saved row reads "R--" because Control and Write were both cleared.
        Assert.Equal("/usr/bin/app R--", rows)
        ClickAndAnswer(Of FormSharedPortSetting)(Main.PortSettings,
            Sub(d)
                d.ListView1.Items(0).Focused = True
                d.ListView1.Items(0).Selected = True
                d.Unsetup.PerformClick()
                ' Removing the only row is expected to leave the path box holding "/usr/bin/app".
                ' After OK, the service reports no application paths at all.
                rows = d.ListView1.Items.Count & " " & d.path.Text
                d.Ok.PerformClick()
            End Sub)
        Assert.Equal("0 /usr/bin/app", rows)
        ' Both start as Object because the service call replaces them by reference; after the
        ' call, appPaths is expected to be Nothing.
        Dim appPaths As Object = 0, rights As Object = 0
        Assert.True(SharedPortGetAppPermissions("Complex Bundle 1", MainForm.portSide.portOutput, "COM6", appPaths, rights))
        Assert.Null(appPaths)
        ' The rights are written straight to the service. One OK in the dialog rewrites them, and
        ' the read back gives 0 for "odd" where 8 was written, while app keeps 3.
        SharedPortSetPermissionsForApp("Complex Bundle 1", MainForm.portSide.portOutput, "COM6", "/usr/bin/odd", 8)
        SharedPortSetPermissionsForApp("Complex Bundle 1", MainForm.portSide.portOutput, "COM6", "/usr/bin/app", 3)
        ClickAndAnswer(Of FormSharedPortSetting)(Main.PortSettings, Sub(d) d.Ok.PerformClick())
        Assert.True(SharedPortGetAppPermissions("Complex Bundle 1", MainForm.portSide.portOutput, "COM6", appPaths, rights))
        Assert.Equal({"/usr/bin/odd", "/usr/bin/app"}, appPaths)
        Assert.Equal({0, 3}, rights)
    End Sub

    <Fact>
    Public Sub ShareShowsThePortWithItsConnectedApplications()
        AddSampleBundle()
        Select_("Complex Bundle 1\OUT\COM6")
        Dim tree As String = ""
        ClickAndAnswer(Of FormSharedPorts)(Main.Share,
            Sub(d)
                d.Refresh.PerformClick()
                ' The expected tree is COM6, then "Connected applications...", with no child nodes
                ' under it.
                tree = d.AppsTree.Nodes(0).Text & ">" & d.AppsTree.Nodes(0).Nodes(0).Text & ":" & d.AppsTree.Nodes(0).Nodes(0).Nodes.Count
                d.Close()
            End Sub)
        Assert.Equal("COM6>Connected applications...:0", tree)
    End Sub

    <Fact>
    Public Sub EditBundleAppliesDeletedAddedAndMainPortsOnOkOnly()
        AddSampleBundle("")
        Select_("Complex Bundle 1")
        Dim shown As String = ""
        ClickAndAnswer(Of FormEditBundle)(Main.Edit,
            Sub(d)
                ' Each entry is the port text followed by its ImageIndex, so "COM56" is COM5 with
                ' image 6 and "COM67" is COM6 with image 7.
                shown = String.Join(",", d.InPortsListView.Items.Cast(Of ListViewItem).Concat(d.OutPortsListView.Items.Cast(Of ListViewItem)).Select(Function(i) i.Text & i.ImageIndex))
                d.OutPortsListView.FindItemWithText("COM6").Focused = True
                d.OutDeleteButton.PerformClick()
                d.OutPortsCombo.SelectedItem = "COM7"
                d.OutOptionReal.Checked = True
                d.OutAddButton.PerformClick()
                d.OutPortsListView.FindItemWithText("COM7").Focused = True
                d.OutSetMainButton.PerformClick()
                d.Ok.PerformClick()
            End Sub)
        Assert.Equal("COM56,COM67", shown)
        ' The delete, the add and the new main port are applied on OK in that order, each with its
        ' own log line. OUT is then left with only COM7, as "RealMainFailed".
        Assert.Equal("port 'COM6' was deleted from 'Complex Bundle 1'|port 'COM7' was added to 'Complex Bundle 1'|port 'COM7' was set as main in 'Complex Bundle 1'", Log())
        Dim out As TreeNode = Node("Complex Bundle 1\OUT")
        Assert.Equal("COM7 RealMainFailed", String.Join(";", out.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text & " " & n.ImageKey)))

        Select_("Complex Bundle 1\IN\COM5")
        ClickAndAnswer(Of FormEditBundle)(Main.Edit,
            Sub(d)
                d.InPortsListView.FindItemWithText("COM5").Focused = True
                d.InDeleteButton.PerformClick()
                ' Closing instead of pressing OK discards the deletion, so COM5 stays and nothing
                ' is logged.
                d.Close()
            End Sub)
        Assert.Equal("VirtualMain", Node("Complex Bundle 1\IN\COM5").ImageKey)
        Assert.Equal("", Log())
    End Sub

    <Fact>
    Public Sub ClosingTheWindowDisconnectsFromTheService()
        ' Closing disposes the shared instance, so the next use of Main creates a new form. The
        ' service calls that follow are expected to fail as not connected.
        Main.Close()
        Assert.False(GetBundlesNames(New Object))
        Assert.Equal(PortBundleService.ErrorNotConnected, SSGetLastError())
    End Sub

End Class
