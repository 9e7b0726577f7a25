' Stand-in for the commercial PDF library (a Windows DLL) that the program drives as QPL_v1711.Library.
' Only the members the program calls, doing their work through PdfPig (reading), PDFsharp (writing)
' and poppler's pdftoppm (rendering). Results follow the library's convention: 1 success, 0 failure.
Imports PdfSharp.Drawing
Imports UglyToad.PdfPig.Content
Imports UglyToad.PdfPig.DocumentLayoutAnalysis.TextExtractor
Imports UglyToad.PdfPig.Tokens
Imports PigDocument = UglyToad.PdfPig.PdfDocument
Imports SharpDocument = PdfSharp.Pdf.PdfDocument
Imports SharpReader = PdfSharp.Pdf.IO.PdfReader
Imports SharpOpenMode = PdfSharp.Pdf.IO.PdfDocumentOpenMode

Namespace QPL_v1711
    Public Class Library
        Private _bytes As Byte()
        Private _password As String = ""
        Private _reader As PigDocument
        Private _writer As SharpDocument
        Private _encrypted As Boolean
        Private _page As Integer = 1
        Private _origin As Integer
        Private _images As New List(Of IPdfImage)
        Private _image As IPdfImage
        Private _addedImage As XImage

        ''' <summary>dllPath names the real library's DLL; the stand-in needs none.</summary>
        Public Sub New(ByVal dllPath As String)
        End Sub

        Public Function UnlockKey(ByVal key As String) As Integer
            Return 1
        End Function

        Public Function LoadFromFile(ByVal fileName As String, ByVal password As String) As Integer
            Try
                Dim bytes As Byte() = File.ReadAllBytes(fileName)
                Dim reader As PigDocument = PigDocument.Open(bytes, New UglyToad.PdfPig.ParsingOptions With {.Password = password})
                _bytes = bytes
                _password = password
                _reader = reader
                _writer = Nothing
                _encrypted = reader.IsEncrypted
                _page = 1
                Return 1
            Catch
                Return 0
            End Try
        End Function

        Public Function PageCount() As Integer
            Return _reader.NumberOfPages
        End Function

        Public Function EncryptionStatus() As Integer
            Return If(_encrypted, 1, 0)
        End Function

        ''' <summary>The loaded copy is held decrypted in memory, so this marks it unencrypted.</summary>
        Public Function Decrypt() As Integer
            If _reader Is Nothing Then
                Return 0
            End If
            _encrypted = False
            Return 1
        End Function

        Public Function FindImages() As Integer
            _images = _reader.GetPages().SelectMany(Function(p) p.GetImages()).ToList()
            Return _images.Count
        End Function

        Public Function GetImageID(ByVal index As Integer) As Integer
            Return If(index >= 1 AndAlso index <= _images.Count, index, 0)
        End Function

        Public Function SelectImage(ByVal imageId As Integer) As Integer
            If imageId < 1 OrElse imageId > _images.Count Then
                Return 0
            End If
            _image = _images(imageId - 1)
            Return 1
        End Function

        ''' <summary>1 JPEG data, 2 a bitmap it can decode, 0 otherwise.</summary>
        Public Function ImageType() As Integer
            If IsJpeg() Then
                Return 1
            End If
            Dim png As Byte() = Nothing
            Return If(_image.TryGetPng(png), 2, 0)
        End Function

        Private Function IsJpeg() As Boolean
            Dim filter As IToken = Nothing
            Return _image.ImageDictionary.TryGet(NameToken.Filter, filter) AndAlso filter.ToString().Contains("DCTDecode")
        End Function

        ''' <summary>Writes JPEG data as it is, or decodes the image once and writes it as BMP.</summary>
        Public Function SaveImageToFile(ByVal fileName As String) As Integer
            Try
                Dim png As Byte() = Nothing
                If IsJpeg() Then
                    File.WriteAllBytes(fileName, _image.RawMemory.ToArray())
                ElseIf _image.TryGetPng(png) Then
                    SaveAsBmp(png, fileName)
                Else
                    Return 0
                End If
                Return 1
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>Writes the image as BMP through the managed file API, which takes the callers' Windows paths.</summary>
        Private Shared Sub SaveAsBmp(ByVal image As Byte(), ByVal fileName As String)
            Using bitmap As New System.Drawing.Bitmap(New MemoryStream(image)), output As New MemoryStream()
                bitmap.Save(output, System.Drawing.Imaging.ImageFormat.Bmp)
                File.WriteAllBytes(fileName, output.ToArray())
            End Using
        End Sub

        Private Function EmbeddedFiles() As IReadOnlyList(Of EmbeddedFile)
            Dim files As IReadOnlyList(Of EmbeddedFile) = Nothing
            If _reader.Advanced.TryGetEmbeddedFiles(files) Then
                Return files
            End If
            Return New List(Of EmbeddedFile)
        End Function

        Public Function EmbeddedFileCount() As Integer
            Return EmbeddedFiles().Count
        End Function

        ''' <summary>Property 1: the n-th embedded file's name.</summary>
        Public Function GetEmbeddedFileStrProperty(ByVal index As Integer, ByVal tag As Integer) As String
            Dim embedded As EmbeddedFile = EmbeddedFiles()(index - 1)
            Return If(String.IsNullOrEmpty(embedded.FileSpecification), embedded.Name, embedded.FileSpecification)
        End Function

        Public Function GetEmbeddedFileContentToFile(ByVal index As Integer, ByVal fileName As String) As Integer
            Try
                File.WriteAllBytes(fileName, EmbeddedFiles()(index - 1).Memory.ToArray())
                Return 1
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>Writes a new PDF of the listed pages ("3", "1,3,4", "2-5") in that order.</summary>
        Public Function ExtractFilePagesEx(ByVal inputFileName As String, ByVal password As String, ByVal outputFileName As String, ByVal pageRanges As String, ByVal options As Integer) As Integer
            Try
                Dim source As SharpDocument = SharpReader.Open(New MemoryStream(File.ReadAllBytes(inputFileName)), password, SharpOpenMode.Import)
                Dim target As New SharpDocument()
                For Each part As String In pageRanges.Split(","c)
                    Dim bounds As String() = part.Split("-"c)
                    Dim first As Integer = CInt(bounds(0))
                    Dim last As Integer = CInt(bounds(bounds.Length - 1))
                    For pageNumber As Integer = first To last Step If(last < first, -1, 1)
                        target.AddPage(source.Pages(pageNumber - 1))
                    Next
                Next
                target.Save(outputFileName)
                Return 1
            Catch
                Return 0
            End Try
        End Function

        Private Function Writer() As SharpDocument
            If _writer Is Nothing Then
                _writer = SharpReader.Open(New MemoryStream(_bytes), _password, SharpOpenMode.Modify)
            End If
            Return _writer
        End Function

        Public Function SelectPage(ByVal pageNumber As Integer) As Integer
            _page = pageNumber
            Return 1
        End Function

        Public Function PageWidth() As Double
            Return Writer().Pages(_page - 1).Width.Point
        End Function

        Public Function PageHeight() As Double
            Return Writer().Pages(_page - 1).Height.Point
        End Function

        ''' <summary>0 (the default): coordinates from the bottom left; 1: from the top left.</summary>
        Public Function SetOrigin(ByVal origin As Integer) As Integer
            _origin = origin
            Return 1
        End Function

        ''' <summary>A box's top edge, measured from the top of the selected page.</summary>
        Private Function TopFromTop(ByVal top As Double) As Double
            Return If(_origin = 1, top, PageHeight() - top)
        End Function

        Public Function AddImageFromFile(ByVal fileName As String, ByVal options As Integer) As Integer
            Try
                _addedImage = XImage.FromStream(New MemoryStream(File.ReadAllBytes(fileName)))
                Return 1
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>Draws the last added image into the box on the selected page, aspect kept; align 0 left/top, 1 centre, 2 right/bottom.</summary>
        Public Function FitImage(ByVal left As Double, ByVal top As Double, ByVal width As Double, ByVal height As Double, ByVal hAlign As Integer, ByVal vAlign As Integer, ByVal rotate As Integer) As Integer
            If _addedImage Is Nothing Then
                Return 0
            End If
            Dim scale As Double = Math.Min(width / _addedImage.PixelWidth, height / _addedImage.PixelHeight)
            Dim drawWidth As Double = _addedImage.PixelWidth * scale
            Dim drawHeight As Double = _addedImage.PixelHeight * scale
            Dim x As Double = left + (width - drawWidth) * hAlign / 2
            Dim y As Double = TopFromTop(top) + (height - drawHeight) * vAlign / 2
            Using graphics As XGraphics = XGraphics.FromPdfPage(Writer().Pages(_page - 1), XGraphicsPdfPageOptions.Append)
                graphics.DrawImage(_addedImage, x, y, drawWidth, drawHeight)
            End Using
            Return 1
        End Function

        Public Function AddLinkToWeb(ByVal left As Double, ByVal top As Double, ByVal width As Double, ByVal height As Double, ByVal link As String, ByVal options As Integer) As Integer
            Dim bottom As Double = PageHeight() - TopFromTop(top) - height
            Writer().Pages(_page - 1).AddWebLink(New PdfSharp.Pdf.PdfRectangle(New XRect(left, bottom, width, height)), link)
            Return 1
        End Function

        ''' <summary>Keys 5 Creator and 6 Producer.</summary>
        Public Function SetInformation(ByVal key As Integer, ByVal value As String) As Integer
            Select Case key
                Case 5
                    Writer().Info.Creator = value
                Case 6
                    Writer().Info.Elements.SetString("/Producer", value)
                Case Else
                    Return 0
            End Select
            Return 1
        End Function

        Public Function SaveToFile(ByVal fileName As String) As Integer
            Try
                Writer().Save(fileName)
                Return 1
            Catch
                Return 0
            End Try
        End Function

        ''' <summary>The selected page's text, "" when it has none.</summary>
        Public Function GetPageText(ByVal options As Integer) As String
            Return ContentOrderTextExtractor.GetText(_reader.GetPage(_page), True).Trim()
        End Function

        ''' <summary>Renders the page at dpi to a BMP file through pdftoppm.</summary>
        Public Function RenderPageToFile(ByVal dpi As Double, ByVal pageNumber As Integer, ByVal options As Integer, ByVal fileName As String) As Integer
            Dim work As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            Try
                File.WriteAllBytes(work & ".pdf", _bytes)
                Dim info As New Diagnostics.ProcessStartInfo("pdftoppm", String.Format("-png -singlefile -r {0} -f {1} -l {1} -upw ""{2}"" ""{3}.pdf"" ""{3}""", dpi, pageNumber, _password, work))
                info.UseShellExecute = False
                Using render As Diagnostics.Process = Diagnostics.Process.Start(info)
                    render.WaitForExit()
                    If render.ExitCode <> 0 Then
                        Return 0
                    End If
                End Using
                SaveAsBmp(File.ReadAllBytes(work & ".png"), fileName)
                Return 1
            Catch
                Return 0
            Finally
                File.Delete(work & ".pdf")
                File.Delete(work & ".png")
            End Try
        End Function
    End Class
End Namespace
