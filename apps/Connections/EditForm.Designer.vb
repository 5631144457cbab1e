<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboTag = New System.Windows.Forms.ComboBox
        Me.TextValue = New System.Windows.Forms.TextBox
        Me.SetValue = New System.Windows.Forms.Button
        Me.Ok = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ComboTag
        '
        Me.ComboTag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTag.Location = New System.Drawing.Point(12, 12)
        Me.ComboTag.Size = New System.Drawing.Size(200, 21)
        Me.ComboTag.TabIndex = 0
        '
        'TextValue
        '
        Me.TextValue.Location = New System.Drawing.Point(12, 39)
        Me.TextValue.Size = New System.Drawing.Size(200, 20)
        Me.TextValue.TabIndex = 1
        '
        'SetValue
        '
        Me.SetValue.Location = New System.Drawing.Point(218, 37)
        Me.SetValue.Size = New System.Drawing.Size(75, 23)
        Me.SetValue.TabIndex = 2
        Me.SetValue.Text = "Set"
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(137, 72)
        Me.Ok.Size = New System.Drawing.Size(75, 23)
        Me.Ok.TabIndex = 3
        Me.Ok.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(218, 72)
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 4
        Me.Cancel.Text = "Cancel"
        '
        'EditForm
        '
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(305, 107)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ComboTag, Me.TextValue, Me.SetValue, Me.Ok, Me.Cancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit connection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboTag As System.Windows.Forms.ComboBox
    Friend WithEvents TextValue As System.Windows.Forms.TextBox
    Friend WithEvents SetValue As System.Windows.Forms.Button
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
