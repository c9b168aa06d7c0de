''' <summary>
''' A debug log window: addmsg and addmsgok2 append text to RichTextBox1, one menu item clears it,
''' and two menu items set the public SSADD flag to False or True.
''' </summary>
Public Class FormDebug
    Public SSADD As Boolean = True
    ''' <summary>
    ''' Its signature matches addmsg and addmsgok2, so either method can be wrapped in this
    ''' delegate.
    ''' </summary>
    Public Delegate Sub addmsgok(ByVal msg As String)
    Private Sub 清除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清除ToolStripMenuItem.Click
        RichTextBox1.Text = ""
    End Sub
    Public Sub addmsgok2(ByVal msg As String)
        Me.RichTextBox1.AppendText(msg)
    End Sub
    Public Sub addmsg(ByVal msg As String)
        RichTextBox1.AppendText(msg)
    End Sub

    Private Sub FormDebug_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is cancelled and the form is only hidden, so the same instance and its logged
        ' text stay alive and can be shown again.
        e.Cancel = True
        Me.Visible = False
    End Sub

    Private Sub FormDebug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub 暂停添加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 暂停添加ToolStripMenuItem.Click
        SSADD = False
    End Sub

    Private Sub 允许添加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 允许添加ToolStripMenuItem.Click
        SSADD = True
    End Sub
End Class
