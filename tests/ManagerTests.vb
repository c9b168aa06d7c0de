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
        lanvidex.PBModule1.regInit()
        Assert.NotEqual("", lanvidex.PBModule1.getRegedit(lanvidex.PBModule1.rPath, "cT"))
        Dim ok As Boolean = True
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
        link.DoCmd("别人", "setcookie", "b=2")
        Assert.Equal("a=1", win.CF_Cookie)
        link.DoCmd("测试一", "chatshowwork", "")
        Assert.True(win.OL.chatshow_work)
        win.ShowWindow = True
        link.DoCmd("测试一", "chatexit", "")
        Assert.False(win.ShowWindow Or win.OL.chatshow_work)
        link.DoCmd("测试一", "getname", "")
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
            Assert.True(WaitFor(Function() refused.Client.Poll(0, Net.Sockets.SelectMode.SelectRead) AndAlso refused.Available = 0))
            srv.ShowName = "测试一"
            Dim c As New Net.Sockets.TcpClient("127.0.0.1", 18890)
            Assert.True(WaitFor(Function() win.jhclient IsNot Nothing))
            Assert.Same(win, srv.JhClients(0).UserFrmWh)
            srv.ServerStop()
            Assert.True(WaitFor(Function() c.Client.Poll(0, Net.Sockets.SelectMode.SelectRead) AndAlso c.Available = 0))
        Finally
            srv.status = lanvidex.JhThreadStatus.JH_Stop
            srv.ServerStop()
        End Try
    End Sub
End Class
