' Edits the automatic restart settings and saves them: the alert email and SMTP details, plus one
' daily, weekly or monthly restart schedule. On load the fields are filled from a clsSettings
' object. On save, input is checked, the most recent past slot of the chosen schedule is worked
' out, and everything is copied into three one-row DataTables handed back to that same object
' before its Update is called. After a successful update the user is offered an immediate restart.
' The test email button checks the same input, sends a message and can then run the save path.
Imports System.Text.RegularExpressions
Public Class frmSettings
    Dim intpart As Integer = 0
    ''' <summary>
    ''' One instance for the form's lifetime: Settings_Load reads its properties, and btnsave_Click
    ''' sets its three tables and then calls Update on it.
    ''' </summary>
    Dim objSettings As New clsSettings()
    Dim dtTable As DataTable
    Dim dtLastRun As DataTable
    Dim dtLastEventLog As DataTable
    ''' <summary>
    ''' Built as text in btnsave_Click and written as the only row of dtLastRun. LastEventLog always
    ''' gets the same value, for dtLastEventLog.
    ''' </summary>
    Dim lastrun As String
    Dim LastEventLog As String
    ''' <summary>
    ''' Seven rows. Column 0 is the day number as text ("1" for Sunday to "7" for Saturday) and
    ''' column 1 is the English day name. The weekly branch of the save uses it to turn names into
    ''' numbers it can subtract.
    ''' </summary>
    Dim WeekDay(6, 1) As String
    ''' <summary>
    ''' Fills the day table, then shows the machine name, replacing it with the saved settings only
    ''' when View is an empty string.
    ''' </summary>
    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WeekDay(0, 0) = "1"
        WeekDay(0, 1) = "Sunday"
        WeekDay(1, 0) = "2"
        WeekDay(1, 1) = "Monday"
        WeekDay(2, 0) = "3"
        WeekDay(2, 1) = "Tuesday"
        WeekDay(3, 0) = "4"
        WeekDay(3, 1) = "Wednesday"
        WeekDay(4, 0) = "5"
        WeekDay(4, 1) = "Thursday"
        WeekDay(5, 0) = "6"
        WeekDay(5, 1) = "Friday"
        WeekDay(6, 0) = "7"
        WeekDay(6, 1) = "Saturday"
        intpart = My.Computer.FileSystem.Drives.Count

        txtservername.Text = My.Computer.Name
        If objSettings.View = "" Then
            txtservername.Text = objSettings.Servername
            ' A blank saved server name falls back to the machine name, so ValidInput's server
            ' check passes for untouched saved settings.
            If txtservername.Text.Trim = "" Then
                txtservername.Text = My.Computer.Name
            End If
            txtalert.Text = objSettings.Alerttoemail
            txtCC.Text = objSettings.CC
            txtBCC.Text = objSettings.BCC
            txtsmtp.Text = objSettings.Smtpserver
            txtuser.Text = objSettings.Smtpusername
            txtpassword.Text = objSettings.Smtppassword
            ' A schedule type counts as saved when its first field is non-empty. clearcontrol
            ' empties the other types' fields before a save, so only one of these blocks normally
            ' runs. Each radio is checked before its combos are filled, because checking it raises
            ' CheckedChanged and clearcontrol would otherwise wipe the loaded values.
            If objSettings.DHours <> "" Then
                optdaily.Checked = True
                cmbdhours.Text = objSettings.DHours
                cmbdminutes.Text = objSettings.DMinutes
                cmbdam.Text = objSettings.DAMPM
            End If
            If objSettings.WDays <> "" Then
                optweekly.Checked = True
                cmbwdays.Text = objSettings.WDays
                cmbwhours.Text = objSettings.WHours
                cmbwminutes.Text = objSettings.WMinutes
                cmbwam.Text = objSettings.WAMPM
            End If
            If objSettings.MDays <> "" Then
                optmonthly.Checked = True
                cmbmdays.Text = objSettings.MDays
                cmbmhours.Text = objSettings.MHours
                cmbmminutes.Text = objSettings.MMinutes
                cmbmam.Text = objSettings.MAMPM
            End If
        End If


    End Sub
    ''' <summary>
    ''' clearcontrol runs on every change, both when a radio is checked and when it is unchecked, so
    ''' switching the schedule type empties all schedule combos, including those of the newly chosen
    ''' type.
    ''' </summary>
    Private Sub optweekly_checkedchange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optweekly.CheckedChanged
        If optweekly.Checked = True Then
            grpweekly.Enabled = True
        Else
            grpweekly.Enabled = False
        End If
        clearcontrol()
    End Sub
    Private Sub optmonthly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optmonthly.CheckedChanged
        clearcontrol()
        If optmonthly.Checked = True Then
            grpmonthly.Enabled = True
        Else
            grpmonthly.Enabled = False
        End If
    End Sub
    Private Sub optdaily_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optdaily.CheckedChanged
        clearcontrol()
        If optdaily.Checked = True Then
            grpdaily.Enabled = True
        Else
            grpdaily.Enabled = False
        End If
    End Sub
    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Common checks come first, then the checks for the selected schedule. The last run time is
    ''' computed next, and the settings are sent to objSettings.Update. Any exit before Update saves
    ''' nothing. Exceptions, for example a CDate that cannot parse the built text, are shown in a
    ''' message box.
    ''' </summary>
    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Try
            If ValidInput() = False Then
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            ' Tables are recreated on every save because addcolumn adds columns by name. Adding to
            ' a reused table would throw on the second save with a duplicate column name.
            dtTable = New DataTable
            dtLastRun = New DataTable
            dtLastEventLog = New DataTable
            If optdaily.Checked = True Then
                ' The daily last run is yesterday at the chosen time, today once that has passed. It
                ' is built before validation, but nothing is saved if a check below exits.
                lastrun = Today.AddDays(-1) + " " + cmbdhours.Text + ":" + cmbdminutes.Text + ":00 " + cmbdam.Text
                LastEventLog = Today.AddDays(-1) + " " + cmbdhours.Text + ":" + cmbdminutes.Text + ":00 " + cmbdam.Text
                If cmbdhours.Text = "" Then
                    MessageBox.Show("Please select hours.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbdhours.Focus()
                    Exit Sub
                End If
                If cmbdminutes.Text = "" Then
                    MessageBox.Show("Please select minutes.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbdminutes.Focus()
                    Exit Sub
                End If
                ' Val reads empty or non-numeric text as 0, so a time whose hour and minute both
                ' read as zero is rejected here.
                If Val(cmbdhours.Text) = 0 And Val(cmbdminutes.Text) = 0 Then
                    MessageBox.Show("Please select hours and minutes.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbdhours.Focus()
                    Exit Sub
                End If

                ' AM/PM is required only while its combo is visible. When it is hidden, its text
                ' is appended to the time as it stands.
                If cmbdam.Visible = True Then
                    If cmbdam.Text = "" Then
                        MessageBox.Show("Please select AM/PM.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbdam.Focus()
                        Exit Sub
                    End If
                End If
                ' A time already past today makes today the last run, as for the weekly day.
                Dim dttoday As Date = CDate(lastrun).AddDays(1)
                If DateDiff(DateInterval.Minute, dttoday, Date.Now) >= 0 Then
                    ' Assigning a Date to the String field formats it with the current culture,
                    ' and CDate in Settings code may later parse it back.
                    lastrun = dttoday
                    LastEventLog = dttoday
                End If
            End If
            If optweekly.Checked = True Then
                Dim val_today As Integer
                Dim val_selweekday As Integer
                Dim intDayDiff As Integer = 0
                Dim datselected As DateTime

                If cmbwdays.Text = "" Then
                    MessageBox.Show("Please select days.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbwdays.Focus()
                    Exit Sub
                End If

                If cmbwhours.Text = "" Then
                    MessageBox.Show("Please select hours.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbwhours.Focus()
                    Exit Sub
                End If
                If cmbwminutes.Text = "" Then
                    MessageBox.Show("Please select minutes.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbwminutes.Focus()
                    Exit Sub
                End If
                If cmbwam.Visible = True Then
                    If cmbwam.Text = "" Then
                        MessageBox.Show("Please select AM/PM.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbwam.Focus()
                        Exit Sub
                    End If
                End If
                ''''''''''' Calculate the weekly automatic restart '''''''
                For intDayVal = 0 To 6
                    ' Finds today's number by comparing names with today's English day name, as
                    ' the table holds, whatever the current culture.
                    If WeekDay(intDayVal, 1).ToLower = Today.DayOfWeek.ToString.ToLower Then
                        val_today = Val(WeekDay(intDayVal, 0))
                        Exit For
                    End If
                Next

                For intDayVal = 0 To 6
                    If WeekDay(intDayVal, 1).ToLower = cmbwdays.Text.Trim.ToLower Then
                        val_selweekday = Val(WeekDay(intDayVal, 0))
                        Exit For
                    End If
                Next
                ''''''''''' Get Restart day ''''''''''''''
                intDayDiff = val_selweekday - val_today
                If intDayDiff >= 1 Then

                    datselected = Today.AddDays(intDayDiff)
                    lastrun = datselected.AddDays(-7) + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                    LastEventLog = datselected.AddDays(-7) + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                ElseIf intDayDiff <= -1 Then

                    datselected = Today.AddDays(intDayDiff)
                    lastrun = datselected + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                    LastEventLog = datselected + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                ElseIf intDayDiff = 0 Then
                    ' Same weekday as today. If today's slot is not ahead of now by whole minutes
                    ' (diff <= 0), today counts as the last run. Otherwise the last run is the
                    ' same day last week.
                    Dim strtempdate As Date = Date.Now.Date + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                    ' Measured from now to today's slot, so the sign is the reverse of the daily
                    ' and monthly checks: positive means the slot is still ahead.
                    Dim diff As Integer = DateDiff(DateInterval.Minute, Date.Now, strtempdate)
                    If diff <= 0 Then
                        lastrun = Date.Now.Date + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                        LastEventLog = Date.Now.Date + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                    Else
                        lastrun = Today.AddDays(-7) + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                        LastEventLog = Today.AddDays(-7) + " " + cmbwhours.Text + ":" + cmbwminutes.Text + ":00 " + cmbwam.Text
                    End If
                End If
            End If

            If optmonthly.Checked = True Then
                If cmbmdays.Text = "" Then
                    MessageBox.Show("Please select days.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbmdays.Focus()
                    Exit Sub
                End If

                If cmbmhours.Text = "" Then
                    MessageBox.Show("Please select hours.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbmhours.Focus()
                    Exit Sub
                End If
                If cmbmminutes.Text = "" Then
                    MessageBox.Show("Please select minutes.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbmminutes.Focus()
                    Exit Sub
                End If
                If cmbmam.Visible = True Then
                    If cmbmam.Text = "" Then
                        MessageBox.Show("Please select AM/PM.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbmam.Focus()
                        Exit Sub
                    End If
                End If
                ' The date is written and parsed by CDate under the current culture. The day list
                ' only goes up to 28, so every month has that day and AddMonths(-1) keeps it.
                Dim Currentmonth As Integer = Today.Month
                Dim Currentyear As Integer = Today.Year
                ' DateSerial builds this month's date for the chosen day. The + operator joins its
                ' text form with the hour and minute into one string, which CDate parses back
                ' below.
                Dim strtempdate As String = DateSerial(Currentyear, Currentmonth, Val(cmbmdays.Text)) + " " + cmbmhours.Text + ":" + cmbmminutes.Text + ":00"
                Dim diff As Integer = DateDiff(DateInterval.Minute, CDate(strtempdate), Date.Now)
                ' Example: today is 10 March. Day 05 gives a positive diff, so the last run is 5
                ' March. Day 15 gives a large negative diff, so the last run is 15 February. A
                ' slot still ahead, even by a minute, is this month's next run.
                If diff >= 0 Then
                    lastrun = strtempdate
                    LastEventLog = strtempdate
                Else
                    ' AddMonths returns a Date, which is stored as text in the current culture's
                    ' format.
                    lastrun = CDate(strtempdate).AddMonths(-1)
                    LastEventLog = CDate(strtempdate).AddMonths(-1)
                End If
            End If
            ' addcolumn must run before assignvalues because the rows are filled by column name.
            Call addcolumn()
            Call assignvalues()
            ' Update returns an empty string on success and an error message otherwise. Only on
            ' success is the restart prompt shown.
            Dim strUpdate As String = objSettings.Update
            If strUpdate = "" Then
                Startservice()
            Else
                MessageBox.Show(strUpdate, "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False at the first failing field, after showing a message and focusing that field.
    ''' Server name, alert address, SMTP server and user name are required. CC and BCC are checked
    ''' only when filled in. The password is not checked.
    ''' </summary>
    Private Function ValidInput() As Boolean
        Dim status As Boolean = False
        If txtservername.Text = "" Then
            MessageBox.Show("Please enter server name.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtservername.Focus()
            Return status
        End If
        ' The pattern is not anchored, so a field passes when any part of it looks like an
        ' address, for example a list of several addresses.
        Dim emailstr As New Regex("\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*")
        If txtalert.Text = "" Then
            MessageBox.Show("Please enter alert email id.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtalert.Focus()
            Return status
        ElseIf emailstr.IsMatch(txtalert.Text) = False Then
            MessageBox.Show("Please enter valid Email id", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtalert.Focus()
            Return status
        End If

        If txtCC.Text <> "" Then
            If emailstr.IsMatch(txtCC.Text) = False Then
                MessageBox.Show("Please enter valid Email id", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtCC.Focus()
                Return status
            End If
        End If
        If txtBCC.Text <> "" Then
            If emailstr.IsMatch(txtBCC.Text) = False Then
                MessageBox.Show("Please enter valid Email id", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtBCC.Focus()
                Return status
            End If
        End If


        If txtsmtp.Text = "" Then
            MessageBox.Show("Please enter SMTP server name.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtsmtp.Focus()
            Return status
        End If
        If txtuser.Text = "" Then
            MessageBox.Show("Please enter user name.", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtuser.Focus()
            Return status
        End If

        status = True
        Return status
    End Function
    ''' <summary>
    ''' Runs the same ValidInput checks, then sends a fixed test message built from the current
    ''' field values, not the saved ones. sendMail returns an empty string on success. A failure
    ''' shows its message and focuses the alert address.
    ''' </summary>
    Private Sub btnsendtestemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsendtestemail.Click
        If ValidInput() = False Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim objemail As New SendEMail()
        ' The alert address is passed twice, in the first and fourth positions, followed by the
        ' CC, BCC and SMTP fields.
        Dim mailstatus As String = objemail.sendMail(txtalert.Text, "Test Mail", "Please don't reply. This is test e-mail from Free Auto Reboot Utility.", txtalert.Text, txtCC.Text, txtBCC.Text, txtsmtp.Text, txtuser.Text, txtpassword.Text)
        If mailstatus = "" Then
            MessageBox.Show("Email has been sent successfully", "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(mailstatus, "Auto Periodic Restart", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtalert.Focus()
            Exit Sub
        End If
        Cursor.Current = Cursors.Default
        Dim result As DialogResult = MessageBox.Show("Do you want to save these settings? ", "Auto Periodic Restart", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            ' The click handler is reused directly. It ignores its sender and event arguments, so
            ' Nothing is fine, and it runs ValidInput again before saving.
            btnsave_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Defines the columns that assignvalues fills, in the order objSettings receives them. The two
    ''' run-time tables get one column each.
    ''' </summary>
    Private Sub addcolumn()
        dtTable.Columns.Add("servername")
        dtTable.Columns.Add("devices")
        dtTable.Columns.Add("alertemail")
        dtTable.Columns.Add("CC")
        dtTable.Columns.Add("BCC")
        dtTable.Columns.Add("smtpserver")
        dtTable.Columns.Add("smtpusername")
        dtTable.Columns.Add("smtpuserpassword")
        dtTable.Columns.Add("dailyhours")
        dtTable.Columns.Add("dailyminutes")
        dtTable.Columns.Add("dailyampm")
        dtTable.Columns.Add("weeklyday")
        dtTable.Columns.Add("weeklyhours")
        dtTable.Columns.Add("weeklyminutes")
        dtTable.Columns.Add("weeklyampm")
        dtTable.Columns.Add("monthlyday")
        dtTable.Columns.Add("monthlyhours")
        dtTable.Columns.Add("monthlyminutes")
        dtTable.Columns.Add("monthlyampm")
        dtLastRun.Columns.Add("LastRun")
        dtLastEventLog.Columns.Add("EventLogDate")
    End Sub
    ''' <summary>
    ''' Copies every schedule field, whatever the selected type. clearcontrol has already emptied
    ''' the unselected types, which is how Settings_Load later tells which type was saved. Each
    ''' table gets exactly one row before it is assigned to objSettings.
    ''' </summary>
    Private Sub assignvalues()
        Dim dr As DataRow = dtTable.NewRow
        ' "serverName" still finds the "servername" column because DataRow name lookup falls back
        ' to a case-insensitive match.
        dr("serverName") = txtservername.Text
        dr("alertemail") = txtalert.Text
        dr("CC") = txtCC.Text
        dr("BCC") = txtBCC.Text
        dr("smtpserver") = txtsmtp.Text
        dr("smtpusername") = txtuser.Text
        dr("smtpuserpassword") = txtpassword.Text
        dr("dailyhours") = cmbdhours.Text
        dr("dailyminutes") = cmbdminutes.Text
        dr("dailyampm") = cmbdam.Text
        dr("weeklyday") = cmbwdays.Text
        dr("weeklyhours") = cmbwhours.Text
        dr("weeklyminutes") = cmbwminutes.Text
        dr("weeklyampm") = cmbwam.Text
        dr("monthlyday") = cmbmdays.Text
        dr("monthlyhours") = cmbmhours.Text
        dr("monthlyminutes") = cmbmminutes.Text
        dr("monthlyampm") = cmbmam.Text
        dtTable.Rows.Add(dr)
        objSettings.dtTable = dtTable
        Dim dra As DataRow = dtLastRun.NewRow
        dra("LastRun") = lastrun
        dtLastRun.Rows.Add(dra)
        objSettings.dtLastRun = dtLastRun

        Dim dre As DataRow = dtLastEventLog.NewRow
        dre("EventLogDate") = LastEventLog
        dtLastEventLog.Rows.Add(dre)
        objSettings.dtLastEventLog = dtLastEventLog

    End Sub
    ''' <summary>
    ''' Resets all twelve schedule combos, not only those of the type that was turned off.
    ''' </summary>
    Private Sub clearcontrol()
        cmbdhours.SelectedIndex = -1
        cmbdminutes.Text = ""
        cmbdam.Text = ""

        cmbwdays.Text = ""
        cmbwhours.Text = ""
        cmbwminutes.Text = ""
        cmbwam.Text = ""

        cmbmdays.Text = ""
        cmbmhours.Text = ""
        cmbmminutes.Text = ""
        cmbmam.Text = ""
    End Sub
    ''' <summary>
    ''' Runs only after a successful update. Yes starts shutdown.exe with -r (restart) and -t 0 (no
    ''' delay). Exceptions are passed to Error_Handler_File with this method's name rather than
    ''' shown.
    ''' </summary>
    Private Sub Startservice()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim result As DialogResult = MessageBox.Show("Settings updated. Please click Yes to restart your machine now or No to restart later.", "Auto Periodic Restart", MessageBoxButtons.YesNo, MessageBoxIcon.None)
            If result = Windows.Forms.DialogResult.Yes Then
                Process.Start("shutdown.exe", "-r -t 0")
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Error_Handler_File("Startservice", ex.Message)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Process.Start hands the address to the shell, which opens it with the default handler
        ' for that kind of address.
        Process.Start("www.samplevendor.example")
    End Sub

    Private Sub cmbdam_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbdam.SelectedIndexChanged

    End Sub
End Class
