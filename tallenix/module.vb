' Holds the program's shared state and helpers: settings structures, the list of open chat
' windows, and functions that run SQL against a Jet OLE DB database, read and write name/value
' settings in the sjjh_system table, and pull digit runs out of text. Each database helper opens
' its own connection from connstr and disposes it before returning, so no connection is held
' between calls. ini_r reads a setting straight from the table. ini_r_w reads from the in-memory
' SystemSetupList and, in write mode, updates both that list and the table, so it only finds
' entries already present in the list.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Data.OleDb
Module PublicModule
    Public _sys_wupinrun As Boolean = False
    ''' <summary>
    ''' Built once when the module is initialized, from the application's startup folder plus a
    ''' relative data path; every database helper below opens a new connection with this string.
    ''' </summary>
    Public connstr As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Application.StartupPath + "\data\xmvz.mdb"
    ''' <summary>
    ''' In-memory setting rows searched by ini_r_w; within this module, entries are added only by
    ''' ini_r_w in write mode.
    ''' </summary>
    Public SystemSetupList As New List(Of SystemSetupClass)
    Public Sjjh_System_Test_Sw As Boolean = False
    Public APPlication_ExitSW As Boolean = False
    Public Sjjh_5ajh_Grade As Long = 0

    ''' <summary>
    ''' Open chat windows; entries are added by AddWindow and removed by reMoveWindow.
    ''' </summary>
    Public windowlist As New List(Of FormChat)
    Public userdata As New UserClass
    Public ScriptFuncData As New FuncWorkClass

    Public DebugOutput As Boolean = True

    Public Structure Sockconttype
        Public SockcontMax As Long
        Public sockCont As Long
        Public ConNetCont As Long
        Public Wiat As Long
        Public Lock As Object
    End Structure

    Public Structure JH_Data_Type
        Public host As String 'IP 地址 域名
        Public ip As String 'IP 地址
        Public port As Integer '端口信息
        Public autologin As Boolean '是否自动登录
        Public autofuhuo As Boolean '是否自动复活
        Public chroomtime As Long '发言太快的时间
        Public logintime As Long '登录INTERVAL 时间
        Public reonlinetime As Long '重新上线 时间  
    End Structure

    Public Structure usertype
        Public regjm As String '注册加密
        Public say_timeout As Long '发言间隔
        Public Say_timeoutLock As Object
        Public LOGIN As Boolean '是否已经登录
        Public name As String
        Public id As String
        Public ready As Boolean
        Public pass As String
        Public ip As String
        Public port As Short
        Public cookies As String
        Public zt As String
        Public oldzt As String
        Public script_Text As String
        Public script As String
        Public script_cont As Short
        Public workstr As String
        Public workcont As Short
        Public workdocont As Short
        Public worklock As Boolean
        Public timeout As Long
        Public savevalue As Short
        Public job As String
        Public jobcont As Short
        Public htmlshow As Boolean
        Public towho As String
        Public oldtowho As String
        Public rndsj As Boolean
        Public gethua As Boolean
        Public ttnew As Short
        Public TTnewMax As Short
        Public Oldsy() As String
        Public Says_show As Boolean
        Public oldsycont As Short
        Public md() As String
        Public bdwork As String
        Public Wait As Boolean '等待输入框
        Public TextMsg As String '输入框提示
        Public StatusStrip_item_msg() As String '底部提示
        Public SayLimit As SayType '发言限制对象
        Public IsSaveValue As Boolean


        Public bworkstr As String
        Public showimg As Boolean
        Public chungua As Boolean
        Public saytimeout As Long
        Public autosay_time As Long
        Public autosay_time_max As Long
        Public autosay_cs As Long
        Public autosay_cs_max As Long
        Public autosay_Sw As Boolean '自动发言开关
        Public rndsj_bgrun As Boolean '自动发言开关
        Public send_to_bg As Boolean '自动发言开关
        Public Rndsj_getcont As Long '收集时间 计数
        Public hide_windows As Boolean '是否隐藏窗体
        Public system_debug As Boolean '系统调试


        Public BoSS_ACT_SW As Boolean '系统调试
        Public ttnewtimeout As Long '系统调试
        Public time_Second As Long '执行线程时间间隔
        Public Sock_display As Boolean '发送及接收信息 数据
        Public lianbaowu As Boolean '连接悟
        Public wabao_wait As Boolean '啊宝等待
        Public jian_xiantian As Boolean '啊宝等待
        Public jian_hudei As Boolean '啊宝等待
        Public GET_TT_SW As Boolean
        Public mess_show_close As Boolean
        Public mess_lianbao_show_close As Boolean
        Public mess_act_show_close As Boolean
        Public return_password As String

    End Structure


    ''' <summary>
    ''' These are structures held in module fields, so writing JH_Data.x changes the shared value in
    ''' place, while assigning the whole structure to a local variable makes an independent copy.
    ''' </summary>
    Public JH_Data As PublicModule.JH_Data_Type
    Public SockCont As PublicModule.Sockconttype

    Public Const LoadUserMax_Num As Integer = 5000

    ''' <summary>
    ''' Single shared instance of usertype; the value-type rule described above for JH_Data applies
    ''' here too.
    ''' </summary>
    Public OL As usertype

    ''' <summary>
    ''' Resolves host through DNS and returns the text of the first address found, or JH_Data.ip
    ''' when resolution fails or gives no addresses.
    ''' </summary>
    Public Function GetMyIP(ByVal host As String) As String

        Dim address As String = JH_Data.ip
        Dim exname As Exception
        Try

            ' GetHostEntry throws for names it cannot resolve; the Catch then returns the
            ' JH_Data.ip fallback.
            Dim allip As IPHostEntry = Dns.GetHostEntry(host)
            Dim ip As IPAddress
            For Each ip In allip.AddressList
                ' An IPAddress always formats to non-empty text, so the first listed address wins,
                ' whatever its family.
                If ip.ToString() <> "" Then
                    address = ip.ToString
                    Exit For
                End If
            Next
        Catch ex As Exception
            address = JH_Data.ip
            exname = ex
        End Try
        Return address
    End Function

    ''' <summary>
    ''' Form-style encoding: ASCII letters and digits pass through, a space becomes "+", and
    ''' anything else becomes %XX hex, e.g. "a b!" gives "a+b%21".
    ''' </summary>
    Public Function URLEncode(ByVal strInput As String) As String
        Dim strRet As String = ""
        Dim ASC As Short = 0
        Dim hexCode As String = ""
        Dim I As Short = 0
        If Len(strInput) <= 0 Then Return ""
        For I = 1 To Len(strInput)
            ASC = Microsoft.VisualBasic.Asc(Mid(strInput, I, 1))
            ' And binds tighter than Or, so this is three range tests: digits 48 to 57, upper case
            ' 65 to 90, lower case 97 to 122.
            If ASC < 58 And ASC > 47 Or ASC < 91 And ASC > 64 Or ASC < 123 And ASC > 96 Then
                strRet &= Chr(ASC)
            ElseIf ASC = 32 Then
                strRet &= "+"
            Else
                hexCode = Trim(Hex(ASC))
                ' Codes below 16 get a zero pad, e.g. tab (9) gives "%09"; only the first two hex
                ' digits go into this pair.
                strRet = strRet & IIf(Math.Abs(ASC) < 16, "%0", "%") & Mid(hexCode, 1, 2)
                ' A four-digit hex code is written as two %XX pairs, high byte first.
                If Len(hexCode) >= 4 Then strRet &= "%" & Mid(hexCode, 3, 2)
            End If
        Next
        Return strRet
    End Function

    ''' <summary>
    ''' Returns the first run of ASCII digits in the trimmed text, e.g. "abc123xyz" gives "123";
    ''' text with no digit, or blank text, gives "".
    ''' </summary>
    Public Function Separation(ByVal text As String) As String
        Dim temp As String = ""
        text = Trim(text)
        If Len(text) = 0 Then Return temp '将前面的空格利除，并检测是否为空
        Dim str As String
        Dim i, lent As Long
        Dim a As String
        str = ""
        i = 0
        lent = 0
        a = ""
        '利除汉字前面的所以乱七八糟的符号而留下数字
        For i = 1 To Len(text)
            lent = Asc(Mid(text, i, 1))
            ' Tests for '0' to '9' by comparing against the neighboring characters '/' and ':'.
            If lent > Asc("/") And lent < Asc(":") Then
                text = Mid(text, i, Len(text) - i + 1)
                Exit For
            End If
        Next
        '取出紧跟在数字后面的汉字
        For i = 1 To Len(text)
            lent = Asc(Mid(text, i, 1))
            ' If the first loop found no digit, the text still begins with a non-digit, so this
            ' cut leaves "".
            If lent < Asc("0") Or lent > Asc("9") Then
                text = Mid(text, 1, i - 1)
                Exit For
            End If
        Next

        temp = text
        Return temp
    End Function

    ''' <summary>
    ''' Like Separation, but a '-' directly before the first digit is kept, e.g. "x-12y" gives "-12"
    ''' while "x- 12" gives "12".
    ''' </summary>
    Public Function Separation2(ByVal text As String) As String
        Dim temp As String = ""
        If Len(text) = 0 Then Return temp
        Dim str As String
        Dim i, lent As Long
        Dim a As String
        Dim minus As Boolean = False
        str = ""
        i = 0
        lent = 0
        text = Trim(text)
        '利除汉字前面的所以乱七八糟的符号而留下数字
        For i = 1 To Len(text)
            lent = Asc(Mid(text, i, 1))
            If lent > Asc("/") And lent < Asc(":") Then
                If i > 1 Then
                    ' Steps back one character so that the cut below keeps the sign.
                    If Mid(text, i - 1, 1) = "-" And i > 1 Then
                        i = i - 1
                        minus = True
                    End If
                End If
                text = Mid(text, i, Len(text) - i + 1)
                Exit For
            End If
        Next
        '取出紧跟在数字后面的汉字
        For i = 1 To Len(text)
            lent = Asc(Mid(text, i, 1))
            ' Position 1 holds the kept '-', so it must not end the digit run.
            If (lent < Asc("0") Or lent > Asc("9")) And Not (minus And i = 1) Then
                text = Mid(text, 1, i - 1)
                Exit For
            End If
        Next

        temp = text
        Return temp
    End Function

    ''' <summary>
    ''' Runs a statement that returns no rows. Any open or execution error is passed to the caller
    ''' after the connection is disposed.
    ''' </summary>
    Public Sub SqlFunc(ByVal sql As String)
        Dim tconn As New OleDbConnection(connstr)
        Try
            tconn.Open()
            Dim tCommand As New OleDbCommand(sql, tconn) '定义sql命令实例
            Dim ok As Short = 0

            Try
                ' Open and execute errors are passed on to the caller once the connection is
                ' closed.
                tCommand.ExecuteNonQuery()
            Catch ex As Exception
                ok = -1
                Throw
            End Try


            ' Reached only on success; on failure the outer Catch disposes the connection and
            ' rethrows.
            tconn.Close()
            tconn.Dispose()

        Catch ex As Exception
            tconn.Dispose()
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first column of a query's result as a string; no rows, or any open or query
    ''' error, yields "".
    ''' </summary>
    Public Function GetSqlValue(ByVal sql As String) As String
        Dim str As String = ""
        Dim tconn As New OleDbConnection(connstr)
        Try
            tconn.Open()
            Dim tCommand As New OleDbCommand(sql, tconn) '定义sql命令实例
            Dim ok As Short = 0
            Dim tread As OleDbDataReader
            tread = tCommand.ExecuteReader()
            If tread.HasRows Then
                While tread.Read()
                    Try
                        ' Each row overwrites str, so the last row's first column wins; a value
                        ' that cannot become a String, such as DBNull, gives "".
                        str = tread(0)
                    Catch ex As Exception
                        str = ""
                    End Try
                End While
            End If
            tread.Close()
            tread = Nothing
            tconn.Close()
            tconn.Dispose()

        Catch ex As Exception
            ' Errors are swallowed here, so the caller gets "" or whatever was read before the
            ' failure.
            tconn.Dispose()
        End Try
        Return str
    End Function

    ''' <summary>
    ''' Looks up key in sjjh_system and returns its svalue, or val if the key is absent or the
    ''' database cannot be opened.
    ''' </summary>
    Public Function ini_r(ByVal key As String, ByVal val As String) As Object
        Dim str As Object = val
        Dim tconn As New OleDbConnection(connstr)
        Try
            tconn.Open()
        Catch ex As Exception
            Return str
        End Try
        ' Reads the whole table and compares names row by row, not in SQL.
        Dim tCommand As New OleDbCommand("select * from sjjh_system", tconn) '定义sql命令实例
        Dim tread As OleDbDataReader
        Try
            tread = tCommand.ExecuteReader()
        Catch ex As Exception
            tconn.Dispose()
            ' Unlike an open failure, a query failure reaches the caller.
            Throw
        End Try
        Try
            If tread.HasRows Then
                While tread.Read()
                    Try

                        ' Rows whose sname or svalue cannot be converted to String are skipped by
                        ' the empty Catch.
                        If CStr(tread("sname")) = key Then
                            str = CStr(tread("svalue"))
                            ' Leaving through GoTo still runs the Finally block, so the reader and
                            ' connection are closed before the function returns.
                            GoTo done
                        End If
                    Catch ex As Exception

                    End Try
                End While
            End If

        Catch ex As Exception

        Finally
            tconn.Close()
            tCommand.Dispose()
            tread.Close()
            tconn.Dispose()
        End Try

done:

        Return str
    End Function

    ''' <summary>
    ''' Finds key in SystemSetupList, ignoring case, and returns its value lower-cased, or "" if
    ''' absent. With i = 1 it also stores str as the new value and writes it to the table; the
    ''' returned value is still the one from before the write.
    ''' </summary>
    Public Function ini_r_w(ByVal f As String, ByVal key As String, Optional ByVal opt As String = "", Optional ByVal str As String = "", Optional ByVal i As Short = 0) As String
        Dim sl As String = ""
        Dim GetSystemsetup As SystemSetupClass = Nothing
        key = LCase(key)

        For Each it As SystemSetupClass In SystemSetupList
            If LCase(it.sname) = key Then
                ' The match keeps the first entry in list order, so with duplicate names any later
                ' ones are ignored.
                sl = LCase(it.svalue)
                GetSystemsetup = it
                Exit For
            End If
        Next


        If i = 1 Then
            If IsNothing(GetSystemsetup) Then
                GetSystemsetup = New SystemSetupClass
                GetSystemsetup.sname = key
                GetSystemsetup.stype = 0
                GetSystemsetup.Sreadme = ""
                SystemSetupList.Add(GetSystemsetup)
            End If
            ' The cached entry keeps str as given, while the table below receives Trim(str), so
            ' the two can differ by surrounding spaces.
            GetSystemsetup.svalue = str
            Dim tconn As New OleDbConnection(connstr)
            Try
                tconn.Open()
                ' This select only decides between an insert and an update.
                Dim tCommand As New OleDbCommand("select svalue from sjjh_system where sname=?", tconn) '定义sql命令实例          
                tCommand.Parameters.AddWithValue("@sname", key)
                Dim sql As String = ""
                Dim tread As OleDbDataReader
                tread = tCommand.ExecuteReader()
                Dim insertRow As Boolean = Not tread.HasRows
                If insertRow Then
                    sql = "insert into sjjh_system(sname,svalue,stype,readme) values(?,?,0,'无')"
                Else
                    sql = "update sjjh_system set svalue=? where sname=?"
                End If
                ' OleDb binds ? markers by position and ignores the "@" names, so the AddWithValue
                ' calls must follow the marker order of each statement; in the update branch
                ' svalue comes first.
                tCommand = New OleDbCommand(sql, tconn) '定义sql命令实例
                If insertRow Then
                    tCommand.Parameters.AddWithValue("@sname", key)
                    tCommand.Parameters.AddWithValue("@svalue", Trim(str))
                Else
                    tCommand.Parameters.AddWithValue("@svalue", Trim(str))
                    tCommand.Parameters.AddWithValue("@sname", key)
                End If
                ' The reader is closed before the next command runs on the same connection.
                tread.Close()
                tCommand.ExecuteNonQuery()
                tconn.Close()
                tread = Nothing
                tconn.Dispose()
            Catch ex As Exception
                ' Database errors are swallowed; the list entry has already been changed, so the
                ' cache and the table can disagree after a failure.
                tconn.Dispose()
            End Try
        End If
        Return sl

    End Function

    ''' <summary>
    ''' Trims the text and doubles each single quote so it can sit inside a quoted SQL literal, e.g.
    ''' " it's " gives "it''s".
    ''' </summary>
    Public Function SqlZy(ByVal sql As String) As String
        Dim str As String
        str = Replace(Trim(sql), "'", "''")
        Return str
    End Function

    Public Sub WriteLog(ByVal fname As String, ByVal ex As Exception)
    End Sub

    Public Sub AddWindow(ByVal frm As FormChat)
        windowlist.Add(frm)
    End Sub

    ''' <summary>
    ''' Removes the first matching reference; if frm is not in the list, nothing changes.
    ''' </summary>
    Public Sub reMoveWindow(ByVal frm As FormChat)
        windowlist.Remove(frm)
    End Sub

End Module

