'One connection that JHserverClass bound to an account window.
Public Class JhClient
    Public UserFrmWh As UserFrm
    Private tcp As System.Net.Sockets.TcpClient

    Public Sub Add(ByVal client As System.Net.Sockets.TcpClient)
        tcp = client
    End Sub

    Public Sub jhexit()
        If Not IsNothing(tcp) Then tcp.Close()
    End Sub
End Class
