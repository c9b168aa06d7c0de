'Controls that the chat window hosts (issue 11).
Public Class PKform
    Inherits UserControl
    Public formchat As FormChat
    Public WindowStutse As String = ""
    Friend Button13 As New Button
End Class

Public Class NPCcontrol
    Inherits UserControl
    Friend TextBoxWg As New TextBox
    Friend liaotianF As New TabControl

    Public Sub FormStart(ByVal win As FormChat)
        Throw New NotImplementedException("issue 11")
    End Sub

    Public Sub StartHnpc()
        Throw New NotImplementedException("issue 11")
    End Sub
End Class

Public Class UserAutoHtml
    Inherits UserControl
    Public winchat As FormChat
    Public _runing As Boolean = False
End Class

Public Class ShowMessControl
    Inherits UserControl

    Public Sub ShowMess(ByVal text As String)
        Throw New NotImplementedException("issue 11")
    End Sub
End Class

Public Class UserDongwuLock
    Inherits UserControl
    Public formchat As FormChat
    Public dwcontrol As dongwuControl
    Public huifangInterval As IntervalCls
    Public huifangEventLasttime As Date
    Friend Timer1 As New Timer
    Friend TextBox1 As New TextBox
    Friend Button2, Button3, Button4, Button5, Button6, Button7, Button8, Button9, Button10, Button11, Button12, Button13 As New Button

    Public Sub startUpdateTL()
        Throw New NotImplementedException("issue 11")
    End Sub

    Public Sub stopUpdateTL()
        Throw New NotImplementedException("issue 11")
    End Sub

    Public Sub kjmlTask(ByVal cmd As String)
        Throw New NotImplementedException("issue 11")
    End Sub

    Public Sub huifangInit()
        Throw New NotImplementedException("issue 11")
    End Sub

    Public Sub sendAllCmd(ByVal cmd As String, ByVal dat As String)
        Throw New NotImplementedException("issue 11")
    End Sub
End Class
