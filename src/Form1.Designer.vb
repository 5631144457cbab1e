Partial Class Form1
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboDatabits As System.Windows.Forms.ComboBox
    Friend WithEvents ComboParity As System.Windows.Forms.ComboBox
    Friend WithEvents ComboStopbits As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBaudrate As System.Windows.Forms.ComboBox
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents ListLog As System.Windows.Forms.ListBox
    Friend WithEvents SPort1 As AxSPortLib.AxSPortAx
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ComboFC As System.Windows.Forms.ComboBox
    Friend WithEvents ComboPort As System.Windows.Forms.ComboBox
    Friend WithEvents CheckLog As System.Windows.Forms.CheckBox
    Friend WithEvents CheckTerminal As System.Windows.Forms.CheckBox
    Friend WithEvents checkDetect As System.Windows.Forms.CheckBox
    Friend WithEvents buttonWait As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.checkDetect = New System.Windows.Forms.CheckBox
        Me.ComboPort = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ComboFC = New System.Windows.Forms.ComboBox
        Me.btnOpen = New System.Windows.Forms.Button
        Me.ComboBaudrate = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboParity = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboStopbits = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboDatabits = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.buttonWait = New System.Windows.Forms.Button
        Me.CheckTerminal = New System.Windows.Forms.CheckBox
        Me.CheckLog = New System.Windows.Forms.CheckBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.ListLog = New System.Windows.Forms.ListBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SPort1 = New AxSPortLib.AxSPortAx
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.SPort1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SPort1)
        Me.GroupBox1.Controls.Add(Me.checkDetect)
        Me.GroupBox1.Controls.Add(Me.ComboPort)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.ComboFC)
        Me.GroupBox1.Controls.Add(Me.btnOpen)
        Me.GroupBox1.Controls.Add(Me.ComboBaudrate)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ComboParity)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ComboStopbits)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ComboDatabits)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 96)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(579, 104)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'checkDetect
        '
        Me.checkDetect.Location = New System.Drawing.Point(16, 72)
        Me.checkDetect.Name = "checkDetect"
        Me.checkDetect.Size = New System.Drawing.Size(184, 24)
        Me.checkDetect.TabIndex = 13
        Me.checkDetect.Text = "Track port adding/removal"
        '
        'ComboPort
        '
        Me.ComboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboPort.Location = New System.Drawing.Point(62, 21)
        Me.ComboPort.Name = "ComboPort"
        Me.ComboPort.Size = New System.Drawing.Size(88, 21)
        Me.ComboPort.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(313, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 16)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Flow control:"
        '
        'ComboFC
        '
        Me.ComboFC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFC.Items.AddRange(New Object() {"Xon\Xoff", "Hardware", "None"})
        Me.ComboFC.Location = New System.Drawing.Point(384, 48)
        Me.ComboFC.Name = "ComboFC"
        Me.ComboFC.Size = New System.Drawing.Size(88, 21)
        Me.ComboFC.TabIndex = 11
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(488, 19)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(79, 50)
        Me.btnOpen.TabIndex = 10
        Me.btnOpen.Text = "Open"
        '
        'ComboBaudrate
        '
        Me.ComboBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBaudrate.Items.AddRange(New Object() {"110", "300", "600", "1200", "2400", "4800", "9600", "14400", "19200", "38400", "56000", "57600", "115200", "128000", "256000"})
        Me.ComboBaudrate.Location = New System.Drawing.Point(216, 21)
        Me.ComboBaudrate.Name = "ComboBaudrate"
        Me.ComboBaudrate.Size = New System.Drawing.Size(88, 21)
        Me.ComboBaudrate.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(160, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Baudrate:"
        '
        'ComboParity
        '
        Me.ComboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboParity.Items.AddRange(New Object() {"No parity", "Odd", "Even", "Mark", "Space"})
        Me.ComboParity.Location = New System.Drawing.Point(384, 21)
        Me.ComboParity.Name = "ComboParity"
        Me.ComboParity.Size = New System.Drawing.Size(88, 21)
        Me.ComboParity.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(344, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Parity:"
        '
        'ComboStopbits
        '
        Me.ComboStopbits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStopbits.Items.AddRange(New Object() {"1 stop", "1,5 stop", "2 stop"})
        Me.ComboStopbits.Location = New System.Drawing.Point(216, 48)
        Me.ComboStopbits.Name = "ComboStopbits"
        Me.ComboStopbits.Size = New System.Drawing.Size(88, 21)
        Me.ComboStopbits.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(166, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Stopbits:"
        '
        'ComboDatabits
        '
        Me.ComboDatabits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDatabits.Items.AddRange(New Object() {"5", "6", "7", "8"})
        Me.ComboDatabits.Location = New System.Drawing.Point(62, 48)
        Me.ComboDatabits.Name = "ComboDatabits"
        Me.ComboDatabits.Size = New System.Drawing.Size(88, 21)
        Me.ComboDatabits.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Databits:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Port:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.buttonWait)
        Me.GroupBox2.Controls.Add(Me.CheckTerminal)
        Me.GroupBox2.Controls.Add(Me.CheckLog)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.ListLog)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 208)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(579, 170)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Logging"
        '
        'buttonWait
        '
        Me.buttonWait.Location = New System.Drawing.Point(136, 144)
        Me.buttonWait.Name = "buttonWait"
        Me.buttonWait.Size = New System.Drawing.Size(152, 23)
        Me.buttonWait.TabIndex = 14
        Me.buttonWait.Text = "Start latency timer"
        '
        'CheckTerminal
        '
        Me.CheckTerminal.Location = New System.Drawing.Point(296, 144)
        Me.CheckTerminal.Name = "CheckTerminal"
        Me.CheckTerminal.Size = New System.Drawing.Size(248, 24)
        Me.CheckTerminal.TabIndex = 13
        Me.CheckTerminal.Text = "Disable echoing incoming data in terminal"
        '
        'CheckLog
        '
        Me.CheckLog.Location = New System.Drawing.Point(7, 144)
        Me.CheckLog.Name = "CheckLog"
        Me.CheckLog.Size = New System.Drawing.Size(112, 24)
        Me.CheckLog.TabIndex = 12
        Me.CheckLog.Text = "Disable Log"
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.Location = New System.Drawing.Point(296, 16)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(276, 121)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = ""
        '
        'ListLog
        '
        Me.ListLog.Location = New System.Drawing.Point(8, 16)
        Me.ListLog.Name = "ListLog"
        Me.ListLog.Size = New System.Drawing.Size(276, 121)
        Me.ListLog.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(598, 99)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'SPort1
        '
        Me.SPort1.ContainingControl = Me
        Me.SPort1.Enabled = True
        Me.SPort1.Location = New System.Drawing.Point(352, 88)
        Me.SPort1.Name = "SPort1"
        Me.SPort1.OcxState = CType(resources.GetObject("SPort1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SPort1.Size = New System.Drawing.Size(32, 32)
        Me.SPort1.TabIndex = 14
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(588, 382)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(604, 420)
        Me.MinimumSize = New System.Drawing.Size(604, 420)
        Me.Name = "Form1"
        Me.Text = "VB.Net example"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.SPort1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
