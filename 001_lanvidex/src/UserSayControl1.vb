'The account window's say box: the text to send and whom it goes to.
Public Class UserSayControl1
    Inherits UserControl

    Friend TextBoxSay As New TextBox

    Public Sub SetName(ByVal name As String)
        Throw New NotImplementedException("issue 8")
    End Sub
End Class
