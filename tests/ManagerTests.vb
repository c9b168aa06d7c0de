''' <summary>
''' Exercises the lanvidex manager program. It covers the main window listing accounts and logging
''' one in against a TestSite, the registry trial setup and key check, and the link commands and
''' link server that route to an account's UserFrm. It also covers the teltable rows that carry
''' commands between the manager and the chat program. Cases that show dispFrm set
''' APPlication_ExitSW back to False after closing it, so later cases do not start with it on.
''' </summary>
<Collection("db")>
Public Class ManagerTests
    <Fact>
    Public Sub Main_window_lists_the_accounts_and_logs_one_in_up_to_the_expiry_check()
        TestDb.Fresh()
        Dim site As New TestSite("<html>江湖</html>")
        Dim d As New lanvidex.dispFrm
        d.Show()
        Try
            Assert.Equal("测试一", d.ListView1.Items(0).Text)
            d.ButtonLogin.PerformClick()
            ' Login runs in the background, so the test waits for the third column of the
            ' account's row to fill and then expects 117 there.
            Assert.True(WaitFor(Function() d.ListView1.Items(0).SubItems(2).Text <> ""))
            Assert.Equal("117", d.ListView1.Items(0).SubItems(2).Text)
            Assert.NotEqual("", d.Label3.Text)
            Assert.StartsWith("GET /index.asp HTTP/1.1", site.Requests(0))
        Finally
            d.Close()
            lanvidex.PBModule1.APPlication_ExitSW = False
            site.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Unregistered_copy_runs_as_trial_and_checkReg_refuses_bad_keys()
        lanvidex.PBModule1.rPath = "SOFTWARE\lanvidex_test"
        ' rPath points at a test key before regInit, which then stores a non-empty cT value under
        ' it.
        lanvidex.PBModule1.regInit()
        Assert.NotEqual("", lanvidex.PBModule1.getRegedit(lanvidex.PBModule1.rPath, "cT"))
        Dim ok As Boolean = True
        ' With no key, checkReg fails on length. A key with a 16-character prefix and a base64
        ' block passes the length check but is refused as wrong.
        Assert.Equal("密钥长度错误！", MsgBoxOf(Sub() ok = lanvidex.PBModule1.checkReg()))
        Assert.False(ok)
        Assert.Equal("密钥错误", MsgBoxOf(Sub() ok = lanvidex.PBModule1.checkReg(New String("0"c, 16) & Convert.ToBase64String(New Byte(127) {}))))
        Assert.False(ok)
    End Sub

    <Fact>
    Public Sub Chat_link_commands_reach_the_named_account()
        TestDb.Fresh()
        Dim disp As New lanvidex.dispFrm
        Dim win As New lanvidex.UserFrm("测试一", disp)
        disp.UserList.Add(win)
        Dim link As New lanvidex.JHserver2 With {.disp = disp, .ShowName = "测试一"}
        link.DoCmd("测试一", "SetCookie", "a=1")
        ' A command for a name with no open window leaves the account's cookie as set by the first
        ' command.
        link.DoCmd("别人", "setcookie", "b=2")
        Assert.Equal("a=1", win.CF_Cookie)
        link.DoCmd("测试一", "getname", "")
        ' getname is answered by writing a name row marked down for the account into teltable.
        Assert.Equal("down", lanvidex.PBModule1.GetSqlValue("select sw from teltable where jhname='测试一' and cmd='name'"))
    End Sub

    <Fact>
    Public Sub Link_server_binds_a_connection_to_the_ShowName_window()
        Dim disp As New lanvidex.dispFrm
        Dim win As New lanvidex.UserFrm("测试一", disp)
        disp.UserList.Add(win)
        Dim srv As New lanvidex.JHserverClass
        srv.JHServer(disp, 18890)
        Assert.True(srv.Start())
        Try
            Dim refused As New Net.Sockets.TcpClient("127.0.0.1", 18890)
            ' Before ShowName is set, the server closes the connection: the poll turns readable
            ' with no bytes available.
            Assert.True(WaitFor(Function() refused.Client.Poll(0, Net.Sockets.SelectMode.SelectRead) AndAlso refused.Available = 0))
            srv.ShowName = "测试一"
            Dim c As New Net.Sockets.TcpClient("127.0.0.1", 18890)
            ' With ShowName naming the account, the next connection is bound to that UserFrm as
            ' its jhclient.
            Assert.True(WaitFor(Function() win.jhclient IsNot Nothing))
            Assert.Same(win, srv.JhClients(0).UserFrmWh)
            srv.ServerStop()
            Assert.Equal(lanvidex.JhThreadStatus.JH_Stop, srv.status)
            ' ServerStop sets the status to JH_Stop and closes the bound client's connection.
            Assert.True(WaitFor(Function() c.Client.Poll(0, Net.Sockets.SelectMode.SelectRead) AndAlso c.Available = 0))
        Finally
            srv.ServerStop()
        End Try
    End Sub

    <Fact>
    Public Sub Status_button_shows_the_accounts_status_in_its_window()
        TestDb.Fresh()
        Dim site As New TestSite("<HTML><TABLE><TR><TD>门派</TD><TD align=middle bgColor=#644e49><FONT color=#ffcc00>武当</FONT></TD></TR></TABLE></HTML>")
        Dim d As New lanvidex.dispFrm
        d.Show()
        Try
            d.ButtonZt.PerformClick()
            Dim w As lanvidex.UserFrm = d.UserList(0)
            ' The status page's 门派 cell becomes a 门派：value line under a heading that names the
            ' account.
            Assert.True(WaitFor(Function() InStr(w.RichTextBox1.Text, "门派：武当") > 0))
            Assert.StartsWith("[测试一]的状态如下：", w.RichTextBox1.Text)
            Assert.StartsWith("GET /chat/zhuangt.asp HTTP/1.1", site.Requests(0))
        Finally
            d.UserList(0).Dispose()
            d.Close()
            lanvidex.PBModule1.APPlication_ExitSW = False
            site.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Says_go_to_a_chat_window_started_by_hand_until_it_exits()
        TestDb.Fresh()
        lanvidex.SystemSetupClass.Load_setup()
        Dim site As New TestSite("<html></html>")
        Dim disp As New lanvidex.dispFrm With {.Jhserver2 = New lanvidex.JHserver2}
        Dim win As New lanvidex.UserFrm("测试一", disp)
        disp.UserList.Add(win)
        disp.Jhserver2.disp = disp
        Dim chat As New tallenix.JHserver2
        Try
            ' With CheckBox3 ticked and the chat link up after chatshowwork, says are forwarded as
            ' docmd rows rewritten to 说话. After chatexit, they go straight to the site.
            win.CheckBox3.Checked = True
            chat.AddSend("测试一", "chatshowwork", "")
            disp.Jhserver2.readdata()
            win.CmdDo("/say$ 大家&你好")
            Assert.Equal("/说话$ 大家&你好", lanvidex.PBModule1.GetSqlValue("select dat from teltable where jhname='测试一' and cmd='docmd' and sw='down'"))
            chat.AddSend("测试一", "chatexit", "")
            disp.Jhserver2.readdata()
            win.CmdDo("/say$ 大家&再见")
            Assert.Equal({"POST /chat/talk1.asp"}, site.Lines(1))
        Finally
            site.Close()
        End Try
    End Sub
End Class
