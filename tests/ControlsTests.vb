Imports tallenix.PublicModule

<Collection("db")>
Public Class ControlsTests
    <Fact>
    Public Sub A_hotkey_fires_only_when_used_its_letter_stays_and_the_first_entry_wins()
        Dim u As New tallenix.UserScriptCtr
        u.HostKey_Use1.Checked = False
        u.Addkey(u.HostKey_ActValue1, u.HostKey_Use1, u.HostKey_KeyCode1)
        ' With the use box cleared, Addkey leaves Q without a command.
        Assert.Equal("", u.readKeyText("Q"))
        u.HostKey_Use1.Checked = True
        u.HostKey_ActValue1.Text = "/配药$ 炸药"
        u.HostKey_KeyCode1.Text = "Alt+W"
        ' Setkey gives the already-registered entry the new command but keeps its letter Q, so the
        ' Alt+W text does not move it to W.
        u.Setkey(u.HostKey_ActValue1, u.HostKey_Use1, u.HostKey_KeyCode1)
        Assert.Equal("/配药$ 炸药", u.readKeyText("Q"))
        Assert.Equal("", u.readKeyText("W"))
        u.HostKey_ActValue1.Text = "/投掷$ 吸血神镖|100"
        u.HostKey_KeyCode1.Text = "Alt+Q"
        ' A second entry for Q does not replace the first one's command.
        u.Addkey(u.HostKey_ActValue1, u.HostKey_Use1, u.HostKey_KeyCode1)
        Assert.Equal("/配药$ 炸药", u.readKeyText("Q"))
    End Sub

    <Fact>
    Public Sub F_key_commands_are_addressed_by_their_kind()
        Dim d As New tallenix.UserDongwuLock
        d.TextBox1.Text = "张三"
        Assert.Equal("/说话$ 张三&/攻击$ 如果有来生", d.kjmlCmd("/攻击$ 如果有来生"))
        ' Plain text has no command word, so it is trimmed and said to the target.
        Assert.Equal("/说话$ 张三&快跑", d.kjmlCmd(" 快跑 "))
        Assert.Equal("/说话$ 大家&/使用$ 极品灵芝草|100", d.kjmlCmd("/使用$ 极品灵芝草|100"))
        ' 更换房间 is neither 使用 nor an attack-type word, so it passes through as typed.
        Assert.Equal("/更换房间$ 江湖大厅", d.kjmlCmd("/更换房间$ 江湖大厅"))
    End Sub

    <Fact>
    Public Sub Auto_refresh_runs_every_given_second_until_stopped()
        Dim f As New Form
        Dim a As New tallenix.UserAutoHtml
        f.Controls.Add(a)
        ' PerformClick does nothing unless the button can be selected, which needs a shown parent
        ' form.
        f.Show()
        ' A non-empty address matters, because an empty one makes the click read winchat, which
        ' this test never sets.
        a.TextBox1.Text = "http://127.0.0.1/work/work.asp"
        a.TextBox2.Text = "2"
        a.Button1.PerformClick()
        Assert.True(a._runing)
        ' The interval is TextBox2's seconds times 1000, so 2 gives 2000.
        Assert.Equal(2000, a.Timer1.Interval)
        a.Button1.PerformClick()
        Assert.False(a._runing)
        Assert.False(a.Timer1.Enabled)
        f.Close()
    End Sub

    ' The sample account's chat window, shown as the program starts it, against a new page server.
    Private Shared Function ChatWindow(ByRef site As TestSite) As tallenix.FormChat
        TestDb.Fresh()
        ' Start runs before the window exists, so OL and JH_Data already hold the sample account's
        ' values when FormChat first sends a request.
        tallenix.StartModule.Start("测试一")
        site = New TestSite
        Dim win As New tallenix.FormChat With {.WindowName = "chat"}
        win.Show()
        Return win
    End Function

    <Fact>
    Public Sub Status_panel_shows_the_values_of_the_status_script()
        Dim site As TestSite = Nothing
        Dim win As tallenix.FormChat = ChatWindow(site)
        ' Each label pairs a value with its maximum: jh_tl=500 and jh_tlj=600 give 体力：500/600, and
        ' jh_gj=30 and jh_gjj=100 give 攻击：30/100.
        site.Pages("/chat/zt.asp") = "<script Language=Javascript>var jh_tl,jh_tlj,jh_nl,jh_nlj,jh_wg,jh_wgj,jh_fy,jh_fyj,jh_gj,jh_gjj;" & _
            "jh_tl=500;jh_tlj=600;jh_nl=800;jh_nlj=1000;jh_wg=120;jh_wgj=200;jh_fy=40;jh_fyj=100;jh_gj=30;jh_gjj=100;</script>"
        Try
            win.MyZTControl1.ZtShow()
            ' The values arrive in the background, so the first label is awaited before the others
            ' are read.
            Assert.True(WaitFor(Function() win.MyZTControl1.Label1.Text = "体力：500/600"))
            Assert.Equal("内力：800/1000", win.MyZTControl1.Label2.Text)
            Assert.Equal("攻击：30/100", win.MyZTControl1.Label4.Text)
        Finally
            win.MyZTControl1.runstate = False
            win.Dispose()
            site.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Animal_tab_lists_the_online_players_with_their_HP_and_a_click_makes_one_the_target()
        Dim site As TestSite = Nothing
        Dim win As tallenix.FormChat = ChatWindow(site)
        site.Pages("/chat/online.asp") = "<a href=javascript:{parent.sw('(张三)')}>张三</a><a href=javascript:{parent.sw('(李四)')}>李四</a>"
        ' updateTLDo takes the first FONT value after the 体力 cell, which is 500 here, not the 600
        ' maximum.
        site.Pages("/chat/zhuangt.asp") = "<TR><TD>体力</TD><TD align=middle width=100><FONT color=#ffcc00>500</FONT>/<FONT color=#ffcc00>600</FONT></TD></TR>"
        Dim d As tallenix.dongwuControl = win.DongwuControl1
        Try
            ' Each player's name is URL-encoded and appended to this address.
            d.TextBox25.Text = "/chat/zhuangt.asp?name="
            d.Visible = True
            d.UserDongwuLock1.Button1.PerformClick()
            Assert.True(WaitFor(Function() d.ListView1.Items.Count = 2, 20))
            Assert.Equal({"张三", "500"}, {d.ListView1.Items(0).Text, d.ListView1.Items(0).SubItems(1).Text})
            Assert.Equal("李四", d.ListView1.Items(1).Text)
            ' The trailing space checks that the encoded name ends the path before HTTP/1.1.
            Assert.Contains("GET /chat/zhuangt.asp?name=%C0%EE%CB%C4 ", String.Join(vbLf, site.Requests))
            d.ListView1.Items(1).Selected = True
            ' OnClick is protected, so it is called by reflection to make the selected row the
            ' target.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.ListView1, {EventArgs.Empty})
            Assert.Equal("李四", d.UserDongwuLock1.TextBox1.Text)
        Finally
            ' The timed passes are stopped first, so none starts while the window is being
            ' disposed.
            d.UserDongwuLock1.stopUpdateTL()
            win.Dispose()
            site.Close()
        End Try
    End Sub
End Class
