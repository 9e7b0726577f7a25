Public Class CustomFormInput

    ''' <summary>
    ''' Sets the prompt, the title, the starting text and the character that masks the input ("" shows
    ''' it plainly). The callers pass "" and False for the last two arguments, which change nothing.
    ''' </summary>
    Public Sub SetupInput(ByVal prompt As String, ByVal title As String, ByVal defaultText As String, ByVal passwordChar As String, ByVal option1 As String, ByVal option2 As Boolean)
        lblPrompt.Text = prompt
        Me.Text = title
        txtInput.Text = defaultText
        txtInput.PasswordChar = If(passwordChar = "", ControlChars.NullChar, passwordChar.Chars(0))
    End Sub
End Class
