Imports NortaDor.Ollama.Module_Ollama

' Each test starts the program as a user does, through the default instance of Form1, in a working
' folder of its own, with the Ollama stand-in from stubs/ on PATH.
Public Class NortaDorTests
    Implements IDisposable

    ''' <summary>
    ''' The constructor deletes and recreates this folder, so each test starts with no settings file
    ''' and no installed models.
    ''' </summary>
    Shared ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "NortaDorTests")
    Dim F As Form1

    Shared Sub New()
        ' Four levels up from the test binary is where this expects stubs/ to be. Putting it first
        ' on PATH makes "ollama" resolve to the stub, and the stub keeps its models under the test
        ' folder because of OLLAMA_MODELS.
        Dim stubs As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("OLLAMA_MODELS", IO.Path.Combine(Folder, "models"))
    End Sub

    Public Sub New()
        If IO.Directory.Exists(Folder) Then IO.Directory.Delete(Folder, True)
        IO.Directory.CreateDirectory(Folder)
        ' Load_INI and Save_INI resolve NortaDor.ini against the working directory, so settings
        ' stay inside this folder.
        IO.Directory.SetCurrentDirectory(Folder)
        ' Start_ShowsTitleAndModelList expects these two names as the combo items, in this order.
        ' FirstStart deletes the file to see the designer's items.
        IO.File.WriteAllLines("NortaDor_Models.txt", {"phi3", "gemma2:2b"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Running, WaitingResponse and the current request live in Module_Ollama, which outlives
        ' the form, so they are reset here before the next test.
        Running = False
        StopAndCloseAll()
        If F IsNot Nothing Then F.Close() : F.Dispose()
        ' Ends every "ollama serve" that Start Ollama server started.
        For Each proc In IO.Directory.GetDirectories("/proc")
            Try
                ' In /proc each cmdline separates its arguments with NUL, so this matches only the
                ' stub started with "serve". Entries that vanish or have non-numeric names throw,
                ' and the empty Catch skips them.
                If IO.File.ReadAllText(proc & "/cmdline").Contains("OllamaStub.exe" & vbNullChar & "serve") Then
                    Using p As Process = Process.GetProcessById(CInt(IO.Path.GetFileName(proc)))
                        p.Kill()
                        ' The wait lets port 11434 be freed, so the next test's StartServer cannot
                        ' reach this old server.
                        p.WaitForExit()
                    End Using
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    Private Sub StartProgram()
        ' After Close has disposed the previous form, the default instance gives a new Form1, so a
        ' second call loads the settings again.
        F = Global.NortaDor.My.MyProject.Forms.Form1
        F.Show()
        Application.DoEvents()
    End Sub

    Private Sub Press(ByVal handler As String)
        ' Calls the private handler by name, with the form as sender. A misspelt name makes
        ' GetMethod return Nothing and fails the test.
        GetType(Form1).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {F, EventArgs.Empty})
    End Sub

    ' Lets Timer20ms tick until the condition holds, 15 s at most.
    Private Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        ' DoEvents keeps the form's timer running on this thread, and the timer moves received
        ' text into RTB. The condition is checked once more on return, so one met right at the
        ' limit still passes.
        Do Until condition() OrElse watch.ElapsedMilliseconds > 15000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    Private Sub StartServer()
        Press("Button_StartServer_Click")
        Assert.True(WaitFor(Function()
                                Try
                                    Using client As New Net.Sockets.TcpClient("127.0.0.1", 11434)
                                    End Using
                                    Return True
                                Catch ex As Net.Sockets.SocketException
                                    Return False
                                End Try
                            End Function))
    End Sub

    Private Sub SendPromptAndWait()
        Press("Button1_Click")
        Assert.True(WaitFor(Function() F.Button1.Text = "Send prompt"))
    End Sub

    <Fact>
    Public Sub Start_ShowsTitleAndModelList_AndRestoresTheSettingsSavedAtTheLastClose()
        StartProgram()
        ' Two version parts, the major.minor form that AppTitleAndVersion(False) gives.
        Assert.Equal("NortaDor 1.0", F.Text)
        Assert.Equal({"phi3", "gemma2:2b"}, F.ComboBox_Model.Items.Cast(Of String)())
        Assert.Equal("phi3", F.ComboBox_Model.Text)
        F.ComboBox_Model.Text = "gemma2:2b"
        F.TextBox_RemoteIP.Text = "127.0.0.1"
        ' These bounds must fit the screen's working area, or LimitFormPosition would change them
        ' before Save_INI writes them at Close.
        F.Bounds = New Rectangle(50, 60, 640, 530)
        F.Close()
        StartProgram()
        Assert.Equal("gemma2:2b", F.ComboBox_Model.Text)
        Assert.Equal("127.0.0.1", F.TextBox_RemoteIP.Text)
        Assert.Equal(New Rectangle(50, 60, 640, 530), F.Bounds)
    End Sub

    <Fact>
    Public Sub FirstStart_WithoutModelListOrSettings_KeepsTheDesignersValues()
        IO.File.Delete("NortaDor_Models.txt")
        StartProgram()
        ' With no models file and no NortaDor.ini, the designer's nine items and "localhost" stay.
        Assert.Equal(9, F.ComboBox_Model.Items.Count)
        Assert.Equal("localhost", F.TextBox_RemoteIP.Text)
    End Sub

    <Fact>
    Public Sub Window_MovedOrGrownOffTheScreen_IsPulledBackIn()
        StartProgram()
        ' Example with a 1920×1040 working area at 0,0: the width becomes min(5000,1920)=1920 and
        ' the left becomes max(0,min(-3000,0))=0. The same happens for top and height.
        F.Bounds = New Rectangle(-3000, -3000, 5000, 5000)
        Assert.True(Screen.FromControl(F).WorkingArea.Contains(F.Bounds))
    End Sub

    <Fact>
    Public Sub Prompt_StreamsTheAnswer_AndStopEndsIt()
        StartProgram()
        F.ComboBox_Model.Text = "phi3"
        Press("Button_InstallModel_Click")
        ' The stub answers a prompt only for a model it has pulled, so install comes first.
        Assert.True(WaitFor(Function() F.RTB.Text.Contains("success")))
        StartServer()
        F.RTB.Text = "tell me a story"
        Press("Button1_Click")
        ' Both change as soon as the handler returns, before any answer line arrives.
        Assert.Equal("STOP", F.Button1.Text)
        Assert.True(WaitingResponse)
        Assert.True(WaitFor(Function() F.Button1.Text = "Send prompt"))
        ' The stub's words each end in a space, so the answer ends "story " and the final done
        ' object adds nothing.
        Assert.Matches("^tell me a story\s+You said: tell me a story $", F.RTB.Text)

        F.RTB.Text = "one two three four five six seven eight nine ten"
        Press("Button1_Click")
        Assert.True(WaitFor(Function() F.RTB.Text.Contains("You")))
        Press("Button1_Click")
        Assert.Equal("Send prompt", F.Button1.Text)
        ' "You said:" plus ten words is 12 words at 100 ms each, about 1.2 s, so 1.5 s outlasts
        ' the stream. "ten " with its space can only come from the answer, because the prompt ends
        ' without one.
        Threading.Thread.Sleep(1500)
        Application.DoEvents()
        Assert.DoesNotContain("ten ", F.RTB.Text)
    End Sub

    <Fact>
    Public Sub Prompt_ToAServerThatCannotBeReached_OrAModelNotInstalled_ShowsTheError()
        StartProgram()
        F.ComboBox_Model.Text = "gemma2:2b"
        ' No server is running yet, so the connection fails and the exception's message follows
        ' "Error: ".
        SendPromptAndWait()
        Assert.Contains("Error: ", F.RTB.Text)
        StartServer()
        F.RTB.Text = ""
        SendPromptAndWait()
        ' Now the stub's 404 body is read, and its "error" field is shown.
        Assert.Contains("Error: model 'gemma2:2b' not found", F.RTB.Text)
    End Sub

    <Fact>
    Public Sub ModelButtons_InstallListShowAndDelete()
        StartProgram()
        F.ComboBox_Model.Text = "gemma2:2b"
        ' Each entry is "handler|expected text". The order matters: install must come before list
        ' and show, and the final show must fail after the delete. That error is on stderr, which
        ' RunOllama also forwards.
        For Each action In {"Button_InstallModel_Click|success", "Button_InstalledModels_Click|gemma2:2b", "Button_ModelInfo_Click|name        gemma2:2b",
                          "Button_DeleteModel_Click|deleted 'gemma2:2b'", "Button_ModelInfo_Click|Error: model 'gemma2:2b' not found"}
            F.RTB.Text = ""
            Press(action.Split("|"c)(0))
            Assert.True(WaitFor(Function() F.RTB.Text.Contains(action.Split("|"c)(1))), action)
        Next
    End Sub

    <Fact>
    Public Sub StartServer_StartsOllamaAndListsThisComputersAddresses()
        StartProgram()
        StartServer()
        Assert.Equal(" - Use the IP of this computer, from the following list:", F.RTB.Lines(4))
        Dim addresses() As String = F.RTB.Lines.Skip(6).Where(Function(l) l <> "").ToArray()
        ' GetLocalIP's CRLF after each address leaves blank lines, which are dropped here. This
        ' needs the machine to have a non-loopback IPv4 interface.
        Assert.NotEmpty(addresses)
        For Each address In addresses
            Assert.Equal(Net.Sockets.AddressFamily.InterNetwork, Net.IPAddress.Parse(address).AddressFamily)
            Assert.False(Net.IPAddress.IsLoopback(Net.IPAddress.Parse(address)))
        Next
    End Sub

    <Fact>
    Public Sub RandomAndClearAll()
        StartProgram()
        Press("btm_Random_Click")
        Assert.Equal("Hello, how are you?", F.RTB.Text)
        Press("btm_Random_Click")
        Assert.Equal("Ciao come stai?", F.RTB.Text)
        For i = 3 To 10
            Press("btm_Random_Click")
        Next
        ' The 10th press repeats the 1st, so the cycle length divides 9. Because press 2 differs,
        ' the length is 3 or 9.
        Assert.Equal("Hello, how are you?", F.RTB.Text)
        Press("btn_ClearAll_Click")
        Assert.Equal("", F.RTB.Text)
    End Sub

    <Fact>
    Public Sub ServerAddress_DoubleClick_CyclesTheAddresses()
        StartProgram()
        For Each address In {"192.168.0.2", "192.168.0.3", "192.168.0.148", "localhost"}
            Press("TextBox_RemoteIP_DoubleClick")
            Assert.Equal(address, F.TextBox_RemoteIP.Text)
        Next
        F.TextBox_RemoteIP.Text = "10.1.1.1"
        ' An address outside the cycle goes to "localhost" rather than the next entry.
        Press("TextBox_RemoteIP_DoubleClick")
        Assert.Equal("localhost", F.TextBox_RemoteIP.Text)
    End Sub
End Class
