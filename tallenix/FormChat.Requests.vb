Partial Class FormChat
    Public Function SockExe2(ByVal Url As String, ByVal method As String, ByVal InputData As String, ByVal ReFerer As String, ByVal keywords As String, ByVal timeout As Short) As String
        Dim sock As New Winsock
        sock.cookies = OL.cookies
        sock.ReFerer = ReFerer : sock.method = method : sock.InputData = InputData
        sock.Url = Url : sock.KeyWord = keywords : sock.timeout = timeout
        sock.jhip = JH_Data.ip : sock.jhport = JH_Data.port : sock.Host = JH_Data.host
        sock.SockExe()
        Return sock.strRetPage
    End Function

    '解除定身, then back to room 1 whatever the first reply said.
    Public Sub CldsOk()
        Dim postData As String
        Dim reply As String
        postData = "name=" & URLEncode(Trim(OL.name)) & "&" & "pass=" & URLEncode(Trim(userdata.ReadData("jh_pass"))) & "&" & "submit=" & URLEncode("解除定身")
        reply = SockExe2("/YAMEN/cldsok.asp", "POST", postData, "http://%host%/yamen/clds.htm", "<script Language=Javascript>alert('提示##</script>##", 5)
        If InStr(reply, "<script Language=Javascript>alert('", CompareMethod.Text) > 0 Then
            Show_alertMess(reply)
        End If
        SockExe2("/chat/changeroom.asp?roomsn=1" & "&" & "chatroomname=" & URLEncode("泡点专区"), "GET", "", "", "欢迎##请等##条件是##重复进入##", 8)
    End Sub

    '掉线自救: the close form, its fields filled from the inputs of the page before it.
    Public Sub Close1()
        Dim refererPage, refererPath As String
        refererPath = GetINI("jh_CloseRefererurl", "")
        refererPage = SockExe2(refererPath, "GET", "", "", "", 5)
        Dim closeData As String = GetINI("jh_CloseData", "")
        Dim chat As New ChatClass
        closeData = chat.GetInputValue(refererPage, closeData)
        closeData = DataForMat(closeData)
        SockExe2(GetINI("jh_CloseUrl", ""), GetINI("jh_CloseMethon", ""), closeData, "http://%host%" & refererPath, "", 5)
        OL.timeout = 3
    End Sub

    ''' <summary>
    ''' The room's place among the selected rooms of the room page (joined by "&amp;&amp;"), or among
    ''' the setting sjjh_room when the page selects none; 0 when it is not found.
    ''' </summary>
    Public Function GetRoom_ID(ByVal room As String) As Long
        GetRoom_ID = 0
        Dim page As String = SockExe2("/chat/selectchatroom.asp", "GET", "", "", "document.write('</select>');##</html>##</body>##", 10)
        Dim i, t, k As Long
        Dim rooms As String = ""
        Dim roomName As String = ""
        i = InStr(page, "' selected>", vbBinaryCompare)
        Do While i > 0
            i = i + Len("' selected>")
            t = InStr(i, page, "</option>", vbTextCompare)
            If t <= 0 Then Exit Do
            roomName = Mid(page, i, t - i)
            If roomName = "" Then Exit Do
            ' The name ends at the first digit or "【" (-24130 in code page 936).
            For k = 1 To Len(roomName)
                Select Case Asc(Mid(roomName, k, 1))
                    Case 48 To 57, -24130
                        roomName = Mid(roomName, 1, k - 1)
                        Exit For
                End Select
            Next
            If rooms <> "" Then rooms = rooms & "&&"
            rooms = rooms & roomName
            i = InStr(t, page, "' selected>", vbTextCompare)
        Loop
        If rooms = "" Then rooms = ini_r_w("", "sjjh_room")
        Dim roomNames() As String = Split(rooms, "&&")
        If UBound(roomNames) > 0 Then
            For t = 0 To UBound(roomNames)
                If Trim(roomNames(t)) = room Then Return t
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
            Dim fields() As String = Split(Mid(record, 1, Len(record) - 3), """,""")
            If UBound(fields) < 6 Then Return ""
            fields(6) = JSremoveUnicode(fields(6))
            If InStr(fields(6), "parent.chatfunc(", CompareMethod.Text) > 0 Then
                Dim wpJian As New WpJianClass
                wpJian.rndsj_pro(fields(3), fields(5), fields(6), Me)
            End If
            Dim message As String = Replace(Replace(fields(6), "##", "[" & fields(3) & "]"), "%%", "[" & fields(5) & "]")
            ' Only the normal channel gets the "[sender]verb[target]说:" prefix.
            If fields(2) = "正常" Then message = "[" & fields(3) & "]" & fields(4) & "[" & fields(5) & "]说:" & message
            line = line & message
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
