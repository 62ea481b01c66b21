Namespace Ollama
    Module Module_Ollama
        Friend Running As Boolean
        Friend WaitingResponse As Boolean
        ' Text received in the background (answer or command output) that ReadResponse has not
        ' shown yet, and whether the answer has ended. The UI thread alone touches Form1.
        Dim Received As New System.Text.StringBuilder
        Dim AnswerEnded As Boolean
        Dim Request As System.Net.HttpWebRequest
        Dim Command As Process
        Dim Json As New System.Web.Script.Serialization.JavaScriptSerializer

        Private Sub AddText(ByVal text As String)
            SyncLock Received
                Received.Append(text)
            End SyncLock
        End Sub

        Friend Sub SendPrompt(ByVal ip As String, ByVal model As String, ByVal prompt As String)
            Dim body As String = Json.Serialize(New Dictionary(Of String, String) From {{"model", model.Trim()}, {"prompt", prompt}})
            Dim req As System.Net.HttpWebRequest = System.Net.WebRequest.Create("http://" & ip & ":11434/api/generate")
            req.Method = "POST"
            req.ContentType = "application/json"
            If Request IsNot Nothing Then Request.Abort()
            Request = req
            WaitingResponse = True
            Dim reader As New Threading.Thread(Sub() ReadAnswer(req, body))
            reader.IsBackground = True
            reader.Start()
        End Sub

        Private Sub ReadAnswer(ByVal req As System.Net.HttpWebRequest, ByVal body As String)
            ' Runs in the background: one JSON object a line, its "response" text and "done".
            Try
                Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(body)
                Using s = req.GetRequestStream()
                    s.Write(bytes, 0, bytes.Length)
                End Using
                Using response = req.GetResponse(), stream As New System.IO.StreamReader(response.GetResponseStream(), System.Text.Encoding.UTF8)
                    Do
                        Dim _line As String = stream.ReadLine()
                        If _line Is Nothing Then Exit Do
                        Dim obj As Dictionary(Of String, Object) = Json.DeserializeObject(_line)
                        AddText(obj("response"))
                        WaitingResponse = False
                        If obj("done") Then Exit Do
                    Loop
                End Using
            Catch ex As Exception
                ' A request ended by StopAndCloseAll, or replaced by a new one, ends nothing more.
                If req IsNot Request Then Exit Sub
                Dim message As String = ex.Message
                Dim web As System.Net.WebException = TryCast(ex, System.Net.WebException)
                If web IsNot Nothing AndAlso web.Response IsNot Nothing Then
                    ' The server's own error text, such as a model it has not installed.
                    Using stream As New System.IO.StreamReader(web.Response.GetResponseStream())
                        message = Json.DeserializeObject(stream.ReadToEnd())("error")
                    End Using
                End If
                AddText("Error: " & message)
            End Try
            If req Is Request Then AnswerEnded = True
        End Sub

        Friend Sub ReadResponse()
            ' Moves the text received since the last tick to the end of Form1.RTB.
            Dim ended As Boolean = AnswerEnded
            Dim text As String
            SyncLock Received
                text = Received.ToString()
                Received.Clear()
            End SyncLock
            If text <> "" Then Form1.RTB.AppendText(text)
            If ended Then
                AnswerEnded = False
                Running = False
                Form1.UpdateRunButton()
            End If
        End Sub

        Friend Sub StopAndCloseAll()
            Dim req As System.Net.HttpWebRequest = Request
            Request = Nothing
            If req IsNot Nothing Then req.Abort()
            If Command IsNot Nothing AndAlso Not Command.HasExited Then Command.Kill()
            Command = Nothing
            WaitingResponse = False
        End Sub

        ' The "LLM models" buttons act on this computer's Ollama through its command line, with no
        ' window; their output reaches RTB through ReadResponse as it comes.
        Friend Sub InstallModel(ByVal model As String)
            RunOllama("pull " & model.Trim())
        End Sub
        Friend Sub DeleteModel(ByVal model As String)
            RunOllama("rm " & model.Trim())
        End Sub
        Friend Sub ModelInfo(ByVal model As String)
            RunOllama("show " & model.Trim())
        End Sub
        Friend Sub InstalledModels()
            RunOllama("list")
        End Sub

        Private Sub RunOllama(ByVal args As String)
            Dim p As New Process
            p.StartInfo = New ProcessStartInfo("ollama", args) With {.UseShellExecute = False, .CreateNoWindow = True,
                                                                     .RedirectStandardOutput = True, .RedirectStandardError = True}
            AddHandler p.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then AddText(e.Data & vbCrLf)
            AddHandler p.ErrorDataReceived, Sub(sender, e) If e.Data IsNot Nothing Then AddText(e.Data & vbCrLf)
            Try
                p.Start()
            Catch ex As Exception
                AddText("ollama " & args & ": " & ex.Message & vbCrLf)
                Exit Sub
            End Try
            p.BeginOutputReadLine()
            p.BeginErrorReadLine()
            Command = p
        End Sub

        Friend Sub StartOllamaServer()
            ' "ollama serve" in a console window of its own that stays open, reachable from other
            ' devices.
            Dim psi As New ProcessStartInfo("ollama", "serve") With {.UseShellExecute = False}
            psi.EnvironmentVariables("OLLAMA_HOST") = "0.0.0.0"
            Process.Start(psi)
        End Sub
    End Module
End Namespace
