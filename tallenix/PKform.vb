'The fight bar of the chat window. Its buttons send fight commands through the chat window, and
'dragged to an edge of the window it docks there: FormChat_Resize places it by WindowStutse.
Public Class PKform
    Public formchat As FormChat
    Public WindowStutse As String = "底部"
    Private isMouseDown As Boolean = False

    ' Each button's Tag is its command, as on the control centre's fight buttons. Moves, cards,
    ' drugs, throws, magic, attacks and poison are said to the target chosen in the chat window;
    ' the others are sent as they are.
    Private Sub Button13_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button9.Click, Button10.Click, Button11.Click, Button12.Click, Button13.Click
        Dim cmd As String = Trim(sender.Tag)
        If InStr(",发招,用卡,配药,投掷,魔法,法器,攻击,下毒,", "," & formchat.Getcmdforstr(cmd) & ",") > 0 Then
            cmd = "/说话$ " & Trim(formchat.ComboBox1.Text) & "&" & cmd
        End If
        formchat.BackWork(cmd)
        Button13.Focus()
    End Sub

    Private Sub Button14_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button14.Click
        formchat.MyZTControl1.ZtShow()
    End Sub

    Private Sub PKform_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown, FlowLayoutPanel1.MouseDown
        If e.Button = MouseButtons.Left Then
            isMouseDown = True
            formchat.PKform_MouseDown()
        End If
    End Sub

    Private Sub PKform_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove, FlowLayoutPanel1.MouseMove
        If isMouseDown Then
            Dim p As Point = formchat.PointToClient(MousePosition)
            formchat.PKform_Mousemove(p.X, p.Y)
        End If
    End Sub

    ' Let go outside the bar, it docks by where the cursor is in the window: the top quarter gives
    ' 顶部, else the left or right quarter 左边 or 右边, else 底部.
    Private Sub PKform_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp, FlowLayoutPanel1.MouseUp
        If Not isMouseDown Then Exit Sub
        isMouseDown = False
        formchat.PKform_Mouseup()
        If ClientRectangle.Contains(PointToClient(MousePosition)) Then Exit Sub
        Dim p As Point = formchat.PointToClient(MousePosition)
        Dim s As Size = formchat.ClientSize
        If p.Y < s.Height / 4 Then
            WindowStutse = "顶部"
        ElseIf p.X < s.Width / 4 Then
            WindowStutse = "左边"
        ElseIf p.X > s.Width * 3 / 4 Then
            WindowStutse = "右边"
        Else
            WindowStutse = "底部"
        End If
        formchat.Form_Resize()
    End Sub

    ' A bar wider than high holds its buttons in a row, a column at the left or right in a column.
    Private Sub PKform_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Width >= Height Then
            FlowLayoutPanel1.FlowDirection = FlowDirection.LeftToRight
        Else
            FlowLayoutPanel1.FlowDirection = FlowDirection.TopDown
        End If
    End Sub
End Class
