<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEditBundle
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.InPortsListView = New System.Windows.Forms.ListView()
        Me.InSetMainButton = New System.Windows.Forms.Button()
        Me.InDeleteButton = New System.Windows.Forms.Button()
        Me.InAddButton = New System.Windows.Forms.Button()
        Me.InOptionShared = New System.Windows.Forms.RadioButton()
        Me.InOptionVirtual = New System.Windows.Forms.RadioButton()
        Me.InOptionReal = New System.Windows.Forms.RadioButton()
        Me.InPortsCombo = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.OutPortsListView = New System.Windows.Forms.ListView()
        Me.OutOptionShared = New System.Windows.Forms.RadioButton()
        Me.OutOptionVirtual = New System.Windows.Forms.RadioButton()
        Me.OutOptionReal = New System.Windows.Forms.RadioButton()
        Me.OutSetMainButton = New System.Windows.Forms.Button()
        Me.OutDeleteButton = New System.Windows.Forms.Button()
        Me.OutAddButton = New System.Windows.Forms.Button()
        Me.OutPortsCombo = New System.Windows.Forms.ComboBox()
        Me.Ok = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.InPortsListView)
        Me.GroupBox1.Controls.Add(Me.InSetMainButton)
        Me.GroupBox1.Controls.Add(Me.InDeleteButton)
        Me.GroupBox1.Controls.Add(Me.InAddButton)
        Me.GroupBox1.Controls.Add(Me.InOptionShared)
        Me.GroupBox1.Controls.Add(Me.InOptionVirtual)
        Me.GroupBox1.Controls.Add(Me.InOptionReal)
        Me.GroupBox1.Controls.Add(Me.InPortsCombo)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 162)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Input Side"
        '
        'InPortsListView
        '
        Me.InPortsListView.Location = New System.Drawing.Point(6, 69)
        Me.InPortsListView.Name = "InPortsListView"
        Me.InPortsListView.Size = New System.Drawing.Size(172, 81)
        Me.InPortsListView.TabIndex = 8
        Me.InPortsListView.UseCompatibleStateImageBehavior = False
        Me.InPortsListView.View = System.Windows.Forms.View.List
        '
        'InSetMainButton
        '
        Me.InSetMainButton.Location = New System.Drawing.Point(189, 127)
        Me.InSetMainButton.Name = "InSetMainButton"
        Me.InSetMainButton.Size = New System.Drawing.Size(75, 23)
        Me.InSetMainButton.TabIndex = 7
        Me.InSetMainButton.Text = "Set As Main"
        Me.InSetMainButton.UseVisualStyleBackColor = True
        '
        'InDeleteButton
        '
        Me.InDeleteButton.Location = New System.Drawing.Point(189, 69)
        Me.InDeleteButton.Name = "InDeleteButton"
        Me.InDeleteButton.Size = New System.Drawing.Size(75, 23)
        Me.InDeleteButton.TabIndex = 5
        Me.InDeleteButton.Text = "Delete"
        Me.InDeleteButton.UseVisualStyleBackColor = True
        '
        'InAddButton
        '
        Me.InAddButton.Location = New System.Drawing.Point(189, 19)
        Me.InAddButton.Name = "InAddButton"
        Me.InAddButton.Size = New System.Drawing.Size(75, 23)
        Me.InAddButton.TabIndex = 4
        Me.InAddButton.Text = "Add"
        Me.InAddButton.UseVisualStyleBackColor = True
        '
        'InOptionShared
        '
        Me.InOptionShared.AutoSize = True
        Me.InOptionShared.Location = New System.Drawing.Point(119, 46)
        Me.InOptionShared.Name = "InOptionShared"
        Me.InOptionShared.Size = New System.Drawing.Size(59, 17)
        Me.InOptionShared.TabIndex = 3
        Me.InOptionShared.TabStop = True
        Me.InOptionShared.Text = "Shared"
        Me.InOptionShared.UseVisualStyleBackColor = True
        '
        'InOptionVirtual
        '
        Me.InOptionVirtual.AutoSize = True
        Me.InOptionVirtual.Location = New System.Drawing.Point(59, 46)
        Me.InOptionVirtual.Name = "InOptionVirtual"
        Me.InOptionVirtual.Size = New System.Drawing.Size(54, 17)
        Me.InOptionVirtual.TabIndex = 2
        Me.InOptionVirtual.TabStop = True
        Me.InOptionVirtual.Text = "Virtual"
        Me.InOptionVirtual.UseVisualStyleBackColor = True
        '
        'InOptionReal
        '
        Me.InOptionReal.AutoSize = True
        Me.InOptionReal.Location = New System.Drawing.Point(6, 46)
        Me.InOptionReal.Name = "InOptionReal"
        Me.InOptionReal.Size = New System.Drawing.Size(47, 17)
        Me.InOptionReal.TabIndex = 1
        Me.InOptionReal.TabStop = True
        Me.InOptionReal.Text = "Real"
        Me.InOptionReal.UseVisualStyleBackColor = True
        '
        'InPortsCombo
        '
        Me.InPortsCombo.FormattingEnabled = True
        Me.InPortsCombo.Location = New System.Drawing.Point(6, 19)
        Me.InPortsCombo.Name = "InPortsCombo"
        Me.InPortsCombo.Size = New System.Drawing.Size(172, 21)
        Me.InPortsCombo.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OutPortsListView)
        Me.GroupBox2.Controls.Add(Me.OutOptionShared)
        Me.GroupBox2.Controls.Add(Me.OutOptionVirtual)
        Me.GroupBox2.Controls.Add(Me.OutOptionReal)
        Me.GroupBox2.Controls.Add(Me.OutSetMainButton)
        Me.GroupBox2.Controls.Add(Me.OutDeleteButton)
        Me.GroupBox2.Controls.Add(Me.OutAddButton)
        Me.GroupBox2.Controls.Add(Me.OutPortsCombo)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 180)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(270, 162)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Output Side"
        '
        'OutPortsListView
        '
        Me.OutPortsListView.Location = New System.Drawing.Point(6, 69)
        Me.OutPortsListView.Name = "OutPortsListView"
        Me.OutPortsListView.Size = New System.Drawing.Size(172, 81)
        Me.OutPortsListView.TabIndex = 8
        Me.OutPortsListView.UseCompatibleStateImageBehavior = False
        Me.OutPortsListView.View = System.Windows.Forms.View.List
        '
        'OutOptionShared
        '
        Me.OutOptionShared.AutoSize = True
        Me.OutOptionShared.Location = New System.Drawing.Point(119, 46)
        Me.OutOptionShared.Name = "OutOptionShared"
        Me.OutOptionShared.Size = New System.Drawing.Size(59, 17)
        Me.OutOptionShared.TabIndex = 7
        Me.OutOptionShared.TabStop = True
        Me.OutOptionShared.Text = "Shared"
        Me.OutOptionShared.UseVisualStyleBackColor = True
        '
        'OutOptionVirtual
        '
        Me.OutOptionVirtual.AutoSize = True
        Me.OutOptionVirtual.Location = New System.Drawing.Point(59, 46)
        Me.OutOptionVirtual.Name = "OutOptionVirtual"
        Me.OutOptionVirtual.Size = New System.Drawing.Size(54, 17)
        Me.OutOptionVirtual.TabIndex = 6
        Me.OutOptionVirtual.TabStop = True
        Me.OutOptionVirtual.Text = "Virtual"
        Me.OutOptionVirtual.UseVisualStyleBackColor = True
        '
        'OutOptionReal
        '
        Me.OutOptionReal.AutoSize = True
        Me.OutOptionReal.Location = New System.Drawing.Point(6, 46)
        Me.OutOptionReal.Name = "OutOptionReal"
        Me.OutOptionReal.Size = New System.Drawing.Size(47, 17)
        Me.OutOptionReal.TabIndex = 5
        Me.OutOptionReal.TabStop = True
        Me.OutOptionReal.Text = "Real"
        Me.OutOptionReal.UseVisualStyleBackColor = True
        '
        'OutSetMainButton
        '
        Me.OutSetMainButton.Location = New System.Drawing.Point(189, 127)
        Me.OutSetMainButton.Name = "OutSetMainButton"
        Me.OutSetMainButton.Size = New System.Drawing.Size(75, 23)
        Me.OutSetMainButton.TabIndex = 4
        Me.OutSetMainButton.Text = "Set As Main"
        Me.OutSetMainButton.UseVisualStyleBackColor = True
        '
        'OutDeleteButton
        '
        Me.OutDeleteButton.Location = New System.Drawing.Point(189, 69)
        Me.OutDeleteButton.Name = "OutDeleteButton"
        Me.OutDeleteButton.Size = New System.Drawing.Size(75, 23)
        Me.OutDeleteButton.TabIndex = 2
        Me.OutDeleteButton.Text = "Delete"
        Me.OutDeleteButton.UseVisualStyleBackColor = True
        '
        'OutAddButton
        '
        Me.OutAddButton.Location = New System.Drawing.Point(189, 19)
        Me.OutAddButton.Name = "OutAddButton"
        Me.OutAddButton.Size = New System.Drawing.Size(75, 23)
        Me.OutAddButton.TabIndex = 1
        Me.OutAddButton.Text = "Add"
        Me.OutAddButton.UseVisualStyleBackColor = True
        '
        'OutPortsCombo
        '
        Me.OutPortsCombo.FormattingEnabled = True
        Me.OutPortsCombo.Location = New System.Drawing.Point(6, 19)
        Me.OutPortsCombo.Name = "OutPortsCombo"
        Me.OutPortsCombo.Size = New System.Drawing.Size(172, 21)
        Me.OutPortsCombo.TabIndex = 0
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(115, 352)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(75, 23)
        Me.Ok.TabIndex = 2
        Me.Ok.Text = "OK"
        Me.Ok.UseVisualStyleBackColor = True
        '
        'FormEditBundle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 383)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEditBundle"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit bundle"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents InPortsListView As System.Windows.Forms.ListView
    Friend WithEvents InSetMainButton As System.Windows.Forms.Button
    Friend WithEvents InDeleteButton As System.Windows.Forms.Button
    Friend WithEvents InAddButton As System.Windows.Forms.Button
    Friend WithEvents InOptionShared As System.Windows.Forms.RadioButton
    Friend WithEvents InOptionVirtual As System.Windows.Forms.RadioButton
    Friend WithEvents InOptionReal As System.Windows.Forms.RadioButton
    Friend WithEvents InPortsCombo As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OutPortsListView As System.Windows.Forms.ListView
    Friend WithEvents OutOptionShared As System.Windows.Forms.RadioButton
    Friend WithEvents OutOptionVirtual As System.Windows.Forms.RadioButton
    Friend WithEvents OutOptionReal As System.Windows.Forms.RadioButton
    Friend WithEvents OutSetMainButton As System.Windows.Forms.Button
    Friend WithEvents OutDeleteButton As System.Windows.Forms.Button
    Friend WithEvents OutAddButton As System.Windows.Forms.Button
    Friend WithEvents OutPortsCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Ok As System.Windows.Forms.Button
End Class
