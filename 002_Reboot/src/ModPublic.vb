Imports System.IO

Module ModPublic
    Dim lstProgramData As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    Dim lstDirectoryName As String = "AutoReboot"
    Public lstSettingFiles As String = lstProgramData & "\" & lstDirectoryName

    Public Sub Error_Handler_File(ByVal Form_Name As String, ByVal Error_Message As String)
        ' Appends to Log.txt, creating the AutoReboot folder and the file if missing: a test mail
        ' can fail before the first save has made the folder.
        Directory.CreateDirectory(lstSettingFiles)
        Dim sw As New StreamWriter(lstSettingFiles & "\Log" & ".txt", True)
        sw.WriteLine("Exception List For Auto Periodic Shutdown")
        sw.WriteLine("")
        sw.WriteLine("----------------------------------")
        ' Local time, formatted by the current culture.
        sw.WriteLine(System.DateTime.Now)
        sw.WriteLine("Form Name : " & Form_Name)
        sw.WriteLine("Message : " & Error_Message)
        sw.WriteLine("----------------------------------")
        sw.WriteLine("")
        sw.Close()
    End Sub

End Module
