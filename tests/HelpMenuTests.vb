Public Class HelpMenuTests
    <Fact>
    Public Sub AboutRegistrationAndExitOpenTheirWindows()
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm()
            form.AboutMenuItem.PerformClick()
            Assert.Equal("About Us|", dialogs.Last())
            form.RegistrationMenuItem.PerformClick()
            Assert.Equal("Registration|", dialogs.Last())

            dialogs.Answer(DialogResult.No)
            form.ExitMenuItem.PerformClick()
            Assert.Equal("Confirm Exit|Confirm exit?", dialogs.Last())
            Assert.True(form.Visible)
            dialogs.Answer(DialogResult.Yes)
            form.Close()
            Assert.Equal(2, dialogs.Seen.Where(Function(seen) seen = "Confirm Exit|Confirm exit?").Count())
            Assert.False(form.Visible)
        End Using
        Using about As New AboutForm()
            about.Show()
            Assert.Equal("V1.00", about.lblVersion.Text)
            CallPrivate(about, "picClose_Click", about.picClose, EventArgs.Empty)
            Assert.False(about.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub HelpTutorialUpdatesAndPurchaseReachTheShell()
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm()
            Dim logged As Integer = LogText().Length
            For Each item As MenuItem In {form.HelpMenuItem, form.TutorialMenuItem, form.UpdatesMenuItem, form.PurchaseMenuItem}
                item.PerformClick()
            Next
            ' Mono cannot open pages or files through the shell here: each handler logs that.
            Dim log As String = LogText().Substring(logged)
            For Each handler As String In {"HelpMenuItem_Click", "TutorialMenuItem_Click", "UpdatesMenuItem_Click", "PurchaseMenuItem_Click"}
                Assert.Contains("MainForm -> " & handler, log)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheReviewReminderFollowsTheSevenDayRuleAndItsAnswers()
        Using dialogs As New Dialogs(), form As MainForm = OpenMainForm()
            Dim config As String = Path.Combine(CommonData, "Config-All.xdta")
            Dim installed As String = File.ReadAllText(config)
            Dim read As Func(Of String, String) = Function(key) AppSupport.EncodeText(AppSupport.AccessConfig(AppSupport.ConfigAccess.Read, "System", key, config, "", False, False, "", ""), 2)
            Dim weekAgo As Action = Sub() AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData1", config, AppSupport.EncodeText(DateTime.Now.AddDays(-7).ToString(), 1), False, False, "", "")
            Dim remind As Action = Sub() CallPrivate(form, "ShowRegistrationReminder")
            Try
                remind()
                Assert.Empty(dialogs.Seen)
                form.Text = "S-Ultra PDF Extractor V1.00 (Registered Version)"
                remind()
                remind()
                Assert.Empty(dialogs.Seen)
                Assert.Equal("1", read("pData2"))

                weekAgo()
                dialogs.Answer(DialogResult.None, "Later")
                remind()
                Assert.StartsWith("Please share and help others!|Greetings", dialogs.Last())
                Assert.True(DateTime.Now.Subtract(CDate(read("pData1"))).TotalMinutes < 1)
                Assert.Equal("1", read("pData2"))

                weekAgo()
                dialogs.Answer(DialogResult.None, "Never")
                remind()
                Assert.Equal("0", read("pData2"))
                weekAgo()
                remind()
                Assert.Equal(2, dialogs.Seen.Count)

                AppSupport.AccessConfig(AppSupport.ConfigAccess.Write, "System", "pData2", config, AppSupport.EncodeText("1", 1), False, False, "", "")
                dialogs.Answer(DialogResult.None, "Share")
                Dim logged As Integer = LogText().Length
                remind()
                Assert.Equal(3, dialogs.Seen.Count)
                ' Share opens the page through the shell, which Mono cannot do here: it is logged.
                Assert.Contains("MainForm -> ShowRegistrationReminder", LogText().Substring(logged))
            Finally
                File.WriteAllText(config, installed)
            End Try
        End Using
    End Sub
End Class
