<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSharedPortSetting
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.path = New System.Windows.Forms.TextBox()
        Me.Browse = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckRead = New System.Windows.Forms.CheckBox()
        Me.CheckWrite = New System.Windows.Forms.CheckBox()
        Me.CheckControl = New System.Windows.Forms.CheckBox()
        Me.Unsetup = New System.Windows.Forms.Button()
        Me.Setup = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Ok = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Prorgamm = New System.Windows.Forms.ColumnHeader()
        Me.Access = New System.Windows.Forms.ColumnHeader()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'path
        '
        Me.path.Location = New System.Drawing.Point(12, 12)
        Me.path.Name = "path"
        Me.path.Size = New System.Drawing.Size(168, 20)
        Me.path.TabIndex = 0
        '
        'Browse
        '
        Me.Browse.Location = New System.Drawing.Point(186, 12)
        Me.Browse.Name = "Browse"
        Me.Browse.Size = New System.Drawing.Size(75, 23)
        Me.Browse.TabIndex = 1
        Me.Browse.Text = "Browse"
        Me.Browse.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Custom rigths:"
        '
        'CheckRead
        '
        Me.CheckRead.AutoSize = True
        Me.CheckRead.Location = New System.Drawing.Point(88, 48)
        Me.CheckRead.Name = "CheckRead"
        Me.CheckRead.Size = New System.Drawing.Size(52, 17)
        Me.CheckRead.TabIndex = 3
        Me.CheckRead.Text = "Read"
        Me.CheckRead.UseVisualStyleBackColor = True
        '
        'CheckWrite
        '
        Me.CheckWrite.AutoSize = True
        Me.CheckWrite.Location = New System.Drawing.Point(139, 48)
        Me.CheckWrite.Name = "CheckWrite"
        Me.CheckWrite.Size = New System.Drawing.Size(51, 17)
        Me.CheckWrite.TabIndex = 4
        Me.CheckWrite.Text = "Write"
        Me.CheckWrite.UseVisualStyleBackColor = True
        '
        'CheckControl
        '
        Me.CheckControl.AutoSize = True
        Me.CheckControl.Location = New System.Drawing.Point(196, 48)
        Me.CheckControl.Name = "CheckControl"
        Me.CheckControl.Size = New System.Drawing.Size(59, 17)
        Me.CheckControl.TabIndex = 5
        Me.CheckControl.Text = "Control"
        Me.CheckControl.UseVisualStyleBackColor = True
        '
        'Unsetup
        '
        Me.Unsetup.Location = New System.Drawing.Point(12, 72)
        Me.Unsetup.Name = "Unsetup"
        Me.Unsetup.Size = New System.Drawing.Size(121, 23)
        Me.Unsetup.TabIndex = 6
        Me.Unsetup.Text = "Clear custom rights"
        Me.Unsetup.UseVisualStyleBackColor = True
        '
        'Setup
        '
        Me.Setup.Location = New System.Drawing.Point(139, 72)
        Me.Setup.Name = "Setup"
        Me.Setup.Size = New System.Drawing.Size(122, 23)
        Me.Setup.TabIndex = 7
        Me.Setup.Text = "Set custom rights"
        Me.Setup.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(139, 231)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 8
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(58, 231)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(75, 23)
        Me.Ok.TabIndex = 9
        Me.Ok.Text = "OK"
        Me.Ok.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Prorgamm, Me.Access})
        Me.ListView1.Location = New System.Drawing.Point(12, 101)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(249, 124)
        Me.ListView1.TabIndex = 10
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'Prorgamm
        '
        Me.Prorgamm.Text = "Prorgamm"
        Me.Prorgamm.Width = 185
        '
        'Access
        '
        Me.Access.Text = "Access"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FormSharedPortSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(269, 268)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Setup)
        Me.Controls.Add(Me.Unsetup)
        Me.Controls.Add(Me.CheckControl)
        Me.Controls.Add(Me.CheckWrite)
        Me.Controls.Add(Me.CheckRead)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Browse)
        Me.Controls.Add(Me.path)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSharedPortSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Shared port settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents path As System.Windows.Forms.TextBox
    Friend WithEvents Browse As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckRead As System.Windows.Forms.CheckBox
    Friend WithEvents CheckWrite As System.Windows.Forms.CheckBox
    Friend WithEvents CheckControl As System.Windows.Forms.CheckBox
    Friend WithEvents Unsetup As System.Windows.Forms.Button
    Friend WithEvents Setup As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Prorgamm As System.Windows.Forms.ColumnHeader
    Friend WithEvents Access As System.Windows.Forms.ColumnHeader
End Class
