''' <summary>
''' Drives the tallenix chat window against a local TestSite and checks the raw HTTP requests that
''' reach the site. Most cases start from Chat, which resets the database, loads the sample account,
''' writes its cookies and starts the program, so PublicModule.OL holds that account's state.
''' ChatWindow and Shown build on Chat to open the window as the icon form or the main form would.
''' Each case compares site.Lines with the expected request lines and searches site.Requests for
''' full request texts. Windows are disposed and the site closed in Finally.
''' </summary>
<Collection("db")>
Public Class FormChatTests

    ' The start for the sample account, its cookies set first; Talk may say at once.
    Private Function Chat(ByVal cookies As String) As tallenix.FormChat
        ' TestDb.Fresh runs first so every window starts from the seeded account row, whatever
        ' earlier cases wrote.
        TestDb.Fresh()
        tallenix.PublicModule.userdata.Load_userdata("测试一")
        tallenix.PublicModule.userdata.WriteData("cookies", cookies)
        tallenix.StartModule.Start("测试一")
        tallenix.PublicModule.OL.say_timeout = 30
        ' With towho blank, a say with no target goes out with a default towho value, as the Hello
        ' and Case_todo cases show.
        tallenix.PublicModule.OL.towho = ""
        Return New tallenix.FormChat
    End Function

    <Fact>
    Public Sub A_typed_command_reaches_the_site_with_the_accounts_cookie()
        Dim win As tallenix.FormChat = Chat("uid=7; sid=abc")
        Dim site As New TestSite
        Try
            ' Reading Handle creates the window's handle before the background work starts using
            ' the form.
            Dim h As IntPtr = win.Handle
            Dim work As New tallenix.BrakWorkClass
            work.winchat = win
            work.BackWork("/say$ bob&hi")
            ' BackWork runs off the UI thread. Pumping messages with DoEvents lets any calls it
            ' makes on the form complete, and the loop ends once finished turns true.
            Do Until work.finished
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.Equal({"POST /chat/talk1.asp"}, site.Lines(1))
            ' The stored cookie string goes out after a leading ';' in the Cookie header.
            Assert.Contains("Cookie: ;uid=7; sid=abc", site.Requests(0))
            Assert.Contains("sy=hi&towho=bob&", site.Requests(0))
            Assert.Equal("/say$ bob&hi", win.LabelMsg.Text)
            ' Cookies kept as a whole header line get one blank line after it, then the body.
            tallenix.PublicModule.OL.cookies = "Cookie: uid=7; sid=abc" & vbCrLf
            ' say_timeout is put back to 30 so the second say can also go at once.
            tallenix.PublicModule.OL.say_timeout = 30
            win.CmdDo("/say$ bob&hi")
            site.Lines(2)
            ' Even with OL.cookies holding a whole header line plus CRLF, the request keeps the
            ' ';' form and has exactly one blank line before the body.
            Assert.Contains("Cookie: ;uid=7; sid=abc" & vbCrLf & vbCrLf & "sy=hi&", site.Requests(1))
        Finally
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub A_docmd_row_from_the_manager_is_run_by_the_chat_window()
        Dim win As tallenix.FormChat = Chat("uid=7")
        Dim site As New TestSite
        win.WindowName = "chat"
        ' AddWindow registers the window under the name "chat" so a docmd row read by JHserver2
        ' can reach it.
        tallenix.PublicModule.AddWindow(win)
        Try
            Dim manager As New lanvidex.JHserver2
            ' The manager side queues a docmd row for the account. readdata on the chat side
            ' selects that account's rows still marked down and runs them in the registered
            ' window.
            manager.AddSend("测试一", "docmd", "/寻宝$")
            Dim link As New tallenix.JHserver2
            link.readdata("sw='down' and jhname='测试一'")
            Assert.Equal({"POST /work/adv/mjh.asp"}, site.Lines(1))
            Assert.EndsWith(vbCrLf & "sh=XX", site.Requests(0))
        Finally
            tallenix.PublicModule.reMoveWindow(win)
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CmdDo_sends_each_command_its_own_way()
        Dim win As tallenix.FormChat = Chat("")
        Dim site As New TestSite
        site.Pages("/chat/selectchatroom.asp") = "<option value='3' selected>江湖大厅</option><option value='5' selected>泡点专区12</option>"
        Try
            ' The sequence below ends with OL.timeout at 3, although this first command sets it to
            ' 7.
            win.CmdDo("/休息$ 7")
            Assert.Equal(7, tallenix.PublicModule.OL.timeout)
            win.CmdDo("/解定$")
            win.CmdDo("/查看状态$")
            win.CmdDo("/掉线$")
            win.CmdDo("/更换房间$ 泡点专区")
            win.CmdDo("Hello")
            ' The five sending commands produce these eight requests in this order. The Requests
            ' indexes below follow this order, so any added or removed request shifts every index.
            Assert.Equal({"POST /YAMEN/cldsok.asp", "GET /chat/changeroom.asp", "GET /chat/zhuangt.asp", "GET /index.asp", "POST /exit.asp", "GET /chat/selectchatroom.asp", "GET /chat/changeroom.asp", "POST /chat/talk1.asp"}, site.Lines(8))
            ' The cldsok post and the exit post both carry name and pass from the account row, and
            ' only the first also adds a submit field.
            Assert.EndsWith("name=%B2%E2%CA%D4%D2%BB&pass=123456&submit=%BD%E2%B3%FD%B6%A8%C9%ED", site.Requests(0))
            Assert.EndsWith("name=%B2%E2%CA%D4%D2%BB&pass=123456", site.Requests(4))
            Assert.Equal(3, tallenix.PublicModule.OL.timeout)
            ' The room change names its room by the encoded text given after the command.
            Assert.StartsWith("GET /chat/changeroom.asp?roomsn=1&chatroomname=%C5%DD%B5%E3%D7%A8%C7%F8 ", site.Requests(6))
            ' Hello goes out lowercased as hello, to the default target because towho was left
            ' blank.
            Assert.Contains("sy=hello&towho=%B4%F3%BC%D2&", site.Requests(7))
        Finally
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Case_todo_says_only_when_a_known_nonzero_stat_passes_the_bound()
        Dim win As tallenix.FormChat = Chat("")
        Dim site As New TestSite
        Try
            ' With Tl at 50, only the last rule parses, names a known stat that is nonzero and
            ' holds (50<100). The first rule fails its bound, the second is malformed, 名字 is not a
            ' stat and 内力 is zero, so exactly one say leaves.
            win.JHZT.Tl = 50
            win.Case_todo("(体力>100){no}")
            win.Case_todo("(体力<)}{no}")
            win.Case_todo("(名字<100){no}")
            win.Case_todo("(内力<100){no}")
            win.Case_todo("(体力<100){help}")
            Assert.Equal(1, site.Lines(1).Count)
            Assert.Contains("sy=help&towho=%B4%F3%BC%D2&", site.Requests(0))
        Finally
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Do_backWork_pauses_for_a_positive_whole_number_of_seconds()
        Dim win As tallenix.FormChat = Chat("")
        Try
            Dim t As Date = Now
            ' "x" and "0" are not positive whole numbers, so neither pauses. "1" pauses one
            ' second, which is checked against the start time with a 10 ms margin.
            win.Do_backWork("x/休息$")
            win.Do_backWork("0/休息$")
            Assert.True(Now < t.AddMilliseconds(500))
            win.Do_backWork("1/休息$")
            Assert.True(Now >= t.AddMilliseconds(990))
        Finally
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Addchatsay_reads_a_record_and_hands_on_item_offers()
        Dim win As tallenix.FormChat = Chat("")
        Dim site As New TestSite
        Try
            ' Fields are split on "",""; a 正常 record addressed to the account reads as a private
            ' line, and the trailing ## is replaced by the speaker's name in brackets.
            Assert.Equal("【私聊】[某人]对[测试一]说:你好[某人]", win.Addchatsay("1"",""2"",""正常"",""某人"",""对"",""测试一"",""你好##"",1"))
            ' A 消息 record whose text starts with %% gets the target's name in brackets in place of
            ' %%.
            Assert.Equal("[测试一]到了", win.Addchatsay("1"",""2"",""消息"",""某人"",""对"",""测试一"",""%%到了"",0"))
            ' A record with too few fields gives an empty line.
            Assert.Equal("", win.Addchatsay("1"",""2"",0"))
            ' A message whose chatfunc link names the account as its second argument is handled as
            ' an item offer and answered with one post to action.asp.
            win.Addchatsay("1"",""2"",""消息"",""某人"",""对"",""测试一"",""<a href=javascript:parent.chatfunc(\'a\',\'测试一\',\'b\',\'宝剑\',\'1\',\'2\',\'3\')>拿</a>"",0")
            Assert.Equal({"POST /chat/action.asp"}, site.Lines(1))
        Finally
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Get_SW_Name_reads_the_name_of_a_sw_or_mdshow_link()
        Dim win As New tallenix.FormChat
        ' The name comes from between the brackets of a sw call, or from before the | of an mdshow
        ' call. Empty brackets, or neither call, give an empty string.
        Assert.Equal("abc", win.Get_SW_Name("<a href=""javascript:parent.sw('[abc]');"">"))
        Assert.Equal("-12", win.Get_SW_Name("javascript:parent.mdshow('-12|房间','')"))
        Assert.Equal("", win.Get_SW_Name("javascript:parent.sw('[]');"))
        Assert.Equal("", win.Get_SW_Name("<a href=x>"))
        win.Dispose()
    End Sub

    <Fact>
    Public Sub ReplaceAlertMess_drops_the_text_of_each_closed_alert()
        Dim win As New tallenix.FormChat
        ' Each alert(' together with its text up to the next '); is removed, keeping the ');
        ' itself. An alert that is never closed stays as it is.
        Assert.Equal("a');b');c", win.ReplaceAlertMess("aalert('x');balert('y');c"))
        Assert.Equal("a');alert('y", win.ReplaceAlertMess("aalert('x');alert('y"))
        win.Dispose()
    End Sub

    <Fact>
    Public Sub DataForMat_fills_the_account_random_parts_and_encodes_values()
        Dim win As tallenix.FormChat = Chat("")
        Try
            ' %NAME% is filled and its key lowercased. %rndN% gives N digits, %rnd% one digit,
            ' %chrN% N lowercase letters and %pass% the account password. A part with no = is
            ' dropped.
            Dim s As String = win.DataForMat("Name=%NAME%&n=%rnd3%&m=%rnd%&c=%chr2%&bare&p=%pass%")
            Assert.Matches("^name=%B2%E2%CA%D4%D2%BB&n=\d{3}&m=\d&c=[a-z]{2}&p=123456$", s)
            tallenix.PublicModule.userdata.WriteData("jh_pass", "12=34")
            ' Filled values are URL-encoded, so an = inside the password becomes %3D.
            Assert.Equal("p=12%3D34", win.DataForMat("p=%pass%"))
        Finally
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Rooms_saved_in_another_chat_window_are_used_here()
        Dim win As tallenix.FormChat = Chat("")
        tallenix.PublicModule.SqlFunc("insert into sjjh_jhuser(jh_name,jh_pass) values('测试二','1')")
        Dim other As New tallenix.FormChat
        ' The settings form edits the second window's lock while OL.name names the second account.
        Dim f As New tallenix.FormHuifangSet With {.dongwulock = other.DongwuControl1.UserDongwuLock1}
        tallenix.PublicModule.AddWindow(win)
        Try
            tallenix.PublicModule.OL.name = "测试二"
            f.Show()
            f.TextBox1.Text = "泡点专区"
            f.TextBox2.Text = "江湖大厅"
            f.Button1.PerformClick()
            tallenix.PublicModule.OL.name = "测试一"
            Dim link As New tallenix.JHserver2
            link.readdata("sw='down' and jhname='测试一'")
            ' After the save, the first account's registered window picks up both rooms through
            ' its own teltable rows. The editing window keeps its return room, and no command row
            ' is left for the second account.
            Assert.Equal({"泡点专区", "江湖大厅"}, {win.DongwuControl1.UserDongwuLock1.huifang, win.DongwuControl1.UserDongwuLock1.huanfang})
            Assert.Equal("泡点专区", other.DongwuControl1.UserDongwuLock1.huifang)
            Assert.Equal("", tallenix.PublicModule.GetSqlValue("select cmd from teltable where jhname='测试二'"))
        Finally
            tallenix.PublicModule.reMoveWindow(win)
            other.Dispose()
            win.Dispose()
        End Try
    End Sub

    ' The chat window as FormIco_Load opens it: named "chat", in the menu of its FormIco, shown.
    Private Function ChatWindow() As tallenix.FormChat
        Dim win As tallenix.FormChat = Chat("")
        win.WindowName = "chat"
        win.FormICO = New tallenix.FormIco
        ' addnewmenu adds the window to the icon form's window menu, the entry the close case
        ' counts.
        win.FormICO.addnewmenu(win)
        win.Show()
        Return win
    End Function

    <Fact>
    Public Sub A_command_typed_in_the_bars_box_goes_to_the_chosen_target()
        Dim win As tallenix.FormChat = ChatWindow()
        Dim site As New TestSite
        Try
            win.MyZTControl1.ZtShow()
            ' %% in the bar's box stands for the chosen target. With the default target the bar
            ' refuses and shows a message; once ComboBox1 holds bob, the same click says to bob.
            win.MyZTControl1.TextBox1.Text = "/说话$ %%&你好"
            win.MyZTControl1.Button1.PerformClick()
            Assert.Equal("不能对大家操作", win.ShowMessControl1.Label1.Text)
            win.ComboBox1.Text = "bob"
            win.MyZTControl1.Button1.PerformClick()
            Assert.Equal({"POST /chat/talk1.asp"}, site.Lines(1))
            Assert.Contains("sy=%C4%E3%BA%C3&towho=bob&", site.Requests(0))
        Finally
            ' runstate is cleared before the window is disposed.
            win.MyZTControl1.runstate = False
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Saying_from_the_bar_needs_words_and_goes_through_the_background_when_ticked()
        Dim win As tallenix.FormChat = ChatWindow()
        Dim site As New TestSite
        Try
            ' An empty say box only shows a message: the one request recorded later comes from the
            ' second click.
            win.Button7.PerformClick()
            Assert.Equal("发言内容不能为空！", win.LabelMsg.Text)
            win.ComboBox1.Text = "bob"
            win.ComboBox3.Text = "hi"
            ' The attitude word stored under att_str1 and att_str2 is sent as addsays.
            tallenix.PublicModule.ini_r_w("", "att_str1", "", "微笑", 1)
            tallenix.PublicModule.ini_r_w("", "att_str2", "", "微笑", 1)
            win.CheckBoxBGsend.Checked = True
            win.Button7.PerformClick()
            Assert.Equal({"POST /chat/talk1.asp"}, site.Lines(1))
            win.CheckBoxBGsend.Checked = False
            Assert.Contains("sy=hi&towho=bob&addsays=%CE%A2%D0%A6&", site.Requests(0))
        Finally
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub The_bars_pinming_and_qinggong_buttons_send_their_training()
        Dim win As tallenix.FormChat = ChatWindow()
        Dim site As New TestSite
        Try
            win.Button8.PerformClick()
            ' Lines is read between the clicks so the two lg.asp posts arrive in click order, each
            ' with its own bhfs value.
            site.Lines(1)
            win.Button9.PerformClick()
            Assert.Equal({"POST /chat/lg.asp", "POST /chat/lg.asp"}, site.Lines(2))
            Assert.EndsWith("bhfs=%C6%B4%C3%FC&Submit=%CC%E1%BD%BB", site.Requests(0))
            Assert.EndsWith("bhfs=%C7%E1%B9%A6&Submit=%CC%E1%BD%BB", site.Requests(1))
        Finally
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Double_clicking_the_bar_opens_the_fight_bar_whose_buttons_send()
        Dim win As tallenix.FormChat = ChatWindow()
        Dim site As New TestSite
        Try
            Assert.True(win.Panel3.Visible)
            ' OnDoubleClick is protected, so it is invoked by reflection to raise Panel3's double
            ' click without a mouse.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(win.Panel3, {EventArgs.Empty})
            Assert.True(win.pkcontrol.Visible)
            win.pkcontrol.Button12.PerformClick()
            Assert.Equal({"POST /chat/talk1.asp"}, site.Lines(1))
            ' Button12 says a slash command ending in |100 through talk1.asp.
            Assert.Contains("sy=%2F%CA%B9%D3%C3%24+%BC%AB%C6%B7%C1%E9%D6%A5%B2%DD%7C100&", site.Requests(0))
        Finally
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub The_animal_tab_and_the_NPC_panel_open_from_the_bar()
        Dim win As tallenix.FormChat = ChatWindow()
        Try
            win.Button5.PerformClick()
            Assert.True(win.DongwuControl1.Visible)
            win.Button6.PerformClick()
            Assert.True(win.NpCcontrol1.Visible)
        Finally
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Hotkey_opens_the_editor_whose_texts_survive_a_restart()
        Dim win As tallenix.FormChat = ChatWindow()
        win.Button4.PerformClick()
        Assert.True(win.UserScriptCtr1.Visible)
        win.UserScriptCtr1.HostKey_ActValue1.Text = "/攻击$ 如果有来生"
        win.UserScriptCtr1.HostKey_Use1.Checked = True
        win.UserScriptCtr1.ButtonSave.PerformClick()
        ' The window is disposed and the setup reloaded before a new window is built, so the
        ' hotkey values must come from storage, not from the old controls.
        win.Dispose()
        tallenix.SystemSetupClass.Load_setup()
        Dim again As New tallenix.FormChat With {.WindowName = "chat"}
        again.Show()
        Assert.Equal("/攻击$ 如果有来生", again.UserScriptCtr1.HostKey_ActValue1.Text)
        Assert.True(again.UserScriptCtr1.HostKey_Use1.Checked)
        again.Dispose()
    End Sub

    <Fact>
    Public Sub Names_entered_in_the_bars_target_box_and_one_deleted_leave_the_other_after_a_restart()
        Dim win As tallenix.FormChat = ChatWindow()
        ' OnKeyDown is protected; invoking it feeds Enter and Delete as if they were typed in the
        ' target box.
        Dim keyDown As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Enter adds each name and Delete removes the name now in the box, leaving only the second
        ' name.
        For Each typed As Object() In {New Object() {"张三", Keys.Enter}, New Object() {"李四", Keys.Enter}, New Object() {"张三", Keys.Delete}}
            win.ComboBox1.Text = typed(0)
            keyDown.Invoke(win.ComboBox1, {New KeyEventArgs(typed(1))})
        Next
        Assert.Equal({"李四"}, win.UserScriptCtr1.ComboBoxTowho.Items.Cast(Of String)())
        win.Dispose()
        ' The list is stored in sjjh_system with each name followed by a comma.
        Assert.Equal("李四,", tallenix.PublicModule.GetSqlValue("select svalue from sjjh_system where sname='jhchat_act_name_list'"))
        tallenix.SystemSetupClass.Load_setup()
        Dim again As New tallenix.FormChat With {.WindowName = "chat"}
        again.Show()
        ' After the restart, the target box starts with 大家 followed by the saved names, while the
        ' editor's list holds only the saved names.
        Assert.Equal({"大家", "李四"}, again.ComboBox1.Items.Cast(Of String)())
        Assert.Equal({"李四"}, again.UserScriptCtr1.ComboBoxTowho.Items.Cast(Of String)())
        again.Dispose()
    End Sub

    <Fact>
    Public Sub The_status_panel_shows_above_the_browser()
        Dim win As tallenix.FormChat = ChatWindow()
        Dim site As New TestSite
        Try
            win.MyZTControl1.ZtShow()
            Dim p As Drawing.Point = win.MyZTControl1.Location + New Drawing.Size(300, 180)
            ' A point inside the status control must hit that control, not the browser, among
            ' PanelWeb's visible children.
            Assert.Same(win.MyZTControl1, win.PanelWeb.GetChildAtPoint(p, GetChildAtPointSkip.Invisible))
        Finally
            win.MyZTControl1.runstate = False
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub A_declined_close_keeps_the_window_in_the_menu()
        Dim win As tallenix.FormChat = ChatWindow()
        Try
            ' The confirmation text is captured and the close is declined, so the window stays
            ' shown and keeps its one menu entry.
            Assert.Equal("确定在关闭聊天窗口吗?", MsgBoxOf(AddressOf win.Close))
            Assert.True(win.Visible)
            Assert.Equal(1, win.FormICO.MenuWindows.DropDownItems.Count)
        Finally
            win.Dispose()
        End Try
    End Sub

    ' The chat window as the main form shows it, the focus in it; its hotkeys are read at load.
    Private Function Shown() As tallenix.FormChat
        Dim win As tallenix.FormChat = Chat("")
        win.WindowName = "chat"
        ' Hotkey 1 says hello to bob and hotkey 3 holds a text with no $; both are ticked, yet the
        ' cases below expect a single request.
        tallenix.PublicModule.ini_r_w("", "测试一_HostKey_ActValue1", "", "/say$ bob&hello", 1)
        tallenix.PublicModule.ini_r_w("", "测试一_HostKey_Use1", "", "True", 1)
        tallenix.PublicModule.ini_r_w("", "测试一_HostKey_ActValue3", "", "/nodollar", 1)
        tallenix.PublicModule.ini_r_w("", "测试一_HostKey_Use3", "", "True", 1)
        win.Show()
        win.webbe.Focus()
        Return win
    End Function

    ' A key as the keyboard hook reports it to the chat window.
    Private Sub Key(ByVal win As tallenix.FormChat, ByVal k As Keys, Optional ByVal msg As Integer = &H100)
        ' The message goes straight to the hook's PreFilterMessage. &H100 is WM_KEYDOWN and &H104
        ' is WM_SYSKEYDOWN, the message sent while Alt is held.
        win.UserScriptCtr1.MyKeyBoardHook.PreFilterMessage(Message.Create(win.Handle, msg, New IntPtr(k), IntPtr.Zero))
    End Sub

    <Fact>
    Public Sub Left_Alt_and_a_ticked_hotkeys_key_send_its_command()
        Dim win As tallenix.FormChat = Shown()
        Dim site As New TestSite
        Try
            Key(win, Keys.Menu, &H104)
            Key(win, Keys.A, &H104)
            Key(win, Keys.S, &H104)
            Key(win, Keys.Q, &H104)
            Assert.Equal({"POST /chat/talk1.asp"}, site.Lines(1))
            Assert.Contains("sy=hello&towho=bob&", site.Requests(0))
            ' The wait checks that no second request follows the one said by the hotkey.
            Assert.False(WaitFor(Function() site.Requests.Count > 1, 1))
        Finally
            win.UserScriptCtr1.StopHootkey()
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub F_keys_send_the_animal_tabs_box_and_an_empty_box_nothing()
        Dim win As tallenix.FormChat = Shown()
        Dim site As New TestSite
        Try
            win.DongwuControl1.TextBox1.Text = "/say$ bob&f1"
            ' F2 goes first while its box is empty and sends nothing; F1 sends the animal tab's
            ' box.
            Key(win, Keys.F2)
            Key(win, Keys.F1)
            Assert.Equal({"POST /chat/talk1.asp"}, site.Lines(1))
            Assert.Contains("sy=f1&towho=bob&", site.Requests(0))
            Assert.False(WaitFor(Function() site.Requests.Count > 1, 1))
        Finally
            win.UserScriptCtr1.StopHootkey()
            site.Close()
            win.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub A_key_pressed_while_the_main_form_has_the_focus_sends_nothing()
        TestDb.Fresh()
        tallenix.StartModule.Start("测试一")
        ' The chat page is not opened: its keep-alive loops have no end and would outlive the test.
        tallenix.PublicModule.ini_r_w("", "jh_loginchaturl", "", "/index.asp", 1)
        Dim site As New TestSite
        Dim ico As New tallenix.FormIco
        ico.Show()
        ' The icon form opens the chat window itself; the test takes that window from the Tag of
        ' the menu's first entry.
        Dim win As tallenix.FormChat = ico.MenuWindows.DropDownItems(0).Tag
        Try
            win.DongwuControl1.TextBox1.Text = "/say$ bob&f1"
            Key(win, Keys.F1)
            ' While the icon form has the focus, F1 must not cause a say within the wait.
            Assert.False(WaitFor(Function() site.Requests.Exists(Function(r) r.Contains("talk1.asp")), 2))
        Finally
            ' Runing is cleared so the icon form's link server loop can stop before the forms are
            ' disposed.
            ico.jhserver.Runing = False
            tallenix.PublicModule.reMoveWindow(win)
            win.UserScriptCtr1.StopHootkey()
            site.Close()
            win.Dispose()
            ico.Dispose()
        End Try
    End Sub
End Class
