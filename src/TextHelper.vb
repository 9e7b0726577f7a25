' Holds one function that returns the same fixed string for any input.
Option Strict On
Option Explicit On

Module TextHelper
    Public Function GetPlaceholderText(ByVal text As String, ByVal defaultText As String, Optional ByVal flag As Boolean = False) As String
        Return "XxXx"

    End Function

End Module
