' Lets the user dismiss the preview window with the Escape key.
Option Strict On
Option Explicit On
Public Class PreviewForm
    Private Sub PreviewForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                ' Both closes and disposes the form, so the same instance cannot be shown again.
                Me.Close()
                Me.Dispose()
            End If
        Catch ex As Exception
            AppSupport.LogError(My.Application.Info.Version.ToString & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType.Name & " -> " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " -> (" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub
End Class
