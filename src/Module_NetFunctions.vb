''' <summary>
''' Walks every network interface's unicast addresses, keeps the IPv4 ones that are not loopback,
''' and puts a CRLF after each, so an empty string means none was found.
''' </summary>
Module Module_NetFunctions
    Friend Function GetLocalIP() As String
        ' This computer's IPv4 addresses, one a line, loopback left out.
        Dim list As String = ""
        For Each ni In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            For Each ua In ni.GetIPProperties().UnicastAddresses
                If ua.Address.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork AndAlso Not System.Net.IPAddress.IsLoopback(ua.Address) Then
                    list &= ua.Address.ToString() & vbCrLf
                End If
            Next
        Next
        Return list
    End Function
End Module
