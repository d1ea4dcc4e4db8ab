' Builds HTML e-mail reports of Windows event-log errors and warnings, read through WMI's
' Win32_NTLogEvent, and sends them over SMTP. sendMail covers the System log and lists only events
' newer than the date kept in EventLogEmail.xml beside the executable. UdpEventLogDate covers the
' Application log and adds user and host address to each row. Both build the whole body as one
' string and send only when a sender address is given. Failures are written through
' Error_Handler_File rather than thrown.
Imports System.Net.Mail
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Management
Imports System.Data
Public Class SendEMail
    ''' <summary>
    ''' This class only reads the file; it never writes it. Its first table's first row must hold an
    ''' EventLogDate column, and a missing file leaves the last date at Date's default.
    ''' </summary>
    Private _XMLEventLog As String = My.Application.Info.DirectoryPath & "\EventLogEmail.xml"

    ''' <summary>
    ''' Returns True when the body is built and then either sent or skipped because there is no
    ''' sender, and False when any step throws.
    ''' </summary>
    Public Function sendMail(ByVal fromaddress As String, ByVal strSubject As String, ByVal strBody As String _
                             , ByVal toaddress As String, ByVal CC As String, ByVal BCC As String _
                             , ByVal SMTPserver As String, _
                             ByVal SMTPuser As String, ByVal SMTPpassword As String) As Boolean
        Dim objMailMessage As New MailMessage()
        Dim LastLogRecivedDate As Date
        Dim DataBaseFileExistanceBoolNew As Boolean
        Dim ds As System.Data.DataSet
        Dim EventTimeSend As String
        Dim strText As String
        Dim intCountevent As Integer = 0
        Try
            DataBaseFileExistanceBoolNew = My.Computer.FileSystem.FileExists(_XMLEventLog)
            If DataBaseFileExistanceBoolNew = True Then

                ds = New DataSet
                ds.ReadXml(_XMLEventLog)
                ' Only the first row is read. A file with no table or row, or a value that is not
                ' a date, throws and ends in the Catch.
                LastLogRecivedDate = ds.Tables(0).Rows(0).Item("EventLogDate")

            End If

            strText = String.Empty
            strText = strText & "<html><head>"
            strText = strText & "<title></title>"
            strText = strText & "</head>"
            strText = strText & "<body><Font face=" & """" & "tahoma" & """" & " size=" & """" & "2" & """" & ">"
            strText = strText & "<br>"
            strText = strText & strBody & "<br>"
            ' With no XML file, LastLogRecivedDate keeps Date's default of midnight on 1 January
            ' of year 1, which equals CDate("12:00:00 AM"), so the heading reads Critical Event
            ' Log instead of a since-date.
            If LastLogRecivedDate = CDate("12:00:00 AM") Then

                strText = strText & "Critical Event Log"

            Else

                strText = strText & "Critical Events since : " & Convert.ToString(LastLogRecivedDate)

            End If

            strText = strText & "<Table Border=1 cellspacing=0>"
            strText = strText & "<tr>"
            strText = strText & "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & "Type" & "</font>" & "</td>"
            strText = strText & "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & "Date" & "</font>" & "</td>"
            strText = strText & "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & "Time" & "</font>" & "</td>"
            strText = strText & "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & "Source" & "</font>" & "</td>"
            strText = strText & "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & "Category" & "</font>" & "</td>"
            strText = strText & "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & "Event" & "</font>" & "</td>"
            strText = strText & "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & "Description" & "</font>" & "</td>"
            strText = strText & "</tr>"
            Xs.CheckCharacters = True

            ipaddr = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString

            Xs.CloseOutput = True

            ' This is a WQL query for System-log entries of type error or warning. The For Each
            ' below has no As clause, so it assigns to the class field objMgmt rather than to a
            ' new local.
            Dim ManagementLogreader As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_NTLogEvent where logfile='System'and (type='error'or type='warning')")
            For Each objMgmt In ManagementLogreader.Get
                ' The event time is rebuilt as date text plus short-time text and parsed back with
                ' CDate, so seconds are dropped and the round trip follows the current culture.
                ' For example, with a stored date of 10:15:00, an event at 10:15:42 becomes 10:15
                ' and does not count as newer.
                EventTimeSend = CStr(ManagementDateTimeConverter.ToDateTime((objMgmt("TimeGenerated").ToString)).Date) & " " & ManagementDateTimeConverter.ToDateTime(CStr(objMgmt("TimeGenerated"))).ToShortTimeString()
                If CDate(EventTimeSend) > LastLogRecivedDate Then

                    Dim strCategory, strNtlogevent, ntlogevenUserName As String
                    ' Counts only the rows added here; the subject line reports this count.
                    intCountevent = intCountevent + 1
                    ' IIf evaluates both branches. The late-bound compare treats a Nothing
                    ' category like an empty string, so either case gives None.
                    strCategory = Microsoft.VisualBasic.IIf(objMgmt("CategoryString") = "", "None", objMgmt("CategoryString"))
                    ntlogevenUserName = Microsoft.VisualBasic.IIf(objMgmt("user") = "", "N\A", objMgmt("user"))
                    If objMgmt("message") Is Nothing Then
                        strNtlogevent = "N/A"
                    Else
                        strNtlogevent = objMgmt("message").ToString
                        ' Removes every apostrophe one at a time, so "can't reach" becomes "cant
                        ' reach". Other HTML-sensitive characters are left as they are.
                        Do While strNtlogevent.Contains("'")
                            Dim indexSingleQ As Integer = strNtlogevent.IndexOf("'")
                            strNtlogevent = strNtlogevent.Remove(indexSingleQ, 1)
                        Loop
                    End If
                    strText = strText & "<tr>"

                    ' Builds seven cells in the same order as the header row: type, date, time,
                    ' source, category, event code and trimmed message.
                    Dim strEventRow As String = "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & objMgmt("type").ToString & "<Font>" & "</td>" & _
                    "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & CStr(ManagementDateTimeConverter.ToDateTime(objMgmt("TimeGenerated").ToString).Date) & "</Font>" & "</td>" & _
                    "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & ManagementDateTimeConverter.ToDateTime(CStr(objMgmt("TimeGenerated"))).ToShortTimeString() & "</Font>" & "</td>" & _
                    "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & objMgmt("SourceName").ToString & "</Font>" & "</td>" & _
                    "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & strCategory & "</font>" & "</td>" & _
                    "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & objMgmt("EventCode").ToString & "</td>" & _
                    "<td>" & "<Font face=" & """" & "tahoma" & """" & " size=" & """" & "1.5" & """" & ">" & strNtlogevent.Trim & "</font>" & "</td>"

                    strText = strText & strEventRow & "</tr>"

                End If

            Next

            strText = strText & "</Table>"
            strText = strText & "<br><br><br><br>This alert has been generated by Free Auto Reboot utility from Example Software. For more information please visit <a href=" & """" & "http://www.examplesoftware.example" & """" & ">" & "www.examplesoftware.example" & "</a>"
            strText = strText & "</font></body>"
            strText = strText & "</html>"
            ' With an empty fromaddress the report is still built, but no mail is sent and True is
            ' still returned.
            If Len(fromaddress) > 0 Then
                objMailMessage.From = New MailAddress(fromaddress)
                ' MailAddressCollection.Add takes a comma-separated list, so toaddress, CC and BCC
                ' can each name several recipients. An empty toaddress throws here.
                objMailMessage.To.Add(toaddress)
                If Not CC = "" Then
                    objMailMessage.CC.Add(CC)
                End If
                If Not BCC = "" Then
                    objMailMessage.Bcc.Add(BCC)
                End If
                ' With three matching events the subject ends in "(3 Events)". Date.Now is
                ' formatted by the current culture.
                objMailMessage.Subject = strSubject & ": " & Date.Now & " (" & intCountevent & " Events)"

                objMailMessage.Body = strText
                objMailMessage.IsBodyHtml = True
                ' UTF-8 is sent as base64, which keeps each line of the one-line HTML body within
                ' SMTP's limit of 1000 characters.
                objMailMessage.BodyEncoding = System.Text.Encoding.UTF8

                'Set SMTP mail transport
                Using SmtpMail As New SmtpClient(SMTPserver)
                    ' SmtpClient(host) uses the default port 25 without SSL. Credentials are
                    ' always built from the two strings passed in.
                    SmtpMail.Credentials = New Net.NetworkCredential(SMTPuser, SMTPpassword)
                    SmtpMail.Send(objMailMessage)
                End Using
            End If

            fromaddress = String.Empty
            Return True
        Catch ex As Exception
            ' Only the exception message is logged, under the tag "email Class".
            Error_Handler_File("email Class", ex.Message)
            Return False
        Finally
            ' Runs on both success and failure, after the Using block has already disposed the
            ' client.
            objMailMessage.Dispose()
            objMailMessage = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Both functions' For Each loops assign to this field, so after a call it holds the last event
    ''' read.
    ''' </summary>
    Public objMgmt As ManagementObject

    ''' <summary>
    ''' Holds the first address in this host's DNS entry. It is looked up when the object is created
    ''' and again on each call of either function, but only UdpEventLogDate puts it in the report.
    ''' </summary>
    Private ipaddr As String = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString
    Dim Xs As New System.Xml.XmlWriterSettings()
    Dim Xw As Xml.XmlWriter

    ''' <summary>
    ''' Walks Application-log errors and warnings and emails an HTML body. Returns False only when
    ''' an exception is caught and logged.
    ''' </summary>
    Public Function UdpEventLogDate(ByVal fromaddress As String, ByVal strSubject As String, ByVal strBody As String _
                             , ByVal toaddress As String, ByVal CC As String, ByVal BCC As String _
                             , ByVal SMTPserver As String, _
                             ByVal SMTPuser As String, ByVal SMTPpassword As String) As Boolean
        Dim objMailMessage As New MailMessage()
        Try
            Dim DataBaseFileExistanceBoolNew As Boolean
            DataBaseFileExistanceBoolNew = My.Computer.FileSystem.FileExists(_XMLEventLog)
            Dim LastLogRecivedDate As Date
            If DataBaseFileExistanceBoolNew = True Then

                Dim dsTemp As System.Data.DataSet
                dsTemp = New DataSet
                dsTemp.ReadXml(_XMLEventLog)
                ' The stored date is read here, but the loop below never compares against it, so
                ' every Application error and warning that WMI returns gets a row.
                LastLogRecivedDate = dsTemp.Tables(0).Rows(0).Item("EventLogDate")

            End If

            Dim strText As String
            strText = String.Empty
            strText = strText & "<html><head>"
            strText = strText & "<title></title>"
            strText = strText & "</head>"
            strText = strText & "<body><Font face=" & """" & "tahoma" & """" & " size=" & """" & "2" & """" & ">"
            ' Unlike sendMail, this table has no header row and no border.
            strText = strText & "<Table>"

            Xs.CheckCharacters = True

            ipaddr = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString

            Xs.CloseOutput = True
            Dim ManagementLogreader As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_NTLogEvent where logfile='Application'and (type='error'or type='warning')")
            For Each objMgmt In ManagementLogreader.Get

                Dim strCategory, strNtlogevent, UserName, strLogFields As String

                strCategory = Microsoft.VisualBasic.IIf(objMgmt("CategoryString") = "", "None", objMgmt("CategoryString"))

                UserName = Microsoft.VisualBasic.IIf(objMgmt("user") = "", "N\A", objMgmt("user"))

                If objMgmt("message") Is Nothing Then
                    strNtlogevent = "N/A"
                Else
                    strNtlogevent = objMgmt("message").ToString
                    Do While strNtlogevent.Contains("'")
                        Dim indexSingleQ As Integer = strNtlogevent.IndexOf("'")
                        strNtlogevent = strNtlogevent.Remove(indexSingleQ, 1)
                    Loop
                End If
                strText = strText & "<tr>"
                ' Joins nine fields with tabs: type, date, short time, source, category, event
                ' code, message, user and host address.
                strLogFields = objMgmt("type").ToString & "" & vbTab & CStr(ManagementDateTimeConverter.ToDateTime((objMgmt("TimeGenerated").ToString())).Date) & vbTab & _
                               ManagementDateTimeConverter.ToDateTime(CStr(objMgmt("TimeGenerated"))).ToShortTimeString() & vbTab & _
                               objMgmt("SourceName").ToString & vbTab & _
                               strCategory & vbTab & _
                               objMgmt("EventCode").ToString & vbTab & _
                               strNtlogevent & vbTab & _
                               UserName & vbTab & _
                               ipaddr
                ' Each tab becomes a cell boundary, so the nine fields give nine cells. A tab
                ' inside the message text would also split it into an extra cell.
                strText = strText & "<td>" & Replace(strLogFields, vbTab, "</td><td>") & "</td>"


                strText = strText & "</tr>"

            Next
            strText = strText & "</Table>"
            strText = strText & "</font></body>"
            strText = strText & "</html>"
            If Len(fromaddress) > 0 Then
                objMailMessage.From = New MailAddress(fromaddress)
                objMailMessage.To.Add(toaddress)
                If Not CC = "" Then
                    objMailMessage.CC.Add(CC)
                End If
                If Not BCC = "" Then
                    objMailMessage.Bcc.Add(BCC)
                End If
                ' Unlike sendMail, no event count is added; the subject is the caller's text and
                ' the current time, padded with spaces.
                objMailMessage.Subject = " " & strSubject & ": " & Date.Now & " "

                objMailMessage.Body = strText
                objMailMessage.IsBodyHtml = True
                objMailMessage.BodyEncoding = System.Text.Encoding.UTF8

                'Set SMTP mail transport
                Using SmtpMail As New SmtpClient(SMTPserver)
                    SmtpMail.Credentials = New Net.NetworkCredential(SMTPuser, SMTPpassword)
                    SmtpMail.Send(objMailMessage)
                End Using
            End If

            Return True

        Catch ex1 As Management.ManagementException
            ' Both handlers log the full ex.ToString, including the stack trace, under the same
            ' applicationevent tag.
            Error_Handler_File("applicationevent", ex1.ToString)
        Catch ex As Exception
            Error_Handler_File("applicationevent", ex.ToString)
        Finally
            objMailMessage.Dispose()
        End Try

    End Function

End Class
