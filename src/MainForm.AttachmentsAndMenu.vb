' Handles the main form's attachment export, its registration reminder, its menu commands and PDF
' drag-and-drop onto the source box. ExportAttachments takes the list items the user ticked in
' clbAttachment, writes the matching embedded files into a folder and, when the CSV option is on,
' appends one row per saved file to a log kept in the output folder. ShowRegistrationReminder
' keeps a start date and an on/off flag in the shared config file, and these decide when the share
' dialog appears again. Each handler catches its own exceptions and passes them to
' AppSupport.LogError, so a failure is logged rather than raised to the caller.
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Imports System.Management
Imports System.Security.Cryptography
Imports QPL_v1711



Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The loop maps ticked list row i-1 to embedded file i, so clbAttachment must list the
    ''' attachments in the document's order, starting from the first. extractedFolder is joined to
    ''' the file name with no separator added, so it must already end with one.
    ''' </summary>
    Private Sub ExportAttachments(ByRef doc As QPL_v1711.Library, ByVal extractedFolder As String)
        Try
            Dim chilkatCSV As Chilkat.Csv = Nothing
            Dim rowIndex As Integer

            doc.EmbeddedFileCount()
            ' The log object exists only when the box is ticked. The later SetCell and SaveFile2
            ' calls check the box again, so they only run once the object has been created.
            If _csvLogCheckBox.Checked = True Then
                chilkatCSV = New Chilkat.Csv
                chilkatCSV.HasColumnNames = True
                If System.IO.File.Exists(txtOutput.Tag.ToString & "\" & "PDF Attachments.csv") Then
                    chilkatCSV.LoadFile2(txtOutput.Tag.ToString & "\" & "PDF Attachments.csv", "utf-8")
                    ' Appends after the rows already in the log. With 3 data rows, rowIndex
                    ' becomes 2 and the next entry goes to row 3.
                    rowIndex = chilkatCSV.NumRows - 1
                Else
                    ' A new log starts at -1, so the first saved attachment is written to row 0,
                    ' directly under the header.
                    chilkatCSV.SetColumnName(0, "Source PDF Name")
                    chilkatCSV.SetColumnName(1, "Extracted Attachment (File Name)")
                    chilkatCSV.SetColumnName(2, "Date/Time")
                    rowIndex = -1
                End If
            End If

            For i As Integer = 1 To clbAttachment.Items.Count
                If clbAttachment.GetItemChecked(i - 1) = True Then
                    Dim fileName As String = doc.GetEmbeddedFileStrProperty(i, 1)
                    ' Keeps only the text after the last backslash, slash or colon. For example,
                    ' an embedded name of "C:\docs\a.txt" becomes "a.txt", so the output cannot
                    ' land outside extractedFolder.
                    Dim separatorIndex As Integer = fileName.LastIndexOfAny(New Char() {"\"c, "/"c, ":"c})
                    If separatorIndex <> -1 Then
                        fileName = fileName.Substring(separatorIndex + 1)
                    End If
                    ' Skips names that are blank or made only of dots and spaces, such as "..",
                    ' because they would point at the folder itself or at its parent.
                    If fileName.Trim() = "" OrElse fileName.Trim().Trim("."c) = "" Then
                        Continue For
                    End If
                    Dim exportPath As String = extractedFolder & fileName
                    Dim attachResult As Integer = doc.GetEmbeddedFileContentToFile(i, exportPath)

                    ' A return value of 1 counts as success. Only attachments that were actually
                    ' written get a log row, and each gets the source PDF, the full output path
                    ' and the current time.
                    If attachResult = 1 AndAlso _csvLogCheckBox.Checked = True Then
                        rowIndex = rowIndex + 1
                        chilkatCSV.SetCell(rowIndex, 0, txtSPDF.Tag.ToString)
                        chilkatCSV.SetCell(rowIndex, 1, exportPath)
                        chilkatCSV.SetCell(rowIndex, 2, System.DateTime.Now.ToString)
                    End If

                End If
            Next

            ' The whole CSV, old rows plus new ones, is written back to the same file in UTF-8.
            If _csvLogCheckBox.Checked Then
                chilkatCSV.SaveFile2(txtOutput.Tag.ToString & "\" & "PDF Attachments.csv", "utf-8")
                chilkatCSV = Nothing
            End If
        Catch ex As Exception
            ' The logged context holds the app version, the class, this method and the calling
            ' method, which is read from stack frame 1.
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Runs only when the window title shows a registered copy. It stores its state in the config
    ''' file as an encoded date (pData1) and an encoded flag (pData2).
    ''' </summary>
    Private Sub ShowRegistrationReminder()
        Try
            Dim showFlag As Integer
            Dim savedDate As String

            If Me.Text.IndexOf(" (Registered") = -1 Then
                Exit Sub
            End If
            savedDate = AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "pData1", AppSupport.CommonDataPath & "\" & "Config-All.xdta", "", False, False, "", "")
            ' On the first run no date is stored yet. It records the current time and turns the
            ' flag on, so nothing is shown until at least seven days later.
            If savedDate = "" Then
                AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData1", AppSupport.CommonDataPath & "\" & "Config-All.xdta", AppSupport.EncodeText(System.DateTime.Now.ToString, 1), False, False, "", "")
                AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData2", AppSupport.CommonDataPath & "\" & "Config-All.xdta", AppSupport.EncodeText("1", 1), False, False, "", "")
                Exit Sub
            End If

            ' Mode 2 turns the stored value back into plain text that CDate can parse, reversing
            ' the mode 1 used when writing.
            savedDate = AppSupport.EncodeText(savedDate, 2)

            ' Whole days only. A date saved 6 days and 23 hours ago still gives 6, so the method
            ' exits.
            If System.DateTime.Now.Subtract(CDate(savedDate)).Days < 7 Then
                Exit Sub
            End If
            showFlag = CInt(AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "pData2", AppSupport.CommonDataPath & "\" & "Config-All.xdta", "", False, False, "", ""), 2)) ' Read

            ' A flag of 0 means the user has already shared or declined, and the dialog is never
            ' shown again.
            If showFlag = 0 Then
                Exit Sub
            End If

            Dim strMSG As String = "Greetings From Bluefield Software." & System.Environment.NewLine & _
                                   "Thanks a lot as you are using registered version. It's been quite some time passed since you registered and we hope you are satisfied with our software?" & System.Environment.NewLine
            Dim strMSG_C As String = "Thanks in advance from" & System.Environment.NewLine & "All Departments" & System.Environment.NewLine & "BLUEFIELD SOFTWARE"
            Dim strMSG_B As String = "So, we request you to share a positive review about our website/service on your Facebook profile. Your few seconds co-operation will help us a lot in return and we will be very pleased." & System.Environment.NewLine & System.Environment.NewLine

            ' The dialog is built from three message parts joined in order and offers three
            ' buttons. Its result picks one of the branches below.
            Dim customMSG = New CustomFormMSG
            customMSG.Form_MSG_V2(strMSG & strMSG_B & strMSG_C, "Please share and help others!", picFB, New String() {"Share", "Later", "Never"}, "", 1, MessageBoxIcon.None)
            Dim MSG_R As DialogResult = customMSG.ShowDialog
            customMSG.Close()
            customMSG.Dispose()
            Select Case MSG_R
                ' Cancel and Yes both turn the flag off for good. No only resets the date, so the
                ' reminder comes back seven days later.
                Case Windows.Forms.DialogResult.Cancel
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData1", AppSupport.CommonDataPath & "\" & "Config-All.xdta", AppSupport.EncodeText(System.DateTime.Now.ToString, 1), False, False, "", "")
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData2", AppSupport.CommonDataPath & "\" & "Config-All.xdta", AppSupport.EncodeText("0", 1), False, False, "", "")
                Case Windows.Forms.DialogResult.Yes

                    ' Opens the share page in the default browser before saving the date and
                    ' turning the flag off.
                    System.Diagnostics.Process.Start("https://www.bluefield.example/share.php?type=fb")
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData1", AppSupport.CommonDataPath & "\" & "Config-All.xdta", AppSupport.EncodeText(System.DateTime.Now.ToString, 1), False, False, "", "")
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData2", AppSupport.CommonDataPath & "\" & "Config-All.xdta", AppSupport.EncodeText("0", 1), False, False, "", "")


                Case Windows.Forms.DialogResult.No
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData1", AppSupport.CommonDataPath & "\" & "Config-All.xdta", AppSupport.EncodeText(System.DateTime.Now.ToString, 1), False, False, "", "")
            End Select

        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Has the standard event-handler signature but no Handles clause. Its only job is to enable
    ''' cmdPInverse.
    ''' </summary>
    Private Sub EnablePInverseButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            cmdPInverse.Enabled = True

        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        Try
            ' Uses the My.Forms default instance. After Dispose, the next access to
            ' My.Forms.AboutForm makes a fresh form, so the dialog can be opened again.
            With My.Forms.AboutForm
                .ShowDialog()
                .Close()
                .Dispose()
            End With

        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try


    End Sub

    Private Sub PurchaseMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseMenuItem.Click
        Try
            System.Diagnostics.Process.Start("https://www.bluefield.example/sign-in.php")
        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Try
            Me.Close()
        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub

    Private Sub HelpMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenuItem.Click
        Try
            ' Opens Help.pdf from the application folder with whatever program the system
            ' associates with PDF files.
            System.Diagnostics.Process.Start(AppSupport.AppPath & "\" & "Help.pdf")
        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub

    Private Sub RegistrationMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegistrationMenuItem.Click
        Try
            ' Each click creates a new registration form and disposes it once the modal dialog
            ' closes.
            Dim RegForm As New RegForm
            With RegForm
                .ShowDialog()
                .Close()
                .Dispose()
            End With
            RegForm = Nothing
        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub

    Private Sub TutorialMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TutorialMenuItem.Click
        Try

            ' Builds a page name from the application title. For example, "Tool+ Pro" becomes
            ' "Tool+-Pro", then "Tool-Pro", then "tool-pro".
            Dim strTemp As String = My.Application.Info.Title
            strTemp = strTemp.Replace(" ", "-")
            strTemp = strTemp.Replace("+", "")
            strTemp = strTemp.ToLower
            System.Diagnostics.Process.Start("https://www.bluefield.example/" & strTemp & ".php?type=video")
        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub

    Private Sub UpdatesMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdatesMenuItem.Click
        Try
            ' Uses the same title-to-page-name steps as the tutorial command, but asks for the
            ' updates page.
            Dim strTemp As String = My.Application.Info.Title
            strTemp = strTemp.Replace(" ", "-")
            strTemp = strTemp.Replace("+", "")
            strTemp = strTemp.ToLower
            System.Diagnostics.Process.Start("https://www.bluefield.example/" & strTemp & ".php?type=updates")
        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub


    Private Sub HandleFileDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSPDF.DragDrop
        Try

            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                Dim files As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
                ' Only the first dropped file is used. The extension check ignores case, so ".PDF"
                ' also passes.
                If (System.IO.Path.GetExtension(files(0)).ToLower = ".pdf") Then

                    ' The previous document's page list is cleared before the new file is loaded.
                    lstCPages.Items.Clear()
                    LoadPdfFile(files(0))

                Else
                    MessageBox.Show("Only PDF file can be dropped here.", "Wrong File Format!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                files = Nothing
            End If
        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub
    Private Sub HandleFileDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtSPDF.DragEnter

        Try

            ' Accepts any file drop at this stage. The PDF check happens only in HandleFileDrop.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.All
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match, so "-UI" or " -ui" return False.
    ''' </summary>
    Private Shared Function IsUiArgument(ByVal argument As String) As Boolean
        Return argument = "-ui"
    End Function

End Class
