' The connection manager's jobs, driven through MainForm's default instance and its dialogs.
Public Class ConnectionManagerTests

    Private Shared ReadOnly Property Main As MainForm
        Get
            ' This is the shared default instance; after it has been closed and disposed, reading
            ' it gives a new form, which is then shown.
            Dim form As MainForm = Global.VB.NET.My.MyProject.Forms.MainForm
            If Not form.Visible Then form.Show()
            Return form
        End Get
    End Property

    Public Sub New()
        ' Clearing everything first means each test starts with no connections and an empty log.
        Main.DeleteAll.PerformClick()
        Main.log.Items.Clear()
    End Sub

    Private Shared Sub AddConnection(ByVal type As String, ByVal name As String, ByVal networkPort As String)
        ClickAndAnswer(Of AddForm)(Main.Add,
            Sub(d)
                d.ComboType.SelectedItem = type
                d.TextName.Text = name
                ' Every connection uses the same virtual COM3, so only the type, the name and the
                ' network port differ.
                d.TextPort.Text = "COM3"
                d.ComboPortType.SelectedItem = "Virtual"
                d.TextNetworkPort.Text = networkPort
                d.Ok.PerformClick()
            End Sub)
    End Sub

    Private Shared Function Rows(ByVal name As String) As String
        ' Nodes(name) looks a node up by its key, so the tests expect connection nodes to be keyed
        ' by their names.
        Dim node As TreeNode = Main.TreeView.Nodes(name)
        Return String.Join("|", node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
    End Function

    <Fact>
    Public Sub AddListsServerAndClientWithTheirRows()
        AddConnection("Server", "srv", "4001")
        AddConnection("Client", "cli", "4002")
        ' The rows are compared exactly, including the double space in "Received: 0  bytes".
        Assert.Equal("COM3 Virtual Created|TCP Server 4001 Listening|Active connections: 0/25|Sent: 0 bytes / Received: 0  bytes", Rows("srv"))
        Assert.Equal("COM3 Virtual Created|Protocol: TCP Client|Connected to 0 from 0|Sent: 0 bytes / Received: 0  bytes", Rows("cli"))
    End Sub

    <Fact>
    Public Sub StartConnectsToTheLocalServiceAndListsConnectionsExpanded()
        AddConnection("UDP", "udp", "4003")
        ' The udp connection stays in the service. The new form that Main then opens is expected
        ' to list it, already expanded.
        Main.Close()
        Assert.Equal("udp", Main.TreeView.Nodes(0).Text)
        Assert.True(Main.TreeView.Nodes(0).IsExpanded)
        Assert.Equal("Protocol: UDP UDP Client", Main.TreeView.Nodes(0).Nodes(1).Text)
    End Sub

    <Fact>
    Public Sub EditSetsAParameterAndAppliesItOnOk()
        AddConnection("Server", "srv", "4001")
        Main.TreeView.SelectedNode = Main.TreeView.Nodes("srv").Nodes(2)
        Dim shown As String = ""
        ClickAndAnswer(Of EditForm)(Main.Edit,
            Sub(d)
                ' The row for maximum connections has to show the default value, 25. Setting 10
                ' and pressing OK changes the row to "0/10".
                d.ComboTag.SelectedItem = "protocol.maxconnections.value"
                shown = d.TextValue.Text
                d.TextValue.Text = "10"
                d.SetValue.PerformClick()
                d.Ok.PerformClick()
            End Sub)
        Assert.Equal("25", shown)
        Assert.Equal("Active connections: 0/10", Main.TreeView.Nodes("srv").Nodes(2).Text)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedConnectionAndDeleteAllRemovesEveryOne()
        AddConnection("Server", "srv", "4001")
        AddConnection("Client", "cli", "4002")
        ' Selecting any row of "cli" and deleting removes the whole connection.
        Main.TreeView.SelectedNode = Main.TreeView.Nodes("cli").Nodes(3)
        Main.Delete.PerformClick()
        Assert.Equal({"srv"}, Main.TreeView.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Main.DeleteAll.PerformClick()
        ' Refresh reloads the list from the service, so an empty tree confirms that the service
        ' removed the connections, not just the view.
        Main.Refresh.PerformClick()
        Assert.Equal(0, Main.TreeView.Nodes.Count)
        Assert.Equal(0, Main.log.Items.Count)
    End Sub

    <Fact>
    Public Sub ClosingDisconnectsAndAFailingCallIsLoggedWithItsCode()
        Main.Close()
        ' Main opens a fresh form here. The service is then disconnected underneath it, so
        ' Refresh's list call fails and its error code is expected as the first log entry.
        Assert.False(sec_GetConnectionsList(New Object))
        sec_ConnectService(".")
        Main.log.Items.Clear()
        sec_DisconnectService()
        Main.Refresh.PerformClick()
        Assert.Equal("sec_GetConnectionsList failed with error - " & ConnectionService.ErrorNotConnected, Main.log.Items(0))
        Main.Close()
    End Sub

End Class
