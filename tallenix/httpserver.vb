' A background thread polls teltable every half second for rows marked sw='down' whose jhname
' matches this instance. It runs each row's command against the open chat windows and then clears
' the row's flag. AddSend is the sending side: it writes a command for a target name with sw='up'.
' It reuses that name's row, then a row with no owner, and inserts a new row only when neither
' exists. Jh_Start resets mDat and starts the loop, and setting Runing to False ends the loop
' after its current pass.
Imports System.Net.Sockets
Imports System.Text

Public Class JHserver2

    Dim main_thread As System.Threading.Thread
    Dim Flock As New Object

    Public mDat As mData_type
    Public Runing As Boolean = True
    Public ShowName As String = ""

    ''' <summary>
    ''' Each call starts another polling thread, so it should be called once.
    ''' </summary>
    Sub Jh_Start()

        mDat.rev_st = False
        mDat.send_st = False
        mDat.revc = ""
        mDat.Send = ""
        main_thread = New System.Threading.Thread(AddressOf t_run)
        main_thread.Start()

    End Sub

    Private Sub t_run()
        ' The first poll waits five seconds after start.
        Threading.Thread.Sleep(5000)

        Do While Runing

            ' Single quotes in the name are doubled so the name stays inside one SQL string
            ' literal; a'b becomes 'a''b'.
            readdata("sw='down' and jhname='" + Replace(OL.name, "'", "''") + "'")

            Threading.Thread.Sleep(500)
        Loop

    End Sub

    ''' <summary>
    ''' cont is appended after WHERE as it stands, so the caller must quote any values in it.
    ''' Returns the jhname of the last row read, or "" when no row matched or the query failed.
    ''' </summary>
    Function readdata(ByVal cont As String) As String
        Dim name As String = ""
        Try
            Using db As New Data.OleDb.OleDbConnection(connstr)
                db.Open()
                dim ad1 As New Data.OleDb.OleDbDataAdapter("select * from teltable where "+cont, db)
                Dim dt1 As New System.Data.DataTable
                ad1.Fill(dt1)
                db.Close()
                If (dt1.Rows.Count > 0) Then

                    For Each row As DataRow In dt1.Rows
                        Try
                            name = row("jhname")
                            Dim cmd As String = row("cmd")
                            Dim dat As String = row("dat")
                            Console.Write("cmd=" + cmd + ";dat=" + dat + vbCrLf)
                            DoCmd(name, cmd, dat)
                            ' Clearing sw stops the row from being read again. If DoCmd throws first,
                            ' the row keeps sw='down' and is retried on the next poll; its error is
                            ' written out and the rows after it are still handled.
                            SqlFunc("update teltable set sw='' where id=" + row("id").ToString())
                        Catch ex As Exception
                            Console.Write(ex.Message)
                        End Try
                    Next
                End If
            End Using
        Catch ex As Exception
            Console.Write(ex.Message)
        End Try
        Return name
    End Function

    Sub DoCmd(ByVal name As String, ByVal cmd As String, ByVal dat As String)
        ' Rows with an empty name or command do nothing here, but readdata still clears their
        ' flag.
        If (name = "" Or cmd = "") Then
            Return
        Else
            Select Case cmd
                ' Answers by writing a "name" command back through AddSend.
                Case "getname"
                    AddSend(OL.name, "name", "")
                ' These commands are accepted and do nothing.
                Case "hlaflogin", "chatexit", "login"
                Case "docmd"
                    For Each FC As FormChat In windowlist
                        If (FC.WindowName = "chat") Then
                            FC.CmdDo(dat)
                        End If
                    Next
                ' Another chat window saved the rooms: each window reads them again.
                Case "ini"
                    For Each FC As FormChat In windowlist
                        FC.DongwuControl1.UserDongwuLock1.huifangInit()
                    Next
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns True once the write has run, and False on any error, whose message is written to the
    ''' console.
    ''' </summary>
    Function AddSend(ByVal towho As String, ByVal cmd As String, ByVal dat As String) As Boolean
        Dim db As New Data.OleDb.OleDbConnection(connstr)
        Try
            db.Open()
            dim ad1 As New Data.OleDb.OleDbDataAdapter("select * from teltable where jhname=?", db)
            ad1.SelectCommand.Parameters.AddWithValue("?", If(towho, ""))
            Dim dt1 As New System.Data.DataTable
            ad1.Fill(dt1)
            Dim sql As String = ""
            Dim pars As New List(Of String)
            If (dt1.Rows.Count > 0) Then
                sql = "update teltable set cmd=?,dat=?,sw='up' where jhname=?"
                pars.AddRange({cmd, dat, towho})
            Else
                ' Rows whose jhname is empty or '无' count as free, and the first one is claimed by
                ' writing towho into its jhname.
                ad1 = New Data.OleDb.OleDbDataAdapter("select * from teltable where jhname='' or jhname='无' ", db)
                dt1 = New System.Data.DataTable
                ad1.Fill(dt1)
                If dt1.Rows.Count > 0 Then
                    DIM row As DataRow  = dt1.Rows(0)
                    sql = "update teltable set cmd=?,dat=?,sw='up',jhname=? where id=" + row("id").ToString
                    pars.AddRange({cmd, dat, towho})
                Else
                    sql = "insert into teltable(jhname,cmd,dat,sw,xlock) values(?,?,?,'up',0)"
                    pars.AddRange({towho, cmd, dat})
                End If
            End If

            Dim cmds As New Data.OleDb.OleDbCommand(sql, db)
            ' OleDb binds parameters by position, not by name, so pars must follow the order of
            ' the ? marks in sql. The insert puts towho first, and both updates put it last.
            For Each par As String In pars
                cmds.Parameters.AddWithValue("?", If(par, ""))
            Next
            cmds.ExecuteNonQuery()
            db.Close()
            db.Dispose()
        Catch e As Exception
            Console.Write(e.Message)
            db.Dispose()
            Return False
        End Try

        Return True
    End Function

End Class
