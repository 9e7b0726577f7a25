Imports UglyToad.PdfPig

Public Class ExtractPagesAndTextTests
    <Fact>
    Public Sub PagesAreSavedSeparatelyAndCombinedWithInformationAndTheDemoWatermarkAndLink()
        Dim output As String = NewFolder()
        Dim pdf As String = TestPdf.Make(NewFolder() & "book.pdf", {"first page", "second page", "third page"})
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(pdf, output, 1, 3)
            Extract(form, output)
            Assert.Equal("Demo Restriction Applied", dialogs.Last().Split("|"c)(0))
            form.OptPage2.Checked = True
            Extract(form, output)

            For Each expected As String()() In {New String()() {New String() {"book_Page 1.pdf"}, New String() {"first page"}},
                                                New String()() {New String() {"book_Page 3.pdf"}, New String() {"third page"}},
                                                New String()() {New String() {"book_Extracted.pdf"}, New String() {"first page", "third page"}}}
                Using document As PdfDocument = PdfDocument.Open(output & expected(0)(0))
                    Assert.Equal(expected(1), document.GetPages().Select(Function(p) p.Text).ToArray())
                    Assert.Equal("S-Ultra PDF Extractor", document.Information.Creator)
                    Assert.Contains("www.pdftools.example", document.Information.Producer)
                    For Each page As Content.Page In document.GetPages()
                        Assert.Single(page.GetImages())
                        Assert.Equal("https://www.pdftools.example", page.GetHyperlinks().Single().Uri)
                    Next
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TextIsSavedSeparatelyAndCombinedWithTheDemoRules()
        Dim output As String = NewFolder()
        Dim pdf As String = TestPdf.Make(NewFolder() & "notes.pdf", {"alpha text", "beta text", New String("x"c, 501), "delta", " "})
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(pdf, output, 2, 4)
            form.cmbType.SelectedIndex = 1
            Extract(form, output)
            Assert.StartsWith("No Page to Extract|", dialogs.Last())
            Assert.Empty(Directory.GetFiles(output))

            form.cmdPAll.PerformClick()
            Extract(form, output)
            Assert.Equal("Failed To Extract|Sorry, the text from following page(s) failed to extracted:" & Environment.NewLine & "Page 5", dialogs.Seen(dialogs.Seen.Count - 2))
            Assert.StartsWith("Demo Restriction Applied|", dialogs.Last())
            Assert.Equal({"notes_Page 1.txt", "notes_Page 3.txt"}, Directory.GetFiles(output).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
            Dim demoNotice As String = Environment.NewLine & Environment.NewLine & New String("-"c, 255)
            Assert.StartsWith("alpha text" & demoNotice, File.ReadAllText(output & "notes_Page 1.txt"))
            Assert.StartsWith("Sorry, This page has more than 500 character", File.ReadAllText(output & "notes_Page 3.txt"))
            Assert.Contains("Please Purchase and Register", File.ReadAllText(output & "notes_Page 3.txt"))

            form.OptText2.Checked = True
            Extract(form, output)
            Dim combined As String = File.ReadAllText(output & "notes_Extracted.txt")
            Dim banner As String = "=~=~=~=~=~=~=~=~="
            Assert.StartsWith(Environment.NewLine & Environment.NewLine & banner & Environment.NewLine & "Page Number 1: " & Environment.NewLine & banner & Environment.NewLine & Environment.NewLine & "alpha text" & demoNotice, combined)
            Assert.Contains("Page Number 3: ", combined)
            Assert.DoesNotContain("beta", combined)
            Assert.DoesNotContain("Page Number 5", combined)
        End Using
    End Sub

    <Fact>
    Public Sub CsvReportsAreCreatedWithTheirHeaderAndAppendedTo()
        Dim output As String = NewFolder()
        Dim pdf As String = TestPdf.Make(NewFolder() & "log, ""one"".pdf", {"a", "b"})
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm(pdf, output, 1, 2)
            form._csvLogCheckBox.Checked = True
            Extract(form, output)
            Extract(form, output)
            Dim lines As String() = File.ReadAllLines(output & "PDF Pages.csv")
            Assert.Equal("Source PDF Name,Extracted PDF Page (File Name),Date/Time", lines(0))
            Assert.Equal(5, lines.Length)
            Dim quoted As Func(Of String, String) = Function(field) """" & field.Replace("""", """""") & """"
            Assert.StartsWith(quoted(pdf) & "," & quoted(output & "log, ""one""_Page 2.pdf") & ",", lines(4))
        End Using
    End Sub
End Class
