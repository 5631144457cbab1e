' Lets the user edit which applications may read, write or control one shared port, then sends the
' edited list to the permission functions. Load takes the bundle, side and port from the name of
' the main form's selected tree node, keeps them in the three fields and fills the list with each
' application path and its current code. Browse, Setup, Unsetup and selecting a row change only
' the list on screen. Ok clears every permission on the port and sends each row again, while
' Cancel closes without calling any permission function.
Option Explicit On 

Public Class FormSharedPortSetting
    ''' <summary>
    ''' These three fields are set only in Load and read back in Ok, so Ok works on the port that
    ''' was selected when the form opened.
    ''' </summary>
    Private gBundle As String
    Private gSide As MainForm.portSide
    Private gPort As String

    Private Sub Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Browse.Click
        ' The chosen file name only fills the path box; nothing joins the list until Setup is
        ' clicked.
        OpenFileDialog1.ShowDialog()
        path.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub FormSharedPortSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bundleNameAsString As String
        Dim portNameAsString As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim side As MainForm.portSide
        Dim listItem As ListViewItem
        Dim tmpPos As Integer
        Dim TreeViewNameSubString As String

        ' The node name must hold at least two backslashes. For example, "B\IN\P x" gives tmpPos 2
        ' and i 5, so the bundle is "B", the side text is Mid(name, 3, 2) = "IN" and the port is
        ' "P x".
        tmpPos = InStr(1, MainForm.MainTreeView.SelectedNode.Name, "\")
        i = InStr(tmpPos + 1, MainForm.MainTreeView.SelectedNode.Name, "\")

        bundleNameAsString = MainForm.MainTreeView.SelectedNode.Name.Substring(0, tmpPos - 1)
        TreeViewNameSubString = Mid(MainForm.MainTreeView.SelectedNode.Name, tmpPos + 1, i - tmpPos - 1)

        ' If the middle part is neither "IN" nor "OUT", side keeps the enum's zero value.
        If StrComp(TreeViewNameSubString, "IN") = 0 Then
            side = MainForm.portSide.portInput
        End If
        If StrComp(TreeViewNameSubString, "OUT") = 0 Then
            side = MainForm.portSide.portOutput
        End If

        portNameAsString = MainForm.MainTreeView.SelectedNode.Name.Substring(i, Len(MainForm.MainTreeView.SelectedNode.Name) - i)

        ' Anything from the first space onward is cut off, so "P x" becomes the port "P".
        tmpPos = InStr(1, portNameAsString, " ")
        If tmpPos > 0 Then
            portNameAsString = portNameAsString.Substring(0, tmpPos - 1)
        End If

        ' The boxes start all checked, so a path added without touching them gets "RWC".
        CheckControl.Checked = True
        CheckRead.Checked = True
        CheckWrite.Checked = True

        gBundle = bundleNameAsString
        gSide = side
        gPort = portNameAsString

        Dim listAppPerm As Object = 0
        Dim listPerm As Object = 0

        ' Rows are built only when the call returns True and listAppPerm is not Nothing; listPerm
        ' is read with the same index j, so both lists are taken as parallel.
        If SharedPortGetAppPermissions(bundleNameAsString, side, portNameAsString, listAppPerm, listPerm) Then
            If listAppPerm IsNot Nothing Then
                For j = LBound(listAppPerm) To UBound(listAppPerm)
                    listItem = ListView1.Items.Add(CStr(listAppPerm(j)))

                    ' Codes are bit sums: 1 read, 2 write, 4 control. For example, 5 is read plus
                    ' control, shown as "R-C". A code outside 0 to 7 is shown as "---".
                    If StrComp(listPerm(j), "0") = 0 Then
                        listItem.SubItems.Add("---")
                    End If
                    If StrComp(listPerm(j), "1") = 0 Then
                        listItem.SubItems.Add("R--")
                    End If
                    If StrComp(listPerm(j), "2") = 0 Then
                        listItem.SubItems.Add("-W-")
                    End If
                    If StrComp(listPerm(j), "3") = 0 Then
                        listItem.SubItems.Add("RW-")
                    End If
                    If StrComp(listPerm(j), "4") = 0 Then
                        listItem.SubItems.Add("--C")
                    End If
                    If StrComp(listPerm(j), "5") = 0 Then
                        listItem.SubItems.Add("R-C")
                    End If
                    If StrComp(listPerm(j), "6") = 0 Then
                        listItem.SubItems.Add("-WC")
                    End If
                    If StrComp(listPerm(j), "7") = 0 Then
                        listItem.SubItems.Add("RWC")
                    End If
                    If listItem.SubItems.Count = 1 Then
                        listItem.SubItems.Add("---")
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub Unsetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Unsetup.Click

        ' Without a focused row there is nothing to remove.
        If ListView1.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' The row leaves only the list; the port loses the permission when Ok runs, because Ok
        ' clears all permissions and sends back only the rows that remain.
        ListView1.FocusedItem.Remove()

    End Sub

    Private Sub Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Setup.Click
        Dim listCustomItem As ListViewItem
        Dim Permissions As String
        Dim tmp As ListViewItem

        ' The text is always three characters: position 1 is R or -, 2 is W or -, 3 is C or -.
        ' Read and control checked with write unchecked gives "R-C".
        If CheckRead.Checked Then
            Permissions = "R"
        Else
            Permissions = "-"
        End If

        If CheckWrite.Checked Then
            Permissions = Permissions & "W"
        Else
            Permissions = Permissions & "-"
        End If

        If CheckControl.Checked Then
            Permissions = Permissions & "C"
        Else
            Permissions = Permissions & "-"
        End If

        ' An existing row is updated instead of adding a second row for the same path; only the
        ' whole path matches.
        tmp = ListView1.Items.Cast(Of ListViewItem).FirstOrDefault(Function(item) StrComp(item.Text, path.Text, CompareMethod.Text) = 0)
        ' The match ignores case, so "C:\A.exe" and "c:\a.exe" count as the same path.
        If tmp Is Nothing Then
            listCustomItem = ListView1.Items.Add(path.Text)
            listCustomItem.SubItems.Add(Permissions)
        Else
            ' SubItems(1) is the permission column that Load and this method fill.
            tmp.SubItems(1).Text = Permissions
        End If

    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim read As String
        Dim write As String
        Dim ctrl As String


        If ListView1.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' Loading the path lets a following Setup click update this same row.
        path.Text = ListView1.FocusedItem.Text

        CheckRead.Checked = False
        CheckWrite.Checked = False
        CheckControl.Checked = False

        ' Characters are read by position, in the same layout Setup writes, so "-WC" checks only
        ' write and control.
        read = Mid(ListView1.FocusedItem.SubItems(1).Text, 1, 1)
        write = Mid(ListView1.FocusedItem.SubItems(1).Text, 2, 1)
        ctrl = Mid(ListView1.FocusedItem.SubItems(1).Text, 3, 1)


        If StrComp(read, "R") = 0 Then
            CheckRead.Checked = True
        End If

        If StrComp(write, "W") = 0 Then
            CheckWrite.Checked = True
        End If

        If StrComp(ctrl, "C") = 0 Then
            CheckControl.Checked = True
        End If

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' The list edits are dropped because only Ok sends them.
        Me.Close()
    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim bundleNameAsString As String
        Dim portNameAsString As String
        Dim path As String
        Dim permission As Long
        Dim i As Integer
        Dim j As Integer
        Dim side As MainForm.portSide

        bundleNameAsString = gBundle
        portNameAsString = gPort
        side = gSide

        ' Everything is cleared first so that paths removed from the list lose their permission; a
        ' failure is reported but the rows are still sent.
        If Not SharedDelAllPermissions(bundleNameAsString, side, portNameAsString) Then
            MainForm.ShowError("SharedDelAllPermissions")
        End If

        For j = 0 To ListView1.Items.Count - 1
            ' The codes are the reverse of the codes decoded in Load; for example "RW-" gives 1 +
            ' 2 = 3.
            If StrComp(ListView1.Items(j).SubItems(1).Text, "---") = 0 Then
                permission = 0
            End If
            If StrComp(ListView1.Items(j).SubItems(1).Text, "R--") = 0 Then
                permission = 1
            End If
            If StrComp(ListView1.Items(j).SubItems(1).Text, "-W-") = 0 Then
                permission = 2
            End If
            If StrComp(ListView1.Items(j).SubItems(1).Text, "RW-") = 0 Then
                permission = 3
            End If
            If StrComp(ListView1.Items(j).SubItems(1).Text, "--C") = 0 Then
                permission = 4
            End If
            If StrComp(ListView1.Items(j).SubItems(1).Text, "R-C") = 0 Then
                permission = 5
            End If
            If StrComp(ListView1.Items(j).SubItems(1).Text, "-WC") = 0 Then
                permission = 6
            End If
            If StrComp(ListView1.Items(j).SubItems(1).Text, "RWC") = 0 Then
                permission = 7
            End If

            path = ListView1.Items(j).Text

            ' A failed row is reported and the loop goes on with the next row.
            If Not SharedPortSetPermissionsForApp(bundleNameAsString, side, portNameAsString, path, permission) Then
                MainForm.ShowError("SharedPortSetPermissionsForApp")
            End If
        Next

        Me.Close()
    End Sub
End Class
