<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MainTreeView = New System.Windows.Forms.TreeView()
        Me.MainImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.log = New System.Windows.Forms.ListBox()
        Me.RefreshBtn = New System.Windows.Forms.Button()
        Me.Add = New System.Windows.Forms.Button()
        Me.Del = New System.Windows.Forms.Button()
        Me.DelAll = New System.Windows.Forms.Button()
        Me.Edit = New System.Windows.Forms.Button()
        Me.Settings = New System.Windows.Forms.Button()
        Me.PortSettings = New System.Windows.Forms.Button()
        Me.Share = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'MainTreeView
        '
        Me.MainTreeView.ImageIndex = 0
        Me.MainTreeView.ImageList = Me.MainImageList
        Me.MainTreeView.Location = New System.Drawing.Point(12, 58)
        Me.MainTreeView.Name = "MainTreeView"
        Me.MainTreeView.SelectedImageIndex = 0
        Me.MainTreeView.Size = New System.Drawing.Size(317, 245)
        Me.MainTreeView.TabIndex = 6
        '
        'MainImageList
        '
        Me.MainImageList.ImageStream = CType(resources.GetObject("MainImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MainImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MainImageList.Images.SetKeyName(0, "bundle")
        Me.MainImageList.Images.SetKeyName(1, "in")
        Me.MainImageList.Images.SetKeyName(2, "out")
        Me.MainImageList.Images.SetKeyName(3, "Real")
        Me.MainImageList.Images.SetKeyName(4, "RealMain")
        Me.MainImageList.Images.SetKeyName(5, "Virtual")
        Me.MainImageList.Images.SetKeyName(6, "VirtualMain")
        Me.MainImageList.Images.SetKeyName(7, "Shared")
        Me.MainImageList.Images.SetKeyName(8, "SharedMain")
        Me.MainImageList.Images.SetKeyName(9, "RealFailed")
        Me.MainImageList.Images.SetKeyName(10, "RealMainFailed")
        Me.MainImageList.Images.SetKeyName(11, "SharedFailed")
        Me.MainImageList.Images.SetKeyName(12, "SharedMainFailed")
        Me.MainImageList.Images.SetKeyName(13, "VirtualFailed")
        Me.MainImageList.Images.SetKeyName(14, "VirtualMainFailed")
        Me.MainImageList.Images.SetKeyName(15, "Apps")
        Me.MainImageList.Images.SetKeyName(16, "App")
        Me.MainImageList.Images.SetKeyName(17, "rwc")
        Me.MainImageList.Images.SetKeyName(18, "recieve")
        Me.MainImageList.Images.SetKeyName(19, "sent")
        '
        'log
        '
        Me.log.FormattingEnabled = True
        Me.log.Location = New System.Drawing.Point(12, 367)
        Me.log.Name = "log"
        Me.log.Size = New System.Drawing.Size(392, 95)
        Me.log.TabIndex = 8
        '
        'RefreshBtn
        '
        Me.RefreshBtn.Location = New System.Drawing.Point(335, 252)
        Me.RefreshBtn.Name = "RefreshBtn"
        Me.RefreshBtn.Size = New System.Drawing.Size(75, 23)
        Me.RefreshBtn.TabIndex = 10
        Me.RefreshBtn.Text = "Refresh"
        Me.RefreshBtn.UseVisualStyleBackColor = True
        '
        'Add
        '
        Me.Add.Location = New System.Drawing.Point(335, 58)
        Me.Add.Name = "Add"
        Me.Add.Size = New System.Drawing.Size(75, 23)
        Me.Add.TabIndex = 11
        Me.Add.Text = "Add bundle"
        Me.Add.UseVisualStyleBackColor = True
        '
        'Del
        '
        Me.Del.Location = New System.Drawing.Point(335, 116)
        Me.Del.Name = "Del"
        Me.Del.Size = New System.Drawing.Size(75, 23)
        Me.Del.TabIndex = 12
        Me.Del.Text = "Del bundle"
        Me.Del.UseVisualStyleBackColor = True
        '
        'DelAll
        '
        Me.DelAll.Location = New System.Drawing.Point(335, 145)
        Me.DelAll.Name = "DelAll"
        Me.DelAll.Size = New System.Drawing.Size(75, 23)
        Me.DelAll.TabIndex = 13
        Me.DelAll.Text = "Delete all"
        Me.DelAll.UseVisualStyleBackColor = True
        '
        'Edit
        '
        Me.Edit.Location = New System.Drawing.Point(335, 87)
        Me.Edit.Name = "Edit"
        Me.Edit.Size = New System.Drawing.Size(75, 23)
        Me.Edit.TabIndex = 14
        Me.Edit.Text = "Edit bundle"
        Me.Edit.UseVisualStyleBackColor = True
        '
        'Settings
        '
        Me.Settings.Location = New System.Drawing.Point(335, 281)
        Me.Settings.Name = "Settings"
        Me.Settings.Size = New System.Drawing.Size(75, 23)
        Me.Settings.TabIndex = 15
        Me.Settings.Text = "Settings"
        Me.Settings.UseVisualStyleBackColor = True
        '
        'PortSettings
        '
        Me.PortSettings.Location = New System.Drawing.Point(11, 309)
        Me.PortSettings.Name = "PortSettings"
        Me.PortSettings.Size = New System.Drawing.Size(75, 23)
        Me.PortSettings.TabIndex = 16
        Me.PortSettings.Text = "Port settings"
        Me.PortSettings.UseVisualStyleBackColor = True
        '
        'Share
        '
        Me.Share.Location = New System.Drawing.Point(92, 309)
        Me.Share.Name = "Share"
        Me.Share.Size = New System.Drawing.Size(75, 23)
        Me.Share.TabIndex = 17
        Me.Share.Text = "Share"
        Me.Share.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(392, 46)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "This sample will simplify your work with VSPD Pro service. It allows performing a" & _
            "ll the actions that are available in VSPD Pro GUI: create bundles, add and delet" & _
            "e ports from bundles, etc."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 351)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Activity log"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 468)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Share)
        Me.Controls.Add(Me.PortSettings)
        Me.Controls.Add(Me.Settings)
        Me.Controls.Add(Me.Edit)
        Me.Controls.Add(Me.DelAll)
        Me.Controls.Add(Me.Del)
        Me.Controls.Add(Me.Add)
        Me.Controls.Add(Me.RefreshBtn)
        Me.Controls.Add(Me.log)
        Me.Controls.Add(Me.MainTreeView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sample for VSPD Pro OEM Evaluation Kit (Visual Basic.NET) "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainTreeView As System.Windows.Forms.TreeView
    Friend WithEvents MainImageList As System.Windows.Forms.ImageList
    Friend WithEvents log As System.Windows.Forms.ListBox
    Friend WithEvents RefreshBtn As System.Windows.Forms.Button
    Friend WithEvents Add As System.Windows.Forms.Button
    Friend WithEvents Del As System.Windows.Forms.Button
    Friend WithEvents DelAll As System.Windows.Forms.Button
    Friend WithEvents Edit As System.Windows.Forms.Button
    Friend WithEvents Settings As System.Windows.Forms.Button
    Friend WithEvents PortSettings As System.Windows.Forms.Button
    Friend WithEvents Share As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
