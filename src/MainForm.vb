Public Class MainForm

    Public Enum portSide
        portInput = 0
        portOutput = 1
    End Enum

    ''' <summary>
    ''' These values are compared one at a time with the result of BundleGetPortType. They are not
    ''' tested as bit flags.
    ''' </summary>
    Public Enum portType
        portReal = 1
        portVirtual = 2
        portShared = 4
    End Enum

    ''' <summary>
    ''' These are bit values. A permission such as read plus write is their sum, for example 3.
    ''' </summary>
    Public Enum PortPremission
        portRead = 1
        portWrite = 2
        portControl = 4
    End Enum

    Dim err As Long

    ''' <summary>
    ''' A failed disconnect is only logged, and the form still closes.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DisconnectFromService() = False Then 'disconnect from service
            ShowError("DisconnectFromService")
        End If
    End Sub


    ''' <summary>
    ''' The tree is built even when the connection fails, so the failure of GetBundlesNames also
    ''' shows in the log. Port buttons stay disabled in both cases because no node is selected yet.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Here we try to connect to local service
        If ConnectToLocalService() = True Then
            PortSettings.Enabled = False
            Share.Enabled = False
            BuildTree()
        Else
            ShowError("ConnectToLocalService")
            BuildTree()
        End If
        PortSettings.Enabled = False
        Share.Enabled = False
    End Sub

    ''' <summary>
    ''' The tree has three levels: bundle, then IN/OUT, then ports. Del_Click, Edit_Click,
    ''' PortSettings_Click and AfterSelect all rely on this depth and on the image keys used here.
    ''' </summary>
    Private Function BuildTree() As Boolean

        Dim Bundles ' object that keeps array of bundles names
        Dim Bundle As String ' one of bundle names
        Dim BundleRoot As TreeNode ' root node for bundle
        Dim Key As String ' key (index) for node that should be unique
        Dim InRoot As TreeNode
        Dim OutRoot As TreeNode
        Dim KeyIn As String
        Dim KeyOut As String

        MainTreeView.Nodes.Clear() ' clear all items from the tree
        ' Clearing drops the selection, so the buttons that depend on it are disabled.
        PortSettings.Enabled = False
        Share.Enabled = False

        ' If the service returns no bundles, Bundles is not an array. The tree is then left empty
        ' and the function still returns True.
        Bundles = "" ' set bundles object to blank string (just to init this variable)

        'Receive bundles names
        If GetBundlesNames(Bundles) = True Then 'receive bundles names

            ' Check if received bindles name array is array.
            If IsArray(Bundles) = True Then
                Dim c, c1 As Integer ' Bundle index variables
                For c = LBound(Bundles) To UBound(Bundles)

                    Bundle = Bundles(c) ' get bundle name
                    'create new node in the tree for this bundle name
                    BundleRoot = MainTreeView.Nodes.Add(Bundles(c), Bundles(c), "bundle", "bundle") 'add bundle node to tree

                    ' 
                    ' Build IN subtree
                    ' 
                    KeyIn = "IN" 'key name
                    ' The key is unique per bundle and side. BuildSubTree appends the port name to
                    ' it, which gives each port node a name that PortSettings_Click can split.
                    Key = Bundles(c) & "\" & "IN" 'unique node index
                    InRoot = BundleRoot.Nodes.Add(Key, KeyIn, "in", "in") 'add IN node (root for IN subtree) to the bundle tree 

                    'add all ports for bundle
                    If BuildSubTree(Bundle, MainForm.portSide.portInput, Key, InRoot) = False Then
                        ' Returning here leaves the tree partly built and not expanded.
                        Return False
                    End If

                    ' 
                    ' Build OUT subtree
                    ' 
                    KeyOut = "OUT" 'key name
                    Key = Bundles(c) & "\" & "OUT" 'unique node index
                    OutRoot = BundleRoot.Nodes.Add(Key, KeyOut, "out", "out") 'add OUT node (root for OUT subtree) to the bundle tree 

                    'add all ports for bundle
                    If BuildSubTree(Bundle, MainForm.portSide.portOutput, Key, OutRoot) = False Then
                        Return False
                    End If
                Next
            End If
        Else
            ShowError("GetBundlesNames")
            Return False
        End If
        MainTreeView.ExpandAll()
        Return True
    End Function

    ''' <summary>
    ''' Adds one node per port on the given side. The image key encodes the port type, whether it is
    ''' the main port and whether BundleGetPortState reports success.
    ''' </summary>
    Private Function BuildSubTree(ByVal sBundle As String, ByVal side As MainForm.portSide, _
                                  ByVal sKey As String, ByVal node As TreeNode) As Boolean
        ' subroutine is used to receive port names for bundle and (depends on portSide: input/output)
        ' It also adds received port names to the tree.
        Dim MainPort ' name of the main port for the bundle
        Dim Ports ' all bundle ports for specified portSide
        Dim Port As Integer ' port index in the port names array
        Dim mainport_ As Boolean ' true port array represents main port in central tree
        Dim PortName As String ' port node name (index) in the tree
        Dim PortText As String ' port node displayed text 
        Dim ptype ' acceptable values  1 - real, 2 - virtual, 4 - shared


        ' receive main port to right side of new bundle
        MainPort = 0 ' init by 0
        ' A failure here is only logged and the ports are still listed. Only the main-port marking
        ' depends on this call.
        If BundleGetMainPortForSide(sBundle, side, MainPort) = True Then

        Else
            ShowError("BundleGetMainPortForSide")
        End If

        ' receive array of port names for port
        Ports = 0 ' init by 0
        If GetPortsNamesByBundleAndSide(sBundle, side, Ports) = True Then 'receive the port array for side (side can beportInput or portOutput)
            If IsArray(Ports) = True Then
                For Port = LBound(Ports) To UBound(Ports)

                    PortText = Ports(Port) ' receive port name

                    PortName = sKey + "\" + PortText

                    ' The main port is matched case-insensitively. If BundleGetMainPortForSide
                    ' failed, MainPort still holds its initial 0 and every port is compared
                    ' against that.
                    If StrComp(MainPort, Ports(Port), vbTextCompare) = 0 Then ' it is main port
                        mainport_ = True
                    Else
                        mainport_ = False
                    End If

                    ptype = 0 ' init by 0
                    ' The tree shows one image per type and state, so the type is needed before a
                    ' node can be added.
                    If BundleGetPortType(sBundle, side, CStr(Ports(Port)), ptype) = True Then ' we are trying to receive type of device and its state

                        ' The type is tested for equality with single values. A value other than
                        ' 1, 2 or 4 matches no branch, and that port gets no node.
                        If ptype = portType.portReal Then ' It is real tree item
                            If mainport_ = True Then ' it is main item 
                                If BundleGetPortState(sBundle, side, Ports(Port)) = True Then
                                    node.Nodes.Add(PortName, PortText, "RealMain", "RealMain") ' add port node
                                Else
                                    node.Nodes.Add(PortName, PortText, "RealMainFailed", "RealMainFailed") ' add port node
                                End If
                            Else
                                If BundleGetPortState(sBundle, side, Ports(Port)) = True Then
                                    node.Nodes.Add(PortName, PortText, "Real", "Real") ' add real node to the tree
                                Else
                                    node.Nodes.Add(PortName, PortText, "RealFailed", "RealFailed") ' add real node to the tree
                                End If
                            End If
                        End If

                        If ptype = portType.portVirtual Then ' It is virtual network tree item
                            If mainport_ = True Then ' it is main item
                                If BundleGetPortState(sBundle, side, Ports(Port)) = True Then
                                    node.Nodes.Add(PortName, PortText, "VirtualMain", "VirtualMain") ' add virtualMain node to the tree
                                Else
                                    node.Nodes.Add(PortName, PortText, "VirtualMainFailed", "VirtualMainFailed") ' add virtualMain node to the tree
                                End If
                            Else
                                If BundleGetPortState(sBundle, side, Ports(Port)) = True Then
                                    node.Nodes.Add(PortName, PortText, "Virtual", "Virtual") ' add virtual node to the tree
                                Else
                                    node.Nodes.Add(PortName, PortText, "VirtualFailed", "VirtualFailed") ' add virtual node to the tree
                                End If
                            End If
                        End If

                        If ptype = portType.portShared Then ' It is shared  tree item
                            If mainport_ = True Then ' it is main item 
                                If BundleGetPortState(sBundle, side, Ports(Port)) = True Then
                                    node.Nodes.Add(PortName, PortText, "SharedMain", "SharedMain") ' add sharedMain node to the tree
                                Else
                                    node.Nodes.Add(PortName, PortText, "SharedMainFailed", "SharedMainFailed") ' add sharedMain node to the tree
                                End If
                            Else
                                If BundleGetPortState(sBundle, side, Ports(Port)) = True Then
                                    node.Nodes.Add(PortName, PortText, "Shared", "Shared") ' add shared node to the tree
                                Else
                                    node.Nodes.Add(PortName, PortText, "SharedFailed", "SharedFailed") ' add shared node to the tree
                                End If
                            End If
                        End If

                    Else
                        ' A failure here aborts the whole side, and BuildTree then stops building
                        ' the remaining bundles.
                        ShowError("BundleGetPortType")
                        Return False
                    End If

                Next
            End If
        Else
            ShowError("GetPortsNamesByBundleAndSide")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The log is cleared first, so it only shows the results of this run.
    ''' </summary>
    Private Sub DelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelAll.Click
        Dim Bundles ' object that keeps array of bundles names
        Dim SubBundles
        Dim i As Long
        Dim d As Long
        Dim PortNames
        log.Items.Clear()
        Bundles = 0
        ' receive list of all bundles
        If GetBundlesNames(Bundles) = True Then
            If IsArray(Bundles) Then

                For i = LBound(Bundles) To UBound(Bundles)
                    ' inside all subtree for bundles and delete all possible permissions
                    PortNames = 0
                    ' Permissions are removed from the ports on both sides before the bundle itself
                    ' is deleted. Deletion goes ahead whatever these calls return.
                    If GetPortsNamesByBundleAndSide(Bundles(i), portSide.portInput, PortNames) Then
                        If IsArray(PortNames) Then
                            For d = LBound(PortNames) To UBound(PortNames)
                                SharedDelAllPermissions(Bundles(i), portSide.portInput, PortNames(d))
                            Next
                        End If
                    Else
                        ShowError("GetPortsNamesByBundleAndSide")
                    End If

                    ' inside all subtree for bundles and delete all possible permissions
                    PortNames = 0
                    If GetPortsNamesByBundleAndSide(Bundles(i), portSide.portOutput, PortNames) Then
                        If IsArray(PortNames) Then
                            For d = LBound(PortNames) To UBound(PortNames)
                                SharedDelAllPermissions(Bundles(i), portSide.portOutput, PortNames(d))
                            Next
                        End If
                    Else
                        ShowError("GetPortsNamesByBundleAndSide")
                    End If

                    'delete bundle
                    If DeleteBundle(Bundles(i)) = True Then
                        log.Items.Add("Bundle '" + Bundles(i) + "' was removed")
                    Else
                        ShowError("DeleteBundle")
                    End If

                Next
            End If
        Else
            ShowError("GetBundlesNames")
        End If
        'rebuild tree
        BuildTree()
    End Sub

    Private Sub Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Del.Click
        Dim Bundles
        Dim bundle As Object
        Dim BundleIndex As Long
        Dim IsMain As Boolean
        Dim i As Long
        Dim d As Long
        Dim PortNames, SubBundles

        If MainTreeView.SelectedNode Is Nothing Then
            Exit Sub
        End If

        bundle = MainTreeView.SelectedNode.Text ' in case if bundle was selected

        ' Keys are compared with "=" here, which is case-sensitive. Any other key is taken to be a
        ' port node, two levels below its bundle.
        If MainTreeView.SelectedNode.SelectedImageKey = "bundle" Then
            bundle = MainTreeView.SelectedNode.Text ' in case if bundle was selected
        ElseIf MainTreeView.SelectedNode.SelectedImageKey = "in" Or MainTreeView.SelectedNode.SelectedImageKey = "out" Then
            ' it is port
            bundle = MainTreeView.SelectedNode.Parent.Text ' in case if bundle was selected
        Else
            bundle = MainTreeView.SelectedNode.Parent.Parent.Text ' in case if bundle was selected
        End If

        log.Items.Clear()

        ' delete bundle from the back end
        Bundles = ""
        If GetBundlesNames(Bundles) = True Then
            If IsArray(Bundles) Then
                ' find needed bundle name
                For i = LBound(Bundles) To UBound(Bundles)
                    ' The selected name is matched case-insensitively against the service's
                    ' current list, so a bundle deleted elsewhere since the last refresh is
                    ' skipped.
                    If StrComp(Bundles(i), bundle, vbTextCompare) = 0 Then

                        'look inside all subtree for bundles and delete all possible permissions
                        PortNames = 0
                        ' The same cleanup as in DelAll_Click: permissions on both sides first,
                        ' then the bundle.
                        If GetPortsNamesByBundleAndSide(Bundles(i), portSide.portInput, PortNames) Then
                            If IsArray(PortNames) Then
                                For d = LBound(PortNames) To UBound(PortNames)
                                    SharedDelAllPermissions(Bundles(i), portSide.portInput, PortNames(d))
                                Next
                            End If
                        Else
                            ShowError("GetPortsNamesByBundleAndSide")
                        End If

                        'look inside all subtree for bundles and delete all possible permissions
                        PortNames = 0
                        If GetPortsNamesByBundleAndSide(Bundles(i), portSide.portOutput, PortNames) Then
                            If IsArray(PortNames) Then
                                For d = LBound(PortNames) To UBound(PortNames)
                                    SharedDelAllPermissions(Bundles(i), portSide.portOutput, PortNames(d))
                                Next
                            End If
                        Else
                            ShowError("GetPortsNamesByBundleAndSide")
                        End If

                        ' delete bundle
                        If DeleteBundle(Bundles(i)) = True Then
                            log.Items.Add("Bundle '" + Bundles(i) + "' was removed")
                        Else
                            ShowError("DeleteBundle")
                        End If

                    End If
                Next
            End If
        End If
        'refresh treeview
        BuildTree()
    End Sub

    Private Sub Settings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Settings.Click
        log.Items.Clear()
        Dim f2 As New FormSettings
        f2.ShowDialog()

    End Sub

    Private Sub Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add.Click
        log.Items.Clear()
        Dim f3 As New FormAddBundle
        f3.ShowDialog()
        ' The tree is rebuilt after the dialog closes, however it was closed.
        BuildTree()
    End Sub

    Private Sub PortSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortSettings.Click
        Dim Key, PortNode, BundleNode As String
        Dim p1, p2 As Integer
        log.Items.Clear()
        ' Node names have the form bundle\side\port, set in BuildTree and BuildSubTree. For
        ' example, "B1\IN\COM3" gives p1 = 3 and p2 = 6, so BundleNode = "B1", Key = "IN" and
        ' PortNode = "COM3". The split relies on the first two backslashes being those separators.
        p1 = InStr(1, MainTreeView.SelectedNode.Name, "\", vbBinaryCompare)
        p2 = InStr(p1 + 1, MainTreeView.SelectedNode.Name, "\", vbBinaryCompare)

        ' Once set, this skips every later error in the procedure. A bundle node such as "B1" or a
        ' side node such as "B1\IN" has fewer than two backslashes, so the Mid and Substring calls
        ' fail and Key stays empty. The side check below then exits.
        On Error Resume Next
        BundleNode = MainTreeView.SelectedNode.Name.Substring(0, p1 - 1)
        On Error Resume Next
        Key = Mid(MainTreeView.SelectedNode.Name, p1 + 1, p2 - p1 - 1)
        On Error Resume Next
        PortNode = MainTreeView.SelectedNode.Name.Substring(p2, Len(MainTreeView.SelectedNode.Name) - p2)

        ' Only nodes on the third level, inside an IN or OUT subtree, can open a settings dialog.
        If StrComp(Key, "IN", vbBinaryCompare) = 0 Or StrComp(Key, "OUT", vbBinaryCompare) = 0 Then ' inside "in" or "out" subtree
            If InStr(PortNode, " <PORT HAS NO PARTNER>") Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        ' real ports
        If StrComp(MainTreeView.SelectedNode.SelectedImageKey, "Real", vbTextCompare) = 0 Or _
        StrComp(MainTreeView.SelectedNode.SelectedImageKey, "RealMain", vbTextCompare) = 0 Or _
        StrComp(MainTreeView.SelectedNode.SelectedImageKey, "RealFailed", vbTextCompare) = 0 Or _
        StrComp(MainTreeView.SelectedNode.SelectedImageKey, "RealMainFailed", vbTextCompare) = 0 Then
            Dim f5 As New FormRealPortSettings
            f5.ShowDialog()
        End If

        ' shared ports
        If StrComp(MainTreeView.SelectedNode.SelectedImageKey, "Shared", vbTextCompare) = 0 Or _
          StrComp(MainTreeView.SelectedNode.SelectedImageKey, "SharedMain", vbTextCompare) = 0 Or _
          StrComp(MainTreeView.SelectedNode.SelectedImageKey, "SharedFailed", vbTextCompare) = 0 Or _
          StrComp(MainTreeView.SelectedNode.SelectedImageKey, "SharedMainFailed", vbTextCompare) = 0 Then
            Dim f6 As New FormSharedPortSetting
            f6.ShowDialog()
        End If

    End Sub

    Private Sub Share_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Share.Click
        log.Items.Clear()
        Dim f7 As New FormSharedPorts
        f7.ShowDialog()
    End Sub

    Private Sub MainTreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles MainTreeView.AfterSelect
        'calculate current form probs
        If MainTreeView.Nodes.Count > 0 Then
            ' Share is reset first so that it is enabled only for shared ports. Port settings are
            ' enabled for real and shared ports.
            Share.Enabled = False
            If StrComp(MainTreeView.SelectedNode.SelectedImageKey, "bundle", vbTextCompare) = 0 Then
                PortSettings.Enabled = False
            End If
            If StrComp(MainTreeView.SelectedNode.SelectedImageKey, "in", vbTextCompare) = 0 Or _
               StrComp(MainTreeView.SelectedNode.SelectedImageKey, "out", vbTextCompare) = 0 Then
                PortSettings.Enabled = False
            End If
            If StrComp(MainTreeView.SelectedNode.SelectedImageKey, "Virtual", vbTextCompare) = 0 Or _
                StrComp(MainTreeView.SelectedNode.SelectedImageKey, "VirtualMain", vbTextCompare) = 0 Or StrComp(MainTreeView.SelectedNode.SelectedImageKey, "VirtualFailed", _
                    vbTextCompare) = 0 Or StrComp(MainTreeView.SelectedNode.SelectedImageKey, "VirtualMainFailed", vbTextCompare) = 0 Then
                PortSettings.Enabled = False
            End If
            If StrComp(MainTreeView.SelectedNode.SelectedImageKey, "Real", vbTextCompare) = 0 Or _
            StrComp(MainTreeView.SelectedNode.SelectedImageKey, "RealMain", vbTextCompare) = 0 Or _
            StrComp(MainTreeView.SelectedNode.SelectedImageKey, "RealFailed", vbTextCompare) = 0 Or _
            StrComp(MainTreeView.SelectedNode.SelectedImageKey, "RealMainFailed", vbTextCompare) = 0 Then
                PortSettings.Enabled = True
            End If
            If StrComp(MainTreeView.SelectedNode.SelectedImageKey, "Shared", vbTextCompare) = 0 Or _
                  StrComp(MainTreeView.SelectedNode.SelectedImageKey, "SharedMain", vbTextCompare) = 0 Or _
                  StrComp(MainTreeView.SelectedNode.SelectedImageKey, "SharedFailed", vbTextCompare) = 0 Or _
                  StrComp(MainTreeView.SelectedNode.SelectedImageKey, "SharedMainFailed", vbTextCompare) = 0 Then
                PortSettings.Enabled = True
                Share.Enabled = True
            End If

        End If
    End Sub

    Private Sub Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit.Click
        Dim Bundles
        Dim bundle As Object
        Dim BundleIndex As Long
        Dim IsMain As Boolean
        Dim i As Long
        Dim d As Long
        Dim PortNames, SubBundles

        If MainTreeView.SelectedNode Is Nothing Then
            Exit Sub
        End If

        bundle = MainTreeView.SelectedNode.Text ' in case if bundle was selected

        ' Any node inside a bundle resolves to that bundle's name, in the same way as in
        ' Del_Click.
        If MainTreeView.SelectedNode.SelectedImageKey = "bundle" Then
            bundle = MainTreeView.SelectedNode.Text ' in case if bundle was selected
        ElseIf MainTreeView.SelectedNode.SelectedImageKey = "in" Or MainTreeView.SelectedNode.SelectedImageKey = "out" Then
            ' it is port
            bundle = MainTreeView.SelectedNode.Parent.Text ' in case if bundle was selected
        Else
            bundle = MainTreeView.SelectedNode.Parent.Parent.Text ' in case if bundle was selected
        End If

        log.Items.Clear()

        Bundles = ""

        If GetBundlesNames(Bundles) = True Then
            If IsArray(Bundles) Then
                For i = LBound(Bundles) To UBound(Bundles)
                    ' The edit dialog opens only if the selected bundle still exists on the
                    ' service.
                    If StrComp(Bundles(i), bundle, vbTextCompare) = 0 Then
                        Dim f4 As New FormEditBundle
                        f4.ShowDialog()
                    End If
                Next
            End If
        End If

        BuildTree()

    End Sub

    Private Sub RefreshBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshBtn.Click
        ' Rebuilding clears the tree and drops the selection, so the buttons that depend on it are
        ' disabled.
        PortSettings.Enabled = False
        Share.Enabled = False
        log.Items.Clear()
        ' rebuild bundle
        BuildTree()
    End Sub
    ''' <summary>
    ''' Call this directly after the failing call, so the code read from SSGetLastError belongs to
    ''' that call. No value is returned.
    ''' </summary>
    Function ShowError(ByVal funcName As String) As Long
        log.Items.Add(funcName + " failed with error - " & SSGetLastError())
    End Function

End Class
