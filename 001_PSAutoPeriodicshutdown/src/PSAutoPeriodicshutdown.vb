''' <summary>
''' The service that ProjectInstaller registers. Once a minute it reads the schedule that the
''' settings window saved; when the next restart is due it mails the event-log report, records the
''' run and restarts the machine.
''' </summary>
Public Class PSAutoPeriodicshutdown
    Inherits System.ServiceProcess.ServiceBase

    Private WithEvents tmrCheck As New System.Timers.Timer(60000)

    Public Sub New()
        Me.ServiceName = "ZENRIVAN-Auto Periodic Restart"
    End Sub

    Shared Sub Main()
        System.ServiceProcess.ServiceBase.Run(New PSAutoPeriodicshutdown())
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        My.Computer.FileSystem.CreateDirectory(lstSettingFiles)
        ApplicationFlow("Service started")
        tmrCheck.Start()
    End Sub

    Protected Overrides Sub OnStop()
        tmrCheck.Stop()
        ApplicationFlow("Service stopped")
    End Sub

    Private Sub tmrCheck_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrCheck.Elapsed
        ' Held while a check runs: a slow mail server must not let a second check restart again.
        tmrCheck.Stop()
        CheckRestart()
        tmrCheck.Start()
    End Sub

    ''' <summary>
    ''' The next restart is the last run plus one period. When several periods have passed, the
    ''' latest scheduled time not after now is recorded, so the machine restarts once.
    ''' </summary>
    Public Sub CheckRestart()
        Try
            Dim objSettings As New clsSettings()
            If objSettings.View <> "" Then
                Exit Sub
            End If
            Dim dtNow As Date = Date.Now
            Dim dtNextRun As Date = NextRun(objSettings, CDate(objSettings.LastRun))
            If dtNextRun > dtNow Then
                Exit Sub
            End If
            Do While NextRun(objSettings, dtNextRun) <= dtNow
                dtNextRun = NextRun(objSettings, dtNextRun)
            Loop
            ApplicationFlow("Restart due at " & dtNextRun)

            Dim objEmail As New SendEMail()
            Dim strSubject As String = "Critical events of " & objSettings.Servername
            Dim strBody As String = objSettings.Servername & " is restarting as scheduled."
            objEmail.sendMail(objSettings.Alerttoemail, strSubject, strBody, objSettings.Alerttoemail, objSettings.CC, objSettings.BCC, objSettings.Smtpserver, objSettings.Smtpusername, objSettings.Smtppassword)
            ApplicationFlow("System event log mailed")
            objEmail.UdpEventLogDate(objSettings.Alerttoemail, strSubject, strBody, objSettings.Alerttoemail, objSettings.CC, objSettings.BCC, objSettings.Smtpserver, objSettings.Smtpusername, objSettings.Smtppassword)
            ApplicationFlow("Application event log mailed")

            objSettings.dtLastRun = OneRow("LastRun", dtNextRun)
            objSettings.dtLastEventLog = OneRow("EventLogDate", dtNow)
            If objSettings.Update = "" Then
                ApplicationFlow("Run recorded, restarting")
                Process.Start("shutdown.exe", "-r -t 0")
            End If
        Catch ex As Exception
            Error_Handler_File("PSAutoPeriodicshutdown", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One month, one week or one day after dtRun, by the saved frequency (the monthly day wins
    ''' over the weekly day, and that over the daily time, as the settings window reads them).
    ''' </summary>
    Private Function NextRun(ByVal objSettings As clsSettings, ByVal dtRun As Date) As Date
        If objSettings.MDays <> "" Then
            Return dtRun.AddMonths(1)
        End If
        If objSettings.WDays <> "" Then
            Return dtRun.AddDays(7)
        End If
        Return dtRun.AddDays(1)
    End Function

    Private Function OneRow(ByVal strColumn As String, ByVal dtValue As Date) As DataTable
        Dim dtTable As New DataTable
        dtTable.Columns.Add(strColumn)
        dtTable.Rows.Add(CStr(dtValue))
        Return dtTable
    End Function

End Class
