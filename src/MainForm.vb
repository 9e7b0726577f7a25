Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " End Process "

Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    Try

        ' Prompts only after MainForm_Load has finished and only for closes the user starts;
        ' Application.Exit, Windows shutdown and Task Manager closes go through without asking.
        ' Answering No sets e.Cancel so the form stays open, and Yes shows the registration
        ' reminder before closing continues.
        If _isInitialized = True AndAlso e.CloseReason <> CloseReason.ApplicationExitCall AndAlso e.CloseReason <> CloseReason.WindowsShutDown AndAlso e.CloseReason <> CloseReason.TaskManagerClosing Then
            If MessageBox.Show("Confirm exit?", "Confirm Exit", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            Else
                ShowRegistrationReminder()
            End If
        End If

    Catch x As Exception
        ' The log entry carries the version, the declaring type, this method and the calling
        ' method one stack frame up. The exception is swallowed, so a failure here lets the close
        ' go ahead.
        Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

    End Try
End Sub
#End Region

#Region " Window Load "

Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
        Dim Argu As String()
        Dim Argu2 As String
        Dim rReturn As String

    ' Cleared first so that FormClosing does not ask for confirmation while loading, or at all if
    ' a step below throws and the catch skips the line that sets it back to True.
    _isInitialized = False
    AppSupport.CryptoKey = "YOUR-CRYPTO-KEY"
    AppSupport.DateFormat = "yyyyMMddHHmmss"

    ''--------------Differnt PDF Object Add From Select----=

    With cmbType
        ' The order of these items is the index order that cmbType_SelectedIndexChanged uses (0
        ' pages, 1 text, 2 page image, 3 images, 4 attachments). Setting SelectedIndex to 0
        ' already fires that handler during load, which enables cmdStart until it is disabled
        ' further down.
        .Items.Add("Extract Page From PDF")
        .Items.Add("Extract Text From PDF")
        .Items.Add("Extract Page As Image")
        .Items.Add("Extract Images From PDF")
        .Items.Add("Extract Attachment From PDF")
        .SelectedIndex = 0
    End With


    With cmbTiff
        .Items.Add("None")
        .Items.Add("LZW")
        .Items.Add("Packbits")
        .Items.Add("JPEG")
        .Items.Add("ZIP")
        .SelectedIndex = 0
    End With


    ' Indices match cmbFormat_SelectedIndexChanged: 0 BMP, 1 JPG, 2 GIF, 3 PNG, 4 TIF. Selecting 0
    ' fires the handler, which brings panBMP to the front.
    With cmbFormat
        .Items.Add("BMP")
        .Items.Add("JPG")
        .Items.Add("GIF")
        .Items.Add("PNG")
        .Items.Add("TIF")
        .SelectedIndex = 0
    End With

    OptPage1.Checked = True
    OptText1.Checked = True

    'Find Common Files Folder
    _commonFilesPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
    ' Entry Path Ready
    AppSupport.AppPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)


    Argu = Environment.GetCommandLineArgs()
    ' Array.Find returns the first argument that IsUiArgument accepts, or Nothing when none does.
    ' VB string comparison treats Nothing as equal to String.Empty, so the ElseIf below catches
    ' the no-match case.
    Argu2 = Array.Find(Of String)(Argu, AddressOf IsUiArgument)
    Argu = Nothing

    If System.Diagnostics.Debugger.IsAttached Then

        AppSupport.IsDebugMode = True

        ' Under a debugger all data paths point to a Files folder three levels above the
        ' executable's folder, for example C:\src\App\bin\Debug gives C:\src\Files. AppPath is
        ' changed only after it has been used for the two data paths, and only AppPath is
        ' normalised by GetFullPath.
        AppSupport.CommonDataPath = AppSupport.AppPath & "\..\..\..\Files"
        AppSupport.UserDataPath = AppSupport.AppPath & "\..\..\..\Files"
        AppSupport.AppPath = AppSupport.AppPath & "\..\..\..\Files"
        AppSupport.AppPath = IO.Path.GetFullPath(AppSupport.AppPath)

    Else

        AppSupport.IsDebugMode = False

        ' Outside the debugger, shared and per-user data live under the common and roaming
        ' application data folders, in a subfolder named by company and trimmed title.
        AppSupport.CommonDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & My.Application.Info.CompanyName & "\" & My.Application.Info.Title.Trim
        AppSupport.UserDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & My.Application.Info.CompanyName & "\" & My.Application.Info.Title.Trim

    End If

    ' The per-user folder is created if missing, and the Config-Cur.xdta shipped beside the
    ' executable is copied there only when no copy exists yet, so an existing user copy is never
    ' overwritten. If the source file is missing, File.Copy throws and the catch skips the rest of
    ' the load.
    If Not AppSupport.IsDebugMode Then

        ''Check data folder in AppData
        If Not System.IO.Directory.Exists(AppSupport.UserDataPath) Then
            System.IO.Directory.CreateDirectory(AppSupport.UserDataPath)
        End If

        ''Check Config-Cur.xdta file in Directory 
        If Not System.IO.File.Exists(AppSupport.UserDataPath & "\Config-Cur.xdta") Then
            System.IO.File.Copy(AppSupport.AppPath & "\Config-Cur.xdta", AppSupport.UserDataPath & "\Config-Cur.xdta")
        End If

    End If

    ' The third argument is True only in a normal run with no matching command-line argument. The
    ' result is compared with the second argument further down.
    If AppSupport.IsDebugMode = True Then

        rReturn = LicenseValidator.ValidateLicense("tP4e", "BhSD", False)

    ElseIf Argu2 = String.Empty Then

        rReturn = LicenseValidator.ValidateLicense("tP4e", "BhSD", True)
    Else
        rReturn = LicenseValidator.ValidateLicense("tP4e", "BhSD", False)
    End If


    ' For "-ui", a web page is opened with the version as major.minor, with the minor part padded
    ' to two digits, and Environment.Exit ends the process with code 1.
    If Argu2 = "-ui" Then
        Process.Start("https://www.vendor-site.example/uninstall.php?id=01&v=" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00"))
        Environment.[Exit](1)
        Me.Close()
        Me.Dispose()
        Return

    End If


    ' A result equal to the second argument passed above gives the demo title. Any other result
    ' gives the registered title and disables the registration and purchase menu items. With
    ' version 2.3 the title reads "V2.03".
    If rReturn = "BhSD" Then

        Me.Text = My.Application.Info.Title & " V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00") & " (DEMO Version)"

    Else
        Me.Text = My.Application.Info.Title & " V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00") & " (Registered Version)"
        RegistrationMenuItem.Enabled = False

        PurchaseMenuItem.Enabled = False


    End If


    ' Page controls, the start button and the type selector stay disabled until LoadPdfFile
    ' succeeds and enables them. This also undoes cmdStart being enabled by the combo handlers
    ' fired above.
    SetGroupEnabled(grpPages, False)
    SetGroupEnabled(grpOPTPage, False)
    cmdStart.Enabled = False

    lblType.Enabled = False
    cmbType.Enabled = False




    ' The screen size minus the form size, divided by 2, is a Double that is converted to Integer
    ' with banker's rounding. A 1920-wide screen and an 801-wide form give 559.5, which becomes
    ' 560.
    Left = (Screen.PrimaryScreen.Bounds.Width - Width) / 2
    Top = (Screen.PrimaryScreen.Bounds.Height - Height) / 2

    ' Set last, so exit confirmation is turned on only by a load that ran to the end.
    _isInitialized = True

    Catch x As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

        End Try
