' Lays out the chat window's toolbar, browser and status panels on every resize, and turns typed
' or background command lines of the form "/name$args" into actions. Getcmdforstr extracts the
' name. CmdDo first looks it up in ScriptFuncData and sends the configured request through
' SockExe2; otherwise it dispatches on built-in names and falls back to Say, which posts text
' through Talk. Do_backWork handles lines from BrakWorkClass: it sleeps on rest lines and
' otherwise shows the line with addmsg, which uses Invoke, before running it through CmdDo. State
' is shared through OL (timeout, script, workstr, towho, name) and JHZT, which Get_zt refreshes
' before conditions and the fund command read it.
Partial Public Class FormChat
    Inherits System.Windows.Forms.Form

    Public ShowMenuTool As Boolean

    ''' <summary>
    ''' Set to 0 in CmdDo when saving a checkpoint fails.
    ''' </summary>
    Private mydown As Long
    ' The lock for clearing OL.script: the string is replaced inside it, so it cannot be the lock.
    Private Shared scriptLock As New Object
    ''' <summary>
    ''' Holds the last non-minimized window state, because FormChat_Resize returns before updating
    ''' it when minimized.
    ''' </summary>
    Public OldWinState As System.Windows.Forms.FormWindowState

    Friend WithEvents PanelWeb As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LabelMsg As System.Windows.Forms.Label
    Friend WithEvents CheckBox_Htm_Auto As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Returning early on minimize keeps panel sizes from being computed from a minimized form's
    ''' tiny bounds. With OL.hide_windows set, the form is also made invisible.
    ''' </summary>
    Private Sub FormChat_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            If OL.hide_windows Then Me.Visible = False
            Return
        End If


        OldWinState = Me.WindowState
        ' When auto mode is unchecked, the toolbar is forced to 29 pixels. Otherwise it keeps
        ' whatever height it already has.
        If Not CheckBox_Htm_Auto.Checked Then
            Panel2.Height = 29
        End If
        Try
            ' Because heights is Int16, a form taller than 32767 pixels raises an overflow, which
            ' the empty Catch absorbs, leaving the layout partly applied.
            Dim heights As Int16 = 0
            If Me.ShowMenuTool Then
                Panel2.Visible = True
                Panel2.Width = Me.Width
                Me.Panel1.Location = New Point(0, 27)
                ' Example: a form 600 high with a 29-pixel toolbar gives 600 - 29 - 29 = 542 for
                ' Panel1.
                heights = Me.Height - Panel2.Height - 29
            Else
                Panel2.Visible = False
                Me.Panel1.Location = New Point(0, 0)
                heights = Me.Height - 29
            End If
            Me.Panel1.Width = Me.Width - 5
            ' browserHeight starts at the Panel1 height and is reduced below for the status strip
            ' and the pk bar.
            Dim browserHeight As Long = heights
            Panel1.Height = heights
            Dim x As Long = 0
            Dim y As Long = 0
            Dim w As Long = Panel1.Width
            ' Only the "chat" window centres NpCcontrol1 and DongwuControl1 and arranges pkcontrol
            ' and Panel3. Example: form width 800 and control width 300 give xx = 250. A control
            ' wider than the form is clamped to 0 rather than placed off-screen.
            If Me.WindowName = "chat" Then
                Dim xx As Long = 0
                Dim yy As Long = 0
                xx = Me.Width / 2 - NpCcontrol1.Width / 2
                yy = Me.Height / 2 - NpCcontrol1.Height / 2
                If yy < 0 Then
                    yy = 0
                End If
                If xx < 0 Then
                    xx = 0
                End If
                NpCcontrol1.Location = New Point(xx, yy)
                DongwuControl1.Location = New Point(xx, yy)
                If Not IsNothing(pkcontrol) Then

                    ' Reserves room for Panel3 plus a 10-pixel gap before the pk bar is placed.
                    browserHeight = browserHeight - Panel3.Height - 10
                    If pkcontrol.Visible Then
                        Dim pkPlace As String
                        pkPlace = pkcontrol.WindowStutse
                        ' "顶部" puts a 38-high bar across the top, so the browser moves down 38 (y)
                        ' and loses 38 of height.
                        If pkPlace = "顶部" Then
                            pkcontrol.Location = New Point(0, 0)
                            pkcontrol.Width = w
                            pkcontrol.Height = 38
                            Panel3.Location = New Point(0, browserHeight)

                            Panel3.Width = w
                            browserHeight = browserHeight - 38
                            y = y + 38
                        ElseIf pkPlace = "左边" Then

                            pkcontrol.Location = New Point(0, 0)
                            pkcontrol.Width = 50
                            pkcontrol.Height = browserHeight
                            Panel3.Location = New Point(0, browserHeight)
                            Panel3.Width = Panel1.Width + 50
                            x = x + 50
                            w = w - 50

                        ElseIf pkPlace = "右边" Then
                            pkcontrol.Location = New Point(w - 50, 0)
                            pkcontrol.Width = 50
                            pkcontrol.Height = browserHeight
                            Panel3.Location = New Point(0, browserHeight)
                            Panel3.Width = Panel1.Width + 50

                            w = w - 50
                        Else

                            pkcontrol.Height = 38
                            browserHeight = heights - pkcontrol.Height - Panel3.Height - 10
                            pkcontrol.Location = New Point(0, browserHeight)
                            Panel3.Location = New Point(0, browserHeight + pkcontrol.Height)
                            pkcontrol.Width = w
                            Panel3.Width = w
                        End If

                        ' Stretches the message label to 20 pixels from the form's right edge,
                        ' falling back to 200 if setting the width throws.
                        Try
                            LabelMsg.Width = Me.Width - LabelMsg.Left - 20
                        Catch ex As Exception
                            LabelMsg.Width = 200
                        End Try
                    Else
                        Panel3.Location = New Point(0, browserHeight)
                        Panel3.Width = w
                    End If
                    ' Whatever width the branches gave it, Panel3 ends at the current w. In the
                    ' left and right cases, w has already been reduced by 50.
                    Panel3.Width = w - 0
                End If

            End If

            PanelWeb.Location = New Point(x, y)

            ' A 10-pixel right margin is taken only when w exceeds 20, so a narrow layout does not
            ' reach a zero or negative width.
            If w > 20 Then

                w = w - 10
            End If

            PanelWeb.Width = w
            PanelWeb.Height = browserHeight

            ' The browser control always fills PanelWeb exactly.
            webbe.Location = New Point(0, 0)
            webbe.Width = Me.PanelWeb.Width
            webbe.Height = Me.PanelWeb.Height

        Catch ex As Exception

        End Try

    End Sub

    Public Sub Add_MSGOK2(msg As String)
        LabelMsg.Text = msg
    End Sub
    Public Sub addmsg(ByVal ss As String)
        ' Invoke runs Add_MSGOK2 on the form's UI thread and blocks until it finishes, so callers
        ' off that thread, such as Do_backWork, can update LabelMsg.
        Me.Invoke(New Add_MsgOK(AddressOf Add_MSGOK2), ss)
    End Sub
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)
        ' The new window gets the toolbar and a blank page, and is added to windowlist before it
        ' is shown.
        Dim chat2 As FormChat = New FormChat
        chat2.ShowMenuTool = True
        chat2.webbe.Navigate("about:blank")
        windowlist.Add(chat2)
        chat2.Show()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        webbe.GoForward()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        webbe.GoBack()
    End Sub
    Private Sub ButtonGo_Click(sender As System.Object, e As System.EventArgs) Handles ButtonGo.Click
        ShowAddrToIE()
    End Sub

    ''' <summary>
    ''' Adds the trimmed address to the drop-down history only when no existing item equals it
    ''' exactly, then navigates to it. Empty text is added and navigated to as well.
    ''' </summary>
    Public Sub ShowAddrToIE()
        Dim ss As String = Trim(ComboBoxAddr.Text)
        If ComboBoxAddr.Items.Count > 0 Then
            Dim found As Boolean = False
            Dim i As Int16

            For i = 0 To ComboBoxAddr.Items.Count - 1
                If ComboBoxAddr.Items(i) = ss Then
                    found = True
                    Exit For
                End If
            Next

            If found = False Then
                ComboBoxAddr.Items.Add(ss)
            End If
        Else
            ComboBoxAddr.Items.Add(ss)
        End If
        webbe.Navigate(ss)
    End Sub
    Private Sub ComboBoxAddr_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ComboBoxAddr.KeyDown
        If e.KeyCode = Keys.Enter Then
            ShowAddrToIE()
        End If

    End Sub


    Public Sub PKform_MouseDown()

    End Sub
    Public Sub PKform_Mouseup()

    End Sub
    Public Sub PKform_Mousemove(x As Int16, y As Int16)
        Dim w As Long = Me.Location.X
        Dim h As Long = Me.Location.Y
        Dim centreX As Long = 0
        Dim centreY As Long = 0
        Try
            centreY = h + Me.Height / 2
            centreX = w + Me.Width / 2
        Catch ex As Exception

        End Try

        If centreY > 300 And centreX > 400 Then

        End If

    End Sub

    Public Sub Form_Resize()
        ' Calling OnResize raises the Resize event, so the whole FormChat_Resize layout runs
        ' again.
        Me.OnResize(Form_System_EventArgs)
    End Sub

    Public Sub BackWork(work As String)
        ' Each call creates a new BrakWorkClass that is told this form is its window.
        Dim a As New BrakWorkClass
        a.winchat = Me
        a.BackWork(work)
    End Sub
    ''' <summary>
    ''' Example: "3 /休息$" becomes "3" and sleeps 3 seconds. A non-numeric or non-positive count
    ''' skips the sleep. Either way the line returns before reaching CmdDo.
    ''' </summary>
    Public Sub Do_backWork(work As String)
        '处理 xxx $休息$ 方式
        If (InStr(work, "/休息$") > 0) Then
            work = Trim(Replace(work, "/休息$", ""))
            Dim seconds As Long = 0
            Try
                seconds = CLng(work)
            Catch ex As Exception
                seconds = -1
            End Try
            If seconds > 0 Then
                backdelay(seconds)
            End If
            Return
        End If
        addmsg(work)
        CmdDo(work)
    End Sub
    Public Sub backdelay(ByVal tt As Long)
        ' Non-positive values become 1, so a call always sleeps at least a second. The value is
        ' seconds, multiplied to milliseconds.
        If Not tt > 0 Then tt = 1
        System.Threading.Thread.Sleep(tt * 1000)
    End Sub

    Public Function CmdDo(ByVal sy As String) As String
        Dim sock As String = ""
        ' Lowercasing applies to the arguments and to the fallback text too, not just the command
        ' name.
        sy = LCase(Trim(sy))
        Dim getcmdstr As String = Getcmdforstr(sy)
        Dim line As String = ""
        Dim tmp As String = ""
        Dim toName As String = ""
        Dim spaceI As Long = 0
        Dim ampPos As Long = 0
        Dim dollarPos As Long = 0
        dollarPos = InStr(sy, "$")
        ' Arguments are taken only when a command name was found and "$" is not the first
        ' character. Example: "/say$bob&hi" gives getcmdstr "say", dollarPos 5 and tmp "bob&hi".
        If getcmdstr <> "" And dollarPos > 1 Then
            If Len(sy) > dollarPos Then
                tmp = Mid(sy, dollarPos + 1, Len(sy) - dollarPos)

            End If
        End If
        ' line keeps the whole lowercased input for the Case Else fallback, while sy becomes just
        ' the arguments with CR and LF removed.
        line = sy
        sy = tmp
        sy = Replace(Replace(sy, vbCr, ""), vbLf, "")

        ' A name defined in ScriptFuncData takes precedence over the built-in cases below.
        Dim ft As FunctypeClass = ScriptFuncData.find(getcmdstr)
        If Not IsNothing(ft) Then

            Dim vdata As String = ft.data
            ' "无" is the placeholder for an empty body.
            If vdata = "无" Then vdata = ""
            vdata = DataForMat(vdata)
            Dim url As String = ft.Url
            ' For GET, the data becomes a query string and no body is sent. Example: "/a.asp" with
            ' "x=1" becomes "/a.asp?x=1".
            If UCase(ft.Methon) = "GET" And vdata <> "" Then

                url &= "?" & vdata
                vdata = ""

            End If
            ' Only configured functions return the response. Built-in cases return "" unless they
            ' reach Case Else.
            sock = SockExe2(url, ft.Methon, vdata, ft.refeter, ft.keyword, 5)
            Return sock
        End If
        Select Case getcmdstr
            Case "休息"
                sy = Separation(sy)
                ' Val yields 0 for non-numeric text, so a bad value sets the timeout to 0.
                OL.timeout = Val(sy)
            Case "say", "说话", "发言"

                ' Text before the first "&" names the recipient. Example: "bob&hi" gives toName
                ' "bob" and message "hi". With no "&", ampPos is 0, so the whole text goes to
                ' "大家". A leading "&" also falls back to "大家".
                ampPos = InStr(sy, "&")


                toName = ""
                If ampPos > 1 Then
                    toName = Mid(sy, 1, ampPos - 1)

                End If

                If toName = "" Then
                    toName = "大家"
                End If
                sy = Mid(sy, ampPos + 1, Len(sy) - ampPos)
                Say(sy, toName, 0)
            Case "存点"
                ' On failure, the error page is requested, mydown is reset, and OL.timeout is set
                ' to 3.
                If Not Save_Value() Then
                    SockExe2("/chat/chaterr.asp?id=001", "GET", "", "", "", 10)
                    mydown = 0
                    OL.timeout = 3
                End If
            Case "解定"
                CldsOk()
            Case "脚本结束"
                OL.workstr = ""


                SyncLock scriptLock
                    OL.script = ""
                End SyncLock
            Case "寻宝"
                SockExe2("/work/adv/mjh.asp", "POST", "sh=XX", "http://%host%/work/adv/index.asp", "唉！！##恭喜##</html>##", 10)
            Case "下线", "离线"
                SockExe2("/exit.asp", "GET", "", "", "index.asp", 10)
            Case "退聊天室"
                Show_alertMess(SockExe2("/chat/exitlt.asp", "GET", "", "", "index.asp", 10))
            Case "基金"
                Get_zt()
                ' Get_zt must run first so JHZT.yl is current. The withdrawal happens only for a
                ' balance strictly between 0 and 1000000, but the fund form is posted with
                ' money=1000000 either way.
                If JHZT.yl > 0 And JHZT.yl < 1000000 Then
                    Talk("/取钱$ 1000000", "对", "大家", "", "", 0)
                End If

                tmp = "money=1000000" & "&submit=" & URLEncode("好了就这样")
                SockExe2("/jhmp/mympjj.asp", "POST", tmp, "http://%host%/jhmp/mympjj.asp", "</html>##</script>", 10)
            Case "if", "如果"
                ' Refreshes the stats that Case_todo compares against.
                Get_zt()
                Case_todo(sy)
            Case "掉线"
                Close1()
            Case Else
                ' An empty OL.towho is stored as "大家" for later calls. The full line, including
                ' any "/name$", goes to Say, which may treat it as a command.
                If OL.towho = "" Then OL.towho = "大家"
                sock = Say(line, OL.towho, 0)

        End Select
        Return sock
    End Function
    ''' <summary>
    ''' Evaluates "(stat&lt;bound){text}" or "(stat&gt;bound){text}" and says text to "大家" when the
    ''' strict comparison holds. Example: "(体力&lt;100){hi}" gives si 1, opPos 4 and ei 8, so
    ''' statName is "体力", bound is 100 and SayMm is "hi".
    ''' </summary>
    Public Sub Case_todo(ByVal Sy As String)
        Dim si As Long = 0
        Dim ei As Long = 0
        Dim opPos As Long = 0
        Dim bound As Long = 0
        Dim statValue As Double = 0
        Dim statName As String = ""
        Dim op As String = ""
        Dim SayMm As String = ""

        si = InStr(Sy, "(")
        If si <= 0 Then
            Return
        Else
            ei = InStr(si, Sy, ")", CompareMethod.Text)
            ' "<" is searched before ">", so when both appear after "(", "<" is the operator.
            opPos = InStr(si, Sy, "<", CompareMethod.Text)

            If opPos <= 0 Then
                opPos = InStr(si, Sy, ">", CompareMethod.Text)
            End If
            ' A missing ")" leaves ei at 0, so this check also rejects it.
            If opPos <= 0 Or opPos > ei Then
                Return
            End If
            op = Mid(Sy, opPos, 1)
            statName = Mid(Sy, si + 1, opPos - si - 1)
            bound = Val(Mid(Sy, opPos + 1, ei - opPos - 1))
            ' Negative bounds are clamped to 0, so "<" with a negative bound can never fire.
            If bound < 0 Then bound = 0
            si = InStr(Sy, "{")
            ei = InStr(Sy, "}")
            ' A missing "}" or a "}" before "{" ends evaluation without saying anything.
            If ei <= si Then
                Return
            End If
            SayMm = Mid(Sy, si + 1, ei - si - 1)
            If SayMm = "" Then

                Return
            End If
            Select Case statName
                Case "体力"
                    statValue = JHZT.Tl
                Case "内力"
                    statValue = JHZT.Nl
                Case "武功"
                    statValue = JHZT.wg
                Case "银两"
                    statValue = JHZT.yl
                Case "金币"
                    statValue = JHZT.jb
                Case "道德"
                    statValue = JHZT.dd
                Case "魅力"
                    statValue = JHZT.ml
                Case "存款"
                    statValue = JHZT.ck
                Case "杀人"
                    statValue = JHZT.srs
                ' An unknown stat name ends evaluation silently.
                Case Else

                    Return
            End Select
            If op = ">" Then
                ' A stat value of 0 never triggers either comparison.
                If statValue > bound And statValue <> 0 Then
                    Say(SayMm, "大家", 0)
                End If
            Else
                If statValue < bound And statValue <> 0 Then
                    Say(SayMm, "大家", 0)
                End If

            End If

        End If


    End Sub
    Function Save_Value() As Boolean
        Dim Sock As String
        Dim Url As String = ""
        Dim Methon As String = ""
        Dim Refer As String = ""
        Dim fwords As String = ""
        Dim storeName As String = "jh_savevalue"

        Url = GetINI(storeName & "Url", "")
        Methon = GetINI(storeName & "Methon", "")
        Refer = GetINI(storeName & "Refererurl", "")
        fwords = GetINI(storeName & "failwords", "")
        Sock = SockExe2(Url, Methon, "", "http://%host%" & Refer, "</html>##>升级计算公式:等级##error.asp?id=##", 30)
        Dim chats As New ChatClass
        If chats.CheckErrWords(Sock, storeName & "failwords") Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns the text between the first "/" and the next "$". For "/say$hi", start = 1 and
    ''' dollarPos = 5, giving Mid(str, 2, 3) = "say". Returns "" when there is no "/", no "$", or "$"
    ''' directly follows "/".
    ''' </summary>
    Function Getcmdforstr(ByVal str As String) As String
        Dim start As Int16 = 0
        Dim dollarPos As Int16 = 0
        start = InStr(str, "/")
        If start <= 0 Then
            Return ""
        End If
        ' The "$" search starts at the "/", so a "$" before it is ignored. Example: "a$/b$" gives
        ' start 3 and dollarPos 5, returning "b".
        dollarPos = InStr(start, str, "$", CompareMethod.Text)
        start = start + 1
        If dollarPos <= start Then Return ""
        Return Mid(str, start, dollarPos - start)
    End Function
    Sub SET_windowname(ByVal name As String)
        Try
            ' Sets the name of the browser document's window. Any failure, such as no loaded
            ' document, is shown in a message box.
            Dim Doc As mshtml.IHTMLDocument2 = CType(Me.webbe.Document, mshtml.IHTMLDocument2)


            Doc.parentWindow.name = name

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    Public Function Say(ByVal SayTmp As String, ByVal toWho As String, Optional ByVal si As Integer = 0) As String
        Dim sock As String = ""
        Dim Url As String = ""
        Dim Methon As String = ""
        Dim refer As String = ""
        Dim catchstr As String = ""
        Dim vdata As String = ""
        Dim tmp As String = ""
        Dim my As String = ""
        my = Trim(OL.name)
        Dim dollarPos As Int32
        ' Each background line runs on a new thread, whose Rnd starts the same sequence unless seeded.
        Randomize()
        ' Int(Rnd() * 10) is 0 to 9, so att_str1 and att_str2 are each chosen half the time.
        ' Example: Rnd 0.73 gives 7, which picks att_str1. An empty setting falls back to "对".
        Dim pick As Int16 = Int(Rnd() * 10)
        Dim mess As String
        If pick >= 5 Then
            mess = ini_r_w("", "att_str1", "system", "", 0)
        Else
            mess = ini_r_w("", "att_str2", "system", "", 0)
        End If
        If (Trim(mess)) = "" Then
            mess = "对"
        End If
        toWho = Trim(toWho)
        Dim roomReply As String = ""
        If toWho = "" Then
            toWho = "大家"
        End If


        my = URLEncode(my)
        SayTmp = Trim(SayTmp)
        ' A leading "/" marks a command, while "//" is sent as ordinary text.
        If Mid(SayTmp, 1, 1) = "/" And Mid(SayTmp, 2, 1) <> "/" Then
            '是命令
            dollarPos = InStr(SayTmp, "$")
            ' With no "$", or "$" right after "/", nothing is sent and "" is returned. For
            ' example, "/hello" and "/$hi" are both dropped.
            If dollarPos <= 2 Then Return sock
            tmp = Trim(Mid(SayTmp, 2, dollarPos - 2))
            If dollarPos < Len(SayTmp) Then
                catchstr = Trim(Mid(SayTmp, dollarPos + 1, Len(SayTmp) - dollarPos))
            End If

            Select Case tmp
                Case "练功保护", "练功"
                    LG_baohu_func(catchstr)
                    Return sock
                Case "加入门派" '门派名称
                    ' Position 7 is right after "/加入门派$", which is six characters. The same offset
                    ' is used for "/更换房间$".
                    tmp = Trim(Mid(SayTmp, 7, Len(SayTmp) - 6))

                    Url = "/jhmp/mp1.asp?my=" & URLEncode(Trim(OL.name)) & "&id=" & URLEncode(tmp)
                    sock = SockExe2(Url, "GET", "", "", "", 5)
                    Return sock
                Case "更换房间" '房间名称
                    tmp = Trim(Mid(SayTmp, 7, Len(SayTmp) - 6))
                    Dim roomId As Int64 = GetRoom_ID(Trim(tmp))
                    ' A negative room id means the room was not found, so no request is sent. This
                    ' branch still returns "".
                    If roomId >= 0 Then
                        Url = "/chat/changeroom.asp?roomsn=" & roomId & "&chatroomname=" & URLEncode(tmp)
                        roomReply = SockExe2(Url, "GET", "", "", "", 5)
                        Show_alertMess(roomReply)
                        roomReply = ReplaceAlertMess(roomReply)
                    End If
                    Return sock
                Case "掉线自救"
                    Close1()
                    Return sock
                Case "发招"
                    ' With no argument, "发招" sends the move text stored under the user's name.
                    ' With an argument, the original "/发招$..." text goes to Talk. Other unmatched
                    ' commands also fall through to Talk unchanged.
                    If catchstr = "" Then
                        SayTmp = ini_r_w("", OL.name & "_chatwin_wgactt", "", "", 0)
                        If SayTmp = "" Then
                            addmsg("你没有设置武功招式，请先设置再使用")
                            Return sock
                        End If
                    End If

            End Select
        End If


        ' The talk path always returns "", using the chosen phrase and the colours in OL.SayLimit.
        Talk(SayTmp, mess, toWho, OL.SayLimit.saycolor, OL.SayLimit.wordcolor, 0)
        Return sock
    End Function
    Function ReplaceAlertMess(ByVal msg As String) As String
        Dim alertStart As Long = 0
        Dim alertEnd As Long = 0
        Dim mes_str As String = ""
        ' Removes each "alert('..." segment up to, but not including, its "');". Example: "x
        ' alert('hi');y" gives alertStart 3 and alertEnd 12, removes "alert('hi" and leaves "x
        ' ');y".
        alertStart = InStr(msg, "alert('", CompareMethod.Text)
        Do While alertStart > 0
            alertEnd = InStr(alertStart, msg, "');", CompareMethod.Text)
            If alertEnd > 0 Then
                Try
                    mes_str = Mid(msg, alertStart, alertEnd - alertStart)
                    ' Replace removes every copy of that exact segment, and since the segment
                    ' contains the marker, the next search finds a different alert.
                    msg = Replace(msg, mes_str, "")
                Catch ex As Exception
                End Try
            Else
                ' An "alert('" with no closing "');" stops the loop and is left in place.
                Exit Do
            End If
            alertStart = InStr(msg, "alert('", CompareMethod.Text)

        Loop

        Console.Write(msg)
        Return msg
    End Function
End Class
