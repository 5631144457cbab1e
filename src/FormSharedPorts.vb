' Shows the applications connected to a shared port, with their access rights and byte counts.
' Load parses the port name from the node selected in MainForm's tree, keeps it in gPortName and
' calls BuildTree; Refresh calls BuildTree again with that name, which rebuilds the tree from
' SharedGetPortApplications.
Imports VB.net.MainForm


Public Class FormSharedPorts

    Private gPortName As String

    Private Sub FormSharedPorts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Shares the main tree's images so the image keys used in BuildTree resolve.
        AppsTree.ImageList = MainForm.MainTreeView.ImageList

        Dim PortName As String
        PortName = MainForm.MainTreeView.SelectedNode.Name
        Dim pnode As String
        Dim pside As portSide

        ' The node name is read as node\side\port text, e.g. "X\IN\COM5 (x)" gives pnode "X", the
        ' IN side and PortName "COM5".
        Dim w1 As Integer = InStr(1, PortName, "\")
        Dim w2 As Integer = InStr(w1 + 1, PortName, "\")

        ' Failed steps are skipped; if the port text has no space, Substring(0, -1) fails and
        ' PortName keeps everything after the second backslash.
        On Error Resume Next
        pnode = PortName.Substring(0, w1 - 1)
        On Error Resume Next
        If StrComp("IN", Mid(PortName, w1 + 1, w2 - w1 - 1).ToUpper, CompareMethod.Binary) = 0 Then pside = portSide.portInput
        If StrComp("OUT", Mid(PortName, w1 + 1, w2 - w1 - 1).ToUpper, CompareMethod.Binary) = 0 Then pside = portSide.portOutput
        On Error Resume Next
        PortName = PortName.Substring(w2, Len(PortName) - w2)
        w1 = InStr(1, PortName, " ", CompareMethod.Binary)

        PortName = PortName.Substring(0, w1 - 1)
        ' Errors past the parsing are not skipped.
        On Error GoTo 0

        gPortName = PortName

        BuildTree(PortName)


    End Sub


    Private Function BuildTree(ByVal PortName As String) As Long

        ' Cleared first so Refresh does not add duplicate nodes.
        AppsTree.Nodes.Clear()

        Dim nSharedNode As TreeNode = AppsTree.Nodes.Add(PortName, PortName, "Shared", "Shared")
        Dim nAppsNode As TreeNode = nSharedNode.Nodes.Add("Apps", "Connected applications...", "Apps", "Apps")


        Dim applications As Object = 0
        Dim num As Long
        Dim appnode As TreeNode
        Dim appname, appinfo, dataRecieved, dataSent As String

        ' Applications are listed only when the query succeeds and returns something.
        If SharedGetPortApplications(PortName, applications) Then

            If applications IsNot Nothing Then

                For num = LBound(applications) To UBound(applications)
                    ' Each entry holds the name at 0, an access code at 1, received bytes at 2 and
                    ' sent bytes at 3.
                    appname = applications(num)(0)
                    appnode = nAppsNode.Nodes.Add("app", appname, "App", "App")

                    appinfo = ""
                    ' The code is a bit set, 1 Read, 2 Write, 4 Control, so 5 gives
                    ' Read/-/Control; values outside 0–7 leave the text empty.
                    If applications(num)(1) = 0 Then appinfo = "-/-/-"
                    If applications(num)(1) = 1 Then appinfo = "Read/-/-"
                    If applications(num)(1) = 2 Then appinfo = "-/Write/-"
                    If applications(num)(1) = 3 Then appinfo = "Read/Write/-"
                    If applications(num)(1) = 4 Then appinfo = "-/-/Control"
                    If applications(num)(1) = 5 Then appinfo = "Read/-/Control"
                    If applications(num)(1) = 6 Then appinfo = "-/Write/Control"
                    If applications(num)(1) = 7 Then appinfo = "Read/Write/Control"

                    appnode.Nodes.Add("", appinfo, "rwc", "rwc")

                    dataSent = "Data sent: " & applications(num)(3) & " Bytes"
                    appnode.Nodes.Add("", dataSent, "Sent", "Sent")
                    dataRecieved = "Data recieved: " & applications(num)(2) & " Bytes"
                    appnode.Nodes.Add("", dataRecieved, "recieve", "recieve")

                Next

            End If

        End If

        AppsTree.ExpandAll()


    End Function

    Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Refresh.Click
        BuildTree(gPortName)
    End Sub
End Class
