''' <summary>
''' Holds the settings folder path under the common application-data folder, plus two helpers that
''' append timestamped text to Log.txt and AppFlow.txt there.
''' </summary>
Module modpublic

    Private lstProgramData As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    Private lstDirectoryName As String = "AutoReboot"
    Public lstSettingFiles As String = lstProgramData & "\" & lstDirectoryName

    ''' <summary>
    ''' Appends a framed block of text. The AutoReboot folder must already exist; otherwise the
    ''' StreamWriter constructor throws to the caller.
    ''' </summary>
    Sub Error_Handler_File(ByVal Form_Name As String, ByVal Error_Message As String)
        ' Error Logging
        Dim s As New System.IO.StreamWriter(lstSettingFiles & "\Log.txt", True)
        s.WriteLine("Exception List For Auto Periodic Restart")
        s.WriteLine("")
        s.WriteLine("----------------------------------")
        s.WriteLine(Date.Now)
        s.WriteLine("Form Name : " & Form_Name)
        s.WriteLine("Message : " & Error_Message)
        s.WriteLine("----------------------------------")
        s.WriteLine("")
        s.Close()
    End Sub

    ''' <summary>
    ''' Writes one line per call, prefixed with the current time in the current culture's format.
    ''' </summary>
    Sub ApplicationFlow(ByVal sMsg As String)
        Dim sWrite As New System.IO.StreamWriter(lstSettingFiles & "\AppFlow.txt", True)
        sWrite.WriteLine(Now.ToString & " : " & sMsg)
        sWrite.Close()
    End Sub

End Module
