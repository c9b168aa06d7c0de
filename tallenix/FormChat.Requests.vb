Partial Class FormChat
    Public Function SockExe2(ByVal Url As String, ByVal method As String, ByVal InputData As String, ByVal ReFerer As String, ByVal keywords As String, ByVal timeout As Short) As String
        Dim sss As New Winsock
        sss.cookies = OL.cookies
        sss.ReFerer = ReFerer : sss.method = method : sss.InputData = InputData
        sss.Url = Url : sss.KeyWord = keywords : sss.timeout = timeout
        sss.jhip = JH_Data.ip : sss.jhport = JH_Data.port : sss.Host = JH_Data.host
        sss.SockExe()
        Return sss.strRetPage
    End Function

    '解除定身, then back to room 1 whatever the first reply said.
    Public Sub CldsOk()
        Dim reqf As String
        Dim reString As String
        reqf = "name=" & URLEncode(Trim(OL.name)) & "&" & "pass=" & URLEncode(Trim(userdata.ReadData("jh_pass"))) & "&" & "submit=" & URLEncode("解除定身")
        reString = SockExe2("/YAMEN/cldsok.asp", "POST", reqf, "http://%host%/yamen/clds.htm", "<script Language=Javascript>alert('提示##</script>##", 5)
        If InStr(reString, "<script Language=Javascript>alert('", CompareMethod.Text) > 0 Then
            Show_alertMess(reString)
        End If
        reString = "/chat/changeroom.asp?roomsn=1" & "&" & "chatroomname=" & URLEncode("泡点专区")
        SockExe2(reString, "GET", "", "", "欢迎##请等##条件是##重复进入##", 8)
    End Sub

    '掉线自救: the close form, its fields filled from the inputs of the page before it.
    Public Sub Close1()
        Dim urlReferer, tempstr As String
        tempstr = GetINI("jh_CloseRefererurl", "")
        urlReferer = SockExe2(tempstr, "GET", "", "", "", 5)
        Dim closeData As String = GetINI("jh_CloseData", "")
        Dim tempChatClass As New ChatClass
        closeData = tempChatClass.GetInputValue(urlReferer, closeData)
        closeData = DataForMat(closeData)
        SockExe2(GetINI("jh_CloseUrl", ""), GetINI("jh_CloseMethon", ""), closeData, "http://%host%" & tempstr, "", 5)
        OL.timeout = 3
    End Sub

    ''' <summary>
    ''' The room's place among the selected rooms of the room page (joined by "&amp;&amp;"), or among
    ''' the setting sjjh_room when the page selects none; 0 when it is not found.
    ''' </summary>
    Public Function GetRoom_ID(ByVal room As String) As Long
        GetRoom_ID = 0
        Dim ss As String = SockExe2("/chat/selectchatroom.asp", "GET", "", "", "document.write('</select>');##</html>##</body>##", 10)
        Dim i, t, dzz As Long
        Dim dd As String = ""
        Dim zz As String = ""
        i = InStr(ss, "' selected>", vbBinaryCompare)
        Do While i > 0
            i = i + Len("' selected>")
            t = InStr(i, ss, "</option>", vbTextCompare)
            If t <= 0 Then Exit Do
            zz = Mid(ss, i, t - i)
            If zz = "" Then Exit Do
            ' The name ends at the first digit or "【" (-24130 in code page 936).
            For dzz = 1 To Len(zz)
                Select Case Asc(Mid(zz, dzz, 1))
                    Case 48 To 57, -24130
                        zz = Mid(zz, 1, dzz - 1)
                        Exit For
                End Select
            Next
            If dd <> "" Then dd = dd & "&&"
            dd = dd & zz
            i = InStr(t, ss, "' selected>", vbTextCompare)
        Loop
        If dd = "" Then dd = ini_r_w("", "sjjh_room")
        Dim dz() As String = Split(dd, "&&")
        If UBound(dz) > 0 Then
            For t = 0 To UBound(dz)
                If Trim(dz(t)) = room Then Return t
            Next
        End If
    End Function

    ''' <summary>
    ''' One chat record of TTnew_Pro, the arguments of parent.sh( without the first quote:
    ''' a","b",…,"g",h. Field 2 is the kind, 3 the sender, 4 the verb, 5 the target, 6 the text; a
    ''' last field of 1 marks a private line. Item offers in the text go to WpJianClass, and the line
    ''' is written to the page's message frame (msg1, the one the page's script writes into). Gives
    ''' the line, or "" for a record too short.
    ''' </summary>
    Public Function Addchatsay(ByVal record As String) As String
        Dim line As String = ""
        Try
            If Mid(record, Len(record), 1) = "1" Then line = "【私聊】"
            Dim sayer() As String = Split(Mid(record, 1, Len(record) - 3), """,""")
            If UBound(sayer) < 6 Then Return ""
            sayer(6) = JSremoveUnicode(sayer(6))
            If InStr(sayer(6), "parent.chatfunc(", CompareMethod.Text) > 0 Then
                Dim mywp As New WpJianClass
                mywp.rndsj_pro(sayer(3), sayer(5), sayer(6), Me)
            End If
            Dim says As String = Replace(Replace(sayer(6), "##", "[" & sayer(3) & "]"), "%%", "[" & sayer(5) & "]")
            ' Only the normal channel gets the "[sender]verb[target]说:" prefix.
            If sayer(2) = "正常" Then says = "[" & sayer(3) & "]" & sayer(4) & "[" & sayer(5) & "]说:" & says
            line = line & says
            If Me.IsHandleCreated Then Me.Invoke(New WritetoMsg0(AddressOf WritetoMsg1OK), New Object() {line & "<br>"})
        Catch ex As Exception
            Return ""
        End Try
        Return line
    End Function

    ' 修理 and 补给 of rndsj_funcok2: no page, setting or command in the code names what they
    ' would request, so they do nothing.
    Public Sub RndSjFunc()
    End Sub

    Public Sub RndSjFunc22()
    End Sub
End Class

''' <summary>
''' Runs work for the chat window off the UI thread, one line at a time through Do_backWork;
''' finished is set when every line is done.
''' </summary>
Public Class BrakWorkClass
    Public winchat As FormChat
    Public finished As Boolean = False
    Private work As String

    Public Sub BackWork(ByVal work As String)
        Me.work = work
        Dim th As New System.Threading.Thread(AddressOf Run)
        th.Start()
    End Sub

    Private Sub Run()
        Try
            For Each line As String In Split(Replace(work, vbCr, ""), vbLf)
                If Trim(line) <> "" Then winchat.Do_backWork(line)
            Next
        Catch ex As Exception
        End Try
        finished = True
    End Sub
End Class

''' <summary>
''' Picks up the item of a random event's npc button: its html carries the page's
''' parent.chatfunc( call, which WpJianClass answers as it does an offer in the chat.
''' </summary>
Public Class chatRNDSJ
    Public Sub Run_WPJ(ByVal html As String, ByVal win As FormChat)
        Dim mywp As New WpJianClass
        mywp.rndsj_pro(OL.name, OL.name, html, win)
    End Sub
End Class
