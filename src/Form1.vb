' A form for chatting with an Ollama server. A prompt typed in the rich text box is sent when the
' run state is switched on, either by the button or by Ctrl+Enter; UpdateRunButton then passes the
' host, the model and the whole box text to SendPrompt, and switching off calls StopAndCloseAll. A
' 20 ms timer calls ReadResponse on every tick and, while running, flashes the button. The model
' names come from a text file that is loaded into the combo box at startup and again after the
' user edits it in the system editor.
Imports NortaDor.Ollama.Module_Ollama

Public Class Form1
    ''' <summary>
    ''' A relative path, so the file is looked up in the current working directory.
    ''' </summary>
    Dim OllamaModelsFile As String = "NortaDor_Models.txt"

#Region " FORM EVENTS"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowWindowTitle()
        FillComboBoxModels(OllamaModelsFile)
        Module_SaveLoad.Load_INI()
        Module_Utils.SetRichTextBoxFont(RTB, "Arial")
        ' Clearing the undo history here keeps Ctrl+Z from undoing the font setup.
        RTB.ClearUndo()
        UpdateRunButton()

        ' FlashRunButton counts these ticks: 20 ticks (about 400 ms) turn the button green and 25
        ' ticks (about 500 ms) turn it back.
        Timer20ms.Interval = 20
        Timer20ms.Start()
        ' Set last, so position and size changes raised while loading are not limited.
        Module_SaveLoad.EventsAreEnabled = True
    End Sub
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The timer is stopped first, so no ReadResponse tick runs while settings are saved.
        Timer20ms.Stop()
        Module_SaveLoad.Save_INI()
    End Sub

    Private Sub Form1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        If Not Module_SaveLoad.EventsAreEnabled Then Exit Sub Else Module_SaveLoad.LimitFormPosition(Me)
    End Sub
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Not Module_SaveLoad.EventsAreEnabled Then Exit Sub Else Module_SaveLoad.LimitFormPosition(Me)
    End Sub

    Friend Sub ShowWindowTitle()
        Me.Text = AppTitleAndVersion(False)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_PARENTNOTIFY (&H210)
        If m.Msg = &H210 AndAlso Not Me.Focused Then
            Activate()
        End If
        MyBase.WndProc(m)
    End Sub
#End Region


#Region " CONTROL EVENTS"
    Private Sub rtb_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkClickedEventArgs) Handles RTB.LinkClicked
        ' The clicked link text is handed to the shell, which opens it with its default handler.
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub

    Private Sub Button_InstallModel_Click(sender As Object, e As EventArgs) Handles Button_InstallModel.Click
        InstallModel(ComboBox_Model.Text)
        RTB.Focus()
    End Sub
    Private Sub Button_DeleteModel_Click(sender As Object, e As EventArgs) Handles Button_DeleteModel.Click
        DeleteModel(ComboBox_Model.Text)
        RTB.Focus()
    End Sub
    Private Sub Button_ModelInfo_Click(sender As Object, e As EventArgs) Handles Button_ModelInfo.Click
        ModelInfo(ComboBox_Model.Text)
        RTB.Focus()
    End Sub
    Private Sub Button_InstalledModels_Click(sender As Object, e As EventArgs) Handles Button_InstalledModels.Click
        InstalledModels()
        RTB.Focus()
    End Sub
    Private Sub Button_Edit_Model_List_Click(sender As Object, e As EventArgs) Handles Button_Edit_Model_List.Click
        System.Diagnostics.Process.Start("https://ollama.com/library")
        ' Blocks the UI thread until the editor exits; no timer ticks are handled meanwhile. The
        ' list is reloaded only afterwards.
        StartNotepadAndWait(OllamaModelsFile)
        FillComboBoxModels(OllamaModelsFile)
        RTB.Focus()
    End Sub
    Private Sub Button_DownloadOllama_Click(sender As Object, e As EventArgs) Handles Button_DownloadOllama.Click
        System.Diagnostics.Process.Start("https://ollama.com/download/OllamaSetup.exe")
        RTB.Focus()
    End Sub
    ' 
    Private Sub StartNotepadAndWait(ByVal file As String)
        ' A missing list is first written from the current one, so the editor has a file to open.
        If Not My.Computer.FileSystem.FileExists(file) Then System.IO.File.WriteAllLines(file, ComboBox_Model.Items.Cast(Of String)())
        Dim _Process As Process = System.Diagnostics.Process.Start(file)
        ' An editor that is already running may take the file and give back no process to wait for;
        ' the list is then reloaded at once.
        If _Process Is Nothing Then Exit Sub
        _Process.WaitForInputIdle()
        ' Polls every 100 ms. The form stays frozen for as long as the editor is open.
        Do : Threading.Thread.Sleep(100) : Loop While Not _Process.HasExited
    End Sub
    '
    Private Sub FillComboBoxModels(ByVal file As String)
        If My.Computer.FileSystem.FileExists(file) Then
            ' The typed text is kept, so a reload does not lose a model name even if the new list
            ' lacks it.
            Dim cur As String = ComboBox_Model.Text
            Dim llines() As String = System.IO.File.ReadAllLines(file)
            ComboBox_Model.Items.Clear()
            ' Every line becomes an item, blank lines included.
            For Each _line In llines
                ComboBox_Model.Items.Add(_line)
            Next
            ComboBox_Model.Text = cur
            ' An empty file leaves no index 0 and no selection. If the file is missing, the
            ' designer's built-in list stays.
            If ComboBox_Model.Text = "" AndAlso ComboBox_Model.Items.Count > 0 Then ComboBox_Model.SelectedIndex = 0
        End If
    End Sub
    '
    Private Sub TextBox_RemoteIP_DoubleClick(sender As Object, e As EventArgs) Handles TextBox_RemoteIP.DoubleClick
        ' Each double-click moves to the next host in a fixed cycle. Any text outside the cycle
        ' resets it to localhost.
        Select Case TextBox_RemoteIP.Text
            Case "localhost"
                TextBox_RemoteIP.Text = "192.168.0.2"
            Case "192.168.0.2"
                TextBox_RemoteIP.Text = "192.168.0.3"
            Case "192.168.0.3"
                TextBox_RemoteIP.Text = "192.168.0.148"
            Case Else
                TextBox_RemoteIP.Text = "localhost"
        End Select
    End Sub
    Private Sub Button_StartServer_Click(sender As Object, e As EventArgs) Handles Button_StartServer.Click
        StartOllamaServer()
        ' The local IP list from GetLocalIP is appended, so another device can pick this
        ' computer's address.
        Dim message As String = "Now the Ollama server is running on this computer." & vbCrLf & vbCrLf & "To access this server from other devices:" & vbCrLf & " - Leave the COM window open" & vbCrLf & " - Use the IP of this computer, from the following list:" & vbCrLf & vbCrLf & Module_NetFunctions.GetLocalIP()
        RTB_ReplaceText(message)
        RTB.Focus()
    End Sub
    '
    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.MouseDown
        Running = Not Running
        UpdateRunButton()
        RTB.Focus()
    End Sub
    ' 
    Private Sub btn_ClearAll_Click(sender As System.Object, e As System.EventArgs) Handles btn_ClearAll.Click
        RTB_ReplaceText("")
        RTB.Focus()
    End Sub
    '
    Dim RandomPrompt As Integer = 0
    Private Sub btm_Random_Click(sender As System.Object, e As System.EventArgs) Handles btm_Random.Click
        ' Worked example: 0 becomes 1 and falls to Case Else, giving the English greeting. Clicks
        ' 2 to 9 pick the cases, and the tenth value falls to Case Else again, so the greeting
        ' comes back every ninth click.
        RandomPrompt += 1
        Dim prompt As String
        Select Case RandomPrompt
            Case 2 : prompt = "Ciao come stai?"
            Case 3 : prompt = "Dammi l'elenco delle etnie umane."
            Case 4 : prompt = "Perché il gatto si gratta?"
            Case 5 : prompt = "Quanti abitanti ha Torino?"
            Case 6 : prompt = "Quanti abitanti ci sono in Cina?"
            Case 7 : prompt = "中国有多少居民？"
            Case 8 : prompt = "Quale è il senso della vita?"
            Case 9 : prompt = "What is the meaning of life?"
            Case Else
                RandomPrompt = 1
                prompt = "Hello, how are you?"
        End Select
        RTB_ReplaceText(prompt)
        RTB.Focus()
    End Sub

    Friend Sub UpdateRunButton()
        If Running Then
            Button1.BackColor = Color.FromArgb(240, 220, 140)
            Button1.Text = "STOP"
            ' Repaints at once, so STOP shows before SendPrompt runs on the same thread.
            Button1.Refresh()
            SendPrompt(TextBox_RemoteIP.Text, ComboBox_Model.Text, RTB.Text)
            ' The blank lines separate the sent prompt from whatever is appended next.
            RTB.AppendText(vbCrLf & vbCrLf)
            RTB.Select()
        Else
            Button1.BackColor = Color.FromArgb(240, 255, 230)
            Button1.Text = "Send prompt"
            StopAndCloseAll()
            RTB.Select()
        End If
    End Sub

    Friend Sub FlashRunButton()
        ' Static, so the count survives between ticks. It is set to -1 after a wait ends, so the
        ' next wait starts its cycle one tick later.
        Static count_WaitingResp As Integer
        If WaitingResponse Then
            count_WaitingResp += 1
            If count_WaitingResp = 20 Then
                Button1.BackColor = Color.FromArgb(200, 240, 0)
            End If
            If count_WaitingResp = 25 Then
                Button1.BackColor = Color.FromArgb(240, 220, 140)
                count_WaitingResp = 0
            End If
        ElseIf count_WaitingResp > 0 Then
            Button1.BackColor = Color.FromArgb(240, 220, 180)
            count_WaitingResp = -1
        End If
    End Sub
#End Region

#Region " RICH TEXT EVENTS"
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RTB.KeyDown
        ' Ctrl+Enter always sets Running rather than toggling it, so pressing it while already
        ' running sends the prompt again.
        If My.Computer.Keyboard.CtrlKeyDown AndAlso e.KeyCode = Keys.Enter Then
            e.Handled = True
            Running = True
            UpdateRunButton()
        End If
    End Sub
    Private Sub RTB_ReplaceText(ByVal str As String)
        RTB.SelectAll()
        RTB.SelectedText = str
    End Sub
    Private Sub Timer20ms_Tick(sender As System.Object, e As System.EventArgs) Handles Timer20ms.Tick
        ' Called on every tick, whether or not a prompt is running.
        ReadResponse()
        If Running Then
            FlashRunButton()
        End If
    End Sub
    Private Sub TextBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTB.DoubleClick
    End Sub
    Private Sub Form1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles Me.DoubleClick
    End Sub
#End Region
End Class
