Public Class FormAddBundle

    ''' <summary>
    ''' One entry per port added in the dialog, in add order; the Set As Main handlers keep isMain
    ''' set on at most one entry per side.
    ''' </summary>
    Private Structure PortSettings
        Dim name As Object 'port name
        Dim side As MainForm.portSide 'port side
        Dim type As MainForm.portType 'port type
        Dim isMain As Boolean 'is main for the side
    End Structure

    ''' <summary>
    ''' Nothing means no ports chosen; the handlers detect this through the error UBound raises on
    ''' it.
    ''' </summary>
    Private masPorts() As PortSettings
    Private Sub AddBundle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' add image lists

        'var initialization
        masPorts = Nothing
        InOptionReal.Checked = True
        OutOptionReal.Checked = True
        ' Both list views share one image list, whose indices 3 to 8 are used for the port icons.
        InPortsListView.SmallImageList = MainForm.MainImageList
        OutPortsListView.SmallImageList = MainForm.MainImageList
        If (UpdateCombo = False) Then
            MainForm.log.Items.Add("UpdateCombo failed - " + Str(SSGetLastError()))
        End If
    End Sub
    'updates ports combo boxes
    'it remove all real ports existing in bundle on the receiving side
    'from ports combo and adds all real ports that exist in the system
    'to the ports combo. because the real port may be used for only
    'one side of bundle, so we can not add to the ports combo real
    'port which exists on the receiving side of the bundle
    Private Function UpdateCombo() As Boolean
        ' Any port named on either side of any existing bundle is left out of both combos,
        ' whatever its type. allCOM holds "COM1" at index 0 through "COM256" at index 255; used
        ' names are blanked to "" and skipped when filling.
        Dim i, j, k As Integer
        Dim allCOM(255), num As String
        Dim allBundles, inBundle, outBundle As Object
        Dim pos As Integer

        'clearing ports coombo box
        InPortsCombo.Items.Clear()
        OutPortsCombo.Items.Clear()

        'filling combo by all possible com names
        For i = 1 To 256
            allCOM(i - 1) = "COM" & Trim(Str(i))
        Next

        'getting the list of exsting bundles
        ' True unless a read below fails.
        UpdateCombo = True
        allBundles = 0
        inBundle = 0
        outBundle = 0
        If GetBundlesNames(allBundles) Then
            'if any bundle exists
            If IsArray(allBundles) Then
                'walk through all bundles
                For i = LBound(allBundles) To UBound(allBundles)
                    'get the list of ports on the first side of bundle
                    If GetPortsNamesByBundleAndSide(allBundles(i), MainForm.portSide.portInput, inBundle) Then
                        'if bundle contains ports on the first side
                        If IsArray(inBundle) Then
                            'walk through every port in bundle
                            For j = LBound(inBundle) To UBound(inBundle)
                                'walk throuhg every com
                                For k = LBound(allCOM) To UBound(allCOM)
                                    num = inBundle(j)
                                    ' InStr is 1-based, so Substring(0, pos - 1) keeps the text
                                    ' before the first space: for "COM3 x" pos is 5 and num
                                    ' becomes "COM3".
                                    pos = InStr(1, num, " ")
                                    If pos = 0 Then
                                        num = num
                                    Else
                                        num = num.Substring(0, pos - 1)
                                    End If
                                    'if current bundle + side + port is in the bundle
                                    'remove it from the combo
                                    If StrComp(allCOM(k), num) = 0 Then
                                        allCOM(k) = ""
                                    End If
                                Next
                            Next
                        End If
                    Else
                        'the case when bundle doesn't exist
                        MainForm.ShowError("GetPortsNamesByBundleAndSide")
                        UpdateCombo = False
                    End If
                    'get the list of ports on the second side of bundle
                    If GetPortsNamesByBundleAndSide(allBundles(i), MainForm.portSide.portOutput, outBundle) Then
                        'if bundle contains ports on the second side
                        If IsArray(outBundle) Then

                            'walk through every port in bundle
                            For j = LBound(outBundle) To UBound(outBundle)
                                'walk throuhg every com
                                For k = LBound(allCOM) To UBound(allCOM)
                                    num = outBundle(j)
                                    pos = InStr(1, num, " ")
                                    If pos = 0 Then
                                        num = num
                                    Else
                                        num = num.Substring(0, pos - 1)
                                    End If
                                    'if current bundle + side + port is in the bundle
                                    'remove it from the combo
                                    If StrComp(allCOM(k), num) = 0 Then
                                        allCOM(k) = ""
                                    End If
                                Next
                            Next
                        End If
                    Else
                        'the case when bundle doesn't exist
                        MainForm.ShowError("GetPortsNamesByBundleAndSide")
                        UpdateCombo = False
                    End If

                Next
            End If
            'adds all ports left in array to the combo
            For i = 0 To 255
                If StrComp(allCOM(i), "") <> 0 Then
                    InPortsCombo.Items.Add(allCOM(i))
                    OutPortsCombo.Items.Add(allCOM(i))
                End If
            Next
            'set current item
            If InPortsCombo.Items.Count > 0 Then
                InPortsCombo.SelectedIndex = 0
                OutPortsCombo.SelectedIndex = 0
            End If
        Else
            'adds all ports left in array to the combo
            For i = 0 To 255
                ' When the bundle list can't be read, all 256 names are offered.
                If StrComp(allCOM(i), "") <> 0 Then
                    InPortsCombo.Items.Add(allCOM(i))
                    OutPortsCombo.Items.Add(allCOM(i))
                End If
            Next
            'set current item
            If InPortsCombo.Items.Count > 0 Then
                InPortsCombo.SelectedIndex = 0
                OutPortsCombo.SelectedIndex = 0
            End If

            'there is no any bundle yet
            MainForm.ShowError("GetBundlesNames")
            UpdateCombo = False
        End If
        Exit Function
    End Function
    Private Sub InAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InAddButton.Click
        Dim tmpIndex As Integer
        Dim tmpTextSelected As String
        Dim tmpPS As PortSettings
        Dim currentSize As Integer

        ' The selected text is read before the selection moves below, since changing SelectedIndex
        ' changes Text.
        tmpIndex = InPortsCombo.SelectedIndex
        If tmpIndex < -1 Then
            Exit Sub
        End If
        'recording selected element
        tmpTextSelected = InPortsCombo.Text

        'setting current list index
        If tmpIndex >= (InPortsCombo.Items.Count - 1) Then
            ' With 5 items and the last one (index 4) selected, tmpIndex becomes 0 and the
            ' selection below moves to index 1.
            tmpIndex = 0
        End If

        'setting next selected item
        If InPortsCombo.Items.Count - 1 > 0 Then
            ' Both combos hold the same items in the same order, because UpdateCombo fills them
            ' together, so one index is valid for both. This needs at least two items; with one
            ' item the selection stays put.
            InPortsCombo.SelectedIndex = tmpIndex + 1
            OutPortsCombo.SelectedIndex = tmpIndex + 1
        End If

        'add to the ports table
        tmpPS.name = tmpTextSelected
        tmpPS.side = MainForm.portSide.portInput
        ' A new port is not main until Set As Main is used.
        tmpPS.isMain = False

        ' Load checks Real, and the radio buttons of one group box are mutually exclusive, so one
        ' of these three branches runs.
        If InOptionReal.Checked Then
            'add port to the bundle - real
            tmpPS.type = MainForm.portType.portReal
            ' Image indices into MainForm.MainImageList: 3 real, 5 virtual, 7 shared. The Set As
            ' Main handlers use the next index (4, 6, 8) for a main port and restore these for a
            ' demoted one.
            InPortsListView.Items.Add(tmpTextSelected, 3)
        End If

        If InOptionVirtual.Checked Then
            'add port to the bundle - virtual
            tmpPS.type = MainForm.portType.portVirtual
            InPortsListView.Items.Add(tmpTextSelected, 5)
        End If

        If InOptionShared.Checked Then
            'add port to the bundle - shared
            tmpPS.type = MainForm.portType.portShared
            InPortsListView.Items.Add(tmpTextSelected, 7)
        End If

        'implementation for array with port::struct added
        currentSize = -1

        ' UBound raises an error while masPorts is Nothing; the error is skipped, currentSize
        ' keeps -1, and the first port creates a one-element array. Resume Next stays in force for
        ' the rest of this procedure.
        On Error Resume Next
        currentSize = UBound(masPorts)
        If currentSize = -1 Then
            ReDim masPorts(0)
            masPorts(0) = tmpPS
        Else
            ' Grows by one slot per added port: with two ports (UBound 1) the array becomes 0 to 2
            ' and the new port goes at index 2.
            ReDim Preserve masPorts(currentSize + 1)
            masPorts(currentSize + 1) = tmpPS
        End If
    End Sub

    ''' <summary>
    ''' Same as InAddButton_Click for the output side; it also moves the selection in both combos.
    ''' </summary>
    Private Sub OutAddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutAddButton.Click
        Dim tmpIndex As Integer
        Dim tmpTextSelected As String
        Dim tmpPS As PortSettings
        Dim currentSize As Integer

        tmpIndex = OutPortsCombo.SelectedIndex
        If tmpIndex < -1 Then
            Exit Sub
        End If
        'recording selected element
        tmpTextSelected = OutPortsCombo.Text

        'setting current list index
        If tmpIndex >= (OutPortsCombo.Items.Count - 1) Then
            tmpIndex = 0
        End If

        'setting next selected item
        If OutPortsCombo.Items.Count - 1 > 0 Then
            InPortsCombo.SelectedIndex = tmpIndex + 1
            OutPortsCombo.SelectedIndex = tmpIndex + 1
        End If

        'add to the ports table
        tmpPS.name = tmpTextSelected
        tmpPS.side = MainForm.portSide.portOutput
        tmpPS.isMain = False

        If OutOptionReal.Checked Then
            'add port to the bundle - real
            tmpPS.type = MainForm.portType.portReal
            OutPortsListView.Items.Add(tmpTextSelected, 3)
        End If

        If OutOptionVirtual.Checked Then
            'add port to the bundle - virtual
            tmpPS.type = MainForm.portType.portVirtual
            OutPortsListView.Items.Add(tmpTextSelected, 5)
        End If

        If OutOptionShared.Checked Then
            'add port to the bundle - shared
            tmpPS.type = MainForm.portType.portShared
            OutPortsListView.Items.Add(tmpTextSelected, 7)
        End If

        'implementation for array with port::struct added
        currentSize = -1
        On Error Resume Next
        currentSize = UBound(masPorts)
        If currentSize = -1 Then
            ReDim masPorts(0)
            masPorts(0) = tmpPS
        Else
            ReDim Preserve masPorts(currentSize + 1)
            masPorts(currentSize + 1) = tmpPS
        End If
    End Sub

    ''' <summary>
    ''' Removes the focused item from the list view, then rebuilds masPorts without it. If nothing
    ''' is kept, masTemp stays Nothing and masPorts returns to the empty state that Ok_Click tests
    ''' with IsNot Nothing.
    ''' </summary>
    Private Sub InDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InDeleteButton.Click
        Dim item, i, currentSize As Integer
        Dim itemText As String
        Dim masTemp() As PortSettings
        'first: deleting from list view
        If InPortsListView.Items.Count = 0 Then
            Exit Sub
        End If
        'check if nothing is selected (focused)
        If InPortsListView.FocusedItem Is Nothing OrElse InPortsListView.FocusedItem.Index = -1 Then
            Exit Sub
        End If
        'getting selected item text
        itemText = InPortsListView.FocusedItem.Text
        'getting selected item index
        item = InPortsListView.FocusedItem.Index
        'deleting
        InPortsListView.Items.RemoveAt(item)

        'second: deleting from the ports list
        'delete all items with reffernce to this port
        For i = LBound(masPorts) To UBound(masPorts)
            If masPorts(i).side = MainForm.portSide.portInput Then
                ' The two comparisons together mean the names differ, ignoring case; every input
                ' entry with the focused name is dropped, and the kept entries stay in their
                ' original order.
                If (StrComp(itemText, masPorts(i).name, CompareMethod.Text) > 0) Or _
                        (StrComp(itemText, masPorts(i).name, CompareMethod.Text) < 0) Then
                    currentSize = -1
                    On Error Resume Next
                    currentSize = UBound(masTemp)
                    If currentSize = -1 Then
                        ReDim masTemp(0)
                        masTemp(0) = masPorts(i)
                    Else
                        ReDim Preserve masTemp(currentSize + 1)
                        masTemp(currentSize + 1) = masPorts(i)
                    End If
                End If
            End If
            If masPorts(i).side = MainForm.portSide.portOutput Then
                currentSize = -1
                On Error Resume Next
                currentSize = UBound(masTemp)
                If currentSize = -1 Then
                    ReDim masTemp(0)
                    masTemp(0) = masPorts(i)
                Else
                    ReDim Preserve masTemp(currentSize + 1)
                    masTemp(currentSize + 1) = masPorts(i)
                End If
            End If
        Next
        'copying ports list
        masPorts = masTemp
    End Sub

    ''' <summary>
    ''' Same as InDeleteButton_Click with sides swapped: every input entry is kept, and output
    ''' entries named like the focused item are dropped.
    ''' </summary>
    Private Sub OutDeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutDeleteButton.Click
        Dim item, i, currentSize As Integer
        Dim itemText As String
        Dim masTemp() As PortSettings
        'first: deleting from list view
        If OutPortsListView.Items.Count = 0 Then
            Exit Sub
        End If
        'check if nothing is selected (focused)
        If OutPortsListView.FocusedItem Is Nothing OrElse OutPortsListView.FocusedItem.Index = -1 Then
            Exit Sub
        End If
        'getting selected item text
        itemText = OutPortsListView.FocusedItem.Text
        'getting selected item index
        item = OutPortsListView.FocusedItem.Index
        'deleting
        OutPortsListView.Items.RemoveAt(item)

        'second: deleting from the ports list
        'delete all items with reffernce to this port
        For i = LBound(masPorts) To UBound(masPorts)
            If masPorts(i).side = MainForm.portSide.portOutput Then
                If (StrComp(itemText, masPorts(i).name, CompareMethod.Text) > 0) Or _
                        (StrComp(itemText, masPorts(i).name, CompareMethod.Text) < 0) Then
                    currentSize = -1
                    On Error Resume Next
                    currentSize = UBound(masTemp)
                    If currentSize = -1 Then
                        ReDim masTemp(0)
                        masTemp(0) = masPorts(i)
                    Else
                        ReDim Preserve masTemp(currentSize + 1)
                        masTemp(currentSize + 1) = masPorts(i)
                    End If
                End If
            End If
            If masPorts(i).side = MainForm.portSide.portInput Then
                currentSize = -1
                On Error Resume Next
                currentSize = UBound(masTemp)
                If currentSize = -1 Then
                    ReDim masTemp(0)
                    masTemp(0) = masPorts(i)
                Else
                    ReDim Preserve masTemp(currentSize + 1)
                    masTemp(currentSize + 1) = masPorts(i)
                End If
            End If
        Next
        'copying ports list
        masPorts = masTemp
    End Sub

    ''' <summary>
    ''' Keeps only output entries; with no output ports masPorts becomes Nothing. When masPorts is
    ''' already Nothing, UBound fails, currentSize stays -1 and nothing is cleared.
    ''' </summary>
    Private Sub InDeleteAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InDeleteAllButton.Click
        Dim i, currentSize As Integer
        Dim masTemp() As PortSettings
        'deleting
        currentSize = -1
        On Error Resume Next
        currentSize = UBound(masPorts)
        If currentSize > -1 Then
            For i = 0 To UBound(masPorts)
                If masPorts(i).side = MainForm.portSide.portOutput Then
                    currentSize = -1
                    On Error Resume Next
                    currentSize = UBound(masTemp)
                    If currentSize = -1 Then
                        ReDim masTemp(0)
                        masTemp(0) = masPorts(i)
                    Else
                        ReDim Preserve masTemp(currentSize + 1)
                        masTemp(currentSize + 1) = masPorts(i)
                    End If
                End If
            Next
            'copying ports list
            masPorts = masTemp
            InPortsListView.Items.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Keeps only input entries; with no input ports masPorts becomes Nothing. When masPorts is
    ''' already Nothing, nothing is cleared.
    ''' </summary>
    Private Sub OutDeleteAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutDeleteAllButton.Click
        Dim i, currentSize As Integer
        Dim masTemp() As PortSettings
        'deleting
        currentSize = -1
        On Error Resume Next
        currentSize = UBound(masPorts)
        If currentSize > -1 Then
            For i = 0 To UBound(masPorts)
                If masPorts(i).side = MainForm.portSide.portInput Then
                    currentSize = -1
                    On Error Resume Next
                    currentSize = UBound(masTemp)
                    If currentSize = -1 Then
                        ReDim masTemp(0)
                        masTemp(0) = masPorts(i)
                    Else
                        ReDim Preserve masTemp(currentSize + 1)
                        masTemp(currentSize + 1) = masPorts(i)
                    End If
                End If
            Next
            'copying ports list
            masPorts = masTemp
            OutPortsListView.Items.Clear()
        End If

    End Sub

    Private Sub InSetMainButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InSetMainButton.Click
        Dim i, item As Integer
        Dim itemText, oldText As String

        oldText = ""

        'first: frame selected item
        item = -1
        ' FocusedItem is Nothing when no item has focus; reading Index then raises an error that
        ' is skipped, item stays -1 and the sub exits below.
        On Error Resume Next
        item = InPortsListView.FocusedItem.Index

        'check if nothing is selected (focused)
        If item = -1 Then
            Exit Sub
        End If

        'getting selected item text
        itemText = InPortsListView.FocusedItem.Text

        're-frame old main port as  port and write it to oldText variable
        For i = 0 To UBound(masPorts)
            ' Any main port on the input side is cleared first, so at most one input entry has
            ' isMain set at a time.
            If masPorts(i).side = MainForm.portSide.portInput Then

                If masPorts(i).isMain = True Then
                    masPorts(i).isMain = False
                    oldText = masPorts(i).name
                    Dim lvi As ListViewItem
                    ' Only an item whose whole text is the port name matches, so "COM1" does not
                    ' find "COM10".
                    lvi = InPortsListView.FindItemWithText(masPorts(i).name, False, 0, False)
                    If masPorts(i).type = MainForm.portType.portReal Then
                        lvi.ImageIndex = 3
                    End If
                    If masPorts(i).type = MainForm.portType.portVirtual Then
                        lvi.ImageIndex = 5
                    End If
                    If masPorts(i).type = MainForm.portType.portShared Then
                        lvi.ImageIndex = 7
                    End If

                End If
            End If
        Next

        ' When the focused port was already main, the loop above has just cleared it, so this exit
        ' leaves the side with no main port; clicking Set As Main twice on one port toggles it
        ' off.
        If StrComp(oldText, itemText) = 0 Then
            Exit Sub
        End If


        'set new main port
        For i = 0 To UBound(masPorts)
            If masPorts(i).side = MainForm.portSide.portInput Then
                If StrComp(masPorts(i).name, itemText) = 0 Then
                    masPorts(i).isMain = True
                    Dim lvi As ListViewItem
                    lvi = InPortsListView.FindItemWithText(itemText, False, 0, False)
                    If masPorts(i).type = MainForm.portType.portReal Then
                        lvi.ImageIndex = 4
                    End If
                    If masPorts(i).type = MainForm.portType.portVirtual Then
                        lvi.ImageIndex = 6
                    End If
                    If masPorts(i).type = MainForm.portType.portShared Then
                        lvi.ImageIndex = 8
                    End If

                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Same rules as InSetMainButton_Click for the output side; choosing the current main port
    ''' removes its main flag.
    ''' </summary>
    Private Sub OutSetMainButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutSetMainButton.Click
        Dim i, item As Integer
        Dim itemText, oldText As String

        oldText = ""

        'first: frame selected item
        item = -1
        On Error Resume Next
        item = OutPortsListView.FocusedItem.Index

        'check if nothing is selected (focused)
        If item = -1 Then
            Exit Sub
        End If

        'getting selected item text
        itemText = OutPortsListView.FocusedItem.Text

        're-frame old main port as usual port and write it to oldText variable
        For i = 0 To UBound(masPorts)
            If masPorts(i).side = MainForm.portSide.portOutput Then
                If masPorts(i).isMain = True Then
                    masPorts(i).isMain = False
                    oldText = masPorts(i).name
                    Dim lvi As ListViewItem
                    lvi = OutPortsListView.FindItemWithText(masPorts(i).name, False, 0, False)
                    If masPorts(i).type = MainForm.portType.portReal Then
                        lvi.ImageIndex = 3
                    End If
                    If masPorts(i).type = MainForm.portType.portVirtual Then
                        lvi.ImageIndex = 5
                    End If
                    If masPorts(i).type = MainForm.portType.portShared Then
                        lvi.ImageIndex = 7
                    End If
                End If
            End If
        Next

        If StrComp(oldText, itemText) = 0 Then
            Exit Sub
        End If

        'set new main port
        For i = 0 To UBound(masPorts)
            If masPorts(i).side = MainForm.portSide.portOutput Then
                If StrComp(masPorts(i).name, itemText) = 0 Then
                    masPorts(i).isMain = True
                    Dim lvi As ListViewItem
                    lvi = OutPortsListView.FindItemWithText(itemText, False, 0, False)
                    If masPorts(i).type = MainForm.portType.portReal Then
                        lvi.ImageIndex = 4
                    End If
                    If masPorts(i).type = MainForm.portType.portVirtual Then
                        lvi.ImageIndex = 6
                    End If
                    If masPorts(i).type = MainForm.portType.portShared Then
                        lvi.ImageIndex = 8
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim bundleStr, bundleName, portStr As Object
        Dim portSide As MainForm.portSide
        Dim portType As MainForm.portType
        Dim i, num As Integer
        Dim allBundles As Object

        'get free bundle name
        bundleStr = "Complex Bundle 1"
        ' If GetBundlesNames fails or returns no list, the default name above is used as is.
        num = 1
        allBundles = 0
        If GetBundlesNames(allBundles) Then
            If IsArray(allBundles) Then
