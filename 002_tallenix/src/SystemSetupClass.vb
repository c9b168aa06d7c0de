Public Class SystemSetupClass
    Public sname As String = ""
    Public svalue As String = ""
    Public stype As Long = 0
    Public Sreadme As String = ""
End Class
