''' <summary>
''' Edits the bundle selected in MainForm's tree: ports can be added to a side, deleted, and made
''' the main port of their side. Nothing reaches the service until OK applies the changes.
''' </summary>
Public Class FormEditBundle

    ''' <summary>
    ''' One entry per port of the bundle, as the service reported it (originalPorts) or as the
    ''' dialog now shows it (masPorts).
    ''' </summary>
    Private Structure PortSettings
        ''' <summary>
        ''' This is an Object because the service hands out names as Object. Every comparison of
        ''' names in this form uses StrComp with vbTextCompare, so "com3" and "COM3" count as one
        ''' port.
        ''' </summary>
        Dim name As Object 'port name
        Dim side As MainForm.portSide 'port side
        Dim type As MainForm.portType 'port type
        Dim isMain As Boolean 'is main for the side
    End Structure

    ''' <summary>
    ''' This is set once in Load and then passed to every service call, including those in Ok_Click.
    ''' </summary>
    Private gBundleName As String
    ''' <summary>
    ''' This is the state read from the service at Load. Ok_Click compares masPorts with it to
    ''' decide which ports to delete, which to add and which to mark as main.
    ''' </summary>
    Private originalPorts As New List(Of PortSettings)
    ''' <summary>
    ''' This is the edited list. Every change goes here first, and ShowSide redraws the views from
    ''' it.
    ''' </summary>
    Private masPorts As New List(Of PortSettings)

    Private Sub FormEditBundle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A node must be selected when the form opens, because its image key is read next.
        Dim node As TreeNode = MainForm.MainTreeView.SelectedNode

        ' Any node inside a bundle resolves to that bundle's name, as in MainForm.Edit_Click.
        If node.SelectedImageKey = "bundle" Then
            gBundleName = node.Text
        ElseIf node.SelectedImageKey = "in" Or node.SelectedImageKey = "out" Then
            gBundleName = node.Parent.Text
        Else
            ' Any other key is taken to be a port node, which sits two levels below its bundle.
            gBundleName = node.Parent.Parent.Text
        End If

        ' Real is the type preselected for ports added on either side.
        InOptionReal.Checked = True
        OutOptionReal.Checked = True
        InPortsListView.SmallImageList = MainForm.MainImageList
        OutPortsListView.SmallImageList = MainForm.MainImageList

        LoadSide(MainForm.portSide.portInput)
        LoadSide(MainForm.portSide.portOutput)
        ' The copy is taken after both sides are loaded and before any edit. PortSettings is a
        ' Structure, so AddRange copies the values, and later changes to masPorts never reach
        ' originalPorts.
        originalPorts.AddRange(masPorts)
        ShowSide(MainForm.portSide.portInput)
        ShowSide(MainForm.portSide.portOutput)
        UpdateCombo()
    End Sub

    'reads the ports of one side of the bundle with their types and the main mark
    Private Sub LoadSide(ByVal side As MainForm.portSide)
        ' Ports stays the non-array 0 unless the call fills it in, so a side that yields no names
        ' is skipped by the IsArray test below.
        Dim Ports As Object = 0
        Dim MainPort As Object = ""
        Dim PortName, PortType As Object
        Dim i As Integer
        Dim tmpPS As PortSettings

        ' A failure here is only reported. MainPort stays "", so no port of the side is marked as
        ' main, but the ports still load.
        If BundleGetMainPortForSide(gBundleName, side, MainPort) = False Then
            MainForm.ShowError("BundleGetMainPortForSide")
        End If
        If GetPortsNamesByBundleAndSide(gBundleName, side, Ports) = False Then
            MainForm.ShowError("GetPortsNamesByBundleAndSide")
            Exit Sub
        End If
        If IsArray(Ports) Then
            ' LBound and UBound are used, so an array that does not start at 0 is still walked in
            ' full.
            For i = LBound(Ports) To UBound(Ports)
                PortName = Ports(i)
                PortType = 0
                If BundleGetPortType(gBundleName, side, PortName, PortType) Then
                    tmpPS.name = PortName
                    tmpPS.side = side
                    tmpPS.type = PortType
                    tmpPS.isMain = (StrComp(MainPort, PortName, vbTextCompare) = 0)
                    masPorts.Add(tmpPS)
                Else
                    MainForm.ShowError("BundleGetPortType")
                End If
            Next
        End If
    End Sub

    'shows the ports of one side with the images of MainForm.MainImageList: 3 real, 5 virtual,
    '7 shared, and the next index for the main port
    Private Sub ShowSide(ByVal side As MainForm.portSide)
        ' Image indices, as examples: a real port shows 3 (4 when it is main), a virtual port 5 (6
        ' when main), and a shared port 7 (8 when main). Any other type is shown as real.
        Dim view As ListView = If(side = MainForm.portSide.portInput, InPortsListView, OutPortsListView)
        Dim image As Integer
        ' The view is rebuilt from masPorts after every change, so it never keeps items that have
        ' been removed.
        view.Items.Clear()
        For Each port As PortSettings In masPorts
            If port.side = side Then
                image = 3
                If port.type = MainForm.portType.portVirtual Then image = 5
                If port.type = MainForm.portType.portShared Then image = 7
                If port.isMain Then image = image + 1
                view.Items.Add(CStr(port.name), image)
            End If
        Next
    End Sub

    'fills both combos with the COM names that no bundle holds, as the add dialog does
    Private Sub UpdateCombo()
        Dim allBundles As Object = 0
        Dim Ports As Object
        Dim used As New List(Of String)
        Dim i, side As Integer

        InPortsCombo.Items.Clear()
        OutPortsCombo.Items.Clear()
        If GetBundlesNames(allBundles) = False Then
            MainForm.ShowError("GetBundlesNames")
        ElseIf IsArray(allBundles) Then
            For i = LBound(allBundles) To UBound(allBundles)
                ' The two sides are walked as the integers 0 and 1.
                For side = 0 To 1
                    Ports = 0
                    If GetPortsNamesByBundleAndSide(allBundles(i), side, Ports) = False Then
                        MainForm.ShowError("GetPortsNamesByBundleAndSide")
                    ElseIf IsArray(Ports) Then
                        For Each PortName As Object In Ports
                            ' Names are upper-cased so that "com3" matches the "COM3" tested
                            ' below.
                            used.Add(UCase(PortName))
                        Next
                    End If
                Next
            Next
        End If
        ' COM1 to COM256 are offered, except names held by any bundle on the service. This runs
        ' only from Load, so ports added or deleted in this dialog don't change the combos;
        ' AddPort's own check stops duplicates.
        For i = 1 To 256
            If Not used.Contains("COM" & i) Then
                InPortsCombo.Items.Add("COM" & i)
                OutPortsCombo.Items.Add("COM" & i)
            End If
        Next
        ' Both combos receive the same items, so testing one count is enough.
        If InPortsCombo.Items.Count > 0 Then
            InPortsCombo.SelectedIndex = 0
            OutPortsCombo.SelectedIndex = 0
        End If
    End Sub

    'adds the combo's port with the checked type; a name stands only once in the bundle
    Private Sub AddPort(ByVal side As MainForm.portSide, ByVal name As String, ByVal isVirtual As Boolean, ByVal isShared As Boolean)
        Dim tmpPS As PortSettings
        ' The duplicate check spans both sides, so one name can't be both an input and an output
        ' port. A blank combo adds nothing.
        If name = "" OrElse masPorts.Exists(Function(p) StrComp(p.name, name, vbTextCompare) = 0) Then
            Exit Sub
        End If
        tmpPS.name = name
        tmpPS.side = side
        tmpPS.type = MainForm.portType.portReal
        If isVirtual Then tmpPS.type = MainForm.portType.portVirtual
        ' Shared is tested last, so it wins if both options are checked.
        If isShared Then tmpPS.type = MainForm.portType.portShared
        ' A new port is never main; SetMain must be used to make it so.
        tmpPS.isMain = False
        masPorts.Add(tmpPS)
        ShowSide(side)
    End Sub

    Private Sub DeletePort(ByVal side As MainForm.portSide, ByVal view As ListView)
        ' The focused item is used, not the selection, so the button acts on the item that last
        ' had focus.
        If view.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim itemText As String = view.FocusedItem.Text
        ' Removing the main port leaves the side with no main port in masPorts, and Ok_Click then
        ' sets none for it.
        masPorts.RemoveAll(Function(p) p.side = side AndAlso StrComp(p.name, itemText, vbTextCompare) = 0)
        ShowSide(side)
    End Sub

    'the focused port becomes the only main port of its side
    Private Sub SetMain(ByVal side As MainForm.portSide, ByVal view As ListView)
        Dim i As Integer
        Dim tmpPS As PortSettings
        If view.FocusedItem Is Nothing Then
            Exit Sub
        End If
        Dim itemText As String = view.FocusedItem.Text
        For i = 0 To masPorts.Count - 1
            ' The list's indexer returns a copy of the structure, so the copy is changed and then
            ' written back. Assigning to masPorts(i).isMain directly does not compile.
            tmpPS = masPorts(i)
            If tmpPS.side = side Then
                ' Every port of the side is rewritten, which clears the old main mark. The other
                ' side is left untouched.
                tmpPS.isMain = (StrComp(tmpPS.name, itemText, vbTextCompare) = 0)
                masPorts(i) = tmpPS
            End If
        Next
        ShowSide(side)
    End Sub

    Private Sub InAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InAddButton.Click
        AddPort(MainForm.portSide.portInput, InPortsCombo.Text, InOptionVirtual.Checked, InOptionShared.Checked)
    End Sub

    Private Sub OutAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutAddButton.Click
        AddPort(MainForm.portSide.portOutput, OutPortsCombo.Text, OutOptionVirtual.Checked, OutOptionShared.Checked)
    End Sub

    Private Sub InDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InDeleteButton.Click
        DeletePort(MainForm.portSide.portInput, InPortsListView)
    End Sub

    Private Sub OutDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutDeleteButton.Click
        DeletePort(MainForm.portSide.portOutput, OutPortsListView)
    End Sub

    Private Sub InSetMainButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InSetMainButton.Click
        SetMain(MainForm.portSide.portInput, InPortsListView)
    End Sub

    Private Sub OutSetMainButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutSetMainButton.Click
        SetMain(MainForm.portSide.portOutput, OutPortsListView)
    End Sub

    ''' <summary>
    ''' The type is part of a port's identity. Deleting a port and adding it back with another type
    ''' therefore becomes a delete followed by an add on OK.
    ''' </summary>
    Private Shared Function SamePort(ByVal a As PortSettings, ByVal b As PortSettings) As Boolean
        Return a.side = b.side AndAlso a.type = b.type AndAlso StrComp(a.name, b.name, vbTextCompare) = 0
    End Function

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim portStr As Object

        ' Deleted ports (and ports whose type changed) go first, so their names are free again.
        For Each old As PortSettings In originalPorts
            If Not masPorts.Exists(Function(p) SamePort(p, old)) Then
                portStr = old.name
                If BundleDeletePort(gBundleName, old.side, portStr) Then
                    MainForm.log.Items.Add("port '" + portStr + "' was deleted from '" + gBundleName + "'")
                Else
                    MainForm.ShowError("BundleDeletePort")
                End If
            End If
        Next

        For Each port As PortSettings In masPorts
            ' Only ports absent from the snapshot with the same side, type and name are added.
            If Not originalPorts.Exists(Function(p) SamePort(p, port)) Then
                portStr = port.name
                If BundleAddPort(gBundleName, port.side, portStr, port.type) Then
                    MainForm.log.Items.Add("port '" + portStr + "' was added to '" + gBundleName + "'")
                Else
                    MainForm.ShowError("BundleAddPort")
                End If
            End If
        Next

        For Each port As PortSettings In masPorts
            ' Only new main marks are sent. If COM3 was main before and still is, no call is made;
            ' if COM5 has just become main, it is set.
            If port.isMain AndAlso Not originalPorts.Exists(Function(p) p.isMain AndAlso SamePort(p, port)) Then
                portStr = port.name
                If BundleSetMainPortForSide(gBundleName, port.side, portStr) Then
                    MainForm.log.Items.Add("port '" + portStr + "' was set as main in '" + gBundleName + "'")
                Else
                    MainForm.ShowError("BundleSetMainPortForSide")
                End If
            End If
        Next

        ' Each failed call is only reported. The other changes still go out, and the dialog closes
        ' either way.
        Me.Close()
    End Sub

End Class
