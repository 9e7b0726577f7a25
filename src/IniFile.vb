Imports System.IO

''' <summary>
''' An INI-style file ([Section] lines and Key=Value lines), kept line by line so that a save
''' changes only the keys written.
''' </summary>
Public Class IniFile
    ''' <summary>
    ''' Holds every line of the loaded file, blank and unknown lines included, so Save writes back
    ''' what was not changed.
    ''' </summary>
    Private ReadOnly _lines As New List(Of String)

    ''' <summary>
    ''' Reads the file; a missing file reads as empty. keepExisting False drops what was loaded before.
    ''' </summary>
    Public Sub Load(ByVal fileName As String, ByVal keepExisting As Boolean)
        ' With keepExisting True the file's lines go after those already held, and lookups then
        ' find the first matching section.
        If Not keepExisting Then
            _lines.Clear()
        End If
        If File.Exists(fileName) Then
            _lines.AddRange(File.ReadAllLines(fileName))
        End If
    End Sub

    Public Function ReadValue(ByVal section As String, ByVal key As String) As String
        Dim index As Integer = FindKey(section, key)
        If index < 0 Then
            Return ""
        End If
        ' The value is everything after the first "=", trimmed, so "Path = a=b" reads as "a=b".
        Return _lines(index).Substring(_lines(index).IndexOf("=") + 1).Trim()
    End Function

    Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim index As Integer = FindKey(section, key)
        If index >= 0 Then
            ' The line is rewritten with the caller's key spelling and no spaces around "=".
            _lines(index) = key & "=" & value
            Return
        End If
        index = FindSection(section)
        If index < 0 Then
            ' A missing section is appended at the end with its one key.
            _lines.Add("[" & section & "]")
            _lines.Add(key & "=" & value)
        Else
            ' A new key goes straight below the section header, ahead of the section's existing
            ' keys.
            _lines.Insert(index + 1, key & "=" & value)
        End If
    End Sub

    Public Sub Save(ByVal fileName As String)
        File.WriteAllLines(fileName, _lines.ToArray())
    End Sub

    Private Function FindSection(ByVal section As String) As Integer
        For index As Integer = 0 To _lines.Count - 1
            ' Headers match ignoring case and surrounding spaces, so "[system]" matches section
            ' "System".
            If String.Equals(_lines(index).Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase) Then
                Return index
            End If
        Next
        Return -1
    End Function

    Private Function FindKey(ByVal section As String, ByVal key As String) As Integer
        Dim start As Integer = FindSection(section)
        If start < 0 Then
            Return -1
        End If
        For index As Integer = start + 1 To _lines.Count - 1
            Dim line As String = _lines(index).Trim()
            ' The next header ends the section, so keys of later sections are never matched.
            If line.StartsWith("[") Then
                Exit For
            End If
            Dim equalsAt As Integer = line.IndexOf("=")
            ' equalsAt > 0 skips lines without "=" or starting with it; the first matching key
            ' wins.
            If equalsAt > 0 AndAlso String.Equals(line.Substring(0, equalsAt).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                Return index
            End If
        Next
        Return -1
    End Function
End Class
