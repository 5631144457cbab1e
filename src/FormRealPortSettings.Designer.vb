<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRealPortSettings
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
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBaudrate = New System.Windows.Forms.ComboBox
        Me.ComboParity = New System.Windows.Forms.ComboBox
        Me.ComboDatabits = New System.Windows.Forms.ComboBox
        Me.ComboStopbits = New System.Windows.Forms.ComboBox
        Me.ComboFlow = New System.Windows.Forms.ComboBox
        Me.Ok = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(12, 12)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(208, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Use the settings of the main virtual port"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(12, 35)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(120, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Use custom settings"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Baudrate:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Parity:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Databits:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Stopbits:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 169)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Flow control:"
        '
        'ComboBaudrate
        '
        Me.ComboBaudrate.FormattingEnabled = True
        Me.ComboBaudrate.Location = New System.Drawing.Point(85, 58)
        Me.ComboBaudrate.Name = "ComboBaudrate"
        Me.ComboBaudrate.Size = New System.Drawing.Size(135, 21)
        Me.ComboBaudrate.TabIndex = 7
        '
        'ComboParity
        '
        Me.ComboParity.FormattingEnabled = True
        Me.ComboParity.Location = New System.Drawing.Point(85, 85)
        Me.ComboParity.Name = "ComboParity"
        Me.ComboParity.Size = New System.Drawing.Size(135, 21)
        Me.ComboParity.TabIndex = 8
        '
        'ComboDatabits
        '
        Me.ComboDatabits.FormattingEnabled = True
        Me.ComboDatabits.Location = New System.Drawing.Point(85, 112)
        Me.ComboDatabits.Name = "ComboDatabits"
        Me.ComboDatabits.Size = New System.Drawing.Size(135, 21)
        Me.ComboDatabits.TabIndex = 9
        '
        'ComboStopbits
        '
        Me.ComboStopbits.FormattingEnabled = True
        Me.ComboStopbits.Location = New System.Drawing.Point(85, 139)
        Me.ComboStopbits.Name = "ComboStopbits"
        Me.ComboStopbits.Size = New System.Drawing.Size(135, 21)
        Me.ComboStopbits.TabIndex = 10
        '
        'ComboFlow
        '
        Me.ComboFlow.FormattingEnabled = True
        Me.ComboFlow.Location = New System.Drawing.Point(85, 166)
        Me.ComboFlow.Name = "ComboFlow"
        Me.ComboFlow.Size = New System.Drawing.Size(135, 21)
        Me.ComboFlow.TabIndex = 11
        '
        'Ok
        '
        Me.Ok.Location = New System.Drawing.Point(42, 196)
        Me.Ok.Name = "Ok"
        Me.Ok.Size = New System.Drawing.Size(75, 23)
        Me.Ok.TabIndex = 12
        Me.Ok.Text = "Apply"
        Me.Ok.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(123, 196)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 13
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'FormRealPortSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(234, 233)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Ok)
        Me.Controls.Add(Me.ComboFlow)
        Me.Controls.Add(Me.ComboStopbits)
        Me.Controls.Add(Me.ComboDatabits)
        Me.Controls.Add(Me.ComboParity)
        Me.Controls.Add(Me.ComboBaudrate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRealPortSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Real port settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBaudrate As System.Windows.Forms.ComboBox
    Friend WithEvents ComboParity As System.Windows.Forms.ComboBox
    Friend WithEvents ComboDatabits As System.Windows.Forms.ComboBox
    Friend WithEvents ComboStopbits As System.Windows.Forms.ComboBox
    Friend WithEvents ComboFlow As System.Windows.Forms.ComboBox
    Friend WithEvents Ok As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
