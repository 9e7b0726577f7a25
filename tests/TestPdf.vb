Imports System.Text

''' <summary>
''' Builds small PDFs for the tests: pages of text, and optionally a JPEG and an unfiltered RGB image
''' on page 2 (page 1 of a one-page PDF), attachments (each holding "content of <name>"), and a user password (added through PDFsharp).
''' </summary>
Friend Module TestPdf
    ''' <summary>
    ''' Latin-1 maps each character to one byte, so string lengths match the byte counts written
    ''' into /Length and the xref offsets.
    ''' </summary>
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    ''' <summary>
    ''' List index k holds object k+1, so references follow from list order. For n pages, page i is
    ''' 6+2i with content 7+2i, and attachment j has its file spec at 6+2n+2j and its data one
    ''' after. With 3 pages that gives pages 6, 8, 10, contents 7, 9, 11, and the first file spec at
    ''' 12.
    ''' </summary>
    Public Function Make(ByVal fileName As String, ByVal pageTexts As String(), Optional ByVal jpeg As Byte() = Nothing, Optional ByVal withRawImage As Boolean = False, Optional ByVal attachmentNames As String() = Nothing, Optional ByVal password As String = Nothing) As String
        ' Objects 1 catalog, 2 pages, 3 font, 4 JPEG, 5 raw image; then page and content pairs; then file spec and file pairs.
        Dim objects As New List(Of Byte())
        Dim attachments As String() = If(attachmentNames, New String() {})
        Dim firstAttachment As Integer = 6 + 2 * pageTexts.Length
        ' Attachments are keyed (f0), (f1) and so on; with none, the array is empty but the Names
        ' entry is still written.
        Dim names As String = " /Names << /EmbeddedFiles << /Names [" & String.Join(" ", attachments.Select(Function(name, j) "(f" & j & ") " & (firstAttachment + 2 * j) & " 0 R")) & "] >> >>"
        objects.Add(Latin1.GetBytes("<< /Type /Catalog /Pages 2 0 R" & names & " >>"))
        objects.Add(Latin1.GetBytes("<< /Type /Pages /Count " & pageTexts.Length & " /Kids [" & String.Join(" ", Enumerable.Range(0, pageTexts.Length).Select(Function(i) (6 + 2 * i) & " 0 R")) & "] >>"))
        objects.Add(Latin1.GetBytes("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"))
        ' The JPEG object is written even without a JPEG, with empty data, so later object numbers
        ' stay fixed; it is referenced only when a JPEG is given.
        Dim jpegImage As Byte() = If(jpeg, New Byte() {})
        objects.Add(StreamObject("/Type /XObject /Subtype /Image /Width " & JpegSize(jpegImage).Width & " /Height " & JpegSize(jpegImage).Height & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode", jpegImage))
        ' Four pixels of three bytes each: red, green, blue, white.
        objects.Add(StreamObject("/Type /XObject /Subtype /Image /Width 2 /Height 2 /ColorSpace /DeviceRGB /BitsPerComponent 8", New Byte() {255, 0, 0, 0, 255, 0, 0, 0, 255, 255, 255, 255}))
        For i As Integer = 0 To pageTexts.Length - 1
            ' Each line split on line feeds becomes "(text) '", which moves down by the 14-point
            ' leading and then shows the text; "a" LF "b" gives (a) ' (b) '.
            Dim draw As String = "BT /F1 12 Tf 72 720 Td 14 TL " & String.Join(" ", pageTexts(i).Split(ControlChars.Lf).Select(Function(line) "(" & line & ") '")) & " ET"
            Dim xObjects As String = ""
            ' Images go on the second page, or on the first when there is only one, since
            ' Math.Min(1, 0) is 0. Each image is scaled by its cm matrix inside q and Q, so the
            ' scaling ends with that image.
            If i = Math.Min(1, pageTexts.Length - 1) AndAlso (jpeg IsNot Nothing OrElse withRawImage) Then
                xObjects = " /XObject <<" & If(jpeg IsNot Nothing, " /Im1 4 0 R", "") & If(withRawImage, " /Im2 5 0 R", "") & " >>"
                draw &= If(jpeg IsNot Nothing, " q 100 0 0 100 72 500 cm /Im1 Do Q", "") & If(withRawImage, " q 50 0 0 50 300 500 cm /Im2 Do Q", "")
            End If
            objects.Add(Latin1.GetBytes("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >>" & xObjects & " >> /Contents " & (7 + 2 * i) & " 0 R >>"))
            objects.Add(StreamObject("", Latin1.GetBytes(draw)))
        Next

        For j As Integer = 0 To attachments.Length - 1
            Dim name As String = attachments(j).Replace("\", "\\")
            objects.Add(Latin1.GetBytes("<< /Type /Filespec /F (" & name & ") /UF (" & name & ") /EF << /F " & (firstAttachment + 2 * j + 1) & " 0 R >> >>"))
            objects.Add(StreamObject("/Type /EmbeddedFile", Latin1.GetBytes("content of " & attachments(j))))
        Next

        Using output As New MemoryStream()
            Dim offsets As New List(Of Long)
            Write(output, "%PDF-1.4" & vbLf)
            For i As Integer = 0 To objects.Count - 1
                ' The offset is taken before the "n 0 obj" line, because that is where the xref
                ' entry must point.
                offsets.Add(output.Position)
                Write(output, (i + 1) & " 0 obj" & vbLf)
                output.Write(objects(i), 0, objects(i).Length)
                Write(output, vbLf & "endobj" & vbLf)
            Next
            Dim xref As Long = output.Position
            ' Entry 0 heads the free list with generation 65535, so the table and /Size count one
            ' more than the objects.
            Write(output, "xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each offset As Long In offsets
                ' Each entry is 20 bytes: ten offset digits, a space, five generation digits, a
                ' space, n, a space and a line feed.
                Write(output, offset.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            Write(output, "trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            File.WriteAllBytes(fileName, output.ToArray())
        End Using

        If password IsNot Nothing Then
            ' PDFsharp reopens the written file and saves it over itself with both passwords set,
            ' so the file must then be opened with the password.
            Dim document As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(fileName, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Modify)
            document.SecuritySettings.UserPassword = password
            document.SecuritySettings.OwnerPassword = password
            document.Save(fileName)
        End If
        Return fileName
    End Function

    ''' <summary>A small JPEG: a colour gradient of the given size.</summary>
    Public Function MakeJpeg(ByVal width As Integer, ByVal height As Integer) As Byte()
        Using picture As New Drawing.Bitmap(width, height), output As New MemoryStream()
            For x As Integer = 0 To width - 1
                For y As Integer = 0 To height - 1
                    ' Red rises with x and green with y, each from 0 toward 255 by integer
                    ' division, while blue stays 128. A width of 4 gives red values 0, 63, 127,
                    ' 191.
                    picture.SetPixel(x, y, Drawing.Color.FromArgb(x * 255 \ width, y * 255 \ height, 128))
                Next
            Next
            picture.Save(output, Drawing.Imaging.ImageFormat.Jpeg)
            Return output.ToArray()
        End Using
    End Function

    Private Function JpegSize(ByVal jpeg As Byte()) As Drawing.Size
        ' Empty data is not decoded; it yields 1 by 1, so the image dictionary still states a
        ' positive size.
        If jpeg.Length = 0 Then Return New Drawing.Size(1, 1)
        Using picture As Drawing.Image = Drawing.Image.FromStream(New MemoryStream(jpeg))
            Return picture.Size
        End Using
    End Function

    Private Function StreamObject(ByVal entries As String, ByVal data As Byte()) As Byte()
        ' /Length counts only the data; the line feed before endstream lies outside it.
        Return Latin1.GetBytes("<< " & entries & " /Length " & data.Length & " >>" & vbLf & "stream" & vbLf).Concat(data).Concat(Latin1.GetBytes(vbLf & "endstream")).ToArray()
    End Function

    Private Sub Write(ByVal output As Stream, ByVal text As String)
        Dim bytes As Byte() = Latin1.GetBytes(text)
        output.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>A fresh, empty folder for one test, ending with the path separator as the program expects.</summary>
    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pdfx-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' The GUID in N format, 32 hex digits, keeps test folders apart, and the trailing
        ' separator lets callers append a file name directly.
        Return folder & Path.DirectorySeparatorChar
    End Function
End Module
