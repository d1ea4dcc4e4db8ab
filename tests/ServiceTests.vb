''' <summary>
''' Runs the service's restart check and its report mail against files that each test writes first:
''' Schedule saves the settings, last run and event-log date as the settings window would, and
''' Events writes the event list that the System.Management library reads. Results are read back
''' from the saved XML, the local SMTP server's mailbox and the log of the shutdown.exe that Reset
''' puts first on PATH. xUnit makes a new instance for each test, so every test starts from the
''' constructor's Reset with nothing saved and no command logged.
''' </summary>
Public Class ServiceTests
    Private ReadOnly alert As String = "ops" & Guid.NewGuid().ToString("N").Substring(0, 8) & "@example.com"
    Private ReadOnly service As New PS_Auto_Periodic_shutdown.PSAutoPeriodicshutdown()
    Private ReadOnly now As Date

    Public Sub New()
        Reset()
        now = Date.Now
        ' Drops the fraction of a second: dates are saved with CStr and read back with CDate,
        ' which keep whole seconds, so exact comparisons such as the recorded last run against
        ' now.AddMinutes(-1) need a whole-second now.
        now = now.AddTicks(-(now.Ticks Mod TimeSpan.TicksPerSecond))
    End Sub

    ''' <summary>
    ''' Saves the settings (mail to alert through localhost, the schedule field set), the last run
    ''' and the event-log date, as the settings window does.
    ''' </summary>
    Private Sub Schedule(ByVal field As String, ByVal value As String, ByVal lastRun As Date, ByVal eventLogDate As Date)
        Dim settings As New PS_Auto_Periodic_shutdown.clsSettings()
        settings.dtTable = New DataTable
        ' Every column that View reads must exist, because a missing one makes View return an
        ' error and CheckRestart exit; columns left unset are DBNull and read as empty strings.
        For Each column As String In {"servername", "alertemail", "CC", "BCC", "smtpserver", "smtpusername", "smtpuserpassword", "dailyhours", "dailyminutes", "dailyampm", "weeklyday", "weeklyhours", "weeklyminutes", "weeklyampm", "monthlyday", "monthlyhours", "monthlyminutes", "monthlyampm"}
            settings.dtTable.Columns.Add(column)
        Next
        Dim row As DataRow = settings.dtTable.NewRow
        row("servername") = "web01"
        row("alertemail") = alert
        row("smtpserver") = "localhost"
        row("smtpusername") = "user"
        ' Only this field has a value, so NextRun takes its period from it: monthlyday gives a
        ' month, weeklyday a week and any other field a day.
        row(field) = value
        settings.dtTable.Rows.Add(row)
        settings.dtLastRun = New DataTable
        settings.dtLastRun.Columns.Add("LastRun")
        settings.dtLastRun.Rows.Add(CStr(lastRun))
        settings.dtLastEventLog = New DataTable
        settings.dtLastEventLog.Columns.Add("EventLogDate")
        settings.dtLastEventLog.Rows.Add(CStr(eventLogDate))
        Assert.Equal("", settings.Update())
    End Sub

    ''' <summary>
    ''' The event list that the System.Management stand-in reads: errors given as
    ''' (time, message, log); a message of Nothing leaves out Message, CategoryString and User.
    ''' </summary>
    Private Sub Events(ByVal ParamArray list() As Tuple(Of Date, String, String))
        Dim doc = <Events/>
        For Each e In list
            Dim offset As Double = TimeZoneInfo.Local.GetUtcOffset(e.Item1).TotalMinutes
            ' DMTF form: fourteen digits, six of microseconds, then a sign and three digits of
            ' offset, the 25 characters that ToDateTime slices; with the local offset, say +120 on
            ' a UTC+2 machine, it subtracts 120 minutes and converts back to the same local time.
            Dim item = <Event><Logfile><%= e.Item3 %></Logfile><Type>Error</Type>
                           <TimeGenerated><%= e.Item1.ToString("yyyyMMddHHmmss.ffffff") & offset.ToString("+000;-000") %></TimeGenerated>
                           <SourceName>Disk</SourceName><EventCode>7</EventCode></Event>
            If e.Item2 IsNot Nothing Then item.Add(<Message><%= e.Item2 %></Message>, <CategoryString>Storage</CategoryString>, <User>SYSTEM</User>)
            doc.Add(item)
        Next
        ' The searcher reads NTLogEvent.xml from its own assembly's folder, which must be this
        ' base folder.
        doc.Save(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NTLogEvent.xml"))
    End Sub

    Private Function Saved(ByVal file As String, ByVal column As String) As Date
        Return CDate(SavedRow(file)(column))
    End Function

    Private Function LastRun() As Date
        Return Saved(IO.Path.Combine(SettingsFolder, "LastRun.xml"), "LastRun")
    End Function

    Private Function Report() As String
        ' Only the system-log report holds the "(n Events)" count and the application-log mail
        ' does not, so Single fails on no report or on a second one.
        Return Assert.Single(MailsTo(alert).Where(Function(m) m.Contains("Events)")))
    End Function

    Private Function SendReport(ByVal sender As String, ByVal server As String) As Boolean
        Return New PS_Auto_Periodic_shutdown.SendEMail().sendMail(sender, "Report", "web01", alert, "", "", server, "user", "")
    End Function

    <Fact>
    Public Sub DueRestart_MailsTheNewerEvents_RecordsTheRun_AndRestartsOnce()
        ' Cut to a whole minute, since events within the stored minute are not reported, as a
        ' later test asserts.
        Dim eventLogDate As Date = now.AddHours(-2).AddSeconds(-now.Second)
        ' Daily with the last run a day and a minute back: the next run, a minute ago, is due and
        ' one more day lies ahead, so that time is recorded.
        Schedule("dailyhours", "10", now.AddDays(-1).AddMinutes(-1), eventLogDate)
        Events(Tuple.Create(eventLogDate.AddHours(-1), "older event", "System"), Tuple.Create(eventLogDate.AddMinutes(30), "newer event", "System"),
               Tuple.Create(eventLogDate.AddMinutes(40), "w3wp's pool stopped", "Application"))

        service.CheckRestart()
        ' The second check finds the next run a day less a minute ahead, so there is one report
        ' and one restart only.
        service.CheckRestart()

        Dim mail As String = Report()
        Assert.Contains("newer event", mail)
        Assert.DoesNotContain("older event", mail)
        Assert.Contains("(1 Events)", mail)
        Dim applicationMail As String = Assert.Single(MailsTo(alert).Where(Function(m) Not m.Contains("Events)")))
        Assert.Contains("<td>Disk</td>", applicationMail)
        Assert.Contains("<td>w3wps pool stopped</td>", applicationMail)
        Assert.Equal(now.AddMinutes(-1), LastRun())
        ' The service saves the Date.Now of its check, cut to whole seconds, so it falls between
        ' the truncated now and the current time.
        Assert.InRange(Saved(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EventLogEmail.xml"), "EventLogDate"), now, Date.Now)
        Assert.Equal({"shutdown.exe -r -t 0"}, StubCalls())
    End Sub

    <Fact>
    Public Sub RestartNotYetDue_DoesNothing()
        ' The next run is an hour ahead, so nothing is sent or recorded; StubCalls waits only one
        ' second as no command is expected.
        Schedule("dailyhours", "10", now.AddHours(-23), now)
        service.CheckRestart()
        Assert.Empty(MailsTo(alert))
        Assert.Equal(now.AddHours(-23), LastRun())
        Assert.Empty(StubCalls(False))
    End Sub

    <Theory>
    <InlineData("dailyhours", 0, 3, 0, 3)>
    <InlineData("weeklyday", 0, 8, 0, 7)>
    <InlineData("weeklyday", 0, 6, 0, 0)>
    <InlineData("monthlyday", 1, 1, 1, 0)>
    <InlineData("monthlyday", 0, 20, 0, 0)>
    Public Sub CheckRestart_RecordsTheLatestRunDueByTheFrequency(ByVal field As String, ByVal monthsAgo As Integer, ByVal daysAgo As Integer, ByVal months As Integer, ByVal days As Integer)
        ' For example, weekly from 8 days and a minute back is due a week on, and the week after
        ' lies ahead, so that run is recorded; weekly from 6 days or monthly from 20 days back is
        ' not yet due, leaving the last run unchanged.
        Dim before As Date = now.AddMonths(-monthsAgo).AddDays(-daysAgo).AddMinutes(-1)
        Schedule(field, "05", before, now)
        service.CheckRestart()
        Assert.Equal(before.AddMonths(months).AddDays(days), LastRun())
        Assert.Equal(If(months + days = 0, 0, 1), StubCalls(months + days > 0).Length)
    End Sub

    <Fact>
    Public Sub SendMail_ReportsOnlyEventsAfterTheStoredMinute_WithGapsFilledAndApostrophesRemoved()
        Dim stored As Date = now.AddHours(-1).AddSeconds(-now.Second)
        Schedule("dailyhours", "10", now, stored)
        ' The event 42 seconds in lies within the stored minute and is left out; the next two
        ' count, so the report says 2 events, the last one lacking message, category and user.
        Events(Tuple.Create(stored.AddSeconds(42), "same minute", "System"), Tuple.Create(stored.AddMinutes(1), "can't start", "System"), Tuple.Create(stored.AddMinutes(2), CStr(Nothing), "System"))

        Assert.True(SendReport(alert, "localhost"))

        Dim mail As String = Report()
        Assert.Contains("(2 Events)", mail)
        Assert.DoesNotContain("same minute", mail)
        Assert.Contains(">cant start<", mail)
        Assert.Contains(">N/A<", mail)
        Assert.Contains(">None<", mail)
        Assert.Contains(">Storage<", mail)
    End Sub

    <Fact>
    Public Sub SendMail_WithoutSender_SendsNothingAndReturnsTrue()
        Assert.True(SendReport("", "localhost"))
        Assert.Empty(MailsTo(alert))
    End Sub

    <Fact>
    Public Sub SendMail_ThatFails_LogsTheErrorAndReturnsFalse()
        ' Reset removed the settings folder, and the failure is logged to Log.txt inside it.
        IO.Directory.CreateDirectory(SettingsFolder)
        Assert.False(SendReport(alert, "nosuchhost.invalid"))
        Assert.Contains("Form Name : email Class", IO.File.ReadAllText(IO.Path.Combine(SettingsFolder, "Log.txt")))
    End Sub
End Class
