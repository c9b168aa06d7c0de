'The chat program's main form: starts the link to the manager, opens the chat window and lists
'the chat windows in its menu.
Public Class FormIco

    Public jhserver As JHserver2

    Private Sub FormIco_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        jhserver = New JHserver2
        jhserver.Jh_Start()
        Dim chat As New FormChat
        chat.WindowName = "chat"
        chat.FormICO = Me
        ' "docmd" from the manager only reaches windows in windowlist.
        AddWindow(chat)
        addnewmenu(chat)
        chat.Show()
        ' The browser gets the account's cookies, so the chat page opens as the account.
        chat.webbe.Document.cookie = OL.cookies
        chat.Web_Navigate("", "http://" & JH_Data.host & ini_r_w("", "jh_login_indexpage"))
        jhserver.AddSend(OL.name, "chatshowwork", "")
    End Sub

    Private Sub FormIco_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        jhserver.AddSend(OL.name, "chatexit", "")
        jhserver.Runing = False
        ' As in the chat window's own close: its NoSay and GetTTnew loops never end by themselves.
        System.Diagnostics.Process.GetCurrentProcess.Kill()
    End Sub

    ' Counts tenths of a second since the last say; Talk waits until it reaches 30.
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        SyncLock OL.Say_timeoutLock
            OL.say_timeout += 1
        End SyncLock
    End Sub

    ' One entry per window, holding it in Tag; its items show or close the window.
    Public Sub addnewmenu(ByVal win As FormChat)
        If Not IsNothing(FindMenu(win)) Then Exit Sub
        Dim item As New ToolStripMenuItem(win.Text)
        item.Tag = win
        item.DropDownItems.Add("显示", Nothing, AddressOf MenuShow_Click).Tag = win
        item.DropDownItems.Add("关闭", Nothing, AddressOf MenuClose_Click).Tag = win
        MenuWindows.DropDownItems.Add(item)
    End Sub

    Public Sub MenuItem_Settitle(ByVal win As FormChat, ByVal title As String)
        Dim item As ToolStripItem = FindMenu(win)
        If Not IsNothing(item) Then item.Text = title
    End Sub

    Public Sub MenuItem_remove(ByVal win As FormChat)
        Dim item As ToolStripItem = FindMenu(win)
        If Not IsNothing(item) Then MenuWindows.DropDownItems.Remove(item)
    End Sub

    Private Function FindMenu(ByVal win As FormChat) As ToolStripItem
        For Each item As ToolStripItem In MenuWindows.DropDownItems
            If item.Tag Is win Then Return item
        Next
        Return Nothing
    End Function

    Private Sub MenuShow_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim win As FormChat = CType(sender, ToolStripItem).Tag
        win.Visible = True
        win.WindowState = win.OldWinState
        win.Activate()
    End Sub

    Private Sub MenuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(CType(sender, ToolStripItem).Tag, FormChat).Close()
    End Sub
End Class
