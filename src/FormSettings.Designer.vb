<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSettings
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
        Me.Ok = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.chkEmulation = New System.Windows.Forms.CheckBox()
        Me.chkIgnore = New System.Windows.Forms.CheckBox()
        Me.chkAutoOpen = New System.Windows.Forms.CheckBox()
        Me.chkPrint = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(68, 104)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(75, 23)
        Me.Ok.TabIndex = 0
        Me.Ok.Text = "Ok"
        Me.Ok.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(149, 104)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 1
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'chkEmulation
        '
        Me.chkEmulation.AutoSize = True
        Me.chkEmulation.Location = New System.Drawing.Point(12, 12)
        Me.chkEmulation.Name = "chkEmulation"
        Me.chkEmulation.Size = New System.Drawing.Size(251, 17)
        Me.chkEmulation.TabIndex = 3
        Me.chkEmulation.Text = "Enable baudrate emulation for virtual serial ports"
        Me.chkEmulation.UseVisualStyleBackColor = True
        '
        'chkIgnore
        '
        Me.chkIgnore.AutoSize = True
        Me.chkIgnore.Location = New System.Drawing.Point(12, 35)
        Me.chkIgnore.Name = "chkIgnore"
        Me.chkIgnore.Size = New System.Drawing.Size(195, 17)
        Me.chkIgnore.TabIndex = 4
        Me.chkIgnore.Text = "Ignore errors when creating bundles"
        Me.chkIgnore.UseVisualStyleBackColor = True
        '
        'chkAutoOpen
        '
        Me.chkAutoOpen.AutoSize = True
        Me.chkAutoOpen.Location = New System.Drawing.Point(12, 58)
        Me.chkAutoOpen.Name = "chkAutoOpen"
        Me.chkAutoOpen.Size = New System.Drawing.Size(236, 17)
        Me.chkAutoOpen.TabIndex = 5
        Me.chkAutoOpen.Text = "Retry opening real port later in case of failure"
        Me.chkAutoOpen.UseVisualStyleBackColor = True
        '
        'chkPrint
        '
        Me.chkPrint.AutoSize = True
        Me.chkPrint.Location = New System.Drawing.Point(12, 81)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(266, 17)
        Me.chkPrint.TabIndex = 6
        Me.chkPrint.Text = "Make virtual and shared ports available for printers "
        Me.chkPrint.UseVisualStyleBackColor = True
        '
        'FormSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 139)
        Me.Controls.Add(Me.chkPrint)
        Me.Controls.Add(Me.chkAutoOpen)
        Me.Controls.Add(Me.chkIgnore)
        Me.Controls.Add(Me.chkEmulation)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents chkEmulation As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnore As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoOpen As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
End Class
