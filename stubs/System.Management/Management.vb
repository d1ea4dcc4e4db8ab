' Stand-in for the framework's System.Management (WMI), whose Mono build throws
' NotImplementedException. It holds only what SendEMail calls, and answers a Win32_NTLogEvent
' query from NTLogEvent.xml beside the program and this library: one row an event, with Logfile,
' Type, TimeGenerated (DMTF), SourceName, CategoryString, EventCode, Message and User.

''' <summary>
''' Runs a "SELECT * FROM Win32_NTLogEvent" query, keeping the events whose Logfile and Type are
''' among the query's logfile and type values (compared without case, as WMI does).
''' </summary>
Public Class ManagementObjectSearcher
    Private _query As String

    Public Sub New(ByVal queryString As String)
        _query = queryString
    End Sub

    Public Function [Get]() As List(Of ManagementObject)
        If Not Regex.IsMatch(_query, "^\s*SELECT\s+\*\s+FROM\s+Win32_NTLogEvent\b", RegexOptions.IgnoreCase) Then
            Throw New ManagementException("Invalid query: " & _query)
        End If
        Dim found As New List(Of ManagementObject)
        Dim strFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ManagementObjectSearcher).Assembly.Location), "NTLogEvent.xml")
        If Not IO.File.Exists(strFile) Then
            Return found
        End If
        Dim ds As New DataSet
        ds.ReadXml(strFile)
        If ds.Tables.Count = 0 Then
            Return found
        End If
        Dim logfiles As List(Of String) = Values("logfile")
        Dim types As List(Of String) = Values("type")
        For Each row As DataRow In ds.Tables(0).Rows
            Dim objEvent As New ManagementObject(row)
            If Matches(logfiles, objEvent("Logfile")) AndAlso Matches(types, objEvent("Type")) Then
                found.Add(objEvent)
            End If
        Next
        Return found
    End Function

    Private Function Values(ByVal strName As String) As List(Of String)
        Dim lst As New List(Of String)
        For Each m As Match In Regex.Matches(_query, "\b" & strName & "\s*=\s*'([^']*)'", RegexOptions.IgnoreCase)
            lst.Add(m.Groups(1).Value)
        Next
        Return lst
    End Function

    Private Shared Function Matches(ByVal wanted As List(Of String), ByVal value As Object) As Boolean
        If wanted.Count = 0 Then
            Return True
        End If
        Return value IsNot Nothing AndAlso wanted.Exists(Function(w) String.Equals(w, value.ToString, StringComparison.OrdinalIgnoreCase))
    End Function
End Class

''' <summary>
''' One event. A property that the event lacks answers Nothing, as WMI does.
''' </summary>
Public Class ManagementObject
    Private _row As DataRow

    Friend Sub New(ByVal row As DataRow)
        _row = row
    End Sub

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            If Not _row.Table.Columns.Contains(propertyName) OrElse _row.IsNull(propertyName) Then
                Return Nothing
            End If
            Return _row(propertyName)
        End Get
    End Property
End Class

Public NotInheritable Class ManagementDateTimeConverter
    ''' <summary>
    ''' Converts a DMTF date and time, yyyymmddHHMMSS.mmmmmmsUUU (UUU: minutes east of UTC, s its
    ''' sign), to this machine's local time.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        Dim dtGiven As DateTime = DateTime.ParseExact(dmtfDate.Substring(0, 14), "yyyyMMddHHmmss", CultureInfo.InvariantCulture)
        dtGiven = dtGiven.AddTicks(Long.Parse(dmtfDate.Substring(15, 6), CultureInfo.InvariantCulture) * 10)
        Dim intOffset As Integer = Integer.Parse(dmtfDate.Substring(21, 4), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture)
        Return DateTime.SpecifyKind(dtGiven.AddMinutes(-intOffset), DateTimeKind.Utc).ToLocalTime()
    End Function
End Class

Public Class ManagementException
    Inherits SystemException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
