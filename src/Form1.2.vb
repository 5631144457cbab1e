' Form that starts Axvgctrl1 in design mode on load and keeps AxvgInspector1 listing the
' properties of the active sheet's selection. Its buttons move content between Axvgctrl1 and a
' file chosen in a dialog, or TextBox1.
Imports Axvgctrl40
Partial Public Class Form1

	Public Sub New()
		MyBase.New()

		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()

		'在 InitializeComponent() 调用之后添加任何初始化
	End Sub

    ' the main entry point for the application.
	<STAThread()> _
	Public Shared Sub Main()
		' Run blocks until the form closes. STAThread gives the single-threaded apartment that the
		' file dialogs need.
		System.Windows.Forms.Application.Run(New Form1)
    End Sub
    Private Sub Axvgctrl1_OnSelectChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Axvgctrl1.OnSelectChange
        ' Called on each selection change, so the inspector follows the current selection.
        AxvgInspector1.ShowPropertyList(Axvgctrl1.ActiveSheet.Selection)
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Axvgctrl1.Design("")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' A cancelled dialog leaves the control unchanged.
            Axvgctrl1.Design(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Axvgctrl1.SaveToFile(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Axvgctrl1.LoadFromBuffer(TextBox1.Text)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Pairs with Button3, because the text SaveToBuffer writes here is what LoadFromBuffer
        ' reads back.
        TextBox1.Text = Axvgctrl1.SaveToBuffer
    End Sub

End Class
