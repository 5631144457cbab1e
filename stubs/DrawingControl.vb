' Stand-in for the ActiveX drawing control and its property inspector (Axvgctrl40). The control
' renders drawings, and a renderer is not rebuilt: this one keeps the drawing as the XML document the
' program deals in (a vg root with pages, sheets and their shapes), lists the active sheet's shapes
' by name so one can be selected, and paints nothing else. A file or text that is not a drawing
' leaves the current drawing as it was.
Imports System.Xml

Namespace Global.Axvgctrl40

    Public Class Axvgctrl
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private Const EmptyDrawing As String = "<?xml version=""1.0"" encoding=""utf-8""?><vg version=""452""><sheet name=""Sheet1""/></vg>"
        Private drawing As New XmlDocument
        Private WithEvents shapeList As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}

        ''' <summary>Raised when another shape of the active sheet is selected.</summary>
        Public Event OnSelectChange As EventHandler

        Public Property OcxState As AxHost.State

        Public Sub New()
            Controls.Add(shapeList)
            drawing.LoadXml(EmptyDrawing)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>The first sheet of the drawing, whose Selection is the selected shape.</summary>
        Public ReadOnly Property ActiveSheet As DrawingSheet
            Get
                Return New DrawingSheet(drawing.SelectSingleNode("/vg/sheet"), TryCast(shapeList.SelectedItem, DrawingShape))
            End Get
        End Property

        ''' <summary>Opens a drawing file; an empty path starts an empty drawing.</summary>
        Public Function Design(ByVal path As String) As Boolean
            If path = "" Then Return LoadFromBuffer(EmptyDrawing)
            Dim loaded As New XmlDocument
            Try
                loaded.Load(path)
            Catch ex As Exception When TypeOf ex Is XmlException OrElse TypeOf ex Is IO.IOException OrElse TypeOf ex Is ArgumentException
                Return False
            End Try
            Return ShowDrawing(loaded)
        End Function

        Public Function LoadFromBuffer(ByVal xml As String) As Boolean
            Dim loaded As New XmlDocument
            Try
                loaded.LoadXml(xml)
            Catch ex As XmlException
                Return False
            End Try
            Return ShowDrawing(loaded)
        End Function

        Private Function ShowDrawing(ByVal loaded As XmlDocument) As Boolean
            If loaded.DocumentElement Is Nothing OrElse loaded.DocumentElement.Name <> "vg" Then Return False
            drawing = loaded
            shapeList.SelectedIndex = -1
            shapeList.Items.Clear()
            Dim sheet As XmlNode = drawing.SelectSingleNode("/vg/sheet")
            If sheet IsNot Nothing Then
                For Each shape As XmlNode In sheet.SelectNodes("*[@name]")
                    shapeList.Items.Add(New DrawingShape(shape))
                Next
            End If
            Return True
        End Function

        Public Function SaveToBuffer() As String
            Return drawing.OuterXml
        End Function

        Public Sub SaveToFile(ByVal path As String)
            drawing.Save(path)
        End Sub

        Private Sub shapeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles shapeList.SelectedIndexChanged
            RaiseEvent OnSelectChange(Me, EventArgs.Empty)
        End Sub

    End Class

    Public Class DrawingSheet
        Public ReadOnly Node As XmlNode
        Public ReadOnly Selection As DrawingShape

        Public Sub New(ByVal node As XmlNode, ByVal selection As DrawingShape)
            Me.Node = node
            Me.Selection = selection
        End Sub
    End Class

    Public Class DrawingShape
        Public ReadOnly Node As XmlNode

        Public Sub New(ByVal node As XmlNode)
            Me.Node = node
        End Sub

        Public Overrides Function ToString() As String
            Return Node.Attributes("name").Value & " (" & Node.Name & ")"
        End Function
    End Class

    ''' <summary>Lists a shape's attributes as name and value rows.</summary>
    Public Class AxvgInspector
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly rows As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}

        Public Property OcxState As AxHost.State

        Public Sub New()
            rows.Columns.Add("Name", 80)
            rows.Columns.Add("Value", 110)
            Controls.Add(rows)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub ShowPropertyList(ByVal shape As DrawingShape)
            rows.Items.Clear()
            If shape Is Nothing Then Return
            For Each attribute As XmlAttribute In shape.Node.Attributes
                rows.Items.Add(New ListViewItem({attribute.Name, attribute.Value}))
            Next
        End Sub

    End Class

End Namespace
