<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddForm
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
        Me.LabelType = New System.Windows.Forms.Label
        Me.ComboType = New System.Windows.Forms.ComboBox
        Me.LabelName = New System.Windows.Forms.Label
        Me.TextName = New System.Windows.Forms.TextBox
        Me.LabelPort = New System.Windows.Forms.Label
        Me.TextPort = New System.Windows.Forms.TextBox
        Me.ComboPortType = New System.Windows.Forms.ComboBox
        Me.LabelNetworkPort = New System.Windows.Forms.Label
        Me.TextNetworkPort = New System.Windows.Forms.TextBox
        Me.Ok = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelType
        '
        Me.LabelType.AutoSize = True
        Me.LabelType.Location = New System.Drawing.Point(12, 15)
        Me.LabelType.Size = New System.Drawing.Size(100, 13)
        Me.LabelType.Text = "Connection type"
        '
        'ComboType
        '
        Me.ComboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboType.Items.AddRange(New Object() {"Server", "Client", "UDP"})
        Me.ComboType.Location = New System.Drawing.Point(118, 12)
        Me.ComboType.Size = New System.Drawing.Size(150, 21)
        Me.ComboType.TabIndex = 0
        '
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(12, 42)
        Me.LabelName.Size = New System.Drawing.Size(100, 13)
        Me.LabelName.Text = "Name"
        '
        'TextName
        '
        Me.TextName.Location = New System.Drawing.Point(118, 39)
        Me.TextName.Size = New System.Drawing.Size(150, 20)
        Me.TextName.TabIndex = 1
        '
        'LabelPort
        '
        Me.LabelPort.AutoSize = True
        Me.LabelPort.Location = New System.Drawing.Point(12, 68)
        Me.LabelPort.Size = New System.Drawing.Size(100, 13)
        Me.LabelPort.Text = "Serial port"
        '
        'TextPort
        '
        Me.TextPort.Location = New System.Drawing.Point(118, 65)
        Me.TextPort.Size = New System.Drawing.Size(70, 20)
        Me.TextPort.TabIndex = 2
        Me.TextPort.Text = "COM1"
        '
        'ComboPortType
        '
        Me.ComboPortType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPortType.Items.AddRange(New Object() {"Real", "Virtual"})
        Me.ComboPortType.Location = New System.Drawing.Point(194, 65)
        Me.ComboPortType.Size = New System.Drawing.Size(74, 21)
        Me.ComboPortType.TabIndex = 3
        '
        'LabelNetworkPort
        '
        Me.LabelNetworkPort.AutoSize = True
        Me.LabelNetworkPort.Location = New System.Drawing.Point(12, 94)
        Me.LabelNetworkPort.Size = New System.Drawing.Size(100, 13)
        Me.LabelNetworkPort.Text = "Network port"
        '
        'TextNetworkPort
        '
        Me.TextNetworkPort.Location = New System.Drawing.Point(118, 91)
        Me.TextNetworkPort.Size = New System.Drawing.Size(70, 20)
        Me.TextNetworkPort.TabIndex = 4
        Me.TextNetworkPort.Text = "4000"
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(112, 124)
        Me.Ok.Size = New System.Drawing.Size(75, 23)
        Me.Ok.TabIndex = 5
        Me.Ok.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(193, 124)
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 6
        Me.Cancel.Text = "Cancel"
        '
        'AddForm
        '
        Me.AcceptButton = Me.Ok
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(280, 159)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.LabelType, Me.ComboType, Me.LabelName, Me.TextName, Me.LabelPort, Me.TextPort, Me.ComboPortType, Me.LabelNetworkPort, Me.TextNetworkPort, Me.Ok, Me.Cancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add connection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelType As System.Windows.Forms.Label
    Friend WithEvents ComboType As System.Windows.Forms.ComboBox
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents TextName As System.Windows.Forms.TextBox
    Friend WithEvents LabelPort As System.Windows.Forms.Label
    Friend WithEvents TextPort As System.Windows.Forms.TextBox
    Friend WithEvents ComboPortType As System.Windows.Forms.ComboBox
    Friend WithEvents LabelNetworkPort As System.Windows.Forms.Label
    Friend WithEvents TextNetworkPort As System.Windows.Forms.TextBox
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
