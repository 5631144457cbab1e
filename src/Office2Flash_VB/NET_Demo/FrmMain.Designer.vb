Imports VB.NET
Namespace Global.Office2Flash_VB.NET_Demo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnClearList = New System.Windows.Forms.Button()
        Me.lbPPT = New System.Windows.Forms.ListBox()
        Me.btnConvert2Flash = New System.Windows.Forms.Button()
        Me.tbLog = New System.Windows.Forms.TextBox()
        Me.btnClearLog = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbOutputFolder = New System.Windows.Forms.TextBox()
        Me.btnBrowseFolder = New System.Windows.Forms.Button()
        Me.chkDelOrigin = New System.Windows.Forms.CheckBox()
        Me.chkFlashOnly = New System.Windows.Forms.CheckBox()
        Me.chkSingle = New System.Windows.Forms.CheckBox()
        Me.chkOutputFolder = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(12, 12)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(109, 23)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "Add Office files"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnClearList
        '
        Me.btnClearList.Location = New System.Drawing.Point(12, 41)
        Me.btnClearList.Name = "btnClearList"
        Me.btnClearList.Size = New System.Drawing.Size(109, 23)
        Me.btnClearList.TabIndex = 1
        Me.btnClearList.Text = "Clear list"
        Me.btnClearList.UseVisualStyleBackColor = True
        '
        'lbPPT
        '
        Me.lbPPT.FormattingEnabled = True
        Me.lbPPT.Location = New System.Drawing.Point(127, 12)
        Me.lbPPT.Name = "lbPPT"
        Me.lbPPT.Size = New System.Drawing.Size(425, 134)
        Me.lbPPT.TabIndex = 2
        '
        'btnConvert2Flash
        '
        Me.btnConvert2Flash.Enabled = False
        Me.btnConvert2Flash.Location = New System.Drawing.Point(274, 262)
        Me.btnConvert2Flash.Name = "btnConvert2Flash"
        Me.btnConvert2Flash.Size = New System.Drawing.Size(278, 49)
        Me.btnConvert2Flash.TabIndex = 3
        Me.btnConvert2Flash.Text = "Convert to PDF and Flash"
        Me.btnConvert2Flash.UseVisualStyleBackColor = True
        '
        'tbLog
        '
        Me.tbLog.Location = New System.Drawing.Point(12, 333)
        Me.tbLog.Multiline = True
        Me.tbLog.Name = "tbLog"
        Me.tbLog.ReadOnly = True
        Me.tbLog.Size = New System.Drawing.Size(540, 125)
        Me.tbLog.TabIndex = 4
        '
        'btnClearLog
        '
        Me.btnClearLog.Location = New System.Drawing.Point(12, 465)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(68, 23)
        Me.btnClearLog.TabIndex = 5
        Me.btnClearLog.Text = "Clear log"
        Me.btnClearLog.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 317)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Log:"
        '
        'tbOutputFolder
        '
        Me.tbOutputFolder.Location = New System.Drawing.Point(127, 152)
        Me.tbOutputFolder.Name = "tbOutputFolder"
        Me.tbOutputFolder.ReadOnly = True
        Me.tbOutputFolder.Size = New System.Drawing.Size(314, 20)
        Me.tbOutputFolder.TabIndex = 17
        '
        'btnBrowseFolder
        '
        Me.btnBrowseFolder.Location = New System.Drawing.Point(447, 150)
        Me.btnBrowseFolder.Name = "btnBrowseFolder"
        Me.btnBrowseFolder.Size = New System.Drawing.Size(105, 23)
        Me.btnBrowseFolder.TabIndex = 18
        Me.btnBrowseFolder.Text = "Browse"
        Me.btnBrowseFolder.UseVisualStyleBackColor = True
        '
        'chkDelOrigin
        '
        Me.chkDelOrigin.AutoSize = True
        Me.chkDelOrigin.Location = New System.Drawing.Point(19, 223)
        Me.chkDelOrigin.Name = "chkDelOrigin"
        Me.chkDelOrigin.Size = New System.Drawing.Size(271, 17)
        Me.chkDelOrigin.TabIndex = 16
        Me.chkDelOrigin.Text = "Delete original input files after successful processing"
        Me.chkDelOrigin.UseVisualStyleBackColor = True
        '
        'chkFlashOnly
        '
        Me.chkFlashOnly.AutoSize = True
        Me.chkFlashOnly.Location = New System.Drawing.Point(19, 200)
        Me.chkFlashOnly.Name = "chkFlashOnly"
        Me.chkFlashOnly.Size = New System.Drawing.Size(290, 17)
        Me.chkFlashOnly.TabIndex = 15
        Me.chkFlashOnly.Text = "Set converting process to SWF file only (no PDF output)"
        Me.chkFlashOnly.UseVisualStyleBackColor = True
        '
        'chkSingle
        '
        Me.chkSingle.AutoSize = True
        Me.chkSingle.Location = New System.Drawing.Point(19, 177)
        Me.chkSingle.Name = "chkSingle"
        Me.chkSingle.Size = New System.Drawing.Size(253, 17)
        Me.chkSingle.TabIndex = 14
        Me.chkSingle.Text = "Set converting process to single SWF file output"
        Me.chkSingle.UseVisualStyleBackColor = True
        '
        'chkOutputFolder
        '
        Me.chkOutputFolder.AutoSize = True
        Me.chkOutputFolder.Location = New System.Drawing.Point(19, 154)
        Me.chkOutputFolder.Name = "chkOutputFolder"
        Me.chkOutputFolder.Size = New System.Drawing.Size(110, 17)
        Me.chkOutputFolder.TabIndex = 13
        Me.chkOutputFolder.Text = "Use output folder:"
        Me.chkOutputFolder.UseVisualStyleBackColor = True
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 502)
        Me.Controls.Add(Me.tbOutputFolder)
        Me.Controls.Add(Me.btnBrowseFolder)
        Me.Controls.Add(Me.chkDelOrigin)
        Me.Controls.Add(Me.chkFlashOnly)
        Me.Controls.Add(Me.chkSingle)
        Me.Controls.Add(Me.chkOutputFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClearLog)
        Me.Controls.Add(Me.tbLog)
        Me.Controls.Add(Me.btnConvert2Flash)
        Me.Controls.Add(Me.lbPPT)
        Me.Controls.Add(Me.btnClearList)
        Me.Controls.Add(Me.btnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMain"
        Me.Text = "Office2Flash SDK VB.NET Demo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnClearList As System.Windows.Forms.Button
    Friend WithEvents lbPPT As System.Windows.Forms.ListBox
    Friend WithEvents btnConvert2Flash As System.Windows.Forms.Button
    Friend WithEvents tbLog As System.Windows.Forms.TextBox
    Friend WithEvents btnClearLog As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents tbOutputFolder As System.Windows.Forms.TextBox
    Private WithEvents btnBrowseFolder As System.Windows.Forms.Button
    Private WithEvents chkDelOrigin As System.Windows.Forms.CheckBox
    Private WithEvents chkFlashOnly As System.Windows.Forms.CheckBox
    Private WithEvents chkSingle As System.Windows.Forms.CheckBox
    Private WithEvents chkOutputFolder As System.Windows.Forms.CheckBox

End Class
End Namespace
