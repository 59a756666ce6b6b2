<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Its shared helpers serve ClientPortTests too; tests run one at a time, per the assembly
''' attribute above, because UseFreePort sets a variable for the whole process that each shown form
''' reads.
''' </summary>
Public Class FormTests

    ''' <summary>Points the client port at a free port of this machine.</summary>
    Friend Shared Function UseFreePort() As Integer
        ' Port 0 lets the system pick a free port; the probe is stopped again so that the form's
        ' server can listen on it.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' StartServer reads this variable, so it has to be set before the form is shown.
        Environment.SetEnvironmentVariable("SLIKSERVER_PORT", port.ToString())
        Return port
    End Function

    ''' <summary>Shows the form as the program does, on a free client port, and lets Form1_Load run.</summary>
    Friend Shared Function ShowForm() As VBDotNET_Simple_Server
        UseFreePort()
        Dim form As New VBDotNET_Simple_Server()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Friend Shared Function Find(Of T)(form As Form, name As String) As T
        ' Searches nested controls too; a name with no control fails on index 0. CObj lets the
        ' found Control be cast to any T.
        Return CType(CObj(form.Controls.Find(name, True)(0)), T)
    End Function

    ''' <summary>Pumps the form's messages until the condition holds, for at most ten seconds.</summary>
    Friend Shared Sub PumpUntil(condition As Func(Of Boolean))
        Dim watch = Diagnostics.Stopwatch.StartNew()
        While Not condition()
            ' Fails the test after ten seconds rather than hanging it.
            Assert.True(watch.ElapsedMilliseconds < 10000, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    <Fact>
    Public Sub StartMakesTheSixTagsAndRunsTheServer()
        Using form = ShowForm()
            Dim server = Find(Of SLIKServer)(form, "SlikServer1")
            Dim tags = server.SLIKTags
            Assert.Equal(6, tags.Count)
            ' DataType holds VartypeEnum codes as a Short, hence the CShort.
            Assert.Equal(CShort(VartypeEnum.VT_BOOL), tags("User.CheckBox").DataType)
            Assert.Equal(CShort(VartypeEnum.VT_I4), tags("User.Numeric").DataType)
            Assert.Equal(CShort(VartypeEnum.VT_BSTR), tags("User.TextBox").DataType)
            Assert.Equal(CShort(VartypeEnum.VT_I4), tags("Simulation.ProgressBar").DataType)
            Assert.Equal(CShort(VartypeEnum.VT_I4), tags("Simulation.Numeric").DataType)
            Assert.Equal(CShort(VartypeEnum.VT_BOOL), tags("Simulation.CheckBox").DataType)
            Assert.Equal(ServerStatusEnum.sdaStatusRunning, server.ServerStatus)
        End Using
    End Sub

    ''' <summary>
    ''' App.exe is expected beside the test assembly.
    ''' </summary>
    Private Shared ReadOnly AppPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.exe")

    ''' <summary>Runs App.exe with the switch until the condition holds, checks that it serves no clients, then ends it.</summary>
    Private Shared Sub RunAppUntil(switch As String, condition As Func(Of Boolean))
        Dim port = UseFreePort()
        ' Started under mono, with the path quoted in case it has spaces.
        Using process = Diagnostics.Process.Start("mono", """" & AppPath & """ " & switch)
            Try
                PumpUntil(condition)
                ' The half second gives the app time to open the port had it been going to, so a
                ' refused connection, a SocketException, shows that it serves no clients.
                Threading.Thread.Sleep(500)
                Assert.Throws(Of SocketException)(Sub() Call New TcpClient().Connect(IPAddress.Loopback, port))
            Finally
                ' Killed in Finally so that a failed assertion leaves no process behind.
                process.Kill()
                process.WaitForExit()
            End Try
        End Using
    End Sub

    ''' <summary>Mono keeps the registry keys that it has opened, so presence is read from the live list of subkeys.</summary>
    Private Shared Function Listed(parent As String, name As String) As Boolean
        Dim key = Registry.CurrentUser.OpenSubKey(parent)
        Return key IsNot Nothing AndAlso key.GetSubKeyNames().Contains(name, StringComparer.OrdinalIgnoreCase)
    End Function

    <Fact>
    Public Sub RegserverAndUnregserverWriteAndRemoveTheRegistration()
        ' The stand-in's default ProgID and CLSID (README).
        Const progId As String = "ServerControl.SimpleServer", clsid As String = "{4222B392-BDA8-4638-8A1B-71064F8F6AA7}"

        ' RegisterServer writes the ProgID key before LocalServer32, so once LocalServer32 is
        ' listed both keys can be read.
        RunAppUntil("/regserver", Function() Listed("Software\Classes\CLSID\" & clsid, "LocalServer32"))
        Assert.Equal(clsid, Registry.CurrentUser.OpenSubKey("Software\Classes\" & progId & "\CLSID").GetValue(""))
        ' The registered server is the app's own entry assembly, the same App.exe.
        Assert.Equal(AppPath, Registry.CurrentUser.OpenSubKey("Software\Classes\CLSID\" & clsid & "\LocalServer32").GetValue(""))

        ' UnregisterServer deletes both trees, so the wait ends when neither name is listed.
        RunAppUntil("/unregserver", Function() Not Listed("Software\Classes", progId) AndAlso Not Listed("Software\Classes\CLSID", clsid))
    End Sub

    <Fact>
    Public Sub UserEntrySetsTheTagsWithGoodQuality()
        Using form = ShowForm()
            Dim tags = Find(Of SLIKServer)(form, "SlikServer1").SLIKTags
            Find(Of TextBox)(form, "UserTextBox").Text = "typed"
            Find(Of CheckBox)(form, "UserCheckBox").Checked = True
            Find(Of NumericUpDown)(form, "UserNumeric").Value = 42
            ' Read without pumping: setting each control updates its tag before the setter
            ' returns.
            Assert.Equal("typed", tags("User.TextBox").Value)
            Assert.True(tags("User.CheckBox").Value)
            Assert.Equal(42, tags("User.Numeric").Value)
            For Each name In {"User.TextBox", "User.CheckBox", "User.Numeric"}
                ' sdaGood is the 192 that the read answers in ClientPortTests show.
                Assert.Equal(CShort(QualityStatusEnum.sdaGood), tags(name).Quality)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SimulationRunsTheTimerAndTicksSetTheProgressBarAndCheckBoxTags()
        Using form = ShowForm()
            Dim tags = Find(Of SLIKServer)(form, "SlikServer1").SLIKTags, tag = tags("Simulation.ProgressBar")
            ' Timer1 is a non-public property, reached by reflection.
            Dim timer = CType(GetType(VBDotNET_Simple_Server).GetProperty("Timer1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), Timer)
            Find(Of NumericUpDown)(form, "NumericUpDown1").Value = 100
            Find(Of CheckBox)(form, "SimulationEnabled").CheckState = CheckState.Checked
            Assert.True(timer.Enabled)
            ' The interval follows NumericUpDown1, here 100 ms.
            Assert.Equal(100, timer.Interval)

            ' Waits for a tick to give the tag good quality.
            PumpUntil(Function() tag.Quality = QualityStatusEnum.sdaGood)
            Assert.Equal(Find(Of ProgressBar)(form, "SimulationProgressBar").Value, tag.Value)

            ' The box flips on about half the ticks; its tag follows it.
            Dim box = Find(Of CheckBox)(form, "SimulationCheckbox"), boxTag = tags("Simulation.CheckBox")
            ' Value is an Object, so the comparison with Checked is late-bound.
            PumpUntil(Function() boxTag.Quality = QualityStatusEnum.sdaGood AndAlso boxTag.Value = box.Checked)
        End Using
    End Sub

End Class
