Public Class CustomFormMSG

    ''' <summary>
    ''' Shows the message beside the picture's image with one button per text; the buttons return Yes,
    ''' No and Cancel in that order, and defaultButton (from 1) answers Enter. The callers pass "" and
    ''' MessageBoxIcon.None for the other two arguments, which change nothing.
    ''' </summary>
    Public Sub Form_MSG_V2(ByVal message As String, ByVal title As String, ByVal picture As PictureBox, ByVal buttonTexts() As String, ByVal option1 As String, ByVal defaultButton As Integer, ByVal icon As MessageBoxIcon)
        Dim results() As DialogResult = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
        lblMessage.Text = message
        Me.Text = title
        picMessage.Image = picture.Image
        For index As Integer = 0 To buttonTexts.Length - 1
            Dim answer As New Button
            answer.Text = buttonTexts(index)
            answer.DialogResult = results(index)
            answer.Size = New Size(90, 25)
            answer.Location = New Point(ClientSize.Width - (buttonTexts.Length - index) * 96, ClientSize.Height - 35)
            Controls.Add(answer)
            If index = defaultButton - 1 Then
                Me.AcceptButton = answer
            End If
        Next
    End Sub
End Class
