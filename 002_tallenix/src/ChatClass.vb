Public Class ChatClass
    Public Function CheckKeyWords(ByVal html As String, ByVal keywords As String) As Boolean
        Throw New NotImplementedException("issue 5")
    End Function

    Public Function CheckErrWords(ByVal html As String, ByVal key As String) As Boolean
        Throw New NotImplementedException("issue 5")
    End Function

    Public Function GetInputValue(ByVal html As String, ByVal template As String) As String
        Throw New NotImplementedException("issue 5")
    End Function

    Public Function GetHua(ByVal html As String) As String()
        Throw New NotImplementedException("issue 5")
    End Function
End Class
