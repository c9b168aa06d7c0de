Partial Class FormChat
    Public Function SockExe2(ByVal Url As String, ByVal method As String, ByVal InputData As String, ByVal ReFerer As String, ByVal keywords As String, ByVal timeout As Short) As String
        Dim sss As New Winsock
        sss.cookies = OL.cookies
        sss.ReFerer = ReFerer : sss.method = method : sss.InputData = InputData
        sss.Url = Url : sss.KeyWord = keywords : sss.timeout = timeout
        sss.jhip = JH_Data.ip : sss.jhport = JH_Data.port : sss.Host = JH_Data.host
        sss.SockExe()
        Return sss.strRetPage
    End Function

    Public Sub CldsOk()
        Throw New NotImplementedException("issue 10")
    End Sub

    Public Sub Close1()
        Throw New NotImplementedException("issue 10")
    End Sub

    Public Function GetRoom_ID(ByVal room As String) As Long
        Throw New NotImplementedException("issue 10")
    End Function

    Public Sub Addchatsay(ByVal record As String)
        Throw New NotImplementedException("issue 10")
    End Sub

    Public Sub RndSjFunc()
        Throw New NotImplementedException("issue 10")
    End Sub

    Public Sub RndSjFunc22()
        Throw New NotImplementedException("issue 10")
    End Sub
End Class

Public Class BrakWorkClass
    Public winchat As FormChat
    Public finished As Boolean = False

    Public Sub BackWork(ByVal work As String)
        Throw New NotImplementedException("issue 10")
    End Sub
End Class

Public Class FormInputBox
    Inherits Form
    Friend Label1 As New Label
    Friend TextBox1 As New TextBox
    Friend Button1 As New Button
End Class

Public Class chatRNDSJ
    Public Sub Run_WPJ(ByVal html As String, ByVal win As FormChat)
        Throw New NotImplementedException("issue 10")
    End Sub
End Class
