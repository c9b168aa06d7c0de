'The manager's main window: the accounts, the chat link services and the control centre.
Public Class dispFrm
    Inherits Form

    Public UserList As New List(Of UserFrm)
    Public Jhserver2 As JHserver2
    Friend Label3 As New Label

    Public Sub setLabel(ByVal lbl As Label, ByVal text As String)
        Throw New NotImplementedException("issue 7")
    End Sub

    Public Sub Set_List_Zt(ByVal name As String, ByVal ll As ListType, ByVal zt As String)
        Throw New NotImplementedException("issue 7")
    End Sub
End Class
