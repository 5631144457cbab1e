' Stand-in for the command-line document converter that the batch converter (FrmMain) runs. Rendering
' documents is not rebuilt: for each document (or once for all with -single) it writes a placeholder
' .swf named after the document, and an .html page that embeds it unless -flashonly is given.
' Arguments: the document names, -o "<folder>" (created when missing), -single, -flashonly, and -d to
' delete the originals afterwards. Each step is reported on standard output, each error on standard
' error.
Imports System.IO

Module FlashConverter

    Function Main(ByVal args() As String) As Integer
        Dim documents As New List(Of String)
        Dim outputFolder As String = Nothing
        Dim singleMovie As Boolean, flashOnly As Boolean, deleteOriginals As Boolean
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i).ToLowerInvariant()
                Case "-o"
                    i += 1
                    If i < args.Length Then outputFolder = args(i)
                Case "-single" : singleMovie = True
                Case "-flashonly" : flashOnly = True
                Case "-d" : deleteOriginals = True
                Case Else : documents.Add(args(i))
            End Select
            i += 1
        End While

        Dim readable As New List(Of String)
        For Each document As String In documents
            Try
                File.ReadAllBytes(document)
                readable.Add(document)
            Catch ex As Exception
                Console.Error.WriteLine("Error: cannot read '" & document & "': " & ex.Message)
            End Try
        Next
        If readable.Count = 0 Then
            Console.Error.WriteLine("Error: no document to convert")
            Return 1
        End If
        If outputFolder IsNot Nothing AndAlso Not Directory.Exists(outputFolder) Then
            Directory.CreateDirectory(outputFolder)
            Console.WriteLine("Created folder '" & outputFolder & "'")
        End If

        Dim groups As IEnumerable(Of List(Of String)) = If(singleMovie, {readable}, readable.Select(Function(d) New List(Of String) From {d}))
        For Each group As List(Of String) In groups
            Dim first As String = group(0)
            Dim folder As String = If(outputFolder, Path.GetDirectoryName(Path.GetFullPath(first)))
            Dim name As String = Path.GetFileNameWithoutExtension(first)
            Console.WriteLine("Converting " & String.Join(", ", group.Select(AddressOf Path.GetFileName)))
            Dim swf As String = Path.Combine(folder, name & ".swf")
            File.WriteAllBytes(swf, PlaceholderMovie())
            Console.WriteLine("Written '" & swf & "'")
            If Not flashOnly Then
                Dim html As String = Path.Combine(folder, name & ".html")
                File.WriteAllText(html, "<html><head><title>" & System.Net.WebUtility.HtmlEncode(name) & "</title></head><body>" &
                                  "<embed src=""" & Uri.EscapeDataString(name & ".swf") & """ type=""application/x-shockwave-flash"" width=""550"" height=""400""></body></html>")
                Console.WriteLine("Written '" & html & "'")
            End If
        Next

        If deleteOriginals Then
            For Each document As String In readable
                File.Delete(document)
                Console.WriteLine("Deleted '" & document & "'")
            Next
        End If
        Console.WriteLine("Done")
        Return 0
    End Function

    ''' <summary>An empty one-frame movie: header, an empty frame rectangle, 12 fps, ShowFrame and End tags.</summary>
    Private Function PlaceholderMovie() As Byte()
        Dim body() As Byte = {0, 0, 12, 1, 0, &H40, 0, 0, 0}
        Dim movie As New List(Of Byte)({AscW("F"c), AscW("W"c), AscW("S"c), 10})
        movie.AddRange(BitConverter.GetBytes(8 + body.Length))
        movie.AddRange(body)
        Return movie.ToArray()
    End Function

End Module
