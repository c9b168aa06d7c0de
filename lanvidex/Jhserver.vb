Imports System.Net
Imports System.Net.Sockets
Imports System.Data.OleDb
Imports System.Threading

''' <summary>
''' 仙剑聊天服务(旧版,只支持一个名字一个人登录)
''' </summary>
''' <remarks></remarks>
Public Class JHserver2
    '1.2行		1.0列		1.1时间		1.3用户名	1.4命令  2.0数据
    'ID		sCom(0,i)	sCom(1,i)	sCom(2,i)	sCom(3,i)	sCom(4,i)	sCom(5,i)
    'RO		ROWID		intime		jhname		cmd			dat			sw
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Friend disp As dispFrm
    Dim main_thread As Thread
    ''' <summary>
    ''' Resets the shared send and receive state, then starts the polling thread, which runs until
    ''' Runing is set to False.
    ''' </summary>
    Public Sub Jh_Start()
        mDat.rev_st = False : mDat.send_st = False : mDat.revc = "" : mDat.Send = ""
        main_thread = New Thread(AddressOf t_run)
        main_thread.Start()
    End Sub
    Private Sub t_run()
        ' Runing is checked once per pass, so stopping can take up to 300 ms plus one readdata
        ' call.
        Do While Runing
            readdata()
            Thread.Sleep(300)
        Loop
    End Sub
    Private Flock As New Object
    Public mDat As mData_type
    Public Runing As Boolean = True
    Public ShowName As String = ""
    ''' <summary>
    ''' Always returns the default False; an error in one row is written out and the next poll
    ''' tries that row again.
    ''' </summary>
    Public Function readdata() As Boolean
        '-------------------
        Try
            Using conn As OleDbConnection = New OleDbConnection(connstr)
                conn.Open()
                ' Only rows flagged 'up' with a real user name are commands; '' and '无' mark free
                ' rows that AddSend may claim.
                Dim adapter As OleDbDataAdapter = New OleDbDataAdapter("select * from teltable where sw='up' and jhname<>'' and jhname<>'无'", conn)
                Dim table As New DataTable()
                adapter.Fill(table)
                ' The rows are already in table, so the connection can close here; AddSend,
                ' reached through DoCmd, opens its own.
                conn.Close()
                If table.Rows.Count > 0 Then
                    For Each row As DataRow In table.Rows
                        Try
                            Dim jhname As String = row("jhname").ToString
                            Dim cmd As String = row("cmd").ToString
                            Dim dat As String = row("dat").ToString
                            DoCmd(jhname, cmd, dat)
                            ' The flag is cleared only after DoCmd returns; if DoCmd throws, its
                            ' error is written out, this row stays 'up' to run again on the next
                            ' poll, and the rows after it are still handled.
                            SqlFunc("update teltable set sw='' where id=" & row("id").ToString)
                        Catch ex As Exception
                            Console.Write(ex.Message)
                        End Try
                    Next
                End If
            End Using
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' 处理信息
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="cmd">命令  name,login,login1,hlaflogin,namelist,addend,init, getname</param>
    ''' <param name="dat"></param>
    ''' <remarks>login1成功返回道观位置</remarks>
    Public Sub DoCmd(ByVal name As String, ByVal cmd As String, ByVal dat As String)
        ' An empty name or command is ignored. Commands match case-insensitively, only the first
        ' window whose OL.name equals name is handled, and an unknown command or no matching
        ' window does nothing.
        If name = "" Or cmd = "" Then Exit Sub
        cmd = LCase(cmd)
        For Each UserFrmWh As UserFrm In disp.UserList
            If UserFrmWh.OL.name = name Then
                Select Case cmd
                    Case "getname"
                        ' The reply goes to the row for ShowName, not to the name that asked.
                        AddSend(ShowName, "name")
                        Exit For
                    Case "hlaflogin"
                        ' hlaflogin takes no action here; it only leaves the loop.
                        GoTo ret1
                    Case "chatshowwork"
                        UserFrmWh.ShowWindow = True
                        Exit For
                    Case "chatexit"
                        UserFrmWh.ShowWindow = False
                        UserFrmWh.OL.chatshow_work = False
                        Exit For
                    Case "login"
                        UserFrmWh.LogIn5ajh(UserFrmWh.OL.pass, UserFrmWh.OL.name)
                        Exit For
                    Case "setcookie"
                        UserFrmWh.CF_Cookie = dat
                        Exit For
                    Case "docmd"
                        UserFrmWh.CmdDo(dat)
                        Exit For
                End Select
ret1:
                Exit For
            End If
        Next
    End Sub
