''' <summary>
''' Checks the freshly opened main window: its demo title, each of three option lists filled with
''' the first entry selected, and the page group, type list and Start button disabled.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsTheDemoWindowWithListsFilledAndExtractionDisabled()
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm()
            Assert.Equal("S-Ultra PDF Extractor V1.00 (DEMO Version)", form.Text)
            For Each list As ComboBox In {form.cmbType, form.cmbFormat, form.cmbTiff}
                Assert.True(list.Items.Count > 0)
                Assert.Equal(0, list.SelectedIndex)
            Next
            Assert.False(form.grpPages.Enabled)
            Assert.False(form.cmbType.Enabled)
            Assert.False(form.cmdStart.Enabled)
        End Using
    End Sub
End Class
