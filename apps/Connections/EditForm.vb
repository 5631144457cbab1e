''' <summary>
''' Shows and sets the tagged parameters of the connection whose id MainForm.Edit_Click hands in.
''' OK applies the connection.
''' </summary>
Public Class EditForm

    Public id As Int32

    Private Sub EditForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MainForm.SetComboboxTags(ComboTag)
    End Sub

    Private Sub ComboTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboTag.SelectedIndexChanged
        Dim value As Object = ""
        If Not sec_GetParam(id, ComboTag.Text, value) Then
            MainForm.ShowError("sec_GetParam")
        End If
        TextValue.Text = CStr(value)
    End Sub

    Private Sub SetValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetValue.Click
        Dim current As Object = ""
        Dim value As Object = TextValue.Text
        ' A number stays a number, so the service keeps the parameter's type.
        If sec_GetParam(id, ComboTag.Text, current) AndAlso TypeOf current Is Integer AndAlso IsNumeric(TextValue.Text) Then
            value = CInt(TextValue.Text)
        End If
        If Not sec_SetParam(id, ComboTag.Text, value) Then
            MainForm.ShowError("sec_SetParam")
        End If
    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        If sec_ApplyConnection(id) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MainForm.ShowError("sec_ApplyConnection")
        End If
    End Sub

End Class
