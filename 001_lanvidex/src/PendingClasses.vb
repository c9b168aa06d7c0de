'Classes that only the account window uses (issue 8).
Public Class check_hua_Class
    Public win As UserFrm

    Public Function check_hua100(ByVal html As String) As Long
        Throw New NotImplementedException("issue 8")
    End Function

    Public Function get_zongzi(ByVal html As String) As Long
        Throw New NotImplementedException("issue 8")
    End Function

    Public Sub dangwppin()
        Throw New NotImplementedException("issue 8")
    End Sub

    Public Sub mmmm()
        Throw New NotImplementedException("issue 8")
    End Sub
End Class

Public Class BGWorkClass
    Public winchat As UserFrm

    Public Sub BackWork(ByVal work As String)
        Throw New NotImplementedException("issue 8")
    End Sub
End Class

Public Class PKForm
    Inherits Form
    Public userform As UserFrm
End Class

Public Class WpJianClass
    Sub rndsj_pro(ByVal myn As String, ByVal who As String, ByVal sy As String, ByVal win As UserFrm)
        Throw New NotImplementedException("issue 8")
    End Sub
End Class
