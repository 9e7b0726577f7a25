Imports System.IO
Imports System.Text

''' <summary>
''' Paths, settings, configuration files and logging shared by the forms.
''' </summary>
Friend Module AppSupport

    Public Enum ConfigAccess
        Read = 1
        Write = 2
    End Enum

    ' Handed to the Chilkat components, which check nothing with it.
    Public Const ChilkatUnlockCode As String = "YOUR-CHILKAT-UNLOCK-CODE"

    ' Set by MainForm_Load: the application folder, the all-users data folder and the user's data folder.
    Public AppPath As String = ""
    Public CommonDataPath As String = ""
    Public UserDataPath As String = ""
    Public ReadOnly TempFolder As String = Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar)
    Public DateFormat As String = "yyyyMMddHHmmss"
    Public IsDebugMode As Boolean
    Public CryptoKey As String = ""

    ''' <summary>
    ''' True sends the licence requests to the server on this machine (the IsTestMode application setting).
    ''' </summary>
    Public ReadOnly Property IsTestMode As Boolean
        Get
            Return My.Settings.IsTestMode
        End Get
    End Property

    ''' <summary>
    ''' Reads a key of an INI-style file ("" when missing) or writes it. The callers always pass
    ''' False, False, "", "" for the last four arguments, which change nothing.
    ''' </summary>
    Public Function AccessConfig(ByVal access As ConfigAccess, ByVal section As String, ByVal key As String, ByVal fileName As String, ByVal value As String, ByVal option1 As Boolean, ByVal option2 As Boolean, ByVal option3 As String, ByVal option4 As String) As String
        Dim config As New IniFile()
        config.Load(fileName, False)
        If access = ConfigAccess.Read Then
            Return config.ReadValue(section, key)
        End If
        config.WriteValue(section, key, value)
        config.Save(fileName)
        Return value
    End Function

    ''' <summary>
    ''' Mode 1 encodes a stored value, mode 2 decodes it (base64 of UTF-8).
    ''' </summary>
    Public Function EncodeText(ByVal text As String, ByVal mode As Integer) As String
        If String.IsNullOrEmpty(text) Then
            Return ""
        End If
        If mode = 1 Then
            Return Convert.ToBase64String(Encoding.UTF8.GetBytes(text))
        End If
        Return Encoding.UTF8.GetString(Convert.FromBase64String(text))
    End Function

    Public Function ContainsUnicode(ByVal text As String) As Boolean
        For Each c As Char In text
            If AscW(c) > 127 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Writes the text file as UTF-8. The callers always pass False, False for the last two arguments.
    ''' </summary>
    Public Sub WriteTextFile(ByVal fileName As String, ByVal text As String, ByVal option1 As Boolean, ByVal option2 As Boolean)
        File.WriteAllText(fileName, text)
    End Sub

    Public Sub LogError(ByVal message As String, ByVal ex As Exception)
        AppendLog(message & Environment.NewLine & ex.ToString())
    End Sub

    Public Sub LogIssue(ByVal section As String, ByVal key As String, ByVal text As String)
        AppendLog("[" & section & "] " & key & ": " & text)
    End Sub

    Private Sub AppendLog(ByVal entry As String)
        Try
            File.AppendAllText(UserDataPath & "\Log.txt", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & entry & Environment.NewLine)
        Catch
        End Try
    End Sub

End Module
