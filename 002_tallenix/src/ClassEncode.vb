Public Class ClassEncode
    Public url As String = ""
    Public httphead As String = ""
    Public Finish As Boolean = False
    Public IS_IMG As Boolean = False

    Public Sub Add(ByVal buf() As Byte, ByVal n As Integer)
        Throw New NotImplementedException("issue 5")
    End Sub

    Public Function GetbufString() As String
        Throw New NotImplementedException("issue 5")
    End Function
End Class
