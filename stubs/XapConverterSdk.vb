' Stand-in for the document converter SDK that FormMain imports, under the namespace it imports.
' Rendering documents is not rebuilt: ConvertToSilverlight packs the document itself and a manifest
' naming it into the .xap (a zip), and writes the HTML page, thumbnail and .exe as plain placeholders
' made from the document's name. It runs as the unlicensed evaluation edition: every key is refused.
' Failures are reported through ErrorReturned and ErrorMessage, never by throwing.
Imports System.IO
Imports System.IO.Compression

Namespace Global.Conaito.Office2Silverlight

    Public Class OfficeDocument
        Public Property Path As String
    End Class

    Public Class ConverterSettings
        Public Property CreateOutputFolderIfNotExists As Boolean
        Public Property GenerateThumbnail As Boolean
        Public Property GenerateHTML As Boolean
        Public Property GenerateEXE As Boolean
    End Class

    Public Class OfficeConverter

        ''' <summary>The extensions that FormMain's open dialog offers.</summary>
        Private Shared ReadOnly DocumentExtensions() As String = {".doc", ".docx", ".ppt", ".pptx", ".xls", ".xlsx", ".vsd", ".pub", ".xps"}

        Public ReadOnly Property Settings As New ConverterSettings
        Public Property Document As OfficeDocument
        Public Property ErrorReturned As Boolean
        Public Property ErrorMessage As String

        Private Sub SetError(ByVal message As String)
            ErrorReturned = True
            ErrorMessage = message
        End Sub

        Public Function GetVersion() As String
            Return "1.0 (stand-in)"
        End Function

        Public Function GetLicenseInfo() As String
            Return "Unlicensed evaluation edition"
        End Function

        Public Sub SetLicenseKey(ByVal key As String)
            SetError("The license key was not accepted: this is the unlicensed evaluation edition.")
        End Sub

        ''' <summary>Opens an existing file with a document extension; on failure the open document stays as it was.</summary>
        Public Sub OpenDocument(ByVal fileName As String)
            ErrorReturned = False
            If Not File.Exists(fileName) Then
                SetError("The file '" & fileName & "' does not exist.")
            ElseIf Array.IndexOf(DocumentExtensions, System.IO.Path.GetExtension(fileName).ToLowerInvariant()) < 0 Then
                SetError("'" & System.IO.Path.GetFileName(fileName) & "' is not an Office document.")
            Else
                Document = New OfficeDocument With {.Path = fileName}
            End If
        End Sub

        Public Sub ConvertToSilverlight(ByVal xapPath As String)
            ErrorReturned = False
            If Document Is Nothing Then
                SetError("No document is open.")
                Return
            End If
            Try
                Dim folder As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(xapPath))
                If Not Directory.Exists(folder) Then
                    If Not Settings.CreateOutputFolderIfNotExists Then
                        SetError("The output folder '" & folder & "' does not exist.")
                        Return
                    End If
                    Directory.CreateDirectory(folder)
                End If
                Dim documentName As String = System.IO.Path.GetFileName(Document.Path)
                Dim title As String = System.IO.Path.GetFileNameWithoutExtension(Document.Path)
                File.Delete(xapPath)
                Using xap As ZipArchive = ZipFile.Open(xapPath, ZipArchiveMode.Create)
                    xap.CreateEntryFromFile(Document.Path, documentName)
                    Using manifest As New StreamWriter(xap.CreateEntry("AppManifest.xaml").Open())
                        manifest.Write("<Deployment><Document Source=""" & System.Security.SecurityElement.Escape(documentName) & """ /></Deployment>")
                    End Using
                End Using
                If Settings.GenerateHTML Then
                    File.WriteAllText(System.IO.Path.ChangeExtension(xapPath, ".html"),
                        "<html><head><title>" & System.Net.WebUtility.HtmlEncode(title) & "</title></head><body>" &
                        "<object data=""data:application/x-silverlight-2,"" type=""application/x-silverlight-2"" width=""100%"" height=""100%"">" &
                        "<param name=""source"" value=""" & Uri.EscapeDataString(System.IO.Path.GetFileName(xapPath)) & """/></object></body></html>")
                End If
                If Settings.GenerateThumbnail Then
                    Using thumbnail As New Bitmap(160, 120), g As Graphics = Graphics.FromImage(thumbnail)
                        g.Clear(Color.White)
                        g.DrawString(title, SystemFonts.DefaultFont, Brushes.Black, 4, 4)
                        thumbnail.Save(System.IO.Path.ChangeExtension(xapPath, ".png"), Imaging.ImageFormat.Png)
                    End Using
                End If
                If Settings.GenerateEXE Then
                    File.WriteAllText(System.IO.Path.ChangeExtension(xapPath, ".exe"), "Placeholder viewer for " & documentName & Environment.NewLine)
                End If
            Catch ex As Exception
                SetError(ex.Message)
            End Try
        End Sub

    End Class

End Namespace
