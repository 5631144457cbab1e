Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblOpeningURL As System.Windows.Forms.Label
    Friend WithEvents tvProgress As System.Windows.Forms.TreeView
    Friend WithEvents txtOpeningURL As System.Windows.Forms.TextBox
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents pbLoadProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents btnStartIndexing As System.Windows.Forms.Button
    Friend WithEvents stsFooter As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblOpeningURL = New System.Windows.Forms.Label
        Me.tvProgress = New System.Windows.Forms.TreeView
        Me.txtOpeningURL = New System.Windows.Forms.TextBox
        Me.txtText = New System.Windows.Forms.TextBox
        Me.pbLoadProgress = New System.Windows.Forms.ProgressBar
        Me.btnStartIndexing = New System.Windows.Forms.Button
        Me.stsFooter = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblOpeningURL
        '
        Me.lblOpeningURL.AutoSize = True
        Me.lblOpeningURL.Location = New System.Drawing.Point(8, 11)
        Me.lblOpeningURL.Name = "lblOpeningURL"
        Me.lblOpeningURL.Size = New System.Drawing.Size(76, 13)
        Me.lblOpeningURL.TabIndex = 0
        Me.lblOpeningURL.Text = "Opening URL:"
        '
        'tvProgress
        '
        Me.tvProgress.ImageIndex = -1
        Me.tvProgress.Location = New System.Drawing.Point(8, 40)
        Me.tvProgress.Name = "tvProgress"
        Me.tvProgress.SelectedImageIndex = -1
        Me.tvProgress.Size = New System.Drawing.Size(480, 496)
        Me.tvProgress.TabIndex = 1
        '
        'txtOpeningURL
        '
        Me.txtOpeningURL.Location = New System.Drawing.Point(88, 8)
        Me.txtOpeningURL.Name = "txtOpeningURL"
        Me.txtOpeningURL.Size = New System.Drawing.Size(400, 20)
        Me.txtOpeningURL.TabIndex = 2
        Me.txtOpeningURL.Text = "http://www.bbc.co.uk"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(496, 40)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New System.Drawing.Size(448, 496)
        Me.txtText.TabIndex = 3
        Me.txtText.Text = ""
        '
        'pbLoadProgress
        '
        Me.pbLoadProgress.Location = New System.Drawing.Point(843, 590)
        Me.pbLoadProgress.Name = "pbLoadProgress"
        Me.pbLoadProgress.Size = New System.Drawing.Size(88, 11)
        Me.pbLoadProgress.TabIndex = 9
        '
        'btnStartIndexing
        '
        Me.btnStartIndexing.Location = New System.Drawing.Point(16, 544)
        Me.btnStartIndexing.Name = "btnStartIndexing"
        Me.btnStartIndexing.Size = New System.Drawing.Size(96, 32)
        Me.btnStartIndexing.TabIndex = 7
        Me.btnStartIndexing.Text = "&Start Indexing"
        '
        'stsFooter
        '
        Me.stsFooter.Location = New System.Drawing.Point(0, 584)
        Me.stsFooter.Name = "stsFooter"
        Me.stsFooter.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2})
        Me.stsFooter.ShowPanels = True
        Me.stsFooter.Size = New System.Drawing.Size(952, 22)
        Me.stsFooter.TabIndex = 11
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Width = 836
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(952, 606)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pbLoadProgress, Me.stsFooter, Me.btnStartIndexing, Me.txtText, Me.txtOpeningURL, Me.tvProgress, Me.lblOpeningURL})
        Me.Name = "frmMain"
        Me.Text = "WebLex – Web Indexer"
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
