''' <summary>
''' Fills the registration form, clicks Activate and reads the last dialog raised. The first test
''' covers the input checks. The second starts a local licence server script on port 8080 in test
''' mode, and expects a refused activation to be reported, logged and kept out of the settings file.
''' Finally resets test mode and stops the server even when an assertion fails.
''' </summary>
Public Class RegistrationTests
    Private Shared Function Register(ByVal dialogs As Dialogs, ByVal email As String, ByVal password As String) As String
        Using form As New RegForm()
            form.Show()
            form.txtEmail.Text = email
            form.txtPass.Text = password
            form.cmdActivate.PerformClick()
            ' The Activate button must be enabled again once an attempt ends, whatever its
            ' outcome.
            Assert.True(form.cmdActivate.Enabled)
            Return dialogs.Last()
        End Using
    End Function

    <Fact>
    Public Sub TheFormChecksTheEmailAndThePassword()
        Using dialogs As New Dialogs(), main As MainForm = OpenMainForm()
            Assert.StartsWith("Required Information Missing!|", Register(dialogs, " ", "secret1"))
            Assert.StartsWith("Invalid E-mail Address!|", Register(dialogs, "user.example", "secret1"))
            Assert.StartsWith("Invalid E-mail Address!|", Register(dialogs, "user@example", "secret1"))
            Assert.Equal("Password Missing!|Sorry, Please enter the Account Password first!", Register(dialogs, "user@example.com", "  "))
            ' Lengths 5 and 25 fall just outside the accepted 6 to 24 characters.
            For Each wrongLength As String In {"12345", New String("x"c, 25)}
                Assert.Equal("Password Missing!|Sorry, Please enter valid password! Password length is 6-24 characters.", Register(dialogs, "user@example.com", wrongLength))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheServerRefusesTheActivationAndNothingIsStored()
        Dim server As Process = Process.Start(New ProcessStartInfo("python3", """" & Path.Combine(BinFolder, "licence_server.py") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            WaitForPort(8080)
            PdfExtractor.My.Settings("IsTestMode") = True
            Using dialogs As New Dialogs(), main As MainForm = OpenMainForm()
                ' Only log text appended after this point is searched, so entries from earlier
                ' runs can't satisfy the check.
                Dim logged As Integer = LogText().Length
                Assert.StartsWith("Unexpected Error Occurred|", Register(dialogs, "user@example.com", "secret1"))
                Assert.Contains("[System] Activation: Refused", LogText().Substring(logged))
                Assert.DoesNotContain("aData", File.ReadAllText(Path.Combine(CommonData, "Config-All.xdta")))
                Assert.Equal("BhSD", LicenseValidator.ValidateLicense("tP4e", "BhSD"))
            End Using
            ' The server is stopped before its output is read, so ReadLine returns what it printed
            ' instead of waiting for more.
            server.Kill()
            Assert.Equal("POST /DW/Vendor-New/wwEnc.php Data appID", server.StandardOutput.ReadLine())
        Finally
            PdfExtractor.My.Settings("IsTestMode") = False
            If Not server.HasExited Then server.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Polls for about 5 seconds: up to 50 connection attempts 100 ms apart, and each successful
    ''' connection is closed at once.
    ''' </summary>
    Private Shared Sub WaitForPort(ByVal port As Integer)
        For attempt As Integer = 1 To 50
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("the licence server stand-in did not start")
    End Sub
End Class
