Imports System.Drawing

Public Class ImagesAndAttachmentsTests
    Private Shared Function Load(ByVal fileName As String) As Bitmap
        Return New Bitmap(New MemoryStream(File.ReadAllBytes(fileName)))
    End Function

    <Fact>
    Public Sub EvenPagesAreRenderedAtTheDpiConvertedGreyAndFlippedInEachFormat()
        Dim pdf As String = TestPdf.Make(NewFolder() & "pics.pdf", {"one", "two", "three"}, MakeJpeg(40, 30))
        For Each format As String In {"bmp", "jpg", "gif"}
            Dim output As String = NewFolder()
            Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(pdf, output)
                form.cmbType.SelectedIndex = 2
                form.cmbFormat.SelectedItem = format.ToUpper()
                form.DpiTextBox.Text = "36"
                form.cmdPAll.PerformClick()
                Extract(form, output)
                Assert.StartsWith("Demo Restriction Applied|", dialogs.Last())
                Assert.Equal({"pics_Page 2." & format}, Directory.GetFiles(output).Select(AddressOf Path.GetFileName))
                Using picture As Bitmap = Load(output & "pics_Page 2." & format)
                    Assert.Equal(New Size(306, 396), picture.Size)
                    ' The JPEG was drawn at 72-172 pt from the left, 192-292 pt from the top.
                    Dim original As Color = picture.GetPixel(61, 121)
                    Dim mirrored As Color = picture.GetPixel(306 - 61, 121)
                    Assert.True(original.R > 240 AndAlso original.G > 240, format & " original place " & original.ToString())
                    Assert.True(mirrored.R < 200, format & " mirrored place " & mirrored.ToString())
                    Assert.True(Math.Abs(CInt(mirrored.R) - mirrored.B) < 8 AndAlso Math.Abs(CInt(mirrored.G) - mirrored.B) < 8, format & " grey " & mirrored.ToString())
                End Using
            End Using
        Next

        ' A Unicode output folder: the image is moved there from a temporary name, on a rerun over the earlier one.
        Dim unicodeOutput As String = NewFolder() & "ü" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(unicodeOutput)
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(pdf, unicodeOutput, 2)
            form.cmbType.SelectedIndex = 2
            form._csvLogCheckBox.Checked = True
            Extract(form, unicodeOutput)
            Extract(form, unicodeOutput)
            Dim lines As String() = File.ReadAllLines(unicodeOutput & "PDF Pages To Image.csv")
            Assert.Equal(3, lines.Length)
            Assert.Contains(unicodeOutput & "pics_Page 2.bmp", lines(2))
        End Using
    End Sub

    <Fact>
    Public Sub JpegQualityPngCompressionAndTiffCompressionReachTheConverter()
        Dim pdf As String = TestPdf.Make(NewFolder() & "set.pdf", {"one", "two"}, MakeJpeg(40, 30))
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(pdf, "")
            form.cmbType.SelectedIndex = 2
            form.lstCPages.SetItemChecked(1, True)
            ' Each case: format, then the setting giving the smaller file, then the larger one.
            For Each testCase As Integer() In {New Integer() {1, 1, 100}, New Integer() {3, 9, 0}, New Integer() {4, 1, 0}}
                Dim sizes As New List(Of Long)
                For Each setting As Integer In testCase.Skip(1)
                    form.cmbFormat.SelectedIndex = testCase(0)
                    If testCase(0) = 4 Then form.cmbTiff.SelectedIndex = setting Else form.barJPNG.Value = setting
                    Dim output As String = NewFolder()
                    form.txtOutput.Tag = output
                    Extract(form, output)
                    sizes.Add(New FileInfo(Directory.GetFiles(output).Single()).Length)
                Next
                Assert.True(sizes(0) < sizes(1), "format " & testCase(0) & ": " & sizes(0) & " then " & sizes(1))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EmbeddedImagesAreSavedByTypeAndPreviewed()
        Dim output As String = NewFolder()
        Dim jpeg As Byte() = MakeJpeg(40, 30)
        Dim pdf As String = TestPdf.Make(NewFolder() & "imgs.pdf", {"one"}, jpeg, True)
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(pdf, output)
            form.cmbType.SelectedIndex = 3
            form.clbImage.SelectedIndex = 0
            form.cmdPreview.PerformClick()
            Assert.Equal("Preview Image|40x30", dialogs.Last())
            Assert.True(form.cmdPreview.Enabled)

            form.cmdISelAll.PerformClick()
            Extract(form, output)
            Assert.Equal(jpeg, File.ReadAllBytes(output & "imgs_Image 1.jpg"))
            Using picture As Bitmap = Load(output & "imgs_Image 2.bmp")
                Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), picture.GetPixel(0, 0).ToArgb())
                Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb(), picture.GetPixel(0, 1).ToArgb())
            End Using

            ' The source moved away since it was opened: the preview fails, and its button comes back.
            File.Move(pdf, pdf & ".away")
            form.cmdPreview.PerformClick()
            Assert.True(form.cmdPreview.Enabled)
            Assert.Equal("&Preview Selected", form.cmdPreview.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AttachmentsAreSavedUnderTheirOwnNames()
        Dim output As String = NewFolder()
        Dim names As String() = {"docs/sub/report.txt", "..", "C:\dir\data.bin", "plain.txt"}
        Dim pdf As String = TestPdf.Make(NewFolder() & "att.pdf", {"one"}, attachmentNames:=names)
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(pdf, output)
            form.cmbType.SelectedIndex = 4
            form.cmdASellAll.PerformClick()
            form.clbAttachment.SetItemChecked(3, False)
            Extract(form, output)
            Assert.Equal({"data.bin", "report.txt"}, Directory.GetFiles(output).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Assert.Equal("content of docs/sub/report.txt", File.ReadAllText(output & "report.txt"))
            Assert.Equal("content of C:\dir\data.bin", File.ReadAllText(output & "data.bin"))
        End Using
    End Sub

    <Fact>
    Public Sub DemoGatesAndEmptyListsTurnTypesAndFormatsAway()
        Dim full As String = TestPdf.Make(NewFolder() & "full.pdf", {"one"}, MakeJpeg(8, 8), attachmentNames:={"a.txt"})
        Dim bare As String = TestPdf.Make(NewFolder() & "bare.pdf", {"one"})
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(full, "")
            For Each type As Integer In {3, 4}
                form.cmbType.SelectedIndex = type
                Assert.False(form.cmdStart.Enabled)
                Assert.Equal("This extraction type is not available in DEMO", form.cmdStart.Text)
            Next
            form.cmbType.SelectedIndex = 2
            For Each format As Integer In {3, 4}
                form.cmbFormat.SelectedIndex = format
                Assert.False(form.cmdStart.Enabled)
                Assert.Equal("This image type is not available in DEMO", form.cmdStart.Text)
            Next
            form.cmbFormat.SelectedIndex = 1
            Assert.True(form.cmdStart.Enabled)

            Drop(form, bare)
            form.cmbType.SelectedIndex = 3
            Assert.StartsWith("No Images Found!|", dialogs.Last())
            Assert.Equal(0, form.cmbType.SelectedIndex)
            form.cmbType.SelectedIndex = 4
            Assert.StartsWith("No Attachments Found!|", dialogs.Last())
            Assert.Equal(0, form.cmbType.SelectedIndex)
        End Using
    End Sub
End Class
