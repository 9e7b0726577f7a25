''' <summary>
''' Checks the page list of the main window after a PDF is dropped on it, through its All, None,
''' Inverse and Custom buttons. Checked turns the list's zero-based checked indices into 1-based
''' page numbers, so expectations read as page strings. The custom test queues each dialog answer
''' before clicking Custom, since the answer is taken when the input dialog opens.
''' </summary>
Public Class PageSelectionTests
    ''' <summary>
    ''' Indices 0 and 2 checked give "1,3"; none checked gives an empty string.
    ''' </summary>
    Private Shared Function Checked(ByVal form As MainForm) As String
        Return String.Join(",", form.lstCPages.CheckedIndices.Cast(Of Integer)().Select(Function(i) i + 1))
    End Function

    <Fact>
    Public Sub AllNoneAndInverse()
        Dim pdf As String = TestPdf.Make(NewFolder() & "four.pdf", {"1", "2", "3", "4"})
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm()
            Drop(form, pdf)
            form.cmdPAll.PerformClick()
            Assert.Equal("1,2,3,4", Checked(form))
            ' Unchecking page 2 leaves 1,3,4 checked, so Inverse must leave only 2.
            form.lstCPages.SetItemChecked(1, False)
            form.cmdPInverse.PerformClick()
            Assert.Equal("2", Checked(form))
            form.cmdPNone.PerformClick()
            Assert.Equal("", Checked(form))
        End Using
    End Sub

    <Fact>
    Public Sub CustomRangesFollowTheRangeRules()
        ' Each case: what the user types (Nothing: Cancel), then the pages checked afterwards,
        ' starting from page 1 checked. The PDF has 20 pages.
        Dim cases As String()() = {
            New String() {"15", "15"},
            New String() {"5, 10,15", "5,10,15"},
            New String() {"10-12", "10,11,12"},
            New String() {"2-3,7-8", "2,3,7,8"},
            New String() {"15-12", "12,13,14,15"},
            New String() {"18-25,0,21", "18,19,20"},
            New String() {"5,10,", "5,10"},
            New String() {"abc", "1"},
            New String() {Nothing, "1"}}
        Dim pdf As String = TestPdf.Make(NewFolder() & "twenty.pdf", Enumerable.Range(1, 20).Select(Function(i) CStr(i)).ToArray())
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm()
            Drop(form, pdf)
            For Each testCase As String() In cases
                form.cmdPNone.PerformClick()
                ' Page 1 is checked first so that Cancel or unreadable text can be seen to keep
                ' the selection, while valid text replaces it.
                form.lstCPages.SetItemChecked(0, True)
                dialogs.Answer(If(testCase(0) Is Nothing, DialogResult.Cancel, DialogResult.OK), testCase(0))
                form.cmdPCustom.PerformClick()
                Assert.StartsWith("Enter Page Range|Enter custom page range", dialogs.Last())
                Assert.True(testCase(1) = Checked(form), "typed " & testCase(0) & ": " & Checked(form))
            Next
        End Using
    End Sub
End Class
