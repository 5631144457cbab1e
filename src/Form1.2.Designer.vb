Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

	'窗体重写 dispose，以清理组件列表。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Windows 窗体设计器所必需的
	Private components As System.ComponentModel.IContainer

	'Windows 窗体设计器要求以下过程
	'可以使用 Windows 窗体设计器修改它。
	'不要使用代码编辑器修改它。
	Friend WithEvents Axvgctrl1 As Axvgctrl40.Axvgctrl
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents AxvgInspector1 As Axvgctrl40.AxvgInspector
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Axvgctrl1 = New Axvgctrl40.Axvgctrl
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Button4 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.AxvgInspector1 = New Axvgctrl40.AxvgInspector
        CType(Me.Axvgctrl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxvgInspector1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Axvgctrl1
        '
        Me.Axvgctrl1.Enabled = True
        Me.Axvgctrl1.Location = New System.Drawing.Point(8, 8)
        Me.Axvgctrl1.Name = "Axvgctrl1"
        Me.Axvgctrl1.OcxState = CType(resources.GetObject("Axvgctrl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Axvgctrl1.Size = New System.Drawing.Size(496, 520)
        Me.Axvgctrl1.TabIndex = 0
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(512, 104)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(192, 24)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "图形写入内存"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(512, 176)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(91, 96)
        Me.TextBox1.TabIndex = 11
        Me.TextBox1.Text = "<?xml version=""1.0"" encoding=""gb2312""?>" & Chr(13) & Chr(10) & "<vg version=""452"" gridsize=""10"" range=""-2,-25,924,631"" windowst" & _
        "ate=""1"" backcolor=""$FFFFFF"" frontcolor=""$0"" pattern=""1"">" & Chr(13) & Chr(10) & "<page name=""打印纸"" bounds=""0,0,827,1169"" visible=""fa" & _
        "lse"" margin=""100,100,100,100"" paperwidth=""2570"" paperheight=""1820"" orientation=""2""/>" & Chr(13) & Chr(10) & "<sheet name=""Sheet1"" bounds=""25,1" & _
        "5,908,607"">" & Chr(13) & Chr(10) & "<elliment name=""图标1"" bounds=""318,552,908,607"">" & Chr(13) & Chr(10) & "<text name=""Text1"" bounds=""318,552,578,577"" p" & _
        "attern=""1"" fontname=""宋体"" fontsize=""14"" numberdigital=""2"" text=""地理接线图""/>" & Chr(13) & Chr(10) & "<text name=""Text2"" bounds=""578,552,908,5" & _
        "77"" pattern=""1"" fontname=""宋体"" fontsize=""14"" numberdigital=""2"" text=""Power GIS for Windows98/NT""/>" & Chr(13) & Chr(10) & "<text name=""Text3"" bound" & _
        "s=""318,577,428,607"" pattern=""1"" fontname=""宋体"" fontsize=""14"" numberdigital=""2"" text=""尺寸:A4纵""/>" & Chr(13) & Chr(10) & "<text name=""Text4"" bound" & _
        "s=""428,577,578,607"" pattern=""1"" fontname=""宋体"" fontsize=""14"" numberdigital=""2"" text=""日期:2000.04.28""/>" & Chr(13) & Chr(10) & "<text name=""Text5"" b" & _
        "ounds=""578,577,698,607"" pattern=""1"" fontname=""宋体"" fontsize=""14"" numberdigital=""2"" text=""时间:20:29:26""/>" & Chr(13) & Chr(10) & "<text name=""Te" & _
        "xt6"" bounds=""698,577,908,607"" pattern=""1"" fontname=""宋体"" fontsize=""14"" numberdigital=""2"" text=""制图:norrevo""/>" & Chr(13) & Chr(10) & _
        "</elliment>" & Chr(13) & Chr(10) & "<line name=""Line1"" backcolor=""$808080"" pattern=""1"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "386,23,6" & Chr(13) & Chr(10) & _
        "376,23,2" & Chr(13) & Chr(10) & "366,43,2" & Chr(13) & Chr(10) & "366,63,2" & Chr(13) & Chr(10) & "366,73,2" & Chr(13) & Chr(10) & "356,83,2" & Chr(13) & Chr(10) & "356,103,2" & Chr(13) & Chr(10) & "346,113,2" & Chr(13) & Chr(10) & "346,123,2" & Chr(13) & Chr(10) & _
        "346,143,2" & Chr(13) & Chr(10) & "326,163,2" & Chr(13) & Chr(10) & "316,173,2" & Chr(13) & Chr(10) & "306,183,2" & Chr(13) & Chr(10) & "296,193,2" & Chr(13) & Chr(10) & "296,203,2" & Chr(13) & Chr(10) & "276,223,2" & Chr(13) & Chr(10) & "266,233,2" & Chr(13) & Chr(10) & _
        "256,253,2" & Chr(13) & Chr(10) & "246,263,2" & Chr(13) & Chr(10) & "226,253,2" & Chr(13) & Chr(10) & "206,253,2" & Chr(13) & Chr(10) & "196,273,2" & Chr(13) & Chr(10) & "176,283,2" & Chr(13) & Chr(10) & "166,283,2" & Chr(13) & Chr(10) & "146,293,2" & Chr(13) & Chr(10) & _
        "126,293,2" & Chr(13) & Chr(10) & "116,303,2" & Chr(13) & Chr(10) & "96,313,2" & Chr(13) & Chr(10) & "96,333,2" & Chr(13) & Chr(10) & "106,343,2" & Chr(13) & Chr(10) & "126,353,2" & Chr(13) & Chr(10) & "146,363,2" & Chr(13) & Chr(10) & "156,363,2" & Chr(13) & Chr(10) & "156,373,2" & Chr(13) & Chr(10) & _
        "166,393,2" & Chr(13) & Chr(10) & "176,403,2" & Chr(13) & Chr(10) & "193,391,2" & Chr(13) & Chr(10) & "204,374,2" & Chr(13) & Chr(10) & "206,353,2" & Chr(13) & Chr(10) & "215,344,2" & Chr(13) & Chr(10) & "227,343,2" & Chr(13) & Chr(10) & "228,348,2" & Chr(13) & Chr(10) & "226,363,2" & Chr(13) & Chr(10) & _
        "216,383,2" & Chr(13) & Chr(10) & "226,393,2" & Chr(13) & Chr(10) & "246,403,2" & Chr(13) & Chr(10) & "266,403,2" & Chr(13) & Chr(10) & "276,413,2" & Chr(13) & Chr(10) & "286,433,2" & Chr(13) & Chr(10) & "296,463,2" & Chr(13) & Chr(10) & "326,473,2" & Chr(13) & Chr(10) & _
        "336,483,2" & Chr(13) & Chr(10) & "346,513,2" & Chr(13) & Chr(10) & "366,523,2" & Chr(13) & Chr(10) & "376,533,2" & Chr(13) & Chr(10) & "406,543,2" & Chr(13) & Chr(10) & "446,533,2" & Chr(13) & Chr(10) & "466,523,2" & Chr(13) & Chr(10) & "476,503,2" & Chr(13) & Chr(10) & _
        "496,513,2" & Chr(13) & Chr(10) & "506,513,2" & Chr(13) & Chr(10) & "536,513,2" & Chr(13) & Chr(10) & "546,503,2" & Chr(13) & Chr(10) & "556,483,2" & Chr(13) & Chr(10) & "536,473,2" & Chr(13) & Chr(10) & "536,453,2" & Chr(13) & Chr(10) & "556,443,2" & Chr(13) & Chr(10) & _
        "566,423,2" & Chr(13) & Chr(10) & "546,413,2" & Chr(13) & Chr(10) & "526,393,2" & Chr(13) & Chr(10) & "516,373,2" & Chr(13) & Chr(10) & "506,363,2" & Chr(13) & Chr(10) & "526,363,2" & Chr(13) & Chr(10) & "546,363,2" & Chr(13) & Chr(10) & "566,363,2" & Chr(13) & Chr(10) & _
        "586,353,2" & Chr(13) & Chr(10) & "596,343,2" & Chr(13) & Chr(10) & "616,333,2" & Chr(13) & Chr(10) & "636,333,2" & Chr(13) & Chr(10) & "656,323,2" & Chr(13) & Chr(10) & "666,313,2" & Chr(13) & Chr(10) & "656,293,2" & Chr(13) & Chr(10) & "646,283,2" & Chr(13) & Chr(10) & _
        "636,273,2" & Chr(13) & Chr(10) & "646,243,2" & Chr(13) & Chr(10) & "646,223,2" & Chr(13) & Chr(10) & "656,193,2" & Chr(13) & Chr(10) & "646,173,2" & Chr(13) & Chr(10) & "636,153,2" & Chr(13) & Chr(10) & "616,133,2" & Chr(13) & Chr(10) & "606,103,2" & Chr(13) & Chr(10) & _
        "586,83,2" & Chr(13) & Chr(10) & "576,63,2" & Chr(13) & Chr(10) & "556,53,2" & Chr(13) & Chr(10) & "536,73,2" & Chr(13) & Chr(10) & "516,73,2" & Chr(13) & Chr(10) & "496,63,2" & Chr(13) & Chr(10) & "486,73,2" & Chr(13) & Chr(10) & "466,73,2" & Chr(13) & Chr(10) & "456,63,2" & Chr(13) & Chr(10) & _
        "436,53,2" & Chr(13) & Chr(10) & "416,53,2" & Chr(13) & Chr(10) & "406,43,2" & Chr(13) & Chr(10) & "406,33,2" & Chr(13) & Chr(10) & "396,23,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<shape name=""Rect1"" boun" & _
        "ds=""641,398,856,513"" corner=""16"" backcolor=""$808000""/>" & Chr(13) & Chr(10) & "<shape name=""Circle1"" type=""Circle"" bounds=""650,445,665,460"" linecol" & _
        "or=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<line name=""Line2"" linecolor=""$C0C0C0"" backcolor=""$808000"" frontcolor=""$C0C0C0"" pattern=" & _
        """242"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "380,15,6" & Chr(13) & Chr(10) & "370,15,2" & Chr(13) & Chr(10) & "360,35,2" & Chr(13) & Chr(10) & "360,55,2" & Chr(13) & Chr(10) & "360,65,2" & Chr(13) & Chr(10) & "350,75,2" & Chr(13) & Chr(10) & "350,95,2" & Chr(13) & Chr(10) & _
        "340,105,2" & Chr(13) & Chr(10) & "340,115,2" & Chr(13) & Chr(10) & "340,135,2" & Chr(13) & Chr(10) & "320,155,2" & Chr(13) & Chr(10) & "310,165,2" & Chr(13) & Chr(10) & "300,175,2" & Chr(13) & Chr(10) & "290,185,2" & Chr(13) & Chr(10) & "290,195,2" & Chr(13) & Chr(10) & _
        "270,215,2" & Chr(13) & Chr(10) & "260,225,2" & Chr(13) & Chr(10) & "250,245,2" & Chr(13) & Chr(10) & "240,255,2" & Chr(13) & Chr(10) & "220,245,2" & Chr(13) & Chr(10) & "200,245,2" & Chr(13) & Chr(10) & "190,265,2" & Chr(13) & Chr(10) & "170,275,2" & Chr(13) & Chr(10) & _
        "160,275,2" & Chr(13) & Chr(10) & "140,285,2" & Chr(13) & Chr(10) & "120,285,2" & Chr(13) & Chr(10) & "110,295,2" & Chr(13) & Chr(10) & "90,305,2" & Chr(13) & Chr(10) & "90,325,2" & Chr(13) & Chr(10) & "100,335,2" & Chr(13) & Chr(10) & "120,345,2" & Chr(13) & Chr(10) & _
        "140,355,2" & Chr(13) & Chr(10) & "150,355,2" & Chr(13) & Chr(10) & "150,365,2" & Chr(13) & Chr(10) & "160,385,2" & Chr(13) & Chr(10) & "170,395,2" & Chr(13) & Chr(10) & "187,383,2" & Chr(13) & Chr(10) & "198,366,2" & Chr(13) & Chr(10) & "200,345,2" & Chr(13) & Chr(10) & _
        "209,336,2" & Chr(13) & Chr(10) & "221,335,2" & Chr(13) & Chr(10) & "222,340,2" & Chr(13) & Chr(10) & "220,355,2" & Chr(13) & Chr(10) & "210,375,2" & Chr(13) & Chr(10) & "220,385,2" & Chr(13) & Chr(10) & "240,395,2" & Chr(13) & Chr(10) & "260,395,2" & Chr(13) & Chr(10) & _
        "270,405,2" & Chr(13) & Chr(10) & "280,425,2" & Chr(13) & Chr(10) & "290,455,2" & Chr(13) & Chr(10) & "320,465,2" & Chr(13) & Chr(10) & "330,475,2" & Chr(13) & Chr(10) & "340,505,2" & Chr(13) & Chr(10) & "360,515,2" & Chr(13) & Chr(10) & "370,525,2" & Chr(13) & Chr(10) & _
        "400,535,2" & Chr(13) & Chr(10) & "440,525,2" & Chr(13) & Chr(10) & "460,515,2" & Chr(13) & Chr(10) & "470,495,2" & Chr(13) & Chr(10) & "490,505,2" & Chr(13) & Chr(10) & "500,505,2" & Chr(13) & Chr(10) & "530,505,2" & Chr(13) & Chr(10) & "540,495,2" & Chr(13) & Chr(10) & _
        "550,475,2" & Chr(13) & Chr(10) & "530,465,2" & Chr(13) & Chr(10) & "530,445,2" & Chr(13) & Chr(10) & "550,435,2" & Chr(13) & Chr(10) & "560,415,2" & Chr(13) & Chr(10) & "540,405,2" & Chr(13) & Chr(10) & "520,385,2" & Chr(13) & Chr(10) & "510,365,2" & Chr(13) & Chr(10) & _
        "500,355,2" & Chr(13) & Chr(10) & "520,355,2" & Chr(13) & Chr(10) & "540,355,2" & Chr(13) & Chr(10) & "560,355,2" & Chr(13) & Chr(10) & "580,345,2" & Chr(13) & Chr(10) & "590,335,2" & Chr(13) & Chr(10) & "610,325,2" & Chr(13) & Chr(10) & "630,325,2" & Chr(13) & Chr(10) & _
        "650,315,2" & Chr(13) & Chr(10) & "660,305,2" & Chr(13) & Chr(10) & "650,285,2" & Chr(13) & Chr(10) & "640,275,2" & Chr(13) & Chr(10) & "630,265,2" & Chr(13) & Chr(10) & "640,235,2" & Chr(13) & Chr(10) & "640,215,2" & Chr(13) & Chr(10) & "650,185,2" & Chr(13) & Chr(10) & _
        "640,165,2" & Chr(13) & Chr(10) & "630,145,2" & Chr(13) & Chr(10) & "610,125,2" & Chr(13) & Chr(10) & "600,95,2" & Chr(13) & Chr(10) & "580,75,2" & Chr(13) & Chr(10) & "570,55,2" & Chr(13) & Chr(10) & "550,45,2" & Chr(13) & Chr(10) & "530,65,2" & Chr(13) & Chr(10) & _
        "510,65,2" & Chr(13) & Chr(10) & "490,55,2" & Chr(13) & Chr(10) & "480,65,2" & Chr(13) & Chr(10) & "460,65,2" & Chr(13) & Chr(10) & "450,55,2" & Chr(13) & Chr(10) & "430,45,2" & Chr(13) & Chr(10) & "410,45,2" & Chr(13) & Chr(10) & "400,35,2" & Chr(13) & Chr(10) & _
        "400,25,2" & Chr(13) & Chr(10) & "390,15,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<text name=""Text1"" bounds=""25,55" & _
        ",274,94"" backcolor=""$FF0000"" border=""$0"" fontname=""黑体"" fontsize=""35"" textalign=""0"" text=""电网地理接线图""/>" & Chr(13) & Chr(10) & "<shape nam" & _
        "e=""Rect2"" bounds=""671,388,751,408"" corner=""16"" backcolor=""$808000"" pattern=""1""/>" & Chr(13) & Chr(10) & "<text name=""Text2"" bounds=""696,388," & _
        "728,415"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""图例""/>" & Chr(13) & Chr(10) & "<shape name=""Circle2"" ty" & _
        "pe=""Circle"" bounds=""651,421,666,436"" linecolor=""$FF"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<shape name=""Circle3"" type=""Circle"" bounds=""648," & _
        "418,669,439"" linecolor=""$FF"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<shape name=""Circle4"" type=""Circle"" bounds=""654,424,663,433"" linecolor=""$F" & _
        "F"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<line name=""Line3"" linecolor=""$FF"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "670,428,6" & _
        Chr(13) & Chr(10) & "700,428,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<text name=""Text3"" bounds=""702,419,825,43" & _
        "7"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""220KV变电站和线路""/>" & Chr(13) & Chr(10) & "<shape name=" & _
        """Circle5"" type=""Circle"" bounds=""653,448,662,457"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<line name=""Line4"" linecolor=""$" & _
        "8000"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "669,452,6" & Chr(13) & Chr(10) & "699,452,2" & Chr(13) & Chr(10) & "</points>" & _
        Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<text name=""Text4"" bounds=""701,443,824,461"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" font" & _
        "size=""14"" textalign=""0"" text=""110KV变电站和线路""/>" & Chr(13) & Chr(10) & "<shape name=""Circle6"" type=""Circle"" bounds=""653,471,662,480"" linecolor" & _
        "=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<line name=""Line5"" linecolor=""$8080"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & _
        "669,475,6" & Chr(13) & Chr(10) & "699,475,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<text name=""Text5"" bounds=""7" & _
        "01,466,817,484"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""35KV变电站和线路""/>" & Chr(13) & Chr(10) & "<li" & _
        "ne name=""Line6"" linecolor=""$8000"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "670,496,6" & Chr(13) & Chr(10) & "700,496,2" & _
        Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<text name=""Text6"" bounds=""702,487,776,505"" backcolor=""$808000"" border=""$0" & _
        """ fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""火力发电厂""/>" & Chr(13) & Chr(10) & "<shape name=""Rect3"" bounds=""651,490,666,500"" linecolor=" & _
        """$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text7"" bounds=""653,491,664,501"" linecolor=""$8080"" backcolor=""$FF"" border=""$0"" fo" & _
        "ntname=""宋体"" fontsize=""14"" textalign=""0"" text=""~""/>" & Chr(13) & Chr(10) & "<shape name=""Circle7"" type=""Circle"" bounds=""369,227,384,242"" linecolor" & _
        "=""$FF"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<shape name=""Circle8"" type=""Circle"" bounds=""366,224,387,245"" linecolor=""$FF"" backcolor=""$FF""/>" & _
        Chr(13) & Chr(10) & "<shape name=""Circle9"" type=""Circle"" bounds=""372,230,381,239"" linecolor=""$FF"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<shape nam" & _
        "e=""Circle10"" type=""Circle"" bounds=""305,275,320,290"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<shape name=""Circle11"" type=""Circ" & _
        "le"" bounds=""308,278,317,287"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<shape name=""Circle12"" type=""Circle"" bounds=""497,131" & _
        ",506,140"" linecolor=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text8"" bounds=""514,126,546,144"" backcolor=""$808000"" border=""$0"" " & _
        "fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""张兰""/>" & Chr(13) & Chr(10) & "<text name=""Text9"" bounds=""364,246,396,264"" backcolor=""$808000"" b" & _
        "order=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""绵山""/>" & Chr(13) & Chr(10) & "<text name=""Text10"" bounds=""291,291,323,309"" backc" & _
        "olor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""介休""/>" & Chr(13) & Chr(10) & "<shape name=""Circle13"" type=""Circle"" bou" & _
        "nds=""421,172,430,181"" linecolor=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text11"" bounds=""428,168,460,186"" backcolor=""$808000"" border=" & _
        """$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""义安""/>" & Chr(13) & Chr(10) & "<shape name=""Circle14"" type=""Circle"" bounds=""475,192,484,201" & _
        """ linecolor=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text12"" bounds=""487,188,519,206"" backcolor=""$808000"" border=""$0"" fontname=""" & _
        "宋体"" fontsize=""14"" textalign=""0"" text=""连福""/>" & Chr(13) & Chr(10) & "<shape name=""Circle15"" type=""Circle"" bounds=""357,263,366,272"" linecolor=""$80" & _
        "80"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text13"" bounds=""324,259,356,277"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14""" & _
        " textalign=""0"" text=""城东""/>" & Chr(13) & Chr(10) & "<shape name=""Circle16"" type=""Circle"" bounds=""373,302,382,311"" linecolor=""$8080"" backcolor=""$FF" & _
        """/>" & Chr(13) & Chr(10) & "<text name=""Text14"" bounds=""383,297,415,315"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" tex" & _
        "t=""城关""/>" & Chr(13) & Chr(10) & "<shape name=""Circle17"" type=""Circle"" bounds=""235,284,244,293"" linecolor=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & _
        "<text name=""Text15"" bounds=""207,294,253,312"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""师屯北""/>" & Chr(13) & _
        Chr(10) & "<shape name=""Circle18"" type=""Circle"" bounds=""435,355,444,364"" linecolor=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Te" & _
        "xt16"" bounds=""451,351,483,369"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""段纯""/>" & Chr(13) & Chr(10) & "<lin" & _
        "e name=""Line7"" linecolor=""$8080"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "376,223,6" & Chr(13) & Chr(10) & "374,185,2" & Chr(13) & Chr(10) & _
        "468,97,2" & Chr(13) & Chr(10) & "498,132,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line8"" linecolor=""" & _
        "$8080"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "370,225,6" & Chr(13) & Chr(10) & "369,199,2" & Chr(13) & Chr(10) & "445,141,2" & Chr(13) & Chr(10) & _
        "475,192,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line9"" linecolor=""$8080"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & _
        "381,225,6" & Chr(13) & Chr(10) & "381,206,2" & Chr(13) & Chr(10) & "416,170,2" & Chr(13) & Chr(10) & "422,175,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line10""" & _
        " linecolor=""$8080"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "366,229,6" & Chr(13) & Chr(10) & "358,219,2" & Chr(13) & Chr(10) & "316,274,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & _
        "<line name=""Line11"" linecolor=""$8080"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "337,248,6" & Chr(13) & Chr(10) & "357,264,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<l" & _
        "ine name=""Line12"" linecolor=""$FF00"" backcolor=""$FF"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "369,226,6" & Chr(13) & Chr(10) & "353,205,2" & Chr(13) & Chr(10) & "313,249,2" & Chr(13) & Chr(10) & "311,275,2" & Chr(13) & Chr(10) & _
        "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line13"" linecolor=""$FF00"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "370,226,6" & Chr(13) & Chr(10) & "354,197,2" & Chr(13) & Chr(10) & _
        "308,242,2" & Chr(13) & Chr(10) & "309,275,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line14"" linecolor=""$8080"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & _
        Chr(13) & Chr(10) & "318,287,6" & Chr(13) & Chr(10) & "435,359,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line15"" linecolor=""$8080"" backcolor=""$C0C0C0"">" & _
        Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "373,310,6" & Chr(13) & Chr(10) & "368,318,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line16"" linecolor=""$8080"" back" & _
        "color=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "304,284,6" & Chr(13) & Chr(10) & "242,289,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<shape " & _
        "name=""Circle19"" type=""Circle"" bounds=""471,217,480,226"" linecolor=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text17"" bounds=""483,213" & _
        ",529,231"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""化肥厂""/>" & Chr(13) & Chr(10) & "<line name=""Line17"" linecolo" & _
        "r=""$8080"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "386,235,6" & Chr(13) & Chr(10) & "472,223,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & _
        "<shape name=""Circle20"" type=""Circle"" bounds=""422,192,431,201"" linecolor=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text18"" bounds=" & _
        """420,202,452,220"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""安泰""/>" & Chr(13) & Chr(10) & "<line name=" & _
        """Line18"" linecolor=""$8080"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "423,192,6" & Chr(13) & Chr(10) & "414,186,2" & Chr(13) & Chr(10) & _
        "386,212,2" & Chr(13) & Chr(10) & "384,228,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<shape name=""Circle21"" type=""Circle"" bounds=""" & _
        "261,314,270,323"" linecolor=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text19"" bounds=""273,311,305,329"" backcolor=""$808000"" border=""$0"" f" & _
        "ontname=""宋体"" fontsize=""14"" textalign=""0"" text=""士达""/>" & Chr(13) & Chr(10) & "<shape name=""Circle22"" type=""Circle"" bounds=""257,342,266,351"" linecol" & _
        "or=""$8080"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text20"" bounds=""269,338,315,356"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize" & _
        "=""14"" textalign=""0"" text=""电石厂""/>" & Chr(13) & Chr(10) & "<line name=""Line19"" linecolor=""$8080"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & _
        "<points>" & Chr(13) & Chr(10) & "307,287,6" & Chr(13) & Chr(10) & "266,314,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line20"" linecolor=""$8080"" backcolor=""$C0C0C0"">" & _
        Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "264,322,6" & Chr(13) & Chr(10) & "261,343,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line21"" linecolor=""$8080"" back" & _
        "color=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "383,238,6" & Chr(13) & Chr(10) & "441,318,2" & Chr(13) & Chr(10) & "440,356,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & _
        "</line>" & Chr(13) & Chr(10) & "<shape name=""Circle23"" type=""Circle"" bounds=""365,274,380,289"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & _
        "<shape name=""Circle24"" type=""Circle"" bounds=""368,277,377,286"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text21"" bounds=" & _
        """382,271,428,289"" backcolor=""$808000"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""碳素厂""/>" & Chr(13) & Chr(10) & "<shape name=""Circle2" & _
        "5"" type=""Circle"" bounds=""345,318,360,333"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<shape name=""Circle26"" type=""Circle"" bounds=""348,3" & _
        "21,357,330"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text22"" bounds=""333,336,379,354"" backcolor=""$808000"" border=""$0""" & _
        " fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""轧钢厂""/>" & Chr(13) & Chr(10) & "<line name=""Line22"" linecolor=""$FF00"" backcolor=""$C0C0C0"">" & Chr(13) & _
        Chr(10) & "<points>" & Chr(13) & Chr(10) & "321,283,6" & Chr(13) & Chr(10) & "365,283,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line23"" linecolor=""$FF00""" & _
        " backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "315,287,6" & Chr(13) & Chr(10) & "347,319,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & _
        "<shape name=""Circle27"" type=""Circle"" bounds=""253,261,268,276"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<shape name=""Circle28"" type=""C" & _
        "ircle"" bounds=""256,264,265,273"" linecolor=""$8000"" backcolor=""$FF""/>" & Chr(13) & Chr(10) & "<text name=""Text23"" bounds=""254,240,286,258"" backcolor=""$808000" & _
        """ border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""0"" text=""北村""/>" & Chr(13) & Chr(10) & "<line name=""Line24"" linecolor=""$FF00"" backcolor=""$C0C" & _
        "0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "307,276,6" & Chr(13) & Chr(10) & "266,265,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=""Line25"" linecolor=" & _
        """$8080"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "305,280,6" & Chr(13) & Chr(10) & "267,270,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & _
        "<line name=""Line26"" linecolor=""$FF"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "324,109,6" & Chr(13) & Chr(10) & "371,226,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=" & _
        """Line27"" linecolor=""$FF"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "315,112,6" & Chr(13) & Chr(10) & "368,227,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=" & _
        """Line28"" linecolor=""$FF"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "386,237,6" & Chr(13) & Chr(10) & "432,284,2" & Chr(13) & Chr(10) & "298,505,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=" & _
        """Line29"" linecolor=""$FF"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "388,234,6" & Chr(13) & Chr(10) & "442,284,2" & Chr(13) & Chr(10) & "320,511,2" & Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<line name=" & _
        """Line30"" linecolor=""$FF"" backcolor=""$C0C0C0"">" & Chr(13) & Chr(10) & "<points>" & Chr(13) & Chr(10) & "386,233,6" & Chr(13) & Chr(10) & "492,301,2" & Chr(13) & Chr(10) & "636,340,2" & _
        Chr(13) & Chr(10) & "</points>" & Chr(13) & Chr(10) & "</line>" & Chr(13) & Chr(10) & "<text name=""Text24"" bounds=""582,343,656,363"" backcolor=""$808000"" border=""$0" & _
        """ fontname=""宋体"" fontsize=""14"" textalign=""8"" text=""至漳泽电厂""/>" & Chr(13) & Chr(10) & "<text name=""Text25"" bounds=""271,509,317,529"" backcolor=" & _
        """$808000"" autosize=""true"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""8"" text=""至寺庄""/>" & Chr(13) & Chr(10) & "<text name=""Text26"" bounds=" & _
        """281,88,327,108"" backcolor=""$808000"" autosize=""true"" border=""$0"" fontname=""宋体"" fontsize=""14"" textalign=""8"" text=""至汾阳""/>" & Chr(13) & Chr(10) & "<ell" & _
        "iment name=""热点"" bounds=""497,125,543,143"">" & Chr(13) & Chr(10) & "<text name=""Text1"" bounds=""497,125,543,143"" backcolor=""$C0C0C0"" border=""$0"" fontname=""" & _
        "宋体"" fontsize=""14""/>" & Chr(13) & Chr(10) & "</elliment>" & Chr(13) & Chr(10) & "<elliment name=""Elliment1"" bounds=""474,187,520,205"">" & Chr(13) & Chr(10) & "<te" & _
        "xt name=""Text1"" bounds=""474,187,520,205"" backcolor=""$C0C0C0"" border=""$0"" fontname=""宋体"" fontsize=""14""/>" & Chr(13) & Chr(10) & "</elliment>" & Chr(13) & Chr(10) & "<ell" & _
        "iment name=""Elliment2"" bounds=""421,167,459,185"">" & Chr(13) & Chr(10) & "<text name=""Text1"" bounds=""421,167,459,185"" backcolor=""$C0C0C0"" border=""$0"" fontname=""" & _
        "宋体"" fontsize=""14""/>" & Chr(13) & Chr(10) & "</elliment>" & Chr(13) & Chr(10) & "<elliment name=""Elliment3"" bounds=""371,296,415,314"">" & Chr(13) & Chr(10) & "<te" & _
        "xt name=""Text1"" bounds=""371,296,415,314"" backcolor=""$C0C0C0"" border=""$0"" fontname=""宋体"" fontsize=""14""/>" & Chr(13) & Chr(10) & "</elliment>" & Chr(13) & Chr(10) & "<ell" & _
        "iment name=""Elliment4"" bounds=""431,350,486,368"">" & Chr(13) & Chr(10) & "<text name=""Text1"" bounds=""431,350,486,368"" backcolor=""$C0C0C0"" border=""$0"" fontname=""" & _
        "宋体"" fontsize=""14""/>" & Chr(13) & Chr(10) & "</elliment>" & Chr(13) & Chr(10) & "<elliment name=""Elliment5"" bounds=""292,274,323,308"">" & Chr(13) & Chr(10) & "<te" & _
        "xt name=""Text1"" bounds=""292,274,323,308"" backcolor=""$C0C0C0"" border=""$0"" fontname=""宋体"" fontsize=""14""/>" & Chr(13) & Chr(10) & "</elliment>" & Chr(13) & Chr(10) & "<ell" & _
        "iment name=""Elliment6"" bounds=""323,258,369,276"">" & Chr(13) & Chr(10) & "<text name=""Text1"" bounds=""323,258,369,276"" backcolor=""$C0C0C0"" border=""$0"" fontname=""" & _
        "宋体"" fontsize=""14""/>" & Chr(13) & Chr(10) & "</elliment>" & Chr(13) & Chr(10) & "<elliment name=""Elliment7"" bounds=""209,284,253,311"">" & Chr(13) & Chr(10) & "<te" & _
        "xt name=""Text1"" bounds=""209,284,253,311"" backcolor=""$C0C0C0"" border=""$0"" fontname=""宋体"" fontsize=""14""/>" & Chr(13) & Chr(10) & "</elliment>" & Chr(13) & Chr(10) & "<pro" & _
        "grame>" & Chr(13) & Chr(10) & "Private Function OnLoad(Sender)" & Chr(13) & Chr(10) & "ZoomIn()" & Chr(13) & Chr(10) & "End Function" & Chr(13) & Chr(10) & "</progr" & _
        "ame>" & Chr(13) & Chr(10) & "</sheet>" & Chr(13) & Chr(10) & "</vg>"
        Me.TextBox1.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(512, 72)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(192, 24)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "从内存中读图"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(512, 40)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(192, 24)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "文件保存"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(512, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(192, 24)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "打开文件"
        '
        'AxvgInspector1
        '
        Me.AxvgInspector1.Enabled = True
        Me.AxvgInspector1.Location = New System.Drawing.Point(512, 136)
        Me.AxvgInspector1.Name = "AxvgInspector1"
        Me.AxvgInspector1.OcxState = CType(resources.GetObject("AxvgInspector1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxvgInspector1.Size = New System.Drawing.Size(195, 392)
        Me.AxvgInspector1.TabIndex = 7
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(712, 541)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.AxvgInspector1)
        Me.Controls.Add(Me.Axvgctrl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "图形读写示例"
        CType(Me.Axvgctrl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxvgInspector1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
