' Stand-in for Ollama, not the real program: it keeps the "installed" models as empty files in a
' folder of its own and answers a prompt with a reply made from the prompt's own words.
' Commands: serve, pull <model>, rm <model>, show <model>, list.
Module OllamaStub
    ReadOnly ModelsDir As String = If(Environment.GetEnvironmentVariable("OLLAMA_MODELS"),
        Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".ollama", "models"))

    Function Main(ByVal args() As String) As Integer
        Directory.CreateDirectory(ModelsDir)
        Dim command As String = If(args.Length > 0, args(0), "")
        If command = "serve" Then Serve() : Return 0
        If command = "list" Then
            ' Only a NAME column is printed, unlike Ollama's list, which also shows ID, SIZE and
            ' MODIFIED.
            Console.WriteLine("NAME")
            For Each installed In Directory.GetFiles(ModelsDir)
                Console.WriteLine(Path.GetFileName(installed))
            Next
            Return 0
        End If
        If args.Length < 2 OrElse Array.IndexOf({"pull", "rm", "show"}, command) < 0 Then
            Console.Error.WriteLine("Error: unknown command: " & String.Join(" ", args))
            Return 1
        End If
        Dim file As String = Path.Combine(ModelsDir, args(1))
        ' Any name is accepted here, unlike Ollama, whose pull fails for a model its registry
        ' lacks.
        If command = "pull" Then
            Console.WriteLine("pulling manifest")
            IO.File.WriteAllText(file, "")
            Console.WriteLine("success")
            Return 0
        End If
        If Not IO.File.Exists(file) Then
            Console.Error.WriteLine("Error: model '" & args(1) & "' not found")
            Return 1
        End If
        If command = "rm" Then
            IO.File.Delete(file)
            Console.WriteLine("deleted '" & args(1) & "'")
        Else
            Console.WriteLine("  Model" & vbLf & "    name        " & args(1) & vbLf & "    installed   " & IO.File.GetLastWriteTime(file))
        End If
        Return 0
    End Function

    Sub Serve()
        ' Listens on OLLAMA_HOST (default 127.0.0.1:11434) and answers POST /api/generate.
        Dim host As String = If(Environment.GetEnvironmentVariable("OLLAMA_HOST"), "127.0.0.1")
        If Not host.Contains(":") Then host &= ":11434"
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://" & host.Replace("0.0.0.0", "+") & "/")
        If host.StartsWith("127.0.0.1:") Then listener.Prefixes.Add("http://" & host.Replace("127.0.0.1", "localhost") & "/")
        listener.Start()
        Console.WriteLine("Listening on " & host)
        Dim json As New Web.Script.Serialization.JavaScriptSerializer
        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(context, json))
        Loop
    End Sub

    Sub Answer(ByVal context As Net.HttpListenerContext, ByVal json As Web.Script.Serialization.JavaScriptSerializer)
        Dim request As Dictionary(Of String, Object)
        Using reader As New StreamReader(context.Request.InputStream)
            request = json.DeserializeObject(reader.ReadToEnd())
        End Using
        Dim model As String = request("model")
        Dim response As Net.HttpListenerResponse = context.Response
        Using writer As New StreamWriter(response.OutputStream)
            ' Every path but /api/generate also gets this 404, unlike Ollama, which serves other
            ' endpoints such as /api/chat and /api/tags.
            If context.Request.Url.AbsolutePath <> "/api/generate" OrElse Not IO.File.Exists(Path.Combine(ModelsDir, model)) Then
                response.StatusCode = 404
                writer.Write(json.Serialize(New Dictionary(Of String, Object) From {{"error", "model '" & model & "' not found, try pulling it first"}}))
            Else
                ' A streamed answer, a word at a time: one JSON object a line.
                response.SendChunked = True
                For Each word In ("You said: " & request("prompt")).Split(" "c)
                    writer.WriteLine(json.Serialize(New Dictionary(Of String, Object) From {{"model", model}, {"response", word & " "}, {"done", False}}))
                    writer.Flush()
                    Threading.Thread.Sleep(100)
                Next
                writer.WriteLine(json.Serialize(New Dictionary(Of String, Object) From {{"model", model}, {"response", ""}, {"done", True}}))
            End If
        End Using
        response.Close()
    End Sub
End Module
