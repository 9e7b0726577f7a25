''' <summary>
''' Calls the Start handler at each stage of setting up the main window and checks which error
''' dialog it raises. Each check is reached only once the ones before it pass: source, output
''' folder, pages, file present, DPI, then file integrity. The final run passes every input check,
''' still stops, and writes nothing to the output folder.
''' </summary>
Public Class StartChecksTests
    Private Shared Sub Start(ByVal form As MainForm)
        ' Invoked by reflection so it runs even while the Start button is disabled, when
        ' PerformClick would do nothing.
        CallPrivate(form, "cmdStart_Click", form.cmdStart, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub StartChecksInOrderAndStopsAtTheIntegrityCheckWithNothingWritten()
        Dim folder As String = NewFolder()
        Dim pdf As String = TestPdf.Make(folder & "two.pdf", {"one", "two"})
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm()
            Start(form)
            Assert.StartsWith("Source File Not Selected!|", dialogs.Last())

            form.chkOutput.Checked = True
            Assert.StartsWith("Source File Not Selected!|Sorry, You didn't select the source file yet!", dialogs.Last())
            Assert.False(form.chkOutput.Checked)

            Drop(form, pdf)
            Start(form)
            Assert.StartsWith("Output Folder Not Selected!|", dialogs.Last())

            form.chkOutput.Checked = True
            ' With a source loaded, checking the box takes the source's folder, trailing separator
            ' included.
            Assert.Equal(folder, form.txtOutput.Tag)
            Start(form)
            Assert.StartsWith("No Page Selected!|", dialogs.Last())

            form.lstCPages.SetItemChecked(1, True)
            File.Move(pdf, pdf & ".away")
            Start(form)
            Assert.StartsWith("Source File Not Found!|", dialogs.Last())
            File.Move(pdf & ".away", pdf)

            form.DpiTextBox.Text = "72.5"
            Start(form)
            Assert.StartsWith("Numeric Value Required!|", dialogs.Last())
            form.DpiTextBox.Text = "1201"
            Start(form)
            Assert.StartsWith("Incorrect DPI Value!|", dialogs.Last())

            form.DpiTextBox.Text = "72"
            Start(form)
            Assert.StartsWith("Required File Has Been Modified!|", dialogs.Last())
            Assert.Equal({pdf}, Directory.GetFiles(folder))
            Assert.Equal("Start &Extraction", form.cmdStart.Text)
        End Using
    End Sub
End Class
