''' <summary>
''' Drives UserFrm commands against a local TestSite and checks the HTTP requests the window sends,
''' in order, with GBK-encoded form bodies. Each test gets a fresh database through Win, which loads
''' settings and script functions and then builds the window for the sample account. Requests
''' creates the site first, because the site's constructor points the programs' host, ip and port at
''' itself. It then sets mydown to 0 and stops the listener. The tests share the "db" collection, so
''' xUnit does not run them in parallel against the programs' shared connection string and settings.
''' </summary>
<Collection("db")>
Public Class UserFrmTests
    ' A status page in the shape Get_zt cuts its values from; "id=77" is the game id GetJHID reads.
    Private Const Zt As String = "<HTML><TABLE>" & _
        "<TR><TD>体力</TD><TD align=middle width=100><FONT color=#ffcc00>500</FONT>/<FONT color=#ffcc00>600</FONT></TD></TR>" & _
        "<TR><TD>银两</TD><TD align=middle width=117 bgColor=#644e49><font color=#ffcc00>12345</font></TD></TR>" & _
        "<TR><TD>职业</TD><TD align=middle width=141 bgColor=#644e49><font color=#ffcc00>游侠</font></TD></TR>" & _
        "<TR><TD>门派</TD><TD align=middle bgColor=#644e49><FONT color=#ffcc00>武当</FONT></TD></TR>" & _
        "<TR><TD><FONT color=#ffcc00>状态攻击：30/100</FONT></font></TD></TR></TABLE>id=77</HTML>"
    ''' <summary>
    ''' Request line of the chat post that every spoken line and every chat-sent command goes out
    ''' as.
    ''' </summary>
    Private Const Say As String = "POST /chat/talk1.asp HTTP/1.1"

    Private Shared Function Win() As lanvidex.UserFrm
        ' Fresh sets the connection string both programs read, so it has to run before the two
        ' loads.
        TestDb.Fresh()
        lanvidex.SystemSetupClass.Load_setup()
        lanvidex.PBModule1.ScriptFuncData.Load_func()
        Dim w As New lanvidex.UserFrm("测试一", New lanvidex.dispFrm)
        ' The encoded jhname in this cookie is the same byte string that later appears as name= in
        ' the exit and yamen posts.
        w.CF_Cookie = "jhname=%B2%E2%CA%D4%D2%BB"
        Return w
    End Function

    ''' <summary>Runs act on the sample account's window against a site answering page; gives the requests.</summary>
    Private Shared Function Requests(ByVal page As String, ByVal act As Action(Of lanvidex.UserFrm)) As List(Of String)
        ' The site's constructor sets host, ip, port and the request pool, so it must exist before
        ' the window sends anything.
        Dim site As New TestSite(page)
        Dim w As lanvidex.UserFrm = Win()
        Try
            act(w)
            ' The site's own list is handed back, so callers index requests by arrival order, with
            ' r(0) the first.
            Return site.Requests
        Finally
            ' Tests start the window's timed fetching by setting mydown to 3 and halt it with 0;
            ' it is reset before the listener goes away.
            w.OL.mydown = 0
            site.Close()
        End Try
    End Function

    <Fact>
    Public Sub Say_posts_the_text_to_the_one_named()
        ' The argument splits at & into the recipient (towho) and the words (sy); the body then
        ' carries fixed color fields and towhoway=0.
        Dim r = Requests("<html></html>", Sub(w) w.CmdDo("/say$ 张三&你好"))
        Assert.StartsWith(Say, r(0))
        Assert.EndsWith("sy=%C4%E3%BA%C3&towho=%D5%C5%C8%FD&addsays=%B6%D4&saycolor=000000&wordcolor=0000FF&towhoway=0", r(0))
    End Sub

    <Fact>
    Public Sub Plain_text_is_said_to_everyone()
        ' Text without a leading slash command goes out as sy, with the everyone recipient as
        ' towho.
        Dim r = Requests("<html></html>", Sub(w) w.CmdDo("大家好"))
        Assert.StartsWith(Say, r(0))
        Assert.Contains("sy=%B4%F3%BC%D2%BA%C3&towho=%B4%F3%BC%D2&addsays=%B6%D4", r(0))
    End Sub

    <Fact>
    Public Sub Save_point_rests_five_minutes_when_the_game_refuses_it()
        Dim w As lanvidex.UserFrm = Nothing
        Dim r = Requests("<html>存点成功</html>", Sub(x) x.CmdDo("/存点$"))
        ' A success page ends the command after its single GET.
        Assert.Equal(1, r.Count)
        Assert.StartsWith("GET /chat/savevalue.asp HTTP/1.1", r(0))
        Assert.Contains("Referer: http://sjjh.test/chat/jhchat.asp", r(0))
        ' When the page contains error.asp?id=1, a second GET asks for chaterr.asp with the id
        ' written as 001, and the account's timeout becomes 300 seconds.
        r = Requests("<html>error.asp?id=1</html>", Sub(x)
                                                      w = x
                                                      x.CmdDo("/存点$")
                                                  End Sub)
        Assert.StartsWith("GET /chat/chaterr.asp?id=001 HTTP/1.1", r(1))
        Assert.Equal(300L, w.OL.timeout)
    End Sub

    <Fact>
    Public Sub Wages_are_asked_for_and_the_page_returned()
        Dim got As String = ""
        ' CmdDo returns the page the game answered with, so the test can look for its text.
        Dim r = Requests("<html>工资已领</html>", Sub(w) got = w.CmdDo("/领工资$"))
        Assert.StartsWith("POST /jhmp/money.asp HTTP/1.1", r(0))
        Assert.EndsWith("money=ffdf", r(0))
        Assert.Contains("工资已领", got)
    End Sub

    <Fact>
    Public Sub Temple_vow_takes_out_the_money_it_needs_then_prays()
        ' The status page (12345 silver in Zt) is read first, then a withdraw command for 50000000
        ' is said in chat, and only then is the prayer posted.
        Dim r = Requests(Zt, Sub(w) w.CmdDo("/拜佛$ 还愿"))
        Assert.StartsWith("GET /chat/zhuangt.asp HTTP/1.1", r(0))
        Assert.Contains("sy=%2F%C8%A1%C7%AE%24+50000000&", r(1))
        Assert.StartsWith("POST /fou/do.asp HTTP/1.1", r(2))
        Assert.EndsWith("jiu=du", r(2))
    End Sub

    <Fact>
    Public Sub Fund_takes_out_a_million_and_gives_it()
        ' Same three-step shape as the vow: status read, chat withdraw of 1000000, then the post
        ' to mympjj.asp.
        Dim r = Requests(Zt, Sub(w) w.CmdDo("/基金$"))
        Assert.Contains("sy=%2F%C8%A1%C7%AE%24+1000000&", r(1))
        Assert.StartsWith("POST /jhmp/mympjj.asp HTTP/1.1", r(2))
        Assert.EndsWith("money=1000000&submit=%BA%C3%C1%CB%BE%CD%D5%E2%D1%F9", r(2))
    End Sub

    <Fact>
    Public Sub If_reads_the_status_and_says_the_line_when_it_holds()
        ' The parenthesised condition is tested against the status just read (500 < 600 holds), so
        ' the braced text is said as the second request.
        Dim r = Requests(Zt, Sub(w) w.CmdDo("/if$ (体力<600){歇歇}"))
        Assert.StartsWith("GET /chat/zhuangt.asp HTTP/1.1", r(0))
        Assert.Contains("sy=%D0%AA%D0%AA&", r(1))
    End Sub

    <Fact>
    Public Sub Sect_condition_runs_its_command_for_the_sect()
        ' The format is "operator,value,command"; the sect read from the status page equals the
        ' value, so the trailing say command runs after the status fetch.
        Dim r = Requests(Zt, Sub(w) w.CmdDo("/门派$ =,武当,/say$ 大家&同门"))
        Assert.Contains("sy=%CD%AC%C3%C5&towho=%B4%F3%BC%D2", r(1))
    End Sub

    <Fact>
    Public Sub Change_room_goes_to_the_room_of_that_name()
        Dim w As lanvidex.UserFrm = Nothing
        ' The room list is fetched, and the option whose text matches the argument supplies
        ' roomsn=1. The GET to changeroom.asp carries that number and the encoded name, and inroom
        ' ends as "1".
        Dim r = Requests("<option value='0' selected>江湖大厅</option><option value='1' selected>泡点专区</option>" & _
                         "<script>parent.talk.document.af.a1.value='1';</script>", Sub(x)
                                                                                    w = x
                                                                                    x.CmdDo("/更换房间$ 泡点专区")
                                                                                End Sub)
        Assert.StartsWith("GET /chat/selectchatroom.asp HTTP/1.1", r(0))
        Assert.StartsWith("GET /chat/changeroom.asp?roomsn=1&chatroomname=%C5%DD%B5%E3%D7%A8%C7%F8 HTTP/1.1", r(1))
        Assert.Equal("1", w.OL.inroom)
    End Sub

    <Fact>
    Public Sub Dropped_line_fetches_the_id_and_leaves_with_name_and_password()
        Dim w As lanvidex.UserFrm = Nothing
        ' The id comes from "id=77" in the fetched page. The fourth request leaves through
        ' exit.asp with the account name and the stored password, and the timeout ends at 3.
        Dim r = Requests(Zt, Sub(x)
                                 w = x
                                 x.CmdDo("/掉线$")
                             End Sub)
        Assert.Equal("77", w.OL.id)
        Assert.StartsWith("POST /exit.asp HTTP/1.1", r(3))
        Assert.EndsWith("name=%B2%E2%CA%D4%D2%BB&pass=123456", r(3))
        Assert.Equal(3L, w.OL.timeout)
    End Sub

    <Fact>
    Public Sub Script_function_sends_its_own_request()
        ' This command is a script function loaded by Load_func: its path, Referer and body come
        ' from the database, with %name% and %pass% filled in.
        Dim r = Requests("<html></html>", Sub(w) w.CmdDo("/解除定身$"))
        Assert.StartsWith("POST /YAMEN/cldsok.asp HTTP/1.1", r(0))
        Assert.Contains("Referer: http://sjjh.test/yamen/clds.htm", r(0))
        Assert.EndsWith("name=%B2%E2%CA%D4%D2%BB&pass=123456&submit=%BD%E2%B3%FD%B6%A8%C9%ED", r(0))
    End Sub

    <Fact>
    Public Sub Status_page_fills_the_status()
        Dim w As lanvidex.UserFrm = Nothing
        ' Get_zt cuts each value out of the table cells. Stamina 500/600, silver 12345 and attack
        ' 30/100 become longs, and job and sect stay text.
        Requests(Zt, Sub(x)
                         w = x
                         Assert.True(x.Get_zt())
                     End Sub)
        Assert.Equal({500L, 600L, 12345L, 30L, 100L}, {w.JhZt.Tl, w.JhZt.tl_max, w.JhZt.yl, w.JhZt.gj, w.JhZt.gj_max})
        Assert.Equal("游侠", w.JhZt.Job)
        Assert.Equal("武当", w.JhZt.mp)
    End Sub

    <Fact>
    Public Sub Script_runs_line_by_line_and_the_schedule_lists_the_next_while_resting()
        Dim r = Requests("<html></html>", Sub(w)
                                              ' After the first line is said, the 100-second rest
                                              ' lists the next line with a countdown of 100 s,
                                              ' shown as 00:01:40 and then falling. Setting mydown
                                              ' back to 0 empties the list, so the third line is
                                              ' never sent and only one request arrives.
                                              w.UserData.SetValue("jh_script", "/say$ 大家&一" & vbCrLf & "/休息$ 100" & vbCrLf & "/say$ 大家&二")
                                              w.Script._Load()
                                              w.ShowWindow = True
                                              w.Show()
                                              w.OL.mydown = 3
                                              Assert.True(WaitFor(Function() w.ListView1.Items.Count = 1 AndAlso w.ListView1.Items(0).SubItems(1).Text.StartsWith("00:01:")))
                                              Assert.Equal("/say$ 大家&二", w.ListView1.Items(0).Text)
                                              w.OL.mydown = 0
                                              Assert.True(WaitFor(Function() w.ListView1.Items.Count = 0))
                                              w.Dispose()
                                          End Sub)
        Assert.Equal(1, r.Count)
        Assert.Contains("sy=%D2%BB&", r(0))
    End Sub

    <Fact>
    Public Sub Feed_lines_are_shown_when_no_chat_window_is()
        ' A feed page is parsed field by field: B–G give speaker, verb, recipient and text, and
        ' ≤br≥ becomes a line break. With no chat window, each entry is written to RichTextBox1 as
        ' "[speaker]对[recipient]说:text".
        Dim r = Requests("<JH><A>000000</A><B>0000FF</B><C>正常</C><D>张三</D><E>对</E><F>大家</F><G>你好≤br≥啊</G><H>0</H></JH>",
                         Sub(w)
                             w.Show()
                             w.OL.mydown = 3
                             Assert.True(WaitFor(Function() InStr(Replace(w.RichTextBox1.Text, vbCr, ""), "[张三]对[大家]说:你好" & vbLf & "啊") > 0))
                             w.Dispose()
                         End Sub)
        Assert.StartsWith("GET /chat/xajhttnew.asp HTTP/1.1", r(0))
    End Sub

    <Fact>
    Public Sub Item_goes_into_the_say_box_as_its_command()
        Dim w As lanvidex.UserFrm = Win()
        ' The category picks the command written into the say box: 药品 gives a use command, the
        ' other category a give command. The figure after | is not the count passed in.
        w.Showwp("金创药", "药品", 1)
        Assert.Equal("/使用$ 金创药|100", w.UserSayControlss.TextBoxSay.Text)
        w.Showwp("玫瑰", "其他", 5000)
        Assert.Equal("/赠送$ 玫瑰|01000", w.UserSayControlss.TextBoxSay.Text)
    End Sub

    <Fact>
    Public Sub Case_todo_says_only_past_the_threshold()
        ' With stamina 500 and the job set, only the first and fourth conditions lead to a chat
        ' post. A condition with no braced text sends nothing.
        Dim r = Requests("<html></html>", Sub(w)
                                              w.JhZt.Tl = 500
                                              w.JhZt.Job = "游侠"
                                              w.Case_todo("(体力<600){一}")
                                              w.Case_todo("(体力>600){二}")
                                              w.Case_todo("(银两<600){三}")
                                              w.Case_todo("(职业>武者){四}")
                                              w.Case_todo("(体力<600)")
                                          End Sub)
        Assert.Equal(2, r.Count)
        Assert.Contains("sy=%D2%BB&", r(0))
        Assert.Contains("sy=%CB%C4&", r(1))
    End Sub

    <Fact>
    Public Sub Check_Zt_runs_the_command_on_equal_or_unequal()
        Dim w As lanvidex.UserFrm = Win()
        ' The first argument is the current value. The second is "operator,value,command": a
        ' leading space and a full-width comma are accepted, and 不等 means unequal. On a match the
        ' rest command runs and sets the timeout.
        Assert.True(w.Check_Zt("武当", " =，武当,/休息$ 5"))
        Assert.Equal(5L, w.OL.timeout)
        Assert.True(w.Check_Zt("武当", "不等,少林,/休息$ 6"))
        Assert.Equal(6L, w.OL.timeout)
        ' A mismatch returns False without running the command, and so does a match with no
        ' command given; in both cases the timeout stays 6.
        Assert.False(w.Check_Zt("武当", "=,少林,/休息$ 7"))
        Assert.False(w.Check_Zt("武当", "=,武当"))
        Assert.Equal(6L, w.OL.timeout)
    End Sub

    <Fact>
    Public Sub DataForMat_fills_the_account_random_parts_and_encodes_values()
        Dim w As lanvidex.UserFrm = Win()
        ' %name% and %pass% take the account's stored values, %rndN% gives N digits and %chrN%
        ' gives N lowercase letters. The trailing "x" field, which has no "=", is dropped.
        Assert.Matches("^n=%B2%E2%CA%D4%D2%BB&p=123456&r=[0-9]{3}&c=[a-z]{2}$", w.DataForMat("n=%name%&p=%pass%&r=%rnd3%&c=%chr2%&x"))
        ' With charset=utf-8 in the body, values are encoded as UTF-8 bytes instead of GBK.
        Assert.Equal("a=%E4%B8%AD%C3%A9&charset=utf-8", w.DataForMat("a=中é&charset=utf-8"))
        ' The stored password "12=34" goes in with its "=" escaped as %3D, so it cannot split the
        ' field.
        w.UserData.WriteData("jh_pass", "12=34")
        Assert.Equal("p=12%3D34", w.DataForMat("p=%pass%"))
    End Sub

    <Fact>
    Public Sub GetBaowuCs_reads_this_accounts_training_line()
        Dim w As lanvidex.UserFrm = Win()
        Dim sh As Func(Of String, String, String) = Function(who, text) "parent.sh(""0"",""0"",""宝物修炼"",""" & who & """,""对"",""大家"",""" & text & """,0);</script>"
        ' Only the sh line naming this account counts: the other player's line is skipped, and the
        ' 12 inside the bold tags is returned. The three fixed messages then map to 0, 10 and 2.
        Assert.Equal(12L, w.GetBaowuCs(sh("别人", "##你的宝物还没有试练完成，请等") & sh("测试一", "还可以修练：<font color=red><b>12</b>次")))
        Assert.Equal(0L, w.GetBaowuCs(sh("测试一", "##你搞错了，你并没有宝物，你如何进行宝物修练，操作错误!")))
        Assert.Equal(10L, w.GetBaowuCs(sh("测试一", "##你的宝物还没有试练完成，请等")))
        Assert.Equal(2L, w.GetBaowuCs(sh("测试一", "修练完成")))
    End Sub

    <Fact>
    Public Sub Get_Str_html_cuts_inside_its_window()
        Dim w As lanvidex.UserFrm = Win()
        ' The window counts from the start of the first marker: 10 characters from "<td" run to
        ' "</t". When the end marker "#" is not found inside them, the rest of the window after
        ' ">" is returned, here "v</t". A missing first marker gives "".
        Assert.Equal("v", w.Get_Str_html("x<td a>v</td>", "<td", ">", "<", 50))
        Assert.Equal("", w.Get_Str_html("x<td a>v</td>", "<th", ">", "<", 50))
        Assert.Equal("v</t", w.Get_Str_html("x<td a>v</td>", "<td", ">", "#", 10))
    End Sub

    <Fact>
    Public Sub ChatShow_Says_makes_records_readable_and_takes_offered_items()
        Dim site As New TestSite("<html></html>")
        Dim w As lanvidex.UserFrm = Win()
        Try
            w.Show()
            ' Each parent.sh call becomes a text line. A ## line addressed to this account is
            ' marked 【私聊】, its tags are dropped and %% becomes the account's own bracketed name. A
            ' link collapses to [name]. The four-argument call adds no line, so three lines plus a
            ' trailing empty one make four. The chatfunc offer makes the window post to
            ' action.asp.
            w.TTnew_Pro("<script>parent.sh(""0"",""0"",""消息"",""张三"",""对"",""测试一"",""##把<font color=red>宝石</font>给了%%<img src=a.gif>"",1);</script>" & _
                        "<script>parent.sh(""0"",""0"",""正常"",""张三"",""对"",""大家"",""<a href=javascript:parent.sw(\'[张三]\'); target=talk>张三</a>来了"",0);</script>" & _
                        "<script>parent.sh(""0"",""正常"",""张三"",0);</script>" & _
                        "<script>parent.sh(""0"",""0"",""正常"",""测试一"",""对"",""大家"",""parent.chatfunc('张三','测试一','一键','宝石','1','1','')"",0);</script>")
            Dim lines() As String = Split(Replace(w.RichTextBox1.Text, vbCr, ""), vbLf)
            Assert.Equal("【私聊】[张三]把宝石给了[测试一]", lines(0))
            Assert.Equal("[张三]对[大家]说:[张三]来了", lines(1))
            Assert.StartsWith("[测试一]对[大家]说:parent.chatfunc(", lines(2))
            Assert.Equal(4, lines.Length)
            Assert.True(WaitFor(Function() site.Requests.Count > 0))
            Assert.StartsWith("POST /chat/action.asp?s1=", site.Requests(0))
            Assert.EndsWith("submit=%C8%B7%B6%A8", site.Requests(0))
        Finally
            w.Dispose()
            site.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Say_box_sends_its_text_on_Enter_and_empties()
        Dim site As New TestSite("<html></html>")
        Dim w As lanvidex.UserFrm = Win()
        Dim box As TextBox = w.UserSayControlss.TextBoxSay
        ' OnKeyDown is protected, so Enter is raised through reflection. The first press, on an
        ' empty box, sends nothing.
        Dim enter As Action = Sub() GetType(TextBox).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Enter)})
        Try
            enter()
            box.Text = "/say$ 大家&你好"
            enter()
            Assert.Equal("", box.Text)
            ' Lines(1) waits for the one request from the second Enter, so a request from the
            ' empty Enter would show up here as an extra line.
            Assert.Equal({"POST /chat/talk1.asp"}, site.Lines(1))
            Assert.Contains("sy=%C4%E3%BA%C3&towho=%B4%F3%BC%D2&", site.Requests(0))
        Finally
            w.Dispose()
            site.Close()
        End Try
    End Sub

    ' A farm page as the site lists it: 25 slots "id,name,growth,actid", the first ripe and two
    ' asking for an action, then the seeds in store.
    Private Shared Function Farm() As String
        ' Slot 0 is fully grown with no action, slot 1 asks for action 2 and slot 2 for action 5.
        ' The other 22 slots are empty, and 20 seeds are in store.
        Dim s As String = "<script>var hua='0,玫瑰,100,0|1,牡丹,60,2|2,兰花,30,5|"
        For i As Integer = 3 To 24
            s &= i & ",,0,0|"
        Next
        Return s & "';</script>种子：20粒<input type=hidden name=flowerid value=-1>"
    End Function

    <Fact>
    Public Sub Garden_command_reads_the_garden_and_gives_each_slot_its_action()
        ' The first post, with actid=-1 and flowerid=-1, reads the garden. Then one post goes out
        ' per slot with a nonzero actid (slots 1 and 2), so the ripe slot 0 gets none.
        Dim r = Requests(Farm(), Sub(w) w.CmdDo("/种花$"))
        Assert.Equal(3, r.Count)
        Assert.StartsWith("POST /garden/hua.asp HTTP/1.1", r(0))
        Assert.EndsWith("actid=-1&flowerid=-1", r(0))
        Assert.EndsWith("actid=2&flowerid=1", r(1))
        Assert.EndsWith("actid=5&flowerid=2", r(2))
    End Sub

    <Fact>
    Public Sub Pig_command_gives_the_first_slot_asking_its_action()
        ' After the read, the pig command stops at the first slot asking for an action, making two
        ' requests in all.
        Dim r = Requests(Farm(), Sub(w) w.CmdDo("/养猪$"))
        Assert.Equal(2, r.Count)
        Assert.StartsWith("POST /pig/hua.asp HTTP/1.1", r(1))
        Assert.EndsWith("actid=2&flowerid=1", r(1))
    End Sub

    <Fact>
    Public Sub Herb_command_reads_the_herb_garden_and_passes_the_short_last_slot()
        Dim shown As String = Nothing
        ' MsgBoxOf returning "" shows that no message box came up while the herb command ran its
        ' read and two slot posts.
        Dim r = Requests(Farm(), Sub(w) shown = MsgBoxOf(Sub() w.CmdDo("/种药$")))
        Assert.Equal("", shown)
        Assert.Equal(3, r.Count)
        Assert.StartsWith("POST /yao/hua.asp HTTP/1.1", r(0))
        Assert.EndsWith("actid=2&flowerid=1", r(1))
        Assert.EndsWith("actid=5&flowerid=2", r(2))
    End Sub

    <Fact>
    Public Sub Timed_garden_round_harvests_buys_seeds_when_short_and_sows()
        ' The page is read, the grown slot is harvested with actid=10, a buy-seeds command is said
        ' in chat, and the sowing post uses actid=12.
        Dim r = Requests(Farm(), Sub(w) w.ZhongHua())
        Assert.Equal(4, r.Count)
        Assert.EndsWith("actid=10&flowerid=-1", r(1))
        Assert.StartsWith(Say, r(2))
        Assert.Contains("sy=%2F%C2%F2%BB%A8%D6%D6%D7%D3%24&", r(2))
        Assert.StartsWith("POST /garden/hua.asp HTTP/1.1", r(3))
        Assert.EndsWith("actid=12&flowerid=-1", r(3))
    End Sub
End Class
