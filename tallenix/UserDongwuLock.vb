Imports System.Threading

'The fight tab of dongwuControl: the target (TextBox1), Button2 to Button13 for the F1 to F12
'commands, the HP list of the room's players, and the 回房 and 换房 rooms set in FormHuifangSet.
Public Class UserDongwuLock
    Public formchat As FormChat
    Public dwcontrol As dongwuControl
    Public WithEvents huifangInterval As IntervalCls
    Public huifangEventLasttime As Date
    Public huifang As String = ""
    Public huanfang As String = ""
    Private updateTL As Boolean = False
    Private tlThread As Thread
    Private tlUrl As String = ""

    ''' <summary>
    ''' The rule of UserScriptCtr's hotkeys, with this tab's target: 使用 is said to 大家; attacks,
    ''' cards, drugs, throws, poison, pets, magic and plain text are said to the target; other
    ''' commands are left as they are. "/攻击$ x" with target 张三 gives "/说话$ 张三&amp;/攻击$ x".
    ''' </summary>
    Public Function kjmlCmd(ByVal cmd As String) As String
        cmd = Trim(cmd)
        Dim act As String = ""
        Dim i As Long = InStr(cmd, "$")
        If Mid(cmd, 1, 1) = "/" And i > 2 Then act = Mid(cmd, 2, i - 2)
        If act = "使用" Then Return "/说话$ 大家&" & cmd
        If act = "" Or InStr(",攻击,用卡,配药,投掷,下毒,宠物,法器,魔法,宠物攻人,", "," & act & ",") > 0 Then
            Return "/说话$ " & Trim(TextBox1.Text) & "&" & cmd
        End If
        Return cmd
    End Function

    ' Runs one F1 to F12 command through the chat window; an empty one does nothing.
    Public Sub kjmlTask(ByVal cmd As String)
        If Trim(cmd) = "" Then Exit Sub
        formchat.BackWork(kjmlCmd(cmd))
    End Sub

    ' Button2 runs F1's command (dongwuControl's TextBox1), up to Button13 for F12 (TextBox12).
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click, Button11.Click, Button12.Click, Button13.Click
        Dim n As Integer = CInt(Mid(sender.Name, 7)) - 1
        kjmlTask(dwcontrol.GroupBox2.Controls("TextBox" & n).Text)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        dwcontrol.GroupBoxShow()
    End Sub

    Public Sub startUpdateTL()
        updateTL = True
    End Sub

    Public Sub stopUpdateTL()
        updateTL = False
    End Sub

    ' While the HP list is shown, each tick starts one pass off the UI thread, unless the last
    ' pass is still running.
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If Not updateTL Then Exit Sub
        If tlThread IsNot Nothing AndAlso tlThread.IsAlive Then Exit Sub
        tlUrl = Trim(dwcontrol.TextBox25.Text)
        tlThread = New Thread(AddressOf updateTLDo)
        tlThread.IsBackground = True
        tlThread.Start()
    End Sub

    ''' <summary>
    ''' One pass: the players who left the room leave the list, and each one in the room gets a row
    ''' with the 体力 read from the status address (dongwuControl's TextBox25, the name appended),
    ''' or an empty one while no address is set.
    ''' </summary>
    Public Sub updateTLDo()
        Dim names() As String = dwcontrol.getOnlineNameList()
        dwcontrol.clearTLlist(Join(names, ":"))
        For Each n As String In names
            Dim tl As String = ""
            If tlUrl <> "" Then
                Dim html As String = formchat.SockExe2(tlUrl & URLEncode(n), "GET", "", "http://%host%/chat/jhchat.asp", "", 5)
                tl = Separation2(formchat.Get_Str_html(html, ">体力<", "<TD align=middle width=100><FONT color=#ffcc00>", "</FONT>", 500))
            End If
            dwcontrol.setTLList(n & ":" & tl)
        Next
    End Sub

    ' The rooms come from the database, not the cached settings, so values saved by another
    ' account's window are seen too.
    Public Sub huifangInit()
        huifang = Trim(ini_r("dongwu_huifang", ""))
        huanfang = Trim(ini_r("dongwu_huanfang", ""))
    End Sub

    Private Sub UserDongwuLock_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        huifangInit()
    End Sub

    ' 回房 and 换房 change to their room and restart the count shown in Label2.
    Private Sub Button14_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button14.Click, Button15.Click
        Dim room As String = If(sender Is Button14, huifang, huanfang)
        If room = "" Then Exit Sub
        kjmlTask("/更换房间$ " & room)
        huifangEventLasttime = Now
    End Sub

    Private Sub Button16_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button16.Click
        Dim f As New FormHuifangSet
        f.dongwulock = Me
        f.ShowDialog()
    End Sub

    ' Raised once a second on a worker thread: shows how long ago the last room change was.
    Private Sub huifangInterval_event(ByVal sender As Object) Handles huifangInterval.event
        Try
            Me.Invoke(New MethodInvoker(AddressOf showHuifang))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub showHuifang()
        Label2.Text = DateDiff(DateInterval.Second, huifangEventLasttime, Now) & " 秒前换房"
    End Sub

    ''' <summary>
    ''' Leaves cmd and dat in teltable for every other account, marked 'down' as the manager marks
    ''' what it sends, so that each account's chat window reads them (JHserver2.readdata).
    ''' </summary>
    Public Sub sendAllCmd(ByVal cmd As String, ByVal dat As String)
        Try
            Using db As New OleDbConnection(connstr)
                db.Open()
                Dim ad As New OleDbDataAdapter("select jh_name from sjjh_jhuser where jh_name<>?", db)
                ad.SelectCommand.Parameters.AddWithValue("?", If(OL.name, ""))
                Dim dt As New DataTable
                ad.Fill(dt)
                For Each row As DataRow In dt.Rows
                    Dim c As New OleDbCommand("update teltable set cmd=?,dat=?,sw='down' where jhname=?", db)
                    c.Parameters.AddWithValue("?", cmd)
                    c.Parameters.AddWithValue("?", dat)
                    c.Parameters.AddWithValue("?", row("jh_name"))
                    If c.ExecuteNonQuery() = 0 Then
                        c = New OleDbCommand("insert into teltable(jhname,cmd,dat,sw,xlock) values(?,?,?,'down',0)", db)
                        c.Parameters.AddWithValue("?", row("jh_name"))
                        c.Parameters.AddWithValue("?", cmd)
                        c.Parameters.AddWithValue("?", dat)
                        c.ExecuteNonQuery()
                    End If
                Next
            End Using
        Catch ex As Exception
        End Try
    End Sub
End Class
