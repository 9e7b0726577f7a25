Imports Chilkat
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Reflection

''' <summary>
''' Module holding the license check together with its helpers: hardware fingerprinting through WMI
''' and network adapters, Chilkat AES and MD5 wrappers, and the HTTP call to the activation server.
''' </summary>
Friend Module LicenseValidator
    ''' <summary>
    ''' Returns whichever of the caller's successValue or failureValue applies, so callers choose
    ''' the sentinel strings themselves. It rebuilds the current app/hardware/account string and
    ''' compares it with the stored one. Only when checkServer is True does it also check the clock
    ''' and ask the server. Any exception anywhere ends in failureValue.
    ''' </summary>
    Public Function ValidateLicense(ByVal successValue As String, ByVal failureValue As String, Optional checkServer As Boolean = False) As String
        Try
            Dim result As String = ""
            ' Stays True unless the server request shows its own loading form; the block near the
            ' end reads it so that a checkServer call never shows two loading forms.
            Dim bolShowLoadingForm As Boolean = True

            ' Every setting comes from section "System" of Config-All.xdta under CommonDataPath.
            ' aData5 is written with EncodeText mode 1 and read back with mode 2, so mode 2 is the
            ' reading counterpart used on the encoded values here.
            Dim email As String = AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "aData1", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", "")
            Dim password As String = AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "aData2", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2)
            Dim savedData As String = AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "aData3", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", "")

            Dim appVersion As String
            ' No stored activation record means immediate failure with no message; with
            ' checkServer the closing loading form still appears.
            If savedData = "" Then
                result = failureValue
            Else
                Dim appId As String = AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "sData1", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", "")
                Dim sysCodeKey As String = AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "sData2", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2)
                Dim savedDataKey As String = AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "sData3", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2)
                Dim serverKey As String = AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "sData4", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2)

                ' Minor is padded to two digits, so Title "App" with version 3.5 gives "App
                ' V3.05". This must equal the first stored segment for the quick exact match to
                ' succeed.
                appVersion = My.Application.Info.Title & " V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor.ToString("00")

                savedData = AppSupport.EncodeText(savedData, 2)
                ' If decryption fails, AesTransform logs the error and returns "", so the
                ' comparison below simply reports a mismatch.
                savedData = AesTransform(savedData, False, savedDataKey)

                ' Field order (version, hardware JSON, email, password) must match the stored
                ' string and the lstAllKeys names below.
                Dim currentData As String = appVersion & "<SP>" & GetHardwareInfo() & "<SP>" & email & "<SP>" & password

                Dim dataMatched As Boolean = True
                ' An exact match skips all detail checks; otherwise mismatches are weighed field
                ' by field, and the hardware is allowed some tolerance.
                If currentData <> savedData Then

                    Dim lstReceived, lstSaved, lstAllKeys As List(Of String)
                    lstReceived = New List(Of String)
                    lstSaved = New List(Of String)
                    lstAllKeys = New List(Of String)

                    ' RemoveEmptyEntries drops empty fields, which shifts later indices. An index
                    ' past the end then throws, and the outer Catch returns failureValue.
                    lstReceived.AddRange(currentData.Split(New String() {"<SP>"}, StringSplitOptions.RemoveEmptyEntries))
                    lstSaved.AddRange(savedData.Split(New String() {"<SP>"}, StringSplitOptions.RemoveEmptyEntries))
                    lstAllKeys.AddRange(New String() {"Application", "DeviceInfo", "Email", "Password"})

                    Dim retMess As String = ""
                    ' Checking starts at index 2 (Email), ignoring case and outer spaces. The loop
                    ' stops at the first field that differs. For example, same email but different
                    ' password leaves index 3, so retMess becomes "Password"; index 4 means both
                    ' fields agree. Index 0 is not compared in this path.
                    Dim getKeyIndex As Integer = 2
                    While lstReceived(getKeyIndex).Trim().ToLower() = lstSaved(getKeyIndex).Trim().ToLower()
                        getKeyIndex += 1
                        If getKeyIndex > 3 Then
                            Exit While
                        End If
                    End While

                    If getKeyIndex <= 3 Then
                        retMess = lstAllKeys(getKeyIndex)
                    End If

                    ' The hardware JSON at index 1 is compared only when email and password both
                    ' agree.
                    If String.IsNullOrWhiteSpace(retMess) Then
                        Dim joonObj_Rece, joonObj_Saved As New JsonObject
                        joonObj_Rece.Load(lstReceived(1))
                        joonObj_Saved.Load(lstSaved(1))
                        retMess = CompareHardware(joonObj_Rece, joonObj_Saved)
                    End If

                    ' Any non-empty retMess fails the check: a field name, "mac", or a comma list
                    ' of hardware parts.
                    If String.IsNullOrWhiteSpace(retMess) = False Then
                        MessageBox.Show("Sorry, Server and client data not matched! Please contact us.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' {1} is the heading and {0} the newline. The PC string, the stored string
                        ' and the issue are each passed through EncodeText mode 1 before logging.
                        Dim errMess As String = String.Format("{1}{0}PC:{2}{0}Server:{3}{0}Issue:{4}", Environment.NewLine, "Server Client Data Matching Issue", AppSupport.EncodeText(currentData, 1), AppSupport.EncodeText(savedData, 1), AppSupport.EncodeText(retMess, 1))
                        AppSupport.LogIssue("System", "ServiceCheck", errMess)
                        result = failureValue
                        dataMatched = False
                    End If

                End If

                ' On a mismatch, result was already set to failureValue above.
                If dataMatched = False Then
                    ' The mismatch has already been reported.
                ElseIf checkServer = True Then
                    ' aData5 holds the last check time as UTC text in AppSupport.DateFormat. A
                    ' missing or malformed value makes ParseExact throw, which the outer Catch
                    ' turns into failureValue.
                    Dim lastCheckNow As DateTime = DateTime.ParseExact(AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", "aData5", AppSupport.CommonDataPath & "\Config-All.xdta", "", False, False, "", ""), 2), AppSupport.DateFormat, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None)
                    Dim diffDateTime As TimeSpan = Date.UtcNow.Subtract(lastCheckNow)
                    ' A negative difference means the clock now reads earlier than the last
                    ' recorded check. That is rejected, and the stored time is left unchanged.
                    If diffDateTime.TotalDays < 0 Then
                        MessageBox.Show("Sorry, Your computer time does not seems to be correct!", "Something Looks Wary!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        result = failureValue
                    Else
                        ' The new check time is saved before the request, so it is recorded even
                        ' if the server call then fails.
                        AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "aData5", AppSupport.CommonDataPath & "\Config-All.xdta", AppSupport.EncodeText(Date.UtcNow.ToString(AppSupport.DateFormat), 1), False, False, "", "")

                        bolShowLoadingForm = False

                        Dim frm As New AboutForm
                        frm.picClose.Visible = False
                        frm.lblVersion.Text = "Loading, Please wait..."
                        frm.Show()
                        ' DoEvents lets the form paint before the synchronous HTTP call blocks the
                        ' UI thread.
                        Application.DoEvents()

                        ' The ciphertext is wrapped with the first and second characters of appId;
                        ' for example, appId "57" gives "5" + cipher + "7". An appId shorter than
                        ' two characters throws here.
                        currentData = appId.Substring(0, 1) & AesTransform(currentData, True, sysCodeKey) & appId.Substring(1, 1)
                        currentData = AppSupport.EncodeText(currentData, 1)
                        ' appId is passed both as appId and appIdCopy; SendServerRequest builds
                        ' the request only from appId.
                        Dim retStatus As String = SendServerRequest(appId, currentData, "Check", appId, serverKey)

                        frm.Close()
                        frm.Dispose()
                        frm = Nothing

                        ' "1" is SendServerRequest's value for no response or an exception.
                        If retStatus = "1" Then
                            MessageBox.Show(String.Format("Sorry, Software failed connect to the internet/server, so that we can not validate your subscription!!{0}{0}If you think this is not your end issue then please contact us!", Environment.NewLine), "Subscription Validation Failed!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            result = failureValue
                        ElseIf retStatus IsNot Nothing AndAlso retStatus.Length > 0 AndAlso retStatus.Substring(0, 1) = "{" AndAlso retStatus.Substring(retStatus.Length - 1, 1) = "}" Then
                            Dim joonResult As New JsonObject
                            joonResult.Load(retStatus)
                            Dim _ServerReturn As String = joonResult.StringOf("Response")
                            joonResult.Dispose()
                            joonResult = Nothing
                            _ServerReturn = AppSupport.EncodeText(_ServerReturn, 2)
                            _ServerReturn = AesTransform(_ServerReturn, False, serverKey)
                            joonResult = New JsonObject
                            joonResult.Load(_ServerReturn)
                            ' Only Status "Error" counts as a refusal. Any other status succeeds
                            ' and stores RenewDate in aData6, encoded with mode 1.
                            If joonResult.StringOf("Status") = "Error" Then
                                MessageBox.Show(joonResult.ObjectOf("ErrorData").StringOf("FriendlyMSG"), "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                joonResult.Dispose()
                                joonResult = Nothing
                                result = failureValue
                            Else
                                AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "aData6", AppSupport.CommonDataPath & "\Config-All.xdta", AppSupport.EncodeText(joonResult.StringOf("RenewDate"), 1), False, False, "", "")
                                joonResult.Dispose()
                                joonResult = Nothing
                                result = successValue
                            End If
                        Else
                            ' Any other body, such as an empty or non-JSON reply, is logged raw
                            ' under "Activation".
                            MessageBox.Show("Server Response Issue", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            AppSupport.LogIssue("System", "Activation", retStatus)
                            result = failureValue
                        End If
                    End If
                Else
                    ' Without checkServer, a matching (or tolerated) local comparison is enough
                    ' for success.
                    result = successValue
                End If
            End If

            ' When checkServer is True and the request path did not show its form, a loading form
            ' is shown for 2 seconds. This covers the empty-record, mismatch and clock-failure
            ' cases.
            If checkServer = True Then
                If bolShowLoadingForm = True Then
                    Dim frm As New AboutForm
                    frm.picClose.Visible = False
                    frm.lblVersion.Text = "Loading, Please wait..."
                    frm.Show()
                    Application.DoEvents()
                    Threading.Thread.Sleep(2000)
                    frm.Close()
                    frm.Dispose()
                End If
            End If
            Return result
        Catch ex As Exception
            ' The log tag reads "version -> module -> method -> (caller)". StackFrame(1) is the
            ' method that called this one.
            Dim strArray As String() = New String() {My.Application.Info.Version.ToString, " -> ", MethodBase.GetCurrentMethod().DeclaringType.Name, " -> ", MethodBase.GetCurrentMethod().Name, " -> (", New StackFrame(1, True).GetMethod.Name, ")"}
            AppSupport.LogError(String.Concat(strArray), ex)
            Return failureValue
        End Try
    End Function

    ''' <summary>
    ''' Builds the fingerprint JSON with keys Bios, MainBoard, Processor, HardDisk and MacAdress.
    ''' Each value is an underscore-joined string. CompareHardware reads these same key names,
    ''' spelling included, so renaming one breaks matching against stored fingerprints.
    ''' </summary>
    Public Function GetHardwareInfo() As String
        Dim joonObj As New JsonObject
        Dim joonBuilder As JsonObject = joonObj
        joonBuilder.AppendString("Bios", QueryWmi("Win32_BIOS", {"Version", "SerialNumber", "Manufacturer"}, "", ""))
        joonBuilder.AppendString("MainBoard", QueryWmi("Win32_BaseBoard", {"Manufacturer", "Model", "Name", "SerialNumber", "SKU"}, "", ""))
        joonBuilder.AppendString("Processor", QueryWmi("Win32_Processor", {"Manufacturer", "Name", "UniqueId"}, "", ""))
        ' In test mode the disk is not queried, so a fingerprint taken in test mode has a
        ' different HardDisk value from one taken normally.
        If AppSupport.IsTestMode = False Then
            ' The filter keeps the first disk whose MediaType contains "Fixed hard disk", ignoring
            ' case.
            joonBuilder.AppendString("HardDisk", QueryWmi("Win32_DiskDrive", {"Manufacturer", "Model", "SerialNumber", "MediaType"}, "MediaType", "Fixed hard disk"))
        Else
            joonBuilder.AppendString("HardDisk", "Skipped Due To VM_XP Error!")
        End If
        joonBuilder.AppendString("MacAdress", GetMacAddresses(False))
        joonBuilder = Nothing
        Return joonObj.Emit()
    End Function

    ''' <summary>
    ''' Runs "Select &lt;props&gt; from &lt;class&gt;" and uses only the first object that passes
    ''' the filter. Its values are joined with "_" in the order given. A property that cannot be
    ''' read contributes its own name; for example, Manufacturer "M", Name "N" and unreadable
    ''' UniqueId give "M_N_UniqueId". No object, or any query error, gives "NothingMatched".
    ''' </summary>
    Private Function QueryWmi(ByVal className As String, ByVal propertyNames As String(), Optional ByVal filterProperty As String = "", Optional ByVal filterValue As String = "") As String
        Dim list1 As New List(Of String)
        Try
            Dim s As String = String.Format("Select {0} from {1}", String.Join(", ", propertyNames), className)
            Dim searcher1 As New ManagementObjectSearcher(s)

            For Each obj1 As ManagementObject In searcher1.Get()
                If String.IsNullOrWhiteSpace(filterProperty) = False Then
                    Try
                        ' This is a substring test. If the filter property cannot be read, the
                        ' empty Catch lets the object through unfiltered.
                        If obj1(filterProperty).ToString().ToLower().IndexOf(filterValue.ToLower()) = -1 Then
                            Continue For
                        End If
                    Catch
                    End Try
                End If

                For Each temp As String In propertyNames
                    Try
                        list1.Add(obj1(temp).ToString())
                    Catch
                        list1.Add(temp)
                    End Try
                Next

                ' Stops after the first accepted object, so multi-disk or multi-CPU machines
                ' report one entry each.
                Exit For
            Next
            searcher1.Dispose()
        Catch
        End Try
        If list1.Count = 0 Then
            list1.Add("NothingMatched")
        End If
        Return String.Join("_", list1.ToArray())
    End Function

    ''' <summary>
    ''' Collects physical addresses of wireless, Ethernet-family and modem interfaces, joined with
    ''' "_" in the order the system enumerates them. GetHardwareInfo passes False, so every such
    ''' adapter is included. An empty result becomes "NothingMatched".
    ''' </summary>
    Private Function GetMacAddresses(ByVal firstOnly As Boolean) As String
        Dim list1 As New List(Of String)
        Try
            For Each interface1 In NetworkInterface.GetAllNetworkInterfaces()
                Select Case interface1.NetworkInterfaceType
                    Case NetworkInterfaceType.Wireless80211, NetworkInterfaceType.Ethernet, NetworkInterfaceType.GenericModem, NetworkInterfaceType.FastEthernetT, NetworkInterfaceType.FastEthernetFx, NetworkInterfaceType.GigabitEthernet
                        ' Interfaces with no physical address are skipped and never count toward
                        ' firstOnly.
                        If String.IsNullOrWhiteSpace(interface1.GetPhysicalAddress.ToString) = False Then
                            list1.Add(interface1.GetPhysicalAddress.ToString.Trim)
                            If firstOnly = True Then
                                ' Inside the Select, Exit For leaves the interface loop itself,
                                ' keeping just one address.
                                Exit For
                            End If
                        End If
                        Exit Select
                    Case Else
                        Exit Select
                End Select
            Next
        Catch
        End Try
        If list1.Count = 0 Then
            list1.Add("NothingMatched")
        End If
        Return String.Join("_", list1.ToArray)
    End Function

    ''' <summary>
    ''' Returns "" when the saved hardware is accepted, otherwise a reason. At least one MAC address
    ''' must appear exactly (case-sensitive) in both lists, or the result is "mac". Two
    ''' "NothingMatched" values count as a shared address.
    ''' </summary>
    Private Function CompareHardware(ByRef receivedInfo As JsonObject, ByVal savedInfo As JsonObject) As String
        Dim lstReceived, lstSaved As List(Of String)
        lstReceived = New List(Of String)
        lstSaved = New List(Of String)

        lstReceived.AddRange(receivedInfo.StringOf("MacAdress").Split(New String() {"_"}, StringSplitOptions.RemoveEmptyEntries))
        lstSaved.AddRange(savedInfo.StringOf("MacAdress").Split(New String() {"_"}, StringSplitOptions.RemoveEmptyEntries))
        Dim macMatched As Boolean = False
        For Each item As String In lstReceived
            If lstSaved.IndexOf(item) <> -1 Then
                macMatched = True
                Exit For
            End If
        Next
        If macMatched = False Then
            Return "mac"
        End If

        Dim matchCount As Integer = 0
        Dim notMatched As New List(Of String)
        ' The four components are compared after trimming and lowering case; any difference, even
        ' one property inside the underscore string, marks that whole component.
        For Each item As String In New String() {"Bios", "MainBoard", "Processor", "HardDisk"}
            If receivedInfo.StringOf(item).Trim().ToLower() = savedInfo.StringOf(item).Trim().ToLower() Then
                matchCount += 1
            Else
                notMatched.Add(item)
            End If
        Next

        ' Up to two changed components are tolerated. For example, a new disk and BIOS pass, while
        ' Bios, MainBoard and HardDisk all differing returns "Bios,MainBoard,HardDisk".
        If notMatched.Count <= 2 Then
            Return ""
        Else
            Return String.Join(",", notMatched.ToArray)
        End If
    End Function

    ''' <summary>
    ''' Symmetric AES-256 in CBC mode with base64 text. Decrypting needs the same password that
    ''' encrypted. Errors are logged and yield "", which callers see as a non-matching value.
    ''' </summary>
    Public Function AesTransform(ByVal text As String, ByVal encrypt As Boolean, ByVal password As String) As String
        Try
            Dim crypt2_AES As New Crypt2
            Dim retValue As String

            crypt2_AES.UnlockComponent(AppSupport.ChilkatUnlockCode)

            crypt2_AES.CryptAlgorithm = "aes"
            crypt2_AES.CipherMode = "cbc"
            crypt2_AES.KeyLength = 256

            ' The key is derived from the password string alone, so the same password gives the
            ' same key on every call; this is what lets a later decrypt reverse an earlier
            ' encrypt.
            Dim secretKey As String = crypt2_AES.GenEncodedSecretKey(password, "hex")
            crypt2_AES.SetEncodedKey(secretKey, "hex")
            crypt2_AES.EncodingMode = "base64"

            If encrypt Then
                retValue = crypt2_AES.EncryptStringENC(text)
            Else
                retValue = crypt2_AES.DecryptStringENC(text)
            End If
            crypt2_AES = Nothing

            Return retValue
        Catch ex As Exception
            Dim strArray As String() = New String() {My.Application.Info.Version.ToString, " -> ", MethodBase.GetCurrentMethod().DeclaringType.Name, " -> ", MethodBase.GetCurrentMethod().Name, " -> (", New StackFrame(1, True).GetMethod.Name, ")"}
            AppSupport.LogError(String.Concat(strArray), ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns the hex MD5 of the text, or "" after logging an error.
    ''' </summary>
    Public Function HashString(ByVal text As String) As String
        Try
            Dim crypt2_MD5 As New Crypt2
            Dim retValue As String

            crypt2_MD5.UnlockComponent(AppSupport.ChilkatUnlockCode)

            crypt2_MD5.HashAlgorithm = "md5"
            crypt2_MD5.EncodingMode = "hex"

            retValue = crypt2_MD5.HashStringENC(text)
            crypt2_MD5 = Nothing

            Return retValue
        Catch ex As Exception
            Dim strArray As String() = New String() {My.Application.Info.Version.ToString, " -> ", MethodBase.GetCurrentMethod().DeclaringType.Name, " -> ", MethodBase.GetCurrentMethod().Name, " -> (", New StackFrame(1, True).GetMethod.Name, ")"}
            AppSupport.LogError(String.Concat(strArray), ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Returns the hex MD5 of the file's contents, or "" after logging an error, for example when
    ''' the path cannot be read.
    ''' </summary>
    Public Function HashFile(ByVal filePath As String) As String
        Try
            Dim crypt2_MD5 As New Crypt2
            Dim retValue As String

            crypt2_MD5.UnlockComponent(AppSupport.ChilkatUnlockCode)

            crypt2_MD5.HashAlgorithm = "md5"
            crypt2_MD5.EncodingMode = "hex"

            retValue = crypt2_MD5.HashFileENC(filePath)
            crypt2_MD5 = Nothing

            Return retValue
        Catch ex As Exception
            Dim strArray As String() = New String() {My.Application.Info.Version.ToString, " -> ", MethodBase.GetCurrentMethod().DeclaringType.Name, " -> ", MethodBase.GetCurrentMethod().Name, " -> (", New StackFrame(1, True).GetMethod.Name, ")"}
            AppSupport.LogError(String.Concat(strArray), ex)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Sends a JSON object SC_Request_Data (AppID, SysCode, Mode and the UTC time) encrypted with
    ''' serverKey and then EncodeText mode 1, as the POST field "Data". Returns the trimmed response
    ''' body, or "1" when there is no response or any step throws.
    ''' </summary>
    Public Function SendServerRequest(ByVal appId As String, ByVal sysCode As String, ByVal mode As String, ByVal appIdCopy As String, ByVal serverKey As String) As String
        Try
            Dim joonObj_enc As New JsonObject
            With joonObj_enc.AppendObject("SC_Request_Data")
                .AppendString("AppID", appId)
                .AppendString("SysCode", sysCode)
                .AppendString("Mode", mode)
                .AppendString("DateTime", DateTime.UtcNow.ToString(AppSupport.DateFormat))
            End With
            Dim jsonAll As String = joonObj_enc.Emit()
            joonObj_enc.Dispose()
            joonObj_enc = Nothing

            jsonAll = AesTransform(jsonAll, True, serverKey)
            jsonAll = AppSupport.EncodeText(jsonAll, 1)

            Dim http As New Http
            http.UnlockComponent(AppSupport.ChilkatUnlockCode)
            ' Connect and read timeouts are both 15, which bounds how long the loading form stays
            ' up while this call blocks.
            http.HeartbeatMs = 10
            http.ConnectTimeout = 15
            http.ReadTimeout = 15
            Dim req As New HttpRequest()
            req.UsePost()

            req.Path = If(AppSupport.IsTestMode = True, "/DW/Vendor-New/wwEnc.php", "/wwEnc.php")
            ' CInt throws for a non-numeric appId, which ends in "1". It also normalises leading
            ' zeros, so "057" is sent as "57".
            req.AddParam("appID", AppSupport.EncodeText(CInt(appId).ToString(), 1))
            req.AddParam("Data", jsonAll)
            Dim res As HttpResponse = http.SynchronousRequest(If(AppSupport.IsTestMode = True, "127.0.0.1", "www.pdftools.example"), If(AppSupport.IsTestMode = True, 8080, 443), If(AppSupport.IsTestMode = True, False, True), req)
            Dim _retValue As String
            ' A Nothing response is treated like an exception and returns "1", so the caller shows
            ' the connection-failure message.
            If res Is Nothing Then
                _retValue = "1"
            Else
                _retValue = res.BodyStr.Trim()
                res.Dispose()
                res = Nothing
            End If
            req.Dispose()
            req = Nothing
            http.Dispose()
            http = Nothing

            Return _retValue
        Catch ex As Exception
            Dim strArray As String() = New String() {My.Application.Info.Version.ToString, " -> ", MethodBase.GetCurrentMethod().DeclaringType.Name, " -> ", MethodBase.GetCurrentMethod().Name, " -> (", New StackFrame(1, True).GetMethod.Name, ")"}
            AppSupport.LogError(String.Concat(strArray), ex)
            Return "1"
        End Try
    End Function
End Module
