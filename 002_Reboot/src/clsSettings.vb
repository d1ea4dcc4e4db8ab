''' <summary>
''' Keeps the settings and the last run as XML files under lstSettingFiles, and the event-log date
''' in EventLogEmail.xml next to the executable, where the service's SendEMail reads it. View and
''' Update return an empty string on success, otherwise the error text. The service part compiles
''' this file too.
''' </summary>
Public Class clsSettings
    Public dtTable As DataTable
    Public dtLastRun As DataTable
    Public dtLastEventLog As DataTable

    Public Servername, Alerttoemail, CC, BCC, Smtpserver, Smtpusername, Smtppassword As String
    Public DHours, DMinutes, DAMPM, WDays, WHours, WMinutes, WAMPM, MDays, MHours, MMinutes, MAMPM As String
    Public LastRun As String

    Private _XMLSettings As String = lstSettingFiles & "\Settings.xml"
    Private _XMLLastRun As String = lstSettingFiles & "\LastRun.xml"
    Private _XMLEventLog As String = My.Application.Info.DirectoryPath & "\EventLogEmail.xml"

    ''' <summary>
    ''' Loads the saved row into the fields (dtTable keeps it) and the last run into LastRun.
    ''' </summary>
    Public Function View() As String
        Try
            If My.Computer.FileSystem.FileExists(_XMLSettings) = False Then
                Return "No settings have been saved."
            End If
            Dim ds As New DataSet
            ds.ReadXml(_XMLSettings)
            dtTable = ds.Tables(0)
            Dim dr As DataRow = dtTable.Rows(0)
            Servername = dr("servername").ToString
            Alerttoemail = dr("alertemail").ToString
            CC = dr("CC").ToString
            BCC = dr("BCC").ToString
            Smtpserver = dr("smtpserver").ToString
            Smtpusername = dr("smtpusername").ToString
            Smtppassword = dr("smtpuserpassword").ToString
            DHours = dr("dailyhours").ToString
            DMinutes = dr("dailyminutes").ToString
            DAMPM = dr("dailyampm").ToString
            WDays = dr("weeklyday").ToString
            WHours = dr("weeklyhours").ToString
            WMinutes = dr("weeklyminutes").ToString
            WAMPM = dr("weeklyampm").ToString
            MDays = dr("monthlyday").ToString
            MHours = dr("monthlyhours").ToString
            MMinutes = dr("monthlyminutes").ToString
            MAMPM = dr("monthlyampm").ToString

            Dim dsLastRun As New DataSet
            dsLastRun.ReadXml(_XMLLastRun)
            LastRun = dsLastRun.Tables(0).Rows(0).Item("LastRun").ToString
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Writes dtTable, dtLastRun and dtLastEventLog, creating the settings folder first.
    ''' </summary>
    Public Function Update() As String
        Try
            My.Computer.FileSystem.CreateDirectory(lstSettingFiles)
            dtTable.TableName = "Settings"
            dtTable.WriteXml(_XMLSettings, XmlWriteMode.WriteSchema)
            dtLastRun.TableName = "LastRun"
            dtLastRun.WriteXml(_XMLLastRun, XmlWriteMode.WriteSchema)
            dtLastEventLog.TableName = "EventLog"
            dtLastEventLog.WriteXml(_XMLEventLog, XmlWriteMode.WriteSchema)
            Return ""
        Catch ex As Exception
            Error_Handler_File("clsSettings", ex.Message)
            Return ex.Message
        End Try
    End Function

End Class
