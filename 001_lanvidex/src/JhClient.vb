'One connection that JHserverClass bound to an account window.
Public Class JhClient
    Public UserFrmWh As UserFrm

    Public Sub Add(ByVal tcp As System.Net.Sockets.TcpClient)
        Throw New NotImplementedException("issue 7")
    End Sub

    Public Sub jhexit()
        Throw New NotImplementedException("issue 7")
    End Sub
End Class
