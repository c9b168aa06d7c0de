'Automatic page refresh, in the part of Panel2 that "展开" opens: while it runs, the window's
'browser loads the address again every few seconds, and the window refuses to close.
Public Class UserAutoHtml
    Public winchat As FormChat
    Public _runing As Boolean = False

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If _runing Then
            Timer1.Enabled = False
            _runing = False
            Button1.Text = "开始"
            Exit Sub
        End If
        ' An empty address takes the page the browser shows now.
        If Trim(TextBox1.Text) = "" Then TextBox1.Text = winchat.webbe.LocationURL
        Timer1.Interval = Val(TextBox2.Text) * 1000
        Timer1.Enabled = True
        _runing = True
        Button1.Text = "停止"
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        winchat.webbe.Navigate(Trim(TextBox1.Text))
    End Sub
End Class
