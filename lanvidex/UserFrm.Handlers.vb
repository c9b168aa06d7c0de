Imports System.Threading
Imports System.Data.OleDb

Partial Public Class UserFrm
    Inherits System.Windows.Forms.Form

    Public BworkThread As Thread
    Public UserSayControlss As UserSayControl1
    Public Script As WorkClass
    Private schedule As scheduleEvent

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoZy As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Private WithEvents interval1 As IntervalCls

    ''' <summary>
    ''' Reads the game's command dropdown and stores each option as a row in sjjh_cmd, with a as the
    ''' label and b as the command. Only the text between the "command" select and the "dubo" select
    ''' is scanned. If either marker is missing, nothing is stored.
    ''' </summary>
    Public Sub setcmd(html As String)
        Dim ss, cmd As String
        Dim mycmd As OleDbCommand
        Dim myconn As OleDbConnection
        Dim i, t, labelStart, labelEnd As Long
        i = 0
        t = 0
        Dim tip As String = ""
        i = InStr(html, "<select name='command'", vbTextCompare)
        If i <= 0 Then Exit Sub
        html = Mid(html, i, Len(html) - i + 1)
        i = InStr(html, "<select name='dubo'", vbTextCompare)
        If i <= 0 Then Exit Sub
        ' Cutting before the "dubo" select keeps that list's options out of the scan.
        html = Mid$(html, 1, i - 1)


        labelStart = 0
        labelEnd = 0
        ss = ""
        cmd = ""
        ' Only option values that start with "/" are taken.
        i = InStr(html, "value='/", vbTextCompare)
        myconn = New OleDbConnection(connstr)
        myconn.Open()
        Do While (i > 0)
            ' This skips past value=' so cmd starts at the slash. For value='/还价', cmd is "/还价".
            i = i + Len("value='")
            t = InStr(i, html, "'", vbTextCompare)
            If t <= 0 Then Exit Do
            cmd = Mid$(html, i, t - i)
            ' The label runs from just after the next ">" up to the next "); sequence. If either
            ' is missing, the option is skipped.
            labelStart = InStr(i, html, ">", vbTextCompare) 'ss='js'>陪娃
            If labelStart > 0 Then
                labelEnd = InStr(labelStart, html, Chr(34) & ");", vbTextCompare) '奉对象"); '同福财神">同福
                labelStart = labelStart + 1
                If labelEnd > 0 Then
                    '<option value='/还价'>还价</option><select name='daju' onchange="daju.value=this.value;" style="font-size: 9pt">
                    '<option value='乱说话'>乱说话</option>
                    '<option value='互相追逐'>互相追逐</option>
                    ss = Trim(Mid(html, labelStart, labelEnd - labelStart))
                    If ss <> "" Then
                        ' Quotes in the label and the command are backslash-escaped, and the
                        ' escaped text is what gets stored.
                        ss = Replace(Replace(ss, "'", "\'"), Chr(34), "\" & Chr(34))
                        cmd = Replace(Replace(cmd, "'", "\'"), Chr(34), "\" & Chr(34))
                        '​<option value="奉送"​ onMouseover="du='目前送出100枝玫瑰花'" onMouseout="hidin2()">送</option>
                        mycmd = New OleDbCommand("insert into sjjh_cmd(a,b) values(?,?)", myconn)
                        mycmd.Parameters.AddWithValue("@a", ss)
                        mycmd.Parameters.AddWithValue("@b", cmd)
                        mycmd.ExecuteNonQuery()
                        Console.WriteLine("ss=" & ss & "cmd=" & cmd)
                    End If
                End If
            End If
            ' The next search starts at the closing quote, so the same option is not matched
            ' twice.
            i = InStr(t, html, "value='/", vbTextCompare)
        Loop
        myconn.Close()

    End Sub
    Private Sub RichTextBoxMD_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub


    Private Sub RichTextBoxMD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CheckBox3_Click(sender As Object, e As EventArgs) Handles CheckBox3.Click
        SetChatBg()
    End Sub
    Sub SetChatBg()
        Dim aa() As String = Split("对,微微笑对,温柔地对,红着脸对,摇头晃脑得意地对,哈！哈！哈！笑着对,战战兢兢地对,毛手毛脚地对,神秘兮兮地对,嘟着嘴地对,慢条斯理地对,同情地对,幸灾乐祸地对,不怀好意地对,拳打脚踢地对,哭着对,快要哭地对,遗憾地对,幸福地对,翻箱倒柜地对,生气地对,傻乎乎地对,大声地对", ",")

    End Sub


    Private Sub RichTextBox1_SelectionChanged(sender As Object, e As EventArgs) Handles RichTextBox1.SelectionChanged

        Dim sss As String = RichTextBox1.SelectedText
    End Sub


    ''' <summary>
    ''' Gives "RRGGBB" with no "#". For example, (255,165,0) gives "FFA500".
    ''' </summary>
    Public Function ChargeColor(ByVal cc As Color) As String
        Return Gethex(cc.R) & Gethex(cc.G) & Gethex(cc.B)
    End Function

    Public Function Gethex(ByVal ss As Byte) As String
        Dim kk As String
        Try
            kk = Hex(ss)
        Catch ex As Exception
            kk = "00"
        End Try
        ' This pads to two digits, so 10 gives "A" and then "0A".
        Do While Len(kk) < 2
            kk = "0" & kk
        Loop
        Return kk
    End Function


    ''' <summary>
    ''' Turns a colour held as a Long in BGR order (&amp;H00BBGGRR) into an HTML "#RRGGBB" string.
    ''' For 255, Hex gives "FF", padding gives "0000FF", and the result is "#FF0000". A value
    ''' needing more than six hex digits, negatives included, gives "#000000".
    ''' </summary>
    Public Function FormatRGBString(ByVal val As Long) As String
        Dim rgb As String = ""
        Dim rrr As String
        Dim ggg As String
        Dim bbb As String
        rrr = ""
        ggg = ""
        bbb = ""

        rgb = Hex(val)

        Dim d As Long = 6 - Len(rgb)
        If d < 0 Then
            Return "#000000"
        End If

        Do While d > 0
            rgb = "0" & rgb
            d = d - 1
        Loop
        ' After padding, the last two digits are red, the middle two green and the first two blue.
        rrr = Mid(rgb, 5, 2)
        ggg = Mid(rgb, 3, 2)
        bbb = Mid(rgb, 1, 2)


        rgb = "#" & rrr & ggg & bbb
        Return rgb
    End Function

    Private Sub 复制到剪贴板ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 复制到剪贴板ToolStripMenuItem1.Click
        My.Computer.Clipboard.Clear()

        RichTextBox1.SelectAll()
        RichTextBox1.Copy()
        RichTextBox1.DeselectAll()
    End Sub

    Private Sub TextBoxSay_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            OL.bdwork = "say"
            B_Worker()
        End If
    End Sub


    ''' <summary>
    ''' Builds the command for an item from its category and puts it in the say box; nothing is sent
    ''' from here. Names shorter than 2 characters are ignored.
    ''' </summary>
    Public Sub Showwp(ByVal wpstr As String, ByVal lb As String, ByVal sl As Long)
        If Len(wpstr) < 2 Then Exit Sub
        Dim cmd As String = ""
        Select Case lb
            Case "拍卖"
                cmd = "/拍卖$ 0|金币|" & wpstr & "|0|说明！"
            Case "药品", "猪场"
                cmd = "/使用$ " & wpstr & "|100"
            Case "卡片"
                cmd = "/用卡$ " & wpstr
            Case "暗器"
                cmd = "/投掷$ " & wpstr & "|100"
            Case "鲜花", "花园"
                cmd = "/送花$ " & wpstr & "|100"
            Case "配药"
                cmd = "/配药$ " & wpstr & "|1"
            Case "秘籍"
                cmd = "/学习$ " & wpstr
            Case Else
                ' Gifts are capped at 1000. The amount follows "|0", so sl=5 gives "|05".
                If sl > 1000 Then
                    sl = 1000
                End If
                cmd = "/赠送$ " & wpstr & "|0" & sl
        End Select
        UserSayControlss.TextBoxSay.Text = cmd
    End Sub

    ''' <summary>
    ''' "zt" shows the status, "say" runs the say box's text as a typed command and clears the box;
    ''' any other non-empty value starts a thread that does nothing.
    ''' </summary>
    Public Sub B_Worker()
        Dim dowork As String = OL.bdwork
        If dowork = "" Then Exit Sub
        Dim usethread As Thread
        OL.Wait = False
        Select Case dowork

            Case "zt"
                usethread = New Thread(New ThreadStart(AddressOf Showzt))
            Case "say"
                Dim sy As String = UserSayControlss.TextBoxSay.Text
                UserSayControlss.TextBoxSay.Text = ""
                usethread = New Thread(Sub() CmdDo(sy))
            Case Else
                usethread = New Thread(New ThreadStart(AddressOf NullSub))
        End Select
        Try
            usethread.Start()
        Catch ex As Exception

        End Try
        ' Wait becomes True as soon as Start returns, not when the thread finishes.
        OL.Wait = True
    End Sub

    Sub NullSub()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so the finished text reaches the form through Invoke.
    ''' </summary>
    Public Sub Showzt()
        Get_zt()
        Dim statusText As String = ""
        Dim zt As String = ""
        statusText = "[" & OL.name & "]的状态如下：" & vbCrLf
        zt = "体力：" & JhZt.Tl.ToString & "/" & JhZt.tl_max.ToString
        ' The left column is padded to 30 characters. A left part longer than 30 makes the count
        ' negative, and New String throws.
        zt = zt & New String(" "c, 30 - Len(zt))
        statusText = statusText & zt & "内力：" & JhZt.Nl.ToString & "/" & JhZt.nl_max.ToString & vbCrLf
        zt = "攻击：" & JhZt.gj.ToString & "/" & JhZt.gj_max.ToString
        zt = zt & New String(" "c, 30 - Len(zt))
        statusText = statusText & zt & "防御：" & JhZt.fy.ToString & "/" & JhZt.fy_max.ToString & vbCrLf
        zt = "武功：" & JhZt.wg.ToString & "/" & JhZt.wg_max.ToString
        zt = zt & New String(" "c, 30 - Len(zt))
        statusText = statusText & zt & "银两：" & JhZt.yl.ToString & vbCrLf
        zt = "金币：" & JhZt.jb.ToString
        zt = zt & New String(" "c, 30 - Len(zt))
        statusText = statusText & zt & "存款：" & JhZt.ck.ToString & vbCrLf

        zt = "道德：" & JhZt.dd.ToString
        zt = zt & New String(" "c, 30 - Len(zt))
        statusText = statusText & zt & "魅力：" & JhZt.ml.ToString & vbCrLf

        zt = "职业：" & JhZt.Job
        zt = zt & New String(" "c, 30 - Len(zt))
        statusText = statusText & zt


        zt = "门派：" & JhZt.mp & vbCrLf
        statusText = statusText & zt

        zt = "魔法：" & JhZt.mf
        zt = zt & New String(" "c, 30 - Len(zt))
        statusText = statusText & zt & "宝物：" & JhZt.baowu & vbCrLf
        Invoke(New Says_SHowTOtxt_OK(AddressOf Says_SHowTOtxt_OK2), statusText)
    End Sub

    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click

    End Sub

    ''' <summary>
    ''' Copies the clicked status label's text. If the clipboard fails, it is cleared instead.
    ''' </summary>
    Private Sub StatusStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked
        My.Computer.Clipboard.Clear()
        Try
            My.Computer.Clipboard.SetText(e.ClickedItem.Text)
            MsgBox("已经复制到剪贴板")
        Catch ex As Exception
            My.Computer.Clipboard.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Input under 2 characters gives "". With no space, or a space in first place, everything
    ''' after the first character is returned; otherwise the text between the first character and
    ''' the space, so "/ab cd" gives "ab".
    ''' </summary>
    Private Function Ctrl_Get_Cmd(ByVal sy As String) As String
        Ctrl_Get_Cmd = ""
        If Len(sy) < 2 Then Exit Function
        Dim i As Long
        i = InStr(sy, " ")
        If i <= 1 Then
            Ctrl_Get_Cmd = Mid(sy, 2, Len(sy) - 1)
        Else
            Ctrl_Get_Cmd = Trim(Mid(sy, 2, i - 2))
        End If
    End Function

    Private Sub Set_list_zt(ByVal name As String, ByVal ll As ListType, ByVal zt As String)
        DispFrmWh.Set_List_Zt(name, ll, zt)
    End Sub

    ''' <summary>
    ''' Collects the text of each option marked selected on the room page and joins them with
    ''' "&amp;&amp;". If none are found, it falls back to the stored sjjh_room setting. Returns the
    ''' room's index in that list, or 0 if it is not found.
    ''' </summary>
    Public Function GetRoom_ID(ByVal room As String) As Long
        GetRoom_ID = 0
        Dim ss As String = SockExe2("/chat/selectchatroom.asp", "GET", "", "", "document.write('</select>');##</html>##</body>##", 10)
        'value=7>31!day</option>
        '<option value='7' selected>31!day</option>
        Dim i, t, dzz As Long
        Dim names As String = ""
        Dim roomName As String
        Dim ccc As String = ""
        roomName = ""
        i = InStr(ss, "' selected>", vbBinaryCompare)
        Do While i > 0
            i = i + Len("' selected>")
            t = InStr(i, ss, "</option>", vbTextCompare)
            If t <= 0 Then Exit Do
            roomName = Mid(ss, i, t - i)
            If roomName = "" Then Exit Do
            For dzz = 1 To Len(roomName)
                ccc = Mid(roomName, dzz, 1)
                Select Case Asc(ccc)
                    ' Asc uses the ANSI code page, so double-byte characters give negative codes.
                    ' The name is cut at the first digit or at that code.
                    Case 48 To 57, -24130 '0-9 或者##
                        roomName = Mid(roomName, 1, dzz - 1)
                        Exit For
                End Select
            Next
            If names <> "" Then names = names & "&&"
            names = names & roomName
            i = InStr(t, ss, "' selected>", vbTextCompare)
        Loop
        Dim roomList As String = ""
        If names <> "" Then
            roomList = names
        Else
            roomList = ini_r_w("", "sjjh_room", OPT_TYPE_NUM.system, "", 0)
        End If

        Dim rooms() As String = Split(roomList, "&&")
        ' Only a list of two or more names is searched. A single name returns 0, which is also its
        ' own index.
        If UBound(rooms) > 0 Then
            For t = 0 To UBound(rooms)
                If Trim(rooms(t)) = room Then
                    Return t
                End If
            Next
        End If

    End Function

    Private Sub RichTextBoxWP_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Public Sub ADDTO_MD(ByVal md As String, ByVal towho As String)
        RichTextBox1.AppendText("[" & towho & "]---" & md & vbCrLf)
        UserSayControlss.SetName(towho)
    End Sub

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub ToolStripStatusLabel1_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel1.Click

    End Sub

    Private Sub 清除内容ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清除内容ToolStripMenuItem.Click
        Msg_RichText.Text = ""
    End Sub

    Private Sub 复制到剪贴板ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles 复制到剪贴板ToolStripMenuItem2.Click
        Clipboard.SetText(Msg_RichText.Text)
    End Sub

    Private Sub TabPage2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        RichTextBox1.Text = ""
    End Sub

    Public Sub BackWork(ByVal work As String)
        Dim mm As New BGWorkClass
        mm.winchat = Me
        mm.BackWork(work)
    End Sub

    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        If TestUser Then
            Exit Sub
        End If
        Dim wwk As New PKForm
        wwk.userform = Me
        wwk.ShowDialog()
    End Sub

    Private Sub Button29_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Pet care: feeds when satiety is 80 or less, and starts 锻炼 when care reads "0". Any exception
    ''' is swallowed, so a failed request just ends this pass.
    ''' </summary>
    Public Sub YangCW()
        Try
            Dim st2 As Long = 0
            Dim hh As String = SockExe2("/pet/pet.asp", "GET", "", "", "</BODY></HTML>##您拥有的宠物", 5)
            If InStr(hh, "alert('提示：你还没有宠物！或者您的宠物没有出战", vbTextCompare) > 0 Then Exit Sub
            st2 = InStr(hh, "饱食度:<", vbTextCompare)
            If st2 > 0 Then
                Dim satiety As String = Mid(hh, st2, 100)
                ' "30%" is removed from the 100-character slice before it is parsed.
                satiety = Replace(satiety, "30%", "", 1, -1, vbTextCompare)
                satiety = Separation2(satiety)
                ' An empty reading counts as 0, which leads to feeding.
                If satiety = "" Then satiety = "0"
                If CLng(satiety) <= 80 Then
                    SockExe2("/pet/weipetok.asp?huaname=" & URLEncode("丹思"), "GET", "", "http://%host%/pet/pet.asp", "", 5)
                End If
            End If
            st2 = InStr(hh, "照顾:<", vbTextCompare)
            If st2 > 0 Then
                Dim care As String = Mid(hh, st2, 100)
                care = Separation(care)
                '<td width="20%" height="20">
                '          照顾:< 无 </td>
                If care = "0" Then
                    hh = SockExe2("/pet/cz1.asp?act=" & URLEncode("锻炼"), "GET", "", "http://%host%/pet/pet.asp", "", 5)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps posting 确认陪伴 while happiness is below 900. When silver runs short, it withdraws
    ''' 20000000 and stops.
    ''' </summary>
    Public Sub YangBB()
        Dim bb As Long = 0
        Dim htm As String = ""
        Do While BB_GET_KuaiLuo() < 900
            htm = SockExe2("/boy/pbboyok.asp", "POST", "Submit=" & URLEncode("确认陪伴"), "http://%host%/boy/pbboy.asp", "", 5)
            If InStr(htm, "你的银两不足100万", vbTextCompare) > 0 Then
                Say("/取钱$20000000", "大家", 0)
                Exit Do
            End If
            delay(500)
        Loop
        Dim ep() As String = Split("喂养|锻炼|习武|学习|下棋", "|")
        Do While BB_GET_KuaiLuo() < 900
            htm = SockExe2("/boy/pbboyok.asp", "POST", "Submit=" & URLEncode("确认陪伴"), "http://%host%/boy/pbboy.asp", "", 5)
            If InStr(htm, "你的银两不足100万", vbTextCompare) > 0 Then
                Say("/取钱$20000000", "大家", 0)
                Exit Sub
            End If
            delay(2000)
        Loop

    End Sub

    '快乐度:&nbsp;&nbsp;900<br>
    '亲密度:&nbsp;&nbsp;25<br>
    Public Function BB_GET_KuaiLuo() As Long
        ' A missing label returns 1000 and an unparsable value returns 10000. Both are at least
        ' 900, so the loops in YangBB end instead of spinning.
        Dim mm As String
        mm = SockExe2("/boy/index.asp", "GET", "", "", "", 5)
        Dim mmm As String = GetSUBBstring(mm, "快乐度:", "<br>")
        If mmm = "" Then Return 1000
        mmm = Separation2(mmm)
        Try
            BB_GET_KuaiLuo = CLng(mmm)
        Catch ex As Exception
            BB_GET_KuaiLuo = 10000
        End Try
    End Function

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        ini_r_w("", OL.name & "_bb_time", OPT_TYPE_NUM.user, Format(Now, "yyyy-MM-dd HH:mm:ss"), 1)

    End Sub

    Private Sub Button9_Click_1(sender As Object, e As EventArgs) Handles Button12.Click
        seeip()
    End Sub

    Private Sub 清屏ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 清屏ToolStripMenuItem.Click
        RichTextBox1.Text = ""

    End Sub

    Private Sub ButtonZy_Click(sender As Object, e As EventArgs) Handles ButtonZy.Click
        Dim zylx As String = Trim(ComboBoZy.Text)
        If zylx <> "" Then Call BackWork("/更换职业$" & zylx)
    End Sub

    Private Sub YaBiaoControl1_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        OL.say_sendto_chat = CheckBox3.Checked
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        RichTextBox3.Text = "/喂养$" & vbCrLf & "/习武$" & vbCrLf & "/锻炼$" & vbCrLf & "/学习$" & vbCrLf & "/下棋$"
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim sss As MsgBoxResult = MsgBox("确定要重启吗？", MsgBoxStyle.YesNo)
        If sss = MsgBoxResult.No Then Exit Sub
        Try
            ' Aborts the running Time_Run thread and starts a new one. Failures from Abort,
            ' including when no thread exists, are ignored.
            BworkThread.Abort()
        Catch ex As Exception

        End Try
        Try
            BworkThread = New Thread(New ThreadStart(AddressOf Time_Run))
            BworkThread.Start()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        OL.shuaxunbaoka = CheckBox6.Checked
    End Sub

    Private Sub CheckBox7_CheckedChanged_1(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        OL.zhonghua = CheckBox7.Checked
        ' Saved per user under name_zhonghuasw as "true" or "false".
        Dim aa As String = "true"
        If OL.zhonghua Then
            aa = "true"
            OL.hua_time_cont = 99
            OL.hua_times = 55
        Else
            aa = "false"
        End If
        ini_r_w("", OL.name & "_zhonghuasw", OPT_TYPE_NUM.user, aa, 1)
    End Sub


    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        OL.http_writeto_file = CheckBox4.Checked
    End Sub



    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        Dim ss As String = Trim(TextBox1.Text)
        ' Cookie text must contain "=", or nothing is set.
        If InStr(ss, "=", vbTextCompare) <= 0 Then
            MsgBox("没有信息")
            Exit Sub
        End If
        Call _set_Cookies(ss)
    End Sub


    Private Sub Button8_Click_1(sender As Object, e As EventArgs) Handles Button11.Click
        Dim mm As New check_hua_Class
        mm.win = Me
        mm.huayuan()
    End Sub

    Private Sub SplitContainer4_Panel2_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub MenuControl11_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button3_Click_1(sender As Object, e As EventArgs)

    End Sub


    ''' <summary>
    ''' If OL.mydown is not 3, the list is cleared with an empty array and the timer stops. Nothing
    ''' here turns it back on.
    ''' </summary>
    Private Sub interval1_event(ByVal sender As Object) Handles interval1.event

        Dim tt(-1) As scheduleEvent.RemainingObj

        If OL.mydown <> 3 Then
            setListView1(tt)
            interval1.Enabled = False
            Exit Sub
        End If
        tt = schedule.getRemainingTime("")
        setListView1(tt)

    End Sub

    Private Sub Button9_Click_2(sender As Object, e As EventArgs) Handles Button13.Click
        RichTextBox3.Text = ""
    End Sub

    Private Sub setListView1(ByVal lis As scheduleEvent.RemainingObj())
        ' Invoke runs the update on the UI thread and waits for it to finish.
        Invoke(New setListView1Dele(AddressOf setListView1Do), New Object() {lis})
    End Sub

    ''' <summary>
    ''' Rows are matched to events by the name in column 0.
    ''' </summary>
    Private Sub setListView1Do(ByVal lis As scheduleEvent.RemainingObj())
        ' Walks backwards so removing a row does not shift the rows still to be checked.
        For i As Integer = ListView1.Items.Count - 1 To 0 Step -1
            Dim found As Boolean = False
            For Each ii In lis
                If ListView1.Items(i).SubItems(0).Text = ii.name Then
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                ListView1.Items(i).Remove()
            End If
        Next

        For Each ii In lis
            Dim found As Boolean = False
            For Each ii1 As ListViewItem In ListView1.Items

                ' If two events share a name, both update the same row.
                If ii1.SubItems(0).Text = ii.name Then
                    ii1.SubItems(1).Text = ii.remainingTime
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                ' A new ListViewItem already holds one subitem, its text. Add therefore fills
                ' column 1.
                Dim ii1 As New ListViewItem()

                ii1.SubItems(0).Text = ii.name
                ii1.SubItems.Add(ii.remainingTime)
                ListView1.Items.Add(ii1)
            End If
        Next
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        RichTextBox3.Text = Script.Get_all_ss()
    End Sub

    Public Delegate Sub Add_MsgOK(ByVal msg As String)
    Public Delegate Sub Cf_newwindow2(ByVal url As String)
    Public Delegate Sub Kill_baohu_set(ByVal sw As Boolean)
    Public Delegate Sub Kill_into_set(ByVal sw As Boolean)
    Public Delegate Sub LockButtonMdOK(ByVal ll As Boolean)
    Public Delegate Sub Says_SHowTOtxt_OK(ByVal sy As String)
    Public Delegate Sub SetRichTextBox3_MsgOK(ByVal msg As String)
    Public Delegate Sub Start_Kill_control(ByVal sw As Boolean)
    Public Delegate Sub WriteText2(ByVal msg As String)
    Public Delegate Sub WriteToTextMsg(ByVal msg As String)
End Class
