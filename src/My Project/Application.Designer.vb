Namespace My
    ' The start: VB's application framework opens the default instance of Form1 as the main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.NortaDor.Form1
        End Sub
    End Class
End Namespace
