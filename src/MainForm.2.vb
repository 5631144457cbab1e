''' <summary>
''' Manages connections through the sec_ API and shows them in a two-level tree: sec_ConnectService
''' runs on load, sec_DisconnectService runs on close, and the tree is built only if the connect
''' call succeeds. RefreshTree clears the tree and adds one root node per connection, keyed and
''' labelled by its "name" parameter. Under each root it adds four child nodes built from queried
''' port, protocol, connection-count and traffic parameters. Delete and Edit turn the selected node,
''' or its parent, back into an id by name through ConnectionNameToID; the tree is rebuilt after a
''' delete, and after Add or Edit only when the dialog returns OK. Failed calls are written to the
''' log list by ShowError, and ConnectionData, ResetConnectionStruct and SetComboboxTags provide a
''' settings record, its default values and the dotted parameter paths for those settings.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' Settings record whose field names follow the dotted parameter paths, with dots turned into
    ''' underscores and an s_ (string) or i_ (integer) prefix.
    ''' </summary>
    Structure ConnectionData
        Dim s_port_settings As String
        Dim i_port_sendmode_mode As Integer
        Dim i_port_sendmode_param As Integer
        Dim i_protocol_access_read As Integer
        Dim i_protocol_access_write As Integer
        Dim i_protocol_paired_enable As Integer
        Dim i_protocol_telnet_dtr As Integer
        Dim i_protocol_telnet_rts As Integer
        Dim i_protocol_telnet_dcd As Integer
        Dim i_protocol_reconnect_enable As Integer
        Dim i_protocol_reconnect_timeout As Integer
        Dim i_protocol_portisopen_enable As Integer
        Dim i_protocol_maxconnections_value As Integer
        Dim i_protocol_dynamic_enable As Integer
        Dim i_network_nagle_enable As Integer
        Dim i_network_keepalive_enable As Integer
        Dim i_network_keepalive_timeout As Integer
        Dim i_network_keepalive_noreply As Integer
        Dim i_network_break_enable As Integer
        Dim i_network_break_timeout As Integer
        Dim s_security_auth_dll As String
        Dim s_security_auth_pwd As String
        Dim i_security_auth_enable As Integer
        Dim s_security_crypt_dll As String
        Dim i_security_crypt_enable As Integer
        Dim s_proxy_type As String
        Dim i_proxy_dns As Integer
        Dim s_proxy_host_name As String
        Dim i_proxy_host_port As Integer
        Dim s_proxy_auth_user As String
        Dim s_proxy_auth_pwd As String
        Dim i_ctrlsconn_dtr As Integer
        Dim i_ctrlsconn_rts As Integer
        Dim i_ctrlsconn_dcd As Integer
        Dim i_ctrldisconn_dtr As Integer
        Dim i_ctrldisconn_rts As Integer
        Dim i_ctrldisconn_dcd As Integer
    End Structure

    ''' <summary>
    ''' Matched against the value read from a connection's "type" parameter in RefreshTree to choose
    ''' the protocol and connection-count node text.
    ''' </summary>
    Public Enum CONNECTION_TYPE
        CONNECTION_TYPE_SERVER = 0
        CONNECTION_TYPE_CLIENT = 1
        CONNECTION_TYPE_UDP = 2
    End Enum

    Private bRet As Boolean

    ''' <summary>
    ''' Adds the caller's name and sec_GetLastError's code to the log list; returning False from an
    ''' Integer function gives the caller 0.
    ''' </summary>
    Public Function ShowError(ByVal funcName As String) As Integer
        Dim nerr As Integer
        nerr = sec_GetLastError()
        log.Items.Add(funcName & " failed with error - " & nerr)
        Return False
    End Function

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim host As Object = "."

        ' The tree is filled only after the service connection succeeds; otherwise the failure is
        ' logged and the tree stays empty.
        If sec_ConnectService(host) Then
            RefreshTree()
        Else
            ShowError("sec_ConnectService")
        End If

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Pairs with sec_ConnectService in the Load handler.
        sec_DisconnectService()
    End Sub

    Public Function RefreshTree() As Boolean
        Dim i As Integer
        Dim connection_count As Integer
        Dim count As Long
        Dim tmp_name As Object
        Dim tmp_type As Object
        Dim id As Long
        ' Everything is rebuilt from scratch on each call, so node keys and texts always come from
        ' the current parameter values.
        TreeView.Nodes.Clear()
        Dim connections As Object = 0
        Dim port_is_real As Boolean
        If sec_GetConnectionsList(connections) Then
            If IsArray(connections) Then
                For i = LBound(connections) To UBound(connections)
                    ' Only list entries of Integer variant type are treated as connection ids; any
                    ' other entry adds no node.
                    If (VarType(connections(i)) = VariantType.Integer) Then
                        id = connections(i)
                        Dim str_state As String = ""
                        tmp_name = 0
                        tmp_type = 0
                        bRet = sec_GetParam(CInt(id), "name", tmp_name)
                        bRet = sec_GetParam(CInt(id), "type", tmp_type)
                        ' The node text is the connection name; Delete_Click and Edit_Click read
                        ' this text later to look the id up again.
                        Dim parentconnectionNode As TreeNode = TreeView.Nodes.Add(tmp_name, tmp_name, "connection", "connection")

                        Dim tmp_port_state As Object = 0
                        Dim tmp_port_name As Object = 0
                        Dim tmp_port_type As Object = 0
                        Dim tmp_port_iossettings_data As Object = 0
                        bRet = sec_GetParam(CInt(id), "port.name", tmp_port_name)
                        bRet = sec_GetParam(CInt(id), "port.type", tmp_port_type)
                        bRet = sec_GetParam(CInt(id), "status.port.state", tmp_port_state)
                        bRet = sec_GetParam(CInt(id), "status.port.settings", tmp_port_iossettings_data)
                        ' The port counts as real unless its type string equals "Virtual"
                        ' (case-insensitive), so a missing or unknown type gives the real wording.
                        port_is_real = True
                        If Not tmp_port_type Is Nothing Then
                            If StrComp(tmp_port_type.ToString, "Real", vbTextCompare) = 0 Then
                                port_is_real = True
                            ElseIf StrComp(tmp_port_type.ToString, "Virtual", vbTextCompare) = 0 Then
                                port_is_real = False
                            End If
                        End If
                        ' Port states 0 to 3 each choose a label; any other state leaves str_state
                        ' empty, and an empty status node is added.
                        If tmp_port_state = 0 Then
                            If port_is_real = True Then
                                str_state = tmp_port_name + " Real N/A"
                            Else
                                str_state = tmp_port_name + " Virtual Error"
                            End If
                        End If

                        If tmp_port_state = 1 Then
                            If port_is_real = True Then
                                str_state = tmp_port_name + " Real N/A"
                            Else
                                str_state = tmp_port_name + " Virtual Created"
                            End If
                        End If

                        ' Only state 2 shows the settings string, e.g. name COM5, virtual,
                        ' settings "9600,N,8,1" gives "COM5 Virtual 9600,N,8,1".
                        If tmp_port_state = 2 Then
                            If port_is_real = True Then
                                str_state = tmp_port_name + " Real " + tmp_port_iossettings_data
                            Else
                                str_state = tmp_port_name + " Virtual " + tmp_port_iossettings_data
                            End If
                        End If

                        If tmp_port_state = 3 Then
                            If port_is_real = True Then
                                str_state = tmp_port_name + " Real Closed"
                            Else
                                str_state = tmp_port_name + " Virtual Closed"
                            End If
                        End If

                        parentconnectionNode.Nodes.Add(str_state, str_state, "status", "status")

                        Dim tmp_protocol_type As Object = 0
                        Dim tmp_network_incomeport_port As Object = 0
                        Dim tmp_status_serverstate_state As Object = 0
                        bRet = sec_GetParam(CInt(id), "protocol.type", tmp_protocol_type)
                        bRet = sec_GetParam(CInt(id), "network.incomeport.port", tmp_network_incomeport_port)
                        bRet = sec_GetParam(CInt(id), "status.serverstate.state", tmp_status_serverstate_state)

                        ' For servers the server-state code adds a suffix, e.g. protocol TCP, port
                        ' 8000, state 2 gives "TCP Server 8000 Listening"; codes outside 0 to 4
                        ' add none.
                        If tmp_type = CONNECTION_TYPE.CONNECTION_TYPE_SERVER Then
                            str_state = tmp_protocol_type + " Server " + CStr(tmp_network_incomeport_port)
                            If tmp_status_serverstate_state = 0 Then
                                str_state = str_state & " Disconnected"
                            End If
                            If tmp_status_serverstate_state = 1 Then
                                str_state = str_state & " Connected and listening"
                            End If
                            If tmp_status_serverstate_state = 2 Then
                                str_state = str_state & " Listening"
                            End If
                            If tmp_status_serverstate_state = 3 Then
                                str_state = str_state & " Out of capacity"
                            End If
                            If tmp_status_serverstate_state = 4 Then
                                str_state = str_state & " Error"
                            End If
                        End If

                        ' A type value other than 0, 1 or 2 matches none of these blocks, so
                        ' str_state still holds the port status text and the protocol node repeats
                        ' it.
                        If tmp_type = CONNECTION_TYPE.CONNECTION_TYPE_CLIENT Then
                            str_state = "Protocol: " & CStr(tmp_protocol_type) & " Client"
                        End If

                        If tmp_type = CONNECTION_TYPE.CONNECTION_TYPE_UDP Then
                            str_state = "Protocol: " & CStr(tmp_protocol_type) & " UDP Client"
                        End If

                        parentconnectionNode.Nodes.Add(str_state, str_state, "protocol", "protocol")

                        Dim tmp_protocol_maxconnections_value As Object = 0
                        Dim tmp_status_serverstate_activeconns As Object = 0
                        Dim tmp_status_remotehost As Object = 0
                        ' The maximum is read for every connection but is shown only in the server
                        ' line below.
                        sec_GetParam(CInt(id), "protocol.maxconnections.value", tmp_protocol_maxconnections_value)
                        sec_GetParam(CInt(id), "status.serverstate.activeconns", tmp_status_serverstate_activeconns)

                        ' Servers show active versus maximum connections, e.g. 3 and 25 give
                        ' "Active connections: 3/25". Other types count their remote-host entries
                        ' instead.
                        If (tmp_type = CONNECTION_TYPE.CONNECTION_TYPE_SERVER) Then
                            str_state = "Active connections: " & CStr(tmp_status_serverstate_activeconns) & "/" & CStr(tmp_protocol_maxconnections_value)
                        Else
                            sec_GetParam(CInt(id), "status.remotehost", tmp_status_remotehost)
                            connection_count = 0
                            count = 0
                            If IsArray(tmp_status_remotehost) Then
                                ' Every entry adds to the total, but only array entries whose
                                ' element at index 2 equals "1" add to the connected count. For
                                ' example, three entries with two flagged give "Connected to 2
                                ' from 3".
                                For j As Integer = LBound(tmp_status_remotehost) To UBound(tmp_status_remotehost)
                                    count = count + 1
                                    If IsArray(tmp_status_remotehost(j)) Then
                                        If (StrComp("1", tmp_status_remotehost(j)(2), vbTextCompare) = 0) Then
                                            connection_count = connection_count + 1
                                        End If
                                    End If
                                Next
                            End If
                            str_state = "Connected to " & connection_count & " from " & count
                        End If

                        parentconnectionNode.Nodes.Add(str_state, str_state, "activeconnections", "activeconnections")

                        Dim tmp_status_stat_sent As Object = 0
                        Dim tmp_status_stat_recv As Object = 0
                        sec_GetParam(CInt(id), "status.stat.sent", tmp_status_stat_sent)
                        sec_GetParam(CInt(id), "status.stat.recv", tmp_status_stat_recv)
                        ' The byte counters are shown exactly as returned, through CStr.
                        str_state = "Sent: " & CStr(tmp_status_stat_sent) & " bytes / Received: " & CStr(tmp_status_stat_recv) & "  bytes"
                        parentconnectionNode.Nodes.Add(str_state, str_state, "sendresv", "sendresv")
                        ' Each connection is expanded as soon as it is built, so all four status
                        ' lines show without a click.
                        parentconnectionNode.ExpandAll()
                    End If
                Next
            End If
        Else
            ShowError("sec_GetConnectionsList")
        End If
    End Function

    Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Refresh.Click
        RefreshTree()
    End Sub

    Private Sub DeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAll.Click
        ' The tree is rebuilt only when the delete call reports success; otherwise the tree keeps
        ' showing the old connections.
        If sec_DeleteAllConnections() Then
            RefreshTree()
        Else
            ShowError("sec_DeleteAllConnections")
        End If
    End Sub

    ''' <summary>
    ''' Finds the first connection whose name matches, case-insensitively, and writes its id to the
    ''' ByRef id. With duplicate names the first in list order wins. On failure id is left as the
    ''' caller set it.
    ''' </summary>
    Private Function ConnectionNameToID(ByVal name As Object, ByRef id As Object) As Boolean
        Dim i As Integer
        Dim connections As Object = 0
        If sec_GetConnectionsList(connections) Then
            If IsArray(connections) Then
                For i = LBound(connections) To UBound(connections)
                    Dim tmpname As Object = 0
                    ' A failed name lookup on any entry stops the whole search with False, even if
                    ' a later entry would match.
                    If sec_GetParam(connections(i), "name", tmpname) = 0 Then
                        Return False
                    End If
                    If StrComp(tmpname, name, vbTextCompare) = 0 Then
                        id = connections(i)
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function

    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Click
        Dim id As Object
        ' The tree has only two levels, so a selected child's Parent is always its connection
        ' node, and the parent's text is the connection name.
        If TreeView.SelectedNode Is Nothing = False Then
            Dim selectedname As String = TreeView.SelectedNode.Text
            If TreeView.SelectedNode.SelectedImageKey = "connection" Then
                selectedname = TreeView.SelectedNode.Text
            Else
                selectedname = TreeView.SelectedNode.Parent.Text
            End If
            id = 0
            ' If no connection has that name, for example because it was renamed since the last
            ' refresh, nothing is deleted and the tree is not refreshed.
            If ConnectionNameToID(selectedname, id) Then
                ' The tree is refreshed even when deletion fails, after the error has been logged.
                If sec_DeleteConnection(id) = 0 Then
                    ShowError("sec_DeleteConnection")
                End If
                RefreshTree()
            End If
        End If
    End Sub

    Private Sub Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add.Click
        Dim frmAddForm As AddForm
        frmAddForm = New AddForm
        ' The result is copied into this form's DialogResult before the dialog is disposed, so it
        ' can still be checked afterwards.
        Me.DialogResult = frmAddForm.ShowDialog()
        frmAddForm.Dispose()

        ' Cancelling the dialog leaves the tree unchanged.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            RefreshTree()
        End If
    End Sub

    Private Sub Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit.Click
        Dim id As Object
        If TreeView.SelectedNode Is Nothing = False Then
            Dim selectedname As String = TreeView.SelectedNode.Text
            If TreeView.SelectedNode.SelectedImageKey = "connection" Then
                selectedname = TreeView.SelectedNode.Text
            Else
                selectedname = TreeView.SelectedNode.Parent.Text
            End If
            id = 0
            If ConnectionNameToID(selectedname, id) Then
                Dim frmEditForm As New EditForm()
                ' The id has to be set before ShowDialog so the edit form knows which connection
                ' to work on.
                frmEditForm.id = id
                Me.DialogResult = frmEditForm.ShowDialog()
                frmEditForm.Dispose()

                ' Only an OK result rebuilds the tree, the same as in Add_Click.
                If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                    RefreshTree()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' ByRef is needed because ConnectionData is a Structure: passed ByVal, only a copy would be
    ''' reset and the caller's record would stay unchanged.
    ''' </summary>
    Public Sub ResetConnectionStruct(ByRef m_connectionData As ConnectionData)
        m_connectionData.i_port_sendmode_mode = 0
        m_connectionData.i_port_sendmode_param = 0

        ' Every field of the structure gets an explicit value, so a record reset here has no field
        ' left at its prior value.
        m_connectionData.s_port_settings = "9600,N,8,1"

        m_connectionData.i_protocol_access_read = 4
        m_connectionData.i_protocol_access_write = 4
        m_connectionData.i_protocol_paired_enable = 0
        m_connectionData.i_protocol_telnet_dtr = 0
        m_connectionData.i_protocol_telnet_rts = 0
        m_connectionData.i_protocol_telnet_dcd = 0
        m_connectionData.i_protocol_reconnect_enable = 1
        m_connectionData.i_protocol_reconnect_timeout = 5000
        m_connectionData.i_protocol_portisopen_enable = 0
        m_connectionData.i_protocol_maxconnections_value = 25
        m_connectionData.i_protocol_dynamic_enable = 0

        m_connectionData.i_network_nagle_enable = 0
        m_connectionData.i_network_keepalive_enable = 0
        m_connectionData.i_network_keepalive_timeout = 7000
        m_connectionData.i_network_keepalive_noreply = 1000
        m_connectionData.i_network_break_enable = 0
        m_connectionData.i_network_break_timeout = 10000

        m_connectionData.i_security_crypt_enable = 0
        m_connectionData.s_security_crypt_dll = ""

        m_connectionData.i_security_auth_enable = 0
        ' The auth DLL name gets a non-empty default while the crypt DLL name is left empty.
        m_connectionData.s_security_auth_dll = "auth.dll"
        m_connectionData.s_security_auth_pwd = ""

        m_connectionData.i_proxy_dns = 0
        m_connectionData.i_proxy_host_port = 0
        m_connectionData.s_proxy_auth_user = ""
        m_connectionData.s_proxy_auth_pwd = ""
        m_connectionData.s_proxy_host_name = ""
        m_connectionData.s_proxy_type = ""

        m_connectionData.i_ctrlsconn_dtr = 0
        m_connectionData.i_ctrlsconn_rts = 0
        m_connectionData.i_ctrlsconn_dcd = 0
        m_connectionData.i_ctrldisconn_dtr = 0
        m_connectionData.i_ctrldisconn_rts = 0
        m_connectionData.i_ctrldisconn_dcd = 0
    End Sub

    ''' <summary>
    ''' The items follow the order of the ConnectionData fields; for the port-is-open field the path
    ''' is protocol.portopencondition.enable.
    ''' </summary>
    Public Sub SetComboboxTags(ByVal comboTag As ComboBox)
        ' Items are appended without clearing the list first, so calling this twice on the same
        ' combo box lists every path twice.
        comboTag.Items.Add("port.settings")

        comboTag.Items.Add("port.sendmode.mode")
        comboTag.Items.Add("port.sendmode.param")

        comboTag.Items.Add("protocol.access.read")
        comboTag.Items.Add("protocol.access.write")
        comboTag.Items.Add("protocol.paired.enable")
        comboTag.Items.Add("protocol.telnet.dtr")
        comboTag.Items.Add("protocol.telnet.rts")
        comboTag.Items.Add("protocol.telnet.dcd")

        comboTag.Items.Add("protocol.reconnect.enable")
        comboTag.Items.Add("protocol.reconnect.timeout")
        comboTag.Items.Add("protocol.portopencondition.enable")
        comboTag.Items.Add("protocol.maxconnections.value")
        comboTag.Items.Add("protocol.dynamic.enable")

        comboTag.Items.Add("network.nagle.enable")
        comboTag.Items.Add("network.keepalive.enable")
        comboTag.Items.Add("network.keepalive.timeout")
        comboTag.Items.Add("network.keepalive.noreply")
        comboTag.Items.Add("network.break.enable")
        comboTag.Items.Add("network.break.timeout")

        comboTag.Items.Add("security.auth.dll")
        comboTag.Items.Add("security.auth.pwd")
        comboTag.Items.Add("security.auth.enable")
        comboTag.Items.Add("security.crypt.dll")
        comboTag.Items.Add("security.crypt.enable")

        comboTag.Items.Add("proxy.type")
        comboTag.Items.Add("proxy.dns")
        comboTag.Items.Add("proxy.host.name")
        comboTag.Items.Add("proxy.host.port")
        comboTag.Items.Add("proxy.auth.user")
        comboTag.Items.Add("proxy.auth.pwd")

        comboTag.Items.Add("ctrlsconn.dtr")
        comboTag.Items.Add("ctrlsconn.rts")
        comboTag.Items.Add("ctrlsconn.dcd")
        comboTag.Items.Add("ctrldisconn.dtr")
        comboTag.Items.Add("ctrldisconn.rts")
        comboTag.Items.Add("ctrldisconn.dcd")

        ' Index 0 always exists here because the list has just been filled, so this selects
        ' port.settings.
        comboTag.SelectedIndex = 0
    End Sub
End Class
