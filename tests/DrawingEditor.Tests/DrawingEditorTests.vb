' The drawing editor's jobs, driven through Form1 on the drawing control stand-in.
Imports System.IO

Public Class DrawingEditorTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of this class for each test, so every test gets its own Form1 and
    ''' its own folder.
    ''' </summary>
    Private ReadOnly form As New Form1
    ''' <summary>
    ''' The GUID in "N" format is 32 hex digits with no hyphens, so concurrent or leftover runs
    ''' never share a folder; Dispose removes it with everything saved into it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "drawing-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        Directory.Delete(folder, True)
    End Sub

    Private ReadOnly Property Shapes As ListBox
        Get
            ' The shape list is not public on the drawing control, so it is read by name through
            ' Part.
            Return Part(Of ListBox)(form.Axvgctrl1, "shapeList")
        End Get
    End Property

    Private Function ShapeNames() As String
        ' The items are joined in list order with commas, so the StartsWith and EndsWith checks
        ' below also check the order of the shapes.
        Return String.Join(",", Shapes.Items.Cast(Of Object))
    End Function

    <Fact>
    Public Sub StartShowsAnEmptyDrawing()
        Assert.Equal(0, Shapes.Items.Count)
        ' An empty drawing still saves one sheet, named Sheet1.
        Assert.Contains("<sheet name=""Sheet1"" />", form.Axvgctrl1.SaveToBuffer())
    End Sub

    <Fact>
    Public Sub ReadingFromMemoryLoadsTheBuiltInMapAndSelectionFillsTheInspector()
        ' Nothing has been written to memory yet, so reading from memory gives the built-in map.
        form.Button3.PerformClick()
        Assert.StartsWith("图标1 (elliment),Line1 (line),Rect1 (shape),", ShapeNames())
        Assert.EndsWith(",Elliment7 (elliment)", ShapeNames())
        ' First throws if no item has this text, so a missing shape fails here rather than at the
        ' inspector checks.
        Shapes.SelectedItem = Shapes.Items.Cast(Of Object).First(Function(i) i.ToString() = "Text5 (text)")
        Dim rows As ListView = Part(Of ListView)(form.AxvgInspector1, "rows")
        Assert.Equal("name=Text5", rows.Items(0).Text & "=" & rows.Items(0).SubItems(1).Text)
        Assert.Contains("bounds=701,466,817,484", rows.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & "=" & r.SubItems(1).Text))
        ' Reading again reloads the drawing and drops the selection, which leaves the inspector
        ' with no rows.
        form.Button3.PerformClick()
        Assert.Equal(0, rows.Items.Count)
    End Sub

    <Fact>
    Public Sub WritingToMemoryKeepsTheCurrentDrawingToReadBackLater()
        form.Axvgctrl1.LoadFromBuffer("<vg><sheet name=""S""><text name=""Only"" text=""x""/></sheet></vg>")
        form.Button4.PerformClick()
        ' The saved text differs from the loaded text only in the space before "/>", so Button4
        ' writes the drawing out again rather than keeping the loaded text.
        Assert.Equal("<vg><sheet name=""S""><text name=""Only"" text=""x"" /></sheet></vg>", form.TextBox1.Text)
        ' Design with an empty string replaces the drawing, so the shape seen after Button3 can
        ' only come from what Button4 kept.
        form.Axvgctrl1.Design("")
        form.Button3.PerformClick()
        Assert.Equal("Only (text)", ShapeNames())
    End Sub

    <Fact>
    Public Sub SavingAndOpeningAFileGivesTheSameDrawingAndANonDrawingIsRefused()
        form.Button3.PerformClick()
        Dim saved As String = form.Axvgctrl1.SaveToBuffer()
        Dim file As String = Path.Combine(folder, "map.vg")
        ClickAndChooseFiles(form.Button2, file)
        form.Axvgctrl1.Design("")
        ClickAndChooseFiles(form.Button1, file)
        Assert.Equal(saved, form.Axvgctrl1.SaveToBuffer())
        ' Selecting a shape and then opening the file again must clear the inspector; selecting
        ' index 1 afterwards must fill it with Line1, the second shape of the built-in map.
        Shapes.SelectedIndex = 0
        ClickAndChooseFiles(form.Button1, file)
        Dim rows As ListView = Part(Of ListView)(form.AxvgInspector1, "rows")
        Assert.Equal(0, rows.Items.Count)
        Shapes.SelectedIndex = 1
        Assert.Equal("name=Line1", rows.Items(0).Text & "=" & rows.Items(0).SubItems(1).Text)
        Dim notADrawing As String = Path.Combine(folder, "notes.txt")
        IO.File.WriteAllText(notADrawing, "plain text")
        ' A plain text file is refused, and the drawing is left as the saved copy.
        ClickAndChooseFiles(form.Button1, notADrawing)
        Assert.Equal(saved, form.Axvgctrl1.SaveToBuffer())
    End Sub

End Class
