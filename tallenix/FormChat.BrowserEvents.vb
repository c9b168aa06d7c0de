' Handles the embedded browser's events for a chat-game window and runs the form's automation
' around them. DocumentComplete looks at each loaded URL. It drives a small state machine in
' mydown that names the window, opens the configured chat page and stores cookies, and it
' redirects or starts helpers for certain pages. Slow helpers (link identification, random-event
' URLs) run on worker threads and touch the form only through Me.Invoke. Auto-say is a countdown
' kept in OL and driven by Timer1, and it reads and writes the chat frame's inputs through
' SetFrameFSValue.
Imports System.Threading
Imports mshtml
Imports Microsoft.JScript

Partial Public Class FormChat
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox

#Region "浏览器事件"
    Private Sub webbe_DocumentComplete1(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles webbe.DocumentComplete

        Dim url As String, chathref As String
        Dim doc As IHTMLDocument2, cookie As String
        ' The URL is trimmed and lower-cased once here, so every later InStr test works on the
        ' normalised top-level address.
        url = LCase(Trim(webbe.LocationURL))
        Console.Write(url & vbCrLf)
        If ShowMenuTool Then ComboBoxAddr.Text = url

        ' The site's index page only gets extra content added, so the method returns before any of
        ' the chat or redirect handling below.
        If (InStr(url, "www.sjjh.com/index.asp", vbTextCompare) > 0) Or (InStr(url, "www.sjjh.com/index.html", vbTextCompare) > 0) Then
            ' 主页面添加内容
            Add_html_name()
            Exit Sub
        End If

        chathref = GetINI("jh_loginchaturl", "")

        doc = webbe.Document
        cookie = doc.cookie

        If InStr(url, "qct/qct.asp", vbTextCompare) > 0 Then
            CheckBox2.Visible = True
        End If
        ' Loading the talk page clears OL.say_timeout under its lock, since other code may read or
        ' change that counter at the same time.
        If InStr(url, "/chat/talk1.asp", vbTextCompare) > 0 Then
            SyncLock OL.Say_timeoutLock
                OL.say_timeout = 0
            End SyncLock
        End If

        ' mydown is a three-step state: 0 means not started, 1 means the login-chat URL has been
        ' requested, and 2 means the chat page is loaded and set up. Without the guard, every
        ' later completion would navigate again or redo the setup.
        If WindowName = "chat" Then
            If mydown = 0 Then
                mydown = 1
                Thread.Sleep(200)
                Dim doc2 As mshtml.IHTMLDocument2 = webbe.Document
                Dim vWin As IHTMLWindow2 = doc2.parentWindow
                ' The page's window is given a fixed name before moving to host plus the INI value
                ' jh_loginchaturl.
                vWin.name = "sjjh"
                webbe.Navigate2("http://" & JH_Data.host & chathref)
            End If
            If InStr(url, "/chat/jhchat.asp", vbTextCompare) > 0 And mydown <> 2 Then
                mydown = 2
                ' delay(1000) keeps pumping messages for about 990 ms before ChatWinSet runs on
                ' the loaded chat page. The same cookies are kept in OL and saved through
                ' userdata.
                delay(1000)
                ' 设定
                ChatWinSet()

                ' 保存全局cookies
                OL.cookies = webbe.Document.cookie
                userdata.WriteData("cookies", OL.cookies)
            End If
        End If
        If InStr(url, "/fl.asp", vbTextCompare) > 0 Then
            ' 跳转
            webbe.Navigate2("http://" & JH_Data.host & "/dalie/DALIE.ASP")
        ElseIf InStr(url, "/jf.asp", vbTextCompare) > 0 Then
            ' 跳转
            webbe.Navigate2("http://" & JH_Data.host & "/dalie/jiaofei.ASP")
        ElseIf InStr(url, "/hua.asp", vbTextCompare) > 0 Then
        ElseIf InStr(url, "/zbjd/index.asp", vbTextCompare) > 0 Then
            ' zb_jianding_sw is set once the prompt has been shown, so later loads of the
            ' identification page do not ask again.
            If zb_jianding_sw = False Then zbjianding() ' 执行自动鉴定
        ElseIf InStr(url, "chat/rndsj.asp", vbTextCompare) > 0 Then
            ShowMenuTool = True
        End If
        ' 默认情况下不显示菜单
        If ShowMenuTool Then ComboBoxAddr.Text = url
    End Sub

    ' 鉴定
    Public zb_href As String
    Public zb_jianding_sw As Boolean ' 自动鉴定是否继续
    ''' <summary>
    ''' Gathers every anchor on the page into one '|'-joined string of host-relative paths. If any
    ''' exist, it asks the user and hands the string to Szbjianding_main on a new thread. Errors are
    ''' swallowed.
    ''' </summary>
    Sub zbjianding()
        Try
            Dim doc As IHTMLDocument2 = webbe.Document
            Dim links As IHTMLElementCollection = doc.all.tags("A")
            Dim link As IHTMLAnchorElement
            Dim hrefs As String, href As String
            ' 遍历body
            hrefs = ""
            For Each link In links
                href = link.href
                href = Replace(href, "http://" & JH_Data.host, "", 1, -1, vbTextCompare)
                hrefs &= "|" & href
            Next
            If hrefs <> "" Then
                Dim x As MsgBoxResult = MsgBox("现在需要自动鉴定吗？按[确定]开始自动鉴定！", MsgBoxStyle.OkCancel)
                zb_jianding_sw = True
                If x = MsgBoxResult.Cancel Then
                    Exit Sub
                End If

                ' 开始进入鉴定
                zb_href = hrefs
                Dim xt As New Thread(AddressOf Szbjianding_main)
                xt.Start()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ' 设置标题
    Public Sub me_set_textOK(ByVal txt As String)
        ' "complete" is a sentinel from the worker thread that makes the browser reload. Any other
        ' text becomes the form's caption.
        If txt = "complete" Then
            webbe.Refresh()
        Else
            Me.Text = txt
        End If
    End Sub

    ' 鉴定
    Sub Szbjianding_main()
        Dim links() As String, i As Int64, url As String, queryPos As Int64
        links = Split(zb_href, "|")
        ' hrefs always begins with '|', so element 0 is empty. A single link gives UBound 1, while
        ' UBound 0 means no link was collected.
        If UBound(links) <= 0 Then Exit Sub
        For i = 0 To UBound(links)
            links(i) = Trim(links(i))
            If Trim(links(i)) <> "" Then
                Me.Invoke(New me_set_text(AddressOf me_set_textOK), "正在鉴定：" & links(i))
                queryPos = InStr(links(i), "?", vbTextCompare)
                url = links(i)
                ' Only the query part is URL-encoded. For example "/zbjd/a.asp?id=5" has '?' at
                ' position 12, so it becomes "/zbjd/a.asp" & "?" & UrlEncodeData("id=5"). A path
                ' with no query, or one ending in '?', is sent as it is.
                If queryPos > 1 And Len(links(i)) > queryPos Then
                    url = Mid(links(i), 1, queryPos - 1) & "?" & UrlEncodeData(Mid(links(i), queryPos + 1, Len(links(i)) - queryPos))
                End If
                ' Requests go out one at a time with a one-second pause, and each one updates the
                ' caption first through Invoke.
                SockExe2(url, "GET", "", "http://%host%/zbjd/index.asp", "", 5)
                Thread.Sleep(1000)
            End If
        Next
        Me.Invoke(New me_set_text(AddressOf me_set_textOK), "鉴定完成")
        ' Sent after the last link so that the page reloads and shows the updated results.
        Me.Invoke(New me_set_text(AddressOf me_set_textOK), "complete")
    End Sub

    ' 自动添加并删除
    Public Delegate Sub AddRndSjUrl(ByVal url As String)
    Public Sub AddRndSjURLOK(ByVal url As String) ' 增加URL
        webbe.Navigate2(url)
    End Sub

    ''' <summary>
    ''' Shared input between Do_RndSJ_ and the GET_RndSj thread. It is set just before the thread
    ''' starts.
    ''' </summary>
    Public Rndsj_uid As String
    Sub Do_RndSJ_(ByVal suid As String)
        Rndsj_uid = suid
        Dim xt As New Thread(AddressOf GET_RndSj)
        xt.Start()
    End Sub

    Sub GET_RndSj()
        ' Full-width commas are turned into ASCII commas so that either separator splits the list.
        Rndsj_uid = Replace(Rndsj_uid, "，", ",", 1, -1, vbTextCompare)
        Dim pp() As String = Split(Rndsj_uid, ","), xuid As String, k As Int64
        ' The loop starts at index 1, so the first comma-separated entry is never navigated. For
        ' example, "x,a,b" visits only a and b.
        For k = 1 To UBound(pp)
            xuid = Trim(LCase(pp(k)))
            If xuid <> "" Then
                ' Navigation must happen on the UI thread, so it goes through Invoke. Each id is
                ' opened ten seconds after the previous one.
                Me.Invoke(New AddRndSjUrl(AddressOf AddRndSjURLOK), New Object() {"http://" & JH_Data.host & "/chat/rndsj.asp?rndvalue=" & JSEscapeUnescape.Escape("1") & "&rndid=" & JSEscapeUnescape.Escape(xuid)})
                Thread.Sleep(10000)
            End If
        Next
    End Sub

    ' 延时
    Sub delay(ByVal i As Int64)
        ' Waits in 10 ms slices while pumping messages, so the UI stays responsive. Any remainder
        ' of 10 or less is dropped, so delay(1000) runs 99 slices.
        While i > 10
            Thread.Sleep(10)
            Application.DoEvents()
            i -= 10
        End While
    End Sub

    Private Sub webbe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles webbe.Enter

    End Sub

    Private Sub webbe_MarginChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles webbe.MarginChanged

    End Sub

    Private Sub webbe_NavigateComplete2(ByVal sender As System.Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles webbe.NavigateComplete2
        ' Runs only when the INI key disable_showalert is non-empty. It nulls the dialog functions
        ' in the work and talk frames and in the window itself, so pages cannot block on alert or
        ' confirm. It also nulls window.open here.
        If ini_r_w("", "disable_showalert", "", "", 0) <> "" Then
            Dim js2 As String, pr As Object
            pr = webbe.Document.parentWindow
            js2 = "if(parent.work){parent.work.window.alert=null;parent.work.window.confirm=null;parent.work.window.showModalDialog=null;};"
            js2 &= "if(parent.talk){parent.talk.window.alert=null;parent.talk.window.confirm=null;parent.talk.window.showModalDialog=null;};"
            js2 &= "window.alert = null;window.confirm = null;window.open = null;window.showModalDialog = null;"
            pr.execScript(js2, "javascript")
        End If
    End Sub

    ''' <summary>
    ''' Pop-ups open inside a new FormChat. Its browser is registered and its Application object
    ''' returned through ppDisp, so the page's new window is the one this form hosts.
    ''' </summary>
    Private Sub webbe_NewWindow2(ByVal sender As System.Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) Handles webbe.NewWindow2
        ' show new tab
        Dim win As FormChat
        win = New FormChat
        win.FormICO = Me.FormICO ' 设置ico窗口
        win.ShowMenuTool = ShowMenuTool
        If OL.system_debug Then win.ShowMenuTool = True
        AddWindow(win)
        win.webbe.RegisterAsBrowser = True
        e.ppDisp = win.webbe.Application
        win.Show()

        FormICO.addnewmenu(win)
    End Sub

    Private Sub webbe_TitleChange(ByVal sender As System.Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_TitleChangeEvent) Handles webbe.TitleChange
        Dim tmpTitle As String = e.text

        ' An empty title is shown as "无标题". The main chat window always shows "主文档", but its menu
        ' entry still gets the real title.
        If tmpTitle = "" Then tmpTitle = "无标题"
        If WindowName <> "chat" Then
            Me.Text = tmpTitle
        Else
            Me.Text = "主文档"
        End If
        FormICO.MenuItem_Settitle(Me, tmpTitle)
    End Sub

    Private Sub webbe_WindowClosing(ByVal sender As System.Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_WindowClosingEvent) Handles webbe.WindowClosing
        ' Script-initiated closes are honoured only for secondary windows. The chat and welcome
        ' windows stay open.
        If WindowName <> "chat" And WindowName <> "welcome" Then
            Me.Close()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Turning auto-say on reads the interval and count from the text boxes. A parse failure falls
    ''' back to 5 and 99. An interval of 3 or less is clamped to 3, so "1" becomes 3. The countdown
    ''' starts at 1, so the first tick already speaks.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        OL.autosay_Sw = CheckBox3.Checked
        If CheckBox3.Checked Then
            If TextBox1.Text = "" Or Len(TextBox1.Text) = 0 Then TextBox1.Text = "3"
            Try
                OL.autosay_time_max = CLng(TextBox1.Text)
                OL.autosay_cs_max = CLng(Trim(TextBox2.Text))
            Catch ex As Exception
                OL.autosay_time_max = 5
                TextBox1.Text = OL.autosay_time_max
                OL.autosay_cs_max = 99
                TextBox2.Text = "99"
            End Try
            If OL.autosay_time_max <= 3 Then
                OL.autosay_time_max = 3
                TextBox1.Text = OL.autosay_time_max
            End If
            OL.autosay_cs = OL.autosay_cs_max
            OL.autosay_time = 1
            Timer1.Enabled = True
        Else
            Timer1.Enabled = False
            TextBox1.Text = OL.autosay_time_max
            TextBox2.Text = OL.autosay_cs_max
        End If
    End Sub

    ' 读取并设置聊天框架中的输入框
    Public Function SetFrameFSValue(ByVal key As String, ByVal values As String) As String
        key = LCase(Trim(key))
        Dim oldValue As String
        SetFrameFSValue = ""
        oldValue = ""
        Dim doc As IHTMLDocument2, part As IHTMLDocument2
        Dim folder As mshtml.FramesCollection, frames As Object
        Dim objInput As IHTMLInputElement
        Try
            doc = webbe.Document
            folder = doc.frames
            frames = folder.Document.frames
            If frames.length < 6 Then Exit Function
            part = frames(6).Document
            For Each objInput In part.all.tags("INPUT")
                If LCase(objInput.name) = key Then
                    oldValue = objInput.value
                    If values <> "" Then objInput.value = values
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        SetFrameFSValue = oldValue
    End Function

    Public autosay_data As autosay_type
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If ComboBox1.Text = "" Or ComboBox3.Text = "" Then
            addmsg("发言内容不能为空！")
        Else
            SayASP(ComboBox1.Text, ComboBox3.Text)
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try

            Dim nc As String
            ' Selecting a name copies it into the chat frame's towho field.
            nc = ComboBox1.Items(ComboBox1.SelectedIndex)
            SetFrameFSValue("towho", nc)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        Dim tt As String
        Try
            tt = Trim(ComboBox3.Items(ComboBox3.SelectedIndex))
            ' Commands starting with "/攻击$" set the interval to 3, and those starting with "/修练$"
            ' set it to 32.
            If InStr(tt, "/攻击$", vbTextCompare) = 1 Then
                TextBox1.Text = "3"
            End If
            If InStr(tt, "/修练$", vbTextCompare) = 1 Then
                TextBox1.Text = "32"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' The timer is stopped while the tick runs and restarted at the end only if auto-say is
        ' still on. This keeps the wait loop below from re-entering the handler.
        Timer1.Enabled = False
        OL.autosay_time -= 1
        Me.Invoke(New AutoSay_func(AddressOf AutoSay_func22), New Object() {"disp"})
        autosay_data.towho = ""
        autosay_data.sy = ""
        ' Speaks once every autosay_time_max ticks. With max 3 and count 2, it speaks on the first
        ' tick and again three ticks later. When autosay_cs reaches 0, StopAutoSay22 is invoked,
        ' and the final say still runs after it.
        If OL.autosay_time = 0 Then
            OL.autosay_time = OL.autosay_time_max
            OL.autosay_cs -= 1
            If OL.autosay_cs <= 0 Then
                Me.Invoke(New StopAutoSay(AddressOf StopAutoSay22))
            End If
            Me.Invoke(New AutoSay_func(AddressOf AutoSay_func22), New Object() {"say"})
            ' 同步发言
            If OL.send_to_bg Then
                ' 新同步处理
                Dim bgworkter As BrakWorkClass = New BrakWorkClass
                bgworkter.winchat = Me
                bgworkter.BackWork("/说话$ " & autosay_data.towho & "&" & autosay_data.sy)
                Do Until bgworkter.finished
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(50)
                    addmsg("等待命令完成...")
                Loop
                addmsg("完成")
            End If
        End If
        If OL.autosay_Sw Then Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' "disp" refreshes the countdown and remaining-count boxes. Any other argument performs one
    ''' say, either directly through SayASP or by storing the target and text for the background
    ''' worker.
    ''' </summary>
    Public Sub AutoSay_func22(ByVal sy As String)
        Dim sy2 As String
        If sy = "disp" Then
            TextBox1.Text = OL.autosay_time
            TextBox2.Text = OL.autosay_cs
        Else
            If ComboBox1.Text = "" Or ComboBox3.Text = "" Then
                addmsg("发言内容不能为空！")
                Exit Sub
            End If
            If OL.send_to_bg = False Then
                SayASP(ComboBox1.Text, ComboBox3.Text)
            Else
                sy2 = Trim(ComboBox1.Text)
                ' 如果空
                If sy2 = "" Then sy2 = "大家"
                ' An empty target or "大家" is replaced with the chat frame's current towho value,
                ' read without changing it.
                If sy2 = "大家" Then sy2 = SetFrameFSValue("towho", "")
                SyncLock autosay_data.towho
                    autosay_data.towho = sy2
                    autosay_data.sy = ComboBox3.Text
                End SyncLock
            End If
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        BackWork("/练功$ 拼命")
        pkcontrol.Button13.Focus()
    End Sub

    Private Sub Button9_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button9.Click
        BackWork("/练功$ 轻功")
        pkcontrol.Button13.Focus()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    ' 回馈随机刷新任务
    Public Sub rndsj_funcok2()
        ' 拾物件
        NPC_WPJ()
        RndSjFunc() ' 修理
        RndSjFunc22() ' 补给
    End Sub

    ' 捡物件
    Private Sub NPC_WPJ()
        Dim part As IHTMLDocument2, frames As Object
        Dim doc2 As HTMLDocument, folder As mshtml.FramesCollection
        Dim allInputes As IHTMLElementCollection, element As IHTMLElement, Input As IHTMLInputElement
        Dim i As Int64, tt As String
        ' The static index carries over between calls, so each call continues after the last input
        ' it visited. Each call handles at most one NPC button.
        Static nextIndex As Int64 = 0

        Try

            doc2 = webbe.Document
            folder = doc2.frames
            frames = folder.document.frames
            ' The inputs are read from frame index 3 of the nested frameset.
            If frames.length = 0 Then Exit Sub
            part = frames(3).document
            allInputes = part.all.tags("INPUT")
            If allInputes.length = 0 Then nextIndex = 0 : Exit Sub
            If nextIndex < 0 Then nextIndex = 0
            ' Once the index reaches the input count, calls do nothing until the count changes. An
            ' index beyond a shrunken count wraps back to 0.
            If nextIndex = allInputes.length Then Exit Sub
            If nextIndex > allInputes.length Then nextIndex = 0
            For i = nextIndex To allInputes.length - 1
                If nextIndex <= allInputes.length - 1 Then nextIndex = i + 1
                element = allInputes.item(i, Reflection.Missing.Value)
                Input = element
                tt = Input.value
                ' Only enabled inputs whose name contains "npc" are used. For two specific OL.name
                ' values, buttons whose value contains any of the three listed words are disabled
                ' and skipped, which ends this call.
                If InStr(Input.name, "npc", vbTextCompare) > 0 And Not Input.disabled Then
                    ' 屏蔽高级npc
                    If (OL.name = "玩家甲" Or OL.name = "玩家乙") And (InStr(Input.value, "天魔") > 0 Or InStr(Input.value, "战神") > 0 Or InStr(Input.value, "玄天") > 0) Then
                        Input.disabled = True
                        Exit For
                    End If
                    ' 有空闲
                    Dim kk As String, gg As chatRNDSJ
                    ' The button's outer HTML is handed to chatRNDSJ.Run_WPJ. The button is then
                    ' disabled, so a later pass does not pick it again.
                    kk = Input.outerhtml
                    gg = New chatRNDSJ
                    gg.Run_WPJ(kk, Me)
                    Input.disabled = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
