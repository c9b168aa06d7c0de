'The account window's say box: the text to send and whom it goes to.
Public Class UserSayControl1
    Inherits UserControl

    Friend WithEvents TextBoxSay As New TextBox
    Friend LabelName As New Label

    Public Sub New()
        LabelName.AutoSize = True
        LabelName.Dock = DockStyle.Left
        LabelName.Text = "大家"
        TextBoxSay.Dock = DockStyle.Fill
        Controls.Add(TextBoxSay)
        Controls.Add(LabelName)
        Height = TextBoxSay.Height
    End Sub

    Public Sub SetName(ByVal name As String)
        LabelName.Text = name
    End Sub
End Class
