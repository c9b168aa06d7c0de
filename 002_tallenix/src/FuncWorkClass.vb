'The script functions of table sjjh_func, found by name; lanvidex links this file.
Public Class FuncWorkClass
    Public Function find(ByVal name As String) As FunctypeClass
        Throw New NotImplementedException("issue 3")
    End Function
End Class