End Sub
#End Region

#Region " The Master Group Box ENABLE / DISENABLE Function "

''' <summary>
''' Works recursively: a nested GroupBox is recursed into with includeSelf left True, so the nested
''' box itself is toggled too. includeSelf False leaves only the outer box's own Enabled unchanged.
''' </summary>
Private Sub SetGroupEnabled(ByRef groupBox As System.Windows.Forms.GroupBox, ByVal isEnabled As Boolean, Optional ByVal includeSelf As Boolean = True)

    Try

    Dim ctl As System.Windows.Forms.Control

    If includeSelf = True Then
        groupBox.Enabled = isEnabled
    End If

    For Each ctl In groupBox.Controls

            '-------- For Different Object which need special disenable/enable ----------------------------
            If TypeOf ctl Is System.Windows.Forms.GroupBox Then
                SetGroupEnabled(DirectCast(ctl, System.Windows.Forms.GroupBox), isEnabled)

            Else

                ' A control whose Tag is "1" keeps its Enabled state whatever isEnabled is. Tag is
                ' checked for Nothing before ToString so untagged controls do not throw.
                If ctl.Tag IsNot Nothing Then

                    If ctl.Tag.ToString <> "1" Then
                        ctl.Enabled = isEnabled
                    End If
                Else
                    ctl.Enabled = isEnabled
                End If

            End If
            '------------END-------------------

        Next

    ctl = Nothing

        Catch x As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

        End Try

