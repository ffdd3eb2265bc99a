''' <summary>
''' The Manager window (003) against the service manager stand-in (stubs/ServiceControl) running the
''' small service of tests/TestService under the Manager's settings (IserverService, IserverLog,
''' IserverSource): its menu commands and its status timer are driven as a user and the clock would.
''' </summary>
Public Class ManagerTests
    Private Const Port As String = "17001"

    <Fact>
    Public Sub StartCommandStopAndKillReachTheServiceAndShowInTheWindow()
        Dim root As String = TestEnv.RepoRoot
        Dim work As String = IO.Path.Combine(IO.Path.GetTempPath(), "manager-" & Guid.NewGuid().ToString("N"))
        Dim oldLog As String = Environment.GetEnvironmentVariable("MONO_EVENTLOG_TYPE")
        Dim oldDir As String = Environment.CurrentDirectory
        Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", "local:" & work)
        Environment.SetEnvironmentVariable("SERVICE_CONTROL_PORT", Port)
        Dim host As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --port {1} --name IserverService ""{2}""",
            IO.Path.Combine(root, "bin", "ServiceHost", "ServiceHost.exe"), Port, IO.Path.Combine(root, "bin", "TestService", "TestService.exe"))) With {.UseShellExecute = False})
        Dim form As IserverManager.Manager = Nothing
        Try
            ' The icons are read from the working folder, beside the Manager's exe.
            Environment.CurrentDirectory = IO.Path.GetDirectoryName(GetType(IserverManager.Manager).Assembly.Location)
            form = New IserverManager.Manager()
            ' What Load does once the settings are chosen, with the settings of the Manager's app.config.
            Dim config As New Xml.XmlDocument()
            config.Load(IO.Path.Combine(root, "003_IserverManager", "src", "app.config"))
            Dim settings As ArrayList = CType(New IserverManager.ServiceSettingsConfigurationSectionHandler().Create(Nothing, Nothing, config.SelectSingleNode("/configuration/serviceSettingsSection")), ArrayList)
            Member(form, "m_ServiceSettings", settings(0))
            Member(form, "Init")
            Dim handle As IntPtr = form.Handle

            Assert.Equal("Stopped", WaitForState(form, "Stopped").Last())
            Click(form, "C1Command2") ' File -> Start Service
            Assert.Equal(New String() {"StartPending", "Running"}, WaitForState(form, "Running"))
            Dim jobs As Windows.Forms.ListView = CType(Member(form, "JobLV"), Windows.Forms.ListView)
            Click(form, "TrunkSync_MenuItem") ' Parancsok -> Törzsadatok letöltése: custom command 128
            WaitUntil(Function() jobs.Items.Count = 1)
            Assert.Equal(New String() {"1", "Command", "128", "Waiting"}, jobs.Items(0).SubItems.Cast(Of Windows.Forms.ListViewItem.ListViewSubItem)().Skip(1).Select(Function(s) s.Text).ToArray())
            Assert.Equal("9.8.7", CType(Member(form, "VersionPanel"), Windows.Forms.StatusBarPanel).Text)

            Click(form, "C1Command3") ' File -> Stop Service; the service drops its job on stopping
            Assert.Equal(New String() {"StopPending", "Stopped"}, WaitForState(form, "Stopped"))
            ' The status bar's icon panel turns to the not-running icon.
            Assert.Same(form.GetType().GetField("falseIcon", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form), CType(Member(form, "IconPanel"), Windows.Forms.StatusBarPanel).Icon)
            WaitUntil(Function() jobs.Items.Count = 0)

            Click(form, "C1Command2")
            WaitForState(form, "Running")
            Click(form, "C1Command5") ' File -> Kill Service
            Assert.Equal("Stopped", WaitForState(form, "Stopped").Last())
        Finally
            If form IsNot Nothing Then form.Dispose()
            Environment.CurrentDirectory = oldDir
            Environment.SetEnvironmentVariable("MONO_EVENTLOG_TYPE", oldLog)
            host.Kill()
        End Try
    End Sub

    ''' <summary>Runs the status timer's tick until the status bar shows the state; gives the states it showed, in order.</summary>
    Private Shared Function WaitForState(ByVal form As Windows.Forms.Form, ByVal state As String) As String()
        Dim seen As New List(Of String)
        Dim panel As Windows.Forms.StatusBarPanel = CType(Member(form, "StatePanel"), Windows.Forms.StatusBarPanel)
        WaitUntil(Function()
                      Member(form, "StateTimer_Tick", Nothing, System.EventArgs.Empty)
                      If panel.Text <> "Unable to connect to the service." AndAlso (seen.Count = 0 OrElse seen.Last() <> panel.Text) Then seen.Add(panel.Text)
                      Return panel.Text = state
                  End Function)
        Return seen.ToArray()
    End Function

    Private Shared Sub WaitUntil(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(30)
        Do Until condition()
            Assert.True(Date.Now < deadline, "timed out")
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Private Shared Sub Click(ByVal form As Windows.Forms.Form, ByVal command As String)
        CType(Member(form, command), C1.Win.C1Command.C1Command).PerformClick()
    End Sub

    ''' <summary>Reads a Friend or Private member of the form, sets a field (one argument) or calls a method.</summary>
    Private Shared Function Member(ByVal form As Windows.Forms.Form, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Const flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
        Dim method As Reflection.MethodInfo = form.GetType().GetMethod(name, flags)
        If method IsNot Nothing Then Return method.Invoke(form, args)
        Dim prop As Reflection.PropertyInfo = form.GetType().GetProperty(name, flags)
        If prop IsNot Nothing Then Return prop.GetValue(form, Nothing)
        If args.Length = 1 Then form.GetType().GetField(name, flags).SetValue(form, args(0))
        Return Nothing
    End Function
End Class