#Region "数据库操作"
    ''' <summary>
    ''' Picks the target: every row already holding towho is updated, else the first free row ('' or
    ''' '无') is claimed, else a row is inserted. sw='down' marks a reply, as opposed to the 'up'
    ''' commands read by readdata. Returns False when the write fails; errors reach the console.
    ''' </summary>
    Public Function AddSend(ByVal towho As String, ByVal cmd As String, Optional ByVal dat As String = "") As Boolean
        Dim conn As OleDbConnection = New OleDbConnection(connstr)
        Try
            conn.Open()
            Dim adapter As OleDbDataAdapter
            adapter = New OleDbDataAdapter("select * from teltable where jhname=?", conn)
            adapter.SelectCommand.Parameters.AddWithValue("?", If(towho, ""))
            Dim table As New DataTable()
            adapter.Fill(table)
            Dim sql As String = ""
            Dim pars As New List(Of String)
            If table.Rows.Count > 0 Then
                sql = "update teltable set cmd=?,dat=?,sw='down' where jhname=?"
                pars.AddRange({cmd, dat, towho})
            Else
                adapter = New OleDbDataAdapter("select * from teltable where jhname='' or jhname='无' ", conn)
                table = New DataTable()
                adapter.Fill(table)
                If table.Rows.Count > 0 Then
                    Dim row As DataRow = table.Rows(0)
                    sql = "update teltable set cmd=?,dat=?,sw='down',jhname=? where id=" & row("id").ToString
                    pars.AddRange({cmd, dat, towho})
                Else
                    ' OLE DB parameters are positional, so pars must follow the order of the ?
                    ' marks; for the insert, towho comes first.
                    sql = "insert into teltable(jhname,cmd,dat,sw,xlock) values(?,?,?,'down',0)"
                    pars.AddRange({towho, cmd, dat})
                End If
            End If
            Dim cmd1 As OleDbCommand = New OleDbCommand(sql, conn)
            For Each p As String In pars
                cmd1.Parameters.AddWithValue("?", If(p, ""))
            Next
            cmd1.ExecuteNonQuery()
            conn.Close()
            conn.Dispose()
        Catch ex As Exception
            Console.Write(ex.Message)
            Return False
        Finally
            conn.Close()
        End Try
        Return True
    End Function
#End Region
End Class
Public Class JHserverClass
    Friend DispFrmWh As dispFrm
    Private Server As TcpListener
    Public JhClients As New List(Of JhClient)
    Private listenTh As Thread
    Private Clients_lock As New Object
    Public status As JhThreadStatus = JhThreadStatus.jh_Running
    Public ShowName As String = ""
    Public server_ip As String = "127.0.0.1"
    Public server_port As Long = 8890
    ''' <summary>
    ''' 准备仙剑服务
    ''' </summary>
    ''' <param name="disp">主窗体</param>
    ''' <param name="port">端口</param>
    ''' <remarks></remarks>
    Public Sub JHServer(ByVal disp As dispFrm, ByVal port As Long)
        ' Binds to loopback only, so only local connections are accepted. Start depends on this
        ' having run.
        Dim address As IPAddress = IPAddress.Parse(server_ip)
        server_port = port
        Server = New TcpListener(address, CInt(port))
        DispFrmWh = disp
    End Sub
    ''' <summary>
    ''' 启动
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Start() As Boolean
        ' If the port is taken, a message is shown, status becomes JH_Stop and False is returned
        ' without starting the listener thread.
        Try

            JhClients.Clear()
            Server.Start()
        Catch ex As Exception
            MsgBox("服务错误,端口(" & server_port & ")被占用,你可能无法显示聊天室!")
            status = JhThreadStatus.JH_Stop
            Return False
        End Try
        status = JhThreadStatus.jh_Running
        Try
            listenTh = New Thread(AddressOf ListenThread)
            listenTh.Name = "jhserver"
            listenTh.Start()
        Catch ee As Exception
        End Try
        Return True
    End Function
#Region "服务停止"
    ''' <summary>
    ''' 停止监听和客户服务
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ServerStop()
        status = JhThreadStatus.JH_Stop
        StopClient()
        Try
            Server.Stop()
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "客户管理"
    Public Sub Add(ByRef jh As JhClient)
        SyncLock Clients_lock
            JhClients.Add(jh)
        End SyncLock
    End Sub
    Public Sub Remove(ByRef jh As JhClient)
        SyncLock Clients_lock
            JhClients.Remove(jh)
        End SyncLock
    End Sub
    ''' <summary>
    ''' 停止客户
    ''' </summary>
    ''' <param name="jh"></param>
    ''' <remarks></remarks>
    Public Sub StopClient(ByRef jh As JhClient)
        Try

            jh.jhexit()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' 停止客户端
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StopClient()
        ' Each client gets jhexit but stays in JhClients; unlike the single-client overload, an
        ' exception here is not caught.
        SyncLock Clients_lock
            For Each jh As JhClient In JhClients
                jh.jhexit()
            Next
        End SyncLock
    End Sub
#End Region
#Region " 监听下线客户 "
    ''' <summary>
    ''' 监听下线客户
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ListenThread()
        ' Pending is polled every 50 ms rather than blocking on Accept, so a status change is seen
        ' within about one sleep.
        Do While status = JhThreadStatus.jh_Running
            Try

                If Server.Pending Then
                    Dim tcpclient As TcpClient = Server.AcceptTcpClient
                    ' A connection is bound only while ShowName is set, to the window whose
                    ' OL.name equals the copy taken below; with ShowName empty, or no such
                    ' window, the socket is closed at once.
                    If ShowName <> "" Then
                        Dim shname As String = ShowName
                        SyncLock ShowName
                        End SyncLock
                        For Each UserFrmWh As UserFrm In DispFrmWh.UserList
                            If UserFrmWh.OL.name = shname Then
                                Dim newclient As New JhClient
                                newclient.Add(tcpclient)
                                newclient.UserFrmWh = UserFrmWh
                                SyncLock Clients_lock
                                    JhClients.Add(newclient)
                                End SyncLock
                                UserFrmWh.jhclient = newclient
                                tcpclient = Nothing
                                Exit For
                            End If
                        Next
                        If Not IsNothing(tcpclient) Then tcpclient.Close()
                    Else
                        tcpclient.Close()
                        tcpclient = Nothing
                    End If
                End If
            Catch ex As Exception
            End Try
            Thread.Sleep(50)
        Loop
    End Sub
#End Region
End Class