End Sub
#End Region

#Region " Check Change "


Private Sub chkOutput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutput.CheckedChanged
   
    Dim rptPath As String

    Try

        ' txtSPDF.Tag holds the full source path stored by ShowPathInTextBox. The output folder
        ' becomes its directory with the trailing separator, for example "C:\Docs\a.pdf" gives
        ' LastIndexOf 7 and Substring(0, 8) = "C:\Docs\".
        If chkOutput.Checked Then

            If txtSPDF.Tag IsNot Nothing Then

                cmdOutput.Enabled = False
                txtOutput.Enabled = False

                rptPath = txtSPDF.Tag.ToString.Substring(0, txtSPDF.Tag.ToString.LastIndexOf(Path.DirectorySeparatorChar) + 1)

                ShowPathInTextBox(rptPath, txtOutput, True)

            Else
                cmdOutput.Enabled = True
                txtOutput.Enabled = True
                ' Unchecking here raises this handler again through the Else branch before the
                ' warning shows.
                chkOutput.Checked = False
                MessageBox.Show("Sorry, You didn't select the source file yet!", "Source File Not Selected!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Else
            cmdOutput.Enabled = True
            txtOutput.Enabled = True

        End If

    Catch x As Exception
        Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

    End Try
End Sub
#End Region

#Region " Show Path In Text Box "


Private Sub ShowPathInTextBox(ByVal fullPath As String, ByRef textBox As System.Windows.Forms.TextBox, Optional ByVal storeTag As Boolean = True)

    Try

        Dim strPath As String


        ' MeasureText with ModifyString rewrites the string it is given into the ellipsised form
        ' that fits the box width. Working on a separate copy keeps fullPath itself unchanged.
        strPath = String.Copy(fullPath)

        TextRenderer.MeasureText(strPath, textBox.Font, New Size(textBox.Width, 0), TextFormatFlags.PathEllipsis Or TextFormatFlags.ModifyString)

        textBox.Text = strPath

        ' Text may now be shortened, so the untouched full path is kept in Tag.
        ' chkOutput_CheckedChanged, cmdPAll_Click and LoadPdfFile read the path back from there.
        If storeTag Then
            textBox.Tag = fullPath
        End If

    Catch x As Exception
        Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

    End Try

End Sub
#End Region

#Region " Combo Box Change "


Private Sub cmbFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFormat.SelectedIndexChanged

    Try

        ' BMP and GIF share panBMP. JPG and PNG share panJPG, with the slider set up as JPEG
        ' quality 1–100 (default 75) or PNG compression 0–9 (default 5).
        Select Case cmbFormat.SelectedIndex
            Case 0
                panBMP.BringToFront()

            Case 1
                panJPG.BringToFront()
                lblJPNG.Text = "JPEG Quality:"

                ' Minimum and Maximum are set before Value so that the new Value lies inside the
                ' range. Lowering Maximum from 100 to 9 clamps an old JPEG value before 5 is
                ' assigned.
                barJPNG.Minimum = 1
                barJPNG.Maximum = 100
                barJPNG.Value = 75

            Case 2
                panBMP.BringToFront()

            Case 3
                panJPG.BringToFront()
                lblJPNG.Text = "PNG Compression:"

                barJPNG.Minimum = 0
                barJPNG.Maximum = 9
                barJPNG.Value = 5

            Case 4
                panTIFF.BringToFront()

        End Select


        ' PNG and TIF (index 3 and above) run a separate license check. A result equal to the
        ' second argument disables the start button and shows the demo text on it.
        If cmbFormat.SelectedIndex > 2 Then


            If LicenseValidator.ValidateLicense("Oh4E", "6veX", False) = "6veX" Then
                cmdStart.Enabled = False
                cmdStart.Text = "This image type is not available in DEMO"
            Else
                cmdStart.Enabled = True
                cmdStart.Text = "Start &Extraction"
            End If

        Else
            cmdStart.Enabled = True
            cmdStart.Text = "Start &Extraction"

        End If

    Catch x As Exception
        Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

    End Try

End Sub


Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
   
    Try

        ' Text and page-image each have their own option group; images and attachments (3 and 4)
        ' share grpOPTNot.
        Select Case cmbType.SelectedIndex
            Case 0
                grpOPTPage.BringToFront()
            Case 1
                grpOPTText.BringToFront()
            Case 2
                grpOPTImage.BringToFront()
            Case 3, 4
                grpOPTNot.BringToFront()
        End Select


        If cmbType.SelectedIndex > 2 Then

            If cmbType.SelectedIndex = 3 Then 'Images
                ' Images and attachments need the lists that LoadPdfFile fills. If the list is
                ' empty the selection falls back to index 0.
                If clbImage.Items.Count = 0 Then

                    MessageBox.Show("Sorry, the selected PDF file does not have any images!", "No Images Found!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    ' Setting index 0 raises this handler again, which shows the page groups and
                    ' enables start. Return then keeps this outer call from running the license
                    ' check below.
                    cmbType.SelectedIndex = 0
                    Return

                Else
                    grpImage.BringToFront()
                End If

            Else 'Attachments
                If clbAttachment.Items.Count = 0 Then
                    MessageBox.Show("Sorry, the selected PDF file does not have any attachments!", "No Attachments Found!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    cmbType.SelectedIndex = 0
                    Return

                Else
                    grpAttachMent.BringToFront()
                End If
            End If


            ' Same demo check pattern as for image formats: a result equal to the second argument
            ' disables extraction for these types.
            If LicenseValidator.ValidateLicense("sQ1J", "qX8t", False) = "qX8t" Then
                cmdStart.Enabled = False
                cmdStart.Text = "This extraction type is not available in DEMO"
            Else
                cmdStart.Enabled = True
                cmdStart.Text = "Start &Extraction"
            End If


        Else 'Pages
            grpPages.BringToFront()

            cmdStart.Enabled = True
            cmdStart.Text = "Start &Extraction"
        End If

    Catch x As Exception
        Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)
    End Try
End Sub
#End Region

#Region " INVERT ALL Button "

    ''' <summary>
    ''' Flips the check state of every attachment in the list.
    ''' </summary>
    Private Sub cmdAInverseSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAInverseSelection.Click
        Dim iTemp As Integer
        Try
            If clbAttachment.Items.Count = 0 Then Return

            For iTemp = 0 To clbAttachment.Items.Count - 1
                clbAttachment.SetItemChecked(iTemp, Not clbAttachment.GetItemChecked(iTemp))
            Next

            clbAttachment.Refresh()

        Catch x As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

        End Try
    End Sub
#End Region

#Region " Select All Button "

    Private Sub cmdPAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPAll.Click
        Dim iTemp As Integer

        Try

            ' The source must have been chosen first, since its full path is read from
            ' txtSPDF.Tag.
            If txtSPDF.Tag Is Nothing Then
                MessageBox.Show("Please select the source PDF file!", "Source File Not Selected!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SelectSourceButton.Focus()
                Return
            End If

            ' A _pageCount of -1 makes the click load the file instead of checking pages, so a
            ' second click is needed to check them.
            If _pageCount = -1 Then
                LoadPdfFile(txtSPDF.Tag.ToString)
                Return
            End If

            ' Page items are listed as "Page 1" to "Page N" in a 0-based list, so page iTemp sits
            ' at index iTemp - 1; for 3 pages that means indices 0, 1 and 2.
            For iTemp = 1 To _pageCount
                lstCPages.SetItemCheckState(iTemp - 1, CheckState.Checked)
            Next iTemp

            lstCPages.Refresh()
            cmdPNone.Enabled = True

        Catch x As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

        End Try

    End Sub

#End Region


#Region " Load PDF "


    ''' <summary>
    ''' Loads the PDF through the library, asks for a password when loading fails, then fills the
    ''' page, image and attachment lists, records the path and page count, and enables the
    ''' extraction controls. Every early return puts the controls back into the same disabled state
    ''' that MainForm_Load sets.
    ''' </summary>
    Private Sub LoadPdfFile(ByVal fileName As String)

        Dim i As Integer
        Dim r As Long
        Dim image_total As Integer
        Dim attachment_total As Integer

        Dim pWin As CustomFormInput
        Dim pdfLibrary As QPL_v1711.Library
        Dim rst As DialogResult
        Dim embeddedFileName As String 'Only name of File without location

        Try

        SelectSourceButton.Enabled = False
        SelectSourceButton.Text = "Working..."
        ' DoEvents lets the button repaint with "Working..." before the blocking load starts.
        My.Application.DoEvents()  'Refresh File List Before Processing!

        ' _password is handed to each prompt, so it is reset here, and on a retry it still holds
        ' the previous attempt.
        _password = ""
        clbImage.Items.Clear()
        clbAttachment.Items.Clear()

            pdfLibrary = New QPL_v1711.Library(If(AppSupport.IsDebugMode, "c:\Program Files\Foxit Quick PDF Library 17.11\DLL\DebenuPDFLibraryDLL1711.dll", _commonFilesPath & "\Velnevex Computer\Support\SP.dll"))


        pdfLibrary.UnlockKey("YOUR-LICENSE-KEY")

        r = pdfLibrary.LoadFromFile(fileName, "")

        ' Any zero return from LoadFromFile, whatever the cause, leads to the password prompt.
        If r = 0 Then
AskPassword:
            pWin = New CustomFormInput
            pWin.SetupInput("Selected PDF file is password protected! Please enter the password:", "Need Password to Open", _password, "*", "", False)
            rst = pWin.ShowDialog
            ' The typed text is read before Close and Dispose release the dialog.
            _password = pWin.txtInput.Text
            pWin.Close()
            pWin.Dispose()

            If rst = Windows.Forms.DialogResult.Cancel Then
                SelectSourceButton.Enabled = True
                SelectSourceButton.Text = "&Open"
                SetGroupEnabled(grpPages, False)
                SetGroupEnabled(grpOPTPage, False)
                cmdStart.Enabled = False
                lblType.Enabled = False
                cmbType.Enabled = False

                pdfLibrary = Nothing
                Return
            End If

            r = pdfLibrary.LoadFromFile(fileName, _password)

            If r = 0 Then
                If MessageBox.Show("Wrong password! would you like to try again?", "Wrong Password", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    SelectSourceButton.Enabled = True
                    SelectSourceButton.Text = "&Open"
                    SetGroupEnabled(grpPages, False)
                    SetGroupEnabled(grpOPTPage, False)
                    cmdStart.Enabled = False
                    lblType.Enabled = False
                    cmbType.Enabled = False

                    pdfLibrary = Nothing
                    Return
                Else
                    ' Each retry builds a fresh dialog. The loop ends only on a successful load,
                    ' Cancel, or No to another try.
                    GoTo AskPassword
                End If
            End If

        End If

            ' The page count is kept in _pageCount for cmdPAll_Click, and one list item is added
            ' for each page in page order.
            _pageCount = pdfLibrary.PageCount

        For i = 1 To pdfLibrary.PageCount() Step 1
            lstCPages.Items.Add("Page " & i.ToString)
        Next i


            ShowPathInTextBox(fileName, txtSPDF, True)

            'Images Calculation
            image_total = pdfLibrary.FindImages()
            If image_total > 0 Then
                ' Image IDs are fetched by 1-based index, up to the count that FindImages returns.
                For i = 1 To image_total Step 1
                    clbImage.Items.Add(pdfLibrary.GetImageID(i))
                Next i
            End If

            'Attachments Calculation
            attachment_total = pdfLibrary.EmbeddedFileCount

            If attachment_total <> 0 Then

                For i = 1 To attachment_total Step 1


                    'Only file name
                    embeddedFileName = pdfLibrary.GetEmbeddedFileStrProperty(i, 1)

                    'Does the embedded file name include the path? If so strip it out. Some PDF authoring tools include the path for the embedded file name.
                    If (embeddedFileName.IndexOf("\") <> -1) Then
                        embeddedFileName = embeddedFileName.Substring(embeddedFileName.LastIndexOf("\") + 1)
                    End If


                    clbAttachment.Items.Add(embeddedFileName)

                Next i

            End If


            pdfLibrary = Nothing

        ' The source path has just changed, so the output folder is derived again the same way as
        ' in chkOutput_CheckedChanged.
        If chkOutput.Checked Then

            If txtSPDF.Tag IsNot Nothing Then

                cmdOutput.Enabled = False
                ShowPathInTextBox(txtSPDF.Tag.ToString.Substring(0, txtSPDF.Tag.ToString.LastIndexOf(Path.DirectorySeparatorChar) + 1), txtOutput, True)

            Else
                cmdOutput.Enabled = True
                txtOutput.Enabled = True
                chkOutput.Checked = False
            End If

        End If


        ' Controls are enabled only after every step above has succeeded.
        SelectSourceButton.Enabled = True
        SelectSourceButton.Text = "&Open"
        SetGroupEnabled(grpPages, True)
        SetGroupEnabled(grpOPTPage, True)
        cmdStart.Enabled = True
        lblType.Enabled = True
        cmbType.Enabled = True
           
            Catch x As Exception
            ' On an exception only the Open button is restored; the other controls keep their
            ' previous state.
            SelectSourceButton.Enabled = True
            SelectSourceButton.Text = "&Open"
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

        End Try
    End Sub

#End Region

#Region " Attachment SELL All Button "


    ''' <summary>
    ''' Checks every attachment in the list.
    ''' </summary>
    Private Sub cmdASellAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdASellAll.Click
        Dim iTemp As Integer

        Try
            If clbAttachment.Items.Count = 0 Then Return

            For iTemp = 0 To clbAttachment.Items.Count - 1
                clbAttachment.SetItemChecked(iTemp, True)
            Next

            clbAttachment.Refresh()

        Catch x As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

        End Try

    End Sub
#End Region

#Region " Attachment SELL None Button "


    ''' <summary>
    ''' Unchecks every attachment in the list.
    ''' </summary>
    Private Sub cmdASellNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdASellNone.Click
        Dim iTemp As Integer

        Try
            If clbAttachment.Items.Count = 0 Then Return

            For iTemp = 0 To clbAttachment.Items.Count - 1
                clbAttachment.SetItemChecked(iTemp, False)
            Next

            clbAttachment.Refresh()

        Catch x As Exception
            Call AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod.Name & ")", x)

        End Try
    End Sub
#End Region

End Class