NewName:
                ' Str puts a leading space before a positive number, so num 1 gives "Complex
                ' Bundle 1". After each clash the scan restarts from the first name: with "Complex
                ' Bundle 1" and "Complex Bundle 2" present, num runs 1, 2, 3 and the name is
                ' "Complex Bundle 3".
                bundleStr = "Complex Bundle" & Str(num)
                For i = LBound(allBundles) To UBound(allBundles)
                    If StrComp(allBundles(i), bundleStr) = 0 Then
                        num = num + 1
                        GoTo NewName
                    End If
                Next
            End If
        Else
            MainForm.ShowError("BundleSetMainPortForSide")
        End If

        'add bundle
        bundleName = bundleStr
        If AddBundle(bundleName) Then
            'if bundle was added
            MainForm.log.Items.Add("New bundle '" + bundleName + "' was added")
            If masPorts IsNot Nothing Then
                For i = LBound(masPorts) To UBound(masPorts)
                    'bundle value arleady in current bundle
                    bundleName = bundleStr
                    portStr = masPorts(i).name
                    portSide = masPorts(i).side
                    portType = masPorts(i).type
                    ' Ports are added in masPorts order; on the first failure the whole bundle is
                    ' deleted and the remaining ports are skipped.
                    If (BundleAddPort(bundleName, portSide, portStr, portType) = False) Then
                        MainForm.ShowError("BundleAddPort")
                        DeleteBundle(bundleName)
                        MainForm.log.Items.Add("Bundle '" + bundleName + "' was removed")
                        Exit For
                    Else
                        MainForm.log.Items.Add("port '" + _
                        portStr + "' was added to '" + bundleName + "'")
                        'set port as main
                        If masPorts(i).isMain = True Then
                            'bundle value arleady in current bundle and port arleady in the bundle
                            bundleName = bundleStr
                            ' The main flag is applied right after its own port is added, since
                            ' the port has to be in the bundle first; a failure here is only
                            ' reported and the bundle is kept.
                            portStr = masPorts(i).name
                            portSide = masPorts(i).side
                            If BundleSetMainPortForSide(bundleName, portSide, portStr) = False Then
                                MainForm.ShowError("BundleSetMainPortForSide")
                            End If
                        End If
                    End If
                Next
            End If
        Else
            'bundle value doesn's exist in this module
            MainForm.ShowError("AddBundle")
        End If

        ' Clearing masPorts and closing happen on every path, including when AddBundle fails, so
        ' the chosen ports are not kept.
        masPorts = Nothing
        Me.Close()
    End Sub

End Class
