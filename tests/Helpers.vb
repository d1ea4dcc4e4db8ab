' Shared by the tests: a fresh settings folder, the stubs on PATH, the window driven as a user
' drives it (its message boxes answered), and the mails that the SMTP server received.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers
    Public ReadOnly SettingsFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "AutoReboot")
    Public ReadOnly StubLog As String = IO.Path.Combine(IO.Path.GetTempPath(), "auto-reboot-stubs.log")

    ''' <summary>
    ''' Nothing saved, no stub called, and the stubs first on PATH.
    ''' </summary>
    Public Sub Reset()
        If IO.Directory.Exists(SettingsFolder) Then IO.Directory.Delete(SettingsFolder, True)
        IO.File.Delete(SettingsFolder)
        IO.File.Delete(StubLog)
        Environment.SetEnvironmentVariable("STUB_LOG", StubLog)
        Dim stubs As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(stubs) Then
            Environment.SetEnvironmentVariable("PATH", stubs & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    ''' <summary>
    ''' The lines that the stubs recorded, waiting a little for a started stub to finish.
    ''' </summary>
    Public Function StubCalls(Optional ByVal wait As Boolean = True) As String()
        Dim until As Date = Date.Now.AddSeconds(If(wait, 5, 1))
        Do While Not IO.File.Exists(StubLog) AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        Loop
        Threading.Thread.Sleep(200)
        Return If(IO.File.Exists(StubLog), IO.File.ReadAllLines(StubLog), New String() {})
    End Function

    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Sets the fields given as "name=value"; a radio button named alone is chosen.
    ''' </summary>
    Public Sub Fill(ByVal form As Form, ByVal ParamArray fields() As String)
        For Each field As String In fields
            Dim parts() As String = field.Split("="c)
            Dim ctl As Control = Find(Of Control)(form, parts(0))
            If TypeOf ctl Is RadioButton Then
                CType(ctl, RadioButton).Checked = True
            Else
                ctl.Text = parts(1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Presses the button and answers each message box that it opens with the next answer (OK
    ''' once they run out). Returns the boxes' texts.
    ''' </summary>
    Public Function Press(ByVal form As Form, ByVal button As String, ByVal ParamArray answers() As DialogResult) As List(Of String)
        Dim texts As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray
                    If box IsNot form AndAlso box.Visible AndAlso answered.Add(box) Then
                        ' Mono's message box keeps its text in this field.
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                        box.DialogResult = If(texts.Count <= answers.Length, answers(texts.Count - 1), DialogResult.OK)
                    End If
                Next
            End Sub
        timer.Start()
        Find(Of Button)(form, button).PerformClick()
        timer.Dispose()
        Return texts
    End Function

    ''' <summary>
    ''' The mails received for the address, their base64 bodies decoded.
    ''' </summary>
    Public Function MailsTo(ByVal address As String) As List(Of String)
        Dim mails As New List(Of String)
        Dim folder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("SMTP_MAILBOX"), "new")
        If IO.Directory.Exists(folder) Then
            For Each file As String In IO.Directory.GetFiles(folder)
                Dim mail As String = IO.File.ReadAllText(file)
                Dim parts() As String = mail.Split({vbLf & vbLf}, 2, StringSplitOptions.None)
                If parts(0).Contains("Content-Transfer-Encoding: base64") Then
                    mail = parts(0) & vbLf & vbLf & Text.Encoding.UTF8.GetString(Convert.FromBase64String(parts(1)))
                End If
                If mail.Contains(address) Then mails.Add(mail)
            Next
        End If
        Return mails
    End Function

    ''' <summary>
    ''' The first row of the saved XML table in the file.
    ''' </summary>
    Public Function SavedRow(ByVal file As String) As DataRow
        Dim ds As New DataSet
        ds.ReadXml(file)
        Return ds.Tables(0).Rows(0)
    End Function
End Module
