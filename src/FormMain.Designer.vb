<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer = Nothing

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblLicenseInfo = New System.Windows.Forms.Label()
        Me.btnLicenseActivate = New System.Windows.Forms.Button()
        Me.label1 = New System.Windows.Forms.Label()
        Me.tabPage3 = New System.Windows.Forms.TabPage()
        Me.tbLicenseKey = New System.Windows.Forms.TextBox()
        Me.chkGenerateThumb = New System.Windows.Forms.CheckBox()
        Me.chkGenerateHTML = New System.Windows.Forms.CheckBox()
        Me.chkCreateOutputDirectory = New System.Windows.Forms.CheckBox()
        Me.chkGenerateEXE = New System.Windows.Forms.CheckBox()
        Me.tbSource = New System.Windows.Forms.TextBox()
        Me.btnRunExe = New System.Windows.Forms.Button()
        Me.tbOutput = New System.Windows.Forms.TextBox()
        Me.pnlContent = New System.Windows.Forms.Panel()
        Me.btnRunHtml = New System.Windows.Forms.Button()
        Me.gbInputOutput = New System.Windows.Forms.GroupBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.btnInput = New System.Windows.Forms.Button()
        Me.label2 = New System.Windows.Forms.Label()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.btnOpenOutputFolder = New System.Windows.Forms.Button()
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.tabPageDocumentInfo = New System.Windows.Forms.TabPage()
        Me.bwConverter = New System.ComponentModel.BackgroundWorker()
        Me.statusStrip.SuspendLayout()
        Me.tabPage3.SuspendLayout()
        Me.pnlContent.SuspendLayout()
        Me.gbInputOutput.SuspendLayout()
        Me.tabControl.SuspendLayout()
        Me.tabPageDocumentInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.statusStrip.Location = New System.Drawing.Point(0, 300)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(572, 22)
        Me.statusStrip.SizingGrip = False
        Me.statusStrip.TabIndex = 23
        Me.statusStrip.Text = "statusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(201, 17)
        Me.lblStatus.Text = "Click ""Browse"" to select Office Document"
        '
        'lblLicenseInfo
        '
        Me.lblLicenseInfo.AutoSize = True
        Me.lblLicenseInfo.Location = New System.Drawing.Point(11, 28)
        Me.lblLicenseInfo.Name = "lblLicenseInfo"
        Me.lblLicenseInfo.Size = New System.Drawing.Size(105, 13)
        Me.lblLicenseInfo.TabIndex = 7
        Me.lblLicenseInfo.Text = "Current License Info:"
        '
        'btnLicenseActivate
        '
        Me.btnLicenseActivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLicenseActivate.Enabled = False
        Me.btnLicenseActivate.Location = New System.Drawing.Point(386, 63)
        Me.btnLicenseActivate.Name = "btnLicenseActivate"
        Me.btnLicenseActivate.Size = New System.Drawing.Size(136, 23)
        Me.btnLicenseActivate.TabIndex = 6
        Me.btnLicenseActivate.Text = "Apply License Key"
        Me.btnLicenseActivate.UseVisualStyleBackColor = True
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(11, 68)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(67, 13)
        Me.label1.TabIndex = 5
        Me.label1.Text = "License key:"
        '
        'tabPage3
        '
        Me.tabPage3.Controls.Add(Me.lblLicenseInfo)
        Me.tabPage3.Controls.Add(Me.btnLicenseActivate)
        Me.tabPage3.Controls.Add(Me.label1)
        Me.tabPage3.Controls.Add(Me.tbLicenseKey)
        Me.tabPage3.Location = New System.Drawing.Point(4, 22)
        Me.tabPage3.Name = "tabPage3"
        Me.tabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPage3.Size = New System.Drawing.Size(539, 122)
        Me.tabPage3.TabIndex = 2
        Me.tabPage3.Text = "License"
        Me.tabPage3.UseVisualStyleBackColor = True
        '
        'tbLicenseKey
        '
        Me.tbLicenseKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbLicenseKey.Location = New System.Drawing.Point(84, 65)
        Me.tbLicenseKey.Name = "tbLicenseKey"
        Me.tbLicenseKey.Size = New System.Drawing.Size(296, 20)
        Me.tbLicenseKey.TabIndex = 4
        '
        'chkGenerateThumb
        '
        Me.chkGenerateThumb.AutoSize = True
        Me.chkGenerateThumb.Location = New System.Drawing.Point(15, 63)
        Me.chkGenerateThumb.Name = "chkGenerateThumb"
        Me.chkGenerateThumb.Size = New System.Drawing.Size(122, 17)
        Me.chkGenerateThumb.TabIndex = 9
        Me.chkGenerateThumb.Text = "Generate Thumbnail"
        Me.chkGenerateThumb.UseVisualStyleBackColor = True
        '
        'chkGenerateHTML
        '
        Me.chkGenerateHTML.AutoSize = True
        Me.chkGenerateHTML.Checked = True
        Me.chkGenerateHTML.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGenerateHTML.Location = New System.Drawing.Point(15, 17)
        Me.chkGenerateHTML.Name = "chkGenerateHTML"
        Me.chkGenerateHTML.Size = New System.Drawing.Size(103, 17)
        Me.chkGenerateHTML.TabIndex = 5
        Me.chkGenerateHTML.Text = "Generate HTML"
        Me.chkGenerateHTML.UseVisualStyleBackColor = True
        '
        'chkCreateOutputDirectory
        '
        Me.chkCreateOutputDirectory.AutoSize = True
        Me.chkCreateOutputDirectory.Checked = True
        Me.chkCreateOutputDirectory.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCreateOutputDirectory.Location = New System.Drawing.Point(15, 86)
        Me.chkCreateOutputDirectory.Name = "chkCreateOutputDirectory"
        Me.chkCreateOutputDirectory.Size = New System.Drawing.Size(195, 17)
        Me.chkCreateOutputDirectory.TabIndex = 8
        Me.chkCreateOutputDirectory.Text = "Create destination folder if not exists"
        Me.chkCreateOutputDirectory.UseVisualStyleBackColor = True
        '
        'chkGenerateEXE
        '
        Me.chkGenerateEXE.AutoSize = True
        Me.chkGenerateEXE.Location = New System.Drawing.Point(15, 40)
        Me.chkGenerateEXE.Name = "chkGenerateEXE"
        Me.chkGenerateEXE.Size = New System.Drawing.Size(94, 17)
        Me.chkGenerateEXE.TabIndex = 6
        Me.chkGenerateEXE.Text = "Generate EXE"
        Me.chkGenerateEXE.UseVisualStyleBackColor = True
        '
        'tbSource
        '
        Me.tbSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSource.BackColor = System.Drawing.SystemColors.Window
        Me.tbSource.Location = New System.Drawing.Point(161, 19)
        Me.tbSource.Name = "tbSource"
        Me.tbSource.ReadOnly = True
        Me.tbSource.Size = New System.Drawing.Size(299, 20)
        Me.tbSource.TabIndex = 0
        '
        'btnRunExe
        '
        Me.btnRunExe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRunExe.Enabled = False
        Me.btnRunExe.Location = New System.Drawing.Point(336, 249)
        Me.btnRunExe.Name = "btnRunExe"
        Me.btnRunExe.Size = New System.Drawing.Size(90, 38)
        Me.btnRunExe.TabIndex = 26
        Me.btnRunExe.Text = "Run EXE"
        Me.btnRunExe.UseVisualStyleBackColor = True
        '
        'tbOutput
        '
        Me.tbOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbOutput.BackColor = System.Drawing.SystemColors.Window
        Me.tbOutput.Enabled = False
        Me.tbOutput.Location = New System.Drawing.Point(161, 45)
        Me.tbOutput.Name = "tbOutput"
        Me.tbOutput.ReadOnly = True
        Me.tbOutput.Size = New System.Drawing.Size(299, 20)
        Me.tbOutput.TabIndex = 2
        '
        'pnlContent
        '
        Me.pnlContent.Controls.Add(Me.btnRunExe)
        Me.pnlContent.Controls.Add(Me.btnRunHtml)
        Me.pnlContent.Controls.Add(Me.gbInputOutput)
        Me.pnlContent.Controls.Add(Me.btnConvert)
        Me.pnlContent.Controls.Add(Me.btnOpenOutputFolder)
        Me.pnlContent.Controls.Add(Me.tabControl)
        Me.pnlContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContent.Location = New System.Drawing.Point(0, 0)
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.Size = New System.Drawing.Size(572, 322)
        Me.pnlContent.TabIndex = 24
        '
        'btnRunHtml
        '
        Me.btnRunHtml.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRunHtml.Enabled = False
        Me.btnRunHtml.Location = New System.Drawing.Point(240, 249)
        Me.btnRunHtml.Name = "btnRunHtml"
        Me.btnRunHtml.Size = New System.Drawing.Size(90, 38)
        Me.btnRunHtml.TabIndex = 25
        Me.btnRunHtml.Text = "Run HTML"
        Me.btnRunHtml.UseVisualStyleBackColor = True
        '
        'gbInputOutput
        '
        Me.gbInputOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInputOutput.Controls.Add(Me.tbSource)
        Me.gbInputOutput.Controls.Add(Me.tbOutput)
        Me.gbInputOutput.Controls.Add(Me.label3)
        Me.gbInputOutput.Controls.Add(Me.btnInput)
        Me.gbInputOutput.Controls.Add(Me.label2)
        Me.gbInputOutput.Controls.Add(Me.btnOutput)
        Me.gbInputOutput.Location = New System.Drawing.Point(13, 12)
        Me.gbInputOutput.Name = "gbInputOutput"
        Me.gbInputOutput.Size = New System.Drawing.Size(547, 77)
        Me.gbInputOutput.TabIndex = 22
        Me.gbInputOutput.TabStop = False
        Me.gbInputOutput.Text = "Select Office Document to be converted"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(7, 48)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(75, 13)
        Me.label3.TabIndex = 9
        Me.label3.Text = "Output (*.xap):"
        '
        'btnInput
        '
        Me.btnInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInput.Location = New System.Drawing.Point(466, 17)
        Me.btnInput.Name = "btnInput"
        Me.btnInput.Size = New System.Drawing.Size(75, 23)
        Me.btnInput.TabIndex = 3
        Me.btnInput.Text = "Browse"
        Me.btnInput.UseVisualStyleBackColor = True
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(6, 22)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(149, 13)
        Me.label2.TabIndex = 8
        Me.label2.Text = "Source (*.doc, *.ppt, *.xls etc):"
        '
        'btnOutput
        '
        Me.btnOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutput.Enabled = False
        Me.btnOutput.Location = New System.Drawing.Point(466, 43)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(75, 23)
        Me.btnOutput.TabIndex = 4
        Me.btnOutput.Text = "Browse"
        Me.btnOutput.UseVisualStyleBackColor = True
        '
        'btnConvert
        '
        Me.btnConvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnConvert.Enabled = False
        Me.btnConvert.Location = New System.Drawing.Point(13, 249)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(198, 38)
        Me.btnConvert.TabIndex = 21
        Me.btnConvert.Text = "Generate Silverlight"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'btnOpenOutputFolder
        '
        Me.btnOpenOutputFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOpenOutputFolder.Enabled = False
        Me.btnOpenOutputFolder.Location = New System.Drawing.Point(432, 249)
        Me.btnOpenOutputFolder.Name = "btnOpenOutputFolder"
        Me.btnOpenOutputFolder.Size = New System.Drawing.Size(126, 38)
        Me.btnOpenOutputFolder.TabIndex = 24
        Me.btnOpenOutputFolder.Text = "Open Output Folder"
        Me.btnOpenOutputFolder.UseVisualStyleBackColor = True
        '
        'tabControl
        '
        Me.tabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabControl.Controls.Add(Me.tabPageDocumentInfo)
        Me.tabControl.Controls.Add(Me.tabPage3)
        Me.tabControl.Location = New System.Drawing.Point(13, 95)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(547, 148)
        Me.tabControl.TabIndex = 23
        '
        'tabPageDocumentInfo
        '
        Me.tabPageDocumentInfo.Controls.Add(Me.chkGenerateThumb)
        Me.tabPageDocumentInfo.Controls.Add(Me.chkGenerateHTML)
        Me.tabPageDocumentInfo.Controls.Add(Me.chkCreateOutputDirectory)
        Me.tabPageDocumentInfo.Controls.Add(Me.chkGenerateEXE)
        Me.tabPageDocumentInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabPageDocumentInfo.Name = "tabPageDocumentInfo"
        Me.tabPageDocumentInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPageDocumentInfo.Size = New System.Drawing.Size(539, 122)
        Me.tabPageDocumentInfo.TabIndex = 3
        Me.tabPageDocumentInfo.Text = "General"
        Me.tabPageDocumentInfo.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 322)
        Me.Controls.Add(Me.statusStrip)
        Me.Controls.Add(Me.pnlContent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conaito Office2Silverlight SDK VB.NET Example"
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        Me.tabPage3.ResumeLayout(False)
        Me.tabPage3.PerformLayout()
        Me.pnlContent.ResumeLayout(False)
        Me.gbInputOutput.ResumeLayout(False)
        Me.gbInputOutput.PerformLayout()
        Me.tabControl.ResumeLayout(False)
        Me.tabPageDocumentInfo.ResumeLayout(False)
        Me.tabPageDocumentInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

    Private WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Private WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents lblLicenseInfo As System.Windows.Forms.Label
    Private WithEvents btnLicenseActivate As System.Windows.Forms.Button
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents tabPage3 As System.Windows.Forms.TabPage
    Private WithEvents tbLicenseKey As System.Windows.Forms.TextBox
    Private WithEvents chkGenerateThumb As System.Windows.Forms.CheckBox
    Private WithEvents chkGenerateHTML As System.Windows.Forms.CheckBox
    Private WithEvents chkCreateOutputDirectory As System.Windows.Forms.CheckBox
    Private WithEvents chkGenerateEXE As System.Windows.Forms.CheckBox
    Private WithEvents tbSource As System.Windows.Forms.TextBox
    Private WithEvents btnRunExe As System.Windows.Forms.Button
    Private WithEvents tbOutput As System.Windows.Forms.TextBox
    Private WithEvents pnlContent As System.Windows.Forms.Panel
    Private WithEvents btnRunHtml As System.Windows.Forms.Button
    Private WithEvents gbInputOutput As System.Windows.Forms.GroupBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents btnInput As System.Windows.Forms.Button
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents btnOutput As System.Windows.Forms.Button
    Private WithEvents btnConvert As System.Windows.Forms.Button
    Private WithEvents btnOpenOutputFolder As System.Windows.Forms.Button
    Private WithEvents tabControl As System.Windows.Forms.TabControl
    Private WithEvents tabPageDocumentInfo As System.Windows.Forms.TabPage
    Private WithEvents bwConverter As System.ComponentModel.BackgroundWorker
End Class
