Module Module_SaveLoad
    ''' <summary>
    ''' The settings file, a plain INI text file resolved against the current working directory.
    ''' </summary>
    Dim IniFile As String = "NortaDor.ini"
    Friend EventsAreEnabled As Boolean

    Friend Sub Load_INI()
        ' On the first start there is no file yet and the designer's values stay.
        If Not My.Computer.FileSystem.FileExists(IniFile) Then Exit Sub
        Dim values As New Dictionary(Of String, String)
        For Each _line In System.IO.File.ReadAllLines(IniFile)
            Dim i As Integer = _line.IndexOf("="c)
            If i > 0 Then values(_line.Substring(0, i)) = _line.Substring(i + 1)
        Next
        Form1.SetBounds(CInt(values("Left")), CInt(values("Top")), CInt(values("Width")), CInt(values("Height")))
        Form1.ComboBox_Model.Text = values("Model")
        Form1.TextBox_RemoteIP.Text = values("RemoteIP")
    End Sub

    Friend Sub Save_INI()
        Dim r As Rectangle = Form1.Bounds
        System.IO.File.WriteAllLines(IniFile, {"Left=" & r.Left, "Top=" & r.Top, "Width=" & r.Width, "Height=" & r.Height,
                                               "Model=" & Form1.ComboBox_Model.Text, "RemoteIP=" & Form1.TextBox_RemoteIP.Text})
    End Sub

    Friend Sub LimitFormPosition(ByVal f As Form)
        ' Keeps the form inside the working area of its screen: moved back in, and no larger.
        If f.WindowState <> FormWindowState.Normal Then Exit Sub
        Dim area As Rectangle = Screen.FromControl(f).WorkingArea
        Dim w As Integer = Math.Min(f.Width, area.Width)
        Dim h As Integer = Math.Min(f.Height, area.Height)
        f.SetBounds(Math.Max(area.Left, Math.Min(f.Left, area.Right - w)), Math.Max(area.Top, Math.Min(f.Top, area.Bottom - h)), w, h)
    End Sub
End Module
