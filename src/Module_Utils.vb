Module Module_Utils
    Friend Sub SetRichTextBoxFont(ByVal rtb As RichTextBox, ByVal fontName As String)
        ' Sets the font family on all the text in the box, keeping its size and style.
        rtb.Font = New Font(fontName, rtb.Font.Size, rtb.Font.Style)
    End Sub

    Friend Function AppTitleAndVersion(ByVal fullVersion As Boolean) As String
        ' Full version: all four numbers. Short version: major.minor.
        With My.Application.Info
            Return .Title & " " & .Version.ToString(If(fullVersion, 4, 2))
        End With
    End Function
End Module
