' Hosts an embedded browser for a web chat game and drives it from code. Web_Navigate loads pages,
' SetCookies pushes cookie strings into WinINet for the game host, and SayASP fills in and submits
' the chat input frame. On Load, a "chat" window builds its helper controls, fills the action
' combos from ini settings and resets many shared OL flags, while other windows drop those
' controls. ChatWinSet then rewrites the page scripts through NogetTTnew and starts a NoSay thread
' that periodically marshals SayASP("","") onto the UI thread. When the ini setting turns page
' polling off, GetTTnew fetches the message feed itself every 3 seconds and reshapes it for
' TTnew_Pro.
Imports mshtml
Partial Public Class FormChat
    Inherits System.Windows.Forms.Form

    Public WindowName As String
    Public pkcontrol As PKform
    Public Form_System_EventArgs As EventArgs
    Public JHZT As Zt_Type
    Public TTnewThrad As Threading.Thread
    Public FormICO As FormIco
    Public refere_url As String
    Public _Web_url As String
    Public clear_jhchat0 As Long
    Private af As String
    ''' <summary>
    ''' The ANSI entry point of WinINet, so the three strings are marshalled as ANSI. It returns
    ''' whether the cookie was stored.
    ''' </summary>
    Private Declare Function InternetSetCookie Lib "wininet.dll" Alias "InternetSetCookieA" (ByVal lpszUrlName As String, ByVal lpszCookieName As String, ByVal lpszCookieData As String) As Boolean

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxAddr As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents UserScriptCtr1 As tallenix.UserScriptCtr
    Friend WithEvents webbe As AxSHDocVw.AxWebBrowser
    Friend WithEvents MyZTControl1 As tallenix.MyZTControl
    Friend WithEvents ButtonGetHtml As System.Windows.Forms.Button
    Friend WithEvents CheckBoxBGsend As System.Windows.Forms.CheckBox
    Friend WithEvents NpCcontrol1 As tallenix.NPCcontrol
    Friend WithEvents UserAutoHtml1 As tallenix.UserAutoHtml
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents DongwuControl1 As tallenix.dongwuControl

    Public Sub SetCookies(ByVal cookie As String)
        Dim arr() As String, i As Long
        i = 0
        cookie = Replace(Replace(cookie, "Cookie:", ""), vbCrLf, "")
        arr = Split(cookie, ";")

        Dim tmp, cookieName, cookieValue As String
        Dim b As Long
        tmp = "" : cookieName = "" : cookieValue = "" : b = 0
        If UBound(arr) >= 0 Then
            For i = 0 To UBound(arr)
                tmp = Trim(arr(i))
                If tmp <> "" Then
                    b = InStr(tmp, "=")
                    ' For "sid=ab12", b is 4 and Len is 8, so the name is Mid(,1,3) "sid" and the
                    ' value is Mid(,5,4) "ab12". Only the first "=" splits, so "k=a=b" gives the
                    ' value "a=b".
                    If b > 1 And b < Len(tmp) Then
                        cookieName = Mid(tmp, 1, (b - 1)) '如果截取长度为负值,将出现错误 
                        cookieValue = Mid(tmp, b + 1, Len(tmp) - b)
                        InternetSetCookie("http://" + JH_Data.host, cookieName, cookieValue)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' For the "chat" window, Yes sends a chatexit message through FormICO.jhserver, stops the
    ''' hotkeys and kills the whole process, while No cancels the close. Any window stays open while
    ''' UserAutoHtml1 is running. The window is removed from FormICO's menu only when the close was
    ''' not cancelled.
    ''' </summary>
    Private Sub FormChat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If WindowName = "chat" Then
            Dim is_exit As MsgBoxResult
            is_exit = MsgBox("确定在关闭聊天窗口吗?", MsgBoxStyle.YesNo)
            If is_exit = MsgBoxResult.Yes Then
                Call FormICO.jhserver.AddSend(tallenix.OL.name, "chatexit", "")
                Call UserScriptCtr1.StopHootkey()
                ' Killing the current process ends it at once, so the steps after this call in the
                ' handler do not run.
                System.Diagnostics.Process.GetCurrentProcess.Kill()
                System.Windows.Forms.Application.Exit()
            Else
                e.Cancel = True
            End If
        End If
        If UserAutoHtml1._runing Then
            MsgBox("后台程序正在运行，请先关闭自动刷新再关窗口！")
            e.Cancel = True
            Exit Sub
        End If
        If Not e.Cancel Then FormICO.MenuItem_remove(Me)
    End Sub


    ''' <summary>
    ''' The referer and the target are kept in fields, but only the url is handed to the browser.
    ''' </summary>
    Public Sub Web_Navigate(ByVal reurl As String, ByVal url As String)
        refere_url = reurl
        _Web_url = url
        webbe.Navigate(url)
    End Sub

    Private Sub FormChat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        webbe.Silent = True
        Panel2.Location = New Point(0, 0)

        UserAutoHtml1.winchat = Me
        Form_System_EventArgs = e
        ' Only the main "chat" window gets the PK, state, NPC, animal and script controls wired to
        ' this form.
        If WindowName = "chat" Then
            pkcontrol = New PKform
            pkcontrol.TabIndex = 0
            pkcontrol.formchat = Me
            pkcontrol.Visible = False
            Panel1.Controls.Add(pkcontrol)


            MyZTControl1.formchat = Me
            MyZTControl1.Visible = False
            Panel3.Visible = True
            '初始化Combo1聊天方式
            Dim str As String = ini_r_w("", "jhchat_act_name_list", "", "", 0)    '交互内容
            Dim arr() As String = Split(str, ",")
            ComboBox1.Items.Add("大家")
            Dim i As Long
            For i = 0 To UBound(arr)
                If Trim(arr(i)) <> "" Then
                    ComboBox1.Items.Add(Trim(arr(i)))
                End If
            Next
            ' Any exception from selecting the first entry is swallowed.
            Try
                ComboBox1.SelectedIndex = 0
            Catch ex As Exception

            End Try

            '初始化全局变量
            tallenix.OL.hide_windows = False


            '初始化NPC控件
            NpCcontrol1.FormStart(Me)

            '初始化动物族控件
            DongwuControl1.FormStart(Me)

            '把开始时候的后台运行选择赋值
            tallenix.OL.send_to_bg = CheckBoxBGsend.Checked

            '显示图片不


            tallenix.OL.showimg = CheckBox1.Checked
            'Combo3聊天方式
            str = ini_r_w("", "jhchat_act_cmd_list", "", "", 0)    '交互内容
            arr = Split(str, ",")
            For i = 0 To UBound(arr)
                If Trim(arr(i)) <> "" Then
                    ComboBox3.Items.Add(Trim(arr(i)))
                End If
            Next

            ' Shared OL state is reset each time a chat window loads. The auto-say counters start
            ' at 999 and the auto-say time at 5.
            JHZT.baowu = ""
            OL.script = ""
            OL.script_cont = 0
            OL.script_Text = ""
            OL.bdwork = ""
            OL.bworkstr = ""
            OL.showimg = CheckBox1.Checked
            OL.chungua = False
            OL.rndsj = False
            OL.gethua = False
            OL.autosay_time = 5
            OL.regjm = ""
            OL.system_debug = False
            OL.BoSS_ACT_SW = False
            OL.Sock_display = False
            OL.autosay_cs = 999
            OL.autosay_cs_max = 999
            OL.time_Second = 0
            OL.lianbaowu = False
            OL.wabao_wait = False
            OL.jian_xiantian = False
            OL.jian_hudei = False
            OL.GET_TT_SW = False
            OL.mess_show_close = False
            OL.mess_act_show_close = False
            OL.mess_lianbao_show_close = False
            OL.return_password = False
            UserScriptCtr1.Height = 340
            UserScriptCtr1.Width = 615
            UserScriptCtr1.Visible = False
            ' The script control is sized to 615x340 and hidden before it is given this form.
            UserScriptCtr1.UserScriptCtr_Load0(Me)

        Else
            ' Other windows remove and dispose the script and state controls. NpCcontrol1 is only
            ' removed from Controls, not disposed, so StartHnpc below still runs on it.
            Me.Controls.Remove(UserScriptCtr1)
            UserScriptCtr1.Dispose()
            '删除MyZTControl1
            Me.Controls.Remove(MyZTControl1)
            MyZTControl1.Dispose()
            Me.Controls.Remove(NpCcontrol1)
        End If

        Call OnResize(e)
        ButtonGetHtml.Visible = True
        NpCcontrol1.StartHnpc()

    End Sub

    Private Sub web_windowclose()

    End Sub
    ''' <summary>
    ''' Does nothing while Panel2 is hidden. Otherwise it adds the trimmed, lowercased url unless a
    ''' case-insensitive match already exists, then selects the last item even when the url was
    ''' already present. Errors are swallowed.
    ''' </summary>
    Public Sub AddmyurlOK(ByVal url As String)
        '把窗口增加进去
        Try
            If Panel2.Visible = False Then
                Exit Sub
            End If
            url = Trim(LCase(url))
            '把窗口增加进去
            If ComboBoxAddr.Items.Count <= 0 Then
                ComboBoxAddr.Items.Add(url)
            Else
                Dim b As Boolean = False
                Dim i As Long
                For i = 0 To ComboBoxAddr.Items.Count - 1
                    If LCase(Trim(ComboBoxAddr.Items(i))) = url Then
                        b = True
                        Exit For
                    End If
                Next
                If Not b Then
                    ComboBoxAddr.Items.Add(url)
                End If
            End If
            ComboBoxAddr.SelectedIndex = ComboBoxAddr.Items.Count - 1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Invoke runs SayASP on the UI thread that owns the MSHTML document and blocks the caller
    ''' until it finishes.
    ''' </summary>
    Public Sub SayASPdo(ByVal towho As String, ByVal sy As String)
        Dim values(1) As Object
        values(0) = towho
        values(1) = sy
        Me.Invoke(New SayAspDel(AddressOf SayASP), values)
    End Sub


    ''' <summary>
    ''' Cache for SayASP. A value of 0 means unresolved, so findframe runs again on each call
    ''' whenever the input frame is frame 0 or was not found.
    ''' </summary>
    Dim frameIndex As Integer
    ''' <summary>
    ''' Works only when the first frame's document has more than 5 frames. It fills the inputs of
    ''' the frame holding "sytemp": a blank towho becomes "大家" and leaves the towho field untouched,
    ''' clock is set to "2000" and oldsays to two spaces. Any exception ends the call silently.
    ''' </summary>
    Public Sub SayASP(ByVal towho As String, ByVal sy As String)
        Dim edition As String = ini_r_w("", "sjjh_edition")

        Try
            Dim htmlDocument As IHTMLDocument2
            htmlDocument = webbe.Document()
            Dim F As FramesCollection = htmlDocument.frames
            Dim chatFrames = F.Document.frames
            If chatFrames.length > 5 Then
                If frameIndex = 0 Then frameIndex = findframe()
                Dim sayDoc As IHTMLDocument2 = chatFrames(frameIndex).Document
                Dim sytempInput As IHTMLInputElement
                For Each element As IHTMLInputElement In sayDoc.all.tags("INPUT")
                    Select Case Trim(LCase(element.name))
                        Case "towho"
                            '清空
                            If towho = "" Then towho = "大家"
                            If towho <> "大家" Then element.value = towho
                        Case "sy"
                            element.value = sy
                        Case "sytemp"
                            element.value = sy
                            sytempInput = element
                        Case "subsay"
                        Case "clock"
                            element.value = "2000" '确保不断线
                        Case "oldsays"
                            element.value = "  "
                    End Select
                Next
                ' With an empty message the fields are refreshed but nothing is submitted. This is
                ' how NoSay's SayASP("","") keeps the session alive.
                If sy = "" Then Exit Sub
                Dim submitName As String
                submitName = "subsay"
                ' The submit input is "subsay", or "subhowsay" when the sjjh_edition setting is
                ' "天地江湖". Every matching input is clicked.
                If edition = "天地江湖" Then
                    submitName = "subhowsay"
                End If
                For Each element As IHTMLInputElement In sayDoc.all.tags("INPUT")
                    If Trim(LCase(element.name)) = submitName Then
                        element.click()
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the index of the first frame that has an INPUT named "sytemp", compared
    ''' case-insensitively. It returns 0 when none is found, which cannot be told apart from frame
    ''' 0.
    ''' </summary>
    Private Function findframe() As Integer
        Dim f As Integer = 0
        Dim htmlDocument As IHTMLDocument2
        htmlDocument = webbe.Document()
        Dim F1 As FramesCollection = htmlDocument.frames
        Dim chatFrames = F1.Document.frames

        For k As Integer = 0 To chatFrames.length - 1
            Dim frameDoc As IHTMLDocument2 = chatFrames(k).Document
            For Each element As IHTMLInputElement In frameDoc.all.tags("INPUT")
                Select Case Trim(LCase(element.name))
                    Case "sytemp"
                        f = k
                        Return f
                End Select
            Next
        Next
        Return f
    End Function
    ''' <summary>
    ''' Tries the sw pattern first: in "javascript:parent.sw('[Tom]')", nd moves past the
    ''' 23-character prefix and md finds "]'", giving "Tom". It then tries the mdshow pattern, where
    ''' "mdshow('-12|Tom'" gives "-12", the text before the first "|". It returns "" when neither
    ''' matches. Matching is case-insensitive.
    ''' </summary>
    Public Function Get_SW_Name(ByVal text As String) As String
        Dim tmp As String = ""
        Try
            Dim md As Long = 0, nd As Long = 0
            md = Len("javascript:parent.sw('[")
            nd = InStr(text, "javascript:parent.sw('[", CompareMethod.Text)
            If nd > 0 Then
                nd = nd + md
                md = InStr(nd, text, "]'", CompareMethod.Text)
                If md > nd Then
                    tmp = Mid(text, nd, md - nd)
                    Return tmp
                End If
            End If
            '开通过的层：string p="javascript:parent.mdshow('-"+dwid+"|"+rname+"','','left='+y+',top='+x+',center=0,width=50,height=50');"
            nd = InStr(text, "javascript:parent.mdshow('", CompareMethod.Text)
            md = Len("javascript:parent.mdshow('")
            If nd > 0 Then
                nd = nd + md
                md = InStr(nd, text, "|", CompareMethod.Text)
                If md > nd Then
                    tmp = Mid(text, nd, md - nd)
                    Return tmp
                End If
            End If
        Catch ex As Exception
        End Try
        Return tmp

    End Function

    Public Sub GetCookies()

    End Sub


    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Public Function ADD_html() As Boolean
        Dim b As Boolean = False
        Return b
    End Function


    ''' <summary>
    ''' NogetTTnew runs first, so the scripts are rewritten and the polling thread may be started.
    ''' Then a new NoSay thread starts on every call. MyZTControl1 is shown only when the ini key
    ''' OL.name + "_zt_window_show" equals "1".
    ''' </summary>
    Public Sub ChatWinSet()
        NogetTTnew()
        ' The thread is not marked as background, and NoSay never returns.
        Dim myTT As New System.Threading.Thread(AddressOf NoSay)
        myTT.Start()
        If ini_r_w("", OL.name + "_zt_window_show") = "1" Then
            MyZTControl1.Visible = True
        Else
            MyZTControl1.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Counts seconds, and when i reaches 501 it resets the count and calls FnosayOK through
    ''' Invoke, so the keep-alive runs about every 501 seconds.
    ''' </summary>
    Public Sub NoSay()
        Dim i As Long = 0
        Do While (True)
            System.Threading.Thread.Sleep(1000)
            i = i + 1
            If (i > 500) Then
                i = 0
                Me.Invoke(New Fnosay(AddressOf FnosayOK))
            End If
        Loop
    End Sub

    Public Sub FnosayOK()
        SayASP("", "")
    End Sub

    ''' <summary>
    ''' The counter lives in shared OL state, so anything that resets ttnewtimeout delays the fetch.
    ''' TTnew_func runs on this worker thread, not through Invoke.
    ''' </summary>
    Public Sub GetTTnew()
        tallenix.OL.ttnewtimeout = 0
        Dim i As Long = 0
        Do While (True)
            System.Threading.Thread.Sleep(1000)
            tallenix.OL.ttnewtimeout = tallenix.OL.ttnewtimeout + 1
            If tallenix.OL.ttnewtimeout >= 3 Then
                tallenix.OL.ttnewtimeout = 0
                TTnew_func()
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Fetches xajhttnew.asp with a jhchat.asp referer, logs the raw reply twice when system_debug
    ''' is on, and turns the tag format into script calls. For example,
    ''' "&lt;JH&gt;&lt;A&gt;1&lt;/A&gt;&lt;B&gt;2&lt;/B&gt;…&lt;G&gt;7&lt;/G&gt;&lt;H&gt;8&lt;/H&gt;&lt;/JH&gt;"
    ''' becomes parent.sh("1","2",…,"7",8);&lt;/script&gt;, with H left unquoted. ≤, ≥ and ∮ are
    ''' then turned back into &lt;, &gt; and &amp;.
    ''' </summary>
    Public Sub TTnew_func()
        '抓不到信息，则自己去抓
        Dim html As String = ""
        html = SockExe2("/chat/xajhttnew.asp", "GET", "", "Referer: http://%host%/chat/jhchat.asp", "", 5)
        If (tallenix.OL.system_debug) Then
            Dim myWriteLogCls As New tallenix.WriteLogCls
            myWriteLogCls.WriteDebugInfo(html)
        End If
        If (tallenix.OL.system_debug) Then
            Dim myWriteLogCls1 As New tallenix.WriteLogCls
            myWriteLogCls1.WriteDebugInfo(html + vbCrLf)
        End If
        html = Replace(html, "<JH><A>", "parent.sh(""", 1, -1, CompareMethod.Text)
        html = Replace(html, "</H></JH>", ");</script>", 1, -1, CompareMethod.Text)
        html = Replace(html, "</A><B>", """,""", 1, -1, CompareMethod.Text)
        html = Replace(html, "</B><C>", """,""", 1, -1, CompareMethod.Text)
        html = Replace(html, "</C><D>", """,""", 1, -1, CompareMethod.Text)
        html = Replace(html, "</D><E>", """,""", 1, -1, CompareMethod.Text)
        html = Replace(html, "</E><F>", """,""", 1, -1, CompareMethod.Text)
        html = Replace(html, "</F><G>", """,""", 1, -1, CompareMethod.Text)
        html = Replace(html, "</G><H>", """,", 1, -1, CompareMethod.Text)
        html = Replace(html, "≤", "<", 1, -1, CompareMethod.Text)
        html = Replace(html, "≥", ">", 1, -1, CompareMethod.Text)
        html = Replace(html, "∮", "&", 1, -1, CompareMethod.Text)

        TTnew_Pro(html)
    End Sub


    Public Sub login_5ajh()

    End Sub


    ''' <summary>
    ''' Writes "1800" into the clock field, not the "2000" that SayASP uses.
    ''' </summary>
    Public Sub NosayTimeOut()
        SetFrameFSValue("clock", "1800")
    End Sub

    ''' <summary>
    ''' Rewrites the text of every SCRIPT element in the top document. When sjjh_nogetttnew is
    ''' "true" after trimming and lowercasing, the page's xajhttnew.asp and xajhtt.asp loads become
    ''' about:blank, and GetTTnew fetches the feed instead. Timer3 is then enabled with
    ''' clear_jhchat0 set to 15.
    ''' </summary>
    Public Sub NogetTTnew()
        Dim html As IHTMLDocument2
        html = webbe.Document
        Dim myscript As IHTMLElementCollection = html.all.tags("SCRIPT")
        Dim F As FramesCollection = html.frames
        Dim aa = F.Document.frames
        Dim noGetSetting = Trim(LCase(ini_r_w("", "sjjh_nogetttnew")))
        Dim ttshow, msg1 As String
        ttshow = "this.ttshow.location.href=""about:blank"";"
        msg1 = "this.msg1.document.writeln(""</style></head>"");"
        Dim i, j As Long
        i = 0 : j = 0
        Dim inkkky As Boolean = False
        Dim cs As IHTMLScriptElement
        For Each cs In myscript
            Dim scriptText = cs.text

            If noGetSetting = "true" Then
                scriptText = Replace(scriptText, "xajhttnew.asp", "about:blank", 1, -1, CompareMethod.Text)
                scriptText = Replace(scriptText, "xajhtt.asp", "about:blank", 1, -1, CompareMethod.Text)
            End If

            If Not inkkky Then
                inkkky = True
                Dim katy As String = "<form   method=GET  name=cookiesfrm><textarea name=cookie  style=\'display:none\' ></textarea></form>"
            End If

            ' The original condition must match the page text exactly apart from case. The new one
            ' depends on the jhxx checkbox in the talk frame's af form.
            scriptText = Replace(scriptText, "if (s3!=myn && s5!=myn && s7 ==1 && slbox==0)", "if (s3!=myn && s5!=myn && this.talk.document.af.jhxx.checked == true)", 1, -1, CompareMethod.Text)


            cs.text = scriptText
        Next
        ' Each call starts a further polling thread while the setting is "true".
        If noGetSetting = "true" Then
            TTnewThrad = New Threading.Thread(AddressOf GetTTnew)
            TTnewThrad.Start()
        End If
        clear_jhchat0 = 15
        Timer3.Enabled = True

    End Sub



End Class
