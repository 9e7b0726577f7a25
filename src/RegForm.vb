''' <summary>
''' Handles product activation: the form checks the entered account email and password, sends them
''' with the application name and hardware details to the activation server, and checks the reply
''' before saving the account locally. Request values and keys come from the System section of
''' Config-All.xdta under CommonDataPath, and the saved account is written back to that same file.
''' On load, the form fills its fields from that file, so a previously saved account reappears. Only
''' a reply that decrypts and matches the client's own data is stored, after which the application
''' exits so it can restart.
''' </summary>
Public Class RegForm

    Private Sub cmdActivate_Click(sender As Object, e As EventArgs) Handles cmdActivate.Click
        Try
            ' The trimmed, space-free value is written back into the box, so the user sees the
            ' exact email that will be sent and later compared.
            txtEmail.Text = txtEmail.Text.Trim()
            txtEmail.Text = txtEmail.Text.Replace(" ", "")
            If (txtEmail.Text = "") Then
                MessageBox.Show("Sorry, Please fill the Account Email Address field first!", "Required Information Missing!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmail.Focus()
                Exit Sub
            End If

            ' The "@" and "." checks are independent and ignore position. For example, "a.b" fails
            ' here, "user@host" fails at the next check, and "@." passes both.
            If (txtEmail.Text.IndexOf("@") < 0) Then
                Dim sErr1 As String = String.Format("Please provide a valid email address!{0}{0}Example:{0}support@pdftools.example", Environment.NewLine)
                MessageBox.Show(sErr1, "Invalid E-mail Address!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmail.Focus()
                Exit Sub
            End If

            If (txtEmail.Text.IndexOf(".") < 0) Then
                Dim sErr1 As String = String.Format("Please provide a valid email address!{0}{0}Example:{0}support@pdftools.example", Environment.NewLine)
                MessageBox.Show(sErr1, "Invalid E-mail Address!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmail.Focus()
                Exit Sub
            End If

            txtPass.Text = txtPass.Text.Trim()
            If (txtPass.Text = "") Then
                MessageBox.Show("Sorry, Please enter the Account Password first!", "Password Missing!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPass.Focus()
                Exit Sub
            End If

            ' The length is checked after trimming, so surrounding spaces don't count. Inner
            ' spaces are kept, unlike the email's.
            If (txtPass.Text.Length < 6 Or txtPass.Text.Length > 24) Then
                MessageBox.Show("Sorry, Please enter valid password! Password length is 6-24 characters.", "Password Missing!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPass.Focus()
                Exit Sub
            End If

            ' The forced repaint shows the disabled "Please wait..." state before the server call
            ' blocks the UI thread.
            cmdActivate.Text = "Please wait..."
            cmdActivate.Enabled = False
            cmdActivate.Refresh()

            ' With major version 2 and minor version 7, this yields the title followed by "
            ' V2.07", because the minor part is always padded to two digits.
            Dim sAppName As String = My.Application.Info.Title & " V" & CStr(My.Application.Info.Version.Major) & "." & My.Application.Info.Version.Minor.ToString("00")

            ' sData1 is used raw, both as a server argument and for its first two characters. The
            ' other three values pass through EncodeText mode 2 first, because they serve as AES
            ' keys: sData2 for the request, sData4 for the reply envelope and sData3 for the
            ' activation payload.
            Dim sData1 As String = AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "sData1", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", "")
            Dim sData2 As String = AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "sData2", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2)
            Dim sData3 As String = AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "sData3", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2)
            Dim sData4 As String = AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "sData4", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2)

            ' Fields are joined with "<SP>" in this order: email, password, app name, hardware.
            ' The reply is checked against a different order further down.
            Dim sPostData As String = txtEmail.Text.Trim() & "<SP>" & txtPass.Text.Trim() & "<SP>" & sAppName & "<SP>" & _
            LicenseValidator.GetHardwareInfo()

            ' The encrypted text is wrapped between the first and second characters of sData1, so
            ' sData1 needs at least two characters or the Catch block is reached.
            sPostData = sData1.Substring(0, 1) & LicenseValidator.AesTransform(sPostData, True, sData2) & sData1.Substring(1, 1)
            sPostData = AppSupport.EncodeText(sPostData, 1)

            Dim sRespo As String = LicenseValidator.SendServerRequest(sData1, sPostData, "Activate", sData1, sData4)

            ' A reply of "1" is treated as a lost connection. Control falls through to EndExit,
            ' which re-enables the button for another try.
            If (sRespo = "1") Then
                MessageBox.Show(String.Format("Sorry, you are not connected to the internet, so that we can not complete your activation process!!{0}{0}If you think this is not your end issue then please contact us!", Environment.NewLine), "Activation Failed!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (sRespo IsNot Nothing AndAlso sRespo.Length <> 0 AndAlso sRespo.Substring(0, 1) = "{" AndAlso sRespo.Substring(sRespo.Length - 1, 1) = "}") Then
                Dim sJson As New Chilkat.JsonObject
                sJson.Load(sRespo)
                Dim sResponse As String = sJson.StringOf("Response")
                sJson.Dispose()
                sJson = Nothing
                ' The "Response" field is decoded with mode 2 and then decrypted with sData4 to
                ' give a second JSON object.
                sResponse = AppSupport.EncodeText(sResponse, 2)
                sResponse = LicenseValidator.AesTransform(sResponse, False, sData4)
                sJson = New Chilkat.JsonObject
                sJson.Load(sResponse)
                If (sJson.StringOf("Status") = "Error") Then
                    MessageBox.Show(sJson.ObjectOf("ErrorData").StringOf("FriendlyMSG"), "Server Return An Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    sJson.Dispose()
                    sJson = Nothing
                    ' The jump skips the success and mismatch branches but still restores the
                    ' button.
                    GoTo EndExit
                End If

                ' ActivationData is decrypted with sData3, a different key from the outer
                ' envelope.
                Dim sPayload1 As String = sJson.StringOf("ActivationData")
                sPayload1 = AppSupport.EncodeText(sPayload1, 2)
                sPayload1 = LicenseValidator.AesTransform(sPayload1, False, sData3)

                ' The expected payload order is app name, hardware, email, password, with "<SP>"
                ' separators. It must match the decrypted payload exactly, character for
                ' character.
                Dim sCurrent As String = sAppName & "<SP>" & LicenseValidator.GetHardwareInfo() & "<SP>" & txtEmail.Text.Trim() & "<SP>" & txtPass.Text.Trim()
                If (sCurrent = sPayload1) Then
                    ' The email is stored as plain text and the password through mode 1.
                    ' ActivationData is stored exactly as received, still encrypted. aData4 and
                    ' aData5 both receive the same current UTC time, and aData6 receives the
                    ' server's PaymentDate.
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "aData1", AppSupport.CommonDataPath & "\Config-All.xdta", txtEmail.Text.Trim(), False, False, "", "")
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "aData2", AppSupport.CommonDataPath & "\Config-All.xdta", AppSupport.EncodeText(txtPass.Text.Trim(), 1), False, False, "", "")
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "aData3", AppSupport.CommonDataPath & "\Config-All.xdta", sJson.StringOf("ActivationData"), False, False, "", "")
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "aData4", AppSupport.CommonDataPath & "\Config-All.xdta", AppSupport.EncodeText(DateTime.UtcNow.ToString(AppSupport.DateFormat), 1), False, False, "", "")
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "aData5", AppSupport.CommonDataPath & "\Config-All.xdta", AppSupport.EncodeText(DateTime.UtcNow.ToString(AppSupport.DateFormat), 1), False, False, "", "")
                    AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "aData6", AppSupport.CommonDataPath & "\Config-All.xdta", AppSupport.EncodeText(sJson.StringOf("PaymentDate"), 1), False, False, "", "")
                    sJson.Dispose()
                    sJson = Nothing

                    MessageBox.Show("Thanks For You Kindness As You Try Our Software! Please restart our software!!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Application.Exit()
                    Exit Sub
                Else
                    sJson.Dispose()
                    sJson = Nothing
                    MessageBox.Show("Sorry, Server and client data not matched! Please contact us.", "Something Looks Wary!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A mismatch also ends the application, without storing anything.
                    Application.Exit()
                    Exit Sub
                End If
            Else
                MessageBox.Show("Sorry, Fatal error occurred while trying to process registration. Please contact us to get support as soon as possible.", "Unexpected Error Occurred", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The raw reply is logged so unexpected server output can be inspected.
                AppSupport.LogIssue("System", "Activation", sRespo)
            End If

' This point is reached by falling through after a connection failure or an unexpected reply, or
' by the jump from a server error.
EndExit:
            cmdActivate.Text = "&Activate"
            cmdActivate.Enabled = True
            cmdActivate.Refresh()
        Catch ex As Exception
            ' An exception is only logged, with the version, class, method and calling frame. No
            ' message is shown, and the reset at EndExit is skipped.
            AppSupport.LogError(My.Application.Info.Version.ToString() & " -> " & System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name & " -> " & System.Reflection.MethodBase.GetCurrentMethod().Name & " -> " & "(" & New StackFrame(1, True).GetMethod().Name & ")", ex)
        End Try
    End Sub

    Private Sub lnkSignup_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSignup.LinkClicked
        System.Diagnostics.Process.Start("https://www.pdftools.example/sign-up.php")
    End Sub

    Private Sub RegForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.txtEmail.Text = AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "aData1", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", "")
        ' The stored password is passed through mode 2 before being shown, which reverses the mode
        ' 1 used when it was saved.
        Me.txtPass.Text = AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "aData2", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2)
    End Sub
End Class
