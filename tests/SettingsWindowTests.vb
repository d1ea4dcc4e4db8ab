''' <summary>
''' Drives the settings window as a user would, through the shared helpers: each test shows it with
''' a valid mail setup, fills the fields under test, presses a button while answering its message
''' boxes, and then checks the box texts, the XML files saved, the mails received and the commands
''' logged by the programs put first on PATH. The constructor's Reset runs before each test, so
''' nothing is saved at the start. Dispose closes the window and puts back the thread culture that
''' some theories change.
''' </summary>
Public Class SettingsWindowTests
    Implements IDisposable

    Private ReadOnly window As New Reboot.frmSettings()
    Private ReadOnly alert As String = "alert" & Guid.NewGuid().ToString("N").Substring(0, 8) & "@example.com"
    ''' <summary>
    ''' Taken before any theory changes it, so that Dispose can restore it for the tests that follow
    ''' on this thread.
    ''' </summary>
    Private ReadOnly culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New()
        Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        window.Dispose()
        Threading.Thread.CurrentThread.CurrentCulture = culture
    End Sub

    ''' <summary>
    ''' Shows the window with a valid mail setup, then the given fields.
    ''' </summary>
    Private Sub Open(ByVal ParamArray fields() As String)
        ' Shown first, because the window fills its fields when shown (the machine name, as the
        ' next test checks), which could undo fills made before.
        window.Show()
        Fill(window, "txtalert=" & alert, "txtCC=cc@example.com", "txtBCC=bcc@example.com", "txtsmtp=localhost", "txtuser=user", "txtpassword=secret")
        Fill(window, fields)
    End Sub

    <Fact>
    Public Sub SendTestEmail_IsReceivedWithCC()
        Open()
        ' OK closes the success box, and No declines the save offer that follows it, so no
        ' settings file appears.
        Dim boxes = Press(window, "btnsendtestemail", DialogResult.OK, DialogResult.No)
        Assert.Equal({"Email has been sent successfully", "Do you want to save these settings? "}, boxes)
        Dim mail As String = Assert.Single(MailsTo(alert))
        Assert.Contains("Test Mail", mail)
        Assert.Contains("cc@example.com", mail)
        Assert.False(IO.File.Exists(IO.Path.Combine(SettingsFolder, "Settings.xml")))
    End Sub

    Private Function Saved(ByVal file As String) As DataRow
        Return SavedRow(IO.Path.Combine(SettingsFolder, file))
    End Function

    Private Function SavedEventLogDate() As Date
        Return CDate(SavedRow(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EventLogEmail.xml"))("EventLogDate"))
    End Function

    <Fact>
    Public Sub Open_ShowsTheMachineName_ThenTheSavedSettings()
        Open()
        Assert.Equal(My.Computer.Name, Find(Of TextBox)(window, "txtservername").Text)
        Fill(window, "txtservername=web01", "optweekly", "cmbwdays=Friday", "cmbwhours=04", "cmbwminutes=45")
        ' No answers the restart question, so the settings are saved without a restart.
        Press(window, "btnsave", DialogResult.No)

        Using reopened As New Reboot.frmSettings()
            reopened.Show()
            ' Each entry is compared as name=text, so a failure names the field; the empty
            ' daily-hours and monthly-day entries check that the frequencies not chosen come back
            ' blank.
            For Each field In {"txtservername=web01", "txtalert=" & alert, "txtCC=cc@example.com", "txtBCC=bcc@example.com", "txtsmtp=localhost", "txtuser=user", "txtpassword=secret", "cmbwdays=Friday", "cmbwhours=04", "cmbwminutes=45", "cmbdhours=", "cmbmdays="}
                Assert.Equal(field, field.Split("="c)(0) & "=" & Find(Of Control)(reopened, field.Split("="c)(0)).Text)
            Next
            Assert.True(Find(Of RadioButton)(reopened, "optweekly").Checked)
            Assert.True(Find(Of GroupBox)(reopened, "grpweekly").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Frequency_EnablesItsGroupAndClearsTheBoxes()
        Open("optweekly", "cmbwdays=Monday", "cmbwhours=02")
        Assert.True(Find(Of GroupBox)(window, "grpweekly").Enabled)
        Fill(window, "optmonthly")
        Assert.True(Find(Of GroupBox)(window, "grpmonthly").Enabled)
        Assert.False(Find(Of GroupBox)(window, "grpweekly").Enabled)
        Assert.Equal("", Find(Of ComboBox)(window, "cmbwdays").Text)
        Assert.Equal("", Find(Of ComboBox)(window, "cmbwhours").Text)
    End Sub

    <Theory>
    <InlineData("optdaily;cmbdhours=00;cmbdminutes=01", 0, 0, 1)>
    <InlineData("optdaily;cmbdhours=23;cmbdminutes=59", 0, 23, 59)>
    <InlineData("optweekly;cmbwdays={yesterday};cmbwhours=03;cmbwminutes=15", -1, 3, 15)>
    <InlineData("optmonthly;cmbmdays=01;cmbmhours=00;cmbmminutes=05", 0, 0, 5)>
    Public Sub Save_WritesTheSettingsTheLastRunAndTheEventLogDate(ByVal fields As String, ByVal days As Integer, ByVal hours As Integer, ByVal minutes As Integer)
        ' Fields are joined with semicolons, and {yesterday} becomes yesterday's English day name,
        ' so the weekly row's time has always passed.
        Open(fields.Replace("{yesterday}", Today.AddDays(-1).DayOfWeek.ToString).Split(";"c))
        Dim boxes = Press(window, "btnsave", DialogResult.No)

        Assert.Equal({"Settings updated. Please click Yes to restart your machine now or No to restart later."}, boxes)
        ' The chosen time today, yesterday for the weekly row or the first of this month for the
        ' monthly one; a time still ahead, such as 23:59 on most runs, is moved back a day.
        Dim expected As Date = If(fields.StartsWith("optmonthly"), New Date(Today.Year, Today.Month, 1), Today.AddDays(days)).AddHours(hours).AddMinutes(minutes)
        If expected > Date.Now Then expected = expected.AddDays(-1)
        Assert.Equal(expected, CDate(Saved("LastRun.xml")("LastRun")))
        Assert.Equal(expected, SavedEventLogDate())
        Dim settings As DataRow = Saved("Settings.xml")
        Assert.Equal(My.Computer.Name, settings("servername"))
        Assert.Equal(alert, settings("alertemail"))
        Assert.Equal("secret", settings("smtpuserpassword"))
        ' Save was answered No to restarting, so no command may be logged.
        Assert.Empty(StubCalls(False))
    End Sub

    <Fact>
    Public Sub RestartNow_Yes_RunsShutdown()
        ' No frequency is filled, so this relies on daily being chosen when the window opens.
        Open("cmbdhours=10", "cmbdminutes=30")
        Press(window, "btnsave", DialogResult.Yes)
        Assert.Equal({"shutdown.exe -r -t 0"}, StubCalls())
    End Sub

    <Fact>
    Public Sub Close_ClosesTheWindow()
        Open()
        Press(window, "btncancel")
        Assert.True(window.IsDisposed)
    End Sub

    <Fact>
    Public Sub VendorLink_OpensTheVendorsSite()
        Open()
        Dim link As LinkLabel = Find(Of LinkLabel)(window, "LinkLabel1")
        ' A click on the link raises LinkClicked through this method.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        ' The click must log exactly one command, the site address that the link opens.
        Assert.Equal({"www.samplevendor.example "}, StubCalls())
    End Sub

    <Theory>
    <InlineData("txtservername=", "Please enter server name.")>
    <InlineData("txtalert=", "Please enter alert email id.")>
    <InlineData("txtalert=nobody", "Please enter valid Email id")>
    <InlineData("txtCC=cc", "Please enter valid Email id")>
    <InlineData("txtBCC=bcc", "Please enter valid Email id")>
    <InlineData("txtsmtp=", "Please enter SMTP server name.")>
    <InlineData("txtuser=", "Please enter user name.")>
    <InlineData("cmbdminutes=30", "Please select hours.")>
    <InlineData("cmbdhours=10", "Please select minutes.")>
    <InlineData("cmbdhours=00;cmbdminutes=00", "Please select hours and minutes.")>
    <InlineData("optweekly;cmbwhours=10;cmbwminutes=30", "Please select days.")>
    <InlineData("optweekly;cmbwdays=Monday;cmbwminutes=30", "Please select hours.")>
    <InlineData("optweekly;cmbwdays=Monday;cmbwhours=10", "Please select minutes.")>
    <InlineData("optmonthly;cmbmhours=10;cmbmminutes=30", "Please select days.")>
    <InlineData("optmonthly;cmbmdays=05;cmbmminutes=30", "Please select hours.")>
    <InlineData("optmonthly;cmbmdays=05;cmbmhours=10", "Please select minutes.")>
    Public Sub Save_RejectsEachInputMistake(ByVal fields As String, ByVal message As String)
        ' Each row holds one mistake over a valid setup; 00 for both hours and minutes counts as
        ' no time chosen.
        Open(fields.Split(";"c))
        Assert.Equal({message}, Press(window, "btnsave"))
        ' Update creates the settings folder first, so its absence shows that nothing was saved.
        Assert.False(IO.Directory.Exists(SettingsFolder))
    End Sub

    <Theory>
    <InlineData(-1, 3, "")>
    <InlineData(1, 3, "")>
    <InlineData(0, 0, "")>
    <InlineData(0, 23, "")>
    <InlineData(0, 0, "de-DE")>
    Public Sub WeeklyLastRun_IsTheLatestChosenDayNotAfterNow(ByVal dayFromToday As Integer, ByVal hours As Integer, ByVal cultureName As String)
        ' An empty name is the invariant culture; under de-DE the day is still filled by its
        ' English name, and the saved date must read back under that culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(cultureName)
        Dim day As Date = Today.AddDays(dayFromToday)
        Open("optweekly", "cmbwdays=" & day.DayOfWeek.ToString, "cmbwhours=" & hours.ToString("00"), "cmbwminutes=00")
        ' Goes back to the chosen weekday at that hour: tomorrow's day gives (d - (d+1) + 7) mod 7
        ' = 6 days back; if that time is still ahead by the minute, a week earlier.
        Dim expected As Date = Today.AddDays(-((Today.DayOfWeek - day.DayOfWeek + 7) Mod 7)).AddHours(hours)
        If DateDiff(DateInterval.Minute, Date.Now, expected) > 0 Then expected = expected.AddDays(-7)
        Press(window, "btnsave", DialogResult.No)
        Assert.Equal(expected, CDate(Saved("LastRun.xml")("LastRun")))
    End Sub

    <Theory>
    <InlineData("01", 0, "")>
    <InlineData("28", 23, "")>
    <InlineData("13", 0, "en-GB")>
    Public Sub MonthlyLastRun_IsLastMonthsDayUntilThisMonthsHasCome(ByVal day As String, ByVal hours As Integer, ByVal cultureName As String)
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(cultureName)
        Open("optmonthly", "cmbmdays=" & day, "cmbmhours=" & hours.ToString("00"), "cmbmminutes=00")
        ' This month's chosen day at the hour, or last month's while that is still ahead; day 28
        ' exists in every month, and 13 under en-GB, where day precedes month, cannot be read as a
        ' month.
        Dim expected As New Date(Today.Year, Today.Month, CInt(day), hours, 0, 0)
        If DateDiff(DateInterval.Minute, expected, Date.Now) < 0 Then expected = expected.AddMonths(-1)
        Press(window, "btnsave", DialogResult.No)
        Assert.Equal(expected, CDate(Saved("LastRun.xml")("LastRun")))
    End Sub

    <Fact>
    Public Sub Save_ThatFails_ShowsTheError()
        ' A file stands where the settings folder belongs.
        IO.File.WriteAllText(SettingsFolder, "")
        ' Creating the folder fails with a file in its place, so Save shows one box with the error
        ' instead of the success text; Reset deletes that file before the next test.
        Open("cmbdhours=10", "cmbdminutes=30")
        Dim boxes = Press(window, "btnsave")
        Assert.Single(boxes)
        Assert.NotEqual("Settings updated. Please click Yes to restart your machine now or No to restart later.", boxes(0))
    End Sub

    <Fact>
    Public Sub SendTestEmail_ThatFails_ShowsTheErrorAndOffersNoSave()
        Open("txtsmtp=nosuchhost.invalid")
        ' The host under .invalid never resolves, so the only box is the error, with no offer to
        ' save.
        Dim boxes = Press(window, "btnsendtestemail")
        Assert.Single(boxes)
        Assert.NotEqual("Email has been sent successfully", boxes(0))
        Assert.Empty(MailsTo(alert))
    End Sub
End Class
