' Handles the main form's buttons for choosing a source PDF and an output folder, selecting pages
' and embedded images, previewing one image and starting an extraction. The chosen paths live in
' txtSPDF.Tag and txtOutput.Tag, and each action checks them before doing any work. Page choices
' are kept in the checked list lstCPages, where item i stands for page i+1 and _pageCount bounds
' every typed page number. Preview and extraction each create a new PDF library object, load the
' source with _password and decrypt it when it is encrypted; extraction then passes that object to
' the routine picked by cmbType. Each method catches its exceptions and passes them to
' AppSupport.LogError.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Pages"

    ' clear all selected pages
    Private Sub cmdPNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPNone.Click

        Try

            ' check required input
            If txtSPDF.Tag Is Nothing Then
                MessageBox.Show("Please select the source PDF file!", "Source File Not Selected!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SelectSourceButton.Focus()
                Exit Sub
            End If

            ' Unchecks every page item. cmdPCustom calls this handler directly to wipe the old
            ' selection before applying a typed range, so the Tag check above runs on that path
            ' too.
            For iPage = lstCPages.Items.Count - 1 To 0 Step -1
                lstCPages.SetItemCheckState(iPage, CheckState.Unchecked)
            Next


        Catch ex As Exception


            ' The log entry joins the application version, the declaring type, this method's name
            ' and the name of the method one stack frame up, which is whatever invoked the
            ' handler.
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

    ' select custom page range
    Private Sub cmdPCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPCustom.Click

        Try

            ' check required input
            If txtSPDF.Tag Is Nothing Then
                MessageBox.Show("Please select the source PDF file!", "Source File Not Selected!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SelectSourceButton.Focus()
                Exit Sub
            End If

            ' When _pageCount is -1, the source file in txtSPDF.Tag is loaded with LoadPdfFile and
            ' the handler returns without asking for a range, so the user has to click again to
            ' enter one.
            If _pageCount = -1 Then
                LoadPdfFile(txtSPDF.Tag.ToString)
                Exit Sub
            End If

            Dim strPR As String
            strPR = "Enter custom page range in any of the following formats:"
            strPR &= Environment.NewLine & "15"
            strPR &= Environment.NewLine & "5,10,15"
            strPR &= Environment.NewLine & "10-25"
            strPR &= Environment.NewLine & "5-10,15-20,25-30"
            strPR &= Environment.NewLine & "5,15-10,18,30"
            strPR &= Environment.NewLine & "etc." & Environment.NewLine

            ' "1" is passed to SetupInput as the prefilled answer. The typed text is read from
            ' txtInput before the dialog is closed and disposed, because the control is unusable
            ' afterwards.
            Dim fiPR As New CustomFormInput
            fiPR.SetupInput(strPR, "Enter Page Range", "1", "", "", False)
            Dim PRResult As DialogResult = fiPR.ShowDialog()
            strPR = fiPR.txtInput.Text
            fiPR.Close()
            fiPR.Dispose()

            ' Only Cancel stops here; any other dialog result goes on to use whatever text was
            ' left in the box.
            If PRResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' FilterPageRange drops every character except digits, commas and dashes, so " 5, 10 -
            ' 12a" becomes "5,10-12" before the trim.
            strPR = FilterPageRange(strPR).Trim

            ' Only one trailing comma is removed, so "5,10," becomes "5,10". Without this, Split
            ' would leave an empty last segment.
            If strPR <> "" AndAlso strPR.Substring(strPR.Length - 1, 1) = "," Then
                strPR = strPR.Substring(0, strPR.Length - 1)
            End If

            If strPR = "" Then
                Exit Sub
            End If

            ' The old checks are cleared first, so the typed range replaces the current selection
            ' instead of adding to it.
            cmdPNone_Click(Nothing, Nothing)

            ' Each comma-separated segment is a single page or a range. For example, with 20
            ' pages, "5,15-10,18,30" checks page 5, pages 10 through 15, and page 18, while 30
            ' falls outside _pageCount and is skipped.
            Dim strPD() As String = strPR.Split(New String() {","}, StringSplitOptions.None)

            Dim sN, eN, cN As Integer


            For iCount = strPD.GetLowerBound(0) To strPD.GetUpperBound(0)
                If strPD(iCount).IndexOf("-") = -1 Then
                    ' Page numbers are 1-based and list indices are 0-based, so page n checks item
                    ' n-1. A value of 0 or a value above _pageCount is ignored.
                    If CInt(strPD(iCount)) > 0 AndAlso CInt(strPD(iCount)) <= _pageCount Then
                        lstCPages.SetItemCheckState(CInt(strPD(iCount)) - 1, CheckState.Checked)

                    End If
                Else
                    ' A segment that begins with a dash, such as "-5", has no start number and is
                    ' skipped without checking anything.
                    If strPD(iCount).Substring(0, 1) = "-" Then

                    Else
                        ' The start is the text before the first dash and the end is the text
                        ' after it, so "10-25" gives sN=10 and eN=25.
                        sN = CInt(strPD(iCount).Substring(0, strPD(iCount).IndexOf("-")))
                        eN = CInt(strPD(iCount).Substring(strPD(iCount).IndexOf("-") + 1))

                        ' An ascending range such as 10-25 walks upward; each number is checked
                        ' against 1.._pageCount on its own, so a partly valid range like 18-25 on
                        ' 20 pages still checks 18, 19 and 20.
                        If sN <= eN Then
                            For cN = sN To eN
                                If cN > 0 AndAlso cN <= _pageCount Then
                                    lstCPages.SetItemCheckState(cN - 1, CheckState.Checked)
                                End If
                            Next

                        Else
                            ' A reversed range such as 15-10 walks down with Step -1, so it
                            ' selects the same pages as 10-15.
                            For cN = sN To eN Step -1
                                If cN > 0 AndAlso cN <= _pageCount Then
                                    lstCPages.SetItemCheckState(cN - 1, CheckState.Checked)
                                End If
                            Next
                        End If
                    End If
                End If
            Next

            lstCPages.Refresh()
            ' cmdPNone is enabled after a custom range has been applied, so the new selection can
            ' be cleared.
            cmdPNone.Enabled = True

        Catch ex As Exception

            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)

        End Try

    End Sub

    ' keep only numbers, comma and dash in page range string
    Private Function FilterPageRange(ByVal MyString As String) As String

        Try

            ' The result is built by appending each allowed character in its original order; an
            ' empty input gives an empty string.
            FilterPageRange = String.Empty

            For I As Integer = 1 To MyString.Length
                Select Case AscW(MyString.Chars(I - 1))

                    ' These are the character codes for comma (44), dash (45) and the digits 0 to
                    ' 9 (48 to 57). Spaces, letters and other punctuation are dropped.
                    Case 44, 45, 48, 49, 50, 51, 52, 53, 54, 55, 56, 57

                        FilterPageRange += MyString.Substring(I - 1, 1)

                End Select
            Next

        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
            ' An empty result on error makes cmdPCustom treat the input as empty and return
            ' without changing the selection.
            Return String.Empty

        End Try

    End Function

    ' Inverse image selection
    Private Sub cmdIInverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIInverse.Click

        Try

            If clbImage.Items.Count = 0 Then
                Exit Sub
            End If

            ' invert each item
            For iItem As Integer = 0 To clbImage.Items.Count - 1
                ' Each image's checked state is flipped on its own, so checked images become
                ' unchecked and unchecked ones become checked.
                clbImage.SetItemChecked(iItem, Not clbImage.GetItemChecked(iItem))
            Next

            clbImage.Refresh()

        Catch ex As Exception


            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try


    End Sub

    ' Select all images
    Private Sub cmdISelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdISelAll.Click

        Try

            If clbImage.Items.Count = 0 Then
                Exit Sub
            End If

            ' select all
            For iItem As Integer = 0 To clbImage.Items.Count - 1
                clbImage.SetItemChecked(iItem, True)
            Next

            clbImage.Refresh()

        Catch ex As Exception


            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

    ' select none images
    Private Sub cmdISellNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdISellNone.Click

        Try

            If clbImage.Items.Count = 0 Then
                Exit Sub
            End If

            ' select none
            For iItem As Integer = 0 To clbImage.Items.Count - 1
                clbImage.SetItemChecked(iItem, False)
            Next

            clbImage.Refresh()

        Catch ex As Exception


            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

#End Region

#Region "Output Type"

    ' Set output folder to save output image to
    Private Sub cmdOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutput.Click

        Try


            ' get output path
            OutputFolderDialog.Description = "Please select the output folder:"
            ' The dialog opens on the previously chosen output folder when there is one.
            If Not txtOutput.Tag Is Nothing Then
                OutputFolderDialog.SelectedPath = txtOutput.Tag.ToString
            End If
            Dim result As DialogResult = OutputFolderDialog.ShowDialog()

            If result = Windows.Forms.DialogResult.OK Then

                Dim pStr As String = OutputFolderDialog.SelectedPath

                ' The path is passed on ending in a backslash because cmdStart appends a folder
                ' name straight onto the output path without adding a separator.
                If Not pStr.Substring(pStr.Length - 1, 1) = "\" Then
                    pStr = pStr & "\"
                End If

                ShowPathInTextBox(pStr, txtOutput, True)

            End If

            OutputFolderDialog.Dispose()

        Catch ex As Exception

            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)

        End Try

    End Sub

    ' preview image
    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click

        Try

            ' check required input
            If clbImage.Items.Count = 0 Then
                Exit Sub
            End If

            ' Preview uses the highlighted row in clbImage, not its checked state, so an image can
            ' be previewed without checking it.
            If clbImage.SelectedIndex < 0 Then
                MessageBox.Show("Please select the image to preview.", "No Image Selected!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The zero-based list position is passed on plus one; ShowPreview hands this value
            ' straight to GetImageID, so list item 0 asks for image 1.
            ShowPreview(clbImage.SelectedIndex + 1)

        Catch ex As Exception

            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

    ' Preview selected image from list
    Private Sub ShowPreview(ByVal imageIndex As Integer)
        Try

            ' The button stays disabled until the preview dialog is closed or an error ends the preview.
            cmdPreview.Enabled = False
            cmdPreview.Text = "Working..."

#Region "Extract Initialize"

            ' In debug mode the library DLL is loaded from a fixed development path; otherwise it
            ' is loaded from a DLL under _commonFilesPath.
            Dim pdfLibrary As New QPL_v1711.Library(If(AppSupport.IsDebugMode, "c:\Program Files\Foxit Quick PDF Library 17.11\DLL\DebenuPDFLibraryDLL1711.dll", _commonFilesPath & "\Velnevex Computer\Support\SP.dll"))

            pdfLibrary.UnlockKey("YOUR-LICENSE-KEY")

            Dim mRet As Long = pdfLibrary.LoadFromFile(txtSPDF.Tag.ToString, _password)

            ' For an encrypted source, a zero result from Decrypt is reported as a password error.
            ' The image list is cleared and the preview button restored before returning.
            If pdfLibrary.EncryptionStatus() <> 0 Then
                mRet = pdfLibrary.Decrypt()
                If mRet = 0 Then
                    MessageBox.Show("Password Error!", "Password Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    pdfLibrary = Nothing

                    clbImage.Items.Clear()

                    cmdPreview.Enabled = True
                    cmdPreview.Text = "&Preview Selected"

                    Exit Sub
                End If
            End If

            ' FindImages runs before GetImageID, and the image picked by imageIndex is selected so
            ' that SaveImageToFile writes that one image.
            pdfLibrary.FindImages()

            pdfLibrary.SelectImage(pdfLibrary.GetImageID(imageIndex))

            ' The same temporary file name is used for every preview, so each preview overwrites
            ' the previous render.
            pdfLibrary.SaveImageToFile(AppSupport.TempFolder & "\Render.bmp")

            pdfLibrary = Nothing

#End Region

#Region "Show Image"

            Dim PrevForm As New PreviewForm
            ' The loader reads the file into memory and draws a copy, so the next line can
            ' delete the file while the preview still shows the copy.
            LoadImageIntoPictureBox(PrevForm.picPDF, AppSupport.TempFolder & "\Render.bmp", False, False)
            File.Delete(AppSupport.TempFolder & "\Render.bmp")
            ' ShowDialog blocks until the preview window is closed, and only then is the preview
            ' button restored below.
            PrevForm.ShowDialog()
            PrevForm.Close()
            PrevForm.Dispose()
            PrevForm = Nothing

#End Region

            cmdPreview.Enabled = True
            cmdPreview.Text = "&Preview Selected"


        Catch ex As Exception

            cmdPreview.Enabled = True
            cmdPreview.Text = "&Preview Selected"
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

    ' resize image to a specific size and center it.
    Private Sub LoadImageIntoPictureBox(ByRef pictureBox As PictureBox, ByVal imagePath As String, resizeBox As Boolean, Optional clearFirst As Boolean = True)

        Try

            ' Declare the original and new image.
            Dim imgPhoto As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(imagePath)))
            Dim newImage As Bitmap

            ' Declare variables for the original
            ' and new image dimensions.
            Dim thumbWidth As Integer
            Dim thumbHeight As Integer
            ' Scaling fits the width first and then the height. For example, a 1000x800 image in a
            ' 500x300 box gets width 500 and height 400 (800*500/1000); because 400 exceeds 300,
            ' it then gets height 300 and width 375 (500*300/400), giving 375x300.
            Dim originalWidth As Integer = imgPhoto.Size.Width
            Dim originalHeight As Integer = imgPhoto.Size.Height

            ' Determine the size of the new image.
            If originalWidth > pictureBox.Width Then
                thumbWidth = pictureBox.Width
                originalHeight =
               Convert.ToInt32(originalHeight * (thumbWidth / originalWidth))
            Else
                thumbWidth = originalWidth
            End If

            ' originalHeight has already been rescaled when the width was reduced, so this
            ' comparison uses the height after width scaling, not the raw image height.
            If originalHeight > pictureBox.Height Then
                thumbHeight = pictureBox.Height
                thumbWidth =
           Convert.ToInt32(thumbWidth * (thumbHeight / originalHeight))
            Else
                thumbHeight = originalHeight
            End If

            ' Create the new image.
            newImage = New Bitmap(thumbWidth, thumbHeight)
            Dim grPhoto As Graphics = Graphics.FromImage(newImage)

            ' Create the new image.
            grPhoto.DrawImage(imgPhoto, 0, 0, thumbWidth, thumbHeight)

            ' Center the new image in the PictureBox.
            If resizeBox Then
                ' With resizeBox, the box shrinks to the thumbnail size; otherwise the box keeps
                ' its size and centers the thumbnail, which is how ShowPreview uses it.
                pictureBox.Size = New Size(thumbWidth, thumbHeight)
                pictureBox.SizeMode = PictureBoxSizeMode.Normal
            Else
                pictureBox.SizeMode = PictureBoxSizeMode.CenterImage
            End If

            If clearFirst Then
                ' Clearing paints the box background directly on its surface before the new image
                ' is assigned; ShowPreview passes False and skips this step.
                pictureBox.CreateGraphics.Clear(pictureBox.BackColor)
            End If

            ' newImage is not disposed here because the picture box keeps displaying it; only the
            ' Graphics object and the decoded source image are released.
            pictureBox.Image = newImage
            grPhoto.Dispose()
            grPhoto = Nothing
            imgPhoto.Dispose()
            imgPhoto = Nothing

        Catch ex As Exception

            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try


    End Sub

