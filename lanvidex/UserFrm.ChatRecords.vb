' Parses one chat record from the game server into fields, reacts to card, weapon and magic events
' by adding or removing attack targets or leaving the game, and turns the record into readable
' text for the chat box. ChatShow_Says is the entry point. It unescapes the content field with
' JSremoveUnicode, changes targets through start_kill, ADD_ACT_name and REMOVE_ACT_name, and
' passes the raw fields to the auto-PK helper when that option is on. Settings read through
' ini_r_w and flags on OL decide which reactions run.
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class UserFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name compared against the target field (sayer(5)) to decide whether an event concerns this
    ''' account's current target.
    ''' </summary>
    Public _Actt_name As String

    ''' <summary>
    ''' Receives the parsed field array of every record while OL.AUTOPK is on.
    ''' </summary>
    Public JHPKCX As JHAUTOPKClass
    Private t As Long

    ''' <summary>
    ''' In the record, field 2 is the record type ("正常" is normal speech, "消息" is a message), field
    ''' 3 the speaker, field 5 the target and field 6 the content. In the content, "##" stands for
    ''' the speaker and "%%" for the target. Any exception ends processing silently.
    ''' </summary>
    Public Sub ChatShow_Says(ByVal says As String, ByVal timestr As String)
        Try
            Dim sayer() As String
            Dim link As String, csnum As Short, displayText As String, 私聊cc As String
            Dim shows As String
            shows = ""
            If says = "" Then Exit Sub
            ' A final character of "1" marks a private chat. The last three characters are then
            ' dropped before splitting.
            If Mid(says, Len(says), 1) = "1" Then shows = "【私聊】"
            says = Mid(says, 1, Len(says) - 3)
            ' Fields are separated by the literal quote-comma-quote sequence, so a record with
            ' seven fields yields indexes 0 to 6.
            sayer = Split(says, """,""")
            csnum = 0
            Try
                csnum = UBound(sayer)
            Catch ex As Exception
                csnum = -1
            End Try
            ' Records with fewer than seven fields are ignored, because field 6 is read
            ' unconditionally below.
            If csnum < 6 Then Exit Sub
            ' The display copy is taken before JSremoveUnicode runs, so it still contains the \'
            ' escapes that the link patterns further down expect.
            displayText = LCase(sayer(6))
            sayer(6) = JSremoveUnicode(sayer(6))
            ' And binds tighter than Or here: the record is logged either when the test switch is
            ' on, or when this account is the target and someone else is the speaker.
            If (sayer(5) = Me.OL.name) And (sayer(3) <> Me.OL.name) Or Sjjh_System_Test_Sw Then
                Dim mywrtlogcls As New WriteLogCls
                mywrtlogcls.WriteDebugInfo(says)
            End If


            If OL.use_login_actt Then

                Dim kill_online_outofname As String
                kill_online_outofname = ini_r_w("", "kill_online_outofname", OPT_TYPE_NUM.system, "", 0)
                If (sayer(2) <> "正常" And sayer(2) <> "消息") Then
                    If InStr(sayer(6), "<font class=t1>【使用卡片】</font><img src=npc/解除卡.jpg border=0>##偷偷的对%%", CompareMethod.Text) > 0 Or InStr(sayer(6), "<font class=t1>【使用卡片】</font><img src=npc/陷害卡.jpg border=0>##", CompareMethod.Text) > 0 Or InStr(sayer(6), "<font color=green>【暗器】</font>##(<font color=red>伤害加成", CompareMethod.Text) > 0 Or InStr(sayer(6), "<font class=t1>【魔法】</font>##对%%使用[<font color=red>治愈术</font>", CompareMethod.Text) > 0 Or InStr(sayer(6), "<font color=green>【动武攻击】</font>##状态", CompareMethod.Text) > 0 Or InStr(sayer(6), "<font class=t1>【使用卡片】</font>##对%%使用了卡片<font class=t5>超级解除卡</font>", CompareMethod.Text) > 0 Then
                        If OL.ACT_to_me Then
                            ' Both names are wrapped in commas, so only whole list entries match.
                            ' With the list "a,b", ",a," matches but ",ab," does not. The target
                            ' must be in the list and the speaker must not be.
                            If InStr("," & kill_online_outofname & ",", "," & sayer(5) & ",", CompareMethod.Text) > 0 And InStr("," & kill_online_outofname & ",", "," & sayer(3) & ",", CompareMethod.Text) <= 0 Then
                                '不是综合频道中的在线角色去杀
                                ADD_ACT_name(sayer(3))
                            End If
                        End If
                    End If
                End If

                If (sayer(2) <> "消息" And sayer(2) <> "正常") Then
                    If sayer(5) = _Actt_name Then
                        If InStr(sayer(6), "<font class=t1>【系统提示】</font>##将要对%%进行<font class=t4>[魔法 治愈术]操作</font>，%%是出家人", CompareMethod.Text) > 0 Or InStr(sayer(6), "<font class=t1>【系统提示】</font>##将要对%%进行<font class=t4>[投掷 吸血神镖|100]操作</font>，%%是出家人", CompareMethod.Text) > 0 Or InStr(sayer(6), "<font class=t1>【系统提示】</font>##将要对%%进行<font class=t4>[攻击 天将暮，雪乱舞，]操作</font>，%%是出家人", CompareMethod.Text) > 0 Or InStr(sayer(6), " %%是出家人", CompareMethod.Text) > 0 Then
                            '一乘攻击与一乘天剑的杀系统判断
                        End If
                    End If


                    If sayer(3) = Me.OL.name And sayer(5) = _Actt_name Then
                        If InStr(sayer(6), "##你搞错了", CompareMethod.Text) > 0 Or InStr(sayer(6), "江湖管理员,不可以操作!", CompareMethod.Text) > 0 Or InStr(sayer(6), "在此房间中禁止使用", CompareMethod.Text) > 0 Or InStr(sayer(6), "打架时间为每小时前", CompareMethod.Text) > 0 Or InStr(sayer(6), "本房间只允许每小时的前", CompareMethod.Text) > 0 Then
                        End If


                        If InStr(sayer(6), "<font class=t1>【使用卡片】</font>##使用卡片出错，%%目前处于闭关状态，无法对其使用攻击性卡片", CompareMethod.Text) > 0 Or InStr(sayer(6), "<font class=t1>【系统提示】</font>##将要对%%进行<font class=t4>[投掷 吸血神镖", CompareMethod.Text) > 0 Then

                        End If


                        If InStr(sayer(6), "<font class=t1>【使用卡片】</font>##使用卡片出错，%%刚刚被杀死,被杀后要等:3分钟", CompareMethod.Text) > 0 Or InStr(sayer(6), "%%刚刚被杀死,被杀后要等:3分钟", CompareMethod.Text) > 0 Then
                        End If


                        ' When this account attacks its current target and the server replies that
                        ' the target is in peace mode, that target is dropped.
                        If InStr(sayer(6), "【魔法】</font>%%目前是<font class=t3>和平模式</font>玩家", CompareMethod.Text) > 0 Or InStr(sayer(6), "【动武攻击】</font>%%是[<font color=red>和平模式</font>]玩家", CompareMethod.Text) > 0 Or InStr(sayer(6), "【使用卡片】</font>##使用卡片出错，攻击性的卡片不可以对[<font color=red>和平模式", CompareMethod.Text) > 0 Or InStr(sayer(6), "【暗器】</font>##您不可以对[<font color=red>和平模式</font>]玩家使用暗器", CompareMethod.Text) > 0 Then
                            Me.REMOVE_ACT_name(sayer(5))
                        End If
                    End If
                End If

                If sayer(5) = _Actt_name Then
                    If sayer(2) = "魔法仙术" And InStr(sayer(6), "治愈成功", CompareMethod.Text) > 0 Then
                    End If
                End If

                If (sayer(2) <> "消息" And sayer(2) <> "正常") And sayer(5) = _Actt_name Then

                    ' Someone using a release card or a frame card on the current target becomes
                    ' the next target.
                    If InStr(sayer(6), "【使用卡片】</font><img src=npc/解除卡.jpg border=0>##偷偷的对%%", CompareMethod.Text) > 0 Then
                        start_kill(sayer(3))
                    End If

                    If InStr(sayer(6), "【使用卡片】</font><img src=npc/陷害卡.jpg border=0>##终于忍不可忍，拿出自己陷害卡", CompareMethod.Text) > 0 Then
                        start_kill(sayer(3))
                    End If
                End If

                If sayer(2) = "魔法仙术" And sayer(5) = Me.OL.name Then
                    If InStr(sayer(6), "治愈成功", CompareMethod.Text) > 0 Then
                    End If
                End If

            End If


            If Not OL.use_login_actt And sayer(5) = Me.OL.name Then
                ' When auto-targeting is off and a super release card hits this account, it
                ' requests /exit.asp, clears mydown and sets timeout to 60.
                If InStr(sayer(6), "<font class=t1>【使用卡片】</font>##对%%使用了卡片<font class=t5>超级解除卡</font>", CompareMethod.Text) > 0 And (sayer(2) <> "消息" And sayer(2) <> "正常") Then
                    SockExe2("/exit.asp", "GET", "", "", "", 3)
                    Me.OL.mydown = 0
                    Me.OL.timeout = 60
                End If
            End If

            私聊cc = ini_r_w("", "chat_control", OPT_TYPE_NUM.user, "", 0)
            私聊cc = Replace(私聊cc, "，", ",", 1, -1, CompareMethod.Text)
            私聊cc = Replace(私聊cc, "|", ",", 1, -1, CompareMethod.Text)
            私聊cc = 私聊cc & ",清风明月,流水行舟,松间听雨"
            ' Precedence reads as: content has "parent.chatfunc(" And (speaker is this account Or
            ' (this account is the target And the speaker is in the chat_control list, which has
            ' its separators normalised and three fixed names added)).
            If InStr(sayer(6), "parent.chatfunc(", CompareMethod.Text) > 0 And (sayer(3) = Me.OL.name Or sayer(5) = Me.OL.name And InStr("," & 私聊cc & ",", "," & sayer(3) & ",", CompareMethod.Text) > 0) Then
                Dim mywp As New WpJianClass
                mywp.rndsj_pro(sayer(3), sayer(5), sayer(6), Me)
            End If


            ' Because displayText was lowercased, the literal lowercase tag patterns match
            ' whatever the case was in the original.
            displayText = Replace(displayText, "</font>", "")
            '过滤html创造可读内容
            link = ""
            displayText = ReplaceHtml(displayText, "<font")
            displayText = ReplaceHtml(displayText, "<img")
            displayText = Replace(displayText, "<b>", "", 1, -1, CompareMethod.Text)
            displayText = Replace(displayText, "</b>", "", 1, -1, CompareMethod.Text)
            displayText = Replace(displayText, "<br>", vbCrLf, 1, -1, CompareMethod.Text)

            ' Link markup around the speaker and target names is collapsed to "[name]", both with
            ' and without target=talk. The compare is case-insensitive, so the original-case names
            ' still match the lowercased text.
            link = "<a href=javascript:parent.sw(\'[" & sayer(3) & "]\'); target=talk>" & sayer(3) & "</a>"
            displayText = Replace(displayText, link, "[" & sayer(3) & "]", 1, -1, CompareMethod.Text)
            link = "<a href=javascript:parent.sw(\'[" & sayer(3) & "]\');>" & sayer(3) & "</a>"
            displayText = Replace(displayText, link, "[" & sayer(3) & "]", 1, -1, CompareMethod.Text)
            link = "<a href=javascript:parent.sw(\'[" & sayer(5) & "]\'); target=talk>" & sayer(5) & "</a>"
            displayText = Replace(displayText, link, "[" & sayer(5) & "]", 1, -1, CompareMethod.Text)
            link = "<a href=javascript:parent.sw(\'[" & sayer(5) & "]\');>" & sayer(5) & "</a>"
            displayText = Replace(displayText, link, "[" & sayer(5) & "]", 1, -1, CompareMethod.Text)
            displayText = Replace(displayText, "##", "[" & sayer(3) & "]")
            displayText = Replace(displayText, "%%", "[" & sayer(5) & "]")

            ' Normal speech gets the prefix "[speaker]field4[target]说:".
            If sayer(2) = "正常" Then
                displayText = "[" & sayer(3) & "]" & sayer(4) & "[" & sayer(5) & "]说:" & displayText
            End If
            If OL.AUTOPK Then
                Try
                    JHPKCX.chatsay(sayer)
                Catch ex As Exception
                    add_Text("错误:" & ex.Message & vbCrLf)
                End Try
            End If
            displayText = shows & displayText
            If OL.Says_show Then
                ' Invoke marshals the text to the UI thread. It is skipped until the form's window
                ' handle exists, because Invoke would fail before then.
                If Me.IsHandleCreated Then Me.Invoke(New Says_SHowTOtxt_OK(AddressOf Me.Says_SHowTOtxt_OK2), displayText)
            End If


        Catch ex As Exception
        End Try
    End Sub

    ' name becomes the account's attack target.
    Public Sub start_kill(ByVal name As String)
        ADD_ACT_name(name)
    End Sub

    ''' <summary>
    ''' Returns the text between "&lt;font class=t&gt;(" and the next ")". For example, "&lt;font
    ''' class=t&gt;(abc)" gives "abc". It returns "" when the marker is absent or no ")" follows.
    ''' </summary>
    Public Function Gettime_html(ByVal htm As String) As String
        Dim wtmp As String, spos As Long, epos As Long
        Gettime_html = ""
        wtmp = ""
        spos = InStr(htm, "<font class=t>(", CompareMethod.Text)
        If spos <= 0 Then Exit Function
        spos = spos + Len("<font class=t>(")
        ' For htm "<font class=t>(12)", spos becomes 16 and epos 18, so Mid(htm, 16, 2) gives
        ' "12". If the marker ends the string, spos is past the end and nothing is read.
        If spos < Len(htm) Then
            epos = InStr(spos, htm, ")", CompareMethod.Text)
            If epos > 0 Then wtmp = Mid(htm, spos, epos - spos)
        End If
        Gettime_html = wtmp
    End Function


    ''' <summary>
    ''' Reverses backslash escaping: \' becomes ', \script becomes script and \" becomes ".
    ''' </summary>
    Public Function JSremoveUnicode(ByVal msg As String) As String
        msg = Replace(Replace(Replace(msg, "\'", "'"), "\script", "script"), "\""", """")
        ' VB strings have no escape sequences, so this turns the three characters \\n into the two
        ' characters \n, not into a newline. The same applies to \\r.
        msg = Replace(Replace(msg, "\\n", "\n"), "\\r", "\r")
        Return msg
    End Function
End Class
