'Shows the game's alert messages over the page; it hides itself after five seconds, or at a click.
Public Class ShowMessControl

    Public Sub ShowMess(ByVal text As String)
        Label1.Text = text
        Me.Visible = True
        Me.BringToFront()
        ' A new message starts the five seconds again.
        Timer1.Enabled = False
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Me.Visible = False
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label1.Click
        Timer1.Enabled = False
        Me.Visible = False
    End Sub
End Class