#End Region

#Region "Start Extracting"

    ' invert page selection
    Private Sub cmdPInverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPInverse.Click

        Try

            ' check required input
            If txtSPDF.Tag Is Nothing Then
                MessageBox.Show("Please select the source PDF file!", "Source File Not Selected!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SelectSourceButton.Focus()
                Exit Sub
            End If

            ' Items are flipped one by one; any state other than Checked, including Indeterminate,
            ' becomes Checked.
            For iPage = lstCPages.Items.Count - 1 To 0 Step -1
                If lstCPages.GetItemCheckState(iPage) = CheckState.Checked Then
                    lstCPages.SetItemCheckState(iPage, CheckState.Unchecked)
                Else
                    lstCPages.SetItemCheckState(iPage, CheckState.Checked)
                End If

            Next

            lstCPages.Refresh()

        Catch ex As Exception

            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

    ' select source PDF file to extract from
    Private Sub cmdSPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectSourceButton.Click

        Try

            PdfFileDialog.Title = "Please select the source PDF file:"
            PdfFileDialog.DefaultExt = ".pdf"
            PdfFileDialog.Filter = "Portable Document Format (*.pdf)|*.pdf"
            PdfFileDialog.FilterIndex = 1
            PdfFileDialog.FileName = ""

            ' Cancelling leaves the current page list and source untouched.
            If PdfFileDialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                PdfFileDialog.Dispose()
                Exit Sub
            End If

            ' The page list is emptied before the new file is loaded, so pages from the previous
            ' document do not remain listed.
            lstCPages.Items.Clear()
            LoadPdfFile(PdfFileDialog.FileName)

            PdfFileDialog.Dispose()

        Catch ex As Exception

            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

    ' check required input and start extraction
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        Try

            ' check required input
            If txtSPDF.Tag Is Nothing Then
                MessageBox.Show("Please select the source PDF file!", "Source File Not Selected!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SelectSourceButton.Focus()
                Exit Sub
            End If

            If txtOutput.Tag Is Nothing Then
                MessageBox.Show("Please select the output folder!", "Output Folder Not Selected!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmdOutput.Focus()
                Exit Sub
            End If

            ' Only types 0 to 2 work on pages and need at least one checked page; types 3 and 4
            ' run without a page selection.
            If cmbType.SelectedIndex < 3 Then
                If lstCPages.CheckedItems.Count = 0 Then
                    MessageBox.Show("Please add one or more pages to the list first, then try again!", "No Page Selected!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    cmdPAll.Focus()
                    Exit Sub
                End If
            End If

            ' check if source PDF file still exists
            If txtSPDF.Tag Is Nothing Or Not File.Exists(txtSPDF.Tag.ToString) Then
                MessageBox.Show("Sorry, your selected source PDF file does not exist anymore! Please chose another.", "Source File Not Found!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SelectSourceButton.Focus()
                Exit Sub
            End If

            ' check if required fields were filled
            Dim iTmpVal As Integer
            ' The DPI text must parse as a whole number; "72" passes, while "7.2" or "72dpi" stop
            ' the run here.
            If Integer.TryParse(DpiTextBox.Text, iTmpVal) = False Then
                MessageBox.Show("Sorry, Image Resolution/DPI value must be numeric! For example: 72", "Numeric Value Required!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Allowed values run from 1 to 1200 inclusive, so 0 and 1500 are rejected.
            If CInt(DpiTextBox.Text) < 1 Or
                CInt(DpiTextBox.Text) > 1200 Then
                MessageBox.Show("Sorry, Valid Image Resolution/DPI value range is 1-1200!", "Incorrect DPI Value!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' check hash of required DLL
            If Not LicenseValidator.HashFile(AppSupport.AppPath & "\PWM.dll") = "71FD73C25344DA6B008A97E05E5CF2F8" Then
                ' Reached when LicenseValidator.HashFile of PWM.dll differs from the fixed string;
                ' the run stops before the start button is disabled or any library object is
                ' created.
                MessageBox.Show("Sorry, You have changed/removed the following required file, Please re-install this software to fix this issue!" & Environment.NewLine & AppSupport.AppPath & "\PWM.dll", "Required File Has Been Modified!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The start button is disabled for the run and restored when it ends, on an error too.
            cmdStart.Enabled = False
            cmdStart.Text = "Working..."

            ' Same DLL path choice as in ShowPreview; a new library object is used for each run.
            Dim pdfLibrary As New QPL_v1711.Library(If(AppSupport.IsDebugMode, "c:\Program Files\Foxit Quick PDF Library 17.11\DLL\DebenuPDFLibraryDLL1711.dll", _commonFilesPath & "\Velnevex Computer\Support\SP.dll"))

            pdfLibrary.UnlockKey("YOUR-LICENSE-KEY")

            cmdStart.Text = "Loading source PDF file..."

            ' For type 0 the document is not loaded here; ExtractPages is given _password
            ' along with the library instance.
            If cmbType.SelectedIndex <> 0 Then

                ' A zero result from LoadFromFile is reported as a password error; the button is
                ' restored and the run ends.
                Dim mRet As Long = pdfLibrary.LoadFromFile(txtSPDF.Tag.ToString, _password)
                If mRet = 0 Then
                    MessageBox.Show("Password Error!", "Password Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    cmdStart.Enabled = True
                    cmdStart.Text = "Start &Extraction"
                    pdfLibrary = Nothing
                    Exit Sub
                Else
                    ' A document that loads but is encrypted must also decrypt, and a zero result
                    ' from Decrypt ends the run the same way.
                    If pdfLibrary.EncryptionStatus() <> 0 Then
                        mRet = pdfLibrary.Decrypt()
                        If mRet = 0 Then
                            MessageBox.Show("Password Error!", "Password Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            cmdStart.Enabled = True
                            cmdStart.Text = "Start &Extraction"
                            pdfLibrary = Nothing
                            Exit Sub
                        End If
                    End If
                End If

            End If
            Dim strOut As String

            ' With chkSubDir checked, output goes to a folder named after the source file. For
            ' example, source C:\docs\report.pdf with output D:\out\ gives D:\out\report\, and
            ' CreateDirectory does nothing if that folder already exists.
            If chkSubDir.Checked Then
                strOut = Path.GetFileNameWithoutExtension(txtSPDF.Tag.ToString)
                strOut = txtOutput.Tag.ToString & strOut
                Directory.CreateDirectory(strOut)
                strOut = strOut & "\"
            Else
                strOut = txtOutput.Tag.ToString
            End If

            ' The cmbType index picks the routine: 0 pages, 1 text, 2 page images, 3 embedded
            ' images, 4 attachments.
            Select Case cmbType.SelectedIndex
                Case 0
                    ExtractPages(pdfLibrary, _password, strOut)
                Case 1
                    ExtractPagesToText(pdfLibrary, strOut)
                Case 2
                    ExtractPagesAsImages(pdfLibrary, strOut)
                Case 3
                    ExtractEmbeddedImages(pdfLibrary, strOut)
                Case 4
                    ExportAttachments(pdfLibrary, strOut)
            End Select


            pdfLibrary = Nothing

            cmdStart.Enabled = True
            cmdStart.Text = "Start &Extraction"

            ' Answering Yes opens the output folder, or the per-file subfolder, through the shell.
            If MessageBox.Show("Process completed successfully! Do you want to check the output folder now?", "Process Completed", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                System.Diagnostics.Process.Start(strOut)
            End If

        Catch ex As Exception

            ' On any error the start button is restored before logging, so the form stays usable
            ' for another run.
            cmdStart.Enabled = True
            cmdStart.Text = "Start &Extraction"
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try


    End Sub

#End Region

End Class
