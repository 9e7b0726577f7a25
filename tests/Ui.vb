Imports System.Reflection

''' <summary>
''' Answers the program's modal dialogs the way a user would, in the order given, and records each
''' one as "caption|text". A dialog with no answer left gets OK, so no test waits on a dialog.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly _answers As New Queue(Of KeyValuePair(Of DialogResult, String))
    Private ReadOnly _timer As New Timer With {.Interval = 50}

    Public Sub New()
        AddHandler _timer.Tick, AddressOf AnswerOpenDialogs
        _timer.Start()
    End Sub

    ''' <summary>Queues an answer; typed is entered into an input dialog first, or names the button to click.</summary>
    Public Function Answer(ByVal result As DialogResult, Optional ByVal typed As String = Nothing) As Dialogs
        _answers.Enqueue(New KeyValuePair(Of DialogResult, String)(result, typed))
        Return Me
    End Function

    Public Function Last() As String
        Return If(Seen.Count = 0, "", Seen(Seen.Count - 1))
    End Function

    Private Sub AnswerOpenDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
            Dim answer As New KeyValuePair(Of DialogResult, String)(DialogResult.OK, Nothing)
            If _answers.Count > 0 Then answer = _answers.Dequeue()
            Dim input As CustomFormInput = TryCast(dialog, CustomFormInput)
            If input IsNot Nothing Then
                Seen.Add(dialog.Text & "|" & input.lblPrompt.Text & "|" & input.txtInput.PasswordChar)
                If answer.Value IsNot Nothing Then input.txtInput.Text = answer.Value
            ElseIf TypeOf dialog Is PreviewForm Then
                Dim shown As Drawing.Image = DirectCast(dialog, PreviewForm).picPDF.Image
                Seen.Add(dialog.Text & "|" & If(shown Is Nothing, "no image", shown.Width & "x" & shown.Height))
            ElseIf TypeOf dialog Is CustomFormMSG Then
                Seen.Add(dialog.Text & "|" & DirectCast(dialog, CustomFormMSG).lblMessage.Text)
                If answer.Value IsNot Nothing Then
                    dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = answer.Value).PerformClick()
                    Continue For
                End If
            Else
                Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(dialog.Text & "|" & If(text Is Nothing, "", CStr(text.GetValue(dialog))))
            End If
            dialog.DialogResult = answer.Key
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class

''' <summary>The program as its start and installer set it up, and its private steps.</summary>
Friend Module Program
    Public ReadOnly CommonData As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Velnevex Computer", "S-Ultra PDF Extractor")
    Public ReadOnly BinFolder As String = Path.GetDirectoryName(GetType(Program).Assembly.Location)

    ''' <summary>
    ''' Installs what the installer would (Config-All.xdta when absent, the image converter and its
    ''' settings under Common Files), then shows the main window.
    ''' </summary>
    Public Function OpenMainForm() As MainForm
        Dim converterFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles) & "/Velnevex Computer/System"
        Directory.CreateDirectory(converterFolder)
        For Each installed As String In {"SI.dll", "i_view32.ini"}
            File.Copy(Path.Combine(BinFolder, installed), Path.Combine(converterFolder, installed), True)
        Next
        Directory.CreateDirectory(CommonData)
        If Not File.Exists(Path.Combine(CommonData, "Config-All.xdta")) Then
            File.Copy(Path.Combine(BinFolder, "Config-All.xdta"), Path.Combine(CommonData, "Config-All.xdta"))
        End If
        Dim form As New MainForm()
        form.Show()
        Return form
    End Function

    ''' <summary>The main window with the PDF dropped on it, the output folder chosen and the pages checked.</summary>
    Public Function OpenMainForm(ByVal pdf As String, ByVal output As String, ParamArray checkedPages As Integer()) As MainForm
        Dim form As MainForm = OpenMainForm()
        Drop(form, pdf)
        form.txtOutput.Tag = output
        For Each page As Integer In checkedPages
            form.lstCPages.SetItemChecked(page - 1, True)
        Next
        Return form
    End Function

    ''' <summary>Drops the file on the source box, as a user drags it there.</summary>
    Public Sub Drop(ByVal form As MainForm, ByVal fileName As String)
        Dim data As New DataObject(DataFormats.FileDrop, New String() {fileName})
        CallPrivate(form, "HandleFileDrop", form.txtSPDF, New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
    End Sub

    ''' <summary>
    ''' Runs the chosen extraction as cmdStart_Click does past its checks: a library instance, the
    ''' source loaded (types 1-4) with the password given when it was opened, then the extraction.
    ''' </summary>
    Public Sub Extract(ByVal form As MainForm, ByVal outputFolder As String)
        Dim password As String = CStr(GetType(MainForm).GetField("_password", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form))
        Dim library As New QPL_v1711.Library("")
        library.UnlockKey("")
        Dim type As Integer = form.cmbType.SelectedIndex
        If type <> 0 Then
            Assert.Equal(1, library.LoadFromFile(form.txtSPDF.Tag.ToString(), password))
            If library.EncryptionStatus() <> 0 Then library.Decrypt()
        End If
        Dim name As String = {"ExtractPages", "ExtractPagesToText", "ExtractPagesAsImages", "ExtractEmbeddedImages", "ExportAttachments"}(type)
        If type = 0 Then
            CallPrivate(form, name, library, password, outputFolder)
        Else
            CallPrivate(form, name, library, outputFolder)
        End If
    End Sub

    Public Function LogText() As String
        Dim log As String = AppSupport.UserDataPath & "\Log.txt"
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Module
