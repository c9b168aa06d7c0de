'The chat program's main form: starts the link to the manager and lists the chat windows.
Public Class FormIco
    Inherits Form

    Public jhserver As JHserver2

    Public Sub addnewmenu(ByVal win As FormChat)
        Throw New NotImplementedException("issue 10")
    End Sub

    Public Sub MenuItem_Settitle(ByVal win As FormChat, ByVal title As String)
        Throw New NotImplementedException("issue 10")
    End Sub

    Public Sub MenuItem_remove(ByVal win As FormChat)
        Throw New NotImplementedException("issue 10")
    End Sub
End Class
