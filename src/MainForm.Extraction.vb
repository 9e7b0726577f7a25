' Extracts content from the source PDF whose path is held in txtSPDF.Tag into outputFolder, driven
' by the checked items of lstCPages or clbImage: checked pages become new PDFs, text files or
' converted images, and checked embedded images are saved in their own formats. Each method turns
' the checked items into 1-based numbers, optionally opens or starts a Chilkat CSV log under
' txtOutput.Tag, adds one row per file written and saves the log at the end. PDF output is cut by
' TryExtractPageRange on its own library instance, then reopened by SaveDocument in the caller's
' library to be stamped and saved. A value returned by LicenseValidator.ValidateLicense that
' equals its second argument switches each method onto its restricted demo path. Problems surface
' as message boxes or AppSupport.LogError entries; only TryExtractPageRange returns a status.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Sub Methods for the process"
    ''' <summary>
    ''' Writes the checked pages of the source PDF either as one PDF per page (OptPage1) or as a
    ''' single combined PDF, then hands each written file to SaveDocument. outputFolder is joined
    ''' straight to the base name, so it must already end with a path separator.
    ''' </summary>
    Private Sub ExtractPages(ByRef library As QPL_v1711.Library, ByVal password As String, ByVal outputFolder As String)
        Try
            Dim pageList As String = String.Empty
            Dim failedPages As String = String.Empty
            Dim csv As Chilkat.Csv = Nothing
            ' The returned value is compared with the second argument further down; a match
            ' selects the watermarked SaveDocument call and the demo notice at the end.
            Dim demoState As String = LicenseValidator.ValidateLicense("XNr0", "ik8e", False)
            For index As Integer = 0 To lstCPages.Items.Count - 1
                If lstCPages.GetItemCheckState(index) = CheckState.Checked Then
                    ' Items are numbered from 1, so checked indexes 0, 2 and 3 build "1,3,4,"
                    ' here.
                    pageList = pageList & CStr(index + 1) & ","
                End If
            Next
            ' Drops the trailing comma, giving "1,3,4". With nothing checked the string is empty,
            ' Substring throws, and the Catch below ends the method with only a log entry.
            pageList = pageList.Substring(0, pageList.Length - 1)
            ' Output names are built from the source file name without its extension, so
            ' "C:\Docs\Report.pdf" yields "Report_Page 3.pdf" or "Report_Extracted.pdf".
            Dim baseName As String = Path.GetFileNameWithoutExtension(Me.txtSPDF.Tag.ToString)
            Dim rowIndex As Integer
            If Me._csvLogCheckBox.Checked Then
                csv = New Chilkat.Csv()
                csv.HasColumnNames = True
                ' An existing log is appended to rather than replaced; the same file name is used
                ' for both page modes.
                If File.Exists(Me.txtOutput.Tag.ToString & "\PDF Pages.csv") Then
                    csv.LoadFile2(Me.txtOutput.Tag.ToString & "\PDF Pages.csv", "utf-8")
                    ' With HasColumnNames set, the first line is read as the header, so rowIndex
                    ' points at the last data row and the next SetCell lands one row past it.
                    rowIndex = csv.NumRows - 1
                Else
                    csv.SetColumnName(0, "Source PDF Name")
                    csv.SetColumnName(1, "Extracted PDF Page (File Name)")
                    csv.SetColumnName(2, "Date/Time")
                    ' A new log has no data rows yet, so the first increment below writes row 0.
                    rowIndex = -1
                End If
            End If

            Dim hasFailures As Boolean = False
            If Me.OptPage1.Checked = True Then
                For Each page As String In pageList.Split(New String() {","}, StringSplitOptions.None)
                    ' Keeps the form responsive and lets the button caption repaint between pages,
                    ' since the whole loop runs on the UI thread.
                    My.Application.DoEvents()
                    Me.cmdStart.Text = "Extracting Page " & page & " ..."

                    Dim outputFile As String = outputFolder & baseName & "_Page " & page & ".pdf"
                    ' Each page is cut as its own range, so one failing page is recorded and the
                    ' loop carries on with the next.
                    Dim result As Long = TryExtractPageRange(outputFile, page)
                    If result = 0 Then
                        hasFailures = True
                        failedPages = failedPages & page & ","
                    Else
                        If demoState = "ik8e" Then
                            ' SaveDocument reopens the file just written, optionally stamps it,
                            ' sets document information and saves it back to the same path.
                            SaveDocument(library, outputFile, True, password)
                        Else
                            SaveDocument(library, outputFile, False, password)
                        End If

                        If Me._csvLogCheckBox.Checked Then
                            ' Rows are added only for pages that were written; failed pages go to
                            ' failedPages instead.
                            rowIndex = rowIndex + 1
                            csv.SetCell(rowIndex, 0, Me.txtSPDF.Tag.ToString)
                            csv.SetCell(rowIndex, 1, outputFile)
                            csv.SetCell(rowIndex, 2, DateTime.Now.ToString)
                        End If
                    End If
                Next

                If Me._csvLogCheckBox.Checked Then
                    ' The log is saved once after all pages, so an exception mid-loop leaves the
                    ' file on disk without this run's rows.
                    csv.SaveFile2(Me.txtOutput.Tag.ToString & "\PDF Pages.csv", "utf-8")
                    csv = Nothing
                End If

                If hasFailures = True Then
                    ' Trims the trailing comma so "2,5," reads as "Page 2,5" in the message.
                    failedPages = failedPages.Substring(0, failedPages.Length - 1)
                    MessageBox.Show("Sorry, the following page(s) failed to extract:" & Environment.NewLine & "Page " & failedPages, "Failed To Extract", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                Me.cmdStart.Text = "Extracting selected pages ..."

                Dim extractedFile As String = outputFolder & baseName & "_Extracted.pdf"
                ' The whole list, such as "1,3,4", is passed as one range so all checked pages end
                ' up in a single file.
                Dim result As Long = TryExtractPageRange(extractedFile, pageList)
                If result = 0 Then
                    MessageBox.Show("Sorry, selected pages failed to extracted!", "Failed To Extract", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    If demoState = "ik8e" Then
                        SaveDocument(library, extractedFile, True, password)
                    Else
                        SaveDocument(library, extractedFile, False, password)
                    End If

                    If Me._csvLogCheckBox.Checked Then
                        rowIndex = rowIndex + 1
                        csv.SetCell(rowIndex, 0, Me.txtSPDF.Tag.ToString)
                        csv.SetCell(rowIndex, 1, extractedFile)
                        csv.SetCell(rowIndex, 2, DateTime.Now.ToString)

                        ' In this mode the log is saved only after a successful extraction, right
                        ' after its single row is added.
                        csv.SaveFile2(Me.txtOutput.Tag.ToString & "\PDF Pages.csv", "utf-8")
                        csv = Nothing
                    End If
                End If
            End If

            If demoState = "ik8e" Then
                MessageBox.Show("In DEMO version, all extracted pages have a DEMO watermark. Please purchase and register this product to remove the restriction.", "Demo Restriction Applied", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ' Logs the program version, class, this method's name and the calling method taken
            ' from the stack frame one level up, then returns without rethrowing.
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & (New StackFrame(1, True)).GetMethod().Name & ")", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cuts pageRange from the source PDF into outputFile and returns 1 on success, 0 when the
    ''' library reports failure or an exception is caught, letting callers test for 0 alone.
    ''' </summary>
    Private Function TryExtractPageRange(ByVal outputFile As String, ByVal pageRange As String) As Long
        Try
            Dim pdfLibrary As QPL_v1711.Library

            ' A new library instance is created on each call, separate from the instance passed to
            ' the other methods. In debug mode the DLL is loaded from its install folder,
            ' otherwise from the Common Files folder.
            pdfLibrary = New QPL_v1711.Library(If(AppSupport.IsDebugMode, "c:\Program Files\Foxit Quick PDF Library 17.11\DLL\DebenuPDFLibraryDLL1711.dll", _commonFilesPath & "\Velnevex Computer\Support\SP.dll"))
            ' The fresh instance is unlocked before ExtractFilePagesEx is called on it.
            pdfLibrary.UnlockKey("YOUR-QUICK-PDF-LIBRARY-LICENSE-KEY")

            ' The source path comes from txtSPDF.Tag and the password from the _password field,
            ' not from anything the caller passes in.
            Dim result As Long = pdfLibrary.ExtractFilePagesEx(Me.txtSPDF.Tag.ToString, Me._password, outputFile, pageRange, 1)

            If result = 0 Then
                pdfLibrary = Nothing
                Return 0
            End If

            pdfLibrary = Nothing
            Return 1
        Catch ex As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & (New StackFrame(1, True)).GetMethod().Name & ")", ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reopens fileName in the shared library, optionally lays a full-page image and web link over
    ''' every page, writes two document information entries and saves over the same file. Errors are
    ''' only logged, so the caller cannot tell whether the file was stamped.
    ''' </summary>
    Private Sub SaveDocument(ByRef library As QPL_v1711.Library, ByVal fileName As String, ByVal addWatermark As Boolean, ByVal password As String)
        Try
            ' The caller's password is used to open the freshly extracted file, which is otherwise
            ' left exactly as TryExtractPageRange wrote it.
            library.LoadFromFile(fileName, password)

            If addWatermark = True Then
                ' The image is taken from a file shipped beside the program and copied to a .png
                ' name in the temp folder, overwriting any earlier copy, so AddImageFromFile can
                ' load it.
                File.Copy(AppSupport.AppPath & "\PWM.dll", AppSupport.TempFolder & "\wm.png", True)

                Dim pageCount As Long = library.PageCount()
                Dim imageId As Long = library.AddImageFromFile(AppSupport.TempFolder & "\wm.png", 6)
                ' The temporary copy is removed right after loading; the document keeps the image
                ' data under imageId for the loop below.
                File.Delete(AppSupport.TempFolder & "\wm.png")

                ' Pages are numbered from 1 to PageCount, so every page of the reopened file gets
                ' the image.
                For pageNumber As Integer = 1 To pageCount
                    library.SelectPage(pageNumber)
                    library.SetOrigin(1)
                    ' The image is fitted inside a 5-unit margin: on a 612 by 792 page the box is
                    ' 602 by 782.
                    library.FitImage(5, 5, library.PageWidth() - 10, library.PageHeight() - 10, 1, 1, 0)
                    ' The link spans the whole page from the origin to its full width and height,
                    ' so a click anywhere on it opens the site.
                    library.AddLinkToWeb(0, 0, library.PageWidth(), library.PageHeight(), "https://www.pdftools.example", 0)
                Next

            End If
            library.SetInformation(5, My.Application.Info.Title)
            library.SetInformation(6, "www.pdftools.example")
            ' Saving to the path just loaded replaces the extracted file in place.
            library.SaveToFile(fileName)
        Catch ex As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & (New StackFrame(1, True)).GetMethod().Name & ")", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pulls the text of each checked page from the document already loaded in library and writes
    ''' it either as one text file per page (OptText1) or as one combined file with a banner before
    ''' each page.
    ''' </summary>
    Private Sub ExtractPagesToText(ByRef library As QPL_v1711.Library, ByVal outputFolder As String)
        Try
            Dim pageList As String = String.Empty
            Dim failedPages As String = String.Empty
            Dim combinedText As String = String.Empty
            Dim csv As Chilkat.Csv = Nothing
            ' A line of 255 dashes frames the notice that demo output has appended to each page's
            ' text.
            Dim separatorLine As String = New String("-"c, 255)
            Dim demoNotice As String = System.Environment.NewLine & System.Environment.NewLine & separatorLine
            demoNotice = demoNotice & System.Environment.NewLine & "This text file is generated by: "
            demoNotice = demoNotice & System.Environment.NewLine & My.Application.Info.Title & System.Environment.NewLine
            demoNotice = demoNotice & System.Environment.NewLine & "Developed By:"
            demoNotice = demoNotice & System.Environment.NewLine & "Velnevex Computer"
            demoNotice = demoNotice & System.Environment.NewLine & "support@pdftools.example"
            demoNotice = demoNotice & System.Environment.NewLine & "www.pdftools.example"
            demoNotice = demoNotice & System.Environment.NewLine & System.Environment.NewLine & "THAKS A LOT FOR TRYING OUT THIS APPLICATION ! Please Purchase and Register to remove this advertise text/message!"
            demoNotice = demoNotice & System.Environment.NewLine & separatorLine

            Dim demoState As String = LicenseValidator.ValidateLicense("Mp8m", "3YyE", False)
            For index As Integer = 0 To Me.lstCPages.Items.Count - 1
                If lstCPages.GetItemCheckState(index) = CheckState.Checked Then
                    If demoState = "3YyE" Then
                        ' In demo mode only odd page numbers survive, so checked pages 1 to 4
                        ' leave just "1,3,".
                        If (index + 1) Mod 2 = 1 Then
                            pageList = pageList & CStr(index + 1) & ","
                        End If
                    Else
                        pageList = pageList & CStr(index + 1) & ","
                    End If
                End If
            Next

            ' An empty list here means either nothing was checked or, in demo mode, only even
            ' pages were, and the method stops before any log file is touched.
            If pageList = "" Then
                MessageBox.Show("Sorry, No pages matched for extraction! The DEMO version allows only odd pages (1,3,5, etc) to be extracted!", "No Page to Extract", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            pageList = pageList.Substring(0, pageList.Length - 1)
            Dim baseName As String = Path.GetFileNameWithoutExtension(Me.txtSPDF.Tag.ToString)
            Dim rowIndex As Integer

            Dim pages() As String = pageList.Split(New String() {","}, StringSplitOptions.None)

            If Me._csvLogCheckBox.Checked Then
                csv = New Chilkat.Csv()
                csv.HasColumnNames = True
                If File.Exists(Me.txtOutput.Tag.ToString & "\PDF Pages To Text.csv") Then
                    csv.LoadFile2(Me.txtOutput.Tag.ToString & "\PDF Pages To Text.csv", "utf-8")
                    rowIndex = csv.NumRows - 1
                Else
                    csv.SetColumnName(0, "Source PDF Name")
                    csv.SetColumnName(1, "Extracted Text File (File Name)")
                    csv.SetColumnName(2, "Date/Time")
                    rowIndex = -1
                End If
            End If

            Dim hasFailures As Boolean = False
            For Each page As String In pages
                My.Application.DoEvents()
                Me.cmdStart.Text = "Extracting text from Page " & page & " ..."
                ' CInt turns the text page number back into the 1-based number SelectPage expects;
                ' GetPageText then reads from that selected page.
                library.SelectPage(CInt(page))
                Dim pageText As String
                pageText = library.GetPageText(7)

                ' A page that yields no text at all counts as a failure and produces no file or
                ' log row.
                If pageText = "" Then
                    hasFailures = True
                    failedPages = failedPages & page & ","
                Else

                    If demoState = "3YyE" Then
                        ' In demo mode text over 500 characters is swapped for a fixed apology,
                        ' and every page, swapped or not, gets the notice appended.
                        If pageText.Length > 500 Then
                            pageText = "Sorry, This page has more than 500 character, thus it failed to extract due to demo restriction!"
                        End If
                        pageText = pageText & demoNotice
                    End If

                    If Me.OptText1.Checked = True Then
                        Dim textFile As String = outputFolder & baseName & "_Page " & page & ".txt"
                        ' Each page file is written straight away, so pages done before an
                        ' exception stay on disk.
                        Call AppSupport.WriteTextFile(textFile, pageText, False, False)

                        If Me._csvLogCheckBox.Checked Then
                            rowIndex = rowIndex + 1
                            csv.SetCell(rowIndex, 0, Me.txtSPDF.Tag.ToString)
                            csv.SetCell(rowIndex, 1, textFile)
                            csv.SetCell(rowIndex, 2, DateTime.Now.ToString)
                        End If
                    Else
                        ' Text is collected in memory and written once after the loop, each page
                        ' preceded by two blank lines and a banner naming its page number.
                        combinedText = combinedText & Environment.NewLine & Environment.NewLine & "=~=~=~=~=~=~=~=~=" & Environment.NewLine & "Page Number " & page & ": " & Environment.NewLine & "=~=~=~=~=~=~=~=~=" & Environment.NewLine & Environment.NewLine & pageText
                    End If
                End If
            Next

            ' The combined file is written even when every page failed, in which case it is empty
            ' but still gets a log row.
            If Me.OptText1.Checked = False Then
                Dim combinedFile As String = outputFolder & baseName & "_Extracted.txt"
                Call AppSupport.WriteTextFile(combinedFile, combinedText, False, False)

                If Me._csvLogCheckBox.Checked Then
                    rowIndex = rowIndex + 1
                    csv.SetCell(rowIndex, 0, Me.txtSPDF.Tag.ToString)
                    csv.SetCell(rowIndex, 1, combinedFile)
                    csv.SetCell(rowIndex, 2, DateTime.Now.ToString)

                    ' Both modes save the log only after all pages are handled, one log row per
                    ' page file or a single row for the combined file.
                    csv.SaveFile2(Me.txtOutput.Tag.ToString & "\PDF Pages To Text.csv", "utf-8")
                    csv = Nothing
                End If
            Else
                If Me._csvLogCheckBox.Checked Then
                    csv.SaveFile2(Me.txtOutput.Tag.ToString & "\PDF Pages To Text.csv", "utf-8")
                    csv = Nothing
                End If
            End If

            If hasFailures = True Then
                ' Same trimming as for extraction: "2,7," becomes "2,7" before it is shown.
                failedPages = failedPages.Substring(0, failedPages.Length - 1)
                MessageBox.Show("Sorry, the text from following page(s) failed to extracted:" & Environment.NewLine & "Page " & failedPages, "Failed To Extract", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If demoState = "3YyE" Then
                MessageBox.Show("The DEMO version allows only odd pages (1,3,5, etc) to be extracted! Please purchase and register this product to remove the restriction!", "Demo Restriction Applied", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New System.Diagnostics.StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Renders each checked page to a temporary bitmap at the DPI typed in DpiTextBox, then runs an
    ''' external converter process to write it in the format picked in cmbFormat, with settings
    ''' supplied through an INI file in the temp folder.
    ''' </summary>
    Private Sub ExtractPagesAsImages(ByRef library As QPL_v1711.Library, ByVal outputFolder As String)
        Try
            Dim pageList As String = String.Empty
            Dim failedPages As String = String.Empty
            Dim originalPath As String = String.Empty
            Dim csv As Chilkat.Csv = Nothing

            Dim demoState As String = LicenseValidator.ValidateLicense("Eh1S", "B9wF", False)

            Dim demoOptions As String
            If demoState = "B9wF" Then
                ' Extra converter switches added only in demo mode; the closing message says they
                ' make the image gray and flip it horizontally.
                demoOptions = " /hflip /gray"
            Else
                demoOptions = ""
            End If

            For index As Integer = 0 To Me.lstCPages.Items.Count - 1
                If lstCPages.GetItemCheckState(index) = CheckState.Checked Then
                    If demoState = "B9wF" Then
                        ' Demo mode keeps only even page numbers, the opposite of the text
                        ' extraction, so checked pages 1 to 4 leave "2,4,".
                        If (index + 1) Mod 2 = 0 Then
                            pageList = pageList & CStr(index + 1) & ","
                        End If
                    Else
                        pageList = pageList & CStr(index + 1) & ","
                    End If
                End If
            Next

            If pageList = "" Then
                MessageBox.Show("Sorry, No pages matched for extraction! The DEMO version allows only even pages (2,4,6, etc) to be extracted as an image!", "No Pages to Extract", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            pageList = pageList.Substring(0, pageList.Length - 1)
            Dim dpiOption As String = " /dpi=(x,x)"
            ' Both x placeholders take the trimmed DPI text, so "150" gives " /dpi=(150,150)".
            dpiOption = dpiOption.Replace("x", Me.DpiTextBox.Text.Trim)
            Dim baseName As String = Path.GetFileNameWithoutExtension(Me.txtSPDF.Tag.ToString)
            Dim rowIndex As Integer

            Dim pages() As String = pageList.Split(New String() {","}, StringSplitOptions.None)

            If Me._csvLogCheckBox.Checked Then
                csv = New Chilkat.Csv()
                csv.HasColumnNames = True
                If File.Exists(Me.txtOutput.Tag.ToString & "\PDF Pages To Image.csv") Then
                    csv.LoadFile2(Me.txtOutput.Tag.ToString & "\PDF Pages To Image.csv", "utf-8")
                    rowIndex = csv.NumRows - 1
                Else
                    csv.SetColumnName(0, "Source PDF Name")
                    csv.SetColumnName(1, "Extracted Image (File Name)")
                    csv.SetColumnName(2, "Date/Time")
                    rowIndex = -1
                End If
            End If

            Dim hasFailures As Boolean = False
            Dim isUnicodePath As Boolean
            For index As Integer = 0 To pages.GetUpperBound(0)

                My.Application.DoEvents()
                Dim pageNumber As Integer = CInt(pages(index))
                Me.cmdStart.Text = "Extracting Page " & pageNumber & " as image ..."

                ' DpiTextBox is read again here without Trim and converted with CDbl, so a value
                ' that cannot be converted throws into the Catch and ends the whole run.
                Dim renderResult As Integer = library.RenderPageToFile(CDbl(DpiTextBox.Text), pageNumber, 0, AppSupport.TempFolder & "\Raw.bmp")

                ' Only a return of 1 counts as success; any other value marks the page as failed
                ' and skips conversion.
                If renderResult <> 1 Then
                    hasFailures = True
                    failedPages = failedPages & pageNumber & ","
                Else

                    ' The extension is the lower-cased text of the selected format item, so an
                    ' item "PNG" gives "Report_Page 2.png".
                    Dim imageFile As String = outputFolder & baseName & "_Page " & pageNumber & "." & Me.cmbFormat.Items(Me.cmbFormat.SelectedIndex).ToString.ToLower
                    ' When the target path contains Unicode, the converter writes to an ASCII
                    ' temporary name and the file is moved to the real path afterwards,
                    ' replacing an earlier file there as the converter itself would.
                    If AppSupport.ContainsUnicode(imageFile) Then
                        isUnicodePath = True
                        originalPath = imageFile
                        ' The temp name is reused for every such page, which works because each
                        ' converted file is moved away before the next page is rendered.
                        imageFile = AppSupport.TempFolder & "\Unicode." & Me.cmbFormat.Items(Me.cmbFormat.SelectedIndex).ToString.ToLower
                    Else
                        isUnicodePath = False
                    End If

                    Dim iniPath As String = AppSupport.TempFolder & "\i_view32.ini"
                    ' The INI file is copied to the temp folder only when missing, so settings
                    ' written by earlier pages or runs are kept and then updated.
                    If Not File.Exists(iniPath) Then
                        File.Copy(_commonFilesPath & "\Velnevex Computer\System\i_view32.ini", iniPath)
                    End If

                    Dim settings As New IniFile()
                    settings.Load(iniPath, False)

                    ' Only format indexes 1, 3 and 4 change the INI: 1 sets the JPEG quality and 3
                    ' the PNG compression level from barJPNG, and 4 sets the TIFF compression from
                    ' cmbTiff's index; other formats use whatever the file already holds.
                    If Me.cmbFormat.SelectedIndex = 1 Then
                        settings.WriteValue("JPEG", "Save Quality", CStr(Me.barJPNG.Value))
                    ElseIf Me.cmbFormat.SelectedIndex = 3 Then
                        settings.WriteValue("PNG", "CompressionLevel", CStr(Me.barJPNG.Value))
                    ElseIf Me.cmbFormat.SelectedIndex = 4 Then
                        settings.WriteValue("TIFF", "Save Compression", CStr(Me.cmbTiff.SelectedIndex))
                    End If

                    settings.Save(iniPath)
                    settings = Nothing

                    Dim converter As New System.Diagnostics.Process()

                    converter.StartInfo.FileName = (_commonFilesPath & "\Velnevex Computer\System\SI.dll").Replace("\"c, Path.DirectorySeparatorChar)
                    ' The arguments name the raw bitmap, point /ini at the temp folder holding the
                    ' INI file, add the demo and DPI switches and name the target in /convert;
                    ' each path is quoted so spaces survive.
                    converter.StartInfo.Arguments = ControlChars.Quote & AppSupport.TempFolder & "\Raw.bmp" & ControlChars.Quote & " /ini=" & ControlChars.Quote & AppSupport.TempFolder & Path.DirectorySeparatorChar & ControlChars.Quote & demoOptions & dpiOption & " /silent /convert=" & ControlChars.Quote & imageFile & ControlChars.Quote
                    converter.StartInfo.ErrorDialog = False
                    converter.StartInfo.UseShellExecute = False
                    converter.StartInfo.CreateNoWindow = True
                    converter.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    converter.Start()
                    My.Application.DoEvents()
                    ' The UI thread blocks here until the converter exits, and its exit code is
                    ' not checked, so a failed conversion is still logged as written.
                    converter.WaitForExit()
                    converter.Dispose()
                    converter = Nothing

                    ' The raw bitmap is removed after every page so the next render starts from a
                    ' fresh file of the same name.
                    File.Delete(AppSupport.TempFolder & "\Raw.bmp")

                    If isUnicodePath = True Then
                        ' File.Move will not overwrite an existing file, so any earlier image at
                        ' the real path is deleted first.
                        File.Delete(originalPath)
                        File.Move(imageFile, originalPath)
                    End If

                    If Me._csvLogCheckBox.Checked Then
                        rowIndex = rowIndex + 1
                        csv.SetCell(rowIndex, 0, Me.txtSPDF.Tag.ToString)
                        ' The log records the real target path, not the ASCII temp name the
                        ' converter wrote to.
                        csv.SetCell(rowIndex, 1, If(isUnicodePath, originalPath, imageFile))
                        csv.SetCell(rowIndex, 2, DateTime.Now.ToString)
                    End If

                End If
            Next

            If Me._csvLogCheckBox.Checked Then
                csv.SaveFile2(Me.txtOutput.Tag.ToString & "\PDF Pages To Image.csv", "utf-8")
                csv = Nothing
            End If

            If hasFailures = True Then
                failedPages = failedPages.Substring(0, failedPages.Length - 1)
                MessageBox.Show("Sorry, the following page(s) failed to extract as an image:" & Environment.NewLine & "Page " & failedPages, "Failed To Extract", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If demoState = "B9wF" Then
                MessageBox.Show("In DEMO version, Only Even number pages like 2,4,6 will be extracted as image and also all rendered image has been grayed (color to Grayscale) and also horizontally flipped! Please purchase and register to remove this restriction.", "Demo Restriction Applied", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & (New StackFrame(1, True)).GetMethod().Name & ")", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Saves each embedded image checked in clbImage from the document in library to outputFolder,
    ''' naming files by the image's 1-based position and choosing the extension from the library's
    ''' image type.
    ''' </summary>
    Private Sub ExtractEmbeddedImages(ByRef library As QPL_v1711.Library, ByVal outputFolder As String)
        Try
            Dim imageFile As String = String.Empty

            Dim csv As Chilkat.Csv = Nothing

            ' FindImages is called before any GetImageID call below.
            library.FindImages()
            Dim baseName As String = Path.GetFileNameWithoutExtension(Me.txtSPDF.Tag.ToString)

            Dim rowIndex As Integer
            If Me._csvLogCheckBox.Checked Then
                csv = New Chilkat.Csv()
                csv.HasColumnNames = True
                If File.Exists(Me.txtOutput.Tag.ToString & "\PDF Images.csv") Then
                    csv.LoadFile2(Me.txtOutput.Tag.ToString & "\PDF Images.csv", "utf-8")
                    rowIndex = csv.NumRows - 1
                Else
                    csv.SetColumnName(0, "Source PDF Name")
                    csv.SetColumnName(1, "Extracted Image (File Name)")
                    csv.SetColumnName(2, "Date/Time")
                    rowIndex = -1
                End If
            End If

            ' Image numbers run from 1 while clbImage indexes start at 0, hence imageNumber - 1
            ' when reading the check state.
            For imageNumber As Integer = 1 To Me.clbImage.Items.Count
                My.Application.DoEvents()
                If Me.clbImage.GetItemChecked(imageNumber - 1) Then
                    Me.cmdStart.Text = "Extracting " & imageNumber & " No. image from the PDF ..."

                    library.SelectImage(library.GetImageID(imageNumber))
                    ' Type 0 skips the image with no file and no log row; types 1, 2 and 3 map to
                    ' .jpg, .bmp and .tif.
                    Select Case library.ImageType()
                        Case 0
                            Continue For
                        Case 1
                            imageFile = outputFolder & baseName & "_Image " & imageNumber & ".jpg"
                        Case 2
                            imageFile = outputFolder & baseName & "_Image " & imageNumber & ".bmp"
                        Case 3
                            imageFile = outputFolder & baseName & "_Image " & imageNumber & ".tif"
                    End Select

                    Dim saveResult As Integer = library.SaveImageToFile(imageFile)

                    ' Only a save that returns 1 gets a log row; other results are passed over
                    ' without a message.
                    If saveResult = 1 Then
                        If Me._csvLogCheckBox.Checked Then
                            rowIndex = rowIndex + 1
                            csv.SetCell(rowIndex, 0, Me.txtSPDF.Tag.ToString)
                            csv.SetCell(rowIndex, 1, imageFile)
                            csv.SetCell(rowIndex, 2, DateTime.Now.ToString)
                        End If
                    End If

                End If
            Next

            If Me._csvLogCheckBox.Checked Then
                ' The log is saved once after every checked image has been handled.
                csv.SaveFile2(Me.txtOutput.Tag.ToString & "\PDF Images.csv", "utf-8")
                csv = Nothing
            End If

        Catch ex As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & (New StackFrame(1, True)).GetMethod().Name & ")", ex)
        End Try

    End Sub

#End Region

End Class
