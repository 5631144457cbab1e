''' <summary>
''' Creates one connection: its type, name, serial port and network port, with every other
''' parameter at ResetConnectionStruct's default. Ends with OK when the service holds it.
''' </summary>
Public Class AddForm

    Private Sub AddForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ComboType's index is passed unchanged as the connection type to sec_CreateConnection, so
        ' the combo's items must stand in the order of MainForm.CONNECTION_TYPE. The dialog opens
        ' on the server type.
        ComboType.SelectedIndex = MainForm.CONNECTION_TYPE.CONNECTION_TYPE_SERVER
        ComboPortType.SelectedIndex = 0
    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Dim id As Int32
        Dim data As New MainForm.ConnectionData
        Dim tags As New ComboBox

        ' Cancel is set first, so every early Exit Sub leaves the caller with Cancel. Only the
        ' final branch turns it into OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        If Not sec_CreateConnection(ComboType.SelectedIndex, id) Then
            MainForm.ShowError("sec_CreateConnection")
            Exit Sub
        End If

        ' ConnectionData's fields stand in the order of the tags that SetComboboxTags lists.
        MainForm.ResetConnectionStruct(data)
        MainForm.SetComboboxTags(tags)
        Dim fields() As Reflection.FieldInfo = GetType(MainForm.ConnectionData).GetFields()
        ' The four typed values go first, then one pair per ConnectionData field. All pairs are
        ' sent in list order by the loop below.
        Dim values As New List(Of KeyValuePair(Of String, Object)) From {
            New KeyValuePair(Of String, Object)("name", TextName.Text),
            New KeyValuePair(Of String, Object)("port.name", TextPort.Text),
            New KeyValuePair(Of String, Object)("port.type", ComboPortType.Text),
            New KeyValuePair(Of String, Object)("network.incomeport.port", CInt(Val(TextNetworkPort.Text)))}
        ' Field i is paired with tag i, so the tag list needs at least as many items as
        ' ConnectionData has public fields, or Items(i) throws.
        For i As Integer = 0 To fields.Length - 1
            values.Add(New KeyValuePair(Of String, Object)(tags.Items(i), fields(i).GetValue(data)))
        Next

        For Each pair As KeyValuePair(Of String, Object) In values
            ' The first rejected parameter ends the loop, and the connection is deleted so that no
            ' partly set connection is left behind.
            If Not sec_SetParam(id, pair.Key, pair.Value) Then
                MainForm.ShowError("sec_SetParam")
                sec_DeleteConnection(id)
                Exit Sub
            End If
        Next

        ' Apply comes before adding to the service, and a failure at either step deletes the
        ' connection, just as a failed parameter does.
        If Not sec_ApplyConnection(id) Then
            MainForm.ShowError("sec_ApplyConnection")
            sec_DeleteConnection(id)
        ElseIf Not sec_AddConnectionService(id) Then
            MainForm.ShowError("sec_AddConnectionService")
            sec_DeleteConnection(id)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

End Class
